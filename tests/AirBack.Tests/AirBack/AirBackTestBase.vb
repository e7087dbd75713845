Imports System.IO
Imports System.Windows.Forms
Imports Xunit

''' <summary>
''' AirBack.exe の起動（既定のインスタンス frmStartup の Load / Shown）を一時的な設定フォルダで動かす。
''' ユーザー毎の ini（CommonApplicationData\RI\&lt;exe&gt;\&lt;user&gt;\&lt;exe&gt;.ini）の [Folder] Set / Log を一時フォルダに向ける。
''' 出た MessageBox はタイマーで閉じて記録する（モーダルのまま残るとテストが止まるため）。
''' </summary>
Public MustInherit Class AirBackTestBase
    Implements IDisposable

    ''' <summary>
    ''' Holds the "title:text" of every message box closed by CloseBoxes, for derived tests to
    ''' assert on.
    ''' </summary>
    Protected ReadOnly _boxes As New List(Of String)
    Protected ReadOnly _setDir As String
    Private ReadOnly _iniFile As String
    ''' <summary>
    ''' Stays Nothing when no ini existed before, so Dispose deletes the file instead of restoring
    ''' it.
    ''' </summary>
    Private ReadOnly _iniOld As String = Nothing
    Protected ReadOnly _watch As Timer
    ''' <summary>
    ''' The previous value is read at construction and put back in Dispose.
    ''' </summary>
    Private ReadOnly _webApiOld As String = Environment.GetEnvironmentVariable("AIRBACK_WEBAPI_HOST")

    ''' <param name="setDirName">設定フォルダ（その下にログフォルダ）の名前</param>
    Protected Sub New(Optional setDirName As String = "startup")
        TestEnv.Init()
        ' サポート画面の Web API は 127.0.0.1 の開いていないポートへ（すぐに接続失敗になる）
        Environment.SetEnvironmentVariable("AIRBACK_WEBAPI_HOST", "http://127.0.0.1:9")
        _setDir = TestEnv.NewDir(setDirName)
        Dim exe = Path.GetFileNameWithoutExtension(Application.ExecutablePath)
        ' The ini lives under CommonApplicationData\RI\<exe name>\<user name>. The folder is
        ' created so that writing the ini cannot fail.
        Dim iniDir = Path.Combine(Environment.GetFolderPath(Environment.SpecialFolder.CommonApplicationData), "RI", exe, Environment.UserName)
        Directory.CreateDirectory(iniDir)
        _iniFile = Path.Combine(iniDir, exe & ".ini")
        If File.Exists(_iniFile) Then _iniOld = File.ReadAllText(_iniFile)
        ' Set and Log point to the temporary folder, with the log folder under the settings
        ' folder. The Splash section sets Set=1.
        File.WriteAllText(_iniFile, "[Folder]" & vbCrLf & "Set=" & _setDir & vbCrLf & "Log=" & Path.Combine(_setDir, "log") & vbCrLf &
                          "[Splash]" & vbCrLf & "Set=1" & vbCrLf)
        ' Every 200 ms this timer closes any open message box. Derived tests stop it when they
        ' need to answer boxes themselves.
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
    Protected Sub CloseBoxes()
        ' A copy is taken because closing forms changes Application.OpenForms while it is being
        ' walked.
        For Each f As Form In Application.OpenForms.Cast(Of Form)().ToList()
            If f.GetType().Name.Contains("MessageBox") Then
                ' This reads the private field msgbox_text. If the field does not exist, only the
                ' title is recorded, followed by ":".
                Dim fld = f.GetType().GetField("msgbox_text", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance)
                _boxes.Add(f.Text & ":" & If(fld Is Nothing, "", CStr(fld.GetValue(f))))
                f.Close()
            End If
        Next
    End Sub

    ''' <summary>
    ''' Runs the message loop for up to ms milliseconds and stops early once done returns True. done
    ''' is checked after DoEvents, with 20 ms between rounds, and a timeout returns quietly so the
    ''' caller's asserts report it.
    ''' </summary>
    Protected Shared Sub Pump(ms As Integer, Optional done As Func(Of Boolean) = Nothing)
        Dim sw = Stopwatch.StartNew()
        Do While sw.ElapsedMilliseconds < ms
            Application.DoEvents()
            If done IsNot Nothing AndAlso done() Then Exit Do
            Threading.Thread.Sleep(20)
        Loop
    End Sub

    Protected Shared Function OpenForm(Of T As Form)() As T
        Return Application.OpenForms.OfType(Of T)().FirstOrDefault()
    End Function

    Protected Shared Sub ClickPanel(ctl As Control)
        ' Calls the protected OnClick, which raises Click on any Control, including panels that
        ' have no PerformClick.
        GetType(Control).GetMethod("OnClick", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).Invoke(ctl, {EventArgs.Empty})
    End Sub

End Class
