Imports System.IO
Imports System.Windows.Forms
Imports Xunit

''' <summary>
''' AirBack.exe の起動（既定のインスタンス frmStartup の Load / Shown）を一時的な設定フォルダで動かす。
''' ユーザー毎の ini（CommonApplicationData\RI\&lt;exe&gt;\&lt;user&gt;\&lt;exe&gt;.ini）の [Folder] Set / Log を一時フォルダに向ける。
''' 出た MessageBox はタイマーで閉じて記録する（モーダルのまま残るとテストが止まるため）。
''' </summary>
<Collection("WinForms")>
Public Class StartupTests
    Implements IDisposable

    Private ReadOnly _boxes As New List(Of String)
    Private ReadOnly _setDir As String
    Private ReadOnly _iniFile As String
    Private ReadOnly _iniOld As String = Nothing
    Private ReadOnly _watch As Timer
    Private ReadOnly _webApiOld As String = Environment.GetEnvironmentVariable("AIRBACK_WEBAPI_HOST")

    Public Sub New()
        TestEnv.Init()
        ' サポート画面の Web API は 127.0.0.1 の開いていないポートへ（すぐに接続失敗になる）
        Environment.SetEnvironmentVariable("AIRBACK_WEBAPI_HOST", "http://127.0.0.1:9")
        _setDir = TestEnv.NewDir("startup")
        Dim exe = Path.GetFileNameWithoutExtension(Application.ExecutablePath)
        Dim iniDir = Path.Combine(Environment.GetFolderPath(Environment.SpecialFolder.CommonApplicationData), "RI", exe, Environment.UserName)
        Directory.CreateDirectory(iniDir)
        _iniFile = Path.Combine(iniDir, exe & ".ini")
        If File.Exists(_iniFile) Then _iniOld = File.ReadAllText(_iniFile)
        File.WriteAllText(_iniFile, "[Folder]" & vbCrLf & "Set=" & _setDir & vbCrLf & "Log=" & Path.Combine(_setDir, "log") & vbCrLf &
                          "[Splash]" & vbCrLf & "Set=1" & vbCrLf)
        _watch = New Timer With {.Interval = 200}
        AddHandler _watch.Tick, Sub() CloseBoxes()
        _watch.Start()
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        _watch.Dispose()
        Environment.SetEnvironmentVariable("AIRBACK_WEBAPI_HOST", _webApiOld)
        If _iniOld Is Nothing Then File.Delete(_iniFile) Else File.WriteAllText(_iniFile, _iniOld)
    End Sub

    ''' <summary>開いている MessageBox を閉じ、その文言を記録する</summary>
    Private Sub CloseBoxes()
        For Each f As Form In Application.OpenForms.Cast(Of Form)().ToList()
            If f.GetType().Name.Contains("MessageBox") Then
                Dim fld = f.GetType().GetField("msgbox_text", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance)
                _boxes.Add(f.Text & ":" & If(fld Is Nothing, "", CStr(fld.GetValue(f))))
                f.Close()
            End If
        Next
    End Sub

    Private Shared Sub Pump(ms As Integer, Optional done As Func(Of Boolean) = Nothing)
        Dim sw = Stopwatch.StartNew()
        Do While sw.ElapsedMilliseconds < ms
            Application.DoEvents()
            If done IsNot Nothing AndAlso done() Then Exit Do
            Threading.Thread.Sleep(20)
        Loop
    End Sub

    Private Shared Function OpenForm(Of T As Form)() As T
        Return Application.OpenForms.OfType(Of T)().FirstOrDefault()
    End Function

    Private Shared Sub ClickPanel(ctl As Control)
        GetType(Control).GetMethod("OnClick", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).Invoke(ctl, {EventArgs.Empty})
    End Sub

    ''' <summary>AirBack.xml が無い：トレイアイコンは出るがメニューと監視は止まり、初回設定ウィザードが開く</summary>
    <Fact>
    Public Sub FirstRunShowsWizardWithTrayMenuDisabled()
        Dim startup = AirBack.My.MyProject.Forms.frmStartup
        Try
            startup.Show()
            Pump(20000, Function() OpenForm(Of AirBack.frmFirstTime)() IsNot Nothing)
            Dim wizard = OpenForm(Of AirBack.frmFirstTime)()
            Assert.NotNull(wizard)
            Assert.False(startup.Visible)
            Assert.True(startup.NotifyIconAirBack.Visible)
            Assert.NotNull(startup.NotifyIconAirBack.Icon)
            Assert.False(startup.ContextMenuStripAirBack.Enabled)
            Assert.False(startup.ToolStripMenuItemOpen.Enabled)
            Assert.False(startup.FileSystemWatcherKick.EnableRaisingEvents)
            Assert.Equal(_setDir, AirBack.modAirBack._SetPath)
            Assert.Contains("初回設定ウィザード開始", File.ReadAllText(Directory.GetFiles(Path.Combine(_setDir, "log"), "op_*.log")(0)))
            Assert.Empty(_boxes)
        Finally
            ' 中断扱い（End）にならないよう完了済みにして閉じる
            For Each wizard In Application.OpenForms.OfType(Of AirBack.frmFirstTime)().ToList()
                wizard.GetType().GetField("_IsFinalSetted", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).SetValue(wizard, True)
                wizard.Close()
            Next
            startup.Close()
            startup.Dispose()
        End Try
    End Sub

    ''' <summary>AirBack.xml がある：ウィザードは出ず、トレイの「開く」で frmHome が開き、左メニューの各画面がエラー無しで開く。「終了」で閉じる</summary>
    <Fact>
    Public Sub TrayOpenShowsHomeAndEachMenuScreen()
        Dim dest = TestEnv.NewDir("startup-dest")
        Dim src = TestEnv.NewDir("startup-src")
        File.WriteAllText(Path.Combine(_setDir, "AirBack.xml"),
            "<?xml version=""1.0"" encoding=""utf-8""?><AirBack><setting><edition>0</edition><maxLogNo>1</maxLogNo><loglevel>3</loglevel>" &
            "<logsavedays>30</logsavedays><compareOption>1</compareOption><backupSpeed>3</backupSpeed><backupSpeedAC>2</backupSpeedAC></setting>" &
            "<backup><dst>" & dest & "</dst><enable>1</enable><cloud>0</cloud><mediatype>1</mediatype><fileversion>1</fileversion><separateUpdate>1</separateUpdate>" &
            "<task><src>" & src & "</src><networkdrive>0</networkdrive><enable>1</enable><logfilePrefix>00001</logfilePrefix><cycle>0</cycle>" &
            "<intervalHour>1</intervalHour><gen>1</gen><crypt>0</crypt><compress>0</compress><cryptPhrase></cryptPhrase><vss>0</vss><syncdelete>1</syncdelete></task></backup></AirBack>")
        Dim startup = AirBack.My.MyProject.Forms.frmStartup
        Try
            startup.Show()
            Pump(1500)
            Assert.Null(OpenForm(Of AirBack.frmFirstTime)())
            Assert.True(startup.ToolStripMenuItemOpen.Enabled)
            Assert.True(startup.FileSystemWatcherKick.EnableRaisingEvents)

            startup.ToolStripMenuItemOpen.PerformClick()
            Pump(3000, Function() AirBack.modAirBack._frmHome IsNot Nothing AndAlso AirBack.modAirBack._frmHome.Visible)
            Dim home = AirBack.modAirBack._frmHome
            Assert.True(home.Visible)
            Assert.Same(home.ManagedPanel01, home.ManagePanels.SelectedPanel)

            For Each pair In {(home.btnPnlHome, home.ManagedPanel01), (home.btnSetBackup1, home.ManagedPanel02), (home.btnSetBackup2, home.ManagedPanel03),
                              (home.btnSetCommon1, home.ManagedPanel05), (home.btnSetCommon2, home.ManagedPanel07), (home.btnSetCommon3, home.ManagedPanel08),
                              (home.btnLogKind1, home.ManagedPanel09), (home.btnLogKind2, home.ManagedPanel10), (home.btnLogKind3, home.ManagedPanel11),
                              (home.btnPnlSupport, home.ManagedPanel12)}
                ClickPanel(pair.Item1)
                Pump(500)
                Assert.Same(pair.Item2, home.ManagePanels.SelectedPanel)
                Assert.Empty(_boxes)
            Next

            startup.ToolStripMenuItemEnd.PerformClick()
            Pump(500)
            Assert.False(startup.NotifyIconAirBack.Visible)
            Assert.Contains("AirBack 終了", File.ReadAllText(Directory.GetFiles(Path.Combine(_setDir, "log"), "op_*.log")(0)))
        Finally
            If AirBack.modAirBack._frmHome IsNot Nothing Then AirBack.modAirBack._frmHome.Dispose()
            startup.Dispose()
        End Try
    End Sub

End Class
