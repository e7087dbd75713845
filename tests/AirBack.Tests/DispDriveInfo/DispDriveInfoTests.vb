Imports System.IO
Imports System.Windows.Forms
Imports Xunit

''' <summary>
''' ドライブ情報コントロール DispDriveInfo: 実在のドライブの空き容量の表示と、選択 (Checked) の排他。
''' 呼び出し元はドライブを "C:\" の形で渡すので、Mono では "C:\" (= "/") を使う。
''' </summary>
<Collection("WinForms")>
Public Class DispDriveInfoTests

    ''' <summary>
    ''' On Windows this is the root of the drive holding the temp folder, which is sure to be a real
    ''' drive. Otherwise the fixed "C:\" is returned.
    ''' </summary>
    Private Shared Function RealRoot() As String
        If Path.DirectorySeparatorChar = "\"c Then Return Path.GetPathRoot(Path.GetTempPath())
        Return "C:\"
    End Function

    ''' <summary>
    ''' Searches all nested children and takes the first match. If no control has the name, indexing
    ''' the empty result throws.
    ''' </summary>
    Private Shared Function LabelText(ctl As Control, name As String) As String
        Return ctl.Controls.Find(name, True)(0).Text
    End Function

    <Fact>
    Public Sub ShowsFreeSpaceOfRealDrive()
        Dim root = RealRoot()
        ' The free space is read from the same drive the control shows: the root itself on
        ' Windows, "/" elsewhere.
        Dim expected = If(Path.DirectorySeparatorChar = "\"c, New DriveInfo(root), New DriveInfo("/")).TotalFreeSpace
        Using ddi As New DispDriveInfo.DispDriveInfo(5000)
            ddi.SetDriveName(True) = root
            Assert.Equal(root, ddi.GetLogicalDrive)
            ' The real drive's first two characters are replaced with "C:", so the check works for
            ' any drive letter.
            Assert.Contains("(C:)", LabelText(ddi, "lblDriveName").Replace(root.Substring(0, 2), "C:"))

            ' 例: "空き領域 238.9 GB / 全体 252.0 GB  (使用領域 13.1 GB)"
            Dim m = Text.RegularExpressions.Regex.Match(LabelText(ddi, "lblCapacity"), "空き領域 ([\d,.]+) (バイト|KB|MB|GB|TB)")
            Assert.True(m.Success, LabelText(ddi, "lblCapacity"))
            ' The unit's index in the list is the power of 1024, so "238.9 GB" becomes 238.9 ×
            ' 1024^3 bytes and "バイト" (index 0) is taken as is.
            Dim shown = Double.Parse(m.Groups(1).Value) * Math.Pow(1024, Array.IndexOf({"バイト", "KB", "MB", "GB", "TB"}, m.Groups(2).Value))
            ' A margin of 1% plus 1 KB on each side covers the rounding of the displayed figure
            ' and any change in free space between the two reads.
            Assert.InRange(shown, expected * 0.99 - 1024, expected * 1.01 + 1024)
        End Using
    End Sub

    <Fact>
    Public Sub CheckedIsExclusiveAmongSiblingsAndSetsFormTag()
        Using frm As New Form
            Dim pnl As New Panel
            frm.Controls.Add(pnl)
            Dim a As New DispDriveInfo.DispDriveInfo(1000)
            Dim b As New DispDriveInfo.DispDriveInfo(1000)
            pnl.Controls.Add(a)
            pnl.Controls.Add(b)
            a.SetDriveName = RealRoot()
            ' An unreachable UNC path makes the capacity label show the failure text instead of a
            ' size.
            b.SetDriveName = "\\127.0.0.1\no-such-share"
            Assert.Contains("取得できません", LabelText(b, "lblCapacity"))

            ' Checking a control stores its drive name in the form's Tag. Checking a sibling in
            ' the same panel unchecks the first and replaces the Tag.
            a.Checked = True
            Assert.Equal(RealRoot(), frm.Tag)
            b.Checked = True
            Assert.False(a.Checked)
            Assert.Equal("\\127.0.0.1\no-such-share", frm.Tag)
        End Using
    End Sub

End Class
