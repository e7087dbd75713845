' Backs the mail settings tab of the home form. It loads SMTP/POP, address, report-level and
' send-time settings from a per-user INI file into the controls, validates them, and writes them
' back when the user applies. OptionFourChanged marks the tab as changed and clears the test-send
' state, which is shown by btnSendTest's colour. btnSendTest_Click turns that colour LightGreen
' after a successful test mail, and Apply refuses to save scheduled reporting until that colour is
' present. Cancel reloads the saved values through SetCommon3Data. The file also holds a
' digit-only key filter for the port boxes and a layout handler for the home panel.
Imports System.IO

Partial Public Class frmHome
    Inherits System.Windows.Forms.Form

#Region "オプション 4つ目のタブ押下"

    ''' <summary>
    ''' Shared handler for Cancel and Apply on this tab. Each early Return inside the Try skips the
    ''' final reset of the Common3 change flag, so a rejected or declined Apply leaves the tab
    ''' marked as changed.
    ''' </summary>
    Private Sub btnPanel8OKCancel_Click(sender As System.Object, e As System.EventArgs) Handles btnPanel8Cancel.Click, btnPanel8OK.Click

        Try
            '「キャンセル」に対する処理をここに記述する
            If sender Is btnPanel8Cancel Then
                ' Reloading fires the TextChanged and CheckedChanged handlers, which set the
                ' change flag to True again. The reset after the If blocks runs later and clears
                ' it.
                SetCommon3Data()
            End If

            '「適用」に対する処理をここに記述する
            If sender Is btnPanel8OK Then
                If MessageBox.Show(Me, "適用しますか？", "AirBack 確認", MessageBoxButtons.YesNo, MessageBoxIcon.Question) = DialogResult.No Then
                    Return
                End If
                ' Processes pending window messages after the confirmation dialog closes and
                ' before validation and file writes begin.
                Application.DoEvents()

                '入力チェック
                If txtServerName.Text.Trim = "" Then
                    txtServerName.Focus()
                    MessageBox.Show(Me, "SMTPサーバを入力してください。", "AirBack 注意", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                    Return
                End If
                If txtServerPort.Text.Trim = "" Then
                    txtServerPort.Focus()
                    MessageBox.Show(Me, "SMTPポート番号を入力してください。", "AirBack 注意", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                    Return
                End If
                ' Select Case True runs only the first branch whose radio is checked. rdbSelect1
                ' has no branch here because that mode saves no credentials.
                Select Case True
                    Case rdbSelect2.Checked
                        If txtSecurityUser.Text.Trim = "" Then
                            txtSecurityUser.Focus()
                            MessageBox.Show(Me, "SMTPユーザ名を入力してください。", "AirBack 注意", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                            Return
                        End If

                        ' A SelectedIndex of -1 means no protection mode is chosen.
                        If cmbSelAttestation.SelectedIndex < 0 Then
                            cmbSelAttestation.Focus()
                            MessageBox.Show(Me, "接続の保護を選択してください。", "AirBack 注意", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                            Return
                        End If

                    Case rdbSelect3.Checked
                        If txtPBSServerName.Text.Trim = "" Then
                            txtPBSServerName.Focus()
                            MessageBox.Show(Me, "受信サーバを入力してください。", "AirBack 注意", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                            Return
                        End If
                        If txtPBSServerPort.Text.Trim = "" Then
                            txtPBSServerPort.Focus()
                            MessageBox.Show(Me, "POPポート番号を入力してください。", "AirBack 注意", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                            Return
                        End If

                        If txtPBSUser.Text.Trim = "" Then
                            txtPBSUser.Focus()
                            MessageBox.Show(Me, "POPユーザ名を入力してください。", "AirBack 注意", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                            Return
                        End If
                End Select

                ' When this returns False, the Apply stops before anything is written to the INI
                ' file.
                If CheckAllMailAddress() = False Then
                    Return
                End If

                ' The send time and the test-send check apply only when reporting is on, that is,
                ' when rdbReport3 is not checked.
                If rdbReport3.Checked = False Then
                    If cmbSendHH.SelectedIndex < 0 Or cmbSendMM.SelectedIndex < 0 Then
                        MessageBox.Show(Me, "送信時刻を設定してください。", "AirBack 注意", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                        Return
                    End If

                    '送信テストが行われているかチェック
                    If Me.btnSendTest.BackColor <> Color.LightGreen Then
                        MessageBox.Show(Me, "メール送信テストが完了していません。", "AirBack 注意", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                        Return
                    End If
                End If

                ' The settings file is per user, built as CommonApplicationData\RI\<exe name
                ' without extension>\<Windows user name>\<exe name>.ini. For AirBack.exe the file
                ' is ...\RI\AirBack\<user>\AirBack.ini.
                Dim Dbdir As String = System.Environment.GetFolderPath(Environment.SpecialFolder.CommonApplicationData) & "\RI\" & System.IO.Path.GetFileNameWithoutExtension(Application.ExecutablePath) & "\" & System.Environment.UserName
                Dim Dbfile As String = System.IO.Path.GetFileNameWithoutExtension(Application.ExecutablePath) & ".ini"
                Dbfile = Path.Combine(Dbdir, Dbfile)
                ' Keys are written one at a time. If an exception occurs partway through, the keys
                ' already written stay in the file while the rest keep their old values.
                WriteToIni(Dbfile, "Mail", "SmtpServer", txtServerName.Text)
                WriteToIni(Dbfile, "Mail", "SmtpPort", txtServerPort.Text)

                Select Case True
                    Case rdbSelect1.Checked
                        ' No-auth mode blanks every credential and POP key, so that values left
                        ' from an earlier mode are not read back later.
                        WriteToIni(Dbfile, "Mail", "Auth", "0")
                        WriteToIni(Dbfile, "Mail", "SmtpUser", "")
                        WriteToIni(Dbfile, "Mail", "SmtpPass", "")
                        WriteToIni(Dbfile, "Mail", "Pop3User", "")
                        WriteToIni(Dbfile, "Mail", "Pop3Pass", "")
                        WriteToIni(Dbfile, "Mail", "Pop3Server", "")
                        WriteToIni(Dbfile, "Mail", "Pop3Port", "")
                        WriteToIni(Dbfile, "Mail", "ConnectProtect", "")
                    Case rdbSelect2.Checked
                        WriteToIni(Dbfile, "Mail", "Auth", "1")
                        WriteToIni(Dbfile, "Mail", "SmtpUser", txtSecurityUser.Text)
                        ' The empty check matters because ReDim with an upper bound of -1 gives an
                        ' empty array, and bPass(0) would then throw. EzCrypt fills a buffer with
                        ' one byte per password character. The buffer is stored as ASCII with
                        ' trailing NUL bytes trimmed.
                        If txtSecurityPass.Text.Length > 0 Then
                            Dim bPass() As Byte
                            ReDim bPass(txtSecurityPass.Text.Length - 1)
                            CommonVB.CommonFunc.EzCrypt(txtSecurityPass.Text, bPass(0))
                            WriteToIni(Dbfile, "Mail", "SmtpPass", System.Text.Encoding.ASCII.GetString(bPass).TrimEnd(Chr(0)))
                        Else
                            WriteToIni(Dbfile, "Mail", "SmtpPass", "")
                        End If
                        WriteToIni(Dbfile, "Mail", "Pop3User", "")
                        WriteToIni(Dbfile, "Mail", "Pop3Pass", "")
                        WriteToIni(Dbfile, "Mail", "Pop3Server", "")
                        WriteToIni(Dbfile, "Mail", "Pop3Port", "")
                        ' The combo index is stored as text ("0", "1" or "2"), which
                        ' SetCommon3Data maps back to SelectedIndex.
                        WriteToIni(Dbfile, "Mail", "ConnectProtect", cmbSelAttestation.SelectedIndex.ToString)
                    Case rdbSelect3.Checked
                        WriteToIni(Dbfile, "Mail", "Auth", "2")
                        ' POP mode stores both the SMTP credentials and the POP server, port and
                        ' credentials.
                        WriteToIni(Dbfile, "Mail", "SmtpUser", txtSecurityUser.Text)
                        If txtSecurityPass.Text.Length > 0 Then
                            Dim bPass() As Byte
                            ReDim bPass(txtSecurityPass.Text.Length - 1)
                            CommonVB.CommonFunc.EzCrypt(txtSecurityPass.Text, bPass(0))
                            WriteToIni(Dbfile, "Mail", "SmtpPass", System.Text.Encoding.ASCII.GetString(bPass).TrimEnd(Chr(0)))
                        Else
                            WriteToIni(Dbfile, "Mail", "SmtpPass", "")
                        End If
                        WriteToIni(Dbfile, "Mail", "Pop3User", txtPBSUser.Text)
                        If txtPBSPass.Text.Length > 0 Then
                            Dim bPass() As Byte
                            ReDim bPass(txtPBSPass.Text.Length - 1)
                            CommonVB.CommonFunc.EzCrypt(txtPBSPass.Text, bPass(0))
                            WriteToIni(Dbfile, "Mail", "Pop3Pass", System.Text.Encoding.ASCII.GetString(bPass).TrimEnd(Chr(0)))
                        Else
                            WriteToIni(Dbfile, "Mail", "Pop3Pass", "")
                        End If
                        WriteToIni(Dbfile, "Mail", "Pop3Server", txtPBSServerName.Text)
                        WriteToIni(Dbfile, "Mail", "Pop3Port", txtPBSServerPort.Text)
                        WriteToIni(Dbfile, "Mail", "ConnectProtect", cmbSelAttestation.SelectedIndex.ToString)
                End Select

                WriteToIni(Dbfile, "Mail", "FromAddr", txtAddrSend.Text)
                WriteToIni(Dbfile, "Mail", "ToAddr1", txtAddrRecv1.Text)
                WriteToIni(Dbfile, "Mail", "ToAddr2", txtAddrRecv2.Text)
                WriteToIni(Dbfile, "Mail", "ToAddr3", txtAddrRecv3.Text)

                ' SendDay is seeded only when it is missing or empty, using the day before the
                ' current date in yyyy/MM/dd format. An existing value is kept across later
                ' Applies.
                If ReadStringFromIni(Dbfile, "Mail", "SendDay", "") = "" Then
                    WriteToIni(Dbfile, "Mail", "SendDay", DateAdd(DateInterval.Day, -1, Now).ToString("yyyy/MM/dd"))
                End If
                ' Joins the combo texts with a colon, so "07" and "30" become "07:30".
                ' SetCommon3Data splits this back into the two combos.
                WriteToIni(Dbfile, "Mail", "Sendtime", cmbSendHH.Text & ":" & cmbSendMM.Text)

                ' The report radios map in reverse order to Level: rdbReport1 is 2, rdbReport2 is
                ' 1 and rdbReport3 is 0. SetCommon3Data uses the same mapping.
                Select Case True
                    Case rdbReport1.Checked
                        WriteToIni(Dbfile, "Mail", "Level", "2")
                    Case rdbReport2.Checked
                        WriteToIni(Dbfile, "Mail", "Level", "1")
                    Case rdbReport3.Checked
                        WriteToIni(Dbfile, "Mail", "Level", "0")
                        ' With reporting off, these writes replace the SendDay and Sendtime values
                        ' just written with empty ones.
                        WriteToIni(Dbfile, "Mail", "SendDay", "")
                        WriteToIni(Dbfile, "Mail", "Sendtime", "")
                End Select

                _AccessLog.WriteLog(AccessLog.AccessLog.enmLogKind.OPERATION, Now(), AccessLog.AccessLog.enmMessageLevel.INFORMATION, System.Reflection.MethodInfo.GetCurrentMethod.DeclaringType.Name, System.Reflection.MethodInfo.GetCurrentMethod.Name, Nothing, Nothing, Nothing, "", "オプション(メール送信設定)設定更新されました。", "", "")

            End If

            ' Reached after Cancel, after a successful Apply, or when Apply is clicked while
            ' neither sender matches. It marks the tab as saved.
            _isOptionChanged(eIsOption.Common3) = False
        Catch ex As Exception
            ' Any exception from validation or INI access is logged, then shown with the class and
            ' method name.
            _AccessLog.WriteLog(AccessLog.AccessLog.enmLogKind.OPERATION, Now(), AccessLog.AccessLog.enmMessageLevel.ERR, System.Reflection.MethodInfo.GetCurrentMethod.DeclaringType.Name, System.Reflection.MethodInfo.GetCurrentMethod.Name, Nothing, Nothing, Nothing, "", ex.Message, "", "")

            MessageBox.Show(Me, System.Reflection.MethodInfo.GetCurrentMethod.ReflectedType.Name & ":" & System.Reflection.MethodInfo.GetCurrentMethod.Name & vbCrLf & ex.Message, _
                    "AirBack エラー", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try

    End Sub

#End Region

#Region "共通データセット"

    ''' <summary>
    ''' Fills the tab's controls from the same per-user INI path that Apply writes. It runs on
    ''' Cancel, so its control changes trigger OptionFourChanged.
    ''' </summary>
    Private Sub SetCommon3Data()
        Try
            Dim Dbdir As String = System.Environment.GetFolderPath(Environment.SpecialFolder.CommonApplicationData) & "\RI\" & System.IO.Path.GetFileNameWithoutExtension(Application.ExecutablePath) & "\" & System.Environment.UserName
            Dim Dbfile As String = System.IO.Path.GetFileNameWithoutExtension(Application.ExecutablePath) & ".ini"
            Dbfile = Path.Combine(Dbdir, Dbfile)
            Dim auth As String

            txtServerName.Text = ReadStringFromIni(Dbfile, "Mail", "SmtpServer", "")
            txtServerPort.Text = ReadStringFromIni(Dbfile, "Mail", "SmtpPort", "")

            auth = ReadStringFromIni(Dbfile, "Mail", "Auth", "")
            ' An Auth value other than "0", "1" or "2", including an empty one, checks no radio
            ' and leaves the credential boxes as they were.
            Select Case auth
                Case "0"
                    rdbSelect1.Checked = True

                    txtSecurityUser.Text = ""
                    txtSecurityPass.Text = ""

                    txtPBSUser.Text = ""
                    txtPBSPass.Text = ""

                Case "1", "2"
                    If auth = "1" Then rdbSelect2.Checked = True
                    If auth = "2" Then rdbSelect3.Checked = True

                    txtSecurityUser.Text = ReadStringFromIni(Dbfile, "Mail", "SmtpUser", "")

                    ' The stored password goes through the same EzCrypt call used when saving,
                    ' again with a buffer of one byte per character and trailing NULs trimmed. An
                    ' empty value skips the call, which avoids indexing an empty array.
                    Dim Pass As String = ReadStringFromIni(Dbfile, "Mail", "SmtpPass", "")
                    If Pass = "" Then
                        txtSecurityPass.Text = ""
                    Else
                        Dim bPass() As Byte
                        ReDim bPass(Pass.Length - 1)
                        CommonVB.CommonFunc.EzCrypt(Pass, bPass(0))
                        txtSecurityPass.Text = System.Text.Encoding.ASCII.GetString(bPass).TrimEnd(Chr(0))
                    End If

                    ' POP fields load only for mode "2". In mode "1" the POP text boxes keep
                    ' whatever they already held.
                    If auth = "2" Then
                        txtPBSServerName.Text = ReadStringFromIni(Dbfile, "Mail", "Pop3Server", "")
                        txtPBSServerPort.Text = ReadStringFromIni(Dbfile, "Mail", "Pop3Port", "")
                        txtPBSUser.Text = ReadStringFromIni(Dbfile, "Mail", "Pop3User", "")

                        Dim PopPass As String = ReadStringFromIni(Dbfile, "Mail", "Pop3Pass", "")
                        If PopPass = "" Then
                            txtPBSPass.Text = ""
                        Else
                            Dim bPass() As Byte
                            ReDim bPass(PopPass.Length - 1)
                            CommonVB.CommonFunc.EzCrypt(PopPass, bPass(0))
                            txtPBSPass.Text = System.Text.Encoding.ASCII.GetString(bPass).TrimEnd(Chr(0))
                        End If
                    End If
            End Select

            Dim mode As String = ReadStringFromIni(Dbfile, "Mail", "ConnectProtect", "")
            ' "0", an empty value and any unrecognised value all select index 0.
            If mode = "0" Then
                Me.cmbSelAttestation.SelectedIndex = 0
            ElseIf mode = "1" Then
                Me.cmbSelAttestation.SelectedIndex = 1
            ElseIf mode = "2" Then
                Me.cmbSelAttestation.SelectedIndex = 2
            Else
                Me.cmbSelAttestation.SelectedIndex = 0
            End If
            txtAddrSend.Text = ReadStringFromIni(Dbfile, "Mail", "FromAddr", "")
            txtAddrRecv1.Text = ReadStringFromIni(Dbfile, "Mail", "ToAddr1", "")
            txtAddrRecv2.Text = ReadStringFromIni(Dbfile, "Mail", "ToAddr2", "")
            txtAddrRecv3.Text = ReadStringFromIni(Dbfile, "Mail", "ToAddr3", "")

            ' If Level is missing or unrecognised, all three report radios keep their current
            ' state.
            Dim Level As String = ReadStringFromIni(Dbfile, "Mail", "Level", "")
            If Level = "2" Then
                rdbReport1.Checked = True
            ElseIf Level = "1" Then
                rdbReport2.Checked = True
            ElseIf Level = "0" Then
                rdbReport3.Checked = True
            End If

            ' "00:00" is passed as the fallback and splits into "00" and "00". An empty stored
            ' Sendtime splits into a single element, so the combos are left unchanged.
            Dim Send_time As String = ReadStringFromIni(Dbfile, "Mail", "Sendtime", "00:00")
            Dim s() As String = Split(Send_time, ":")
            If s IsNot Nothing AndAlso s.Length = 2 Then
                Me.cmbSendHH.Text = s(0)
                Me.cmbSendMM.Text = s(1)
            End If

        Catch ex As Exception
            _AccessLog.WriteLog(AccessLog.AccessLog.enmLogKind.OPERATION, Now(), AccessLog.AccessLog.enmMessageLevel.ERR, System.Reflection.MethodInfo.GetCurrentMethod.DeclaringType.Name, System.Reflection.MethodInfo.GetCurrentMethod.Name, Nothing, Nothing, Nothing, "", ex.Message, "", "")
            MessageBox.Show(Me, System.Reflection.MethodInfo.GetCurrentMethod.ReflectedType.Name & ":" & System.Reflection.MethodInfo.GetCurrentMethod.Name & vbCrLf & ex.Message, _
                    "AirBack エラー", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub
#End Region

#Region "PORT ENTER"

    ''' <summary>
    ''' Rejects any typed character that is not 0–9 or Backspace by marking it handled. It filters
    ''' key presses only.
    ''' </summary>
    Private Sub txtPort_KeyPress(sender As Object, e As System.Windows.Forms.KeyPressEventArgs) Handles txtPBSServerPort.KeyPress, txtServerPort.KeyPress

        If (e.KeyChar < "0"c Or e.KeyChar > "9"c) And CStr(e.KeyChar) <> ControlChars.Back Then
            e.Handled = True
        End If

    End Sub

#End Region

    '画面サイズが変更
    Private Sub PanelHome_SizeChanged(sender As Object, e As System.EventArgs) Handles PanelHome.SizeChanged
        ' Keeps PanelEx 2 pixels below the settings grid and lblInfo2 2 pixels above PanelDrives
        ' whenever the home panel is resized.
        PanelEx.Top = dgvInfoBackupSetting.Top + dgvInfoBackupSetting.Height + 2
        lblInfo2.Top = PanelDrives.Top - lblInfo2.Height - 2
    End Sub

#Region "オプション 4番目設定項目が変更された"

    '画面設定項目が変更される
    Private Sub OptionFourChanged(sender As Object, e As System.EventArgs) Handles txtServerName.TextChanged, _
                        txtServerPort.TextChanged, _
                    txtSecurityUser.TextChanged, _
                    txtSecurityPass.TextChanged, _
                    txtPBSServerName.TextChanged, _
                    txtPBSServerPort.TextChanged, _
                    txtPBSUser.TextChanged, _
                    txtPBSPass.TextChanged, _
                    txtAddrSend.TextChanged, _
                    txtAddrRecv1.TextChanged, _
                    txtAddrRecv2.TextChanged, _
                    txtAddrRecv3.TextChanged, _
                    cmbSelAttestation.SelectedIndexChanged, _
                    cmbSendHH.SelectedIndexChanged, _
                    cmbSendMM.SelectedIndexChanged, _
                    rdbSelect1.CheckedChanged, _
                    rdbSelect2.CheckedChanged, _
                    rdbSelect3.CheckedChanged, _
                    rdbReport1.CheckedChanged, _
                    rdbReport2.CheckedChanged, _
                    rdbReport3.CheckedChanged

        ' Any edit on this tab marks Common3 as changed. The Cancel/Apply handler clears it again.
        _isOptionChanged(eIsOption.Common3) = True

        ' Only the server name and port, the three recipients and the auth radios invalidate a
        ' passed test. Changes to the sender address, passwords, POP fields or protection mode
        ' keep the LightGreen state.
        If sender Is txtServerName Or sender Is txtServerPort Then
            btnSendTest.BackColor = _ColorBtnSend
        End If

        If sender Is txtAddrRecv1 Or sender Is txtAddrRecv2 Or sender Is txtAddrRecv3 Then
            btnSendTest.BackColor = _ColorBtnSend
        End If

        If sender Is rdbSelect1 Or sender Is rdbSelect2 Or sender Is rdbSelect3 Then
            btnSendTest.BackColor = _ColorBtnSend
        End If

        Select Case True
            Case sender Is rdbReport1, sender Is rdbReport2
                If rdbReport1.Checked Or rdbReport2.Checked Then
                    cmbSendHH.Enabled = True
                    cmbSendMM.Enabled = True
                End If

            ' Choosing no reporting clears both time combos to -1 and disables them. Leaving
            ' rdbReport3 re-enables them.
            Case sender Is rdbReport3
                If rdbReport3.Checked Then
                    cmbSendHH.SelectedIndex = -1
                    cmbSendMM.SelectedIndex = -1
                End If

                cmbSendHH.Enabled = Not rdbReport3.Checked
                cmbSendMM.Enabled = Not rdbReport3.Checked

        End Select

    End Sub

#End Region

    ''' <summary>
    ''' Runs a real test mail with the current settings. A "0" result turns the button LightGreen,
    ''' which Apply requires before it saves scheduled reporting.
    ''' </summary>
    Private Sub btnSendTest_Click(sender As System.Object, e As System.EventArgs) Handles btnSendTest.Click
        Try
            If CheckAllMailAddress() = False Then
                Return
            End If

            Me.Cursor = Cursors.WaitCursor
            Dim mailInfoFile As String = ""
            ' After this call mailInfoFile holds the file's path and is passed to SendMail. It is
            ' deleted only when the send returns "0"; a failed send leaves the file in place.
            If MakeMailInfoFile(_SetPath, _LogPath, mailInfoFile) = False Then
                Me.Cursor = Cursors.Default
                Return
            End If

            ' SendMail returns a status string in which "0" means success. Any other value resets
            ' the button colour so that Apply stays blocked.
            Dim ret As String = SendMail(mailInfoFile)

            Me.Cursor = Cursors.Default

            If ret = "0" Then
                IO.File.Delete(mailInfoFile)
                Me.btnSendTest.BackColor = Color.LightGreen

                MessageBox.Show(Me, "テストメール送信に成功しました。", "AirBack 情報", MessageBoxButtons.OK, MessageBoxIcon.Information)
            Else
                Me.btnSendTest.BackColor = _ColorBtnSend
                MessageBox.Show(Me, "テストメール送信に失敗しました。", "AirBack エラー", MessageBoxButtons.OK, MessageBoxIcon.Error)
            End If
        Catch ex As Exception
            ' Exceptions here are only written to the access log. No message box is shown.
            _AccessLog.WriteLog(AccessLog.AccessLog.enmLogKind.OPERATION, Now(), AccessLog.AccessLog.enmMessageLevel.ERR, System.Reflection.MethodInfo.GetCurrentMethod.DeclaringType.Name, System.Reflection.MethodInfo.GetCurrentMethod.Name, Nothing, Nothing, Nothing, "", ex.Message, "", "")
        End Try
    End Sub

End Class
