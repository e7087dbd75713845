' 外部コードの代替: ベンダーのバックアップエージェント（Windows サービス）の代わりです。
' AirBack.exe と同じフォルダに AirBackAgent.exe として置きます（CommonVB.GetMeVersionWithAgent も
' frmStartup.KickAgent もそこを見ます）。
'
' 起動: AirBackAgent.exe [<設定フォルダ> [<ログフォルダ>]]      （mono AirBackAgent.exe）
'   設定フォルダ 省略時は GUI と同じユーザー毎のフォルダ CommonApplicationData\RI\AirBack\<ユーザー名>\
'                （その AirBack.ini の [Folder] Set があればそれ）。AirBack.xml がここにあります。
'   ログフォルダ 省略時は <ユーザー毎のフォルダ>\AirBack.ini の [Folder] Log、無ければ その下の Log。
'   Mono では共有メモリは stubs/native（libabnative.so）の kernel32 の代わりが環境変数 ABNATIVE_DIR の下の
'   ファイルで受け持つので、GUI と同じ ABNATIVE_DIR で起動します。
'
' GUI との取り決め（AirBack の clsSharedMemoryForCommunication / clsSharedMemoryForMonitor / dlgMonitor /
' UserStatusMonitor / frmHome が読むもの）:
'   ABCommunication.memory（1080 バイト）を作って 200 ミリ秒毎に要求を見ます。要求は旗を '0' に戻して答えます。
'     agCloseRequest      終了
'     configReloadRequest AirBack.xml を読み直す
'     runBackupRequest    今すぐバックアップ（runBackupRequestParam "00000" = 全部、他は logPrefix 一つ）。
'                         旗はバックアップが終わるまで '1' のまま（GUI はそれでバックアップ中と見る）
'     chkLicenseRequest   ライセンス確認。ライセンスサーバは認証を拒否するので有効なライセンスはありません:
'                         validLicenseFlag '0'、保守契約なし（"0000-00-00"）、licenseErrorMessage にその旨
'     失敗したファイルがあれば errFindFlag '1' と errorMessage（GUI が ClearErrorInfor で戻す）
'   ABHeadMonitor.memory（36 バイト: "ABMonitor", ".memory", タスク数）と ABMonitor1..N.memory（3668 バイト、
'     有効なタスク一つに一つ）に、コピー中のファイルと件数を書きます。
'   バックアップ先: <バックアップ先>\RI\$AFS\<LD|NP|SP>\00\<ChangeShareToBackupPath(バックアップ元)>\...
'     （リストアツールと AirBack のリストア一覧が読む形。世代 00 だけ: 変わっていないファイルはコピーしません）
'     メールソフト・ブラウザの種別（バックアップ元が種別コード）はデータの場所が分からないのでログに書いて飛ばします。
'   <ログフォルダ>\bk_yyyyMMdd.status   ini: [バックアップ先] 種別コード+logPrefix=成功数,失敗数,初回完了(1),次回
'   <ログフォルダ>\bk_<logPrefix>_yyyyMMdd.log   AccessLog のバックアップログ（可変形式、タブ区切り 13 列）
Imports System.IO
Imports System.Text
Imports System.Text.RegularExpressions
Imports System.Threading
Imports CommonVB
Imports CommonVB.CommonFunc
Imports ReadWriteXML.ReadWriteConfigXML
Imports enmMessageLevel = AccessLog.AccessLog.enmMessageLevel

Module AirBackAgent

#Region "kernel32"
    Private Declare Ansi Function CreateFileMapping Lib "kernel32" Alias "CreateFileMappingA" (ByVal hFile As IntPtr, ByVal lpFileMappingAttributes As IntPtr, _
                       ByVal flProtect As UInt32, ByVal dwMaximumSizeHigh As UInt32, ByVal dwMaximumSizeLow As UInt32, ByVal lpName As String) As IntPtr
    Private Declare Ansi Function OpenFileMapping Lib "kernel32" Alias "OpenFileMappingA" (ByVal dwDesiredAccess As UInt32, ByVal bInheritHandle As Boolean, ByVal lpName As String) As IntPtr
    Private Declare Function MapViewOfFile Lib "kernel32" (ByVal hFileMappingObject As IntPtr, ByVal dwDesiredAccess As UInt32, _
                       ByVal dwFileOffsetHigh As UInt32, ByVal dwFileOffsetLow As UInt32, ByVal dwNumberOfBytesToMap As UInt32) As IntPtr
    Private Declare Function UnmapViewOfFile Lib "kernel32" (ByVal lpBaseAddress As IntPtr) As Boolean
    Private Declare Function CloseHandle Lib "kernel32" (ByVal hObject As IntPtr) As Boolean
    Private Declare Ansi Function GetPrivateProfileString Lib "kernel32" Alias "GetPrivateProfileStringA" (ByVal lpAppName As String, ByVal lpKeyName As String, _
                       ByVal lpDefault As String, ByVal lpReturnedString As StringBuilder, ByVal nSize As Integer, ByVal lpFileName As String) As Integer
    Private Declare Ansi Function WritePrivateProfileString Lib "kernel32" Alias "WritePrivateProfileStringA" (ByVal lpAppName As String, ByVal lpKeyName As String, _
                       ByVal lpString As String, ByVal lpFileName As String) As Boolean

    Private Const PAGE_READWRITE As UInt32 = &H4
    Private Const FILE_MAP_ALL_ACCESS As UInt32 = &HF001F
#End Region

#Region "共有メモリの配置"
    ' ABCommunication.memory（clsSharedMemoryForCommunication.typABCommunicationMemmapInfo: Pack 1, UTF-16）
    ' エージェントが動いている間だけある共有メモリ（サービスと同じく一つだけ動く）
    Private Const NAME_INSTANCE As String = "AirBackAgent.instance"
    Private Const NAME_COMMUNICATION As String = "ABCommunication.memory"
    Private Const SIZE_COMMUNICATION As Integer = 1080
    Private Const OFS_CLOSE As Integer = 0
    Private Const OFS_RELOAD As Integer = 1
    Private Const OFS_BACKUP As Integer = 2
    Private Const OFS_ERRFIND As Integer = 3
    Private Const OFS_MAINTENANCE As Integer = 4
    Private Const OFS_VALIDLICENSE As Integer = 5
    Private Const OFS_CHKLICENSE As Integer = 6
    Private Const OFS_DUMMY As Integer = 7
    Private Const OFS_ERRMSG As Integer = 8             ' 256 文字
    Private Const OFS_PARAM As Integer = 520            ' 8 文字
    Private Const OFS_EXPIRATION As Integer = 536       ' 16 文字
    Private Const OFS_LICENSEMSG As Integer = 568       ' 256 文字
    Private Const FLAG_OFF As Byte = &H30               ' '0'
    Private Const FLAG_ON As Byte = &H31                ' '1'
    Private Const FLAG_ERROR As Byte = &H39             ' '9'

    ' ABHeadMonitor.memory（typABTaskMemmapInfo: ANSI 16 + 16 文字, Int32）
    Private Const NAME_MONITOR_HEAD As String = "ABHeadMonitor.memory"
    Private Const NAME_MONITOR_BASE As String = "ABMonitor"
    Private Const NAME_MONITOR_EXT As String = ".memory"
    Private Const SIZE_MONITOR_HEAD As Integer = 36
    ' ABMonitorN.memory（typMonitorLogInfo: idx, typMonitorMsg, typMonitorLogCount, lastWrite）
    Private Const SIZE_MONITOR As Integer = 3668
    Private Const OFS_M_IDX As Integer = 0
    Private Const OFS_M_MESSAGE As Integer = 4          ' 512 文字
    Private Const OFS_M_SOURCE As Integer = 1028        ' 520 文字
    Private Const OFS_M_DEST As Integer = 2068          ' 520 文字
    Private Const OFS_M_ADDITIONAL As Integer = 3108    ' 260 文字
    Private Const OFS_M_COUNTS As Integer = 3640        ' succeed, failed, skip, except, total
    Private Const OFS_M_LASTWRITE As Integer = 3660
#End Region

    ''' <summary>全部のバックアップ（runBackupRequestParam）</summary>
    Private Const BACKUP_ALL As String = "00000"
    ''' <summary>ライセンスサーバが認証を拒否した時の知らせ</summary>
    Private Const LICENSE_ERROR As String = "ライセンスを確認できません（ライセンスサーバーが認証を拒否しました）"

    Private _SetPath As String = ""
    Private _LogPath As String = ""
    Private _AccessLog As AccessLog.AccessLog
    Private _RdWrSettingXML As ReadWriteXML.ReadWriteConfigXML
    Private _SettingMain As clsSettingMain = Nothing
    Private _SettingsSeparate() As clsSeparateSettings = Nothing

    Private ReadOnly _lock As New Object
    Private _pComm As IntPtr = IntPtr.Zero
    Private _pHead As IntPtr = IntPtr.Zero
    Private ReadOnly _hMaps As New List(Of IntPtr)
    Private ReadOnly _pMonitors As New List(Of IntPtr)

    Private _worker As Thread = Nothing
    Private _isStop As Boolean = False
    Private _lastParam As String = ""
    Private _lastEnd As DateTime = DateTime.MinValue

    ''' <summary>一つのタスクの件数</summary>
    Private Class clsTaskRun
        Public Slot As Integer
        Public Key As String
        Public DstRoot As String
        Public SettingMain As clsSettingMain
        Public Setting As clsSetting
        Public Pause As Integer
        Public Succeed As Integer
        Public Failed As Integer
        Public Skip As Integer
        Public Except As Integer
        Public Total As Integer
    End Class

    Function Main(ByVal args() As String) As Integer
        Try
            ' フォルダ（frmStartup と同じ決め方）
            Dim strUserDir As String = Path.Combine(Environment.GetFolderPath(Environment.SpecialFolder.CommonApplicationData), "RI", "AirBack", Environment.UserName)
            If args.Length > 0 Then strUserDir = args(0)
            Dim strIniFile As String = Path.Combine(strUserDir, "AirBack.ini")
            _SetPath = ReadIni(strIniFile, "Folder", "Set")
            If args.Length > 0 OrElse _SetPath = "" Then _SetPath = strUserDir
            _LogPath = ReadIni(strIniFile, "Folder", "Log")
            If _LogPath = "" Then _LogPath = Path.Combine(strUserDir, "Log")
            If args.Length > 1 Then _LogPath = args(1)
            Directory.CreateDirectory(_LogPath)
            _AccessLog = New AccessLog.AccessLog(_LogPath)
            _RdWrSettingXML = New ReadWriteXML.ReadWriteConfigXML(_SetPath, _LogPath, ReadWriteXML.ReadWriteConfigXML.enmMode.ForPC, _AccessLog)

            ' 二つ目は起動しない（mono の下ではプロセス名が mono なので KickAgent は名前で見分けられない）
            If OpenFileMapping(FILE_MAP_ALL_ACCESS, False, NAME_INSTANCE) <> IntPtr.Zero Then
                Console.Error.WriteLine("AirBackAgent: 既に動いています")
                Return 0
            End If
            MakeFileMap(NAME_INSTANCE, 4)
            ' 通信用共有メモリ
            _pComm = MakeFileMap(NAME_COMMUNICATION, SIZE_COMMUNICATION)
            ' 新しい共有メモリは 0 で埋まっている: 旗を '0' にする（GUI が残した要求 '1' はそのまま答える）
            For i As Integer = OFS_CLOSE To OFS_DUMMY
                Dim b As Byte = Runtime.InteropServices.Marshal.ReadByte(_pComm, i)
                If b <> FLAG_ON AndAlso b <> FLAG_ERROR Then SetFlag(i, FLAG_OFF)
            Next
            PublishLicense()
            _pHead = MakeFileMap(NAME_MONITOR_HEAD, SIZE_MONITOR_HEAD)
            WriteAnsi(_pHead, 0, 16, NAME_MONITOR_BASE)
            WriteAnsi(_pHead, 16, 16, NAME_MONITOR_EXT)
            LoadSettings()
            WriteOpLog(enmMessageLevel.INFORMATION, "Main", "エージェント開始 設定:" & _SetPath & " ログ:" & _LogPath)
            Console.WriteLine("AirBackAgent: settings=" & _SetPath & " log=" & _LogPath)
            Console.Out.Flush()

            Do
                Thread.Sleep(200)
                Try
                    If GetFlag(OFS_CLOSE) = FLAG_ON Then
                        SetFlag(OFS_CLOSE, FLAG_OFF)
                        Exit Do
                    End If
                    If GetFlag(OFS_RELOAD) = FLAG_ON Then
                        SetFlag(OFS_RELOAD, FLAG_OFF)
                        LoadSettings()
                    End If
                    If GetFlag(OFS_CHKLICENSE) = FLAG_ON Then
                        SetFlag(OFS_CHKLICENSE, FLAG_OFF)
                        PublishLicense()
                    End If
                    If GetFlag(OFS_BACKUP) = FLAG_ON AndAlso (_worker Is Nothing OrElse Not _worker.IsAlive) Then
                        Dim strParam As String = ReadText(_pComm, OFS_PARAM, 8).Trim
                        If strParam = "" Then strParam = BACKUP_ALL
                        Dim isStale As Boolean
                        SyncLock _lock
                            ' GUI は 1 秒前までの写しで記録全体を書き戻すので、終えたばかりの同じ要求は古い写し
                            isStale = (strParam = _lastParam AndAlso (DateTime.Now - _lastEnd).TotalMilliseconds < 1500)
                        End SyncLock
                        If isStale Then
                            SetFlag(OFS_BACKUP, FLAG_OFF)
                        Else
                            _worker = New Thread(Sub() RunBackup(strParam))
                            _worker.IsBackground = True
                            _worker.Start()
                        End If
                    End If
                Catch ex As Exception
                    WriteOpLog(enmMessageLevel.ERR, "Main", ex.Message)
                End Try
            Loop

            ' 終了: コピー中ならファイルの切れ目で止める
            _isStop = True
            If _worker IsNot Nothing Then _worker.Join(30000)
            WriteOpLog(enmMessageLevel.INFORMATION, "Main", "エージェント終了")
            For Each p As IntPtr In _pMonitors
                UnmapViewOfFile(p)
            Next
            UnmapViewOfFile(_pHead)
            UnmapViewOfFile(_pComm)
            For Each h As IntPtr In _hMaps
                CloseHandle(h)
            Next
            Return 0
        Catch ex As Exception
            Console.Error.WriteLine("AirBackAgent: " & ex.ToString)
            Return 1
        End Try
    End Function

#Region "設定"
    ''' <summary>AirBack.xml を読み直し、有効なタスクの数だけモニター用共有メモリを用意する</summary>
    Private Sub LoadSettings()
        Dim tMain As clsSettingMain = Nothing
        Dim tSeparate() As clsSeparateSettings = Nothing
        Dim strErr As String = ""
        Try
            If File.Exists(Path.Combine(_SetPath, "AirBack.xml")) AndAlso _RdWrSettingXML.Read(_SetPath, tMain, tSeparate, strErr, True) Then
                SyncLock _lock
                    _SettingMain = tMain
                    _SettingsSeparate = tSeparate
                End SyncLock
            Else
                WriteOpLog(enmMessageLevel.WARNNING, "LoadSettings", "設定ファイルを読めません " & strErr)
            End If
        Catch ex As Exception
            WriteOpLog(enmMessageLevel.ERR, "LoadSettings", ex.Message)
        End Try
        Dim cntTask As Integer = Math.Max(1, ListTasks(_SettingMain, _SettingsSeparate).Count)
        For i As Integer = _pMonitors.Count + 1 To cntTask
            _pMonitors.Add(MakeFileMap(NAME_MONITOR_BASE & i.ToString & NAME_MONITOR_EXT, SIZE_MONITOR))
        Next
        Runtime.InteropServices.Marshal.WriteInt32(_pHead, 32, cntTask)
    End Sub

    ''' <summary>バックアップするタスク（有効なバックアップ先の、有効で復元元でないもの）とそのバックアップ先</summary>
    Private Function ListTasks(ByVal tMain As clsSettingMain, ByVal tSeparate() As clsSeparateSettings) As List(Of KeyValuePair(Of String, clsSetting))
        Dim list As New List(Of KeyValuePair(Of String, clsSetting))
        If tMain Is Nothing OrElse tSeparate Is Nothing Then Return list
        For n As Integer = 0 To Math.Min(tSeparate.Length, tMain.tSeparateFile.Count) - 1
            If Not tMain.tSeparateFile(n).enable Then Continue For
            For Each tSet As clsSetting In tSeparate(n).tSetting
                If tSet.IsDoAct AndAlso tSet.BackupMode <> enmBackupMode.Restore Then
                    list.Add(New KeyValuePair(Of String, clsSetting)(tMain.tSeparateFile(n).BackupToFolder, tSet))
                End If
            Next
        Next
        Return list
    End Function

    ''' <summary>ステータスのキー: 種別コード + logPrefix（UserStatusMonitor.GetLogKey と同じ）</summary>
    Private Function GetLogKey(ByVal tSet As clsSetting) As String
        If tSet.BackupKind = enmBackupKind.LD Then
            If tSet.BackupObject.StartsWith("\\") OrElse tSet.isNetworkDrive Then Return "NP" & tSet.logPrefix
            Return "LD" & tSet.logPrefix
        End If
        Return tSet.BackupKind.ToString & tSet.logPrefix
    End Function

    ''' <summary>
    ''' 世代 00 のコピー先: &lt;dst&gt;\RI\$AFS\&lt;LD|NP|SP&gt;\00\&lt;ChangeShareToBackupPath(src)&gt;
    ''' （SettingRestore.DispTreeView と frmHome の世代確認が組み立てるのと同じ）。組み立てられなければ ""
    ''' </summary>
    Private Function GetBackupPath(ByVal dst As String, ByVal tSet As clsSetting) As String
        Dim strCode As String = "LD"
        Dim strRel As String
        If tSet.BackupObject.StartsWith("\\") Then
            strRel = CommonFunc.ChangeShareToBackupPath(tSet.BackupObject)
            strCode = "NP"
            If tSet.myShare Then
                ' 自分の共有は先頭（コンピュータ名）を落として SP の下
                strCode = "SP"
                strRel = If(strRel.IndexOf("\"c) >= 0, strRel.Substring(strRel.IndexOf("\"c) + 1), "")
            End If
        Else
            Dim strUNC As String = CommonFunc.GetUNCFromFullPath(tSet.BackupObject)
            If strUNC.StartsWith("\\") Then strCode = "NP"
            strRel = CommonFunc.ChangeShareToBackupPath(strUNC)
        End If
        If strRel = "" Then Return ""
        Return Path.Combine(dst, "RI", "$AFS", strCode, "00", strRel)
    End Function
#End Region

#Region "バックアップ"
    ''' <summary>今すぐバックアップ（別スレッド）。終わったら runBackupRequest を '0' に戻す</summary>
    Private Sub RunBackup(ByVal strParam As String)
        Dim cntFailed As Integer = 0
        Try
            Dim tMain As clsSettingMain
            Dim tSeparate() As clsSeparateSettings
            SyncLock _lock
                tMain = _SettingMain
                tSeparate = _SettingsSeparate
            End SyncLock
            Dim tasks As List(Of KeyValuePair(Of String, clsSetting)) = ListTasks(tMain, tSeparate)
            For i As Integer = 0 To tasks.Count - 1
                If _isStop Then Exit For
                If strParam <> BACKUP_ALL AndAlso tasks(i).Value.logPrefix <> strParam Then Continue For
                Dim tRun As New clsTaskRun
                tRun.Slot = i
                tRun.Key = GetLogKey(tasks(i).Value)
                tRun.DstRoot = tasks(i).Key
                tRun.SettingMain = tMain
                tRun.Setting = tasks(i).Value
                ' バックアップ速度 1（低速）～3（高速）: ファイル毎の間
                tRun.Pause = Math.Max(0, 3 - CInt(tMain.BackupSpeed)) * 250
                BackupTask(tRun)
                cntFailed += tRun.Failed
            Next
        Catch ex As Exception
            cntFailed += 1
            WriteOpLog(enmMessageLevel.ERR, "RunBackup", ex.Message)
        Finally
            SyncLock _lock
                If cntFailed > 0 Then
                    WriteText(_pComm, OFS_ERRMSG, 256, "バックアップできなかったファイルがあります（" & cntFailed.ToString & " 件）")
                    SetFlag(OFS_ERRFIND, FLAG_ON)
                End If
                _lastParam = strParam
                _lastEnd = DateTime.Now
                SetFlag(OFS_BACKUP, FLAG_OFF)
            End SyncLock
        End Try
    End Sub

    ''' <summary>一つのタスク: バックアップ元フォルダを世代 00 に写し、ステータスとログを書く</summary>
    Private Sub BackupTask(ByVal tRun As clsTaskRun)
        Dim strSrc As String = tRun.Setting.BackupObject
        Dim strDst As String = GetBackupPath(tRun.DstRoot, tRun.Setting)
        Dim isCompleted As Boolean = False
        If strSrc = tRun.Setting.BackupKind.ToString Then
            ' メールソフト・ブラウザ（BackupObject が種別コード）のデータの場所はこの代替には分からない
            WriteBackupLog(tRun, enmMessageLevel.WARNNING, "BackupTask", "", strSrc, "この種別はバックアップしません")
            Return
        End If
        If strDst = "" OrElse Not Directory.Exists(strSrc) OrElse Not Directory.Exists(tRun.DstRoot) Then
            tRun.Failed += 1
            WriteBackupLog(tRun, enmMessageLevel.ERR, "BackupTask", "", strSrc, "バックアップ元またはバックアップ先がありません " & tRun.DstRoot)
        Else
            CopyFolder(tRun, strSrc, strDst)
            isCompleted = Not _isStop
        End If
        WriteBackupLog(tRun, enmMessageLevel.INFORMATION, "BackupTask", "", _
                       "バックアップ終了 成功:" & tRun.Succeed & " 失敗:" & tRun.Failed & " スキップ:" & tRun.Skip & " 除外:" & tRun.Except, strDst)
        WriteStatus(tRun, isCompleted)
        SetMonitor(tRun, "", "", "")
    End Sub

    Private Sub CopyFolder(ByVal tRun As clsTaskRun, ByVal strSrc As String, ByVal strDst As String)
        Dim files() As String
        Dim dirs() As String
        Try
            files = Directory.GetFiles(strSrc)
            dirs = Directory.GetDirectories(strSrc)
            Array.Sort(files, StringComparer.OrdinalIgnoreCase)
            Array.Sort(dirs, StringComparer.OrdinalIgnoreCase)
        Catch ex As Exception
            tRun.Failed += 1
            WriteBackupLog(tRun, enmMessageLevel.ERR, "CopyFolder", "", strSrc, ex.Message)
            Return
        End Try
        For Each strFile As String In files
            If _isStop Then Return
            tRun.Total += 1
            If IsExcluded(tRun, strFile, False) Then
                tRun.Except += 1
                Continue For
            End If
            Dim strTo As String = Path.Combine(strDst, Path.GetFileName(strFile))
            Try
                Dim fiSrc As New FileInfo(strFile)
                Dim fiDst As New FileInfo(strTo)
                ' 同じ大きさで更新日時が 2 秒以内なら変わっていない
                If fiDst.Exists AndAlso fiDst.Length = fiSrc.Length AndAlso Math.Abs((fiDst.LastWriteTimeUtc - fiSrc.LastWriteTimeUtc).TotalSeconds) < 2 Then
                    tRun.Skip += 1
                    Continue For
                End If
                SetMonitor(tRun, "バックアップ中", strFile, strTo)
                Directory.CreateDirectory(strDst)
                If fiDst.Exists AndAlso fiDst.IsReadOnly Then fiDst.IsReadOnly = False
                File.Copy(strFile, strTo, True)
                File.SetLastWriteTimeUtc(strTo, fiSrc.LastWriteTimeUtc)
                tRun.Succeed += 1
                WriteBackupLog(tRun, enmMessageLevel.INFORMATION, "CopyFile", Path.GetFileName(strFile), strFile, strTo)
                If tRun.Pause > 0 Then Thread.Sleep(tRun.Pause)
            Catch ex As Exception
                tRun.Failed += 1
                WriteBackupLog(tRun, enmMessageLevel.ERR, "CopyFile", Path.GetFileName(strFile), strFile, ex.Message)
            End Try
        Next
        For Each strDir As String In dirs
            If _isStop Then Return
            If IsExcluded(tRun, strDir, True) Then Continue For
            CopyFolder(tRun, strDir, Path.Combine(strDst, Path.GetFileName(strDir)))
        Next
    End Sub

    ''' <summary>
    ''' 除外: バックアップ先そのもの、除外フォルダ（設定・ログフォルダを含む）、隠しファイル（exceptHidefile）、
    ''' 除外ファイル名の型（*.lnk など）
    ''' </summary>
    Private Function IsExcluded(ByVal tRun As clsTaskRun, ByVal strPath As String, ByVal isFolder As Boolean) As Boolean
        Dim strName As String = Path.GetFileName(strPath).ToLower
        If tRun.SettingMain.IsRejectHideFile AndAlso (File.GetAttributes(strPath) And FileAttributes.Hidden) = FileAttributes.Hidden Then Return True
        If isFolder Then
            Dim strLower As String = strPath.TrimEnd("\"c, "/"c).ToLower
            If strLower = tRun.DstRoot.TrimEnd("\"c, "/"c).ToLower Then Return True
            If tRun.SettingMain.RejectFolderName.Contains(strLower) Then Return True
            Return tRun.Setting.RejectFolder.Exists(Function(s) s.ToLower = strName)
        End If
        For Each strPattern As String In tRun.SettingMain.RejectExtName.Concat(tRun.Setting.RejectFile)
            If Regex.IsMatch(strName, "^" & Regex.Escape(strPattern.ToLower).Replace("\*", ".*").Replace("\?", ".") & "$") Then Return True
        Next
        Return False
    End Function
#End Region

#Region "ステータスとログ"
    ''' <summary>
    ''' bk_yyyyMMdd.status: [バックアップ先] キー=成功数,失敗数,初回完了,次回。その日の既存の値に足す。
    ''' 初回完了はバックアップ元を最後まで見終えた時 "1"。次回の予定はこの代替には無いので空
    ''' </summary>
    Private Sub WriteStatus(ByVal tRun As clsTaskRun, ByVal isCompleted As Boolean)
        Dim strFile As String = Path.Combine(_LogPath, "bk_" & DateTime.Now.ToString("yyyyMMdd") & ".status")
        Dim cntSucceed As Integer = tRun.Succeed
        Dim cntFailed As Integer = tRun.Failed
        Dim strFirst As String = If(isCompleted, "1", "0")
        Dim strOld() As String = ReadIni(strFile, tRun.DstRoot, tRun.Key).Split(","c)
        If strOld.Length >= 3 Then
            cntSucceed += CInt(Val(strOld(0)))
            cntFailed += CInt(Val(strOld(1)))
            If strOld(2).Trim = "1" Then strFirst = "1"
        End If
        WritePrivateProfileString(tRun.DstRoot, tRun.Key, cntSucceed & "," & cntFailed & "," & strFirst & ",", strFile)
    End Sub

    ''' <summary>
    ''' bk_&lt;logPrefix&gt;_yyyyMMdd.log（UserStatusMonitor の「詳細」が開くもの）に AccessLog.ReadLogVar の可変形式で
    ''' 1 行: 日時, 種別, レベル, バックアップ先, ファイル名, 発生元, 発生箇所, エラー, 対応, ランタイム, バックアップセット, 元, 先
    ''' （AccessLog.WriteLog はバックアップの記録を書かないのでここで書く）
    ''' </summary>
    Private Sub WriteBackupLog(ByVal tRun As clsTaskRun, ByVal eLevel As enmMessageLevel, ByVal strPart As String, ByVal strFileName As String, ByVal strSrc As String, ByVal strDst As String)
        Try
            Dim dtNow As DateTime = DateTime.Now
            Dim strFile As String = Path.Combine(_LogPath, AccessLog.AccessLog.LOG_BK & tRun.Setting.logPrefix & "_" & dtNow.ToString("yyyyMMdd") & AccessLog.AccessLog.LOG_EXT)
            Dim strLine As String = String.Join(vbTab, New String() {dtNow.ToString("yyyy/MM/dd HH:mm:ss"), tRun.Key.Substring(0, 2), CInt(eLevel).ToString, _
                                    tRun.DstRoot, strFileName, "AirBackAgent", strPart, "0000", "0000", "00000", tRun.Setting.logPrefix, _
                                    strSrc.Replace(vbCrLf, " "), strDst.Replace(vbCrLf, " ")})
            SyncLock _lock
                File.AppendAllText(strFile, strLine & vbCrLf, Encoding.UTF8)
            End SyncLock
        Catch ex As Exception
            Console.Error.WriteLine("AirBackAgent: " & ex.Message)
        End Try
    End Sub

    Private Sub WriteOpLog(ByVal eLevel As enmMessageLevel, ByVal strPart As String, ByVal strMessage As String)
        Try
            _AccessLog.WriteLog(AccessLog.AccessLog.enmLogKind.OPERATION, DateTime.Now, eLevel, "AirBackAgent", strPart, 0, 0, 0, "", strMessage, "", "")
        Catch ex As Exception
            Console.Error.WriteLine("AirBackAgent: " & strMessage)
        End Try
    End Sub

    Private Function ReadIni(ByVal strFile As String, ByVal strSection As String, ByVal strKey As String) As String
        If Not File.Exists(strFile) Then Return ""
        Dim sb As New StringBuilder("", 1024)
        GetPrivateProfileString(strSection, strKey, "", sb, sb.Capacity, strFile)
        Return sb.ToString
    End Function
#End Region

#Region "共有メモリ"
    ''' <summary>名前付き共有メモリを作り（有れば開き）、全体のビューを返す</summary>
    Private Function MakeFileMap(ByVal strName As String, ByVal size As Integer) As IntPtr
        Dim hMap As IntPtr = CreateFileMapping(New IntPtr(-1), IntPtr.Zero, PAGE_READWRITE, 0, CUInt(size), strName)
        If hMap = IntPtr.Zero Then Throw New IOException(strName & " を作れません")
        _hMaps.Add(hMap)
        Dim pView As IntPtr = MapViewOfFile(hMap, FILE_MAP_ALL_ACCESS, 0, 0, 0)
        If pView = IntPtr.Zero Then Throw New IOException(strName & " のビューを作れません")
        Return pView
    End Function

    Private Function GetFlag(ByVal ofs As Integer) As Byte
        Return Runtime.InteropServices.Marshal.ReadByte(_pComm, ofs)
    End Function

    Private Sub SetFlag(ByVal ofs As Integer, ByVal value As Byte)
        Runtime.InteropServices.Marshal.WriteByte(_pComm, ofs, value)
    End Sub

    ''' <summary>ライセンス確認の答え: 有効なライセンスは無い</summary>
    Private Sub PublishLicense()
        SyncLock _lock
            WriteText(_pComm, OFS_EXPIRATION, 16, "0000-00-00")
            WriteText(_pComm, OFS_LICENSEMSG, 256, LICENSE_ERROR)
            SetFlag(OFS_MAINTENANCE, FLAG_OFF)
            SetFlag(OFS_VALIDLICENSE, FLAG_OFF)
        End SyncLock
    End Sub

    ''' <summary>タスクのモニター用共有メモリ: コピー中のファイル（無ければ空）と件数</summary>
    Private Sub SetMonitor(ByVal tRun As clsTaskRun, ByVal strMessage As String, ByVal strSrc As String, ByVal strDst As String)
        If tRun.Slot >= _pMonitors.Count Then Return
        Dim p As IntPtr = _pMonitors(tRun.Slot)
        Runtime.InteropServices.Marshal.WriteInt32(p, OFS_M_IDX, tRun.Slot)
        WriteText(p, OFS_M_MESSAGE, 512, strMessage)
        WriteText(p, OFS_M_SOURCE, 520, strSrc)
        WriteText(p, OFS_M_DEST, 520, strDst)
        WriteText(p, OFS_M_ADDITIONAL, 260, tRun.Key)
        Dim counts() As Integer = {tRun.Succeed, tRun.Failed, tRun.Skip, tRun.Except, tRun.Total}
        For i As Integer = 0 To counts.Length - 1
            Runtime.InteropServices.Marshal.WriteInt32(p, OFS_M_COUNTS + i * 4, counts(i))
        Next
        Runtime.InteropServices.Marshal.WriteInt64(p, OFS_M_LASTWRITE, DateTime.Now.ToFileTime)
    End Sub

    ''' <summary>UTF-16 の文字列欄（chars は終端の null を含む文字数）</summary>
    Private Sub WriteText(ByVal p As IntPtr, ByVal ofs As Integer, ByVal chars As Integer, ByVal value As String)
        If value.Length > chars - 1 Then value = value.Substring(0, chars - 1)
        Dim buf(chars * 2 - 1) As Byte
        Encoding.Unicode.GetBytes(value, 0, value.Length, buf, 0)
        Runtime.InteropServices.Marshal.Copy(buf, 0, IntPtr.Add(p, ofs), buf.Length)
    End Sub

    Private Function ReadText(ByVal p As IntPtr, ByVal ofs As Integer, ByVal chars As Integer) As String
        Dim buf(chars * 2 - 1) As Byte
        Runtime.InteropServices.Marshal.Copy(IntPtr.Add(p, ofs), buf, 0, buf.Length)
        Dim value As String = Encoding.Unicode.GetString(buf)
        If value.IndexOf(ChrW(0)) >= 0 Then value = value.Substring(0, value.IndexOf(ChrW(0)))
        Return value
    End Function

    ''' <summary>ANSI の文字列欄（モニターの見出し）</summary>
    Private Sub WriteAnsi(ByVal p As IntPtr, ByVal ofs As Integer, ByVal chars As Integer, ByVal value As String)
        Dim buf(chars - 1) As Byte
        Encoding.ASCII.GetBytes(value, 0, Math.Min(value.Length, chars - 1), buf, 0)
        Runtime.InteropServices.Marshal.Copy(buf, 0, IntPtr.Add(p, ofs), buf.Length)
    End Sub
#End Region

End Module
