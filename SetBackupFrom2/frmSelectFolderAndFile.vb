' Shows the entries of one backup source folder in a checklist and reports the ones the user
' unchecks as exclusions. Construction stores the settings, and Load starts a one-shot timer, so
' DispItems fills the list after the form is shown. DispItems works out the source folder from the
' backup kind, skips entries that match the reject rules, then unchecks the folders and files
' already saved as rejected. Apply collects the unchecked entries, sets the backup path again, and
' passes everything to the owner through SendRejectData before closing.
Imports ReadWriteXML
Imports CommonVB.CommonFunc

Public Class frmSelectFolderAndFile
    ''' <summary>
    ''' Holds the result of CloneCopy on the main settings; DispItems reads its rejected folder
    ''' names and rejected extension patterns.
    ''' </summary>
    Private _tMain As ReadWriteConfigXML.clsSettingMain
    ''' <summary>
    ''' Holds the result of CloneCopy on the per-backup setting; btnApply_Click may overwrite its
    ''' BackupObject before raising the event.
    ''' </summary>
    Private _tSetting As ReadWriteConfigXML.clsSetting
    ''' <summary>
    ''' Current sort direction. The first column click moves it from None to Descending, and later
    ''' clicks switch between Descending and Ascending.
    ''' </summary>
    Private _ListViewSortOrder As Windows.Forms.SortOrder = Windows.Forms.SortOrder.None
    ''' <summary>
    ''' When True, only files are listed, and the item array is sized from the file count alone.
    ''' </summary>
    Private _isOnlyFile As Boolean = False

    ''' <summary>
    ''' Raised by Apply with the unchecked folder paths, the unchecked file paths, the resulting
    ''' backup path, and whether every listed entry was unchecked.
    ''' </summary>
    Public Event SendRejectData(ByVal lstFolder As List(Of String), ByVal lstFile As List(Of String), ByVal lstBackup As String, ByVal IsRejectAll As Boolean)

    Public Sub New(ByVal tMain As ReadWriteConfigXML.clsSettingMain, ByVal tSet As ReadWriteConfigXML.clsSetting, Optional ByVal isOnlyFile As Boolean = False)

        ' この呼び出しは、Windows フォーム デザイナで必要です。
        Me.InitializeComponent()

        ' InitializeComponent() 呼び出しの後で初期化を追加します。
        _tMain = tMain.CloneCopy
        ' CloneCopy is used on both settings, so Apply edits the form's own instance rather than
        ' the argument objects.
        _tSetting = tSet.CloneCopy
        _isOnlyFile = isOnlyFile

    End Sub

    Private Sub frmSelectFolderAndFile_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Try
            ' The form stays disabled with a wait cursor until tmrOneShot_Tick has run DispItems.
            ' This lets the window appear before the folder scan starts.
            Me.Enabled = False
            Me.Cursor = Windows.Forms.Cursors.WaitCursor
            tmrOneShot.Enabled = True

        Catch ex As Exception
            Windows.Forms.MessageBox.Show(Me, System.Reflection.MethodBase.GetCurrentMethod.ReflectedType.Name & ":" & System.Reflection.MethodBase.GetCurrentMethod.Name & vbCrLf & ex.Message, _
                                          "AirBack エラー", Windows.Forms.MessageBoxButtons.OK, Windows.Forms.MessageBoxIcon.Error)
        End Try
    End Sub

    Private Sub frmSelectFolderAndFile_FormClosed(ByVal sender As System.Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles MyBase.FormClosed

    End Sub

    Private Sub ListViewExclude_ColumnClick(ByVal sender As System.Object, ByVal e As System.Windows.Forms.ColumnClickEventArgs) Handles ListViewExclude.ColumnClick
        Try
            ' No case for the starting value is needed, because every value of the enum is
            ' covered.
            Select Case _ListViewSortOrder
                Case Windows.Forms.SortOrder.None
                    _ListViewSortOrder = Windows.Forms.SortOrder.Descending
                Case Windows.Forms.SortOrder.Ascending
                    _ListViewSortOrder = Windows.Forms.SortOrder.Descending
                Case Windows.Forms.SortOrder.Descending
                    _ListViewSortOrder = Windows.Forms.SortOrder.Ascending
            End Select

            ' Column 0 compares item text and column 1 uses integer comparison. Any other column
            ' keeps enmSortItem.none.
            Dim eSort As CommonVB.ListViewItemComparer.enmSortItem = CommonVB.ListViewItemComparer.enmSortItem.none

            Select Case e.Column
                Case 0
                    eSort = CommonVB.ListViewItemComparer.enmSortItem.Text
                Case 1
                    eSort = CommonVB.ListViewItemComparer.enmSortItem.SortItemInt
            End Select
            ' Assigning a sorter makes the ListView sort its items at once.
            Me.ListViewExclude.ListViewItemSorter = New CommonVB.ListViewItemComparer(e.Column, _ListViewSortOrder, eSort)
            ' Clearing the sorter keeps the new order, and later additions are not sorted
            ' automatically.
            Me.ListViewExclude.ListViewItemSorter = Nothing
        Catch ex As Exception
            Windows.Forms.MessageBox.Show(Me, System.Reflection.MethodBase.GetCurrentMethod.ReflectedType.Name & ":" & System.Reflection.MethodBase.GetCurrentMethod.Name & vbCrLf & ex.Message, _
                                          "AirBack エラー", Windows.Forms.MessageBoxButtons.OK, Windows.Forms.MessageBoxIcon.Error)
        End Try
    End Sub

    ''' <summary>
    ''' One handler serves both buttons. The sender decides whether every item is checked or every
    ''' item is unchecked.
    ''' </summary>
    Private Sub btnAll_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnAllCheck.Click, btnAllCancel.Click
        Try
            Dim isChecked As Boolean
            Select Case True
                Case sender Is btnAllCheck
                    isChecked = True
                Case sender Is btnAllCancel
                    isChecked = False
            End Select

            For Each ltm As Windows.Forms.ListViewItem In Me.ListViewExclude.Items
                ltm.Checked = isChecked
            Next
        Catch ex As Exception
            Windows.Forms.MessageBox.Show(Me, System.Reflection.MethodBase.GetCurrentMethod.ReflectedType.Name & ":" & System.Reflection.MethodBase.GetCurrentMethod.Name & vbCrLf & ex.Message, _
                                          "AirBack エラー", Windows.Forms.MessageBoxButtons.OK, Windows.Forms.MessageBoxIcon.Error)
        End Try
    End Sub

    ''' <summary>
    ''' Only unchecked items are collected. An item Name of "0" marks a folder and "1" marks a file,
    ''' the same markers DispItems uses when it restores rejected entries.
    ''' </summary>
    Private Sub btnApply_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnApply.Click
        Try
            Dim lstFolder As List(Of String) = New List(Of String)
            Dim lstFile As List(Of String) = New List(Of String)

            For Each lstViewItem As Windows.Forms.ListViewItem In Me.ListViewExclude.Items
                If lstViewItem.Name = "0" And lstViewItem.Checked = False Then
                    lstFolder.Add(lstViewItem.Text)
                End If
                If lstViewItem.Name = "1" And lstViewItem.Checked = False Then
                    lstFile.Add(lstViewItem.Text)
                End If
            Next

            ' Runs only when at least one entry is still checked. If the list is empty, 0 equals
            ' 0, so this block is skipped and BackupObject is left unchanged.
            If Not (lstFolder.Count + lstFile.Count) = Me.ListViewExclude.Items.Count Then
                ' For LD the user-entered path is kept. Every other kind is cleared first and then
                ' set again from a special folder below.
                If Not _tSetting.BackupKind = CommonVB.CommonFunc.enmBackupKind.LD Then
                    _tSetting.BackupObject = ""
                End If

                Select Case _tSetting.BackupKind
                    Case CommonVB.CommonFunc.enmBackupKind.DT
                        _tSetting.BackupObject = System.Environment.GetFolderPath(Environment.SpecialFolder.DesktopDirectory)
                    Case CommonVB.CommonFunc.enmBackupKind.MD
                        _tSetting.BackupObject = System.Environment.GetFolderPath(Environment.SpecialFolder.Personal)
                    Case CommonVB.CommonFunc.enmBackupKind.MM
                        _tSetting.BackupObject = System.Environment.GetFolderPath(Environment.SpecialFolder.MyMusic)
                    Case CommonVB.CommonFunc.enmBackupKind.MP
                        _tSetting.BackupObject = System.Environment.GetFolderPath(Environment.SpecialFolder.MyPictures)
                    Case CommonVB.CommonFunc.enmBackupKind.MV
                        _tSetting.BackupObject = System.IO.Path.Combine(System.IO.Path.GetDirectoryName(System.Environment.GetFolderPath(Environment.SpecialFolder.DesktopDirectory)), "videos")
                End Select
            End If
            ' True when every entry is unchecked, and also when the list is empty.
            Dim isRejectAll As Boolean = lstFolder.Count + lstFile.Count = Me.ListViewExclude.Items.Count
            RaiseEvent SendRejectData(lstFolder, lstFile, _tSetting.BackupObject, isRejectAll)
            Me.Close()
        Catch ex As Exception
            Windows.Forms.MessageBox.Show(Me, System.Reflection.MethodBase.GetCurrentMethod.ReflectedType.Name & ":" & System.Reflection.MethodBase.GetCurrentMethod.Name & vbCrLf & ex.Message, _
                                          "AirBack エラー", Windows.Forms.MessageBoxButtons.OK, Windows.Forms.MessageBoxIcon.Error)
        End Try
    End Sub

    Private Sub btnCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCancel.Click
        Me.Close()
    End Sub

    Private Sub tmrOneShot_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tmrOneShot.Tick
        ' The timer is stopped first, so DispItems runs only once per load.
        tmrOneShot.Enabled = False
        Try
            DispItems()
        Catch ex As Exception
            ' If loading fails, Apply is disabled. This keeps an incomplete list from being
            ' reported as exclusions.
            btnApply.Enabled = False
            Windows.Forms.MessageBox.Show(Me, System.Reflection.MethodBase.GetCurrentMethod.ReflectedType.Name & ":" & System.Reflection.MethodBase.GetCurrentMethod.Name & vbCrLf & ex.Message, _
                                          "AirBack エラー", Windows.Forms.MessageBoxButtons.OK, Windows.Forms.MessageBoxIcon.Error)
        End Try
        Me.Cursor = Windows.Forms.Cursors.Default
        Me.Enabled = True
    End Sub

    ''' <summary>
    ''' Fills ListViewExclude from the source folder. Early returns for a missing path, an
    ''' unreachable host, a folder that does not exist, or an empty folder leave the list empty
    ''' without an error. Other exceptions are rethrown as ApplicationException to tmrOneShot_Tick.
    ''' </summary>
    Private Sub DispItems()
        Try
            Me.Cursor = Windows.Forms.Cursors.WaitCursor

            '臨時
            Dim intIndex As Integer
            Dim lstViewItems As Windows.Forms.ListViewItem()
            Dim objDirInfo As System.IO.DirectoryInfo = Nothing

            Me.ListViewExclude.Items.Clear()
            Me.ImageListForIcon.Images.Clear()

            Dim backupTarget = ""
            Try
                ' Uses the same kind-to-folder mapping as btnApply_Click, except that LD reads the
                ' stored BackupObject.
                Select Case _tSetting.BackupKind
                    Case CommonVB.CommonFunc.enmBackupKind.DT
                        backupTarget = System.Environment.GetFolderPath(Environment.SpecialFolder.DesktopDirectory)
                    Case CommonVB.CommonFunc.enmBackupKind.MD
                        backupTarget = System.Environment.GetFolderPath(Environment.SpecialFolder.Personal)
                    Case CommonVB.CommonFunc.enmBackupKind.MM
                        backupTarget = System.Environment.GetFolderPath(Environment.SpecialFolder.MyMusic)
                    Case CommonVB.CommonFunc.enmBackupKind.MP
                        backupTarget = System.Environment.GetFolderPath(Environment.SpecialFolder.MyPictures)
                    Case CommonVB.CommonFunc.enmBackupKind.MV
                        backupTarget = System.IO.Path.Combine(System.IO.Path.GetDirectoryName(System.Environment.GetFolderPath(Environment.SpecialFolder.DesktopDirectory)), "videos")
                    Case CommonVB.CommonFunc.enmBackupKind.LD
                        backupTarget = _tSetting.BackupObject
                End Select
            Catch ex As Exception
                Me.Cursor = Windows.Forms.Cursors.Default
                Windows.Forms.MessageBox.Show(Me, System.Reflection.MethodBase.GetCurrentMethod.ReflectedType.Name & ":" & System.Reflection.MethodBase.GetCurrentMethod.Name & vbCrLf & ex.Message, _
                                              "AirBack エラー", Windows.Forms.MessageBoxButtons.OK, Windows.Forms.MessageBoxIcon.Error)
                Return
            End Try


            '対象パスが未入力なら、ユーザー入力を待つ
            If backupTarget.Trim = "" Then
                Me.Cursor = Windows.Forms.Cursors.Default
                Return
            End If

            'ネットワーク上のパスならNW接続の確認
            If backupTarget.StartsWith("\\") Then
                Dim temp() As String
                ' Splitting "\\server\share" on the backslash gives "", "", "server", "share", so
                ' temp(2) is the host name that gets pinged.
                temp = backupTarget.Split("\"c)
                Using outPing As New System.Net.NetworkInformation.Ping
                    Dim pr As System.Net.NetworkInformation.PingReply

                    pr = outPing.Send(temp(2))
                    If Not (pr.Status = System.Net.NetworkInformation.IPStatus.Success) Then
                        Me.Cursor = Windows.Forms.Cursors.Default
                        Windows.Forms.MessageBox.Show(Me, "ネットワーク接続ができませんでした。", "AirBack 注意", Windows.Forms.MessageBoxButtons.OK, Windows.Forms.MessageBoxIcon.Warning)
                        Return
                    End If
                End Using
            End If

            ''存在チェックをする
            objDirInfo = New System.IO.DirectoryInfo(CommonVB.CommonFunc.AddFolderSlash(backupTarget))
            If Not objDirInfo.Exists Then
                Me.Cursor = Windows.Forms.Cursors.Default
                Return
            End If
            ''アイテムなし(Fileのみは中身が空ファイルは表示できない問題あり)
            If objDirInfo.GetDirectories().Length = 0 And objDirInfo.GetFiles.Length = 0 Or (_isOnlyFile AndAlso objDirInfo.GetFiles.Length = 0) Then
                Me.Cursor = Windows.Forms.Cursors.Default
                Return
            End If

            intIndex = 0
            Dim isPathCheck As Boolean = True
            Dim ImgSmall As List(Of IntPtr) = New List(Of IntPtr)

            ' The array has one slot per directory entry. Every skipped entry adds one to
            ' iErrCount, so the unused tail can be cut off later.
            If _isOnlyFile Then
                '全てがファイルのため省力
                ReDim lstViewItems(objDirInfo.GetFiles.Length - 1)
            Else
                ReDim lstViewItems(objDirInfo.GetDirectories().Length + objDirInfo.GetFiles.Length - 1)
            End If

            ' isPathCheck is passed to AddItemToListView2. It becomes False only for the Desktop
            ' kind with an empty BackupObject.
            If _tSetting.BackupKind = CommonVB.CommonFunc.enmBackupKind.DT Then
                'Desktopの場合できれば存在チェックを省く
                If _tSetting.BackupObject = "" Then
                    isPathCheck = False
                End If
            End If

            '配列に読込
            Dim iErrCount As Integer = 0
            For Each objDir As System.IO.DirectoryInfo In objDirInfo.GetDirectories()
                ' In file-only mode the array has no folder slots. The loop exits at the first
                ' folder without counting it, since that folder never had a slot.
                If _isOnlyFile Then
                    'ファイルのみの場合、フォルダは配列に含まれない
                    Exit For
                ElseIf (objDir.Attributes And System.IO.FileAttributes.System) = System.IO.FileAttributes.System Then
                    iErrCount += 1
                    '隠しフォルダは無視
                ElseIf _tMain.RejectFolderName.IndexOf(objDir.FullName.ToLower) >= 0 Then
                    iErrCount += 1
                ElseIf CommonVB.CommonFunc.SystemRecoveryFolder.IndexOf(objDir.FullName.Replace(System.IO.Path.GetPathRoot(backupTarget), "")) >= 0 Then
                    '隠しフォルダは無視
                    iErrCount += 1
                ElseIf _tSetting.BackupKind = enmBackupKind.MD AndAlso (objDir.FullName = System.Environment.GetFolderPath(System.Environment.SpecialFolder.MyMusic) Or _
                        objDir.FullName = System.Environment.GetFolderPath(System.Environment.SpecialFolder.MyPictures)) Then
                    iErrCount += 1
                Else
                    If Not _isOnlyFile Then
                        ' A False result counts as a skip, just like a filtered entry.
                        If Not CommonVB.CommonFunc.AddItemToListView2(isPathCheck, objDir.FullName, _
                                                                   objDir.LastWriteTime, _
                                                                   lstViewItems, _
                                                                   Me.ImageListForIcon, ImgSmall, intIndex) Then
                            iErrCount += 1
                        End If
                    End If
                End If
            Next

            For Each objFile As System.IO.FileInfo In objDirInfo.GetFiles()
                ' For each reject pattern, the directory is listed with that pattern. The file is
                ' skipped if any returned name matches its name, ignoring case.
                For i As Integer = 0 To _tMain.RejectExtName.Count - 1
                    Dim lst() As String = Nothing
                    lst = System.IO.Directory.GetFiles(objDirInfo.FullName, _tMain.RejectExtName.Item(i))
                    If lst Is Nothing Then Exit For

                    For j As Integer = 0 To lst.Length - 1
                        If System.IO.Path.GetFileName(lst(j)).ToLower = objFile.Name.ToLower Then
                            iErrCount += 1
                            ' Jumps past the attribute check and the add, so a rejected file is
                            ' counted only once.
                            GoTo NextFile
                        End If
                    Next
                Next
                ' Files with the System attribute are counted as skipped and are not added.
                If Not (objFile.Attributes And System.IO.FileAttributes.System) = System.IO.FileAttributes.System Then
                    If Not CommonVB.CommonFunc.AddItemToListView2(isPathCheck, objFile.FullName, _
                                                        objFile.LastWriteTime, _
                                                        lstViewItems, _
                                                        Me.ImageListForIcon, ImgSmall, intIndex) Then
                        iErrCount += 1
                    End If
                Else
                    iErrCount += 1
                End If
NextFile:
            Next

            '1つでもエラーがあったらサイズを再設定
            If iErrCount > 0 Then
                ' Removes iErrCount slots from the end. For example, 5 folders and 3 files give 8
                ' slots, and 2 skipped entries leave 6. This assumes the added items fill the
                ' leading slots.
                Array.Resize(lstViewItems, lstViewItems.Length - iErrCount)
            End If

            '同期クリア
            Me.ListViewExclude.BeginUpdate()
            Me.ListViewExclude.Items.Clear()
            Me.ListViewExclude.Items.AddRange(lstViewItems)
            Me.ListViewExclude.EndUpdate()

            ' Saved rejections are shown by unchecking matching folder items, ignoring case. Only
            ' the first match for each saved path is unchecked.
            For Each sPath As String In _tSetting.RejectFolder
                For i As Integer = 0 To Me.ListViewExclude.Items.Count - 1
                    If Me.ListViewExclude.Items(i).Name = "0" AndAlso Me.ListViewExclude.Items(i).Text.ToLower = sPath.ToLower Then
                        Me.ListViewExclude.Items(i).Checked = False
                        Exit For
                    End If
                Next
            Next

            ' Does the same for saved file rejections, matching only items whose Name is "1".
            For Each sPath As String In _tSetting.RejectFile
                For i As Integer = 0 To Me.ListViewExclude.Items.Count - 1
                    If Me.ListViewExclude.Items(i).Name = "1" AndAlso Me.ListViewExclude.Items(i).Text.ToLower = sPath.ToLower Then
                        Me.ListViewExclude.Items(i).Checked = False
                        Exit For
                    End If
                Next
            Next
            lstViewItems = Nothing

            Me.Cursor = Windows.Forms.Cursors.Default
        Catch ex As Exception
            ' Only the message and this method's name are kept. tmrOneShot_Tick shows them to the
            ' user.
            Throw New ApplicationException(ex.Message & vbCrLf & System.Reflection.MethodBase.GetCurrentMethod.Name)
        End Try
    End Sub

End Class
