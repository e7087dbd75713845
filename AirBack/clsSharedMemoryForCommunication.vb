' Talks to another process through a named shared-memory record. The constructor opens the
' mapping, retrying once a second, then maps a view and copies the record into a cached
' typABCommunicationMemmapInfo. A one-second timer refreshes that cache from shared memory. Query
' methods answer from the cache. Request methods set one byte or string in the cache and write the
' whole record back with SetFileMapData, stopping the timer first and re-enabling it afterwards so
' no new refresh starts while the cache is being changed.
Imports System.Runtime.InteropServices

''' <summary>
''' 共有メモリを介して，AirBackAgentとの通信を行う．
''' </summary>
Public Class clsSharedMemoryForCommunication
    'Win32API定義
    Private Declare Function CreateFileMapping Lib "kernel32.dll" Alias "CreateFileMapping" (ByVal hFile As IntPtr, ByVal lpFileMappingAttributes As IntPtr, _
                       ByVal flProtect As FileMapProtection, ByVal dwMaximumSizeHigh As UInt32, _
                       ByVal dwMaximumSizeLow As UInt32, ByVal lpName As String) As IntPtr
    Private Declare Function OpenFileMapping Lib "kernel32.dll" Alias "OpenFileMapping" (ByVal dwDesiredAccess As UInt32, ByVal bInheritHandle As Boolean, ByVal lpName As String) As IntPtr
    Private Declare Function MapViewOfFile Lib "kernel32.dll" Alias "MapViewOfFile" (ByVal hFileMappingObject As IntPtr, ByVal flProtect As UInt32, ByVal dwFileOffsetHigh As UInt32, ByVal dwFileOffsetLow As UInt32, ByVal dwNumberOfBytesToMap As UInt32) As IntPtr
    Private Declare Function UnmapViewOfFile Lib "kernel32.dll" Alias "UnmapViewOfFile" (ByVal lpBaseAddress As IntPtr) As Boolean
    Private Declare Function FlushViewOfFile Lib "kernel32.dll" Alias "FlushViewOfFile" (ByVal lpBaseAddress As IntPtr, ByVal dwNumberOfBytesToFlush As UInt32) As Boolean
    Private Declare Sub CopyMemory Lib "kernel32.dll" Alias "RtlMoveMemory" (ByVal destination As IntPtr, ByVal source As IntPtr, ByVal length As UInt32)
    Private Declare Function CloseHandle Lib "kernel32.dll" Alias "CloseHandle" (ByVal handle As IntPtr) As Boolean


    '
    ' ページ保護定数
    '
    Private Const PAGE_READWRITE As UInt32 = &H4

    '
    ' セキュリティ設定用定数
    '
    Private Const STANDARD_RIGHTS_REQUIRED As UInt32 = &HF0000

    '
    ' ファイルマッピングアクセス権定数
    '
    Private Const SECTION_QUERY As UInt32 = &H1
    Private Const SECTION_MAP_WRITE As UInt32 = &H2
    Private Const SECTION_MAP_READ As UInt32 = &H4
    Private Const SECTION_MAP_EXECUTE As UInt32 = &H8
    Private Const SECTION_EXTEND_SIZE As UInt32 = &H10
    ''' <summary>
    ''' Combines to &amp;HF001F, full access to a section object; FILE_MAP_ALL_ACCESS uses the same
    ''' value for both OpenFileMapping and MapViewOfFile.
    ''' </summary>
    Private Const SECTION_ALL_ACCESS As UInt32 = STANDARD_RIGHTS_REQUIRED Or SECTION_QUERY Or SECTION_MAP_WRITE Or SECTION_MAP_READ Or SECTION_MAP_EXECUTE Or SECTION_EXTEND_SIZE

    '
    ' ファイルマッピングのアクセス権定数
    '
    Private Const FILE_MAP_ALL_ACCESS As UInt32 = SECTION_ALL_ACCESS


    '
    ' ファイルマッピング作成時のprotect属性
    '
    ' CreateFileMapingの5番目の引数flProtectにセットするフラグ。
    ' page_*は他のプロセスにデータ受け渡し時に使う。
    ' sec_*はディスク上に存在するファイルをメモリ上にマッピングする時に使う。
    Public Enum FileMapProtection As UInt32
        PageReadOnly = &H2
        PageReadWrite = &H4
        PageWriteCopy = &H8
        PageExecuteRead = &H20
        PageExecuteReadWrite = &H40
        SectionCommit = &H8000000
        SectionImage = &H1000000
        SectionNoCache = &H10000000
        SectionReserve = &H4000000
    End Enum


    <StructLayout(LayoutKind.Sequential, Pack:=1)> _
    Private Structure SECURITY_ATTRIBUTES
        Dim nLength As Int32
        Dim lpSecurityDescriptor As IntPtr
        Dim bInheritHandle As Int32
    End Structure

    ''' <summary>
    ''' Byte-for-byte layout of the shared record, which the other process must match. Pack 1 and
    ''' Unicode give eight flag bytes followed by four fixed UTF-16 text fields of 256, 8, 16 and
    ''' 256 characters, 1080 bytes in all. Each text field keeps one character for the terminator,
    ''' so at most 255, 7, 15 and 255 characters survive marshalling.
    ''' </summary>
    <StructLayout(LayoutKind.Sequential, Pack:=1, CharSet:=CharSet.Unicode)> _
    Public Structure typABCommunicationMemmapInfo
        '
        ' BYTEはASCIIで'0','1'，若しくは'9'を記録する。
        ' '0':OFF,'1':ON，'9'：エラー中（ユーザーの操作待ち）。
        '
        Dim agCloseRequest As Byte
        Dim configReloadRequest As Byte
        Dim runBackupRequest As Byte
        Dim errFindFlag As Byte
        Dim maintenanceFlag As Byte
        Dim validLicenseFlag As Byte
        Dim chkLicenseRequest As Byte
        Dim dummy As Byte ' 調整用
        <MarshalAs(UnmanagedType.ByValTStr, SizeConst:=256)> _
        Public errorMessage As String
        <MarshalAs(UnmanagedType.ByValTStr, SizeConst:=8)> _
        Public runBackupRequestParam As String
        <MarshalAs(UnmanagedType.ByValTStr, SizeConst:=16)> _
        Public expirationDate As String
        <MarshalAs(UnmanagedType.ByValTStr, SizeConst:=256)> _
        Public licenseErrorMessage As String
        '
        ' 初期化処理
        '
        Sub Initialize()
            ' &H30 is ASCII '0', so every flag starts as OFF.
            agCloseRequest = &H30
            configReloadRequest = &H30
            runBackupRequest = &H30
            errFindFlag = &H30
            maintenanceFlag = &H30
            validLicenseFlag = &H30
            chkLicenseRequest = &H30
            dummy = &H30
            errorMessage = ""
            runBackupRequestParam = ""
            expirationDate = ""
            licenseErrorMessage = ""
        End Sub
    End Structure

    '
    ' 定数
    '
    Private Const Byte_0 As Byte = &H30
    Private Const Byte_1 As Byte = &H31
    Private Const Byte_9 As Byte = &H39

    '
    ' 定数（クラス共通）
    '
    Private Const NameMem As String = "ABCommunication.memory"

    '
    ' メンバー
    '
    Private WithEvents _tmrInterval As New Timers.Timer
    ''' <summary>
    ''' Mapping handle and view address. Both stay Zero if MakeFileMap fails, and then every read
    ''' returns -1 and every write returns False without touching memory.
    ''' </summary>
    Private _hFileMap As IntPtr = System.IntPtr.Zero
    Private _lpFileMap As IntPtr = System.IntPtr.Zero
    ''' <summary>
    ''' Local cache of the shared record; until a successful read it is the default structure, with
    ''' flag bytes 0 rather than ASCII '0' and strings Nothing.
    ''' </summary>
    Private _tABCommunicationMemmapInfo As typABCommunicationMemmapInfo
    ''' <summary>
    ''' Becomes True only when MakeFileMap has mapped a view.
    ''' </summary>
    Private _isAlive As Boolean = False

    Public ReadOnly Property Alive() As Boolean
        Get
            Return _isAlive
        End Get
    End Property

    Public Sub New()
        ' MakeFileMap can block the constructor for about eleven seconds when the mapping is
        ' absent. On failure its message is dropped, the timer never starts and the cache stays at
        ' its default.
        If MakeFileMap(_hFileMap, _lpFileMap) = True Then
            GetFileMapData(_tABCommunicationMemmapInfo, _lpFileMap)
            ' Poll every 1000 ms; AutoReset makes the timer repeat.
            _tmrInterval.Interval = 1000
            _tmrInterval.AutoReset = True
            _tmrInterval.Enabled = True
        End If
    End Sub

    ''' <summary>
    ''' Runs on a thread-pool thread. Stopping first keeps a slow read from overlapping the next
    ''' tick, errors are ignored, and the Finally block restarts polling.
    ''' </summary>
    Private Sub _tmrInterval_Elapsed(ByVal sender As Object, ByVal e As System.EventArgs) Handles _tmrInterval.Elapsed
        Try
            _tmrInterval.Stop()
            GetFileMapData(_tABCommunicationMemmapInfo, _lpFileMap)
        Catch ex As Exception
        Finally
            _tmrInterval.Enabled = True
        End Try
    End Sub


    ''' <summary>
    ''' Answers from the cache, which can be up to about one second old, and always returns True.
    ''' </summary>
    Public Function GetErrorInfo(ByRef errorFindFlag As Byte, ByRef errorMessage As String) As Boolean
        _tmrInterval.Stop()
        errorFindFlag = _tABCommunicationMemmapInfo.errFindFlag
        errorMessage = _tABCommunicationMemmapInfo.errorMessage
        _tmrInterval.Enabled = True
        Return True
    End Function
    ''' <summary>
    ''' With the flag at '0' only the cached message is cleared and nothing is written.
    ''' Otherwise the flag becomes '0' (cleared) and the record is written back.
    ''' </summary>
    Public Function ClearErrorInfor(Optional ByRef errMsg As String = "") As Boolean
        _tmrInterval.Stop()
        If _tABCommunicationMemmapInfo.errFindFlag = Byte_0 Then
            _tABCommunicationMemmapInfo.errorMessage = ""
            _tmrInterval.Enabled = True
            Return True
        Else
            _tABCommunicationMemmapInfo.errorMessage = ""
            _tABCommunicationMemmapInfo.errFindFlag = Byte_0
            SetFileMapData(_tABCommunicationMemmapInfo, _lpFileMap, errMsg)
            _tmrInterval.Enabled = True
            Return True
        End If
    End Function
    ''' <summary>
    ''' Uses the cached flag without re-reading. If a close is already requested ('1') or in error
    ''' ('9'), nothing is written. Otherwise '1' is written and the timer stays disabled, so the
    ''' cache is no longer refreshed after a close request.
    ''' </summary>
    Public Function RequestClose(Optional ByRef errMsg As String = "") As Boolean
        _tmrInterval.Stop()
        If _tABCommunicationMemmapInfo.agCloseRequest = Byte_1 Or _tABCommunicationMemmapInfo.agCloseRequest = Byte_9 Then
            _tmrInterval.Enabled = True
            Return True
        Else
            _tABCommunicationMemmapInfo.agCloseRequest = Byte_1
            SetFileMapData(_tABCommunicationMemmapInfo, _lpFileMap, errMsg)
            _tmrInterval.Enabled = False
            Return True
        End If
    End Function
    Public Function RequestReload(Optional ByRef errMsg As String = "") As Boolean
        _tmrInterval.Stop()
        ' Read the record afresh: the cached copy can still hold a '1' the agent has already cleared
        ' (BackupNow does the same).
        GetFileMapData(_tABCommunicationMemmapInfo, _lpFileMap)
        ' '1' means a request is pending and '9' an error awaiting the user; in both cases no
        ' second request is written, yet the method still returns True.
        If _tABCommunicationMemmapInfo.configReloadRequest = Byte_1 Or _tABCommunicationMemmapInfo.configReloadRequest = Byte_9 Then
            _tmrInterval.Enabled = True
            Return True
        Else
            _tABCommunicationMemmapInfo.configReloadRequest = Byte_1
            SetFileMapData(_tABCommunicationMemmapInfo, _lpFileMap, errMsg)
            _tmrInterval.Enabled = True
            Return True
        End If
    End Function
    ''' <summary>
    ''' An empty prefix becomes "00000". The parameter field holds at most 7 characters, so longer
    ''' prefixes are cut when the record is written. The parameter and the flag go out in the same
    ''' write.
    ''' </summary>
    Public Function BackupNow(ByVal reqPrefix As String, Optional ByRef errMsg As String = "") As Boolean
        If reqPrefix = "" Then reqPrefix = "00000"
        _tmrInterval.Stop()
        GetFileMapData(_tABCommunicationMemmapInfo, _lpFileMap)
        If _tABCommunicationMemmapInfo.runBackupRequest = Byte_1 Or _tABCommunicationMemmapInfo.runBackupRequest = Byte_9 Then
            _tmrInterval.Enabled = True
            Return True
        Else
            _tABCommunicationMemmapInfo.runBackupRequestParam = reqPrefix
            _tABCommunicationMemmapInfo.runBackupRequest = Byte_1
            SetFileMapData(_tABCommunicationMemmapInfo, _lpFileMap, errMsg)
            _tmrInterval.Enabled = True
            Return True
        End If
    End Function
    ''' <summary>
    ''' Checks the cache only, without re-reading: True unless the backup flag is '1' or '9', so it
    ''' is also True before any record has been read.
    ''' </summary>
    Public Function IsReadyBackupRequest() As Boolean
        If _tABCommunicationMemmapInfo.runBackupRequest = Byte_1 Or _tABCommunicationMemmapInfo.runBackupRequest = Byte_9 Then
            Return False
        Else
            Return True
        End If
    End Function

    ''' <summary>
    ''' Writes only when the cached license message is non-empty: the message is cleared in the
    ''' cache and the record is written back.
    ''' </summary>
    Public Sub ClearLicenseError(Optional ByRef errMsg As String = "")
        If _tABCommunicationMemmapInfo.licenseErrorMessage = "" Then
        Else
            _tmrInterval.Stop()
            _tABCommunicationMemmapInfo.licenseErrorMessage = ""
            SetFileMapData(_tABCommunicationMemmapInfo, _lpFileMap, errMsg)
            _tmrInterval.Enabled = True
        End If
    End Sub
    Public Function GetLicenseError() As String
        Return _tABCommunicationMemmapInfo.licenseErrorMessage
    End Function

    ''' <summary>
    ''' Reads the cached expiration text. An all-zero date in either separator style, or text IsDate
    ''' cannot parse, sets isMaintenanceContract False and returns the default Date value. A
    ''' parsable date sets it True and is returned, parsed by the current culture.
    ''' </summary>
    Public Function GetLimitMentenace(ByRef isMaintenanceContract As Boolean) As Date
        Dim retDateStr As String = _tABCommunicationMemmapInfo.expirationDate
        If retDateStr = "0000-00-00" Or retDateStr = "0000/00/00" Then
            isMaintenanceContract = False
            Return New Date
        ElseIf IsDate(retDateStr) = True Then
            isMaintenanceContract = True
            Return CDate(retDateStr)
        Else
            isMaintenanceContract = False
            Return New Date
        End If
    End Function
    ''' <summary>
    ''' True only for '1'; '0', '9' or an unread cache give False.
    ''' </summary>
    Public Function IsPeriodMaintenance() As Boolean
        If _tABCommunicationMemmapInfo.maintenanceFlag = Byte_1 Then
            Return True
        Else
            Return False
        End If
    End Function
    ''' <summary>
    ''' Same rule as IsPeriodMaintenance: only '1' counts as a valid license.
    ''' </summary>
    Public Function IsValidLicense() As Boolean
        If _tABCommunicationMemmapInfo.validLicenseFlag = Byte_1 Then
            Return True
        Else
            Return False
        End If
    End Function
    ''' <summary>
    ''' Unlike the other requests, this one skips only when the flag is already '1', so a '9' is
    ''' overwritten with '1'.
    ''' </summary>
    Public Sub ChkLicenseRequest(Optional ByRef errMsg As String = "")
        If _tABCommunicationMemmapInfo.chkLicenseRequest = Byte_1 Then
        Else
            _tmrInterval.Stop()
            _tABCommunicationMemmapInfo.chkLicenseRequest = Byte_1
            Call SetFileMapData(_tABCommunicationMemmapInfo, _lpFileMap, errMsg)
            _tmrInterval.Enabled = True
        End If
    End Sub
    ''' <summary>
    ''' Tries the plain name, then the "Global\" name, sleeping one second after each failed pair.
    ''' loopCount reaches 11 after the eleventh sleep, so the method gives up after 22 attempts and
    ''' about eleven seconds. The mapping is only opened here, never created, so the other process
    ''' must create it first.
    ''' </summary>
    Private Function MakeFileMap(ByRef hFileMap As IntPtr, ByRef lpFileMap As IntPtr, Optional ByRef errMsg As String = "") As Boolean
        Dim loopCount As Integer
        Dim tABCommunicationMemmapInfo As typABCommunicationMemmapInfo
        Try
            '
            'ファイルマッピング作成
            '
            tABCommunicationMemmapInfo = New typABCommunicationMemmapInfo
            loopCount = 0
            Do
                hFileMap = OpenFileMapping(FILE_MAP_ALL_ACCESS, False, NameMem)
                If hFileMap <> IntPtr.Zero Then
                    '
                    'ファイルマッピング作成成功
                    '
                    Exit Do

                Else
                    hFileMap = OpenFileMapping(FILE_MAP_ALL_ACCESS, False, "Global\" & NameMem)
                    If hFileMap <> IntPtr.Zero Then
                        '
                        'ファイルマッピング作成成功
                        '
                        Exit Do
                    End If
                End If
                System.Threading.Thread.Sleep(1000)
                loopCount += 1
                If loopCount > 10 Then
                    errMsg = "AGENT 通信用共有メモリが存在しないか、アクセス不可"
                    Return False
                End If
            Loop
            '
            'ファイル取得
            '
            lpFileMap = MapViewOfFile(hFileMap, FILE_MAP_ALL_ACCESS, 0, 0, 0)
            ' Size 0 maps the whole mapping. If mapping fails, the opened handle is kept in
            ' hFileMap and _isAlive stays False.
            If lpFileMap = IntPtr.Zero Then
                'Viewの作成失敗
                Return False
            End If
            _isAlive = True
            Return True
        Catch ex As Exception
            errMsg = ex.Message
            Return False
        End Try
    End Function

    ''' <summary>
    ''' Closes the handle before unmapping; the view stays usable until it is unmapped. hFileMap is
    ''' zeroed only when CloseHandle succeeds, and a failed unmap returns False with lpFileMap
    ''' unchanged.
    ''' </summary>
    Private Function CloseFileMap(ByRef hFileMap As IntPtr, ByRef lpFileMap As IntPtr, Optional ByRef errMsg As String = "") As Boolean
        Try
            If hFileMap <> IntPtr.Zero AndAlso CloseHandle(hFileMap) Then
                hFileMap = IntPtr.Zero
            End If
            If UnmapViewOfFile(lpFileMap) = False Then
                Return False
            End If
            lpFileMap = IntPtr.Zero
            Return True
        Catch ex As Exception
            errMsg = ex.Message
            Return False
        End Try
    End Function

    ''' <summary>
    ''' Copies the record out of shared memory. An unmanaged buffer the size of the structure (1080
    ''' bytes) receives the view's bytes, which are then unmarshalled into lpData, replacing the
    ''' caller's cache. Returns that size, or -1 when no view is mapped or an exception occurs.
    ''' </summary>
    Private Function GetFileMapData(ByRef lpData As typABCommunicationMemmapInfo, ByVal lpFileMap As IntPtr, Optional ByRef errMsg As String = "") As Integer
        Try
            If lpFileMap = IntPtr.Zero Then
                Return -1
            Else
                Dim pTxt As IntPtr = Marshal.AllocHGlobal(Marshal.SizeOf(lpData))

                Marshal.StructureToPtr(lpData, pTxt, True)
                CopyMemory(pTxt, lpFileMap, Marshal.SizeOf(lpData))
                lpData = CType(Marshal.PtrToStructure(pTxt, GetType(typABCommunicationMemmapInfo)), typABCommunicationMemmapInfo)
                If pTxt <> IntPtr.Zero Then Marshal.FreeHGlobal(pTxt)
                Return Marshal.SizeOf(lpData)
            End If
        Catch ex As Exception
            errMsg = ex.Message
            Return -1
        End Try
    End Function
    ''' <summary>
    ''' Marshals the whole cached record and copies all 1080 bytes into the view. Every field, not
    ''' only the one a caller changed, takes the cached value, so a field the other process changed
    ''' since the last read is replaced. Returns the FlushViewOfFile result, or False when no view
    ''' is mapped.
    ''' </summary>
    Private Function SetFileMapData(ByVal lpData As typABCommunicationMemmapInfo, ByVal lpFileMap As IntPtr, Optional ByRef errMsg As String = "") As Boolean
        Try
            errMsg = ""
            If lpFileMap = IntPtr.Zero Then
                Return False
            Else
                Dim pTxt As IntPtr = Marshal.AllocHGlobal(Marshal.SizeOf(lpData))

                Marshal.StructureToPtr(lpData, pTxt, True)
                CopyMemory(lpFileMap, pTxt, Marshal.SizeOf(lpData))
                If pTxt <> IntPtr.Zero Then Marshal.FreeHGlobal(pTxt)
                Return FlushViewOfFile(lpFileMap, Marshal.SizeOf(lpData))
            End If
        Catch ex As Exception
            errMsg = ex.Message
            Return False
        End Try
    End Function
End Class
