' Checks whether each backup source folder and each destination folder grants the rights a backup
' needs, and shows the outcome in two grids. On load, SetDataToStruct builds source and
' destination permission requests with existence flags, and MargeStruct joins them into one pair
' of parallel arrays. CheckReadWrite then sends the requests to the native RX77CheckPermissions
' call. If every existing folder has its requested bits, a timer closes the dialog with OK while
' it is still off-screen. Otherwise DispData fills the grids and the dialog is centred on the
' parent form. Entry i of _tRX77Permission and _tChkDirInfor must always describe the same folder.
Option Strict On
Option Explicit On

Imports ReadWriteXML.ReadWriteConfigXML
Imports CommonVB.CommonFunc
Imports System.Runtime.InteropServices

Public Class dlgCheckReadWrite

    Private _SettingMain As clsSettingMain = Nothing                                     'クラスから設定構造体配列へのコピー
    Private _SettingsSeparate() As clsSeparateSettings                                   'クラスから設定構造体配列へのコピー
    ''' <summary>
    ''' Source requests (perm 1), destination requests (perm 3), and their merged list, in that
    ''' order; the merged one is what gets checked and displayed.
    ''' </summary>
    Private _tRX77PermissionFrom() As RX77Permission
    Private _tRX77PermissionTo() As RX77Permission
    Private _tRX77Permission() As RX77Permission
    ''' <summary>
    ''' Parallel to the three permission arrays above, index for index: which side each folder is on
    ''' and whether it existed when the lists were built.
    ''' </summary>
    Private _tChkDirInforFrom() As typChkDirInfo
    Private _tChkDirInforTo() As typChkDirInfo
    Private _tChkDirInfor() As typChkDirInfo
    Private _sing As CommonVB.SingletonDrives

    Private _heightLblErr As Integer = 0                                                    'エラー発生時、移動幅を算出するためのラベルの高さ
    Private _heightForm As Integer = 0

    ''' <summary>
    ''' Used only to centre this dialog over the form that opened it.
    ''' </summary>
    Private _parentForm As Form

    <Runtime.InteropServices.DllImport("user32.dll")>
    Private Shared Function SendMessage(hWnd As HandleRef, Msg As UInteger, wParam As IntPtr, lParam As IntPtr) As IntPtr
    End Function

    ''' <summary>
    ''' The perms array is marshalled in and out, so the native side can write each element's result
    ''' back into the managed array.
    ''' </summary>
    <DllImport("AirBackCommons.dll", CharSet:=CharSet.Unicode)>
    Private Shared Function RX77CheckPermissions(
                            ByVal username As String,
                            ByVal password As String,
                            ByVal domain As String,
                            <[In](), Out()> ByVal perms() As RX77Permission,
                            ByVal len As Integer) As Boolean
    End Function

    ''' <summary>
    ''' Pack 1 with sequential layout fixes the field layout the native call expects; dir crosses as
    ''' a pointer to a UTF-16 string.
    ''' </summary>
    <StructLayout(LayoutKind.Sequential, Pack:=1)> Public Structure RX77Permission
        <MarshalAs(UnmanagedType.LPWStr)> Public dir As String  ' in
        ''' <summary>
        ''' Bit mask of rights requested: sources ask for 1, destinations for 3, and DispData shows
        ''' bit 1 and bit 2 in separate columns.
        ''' </summary>
        Public perm As UInteger                                 ' in
        Public result As UInteger                               ' out
    End Structure

#Region "構造体宣言"
    Private Enum eSrcDst
        SRC
        DST
    End Enum

    Private Structure typChkDirInfo                                                          'ツリービューからチェックされたフォルダ名、レベルを保存するデータ構造
        Dim SrcOrDst As eSrcDst
        Dim isExists As Boolean
        Public Sub init(ByVal value As eSrcDst)
            SrcOrDst = value
            isExists = False
        End Sub

    End Structure
#End Region

    ''' <summary>
    ''' Only keeps references; all checking waits for the Load event.
    ''' </summary>
    Public Sub New(ByVal parentForm As Form, ByVal SettingMain As clsSettingMain, ByVal SettingsSeparate As ReadWriteXML.ReadWriteConfigXML.clsSeparateSettings())
        Me.InitializeComponent()
        _SettingMain = SettingMain
        _SettingsSeparate = SettingsSeparate
        _parentForm = parentForm
    End Sub

    Private Sub dlgCheckReadWrite_Load(sender As Object, e As EventArgs) Handles MyBase.Load

        Try
            ' Starts off-screen so that a passing check can close the dialog before the user ever
            ' sees it.
            Me.Top = -1000
            Me.Left = -1000
            Me.Cursor = Cursors.WaitCursor                  'カーソルを砂時計に変更
            ' Lets the wait cursor paint before the blocking folder and permission checks start.
            Application.DoEvents()

            ' Order matters: MargeStruct reads the From/To arrays that SetDataToStruct has just
            ' rebuilt.
            SetDataToStruct()
            MargeStruct()
            If CheckReadWrite() Then
                ' The close is done in tmrKill_Tick, after Load has finished, rather than from
                ' inside this handler.
                tmrKill.Enabled = True
            Else
                DispData(True)
                ' Centres over the parent, e.g. parent Top 100, Height 600, dialog Height 300
                ' gives 100 + 300 - 150 = 250.
                Me.Top = _parentForm.Top + CInt(_parentForm.Height / 2) - CInt(Me.Height / 2)
                Me.Left = _parentForm.Left + CInt(_parentForm.Width / 2) - CInt(Me.Width / 2)
            End If

        Catch ex As Exception
            ' Also brought on-screen on error, so the message box belongs to a visible window.
            Me.Top = _parentForm.Top + CInt(_parentForm.Height / 2) - CInt(Me.Height / 2)
            Me.Left = _parentForm.Left + CInt(_parentForm.Width / 2) - CInt(Me.Width / 2)
            ' Inner methods rethrow with their own name as a prefix, so the text reads like
            ' "dlgCheckReadWrite_Load" followed by "SetDataToStruct:..." and the cause.
            MessageBox.Show(Me, _
                            System.Reflection.MethodBase.GetCurrentMethod.ReflectedType.Name & ":" & System.Reflection.MethodBase.GetCurrentMethod.Name & vbCrLf & _
                            ex.Message, _
                            "AirBack エラー", _
                            MessageBoxButtons.OK, _
                            MessageBoxIcon.Error)
        Finally

            Me.Cursor = Cursors.Default                     'カーソルをもとに戻す

        End Try

    End Sub

    ''' <summary>
    ''' Re-runs only the permission check on the lists built at load. Existence flags are not
    ''' refreshed, so a folder created since then still shows as missing. Next is enabled only when
    ''' the pass succeeds.
    ''' </summary>
    Private Sub btnCheck_Click(sender As Object, e As EventArgs) Handles btnCheck.Click
        Try
            Me.Cursor = Cursors.WaitCursor
            btnNext.Enabled = CheckReadWrite()
            DispData(True)

        Catch ex As Exception
            MessageBox.Show(Me, _
                            System.Reflection.MethodBase.GetCurrentMethod.ReflectedType.Name & ":" & System.Reflection.MethodBase.GetCurrentMethod.Name & vbCrLf & _
                            ex.Message, _
                            "AirBack エラー", _
                            MessageBoxButtons.OK, _
                            MessageBoxIcon.Error)
        Finally

            Me.Cursor = Cursors.Default                     'カーソルをもとに戻す

        End Try

    End Sub

    Private Sub btnReturn_Click(sender As Object, e As EventArgs) Handles btnReturn.Click
        ' The caller reads Cancel here versus OK from Next or the timer.
        Me.DialogResult = DialogResult.Cancel
        Me.Close()
    End Sub

    Private Sub btnNext_Click(sender As Object, e As EventArgs) Handles btnNext.Click
        Me.DialogResult = DialogResult.OK
        Me.Close()
    End Sub

    ''' <summary>
    ''' Copies source entries whose dir is non-empty, skipping those blanked as duplicates, then
    ''' every destination entry, growing both arrays in step. For example, source dirs "C:\A", "",
    ''' "D:\B" plus two destinations give four merged entries. Destinations are not deduplicated.
    ''' </summary>
    Private Function MargeStruct() As Boolean

        Dim cnt As Integer
        Dim i As Integer
        Dim j As Integer
        Try

            ' Cleared first so that a second call rebuilds the list instead of extending the old
            ' one.
            _tRX77Permission = Nothing
            _tChkDirInfor = Nothing


            cnt = 0

            If _tRX77PermissionFrom IsNot Nothing Then

                For i = 0 To _tRX77PermissionFrom.Length - 1
                    If _tRX77PermissionFrom(i).dir <> "" Then
                        ReDim Preserve _tRX77Permission(cnt)
                        _tRX77Permission(cnt) = _tRX77PermissionFrom(i)
                        ReDim Preserve _tChkDirInfor(cnt)
                        _tChkDirInfor(cnt) = _tChkDirInforFrom(i)
                        cnt += 1
                    End If
                Next

            End If

            If _tRX77PermissionTo IsNot Nothing Then
                For j = 0 To _tRX77PermissionTo.Length - 1
                    ReDim Preserve _tRX77Permission(cnt)
                    _tRX77Permission(cnt) = _tRX77PermissionTo(j)
                    ReDim Preserve _tChkDirInfor(cnt)
                    _tChkDirInfor(cnt) = _tChkDirInforTo(j)
                    cnt += 1
                Next

            End If

            MargeStruct = True

        Catch ex As Exception
            Throw New Exception(System.Reflection.MethodBase.GetCurrentMethod.Name & ":" & ex.Message)

        End Try

    End Function


    ''' <summary>
    ''' Turns a path with a "&lt;name&gt;" share marker into a local path via the WMI Win32_Share
    ''' class. Given "&lt;Data&gt;\sub" and share Data at "D:\Shares\Data", it returns
    ''' "D:\Shares\Data\sub". Paths without both markers come back unchanged.
    ''' </summary>
    Private Function ChangePath(ByVal pathConv As String) As String
        Dim i As Integer
        Dim j As Integer
        Dim shareName As String
        Dim strTmp As String
        Dim strNewPath As String

        Try
            j = InStr(pathConv, "<")
            i = InStr(pathConv, ">")
            If j = 0 Or i = 0 Then
                ChangePath = pathConv
            Else
                ' InStr positions are 1-based, so starting Substring at j skips the "<": with "<"
                ' at 1 and ">" at 6, it takes 4 characters.
                shareName = pathConv.Substring(j, i - j - 1)
                strTmp = pathConv.Replace("<" + shareName + ">", "")

                strNewPath = ""
                ' Walks every share on the machine and stops at the first whose name matches
                ' exactly.
                Dim searcher = New System.Management.ManagementClass("Win32_Share")
                For Each share As System.Management.ManagementObject In searcher.GetInstances()
                    If CStr(share("Name")) = shareName Then
                        strNewPath = CStr(share("path"))
                        Exit For
                    End If
                Next

                ' An unknown share, like any exception below, yields an empty string, which the
                ' existence and permission checks then receive.
                If strNewPath = "" Then
                    ChangePath = ""
                ElseIf strTmp = "" Then
                    ChangePath = strNewPath
                Else
                    ChangePath = strNewPath + strTmp
                End If

            End If

        Catch ex As Exception
            ChangePath = ""

        End Try

    End Function

    ''' <summary>
    ''' Sources come from every tSetting item of kind LD with IsDoAct set. Network drives are stored
    ''' in UNC form. Destinations are one per tSeparateFile entry, with no filter. Stored dirs keep
    ''' their "&lt;share&gt;" form for display; ChangePath is applied only for the existence test
    ''' here and for the permission call.
    ''' </summary>
    Private Function SetDataToStruct() As Boolean
        Dim cnt As Integer
        Dim i As Integer
        Dim j As Integer
        Dim k As Integer
        Try

            _tRX77PermissionFrom = Nothing
            _tRX77PermissionTo = Nothing
            _tChkDirInforFrom = Nothing
            _tChkDirInforTo = Nothing
            cnt = 0

            For i = 0 To _SettingsSeparate.Length - 1
                For j = 0 To _SettingsSeparate(i).tSetting.Count - 1

                    If _SettingsSeparate(i).tSetting(j).BackupKind = enmBackupKind.LD And _SettingsSeparate(i).tSetting(j).IsDoAct Then

                        ReDim Preserve _tRX77PermissionFrom(cnt)

                        If _SettingsSeparate(i).tSetting(j).isNetworkDrive Then
                            _tRX77PermissionFrom(cnt).dir = GetUNCFromFullPath(_SettingsSeparate(i).tSetting(j).BackupObject)
                        Else
                            _tRX77PermissionFrom(cnt).dir = _SettingsSeparate(i).tSetting(j).BackupObject
                        End If
                        _tRX77PermissionFrom(cnt).perm = 1UI
                        ReDim Preserve _tChkDirInforFrom(cnt)
                        _tChkDirInforFrom(cnt).SrcOrDst = eSrcDst.SRC
                        ' A trailing separator is added before testing, and the test is bounded by
                        ' _TimeOut so an unreachable path cannot block indefinitely.
                        _tChkDirInforFrom(cnt).isExists = directoryExistsWithTimeout(AddFolderSlash(ChangePath(_SettingsSeparate(i).tSetting(j).BackupObject)), _TimeOut)

                        cnt += 1

                    End If

                Next

            Next

            ' Case-insensitive pairwise pass that keeps the first occurrence and blanks later
            ' copies. "C:\A", "c:\a" becomes "C:\A", "", which MargeStruct then drops.
            If _tRX77PermissionFrom IsNot Nothing Then
                For j = 0 To _tRX77PermissionFrom.Length - 2
                    For k = j + 1 To _tRX77PermissionFrom.Length - 1
                        If _tRX77PermissionFrom(j).dir.ToLower = _tRX77PermissionFrom(k).dir.ToLower Then
                            _tRX77PermissionFrom(k).dir = ""
                        End If
                    Next
                Next
            End If

            cnt = 0
            ' With zero tSeparateFile entries this gives empty arrays of length 0, and the
            ' destination loops do nothing.
            ReDim _tRX77PermissionTo(_SettingMain.tSeparateFile.Count - 1)
            ReDim _tChkDirInforTo(_SettingMain.tSeparateFile.Count - 1)

            For j = 0 To _SettingMain.tSeparateFile.Count - 1

                _tRX77PermissionTo(cnt).dir = _SettingMain.tSeparateFile(j).BackupToFolder
                _tRX77PermissionTo(cnt).perm = 3UI
                _tChkDirInforTo(cnt).SrcOrDst = eSrcDst.DST
                _tChkDirInforTo(cnt).isExists = directoryExistsWithTimeout(AddFolderSlash(ChangePath(_SettingMain.tSeparateFile(j).BackupToFolder)), _TimeOut)

                cnt += 1

            Next

            SetDataToStruct = True
            Exit Function

        Catch ex As Exception
            Throw New Exception(System.Reflection.MethodBase.GetCurrentMethod.Name & ":" & ex.Message)

        End Try

    End Function

    ''' <summary>
    ''' Returns False, the Boolean default, when there is nothing to check, so an empty list never
    ''' auto-closes the dialog. Paths are resolved in a working copy, so the stored dirs keep their
    ''' display form while only the result bits are copied back.
    ''' </summary>
    Private Function CheckReadWrite() As Boolean
        Dim RX77PermissionWk() As RX77Permission
        Dim RX77PermissionResult As Boolean
        Dim i As Integer
        Try

            If _tRX77Permission Is Nothing OrElse _tRX77Permission.Length = 0 Then
                Exit Function
            End If

            ReDim RX77PermissionWk(_tRX77Permission.Length - 1)
            For i = 0 To RX77PermissionWk.Length - 1
                RX77PermissionWk(i).dir = ChangePath(_tRX77Permission(i).dir)
                RX77PermissionWk(i).perm = _tRX77Permission(i).perm
            Next

            RX77PermissionResult = RX77CheckPermissions(Nothing, Nothing, Nothing, RX77PermissionWk, RX77PermissionWk.Length)

            For i = 0 To _tRX77Permission.Length - 1
                _tRX77Permission(i).result = RX77PermissionWk(i).result
            Next

            ' For a destination with perm 3 and result 1, 1 And 3 = 1 is not 3, so the pass fails;
            ' results of 3 or 7 would pass.
            For i = 0 To _tRX77Permission.Length - 1
                ' An existing folder lacking any right asked for in perm fails the pass. A missing
                ' folder does not stop it.
                If _tChkDirInfor(i).isExists AndAlso (_tRX77Permission(i).result And _tRX77Permission(i).perm) <> _tRX77Permission(i).perm Then Return (False)
            Next
            Return (True)

        Catch ex As Exception
            Throw New Exception(System.Reflection.MethodBase.GetCurrentMethod.Name & ":" & ex.Message)

        End Try
    End Function


    ''' <summary>
    ''' Rebuilds both grids from the merged list, sending perm 1 entries to the source grid and perm
    ''' 3 entries to the destination grid. The row counters advance separately from i. With
    ''' isDispResult False, the result cells of existing folders are left empty.
    ''' </summary>
    Private Function DispData(Optional ByVal isDispResult As Boolean = False) As Boolean
        Dim i As Integer
        Dim cntFrom As Integer
        Dim cntTo As Integer
        Dim result As Long
        Dim ReadWriteErr As Boolean

        Try

            If _tRX77Permission Is Nothing Then
                Return (True)
            End If

            ReadWriteErr = False

            With Me.DataGridViewListFrom
                .SuspendLayout()
                ' Resetting the rows lets a repeated check redraw from scratch instead of
                ' appending.
                .RowCount = 0
                cntFrom = 0

                For i = 0 To _tRX77Permission.Length - 1
                    If _tRX77Permission(i).perm = 1UI Then

                        .RowCount += 1
                        If _tChkDirInfor(i).isExists Then
                            Me.DataGridViewListFrom(0, cntFrom).Value = _tRX77Permission(i).dir
                            ' Masking with 1 leaves only 0 or 1, so the two Case branches cover
                            ' every value.
                            result = _tRX77Permission(i).result And 1L
                            Select Case result
                                Case 0
                                    If isDispResult Then DataGridViewListFrom(1, cntFrom).Value = "×"
                                Case 1
                                    If isDispResult Then DataGridViewListFrom(1, cntFrom).Value = "○"
                            End Select

                            DataGridViewListFrom(0, cntFrom).Style.ForeColor = Color.Black
                            DataGridViewListFrom(1, cntFrom).Style.ForeColor = Color.Black
                        Else
                            ' Folders missing at load always show "？" in red, whatever the
                            ' permission result.
                            Me.DataGridViewListFrom(0, cntFrom).Value = _tRX77Permission(i).dir
                            Me.DataGridViewListFrom(1, cntFrom).Value = "？"

                            DataGridViewListFrom(0, cntFrom).Style.ForeColor = Color.Red
                            DataGridViewListFrom(1, cntFrom).Style.ForeColor = Color.Red

                            ReadWriteErr = True
                        End If
                        cntFrom += 1
                    End If
                Next

                .ClearSelection()
                .ResumeLayout()

            End With

            With Me.DataGridViewListTo
                .SuspendLayout()
                .RowCount = 0
                cntTo = 0
                For i = 0 To _tRX77Permission.Length - 1
                    If _tRX77Permission(i).perm = 3UI Then

                        .RowCount += 1
                        If _tChkDirInfor(i).isExists Then
                            Me.DataGridViewListTo(0, cntTo).Value = _tRX77Permission(i).dir
                            result = _tRX77Permission(i).result And 1L
                            Select Case result
                                Case 0
                                    If isDispResult Then DataGridViewListTo(1, cntTo).Value = "×"
                                Case 1
                                    If isDispResult Then DataGridViewListTo(1, cntTo).Value = "○"
                            End Select
                            ' Bit 2 is masked separately, so a result of 2 shows "×" in column 1
                            ' and "○" in column 2.
                            result = _tRX77Permission(i).result And 2L
                            Select Case result
                                Case 0
                                    If isDispResult Then DataGridViewListTo(2, cntTo).Value = "×"
                                Case 2
                                    If isDispResult Then DataGridViewListTo(2, cntTo).Value = "○"
                            End Select

                            Me.DataGridViewListTo(0, cntTo).Style.ForeColor = Color.Black
                            Me.DataGridViewListTo(1, cntTo).Style.ForeColor = Color.Black
                            Me.DataGridViewListTo(2, cntTo).Style.ForeColor = Color.Black

                        Else
                            Me.DataGridViewListTo(0, cntTo).Value = _tRX77Permission(i).dir
                            Me.DataGridViewListTo(1, cntTo).Value = "？"
                            Me.DataGridViewListTo(2, cntTo).Value = "？"
                            Me.DataGridViewListTo(0, cntTo).Style.ForeColor = Color.Red
                            Me.DataGridViewListTo(1, cntTo).Style.ForeColor = Color.Red
                            Me.DataGridViewListTo(2, cntTo).Style.ForeColor = Color.Red
                            ReadWriteErr = True

                        End If
                        cntTo += 1
                    End If
                Next
                .ClearSelection()
                .ResumeLayout()

            End With

            Return (True)


        Catch ex As Exception
            Throw New Exception(System.Reflection.MethodBase.GetCurrentMethod.Name & ":" & ex.Message)

        End Try

    End Function

    Private Sub tmrKill_Tick(sender As Object, e As EventArgs) Handles tmrKill.Tick
        ' Disabled first, so the timer acts once and closes with OK exactly once.
        tmrKill.Enabled = False

        Me.DialogResult = DialogResult.OK
        Me.Close()

    End Sub
End Class
