' Event handlers for the home form's settings panels, sharing the form-level state _SettingMain,
' _SettingsSeparate, _SetPath, _RdWrSettingXML and _AccessLog. The panel 5 and panel 7 OK handlers
' follow the same sequence: confirm with the user, copy control values into _SettingMain, write
' one XML file per separate-file entry and then the main file, and call frmStartup.SendWRF(False)
' only after every write succeeds. The Cancel handlers reload the panel through SetCommonNData,
' and both paths clear the matching _isOptionChanged flag. Key filters and radio-button handlers
' restrict what can be typed into the extension, proxy IP and port boxes.
' CheckDeleteOldBackupFolder compares the current backup settings with those stored under an older
' per-user folder.
Imports CommonVB
Imports ReadWriteXML.ReadWriteConfigXML


Partial Public Class frmHome
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Returns False in only three cases: the stored compression flag differs, the stored
    ''' encryption flag differs, or the passphrase challenge fails. Every other outcome returns
    ''' True, including an unreachable target, a missing old folder, an unreadable settings file and
    ''' any exception.
    ''' </summary>
    Private Function CheckDeleteOldBackupFolder(ByVal tGetData As clsSeparateFile) As Boolean
        Try
            ' Both existence checks use _TimeOut, so a slow or unreachable target gives up after
            ' the timeout instead of blocking.
            If Not directoryExistsWithTimeout(tGetData.BackupToFolder, _TimeOut) Then Return True         ' NWDisconnect時は削除しない          2.1.0.0
            ' The old folder is BackupToFolder\RI\<user name>. For example, "D:\Backup"
            ' becomes "D:\Backup\RI\<user>".
            Dim pOldBackupFolder As String = System.IO.Path.Combine(System.IO.Path.Combine(tGetData.BackupToFolder, "RI"), Environment.UserName)
            If Not directoryExistsWithTimeout(pOldBackupFolder, _TimeOut) Then
                Return True
            End If
            ' The reader is pointed at the old folder rather than _SetPath, so only the stored
            ' settings are loaded and the current ones are left untouched.
            Dim pRdWrSettingXML As New ReadWriteXML.ReadWriteConfigXML(pOldBackupFolder, _LogPath, enmMode.ForPC, _AccessLog)
            Dim pSettingMain As clsSettingMain = Nothing
            Dim pSettingsSeparate As clsSeparateSettings() = Nothing
            Dim pMsg As String = ""
            If Not pRdWrSettingXML.Read(pOldBackupFolder, pSettingMain, pSettingsSeparate, pMsg, True) Then
                Return True
            End If
            ' Only the first separate-file entry of the stored settings is compared. If that array
            ' is empty, the index throws and the Catch block returns True.
            If pSettingMain.tSeparateFile(0).IsCompress <> tGetData.IsCompress Then Return False
            If pSettingMain.tSeparateFile(0).IsEncryption <> tGetData.IsEncryption Then Return False
            ' When encryption is off on both sides, there is no passphrase to compare and the
            ' settings count as matching.
            If Not tGetData.IsEncryption Then
                Return True
            End If
            ' The current passphrase is held in encrypted form, so it is decrypted first. The
            ' stored value is passed to ChallengePassphrase as read.
            Dim pPassPhraseCurrent As String = DoDecryptPassphrase(tGetData.PassPhrase)
            If Not ChallengePassphrase(pSettingMain.tSeparateFile(0).PassPhrase, pPassPhraseCurrent) Then
                Return False
            End If
            Return True
        Catch ex As Exception
            _AccessLog.WriteLog(AccessLog.AccessLog.enmLogKind.OPERATION, Now, AccessLog.AccessLog.enmMessageLevel.ERR, System.Reflection.MethodBase.GetCurrentMethod().DeclaringType.Name, System.Reflection.MethodBase.GetCurrentMethod().Name, , , , , ex.Message)
            MessageBox.Show(Me, System.Reflection.MethodBase.GetCurrentMethod().ReflectedType.Name & ":" & System.Reflection.MethodBase.GetCurrentMethod().Name & vbCrLf & ex.Message, "AirBack エラー", MessageBoxButtons.OK, MessageBoxIcon.Error)
            ' Failures are logged and shown to the user, then treated the same as matching
            ' settings.
            Return True
        End Try
    End Function

#Region "panel2"
#End Region

    ''' <summary>
    ''' One button whose action depends on the current button-set state in eButtonSet2. In the add
    ''' state it opens the edit page for the selected tab, in the edit state it confirms and returns
    ''' every tab to its add page, and in the delete states it removes the selected entry and
    ''' rebuilds the panel.
    ''' </summary>
    Private Sub btnComm33_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btnComm33.Click '				  2.0.0.0
        Try
            Select Case eButtonSet2
                Case SetBackupTo.SetBackupTo.enmPage.AddPage                              ' "編集"
                    ' The index is saved so the confirm branch can reselect the same tab after all
                    ' tabs become visible again.
                    _IndexTabOfBackupTo = TabBackupTo.SelectedIndex
                    SetButtonSet3(SetBackupTo.SetBackupTo.enmPage.EditPage)
                    ' If the page object refuses the switch, the handler returns before the other
                    ' tabs are hidden. The button set has already been changed at this point.
                    If Not _SetBackupTo(_IndexTabOfBackupTo).SelectedPage(SetBackupTo.SetBackupTo.enmPage.EditPage, False) Then
                        Return
                    End If
                    ' Only the tab being edited stays visible while editing.
                    _TabPageManagerTo.ChangeOneVisible(_IndexTabOfBackupTo)
                Case SetBackupTo.SetBackupTo.enmPage.EditPage                             ' "確認"
                    For i As Integer = 0 To _SetBackupTo.Count - 1
                        ' Every page object is reset, not only the one that was edited, so no tab
                        ' is left on its edit page.
                        _SetBackupTo(i).SelectedPage(SetBackupTo.SetBackupTo.enmPage.AddPage, True)
                    Next
                    SetButtonSet3(SetBackupTo.SetBackupTo.enmPage.AddPage)
                    _TabPageManagerTo.ChangeAllVisible()
                    _TabPageManagerTo.SelectedIndex = _IndexTabOfBackupTo
                Case SetBackupTo.SetBackupTo.enmPage.DeletePage To SetBackupTo.SetBackupTo.enmPage.DeletePageEnd
                                                                                          ' "削除"    ,"削除←"
                    tmrWatch.Enabled = False
                    _SetBackupTo.RemoveAt(TabBackupTo.SelectedIndex)
                    TabBackupTo.TabPages.Remove(TabBackupTo.SelectedTab)
                    ' After the selected entry is removed, all page objects and tabs are cleared.
                    ' SetPanelBackupTo then rebuilds them from _SettingMain.tSeparateFile.
                    _SetBackupTo.Clear()
                    TabBackupTo.TabPages.Clear()
                    _TabPageManagerTo.RemoveAllTabPage()
                    SetButtonSet3(SetBackupTo.SetBackupTo.enmPage.AddPage)
                    SetPanelBackupTo(_SetBackupTo, _SettingMain.tSeparateFile)
                    ' With no separate-file entries, nothing is left to edit or delete, so both
                    ' buttons are disabled.
                    If _SettingMain.tSeparateFile Is Nothing Then
                        btnComm32.Enabled = False
                        btnComm33.Enabled = False
                    End If
            End Select
        Catch ex As Exception
            _AccessLog.WriteLog(AccessLog.AccessLog.enmLogKind.OPERATION, Now, AccessLog.AccessLog.enmMessageLevel.ERR, System.Reflection.MethodBase.GetCurrentMethod().DeclaringType.Name, System.Reflection.MethodBase.GetCurrentMethod().Name, , , , , ex.Message)
            MessageBox.Show(Me, System.Reflection.MethodBase.GetCurrentMethod().ReflectedType.Name & ":" & System.Reflection.MethodBase.GetCurrentMethod().Name & vbCrLf & ex.Message, "AirBack エラー", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub

#Region "panel3"
    ''' <summary>
    ''' Filters keys typed into the extension box. Backspace, '*' and any Ctrl combination pass
    ''' unchanged. Invalid file-name characters and ',' are rejected.
    ''' </summary>
    Private Sub txtAddExt_KeyPress(ByVal sender As Object, ByVal e As KeyPressEventArgs)
        If e.KeyChar = vbBack Then Return
        ' On Windows, '*' is one of the invalid file-name characters, so this early return is what
        ' lets it through as a wildcard. For example, typing '*' is accepted but typing '?' is
        ' rejected.
        If e.KeyChar = "*"c Then Return
        ' Ctrl combinations such as Ctrl+V arrive as control characters, and some of these are in
        ' the invalid list. Returning here keeps clipboard shortcuts working.
        If (ModifierKeys And Keys.Control) = Keys.Control Then Return
        For Each pChar As Char In System.IO.Path.GetInvalidFileNameChars
            If e.KeyChar = pChar Then e.Handled = True
        Next
        If e.KeyChar = ","c Then e.Handled = True
    End Sub

#End Region

#Region "panel4"
    Private Sub btnOpenFolderForLog_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnOpenFolderForLog.Click		' 2.0.0.0
        Try
            ' Only the text box is updated here. The log path takes effect when the panel 7 OK
            ' handler reads txtSaveLogPath.
            Dim pDialog As New FolderBrowserDialog
            With pDialog
                .Description = "ログフォルダを指定してください。"
                .RootFolder = Environment.SpecialFolder.MyComputer
                If .ShowDialog(Me) = Windows.Forms.DialogResult.OK Then
                    txtSaveLogPath.Text = .SelectedPath
                End If
                .Dispose()
            End With
        Catch ex As System.Exception
            _AccessLog.WriteLog(AccessLog.AccessLog.enmLogKind.OPERATION, Now, AccessLog.AccessLog.enmMessageLevel.ERR, System.Reflection.MethodBase.GetCurrentMethod().DeclaringType.Name, System.Reflection.MethodBase.GetCurrentMethod().Name, , , , , ex.Message)
            MessageBox.Show(Me, System.Reflection.MethodBase.GetCurrentMethod().ReflectedType.Name & ":" & System.Reflection.MethodBase.GetCurrentMethod().Name & vbCrLf & ex.Message, "AirBack エラー", MessageBoxButtons.OK, MessageBoxIcon.Error)		' "AirBack エラー"
        End Try
    End Sub
#End Region

#Region "panel5"
    Private Sub btnOnPanel5_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btnPanel5OK.Click, btnPanel5Cancel.Click
        Try
            Select Case True
                Case sender Is btnPanel5OK
                    If MessageBox.Show(Me, "適用しますか？", "AirBack 確認", MessageBoxButtons.OKCancel, MessageBoxIcon.Question) = Windows.Forms.DialogResult.Cancel Then Return
                    ' DoEvents lets the form repaint after the confirmation dialog closes and
                    ' before the slower file writes begin.
                    Application.DoEvents()

                    ' pIPPort stays empty unless the third proxy option is checked. With the
                    ' second option it is also empty, and the True passed as the last argument of
                    ' SaveSettingProxy marks that mode.
                    Dim pIPPort As String = ""
                    If rdbProxy1.Checked Then
                        ' With the first proxy option, the user name and password are cleared so
                        ' no stale credentials are saved.
                        txtUser.Text = ""
                        txtPass.Text = ""
                        pIPPort = ""
                    End If
                    If rdbProxy3.Checked Then
                        ' All four octet boxes and the port must be filled in. A missing value
                        ' stops the handler before anything is saved.
                        If txtIP1.Text.Trim = "" Or txtIP2.Text.Trim = "" Or txtIP3.Text.Trim = "" Or txtIP4.Text.Trim = "" Or txtPort.Text.Trim = "" Then      ' 2.0.0.0
                            MessageBox.Show(Me, "プロキシサーバIP/ポート番号を入力してください。", "注意", MessageBoxButtons.OK, MessageBoxIcon.Warning)     ' "注意"
                            Return
                        End If
                        ' The address is built as four octets joined by dots, followed by a colon
                        ' and the port. The key filter on these boxes allows only digits.
                        pIPPort = txtIP1.Text & "." & txtIP2.Text & "." & txtIP3.Text & "." & txtIP4.Text & ":" & txtPort.Text
                    End If
                    SaveSettingProxy(txtUser.Text, txtPass.Text, pIPPort, rdbProxy2.Checked)
                    With _SettingMain
                        .IsRejectHideFile = chkBoxRejectHide.Checked
                        If chkBoxTimeStampFAT.Checked Then
                            .CompareOption = SearchOption.TimeStampFAT
                        Else
                            .CompareOption = SearchOption.TimeStampNTFS_5
                        End If
                        .IsOneGeneration = rdbGeneration1.Checked
                        ' The exclusion list is replaced, not merged. Each line of the rich text
                        ' box becomes one entry, blank lines included.
                        .RejectExtName.Clear()
                        For Each pLine As String In RichTxtRejectExt.Lines
                            .RejectExtName.Add(pLine)
                        Next
                    End With
                    ' This ini file sits in _SetPath and is named after the executable with an
                    ' .ini extension.
                    Dim pIniPath As String = System.IO.Path.Combine(_SetPath, System.IO.Path.GetFileNameWithoutExtension(Application.ExecutablePath) & ".ini")
                    WriteToIni(pIniPath, "Folder", "Temp", _TmpPath)
                    Dim p2ndMsg As String = ""
                    ' Each separate-file entry is written with the True flag and its index, then
                    ' the main file is written. The loop stops at the first failure, so files
                    ' already written stay written.
                    For ix As Integer = 0 To _SettingMain.tSeparateFile.Count - 1
                        If Not _RdWrSettingXML.Write(_SetPath, _SettingMain, _SettingsSeparate, p2ndMsg, True, ix) Then
                            MessageBox.Show(Me, "設定ファイルの書込みに失敗しました[1]。" & vbCrLf & p2ndMsg, "AirBack エラー", MessageBoxButtons.OK, MessageBoxIcon.Error)		' "設定ファイルの書込みに失敗しました。\nAirBack エラー
                            _AccessLog.WriteLog(AccessLog.AccessLog.enmLogKind.OPERATION, Now, AccessLog.AccessLog.enmMessageLevel.ERR, System.Reflection.MethodBase.GetCurrentMethod().DeclaringType.Name, System.Reflection.MethodBase.GetCurrentMethod().Name, , , , , p2ndMsg)
                            Return
                        End If
                    Next
                    If Not _RdWrSettingXML.Write(_SetPath, _SettingMain, _SettingsSeparate, p2ndMsg) Then
                        MessageBox.Show(Me, "設定ファイルの書込みに失敗しました。[2]" & vbCrLf & p2ndMsg, "AirBack エラー", MessageBoxButtons.OK, MessageBoxIcon.Error)         ' "設定ファイルの書込みに失敗しました。
                        _AccessLog.WriteLog(AccessLog.AccessLog.enmLogKind.OPERATION, Now, AccessLog.AccessLog.enmMessageLevel.ERR, System.Reflection.MethodBase.GetCurrentMethod().DeclaringType.Name, System.Reflection.MethodBase.GetCurrentMethod().Name, , , , , p2ndMsg)
                        Return
                    End If
                    ' The notification is sent only after every write has succeeded.
                    My.Forms.frmStartup.SendWRF(False)
                    _AccessLog.WriteLog(AccessLog.AccessLog.enmLogKind.OPERATION, Now, AccessLog.AccessLog.enmMessageLevel.INFORMATION, System.Reflection.MethodBase.GetCurrentMethod().DeclaringType.Name, System.Reflection.MethodBase.GetCurrentMethod().Name, , , , , "オプション(共通設定)設定")
                Case sender Is btnPanel5Cancel
                    SetCommon1Data()
            End Select
            ' Reached after either button, so the panel is no longer marked as changed. The early
            ' Returns above skip this line, so the flag stays set when the user cancels or a check
            ' or write fails.
            _isOptionChanged(eIsOption.Common1) = False                                   '                                        2.0.0.0
        Catch ex As Exception
            _AccessLog.WriteLog(AccessLog.AccessLog.enmLogKind.OPERATION, Now, AccessLog.AccessLog.enmMessageLevel.ERR, System.Reflection.MethodBase.GetCurrentMethod().DeclaringType.Name, System.Reflection.MethodBase.GetCurrentMethod().Name, , , , , ex.Message)
            MessageBox.Show(Me, System.Reflection.MethodBase.GetCurrentMethod().ReflectedType.Name & ":" & System.Reflection.MethodBase.GetCurrentMethod().Name & vbCrLf & ex.Message, "AirBack エラー", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub
#End Region

#Region "panel6"
#End Region

#Region "panel5 from 2.0.0.0"
    ''' <summary>
    ''' Each radio button raises CheckedChanged when it is cleared as well as when it is set. The
    ''' AndAlso Checked test makes only the newly selected button act. The first option disables all
    ''' proxy fields, the second enables only the user name and password, and the third enables
    ''' everything.
    ''' </summary>
    Private Sub rdbProxy_CheckedChanged(ByVal sender As Object, ByVal e As EventArgs) Handles rdbProxy1.CheckedChanged, rdbProxy3.CheckedChanged, rdbProxy2.CheckedChanged
        Select Case True
            Case sender Is rdbProxy1 AndAlso rdbProxy1.Checked
                txtIP1.Enabled = False
                txtIP2.Enabled = False
                txtIP3.Enabled = False
                txtIP4.Enabled = False
                txtPort.Enabled = False
                txtUser.Enabled = False
                txtPass.Enabled = False
            Case sender Is rdbProxy2 AndAlso rdbProxy2.Checked
                txtIP1.Enabled = False
                txtIP2.Enabled = False
                txtIP3.Enabled = False
                txtIP4.Enabled = False
                txtPort.Enabled = False
                txtUser.Enabled = True
                txtPass.Enabled = True
            Case sender Is rdbProxy3 AndAlso rdbProxy3.Checked
                txtIP1.Enabled = True
                txtIP2.Enabled = True
                txtIP3.Enabled = True
                txtIP4.Enabled = True
                txtPort.Enabled = True
                txtUser.Enabled = True
                txtPass.Enabled = True
        End Select
    End Sub

    ' IP/port				  2.0.0.0
    Private Sub txtkey_KeyPress(ByVal sender As Object, ByVal e As KeyPressEventArgs) Handles txtIP1.KeyPress, txtIP2.KeyPress, txtIP3.KeyPress, txtIP4.KeyPress, txtPort.KeyPress
        ' Only '0' to '9' and Backspace are accepted. Control characters, such as those produced
        ' by Ctrl+V, fall below '0' and are rejected too.
        If (e.KeyChar < CChar("0") Or CChar("9") < e.KeyChar) And Not e.KeyChar = vbBack Then
            e.Handled = True
        End If
    End Sub
#End Region

#Region "panel7"
    ''' <summary>
    ''' Also handles btnPanel8Cancel. Because that button shares this handler, it also clears the
    ''' Common2 flag at the end.
    ''' </summary>
    Private Sub btnOnPanel7_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btnPanel7OK.Click, btnPanel7Cancel.Click, btnPanel8Cancel.Click
        Try
            Select Case True
                Case sender Is btnPanel7OK
                    If MessageBox.Show(Me, "適用しますか？", "AirBack 確認", MessageBoxButtons.OKCancel, MessageBoxIcon.Question) = Windows.Forms.DialogResult.Cancel Then Return
                    Application.DoEvents()

                    ' The new log path is applied to the running logger immediately, before any
                    ' settings are written.
                    _LogPath = txtSaveLogPath.Text              ' 1.0.5.0
                    _AccessLog.ChgLogPath = _LogPath
                    ' This ini path is built under CommonApplicationData\RI\<exe
                    ' name>\<user>, independently of _SetPath used for the panel 5 ini write.
                    Dim pPath As String = Environment.GetFolderPath(Environment.SpecialFolder.CommonApplicationData) & "\RI\" & System.IO.Path.GetFileNameWithoutExtension(Application.ExecutablePath) & "\" & Environment.UserName
                    Dim pIniPath As String = System.IO.Path.Combine(pPath, System.IO.Path.GetFileNameWithoutExtension(Application.ExecutablePath) & ".ini")
                    WriteToIni(pIniPath, "Folder", "Log", _LogPath)
                    WriteToIni(pIniPath, "Logging", "Level", TrackBarLv.Value.ToString)
                    ' The splash setting is stored as the string "1" or "0".
                    If chbDispSplash.Checked Then
                        WriteToIni(pIniPath, "Splash", "Set", "1")          ' 2.0.0.0
                    Else
                        WriteToIni(pIniPath, "Splash", "Set", "0")          ' 2.0.0.0
                    End If
                    With _SettingMain				 ' 2.0.0.0
                        .LogLevel = CUShort(TrackBarLv.Value)
                        .SaveLogInterval = Convert.ToUInt32(nudSaveInterval.Value)
                        .BackupSpeed = CUShort(TrackBarSpeed.Value)
                        .BackupSpeedAC = CUShort(TrackBarAutoCompleter.Value)
                        .periodicDelete = chbRegularlyDelete.Checked
                        ' The weekday is stored as the combo box index. The time is the hour and
                        ' minute texts joined by a colon, so "03" and "30" give "03:30".
                        .periodicDeleteWeekday = CUShort(cmbKickDelWeekday.SelectedIndex)		' 2.1.0.0
                        .periodicDeleteTime = cmbKickDelHour.Text & ":" & cmbKickDelMinute.Text	' 2.1.0.0
                    End With
                    ' This check runs after _SettingMain and the ini file have already been
                    ' changed, so returning here leaves those changes in place.
                    If _SettingsSeparate Is Nothing Then
                        MsgBox("Logical error occurred")     ' system error
                        Return
                    End If
                    Dim pSetting As New clsSetting
                    For ix As Integer = 0 To _SettingsSeparate.Length - 1
                        For jx As Integer = 0 To _SettingsSeparate(ix).tSetting.Count - 1
                            ' Each setting in every separate-settings entry is replaced with a
                            ' CloneCopy of itself.
                            pSetting = _SettingsSeparate(ix).tSetting(jx).CloneCopy()
                            _SettingsSeparate(ix).tSetting(jx) = pSetting.CloneCopy()
                        Next
                    Next
                    Dim pMsg As String = ""
                    With _SettingMain
                        ' The total update counter and each entry's SeparateUpdate are incremented
                        ' before the writes. If a write fails, these counters stay incremented in
                        ' memory.
                        .TotalUpdate += 1
                        For ix As Integer = 0 To _SettingsSeparate.Length - 1
                            _SettingsSeparate(ix).SeparateUpdate += 1
                        Next
                    End With
                    ' Uses the same write order and stop-on-first-failure rule as the panel 5
                    ' handler: per-entry files first, then the main file.
                    For ix As Integer = 0 To _SettingMain.tSeparateFile.Count - 1
                        If Not _RdWrSettingXML.Write(_SetPath, _SettingMain, _SettingsSeparate, pMsg, True, ix) Then
                            MessageBox.Show(Me, "設定ファイルの書込みに失敗しました。[1]" & vbCrLf & pMsg, "AirBack エラー", MessageBoxButtons.OK, MessageBoxIcon.Error)		' "設定ファイルの書込みに失敗しました。\nAirBack エラー
                            _AccessLog.WriteLog(AccessLog.AccessLog.enmLogKind.OPERATION, Now, AccessLog.AccessLog.enmMessageLevel.ERR, System.Reflection.MethodBase.GetCurrentMethod().DeclaringType.Name, System.Reflection.MethodBase.GetCurrentMethod().Name, , , , , pMsg)
                            Return
                        End If
                    Next
                    If Not _RdWrSettingXML.Write(_SetPath, _SettingMain, _SettingsSeparate, pMsg) Then
                        MessageBox.Show(Me, "設定ファイルの書込みに失敗しました。[2]" & vbCrLf & pMsg, "AirBack エラー", MessageBoxButtons.OK, MessageBoxIcon.Error)         ' "設定ファイルの書込みに失敗しました。\nAirBack エラー
                        _AccessLog.WriteLog(AccessLog.AccessLog.enmLogKind.OPERATION, Now, AccessLog.AccessLog.enmMessageLevel.ERR, System.Reflection.MethodBase.GetCurrentMethod().DeclaringType.Name, System.Reflection.MethodBase.GetCurrentMethod().Name, , , , , pMsg)
                        Return
                    End If
                    My.Forms.frmStartup.SendWRF(False)
                    _AccessLog.WriteLog(AccessLog.AccessLog.enmLogKind.OPERATION, Now, AccessLog.AccessLog.enmMessageLevel.INFORMATION, System.Reflection.MethodBase.GetCurrentMethod().DeclaringType.Name, System.Reflection.MethodBase.GetCurrentMethod().Name, , , , , "オプション(パフォーマンス)設定")
                Case sender Is btnPanel7Cancel
                    SetCommon2Data()
                Case sender Is btnPanel8Cancel
                    SetCommon3Data()
            End Select
            _isOptionChanged(eIsOption.Common2) = False                                   '					  2.0.0.0
        Catch ex As Exception
            _AccessLog.WriteLog(AccessLog.AccessLog.enmLogKind.OPERATION, Now, AccessLog.AccessLog.enmMessageLevel.ERR, System.Reflection.MethodBase.GetCurrentMethod().DeclaringType.Name, System.Reflection.MethodBase.GetCurrentMethod().Name, , , , , ex.Message)
            MessageBox.Show(Me, System.Reflection.MethodBase.GetCurrentMethod().ReflectedType.Name & ":" & System.Reflection.MethodBase.GetCurrentMethod().Name & vbCrLf & ex.Message, "AirBack エラー", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub

    ''' <summary>
    ''' Prev and Next both delegate to the shared ProcComm helpers. Each call passes the clicked
    ''' button, the opposite button and the panel's day combo box.
    ''' </summary>
    Private Sub btnPanel7PrevNext_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btnPanel7Prev.Click, btnPanel7Next.Click
        Try
            Select Case True
                Case sender Is btnPanel7Prev
                    ProcCommPrev(btnPanel7Prev, btnPanel7Next, cmbPanel7SelectDay)
                Case sender Is btnPanel7Next
                    ProcCommNext(btnPanel7Next, btnPanel7Prev, cmbPanel7SelectDay)
            End Select
        Catch ex As Exception
            _AccessLog.WriteLog(AccessLog.AccessLog.enmLogKind.OPERATION, Now, AccessLog.AccessLog.enmMessageLevel.ERR, System.Reflection.MethodBase.GetCurrentMethod().DeclaringType.Name, System.Reflection.MethodBase.GetCurrentMethod().Name, , , , , ex.Message)
            MessageBox.Show(Me, System.Reflection.MethodBase.GetCurrentMethod().ReflectedType.Name & ":" & System.Reflection.MethodBase.GetCurrentMethod().Name & vbCrLf & ex.Message, "AirBack エラー", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub

    Private Sub cmbPanel7SelectDay_SelectedIndexChanged(ByVal sender As Object, ByVal e As EventArgs) Handles cmbPanel7SelectDay.SelectedIndexChanged
        ' Expects a selected item whose text CDate can convert. A SelectedIndex of -1 or an
        ' unconvertible item throws, and this handler has no Try block to catch it. Panel 7 always
        ' shows the backup log.
        DispLogBackupOrRestore(CommonFunc.enmLogMode.Backup, CDate(cmbPanel7SelectDay.Items(cmbPanel7SelectDay.SelectedIndex)))
    End Sub

    ''' <summary>
    ''' Mirrors the panel 7 navigation, using panel 8's buttons and day combo box.
    ''' </summary>
    Private Sub btnPanel8PrevNext_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btnPanel8Prev.Click, btnPanel8Next.Click
        Try
            Select Case True
                Case sender Is btnPanel8Prev
                    ProcCommPrev(btnPanel8Prev, btnPanel8Next, cmbPanel8SelectDay)
                Case sender Is btnPanel8Next
                    ProcCommNext(btnPanel8Next, btnPanel8Prev, cmbPanel8SelectDay)
            End Select
        Catch ex As Exception
            _AccessLog.WriteLog(AccessLog.AccessLog.enmLogKind.OPERATION, Now, AccessLog.AccessLog.enmMessageLevel.ERR, System.Reflection.MethodBase.GetCurrentMethod().DeclaringType.Name, System.Reflection.MethodBase.GetCurrentMethod().Name, , , , , ex.Message)
            MessageBox.Show(Me, System.Reflection.MethodBase.GetCurrentMethod().ReflectedType.Name & ":" & System.Reflection.MethodBase.GetCurrentMethod().Name & vbCrLf & ex.Message, "AirBack エラー", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub
#End Region

End Class
