' Backs the first-run wizard form: it checks each page before the user may leave it, turns the
' wizard's controls into settings objects, and fills and clears the drive and backup-source
' controls. CheckPageContent guards page changes. SetSettingData later reads the same controls
' (txtFolder, chbEncryption, txtPassphrase and the generation controls) into the caller's ByRef
' settings objects. The destination's "RI" subfolder links the two: validation probes it for
' existing data, and settings register it through AddRejectFolder. DispTreeView1 and DispTreeView2
' build trees that AddFolderNode extends. DisabledDriveInfoForSystemDrive and
' ResetDispDriveControl work on the shared _DispDriveInfo list, and every method here logs any
' exception to _AccessLog and shows it instead of rethrowing.
Partial Public Class frmFirstTime
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' This returns True when the given page may be left. ManagePanel1, ManagePanel6 and ManagePanel7 always pass.
    ''' Any exception is logged and shown, and the page then counts as not valid.
    ''' </summary>
    Private Function CheckPageContent(ByVal ePage As frmFirstTime.enmPage) As Boolean
        Try
            ' A page value with no Case of its own also falls through to Return True. Each failing
            ' check shows its own message and returns at once, so only the first problem found is
            ' reported.
            Select Case ePage
                Case enmPage.ManagePanel1
                Case enmPage.ManagePanel3
                    'ロジックを移動するときには注意
                    '1.入力内容のチェック。入力内容に問題が無ければreturn true
                    '2.フォーカスセット先のコントロールのフォーカスセット
                    '3.エラーメッセージ出力確認
                    'SetBackupFrom1(SetBackupFromの旧版、EasyModeと同じものを使用する)
                    '1)一つも選択がない時チェック
                    If SetBackupFromEasy.CheckCountOfBackup() = False Then
                        ' Whether anything is selected is decided by
                        ' SetBackupFromEasy.CheckCountOfBackup; this page fails only when that
                        ' returns False.
                        MessageBox.Show(Me, "バックアップ元が選択がされていません。", "AirBack 注意", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                        Return False
                    End If
                Case enmPage.ManagePanel4
                    'バックアップ先の存在チェック
                    If Me.txtFolder.Text.Trim = "" Then
                        ' On this page every rejection moves focus to btnRefer before its message
                        ' is shown.
                        Me.btnRefer.Focus()
                        MessageBox.Show(Me, "バックアップ先を指定してください。", "AirBack 注意", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                        Return False
                    End If
                    ' A trimmed length of 2 or less is rejected: "C:" or "D" stop here, while
                    ' "C:\" (3 characters) goes on to the next checks.
                    If Me.txtFolder.Text.Trim.Length <= 2 Then
                        Me.btnRefer.Focus()
                        MessageBox.Show(Me, "正しいバックアップ先を指定してください。", "AirBack 注意", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                        Return False
                    End If
                    ' VB string literals do not escape backslashes, so this rejects text beginning
                    ' with three backslashes, e.g. "\\\server", while "\\server\share" passes. It
                    ' tests the untrimmed text, so leading spaces hide the prefix from it.
                    If Me.txtFolder.Text.StartsWith("\\\") = True Then
                        Me.btnRefer.Focus()
                        MessageBox.Show(Me, "バックアップ先の記述に誤りがあります。", "AirBack 注意", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                        Return False
                    End If
                    ' Existence is tested on the trimmed text after AddFolderSlash, so a UNC path
                    ' that passed the earlier tests still fails here if the share cannot be
                    ' reached.
                    If System.IO.Directory.Exists(CommonVB.CommonFunc.AddFolderSlash(Me.txtFolder.Text.Trim)) = False Then
                        Me.btnRefer.Focus()
                        MessageBox.Show(Me, "バックアップ先が存在しません。", "AirBack 注意", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                        Return False
                    End If
                    'すでにバックアップが存在していたらメッセージを出して、
                    '気がついたら圧縮暗号化を前の状態と合わせておく
                    If System.IO.Directory.Exists(CommonVB.CommonFunc.AddFolderSlash(System.IO.Path.Combine(System.IO.Path.Combine(Me.txtFolder.Text, "RI"), System.Environment.UserName))) = True Then
                        If MessageBox.Show(Me, "バックアップデータが存在します。" & vbCrLf & "この後の「その他の設定」画面で暗号圧縮設定を以前と同じ設定にしてください。", _
                                "AirBack 注意", MessageBoxButtons.OKCancel, MessageBoxIcon.Exclamation) = Windows.Forms.DialogResult.Cancel Then
                            'OkCancel Cancel
                            Return False
                        Else
                            'OkCancel Ok
                            Return True
                        End If
                    End If
                Case enmPage.ManagePanel5
                    ' Passphrase checks run only while encryption is ticked. With it unticked, any
                    ' text left in the two boxes is ignored, and SetSettingData then stores the
                    ' result of encrypting an empty passphrase.
                    If Me.chbEncryption.Checked = True Then
                        If Me.txtPassphrase.Text = "" Then
                            'パスワード入力がない
                            MessageBox.Show(Me, "暗号パスワード入力がありません。", "AirBack 注意", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                            Return False
                        End If
                        ' By this point txtPassphrase is known to be non-empty, so the first half
                        ' of the And always holds, and the test reduces to an empty confirmation
                        ' box.
                        If Me.txtPassphrase.Text <> "" And Me.txtReEnter.Text = "" Then
                            '確認用の入力がない
                            MessageBox.Show(Me, "確認用の入力がありません。", "AirBack 注意", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                            Return False
                        End If
                        ' The texts are compared raw with no trimming, so "abc" and "abc " count
                        ' as different and are rejected.
                        If Me.txtPassphrase.Text <> Me.txtReEnter.Text Then
                            '確認用の入力が入っているが一致していない
                            MessageBox.Show(Me, "確認用の入力が一致しません。", "AirBack 注意", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                            Return False
                        End If
                    End If
                Case enmPage.ManagePanel6
                Case enmPage.ManagePanel7
            End Select

            Return True
        Catch ex As System.Exception
            ' The entry names the declaring type and method through reflection. The same zeros and
            ' empty strings fill WriteLog's remaining arguments in every handler of this class.
            _AccessLog.WriteLog(AccessLog.AccessLog.enmLogKind.OPERATION, Now, AccessLog.AccessLog.enmMessageLevel.ERR, System.Reflection.MethodBase.GetCurrentMethod().DeclaringType.Name, System.Reflection.MethodBase.GetCurrentMethod().Name, 0, 0, 0, "", ex.Message, "", "")
            MessageBox.Show(Me, System.Reflection.MethodBase.GetCurrentMethod().ReflectedType.Name & ":" & System.Reflection.MethodBase.GetCurrentMethod().Name & vbCrLf & ex.Message, "AirBack エラー", MessageBoxButtons.OK, MessageBoxIcon.Error)
            ' Returning False after an exception keeps the wizard on the current page, just as a
            ' failed check does.
            Return False
        End Try

    End Function

#Region "システムドライブの排除"
    ''' <summary>
    ''' In every mode all drive controls in _DispDriveInfo are first re-enabled. Only in easy mode
    ''' is the system drive then disabled and one other drive ticked.
    ''' </summary>
    Private Sub DisabledDriveInfoForSystemDrive(ByVal IsEasyMode As Boolean)
        Try
            '既存の無効状態をすべてクリア
            For i As Integer = 0 To _DispDriveInfo.Count - 1
                ' Re-enabling everything first means a later call with IsEasyMode False undoes a
                ' system-drive disable left by an earlier call with True.
                _DispDriveInfo.Item(i).Enabled = True
            Next

            If IsEasyMode = False Then Exit Sub

            Dim iSystemDriveIndex As Integer = -1

            'システムドライブのコントロール配列番号を取得
            For i As Integer = 0 To _DispDriveInfo.Count - 1
                ' SystemDrive holds a value such as "C:", so a backslash is appended to give
                ' "C:\", and that is compared with each control's logical drive, ignoring case. If
                ' the variable is not set, GetEnvironmentVariable returns Nothing and ToUpper
                ' throws, which lands in the Catch.
                If _DispDriveInfo.Item(i).GetLogicalDrive.ToUpper = Environment.GetEnvironmentVariable("SystemDrive").ToUpper & "\" Then
                    _DispDriveInfo.Item(i).Enabled = False
                    iSystemDriveIndex = i
                    ' Only the first matching control is disabled.
                    Exit For
                End If
            Next
            ' When no control matches the system drive, no drive is ticked.
            If iSystemDriveIndex < 0 Then Exit Sub

            'システムドライブ以外を選択状態にする
            For i As Integer = 0 To _DispDriveInfo.Count - 1
                ' Only the first non-system control is ticked: index 0 normally, or index 1 when
                ' the system drive is at 0. The system drive's own Checked state and every other
                ' control's state are left untouched.
                If i <> iSystemDriveIndex Then
                    _DispDriveInfo.Item(i).Checked = True
                    Exit For
                End If
            Next
        Catch ex As Exception
            ' The error is logged and shown but not rethrown, so controls keep whatever Enabled
            ' and Checked values were set before it.
            _AccessLog.WriteLog(AccessLog.AccessLog.enmLogKind.OPERATION, Now, AccessLog.AccessLog.enmMessageLevel.ERR, System.Reflection.MethodBase.GetCurrentMethod().DeclaringType.Name, System.Reflection.MethodBase.GetCurrentMethod().Name, 0, 0, 0, "", ex.Message, "", "")
            MessageBox.Show(Me, System.Reflection.MethodBase.GetCurrentMethod().ReflectedType.Name & ":" & System.Reflection.MethodBase.GetCurrentMethod().Name & vbCrLf & ex.Message, "AirBack エラー", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub
#End Region

    ''' <summary>
    ''' Fills the three ByRef objects from the wizard's controls. Only SettingsSeparate(0) is read
    ''' or written, so the array needs at least one element; an empty array throws and the method
    ''' returns False.
    ''' </summary>
    Private Function SetSettingData(ByRef SettingMain As ReadWriteXML.ReadWriteConfigXML.clsSettingMain, _
        ByRef SeparateFile As ReadWriteXML.ReadWriteConfigXML.clsSeparateFile, _
        ByRef SettingsSeparate() As ReadWriteXML.ReadWriteConfigXML.clsSeparateSettings) As Boolean
        Try
            ' Initialize is called before any field is assigned, so each value set below comes
            ' after it.
            SettingMain.Initialize()
            With SettingMain
                .IsUpdateProg = True
                .Edition = ReadWriteXML.ReadWriteConfigXML.enmMode.ForPC
                .LogLevel = AccessLog.AccessLog.enmMessageLevel.INFORMATION
                .SaveLogInterval = 30
                .CompareOption = CommonVB.CommonFunc.enmCompareOption.ModifidDate
                ' The checkbox asks to keep generations, so one-generation mode is its inverse:
                ' ticked gives False.
                .IsOneGeneration = Not Me.chbLeaveGen.Checked
                ' This registers the same <destination>\RI path that CheckPageContent probes for
                ' existing data, again built from the untrimmed text.
                .AddRejectFolder(System.IO.Path.Combine(Me.txtFolder.Text, "RI"))

                'インストール後初回はフルバックアップとする
                .TotalUpdate = 1

                With SeparateFile
                    ' Only trailing whitespace is removed here, whereas CheckPageContent tested
                    ' the text trimmed at both ends.
                    .BackupToFolder = Me.txtFolder.Text.TrimEnd
                    .IsCompress = Me.chbCompress.Checked
                    .IsEncryption = Me.chbEncryption.Checked
                    If Me.chbEncryption.Checked = True Then
                        ' The stored passphrase always goes through DoEncryptPassphrase. With
                        ' encryption off, the empty string takes the same call, so PassPhrase is
                        ' assigned on both paths.
                        .PassPhrase = CommonVB.CommonFunc.DoEncryptPassphrase(Me.txtPassphrase.Text)
                    Else
                        .PassPhrase = CommonVB.CommonFunc.DoEncryptPassphrase("")
                    End If
                End With

                '2/17以降対応
                .AddSeparateFile(SeparateFile)

            End With

            '2/17以降対応
            Dim FvInfo As FileVersionInfo = FileVersionInfo.GetVersionInfo(System.Reflection.Assembly.GetExecutingAssembly.Location)
            ' The version comes from the file of the executing assembly. The SeparateUpdate += 1
            ' that follows adds to whatever count the caller passed in (0 becomes 1), so running
            ' this twice on the same object counts twice.
            SettingsSeparate(0).FileVersion = FvInfo.FileVersion.ToString

            'バックアップ更新間隔フル
            SettingsSeparate(0).SeparateUpdate += 1

            'バックアップ先のメディアの種類
            If Me.txtFolder.Text.StartsWith("\\") = True Then
                ' Paths starting with "\\" are classed as network before any DriveInfo is built,
                ' because DriveInfo rejects a UNC root such as "\\server\share" with an
                ' ArgumentException.
                SettingsSeparate(0).MediaType = CommonVB.CommonFunc.enmMediaType.NetworkDrive
            Else
                ' For a local path, GetPathRoot gives the drive root, e.g. "E:\backup" becomes
                ' "E:\", and that drive's DriveType picks the media type below.
                Dim Drv As New System.IO.DriveInfo(System.IO.Path.GetPathRoot(Me.txtFolder.Text))
                ' Removable drives map to Removable. DriveType.CDRom, Ram, NoRootDirectory and Unknown
                ' all fall to NotSet.
                Select Case Drv.DriveType
                    Case System.IO.DriveType.Removable
                        SettingsSeparate(0).MediaType = CommonVB.CommonFunc.enmMediaType.Removable
                    Case System.IO.DriveType.Fixed
                        SettingsSeparate(0).MediaType = CommonVB.CommonFunc.enmMediaType.Fixed
                    Case System.IO.DriveType.Network
                        SettingsSeparate(0).MediaType = CommonVB.CommonFunc.enmMediaType.NetworkDrive
                    Case Else
                        SettingsSeparate(0).MediaType = CommonVB.CommonFunc.enmMediaType.NotSet
                End Select
            End If

            'ここからTreeviewに表示しているItemに対応するsettingを生成する
            Dim Setting As New ReadWriteXML.ReadWriteConfigXML.clsSetting
            ' Each tSetting entry is rewritten in place: a clone is edited, and a further clone is
            ' stored back at the same index, so the loop never changes the count or order of the
            ' entries.
            For i As Integer = 0 To SettingsSeparate(0).tSetting.Count - 1
                Setting = SettingsSeparate(0).tSetting(i).CloneCopy

                With Setting
                    '世代数
                    If Me.cmbGeneration.SelectedIndex = 0 Then
                        ' Index 0 of cmbGeneration stores 0 and ignores numUpDwGeneration. Any
                        ' other index copies the spinner value, e.g. index 1 with the spinner at 5
                        ' stores 5.
                        .SaveGeneration = 0
                    Else
                        .SaveGeneration = Me.numUpDwGeneration.Value
                    End If

                    '削除モード 
                    Dim bWork As Boolean = True
                    ' Select Case True takes the first radio button whose Checked is True. If
                    ' neither is checked, DeleteMode keeps the value cloned from the existing
                    ' setting.
                    Select Case bWork
                        Case Me.rdbModeDelete1.Checked '一定世代数を超えるバックアップデータが作成される度に1世代を削除
                            .DeleteMode = ReadWriteXML.ReadWriteConfigXML.clsSetting.enmDeleteMode.すぐに処理を実行
                        Case Me.rdbModeDelete2.Checked ''一定期間前を越えるバックアップデータがコピーされる度に削除処理を行う
                            .DeleteMode = ReadWriteXML.ReadWriteConfigXML.clsSetting.enmDeleteMode.一定期間前を越えるバックアップデータが作成される度に削除処理を行う
                            ' For the 指定世代前の内容に復元 kind, rdbModeDelete2 still ends as すぐに処理を実行, so
                            ' that kind gets the same delete mode whichever button is chosen.
                            If .BackupKind = CommonVB.CommonFunc.enmBackupKind.指定世代前の内容に復元 Then
                                '指定世代前の内容に戻すときは「次のとき」ではなく「すぐに」を設定
                                .DeleteMode = ReadWriteXML.ReadWriteConfigXML.clsSetting.enmDeleteMode.すぐに処理を実行
                            End If
                    End Select
                End With

                SettingsSeparate(0).tSetting(i) = Setting.CloneCopy
            Next

            Return True
        Catch ex As System.Exception
            _AccessLog.WriteLog(AccessLog.AccessLog.enmLogKind.OPERATION, Now, AccessLog.AccessLog.enmMessageLevel.ERR, System.Reflection.MethodBase.GetCurrentMethod().DeclaringType.Name, System.Reflection.MethodBase.GetCurrentMethod().Name, 0, 0, 0, "", ex.Message, "", "")
            MessageBox.Show(Me, System.Reflection.MethodBase.GetCurrentMethod().ReflectedType.Name & ":" & System.Reflection.MethodBase.GetCurrentMethod().Name & vbCrLf & ex.Message, "AirBack エラー", MessageBoxButtons.OK, MessageBoxIcon.Error)
            ' False tells the caller the ByRef objects may already be partly changed, since fields
            ' are written one by one before the failure point.
            Return False
        End Try
    End Function


    ''' <summary>
    ''' Tears down every control held in _DispDriveInfo: each is detached from the form, hidden and
    ''' disposed. The list is cleared only after the loop, so indexes stay valid while iterating.
    ''' </summary>
    Private Sub ResetDispDriveControl()
        Try
            Dim i As Integer

            For i = 0 To Me._DispDriveInfo.Count - 1
                Dim dd As DispDriveInfo.DispDriveInfo = Me._DispDriveInfo.Item(i)
                ' Remove acts only when the control's parent is the form itself and does nothing
                ' otherwise.
                Me.Controls.Remove(dd)
                dd.Visible = False
                dd.Dispose()
            Next
            ' If a Dispose throws, the Catch runs and Clear is skipped, so disposed controls
            ' remain in the list.
            _DispDriveInfo.Clear()
        Catch ex As Exception
            _AccessLog.WriteLog(AccessLog.AccessLog.enmLogKind.OPERATION, Now, AccessLog.AccessLog.enmMessageLevel.ERR, System.Reflection.MethodBase.GetCurrentMethod().DeclaringType.Name, System.Reflection.MethodBase.GetCurrentMethod().Name, 0, 0, 0, "", ex.Message, "", "")
            MessageBox.Show(Me, System.Reflection.MethodBase.GetCurrentMethod().ReflectedType.Name & ":" & System.Reflection.MethodBase.GetCurrentMethod().Name & vbCrLf & ex.Message, "AirBack エラー", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub


#Region "フォルダノードの追加"
    ''' <summary>
    ''' Requires the tree to have a first root, such as the library root DispTreeView1 creates. A
    ''' path that does not exist is ignored without any message.
    ''' </summary>
    Private Sub AddFolderNode(ByVal TreeViewTmp As TreeView, ByVal txtFolderPath As String, ByVal IsChecked As Boolean)
        Try
            If System.IO.Directory.Exists(txtFolderPath) = False Then Exit Sub

            'enmBackupKind.個別フォルダがNodeに無かったら追加
            Dim NodeWork() As TreeNode
            ' With searchAllChildren False, Find looks only at direct children of the first root,
            ' matching the key LD.ToString.
            NodeWork = TreeViewTmp.Nodes(0).Nodes.Find(CommonVB.CommonFunc.enmBackupKind.LD.ToString, False)
            If NodeWork.Length = 0 Then
                With TreeViewTmp.Nodes(0)
                    .Nodes.Add(CommonVB.CommonFunc.enmBackupKind.LD.ToString, CommonVB.CommonFunc.BackupKind.Item(modCommon.DumpBackupKind(CommonVB.CommonFunc.enmBackupKind.LD)))
                    ' A newly added LD node takes IsChecked and image 7; an LD node that already
                    ' exists keeps its own check state.
                    .Nodes(.Nodes.Count - 1).Checked = IsChecked
                    .Nodes(.Nodes.Count - 1).ImageIndex = 7
                    .Nodes(.Nodes.Count - 1).SelectedImageIndex = 7
                End With
            End If

            'フォルダの追加
            Dim NodeWork2() As TreeNode
            ' The folder is looked up under the last child of the first root, which is the LD node
            ' only if nothing was added after it. Both key and text are the full path, so the same
            ' path string is not added twice.
            NodeWork2 = TreeViewTmp.Nodes(0).Nodes(TreeViewTmp.Nodes(0).Nodes.Count - 1).Nodes.Find(txtFolderPath, False)
            If NodeWork2.Length = 0 Then
                With TreeViewTmp.Nodes(0)
                    .Nodes(.Nodes.Count - 1).Nodes.Add(txtFolderPath, txtFolderPath)
                    ' This index expression reaches the node just added, the last child of the
                    ' first root's last child, and gives it IsChecked and image 8.
                    .Nodes(.Nodes.Count - 1).Nodes(.Nodes(.Nodes.Count - 1).Nodes.Count - 1).Checked = IsChecked
                    .Nodes(.Nodes.Count - 1).Nodes(.Nodes(.Nodes.Count - 1).Nodes.Count - 1).ImageIndex = 8
                    .Nodes(.Nodes.Count - 1).Nodes(.Nodes(.Nodes.Count - 1).Nodes.Count - 1).SelectedImageIndex = 8
                End With
            End If
            ' The LD node is expanded whether or not anything was added.
            TreeViewTmp.Nodes(0).Nodes(TreeViewTmp.Nodes(0).Nodes.Count - 1).Expand()

        Catch ex As Exception
            _AccessLog.WriteLog(AccessLog.AccessLog.enmLogKind.OPERATION, Now, AccessLog.AccessLog.enmMessageLevel.ERR, System.Reflection.MethodBase.GetCurrentMethod().DeclaringType.Name, System.Reflection.MethodBase.GetCurrentMethod().Name, 0, 0, 0, "", ex.Message, "", "")
            MessageBox.Show(Me, System.Reflection.MethodBase.GetCurrentMethod().ReflectedType.Name & ":" & System.Reflection.MethodBase.GetCurrentMethod().Name & vbCrLf & ex.Message, "AirBack エラー", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub
#End Region

#Region "設定値をTreeviewに表示する"
    ''' <summary>
    ''' Adds three roots in a fixed order (library, mail, internet) and then addresses them by
    ''' position 0, 1 and 2, so the tree must be empty on entry.
    ''' </summary>
    Private Sub DispTreeView1(ByVal TreeViewTmp As TreeView, ByVal ImageListTmp As ImageList, _
        ByVal SettingS As ReadWriteXML.ReadWriteConfigXML.clsSeparateSettings)
        Try
            Dim sWork() As String = Nothing
            Dim iconW As System.Drawing.Icon = Nothing

            'XMLのconfigListに書き込まれている配列を一行ずつTreviewに表示
            TreeViewTmp.Nodes.Add("ライブラリ", "ライブラリ")
            ' MD, MP, MV, MM and DT get images 1 to 5. When SettingS is given, each also gets a
            ' Tag from tSetting(0) to tSetting(4), so tSetting needs at least five entries, and
            ' their order decides which Tag each node gets.
            TreeViewTmp.Nodes(0).Nodes.Add(CommonVB.CommonFunc.enmBackupKind.MD.ToString, CommonVB.CommonFunc.BackupKind.Item(CommonVB.CommonFunc.enmBackupKind.MD))
            TreeViewTmp.Nodes(0).Nodes(TreeViewTmp.Nodes(0).Nodes.Count - 1).ImageIndex = 1
            TreeViewTmp.Nodes(0).Nodes(TreeViewTmp.Nodes(0).Nodes.Count - 1).SelectedImageIndex = 1
            If Not SettingS Is Nothing Then TreeViewTmp.Nodes(0).Nodes(TreeViewTmp.Nodes(0).Nodes.Count - 1).Tag = SettingS.tSetting(0).BackupObject

            TreeViewTmp.Nodes(0).Nodes.Add(CommonVB.CommonFunc.enmBackupKind.MP.ToString, CommonVB.CommonFunc.BackupKind.Item(CommonVB.CommonFunc.enmBackupKind.MP))
            TreeViewTmp.Nodes(0).Nodes(TreeViewTmp.Nodes(0).Nodes.Count - 1).ImageIndex = 2
            TreeViewTmp.Nodes(0).Nodes(TreeViewTmp.Nodes(0).Nodes.Count - 1).SelectedImageIndex = 2
            If Not SettingS Is Nothing Then TreeViewTmp.Nodes(0).Nodes(TreeViewTmp.Nodes(0).Nodes.Count - 1).Tag = SettingS.tSetting(1).BackupObject

            TreeViewTmp.Nodes(0).Nodes.Add(CommonVB.CommonFunc.enmBackupKind.MV.ToString, CommonVB.CommonFunc.BackupKind.Item(CommonVB.CommonFunc.enmBackupKind.MV))
            TreeViewTmp.Nodes(0).Nodes(TreeViewTmp.Nodes(0).Nodes.Count - 1).ImageIndex = 3
            TreeViewTmp.Nodes(0).Nodes(TreeViewTmp.Nodes(0).Nodes.Count - 1).SelectedImageIndex = 3
            If Not SettingS Is Nothing Then TreeViewTmp.Nodes(0).Nodes(TreeViewTmp.Nodes(0).Nodes.Count - 1).Tag = SettingS.tSetting(2).BackupObject

            TreeViewTmp.Nodes(0).Nodes.Add(CommonVB.CommonFunc.enmBackupKind.MM.ToString, CommonVB.CommonFunc.BackupKind.Item(CommonVB.CommonFunc.enmBackupKind.MM))
            TreeViewTmp.Nodes(0).Nodes(TreeViewTmp.Nodes(0).Nodes.Count - 1).ImageIndex = 4
            TreeViewTmp.Nodes(0).Nodes(TreeViewTmp.Nodes(0).Nodes.Count - 1).SelectedImageIndex = 4
            If Not SettingS Is Nothing Then TreeViewTmp.Nodes(0).Nodes(TreeViewTmp.Nodes(0).Nodes.Count - 1).Tag = SettingS.tSetting(3).BackupObject

            TreeViewTmp.Nodes(0).Nodes.Add(CommonVB.CommonFunc.enmBackupKind.DT.ToString, CommonVB.CommonFunc.BackupKind.Item(CommonVB.CommonFunc.enmBackupKind.DT))
            TreeViewTmp.Nodes(0).Nodes(TreeViewTmp.Nodes(0).Nodes.Count - 1).ImageIndex = 5
            TreeViewTmp.Nodes(0).Nodes(TreeViewTmp.Nodes(0).Nodes.Count - 1).SelectedImageIndex = 5
            If Not SettingS Is Nothing Then TreeViewTmp.Nodes(0).Nodes(TreeViewTmp.Nodes(0).Nodes.Count - 1).Tag = SettingS.tSetting(4).BackupObject

            ' The mail root gets image 6, and its children are chosen from MailerBrowser below.
            TreeViewTmp.Nodes.Add("メール", "メール")
            TreeViewTmp.Nodes(1).ImageIndex = 6
            TreeViewTmp.Nodes(1).SelectedImageIndex = 6

            ' Each entry is split on "::" into at least four fields: field 0 is the node key, 1
            ' its text, 2 goes to ExistsRegKey, and 3 selects the root ("0" mail here, "1"
            ' internet later). An entry with fewer fields throws and ends the method, so no later
            ' entries are shown.
            For i As Integer = 0 To CommonVB.CommonFunc.MailerBrowser.Length - 1
                sWork = Split(CommonVB.CommonFunc.MailerBrowser(i), "::")
                If sWork(3) = "0" Then
                    If CommonVB.CommonFunc.ExistsRegKey(sWork(2), iconW) = True Then
                        ' The icon left in iconW by ExistsRegKey is appended, so the new node's
                        ' image index is the list's last index, Images.Count - 1.
                        ImageListTmp.Images.Add("", iconW)
                        TreeViewTmp.Nodes(1).Nodes.Add(sWork(0), sWork(1))
                        TreeViewTmp.Nodes(1).Nodes(TreeViewTmp.Nodes(1).Nodes.Count - 1).ImageIndex = ImageListTmp.Images.Count - 1
                        TreeViewTmp.Nodes(1).Nodes(TreeViewTmp.Nodes(1).Nodes.Count - 1).SelectedImageIndex = ImageListTmp.Images.Count - 1
                    End If
                End If

            Next

            ' The internet root gets image 7 and takes the entries whose fourth field is "1",
            ' added the same way as the mail entries.
            TreeViewTmp.Nodes.Add("インターネット", "インターネット")
            TreeViewTmp.Nodes(2).ImageIndex = 7
            TreeViewTmp.Nodes(2).SelectedImageIndex = 7

            For i As Integer = 0 To CommonVB.CommonFunc.MailerBrowser.Length - 1
                sWork = Split(CommonVB.CommonFunc.MailerBrowser(i), "::")
                If sWork(3) = "1" Then
                    If CommonVB.CommonFunc.ExistsRegKey(sWork(2), iconW) = True Then
                        ImageListTmp.Images.Add("", iconW)
                        TreeViewTmp.Nodes(2).Nodes.Add(sWork(0), sWork(1))
                        TreeViewTmp.Nodes(2).Nodes(TreeViewTmp.Nodes(2).Nodes.Count - 1).ImageIndex = ImageListTmp.Images.Count - 1
                        TreeViewTmp.Nodes(2).Nodes(TreeViewTmp.Nodes(2).Nodes.Count - 1).SelectedImageIndex = ImageListTmp.Images.Count - 1
                    End If
                End If
            Next

        Catch ex As Exception
            ' Nodes added before the failure stay in the tree, and icons already appended stay in
            ' ImageListTmp.
            _AccessLog.WriteLog(AccessLog.AccessLog.enmLogKind.OPERATION, Now, AccessLog.AccessLog.enmMessageLevel.ERR, System.Reflection.MethodBase.GetCurrentMethod().DeclaringType.Name, System.Reflection.MethodBase.GetCurrentMethod().Name, 0, 0, 0, "", ex.Message, "", "")
            MessageBox.Show(Me, System.Reflection.MethodBase.GetCurrentMethod().ReflectedType.Name & ":" & System.Reflection.MethodBase.GetCurrentMethod().Name & vbCrLf & ex.Message, "AirBack エラー", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub

    ''' <summary>
    ''' Builds one root with a child per name from the shared SingletonDrives instance. Each child
    ''' is keyed and labelled by the drive name and uses image 8. The root is addressed as Nodes(0),
    ''' so the tree is expected to be empty.
    ''' </summary>
    Private Sub DispTreeView2(ByVal TreeViewTmp As TreeView, ByVal ImageListTmp As ImageList, _
       ByVal SettingS As ReadWriteXML.ReadWriteConfigXML.clsSeparateSettings)
        Try
            Dim Drives As CommonVB.SingletonDrives = CommonVB.SingletonDrives.GetInstance
            Dim sDriveName As String

            TreeViewTmp.Nodes.Add("コンピュータ", "コンピュータ")
            For Each sDriveName In Drives.DriveNames()
                TreeViewTmp.Nodes(0).Nodes.Add(sDriveName, sDriveName)
                TreeViewTmp.Nodes(0).Nodes(TreeViewTmp.Nodes(0).Nodes.Count - 1).ImageIndex = 8
                TreeViewTmp.Nodes(0).Nodes(TreeViewTmp.Nodes(0).Nodes.Count - 1).SelectedImageIndex = 8
            Next
        Catch ex As Exception
            ' Drive nodes added before an error remain in the tree.
            _AccessLog.WriteLog(AccessLog.AccessLog.enmLogKind.OPERATION, Now, AccessLog.AccessLog.enmMessageLevel.ERR, System.Reflection.MethodBase.GetCurrentMethod().DeclaringType.Name, System.Reflection.MethodBase.GetCurrentMethod().Name, 0, 0, 0, "", ex.Message, "", "")
            MessageBox.Show(Me, System.Reflection.MethodBase.GetCurrentMethod().ReflectedType.Name & ":" & System.Reflection.MethodBase.GetCurrentMethod().Name & vbCrLf & ex.Message, "AirBack エラー", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub
#End Region

End Class
