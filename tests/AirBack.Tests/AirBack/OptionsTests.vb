Imports System.IO
Imports System.Windows.Forms
Imports Xunit

''' <summary>
''' frmHome のオプション（共通設定 c1・パフォーマンス c2・レポートメール c3）、テストメール、サポート、リストア、
''' イメージバックアップを、トレイの「開く」から一時的な設定フォルダで動かす。確認の MessageBox はテストが決めた
''' ボタンをタイマーで押し、それ以外は閉じる（キャンセル）。
''' </summary>
<Collection("WinForms")>
Public Class OptionsTests
    Inherits AirBackTestBase
    Implements IDisposable

    ''' <summary>
    ''' Binding flags for private instance members, reached by reflection: dialog fields and click
    ''' handlers in Answer, the scenario methods in ChildMain and KickImageBackup on frmHome.
    ''' </summary>
    Private Const NonPublic As Reflection.BindingFlags = Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance
    ''' <summary>文言の一部 → MessageBox で押すボタン（OkClick, YesClick, NoClick ...）</summary>
    Private ReadOnly _boxAnswers As New Dictionary(Of String, String)
    ''' <summary>フォルダの参照ダイアログで選んで OK するフォルダ</summary>
    Private _folderAnswer As String
    ''' <summary>
    ''' A WinForms timer ticks on the UI thread while Pump runs the message loop, so it can answer
    ''' modal dialogs even while a ShowDialog call is blocking the test code.
    ''' </summary>
    Private ReadOnly _answer As Timer
    ''' <summary>
    ''' Set on the first OpenHome call of this instance and reused after that; while it is Nothing,
    ''' OpenHome still has to write AirBack.xml and start the app.
    ''' </summary>
    Private _startup As AirBack.frmStartup

    ''' <summary>
    ''' The inherited _watch timer is stopped before this timer starts, so every open message box is
    ''' left to Answer, which answers the matching ones and only then closes the rest.
    ''' </summary>
    Public Sub New()
        ' 基底のタイマーは全ての MessageBox を閉じる（キャンセル）ので止め、ここで答える
        _watch.Stop()
        _answer = New Timer With {.Interval = 20}
        ' The lambda drops Tick's sender and event arguments, because Answer takes none.
        AddHandler _answer.Tick, Sub() Answer()
        _answer.Start()
    End Sub

    ''' <summary>
    ''' The timer is disposed before the base Dispose, so no further tick runs while the base class
    ''' tears down; ChildMain reaches this through its Using block.
    ''' </summary>
    Private Sub DisposeAnswer() Implements IDisposable.Dispose
        _answer.Dispose()
        MyBase.Dispose()
    End Sub

    ''' <summary>
    ''' Runs on every tick. Folder dialogs are recognised by a private "owner" field that holds the
    ''' FolderBrowserDialog. Message boxes are recognised by their type name and read through the
    ''' private msgbox_text field. The text picks the private click handler to invoke.
    ''' </summary>
    Private Sub Answer()
        ' A snapshot is taken with ToList because answering a dialog closes its form, which would
        ' change Application.OpenForms during the loop.
        For Each f As Form In Application.OpenForms.Cast(Of Form)().ToList()
            ' The folder is only chosen when a test has set _folderAnswer; otherwise the dialog
            ' stays open for the message-box handling below.
            If TypeOf f.GetType().GetField("owner", NonPublic)?.GetValue(f) Is FolderBrowserDialog AndAlso _folderAnswer IsNot Nothing Then
                CType(f.GetType().GetField("owner", NonPublic).GetValue(f), FolderBrowserDialog).SelectedPath = _folderAnswer
                ' Setting DialogResult ends the dialog's modal loop, so the caller reads the
                ' SelectedPath written on the line above.
                f.DialogResult = DialogResult.OK
            End If
            If Not f.GetType().Name.Contains("MessageBox") Then Continue For
            Dim text = CStr(f.GetType().GetField("msgbox_text", NonPublic).GetValue(f))
            ' The first key found inside the text wins. _boxAnswers is never cleared, so a key set
            ' earlier in a test still answers later boxes unless it is reassigned.
            Dim key = _boxAnswers.Keys.FirstOrDefault(Function(k) text.Contains(k))
            If key Is Nothing Then Continue For
            ' Recorded as caption, colon, text, before the click. For example, caption "AirBack
            ' 警告" with the sender-address message gives the string that Common3 asserts.
            _boxes.Add(f.Text & ":" & text)
            ' Calls the box's own button handler by name (OkClick, YesClick, NoClick), with a null
            ' sender and empty arguments.
            f.GetType().GetMethod(_boxAnswers(key), NonPublic).Invoke(f, {Nothing, EventArgs.Empty})
        Next
        ' Runs after the answers, so any box whose text matched no key is closed in the same tick
        ' and cannot block the test.
        CloseBoxes()
    End Sub

    ''' <summary>ユーザー毎の ini（CommonApplicationData\RI\&lt;exe&gt;\&lt;user&gt;\&lt;exe&gt;.ini）</summary>
    Private Shared ReadOnly Property UserIni As String
        Get
            ' The executable name is used both as a folder and as the file name. For an exe named
            ' X, the path is CommonApplicationData\RI\X\<user>\X.ini.
            Dim exe = Path.GetFileNameWithoutExtension(Application.ExecutablePath)
            Return Path.Combine(Environment.GetFolderPath(Environment.SpecialFolder.CommonApplicationData), "RI", exe, Environment.UserName, exe & ".ini")
        End Get
    End Property

    Private Shared Function Ini(file As String, section As String, key As String) As String
        ' "(none)" separates a missing key from one written empty. Common3 expects "(none)" for
        ' SmtpServer after a refused apply, while Common1 and Support expect "" for keys that were
        ' written empty.
        Return AirBack.modCommon.ReadStringFromIni(file, section, key, "(none)")
    End Function

    Private Function Setting(name As String) As String
        ' The file is loaded again on every call, so it shows what the app last saved to disk. A
        ' missing element makes .Value fail, which fails the test.
        Return XDocument.Load(Path.Combine(_setDir, "AirBack.xml")).Root.Element("setting").Element(name).Value
    End Function

    ''' <summary>AirBack.xml（バックアップ先一つ）を置いて起動し、トレイの「開く」で frmHome を開いてメニューのボタンを押す</summary>
    Private Function OpenHome(menu As Func(Of AirBack.frmHome, Control)) As AirBack.frmHome
        ' Only the first call writes the configuration and starts the app. ReopenHome's calls skip
        ' this block, so the file saved by Apply is what the reopened form reads.
        If _startup Is Nothing Then
            ' Starting values include compareOption 1, backupSpeed 3 and backupSpeedAC 2. Common1
            ' later expects compareOption 0 and Common2 expects both speeds to become 1, which
            ' shows that the apply really wrote them. edition 0 is what keeps the image backup
            ' button hidden.
            File.WriteAllText(Path.Combine(_setDir, "AirBack.xml"),
                "<?xml version=""1.0"" encoding=""utf-8""?><AirBack><setting><edition>0</edition><maxLogNo>1</maxLogNo><loglevel>3</loglevel>" &
                "<logsavedays>30</logsavedays><compareOption>1</compareOption><backupSpeed>3</backupSpeed><backupSpeedAC>2</backupSpeedAC></setting>" &
                "<backup><dst>" & TestEnv.NewDir("options-dest") & "</dst><enable>1</enable><cloud>0</cloud><mediatype>1</mediatype><fileversion>1</fileversion><separateUpdate>1</separateUpdate>" &
                "<task><src>" & TestEnv.NewDir("options-src") & "</src><networkdrive>0</networkdrive><enable>1</enable><logfilePrefix>00001</logfilePrefix><cycle>0</cycle>" &
                "<intervalHour>1</intervalHour><gen>1</gen><crypt>0</crypt><compress>0</compress><cryptPhrase></cryptPhrase><vss>0</vss><syncdelete>1</syncdelete></task></backup></AirBack>")
            ' The My.Forms default instance; CloseAll disposes this same object.
            _startup = AirBack.My.MyProject.Forms.frmStartup
            _startup.Show()
            ' Waits up to 10 s. The startup form is treated as ready once its
            ' FileSystemWatcherKick raises events.
            Pump(10000, Function() _startup.FileSystemWatcherKick.EnableRaisingEvents)
        End If
        ' Opens frmHome through the tray menu item, the same way a user does. The form is then
        ' read from the module field _frmHome rather than created here.
        _startup.ToolStripMenuItemOpen.PerformClick()
        Pump(3000, Function() AirBack.modAirBack._frmHome IsNot Nothing AndAlso AirBack.modAirBack._frmHome.Visible)
        Dim home = AirBack.modAirBack._frmHome
        ' The caller's lambda picks the menu button. ClickPanel clicks it to switch the managed
        ' panel, and the short pump lets the panel's handlers run before the test reads controls.
        ClickPanel(menu(home))
        Pump(300)
        Return home
    End Function

    ''' <summary>frmHome を閉じてトレイの「開く」で開き直す（AirBack.xml を読み直す）</summary>
    Private Function ReopenHome(home As AirBack.frmHome, menu As Func(Of AirBack.frmHome, Control)) As AirBack.frmHome
        ' Because _startup is already set, OpenHome does not rewrite AirBack.xml. The new form
        ' therefore loads the saved settings, which is what the read-back asserts depend on.
        home.Close()
        Pump(300)
        Return OpenHome(menu)
    End Function

    Private Sub CloseAll()
        ' Called from Finally, so a failed assert still disposes both forms; Dispose rather than
        ' Close releases them at once.
        If AirBack.modAirBack._frmHome IsNot Nothing Then AirBack.modAirBack._frmHome.Dispose()
        If _startup IsNot Nothing Then _startup.Dispose()
    End Sub

    ''' <summary>
    ''' 共通設定 c1: 手動プロキシのポートが空なら断られる。適用で AirBack.xml と ini [Proxy] に書かれ、開き直すと読み戻る。
    ''' 未保存の変更があると画面を離れる前に破棄してよいか聞かれ、「いいえ」ならとどまる
    ''' </summary>
    <Fact>
    Public Sub Common1_AppliesToXmlAndIni()
        Try
            Dim home = OpenHome(Function(h) h.btnSetCommon1)
            ' The c1 button is expected to select ManagedPanel05, which the later stay-or-leave
            ' asserts compare against.
            Assert.Same(home.ManagedPanel05, home.ManagePanels.SelectedPanel)
            home.chkBoxRejectHide.Checked = True
            home.rdbGeneration1.Checked = True
            home.chkBoxTimeStampFAT.Checked = False
            ' Extensions are entered one per line. After apply they are stored comma-separated in
            ' exceptExt, which is why the asserts split on ",".
            home.RichTxtRejectExt.Text = "tmp" & vbLf & "bak"
            ' Manual proxy is chosen but txtPort is left empty, so the first apply is refused.
            home.rdbProxy3.Checked = True
            home.txtIP1.Text = "127" : home.txtIP2.Text = "0" : home.txtIP3.Text = "0" : home.txtIP4.Text = "1"
            home.txtUser.Text = "puser" : home.txtPass.Text = "ppass"

            ' 離れようとすると聞かれる：「いいえ」でとどまる
            _boxAnswers("破棄しますか？") = "NoClick"
            ' These are unsaved changes, so leaving asks first. NoClick keeps ManagedPanel05
            ' selected.
            ClickPanel(home.btnSetCommon2)
            Assert.Same(home.ManagedPanel05, home.ManagePanels.SelectedPanel)

            _boxAnswers("適用しますか？") = "OkClick"
            ClickPanel(home.btnPanel5OK)
            Assert.Contains("注意:プロキシサーバIP/ポート番号を入力してください。", _boxes)
            ' With the port filled in, the same apply goes through, since _boxAnswers still
            ' answers OkClick.
            home.txtPort.Text = "8080"
            ClickPanel(home.btnPanel5OK)

            ' Trace: RejectHide checked gives exceptHidefile "1". Unchecking the FAT timestamp
            ' turns the written compareOption 1 into "0". Generation1 gives genFreeProceed "0".
            Assert.Equal("1", Setting("exceptHidefile"))
            Assert.Equal("0", Setting("compareOption"))
            Assert.Equal("0", Setting("genFreeProceed"))
            Assert.Contains("tmp", Setting("exceptExt").Split(","c))
            Assert.Contains("bak", Setting("exceptExt").Split(","c))
            Assert.Equal("127.0.0.1:8080", Ini(UserIni, "Proxy", "Host"))
            Assert.Equal("puser", Ini(UserIni, "Proxy", "User"))
            Assert.Equal("", Ini(UserIni, "Proxy", "UseIE"))

            home = ReopenHome(home, Function(h) h.btnSetCommon1)
            Assert.True(home.chkBoxRejectHide.Checked)
            Assert.True(home.rdbGeneration1.Checked)
            Assert.False(home.chkBoxTimeStampFAT.Checked)
            Assert.True(home.rdbProxy3.Checked)
            Assert.Equal({"127", "0", "0", "1", "8080"}, {home.txtIP1.Text, home.txtIP2.Text, home.txtIP3.Text, home.txtIP4.Text, home.txtPort.Text})
            Assert.Contains("bak", home.RichTxtRejectExt.Lines)

            ' 変更してから離れる：「はい」で破棄して移る
            home.rdbProxy1.Checked = True
            _boxAnswers("破棄しますか？") = "YesClick"
            ClickPanel(home.btnSetCommon2)
            Assert.Same(home.ManagedPanel07, home.ManagePanels.SelectedPanel)
            Assert.Equal(2, _boxes.Where(Function(b) b.Contains("破棄しますか？")).Count())
            Assert.Equal("127.0.0.1:8080", Ini(UserIni, "Proxy", "Host"))
        Finally
            CloseAll()
        End Try
    End Sub

    ''' <summary>
    ''' パフォーマンス c2: 参照で選んだログフォルダ・ログレベル・スプラッシュは ini に、保存日数・速度・定期削除は AirBack.xml に書かれ、
    ''' ログは新しいフォルダに出る。開き直すと読み戻る
    ''' </summary>
    <Fact>
    Public Sub Common2_AppliesToXmlAndIni()
        Try
            Dim newLog = TestEnv.NewDir("options-log")
            Dim home = OpenHome(Function(h) h.btnSetCommon2)
            Assert.Same(home.ManagedPanel07, home.ManagePanels.SelectedPanel)
            Assert.True(home.chbDispSplash.Checked)
            ' Set before the browse click, so Answer fills the folder dialog with newLog and
            ' confirms it.
            _folderAnswer = newLog
            ClickPanel(home.btnOpenFolderForLog)
            Assert.Equal(newLog, home.txtSaveLogPath.Text)
            home.TrackBarLv.Value = 2
            home.nudSaveInterval.Value = 10
            home.chbDispSplash.Checked = False
            home.TrackBarSpeed.Value = 1
            home.TrackBarAutoCompleter.Value = 1
            home.chbRegularlyDelete.Checked = False
            home.cmbKickDelWeekday.SelectedIndex = 2
            home.cmbKickDelHour.Text = "03"
            home.cmbKickDelMinute.Text = "30"
            _boxAnswers("適用しますか？") = "OkClick"
            ClickPanel(home.btnPanel7OK)

            Assert.Equal(newLog, Ini(UserIni, "Folder", "Log"))
            Assert.Equal("2", Ini(UserIni, "Logging", "Level"))
            Assert.Equal("0", Ini(UserIni, "Splash", "Set"))
            ' Trace: level 2 → loglevel "2", 10 → logsavedays "10", both speed bars 1 → "1",
            ' unchecked periodic delete → "0", weekday index 2 → "2", hour "03" plus minute "30" →
            ' "03:30". The log level ends up in both the ini and the XML.
            Assert.Equal({"2", "10", "1", "1", "0", "2", "03:30"},
                         {"loglevel", "logsavedays", "backupSpeed", "backupSpeedAC", "periodicDelete", "periodicDeleteWeekday", "periodicDeleteTime"}.Select(AddressOf Setting).ToArray())
            ' Index 0 fails the test if the new folder holds no op_*.log. So the apply must
            ' already be logging to the folder chosen a moment earlier.
            Assert.Contains("オプション(パフォーマンス)設定", File.ReadAllText(Directory.GetFiles(newLog, "op_*.log")(0)))

            home = ReopenHome(home, Function(h) h.btnSetCommon2)
            Assert.Equal(newLog, home.txtSaveLogPath.Text)
            Assert.Equal({2, 10, 1, 1, 2}, {home.TrackBarLv.Value, CInt(home.nudSaveInterval.Value), home.TrackBarSpeed.Value, home.TrackBarAutoCompleter.Value, home.cmbKickDelWeekday.SelectedIndex})
            Assert.False(home.chbDispSplash.Checked)
            Assert.False(home.chbRegularlyDelete.Checked)
            Assert.Equal("03:30", home.cmbKickDelHour.Text & ":" & home.cmbKickDelMinute.Text)
            ' Only answered boxes are recorded, and none of them may be an error message.
            Assert.Empty(_boxes.Where(Function(b) b.Contains("エラー")))
        Finally
            CloseAll()
        End Try
    End Sub

    ''' <summary>
    ''' レポートメール c3: 不正な送信者アドレスと、テストメール未成功でのレベル 2 は断られる。レベル 0 はテスト無しで
    ''' 適用でき、ini [Mail] に書かれる（パスワードは EzCrypt した形）。開き直すと読み戻る
    ''' </summary>
    <Fact>
    Public Sub Common3_MailSettingsRefusedUntilTestThenApplied()
        Try
            Dim home = OpenHome(Function(h) h.btnSetCommon3)
            Assert.Same(home.ManagedPanel08, home.ManagePanels.SelectedPanel)
            home.txtServerName.Text = "127.0.0.1"
            home.txtServerPort.Text = "2525"
            home.rdbSelect2.Checked = True
            home.txtSecurityUser.Text = "mailer"
            home.txtSecurityPass.Text = "Pa$s!word9"
            home.cmbSelAttestation.SelectedIndex = 0
            ' A sender with no "@" is refused before the test-mail check is reached.
            home.txtAddrSend.Text = "airback.example.com"
            home.txtAddrRecv1.Text = "admin@example.com"
            ' rdbReport1 is the report level written as "2" (see TestMailInChild) and needs a
            ' successful test mail. rdbReport3 is written as "0" and is accepted without one.
            home.rdbReport1.Checked = True
            home.cmbSendHH.SelectedIndex = 7
            home.cmbSendMM.SelectedIndex = 0
            _boxAnswers("適用しますか？") = "YesClick"
            ClickPanel(home.btnPanel8OK)
            Assert.Contains("AirBack 警告:送信者メールアドレスを正しく入力してください。", _boxes)
            home.txtAddrSend.Text = "airback@example.com"
            ClickPanel(home.btnPanel8OK)
            Assert.Contains("AirBack 注意:メール送信テストが完了していません。", _boxes)
            ' After both refusals nothing has been written to [Mail].
            Assert.Equal("(none)", Ini(UserIni, "Mail", "SmtpServer"))

            home.rdbReport3.Checked = True
            ClickPanel(home.btnPanel8OK)
            ' Trace: rdbSelect2 → Auth "1", attestation index 0 → ConnectProtect "0", rdbReport3 →
            ' Level "0". At this level Sendtime is stored empty even though an hour was chosen.
            Assert.Equal({"127.0.0.1", "2525", "1", "mailer", "0", "airback@example.com", "admin@example.com", "0", ""},
                         {"SmtpServer", "SmtpPort", "Auth", "SmtpUser", "ConnectProtect", "FromAddr", "ToAddr1", "Level", "Sendtime"}.Select(Function(k) Ini(UserIni, "Mail", k)).ToArray())
            Dim stored = Ini(UserIni, "Mail", "SmtpPass")
            Assert.NotEqual("Pa$s!word9", stored)
            ' The buffer has one byte per stored character. EzCrypt is given buf(0) and the stored
            ' text, and the test expects the bytes written there to read back as the typed
            ' password in ASCII.
            Dim buf(stored.Length - 1) As Byte
            CommonVB.CommonFunc.EzCrypt(stored, buf(0))
            Assert.Equal("Pa$s!word9", Text.Encoding.ASCII.GetString(buf))

            home = ReopenHome(home, Function(h) h.btnSetCommon3)
            Assert.True(home.rdbSelect2.Checked)
            Assert.True(home.rdbReport3.Checked)
            Assert.Equal({"127.0.0.1", "2525", "mailer", "Pa$s!word9", "airback@example.com", "admin@example.com"},
                         {home.txtServerName.Text, home.txtServerPort.Text, home.txtSecurityUser.Text, home.txtSecurityPass.Text, home.txtAddrSend.Text, home.txtAddrRecv1.Text})
        Finally
            CloseAll()
        End Try
    End Sub

    ''' <summary>
    ''' サポート: frmHome が userControlSupport を ini のパスと ini [Proxy] で初期化し、Web API の代替サーバ
    ''' （ライセンスは常に拒否）に届く。ライセンスは未登録のまま、接続できたのでプロキシ（直接接続）が ini に戻る
    ''' </summary>
    <Fact>
    Public Sub Support_InitAgainstWebApiStandIn_LicenceUnregistered()
        Dim port As Integer
        ' Port 0 lets the OS choose a free port. The listener is stopped at once so that
        ' WebApiStub.exe can bind the same port.
        Dim l As New Net.Sockets.TcpListener(Net.IPAddress.Loopback, 0)
        l.Start() : port = CType(l.LocalEndpoint, Net.IPEndPoint).Port : l.Stop()
        Dim stub = Process.Start(New ProcessStartInfo("mono", """" & Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "WebApiStub.exe") & """ " & port & " """ & TestEnv.NewDir("options-webapi") & """") With {.UseShellExecute = False, .RedirectStandardOutput = True})
        Dim requests As New List(Of String)
        ' OutputDataReceived runs on another thread, hence the SyncLock. A Nothing line marks the
        ' end of the stream and is skipped.
        AddHandler stub.OutputDataReceived, Sub(s, e) If e.Data IsNot Nothing Then SyncLock requests : requests.Add(e.Data) : End SyncLock
        stub.BeginOutputReadLine()
        Try
            ' The first output line is taken as the sign that the server is listening. Only then
            ' is the host variable set and frmHome opened.
            Pump(10000, Function() requests.Count > 0)
            Environment.SetEnvironmentVariable("AIRBACK_WEBAPI_HOST", "http://127.0.0.1:" & port & "/")
            Dim home = OpenHome(Function(h) h.btnPnlSupport)
            Assert.Same(home.ManagedPanel12, home.ManagePanels.SelectedPanel)
            Dim ucs = home.UserControlSupport
            Assert.Equal("ライセンスキー入力", ucs.Controls.Find("grpBoxLicence", True)(0).Text)
            ' 代替サーバの標準出力（受けた要求）は別スレッドで届く
            Pump(10000, Function()
                            SyncLock requests
                                Return requests.Any(Function(r) r.StartsWith("HEAD"))
                            End SyncLock
                        End Function)
            ' With the licence refused, btnSupport1 stays disabled. The HEAD request checked below
            ' shows that the server was actually contacted.
            Assert.False(ucs.Controls.Find("btnSupport1", True)(0).Enabled)
            Assert.Contains(requests, Function(r) r.StartsWith("HEAD"))
            ' The empty Host is the direct connection written back after the connection succeeded.
            Assert.Equal("", Ini(UserIni, "Proxy", "Host"))
            ' The null-conditional operator gives Nothing when the key does not exist, so an
            ' absent key and a missing License value both pass.
            Assert.Equal(Nothing, Microsoft.Win32.Registry.LocalMachine.OpenSubKey("Software\RI\RX77")?.GetValue("License"))
            Assert.Empty(_boxes)
        Finally
            CloseAll()
            ' The server is killed after the forms are disposed, whether or not the asserts
            ' passed.
            stub.Kill()
        End Try
    End Sub

    ''' <summary>
    ''' イメージバックアップ（Professional 版だけのボタン。ライセンスが無いと Professional にならないので直接呼ぶ）:
    ''' ProgramFiles の下の rmbwizard.exe が無ければ断られ、あれば起動される
    ''' </summary>
    <Fact>
    Public Sub ImageBackup_StartsRmbWizardWhenPresent()
        Try
            Dim home = OpenHome(Function(h) h.btnPnlHome)
            ' Hidden because the written edition is 0, which is why the test calls the private
            ' handler directly.
            Assert.False(home.btnPnlImageBackup.Visible)
            Dim kick = GetType(AirBack.frmHome).GetMethod("KickImageBackup", NonPublic)
            Dim dir = Path.Combine(Environment.GetEnvironmentVariable("ProgramFiles"), "Paragon Software", "Recovery Media Builder", "program", "rmb2")
            ' Removing the folder first means the first call finds no program and shows the
            ' refusal box.
            If Directory.Exists(dir) Then Directory.Delete(dir, True)
            kick.Invoke(home, Nothing)
            Assert.Contains("AirBack 注意:イメージバックアップのプログラムが存在しません。", _boxes)

            Directory.CreateDirectory(dir)
            File.Copy(Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "rmbwizard.exe"), Path.Combine(dir, "rmbwizard.exe"))
            kick.Invoke(home, Nothing)
            Dim log = Path.Combine(dir, "rmbwizard.log")
            ' Waits up to 20 s for the copied program to write its log with a start entry. The
            ' next assert checks that it received zero arguments.
            Pump(20000, Function() File.Exists(log) AndAlso File.ReadAllText(log).Contains("起動"))
            Assert.Contains("起動" & vbTab & "引数(0)", File.ReadAllText(log))
            ' The single box is the earlier refusal, so a successful launch must not show any
            ' message.
            Assert.Single(_boxes)
        Finally
            CloseAll()
        End Try
    End Sub


#Region "実行ファイルの隣の exe（ABSendMail.exe、AirBackRestore.exe）"
    ''' <summary>
    ''' modCommon.SendMail と KickRestoreLocal は Application.ExecutablePath の隣の exe を起動する。テストの中ではそれが
    ''' SDK の testhost なので、この二つは出力フォルダ（AirBack.exe・ABSendMail.exe・AirBackRestore.exe の隣）に作る
    ''' 小さな exe（Main は ChildMain を呼ぶだけ）を mono で起動し、その中で手順を動かす
    ''' </summary>
    Private Shared Sub RunInChild(scenario As String)
        ' OptionsDriver.exe is built once in the output folder and reused while it exists. Its
        ' emitted Main pushes args, calls ChildMain and returns ChildMain's result as the exit
        ' code.
        Dim dir = AppDomain.CurrentDomain.BaseDirectory
        Dim exe = Path.Combine(dir, "OptionsDriver.exe")
        If Not File.Exists(exe) Then
            Dim ab = AppDomain.CurrentDomain.DefineDynamicAssembly(New Reflection.AssemblyName("OptionsDriver"), Reflection.Emit.AssemblyBuilderAccess.Save, dir)
            Dim tb = ab.DefineDynamicModule("OptionsDriver", "OptionsDriver.exe").DefineType("OptionsDriver", Reflection.TypeAttributes.Public)
            Dim main = tb.DefineMethod("Main", Reflection.MethodAttributes.Public Or Reflection.MethodAttributes.Static, GetType(Integer), {GetType(String())})
            Dim il = main.GetILGenerator()
            il.Emit(Reflection.Emit.OpCodes.Ldarg_0)
            il.Emit(Reflection.Emit.OpCodes.Call, GetType(OptionsTests).GetMethod(NameOf(ChildMain)))
            il.Emit(Reflection.Emit.OpCodes.Ret)
            tb.CreateType()
            ' The exe is marked as a windowed app with Main as its entry point. Because it sits
            ' next to the test assembly, it can resolve OptionsTests when it runs.
            ab.SetEntryPoint(main, Reflection.Emit.PEFileKinds.WindowApplication)
            ab.Save("OptionsDriver.exe")
        End If
        Using p = Process.Start(New ProcessStartInfo("mono", """" & exe & """ " & scenario) With {.UseShellExecute = False, .RedirectStandardError = True})
            ' Standard error is read asynchronously before waiting, so a full pipe cannot stall
            ' the child while the parent waits on WaitForExit.
            Dim err = p.StandardError.ReadToEndAsync()
            Assert.True(p.WaitForExit(120000), scenario & " が終わらない")
            ' A non-zero exit fails the test with the child's error output as the message.
            Assert.True(p.ExitCode = 0, err.Result)
        End Using
    End Sub

    ''' <summary>子プロセスの入口: OptionsTests を作って手順 args(0) を動かし、失敗は標準エラーに書いて 1 を返す</summary>
    Public Shared Function ChildMain(args() As String) As Integer
        Try
            Using t As New OptionsTests()
                ' The scenario name must match a private instance method. Invoke wraps that
                ' method's exceptions, so the Catch reports InnerException when there is one.
                GetType(OptionsTests).GetMethod(args(0), NonPublic).Invoke(t, Nothing)
            End Using
            Return 0
        Catch ex As Exception
            ' A missing args(0) also ends up here and returns 1.
            Console.Error.WriteLine(If(ex.InnerException, ex).ToString())
            Return 1
        End Try
    End Function

    ''' <summary>テストメール: 数字でないポートは送信失敗と断られ、127.0.0.1 の SMTP 応答役へは届いて緑になり、レベル 2 で適用できる</summary>
    <Fact>
    Public Sub TestMail_ReachesLocalSmtpServer()
        RunInChild(NameOf(TestMailInChild))
    End Sub

    Private Sub TestMailInChild()
        Dim smtp As New SmtpResponder()
        Dim port = smtp.Port.ToString()
        Try
            Dim home = OpenHome(Function(h) h.btnSetCommon3)
            home.txtServerName.Text = "127.0.0.1"
            ' "smtp" is not a number, so the first send fails with the error box.
            home.txtServerPort.Text = "smtp"
            home.rdbSelect2.Checked = True
            home.txtSecurityUser.Text = "mailer"
            home.txtSecurityPass.Text = "Pa$s!word9"
            home.cmbSelAttestation.SelectedIndex = 0
            home.txtAddrSend.Text = "airback@example.com"
            home.txtAddrRecv1.Text = "admin@example.com"
            home.rdbReport1.Checked = True
            home.cmbSendHH.SelectedIndex = 7
            home.cmbSendMM.SelectedIndex = 0
            ' The key is shared by the failure and success messages, so one OkClick answers both.
            _boxAnswers("テストメール送信に") = "OkClick"
            ClickPanel(home.btnSendTest)
            Assert.Equal({"AirBack エラー:テストメール送信に失敗しました。"}, _boxes)

            home.txtServerPort.Text = port
            ClickPanel(home.btnSendTest)
            Assert.Equal("AirBack 情報:テストメール送信に成功しました。", _boxes.Last())
            ' A LightGreen button marks a successful test mail, the condition that Common3 shows
            ' level 2 needs before it can be applied.
            Assert.Equal(Drawing.Color.LightGreen, home.btnSendTest.BackColor)
            Assert.True(smtp.Done.Wait(10000))
            Assert.Contains("USER=mailer", smtp.Lines)
            Assert.Contains("PASS=Pa$s!word9", smtp.Lines)
            Assert.Contains("MAIL FROM:<airback@example.com>", smtp.Lines)
            Assert.Contains("RCPT TO:<admin@example.com>", smtp.Lines)

            _boxAnswers("適用しますか？") = "YesClick"
            ClickPanel(home.btnPanel8OK)
            ' Trace: rdbReport1 → Level "2", hour index 7 and minute index 0 → "07:00", and the
            ' responder's port is stored.
            Assert.Equal({"2", "07:00", port}, {Ini(UserIni, "Mail", "Level"), Ini(UserIni, "Mail", "Sendtime"), Ini(UserIni, "Mail", "SmtpPort")})
        Finally
            CloseAll()
        End Try
    End Sub

    ''' <summary>リストア: ライセンスキーが無いので AirBackRestore.exe が "1 2 3 4" で起動される</summary>
    <Fact>
    Public Sub Restore_StartsAirBackRestoreWithKeyParts()
        RunInChild(NameOf(RestoreInChild))
    End Sub

    Private Sub RestoreInChild()
        Try
            Dim home = OpenHome(Function(h) h.btnPnlHome)
            ClickPanel(home.btnPnlRestore)
            Dim args As String() = Nothing
            Dim pid As Integer
            ' Scans /proc for numeric process folders and reads each command line, where arguments
            ' are separated by NUL characters. The tool may run as an argument of mono, so its
            ' path is matched anywhere in the list, and what follows it becomes args.
            Pump(10000, Function()
                            For Each d In Directory.GetDirectories("/proc").Where(Function(x) Integer.TryParse(Path.GetFileName(x), pid))
                                Dim cmd = ""
                                Try
                                    cmd = File.ReadAllText(Path.Combine(d, "cmdline"))
                                Catch ex As IOException
                                End Try
                                ' The trailing NUL is trimmed so that Split does not add an empty
                                ' last argument.
                                Dim parts = cmd.TrimEnd(ChrW(0)).Split(ChrW(0))
                                Dim i = Array.FindIndex(parts, Function(a) a.EndsWith("AirBackRestore.exe"))
                                If i >= 0 Then
                                    args = parts.Skip(i + 1).ToArray()
                                    ' The found process is killed once its arguments are taken, so
                                    ' the tool does not keep running after the test.
                                    Process.GetProcessById(CInt(Path.GetFileName(d))).Kill()
                                    Return True
                                End If
                            Next
                            Return False
                        End Function)
            Assert.Equal({"1", "2", "3", "4"}, args)
            Assert.Empty(_boxes)
        Finally
            CloseAll()
        End Try
    End Sub

    ''' <summary>リストアツールのコピー（設定の保存時）: &lt;先&gt;\RI\AirBackRestore に、ツールのビルドが隣に置くもの（アセンブリと、Mono では dllmap の .config と libabnative.so）が揃う</summary>
    <Fact>
    Public Sub CopyAirBackRestore_CopiesWhatTheToolLoads()
        RunInChild(NameOf(CopyRestoreInChild))
    End Sub

    Private Sub CopyRestoreInChild()
        Dim dest = TestEnv.NewDir("copy-restore")
        Assert.True(AirBack.modCommon.CopyAirBackRestore(dest))
        Dim bin = AppDomain.CurrentDomain.BaseDirectory.TrimEnd(Path.DirectorySeparatorChar)
        ' The path climbs four levels from the output folder to the sibling tool project. For
        ' example, root/tests/AirBack.Tests/bin/Debug becomes root/AirBackRestore/bin/Debug.
        Dim tool = Path.Combine(bin, "..", "..", "..", "..", "AirBackRestore", "bin", Path.GetFileName(bin))
        Dim loads = Directory.GetFiles(tool).Select(Function(f) Path.GetFileName(f)).Where(Function(f) Not f.EndsWith(".pdb")).ToArray()
        ' Checks a known dependency first, so an empty or wrong folder cannot pass the next assert
        ' by having nothing to compare.
        Assert.Contains("System.Resources.Extensions.dll", loads)
        ' Every non-pdb file from the tool's build folder must also exist in
        ' <dest>\AirBackRestore.
        Assert.Empty(loads.Where(Function(f) Not File.Exists(Path.Combine(dest, "AirBackRestore", f))))
    End Sub
#End Region

End Class
