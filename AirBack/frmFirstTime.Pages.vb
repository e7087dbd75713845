' Builds and drives the pages of a first-run setup wizard on a form: it moves between the numbered
' panels, reacts to the controls on the backup-destination, encryption, generation and mail pages,
' and writes the mail settings to a per-user INI file. ChangePanel shows one page and lights its
' progress image, and GetNextPage and GetPrevPage give the order 1, 3, 4, 5, 6, 7, wrapping at
' both ends. InitManagedPanel4 fills the form-level _DispDriveInfo list with one drive control per
' drive name. btnRefer_Click later searches that list to tick the drive that holds a chosen
' folder. Most handlers catch every exception, write it to _AccessLog, and show it in a message
' box instead of letting it escape.
Imports System
Imports System.ComponentModel
Imports System.IO
Imports System.Management
Imports Microsoft.Win32
Imports DispDriveInfo
Imports CommonVB.CommonFunc
Imports CommonVB.SingletonDrives
Imports AirBackSupport.ControlManager
Imports GrapeCity.Win.PlusPak
Imports GrapeCity.Win.PlusPak.Components

Partial Public Class frmFirstTime
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Returns True once every key is written and the success entry is logged, and False after any
    ''' exception, which is logged but not shown. Keys written before a failure stay in the file,
    ''' because this method does not undo them. The file path is CommonApplicationData\RI\&lt;exe
    ''' name&gt;\&lt;user name&gt;\&lt;exe name&gt;.ini, so an App.exe run by user bob writes
    ''' ...\RI\App\bob\App.ini.
    ''' </summary>
    Private Function UpdateIniFile() As Boolean

        Dim sCurIniFile As String
        Dim iniFolder As String
        Dim byEncrypt As Byte()
        Dim byPassEncrypt As Byte()
        Dim byPOP3Encrypt As Byte()

        Try
            '設定ファイルFull名を作成
            iniFolder = Path.Combine(System.Environment.GetFolderPath(System.Environment.SpecialFolder.CommonApplicationData), _
                                                        "RI" & "\" & Path.GetFileNameWithoutExtension(Application.ExecutablePath) & _
                                                        "\" & System.Environment.UserName)
            sCurIniFile = Path.GetFileNameWithoutExtension(Application.ExecutablePath) & ".ini"
            sCurIniFile = Path.Combine(iniFolder, sCurIniFile)

            ' iniファイル更新
            WriteToIni(sCurIniFile, "Mail", "SmtpServer", txtServerName.Text)
            WriteToIni(sCurIniFile, "Mail", "SmtpPort", txtServerPort.Text)

            ' ラジオボタンにより、認証方式を判定
            Select Case True

                ' Select Case True runs the first branch whose radio button is checked. If none of
                ' the three is checked, no Auth, credential, POP3 or ConnectProtect keys are
                ' written and their old values remain.
                Case rdbSelect1.Checked    'SMTP認証なし
                    ' With no SMTP authentication, every credential, POP3 and ConnectProtect key
                    ' is blanked, so values saved under an earlier mode do not linger in the file.
                    WriteToIni(sCurIniFile, "Mail", "Auth", "0")
										WriteToIni(sCurIniFile, "Mail", "SmtpUser", "")
										WriteToIni(sCurIniFile, "Mail", "SmtpPass", "")
										WriteToIni(sCurIniFile, "Mail", "Pop3User", "")
										WriteToIni(sCurIniFile, "Mail", "Pop3Pass", "")
										WriteToIni(sCurIniFile, "Mail", "Pop3Server", "")
										WriteToIni(sCurIniFile, "Mail", "Pop3Port", "")
										WriteToIni(sCurIniFile, "Mail", "ConnectProtect", "")

								Case rdbSelect2.Checked    'SMTP認証あり（パスワードあり）

										WriteToIni(sCurIniFile, "Mail", "Auth", "1")
										WriteToIni(sCurIniFile, "Mail", "SmtpUser", txtSecurityUser.Text)
										' An empty password is stored as an empty string rather
										' than passed to EzCrypt, so EzCrypt is only ever given a
										' non-empty buffer.
										If txtSecurityPass.Text.Length > 0 Then
												'パスワード（暗号化後）
												ReDim byEncrypt(0 To txtSecurityPass.Text.Length - 1)
												' The byte buffer has one element per password
												' character, and its first element is passed in. The
												' filled bytes are read back as ASCII, and trailing
												' null characters are trimmed before the value is
												' written.
												EzCrypt(txtSecurityPass.Text, byEncrypt(0))
												WriteToIni(sCurIniFile, "Mail", "SmtpPass", System.Text.Encoding.ASCII.GetString(byEncrypt).TrimEnd(vbNullChar))
										Else
												WriteToIni(sCurIniFile, "Mail", "SmtpPass", "")
										End If
										WriteToIni(sCurIniFile, "Mail", "Pop3User", "")
										WriteToIni(sCurIniFile, "Mail", "Pop3Pass", "")
										WriteToIni(sCurIniFile, "Mail", "Pop3Server", "")
										WriteToIni(sCurIniFile, "Mail", "Pop3Port", "")
										' The combo's SelectedIndex is stored as a number string,
										' so no selection is written as "-1".
										WriteToIni(sCurIniFile, "Mail", "ConnectProtect", cmbSelAttestation.SelectedIndex.ToString)

								' POP-before-SMTP is the only mode that stores both credential
								' pairs and the POP3 server and port. The SMTP password and POP3
								' password are handled the same way, each with its own buffer.
								Case rdbSelect3.Checked  'POP-before-SMTP認証

										WriteToIni(sCurIniFile, "Mail", "Auth", "2")
										WriteToIni(sCurIniFile, "Mail", "SmtpUser", txtSecurityUser.Text)
										If txtSecurityPass.Text.Length > 0 Then
												'パスワード（暗号化後）
												ReDim byPassEncrypt(0 To txtSecurityPass.Text.Length - 1)
												EzCrypt(txtSecurityPass.Text, byPassEncrypt(0))
												WriteToIni(sCurIniFile, "Mail", "SmtpPass", System.Text.Encoding.ASCII.GetString(byPassEncrypt).TrimEnd(vbNullChar))
										Else
												WriteToIni(sCurIniFile, "Mail", "SmtpPass", "")
										End If
										WriteToIni(sCurIniFile, "Mail", "Pop3User", txtPBSUser.Text)
										If txtPBSPass.Text.Length > 0 Then
												'パスワード（暗号化後）
												ReDim byPOP3Encrypt(0 To txtPBSPass.Text.Length - 1)
												EzCrypt(txtPBSPass.Text, byPOP3Encrypt(0))
												WriteToIni(sCurIniFile, "Mail", "Pop3Pass", System.Text.Encoding.ASCII.GetString(byPOP3Encrypt).TrimEnd(vbNullChar))
										Else
												WriteToIni(sCurIniFile, "Mail", "Pop3Pass", "")
										End If
										WriteToIni(sCurIniFile, "Mail", "Pop3Server", txtPBSServerName.Text)
										WriteToIni(sCurIniFile, "Mail", "Pop3Port", txtPBSServerPort.Text)
										WriteToIni(sCurIniFile, "Mail", "ConnectProtect", cmbSelAttestation.SelectedIndex.ToString)

						End Select

            WriteToIni(sCurIniFile, "Mail", "FromAddr", txtAddrSend.Text)
            WriteToIni(sCurIniFile, "Mail", "ToAddr1", txtAddrRecv1.Text)
            WriteToIni(sCurIniFile, "Mail", "ToAddr2", txtAddrRecv2.Text)
            WriteToIni(sCurIniFile, "Mail", "ToAddr3", txtAddrRecv3.Text)
            ' SendDay is seeded only when the key is missing or empty. It is set to yesterday in
            ' yyyy/MM/dd form, and an existing value is left untouched on later saves.
            If ReadStringFromIni(sCurIniFile, "Mail", "SendDay", "") = "" Then
                WriteToIni(sCurIniFile, "Mail", "SendDay", DateAdd(DateInterval.Day, -1, Now).ToString("yyyy/MM/dd"))
            End If
            ' The hour and minute combo texts are joined with a colon, so "07" and "30" are stored
            ' as "07:30".
            WriteToIni(sCurIniFile, "Mail", "Sendtime", cmbSendHH.Text & ":" & cmbSendMM.Text)

            ' The report level numbers run in the opposite order to the buttons: rdbReport1 gives
            ' 2, rdbReport2 gives 1 and rdbReport3 gives 0. If none is checked, Level is not
            ' written.
            Select Case True
                Case rdbReport1.Checked
                    WriteToIni(sCurIniFile, "Mail", "Level", "2")
                Case rdbReport2.Checked
                    WriteToIni(sCurIniFile, "Mail", "Level", "1")
                Case rdbReport3.Checked
                    WriteToIni(sCurIniFile, "Mail", "Level", "0")
            End Select


            _AccessLog.WriteLog(AccessLog.AccessLog.enmLogKind.OPERATION _
                                          , DateTime.Now _
                                          , AccessLog.AccessLog.enmMessageLevel.INFORMATION _
                                          , System.Reflection.MethodBase.GetCurrentMethod().DeclaringType.Name _
                                          , System.Reflection.MethodBase.GetCurrentMethod().Name _
                                          , 0 _
                                          , 0 _
                                          , 0 _
                                          , "" _
                                          , "オプション(メール送信設定)設定更新されました。" _
                                          , "" _
                                          , "")

            Return True

        Catch ex As Exception
            Call _AccessLog.WriteLog( _
                    AccessLog.AccessLog.enmLogKind.OPERATION _
                    , DateTime.Now _
                    , AccessLog.AccessLog.enmMessageLevel.ERR _
                    , System.Reflection.MethodBase.GetCurrentMethod().DeclaringType.Name _
                    , System.Reflection.MethodBase.GetCurrentMethod().Name _
                    , 0 _
                    , 0 _
                    , 0 _
                    , "" _
                    , ex.Message _
                    , "" _
                    , "")
            Return False
        End Try

    End Function


    ''' <summary>
    ''' Both radio buttons share this handler, and each change fires it twice: once for the button
    ''' being unchecked and once for the button being checked. Testing both the sender and its
    ''' Checked state lets only the newly checked button run a branch.
    ''' </summary>
    Private Sub rdbLocalNetwork_CheckedChanged(ByVal sender As Object, ByVal e As EventArgs) Handles _
        rdbLocal.CheckedChanged, _
        rdbNetwork.CheckedChanged
        Select Case True
            Case (sender Is rdbLocal) AndAlso rdbLocal.Checked
                PanelLocal.Visible = True
                PanelLocal.Enabled = True
                ' Local mode places the folder panel directly under the drive list. Network mode
                ' hides the drive list and moves the folder panel up into its place. Both branches
                ' clear the folder text, so a path chosen in one mode is not kept in the other.
                PanelReferFolder.Top = PanelLocal.Top + PanelLocal.Height
                lblMsg42.Visible = False
                txtFolder.Text = ""
            Case (sender Is rdbNetwork) AndAlso rdbNetwork.Checked
                PanelLocal.Visible = False
                PanelLocal.Enabled = False
                PanelReferFolder.Top = PanelLocal.Top
                lblMsg42.Visible = True
                txtFolder.Text = ""
        End Select
    End Sub


    ''' <summary>
    ''' Lets the user choose the backup destination folder. The local or network branch is picked by
    ''' whether PanelLocal is visible, which rdbLocalNetwork_CheckedChanged sets.
    ''' </summary>
    Private Sub btnRefer_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btnRefer.Click

        Dim objFolderDialog As FolderBrowserDialog = Nothing
        Dim strDriveRoot As String
        Dim lLoop As Integer

        Try
            objFolderDialog = New FolderBrowserDialog

            If PanelLocal.Visible = True Then
                With objFolderDialog
                    .RootFolder = System.Environment.SpecialFolder.MyComputer
                    .SelectedPath = txtFolder.Text
                    .ShowNewFolderButton = True
                    .Description = "バックアップ先フォルダを指定してください"

                    ' On Cancel, and when CheckDriveCanUse rejects the path, the folder text,
                    ' drive ticks and Me.Tag are all left as they were.
                    If .ShowDialog(Me) = DialogResult.OK Then


                        ' The path is accepted only when CheckDriveCanUse returns True.
                        If CheckDriveCanUse(.SelectedPath) = True Then

                            txtFolder.Text = .SelectedPath
                            ' GetPathRoot gives the drive part of the path, such as "D:\". It is
                            ' matched case-insensitively against each drive control's logical
                            ' drive, and the first match is ticked.
                            strDriveRoot = System.IO.Path.GetPathRoot(.SelectedPath)

                            For lLoop = 0 To _DispDriveInfo.Count - 1
                                If strDriveRoot.ToLower = _DispDriveInfo(lLoop).GetLogicalDrive.ToLower Then
                                    _DispDriveInfo(lLoop).Checked = True
                                    ' Me.Tag receives the path only when a matching drive control
                                    ' exists. If none matches, txtFolder is still updated but Tag
                                    ' keeps its old value.
                                    Me.Tag = .SelectedPath
                                    Exit For
                                End If
                            Next lLoop
                        End If
                    End If
                End With

            Else

                Dim strPath As String
                With objFolderDialog
                    .ShowNewFolderButton = True
                    .Description = "バックアップ先フォルダを指定してください"
                    ' GetNetworkFolders shows the dialog itself and returns an empty string on
                    ' Cancel or on error. A blank result therefore leaves the current folder text
                    ' unchanged.
                    strPath = GetNetworkFolders(objFolderDialog)

                    If strPath.Trim <> "" Then
                        txtFolder.Text = strPath
                    End If
                End With

            End If

            ' The dialog is disposed on the normal path here and again in the catch block, so it
            ' is released whether or not an exception occurs.
            objFolderDialog.Dispose()

        Catch ex As Exception
            If objFolderDialog IsNot Nothing Then objFolderDialog.Dispose()
            Call _AccessLog.WriteLog( _
                        AccessLog.AccessLog.enmLogKind.OPERATION _
                        , DateTime.Now _
                        , AccessLog.AccessLog.enmMessageLevel.ERR _
                        , System.Reflection.MethodBase.GetCurrentMethod().DeclaringType.Name _
                        , System.Reflection.MethodBase.GetCurrentMethod().Name _
                        , 0 _
                        , 0 _
                        , 0 _
                        , "" _
                        , ex.Message _
                        , "" _
                        , "")
            MessageBox.Show(Me, _
                       System.Reflection.MethodBase.GetCurrentMethod().ReflectedType.Name & _
                    ":" & System.Reflection.MethodBase.GetCurrentMethod().Name & vbNewLine & _
                    ex.Message, "AirBack エラー", _
                    MessageBoxButtons.OK, _
                    MessageBoxIcon.Error)
        End Try

    End Sub

    ''' <summary>
    ''' Shows the folder dialog after writing its private rootFolder field through reflection, and
    ''' returns the chosen path, or an empty string on Cancel or failure.
    ''' </summary>
    Private Function GetNetworkFolders(ByVal oFolderBrowserDialog As FolderBrowserDialog) As String

        Try

            ' Get the type of the FolderBrowserDialog class.
            Dim oType As Type = oFolderBrowserDialog.[GetType]()

            ' Get the rootFolder FieldInfo.
            Dim rootFolderInfo As System.Reflection.FieldInfo = oType.GetField("rootFolder", _
                System.Reflection.BindingFlags.Instance Or _
                System.Reflection.BindingFlags.NonPublic)

            ' Set the value of this field. Folder 18 (the network folder) exists only on Windows;
            ' elsewhere the dialog keeps its default root.
            If Environment.OSVersion.Platform = PlatformID.Win32NT Then
                ' The value is written straight into the private field instead of through the
                ' public RootFolder property. If the field is not found, GetField returns Nothing,
                ' SetValue throws, and the catch below logs the error, shows it and returns an
                ' empty string.
                rootFolderInfo.SetValue(oFolderBrowserDialog, _
                    CType(18, System.Environment.SpecialFolder))
            End If

            ' Show the FolderBrowserDialog.
            If oFolderBrowserDialog.ShowDialog() = System.Windows.Forms.DialogResult.OK Then
                Return oFolderBrowserDialog.SelectedPath

            Else
                Return ""
            End If

        Catch ex As Exception
            Call _AccessLog.WriteLog( _
                        AccessLog.AccessLog.enmLogKind.OPERATION _
                        , DateTime.Now _
                        , AccessLog.AccessLog.enmMessageLevel.ERR _
                        , System.Reflection.MethodBase.GetCurrentMethod().DeclaringType.Name _
                        , System.Reflection.MethodBase.GetCurrentMethod().Name _
                        , 0 _
                        , 0 _
                        , 0 _
                        , "" _
                        , ex.Message _
                        , "" _
                        , "")
            MessageBox.Show(Me, _
                   System.Reflection.MethodBase.GetCurrentMethod().ReflectedType.Name & _
                ":" & System.Reflection.MethodBase.GetCurrentMethod().Name & vbNewLine & _
                ex.Message, "AirBack エラー", _
                MessageBoxButtons.OK, _
                MessageBoxIcon.Error)
            Return ""
        End Try
    End Function

    ''' <summary>
    ''' Check changes made from code arrive with Action Unknown and are ignored at the first line.
    ''' Setting Checked from code therefore never restarts the cascade. Child nodes are updated
    ''' before parent nodes.
    ''' </summary>
    Private Sub TreeViewSelect_AfterCheck(ByVal sender As Object, ByVal e As TreeViewEventArgs)
        Try
            If e.Action = TreeViewAction.Unknown Then Return

            ChgNodesChecked(e.Node)
            ChgParentNodeChecked(e.Node)

        Catch ex As Exception
            Call _AccessLog.WriteLog( _
                        AccessLog.AccessLog.enmLogKind.OPERATION _
                        , DateTime.Now _
                        , AccessLog.AccessLog.enmMessageLevel.ERR _
                        , System.Reflection.MethodBase.GetCurrentMethod().DeclaringType.Name _
                        , System.Reflection.MethodBase.GetCurrentMethod().Name _
                        , 0 _
                        , 0 _
                        , 0 _
                        , "" _
                        , ex.Message _
                        , "" _
                        , "")
            MessageBox.Show(Me, _
                    System.Reflection.MethodBase.GetCurrentMethod().ReflectedType.Name & _
                    ":" & System.Reflection.MethodBase.GetCurrentMethod().Name & vbNewLine & _
                     ex.Message, "AirBack エラー", _
                    MessageBoxButtons.OK, _
                    MessageBoxIcon.Error)
        End Try

    End Sub

    Private Sub TreeViewSelect_AfterCollapse(ByVal sender As Object, ByVal e As TreeViewEventArgs)

        Try

            If e.Node.Text = BackupKind(DumpBackupKind(enmBackupKind.LD)) Then

                ' The expand and collapse handlers both assign index 8 to the normal and selected
                ' image of this one node, so its image does not change with its expanded state.
                e.Node.ImageIndex = 8
                e.Node.SelectedImageIndex = 8

            End If

        Catch ex As Exception
            Call _AccessLog.WriteLog( _
                        AccessLog.AccessLog.enmLogKind.OPERATION _
                        , DateTime.Now _
                        , AccessLog.AccessLog.enmMessageLevel.ERR _
                        , System.Reflection.MethodBase.GetCurrentMethod().DeclaringType.Name _
                        , System.Reflection.MethodBase.GetCurrentMethod().Name _
                        , 0 _
                        , 0 _
                        , 0 _
                        , "" _
                        , ex.Message _
                        , "" _
                        , "")
            MessageBox.Show(Me, _
                    System.Reflection.MethodBase.GetCurrentMethod().ReflectedType.Name & _
                    ":" & System.Reflection.MethodBase.GetCurrentMethod().Name & vbNewLine & _
                     ex.Message, "AirBack エラー", _
                    MessageBoxButtons.OK, _
                    MessageBoxIcon.Error)
        End Try

    End Sub

    Private Sub TreeViewSelect_AfterExpand(ByVal sender As Object, ByVal e As TreeViewEventArgs)

        Try

            If e.Node.Text = BackupKind(DumpBackupKind(enmBackupKind.LD)) Then

                e.Node.ImageIndex = 8
                e.Node.SelectedImageIndex = 8

            End If

        Catch ex As Exception
            Call _AccessLog.WriteLog( _
                        AccessLog.AccessLog.enmLogKind.OPERATION _
                        , DateTime.Now _
                        , AccessLog.AccessLog.enmMessageLevel.ERR _
                        , System.Reflection.MethodBase.GetCurrentMethod().DeclaringType.Name _
                        , System.Reflection.MethodBase.GetCurrentMethod().Name _
                        , 0 _
                        , 0 _
                        , 0 _
                        , "" _
                        , ex.Message _
                        , "" _
                        , "")
            MessageBox.Show(Me, _
                    System.Reflection.MethodBase.GetCurrentMethod().ReflectedType.Name & _
                    ":" & System.Reflection.MethodBase.GetCurrentMethod().Name & vbNewLine & _
                     ex.Message, "AirBack エラー", _
                    MessageBoxButtons.OK, _
                    MessageBoxIcon.Error)
        End Try

    End Sub


    ''' <summary>
    ''' Turning encryption off disables the passphrase and re-entry boxes and makes them read-only,
    ''' and greys out their four labels. Turning it on reverses all eight settings together.
    ''' </summary>
    Private Sub chbEncryption_CheckedChanged(ByVal sender As Object, ByVal e As EventArgs) Handles chbEncryption.CheckedChanged
        Select Case True
            Case False = chbEncryption.Checked
                txtPassphrase.Enabled = False
                txtPassphrase.ReadOnly = True
                txtReEnter.Enabled = False
                txtReEnter.ReadOnly = True
                lblFix51.Enabled = False
                lblFix5E1.Enabled = False
                lblFix511.Enabled = False
                lblFix512.Enabled = False
            Case True = chbEncryption.Checked
                txtPassphrase.Enabled = True
                txtPassphrase.ReadOnly = False
                txtReEnter.Enabled = True
                txtReEnter.ReadOnly = False
                lblFix51.Enabled = True
                lblFix5E1.Enabled = True
                lblFix511.Enabled = True
                lblFix512.Enabled = True
        End Select

    End Sub


    ''' <summary>
    ''' Index 0 disables the generation count and hides its label. Any other index, including -1
    ''' when nothing is selected, enables the count and shows the label.
    ''' </summary>
    Private Sub cmbGeneration_SelectedIndexChanged(ByVal sender As Object, ByVal e As EventArgs) Handles cmbGeneration.SelectedIndexChanged
        If cmbGeneration.SelectedIndex = 0 Then
            numUpDwGeneration.Enabled = False
            lblFix53.Visible = False
        Else
            numUpDwGeneration.Enabled = True
            lblFix53.Visible = True
        End If
    End Sub


    ''' <summary>
    ''' Every progress image is first reset to "off" and every vertical bar hidden, and then only
    ''' the requested page is lit. This means at most one page ever shows as active.
    ''' </summary>
    Private Sub ChangePanel(ByVal ePage As enmPage)

        pnlProgress1.BackgroundImage = My.Resources._01ようこそoff
        pnlProgress3.BackgroundImage = My.Resources._03バックアップ元off
        pnlProgress4.BackgroundImage = My.Resources._04バックアップ先off
        pnlProgress5.BackgroundImage = My.Resources._05その他の設定off
        pnlProgress6.BackgroundImage = My.Resources._06レポートメールoff
        pnlProgress7.BackgroundImage = My.Resources._07設定の確認と完了off
        picBarVertical1.Visible = False
        picBarVertical3.Visible = False
        picBarVertical4.Visible = False
        picBarVertical5.Visible = False
        picBarVertical6.Visible = False
        picBarVertical7.Visible = False

        Select Case ePage

            Case enmPage.ManagePanel1
                pnlProgress1.BackgroundImage = My.Resources._01ようこそon
                picBarVertical1.Visible = True
                Me.PanelManager.SelectedPanel = ManagedPanel1

            Case enmPage.ManagePanel3
                pnlProgress3.BackgroundImage = My.Resources._03バックアップ元on
                picBarVertical3.Visible = True
                Me.PanelManager.SelectedPanel = ManagedPanel3

            Case enmPage.ManagePanel4
                pnlProgress4.BackgroundImage = My.Resources._04バックアップ先on
                picBarVertical4.Visible = True
                Me.PanelManager.SelectedPanel = ManagedPanel4

            Case enmPage.ManagePanel5
                pnlProgress5.BackgroundImage = My.Resources._05その他の設定on
                picBarVertical5.Visible = True
                Me.PanelManager.SelectedPanel = ManagedPanel5

            Case enmPage.ManagePanel6
                pnlProgress6.BackgroundImage = My.Resources._06レポートメールon
                picBarVertical6.Visible = True
                Me.PanelManager.SelectedPanel = ManagedPanel6

            Case enmPage.ManagePanel7
                pnlProgress7.BackgroundImage = My.Resources._07設定の確認と完了on
                picBarVertical7.Visible = True
                Me.PanelManager.SelectedPanel = ManagedPanel7

            ' Any value without its own case, including a page 2, falls back to the welcome page.
            Case Else
                pnlProgress1.BackgroundImage = My.Resources._01ようこそon
                picBarVertical1.Visible = True
                Me.PanelManager.SelectedPanel = ManagedPanel1

        End Select


    End Sub

    ''' <summary>
    ''' Forward order skips page 2 and wraps from 7 back to 1. Any other value returns page 6.
    ''' </summary>
    Private Function GetNextPage(ByVal ePage As enmPage) As enmPage

        Select Case ePage
            Case enmPage.ManagePanel1
                Return enmPage.ManagePanel3
            Case enmPage.ManagePanel3
                Return enmPage.ManagePanel4
            Case enmPage.ManagePanel4
                Return enmPage.ManagePanel5
            Case enmPage.ManagePanel5
                Return enmPage.ManagePanel6
            Case enmPage.ManagePanel6
                Return enmPage.ManagePanel7
            Case enmPage.ManagePanel7
                Return enmPage.ManagePanel1
            Case Else
                Return enmPage.ManagePanel6
        End Select

    End Function

    ''' <summary>
    ''' Backward order mirrors GetNextPage, going from 3 to 1 and wrapping from 1 to 7. Any other
    ''' value returns page 1.
    ''' </summary>
    Private Function GetPrevPage(ByVal ePage As enmPage) As enmPage

        Select Case ePage
            Case enmPage.ManagePanel7
                Return enmPage.ManagePanel6
            Case enmPage.ManagePanel6
                Return enmPage.ManagePanel5
            Case enmPage.ManagePanel5
                Return enmPage.ManagePanel4
            Case enmPage.ManagePanel4
                Return enmPage.ManagePanel3
            Case enmPage.ManagePanel3
                Return enmPage.ManagePanel1
            Case enmPage.ManagePanel1
                Return enmPage.ManagePanel7
            Case Else
                Return enmPage.ManagePanel1
        End Select

    End Function

    Private Sub InitManagedPanel3()


        ' Only the first entry of _SettingsSeparate is passed, so that array must have at least
        ' one element when this runs.
        Call SetBackupFromEasy.InitControl(_SettingMain, _SettingsSeparate(0), _SeparateFile, _TimeOut)


    End Sub

    ''' <summary>
    ''' Rebuilds the drive list from sing.DriveNames. Layout is suspended while the controls are
    ''' built and resumed on both the success and the error path.
    ''' </summary>
    Private Sub InitManagedPanel4(ByVal sing As CommonVB.SingletonDrives)


        Dim di As DispDriveInfo.DispDriveInfo
        Dim dv As DriveInfo
        Dim nCount As Integer
        Dim strDriveName As String

        Try
            PanelLocal.SuspendLayout()


            ' The scroll position is reset before the controls are placed, so the Top offsets
            ' computed below start from the panel's unscrolled top edge.
            PanelLocal.AutoScrollPosition = New Point(0, 0)
            ' Drive controls from an earlier call are cleared through ResetDispDriveControl before
            ' the list is replaced with a new empty one.
            If (Not _DispDriveInfo Is Nothing) AndAlso (_DispDriveInfo.Count > 0) Then
                ResetDispDriveControl()
            End If

            _DispDriveInfo = New List(Of DispDriveInfo.DispDriveInfo)

            nCount = 0
            For Each strDriveName In sing.DriveNames

                dv = New DriveInfo(strDriveName)
                di = New DispDriveInfo.DispDriveInfo(_TimeOut)
                _DispDriveInfo.Add(di)
                ' Each control is created hidden, added to the form, then moved into PanelLocal
                ' and positioned. It is shown only after SetDriveName has been given its drive.
                _DispDriveInfo(nCount).Visible = False
                Me.Controls.Add(_DispDriveInfo(nCount))
                _DispDriveInfo(nCount).Parent = PanelLocal
                _DispDriveInfo(nCount).Left = 2
                ' Controls are stacked with an 8-pixel gap. With a control height of 40, the tops
                ' are 0, 48, 96 and so on. Tag holds the control's index as a string.
                _DispDriveInfo(nCount).Top = (8 + _DispDriveInfo(nCount).Height) * nCount
                _DispDriveInfo(nCount).Tag = nCount.ToString

                _DispDriveInfo(nCount).SetDriveName = strDriveName
                _DispDriveInfo(nCount).Visible = True
                nCount = nCount + 1
            Next

            ' The first drive is ticked and its logical drive becomes the default folder. If
            ' DriveNames is empty, this index throws, and the catch block resumes layout, logs the
            ' error and shows it.
            _DispDriveInfo(0).Checked = True
            txtFolder.Text = _DispDriveInfo(0).GetLogicalDrive

            PanelLocal.ResumeLayout()

        Catch ex As Exception
            PanelLocal.ResumeLayout()
            Call _AccessLog.WriteLog( _
                        AccessLog.AccessLog.enmLogKind.OPERATION _
                        , DateTime.Now _
                        , AccessLog.AccessLog.enmMessageLevel.ERR _
                        , System.Reflection.MethodBase.GetCurrentMethod().DeclaringType.Name _
                        , System.Reflection.MethodBase.GetCurrentMethod().Name _
                        , 0 _
                        , 0 _
                        , 0 _
                        , "" _
                        , ex.Message _
                        , "" _
                        , "")
            MessageBox.Show(Me, _
                    System.Reflection.MethodBase.GetCurrentMethod().ReflectedType.Name & _
                    ":" & System.Reflection.MethodBase.GetCurrentMethod().Name & vbNewLine & _
                     ex.Message, "AirBack エラー", _
                    MessageBoxButtons.OK, _
                    MessageBoxIcon.Error)
        End Try

    End Sub

End Class
