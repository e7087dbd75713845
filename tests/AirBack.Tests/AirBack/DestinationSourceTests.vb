Imports System.IO
Imports System.Runtime.InteropServices
Imports System.Windows.Forms
Imports Xunit

''' <summary>
''' frmHome のバックアップ先画面（SetBackupTo）とバックアップ元画面（SetBackupFrom2）を、トレイの「開く」から
''' 一時的な設定フォルダで動かす。エージェントの側の ABCommunication.memory はテストが作り、設定の読み直し要求
''' （configReloadRequest）が立つのを見る。確認の MessageBox とダイアログは、テストが決めたボタンをタイマーで押す。
''' </summary>
<Collection("WinForms")>
Public Class DestinationSourceTests
    Inherits AirBackTestBase
    Implements IDisposable

#Region "エージェントの側の共有メモリ"
    ''' <summary>
    ''' The Ansi form of kernel32's CreateFileMappingA, so the mapping name goes over as an ANSI
    ''' string.
    ''' </summary>
    Private Declare Ansi Function CreateFileMapping Lib "kernel32" Alias "CreateFileMappingA" (ByVal hFile As IntPtr, ByVal lpAttributes As IntPtr,
                       ByVal flProtect As UInt32, ByVal dwMaximumSizeHigh As UInt32, ByVal dwMaximumSizeLow As UInt32, ByVal lpName As String) As IntPtr
    Private Declare Function MapViewOfFile Lib "kernel32" (ByVal hFileMappingObject As IntPtr, ByVal dwDesiredAccess As UInt32,
                       ByVal dwFileOffsetHigh As UInt32, ByVal dwFileOffsetLow As UInt32, ByVal dwNumberOfBytesToMap As UInt32) As IntPtr
    Private Declare Function UnmapViewOfFile Lib "kernel32" (ByVal lpBaseAddress As IntPtr) As Boolean
    Private Declare Function CloseHandle Lib "kernel32" (ByVal hObject As IntPtr) As Boolean
    ''' <summary>
    ''' Handle and view of ABCommunication.memory, created by the test in the agent's place.
    ''' CloseHome releases both.
    ''' </summary>
    Private _hComm As IntPtr
    Private _pComm As IntPtr
#End Region

    Private Const NonPublic As Reflection.BindingFlags = Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance
    ''' <summary>文言の一部 → MessageBox で押すボタン（OkClick, YesClick, CancelClick ...）。無いものは閉じる（キャンセル）</summary>
    Private ReadOnly _boxAnswers As New Dictionary(Of String, String)
    ''' <summary>ダイアログの型名 → 押すボタンの名前（Nothing: 記録だけして、自分で閉じるのを待つ）</summary>
    Private ReadOnly _dlgAnswers As New Dictionary(Of String, String)
    ''' <summary>開いたダイアログの型名（出た順）</summary>
    Private ReadOnly _dialogs As New List(Of String)
    ''' <summary>
    ''' This 20 ms timer calls Answer, replacing the base class's 200 ms timer that only closes
    ''' boxes.
    ''' </summary>
    Private ReadOnly _answer As Timer
    Private _startup As AirBack.frmStartup

    Public Sub New()
        ' 基底のタイマーは全ての MessageBox を閉じる（キャンセル）ので止め、ここで答える
        _watch.Stop()
        _answer = New Timer With {.Interval = 20}
        AddHandler _answer.Tick, Sub() Answer()
        _answer.Start()
    End Sub

    Private Sub DisposeAnswer() Implements IDisposable.Dispose
        _answer.Dispose()
        MyBase.Dispose()
    End Sub

    ''' <summary>
    ''' Each tick answers the open forms. A message box with a matching key is recorded and the
    ''' named private method is invoked. A box with no match is left for the CloseBoxes call at the
    ''' end, which cancels it.
    ''' </summary>
    Private Sub Answer()
        For Each f As Form In Application.OpenForms.Cast(Of Form)().ToList()
            Dim name = f.GetType().Name
            If name.Contains("MessageBox") Then
                Dim text = CStr(f.GetType().GetField("msgbox_text", NonPublic).GetValue(f))
                Dim key = _boxAnswers.Keys.FirstOrDefault(Function(k) text.Contains(k))
                ' An unmatched box is skipped here and is not recorded twice. CloseBoxes below
                ' records it and closes it.
                If key Is Nothing Then Continue For
                _boxes.Add(f.Text & ":" & text)
                f.GetType().GetMethod(_boxAnswers(key), NonPublic).Invoke(f, {Nothing, EventArgs.Empty})
            ElseIf _dlgAnswers.ContainsKey(name) AndAlso f.Visible AndAlso Not "seen".Equals(f.Tag) Then
                ' The "seen" Tag makes each dialog instance be recorded and clicked only once,
                ' even though the timer finds it open on later ticks.
                f.Tag = "seen"
                _dialogs.Add(name)
                ' The button is found by name anywhere in the dialog's controls. A Nothing answer
                ' only records the dialog and waits for it to close itself.
                If _dlgAnswers(name) IsNot Nothing Then ClickPanel(f.Controls.Find(_dlgAnswers(name), True)(0))
            End If
        Next
        CloseBoxes()
    End Sub

    ''' <summary>dir\AirBack.xml: バックアップ先ごとに任意フォルダ src を一つ（有効・リアルタイム、圧縮なし）と、デスクトップ（有効・リアルタイム）</summary>
    Private Sub WriteSettings(dir As String, ParamArray dests() As (dst As String, src As String))
        ' maxLogNo equals the number of destinations. The source task of destination i gets the
        ' prefix i+1 in five digits, so 00001 and then 00002.
        Dim xml As New Text.StringBuilder
        xml.Append("<?xml version=""1.0"" encoding=""utf-8""?><AirBack><setting><edition>0</edition><maxLogNo>" & dests.Length & "</maxLogNo><loglevel>3</loglevel>" &
                   "<logsavedays>30</logsavedays><compareOption>1</compareOption><backupSpeed>3</backupSpeed><backupSpeedAC>2</backupSpeedAC><totalupdate>1</totalupdate></setting>")
        For i As Integer = 0 To dests.Length - 1
            ' Each destination has two enabled tasks: DT (the desktop) and the given folder. Only
            ' the folder task carries a log prefix, compression off and syncdelete on.
            xml.Append("<backup><dst>" & dests(i).dst & "</dst><enable>1</enable><cloud>0</cloud><mediatype>1</mediatype><fileversion>1</fileversion><separateUpdate>1</separateUpdate>" &
                       "<task><src>DT</src><enable>1</enable><cycle>0</cycle><gen>1</gen></task>" &
                       "<task><src>" & dests(i).src & "</src><networkdrive>0</networkdrive><enable>1</enable><logfilePrefix>" & (i + 1).ToString("00000") & "</logfilePrefix><cycle>0</cycle>" &
                       "<intervalHour>1</intervalHour><gen>1</gen><crypt>0</crypt><compress>0</compress><cryptPhrase></cryptPhrase><vss>0</vss><syncdelete>1</syncdelete></task></backup>")
        Next
        xml.Append("</AirBack>")
        ' Creating the directory lets the settings go into a folder that does not exist yet, such
        ' as <dest>\RI\<user>.
        Directory.CreateDirectory(dir)
        File.WriteAllText(Path.Combine(dir, "AirBack.xml"), xml.ToString)
    End Sub

    ''' <summary>バックアップ先の一覧（AirBack.xml の dst）</summary>
    Private Function SavedDestinations(Optional ByVal dir As String = Nothing) As String()
        ' With no dir given, this reads the test's own settings folder.
        Return XDocument.Load(Path.Combine(If(dir, _setDir), "AirBack.xml")).Descendants("dst").Select(Function(x) x.Value).ToArray()
    End Function

    ''' <summary>エージェントの共有メモリを作ってから起動し、トレイの「開く」で frmHome を開いてメニューのボタンを押す</summary>
    Private Function OpenHome(menu As Func(Of AirBack.frmHome, Control)) As AirBack.frmHome
        ' Handle -1 makes a page-file-backed mapping. &H4 is PAGE_READWRITE, and the size is 1080
        ' bytes under the name the program opens.
        _hComm = CreateFileMapping(New IntPtr(-1), IntPtr.Zero, &H4UI, 0UI, 1080UI, "ABCommunication.memory")
        ' &HF001F is FILE_MAP_ALL_ACCESS, and a length of 0 maps the whole object.
        _pComm = MapViewOfFile(_hComm, &HF001FUI, 0UI, 0UI, 0UI)
        ' The first eight bytes start as the character '0'. Byte 1 is the reload request flag that
        ' ReloadRequested reads.
        For i As Integer = 0 To 7
            Marshal.WriteByte(_pComm, i, AscW("0"c))
        Next
        _startup = AirBack.My.MyProject.Forms.frmStartup
        _startup.Show()
        ' This waits up to 5 s until the private IsAgentAlive sees the mapping, before the home
        ' form is opened.
        Pump(5000, Function() CBool(GetType(AirBack.frmStartup).GetMethod("IsAgentAlive", NonPublic).Invoke(_startup, Nothing)))
        _startup.ToolStripMenuItemOpen.PerformClick()
        Pump(3000, Function() AirBack.modAirBack._frmHome IsNot Nothing AndAlso AirBack.modAirBack._frmHome.Visible)
        Dim home = AirBack.modAirBack._frmHome
        ' The chosen menu button is clicked, then 500 ms pass so the panel can switch.
        ClickPanel(menu(home))
        Pump(500)
        Return home
    End Function

    ''' <summary>エージェントへの設定の読み直し要求が立っているか（見たら下ろす）</summary>
    Private Function ReloadRequested() As Boolean
        ' The flag is read and set back to '0'. Each check then sees only requests made since the
        ' previous one.
        Dim requested = Marshal.ReadByte(_pComm, 1) = AscW("1"c)
        Marshal.WriteByte(_pComm, 1, AscW("0"c))
        Return requested
    End Function

    Private Sub CloseHome()
        If AirBack.modAirBack._frmHome IsNot Nothing Then AirBack.modAirBack._frmHome.Dispose()
        If _startup Is Nothing Then Exit Sub
        ' GUI の接続を切ってから共有メモリを消す（後のテストがエージェントがいると見ないように）
        Dim sm = GetType(AirBack.frmStartup).GetField("_smCommunication", NonPublic).GetValue(_startup)
        _startup.Dispose()
        If sm IsNot Nothing Then
            ' The first System.Timers.Timer field of the object is disposed so it stops polling.
            ' The 200 ms sleep lets a tick already running finish before the map is closed.
            Dim tmr = sm.GetType().GetFields(NonPublic).Select(Function(f) f.GetValue(sm)).OfType(Of Timers.Timer)().First()
            tmr.Dispose()
            Threading.Thread.Sleep(200)
            ' The private CloseFileMap is called with the object's current handle and view fields
            ' and an empty third argument.
            sm.GetType().GetMethod("CloseFileMap", NonPublic).Invoke(sm, {sm.GetType().GetField("_hFileMap", NonPublic).GetValue(sm), sm.GetType().GetField("_lpFileMap", NonPublic).GetValue(sm), ""})
        End If
        ' The test's own view and handle are released last. With no mapping left, later tests do
        ' not see an agent.
        UnmapViewOfFile(_pComm)
        CloseHandle(_hComm)
    End Sub

    Private Shared Function Find(Of T As Control)(ctl As Control, name As String) As T
        ' Searches all nested controls and returns the first match. It throws if no control has
        ' that name.
        Return CType(ctl.Controls.Find(name, True)(0), T)
    End Function

    ''' <summary>タブの SetBackupTo（frmHome の一覧）</summary>
    Private Shared Function DestControls(home As AirBack.frmHome) As List(Of SetBackupTo.SetBackupTo)
        ' The home form keeps its destination pages in the private field _SetBackupTo. The last
        ' entry is the page being added.
        Return CType(GetType(AirBack.frmHome).GetField("_SetBackupTo", NonPublic).GetValue(home), List(Of SetBackupTo.SetBackupTo))
    End Function

    ''' <summary>マウスで押した時のように、ボタンにフォーカスを移してから押す</summary>
    Private Shared Sub Click(btn As Control)
        ' Focus first, so focus-change handlers run before the click as they would with a mouse.
        ' The 300 ms pump gives the timer time to answer any box or dialog.
        btn.Focus()
        ClickPanel(btn)
        Pump(300)
    End Sub

    ''' <summary>
    ''' バックアップ先の追加：空のフォルダと（Linux では届かない）共有フォルダはコードの文言で断られ、
    ''' ローカルのフォルダはページを進めて「完了」で AirBack.xml に加わり、タブに出る。そこにある圧縮の異なる
    ''' 以前のバックアップは、確認の上で削除される（DeleteOldBackup → dlgResult）。
    ''' </summary>
    <Fact>
    Public Sub AddDestination_LocalFolderIsSavedSharePathRefused()
        Dim dest1 = TestEnv.NewDir("dst1")
        Dim dest2 = TestEnv.NewDir("dst2")
        ' dest2 already holds older settings under RI\<user>, written with compression 0. Turning
        ' compression on further down then raises the "different compression" warning.
        Dim old2 = Path.Combine(dest2, "RI", Environment.UserName)
        WriteSettings(old2, (dest2, TestEnv.NewDir("oldsrc")))
        WriteSettings(_setDir, (dest1, TestEnv.NewDir("src1")))
        _boxAnswers("バックアップ先の追加を行います。") = "OkClick"
        _boxAnswers("圧縮暗号方式が異なるバックアップデータが存在します。") = "OkClick"
        _boxAnswers("引き続きバックアップ元の設定を行ってください。") = "OkClick"
        ' The dialog that reports the deletion of the old data is closed with its OK button.
        _dlgAnswers("dlgResult") = "btnOK"
        Try
            Dim home = OpenHome(Function(h) h.btnSetBackup2)
            ' btnSetBackup2 opens panel 3, the destination screen, with one tab per saved
            ' destination.
            Assert.Same(home.ManagedPanel03, home.ManagePanels.SelectedPanel)
            Assert.Equal({dest1}, home.TabBackupTo.TabPages.Cast(Of TabPage).Select(Function(p) p.Text).ToArray())
            Assert.Equal("追加", home.btnComm32.Text)

            Click(home.btnComm32)                                               ' 追加
            ' "Add" replaces the tabs with one "新規追加" page and turns on its wizard buttons.
            Assert.Equal({"新規追加"}, home.TabBackupTo.TabPages.Cast(Of TabPage).Select(Function(p) p.Text).ToArray())
            Dim txt = Find(Of TextBox)(DestControls(home).Last(), "txtFolder")
            txt.Text = ""
            Click(home.btnComm32)                                               ' 次へ: 空
            txt.Text = "\\fileserver\share"
            Click(home.btnComm32)                                               ' 次へ: 届かない共有フォルダ
            ' The empty folder and the unreachable share are refused with these two warnings, in
            ' that order, and the wizard stays on the folder page.
            Assert.Equal({"AirBack 注意:バックアップ先を指定してください。",
                          "AirBack 注意:指定されたネットワークパスにアクセスできません。" & vbCrLf & "別のネットワークパスを指定して下さい。"}, _boxes)
            _boxes.Clear()

            txt.Text = dest2
            Click(home.btnComm32)                                               ' 次へ → メディア
            Assert.Equal("戻る", home.btnComm31.Text)
            Click(home.btnComm32)                                               ' 次へ → 圧縮・暗号化
            ' Compression on differs from the old settings in dest2, so the old data must be
            ' deleted.
            Find(Of CheckBox)(DestControls(home).Last(), "chbCompress").Checked = True
            Click(home.btnComm32)                                               ' 次へ → 確認
            Assert.Equal("完了", home.btnComm32.Text)
            Click(home.btnComm32)                                               ' 完了
            Pump(500)

            ' Only dlgResult appears. dest2 ends up empty because the old RI folder under it was
            ' deleted.
            Assert.Equal({"dlgResult"}, _dialogs)
            Assert.True(Directory.Exists(dest2))
            Assert.Empty(Directory.GetFileSystemEntries(dest2))
            Assert.Equal({dest1, dest2}, SavedDestinations())
            ' The new last backup entry holds compress 1, from the check box.
            Assert.Equal("1", XDocument.Load(Path.Combine(_setDir, "AirBack.xml")).Descendants("backup").Last().Descendants("compress").First().Value)
            Assert.Equal({dest1, dest2}, home.TabBackupTo.TabPages.Cast(Of TabPage).Select(Function(p) p.Text).ToArray())
            Assert.Equal("追加", home.btnComm32.Text)
            Assert.Equal({"AirBack 確認:バックアップ先の追加を行います。",
                          "AirBack 注意:圧縮暗号方式が異なるバックアップデータが存在します。" & vbCrLf & "以前のデータは削除されます。",
                          "AirBack 情報:引き続きバックアップ元の設定を行ってください。"}, _boxes)
        Finally
            CloseHome()
        End Try
    End Sub

    ''' <summary>追加の各ページ（フォルダ・メディア・圧縮暗号化・確認）での「キャンセル」、「戻る」、削除ページの「キャンセル」は何も保存しない</summary>
    <Fact>
    Public Sub AddDestination_CancelAtEachPageSavesNothing()
        Dim dest1 = TestEnv.NewDir("dst1")
        Dim dest2 = TestEnv.NewDir("dst2")
        WriteSettings(_setDir, (dest1, TestEnv.NewDir("src1")))
        ' The file contents are kept so that the end can prove no cancel path wrote anything.
        Dim xmlBefore = File.ReadAllText(Path.Combine(_setDir, "AirBack.xml"))
        ' The final confirmation is answered with Cancel. Only the page 3 case reaches it.
        _boxAnswers("バックアップ先の追加を行います。") = "CancelClick"
        Try
            Dim home = OpenHome(Function(h) h.btnSetBackup2)
            ' The loop cancels at page 0 (folder), 1 (media), 2 (compression, after going back to
            ' media) and 3 (confirm, after Finish was refused). Each time, one tab and
            ' "add/delete" must come back.
            For page As Integer = 0 To 3
                Click(home.btnComm32)                                           ' 追加
                Find(Of TextBox)(DestControls(home).Last(), "txtFolder").Text = dest2
                For n As Integer = 1 To page
                    Click(home.btnComm32)                                       ' 次へ
                Next
                ' Two Nexts reach compression. "Back" returns to the media page, and the button
                ' reads Next again.
                If page = 2 Then
                    Click(home.btnComm31)                                       ' 戻る → メディア
                    Assert.Equal("次へ", home.btnComm32.Text)
                    Assert.True(Find(Of Panel)(DestControls(home).Last(), "pnlMedia").Visible)
                End If
                ' Finish raises the confirmation. Cancelling it keeps the confirm page, so the
                ' Cancel button below still exists.
                If page = 3 Then Click(home.btnComm32)                         ' 完了 → 確認でキャンセル: 確認ページのまま
                Assert.Equal("キャンセル", home.btnComm33.Text)
                Click(home.btnComm33)                                           ' キャンセル
                Assert.Equal({dest1}, home.TabBackupTo.TabPages.Cast(Of TabPage).Select(Function(p) p.Text).ToArray())
                Assert.Equal({"追加", "削除"}, {home.btnComm32.Text, home.btnComm33.Text})
            Next
            ' The delete page's Cancel must also bring back "add/delete" without saving.
            Click(home.btnComm33)                                               ' 削除 → 削除ページ
            Assert.Equal({"削除", "キャンセル"}, {home.btnComm32.Text, home.btnComm33.Text})
            Click(home.btnComm33)                                               ' キャンセル
            Assert.Equal({"追加", "削除"}, {home.btnComm32.Text, home.btnComm33.Text})

            Assert.Equal(xmlBefore, File.ReadAllText(Path.Combine(_setDir, "AirBack.xml")))
            ' Only the one confirmation from page 3 appeared. No other box came up during the
            ' cancels.
            Assert.Equal({"AirBack 確認:バックアップ先の追加を行います。"}, _boxes)
        Finally
            CloseHome()
        End Try
    End Sub

    ''' <summary>
    ''' バックアップ先の削除：「以前のバックアップデータも削除する」無しでは AirBack.xml から消えるだけ、
    ''' 有りでは &lt;先&gt;\RI\&lt;ユーザー&gt; も削除され（ProgressDialog → RestoreOrDelete → dlgResult）、どちらもエージェントに知らせる。
    ''' </summary>
    <Fact>
    Public Sub DeleteDestination_WithAndWithoutOldBackupData()
        Dim dest1 = TestEnv.NewDir("dst1")
        Dim dest2 = TestEnv.NewDir("dst2")
        ' dest1 holds a generation-00 file under RI\<user>, and dest2 holds a plain file there.
        ' This shows which folders each kind of delete removes.
        Dim old1 = Path.Combine(dest1, "RI", Environment.UserName)
        Dim old2 = Path.Combine(dest2, "RI", Environment.UserName)
        Directory.CreateDirectory(Path.Combine(old1, "$AFS", "LD", "00"))
        File.WriteAllText(Path.Combine(old1, "$AFS", "LD", "00", "a.txt"), "a")
        Directory.CreateDirectory(old2)
        File.WriteAllText(Path.Combine(old2, "b.txt"), "b")
        WriteSettings(_setDir, (dest1, TestEnv.NewDir("src1")), (dest2, TestEnv.NewDir("src2")))
        _boxAnswers("バックアップ先情報の削除を行います。") = "OkClick"
        _dlgAnswers("dlgResult") = "btnOK"
        Try
            Dim home = OpenHome(Function(h) h.btnSetBackup2)
            ' Just opening the screen must not raise the reload request.
            Assert.False(ReloadRequested())

            ' The second tab, dest2, is deleted without chkDestroy. Only its settings entry goes,
            ' and b.txt stays.
            home.TabBackupTo.SelectedIndex = 1
            Click(home.btnComm33)                                               ' 削除 → 削除ページ
            Click(home.btnComm32)                                               ' 削除
            Assert.Equal({dest1}, SavedDestinations())
            Assert.True(File.Exists(Path.Combine(old2, "b.txt")))
            Assert.True(ReloadRequested())
            Assert.Equal({dest1}, home.TabBackupTo.TabPages.Cast(Of TabPage).Select(Function(p) p.Text).ToArray())

            Click(home.btnComm33)
            ' dest1 is now the only page. With chkDestroy on, its old data is deleted as well.
            Find(Of CheckBox)(DestControls(home)(0), "chkDestroy").Checked = True
            Click(home.btnComm32)
            ' Deletion with data runs through a progress dialog. This waits up to 2 s for
            ' dlgResult, then 300 ms more.
            Pump(2000, Function() _dialogs.Count > 0)
            Pump(300)
            Assert.Empty(SavedDestinations())
            Assert.False(Directory.Exists(old1))
            ' Only <dest>\RI\<user> is removed. The RI folder itself stays.
            Assert.True(Directory.Exists(Path.Combine(dest1, "RI")))
            Assert.Equal({"dlgResult"}, _dialogs)
            Assert.True(ReloadRequested())
            Assert.Empty(home.TabBackupTo.TabPages)
            ' バックアップ先が無いとバックアップ元の画面は開かない
            ClickPanel(home.btnSetBackup1)
            Pump(300)
            ' With no destinations left, the source screen is refused, and panel 3 stays selected.
            Assert.Same(home.ManagedPanel03, home.ManagePanels.SelectedPanel)
            ' The two delete confirmations come first, followed by the warning from the refused
            ' source screen.
            Assert.Equal({"AirBack 確認:バックアップ先情報の削除を行います。", "AirBack 確認:バックアップ先情報の削除を行います。",
                          "AirBack 注意:バックアップ先設定がない場合は、" & vbCrLf & "バックアップ元設定はできません。"}, _boxes)
        Finally
            CloseHome()
        End Try
    End Sub

    ''' <summary>
    ''' バックアップ元：バックアップ先ごとのタブ。曜日の無いスケジュールはコードの文言で断られ、「元に戻す」で戻る。
    ''' 「保存」で接続できないバックアップ先を dlgNotInstallMedia が示し、dlgCheckReadWrite（読み書きの確認）、
    ''' dlgCheckList を経て AirBack.xml とバックアップ先の写し、リストアツールを書き、エージェントに知らせる。
    ''' </summary>
    <Fact>
    Public Sub SourcePanel_RevertAndSave()
        Dim dest1 = TestEnv.NewDir("dst1")
        ' The "usb" folder is never created, so the second destination cannot be reached. That
        ' brings up dlgNotInstallMedia on save.
        Dim missing = Path.Combine(TestEnv.NewDir("gone"), "usb")
        Dim src1 = TestEnv.NewDir("src1")
        WriteSettings(_setDir, (dest1, src1), (missing, TestEnv.NewDir("src2")))
        _dlgAnswers("dlgNotInstallMedia") = "OK_Button"
        ' dlgCheckReadWrite gets no button. It is only recorded and must close on its own.
        _dlgAnswers("dlgCheckReadWrite") = Nothing
        _dlgAnswers("dlgCheckList") = "OK_Button"
        Try
            Dim home = OpenHome(Function(h) h.btnSetBackup1)
            Assert.Same(home.ManagedPanel02, home.ManagePanels.SelectedPanel)
            Assert.Equal({dest1, missing}, home.TabBackupFrom.TabPages.Cast(Of TabPage).Select(Function(p) p.Text).ToArray())
            ' The first tab belongs to dest1, and its first control is the source editor.
            Dim ctl = CType(home.TabBackupFrom.TabPages(0).Controls(0), SetBackupFrom2.SetBackupFrom2)

            ' デスクトップをスケジュールにして曜日を選ばずに保存 → 断られる
            Dim tree = Find(Of TreeView)(ctl, "TreeViewCategory")
            ' The first child of the first root node is the desktop task, which starts as
            ' real-time.
            tree.SelectedNode = tree.Nodes(0).Nodes(0)
            Dim cmb = Find(Of ComboBox)(ctl, "cmbBackupMethod")
            cmb.SelectedIndex = cmb.Items.IndexOf("スケジュール")
            ' btnComm22 saves. A schedule without weekdays is refused before any dialog opens.
            Click(home.btnComm22)
            Assert.Equal({"AirBack 注意:スケジュール設定を行ってください。"}, _boxes)
            Assert.Empty(_dialogs)
            ' btnComm21 reverts. Afterwards nothing counts as changed, and the desktop task is
            ' real-time again.
            Click(home.btnComm21)                                               ' 元に戻す
            Assert.False(ctl.GetChanged)
            Assert.Equal(CommonVB.CommonFunc.enmBackupMode.RealTime, ctl.GetSeparateSettings().tSetting(0).BackupMode)

            _boxes.Clear()
            Click(home.btnComm22)                                               ' 保存
            Pump(1000)
            ' The dialogs must appear in this order: unreachable media, the read/write check, then
            ' the check list.
            Assert.Equal({"dlgNotInstallMedia", "dlgCheckReadWrite", "dlgCheckList"}, _dialogs)
            Dim saved = XDocument.Load(Path.Combine(_setDir, "AirBack.xml"))
            ' Saving changes totalupdate from the 1 written by WriteSettings to 2.
            Assert.Equal("2", saved.Descendants("totalupdate").Single().Value)
            Assert.Equal({dest1, missing}, SavedDestinations())
            ' The copy of the settings under dest1\RI\<user> lists only dest1, while the main file
            ' keeps both destinations.
            Assert.Equal({dest1}, SavedDestinations(Path.Combine(dest1, "RI", Environment.UserName)))
            ' Saving must not create the unreachable destination's folder.
            Assert.False(Directory.Exists(missing))
            ' リストアツールの置き場所（テストではプログラムのフォルダがテストホストのものでコピーするファイルは無い）
            Assert.True(Directory.Exists(Path.Combine(dest1, "RI", "AirBackRestore", "ja")))
            ' No line in the operation log may have "3" in its second tab-separated field, the
            ' number that ERR records carry.
            Assert.DoesNotContain(File.ReadAllLines(Directory.GetFiles(Path.Combine(_setDir, "log"), "op_*.log")(0)), Function(l) l.Split(vbTab(0)).ElementAtOrDefault(1) = "3")
            Assert.True(ReloadRequested())
            Assert.Empty(_boxes)
        Finally
            CloseHome()
        End Try
    End Sub

    ''' <summary>TabMangerForGC と TabPageManager の RemoveTabPage はその番号のページを取り除く（タブに見えている先頭のページではない）</summary>
    <Fact>
    Public Sub TabManager_RemoveTabPageRemovesThatPage()
        ' RemoveTabPage(2) removes C. After ChangeOneVisible(0) leaves only A shown,
        ' RemoveTabPage(1) still removes B, and ChangeAllVisible then shows only A.
        Using tabs As New GrapeCity.Win.Containers.GcTabControl
            Dim manager As New AirBack.TabMangerForGC(tabs)
            For Each caption In {"A", "B", "C"}
                manager.AddTabPage(New GrapeCity.Win.Containers.GcTabPage(caption))
            Next
            manager.RemoveTabPage(2)
            Assert.Equal({"A", "B"}, tabs.TabPages.Cast(Of TabPage).Select(Function(p) p.Text))
            manager.ChangeOneVisible(0)
            manager.RemoveTabPage(1)
            Assert.Equal({"A"}, tabs.TabPages.Cast(Of TabPage).Select(Function(p) p.Text))
            manager.ChangeAllVisible()
            Assert.Equal({"A"}, tabs.TabPages.Cast(Of TabPage).Select(Function(p) p.Text))
        End Using
        ' 標準の TabControl 用の TabPageManager も同じ
        Using tabs As New TabControl
            Dim manager As New AirBack.TabPageManager(tabs)
            For Each caption In {"A", "B", "C"}
                manager.AddTabPage(New TabPage(caption))
            Next
            manager.RemoveTabPage(2)
            Assert.Equal({"A", "B"}, tabs.TabPages.Cast(Of TabPage).Select(Function(p) p.Text))
        End Using
    End Sub

End Class
