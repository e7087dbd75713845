''' <summary>
''' A dialog that lists the files directly inside one folder with checkboxes so the user can choose
''' which files to leave out. Load disables the form and starts tmrOneShot. The first tick runs
''' DispItems, which fills ListViewExclude. It skips files matching the main settings' RejectExtName
''' patterns and system files, then unchecks files already named in the setting's RejectFile list.
''' On Apply, the unchecked file names are sent with the folder path through SendRejectData, and the
''' form closes. The stored settings are only read, never written back.
''' </summary>
Public Class frmSelectFile

    'コンストラクタ
    Public Sub New(ByVal tMain As ReadWriteXML.ReadWriteConfigXML.clsSettingMain, ByRef tSet As ReadWriteXML.ReadWriteConfigXML.clsSetting, ByVal dispPath As String, ByVal dispBase As String)
        InitializeComponent() '★この行の下に初期化コードを追加してください
        _tMain = tMain.CloneCopy
        _tSetting = tSet.CloneCopy

        _dispPath = dispPath
        _dispBase = dispBase
    End Sub

    ''' <summary>
    ''' Carries the displayed folder path and the bare names of the files left unchecked.
    ''' </summary>
    Public Event SendRejectData(ByVal dispFolder As String, ByVal lstFile As List(Of String))

    Private _tMain As ReadWriteXML.ReadWriteConfigXML.clsSettingMain
    Private _tSetting As ReadWriteXML.ReadWriteConfigXML.clsSetting
    Private _dispPath As String = "" '表示しているフォルダ
    ''' <summary>
    ''' Can have the form "&lt;name&gt;". DispItems turns it into a UNC path on this machine before
    ''' comparing it with RejectFile entries.
    ''' </summary>
    Private _dispBase As String = "" '表示しているフォルダに対応するbackupFrom

    ''' <summary>
    ''' Shared by all columns, so each click reverses the direction whatever column was clicked
    ''' before.
    ''' </summary>
    Private _ListViewSortOrder As System.Windows.Forms.SortOrder = Windows.Forms.SortOrder.None

    Private Sub frmSelectFile_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.Load
        Try
            ' Listing waits for the timer's first tick so that Load can return. The form stays
            ' disabled with a wait cursor until the Finally block in tmrOneShot_Tick re-enables
            ' it.
            Me.Enabled = False
            Me.Cursor = Windows.Forms.Cursors.WaitCursor

            tmrOneShot.Enabled = True
        Catch ex As Exception
            MessageBox.Show(Me, System.Reflection.MethodInfo.GetCurrentMethod.ReflectedType.Name & ":" & System.Reflection.MethodInfo.GetCurrentMethod.Name & vbCrLf & ex.Message, "AirBack エラー", MessageBoxButtons.OK, MessageBoxIcon.Error)
            Exit Sub
        Finally
        End Try
    End Sub

    Private Sub ListViewExclude_ColumnClick(ByVal sender As Object, ByVal e As System.Windows.Forms.ColumnClickEventArgs) Handles ListViewExclude.ColumnClick
        Try

            ' None and Ascending both go to Descending, so the first click sorts descending and
            ' the next click sorts ascending.
            Select Case _ListViewSortOrder
                Case Windows.Forms.SortOrder.None, Windows.Forms.SortOrder.Ascending
                    _ListViewSortOrder = Windows.Forms.SortOrder.Descending

                Case Windows.Forms.SortOrder.Descending
                    _ListViewSortOrder = Windows.Forms.SortOrder.Ascending

            End Select

            Dim enmItem As CommonVB.ListViewItemComparer.enmSortItem = CommonVB.ListViewItemComparer.enmSortItem.none
            ' Columns other than 0 and 1 keep enmSortItem.none.
            Select Case e.Column
                Case 0 'ファイル名
                    enmItem = CommonVB.ListViewItemComparer.enmSortItem.FileName
                Case 1 'サイズ
                    enmItem = CommonVB.ListViewItemComparer.enmSortItem.size
            End Select

            ListViewExclude.ListViewItemSorter = New CommonVB.ListViewItemComparer(e.Column, _ListViewSortOrder, enmItem)
            ' Assigning the comparer sorts at once. Clearing it keeps that order and stops later
            ' item additions from being re-sorted.
            ListViewExclude.ListViewItemSorter = Nothing

        Catch ex As Exception
            MessageBox.Show(Me, System.Reflection.MethodInfo.GetCurrentMethod.ReflectedType.Name & ":" & System.Reflection.MethodInfo.GetCurrentMethod.Name & vbCrLf & ex.Message, "AirBack エラー", MessageBoxButtons.OK, MessageBoxIcon.Error)
            Exit Sub
        Finally
        End Try
    End Sub

    Private Sub btnAll_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnAllCheck.Click, btnAllCancel.Click
        Try
            Dim blnChecked As Boolean
            ' One handler serves both buttons, and the sender picks the check state.
            Select Case True
                Case sender Is btnAllCheck
                    blnChecked = True
                Case sender Is btnAllCancel
                    blnChecked = False
            End Select

            Dim i As System.Windows.Forms.ListViewItem
            For Each i In ListViewExclude.Items
                i.Checked = blnChecked
            Next

        Catch ex As Exception
            MessageBox.Show(Me, System.Reflection.MethodInfo.GetCurrentMethod.ReflectedType.Name & ":" & System.Reflection.MethodInfo.GetCurrentMethod.Name & vbCrLf & ex.Message, "AirBack エラー", MessageBoxButtons.OK, MessageBoxIcon.Error)
            Exit Sub
        Finally
        End Try
    End Sub

    Private Sub btnApply_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnApply.Click
        Try
            Dim lstFileReject As New List(Of String)
            Dim i As System.Windows.Forms.ListViewItem
            For Each i In ListViewExclude.Items
                ' Only items whose Name is "1" count, the same test DispItems uses. An unchecked
                ' item means the file is rejected.
                If i.Name = "1" And i.Checked = False Then
                    'チェックが外れている
                    lstFileReject.Add(i.Text)
                End If
            Next

            ' Raised even when nothing is unchecked, so the handler gets an empty list rather than
            ' no call.
            RaiseEvent SendRejectData(_dispPath, lstFileReject)

            Me.Close()

        Catch ex As Exception
            MessageBox.Show(Me, System.Reflection.MethodInfo.GetCurrentMethod.ReflectedType.Name & ":" & System.Reflection.MethodInfo.GetCurrentMethod.Name & vbCrLf & ex.Message, "AirBack エラー", MessageBoxButtons.OK, MessageBoxIcon.Error)
            Exit Sub
        Finally
        End Try
    End Sub

    Private Sub btnCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCancel.Click
        Me.Close()
    End Sub

    Private Sub tmrOneShot_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tmrOneShot.Tick
        ' Turned off before the work starts so the timer fires only once.
        tmrOneShot.Enabled = False

        Try
            DispItems()
        Catch ex As Exception
            ' After a failed listing, Apply is disabled so an incomplete list can't be submitted;
            ' Cancel still closes.
            btnApply.Enabled = False
            MessageBox.Show(Me, System.Reflection.MethodInfo.GetCurrentMethod.ReflectedType.Name & ":" & System.Reflection.MethodInfo.GetCurrentMethod.Name & vbCrLf & ex.Message, "AirBack エラー", MessageBoxButtons.OK, MessageBoxIcon.Error)
        Finally
            Me.Cursor = Windows.Forms.Cursors.Default
            Me.Enabled = True
        End Try
    End Sub

    Private Sub DispItems()
        Try
            Me.Cursor = Windows.Forms.Cursors.WaitCursor

            ' Cleared first so a missing or empty folder leaves an empty list rather than stale
            ' items.
            ListViewExclude.Items.Clear()
            ImageListForIcon.Images.Clear()
            Dim dir1 As System.IO.DirectoryInfo = Nothing
            dir1 = New System.IO.DirectoryInfo(CommonVB.CommonFunc.AddFolderSlash(_dispPath))
            If dir1.Exists = False Then
                Exit Sub
            End If

            If dir1.GetFiles.Length = 0 Then
                Exit Sub
            End If

            Dim blnFile As Boolean = True
            Dim intIconIndex As New List(Of IntPtr)
            Dim itmColl() As Windows.Forms.ListViewItem = Nothing

            Dim arrFile() As String = Nothing
            For Each i In dir1.GetFiles
                ' For each pattern, e.g. "*.tmp", the folder is searched again. A file whose name
                ' equals any result, ignoring case, is skipped.
                For iPat As Integer = 0 To _tMain.RejectExtName.Count - 1
                    arrFile = Nothing
                    arrFile = System.IO.Directory.GetFiles(dir1.FullName, _tMain.RejectExtName.Item(iPat))

                    If arrFile Is Nothing Then
                        Exit For
                    End If

                    For iFile As Integer = 0 To arrFile.Length - 1
                        If System.IO.Path.GetFileName(arrFile(iFile)).ToLower = i.Name.ToLower Then
                            ' Jumping to NEXT_FILE skips both the system-file check and adding the
                            ' item.
                            GoTo NEXT_FILE
                        End If
                    Next
                Next

                ' Only files without the System attribute are shown.
                If (i.Attributes And System.IO.FileAttributes.System) <> System.IO.FileAttributes.System Then
                    ' Items build up in itmColl, which stays Nothing if no file is added, for
                    ' example when every file matched a reject pattern.
                    CommonVB.CommonFunc.AddItemToListView(blnFile, i.FullName, i.LastWriteTime, itmColl, ImageListForIcon, intIconIndex, 0)
                Else
                    ''システムファイルは除外
                End If
NEXT_FILE:
            Next
            ListViewExclude.BeginUpdate()
            ListViewExclude.Items.Clear()

            ' With nothing collected, the cursor is restored and the RejectFile pass is skipped.
            If itmColl Is Nothing Then
                ListViewExclude.EndUpdate()
                Me.Cursor = Windows.Forms.Cursors.Default
                Exit Sub
            Else
                ListViewExclude.Items.AddRange(itmColl)
            End If
            ListViewExclude.EndUpdate()

            Dim s As String = ""
            For Each f As String In _tSetting.RejectFile
                For i As Integer = 0 To ListViewExclude.Items.Count - 1
                    ' A base such as "<share>" becomes "\\" + machine name + "\share", so stored
                    ' entries under that share can match.
                    If _dispBase.StartsWith("<") Then
                        s = _dispBase
                        s = Replace(s, "<", "")
                        s = Replace(s, ">", "")
                        s = "\\" & System.Environment.MachineName & "\" & s
                    Else
                        s = _dispBase
                    End If

                    ' Full paths are compared in lower case. The item's path is built from
                    ' _dispPath and the entry's path from the base, so an item matches only when
                    ' both resolve to the same file. The first match is unchecked and the inner
                    ' loop ends.
                    If ListViewExclude.Items(i).Name = "1" AndAlso System.IO.Path.Combine(_dispPath, ListViewExclude.Items(i).Text).ToLower = System.IO.Path.Combine(s, f).ToLower Then
                        ListViewExclude.Items(i).Checked = False
                        Exit For
                    End If
                Next
            Next
            itmColl = Nothing

            Me.Cursor = Windows.Forms.Cursors.Default
        Catch ex As Exception
            ' The error is rethrown with this method's name added, and tmrOneShot_Tick shows it.
            Throw New ApplicationException(ex.Message & vbCrLf & System.Reflection.MethodInfo.GetCurrentMethod.Name)
        Finally
            Me.Cursor = Windows.Forms.Cursors.Default
        End Try
    End Sub

End Class
