' Restores backed-up files and folders to their destinations, or deletes listed files and folders,
' while showing a progress dialog and then a result. DoAction is the entry point. For a restore it
' writes a marker file, chooses the passphrase by mode and runs GoRestore; for a delete it runs
' GoDelete; it then removes the markers and shows a message or result dialog. GoRestore parses
' pipe-separated entries and copies each file through a native restore routine, whose progress
' callback checks the shared _pd dialog for cancellation. It tallies success and failure per
' backup group in a typCount array built by GetInfoCount, and WriteStatusFile adds those tallies
' into a daily INI-style status file. _pd is shared state: GoRestore and GoDelete create it,
' ConfirmOverWrite replaces it by reference, and DoAction reads its Canceled flag after the
' Finally blocks have closed it.
Imports System.Runtime.InteropServices
Imports AccessLog.AccessLog
Imports ReadWriteXML.ReadWriteConfigXML
Imports CommonVB.CommonFunc
Imports SettingRestore.modRestore
Imports SettingRestore.SettingRestore

Public Class RestoreOrDelete
    Implements IDisposable

    ''' <summary>
    ''' Option block for the native mailer restore call. It is passed by reference as a structure,
    ''' with every string marshalled as a platform-width LPTStr.
    ''' </summary>
    Private Structure typOption
        <MarshalAs(UnmanagedType.LPTStr)>
        Public szTemporaryFolder As String
        <MarshalAs(UnmanagedType.LPTStr)>
        Public szMediabaseFolder As String
        <MarshalAs(UnmanagedType.LPTStr)>
        Public szTargetTempFile As String
        <MarshalAs(UnmanagedType.LPTStr)>
        Public szMessageCaption As String
        <MarshalAs(UnmanagedType.LPTStr)>
        Public szIncludeFiles As String
        <MarshalAs(UnmanagedType.LPTStr)>
        Public szExcludeFiles As String
        <MarshalAs(UnmanagedType.LPTStr)>
        Public szIncludeFolders As String
        <MarshalAs(UnmanagedType.LPTStr)>
        Public szExcludeFolders As String
        <MarshalAs(UnmanagedType.LPTStr)>
        Public szLogFolder As String
        Public nIncludeFileAttributes As Integer
        Public nExcludeFileAttributes As Integer
        Public nIncludeFolderAttributes As Integer
        Public nExcludeFolderAttributes As Integer
        Public nGeneration As Integer
        Public isShutdownBackup As Boolean

        ''' <summary>
        ''' A Structure cannot define its own parameterless constructor, so this puts every field
        ''' into a known empty, zero or False state before callers fill it.
        ''' </summary>
        Public Sub initialize()
            szTemporaryFolder = ""
            szMediabaseFolder = ""
            szTargetTempFile = ""
            szMessageCaption = ""
            szIncludeFiles = ""
            szExcludeFiles = ""
            szIncludeFolders = ""
            szExcludeFolders = ""
            szLogFolder = ""
            nIncludeFileAttributes = 0
            nExcludeFileAttributes = 0
            nIncludeFolderAttributes = 0
            nExcludeFolderAttributes = 0
            nGeneration = 0
            isShutdownBackup = False
        End Sub
    End Structure

    ''' <summary>
    ''' Replaced in the constructor by a clone of the caller's settings. GetInfoCount reads its
    ''' tSetting list to build one counter row for each active setting.
    ''' </summary>
    Private _tSeparateSettings As New clsSeparateSettings
    ''' <summary>
    ''' Decides which passphrase DoAction passes to GoRestore, and how GoRestore turns that
    ''' passphrase into the 16-byte key.
    ''' </summary>
    Private _emode As enmModeRestore = enmModeRestore.AirBack
    ''' <summary>
    ''' Set at the start of DoAction. WriteStatusFile builds the daily status file path under it, so
    ''' it is empty until DoAction has run.
    ''' </summary>
    Private _logPath As String = ""

    ''' <summary>
    ''' Declared with Auto, so unattributed strings marshal in the platform's native character set.
    ''' The key is passed as a raw byte array and the options structure by reference.
    ''' </summary>
    Private Declare Auto Function RX77mailerRestore Lib "RX77mailerDll.dll" Alias "RX77mailerRestore" (ByVal nMailerType As Integer, _
                                  <MarshalAs(UnmanagedType.LPTStr)> ByVal lpBackPath As String, _
                                  ByVal dwRX77Flags As Integer, _
                                  ByVal Key() As Byte, _
                                  ByVal lpCA As CALLBACK_STATUS, _
                                  ByVal lpData As Integer, _
                                  ByVal isUpdate As Boolean, _
                                  <MarshalAs(UnmanagedType.Struct)> ByRef tOption As typOption, _
                                  <MarshalAs(UnmanagedType.LPTStr)> ByVal lpLstRestore As String) As Integer

    ''' <summary>
    ''' Status callback shape for the native mailer restore. The source and destination names arrive
    ''' as raw pointers, not marshalled strings.
    ''' </summary>
    Private Delegate Function CALLBACK_STATUS(ByVal TotalFileSize As Long, _
                         ByVal TotalBytesTransferred As Long, _
                         ByVal szSourceFile As IntPtr, _
                         ByVal szDestinationFile As IntPtr, _
                         ByVal lpData As Int32) As Integer

    ''' <summary>
    ''' The prototype of progress routine
    ''' </summary>
    ''' <param name="totalFileSize">The total file size, in bytes.</param>
    ''' <param name="totalBytesTransferred">The total number of bytes transferred from the source file to the destination file since the copy operation began.</param>
    ''' <param name="streamSize">The total size of the current file stream, in bytes.</param>
    ''' <param name="streamBytesTransferred">The total number of bytes in the current file stream that have been transferred from the source file to the destination file since the copy operation began.</param>
    ''' <param name="streamNumber">The current stream number.</param>
    ''' <param name="callBackReason">The reason for calling the callback function.</param>
    ''' <param name="sourceHandle">The handle to the source file.</param>
    ''' <param name="destinationHandle">The handle to the destination file.</param>
    ''' <param name="lpData">Pointer to Progress Data.</param>
    ''' <returns>The Progress Return Value</returns>
    ''' <remarks></remarks>
    Private Delegate Function Rx77ProgressRoutine(ByVal totalFileSize As Long, _
                                           ByVal totalBytesTransferred As Long, _
                                           ByVal streamSize As Long, _
                                           ByVal streamBytesTransferred As Long, _
                                           ByVal streamNumber As Integer, _
                                           ByVal callBackReason As Integer, _
                                           ByVal sourceHandle As IntPtr, _
                                           ByVal destinationHandle As IntPtr, _
                                           ByVal lpData As Integer) As Integer

    ''' <summary>
    ''' Supplies the error code written to the access log after a failed native call or file
    ''' operation.
    ''' </summary>
    Private Declare Function GetLastError Lib "kernel32.dll" Alias "GetLastError" () As Int32

    ''' <summary>
    ''' Copies one backup item to its destination. In the call shown, dwRX77Flags receives the
    ''' encryption/compression bits (1 and 2) and key the 16-byte key. pbCancel is passed as 0, so
    ''' stopping a copy depends on the progress routine's return value.
    ''' </summary>
    <DllImport("AirBackCommons.dll", EntryPoint:="RX77Restore", CharSet:=CharSet.Unicode)> _
    Private Shared Function RX77Restore(ByVal lpExistingFileName As String, _
                                        ByVal lpNewFileName As String, _
                                        ByVal LPPROGRESS_ROUTINE As Rx77ProgressRoutine, _
                                        ByVal lpData As Integer, _
                                        ByVal pbCancel As Integer, _
                                        ByVal dwCopyFlags As Integer, _
                                        ByVal dwRX77Flags As Integer, _
                                        ByVal key() As Byte) As Boolean
    End Function

    ''' <summary>
    ''' Copies the access control list from the backup item to the restored file or folder.
    ''' GoRestore calls it only when isDomain is True.
    ''' </summary>
    <DllImport("AirBackCommons.dll", EntryPoint:="RX77CopyDACL", CharSet:=CharSet.Unicode)> _
    Private Shared Function RX77CopyDACL(ByVal source As String, ByVal destination As String) As Boolean
    End Function

    ''' <summary>
    ''' Makes a second Dispose call do nothing. The disposing branch releases nothing, so disposal
    ''' only sets this flag.
    ''' </summary>
    Private disposedValue As Boolean = False        ' 重複する呼び出しを検出するには

    ' IDisposable
    Protected Overridable Sub Dispose(ByVal disposing As Boolean)
        If Not Me.disposedValue Then
            If disposing Then
            End If
        End If
        Me.disposedValue = True
    End Sub

#Region " IDisposable Support "
    ' このコードは、破棄可能なパターンを正しく実装できるように Visual Basic によって追加されました。
    Public Sub Dispose() Implements IDisposable.Dispose
        ' このコードを変更しないでください。クリーンアップ コードを上の Dispose(ByVal disposing As Boolean) に記述します。
        Dispose(True)
        ' Standard pattern: once Dispose has run, the finalizer is no longer needed.
        GC.SuppressFinalize(Me)
    End Sub
#End Region

    ''' <summary>
    ''' Progress dialog shared by GoRestore, GoDelete, ProgressRoutine and ConfirmOverWrite.
    ''' ConfirmOverWrite can swap it for a new instance partway through a restore.
    ''' </summary>
    Private _pd As ProgressDialog = Nothing

    ''' <summary>
    ''' Selects which branch DoAction takes: restore the listed items or delete them.
    ''' </summary>
    Public Enum enmActModeUI
        Restore
        Delete
    End Enum

    ''' <summary>
    ''' Clones the settings so later changes made by the caller do not alter the group counters
    ''' built in GoRestore. If aclog is Nothing, _accessLog keeps whatever value it already has.
    ''' </summary>
    Public Sub New(ByVal eMode As enmModeRestore, ByVal tSettingRestore As clsSeparateSettings, _
                   Optional ByVal aclog As AccessLog.AccessLog = Nothing)
        _emode = eMode
        _tSeparateSettings = tSettingRestore.CloneCopy()
        If aclog IsNot Nothing Then
            _accessLog = aclog
        End If
    End Sub

    ''' <summary>
    ''' リストア・削除処理を実行します。
    ''' </summary>
    ''' <param name="pathLog">ログ格納先パス</param>
    ''' <param name="isDomain">ドメインユーザー</param>
    ''' <param name="isDispEasyResult">削除時インフォ表示</param>
    ''' <param name="eActMode">処理モード</param>
    ''' <param name="lstActions">削除・リストア一覧</param>
    ''' <param name="ParentForm">親フォーム</param>
    ''' <param name="BackupToFolder">バックアップ格納先</param>
    ''' <param name="tSet">設定格納用クラス</param>
    ''' <param name="cntF">リストア・削除対象ファイル数</param>
    ''' <param name="cntD">リストア・削除対象フォルダ数</param>
    ''' <returns></returns>
    Public Function DoAction(ByVal pathLog As String, ByVal isDomain As Boolean, _
                            ByVal isDispEasyResult As Boolean, ByVal eActMode As enmActModeUI, _
                            ByVal lstActions As List(Of String), _
                            ByVal ParentForm As Form, ByVal BackupToFolder As String, _
                            ByVal tSet As clsSetting, _
                            ByVal cntF As Long, ByVal cntD As Long, _
                            Optional ByVal IsNotFreePath As Boolean = True, _
                            Optional ByVal IsDelReadOnly As Boolean = False, _
                            Optional ByVal IsWithChangedSetting As Boolean = False, _
                            Optional ByVal IsWithoutCommunication As Boolean = False, _
                            Optional ByRef isCanceled As Boolean = False) As Boolean
        Try
            _logPath = pathLog

            ' Running totals that GoRestore or GoDelete update by reference. dlgResult later shows
            ' them beside the expected totals cntF and cntD.
            Dim cntOkF As Long = 0
            Dim cntOkD As Long = 0
            Dim cntNgF As Long = 0
            Dim cntNgD As Long = 0

            Select Case eActMode
                Case enmActModeUI.Restore
                    '待機フラグを設置
                    MakeRestoreStatusFile()
                    ' The mode picks the passphrase source: tSet.PassPhrase in the first mode,
                    ' _inputPassPhrase in the second. For any other _emode no restore runs, but
                    ' the marker is still written and removed, and a result dialog with zero
                    ' counts is still shown.
                    Select Case _emode
                        Case enmModeRestore.AirBack
                            GoRestore(isDomain, lstActions, ParentForm, _
                                      tSet.PassPhrase, tSet.IsEncryption, _
                                      tSet.IsCompress, BackupToFolder, _
                                      IsNotFreePath, cntOkF, cntNgF, cntOkD, cntNgD)
                        Case enmModeRestore.AirBackRestore
                            GoRestore(isDomain, lstActions, ParentForm, _
                                      _inputPassPhrase, tSet.IsEncryption, _
                                      tSet.IsCompress, BackupToFolder, _
                                      IsNotFreePath, cntOkF, cntNgF, cntOkD, cntNgD)
                    End Select

                Case enmActModeUI.Delete
                    ' GoDelete ignores isDomain, BackupToFolder and tSet. Only the list, the
                    ' parent form, the counters and the read-only flag are used.
                    GoDelete(lstActions, ParentForm, cntOkF, cntNgF, cntOkD, cntNgD, IsDelReadOnly)

            End Select

            ' _pd may be a replacement dialog created by ConfirmOverWrite, so this reads the
            ' Canceled flag of the last dialog shown. The flag is read after GoRestore or GoDelete
            ' has already closed it.
            isCanceled = _pd IsNot Nothing AndAlso _pd.Canceled

            ' The markers are removed only on a normal return. If GoRestore throws, the .restore
            ' files stay in the STATUS folder.
            If eActMode = enmActModeUI.Restore Then
                DelRestoreStatusFile()
            End If

            ' Only a delete with isDispEasyResult gets the plain message box. Every restore,
            ' including a cancelled one, and every other delete shows dlgResult with the totals
            ' and success/failure counts.
            If eActMode = enmActModeUI.Delete And isDispEasyResult Then
                MessageBox.Show("削除しました。", "AirBack 情報", MessageBoxButtons.OK, MessageBoxIcon.Information)
            Else
                Dim dlg As New dlgResult(eActMode, cntF, cntOkF, cntNgF, cntD, cntOkD, cntNgD)
                dlg.ShowDialog(ParentForm)
            End If

            ' On the normal path this always returns True. Failures surface as
            ' ApplicationException instead.
            Return True

        Catch ex As Exception
            ' Re-raises with the method name appended to the message. The original exception is
            ' not attached as InnerException, so its stack trace is lost here.
            Throw New ApplicationException(ex.Message & vbCrLf & System.Reflection.MethodBase.GetCurrentMethod().Name)
        End Try
    End Function

    ''' <summary>
    ''' 中断ボタン押下時 (ProgressDialogに連動します)
    ''' </summary>
    ''' <param name="totalFileSize"></param>
    ''' <param name="streamNumber"></param>
    ''' <param name="streamBytesTransferred"></param>
    ''' <param name="streamSize"></param>
    ''' <param name="totalBytesTransferred"></param>
    ''' <param name="callBackReason"></param>
    ''' <param name="sourceHandle"></param>
    ''' <param name="destinationHandle"></param>
    ''' <param name="lpData"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Private Function ProgressRoutine(ByVal totalFileSize As Long, _
                           ByVal totalBytesTransferred As Long, _
                           ByVal streamSize As Long, _
                           ByVal streamBytesTransferred As Long, _
                           ByVal streamNumber As Integer, _
                           ByVal callBackReason As Integer, _
                           ByVal sourceHandle As IntPtr, _
                           ByVal destinationHandle As IntPtr, _
                           ByVal lpData As Integer) As Integer

        ' Returning 1 asks the native copy to stop, and 0 lets it continue. The field is read on
        ' every call, so it follows a dialog replaced by ConfirmOverWrite. _pd must exist before
        ' any copy starts, which GoRestore ensures.
        If _pd.Canceled = True Then
            Return 1
        End If

        Return 0
    End Function

    ''' <summary>
    ''' リストアフラグリセットフラグ
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub MakeRestoreStatusFile()
        Try

            ' Folder is CommonApplicationData\RI\<executable name without extension>\STATUS. For
            ' example, Foo.exe uses ...\RI\Foo\STATUS. DelRestoreStatusFile rebuilds the same
            ' path, so both must stay in step.
            Dim pathWork As String = IO.Path.Combine(Environment.GetFolderPath(Environment.SpecialFolder.CommonApplicationData), "RI\" & IO.Path.GetFileNameWithoutExtension(Application.ExecutablePath) & "\STATUS")
            If Not IO.Directory.Exists(AddFolderSlash(pathWork)) Then
                IO.Directory.CreateDirectory(AddFolderSlash(pathWork))
            End If

            ' Named yyyyMMddHHmmss.restore. Two restores started in the same second write the same
            ' file, and the second run overwrites it because append is False.
            Dim filerestore As String = IO.Path.Combine(pathWork, Now.ToString("yyyyMMddHHmmss") & ".restore")
            Dim sw As New IO.StreamWriter(filerestore, False, System.Text.Encoding.UTF8)
            ' Only the file's existence matters; its single-space content is never read in this
            ' class.
            sw.Write(" ")
            sw.Close()
            sw.Dispose()


        Catch ex As Exception
            Throw New ApplicationException(ex.Message & vbCrLf & System.Reflection.MethodBase.GetCurrentMethod().Name)
        End Try
    End Sub

    ''' <summary>
    ''' リストアフラグを削除します。
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub DelRestoreStatusFile()
        Try
            ' Must produce the same path as MakeRestoreStatusFile. If the folder is missing,
            ' GetFiles throws and the error is re-raised as ApplicationException.
            Dim pathWork As String = IO.Path.Combine(Environment.GetFolderPath(Environment.SpecialFolder.CommonApplicationData), "RI\" & IO.Path.GetFileNameWithoutExtension(Application.ExecutablePath) & "\STATUS")

            Dim d As New IO.DirectoryInfo(AddFolderSlash(pathWork))
            For Each fi As IO.FileInfo In d.GetFiles
                ' The name is lowercased before the extension test, so .RESTORE also matches.
                ' Every marker is deleted, including markers left by earlier runs.
                If IO.Path.GetExtension(fi.Name.ToLower) = ".restore" Then
                    IO.File.Delete(fi.FullName)
                End If
            Next
        Catch ex As Exception
            Throw New ApplicationException(ex.Message & vbCrLf & System.Reflection.MethodBase.GetCurrentMethod().Name)
        End Try
    End Sub

    ''' <summary>
    ''' リストア処理を実行します。
    ''' </summary>
    ''' <param name="lstRestore">リストア対象一覧</param>
    ''' <param name="ParentForm">親フォーム</param>
    ''' <param name="PassPhrase">暗号キー</param>
    ''' <param name="IsEncryption">暗号化可否</param>
    ''' <param name="IsCompress">圧縮可否</param>
    ''' <param name="FolderBackupTo">リストア元ルート</param>
    ''' <param name="cntOkF">結果ファイル成功</param>
    ''' <param name="cntNgF">結果ファイル失敗</param>
    ''' <param name="cntOkD">結果フォルダ成功</param>
    ''' <param name="cntNgD">結果フォルダ失敗</param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Private Function GoRestore(ByVal isDomain As Boolean, _
                               ByVal lstRestore As List(Of String), _
                                ByVal ParentForm As Form, _
                                ByVal PassPhrase As String, _
                                ByVal IsEncryption As Boolean, _
                                ByVal IsCompress As Boolean, _
                                ByVal FolderBackupTo As String, _
                                ByVal IsNotFreePath As Boolean, _
                                ByRef cntOkF As Long, ByRef cntNgF As Long, _
                                ByRef cntOkD As Long, ByRef cntNgD As Long) As Boolean

        ' A single delegate instance, created once and handed to every native copy in the loop
        ' below.
        Dim CallBack As New Rx77ProgressRoutine(AddressOf Me.ProgressRoutine)

        Try


            ' Becomes True when the user picks the overwrite-all answer (OK) in ConfirmOverWrite.
            ' After that, existing destinations are overwritten without further prompts.
            Dim boolSkipAll As Boolean = False
            Dim isDestReadOnly As Boolean = False
            ' keyStart, bkupStart and kwLogLast hold fields 2, 0 and 1 of the previous entry. They
            ' are used to log a summary whenever field 2 changes and once more at the end.
            Dim keyStart As String = ""
            Dim ret As Boolean
            ' In the first mode the array is replaced by DoDecryptPassphrase2's result. In the
            ' second mode its first element is passed by reference so GetCryptKey can fill the
            ' existing 16-byte buffer.
            Dim byCryptKey(15) As Byte

            Select Case _emode
                Case enmModeRestore.AirBack
                    byCryptKey = DoDecryptPassphrase2(PassPhrase)

                Case enmModeRestore.AirBackRestore
                    GetCryptKey(enmRX77KeyType.Rx77KeyTypePassphrase, PassPhrase, byCryptKey(0))

            End Select

            ' One counter row per active setting, each keyed by prefix plus logPrefix.
            ' CountUpRestore matches entry field 1 against these keys.
            Dim tCntBackup() As typCount = GetInfoCount(FolderBackupTo)
            Dim kwLogLast As String = ""
            Dim bkupStart As String = ""

            _pd = New ProgressDialog
            _pd.Title = "リストア進捗状況"
            _pd.Minimum = 0
            ' The range is the entry count. CountUp moves the bar one step for each entry that
            ' finishes without a mid-loop cancel.
            _pd.Maximum = lstRestore.Count
            _pd.Value = 0
            _pd.Show(ParentForm)
            _pd.TopMost = True
            _pd.Message = "リストア中です"

            For ixL As Integer = 0 To lstRestore.Count - 1

                ' Each entry needs at least six pipe-separated fields: 0 and 1 are logged and 1 is
                ' the group key, 2 marks group changes, 3 is the type code, 4 is the backup source
                ' and 5 the destination. A shorter entry throws, which aborts the whole restore.
                Dim arrWork() As String = lstRestore(ixL).Split("|".ToCharArray)
                ' Logs a summary when field 2 differs from the previous entry's. For example, with
                ' field 2 values A, A, B, the summary is written on reaching the third entry. The
                ' counts it contains are cumulative across all groups, not per group.
                If keyStart <> "" AndAlso keyStart <> arrWork(2) Then
                    _accessLog.WriteLog(enmLogKind.Operation, Now, enmMessageLevel.INFORMATION, _
                                        "RestoreOrDelete", "GoRestore", 0, 0, 0, _
                                        FolderBackupTo, EditSuccessString(cntOkF, cntNgF, cntOkD, cntNgD), " ", bkupStart, kwLogLast)
                End If

                ' Cancellation noticed before an entry is processed. It logs the cancel and a
                ' summary, writes the status file and returns; the Finally block then closes the
                ' dialog.
                If _pd.Canceled Then

                    '中止
                    _accessLog.WriteLog(enmLogKind.OPERATION, Now, enmMessageLevel.INFORMATION, _
                                        "RestoreOrDelete", "GoRestore", enmRestoreFromTriggerType.Ope_RestoreCancel, 0, 0, _
                                        FolderBackupTo, "リストアキャンセル", EditSuccessString(cntOkF, cntNgF, cntOkD, cntNgD), "", "")
                    _accessLog.WriteLog(enmLogKind.Operation, Now, enmMessageLevel.INFORMATION, _
                                        "RestoreOrDelete", "GoRestore", 0, 0, 0, _
                                        FolderBackupTo, EditSuccessString(cntOkF, cntNgF, cntOkD, cntNgD), "", arrWork(0), arrWork(1))

                    WriteStatusFile(tCntBackup, FolderBackupTo)
                    Return True
                End If

                ' Flag bits for RX77Restore. Encrypted and compressed gives 1 Or 2 = 3; compressed
                ' only gives 2; neither gives 0.
                Dim mixOption As Integer = 0
                If IsEncryption Then mixOption = 1
                If IsCompress Then mixOption = mixOption Or 2

                ' An unrecognised type code matches neither branch. ret stays True, so
                ' CountUpRestore counts a success for the group and the dialog still advances.
                Dim tResType As enmRestoreType = CheckFolderOrFile(arrWork(3))
                ret = True

                Dim dr As enmDlgRet = enmDlgRet.YES

                Select Case tResType

                    Case enmRestoreType.isFolder

                        ' An existing folder is not recreated. Outside a domain it counts as a
                        ' folder success without any native call; in a domain the outcome depends
                        ' on copying the ACL.
                        If IO.Directory.Exists(AddFolderSlash(arrWork(5))) Then

                            '更新日時・アクセス日時 ＆ セキュリティ情報コピー できず
                            If isDomain Then
                                ret = RX77CopyDACL(arrWork(4), arrWork(5))
                            End If

                            If ret Then
                                _accessLog.WriteLog(enmLogKind.Operation, Now, enmMessageLevel.INFORMATION, _
                                    "RestoreOrDelete", "GoRestore", enmRestoreFromTriggerType.Ope_RestoreCopySuccess, 0, 0, _
                                    FolderBackupTo, arrWork(4), arrWork(5), arrWork(0), arrWork(1))
                                cntOkD += 1
                            Else
                                _accessLog.WriteLog(enmLogKind.Operation, Now, enmMessageLevel.Err, _
                                   "RestoreOrDelete", "GoRestore", enmRestoreFromTriggerType.Ope_RestoreCopyFail, 0, GetLastError, _
                                   FolderBackupTo, arrWork(4), arrWork(5), arrWork(0), arrWork(1))
                                cntNgD += 1
                            End If

                        Else

                            Try
                                ' A failure to create the folder is caught just below. It counts
                                ' as a folder failure rather than aborting the whole restore.
                                IO.Directory.CreateDirectory(AddFolderSlash(arrWork(5)))

                                If isDomain Then ret = RX77CopyDACL(arrWork(4), arrWork(5))

                                If ret Then
                                    _accessLog.WriteLog(enmLogKind.Operation, Now, enmMessageLevel.INFORMATION, _
                                        "RestoreOrDelete", "GoRestore", enmRestoreFromTriggerType.Ope_RestoreCopySuccess, 0, 0, _
                                        FolderBackupTo, arrWork(4), arrWork(5), arrWork(0), arrWork(1))
                                    cntOkD += 1

                                Else
                                    _accessLog.WriteLog(enmLogKind.Operation, Now, enmMessageLevel.Err, _
                                    "RestoreOrDelete", "GoRestore", enmRestoreFromTriggerType.Ope_RestoreCopyFail, 0, GetLastError, _
                                    FolderBackupTo, arrWork(4), arrWork(5), arrWork(0), arrWork(1))
                                    cntNgD += 1
                                End If
                            Catch ex As Exception
                                _accessLog.WriteLog(enmLogKind.Operation, Now, enmMessageLevel.Err, _
                                   "RestoreOrDelete", "GoRestore", enmRestoreFromTriggerType.Ope_RestoreCopyFail, 0, GetLastError, _
                                   FolderBackupTo, arrWork(4), arrWork(5), arrWork(0), arrWork(1))
                                cntNgD += 1
                                ret = False
                            End Try

                        End If

                    Case enmRestoreType.isFile

                        ' With IsNotFreePath, destinations longer than 260 characters are rejected
                        ' without a copy attempt. For example, a 261-character path is logged and
                        ' counted as a file failure.
                        If IsNotFreePath AndAlso arrWork(5).Length > 260 Then

                            ret = False
                            _accessLog.WriteLog(enmLogKind.Operation, Now, enmMessageLevel.Err, _
                                                "RestoreOrDelete", "GoRestore", enmRestoreFromTriggerType.Ope_RestoreCopyFail, 0, 0, _
                                                FolderBackupTo, "リストア先パス名の長さが長すぎるためにリストアできません。", arrWork(5), arrWork(0), arrWork(1))
                            cntNgF += 1

                        Else

                            ' The parent folder is created outside any inner Try. If this fails,
                            ' the whole restore aborts through the outer Catch.
                            If Not IO.Directory.Exists(AddFolderSlash(IO.Path.GetDirectoryName(arrWork(5)))) Then

                                IO.Directory.CreateDirectory(AddFolderSlash(IO.Path.GetDirectoryName(arrWork(5))))

                            End If

                            '読み取り専用判定
                            isDestReadOnly = IO.File.Exists(arrWork(5)) AndAlso (IO.File.GetAttributes(arrWork(5)) And IO.FileAttributes.ReadOnly) = IO.FileAttributes.ReadOnly

                            ' The prompt appears only for an existing destination while
                            ' overwrite-all has not been chosen. Otherwise dr keeps the YES set
                            ' just above and the file is overwritten.
                            If Not boolSkipAll AndAlso _
                                IO.File.Exists(arrWork(5)) Then

                                ' ConfirmOverWrite closes and rebuilds the progress dialog.
                                ' Because _pd is passed by reference, the field points at the new
                                ' dialog afterwards.
                                dr = ConfirmOverWrite(boolSkipAll, isDestReadOnly, _
                                   arrWork(5), ParentForm, _pd)

                            End If

                            Select Case dr

                                Case enmDlgRet.YES, enmDlgRet.ALL

                                    ' A cancel noticed here skips the copy and falls through to
                                    ' the cancellation check after the Select.
                                    If _pd.Canceled Then Exit Select

                                    ' Read-only must be cleared before the native restore can
                                    ' write over the file. Setting Normal also clears any other
                                    ' attributes the file had.
                                    If IO.File.Exists(arrWork(5)) Then
                                        If isDestReadOnly Then
                                            'リストア先が読み取り専用・アクセス不可JOBファイルは上書きの際に書き込み可にする
                                            '（バックアップ時に読み取り専用・アクセス不可に設定したので）
                                            IO.File.SetAttributes(arrWork(5), IO.FileAttributes.Normal)
                                        End If
                                    End If

                                    ' Copy flags and pbCancel are 0, mixOption carries the
                                    ' encryption and compression bits, and the key goes as bytes.
                                    ' ProgressRoutine can stop the copy partway.
                                    ret = RX77Restore(arrWork(4), arrWork(5), CallBack, 0, 0, 0, mixOption, byCryptKey)

                                    '更新日時・アクセス日時 ＆ セキュリティ情報コピー できず
                                    If isDomain And ret Then
                                        ret = RX77CopyDACL(arrWork(4), arrWork(5))
                                    End If

                                    ' If the user cancelled during the copy, nothing is logged and
                                    ' neither file counter changes for this entry. CountUpRestore
                                    ' below still records ret for the group.
                                    If _pd.Canceled Then Exit Select

                                    If ret Then
                                        _accessLog.WriteLog(enmLogKind.Operation, Now, enmMessageLevel.INFORMATION, _
                                            "RestoreOrDelete", "GoRestore", enmRestoreFromTriggerType.Ope_RestoreCopySuccess, 0, 0, _
                                            FolderBackupTo, arrWork(4), arrWork(5), arrWork(0), arrWork(1))
                                        cntOkF += 1

                                    Else
                                        _accessLog.WriteLog(enmLogKind.Operation, Now, enmMessageLevel.Err, _
                                            "RestoreOrDelete", "GoRestore", enmRestoreFromTriggerType.Ope_RestoreCopyFail, 0, GetLastError, _
                                            FolderBackupTo, arrWork(4), arrWork(5), arrWork(0), arrWork(1))
                                        cntNgF += 1

                                    End If

                                Case enmDlgRet.NO

                                    ' Declining the overwrite leaves the file counters unchanged,
                                    ' but ret False makes CountUpRestore count a failure for the
                                    ' group.
                                    ret = False

                                Case enmDlgRet.CANCEL
                                    ' Cancelling the overwrite prompt returns at once, without a
                                    ' summary log or a status file write. The Finally block still
                                    ' closes the dialog.
                                    Return True
                            End Select

                        End If

                End Select

                ' Adds this entry's outcome to the group row whose keyLog equals field 1.
                CountUpRestore(arrWork(1), ret, tCntBackup)

                ' Cancellation noticed after an entry. It logs like the early check, then leaves
                ' the loop, so the final summary below is skipped but the status file is still
                ' written.
                If _pd.Canceled Then
                    '中止
                    _accessLog.WriteLog(enmLogKind.OPERATION, Now, enmMessageLevel.INFORMATION, _
                                        "RestoreOrDelete", "GoRestore", enmRestoreFromTriggerType.Ope_RestoreCancel, 0, 0, _
                                        FolderBackupTo, "リストアキャンセル", EditSuccessString(cntOkF, cntNgF, cntOkD, cntNgD), "", "")
                    _accessLog.WriteLog(enmLogKind.Operation, Now, enmMessageLevel.INFORMATION, _
                                        "RestoreOrDelete", "GoRestore", 0, 0, 0, _
                                        FolderBackupTo, EditSuccessString(cntOkF, cntNgF, cntOkD, cntNgD), "", arrWork(0), arrWork(1))
                    Exit For
                End If

                ' TopMost is set again on each entry, which also covers a dialog freshly recreated
                ' by ConfirmOverWrite.
                _pd.TopMost = True
                _pd.CountUp()
                ' For example, after 3 of 10 entries the message reads 3/10 followed by the
                ' completion text.
                _pd.Message = _pd.Value.ToString & "/" & lstRestore.Count.ToString & "件 リストア完了..."

                ' These fields are remembered for the next iteration's group-change test and for
                ' the final summary.
                bkupStart = arrWork(0)
                kwLogLast = arrWork(1)
                keyStart = arrWork(2)

            Next

            ' The last group's summary is logged here only when not cancelled, because the cancel
            ' path already logged one.
            If Not _pd.Canceled Then
                _accessLog.WriteLog(enmLogKind.Operation, Now, enmMessageLevel.INFORMATION, _
                                    "RestoreOrDelete", "GoRestore", 0, 0, 0, _
                                    FolderBackupTo, EditSuccessString(cntOkF, cntNgF, cntOkD, cntNgD), " ", bkupStart, kwLogLast)
            End If

            ' Writes the group tallies both after normal completion and after a mid-loop cancel.
            WriteStatusFile(tCntBackup, FolderBackupTo)

            Return True

        Catch ex As Exception
            Throw New ApplicationException(ex.Message & vbCrLf & System.Reflection.MethodBase.GetCurrentMethod().Name)

        Finally

            ' Closes whichever dialog _pd refers to at this point, which may be the one created by
            ' ConfirmOverWrite.
            If _pd IsNot Nothing Then _pd.Close()
        End Try

    End Function

    ''' <summary>
    ''' バックアップグループごとに成功・失敗数を結果ログに記録するための配列
    ''' </summary>
    ''' <remarks></remarks>
    Private Structure typCount
        ''' <summary>
        ''' Must equal entry field 1 for CountUpRestore to find this row. It is also the key name
        ''' written to the status file.
        ''' </summary>
        Dim keyLog As String
        Dim backupToPath As String
        Dim OK As Long
        Dim NG As Long
    End Structure

    Private Function GetInfoCount(ByVal backupPath As String) As typCount()

        Try

            ' Two passes: the first counts active settings to size the array, and the second fills
            ' it. With no active settings the array is declared with upper bound -1 and is empty,
            ' so later counting and status writing do nothing.
            Dim cnt As Integer = 0
            For ixS As Integer = 0 To _tSeparateSettings.tSetting.Count - 1
                If _tSeparateSettings.tSetting(ixS).IsDoAct Then
                    cnt += 1
                End If
            Next

            Dim tret(cnt - 1) As typCount
            Dim keytype As String = ""
            cnt = 0
            For ixS As Integer = 0 To _tSeparateSettings.tSetting.Count - 1
                If _tSeparateSettings.tSetting(ixS).IsDoAct Then

                    ' Every row gets the same path, so WriteStatusFile's case-insensitive
                    ' comparison matches every row for this restore.
                    tret(cnt).backupToPath = backupPath

                    ' The prefix depends on whether BackupObject starts with a double backslash,
                    ' and on myShare. For example, a UNC object with myShare True and logPrefix X
                    ' gives SPX, while a local object gives LDX.
                    If _tSeparateSettings.tSetting(ixS).BackupObject.StartsWith("\\") Then
                        keytype = "NP"
                        If _tSeparateSettings.tSetting(ixS).myShare Then
                            keytype = "SP"
                        End If
                    Else
                        keytype = "LD"
                    End If
                    tret(cnt).keyLog = keytype & _tSeparateSettings.tSetting(ixS).logPrefix
                    tret(cnt).OK = 0
                    tret(cnt).NG = 0
                    cnt += 1
                End If
            Next

            Return tret

        Catch ex As Exception
            Throw New ApplicationException(ex.Message & vbCrLf & System.Reflection.MethodBase.GetCurrentMethod().Name)
        End Try

    End Function

    Private Function EditSuccessString(ByVal cntOkF As Long, ByVal cntNgF As Long, _
                                       ByVal cntOkD As Long, ByVal cntNgD As Long) As String
        ' Builds the summary text in a fixed order: file successes, file failures, folder
        ' successes, folder failures.
        Return "ファイル成功数:" & cntOkF.ToString & " ファイル失敗数:" & cntNgF.ToString & _
            " フォルダ成功数:" & cntOkD.ToString & " フォルダ失敗数:" & cntNgD.ToString
    End Function

    ''' <summary>
    ''' リストアモード格納処理
    ''' </summary>
    ''' <param name="keyLog">バックアップJOB種別</param>
    ''' <param name="IsSuccess">バックアップJOB結果</param>
    ''' <param name="tRestoreCount">リストアカウント一覧</param>
    ''' <remarks></remarks>
    Private Sub CountUpRestore(ByVal keyLog As String, ByVal IsSuccess As Boolean, ByRef tRestoreCount() As typCount)

        Try

            ' Only the first row with a matching key is updated. An entry whose key matches no row
            ' is dropped without error. Array elements are updated in place through their index.
            For ixC As Integer = 0 To tRestoreCount.Length - 1
                If tRestoreCount(ixC).keyLog = keyLog Then
                    If IsSuccess Then
                        tRestoreCount(ixC).OK += 1
                    Else
                        tRestoreCount(ixC).NG += 1
                    End If
                    Exit Sub
                End If
            Next

        Catch ex As Exception
            Throw New ApplicationException(ex.Message & vbCrLf & System.Reflection.MethodBase.GetCurrentMethod().Name)
        End Try
    End Sub

    Private Sub WriteStatusFile(ByVal tRestoreCount() As typCount, ByVal FolderBackupTo As String)

        Try

            '状態ファイルにリストアデータを追加
            Dim fileStatus As String = IO.Path.Combine(_logPath, "rt_" & Now.ToString("yyyyMMdd") & ".status")
            ' One status file per day in _logPath, named rt_yyyyMMdd.status. Each matching row
            ' writes one key: section is the backup folder, key is the group keyLog, value is
            ' OK,NG.
            For ix As Integer = 0 To tRestoreCount.Length - 1
                If tRestoreCount(ix).backupToPath.ToLower = FolderBackupTo.ToLower Then
                    ' When the file already exists, the stored counts are added into the row
                    ' first, so the day's totals accumulate. For example, stored 3,1 plus this
                    ' run's 2,0 is written as 5,1.
                    If IO.File.Exists(fileStatus) Then
                        AddIniFileValue(fileStatus, FolderBackupTo, tRestoreCount(ix).keyLog, tRestoreCount(ix))
                    End If
                    WriteIniFileValue(fileStatus, ChangeWithoutEndOfYen(FolderBackupTo), tRestoreCount(ix).keyLog, tRestoreCount(ix))
                End If
            Next

        Catch ex As Exception
            Throw New ApplicationException(ex.Message & vbCrLf & System.Reflection.MethodBase.GetCurrentMethod().Name)
        End Try
    End Sub

    ''' <summary>
    ''' セクションにキーがある場合は，現在の値に足して書き込む
    ''' </summary>
    ''' <param name="FileName"></param>
    ''' <param name="SectionName"></param>
    ''' <param name="KeyName"></param>
    ''' <param name="tCount"></param>
    ''' <remarks></remarks>
    Private Sub AddIniFileValue(ByVal FileName As String, ByVal SectionName As String, ByVal KeyName As String, ByRef tCount As typCount)

        ' TrimEnd removes every trailing backslash from the section name before it is read.
        If SectionName.EndsWith("\") Then SectionName = SectionName.TrimEnd("\"c)

        Dim op As String = ReadStringFromIni(FileName, SectionName, KeyName, "")
        ' A missing or empty value leaves the counts unchanged.
        If op = "" Then Return

        'op は カンマ区切りで入っているものとする：成功数・失敗数
        Dim arrValS() As String = op.Split(",".ToCharArray)
        If arrValS Is Nothing Then Return

        ' A value with fewer than two comma-separated fields is ignored. Non-numeric parts make
        ' CInt throw, and WriteStatusFile re-raises that as ApplicationException.
        If arrValS.Length < 2 Then Return
        tCount.OK += CInt(arrValS(0))
        tCount.NG += CInt(arrValS(1))
    End Sub

    Private Sub WriteIniFileValue(ByVal FileName As String, ByVal SectionName As String, ByVal KeyName As String, ByVal tCount As typCount)

        ' Writes OK,NG, the same comma-separated format AddIniFileValue parses.
        Dim newVal As String = tCount.OK.ToString & "," & tCount.NG.ToString
        WriteToIni(FileName, SectionName, KeyName, newVal)

    End Sub

    ''' <summary>
    ''' What ConfirmOverWrite returns: YES overwrites once, ALL overwrites this and later files
    ''' without asking, NO skips the file, and CANCEL ends the restore.
    ''' </summary>
    Private Enum enmDlgRet
        YES
        ALL
        NO
        CANCEL

    End Enum

    Private Function ConfirmOverWrite(ByRef isOverWrite As Boolean, ByVal isReadonly As Boolean, _
                                      ByVal FileName As String, ByVal ParentForm As Form, _
                                      ByRef pd As ProgressDialog) As enmDlgRet

        Try

            ' The range and position are saved before the progress dialog is closed. A new dialog
            ' is rebuilt from them after the prompt.
            Dim minP As Integer, maxP As Integer, valP As Integer

            If pd IsNot Nothing Then
                minP = pd.Minimum
                maxP = pd.Maximum
                valP = pd.Value
                pd.Close()

            End If

            Dim ret As enmDlgRet = enmDlgRet.YES
            ' The prompt is placed at the old progress dialog's location.
            Dim dlg As New dlgOverWrite(isReadonly, IO.Path.GetFileName(FileName), pd.Location)
            dlg.Location = pd.Location

            ' isReadonly is ByVal, so clearing it here does not reach the caller's
            ' isDestReadOnly.
            isReadonly = False
            ' Cleared first and set only for the OK answer, so the caller's boolSkipAll becomes
            ' True only when overwrite-all is chosen.
            isOverWrite = False
            ' Dialog results map as Yes to YES, OK to ALL, No to NO and Cancel to CANCEL. Any
            ' other result keeps the default YES.
            Select Case dlg.ShowDialog
                Case DialogResult.Yes
                    ret = enmDlgRet.YES
                Case DialogResult.OK
                    isOverWrite = True
                    ret = enmDlgRet.ALL
                Case DialogResult.No
                    ret = enmDlgRet.NO
                Case DialogResult.Cancel
                    ret = enmDlgRet.CANCEL
            End Select
            dlg.Dispose()

            ' Because pd is ByRef, the caller's _pd now refers to this new dialog. Its title and
            ' message match those set in GoRestore.
            pd = New ProgressDialog
            pd.Title = "リストア進捗状況"
            pd.Minimum = minP
            pd.Maximum = maxP
            pd.Value = valP
            pd.Show(ParentForm)
            pd.TopMost = True
            pd.Message = "リストア中です"

            Return ret

        Catch ex As Exception

            Throw New ApplicationException(ex.Message & vbCrLf & System.Reflection.MethodBase.GetCurrentMethod().Name)

        End Try
    End Function

    Private Function GoDelete(ByVal lstDelete As List(Of String), _
                                ByVal ParentForm As Form, _
                                ByRef cntOkF As Long, ByRef cntNgF As Long, _
                                ByRef cntOkD As Long, ByRef cntNgD As Long, _
                                Optional ByVal IsDelReadOnly As Boolean = False) As Boolean

        Try

            ' The same progress setup as GoRestore, with the range equal to the number of delete
            ' entries.
            _pd = New ProgressDialog
            _pd.Title = "削除進捗状況"
            _pd.Minimum = 0
            _pd.Maximum = lstDelete.Count
            _pd.Value = 0
            _pd.Show(ParentForm)
            _pd.TopMost = True
            _pd.Message = "削除中です"

            For ixL As Integer = 0 To lstDelete.Count - 1

                ' A cancel leaves at once with the counts gathered so far. The Finally block
                ' closes the dialog.
                If _pd.Canceled Then Return True

                ' Field 1 is the numeric type code, converted by CType to the enum, and field 2 is
                ' the path. A non-numeric code throws and aborts the whole delete.
                Dim arrWork() As String = Split(lstDelete(ixL), "|")
                Dim boolReadOnly As Boolean = False

                Select Case CType(arrWork(1), enmRestoreType)

                    Case enmRestoreType.isFile

                        Try
                            ' A file that is already missing counts as a failure.
                            If Not IO.File.Exists(arrWork(2)) Then
                                cntNgF += 1
                                Continue For
                            Else

                                Dim att As System.IO.FileAttributes = IO.File.GetAttributes(arrWork(2))

                                ' A read-only file is skipped when IsDelReadOnly is False, and
                                ' counts as neither success nor failure.
                                If (att And System.IO.FileAttributes.ReadOnly) = System.IO.FileAttributes.ReadOnly Then
                                    If IsDelReadOnly Then
                                        boolReadOnly = False
                                        ' Up to 10 attempts to clear read-only. boolReadOnly here
                                        ' means the attribute was cleared. Only attempts that
                                        ' throw wait 100 ms; if the call succeeds but the
                                        ' attribute remains, the next attempt starts immediately.
                                        For ic As Integer = 1 To 10
                                            Try
                                                System.IO.File.SetAttributes(arrWork(2), IO.FileAttributes.Normal)
                                                att = IO.File.GetAttributes(arrWork(2))

                                                If (att And System.IO.FileAttributes.ReadOnly) <> System.IO.FileAttributes.ReadOnly Then
                                                    boolReadOnly = True
                                                    Exit For

                                                End If
                                            Catch ex As Exception

                                                ' Only the tenth failed attempt is logged; earlier
                                                ' failures just wait.
                                                If ic >= 10 Then
                                                    _accessLog.WriteLog(enmLogKind.OPERATION, Now, enmMessageLevel.WARNNING, _
                                                    "RestoreOrDelete", "GoDelete(File)", 0, 0, GetLastError, _
                                                    arrWork(2), "", " ", "", "")
                                                Else
                                                    Threading.Thread.Sleep(100)
                                                End If

                                            End Try
                                        Next

                                        If Not boolReadOnly Then
                                            cntNgF += 1
                                            Continue For
                                        End If

                                    Else

                                        Continue For

                                    End If

                                End If

                                ' Up to 10 delete attempts, waiting 100 ms only after an
                                ' exception. If the file is gone on any attempt, that counts as a
                                ' success and the loop ends.
                                For ic As Integer = 1 To 10
                                    Try
                                        IO.File.Delete(arrWork(2))

                                        If Not IO.File.Exists(arrWork(2)) Then
                                            cntOkF += 1
                                            Exit For
                                        End If

                                    Catch ex As Exception
                                        If ic >= 10 Then
                                            _accessLog.WriteLog(enmLogKind.OPERATION, Now, enmMessageLevel.WARNNING, _
                                            "RestoreOrDelete", "GoDelete(File)", 0, 0, GetLastError, _
                                            arrWork(2), "", " ", "", "")
                                        Else
                                            Threading.Thread.Sleep(100)
                                        End If

                                    End Try
                                Next

                                ' Still present after all attempts, so it counts as a failure.
                                If IO.File.Exists(arrWork(2)) Then
                                    cntNgF += 1
                                    Continue For
                                End If
                            End If

                        Catch ex As Exception
                            ' Catches failures outside the retry loops, such as GetAttributes.
                            ' Each one is logged as a warning and counted as a file failure.
                            _accessLog.WriteLog(enmLogKind.OPERATION, Now, enmMessageLevel.WARNNING, _
                            "RestoreOrDelete", "GoDelete(File)", 0, 0, GetLastError, _
                            arrWork(2), "", " ", "", "")
                            cntNgF += 1

                        End Try

                    Case enmRestoreType.isFolder

                        Try
                            ' Same flow as the file branch, applied to a folder path with a
                            ' trailing backslash.
                            If Not IO.Directory.Exists(AddFolderSlash(arrWork(2))) Then
                                cntNgD += 1
                                Continue For
                            Else

                                ' File.GetAttributes also works on directories, so the same
                                ' read-only test applies to folders.
                                Dim att As System.IO.FileAttributes = IO.File.GetAttributes(AddFolderSlash(arrWork(2)))

                                If (att And System.IO.FileAttributes.ReadOnly) = System.IO.FileAttributes.ReadOnly Then
                                    If IsDelReadOnly Then
                                        boolReadOnly = False

                                        For ic As Integer = 1 To 10
                                            Try
                                                System.IO.File.SetAttributes(AddFolderSlash(arrWork(2)), IO.FileAttributes.Normal)
                                                att = IO.File.GetAttributes(AddFolderSlash(arrWork(2)))

                                                If (att And System.IO.FileAttributes.ReadOnly) <> System.IO.FileAttributes.ReadOnly Then
                                                    boolReadOnly = True
                                                    Exit For

                                                End If
                                            Catch ex As Exception

                                                If ic >= 10 Then
                                                    _accessLog.WriteLog(enmLogKind.OPERATION, Now, enmMessageLevel.WARNNING, _
                                                    "RestoreOrDelete", "GoDelete(Folder)", 0, 0, GetLastError, _
                                                    arrWork(2), "", " ", "", "")
                                                Else
                                                    Threading.Thread.Sleep(100)
                                                End If

                                            End Try
                                        Next

                                        If Not boolReadOnly Then
                                            cntNgD += 1
                                            Continue For
                                        End If

                                    Else

                                        Continue For
                                    End If
                                End If

                                For ic As Integer = 1 To 10

                                    Try
                                        ' Directory.Delete without the recursive flag removes only
                                        ' empty folders. A non-empty folder throws on every
                                        ' attempt, so after about 0.9 s of waits it is counted as
                                        ' a failure.
                                        IO.Directory.Delete(AddFolderSlash(arrWork(2)))

                                        If Not IO.Directory.Exists(AddFolderSlash(arrWork(2))) Then
                                            cntOkD += 1
                                            Exit For
                                        End If
                                    Catch ex As Exception
                                        If ic >= 10 Then
                                            _accessLog.WriteLog(enmLogKind.OPERATION, Now, enmMessageLevel.WARNNING, _
                                            "RestoreOrDelete", "GoDelete(Folder)", 0, 0, GetLastError, _
                                            arrWork(2), "", " ", "", "")
                                        Else
                                            Threading.Thread.Sleep(100)
                                        End If

                                    End Try
                                Next

                                If IO.Directory.Exists(AddFolderSlash(arrWork(2))) Then
                                    cntNgD += 1
                                    Continue For
                                End If

                            End If

                        Catch ex As Exception
                            _accessLog.WriteLog(enmLogKind.OPERATION, Now, enmMessageLevel.WARNNING, _
                            "RestoreOrDelete", "GoDelete(Folder)", 0, 0, GetLastError, _
                            arrWork(2), "", " ", "", "")
                            cntNgD += 1
                        End Try

                End Select

                ' The value is set from the index rather than counted up, so entries skipped with
                ' Continue For are caught up at the next entry processed to here.
                _pd.Value = ixL + 1
                _pd.Message = (ixL + 1).ToString & "/" & lstDelete.Count.ToString & "件 削除完了..."

            Next

            Return True

        Catch ex As Exception
            Throw New ApplicationException(ex.Message & vbCrLf & System.Reflection.MethodBase.GetCurrentMethod().Name)

        Finally
            If _pd IsNot Nothing Then _pd.Close()
        End Try
    End Function

    ''' <summary>
    ''' Clears read-only on the folder, its files and, recursively, every subfolder. Setting Normal
    ''' also clears other attributes. Any exception returns False, and changes already made are
    ''' kept.
    ''' </summary>
    Private Function RemoveReadonlyAttribute(ByVal dirInfo As IO.DirectoryInfo) As Boolean
        Try
            If (dirInfo.Attributes And System.IO.FileAttributes.ReadOnly) = System.IO.FileAttributes.ReadOnly Then
                dirInfo.Attributes = System.IO.FileAttributes.Normal
            End If

            Dim fi As System.IO.FileInfo
            For Each fi In dirInfo.GetFiles()
                If (fi.Attributes And System.IO.FileAttributes.ReadOnly) = System.IO.FileAttributes.ReadOnly Then
                    fi.Attributes = System.IO.FileAttributes.Normal
                End If
            Next

            Dim di As System.IO.DirectoryInfo
            For Each di In dirInfo.GetDirectories()
                ' Each subfolder path is given a trailing backslash before recursing.
                Dim subDir As New System.IO.DirectoryInfo(di.FullName & "\")
                RemoveReadonlyAttribute(subDir)
            Next

            Return True

        Catch ex As Exception
            Return False
        End Try
    End Function

    Private Function CheckFolderOrFile(ByVal StrSplit As String) As enmRestoreType
        ' Compares the code exactly with the enum's integer written as a string. A padded form
        ' such as a leading zero or space does not match and yields isNothing.
        Select Case StrSplit
            Case CInt(enmRestoreType.isFolder).ToString
                Return enmRestoreType.isFolder
            Case CInt(enmRestoreType.isFile).ToString
                Return enmRestoreType.isFile
            Case Else
                Return enmRestoreType.isNothing
        End Select
    End Function

End Class
