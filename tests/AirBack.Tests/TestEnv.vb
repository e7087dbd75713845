Imports System.IO

''' <summary>
''' The Windows environment the program reads (windir, SystemDrive, ProgramData ...), laid out under one
''' data folder as the README's start command does, so that the parts run under Mono.
''' </summary>
Public Module TestEnv
    Private _root As String

    Public ReadOnly Property Root As String
        Get
            Init()
            Return _root
        End Get
    End Property

    Public Sub Init()
        SyncLock GetType(TestEnv)
            If _root IsNot Nothing Then Exit Sub
            Dim root = Path.Combine(Path.GetTempPath(), "airback-tests-" & Process.GetCurrentProcess().Id)
            For Each v In {"windir", "SystemRoot", "ProgramData", "ProgramFiles", "ProgramFiles(x86)", "APPDATA", "LOCALAPPDATA", "USERPROFILE", "ABNATIVE_DIR"}
                Dim d = Path.Combine(root, v.Replace("(", "").Replace(")", ""))
                Directory.CreateDirectory(d)
                If Environment.GetEnvironmentVariable(v) Is Nothing OrElse v = "ABNATIVE_DIR" Then Environment.SetEnvironmentVariable(v, d)
            Next
            ' HKLM/HKCU は Mono のファイル版レジストリ: 最初のレジストリアクセスより前にテスト用のフォルダにする
            If Environment.GetEnvironmentVariable("MONO_REGISTRY_PATH") Is Nothing Then Environment.SetEnvironmentVariable("MONO_REGISTRY_PATH", Path.Combine(root, "registry"))
            If Environment.GetEnvironmentVariable("SystemDrive") Is Nothing Then Environment.SetEnvironmentVariable("SystemDrive", "C:")
            _root = root
        End SyncLock
    End Sub

    ''' <summary>A new empty folder under the data folder.</summary>
    Public Function NewDir(name As String) As String
        Dim d = Path.Combine(Root, name & "-" & Guid.NewGuid().ToString("N").Substring(0, 8))
        Directory.CreateDirectory(d)
        Return d
    End Function
End Module
