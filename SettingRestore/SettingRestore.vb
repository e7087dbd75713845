' Drives a restore screen that browses backup copies of configured source folders, lets the user
' step through older generations, tick files and folders, and hand a restore or delete list to
' RestoreOrDelete. Init must run first: it stores paths, the log writer and settings, builds the
' extension-to-icon tables, and fills the backup-set combo. Changing that combo's selection
' reloads configuration into the PC-level and backup-side fields and rebuilds the tree through
' DispTreeView. Each tree node's Tag holds a backup folder for the current generation, while its
' Name is built from the source path, so a generation switch can rebuild Tags and still restore
' expansion and selection by Name. Selecting a node fills the list view through DispFileAndFolder,
' and the action button turns checked items into pipe-separated path lists via MakeListOfRestore
' or MakeDeleteList.
Imports System.IO
Imports System.Reflection

Imports CommonVB
Imports CommonVB.CommonFunc

Imports AccessLog.AccessLog

Imports ReadWriteXML.ReadWriteConfigXML

Partial Public Class SettingRestore
    '--- 列挙：モードリストア
    Public Enum enmModeRestore
        ''' <summary>
        ''' With this first mode, Init reads an ini file under the common application data folder,
        ''' and domain mode needs both UseAccount = 1 and a non-empty Domain value.
        ''' </summary>
        AirBack
        ''' <summary>
        ''' With this second mode, Init reads a fixed-name ini file beside the executable, where a
        ''' non-empty Domain alone turns domain mode on; the restore run is also logged with its own
        ''' message text.
        ''' </summary>
        AirBackRestore
    End Enum

    '--- ノード展開状態の保持用
    Private Structure typNodeExpand
        ''' <summary>
        ''' Snapshot of one child node's expanded state, which DispNodeUnderTwoHierarchy takes
        ''' before it clears the children so it can re-expand the rebuilt ones.
        ''' </summary>
        Public isExpand As Boolean
        ''' <summary>
        ''' Holds the child's TreeNode.Name, not a file-system path, and is compared against the
        ''' Name of each rebuilt child.
        ''' </summary>
        Public path As String
    End Structure

    '<summary>AirBackFSカテゴリーのリストア設定</summary>
    Public _SettingMain As clsSettingMain = Nothing
    ''' <summary>
    ''' Cloned from Init's argument, then reloaded from the backup location by
    ''' cmbSelBackupSet_SelectedIndexChanged, where ReadConfigOnlyOne leaves a one-element array for
    ''' the selected set; element 0 is what search, media checks and RestoreOrDelete receive.
    ''' </summary>
    Public _SeparateSettings() As clsSeparateSettings = Nothing
    '<summary>PC単位設定</summary>
    Public _SettingMainPC As clsSettingMain = Nothing
    ''' <summary>
    ''' The PC-level pair is read again on every backup-set change and is indexed by
    ''' cmbSelBackupSet.SelectedIndex throughout the class, so its element order has to match the
    ''' tSeparateFile order that filled the combo.
    ''' </summary>
    Public _SeparateSettingsPC() As clsSeparateSettings = Nothing

    '---＜メインフォームに所有させるフォーム＞
    Private WithEvents _frmSearch As frmSearch
    ''' <summary>
    ''' Created anew for each run in btnDoAction_Click and disposed as soon as DoAction returns;
    ''' WithEvents lets this control handle its events.
    ''' </summary>
    Public WithEvents _RestoreOrDelete As RestoreOrDelete

#Region "変数"
    '--- モード：リストア
    Private _mode As enmModeRestore
    '--- 設定ファイルパス
    Private _SetPath As String = ""
    'ログフォルダ
    Private _LogPath As String
    'ノードインデックス：暫定
    Private _oldNodeIndex As Integer = -1
    '並べ替え順：暫定
    Private _ListViewSortOrder As SortOrder = SortOrder.None
    'ワンデイパスワード
    Private _onedayPassword As String = ""
    'マウス降下ポイント：暫定
    Private _ListViewHitPoint As Point
    'スタート時の選択ノード
    Private _selectedNode As TreeNode

    '---
    Private _isPushedMoveGen As Boolean = False
    '---
    Private _isFirstInit As Boolean = True
    '---
    Private _isDomain As Boolean = False
    '---
    Private _listExt As List(Of String) = Nothing
    ''' <summary>
    ''' _listExt and _listKindName run parallel to ImageListForIcon. Index 0 is for folders, 1 is
    ''' for unknown types, and from 2 on each lower-case extension from assoc lines up with its icon
    ''' and type name, so an index into _listExt is used directly as ImageIndex and as the kind-name
    ''' index.
    ''' </summary>
    Private _listKindName As List(Of String) = Nothing
#End Region

    ''' <summary>
    ''' MouseDown is wired by hand rather than with Handles; its handler only records the press
    ''' point that the DoubleClick handler later hit-tests.
    ''' </summary>
    Public Sub New()
        InitializeComponent()
        '---
        AddHandler ListViewRestore.MouseDown, AddressOf ListViewRestore_MouseDown
    End Sub

    '<summary>
    '使用する際セットするパラメータ
    '</summary>
    '<param name="mode"></param>
    '<param name="pathSet"></param>
    '<param name="tSettingMain"></param>
    '<param name="tSeparateSettings"></param>
    '<remarks></remarks>
    Public Sub Init(ByVal mode As enmModeRestore, _
                    ByVal pathSet As String, _
                    ByVal pathLog As String, _
                    ByVal tSettingMain As clsSettingMain, _
                    ByVal tSeparateSettings() As clsSeparateSettings, _
                    ByVal AccessLog As AccessLog.AccessLog, _
                    ByVal LicenceKey() As String, _
                    ByVal onedayPassword As String)
        ' Must be called before the control is used, because every handler reads the fields set
        ' here, including _accessLog for error logging. It stores the mode, paths, log writer, key
        ' and password, takes CloneCopy results of the settings, decides _isDomain from an ini
        ' file, builds the icon tables and fills the backup-set combo. Any exception is logged and
        ' rethrown as ApplicationException with the method name appended.
        Try
            '---
            _mode = mode
            '---
            _SetPath = pathSet
            '---
            _LogPath = pathLog
            '---
            _accessLog = AccessLog
            '---
            _LicenceKey = LicenceKey
            '---
            _onedayPassword = onedayPassword
            '---
            _SettingMain = tSettingMain.CloneCopy
            '---
            ReDim _SeparateSettings(tSeparateSettings.Length - 1)
            '---
            For ii As Integer = 0 To _SeparateSettings.Length - 1
                ' An empty tSeparateSettings array makes the ReDim above produce a zero-length
                ' array (upper bound -1), so this loop runs zero times.
                _SeparateSettings(ii) = tSeparateSettings(ii).CloneCopy
            Next
            '---
            Dim dir As String = ""
            Dim path As String = ""
            Dim domain As String = ""
            Dim useAccount As Integer = 0
            '---
            _isDomain = False
            '---
            Select Case _mode
                ' The ini path is CommonApplicationData\RI\<exe name>\<exe name>.ini; the defaults
                ' passed for missing keys, 0 and "", leave _isDomain False.
                Case enmModeRestore.AirBack
                    dir = IO.Path.Combine(Environment.GetFolderPath(Environment.SpecialFolder.CommonApplicationData), "RI\" & IO.Path.GetFileNameWithoutExtension(Application.ExecutablePath))
                    path = IO.Path.GetFileNameWithoutExtension(Application.ExecutablePath) & ".ini"
                    path = IO.Path.Combine(dir, path)
                    '--- 
                    useAccount = ReadIntegerFromIni(path, "Service", "UseAccount", 0)
                    domain = ReadStringFromIni(path, "Service", "Domain", "")
                    '---
                    If useAccount = 1 And domain <> "" Then
                        '---
                        _isDomain = True
                    End If
                ' In this mode only the fixed file name beside the executable is read, and no
                ' UseAccount value is consulted.
                Case enmModeRestore.AirBackRestore
                    dir = IO.Path.GetDirectoryName(Application.ExecutablePath)
                    path = IO.Path.GetFileNameWithoutExtension(Application.ExecutablePath) & ".ini"
                    path = IO.Path.Combine(dir, "AirBackRestore.ini")
                    '--- 
                    domain = ReadStringFromIni(path, "Service", "Domain", "")
                    '---
                    If domain <> "" Then
                        '---
                        _isDomain = True
                    End If
            End Select
            '--- 
            _listExt = GetFileExtList()
            ' _listKindName is filled by SetIconToImageList in step with the icons it adds, so it
            ' must start empty here for the indexes to line up.
            _listKindName = New List(Of String)
            ' When _listExt is Nothing or empty, SetIconToImageList returns False and adds
            ' nothing, which leaves both the icon and kind-name tables empty.
            SetIconToImageList(_listExt, _listKindName)
            '---
            ResetControlGeneration()
            ' The default destination for the free-folder option is a subfolder on the desktop
            ' ending in today's date in yyyyMMdd form; btnRestoreOpenFolder_Click builds the same
            ' tail under a folder the user picks.
            txtRestoreFolderPath.Text = IO.Path.Combine(Environment.GetFolderPath(Environment.SpecialFolder.DesktopDirectory), "AirBackFSリストア" & "\" & Now.ToString("yyyyMMdd"))
            '---
            cmbSelBackupSet.Items.Clear()
            ' The combo is filled from the caller's tSettingMain, not the clone, and its item
            ' order defines the index later applied to _SeparateSettingsPC.
            For ii As Integer = 0 To tSettingMain.tSeparateFile.Count - 1
                cmbSelBackupSet.Items.Add(tSettingMain.tSeparateFile(ii).BackupToFolder)
            Next
            '--- エラーが絶対起こらないように
            If cmbSelBackupSet.Items.Count > 0 Then
                ' Setting SelectedIndex raises SelectedIndexChanged, which reloads configuration
                ' and builds the tree, so this line is what first populates the view.
                cmbSelBackupSet.SelectedIndex = 0
            End If
            '
        Catch ex As Exception
            _accessLog.WriteLog(enmLogKind.OPERATION, Now, _
            enmMessageLevel.Err, Me.Name, MethodBase.GetCurrentMethod.Name, 0, 0, 0, "", ex.Message)
            Throw New ApplicationException(ex.Message & vbCrLf & MethodBase.GetCurrentMethod.Name)
        End Try
    End Sub

    ''' <summary>
    ''' Builds the extension list by running cmd.exe /C assoc with its output redirected by the
    ''' shell into a temp file, then reading the file back as Shift-JIS. Each line of the form
    ''' ext=type contributes its lower-cased left part, e.g. ".TXT=txtfile" gives ".txt", and a line
    ''' without "=" adds "" so that positions stay in step with the lines. The two marker entries at
    ''' 0 and 1 reserve the folder and unknown slots. The wait is capped at 5 seconds, and on
    ''' non-Windows platforms no process starts, so the list holds only the two markers.
    ''' </summary>
    Private Function GetFileExtList() As List(Of String)
        Dim tmpPath As String = IO.Path.GetTempFileName
        '--- アソシアツール作成
        Dim startInfo As ProcessStartInfo = New ProcessStartInfo()
        startInfo.FileName = "cmd.exe"
        '--- 入力をリダイレクト
        startInfo.RedirectStandardInput = False
        '--- 出力をリダイレクト
        startInfo.RedirectStandardOutput = False
        startInfo.UseShellExecute = False  '--- 
        startInfo.WindowStyle = ProcessWindowStyle.Hidden  '--- ウィンドウを隠す場合に設定
        startInfo.CreateNoWindow = True
        ' The quotes around the temp path keep it a single argument when it contains spaces; the
        ' shell redirect, not RedirectStandardOutput, captures the output.
        startInfo.Arguments = "/C assoc > """ & tmpPath & """"
        '--- cmd.exeを起動（Windows 以外には cmd.exe が無いので、一時ファイルは空のまま）
        If Environment.OSVersion.Platform = PlatformID.Win32NT Then
            Dim p As Process = System.Diagnostics.Process.Start(startInfo)
            '--- プロセスの終了を待つ
            p.WaitForExit(5000)
        End If
        '--- 存在チェック
        If Not (IO.File.Exists(tmpPath)) Then
            ' GetTempFileName creates the file, so this branch is taken only if the file was
            ' removed in between; Init then ends up with empty icon tables.
            Return Nothing
        End If
        '--- 
        Dim aLine As List(Of String) = New List(Of String)
        Dim listAssoc As List(Of String) = New List(Of String)
        '--- テンポラリファイル読み込み
        Dim sr As StreamReader = New StreamReader(tmpPath, System.Text.Encoding.GetEncoding("Shift-JIS"))
        ' Peek returns -1 at the end of the stream, so the loop collects every line, blank ones
        ' included.
        While sr.Peek() > -1
            aLine.Add(sr.ReadLine)
        End While
        sr.Close()
        '--- フォルダとUnknown指定
        listAssoc.Add("<FOLDER>")
        listAssoc.Add("<UNKNOWN>")
        '--- 
        Dim tmp() As String
        For i As Integer = 0 To aLine.Count - 1
            ' Split with limit -1 cuts at every "="; only element 0 is kept, so a type name that
            ' itself contains "=" does not change the result.
            tmp = Split(aLine(i), "=", -1)
            If tmp.Length > 1 Then
                listAssoc.Add(tmp(0).ToLower)
            Else
                listAssoc.Add("")
            End If
        Next
        '--- テンポラリファイルを削除
        IO.File.Delete(tmpPath)
        '--- 
        Return listAssoc
    End Function

    ''' <summary>
    ''' Adds exactly one image and one type name per listExt entry in the same order, so
    ''' ImageListForIcon, listKindName and listExt share indexes. Entries 0 and 1 get the folder and
    ''' unknown pictures from ImageListExt (images 0 and 2) and fixed names. Every later extension
    ''' asks SHGetFileInfoW about "*" + ext, e.g. "*.txt", and falls back to the unknown picture
    ''' when the call returns zero. For a Nothing or empty list it returns False without adding
    ''' anything.
    ''' </summary>
    Private Function SetIconToImageList(ByVal listExt As List(Of String), _
                                        ByRef listKindName As List(Of String)) As Boolean
        If listExt Is Nothing Then
            Return False
        End If
        '--- 
        If listExt.Count = 0 Then
            Return False
        End If
        '--- フォルダとUnknown指定
        ImageListForIcon.Images.Add(ImageListExt.Images(0))  '--- フォルダ
        ImageListForIcon.Images.Add(ImageListExt.Images(2))  '--- 不明なドキュメント
        listKindName.Add("ファイル フォルダ－")
        listKindName.Add("不明")
        '--- 
        Dim shInfo As SHFILEINFO
        For ii As Integer = 0 To listExt.Count - 1
            ' Skips the two marker entries, whose image and name were added above, so the
            ' extension lookups start at index 2.
            If ii = 0 Or ii = 1 Then
                Continue For
            End If
            shInfo = New SHFILEINFO()
            Dim ext As String = "*" & listExt(ii)
            ' The flags value is passed as given; the returned handle is only tested for zero,
            ' while the icon and type name are read from the filled shInfo structure.
            Dim hImg As IntPtr = SHGetFileInfoW(ext, 0, shInfo, Runtime.InteropServices.Marshal.SizeOf(shInfo), 1297)
            If hImg.Equals(IntPtr.Zero) Then
                ImageListForIcon.Images.Add(ImageListExt.Images(2))  '--- 不明なドキュメントを適用
            Else
                Dim tmp As Icon = System.Drawing.Icon.FromHandle(shInfo.hIcon) '
                If tmp IsNot Nothing Then
                    ImageListForIcon.Images.Add(tmp)
                Else
                    ImageListForIcon.Images.Add(SystemIcons.Error)
                End If
            End If
            ' The type name is added even when the icon fell back, so the name list keeps the same
            ' count as the image list.
            listKindName.Add(shInfo.szTypeName)
        Next
        '---
        Return True
    End Function

    ''' <summary>
    ''' Builds one ListViewItem for an existing path into dispItems(cntDisp) and advances cntDisp.
    ''' It returns False and leaves cntDisp unchanged when the path is neither a directory nor a
    ''' file. Columns are name, size, kind and time. Name is "1" for files and "0" for folders, and
    ''' only folders get Tag = full path, which ListViewRestore_DoubleClick uses to tell folders
    ''' from files. The caller must size dispItems so that cntDisp stays in range.
    ''' </summary>
    Private Function AddItemToListView2(ByVal isChecked As Boolean, _
                                        ByVal FullPath As String, _
                                        ByVal LastUpdateTime As DateTime, _
                                        ByRef dispItems() As ListViewItem, _
                                        ByRef ImageListForIcon As ImageList, _
                                        ByRef listHandle As List(Of IntPtr), _
                                        Optional ByRef cntDisp As Integer = 0) As Boolean
        Dim shInfo As New CommonVB.CommonFunc.SHFILEINFO()
        Try
            Dim fileName As String = ""
            Dim IndexIcon As Integer = 0
            Dim isFile As Boolean = False
            '--- 存在チェック
            If IO.Directory.Exists(AddFolderSlash(FullPath)) Then
                fileName = IO.Path.GetFileName(FullPath)
                isFile = False
            ElseIf IO.File.Exists(FullPath) Then
                fileName = IO.Path.GetFileName(FullPath)
                isFile = True
            Else
                Return False
            End If
            '--- 設定
            dispItems(cntDisp) = New ListViewItem(fileName)
            '--- dirはゼロ、ファイルは１
            dispItems(cntDisp).Name = IIf(isFile = True, 1, 0).ToString
            dispItems(cntDisp).Checked = isChecked
            '--- ファイル種類決定 & アイコンをimagelistに登録
            If isFile = True Then
                Dim ext As String = IO.Path.GetExtension(fileName)
                ' The lower-cased extension, e.g. ".pdf" from "Report.PDF", is looked up in
                ' _listExt; the index doubles as the image and kind index, and a miss falls back
                ' to 1, the unknown slot.
                IndexIcon = _listExt.IndexOf(ext.ToLower)
                If IndexIcon < 0 Then
                    IndexIcon = 1
                End If
            Else
                IndexIcon = 0
            End If
            dispItems(cntDisp).ImageIndex = IndexIcon
            '--- サイズ
            If isFile = True Then
                Dim fInfo As System.IO.FileInfo = New System.IO.FileInfo(FullPath)
                ' CnvUnit receives the file length twice, and the first string of its result is
                ' shown in the size column.
                Dim astrSizes() As String = CnvUnit(enmCalUnitType.KB, CType(fInfo.Length, ULong), CType(fInfo.Length, ULong))
                dispItems(cntDisp).SubItems.Add(astrSizes(0))
            Else  '--- Directory
                dispItems(cntDisp).SubItems.Add("")
                dispItems(cntDisp).Tag = FullPath
            End If
            dispItems(cntDisp).SubItems.Add(_listKindName(IndexIcon))
            ' Uses the time passed in, which DispFileAndFolder takes from LastWriteTime, formatted
            ' with the current culture's short date and short time.
            dispItems(cntDisp).SubItems.Add(LastUpdateTime.ToShortDateString & " " & LastUpdateTime.ToShortTimeString)
            '---
            cntDisp += 1
            Return True
        Catch ex As Exception
            Throw New ApplicationException(ex.Message & vbCrLf & _
            MethodBase.GetCurrentMethod.Name)
        End Try
    End Function

#Region "リストア一覧"
    '<summary>
    '一覧から展開されたときに、一覧を表示する
    '</summary>
    '<param name="sender"></param>
    '<param name="e"></param>
    '<remarks></remarks>
    Private Sub TreeViewRestore_AfterExpand(ByVal sender As Object, ByVal e As System.Windows.Forms.TreeViewEventArgs) Handles TreeViewRestore.AfterExpand
        ' Switches a non-root node to image 3 while it is expanded and refills its children two
        ' levels deep, so its grandchildren exist and show expand glyphs before the user opens
        ' them. Root nodes keep their share or disk image.
        Try
            '---
            If e.Node Is Nothing Then
                Exit Sub
            End If
            '---
            If e.Node.Level > 0 Then
                e.Node.ImageIndex = 3
                e.Node.SelectedImageIndex = 3
            End If
            '---
            DispNodeUnderTwoHierarchy(e.Node)
        Catch ex As Exception
            _accessLog.WriteLog(AccessLog.AccessLog.enmLogKind.OPERATION, Now, _
                                AccessLog.AccessLog.enmMessageLevel.Err, Me.Name, MethodBase.GetCurrentMethod.Name, 0, 0, 0, "", ex.Message)
            Throw New ApplicationException(ex.Message & vbCrLf & MethodBase.GetCurrentMethod.Name)
        End Try
    End Sub

    ''' <summary>
    ''' Puts image 2 back on non-root nodes; the children are left as built and are rebuilt at the
    ''' next expand.
    ''' </summary>
    Private Sub TreeViewRestore_AfterCollapse(ByVal sender As Object, ByVal e As System.Windows.Forms.TreeViewEventArgs) Handles TreeViewRestore.AfterCollapse
        Try
            '---
            If e.Node Is Nothing Then
                Exit Sub
            End If
            '---
            If e.Node.Level > 0 Then
                e.Node.ImageIndex = 2
                e.Node.SelectedImageIndex = 2
            End If
        Catch ex As Exception
            _accessLog.WriteLog(AccessLog.AccessLog.enmLogKind.OPERATION, Now, _
                                AccessLog.AccessLog.enmMessageLevel.Err, Me.Name, MethodBase.GetCurrentMethod.Name, 0, 0, 0, "", ex.Message)
            Throw New ApplicationException(ex.Message & vbCrLf & MethodBase.GetCurrentMethod.Name)
        End Try
    End Sub

    ''' <summary>
    ''' On each tree selection, the list is cleared when the node's Tag is not an existing backup
    ''' folder. Otherwise the handler finds the root, refreshes the kind label and share checkboxes,
    ''' rebuilds children while keeping their expansion, fills the list, and recomputes the
    ''' generation range unless a generation button caused the selection. The tree stays disabled
    ''' with a wait cursor meanwhile, and the outer Finally restores both on early exit or
    ''' exception; inner exceptions are logged and rethrown.
    ''' </summary>
    Private Sub TreeViewRestore_AfterSelect(ByVal sender As Object, ByVal e As System.Windows.Forms.TreeViewEventArgs) Handles TreeViewRestore.AfterSelect
        Try
            Try
                ' An empty Tag comes from DispTreeView when no backup path could be derived, and
                ' it fails this existence test, so the list is emptied; a Nothing Tag throws on
                ' ToString and goes to the logging catch.
                If e.Node Is Nothing OrElse Not (IO.Directory.Exists(AddFolderSlash(e.Node.Tag.ToString))) Then   '--- 存在しない場合
                    Me.ListViewRestore.Items.Clear()
                    Exit Sub
                End If
                '---
                TreeViewRestore.Enabled = False
                Me.Cursor = Cursors.WaitCursor
                '---
                Dim nodeChk As TreeNode = e.Node
                Dim nodeTmp As TreeNode = Nothing
                ' Walks Parent links up to the root, whose Text carries the 共有<…> or ローカルディスク<…>
                ' label that GetRealPath turns back into the source path.
                While True
                    nodeTmp = nodeChk.Parent
                    If nodeTmp Is Nothing Then
                        Exit While
                    End If
                    nodeChk = nodeTmp
                End While
                '--- 
                lblKindFolder.Text = GetRealPath(nodeChk.Text)
                ' Both boxes are cleared first, so a root with no matching setting shows neither
                ' flag.
                chbMyShare.Checked = False
                chbNetworkDrive.Checked = False
                '---
                For ii As Integer = 0 To _SeparateSettingsPC(cmbSelBackupSet.SelectedIndex).tSetting.Count - 1
                    ' Matched case-insensitively against the selected backup set; the
                    ' first match wins.
                    If lblKindFolder.Text.ToLower = _SeparateSettingsPC(cmbSelBackupSet.SelectedIndex).tSetting(ii).BackupObject.ToLower Then
                        If _SeparateSettingsPC(cmbSelBackupSet.SelectedIndex).tSetting(ii).myShare = True Then
                            chbMyShare.Checked = True
                        End If
                        If _SeparateSettingsPC(cmbSelBackupSet.SelectedIndex).tSetting(ii).isNetworkDrive = True Then
                            chbNetworkDrive.Checked = True
                        End If
                        Exit For
                    End If
                Next
                '--- 再表示
                DispNodeUnderTwoHierarchy(e.Node, "", True)
                '--- リストビューに表示
                DispFileAndFolder(e.Node, ListViewRestore, "")
                '--- 
                If lblKindFolder.Text.StartsWith("\\") Then
                    ' The original-location option is enabled here for share roots; this handler
                    ' never disables it for other roots.
                    rdbRestoreSelect1.Enabled = True
                End If
                '--- 世代更新ボタン表示変更
                If Not (_isPushedMoveGen) Then  '--- 既に押されていない場合
                    '--- 最小世代、最大世代取得
                    Dim maxGenLD As Integer = -1
                    Dim maxGenNP As Integer = -1
                    Dim maxGenSP As Integer = -1
                    '--- 
                    maxGenLD = SetBackupGeneration(GetTargetBase(enmRX77SourceType.LD, cmbSelBackupSet.Text))
                    maxGenNP = SetBackupGeneration(GetTargetBase(enmRX77SourceType.NP, cmbSelBackupSet.Text))
                    maxGenSP = SetBackupGeneration(GetTargetBase(enmRX77SourceType.SP, cmbSelBackupSet.Text))
                    '--- 
                    lblMax.Text = maxGenLD.ToString
                    ' The largest of the three values ends up in lblMax, and on ties the later
                    ' checks win. Example: LD 2, NP -1, SP -1 keeps "2"; all three at -1 leave
                    ' "-1", which is turned into "0" below so CInt still parses it.
                    If maxGenLD > maxGenNP And maxGenLD > maxGenSP Then
                        lblMax.Text = maxGenLD.ToString
                    End If
                    If maxGenNP >= maxGenLD And maxGenNP >= maxGenSP Then
                        lblMax.Text = maxGenNP.ToString
                    End If
                    If maxGenSP >= maxGenLD And maxGenSP >= maxGenNP Then
                        lblMax.Text = maxGenSP.ToString
                    End If
                    If lblMax.Text = "-1" Then
                        lblMax.Text = "0"
                    End If
                    '---
                    If CInt(lblCntGen.Text) > CInt(lblMax.Text) Then
                        lblCntGen.Text = lblMax.Text
                        If lblCntGen.Text = "0" Then
                            lblGeneration.Text = "最新"
                        Else
                            lblGeneration.Text = lblCntGen.Text & "世代前"
                        End If
                    End If
                    '---
                    If _isFirstInit = True Then
                        If maxGenLD >= 0 Or maxGenNP >= 0 Or maxGenSP >= 0 Then
                            btnPrev.Enabled = False
                            btnRev.Enabled = False
                            btnNext.Enabled = False
                            btnFor.Enabled = False
                            If (maxGenLD >= 1 Or maxGenNP >= 1 Or maxGenSP >= 1) Then
                                btnNext.Enabled = True
                                btnFor.Enabled = True
                            End If
                        End If
                        _isFirstInit = False
                    End If
                End If
                '---
                btnSearch.Enabled = True
            Catch ex As Exception
                _accessLog.WriteLog(AccessLog.AccessLog.enmLogKind.OPERATION, Now, _
                                    AccessLog.AccessLog.enmMessageLevel.Err, Me.Name, MethodBase.GetCurrentMethod.Name, 0, 0, 0, "", ex.Message)
                Throw New ApplicationException(ex.Message & vbCrLf & MethodBase.GetCurrentMethod.Name)
            End Try
        Finally
            '---
            Me.Cursor = Cursors.Default
            TreeViewRestore.Enabled = True
        End Try
    End Sub

    '<summary>
    'ノードのツールチップを表示する
    '</summary>
    '<param name="sender"></param>
    '<param name="e"></param>
    '<remarks></remarks>
    Private Sub TreeViewRestore_MouseMove(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles TreeViewRestore.MouseMove
        ' Refreshes the tooltip only when the node under the pointer has a different Index than
        ' the last one, so moving within one node does not reset it. Deactivating before
        ' SetToolTip and activating after makes the new text show. Exceptions here are logged
        ' only, not shown or rethrown.
        Try
            Dim Mynode As TreeNode = TreeViewRestore.GetNodeAt(e.X, e.Y)
            '---
            If Mynode Is Nothing Then
                Exit Sub
            End If
            '---
            If Mynode.Index <> _oldNodeIndex Then
                _oldNodeIndex = Mynode.Index
                If ToolTipForNode.Active Then
                    ToolTipForNode.Active = False
                End If
                ToolTipForNode.SetToolTip(TreeViewRestore, Mynode.ToolTipText)
                ToolTipForNode.Active = True
            End If
        Catch ex As Exception
            _accessLog.WriteLog(AccessLog.AccessLog.enmLogKind.OPERATION, Now, _
                    AccessLog.AccessLog.enmMessageLevel.Err, Me.Name, MethodBase.GetCurrentMethod.Name, 0, 0, 0, "", ex.Message)
        End Try
    End Sub

    '<summary>
    'ソートする
    '</summary>
    '<param name="sender"></param>
    '<param name="e"></param>
    '<remarks></remarks>
    Private Sub ListViewRestore_ColumnClick(ByVal sender As Object, ByVal e As System.Windows.Forms.ColumnClickEventArgs) Handles ListViewRestore.ColumnClick
        ' Flips the shared sort direction on every column click, starting with Descending from
        ' None, whichever column was clicked. Columns 0 and 1 pass NAME and SIZE to the comparer,
        ' and all other columns pass NONE. Assigning the comparer sorts the current items before
        ' it is cleared again.
        Try
            Select Case _ListViewSortOrder
                Case SortOrder.None
                    _ListViewSortOrder = SortOrder.Descending
                Case SortOrder.Ascending
                    _ListViewSortOrder = SortOrder.Descending
                Case SortOrder.Descending
                    _ListViewSortOrder = SortOrder.Ascending
            End Select
            '---
            Dim sortItem As ListViewItemComparer.enmSortItem = ListViewItemComparer.enmSortItem.NONE  '--- 未定義
            '----
            Select Case e.Column
                Case 0 '--- 名前
                    sortItem = ListViewItemComparer.enmSortItem.NAME
                Case 1
                    sortItem = ListViewItemComparer.enmSortItem.SIZE
            End Select
            ListViewRestore.ListViewItemSorter = New ListViewItemComparer(e.Column, _ListViewSortOrder, sortItem)
            ListViewRestore.ListViewItemSorter = Nothing
            '---

        Catch ex As Exception
            _accessLog.WriteLog(AccessLog.AccessLog.enmLogKind.OPERATION, Now, _
                        AccessLog.AccessLog.enmMessageLevel.Err, Me.Name, MethodBase.GetCurrentMethod.Name, 0, 0, 0, "", ex.Message)
            MessageBox.Show(Me, MethodBase.GetCurrentMethod.ReflectedType.Name & ":" & MethodBase.GetCurrentMethod.Name & vbCrLf & ex.Message, "AirBack エラー", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub

    '<summary>
    'マウスを押した位置を覚える（ダブルクリックでその位置の項目を開く）
    '</summary>
    Private Sub ListViewRestore_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs)
        ' DoubleClick carries no coordinates, so the last press point is kept here for
        ' ListViewRestore_DoubleClick to hit-test.
        _ListViewHitPoint = New Point(e.X, e.Y)
    End Sub

    '<summary>
    'フォルダであれば、一覧に展開する
    '</summary>
    '<param name="sender"></param>
    '<param name="e"></param>
    '<remarks></remarks>
    Private Sub ListViewRestore_DoubleClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles ListViewRestore.DoubleClick
        ' Opens a double-clicked folder by selecting the matching child node in the tree, which
        ' fires AfterSelect and refills the list. Items without a Tag are files and are ignored.
        ' The list item index is used as the child node index, so this depends on the list showing
        ' folders first in the same order that DispNodeUnderTwoHierarchy added child nodes.
        Try
            Dim result As ListViewHitTestInfo = ListViewRestore.HitTest(_ListViewHitPoint)
            '---
            If result.Item Is Nothing Then   '--- 何も選択されていない場合
                Exit Sub
            ElseIf result.Item.Index < 0 Or result.Item.Index >= ListViewRestore.Items.Count Then   '--- 何も選択されていない場合
                Exit Sub
            ElseIf ListViewRestore.Items(result.Item.Index).Tag Is Nothing Then  '--- フォルダじゃない
                Exit Sub
            End If
            '---
            Dim nodeSrc As TreeNode = TreeViewRestore.SelectedNode
            ' If the node was collapsed, expanding it fires AfterExpand, which rebuilds its
            ' children before they are indexed below.
            nodeSrc.Expand()
            nodeSrc.EnsureVisible()
            '--- リストビューでの選択位置は、ノードの並び順と等しい
            If nodeSrc.Nodes.Count > 0 Then
                TreeViewRestore.SelectedNode = nodeSrc.Nodes(result.Item.Index)
            End If
        Catch ex As Exception
            _accessLog.WriteLog(AccessLog.AccessLog.enmLogKind.OPERATION, Now, _
                        AccessLog.AccessLog.enmMessageLevel.Err, Me.Name, MethodBase.GetCurrentMethod.Name, 0, 0, 0, "", ex.Message)
            MessageBox.Show(Me, MethodBase.GetCurrentMethod.ReflectedType.Name & ":" & MethodBase.GetCurrentMethod.Name & vbCrLf & ex.Message, "AirBack エラー", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub
#End Region

#Region "世代・世代更新"
    '<summary>
    '最新／１世代新しく／１世代前／最古の世代に切り替える
    '</summary>
    '<param name="sender"></param>
    '<param name="e"></param>
    '<remarks>treeviewに表示されている世代も消す</remarks>
    Private Sub btnRevPrevNextFor_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles _
    btnRev.Click, btnPrev.Click, btnNext.Click, btnFor.Click
        ' Shared by the four generation buttons. It moves the current generation within
        ' lblMin..lblMax, where 0 is the latest and larger numbers are older, then rebuilds the
        ' tree for that generation, restores expansion and selection, and updates button states.
        ' _isPushedMoveGen stays True during the rebuild so the AfterSelect raised by the
        ' reselection skips recomputing the range and buttons.
        Try
            '---
            _isPushedMoveGen = True
            '--- 前のタブインデックス修正
            Select Case True
                Case sender Is btnPrev, sender Is btnRev
                    ' The pair on the side just pressed gets tab indexes 0 and 1, so tabbing
                    ' starts from the direction just used.
                    btnNext.TabIndex = 2
                    btnFor.TabIndex = 3
                    btnRev.TabIndex = 0
                    btnPrev.TabIndex = 1
                Case sender Is btnNext, sender Is btnFor
                    btnNext.TabIndex = 0
                    btnFor.TabIndex = 1
                    btnRev.TabIndex = 2
                    btnPrev.TabIndex = 3
            End Select
            '---
            If TreeViewRestore.SelectedNode Is Nothing Then
            Else
                ' The clone is kept only for its Name, which is searched for again once the tree
                ' has been rebuilt.
                _selectedNode = CType(TreeViewRestore.SelectedNode.Clone, TreeNode)
            End If
            ' TreeViewSave is a scratch copy of the root nodes; it holds the expansion state while
            ' TreeViewRestore is cleared and rebuilt.
            TreeViewSave.Nodes.Clear()
            For Each Node As TreeNode In TreeViewRestore.Nodes
                Dim TmpNode As TreeNode = CType(Node.Clone, TreeNode)
                TreeViewSave.Nodes.Add(TmpNode)
            Next
            '---
            ExpandTreeNodes(TreeViewRestore, TreeViewSave)
            '--- 
            Dim iStart As Integer = CInt(lblMin.Text)     '--- 開始
            Dim iEnd As Integer = CInt(lblMax.Text)       '--- 終了
            Dim iCur As Integer = CInt(lblCntGen.Text)    '--- カレント
            '--- 
            Select Case True
                ' Example with min 0, max 3: the newer button at current 1 moves to 0 and disables
                ' both newer-direction buttons, and the older button at current 2 moves to 3 and
                ' disables both older-direction buttons.
                Case sender Is btnPrev  '--- 1世代新しく
                    If iCur > iStart Then
                        iCur -= 1
                        If iCur <= iStart Then
                            btnPrev.Enabled = False
                            btnRev.Enabled = False
                        End If
                        btnNext.Enabled = True
                        btnFor.Enabled = True
                    End If
                Case sender Is btnRev  '--- 最新
                    iCur = 0
                    btnPrev.Enabled = False
                    btnRev.Enabled = False
                    btnNext.Enabled = True
                    btnFor.Enabled = True
                Case sender Is btnNext  '--- 1世代前
                    If iCur < iEnd Then
                        iCur += 1
                        If iCur >= iEnd Then
                            btnNext.Enabled = False
                            btnFor.Enabled = False
                        End If
                        btnPrev.Enabled = True
                        btnRev.Enabled = True
                    End If
                Case sender Is btnFor   '--- 最古
                    iCur = iEnd
                    btnNext.Enabled = False
                    btnFor.Enabled = False
                    btnPrev.Enabled = True
                    btnRev.Enabled = True
            End Select
            '---
            lblCntGen.Text = iCur.ToString
            ' lblGeneration must be updated before DispTreeView runs, because GetGenerationString
            ' reads it to build every root's Tag; ExpandTreeNodes then copies the saved expansion
            ' back onto the rebuilt tree.
            If lblCntGen.Text = "0" Then
                lblGeneration.Text = "最新"
            Else
                lblGeneration.Text = lblCntGen.Text & "世代前"
            End If
            '--- 更新
            DispTreeView(TreeViewRestore)
            '--- 
            ExpandTreeNodes(TreeViewSave, TreeViewRestore)
            '--- 最後に選択されていたノードの再選択
            If _selectedNode Is Nothing Then
            Else
                ' Node Names are built from source paths and folder names, not from Tags, so a
                ' folder keeps its Name across generations. The selection is restored only for
                ' exactly one visible match; otherwise the list is emptied because the folder is
                ' absent or hidden in this generation.
                Dim nodes() As TreeNode = TreeViewRestore.Nodes.Find(_selectedNode.Name, True)
                If (nodes Is Nothing = False) AndAlso nodes.Length = 1 Then
                    If nodes(0).IsVisible = True Then
                        TreeViewRestore.SelectedNode = nodes(0)
                    Else
                        ListViewRestore.Items.Clear()
                    End If
                Else
                    ListViewRestore.Items.Clear()
                End If
            End If
            '--- 再描画
            TreeViewRestore.PerformLayout()
            '---
            _isPushedMoveGen = False
        Catch ex As Exception
            _accessLog.WriteLog(AccessLog.AccessLog.enmLogKind.OPERATION, Now, _
                        AccessLog.AccessLog.enmMessageLevel.Err, Me.Name, MethodBase.GetCurrentMethod.Name, 0, 0, 0, "", ex.Message)
            MessageBox.Show(Me, MethodBase.GetCurrentMethod.ReflectedType.Name & ":" & MethodBase.GetCurrentMethod.Name & vbCrLf & ex.Message, "AirBack エラー", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub

    '<summary>
    '展開されたノードだけ展開し直す
    '</summary>
    '<param name="treeViewSrc"></param>
    '<param name="treeViewDst"></param>
    '<remarks></remarks>
    Private Sub ExpandTreeNodes(ByVal treeViewSrc As TreeView, _
                                ByVal treeViewDst As TreeView)
        ' Copies expansion state from one tree to another by node Name. Roots are matched with a
        ' non-recursive Find, and ExpandNodes walks the deeper levels. When the destination is
        ' TreeViewRestore, each Expand fires AfterExpand, which builds two levels of children, so
        ' the next level exists before ExpandNodes searches for it. Names that match zero or
        ' several nodes are skipped. Errors are logged and shown.
        Try
            For Each Node As TreeNode In treeViewSrc.Nodes
                If Node.IsExpanded Then
                    Dim nodeFind() As TreeNode = treeViewDst.Nodes.Find(Node.Name, False)
                    If Not (nodeFind Is Nothing) AndAlso nodeFind.Length = 1 Then
                        '---
                        nodeFind(0).Expand()
                        '---
                        ExpandNodes(Node, treeViewDst)
                    End If
                End If
            Next
        Catch ex As Exception
            _accessLog.WriteLog(AccessLog.AccessLog.enmLogKind.OPERATION, Now, _
                        AccessLog.AccessLog.enmMessageLevel.Err, Me.Name, MethodBase.GetCurrentMethod.Name, 0, 0, 0, "", ex.Message)
            MessageBox.Show(Me, MethodBase.GetCurrentMethod.ReflectedType.Name & ":" & MethodBase.GetCurrentMethod.Name & vbCrLf & ex.Message, "AirBack エラー", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub

    ''' <summary>
    ''' Recursive step of ExpandTreeNodes. For each expanded child of rootNode, it finds the node
    ''' with the same Name anywhere in the destination tree, expands it, and then recurses into that
    ''' child's own children, so the recursion depth follows the expanded depth of the source tree.
    ''' </summary>
    Private Sub ExpandNodes(ByVal rootNode As TreeNode, _
                            ByVal treeViewDst As TreeView)
        Try
            For Each Node As TreeNode In rootNode.Nodes
                If Node.IsExpanded Then
                    Dim nodeFind() As TreeNode = treeViewDst.Nodes.Find(Node.Name, True)
                    If Not (nodeFind Is Nothing) AndAlso nodeFind.Length = 1 Then
                        '---
                        nodeFind(0).Expand()
                        '---
                        ExpandNodes(Node, treeViewDst)
                    End If
                End If
            Next
        Catch ex As Exception
            _accessLog.WriteLog(AccessLog.AccessLog.enmLogKind.OPERATION, Now, _
                        AccessLog.AccessLog.enmMessageLevel.Err, Me.Name, MethodBase.GetCurrentMethod.Name, 0, 0, 0, "", ex.Message)
            MessageBox.Show(Me, MethodBase.GetCurrentMethod.ReflectedType.Name & ":" & MethodBase.GetCurrentMethod.Name & vbCrLf & ex.Message, "AirBack エラー", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub
#End Region

#Region "検索・展開"
    '--- 検索
    Private Sub btnSearch_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnSearch.Click
        ' Opens the search dialog modally with the PC-level and backup-side settings (element 0 of
        ' each array), the domain flag, and the shared icon tables. It also passes the current
        ' set, its index, and the root of the selected node, then disposes the dialog once it
        ' closes. With no node selected, GetRootNodeText throws and the error is shown.
        Try
            _frmSearch = New frmSearch(_LogPath, _SettingMainPC, _SeparateSettingsPC(0), _SettingMain, _SeparateSettings(0), _onedayPassword, _mode, _isDomain, ImageListForIcon, _listExt)
            With _frmSearch
                .SetSettingPath = _SetPath
                .SetBackupPath = cmbSelBackupSet.Text
                .SetMainIndex = cmbSelBackupSet.SelectedIndex
                .SetSubIndex = GetIndexSetting(GetRootNodeText(TreeViewRestore.SelectedNode))
                .SetStartPath = GetRootNodeText(TreeViewRestore.SelectedNode)
                .ShowDialog(Me)
                .Dispose()
            End With
        Catch ex As Exception
            _accessLog.WriteLog(AccessLog.AccessLog.enmLogKind.OPERATION, Now, _
                        AccessLog.AccessLog.enmMessageLevel.Err, Me.Name, MethodBase.GetCurrentMethod.Name, 0, 0, 0, "", ex.Message)
            MessageBox.Show(Me, MethodBase.GetCurrentMethod.ReflectedType.Name & ":" & MethodBase.GetCurrentMethod.Name & vbCrLf & ex.Message, "AirBack エラー", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub

    '--- 上位フォルダ
    Private Sub btnUpperFolder_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnUpperFolder.Click
        ' Moves the selection to the parent node, which fires AfterSelect and refills the list;
        ' nothing happens at a root or with no selection.
        Try
            If TreeViewRestore.SelectedNode Is Nothing Then
                Exit Sub
            End If
            '---
            Dim nodeTmp As TreeNode = TreeViewRestore.SelectedNode.Parent
            '---
            If nodeTmp Is Nothing Then
                Exit Sub
            End If
            '---
            TreeViewRestore.SelectedNode = nodeTmp
        Catch ex As Exception
            _accessLog.WriteLog(AccessLog.AccessLog.enmLogKind.OPERATION, Now, _
                        AccessLog.AccessLog.enmMessageLevel.Err, Me.Name, MethodBase.GetCurrentMethod.Name, 0, 0, 0, "", ex.Message)
            MessageBox.Show(Me, MethodBase.GetCurrentMethod.ReflectedType.Name & ":" & MethodBase.GetCurrentMethod.Name & vbCrLf & ex.Message, "AirBack エラー", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub
#End Region

#Region "選択・リストア先選択・リストア実行"
    '--- 全選択／全選択解除
    Private Sub btnSelectAllNone_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnSelectNone.Click, btnSelectAll.Click
        ' Sets every list item's check box to match the button pressed: select-all checks them and
        ' select-none clears them.
        Try
            Dim allChk As Boolean = Nothing
            Dim lvSrc As New ListView
            '---
            Select Case True
                Case sender Is btnSelectAll
                    allChk = True
                Case sender Is btnSelectNone
                    allChk = False
            End Select
            '---
            lvSrc = ListViewRestore
            '---
            For Each item As ListViewItem In lvSrc.Items
                item.Checked = allChk
            Next
        Catch ex As Exception
            _accessLog.WriteLog(AccessLog.AccessLog.enmLogKind.OPERATION, Now, _
            AccessLog.AccessLog.enmMessageLevel.Err, Me.Name, MethodBase.GetCurrentMethod.Name, 0, 0, 0, "", ex.Message)
            MessageBox.Show(Me, MethodBase.GetCurrentMethod.ReflectedType.Name & ":" & MethodBase.GetCurrentMethod.Name & vbCrLf & ex.Message, "AirBack エラー", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub

    '--- リストア先選択
    Private Sub rdbRestoreSelect_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles rdbRestoreSelect1.CheckedChanged, rdbRestoreSelect2.CheckedChanged
        ' CheckedChanged fires for the radio button being cleared as well as the one being set, so
        ' each case also tests Checked and only the newly set option acts. The first option locks
        ' the free-folder box and its browse button; the second enables them.
        Try
            Select Case True
                Case sender Is rdbRestoreSelect1 AndAlso rdbRestoreSelect1.Checked = True   '--- 設定ファイルで設定
                    txtRestoreFolderPath.Enabled = False
                    btnRestoreOpenFolder.Enabled = False
                Case sender Is rdbRestoreSelect2 AndAlso rdbRestoreSelect2.Checked = True   '--- 任意でフォルダ設定
                    txtRestoreFolderPath.Enabled = True
                    btnRestoreOpenFolder.Enabled = True
            End Select
        Catch ex As Exception
            _accessLog.WriteLog(AccessLog.AccessLog.enmLogKind.OPERATION, Now, _
                                    AccessLog.AccessLog.enmMessageLevel.Err, Me.Name, MethodBase.GetCurrentMethod.Name, 0, 0, 0, "", ex.Message)
            MessageBox.Show(Me, MethodBase.GetCurrentMethod.ReflectedType.Name & ":" & MethodBase.GetCurrentMethod.Name & vbCrLf & ex.Message, "AirBack エラー", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub

    ''' <summary>
    ''' Appends the same dated subfolder used by Init's default to the folder the user picks;
    ''' cancelling leaves the text as it was.
    ''' </summary>
    Private Sub btnRestoreOpenFolder_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnRestoreOpenFolder.Click
        Dim fbd As FolderBrowserDialog
        Try
            fbd = New FolderBrowserDialog
            With fbd
                .Description = "リストア先フォルダを指定してください。"
                .RootFolder = System.Environment.SpecialFolder.MyComputer
                '---
                If .ShowDialog(Me) = DialogResult.OK Then
                    txtRestoreFolderPath.Text = IO.Path.Combine(fbd.SelectedPath, "AirBackFSリストア" & "\" & Now.ToString("yyyyMMdd"))
                End If
                .Dispose()
            End With
        Catch ex As Exception
            _accessLog.WriteLog(AccessLog.AccessLog.enmLogKind.OPERATION, Now, _
                        AccessLog.AccessLog.enmMessageLevel.Err, Me.Name, MethodBase.GetCurrentMethod.Name, 0, 0, 0, "", ex.Message)
            MessageBox.Show(Me, MethodBase.GetCurrentMethod.ReflectedType.Name & ":" & MethodBase.GetCurrentMethod.Name & vbCrLf & ex.Message, "AirBack エラー", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub

    '--- リストア実行、削除実行部
    Private Sub btnDoAction_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnDoDelete.Click, btnDoRestore.Click
        ' Handles both restore and delete, and neither starts unless at least one list item is
        ' checked. Restore checks the destination, resolves the root's setting, lets DoCheckMedia
        ' approve the medium, confirms, may ask about access rights, builds the list with
        ' MakeListOfRestore and runs RestoreOrDelete in restore mode. Delete asks about read-only
        ' files, builds the list with MakeDeleteList, runs RestoreOrDelete in delete mode, then
        ' refreshes the list and tree.
        Dim lvSrc As New ListView
        Try
            Dim chkBoxChecked As Boolean = False
            '--- 選択されているか？
            For Each item As ListViewItem In ListViewRestore.Items
                If item.Checked = True Then
                    chkBoxChecked = True
                    Exit For
                End If
            Next
            '---
            If chkBoxChecked = False Then
                MessageBox.Show(Me, "選択チェックが入っていません。", "AirBack 注意", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                Exit Sub
            End If
            '--- 
            Select Case True
                Case sender Is btnDoRestore '--- リストア実行ボタン
                    If rdbRestoreSelect2.Checked = True Then
                        '--- 指定の場合、空確認
                        If txtRestoreFolderPath.Text = "" Then
                            MessageBox.Show(Me, "任意フォルダが指定されていません。", "AirBack 注意", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                            Exit Sub
                        End If
                    End If
                    '---
                    Dim iExpanderIndex As Integer = GetIndexSetting(GetRootNodeText(TreeViewRestore.SelectedNode))
                    If iExpanderIndex < 0 Then
                        MsgBox("ありえない")
                        Exit Sub
                    End If
                    '---
                    Dim pathRx As String = IO.Path.Combine(IO.Path.Combine(cmbSelBackupSet.Text, "RI"), Environment.UserName)
                    '--- バックアップ先チェック
                    If DoCheckMedia(_mode, _SetPath, pathRx, _SettingMainPC, _SeparateSettingsPC(cmbSelBackupSet.SelectedIndex), _SettingMain, _SeparateSettings(0), iExpanderIndex, _onedayPassword) = False Then
                        Exit Sub
                    End If
                    '---
                    If MessageBox.Show(Me, "リストアを実行しますか？", "AirBack 確認", MessageBoxButtons.OKCancel, MessageBoxIcon.Question) = DialogResult.Cancel Then
                        Exit Sub
                    End If
                    '---
                    Dim grantAcl As Boolean = _isDomain
                    ' Restoring access rights is offered only in domain mode, with No as the
                    ' default button; outside domain mode grantAcl stays False and no question is
                    ' asked.
                    If _isDomain = True Then
                        If MessageBox.Show(Me, "アクセス権をリストアしますか？", "AirBack 確認", MessageBoxButtons.YesNo, MessageBoxIcon.Question, MessageBoxDefaultButton.Button2) = DialogResult.No Then
                            grantAcl = False
                        End If
                    End If
                    '--- リスト作成
                    Dim clsList As New clsListForRestoreOrDelete()
                    Dim retMakeList As enmRetMakeList = enmRetMakeList.NG
                    Dim cntD As Long = 0
                    Dim cntF As Long = 0
                    '---
                    retMakeList = MakeListOfRestore(GetMainIndex(_SettingMain, cmbSelBackupSet.Text), _SeparateSettingsPC(cmbSelBackupSet.SelectedIndex).tSetting(iExpanderIndex).logPrefix, rdbRestoreSelect2.Checked, TreeViewRestore.SelectedNode.Tag.ToString, txtRestoreFolderPath.Text, ListViewRestore, clsList.list, cntF, cntD)
                    ' Cancel, failure, a missing destination share and an empty list each dispose
                    ' the list holder and stop before any logging or restore work.
                    If retMakeList = enmRetMakeList.CANCEL Or retMakeList = enmRetMakeList.NG Then
                        If Not (clsList Is Nothing) Then
                            clsList.Dispose()
                        End If
                        Exit Sub
                    ElseIf retMakeList = enmRetMakeList.NOSHARE Then
                        MessageBox.Show(Me, "リストア先の共有フォルダが存在しません。", "AirBack 注意", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                        If Not (clsList Is Nothing) Then
                            clsList.Dispose()
                        End If
                        Exit Sub
                    ElseIf clsList Is Nothing OrElse clsList.list.Count = 0 Then
                        MessageBox.Show(Me, "リストアできるものがありません。", "AirBack 注意", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                        If Not (clsList Is Nothing) Then
                            clsList.Dispose()
                        End If
                        Exit Sub
                    End If
                    '--- 
                    Select Case _mode
                        Case enmModeRestore.AirBack
                            _accessLog.WriteLog(enmLogKind.OPERATION, Now, _
                                           enmMessageLevel.INFORMATION, Me.Name, MethodBase.GetCurrentMethod.Name, 0, 0, 0, "", "リストア実行")
                        Case enmModeRestore.AirBackRestore
                            _accessLog.WriteLog(enmLogKind.OPERATION, Now, _
                                           enmMessageLevel.INFORMATION, Me.Name, MethodBase.GetCurrentMethod.Name, 0, 0, 0, "", "AirBackRestoreによるリストア実行")
                    End Select
                    '--- 
                    _RestoreOrDelete = New RestoreOrDelete(_mode, _SeparateSettings(0), Nothing)
                    ' rdbRestoreSelect1.Checked is passed so DoAction knows whether the
                    ' original-location option was chosen, together with the list, the chosen
                    ' setting and the counts from list building.
                    _RestoreOrDelete.DoAction(_LogPath, _
                                              grantAcl, _
                                              False, _
                                              RestoreOrDelete.enmActModeUI.Restore, _
                                              clsList.list, _
                                              Me.ParentForm, _
                                              cmbSelBackupSet.Text, _
                                              _SeparateSettingsPC(cmbSelBackupSet.SelectedIndex).tSetting(iExpanderIndex), _
                                              cntF, _
                                              cntD, _
                                              rdbRestoreSelect1.Checked, _
                                              False, _
                                              False, _
                                              False, _
                                              False)
                    '---
                    If Not (_RestoreOrDelete Is Nothing) Then
                        _RestoreOrDelete.Dispose()
                    End If
                    '---
                    If Not (clsList Is Nothing) Then
                        clsList.Dispose()
                    End If
                Case sender Is btnDoDelete  '--- 削除実行（削除モードがノーマル）
                    '--- 読み取り専用ファイルを削除するかどうか
                    Dim newDlgDeleteReadonly As New dlgDeleteReadonly
                    Dim deleteReadonly As Boolean = False
                    ' Yes includes read-only files and Ignore leaves them out; Cancel stops before
                    ' any list is built, and any other result keeps deleteReadonly False.
                    Select Case newDlgDeleteReadonly.ShowDialog(Me)
                        Case DialogResult.Yes
                            deleteReadonly = True
                        Case DialogResult.Ignore
                            deleteReadonly = False
                        Case DialogResult.Cancel
                            Exit Sub
                    End Select
                    '---
                    newDlgDeleteReadonly.Dispose()
                    '--- リスト作成
                    Dim clsList As New clsListForRestoreOrDelete()
                    Dim retMakeList As enmRetMakeList = enmRetMakeList.NG
                    Dim cntD As Long = 0
                    Dim cntF As Long = 0
                    '---
                    retMakeList = MakeDeleteList(TreeViewRestore.SelectedNode.Tag.ToString, ListViewRestore, clsList.list, cntF, cntD)
                    If retMakeList = enmRetMakeList.CANCEL Or retMakeList = enmRetMakeList.NG Then
                        Exit Sub
                    ElseIf clsList Is Nothing OrElse clsList.list.Count = 0 Then
                        MessageBox.Show(Me, "削除できるものがありません。", "AirBack 注意", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                        Exit Sub
                    End If
                    '--- 
                    _accessLog.WriteLog(enmLogKind.OPERATION, Now, _
                                        enmMessageLevel.INFORMATION, Me.Name, MethodBase.GetCurrentMethod.Name, 0, 0, 0, "", "ノーマル削除実行")
                    '--- 
                    _RestoreOrDelete = New RestoreOrDelete(_mode, _SeparateSettings(0), Nothing)
                    ' Delete passes setting 0 of the selected set rather than the root's setting
                    ' index.
                    Dim iExpanderIndex As Integer = 0
                    _RestoreOrDelete.DoAction(_LogPath, _
                                              False, _
                                              False, _
                                              RestoreOrDelete.enmActModeUI.Delete, _
                                              clsList.list, _
                                              Me.ParentForm, _
                                              cmbSelBackupSet.Text, _
                                              _SeparateSettingsPC(cmbSelBackupSet.SelectedIndex).tSetting(iExpanderIndex), _
                                              cntF, _
                                              cntD, _
                                              True, _
                                              deleteReadonly, _
                                              False, _
                                              False, _
                                              False)
                    '---
                    If Not (_RestoreOrDelete Is Nothing) Then
                        _RestoreOrDelete.Dispose()
                    End If
                    '---
                    If Not (clsList Is Nothing) Then
                        clsList.Dispose()
                    End If
                    '--- リストビュー更新
                    DispFileAndFolder(TreeViewRestore.SelectedNode, ListViewRestore, "")
                    '--- 再度チェックボックスをつける
                    Dim selectedNode As TreeNode = TreeViewRestore.SelectedNode
                    Dim isExpanded As Boolean = TreeViewRestore.SelectedNode.IsExpanded
                    ' Assigning the already selected node would not raise AfterSelect, so the
                    ' selection is cleared first, and reselecting then refreshes the labels and
                    ' list. The collapse and re-expand rebuild the children through AfterExpand,
                    ' so deleted folders also leave the tree.
                    TreeViewRestore.SelectedNode = Nothing
                    TreeViewRestore.SelectedNode = selectedNode
                    TreeViewRestore.SelectedNode.Collapse()
                    If isExpanded = True Then
                        TreeViewRestore.SelectedNode.Expand()
                    End If
                    '---
                    _accessLog.WriteLog(enmLogKind.OPERATION, Now, _
                                        enmMessageLevel.INFORMATION, Me.Name, MethodBase.GetCurrentMethod.Name, 0, 0, 0, "", "削除実行されました。")
            End Select
        Catch ex As Exception
            _accessLog.WriteLog(enmLogKind.OPERATION, Now, _
                        enmMessageLevel.Err, Me.Name, MethodBase.GetCurrentMethod.Name, 0, 0, 0, "", ex.Message)
            MessageBox.Show(Me, MethodBase.GetCurrentMethod.ReflectedType.Name & ":" & MethodBase.GetCurrentMethod.Name & vbCrLf & ex.Message, "AirBack エラー", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub

    ''' <summary>
    ''' Returns the position of the backup folder in tSeparateFile, compared case-insensitively, or
    ''' -1; once ReadConfigOnlyOne has reduced the settings to the matching entry, a match is at 0.
    ''' </summary>
    Private Function GetMainIndex(ByVal tSettingMain As clsSettingMain, _
                                  ByVal pathBackup As String) As Integer
        Try
            For ii As Integer = 0 To tSettingMain.tSeparateFile.Count - 1
                If tSettingMain.tSeparateFile(ii).BackupToFolder.ToLower = pathBackup.ToLower Then
                    Return ii
                End If
            Next
            Return -1
        Catch ex As Exception
            Throw New ApplicationException(ex.Message & vbCrLf & MethodBase.GetCurrentMethod.Name)
        End Try
    End Function

#End Region

#Region "サブルーチン"
    '<summary>
    ' nodeTopを渡すと指定フォルダの２階目層まで作る
    '</summary>
    '<param name="nodeTop"></param>
    '<remarks></remarks>
    Private Sub DispNodeUnderTwoHierarchy(ByVal nodeTop As TreeNode, _
                                          Optional ByVal sharepoint As String = "", _
                                          Optional ByVal isSameView As Boolean = False)
        ' Replaces nodeTop's children with its subfolders, each carrying its own subfolders, so
        ' the tree knows one level ahead which folders can expand. An empty Tag leaves nodeTop
        ' childless. Access denied below a child skips that child, and at the top it stops
        ' silently. Other errors are logged with the folder last touched, not rethrown.
        Dim dir As String = ""
        Try
            '---
            Dim nodTmp As TreeNode = nodeTop
            Dim aryTmp() As typNodeExpand = Nothing
            '--- 最初に既に取得している情報を残す
            If isSameView = True Then
                ' With zero children, ReDim gives an empty array and no state is remembered.
                ReDim aryTmp(nodTmp.Nodes.Count - 1)
                For ii As Integer = 0 To nodTmp.Nodes.Count - 1
                    aryTmp(ii).isExpand = nodTmp.Nodes(ii).IsExpanded
                    aryTmp(ii).path = nodTmp.Nodes(ii).Name
                Next
            End If
            ' Children are removed before the Tag check, so a node whose backup folder is gone
            ' shows no stale entries.
            nodTmp.Nodes.Clear()
            If nodeTop.Tag.ToString = "" Then   '--- 存在しない場合
                Exit Sub
            End If
            '--- 
            dir = nodeTop.Tag.ToString
            '--- 
            Dim dirInfo As New System.IO.DirectoryInfo(AddFolderSlash(nodeTop.Tag.ToString))
            '--- 存在チェック
            If Not (dirInfo.Exists) Then
                Exit Sub
            End If
            '---
            Dim dirInfo2 As System.IO.DirectoryInfo
            '--- 一階層目
            For Each dirInfo2 In dirInfo.GetDirectories()
                dir = dirInfo2.FullName
                ' Example: a root Name "C:\" and subfolder "Users" give the key "C:\\Users"; the
                ' key only has to be stable and unique for Find, not a valid path.
                Dim path As String = nodeTop.Name & "\" & dirInfo2.Name
                '--- ノード追加
                With nodTmp
                    .Nodes.Add(path, dirInfo2.Name)
                    .Nodes(.Nodes.Count - 1).ImageIndex = 2
                    .Nodes(.Nodes.Count - 1).SelectedImageIndex = 2
                    .Nodes(.Nodes.Count - 1).Tag = dirInfo2.FullName
                    .Nodes(.Nodes.Count - 1).Nodes.Clear()
                    '--- 
                    Dim dirInfo3 As System.IO.DirectoryInfo
                    Try
                        '--- 二階層目
                        Dim dirInfoIn As System.IO.DirectoryInfo = New System.IO.DirectoryInfo(AddFolderSlash(dirInfo2.FullName))
                        If dirInfoIn.Exists Then
                            For Each dirInfo3 In dirInfoIn.GetDirectories()
                                .Nodes(.Nodes.Count - 1).Nodes.Add(path & "\" & dirInfo3.Name, dirInfo3.Name)
                                .Nodes(.Nodes.Count - 1).Nodes(.Nodes(.Nodes.Count - 1).Nodes.Count - 1).ImageIndex = 2
                                .Nodes(.Nodes.Count - 1).Nodes(.Nodes(.Nodes.Count - 1).Nodes.Count - 1).SelectedImageIndex = 2
                                .Nodes(.Nodes.Count - 1).Nodes(.Nodes(.Nodes.Count - 1).Nodes.Count - 1).Tag = dirInfo3.FullName
                                .Nodes(.Nodes.Count - 1).Nodes(.Nodes(.Nodes.Count - 1).Nodes.Count - 1).Nodes.Clear()
                            Next
                        End If
                    Catch ex As UnauthorizedAccessException
                        '--- 処理を継続する
                    End Try
                    '--- 
                    '--- チェック入れ直し
                    If isSameView = True AndAlso _
                        Not (aryTmp Is Nothing) Then
                        ' Matching is by Name, and Expand fires AfterExpand, which rebuilds this
                        ' child's children, so the grandchildren added just above are replaced by
                        ' a fresh two-level build.
                        For ii As Integer = 0 To aryTmp.Length - 1
                            If aryTmp(ii).path = .Nodes(.Nodes.Count - 1).Name AndAlso _
                                aryTmp(ii).isExpand = True Then
                                .Nodes(.Nodes.Count - 1).Expand()
                            End If
                        Next
                    End If
                End With
            Next
        Catch ex As UnauthorizedAccessException
            '--- 処理を継続させる
        Catch ex As Exception
            _accessLog.WriteLog(AccessLog.AccessLog.enmLogKind.OPERATION, Now, _
                                AccessLog.AccessLog.enmMessageLevel.Err, Me.Name, MethodBase.GetCurrentMethod.Name, 0, 0, 0, "", ex.Message & ":" & dir)
        End Try
    End Sub

    '<summary>
    '選択されたノードのフォルダ、ファイルを表示する
    '</summary>
    '<param name="selectedNode"></param>
    '<remarks></remarks>
    Private Sub DispFileAndFolder(ByVal selectedNode As TreeNode, _
                                  ByRef ListViewTmp As ListView, _
                                  Optional ByVal startPath As String = "")
        ' Fills ListViewTmp with the folders and then the files directly inside the selected
        ' node's backup folder. Items go into an array sized for every entry, are filled by
        ' AddItemToListView2, and are trimmed to the count actually built. They are added with one
        ' AddRange between BeginUpdate and EndUpdate. A missing or empty folder leaves the list
        ' cleared, and access denied shows a warning instead of throwing.
        Try
            '--- 表示リスト
            ListViewTmp.Items.Clear()
            '--- フォルダ存在チェック
            Dim dirInfo As New System.IO.DirectoryInfo(AddFolderSlash(selectedNode.Tag.ToString))
            If Not (dirInfo.Exists) Then
                Exit Sub
            ElseIf dirInfo.GetDirectories().Length = 0 And dirInfo.GetFiles.Length = 0 Then
                ListViewTmp.Items.Clear()
                Exit Sub
            End If
            '---
            Dim cntDisp As Integer = 0
            Dim listHandle As New List(Of IntPtr)
            '--- 表示アイテム作製
            Dim IndexSkip As Integer = 0
            ' Example: 3 subfolders and 5 files give 8 slots; if one folder is rejected, cntDisp
            ' ends at 7 and the array is resized to 7 before display.
            Dim dispItems(dirInfo.GetDirectories().Length + dirInfo.GetFiles.Length - 1) As ListViewItem
            '---
            Dim dirFolder As System.IO.DirectoryInfo
            For Each dirFolder In dirInfo.GetDirectories
                ' Folders whose names appear in RejectFolderName, and folders with the dated
                ' restore output folder name, are left out; both tests ignore case.
                For Each RejectFolderName As String In _SettingMain.RejectFolderName
                    If RejectFolderName.ToLower = dirFolder.Name.ToLower Then
                        IndexSkip += 1
                        ' GoTo PassPath jumps to the label at the end of the outer loop body and
                        ' skips this folder, where Exit For would only leave the inner loop.
                        GoTo PassPath
                    End If
                Next
                '--- AirBackFSリストアならば、スキップ
                If dirFolder.Name.ToLower = ("AirBackFSリストア").ToLower Then
                    IndexSkip += 1
                    GoTo PassPath
                End If
                '---
                If AddItemToListView2(False, dirFolder.FullName, dirFolder.LastWriteTime, dispItems, ImageListForIcon, listHandle, cntDisp) = False Then
                    IndexSkip += 1
                End If
                ' Stops once every slot is used, because entries created after the count was taken
                ' would not fit in the array.
                If cntDisp >= dispItems.Length Then
                    GoTo OK
                End If
PassPath:
            Next
            '--- ファイル
            Dim dirFiles As System.IO.FileInfo
            For Each dirFiles In dirInfo.GetFiles
                If AddItemToListView2(False, dirFiles.FullName, dirFiles.LastWriteTime, dispItems, ImageListForIcon, listHandle, cntDisp) = False Then
                    IndexSkip += 1
                End If
                If cntDisp >= dispItems.Length Then
                    Exit For
                End If
            Next
            '---
OK:
            '--- 登録済みの件数に合わせる
            If dispItems.Length <> cntDisp Then
                ' A zero count resizes to an empty array, which the check below skips, leaving the
                ' list cleared.
                Array.Resize(dispItems, cntDisp)
            End If
            '---
            If Not (dispItems Is Nothing) AndAlso dispItems.Length > 0 Then
                ListViewTmp.BeginUpdate()
                ListViewTmp.Items.Clear()
                ListViewTmp.Items.AddRange(dispItems)
                ListViewTmp.EndUpdate()
            End If
            '---
            dispItems = Nothing
        Catch ex As UnauthorizedAccessException
            _accessLog.WriteLog(AccessLog.AccessLog.enmLogKind.OPERATION, Now, _
                        AccessLog.AccessLog.enmMessageLevel.Err, Me.Name, MethodBase.GetCurrentMethod.Name, 0, 0, 0, "", ex.Message)
            MessageBox.Show(Me, "アクセス権が無いので、このフォルダにはアクセスできません。", "AirBack 警告", MessageBoxButtons.OK, MessageBoxIcon.Warning)
        Catch ex As Exception
            _accessLog.WriteLog(AccessLog.AccessLog.enmLogKind.OPERATION, Now, _
                        AccessLog.AccessLog.enmMessageLevel.Err, Me.Name, MethodBase.GetCurrentMethod.Name, 0, 0, 0, "", ex.Message)
            Throw New ApplicationException(ex.Message & vbCrLf & MethodBase.GetCurrentMethod.Name)
        End Try
    End Sub

    '<summary>
    'リストア用リストを作成する
    '</summary>
    '<param name="FolderFrom">From元</param>
    '<param name="FolderTo">To先</param>
    '<param name="ListViewTmp"></param>
    '<returns>作成結果</returns>
    '<remarks></remarks>
    Private Function MakeListOfRestore(ByVal indexMain As Integer, _
                                       ByVal keyLog As String, _
                                       ByVal IsTemporaryFolder As Boolean, _
                                       ByVal FolderFrom As String, _
                                       ByVal FolderTo As String, _
                                       ByVal ListViewTmp As ListView, _
                                       ByRef lstRestore As List(Of String), _
                                       ByRef cntF As Long, _
                                       ByRef cntD As Long) As enmRetMakeList
        ' Builds the restore list from the checked list items. Each file becomes one entry
        ' "settings index|key|source type name|file-or-folder code|backup path|destination", and
        ' AddRestoreList expands each checked folder into entries for itself and everything below
        ' it. The destination depends on free-folder mode and on the source type (LD, NP or SP). A
        ' looping progress dialog is closed in Finally. Cancel clears the list and returns CANCEL,
        ' and exceptions are logged and return NG.
        Dim pd As New ProgressDialog()
        pd.SetLoop = True
        '---
        Try
            lstRestore.Clear()
            '--- 対象の種類
            Dim eRX77SourceType As enmRX77SourceType = enmRX77SourceType.LD
            '---
            If lblKindFolder.Text.StartsWith("\\") Then
                ' A UNC root gives NP, or SP when chbMyShare is ticked, and chbNetworkDrive forces
                ' NP even for a drive-letter root. Example: root "\\host\share" with chbMyShare
                ' ticked gives SP, and root "D:\" with chbNetworkDrive ticked gives NP.
                eRX77SourceType = enmRX77SourceType.NP
                '---
                If chbMyShare.Checked = True Then
                    eRX77SourceType = enmRX77SourceType.SP
                End If
            End If
            If chbNetworkDrive.Checked = True Then
                eRX77SourceType = enmRX77SourceType.NP
            End If
            '--- 世代まで
            Dim TargetBaseGen As String = GetTargetBase(eRX77SourceType, cmbSelBackupSet.Text) & GetGenerationString()
            ' TargetBaseGen is the type's base plus the two-digit generation, e.g.
            ' "...\RI\$AFS\LD\" + "00". After both are normalized with ToYenPath, FolderFrom loses
            ' that prefix and becomes relative, so a Tag ending "\LD\00\C\Users" leaves "C\Users".
            ' trgBaseNotGen stays empty.
            Dim trgBaseNotGen As String = ""
            '--- 起点
            FolderFrom = ToYenPath(FolderFrom).Replace(ToYenPath(TargetBaseGen) & "\", "")
            '--- ループ処理
            pd.Title = "リストア一覧の作成中..."
            pd.Show(Me.ParentForm)
            pd.TopMost = True
            '---
            For Each itemLv As ListViewItem In ListViewTmp.Items
                If pd.Canceled Then
                    lstRestore.Clear()
                    Return enmRetMakeList.CANCEL
                ElseIf itemLv.Checked = False Then
                    Continue For
                End If
                '--- From元、Path変数初期化
                Dim pathFrom As String = ""
                Dim PathTo As String = ""
                ' Because FolderFrom is relative, the backup source is rebuilt under TargetBaseGen
                ' with the item name appended, e.g. "...\LD\00\C\Users\docs".
                pathFrom = IO.Path.Combine(IO.Path.Combine(TargetBaseGen, FolderFrom), itemLv.Text)
                Select Case True
                    Case IO.Directory.Exists(AddFolderSlash(pathFrom))   '--- Directoryか？
                        '--- Directoryリスト作製
                        Dim StartPathTo As String = ""
                        Dim StartPathDE As String = ""
                        ' In free-folder mode StartPathDE is the checked folder's parent, so the
                        ' checked folder itself is recreated under FolderTo. Otherwise StartPathDE
                        ' is set so that AddRestoreList can turn the remaining path into the
                        ' source location.
                        If IsTemporaryFolder Then
                            StartPathTo = FolderTo
                            StartPathDE = IO.Path.GetDirectoryName(pathFrom)

                        Else
                            Select Case eRX77SourceType
                                Case enmRX77SourceType.LD
                                    StartPathDE = TargetBaseGen
                                Case enmRX77SourceType.SP
                                    StartPathDE = FolderFrom
                                Case enmRX77SourceType.NP
                                    StartPathDE = "\\" & FolderFrom
                            End Select
                        End If
                        '-- 
                        If AddRestoreList(indexMain, keyLog, eRX77SourceType, TargetBaseGen, IsTemporaryFolder, StartPathDE, pathFrom, StartPathTo, lstRestore, pd, cntF, cntD) = enmRetMakeList.CANCEL Then
                            Return enmRetMakeList.CANCEL
                        End If
                    ' Anything that is not a directory is handled as a file and is added only if
                    ' it still exists in the backup, so items that vanished after display are
                    ' skipped without an entry or count.
                    Case Else
                        '---
                        If IsTemporaryFolder Then
                            PathTo = FolderTo
                        Else
                            Select Case eRX77SourceType
                                Case enmRX77SourceType.LD
                                    ' Example: FolderFrom "C\Users" stays "C\Users", then "\" is
                                    ' added and ":" inserted after the drive letter to give
                                    ' "C:\Users\"; a drive root "C" gives "C:\".
                                    PathTo = IO.Path.Combine(trgBaseNotGen, FolderFrom.Replace(TargetBaseGen, ""))
                                    If PathTo.Substring(0, 1) = "\" Then
                                        PathTo = PathTo.Remove(0, 1)
                                    End If
                                    If IO.Path.DirectorySeparatorChar <> "\"c Then
                                        '--- Mono: ルートの「/」を除いたパス（ChangeShareToBackupPath）なので戻す
                                        PathTo = "\" & PathTo
                                    ElseIf (PathTo & "\").Substring(1, 1) = "\" Then
                                        PathTo = (PathTo & "\").Insert(1, ":")
                                    End If
                                Case enmRX77SourceType.SP
                                    ' For SP the host is the first segment of the root label:
                                    ' "\\host\share" becomes ["host","share"], giving "\\host\" +
                                    ' FolderFrom.
                                    Dim listSP() As String = Split(lblKindFolder.Text.Replace("\\", ""), "\")
                                    PathTo = "\\" & IO.Path.Combine(listSP(0), FolderFrom)     '--- 相対パス
                                Case enmRX77SourceType.NP
                                    ' For NP, FolderFrom already begins with the host, so
                                    ' prefixing "\\" rebuilds the UNC path.
                                    PathTo = "\\" & FolderFrom
                            End Select
                        End If
                        '--- ファイル存在チェック
                        If IO.File.Exists(pathFrom) Then
                            '--- 
                            PathTo = IO.Path.Combine(PathTo, itemLv.Text)
                            '---
                            lstRestore.Add(indexMain & "|" & GetKeyHead(eRX77SourceType) & keyLog & "|" & eRX77SourceType.ToString & "|" & enmFolderOrFile.File & "|" & pathFrom & "|" & PathTo)
                            '---
                            cntF += 1
                            pd.CountUp()
                            pd.Message = "リストアリスト作成中... " & pd.Total.ToString
                        End If
                End Select
            Next
            Return enmRetMakeList.OK
        Catch ex As Exception
            _accessLog.WriteLog(AccessLog.AccessLog.enmLogKind.OPERATION, Now, _
                        AccessLog.AccessLog.enmMessageLevel.Err, Me.Name, MethodBase.GetCurrentMethod.Name, 0, 0, 0, "", ex.Message)
            Return enmRetMakeList.NG
        Finally
            If Not (pd Is Nothing) Then
                pd.Close()
            End If
        End Try
    End Function

    ''' <summary>
    ''' Returns the two-letter prefix that, joined with the setting's logPrefix, forms the second
    ''' field of every restore entry; any other value gives "".
    ''' </summary>
    Private Function GetKeyHead(ByVal eRX77SourceType As enmRX77SourceType) As String
        Select Case eRX77SourceType
            Case enmRX77SourceType.LD
                Return "LD"
            Case enmRX77SourceType.NP
                Return "NP"
            Case enmRX77SourceType.SP
                Return "SP"
            Case Else
                Return ""
        End Select
    End Function

    '<summary>
    '削除用リスト作製ハンドラ
    '</summary>
    '<param name="basePath"></param>
    '<param name="ListViewTmp"></param>
    '<param name="lstMake"></param>
    '<returns></returns>
    '<remarks></remarks>
    Private Function MakeDeleteList(ByVal basePath As String, _
                                    ByVal ListViewTmp As ListView, _
                                    ByRef lstMake As List(Of String), _
                                    ByRef cntF As Long, _
                                    ByRef cntD As Long) As enmRetMakeList
        ' Builds the delete list for the checked list items of the current generation. Files
        ' become "|code|path" entries, and MakeListOfDelete expands folders so their contents come
        ' before the folder entry. The source type is chosen from the root label and chbMyShare. A
        ' non-OK folder result clears the list and is returned; cancel returns CANCEL with an
        ' empty list, and exceptions return NG. The progress dialog is closed in Finally.
        Dim pd As New ProgressDialog()
        pd.SetLoop = True
        '---
        Try
            '---
            pd.Title = "削除一覧の作成中..."
            pd.Show(Me.ParentForm)
            pd.TopMost = True
            Dim eRX77SourceType As enmRX77SourceType = enmRX77SourceType.LD
            If lblKindFolder.Text.StartsWith("\\") Then
                eRX77SourceType = enmRX77SourceType.NP
                If chbMyShare.Checked = True Then
                    eRX77SourceType = enmRX77SourceType.SP
                End If
            End If
            '--- 世代まで
            Dim TargetBaseGen As String = GetTargetBase(eRX77SourceType, cmbSelBackupSet.Text) & GetGenerationString()
            '--- 
            Dim pathMake As String = ""
            '--- ループ処理
            For Each itemLv As ListViewItem In ListViewTmp.Items
                If pd.Canceled Then
                    lstMake.Clear()
                    Return enmRetMakeList.CANCEL
                ElseIf itemLv.Checked = False Then
                    Continue For
                End If
                '--- 
                pathMake = IO.Path.Combine(IO.Path.Combine(TargetBaseGen, basePath), itemLv.Text)
                '---
                Select Case True
                    ' basePath is the node's Tag, an absolute path, so Path.Combine discards
                    ' TargetBaseGen and pathMake is just the Tag plus the item name.
                    Case System.IO.Directory.Exists(AddFolderSlash(pathMake))   '--- Dir
                        Dim ret As enmRetMakeList = MakeListOfDelete(pathMake, lstMake, pd, Me.ParentForm, cntF, cntD)
                        If ret = enmRetMakeList.OK Then
                            '--- DoNothing
                        Else
                            lstMake.Clear()
                            Return ret
                        End If
                    Case IO.File.Exists(pathMake)       '--- File
                        ' The first field is left empty here, while restore entries begin with the
                        ' settings index.
                        lstMake.Add("|" & enmFolderOrFile.File & "|" & pathMake)
                        cntF += 1
                        pd.CountUp()
                        pd.Message = "削除リスト作成中... " & pd.Total.ToString
                End Select
            Next
            Return enmRetMakeList.OK
        Catch ex As Exception
            _accessLog.WriteLog(AccessLog.AccessLog.enmLogKind.OPERATION, Now, _
                        AccessLog.AccessLog.enmMessageLevel.Err, Me.Name, MethodBase.GetCurrentMethod.Name, 0, 0, 0, "", ex.Message)
            Return enmRetMakeList.NG
        Finally
            If Not (pd Is Nothing) Then
                pd.Close()
            End If
        End Try
    End Function

    '<summary>
    '削除用リスト作製ハンドラ（MakeDeleteListを再帰的により細かに作る）
    '</summary>
    '<param name="pathDel"></param>
    '<param name="lstDelete"></param>
    '<returns></returns>
    '<remarks></remarks>
    Private Function MakeListOfDelete(ByVal pathDel As String, _
                                      ByRef lstDelete As List(Of String), _
                                      ByVal pd As ProgressDialog, _
                                      ByVal frmOwner As Form, _
                                      ByRef cntF As Long, _
                                      ByRef cntD As Long) As enmRetMakeList
        ' Adds every file and subfolder under pathDel through MakeDeleteItem and then pathDel
        ' itself, so the folder entry comes after all of its contents. CANCEL and NG from the walk
        ' are passed back without adding the folder, and exceptions are logged and return NG.
        Try
            Dim ret As enmRetMakeList
            ret = MakeDeleteItem(pathDel, pd, lstDelete, cntF, cntD)
            If ret = enmRetMakeList.CANCEL Then
                Return enmRetMakeList.CANCEL
            ElseIf ret = enmRetMakeList.NG Then
                Return enmRetMakeList.NG
            End If
            '---
            lstDelete.Add("|" & enmFolderOrFile.Folder & "|" & pathDel)
            '---
            cntD += 1
            pd.CountUp()
            pd.Message = "削除リスト作成中... " & pd.Total.ToString
            '---
            Return enmRetMakeList.OK
        Catch ex As Exception
            _accessLog.WriteLog(AccessLog.AccessLog.enmLogKind.OPERATION, Now, _
                                AccessLog.AccessLog.enmMessageLevel.Err, MethodBase.GetCurrentMethod.Name, MethodBase.GetCurrentMethod.Name, 0, 0, 0, "", ex.Message)
            Return enmRetMakeList.NG
        End Try
    End Function

    '<summary>
    'MakeListOfDeleteが呼ぶサブルーチン
    '</summary>
    '<param name="dirInfo"></param>
    '<param name="pathRoot"></param>
    '<param name="lstDelete"></param>
    '<remarks></remarks>
    Private Function MakeDeleteItem(ByVal pathRoot As String, _
                                    ByVal pd As ProgressDialog, _
                                    ByRef lstDelete As List(Of String), _
                                    ByRef cntF As Long, _
                                    ByRef cntD As Long) As enmRetMakeList
        ' Post-order walk: the files of pathRoot come first, then for each subfolder its whole
        ' content recursively, followed by the subfolder entry. Example: folder A holding a.txt
        ' and B\b.txt yields a.txt, b.txt, B, and MakeListOfDelete then appends A. Cancel is
        ' checked before each file and folder, and the first non-OK child result is returned at
        ' once.
        Try
            '--- まずはファイルのみ取得する
            Dim dirInfo As New System.IO.DirectoryInfo(AddFolderSlash(pathRoot))
            '--- ファイル
            Dim dirFiles As System.IO.FileInfo
            For Each dirFiles In dirInfo.GetFiles
                If pd.Canceled Then
                    Return enmRetMakeList.CANCEL
                End If
                lstDelete.Add("|" & enmFolderOrFile.File & "|" & dirFiles.FullName)
                '---
                cntF += 1
                pd.CountUp()
                pd.Message = "削除リスト作成中... " & pd.Total.ToString
            Next
            '--- 次にディレクトリ
            Dim dirChild As System.IO.DirectoryInfo
            For Each dirChild In dirInfo.GetDirectories
                If pd.Canceled Then
                    Return enmRetMakeList.CANCEL
                End If
                Dim retChild As enmRetMakeList = MakeDeleteItem(dirChild.FullName, pd, lstDelete, cntF, cntD)
                If retChild <> enmRetMakeList.OK Then Return retChild
                lstDelete.Add("|" & enmFolderOrFile.Folder & "|" & dirChild.FullName)
                '---
                cntD += 1
                pd.CountUp()
                pd.Message = "削除リスト作成中... " & pd.Total.ToString
            Next
            '---
            Return enmRetMakeList.OK
        Catch ex As Exception
            _accessLog.WriteLog(AccessLog.AccessLog.enmLogKind.OPERATION, Now, _
                        AccessLog.AccessLog.enmMessageLevel.Err, MethodBase.GetCurrentMethod.Name, MethodBase.GetCurrentMethod.Name, 0, 0, 0, "", ex.Message)
            Return enmRetMakeList.NG
        End Try
    End Function

    '<summary>
    'リストア用リストを作る
    '</summary>
    '<param name="StartPath">開始起点</param>
    '<returns></returns>
    '<remarks></remarks>
    Private Function AddRestoreList(ByVal indexMain As Integer, _
                                    ByVal keyLog As String, _
                                    ByVal eRX77SourceType As enmRX77SourceType, _
                                    ByVal TargetBaseGen As String, _
                                    ByVal IsTemporaryFolder As Boolean, _
                                    ByVal StartPathDE As String, _
                                    ByVal StartPath As String, _
                                    ByVal ToRestore As String, _
                                    ByRef lstRestore As List(Of String), _
                                    ByVal pd As ProgressDialog, _
                                    ByRef cntF As Long, _
                                    ByRef cntD As Long) As enmRetMakeList
        ' Adds StartPath as a folder entry, then recurses into its subfolders, then adds its
        ' files, so every folder entry precedes its contents. StartPath's destination is its path
        ' below StartPathDE prefixed by ToRestore; outside free-folder mode ToRestore is empty and
        ' the source type decides how the path is rebuilt. A missing StartPath returns NG. Cancel
        ' clears the list and returns CANCEL. Exceptions are logged and return NG.
        Try
            '--- 開始点
            Dim dirInfo As New System.IO.DirectoryInfo(AddFolderSlash(StartPath))
            '--- 存在チェック
            If Not (dirInfo.Exists) Then
                Return enmRetMakeList.NG
            End If
            '--- 
            Dim PathFrom As String = ToYenPath(StartPath).Replace(ToYenPath(StartPathDE), "")
            If PathFrom.StartsWith("\") Then
                PathFrom = PathFrom.Substring(1, PathFrom.Length - 1)
            End If
            PathFrom = IO.Path.Combine(ToRestore, PathFrom)
            '---
            '--- フォルダかファイルか、パスをどうするかで条件がおおきく異なる
            If Not (IsTemporaryFolder) Then
                Select Case eRX77SourceType
                    Case enmRX77SourceType.LD
                        '--- ドライブ追記処理
                        If IO.Path.DirectorySeparatorChar <> "\"c Then
                            '--- Mono: ルートの「/」を戻す
                            PathFrom = "\" & PathFrom
                        Else
                            ' A colon goes after the drive letter: "C\Users\docs" becomes
                            ' "C:\Users\docs".
                            PathFrom = PathFrom.Substring(0, 1) & ":" & PathFrom.Substring(1, PathFrom.Length - 1)
                        End If
                    Case enmRX77SourceType.SP
                        ' For SP the backup prefix is removed, e.g. "...\SP\00\share\dir" gives
                        ' "\share\dir", and the local machine name is put in front to form a UNC
                        ' path.
                        PathFrom = StartPath.Replace(TargetBaseGen, "")
                        '--- _SeparateSettingsPC(0) はローカルのためOK
                        PathFrom = "\\" & My.Computer.Name & PathFrom
                    Case enmRX77SourceType.NP
                        ' For NP the remainder "\host\share\dir" gets a second leading backslash
                        ' when its second character is not one, giving "\\host\share\dir".
                        PathFrom = StartPath.Replace(TargetBaseGen, "")
                        '--- 強制パス追加
                        If PathFrom.Substring(1, 1) <> "\" Then
                            PathFrom = "\" & PathFrom
                        End If
                End Select
            End If
            '--- 
            lstRestore.Add(indexMain & "|" & GetKeyHead(eRX77SourceType) & keyLog & "|" & eRX77SourceType.ToString & "|" & enmFolderOrFile.Folder & "|" & StartPath & "|" & PathFrom)
            cntD += 1
            pd.CountUp()
            pd.Message = "リストアリスト作成中... " & pd.Total.ToString
            '--- 
            Dim dirChild As System.IO.DirectoryInfo
            '---
            For Each dirChild In dirInfo.GetDirectories
                If pd.Canceled Then
                    lstRestore.Clear()
                    Return enmRetMakeList.CANCEL
                End If
                '--- 再帰的検索
                If AddRestoreList(indexMain, keyLog, eRX77SourceType, TargetBaseGen, IsTemporaryFolder, StartPathDE, dirChild.FullName, ToRestore, lstRestore, pd, cntF, cntD) = enmRetMakeList.CANCEL Then
                    ' Only CANCEL is passed up; an NG from one subfolder leaves its siblings and
                    ' this folder's files to be processed.
                    Return enmRetMakeList.CANCEL
                End If
            Next
            '--- ファイル
            Dim PathTo As String
            Dim tmpPath As String
            Dim dirFiles As System.IO.FileInfo
            '---
            For Each dirFiles In dirInfo.GetFiles
                If pd.Canceled Then
                    lstRestore.Clear()
                    Return enmRetMakeList.CANCEL
                End If
                '--- 一時フォルダならば、ToRestore + 起点のパス
                If IsTemporaryFolder Then
                    ' In free-folder mode each file goes under ToRestore plus its folder's path
                    ' below StartPathDE; otherwise it goes under the destination computed above
                    ' for this folder.
                    tmpPath = ToYenPath(StartPath).Replace(ToYenPath(StartPathDE), "")
                    If tmpPath.StartsWith("\") Then
                        tmpPath = tmpPath.Substring(1, tmpPath.Length - 1)
                    End If
                    PathTo = IO.Path.Combine(IO.Path.Combine(ToRestore, tmpPath), dirFiles.Name)
                Else
                    PathTo = IO.Path.Combine(PathFrom, dirFiles.Name)
                End If
                '---
                lstRestore.Add(indexMain.ToString & "|" & GetKeyHead(eRX77SourceType) & keyLog & "|" & eRX77SourceType.ToString & "|" & enmFolderOrFile.File & "|" & dirFiles.FullName & "|" & PathTo)
                cntF += 1
                pd.CountUp()
                pd.Message = "リストアリスト作成中... " & pd.Total.ToString
            Next
            Return enmRetMakeList.OK
        Catch ex As Exception
            _accessLog.WriteLog(AccessLog.AccessLog.enmLogKind.OPERATION, Now, _
                        AccessLog.AccessLog.enmMessageLevel.Err, "modCommon", MethodBase.GetCurrentMethod.Name, 0, 0, 0, "", ex.Message)
            Return enmRetMakeList.NG
        End Try
    End Function

    ''' <summary>
    ''' Builds the backup root for one source type. A trailing "\" on the backup folder is dropped,
    ''' then "\RI\$AFS\", the type name and a closing "\" are added. Example: "E:\Bk\" with LD gives
    ''' "E:\Bk\RI\$AFS\LD\". Callers append GetGenerationString right after, relying on that closing
    ''' separator. Other types and any exception give "".
    ''' </summary>
    Private Function GetTargetBase(ByVal eRX77Source As enmRX77SourceType, _
                                   ByVal BackupFolder As String) As String
        Try
            If BackupFolder.EndsWith("\") Then
                BackupFolder = BackupFolder.Substring(0, BackupFolder.Length - 1)
            End If
            '---
            Dim TargetBase As String = BackupFolder & "\" & "RI" & "\" & "$AFS"
            '--- 
            Select Case eRX77Source
                Case enmRX77SourceType.LD
                    Return TargetBase & "\" & "LD" & "\"
                Case enmRX77SourceType.NP
                    Return TargetBase & "\" & "NP" & "\"
                Case enmRX77SourceType.SP
                    Return TargetBase & "\" & "SP" & "\"
                Case Else
                    Return ""
            End Select
        Catch ex As Exception
            Return ""
        End Try
    End Function

    ''' <summary>
    ''' Climbs to the root node and returns its source path through GetRealPath; a Nothing node
    ''' throws, and the error is rethrown as ApplicationException.
    ''' </summary>
    Private Function GetRootNodeText(ByVal nodeChk As TreeNode) As String
        Try
            Dim nodeTop As TreeNode
            Dim nodeTmp As TreeNode
            '---
            nodeTop = nodeChk
            nodeTmp = Nothing
            While True
                nodeTmp = nodeTop.Parent
                If nodeTmp Is Nothing Then
                    Exit While
                End If
                nodeTop = nodeTmp
            End While
            '--- 
            Return GetRealPath(nodeTop.Text)
        Catch ex As Exception
            Throw New ApplicationException(ex.Message & vbCrLf & MethodBase.GetCurrentMethod.Name)
        End Try
    End Function

    '<summary>
    '文字列が共有かローカルディスクか
    '</summary>
    '<param name="pathSrc"></param>
    '<returns></returns>
    '<remarks></remarks>
    Private Function GetRealPath(ByVal pathSrc As String) As String
        ' Turns a root label back into its source path by removing the 共有< or ローカルディスク< prefix and
        ' the ">" characters, so a bare drive such as "C:" gets "\" and matches BackupObject
        ' values like "C:\". Text with neither prefix yields "", and so does any exception.
        Try
            Dim retPath As String = ""
            If pathSrc.IndexOf("共有<") >= 0 Then
                retPath = Replace(pathSrc, "共有<", "", 1)
                retPath = Replace(retPath, ">", "", 1)
            End If
            If pathSrc.IndexOf("ローカルディスク<") >= 0 Then
                retPath = Replace(pathSrc, "ローカルディスク<", "", 1)
                retPath = Replace(retPath, ">", "", 1)
            End If
            If retPath.EndsWith(":") Then
                retPath = retPath & "\"
            End If
            '---
            Return retPath
        Catch ex As Exception
            Return ""
        End Try
    End Function

    ''' <summary>
    ''' Maps the generation label to the two-digit folder name: the latest wording gives "00", and
    ''' "3世代前" gives "03". Tags and backup bases are built from this label, so it must be updated
    ''' before the tree is rebuilt.
    ''' </summary>
    Private Function GetGenerationString() As String
        If lblGeneration.Text = "最新" Then
            Return "00"
        Else
            Dim strGen As String = lblGeneration.Text.Replace("世代前", "")
            Return CInt(strGen).ToString("00")
        End If
    End Function

    '<summary>
    '世代コントロールのリセット
    '</summary>
    '<remarks></remarks>
    Private Sub ResetControlGeneration()
        ' The -1 in lblMin and lblMax means no generation folder has been found yet. The current
        ' generation is 0 with the latest wording, and all four navigation buttons stay disabled
        ' until AfterSelect computes the range.
        lblMin.Text = "-1"
        lblCntGen.Text = "0"
        lblMax.Text = "-1"
        lblGeneration.Text = "最新"
        btnRev.Enabled = False
        btnPrev.Enabled = False
        btnNext.Enabled = False
        btnFor.Enabled = False
    End Sub

    ''' <summary>
    ''' Finds the highest two-digit generation folder under backupBase by testing 99 down to 00 and
    ''' stopping at the first hit; folders 00, 01 and 02 give 2. A hit also sets lblMin to "0" and
    ''' lblMax to that number, while no hit returns -1 and leaves the labels alone. After an
    ''' exception has been logged and shown, the function returns 0, the Integer default.
    ''' </summary>
    Private Function SetBackupGeneration(ByVal backupBase As String) As Integer
        Try

            '--- 最大世代をDirInfo 決定
            Dim result As Integer = -1
            For ii As Integer = 99 To 0 Step -1
                If IO.Directory.Exists(IO.Path.Combine(backupBase, ii.ToString("00"))) Then
                    lblMin.Text = "0"
                    lblMax.Text = ii.ToString
                    result = ii
                    Exit For
                End If
            Next
            '---
            Return result
            '-- 
        Catch ex As Exception
            _accessLog.WriteLog(AccessLog.AccessLog.enmLogKind.OPERATION, Now, _
                        AccessLog.AccessLog.enmMessageLevel.Err, Me.Name, MethodBase.GetCurrentMethod.Name, 0, 0, 0, "", ex.Message)
            MessageBox.Show(Me, MethodBase.GetCurrentMethod.ReflectedType.Name & ":" & MethodBase.GetCurrentMethod.Name & vbCrLf & ex.Message, "AirBack エラー", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Function

    ''' <summary>
    ''' Returns the index of the selected set's setting whose BackupObject equals path, ignoring
    ''' case, or -1. Callers pass the root's real path, so a root label and its setting must keep
    ''' the same text.
    ''' </summary>
    Private Function GetIndexSetting(ByVal path As String) As Integer
        Try
            For ii As Integer = 0 To _SeparateSettingsPC(cmbSelBackupSet.SelectedIndex).tSetting.Count - 1
                If path.ToLower = _SeparateSettingsPC(cmbSelBackupSet.SelectedIndex).tSetting(ii).BackupObject.ToLower Then
                    Return ii
                End If
            Next
            Return -1
        Catch ex As Exception
            Throw New ApplicationException(ex.Message & vbCrLf & _
            MethodBase.GetCurrentMethod.Name)
        End Try
    End Function

    ''' <summary>
    ''' Switching backup set empties both views, drops the backup-side settings and reloads them.
    ''' Stand-alone reads the set's own folder into the PC-level fields; otherwise they come from
    ''' _SetPath and the backup-side fields from &lt;set&gt;\RI\&lt;user name&gt;. The tree is built
    ''' only when _SeparateSettings was reloaded, and selecting the first root then fires
    ''' AfterSelect to fill the list. Errors are shown, not logged.
    ''' </summary>
    Private Sub cmbSelBackupSet_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmbSelBackupSet.SelectedIndexChanged
        Try
            '---
            TreeViewRestore.Nodes.Clear()
            ListViewRestore.Items.Clear()
            '---
            _SettingMain = Nothing
            _SeparateSettings = Nothing
            '--- 設定の再読込
            If _isStandAlone Then   '--- スタンドアローン版
                ReadConfig(cmbSelBackupSet.Text, _SettingMainPC, _SeparateSettingsPC)
            Else    '--- 最上位PC側
                '--- 設定ファイルを読み込む
                ReadConfig(_SetPath, _SettingMainPC, _SeparateSettingsPC)
                ReadConfigOnlyOne(cmbSelBackupSet.Text & "\" & "RI\" & Environment.UserName, cmbSelBackupSet.Text, _SettingMain, _SeparateSettings)
            End If
            '---
            If _SeparateSettings Is Nothing Then
                Exit Sub
            End If
            '--- treeview 初期化
            DispTreeView(TreeViewRestore)
            '--- Myshareにチェック入れる
            If TreeViewRestore.Nodes.Count > 0 Then
                If TreeViewRestore.Nodes(0) Is Nothing = False Then
                    lblKindFolder.Text = GetRealPath(TreeViewRestore.Nodes(0).Text)
                    chbMyShare.Checked = False
                    '---
                    For ii As Integer = 0 To _SeparateSettingsPC(cmbSelBackupSet.SelectedIndex).tSetting.Count - 1
                        If lblKindFolder.Text.ToLower = _SeparateSettingsPC(cmbSelBackupSet.SelectedIndex).tSetting(ii).BackupObject.ToLower Then
                            If _SeparateSettingsPC(cmbSelBackupSet.SelectedIndex).tSetting(ii).myShare = True Then
                                chbMyShare.Checked = True
                            End If
                            Exit For
                        End If
                    Next
                End If
            End If
            '--- 
            If TreeViewRestore.Nodes.Count > 0 Then
                TreeViewRestore.SelectedNode = TreeViewRestore.Nodes(0)
            End If
        Catch ex As Exception
            MessageBox.Show(Me, MethodBase.GetCurrentMethod.ReflectedType.Name & ":" & MethodBase.GetCurrentMethod.Name & vbCrLf & ex.Message, "AirBack エラー", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub

    ''' <summary>
    ''' Reads a configuration through ReadWriteConfigXML in ForPC mode and replaces the ByRef
    ''' outputs with CloneCopy results of what was read. A failed read shows the returned message
    ''' and returns False before the outputs are touched, and exceptions are shown and also return
    ''' False.
    ''' </summary>
    Private Function ReadConfig(ByVal SetPath As String, _
                                ByRef SettingMain As clsSettingMain, _
                                ByRef SettingsSeparate() As clsSeparateSettings) As Boolean
        Try
            '---
            Dim objReadWrite As New ReadWriteXML.ReadWriteConfigXML(SetPath, _LogPath, ReadWriteXML.ReadWriteConfigXML.enmMode.ForPC)
            Dim objSettingMain As New ReadWriteXML.ReadWriteConfigXML.clsSettingMain
            Dim objSettingSeparate() As ReadWriteXML.ReadWriteConfigXML.clsSeparateSettings = Nothing
            Dim messageOut As String = ""
            '--- 設定ファイルを読み込む
            If objReadWrite.Read(SetPath, objSettingMain, objSettingSeparate, messageOut, True) = False Then
                MessageBox.Show(Me, "設定ファイルの読込みに失敗しました。" & vbCrLf & messageOut, "AirBack エラー", MessageBoxButtons.OK, MessageBoxIcon.Error)
                Return False
            End If
            '---
            ReDim SettingsSeparate(objSettingSeparate.Length - 1)
            '--- 
            SettingMain = objSettingMain.CloneCopy
            '---
            For ii As Integer = 0 To objSettingSeparate.Length - 1
                SettingsSeparate(ii) = objSettingSeparate(ii).CloneCopy
            Next
            '---
            Return True
        Catch ex As Exception
            MessageBox.Show(Me, MethodBase.GetCurrentMethod.ReflectedType.Name & ":" & MethodBase.GetCurrentMethod.Name & vbCrLf & ex.Message, "AirBack エラー", MessageBoxButtons.OK, MessageBoxIcon.Error)
            Return False
        End Try
    End Function

    ''' <summary>
    ''' Reads a configuration and narrows it to the backup destination equal to backupTo, ignoring
    ''' case. SettingsSeparate becomes a one-element array holding the matching separate settings,
    ''' and the other tSeparateFile entries are removed before the main settings are cloned. With no
    ''' match, SettingsSeparate is left as passed in; with several matches, the last one wins.
    ''' </summary>
    Private Function ReadConfigOnlyOne(ByVal SetPath As String, _
                                       ByVal backupTo As String, _
                                       ByRef SettingMain As clsSettingMain, _
                                       ByRef SettingsSeparate() As clsSeparateSettings) As Boolean
        Try
            Dim objReadWrite As New ReadWriteXML.ReadWriteConfigXML(SetPath, _LogPath, ReadWriteXML.ReadWriteConfigXML.enmMode.ForPC)
            Dim objSettingMain As New ReadWriteXML.ReadWriteConfigXML.clsSettingMain
            Dim objSettingSeparate() As ReadWriteXML.ReadWriteConfigXML.clsSeparateSettings = Nothing
            Dim messageOut As String = ""
            '--- 設定ファイルを読み込む
            If objReadWrite.Read(SetPath, objSettingMain, objSettingSeparate, messageOut, True) = False Then
                MessageBox.Show(Me, "設定ファイルの読込みに失敗しました。" & vbCrLf & messageOut, "AirBack エラー", MessageBoxButtons.OK, MessageBoxIcon.Error)
                Return False
            End If
            '--- フォルダ選択に従って消す
            Dim indexesToRemove As New List(Of Integer)
            For ii As Integer = 0 To objSettingMain.tSeparateFile.Count - 1
                If backupTo.ToLower = objSettingMain.tSeparateFile(ii).BackupToFolder.ToLower Then
                    ReDim SettingsSeparate(0)
                    SettingsSeparate(0) = objSettingSeparate(ii).CloneCopy
                Else
                    indexesToRemove.Add(ii)
                End If
            Next
            '---
            For ii As Integer = indexesToRemove.Count - 1 To 0 Step -1
                ' Removal runs from the highest index down, so each removal leaves the indexes
                ' still to be removed unchanged: with 3 entries and a match at 1, index 2 is
                ' removed and then index 0.
                objSettingMain.tSeparateFile.RemoveAt(indexesToRemove(ii))
            Next
            '---
            SettingMain = objSettingMain.CloneCopy
            '---
            Return True
        Catch ex As Exception
            MessageBox.Show(Me, MethodBase.GetCurrentMethod.ReflectedType.Name & ":" & MethodBase.GetCurrentMethod.Name & vbCrLf & ex.Message, "AirBack エラー", MessageBoxButtons.OK, MessageBoxIcon.Error)
            Return False
        End Try
    End Function

    '<summary>
    'treeview：初期化
    '</summary>
    '<param name="TreeViewTmp"></param>
    '<remarks></remarks>
    Private Sub DispTreeView(ByVal TreeViewTmp As TreeView)
        ' Rebuilds the tree with one root per setting of the selected set, in settings order, each
        ' filled two levels deep. The root key is the BackupObject, and its text wraps it in the
        ' label GetRealPath undoes. The Tag is <set>\RI\$AFS\<FIX_DIR
        ' entry>\<generation>\<converted path>, using entry 2 for myShare shares, 1 for other
        ' shares and UNC-resolved local paths, 0 otherwise. An empty converted path gives an empty
        ' Tag and no folders.
        Try
            With TreeViewTmp
                .Nodes.Clear()
                Dim iEx As Integer = 0
                Dim sharepath As String = ""
                Dim isNetwork As Boolean
                '---
                For Each tSetting As clsSetting In _SeparateSettingsPC(cmbSelBackupSet.SelectedIndex).tSetting
                    '--- ツリービュー設定
                    If tSetting.BackupObject.StartsWith("\\") = True Then
                        .Nodes.Add(tSetting.BackupObject, "共有<" & tSetting.BackupObject & ">")
                        ' Root images are 0 for shares and 1 for disks, while subfolder nodes use
                        ' 2 when collapsed and 3 when expanded.
                        .Nodes(.Nodes.Count - 1).ImageIndex = 0  '--- 共有
                        .Nodes(.Nodes.Count - 1).SelectedImageIndex = 0
                        .Nodes(.Nodes.Count - 1).ToolTipText = tSetting.BackupObject
                        '---
                        sharepath = ChangeShareToBackupPath(tSetting.BackupObject)
                        '---
                        If sharepath <> "" Then
                            If tSetting.BackupObject.StartsWith("\\") Then
                                If tSetting.myShare = True Then
                                    ' For a myShare root, the first segment of the converted path
                                    ' is dropped: "a\b\c" becomes "\b\c", and that leading "\" is
                                    ' why no separator is added before it in the Tag.
                                    Dim aryTmp() As String = sharepath.Split("\"c)
                                    sharepath = ""
                                    For xx As Integer = 1 To aryTmp.Length - 1
                                        sharepath &= "\" & aryTmp(xx)
                                    Next
                                    .Nodes(.Nodes.Count - 1).Tag = IO.Path.Combine(cmbSelBackupSet.Text, "RI\$AFS\" & FIX_DIR(2) & "\" & GetGenerationString() & sharepath)
                                Else
                                    .Nodes(.Nodes.Count - 1).Tag = IO.Path.Combine(cmbSelBackupSet.Text, "RI\$AFS\" & FIX_DIR(1) & "\" & GetGenerationString() & "\" & sharepath)
                                End If
                            End If
                        Else
                            .Nodes(.Nodes.Count - 1).Tag = ""
                        End If
                    Else
                        If tSetting.BackupObject.EndsWith(":\") Then
                            ' A drive root such as "C:\" is shown as "C:" inside the label, and
                            ' GetRealPath adds the "\" back.
                            .Nodes.Add(tSetting.BackupObject, "ローカルディスク<" & tSetting.BackupObject.Replace(":\", ":") & ">")
                        Else
                            .Nodes.Add(tSetting.BackupObject, "ローカルディスク<" & tSetting.BackupObject & ">")
                        End If
                        .Nodes(.Nodes.Count - 1).ImageIndex = 1  '--- 
                        .Nodes(.Nodes.Count - 1).SelectedImageIndex = 1
                        '---
                        sharepath = GetUNCFromFullPath(tSetting.BackupObject)
                        ' isNetwork is taken before ChangeShareToBackupPath rewrites the string,
                        ' since only the UNC form shows that the path is on the network.
                        isNetwork = sharepath.StartsWith("\\")
                        sharepath = ChangeShareToBackupPath(sharepath)
                        '---
                        If sharepath <> "" Then
                            If isNetwork Then
                                .Nodes(.Nodes.Count - 1).Tag = IO.Path.Combine(cmbSelBackupSet.Text, "RI\$AFS\" & FIX_DIR(1) & "\" & GetGenerationString() & "\" & sharepath)
                            Else
                                .Nodes(.Nodes.Count - 1).Tag = IO.Path.Combine(cmbSelBackupSet.Text, "RI\$AFS\" & FIX_DIR(0) & "\" & GetGenerationString() & "\" & sharepath)
                            End If

                        Else
                            .Nodes(.Nodes.Count - 1).Tag = ""
                        End If
                    End If
                    '---
                    DispNodeUnderTwoHierarchy(.Nodes(.Nodes.Count - 1))
                    iEx += 1
                Next
            End With
        Catch ex As Exception
            Throw New ApplicationException(ex.Message & vbCrLf & _
            MethodBase.GetCurrentMethod.Name)
        End Try
    End Sub

#End Region

End Class
