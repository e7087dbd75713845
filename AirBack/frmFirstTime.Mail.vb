' Handles the mail step and the summary step of the first-time setup form. The three rdbSelect
' buttons choose an SMTP authentication level and enable the matching group boxes. The test-send
' button checks the fields that level needs, then the addresses through CheckAllMailAddress.
' MakeMailInfoFile writes everything to a dated XML file under _TmpPath, and that file's path goes
' to SendMail. SetInfoOfNodesToSet turns tree nodes into per-kind clsSetting entries, and
' SetLastInfo copies the choices from the form's controls into the summary labels.
Imports System.IO
Imports CommonVB
Imports ReadWriteXML.ReadWriteConfigXML
Imports ReadWriteXML.ReadWriteIncXML
Imports System.Management
Imports System.Net.Mail
Imports System.Security.AccessControl
Imports SetBackupTo.SetBackupTo

Partial Public Class frmFirstTime
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Members take the values 0 through 5 in declaration order, so ManagePanel3 is 1 and
    ''' ManagePanel7 is 5; any code that converts these to numbers gets the position, not the digit
    ''' in the name.
    ''' </summary>
    Private Enum enmPage
        ManagePanel1
        ManagePanel3
        ManagePanel4
        ManagePanel5
        ManagePanel6
        ManagePanel7
    End Enum

    ''' <summary>
    ''' One handler serves all three buttons. Each branch acts only when its sender became checked,
    ''' because the button being unchecked raises CheckedChanged too. Level 1 disables both boxes,
    ''' level 2 enables only grpBoxSMTP82, and level 3 enables both, so grpBoxSMTP83 is never
    ''' enabled while grpBoxSMTP82 is disabled.
    ''' </summary>
    Private Sub rdbSelect_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles rdbSelect1.CheckedChanged, rdbSelect2.CheckedChanged, rdbSelect3.CheckedChanged
        Select Case True
            Case sender Is rdbSelect1
                If rdbSelect1.Checked Then
                    grpBoxSMTP82.Enabled = False
                    grpBoxSMTP83.Enabled = False
                End If

            Case sender Is rdbSelect2
                If rdbSelect2.Checked Then
                    grpBoxSMTP82.Enabled = True
                    grpBoxSMTP83.Enabled = False
                End If

            Case sender Is rdbSelect3
                If rdbSelect3.Checked Then
                    grpBoxSMTP82.Enabled = True
                    grpBoxSMTP83.Enabled = True
                End If
        End Select
    End Sub

    ''' <summary>
    ''' Validation stops at the first empty field, focusing it and warning. Server name and port are
    ''' always required, and the other required fields depend on the level. The two password boxes
    ''' are never checked.
    ''' </summary>
    Private Sub btnSendTest_Click(sender As System.Object, e As System.EventArgs) Handles btnSendTest.Click
        Try
            If txtServerName.Text.Trim() = "" Then
                txtServerName.Focus()
                MessageBox.Show(Me, "SMTPサーバを入力してください。", "AirBack 注意", MessageBoxButtons.OK, MessageBoxIcon.Warning)
                Exit Sub
            End If
            If txtServerPort.Text.Trim() = "" Then
                txtServerPort.Focus()
                MessageBox.Show(Me, "SMTPポート番号を入力してください。", "AirBack 注意", MessageBoxButtons.OK, MessageBoxIcon.Warning)
                Exit Sub
            End If

            ' Select Case True runs the first branch whose condition is True. With rdbSelect1
            ' checked no branch matches, so no user or POP fields are required.
            Select Case True
                Case rdbSelect2.Checked
                    If txtSecurityUser.Text.Trim() = "" Then
                        txtSecurityUser.Focus()
                        MessageBox.Show(Me, "SMTPユーザ名を入力してください。", "AirBack 注意", MessageBoxButtons.OK, MessageBoxIcon.Warning)
                        Exit Sub
                    End If
                    If cmbSelAttestation.SelectedIndex < 0 Then
                        cmbSelAttestation.Focus()
                        MessageBox.Show(Me, "接続の保護を選択してください。", "AirBack 注意", MessageBoxButtons.OK, MessageBoxIcon.Warning)
                        Exit Sub
                    End If

                Case rdbSelect3.Checked
                    If txtPBSServerName.Text.Trim() = "" Then
                        txtPBSServerName.Focus()
                        MessageBox.Show(Me, "受信サーバを入力してください。", "AirBack 注意", MessageBoxButtons.OK, MessageBoxIcon.Warning)
                        Exit Sub
                    End If
                    If txtPBSServerPort.Text.Trim() = "" Then
                        txtPBSServerPort.Focus()
                        MessageBox.Show(Me, "POPポート番号を入力してください。", "AirBack 注意", MessageBoxButtons.OK, MessageBoxIcon.Warning)
                        Exit Sub
                    End If
                    If txtPBSUser.Text.Trim() = "" Then
                        txtPBSUser.Focus()
                        MessageBox.Show(Me, "POPユーザ名を入力してください。", "AirBack 注意", MessageBoxButtons.OK, MessageBoxIcon.Warning)
                        Exit Sub
                    End If
            End Select

            ' The address check runs only after every server field has passed, so a user who
            ' leaves both kinds of field empty is told about the server fields first.
            If CheckAllMailAddress() = False Then
                Exit Sub
            End If

            Me.Cursor = Cursors.WaitCursor

            Dim tmpPathFile As String = ""
            ' MakeMailInfoFile logs its own failure and returns False without a message, so this
            ' path only restores the cursor and leaves.
            If MakeMailInfoFile(_SetPath, _LogPath, tmpPathFile) = False Then
                Me.Cursor = Cursors.Default
                Exit Sub
            End If

            Dim ret As String = SendMail(tmpPathFile)

            Me.Cursor = Cursors.Default

            ' A return of "0" is taken as success. Only then is the XML file deleted and the
            ' button colored light green. Any other value resets the button to defColor and keeps
            ' the file.
            If ret = "0" Then
                File.Delete(tmpPathFile)
                btnSendTest.BackColor = Color.LightGreen
                MessageBox.Show(Me, "テストメール送信に成功しました。", "AirBack 情報", MessageBoxButtons.OK, MessageBoxIcon.Information)
            Else
                btnSendTest.BackColor = defColor
                MessageBox.Show(Me, "テストメール送信に失敗しました。", "AirBack エラー", MessageBoxButtons.OK, MessageBoxIcon.Error)
            End If

        Catch ex As Exception
            ' Exceptions here are written to the access log only; the user sees no message.
            _AccessLog.WriteLog(AccessLog.AccessLog.enmLogKind.OPERATION, Now, AccessLog.AccessLog.enmMessageLevel.ERR, Reflection.MethodBase.GetCurrentMethod().DeclaringType.Name, Reflection.MethodBase.GetCurrentMethod().Name, 0, 0, 0, "", ex.Message, "", "")
        End Try
    End Sub

    ''' <summary>
    ''' Builds the XML settings file that SendMail reads and returns its full path through paraFile.
    ''' The name is "sendmail_" plus the date in yyyyMMdd form, so a second test on the same day
    ''' replaces the earlier file, which is deleted first.
    ''' </summary>
    Private Function MakeMailInfoFile(ByVal pathSet As String, ByVal pathLog As String, ByRef paraFile As String) As Boolean

        Try
            Dim tmpPathFile As String
            tmpPathFile = Path.Combine(_TmpPath, "sendmail_" & Now.ToString("yyyyMMdd") & ".xml")
            If File.Exists(tmpPathFile) Then
                File.Delete(tmpPathFile)
            End If
            Dim Temp1 As String
            ' The document is saved to a new system temp file and then renamed to the dated name,
            ' so the dated file appears only after the save has finished.
            Temp1 = Path.GetTempFileName
            Dim xmlCode As System.Text.Encoding = System.Text.Encoding.GetEncoding("utf-8")
            Dim myDoc As Xml.XmlDataDocument = New Xml.XmlDataDocument()
            ' BodyName of the UTF-8 encoding supplies the encoding label written in the XML
            ' declaration.
            Dim myDeclaration As Xml.XmlDeclaration = myDoc.CreateXmlDeclaration("1.0", xmlCode.BodyName, Nothing)
            Dim myRoot As Xml.XmlElement = myDoc.CreateElement("Config")
            myDoc.AppendChild(myDeclaration)
            myDoc.AppendChild(myRoot)

            Dim myNode As Xml.XmlElement

            myNode = myDoc.CreateElement("logdir")
            myRoot.AppendChild(myNode)
            myNode.AppendChild(myDoc.CreateTextNode(pathLog))

            '##################################################################
            myNode = myDoc.CreateElement("auth")                     '###
            myRoot.AppendChild(myNode)                               '###
            ' auth records the level as 0, 1 or 2 for rdbSelect1, rdbSelect2 or rdbSelect3. If
            ' none is checked it falls back to 0, the same as level 1.
            Select Case True
                Case rdbSelect1.Checked
                    myNode.AppendChild(myDoc.CreateTextNode("0"))
                Case rdbSelect2.Checked
                    myNode.AppendChild(myDoc.CreateTextNode("1"))
                Case rdbSelect3.Checked
                    myNode.AppendChild(myDoc.CreateTextNode("2"))
                Case Else
                    myNode.AppendChild(myDoc.CreateTextNode("0"))
            End Select
            myNode = myDoc.CreateElement("smtpserver")               '###
            myRoot.AppendChild(myNode)                               '###
            myNode.AppendChild(myDoc.CreateTextNode(txtServerName.Text))
            myNode = myDoc.CreateElement("smtpport")                 '###
            myRoot.AppendChild(myNode)                               '###
            myNode.AppendChild(myDoc.CreateTextNode(txtServerPort.Text))
            ' User, password and connect_protect are written only for levels 2 and 3. An empty
            ' user or password box leaves its element out entirely instead of writing an empty
            ' one.
            If rdbSelect2.Checked Or rdbSelect3.Checked Then
                If txtSecurityUser.Text <> "" Then
                    myNode = myDoc.CreateElement("smtpuser")             '###
                    myRoot.AppendChild(myNode)                           '###
                    myNode.AppendChild(myDoc.CreateTextNode(txtSecurityUser.Text))
                End If
                If txtSecurityPass.Text <> "" Then
                    myNode = myDoc.CreateElement("smtppassword")         '###
                    myRoot.AppendChild(myNode)                           '###
                    If (txtSecurityPass.Text.Length > 0) Then
                        ' Buf has one byte per password character and goes to CommonFunc.EzCrypt
                        ' through its first element. The bytes are read back as ASCII, and
                        ' trailing null characters are trimmed, so zero bytes left at the end do
                        ' not reach the XML.
                        Dim Buf(txtSecurityPass.Text.Length - 1) As Byte
                        CommonFunc.EzCrypt(txtSecurityPass.Text, Buf(0))
                        myNode.AppendChild(myDoc.CreateTextNode(System.Text.Encoding.ASCII.GetString(Buf).TrimEnd(vbNullChar)))
                    End If
                End If
                myNode = myDoc.CreateElement("connect_protect")          '###
                myRoot.AppendChild(myNode)                               '###
                ' Stores the combo's index as text. Level 3 does not check the selection before
                ' sending, so an unselected combo writes "-1".
                myNode.AppendChild(myDoc.CreateTextNode(cmbSelAttestation.SelectedIndex.ToString()))
                ' POP3 elements are added only at level 3, each one only when its box is not
                ' empty; the same buffer handling as the SMTP password applies to the POP3
                ' password.
                If rdbSelect3.Checked Then
                    If txtPBSServerName.Text <> "" Then
                        myNode = myDoc.CreateElement("pop3server")       '###
                        myRoot.AppendChild(myNode)                       '###
                        myNode.AppendChild(myDoc.CreateTextNode(txtPBSServerName.Text))
                    End If
                    If txtPBSServerPort.Text <> "" Then
                        myNode = myDoc.CreateElement("pop3port")         '###
                        myRoot.AppendChild(myNode)                       '###
                        myNode.AppendChild(myDoc.CreateTextNode(txtPBSServerPort.Text))
                    End If
                    If txtPBSUser.Text <> "" Then
                        myNode = myDoc.CreateElement("pop3user")         '###
                        myRoot.AppendChild(myNode)                       '###
                        myNode.AppendChild(myDoc.CreateTextNode(txtPBSUser.Text))
                    End If
                    If txtPBSPass.Text <> "" Then
                        myNode = myDoc.CreateElement("pop3password")     '###
                        myRoot.AppendChild(myNode)                       '###
                        If (txtPBSPass.Text.Length > 0) Then
                            Dim Buf(txtPBSPass.Text.Length - 1) As Byte
                            CommonFunc.EzCrypt(txtPBSPass.Text, Buf(0))
                            myNode.AppendChild(myDoc.CreateTextNode(System.Text.Encoding.ASCII.GetString(Buf).TrimEnd(vbNullChar)))
                        End If
                    End If
                End If
            End If
            '##################################################################
            If txtAddrSend.Text <> "" Then
                ' Each address element is written only when its box has text, so blank recipient
                ' slots leave gaps: with only txtAddrRecv2 filled, the file holds from and to2 but
                ' no to1 or to3.
                myNode = myDoc.CreateElement("from")             '###
                myRoot.AppendChild(myNode)                       '###
                myNode.AppendChild(myDoc.CreateTextNode(txtAddrSend.Text))
            End If
            If txtAddrRecv1.Text <> "" Then
                myNode = myDoc.CreateElement("to1")              '###
                myRoot.AppendChild(myNode)                       '###
                myNode.AppendChild(myDoc.CreateTextNode(txtAddrRecv1.Text))
            End If
            If txtAddrRecv2.Text <> "" Then
                myNode = myDoc.CreateElement("to2")              '###
                myRoot.AppendChild(myNode)                       '###
                myNode.AppendChild(myDoc.CreateTextNode(txtAddrRecv2.Text))
            End If
            If txtAddrRecv3.Text <> "" Then
                myNode = myDoc.CreateElement("to3")              '###
                myRoot.AppendChild(myNode)                       '###
                myNode.AppendChild(myDoc.CreateTextNode(txtAddrRecv3.Text))
            End If

            ' Subject and body are fixed test texts; nothing from the form goes into them.
            myNode = myDoc.CreateElement("subject")
            myRoot.AppendChild(myNode)
            myNode.AppendChild(myDoc.CreateTextNode("Air Back 2 for PC からのテストメール"))

            myNode = myDoc.CreateElement("body")
            myRoot.AppendChild(myNode)

            myNode.AppendChild(myDoc.CreateTextNode("本メールはAir Back 2 for PC からのテスト送信です。"))
            myDoc.Save(Temp1)

            ' Rename moves the saved temp file to the dated path. paraFile is set only after that
            ' move succeeds, so on failure the caller's variable keeps its old value.
            Rename(Temp1, tmpPathFile)
            paraFile = tmpPathFile
            Return True

        Catch ex As Exception
            ' Any failure in building, saving or renaming is logged and reported as False to the
            ' caller.
            _AccessLog.WriteLog(AccessLog.AccessLog.enmLogKind.OPERATION, Now, AccessLog.AccessLog.enmMessageLevel.ERR, Reflection.MethodBase.GetCurrentMethod().DeclaringType.Name, Reflection.MethodBase.GetCurrentMethod().Name, 0, 0, 0, "", ex.Message, "", "")
            Return False
        End Try
    End Function

    ''' <summary>
    ''' Checks run in a fixed order and stop at the first failure with a warning and focus: sender
    ''' present, at least one recipient present, sender format, then the format of each non-empty
    ''' recipient from 1 to 3.
    ''' </summary>
    Private Function CheckAllMailAddress() As Boolean
        If txtAddrSend.Text.Trim() = "" Then
            MessageBox.Show(Me, "送信用メールアドレスを入力してください。", "AirBack 注意", MessageBoxButtons.OK, MessageBoxIcon.Warning)
            txtAddrSend.Focus()
            Return False
        End If
        If txtAddrRecv1.Text.Trim() = "" And txtAddrRecv2.Text.Trim() = "" And txtAddrRecv3.Text.Trim() = "" Then
            MessageBox.Show(Me, "受信用メールアドレスを、最低１個入力してください。", "AirBack 注意", MessageBoxButtons.OK, MessageBoxIcon.Warning)
            ' All three boxes are empty when this line is reached, so the first branch matches and
            ' focus goes to txtAddrRecv1.
            If txtAddrRecv1.Text.Trim() = "" Then
                txtAddrRecv1.Focus()
            ElseIf txtAddrRecv2.Text.Trim() = "" Then
                txtAddrRecv2.Focus()
            ElseIf txtAddrRecv3.Text.Trim() = "" Then
                txtAddrRecv3.Focus()
            End If
            Return False
        End If

        ' The sender is passed to CheckMailAddress untrimmed, while the recipients below are
        ' trimmed first.
        If CommonFunc.CheckMailAddress(txtAddrSend.Text) = False Then
            MessageBox.Show(Me, "送信者メールアドレスを正しく入力してください。", "AirBack 警告", MessageBoxButtons.OK, MessageBoxIcon.Warning)
            txtAddrSend.Focus()
            Return False
        End If
        ' AndAlso skips the format check for an empty recipient box, so empty slots are allowed as
        ' long as one box is filled.
        If txtAddrRecv1.Text.Trim() <> "" AndAlso CommonFunc.CheckMailAddress(txtAddrRecv1.Text.Trim()) = False Then
            MessageBox.Show(Me, "宛先メールアドレスを正しく入力してください。", "AirBack 警告", MessageBoxButtons.OK, MessageBoxIcon.Warning)
            txtAddrRecv1.Focus()
            Return False
        End If
        If txtAddrRecv2.Text.Trim() <> "" AndAlso CommonFunc.CheckMailAddress(txtAddrRecv2.Text.Trim()) = False Then
            MessageBox.Show(Me, "宛先メールアドレスを正しく入力してください。", "AirBack 警告", MessageBoxButtons.OK, MessageBoxIcon.Warning)
            txtAddrRecv2.Focus()
            Return False
        End If

        If txtAddrRecv3.Text.Trim() <> "" AndAlso CommonFunc.CheckMailAddress(txtAddrRecv3.Text.Trim()) = False Then
            MessageBox.Show(Me, "宛先メールアドレスを正しく入力してください。", "AirBack 警告", MessageBoxButtons.OK, MessageBoxIcon.Warning)
            txtAddrRecv3.Focus()
            Return False
        End If
        Return True
    End Function

    ''' <summary>
    ''' Shared by both port boxes. Keys other than the digits 0 to 9 and backspace are swallowed by
    ''' setting Handled. Only typed keys pass through this filter.
    ''' </summary>
    Private Sub txtPort_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtServerPort.KeyPress, txtPBSServerPort.KeyPress

        If (e.KeyChar < "0"c Or e.KeyChar > "9"c) And _
            e.KeyChar <> vbBack Then

            '入力された文字を無効にする
            e.Handled = True
        End If
    End Sub

    ''' <summary>
    ''' Walks the direct children of NodeRoot and matches each node's Name to an enmBackupKind name.
    ''' It writes a new clsSetting in DForD mode into tSeparate.tSetting at the index of that kind.
    ''' It returns how many children are checked: for example, checked MD and Mail nodes with an
    ''' unchecked MM node give 2, and all three slots are filled.
    ''' </summary>
    Private Function SetInfoOfNodesToSet(ByVal NodeRoot As TreeNode, ByRef tSeparate As clsSeparateSettings) As Integer
        Try
            Dim tBackupKind As CommonFunc.enmBackupKind
            Dim cnt As Integer = 0
            Dim idx As Integer
            Dim val As String = ""
            ' A child whose Name matches no case keeps the idx, kind and val of the previous
            ' child; for the first child these are 0, the enum default and an empty string.
            For Each tChild As TreeNode In NodeRoot.Nodes
                Select Case tChild.Name
                    ' BackupObject comes from val: MD, MM and Mail store "DT", "MD" and "MM",
                    ' while MP and MV store their own names.
                    Case CommonFunc.enmBackupKind.MD.ToString
                        idx = CommonFunc.enmBackupKind.MD
                        tBackupKind = CommonFunc.enmBackupKind.MD
                        val = "DT"
                    Case CommonFunc.enmBackupKind.MM.ToString
                        idx = CommonFunc.enmBackupKind.MM
                        tBackupKind = CommonFunc.enmBackupKind.MM
                        val = "MD"
                    Case CommonFunc.enmBackupKind.Mail.ToString
                        idx = CommonFunc.enmBackupKind.Mail
                        tBackupKind = CommonFunc.enmBackupKind.Mail
                        val = "MM"
                    Case CommonFunc.enmBackupKind.MP.ToString
                        idx = CommonFunc.enmBackupKind.MP
                        tBackupKind = CommonFunc.enmBackupKind.MP
                        val = "MP"
                    Case CommonFunc.enmBackupKind.MV.ToString
                        idx = CommonFunc.enmBackupKind.MV
                        tBackupKind = CommonFunc.enmBackupKind.MV
                        val = "MV"
                End Select
                Dim tSetting As New ReadWriteXML.ReadWriteConfigXML.clsSetting
                tSetting.Initialize(tBackupKind, False)
                tSetting.IsDoAct = tChild.Checked
                tSetting.BackupObject = val
                tSetting.BackupMode = CommonFunc.enmBackupMode.DForD
                tSetting.logPrefix = ""
                If tChild.Checked Then
                    cnt += 1
                End If
                tSeparate.tSetting(idx) = tSetting.CloneCopy()
            Next

            Return cnt

        Catch ex As Exception
            _AccessLog.WriteLog(AccessLog.AccessLog.enmLogKind.OPERATION, Now, AccessLog.AccessLog.enmMessageLevel.ERR, Reflection.MethodBase.GetCurrentMethod().DeclaringType.Name, Reflection.MethodBase.GetCurrentMethod().Name, 0, 0, 0, "", ex.Message, "", "")
            MessageBox.Show(Me, System.Reflection.MethodBase.GetCurrentMethod().ReflectedType.Name & ":" & System.Reflection.MethodBase.GetCurrentMethod().Name & vbCrLf & ex.Message, "AirBack エラー", MessageBoxButtons.OK, MessageBoxIcon.Error)
            Return 0
        End Try
    End Function

    ''' <summary>
    ''' Fills the summary page from controls set on earlier pages. It only reads them and changes no
    ''' settings.
    ''' </summary>
    Private Sub SetLastInfo()
        Try
            lblDisp71.Text = txtFolder.Text

            listBoxSave.Items.Clear()

            ' The list is rebuilt from SetBackupFromEasy for both tree views, so repeated visits
            ' do not duplicate entries.
            Dim lstRet As List(Of String) = SetBackupFromEasy.GetBackupItemsForEasy(SetBackupFrom2.SetBackupFrom2.enmKindTreeView.Both)
            For i As Integer = 0 To lstRet.Count - 1
                listBoxSave.Items.Add(lstRet(i))
            Next

            If chbCompress.Checked Then lblDisp73.Text = "する" Else lblDisp73.Text = "しない"
            If chbEncryption.Checked Then lblDisp74.Text = "する" Else lblDisp74.Text = "しない"
            ' Only indexes 0 and 1 are mapped. Any other index, including -1, leaves lblDisp75
            ' with its previous text.
            Select Case cmbGeneration.SelectedIndex
                Case 0 : lblDisp75.Text = "しない"
                Case 1 : lblDisp75.Text = "する"
            End Select

            ' Appends the generation count, for example a value of 3 gives "する (3世代)".
            If cmbGeneration.SelectedIndex = 1 Then
                lblDisp75.Text &= " (" & Convert.ToInt32(numUpDwGeneration.Value).ToString & "世代)"
            End If

            ' If neither delete mode is checked, lblDisp76 and lblDisp77 keep their earlier text;
            ' the same holds for lblDisp78 below when no report button is checked.
            Select Case True
                Case rdbModeDelete1.Checked
                    lblDisp76.Text = rdbModeDelete1.Text
                    lblDisp77.Text = ""
                Case rdbModeDelete2.Checked
                    lblDisp76.Text = rdbModeDelete2.Text
                    If chbLeaveGen.Checked Then lblDisp77.Text = "世代を残す" Else lblDisp77.Text = "世代を残さない"
            End Select

            Select Case True
                Case rdbReport1.Checked
                    lblDisp78.Text = "毎日送信する"
                Case rdbReport2.Checked
                    lblDisp78.Text = "異常があった日のみ送信する"
                Case rdbReport3.Checked
                    lblDisp78.Text = "送信しない"
            End Select

        Catch ex As Exception
            _AccessLog.WriteLog(AccessLog.AccessLog.enmLogKind.OPERATION, Now, AccessLog.AccessLog.enmMessageLevel.ERR, Reflection.MethodBase.GetCurrentMethod().DeclaringType.Name, Reflection.MethodBase.GetCurrentMethod().Name, 0, 0, 0, "", ex.Message, "", "")
            MessageBox.Show(Me, System.Reflection.MethodBase.GetCurrentMethod().ReflectedType.Name & ":" & System.Reflection.MethodBase.GetCurrentMethod().Name & vbCrLf & ex.Message, "AirBack エラー", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub

    ''' <summary>
    ''' Runs on both check and uncheck and always enables the time combos, so leaving rdbReport1 for
    ''' rdbReport3 relies on rdbReport3's handler to disable them.
    ''' </summary>
    Private Sub rdbReport1_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles rdbReport1.CheckedChanged
        cmbSendHH.Enabled = True
        cmbSendMM.Enabled = True
    End Sub

    Private Sub rdbReport2_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles rdbReport2.CheckedChanged
        cmbSendHH.Enabled = True
        cmbSendMM.Enabled = True
    End Sub

    ''' <summary>
    ''' Enables the combos from rdbReport3's own state, so moving to rdbReport3 disables them and
    ''' moving away enables them, whichever handler runs last.
    ''' </summary>
    Private Sub rdbReport3_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles rdbReport3.CheckedChanged
        cmbSendHH.Enabled = (rdbReport3.Checked = False)
        cmbSendMM.Enabled = (rdbReport3.Checked = False)
    End Sub

End Class
