' Handles the folder and category tree views of a backup-source settings control. A folder typed
' into a text box is checked for its drive type, existence and duplicates. It is then added as a
' node whose tag holds a clsSetting, under a top-level node chosen by _eModeAct. Check events on
' either tree copy the check state into clsSetting objects, either on the node tags or in
' _tSeparateSetting, and push it down to child nodes. In PC modes they also sync the other tree.
' Both AfterCheck handlers ignore TreeViewAction.Unknown, so checks set from code never re-run the
' setting updates. DrawNode draws only top-level nodes by hand, with lines, a themed expand glyph
' and "|"-separated text columns.
Option Explicit On
Option Strict On

Imports System.IO
Imports System.Reflection
Imports System.Runtime.Serialization.Formatters.Binary
Imports ReadWriteXML.ReadWriteConfigXML
Imports ReadWriteXML.ReadWriteSnapParam
Imports ReadWriteXML.ReadWriteXML
Imports CommonVB.CommonFunc
Imports GrapeCity.Win.PlusPak

Partial Public Class SetBackupFrom2
    Inherits System.Windows.Forms.UserControl


    'ユーザーの入力要求により、フォルダを追加するメソッド
    Private Sub btnAddFolder_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnAddFolder.Click
        ' Each failed check shows a message and uses Exit Try to leave without adding anything;
        ' any exception ends in one error dialog that names the class and method.
        Try
            'フォルダをテキストから取得
            If Me.txtFolder.Text.Trim = "" Then
                MessageBox.Show(Me, "フォルダを指定してください。", "AirBack 情報", MessageBoxButtons.OK, MessageBoxIcon.Asterisk)
                Exit Try
            End If


            'UNCパスの場合Trueを返す
            Dim isUNC As Boolean = False

            Dim modFileName As String
            ' ChangeUNCPathToRealPath returns the converted path and sets isUNC through its ByRef
            ' argument; the drive checks below run only for a non-empty, non-UNC result, so shares
            ' skip drive-type checks.
            modFileName = ChangeUNCPathToRealPath(Me.txtFolder.Text.Trim, isUNC)


            '指定されたドライブのＤＲＩＶＥ取得
            'ネットワークドライブの場合はフォルダチェックを行わない
            If modFileName <> "" And Not isUNC Then

                ' GetPathRoot returns an empty string for a relative path, so input such as
                ' "data\x" is rejected here.
                If System.IO.Path.GetPathRoot(modFileName) = "" Then
                    MessageBox.Show(Me, "ルートパスが取得できないので、追加できません。", "AirBack 情報", MessageBoxButtons.OK, MessageBoxIcon.Asterisk)
                    Exit Try
                End If

                ' The root is upper-cased before comparing, so "a:\work" gives "a:\" → "A:\" and
                ' is refused as a floppy drive.
                If System.IO.Path.GetPathRoot(modFileName).ToUpper = "A:\" Or _
                    System.IO.Path.GetPathRoot(modFileName).ToUpper = "B:\" Then
                    MessageBox.Show(Me, "フロッピードライブは指定できません。", "AirBack 情報", MessageBoxButtons.OK, MessageBoxIcon.Asterisk)
                    Exit Try
                End If

                Dim diDrive As IO.DriveInfo
                diDrive = New IO.DriveInfo(System.IO.Path.GetPathRoot(modFileName))
                If diDrive Is Nothing Then
                    MessageBox.Show(Me, "指定されたドライブは存在しません。", "AirBack 情報", MessageBoxButtons.OK, MessageBoxIcon.Asterisk)
                    Exit Try
                End If


                ' All seven DriveType values are listed: Fixed, Network and Removable fall through
                ' and are accepted, while CDRom, Unknown, NoRootDirectory and Ram are rejected.
                Select Case diDrive.DriveType

                    'Fixed drives are typically hard disks permanently attached to the computer.
                    Case IO.DriveType.Fixed
                        '利用可

                    Case IO.DriveType.CDRom
                        MessageBox.Show(Me, "指定されたドライブは使用できません。", "AirBack 情報", MessageBoxButtons.OK, MessageBoxIcon.Asterisk)
                        Exit Try

                    'The drive type cannot be determined.
                    '(動的に変わるＵＳＢドライブ)
                    Case IO.DriveType.Unknown
                        MessageBox.Show(Me, "指定されたドライブは使用できません。", "AirBack 情報", MessageBoxButtons.OK, MessageBoxIcon.Asterisk)
                        Exit Try

                    'Network drives include your external drives shares over a network.
                    Case IO.DriveType.Network
                        '利用可

                    'No root directory exists.
                    Case IO.DriveType.NoRootDirectory
                        MessageBox.Show(Me, "指定されたドライブは使用できません。", "AirBack 情報", MessageBoxButtons.OK, MessageBoxIcon.Asterisk)
                        Exit Try

                    'RAM disks are implemented in random access memory (RAM).
                    Case IO.DriveType.Ram
                        MessageBox.Show(Me, "指定されたドライブは使用できません。", "AirBack 情報", MessageBoxButtons.OK, MessageBoxIcon.Asterisk)
                        Exit Try

                    'Removable drives are typically USB external hard disks.
                    Case IO.DriveType.Removable
                        '利用可

                End Select

            End If

            If isUNC Then
                If modFileName <> "" Then
                    ' In file-server modes, a converted path with a drive colon at index 1 is a
                    ' share on this computer, which must be set from the share node instead.
                    If _eModeAct = enmActMode.FS AndAlso modFileName.Substring(1, 1) = ":" Then
                        MessageBox.Show(Me, "自コンピュータ内の共有フォルダは、ツリー上部の<共有>から設定してください。", "AirBack 注意", MessageBoxButtons.OK, MessageBoxIcon.Warning)
                        Exit Try
                    End If

                    ' Existence is tested with the _timeOut limit, so an unreachable share fails
                    ' the check instead of blocking.
                    If Not directoryExistsWithTimeout(modFileName, _timeOut) Then
                        MessageBox.Show(Me, "指定されたフォルダは存在しません。", "AirBack 情報", MessageBoxButtons.OK, MessageBoxIcon.Asterisk)
                        Exit Try
                    End If

                    ' When the converted path is not in "\\" form, the text the user typed is kept
                    ' as the stored path.
                    If Not modFileName.StartsWith("\\") Then
                        modFileName = Me.txtFolder.Text.Trim
                    End If
                Else
                    ' With an empty conversion result the typed text itself is tested and then
                    ' stored.
                    If Not directoryExistsWithTimeout(Me.txtFolder.Text.Trim, _timeOut) Then
                        MessageBox.Show(Me, "指定されたフォルダは存在しません。", "AirBack 情報", MessageBoxButtons.OK, MessageBoxIcon.Asterisk)
                        Exit Try
                    End If
                    modFileName = Me.txtFolder.Text.Trim
                End If
            End If


            'すでに存在していない？
            Dim bolAlready As Boolean = False

            'ネットドライブを持たないスナップインについては直接treeviewをサーチする
            If isUNC Then

                ' PC modes expect two top-level nodes and file-server modes three; if fewer exist,
                ' a black "<その他>" root is appended so UNC entries always have a last root to
                ' search.
                Dim eRoot As Integer = 0
                Select Case _eModeAct
                    Case enmActMode.PC, enmActMode.PCPro
                        eRoot = 2
                    Case enmActMode.FS, enmActMode.FSPro
                        eRoot = 3
                End Select

                If TreeViewFolder.Nodes.Count < eRoot Then
                    '"その他"のツリーの追加
                    TreeViewFolder.Nodes.Add("<その他>", "<その他>")
                    TreeViewFolder.Nodes(TreeViewFolder.Nodes.Count - 1).BackColor = Color.Black
                    TreeViewFolder.Nodes(TreeViewFolder.Nodes.Count - 1).ImageIndex = 1
                    TreeViewFolder.Nodes(TreeViewFolder.Nodes.Count - 1).SelectedImageIndex = 1
                End If

                ' Duplicates are found by comparing the child node text of the last root with the
                ' typed text, ignoring case.
                For Each tn As TreeNode In TreeViewFolder.Nodes(TreeViewFolder.Nodes.Count - 1).Nodes

                    If tn.Text.ToLower = Me.txtFolder.Text.Trim.ToLower Then
                        bolAlready = True
                        Exit For
                    End If
                Next
            Else
                ' Local folders are searched for under the local root, which is index 0 in PC
                ' modes and 1 in file-server modes.
                Dim tnFind As TreeNode = Nothing
                Dim eRoot As Integer = 0
                Select Case _eModeAct
                    Case enmActMode.PC, enmActMode.PCPro
                        eRoot = 0
                    Case enmActMode.FS, enmActMode.FSPro
                        eRoot = 1
                End Select

                Dim strFrom As String = Me.txtFolder.Text.Trim
                ' A trailing backslash is trimmed to match stored BackupObject values: "D:\"
                ' becomes "D:" and "D:\data\" becomes "D:\data".
                If strFrom.EndsWith(":\") Then strFrom = strFrom.Substring(0, strFrom.Length - 1)
                If strFrom.EndsWith("\") Then strFrom = strFrom.Substring(0, strFrom.Length - 1)

                FindPathFromTreeNode(TreeViewFolder.Nodes(eRoot), strFrom, tnFind)

                If Not tnFind Is Nothing Then
                    bolAlready = True
                End If

            End If

            If bolAlready Then
                MessageBox.Show(Me, "すでに追加されています。", "AirBack 情報", MessageBoxButtons.OK, MessageBoxIcon.Asterisk)
                Exit Try
            End If


            'treeviewに追加
            If isUNC Then

                ' The new UNC setting starts as a local-disk kind; in Easy screen mode it starts
                ' inactive (IsDoAct False).
                Dim myFromSetting As New clsSetting
                myFromSetting.Initialize(enmBackupKind.LD, False)
                myFromSetting.BackupObject = modFileName
                myFromSetting.isNetworkDrive = False

                If _eModeScr = enmScrMode.Easy Then
                    myFromSetting.IsDoAct = False
                End If

                ' The target root is 1 in PC modes; in file-server modes it is 0 for a path
                ' CheckOwnSharedPath reports as shared, otherwise 2.
                Dim eRoot As Integer = 0
                Select Case _eModeAct
                    Case enmActMode.PC, enmActMode.PCPro
                        eRoot = 1
                    Case enmActMode.FS, enmActMode.FSPro
                        '自ＰＣ内フォルダについては若干の処理が必要である
                        If CheckOwnSharedPath(modFileName) Then
                            eRoot = 0
                        Else
                            eRoot = 2
                        End If
                End Select


                ' Only an index above 0 adds a node, so a target root of 0 (an own share, or a
                ' mode not listed) adds nothing.
                If eRoot > 0 Then
                    TreeViewFolder.Nodes(eRoot).Nodes.Add(modFileName, modFileName)
                    TreeViewFolder.Nodes(eRoot).Nodes(TreeViewFolder.Nodes(eRoot).Nodes.Count - 1).ImageIndex = 4
                    TreeViewFolder.Nodes(eRoot).Nodes(TreeViewFolder.Nodes(eRoot).Nodes.Count - 1).SelectedImageIndex = 4
                    ' The tag receives the result of CloneCopy rather than myFromSetting itself,
                    ' and the text colour is derived from that setting.
                    TreeViewFolder.Nodes(eRoot).Nodes(TreeViewFolder.Nodes(eRoot).Nodes.Count - 1).Tag = myFromSetting.CloneCopy
                    TreeViewFolder.Nodes(eRoot).Nodes(TreeViewFolder.Nodes(eRoot).Nodes.Count - 1).ForeColor = GetNodeTextForeColor(myFromSetting)

                    TreeViewFolder.Nodes(eRoot).Expand()
                    TreeViewFolder.Nodes(eRoot).EnsureVisible()
                End If

            Else

                ' Local folders start active and are not placed directly; SearchAndExpandTree
                ' walks the local root down to the folder's position and stores the setting there,
                ' returning False if no such place exists.
                Dim myFromSetting As New clsSetting
                myFromSetting.Initialize(enmBackupKind.LD, False)
                myFromSetting.BackupObject = Me.txtFolder.Text.Trim
                myFromSetting.IsDoAct = True
                myFromSetting.isNetworkDrive = False

                Dim eRoot As Integer = 0
                Select Case _eModeAct
                    Case enmActMode.PC, enmActMode.PCPro
                        eRoot = 0
                    Case enmActMode.FS, enmActMode.FSPro
                        eRoot = 1
                End Select

                '指定されたネットワークドライブの含まれる階層までtreeviewをさがして、自動展開する
                If Not SearchAndExpandTree(TreeViewFolder.Nodes(eRoot), modFileName, myFromSetting.CloneCopy) Then
                    MessageBox.Show(Me, "追加対象フォルダがツリー上に存在しません。", "AirBack 情報", MessageBoxButtons.OK, MessageBoxIcon.Asterisk)
                End If

            End If

        Catch ex As Exception
            MessageBox.Show(Me, MethodBase.GetCurrentMethod.ReflectedType.Name & ":" & MethodBase.GetCurrentMethod.Name & vbNewLine & ex.Message, "AirBack エラー", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub

    ''' <summary>
    ''' Depth-first search that sets the ByRef findNode to the first node whose tag's BackupObject
    ''' equals path, ignoring case. Nodes with no tag are skipped but still searched into. Any
    ''' exception is swallowed and leaves findNode as it was.
    ''' </summary>
    Private Sub FindPathFromTreeNode(ByVal topNode As TreeNode, ByVal path As String, ByRef findNode As TreeNode)
        '指定されたパスを持つTreeノードを返す
        Try
            For Each tn As TreeNode In topNode.Nodes

                Dim setting As clsSetting
                setting = CType(tn.Tag, clsSetting)

                If Not setting Is Nothing AndAlso _
                    setting.BackupObject.ToLower = path.ToLower Then
                    '一致
                    findNode = tn
                    Exit Sub
                End If

                If tn.Nodes.Count > 0 Then
                    '子ノードに対して再起呼び出し

                    FindPathFromTreeNode(tn, path, findNode)

                    ' Stops the sibling loop as soon as a recursive call has found a match.
                    If Not findNode Is Nothing Then Exit Sub
                End If

            Next
        Catch ex As Exception

        End Try
    End Sub


    'treeViewfolderの親ノードがチェックされた時に、
    '子供のノードをすべてチェックするメソッド
    Private Sub CheckAllChildNodes(ByVal tSetP As clsSetting, ByVal treeNode As TreeNode, ByVal nodeChecked As Boolean)
        ' Recursively sets every descendant's check state and gives all of them the colour derived
        ' from the one setting tSetP. Setting Checked from code raises AfterCheck with
        ' TreeViewAction.Unknown, which both handlers ignore, so the descendants' settings are not
        ' rebuilt.
        For Each tn As TreeNode In treeNode.Nodes

            tn.Checked = nodeChecked
            tn.ForeColor = GetNodeTextForeColor(tSetP)

            If tn.Nodes.Count > 0 Then
                CheckAllChildNodes(tSetP, tn, nodeChecked)
            End If
        Next
    End Sub


    'カテゴリツリーが選択しようとする時の動作を決めるメソッド
    Private Sub TreeViewCategory_BeforeCheck(ByVal sender As System.Object, ByVal e As System.Windows.Forms.TreeViewCancelEventArgs) Handles TreeViewCategory.BeforeCheck

    End Sub


    'カテゴリツリーが選択された時のメソッド
    Private Sub TreeViewCategory_AfterCheck(ByVal sender As System.Object, ByVal e As System.Windows.Forms.TreeViewEventArgs) Handles TreeViewCategory.AfterCheck

        ' Only user actions are processed; checks changed from code, such as by
        ' CheckAllChildNodes, arrive as Unknown and return here.
        If e.Action = TreeViewAction.Unknown Then
            Exit Sub
        End If

        ' The node is selected first because ChangeSettingForCategoryForEasy reads SelectedNode
        ' rather than e.Node.
        Me.TreeViewCategory.SelectedNode = e.Node

        'カテゴリツリーのチェック情報をXMLのツリーリストに反映する関数
        ChangeSettingForCategoryForEasy(sender, e)

        ' In PC modes a category change is mirrored into the folder tree's special-folder and
        ' reject settings.
        If _eModeAct = enmActMode.PC Or _eModeAct = enmActMode.PCPro Then
            SetSpecialFolderSetttingToTreeViewFolder(e.Node)
            SetRejectFileAndFolderToTreeViewFolder(e.Node)
        End If

        '子ノードのクリック同期
        If e.Node.Nodes.Count > 0 Then
            CheckAllChildNodes(CType(e.Node.Tag, clsSetting), e.Node, e.Node.Checked)
        End If

        If e.Node.Checked Then

            ' Checked nodes with one of these names select method index 2 and other checked nodes
            ' index 1; unchecking selects index 0.
            If e.Node.Name = "OE" OrElse e.Node.Name = "OL" OrElse e.Node.Name = "TB" OrElse e.Node.Name = "WM" OrElse e.Node.Name = "WL" OrElse e.Node.Name = "BK" _
                OrElse e.Node.Name = "IE" OrElse e.Node.Name = "FF" OrElse e.Node.Name = "GC" OrElse e.Node.Name = "EG" OrElse e.Node.Name = "SF" Then
                Me.cmbBackupMethod.SelectedIndex = 2
            Else

                Me.cmbBackupMethod.SelectedIndex = 1
            End If
        Else
            Me.cmbBackupMethod.SelectedIndex = 0
        End If


    End Sub

    'フォルダツリーが選択しようとする時の動作を決めるメソッド
    Private Sub TreeViewFolder_BeforeCheck(ByVal sender As System.Object, ByVal e As System.Windows.Forms.TreeViewCancelEventArgs) Handles TreeViewFolder.BeforeCheck
    End Sub


    'フォルダツリーが選択された時のメソッド
    Private Sub TreeViewFolder_AfterCheck(ByVal sender As System.Object, ByVal e As System.Windows.Forms.TreeViewEventArgs) Handles TreeViewFolder.AfterCheck

        If e.Action = TreeViewAction.Unknown Then
            Exit Sub
        End If

        ' Selecting the node first matters because ChangeSettingForFolderForEasy tests
        ' SelectedNode for null and for root level.
        Me.TreeViewFolder.SelectedNode = e.Node

        Dim sPath As String = ""

        Select Case _eModeAct
            Case enmActMode.PC, enmActMode.PCPro
                ' The root node's text is stripped from FullPath, so "<コンピュータ>\A\B" becomes "A\B"
                ' before it is lower-cased and checked against the forbidden list.
                sPath = e.Node.FullPath.Replace("<コンピュータ>\", "")
            Case enmActMode.FS, enmActMode.FSPro
                sPath = e.Node.FullPath.Replace("<ローカル>\", "")
        End Select

        If IsExistsUnSelectFolder(sPath.ToLower) AndAlso e.Node.Checked Then
            MessageBox.Show(Me, "[" + sPath + "]を選択することはできません。", "AirBack 注意", MessageBoxButtons.OK, MessageBoxIcon.Warning)
            ' Unchecking from code raises AfterCheck as Unknown, which returns early, so a refused
            ' folder never reaches the settings.
            e.Node.Checked = False
            Exit Sub
        End If

        'フォルダツリーのチェック情報をXMLのツリーリストに反映する関数
        ChangeSettingForFolderForEasy(sender, e)

        If _eModeAct = enmActMode.PC Or _eModeAct = enmActMode.PCPro Then
            SetSpecialFolderSetttingToTreeViewCategory(e.Node)
            SetRejectFolderToTreeViewCategory(e.Node)
        End If

        '子ノードのクリック同期
        If e.Node.Nodes.Count > 0 Then
            CheckAllChildNodes(CType(e.Node.Tag, clsSetting), e.Node, e.Node.Checked)
        End If

        'チェックに沿ってバックアップ方法を表示
        If e.Node.Checked Then
            Me.cmbBackupMethod.SelectedIndex = 1
        Else
            Me.cmbBackupMethod.SelectedIndex = 0
        End If

    End Sub

    ''' <summary>
    ''' 選択不能リストにしたがって選択可能かどうか返す
    ''' </summary>
    ''' <param name="pathCheck">選択不能リストにあるかを確認したいパス</param>
    ''' <returns>選択不能なパスの場合True</returns>
    ''' <remarks>pathCheckはすべて小文字にすること。</remarks>
    Private Function IsExistsUnSelectFolder(ByVal pathCheck As String) As Boolean
        ' Linear scan using exact, case-sensitive equality, which is why callers must pass
        ' lower-case text; an empty _listUnSelect returns False.
        For i As Integer = 0 To _listUnSelect.Length - 1
            If pathCheck = _listUnSelect(i) Then Return True
        Next
        Return False
    End Function

    'フォルダツリーのチェック情報をXMLのツリーリストに反映する関数
    Private Sub ChangeSettingForFolderForEasy(ByVal sender As Object, ByVal e As System.Windows.Forms.TreeViewEventArgs)

        ' Root-level nodes are ignored. Each other node gets a new setting keyed by its Name,
        ' active according to its check box, and marked as its own parent entry.
        Try

            If Me.TreeViewFolder.SelectedNode Is Nothing Then Exit Try
            If Me.TreeViewFolder.SelectedNode.Level = 0 Then Exit Try

            Dim tmpSetting As New clsSetting
            Dim tnParent As TreeNode = Nothing
            tnParent = GetParentNode(e.Node)

            tmpSetting.Initialize(enmBackupKind.LD, False)
            tmpSetting.BackupObject = e.Node.Name
            tmpSetting.BackupMode = enmBackupMode.None
            tmpSetting.IsDoAct = e.Node.Checked
            tmpSetting.isParent = True
            tmpSetting.myShare = CheckOwnSharedPath(tmpSetting.BackupObject)

            e.Node.ForeColor = GetNodeTextForeColor(tmpSetting)

            '親ノードにデータがあるか調べる。
            Dim tnParentKind As TreeNode = Nothing
            ' GetParentSetting returns an ancestor's setting and sets tnParentKind to that
            ' ancestor's node.
            Dim tSetP As clsSetting = GetParentSetting(e.Node, tnParentKind, "", False)

            ' If that ancestor is active, this node is not an independent entry; its path is
            ' removed from or added to the ancestor's reject list, and the updated setting is
            ' written back to the ancestor node's Tag.
            If Not tSetP Is Nothing Then
                If tSetP.IsDoAct Then
                    tmpSetting.isParent = False
                    If tmpSetting.IsDoAct Then
                        Call DelRejectFolder(e.Node.Name, tSetP)
                    Else
                        Call AddRejectFolder(e.Node.Name, tSetP)
                    End If

                    tnParentKind.Tag = tSetP
                End If
                '共通データは上書き
                tmpSetting.isNetworkDrive = tSetP.isNetworkDrive
                tmpSetting.myShare = tSetP.myShare
            End If


            ' A drive-letter path that GetUNCFromFullPath maps to a "\\" path is flagged as a
            ' network drive; a UNC path, or an empty mapping result, leaves the flag unchanged.
            Dim strNetPath As String = CommonVB.CommonFunc.GetUNCFromFullPath(tmpSetting.BackupObject)
            If Not tmpSetting.BackupObject.StartsWith("\\") AndAlso strNetPath <> "" Then
                If strNetPath.StartsWith("\\") Then
                    tmpSetting.isNetworkDrive = True
                Else
                    tmpSetting.isNetworkDrive = False
                End If
            End If

            e.Node.Tag = tmpSetting

        Catch ex As Exception
            MessageBox.Show(Me, MethodBase.GetCurrentMethod.ReflectedType.Name & ":" & MethodBase.GetCurrentMethod.Name & vbNewLine & ex.Message, "AirBack エラー", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try

    End Sub

    ''' <summary>
    ''' Climbs Parent links to the top-level node; a root node returns itself.
    ''' </summary>
    Private Function GetParentNode(ByVal nodeStart As TreeNode) As TreeNode

        While (nodeStart.Parent IsNot Nothing)
            nodeStart = nodeStart.Parent
        End While
        Return nodeStart

    End Function

    ''' <summary>
    ''' Returns the result of CloneCopy on the nearest ancestor setting marked isParent, skipping
    ''' the start node itself, or Nothing when no ancestor is marked.
    ''' </summary>
    Private Function GetParentNodeSetting(ByVal nodeStart As TreeNode) As clsSetting

        While (nodeStart.Parent IsNot Nothing)

            nodeStart = nodeStart.Parent

            Dim tSetP As clsSetting = CType(nodeStart.Tag, clsSetting)
            If tSetP.isParent Then

                Return tSetP.CloneCopy

            End If

        End While
        Return Nothing

    End Function

    'カテゴリツリーのチェック情報をXMLのツリーリストに反映する関数
    Private Sub ChangeSettingForCategoryForEasy(ByVal sender As System.Object, ByVal e As System.Windows.Forms.TreeViewEventArgs)

        ' Root category nodes are skipped. For other nodes GetBackupKind derives the backup kind,
        ' and SearchSettingByBackupKind returns any existing setting for it along with its list
        ' index.
        Try

            If Me.TreeViewCategory.SelectedNode Is Nothing Then Exit Try
            If Me.TreeViewCategory.SelectedNode.Level = 0 Then Exit Try

            'ツリー上に設定されていればそれを返す
            Dim eKind As enmBackupKind
            Dim parentName As String = ""
            GetBackupKind(Me.TreeViewCategory.SelectedNode, eKind, parentName)
            Dim idx As Integer = -1
            Dim tSet As clsSetting = Nothing

            tSet = SearchSettingByBackupKind(eKind, idx, "")
            If tSet Is Nothing Then
                tSet = New clsSetting
                tSet.Initialize(eKind, False)
            End If

            ' A missing setting is created with that kind's defaults before the check state and
            ' colour are applied.
            tSet.IsDoAct = e.Node.Checked
            e.Node.ForeColor = GetNodeTextForeColor(tSet)

            ' An existing entry is replaced in place by the result of CloneCopy; a new one is
            ' appended itself, so idx stays -1 only when nothing was found.
            If idx >= 0 Then
                Me._tSeparateSetting.tSetting(idx) = tSet.CloneCopy
            Else
                Me._tSeparateSetting.tSetting.Add(tSet)
            End If

        Catch ex As Exception
            MessageBox.Show(Me, MethodBase.GetCurrentMethod.ReflectedType.Name & ":" & MethodBase.GetCurrentMethod.Name & vbNewLine & ex.Message, "AirBack エラー", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try

    End Sub

    'ツリーをカスタマイズするため使われるメソッド
    Private Sub TreeView_DrawNode(ByVal sender As Object, ByVal e As System.Windows.Forms.DrawTreeNodeEventArgs) Handles TreeViewCategory.DrawNode, TreeViewFolder.DrawNode

        ' Deeper nodes use the default drawing; only top-level nodes are drawn by hand. This event
        ' fires only when the tree's DrawMode is an owner-draw mode.
        If e.Node.Level > 0 Then

            e.DrawDefault = True

        Else

            Dim strText As String = e.Node.Text 'Node内のテキストを保持
            Dim bound As Rectangle = e.Bounds
            If e.Bounds.Height < 0 Or e.Bounds.Width < 1 Then Exit Sub
            '行間、先頭からの左右配置開始位置、左右スペース(x2)を指定
            Dim rowHeight As Integer = 19
            Dim xStart As Integer = 6
            Dim margin As Integer = xStart * 2
            Dim xBase As Integer = e.Node.Level * rowHeight + xStart
            Dim xPlusMinus As Integer = xBase
            Dim xItem As Integer = xPlusMinus + 16
            Dim ColorBackground As Color = CType(sender, TreeView).BackColor
            Dim ColorText As Color = Color.Black


            '対象ノードにカスタマイズされたフォント色があればそれ(枠外含む)
            Dim setT As clsSetting = CType(e.Node.Tag, clsSetting)
            ' The text colour comes from the node's setting when it has one and is black
            ' otherwise.
            If Not setT Is Nothing Then ColorText = GetNodeTextForeColor(setT)

            '背景色と同一の色ブラシを作る（ヤジルシ消去のため）
            Dim br As Brush = New SolidBrush(ColorBackground)

            '背景色（枠外含む）
            If e.Node.Level = 0 Then
                '全体を塗りつぶす
                e.Graphics.FillRectangle(br, bound)
            End If

            '線の種類や色の指定
            Dim pBase As New Pen(Color.FromArgb(128, 128, 128))
            pBase.DashStyle = Drawing2D.DashStyle.Dot

            '矢印や区切り線の位置（Y方向)
            Dim yMiddle As Integer = CInt(Math.Round((bound.Top + bound.Bottom) / 2, 0))

            '+/-を指示する矢印線の表示
            If CType(sender, TreeView).ShowLines Then
                Dim xLine As Single = xStart * 2 '左端

                Try

                    'ルート
                    If e.Node.Level = 0 And e.Node.PrevNode Is Nothing Then
                        '必要に応じ引き直し
                        If Not e.Node.NextNode Is Nothing Then e.Graphics.DrawLine(pBase, xLine - 1, yMiddle, xLine - 1, bound.Bottom)
                    Else
                        '上位以降のルートまで線表示要否を判定
                        Dim ndP As TreeNode = e.Node
                        For iLevel As Integer = e.Node.Level To 0 Step -1
                            '必要なら線を引き直し
                            If Not ndP.NextNode Is Nothing Then
                                xLine = iLevel * rowHeight + xStart * 2
                                e.Graphics.DrawLine(pBase, xLine - 1, bound.Top, xLine - 1, bound.Bottom)
                            End If

                            ndP = ndP.Parent
                        Next

                        '必要なら横線を引く
                        xLine = e.Node.Level * rowHeight + margin
                        e.Graphics.DrawLine(pBase, xLine - 1, bound.Top, xLine - 1, yMiddle)
                    End If


                    '項目上の線表示
                    e.Graphics.DrawLine(pBase, xPlusMinus + xStart - 1, yMiddle, xPlusMinus + xStart + 10 - 1, yMiddle) '長さは仮に

                Catch ex As Exception

                End Try

            End If
            '+/-がある標を表示
            If CType(sender, TreeView).ShowPlusMinus And e.Node.Nodes.Count > 0 Then

                ' The glyph is drawn with the themed renderer; if that throws, as it does when
                ' visual styles are unavailable, the catch skips the glyph.
                Dim RectImageList As New Rectangle(xPlusMinus - 1, yMiddle - 7, 16, 16)

                Dim TvEl As Windows.Forms.VisualStyles.VisualStyleElement

                If e.Node.IsExpanded Then
                    TvEl = Windows.Forms.VisualStyles.VisualStyleElement.TreeView.Glyph.Opened
                Else
                    TvEl = Windows.Forms.VisualStyles.VisualStyleElement.TreeView.Glyph.Closed
                End If

                Try
                    'テーマ描画
                    Dim VSR As New VisualStyles.VisualStyleRenderer(TvEl)
                    VSR.DrawBackground(e.Graphics, RectImageList)

                Catch ex As Exception

                End Try

            End If


            Dim pt As New Point(bound.Left + xItem, bound.Top)
            Dim ptDisp As New Point(pt.X, pt.Y)

            Dim mFont As Font
            mFont = CType(sender, TreeView).Font
            If mFont Is Nothing Then mFont = Me.Font


            '文字列書式の指定
            Dim sf As New StringFormat
            sf.Alignment = StringAlignment.Near         '方向(左)
            sf.LineAlignment = StringAlignment.Center   '方向(上下中央)
            sf.FormatFlags = StringFormatFlags.NoWrap
            ' Node text is split on "|" into columns, and each column is drawn one
            ' mColumnWidthList width further right. mColumnWidthList needs at least as many
            ' entries as there are fields; with widths of 100, "A|B" draws B at x 122.
            Dim fields() As String = strText.Split("|"c)

            Dim iCol As Integer

            For iCol = 0 To fields.GetLength(0) - 1

                ' Each column's rectangle runs to the node's right edge and NoWrap is set, so long
                ' text is clipped rather than wrapped.
                Dim rc As New Rectangle(ptDisp.X, ptDisp.Y, bound.Right - ptDisp.X, bound.Bottom - ptDisp.Y)
                Using brText As New SolidBrush(ColorText)
                    e.Graphics.DrawString(fields(iCol), mFont, brText, rc, sf)
                End Using
                ptDisp.X += mColumnWidthList(iCol)

            Next

            ' The background brush and the dotted pen are released once all columns are drawn.
            br.Dispose()
            pBase.Dispose()

        End If


    End Sub

End Class
