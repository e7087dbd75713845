' Drives the settings panel of a user control that has two tabs: a category tree at tab index 0
' and a folder tree. Each handler first finds the clsSetting for the selected node. On the
' category tab it searches _tSeparateSetting.tSetting by BackupKind, and on the folder tab it
' reads the node's Tag. The handlers then open the schedule or exclusion dialogs and receive the
' results through those dialogs' events. Results are written back as CloneCopy results into the
' shared list, into the node Tag, or both. ChangeSetting reacts to every input control, updates
' dependent controls, and passes the change to the handler for the current tab unless _isNoAction
' is set.
Imports System.Math
Imports CommonVB.CommonFunc
Imports ReadWriteXML.ReadWriteConfigXML
Imports CommonVB
Imports GrapeCity.Win.PlusPak

Partial Public Class SetBackupFrom2
    Inherits System.Windows.Forms.UserControl

#Region "関数"


#Region "設定画面＆ツリビ有効・無効設定"
    ''' <summary>
    ''' 設定画面の入力項目有効・無効の設定
    ''' </summary>
    ''' <param name="isEnabled">入力項目有効・無効の設定</param>
    ''' <param name="node">選択されたノード</param>
    ''' <remarks></remarks>
    Private Sub SetInputControlEnabled(ByVal isEnabled As Boolean, ByVal node As TreeNode)
        ' Works in two passes. The top-level groups first follow isEnabled, then the node's
        ' position refines that state. A root node hides the exclusion and subordinate buttons. A
        ' child node loses the generation, interval, VSS, schedule and password controls, and its
        ' parent's caption decides what comes back.
        Try
            '　入力項目の臨時　排他的制御
            grpBoxBackupMethod.Enabled = isEnabled
            grpBoxBackupMethod.Visible = isEnabled
            grpBoxSaveDel.Enabled = isEnabled
            grpBoxSaveDel.Visible = isEnabled
            ' The shell group exists only in the FS and FSPro modes, so in the other modes its
            ' state is left as it was.
            If _eModeAct = enmActMode.FS Or _eModeAct = enmActMode.FSPro Then
                grpBoxShell.Enabled = isEnabled
                grpBoxShell.Visible = isEnabled
            End If
            ' Child node: the shared controls are switched off first. The Case Else branch below
            ' turns the generation controls back on, but the interval, VSS, schedule and password
            ' controls stay disabled for every child node.
            If Not node.Parent Is Nothing Then
                lblFix83.Visible = False
                lblSaveGen.Visible = False
                cmbDelMethod.Enabled = False
                cmbDelMethod.Visible = False
                chbLeaveGen.Enabled = False
                chbLeaveGen.Visible = False
                numUpDownInterval.Enabled = False
                lblInterval.Enabled = False
                chbVSS.Enabled = False
                chbVSS.Visible = False
                btnSchedule.Enabled = False
                btnPassword.Enabled = False
                ' Under the mail, internet and other parents, the PC modes hide the exclusion
                ' button, and "other" also hides the save/delete group and VSS. In the FS modes
                ' these three cases leave btnRejectFile untouched.
                Select Case node.Parent.Text
                    Case "メール"
                        If _eModeAct = enmActMode.PC Or _eModeAct = enmActMode.PCPro Then
                            btnRejectFile.Enabled = False
                            btnRejectFile.Visible = False
                        End If
                    Case "インターネット"
                        If _eModeAct = enmActMode.PC Or _eModeAct = enmActMode.PCPro Then
                            btnRejectFile.Enabled = False
                            btnRejectFile.Visible = False
                        End If
                    Case "その他"
                        If _eModeAct = enmActMode.PC Or _eModeAct = enmActMode.PCPro Then
                            btnRejectFile.Enabled = False
                            btnRejectFile.Visible = False
                            grpBoxSaveDel.Enabled = False
                            grpBoxSaveDel.Visible = False
                            chbVSS.Enabled = False
                            chbVSS.Visible = False
                        End If
                    Case Else
                        lblFix83.Visible = True
                        lblSaveGen.Visible = True
                        cmbDelMethod.Enabled = True
                        cmbDelMethod.Visible = True
                        chbLeaveGen.Enabled = True
                        chbLeaveGen.Visible = True
                        ' 除外設定
                        If node.Level >= 1 Then
                            btnRejectFile.Enabled = True
                            btnRejectFile.Visible = True
                            ' The subordinate button is shown only on the folder tab. On the
                            ' category tab it keeps whatever state it had.
                            If TabControlBackupFrom.SelectedTab.Text = KeywordFolder Then
                                btnSubordination.Enabled = True
                                btnSubordination.Visible = True
                            End If
                        Else
                            btnRejectFile.Enabled = False
                            btnRejectFile.Visible = True
                            btnSubordination.Enabled = False
                            btnSubordination.Visible = False
                        End If
                End Select
            Else
                ' Root node: it has no setting of its own, so the exclusion, subordinate and (in
                ' FS modes) shell controls are all hidden.
                btnRejectFile.Enabled = False
                btnRejectFile.Visible = False
                btnSubordination.Enabled = False
                btnSubordination.Visible = False
                If _eModeAct = enmActMode.FS Or _eModeAct = enmActMode.FSPro Then
                    grpBoxShell.Enabled = False
                    grpBoxShell.Visible = False
                End If
            End If
        Catch ex As Exception
            ' Every handler in this class reports errors this way: class name and method name from
            ' reflection, then the message. The exception is swallowed, so controls already
            ' changed before the failure stay changed.
            MessageBox.Show(Me, System.Reflection.MethodInfo.GetCurrentMethod.ReflectedType.Name & ":" & System.Reflection.MethodInfo.GetCurrentMethod.Name & vbCrLf & ex.Message, "AirBack エラー", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub
#End Region

#Region "カテゴリとフォルダ設定変更"

    'タブコントロールが変更された場合、TreeViewCategory、TreeViewFolder、設定タブを更新する
    Private Sub TabControlBackupFrom_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TabControlBackupFrom.SelectedIndexChanged
        ' Re-reads the setting for the node selected on the newly shown tab, refreshes the tree
        ' selection, and then loads the values into the panel.
        Try

            Dim tSetting As clsSetting = Nothing
            Dim i, ixSetting As Integer

            '分離モードの場合
            If TabControlBackupFrom.SelectedIndex = 0 Then
                btnSubordination.Visible = False
                btnSubordination.Enabled = False

                ' Only level-1 category nodes carry a setting. Level-0 nodes are group headings.
                If Not TreeViewCategory.SelectedNode Is Nothing AndAlso TreeViewCategory.SelectedNode.Level = 1 Then
                    ixSetting = -1
                    'TreeViewCategoryのカテゴリIDとタグから該当するカテゴリの設定を呼び出す
                    If TreeViewCategory.SelectedNode.Parent Is TreeViewCategory.Nodes(0) Then
                        'データベース
                        For i = 0 To 4

                            If _tSeparateSetting.tSetting(i).BackupKind.ToString = TreeViewCategory.SelectedNode.Name Then
                                ixSetting = i
                                Exit For
                            End If
                        Next
                    ElseIf TreeViewCategory.SelectedNode.Parent Is TreeViewCategory.Nodes(1) OrElse TreeViewCategory.SelectedNode.Parent Is TreeViewCategory.Nodes(2) Then
                        'メール
                        'インターネット
                        Dim keyword As String
                        Dim idxBackup As Integer
                        ' Mail and browser nodes are matched by the keyword GetMailerBrowerKey
                        ' derives from the node text, and the search starts at slot 5, past the
                        ' database slots.
                        keyword = CommonFunc.GetMailerBrowerKey(TreeViewCategory.SelectedNode.Text, idxBackup)
                        For i = 5 To _tSeparateSetting.tSetting.Count - 1
                            If _tSeparateSetting.tSetting(i).BackupKind.ToString = keyword Then
                                ixSetting = i
                                Exit For
                            End If
                        Next
                    End If
                    ' When no slot matches, ixSetting stays -1, tSetting stays Nothing, and
                    ' SetSettings is skipped below.
                    If ixSetting >= 0 Then
                        tSetting = _tSeparateSetting.tSetting(ixSetting)

                    End If
                End If


                If Not TreeViewCategory.SelectedNode Is Nothing Then
                    Dim Node As TreeNode = TreeViewCategory.SelectedNode
                    ' A level-0 heading shows the hint label instead of the settings panel.
                    If TreeViewCategory.SelectedNode.Level = 0 Then
                        PanelSetting.Visible = False
                        lblMsg.Visible = True
                    Else
                        PanelSetting.Visible = True
                        lblMsg.Visible = False
                        '更新のために一度nullにする
                        TreeViewCategory.SelectedNode = Nothing
                        ' Assigning the node that is already selected would not raise the TreeView
                        ' selection events, so it is cleared first and then reassigned.
                        TreeViewCategory.SelectedNode = Node
                    End If
                End If

            Else
                ' Folder tab: the subordinate button is available, and the setting comes straight
                ' from the node's Tag. A Tag of Nothing leaves tSetting as Nothing.
                btnSubordination.Visible = True
                btnSubordination.Enabled = True
                If Not TreeViewFolder.SelectedNode Is Nothing Then
                    tSetting = CType(TreeViewFolder.SelectedNode.Tag, clsSetting)
                End If

                'タグから設定を呼び出す
                If Not TreeViewFolder.SelectedNode Is Nothing Then
                    Dim Node As TreeNode = TreeViewFolder.SelectedNode
                    If TreeViewFolder.SelectedNode.Level = 0 Then
                        PanelSetting.Visible = False
                        lblMsg.Visible = True
                    Else
                        PanelSetting.Visible = True
                        lblMsg.Visible = False
                        '更新のために一度nullにする
                        TreeViewFolder.SelectedNode = Nothing
                        TreeViewFolder.SelectedNode = Node
                    End If
                End If
            End If

            ' SetSettings runs after the reselect above, so its values are the last ones loaded
            ' into the panel.
            If Not tSetting Is Nothing Then
                SetSettings(tSetting)
            End If
        Catch ex As Exception
            MessageBox.Show(Me, System.Reflection.MethodInfo.GetCurrentMethod.ReflectedType.Name & ":" & System.Reflection.MethodInfo.GetCurrentMethod.Name & vbCrLf & ex.Message, "AirBack エラー", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try

    End Sub

    'スケージール設定
    Private Sub btnSchedule_Click(sender As System.Object, e As System.EventArgs) Handles btnSchedule.Click
        Try
            Dim tSetting As clsSetting = Nothing
            ' Finds the setting for the current node, converts it into the dialog's schedule
            ' structure, and opens the schedule dialog modally.
            Dim selectedTabText As String = TabControlBackupFrom.SelectedTab.Text
            Dim idxSetting As Integer
            Select Case selectedTabText
                Case KeywordCategory
                    Dim backupKind As enmBackupKind
                    Dim keywordMailer As String = ""
                    idxSetting = -1

                    ' GetBackupKind maps the node to a kind. With an empty mailer keyword, the
                    ' search returns the setting and its list index. If no setting is found, the
                    ' dialog is not opened.
                    GetBackupKind(TreeViewCategory.SelectedNode, backupKind, keywordMailer)
                    tSetting = SearchSettingByBackupKind(backupKind, idxSetting, "")
                    If tSetting Is Nothing Or idxSetting < 0 Then
                        Exit Sub
                    End If

                Case KeywordFolder 'フォルダバックアップの場合
                    tSetting = CType(TreeViewFolder.SelectedNode.Tag, clsSetting)
                    If tSetting Is Nothing Then
                        Exit Sub
                    End If
            End Select

            ' A new dialog is created each time and stored in the event-bound field, so its
            ' SendSchduleData event reaches the handler below while it is shown.
            _frmSchedule = New frmSchedule()
            Dim tSchduleCurrent As frmSchedule.typSchdule = _frmSchedule.InfoSchedule
            Dim tSchdule As frmSchedule.typSchdule = New frmSchedule.typSchdule()
            Dim i, j As Integer

            tSchdule.Initialize()
            ' SchduleMode is a bit mask with one bit per week. 31 (1+2+4+8+16) means all five bits
            ' are set, which is read as every week.
            tSchdule.IsEveryWeek = tSetting.SchduleMode = 31
            For i = 0 To UBound(tSchdule.IsWeek)
                ' Bit i gives week i. For example, SchduleMode 5 (binary 101) sets IsWeek(0) and
                ' IsWeek(2).
                tSchdule.IsWeek(i) = (tSetting.SchduleMode >> i And 1) = 1
            Next
            ' Each DayOfWeek entry is "column:value". For example, "03:15" in list i sets
            ' SettingDay(i, 3) = 15.
            For i = 0 To UBound(tSetting.DayOfWeek)
                For Each str As String In tSetting.DayOfWeek(i)
                    Dim sName() As String = Split(str, ":")
                    tSchdule.SettingDay(i, sName(0)) = CType(sName(1), Short)
                Next
            Next
            _frmSchedule.InfoSchedule = tSchdule
            _frmSchedule.ShowDialog(Me)
            _frmSchedule.Dispose()


        Catch ex As Exception
            MessageBox.Show(Me, System.Reflection.MethodInfo.GetCurrentMethod.ReflectedType.Name & ":" & System.Reflection.MethodInfo.GetCurrentMethod.Name & vbCrLf & ex.Message, "AirBack エラー", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try

    End Sub

    Private Sub _frmSchedule_SendSchduleData(ByVal tSchdule As frmSchedule.typSchdule) Handles _frmSchedule.SendSchduleData
        ' Receives the edited schedule, encodes it back into the setting, updates the label, and
        ' stores the result in the list and in the selected node's Tag.
        Try
            Dim tSetting As clsSetting = Nothing
            Dim i, j As Integer
            Dim idxSetting As Integer = -1
            Dim isActSetting As Boolean = False
            Select Case TabControlBackupFrom.SelectedTab.Text
                Case KeywordCategory
                    Dim keywordMailer As String = ""

                    Dim backupKind As enmBackupKind
                    GetBackupKind(TreeViewCategory.SelectedNode, backupKind, keywordMailer)
                    tSetting = SearchSettingByBackupKind(backupKind, idxSetting, "")
                    If tSetting Is Nothing Or idxSetting < 0 Then
                        Exit Sub
                    End If

                    ' The active flag is kept from the stored setting, so saving a schedule does
                    ' not change it.
                    isActSetting = tSetting.IsDoAct
                Case KeywordFolder
                    Dim backupKind As enmBackupKind
                    Dim keywordMailer As String = ""
                    GetBackupKind(TreeViewFolder.SelectedNode, backupKind, keywordMailer)

                    ' The folder tab first tries a lookup by kind and mailer keyword. If that
                    ' fails it falls back to the node's Tag, and the IsDoAct flag is always taken
                    ' from that Tag.
                    tSetting = SearchSettingByBackupKind(backupKind, idxSetting, keywordMailer)
                    If tSetting Is Nothing Or idxSetting < 0 Then
                        tSetting = CType(TreeViewFolder.SelectedNode.Tag, clsSetting)
                        If tSetting Is Nothing Then
                            Exit Sub
                        End If
                    End If
                    If Not TreeViewFolder.SelectedNode Is Nothing Then
                        isActSetting = CType(TreeViewFolder.SelectedNode.Tag, clsSetting).IsDoAct
                    End If
            End Select

            '設定を保存

            tSetting.BackupMode = enmBackupMode.Schedule '1
            ' Receiving schedule data always switches the backup mode to Schedule.
            tSetting.IsDoAct = isActSetting

            ' Reverses the decoding in btnSchedule_Click. Every week gives 31. Otherwise the bits
            ' are summed, so IsWeek(1) and IsWeek(3) give 2 + 8 = 10. CInt is needed because ^
            ' returns a Double.
            If tSchdule.IsEveryWeek Then
                tSetting.SchduleMode = 31

            Else
                tSetting.SchduleMode = 0
                For i = 0 To UBound(tSchdule.IsWeek)
                    If tSchdule.IsWeek(i) Then
                        tSetting.SchduleMode += CInt(2 ^ i)
                    End If
                Next

            End If
            ' Each day's list is rebuilt from the grid. Cells with values of 0 or more become
            ' "jj:vv" with two-digit padding, so j = 3 and value 15 give "03:15". Negative cells
            ' are dropped.
            For i = 0 To UBound(tSchdule.SettingDay)
                tSetting.DayOfWeek(i).Clear()
                For j = 0 To UBound(tSchdule.SettingDay, 2)
                    If tSchdule.SettingDay(i, j) >= 0 Then
                        tSetting.DayOfWeek(i).Add(j.ToString("00") & ":" & tSchdule.SettingDay(i, j).ToString("00"))
                    End If
                Next
            Next

            ' The label shows "none" only when every day's list is empty.
            If Array.TrueForAll(tSetting.DayOfWeek, Function(d) d.Count = 0) Then
                lblSchdule.Text = "設定無"
            Else
                lblSchdule.Text = "設定有"
            End If

            ' A negative index means the setting was not found in the list, so the result is
            ' appended. Otherwise it replaces the slot it came from.
            If idxSetting < 0 Then
                _tSeparateSetting.tSetting.Add(tSetting.CloneCopy)
            Else
                _tSeparateSetting.tSetting(idxSetting) = tSetting.CloneCopy
            End If
            ' The node Tag is updated as well, so the next read from the tree on tab change or
            ' button press sees the new schedule.
            Select Case TabControlBackupFrom.SelectedTab.Text
                Case KeywordCategory
                    TreeViewCategory.SelectedNode.Tag = tSetting.CloneCopy
                Case KeywordFolder
                    TreeViewFolder.SelectedNode.Tag = tSetting.CloneCopy
            End Select
        Catch ex As Exception
            MessageBox.Show(Me, System.Reflection.MethodInfo.GetCurrentMethod.ReflectedType.Name & ":" & System.Reflection.MethodInfo.GetCurrentMethod.Name & vbCrLf & ex.Message, "AirBack エラー", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try

    End Sub

    '除外フォルダ/期間設定ボタンを押された場合の処理
    Private Sub btnRejectFile_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnRejectFile.Click
        ' Opens the exclusion dialog that suits the tab: frmSelectFolderAndFile for categories and
        ' frmSelectFile for folders. Changes return through their SendRejectData events.
        Try
            Dim tSetting As clsSetting = Nothing
            Dim selectedTabText As String = TabControlBackupFrom.SelectedTab.Text
            Select Case selectedTabText
                Case KeywordCategory
                    If TreeViewCategory.SelectedNode Is Nothing Then
                        Exit Sub
                    End If
                    Dim expectBackupKind As enmBackupKind = enmBackupKind.NULL
                    Dim keywordMailer As String = ""
                    GetBackupKind(TreeViewCategory.SelectedNode, expectBackupKind, keywordMailer)

                    Dim isFind As Boolean = False
                    ' Linear scan on BackupKind alone, and the first match wins. Unlike
                    ' SearchSettingByBackupKind, no mailer keyword is used. The dialog receives
                    ' the CloneCopy result, not the list entry itself.
                    For i As Integer = 0 To _tSeparateSetting.tSetting.Count - 1
                        If _tSeparateSetting.tSetting(i).BackupKind = expectBackupKind Then
                            tSetting = _tSeparateSetting.tSetting(i).CloneCopy()
                            isFind = True
                            Exit For
                        End If
                    Next
                    If Not isFind Then
                        Exit Sub
                    End If
                    If tSetting Is Nothing Then
                        Exit Sub
                    End If
                    _frmSelectFolderAndFile = New frmSelectFolderAndFile(_tMainSetting, tSetting, False)
                    _frmSelectFolderAndFile.ShowDialog(Me)
                    _frmSelectFolderAndFile.Dispose()
                Case KeywordFolder
                    'フォルダバックアップの場合
                    If TreeViewFolder.SelectedNode Is Nothing Then
                        Exit Sub
                    End If
                    tSetting = CType(TreeViewFolder.SelectedNode.Tag, clsSetting)
                    If tSetting Is Nothing Then
                        Exit Sub
                    End If
                    ' The folder dialog receives the node's Tag object itself, with BackupObject
                    ' passed for both path arguments.
                    _frmSelectFile = New frmSelectFile(_tMainSetting, tSetting, tSetting.BackupObject, tSetting.BackupObject)
                    _frmSelectFile.ShowDialog(Me)
                    _frmSelectFile.Dispose()
            End Select
        Catch ex As Exception
            MessageBox.Show(Me, System.Reflection.MethodInfo.GetCurrentMethod.ReflectedType.Name & ":" & System.Reflection.MethodInfo.GetCurrentMethod.Name & vbCrLf & ex.Message, "AirBack エラー", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try

    End Sub

    '除外フォルダ/期間設定ボタンを押されて情報が変わった場合の処理
    Private Sub _frmSelectFolderAndFile_SendRejectData(ByVal lstFolder As System.Collections.Generic.List(Of String), ByVal lstFile As System.Collections.Generic.List(Of String), ByVal lstBackup As String, ByVal IsRejectAll As Boolean) Handles _frmSelectFolderAndFile.SendRejectData
        ' Finds the setting again the same way the button did, replaces both exclusion lists, and
        ' stores the result according to the current tab.
        Try
            Dim backupKind As enmBackupKind
            Dim keywordMailer As String = ""
            Dim idxSetting As Integer = -1

            Dim tSetting As clsSetting = Nothing
            Dim selectedTabText As String = TabControlBackupFrom.SelectedTab.Text
            Select Case selectedTabText
                Case KeywordCategory
                    GetBackupKind(TreeViewCategory.SelectedNode, backupKind, keywordMailer)
                    tSetting = SearchSettingByBackupKind(backupKind, idxSetting, "")
                    If tSetting Is Nothing Or idxSetting < 0 Then
                        Exit Sub
                    End If
                Case KeywordFolder
                    tSetting = CType(TreeViewFolder.SelectedNode.Tag, clsSetting)
                    If tSetting Is Nothing Then
                        Exit Sub
                    End If
            End Select

            With tSetting
                ' Clear followed by InsertRange at 0 replaces each list's contents with the
                ' dialog's lists.
                .RejectFolder.Clear()
                .RejectFolder.InsertRange(0, lstFolder)
                .RejectFile.Clear()
                .RejectFile.InsertRange(0, lstFile)
            End With

            ' The label reads "excluded" if either list has entries, and "none" only when both are
            ' empty.
            If tSetting.RejectFile.Count = 0 And tSetting.RejectFolder.Count = 0 Then
                lblRejectFile.Text = "除外無"
            Else
                lblRejectFile.Text = "除外有"
            End If

            Select Case TabControlBackupFrom.SelectedTab.Text
                Case KeywordCategory
                    ' idxSetting is 0 or more here because of the earlier exit. The new exclusions
                    ' are then pushed to the matching folder tree node.
                    _tSeparateSetting.tSetting(idxSetting) = tSetting.CloneCopy
                    SetRejectFileAndFolderToTreeViewFolder(TreeViewCategory.SelectedNode)
                Case KeywordFolder
                    TreeViewFolder.SelectedNode.Tag = tSetting.CloneCopy
            End Select
        Catch ex As Exception
            MessageBox.Show(Me, System.Reflection.MethodInfo.GetCurrentMethod.ReflectedType.Name & ":" & System.Reflection.MethodInfo.GetCurrentMethod.Name & vbCrLf & ex.Message, "AirBack エラー", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try

    End Sub

    '除外フォルダ/期間設定ボタンを押されて情報が変わった場合の処理
    Private Sub _frmSelectFile_SendRejectData(ByVal dispFolder As String, ByVal lstFile As System.Collections.Generic.List(Of String)) Handles _frmSelectFile.SendRejectData
        ' Only the folder tab opens frmSelectFile, so this handler always works on the folder
        ' tree's selected node.
        Try

            Dim keywordMailer As String = ""
            Dim idxSetting As Integer = -1
            Dim tSetting As clsSetting = Nothing

            'フォルダバックアップの場合
            tSetting = CType(TreeViewFolder.SelectedNode.Tag, clsSetting)
            If tSetting Is Nothing Then
                Exit Sub
            End If
            With tSetting
                ' Only the file list is replaced. RejectFolder is kept and still counts toward the
                ' label below.
                .RejectFile.Clear()
                .RejectFile.InsertRange(0, lstFile)
            End With
            If tSetting.RejectFile.Count = 0 And tSetting.RejectFolder.Count = 0 Then
                lblRejectFile.Text = "除外無"
            Else
                lblRejectFile.Text = "除外有"
            End If

            ' The node's Tag is replaced with the CloneCopy result of the edited setting.
            TreeViewFolder.SelectedNode.Tag = tSetting.CloneCopy
        Catch ex As Exception
            MessageBox.Show(Me, System.Reflection.MethodInfo.GetCurrentMethod.ReflectedType.Name & ":" & System.Reflection.MethodInfo.GetCurrentMethod.Name & vbCrLf & ex.Message, "AirBack エラー", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try

    End Sub

    'カテゴリ・フォルダ設定変更
    Private Sub ChangeSetting(ByVal sender As System.Object, ByVal e As System.EventArgs) _
Handles cmbBackupMethod.SelectedIndexChanged,
        chbEncryption.CheckedChanged,
        chbCompress.CheckedChanged,
        chbVSS.CheckedChanged,
        chbLeaveGen.CheckedChanged,
        numUpDownInterval.ValueChanged,
        cmbGeneration.SelectedIndexChanged,
        cmbDelMethod.SelectedIndexChanged,
        numUpDwGeneration.ValueChanged
        ' A single handler for nine input controls. It first needs a selected node on the current
        ' tab, then adjusts dependent controls and passes the change on.
        Try
            '　設定画面において設定があるかどうかを判断する
            Dim selectedTabText As String = TabControlBackupFrom.SelectedTab.Text

            Select Case selectedTabText
                Case KeywordCategory
                    If TreeViewCategory.SelectedNode Is Nothing Then
                        Exit Sub
                    End If

                Case KeywordFolder
                    If TreeViewFolder.SelectedNode Is Nothing Then
                        Exit Sub
                    End If
            End Select

            ' The password button follows the encryption checkbox, but only when that checkbox
            ' raised the event.
            If sender Is chbEncryption Then
                btnPassword.Enabled = chbEncryption.Checked
            End If

            ' Backup method index 0 disables the save/delete and shell groups, and any other index
            ' enables them. This runs before the _isNoAction check, so it also happens when
            ' _isNoAction is True.
            If cmbBackupMethod.SelectedIndex = 0 Then
                grpBoxSaveDel.Enabled = False
                grpBoxShell.Enabled = False
            Else
                grpBoxSaveDel.Enabled = True
                grpBoxShell.Enabled = True
            End If

            ' While _isNoAction is True, only the enable states above change. Nothing is written
            ' to the settings or the trees.
            If _isNoAction Then Exit Sub
            Select Case TabControlBackupFrom.SelectedTab.Text
                Case KeywordCategory
                    ' In the PC modes the two trees mirror each other. A category change is copied
                    ' to the folder tree's special-folder and exclusion data.
                    ChangeSettingForCategory(sender, e)
                    If _eModeAct = enmActMode.PC Or _eModeAct = enmActMode.PCPro Then
                        If Not TreeViewCategory.SelectedNode Is Nothing Then
                            SetSpecialFolderSetttingToTreeViewFolder(TreeViewCategory.SelectedNode)
                            SetRejectFileAndFolderToTreeViewFolder(TreeViewCategory.SelectedNode)
                        End If
                    End If
                Case KeywordFolder
                    ' The reverse path: in the PC modes a folder change is copied to the category
                    ' tree's special-folder and exclusion data.
                    ChangeSettingForFolder(sender, e)
                    If _eModeAct = enmActMode.PC Or _eModeAct = enmActMode.PCPro Then
                        If Not TreeViewFolder.SelectedNode Is Nothing Then
                            SetSpecialFolderSetttingToTreeViewCategory(TreeViewFolder.SelectedNode)
                            SetRejectFolderToTreeViewCategory(TreeViewFolder.SelectedNode)
                        End If
                    End If

            End Select
        Catch ex As Exception
            MessageBox.Show(Me, System.Reflection.MethodInfo.GetCurrentMethod.ReflectedType.Name & ":" & System.Reflection.MethodInfo.GetCurrentMethod.Name & vbCrLf & ex.Message, "AirBack エラー", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try

    End Sub

#End Region


#End Region

End Class
