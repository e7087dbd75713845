' Defines the home form's screen-mode, startup-mode and option-index enums, and two helpers for
' its mail settings. MakeMailInfoFile reads the mail controls (authentication radio buttons,
' server, port, credentials and addresses) and writes them as a Config XML file in _TmpPath. The
' file also carries a fixed test subject and body, and its path is returned through paraFile.
' CheckAllMailAddress validates the sender box and the three recipient boxes, warning about and
' focusing the first bad field. MakeMailInfoFile checks none of the addresses itself, so it writes
' whatever the boxes hold.
Imports System.Xml
Imports GrapeCity.Win.PlusPak
Imports CommonVB
Partial Public Class frmHome
    Inherits System.Windows.Forms.Form

    'デリゲートの定義。
    Public Delegate Sub AddDelegateKickTmr()

#Region " Windowsフォーム デザイナで生成されたコード "

#End Region

    ''' <summary>
    ''' Values run from 0 to 5 in declaration order, so OptionMode3 is 4 and OptionMode4 is 5; code
    ''' comparing stored integers must use these numbers, not the digits in the names.
    ''' </summary>
    Private Enum enmScrMode
        'その他モード
        OtherMode = 0
        'バックアップ準備中1
        BackupMode1 = 1
        'バックアップ準備中2
        BackupMode2 = 2
        'オプション設定(1)
        OptionMode1 = 3
        'オプション設定(3)
        OptionMode3 = 4
        'オプション設定(4)
        OptionMode4 = 5
    End Enum

    ''' <summary>
    ''' 起動モード（My.Settings.ActMode）。0 は初回設定が済んでいない状態
    ''' </summary>
    Friend Enum enmActMode
        'ウィザード未完了
        FirstTime = 0
        '通常
        Normal = 1
    End Enum

    ''' <summary>
    ''' _isOptionChanged の添字（共通設定／パフォーマンス／レポートメール）
    ''' </summary>
    Private Enum eIsOption
        ''' <summary>
        ''' The members are contiguous from 0, so they index positions 0, 1 and 2; a new group needs
        ''' the next free index.
        ''' </summary>
        Common1 = 0
        Common2 = 1
        Common3 = 2
    End Enum

    ''' <summary>
    ''' Input動作設定XML
    ''' </summary>
    ''' <param name="pathSet">check 設定値格納パス</param>
    ''' <param name="pathLog">check ログディレクトリパス</param>
    ''' <param name="paraFile">checknoerror ファイル（出力パス）</param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Private Function MakeMailInfoFile(ByVal pathSet As String, ByVal pathLog As String, ByRef paraFile As String) As Boolean
        ' Any exception from building, saving or moving the file lands in the Catch, which logs it
        ' and returns False with paraFile left as the caller passed it.
        Try
            Dim xmlNew As System.Xml.XmlElement
            Dim pathWorkFile As String
            Dim xmlDecl As System.Xml.XmlDeclaration
            Dim xmlDoc As System.Xml.XmlDataDocument
            Dim xmlenc As System.Text.Encoding
            Dim fileOut As String
            Dim xmlNode As System.Xml.XmlElement
            Dim para() As Byte
            Dim para1() As Byte

            ' The name carries the current day as yyyyMMdd, so every run on one day targets the
            ' same file; the old one is deleted first because Rename throws when the target
            ' already exists.
            fileOut = System.IO.Path.Combine(_TmpPath, "sendmail_" + Now.ToString("yyyyMMdd") + ".xml")
            If (System.IO.File.Exists(fileOut) = True) Then
                System.IO.File.Delete(fileOut)
            End If

            ' The document is saved to a fresh temp file, and fileOut is only created by the final
            ' move, after the save has finished.
            pathWorkFile = System.IO.Path.GetTempFileName()
            ' BodyName of UTF-8 is "utf-8", which becomes the encoding attribute of the XML
            ' declaration.
            xmlenc = System.Text.Encoding.GetEncoding("utf-8")

            'XmlDataDocumentオブジェクトの作成
            xmlDoc = New System.Xml.XmlDataDocument()
            'XML宣言の作成
            xmlDecl = xmlDoc.CreateXmlDeclaration("1.0", xmlenc.BodyName, Nothing)

            'Config要素を作成
            xmlNode = xmlDoc.CreateElement("Config")

            'ルート要素の追加
            xmlDoc.AppendChild(xmlDecl)
            ' The declaration is appended before the root so it stays the document's first node.
            xmlDoc.AppendChild(xmlNode)


            'log
            xmlNew = xmlDoc.CreateElement("logdir")
            xmlNode.AppendChild(xmlNew)
            xmlNew.AppendChild(xmlDoc.CreateTextNode(pathLog))

            '認証しない: 0、SMTP-AUTH: 1 、POP Before SMTP: 2
            xmlNew = xmlDoc.CreateElement("auth")
            xmlNode.AppendChild(xmlNew)

            ' Select Case True takes the first radio button that is checked; with none checked,
            ' auth falls back to 0, the same as no authentication.
            Select Case True
                Case rdbSelect1.Checked
                    '認証しない
                    xmlNew.AppendChild(xmlDoc.CreateTextNode("0"))
                Case rdbSelect2.Checked
                    'SMTP-AUTH
                    xmlNew.AppendChild(xmlDoc.CreateTextNode("1"))
                Case rdbSelect3.Checked
                    'POP Before SMTP
                    xmlNew.AppendChild(xmlDoc.CreateTextNode("2"))
                Case Else
                    '認証しない
                    xmlNew.AppendChild(xmlDoc.CreateTextNode("0"))
            End Select

            'SMTPサーバー
            xmlNew = xmlDoc.CreateElement("smtpserver")
            xmlNode.AppendChild(xmlNew)
            ' Server and port are written as raw text, even when empty, with no numeric check on
            ' the port.
            xmlNew.AppendChild(xmlDoc.CreateTextNode(Me.txtServerName.Text))

            'SMTPサーバーポート
            xmlNew = xmlDoc.CreateElement("smtpport")
            xmlNode.AppendChild(xmlNew)
            xmlNew.AppendChild(xmlDoc.CreateTextNode(Me.txtServerPort.Text))

            'ユーザー名
            If rdbSelect2.Checked Or rdbSelect3.Checked Then
                ' Credentials and connect_protect are written only for SMTP-AUTH or POP before
                ' SMTP; an empty user or password box omits its element instead of writing an
                ' empty one.
                If Me.txtSecurityUser.Text <> "" Then
                    xmlNew = xmlDoc.CreateElement("smtpuser")
                    xmlNode.AppendChild(xmlNew)
                    xmlNew.AppendChild(xmlDoc.CreateTextNode(Me.txtSecurityUser.Text))
                End If

                'パスワード
                If Me.txtSecurityPass.Text <> "" Then
                    xmlNew = xmlDoc.CreateElement("smtppassword")
                    xmlNode.AppendChild(xmlNew)
                    '暗号化
                    If Me.txtSecurityPass.Text.Length > 0 Then
                        ' The buffer has one byte per password character (a 6-character password
                        ' gives 6 bytes) and EzCrypt is handed para(0); the bytes are read back as
                        ' ASCII with trailing zero bytes trimmed.
                        ReDim para(Me.txtSecurityPass.Text.Length - 1)
                        CommonFunc.EzCrypt(Me.txtSecurityPass.Text, para(0))
                        xmlNew.AppendChild(xmlDoc.CreateTextNode(System.Text.Encoding.ASCII.GetString(para).TrimEnd(New Char() {Chr(0)})))
                    End If
                End If

                '接続の保護
                xmlNew = xmlDoc.CreateElement("connect_protect")
                xmlNode.AppendChild(xmlNew)
                ' SelectedIndex is stored as a number, and it is -1 when no item is selected.
                xmlNew.AppendChild(xmlDoc.CreateTextNode(Me.cmbSelAttestation.SelectedIndex.ToString))

                'POP Before stmp時、3項目詳細シート
                If rdbSelect3.Checked Then

                    'POP Server名
                    If Me.txtPBSServerName.Text <> "" Then
                        ' The POP3 elements are added only when POP before SMTP is chosen, and
                        ' each is omitted when its box is empty.
                        xmlNew = xmlDoc.CreateElement("pop3server")
                        xmlNode.AppendChild(xmlNew)
                        xmlNew.AppendChild(xmlDoc.CreateTextNode(Me.txtPBSServerName.Text))
                    End If

                    'PortNo
                    If Me.txtPBSServerPort.Text <> "" Then
                        xmlNew = xmlDoc.CreateElement("pop3port")
                        xmlNode.AppendChild(xmlNew)
                        xmlNew.AppendChild(xmlDoc.CreateTextNode(Me.txtPBSServerPort.Text))
                    End If


                    'ユーザー名
                    If Me.txtPBSUser.Text <> "" Then
                        xmlNew = xmlDoc.CreateElement("pop3user")
                        xmlNode.AppendChild(xmlNew)
                        xmlNew.AppendChild(xmlDoc.CreateTextNode(Me.txtPBSUser.Text))
                    End If

                    'パスワード
                    If Me.txtPBSPass.Text <> "" Then
                        xmlNew = xmlDoc.CreateElement("pop3password")
                        xmlNode.AppendChild(xmlNew)
                        '暗号化
                        If Me.txtPBSPass.Text.Length > 0 Then
                            ReDim para1(Me.txtPBSPass.Text.Length - 1)
                            ' This uses the same encoding as the SMTP password, but into its own
                            ' buffer, para1.
                            CommonFunc.EzCrypt(Me.txtPBSPass.Text, para1(0))
                            xmlNew.AppendChild(xmlDoc.CreateTextNode(System.Text.Encoding.ASCII.GetString(para1).TrimEnd(New Char() {Chr(0)})))
                        End If
                    End If

                End If

            End If

            '送信元アドレス
            If Me.txtAddrSend.Text <> "" Then
                ' Address elements are optional: empty boxes are skipped, so to1 to to3 may be
                ' absent or non-consecutive, for example only to2 and to3.
                xmlNew = xmlDoc.CreateElement("from")
                xmlNode.AppendChild(xmlNew)
                xmlNew.AppendChild(xmlDoc.CreateTextNode(Me.txtAddrSend.Text))
            End If

            '送信先アドレス
            If Me.txtAddrRecv1.Text <> "" Then
                xmlNew = xmlDoc.CreateElement("to1")
                xmlNode.AppendChild(xmlNew)
                xmlNew.AppendChild(xmlDoc.CreateTextNode(Me.txtAddrRecv1.Text))
            End If

            '送信先アドレス
            If Me.txtAddrRecv2.Text <> "" Then
                xmlNew = xmlDoc.CreateElement("to2")
                xmlNode.AppendChild(xmlNew)
                xmlNew.AppendChild(xmlDoc.CreateTextNode(Me.txtAddrRecv2.Text))
            End If

            '送信先アドレス
            If Me.txtAddrRecv3.Text <> "" Then
                xmlNew = xmlDoc.CreateElement("to3")
                xmlNode.AppendChild(xmlNew)
                xmlNew.AppendChild(xmlDoc.CreateTextNode(Me.txtAddrRecv3.Text))
            End If

            '件名
            xmlNew = xmlDoc.CreateElement("subject")
            xmlNode.AppendChild(xmlNew)
            ' The subject and body are fixed strings and do not depend on any control.
            xmlNew.AppendChild(xmlDoc.CreateTextNode("Air Back 2 for PC からのテストメール"))

            'メール本文
            xmlNew = xmlDoc.CreateElement("body")
            xmlNode.AppendChild(xmlNew)
            xmlNew.AppendChild(xmlDoc.CreateTextNode("本メールはAir Back 2 for PC からのテスト送信です。"))

            '保存 
            xmlDoc.Save(pathWorkFile)

            '最終的にファイル名を変更
            Rename(pathWorkFile, fileOut)
            ' paraFile is set only on success, after the move.
            paraFile = fileOut
            Return True

        Catch ex As Exception
            ' The error is logged together with the declaring class name and method name, both
            ' taken by reflection.
            _AccessLog.WriteLog(AccessLog.AccessLog.enmLogKind.OPERATION, Now, AccessLog.AccessLog.enmMessageLevel.ERR, System.Reflection.MethodBase.GetCurrentMethod().DeclaringType.Name, System.Reflection.MethodBase.GetCurrentMethod().Name, 0, 0, 0, "", ex.Message, "", "")
            Return False
        End Try
    End Function

    ''' <summary>
    ''' すべてメールアドレスに書式があっているか確認
    ''' </summary>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Private Function CheckAllMailAddress() As Boolean
        ' Each ioN is 0 when its box is blank or valid, and 1 when it is filled but fails
        ' CheckMailAddress.
        Dim io1 As Integer
        Dim io2 As Integer
        Dim io3 As Integer

        ' Checks run in a fixed order and stop at the first failure: blank sender, all recipients
        ' blank, sender format, then recipients 1 to 3; each failure warns, focuses the field and
        ' returns False.
        If Me.txtAddrSend.Text.Trim = "" Then
            System.Windows.Forms.MessageBox.Show(Me, "送信用メールアドレスを入力してください。", "AirBack 注意", System.Windows.Forms.MessageBoxButtons.OK, System.Windows.Forms.MessageBoxIcon.Warning)
            Me.txtAddrSend.Focus()
            Return False
        End If
        If Me.txtAddrRecv1.Text.Trim = "" And Me.txtAddrRecv2.Text.Trim = "" And Me.txtAddrRecv3.Text.Trim = "" Then
            System.Windows.Forms.MessageBox.Show(Me, "受信用メールアドレスを、最低１個入力してください。", "AirBack 注意", System.Windows.Forms.MessageBoxButtons.OK, System.Windows.Forms.MessageBoxIcon.Warning)
            ' When this runs, every recipient box is blank, so focus lands on the first one.
            If Me.txtAddrRecv1.Text.Trim = "" Then
                Me.txtAddrRecv1.Focus()
            ElseIf Me.txtAddrRecv2.Text.Trim = "" Then
                Me.txtAddrRecv2.Focus()
            ElseIf Me.txtAddrRecv3.Text.Trim = "" Then
                Me.txtAddrRecv3.Focus()
            End If
            Return False
        End If
        If CommonFunc.CheckMailAddress(Me.txtAddrSend.Text) = False Then
            System.Windows.Forms.MessageBox.Show(Me, "送信者メールアドレスを正しく入力してください。", "AirBack 警告", System.Windows.Forms.MessageBoxButtons.OK, System.Windows.Forms.MessageBoxIcon.Warning)
            Me.txtAddrSend.Focus()
            Return False
        End If
        If Me.txtAddrRecv1.Text.Trim <> "" Then
            ' Blank recipients are allowed as long as one is filled; for example, recipient 1
            ' blank and recipient 2 valid gives io1 = 0 and io2 = 0 and passes.
            io1 = If(CommonFunc.CheckMailAddress(Me.txtAddrRecv1.Text.Trim) = True, 0, 1)
        Else
            io1 = 0
        End If
        If io1 = 1 Then
            System.Windows.Forms.MessageBox.Show(Me, "宛先メールアドレスを正しく入力してください。", "AirBack 警告", System.Windows.Forms.MessageBoxButtons.OK, System.Windows.Forms.MessageBoxIcon.Warning)
            Me.txtAddrRecv1.Focus()
            Return False
        End If
        If Me.txtAddrRecv2.Text.Trim <> "" Then
            io2 = If(CommonFunc.CheckMailAddress(Me.txtAddrRecv2.Text.Trim) = True, 0, 1)
        Else
            io2 = 0
        End If
        If io2 = 1 Then
            System.Windows.Forms.MessageBox.Show(Me, "宛先メールアドレスを正しく入力してください。", "AirBack 警告", System.Windows.Forms.MessageBoxButtons.OK, System.Windows.Forms.MessageBoxIcon.Warning)
            Me.txtAddrRecv2.Focus()
            Return False
        End If
        If Me.txtAddrRecv3.Text.Trim <> "" Then
            io3 = If(CommonFunc.CheckMailAddress(Me.txtAddrRecv3.Text.Trim) = True, 0, 1)
        Else
            io3 = 0
        End If
        If io3 = 1 Then
            System.Windows.Forms.MessageBox.Show(Me, "宛先メールアドレスを正しく入力してください。", "AirBack 警告", System.Windows.Forms.MessageBoxButtons.OK, System.Windows.Forms.MessageBoxIcon.Warning)
            Me.txtAddrRecv3.Focus()
            Return False
        End If
        ' This is reached only when the sender is valid and each filled recipient box passes.
        Return True
    End Function

End Class
