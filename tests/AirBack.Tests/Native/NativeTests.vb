Imports System.IO
Imports System.Runtime.InteropServices
Imports System.Text
Imports Xunit

''' <summary>
''' Windows DLL の代役 (stubs/native/libabnative.so): プロジェクトと同じ形の Declare / DllImport から、
''' ini ファイル、プロセス間の名前付き共有メモリ、EzCrypt を通す。
''' </summary>
Public Class NativeTests

    ' 001/modCommon.vb と同じ形 (ANSI の別名)
    Private Declare Function WritePrivateProfileString Lib "kernel32" _
    Alias "WritePrivateProfileStringA" _
    (ByVal lpApplicationName As String, _
    ByVal lpKeyName As String, _
    ByVal lpString As String, _
    ByVal lpFilename As String) As Boolean

    ' 001/clsCopySupportFiles.vb と同じ形 (DllImport、Auto)
    <DllImport("KERNEL32.DLL", CharSet:=CharSet.Auto)> _
    Private Shared Function GetPrivateProfileString( _
                                                    ByVal lpAppName As String, _
                                                    ByVal lpKeyName As String, _
                                                    ByVal lpDefault As String, _
                                                    ByVal lpReturnedString As System.Text.StringBuilder, _
                                                    ByVal nSize As Integer, _
                                                    ByVal iniFilename As String _
                                            ) As Integer
    End Function

    ' 001/clsSharedMemoryForCommunication.vb と同じ形
    Private Declare Function CreateFileMapping Lib "kernel32.dll" Alias "CreateFileMapping" (ByVal hFile As IntPtr, ByVal lpFileMappingAttributes As IntPtr, _
                       ByVal flProtect As UInt32, ByVal dwMaximumSizeHigh As UInt32, _
                       ByVal dwMaximumSizeLow As UInt32, ByVal lpName As String) As IntPtr
    Private Declare Function MapViewOfFile Lib "kernel32.dll" Alias "MapViewOfFile" (ByVal hFileMappingObject As IntPtr, ByVal flProtect As UInt32, ByVal dwFileOffsetHigh As UInt32, ByVal dwFileOffsetLow As UInt32, ByVal dwNumberOfBytesToMap As UInt32) As IntPtr
    Private Declare Function UnmapViewOfFile Lib "kernel32.dll" Alias "UnmapViewOfFile" (ByVal lpBaseAddress As IntPtr) As Boolean
    Private Declare Sub CopyMemory Lib "kernel32.dll" Alias "RtlMoveMemory" (ByVal destination As IntPtr, ByVal source As IntPtr, ByVal length As UInt32)
    Private Declare Function CloseHandle Lib "kernel32.dll" Alias "CloseHandle" (ByVal handle As IntPtr) As Boolean

    Private Const PAGE_READWRITE As UInt32 = &H4
    Private Const FILE_MAP_ALL_ACCESS As UInt32 = &HF001F

    <Fact>
    Public Sub Ini_WrittenByModCommonDeclare_IsReadBackCaseInsensitively()
        TestEnv.Init()
        Dim ini As String = Path.Combine(TestEnv.NewDir("ini"), "AirBack.ini")

        Assert.True(WritePrivateProfileString("Proxy", "Server", "127.0.0.1", ini))
        Assert.True(WritePrivateProfileString("Proxy", "Port", "8080", ini))
        Assert.True(WritePrivateProfileString("PROXY", "server", "localhost", ini))   ' 同じキーを置き換える

        Dim sb As New StringBuilder("", 1024)
        Assert.Equal(9, GetPrivateProfileString("proxy", "SERVER", "def", sb, sb.Capacity, ini))
        Assert.Equal("localhost", sb.ToString)
        GetPrivateProfileString("Proxy", "User", "なし", sb, sb.Capacity, ini)
        Assert.Equal("なし", sb.ToString)
        Assert.Equal({"[Proxy]", "Server=localhost", "Port=8080"}, File.ReadAllLines(ini))
    End Sub

    <Fact>
    Public Sub FileMapping_WrittenHere_IsReadByAnotherProcess()
        TestEnv.Init()
        Dim dir As String = TestEnv.NewDir("map")
        Dim name As String = "ABTest" & Process.GetCurrentProcess().Id & ".memory"
        Dim text As String = "runBackupRequest=1"

        Dim hMap As IntPtr = CreateFileMapping(New IntPtr(-1), IntPtr.Zero, PAGE_READWRITE, 0, 1080, name)
        Assert.NotEqual(IntPtr.Zero, hMap)
        Dim lpMap As IntPtr = MapViewOfFile(hMap, FILE_MAP_ALL_ACCESS, 0, 0, 0)
        Assert.NotEqual(IntPtr.Zero, lpMap)
        Dim src As IntPtr = Marshal.StringToHGlobalAnsi(text)
        Try
            CopyMemory(lpMap, src, CUInt(text.Length + 1))

            ' 別プロセス: 同じスタブを使う小さな C プログラムが "Global\" 付きの名前で開いて読む
            Dim stub As String = AppDomain.CurrentDomain.BaseDirectory
            Dim child As String = Path.Combine(dir, "reader")
            File.WriteAllText(child & ".c",
                "#include <stdio.h>" & vbLf &
                "void *OpenFileMapping(unsigned, int, const char *);" & vbLf &
                "char *MapViewOfFile(void *, unsigned, unsigned, unsigned, unsigned);" & vbLf &
                "int main(int c, char **v) { void *h = OpenFileMapping(0xF001F, 0, v[1]);" & vbLf &
                "  if (!h) return 1; fputs(MapViewOfFile(h, 4, 0, 0, 0), stdout); return 0; }" & vbLf)
            Assert.Equal("", Run("gcc", String.Format("-o ""{0}"" ""{0}.c"" -L""{1}"" -labnative -Wl,-rpath,""{1}""", child, stub)))
            Assert.Equal(text, Run(child, """Global\" & name & """"))
        Finally
            Marshal.FreeHGlobal(src)
            Assert.True(CloseHandle(hMap))
            Assert.True(UnmapViewOfFile(lpMap))
        End Try
        ' 最後のハンドルが閉じたマッピングはもう開けない
        Assert.Equal("", Run(Path.Combine(dir, "reader"), name, 1))
    End Sub

    <Fact>
    Public Sub EzCrypt_GivesBackTheTextGivenTwice()
        Dim text As String = "P@ss word~1"
        Dim buf(text.Length - 1) As Byte
        CommonVB.CommonFunc.EzCrypt(text, buf(0))
        Dim enc As String = Encoding.ASCII.GetString(buf).TrimEnd(Chr(0))
        Assert.NotEqual(text, enc)
        Assert.Equal(text.Length, enc.Length)

        Dim buf2(enc.Length - 1) As Byte
        CommonVB.CommonFunc.EzCrypt(enc, buf2(0))
        Assert.Equal(text, Encoding.ASCII.GetString(buf2).TrimEnd(Chr(0)))
    End Sub

    Private Shared Function Run(exe As String, args As String, Optional exitCode As Integer = 0) As String
        Dim psi As New ProcessStartInfo(exe, args) With {.UseShellExecute = False, .RedirectStandardOutput = True, .RedirectStandardError = True}
        Using p = Process.Start(psi)
            Dim out As String = p.StandardOutput.ReadToEnd() & p.StandardError.ReadToEnd()
            p.WaitForExit()
            Assert.Equal(exitCode, p.ExitCode)
            Return out
        End Using
    End Function
End Class
