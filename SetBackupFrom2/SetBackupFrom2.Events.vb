' Event handlers that let the user edit the clsSetting held in the Tag of the selected
' TreeViewFolder node: pre- and post-backup scripts, a run-as domain, account and password, and a
' passphrase. Most handlers read the Tag, change it, and then store a CloneCopy back in the Tag.
' Script paths are checked for existence before they are kept. The login button tests the account
' through CheckAnothoerAccount, and the flag _isNoAction stops Leave handlers from running again
' while a warning is showing. GetDiffListCompressAndEncrypt compares the _tSeparateSettingS
' entries with the _tSeparateSettingR entries and reports entries whose compression, encryption or
' passphrase differ.
Imports ReadWriteXML.ReadWriteConfigXML

Partial Public Class SetBackupFrom2
    Inherits UserControl

    Public Enum enmScrMode
        Normal
        Easy
    End Enum

    Public Enum enmActMode
        PC
        FS
        PCPro
        FSPro
    End Enum

    Public Enum enmLocalOrNetwork
        Local
        Network
    End Enum

    Public Enum enmKindTreeView
        Category
        Folder
        Both
    End Enum
    ''' <summary>
    ''' Bounds value to the range from min to max, so Clamp(15, 0, 10) returns 10 and Clamp(-3, 0,
    ''' 10) returns 0.
    ''' </summary>
    Private Function Clamp(value As Integer, min As Integer, max As Integer) As Integer
        If value < min Then Return min
        If value > max Then Return max
        Return value
    End Function

#Region "コントロールのイベント"

#Region "マウスダブルクリック"
    Private Sub PanelSetting_DoubleClick(sender As Object, e As EventArgs) Handles PanelSetting.DoubleClick
        ' The debug panel can only be toggled when IsDebug is set, and it is placed at PanelBase's
        ' left edge and the top whenever it is shown.
        If _tMainSetting.IsDebug = False Then Exit Sub
        pnlDebug.Visible = Not pnlDebug.Visible
        If pnlDebug.Visible = True Then
            pnlDebug.Left = Me.PanelBase.Left
            pnlDebug.Top = 0
        End If
    End Sub

#End Region

#Region "パスワード設定ボタンクリック"
    Private Sub btnPassword_Click(sender As Object, e As EventArgs) Handles btnPassword.Click
        Try
            ' The dialog is only given the current passphrase to display. A new value comes back
            ' through the SendPassphrase event, which _dlgInput_SendPassphrase handles while
            ' ShowDialog is still open.
            Dim tSetting As clsSetting = DirectCast(Me.TreeViewFolder.SelectedNode.Tag, clsSetting).CloneCopy
            If tSetting Is Nothing Then Exit Sub

            ' _dlgInput is handled with Handles, so it must be a WithEvents field, and it is
            ' disposed once the modal dialog returns.
            _dlgInput = New dlgInputPassPhrase
            _dlgInput.SetPassPhrase = tSetting.PassPhrase
            _dlgInput.ShowDialog(Me)
            _dlgInput.Dispose()

        Catch ex As Exception
            MessageBox.Show(Me, System.Reflection.MethodBase.GetCurrentMethod.ReflectedType.Name & ":" & System.Reflection.MethodBase.GetCurrentMethod.Name & vbCrLf & ex.Message, "AirBack エラー", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub

#End Region

#Region "バックアップ前後実行ファイルの参照ボタンクリック"
    ''' <summary>
    ''' Both browse buttons share this handler, and sender decides whether the pre-backup or
    ''' post-backup script fields are set.
    ''' </summary>
    Private Sub btnReferBefore_Click(sender As Object, e As EventArgs) Handles btnReferBefore.Click, btnReferAfter.Click
        Try
            If Me.TreeViewFolder.SelectedNode Is Nothing Then Exit Sub
            Dim tSetting As clsSetting = Me.TreeViewFolder.SelectedNode.Tag
            If tSetting Is Nothing Then Exit Sub
            Dim dlgOpen As New System.Windows.Forms.OpenFileDialog()
            With dlgOpen
                .InitialDirectory = "::{20D04FE0-3AEA-1069-A2D8-08002B30309D}"
                .Filter = _
            "実行可能ファイル(*.exe; *.cmd; *.bat)|*.exe;*.cmd;*.bat|すべてのファイル(*.*)|*.*"
                .ShowDialog(Me)
                ' The result of ShowDialog is ignored, so a cancelled dialog is detected only by
                ' FileName being empty, and the setting is then left unchanged. A picked file
                ' clears the old parameters, because the chosen path carries no arguments.
                If Not .FileName = "" Then
                    If sender Is btnReferBefore Then
                        tSetting.scriptPrePath = .FileName
                        tSetting.scriptPreParam = ""
                        Me.txtShellBefore.Text = .FileName
                        Me.txtShellBefore.Focus()
                    ElseIf sender Is btnReferAfter Then
                        tSetting.scriptPostPath = .FileName
                        tSetting.scriptPostParam = ""
                        Me.txtShellAfter.Text = .FileName
                        Me.txtShellAfter.Focus()
                    End If
                    ' The edited setting goes back into the node as a fresh clone.
                    Me.TreeViewFolder.SelectedNode.Tag = tSetting.CloneCopy
                End If
            End With
            dlgOpen.Dispose()

        Catch ex As Exception
            MessageBox.Show(Me, System.Reflection.MethodBase.GetCurrentMethod.ReflectedType.Name & ":" & System.Reflection.MethodBase.GetCurrentMethod.Name & vbCrLf & ex.Message, "AirBack エラー", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub

#End Region

#Region "右画面上部ログインボタンをクリック"
    ''' <summary>
    ''' Runs the same script checks as txtShell_Leave, then requires a non-empty account and
    ''' password. The domain, account and password are written to the setting only after the account
    ''' check succeeds.
    ''' </summary>
    Private Sub btnLogin_Click(sender As Object, e As EventArgs) Handles btnLogin.Click
        Try
            'チェック⇒ログインテスト
            Dim tSetting As clsSetting = Me.TreeViewFolder.SelectedNode.Tag
            If tSetting Is Nothing Then Exit Sub

            '先バックアップ実行ファイル
            Dim path As String = ""
            Dim parm As String = ""
            If txtShellBefore.Text.Trim <> "" Then
                ' DivideScriptToPart fills path and parm from the box text, and only the path part
                ' has to exist as a file.
                CommonVB.CommonFunc.DivideScriptToPart(txtShellBefore.Text, path, parm)
                If System.IO.File.Exists(path) = False Then
                    txtShellBefore.Focus()
                    MessageBox.Show(Me, "バックアップ前実行ファイルが存在しません。", "AirBack 警告", MessageBoxButtons.OK, MessageBoxIcon.Warning)
                    Exit Sub
                End If
                tSetting.scriptPrePath = path
                tSetting.scriptPreParam = parm
            End If

            'バック後バックアップ実行ファイル
            path = ""
            parm = ""
            If txtShellAfter.Text.Trim <> "" Then
                CommonVB.CommonFunc.DivideScriptToPart(txtShellAfter.Text, path, parm)
                If System.IO.File.Exists(path) = False Then
                    txtShellAfter.Focus()
                    MessageBox.Show(Me, "バックアップ後実行ファイルが存在しません。", "AirBack 警告", MessageBoxButtons.OK, MessageBoxIcon.Warning)
                    Exit Sub
                End If
                tSetting.scriptPostPath = path
                tSetting.scriptPostParam = parm
            End If

            'アカウント
            If txtAccount.Text = "" Then
                MessageBox.Show(Me, "アカウントを入力してください。", "AirBack 注意", MessageBoxButtons.OK, MessageBoxIcon.Warning)
                txtAccount.Focus()
                Exit Sub
            End If
            'パスワード
            If txtPasswd.Text = "" Then
                MessageBox.Show(Me, "パスワードを入力してください。", "AirBack 注意", MessageBoxButtons.OK, MessageBoxIcon.Warning)
                txtPasswd.Focus()
                Exit Sub
            End If

            ' Tests the typed domain, account and password, passing _pathTemp. A failure shows a
            ' warning and stores nothing.
            If CommonVB.CommonFunc.CheckAnothoerAccount(_pathTemp, txtDomain.Text, txtAccount.Text, txtPasswd.Text) = False Then
                MessageBox.Show(Me, "アカウントまたはパスワードを確認してください。", "AirBack 注意", MessageBoxButtons.OK, MessageBoxIcon.Warning)
                Exit Sub
            End If

            MessageBox.Show(Me, "ログインテスト成功しました。", "AirBack 情報", MessageBoxButtons.OK, MessageBoxIcon.Information)

            ' Stored as typed. txtShell_Leave trims the domain and account.
            tSetting.scriptDomain = txtDomain.Text
            tSetting.scriptUser = txtAccount.Text
            tSetting.scriptPassword = txtPasswd.Text
            Me.TreeViewFolder.SelectedNode.Tag = tSetting.CloneCopy

        Catch ex As Exception
            MessageBox.Show(Me, System.Reflection.MethodBase.GetCurrentMethod.ReflectedType.Name & ":" & System.Reflection.MethodBase.GetCurrentMethod.Name & vbCrLf & ex.Message, "AirBack エラー", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub

#End Region

#Region "パスワード入力後チェック"
    ''' <summary>
    ''' The received passphrase is stored as given. The label shows whether it decrypts to an empty
    ''' string (no password set) or to text (password set).
    ''' </summary>
    Private Sub _dlgInput_SendPassphrase(passPhrase As String) Handles _dlgInput.SendPassphrase
        Try
            Dim tSetting As clsSetting = Me.TreeViewFolder.SelectedNode.Tag
            If tSetting Is Nothing Then Exit Sub
            tSetting.PassPhrase = passPhrase
            Me.TreeViewFolder.SelectedNode.Tag = tSetting.CloneCopy

            If CommonVB.CommonFunc.DoDecryptPassphrase(passPhrase) = "" Then
                Me.lblPasswd.Text = "設定無"
            Else
                Me.lblPasswd.Text = "設定有"
            End If

        Catch ex As Exception
            MessageBox.Show(Me, System.Reflection.MethodBase.GetCurrentMethod.ReflectedType.Name & ":" & System.Reflection.MethodBase.GetCurrentMethod.Name & vbCrLf & ex.Message, "AirBack エラー", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub


#End Region

#Region "テキストリーブ"
    ''' <summary>
    ''' Commits each edited box to the selected node's setting when focus leaves it. A box that is
    ''' blank after trimming clears its fields.
    ''' </summary>
    Private Sub txtShell_Leave(sender As Object, e As EventArgs) Handles txtShellAfter.Leave, txtShellBefore.Leave, txtPasswd.Leave, txtDomain.Leave, txtAccount.Leave
        ' Showing a message box and calling Focus both move focus, which raises Leave on other
        ' boxes. Setting _isNoAction around them makes those nested calls return at once, so one
        ' bad path gives a single warning.
        If _isNoAction = True Then Exit Sub
        If Me.TreeViewFolder.SelectedNode Is Nothing Then Exit Sub

        Dim tSetting As clsSetting = Me.TreeViewFolder.SelectedNode.Tag
        If tSetting Is Nothing Then Exit Sub
        Dim path As String = ""
        Dim parm As String = ""

        If sender Is Me.txtShellBefore Then
            If Me.txtShellBefore.Text.Trim = "" Then
                tSetting.scriptPrePath = ""
                tSetting.scriptPreParam = ""
            Else
                CommonVB.CommonFunc.DivideScriptToPart(Me.txtShellBefore.Text, path, parm)
                ' A missing file returns before the Tag is written, so the setting keeps its
                ' previous script path and the box gets focus back.
                If System.IO.File.Exists(path) = False Then
                    _isNoAction = True
                    MessageBox.Show(Me, "バックアップ前実行ファイルが存在しません。", "AirBack 警告", MessageBoxButtons.OK, MessageBoxIcon.Warning)
                    Me.txtShellBefore.Focus()
                    _isNoAction = False
                    Exit Sub
                End If
                tSetting.scriptPrePath = path
                tSetting.scriptPreParam = parm
            End If
        ElseIf sender Is Me.txtShellAfter Then
            If Me.txtShellAfter.Text.Trim = "" Then
                tSetting.scriptPostPath = ""
                tSetting.scriptPostParam = ""
            Else
                CommonVB.CommonFunc.DivideScriptToPart(Me.txtShellAfter.Text, path, parm)
                If System.IO.File.Exists(path) = False Then
                    _isNoAction = True
                    MessageBox.Show(Me, "バックアップ後実行ファイルが存在しません。", "AirBack 警告", MessageBoxButtons.OK, MessageBoxIcon.Warning)
                    Me.txtShellAfter.Focus()
                    _isNoAction = False
                    Exit Sub
                End If
                tSetting.scriptPostPath = path
                tSetting.scriptPostParam = parm
            End If
        ElseIf sender Is Me.txtDomain Then
            ' The domain and account are trimmed before they are stored, but the password is not.
            If Me.txtDomain.Text.Trim = "" Then
                tSetting.scriptDomain = ""
            Else
                tSetting.scriptDomain = Me.txtDomain.Text.Trim
            End If
        ElseIf sender Is Me.txtAccount Then
            If Me.txtAccount.Text.Trim = "" Then
                tSetting.scriptUser = ""
            Else
                tSetting.scriptUser = Me.txtAccount.Text.Trim
            End If
        ElseIf sender Is Me.txtPasswd Then
            ' This check does not trim, so a password made only of spaces is stored rather than
            ' cleared.
            If Me.txtPasswd.Text = "" Then
                tSetting.scriptPassword = ""
            Else
                ' The password is stored exactly as typed.
                tSetting.scriptPassword = Me.txtPasswd.Text
            End If
        End If
        Me.TreeViewFolder.SelectedNode.Tag = tSetting.CloneCopy
    End Sub


    ''' <summary>
    ''' Builds one "index|folder|object|flag" string for each settings pair whose compression,
    ''' encryption or passphrase differ. Returns an empty list when _tSeparateSettingS is empty and
    ''' Nothing when an exception occurs, so callers must handle both results.
    ''' </summary>
    Public Function GetDiffListCompressAndEncrypt() As List(Of String)
        Try
            Dim diffList As New List(Of String)
            diffList.Clear()

            If _tSeparateSettingS.tSetting.Count = 0 Then Return diffList

            Dim hasMatch As Boolean = False
            Dim backObject As String = ""
            Dim backObjectAll As String = ""
            Dim passBase As String = ""
            Dim passAll As String = ""
            For i = 0 To _tSeparateSettingS.tSetting.Count - 1
                hasMatch = False
                ' An empty passphrase is replaced by DoEncryptPassphrase(""), so an empty value
                ' and its encrypted form compare as equal against the other list.
                If _tSeparateSettingS.tSetting.Item(i).PassPhrase = "" Then
                    'パスなしの場合は暗号化のパスワードをaddしておく
                    passBase = CommonVB.CommonFunc.DoEncryptPassphrase(_tSeparateSettingS.tSetting.Item(i).PassPhrase)
                Else
                    '設定したパスがある場合はそのまま
                    passBase = _tSeparateSettingS.tSetting.Item(i).PassPhrase
                End If
                For j = 0 To _tSeparateSettingR.tSetting.Count - 1
                    ' BackupObject paths are matched ignoring case. Every matching R entry is
                    ' checked, so the same i can be added more than once.
                    If _tSeparateSettingS.tSetting.Item(i).BackupObject.ToLower = _tSeparateSettingR.tSetting.Item(j).BackupObject.ToLower Then
                        hasMatch = True

                        If _tSeparateSettingR.tSetting.Item(j).PassPhrase = "" Then
                            'パスなしの場合は暗号化のパスワードをaddしておく
                            passAll = CommonVB.CommonFunc.DoEncryptPassphrase(_tSeparateSettingR.tSetting.Item(j).PassPhrase)
                        Else
                            '設定したパスがある場合はそのまま
                            passAll = _tSeparateSettingR.tSetting.Item(j).PassPhrase
                        End If

                        ' Any one difference is enough. For example, the same path compressed in
                        ' one list and uncompressed in the other gets reported even when the
                        ' passphrases agree.
                        If Not _tSeparateSettingS.tSetting.Item(i).IsCompress = _tSeparateSettingR.tSetting.Item(j).IsCompress Or _
                            Not _tSeparateSettingS.tSetting.Item(i).IsEncryption = _tSeparateSettingR.tSetting.Item(j).IsEncryption Or _
                             Not passBase = passAll Then

                            ' The last field is "1" when the matched R entry's myShare is set and
                            ' "0" otherwise. The folder comes from _tSeparateFile and the object
                            ' from the R entry.
                            If _tSeparateSettingR.tSetting.Item(j).myShare = True Then
                                diffList.Add(i.ToString() & "|" & _tSeparateFile.BackupToFolder & "|" & _tSeparateSettingR.tSetting.Item(j).BackupObject & "|" & "1")
                            Else
                                diffList.Add(i.ToString() & "|" & _tSeparateFile.BackupToFolder & "|" & _tSeparateSettingR.tSetting.Item(j).BackupObject & "|" & "0")
                            End If
                        End If
                    End If
                Next
                ' With no entry of the same path in R, entry i is compared with the other S
                ' entries instead.
                If hasMatch = False Then
                    '新規には存在しなかった場合

                    For j = 0 To _tSeparateSettingS.tSetting.Count - 1
                        If Not j = i Then
                            backObject = CommonVB.CommonFunc.AddFolderSlash(_tSeparateSettingS.tSetting.Item(i).BackupObject).ToLower
                            backObjectAll = CommonVB.CommonFunc.AddFolderSlash(_tSeparateSettingS.tSetting.Item(j).BackupObject).ToLower
                            ' IndexOf finds backObjectAll anywhere in backObject. So "c:\data\"
                            ' matches inside "c:\data\sub\" at index 0, and the parent entry's
                            ' settings are compared with the child's. Passphrases are compared raw
                            ' here, without the empty-value normalisation.
                            If backObject.IndexOf(backObjectAll) >= 0 Then
                                If Not _tSeparateSettingS.tSetting.Item(j).IsCompress = _tSeparateSettingS.tSetting.Item(i).IsCompress Or
                                    Not _tSeparateSettingS.tSetting.Item(j).IsEncryption = _tSeparateSettingS.tSetting.Item(i).IsEncryption Or
                                    Not _tSeparateSettingS.tSetting.Item(j).PassPhrase = _tSeparateSettingS.tSetting.Item(i).PassPhrase Then

                                    ' This branch uses _tSeparateFileS for the folder and entry
                                    ' i's own object and myShare. One line is added for each
                                    ' differing containing entry.
                                    If _tSeparateSettingS.tSetting.Item(i).myShare = True Then
                                        diffList.Add(i.ToString() & "|" & _tSeparateFileS.BackupToFolder & "|" & _tSeparateSettingS.tSetting.Item(i).BackupObject & "|" & "1")
                                    Else
                                        diffList.Add(i.ToString() & "|" & _tSeparateFileS.BackupToFolder & "|" & _tSeparateSettingS.tSetting.Item(i).BackupObject & "|" & "0")
                                    End If
                                End If
                            End If
                        End If
                    Next
                End If
            Next
            Return diffList
        Catch ex As Exception
            Return Nothing
        End Try
    End Function

#End Region

#Region "任意プロパティーセット・ゲット"
#End Region

#End Region

End Class
