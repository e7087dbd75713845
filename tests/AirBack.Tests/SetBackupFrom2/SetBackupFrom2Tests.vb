Imports System.IO
Imports System.Windows.Forms
Imports Xunit
Imports ReadWriteXML
Imports CommonVB.CommonFunc

''' <summary>
''' バックアップ元コントロール SetBackupFrom2 をテスト用フォームに載せ、AirBack.xml から読んだ設定で動かす。
''' エラー時にコントロールが出す MessageBox はタイマーで閉じて記録し、テストを止めずに失敗させる。
''' </summary>
<Collection("WinForms")>
Public Class SetBackupFrom2Tests

    ''' <summary>
    ''' Holds "title:text" for each message box that CloseBoxes closed. Every fact ends by asserting
    ''' this list is empty, so an error box fails the fact instead of blocking it. xUnit creates a
    ''' new instance per fact, so the list starts empty each time.
    ''' </summary>
    Private ReadOnly _boxes As New List(Of String)

    ''' <summary>デスクトップ=リアルタイムで有効、ドキュメント=無効 の設定を書いて Read で読む</summary>
    Private Function ReadSettings(ByRef main As ReadWriteConfigXML.clsSettingMain) As ReadWriteConfigXML.clsSeparateSettings
        ' The XML is written by hand so the elements Read sees are fixed: one destination with DT
        ' enabled (cycle 0, gen 5) and MD disabled.
        TestEnv.Init()
        Dim dir = TestEnv.NewDir("sbf2")
        File.WriteAllText(Path.Combine(dir, "AirBack.xml"),
            "<?xml version=""1.0"" encoding=""utf-8""?>" & vbLf &
            "<AirBack>" &
            "<setting><edition>0</edition><loglevel>3</loglevel></setting>" &
            "<backup><dst>" & TestEnv.NewDir("dst") & "</dst><enable>1</enable><mediatype>1</mediatype>" &
            "<task><src>DT</src><enable>1</enable><cycle>0</cycle><gen>5</gen></task>" &
            "<task><src>MD</src><enable>0</enable><cycle>0</cycle></task>" &
            "</backup></AirBack>")
        Dim seps() As ReadWriteConfigXML.clsSeparateSettings = Nothing
        Dim errMsg As String = ""
        ' This constructor takes a fourth argument, here Nothing. The settings folder also serves
        ' as the log folder.
        Dim rw As New ReadWriteConfigXML(dir, dir, ReadWriteConfigXML.enmMode.ForPC, Nothing)
        Assert.True(rw.Read(dir, main, seps, errMsg), errMsg)
        ' Only the first destination is returned; main comes back through ByRef.
        Return seps(0)
    End Function

    Private Function ShowOnForm(ctl As SetBackupFrom2.SetBackupFrom2, main As ReadWriteConfigXML.clsSettingMain, sep As ReadWriteConfigXML.clsSeparateSettings) As Form
        Dim frm As New Form With {.Width = 900, .Height = 650}
        ctl.Dock = DockStyle.Fill
        frm.Controls.Add(ctl)
        ' The form is shown before InitControl, so the control is initialized while it is on
        ' screen.
        frm.Show()
        ' A WinForms Timer ticks on the UI thread only while messages are pumped, for example in
        ' DoEvents or in a modal box's own loop. That is when a box raised by InitControl or by a
        ' click can be closed and recorded.
        Dim watch As New Timer With {.Interval = 200}
        AddHandler watch.Tick, Sub() CloseBoxes()
        ' Disposing the timer with the form stops it when each fact's Using block ends.
        AddHandler frm.Disposed, Sub() watch.Dispose()
        watch.Start()
        ' InitControl must return True for the settings read from the XML.
        Assert.True(ctl.InitControl(main, sep, main.tSeparateFile(0), 5000))
        Application.DoEvents()
        Return frm
    End Function

    ''' <summary>開いている MessageBox を閉じ、その文言を記録する</summary>
    Private Sub CloseBoxes()
        ' ToList takes a copy, because closing a form removes it from OpenForms while the loop
        ' runs.
        For Each f As Form In Application.OpenForms.Cast(Of Form)().ToList()
            If f.GetType().Name.Contains("MessageBox") Then
                ' The box text is read from a non-public field by reflection. If the field is not
                ' found, only the title and the colon are recorded.
                Dim fld = f.GetType().GetField("msgbox_text", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance)
                _boxes.Add(f.Text & ":" & If(fld Is Nothing, "", CStr(fld.GetValue(f))))
                f.Close()
            End If
        Next
    End Sub

    Private Shared Function Find(Of T As Control)(ctl As Control, name As String) As T
        ' Searches all descendants, takes the first match and casts it. This throws if there is no
        ' match or the control has another type.
        Return CType(ctl.Controls.Find(name, True)(0), T)
    End Function

    <Fact>
    Public Sub ShowsSettingsReadFromAirBackXml()
        Dim main As ReadWriteConfigXML.clsSettingMain = Nothing
        Dim sep = ReadSettings(main)
        Dim ctl As New SetBackupFrom2.SetBackupFrom2
        Using frm = ShowOnForm(ctl, main, sep)
            Dim tree = Find(Of TreeView)(ctl, "TreeViewCategory")
            Dim libNodes = tree.Nodes(0).Nodes
            ' The first top-level node holds the library categories, named by kind code in this
            ' order.
            Assert.Equal({"DT", "MD", "MM", "MP", "MV"}, libNodes.Cast(Of TreeNode).Select(Function(n) n.Name).ToArray())
            ' The Checked state mirrors the enable element in the XML: DT is 1 and MD is 0.
            Assert.True(libNodes(0).Checked)
            Assert.False(libNodes(1).Checked)

            ' Selecting a node loads its setting into the method combo and the generation spinner.
            ' DoEvents lets the selection events run, after which cycle 0 reads back as real-time
            ' and gen as 5.
            tree.SelectedNode = libNodes(0)
            Application.DoEvents()
            Assert.Equal("リアルタイム", Find(Of ComboBox)(ctl, "cmbBackupMethod").Text)
            Assert.Equal(5D, Find(Of NumericUpDown)(ctl, "numUpDwGeneration").Value)
            Assert.Empty(_boxes)
        End Using
    End Sub

    <Fact>
    Public Sub CategoryChangedToScheduleIsReturnedAsSchedule()
        Dim main As ReadWriteConfigXML.clsSettingMain = Nothing
        Dim sep = ReadSettings(main)
        Dim ctl As New SetBackupFrom2.SetBackupFrom2
        Using frm = ShowOnForm(ctl, main, sep)
            Dim tree = Find(Of TreeView)(ctl, "TreeViewCategory")
            tree.SelectedNode = tree.Nodes(0).Nodes(0)
            Application.DoEvents()
            Dim cmb = Find(Of ComboBox)(ctl, "cmbBackupMethod")
            ' The method is chosen by its item text. The switch must mark the control as changed
            ' and come back on the DT task as Schedule, still active.
            cmb.SelectedIndex = cmb.Items.IndexOf("スケジュール")
            Application.DoEvents()

            Assert.True(ctl.GetChanged)
            Dim result = ctl.GetSeparateSettings()
            Assert.Equal(enmBackupKind.DT, result.tSetting(0).BackupKind)
            Assert.Equal(enmBackupMode.Schedule, result.tSetting(0).BackupMode)
            Assert.True(result.tSetting(0).IsDoAct)
            Assert.Empty(_boxes)
        End Using
    End Sub

    <Fact>
    Public Sub ScheduleDialogTimesAreStoredOnTheCategory()
        Dim main As ReadWriteConfigXML.clsSettingMain = Nothing
        Dim sep = ReadSettings(main)
        Dim ctl As New SetBackupFrom2.SetBackupFrom2
        Using frm = ShowOnForm(ctl, main, sep)
            Dim tree = Find(Of TreeView)(ctl, "TreeViewCategory")
            tree.SelectedNode = tree.Nodes(0).Nodes(0)
            Application.DoEvents()
            Dim cmb = Find(Of ComboBox)(ctl, "cmbBackupMethod")
            cmb.SelectedIndex = cmb.Items.IndexOf("スケジュール")

            ' スケジュール画面が開いたら 月曜 9 時に 30 分を選んで「変更」を押す
            Dim answer As New Timer With {.Interval = 300}
            AddHandler answer.Tick,
                Sub()
                    Dim dlg = Application.OpenForms.OfType(Of SetBackupFrom2.frmSchedule)().FirstOrDefault()
                    ' Ticks that come before the dialog appears do nothing. Stop runs before any
                    ' edit, so a tick cannot run twice.
                    If dlg Is Nothing Then Exit Sub
                    answer.Stop()
                    Find(Of DataGridView)(dlg, "DataGridViewWeek").Item(2, 9).Value = "30"
                    Find(Of Button)(dlg, "btnCommit").PerformClick()
                End Sub
            answer.Start()
            Find(Of Button)(ctl, "btnSchedule").PerformClick()
            answer.Dispose()

            Dim tSet = ctl.GetSeparateSettings().tSetting(0)
            Assert.Equal(enmBackupMode.Schedule, tSet.BackupMode)
            Assert.Equal(31, tSet.SchduleMode)
            Assert.Equal({"09:30"}, tSet.DayOfWeek(1).ToArray())
            Assert.Empty(_boxes)
        End Using
    End Sub

    <Fact>
    Public Sub FolderTreeListsTheMachinesFolders()
        Dim main As ReadWriteConfigXML.clsSettingMain = Nothing
        Dim sep = ReadSettings(main)
        Dim ctl As New SetBackupFrom2.SetBackupFrom2
        Using frm = ShowOnForm(ctl, main, sep)
            Dim tree = Find(Of TreeView)(ctl, "TreeViewFolder")
            Assert.Equal("<コンピュータ>", tree.Nodes(0).Text)
            Dim top = TestEnv.Root
            ' Walks up until the parent is the path root, e.g. "C:\a\b\c" → "C:\a\b" → "C:\a",
            ' whose parent "C:\" ends the loop.
            While Path.GetDirectoryName(top) <> Path.GetPathRoot(top)
                top = Path.GetDirectoryName(top)
            End While
            ' Picks the drive node whose Name is a prefix of that root path.
            Dim drive = tree.Nodes(0).Nodes.Cast(Of TreeNode).First(Function(n) Path.GetPathRoot(top).StartsWith(n.Name))
            drive.Expand()
            Application.DoEvents()
            ' After Expand and DoEvents the drive's children must include the top folder, with its
            ' full path as the node Name.
            Assert.Contains(drive.Nodes.Cast(Of TreeNode), Function(n) n.Name = top)
            Assert.Empty(_boxes)
        End Using
    End Sub

    <Fact>
    Public Sub ProEditionFolderOffersThePcMethods()
        Dim main As ReadWriteConfigXML.clsSettingMain = Nothing
        Dim sep = ReadSettings(main)
        ' PCPro mode. Tab index 1 is the folder tab whose tree is used below.
        Dim ctl As New SetBackupFrom2.SetBackupFrom2 With {.Act = SetBackupFrom2.SetBackupFrom2.enmActMode.PCPro}
        Using frm = ShowOnForm(ctl, main, sep)
            Find(Of TabControl)(ctl, "TabControlBackupFrom").SelectedIndex = 1
            Dim tree = Find(Of TreeView)(ctl, "TreeViewFolder")
            tree.SelectedNode = tree.Nodes(0).Nodes(0)
            Application.DoEvents()
            Dim cmb = Find(Of ComboBox)(ctl, "cmbBackupMethod")
            ' For a folder in this mode the method list holds exactly these four entries, in this
            ' order.
            Assert.Equal({"バックアップしない", "リアルタイム", "スケジュール", "シャットダウン"}, cmb.Items.Cast(Of String).ToArray())
            Assert.Empty(_boxes)
        End Using
    End Sub

    <Fact>
    Public Sub TypedFolderIsAddedOnTheFolderTree()
        Dim main As ReadWriteConfigXML.clsSettingMain = Nothing
        Dim sep = ReadSettings(main)
        Dim dir = TestEnv.NewDir("add")
        Dim ctl As New SetBackupFrom2.SetBackupFrom2
        Using frm = ShowOnForm(ctl, main, sep)
            Find(Of TabControl)(ctl, "TabControlBackupFrom").SelectedIndex = 1
            Find(Of TextBox)(ctl, "txtFolder").Text = dir
            ' A typed path added with the button must show up checked on the folder tree and come
            ' back as an active task with that BackupObject.
            Find(Of Button)(ctl, "btnAddFolder").PerformClick()
            Application.DoEvents()

            Assert.Empty(_boxes)
            Assert.True(Find(Of TreeView)(ctl, "TreeViewFolder").Nodes.Find(dir, True).Single().Checked)
            Assert.Contains(ctl.GetSeparateSettings().tSetting, Function(s) s.BackupObject = dir AndAlso s.IsDoAct)
        End Using
    End Sub

    <Fact>
    Public Sub AddedFolderDropsOnlyStoredFoldersUnderIt()
        Dim main As ReadWriteConfigXML.clsSettingMain = Nothing
        Dim sep = ReadSettings(main)
        Dim dir = TestEnv.NewDir("data")
        ' One stored folder only shares the text prefix (dir & "2") and one really lies under dir.
        ' Adding dir must drop only the second, so a plain string-prefix test would not be enough.
        For Each stored In {dir & "2", Path.Combine(dir, "sub")}
            Dim task As New ReadWriteConfigXML.clsSetting
            task.Initialize(enmBackupKind.LD)
            task.BackupObject = stored
            sep.AddSetting(task)
        Next
        Dim ctl As New SetBackupFrom2.SetBackupFrom2
        Using frm = ShowOnForm(ctl, main, sep)
            Find(Of TabControl)(ctl, "TabControlBackupFrom").SelectedIndex = 1
            Find(Of TextBox)(ctl, "txtFolder").Text = dir
            Find(Of Button)(ctl, "btnAddFolder").PerformClick()
            Application.DoEvents()

            Dim folders = ctl.GetSeparateSettings().tSetting.Select(Function(s) s.BackupObject).ToList()
            Assert.Contains(dir & "2", folders)
            Assert.DoesNotContain(Path.Combine(dir, "sub"), folders)
        End Using
    End Sub

    <Fact>
    Public Sub ScriptPasswordIsKeptAsTyped()
        Dim main As ReadWriteConfigXML.clsSettingMain = Nothing
        Dim sep = ReadSettings(main)
        Dim dir = TestEnv.NewDir("fs")
        Dim ctl As New SetBackupFrom2.SetBackupFrom2 With {.Act = SetBackupFrom2.SetBackupFrom2.enmActMode.FS}
        Using frm = ShowOnForm(ctl, main, sep)
            Find(Of TextBox)(ctl, "txtFolder").Text = dir
            Find(Of Button)(ctl, "btnAddFolder").PerformClick()
            Dim tv = Find(Of TreeView)(ctl, "TreeViewFolder")
            tv.SelectedNode = tv.Nodes.Find(dir, True).Single()
            Application.DoEvents()
            ' Setting the combo's Text picks the method by its item text.
            Find(Of ComboBox)(ctl, "cmbBackupMethod").Text = "リアルタイム"
            Application.DoEvents()
            Dim passwd = Find(Of TextBox)(ctl, "txtPasswd")
            passwd.Text = " pw "
            ' The form is activated first, then focus moves from the password box to the account
            ' box.
            frm.Activate()
            passwd.Focus()
            Find(Of TextBox)(ctl, "txtAccount").Focus()
            ' txtPasswd's Leave stores the password on the selected folder's setting
            Dim until = Now.AddSeconds(10)
            ' The loop pumps messages until the password is stored or 10 seconds pass. On timeout
            ' the assertion below fails.
            While CType(tv.SelectedNode.Tag, ReadWriteConfigXML.clsSetting).scriptPassword = "" AndAlso Now < until
                Application.DoEvents()
            End While

            Assert.Empty(_boxes)
            ' The password is stored exactly as typed, including the spaces at both ends.
            Assert.Equal(" pw ", ctl.GetSeparateSettings().tSetting.Single(Function(s) s.BackupObject = dir).scriptPassword)
        End Using
    End Sub
End Class
