Imports System.IO
Imports System.IO.Compression
Imports System.Net
Imports System.Windows.Forms
Imports Microsoft.Win32
Imports Xunit
Imports AirBackSupport
Imports Ucs = AirBackSupport.userControlSupport

''' <summary>
''' サポートパネル userControlSupport を frmHome と同じ手順で初期化し、Web API の代替サーバ (stubs/WebApi) を
''' 127.0.0.1 の空きポートで起動して相手にする。ライセンス（認証・試用期限）が効いていること、ライセンスの関門の
''' 先にある登録フォームとサポートデータの送信を確かめる。ダイアログと MessageBox はタイマーで操作し、文言を記録する。
''' </summary>
<Collection("WinForms")>
Public Class SupportPanelTests
    Implements IDisposable

    ''' <summary>
    ''' The key line has four hyphen-separated groups. _lkey fills txtKey11 to txtKey14, and the
    ''' groups joined without hyphens name the stub's upload folder.
    ''' </summary>
    Private Const LKEY_LINE As String = "ABCD-EFGH-JKMN-PQ"
    Private ReadOnly _lkey() As String = LKEY_LINE.Split("-"c)

    ''' <summary>
    ''' _boxes holds "caption:text" for each message box, in the order they appeared.
    ''' </summary>
    Private ReadOnly _boxes As New List(Of String)
    ''' <summary>
    ''' _closedBoxes records each box already closed, so a box still listed on a later tick is not
    ''' counted twice.
    ''' </summary>
    Private ReadOnly _closedBoxes As New HashSet(Of Form)
    ''' <summary>
    ''' _handled counts how many ticks each dialog has been handed to _onDialog. The first call gets
    ''' 0, so handlers that must act once return when n &gt; 0.
    ''' </summary>
    Private ReadOnly _handled As New Dictionary(Of Form, Integer)
    ''' <summary>
    ''' Each test sets _onDialog. While it is Nothing, modal dialogs other than message boxes are
    ''' left alone.
    ''' </summary>
    Private _onDialog As Action(Of Form, Integer)
    Private ReadOnly _stub As Process
    Private ReadOnly _data As String
    Private ReadOnly _ini As String
    Private ReadOnly _logDir As String

    Public Sub New()
        TestEnv.Init()
        ' The licence value is cleared in the registry, so each test starts unregistered unless it
        ' sets a key itself.
        SetLicenceKey(Nothing)

        _data = TestEnv.NewDir("webapi")
        ' The stub is given a port the OS has just assigned on loopback.
        Dim port As Integer = FreePort()
        Dim host As String = "http://127.0.0.1:" & port & "/"

        ' ini: [Download] url は EzCrypt した API の基底URL、[Folder] はサポートデータの収集元
        Dim dir As String = TestEnv.NewDir("support")
        _logDir = Path.Combine(dir, "log")
        Directory.CreateDirectory(_logDir)
        ' The log file is named op_ plus today's yyyyMMdd, so TestCollector can parse its date and
        ' include it in a range that covers today.
        File.WriteAllText(Path.Combine(_logDir, "op_" & Today.ToString("yyyyMMdd") & ".log"), "log line")
        _ini = Path.Combine(dir, "AirBack.ini")
        Dim url As String = host & "RX77API/"
        ' buf holds exactly url.Length bytes and is written to the ini as ASCII, one character per
        ' byte.
        Dim buf(url.Length - 1) As Byte
        CommonVB.CommonFunc.EzCrypt(url, buf(0))
        File.WriteAllText(_ini, "[Download]" & vbLf & "url=" & Text.Encoding.ASCII.GetString(buf) & vbLf & _
                                "[Folder]" & vbLf & "Log=" & _logDir & vbLf & "Set=" & dir & vbLf)

        ' 代替サーバはこのテストが起動し、Dispose で止める
        _stub = Process.Start(New ProcessStartInfo("mono", """" & Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "WebApiStub.exe") & """ " & port & " """ & _data & """") With {.UseShellExecute = False, .RedirectStandardOutput = True})
        ' Standard output is redirected and read asynchronously so that the stub's output is
        ' drained while it runs.
        _stub.BeginOutputReadLine()
        ' The stub is polled with HEAD up to 100 times, 100 ms apart (about 10 s). Any
        ' WebException, including an error status, counts as not ready yet, and the loop ends
        ' quietly if no answer comes.
        For i As Integer = 1 To 100
            Try
                Dim req As HttpWebRequest = DirectCast(WebRequest.Create(host), HttpWebRequest)
                req.Method = "HEAD"
                req.GetResponse().Close()
                Exit For
            Catch ex As WebException
                Threading.Thread.Sleep(100)
            End Try
        Next
        ' The host variable is set only after the stub answers. The offline test later replaces it
        ' with an unused port.
        Environment.SetEnvironmentVariable("AIRBACK_WEBAPI_HOST", host)
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        SetLicenceKey(Nothing)
        ' The stub is killed only if it is still running, so a stub that has already exited does
        ' not make Dispose fail.
        If Not _stub.HasExited Then _stub.Kill()
    End Sub

#Region "helpers"
    Private Shared Function FreePort() As Integer
        ' Port 0 makes the OS choose a free loopback port. The listener is stopped at once so
        ' another process can bind that port.
        Dim l As New Sockets.TcpListener(IPAddress.Loopback, 0)
        l.Start()
        Dim port As Integer = CType(l.LocalEndpoint, IPEndPoint).Port
        l.Stop()
        Return port
    End Function

    ''' <summary>HKLM Software\RI\RX77 License（Nothing で削除）</summary>
    Private Shared Sub SetLicenceKey(value As String)
        ' CreateSubKey opens the key or creates it. DeleteValue with False does not throw when
        ' License is absent.
        Dim reg As RegistryKey = Registry.LocalMachine.CreateSubKey("Software\RI\RX77")
        If value Is Nothing Then reg.DeleteValue("License", False) Else reg.SetValue("License", value)
        reg.Close()
    End Sub

    ''' <summary>frmHome のデザイナーと frmHome.LoadAndTimers.vb（パネル「サポート」）と同じ設定と Init</summary>
    Private Function ShowPanel(ucs As Ucs, ByRef lic As Ucs.enmRegistedLicence, ByRef connected As Boolean, Optional kind As Ucs.enmVersion = Ucs.enmVersion.REGULAR) As Form
        ' The panel is placed on a plain form and given the same settings frmHome uses before Init
        ' is called.
        Dim frm As New Form With {.Width = 600, .Height = 500}
        ucs.actMode = Ucs.enmMode.AtNormal
        ucs.kindVersion = kind
        ucs.ModeAirBack = clsActivation.enmAirBack.ForPC
        ucs.ShowVersion = False
        frm.Controls.Add(ucs)
        frm.Show()
        ' Each panel form has its own 150 ms Robot timer. It is disposed together with the form,
        ' so it stops when the test's Using block ends.
        Dim watch As New Timer With {.Interval = 150}
        AddHandler watch.Tick, Sub() Robot()
        AddHandler frm.Disposed, Sub() watch.Dispose()
        watch.Start()

        Dim timeLimit As Ucs.enmTimeLimit
        Dim qty As Ucs.enmQtyLicence
        Dim userInfo As Ucs.enmRegistedUserInfo
        Dim proxyUser As String = "", proxyPass As String = "", proxyHost As String = ""
        Dim isUseIESetting As Boolean = False
        ucs.ModeDebug = False
        ucs.VersionMain = "2.0.0.0"
        ucs.logDirectory = ""
        ucs.SetSupportFileCollector = New TestCollector
        ucs.SetLimitSupport = ""
        ucs.proxyUser = proxyUser
        ucs.proxyPass = proxyPass
        ' Init returns the licence state and connection result through the ByRef lic and
        ' connected. The time limit, quantity, user-info and proxy values come back in locals that
        ' the tests do not read.
        ucs.Init(False, _ini, False, False, False, False, lic, timeLimit, qty, userInfo, proxyUser, proxyPass, proxyHost, isUseIESetting, connected, False)
        Return frm
    End Function

    ''' <summary>MessageBox は文言を記録して閉じ、ほかのダイアログは _onDialog に（何回目かと共に）渡す</summary>
    Private Sub Robot()
        ' OpenForms is copied with ToList because closing a box changes the collection.
        For Each f As Form In Application.OpenForms.Cast(Of Form)().ToList()
            If f.GetType().Name.Contains("MessageBox") Then
                ' A box closed on an earlier tick can still be listed on a busy machine; it is recorded once
                If Not _closedBoxes.Add(f) Then Continue For
                Dim fld = f.GetType().GetField("msgbox_text", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance)
                _boxes.Add(f.Text & ":" & If(fld Is Nothing, "", CStr(fld.GetValue(f))))
                f.Close()
            ElseIf f.Modal AndAlso _onDialog IsNot Nothing AndAlso Not TypeOf f Is dlgProgress Then
                Dim n As Integer = 0
                ' For a dialog not seen before, TryGetValue leaves n at 0.
                _handled.TryGetValue(f, n)
                _handled(f) = n + 1
                _onDialog(f, n)
            End If
        Next
    End Sub

    Private Shared Function Find(Of T As Control)(ctl As Control, name As String) As T
        ' Controls.Find searches all nested controls, and the first match is taken. A missing name
        ' throws and fails the test.
        Return CType(ctl.Controls.Find(name, True)(0), T)
    End Function

    ''' <summary>ボタンを押す（タイマーの外で: 押した先の MessageBox もタイマーで閉じられるように）</summary>
    Private Shared Sub Click(ctl As Control, name As String)
        Dim btn As Button = Find(Of Button)(ctl, name)
        ' BeginInvoke queues the click on ctl's UI thread, so the Robot tick returns first. A
        ' modal box raised by the click then runs its own message loop, during which the timer
        ' keeps ticking.
        ctl.BeginInvoke(New MethodInvoker(AddressOf btn.PerformClick))
    End Sub

    ''' <summary>サポートデータの収集（AirBack の clsCopySupportFiles の代わり）: ini と期間内のログ</summary>
    Private Class TestCollector
        Implements InterfaceSupportFileCollector
        ''' <summary>
        ''' The ini is copied under its own file name, and a log subfolder is created in dstDir. The
        ''' log folder read is the "log" folder beside the ini.
        ''' </summary>
        Public Function CopySupportFiles(dstDir As String, iniFile As String, dtFrom As Date, dtTo As Date) As Boolean Implements InterfaceSupportFileCollector.CopySupportFiles
            File.Copy(iniFile, Path.Combine(dstDir, Path.GetFileName(iniFile)))
            Dim logDir As String = Path.Combine(Path.GetDirectoryName(iniFile), "log")
            Directory.CreateDirectory(Path.Combine(dstDir, "log"))
            For Each f As String In Directory.GetFiles(logDir)
                ' Substring(3) drops the "op_" prefix. For example, op_20240105.log parses as that
                ' date, and the file is copied only if the date lies between dtFrom and dtTo
                ' inclusive.
                Dim d As Date = Date.ParseExact(Path.GetFileNameWithoutExtension(f).Substring(3), "yyyyMMdd", Nothing)
                If dtFrom <= d AndAlso d <= dtTo Then File.Copy(f, Path.Combine(dstDir, "log", Path.GetFileName(f)))
            Next
            Return True
        End Function
    End Class
#End Region

    ''' <summary>未登録: 登録が要るボタンは無効、試用期間はインストール日（初回に記録）から30日で期限内</summary>
    <Fact>
    Public Sub Init_ShowsUnregisteredLicenceAndRunningTrial()
        Dim ucs As New Ucs
        ' lic starts as YES, so the NO result below shows that Init overwrote it.
        Dim lic As Ucs.enmRegistedLicence = Ucs.enmRegistedLicence.YES
        Dim connected As Boolean
        Using frm = ShowPanel(ucs, lic, connected)
            Assert.Equal(Ucs.enmRegistedLicence.NO, lic)
            Assert.True(connected)
            Assert.Equal("ライセンスキー入力", Find(Of GroupBox)(ucs, "grpBoxLicence").Text)
            Assert.False(Find(Of Button)(ucs, "btnSupport1").Enabled)
            Assert.False(Find(Of Button)(ucs, "btnSupport2").Enabled)
            Assert.False(Find(Of Button)(ucs, "btnEntryMente").Enabled)
            Assert.True(Find(Of Button)(ucs, "btnSupport3").Enabled)
            Assert.Contains("インストールしてから30日間", Find(Of Label)(ucs, "lblVariableMsg").Text)

            Assert.True(ucs.IsCanKickAgent(clsActivation.enmAirBack.ForPC))
            Assert.Equal(Ucs.enmTimeLimit.BEFORE, ucs.TimeLimit)
            ' The install date that the trial counts from is read from the installdate file in the
            ' ABNATIVE_DIR folder.
            Dim recorded As Date = CDate(File.ReadAllText(Path.Combine(Environment.GetEnvironmentVariable("ABNATIVE_DIR"), "installdate")).Trim)
            ' The recorded date must lie within the last 30 days, so the trial is still running.
            Assert.InRange((Today - recorded).TotalDays, 0, 30)
            Assert.Equal("", ucs.GetOneDayPassword())
            Assert.Empty(_boxes)
        End Using
    End Sub

    ''' <summary>β版は 2011/09/30 で期限切れ: エージェントを起動させない</summary>
    <Fact>
    Public Sub BetaVersionPastItsLimit_CannotKickAgent()
        Dim ucs As New Ucs
        Dim lic As Ucs.enmRegistedLicence
        ' Passing the literal False discards the connected result, which this test does not need.
        Using frm = ShowPanel(ucs, lic, False, Ucs.enmVersion.BETA)
            Assert.False(ucs.IsCanKickAgent(clsActivation.enmAirBack.ForPC))
            Assert.Equal(Ucs.enmTimeLimit.AFTER, ucs.TimeLimit)
        End Using
    End Sub

    ''' <summary>作ったキーでの認証: オンラインはサーバが拒否、オフラインはアクティベーションキーの照合で拒否</summary>
    <Fact>
    Public Sub Activation_WithMadeUpKey_IsRefusedOnlineAndOffline()
        Dim ucs As New Ucs
        Dim lic As Ucs.enmRegistedLicence
        Using frm = ShowPanel(ucs, lic, False)
            ' txtKey11 to txtKey14 get the four groups of the key in order.
            For i As Integer = 0 To 3
                Find(Of TextBox)(ucs, "txtKey1" & (i + 1)).Text = _lkey(i)
            Next

            Find(Of Button)(ucs, "btnActivation").PerformClick()
            ' With the stub reachable, the online request yields exactly one box, the refusal.
            Assert.Single(_boxes)
            Assert.Contains("アクティベーションできません", _boxes(0))

            ' 接続できないとき: オフライン認証のダイアログで 12 桁のキーを入れて OK、拒否されたらキャンセル
            Environment.SetEnvironmentVariable("AIRBACK_WEBAPI_HOST", "http://127.0.0.1:" & FreePort() & "/")
            Dim offline As Boolean = False
            ' The offline dialog is answered only on the first tick. Any later tick that still
            ' finds it open presses Cancel, which ends the attempt after the refusal box.
            _onDialog = Sub(f, n)
                            If Not TypeOf f Is dlgLocalEntryReg Then Return
                            offline = True
                            If n = 0 Then
                                Find(Of TextBox)(f, "txtAKey").Text = "ABCDEFGHJKMN"
                                Click(f, "OK_Button")
                            Else
                                Click(f, "Cancel_Button")
                            End If
                        End Sub
            Find(Of Button)(ucs, "btnActivation").PerformClick()
            Assert.True(offline)
            ' The second box is the offline refusal of the 12-character key.
            Assert.Equal(2, _boxes.Count)
            Assert.Contains("入力されたアクティベーションキーに誤りがあります。", _boxes(1))

            Dim isValid As Boolean, key() As String = Nothing, limit As String = ""
            ' After both refusals, nothing is stored: the state is still NO, isValid is False and
            ' no key is returned.
            Assert.True(ucs._Activation.CheckOnlyActivation(clsActivation.enmAirBack.ForPC, lic, isValid, key, limit))
            Assert.Equal(Ucs.enmRegistedLicence.NO, lic)
            Assert.False(isValid)
            Assert.Null(key)
        End Using
    End Sub

    ''' <summary>
    ''' ライセンスキーだけがある（アクティベーションキーは無い）状態は未登録のまま。関門の先の登録フォームを
    ''' 直接開くと、郵便番号の住所検索と api/updateCustomer/ が代替サーバに届き、api/getCustomerData/ で読み戻せる
    ''' </summary>
    <Fact>
    Public Sub UserEntry_PostsToStandIn_AndReadsBack()
        ' Only the licence value is written. No activation key is written, so Init still reports
        ' NO.
        SetLicenceKey(LKEY_LINE)
        Dim ucs As New Ucs
        Dim lic As Ucs.enmRegistedLicence
        Using frm = ShowPanel(ucs, lic, False)
            Assert.Equal(Ucs.enmRegistedLicence.NO, lic)
            Assert.False(Find(Of Button)(ucs, "btnSupport1").Enabled)

            Dim sent As Hashtable = Nothing
            ' The fields are filled once, on the first tick. btnZip and btnOK are queued in that
            ' order, so the postal-code lookup runs before OK.
            _onDialog = Sub(f, n)
                            If Not TypeOf f Is frmUserEntry OrElse n > 0 Then Return
                            Find(Of TextBox)(f, "txtLastName").Text = "山田"
                            Find(Of TextBox)(f, "txtFirstName").Text = "太郎"
                            Find(Of TextBox)(f, "txtEmail").Text = "taro@example.com"
                            Find(Of TextBox)(f, "txtZip").Text = "100-0001"
                            Click(f, "btnZip")
                            Click(f, "btnOK")
                        End Sub
            ' frmUserEntry is built directly, without going through the support panel's buttons.
            ' SendHashTable captures the table that is posted.
            Using entry As New frmUserEntry(clsActivation.enmAirBack.ForPC, ucs._Activation, _ini, "", "", "", False)
                AddHandler entry.SendHashTable, Sub(t) sent = t
                Assert.Equal(DialogResult.OK, entry.ShowDialog(frm))
            End Using
            Assert.Empty(_boxes)
            Assert.Equal("private", sent("customer_type"))
            Assert.Equal("東京都", sent("pref"))

            Dim res As Hashtable = Nothing
            Dim userInfo As Ucs.enmRegistedUserInfo = Ucs.enmRegistedUserInfo.NO
            ' The user data is read back from the stub with the same four key groups used for the
            ' post.
            Assert.True(ucs._Activation.GetOnlyUserInformation(False, _lkey, res, userInfo, "", "", "", False, True))
            Assert.Equal(Ucs.enmRegistedUserInfo.YES, userInfo)
            Assert.Equal("山田", res("last_name"))
            Assert.Equal("千代田区", res("city"))
            Assert.Equal("taro@example.com", res("email"))
        End Using
    End Sub

    ''' <summary>
    ''' 関門の先のサポートデータ作成を直接呼ぶ: InterfaceSupportFileCollector で集めた ini・ログと licence.txt が
    ''' zip になり、問い合わせの登録でサポートNo.を受け取って、同じ zip が代替サーバにアップロードされる
    ''' </summary>
    <Fact>
    Public Sub SupportData_IsZippedThroughCollector_AndUploaded()
        SetLicenceKey(LKEY_LINE)

        Dim outPath As String = Path.Combine(TestEnv.NewDir("out"), "support.zip")
        Dim ucs As New Ucs
        Dim lic As Ucs.enmRegistedLicence
        Using frm = ShowPanel(ucs, lic, False)
            _onDialog = Sub(f, n)
                            ' Each dialog is handled only on its first tick: the terms dialog is
                            ' accepted, and the inquiry dialog gets its text and OK.
                            If n > 0 Then Return
                            If TypeOf f Is dlgTerm Then
                                Click(f, "btnOK")
                            ElseIf TypeOf f Is dlgPermitSendFile Then
                                Find(Of TextBox)(f, "txtQuery").Text = "TEST"
                                Click(f, "OK_Button")
                            ElseIf f.GetType().Name = "DialogForm" Then
                                ' SaveFileDialog: ファイル名の欄に入れて保存
                                Dim names = f.Controls.OfType(Of ComboBox)().Where(Function(c) c.GetType() Is GetType(ComboBox) AndAlso c.DropDownStyle = ComboBoxStyle.DropDown)
                                ' The file-name box is the ComboBox of exactly that type whose
                                ' style is DropDown. The exact type check leaves out ComboBox
                                ' subclasses.
                                names.First().Text = outPath
                                ' The save dialog's AcceptButton is clicked through BeginInvoke,
                                ' so the click runs after this tick returns.
                                f.BeginInvoke(New MethodInvoker(AddressOf CType(f.AcceptButton, Button).PerformClick))
                            End If
                        End Sub
            ' MakeSupportData is private, so it is called by reflection. This runs the
            ' create-and-send steps directly.
            GetType(Ucs).GetMethod("MakeSupportData", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).Invoke(ucs, Nothing)
        End Using

        ' Two boxes are raised: the creation result, then the sending result with the support
        ' number returned by the stub.
        Assert.Equal(2, _boxes.Count)
        Assert.Contains("サポートデータの作成に成功しました。", _boxes(0))
        Assert.Contains("サポートデータの送信に成功しました。", _boxes(1))
        Assert.Contains("サポートNo.：000001", _boxes(1))

        Using zip = ZipFile.OpenRead(outPath)
            ' 一時フォルダ名から始まる（MONO_IOMAP なしの Mono では "RI\AirBack\SupportData" が一つのフォルダ名）
            Dim names = zip.Entries.Select(Function(e) e.FullName.Replace("\", "/")).ToList()
            ' Each expected file must appear exactly once, with the path ending checked rather
            ' than the full path.
            Assert.Single(names, Function(n) n.EndsWith("SupportData/AirBack.ini"))
            Assert.Single(names, Function(n) n.EndsWith("SupportData/log/op_" & Today.ToString("yyyyMMdd") & ".log"))
            Using r As New StreamReader(zip.Entries.First(Function(e) e.FullName.EndsWith("licence.txt")).Open())
                ' The first line of licence.txt is the hyphenated key line.
                Assert.Equal(LKEY_LINE, r.ReadLine())
            End Using
        End Using
        ' The uploaded file must be byte-for-byte the same as the saved zip. It is stored under
        ' the key groups joined without hyphens, named by the support number.
        Assert.Equal(File.ReadAllBytes(outPath), File.ReadAllBytes(Path.Combine(_data, "upload", String.Join("", _lkey), "000001.zip")))
        Dim record As String = File.ReadAllText(Path.Combine(_data, "support", "000001.txt"))
        ' The record is tab-separated. The type value is the product name plus the VersionMain set
        ' in ShowPanel.
        Assert.Contains("data[Support][type]" & vbTab & "Air Back for PC/V2.0.0.0", record)
        ' The inquiry is recorded in full-width letters, so the typed text is converted before it
        ' is sent.
        Assert.Contains("data[Support][inquiry]" & vbTab & "ＴＥＳＴ", record)
    End Sub

End Class
