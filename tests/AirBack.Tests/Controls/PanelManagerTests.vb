Imports System.Windows.Forms
Imports Xunit
Imports PanelController.Controls

''' <summary>
''' PanelController の代替 PanelManager: frmHome / frmFirstTime のデザイナーと同じ順 (Controls.Add の後に
''' SelectedIndex = 0、SelectedPanel = ...) で組み、パネルの切り替えを確かめる。
''' </summary>
<Collection("WinForms")>
Public Class PanelManagerTests

    <Fact>
    Public Sub SelectedPanelIsShownFilledAndOthersHidden()
        Using frm As New Form With {.Width = 400, .Height = 300}
            Dim pm As New PanelManager With {.Dock = DockStyle.Fill}
            Dim p1 As New ManagedPanel With {.Text = "ManagedPanel01"}
            Dim p2 As New ManagedPanel With {.Text = "ManagedPanel02"}
            Dim p3 As New ManagedPanel With {.Text = "ManagedPanel03"}
            pm.SuspendLayout()
            pm.Controls.Add(p1)
            pm.Controls.Add(p2)
            pm.Controls.Add(p3)
            pm.SelectedIndex = 0
            pm.SelectedPanel = p1
            ' デザイナーはパネルの位置と大きさを後から設定する
            p3.Location = New Drawing.Point(5, 5)
            p3.Size = New Drawing.Size(10, 10)
            frm.Controls.Add(pm)
            pm.ResumeLayout(False)
            frm.Show()

            pm.SelectedPanel = p3
            Application.DoEvents()
            Assert.Equal(2, pm.SelectedIndex)
            Assert.Equal(2, pm.Panels.IndexOf(pm.SelectedPanel))
            Assert.True(p3.Visible)
            Assert.False(p1.Visible)
            Assert.False(p2.Visible)
            Assert.Equal(pm.ClientRectangle, p3.Bounds)

            pm.SelectedIndex = 1
            Assert.Same(p2, pm.SelectedPanel)
            Assert.True(p2.Visible)
            Assert.False(p3.Visible)
            ' 表示順 (BringToFront) が変わっても Panels は追加順のまま
            Assert.Equal(0, pm.Panels.IndexOf(p1))
            Assert.Equal(2, pm.Panels.IndexOf(p3))
        End Using
    End Sub

End Class
