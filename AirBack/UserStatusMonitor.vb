' Shows, for one chosen day, the backup or restore status of each configured setting in the grid
' dgvStatusBackup, and opens a setting's detail log when its row is clicked. SetData picks a
' status INI file in _LogPath by mode and date, reads one key per setting under the BackUpToFolder
' section, and adds one row per entry found. The click handler turns the row's hidden key and the
' date saved by SetData into a bk_ log path. It opens that log with the program the registry
' associates with its extension, or with Notepad. The constructor must run first to store the
' settings list, and SetData must run before a click.
Imports System.IO
Imports CommonVB
Imports ReadWriteXML

Public Class UserStatusMonitor
    ''' <summary>
    ''' The grid height is always sized for 12 rows, however many are filled: for header height H
    ''' and row height R it becomes H + 12R + 4.
    ''' </summary>
    Const MAX_ROWS = 12

    ''' <summary>
    ''' Fixed at construction and used only by the click handler; SetData takes its own mode
    ''' argument instead.
    ''' </summary>
    Private _eLogMode As CommonFunc.enmLogMode
    ''' <summary>
    ''' Holds the date last passed to SetData. It stays DateTime.MinValue until then, so a click
    ''' before SetData builds a log name for that date.
    ''' </summary>
    Private _dtDisp As DateTime
    Private _DrivePath As String = ""
    ''' <summary>
    ''' Row names come from each setting's position: setting i is named with i + 1 in
    ''' ConvertPathToName, even when earlier settings are skipped.
    ''' </summary>
    Private _tSettings As List(Of ReadWriteConfigXML.clsSetting)

    Public Sub New(ByVal eLogMode As CommonFunc.enmLogMode, ByVal DrivePath As String, ByVal tSetting As List(Of ReadWriteConfigXML.clsSetting), ByVal timeOut As Integer)

        ' この呼び出しはデザイナ専用です。
        InitializeComponent()

        ' InitializeComponent() 呼び出しの後で初期化を追加します。
        _eLogMode = eLogMode
        ' Restore rows never fill column 1 with a real value, so the column is hidden in that
        ' mode.
        If _eLogMode = CommonFunc.enmLogMode.Restore Then
            dgvStatusBackup.Columns(1).Visible = False
        End If
        DispDriveInfoOne.SetTimeOut = timeOut
        DispDriveInfoOne.SetDriveName(True) = DrivePath
        _DrivePath = DrivePath

        _tSettings = tSetting

    End Sub

    Private Sub dgvStatusBackup_CellContentClick(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles dgvStatusBackup.CellContentClick

        Try
            ' Only content clicks in column 4 of a data row go on; header clicks arrive with
            ' RowIndex -1.
            If e.RowIndex < 0 OrElse e.ColumnIndex <> 4 Then
                Exit Sub
            End If

            ' The hidden column 5 holds the log key. In Backup mode it is the setting's
            ' logPrefix; in Restore mode it is empty.
            Dim strTitle As String = dgvStatusBackup(5, e.RowIndex).Value.ToString

            ' Selection is cleared before the empty-key check, so a click on a row without a key
            ' still leaves nothing highlighted.
            dgvStatusBackup.ClearSelection()

            If strTitle Is Nothing OrElse strTitle = "" Then
                Exit Sub
            End If

            Dim eLogKind As AccessLog.AccessLog.enmLogKind = AccessLog.AccessLog.enmLogKind.BACKUP
            Dim LogName As String = ""

            ' Backup opens the bk_ log; Restore rows have no key. The date comes from _dtDisp,
            ' which only SetData sets.
            Select Case _eLogMode
                Case CommonFunc.enmLogMode.Backup
                    eLogKind = AccessLog.AccessLog.enmLogKind.BACKUP
                    LogName = MakeFileName(eLogKind, Format(_dtDisp, "yyyyMMdd"), strTitle)
            End Select
            ' In Restore mode LogName stays empty and File.Exists returns False, so the click ends
            ' here. In Backup mode, for logPrefix "A1" the path is _LogPath\bk_A1_yyyyMMdd.log.
            If File.Exists(LogName) = False Then
                Exit Sub
            End If

            ' Looks up the registry "open" command for the log's extension; the result is empty
            ' when no association is found.
            Dim LogFileOpen As String = FindAssociatedCommand(LogName, "open")
            If LogFileOpen.ToLower.IndexOf("windows\system32\notepad.exe") >= 0 Then

                Process.Start("Notepad", LogName)

            Else
                ' Turns a command into a bare program path. For example, "C:\Tools\ed.exe" %1
                ' loses " %1" and then both quotes, giving C:\Tools\ed.exe. A command with other
                ' arguments still fails File.Exists below and falls back to Notepad.
                LogFileOpen = LogFileOpen.Replace(" %1", "")
                'パスに""で囲まれている場合の対応
                If LogFileOpen.StartsWith("""") = True Then
                    LogFileOpen = LogFileOpen.Substring(1, LogFileOpen.Length - 1)
                End If
                If LogFileOpen.EndsWith("""") = True Then
                    LogFileOpen = LogFileOpen.Substring(0, LogFileOpen.Length - 1)
                End If

                ' The log path is passed in quotes so that spaces in _LogPath do not split it into
                ' several arguments.
                If File.Exists(LogFileOpen) = True Then
                    '関連付けソフトが実行
                    Process.Start(LogFileOpen, """" & LogName & """")
                Else
                    'メモ帳で開く
                    Process.Start("Notepad", LogName)
                End If
            End If
        Catch ex As Exception
            ' Every failure reaches the caller as an ApplicationException whose message ends with
            ' this method's name; the same pattern is used in the other methods.
            Throw New ApplicationException(ex.Message & vbNewLine & Reflection.MethodInfo.GetCurrentMethod.Name)
        End Try
    End Sub


    ''' <summary>
    ''' Builds a log path from the kind prefix, the optional extract and the date. For BACKUP with
    ''' ReadDate "yyyyMMdd" and StrExtract "A1" it gives bk_A1_yyyyMMdd.log; OPERATION ignores
    ''' StrExtract.
    ''' </summary>
    Private Function MakeFileName(ByVal LogKind As AccessLog.AccessLog.enmLogKind, _
                         ByVal ReadDate As String, _
                         Optional ByVal StrExtract As String = "" _
                         ) As String

        Dim FileName As String

        Try
            Select Case LogKind
                Case AccessLog.AccessLog.enmLogKind.BACKUP
                    FileName = Path.Combine(_LogPath, "bk_" & StrExtract & "_" & ReadDate & ".log")
                Case AccessLog.AccessLog.enmLogKind.OPERATION
                    FileName = Path.Combine(_LogPath, "op_" & ReadDate & ".log")
                Case AccessLog.AccessLog.enmLogKind.RESTORE
                    FileName = Path.Combine(_LogPath, "rt_" & StrExtract & "_" & ReadDate & ".log")
                Case Else
                    ' An unknown kind gives an empty name, which the caller's File.Exists check
                    ' rejects.
                    FileName = ""
            End Select

            Return FileName

        Catch ex As Exception
            Throw New ApplicationException(ex.Message & vbNewLine & Reflection.MethodInfo.GetCurrentMethod.Name)
        End Try

    End Function

    Friend Sub DispRowHeader()
        Try
            With dgvStatusBackup
                ' Sets one empty row per entry of CommonFunc._Backup, with the same fixed 12-row
                ' height as SetData.
                .RowCount = CommonFunc._Backup.Length
                .Height = .ColumnHeadersHeight + .RowTemplate.Height * MAX_ROWS + 4
            End With
        Catch ex As Exception
            Throw New ApplicationException(ex.Message & vbNewLine & Reflection.MethodInfo.GetCurrentMethod.Name)
        End Try
    End Sub

    Friend Sub ClearData()
        ' Removes every row; the height set earlier is left unchanged.
        dgvStatusBackup.RowCount = 0
    End Sub

    Friend Sub SetData(ByVal eLogMode As CommonFunc.enmLogMode, ByVal dtDisp As Date, ByVal BackUpToFolder As String)
        Dim strToday As String
        Dim strLogDate As String
        Dim strSelectDay As String
        Dim strStatus As String

        Try
            _dtDisp = dtDisp
            strSelectDay = dtDisp.ToString("yyyyMMdd")
            ' Column 1 shows the fourth status field only when the chosen day is today, by
            ' comparing the two yyyyMMdd strings.
            strToday = Now.ToString("yyyyMMdd")
            strStatus = ""
            Select Case eLogMode
                Case CommonFunc.enmLogMode.Backup
                    strStatus = Path.Combine(_LogPath, "bk_" & strSelectDay & ".status")
                Case CommonFunc.enmLogMode.Restore
                    strStatus = Path.Combine(_LogPath, "rt_" & strSelectDay & ".status")
            End Select

            ' Rows are cleared before the existence check, so a missing status file leaves an
            ' empty grid.
            dgvStatusBackup.RowCount = 0

            If File.Exists(strStatus) = False Then
                Return
            End If

            Select Case eLogMode
                Case CommonFunc.enmLogMode.Backup, CommonFunc.enmLogMode.Restore
                    Dim ret As String = ""
                    Dim dataCount As Integer = 0
                    Dim setTitle As String = ""
                    For i As Integer = 0 To _tSettings.Count - 1

                        ' A setting without BackupObject adds no row, but i still advances, so
                        ' later settings keep their fixed names.
                        If _tSettings(i).BackupObject Is Nothing Then

                        Else

                            'ini読込キーの生成
                            setTitle = If(eLogMode = CommonFunc.enmLogMode.Restore, GetRestoreKey(_tSettings(i)), GetLogKey(_tSettings(i)))
                            ' Reads the value stored under key setTitle from the status file,
                            ' using BackUpToFolder as the section and an empty default. A setting
                            ' with no entry adds no row.
                            ret = modCommon.ReadStringFromIni(strStatus, BackUpToFolder, setTitle, "")
                            If ret.Trim = "" Then
                                Continue For
                            End If
                            ' The value is comma-separated: fields 0 and 1 fill columns 2 and 3,
                            ' and field 3 may fill column 1. A value with no comma fails at
                            ' data(1), and the Catch below rethrows that error.
                            Dim data As String() = ret.Split(",".ToCharArray())
                            If data Is Nothing Then
                                Continue For
                            End If

                            With dgvStatusBackup
                                .RowCount += 1
                                ' dataCount counts the filled rows, while i + 1 keeps the
                                ' setting's position for naming.
                                .Item(0, dataCount).Value = ConvertPathToName(CInt(i + 1), _tSettings(i).BackupObject)
                                .Item(2, dataCount).Value = data(0)
                                .Item(3, dataCount).Value = data(1)
                                ' The restore tool writes no detail log per item, so a restore row
                                ' has no key and its Details click does nothing.
                                .Item(5, dataCount).Value = If(eLogMode = CommonFunc.enmLogMode.Restore, "", _tSettings(i).logPrefix)

                                ' For "a,b,c,d" viewed today, column 1 shows d; on any other day,
                                ' or when field 3 is blank or missing, it shows "-----".
                                If data.Length > 3 Then
                                    If strSelectDay = strToday AndAlso data(3).Trim <> "" Then
                                        .Item(1, dataCount).Value = data(3)
                                    Else
                                        .Item(1, dataCount).Value = "-----"
                                    End If
                                Else
                                    .Item(1, dataCount).Value = "-----"
                                End If
                                dataCount += 1
                            End With

                        End If

                    Next
                    dgvStatusBackup.Height = dgvStatusBackup.ColumnHeadersHeight + dgvStatusBackup.RowTemplate.Height * MAX_ROWS + 4

                    ' Leaves no cell current, so no row appears selected after a refresh.
                    dgvStatusBackup.CurrentCell = Nothing

            End Select
        Catch ex As Exception
            Throw New ApplicationException(ex.Message & vbNewLine & Reflection.MethodInfo.GetCurrentMethod.Name)
        End Try

    End Sub

    ''' <summary>
    ''' Positions 1 to 5 always get fixed folder names (Desktop, Documents, Music, Pictures, Video)
    ''' whatever their BackupObject holds. From position 6, known two-letter codes are mapped to
    ''' application names and any other value is shown as is. Positions below 1 give an empty name.
    ''' </summary>
    Private Function ConvertPathToName(ByVal index As Integer, ByVal value As String) As String

        Select Case index
            Case 1
                Return "デスクトップ"
            Case 2
                Return "ドキュメント"
            Case 3
                Return "ミュージック"
            Case 4
                Return "ピクチャ"
            Case 5
                Return "ビデオ"
            Case Is >= 6
                Select Case value
                    Case "OE"
                        Return "Outlook Express"
                    Case "OL"
                        Return "Outlook"
                    Case "TB"
                        Return "Thunderbird"
                    Case "WM"
                        Return "Windows Mail"
                    Case "WL"
                        Return "Windows Live Mail"
                    Case "BK"
                        Return "Becky!"
                    Case "IE"
                        Return "Internet Explorer"
                    Case "FF"
                        Return "Firefox"
                    Case "GC"
                        Return "Chrome"
                    Case "EG"
                        Return "Microsoft Edge"
                    Case "SF"
                        Return "シークレットフォルダー"
                    Case Else
                        Return value
                End Select
            Case Else
                Return ""
        End Select

    End Function

    ''' <summary>
    ''' The restore tool's key (SettingRestore.RestoreOrDelete.GetInfoCount): NP (SP for its own
    ''' share) for a UNC path, else LD, plus logPrefix.
    ''' </summary>
    Private Function GetRestoreKey(ByVal tSet As ReadWriteXML.ReadWriteConfigXML.clsSetting) As String
        ' For example, "\\host\share" with myShare False and logPrefix "01" gives "NP01"; a local
        ' path gives "LD01".
        If tSet.BackupObject.StartsWith("\\") Then
            Return If(tSet.myShare, "SP", "NP") & tSet.logPrefix
        End If
        Return "LD" & tSet.logPrefix
    End Function

    Private Function GetLogKey(ByVal tSet As ReadWriteXML.ReadWriteConfigXML.clsSetting) As String

        ' LD settings become NP when the path is UNC or the setting is marked as a network drive.
        ' Any other kind uses its enum name, so kind XX with prefix "01" gives "XX01".
        Select Case tSet.BackupKind
            Case CommonFunc.enmBackupKind.LD
                If tSet.BackupObject.StartsWith("\\") Then
                    Return "NP" & tSet.logPrefix
                End If
                If tSet.isNetworkDrive Then
                    Return "NP" & tSet.logPrefix
                End If
                Return "LD" & tSet.logPrefix
            Case Else
                Return tSet.BackupKind.ToString & tSet.logPrefix
        End Select

    End Function

#Region "関連付けされているアプリケーションのパスを取得する関数"

    ''' <summary>
    ''' ファイルに関連付けされているアプリケーションのパスを取得する
    ''' </summary>
    ''' <param name="fileName">ファイルの絶対パス</param>
    ''' <param name="extra">Shellコマンド（省略可能、省略時はopen）</param>
    ''' <returns>取得できなかった時は、空の文字列</returns>
    Public Shared Function FindAssociatedCommand( _
            ByVal fileName As String, ByVal extra As String) As String
        Dim ext As String = System.IO.Path.GetExtension(fileName)
        ' A name without an extension, or whose extension lacks the leading dot, has no
        ' association to look up.
        If ext.Length = 0 OrElse ext.Chars(0) <> "."c Then
            Return String.Empty
        End If

        '拡張子に対応するキーがあるか調べる
        If ExistClassesRootKey(ext & "\shell") Then
            '拡張子に対応するキーがある時
            Return GetShellCommandFromClassesRoot(ext, extra)
        Else
            'なかった時
            'デフォルト値を調べる
            Dim tp As String = GetDefaultValueFromClassesRoot(ext)
            ' When the extension key has no shell subkey and no default value naming a file type,
            ' nothing can be resolved.
            If tp.Length = 0 Then
                Return String.Empty
            End If
            Return GetShellCommandFromClassesRoot(tp, extra)
        End If
    End Function

    Public Shared Function FindAssociatedCommand(ByVal fileName As String) As String
        ' Shorthand that always asks for the "open" verb.
        Return FindAssociatedCommand(fileName, "open")
    End Function

    Private Shared Function ExistClassesRootKey(ByVal keyName As String) As Boolean
        ' OpenSubKey opens the key read-only; it is closed at once because only its existence
        ' matters.
        Dim regkey As Microsoft.Win32.RegistryKey = Microsoft.Win32.Registry.ClassesRoot.OpenSubKey(keyName)
        If regkey Is Nothing Then
            Return False
        End If
        regkey.Close()
        Return True
    End Function
    Private Shared Function GetDefaultValueFromClassesRoot(ByVal keyName As String) As String
        Dim regkey As Microsoft.Win32.RegistryKey = Microsoft.Win32.Registry.ClassesRoot.OpenSubKey(keyName)
        If regkey Is Nothing Then
            Return String.Empty
        End If
        ' Reads the key's unnamed default value, giving an empty string when that value is absent.
        Dim def As String = CStr(regkey.GetValue(String.Empty, String.Empty))
        regkey.Close()
        Return def
    End Function
    Private Shared Function GetShellCommandFromClassesRoot( _
    ByVal fileType As String, ByVal extra As String) As String
        ' An empty verb is taken from the shell key's default value, using its first comma item
        ' ("edit,open" gives "edit"), and falls back to "open".
        If extra.Length = 0 Then
            extra = GetDefaultValueFromClassesRoot(fileType & "\shell").Split(","c)(0)
            If extra.Length = 0 Then
                extra = "open"
            End If
        End If
        ' Returns the default value of fileType\shell\verb\command, which is usually the program
        ' path followed by "%1". It is empty when the key does not exist.
        Return GetDefaultValueFromClassesRoot( _
            String.Format("{0}\shell\{1}\command", fileType, extra))
    End Function

#End Region

End Class
