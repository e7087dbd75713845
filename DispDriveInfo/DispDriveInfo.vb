Imports System.IO

''' <summary>
''' ドライブ 1 つの情報 (名前またはラベル、全体・使用・空き容量、使用率のバー) を表示するコントロール。
''' SetDriveName = "D:\" はバックアップ先の選択用 (ラジオ ボタン付き)、SetDriveName(True) = root は
''' 表示専用です。Checked は同じ親の DispDriveInfo の間でラジオ ボタンのように 1 つだけ立ち、立てると
''' フォームの Tag に GetLogicalDrive を入れます (frmFirstTime のタイマーが Tag を txtFolder に写します)。
''' 容量の取得は SetTimeOut (ミリ秒) で打ち切ります。
''' Mono (Linux) では呼び出し元のドライブ ルートは "C:\" の形のままです。MONO_IOMAP と同じく、
''' "X:\" は "/" を、UNC ルート "\\srv\share" は "/srv/share" を表すものとして、そのパスを含む
''' ファイル システムの容量を表示します。
''' </summary>
Public Class DispDriveInfo

    ''' <summary>
    ''' Used only on Windows and only for UNC roots, which DriveInfo does not accept.
    ''' </summary>
    Private Declare Auto Function GetDiskFreeSpaceEx Lib "kernel32.dll" (ByVal lpDirectoryName As String, _
        ByRef lpFreeBytesAvailable As Long, ByRef lpTotalNumberOfBytes As Long, ByRef lpTotalNumberOfFreeBytes As Long) As Boolean

    ''' <summary>
    ''' 取得したドライブの情報。
    ''' </summary>
    Private Class DriveSpace
        Public DispName As String = ""
        Public TotalSize As Long
        Public FreeSpace As Long
    End Class

    ''' <summary>
    ''' Read when SetDriveName runs, so SetTimeOut or the timed constructor must come before
    ''' SetDriveName to take effect.
    ''' </summary>
    Private _TimeOut As Integer = 5000
    Private _DriveName As String = ""
    Private _DisplayOnly As Boolean = False
    Private _Checked As Boolean = False

    Public Sub New()

        ' この呼び出しはデザイナーで必要です。
        InitializeComponent()

    End Sub

    Public Sub New(ByVal timeOut As Integer)

        ' この呼び出しはデザイナーで必要です。
        InitializeComponent()

        _TimeOut = timeOut
    End Sub

    ''' <summary>
    ''' 容量を取得するときの待ち時間 (ミリ秒)。
    ''' </summary>
    Public WriteOnly Property SetTimeOut() As Integer
        Set(ByVal value As Integer)
            _TimeOut = value
        End Set
    End Property

    ''' <summary>
    ''' 表示するドライブのルート ("D:\" や "\\srv\share")。displayOnly = True なら選択用のラジオ ボタンを出しません。
    ''' </summary>
    Public WriteOnly Property SetDriveName(Optional ByVal displayOnly As Boolean = False) As String
        Set(ByVal value As String)
            Try
                ' DispInfo runs inside this setter and can block the calling thread for up to
                ' _TimeOut milliseconds.
                _DriveName = value
                _DisplayOnly = displayOnly
                rdoSelect.Visible = Not displayOnly
                DispInfo()
            Catch ex As Exception
                ' The original exception is not kept as InnerException; only its message and this
                ' method's name are passed on.
                Throw New ApplicationException(ex.Message & vbNewLine & System.Reflection.MethodInfo.GetCurrentMethod.Name)
            End Try
        End Set
    End Property

    ''' <summary>
    ''' 設定されたドライブのルート (SetDriveName の値そのまま)。
    ''' </summary>
    Public ReadOnly Property GetLogicalDrive() As String
        Get
            Return _DriveName
        End Get
    End Property

    ''' <summary>
    ''' 選択状態。True にすると同じ親の他の DispDriveInfo を外し、フォームの Tag にドライブのルートを入れます。
    ''' </summary>
    Public Property Checked() As Boolean
        Get
            Return _Checked
        End Get
        Set(ByVal value As Boolean)
            Try
                _Checked = value
                rdoSelect.Checked = value
                ' Unchecking touches neither the siblings nor the form's Tag, so Tag keeps the
                ' last selected root.
                If Not value Then Exit Property

                If Parent IsNot Nothing Then
                    For Each c As Control In Parent.Controls
                        Dim other As DispDriveInfo = TryCast(c, DispDriveInfo)
                        If other IsNot Nothing AndAlso other IsNot Me AndAlso other.Checked Then
                            ' This nested set re-enters the property with False and stops at the
                            ' early exit above, so it never recurses further.
                            other.Checked = False
                        End If
                    Next
                End If
                ' FindForm gives Nothing before the control is placed on a form, and then no Tag
                ' is written.
                Dim frm As Form = FindForm()
                If frm IsNot Nothing Then
                    frm.Tag = _DriveName
                End If
            Catch ex As Exception
                Throw New ApplicationException(ex.Message & vbNewLine & System.Reflection.MethodInfo.GetCurrentMethod.Name)
            End Try
        End Set
    End Property

    ''' <summary>
    ''' 選択用のときは、コントロールのどこをクリックしても選択します。
    ''' </summary>
    Private Sub Select_Click(ByVal sender As Object, ByVal e As EventArgs) Handles Me.Click, rdoSelect.Click, lblDriveName.Click, pgbUsage.Click, lblCapacity.Click
        ' A click only selects, so a second click on the selected control leaves it checked.
        If _DisplayOnly OrElse Not Enabled Then Exit Sub
        Checked = True
    End Sub

    Private Sub DispInfo()
        Dim info As DriveSpace = Nothing
        Dim root As String = _DriveName
        ' 応答しないネットワーク ドライブで止まらないように、別スレッドで取得して _TimeOut で打ち切ります。
        Dim probe As Task(Of DriveSpace) = Task.Run(Function() GetDriveSpace(root))
        Try
            ' Wait throws AggregateException when GetDriveSpace threw. The Catch below turns that
            ' into the same failure display as a timeout.
            If probe.Wait(_TimeOut) Then
                info = probe.Result
            End If
        Catch ex As AggregateException
            info = Nothing
        End Try

        If info Is Nothing Then
            lblDriveName.Text = RootForDisp(root)
            lblCapacity.Text = "ドライブの情報を取得できません"
            pgbUsage.Value = 0
            Exit Sub
        End If

        Dim used As Long = info.TotalSize - info.FreeSpace
        lblDriveName.Text = info.DispName
        lblCapacity.Text = "空き領域 " & FormatSize(info.FreeSpace) & " / 全体 " & FormatSize(info.TotalSize) & _
                           "  (使用領域 " & FormatSize(used) & ")"
        If info.TotalSize > 0 Then
            ' The percentage is an integer clamped to 0 to 100. For example, 500 total and 125
            ' free gives used 375, and 375 * 100 \ 500 = 75.
            pgbUsage.Value = CInt(Math.Min(100L, Math.Max(0L, used * 100L \ info.TotalSize)))
        Else
            pgbUsage.Value = 0
        End If
    End Sub

    ''' <summary>
    ''' ドライブの名前と容量を取得します。取得できなければ例外になります。
    ''' </summary>
    Private Shared Function GetDriveSpace(ByVal root As String) As DriveSpace
        Dim ret As New DriveSpace
        Dim dv As DriveInfo = Nothing
        Dim isUNC As Boolean = root.StartsWith("\\")

        ' A backslash separator means Windows; any other separator takes the Mono path mapping.
        If Path.DirectorySeparatorChar = "\"c Then
            If isUNC Then
                Dim avail As Long
                ' The first out value, the space available to the caller, is discarded; FreeSpace
                ' holds the total free bytes on the share.
                If Not GetDiskFreeSpaceEx(root, avail, ret.TotalSize, ret.FreeSpace) Then
                    Throw New IOException(root)
                End If
                ret.DispName = "ネットワーク ドライブ (" & RootForDisp(root) & ")"
                Return ret
            End If
            ' An invalid root throws here, and TotalSize throws if the drive is not ready. Both
            ' reach DispInfo as an AggregateException.
            dv = New DriveInfo(root)
        Else
            dv = FindDriveForMono(root)
        End If

        ret.TotalSize = dv.TotalSize
        ret.FreeSpace = dv.TotalFreeSpace
        Dim label As String = ""
        ' On Mono no label is read for a UNC root, so it is shown as a network drive.
        If Not isUNC Then
            label = dv.VolumeLabel
            ' Mono はラベルの代わりにマウント先 ("/") を返します。
            If label.StartsWith("/") Then label = ""
        End If
        If label = "" Then
            label = DriveTypeName(If(isUNC, DriveType.Network, dv.DriveType))
        End If
        ret.DispName = label & " (" & RootForDisp(root) & ")"
        Return ret
    End Function

    ''' <summary>
    ''' Mono 用: "X:\" は "/"、"\\srv\share" は "/srv/share" として、そのパスを含むマウントを返します。
    ''' </summary>
    Private Shared Function FindDriveForMono(ByVal root As String) As DriveInfo
        Dim localPath As String
        If root.StartsWith("\\") Then
            ' For example, "\\srv\share" becomes "//srv/share", the Trim gives "srv/share", and
            ' the result is "/srv/share".
            localPath = "/" & root.Replace("\"c, "/"c).Trim("/"c)
        Else
            ' Every drive letter maps to the root, so all of them show the same file system.
            localPath = "/"
        End If
        If Not Directory.Exists(localPath) Then
            Throw New DirectoryNotFoundException(root)
        End If

        Dim found As DriveInfo = Nothing
        For Each d As DriveInfo In DriveInfo.GetDrives()
            Dim mount As String = d.Name.TrimEnd("/"c) & "/"
            ' Adding a trailing slash to both sides keeps mount "/srv" from matching "/srvx". Of
            ' the matching mounts the longest name wins, so "/srv/share" picks "/srv" over "/".
            If (localPath.TrimEnd("/"c) & "/").StartsWith(mount) Then
                If found Is Nothing OrElse d.Name.Length > found.Name.Length Then
                    found = d
                End If
            End If
        Next
        If found Is Nothing Then
            Throw New DriveNotFoundException(root)
        End If
        Return found
    End Function

    Private Shared Function RootForDisp(ByVal root As String) As String
        If root Is Nothing Then Return ""
        ' "D:\" is shown as "D:"; UNC roots and other forms are shown unchanged.
        If root.Length = 3 AndAlso root.EndsWith(":\") Then
            Return root.Substring(0, 2)
        End If
        Return root
    End Function

    Private Shared Function DriveTypeName(ByVal kind As DriveType) As String
        Select Case kind
            Case DriveType.Fixed
                Return "ローカル ディスク"
            Case DriveType.Removable
                Return "リムーバブル ディスク"
            Case DriveType.Network
                Return "ネットワーク ドライブ"
            Case DriveType.CDRom
                Return "CD ドライブ"
            Case DriveType.Ram
                Return "RAM ディスク"
            Case Else
                Return "ドライブ"
        End Select
    End Function

    ''' <summary>
    ''' バイト数を "12.3 GB" の形にします。
    ''' </summary>
    Private Shared Function FormatSize(ByVal bytes As Long) As String
        Dim units As String() = {"バイト", "KB", "MB", "GB", "TB", "PB"}
        Dim size As Double = bytes
        Dim unit As Integer = 0
        ' Divides by 1024 until the size is below 1024 or the unit reaches PB. For example, 1536
        ' bytes gives 1.5 with unit KB.
        While size >= 1024 AndAlso unit < units.Length - 1
            size /= 1024
            unit += 1
        End While
        If unit = 0 Then
            ' Below 1024 bytes the exact count is shown; for example, 1000 gives "1,000 バイト".
            Return bytes.ToString("#,##0") & " " & units(0)
        End If
        ' Formatting uses the current culture's separators.
        Return size.ToString("#,##0.0") & " " & units(unit)
    End Function

End Class
