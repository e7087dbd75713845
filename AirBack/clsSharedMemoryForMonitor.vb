' Reads monitor data that another process publishes in a named Windows shared-memory section.
' MakeFileMap opens the section, first under its plain name and then with a Global\ prefix,
' retrying once a second until it appears, and maps a view of the whole section. The caller passes
' that view address to GetFileMapDataParent or GetFileMapDataChild, which copy bytes from the
' start of the view into one of the packed structures declared here, so those layouts must match
' the writer's byte for byte. CloseFileMap releases the handle and the view when the caller is
' done.
Imports System.Runtime.InteropServices

Public Class clsSharedMemoryForMonitor

    Private Const PAGE_READWRITE As UInteger = &H4
    ' セキュリティアクセス
    Private Const STANDARD_RIGHTS_REQUIRED As UInteger = &HF0000
    Private Const SECTION_QUERY As UInteger = &H1
    Private Const SECTION_MAP_WRITE As UInteger = &H2
    Private Const SECTION_MAP_READ As UInteger = &H4
    Private Const SECTION_MAP_EXECUTE As UInteger = &H8
    Private Const SECTION_EXTEND_SIZE As UInteger = &H10
    ''' <summary>
    ''' Combines to &amp;HF001F: the standard required rights &amp;HF0000 plus the five section bits
    ''' &amp;H1, &amp;H2, &amp;H4, &amp;H8 and &amp;H10. The same mask is used both to open the
    ''' section and to map its view.
    ''' </summary>
    Private Const SECTION_ALL_ACCESS As UInteger = STANDARD_RIGHTS_REQUIRED Or SECTION_QUERY Or
                                                SECTION_MAP_WRITE Or SECTION_MAP_READ Or
                                                SECTION_MAP_EXECUTE Or SECTION_EXTEND_SIZE
    ' マップビューアクセス
    Private Const FILE_MAP_ALL_ACCESS As UInteger = SECTION_ALL_ACCESS

#Region "enums"
    ''' <summary>
    ''' PAGE_READXX
    ''' </summary>
    Public Enum FileMapProtection As UInt32
        ''' <summary>
        ''' The low values are page protections and the large ones are section attributes, so one
        ''' value of each kind can be ORed together.
        ''' </summary>
        PageReadOnly = &H2      ' Readonly /// - 読み取り専用
        PageReadWrite = &H4     ' ReadWrite
        PageWriteCopy = &H8     ' /// - 書き込み時コピー
        PageExecuteRead = &H20
        PageExecuteReadWrite = &H40
        SectionCommit = &H8000000
        SectionImage = &H1000000
        SectionNoCache = &H10000000
        SectionReserve = &H4000000
    End Enum
#End Region

#Region "typedefs"
    ''' <summary>
    ''' セキュリティアトリビュート
    ''' </summary>
    <StructLayout(LayoutKind.Sequential, Pack:=1)>
    Private Structure SECURITY_ATTRIBUTES
        Public nLength As Integer
        Public lpSecurityDescriptor As IntPtr
        Public bInheritHandle As Integer
    End Structure
    Private Const MAX_CHILD As Integer = 500
    ''' <summary>
    ''' マルチスレッドログ
    ''' </summary>
    <StructLayout(LayoutKind.Sequential, Pack:=1)>
    Public Structure typABTaskMemmapInfo
        ''' <summary>
        ''' This structure gives no CharSet, so these strings marshal as ANSI with a fixed 16 bytes
        ''' each. With Pack 1 the whole structure is 16 + 16 + 4 = 36 bytes, which is the count
        ''' GetFileMapDataParent copies and returns.
        ''' </summary>
        <MarshalAs(UnmanagedType.ByValTStr, SizeConst:=16)>
        Public monitorMapFixedName As String
        <MarshalAs(UnmanagedType.ByValTStr, SizeConst:=16)>
        Public monitorMapFixeExt As String
        Public maxTaskNumber As Integer
        Public Sub Initialize()
            monitorMapFixedName = ""
            monitorMapFixeExt = ""
            maxTaskNumber = 0
        End Sub
    End Structure

    <StructLayout(LayoutKind.Sequential, Pack:=1, CharSet:=CharSet.Unicode)>
    Public Structure typMonitorMsg
        ''' <summary>
        ''' CharSet Unicode makes each ByValTStr SizeConst a count of two-byte characters, so the
        ''' four text fields take (512 + 520 + 520 + 260) × 2 = 3624 bytes. Longer strings are cut
        ''' so that one character remains for the terminator.
        ''' </summary>
        <MarshalAs(UnmanagedType.ByValTStr, SizeConst:=512)>
        Public message As String
        <MarshalAs(UnmanagedType.ByValTStr, SizeConst:=520)>
        Public sourceFile As String
        <MarshalAs(UnmanagedType.ByValTStr, SizeConst:=520)>
        Public destFile As String
        <MarshalAs(UnmanagedType.ByValTStr, SizeConst:=260)>
        Public additional As String
        Public errorCode As UInteger
        ''' <summary>
        ''' By default a Boolean field marshals as a four-byte Win32 BOOL, not as one byte, and the
        ''' writer's layout has to match that.
        ''' </summary>
        Public isRealtime As Boolean
        Public loglevel As Integer
        Public Sub Initialize()
            message = ""
            sourceFile = ""
            destFile = ""
            additional = ""
            errorCode = 0
            isRealtime = False
            loglevel = 0
        End Sub
    End Structure

    <StructLayout(LayoutKind.Sequential, Pack:=1)>
    Public Structure typMonitorLogCount
        ''' <summary>
        ''' These are five consecutive four-byte counters, 20 bytes in total, with no padding
        ''' because of Pack 1.
        ''' </summary>
        Public succeedCnt As Integer
        Public failedCnt As Integer
        Public skipCnt As Integer
        Public exceptCnt As Integer
        Public totalCnt As Integer
        Public Sub Initialize()
            succeedCnt = 0
            failedCnt = 0
            skipCnt = 0
            exceptCnt = 0
            totalCnt = 0
        End Sub
    End Structure

    <StructLayout(LayoutKind.Sequential, Pack:=1)>
    Public Structure typMonitorLogInfo
        Public idx As Integer
        ''' <summary>
        ''' With ByValArray and SizeConst 1, exactly one typMonitorMsg is embedded inline rather
        ''' than held through a pointer, so the managed array must have one element when it is
        ''' marshalled.
        ''' </summary>
        <MarshalAs(UnmanagedType.ByValArray, SizeConst:=1)>
        Public Message() As typMonitorMsg
        <MarshalAs(UnmanagedType.ByValArray, SizeConst:=1)>
        Public logCount() As typMonitorLogCount
        <MarshalAs(UnmanagedType.ByValArray, SizeConst:=8)>
        Public lastWrite() As Byte
        Public Sub Initialize()
            idx = 0
            ' Sizes each array to match its SizeConst (eight bytes, one message, one count) so the
            ' structure can be marshalled. Message(0) and logCount(0) are then initialized in
            ' place through the array element.
            lastWrite = New Byte(7) {}
            ReDim Message(0)
            ReDim logCount(0)
            Message(0).Initialize()
            logCount(0).Initialize()
        End Sub
    End Structure

#End Region

#Region "APIs"
    ''' <summary>
    ''' CreateFileMapping
    ''' </summary>
    <DllImport("kernel32.dll", CharSet:=CharSet.Ansi, SetLastError:=True, EntryPoint:="CreateFileMapping")>
    Private Shared Function CreateFileMapping(ByVal hFile As IntPtr, ByVal lpFileMappingAttributes As IntPtr,
                                            ByVal flProtect As FileMapProtection, ByVal dwMaximumSizeHigh As UInt32,
                                            ByVal dwMaximumSizeLow As UInt32, ByVal lpName As String) As IntPtr
    End Function

    ''' <summary>
    ''' OpenFileMapping
    ''' </summary>
    <DllImport("kernel32.dll", CharSet:=CharSet.Ansi, SetLastError:=True, EntryPoint:="OpenFileMapping")>
    Private Shared Function OpenFileMapping(ByVal dwDesiredAccess As UInteger,
                                            ByVal bInheritHandle As Boolean,
                                            ByVal lpName As String) As IntPtr
    End Function

    ''' <summary>
    ''' MapViewOfFile
    ''' </summary>
    <DllImport("kernel32.dll", CharSet:=CharSet.Ansi, SetLastError:=True, EntryPoint:="MapViewOfFile")>
    Private Shared Function MapViewOfFile(ByVal hFileMappingObject As IntPtr,
                                        ByVal flProtect As UInt32,
                                        ByVal dwFileOffsetHigh As UInt32,
                                        ByVal dwFileOffsetLow As UInt32,
                                        ByVal dwNumberOfBytesToMap As UInt32) As IntPtr
    End Function

    ''' <summary>
    ''' UnmapViewOfFile
    ''' </summary>
    <DllImport("kernel32.dll", CharSet:=CharSet.Ansi, SetLastError:=True, EntryPoint:="UnmapViewOfFile")>
    Private Shared Function UnmapViewOfFile(ByVal lpBaseAddress As IntPtr) As Boolean
    End Function

    ''' <summary>
    ''' FlushViewOfFile
    ''' </summary>
    <DllImport("kernel32.dll", CharSet:=CharSet.Ansi, SetLastError:=True, EntryPoint:="FlushViewOfFile")>
    Private Shared Function FlushViewOfFile(ByVal lpBaseAddress As IntPtr,
                                            ByVal dwNumberOfBytesToFlush As UInt32) As Boolean
    End Function

    ''' <summary>
    ''' CopyMemory
    ''' </summary>
    <DllImport("kernel32.dll", CharSet:=CharSet.Ansi, SetLastError:=True, EntryPoint:="RtlMoveMemory")>
    Private Shared Sub CopyMemory(ByVal destination As IntPtr, ByVal source As IntPtr, ByVal length As UInteger)
    End Sub

    ''' <summary>
    ''' CloseHandle
    ''' </summary>
    <DllImport("kernel32.dll", CharSet:=CharSet.Ansi, SetLastError:=True, EntryPoint:="CloseHandle")>
    Private Shared Function CloseHandle(ByVal handle As IntPtr) As Boolean
    End Function
#End Region

#Region "internal methods"
    ''' <summary>
    ''' ファイルマップを生成する
    ''' </summary>
    Friend Function MakeFileMap(ByVal fileMapName As String, ByRef hFileMap As IntPtr, ByRef lpFileMap As IntPtr, Optional ByRef errMsg As String = "") As Boolean
        Try
            Dim lpData As New typABTaskMemmapInfo
            Dim cnt As Integer = 0
            Do
                ' The plain name is tried first, then the same name in the Global\ namespace,
                ' which holds sections created for all sessions.
                hFileMap = OpenFileMapping(FILE_MAP_ALL_ACCESS, False, fileMapName)
                If (hFileMap <> IntPtr.Zero) Then
                    Exit Do
                End If
                hFileMap = OpenFileMapping(FILE_MAP_ALL_ACCESS, False, "Global\" & fileMapName)
                If (hFileMap <> IntPtr.Zero) Then
                    Exit Do
                End If
                ' Each round in which both opens fail sleeps one second and then increments cnt.
                ' The function gives up when cnt reaches 11, after eleven rounds and about eleven
                ' seconds of waiting.
                Threading.Thread.Sleep(1000)
                cnt += 1
                If (cnt > 10) Then
                    errMsg = "AGENT モニター用共有メモリが存在しないか、アクセス不可"
                    Return False
                End If
            Loop
            ' Offset 0 and length 0 map the entire section, so the view starts at the same first
            ' byte that the Get methods read from.
            lpFileMap = MapViewOfFile(hFileMap, FILE_MAP_ALL_ACCESS, 0, 0, 0)
            ' On this path errMsg is left unchanged and hFileMap still holds the handle that was
            ' opened.
            If (lpFileMap = IntPtr.Zero) Then
                Return False
            End If
            Return True
        Catch ex As Exception
            ' Any exception becomes a False result with its message in errMsg, so callers never
            ' see it thrown.
            errMsg = ex.Message
            Return False
        End Try

    End Function

    ''' <summary>
    ''' ファイルマップをクローズする
    ''' </summary>
    Friend Function CloseFileMap(ByRef hFileMap As IntPtr, ByRef lpFileMap As IntPtr, Optional ByRef errMsg As String = "") As Boolean
        Try
            Dim fHandle As Boolean
            ' AndAlso skips CloseHandle when the handle is already zero, so a repeated call does
            ' not close it again. The handle is zeroed only after a successful close.
            fHandle = If((hFileMap <> IntPtr.Zero) AndAlso CloseHandle(hFileMap), 1, 0)
            If (fHandle) Then hFileMap = IntPtr.Zero
            ' lpFileMap is cleared only when unmapping succeeds. After a failed call it still
            ' holds the address, so the view can be released later.
            If (Not UnmapViewOfFile(lpFileMap)) Then
                ' A failed unmap returns False without setting errMsg, even if the handle was
                ' already closed above.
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
    ''' モニター用共有メモリから親プロセスの情報をコピー
    ''' </summary>
    Friend Function GetFileMapDataParent(ByRef lpData As typABTaskMemmapInfo, ByVal lpFileMap As IntPtr, Optional ByRef errMsg As String = "") As Integer
        Try
            ' A zero view address means MakeFileMap was not called or failed. The result -1 covers
            ' both that case and exceptions.
            If (lpFileMap = IntPtr.Zero) Then
                Return -1
            End If
            ' The view is copied into a private unmanaged buffer of exactly SizeOf bytes, and only
            ' that snapshot is converted to the structure, rather than reading fields from the
            ' shared view directly.
            Dim mapdata As IntPtr = Marshal.AllocHGlobal(Marshal.SizeOf(lpData))
            Marshal.StructureToPtr(lpData, mapdata, True)
            CopyMemory(mapdata, lpFileMap, CUInt(Marshal.SizeOf(lpData)))
            lpData = CType(Marshal.PtrToStructure(mapdata, GetType(typABTaskMemmapInfo)), typABTaskMemmapInfo)
            If (mapdata <> IntPtr.Zero) Then
                Marshal.FreeHGlobal(mapdata)
            End If
            ' On success the result is the number of bytes copied, which is 36 for this structure.
            Return Marshal.SizeOf(lpData)

        Catch ex As Exception
            errMsg = ex.Message
            Return -1
        End Try
    End Function

    ''' <summary>
    ''' モニター用共有メモリから子プロセスの情報をコピー
    ''' </summary>
    Friend Function GetFileMapDataChild(ByRef lpData As typMonitorLogInfo, ByVal lpFileMap As IntPtr, Optional ByRef errMsg As String = "") As Integer
        Try
            If (lpFileMap = IntPtr.Zero) Then
                Return -1
            End If
            ' Follows the same snapshot pattern as GetFileMapDataParent, but here SizeOf covers
            ' idx, the embedded message, the counters and the eight lastWrite bytes.
            Dim mapdata As IntPtr = Marshal.AllocHGlobal(Marshal.SizeOf(lpData))
            Marshal.StructureToPtr(lpData, mapdata, True)
            CopyMemory(mapdata, lpFileMap, CUInt(Marshal.SizeOf(lpData)))
            lpData = CType(Marshal.PtrToStructure(mapdata, GetType(typMonitorLogInfo)), typMonitorLogInfo)
            If (mapdata <> IntPtr.Zero) Then
                Marshal.FreeHGlobal(mapdata)
            End If
            ' Returns the byte count of typMonitorLogInfo, so a caller can compare the result with
            ' -1 to detect failure.
            Return Marshal.SizeOf(lpData)

        Catch ex As Exception
            errMsg = ex.Message
            Return -1
        End Try
    End Function

#End Region
End Class
