' Shared helpers for a backup program. They read and write INI values through the ANSI kernel32
' profile functions, build a backup-target TreeView and move its check states to and from a
' clsSeparateSettings, and walk folders recursively into pipe-delimited restore and delete lists
' that a ProgressDialog can cancel. They also copy the restore tool's files, keep proxy settings
' in a per-user INI, run the mail sender and read the license value. DispTreeView must run before
' SetCheckTreeView and SetInfoOfNodesToSet, because both find nodes by the keys it assigns.
' DeleteOldBackup first builds its list through MakeListOfDelete and MakeDeleteItem, which share
' one list and ByRef counters, and then passes the list to RestoreOrDelete.
Option Strict Off
Option Explicit On

Imports System.IO
Imports CommonVB.CommonFunc
Imports ReadWriteXML.ReadWriteConfigXML
Imports CommonVB
Imports AccessLog.AccessLog
Imports Microsoft.Win32
Imports System.Reflection
Module modCommon

    ''' <summary>
    ''' Result of the list builders. CANCEL means the ProgressDialog was cancelled and travels up
    ''' through every recursion level; NG means a missing start folder or a caught exception.
    ''' </summary>
    Public Enum enmRetMakeList As Integer
        OK
        NG
        CANCEL
    End Enum

    ''' <summary>
    ''' Drive snapshot used by CheckDeffLst, which compares two arrays of these position by
    ''' position, so both snapshots must list the same drives in the same order.
    ''' </summary>
    Public Structure typDriveInfo
        ''' <summary>
        ''' ドライブ名（大文字）
        ''' </summary>
        ''' <remarks></remarks>
        Dim name As String

        ''' <summary>
        ''' ドライブを認識しているかどうか
        ''' </summary>
        ''' <remarks></remarks>
        Dim isRecognized As Boolean

        ''' <summary>
        ''' ドライブが準備できているかどうか
        ''' </summary>
        ''' <remarks></remarks>
        Dim isReady As Boolean
    End Structure

    Public Structure typBackupSet
        ''' <summary>
        ''' バックアップフォルダ
        ''' </summary>
        ''' <remarks></remarks>
        Dim BackupFolder As String

        ''' <summary>
        ''' 世代番号
        ''' </summary>
        ''' <remarks></remarks>
        Dim Index As Integer
    End Structure

    ''' <summary>
    ''' Two-letter folder codes. ChgRx77SourceType maps them by array position to enmRX77SourceType
    ''' members, so reordering or inserting entries here changes that mapping without any compile
    ''' error.
    ''' </summary>
    Public FIX_DIR() As String = {"LD", "NP", "MD", "MM", "MP", "MV", "DT", "OE", "OL", "TB", "WM", "WL", "BK", "EG", "IE", "GC", "FF", "SF"}

    ''' <summary>
    ''' The "A" alias and LPStr marshalling make every string cross as ANSI, so section, key,
    ''' default and path are converted to the system code page before the call.
    ''' </summary>
    Private Declare Function GetPrivateProfileString Lib "kernel32" _
    Alias "GetPrivateProfileStringA" _
    (<System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.LPStr)> ByVal lpAppName As String, _
    <System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.LPStr)> ByVal lpKeyName As String, _
    <System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.LPStr)> ByVal lpDefault As String, _
    ByVal lpReturnedString As System.Text.StringBuilder, _
    ByVal nSize As Integer, _
    <System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.LPStr)> ByVal lpFileName As String) As Integer

    ''' <summary>
    ''' Returns nDefault when the key is absent; a value that does not start with digits is read as
    ''' 0, as the Win32 function does.
    ''' </summary>
    Private Declare Function GetPrivateProfileInt Lib "kernel32" _
    Alias "GetPrivateProfileIntA" _
    (<System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.LPStr)> ByVal lpAppName As String, _
    <System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.LPStr)> ByVal lpKeyName As String, _
    ByVal nDefault As Integer, _
    <System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.LPStr)> ByVal lpFileName As String) As Integer

    ''' <summary>
    ''' Creates the file or section when absent, but not missing directories. A Nothing lpString
    ''' deletes the key rather than writing an empty value, which is why SaveSettingProxy never
    ''' passes Nothing.
    ''' </summary>
    Private Declare Function WritePrivateProfileString Lib "kernel32" _
    Alias "WritePrivateProfileStringA" _
    (<System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.LPStr)> ByVal lpApplicationName As String, _
    <System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.LPStr)> ByVal lpKeyName As String, _
    <System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.LPStr)> ByVal lpString As String, _
    <System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.LPStr)> ByVal lpFilename As String) As Boolean

    ''' <summary>
    ''' Returns the INI value, or DefaultVal when the key is missing. A missing file returns ""
    ''' whatever DefaultVal is, and values longer than the buffer are cut off by the API.
    ''' </summary>
    Public Function ReadStringFromIni(ByVal IniFile As String, ByVal SectionName As String, _
        ByVal KeyName As String, Optional ByVal DefaultVal As String = "") As String
        Try
            'Parameters
            Dim lLength As Integer
            Dim lSize As Integer
            ' The capacity of 1024 is also the size passed to the API, and that size includes the
            ' terminating null, so at most 1023 characters come back.
            Dim sReturnedString As New System.Text.StringBuilder("", 1024)

            ' Checked before the API call, so a missing file never yields DefaultVal; callers that
            ' need a non-empty default must handle "" themselves.
            If File.Exists(IniFile) = False Then
                Return ""
            End If

            lSize = sReturnedString.Capacity
            lLength = GetPrivateProfileString(SectionName, KeyName, DefaultVal, sReturnedString, lSize, IniFile)

            Return sReturnedString.ToString()
        Catch ex As Exception
            ' Rewraps as ApplicationException, with the method name on a new line after the
            ' message. The original exception type and stack are dropped, and nested callers using
            ' the same pattern each append their own name.
            Throw New ApplicationException(ex.Message & vbCrLf & MethodBase.GetCurrentMethod().Name)
        End Try
    End Function

    ''' <summary>
    ''' Reads an integer INI value. Like ReadStringFromIni, a missing file gives 0 instead of
    ''' DefaultVal.
    ''' </summary>
    Public Function ReadIntegerFromIni(ByVal IniFile As String, ByVal SectionName As String, _
    ByVal KeyName As String, Optional ByVal DefaultVal As Integer = 0) As Integer
        Try
            If File.Exists(IniFile) = False Then
                Return 0
            End If

            ' GetPrivateProfileInt applies DefaultVal only when the file exists but the key or
            ' section does not.
            Return GetPrivateProfileInt(SectionName, KeyName, DefaultVal, IniFile)
        Catch ex As Exception
            Throw New ApplicationException(ex.Message & vbCrLf & MethodBase.GetCurrentMethod().Name)
        End Try
    End Function

    ''' <summary>
    ''' Unlike the readers, this does not rethrow: any exception becomes False, the same as a failed
    ''' write reported by the API.
    ''' </summary>
    Public Function WriteToIni(ByVal IniFile As String, ByVal SectionName As String, ByVal KeyName As String, ByVal value As String) As Boolean
        Try
            Return WritePrivateProfileString(SectionName, KeyName, value, IniFile)
        Catch ex As Exception
            Return False
        End Try
    End Function

    ''' <summary>
    ''' メッセージレベルを文字列に変換して返す
    ''' </summary>
    ''' <param name="MessageLevel"></param>
    ''' <param name="ErrorCode"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Function ChgMsgLevelToString(ByVal MessageLevel As String, Optional ByVal ErrorCode As String = "") As String
        ' An ErrorCode wins when the resource manager has text for it. The code gets an "M" prefix
        ' if it lacks one, so "123" is looked up as "M123" and "M5" stays "M5". Otherwise
        ' MessageLevel, passed as the decimal text of the enmMessageLevel value, picks the I/A/W/E
        ' text, and an unknown level gives "".
        Dim strReturn As String = ""
        If ErrorCode <> "" Then
            If ErrorCode.Substring(0, 1) <> "M" Then
                ErrorCode = "M" & ErrorCode
            End If
            ' GetString returns Nothing for an unknown key. VB string comparison treats Nothing as
            ' equal to "", so the next line falls through to the level text instead of returning
            ' Nothing.
            strReturn = _AccessLog.rm.GetString(ErrorCode)
        End If
        If strReturn <> "" Then Return strReturn

        Select Case MessageLevel
            ' The Case values are enum integers turned to text, so MessageLevel must hold the
            ' number, not the member name such as "ERR".
            Case CInt(enmMessageLevel.INFORMATION).ToString
                Return _AccessLog.rm.GetString("I")
            Case CInt(enmMessageLevel.ALERT).ToString
                Return _AccessLog.rm.GetString("A")
            Case CInt(enmMessageLevel.WARNNING).ToString
                Return _AccessLog.rm.GetString("W")
            Case CInt(enmMessageLevel.ERR).ToString
                Return _AccessLog.rm.GetString("E")
            Case Else
                Return ""
        End Select
    End Function

    ''' <summary>
    ''' マニュアルを表示
    ''' </summary>
    ''' <remarks></remarks>
    Public Sub DispOnLineManual()
        ' Only forwards to frmStartup, so the manual is shown however that form does it.
        frmStartup.DispOnLineManual()
    End Sub

    ''' <summary>
    ''' バックアップ対象をツリーに表示
    ''' </summary>
    ''' <param name="TreeViewTmp"></param>
    ''' <param name="ImageListTmp"></param>
    ''' <remarks></remarks>
    Public Sub DispTreeView(ByVal TreeViewTmp As TreeView, ByVal ImageListTmp As ImageList, ByVal SettingS As clsSeparateSettings,
                        Optional ByVal IsRestore As Boolean = False, Optional ByVal IsOneTree As Boolean = False, Optional ByVal IsWithOutFolder As Boolean = False)
        ' Rebuilds the whole tree on each call. Fixed kinds come first with fixed image indexes
        ' 0–8 of ImageListTmp, then mail and browser entries whose icons are appended to
        ' ImageListTmp, then an optional manual folder group. Node keys are the enmBackupKind
        ' names, which SetCheckTreeView and SetInfoOfNodesToSet later look up.
        Try
            TreeViewTmp.Nodes.Clear()
            If IsRestore Then
                ' The root key is "MyComputer" in both modes; only the visible label differs
                ' between restore and backup.
                TreeViewTmp.Nodes.Add("MyComputer", "バックアップ")
            Else
                TreeViewTmp.Nodes.Add("MyComputer", My.Computer.Name)
            End If
            TreeViewTmp.Nodes(0).ImageIndex = 0
            TreeViewTmp.Nodes(0).SelectedImageIndex = 0

            Dim lstSplit As String() = Nothing
            Dim iconTmp As Icon = Nothing
            With TreeViewTmp.Nodes(0)
                .Nodes.Add(enmBackupKind.DT.ToString, BackupKind(enmBackupKind.DT))
                .Nodes(.Nodes.Count - 1).ImageIndex = 1
                .Nodes(.Nodes.Count - 1).SelectedImageIndex = 1
                ' When tSetting is Nothing the kind nodes get no Tag. Otherwise slots 0–4 are read
                ' by fixed position, so tSetting must hold at least five entries in the order DT,
                ' MD, MM, MP, LD.
                If SettingS.tSetting Is Nothing = False Then
                    .Nodes(.Nodes.Count - 1).Tag = SettingS.tSetting(0).BackupObject
                End If
                .Nodes.Add(enmBackupKind.MD.ToString, BackupKind(enmBackupKind.MD))
                .Nodes(.Nodes.Count - 1).ImageIndex = 2
                .Nodes(.Nodes.Count - 1).SelectedImageIndex = 2
                If SettingS.tSetting Is Nothing = False Then
                    .Nodes(.Nodes.Count - 1).Tag = SettingS.tSetting(1).BackupObject
                End If
                .Nodes.Add(enmBackupKind.MM.ToString, BackupKind(enmBackupKind.MM))
                .Nodes(.Nodes.Count - 1).ImageIndex = 3
                .Nodes(.Nodes.Count - 1).SelectedImageIndex = 3
                If SettingS.tSetting Is Nothing = False Then
                    .Nodes(.Nodes.Count - 1).Tag = SettingS.tSetting(2).BackupObject
                End If
                .Nodes.Add(enmBackupKind.MP.ToString, BackupKind(enmBackupKind.MP))
                .Nodes(.Nodes.Count - 1).ImageIndex = 4
                .Nodes(.Nodes.Count - 1).SelectedImageIndex = 4
                If SettingS.tSetting Is Nothing = False Then
                    .Nodes(.Nodes.Count - 1).Tag = SettingS.tSetting(3).BackupObject
                End If
                .Nodes.Add(enmBackupKind.LD.ToString, BackupKind(enmBackupKind.LD))
                .Nodes(.Nodes.Count - 1).ImageIndex = 5
                .Nodes(.Nodes.Count - 1).SelectedImageIndex = 5
                If SettingS.tSetting Is Nothing = False Then
                    .Nodes(.Nodes.Count - 1).Tag = SettingS.tSetting(4).BackupObject
                End If

                ' A group node keyed by its Japanese label, not by an enum name, so lookups by
                ' enmBackupKind name never return it.
                .Nodes.Add("メール", "メール")
                .Nodes(.Nodes.Count - 1).ImageIndex = 6
                .Nodes(.Nodes.Count - 1).SelectedImageIndex = 6
                'Mailer
                If IsOneTree Then
                Else
                    For cnt As Integer = 0 To MailerBrowser.Length - 1
                        ' Each MailerBrowser entry is "::"-separated with at least four fields:
                        ' node key, label, a value passed to ExistsRegKey, and a type flag. "0"
                        ' puts the entry under mail and "1" under internet. A shorter entry throws
                        ' IndexOutOfRange, which is rewrapped below.
                        lstSplit = Split(MailerBrowser(cnt), "::")
                        If lstSplit(3) = "0" Then
                            If ExistsRegKey(lstSplit(2), iconTmp) Then
                                ' The icon is appended before the node is created, so Images.Count
                                ' - 1 on the following lines is the index of this icon; each
                                ' accepted entry grows ImageListTmp by one image.
                                ImageListTmp.Images.Add("", iconTmp)
                                .Nodes(.Nodes.Count - 1).Nodes.Add(lstSplit(0), lstSplit(1))
                                ' .Nodes.Count - 1 still points at the mail group here because the
                                ' children are added one level down, not to the root.
                                .Nodes(.Nodes.Count - 1).Nodes(.Nodes(.Nodes.Count - 1).Nodes.Count - 1).ImageIndex = ImageListTmp.Images.Count - 1
                                .Nodes(.Nodes.Count - 1).Nodes(.Nodes(.Nodes.Count - 1).Nodes.Count - 1).SelectedImageIndex = ImageListTmp.Images.Count - 1
                            End If
                        End If
                    Next
                End If
                'Browser
                .Nodes.Add("インターネット", "インターネット")
                .Nodes(.Nodes.Count - 1).ImageIndex = 7
                .Nodes(.Nodes.Count - 1).SelectedImageIndex = 7
                If IsOneTree Then
                Else
                    For cnt As Integer = 0 To MailerBrowser.Length - 1
                        lstSplit = Split(MailerBrowser(cnt), "::")
                        If lstSplit(3) = "1" Then
                            If ExistsRegKey(lstSplit(2), iconTmp) Then
                                ImageListTmp.Images.Add("", iconTmp)
                                .Nodes(.Nodes.Count - 1).Nodes.Add(lstSplit(0), lstSplit(1))
                                .Nodes(.Nodes.Count - 1).Nodes(.Nodes(.Nodes.Count - 1).Nodes.Count - 1).ImageIndex = ImageListTmp.Images.Count - 1
                                .Nodes(.Nodes.Count - 1).Nodes(.Nodes(.Nodes.Count - 1).Nodes.Count - 1).SelectedImageIndex = ImageListTmp.Images.Count - 1
                            End If
                        End If
                    Next
                End If

                ' Skipping this block leaves out the manual folder group, so the tree has only one
                ' node keyed with the LD name.
                If IsWithOutFolder Then
                Else
                    .Nodes.Add(enmBackupKind.LD.ToString, BackupKind(enmBackupKind.LD))
                    .Nodes(.Nodes.Count - 1).ImageIndex = 8
                    .Nodes(.Nodes.Count - 1).SelectedImageIndex = 8
                    ' Jumping to CheckCheck adds the group node without children but still expands
                    ' the root.
                    If IsOneTree Then GoTo CheckCheck
                    If SettingS.tSetting Is Nothing = False Then
                        ' Only settings of kind LD become children, each keyed and labelled by its
                        ' full BackupObject path; SetInfoOfNodesToSet later reads that path back
                        ' from the node's Name.
                        For Each cls As clsSetting In SettingS.tSetting
                            If cls.BackupKind = enmBackupKind.LD Then
                                Dim strFName As String = cls.BackupObject
                                .Nodes(.Nodes.Count - 1).Nodes.Add(strFName, strFName)
                                .Nodes(.Nodes.Count - 1).Nodes(.Nodes(.Nodes.Count - 1).Nodes.Count - 1).ImageIndex = 8
                                .Nodes(.Nodes.Count - 1).Nodes(.Nodes(.Nodes.Count - 1).Nodes.Count - 1).SelectedImageIndex = 8
                            End If
                        Next
                    End If
                End If
CheckCheck:
                ' Inside the With block this expands only the root node, so the kind nodes show
                ' but their children stay collapsed.
                .Expand()
            End With
        Catch ex As Exception
            Throw New ApplicationException(ex.Message & vbCrLf & MethodBase.GetCurrentMethod().Name)
        End Try
    End Sub

    ''' <summary>
    ''' ルートノードのチェック状態を子ノードから判定
    ''' </summary>
    ''' <param name="TreeViewTmp"></param>
    ''' <remarks></remarks>
    Public Sub ChgRootNodeChecked(ByVal TreeViewTmp As TreeView)
        ' Checks the root when every direct child is checked. The flag turns True as soon as one
        ' unchecked child is found, which blocks the change. It never unchecks the root, and a
        ' root with no children gets checked. Nodes(0) must exist.
        Try
            Dim IsChecked As Boolean = False
            For Each nodeChild As TreeNode In TreeViewTmp.Nodes(0).Nodes
                If nodeChild.Checked = False Then
                    IsChecked = True
                    Exit For
                End If
            Next
            If IsChecked = False Then TreeViewTmp.Nodes(0).Checked = True

        Catch ex As Exception
            Throw New ApplicationException(ex.Message & vbCrLf & System.Reflection.MethodBase.GetCurrentMethod().Name)
        End Try
    End Sub

    ''' <summary>
    ''' 設定済みのチェック状態をTreeViewに適用
    ''' </summary>
    ''' <param name="TreeViewTmp"></param>
    ''' <param name="SettingS"></param>
    ''' <param name="BackupFolder"></param>
    ''' <remarks></remarks>
    Public Sub SetCheckTreeView(ByVal TreeViewTmp As TreeView, ByVal SettingS As clsSeparateSettings,
                                Optional ByVal BackupFolder As String = "", Optional ByVal IsWithDelNode As Boolean = False)
        ' Applies the active settings (IsDoAct True) to a tree built by DispTreeView. It checks
        ' matching nodes, optionally removes children that have no backup data, and drops the LD
        ' group when the settings hold 16 entries or fewer. tSetting must not be Nothing, because
        ' its Count is read directly.
        Try
            With SettingS
                For cnt As Integer = 0 To .tSetting.Count - 1
                    '対象でない場合スルー
                    If .tSetting(cnt).IsDoAct = False Then Continue For

                    Select Case .tSetting(cnt).BackupKind
                        Case enmBackupKind.DT, enmBackupKind.MD,
                                enmBackupKind.MM, enmBackupKind.MP
                            ' searchAllChildren is True, so these keys are found at any depth, and
                            ' nothing is checked unless exactly one node has the key.
                            Dim nodeSelectTmp() As TreeNode = TreeViewTmp.Nodes.Find(.tSetting(cnt).BackupKind.ToString, True)
                            If nodeSelectTmp Is Nothing = False AndAlso nodeSelectTmp.Length = 1 Then
                                nodeSelectTmp(0).Checked = True
                            End If

                        Case Else
                            Dim strFName As New List(Of String)
                            strFName.Add(.tSetting(cnt).BackupObject)

                            ' For the other kinds only the direct children of the root are
                            ' searched for the kind node, and a key shared by two top-level nodes
                            ' gives Length 2, so nothing is checked.
                            Dim nodeSelectTmp() As TreeNode = TreeViewTmp.Nodes(0).Nodes.Find(.tSetting(cnt).BackupKind.ToString, False)
                            If nodeSelectTmp Is Nothing = False AndAlso nodeSelectTmp.Length = 1 Then
                                ' The children are copied to an array first because
                                ' nodeTarget.Remove() below would change the Nodes collection
                                ' while it is being enumerated. For a node with no children the
                                ' array has length zero.
                                Dim arrTargets(nodeSelectTmp(0).Nodes.Count - 1) As TreeNode
                                nodeSelectTmp(0).Nodes.CopyTo(arrTargets, 0)
                                For Each nodeTarget As TreeNode In arrTargets
                                    Dim cntChk As Integer = 0
                                    For Each strTarget As String In strFName
                                        If nodeTarget.Name = strTarget Then
                                            nodeTarget.Checked = True
                                            ' Checking one child can check the kind node too, but
                                            ' only when all of that child's siblings now have the
                                            ' same state.
                                            ChgParentNodeChecked(nodeTarget)
                                            GoTo NextTarget
                                        End If
                                        cntChk += 1
                                    Next
                                    ' With IsWithDelNode, a child of a non-LD kind that does not
                                    ' match the setting stays only if the backup holds data for
                                    ' it. Its Name is mapped through ChgRx77SourceType to a source
                                    ' type, and the node is removed when that type's target base
                                    ' with "00" appended is not an existing folder.
                                    If .tSetting(cnt).BackupKind <> enmBackupKind.LD AndAlso IsWithDelNode Then
                                        Dim rx77Kind As enmRX77SourceType = ChgRx77SourceType(nodeTarget.Name)
                                        Dim strTarget As String = GetTargetBase(rx77Kind, BackupFolder) & "00"
                                        If Directory.Exists(strTarget) = False Then
                                            nodeTarget.Remove()
                                        End If
                                    End If
NextTarget:
                                Next
                                ' In delete mode the kind node is checked even if some children
                                ' were left unchecked, overriding ChgParentNodeChecked.
                                If IsWithDelNode Then nodeSelectTmp(0).Checked = True
                            End If

                    End Select
                Next

                ' A settings list of 16 entries or fewer is treated as holding no manual folders,
                ' so the top-level node keyed with the LD name is removed; it is removed only when
                ' exactly one such node exists.
                If .tSetting.Count <= 16 Then
                    Dim nodeSelectTmp() As TreeNode = TreeViewTmp.Nodes(0).Nodes.Find(enmBackupKind.LD.ToString, False)
                    If nodeSelectTmp Is Nothing = False AndAlso nodeSelectTmp.Length = 1 Then
                        nodeSelectTmp(0).Remove()
                    End If
                End If
            End With
        Catch ex As Exception
            Throw New ApplicationException(ex.Message & vbCrLf & MethodBase.GetCurrentMethod().Name)
        End Try
    End Sub

    ''' <summary>
    ''' CheckStateによって親ノードのCheck状態を変更する
    ''' </summary>
    ''' <param name="NodeStart"></param>
    ''' <remarks></remarks>
    Public Sub ChgParentNodeChecked(ByVal NodeStart As TreeNode)
        ' Sets the parent's check state to NodeStart's, but only when every sibling has that same
        ' state. It works one level only, does nothing for a root node, and never unchecks a
        ' parent just because siblings differ. For example, with siblings A checked, B unchecked
        ' and C (NodeStart) checked, B differs and the parent is left as it was.
        Try
            If NodeStart.Parent Is Nothing Then Exit Sub

            Dim nodeTmp As TreeNode = Nothing
            Dim blnCH As Boolean
            blnCH = NodeStart.Checked

            Dim blnSiblingCH As Boolean = False
            Dim blnNextCH As Boolean = False

            'Siblingを探す
            nodeTmp = NodeStart
            Do
                nodeTmp = nodeTmp.PrevNode
                ' PrevNode returns Nothing before the first sibling, which ends the walk; the
                ' identity test is a second stop condition.
                If nodeTmp Is Nothing OrElse nodeTmp Is NodeStart Then Exit Do
                If nodeTmp.Checked <> blnCH Then
                    blnSiblingCH = True
                    Exit Do
                End If
            Loop

            'Nextを探す
            nodeTmp = NodeStart
            Do
                nodeTmp = nodeTmp.NextNode
                If nodeTmp Is Nothing OrElse nodeTmp Is NodeStart Then Exit Do
                If nodeTmp.Checked <> blnCH Then
                    blnNextCH = True
                    Exit Do
                End If
            Loop

            ' And rather than AndAlso is harmless here because both operands are plain Booleans
            ' with no side effects.
            If blnSiblingCH = False And blnNextCH = False Then
                NodeStart.Parent.Checked = blnCH
            End If
        Catch ex As Exception
            Throw New ApplicationException(ex.Message & vbCrLf & MethodBase.GetCurrentMethod().Name)
        End Try
    End Sub

    ''' <summary>
    ''' 選択されたものにチェックを付ける
    ''' </summary>
    ''' <param name="StartNode"></param>
    ''' <param name="IsAll"></param>
    ''' <remarks></remarks>
    Public Sub CheckNodes(ByVal StartNode As TreeNode, ByVal IsAll As Boolean)
        ' Sets every descendant of StartNode to IsAll, depth-first, but not StartNode itself.
        Try
            For Each Node As TreeNode In StartNode.Nodes
                Node.Checked = IsAll
                ' Under Option Strict Off the Integer Count converts to Boolean, and any non-zero
                ' count is True.
                If Node.Nodes.Count Then
                    CheckNodes(Node, IsAll)
                End If
            Next
        Catch ex As Exception
            Throw New ApplicationException(ex.Message & vbCrLf & MethodBase.GetCurrentMethod().Name)
        End Try
    End Sub

    ''' <summary>
    ''' ルートノードのチェック状態と同じ状態にする
    ''' </summary>
    ''' <param name="NodeStart"></param>
    ''' <remarks></remarks>
    Public Sub ChgNodesChecked(ByVal NodeStart As TreeNode)
        ' Each child copies NodeStart.Checked and then becomes the start of the recursive call, so
        ' the whole subtree ends up matching the original node's state.
        Try
            For Each Node As TreeNode In NodeStart.Nodes
                Node.Checked = NodeStart.Checked
                If Node.Nodes.Count Then
                    ChgNodesChecked(Node)
                End If
            Next
        Catch ex As Exception
            Throw New ApplicationException(ex.Message & vbCrLf & MethodBase.GetCurrentMethod().Name)
        End Try
    End Sub

    ''' <summary>
    ''' ドライブ名からバックアップ対象フォルダ名を返す 
    ''' 末尾に"\"は付かない
    ''' </summary>
    ''' <param name="eRX77Source"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Function GetTargetBase(ByVal eRX77Source As enmRX77SourceType, ByVal BackupFolder As String) As String
        ' Wraps the native RX77GetTargetBase with a 512-character buffer. A False result from that
        ' call becomes "", so callers must treat "" as no target path rather than as a folder.
        Try
            Dim sbbuf As New System.Text.StringBuilder("", 512)

            If RX77GetTargetBase(eRX77Source, BackupFolder, sbbuf) = False Then Return ""

            Return sbbuf.ToString

        Catch ex As Exception
            Throw New ApplicationException(ex.Message & vbCrLf & MethodBase.GetCurrentMethod().Name)
        End Try
    End Function

    ''' <summary>
    ''' バックアップ対象かどうかを返す
    ''' </summary>
    ''' <param name="StrPath"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Function GetDriveKind(ByVal StrPath As String) As enmRX77SourceType
        ' Any path starting with "\\" (a UNC path) is NetWork, and everything else is Normal,
        ' including relative and empty paths. A Nothing path throws and is rewrapped.
        Try
            If StrPath.StartsWith("\\") Then
                Return enmRX77SourceType.NetWork
            Else
                Return enmRX77SourceType.Normal
            End If

        Catch ex As Exception
            Throw New ApplicationException(ex.Message & vbCrLf & MethodBase.GetCurrentMethod().Name)
        End Try
    End Function

    ''' <summary>
    ''' ツリーから選択されている対象を作成
    ''' </summary>
    ''' <param name="NodeRoot"></param>
    ''' <param name="tSeparate"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Function SetInfoOfNodesToSet(ByVal NodeRoot As TreeNode, ByRef tSeparate As clsSeparateSettings, Optional ByVal IsFirstTime As Boolean = False) As Integer
        ' Writes the tree's check states back into tSeparate and returns how many targets are now
        ' active. DT, MD, MM and MP go to fixed slots 0–3, and their BackupObject is replaced by
        ' the current special folder path. Manual folder children are matched to existing settings
        ' or appended. Settings without a matching node keep their previous IsDoAct.
        Try
            Dim setBackupTmp As New clsSetting
            Dim cntTarget As Integer = 0
            For Each nodeKind As TreeNode In NodeRoot.Nodes
                Select Case nodeKind.Name
                    Case enmBackupKind.DT.ToString, enmBackupKind.MD.ToString,
                        enmBackupKind.MM.ToString, enmBackupKind.MP.ToString

                        'ノードの種類ごとに作成
                        Dim BackupObject As String = ""
                        Dim cnt As Integer
                        Dim eKind As enmBackupKind
                        ' The slot number ties each fixed kind to its position in tSetting. It
                        ' must agree with the Tag positions used in DispTreeView (0 DT, 1 MD, 2
                        ' MM, 3 MP).
                        Select Case nodeKind.Name
                            Case enmBackupKind.DT.ToString
                                cnt = 0
                                eKind = enmBackupKind.DT
                                BackupObject = System.Environment.GetFolderPath(Environment.SpecialFolder.DesktopDirectory)
                            Case enmBackupKind.MD.ToString
                                cnt = 1
                                eKind = enmBackupKind.MD
                                BackupObject = System.Environment.GetFolderPath(Environment.SpecialFolder.Personal)
                            Case enmBackupKind.MM.ToString
                                cnt = 2
                                eKind = enmBackupKind.MM
                                BackupObject = System.Environment.GetFolderPath(Environment.SpecialFolder.MyMusic)
                            Case enmBackupKind.MP.ToString
                                cnt = 3
                                eKind = enmBackupKind.MP
                                BackupObject = System.Environment.GetFolderPath(Environment.SpecialFolder.MyPictures)
                        End Select
                        setBackupTmp.Initialize(eKind, False)

                        ' The slot's existing setting, through CloneCopy, is the starting point,
                        ' so only IsDoAct and BackupObject change here and every other field keeps
                        ' its stored value.
                        setBackupTmp = tSeparate.tSetting(cnt).CloneCopy
                        setBackupTmp.IsDoAct = False
                        setBackupTmp.BackupObject = BackupObject
                        ' A special folder that resolves to "" can never be active, even when its
                        ' node is checked, and is not counted.
                        If BackupObject <> "" And nodeKind.Checked Then
                            setBackupTmp.IsDoAct = True
                            cntTarget += 1
                        End If
                        tSeparate.tSetting(cnt) = setBackupTmp.CloneCopy

                    Case enmBackupKind.LD.ToString
                        '手動
                        For Each nodeTmp As TreeNode In nodeKind.Nodes
                            setBackupTmp.Initialize(enmBackupKind.LD, False)

                            Dim IsFind As Boolean = False
                            Dim cntFind As Integer
                            ' Manual folders are searched from the index equal to the numeric
                            ' value of enmBackupKind.LD. This relies on the enum value
                            ' being the first slot after the fixed kinds. Matching ignores case,
                            ' and a folder that is not found is appended as a new setting.
                            For cntFind = enmBackupKind.LD To tSeparate.tSetting.Count - 1
                                ' Case is ignored by lower-casing both sides, so "C:\Data" and
                                ' "c:\data" are treated as the same folder. The stored
                                ' BackupObject then takes the node's casing on the line that sets
                                ' it.
                                If tSeparate.tSetting(cntFind).BackupObject.ToLower = nodeTmp.Name.ToString.ToLower Then
                                    IsFind = True
                                    Exit For
                                End If
                            Next
                            If IsFind Then
                                ' A found entry is cloned with IsDoAct reset, so a folder
                                ' unchecked in the tree becomes inactive but stays in the list.
                                setBackupTmp = tSeparate.tSetting(cntFind).CloneCopy
                                setBackupTmp.IsDoAct = False
                            End If
                            If nodeTmp.Checked Then
                                setBackupTmp.IsDoAct = True
                                cntTarget += 1
                            End If
                            setBackupTmp.BackupObject = nodeTmp.Name.ToString
                            If IsFind Then
                                tSeparate.tSetting(cntFind) = setBackupTmp.CloneCopy
                            Else
                                ' New folders are appended, so repeated calls with the same tree
                                ' do not add duplicates, because the case-insensitive match finds
                                ' the earlier entry.
                                tSeparate.tSetting.Add(setBackupTmp.CloneCopy)
                            End If

                        Next
                End Select
            Next

            Return cntTarget

        Catch ex As Exception
            Throw New ApplicationException(ex.Message & vbCrLf & MethodBase.GetCurrentMethod().Name)
        End Try
    End Function

    ''' <summary>
    ''' File.xmlから読み込んだRX77SourceTypeをenmRX77SourceTypeに変換する
    ''' </summary>
    ''' <param name="StrSrc"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Function ChgRx77SourceType(ByVal StrSrc As String) As enmRX77SourceType
        ' Maps a code from FIX_DIR to its enmRX77SourceType by array position, indexes 0–16. Any
        ' other text, including Nothing or a full path, gives NotFound.
        Select Case StrSrc
            Case FIX_DIR(0)
                Return enmRX77SourceType.LD
            Case FIX_DIR(1)
                Return enmRX77SourceType.NP
            Case FIX_DIR(2)
                Return enmRX77SourceType.MD
            Case FIX_DIR(3)
                Return enmRX77SourceType.MM
            Case FIX_DIR(4)
                Return enmRX77SourceType.MP
            Case FIX_DIR(5)
                Return enmRX77SourceType.MV
            Case FIX_DIR(6)
                Return enmRX77SourceType.DT
            Case FIX_DIR(7)
                Return enmRX77SourceType.OE
            Case FIX_DIR(8)
                Return enmRX77SourceType.OL
            Case FIX_DIR(9)
                Return enmRX77SourceType.TB
            Case FIX_DIR(10)
                Return enmRX77SourceType.WM
            Case FIX_DIR(11)
                Return enmRX77SourceType.WL
            Case FIX_DIR(12)
                Return enmRX77SourceType.BK
            Case FIX_DIR(13)
                Return enmRX77SourceType.EG
            Case FIX_DIR(14)
                Return enmRX77SourceType.IE
            Case FIX_DIR(15)
                Return enmRX77SourceType.GC
            Case FIX_DIR(16)
                Return enmRX77SourceType.FF
            Case Else
                Return enmRX77SourceType.NotFound
        End Select
    End Function

    ''' <summary>
    ''' 対象をリストする
    ''' </summary>
    ''' <param name="eRX77SourceType"></param>
    ''' <param name="TargetBaseGen"></param>
    ''' <param name="StartPathDE"></param>
    ''' <param name="StartPath"></param>
    ''' <param name="ToRestore"></param>
    ''' <param name="lstRestore"></param>
    ''' <param name="pd"></param>
    ''' <param name="cntF"></param>
    ''' <param name="cntD"></param>
    ''' <param name="isOnePack"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Function AddRestoreList(ByVal eRX77SourceType As enmRX77SourceType, ByVal TargetBaseGen As String,
                             ByVal IsTemporaryFolder As Boolean, ByVal StartPathDE As String, ByVal StartPath As String,
                             ByVal ToRestore As String, ByRef lstRestore As List(Of String), ByVal pd As ProgressDialog,
                             ByRef cntF As Long, ByRef cntD As Long,
                             ByVal isOnePack As Boolean) As enmRetMakeList
        ' Recursively adds one entry per folder and per file under StartPath, in the form "source
        ' type name|restore type number|source path|destination path|flag". The flag is "1" when
        ' the native call gives an original file name. Each folder's entry comes before everything
        ' inside it, so parents come first in the list. Counters and the dialog are shared across
        ' the recursion.
        Try
            Dim diStartPath As New DirectoryInfo(AddFolderSlash(StartPath))
            Dim strRestoreRel As String
            Dim RestoreTo As String
            Dim IsOriginalFile As Boolean

            ' A missing start folder returns NG. A subfolder that returns NG does not stop the
            ' walk, because only CANCEL is checked after the recursive call.
            If diStartPath.Exists = False Then Return enmRetMakeList.NG

            strRestoreRel = ""
            If isOnePack = False Then
                ' String.Replace removes every occurrence of the base, not only a leading one. For
                ' example, StartPathDE "D:\B\DT00" and StartPath "D:\B\DT00\Docs" give "\Docs",
                ' which becomes "Docs" after the leading backslash is removed, so RestoreTo is
                ' ToRestore\Docs.
                strRestoreRel = StartPath.Replace(StartPathDE, "")
            Else
                If IsTemporaryFolder Then
                    ' For a one-pack backup in a temporary folder, paths are made relative to
                    ' TargetBaseGen instead of StartPathDE.
                    strRestoreRel = StartPath.Replace(TargetBaseGen, "")
                Else
                    strRestoreRel = StartPath.Replace(StartPathDE, "")
                End If
            End If
            If strRestoreRel.StartsWith("\") Then
                strRestoreRel = strRestoreRel.Substring(1, strRestoreRel.Length - 1)
            End If
            RestoreTo = System.IO.Path.Combine(ToRestore, strRestoreRel)
            'フォルダ
            lstRestore.Add(eRX77SourceType.ToString & "|" & enmRestoreType.Folder & "|" & StartPath & "|" & RestoreTo & "|0")
            cntD += 1
            pd.CountUp()
            pd.Message = "リストアリスト作成中... " & pd.Total.ToString

            For Each item As DirectoryInfo In diStartPath.GetDirectories()
                If pd.Canceled Then
                    ' Cancellation empties the whole shared list, including entries from parent
                    ' levels, so a cancelled build never leaves a partial list.
                    lstRestore.Clear()
                    Return enmRetMakeList.CANCEL
                End If

                If AddRestoreList(eRX77SourceType, TargetBaseGen, IsTemporaryFolder, StartPathDE, item.FullName, ToRestore, lstRestore, pd, cntF, cntD, isOnePack) = enmRetMakeList.CANCEL Then
                    Return enmRetMakeList.CANCEL
                End If
            Next

            ' One buffer serves every file in this folder; its content is used only when
            ' RX77GetOriginalFileName returns True for the current file.
            Dim sbFileName As New Text.StringBuilder("", 512)
            'ファイル
            For Each item As FileInfo In diStartPath.GetFiles()
                If pd.Canceled Then
                    lstRestore.Clear()
                    Return enmRetMakeList.CANCEL
                End If

                ' When the native call gives an original name, the restored file takes that name;
                ' otherwise the stored file name is kept.
                If RX77GetOriginalFileName(item.FullName, sbFileName) Then
                    IsOriginalFile = True
                    If isOnePack Then
                        ' File destinations join ToRestore to the stripped path, which keeps its
                        ' leading backslash, and Path.Combine then adds the name. For example,
                        ' "C:\R" joined with "\Docs" and "a.txt" gives "C:\R\Docs\a.txt".
                        RestoreTo = System.IO.Path.Combine(ToRestore & StartPath.Replace(TargetBaseGen, ""), sbFileName.ToString)
                    Else
                        RestoreTo = System.IO.Path.Combine(ToRestore & StartPath.Replace(StartPathDE, ""), sbFileName.ToString)
                    End If
                Else
                    IsOriginalFile = False
                    If isOnePack Then
                        RestoreTo = System.IO.Path.Combine(ToRestore & StartPath.Replace(TargetBaseGen, ""), item.Name)
                    Else
                        RestoreTo = System.IO.Path.Combine(ToRestore & StartPath.Replace(StartPathDE, ""), item.Name)
                    End If
                End If
                ' Outside a temporary folder, Normal and NetWork sources always resolve against
                ' StartPathDE and ignore isOnePack, overriding the destination just computed.
                If IsTemporaryFolder = False And (eRX77SourceType = enmRX77SourceType.Normal Or eRX77SourceType = enmRX77SourceType.NetWork) Then
                    If IsOriginalFile Then
                        RestoreTo = System.IO.Path.Combine(ToRestore & StartPath.Replace(StartPathDE, ""), sbFileName.ToString)
                    Else
                        RestoreTo = System.IO.Path.Combine(ToRestore & StartPath.Replace(StartPathDE, ""), item.Name)
                    End If
                End If

                ' IIf returns Object, hence the ToString; both branches are evaluated, which is
                ' harmless with constant strings.
                lstRestore.Add(eRX77SourceType.ToString & "|" & enmRestoreType.Files & "|" & item.FullName & "|" & RestoreTo & "|" & IIf(IsOriginalFile, "1", "0").ToString)
                cntF += 1
                pd.CountUp()
                pd.Message = "リストアリスト作成中... " & pd.Total.ToString
            Next
            Return enmRetMakeList.OK

        Catch ex As Exception
            ' Exceptions are logged and turned into NG without clearing the list, so entries added
            ' before the failure stay in it.
            _AccessLog.WriteLog(enmLogKind.OPERATION, Now, enmMessageLevel.ERR, "modCommon", MethodBase.GetCurrentMethod().Name, 0, 0, 0, "", ex.Message, "", "")
            Return enmRetMakeList.NG
        End Try
    End Function

    ''' <summary>
    ''' 世代番号を返す
    ''' </summary>
    ''' <param name="e"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Function DumpBackupKind(ByVal e As enmBackupKind) As Integer
        ' Returns the enum's underlying integer, so the result depends entirely on how
        ' enmBackupKind numbers its members.
        Return e
    End Function

    ''' <summary>
    ''' AirBackRestore.exeを指定されたフォルダにコピー
    ''' </summary>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Function CopyAirBackRestore(ByVal copyPath As String) As Boolean
        ' Copies the files the restore tool needs into copyPath\AirBackRestore and its "ja"
        ' subfolder. It returns True only when every step completes; otherwise it logs the
        ' exception and returns False.
        Dim strFrom As String
        Try
            If System.IO.Directory.Exists(AddFolderSlash(copyPath)) = False Then
                System.IO.Directory.CreateDirectory(AddFolderSlash(copyPath))
            End If
            ' Files go into copyPath\AirBackRestore and its "ja" subfolder, and existing files are
            ' overwritten. On Windows, if any file is missing, copying stops with False and the files
            ' already copied stay; elsewhere the files this build does not have are skipped.
            copyPath = System.IO.Path.Combine(copyPath, "AirBackRestore")
            If System.IO.Directory.Exists(copyPath) = False Then
                System.IO.Directory.CreateDirectory(AddFolderSlash(copyPath))
            End If
            ' The source is the folder of the running executable, so the restore files must be
            ' installed next to it.
            strFrom = System.IO.Path.GetDirectoryName(System.Windows.Forms.Application.ExecutablePath)
            CopyIfExists(System.IO.Path.Combine(strFrom, "CommonVB.dll"), System.IO.Path.Combine(copyPath, "CommonVB.dll"))
            CopyIfExists(System.IO.Path.Combine(strFrom, "AccessLog.dll"), System.IO.Path.Combine(copyPath, "AccessLog.dll"))
            CopyIfExists(System.IO.Path.Combine(strFrom, "ReadWriteXML.dll"), System.IO.Path.Combine(copyPath, "ReadWriteXML.dll"))
            CopyIfExists(System.IO.Path.Combine(strFrom, "AirBackCommons.dll"), System.IO.Path.Combine(copyPath, "AirBackCommons.dll"))
            CopyIfExists(System.IO.Path.Combine(strFrom, "AirBackMailerDll.dll"), System.IO.Path.Combine(copyPath, "AirBackMailerDll.dll"))
            CopyIfExists(System.IO.Path.Combine(strFrom, "zlib1.dll"), System.IO.Path.Combine(copyPath, "zlib1.dll"))
            CopyIfExists(System.IO.Path.Combine(strFrom, "AirBackRestore.exe"), System.IO.Path.Combine(copyPath, "AirBackRestore.exe"))
            CopyIfExists(System.IO.Path.Combine(strFrom, "AirBackRestore.exe.config"), System.IO.Path.Combine(copyPath, "AirBackRestore.exe.config"))
            CopyIfExists(System.IO.Path.Combine(strFrom, "SettingRestore.dll"), System.IO.Path.Combine(copyPath, "SettingRestore.dll"))
            ' The resources of this build are read through System.Resources.Extensions, which loads System.Memory and its references.
            For Each strFile As String In {"System.Resources.Extensions.dll", "System.Memory.dll", "System.Buffers.dll", "System.Runtime.CompilerServices.Unsafe.dll", "System.Numerics.Vectors.dll"}
                CopyIfExists(System.IO.Path.Combine(strFrom, strFile), System.IO.Path.Combine(copyPath, strFile))
            Next
            ' Off Windows the native DLLs are the stand-in libabnative.so, found through each assembly's dllmap .config.
            If Environment.OSVersion.Platform <> PlatformID.Win32NT Then
                For Each strFile As String In {"libabnative.so", "CommonVB.dll.config", "AccessLog.dll.config", "ReadWriteXML.dll.config", "SettingRestore.dll.config"}
                    CopyIfExists(System.IO.Path.Combine(strFrom, strFile), System.IO.Path.Combine(copyPath, strFile))
                Next
            End If
            ' Two UI component assemblies; their Japanese satellite resources are copied into the
            ' "ja" subfolder below.
            CopyIfExists(System.IO.Path.Combine(strFrom, "GrapeCity.Framework.PlusPak.v22.dll"), System.IO.Path.Combine(copyPath, "GrapeCity.Framework.PlusPak.v22.dll"))
            CopyIfExists(System.IO.Path.Combine(strFrom, "GrapeCity.Win.PlusPak.v70.dll"), System.IO.Path.Combine(copyPath, "GrapeCity.Win.PlusPak.v70.dll"))

            copyPath = System.IO.Path.Combine(copyPath, "ja")
            If System.IO.Directory.Exists(copyPath) = False Then
                System.IO.Directory.CreateDirectory(AddFolderSlash(copyPath))
            End If
            strFrom = System.IO.Path.Combine(strFrom, "ja")
            CopyIfExists(System.IO.Path.Combine(strFrom, "GrapeCity.Framework.PlusPak.v22.resources.dll"), System.IO.Path.Combine(copyPath, "GrapeCity.Framework.PlusPak.v22.resources.dll"))
            CopyIfExists(System.IO.Path.Combine(strFrom, "GrapeCity.Win.PlusPak.v70.resources.dll"), System.IO.Path.Combine(copyPath, "GrapeCity.Win.PlusPak.v70.resources.dll"))
            Return True

        Catch ex As Exception
            _AccessLog.WriteLog(enmLogKind.OPERATION, Now, enmMessageLevel.ERR, "modCommon", MethodBase.GetCurrentMethod().Name, 0, 0, 0, "", ex.Message, "", "")
            Return False
        End Try
    End Function

    ''' <summary>
    ''' 上書きコピー。Windows 以外では、このビルドに無いファイル（Windows の DLL など）はコピーしない
    ''' </summary>
    Private Sub CopyIfExists(ByVal fileFrom As String, ByVal fileTo As String)
        ' Off Windows the existence check decides. On Windows the OrElse makes the copy run
        ' anyway, so a missing source raises an exception that CopyAirBackRestore turns into
        ' False.
        If System.IO.File.Exists(fileFrom) OrElse Environment.OSVersion.Platform = PlatformID.Win32NT Then
            System.IO.File.Copy(fileFrom, fileTo, True)
        End If
    End Sub

    ''' <summary>
    ''' 古いバックアップの削除
    ''' </summary>
    ''' <param name="pathDel">削除のスタートパス</param>
    ''' <param name="frmOwner">親Window</param>
    ''' <param name="isNotDeleteStartFolder">スタートフォルダを削除するかどうか（True:削除しない）</param>
    ''' <param name="isNotDispResult">正常終了のメッセージを表示しない</param>
    ''' <returns>True:正常終了/False:変更なし</returns>
    ''' <remarks></remarks>
    Public Function DeleteOldBackup(ByVal pathDel As String, ByVal frmOwner As Form, Optional ByVal isNotDeleteStartFolder As Boolean = False, Optional ByVal isNotDispResult As Boolean = False) As Boolean
        ' Deletes everything under pathDel, and pathDel itself unless isNotDeleteStartFolder is
        ' True. A looping progress dialog runs while the list is built, and RestoreOrDelete then
        ' deletes in list order. It returns False when list building fails or is cancelled or when
        ' DoAction reports a cancel, True when there is nothing to delete, and otherwise
        ' DoAction's result.
        Dim pd As New ProgressDialog
        pd.SetLoop = True
        Dim cntDel, cntFile As Long
        Dim blnRet As Boolean
        Dim eDeleteListRet As enmRetMakeList
        Dim IsCancel As Boolean = False
        Try
            pd.Title = "削除一覧の作成中..."
            pd.Show(frmOwner)
            pd.TopMost = True
            Dim ldelete As New clsListForRestoreOrDelete()
            cntDel = 0
            cntFile = 0
            eDeleteListRet = MakeListOfDelete(pathDel, ldelete.list, pd, cntDel, cntFile, isNotDeleteStartFolder)
            If eDeleteListRet = enmRetMakeList.CANCEL Or eDeleteListRet = enmRetMakeList.NG Then
                ' This early return leaves pd open, and the Finally block closes it.
                Return False
            End If
            pd.Close()
            ' Setting pd to Nothing after Close keeps the Finally block from closing it a second
            ' time.
            pd = Nothing
            ' An empty list happens when the folder is empty and the start folder is kept. That
            ' counts as success, with an optional notice to the user.
            If ldelete Is Nothing OrElse ldelete.list.Count = 0 Then
                If isNotDispResult = False Then
                    MessageBox.Show("削除できるものがありません。", "AirBack 注意",
                                        MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                End If
                Return True
            End If
            blnRet = False
            '削除したファイルはログ対象にしない
            _RestoreOrDelete = New RestoreOrDelete()
            ' IsCancel is read right after this call, so DoAction reports cancellation through
            ' that argument. The module-level _RestoreOrDelete is replaced here and disposed after
            ' use.
            blnRet = _RestoreOrDelete.DoAction(RestoreOrDelete.enmActModeUI.Delete, ldelete.list, frmOwner,
                                               Nothing, True, False, cntDel, cntFile, True, isNotDispResult, IsCancel, False)
            If _RestoreOrDelete Is Nothing = False Then
                _RestoreOrDelete.Dispose()
            End If
            If ldelete Is Nothing = False Then
                ldelete.Dispose()
            End If
            If IsCancel Then Return False

            Return blnRet

        Catch ex As Exception
            _AccessLog.WriteLog(enmLogKind.OPERATION, Now, enmMessageLevel.ERR, Reflection.MethodBase.GetCurrentMethod.DeclaringType.Name, Reflection.MethodBase.GetCurrentMethod().Name, 0, 0, 0, "", ex.Message, "", "")
            ' Unlike the list builders, this logs and then rethrows, so callers must handle
            ' ApplicationException.
            Throw New ApplicationException(ex.Message & vbCrLf & MethodBase.GetCurrentMethod().Name)
        Finally
            If pd Is Nothing = False Then pd.Close()
        End Try
    End Function

    ''' <summary>
    ''' 削除対象をリストする
    ''' </summary>
    ''' <param name="pathDel"></param>
    ''' <param name="lstDelete"></param>
    ''' <param name="pd"></param>
    ''' <param name="cntF"></param>
    ''' <param name="cntD"></param>
    ''' <param name="isNotDeleteStartFolder">削除しないフォルダパス</param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Function MakeListOfDelete(ByVal pathDel As String,
                             ByRef lstDelete As List(Of String), ByVal pd As ProgressDialog,
                             ByRef cntF As Long, ByRef cntD As Long,
                             Optional ByVal isNotDeleteStartFolder As Boolean = False) As enmRetMakeList
        ' Builds the delete list in an order that empties each folder before removing it, with the
        ' start folder appended last unless kept. Entries have the form "|restore type
        ' number|path", with the first field empty. For example, root R with file f and subfolder
        ' S holding g gives R\f, R\S\g, folder R\S, then folder R.
        Try
            Dim retMakeList As enmRetMakeList
            retMakeList = MakeDeleteItem(pathDel, pd, lstDelete, cntF, cntD)
            If retMakeList = enmRetMakeList.CANCEL Then
                Return enmRetMakeList.CANCEL
            ElseIf retMakeList = enmRetMakeList.NG Then
                Return enmRetMakeList.NG
            End If

            'ルートフォルダも削除
            If isNotDeleteStartFolder = False Then
                ' The root is added only after all its contents, so deleting in list order never
                ' targets a folder that still holds listed items.
                lstDelete.Add("|" & enmRestoreType.Folder & "|" & pathDel)
                cntD += 1
                pd.CountUp()
            End If
            ' The message updates even when the root is skipped, so the dialog always shows the
            ' final total.
            pd.Message = "削除リスト作成中... " & pd.Total.ToString
            Return enmRetMakeList.OK
        Catch ex As Exception
            _AccessLog.WriteLog(enmLogKind.OPERATION, Now, enmMessageLevel.ERR, Reflection.MethodBase.GetCurrentMethod.DeclaringType.Name, Reflection.MethodBase.GetCurrentMethod().Name, 0, 0, 0, "", ex.Message, "", "")
            Return enmRetMakeList.NG
        End Try
    End Function
    Private Function MakeDeleteItem(ByVal pathRoot As String,
                                ByVal pd As ProgressDialog,
                                ByRef lstDelete As List(Of String),
                                ByRef cntF As Long,
                                ByRef cntD As Long) As enmRetMakeList
        ' Lists files first, then for each subfolder its contents recursively followed by the
        ' subfolder itself. On cancel it returns without clearing the list, and a missing pathRoot
        ' makes GetFiles throw, which becomes NG after logging.
        Try
            Dim retDeleteBackup As enmRetMakeList = enmRetMakeList.OK

            'ファイル
            Dim di As New DirectoryInfo(AddFolderSlash(pathRoot))
            For Each itemFiles As FileInfo In di.GetFiles()
                If pd.Canceled Then
                    Return enmRetMakeList.CANCEL
                End If
                lstDelete.Add("|" & enmRestoreType.Files & "|" & itemFiles.FullName)
                cntF += 1
                pd.CountUp()
                pd.Message = "削除リスト作成中... " & pd.Total.ToString
            Next

            'サブフォルダ
            For Each item As DirectoryInfo In di.GetDirectories()
                If pd.Canceled Then
                    Return enmRetMakeList.CANCEL
                End If

                '再帰呼び出し
                retDeleteBackup = MakeDeleteItem(item.FullName, pd, lstDelete, cntF, cntD)
                ' Any non-OK result from a subfolder stops the walk at once and travels up
                ' unchanged, so that subfolder's own entry is never added.
                If retDeleteBackup <> enmRetMakeList.OK Then Return retDeleteBackup
                lstDelete.Add("|" & enmRestoreType.Folder & "|" & item.FullName)
                cntD += 1
                pd.CountUp()
                pd.Message = "削除リスト作成中... " & pd.Total.ToString
            Next
            Return retDeleteBackup

        Catch ex As Exception
            _AccessLog.WriteLog(enmLogKind.OPERATION, Now, enmMessageLevel.ERR, Reflection.MethodBase.GetCurrentMethod.DeclaringType.Name, Reflection.MethodBase.GetCurrentMethod().Name, 0, 0, 0, "", ex.Message, "", "")
            Return enmRetMakeList.NG
        End Try

    End Function

    ''' <summary>
    ''' Proxy設定を保存
    ''' </summary>
    ''' <param name="proxyUser"></param>
    ''' <param name="proxyPass"></param>
    ''' <param name="proxyHost"></param>
    ''' <param name="isUseIESetting"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Function SaveSettingProxy(ByVal proxyUser As String, ByVal proxyPass As String,
                                     ByVal proxyHost As String, ByVal isUseIESetting As Boolean) As Boolean
        ' Stores the proxy settings in the section "Proxy" of an INI named after the executable,
        ' in a per-program, per-user folder under the common application data folder. That folder
        ' is not created here, so it must already exist for the writes to succeed.
        Try
            Dim strConfigFile As String
            Dim strIniPath As String
            strIniPath = Environment.GetFolderPath(
                                    Environment.SpecialFolder.CommonApplicationData) & "\RI\" &
                                    System.IO.Path.GetFileNameWithoutExtension(System.Windows.Forms.Application.ExecutablePath) &
                                    "\" & Environment.UserName
            strConfigFile = System.IO.Path.GetFileNameWithoutExtension(System.Windows.Forms.Application.ExecutablePath) & ".ini"
            strConfigFile = System.IO.Path.Combine(strIniPath, strConfigFile)
            Dim blnWrite As Boolean = True

            ' Nothing compares equal to "" in VB, so a Nothing argument takes the Else branch and
            ' writes an empty value instead of deleting the key. Each write runs before And, so
            ' all four writes happen, and the result is True only if every one succeeded.
            If proxyUser <> "" Then blnWrite = WriteToIni(strConfigFile, "Proxy", "User", proxyUser) And blnWrite Else blnWrite = WriteToIni(strConfigFile, "Proxy", "User", "") And blnWrite
            If proxyPass <> "" Then blnWrite = WriteToIni(strConfigFile, "Proxy", "Pass", proxyPass) And blnWrite Else blnWrite = WriteToIni(strConfigFile, "Proxy", "Pass", "") And blnWrite
            If proxyHost <> "" Then blnWrite = WriteToIni(strConfigFile, "Proxy", "Host", proxyHost) And blnWrite Else blnWrite = WriteToIni(strConfigFile, "Proxy", "Host", "") And blnWrite

            ' UseIE holds "1" or an empty value; GetSettingProxy treats anything other than
            ' exactly "1" as False.
            If isUseIESetting Then
                blnWrite = WriteToIni(strConfigFile, "Proxy", "UseIE", "1") And blnWrite
            Else
                blnWrite = WriteToIni(strConfigFile, "Proxy", "UseIE", "") And blnWrite
            End If

            Return blnWrite
        Catch ex As Exception
            _AccessLog.WriteLog(enmLogKind.OPERATION, Now, enmMessageLevel.ERR, Reflection.MethodBase.GetCurrentMethod.DeclaringType.Name, Reflection.MethodBase.GetCurrentMethod().Name, 0, 0, 0, "", ex.Message, "", "")
            Return False
        End Try
    End Function

    ''' <summary>
    ''' Proxy設定を取得
    ''' </summary>
    ''' <param name="proxyUser"></param>
    ''' <param name="proxyPass"></param>
    ''' <param name="proxyHost"></param>
    ''' <param name="isUseIESetting"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Function GetSettingProxy(ByRef proxyUser As String, ByRef proxyPass As String,
                                    ByRef proxyHost As String, ByRef isUseIESetting As Boolean) As Boolean
        ' Reads the values SaveSettingProxy writes, from the same path. A missing file or key
        ' gives empty strings and False and still returns True.
        Try
            Dim strConfigFile As String
            Dim strIniPath As String
            strIniPath = Environment.GetFolderPath(
                                    Environment.SpecialFolder.CommonApplicationData) & "\RI\" &
                                    System.IO.Path.GetFileNameWithoutExtension(System.Windows.Forms.Application.ExecutablePath) &
                                    "\" & Environment.UserName
            strConfigFile = System.IO.Path.GetFileNameWithoutExtension(System.Windows.Forms.Application.ExecutablePath) & ".ini"
            strConfigFile = System.IO.Path.Combine(strIniPath, strConfigFile)
            Dim strUseIE As String = ""

            proxyUser = ReadStringFromIni(strConfigFile, "Proxy", "User", "")
            proxyPass = ReadStringFromIni(strConfigFile, "Proxy", "Pass", "")
            proxyHost = ReadStringFromIni(strConfigFile, "Proxy", "Host", "")
            strUseIE = ReadStringFromIni(strConfigFile, "Proxy", "UseIE", "")
            ' Only the exact text "1" turns the flag on; values such as " 1" or "true" read as
            ' False.
            If strUseIE = "1" Then
                isUseIESetting = True
            Else
                isUseIESetting = False
            End If

            Return True
        Catch ex As Exception
            _AccessLog.WriteLog(enmLogKind.OPERATION, Now, enmMessageLevel.ERR, Reflection.MethodBase.GetCurrentMethod.DeclaringType.Name, Reflection.MethodBase.GetCurrentMethod().Name, 0, 0, 0, "", ex.Message, "", "")
            ' On failure the user and password are cleared, but proxyHost and isUseIESetting keep
            ' whatever values the caller passed in.
            proxyUser = ""
            proxyPass = ""
            Return False
        End Try
    End Function

    ''' <summary>
    ''' メールを送信する
    ''' </summary>
    ''' <param name="filePara">送信内容</param>
    ''' <returns>送信結果</returns>
    ''' <remarks></remarks>
    Public Function SendMail(ByVal filePara As String) As String
        ' Runs ABSendMail.exe from the program folder with filePara as one quoted argument and
        ' waits up to 300000 ms (five minutes). It returns the exit code as decimal text. A
        ' process that has not exited by then is killed, and "999" is returned, the same value as
        ' when the start fails.
        Try
            Dim myProcess As Process
            Dim sendInfo As New ProcessStartInfo()
            sendInfo.FileName = System.IO.Path.Combine(System.IO.Path.GetDirectoryName(System.Windows.Forms.Application.ExecutablePath),
                                                       "ABSendMail.exe")
            'リダイレクトしない
            sendInfo.RedirectStandardInput = False
            sendInfo.RedirectStandardOutput = False
            sendInfo.UseShellExecute = False
            sendInfo.CreateNoWindow = False
            ' The quotes keep a path with spaces as a single argument for the child process.
            sendInfo.Arguments = """" & filePara & """"
            myProcess = System.Diagnostics.Process.Start(sendInfo)
            Dim tExitCode As Integer = 999
            myProcess.WaitForExit(300000)
            Try
                ' ExitCode throws while the process is still running, so after a timeout control
                ' goes to the Catch, tExitCode stays 999, and the process is killed.
                tExitCode = myProcess.ExitCode
            Catch ex As Exception
                Try
                    myProcess.Kill()
                Catch exin As Exception

                End Try

            End Try
            myProcess.Dispose()
            Return tExitCode.ToString("0")
        Catch ex As Exception
            _AccessLog.WriteLog(enmLogKind.OPERATION, Now, enmMessageLevel.ERR, "modCommon", Reflection.MethodBase.GetCurrentMethod().Name, 0, 0, 0, "", ex.Message, "", "")
            Return "999"
        End Try
    End Function

    ''' <summary>
    ''' ライセンスキーの取得
    ''' </summary>
    ''' <param name="Lkey1">返却するライセンスキー1</param>
    ''' <param name="Lkey2">返却するライセンスキー2</param>
    ''' <param name="Lkey3">返却するライセンスキー3</param>
    ''' <param name="Lkey4">返却するライセンスキー4</param>
    ''' <returns>True...取得できた、False...失敗</returns>
    ''' <remarks></remarks>
    Public Function GetLicensekey(ByRef Lkey1 As String, ByRef Lkey2 As String, ByRef Lkey3 As String, ByRef Lkey4 As String) As Boolean
        ' Reads the "License" value from an HKLM key opened read-only and splits it on "-". It
        ' needs at least four parts, and extra parts are ignored; for example "a-b-c-d-e" gives a,
        ' b, c and d. Every failure returns False and leaves the four outputs as the caller passed
        ' them.
        Try
            Dim strLicense As String
            Dim reg As Microsoft.Win32.RegistryKey
            strLicense = ""
            reg = Nothing
            reg = Registry.LocalMachine.OpenSubKey("Software\RI\RX77", False)
            If reg Is Nothing Then
                Return False
            Else
                ' GetValue returns Object, and Option Strict Off lets it convert implicitly to
                ' String; a non-string value that cannot convert throws and ends up as False.
                strLicense = reg.GetValue("License", "")
                reg.Close()
                If strLicense Is Nothing OrElse strLicense = "" Then Return False

                Dim tmpStr() As String = strLicense.Split("-"c)
                If tmpStr.Length < 4 Then Return False
                Lkey1 = tmpStr(0)
                Lkey2 = tmpStr(1)
                Lkey3 = tmpStr(2)
                Lkey4 = tmpStr(3)
            End If

            Return True

        Catch ex As Exception
            Return False
        End Try
    End Function

    ''' <summary>
    ''' リストの比較をし追加/削除のリストを作成
    ''' </summary>
    ''' <param name="lstDrivesBak">変更前</param>
    ''' <param name="lstDrivesNow">変更後</param>
    ''' <param name="lstAdd">WAITING...を消すための情報</param>
    ''' <param name="lstDel">追加された情報</param>
    ''' <remarks></remarks>
    Public Sub CheckDeffLst(lstDrivesBak() As typDriveInfo, lstDrivesNow() As typDriveInfo, ByRef lstAdd As List(Of String), ByRef lstDel As List(Of String))
        ' Compares two drive snapshots position by position. lstAdd gets drives that were not
        ' ready before and are ready now, and lstDel gets drives that were recognized and ready
        ' before and are not ready now. Both lists are cleared first, so they must not be Nothing.
        ' A shorter lstDrivesNow throws, which is only logged, leaving the lists partly filled.
        Try
            lstAdd.Clear()
            lstDel.Clear()

            For cntName As Integer = 0 To lstDrivesBak.Length - 1
                If lstDrivesBak(cntName).isReady = False And
                         (lstDrivesNow(cntName).isReady = True And lstDrivesNow(cntName).isReady = True) Then
                    ' Added names come from the current snapshot and removed names from the
                    ' earlier one, so each list uses the snapshot in which the drive was ready.
                    lstAdd.Add(lstDrivesNow(cntName).name)
                End If
            Next

            For cntName As Integer = 0 To lstDrivesBak.Length - 1
                ' A drive that was ready but not recognized before is never reported as removed.
                If lstDrivesBak(cntName).isRecognized = True And
                     lstDrivesBak(cntName).isReady = True And
                     lstDrivesNow(cntName).isReady = False Then
                    lstDel.Add(lstDrivesBak(cntName).name)
                End If
            Next
        Catch ex As Exception
            _AccessLog.WriteLog(enmLogKind.OPERATION, Now, enmMessageLevel.ERR, "modCommon", Reflection.MethodBase.GetCurrentMethod().Name, 0, 0, 0, "", ex.Message, "", "")
        End Try
    End Sub
End Module
