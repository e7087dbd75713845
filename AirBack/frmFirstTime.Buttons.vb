' Drives the first-time setup wizard's buttons and watches drives. A timer tick copies the form's
' Tag into the folder box and, on the drive selection page, compares drive snapshots so the panel
' is rebuilt when drives come or go. The Prev/Next handler moves _ePage one page at a time through
' GetNextPage and GetPrevPage. The Finish handler either jumps ahead to the summary page, setting
' _isPushedSkip so a single Prev can come back, or, from the last page, checks and saves the
' settings. Saving checks the destination and compares it with any earlier backup via
' CheckDeleteOldBackupFolder. It then writes the INI and XML configuration, copies the restore
' tool and hands control back to frmStartup.
Imports System.IO
Imports ReadWriteXML.ReadWriteConfigXML
Imports AccessLog.AccessLog
Imports AirBack.modCommon
Imports SetBackupFrom2.SetBackupFrom2

Partial Public Class frmFirstTime
    Inherits Form

    ''' <summary>
    ''' The timer is switched off while the body runs and back on in the outer Finally, so a tick
    ''' that shows a message box cannot be re-entered by the next tick, and an early Exit Sub still
    ''' restarts it. tag is Static, so it keeps the last seen Me.Tag value between ticks.
    ''' </summary>
    Private Sub tmrWatch_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tmrWatch.Tick
        Try
            Static tag As String
            Dim tmp As Integer

            Dim addedDrives As List(Of String)
            Dim removedDrives As List(Of String)

            Dim Accessor As CommonVB.SingletonDrives

            Try
                Me.tmrWatch.Enabled = False

                ' An empty cache is seeded from Me.Tag. After that, any change in Me.Tag is copied
                ' into txtFolder, and this happens on every page, not only the drive page.
                If tag = "" Then
                    tag = Me.Tag.ToString
                End If
                If tag <> Me.Tag.ToString Then
                    Me.txtFolder.Text = Me.Tag.ToString
                    tag = Me.Tag.ToString
                End If

                ' Only the Tag sync above runs on other pages; drive polling happens only while
                ' the drive selection page is shown.
                If Not _ePage = enmPage.ManagePanel4 Then Exit Sub

                addedDrives = New List(Of String)
                removedDrives = New List(Of String)

                ' On the first poll both arrays get 24 slots, index 0 for C up to 23 for Z, and
                ' both are filled from one enumeration. The first comparison therefore only
                ' reports drives that changed between two enumerations taken moments apart.
                If (_lstDrivesSave Is Nothing) And (_lstDrivesNow Is Nothing) Then
                    ReDim _lstDrivesSave(23)
                    ReDim _lstDrivesNow(23)
                    For ii As Integer = 0 To _lstDrivesSave.Length - 1
                        _lstDrivesSave(ii).name = Chr(Asc("C") + ii)
                        _lstDrivesNow(ii).name = Chr(Asc("C") + ii)
                    Next
                    Dim DI() As DriveInfo = DriveInfo.GetDrives()
                    For ii As Integer = 0 To DI.Length - 1
                        ' Only the first character of the root name is used as the drive letter.
                        Dim strDriveLetter As String = DI(ii).Name.Substring(0, 1).ToUpper
                        ' A, B (and "/" under Mono) would give an index outside C to Z.
                        If strDriveLetter < "C" Or strDriveLetter > "Z" Then
                            Continue For
                        End If
                        ' Only removable and fixed drives are tracked; every other drive type is
                        ' left unrecognized.
                        If Not ((DI(ii).DriveType = DriveType.Removable) Or (DI(ii).DriveType = DriveType.Fixed)) Then
                            Continue For
                        End If
                        ' Letter to slot: "E" gives 69 - 67 = 2, and "Z" gives 23, the last slot.
                        tmp = Asc(strDriveLetter) - Asc("C")
                        _lstDrivesSave(tmp).isRecognized = True

                        _lstDrivesSave(tmp).isReady = DI(ii).IsReady
                        _lstDrivesNow(tmp).isRecognized = True

                        _lstDrivesNow(tmp).isReady = DI(ii).IsReady

                    Next
                End If

                ' Every slot is cleared first, so a drive missing from this enumeration ends up
                ' not recognized and not ready, which then differs from the snapshot.
                For ii As Integer = 0 To _lstDrivesNow.Length - 1
                    _lstDrivesNow(ii).isRecognized = False
                    _lstDrivesNow(ii).isReady = False

                Next

                Dim DiNow() As DriveInfo = DriveInfo.GetDrives()
                For ii As Integer = 0 To DiNow.Length - 1
                    Dim strDriveLetter As String = DiNow(ii).Name.Substring(0, 1).ToUpper
                    If strDriveLetter < "C" Or strDriveLetter > "Z" Then
                        Continue For
                    End If
                    If ((DiNow(ii).DriveType = DriveType.Removable) Or (DiNow(ii).DriveType = DriveType.Fixed)) Then
                        tmp = Asc(strDriveLetter) - Asc("C")
                        _lstDrivesNow(tmp).isRecognized = True
                        _lstDrivesNow(tmp).isReady = DiNow(ii).IsReady

                    End If
                Next

                addedDrives.Clear()
                removedDrives.Clear()
                ' CheckDeffLst gets the old snapshot, the fresh state and the two emptied lists;
                ' only the list counts are used afterwards.
                CheckDeffLst(_lstDrivesSave, _lstDrivesNow, addedDrives, removedDrives)

                ' Clone gives a separate array, so the next tick's reset of _lstDrivesNow does not
                ' wipe the snapshot it is compared with.
                _lstDrivesSave = _lstDrivesNow.Clone
                If (addedDrives.Count = 0) And (removedDrives.Count = 0) Then
                    Exit Sub
                End If
                ' The shared drive singleton is refreshed and the page rebuilt only when something
                ' changed, so an unchanged tick costs just the enumeration.
                Accessor = CommonVB.SingletonDrives.GetInstance
                Accessor.doRefresh()
                Me.InitManagedPanel4(Accessor)

            Catch ex As Exception
                ' Errors are logged and shown but not rethrown, and the outer Finally still
                ' re-enables the timer, so polling goes on after a failure.
                _AccessLog.WriteLog(enmLogKind.OPERATION, DateAndTime.Now, enmMessageLevel.ERR, Reflection.MethodBase.GetCurrentMethod().DeclaringType.Name, Reflection.MethodBase.GetCurrentMethod().Name, 0, 0, 0, "", ex.Message, "", "")
                MessageBox.Show(Me, Reflection.MethodBase.GetCurrentMethod().ReflectedType.Name & ":" & Reflection.MethodBase.GetCurrentMethod().Name & vbCrLf & ex.Message, "AirBack エラー", MessageBoxButtons.OK, MessageBoxIcon.Error)
            End Try
        Finally
            Me.tmrWatch.Enabled = True
        End Try
    End Sub

    ''' <summary>
    ''' The wizard closes after saving user settings, without writing any backup configuration; the
    ''' abort is logged at information level.
    ''' </summary>
    Private Sub btnEnd_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnEnd.Click
        _AccessLog.WriteLog(enmLogKind.OPERATION, DateAndTime.Now, enmMessageLevel.INFORMATION, Reflection.MethodBase.GetCurrentMethod().DeclaringType.Name, Reflection.MethodBase.GetCurrentMethod().Name, 0, 0, 0, "", "初回設定ウィザード中断", "", "")

        My.Settings.Save()

        '終了処理。
        Me.Close()
    End Sub

    ''' <summary>
    ''' Both buttons share this handler. Select Case on the constant True runs the first Case whose
    ''' expression is True, so it branches on which button raised the event.
    ''' </summary>
    Private Sub btnPrevNext_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnPrev.Click, btnNext.Click
        Try
            Const isNext As Boolean = True

            Try
                Dim eNextPage As enmPage

                Select Case isNext
                    Case (sender Is Me.btnNext)
                        ' CheckPageContent validates the page being left; on failure the page and
                        ' the buttons stay as they are.
                        If Not Me.CheckPageContent(_ePage) Then Exit Sub

                        ' The buttons are reset to a default state first, then adjusted for the
                        ' page being entered.
                        Me.btnPrev.Enabled = True
                        Me.btnNext.Enabled = True
                        Me.btnFinish.Visible = False
                        Me.btnFinish.Enabled = False

                        ' eNextPage is only the page about to be entered, and _ePage advances
                        ' after the checks. An Exit Sub in the ManagePanel7 check therefore keeps
                        ' the wizard on the current page.
                        eNextPage = Me.GetNextPage(_ePage)
                        Select Case eNextPage
                            Case enmPage.ManagePanel3, enmPage.ManagePanel4
                                Me.btnFinish.Text = "完了"
                                Me.btnFinish.Visible = True
                                Me.btnFinish.Enabled = True
                                ' A plain forward step clears _isPushedSkip, so a later Prev moves
                                ' back a single page again.
                                _isPushedSkip = False
                            Case enmPage.ManagePanel5
                            Case enmPage.ManagePanel7
                                '送信設定パネル
                                If (Me.rdbReport3.Checked) OrElse (Me.btnSendTest.BackColor <> Me.defColor) Then
                                    '自動設定不要OR済み
                                Else
                                    ' The report settings count as done when no report is chosen
                                    ' (rdbReport3) or when btnSendTest's colour no longer equals
                                    ' defColor, which the message treats as a completed test send.
                                    MessageBox.Show(Me, "メール送信設定がされていますが、テスト送信がされていません。" & vbCrLf & _
                                          "テスト送信を完了してください、" & vbCrLf & _
                                          "もしくはレポート送信無にしてください。", "AirBack 注意", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                                    Exit Sub
                                End If
                                ' Leaving the mail page onto the summary, the last step. Next is
                                ' disabled and Finish becomes "保存" (save).
                                Me.btnNext.Enabled = False
                                Me.btnFinish.Text = "保存"
                                Me.btnFinish.Visible = True
                                Me.btnFinish.Enabled = True
                                Me.SetLastInfo()
                        End Select
                        _ePage = Me.GetNextPage(_ePage)
                    Case (sender Is Me.btnPrev)
                        ' After Finish jumped ahead to the summary, Prev steps back three pages,
                        ' to the destination page.
                        If _isPushedSkip Then
                            ' The three steps mirror the ManagePanel4 branch of btnFinish_Click.
                            ' There, four GetNextPage calls from the page before ManagePanel4
                            ' leave the wizard three pages past it, so three GetPrevPage calls
                            ' return to ManagePanel4.
                            eNextPage = Me.GetPrevPage(_ePage)
                            eNextPage = Me.GetPrevPage(eNextPage)
                            eNextPage = Me.GetPrevPage(eNextPage)
                        Else
                            eNextPage = Me.GetPrevPage(_ePage)
                        End If

                        ' Finish is hidden by default and shown again only for ManagePanel3 and
                        ' ManagePanel4, where it offers the jump ahead.
                        Me.btnFinish.Visible = False
                        Me.btnFinish.Enabled = False

                        Select Case eNextPage
                            ' ManagePanel1 is the first page, so Prev is disabled there.
                            Case enmPage.ManagePanel1
                                Me.btnPrev.Enabled = False
                            Case enmPage.ManagePanel3
                                Me.btnPrev.Enabled = True
                                Me.btnNext.Enabled = True
                                Me.btnFinish.Text = "完了"
                                Me.btnFinish.Visible = True
                                Me.btnFinish.Enabled = True
                            Case enmPage.ManagePanel4
                                Me.btnPrev.Enabled = True
                                Me.btnNext.Enabled = True
                                Me.btnFinish.Text = "完了"
                                Me.btnFinish.Visible = True
                                Me.btnFinish.Enabled = True
                            Case enmPage.ManagePanel5
                                Me.btnPrev.Enabled = True
                                Me.btnNext.Enabled = True
                            Case Else
                                Me.btnPrev.Enabled = True
                                Me.btnNext.Enabled = True

                        End Select

                        ' _ePage is walked back by the same number of steps used for eNextPage, so
                        ' the buttons just set match the page shown. The skip flag is cleared so
                        ' the next Prev is a single step.
                        If _isPushedSkip Then
                            _ePage = Me.GetPrevPage(_ePage)
                            _ePage = Me.GetPrevPage(_ePage)
                            _ePage = Me.GetPrevPage(_ePage)
                            _isPushedSkip = False
                        Else
                            _ePage = Me.GetPrevPage(_ePage)
                        End If
                End Select
                ' Both branches end here, showing the panel for the updated _ePage.
                Me.ChangePanel(_ePage)

            Catch ex As Exception
                _AccessLog.WriteLog(enmLogKind.OPERATION, DateAndTime.Now, enmMessageLevel.ERR, Reflection.MethodBase.GetCurrentMethod().DeclaringType.Name, Reflection.MethodBase.GetCurrentMethod().Name, 0, 0, 0, "", ex.Message, "", "")
                MessageBox.Show(Me, Reflection.MethodBase.GetCurrentMethod().ReflectedType.Name & ":" & Reflection.MethodBase.GetCurrentMethod().Name & vbCrLf & ex.Message, "AirBack エラー", MessageBoxButtons.OK, MessageBoxIcon.Error)

            End Try
        Finally
            ' Restores the default cursor even after an early Exit Sub or an error.
            Me.Cursor = Cursors.Default
        End Try
    End Sub

    ''' <summary>
    ''' Every Exit Sub leaves the settings unsaved. Nothing is written until all checks and both
    ''' confirmation boxes pass.
    ''' </summary>
    Private Sub btnFinish_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnFinish.Click
        Dim ePageNext As enmPage

        Try
            ' On the drive selection page the destination must be non-empty and must exist before
            ' jumping ahead. Focus goes to the browse button so the user can pick another folder.
            If Me._ePage = enmPage.ManagePanel4 Then
                'ＤＶＤドライブ選択パネルなら保存先チェック
                If Me.txtFolder.Text.Trim = "" Then
                    Me.btnRefer.Focus()
                    MessageBox.Show(Me, "バックアップ先の指定がありません。", "AirBack 注意", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                    Exit Sub
                End If
                If Not Directory.Exists(CommonVB.CommonFunc.AddFolderSlash(Me.txtFolder.Text.Trim)) Then
                    Me.btnRefer.Focus()
                    MessageBox.Show(Me, "バックアップ先が存在しません。", "AirBack 注意", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                    Exit Sub
                End If
            End If

            'ドライブ設定・メール設定パネルから「保存」の場合、
            ePageNext = Me.GetNextPage(_ePage)
            ' Only a next page of ManagePanel1, 4 or 5 gets past this check. ManagePanel1 as the
            ' next page is the save step handled below.
            If (ePageNext <> enmPage.ManagePanel1) And _
                (ePageNext <> enmPage.ManagePanel4) And _
                (ePageNext <> enmPage.ManagePanel5) Then Exit Sub

            Select Case ePageNext
                ' The first of the four steps lands on ManagePanel4 and the other three go past it
                ' to the summary page. _isPushedSkip tells the Prev handler to undo those three
                ' steps at once.
                Case enmPage.ManagePanel4
                    _isPushedSkip = True
                    _ePage = Me.GetNextPage(_ePage)
                    _ePage = Me.GetNextPage(_ePage)
                    _ePage = Me.GetNextPage(_ePage)
                    _ePage = Me.GetNextPage(_ePage)
                    Me.ChangePanel(_ePage)

                    ' An empty mail server name forces the no-report option, so the summary and
                    ' the later save do not ask for a mail test.
                    If Me.txtServerName.Text.Trim = "" Then
                        Me.rdbReport3.Checked = True
                    End If

                    ' This sets the same final-page state as the Next handler does on entering the
                    ' summary: Next off, Finish labelled save, and the summary filled by
                    ' SetLastInfo.
                    Me.btnNext.Enabled = False
                    Me.btnFinish.Text = "保存"
                    Me.SetLastInfo()
                Case enmPage.ManagePanel5
                    ' Three steps here instead of four, because the first step already lands on
                    ' ManagePanel5.
                    _isPushedSkip = True
                    _ePage = Me.GetNextPage(_ePage)
                    _ePage = Me.GetNextPage(_ePage)
                    _ePage = Me.GetNextPage(_ePage)
                    Me.ChangePanel(_ePage)

                    If Me.txtServerName.Text.Trim = "" Then
                        Me.rdbReport3.Checked = True
                    End If

                    Me.btnNext.Enabled = False
                    Me.btnFinish.Text = "保存"
                    Me.SetLastInfo()
                Case enmPage.ManagePanel1
                    ' The destination is checked again because removable media can be pulled while
                    ' the wizard is open; this check uses the untrimmed text.
                    If Not Directory.Exists(Me.txtFolder.Text) Then
                        MessageBox.Show(Me, "設定中にメディアが抜かれた可能性があります。", "AirBack 確認", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                        Exit Sub
                    End If
                    ' Reporting with a blank sender address or server name is switched to no
                    ' report, so the test-send check below only applies when both fields are
                    ' filled.
                    If (Me.rdbReport3.Checked = False AndAlso _
                        (Me.txtAddrSend.Text.Trim = "" Or _
                        Me.txtServerName.Text.Trim = "")) Then
                        Me.rdbReport3.Checked = True
                    End If
                    If (Me.rdbReport3.Checked = False AndAlso _
                        Me.btnSendTest.BackColor = Me.defColor) Then
                        MessageBox.Show(Me, "メール送信設定がされていますが、テスト送信がされていません。" & vbCrLf & _
                             "テスト送信を完了してください、" & vbCrLf & _
                             "もしくはレポート送信無にしてください。", "AirBack 注意", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                        Exit Sub
                    End If
                    ' Settings from the easy backup panel go into slot 0, and SetSettingData is
                    ' called before _SeparateFile is read by the check below.
                    _SettingsSeparate(0) = Me.SetBackupFromEasy.GetSeparateSettings
                    SetSettingData(_SettingMain, _SeparateFile, _SettingsSeparate)

                    ' False means an earlier backup at the destination differs in compression,
                    ' encryption or passphrase. The user must accept deleting it, or the save is
                    ' abandoned.
                    If CheckDeleteOldBackupFolder(_SeparateFile) = False Then
                        If MessageBox.Show(Me, "圧縮暗号方式が異なるバックアップデータが存在します。" & vbCrLf & _
                                  "以前のデータは削除されます。", "AirBack 注意", MessageBoxButtons.OKCancel, MessageBoxIcon.Exclamation) = DialogResult.Cancel Then
                            Exit Sub
                        End If
                        DeleteOldBackup(_SeparateFile.BackupToFolder, Me, True, False)
                    End If
                    ' The read/write check dialog runs modally with the pending settings; Cancel
                    ' from it abandons the save.
                    Dim tfrm As New dlgCheckReadWrite(Me, _SettingMain, _SettingsSeparate)

                    Dim tResult As DialogResult
                    tResult = tfrm.ShowDialog
                    tfrm.Dispose()
                    If tResult = DialogResult.Cancel Then Exit Sub

                    If MessageBox.Show(Me, "設定を登録しますか？", "AirBack 確認", MessageBoxButtons.YesNo, MessageBoxIcon.Question) = DialogResult.No Then Exit Sub
                    ' DoEvents lets the closed confirmation box repaint away before the wait
                    ' cursor is set for the writes.
                    System.Windows.Forms.Application.DoEvents()
                    Me.Cursor = Cursors.WaitCursor

                    ' Each schedule-mode entry gets its weekly schedule replaced. blank(6) gives
                    ' seven lists, indexes 0 to 6, with "00:00" only in list 0, and SchduleMode is
                    ' set to 31.
                    For ii As Integer = 0 To _SettingsSeparate(0).tSetting.Count - 1
                        If (_SettingsSeparate(0).tSetting(ii).BackupMode = CommonVB.CommonFunc.enmBackupMode.Schedule) Then

                            Dim blank(6) As List(Of String)
                            For for1 As Integer = 0 To UBound(blank)
                                blank(for1) = New List(Of String)
                            Next for1
                            blank(0).Add("00:00")
                            _SettingsSeparate(0).tSetting(ii).SchduleMode = 31
                            _SettingsSeparate(0).tSetting(ii).DayOfWeek = blank
                        End If

                    Next


                    ' An INI failure is only logged, with no message box, and stops before any XML
                    ' is written.
                    If Not (Me.UpdateIniFile) Then
                        _AccessLog.WriteLog(enmLogKind.OPERATION, DateAndTime.Now, enmMessageLevel.ERR, Reflection.MethodBase.GetCurrentMethod().DeclaringType.Name, Reflection.MethodBase.GetCurrentMethod().Name, 0, 0, 0, "", "初回ウィザードINIファイル更新失敗", "", "")
                        Exit Sub
                    End If

                    Dim Erro As String = ""
                    ' The configuration is written twice to _SetPath with different flag and index
                    ' arguments. Either failure logs and shows Erro and stops before the restore
                    ' tool is copied.
                    Dim objConfig As New ReadWriteXML.ReadWriteConfigXML(_SetPath, _LogPath, ReadWriteXML.ReadWriteConfigXML.enmMode.ForPC, _AccessLog)
                    If Not objConfig.Write(_SetPath, _SettingMain, _SettingsSeparate, Erro, True, 0) Then
                        _AccessLog.WriteLog(enmLogKind.OPERATION, DateAndTime.Now, enmMessageLevel.ERR, Reflection.MethodBase.GetCurrentMethod().DeclaringType.Name, Reflection.MethodBase.GetCurrentMethod().Name, 0, 0, 0, "", Erro, "", "")
                        MessageBox.Show(Me, Erro, "AirBack エラー", MessageBoxButtons.OK, MessageBoxIcon.Error)
                        Exit Sub
                    End If
                    If Not objConfig.Write(_SetPath, _SettingMain, _SettingsSeparate, Erro, False, -1) Then
                        _AccessLog.WriteLog(enmLogKind.OPERATION, DateAndTime.Now, enmMessageLevel.ERR, Reflection.MethodBase.GetCurrentMethod().DeclaringType.Name, Reflection.MethodBase.GetCurrentMethod().Name, 0, 0, 0, "", Erro, "", "")
                        MessageBox.Show(Me, Erro, "AirBack エラー", MessageBoxButtons.OK, MessageBoxIcon.Error)
                        Exit Sub
                    End If

                    'リストア用ツールコピー
                    CopyAirBackRestore(Path.Combine(_SettingMain.tSeparateFile(0).BackupToFolder, "RI"))

                    ' The RI folder that received the restore tool above is the folder
                    ' CheckDeleteOldBackupFolder looks under, in a per-user subfolder, for an
                    ' earlier configuration.
                    _AccessLog.WriteLog(enmLogKind.OPERATION, DateAndTime.Now, enmMessageLevel.INFORMATION, Reflection.MethodBase.GetCurrentMethod().DeclaringType.Name, Reflection.MethodBase.GetCurrentMethod().Name, 0, 0, 0, "", "初回設定ウィザード完了", "", "")
                    ' _IsFinalSetted is set only after the INI update, both writes and the copy
                    ' have gone through.
                    Me._IsFinalSetted = True

                    'フィンガープリント作成
                    frmStartup.MakeFingerPrint()
                    'WRF作成・転送
                    If MessageBox.Show(Me, "今すぐバックアップしますか？", "AirBack 確認", MessageBoxButtons.YesNo, MessageBoxIcon.Question) = System.Windows.Forms.DialogResult.Yes Then
                        ' SendWRF is called either way; the answer only changes its second
                        ' argument.
                        frmStartup.SendWRF(True, True)
                    Else
                        frmStartup.SendWRF(True, False)
                    End If

                    ' Close does not end this method. The lines after it still run and re-enable
                    ' frmStartup's folder watcher and tray menu items once the wizard is gone.
                    Me.Close()

                    frmStartup.FileSystemWatcherKick.EnableRaisingEvents = True

                    frmStartup.ContextMenuStripAirBack.Enabled = True
                    frmStartup.ToolStripMenuItemOpen.Enabled = True
                    frmStartup.ToolStripMenuItemBackupNow.Enabled = True
                    frmStartup.ToolStripMenuItemLog.Enabled = True
                    frmStartup.ToolStripMenuItemMonitor.Enabled = True
                    frmStartup.ToolStripMenuItemEnd.Enabled = True

            End Select
        Catch ex As Exception
            _AccessLog.WriteLog(enmLogKind.OPERATION, DateAndTime.Now, enmMessageLevel.ERR, Reflection.MethodBase.GetCurrentMethod().DeclaringType.Name, Reflection.MethodBase.GetCurrentMethod().Name, 0, 0, 0, "", ex.Message, "", "")
            MessageBox.Show(Me, Reflection.MethodBase.GetCurrentMethod().ReflectedType.Name & ":" & Reflection.MethodBase.GetCurrentMethod().Name & vbCrLf & ex.Message, "AirBack エラー", MessageBoxButtons.OK, MessageBoxIcon.Error)
        Finally
            Me.Cursor = Cursors.Default
        End Try
    End Sub

    ''' <summary>
    ''' Returns False only when an earlier configuration exists under RI\&lt;user name&gt; in the
    ''' destination and differs in compression, encryption or passphrase. Every other case,
    ''' including a missing folder, an unreadable configuration or an exception, returns True, so no
    ''' deletion is proposed.
    ''' </summary>
    Private Function CheckDeleteOldBackupFolder(ByVal tGetData As clsSeparateFile) As Boolean
        Dim sBackupPath As String
        Dim tSettingMain As clsSettingMain
        Dim tSeparateSetting() As clsSeparateSettings
        Dim Erro As String

        Try

            If Not Directory.Exists(tGetData.BackupToFolder) Then Return True
            sBackupPath = Path.Combine(Path.Combine(tGetData.BackupToFolder, "RI"), Environment.UserName)
            If Not Directory.Exists(sBackupPath) Then Return True

            Dim objConfig As New ReadWriteXML.ReadWriteConfigXML(sBackupPath, _LogPath, ReadWriteXML.ReadWriteConfigXML.enmMode.ForPC, _AccessLog)
            tSettingMain = Nothing
            tSeparateSetting = Nothing
            Erro = ""
            If Not objConfig.Read(sBackupPath, tSettingMain, tSeparateSetting, Erro, True) Then Return True

            ' Only the first separate-file entry of the stored configuration is compared; a stored
            ' compressed backup against a new uncompressed setting gives False.
            If Not tSettingMain.tSeparateFile(0).IsCompress = tGetData.IsCompress Then
                Return False
            End If

            If Not tSettingMain.tSeparateFile(0).IsEncryption = tGetData.IsEncryption Then
                Return False

            End If

            ' Passphrases are compared only when both sides are encrypted; reaching this line
            ' means the two encryption flags already match.
            If tGetData.IsEncryption = False Then Return True

            ' The new passphrase is decrypted first, while the stored one is passed as is to
            ' ChallengePassphrase.
            Dim s As String = CommonVB.CommonFunc.DoDecryptPassphrase(tGetData.PassPhrase)

            If Not CommonVB.CommonFunc.ChallengePassphrase(tSettingMain.tSeparateFile(0).PassPhrase, s) Then
                Return False
            End If

            Return True
        Catch ex As Exception
            _AccessLog.WriteLog(enmLogKind.OPERATION, DateAndTime.Now, enmMessageLevel.ERR, Reflection.MethodBase.GetCurrentMethod().DeclaringType.Name, Reflection.MethodBase.GetCurrentMethod().Name, 0, 0, 0, "", ex.Message, "", "")
            MessageBox.Show(Me, Reflection.MethodBase.GetCurrentMethod().ReflectedType.Name & ":" & Reflection.MethodBase.GetCurrentMethod().Name & vbCrLf & ex.Message, "AirBack エラー", MessageBoxButtons.OK, MessageBoxIcon.Error)
            ' An exception counts as no conflict, so the caller goes on without offering to
            ' delete.
            Return True
        End Try
    End Function

End Class
