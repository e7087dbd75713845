' Keeps the backup settings of five user special folders (desktop, documents, music, pictures,
' videos) in step between the category tree and the folder tree, and applies edits from the
' settings controls to the selected category's setting. Each folder has an index from 0 to 4. That
' index selects the child of the category tree's first root node and the entry of
' _tSeparateSetting.tSetting that the special-folder methods read and write. Changes made in the
' folder tree reach that store through SetSpecialFolderSetttingToTreeViewCategory and
' SetRejectFolderToTreeViewCategory. Stored values go back to the folder tree through the two
' ToTreeViewFolder methods, which find the folder's node with GetNodeFromPath.
' ChangeSettingForCategory tells the sending control apart by sender, edits the selected kind's
' setting and writes it back into the store. Errors show a message box and are not rethrown,
' except in GetNodeFromPath, which returns Nothing instead.
Imports GrapeCity.Win.Buttons

Imports CommonVB.CommonFunc
Imports ReadWriteXML.ReadWriteConfigXML

Partial Public Class SetBackupFrom2
    Inherits System.Windows.Forms.UserControl

    '############################################################################################################
    'Brief  : バックアップ対象やバックアップ種別からTreeViewCategoryのノードカラーを返す
    'Args   : なし
    'Return : 該当バックアップ対象やバックアップ種別のカラー
    '############################################################################################################
    Private Function GetNodeTextForeColor(ByVal tSet As clsSetting) As Color
        ' Dark gray marks a setting that will not run: no setting at all, an inactive one (IsDoAct
        ' False), or mode Unused. The four running modes all give black. A mode value outside the
        ' five cases leaves the Select without a Return, so the function yields the default Color
        ' value.
        If tSet Is Nothing Then
            Return Color.DarkGray
        End If
        If tSet.IsDoAct = False Then
            Return Color.DarkGray
        End If

        Select Case tSet.BackupMode
            Case enmBackupMode.RealTime
                Return Color.Black

            Case enmBackupMode.Schedule
                Return Color.Black

            Case enmBackupMode.Interval
                Return Color.Black

            Case enmBackupMode.App
                Return Color.Black

            Case enmBackupMode.Unused
                Return Color.DarkGray

        End Select
    End Function


    ''' <summary>
    ''' ツリービューカテゴリーのスペシャルフォルダ設定の設定値を変更する
    ''' </summary>
    ''' <param name="node"></param>
    ''' <remarks></remarks>

    Private Sub SetSpecialFolderSetttingToTreeViewCategory(ByVal node As TreeNode)
        ' Copies a folder-tree node's setting into the stored special-folder entry, but only when
        ' the node's BackupObject is exactly one of the five folders, ignoring case. Subfolders
        ' fall to Case Else and are handled by SetRejectFolderToTreeViewCategory. The position in
        ' the Select is also the index into the category tree's first root and into
        ' _tSeparateSetting.tSetting, so reordering either side breaks the pairing.
        Dim specialFolderNode As Windows.Forms.TreeNode
        Dim iArrayIndex As Integer
        Dim strBackupObject As String
        Dim storedSetting As clsSetting
        Dim nodeSetting As clsSetting


        Try
            ' The node's Tag must hold a clsSetting with a BackupObject; a Nothing tag or path
            ' throws and ends in the error box below.
            strBackupObject = CType(node.Tag, clsSetting).BackupObject

            specialFolderNode = Nothing

            Select Case strBackupObject.ToLower
                Case Environment.GetFolderPath(Environment.SpecialFolder.Desktop).ToLower
                    specialFolderNode = TreeViewCategory.Nodes(0).Nodes(0)
                    iArrayIndex = 0

                Case Environment.GetFolderPath(Environment.SpecialFolder.Personal).ToLower
                    specialFolderNode = TreeViewCategory.Nodes(0).Nodes(1)
                    iArrayIndex = 1

                Case Environment.GetFolderPath(Environment.SpecialFolder.MyMusic).ToLower
                    specialFolderNode = TreeViewCategory.Nodes(0).Nodes(2)
                    iArrayIndex = 2

                Case Environment.GetFolderPath(Environment.SpecialFolder.MyPictures).ToLower
                    specialFolderNode = TreeViewCategory.Nodes(0).Nodes(3)
                    iArrayIndex = 3

                Case System.IO.Path.Combine(System.IO.Path.GetDirectoryName(Environment.GetFolderPath(Environment.SpecialFolder.DesktopDirectory)), "videos").ToLower
                    specialFolderNode = TreeViewCategory.Nodes(0).Nodes(4)
                    iArrayIndex = 4

                Case Else

                    Return
            End Select


            If specialFolderNode Is Nothing Then
                Return
            End If

            nodeSetting = node.Tag
            storedSetting = _tSeparateSetting.tSetting(iArrayIndex)

            ' Only a changed setting is stored. When it differs, the node's own setting object
            ' replaces the stored entry, and the category node takes its color and check mark from
            ' that object.
            If nodeSetting.Compare(storedSetting, False) = False Then

                _tSeparateSetting.tSetting(iArrayIndex) = nodeSetting

                ' Setting Category 
                TreeViewCategory.Nodes(0).Nodes(iArrayIndex).ForeColor = GetNodeTextForeColor(nodeSetting)
                TreeViewCategory.Nodes(0).Nodes(iArrayIndex).Checked = nodeSetting.IsDoAct

            End If

        Catch ex As Exception
            ' The error is shown to the user and swallowed, so the caller goes on as though the
            ' step had finished.
            MessageBox.Show(Me, System.Reflection.MethodInfo.GetCurrentMethod.ReflectedType.Name + ":" + System.Reflection.MethodInfo.GetCurrentMethod.Name + vbCrLf + ex.Message, "AirBack エラー", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub

    ''' <summary>
    ''' フォルダツリービューの除外ファイルの設定値をツリービューカテゴリーへ設定する
    ''' </summary>
    ''' <param name="node"></param>
    ''' <remarks></remarks>
    Private Sub SetRejectFolderToTreeViewCategory(ByVal node As TreeNode)
        Dim strBackupObject As String
        Dim folderNode As Windows.Forms.TreeNode
        Dim iArrayIndex As Integer
        Dim blnIsExistReject As Boolean
        Dim srcSetting As clsSetting
        Dim strRejectFolderRelationPath As String
        Dim i As Integer


        Try
            strBackupObject = CType(node.Tag, clsSetting).BackupObject

            folderNode = Nothing

            ' Select Case True takes the first prefix that matches, so the case order decides
            ' which special folder owns a path that starts with more than one of them.
            Select Case True
                Case strBackupObject.ToLower.StartsWith(Environment.GetFolderPath(Environment.SpecialFolder.Desktop).ToLower)
                    folderNode = TreeViewCategory.Nodes(0).Nodes(0)
                    iArrayIndex = 0

                Case strBackupObject.ToLower.StartsWith(Environment.GetFolderPath(Environment.SpecialFolder.Personal).ToLower)
                    folderNode = TreeViewCategory.Nodes(0).Nodes(1)
                    iArrayIndex = 1

                Case strBackupObject.ToLower.StartsWith(Environment.GetFolderPath(Environment.SpecialFolder.MyMusic).ToLower)
                    folderNode = TreeViewCategory.Nodes(0).Nodes(2)
                    iArrayIndex = 2

                Case strBackupObject.ToLower.StartsWith(Environment.GetFolderPath(Environment.SpecialFolder.MyPictures).ToLower)
                    folderNode = TreeViewCategory.Nodes(0).Nodes(3)
                    iArrayIndex = 3

                Case strBackupObject.ToLower.StartsWith(System.IO.Path.Combine(System.IO.Path.GetDirectoryName(Environment.GetFolderPath(Environment.SpecialFolder.DesktopDirectory)), "videos").ToLower)
                    folderNode = TreeViewCategory.Nodes(0).Nodes(4)
                    iArrayIndex = 4

                Case Else

                    Return
            End Select

            If folderNode Is Nothing Then
                Return
            End If

            ' Settingから除外ファイル情報を取り出す
            srcSetting = node.Tag
            blnIsExistReject = False
            strRejectFolderRelationPath = strBackupObject.ToLower.Substring((New String() {Environment.GetFolderPath(Environment.SpecialFolder.Desktop), Environment.GetFolderPath(Environment.SpecialFolder.Personal), Environment.GetFolderPath(Environment.SpecialFolder.MyMusic), Environment.GetFolderPath(Environment.SpecialFolder.MyPictures), System.IO.Path.Combine(System.IO.Path.GetDirectoryName(Environment.GetFolderPath(Environment.SpecialFolder.DesktopDirectory)), "videos")})(iArrayIndex).Length)

            ' The separator left after the prefix is dropped, so "\live" becomes "live". A node
            ' equal to the root itself yields an empty relative path.
            If strRejectFolderRelationPath.StartsWith("\") Then
                strRejectFolderRelationPath = strRejectFolderRelationPath.Substring(1, strRejectFolderRelationPath.Length - 1)
            End If

            ' The whole list is scanned without stopping at the first hit. Each stored entry is
            ' lowered before it is compared with the lowered relative path.
            For i = 0 To _tSeparateSetting.tSetting(iArrayIndex).RejectFolder.Count - 1

                If _tSeparateSetting.tSetting(iArrayIndex).RejectFolder(i).ToLower = strRejectFolderRelationPath Then
                    blnIsExistReject = True
                End If

            Next

            ' A change happens only when the list and the check state disagree. Repeating the call
            ' with the same state adds no duplicate and removes nothing further.
            If blnIsExistReject Then
                If node.Checked = True Then

                    ' 除外とするフォルダがある場合は除外フォルダーを消す
                    _tSeparateSetting.tSetting(iArrayIndex).RejectFolder.Remove(strRejectFolderRelationPath)

                End If
            Else

                If node.Checked = False Then
                    ' 除外とするフォルダがない場合は除外フォルダーを加える
                    _tSeparateSetting.tSetting(iArrayIndex).RejectFolder.Add(strRejectFolderRelationPath)
                End If
            End If


        Catch ex As Exception
            MessageBox.Show(Me, System.Reflection.MethodInfo.GetCurrentMethod.ReflectedType.Name + ":" + System.Reflection.MethodInfo.GetCurrentMethod.Name + vbCrLf + ex.Message, "AirBack エラー", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub


    ''' <summary>
    ''' スペシャルフォルダ設定をTreeViewFolderに適用する
    ''' </summary>
    ''' <param name="node"></param>
    ''' <remarks></remarks>
    Private Sub SetSpecialFolderSetttingToTreeViewFolder(ByVal node As TreeNode)


        ' Pushes a stored special-folder setting from a category node to the matching node of the
        ' folder tree. The category node's label (desktop, documents, music, pictures, video)
        ' picks both the index 0 to 4 into _tSeparateSetting.tSetting and the folder path to look
        ' up.
        Dim fullPath As String
        Dim specialFolderNode As Windows.Forms.TreeNode
        Dim iArrayIndex As Integer
        Dim srcSetting As clsSetting
        Dim dstSetting As clsSetting

        Try
            ' Level-1 nodes with any other label stop here. Nodes at other levels reach the
            ' Select, where a label outside the five also returns.
            If node.Level = 1 _
                AndAlso (node.Text <> "デスクトップ" _
                      And node.Text <> "ドキュメント" _
                      And node.Text <> "ミュージック" _
                      And node.Text <> "ピクチャ" _
                      And node.Text <> "ビデオ") Then
                Return
            End If

            fullPath = ""

            Select Case node.Text
                Case "デスクトップ"
                    fullPath = Environment.GetFolderPath(Environment.SpecialFolder.Desktop)
                    iArrayIndex = 0

                Case "ドキュメント"
                    fullPath = Environment.GetFolderPath(Environment.SpecialFolder.Personal)
                    iArrayIndex = 1

                Case "ミュージック"
                    fullPath = Environment.GetFolderPath(Environment.SpecialFolder.MyMusic)
                    iArrayIndex = 2

                Case "ピクチャ"
                    fullPath = Environment.GetFolderPath(Environment.SpecialFolder.MyPictures)
                    iArrayIndex = 3

                Case "ビデオ"
                    fullPath = System.IO.Path.Combine(System.IO.Path.GetDirectoryName(Environment.GetFolderPath(Environment.SpecialFolder.DesktopDirectory)), "videos")
                    iArrayIndex = 4

                Case Else

                    Return
            End Select

            ' The search starts under the folder tree's first root and expands nodes along the
            ' way. If the folder has no node, nothing is changed.
            specialFolderNode = GetNodeFromPath(fullPath, TreeViewFolder.Nodes(0))

            If specialFolderNode Is Nothing Then
                Return
            End If


            srcSetting = _tSeparateSetting.tSetting(iArrayIndex)

            ' When the category tree shows check boxes, the node's check state is written into the
            ' stored entry itself before the copy is made, so the store and the folder tree agree
            ' on IsDoAct.
            If TreeViewCategory.CheckBoxes Then
                srcSetting.IsDoAct = node.Checked
            End If

            dstSetting = specialFolderNode.Tag
            ' The folder node receives the result of CloneCopy, not the stored object. Its color
            ' and check mark follow the stored setting.
            specialFolderNode.Tag = srcSetting.CloneCopy
            specialFolderNode.ForeColor = GetNodeTextForeColor(srcSetting)
            specialFolderNode.Checked = srcSetting.IsDoAct

        Catch ex As Exception
            MessageBox.Show(Me, System.Reflection.MethodInfo.GetCurrentMethod.ReflectedType.Name + ":" + System.Reflection.MethodInfo.GetCurrentMethod.Name + vbCrLf + ex.Message, "AirBack エラー", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try

    End Sub

    ''' <summary>
    ''' Carries only the exclusion lists of a special folder onto the folder-tree node's existing
    ''' setting. The folder is chosen by the category node's label, as in
    ''' SetSpecialFolderSetttingToTreeViewFolder. The node's other values, its color and its check
    ''' mark stay as they were.
    ''' </summary>
    Private Sub SetRejectFileAndFolderToTreeViewFolder(ByVal node As TreeNode)


        Dim fullPath As String
        Dim specialFolderNode As Windows.Forms.TreeNode
        Dim iArrayIndex As Integer
        Dim srcSetting As clsSetting
        Dim dstSetting As clsSetting

        Try
            If node.Level = 1 _
                AndAlso (node.Text <> "デスクトップ" _
                      And node.Text <> "ドキュメント" _
                      And node.Text <> "ミュージック" _
                      And node.Text <> "ピクチャ" _
                      And node.Text <> "ビデオ") Then
                Return
            End If

            fullPath = ""

            Select Case node.Text
                Case "デスクトップ"
                    fullPath = Environment.GetFolderPath(Environment.SpecialFolder.Desktop)
                    iArrayIndex = 0

                Case "ドキュメント"
                    fullPath = Environment.GetFolderPath(Environment.SpecialFolder.Personal)
                    iArrayIndex = 1

                Case "ミュージック"
                    fullPath = Environment.GetFolderPath(Environment.SpecialFolder.MyMusic)
                    iArrayIndex = 2

                Case "ピクチャ"
                    fullPath = Environment.GetFolderPath(Environment.SpecialFolder.MyPictures)
                    iArrayIndex = 3

                Case "ビデオ"
                    fullPath = System.IO.Path.Combine(System.IO.Path.GetDirectoryName(Environment.GetFolderPath(Environment.SpecialFolder.DesktopDirectory)), "videos")
                    iArrayIndex = 4

                Case Else

                    Return
            End Select

            specialFolderNode = GetNodeFromPath(fullPath, TreeViewFolder.Nodes(0))

            If specialFolderNode Is Nothing Then
                Return
            End If


            srcSetting = _tSeparateSetting.tSetting(iArrayIndex)
            dstSetting = specialFolderNode.Tag
            ' RejectFile and RejectFolder are assigned from the stored entry, not merged with what
            ' the node already held.
            dstSetting.RejectFile = srcSetting.RejectFile
            dstSetting.RejectFolder = srcSetting.RejectFolder
            specialFolderNode.Tag = dstSetting

            ' An open node is collapsed and expanded again so its children are shown afresh with
            ' the new exclusion lists. A closed node stays closed.
            If specialFolderNode.IsExpanded = True Then
                specialFolderNode.Collapse()
                specialFolderNode.Expand()
            End If

        Catch ex As Exception
            MessageBox.Show(Me, System.Reflection.MethodInfo.GetCurrentMethod.ReflectedType.Name + ":" + System.Reflection.MethodInfo.GetCurrentMethod.Name + vbCrLf + ex.Message, "AirBack エラー", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub

    ''' <summary>
    ''' フォルダのフルパスからノードを求める
    ''' </summary>
    ''' <param name="fullPath">探すキーとなるフォルダのフルパス</param>
    ''' <param name="startNode">探し始めるノード</param>
    ''' <returns></returns>
    ''' <remarks>何も見つからない場合とエラーの場合はNothingを返す</remarks>
    Private Function GetNodeFromPath(ByVal fullPath As String, ByVal startNode As TreeNode) As TreeNode
        Dim pathWork As String
        Dim nodeName As String = ""
        Dim strNodeNames As String()
        Dim foundNodes() As TreeNode
        Dim i As Integer


        Try

            strNodeNames = fullPath.Split("\"c)
            nodeName = ""

            For i = 0 To strNodeNames.Length - 1
                pathWork = IO.Path.Combine(nodeName, strNodeNames(i))
                ' Passing False to Find searches only direct children, so each step relies on the
                ' previous one having moved startNode down a level.
                foundNodes = startNode.Nodes.Find(pathWork, False)

                If foundNodes.Length = 0 Then

                    ' 見つからない
                    Return Nothing

                ElseIf foundNodes(0).Name.ToLower = fullPath.ToLower Then
                    Return foundNodes(0)
                Else
                    startNode = foundNodes(0)

                    ' A closed node is expanded and scrolled into view before its children are
                    ' searched, so a lookup also changes what the folder tree shows.
                    If startNode.IsExpanded = False Then

                        ' 再度検索する前に展開しておく
                        startNode.Expand()
                        startNode.EnsureVisible()
                    End If
                End If

                ' A backslash is appended after the first segment because Path.Combine("C:",
                ' "Users") gives the drive-relative "C:Users". Later segments already combine with
                ' a separator.
                If i = 0 Then
                    nodeName = pathWork + "\"
                Else
                    nodeName = pathWork
                End If

            Next

            ' Running out of segments without an exact name match gives Nothing, as does any
            ' exception.
            Return Nothing

        Catch ex As Exception
            Return Nothing
        End Try
    End Function
    '############################################################################################################
    ''' <summary>
    ''' カテゴリ設定から設定項目を取り込に従ったノード設定
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    '############################################################################################################
    Private Sub ChangeSettingForCategory(ByVal sender As Object, ByVal e As EventArgs)
        ' Applies a change from one of the settings controls to the selected category node. It
        ' first enables or hides dependent controls according to the sender. It then loads the
        ' selected kind's setting, applies the sender's new value, refreshes the exclusion label
        ' and writes the setting back to _tSeparateSetting.tSetting.
        Dim eb_kind As enmBackupKind
        Dim index As Integer
        Dim key As String
        Dim tSetting As clsSetting
        Dim hasRejectFile As Boolean
        Dim hasRejectFolder As Boolean

        Try

            Select Case True
                Case sender Is cmbBackupMethod
                    ' The method is matched by its display text. Real-time and shutdown disable
                    ' both the schedule button and the interval box. Interval enables only the
                    ' interval box, and schedule enables only the schedule button. Every named
                    ' method also checks the selected category node.
                    Select Case cmbBackupMethod.Text
                        Case "リアルタイム"
                            btnSchedule.Enabled = False
                            lblSchdule.Enabled = False
                            numUpDownInterval.Enabled = False
                            lblInterval.Enabled = False

                            ' VSS could not applied to the do realtime setting when PCPro
                            If _eModeAct = enmActMode.PCPro Or _eModeAct = enmActMode.FSPro Then
                                chbVSS.Enabled = False
                                chbVSS.Visible = False
                            End If


                            If TreeViewCategory.SelectedNode IsNot Nothing Then
                                TreeViewCategory.SelectedNode.Checked = True
                            End If

                        Case "インターバル"
                            btnSchedule.Enabled = False
                            lblSchdule.Enabled = False
                            numUpDownInterval.Enabled = True
                            lblInterval.Enabled = True


                            ' Outside the PCPro and FSPro act modes, these blocks leave chbVSS as
                            ' it was.
                            If _eModeAct = enmActMode.PCPro Or _eModeAct = enmActMode.FSPro Then
                                chbVSS.Enabled = True
                                chbVSS.Visible = True
                            End If

                            If TreeViewCategory.SelectedNode IsNot Nothing Then
                                TreeViewCategory.SelectedNode.Checked = True
                            End If

                        Case "スケジュール"
                            numUpDownInterval.Enabled = False
                            lblInterval.Enabled = False
                            btnSchedule.Enabled = True
                            lblSchdule.Enabled = True

                            If _eModeAct = enmActMode.PCPro Or _eModeAct = enmActMode.FSPro Then
                                chbVSS.Enabled = True
                                chbVSS.Visible = True
                            End If

                            If TreeViewCategory.SelectedNode IsNot Nothing Then
                                TreeViewCategory.SelectedNode.Checked = True
                            End If

                        Case "シャットダウン"
                            numUpDownInterval.Enabled = False
                            lblInterval.Enabled = False
                            btnSchedule.Enabled = False
                            lblSchdule.Enabled = False

                            If _eModeAct = enmActMode.PCPro Or _eModeAct = enmActMode.FSPro Then
                                chbVSS.Enabled = False
                                chbVSS.Visible = False
                            End If

                            If TreeViewCategory.SelectedNode IsNot Nothing Then
                                TreeViewCategory.SelectedNode.Checked = True
                            End If

                        ' Any other text disables every dependent control, including compression
                        ' and encryption, which none of the named methods turns back on here.
                        Case Else
                            numUpDownInterval.Enabled = False
                            lblInterval.Enabled = False
                            btnSchedule.Enabled = False
                            lblSchdule.Enabled = False
                            chbVSS.Enabled = False
                            chbVSS.Visible = False
                            chbCompress.Enabled = False
                            chbEncryption.Enabled = False

                    End Select

                Case sender Is cmbGeneration

                    ' The first generation choice turns off the fixed generation count; any other
                    ' index turns it on.
                    If cmbGeneration.SelectedIndex = 0 Then
                        numUpDwGeneration.Enabled = False
                        lblFixGen.Enabled = False
                    Else
                        numUpDwGeneration.Enabled = True
                        lblFixGen.Enabled = True
                    End If

            End Select

            ' Root-level category nodes carry no setting, so only deeper nodes pass these checks.
            If TreeViewCategory.SelectedNode Is Nothing Then
                Return
            End If
            If TreeViewCategory.SelectedNode.Level = 0 Then
                Return
            End If

            key = ""
            ' Only eb_kind is used after this call, as the search key for the stored setting.
            Call GetBackupKind(TreeViewCategory.SelectedNode, eb_kind, key)

            index = -1
            tSetting = Nothing
            ' index starts at -1 and is read at the end to decide between replacing an existing
            ' entry and adding a new one.
            tSetting = SearchSettingByBackupKind(eb_kind, index, "")

            ' When the kind has no stored setting, a new one is built as inactive with mode
            ' Unused. It is appended to the store at the end of this method.
            If tSetting Is Nothing Then

                tSetting = New clsSetting
                tSetting.Initialize(eb_kind, False)
                tSetting.IsDoAct = False
                tSetting.BackupMode = enmBackupMode.Unused

                chbVSS.Enabled = False
                chbVSS.Visible = False

            Else
                ' Kind EG shows chbVSS only in the PCPro act mode. The kinds listed by numeric
                ' value always hide it. Other kinds keep the state set above.
                Select Case CType(tSetting, clsSetting).BackupKind
                    Case enmBackupKind.EG
                        chbVSS.Enabled = _eModeAct = enmActMode.PCPro
                        chbVSS.Visible = _eModeAct = enmActMode.PCPro

                    Case CType(7, enmBackupKind), CType(10, enmBackupKind), CType(12, enmBackupKind), CType(13, enmBackupKind), CType(14, enmBackupKind)
                        chbVSS.Enabled = False
                        chbVSS.Visible = False

                End Select
            End If

            Select Case True
                Case sender Is cmbBackupMethod

                    If cmbBackupMethod.SelectedIndex >= 0 Then
                        ' The combo's display text and its numeric code are separate.
                        ' AutoCompleteCustomSource holds the code for each item at the same index,
                        ' and the code is -1 unused, 0 real-time, 1 schedule, 2 interval, 3 app.
                        ' Both lists must stay aligned.
                        Select Case CInt(cmbBackupMethod.AutoCompleteCustomSource.Item(cmbBackupMethod.SelectedIndex))
                            Case -1
                                tSetting.BackupMode = enmBackupMode.Unused
                                chbVSS.Enabled = False
                                chbVSS.Visible = False

                            Case 0
                                tSetting.BackupMode = enmBackupMode.RealTime

                            Case 1
                                tSetting.BackupMode = enmBackupMode.Schedule

                            Case 2
                                tSetting.BackupMode = enmBackupMode.Interval

                            Case 3
                                tSetting.BackupMode = enmBackupMode.App
                                If tSetting.BackupKind = enmBackupKind.EG AndAlso _eModeAct = enmActMode.PCPro Then
                                    chbVSS.Enabled = False
                                    chbVSS.Visible = False

                                End If

                        End Select
                        ' The first item deactivates the setting and grays the node, whatever its
                        ' code. Any other item activates it, and the node's color then follows the
                        ' mode just set.
                        If cmbBackupMethod.SelectedIndex = 0 Then
                            tSetting.IsDoAct = False
                            TreeViewCategory.SelectedNode.ForeColor = Color.DarkGray
                        Else
                            tSetting.IsDoAct = True
                            TreeViewCategory.SelectedNode.ForeColor = GetNodeTextForeColor(tSetting)
                        End If
                    End If

                Case sender Is chbVSS
                    tSetting.IsVSS = chbVSS.Checked

                Case sender Is cmbGeneration
                    ' Index 0 means no fixed generation count and stores 0. Index 1 stores the
                    ' up-down value. Other indexes leave SaveGeneration unchanged.
                    Select Case cmbGeneration.SelectedIndex
                        Case 0
                            tSetting.SaveGeneration = 0
                        Case 1
                            tSetting.SaveGeneration = Convert.ToInt32(numUpDwGeneration.Value)
                    End Select

                Case sender Is cmbDelMethod
                    If cmbDelMethod.SelectedIndex >= 0 Then
                        ' The delete mode is the item's position, so the combo order must match
                        ' the DeleteMode values.
                        tSetting.DeleteMode = CUShort(cmbDelMethod.SelectedIndex)
                    End If

                Case sender Is numUpDwGeneration
                    tSetting.SaveGeneration = Convert.ToInt32(numUpDwGeneration.Value)

                Case sender Is numUpDownInterval
                    tSetting.BackupInterval = Convert.ToInt32(numUpDownInterval.Value)

                Case sender Is chbLeaveGen
                    ' The stored flag is the inverse of the check box: checked stores 0, unchecked
                    ' stores 1.
                    If chbLeaveGen.Checked Then
                        tSetting.IgnoreSyncGenDelete = 0
                    Else
                        tSetting.IgnoreSyncGenDelete = 1
                    End If
            End Select

            ' This runs after the sender-specific step and overrides it. SF always ends with
            ' DeleteMode 0 and no shadow-copy box.
            If tSetting.BackupKind = enmBackupKind.SF Then
                chbVSS.Enabled = False
                chbVSS.Visible = False
                tSetting.DeleteMode = 0
            End If

            ' A missing list counts the same as an empty one. The label reads 除外無 only when both
            ' lists are empty or missing.
            If tSetting.RejectFile Is Nothing OrElse tSetting.RejectFile.Count = 0 Then
                hasRejectFile = False
            Else
                hasRejectFile = True
            End If

            If tSetting.RejectFolder Is Nothing OrElse tSetting.RejectFolder.Count = 0 Then
                hasRejectFolder = False
            Else
                hasRejectFolder = True
            End If

            If Not hasRejectFile And Not hasRejectFolder Then
                lblRejectFile.Text = "除外無"
            Else
                lblRejectFile.Text = "除外有"
            End If

            ' A found setting is written back as a CloneCopy at its own index. A new one is
            ' appended as it is.
            If index >= 0 Then
                _tSeparateSetting.tSetting(index) = tSetting.CloneCopy
            Else
                _tSeparateSetting.tSetting.Add(tSetting)
            End If

        Catch ex As Exception
            MessageBox.Show(Me, System.Reflection.MethodInfo.GetCurrentMethod.ReflectedType.Name + ":" + System.Reflection.MethodInfo.GetCurrentMethod.Name + vbCrLf + ex.Message, "AirBack エラー", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try

    End Sub

    '############################################################################################################
    'Brief  : backupKindをキーに配列を検索して返す
    'Args   : idx - 該当値が見つかったときは配列のインデックスを渡す、なければ-1を渡す
    'Return : 該当値が見つかったときは配列を返す、なければNothingを返す
    '############################################################################################################
    Private Function SearchSettingByKeyword(ByVal key As String, ByRef index As Integer, Optional ByVal pathSrc As String = "") As clsSetting
        ' Returns a CloneCopy of the first stored setting whose BackupKind name equals key, and
        ' sets index to its position. With no match, index is -1 and the result is Nothing. For
        ' keys LD, SP and NP, the entry's BackupObject must also equal pathSrc, ignoring case.
        Dim tSetting As clsSetting
        Dim tSave As clsSetting
        Dim i As Integer

        Try
            tSetting = Nothing
            index = -1

            If key = "LD" Or key = "SP" Or key = "NP" Then

                For i = 0 To _tSeparateSetting.tSetting.Count - 1

                    If key = _tSeparateSetting.tSetting(i).BackupKind.ToString _
                                AndAlso AddSlashToRoot(pathSrc).ToLower = (_tSeparateSetting.tSetting(i).BackupObject.ToLower) Then

                        tSetting = _tSeparateSetting.tSetting(i)
                        index = i

                        tSave = tSetting.CloneCopy
                        Return tSave
                    End If
                Next
            Else

                For i = 0 To _tSeparateSetting.tSetting.Count - 1

                    If key = _tSeparateSetting.tSetting(i).BackupKind.ToString Then
                        tSetting = _tSeparateSetting.tSetting(i)
                        index = i

                        tSave = tSetting.CloneCopy
                        Return tSave
                    End If

                Next
            End If

            Return Nothing

        Catch ex As Exception
            MessageBox.Show(Me, System.Reflection.MethodInfo.GetCurrentMethod.ReflectedType.Name + ":" + System.Reflection.MethodInfo.GetCurrentMethod.Name + vbCrLf + ex.Message, "AirBack エラー", MessageBoxButtons.OK, MessageBoxIcon.Error)
            Return Nothing
        End Try

    End Function


    ''' <summary>
    ''' Appends a backslash only to a two-character value ending in a colon, so D: becomes D:\.
    ''' C:\Data and an empty string come back unchanged, and a Nothing value throws on Length.
    ''' </summary>
    Private Function AddSlashToRoot(ByVal value As String) As String
        If value.Length = 2 AndAlso value.EndsWith(":") Then
            Return value & "\"
        End If
        Return value
    End Function

End Class
