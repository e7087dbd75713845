' Handles the folder tree of the backup-source control. A single change handler is shared by the
' method, generation, compression, encryption, VSS, delete-mode, interval and leave-generation
' controls. It enables the related controls, writes the new value into the clsSetting held in the
' selected node's Tag, and copies that setting down to every descendant node. The node Tags are
' the shared state: each handler reads a setting, edits it and stores a CloneCopy back. When a
' node below an ancestor setting gets its own setting, its relative path goes into the ancestor's
' RejectFolder list, and btnSubordination_Click undoes this by removing the entry and giving the
' node the ancestor's setting again. Node colours and check marks are redrawn after each change so
' they follow IsDoAct and the backup mode.
Imports System.ComponentModel
Imports System.Threading.Thread
Imports GrapeCity.Win.PlusPak
Imports System.Windows.Forms
Imports System.IO
Imports System.Reflection
Imports CommonVB
Imports CommonVB.CommonFunc


Partial Public Class SetBackupFrom2
    Inherits System.Windows.Forms.UserControl

#Region "フォルダから選択 対象実施方法変更"

    ''' <summary>
    ''' フォルダから選択時の対象実施方法で設定変更
    ''' </summary>
    Private Sub ChangeSettingForFolder(ByVal sender As System.Object, ByVal e As System.EventArgs)
        '実施時間は別関数のため含めない
        Try
            ' Only the method and generation combos change the layout here; the value for each
            ' sender is written further down.
            If sender Is cmbBackupMethod Then
                'バックアップ方法変更の場合
                '--- 実行設定項目の外観を整える
                grpBoxShell.Enabled = False
                ' Each method enables only the option controls it uses: the interval box only for
                ' interval, the schedule button only for schedule, and grpBoxShell (disabled just
                ' above for every method) only for schedule.
                Select Case cmbBackupMethod.Text
                    Case "バックアップしない"
                        ' Not backing up disables every option, including compression and
                        ' encryption in all action modes, and clears the node's check mark.
                        numUpDownInterval.Enabled = False
                        lblInterval.Enabled = False
                        btnSchedule.Enabled = False
                        lblSchdule.Enabled = False
                        ' The VSS box is touched only in the two Pro action modes; in other modes
                        ' it keeps its current state.
                        If _eModeAct = enmActMode.PCPro Or _eModeAct = enmActMode.FSPro Then
                            chbVSS.Enabled = False
                            chbVSS.Visible = False
                        End If
                        chbCompress.Enabled = False
                        chbEncryption.Enabled = False
                        grpBoxSaveDel.Enabled = False
                        '--- 対象のチェックを外す
                        TreeViewFolder.SelectedNode.Checked = False      'こうやらないとチェックが入らない

                    Case "リアルタイム"
                        '"インターバル"は無効に
                        btnSchedule.Enabled = False
                        lblSchdule.Enabled = False
                        '"世代数"は有効に ※内容は設定時に書き換えること
                        numUpDownInterval.Enabled = False
                        lblInterval.Enabled = False
                        If _eModeAct = enmActMode.PCPro Or _eModeAct = enmActMode.FSPro Then
                            chbVSS.Enabled = False
                            chbVSS.Visible = False
                        End If
                        ' Compression and encryption are switched on only in the FS and FSPro
                        ' modes; in the PC modes they keep whatever state they already had.
                        If _eModeAct = enmActMode.FS Or _eModeAct = enmActMode.FSPro Then
                            chbCompress.Enabled = True
                            chbEncryption.Enabled = True
                        End If
                        grpBoxSaveDel.Enabled = True
                        '--- 対象のチェックを入れる
                        TreeViewFolder.SelectedNode.Checked = True       'こうやらないとチェックが入らない

                    ' VSS is shown only for schedule and interval, and schedule is the only method
                    ' that turns grpBoxShell back on.
                    Case "スケジュール"
                        numUpDownInterval.Enabled = False
                        lblInterval.Enabled = False
                        btnSchedule.Enabled = True
                        lblSchdule.Enabled = True
                        If _eModeAct = enmActMode.PCPro Or _eModeAct = enmActMode.FSPro Then
                            chbVSS.Enabled = True
                            chbVSS.Visible = True
                        End If
                        If _eModeAct = enmActMode.FS Or _eModeAct = enmActMode.FSPro Then
                            chbCompress.Enabled = True
                            chbEncryption.Enabled = True
                        End If
                        grpBoxSaveDel.Enabled = True
                        '--- 対象のチェックを入れる
                        TreeViewFolder.SelectedNode.Checked = True       'こうやらないとチェックが入らない
                        '動作指定
                        grpBoxShell.Enabled = True

                    Case "インターバル"
                        numUpDownInterval.Enabled = True
                        lblInterval.Enabled = True
                        btnSchedule.Enabled = False
                        lblSchdule.Enabled = False
                        If _eModeAct = enmActMode.PCPro Or _eModeAct = enmActMode.FSPro Then
                            chbVSS.Enabled = True
                            chbVSS.Visible = True
                        End If
                        If _eModeAct = enmActMode.FS Or _eModeAct = enmActMode.FSPro Then
                            chbCompress.Enabled = True
                            chbEncryption.Enabled = True
                        End If
                        grpBoxSaveDel.Enabled = True
                        '--- 対象のチェックを入れる
                        TreeViewFolder.SelectedNode.Checked = True       'こうやらないとチェックが入らない

                    ' Shutdown uses the same layout as real time: no interval, no schedule and no
                    ' VSS, but saving and deleting options stay available.
                    Case "シャットダウン"
                        numUpDownInterval.Enabled = False
                        lblInterval.Enabled = False
                        btnSchedule.Enabled = False
                        lblSchdule.Enabled = False
                        If _eModeAct = enmActMode.PCPro Or _eModeAct = enmActMode.FSPro Then
                            chbVSS.Enabled = False
                            chbVSS.Visible = False
                        End If
                        If _eModeAct = enmActMode.FS Or _eModeAct = enmActMode.FSPro Then
                            chbCompress.Enabled = True
                            chbEncryption.Enabled = True
                        End If
                        grpBoxSaveDel.Enabled = True
                        '--- 対象のチェックを入れる
                        TreeViewFolder.SelectedNode.Checked = True       'こうやらないとチェックが入らない
                End Select

            ElseIf sender Is cmbGeneration Then
                '世代数指定方法が変更された場合
                If cmbGeneration.SelectedIndex = 0 Then     '無期限の場合
                    ' Index 0 means no generation limit, so the count box is greyed out; any other
                    ' index makes the count editable.
                    numUpDwGeneration.Enabled = False
                    lblFixGen.Enabled = False
                Else
                    numUpDwGeneration.Enabled = True
                    lblFixGen.Enabled = True

                End If
            End If

            ' A node without a Tag has no setting to edit, so the layout changes above still apply
            ' but nothing is stored.
            If TreeViewFolder.SelectedNode.Tag Is Nothing Then
                Exit Sub
            End If

            Dim cSetChild As ReadWriteXML.ReadWriteConfigXML.clsSetting
            cSetChild = TreeViewFolder.SelectedNode.Tag
            If cSetChild Is Nothing Then Exit Sub

            Dim nodeParent As TreeNode = Nothing
            Dim settingParent As ReadWriteXML.ReadWriteConfigXML.clsSetting
            ' Finds the nearest ancestor setting. The VSS check below uses that ancestor's path
            ' when one exists, and the node's own path otherwise.
            settingParent = GetParentSetting(TreeViewFolder.SelectedNode, nodeParent, "", False)

            If settingParent Is Nothing Then '親が存在しない
                ' VSS is hidden for a mapped network drive or a path starting with two
                ' backslashes, unless CheckOwnSharedPath reports the path as one of this machine's
                ' own shares, where VSS stays allowed.
                If Not CheckOwnSharedPath(cSetChild.BackupObject) AndAlso _
                    (cSetChild.isNetworkDrive Or cSetChild.BackupObject.StartsWith("\\")) Then 'ローカルピアアクセス以外あと(\\はNWのマイコンピュータでも同じ)
                    chbVSS.Enabled = False
                    chbVSS.Visible = False
                End If
            Else
                ' \\は自分の共有フォルダでない場合(IsOwnSharedFolder=False)に判断する(自分の共有フォルダの場合はＶＳＳは可)
                If Not CheckOwnSharedPath(settingParent.BackupObject) AndAlso _
                    (settingParent.isNetworkDrive Or settingParent.BackupObject.StartsWith("\\")) Then
                    chbVSS.Enabled = False
                    chbVSS.Visible = False
                End If
            End If

            ' The method text is turned into the enmBackupMode stored in the setting; only the
            ' do-not-back-up choice clears IsDoAct.
            If sender Is cmbBackupMethod Then
                'バックアップ方法変更の場合
                Select Case cmbBackupMethod.Text
                    Case "バックアップしない"
                        cSetChild.BackupMode = CommonFunc.enmBackupMode.NOT_TARGET
                        cSetChild.IsDoAct = False
                    Case "リアルタイム"
                        cSetChild.BackupMode = CommonFunc.enmBackupMode.REALTIME
                        cSetChild.IsDoAct = True
                    Case "スケジュール"
                        cSetChild.BackupMode = CommonFunc.enmBackupMode.SCHEDULE
                        cSetChild.IsDoAct = True
                    Case "インターバル"
                        cSetChild.BackupMode = CommonFunc.enmBackupMode.INTERVAL
                        cSetChild.IsDoAct = True
                    Case "シャットダウン"
                        cSetChild.BackupMode = CommonFunc.enmBackupMode.SHUTDOWN
                        cSetChild.IsDoAct = True

                End Select
            ElseIf sender Is chbCompress Then
                cSetChild.IsCompress = chbCompress.Checked
            ElseIf sender Is chbEncryption Then
                cSetChild.IsEncryption = chbEncryption.Checked
                ' Turning encryption off replaces the stored passphrase with the result of
                ' DoEncryptPassphrase on an empty string, so the previous passphrase is not kept.
                If chbEncryption.Checked = False Then
                    cSetChild.PassPhrase = CommonFunc.DoEncryptPassphrase("")
                End If
            ElseIf sender Is chbVSS Then
                cSetChild.IsVSS = chbVSS.Checked
            ElseIf sender Is cmbGeneration Then            '世代数比較方法の変更　変更時は世代数は書き終わっている
                ' Index 0 (unlimited) stores 0 as the generation count; index 1 stores the current
                ' spin value, so a box showing 5 stores 5.
                Select Case cmbGeneration.SelectedIndex
                    Case 0      '無期限
                        cSetChild.SaveGeneration = 0
                    Case 1
                        cSetChild.SaveGeneration = Convert.ToInt32(numUpDwGeneration.Value)
                End Select
            ElseIf sender Is cmbDelMethod Then             '削除方法の変更
                ' SelectedIndex is -1 when nothing is selected, and the guard keeps that out of
                ' DeleteMode; otherwise the index itself is stored as the delete mode.
                If cmbDelMethod.SelectedIndex >= 0 Then
                    cSetChild.DeleteMode = cmbDelMethod.SelectedIndex
                End If
            ElseIf sender Is numUpDwGeneration Then
                cSetChild.SaveGeneration = Convert.ToInt32(numUpDwGeneration.Value)
            ElseIf sender Is numUpDownInterval Then
                cSetChild.BackupInterval = Convert.ToInt32(numUpDownInterval.Value)
            ElseIf sender Is chbLeaveGen Then              '世代数書き換え
                ' The flag is inverted: a checked box stores 0 in IgnoreSyncGenDelete and an
                ' unchecked box stores 1.
                If chbLeaveGen.Checked = True Then
                    cSetChild.IgnoreSyncGenDelete = 0
                Else
                    cSetChild.IgnoreSyncGenDelete = 1
                End If

            End If

            '削除側にも設定

            Dim nodeCollectionPath As TreeNode = Nothing
            Dim nameRejectFolder As String = ""
            Dim collectionPathSetting As ReadWriteXML.ReadWriteConfigXML.clsSetting    'フォルダから選択ではこれを必ず継承する
            ' This second lookup also fills nodeCollectionPath and nameRejectFolder, which are
            ' read below to update the ancestor's node and reject list.
            collectionPathSetting = GetParentSetting(TreeViewFolder.SelectedNode, nodeCollectionPath, nameRejectFolder, False)

            If collectionPathSetting Is Nothing Then      '親が存在しない
                ' With no ancestor setting, the node simply becomes a parent setting itself.
                cSetChild.isParent = True
            Else
                ' Both branches add the node to the ancestor's reject list, so the ancestor stops
                ' covering it, and make the node the parent of its own subtree. They differ only
                ' in IsDoAct and in whether logPrefix is cleared.
                If cSetChild.BackupMode = CommonFunc.enmBackupMode.NOT_TARGET Then       'バックアップしない時
                    '除外フォルダにして、それ以下をバックアップしないフォルダに
                    AddRejectFolder(nameRejectFolder, collectionPathSetting)
                    cSetChild.isParent = True
                    cSetChild.logPrefixParent = ""
                    cSetChild.IsDoAct = False
                    '対象のデータを再設定
                    SetUnderNode(TreeViewFolder.SelectedNode, cSetChild)
                Else        'それ以外の時
                    '除外フォルダにして、これをバックアップされるフォルダに
                    AddRejectFolder(nameRejectFolder, collectionPathSetting)
                    cSetChild.isParent = True
                    cSetChild.logPrefixParent = ""
                    cSetChild.logPrefix = ""
                    cSetChild.IsDoAct = True
                    '対象のデータを再設定
                    SetUnderNode(TreeViewFolder.SelectedNode, cSetChild)

                End If
                ' The edited ancestor is written back into its own node's Tag, so the reject entry
                ' added above stays in the tree.
                nodeCollectionPath.Tag = collectionPathSetting.CloneCopy
            End If
            ' Stores the edited setting back in the selected node; SetUnderNode has already given
            ' copies of it to the descendants.
            TreeViewFolder.SelectedNode.Tag = (cSetChild.CloneCopy)       'データを格納

            '---表示している名前の色を変える
            TreeViewFolder.SelectedNode.ForeColor = GetNodeTextForeColor(cSetChild)     '表示している名前の色を変える
            '子タグの背景色を入れ替える
            ChangeChildNodesTextColor(TreeViewFolder.SelectedNode, TreeViewFolder.SelectedNode.ForeColor)

        Catch ex As Exception
            ' Any exception raised above, including one from a missing selected node, is shown in
            ' a dialog with the class and method name instead of reaching the caller.
            MessageBox.Show(Me, MethodBase.GetCurrentMethod.ReflectedType.Name & ":" & _
                MethodBase.GetCurrentMethod.Name & vbNewLine & ex.Message, "AirBack エラー", _
                MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try

    End Sub

    ''' <summary>
    ''' 計画のルートにある指定ノードの下のすべてのノードの文字色を変える
    ''' </summary>
    ''' <param name="nodeStart"></param>
    ''' <param name="colorDraw"></param>
    ''' <remarks></remarks>
    Private Sub ChangeChildNodesTextColor(ByVal nodeStart As TreeNode, ByVal colorDraw As Color)
        Try
            ' A leaf stops the recursion; otherwise each child, and then depth-first all of its
            ' descendants, gets the same colour.
            If nodeStart.Nodes.Count = 0 Then Exit Sub
            '----  選択中ノードの色を取得-----
            For Each node As TreeNode In nodeStart.Nodes
                node.ForeColor = colorDraw
                If node.Nodes.Count > 0 Then
                    ChangeChildNodesTextColor(node, colorDraw)
                End If
            Next
        Catch ex As Exception
            MessageBox.Show(Me, MethodBase.GetCurrentMethod.ReflectedType.Name & ":" & _
                MethodBase.GetCurrentMethod.Name & vbNewLine & ex.Message, "AirBack エラー", _
                MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub

    ''' <summary>
    ''' 指定ノードの下のすべてのノードに指定の設定をコピーする
    ''' </summary>
    ''' <param name="node"></param>
    ''' <param name="tSet"></param>
    ''' <remarks></remarks>
    Private Sub SetUnderNode(ByVal node As TreeNode, ByVal tSet As ReadWriteXML.ReadWriteConfigXML.clsSetting)
        Dim oSet As ReadWriteXML.ReadWriteConfigXML.clsSetting

        ' Each child gets its own copy with isParent false, the parent's logPrefix as
        ' logPrefixParent, and a path made of the parent's path plus the child's text. For
        ' example, parent C:\data and child docs give C:\data\docs, and a grandchild old then
        ' gives C:\data\docs\old, because the recursion passes the child's copy down.
        For Each childNode As TreeNode In node.Nodes
            oSet = New ReadWriteXML.ReadWriteConfigXML.clsSetting
            oSet = tSet.CloneCopy
            oSet.isParent = False
            oSet.logPrefixParent = tSet.logPrefix           '共通
            oSet.BackupObject = tSet.BackupObject & "\" & childNode.Text

            childNode.Tag = oSet
            childNode.ForeColor = GetNodeTextForeColor(oSet)      '表示している名前の色を変える
            ' The check mark follows IsDoAct, so a subtree set to not back up is unchecked all the
            ' way down.
            childNode.Checked = oSet.IsDoAct               'チェックマークを同期させる
            If childNode.Nodes.Count > 0 Then
                SetUnderNode(childNode, oSet)
            End If
        Next

    End Sub

#End Region

#Region "除外設定関連"

    ''' <summary>
    ''' 対象フォルダは文字列に変換済み。特定のフォルダから除外設定を行った場合、ここで親に追加を行う
    ''' </summary>
    ''' <param name="targetPath"></param>
    ''' <param name="tSetParent"></param>
    ''' <remarks></remarks>
    Private Sub AddRejectFolder(ByVal targetPath As String, ByRef tSetParent As ReadWriteXML.ReadWriteConfigXML.clsSetting)
        Dim isParentStartsSame As Boolean
        Dim isFolderOutMatch As Boolean
        '親フォルダのRejectFolderパラメータに追加(それ以下をすべて除外するので)
        '
        '例：　c:\hoge以下にある場合、親：c:\hoge foo
        '       除外：foo1　のパターンは、親パラメータをを、foo\foo1に変更し、foo以下をすべて無視
        '       除外：aaa aaa\bbbを出し、aaa以下をすべて無視
        targetPath = targetPath.ToLower.Replace(AddFolderSlash(tSetParent.BackupObject.ToLower), "")          'このフォルダから先を除外するという形に変更
        Dim selectedIndex As Integer        '該当の配列番号
        ' targetPath is now lower-case and relative to the parent, e.g. parent c:\hoge and target
        ' c:\hoge\foo\foo1 give foo\foo1; an empty list simply takes it.
        If tSetParent.RejectFolder.Count = 0 Then
            tSetParent.RejectFolder.Add(targetPath)
        Else
            isFolderOutMatch = False
            isParentStartsSame = False
            selectedIndex = -1
            ' Looks for the first entry lying below the new path (it starts with the path plus a
            ' backslash) and replaces it with the shorter path, because excluding the folder
            ' already covers it. For example, entry foo\foo1 and new path foo turn foo\foo1 into
            ' foo.
            For Each folderName As String In tSetParent.RejectFolder
                selectedIndex += 1
                If folderName.ToLower.StartsWith(targetPath & "\") Then
                    isParentStartsSame = True
                    Exit For
                End If
            Next
            If isParentStartsSame AndAlso selectedIndex >= 0 Then
                '親が除外パラメータに存在する場合
                tSetParent.RejectFolder.RemoveAt(selectedIndex)
                tSetParent.RejectFolder.Add(targetPath)
            End If

            ' Duplicate check against lower-cased entries, so a path already present, including
            ' one just added by the replacement step, is not added a second time.
            For Each folderName As String In tSetParent.RejectFolder          '追加しよとしているフォルダがすででに登録されていないか確認
                If folderName.ToLower = targetPath Then
                    isFolderOutMatch = True
                    Exit For
                End If
            Next
            If isFolderOutMatch = False Then        '追加パラメータにない場合追加

                tSetParent.RejectFolder.Add(targetPath)
            End If
        End If
    End Sub

    ''' <summary>
    ''' 対象フォルダは文字列に変換済み。特定のフォルダを設定から除外するため、親の除外パラメータから削除する
    ''' </summary>
    ''' <param name="targetPath"></param>
    ''' <param name="tSetParent"></param>
    ''' <remarks></remarks>
    Private Sub DelRejectFolder(ByVal targetPath As String, ByRef tSetParent As ReadWriteXML.ReadWriteConfigXML.clsSetting)
        ' Converts the path to the same lower-case, parent-relative form that AddRejectFolder
        ' stores, so the comparison below can match its entries.
        targetPath = targetPath.ToLower.Replace(AddFolderSlash(tSetParent.BackupObject.ToLower), "")          'このフォルダから先を除外するという形に変更

        If tSetParent.RejectFolder.Count = 0 Then
            Exit Sub
        End If
        '削除するフォルダが親パラメータに存在するか検査し、存在するなら削除
        Dim isFolderOutMatch As Boolean = False
        Dim selectedIndex As Integer = -1
        ' Only an exact, case-insensitive match is removed; on a match the loop exits with
        ' selectedIndex pointing at that entry.
        For selectedIndex = 0 To tSetParent.RejectFolder.Count - 1
            If tSetParent.RejectFolder(selectedIndex).ToLower = targetPath.ToLower Then
                isFolderOutMatch = True
                Exit For
            End If
        Next
        If isFolderOutMatch = True Then
            tSetParent.RejectFolder.RemoveAt(selectedIndex)
        Else
            '除外フォルダが、親が除外しているフォルダのサブフォルダなら、何もできない（やるとすれば先祖を除外を解除して）
        End If
    End Sub

    ''' <summary>
    ''' 再度親属性、対象フォルダになる
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub btnSubordination_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) _
        Handles btnSubordination.Click

        Try
            If TreeViewFolder.SelectedNode Is Nothing Then Exit Sub
            Dim treeDataSource As TreeView = Nothing
            Dim node As TreeNode = Nothing
            Dim nodeSetParent As TreeNode = Nothing
            Dim nameRejectFolder As String = ""

            ' The tree to work on is chosen by the selected tab's caption, matched against
            ' KeywordCategory or KeywordFolder.
            Select Case TabControlBackupFrom.SelectedTab.Text
                Case KeywordCategory
                    treeDataSource = TreeViewCategory
                Case KeywordFolder
                    treeDataSource = TreeViewFolder
            End Select

            node = treeDataSource.SelectedNode
            Dim tSet As ReadWriteXML.ReadWriteConfigXML.clsSetting
            tSet = node.Tag

            '親指定しようとする設定が特殊フォルダだったら処理しない
            If _eModeAct = enmActMode.PC Or _eModeAct = enmActMode.PCPro Then
                ' In the PC modes, a setting whose path is Desktop, Documents, Music, Pictures, or
                ' the videos folder in the desktop directory's parent is refused, because those
                ' folders stay their own parent. Paths are compared in lower case.
                If tSet.BackupObject.ToLower = Environment.GetFolderPath(Environment.SpecialFolder.Desktop).ToLower Or _
                    tSet.BackupObject.ToLower = Environment.GetFolderPath(Environment.SpecialFolder.MyDocuments).ToLower Or _
                    tSet.BackupObject.ToLower = Environment.GetFolderPath(Environment.SpecialFolder.MyMusic).ToLower Or _
                    tSet.BackupObject.ToLower = Environment.GetFolderPath(Environment.SpecialFolder.MyPictures).ToLower Or _
                    tSet.BackupObject.ToLower = Path.Combine(Path.GetDirectoryName(Environment.GetFolderPath(Environment.SpecialFolder.DesktopDirectory)), "videos").ToLower Then
                    MessageBox.Show(Me, "特殊フォルダは、自分自身が親フォルダです。", "AirBack 注意", _
                            MessageBoxButtons.OK, MessageBoxIcon.Warning)
                    Exit Sub
                End If
            End If

            Dim tSetParent As ReadWriteXML.ReadWriteConfigXML.clsSetting
            Dim isBreakParent As Boolean = False
            ' isBreakParent comes back true when a folder between this node and its ancestor
            ' setting is excluded, and nameRejectFolder then names that folder for the message.
            tSetParent = GetParentSetting(node, nodeSetParent, nameRejectFolder, isBreakParent)
            If isBreakParent = True Then
                MessageBox.Show(Me, "親までの途中フォルダが除外されているので、親属性に合わせることができません。" & vbNewLine & _
                    "途中のフォルダの属性を先に変更してください。" & vbNewLine & _
                    "[" & nameRejectFolder & "]", "AirBack 情報", _
                    MessageBoxButtons.OK, MessageBoxIcon.Information)
                Exit Sub
            ElseIf nodeSetParent Is Nothing OrElse nodeSetParent.Level = 0 Then              '親設定が一番上かいない場合
                MessageBox.Show(Me, "親フォルダが存在しないか、選択されているフォルダ自身が親です。", "AirBack 情報", _
                    MessageBoxButtons.OK, MessageBoxIcon.Information)
                Exit Sub
            End If

            ' The node's own path is saved here because the node is about to take the parent's
            ' copy and must keep its own BackupObject.
            Dim nameBackupObject As String = tSet.BackupObject          ''子として設定する時に、ログ的に対象フォルダは変えない

            ' Removing the node's entry from the parent's reject list puts the folder back under
            ' the parent setting.
            DelRejectFolder(node.Name, tSetParent)           'この階層から直下の親を取り込む時は、親パラメータの自分の除外設定を削除するだけでよい
            '分離設定から削除
            For cnt As Integer = 0 To _tSeparateSetting.tSetting.Count - 1
                ' Drops the first separate setting whose path matches the node's, ignoring case;
                ' the loop exits straight after RemoveAt, so no index is read after the list
                ' shrinks.
                If _tSeparateSetting.tSetting(cnt).BackupObject.ToLower = nameBackupObject.ToLower Then
                    _tSeparateSetting.tSetting.RemoveAt(cnt)
                    Exit For
                End If
            Next
            ' The parent node's Tag gets the parent setting with the reject entry removed.
            nodeSetParent.Tag = tSetParent
            ' The node's new setting is a parent copy with its own path, empty reject folder and
            ' file lists and isParent false. It is then copied to all descendants and shown in the
            ' option controls through SetSettings.
            tSet = tSetParent.CloneCopy
            tSet.BackupObject = nameBackupObject    'ログなどは変えない
            tSet.RejectFolder.Clear()
            tSet.RejectFile.Clear()
            tSet.isParent = False
            treeDataSource.SelectedNode.Tag = tSet
            SetUnderNode(treeDataSource.SelectedNode, tSet)
            SetSettings(tSet)        '設定を反映
            treeDataSource.SelectedNode.ForeColor = GetNodeTextForeColor(tSet)      '表示している名前の色を変える
            ' The node is checked only when IsDoAct is true and the mode is not NOT_TARGET; in
            ' every other case it is unchecked.
            If tSet.IsDoAct = True And Not tSet.BackupMode = CommonFunc.enmBackupMode.NOT_TARGET Then
                'チェクボックスをみせるのはバックアップという設定でスケジュール手動以外
                treeDataSource.SelectedNode.Checked = True       'こうやらないとチェックが入らない
            Else
                treeDataSource.SelectedNode.Checked = False      'こうやらないとチェックが入らない
            End If
        Catch ex As Exception
            MessageBox.Show(Me, MethodBase.GetCurrentMethod.ReflectedType.Name & ":" & _
                MethodBase.GetCurrentMethod.Name & vbNewLine & ex.Message, "AirBack エラー", _
                MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub


#End Region

#Region "フォルダ指定"
    Private Sub btnReferFolder_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) _
        Handles btnReferFolder.Click
        Try

            Dim fld As FolderBrowserDialog = New FolderBrowserDialog
            fld.Description = "追加するフォルダを指定してください。"
            ' The dialog starts at the desktop and offers no new-folder button, so only existing
            ' folders can be picked.
            fld.RootFolder = Environment.SpecialFolder.Desktop                  'デスクトップを起点とする
            fld.ShowNewFolderButton = False

            If fld.ShowDialog(Me) = DialogResult.OK Then
                ' UNC paths are accepted without an existence check. A local path is written only
                ' if directoryExistsWithTimeout confirms it within _timeOut; otherwise the text
                ' box keeps its old value.
                If fld.SelectedPath.StartsWith("\\") Then
                    txtFolder.Text = fld.SelectedPath           'ネットワーク上はアクセスが発生するのでタイムアウトして設定
                ElseIf directoryExistsWithTimeout(fld.SelectedPath, _timeOut) Then
                    txtFolder.Text = fld.SelectedPath           'ディレクトリの存在をタイムアウト付で確認
                End If
            End If
            fld.Dispose()
        Catch ex As Exception
            MessageBox.Show(Me, MethodBase.GetCurrentMethod.ReflectedType.Name & ":" & _
                MethodBase.GetCurrentMethod.Name & vbNewLine & ex.Message, "AirBack エラー", _
                MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub

#End Region


End Class
