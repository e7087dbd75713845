' Loads backup settings into the folder and category trees of this control, and turns the user's
' tree selections back into a list of backup entries. InitControl keeps two cloned sets of main,
' per-entry and file settings: a baseline in the fields ending in S, and a working set. GetChanged
' compares the working set with the baseline, SetSavePara and SetUpdateInfo make the working set
' the new baseline, and ReturnToOriginal rolls the working set back and rebuilds the control.
' GetSeparateSettings reads the folder tree through SetSeparateSettingFromTreeViewFolder and
' CollectTreeViewFolderNodes, then merges the result into the working entries. The tree-reading
' methods need InitControl to have filled the trees first.
Imports System.IO
Imports System.Reflection
Imports CommonVB
Imports CommonVB.CommonFunc
Imports ReadWriteXML.ReadWriteConfigXML

Partial Public Class SetBackupFrom2
    Inherits System.Windows.Forms.UserControl

    ''' <summary>
    ''' Returns True once both trees are filled. Any exception is shown in a message box and gives
    ''' False, leaving the control only partly set up. A missing environment variable is one such
    ''' case, because its lookup returns Nothing before ToLower is called.
    ''' </summary>
    Public Function InitControl(ByVal tMainSetting As clsSettingMain, ByVal tSeparateSetting As clsSeparateSettings, ByVal tSeparateFile As clsSeparateFile, ByVal timeOut As Integer) As Boolean
        Try
            Dim pgFiles As String
            Dim pgFilesx86 As String
            Dim pgData As String
            Dim pgDrive As String
            Dim ColSysDrive As Color
            Dim actMode As enmActMode

            '---------------------------------------------------------
            '2.2.4.0 サイズ変更
            Me.PanelSetting.Dock = DockStyle.Fill
            '2.5.2.0 非表示にする
            Me.PanelSetting.Visible = False
            Me.lblMsg.Visible = True

            _timeOut = timeOut                  '2.3.0.0 

            '初期化
            _listUnSelect(0) = "C:".ToLower
            _listUnSelect(1) = "C:\Program Files".ToLower
            _listUnSelect(2) = "C:\Program Files (x86)".ToLower
            _listUnSelect(3) = "C:\ProgramData".ToLower
            _listUnSelect(4) = "C:\Windows".ToLower

            ' The hard-coded defaults above stay in any slot whose environment value comes back
            ' empty. Every value is lower-cased, so all entries of _listUnSelect have the same
            ' case.
            pgDrive = System.Environment.GetEnvironmentVariable("SystemDrive").ToLower
            ' In a 32-bit process ProgramFiles resolves to the x86 folder, and removing " (x86)"
            ' gives the native folder, so slots 1 and 2 hold two different paths.
            pgFiles = System.Environment.GetFolderPath(Environment.SpecialFolder.ProgramFiles).Replace(" (x86)", "").ToLower
            pgFilesx86 = System.Environment.GetFolderPath(Environment.SpecialFolder.ProgramFilesX86).ToLower
            pgData = System.Environment.GetEnvironmentVariable("ProgramData").ToLower
            Dim Windows = System.Environment.GetEnvironmentVariable("SystemRoot").ToLower
            If Not pgDrive = "" Then _listUnSelect(0) = pgDrive
            If Not pgFiles = "" Then _listUnSelect(1) = pgFiles
            If Not pgFilesx86 = "" Then _listUnSelect(2) = pgFilesx86
            If Not pgDrive = "" Then _listUnSelect(3) = pgData
            If Not Windows = "" Then _listUnSelect(4) = Windows
            ' _pathRI is set only when ProgramData is known; otherwise it keeps the value it had
            ' before.
            If Not pgData = "" Then _pathRI = Path.Combine(pgData, "RI").ToLower

            CType(Me.btnRejectFile, Control).ForeColor = Color.White

            '2.5.2.0 
            '設定内容が変わってないかチェックする時の比較用
            _tMainSettingS = tMainSetting.CloneCopy
            _tSeparateSettingS = tSeparateSetting.CloneCopy
            _tSeparateFileS = tSeparateFile.CloneCopy

            Me._tMainSetting = tMainSetting.CloneCopy
            Me._tSeparateSetting = tSeparateSetting.CloneCopy
            Me._tSeparateFile = tSeparateFile.CloneCopy

            If _eModeScr = enmScrMode.Easy Then SetEasyMode()

            '2.5.2.0 MODE切換
            Select Case _eModeAct
                Case enmActMode.PC
                    SetModePC()
                Case enmActMode.PCPro
                    SetModePcPro()
                Case enmActMode.FS
                    SetModeFS()
                Case enmActMode.FSPro
                    SetModeFsPro()
            End Select
            ' Only the PC modes use the category tree; the FS modes work from the folder tree
            ' alone.
            If _eModeAct = enmActMode.PC Or _eModeAct = enmActMode.PCPro Then
                DispTreeNodeForCategory(Me.TreeViewCategory, tSeparateSetting)
                If Me.TreeViewCategory.Nodes.Count > 0 Then
                    Me.TreeViewCategory.ExpandAll()
                    Me.TreeViewCategory.SelectedNode = Me.TreeViewCategory.Nodes(0)
                End If
            End If
            DispTreeNodeForFreeFolder(Me.TreeViewFolder, tSeparateSetting)
            If Me.TreeViewFolder.Nodes.Count > 0 Then

                '---------------------------------------------------------
                '1.0.0.0
                Me.TreeViewFolder.Nodes(0).Expand()
                ' Only the first root is expanded and scrolled into view; the other roots stay as
                ' DispTreeNodeForFreeFolder left them.
                Me.TreeViewFolder.Nodes(0).EnsureVisible()
                '---------------------------------------------------------

                Me.TreeViewFolder.SelectedNode = Me.TreeViewFolder.Nodes(0)
            End If

            Return True

        Catch ex As Exception
            MessageBox.Show(Me, MethodBase.GetCurrentMethod.ReflectedType.Name & ":" & MethodBase.GetCurrentMethod.Name & vbNewLine & ex.Message, "AirBack エラー", MessageBoxButtons.OK, MessageBoxIcon.Error)
            Return False
        End Try
    End Function

    '2.5.2.0 
    Public Sub SetSavePara()
        Try
            ' Makes the current working set the new comparison baseline for GetChanged.
            _tMainSettingS = _tMainSetting.CloneCopy
            _tSeparateSettingS = _tSeparateSetting.CloneCopy
            _tSeparateFileS = _tSeparateFile.CloneCopy
        Catch ex As Exception
            MessageBox.Show(Me, MethodBase.GetCurrentMethod.ReflectedType.Name & ":" & MethodBase.GetCurrentMethod.Name & vbNewLine & ex.Message, "AirBack エラー", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub
    ''' <summary>
    ''' Copies the baseline back into the working set and rebuilds both trees from it. InitControl
    ''' then clones the same values into both the baseline and the working set, so the two start out
    ''' equal again. Its Boolean result is ignored here, because InitControl reports its own errors.
    ''' </summary>
    Public Sub ReturnToOriginal()
        Try
            _tMainSetting = _tMainSettingS.CloneCopy
            _tSeparateSetting = _tSeparateSettingS.CloneCopy
            _tSeparateFile = _tSeparateFileS.CloneCopy
            InitControl(_tMainSetting.CloneCopy, _tSeparateSetting.CloneCopy, _tSeparateFile.CloneCopy, _timeOut)
        Catch ex As Exception
            MessageBox.Show(Me, MethodBase.GetCurrentMethod.ReflectedType.Name & ":" & MethodBase.GetCurrentMethod.Name & vbNewLine & ex.Message, "AirBack エラー", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub

    '2.1.0.0 TreeNodeがチェックされているかチェックしてから実行
    Public Function CheckCountOfBackup() As Boolean
        Try
            Dim flag As Boolean

            ' In the PC modes, one checked second-level category node is enough. The category
            ' roots themselves are not examined.
            If _eModeAct = enmActMode.PC Or _eModeAct = enmActMode.PCPro Then
                For i As Integer = 0 To TreeViewCategory.Nodes.Count - 1
                    For Each nodeSub As TreeNode In TreeViewCategory.Nodes(i).Nodes         '2.5.2.0 
                        If nodeSub.Checked Then
                            Return True
                        End If
                    Next
                Next
            End If

            ' Folder roots are never counted themselves, only their descendants. Nodes(0) is read
            ' without a count check, so an empty folder tree throws, shows the error and returns
            ' False.
            flag = CheckNodeChecked(TreeViewFolder.Nodes(0))
            Dim flagsub As Boolean = False
            If TreeViewFolder.Nodes.Count > 1 Then
                flagsub = CheckNodeChecked(TreeViewFolder.Nodes(1))
            End If
            If flag Or flagsub Then
                Return True
            End If

            ' At this point flag and flagsub are both False, so only the third root can still make
            ' the result True.
            If TreeViewFolder.Nodes.Count > 2 Then
                flagsub = CheckNodeChecked(TreeViewFolder.Nodes(2))
            End If

            If flag Or flagsub Then
                Return True
            End If

            Return False
        Catch ex As Exception
            MessageBox.Show(Me, MethodBase.GetCurrentMethod.ReflectedType.Name & ":" & MethodBase.GetCurrentMethod.Name & vbNewLine & ex.Message, "AirBack エラー", MessageBoxButtons.OK, MessageBoxIcon.Error)
            Return False
        End Try
    End Function
    ''' <summary>
    ''' Searches depth-first and stops at the first checked descendant of StartNode; the Checked
    ''' state of StartNode itself is ignored. If an exception is caught, the function ends without a
    ''' Return and so yields the Boolean default, False.
    ''' </summary>
    Private Function CheckNodeChecked(ByVal StartNode As TreeNode) As Boolean
        Try
            For Each nodeSub As TreeNode In StartNode.Nodes
                If nodeSub.Checked Then Return True
                If nodeSub.Nodes.Count > 0 Then If CheckNodeChecked(nodeSub) Then Return True
            Next
            Return False
        Catch ex As Exception
            MessageBox.Show(Me, MethodBase.GetCurrentMethod.ReflectedType.Name & ":" & MethodBase.GetCurrentMethod.Name & vbNewLine & ex.Message, "AirBack エラー", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Function

    ''' <summary>
    ''' Builds a fresh entry list from the folder tree, then merges it into the working entries.
    ''' Matched local-disk entries are replaced, entries covered by a selected parent folder are
    ''' removed, unmatched entries are disabled, and new tree entries are appended. Returns a clone
    ''' and keeps another in _tSeparateSettingR; returns Nothing on error.
    ''' </summary>
    Public Function GetSeparateSettings() As clsSeparateSettings

        Try
            Dim tSeparateSettingTreeView As New clsSeparateSettings
            Select Case _eModeAct
                Case enmActMode.PC, enmActMode.PCPro
                    tSeparateSettingTreeView.Initialize()
                Case enmActMode.FS, enmActMode.FSPro
                    tSeparateSettingTreeView.Initialize(enmMode.ForFS)        '2.4.0.0 Expert対応
            End Select
            SetSeparateSettingFromTreeViewFolder(tSeparateSettingTreeView)

            Dim flag As Boolean
            Dim flagParent As Boolean
            Dim ListIndex As New List(Of Integer)
            Dim indexs, indexf, ibgn, iend As Integer           '2.5.2.0 
            ' In the PC modes, the first five entries of both lists are left out of the merge and
            ' stay as they are. The FS modes merge from index 0.
            Select Case _eModeAct
                Case enmActMode.PC, enmActMode.PCPro
                    indexs = 5
                    indexf = 5
                Case enmActMode.FS, enmActMode.FSPro
                    indexs = 0
                    indexf = 0
            End Select
            ' Only local-disk (LD) entries take part in the merge; entries of other kinds are kept
            ' unchanged.
            For i As Integer = indexs To _tSeparateSetting.tSetting.Count - 1

                '2.3.0.0 
                If Not _tSeparateSetting.tSetting(i).BackupKind = enmBackupKind.LD Then Continue For

                flag = False
                flagParent = False

                Dim BackupObj1 As String = ""
                Dim BackupObj2 As String = ""
                Dim k As Integer
                ' Mapped network drives are compared in the form GetUNCFromFullPath returns, so a
                ' stored drive-letter path can match the same share picked in the tree. Paths that
                ' already start with \\ are used as they are.
                If _tSeparateSetting.tSetting(i).isNetworkDrive AndAlso Not _tSeparateSetting.tSetting(i).BackupObject.StartsWith("\\") Then
                    BackupObj2 = CommonFunc.GetUNCFromFullPath(_tSeparateSetting.tSetting(i).BackupObject).ToLower
                Else
                    BackupObj2 = _tSeparateSetting.tSetting(i).BackupObject.ToLower
                End If
                For k = indexf To tSeparateSettingTreeView.tSetting.Count - 1

                    If tSeparateSettingTreeView.tSetting(k).isNetworkDrive AndAlso Not tSeparateSettingTreeView.tSetting(k).BackupObject.StartsWith("\\") Then
                        BackupObj1 = CommonFunc.GetUNCFromFullPath(tSeparateSettingTreeView.tSetting(k).BackupObject).ToLower
                    Else
                        BackupObj1 = tSeparateSettingTreeView.tSetting(k).BackupObject.ToLower
                    End If
                    If BackupObj1 = BackupObj2 Then
                        flag = True
                        Exit For
                    Else
                        ' The tree path is a parent folder of the stored path, for example stored
                        ' "c:\data\sub" and tree "c:\data". The stored entry is dropped because
                        ' the parent folder now covers it. An exact match found later in the loop
                        ' still takes priority.
                        If BackupObj2.StartsWith(AddFolderSlash(BackupObj1)) Then
                            flagParent = True
                        End If
                    End If

                Next

                ' k still holds the index of the matching tree entry, because the inner loop was
                ' left with Exit For. The stored logPrefix is written back over the tree copy, so
                ' the entry keeps the prefix it had.
                If flag Then
                    Dim logPrefix As String = _tSeparateSetting.tSetting(i).logPrefix
                    _tSeparateSetting.tSetting(i) = tSeparateSettingTreeView.tSetting(k).CloneCopy
                    _tSeparateSetting.tSetting(i).logPrefix = logPrefix
                Else
                    If flagParent Then
                        ListIndex.Add(i)
                    Else
                        ' Example: a stored "d:\old" with no tree entry equal to it or above it
                        ' stays in the list, but with IsDoAct set to False. This kind test always
                        ' holds here, because other kinds were skipped above.
                        If _tSeparateSetting.tSetting(i).BackupKind = enmBackupKind.LD Then
                            _tSeparateSetting.tSetting(i).IsDoAct = False
                        End If
                    End If
                End If

            Next
            ' Appends tree entries whose path is absent from the working list. This comparison
            ' uses the plain lower-cased paths, without the UNC conversion of the first loop.
            For i As Integer = indexf To tSeparateSettingTreeView.tSetting.Count - 1

                '2.3.0.0 
                If Not tSeparateSettingTreeView.tSetting(i).BackupKind = enmBackupKind.LD Then Continue For

                flag = False
                For k As Integer = indexs To _tSeparateSetting.tSetting.Count - 1

                    If tSeparateSettingTreeView.tSetting(i).BackupObject.ToLower = _tSeparateSetting.tSetting(k).BackupObject.ToLower Then
                        flag = True
                        Exit For
                    End If

                Next
                If Not flag Then
                    _tSeparateSetting.tSetting.Add(tSeparateSettingTreeView.tSetting(i))
                End If
            Next

            ' ListIndex was filled in ascending order, so removing from the last index backwards
            ' keeps the earlier indices valid. The entries appended above sit after all of these
            ' indices, so they do not shift them.
            If ListIndex.Count > 0 Then
                For i As Integer = ListIndex.Count - 1 To 0 Step -1
                    _tSeparateSetting.tSetting.RemoveAt(ListIndex(i))
                Next
            End If

            '2.5.2.0 
            Me._tSeparateSettingR = _tSeparateSetting.CloneCopy

            Return _tSeparateSetting.CloneCopy
        Catch ex As Exception
            MessageBox.Show(Me, MethodBase.GetCurrentMethod.ReflectedType.Name & ":" & MethodBase.GetCurrentMethod.Name & vbNewLine & ex.Message, "AirBack エラー", MessageBoxButtons.OK, MessageBoxIcon.Error)
            Return Nothing
        End Try
    End Function
    ''' <summary>
    ''' 2.0.2.0  新設。その他すべての設定ができているかチェックする
    ''' </summary>
    Public Function CheckAllSettings() As Boolean
        ' Fails on the first enabled VSS entry whose schedule mode is NONE; disabled VSS entries
        ' and entries in other modes pass. Any exception also gives False, with no message.
        Try
            For i As Integer = 0 To _tSeparateSetting.tSetting.Count - 1

                '2.2.3.0 スケジュールモード　VSS
                If _tSeparateSetting.tSetting(i).BackupMode = enmBackupMode.VSS Then
                    If _tSeparateSetting.tSetting(i).IsDoAct AndAlso _tSeparateSetting.tSetting(i).SchduleMode = enmVSSScheduleMode.NONE Then
                        Return False
                    End If
                End If
            Next
            Return True
        Catch ex As Exception
            Return False
        End Try
    End Function

    ''' <summary>
    ''' The PC modes read root 0 and, if present, root 1. The FS modes require roots 0 and 1 and
    ''' read root 2 when present. A missing required root throws and is reported, leaving
    ''' tSeparateSetting with whatever was collected before the error.
    ''' </summary>
    Private Sub SetSeparateSettingFromTreeViewFolder(ByRef tSeparateSetting As clsSeparateSettings)
        Try
            '2.5.2.0 MODE追加
            Select Case _eModeAct
                Case enmActMode.PC, enmActMode.PCPro    '2.5.2.0 proPC追加
                    CollectTreeViewFolderNodes(TreeViewFolder.Nodes(0), tSeparateSetting)
                    If TreeViewFolder.Nodes.Count > 1 Then
                        CollectTreeViewFolderNodes(TreeViewFolder.Nodes(1), tSeparateSetting)
                    End If
                Case enmActMode.FS, enmActMode.FSPro
                    CollectTreeViewFolderNodes(TreeViewFolder.Nodes(0), tSeparateSetting)
                    CollectTreeViewFolderNodes(TreeViewFolder.Nodes(1), tSeparateSetting)
                    If TreeViewFolder.Nodes.Count > 2 Then
                        CollectTreeViewFolderNodes(TreeViewFolder.Nodes(2), tSeparateSetting)
                    End If
            End Select
        Catch ex As Exception
            MessageBox.Show(Me, MethodBase.GetCurrentMethod.ReflectedType.Name & ":" & MethodBase.GetCurrentMethod.Name & vbNewLine & ex.Message, "AirBack エラー", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub
    ''' <summary>
    ''' Walks the descendants of nodeStart depth-first. A node whose tag is a parent setting adds or
    ''' replaces a whole entry. Any other tagged node, when active, adds its reject files to each
    ''' entry whose logPrefix equals its logPrefixParent. Each node is handled before its children,
    ''' so an entry added for a node is already in the list when its descendants are processed.
    ''' </summary>
    Private Sub CollectTreeViewFolderNodes(ByVal nodeStart As TreeNode, ByRef tSeparateSetting As clsSeparateSettings)
        Try
            Dim tTag As clsSetting = Nothing
            For Each nodeSub As TreeNode In nodeStart.Nodes
                tTag = CType(nodeSub.Tag, clsSetting)
                ' Continue For also skips the recursion at the end of the loop body, so the
                ' descendants of an untagged node are never visited.
                If tTag Is Nothing Then
                    Continue For

                ElseIf tTag.isParent Then
                    Dim flag As Boolean = False
                    Dim foundInSaved As Boolean = False
                    Dim index As Integer = 0
                    Dim logPrefix As String = ""
                    Dim BackupObj As String = ""
                    ' Unlike in GetSeparateSettings, the UNC conversion here applies to every
                    ' network-drive tag, even one already in \\ form.
                    If tTag.isNetworkDrive Then
                        BackupObj = CommonFunc.GetUNCFromFullPath(tTag.BackupObject).ToLower
                    Else
                        BackupObj = tTag.BackupObject.ToLower
                    End If
                    For i As Integer = 0 To tSeparateSetting.tSetting.Count - 1
                        If tSeparateSetting.tSetting(i).BackupObject.ToLower = BackupObj Then
                            flag = True
                            index = i
                            Exit For
                        End If
                    Next
                    ' The baseline supplies the logPrefix, so a folder added again keeps the
                    ' prefix it had when the baseline was last taken.
                    For i As Integer = 0 To _tSeparateSettingS.tSetting.Count - 1
                        If _tSeparateSettingS.tSetting(i).BackupObject.ToLower = BackupObj Then
                            foundInSaved = True
                            logPrefix = _tSeparateSettingS.tSetting(i).logPrefix
                            Exit For
                        End If
                    Next
                    '2.5.2.0 ドライブルートの場合 C: -> C:\
                    If tTag.BackupObject.Length = 2 AndAlso tTag.BackupObject.EndsWith(":") Then
                        ' This fix runs after both lookups, so they compared the bare "c:" form,
                        ' while the entry stored below gets "c:\". The change is made on the tag
                        ' read from the node.
                        tTag.BackupObject = tTag.BackupObject & "\"
                    End If
                    ' A matching entry is overwritten with the tag's copy whether or not the tag
                    ' is active; a new entry is added only when IsDoAct is set.
                    If flag Then
                        tSeparateSetting.tSetting(index) = tTag.CloneCopy
                    Else
                        If tTag.IsDoAct Then
                            If foundInSaved Then
                                tTag.logPrefix = logPrefix
                            End If
                            tSeparateSetting.AddSetting(tTag)
                        End If
                    End If

                Else
                    ' For a tag that is not a parent, an active node adds its reject files to
                    ' every entry whose logPrefix equals its logPrefixParent. An inactive node
                    ' adds nothing.
                    If tTag.IsDoAct Then
                        For i As Integer = 0 To tSeparateSetting.tSetting.Count - 1
                            If tSeparateSetting.tSetting(i).logPrefix = tTag.logPrefixParent Then
                                AddRangeRejectFiles(tTag, tSeparateSetting.tSetting(i))
                            End If
                        Next
                    End If

                End If

                If nodeSub.Nodes.Count > 0 Then CollectTreeViewFolderNodes(nodeSub, tSeparateSetting)
            Next
        Catch ex As Exception
            MessageBox.Show(Me, MethodBase.GetCurrentMethod.ReflectedType.Name & ":" & MethodBase.GetCurrentMethod.Name & vbNewLine & ex.Message, "AirBack エラー", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub

    ''' <summary>
    ''' Turns each reject file of tSetSrc into a path relative to tSetDst and appends it, unless the
    ''' same path is already present (ignoring case). Example: source "c:\data\sub" with reject file
    ''' "a.txt" and destination "c:\data" gives "c:\data\sub\a.txt", then "sub\a.txt".
    ''' </summary>
    Private Function AddRangeRejectFiles(ByVal tSetSrc As clsSetting, ByVal tSetDst As clsSetting) As Boolean
        Try
            Dim file As String
            Dim flag As Boolean = False
            For i As Integer = 0 To tSetSrc.RejectFile.Count - 1
                file = tSetSrc.BackupObject & "\" & tSetSrc.RejectFile(i)

                ' Replace removes the first occurrence of the destination folder plus a backslash,
                ' matched with case (the default binary compare). If that text is absent, the full
                ' path is kept.
                file = Replace(file, tSetDst.BackupObject & "\", "", 1, 1)
                flag = False
                For j As Integer = 0 To tSetDst.RejectFile.Count - 1
                    If file.ToLower = tSetDst.RejectFile(j).ToLower Then
                        flag = True
                        Exit For
                    End If
                Next
                If Not flag Then tSetDst.RejectFile.Add(file)
            Next
        Catch ex As Exception
            MessageBox.Show(Me, MethodBase.GetCurrentMethod.ReflectedType.Name & ":" & MethodBase.GetCurrentMethod.Name & vbNewLine & ex.Message, "AirBack エラー", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Function
    ''' <summary>
    ''' Does the same as SetSavePara: the working set becomes the new baseline.
    ''' </summary>
    Public Sub SetUpdateInfo()
        Try
            _tMainSettingS = _tMainSetting.CloneCopy
            _tSeparateSettingS = _tSeparateSetting.CloneCopy
            _tSeparateFileS = _tSeparateFile.CloneCopy
        Catch ex As Exception
            MessageBox.Show(Me, MethodBase.GetCurrentMethod.ReflectedType.Name & ":" & MethodBase.GetCurrentMethod.Name & vbNewLine & ex.Message, "AirBack エラー", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub

    ''' <summary>
    ''' Returns True as soon as one of the three working sets differs from its baseline, as judged
    ''' by its own Compare method. The main and separate settings are compared with False as the
    ''' second argument.
    ''' </summary>
    Public ReadOnly Property GetChanged As Boolean
        Get
            If Not _tMainSetting.Compare(_tMainSettingS, False) Then
                Return True
            End If
            If Not _tSeparateSetting.Compare(_tSeparateSettingS, False) Then
                Return True
            End If
            If Not _tSeparateFile.Compare(_tSeparateFileS) Then
                Return True
            End If
            Return False
        End Get
    End Property
End Class
