Imports System.Windows.Forms
Imports Xunit
Imports GrapeCity.Win.Containers

''' <summary>
''' GrapeCity の代替 GcTabControl: frmHome のバックアップ先パネルのように、入力中 (ページ内にフォーカス) の
''' タブ ページをすべて外して作り直す。
''' </summary>
<Collection("WinForms")>
Public Class GcTabControlTests

    <Fact>
    Public Sub PagesHoldingTheFocusCanBeClearedAndRebuilt()
        Using frm As New Form With {.Width = 400, .Height = 300}
            Dim tab As New GcTabControl With {.Dock = DockStyle.Fill}
            Dim txt As New TextBox
            tab.TabPages.Add(New GcTabPage("先1"))
            tab.TabPages.Add(New GcTabPage("先2"))
            tab.TabPages(1).Controls.Add(txt)
            frm.Controls.Add(tab)
            frm.Show()
            tab.SelectedIndex = 1
            Application.DoEvents()
            txt.Focus()
            Assert.True(txt.Focused)

            tab.TabPages.Clear()
            Assert.Equal(-1, tab.SelectedIndex)
            Dim page As New GcTabPage("先1")
            tab.TabPages.Add(page)
            Assert.Same(page, tab.SelectedTab)
        End Using
    End Sub
End Class
