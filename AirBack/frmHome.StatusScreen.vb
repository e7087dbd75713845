' Code for the home form's status screen and the screens around it. SetPanel1Data fills the status
' page in two steps: a grid of backup sources read from today's status file, then one drive-space
' control for each distinct destination root. Both steps read the shared _SettingMain and
' _SettingsSeparate settings, and the drive controls are kept in _dispDriveInfo so the next
' refresh can dispose them. Other members guard screen switches against unsaved edits, delete
' destination folders through RestoreOrDelete, start the restore executable, and save licence keys
' received from the support control. A last handler enables the SMTP option groups according to
' the chosen radio button.
Imports System.IO
Imports CommonVB.CommonFunc
Imports AirBackSupport.RestoreOrDeleteSupport
Imports AccessLog.AccessLog
Imports ReadWriteXML.ReadWriteConfigXML
Imports SetBackupFrom2.SetBackupFrom2
Imports SetBackupTo.SetBackupTo
Imports DispDriveInfo.DispDriveInfo
Imports CommonVB
Partial Public Class frmHome
    Inherits System.Windows.Forms.Form

#Region "共通処理"
    ''' <summary>
    ''' Returns True when the user may leave screen eScrMode. The source and destination screens are
    ''' dirty if any of their controls reports GetChanged, and the three option screens read their
    ''' flag from _isOptionChanged. Any other screen passes without a prompt. A dirty screen shows a
    ''' Yes/No prompt, and only Yes allows the switch.
    ''' </summary>
    Private Function CheckBeforeScrSetting(ByVal eScrMode As enmScrMode, ByVal eCmpMode As enmScrMode, Optional ByVal IsRevMode As Boolean = False) As Boolean
        '20160407
        If eScrMode = eCmpMode Then
            ' When the current and target modes are the same, no check is made and the caller gets
            ' IsRevMode, which defaults to False.
            Return IsRevMode
        End If

        Dim isChanged As Boolean = False

        '作業中の項目
        Select Case CType(eScrMode, enmScrMode)
            Case enmScrMode.BackupMode1 '---バックアップ元
                If _SetBackupFrom2 IsNot Nothing Then
                    ' The loop stops at the first changed control, so isChanged ends True only if
                    ' at least one entry changed. An empty or Nothing collection leaves it False.
                    For i As Integer = 0 To _SetBackupFrom2.Count - 1
                        isChanged = _SetBackupFrom2(i).GetChanged
                        If isChanged Then
                            Exit For
                        End If
                    Next i
                End If
            Case enmScrMode.BackupMode2 '---バックアップ先
                If _SetBackupTo IsNot Nothing Then
                    For i As Integer = 0 To _SetBackupTo.Count - 1
                        isChanged = _SetBackupTo(i).GetChanged
                        If isChanged Then
                            Exit For
                        End If
                    Next i
                End If
            Case enmScrMode.OptionMode1 '---復元オプション
                isChanged = _isOptionChanged(eIsOption.Common1)
            Case enmScrMode.OptionMode3 '---共通オプション
                isChanged = _isOptionChanged(eIsOption.Common2)
            Case enmScrMode.OptionMode4 '---バックアップオプション
                isChanged = _isOptionChanged(eIsOption.Common3)
            Case Else
                Return True
        End Select

        ' A clean screen switches silently. Only a dirty one reaches the discard prompt below.
        If isChanged = False Then
            Return True
        End If

        '画面切り替え
        If MessageBox.Show(CType(Me, IWin32Window), _
                "設定が完了していません。破棄しますか？", "AirBack 確認", _
                MessageBoxButtons.YesNo, MessageBoxIcon.Exclamation) = Windows.Forms.DialogResult.Yes Then
            Return True
        Else
            Return False
        End If
    End Function

    '20160825
    Private Sub DeleteFolderCollectively(ByVal tSepFile As clsSeparateFile, ByVal listDelete As List(Of String))
        ' Deletes the folders in listDelete through a new RestoreOrDelete in Delete mode, then
        ' disposes it. Any failure is logged, the form is re-enabled and the helper is disposed.
        ' The error is then rethrown as an ApplicationException carrying the message and this
        ' method's name, so callers must handle it.
        Try
            _AccessLog.WriteLog(enmLogKind.OPERATION, Now, enmMessageLevel.INFORMATION, _
                                System.Reflection.MethodInfo.GetCurrentMethod.DeclaringType.Name, _
                                System.Reflection.MethodInfo.GetCurrentMethod.Name, 0, 0, 0, _
                                "", "設定変更によるバックアップ先削除実行")
            ' Pending window messages are processed before the form is disabled, so the UI
            ' repaints. The form then stays disabled until the delete returns, which blocks user
            ' input during the operation.
            Application.DoEvents()
            Me.Enabled = False

            Dim tSize, tDelFilesNum As Long
            tSize = 0
            tDelFilesNum = 0

            _RestoreOrDelete = New RestoreOrDelete()
            _RestoreOrDelete.DoAction(RestoreOrDelete.enmActModeUI.Delete, _
                                        listDelete, Me, tSepFile, False, True, tSize, tDelFilesNum, True, True, False, True)
            If _RestoreOrDelete IsNot Nothing Then _RestoreOrDelete.Dispose()
            listDelete = Nothing
            Me.Enabled = True
        Catch ex As Exception
            _AccessLog.WriteLog(enmLogKind.OPERATION, Now, enmMessageLevel.ERR, _
                                           System.Reflection.MethodInfo.GetCurrentMethod.DeclaringType.Name, _
                                           System.Reflection.MethodInfo.GetCurrentMethod.Name, 0, 0, 0, _
                                           "", ex.Message)
            Me.Enabled = True
            ' Disposal is repeated here because an exception inside DoAction skips the disposal on
            ' the success path.
            If _RestoreOrDelete IsNot Nothing Then _RestoreOrDelete.Dispose()
            Throw New ApplicationException(ex.Message + vbCrLf + System.Reflection.MethodInfo.GetCurrentMethod.Name)
        End Try
    End Sub
#End Region

#Region "状況確認 画面 関連"
    ''' <summary>
    ''' Runs the backup-status grid first and the drive panel second. Both helpers catch their own
    ''' exceptions and their return values are not checked, so this normally returns True even when
    ''' a helper failed.
    ''' </summary>
    Private Function SetPanel1Data() As Boolean
        Try
            'バックアップデータ情報
            SetPanel1BackupStatusAndNumber()
            'ドライブ容量情報
            SetPanel1DiskSpace()
            Return True
        Catch ex As Exception
            _AccessLog.WriteLog(enmLogKind.OPERATION, Now, enmMessageLevel.ERR, _
                System.Reflection.MethodInfo.GetCurrentMethod.DeclaringType.Name, _
                System.Reflection.MethodInfo.GetCurrentMethod.Name, 0, 0, 0, _
                "", ex.Message)
            Return False
        End Try
    End Function

    ''' <summary>
    ''' Rebuilds the status grid from an INI-style file in _LogPath whose name carries today's date
    ''' in yyyyMMdd form. The section is the destination folder of the separate file and the key is
    ''' the kind code plus logPrefix. Returns False with an empty grid when today's file does not
    ''' exist.
    ''' </summary>
    Private Function SetPanel1BackupStatusAndNumber() As Boolean
        Try
            Dim sFilePath As String = Path.Combine(_LogPath, "bk_" & Now.ToString("yyyyMMdd") & ".status")
            If File.Exists(sFilePath) = False Then
                dgvInfoBackupSetting.RowCount = 0
                Return False
            End If

            Dim sDateNum As String = ""
            Dim iMon As Integer = 0
            Dim sKey As String = ""
            Dim sTmp() As String
            ' The grid is cleared before any row is added. iMon counts the rows actually written,
            ' so skipped entries leave no gaps.
            dgvInfoBackupSetting.RowCount = 0
            For iList = 0 To _SettingsSeparate.Length - 1
                For iTmp = 0 To _SettingsSeparate(iList).tSetting.Count - 1
                    ' Entries that are not enabled by IsDoAct never appear in the grid.
                    If _SettingsSeparate(iList).tSetting(iTmp).IsDoAct = False Then
                        Continue For
                    End If

                    ' The key joins ConvertPathToKind's code with logPrefix. For example, an entry
                    ' of kind MD whose logPrefix is P is looked up under key MDP in the section
                    ' named by its destination folder. iTmp + 1 is passed because the index checks
                    ' compare against enmIdxInfoForUser values.
                    sKey = ConvertPathToKind(iTmp + 1, _SettingsSeparate(iList).tSetting(iTmp).BackupObject, _SettingsSeparate(iList).tSetting(iTmp).isNetworkDrive) & _SettingsSeparate(iList).tSetting(iTmp).logPrefix
                    sDateNum = ReadStringFromIni(sFilePath, _SettingMain.tSeparateFile(iList).BackupToFolder, sKey, "")
                    If sDateNum.Trim = "" Then
                        Continue For
                    End If
                    ' The stored value is comma-separated. Field 0 fills the count column and
                    ' field 2 marks completion. A value with fewer than three fields throws here,
                    ' and the outer catch logs it and returns False, leaving the rows added so
                    ' far.
                    sTmp = sDateNum.Split(",".ToCharArray)
                    If sTmp Is Nothing Then
                        Continue For
                    End If
                    ' This check runs after the lookup, so restore-mode entries are skipped even
                    ' when the status file has a value for them.
                    If _SettingsSeparate(iList).tSetting(iTmp).BackupMode = enmBackupMode.Restore Then
                        Continue For
                    End If
                    '復元元として設定されたバックアップ元は無視

                    dgvInfoBackupSetting.RowCount += 1
                    ' Column 0 is the selection checkbox and starts unchecked. The click handler
                    ' toggles it.
                    dgvInfoBackupSetting(0, iMon).Value = False
                    dgvInfoBackupSetting(1, iMon).Value = ConvertPathToName(iTmp + 1, _SettingsSeparate(iList).tSetting(iTmp).BackupObject)
                    ' The image index is the integer value of BackupMode. The inner catch means a
                    ' missing image or tooltip leaves that cell at its default while the rest of
                    ' the row is still filled.
                    Try
                        dgvInfoBackupSetting(2, iMon).Value = ImageListBackupKind.Images(CInt(_SettingsSeparate(iList).tSetting(iTmp).BackupMode))
                        dgvInfoBackupSetting(2, iMon).ToolTipText = ConvertModeToJapanese(_SettingsSeparate(iList).tSetting(iTmp).BackupMode)
                    Catch ex As Exception

                    End Try
                    dgvInfoBackupSetting(3, iMon).Value = _SettingMain.tSeparateFile(iList).BackupToFolder
                    dgvInfoBackupSetting(4, iMon).Value = CDec(sTmp(0))
                    ' A third field of "1" leaves the column blank. Any other value shows the
                    ' first-run-incomplete text.
                    If sTmp(2) = "1" Then
                        dgvInfoBackupSetting(5, iMon).Value = ""
                    Else
                        dgvInfoBackupSetting(5, iMon).Value = "初回未完了"
                    End If
                    dgvInfoBackupSetting(6, iMon).Value = _SettingsSeparate(iList).tSetting(iTmp).logPrefix
                    iMon += 1
                Next iTmp
            Next iList
            ' The height is fixed at the header plus seven row heights, whatever the number of
            ' rows. With more rows the grid scrolls, and with fewer it shows blank space.
            dgvInfoBackupSetting.Height = CInt(dgvInfoBackupSetting.ColumnHeadersHeight + dgvInfoBackupSetting.RowTemplate.Height * 7)
            ' Clearing CurrentCell leaves no row looking selected after the refresh.
            dgvInfoBackupSetting.CurrentCell = Nothing

            Return True
        Catch ex As Exception
            _AccessLog.WriteLog(enmLogKind.OPERATION, Now, enmMessageLevel.ERR, _
                System.Reflection.MethodInfo.GetCurrentMethod.DeclaringType.Name, _
                System.Reflection.MethodInfo.GetCurrentMethod.Name, 0, 0, 0, _
                "", ex.Message)
            Return False
        End Try
    End Function

    ''' <summary>
    ''' Supplies the tooltip text for the mode icon. Modes not listed, such as Restore, give an
    ''' empty string and so no tooltip.
    ''' </summary>
    Private Function ConvertModeToJapanese(ByVal eMode As enmBackupMode) As String
        Select Case eMode
            Case enmBackupMode.RealTime
                Return "リアルタイム"
            Case enmBackupMode.BackupInterval
                Return "インターバル"
            Case enmBackupMode.BackupSchedule
                Return "スケジュール"
            Case enmBackupMode.BackupShutdown
                Return "シャットダウン"
            Case Else
                Return ""
        End Select
    End Function

    ''' <summary>
    ''' Flips the checkbox in column 0 by hand on a content click. Header clicks (row index -1) and
    ''' clicks in other columns are ignored.
    ''' </summary>
    Private Sub dgvInfoBackupSetting_CellContentClick(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles dgvInfoBackupSetting.CellContentClick
        If e.RowIndex < 0 Then
            Exit Sub
        End If

        If e.ColumnIndex <> 0 Then
            Exit Sub
        End If

        dgvInfoBackupSetting(0, e.RowIndex).Value = Not CBool(dgvInfoBackupSetting(0, e.RowIndex).Value)
    End Sub

    ''' <summary>
    ''' Display name for a backup source. Index positions matching the enmIdxInfoForUser user
    ''' folders map to folder names. Otherwise the value is read as a two-letter application code,
    ''' and any other value, such as a folder path, is returned unchanged.
    ''' </summary>
    Private Function ConvertPathToName(ByVal index As Integer, ByVal value As String) As String
        Select Case index
            Case enmIdxInfoForUser.Desktop
                Return "デスクトップ"
            Case enmIdxInfoForUser.Documents
                Return "ドキュメント"
            Case enmIdxInfoForUser.Music
                Return "ミュージック"
            Case enmIdxInfoForUser.Pictures
                Return "ピクチャ"
            Case enmIdxInfoForUser.Videos
                Return "ビデオ"
            Case Else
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
        End Select
    End Function

    ''' <summary>
    ''' Gives the kind code that begins the status-file key in SetPanel1BackupStatusAndNumber. User
    ''' folders get fixed codes and application codes are returned as they are. Other paths become
    ''' NP when they start with \\ or are flagged as network drives, and LD otherwise. For example,
    ''' \\host\share gives NP, while D:\Data gives LD when isNetworkDrive is False.
    ''' </summary>
    Private Function ConvertPathToKind(ByVal index As Integer, ByVal value As String, ByVal isNetworkDrive As Boolean) As String
        Select Case index
            Case enmIdxInfoForUser.Desktop
                Return "DT"
            Case enmIdxInfoForUser.Documents
                Return "MD"
            Case enmIdxInfoForUser.Music
                Return "MM"
            Case enmIdxInfoForUser.Pictures
                Return "MP"
            Case enmIdxInfoForUser.Videos
                Return "MV"
            Case Else
                Select Case value
                    Case "OE", "OL", "TB", "WM", "WL", "BK", _
                          "IE", "FF", "GC", "EG", "SF"
                        Return value
                    Case Else
                        If value.StartsWith("\\") Then
                            Return "NP"
                        End If
                        If isNetworkDrive = True Then
                            Return "NP"
                        End If
                        Return "LD"
                End Select
        End Select
    End Function

    ''' <summary>
    ''' Rebuilds the drive panel with one DispDriveInfo control for each distinct destination root
    ''' that can be reached within _TimeOut. Roots are compared in lower case, so D:\A and d:\B
    ''' share a single control.
    ''' </summary>
    Private Function SetPanel1DiskSpace() As Boolean
        Try
            PanelDrives.SuspendLayout()
            ' The scroll position is reset before placement, because child Top values are relative
            ' to the visible area. Placing controls while the panel is scrolled would offset them.
            PanelDrives.AutoScrollPosition = New Point(0, 0)
            If _dispDriveInfo IsNot Nothing AndAlso _dispDriveInfo.Count > 0 Then
                ResetDispDriveControl()
            End If

            _dispDriveInfo = New List(Of DispDriveInfo.DispDriveInfo)
            Dim tmpListDrive As New List(Of String)
            Dim cnt As Integer = 0
            For i As Integer = 0 To _SettingMain.tSeparateFile.Count - 1
                Dim isListed As Boolean = False
                For Each t As String In tmpListDrive
                    If t = Path.GetPathRoot(_SettingMain.tSeparateFile(i).BackupToFolder).ToLower Then
                        isListed = True
                        Exit For
                    End If
                Next
                If isListed Then
                    Continue For
                End If

                ' UNC destinations are probed with the full folder path and local ones with their
                ' drive root. An unreachable destination is not added to tmpListDrive, so a later
                ' entry with the same root is probed again.
                If _SettingMain.tSeparateFile(i).BackupToFolder.StartsWith("\\") Then
                    If directoryExistsWithTimeout(_SettingMain.tSeparateFile(i).BackupToFolder, _TimeOut) = False Then
                        Continue For
                    End If
                Else
                    If directoryExistsWithTimeout(Path.GetPathRoot(_SettingMain.tSeparateFile(i).BackupToFolder), _TimeOut) = False Then
                        Continue For
                    End If
                End If

                _dispDriveInfo.Add(New DispDriveInfo.DispDriveInfo(_TimeOut))
                _dispDriveInfo(cnt).Visible = False
                Me.Controls.Add(_dispDriveInfo(cnt))
                _dispDriveInfo(cnt).Parent = PanelDrives
                _dispDriveInfo(cnt).Left = 2
                ' cnt counts only the controls added so far, so the stack has no gaps. For
                ' example, with a control height of 60 the tops are 0, 68 and 136.
                _dispDriveInfo(cnt).Top = (8 + _dispDriveInfo(cnt).Height) * cnt
                _dispDriveInfo(cnt).Tag = cnt.ToString
                ' SetDriveName is an indexed property here. The True argument and the assigned
                ' root are both passed to the control.
                _dispDriveInfo(cnt).SetDriveName(True) = Path.GetPathRoot(_SettingMain.tSeparateFile(i).BackupToFolder)
                _dispDriveInfo(cnt).Visible = True
                cnt += 1
                tmpListDrive.Add(Path.GetPathRoot(_SettingMain.tSeparateFile(i).BackupToFolder).ToLower)
            Next i

            PanelDrives.ResumeLayout()

            Return True
        Catch ex As Exception
            ' Layout is resumed on the error path as well, so the panel is not left suspended
            ' after a failure.
            PanelDrives.ResumeLayout()
            _AccessLog.WriteLog(enmLogKind.OPERATION, Now, enmMessageLevel.ERR, _
                System.Reflection.MethodInfo.GetCurrentMethod.DeclaringType.Name, _
                System.Reflection.MethodInfo.GetCurrentMethod.Name, 0, 0, 0, _
                "", ex.Message)
            Return False
        End Try
    End Function

    ''' <summary>
    ''' Detaches, hides and disposes every drive control, then empties the list for the next
    ''' rebuild. A failure is rethrown with this method's name, and SetPanel1DiskSpace's catch logs
    ''' it.
    ''' </summary>
    Private Sub ResetDispDriveControl()
        Try
            For i As Integer = 0 To _dispDriveInfo.Count - 1
                Me.Controls.Remove(_dispDriveInfo(i))
                _dispDriveInfo(i).Visible = False
                _dispDriveInfo(i).Dispose()
            Next
            _dispDriveInfo.Clear()
        Catch ex As Exception
            Throw New ApplicationException(ex.Message + vbCrLf + System.Reflection.MethodInfo.GetCurrentMethod.Name)
        End Try
    End Sub

#End Region

#Region "設定処理 関連"
    '20160408
    Private Sub KickRestoreLocal()
        ' Starts the restore executable from this application's folder without a window and does
        ' not wait for it. The four licence key parts are passed as space-separated arguments, or
        ' the fixed "1 2 3 4" when any part is empty. The outer Try swallows the rethrown
        ' exception, so a failed start appears only in the log and the caller sees no error.
        Try
            Try
                Dim pi As New ProcessStartInfo
                ' The upper bound 3 declares four elements, indexes 0 to 3, one for each licence
                ' key part.
                Dim sKeys(3) As String
                Call GetLicensekey(sKeys(0), sKeys(1), sKeys(2), sKeys(3))
                pi.FileName = Path.Combine(Path.GetDirectoryName(Application.ExecutablePath), "AirBackRestore.exe")
                pi.RedirectStandardInput = False
                pi.RedirectStandardOutput = False
                pi.UseShellExecute = False
                pi.CreateNoWindow = True
                If sKeys(0) = "" Or sKeys(1) = "" Or sKeys(2) = "" Or sKeys(3) = "" Then
                    pi.Arguments = "1 2 3 4"
                Else
                    pi.Arguments = sKeys(0) + " " + sKeys(1) + " " + sKeys(2) + " " + sKeys(3)
                End If

                Dim p As Process = Process.Start(pi)
            Catch ex As Exception
                _AccessLog.WriteLog(enmLogKind.OPERATION, Now, enmMessageLevel.ERR, _
           System.Reflection.MethodInfo.GetCurrentMethod.DeclaringType.Name, System.Reflection.MethodInfo.GetCurrentMethod.Name, 0, 0, 0, _
           "", ex.Message)
                Throw New ApplicationException(System.Reflection.MethodInfo.GetCurrentMethod.Name + ":" + ex.Message)
            End Try
        Catch ex As Exception
        End Try
    End Sub

    ''' <summary>
    ''' Typed commas are discarded in this box. Text pasted in is not filtered by this handler.
    ''' </summary>
    Private Sub RichTxtRejectExt_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles RichTxtRejectExt.KeyPress
        If e.KeyChar = ","c Then
            e.Handled = True
        End If
    End Sub
#End Region

#Region "通話後 画面 関連"
    ''' <summary>
    ''' Accepts a key only when the array has at least four non-empty parts, and copies the first
    ''' four into _LicenceKey. The settings XML is then written once for each separate file index.
    ''' The first failed write logs its message and stops the remaining writes, and unexpected
    ''' exceptions are shown in an error box.
    ''' </summary>
    Private Sub UserControlSupport_SetLKey(ByVal LKey() As String) Handles UserControlSupport.SetLKey
        Try
            If LKey Is Nothing Then
                Exit Sub
            End If

            If LKey.Length < 4 Then
                Exit Sub
            End If

            If LKey(0) = "" Or LKey(1) = "" Or LKey(2) = "" Or LKey(3) = "" Then
                Exit Sub
            End If

            _LicenceKey(0) = LKey(0)
            _LicenceKey(1) = LKey(1)
            _LicenceKey(2) = LKey(2)
            _LicenceKey(3) = LKey(3)

            Dim msg As String = ""
            For idx As Integer = 0 To _SettingMain.tSeparateFile.Count - 1
                ' The key is assigned to the writer before each write, so every file index is
                ' saved with the new key.
                _RdWrSettingXML.LicenceKey = _LicenceKey
                If _RdWrSettingXML.Write(_SetPath, _SettingMain, _SettingsSeparate, msg, True, idx) = False Then
                    _AccessLog.WriteLog(enmLogKind.OPERATION, Now, enmMessageLevel.ERR, _
                            System.Reflection.MethodBase.GetCurrentMethod.ReflectedType.Name, _
                            System.Reflection.MethodBase.GetCurrentMethod.Name, 0, 0, 0, _
                            "", msg)
                    Exit Sub
                End If
            Next
        Catch ex As Exception
            MessageBox.Show(CType(Me, IWin32Window), _
                System.Reflection.MethodBase.GetCurrentMethod.ReflectedType.Name + ":" + _
                System.Reflection.MethodBase.GetCurrentMethod.Name + vbCrLf + ex.Message, "AirBack エラー", _
                MessageBoxButtons.OK, MessageBoxIcon.Error)
            Exit Sub
        End Try
    End Sub

    ''' <summary>
    ''' Passes the reboot flag on to frmStartup.KickAgent. Any exception is shown in an error box
    ''' instead of reaching the support control.
    ''' </summary>
    Private Sub UserControlSupport_KickAgent(ByVal isNoRebootAgent As Boolean) Handles UserControlSupport.KickAgent
        Try
            frmStartup.KickAgent(isNoRebootAgent)
        Catch ex As Exception
            MessageBox.Show(CType(Me, IWin32Window), _
                System.Reflection.MethodBase.GetCurrentMethod.ReflectedType.Name + ":" + _
                System.Reflection.MethodBase.GetCurrentMethod.Name + vbCrLf + ex.Message, "AirBack エラー", _
                MessageBoxButtons.OK, MessageBoxIcon.Error)
            Exit Sub
        End Try
    End Sub
#End Region

#Region "バックアップ オプション 関連"
    ''' <summary>
    ''' One handler serves all three radio buttons. Each branch acts only when its sender has become
    ''' checked, because the button being unchecked raises the same event. Button 1 disables both
    ''' groups, button 2 enables group 82 only, and button 3 enables both.
    ''' </summary>
    Private Sub rdbSelect_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles rdbSelect1.CheckedChanged, rdbSelect2.CheckedChanged, rdbSelect3.CheckedChanged
        Select Case True
            Case sender Is rdbSelect1
                If rdbSelect1.Checked = True Then
                    'top.log_only
                    grpBoxSMTP82.Enabled = False
                    grpBoxSMTP83.Enabled = False
                End If
            Case sender Is rdbSelect2
                If rdbSelect2.Checked = True Then
                    'top.log_only＋対象者別
                    grpBoxSMTP82.Enabled = True
                    grpBoxSMTP83.Enabled = False
                End If
            Case sender Is rdbSelect3
                If rdbSelect3.Checked = True Then
                    'top.users_log
                    grpBoxSMTP82.Enabled = True
                    grpBoxSMTP83.Enabled = True
                End If
        End Select
    End Sub
#End Region

End Class
