' Drives the folder tree of a backup-source picker, where every node's Tag holds a clsSetting.
' That setting is either a clone of a matching entry in _tSeparateSetting.tSetting, with isParent
' True, or a copy derived from the parent node's setting, with isParent False. Subfolders are
' loaded lazily: each new folder node gets a "<<dummy>>" child, which AfterSelect swaps for real
' subfolders through SearchFolderUnderNode on the first selection. AfterExpand reloads the
' subfolders every time. Lookups hand out clones, so editing a node's Tag leaves the stored
' setting list untouched.
Option Explicit On 
Option Strict Off

Imports System.IO
Imports CommonVB.CommonFunc

Partial Public Class SetBackupFrom2
    Inherits System.Windows.Forms.UserControl

    '*-------------------------------------------------------------------------------*/
    '/ <summary>
    '/指定されたフォルダーに関して設定があればその内容を返す、無ければNothingを返す
    '/ </summary>
    '/ <param name="eBackupKind">検索するフォルダーの種類</param>
    '/ <param name="index">設定があればそのIndexを返す、無ければ-1</param>
    '/ <param name="pathSrc">eBackupKind="共有フォルダー"の場合、検索対象の共有フォルダー名</param>
    '/ <returns>設定 / Nothing</returns>
    '*-------------------------------------------------------------------------------*/
    Private Function SearchSettingByBackupKind(ByVal eBackupKind As enmBackupKind, ByRef index As Integer, Optional ByVal pathSrc As String = "") As ReadWriteXML.ReadWriteConfigXML.clsSetting
        ' LD kinds are matched by path, and every other kind by the first entry with the same
        ' BackupKind. A match returns a clone and sets index to its position. Errors are shown in
        ' a message box and give Nothing.
        Try
            Dim tSet As ReadWriteXML.ReadWriteConfigXML.clsSetting = Nothing
            ' Set before searching, so a miss leaves the caller with -1.
            index = -1

            If eBackupKind = enmBackupKind.LD Then
                Dim start As Integer
                Select Case _eModeAct
                    ' In the PC modes the first five entries of tSetting are never matched
                    ' by path; in the FS modes every entry is searched. Any other mode leaves
                    ' start at 0.
                    Case enmActMode.PC, enmActMode.PCPro : start = 5
                    Case enmActMode.FS, enmActMode.FSPro : start = 0
                End Select

                ' For example, in PC mode with 8 entries only indexes 5, 6 and 7 are compared;
                ' with 5 or fewer entries the loop runs zero times and Nothing is returned.
                For ix As Integer = start To _tSeparateSetting.tSetting.Count - 1
                    ' pathSrc goes through AddSlashToRoot before the case-insensitive comparison,
                    ' unlike SearchSettingByPath, which compares the raw path.
                    If AddSlashToRoot(pathSrc).ToLower = _tSeparateSetting.tSetting(ix).BackupObject.ToLower Then
                        tSet = _tSeparateSetting.tSetting(ix) : index = ix
                        Return tSet.CloneCopy
                    End If
                Next ix
            Else
                ' The first entry of the requested kind wins, and any later entries of that kind
                ' are never reached.
                For ix As Integer = 0 To _tSeparateSetting.tSetting.Count - 1
                    If eBackupKind = _tSeparateSetting.tSetting(ix).BackupKind Then
                        tSet = _tSeparateSetting.tSetting(ix) : index = ix
                        Return tSet.CloneCopy
                    End If
                Next ix
            End If

            Return Nothing
        Catch ex As Exception
            MessageBox.Show(Me, Reflection.MethodBase.GetCurrentMethod.ReflectedType.Name & ":" & Reflection.MethodBase.GetCurrentMethod.Name & vbCrLf & ex.Message, "AirBack エラー", MessageBoxButtons.OK, MessageBoxIcon.Error)
            Return Nothing
        End Try
    End Function

    ''' <summary>
    ''' Exact case-insensitive match on BackupObject with no slash normalisation. On a miss, index
    ''' keeps the caller's value, so callers must preset it, as SearchFolderUnderNode does with -1.
    ''' </summary>
    Private Function SearchSettingByPath(ByVal path As String, ByRef index As Integer) As ReadWriteXML.ReadWriteConfigXML.clsSetting
        Try
            Dim tSet As ReadWriteXML.ReadWriteConfigXML.clsSetting = Nothing
            For ix As Integer = 0 To _tSeparateSetting.tSetting.Count - 1
                If path.ToLower = _tSeparateSetting.tSetting(ix).BackupObject.ToLower Then
                    tSet = _tSeparateSetting.tSetting(ix) : index = ix
                    ' The first matching entry wins, and the clone keeps caller edits away from
                    ' the stored list.
                    Return tSet.CloneCopy
                End If
            Next ix
            Return Nothing
        Catch ex As Exception
            MessageBox.Show(Me, Reflection.MethodBase.GetCurrentMethod.ReflectedType.Name & ":" & Reflection.MethodBase.GetCurrentMethod.Name & vbCrLf & ex.Message, "AirBack エラー", MessageBoxButtons.OK, MessageBoxIcon.Error)
            Return Nothing
        End Try
    End Function

    Private Sub TreeViewFolder_AfterCollapse(ByVal sender As Object, ByVal e As System.Windows.Forms.TreeViewEventArgs) Handles TreeViewFolder.AfterCollapse
        ' Level 0 and level 1 nodes keep their own icons; only deeper folder nodes switch between
        ' image 5 (closed) and image 6 (open).
        If e.Node.Level > 1 Then
            e.Node.ImageIndex = 5
            e.Node.SelectedImageIndex = 5
        End If
    End Sub

    Private Sub TreeViewFolder_AfterExpand(ByVal sender As Object, ByVal e As System.Windows.Forms.TreeViewEventArgs) Handles TreeViewFolder.AfterExpand
        If e.Node.Level > 1 Then
            e.Node.ImageIndex = 6
            e.Node.SelectedImageIndex = 6
        End If

        ' Nodes without a Tag are not reloaded. With a Tag, the subfolders are rebuilt from disk
        ' on every expand, because SearchFolderUnderNode clears them first.
        If e.Node.Tag IsNot Nothing Then
            Dim tSetting As ReadWriteXML.ReadWriteConfigXML.clsSetting = CType(e.Node.Tag, ReadWriteXML.ReadWriteConfigXML.clsSetting).CloneCopy
            Dim isAct As Boolean = False
            ' A derived node keeps its own IsDoAct for its children's check state, but the
            ' template they are cloned from becomes GetParentNodeSetting's result rather than the
            ' node's own copy.
            If tSetting.isParent = False Then
                isAct = tSetting.IsDoAct
                tSetting = GetParentNodeSetting(e.Node)
            Else
                isAct = tSetting.IsDoAct
            End If
            SearchFolderUnderNode(e, tSetting, isAct)
        End If
    End Sub

    Private Sub TreeViewFolder_BeforeSelect(ByVal sender As Object, ByVal e As System.Windows.Forms.TreeViewCancelEventArgs) Handles TreeViewFolder.BeforeSelect
        Try
            ' The combo lists are rebuilt on every selection. Level 1 nodes under "<その他>" get the
            ' FSOther lists in both modes. Other nodes get the PC or FS lists, and any other mode
            ' leaves the combo empty.
            cmbBackupMethod.Items.Clear()
            cmbBackupMethod.AutoCompleteCustomSource.Clear()
            Select Case _eModeAct
                Case enmActMode.PC, enmActMode.PCPro
                    If e.Node.Level = 1 AndAlso e.Node.Parent.Text = "<その他>" Then
                        cmbBackupMethod.Items.AddRange(BackUpFolderFSOther)
                        cmbBackupMethod.AutoCompleteCustomSource.AddRange(BackUpItemFolderFSOther)
                    Else
                        cmbBackupMethod.Items.AddRange(BackUpFolderPC)
                        cmbBackupMethod.AutoCompleteCustomSource.AddRange(BackUpItemFolderPC)
                    End If
                Case enmActMode.FS, enmActMode.FSPro
                    If e.Node.Level = 1 AndAlso e.Node.Parent.Text = "<その他>" Then
                        cmbBackupMethod.Items.AddRange(BackUpFolderFSOther)
                        cmbBackupMethod.AutoCompleteCustomSource.AddRange(BackUpItemFolderFSOther)
                    Else
                        cmbBackupMethod.Items.AddRange(BackUpFolderFS)
                        cmbBackupMethod.AutoCompleteCustomSource.AddRange(BackUpItemFolderFS)
                    End If
            End Select

            ' _isNoAction is True only while the three combos are reset below. Root nodes get no
            ' selection, and folder nodes start at the first item.
            _isNoAction = True
            Select Case e.Node.Level
                Case 0  'A~Z等が格納されるノード
                    cmbBackupMethod.SelectedIndex = -1
                    cmbDelMethod.SelectedIndex = -1
                    cmbGeneration.SelectedIndex = -1
                Case Is > 0 'フォルダー或いはファイルのノード
                    cmbBackupMethod.SelectedIndex = 0
                    cmbDelMethod.SelectedIndex = 0
                    cmbGeneration.SelectedIndex = 0
            End Select
            _isNoAction = False
        Catch ex As Exception
            MessageBox.Show(Me, Reflection.MethodBase.GetCurrentMethod.ReflectedType.Name & ":" & Reflection.MethodBase.GetCurrentMethod.Name & vbCrLf & ex.Message, "AirBack エラー", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub
 
    Private Sub TreeViewFolder_AfterSelect(ByVal sender As Object, ByVal e As System.Windows.Forms.TreeViewEventArgs) Handles TreeViewFolder.AfterSelect
        Try
            ' Root nodes only show the message label; any deeper node enables the inputs and shows
            ' the settings panel.
            If e.Node.Level = 0 Then
                PanelSetting.Visible = False
                lblMsg.Visible = True
            Else
                SetInputControlEnabled(True, e.Node)
                PanelSetting.Visible = True
                lblMsg.Visible = False
            End If

            ' Option Strict Off lets Tag convert straight to clsSetting. A node with no Tag stops
            ' here after the panel toggle.
            Dim tSet As ReadWriteXML.ReadWriteConfigXML.clsSetting = e.Node.Tag
            If tSet Is Nothing Then Exit Sub
            DispSettingForDebug(tSet)

            If e.Node.Level > 1 AndAlso tSet.isParent = False Then
                Dim nodeParent As TreeNode = Nothing
                Dim pathCombine As String = ""
                Dim tSetP As ReadWriteXML.ReadWriteConfigXML.clsSetting = Me.GetParentSetting(e.Node, nodeParent, pathCombine)

                If tSetP IsNot Nothing Then
                End If
            End If
            SetSettings(tSet)

            ' Network drives and UNC paths hide the VSS checkbox unless CheckOwnSharedPath accepts
            ' the path; nothing here shows it again for other nodes.
            If CheckOwnSharedPath(tSet.BackupObject) = False AndAlso (tSet.isNetworkDrive Or tSet.BackupObject.StartsWith("\\") = True) Then
                chbVSS.Enabled = False
                chbVSS.Visible = False
            End If

            ' A lone "<<dummy>>" child marks a node that has not been loaded yet, so it is removed
            ' and real subfolders follow. Any other children mean a repeat selection. A folder
            ' that loaded no subfolders has zero children, so it is scanned again on each
            ' selection.
            If e.Node.Nodes.Count > 0 Then
                If e.Node.Nodes.Count = 1 AndAlso e.Node.Nodes(0).Text = "<<dummy>>" Then
                    e.Node.Nodes(0).Remove()
                Else
                    Exit Sub    '２回目以降の選択なので何もしない
                End If
            End If

            If e.Node.Parent.Text = "<その他>" Then
                Exit Sub        '<その他>に登録されているフォルダーはツリーに負荷を掛けない
            End If

            ' isAct keeps its default of True here, so new derived children start checked unless a
            ' reject rule clears them.
            SearchFolderUnderNode(e, tSet)

        Catch ex As Exception
            MessageBox.Show(Me, Reflection.MethodBase.GetCurrentMethod.ReflectedType.Name & ":" & Reflection.MethodBase.GetCurrentMethod.Name & vbCrLf & ex.Message, "AirBack エラー", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub

    Private Sub SearchFolderUnderNode(ByVal e As System.Windows.Forms.TreeViewEventArgs, ByVal tSetCurrent As ReadWriteXML.ReadWriteConfigXML.clsSetting, Optional ByVal isAct As Boolean = True)
        ' Clearing first lets expand and select reload the same node without duplicate children.
        e.Node.Nodes.Clear()

        Dim pathLoop As String = e.Node.Name
        ' "C:" becomes "C:\" because DirectoryInfo("C:") would mean the current directory on that
        ' drive rather than its root.
        If pathLoop.EndsWith(":") = True Then pathLoop &= "\"

        Dim di As DirectoryInfo = New DirectoryInfo(pathLoop)
        Dim tSet As ReadWriteXML.ReadWriteConfigXML.clsSetting = Nothing
        ' If a folder is access-denied, the Catch ends the scan quietly and the nodes added so far
        ' stay. If the node's own folder cannot be read, it gets no children at all.
        Try
            For Each foundDir As DirectoryInfo In di.GetDirectories()
                ' System folders and the folder equal to _pathRI are left out. _pathRI is compared
                ' with the lowercased full name, so it only matches when held in lowercase.
                If CBool(foundDir.Attributes And FileAttributes.System) = True Then Continue For
                If CBool(foundDir.Attributes And FileAttributes.Directory) = False Then Continue For
                If foundDir.FullName.ToLower = _pathRI Then
                    Continue For
                End If

                ' The node key is the full path, and SearchFolderUnderNode later reads it through
                ' Name as pathLoop; the text is the short folder name.
                e.Node.Nodes.Add(foundDir.FullName, foundDir.Name)

                e.Node.Nodes(e.Node.Nodes.Count - 1).ImageIndex = 5                 '閉じたフォルダーのイメージ
                e.Node.Nodes(e.Node.Nodes.Count - 1).SelectedImageIndex = 5
                e.Node.Nodes(e.Node.Nodes.Count - 1).ForeColor = Color.DarkGray

                ' The placeholder gives the node an expand glyph and marks it as not loaded for
                ' AfterSelect.
                e.Node.Nodes(e.Node.Nodes.Count - 1).Nodes.Add("<<dummy>>", "<<dummy>>")
                Dim index As Integer = -1

                ' A folder with its own stored entry keeps that entry as a parent; otherwise a
                ' child setting is derived from tSetCurrent.
                tSet = SearchSettingByPath(foundDir.FullName, index)
                If tSet Is Nothing Then
                    ' For example, if the parent is C:\Data with logPrefix "X", then C:\Data\Sub
                    ' gets BackupObject "C:\Data\Sub", isParent False, logPrefix "",
                    ' logPrefixParent "X", empty reject lists and IsDoAct = isAct.
                    tSet = tSetCurrent.CloneCopy
                    tSet.BackupObject = foundDir.FullName
                    If foundDir.FullName.StartsWith("\\") Then
                        ' A UNC folder counts as a network drive unless CheckOwnSharedPath accepts
                        ' it.
                        tSet.isNetworkDrive = Not CheckOwnSharedPath(foundDir.FullName)
                    Else
                        tSet.isNetworkDrive = False
                    End If
                    tSet.isParent = False
                    tSet.logPrefix = ""
                    tSet.logPrefixParent = tSetCurrent.logPrefix
                    tSet.RejectFile.Clear()
                    tSet.RejectFolder.Clear()
                    tSet.IsDoAct = isAct
                Else
                    tSet.isParent = True
                    tSet.logPrefixParent = ""
                End If

                ' The child's path with the parent's slash-terminated folder removed is compared
                ' with each of the parent's RejectFolder entries. For example, with C:\Data
                ' rejecting "Temp", C:\Data\Temp is switched off and set to Not_Use, even when it
                ' has a stored entry.
                For ixR As Integer = 0 To tSetCurrent.RejectFolder.Count - 1
                    If tSetCurrent.RejectFolder(ixR).ToLower = tSet.BackupObject.ToLower.Replace(AddFolderSlash(tSetCurrent.BackupObject).ToLower, "") Then
                        tSet.IsDoAct = False : tSet.BackupMode = enmBackupMode.Not_Use
                    End If
                Next ixR

                ' Tag gets a separate clone because tSet is reused on the next pass of the loop.
                e.Node.Nodes(e.Node.Nodes.Count - 1).Tag = tSet.CloneCopy
                e.Node.Nodes(e.Node.Nodes.Count - 1).ForeColor = GetNodeTextForeColor(tSet)
                If tSet.IsDoAct = True Then
                    e.Node.Nodes(e.Node.Nodes.Count - 1).Checked = True
                Else
                    e.Node.Nodes(e.Node.Nodes.Count - 1).Checked = False
                End If
            Next
        Catch ex1 As UnauthorizedAccessException
            '単にアクセスできないフォルダーについては例外が発生するため、TreeViewFolderに加えない
        Catch ex As Exception
            MessageBox.Show(Me, Reflection.MethodBase.GetCurrentMethod.ReflectedType.Name & ":" & Reflection.MethodBase.GetCurrentMethod.Name & vbCrLf & ex.Message, "AirBack エラー", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub

    ''' <summary>
    ''' Each entry's first backslash-separated segment is removed before it is appended to tSetDst.
    ''' For example, "Data\Sub\a.txt" becomes "Sub\a.txt". Entries with no backslash are skipped,
    ''' and existing entries in tSetDst are not checked for duplicates.
    ''' </summary>
    Private Sub SetRejectFile(ByVal tSetSrc As ReadWriteXML.ReadWriteConfigXML.clsSetting, ByRef tSetDst As ReadWriteXML.ReadWriteConfigXML.clsSetting)
        Try
            If tSetSrc Is Nothing Then Exit Sub
            If tSetSrc.RejectFile.Count = 0 Then Exit Sub

            For ix As Integer = 0 To tSetSrc.RejectFile.Count - 1
                Dim path As String = tSetSrc.RejectFile(ix)
                Dim aryStr() As String = Split(path, "\")
                If aryStr Is Nothing OrElse aryStr.Length < 2 Then Continue For

                path = ""
                For ixF As Integer = 1 To aryStr.Length - 1
                    path &= aryStr(ixF) & "\"
                Next ixF
                ' The backslash added after the last segment is removed.
                path = path.Substring(0, path.Length - 1)
                tSetDst.RejectFile.Add(path)
            Next ix
        Catch ex As Exception
            MessageBox.Show(Me, Reflection.MethodBase.GetCurrentMethod.ReflectedType.Name & ":" & Reflection.MethodBase.GetCurrentMethod.Name & vbCrLf & ex.Message, "AirBack エラー", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub

    ''' <summary>
    ''' Walks up the tree until an ancestor with isParent is found, building pathCombine as the path
    ''' relative to it. For example, node "c" under "b" under the parent "A" returns a clone of A's
    ''' setting, with nodeParent = A and pathCombine "b\c". A Not_Use ancestor stops the walk with
    ''' isReject True and its BackupObject; reaching the root or a Tag-less ancestor returns
    ''' Nothing.
    ''' </summary>
    Private Function GetParentSetting(ByVal node As TreeNode, ByRef nodeParent As TreeNode, Optional ByRef pathCombine As String = "", Optional ByRef isReject As Boolean = False) As ReadWriteXML.ReadWriteConfigXML.clsSetting
        nodeParent = Nothing
        pathCombine = node.Text

        While node.Level > 0
            If node.Parent Is Nothing Then Return Nothing
            Dim tSet As ReadWriteXML.ReadWriteConfigXML.clsSetting = node.Parent.Tag
            If tSet Is Nothing Then Return Nothing
            If tSet.BackupMode = enmBackupMode.Not_Use Then
                pathCombine = tSet.BackupObject
                isReject = True         '上位にパスが重複しているため、登録時のように上位フォルダーだけに登録
                Return Nothing
            End If

            If tSet.isParent = True Then
                nodeParent = node.Parent
                Return tSet.CloneCopy
            End If

            pathCombine = node.Parent.Text & "\" & pathCombine
            node = node.Parent
        End While
        Return Nothing
    End Function

    ''' <summary>
    ''' Writes the given setting's flags, path, kind, mode, reject lists and log prefixes to eight
    ''' debug labels, clearing them first so the reject lists start empty.
    ''' </summary>
    Private Sub DispSettingForDebug(ByVal tSet As ReadWriteXML.ReadWriteConfigXML.clsSetting)
        If tSet Is Nothing = False Then
            Me.lblDebug1.Text = "" : Me.lblDebug2.Text = "" : Me.lblDebug3.Text = "" : Me.lblDebug4.Text = ""
            Me.lblDebug5.Text = "" : Me.lblDebug6.Text = "" : Me.lblDebug7.Text = "" : Me.lblDebug8.Text = ""

            Me.lblDebug1.Text = "isParent:" & tSet.isParent.ToString & ":" & tSet.IsDoAct.ToString
            Me.lblDebug2.Text = "backupObject:" & tSet.BackupObject & ":" & tSet.myShare.ToString
            Me.lblDebug3.Text = "backupKind:" & tSet.BackupKind.ToString
            Me.lblDebug4.Text = "backupMode:" & tSet.BackupMode.ToString
            For Each folderR As String In tSet.RejectFolder
                Me.lblDebug5.Text &= folderR & ","
            Next
            For Each fileR As String In tSet.RejectFile
                Me.lblDebug6.Text &= fileR & ","
            Next
            ' Reads the tree's SelectedNode rather than the node the setting came from; called
            ' from AfterSelect, these are the same node.
            Me.lblDebug7.Text = TreeViewFolder.SelectedNode.ForeColor.ToString
            Me.lblDebug8.Text = tSet.logPrefix & ":" & tSet.logPrefixParent

        End If
    End Sub

End Class
