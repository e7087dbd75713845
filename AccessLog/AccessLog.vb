' Writes tab-separated log records to per-day files in one log folder and reads them back; each
' file name is built from the log kind, a key and the yyyyMMdd date. The constructor or ChgLogPath
' sets the folder that MakeFileName uses for every later call, and the constructor also loads the
' message resources that turn codes into text. WriteLog appends one CR LF-terminated line per call
' and retries the open while the file is busy. ReadLogVar reads a file forward: whole, as a tail,
' or from a saved position. ReadLogVarReverse pages backward from the end, and both readers split
' lines on tabs into typLogRecordVar entries whose column layout must match what the writer
' produced.
Imports System.Text
Imports System.Threading
Imports System.IO
Imports System.Runtime.InteropServices
Imports System.Reflection
Imports System.Resources
Imports CommonVB.CommonFunc

''' <summary>
''' Every public member catches any failure and throws a new ApplicationException whose message is
''' the original message, a line break and the failing method's name. An ApplicationException thrown
''' inside a retry loop is wrapped this way a second time, so its text ends with two method names.
''' </summary>
Public Class AccessLog
    ''' <summary>WINDOWS SYSTEM FUNCTION</summary>
    Private Declare Function GetLastError Lib "kernel32.dll" () As Integer
    ''' <summary>WINDOWS SYSTEM FUNCTION 引数指定（システム標準の定数を定義）</summary>
    <Flags()> _
    Private Enum FormatMessageOptions As Integer
        ''' <summary>
        ''' These values mirror the FormatMessage flag bits; only FromSystem and IgnoreInserts are used.
        ''' </summary>
        MaxWidthMask = &HFF
        AllocateBuffer = &H100
        ''' <summary>
        ''' Leaves %n placeholders in the message text untouched, which is why no argument array is
        ''' passed to FormatMessage.
        ''' </summary>
        IgnoreInserts = &H200
        FromString = &H400
        FromHModule = &H800
        ''' <summary>
        ''' Makes FormatMessage look up dwMessageId in the system message table, so the id is
        ''' treated as a Win32 error code rather than an id from a module or a format string.
        ''' </summary>
        FromSystem = &H1000
        ArgumentArray = &H2000
    End Enum
    ''' <summary>WINDOWS SYSTEM FUNCTION</summary>
    Private Declare Function FormatMessage Lib "Kernel32.dll" Alias "FormatMessageA" (ByVal dwFlags As FormatMessageOptions, ByRef lpSource As IntPtr, _
                                            ByVal dwMessageId As Integer, ByVal dwLanguageId As Integer, _
                                            ByVal lpBuffer As StringBuilder, ByVal nSize As Integer, ByRef Arguments As IntPtr) As Integer

    ''' <summary>LOGファイル：拡張子</summary>
    Public Const LOG_EXT As String = ".log"
    ''' <summary>LOGファイル：対象ファイルのLOG(操作LOG ※Fixed形式)</summary>
    Public Const LOG_OP As String = "op_"
    ''' <summary>LOGファイル：バックアップ/リストアLOG(システム内部 ※可変形式)</summary>
    Public Const LOG_BK As String = "bk_"
    ''' <summary>LOGファイル：リアルタイムLOG(システム内部 ※可変形式)</summary>
    Public Const LOG_RT As String = "rt_"

    ''' <summary>バックアップ/リストアステップ完了ログ拡張子：バックアップ正常終了</summary>
    Public Const EXT_STATUS As String = ".status"
    ''' <summary>リストア実行ログ拡張子：リストアしたデータファイル</summary>
    Public Const EXT_RESTORE As String = ".restore"


    ''' <summary>ファイルオープンのリトライ回数</summary>
    Private Const MAX_RETRY As Integer = 10

    ''' <summary>Return制御コード</summary>
    Private Const CR As Integer = &HD
    ''' <summary>Line Feed制御コード</summary>
    Private Const LF As Integer = &HA

#Region "外部定義変数"
    '------------- (作業ログ)ファイルパス（可変）
    ''' <summary>ログファイル格納フォルダー</summary>
    Private LogFolderPath As String = ""
    '------------- (作業ログ)ログレベル
    Public Enum enmMessageLevel As Integer
        ''' <summary>INFO=情報メッセージ</summary>
        INFORMATION = 0
        ''' <summary>WARN=警告メッセージ:注意</summary>
        WARNNING = 1
        ''' <summary>ALRT=警告メッセージ:重要</summary>
        ALERT = 2
        'ALERT==EMRG
        ''' <summary>ERRR=障害エラーメッセージ</summary>
        ERR = 3
    End Enum
    '------------- (作業ログ)ログ種別
    Public Enum enmLogKind As Integer
        ''' <summary>(操作LOG)更新あり ※ログはリアルタイムログファイルを参照する</summary>
        UPDATE = 0
        ''' <summary>(操作LOG)更新なし/参照</summary>
        OPERATION = 1
        ''' <summary>(システムLOG)バックアップ</summary>
        BACKUP = 2
        ''' <summary>(システムLOG)リストア</summary>
        RESTORE = 3
    End Enum
#End Region

    ''' <summary>作業ログ　リソースファイル名称（DI_EWSL=RESX取得）</summary>
    Public rm As ResourceManager
    ''' <summary>
    ''' LOGファイル格納フォルダー
    ''' </summary>
    ''' <remarks>変更</remarks>
    Public WriteOnly Property ChgLogPath() As String
        Set(ByVal Value As String)
            ' The value is stored as given, and MakeFileName joins it with Path.Combine, so all
            ' later writes and reads go to this folder. Unlike the constructor, this setter
            ' creates a missing folder instead of falling back to the temp folder.
            LogFolderPath = Value
            If System.IO.Directory.Exists(AddFolderSlash(LogFolderPath)) = False Then
                System.IO.Directory.CreateDirectory(AddFolderSlash(LogFolderPath))
            End If
        End Set
    End Property


    ''' <summary>
    ''' Initialize
    ''' </summary>
    ''' <param name="LogFolder">[in,ref]LOGファルと存在フォルダー ArgNullの場合はTemp</param>
    Public Sub New(ByRef LogFolder As String)
        ' An empty argument, or a folder that does not exist, falls back to the temp folder; the
        ' constructor never creates a folder itself.
        Dim Asm As System.Reflection.Assembly
        Try
            ' LOGフォルダーを作成 (Windows/System32ではアクセスセキュリティの問題あり)
            If LogFolder <> "" Then
                LogFolderPath = LogFolder
                If System.IO.Directory.Exists(LogFolderPath) = False Then
                    LogFolderPath = System.IO.Path.GetTempPath
                End If
            Else
                LogFolderPath = System.IO.Path.GetTempPath
            End If
            ' The caller's variable is overwritten with the folder actually used, so a caller
            ' whose folder did not exist gets back the temp path and can detect the substitution.
            LogFolder = LogFolderPath
            '
            Asm = System.Reflection.Assembly.GetExecutingAssembly
            ' Message texts are looked up in the executing assembly's resources under the base
            ' name "<assembly name>.message"; GetCodeToMsgFromResource reads from this manager.
            rm = New System.Resources.ResourceManager(Asm.GetName().Name & ".message", Asm)
        Catch ex As Exception
            Throw New System.ApplicationException(ex.Message & vbCrLf & System.Reflection.MethodBase.GetCurrentMethod.Name)
        End Try
    End Sub

    ''' <summary>
    ''' Get Message from ResourceMgrByCode
    ''' </summary>
    Public Function GetCodeToMsgFromResource(ByVal ErrorCode As String) As String
        Try
            ' Non-numeric codes give an empty string. Numeric codes are converted to Integer and
            ' padded to four digits, so "12" looks up key "M0012", and "12345" looks up "M12345";
            ' a key that is not present makes GetString return Nothing.
            If IsNumeric(ErrorCode) = False Then Return ""
            Return rm.GetString("M" & CInt(ErrorCode).ToString("0000"))
        Catch ex As Exception
            Throw New System.ApplicationException(ex.Message & vbCrLf & System.Reflection.MethodBase.GetCurrentMethod.Name)
        End Try
    End Function

    ''' <summary>
    ''' Get Message from ResourceMgrByErrorCode(System or Runtime)
    ''' </summary>
    Public Function GetCodeToMsgFromOS(ByVal ErrorCode As String) As String
        Dim sb As System.Text.StringBuilder
        Try
            ' Non-numeric input returns an empty string without calling the API.
            If IsNumeric(ErrorCode) = False Then Return ""
            ' The buffer holds 255 characters, and its capacity is passed as nSize so the API
            ' writes no more than that.
            sb = New StringBuilder(255)
            ' Language 0 leaves the language choice to the system. The API's return value is
            ' ignored, so the result is whatever text the buffer holds afterwards.
            FormatMessage(FormatMessageOptions.FromSystem Or FormatMessageOptions.IgnoreInserts _
                              , IntPtr.Zero, CInt(ErrorCode), 0, sb, sb.Capacity, IntPtr.Zero)
            Return sb.ToString
        Catch ex As Exception
            Throw New System.ApplicationException(ex.Message & vbCrLf & System.Reflection.MethodBase.GetCurrentMethod.Name)
        End Try
    End Function


#Region "システム変更操作LOG(fix)のデータ出力処理"
    ''' <summary>
    ''' LOG出力 更新ログのLOG(fix) 排他制御をする既定の回数リトライ（システム関数FileAccess）
    ''' </summary>
    ''' <param name="DateEvent">[in]イベント発生日付(ログファイルの年月日で削除する)</param>
    ''' <param name="MessageLevel">[in]イベントの重要度[Info/Warn/Erro...]</param>
    ''' <param name="SourceProg">[in]イベントの発生元[SourceProgram Name]</param>
    ''' <param name="GeneratedPart">[in]発生箇所[Funcion/Method Name etc]</param>
    ''' <param name="ErrorCode">[in]例外エラーコード</param>
    ''' <param name="CorrespondCode">[in]対応＆UserMessageコード</param>
    ''' <param name="RunTimeErrCode">[in]システムランタイム・エラーコード</param>
    ''' <param name="BackupSet">[in]操作中のBackupSet</param>
    ''' <param name="OtherSrc">[in]その他のメモなど ないときはSpace ""</param>
    ''' <param name="OtherDst">[in]その他のメモなど ないときはSpace ""</param>
    ''' <param name="LogKey">[in]リストア(SettingRestore)が渡すログキー("LD"/"NP"/"SP"+キー) 記録には使わない</param>
    Public Sub WriteLog(ByVal LogKind As enmLogKind, _
                                ByVal DateEvent As DateTime, _
                                ByVal MessageLevel As enmMessageLevel, _
                                ByVal SourceProg As String, _
                                ByVal GeneratedPart As String, _
                                Optional ByVal ErrorCode As Integer = 0, _
                                Optional ByVal CorrespondCode As Integer = 0, _
                                Optional ByVal RunTimeErrCode As Integer = 0, _
                                Optional ByVal BackupSet As String = "", _
                                Optional ByVal OtherSrc As String = "", _
                                Optional ByVal OtherDst As String = "", _
                                Optional ByVal BackupKind As String = "", _
                                Optional ByVal LogKey As String = "")
        Dim sw As IO.StreamWriter = Nothing
        Dim EventDay As String
        Dim Buff As String
        Try
            ' BACKUP records are never written by this method: the call returns before a file name
            ' is built or a file is touched.
            If LogKind = AccessLog.enmLogKind.BACKUP Then '
                Return  'ダミー 未定義Case
            End If

            EventDay = DateEvent.ToString("yyyyMMdd")
            ' BackupKind is passed as MakeFileName's key, so for RESTORE it selects the rt_ file;
            ' for example, "ST_SP" on 2011-06-14 gives rt_SP_20110614.log in the log folder.
            ' LogKey is not used anywhere in the record.
            Dim FileName As String = MakeFileName(LogKind, EventDay, BackupKind)
            Buff = ""
            ' Bufffer
            Buff &= DateEvent.ToString("yyyy/MM/dd HH:mm:ss") & vbTab
            ' DumpMessageLevel turns the level into its number, so ERR is written as "3" and the
            ' readers return that digit, not a name.
            Buff &= DumpMessageLevel(MessageLevel).ToString.Trim & vbTab
            Buff &= SourceProg.Trim & vbTab
            Buff &= GeneratedPart.Trim & vbTab
            ' The "0000" format pads to at least four digits, so 7 becomes "0007"; wider values
            ' keep all their digits, so 12345 stays "12345".
            Buff &= ErrorCode.ToString("0000") & vbTab
            Buff &= CorrespondCode.ToString("0000") & vbTab
            ' For an ERR record with no runtime code, the calling thread's last Win32 error fills
            ' the column; a nonzero code passed by the caller is kept.
            If MessageLevel = enmMessageLevel.ERR AndAlso RunTimeErrCode = 0 Then RunTimeErrCode = GetLastError()
            Buff &= RunTimeErrCode.ToString("00000") & vbTab
            Buff &= BackupSet.Trim & vbTab
            ' The columns so far are time, level, source, part, error code, correspond code,
            ' runtime code and backup set. OPERATION and RESTORE records then add OtherSrc and
            ' OtherDst, giving the ten columns the readers require, while UPDATE adds only
            ' OtherSrc, giving nine.
            Select Case LogKind
                'e.g. Dir Create,CRC Check fatal Err
                Case enmLogKind.UPDATE
                    ' Embedded CR LF pairs are removed so each record stays on one line for the
                    ' readers, which find line ends by CR LF.
                    Buff &= OtherSrc.Replace(vbCrLf, "").Trim
                Case enmLogKind.OPERATION, enmLogKind.BACKUP, enmLogKind.RESTORE
                    Buff &= OtherSrc.Replace(vbCrLf, "").Trim & vbTab & OtherDst.Replace(vbCrLf, "").Trim
            End Select

            'ログ書き込み(ファイル自動Generate)
            Dim Retry As Integer = 0
            ' Opens the file for append and creates it if absent. An IOException, such as the file
            ' being held by another writer, is retried 50 ms apart up to MAX_RETRY opens in all
            ' (nine waits, about 450 ms); any other failure is rethrown at once.
            While True
                Try
                    ' With Encoding.UTF8, a byte order mark is written only when the file starts
                    ' empty; those three bytes are what the readers' length check treats as an
                    ' empty file.
                    sw = New StreamWriter(FileName, True, Encoding.UTF8)
                    Exit While
                Catch ex As IO.IOException
                    Retry += 1
                    If Retry < MAX_RETRY Then
                        Thread.Sleep(50)    ' milisec
                        Continue While
                    Else
                        Throw New System.ApplicationException(System.Reflection.MethodBase.GetCurrentMethod.Name & ":ファイルオープンリトライ回数オーバー")
                    End If
                Catch ex As Exception
                    Throw New System.ApplicationException(ex.Message)
                End Try
            End While

            ' The record ends with CR LF whatever the platform's NewLine is; both readers count it
            ' as the line end.
            sw.Write(Buff & vbCrLf)
        Catch ex As Exception
            Throw New System.ApplicationException(ex.Message & vbCrLf & System.Reflection.MethodBase.GetCurrentMethod.Name)
        Finally
            ' Closing flushes the buffered line. If the open never succeeded, sw is still Nothing
            ' and nothing is closed.
            If sw IsNot Nothing Then sw.Close() : sw.Dispose()
        End Try
    End Sub
#End Region

#Region "システムLOGの読み込み処理(System.IO)"
    ''' <summary>
    ''' ログファイル読み込み
    ''' </summary>
    ''' <param name="LogKind">[in]ログ種別(enum)</param>
    ''' <param name="ReadFromEnd">[in]読み込む行数 0=ALL</param>
    ''' <param name="tBuff">[out]各列毎に分割された情報（ログ種別）</param>
    ''' <param name="LastPosition">[out]最後に読んだLine位置</param>
    ''' <param name="StartPosition">[in]前回の最後の位置</param>
    ''' <param name="ReadDate">[in]読み込むログの年月日 ex "20110614" 0=今日</param>
    ''' <param name="StrExtract">[in]抽出するログファイルを特定するキーワード [TableName]</param>
    Public Sub ReadLogVar(ByVal LogKind As enmLogKind, _
                                ByVal ReadFromEnd As Integer, _
                                ByRef tBuff() As typLogRecordVar, _
                                ByRef LastPosition As Long, _
                                Optional ByVal StartPosition As Long = -1, _
                                Optional ByVal ReadDate As String = "", _
                                Optional ByVal StrExtract As String = "")
        ' Fills tBuff from the day's file in file order and sets LastPosition so that a later call
        ' can resume after the bytes read this time. BACKUP lines are also filtered by their kind
        ' column.
        Dim enc As Encoding = Encoding.UTF8
        Dim fs As FileStream = Nothing
        Dim Lenx As New List(Of String)
        Try
            ' UPDATE files are not read. tBuff and LastPosition are left as they were, as on every
            ' early return below.
            If LogKind = enmLogKind.UPDATE Then Return '未定義Case  非対応
            '
            If ReadDate = "" Then
                Dim ModTime As DateTime = Now
                ReadDate = ModTime.ToString("yyyyMMdd")
            End If
            ' No key is passed here, so BACKUP and RESTORE names get an empty key: BACKUP on
            ' 20110614 opens bk__20110614.log. StrExtract only filters lines in this method.
            Dim FileName As String = MakeFileName(LogKind, ReadDate)

            Dim retry As Integer = 0
            Do
                Try
                    ' A missing file ends the call quietly; the check is repeated on every retry.
                    If File.Exists(FileName) = False Then Return
                    ' FileShare.ReadWrite lets the file be read while a writer holds it open for
                    ' append.
                    fs = New FileStream(FileName, FileMode.Open, FileAccess.Read, FileShare.ReadWrite)
                    Exit Do
                Catch ex As IO.IOException
                    retry += 1
                    If retry < MAX_RETRY Then
                        Thread.Sleep(50)    ' milisec
                    Else
                        Throw New System.ApplicationException(System.Reflection.MethodBase.GetCurrentMethod.Name & ":ファイルオープンリトライ回数オーバー")
                    End If
                Catch ex As Exception
                    Throw New System.ApplicationException(ex.Message)
                End Try
            Loop

            Dim FInf As New FileInfo(FileName)
            ' A file of three bytes or less holds at most a UTF-8 byte order mark, so it is
            ' treated as empty.
            If FInf.Length <= 3 Then Return

            Dim Buff As String() = Nothing
            ' This resumes one byte past StartPosition. Paired with LastPosition = end of the bytes
            ' read - 1, reading 500 bytes gives LastPosition 499 and the next call starts at 500,
            ' so only appended lines are read.
            If StartPosition > 0 Then
                fs.Seek(StartPosition + 1, SeekOrigin.Begin)
            Else
                ' A StartPosition of 0 or less is not a resume. Then ReadFromEnd 0 reads from the
                ' beginning, and any other value finds the tail by walking backward one byte at a
                ' time.
                If ReadFromEnd <> 0 Then
                    Dim CrLfCount As Integer = 0
                    Dim P0 As Integer
                    Dim b As Integer
                    Dim Offs As Long = 0
                    While True
                        ' Offs starts at -1, so the first byte read is the file's last. P0 holds
                        ' the byte that follows the current one, so a CR is counted only when the
                        ' byte after it is LF.
                        Offs -= 1
                        Try
                            fs.Seek(Offs, SeekOrigin.End)
                        Catch ex As Exception
                            ' Seeking before the start throws, which means the file has no more
                            ' than ReadFromEnd lines, so everything is read from offset 0.
                            fs.Seek(0, SeekOrigin.Begin)
                            Exit While
                        End Try
                        b = fs.ReadByte
                        ' b=CR=&HD P0=0A P1=0D
                        If b = CR And P0 = LF Then CrLfCount += 1
                        ' ReadFromEnd + 1 pairs are needed because the last line's own terminator
                        ' is counted first. For lines A, B and C each ending in CR LF with
                        ' ReadFromEnd 2, the third pair found is the one after A, so reading
                        ' starts at B.
                        If CrLfCount > ReadFromEnd Then
                            ' After ReadByte the stream sits on the LF; skipping one more byte
                            ' lands on the first byte of the wanted line.
                            fs.Seek(1, SeekOrigin.Current)
                            Exit While
                        End If
                        P0 = b
                    End While
                End If
            End If

            ' The reader starts wherever the resume seek or the tail scan left the stream.
            Dim sr As New StreamReader(fs, enc)
            Dim Line As String = ""
            '
            While sr.EndOfStream = False
                Line = sr.ReadLine
                If Line Is Nothing OrElse Line = "" Then
                    Continue While 'ブランク行なら無視
                Else
                    Select Case LogKind
                        Case AccessLog.enmLogKind.BACKUP
                            ' B & R (Limit Days, bk_;Filter Table Name rt_
                            Dim Buff2 As String() = Line.Split(vbTab.ToCharArray())
                            ' Column 1 of a BACKUP line is its kind, so a non-blank line with no
                            ' tab makes the read fail. StrExtract "LN" selects lines of kind LD
                            ' and NP. Any other value selects lines whose kind equals it, so LD
                            ' and NP lines are returned only for "LN".
                            Select Case Buff2(1) '2:Status
                                Case "LD", "NP"
                                    If StrExtract = "LN" Then '"LN"= LimitTime - Now
                                        Lenx.Add(Line)
                                    End If
                                Case Else
                                    If Buff2(1) = StrExtract Then
                                        Lenx.Add(Line)
                                    End If
                            End Select
                        Case Else
                            ' OPERATION and RESTORE lines are all kept without filtering.
                            Lenx.Add(Line) '何もしない (未定義Case
                    End Select
                End If
            End While
            ' There is one slot per kept line; with no lines, ReDim to -1 yields an empty array.
            ReDim tBuff(Lenx.Count - 1)
            Dim count As Integer = 0
            For Each ln As String In Lenx
                Buff = ln.Split(vbTab.ToCharArray())
                Select Case LogKind
                    'Append 09/Dec/2013
                    Case AccessLog.enmLogKind.OPERATION, AccessLog.enmLogKind.RESTORE
                        ' Lines with too few columns are skipped without advancing count. Valid
                        ' records are therefore packed at the front, and the leftover slots at the
                        ' end keep Nothing in every field.
                        If Buff.Length < 10 Then Continue For
                        With tBuff(count)
                            .DateEvent = Buff(0).Trim
                            .MessageLevel = Buff(1).Trim
                            .SourceProg = Buff(2).Trim
                            .GeneratedPart = Buff(3).Trim
                            .ErrorCode = Buff(4).Trim
                            .CorrespondCode = Buff(5).Trim
                            .RunTimeErrCode = Buff(6).Trim
                            .BackupSet = Buff(7).Trim
                            .SrcFileName = Buff(8).Trim
                            .DstFileName = Buff(9).Trim
                        End With
                    Case AccessLog.enmLogKind.BACKUP
                        If Buff.Length < 13 Then Continue For
                        With tBuff(count)
                            .DateEvent = Buff(0).Trim
                            ' BACKUP lines carry kind, target folder and file name ahead of the
                            ' source columns, so every later index is three higher than in the
                            ' OPERATION/RESTORE layout.
                            .BackupKind = Buff(1).Trim
                            .MessageLevel = Buff(2).Trim
                            .BackupToFolder = Buff(3).Trim
                            .BackupFileName = Buff(4).Trim
                            .SourceProg = Buff(5).Trim
                            .GeneratedPart = Buff(6).Trim
                            .ErrorCode = Buff(7).Trim
                            .CorrespondCode = Buff(8).Trim
                            .RunTimeErrCode = Buff(9).Trim
                            .BackupSet = Buff(10).Trim
                            .SrcFileName = Buff(11).Trim
                            .DstFileName = Buff(12).Trim
                        End With
                    Case Else
                        '
                End Select
                count += 1
            Next
            ' The loop ran to the end of the stream, so Position is the file length at read time.
            ' If nothing was added after StartPosition, the stream is still at StartPosition + 1,
            ' and LastPosition comes back equal to StartPosition.
            LastPosition = fs.Position - 1
        Catch ex As Exception
            Throw New System.ApplicationException(ex.Message & vbCrLf & System.Reflection.MethodBase.GetCurrentMethod.Name)
        Finally
            If fs IsNot Nothing Then fs.Close() : fs.Dispose()
        End Try
    End Sub

    ''' <summary>
    ''' ログファイル逆順読み込み
    ''' </summary>
    ''' <param name="LogKind">[in]ログ種別(enum)</param>
    ''' <param name="ReadDate">[in]読み込むログの年月日 ex "20110614" 0=今日</param>
    ''' <param name="MaxRead">[in]読み込み行数</param>
    ''' <param name="ReadStart">[in]読み込み開始(Seek) 0:EOF-n,ELSE:n</param>
    ''' <param name="ReadLast">[out]読み込み終了(Seek) 0:EOF,else最後に読んだ値</param>
    ''' <param name="tBuff">[out]各列毎に分割された情報（ログ種別）</param>
    ''' <param name="StrExtract">[in]抽出するログファイルを特定するキーワード [TableName]
    '''                        LOG_BKでは リストア操作を特定するテーブル名称が入る baと一緒に使う</param>
    ''' <returns>=TRUE:Readファイル終了 =FALSE:データ残あり</returns>
    Public Function ReadLogVarReverse(ByVal LogKind As enmLogKind, _
                                      ByVal ReadDate As String, _
                                      ByVal MaxRead As UInt32, _
                                      ByVal ReadStart As Long, _
                                      ByRef ReadLast As Long, _
                                      ByRef tBuff() As typLogRecordVar, _
                                      Optional ByVal StrExtract As String = "") As Boolean
        ' Each call returns up to MaxRead lines, newest first, ending just before ReadStart (or at
        ' the end of the file when ReadStart is 0). ReadLast is set to the first byte of the
        ' oldest line returned, so it can be passed back as the next ReadStart.
        Dim Enc As Encoding = Encoding.UTF8
        Dim FS As FileStream = Nothing
        Try
            If LogKind = enmLogKind.UPDATE Then '未定義Case  非対応
                Return False
            End If

            '
            If ReadDate = "" Then
                Dim ModTime As DateTime = Now
                ReadDate = ModTime.ToString("yyyyMMdd")
            End If
            ' Unlike ReadLogVar, the key goes into the file name and lines are not filtered:
            ' RESTORE with "ST_LD" opens rt_LD_<date>.log.
            Dim FileName As String = MakeFileName(LogKind, ReadDate, StrExtract)

            Dim retry As Integer = 0
            Do
                Try
                    If File.Exists(FileName) = False Then Return False
                    FS = New FileStream(FileName, FileMode.Open, FileAccess.Read, FileShare.ReadWrite)
                    Exit Do
                Catch ex As System.IO.IOException
                    retry += 1
                    If retry < MAX_RETRY Then
                        Thread.Sleep(50)    ' milisec
                    Else
                        Throw New System.ApplicationException(System.Reflection.MethodBase.GetCurrentMethod.Name & ":ファイルオープンリトライ回数オーバー")
                    End If
                Catch ex As Exception
                    Throw New System.ApplicationException(ex.Message)
                End Try
            Loop

            Dim FInf As New FileInfo(FileName)
            ' Too short to hold a line: False is returned and tBuff is left unchanged.
            If FInf.Length <= 3 Then Return False

            ' A failed seek returns False. Passing back ReadLast = -1 as ReadStart hits this case,
            ' because seeking to -1 from the start fails.
            Dim SeekResult As Long = 0
            Try
                If ReadStart = 0 Then
                    SeekResult = FS.Seek(0, SeekOrigin.End)
                Else
                    SeekResult = FS.Seek(ReadStart, SeekOrigin.Begin)
                End If
            Catch ex As Exception
                Return False
            End Try

            Dim LineCount As Integer = 0
            Dim oneByte(0) As Byte
            ' Each line is read into a freshly zeroed 4096-byte buffer. A line whose bytes,
            ' including its CR LF, exceed that size makes Read reject the count, and the call
            ' throws.
            Dim lineBytes(4095) As Byte
            ' CrLfPos1 is the offset of the CR that ends the line being collected, and CrLfPos0
            ' the offset of the CR before it; the difference is the line's length plus its CR LF.
            Dim CrLfPos1 As Int64 = 0
            Dim CrLfPos0 As Int64 = 0
            Dim CrLfFound As Boolean = False
            Dim WkStr As String = ""
            ' A one-element NUL array, used to trim the unused zero tail of the buffer after
            ' decoding.
            Dim StrC0 As Char = Convert.ToChar(&H0) : Dim StrC() As Char = New Char() {StrC0}
            Dim Lenx As New List(Of String)
            Dim Buff As String() = Nothing
            ' Prev records that an LF was seen after the current position; it is cleared only
            ' after a line is taken.
            Dim Prev As Byte

            While True
                ' Step back, read one byte, then step back again: SeekResult and the stream both
                ' end on the byte just examined, so each pass moves one byte toward the start.
                SeekResult = FS.Seek(-1, SeekOrigin.Current)
                FS.Read(oneByte, 0, 1)
                SeekResult = FS.Seek(-1, SeekOrigin.Current)
                Select Case oneByte(0)
                    Case CR
                        If Prev = LF Then
                            ' The first CR LF found only marks where a line ends; the next one
                            ' marks where it starts.
                            If CrLfFound = True Then ' FOUND CRLF
                                LineCount += 1
                                CrLfPos0 = SeekResult
                                FS.Seek(2, SeekOrigin.Current)  ' move to pos after "crlf"
                                lineBytes = New Byte(4095) {}
                                ' For example, with "L1" CR LF "L2" CR LF, the CRs are at 2 and 6,
                                ' so 6 - 2 = 4 bytes are read from offset 4: "L2" plus its CR LF.
                                ' That trailing CR LF lands in the last column and is removed by
                                ' Trim.
                                FS.Read(lineBytes, 0, CInt(CrLfPos1 - CrLfPos0))
                                Lenx.Add((System.Text.Encoding.UTF8.GetString(lineBytes).TrimEnd(StrC)))
                                ' Moving back over the bytes just read leaves the stream on the
                                ' line's first byte, which becomes ReadLast. The CR at CrLfPos0 is
                                ' then met again and becomes the end of the previous line.
                                SeekResult = FS.Seek(-CInt((CrLfPos1 - CrLfPos0)), SeekOrigin.Current)
                                ReadLast = SeekResult
                                Prev = 0
                                CrLfFound = False
                            Else
                                ' With ReadStart 0, this is the terminator of the file's last
                                ' line; any bytes after it, such as a half-written line, are never
                                ' returned.
                                CrLfPos1 = SeekResult
                                CrLfFound = True
                            End If
                        End If
                    Case LF
                        Prev = oneByte(0)
                    Case Else
                        ' Offset 0 holds a byte that is neither CR nor LF, so this is the first
                        ' line of the file. It has no CR LF before it and is read from 0 for
                        ' CrLfPos1 bytes. ReadLast = -1 is the only signal that the file start
                        ' was reached.
                        If SeekResult <= 0 Then
                            lineBytes = New Byte(4095) {}
                            FS.Read(lineBytes, 0, CInt(CrLfPos1))
                            Lenx.Add((System.Text.Encoding.UTF8.GetString(lineBytes).TrimEnd(StrC)))
                            ReadLast = -1
                            Exit While
                        End If
                End Select
                ' Only lines taken through a CR LF pair count toward MaxRead, so MaxRead 0 stops
                ' after the first byte with nothing collected.
                If LineCount >= MaxRead Then Exit While
            End While

            ' Nothing was collected: True is returned and tBuff is left as it was.
            If Lenx.Count = 0 Then Return True

            ' The same packing rule as in ReadLogVar applies, except that here the entries run
            ' from newest to oldest.
            ReDim tBuff(Lenx.Count - 1)
            Dim count As Integer = 0
            For Each ln As String In Lenx
                Buff = ln.Split(vbTab.ToCharArray())
                Select Case LogKind
                    '09/Dec/2013
                    Case AccessLog.enmLogKind.OPERATION, AccessLog.enmLogKind.RESTORE
                        If Buff.Length < 10 Then Continue For
                        With tBuff(count)
                            .DateEvent = Buff(0).Trim
                            .MessageLevel = Buff(1).Trim
                            .SourceProg = Buff(2).Trim
                            .GeneratedPart = Buff(3).Trim
                            .ErrorCode = Buff(4).Trim
                            .CorrespondCode = Buff(5).Trim
                            .RunTimeErrCode = Buff(6).Trim
                            .BackupSet = Buff(7).Trim
                            ' Here the backup-set column also fills BackupToFolder, which
                            ' ReadLogVar leaves empty for these kinds.
                            .BackupToFolder = Buff(7).Trim
                            .SrcFileName = Buff(8).Trim
                            .DstFileName = Buff(9).Trim
                        End With
                    Case AccessLog.enmLogKind.BACKUP
                        If Buff.Length < 13 Then Continue For
                        With tBuff(count)
                            .DateEvent = Buff(0).Trim
                            .BackupKind = Buff(1).Trim
                            .MessageLevel = Buff(2).Trim
                            .BackupToFolder = Buff(3).Trim
                            .BackupFileName = Buff(4).Trim
                            .SourceProg = Buff(5).Trim
                            .GeneratedPart = Buff(6).Trim
                            .ErrorCode = Buff(7).Trim
                            .CorrespondCode = Buff(8).Trim
                            .RunTimeErrCode = Buff(9).Trim
                            .BackupSet = Buff(10).Trim
                            .SrcFileName = Buff(11).Trim
                            .DstFileName = Buff(12).Trim
                        End With
                    Case Else
                        '
                End Select
                count += 1
            Next
            ' True is returned whether or not older lines remain; only ReadLast = -1 tells the
            ' caller that the start of the file was reached.
            Return True
        Catch ex As Exception
            Throw New System.ApplicationException(ex.Message & vbCrLf & System.Reflection.MethodBase.GetCurrentMethod.Name)
        Finally

            If FS IsNot Nothing Then FS.Close() : FS.Dispose()
        End Try
    End Function
#End Region

#Region "Utility"
    Private Function MakeFileName(ByVal LogKind As enmLogKind, _
                                      ByVal ReadDate As String, _
                                      Optional ByVal StrExtract As String = "") As String
        ' Builds the day's path inside LogFolderPath, inserting ReadDate as given. Callers must
        ' therefore pass yyyyMMdd for names to match the files WriteLog creates.
        Try
            Select Case LogKind
                Case enmLogKind.OPERATION
                    ' log内容フォccートはFIX
                    ' log内容フォccートはFIX
                    Return System.IO.Path.Combine(LogFolderPath, LOG_OP & ReadDate & LOG_EXT)
                Case enmLogKind.BACKUP
                    ' log内容フォccートはVAR
                    ' log内容フォccートはVAR
                    Return System.IO.Path.Combine(LogFolderPath, LOG_BK & StrExtract & "_" & ReadDate & LOG_EXT)
                Case enmLogKind.RESTORE
                    ' log内容フォccートはVAR
                    Dim WK = StrExtract
                    ' The listed "ST_" codes lose their prefix, and any other key is used
                    ' unchanged. So "ST_LD" and "LD" both name rt_LD_20110614.log, while an
                    ' unlisted "ST_ZZ" gives rt_ST_ZZ_20110614.log.
                    Select Case WK
                        Case "ST_LD" : StrExtract = "LD"
                        Case "ST_NP" : StrExtract = "NP"
                        Case "ST_SP" : StrExtract = "SP"
                        Case "ST_MD" : StrExtract = "MD"
                        Case "ST_MM" : StrExtract = "MM"
                        Case "ST_MP" : StrExtract = "MP"
                        Case "ST_MV" : StrExtract = "MV"
                        Case "ST_DT" : StrExtract = "DT"
                        Case "ST_OE" : StrExtract = "OE"
                        Case "ST_OL" : StrExtract = "OL"
                        Case "ST_TB" : StrExtract = "TB"
                        Case "ST_WM" : StrExtract = "WM"
                        Case "ST_WL" : StrExtract = "WL"
                        Case "ST_BK" : StrExtract = "BK"
                        Case "ST_IE" : StrExtract = "IE"
                        Case "ST_FF" : StrExtract = "FF"
                        Case "ST_GC" : StrExtract = "GC"
                        Case "ST_EG" : StrExtract = "EG"
                        Case "ST_SF" : StrExtract = "SF"  '20121025
                    End Select
                    Return System.IO.Path.Combine(LogFolderPath, LOG_RT & StrExtract & "_" & ReadDate & LOG_EXT)
                Case Else
                    ' UPDATE and any other unlisted kind get an empty path.
                    Return "" ' DUMMY Case
            End Select
        Catch ex As Exception
            Throw New System.ApplicationException(ex.Message & vbCrLf & System.Reflection.MethodBase.GetCurrentMethod.Name)
        End Try
    End Function

    Private Function DumpMessageLevel(ByVal e As enmMessageLevel) As UInt16
        Try
            ' The conversion is overflow-checked: the four defined levels give 0 to 3, while a
            ' negative value cast into the enum raises OverflowException, which is rethrown as
            ' ApplicationException.
            Return CType(e, UInt16)
        Catch ex As Exception
            Throw New System.ApplicationException(ex.Message & vbCrLf & System.Reflection.MethodBase.GetCurrentMethod.Name)
        End Try
    End Function
#End Region
#Region "Object Implements"
    ''' <summary>固定長データ構造(TSV) 日付 ログ種別 メッセージレベル</summary>
    Public Structure typLogRecordFix
        '    '日付(yyyy/MM/dd HH:mm:ss)
        Public DateEvent As String
        '    'MsgLvl String/Int16
        Public MessageLevel As String
        ' 発生元
        Public SourceProg As String
        '    '発生箇所
        Public GeneratedPart As String
        '    '例外エラーコード
        Public ErrorCode As String
        '    '対応コード
        Public CorrespondCode As String
        '    'System.Runtime.InteropService for _
        Public RunTimeErrCode As String
        '    'Remarks
        Public BackupSet As String
        Public OtherMatter As String
    End Structure

    ''' <summary>可変長データ構造(TSV) 日付 ログ種別  バックアップ先フォルダー</summary>
    Public Structure typLogRecordVar
        ' 日付(yyyy/MM/dd HH:mm:ss)
        Public DateEvent As String
        ' バックアップ種別"LD(LimitDay Backup)NP(NoPermit...)SP,MD,MM,MP,MV
        Public BackupKind As String
        ' メッセージレベル
        Public MessageLevel As String
        ' バックアップ先フォルダー ない場合はリストアファイル
        Public BackupToFolder As String
        ' バックアップファイルない 
        Public BackupFileName As String
        ' 発生元
        Public SourceProg As String
        '    '発生箇所
        Public GeneratedPart As String
        '    '例外エラーコード
        Public ErrorCode As String
        '    '対応コード
        Public CorrespondCode As String
        '    'System.Runtime.InteropService For BlackOut
        Public RunTimeErrCode As String
        '    'Remarks
        Public BackupSet As String
        ' 発生元ファイル(フィールド)
        Public SrcFileName As String
        ' 発生先ファイル(フィールド)
        Public DstFileName As String
    End Structure
#End Region
End Class ' Class
