Imports System.IO
Imports System.Text
Imports System.Threading
Imports Xunit
Imports CommonVB.CommonFunc
Imports ReadWriteXML.ReadWriteConfigXML

''' <summary>
''' バックアップエージェントの代替 (AirBackAgent.exe) を mono で起動し、プログラムの clsSharedMemoryForCommunication で
''' 要求して答えを見る。
''' </summary>
<Collection("AgentChannel")>
Public Class AgentTests
    Private Declare Ansi Function OpenFileMapping Lib "kernel32" Alias "OpenFileMappingA" (ByVal dwDesiredAccess As UInt32, ByVal bInheritHandle As Boolean, ByVal lpName As String) As IntPtr
    Private Declare Function MapViewOfFile Lib "kernel32" (ByVal hFileMappingObject As IntPtr, ByVal dwDesiredAccess As UInt32, ByVal dwFileOffsetHigh As UInt32, ByVal dwFileOffsetLow As UInt32, ByVal dwNumberOfBytesToMap As UInt32) As IntPtr
    Private Declare Function UnmapViewOfFile Lib "kernel32" (ByVal lpBaseAddress As IntPtr) As Boolean
    Private Declare Function CloseHandle Lib "kernel32" (ByVal hObject As IntPtr) As Boolean
    Private Const FILE_MAP_ALL_ACCESS As UInt32 = &HF001F

    ''' <summary>起動したエージェントと、プログラム側の通信クラス</summary>
    Private Class Agent
        Implements IDisposable
        Public Proc As Process
        Public Sm As AirBack.clsSharedMemoryForCommunication

        Public Sub New(setDir As String, logDir As String)
            Dim exe As String = Path.Combine(Path.GetDirectoryName(GetType(AgentTests).Assembly.Location), "AirBackAgent.exe")
            Dim psi As New ProcessStartInfo("mono", """" & exe & """ """ & setDir & """ """ & logDir & """")
            psi.UseShellExecute = False
            Proc = Process.Start(psi)
            Assert.True(WaitFor(Function()
                                    Dim h As IntPtr = OpenFileMapping(FILE_MAP_ALL_ACCESS, False, "ABCommunication.memory")
                                    If h <> IntPtr.Zero Then CloseHandle(h)
                                    Return h <> IntPtr.Zero
                                End Function), "ABCommunication.memory ができない")
            Sm = New AirBack.clsSharedMemoryForCommunication
            Assert.True(Sm.Alive)
        End Sub

        ''' <summary>今すぐバックアップを要求し、エージェントが終えた (IsReadyBackupRequest) のを待つ</summary>
        Public Sub BackupNow(prefix As String)
            Assert.True(Sm.BackupNow(prefix))
            Assert.True(WaitFor(Function() Sm.IsReadyBackupRequest()))
        End Sub

        Public Sub Dispose() Implements IDisposable.Dispose
            ' この通信クラスのハンドルでマップは残るので、報告されたエラーを後のテストに残さない
            Sm.ClearErrorInfor()
            If Not Proc.HasExited Then
                Sm.RequestClose()
                If Not Proc.WaitForExit(15000) Then Proc.Kill()
            End If
        End Sub
    End Class

    Private Shared Function WaitFor(cond As Func(Of Boolean), Optional ms As Integer = 30000) As Boolean
        Dim sw As Stopwatch = Stopwatch.StartNew
        Do Until cond()
            If sw.ElapsedMilliseconds > ms Then Return False
            Thread.Sleep(50)
        Loop
        Return True
    End Function

    ''' <summary>AirBack.xml: バックアップ先 dst に任意フォルダのタスク (srcs) を書き、採番された logPrefix を返す</summary>
    Private Shared Function WriteSettings(setDir As String, logDir As String, dst As String, ParamArray srcs() As String) As String()
        Dim main As New clsSettingMain
        main.Initialize()
        Dim sf As New clsSeparateFile
        sf.Initialize()
        sf.BackupToFolder = dst
        main.AddSeparateFile(sf)
        Dim seps(0) As clsSeparateSettings
        seps(0) = New clsSeparateSettings
        seps(0).Initialize()
        Dim tasks As New List(Of clsSetting)
        For Each src As String In srcs
            Dim t As New clsSetting
            t.Initialize(enmBackupKind.LD)
            t.IsDoAct = True
            t.BackupObject = src
            seps(0).AddSetting(t)
            tasks.Add(t)
        Next
        Dim err As String = ""
        Assert.True(New ReadWriteXML.ReadWriteConfigXML(setDir, logDir, ReadWriteXML.ReadWriteConfigXML.enmMode.ForPC).Write(setDir, main, seps, err), err)
        Return tasks.Select(Function(t) t.logPrefix).ToArray
    End Function

    <Fact>
    Public Sub Agent_AnswersLicenceReloadAndCloseRequests()
        TestEnv.Init()
        Dim setDir As String = TestEnv.NewDir("agent-set")
        Dim logDir As String = TestEnv.NewDir("agent-log")
        Dim dst As String = TestEnv.NewDir("agent-dst")
        WriteSettings(setDir, logDir, dst, TestEnv.NewDir("agent-src1"))
        Using ag As New Agent(setDir, logDir)
            ' ライセンス確認: 知らせを消してから確認を頼むと、有効なライセンスは無く保守契約も無いと答え直す
            ag.Sm.ClearLicenseError()
            ag.Sm.ChkLicenseRequest()
            Assert.True(WaitFor(Function() ag.Sm.GetLicenseError() <> ""))
            Assert.False(ag.Sm.IsValidLicense())
            Assert.False(ag.Sm.IsPeriodMaintenance())
            Dim isContract As Boolean = True
            ag.Sm.GetLimitMentenace(isContract)
            Assert.False(isContract)

            ' 設定の読み直し: 有効なタスクが 2 つになればモニター (ABHeadMonitor.memory のタスク数) も 2 つ
            WriteSettings(setDir, logDir, dst, TestEnv.NewDir("agent-src1"), TestEnv.NewDir("agent-src2"))
            Assert.True(ag.Sm.RequestReload())
            Dim hHead As IntPtr = OpenFileMapping(FILE_MAP_ALL_ACCESS, False, "ABHeadMonitor.memory")
            Dim pHead As IntPtr = MapViewOfFile(hHead, FILE_MAP_ALL_ACCESS, 0, 0, 0)
            Assert.Equal("ABMonitor", Runtime.InteropServices.Marshal.PtrToStringAnsi(pHead))
            Assert.True(WaitFor(Function() Runtime.InteropServices.Marshal.ReadInt32(pHead, 32) = 2))
            Dim hChild As IntPtr = OpenFileMapping(FILE_MAP_ALL_ACCESS, False, "ABMonitor2.memory")
            Assert.NotEqual(IntPtr.Zero, hChild)
            CloseHandle(hChild)
            UnmapViewOfFile(pHead)
            CloseHandle(hHead)

            ' 終了
            Assert.True(ag.Sm.RequestClose())
            Assert.True(ag.Proc.WaitForExit(15000))
            Assert.Equal(0, ag.Proc.ExitCode)
        End Using
    End Sub

    <Fact>
    Public Sub Agent_BackupNow_CopiesChangedFilesAndWritesStatusAndLog()
        TestEnv.Init()
        Dim setDir As String = TestEnv.NewDir("agent-set")
        Dim logDir As String = TestEnv.NewDir("agent-log")
        Dim dst As String = TestEnv.NewDir("agent-dst")
        Dim src As String = TestEnv.NewDir("agent-src")
        File.WriteAllText(Path.Combine(src, "a.txt"), "a")
        File.WriteAllText(Path.Combine(src, "b.txt"), "b")
        Directory.CreateDirectory(Path.Combine(src, "sub"))
        File.WriteAllText(Path.Combine(src, "sub", "c.txt"), "c")
        File.WriteAllText(Path.Combine(src, "x.lnk"), "excluded by default")
        ' 2 つ目のタスクのバックアップ元は無い
        Dim prefixes() As String = WriteSettings(setDir, logDir, dst, src, Path.Combine(src, "missing"))
        Dim today As String = DateTime.Now.ToString("yyyyMMdd")
        Dim status As String = Path.Combine(logDir, "bk_" & today & ".status")
        Dim statusOf = Function(key As String) File.ReadAllLines(status).First(Function(l) l.StartsWith(key & "=")).Substring(key.Length + 1)

        Using ag As New Agent(setDir, logDir)
            ag.BackupNow("00000")
            ' 世代 00 にバックアップ元のパスの形で写る (除外の *.lnk は写らない)
            Dim gen00 As String = Path.Combine(dst, "RI", "$AFS", "LD", "00", ChangeShareToBackupPath(src))
            Assert.Equal("a", File.ReadAllText(Path.Combine(gen00, "a.txt")))
            Assert.True(File.Exists(Path.Combine(gen00, "sub", "c.txt")))
            Assert.False(File.Exists(Path.Combine(gen00, "x.lnk")))
            Assert.Equal("[" & dst & "]", File.ReadAllLines(status).First(Function(l) l.StartsWith("[")))
            Assert.Equal("3,0,1,", statusOf("LD" & prefixes(0)))
            Assert.Equal("0,1,0,", statusOf("LD" & prefixes(1)))
            ' バックアップ元が無い失敗はエラーとして知らせる
            Dim errFindFlag As Byte = 0
            Dim errMessage As String = ""
            Assert.True(WaitFor(Function()
                                    ag.Sm.GetErrorInfo(errFindFlag, errMessage)
                                    Return errFindFlag = AscW("1"c)
                                End Function))
            Assert.NotEqual("", errMessage)

            ' 1 つだけ変えて、そのタスクだけ今すぐバックアップ: 変わったファイルだけ写り、その日の数に足される
            File.WriteAllText(Path.Combine(src, "b.txt"), "bb")
            ag.BackupNow(prefixes(0))
            Assert.Equal("bb", File.ReadAllText(Path.Combine(gen00, "b.txt")))
            Assert.Equal("4,0,1,", statusOf("LD" & prefixes(0)))
            Assert.Equal("0,1,0,", statusOf("LD" & prefixes(1)))

            ' ログ: AccessLog のバックアップログの形 (13 列)、コピーしたファイル毎に 1 行
            Dim lines() As String = File.ReadAllLines(Path.Combine(logDir, "bk_" & prefixes(0) & "_" & today & ".log"))
            Dim copied = lines.Select(Function(l) l.Split(ControlChars.Tab)).Where(Function(c) c(6) = "CopyFile").ToArray
            Assert.True(lines.All(Function(l) l.Split(ControlChars.Tab).Length = 13))
            Assert.Equal({"a.txt", "b.txt", "c.txt", "b.txt"}, copied.Select(Function(c) c(4)).ToArray)
            Assert.True(copied.All(Function(c) c(1) = "LD" AndAlso c(2) = "0" AndAlso c(3) = dst))
        End Using
    End Sub
End Class
