' Searches the backup's generation folders for files and folders, lists the hits, and restores or
' deletes the rows the user selects. The caller passes settings through the constructor and sets
' paths and indexes through the write-only properties before the form loads. Load turns the start
' path into a search template that contains a "**" generation placeholder. A search expands that
' placeholder to 00 through 99 and walks each folder recursively, adding rows to ListViewResult.
' Restore and delete read each selected row's Tag and columns back into pipe-separated records and
' hand them to RestoreOrDelete.DoAction.
Imports System.IO
Imports CommonVB
Imports CommonVB.CommonFunc
Imports ReadWriteXML.ReadWriteConfigXML
Imports SettingRestore.SettingRestore

Public Class frmSearch
    Public _tSettingMain As clsSettingMain = Nothing						'これから適用するオレオレ設定XMLを退避(呼出元セット)
    Public _tSeparateSettings As clsSeparateSettings = Nothing			    'これから適用するメーカー設定XMLを退避(呼出元セット)
    Public _tSettingMainMedia As clsSettingMain = Nothing						'これから適用するオレオレ設定XMLを退避(呼出元セット)
    Public _tSeparateSettingsMedia As clsSeparateSettings = Nothing			    'これから適用するメーカー設定XMLを退避(呼出元セット)
    Private _SetStartPath As String = ""                    'リストア元のひとつとなる開始パス(呼出元セット)
    Private _SetSettingPath As String = ""                  '設定XMLがあるフォルダパス(呼出元セット)
    Private _SetBackupPath As String = ""                   'バックアップフォルダパス(呼出元セット)
    Private _SaveHint As String = ""                        '検索のヒント文字を保持
    Private _IsLoaded As Boolean = False                    'Formのロード完了フラグ
    ''' <summary>
    ''' Written by SetMainIndex and used to index _tSettingMain.tSeparateFile, which gives the
    ''' BackupToFolder used by restore and delete.
    ''' </summary>
    Private _tSeparateIndex As Integer = 0                  'XMLリストの呼び出し元インデックス
    ''' <summary>
    ''' Written by SetSubIndex and used to index _tSeparateSettings.tSetting, which gives the backup
    ''' object, share flags, reject folders and log prefix.
    ''' </summary>
    Private _tSettingIndex As Integer = 0                   'XMLリストの呼び出し元インデックス
    ''' <summary>
    ''' Set in Load by GetTargetBase to the backup folder plus "\RI\$AFS\" and a source-type suffix,
    ''' and used as the prefix of the search template.
    ''' </summary>
    Private _BasePath As String = ""
    ''' <summary>
    ''' Only passed on to modRestore.DoCheckMedia before a restore.
    ''' </summary>
    Private _onedayPassword As String = ""
    ''' <summary>
    ''' Selects how btnDoRestore_Click builds strAFSPath and is passed on to DoCheckMedia and to
    ''' each RestoreOrDelete instance.
    ''' </summary>
    Private _emode As enmModeRestore = enmModeRestore.AirBack	   'リストア動作モード
    Private _isDomain As Boolean
    ''' <summary>
    ''' Shared by every column, so each header click flips the previous direction even when a
    ''' different column is clicked.
    ''' </summary>
    Private _ListViewSortOrder As SortOrder = SortOrder.None
    Private _logPath As String = ""
    ''' <summary>
    ''' Assigned to ListViewResult.SmallImageList in Load; DispListViewItem relies on index 0 for
    ''' folders and 1 for unknown file types.
    ''' </summary>
    Private _ImageListForIcon As ImageList = Nothing
    ''' <summary>
    ''' Extensions whose positions are used directly as icon indexes in DispListViewItem, so their
    ''' order must match _ImageListForIcon.
    ''' </summary>
    Private _listExt As List(Of String) = Nothing
    ''' <summary>
    ''' Cleared at the start of each search and set by btnCancelSearch_Click; SearchAndDisp and
    ''' SearchFile check it before each keyword, file and folder and return early.
    ''' </summary>
    Private _isSearchCanceled As Boolean = False

    ''' <summary>
    ''' A new instance is created for each restore or delete and is disposed as soon as DoAction
    ''' returns.
    ''' </summary>
    Public WithEvents _RestoreOrDelete As RestoreOrDelete

    ''' <summary>
    ''' Only stores its arguments after InitializeComponent; all path work waits until Load, which
    ''' also needs the values from the write-only properties.
    ''' </summary>
    Public Sub New(ByVal logPath As String, ByVal tSettingMain As clsSettingMain, ByVal tSeparateSettings As clsSeparateSettings _
                   , ByVal tSettingMainMedia As clsSettingMain, ByVal tSeparateSettingsMedia As clsSeparateSettings _
                   , ByVal onedayPassword As String, ByVal eMode As SettingRestore.enmModeRestore, ByVal isDomain As Boolean, ByVal iconList As ImageList, ByVal listExt As List(Of String))

        MyBase.New()

        InitializeComponent()

        _logPath = logPath
        _tSettingMain = tSettingMain
        _tSeparateSettings = tSeparateSettings
        _tSettingMainMedia = tSettingMainMedia
        _tSeparateSettingsMedia = tSeparateSettingsMedia
        _onedayPassword = onedayPassword
        _emode = eMode
        _isDomain = isDomain
        _ImageListForIcon = iconList
        _listExt = listExt
    End Sub

    ''' <summary>
    ''' Folder that holds the settings XML, passed to DoCheckMedia; like the other setters it must
    ''' be set before the form is shown.
    ''' </summary>
    Friend WriteOnly Property SetSettingPath As String
        Set(value As String)
            _SetSettingPath = value
        End Set
    End Property

    ''' <summary>
    ''' Backup root: the search checks that it exists, and GetTargetBase and SearchFile build the
    ''' "RI\$AFS" paths from it.
    ''' </summary>
    Friend WriteOnly Property SetBackupPath As String
        Set(value As String)
            _SetBackupPath = value
        End Set
    End Property

    Friend WriteOnly Property SetMainIndex As Integer
        Set(value As Integer)
            _tSeparateIndex = value
        End Set
    End Property

    Friend WriteOnly Property SetSubIndex As Integer
        Set(value As Integer)
            _tSettingIndex = value
        End Set
    End Property

    ''' <summary>
    ''' Load rewrites this value into the relative tail of the search template, so the caller should
    ''' pass the original path as it appears on the source machine.
    ''' </summary>
    Friend WriteOnly Property SetStartPath As String
        Set(value As String)
            _SetStartPath = value
        End Set
    End Property

    ''' <summary>
    ''' Builds txtSearchPath from the backup settings and sets a default restore folder. _IsLoaded
    ''' is set only at the end, so TextChanged ignores designer-time changes.
    ''' </summary>
    Private Sub frmSearch_Load(sender As System.Object, e As System.EventArgs) Handles MyBase.Load
        Try
            'SmallImageListのハンドルをListViewにもたせる
            Me.ListViewResult.SmallImageList = _ImageListForIcon

            txtYearS.Text = ""
            txtYearE.Text = ""
            txtMonthS.Text = ""
            txtMonthE.Text = ""
            txtDayS.Text = ""
            txtDayE.Text = ""

            '「ここに検索キーワードを入力してください」を退避
            _SaveHint = txtFreeWord.Text

            'バックアップ先確認
            If _tSeparateSettings.tSetting(_tSettingIndex).BackupObject.StartsWith("\\") Then

                Select Case _tSeparateSettings.tSetting(_tSettingIndex).myShare
                    Case False
                        '非共有ドライブ上の共有パス
                        _BasePath = GetTargetBase(enmRX77SourceType.NP, _SetBackupPath)
                        ' Removing "\\" turns "\\srv\shr\dir" into "srv\shr\dir", so the server
                        ' name stays as the first folder under the NP base.
                        _SetStartPath = _SetStartPath.Replace("\\", "")

                    Case True
                        '共有ドライブ上の共有パス
                        _BasePath = GetTargetBase(enmRX77SourceType.SP, _SetBackupPath)
                        ' For a share on this machine the server part is dropped: "\\srv\shr\dir"
                        ' becomes "srv\shr\dir", splits into srv, shr and dir, and the loop from
                        ' index 1 rebuilds "shr\dir\".
                        _SetStartPath = _SetStartPath.Replace("\\", "")
                        Dim tmp() As String
                        tmp = Split(_SetStartPath, "\")
                        _SetStartPath = ""
                        For i As Integer = 1 To tmp.Length - 1
                            _SetStartPath &= tmp(i) & "\"
                        Next
                End Select
                ' Removes the trailing backslash left by the loop above, so "shr\dir\" becomes
                ' "shr\dir".
                If _SetStartPath.EndsWith("\") = True Then
                    _SetStartPath = _SetStartPath.Substring(0, _SetStartPath.Length - 1)
                End If
            Else
                If _tSeparateSettings.tSetting(_tSettingIndex).isNetworkDrive = True Then
                    '一般ドライブのネットワークドライブ
                    _BasePath = GetTargetBase(enmRX77SourceType.NP, _SetBackupPath)
                    ' A mapped drive is first converted by GetUNCFromFullPath, and the leading
                    ' "\\" of the result is then removed, as in the UNC case.
                    _SetStartPath = GetUNCFromFullPath(_SetStartPath)
                    _SetStartPath = _SetStartPath.Replace("\\", "")
                Else
                    'ローカルドライブ(ネットワークパスでない一般ドライブ)
                    _BasePath = GetTargetBase(enmRX77SourceType.LD, _SetBackupPath)
                    ' A local path keeps its drive letter as a folder name: "C:\Data" becomes
                    ' "C\Data" under the LD base.
                    _SetStartPath = _SetStartPath.Replace(":\", "\")
                End If
            End If

            ' Template of the form base, "**", start path. SearchAndDisp replaces "**" with a
            ' two-digit generation number, giving for example "...\RI\$AFS\LD\00\C\Data".
            Me.txtSearchPath.Text = AddFolderSlash(_BasePath) & "**\" & _SetStartPath

            ' Default target for restoring to a chosen folder: a desktop subfolder named with
            ' today's date as eight digits.
            Me.txtRestoreFolderPath.Text = IO.Path.Combine(Environment.GetFolderPath(Environment.SpecialFolder.DesktopDirectory), "AirBackFSリストア\" & Now.ToString("yyyyMMdd"))

            _IsLoaded = True

        Catch ex As Exception
            MessageBox.Show(Me, Reflection.MethodBase.GetCurrentMethod().ReflectedType.Name & ":" & Reflection.MethodBase.GetCurrentMethod().Name & vbNewLine & ex.Message, "AirBack エラー", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub

    ''' <summary>
    ''' Maps a source type to its folder under the backup: "E:\Bk" with LD gives "E:\Bk\RI\$AFS\LD".
    ''' Any other type, or an exception, returns "".
    ''' </summary>
    Public Function GetTargetBase(ByVal eRX77Source As enmRX77SourceType, ByVal BackupFolder As String) As String
        Try
            Dim _targetPath As String = BackupFolder & "\RI\$AFS"
            Select Case eRX77Source
                Case enmRX77SourceType.LD
                    Return _targetPath & "\LD"
                Case enmRX77SourceType.NP
                    Return _targetPath & "\NP"
                Case enmRX77SourceType.SP
                    Return _targetPath & "\SP"
                Case Else
                    Return ""
            End Select
        Catch ex As Exception
            Return ""
        End Try
    End Function

    ''' <summary>
    ''' Rejects characters that are invalid in file names, except for backspace, "*", ":" and Ctrl
    ''' combinations, which return before the check so they stay usable.
    ''' </summary>
    Private Sub txtFreeWord_KeyPress(sender As Object, e As System.Windows.Forms.KeyPressEventArgs) Handles txtFreeWord.KeyPress
        Try
            If e.KeyChar = vbBack Then
                Exit Sub
            End If

            ' "*" is a wildcard that SearchFile turns into ".*", and GetInvalidFileNameChars would
            ' otherwise block it.
            If e.KeyChar = "*"c Then
                Exit Sub
            End If

            ' ":" separates several keywords; btnDoSearch_Click splits on it and runs one search
            ' pass for each part.
            If e.KeyChar = ":"c Then
                Exit Sub
            End If

            ' Lets Ctrl shortcuts such as paste reach the box; pasted text is not filtered by this
            ' handler.
            If (Control.ModifierKeys And Keys.Control) = Keys.Control Then
                Exit Sub
            End If

            Dim strCode As Char()
            strCode = System.IO.Path.GetInvalidFileNameChars()

            For i As Integer = 0 To strCode.Length - 1
                'InvalidPathCharsの文字が入力されたか？
                If e.KeyChar = strCode(i) Then
                    '入力された文字を無効にする
                    e.Handled = True
                End If
            Next

        Catch ex As Exception
            MessageBox.Show(Me, Reflection.MethodBase.GetCurrentMethod().ReflectedType.Name & ":" & Reflection.MethodBase.GetCurrentMethod().Name & vbNewLine & ex.Message, "AirBack エラー", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub

    ''' <summary>
    ''' Switches to normal text colour once the content differs from the hint. The _IsLoaded guard
    ''' skips changes made before Load has finished.
    ''' </summary>
    Private Sub txtFreeWord_TextChanged(sender As Object, e As System.EventArgs) Handles txtFreeWord.TextChanged
        Try
            If _IsLoaded = False Then Exit Sub
            If txtFreeWord.Text <> _SaveHint Then
                txtFreeWord.ForeColor = Color.Black
            End If

        Catch ex As Exception
            MessageBox.Show(Me, Reflection.MethodBase.GetCurrentMethod().ReflectedType.Name & ":" & Reflection.MethodBase.GetCurrentMethod().Name & vbNewLine & ex.Message, "AirBack エラー", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub

    Private Sub txtFreeWord_MouseClick(sender As Object, e As System.Windows.Forms.MouseEventArgs) Handles txtFreeWord.MouseClick
        Try
            ' Clears the box only while it still holds the exact hint text, so a real keyword is
            ' never erased by a click.
            If txtFreeWord.Text = "ここに検索キーワードを入力してください" Then
                txtFreeWord.Text = txtFreeWord.Text.Replace("ここに検索キーワードを入力してください", "")
            End If
        Catch ex As Exception
        End Try
    End Sub

    ''' <summary>
    ''' Order matters: destination check, selection check, media check, confirmation, access-rights
    ''' question, then the action. Each step can stop before the form is disabled.
    ''' </summary>
    Private Sub btnDoRestore_Click(sender As System.Object, e As System.EventArgs) Handles btnDoRestore.Click
        Try
            ' Only the second option needs a folder path; the first option never reads
            ' txtRestoreFolderPath.
            If rdbRestoreSelect2.Checked = True Then
                '一時フォルダに戻す
                If Me.txtRestoreFolderPath.Text = "" Then
                    MessageBox.Show(Me, "任意フォルダが指定されていません。", "AirBack 注意", MessageBoxButtons.OK, MessageBoxIcon.Warning)
                    Exit Sub
                End If
            End If

            Dim SelectedListViewItems As New List(Of ListViewItem)
            For Each itemX As ListViewItem In Me.ListViewResult.Items
                If itemX.Selected = True Then
                    SelectedListViewItems.Add(itemX)
                End If
            Next
            If SelectedListViewItems.Count = 0 Then
                MessageBox.Show(Me, "リストア対象の行を選択してください。", "AirBack 注意", MessageBoxButtons.OK, MessageBoxIcon.Warning)
                Exit Sub
            End If

            'リストアを使う前にメディア確認を！
            Dim strAFSPath As String = ""
            ' Under AirBackRestore, ChangeRealPath swaps the drive of BackupToFolder for the drive
            ' of the running executable.
            Select Case _emode
                Case enmModeRestore.AirBack
                    strAFSPath = _tSettingMain.tSeparateFile(_tSeparateIndex).BackupToFolder

                Case enmModeRestore.AirBackRestore
                    strAFSPath = ChangeRealPath(_tSettingMain.tSeparateFile(_tSeparateIndex).BackupToFolder)

            End Select
            ' Log folder is BackupToFolder\RI\<current Windows user name>, used only for the media
            ' check.
            Dim LogPath As String = Path.Combine(Path.Combine(_tSettingMain.tSeparateFile(_tSeparateIndex).BackupToFolder, "RI"), Environment.UserName)
            ' A False result from the media check ends the restore before the user is asked to
            ' confirm.
            If modRestore.DoCheckMedia(_emode, _SetSettingPath, LogPath, _tSettingMain, _tSeparateSettings _
                , _tSettingMainMedia, _tSeparateSettingsMedia, _tSettingIndex, _onedayPassword) = False Then
                Exit Sub
            End If

            If MessageBox.Show(Me, "リストアを実行しますか？", "AirBack 確認", MessageBoxButtons.OKCancel, MessageBoxIcon.Question) = DialogResult.Cancel Then
                Exit Sub
            End If

            ' Access rights are restored only on a domain. There the user is asked, and the
            ' default button is No, so pressing Enter skips them.
            Dim restoreAcl As Boolean = _isDomain

            If _isDomain = True Then
                If MessageBox.Show(Me, "アクセス権をリストアしますか？", "AirBack 確認", MessageBoxButtons.YesNo, MessageBoxIcon.Question, MessageBoxDefaultButton.Button2) = DialogResult.No Then
                    restoreAcl = False
                End If
            End If

            ' The form is re-enabled on the early exit below, after the action finishes and on an error.
            Me.Enabled = False

            Dim ts As New clsListForRestoreOrDelete()
            ts.Clear()

            Dim cntF As Long = 0
            Dim cntD As Long = 0
            ' The counters are passed ByRef and filled during list building, so DoAction receives
            ' the file and folder totals of the whole recursive expansion.
            ts.list = MakeListOfRestore(_tSettingIndex, _tSeparateSettings.tSetting(_tSettingIndex).logPrefix, SelectedListViewItems, cntF, cntD)
            If ts Is Nothing OrElse ts.list.Count = 0 Then
                MessageBox.Show(Me, "リストアできるものがありません。", "AirBack 注意", MessageBoxButtons.OK, MessageBoxIcon.Warning)
                Me.Enabled = True
                Exit Sub
            End If

            '実行する
            '進捗表示するダイアログを生成してリストア（引数十分あるので割愛：全項目チェックｏｎ）
            _RestoreOrDelete = New RestoreOrDelete(_emode, _tSeparateSettings, Nothing)
            ' The destination choice is passed as rdbRestoreSelect1.Checked, and the same form is
            ' passed as the owner of the progress display.
            _RestoreOrDelete.DoAction(_logPath, restoreAcl, False, RestoreOrDelete.enmActModeUI.Restore, ts.list, Me _
                                      , _tSettingMain.tSeparateFile(_tSeparateIndex).BackupToFolder, _tSeparateSettings.tSetting(_tSettingIndex) _
                                      , cntF, cntD, Me.rdbRestoreSelect1.Checked, False, False, False, False)

            ' Disposed right after DoAction returns, so the next restore creates a fresh instance.
            If _RestoreOrDelete IsNot Nothing Then _RestoreOrDelete.Dispose()
            If ts IsNot Nothing Then ts.Dispose()
            modRestore._accessLog.WriteLog(AccessLog.AccessLog.enmLogKind.OPERATION, Now, AccessLog.AccessLog.enmMessageLevel.INFORMATION, Me.Name, "frmSearch", 0, 0, 0, "", "リストア実行されました。", "", "", "")

            Me.Enabled = True

        Catch ex As Exception
            Me.Enabled = True
            MessageBox.Show(Me, Reflection.MethodBase.GetCurrentMethod().ReflectedType.Name & ":" & Reflection.MethodBase.GetCurrentMethod().Name & vbNewLine & ex.Message, "AirBack エラー", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub

    ''' <summary>
    ''' Like restore, but with no media check or destination. On success the deleted rows are
    ''' removed from the list; Finally re-enables the controls on every path.
    ''' </summary>
    Private Sub btnDelete_Click(sender As System.Object, e As System.EventArgs) Handles btnDelete.Click
        Dim ret As Boolean
        Try
            Dim SelectedListViewItems As New List(Of ListViewItem)
            For Each itemX As ListViewItem In Me.ListViewResult.Items
                If itemX.Selected = True Then
                    SelectedListViewItems.Add(itemX)
                End If
            Next
            If SelectedListViewItems.Count = 0 Then
                MessageBox.Show(Me, "削除対象の行を選択してください。", "AirBack 注意", MessageBoxButtons.OK, MessageBoxIcon.Warning)
                Exit Sub
            End If

            If MessageBox.Show(Me, "削除を実行しますか？", "AirBack 確認", MessageBoxButtons.OKCancel, MessageBoxIcon.Question) = DialogResult.Cancel Then
                Exit Sub
            End If

            EnabledControls(False)

            Dim ts As New clsListForRestoreOrDelete()
            Dim cntF As Long = 0
            Dim cntD As Long = 0
            ' Entries for a folder's contents are added before the folder's own entry, so every
            ' folder appears after everything inside it.
            ts.list = MakeListOfDelete(SelectedListViewItems, cntF, cntD)
            If ts Is Nothing OrElse ts.list.Count = 0 Then
                MessageBox.Show(Me, "削除できるものがありません。", "AirBack 注意", MessageBoxButtons.OK, MessageBoxIcon.Warning)
                Me.Enabled = True
                Exit Sub
            End If

            '実行する
            '進捗表示するダイアログを生成して削除（引数十分あるので割愛：全項目チェックｏｎ）
            _RestoreOrDelete = New RestoreOrDelete(_emode, _tSeparateSettings, Nothing)
            ' The third argument is True here and False for restore, and the current _isDomain
            ' value is passed through without asking the user.
            ret = _RestoreOrDelete.DoAction(_logPath, _isDomain, True, RestoreOrDelete.enmActModeUI.Delete, ts.list, Me _
                                      , _tSettingMain.tSeparateFile(_tSeparateIndex).BackupToFolder, _tSeparateSettings.tSetting(_tSettingIndex) _
                                      , cntF, cntD, Me.rdbRestoreSelect1.Checked, False, False, False, False)
            If _RestoreOrDelete IsNot Nothing Then _RestoreOrDelete.Dispose()
            If ts IsNot Nothing Then ts.Dispose()

            ' When DoAction reports failure, the rows stay in the list so the user can still see
            ' what was selected.
            If ret = False Then Exit Sub

            ' Rows are removed only after a successful delete, and only those still selected.
            For Each itemX As ListViewItem In Me.ListViewResult.Items
                If itemX.Selected = True Then
                    itemX.Remove()
                End If
            Next

        Catch ex As Exception
            MessageBox.Show(Me, Reflection.MethodBase.GetCurrentMethod().ReflectedType.Name & ":" & Reflection.MethodBase.GetCurrentMethod().Name & vbNewLine & ex.Message, "AirBack エラー", MessageBoxButtons.OK, MessageBoxIcon.Error)
        Finally
            EnabledControls(True)
        End Try

    End Sub

    Private Sub btnClose_Click(sender As System.Object, e As System.EventArgs) Handles btnClose.Click
        Me.Close()
    End Sub

    ''' <summary>
    ''' One handler for both options; Select Case True picks whichever button raised the event, and
    ''' only the newly checked one changes the folder controls.
    ''' </summary>
    Private Sub rdbRestoreSelect_CheckedChanged(sender As System.Object, e As System.EventArgs) Handles rdbRestoreSelect1.CheckedChanged, rdbRestoreSelect2.CheckedChanged
        Try
            Select Case True
                Case sender Is Me.rdbRestoreSelect1
                    If Me.rdbRestoreSelect1.Checked = True Then
                        Me.btnRestoreOpenFolder.Enabled = False
                        Me.txtRestoreFolderPath.Enabled = False
                    End If
                Case sender Is Me.rdbRestoreSelect2
                    If Me.rdbRestoreSelect2.Checked = True Then
                        Me.btnRestoreOpenFolder.Enabled = True
                        Me.txtRestoreFolderPath.Enabled = True
                    End If
            End Select

        Catch ex As Exception
            MessageBox.Show(Me, Reflection.MethodBase.GetCurrentMethod().ReflectedType.Name & ":" & Reflection.MethodBase.GetCurrentMethod().Name & vbNewLine & ex.Message, "AirBack エラー", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub

    Private Sub btnRestoreOpenFolder_Click(sender As System.Object, e As System.EventArgs) Handles btnRestoreOpenFolder.Click
        Try
            Dim fbd As FolderBrowserDialog = New FolderBrowserDialog
            fbd.Description = "任意のフォルダを指定してください。"
            fbd.RootFolder = Environment.SpecialFolder.MyComputer

            If fbd.ShowDialog(Me) = Windows.Forms.DialogResult.OK Then
                ' A date subfolder is appended to the chosen folder, so repeated restores on the
                ' same day share one folder.
                Me.txtRestoreFolderPath.Text = IO.Path.Combine(fbd.SelectedPath, "AirBackFSリストア\" & Now.ToString("yyyyMMdd"))
            End If

            fbd.Dispose()

        Catch ex As Exception
            MessageBox.Show(Me, Reflection.MethodBase.GetCurrentMethod().ReflectedType.Name & ":" & Reflection.MethodBase.GetCurrentMethod().Name & vbNewLine & ex.Message, "AirBack エラー", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub

    ''' <summary>
    ''' Sorts once per click: assigning ListViewItemSorter sorts the items at once, and clearing it
    ''' keeps that order while letting later rows append unsorted.
    ''' </summary>
    Private Sub ListViewResult_ColumnClick(sender As System.Object, e As System.Windows.Forms.ColumnClickEventArgs) Handles ListViewResult.ColumnClick
        Try
            ' The first click on any column gives Descending, and later clicks alternate.
            Select Case _ListViewSortOrder
                Case SortOrder.None
                    _ListViewSortOrder = SortOrder.Descending
                Case SortOrder.Ascending
                    _ListViewSortOrder = SortOrder.Descending
                Case SortOrder.Descending
                    _ListViewSortOrder = SortOrder.Ascending
            End Select

            Dim tType As ListViewItemComparer.enmSortItem = ListViewItemComparer.enmSortItem.sNone

            ' Column 0 (name) is compared as text and column 2 (size) as bytes; other columns use
            ' sNone.
            Select Case e.Column
                Case 0
                    tType = ListViewItemComparer.enmSortItem.sString
                Case 2
                    tType = ListViewItemComparer.enmSortItem.sByte
            End Select
            Me.ListViewResult.ListViewItemSorter = New ListViewItemComparer(e.Column, _ListViewSortOrder, tType)
            Me.ListViewResult.ListViewItemSorter = Nothing

        Catch ex As Exception
            MessageBox.Show(Me, Reflection.MethodBase.GetCurrentMethod().ReflectedType.Name & ":" & Reflection.MethodBase.GetCurrentMethod().Name & vbNewLine & ex.Message, "AirBack エラー", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub

    ''' <summary>
    ''' Enables the date boxes and their separator labels only while the date filter is on.
    ''' </summary>
    Private Sub chkboxIncludeUpdate_CheckedChanged(sender As System.Object, e As System.EventArgs) Handles chkboxIncludeUpdate.CheckedChanged
        Dim flg As Boolean = Me.chkboxIncludeUpdate.Checked
        Me.txtYearS.Enabled = flg
        Me.txtYearE.Enabled = flg
        Me.txtMonthS.Enabled = flg
        Me.txtMonthE.Enabled = flg
        Me.txtDayS.Enabled = flg
        Me.txtDayE.Enabled = flg
        Me.lblFixSlash1.Enabled = flg
        Me.lblFixSlash2.Enabled = flg
        Me.lblFixSlash3.Enabled = flg
        Me.lblFixSlash4.Enabled = flg
        Me.lblFixFromTo.Enabled = flg
    End Sub

    Private Sub txtUpdate_KeyPress(sender As Object, e As System.Windows.Forms.KeyPressEventArgs) Handles txtYearS.KeyPress, txtMonthS.KeyPress, txtDayS.KeyPress, txtYearE.KeyPress, txtMonthE.KeyPress, txtDayE.KeyPress
        ' Allows only digits and backspace; characters added another way, such as by paste, are
        ' handled in LostFocus and by the date check.
        If (e.KeyChar < "0"c Or e.KeyChar > "9"c) And e.KeyChar <> vbBack Then
            e.Handled = True
        End If
    End Sub

    ''' <summary>
    ''' Zero-pads each part so the parts join into an eight-digit yyyyMMdd string, for example month
    ''' "5" becomes "05" and year "24" becomes "0024". The string search filter depends on this
    ''' fixed width.
    ''' </summary>
    Private Sub txtUpdate_LostFocus(sender As Object, e As System.EventArgs) Handles txtYearS.LostFocus, txtMonthS.LostFocus, txtDayS.LostFocus, txtYearE.LostFocus, txtMonthE.LostFocus, txtDayE.LostFocus
        Dim strTmp As String = CType(sender, System.Windows.Forms.TextBox).Text
        If strTmp.Trim = "" Then Exit Sub
        ' Pasted text that is not a whole number is left as typed; the search checks the date.
        If Not Integer.TryParse(strTmp, Nothing) Then Exit Sub

        Select Case True
            Case sender Is txtYearS Or sender Is txtYearE
                CType(sender, System.Windows.Forms.TextBox).Text = CInt(strTmp).ToString("0000")
            Case Else
                CType(sender, System.Windows.Forms.TextBox).Text = CInt(strTmp).ToString("00")
        End Select
    End Sub

    ''' <summary>
    ''' Validates the inputs, splits the keywords, runs the search and reports canceled, empty or
    ''' finished. Finally always restores the controls and cursor, even on the early exit at the
    ''' split.
    ''' </summary>
    Private Sub btnDoSearch_Click(sender As System.Object, e As System.EventArgs) Handles btnDoSearch.Click
        Dim StrDiv() As String
        Try
            If chkboxIncludeUpdate.Checked Then
                ' Any part of a start or end date makes the whole date required: a year alone
                ' forms "Y//", which IsDate rejects.
                If txtYearS.Text <> "" Or txtMonthS.Text <> "" Or txtDayS.Text <> "" Then
                    If Not IsDate(txtYearS.Text & "/" & txtMonthS.Text & "/" & txtDayS.Text) Then
                        MessageBox.Show(Me, "検索入力日付を確認してください。", "AirBack 注意", MessageBoxButtons.OK, MessageBoxIcon.Warning)
                        txtYearS.Focus()
                        Exit Sub
                    End If
                End If

                If txtYearE.Text <> "" Or txtMonthE.Text <> "" Or txtDayE.Text <> "" Then
                    If Not IsDate(txtYearE.Text & "/" & txtMonthE.Text & "/" & txtDayE.Text) Then
                        MessageBox.Show(Me, "検索入力日付を確認してください。", "AirBack 注意", MessageBoxButtons.OK, MessageBoxIcon.Warning)
                        txtYearE.Focus()
                        Exit Sub
                    End If
                End If

                ' The order of the two dates is checked only when both are complete; a one-sided
                ' range is accepted as it is.
                If txtYearS.Text <> "" And txtMonthS.Text <> "" And txtDayS.Text <> "" And _
                   (txtYearE.Text <> "" And txtMonthE.Text <> "" And txtDayE.Text <> "") Then

                    Dim dtFrom As DateTime = CDate(txtYearS.Text & "/" & txtMonthS.Text & "/" & txtDayS.Text)
                    Dim dtTo As DateTime = CDate(txtYearE.Text & "/" & txtMonthE.Text & "/" & txtDayE.Text)

                    If dtFrom > dtTo Then
                        MessageBox.Show(Me, "入力日付の大小関係を確認してください。", "AirBack 注意", MessageBoxButtons.OK, MessageBoxIcon.Warning)
                        txtYearS.Focus()
                        Exit Sub
                    End If

                End If

            End If

            ' Without a date filter a keyword is required, because the hint or an empty box would
            ' match every entry.
            If chkboxIncludeUpdate.Checked = False Then
                If txtFreeWord.Text.Trim = "" Or txtFreeWord.Text = _SaveHint Then
                    MessageBox.Show(Me, "検索条件が入力されていません。", "AirBack 注意", MessageBoxButtons.OK, MessageBoxIcon.Warning)
                    Exit Sub
                End If
            End If

            EnabledControls(False)

            ' "report:*.xls" gives two keywords, each searched in a separate pass, so an entry
            ' that matches both is listed twice.
            StrDiv = Split(txtFreeWord.Text.Trim, ":")
            If StrDiv Is Nothing OrElse StrDiv.Length = 0 Then Exit Sub

            _isSearchCanceled = False
            Cursor = Cursors.WaitCursor

            ' With the date filter on and no keyword, the single empty or hint value becomes "*"
            ' so that only the dates limit the results.
            If StrDiv.Length = 1 Then
                If StrDiv(0) = "" Or StrDiv(0) = _SaveHint Then
                    StrDiv(0) = "*"
                End If
            End If

            If chkboxIncludeUpdate.Checked Then
                ' Passes the dates as concatenated strings such as yyyyMMdd, which SearchFile
                ' compares as text with each entry's write date.
                SearchAndDisp(txtYearS.Text & txtMonthS.Text & txtDayS.Text, txtYearE.Text & txtMonthE.Text & txtDayE.Text, StrDiv)
            Else
                SearchAndDisp("", "", StrDiv)
            End If

            Cursor = Cursors.Default

            If _isSearchCanceled Then
                MessageBox.Show(Me, "検索を中止しました。", "AirBack 情報", MessageBoxButtons.OK, MessageBoxIcon.Information)
            Else
                If Me.ListViewResult.Items.Count = 0 Then
                    MessageBox.Show(Me, "検索結果がゼロ件です。", "AirBack 情報", MessageBoxButtons.OK, MessageBoxIcon.Information)
                Else
                    MessageBox.Show(Me, "検索が終了しました。", "AirBack 情報", MessageBoxButtons.OK, MessageBoxIcon.Information)
                End If
            End If

        Catch ex As Exception
            Cursor = Cursors.Default
            MessageBox.Show(Me, Reflection.MethodBase.GetCurrentMethod().ReflectedType.Name & ":" & Reflection.MethodBase.GetCurrentMethod().Name & vbNewLine & ex.Message, "AirBack エラー", MessageBoxButtons.OK, MessageBoxIcon.Error)
        Finally
            EnabledControls(True)
            Me.Cursor = Cursors.Default
        End Try
    End Sub

    ''' <summary>
    ''' Only sets the flag. The click is handled while a search runs because DispListViewItem calls
    ''' Application.DoEvents after each row.
    ''' </summary>
    Private Sub btnCancelSearch_Click(sender As System.Object, e As System.EventArgs) Handles btnCancelSearch.Click
        _isSearchCanceled = True
    End Sub

    ''' <summary>
    ''' Cancel is enabled exactly when the other controls are disabled. When enabling, the date
    ''' boxes then follow the checkbox again instead of simply being enabled.
    ''' </summary>
    Private Sub EnabledControls(ByVal isEnabled As Boolean)

        Me.btnDoSearch.Enabled = isEnabled
        Me.btnCancelSearch.Enabled = Not isEnabled

        Me.btnRestoreOpenFolder.Enabled = isEnabled
        Me.btnDoRestore.Enabled = isEnabled

        Me.btnClose.Enabled = isEnabled

        Me.chkboxIncludeUpdate.Enabled = isEnabled
        Me.txtYearS.Enabled = isEnabled
        Me.txtMonthS.Enabled = isEnabled
        Me.txtDayS.Enabled = isEnabled
        Me.txtYearE.Enabled = isEnabled
        Me.txtMonthE.Enabled = isEnabled
        Me.txtDayE.Enabled = isEnabled

        Me.txtYearS.Enabled = isEnabled
        Me.txtMonthS.Enabled = isEnabled
        Me.txtDayS.Enabled = isEnabled
        Me.txtYearE.Enabled = isEnabled
        Me.txtMonthE.Enabled = isEnabled
        Me.txtDayE.Enabled = isEnabled

        'チェックの位置で残すべきものを表示
        If Me.chkboxIncludeUpdate.Enabled Then
            Me.txtYearS.Enabled = Me.chkboxIncludeUpdate.Checked
            Me.txtMonthS.Enabled = Me.chkboxIncludeUpdate.Checked
            Me.txtDayS.Enabled = Me.chkboxIncludeUpdate.Checked
            Me.txtYearE.Enabled = Me.chkboxIncludeUpdate.Checked
            Me.txtMonthE.Enabled = Me.chkboxIncludeUpdate.Checked
            Me.txtDayE.Enabled = Me.chkboxIncludeUpdate.Checked
        End If
    End Sub

    ''' <summary>
    ''' Clears the results once and then, for each keyword, tries generations 00 to 99 and searches
    ''' only the generation folders that exist. Errors are rethrown with this method's name added.
    ''' </summary>
    Private Sub SearchAndDisp(findStart As String, findEnd As String, Optional StrDiv() As String = Nothing)
        Try
            ' A missing backup root ends the search quietly; the caller then reports according to
            ' the current row count.
            If IO.Directory.Exists(AddFolderSlash(_SetBackupPath)) = False Then
                Exit Sub
            End If
            Me.ListViewResult.Items.Clear()
            Dim tmpPath As String = ""
            For sdcnt As Integer = 0 To StrDiv.Length - 1
                If _isSearchCanceled Then Exit Sub
                For i As Integer = 0 To 99
                    ' Replacing "**" in the template gives one candidate generation folder for
                    ' each number, for example "...\LD\07\C\Data".
                    tmpPath = txtSearchPath.Text.Replace("**", i.ToString("00"))
                    If IO.Directory.Exists(AddFolderSlash(tmpPath)) = True Then
                        SearchFile(tmpPath, findStart, findEnd, StrDiv(sdcnt).Trim)
                    End If
                Next
            Next

        Catch ex As Exception
            Throw New ApplicationException(ex.Message & vbNewLine & Reflection.MethodBase.GetCurrentMethod().Name)
        End Try
    End Sub

    ''' <summary>
    ''' Keeps the path after the drive and takes the drive from the running executable: "D:\Bk" with
    ''' the program on F: gives "F:\Bk". On error it shows a message and returns "".
    ''' </summary>
    Private Function ChangeRealPath(ByVal srcPath As String) As String
        Try
            Dim base As String = System.Windows.Forms.Application.ExecutablePath
            Return base.Substring(0, 2) & srcPath.Substring(2, srcPath.Length - 2)
        Catch ex As Exception
            MessageBox.Show(Me, Reflection.MethodBase.GetCurrentMethod().ReflectedType.Name & ":" & Reflection.MethodBase.GetCurrentMethod().Name & vbNewLine & ex.Message, "AirBack エラー", MessageBoxButtons.OK, MessageBoxIcon.Error)
            Return ""
        End Try
    End Function

    ''' <summary>
    ''' Builds records of the form index|log prefix|source type|Folder or File|source
    ''' path|destination path. A selected folder is listed before its contents, and folders are
    ''' expanded recursively.
    ''' </summary>
    Private Function MakeListOfRestore(ByVal indexMain As Integer, ByVal keyLog As String, SelectedListViewItems As List(Of ListViewItem), ByRef cntF As Long, ByRef cntD As Long) As List(Of String)
        Try
            Dim lstTmp As List(Of String)
            lstTmp = New List(Of String)

            ' リストア先フォルダ
            Dim tmpToRestore As String = ""
            ' With the first option tmpToRestore stays empty, and Path.Combine("", name) leaves
            ' just the name or relative path as the destination.
            If Me.rdbRestoreSelect2.Checked = True Then
                tmpToRestore = Me.txtRestoreFolderPath.Text
            End If

            For Each iX As ListViewItem In SelectedListViewItems
                ' The Tag set by DispListViewItem holds the source type found during the search,
                ' so no path parsing is needed here.
                Dim eRX77SourceType As enmRX77SourceType = CType(iX.Tag, enmRX77SourceType)
                Dim objName As String = iX.SubItems.Item(0).Text
                Dim foundInFolder As String = iX.SubItems.Item(1).Text
                Dim sizeText As String = iX.SubItems.Item(2).Text
                Dim lastWriteTime As String = iX.SubItems.Item(4).Text

                ' A folder is recognised by an empty size column, because DispListViewItem writes
                ' "" as the size of folders.
                If sizeText = "" Then
                    'アイテムはフォルダ: PATH ADD
                    lstTmp.Add(indexMain & "|" & keyLog & "|" & eRX77SourceType.ToString & "|" & enmFolderOrFile.Folder & "|" & Path.Combine(foundInFolder, objName) & "|" & Path.Combine(tmpToRestore, objName))
                    cntD += 1
                    ' foundInFolder is passed as the base, so destinations of nested entries keep
                    ' their path relative to the folder where the selected item was found.
                    ReSerachFolderAndFile(indexMain, keyLog, eRX77SourceType, foundInFolder, tmpToRestore, Path.Combine(foundInFolder, objName), lstTmp, cntF, cntD)
                Else
                    'アイテムはファイル
                    lstTmp.Add(indexMain & "|" & keyLog & "|" & eRX77SourceType.ToString & "|" & enmFolderOrFile.File & "|" & Path.Combine(foundInFolder, objName) & "|" & Path.Combine(tmpToRestore, objName))
                    cntF += 1
                End If
            Next

            Return lstTmp

        Catch ex As Exception
            Throw New ApplicationException(ex.Message & vbNewLine & Reflection.MethodBase.GetCurrentMethod().Name)
        End Try
    End Function

    ''' <summary>
    ''' Builds records of the form source type|Folder or File|path. Unlike the restore list there is
    ''' no index, prefix or destination, and folders come after their contents.
    ''' </summary>
    Private Function MakeListOfDelete(ByVal SelectedListViewItems As List(Of ListViewItem), ByRef cntF As Long, ByRef cntD As Long) As List(Of String)
        Try
            Dim lstTmp As List(Of String)
            lstTmp = New List(Of String)

            For Each iX As ListViewItem In SelectedListViewItems
                Dim eRX77SourceType As enmRX77SourceType = CType(iX.Tag, enmRX77SourceType)
                Dim objName As String = iX.SubItems.Item(0).Text
                Dim foundInFolder As String = iX.SubItems.Item(1).Text
                Dim sizeText As String = iX.SubItems.Item(2).Text
                Dim lastWriteTime As String = iX.SubItems.Item(4).Text

                If sizeText = "" Then
                    '検索ルートの中に存在するフォルダ
                    ReSerachFolderAndFileForDelete(eRX77SourceType, Path.Combine(foundInFolder, objName), lstTmp, cntF, cntD)
                    lstTmp.Add(eRX77SourceType.ToString & "|" & enmFolderOrFile.Folder & "|" & Path.Combine(foundInFolder, objName))
                    cntD += 1
                Else
                    '検索ルートの中に存在するファイル
                    lstTmp.Add(eRX77SourceType.ToString & "|" & enmFolderOrFile.File & "|" & IO.Path.Combine(foundInFolder, objName))
                    cntF += 1
                End If
            Next

            Return lstTmp

        Catch ex As Exception
            Throw New ApplicationException(ex.Message & vbNewLine & Reflection.MethodBase.GetCurrentMethod().Name)
        End Try
    End Function

    ''' <summary>
    ''' Adds all files of StartPath, then handles each subfolder depth-first, adding the subfolder
    ''' only after its own contents. The counters are increased per entry.
    ''' </summary>
    Private Function ReSerachFolderAndFileForDelete(ByVal eRX77SourceType As enmRX77SourceType, ByVal StartPath As String, ByRef lstTmp As List(Of String), ByRef cntF As Long, ByRef cntD As Long) As Boolean
        Try
            Dim myDir As New System.IO.DirectoryInfo(AddFolderSlash(StartPath))   'ディレクトリの場合ファイル

            Dim myFindedFile As System.IO.FileInfo
            Dim myFindedFolder As System.IO.DirectoryInfo

            For Each myFindedFile In myDir.GetFiles
                lstTmp.Add(eRX77SourceType.ToString & "|" & enmFolderOrFile.File & "|" & myFindedFile.FullName)
                cntF += 1
            Next
            For Each myFindedFolder In myDir.GetDirectories
                '孫ルートの追加
                ReSerachFolderAndFileForDelete(eRX77SourceType, myFindedFolder.FullName, lstTmp, cntF, cntD)
                lstTmp.Add(eRX77SourceType.ToString & "|" & enmFolderOrFile.Folder & "|" & myFindedFolder.FullName)
                cntD += 1
            Next

            Return True

        Catch ex As Exception
            Throw New ApplicationException(ex.Message & vbNewLine & Reflection.MethodBase.GetCurrentMethod().Name)
        End Try
    End Function

    ''' <summary>
    ''' Walks StartPath in pre-order: the files, then each subfolder's entry followed by its
    ''' contents. The destination is ToRestore plus the path relative to BackupFolder.
    ''' </summary>
    Private Function ReSerachFolderAndFile(ByVal indexMain As Integer, ByVal keyLog As String, ByVal eRX77SourceType As enmRX77SourceType, ByVal BackupFolder As String, ByVal ToRestore As String, ByVal StartPath As String, ByRef lstTmp As List(Of String), ByRef cntF As Long, ByRef cntD As Long) As Boolean
        Try
            Dim myDir As New DirectoryInfo(AddFolderSlash(StartPath))   'ディレクトリの場合ファイル

            Dim myFindedFile As System.IO.FileInfo
            Dim myFindedFolder As System.IO.DirectoryInfo

            For Each myFindedFile In myDir.GetFiles
                ' Both paths pass through ToYenPath so the prefix match compares the same form:
                ' with BackupFolder "X\Data" and file "X\Data\Docs\a.txt" the destination is
                ' ToRestore\Docs\a.txt.
                lstTmp.Add(indexMain.ToString & "|" & keyLog & "|" & eRX77SourceType.ToString & "|" & enmFolderOrFile.File & "|" & myFindedFile.FullName & "|" & Path.Combine(ToRestore, ToYenPath(myFindedFile.FullName).Replace(ToYenPath(BackupFolder) & "\", "")))
                cntF += 1
            Next
            For Each myFindedFolder In myDir.GetDirectories
                lstTmp.Add(indexMain.ToString & "|" & keyLog & "|" & eRX77SourceType.ToString & "|" & enmFolderOrFile.Folder & "|" & myFindedFolder.FullName & "|" & Path.Combine(ToRestore, ToYenPath(myFindedFolder.FullName).Replace(ToYenPath(BackupFolder) & "\", "")))
                cntD += 1
                '孫ルートの追加
                ReSerachFolderAndFile(indexMain, keyLog, eRX77SourceType, BackupFolder, ToRestore, myFindedFolder.FullName, lstTmp, cntF, cntD)
            Next

            Return True
        Catch ex As Exception
            Throw New ApplicationException(ex.Message & vbNewLine & Reflection.MethodBase.GetCurrentMethod().Name)
        End Try
    End Function

    ''' <summary>
    ''' Matches the files and then the subfolders of one folder against a keyword and a date range,
    ''' lists the hits, and recurses into every subfolder not rejected. BasePath stays the
    ''' generation folder of the top call.
    ''' </summary>
    Private Sub SearchFile(ByVal SearchPath As String, findStart As String, findEnd As String, StrDiv As String, Optional BasePath As String = "")
        Try
            ' The recursive calls pass on the SearchPath of the first call for this generation.
            If BasePath = "" Then BasePath = Path.GetFullPath(SearchPath)
            Dim removeString As String = ""
            Dim generation As String = ""

            Dim rx77 As String = ""
            Dim eRx77Source As enmRX77SourceType = enmRX77SourceType.SearchResultFolderName
            Dim fiTmp As IO.FileInfo = Nothing
            Dim BackupFolder As String

            ' Paths below this root start with "\" plus the two-letter source folder, "\", and the
            ' two-digit generation, which the Substring calls below depend on.
            BackupFolder = Path.Combine(_SetBackupPath, "RI\$AFS")

            Dim lstTmp() As String
            lstTmp = System.IO.Directory.GetFiles(SearchPath & "\")
            Dim isDisp As Boolean = False 'クエリの基本条件で画面表示するか
            Dim workBuf1 As String = ""
            Dim isMatchFreeWord As Boolean = False
            Dim workStr As String = ""

            For itmRet As Integer = 0 To lstTmp.Length - 1
                If _isSearchCanceled Then Exit Sub

                fiTmp = New IO.FileInfo(lstTmp(itmRet))
                ' For "...\RI\$AFS\LD\00\C\x.txt" the remainder is "\LD\00\C\x.txt": Substring(1,
                ' 2) gives "LD" and Substring(4, 2) gives "00".
                removeString = ToYenPath(fiTmp.FullName).Replace(ToYenPath(BackupFolder), "")
                rx77 = removeString.Substring(1, 2)
                generation = removeString.Substring(4, 2)
                eRx77Source = ChgRx77SourceType(rx77)

                isDisp = False  '未チェック(未タッチ)
                isMatchFreeWord = False
                workBuf1 = fiTmp.LastWriteTime.ToString("yyyyMMdd")
                ' The keyword is lowercased and escaped, and only "*" becomes a wildcard:
                ' "Rep*.xls" becomes "rep.*\.xls". The pattern can match anywhere in the file's
                ' lowercased full path, folders included.
                workStr = StrDiv.ToLower
                workStr = System.Text.RegularExpressions.Regex.Escape(workStr)
                workStr = workStr.Replace("\*", ".*")
                If System.Text.RegularExpressions.Regex.IsMatch(fiTmp.FullName.ToLower, "^.*(" & workStr & ").*$") = True Then isMatchFreeWord = True

                ' An empty start or end date means no limit on that side. The comparisons are on
                ' eight-digit yyyyMMdd strings, so text order matches date order.
                If isMatchFreeWord = True Then
                    Select Case True
                        Case findStart = "" And findEnd = ""
                            isDisp = True   '(検索開始日付に制限無 and 検索終了日付に制限無)
                        Case findStart <> "" And findEnd = ""
                            If findStart <= workBuf1 Then isDisp = True '(検索開始日付に制限有 and 検索終了日付に制限無)
                        Case findStart = "" And findEnd <> ""
                            If workBuf1 <= findEnd Then isDisp = True   '(検索開始日付に制限無 and 検索終了日付に制限有)
                        Case findStart <> "" And findEnd <> ""
                            If findStart <= workBuf1 And workBuf1 <= findEnd Then isDisp = True '(検索開始日付に制限有 and 検索終了日付に制限有)
                    End Select

                    If isDisp = True Then
                        ' The size passed is the real byte length, which is never below 0, so
                        ' DispListViewItem treats the row as a file.
                        DispListViewItem(fiTmp.Name, Path.GetDirectoryName(fiTmp.FullName), fiTmp.Length, fiTmp.LastWriteTime.ToString("yyyy/MM/dd HH:mm"), generation, eRx77Source)
                    End If
                End If
            Next

            'フォルダだけの処理に分ける
            Dim diP As New IO.DirectoryInfo(AddFolderSlash(SearchPath))
            Dim fldBase As String = ""

            If diP.GetDirectories.Length = 0 Then Exit Sub

            For Each dirTmp As IO.DirectoryInfo In diP.GetDirectories
                If _isSearchCanceled Then Exit Sub

                ' Folder names are matched and rejected on their path relative to the generation
                ' folder, lowercased; files were matched on their full path.
                fldBase = dirTmp.FullName.Replace(AddFolderSlash(BasePath), "").ToLower

                ' A rejected folder is skipped with GoTo, which bypasses both its listing and the
                ' recursive call, so nothing below it is searched.
                For j As Integer = 0 To _tSeparateSettings.tSetting(_tSettingIndex).RejectFolder.Count - 1
                    If fldBase = _tSeparateSettings.tSetting(_tSettingIndex).RejectFolder(j).ToLower Then
                        GoTo JumpLabel
                    End If
                Next

                isMatchFreeWord = False
                workStr = StrDiv.ToLower
                workStr = System.Text.RegularExpressions.Regex.Escape(workStr)
                workStr = workStr.Replace("\*", ".*")
                If System.Text.RegularExpressions.Regex.IsMatch(fldBase.ToLower, "^.*(" & workStr & ").*$") = True Then isMatchFreeWord = True

                If isMatchFreeWord = True Then
                    removeString = ToYenPath(dirTmp.FullName).Replace(ToYenPath(BackupFolder), "")
                    rx77 = removeString.Substring(1, 2)
                    ' Folders just below the backup root can be too short for a generation part,
                    ' so the generation is left empty instead of reading past the end.
                    If removeString.Length >= 6 Then
                        generation = removeString.Substring(4, 2)
                    Else
                        generation = ""
                    End If

                    eRx77Source = ChgRx77SourceType(rx77)
                    '画面表示のチェック
                    isDisp = False
                    workBuf1 = dirTmp.LastWriteTime.ToString("yyyyMMdd")
                    Select Case True
                        Case findStart = "" And findEnd = ""
                            isDisp = True   '(検索開始日付に制限無 and 検索終了日付に制限無)
                        Case findStart <> "" And findEnd = ""
                            If findStart <= workBuf1 Then isDisp = True '(検索開始日付に制限有 and 検索終了日付に制限無)
                        Case findStart = "" And findEnd <> ""
                            If workBuf1 <= findEnd Then isDisp = True   '(検索開始日付に制限無 and 検索終了日付に制限有)
                        Case findStart <> "" And findEnd <> ""
                            If findStart <= workBuf1 And workBuf1 <= findEnd Then isDisp = True '(検索開始日付に制限有 and 検索終了日付に制限有)
                        Case Else
                    End Select

                    If isDisp = True Then
                        ' A length of -1 marks a folder for DispListViewItem. Its time uses the
                        ' default DateTime format, unlike the fixed format used for files.
                        DispListViewItem(dirTmp.Name, Path.GetDirectoryName(dirTmp.FullName), -1, dirTmp.LastWriteTime.ToString, generation, eRx77Source)
                    End If
                End If
                ' Recursion happens whether or not this folder matched, so matching entries deeper
                ' down are still found.
                SearchFile(dirTmp.FullName, findStart, findEnd, StrDiv, BasePath)
JumpLabel:
            Next
        Catch ex As Exception
            Throw New ApplicationException(ex.Message & vbNewLine & Reflection.MethodBase.GetCurrentMethod().Name)
        End Try

    End Sub

    ''' <summary>
    ''' Appends one result row. Subitems are folder (1), size (2), time (3) and generation (4), and
    ''' MakeListOfRestore and MakeListOfDelete read them back by these positions.
    ''' </summary>
    Private Function DispListViewItem(ByVal nameObj As String, ByVal pathFolder As String, ByVal length As Long, ByVal updateTime As String, ByVal generation As String, ByVal eRX77SourceType As enmRX77SourceType) As Boolean
        Try
            Dim intCnt As Integer
            intCnt = Me.ListViewResult.Items.Count
            ' The key is the row number counted from 1; the image index given here is replaced
            ' just below.
            Me.ListViewResult.Items.Add((intCnt + 1).ToString, nameObj, intCnt)

            Dim iIcon As Integer
            ' Folders get icon 0, files get the position of their extension in _listExt, and
            ' unknown extensions fall back to icon 1.
            If length < 0 Then
                iIcon = 0
            Else
                iIcon = _listExt.IndexOf(Path.GetExtension(nameObj))
                If iIcon < 0 Then iIcon = 1
            End If
            Me.ListViewResult.Items(Me.ListViewResult.Items.Count - 1).ImageIndex = iIcon

            ' Name is "0" for folders and "1" for files, so the kind can be read without looking
            ' at the size column.
            Select Case length
                Case -1
                    Me.ListViewResult.Items(Me.ListViewResult.Items.Count - 1).Name = "0"
                Case Else
                    Me.ListViewResult.Items(Me.ListViewResult.Items.Count - 1).Name = "1"
            End Select
            ' The source type stored here is later cast back from Tag when the restore and delete
            ' lists are built.
            Me.ListViewResult.Items(Me.ListViewResult.Items.Count - 1).Tag = eRX77SourceType

            Me.ListViewResult.Items(Me.ListViewResult.Items.Count - 1).SubItems.Add(pathFolder)

            If length <> -1 Then
                ' Only the first element of CnvUnit's result, the converted byte size, is shown.
                Dim tmpVal() As String = CnvUnit(enmCalUnitType.E_B, CULng(length), CULng(length))
                Me.ListViewResult.Items(Me.ListViewResult.Items.Count - 1).SubItems.Add(tmpVal(0))
            Else
                Me.ListViewResult.Items(Me.ListViewResult.Items.Count - 1).SubItems.Add("")
            End If
            Me.ListViewResult.Items(Me.ListViewResult.Items.Count - 1).SubItems.Add(updateTime)
            Me.ListViewResult.Items(Me.ListViewResult.Items.Count - 1).SubItems.Add(generation)

            Me.ListViewResult.EnsureVisible(Me.ListViewResult.Items.Count - 1)
            ' Lets the new row appear and lets a click on the cancel button run during a long
            ' search.
            Application.DoEvents()

            Return True

        Catch ex As Exception
            Throw New ApplicationException(ex.Message & vbNewLine & Reflection.MethodBase.GetCurrentMethod().Name)
        End Try

    End Function

End Class
