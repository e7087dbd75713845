Imports System.IO
Imports System.Windows.Forms
Imports Xunit
Imports ReadWriteXML.ReadWriteConfigXML

''' <summary>
''' 初回設定ウィザード frmFirstTime を初回起動（AirBack.xml 無し）の frmStartup から開き、ページ順に入力して保存する。
''' 問い（はい/いいえ）の MessageBox には「はい」で答える（基底のタイマーは閉じるだけで答えを選べないので止める）。
''' </summary>
<Collection("WinForms")>
Public Class WizardTests
    Inherits AirBackTestBase
    Implements IDisposable

    ''' <summary>
    ''' _answer is a second UI timer. Unlike the base timer, it can pick the Yes answer.
    ''' </summary>
    Private ReadOnly _answer As Timer

    Public Sub New()
        ' The base watch timer is stopped first so that only _answer handles boxes. If both timers
        ' ran, a question box could be closed without Yes being pressed.
        _watch.Stop()
        ' The 200 ms interval is short enough that a modal box raised by a click is answered while
        ' the test pumps.
        _answer = New Timer With {.Interval = 200}
        AddHandler _answer.Tick, Sub() AnswerBoxes()
        _answer.Start()
    End Sub

    ''' <summary>
    ''' The private name still implements IDisposable.Dispose. The base Dispose is called explicitly
    ''' so the base class cleanup still runs after _answer is released.
    ''' </summary>
    Private Sub DisposeAnswer() Implements IDisposable.Dispose
        _answer.Dispose()
        MyBase.Dispose()
    End Sub

    ''' <summary>開いている MessageBox の文言を記録し、「はい」があれば押す（無ければ閉じる）</summary>
    Private Sub AnswerBoxes()
        ' OpenForms is copied with ToList because pressing Yes or calling Close removes a form
        ' from the collection during the loop.
        For Each f As Form In Application.OpenForms.Cast(Of Form)().ToList()
            If f.GetType().Name.Contains("MessageBox") Then
                ' The text comes from the private msgbox_text field. When that field is absent,
                ' the entry is the caption followed by ":" alone.
                Dim fld = f.GetType().GetField("msgbox_text", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance)
                ' Entries have the form "caption:text", which is the form the tests compare
                ' against, for example "AirBack 確認:設定を登録しますか？".
                _boxes.Add(f.Text & ":" & If(fld Is Nothing, "", CStr(fld.GetValue(f))))
                ' Both the English and the Japanese Yes captions are accepted. A box without
                ' either is simply closed.
                Dim yes = f.Controls.OfType(Of Button)().FirstOrDefault(Function(b) b.Text = "Yes" OrElse b.Text = "はい")
                If yes IsNot Nothing Then yes.PerformClick() Else f.Close()
            End If
        Next
    End Sub

    ''' <summary>初回起動の frmStartup を表示し、開いたウィザードを返す</summary>
    Private Function StartWizard(startup As AirBack.frmStartup) As AirBack.frmFirstTime
        startup.Show()
        Pump(20000, Function() OpenForm(Of AirBack.frmFirstTime)() IsNot Nothing)
        Dim wizard = OpenForm(Of AirBack.frmFirstTime)()
        ' The assert message joins the recorded boxes with "|", so a missing wizard shows which
        ' box startup raised instead.
        Assert.True(wizard IsNot Nothing, String.Join("|", _boxes))
        ' The extra 300 ms lets the wizard's first page finish loading before the test clicks.
        Pump(300)
        Return wizard
    End Function

    Private Shared Sub Click(btn As Button)
        ' The assert message is the button's caption, so a click on a page that is not ready fails
        ' here and names the button.
        Assert.True(btn.Visible AndAlso btn.Enabled, btn.Text)
        btn.PerformClick()
        Pump(300)
    End Sub

    ''' <summary>
    ''' バックアップ元ページの「フォルダから選択」タブでフォルダのツリーを開いてそのフォルダをチェックする
    ''' （利用者のクリックと同じく AfterCheck は ByMouse で届ける）
    ''' </summary>
    Private Shared Sub AddSource(wizard As AirBack.frmFirstTime, folder As String)
        ' Tab index 1 is the "select from folder" tab that holds TreeViewFolder.
        CType(wizard.SetBackupFromEasy.Controls.Find("TabControlBackupFrom", True)(0), TabControl).SelectedIndex = 1
        Dim tree = CType(wizard.SetBackupFromEasy.Controls.Find("TreeViewFolder", True)(0), TreeView)
        ' The walk starts at the first root node and goes one level deeper on each pass until a
        ' node's Name equals the folder.
        Dim node = tree.Nodes(0)
        Do
            node.Expand()
            ' DoEvents lets the expansion fill in child nodes before they are searched.
            Application.DoEvents()
            ' A child qualifies if its Name equals folder or is a directory prefix of it. TrimEnd
            ' followed by one separator makes "/" and "/tmp/" both end in exactly one separator.
            ' It also stops "/tmp/a" from matching "/tmp/ab". The longest match wins, and First
            ' throws if no child leads toward the folder.
            node = node.Nodes.Cast(Of TreeNode)().Where(Function(n) folder = n.Name OrElse folder.StartsWith(n.Name.TrimEnd(Path.DirectorySeparatorChar) & Path.DirectorySeparatorChar)).
                              OrderByDescending(Function(n) n.Name.Length).First()
        Loop Until node.Name = folder
        node.Checked = True
        ' Setting Checked raises AfterCheck with TreeViewAction.Unknown. This reflective call to
        ' OnAfterCheck is what delivers the ByMouse action the wizard sees from a user.
        GetType(TreeView).GetMethod("OnAfterCheck", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).Invoke(tree, {New TreeViewEventArgs(node, TreeViewAction.ByMouse)})
        Pump(300)
    End Sub

    Private Shared Sub CloseWizard(startup As AirBack.frmStartup)
        ' 中断扱い（End）にならないよう完了済みにして閉じる
        For Each wizard In Application.OpenForms.OfType(Of AirBack.frmFirstTime)().ToList()
            ' Setting the private flag by reflection means the wizard closes as completed. Closing
            ' the startup form and disposing it afterwards frees the default instance for the next
            ' test.
            wizard.GetType().GetField("_IsFinalSetted", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).SetValue(wizard, True)
            wizard.Close()
        Next
        startup.Close()
        startup.Dispose()
    End Sub

    ''' <summary>
    ''' ようこそ → バックアップ元（フォルダ二つ）→ バックアップ先（フォルダ）→ 圧縮・暗号（パスフレーズ二度同じ）→ レポートメール → 確認 → 保存：
    ''' AirBack.xml とバックアップ先の写し、ini の [Mail] が書かれ、トレイメニューが戻り、「今すぐバックアップ」でエージェントがコピーする。
    ''' frmHome はその設定を表示する。
    ''' </summary>
    <Fact>
    Public Sub PagesInOrderSaveSettingsAndBackUpNow()
        ' Each source folder gets one distinct file, so the copy check can look for a.txt and
        ' b.txt separately.
        Dim src1 = TestEnv.NewDir("wiz-src1")
        Dim src2 = TestEnv.NewDir("wiz-src2")
        File.WriteAllText(Path.Combine(src1, "a.txt"), "one")
        File.WriteAllText(Path.Combine(src2, "b.txt"), "two")
        Dim dest = TestEnv.NewDir("wiz-dest")
        Dim logDir = Path.Combine(_setDir, "log")
        ' エージェント（サービス）の代わりを設定フォルダ指定で動かしておく（テストの実行ファイルの隣には置けないため）
        Dim agent = Process.Start(New ProcessStartInfo("mono", """" & Path.Combine(Path.GetDirectoryName(GetType(WizardTests).Assembly.Location), "AirBackAgent.exe") & """ """ & _setDir & """ """ & logDir & """") With {.UseShellExecute = False})
        Dim startup = AirBack.My.MyProject.Forms.frmStartup
        Try
            Dim wizard = StartWizard(startup)
            ' The wizard opens on ManagedPanel1, and Next goes straight to ManagedPanel3, so
            ' ManagedPanel2 is not on this path.
            Assert.Same(wizard.ManagedPanel1, wizard.PanelManager.SelectedPanel)

            Click(wizard.btnNext)
            Assert.Same(wizard.ManagedPanel3, wizard.PanelManager.SelectedPanel)
            AddSource(wizard, src1)
            AddSource(wizard, src2)

            Click(wizard.btnNext)
            Assert.Same(wizard.ManagedPanel4, wizard.PanelManager.SelectedPanel)
            ' The destination page must list local drives as DispDriveInfo controls before the
            ' folder is typed.
            Assert.NotEmpty(wizard.PanelLocal.Controls.OfType(Of DispDriveInfo.DispDriveInfo)())
            wizard.txtFolder.Text = dest

            Click(wizard.btnNext)
            Assert.Same(wizard.ManagedPanel5, wizard.PanelManager.SelectedPanel)
            wizard.chbCompress.Checked = True
            wizard.chbEncryption.Checked = True
            wizard.txtPassphrase.Text = "pass-1"
            ' Both passphrase fields match, so Next is not refused on this page.
            wizard.txtReEnter.Text = "pass-1"

            Click(wizard.btnNext)
            Assert.Same(wizard.ManagedPanel6, wizard.PanelManager.SelectedPanel)
            wizard.txtServerName.Text = "127.0.0.1"
            ' Unlike rdbReport1 in the refusal test, this choice passes Next with no test send, as
            ' the empty _boxes check on the summary page shows.
            wizard.rdbReport3.Checked = True

            Click(wizard.btnNext)
            Assert.Same(wizard.ManagedPanel7, wizard.PanelManager.SelectedPanel)
            Assert.Equal("保存", wizard.btnFinish.Text)
            Assert.Equal(dest, wizard.lblDisp71.Text)
            ' The list box order is not fixed, so the items are sorted before comparing with src1
            ' and src2.
            Assert.Equal({src1, src2}, wizard.listBoxSave.Items.Cast(Of String)().OrderBy(Function(x) x).ToArray())
            Assert.Empty(_boxes)

            ' 保存：「設定を登録しますか？」「今すぐバックアップしますか？」に「はい」
            Click(wizard.btnFinish)
            ' The Open item is enabled again only once saving has finished, so it is what this
            ' wait watches.
            Pump(5000, Function() startup.ToolStripMenuItemOpen.Enabled)
            ' Exactly two questions appear, in this order, and _answer answered Yes to both.
            Assert.Equal({"AirBack 確認:設定を登録しますか？", "AirBack 確認:今すぐバックアップしますか？"}, _boxes.ToArray())
            Assert.Null(OpenForm(Of AirBack.frmFirstTime)())
            Assert.True(startup.ContextMenuStripAirBack.Enabled)
            Assert.True(startup.FileSystemWatcherKick.EnableRaisingEvents)

            ' The settings are read back from the settings folder and from the copy under
            ' dest/RI/<user name>, with the same checks on each.
            For Each xmlDir In {_setDir, Path.Combine(dest, "RI", Environment.UserName)}
                Dim main As clsSettingMain = Nothing
                Dim seps() As clsSeparateSettings = Nothing
                Dim errMsg = ""
                ' Read returns False and fills errMsg on failure, and errMsg becomes the assert
                ' message.
                Assert.True(New ReadWriteXML.ReadWriteConfigXML(xmlDir, logDir, ReadWriteXML.ReadWriteConfigXML.enmMode.ForPC, Nothing).Read(xmlDir, main, seps, errMsg, True), errMsg)
                Assert.Equal(dest, main.tSeparateFile(0).BackupToFolder)
                Assert.True(main.tSeparateFile(0).IsCompress)
                Assert.True(main.tSeparateFile(0).IsEncryption)
                ' The stored passphrase is checked with ChallengePassphrase, not compared for
                ' equality with "pass-1".
                Assert.True(CommonVB.CommonFunc.ChallengePassphrase(main.tSeparateFile(0).PassPhrase, "pass-1"))
                ' Only tasks with IsDoAct set count as sources.
                Assert.Equal({src1, src2}, seps(0).tSetting.Where(Function(t) t.IsDoAct).Select(Function(t) t.BackupObject).OrderBy(Function(x) x).ToArray())
            Next

            ' エージェントが読み直して二つのフォルダをバックアップ先にコピーする
            Dim copied = Function() Directory.Exists(dest) AndAlso
                                    Directory.GetFiles(dest, "a.txt", SearchOption.AllDirectories).Length > 0 AndAlso
                                    Directory.GetFiles(dest, "b.txt", SearchOption.AllDirectories).Length > 0
            ' The agent copies on its own schedule, so this polls for up to 30000 ms.
            ' AllDirectories is used because the copies may sit in subfolders of dest.
            Pump(30000, copied)
            Assert.True(copied())

            ' frmHome は書かれた ini のメール設定を表示する
            startup.ToolStripMenuItemOpen.PerformClick()
            Pump(3000, Function() AirBack.modAirBack._frmHome IsNot Nothing AndAlso AirBack.modAirBack._frmHome.Visible)
            Dim home = AirBack.modAirBack._frmHome
            ' The mail panel's server field must show the value saved through the wizard.
            ClickPanel(home.btnSetCommon3)
            Pump(500)
            Assert.Equal("127.0.0.1", home.txtServerName.Text)
            ' The count is still 2, so opening frmHome raised no new box.
            Assert.Equal(2, _boxes.Count)
        Finally
            If AirBack.modAirBack._frmHome IsNot Nothing Then AirBack.modAirBack._frmHome.Dispose()
            CloseWizard(startup)
            ' WaitForExit(0) only checks whether the agent has exited, without waiting.
            If Not agent.WaitForExit(0) Then agent.Kill()
        End Try
    End Sub

    ''' <summary>バックアップ先が空、パスフレーズが二度で違う、レポートメールのテスト送信がまだ：そのページに留まり、注意が出る</summary>
    <Fact>
    Public Sub EmptyDestinationAndMismatchedPassphraseAreRefused()
        Dim startup = AirBack.My.MyProject.Forms.frmStartup
        Try
            Dim wizard = StartWizard(startup)
            Click(wizard.btnNext)
            AddSource(wizard, TestEnv.NewDir("wiz-src"))
            Click(wizard.btnNext)

            ' An empty destination must be refused, and the wizard must stay on ManagedPanel4.
            wizard.txtFolder.Text = ""
            Click(wizard.btnNext)
            ' このページではドライブの監視タイマーが回る（Mono の "/" でエラーの箱を出さない）
            Pump(1500)
            Assert.Same(wizard.ManagedPanel4, wizard.PanelManager.SelectedPanel)
            ' The comparison is with a one-item array, so exactly one warning was raised.
            Assert.Equal({"AirBack 注意:バックアップ先を指定してください。"}, _boxes.ToArray())

            wizard.txtFolder.Text = TestEnv.NewDir("wiz-dest")
            Click(wizard.btnNext)
            wizard.chbEncryption.Checked = True
            wizard.txtPassphrase.Text = "pass-1"
            wizard.txtReEnter.Text = "pass-2"
            Click(wizard.btnNext)
            ' Last() is used because earlier warnings stay in _boxes.
            Assert.Same(wizard.ManagedPanel5, wizard.PanelManager.SelectedPanel)
            Assert.Equal("AirBack 注意:確認用の入力が一致しません。", _boxes.Last())

            ' レポートメールを送る設定でテスト送信をしていない
            wizard.txtReEnter.Text = "pass-1"
            ' With the passphrases matching, Next reaches the mail page.
            Click(wizard.btnNext)
            wizard.rdbReport1.Checked = True
            ' rdbReport1 with no test send keeps the wizard on ManagedPanel6 and raises the
            ' test-send warning.
            Click(wizard.btnNext)
            Assert.Same(wizard.ManagedPanel6, wizard.PanelManager.SelectedPanel)
            Assert.StartsWith("AirBack 注意:メール送信設定がされていますが、テスト送信がされていません。", _boxes.Last())
        Finally
            CloseWizard(startup)
        End Try
    End Sub

    ''' <summary>バックアップ元・バックアップ先ページの「完了」：残りのページを飛ばして確認ページへ行き、「保存」になる</summary>
    <Fact>
    Public Sub FinishOnDestinationPageJumpsToSummary()
        Dim startup = AirBack.My.MyProject.Forms.frmStartup
        Try
            Dim wizard = StartWizard(startup)
            Click(wizard.btnNext)
            AddSource(wizard, TestEnv.NewDir("wiz-src"))
            ' バックアップ元ページの「完了」も確認ページへ行き、「前へ」で飛ばしたバックアップ先のページに戻る
            Click(wizard.btnFinish)
            Assert.Same(wizard.ManagedPanel7, wizard.PanelManager.SelectedPanel)
            Click(wizard.btnPrev)
            Assert.Same(wizard.ManagedPanel4, wizard.PanelManager.SelectedPanel)
            Dim dest = TestEnv.NewDir("wiz-dest")
            wizard.txtFolder.Text = dest

            Click(wizard.btnFinish)
            Assert.Same(wizard.ManagedPanel7, wizard.PanelManager.SelectedPanel)
            Assert.Equal("保存", wizard.btnFinish.Text)
            ' On the summary page Next is disabled, and Finish has become the save button.
            Assert.False(wizard.btnNext.Enabled)
            Assert.Equal(dest, wizard.lblDisp71.Text)
            Assert.Empty(_boxes)
        Finally
            CloseWizard(startup)
        End Try
    End Sub

End Class
