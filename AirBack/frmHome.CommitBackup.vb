' Handles the home form's settings navigation and commits backup-source settings. The button
' handlers each switch ManagePanels to one panel, set the heading and on/off button images, load
' that panel's data and record the new _eScrMode. CheckBeforeScrSetting is called before a
' settings screen is left; the log buttons skip it. Committing runs from btnComm2_Click through
' CommitTabForBackup: it gathers each tab's clsSeparateSettings, validates them in
' CheckBackupSettings, asks for two confirmations, writes through CommitBackupSettings and
' notifies the agent. It then re-reads _SettingMain and _SettingsSeparate from _SetPath and
' rebuilds the source panel.
Imports CommonVB.CommonFunc
Imports System.Management
Imports System.IO
Imports System.Reflection
Imports ReadWriteXML.ReadWriteConfigXML
Partial Public Class frmHome
    Inherits System.Windows.Forms.Form

    '*****************************************************************************
    '* 処理名   : [CO]バックアップ元設定【b1】ボタンクリック時の処理
    '*          : [CO]バックアップ先設定【b2】ボタンクリック時の処理
    '* 機能     : 
    '*          : 
    '* 戻り値   : 
    '* 備考     : 
    '*****************************************************************************
    Private Sub btnSetBackup_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnSetBackup1.Click, btnSetBackup2.Click
        Try
            ' Layout stays suspended while tabs are rebuilt. ResumeLayout sits in Finally, so
            ' every Exit Sub and every exception still resumes it.
            ManagePanels.SuspendLayout()
            ' Select Case True compares the sender with each button in turn, and the first Case
            ' whose test is True runs.
            Select Case True
                Case sender Is btnSetBackup1
                    lblHead.Text = "バックアップ元"

                    ' While _isRefreshAfterDriveChanged is set, the leave-screen check is skipped.
                    ' Otherwise a False result from CheckBeforeScrSetting leaves the panel, images
                    ' and _eScrMode unchanged.
                    If _isRefreshAfterDriveChanged = False Then
                        If CheckBeforeScrSetting(_eScrMode, enmScrMode.BackupMode1, False) = False Then
                            Exit Sub
                        End If
                    End If
                    ' Source settings are built per destination entry, so with no entry in
                    ' tSeparateFile only a warning is shown and the current panel stays.
                    If _SettingMain.tSeparateFile Is Nothing OrElse _SettingMain.tSeparateFile.Count = 0 Then
                        MessageBox.Show(Me, "バックアップ先設定がない場合は、" & ControlChars.CrLf & _
                                        "バックアップ元設定はできません。", "AirBack 注意", _
                                        MessageBoxButtons.OK, MessageBoxIcon.Warning)
                    Else
                        ManagePanels.SelectedPanel = ManagedPanel02
                        btnSetBackup1.BackgroundImage = My.Resources.子_バックアップ元on
                        btnSetBackup2.BackgroundImage = My.Resources.子_バックアップ先off

                        ' The list is cleared before SetPanelBackupFrom refills it, so entries
                        ' from an earlier visit do not pile up.
                        _SetBackupFrom2.Clear()
                        If _SettingMain.tSeparateFile Is Nothing Then
                            btnComm21.Enabled = False
                            btnComm22.Enabled = False
                            Exit Sub
                        End If
                        ' Fills _SetBackupFrom2 from the destination list and _SettingsSeparate.
                        ' btnComm2_Click later needs its count to equal the number of
                        ' TabBackupFrom pages.
                        SetPanelBackupFrom(_SetBackupFrom2, _SettingMain.tSeparateFile, _SettingsSeparate)

                        ' The mode is recorded only after the panel is built, so the next
                        ' CheckBeforeScrSetting call sees BackupMode1 as the current screen.
                        _eScrMode = enmScrMode.BackupMode1

                        btnSetBackup1.Focus()
                    End If

                Case sender Is btnSetBackup2
                    lblHead.Text = "バックアップ先"

                    ' This is the same skip-or-check rule as the source branch, with BackupMode2
                    ' as the target.
                    If _isRefreshAfterDriveChanged = False Then
                        If CheckBeforeScrSetting(_eScrMode, enmScrMode.BackupMode2, False) = False Then
                            Exit Sub
                        End If
                    End If
                    ManagePanels.SelectedPanel = ManagedPanel03
                    btnSetBackup1.BackgroundImage = My.Resources.子_バックアップ元off
                    btnSetBackup2.BackgroundImage = My.Resources.子_バックアップ先on

                    ' The list, the tab pages and the tab manager's pages are all emptied before
                    ' rebuilding, so no destination tab is left over from the last visit.
                    _SetBackupTo.Clear()
                    TabBackupTo.TabPages.Clear()
                    _TabPageManagerTo.RemoveAllTabPage()
                    ' The button set is reset to the first page of the destination control.
                    SetButtonSet3(SetBackupTo.SetBackupTo.enmPage.Page1)

                    ' Unlike the source branch, tSeparateFile is not checked for entries before
                    ' this panel is built.
                    SetPanelBackupTo(_SetBackupTo, _SettingMain.tSeparateFile)
                    _eScrMode = enmScrMode.BackupMode2

                    ' The tab index is reset to 0 only when at least one destination exists. With
                    ' none, _IndexTabOfBackupTo keeps its previous value.
                    If _SetBackupTo.Count > 0 Then
                        _IndexTabOfBackupTo = 0
                    End If
                    btnSetBackup2.Focus()

            End Select
        Catch ex As Exception
            ''
            _AccessLog.WriteLog(AccessLog.AccessLog.enmLogKind.OPERATION, Now, AccessLog.AccessLog.enmMessageLevel.ERR, _
                                MethodBase.GetCurrentMethod().DeclaringType.Name, MethodBase.GetCurrentMethod().Name, _
                                0, 0, 0, "", ex.Message, "", "")
            ' The error is logged first and then shown with the class and method name. It is not
            ' rethrown, so the click simply ends.
            MessageBox.Show(Me, MethodBase.GetCurrentMethod().ReflectedType.Name & ":" & MethodBase.GetCurrentMethod().Name & ControlChars.CrLf & ex.Message, "AirBack エラー", _
                   MessageBoxButtons.OK, MessageBoxIcon.Error)
        Finally
            ManagePanels.ResumeLayout()
        End Try
    End Sub

    '*****************************************************************************
    '* 処理名   : [CO]共通設定【c1】ボタンクリック時の処理
    '*          : [CO]パフォーマンス【c2】ボタンクリック時の処理
    '*          : [CO]レポートメール【c3】ボタンクリック時の処理
    '* 機能     : 
    '*          : 
    '* 戻り値   : 
    '* 備考     : 
    '*****************************************************************************
    Private Sub btnSetCommon_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnSetCommon1.Click, btnSetCommon2.Click, btnSetCommon3.Click
        ' Each branch follows the same order: leave check, heading, panel, images, data load,
        ' mode, change flag. A refused check stops before anything visible changes.
        Try
            Select Case True
                Case sender Is btnSetCommon1

                    If CheckBeforeScrSetting(_eScrMode, enmScrMode.OptionMode1, False) = False Then
                        Exit Sub
                    End If
                    lblHead.Text = "共通設定"
                    ManagePanels.SelectedPanel = ManagedPanel05
                    btnSetCommon1.BackgroundImage = My.Resources.子_共通設定on
                    btnSetCommon2.BackgroundImage = My.Resources.子_パフォーマンス設定off
                    btnSetCommon3.BackgroundImage = My.Resources.子_レポートメールoff

                    SetCommon1Data()

                    _eScrMode = enmScrMode.OptionMode1
                    ' The change flag is cleared after SetCommon1Data, so any change raised while
                    ' the controls were being filled is discarded.
                    _isOptionChanged(eIsOption.Common1) = False
                Case sender Is btnSetCommon2
                    ' btnSetCommon2 maps to OptionMode3 and btnSetCommon3 to OptionMode4, and
                    ' these values must match what CheckBeforeScrSetting and later saves expect.
                    If CheckBeforeScrSetting(_eScrMode, enmScrMode.OptionMode3, False) = False Then
                        Exit Sub
                    End If
                    lblHead.Text = "パフォーマンス"
                    ManagePanels.SelectedPanel = ManagedPanel07
                    btnSetCommon1.BackgroundImage = My.Resources.子_共通設定off
                    btnSetCommon2.BackgroundImage = My.Resources.子_パフォーマンス設定on
                    btnSetCommon3.BackgroundImage = My.Resources.子_レポートメールoff

                    SetCommon2Data()

                    _eScrMode = enmScrMode.OptionMode3
                    _isOptionChanged(eIsOption.Common2) = False

                Case sender Is btnSetCommon3
                    If CheckBeforeScrSetting(_eScrMode, enmScrMode.OptionMode4, False) = False Then
                        Exit Sub
                    End If
                    lblHead.Text = "レポートメール"
                    ManagePanels.SelectedPanel = ManagedPanel08
                    btnSetCommon1.BackgroundImage = My.Resources.子_共通設定off
                    btnSetCommon2.BackgroundImage = My.Resources.子_パフォーマンス設定off
                    btnSetCommon3.BackgroundImage = My.Resources.子_レポートメールon

                    SetCommon3Data()

                    _eScrMode = enmScrMode.OptionMode4
                    _isOptionChanged(eIsOption.Common3) = False
            End Select

        Catch ex As Exception
            ''
            _AccessLog.WriteLog(AccessLog.AccessLog.enmLogKind.OPERATION, Now, AccessLog.AccessLog.enmMessageLevel.ERR, _
                                MethodBase.GetCurrentMethod().DeclaringType.Name, MethodBase.GetCurrentMethod().Name, _
                                0, 0, 0, "", ex.Message, "", "")
            MessageBox.Show(Me, MethodBase.GetCurrentMethod().ReflectedType.Name & ":" & MethodBase.GetCurrentMethod().Name & ControlChars.CrLf & ex.Message, "AirBack エラー", _
                   MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub

    '*****************************************************************************
    '* 処理名   : [CO]ログ種類【log1】ボタンクリック時の処理
    '*          : [CO]ログ種類【log2】ボタンクリック時の処理
    '*          : [CO]ログ種類【log3】ボタンクリック時の処理
    '* 機能     : 
    '*          : 
    '* 戻り値   : 
    '* 備考     : 
    '*****************************************************************************
    Private Sub btnLogKind_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnLogKind1.Click, btnLogKind2.Click, btnLogKind3.Click
        ' The log screens run no leave-screen check and do not change _eScrMode.
        Try
            ' The error state in frmStartup is reset whenever any log kind is chosen.
            frmStartup.ResetErrorOccur()
            ' All three images are set off first, so only the chosen button is then switched on.
            btnLogKind1.BackgroundImage = My.Resources.子_バックアップoff
            btnLogKind2.BackgroundImage = My.Resources.子_リストアoff
            btnLogKind3.BackgroundImage = My.Resources.子_オペレーションoff
            ' Paging starts with Prev enabled and Next disabled for every log kind.
            btnPanel7Prev.Enabled = True
            btnPanel7Next.Enabled = False

            Select Case True
                Case sender Is btnLogKind1
                    lblHead.Text = "バックアップログ"
                    ManagePanels.SelectedPanel = ManagedPanel09
                    btnLogKind1.BackgroundImage = My.Resources.子_バックアップon
                    ' Backup and restore logs share one loader and differ only in the enmLogMode
                    ' passed.
                    PrepareLogBackupOrRestore(enmLogMode.Backup)
                Case sender Is btnLogKind2
                    lblHead.Text = "リストアログ"
                    ManagePanels.SelectedPanel = ManagedPanel10
                    btnLogKind2.BackgroundImage = My.Resources.子_リストアon
                    PrepareLogBackupOrRestore(enmLogMode.Restore)
                Case sender Is btnLogKind3
                    lblHead.Text = "オペレーションログ"
                    ManagePanels.SelectedPanel = ManagedPanel11
                    btnLogKind3.BackgroundImage = My.Resources.子_オペレーションon
                    PrepareLogOperation()
            End Select
        Catch ex As Exception
            ''
            _AccessLog.WriteLog(AccessLog.AccessLog.enmLogKind.OPERATION, Now, AccessLog.AccessLog.enmMessageLevel.ERR, _
                                MethodBase.GetCurrentMethod().DeclaringType.Name, MethodBase.GetCurrentMethod().Name, _
                                0, 0, 0, "", ex.Message, "", "")
            MessageBox.Show(Me, MethodBase.GetCurrentMethod().ReflectedType.Name & ":" & MethodBase.GetCurrentMethod().Name & ControlChars.CrLf & ex.Message, "AirBack エラー", _
                   MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub

    '*****************************************************************************
    '* 処理名   : 「（バージョン）」領域ダブルクリック時の処理
    '* 機能     : 
    '*          : 
    '* 戻り値   : 
    '* 備考     : 
    '*****************************************************************************
    Private Sub lblVersion_DoubleClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles lblVersion.DoubleClick
        Dim strVersionUI As String = ""
        Dim strVersionAg As String = ""
        Dim strVersionBt As String = ""
        ' The three empty strings receive the UI, agent and BT versions from GetMeVersionWithAgent
        ' before the dialog shows them.
        Call GetMeVersionWithAgent(strVersionUI, strVersionAg, strVersionBt, True)
        MessageBox.Show(Me, "Version UI:" & strVersionUI & ControlChars.CrLf & "Version AG:" & strVersionAg & ControlChars.CrLf & "Version BT:" & strVersionBt, "バージョン情報", _
                        MessageBoxButtons.OK, MessageBoxIcon.Information)
    End Sub

    '*****************************************************************************
    '* 処理名   : 「バックアップ開始」ボタンクリック時の処理
    '* 機能     : 
    '*          : 
    '* 戻り値   : 
    '* 備考     : 
    '*****************************************************************************
    Private Sub btnBackupNow_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnBackupNow.Click
        ' Any answer except Yes cancels, including closing the box.
        If MessageBox.Show(Me, "今すぐバックアップしますか？", "AirBack 確認", MessageBoxButtons.YesNo, _
                           MessageBoxIcon.Question) <> Windows.Forms.DialogResult.Yes Then

            Exit Sub
        End If

        Dim cntChecked As Integer = 0
        Dim backupPrefixes() As String = Nothing

        ' Column 0 is the check box and column 6 the log prefix sent to the agent. Checked rows are
        ' collected in grid order, e.g. rows 1 and 3 checked give a two-element array.
        For c As Integer = 0 To dgvInfoBackupSetting.RowCount - 1
            If CBool(dgvInfoBackupSetting.Item(0, c).Value) Then
                ' The array grows by one slot per checked row. The first checked row makes it size
                ' 1 at index 0.
                ReDim Preserve backupPrefixes(cntChecked)
                backupPrefixes(cntChecked) = dgvInfoBackupSetting.Item(6, c).Value.ToString
                cntChecked += 1
            End If
        Next
        ' With no row checked, the fixed code "00000" is sent through SendBackupNow instead of a
        ' prefix list.
        If cntChecked = 0 Then
            ' The return value of SendBackupNow is not used, and the grid checks stay as they
            ' were.
            frmStartup.SendBackupNow("00000")
        Else
            ' Check boxes are cleared only when SendBackupNow2 returns True. On failure the user's
            ' selection stays for another try.
            If frmStartup.SendBackupNow2(backupPrefixes) = True Then

                For c As Integer = 0 To dgvInfoBackupSetting.RowCount - 1
                    If CBool(dgvInfoBackupSetting.Item(0, c).Value) Then
                        dgvInfoBackupSetting.Item(0, c).Value = False
                    End If
                Next
                ' Clearing the current cell leaves no row highlighted after the checks are reset.
                dgvInfoBackupSetting.CurrentCell = Nothing
            End If
        End If
    End Sub

    ''' <summary>
    ''' btnComm21 reverts the selected source tab and btnComm22 commits all source tabs.
    ''' </summary>
    Private Sub btnComm2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnComm22.Click, btnComm21.Click
        If _SetBackupFrom2 Is Nothing Then
            Exit Sub
        End If
        ' TabBackupFrom.SelectedIndex is used as an index into _SetBackupFrom2, so a count
        ' mismatch would point at the wrong entry; the click is ignored instead.
        If _SetBackupFrom2.Count <> TabBackupFrom.TabPages.Count Then
            Exit Sub
        End If
        Select Case True
            Case sender Is btnComm21
                ' Only the selected tab's entry is reverted, and the other tabs keep their edits.
                _SetBackupFrom2.Item(TabBackupFrom.SelectedIndex).ReturnToOriginal()

            Case sender Is btnComm22
                ' The Boolean result is not used here, because CommitTabForBackup shows its own
                ' messages.
                CommitTabForBackup(False)

        End Select
    End Sub


    ''' <summary>
    ''' Returns True only when validation, both dialogs, the write and the re-read all succeed. A
    ''' failed agent notification is logged but does not make it return False.
    ''' </summary>
    Private Function CommitTabForBackup(Optional ByVal isNoMsg As Boolean = False) As Boolean
        'paste for BackupFrom
        Try
            ' Settings are gathered in tab order, and within a tab in control order. Three tabs
            ' with one SetBackupFrom2 each give a three-element array.
            Dim arSetSep2() As clsSeparateSettings = Nothing
            For Each tab As GrapeCity.Win.Containers.GcTabPage In TabBackupFrom.TabPages
                For Each ctl As Control In tab.Controls
                    ' Controls are matched by their full type name, namespace and class, and not
                    ' by a type test.
                    If ctl.GetType.ToString = "SetBackupFrom2.SetBackupFrom2" Then
                        If arSetSep2 Is Nothing Then
                            ReDim arSetSep2(0)
                        Else
                            ReDim Preserve arSetSep2(arSetSep2.Length)
                        End If
                        arSetSep2(arSetSep2.Length - 1) = CType(ctl, SetBackupFrom2.SetBackupFrom2).GetSeparateSettings
                    End If
                Next
            Next
            ' Validation runs before either dialog, so an invalid passphrase or schedule stops the
            ' commit before anything is written.
            If CheckBackupSettings(_SettingMain, arSetSep2) = False Then
                Return False
            End If
            If arSetSep2.Length > 0 Then
                ' The read/write check dialog gets the form, the main settings and the gathered
                ' array. Cancel aborts with nothing written.
                Dim frmCRW As New dlgCheckReadWrite(Me, _SettingMain, arSetSep2)
                Dim dlgRet As DialogResult = frmCRW.ShowDialog(Me)
                ' A form shown with ShowDialog is hidden, not disposed, when it closes, so it is
                ' disposed here after its result is read.
                frmCRW.Dispose()
                If dlgRet = Windows.Forms.DialogResult.Cancel Then
                    Return False
                End If
            End If

            Dim dlgCheckList As dlgCheckList
            ' The check-list dialog is the second confirmation, and Cancel here also aborts before
            ' writing.
            dlgCheckList = New dlgCheckList(_SettingMain, arSetSep2)
            Dim dlgCheckRet As DialogResult = dlgCheckList.ShowDialog()
            dlgCheckList.Dispose()
            If dlgCheckRet = Windows.Forms.DialogResult.Cancel Then
                Return False
            End If

            '' BackupTo書込み
            '** 一度で書き込めない場合、複数回書込みが要求されるので、カーソル(カーソル処理不可)、フリーズ(WaitのAPI使用不可)できない
            Me.Cursor = Cursors.WaitCursor
            ' DoEvents lets the wait cursor paint before the long write begins.
            System.Windows.Forms.Application.DoEvents()
            Me.Cursor = Cursors.WaitCursor
            System.Windows.Forms.Application.DoEvents()

            ' CommitBackupSettings logs or shows its own failures, so only the cursor is restored
            ' here.
            If CommitBackupSettings(_SettingMain, arSetSep2) = False Then
                Me.Cursor = Cursors.Default
                Return False
            End If
            Dim bRet As Boolean
            ' The agent is notified only after the settings are written. A failure is only logged,
            ' and the commit still goes on.
            bRet = frmStartup.SendWRF(False, False)

            If bRet = False Then
                ''通信エラーが発生した旨の記録
                _AccessLog.WriteLog(AccessLog.AccessLog.enmLogKind.OPERATION, Now, AccessLog.AccessLog.enmMessageLevel.ERR, _
                                    MethodBase.GetCurrentMethod().DeclaringType.Name, MethodBase.GetCurrentMethod().Name, _
                                    0, 0, 0, "", "Agentとの通信に失敗", "", "")
            End If

            ' The same type-name test as the gathering loop finds every SetBackupFrom2 control,
            ' and SetSavePara is called on each once the write has succeeded.
            For Each tab As GrapeCity.Win.Containers.GcTabPage In TabBackupFrom.TabPages
                For Each ctl As Control In tab.Controls
                    If ctl.GetType.ToString = "SetBackupFrom2.SetBackupFrom2" Then
                        CType(ctl, SetBackupFrom2.SetBackupFrom2).SetSavePara()
                    End If
                Next
            Next
            Dim strErr As String = ""
            ' Re-reading from _SetPath refreshes _SettingMain and _SettingsSeparate from what was
            ' just written before the panel is rebuilt.
            If _RdWrSettingXML.Read(_SetPath, _SettingMain, _SettingsSeparate, strErr, True) = False Then
                ''指定した設定を読み込み、「設定CLS」にセットする。
                Me.Cursor = Cursors.Default
                MessageBox.Show(Me, "設定ファイルの読込みに失敗しました。" & ControlChars.CrLf & strErr, "AirBack エラー", _
                                MessageBoxButtons.OK, MessageBoxIcon.Error)
                Return False
            End If
            ' Calling the source-button handler rebuilds the tabs from the re-read settings. It
            ' runs CheckBeforeScrSetting again unless _isRefreshAfterDriveChanged is set.
            btnSetBackup_Click(btnSetBackup1, New System.EventArgs())
            Me.Cursor = Cursors.Default
            Return True
        Catch ex As Exception
            ''
            Me.Cursor = Cursors.Default
            _AccessLog.WriteLog(AccessLog.AccessLog.enmLogKind.OPERATION, Now, AccessLog.AccessLog.enmMessageLevel.ERR, _
                                MethodBase.GetCurrentMethod().DeclaringType.Name, MethodBase.GetCurrentMethod().Name, _
                                0, 0, 0, "", ex.Message, "", "")
            MessageBox.Show(Me, MethodBase.GetCurrentMethod().ReflectedType.Name & ":" & MethodBase.GetCurrentMethod().Name & ControlChars.CrLf & ex.Message, "AirBack エラー", _
                   MessageBoxButtons.OK, MessageBoxIcon.Error)
            Return False
        End Try
    End Function

    '*****************************************************************************
    '* 処理名   : バックアップ設定UIのデータをCXを介してレジストリとINIファイルに書き込みます
    '* 機能     : 
    '*          : 
    '* 戻り値   : 
    '* 備考     : 
    '*****************************************************************************
    Private Function CommitBackupSettings(ByRef SettingMainAf As ReadWriteXML.ReadWriteConfigXML.clsSettingMain, _
                                          ByRef SettingsSeparate As ReadWriteXML.ReadWriteConfigXML.clsSeparateSettings()) As Boolean
        Try
            Dim strErr As String = ""
            Dim arCMsg As New List(Of String)
            Dim bTempRet As Boolean = False
            Dim strLogBackupFolder As String = Path.Combine(System.Environment.GetFolderPath(Environment.SpecialFolder.CommonApplicationData), "RI\" & Path.GetFileNameWithoutExtension(Application.ExecutablePath) & "\" & Path.GetFileNameWithoutExtension(Application.ExecutablePath) & ".ini")

            ' The counters are raised before any write, so every copy written carries the new
            ' values. For example, TotalUpdate 4 becomes 5 and each SeparateUpdate rises by one.
            ' They stay raised in memory even if a write later fails.
            SettingMainAf.TotalUpdate += 1
            For s As Integer = 0 To SettingsSeparate.Length - 1
                SettingsSeparate(s).SeparateUpdate += 1
            Next
            ''バックアップ先の（IRFファイルの収納のための）フォルダー２個のKEYを書いておかないとエラーになる
            ''バックアップ先2to4の分をループ
            For i = 0 To SettingMainAf.tSeparateFile.Count - 1 '(レジストリにある既存のバックアップ先)
                ' A destination is written only if its folder answers within _TimeOut. Unreachable
                ' destinations are skipped without a message.
                If directoryExistsWithTimeout(SettingMainAf.tSeparateFile(i).BackupToFolder, _TimeOut) = True Then
                    ' Passing True and index i writes the settings for destination i. A failure is
                    ' logged and returns False at once with no message box, so earlier
                    ' destinations stay written and the common write is not attempted.
                    If _RdWrSettingXML.Write(_SetPath, SettingMainAf, SettingsSeparate, strErr, True, i) = False Then
                        _AccessLog.WriteLog(AccessLog.AccessLog.enmLogKind.OPERATION, Now, AccessLog.AccessLog.enmMessageLevel.ERR, _
                                            MethodBase.GetCurrentMethod().DeclaringType.Name, MethodBase.GetCurrentMethod().Name, _
                                            0, 0, 0, "", strErr, "", "")
                        Return False
                    End If
                    ''バックアップを取り終わった後ログフォルダの隠しファイルに書かれたフォルダをコピーできないため、隠しファイルにReadを加える　Start
                    Call CopyAirBackRestore(Path.Combine(SettingMainAf.tSeparateFile(i).BackupToFolder, "RI"))
                End If
            Next i

            ''共通設定をレジストリに書き込む
            If _RdWrSettingXML.Write(_SetPath, SettingMainAf, SettingsSeparate, strErr, False, -1) = False Then
                MessageBox.Show(Me, "設定ファイルの書込みに失敗しました。" & ControlChars.CrLf & strErr, "AirBack エラー", _
                                MessageBoxButtons.OK, MessageBoxIcon.Error)
                _AccessLog.WriteLog(AccessLog.AccessLog.enmLogKind.OPERATION, Now, AccessLog.AccessLog.enmMessageLevel.ERR, _
                                    MethodBase.GetCurrentMethod().DeclaringType.Name, MethodBase.GetCurrentMethod().Name, _
                                    0, 0, 0, "", strErr, "", "")
                Return False
            End If
            ''バックアップ設定が変更されたので、ログ記録を行う
            _AccessLog.WriteLog(AccessLog.AccessLog.enmLogKind.OPERATION, Now, AccessLog.AccessLog.enmMessageLevel.INFORMATION, _
                                MethodBase.GetCurrentMethod().DeclaringType.Name, MethodBase.GetCurrentMethod().Name, _
                                0, 0, 0, "", "バックアップ設定が更新されました。", "", "")
            Return True
        Catch ex As Exception
            ''
            MessageBox.Show(Me, MethodBase.GetCurrentMethod().ReflectedType.Name & ":" & MethodBase.GetCurrentMethod().Name & ControlChars.CrLf & ex.Message, "AirBack エラー", _
                   MessageBoxButtons.OK, MessageBoxIcon.Error)
            ' Unlike the other handlers, this catch shows the error but does not log it.
            Return False
        End Try
    End Function

    '*****************************************************************************
    '* 処理名   : バックアップ設定のデータをＵＩからＣＸに転送後、検査します
    '* 機能     : 
    '*          : 
    '* 戻り値   : 
    '* 備考     : 
    '*****************************************************************************
    Private Function CheckBackupSettings(ByRef SettingMain As ReadWriteXML.ReadWriteConfigXML.clsSettingMain, _
                                         ByRef SettingsSeparate As ReadWriteXML.ReadWriteConfigXML.clsSeparateSettings()) As Boolean
        ' Three checks run in order: the passphrase of each destination, the schedule of each
        ' source setting, and then folder reachability.
        Try
            Dim dlgNotInstallMedia As dlgNotInstallMedia
            Dim unreachableFolders As New List(Of String)
            For index As Integer = 0 To SettingMain.tSeparateFile.Count - 1
                If CheckPassphrase(SettingMain.tSeparateFile(index)) = False Then
                    ' A failed passphrase selects the source tab at the same index, so destination
                    ' i is taken to be shown on tab i.
                    TabBackupFrom.SelectedIndex = index
                    Return False
                End If
            Next

            For i As Integer = 0 To SettingsSeparate.Length - 1
                ' The first schedule that fails stops validation and brings its tab to the front.
                If CheckSchedule(SettingsSeparate(i)) = False Then
                    TabBackupFrom.SelectedIndex = i
                    Return False
                End If
            Next

            For index As Integer = 0 To SettingMain.tSeparateFile.Count - 1
                ' UNC paths are split on the backslash. For example, "\\srv\bk" gives "", "",
                ' "srv" and "bk", four parts, so the length test passes and reachability is
                ' checked.
                If SettingMain.tSeparateFile(index).BackupToFolder.StartsWith("\\") Then
                    Dim arHost() As String
                    arHost = Split(SettingMain.tSeparateFile(index).BackupToFolder, "\")
                    If arHost IsNot Nothing AndAlso arHost.Length > 2 Then
                        ' The folder is tested with a trailing separator added by AddFolderSlash,
                        ' within _TimeOut.
                        If directoryExistsWithTimeout(AddFolderSlash(SettingMain.tSeparateFile(index).BackupToFolder), _TimeOut) = False Then
                            ' The path is collected as entered, without the added separator, for
                            ' display in the dialog.
                            unreachableFolders.Add(SettingMain.tSeparateFile(index).BackupToFolder)
                        End If
                    End If
                Else
                    If directoryExistsWithTimeout(AddFolderSlash(SettingMain.tSeparateFile(index).BackupToFolder), _TimeOut) = False Then
                        unreachableFolders.Add(SettingMain.tSeparateFile(index).BackupToFolder)
                    End If
                End If
            Next
            ' When every folder is reachable, the check passes without showing the dialog.
            If unreachableFolders.Count = 0 Then
                Return True
            End If
            dlgNotInstallMedia = New dlgNotInstallMedia()
            dlgNotInstallMedia.SetNotInstall = unreachableFolders
            ' The dialog lists the unreachable folders. OK accepts them and continues, and any
            ' other result aborts the commit.
            Dim dlgNimRet As DialogResult = dlgNotInstallMedia.ShowDialog(Me)
            dlgNotInstallMedia.Dispose()
            If dlgNimRet = System.Windows.Forms.DialogResult.OK Then
                Return True
            End If
            Return False


        Catch ex As Exception
            ' The method name is added to the message and the exception is rethrown, so the
            ' caller's catch logs it and shows it.
            Throw New ApplicationException(ex.Message & ControlChars.CrLf & MethodBase.GetCurrentMethod().Name)
        End Try
    End Function

End Class
