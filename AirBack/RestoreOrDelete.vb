' Runs a user-chosen restore or delete over a list of pipe-separated entries, showing a progress
' dialog, writing access-log entries and then showing the result. DoAction is the entry point. For
' a restore it drops a timestamped marker file, runs GoRestore and then removes every marker; for
' a delete it runs GoDelete. GoRestore copies files through the native RX77Restore call, hands
' mail entries to RX77mailerRestore, asks before overwriting through ConfirmOverWrite, tallies
' counts per kind and merges them into a daily status file. Both loops share the _pd field, which
' ProgressRoutine polls for cancellation while a native copy runs.
Option Explicit On

Imports CommonVB.CommonFunc
Imports System.IO
Imports System.Threading
Imports System.Runtime.InteropServices
Imports AccessLog.AccessLog

''' <summary>
''' Holds the current run's progress dialog in _pd. GoRestore, GoDelete and ConfirmOverWrite assign
''' it and ProgressRoutine reads it, so a new run on the same instance replaces the dialog the
''' previous run used.
''' </summary>
Public Class RestoreOrDelete
    Implements IDisposable

    ''' <summary>
    ''' Picks the branch DoAction takes. It is also passed to dlgResult along with the counts, so
    ''' the result dialog gets the operation that ran.
    ''' </summary>
    Enum enmActModeUI
        Restore
        Delete
    End Enum
    ''' <summary>
    ''' Answer to the overwrite prompt as ConfirmOverWrite maps it. YES copies this file, ALL copies
    ''' it and stops later prompts, NO skips it, and CANCEL ends GoRestore at once.
    ''' </summary>
    Private Enum enmDlgRet
        YES
        ALL
        NO
        CANCEL
    End Enum
    ''' <summary>
    ''' Option block passed by reference to RX77mailerRestore, with each string field marshalled as
    ''' a platform-default character pointer. GoRestore fills in only the temporary folder, the log
    ''' folder and the message caption.
    ''' </summary>
    Private Structure typOption
        <MarshalAs(UnmanagedType.LPTStr)> _
        Public szTemporaryFolder As String
        <MarshalAs(UnmanagedType.LPTStr)> _
        Public szMediabaseFolder As String
        <MarshalAs(UnmanagedType.LPTStr)> _
        Public szTargetTempFile As String
        <MarshalAs(UnmanagedType.LPTStr)> _
        Public szMessageCaption As String
        <MarshalAs(UnmanagedType.LPTStr)> _
        Public szIncludeFiles As String
        <MarshalAs(UnmanagedType.LPTStr)> _
        Public szExcludeFiles As String
        <MarshalAs(UnmanagedType.LPTStr)> _
        Public szIncludeFolders As String
        <MarshalAs(UnmanagedType.LPTStr)> _
        Public szExcludeFolders As String
        <MarshalAs(UnmanagedType.LPTStr)> _
        Public szLogFolder As String
        ''' <summary>
        ''' GoRestore never assigns the attribute masks, the generation count or the shutdown flag,
        ''' so they keep the zero and False values that initialize gives them.
        ''' </summary>
        Public nIncludeFileAttributes As Integer
        Public nExcludeFileAttributes As Integer
        Public nIncludeFolderAttributes As Integer
        Public nExcludeFolderAttributes As Integer
        Public nGeneration As Integer
        Public isShutdownBackup As Boolean

        ''' <summary>
        ''' Sets every string to empty and every number and flag to zero or False. A bare New
        ''' typOption would leave the strings as Nothing, so GoRestore calls this before it fills in
        ''' its three fields.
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
    ''' Success and failure tallies per kind for one restore run. CountUpRestore fills them and
    ''' WriteStatusFile merges them into the status file, whose ini keys are these field names.
    ''' CountUpRestore has no case for MV, GC, EG or SF, so those four stay at zero during a run.
    ''' </summary>
    Private Structure typRestoreCount
        Dim DT As typCount                           'デスクトップ
        Dim MD As typCount                           'マイドキュメント
        Dim MM As typCount                           'マイミュージック
        Dim MP As typCount                           'マイピクチャー
        Dim MV As typCount                           'マイビデオ
        Dim OE As typCount                           'Outlook Express
        Dim OL As typCount                           'Outlook
        Dim TB As typCount                           'Thunderbird
        Dim WM As typCount                           'Windows メール
        Dim WL As typCount                           'Windows Live メール
        Dim BK As typCount                           'Becky!Mail
        Dim IE As typCount                           'INTERNET EXPLORERのお気に入り
        Dim FF As typCount                           'FireFoxブックマーク
        Dim GC As typCount                           'GoogleChromeのお気に入り
        Dim EG As typCount                           'Edge
        Dim SF As typCount                           '指定フォルダ
        Dim LD As typCount                           'アプリケーション設定フォルダ　ローカルサブフォルダ
        Dim NP As typCount                           'アプリケーション設定フォルダ　非ローカルサブフォルダ
    End Structure
    ''' <summary>
    ''' OK counts successes and NG counts failures. WriteIniFileValue stores the pair as "OK,NG", so
    ''' 4 and 1 are written as "4,1".
    ''' </summary>
    Private Structure typCount
        Public OK As Integer
        Public NG As Integer
    End Structure

    Private _RstReady As Boolean = False
    Private _RstResult As Integer = -1
    Private disposedValue As Boolean = False        ' 重複する呼び出しを検出するには

    ' IDisposable
    Protected Overridable Sub Dispose(ByVal disposing As Boolean)
        ' The disposing block is empty, so Dispose only sets the flag. The progress dialogs that
        ' GoRestore and GoDelete create are closed in their own Finally blocks, not here.
        If Not Me.disposedValue Then
            If disposing Then
            End If
        End If
        Me.disposedValue = True
    End Sub

#Region " IDisposable Support "
    ' Visual Basic によるこのコードの追加は、Dispose パターンを正しく実装するために行われました。
    Public Sub Dispose() Implements IDisposable.Dispose
        ' このコードを変更しないでください。クリーンアップ コードを上の Dispose(ByVal disposing As Boolean) に記述します。
        Dispose(True)
        ' Part of the standard dispose pattern: it tells the runtime not to run a finalizer for
        ' this instance after Dispose(True).
        GC.SuppressFinalize(Me)
    End Sub
#End Region
    Public WriteOnly Property SetRstReady As Boolean
        Set(ByVal value As Boolean)
            _RstReady = value
        End Set
    End Property
    Public WriteOnly Property SetRstResult As Integer
        Set(ByVal value As Integer)
            _RstResult = value
        End Set
    End Property
    ''' <summary>
    ''' Runs one restore or delete over lstActions and then shows the outcome. cntF and cntD are
    ''' only forwarded to dlgResult as totals, next to the counts gathered here. SettingM supplies
    ''' the pass phrase, the encryption and compression flags and the backup folder for a restore.
    ''' The function returns True whenever it returns at all, because every failure is rethrown as
    ''' an ApplicationException with this method's name appended on a new line.
    ''' </summary>
    Public Function DoAction(ByVal eActMode As enmActModeUI, ByVal lstActions As System.Collections.Generic.List(Of String), ByVal ParentForm As System.Windows.Forms.Form, ByVal SettingM As ReadWriteXML.ReadWriteConfigXML.clsSeparateFile, ByVal IsNotFreePath As Boolean, ByVal isDispEasyResult As Boolean, ByVal cntF As Long, ByVal cntD As Long,
                             Optional ByVal isDelReadOnly As Boolean = False, Optional ByVal isWithChangedSetting As Boolean = False, Optional ByRef isCanceled As Boolean = False, Optional ByVal isDelOneFolder As Boolean = False) As Boolean

        Try
            ' These four counters are passed ByRef into GoRestore or GoDelete, which add to them.
            ' dlgResult then shows them.
            Dim cntOkF As Long = 0                          'アクション件数の初期化
            Dim cntNgF As Long = 0
            Dim cntOkD As Long = 0
            Dim cntNgD As Long = 0
            Select Case eActMode
                Case enmActModeUI.Restore
                    ' The marker is created before GoRestore starts. If GoRestore throws, control
                    ' jumps to the Catch below and DelRestoreStatusFile is skipped, so the marker
                    ' stays on disk.
                    MakeRestoreStatusFile()
                    '-----リストア開始-----------------------------------------------------------------
                    GoRestore(lstActions, ParentForm, SettingM.PassPhrase, SettingM.IsEncryption, SettingM.IsCompress, SettingM.BackupToFolder, IsNotFreePath, cntOkF, cntNgF, cntOkD, cntNgD)
                Case enmActModeUI.Delete
                    '-----削除開始---------------------------------------------------
                    GoDelete(lstActions, ParentForm, cntOkF, cntNgF, cntOkD, cntNgD, isDelReadOnly, isCanceled, isDelOneFolder)
            End Select

            '-----結果表示---------------------------------------------------
            If eActMode = enmActModeUI.Restore Then
                ' Removes every .restore file in the status folder, including markers left by
                ' earlier runs, not only the one made above.
                DelRestoreStatusFile()
            End If
            ' The short message box replaces the result dialog only for deletes. A restore always
            ' gets dlgResult, whatever isDispEasyResult says.
            If eActMode = enmActModeUI.Delete And isDispEasyResult Then
                MessageBox.Show("削除しました。", "AirBack 情報", MessageBoxButtons.OK, MessageBoxIcon.Information)
            Else
                Dim dlgRes As New dlgResult(eActMode, cntF, cntOkF, cntNgF, cntD, cntOkD, cntNgD)
                dlgRes.ShowDialog(ParentForm)
            End If

            Return True
        Catch ex As Exception
            ' Only the message text goes into the new exception, and each wrapping method appends
            ' its own name. A failure in WriteStatusFile during a restore therefore reaches the
            ' caller with WriteStatusFile, GoRestore and DoAction on successive lines after the
            ' message.
            Throw New ApplicationException(ex.Message & vbCrLf & System.Reflection.MethodBase.GetCurrentMethod().Name)
        End Try
    End Function
    ''' <summary>
    ''' Writes a one-space UTF-8 marker file named from the current time as yyyyMMddHHmmss with a
    ''' .restore extension. It goes in a STATUS folder under the common application data folder,
    ''' keyed by executable name and user name. StreamWriter does not create folders, so the STATUS
    ''' folder must already exist or this throws.
    ''' </summary>
    Private Sub MakeRestoreStatusFile()
        Try
            Dim PathName As String = Environment.GetFolderPath(Environment.SpecialFolder.CommonApplicationData) & "\RI\" & System.IO.Path.GetFileNameWithoutExtension(Application.ExecutablePath) & "\" & Environment.UserName & "\STATUS"
            Dim FileName As String = IO.Path.Combine(PathName, Now.ToString("yyyyMMddHHmmss") & ".restore")
            ' The append flag is False, so a second call within the same second rewrites the same
            ' file instead of adding another.
            Dim sw As New IO.StreamWriter(FileName, False, System.Text.Encoding.UTF8)
            sw.Write(" ")
            sw.Close()
            sw.Dispose()
        Catch ex As Exception
            Throw New ApplicationException(ex.Message & vbCrLf & System.Reflection.MethodBase.GetCurrentMethod().Name)
        End Try
    End Sub
    ''' <summary>
    ''' Deletes markers from the folder MakeRestoreStatusFile writes to. Both methods build the path
    ''' the same way, so a change to one must be made in the other.
    ''' </summary>
    Private Sub DelRestoreStatusFile()
        Try
            Dim PathName As String = Environment.GetFolderPath(Environment.SpecialFolder.CommonApplicationData) & "\RI\" & System.IO.Path.GetFileNameWithoutExtension(Application.ExecutablePath) & "\" & Environment.UserName & "\STATUS"
            Dim di As New DirectoryInfo(CommonVB.CommonFunc.AddFolderSlash(PathName))
            For Each fi As FileInfo In di.GetFiles()
                ' The name is lowercased before the extension test, so ".RESTORE" and ".Restore"
                ' markers are removed too. Files with any other extension are left in place.
                If Path.GetExtension(fi.Name.ToLower) = ".restore" Then
                    File.Delete(fi.FullName)
                End If
            Next
        Catch ex As Exception
            Throw New ApplicationException(ex.Message & vbCrLf & System.Reflection.MethodBase.GetCurrentMethod().Name)
        End Try
    End Sub

    ''' <summary>
    ''' メーラーデータのリストアDLL
    ''' </summary>
    ''' <param name="nMailerType"></param>
    ''' <param name="lpBackPath"></param>
    ''' <param name="dwRX77Flags"></param>
    ''' <param name="Key"></param>
    ''' <param name="lpCA"></param>
    ''' <param name="lpData"></param>
    ''' <param name="isUpdate"></param>
    ''' <param name="tOption"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    <DllImport("AirBackMailerDll.dll", SetLastError:=True, CharSet:=CharSet.Auto, EntryPoint:="RX77mailerRestore")>
    Private Shared Function RX77mailerRestore(ByVal nMailerType As Integer, <MarshalAs(UnmanagedType.LPTStr)> ByVal lpBackPath As String, ByVal dwRX77Flags As Integer, ByVal Key As Byte(), ByVal lpCA As CALLBACK_STATUS, ByVal lpData As Integer, ByVal isUpdate As Boolean, <MarshalAs(UnmanagedType.Struct)> ByRef tOption As typOption, <MarshalAs(UnmanagedType.LPTStr)> ByVal lpLstRestore As String) As Integer
    End Function
    ''' <summary>
    ''' Native copy used for file restores. GoRestore passes the source and target paths, the
    ''' progress callback, zeros for the data, cancel and copy-flag arguments, its lpFlags bits and
    ''' the decrypted key, and treats a True return as success.
    ''' </summary>
    <DllImport("AirBackCommons.dll", CharSet:=CharSet.Unicode, EntryPoint:="RX77Restore")>
    Private Shared Function RX77Restore(ByVal lpExistingFileName As String, ByVal lpNewFileName As String, ByVal LPPROGRESS_ROUTINE As Rx77ProgressRoutine, ByVal lpData As Integer, ByVal pbCancel As Integer, ByVal dwCopyFlags As Integer, ByVal dwRX77Flags As Integer, ByVal key As Byte()) As Boolean
    End Function
    ''' <summary>
    ''' Read only in GoDelete's warning log entries, just after a failed attribute change or delete,
    ''' as the code stored with the entry.
    ''' </summary>
    Private Declare Function GetLastError Lib "kernel32.dll" () As Integer
    ''' <summary>
    ''' Callback type for RX77mailerRestore. GoRestore passes a Nothing instance, so mail restores
    ''' get no status callbacks. GoRestore treats a return of 0 as success and afterwards reads the
    ''' file named in the last argument as tab-separated lines.
    ''' </summary>
    Private Delegate Function CALLBACK_STATUS(ByVal TotalFileSize As Long, ByVal TotalBytesTransferred As Long, ByVal szSourceFile As IntPtr, ByVal szDestinationFile As IntPtr, ByVal lpData As Integer) As Integer
    ''' <summary>
    ''' Signature of RX77Restore's progress callback. ProgressRoutine ignores every byte count and
    ''' handle and looks only at the dialog's cancellation state.
    ''' </summary>
    Private Delegate Function Rx77ProgressRoutine(ByVal totalFileSize As Long, ByVal totalBytesTransferred As Long, ByVal streamSize As Long, ByVal streamBytesTransferred As Long, ByVal streamNumber As Integer, ByVal callBackReason As Integer, ByVal sourceHandle As IntPtr, ByVal destinationHandle As IntPtr, ByVal lpData As Integer) As Integer
    ''' <summary>
    ''' The current progress dialog. ProgressRoutine dereferences it on every callback, so it must
    ''' be set before any RX77Restore call. ConfirmOverWrite can swap it for a new instance in the
    ''' middle of a run.
    ''' </summary>
    Private _pd As ProgressDialog = Nothing
    ''' <summary>
    ''' プログレスダイアログ呼び出し用
    ''' </summary>
    ''' <param name="totalFileSize"></param>
    ''' <param name="totalBytesTransferred"></param>
    ''' <param name="streamSize"></param>
    ''' <param name="streamBytesTransferred"></param>
    ''' <param name="streamNumber"></param>
    ''' <param name="callBackReason"></param>
    ''' <param name="sourceHandle"></param>
    ''' <param name="destinationHandle"></param>
    ''' <param name="lpData"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Private Function ProgressRoutine(ByVal totalFileSize As Long, ByVal totalBytesTransferred As Long, ByVal streamSize As Long, ByVal streamBytesTransferred As Long, ByVal streamNumber As Integer, ByVal callBackReason As Integer, ByVal sourceHandle As IntPtr, ByVal destinationHandle As IntPtr, ByVal lpData As Integer) As Integer
        '------- ダイアログでのキャンセル
        If _pd.Canceled Then
            ' Returns 1 while the dialog's Canceled flag is set and 0 otherwise. GoRestore also
            ' checks Canceled right after the call and then leaves that file out of its totals.
            Return 1
        End If
        Return 0
    End Function
    ''' <summary>
    ''' リストアの実行
    ''' </summary>
    ''' <param name="lstRestore"></param>
    ''' <param name="ParentForm"></param>
    ''' <param name="cntOkF"></param>
    ''' <param name="cntNgF"></param>
    ''' <param name="cntOkD"></param>
    ''' <param name="cntNgD"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Private Function GoRestore(ByVal lstRestore As List(Of String), ByVal ParentForm As Form, ByVal PassPhrase As String, ByVal IsEncryption As Boolean,
                               ByVal IsCompress As Boolean, ByVal FolderBackupTo As String, ByVal IsNotFreePath As Boolean,
                               ByRef cntOkF As Long, ByRef cntNgF As Long, ByRef cntOkD As Long, ByRef cntNgD As Long) As Boolean
        ' One delegate instance is built before the loop and passed to every RX77Restore call, so
        ' the same object stays referenced for the whole run while native code may call back into
        ' it.
        Dim cbStatus As New Rx77ProgressRoutine(AddressOf ProgressRoutine)
        Try
            Dim isOverwriteAll As Boolean = False                           '上書き確認でALLが選択されればTrue
            Dim isTargetReadOnly As Boolean = False                     'リストア先がリードオンリーならTrue
            ' The key is derived once from the pass phrase and reused for every entry, in both the
            ' file copy call and the mailer call.
            Dim Key As Byte() = DoDecryptPassphrase2(PassPhrase)
            ' Index of the next entry to handle. It starts at the Integer default of 0 and only
            ' moves forward after an entry is fully handled.
            Dim cntRestore As Integer
            Dim previousKind As String = ""                              '前回処理した種類
            ' New on a structure leaves every OK and NG field at zero.
            Dim tRestoreCount As New typRestoreCount                    '種類別リストア件数格納

            '-----Waiting dialogue
            _pd = New ProgressDialog
            _pd.Title = "リストア進捗状況"
            _pd.Minimum = 0
            ' Maximum is the number of entries, and the dialog's CountUp is called once per
            ' finished entry.
            _pd.Maximum = lstRestore.Count
            _pd.Value = 0
            _pd.Show(ParentForm)
            _pd.TopMost = True
            _pd.Message = "リストア中です"
            '----------
            While True
                ' Reaching the end of the list logs the running totals under the last kind and
                ' leaves the loop. With an empty list this happens on the first pass, with
                ' previousKind still empty and every count at zero.
                If cntRestore >= lstRestore.Count Then
                    _AccessLog.WriteLog(enmLogKind.RESTORE, Now, enmMessageLevel.INFORMATION, "RestoreOrDelete", _
                        System.Reflection.MethodBase.GetCurrentMethod().Name, 0, 0, 0, FolderBackupTo, EditSuccessString(cntOkF, cntNgF, cntOkD, cntNgD), " ", previousKind)
                    Exit While
                End If
                Dim mailerType As Integer = -1

                ' Fields used: 0 is the kind name, 1 the restore-type code, 2 the source path, 3
                ' the target path and 4 the flag text. An entry with fewer than five fields throws
                ' when field 4 is read, which ends the whole run through the outer Catch.
                Dim strReadResult As String() = lstRestore(cntRestore).Split(New Char() {CChar("|")})

                '----------　コピーせずにアクセスするタイプ
                Select Case strReadResult(0)
                    ' The kind is matched as text against enum member names. Listed mail and
                    ' browser kinds get a positive mailerType, which only the native mailer call
                    ' below uses; every other kind leaves it at -1.
                    Case enmRX77SourceType.OutlookExpress.ToString
                        '---------------バックアップではOutlook ExpressがDATAパスへ保存されるのでsourceにはDATAパスが入る
                        mailerType = 1
                    Case enmRX77SourceType.Becky.ToString
                        '---------------バックアップでは写しパスへ保存されるのでsourceには写しパスが入る
                        mailerType = 2
                    Case enmRX77SourceType.Outlook.ToString
                        '---------------バックアップではOutlookが写しパスへ保存されるのでsourceには写しパスが入る
                        mailerType = 3
                    Case enmRX77SourceType.WindowsMail.ToString
                        '---------------バックアップでは写しパスへ保存されるのでsourceには写しパスが入る
                        mailerType = 4
                    Case enmRX77SourceType.Fx_FavoritName.ToString
                        mailerType = 5
                    Case enmRX77SourceType.Thunderbird.ToString
                        mailerType = 6
                    Case enmRX77SourceType.WindowsLive.ToString
                        '---------------バックアップではWindows Liveが写しパスへ保存されるのでsourceには写しパスが入る
                        mailerType = 7
                End Select
                '-----------メールの場合はキャンセル不可
                If mailerType > 0 AndAlso IsNotFreePath Then
                    ' Cancel is disabled only when the entry is one of the listed kinds and the
                    ' run is in mail mode (IsNotFreePath).
                    _pd.DisablCancel = True
                End If
                '-----------種類が変わったら前の種類の結果をログに出力
                If previousKind = "" OrElse previousKind = strReadResult(0) Then
                Else
                    ' When field 0 differs from the previous entry's kind, the totals are logged
                    ' under the previous kind. They are running sums for the whole run, not counts
                    ' for that kind alone. The first entry logs nothing because previousKind is
                    ' still empty.
                    _AccessLog.WriteLog(enmLogKind.RESTORE, Now, enmMessageLevel.INFORMATION, "RestoreOrDelete", _
                        System.Reflection.MethodBase.GetCurrentMethod().Name, 0, 0, 0, FolderBackupTo, EditSuccessString(cntOkF, cntNgF, cntOkD, cntNgD), "", previousKind)
                End If
                ' Checked at the top of each entry, before anything is done to it. It writes the
                ' cancel entry and the running-total entry, saves the per-kind counts gathered so
                ' far to the status file, and lets Finally close the dialog.
                If _pd.Canceled Then
                    _AccessLog.WriteLog(enmLogKind.OPERATION, Now, enmMessageLevel.INFORMATION, "RestoreOrDelete", _
                        System.Reflection.MethodBase.GetCurrentMethod().Name, 3, 0, 0, FolderBackupTo, "リストアキャンセル", EditSuccessString(cntOkF, cntNgF, cntOkD, cntNgD), strReadResult(0))
                    _AccessLog.WriteLog(enmLogKind.RESTORE, Now, enmMessageLevel.INFORMATION, "RestoreOrDelete", _
                        System.Reflection.MethodBase.GetCurrentMethod().Name, 0, 0, 0, FolderBackupTo, EditSuccessString(cntOkF, cntNgF, cntOkD, cntNgD), " ", previousKind)
                    WriteStatusFile(tRestoreCount, FolderBackupTo)
                    Return True
                End If
                ' Flag bits for the native calls: 1 when encrypted, 2 when compressed, and 4 when
                ' field 4 is "1". An encrypted, compressed entry with field 4 set to "1" gives 1
                ' Or 2 Or 4 = 7; a compressed-only entry gives 2.
                Dim lpFlags As Integer = 0
                If IsEncryption Then
                    lpFlags = 1
                End If
                If IsCompress Then
                    lpFlags = lpFlags Or &H2
                End If
                ' Field 4 must be exactly "1". Any other text, including "01" or an empty string,
                ' leaves bit 4 clear.
                If strReadResult(4) = "1" Then
                    lpFlags = lpFlags Or 4
                End If
                '---------------------------------------------------パス種別の決定
                Dim eRestoreType As enmRestoreType = CheckFolderOrFile(strReadResult(1))
                '---------------------------------------------------処理前の前提
                Dim IsSuccess As Boolean = True                                   'カウントアップ判定
                ' Stays 0 unless the native mailer call runs, and 0 is the value CountUpMail
                ' treats as success.
                Dim lnSuccess As Integer = 0
                ' Reset to YES for each entry, so a file is copied without a prompt when the
                ' target is missing or overwrite-all has already been chosen.
                Dim dlgRet As enmDlgRet = enmDlgRet.YES                 'ファイル上書き確認のダイヤログの結果
                ' A read-only target sets isTargetReadOnly, which is passed to the prompt and makes
                ' the copy step reset the target's attributes to Normal before overwriting.
                isTargetReadOnly = File.Exists(strReadResult(3)) AndAlso (File.GetAttributes(strReadResult(3)) And FileAttributes.ReadOnly) = FileAttributes.ReadOnly

                '------------------------------------------------------------実際のコピー処理
                'パスの性質でスイッチ
                Select Case eRestoreType
                    ' An existing target folder counts as a folder success and is left as it is.
                    ' Only a missing folder is created.
                    Case enmRestoreType.Folder
                        If Directory.Exists(AddFolderSlash(strReadResult(3))) Then        '---------リストア先にフォルダが存在したらカウントアップ
                            _AccessLog.WriteLog(enmLogKind.RESTORE, Now, enmMessageLevel.INFORMATION, "RestoreOrDelete", _
                                System.Reflection.MethodBase.GetCurrentMethod().Name, 1, 0, 0, FolderBackupTo, strReadResult(2), strReadResult(3), strReadResult(0))
                            cntOkD += 1
                        Else
                            Try                                         'リストア先にフォルダが存在しないので作成しカウントアップ
                                Directory.CreateDirectory(AddFolderSlash(strReadResult(3)))
                                _AccessLog.WriteLog(enmLogKind.RESTORE, Now, enmMessageLevel.INFORMATION, "RestoreOrDelete", _
                                    System.Reflection.MethodBase.GetCurrentMethod().Name, 1, 0, 0, FolderBackupTo, strReadResult(2), strReadResult(3), strReadResult(0))
                                cntOkD += 1
                            Catch ex As Exception
                                _AccessLog.WriteLog(enmLogKind.RESTORE, Now, enmMessageLevel.ERR, "RestoreOrDelete", _
                                    System.Reflection.MethodBase.GetCurrentMethod().Name, 1, 0, 0, FolderBackupTo, strReadResult(2), strReadResult(3), strReadResult(0))                                'フォルダの新規作成に失敗
                                cntNgD += 1
                            End Try
                        End If
                    Case enmRestoreType.Files
                        ' A target path longer than 260 characters is logged with its own message
                        ' and counted as a file failure, and no copy is attempted.
                        If strReadResult(3).Length > 260 Then                                                                        '-----------パスが長すぎる
                            IsSuccess = False
                            _AccessLog.WriteLog(enmLogKind.RESTORE, Now, enmMessageLevel.ERR, "RestoreOrDelete", _
                                System.Reflection.MethodBase.GetCurrentMethod().Name, 2, 0, 0, FolderBackupTo, "リストア先パス名の長さが長すぎるためにリストアできません。", strReadResult(3), strReadResult(0))
                            cntNgF += 1
                        Else
                            ' The parent folder is created first so the copy has a destination.
                            ' CreateDirectory also builds any missing folders above it.
                            If Not Directory.Exists(AddFolderSlash(Path.GetDirectoryName(strReadResult(3)))) Then
                                Directory.CreateDirectory(AddFolderSlash(Path.GetDirectoryName(strReadResult(3))))          '---------ファイルのディレクトリがあるか？　ただしなければ作成する
                            End If

                            ' _pd is passed ByRef because ConfirmOverWrite closes the progress
                            ' dialog and replaces it with a new one. ProgressRoutine and the rest
                            ' of this loop read the field, so they must see the replacement.
                            ' isOverwriteAll becomes True only when the user picks overwrite-all, and
                            ' after that no further prompt is shown.
                            If Not isOverwriteAll AndAlso File.Exists(strReadResult(3)) Then
                                '------------------ファイルの上書き確認　操作はGUIスレッド　コピーは操作が終わったら別スレッドでコピーを実行する
                                dlgRet = ConfirmOverWrite(isOverwriteAll, isTargetReadOnly, strReadResult(3), ParentForm, _pd)
                            End If
                            Select Case dlgRet
                                Case enmDlgRet.YES, enmDlgRet.ALL                                                                '-------------実際のコピー処理
                                    ' Checked before the copy so that a cancel made earlier does
                                    ' not start a new copy. Exit Select leaves this entry out of
                                    ' the four totals, and the cancel check after CountUpRestore
                                    ' then ends the loop.
                                    If _pd.Canceled Then
                                        Exit Select
                                    End If
                                    ' Clearing read-only lets the copy overwrite the target.
                                    ' File.Exists is checked again because the attribute was read
                                    ' before the prompt.
                                    If isTargetReadOnly AndAlso File.Exists(strReadResult(3)) Then
                                        File.SetAttributes(strReadResult(3), FileAttributes.Normal)
                                    End If
                                    ' The result replaces IsSuccess, which CountUpRestore reads
                                    ' afterwards for the per-kind tally.
                                    IsSuccess = RX77Restore(strReadResult(2), strReadResult(3), cbStatus, 0, 0, 0, lpFlags, Key)
                                    ' If ProgressRoutine reported a cancel during the copy, this
                                    ' file gets no log entry and no count in the totals.
                                    If _pd.Canceled Then
                                        Exit Select
                                    End If
                                    If IsSuccess Then
                                        _AccessLog.WriteLog(enmLogKind.RESTORE, Now, enmMessageLevel.INFORMATION, "RestoreOrDelete", _
                                            System.Reflection.MethodBase.GetCurrentMethod().Name, 1, 0, 0, FolderBackupTo, strReadResult(2), strReadResult(3), strReadResult(0))
                                        cntOkF += 1
                                    Else
                                        _AccessLog.WriteLog(enmLogKind.RESTORE, Now, enmMessageLevel.ERR, "RestoreOrDelete", _
                                            System.Reflection.MethodBase.GetCurrentMethod().Name, 1, 0, 0, FolderBackupTo, strReadResult(2), strReadResult(3), strReadResult(0))
                                        cntNgF += 1
                                    End If
                                ' A skipped file adds nothing to cntNgF, but IsSuccess False makes
                                ' CountUpRestore count it as a failure for its kind.
                                Case enmDlgRet.NO
                                    IsSuccess = False
                                ' CANCEL returns at once. Finally closes the replacement dialog
                                ' that ConfirmOverWrite stored in _pd, and neither the status file
                                ' nor a closing total entry is written.
                                Case enmDlgRet.CANCEL
                                    Return True
                            End Select
                        End If
                    ' Covers entries whose field 1 names neither Folder nor Files. In normal mode
                    ' they are copied like files but without the path-length check or
                    ' parent-folder creation; in mail mode they go to the native mailer restore.
                    Case Else
                        If Not IsNotFreePath Then                                                                   '---------------------メール以外
                            '---------------------上書き確認
                            If Not isOverwriteAll AndAlso File.Exists(strReadResult(3)) Then
                                '------------------ファイルの上書き確認　操作はGUIスレッド　コピーは操作が終わったら別スレッドでコピーを実行する
                                dlgRet = ConfirmOverWrite(isOverwriteAll, isTargetReadOnly, strReadResult(3), ParentForm, _pd)
                            End If
                            Select Case dlgRet
                                Case enmDlgRet.YES, enmDlgRet.ALL                                                               '--------------実行
                                    If _pd.Canceled Then
                                        Exit Select
                                    End If
                                    If isTargetReadOnly AndAlso File.Exists(strReadResult(3)) Then
                                        File.SetAttributes(strReadResult(3), FileAttributes.Normal)
                                    End If
                                    IsSuccess = RX77Restore(strReadResult(2), strReadResult(3), cbStatus, 0, 0, 0, lpFlags, Key)
                                    If _pd.Canceled Then
                                        Exit Select
                                    End If
                                    If IsSuccess Then
                                        _AccessLog.WriteLog(enmLogKind.RESTORE, Now, enmMessageLevel.INFORMATION, "RestoreOrDelete", _
                                            System.Reflection.MethodBase.GetCurrentMethod().Name, 1, 0, 0, FolderBackupTo, strReadResult(2), strReadResult(3), strReadResult(0))
                                        cntOkF += 1
                                    Else
                                        _AccessLog.WriteLog(enmLogKind.RESTORE, Now, enmMessageLevel.ERR, "RestoreOrDelete", _
                                            System.Reflection.MethodBase.GetCurrentMethod().Name, 1, 0, 0, FolderBackupTo, strReadResult(2), strReadResult(3), strReadResult(0))
                                        cntNgF += 1
                                    End If
                                Case enmDlgRet.NO                                                                           '--------------依頼ファイルが一つなのでNOはスキップ
                                    IsSuccess = False
                                Case enmDlgRet.CANCEL                                                                       '--------------キャンセル
                                    Return True
                            End Select
                        Else                                                                                        '---------------------メール
                            ' The dialog stops being topmost for the duration of the mailer call
                            ' and the logging of its results, and is made topmost again
                            ' afterwards.
                            Me._pd.TopMost = False
                            Dim option1 As New typOption
                            option1.initialize()
                            ' An empty _TmpPath is set to the system temp path and kept, so later
                            ' mail entries reuse the same folder.
                            If _TmpPath = "" Then
                                _TmpPath = System.IO.Path.GetTempPath
                            End If
                            option1.szTemporaryFolder = _TmpPath
                            option1.szLogFolder = _LogPath
                            option1.szMessageCaption = "メールリストア"
                            Dim lpCA As CALLBACK_STATUS = Nothing
                            ' GetTempFileName creates an empty file and returns its path. The
                            ' native call gets this path, and the file is read and deleted once
                            ' the call returns.
                            Dim tmpFileMailer As String = Path.GetTempFileName()                       ' TEMPファイル
                            ' mailerType comes from the kind switch above. For kinds not
                            ' listed there it is still -1.
                            lnSuccess = RX77mailerRestore(mailerType, strReadResult(2), lpFlags, Key, lpCA, 0, True, option1, tmpFileMailer)
                            ' A return of 0 is success. Mail results go into the folder counters
                            ' cntOkD and cntNgD, not the file counters.
                            If lnSuccess = 0 Then
                                _AccessLog.WriteLog(enmLogKind.RESTORE, Now, enmMessageLevel.INFORMATION, "RestoreOrDelete", _
                                            System.Reflection.MethodBase.GetCurrentMethod().Name, 1, 0, 0, FolderBackupTo, strReadResult(2), strReadResult(3), strReadResult(0))
                                cntOkD += 1
                            Else
                                _AccessLog.WriteLog(enmLogKind.RESTORE, Now, enmMessageLevel.ERR, "RestoreOrDelete", _
                                            System.Reflection.MethodBase.GetCurrentMethod().Name, 1, 0, 0, FolderBackupTo, strReadResult(2), strReadResult(3), strReadResult(0))
                                cntNgD += 1
                            End If
                            ' Each line the native call left in the temp file becomes one
                            ' access-log entry under this kind, and the temp file is deleted after
                            ' that.
                            ConvertFileListToLog(tmpFileMailer, _AccessLog, FolderBackupTo, strReadResult(0))
                            File.Delete(tmpFileMailer)
                            Me._pd.TopMost = True
                        End If 'メール以外

                End Select 'パス種別で

                '----------------------種類別のリストア数カウントアップ
                CountUpRestore(strReadResult(0), eRestoreType, IsNotFreePath, IsSuccess, lnSuccess, tRestoreCount)

                '---------- キャンセル
                If _pd.Canceled Then
                    ' After the entry is handled, a cancel logs the totals under the current kind
                    ' and breaks out of the loop, so the status file write after the loop still
                    ' saves the counts so far.
                    _AccessLog.WriteLog(enmLogKind.OPERATION, Now, enmMessageLevel.INFORMATION, "RestoreOrDelete", _
                        System.Reflection.MethodBase.GetCurrentMethod().Name, 3, 0, 0, FolderBackupTo, "リストアキャンセル", EditSuccessString(cntOkF, cntNgF, cntOkD, cntNgD), strReadResult(0))
                    _AccessLog.WriteLog(enmLogKind.RESTORE, Now, enmMessageLevel.INFORMATION, "RestoreOrDelete", _
                        System.Reflection.MethodBase.GetCurrentMethod().Name, 0, 0, 0, FolderBackupTo, EditSuccessString(cntOkF, cntNgF, cntOkD, cntNgD), " ", strReadResult(0))
                    Exit While
                End If
                '----------次のケースに引き継ぐ　前の種類を一時退避
                previousKind = strReadResult(0)
                ' The index moves only once the entry is fully handled, so the exit test at the
                ' top compares the number of finished entries with the list length.
                cntRestore += 1
                _pd.TopMost = True
                ' The progress message is rebuilt from the dialog's Value after CountUp and the
                ' list size, in the form "Value/Count".
                _pd.CountUp()
                _pd.Message = _pd.Value.ToString & "/" & lstRestore.Count.ToString & "件 リストア完了..."
            End While
            '---------普通に終了した場合ステータスファイルの書き込み
            WriteStatusFile(tRestoreCount, FolderBackupTo)
            ' On a normal finish the status file has just been written, so each run that ends
            ' through the loop merges its per-kind counts exactly once.
            Return True
        Catch ex As Exception
            Throw New ApplicationException(ex.Message & vbCrLf & System.Reflection.MethodBase.GetCurrentMethod().Name)
        Finally
            ' Closes whatever dialog _pd holds at this point. After an overwrite prompt that is
            ' the replacement ConfirmOverWrite built.
            If Not _pd Is Nothing Then
                _pd.Close()
            End If
        End Try
    End Function
    ''' <summary>
    ''' Turns the mailer's result file into access-log entries. Each non-empty UTF-8 line is split
    ''' on tabs; fields 1 and 2 are logged as the two path columns and field 4 as the numeric code.
    ''' A missing file returns True with nothing logged. A line with fewer than five fields, or a
    ''' non-numeric field 4, throws and is rethrown wrapped.
    ''' </summary>
    Private Function ConvertFileListToLog(ByVal tmpFileMailer As String, ByVal AccessLog As AccessLog.AccessLog, ByVal FolderBackupTo As String, ByVal kindMailer As String) As Boolean
        Dim enc As System.Text.Encoding = System.Text.Encoding.UTF8
        Dim sr As StreamReader
        Dim fs As FileStream = Nothing
        '---------------------------------一時ファイルの読込、一行ずつ処理する
        Try
            If Not File.Exists(tmpFileMailer) Then
                Return True
            End If
            ' FileShare.ReadWrite lets the file be opened even if another handle to it is still
            ' open for writing.
            fs = New FileStream(tmpFileMailer, FileMode.Open, FileAccess.Read, FileShare.ReadWrite)
            sr = New StreamReader(fs, enc)
            Dim resultFile As String = ""
            While Not sr.EndOfStream
                resultFile = sr.ReadLine()
                If resultFile <> "" Then
                    Dim strLines As String() = resultFile.Split(vbTab.ToCharArray)
                    AccessLog.WriteLog(enmLogKind.RESTORE, Now, enmMessageLevel.INFORMATION, "RestoreOrDelete", _
                                            System.Reflection.MethodBase.GetCurrentMethod().Name, 0, 0, CInt(strLines(4)), FolderBackupTo, strLines(1), strLines(2), kindMailer)
                End If
            End While
            Return True
        Catch ex As Exception
            Throw New ApplicationException(ex.Message & vbCrLf & System.Reflection.MethodBase.GetCurrentMethod().Name)
        Finally
            ' Closing the stream in Finally releases the file before GoRestore deletes it.
            If Not fs Is Nothing Then
                fs.Close()
                fs.Dispose()
            End If
        End Try
    End Function
    ''' <summary>
    ''' Builds the totals text for log entries. For 3, 1, 2 and 0 it returns "ファイル成功数:3 ファイル失敗数:1
    ''' フォルダ成功数:2 フォルダ失敗数:0".
    ''' </summary>
    Private Function EditSuccessString(ByVal cntOkF As Long, ByVal cntNgF As Long, ByVal cntOkD As Long, ByVal cntNgD As Long) As String
        Return "ファイル成功数:" & cntOkF.ToString & " ファイル失敗数:" & cntNgF.ToString & " フォルダ成功数:" & cntOkD.ToString & " フォルダ失敗数:" & cntNgD.ToString
    End Function
    ''' <summary>
    ''' ステータスファイルの既存値をカウントに加算する
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub AddIniFileValue(ByVal FileName As String, ByVal SectionName As String, ByVal KeyName As String, ByRef IsExists As Boolean, ByRef tCount As typCount)
        ' An empty or missing value marks the key as absent. Otherwise IsExists becomes True even
        ' if the value then fails to parse.
        Dim val As String = ReadStringFromIni(FileName, SectionName, KeyName, "")
        If val = "" Then
            IsExists = False
            Exit Sub
        End If
        IsExists = True
        ' The stored form is "OK,NG". With "5,2" stored and 3 successes and 0 failures in this
        ' run, tCount becomes 8 and 2. A value without a comma counts as present but adds nothing,
        ' and non-numeric parts make CInt throw.
        Dim strWk As String() = val.Split(","c)
        If strWk Is Nothing OrElse strWk.Length < 2 Then
            Exit Sub
        End If
        tCount.OK = tCount.OK + CInt(strWk(0))
        tCount.NG = tCount.NG + CInt(strWk(1))
    End Sub
    Private Sub WriteIniFileValue(ByVal FileName As String, ByVal SectionName As String, ByVal KeyName As String, ByVal IsExists As Boolean, ByVal tCount As typCount)
        ' A key is skipped only when it is absent from the file and both counts are zero. Kinds
        ' never restored therefore leave no entry, while a key already present is always rewritten
        ' with the merged total.
        If Not IsExists And tCount.OK = 0 And tCount.NG = 0 Then
            Exit Sub
        End If
        Dim val As String = tCount.OK.ToString & "," & tCount.NG.ToString
        WriteToIni(FileName, SectionName, KeyName, val)
    End Sub
    ''' <summary>
    ''' リストア結果をステータスファイルに書き込む
    ''' </summary>
    ''' <param name="tRestoreCount"></param>
    ''' <remarks></remarks>
    Private Sub WriteStatusFile(ByVal tRestoreCount As typRestoreCount, ByVal FolderBackupTo As String)
        Try
            ' There is one status file per day under _LogPath, named rt_ plus the date as
            ' yyyyMMdd. The backup destination folder is the ini section, so different
            ' destinations keep separate totals in the same file.
            Dim FileName As String = Path.Combine(_LogPath, "rt_" & Now.ToString("yyyyMMdd") & ".status")

            '----------------------まず既存セクション値があれば読む
            Dim IsHaveData(17) As Boolean
            ' IsHaveData(17) has 18 slots, indices 0 to 17, and both blocks below use the same
            ' slot for each key. Existing values are read first and added into tRestoreCount,
            ' which arrived ByVal as a copy, so several runs on the same day accumulate and the
            ' caller's structure is not changed.
            If File.Exists(FileName) Then
                AddIniFileValue(FileName, FolderBackupTo, "DT", IsHaveData(0), tRestoreCount.DT)
                AddIniFileValue(FileName, FolderBackupTo, "MD", IsHaveData(1), tRestoreCount.MD)
                AddIniFileValue(FileName, FolderBackupTo, "MM", IsHaveData(2), tRestoreCount.MM)
                AddIniFileValue(FileName, FolderBackupTo, "MP", IsHaveData(3), tRestoreCount.MP)
                AddIniFileValue(FileName, FolderBackupTo, "MV", IsHaveData(4), tRestoreCount.MV)
                AddIniFileValue(FileName, FolderBackupTo, "IE", IsHaveData(5), tRestoreCount.IE)
                AddIniFileValue(FileName, FolderBackupTo, "OE", IsHaveData(6), tRestoreCount.OE)
                AddIniFileValue(FileName, FolderBackupTo, "BK", IsHaveData(7), tRestoreCount.BK)
                AddIniFileValue(FileName, FolderBackupTo, "OL", IsHaveData(8), tRestoreCount.OL)
                AddIniFileValue(FileName, FolderBackupTo, "WM", IsHaveData(9), tRestoreCount.WM)
                AddIniFileValue(FileName, FolderBackupTo, "FF", IsHaveData(10), tRestoreCount.FF)
                AddIniFileValue(FileName, FolderBackupTo, "TB", IsHaveData(11), tRestoreCount.TB)
                AddIniFileValue(FileName, FolderBackupTo, "WL", IsHaveData(12), tRestoreCount.WL)
                AddIniFileValue(FileName, FolderBackupTo, "GC", IsHaveData(13), tRestoreCount.GC)
                AddIniFileValue(FileName, FolderBackupTo, "EG", IsHaveData(14), tRestoreCount.EG)
                AddIniFileValue(FileName, FolderBackupTo, "SF", IsHaveData(15), tRestoreCount.SF)
                AddIniFileValue(FileName, FolderBackupTo, "LD", IsHaveData(16), tRestoreCount.LD)
                AddIniFileValue(FileName, FolderBackupTo, "NP", IsHaveData(17), tRestoreCount.NP)
            End If

            ' Every key is handled the same way. Adding a kind needs a field in typRestoreCount, a
            ' slot in IsHaveData and a line in both blocks with matching index and key.
            WriteIniFileValue(FileName, FolderBackupTo, "DT", IsHaveData(0), tRestoreCount.DT)
            WriteIniFileValue(FileName, FolderBackupTo, "MD", IsHaveData(1), tRestoreCount.MD)
            WriteIniFileValue(FileName, FolderBackupTo, "MM", IsHaveData(2), tRestoreCount.MM)
            WriteIniFileValue(FileName, FolderBackupTo, "MP", IsHaveData(3), tRestoreCount.MP)
            WriteIniFileValue(FileName, FolderBackupTo, "MV", IsHaveData(4), tRestoreCount.MV)
            WriteIniFileValue(FileName, FolderBackupTo, "IE", IsHaveData(5), tRestoreCount.IE)
            WriteIniFileValue(FileName, FolderBackupTo, "OE", IsHaveData(6), tRestoreCount.OE)
            WriteIniFileValue(FileName, FolderBackupTo, "BK", IsHaveData(7), tRestoreCount.BK)
            WriteIniFileValue(FileName, FolderBackupTo, "OL", IsHaveData(8), tRestoreCount.OL)
            WriteIniFileValue(FileName, FolderBackupTo, "WM", IsHaveData(9), tRestoreCount.WM)
            WriteIniFileValue(FileName, FolderBackupTo, "FF", IsHaveData(10), tRestoreCount.FF)
            WriteIniFileValue(FileName, FolderBackupTo, "TB", IsHaveData(11), tRestoreCount.TB)
            WriteIniFileValue(FileName, FolderBackupTo, "WL", IsHaveData(12), tRestoreCount.WL)
            WriteIniFileValue(FileName, FolderBackupTo, "GC", IsHaveData(13), tRestoreCount.GC)
            WriteIniFileValue(FileName, FolderBackupTo, "EG", IsHaveData(14), tRestoreCount.EG)
            WriteIniFileValue(FileName, FolderBackupTo, "SF", IsHaveData(15), tRestoreCount.SF)
            WriteIniFileValue(FileName, FolderBackupTo, "LD", IsHaveData(16), tRestoreCount.LD)
            WriteIniFileValue(FileName, FolderBackupTo, "NP", IsHaveData(17), tRestoreCount.NP)
        Catch ex As Exception
            Throw New ApplicationException(ex.Message & vbCrLf & System.Reflection.MethodBase.GetCurrentMethod().Name)
        End Try
    End Sub
    ''' <summary>
    ''' ファイルのカウントアップ
    ''' </summary>
    ''' <param name="IsSuccess"></param>
    ''' <param name="tCount"></param>
    ''' <remarks></remarks>
    Private Sub CountUpFile(ByVal IsSuccess As Boolean, ByRef tCount As typCount)
        ' tCount is ByRef, so the increment lands in the caller's typRestoreCount field, not in a
        ' copy.
        If IsSuccess Then
            tCount.OK += 1
        Else
            tCount.NG += 1
        End If
    End Sub
    ''' <summary>
    ''' メールのカウントアップ
    ''' </summary>
    ''' <param name="IsSuccess"></param>
    ''' <param name="lnSuccess"></param>
    ''' <param name="tCount"></param>
    ''' <remarks></remarks>
    Private Sub CountUpMail(ByVal IsSuccess As Boolean, ByVal lnSuccess As Long, ByVal IsNotFreePath As Boolean, ByRef tCount As typCount)
        ' In mail mode the native return code decides, with 0 a success and any other value a
        ' failure. Otherwise IsSuccess from the copy decides. For example, in mail mode lnSuccess
        ' 3 adds one to NG even when IsSuccess is True.
        If IsNotFreePath Then
            If lnSuccess = 0 Then
                tCount.OK += 1
            Else
                tCount.NG += 1
            End If
        Else
            If IsSuccess Then
                tCount.OK += 1
            Else
                tCount.NG += 1
            End If
        End If
    End Sub
    ''' <summary>
    ''' バックアップ種類別のカウントをアップする
    ''' </summary>
    ''' <param name="eRestoreType">ファイルorフォルダ種別</param>
    ''' <param name="IsNotFreePath">メールかメール以外か</param>
    ''' <param name="IsSuccess">正常に終えられたか</param>
    ''' <param name="lnSuccess">メール用の正常リターン数</param>
    ''' <param name="tRestoreCount">カウントアップデータの格納構造体</param>
    ''' <remarks></remarks>
    Private Sub CountUpRestore(ByVal BackupKind As String, ByVal eRestoreType As enmRestoreType, ByVal IsNotFreePath As Boolean,
                               ByVal IsSuccess As Boolean, ByVal lnSuccess As Long, ByRef tRestoreCount As typRestoreCount)
        Try
            ' Kind names are compared as text with enum member names, the same form GoRestore
            ' reads from field 0. A kind that has no case here is not counted in any field.
            Select Case BackupKind
                Case enmRX77SourceType.DesktopFile.ToString
                    CountUpFile(IsSuccess, tRestoreCount.DT)
                Case enmRX77SourceType.MyDocumentFile.ToString
                    CountUpFile(IsSuccess, tRestoreCount.MD)
                Case enmRX77SourceType.MyMusicFile.ToString
                    CountUpFile(IsSuccess, tRestoreCount.MM)
                Case enmRX77SourceType.MyPictureFile.ToString
                    CountUpFile(IsSuccess, tRestoreCount.MP)
                Case enmRX77SourceType.InternetExplorerFavorite.ToString
                    CountUpFile(IsSuccess, tRestoreCount.IE)
                Case enmRX77SourceType.OutlookExpress.ToString
                    CountUpMail(IsSuccess, lnSuccess, IsNotFreePath, tRestoreCount.OE)
                Case enmRX77SourceType.Becky.ToString
                    CountUpMail(IsSuccess, lnSuccess, IsNotFreePath, tRestoreCount.BK)
                Case enmRX77SourceType.Outlook.ToString
                    CountUpMail(IsSuccess, lnSuccess, IsNotFreePath, tRestoreCount.OL)
                Case enmRX77SourceType.WindowsMail.ToString
                    CountUpMail(IsSuccess, lnSuccess, IsNotFreePath, tRestoreCount.WM)
                Case enmRX77SourceType.Fx_FavoritName.ToString
                    CountUpMail(IsSuccess, lnSuccess, IsNotFreePath, tRestoreCount.FF)
                Case enmRX77SourceType.Thunderbird.ToString
                    CountUpMail(IsSuccess, lnSuccess, IsNotFreePath, tRestoreCount.TB)
                Case enmRX77SourceType.WindowsLive.ToString
                    CountUpMail(IsSuccess, lnSuccess, IsNotFreePath, tRestoreCount.WL)
                Case enmRX77SourceType.LocalApplicationData.ToString
                    CountUpFile(IsSuccess, tRestoreCount.LD)
                Case enmRX77SourceType.ApplicationData.ToString
                    CountUpFile(IsSuccess, tRestoreCount.NP)
            End Select
        Catch ex As Exception
            Throw New ApplicationException(ex.Message & vbCrLf & System.Reflection.MethodBase.GetCurrentMethod().Name)
        End Try
    End Sub
    ''' <summary>
    ''' ファイルの上書き確認ダイヤログの表示
    ''' </summary>
    ''' <param name="isOverWrite">ALL選択の時 true</param>
    ''' <param name="isReadonly">プロパティ解除を確認する時　呼び側でfalseにする　解除しない時はFALSEのまま</param>
    ''' <param name="FileName"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Private Function ConfirmOverWrite(ByRef isOverWrite As Boolean, ByVal isReadonly As Boolean, ByVal FileName As String, ByVal ParentForm As Form, ByRef pd As ProgressDialog) As enmDlgRet
        ' Closes the progress dialog and shows the modal overwrite prompt. It then opens a fresh
        ' progress dialog with the old range and position and hands it back through pd, so the
        ' caller's _pd points at the new dialog. If the prompt returns a result other than the
        ' four mapped below, the default YES stands.
        Try
            ' These values are saved before Close so the replacement dialog resumes at the same
            ' position, for example 4 of 10.
            Dim Minimum As Integer, Maximum As Integer, Value As Integer
            If Not pd Is Nothing Then
                Minimum = pd.Minimum
                Maximum = pd.Maximum
                Value = pd.Value
                pd.Close()
            End If
            ConfirmOverWrite = enmDlgRet.YES
            ' The prompt is given the closed dialog's last location so it appears where the
            ' progress window was.
            Dim dlg2 As New dlgOverWrite(isReadonly, Path.GetFileName(FileName), pd.Location)
            dlg2.Location = pd.Location
            isReadonly = False
            isOverWrite = False
            Select Case dlg2.ShowDialog()
                Case DialogResult.Yes                                                           '--------上書き
                    ConfirmOverWrite = enmDlgRet.YES
                Case DialogResult.OK                                                            '----------すべて上書き
                    ' Only this answer sets the ByRef flag to True, which stops GoRestore from
                    ' prompting for later files.
                    isOverWrite = True
                    ConfirmOverWrite = enmDlgRet.ALL
                Case DialogResult.No                                                            '----------無視
                    ConfirmOverWrite = enmDlgRet.NO
                Case DialogResult.Cancel                                                        '----------中断
                    ConfirmOverWrite = enmDlgRet.CANCEL
            End Select
            dlg2.Dispose()
            ' The replacement is shown with ParentForm as owner and gets the same title and
            ' message that GoRestore first set.
            pd = New ProgressDialog
            pd.Title = "リストア進捗状況"
            pd.Minimum = Minimum
            pd.Maximum = Maximum
            pd.Value = Value
            pd.Show(ParentForm)
            pd.TopMost = True
            pd.Message = "リストア中です"
        Catch ex As Exception
            Throw New ApplicationException(ex.Message & vbCrLf & System.Reflection.MethodBase.GetCurrentMethod().Name)
        End Try
    End Function

    '----------------------------------------------------------インベントリの削除
    Private Function GoDelete(ByVal lstDelete As List(Of String), ByVal ParentForm As Form,
                              ByRef cntOkF As Long, ByRef cntNgF As Long, ByRef cntOkD As Long, ByRef cntNgD As Long,
                              Optional ByVal isDelReadOnly As Boolean = False, Optional ByRef isCanceled As Boolean = False, Optional isDelOneFolder As Boolean = False) As Boolean

        ' Splits each entry on "|". Field 1 is 1 for a file or 0 for a folder, field 2 is the
        ' path, and field 0 is not read.
        Dim strDelete() As String                                           '文字列分割用
        Try
            ' Same dialog field that GoRestore uses. Finally closes it on every exit, including
            ' the early return on cancel.
            _pd = New ProgressDialog
            _pd.Title = "削除進捗状況"
            _pd.Minimum = 0
            _pd.Maximum = lstDelete.Count
            _pd.Value = 0
            _pd.Show(ParentForm)
            _pd.TopMost = True
            _pd.Message = "削除中です"
            '----------

            For i As Integer = 0 To lstDelete.Count - 1
                ' Cancel is checked only between entries. It sets the caller's isCanceled flag and
                ' returns True, leaving the remaining entries untouched and uncounted.
                If _pd.Canceled Then
                    isCanceled = True
                    Return True
                End If
                strDelete = Split(lstDelete(i), "|")
                Dim isReadOnlyCleared As Boolean = False
                ' CInt throws for non-numeric text, and the outer Catch rewraps the error, which
                ' ends the whole delete. Numbers other than 0 and 1 do nothing and add no count.
                Select Case CInt(strDelete(1))
                    Case 1                                                                  'File
                        Try
                            ' A file that is already gone counts as a failure. Every Continue For
                            ' skips the progress update at the end of the loop, but the next entry
                            ' that reaches it sets Value to its own position, so the bar catches
                            ' up.
                            If Not File.Exists(strDelete(2)) Then
                                cntNgF += 1
                                Continue For
                            End If
                            Dim orgattr As FileAttributes
                            orgattr = File.GetAttributes(strDelete(2))
                            ' When isDelReadOnly is False, a read-only file is skipped and counted
                            ' as neither a success nor a failure.
                            If (orgattr And FileAttributes.ReadOnly) = FileAttributes.ReadOnly Then
                                If isDelReadOnly Then
                                    isReadOnlyCleared = False
                                    ' Up to 10 attempts are made to clear read-only. Only an
                                    ' attempt that throws waits 100 ms, so the worst case waits 9
                                    ' × 100 ms = 0.9 s, and only the tenth failure is logged.
                                    For i2 As Integer = 1 To 10
                                        '------------属性解除の試行
                                        Try
                                            File.SetAttributes(strDelete(2), FileAttributes.Normal)
                                            orgattr = File.GetAttributes(strDelete(2))
                                            ' Success is judged by reading the attributes back,
                                            ' not by the call returning without an exception.
                                            If (orgattr And FileAttributes.ReadOnly) <> FileAttributes.ReadOnly Then
                                                isReadOnlyCleared = True
                                                Exit For
                                            End If
                                        Catch ex As Exception
                                            If i2 >= 10 Then
                                                _AccessLog.WriteLog(enmLogKind.OPERATION, Now, enmMessageLevel.WARNNING, "RestoreOrDelete", _
                                                                            System.Reflection.MethodBase.GetCurrentMethod().Name & "(file)", 0, 0, GetLastError, strDelete(2), "", " ", "")
                                            Else
                                                Thread.Sleep(100)
                                            End If
                                        End Try
                                    Next
                                    ' If ten clearing attempts fail, the file counts as a failure
                                    ' and no delete is attempted.
                                    If Not isReadOnlyCleared Then
                                        cntNgF += 1
                                        Continue For
                                    End If
                                Else
                                    Continue For        'キャンセルが選択されている
                                End If
                            End If
                            '------------削除の試行
                            For i3 As Integer = 1 To 10
                                ' Up to ten delete attempts are made. File.Delete does not throw
                                ' for a file that is already missing, so existence is checked
                                ' after each try. A try that throws sleeps 100 ms, except the
                                ' tenth, which is logged instead.
                                Try
                                    File.Delete(strDelete(2))
                                    If Not File.Exists(strDelete(2)) Then
                                        cntOkF += 1
                                        Exit For
                                    End If
                                Catch ex As Exception
                                    If i3 >= 10 Then
                                        _AccessLog.WriteLog(enmLogKind.OPERATION, Now, enmMessageLevel.WARNNING, "RestoreOrDelete", _
                                            System.Reflection.MethodBase.GetCurrentMethod().Name & "(file)", 0, 0, GetLastError, strDelete(2), "", " ", "")
                                    Else
                                        Thread.Sleep(100)
                                    End If
                                End Try
                            Next
                            ' A file still present after all attempts counts as a failure.
                            If File.Exists(strDelete(2)) Then
                                cntNgF += 1
                                Continue For
                            End If
                        Catch ex As Exception
                            ' Catches anything thrown outside the retry loops, such as reading the
                            ' attributes of a file that disappeared in between, so one bad entry
                            ' does not stop the run.
                            _AccessLog.WriteLog(enmLogKind.OPERATION, Now, enmMessageLevel.WARNNING, "RestoreOrDelete", _
                                    System.Reflection.MethodBase.GetCurrentMethod().Name & "(File)", 0, 0, GetLastError, strDelete(2), "", " ", "")
                            cntNgF += 1
                        End Try
                    Case 0                                                                  'Folder
                        Try
                            ' Folder entries follow the file branch. A missing folder counts as a
                            ' failure, a read-only one needs isDelReadOnly, and then up to ten
                            ' delete attempts follow.
                            If Not Directory.Exists(AddFolderSlash(strDelete(2))) Then
                                cntNgD += 1
                                Continue For
                            End If
                            Dim orgattr As FileAttributes
                            ' File.GetAttributes also accepts a folder path, so the same read-only
                            ' test applies here.
                            orgattr = File.GetAttributes(AddFolderSlash(strDelete(2)))
                            If (orgattr And FileAttributes.ReadOnly) = FileAttributes.ReadOnly Then
                                If isDelReadOnly Then
                                    isReadOnlyCleared = False
                                    '------------属性解除の試行
                                    For i2 As Integer = 1 To 10
                                        Try
                                            File.SetAttributes(AddFolderSlash(strDelete(2)), FileAttributes.Normal)
                                            orgattr = File.GetAttributes(AddFolderSlash(strDelete(2)))
                                            If (orgattr And FileAttributes.ReadOnly) <> FileAttributes.ReadOnly Then
                                                isReadOnlyCleared = True
                                                Exit For
                                            End If
                                        Catch ex As Exception
                                            If i2 >= 10 Then
                                                _AccessLog.WriteLog(enmLogKind.OPERATION, Now, enmMessageLevel.WARNNING, "RestoreOrDelete", _
                                                                            System.Reflection.MethodBase.GetCurrentMethod().Name & "(folder)", 0, 0, GetLastError, strDelete(2), "", " ", "")
                                            Else
                                                Thread.Sleep(100)
                                            End If
                                        End Try
                                    Next
                                    If Not isReadOnlyCleared Then
                                        cntNgD += 1
                                        Continue For
                                    End If
                                Else
                                    Continue For        'キャンセルが選択されている
                                End If
                            End If
                            '------------削除の試行
                            For i3 As Integer = 1 To 10
                                Try
                                    '-----------------------メールの一フォルダ指定削除-----------------------
                                    If isDelOneFolder Then
                                        ' isDelOneFolder switches to a recursive delete that first
                                        ' clears read-only everywhere inside. Otherwise
                                        ' Directory.Delete without the recursive flag throws while
                                        ' the folder has contents, so a non-empty folder fails all
                                        ' ten tries and counts as a failure.
                                        DeleteDirectory(strDelete(2))
                                    Else
                                        '-----------------------フォルダの削除--------------------------
                                        System.IO.Directory.Delete(AddFolderSlash(strDelete(2)))
                                    End If
                                    If Not Directory.Exists(AddFolderSlash(strDelete(2))) Then
                                        cntOkD += 1
                                        Exit For
                                    End If
                                Catch ex As Exception
                                    If i3 >= 10 Then
                                        _AccessLog.WriteLog(enmLogKind.OPERATION, Now, enmMessageLevel.WARNNING, "RestoreOrDelete", _
                                            System.Reflection.MethodBase.GetCurrentMethod().Name & "(folder)", 0, 0, GetLastError, strDelete(2), "", " ", "")
                                    Else
                                        Thread.Sleep(100)
                                    End If
                                End Try
                            Next
                            If Directory.Exists(AddFolderSlash(strDelete(2))) Then
                                cntNgD += 1
                                Continue For
                            End If
                        Catch ex As Exception
                            _AccessLog.WriteLog(enmLogKind.OPERATION, Now, enmMessageLevel.WARNNING, "RestoreOrDelete", _
                                    System.Reflection.MethodBase.GetCurrentMethod().Name & "(Folder)", 0, 0, GetLastError, strDelete(2), "", " ", "")
                            cntNgD += 1
                        End Try
                End Select
                _pd.TopMost = True
                ' Value is set from the loop index instead of being counted up, so it always shows
                ' the position of the last entry that reached this point.
                _pd.Value = i + 1
                _pd.Message = (i + 1).ToString & "/" & lstDelete.Count.ToString & "件 削除完了..."
            Next
            Return True
        Catch ex As Exception
            Throw New ApplicationException(ex.Message & vbCrLf & System.Reflection.MethodBase.GetCurrentMethod().Name)
        Finally
            If Not _pd Is Nothing Then
                _pd.Close()
            End If
        End Try
    End Function
    ''' <summary>
    ''' メール1フォルダの削除
    ''' </summary>
    ''' <param name="dir"></param>
    ''' <remarks></remarks>
    Private Sub DeleteDirectory(ByVal dir As String)
        ' Read-only is cleared throughout the tree first because DirectoryInfo.Delete(True) fails
        ' on read-only items. The folder and everything in it is then deleted.
        Dim di As New System.IO.DirectoryInfo(CommonVB.CommonFunc.AddFolderSlash(dir))
        RemoveReadonlyAttribute(di)
        di.Delete(True)
    End Sub
    ''' <summary>
    ''' Walks the tree depth-first: this folder's own attribute, then each file directly inside,
    ''' then each subfolder by recursion. Read-only items get their attributes replaced with Normal,
    ''' which also drops their hidden or system flags, while other items keep theirs.
    ''' </summary>
    Private Shared Sub RemoveReadonlyAttribute(ByVal dirInfo As System.IO.DirectoryInfo)
        Try
            'ディレクトリの属性を変更
            If (dirInfo.Attributes And System.IO.FileAttributes.ReadOnly) = _
                    System.IO.FileAttributes.ReadOnly Then
                dirInfo.Attributes = System.IO.FileAttributes.Normal
            End If
            '中のファイルすべての属性を変更
            Dim fi As System.IO.FileInfo
            For Each fi In dirInfo.GetFiles()
                If (fi.Attributes And System.IO.FileAttributes.ReadOnly) = _
                        System.IO.FileAttributes.ReadOnly Then
                    fi.Attributes = System.IO.FileAttributes.Normal
                End If
            Next
            '中のディレクトリの的にもすべての属性を変更
            Dim di As System.IO.DirectoryInfo
            For Each di In dirInfo.GetDirectories()
                RemoveReadonlyAttribute(New System.IO.DirectoryInfo(CommonVB.CommonFunc.AddFolderSlash(di.FullName)))
            Next
        Catch ex As Exception
            ' Each recursion level rewraps the error. A failure two subfolder levels down reaches
            ' DeleteDirectory with this method's name on three lines after the message.
            Throw New ApplicationException(ex.Message & vbCrLf & System.Reflection.MethodBase.GetCurrentMethod().Name)
        End Try
    End Sub
    ''' <summary>
    ''' パス種別の判定
    ''' </summary>
    ''' <param name="StrSplit"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Private Function CheckFolderOrFile(ByVal StrSplit As String) As enmRestoreType
        ' Compares field 1 with the decimal text of the Folder and Files enum values, so the list
        ' must store those numbers as text. Anything else, including an empty field, becomes
        ' Other, which GoRestore sends to its last branch.
        Select Case StrSplit
            Case CInt(enmRestoreType.Folder).ToString
                Return enmRestoreType.Folder
            Case CInt(enmRestoreType.Files).ToString
                Return enmRestoreType.Files
            Case Else
                Return enmRestoreType.Other
        End Select
    End Function
End Class
