Imports System.IO
Imports System.Text
Imports System.Threading
Imports Xunit
Imports CommonVB.CommonFunc
Imports ReadWriteXML.ReadWriteConfigXML

''' <summary>
''' バックアップエージェントの代替 (AirBackAgent.exe) を mono で起動し、ABCommunication.memory で要求して答えを見る。
''' 共有メモリは clsSharedMemoryForCommunication の配置 (旗 0..7、errorMessage 8、runBackupRequestParam 520、
''' expirationDate 536、licenseErrorMessage 568) をこのテストで直接読み書きする。
''' </summary>
Public Class AgentTests
    Private Declare Ansi Function OpenFileMapping Lib "kernel32" Alias "OpenFileMappingA" (ByVal dwDesiredAccess As UInt32, ByVal bInheritHandle As Boolean, ByVal lpName As String) As IntPtr
    Private Declare Function MapViewOfFile Lib "kernel32" (ByVal hFileMappingObject As IntPtr, ByVal dwDesiredAccess As UInt32, ByVal dwFileOffsetHigh As UInt32, ByVal dwFileOffsetLow As UInt32, ByVal dwNumberOfBytesToMap As UInt32) As IntPtr
    Private Declare Function UnmapViewOfFile Lib "kernel32" (ByVal lpBaseAddress As IntPtr) As Boolean
    Private Declare Function CloseHandle Lib "kernel32" (ByVal hObject As IntPtr) As Boolean
    Private Const FILE_MAP_ALL_ACCESS As UInt32 = &HF001F
    Private Const ON_ As Byte = &H31
    Private Const OFF As Byte = &H30

    ''' <summary>起動したエージェントとその共有メモリ</summary>
    Private Class Agent
        Implements IDisposable
        Public Proc As Process
        Public hMap As IntPtr
        Public pView As IntPtr

        Public Sub New(setDir As String, logDir As String)
            Dim exe As String = Path.Combine(Path.GetDirectoryName(GetType(AgentTests).Assembly.Location), "AirBackAgent.exe")
            Dim psi As New ProcessStartInfo("mono", """" & exe & """ """ & setDir & """ """ & logDir & """")
            psi.UseShellExecute = False
            Proc = Process.Start(psi)
            Assert.True(WaitFor(Function()
                                    hMap = OpenFileMapping(FILE_MAP_ALL_ACCESS, False, "ABCommunication.memory")
                                    Return hMap <> IntPtr.Zero
                                End Function), "ABCommunication.memory ができない")
            pView = MapViewOfFile(hMap, FILE_MAP_ALL_ACCESS, 0, 0, 0)
            Assert.NotEqual(IntPtr.Zero, pView)
            ' 起動直後の旗の初期化を待つ
            Assert.True(WaitFor(Function() Flag(5) = OFF))
        End Sub

        Public Function Flag(ofs As Integer) As Byte
            Return Runtime.InteropServices.Marshal.ReadByte(pView, ofs)
        End Function

        Public Function Text(ofs As Integer, chars As Integer) As String
            Dim buf(chars * 2 - 1) As Byte
            Runtime.InteropServices.Marshal.Copy(IntPtr.Add(pView, ofs), buf, 0, buf.Length)
            Return Encoding.Unicode.GetString(buf).Split(ChrW(0))(0)
        End Function

        ''' <summary>要求の旗を '1' にし、エージェントが '0' に戻すまで待つ</summary>
        Public Function Request(ofs As Integer, Optional param As String = Nothing) As Boolean
            If param IsNot Nothing Then
                Dim buf(15) As Byte
                Encoding.Unicode.GetBytes(param, 0, param.Length, buf, 0)
                Runtime.InteropServices.Marshal.Copy(buf, 0, IntPtr.Add(pView, 520), buf.Length)
            End If
            Runtime.InteropServices.Marshal.WriteByte(pView, ofs, ON_)
            Return WaitFor(Function() Flag(ofs) = OFF)
        End Function

        Public Sub Dispose() Implements IDisposable.Dispose
            If Not Proc.HasExited Then
                Runtime.InteropServices.Marshal.WriteByte(pView, 0, ON_)
                If Not Proc.WaitForExit(15000) Then Proc.Kill()
            End If
            UnmapViewOfFile(pView)
            CloseHandle(hMap)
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
            ' ライセンス確認: 有効なライセンスは無く、保守契約も無い
            Assert.True(ag.Request(6))
            Assert.Equal(OFF, ag.Flag(5))
            Assert.Equal(OFF, ag.Flag(4))
            Assert.Equal("0000-00-00", ag.Text(536, 16))
            Assert.NotEqual("", ag.Text(568, 256))

            ' 設定の読み直し: 有効なタスクが 2 つになればモニターも 2 つ
            WriteSettings(setDir, logDir, dst, TestEnv.NewDir("agent-src1"), TestEnv.NewDir("agent-src2"))
            Assert.True(ag.Request(1))
            Dim hHead As IntPtr = OpenFileMapping(FILE_MAP_ALL_ACCESS, False, "ABHeadMonitor.memory")
            Dim pHead As IntPtr = MapViewOfFile(hHead, FILE_MAP_ALL_ACCESS, 0, 0, 0)
            Assert.Equal("ABMonitor", Runtime.InteropServices.Marshal.PtrToStringAnsi(pHead))
            Assert.Equal(2, Runtime.InteropServices.Marshal.ReadInt32(pHead, 32))
            Dim hChild As IntPtr = OpenFileMapping(FILE_MAP_ALL_ACCESS, False, "ABMonitor2.memory")
            Assert.NotEqual(IntPtr.Zero, hChild)
            CloseHandle(hChild)
            UnmapViewOfFile(pHead)
            CloseHandle(hHead)

            ' 終了
            Assert.True(ag.Request(0))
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
            Assert.True(ag.Request(2, "00000"))
            ' 世代 00 にバックアップ元のパスの形で写る (除外の *.lnk は写らない)
            Dim gen00 As String = Path.Combine(dst, "RI", "$AFS", "LD", "00", ChangeShareToBackupPath(src))
            Assert.Equal("a", File.ReadAllText(Path.Combine(gen00, "a.txt")))
            Assert.True(File.Exists(Path.Combine(gen00, "sub", "c.txt")))
            Assert.False(File.Exists(Path.Combine(gen00, "x.lnk")))
            Assert.Equal("[" & dst & "]", File.ReadAllLines(status).First(Function(l) l.StartsWith("[")))
            Assert.Equal("3,0,1,", statusOf("LD" & prefixes(0)))
            Assert.Equal("0,1,0,", statusOf("LD" & prefixes(1)))
            ' バックアップ元が無い失敗はエラーとして知らせる
            Assert.Equal(ON_, ag.Flag(3))
            Assert.NotEqual("", ag.Text(8, 256))

            ' 1 つだけ変えて、そのタスクだけ今すぐバックアップ: 変わったファイルだけ写り、その日の数に足される
            File.WriteAllText(Path.Combine(src, "b.txt"), "bb")
            Assert.True(ag.Request(2, prefixes(0)))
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
