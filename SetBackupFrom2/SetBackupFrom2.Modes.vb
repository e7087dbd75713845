' Switches the backup-source control between its screen and product layouts, and collects what the
' user ticked in its trees. The Mode and Act setters store the new value and then rearrange
' controls: they hide options, resize and restack group boxes, or drop the category tab.
' GetBackupItemsForEasy reads the category tree one level deep and the folder tree recursively,
' and gathers checked names or folder paths into one list. Constructors build the components,
' relabel both tabs, fit the split container for DPI and size the trees. The modes a constructor
' receives are only stored, so their layouts appear once the properties are set.
Option Strict On

Imports System.IO
Imports System.Windows.Forms
Imports GrapeCity.Win.Buttons
Imports GrapeCity.Win.Containers
Imports ReadWriteXML.ReadWriteConfigXML
Imports CommonVB
Imports System.ComponentModel

Partial Public Class SetBackupFrom2
    Inherits System.Windows.Forms.UserControl

#Region " フィールド"

    ''' <summary>
    ''' Each label array pairs by index with the code array after it. For mail, index 3 "シャットダウン"
    ''' (shutdown) maps to "3", and "バックアップしない" (no backup) maps to "-1".
    ''' </summary>
    Dim BackUpMail() As String = {"バックアップしない", "スケジュール", "インターバル",
            "シャットダウン"}
    Dim BackUpItemMail() As String = {"-1", "1", "2", "3"}
    Dim BackUpInternet() As String = {"バックアップしない", "スケジュール", "インターバル",
            "シャットダウン"}
    Dim BackUpItemInternet() As String = {"-1", "1", "2", "3"}
    Dim BackUpSecretFolder() As String = {"バックアップしない", "スケジュール", "インターバル",
            "シャットダウン"}
    Dim BackUpItemSecretFolder() As String = {"-1", "1", "2", "3"}
    ''' <summary>
    ''' The PC folder set offers realtime instead of interval, so its codes skip "2": "リアルタイム" at
    ''' index 1 maps to "0" and "スケジュール" at index 2 maps to "1".
    ''' </summary>
    Dim BackUpFolderPC() As String = {"バックアップしない", "リアルタイム", "スケジュール",
            "シャットダウン"}
    Dim BackUpItemFolderPC() As String = {"-1", "0", "1", "3"}
    ''' <summary>
    ''' The FS set drops shutdown, and the FSOther set keeps only no-backup and schedule.
    ''' </summary>
    Dim BackUpFolderFS() As String = {"バックアップしない", "リアルタイム", "スケジュール"}
    Dim BackUpItemFolderFS() As String = {"-1", "0", "1"}
    Dim BackUpFolderFSOther() As String = {"バックアップしない", "スケジュール"}
    Dim BackUpItemFolderFSOther() As String = {"-1", "1"}
    '編集で選択元、テンポラリーフォルダを設定する変数
    Private _savePath As String = ""
    Private _backupTo As String = ""
    Private _pathTemp As String = ""
    '列幅の変数
    Private mColumnWidthList(127) As Integer
    ''' <summary>
    ''' An upper bound of 4 gives five slots, indexes 0 to 4.
    ''' </summary>
    Private _listUnSelect(4) As String

    ''' <summary>
    ''' Lowercased, so it compares equal to other lowercased paths whatever their original case.
    ''' </summary>
    Private _pathRI As String = IO.Path.Combine("C:\ProgramData", "RI").ToLower
    Private _timeOut As Integer = 5000

    Private _eModeScr As enmScrMode = enmScrMode.Normal
    Private _eModeAct As enmActMode = enmActMode.PC

#End Region

#Region " コントロール"
#End Region

#Region "編集画面"

#End Region

#Region "プロパティ"
    ''' <summary>
    ''' Setting Mode applies the matching layout at once, so assigning the same value again simply
    ''' reapplies it.
    ''' </summary>
    Public Property Mode As enmScrMode
        Get
            Return _eModeScr
        End Get
        Set(ByVal v As enmScrMode)
            _eModeScr = v

            ' Only Easy and Normal have layout routines; any other value is stored without
            ' touching the screen.
            Select Case _eModeScr
                Case enmScrMode.Easy
                    SetEasyMode()
                Case enmScrMode.Normal
                    SetNormalMode()
            End Select
        End Set
    End Property

    ''' <summary>
    ''' Setting Act reshapes the option panel for the chosen product mode.
    ''' </summary>
    Public Property Act As enmActMode
        Get
            Return _eModeAct
        End Get
        Set(ByVal v As enmActMode)
            _eModeAct = v

            Select Case _eModeAct
                Case enmActMode.PC
                    SetModePC()
                Case enmActMode.FS
                    SetModeFS()
                Case enmActMode.PCPro
                    SetModePcPro()
                Case enmActMode.FSPro
                    SetModeFsPro()
            End Select
        End Set
    End Property

#End Region

#Region "バックアップ対象の取得 Public関数"
    ''' <summary>
    ''' Builds a fresh list on each call from the trees the given kind selects. Both reads the
    ''' category roots first, then the folder roots, so category names come before folder paths.
    ''' </summary>
    Public Function GetBackupItemsForEasy(ByVal eMode As enmKindTreeView) As List(Of String)
        Dim listBackup As New List(Of String)
        Select Case eMode
            Case enmKindTreeView.Category
                ' Reads exactly the first three category roots; the Both case also reads a fourth
                ' root when the tree has more than three.
                SearchCategoryNodeOfChecked(TreeViewCategory.Nodes(0), listBackup)
                SearchCategoryNodeOfChecked(TreeViewCategory.Nodes(1), listBackup)
                SearchCategoryNodeOfChecked(TreeViewCategory.Nodes(2), listBackup)
            Case enmKindTreeView.Folder
                ' Each folder root is read only if the tree has that many roots, so a tree with
                ' one root yields just that root's items.
                If TreeViewFolder.Nodes.Count >= 1 Then
                    SearchNodeOfChecked(TreeViewFolder.Nodes(0), listBackup)
                End If
                If TreeViewFolder.Nodes.Count >= 2 Then
                    SearchNodeOfChecked(TreeViewFolder.Nodes(1), listBackup)
                End If
                If TreeViewFolder.Nodes.Count >= 3 Then
                    SearchNodeOfChecked(TreeViewFolder.Nodes(2), listBackup)
                End If
            Case enmKindTreeView.Both
                SearchCategoryNodeOfChecked(TreeViewCategory.Nodes(0), listBackup)
                SearchCategoryNodeOfChecked(TreeViewCategory.Nodes(1), listBackup)
                SearchCategoryNodeOfChecked(TreeViewCategory.Nodes(2), listBackup)
                If TreeViewCategory.Nodes.Count > 3 Then
                    SearchCategoryNodeOfChecked(TreeViewCategory.Nodes(3), listBackup)
                End If
                If TreeViewFolder.Nodes.Count >= 1 Then
                    SearchNodeOfChecked(TreeViewFolder.Nodes(0), listBackup)
                End If
                If TreeViewFolder.Nodes.Count >= 2 Then
                    SearchNodeOfChecked(TreeViewFolder.Nodes(1), listBackup)
                End If
                If TreeViewFolder.Nodes.Count >= 3 Then
                    SearchNodeOfChecked(TreeViewFolder.Nodes(2), listBackup)
                End If
        End Select

        Return listBackup
    End Function
#End Region

#Region "サーチノード"
    ''' <summary>
    ''' Looks only at the direct children of one root and adds the text of each checked child.
    ''' </summary>
    Private Sub SearchCategoryNodeOfChecked(ByVal startNode As TreeNode,
                                            ByRef listBackup As List(Of String))

        For Each childNode As TreeNode In startNode.Nodes
            'ダミーのノードだったらキャンセル
            If childNode.Text = "<<dummy>>" Then Exit For

            If childNode.Checked Then
                listBackup.Add(childNode.Text)
            End If
        Next
    End Sub

    ''' <summary>
    ''' Walks the folder tree depth-first and appends the BackupObject path of each checked parent
    ''' setting.
    ''' </summary>
    Private Sub SearchNodeOfChecked(ByVal startNode As TreeNode, ByRef listBackup As List(Of String))
        Dim clsSetting As clsSetting
        Dim path As String
        For Each childNode As TreeNode In startNode.Nodes
            'ダミーのノードだったらキャンセル
            If childNode.Text = "<<dummy>>" Then Exit For

            ' A node whose Tag is not a clsSetting gives Nothing here, and the Nothing test below
            ' then skips it.
            clsSetting = CType(childNode.Tag, clsSetting)

            ' All four conditions must hold: checked, has a setting, IsDoAct set and isParent set.
            If childNode.Checked AndAlso Not clsSetting Is Nothing AndAlso clsSetting.IsDoAct AndAlso clsSetting.isParent Then
                path = clsSetting.BackupObject.ToLower
                ' The empty branches drop the desktop, documents, music and pictures folders, plus
                ' a "videos" folder beside the desktop directory. Matches are case-insensitive
                ' because both sides are lowercased; every other path is added with its original
                ' casing.
                If path = Environment.GetFolderPath(Environment.SpecialFolder.Desktop).ToLower Then
                ElseIf path = Environment.GetFolderPath(Environment.SpecialFolder.Personal).ToLower Then
                ElseIf path = Environment.GetFolderPath(Environment.SpecialFolder.MyMusic).ToLower Then
                ElseIf path = Environment.GetFolderPath(Environment.SpecialFolder.MyPictures).ToLower Then
                ElseIf path = IO.Path.Combine(IO.Path.GetDirectoryName(Environment.GetFolderPath(Environment.SpecialFolder.DesktopDirectory)), "videos").ToLower Then
                Else
                    listBackup.Add(clsSetting.BackupObject)
                End If
            End If

            ' The recursion runs whether or not this node was checked, so checked descendants of
            ' an unchecked node are still collected.
            If childNode.Nodes.Count > 0 Then
                SearchNodeOfChecked(childNode, listBackup)
            End If
        Next
    End Sub
#End Region

#Region "Contractor "

    Public Sub New()
        InitializeComponent()
        TabControlBackupFrom.TabPages(0).Text = KeywordCategory
        TabControlBackupFrom.TabPages(1).Text = KeywordFolder
        CommonFunc.ReadjustSplitContainerForDpi(SplitContainerMain)

        ReadjustTreeViews()
    End Sub

    Public Sub New(ByVal backupTo As String, ByVal pathTemp As String)
        InitializeComponent()
        TabControlBackupFrom.TabPages(0).Text = KeywordCategory
        TabControlBackupFrom.TabPages(1).Text = KeywordFolder
        _backupTo = backupTo
        _pathTemp = pathTemp
        CommonFunc.ReadjustSplitContainerForDpi(SplitContainerMain)

        ReadjustTreeViews()
    End Sub

    Public Sub New(ByVal backupTo As String, ByVal pathTemp As String, ByVal Optional eActMode As enmActMode = enmActMode.PC, ByVal Optional isEasyMode As Boolean = False)
        InitializeComponent()
        TabControlBackupFrom.TabPages(0).Text = KeywordCategory
        TabControlBackupFrom.TabPages(1).Text = KeywordFolder
        ' The modes are written to the fields directly, bypassing the property setters, so no
        ' layout routine runs here.
        _eModeAct = eActMode
        If isEasyMode = True Then _eModeScr = enmScrMode.Easy
        _backupTo = backupTo
        _pathTemp = pathTemp
        CommonFunc.ReadjustSplitContainerForDpi(SplitContainerMain)

        ReadjustTreeViews()
    End Sub

#End Region

#Region "PC用のメニュー作成"
    Private Sub SetModePC()
        lblHead.Visible = True
        lblHead.Text = "バックアップ元"
        chbCompress.Enabled = False
        chbCompress.Visible = False
        chbEncryption.Enabled = False
        chbEncryption.Visible = False
        btnPassword.Enabled = False
        btnPassword.Visible = False
        chbVSS.Enabled = False
        chbVSS.Visible = False
        grpBoxShell.Visible = False
        grpBoxShell.Enabled = False
        ' The Tag holds a full height. A Tag of 300 gives 300 / 3 * 2 = 200, which shrinks the box
        ' to two thirds.
        grpBoxBackupMethod.Height = CInt(CInt(grpBoxBackupMethod.Tag) / 3 * 2)
        ' Restacks the boxes with a 4-pixel gap: a method box at Top 10 with Height 200 puts
        ' grpBoxSaveDel at 214, and PanelBase follows it the same way.
        grpBoxSaveDel.Top = grpBoxBackupMethod.Top + grpBoxBackupMethod.Height + 4
        PanelBase.Top = grpBoxSaveDel.Top + grpBoxSaveDel.Height + 4
    End Sub

    Private Sub SetModePcPro()
        lblHead.Visible = True
        lblHead.Text = "バックアップ元"
        chbCompress.Enabled = False
        chbCompress.Visible = False
        chbEncryption.Enabled = False
        chbEncryption.Visible = False
        btnPassword.Enabled = False
        btnPassword.Visible = False
        chbVSS.Enabled = False
        chbVSS.Visible = False
        grpBoxShell.Visible = False
        grpBoxShell.Enabled = False
        ' Unlike SetModePC, this also moves the hidden VSS box up to the compression box's row.
        chbVSS.Top = chbCompress.Top
        grpBoxBackupMethod.Height = CInt(CInt(grpBoxBackupMethod.Tag) / 3 * 2)
        grpBoxSaveDel.Top = grpBoxBackupMethod.Top + grpBoxBackupMethod.Height + 4
        PanelBase.Top = grpBoxSaveDel.Top + grpBoxSaveDel.Height + 4
    End Sub
#End Region

#Region "FS用のメニュー作成"
    ''' <summary>
    ''' FS用のメニュー作成
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub SetModeFS()
        lblHead.Visible = False
        lblHead.Text = ""
        'カテゴリータブが残っていたら削除
        If TabControlBackupFrom.TabPages.Count = 2 Then
            ' Checking the count first means a second FS call leaves the one remaining tab in
            ' place.
            TabControlBackupFrom.TabPages.RemoveAt(0)
        End If
        chbVSS.Enabled = False
        chbVSS.Visible = False
        ' The interval setting is hidden in FS layouts.
        numUpDownInterval.Visible = False
        lblInterval.Visible = False
    End Sub

    ''' <summary>
    ''' Applies the same FS layout as SetModeFS.
    ''' </summary>
    Private Sub SetModeFsPro()
        lblHead.Visible = False
        lblHead.Text = ""
        'カテゴリータブが残っていたら削除
        If TabControlBackupFrom.TabPages.Count = 2 Then
            TabControlBackupFrom.TabPages.RemoveAt(0)
        End If
        chbVSS.Enabled = False
        chbVSS.Visible = False
        numUpDownInterval.Visible = False
        lblInterval.Visible = False
    End Sub
#End Region

#Region "ツリービューへの作成"
    Private Sub ReadjustTreeViews()
        TreeViewCategory.Width = CInt(GcTabPage1.Width * 0.95)
        TreeViewCategory.Height = CInt(GcTabPage1.Height * 0.95)
        TreeViewFolder.Width = CInt(GcTabPage2.Width * 0.95)
        ' The folder tree gets 85% of its page's height instead of 95%, leaving room below it for
        ' the folder-selection panel.
        TreeViewFolder.Height = CInt(GcTabPage2.Height * 0.85)

        ' Puts the panel right under the tree: a tab height of 400 gives a 340-pixel tree, and the
        ' panel top becomes the tree top plus 340.
        PanelSelectFolder.Top = TreeViewFolder.Top + TreeViewFolder.Height
    End Sub

#End Region

#Region "画面モードの設定"
    ''' <summary>
    ''' Easy mode hides and disables the settings panel and collapses the second split panel, so
    ''' only the trees remain.
    ''' </summary>
    Private Sub SetEasyMode()
        PanelSetting.Enabled = False
        PanelSetting.Visible = False
        SplitContainerMain.Panel2Collapsed = True
    End Sub

    ''' <summary>
    ''' Reverses SetEasyMode, showing the settings panel and the second split panel again.
    ''' </summary>
    Private Sub SetNormalMode()
        PanelSetting.Enabled = True
        PanelSetting.Visible = True
        SplitContainerMain.Panel2Collapsed = False
    End Sub
#End Region
End Class
