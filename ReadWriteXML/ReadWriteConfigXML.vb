' Loads and saves a backup program's configuration file, AirBack.xml. Read turns the <setting>
' element into a clsSettingMain and each <backup> element into a clsSeparateFile (the destination)
' plus a clsSeparateSettings holding that destination's clsSetting tasks; Write emits the same
' element names again. The constructor sets three Shared fields (_SetPath, _LogPath, _eMode) that
' the nested Initialize methods read, so an instance must exist before settings objects are
' initialized. The edition decides whether encryption, compression and pass phrase are kept per
' task or per destination. When Read replaces a task with a duplicate source path, it rewrites the
' main file and a copy inside each destination.
Imports CommonVB.CommonFunc
Imports AccessLog
Imports System.IO
Imports System.Xml
Imports System.Windows.Forms

Partial Public Class ReadWriteConfigXML
    ''' <summary>
    ''' Edition codes. The number stored in &lt;edition&gt; is compared against these members, and
    ''' ForFS, LBFileBackup3Server and PlusServer are the three that switch crypt, compress, pass
    ''' phrase and script handling to per-task mode.
    ''' </summary>
    Public Enum enmMode
        ForPC = 0
        ForFS = 1
        ForMSSQL = 2
        ForMail = 3
        Personal = 4
        LBFileBackup3Server = 5
        Cloud = 6
        PCPlus = 7
        PlusServer = 8
        FB4Pro = 9
    End Enum
    ''' <summary>
    ''' Only Read assigns this, and only to True, so once a file with one of the three per-task
    ''' editions is read, the flag stays True for the rest of this instance's life.
    ''' </summary>
    Private _isTypeFS As Boolean = False
    ''' <summary>
    ''' Shared and lower-cased by the constructor. clsSettingMain.Initialize adds it to the rejected
    ''' folders when it is not empty. The most recently constructed instance therefore decides the
    ''' value for every settings object created afterwards.
    ''' </summary>
    Private Shared _SetPath As String = ""
    Private Shared _LogPath As String = ""
    ''' <summary>
    ''' File patterns that clsSettingMain.Initialize lower-cases into RejectExtName. Because the
    ''' field is Shared, every instance uses the same defaults.
    ''' </summary>
    Private Shared _RejectFiles() As String = {"*.lnk", "~$*.*", "~*.tmp", "*.laccdb", "*.ldb", "*.part", "~lock.*.od?#", "~tmp*.*", "ppt*.tmp"}
    ''' <summary>
    ''' Four slots. The setter below replaces this array only with a complete set of values.
    ''' </summary>
    Private _LicenceKey() As String = {"", "", "", ""}
    Public WriteOnly Property LicenceKey() As String()
        Set(ByVal value As String())

            ' A Nothing array, an array shorter than four, or any empty entry among the first four
            ' returns early, so the previous key stays in place.
            If value Is Nothing = True Then
                Exit Property
            End If

            If value.Length < 4 Then Exit Property

            If value(0) = "" Or value(1) = "" Or value(2) = "" Or value(3) = "" Then
                '値が取得できていない
                Exit Property
            End If

            ' Stores the caller's array reference. Any later change the caller makes to that array
            ' is therefore visible here.
            _LicenceKey = value
        End Set
    End Property


    ''' <summary>
    ''' Shared edition. The constructor sets it, and so does every call to
    ''' clsSeparateSettings.Initialize. clsSettingMain.Initialize copies it into Edition, and
    ''' clsSeparateSettings.CloneCopy passes it on.
    ''' </summary>
    Private Shared _eMode As enmMode = enmMode.ForPC
    ''' <summary>
    ''' Optional logger. Every use in this class first checks it for Nothing, so running without a
    ''' logger only drops the log lines.
    ''' </summary>
    Private _Log As AccessLog.AccessLog = Nothing

    ''' <summary>
    ''' Lower-casing the paths lets them be compared directly with the lower-cased reject folder
    ''' entries built by Initialize. The constructor must run before any Initialize call for these
    ''' paths to be included.
    ''' </summary>
    Public Sub New(ByVal SetPath As String, ByVal LogPath As String, ByVal eMode As enmMode, Optional ByVal _logObj As AccessLog.AccessLog = Nothing)
        _SetPath = SetPath.ToLower
        _LogPath = LogPath.ToLower
        _eMode = eMode
        _Log = _logObj
    End Sub

    ''' <summary>
    ''' Builds fresh objects from SettingPath\AirBack.xml and hands them back through the ByRef
    ''' parameters only after the whole file has been parsed; tSettingsSeparate is assigned only
    ''' when IsReadSeparate is True. A missing file returns False with a message. Any exception
    ''' returns False with the message and the method name in errMsg.
    ''' </summary>
    Public Function Read(ByVal SettingPath As String, ByRef tSettingMain As clsSettingMain, ByRef tSettingsSeparate() As clsSeparateSettings, ByRef errMsg As String, Optional ByVal IsReadSeparate As Boolean = True) As Boolean
        Try
            ' Set when a task replaces an earlier task of the same destination that has the same
            ' source path. It triggers the rewrite of the files at the end.
            Dim isMerge As Boolean = False
            Dim tMain As New clsSettingMain
            Dim tSepFile As New clsSeparateFile
            ' Collects the values of the current <backup> element. It is appended to
            ' tMain.tSeparateFile only after that element's children are done.
            Dim tSepFileBuff As New clsSeparateFile
            ' Stays Nothing when the file has no <backup> element, and in that case Nothing is
            ' what the caller receives.
            Dim tSeparate() As clsSeparateSettings = Nothing
            ' Values whose elements are absent or skipped keep these defaults, including the
            ' default reject lists and the edition taken from the shared _eMode.
            tMain.Initialize()

            If File.Exists(Path.Combine(SettingPath, "AirBack.xml")) = False Then
                errMsg = "設定ファイルがない：" & Path.Combine(SettingPath, "AirBack.xml")
                Return False
            End If

            Dim xmlDoc As XmlDocument = Nothing
            xmlDoc = New XmlDocument
            ' With no resolver, the loader does not fetch external DTDs or entities referenced by
            ' the file.
            xmlDoc.XmlResolver = Nothing
            xmlDoc.Load(Path.Combine(SettingPath, "AirBack.xml"))
            Dim root As XmlElement = xmlDoc.DocumentElement
            If root Is Nothing = True Then
                Return False
            End If

            ' GetElementsByTagName searches every descendant, so the root name is never checked.
            ' If several <setting> blocks exist, later values overwrite earlier ones. This loop
            ' finishes before any <backup> element is read, whatever their order in the file.
            Dim settingList As XmlNodeList = root.GetElementsByTagName("setting")
            For Each settingElem As XmlElement In settingList
                ' Each child is cast to XmlElement, so a <setting> block holding a comment or
                ' stray text raises an exception that ends in the Catch.
                For Each elem As XmlElement In settingElem
                    Select Case elem.Name
                        ' Elements read through elem.FirstChild.Value without a Nothing check must
                        ' contain text; an empty one throws and Read fails. Only the branches
                        ' guarded by a FirstChild check may be left empty.
                        Case "edition"
                            tMain.Edition = CUShort(elem.FirstChild.Value)
                            ' Fixes the routing used later by crypt, compress, cryptPhrase and the
                            ' script_* elements of every task.
                            If tMain.Edition = enmMode.ForFS Or tMain.Edition = enmMode.LBFileBackup3Server Or tMain.Edition = enmMode.PlusServer Then
                                _isTypeFS = True
                            End If
                        Case "maxLogNo"
                            ' Highest log number used so far. Write continues numbering empty log
                            ' prefixes from it.
                            tMain.MaxLogNo = CInt(elem.FirstChild.Value)
                        Case "loglevel"
                            tMain.LogLevel = CUShort(elem.FirstChild.Value)
                        Case "logsavedays"
                            ' CUShort limits the value to 0 to 65535 even though SaveLogInterval
                            ' is UInt32. For example, "70000" overflows and the whole Read fails.
                            tMain.SaveLogInterval = CUShort(elem.FirstChild.Value)
                        Case "compareOption"
                            tMain.CompareOption = CUShort(elem.FirstChild.Value)
                        Case "exceptHidefile"
                            ' ChangeStrToBool treats only "0" as False, so "1", "true" and "yes"
                            ' all give True.
                            tMain.IsRejectHideFile = ChangeStrToBool(elem.FirstChild.Value)
                        Case "exceptExt"
                            If elem.FirstChild Is Nothing = False Then
                                ' DivideData clears the list first, so a non-empty element
                                ' replaces the default reject list rather than adding to it.
                                DivideData(elem.FirstChild.Value, tMain.RejectExtName)
                            End If
                        Case "exceptFolder"
                            If elem.FirstChild Is Nothing = False Then
                                DivideData(elem.FirstChild.Value, tMain.RejectFolderName)
                            End If
                        Case "genFreeProceed"
                            ' The element holds the opposite value: "1" gives IsOneGeneration
                            ' False and "0" gives True.
                            tMain.IsOneGeneration = Not ChangeStrToBool(elem.FirstChild.Value)
                        Case "backupSpeed"
                            tMain.BackupSpeed = CUShort(elem.FirstChild.Value)
                        Case "backupSpeedAC"
                            tMain.BackupSpeedAC = CUShort(elem.FirstChild.Value)
                        Case "backupACSchedule"
                            ' Only the exact text "0" turns the schedule off; any other text turns
                            ' it on.
                            If elem.FirstChild.Value.ToString = "0" Then
                                tMain.backupACSchedule = False
                            Else
                                tMain.backupACSchedule = True
                            End If
                        Case "backupACFirstAct"
                            tMain.backupACFirstAct = CUShort(elem.FirstChild.Value)
                        Case "backupACFromPreviousEnd"
                            tMain.backupACFromPreviousEnd = CUShort(elem.FirstChild.Value)
                        Case "backupACScheduleWeekday"
                            If elem.FirstChild Is Nothing = False Then
                                ' An empty element keeps the Initialize default 0.
                                tMain.backupACScheduleWeekday = CUShort(elem.FirstChild.Value)
                            End If
                        Case "backupACScheduleTime"
                            If elem.FirstChild Is Nothing = False Then
                                ' Kept as text exactly as stored. An empty element leaves the
                                ' default "00:00".
                                tMain.backupACScheduleTime = elem.FirstChild.Value.ToString
                            End If
                        Case "periodicDelete"
                            If elem.FirstChild.Value.ToString = "0" Then
                                tMain.periodicDelete = False
                            Else
                                tMain.periodicDelete = True
                            End If
                        Case "periodicDeleteWeekday"
                            If elem.FirstChild Is Nothing = False Then
                                tMain.periodicDeleteWeekday = CUShort(elem.FirstChild.Value)
                            End If
                        Case "periodicDeleteTime"
                            If elem.FirstChild Is Nothing = False Then
                                tMain.periodicDeleteTime = elem.FirstChild.Value.ToString
                            End If
                        Case "trackingDriveLetter"
                            tMain.trackingDriveLetter = CUShort(elem.FirstChild.Value)
                        Case "debug"
                            tMain.IsDebug = ChangeStrToBool(elem.FirstChild.Value)
                        Case "totalupdate"
                            tMain.TotalUpdate = CInt(elem.FirstChild.Value)
                    End Select
                Next
            Next

            ' Each <backup> element produces slot n of tSeparate and entry n of
            ' tMain.tSeparateFile. Write later pairs tSettingsSeparate(n) with tSeparateFile(n) by
            ' this shared index.
            Dim backupList As XmlNodeList = root.GetElementsByTagName("backup")
            For n As Integer = 0 To backupList.Count - 1
                If tSeparate Is Nothing Then
                    ' The first slot is created on demand because the array starts as Nothing.
                    ReDim tSeparate(0)
                Else
                    ' Grows the array by one slot. For a length of 2, ReDim Preserve (2) gives
                    ' three slots, and the new slot is index Length - 1 = 2.
                    ReDim Preserve tSeparate(tSeparate.Length)
                End If
                tSeparate(tSeparate.Length - 1) = New clsSeparateSettings
                ' For editions other than the three per-task ones, this adds the five fixed
                ' default tasks. GetKindIndex positions 0 to 4 point at them.
                tSeparate(tSeparate.Length - 1).Initialize(_eMode)
                tSepFile = New clsSeparateFile
                tSepFile.Initialize()
                ' Each destination starts from the defaults: enabled, not cloud, no compression or
                ' encryption, and an empty pass phrase.
                tSepFileBuff = tSepFile.CloneCopy
                Dim backupElem As XmlElement = CType(backupList.Item(n), XmlElement)
                For Each node As XmlNode In backupElem
                    Select Case node.Name
                        Case "dst"
                            tSepFileBuff.BackupToFolder = node.FirstChild.Value
                        Case "enable"
                            ' Only the exact text "1" enables the destination, so "true" gives
                            ' False here even though ChangeStrToBool would give True.
                            If node.FirstChild.Value.ToString = "1" Then
                                tSepFileBuff.enable = True
                            Else
                                tSepFileBuff.enable = False
                            End If
                        Case "cloud"
                            If node.FirstChild.Value.ToString = "1" Then
                                tSepFileBuff.isCloud = True
                            Else
                                tSepFileBuff.isCloud = False
                            End If
                        Case "mediatype"
                            ' Codes 0 to 5 map to media types. Any other number leaves the default
                            ' Fixed set by Initialize.
                            Select Case CUShort(node.FirstChild.Value)
                                Case 0
                                    tSeparate(tSeparate.Length - 1).MediaType = enmMediaType.Removable
                                Case 1
                                    tSeparate(tSeparate.Length - 1).MediaType = enmMediaType.Fixed
                                Case 2
                                    tSeparate(tSeparate.Length - 1).MediaType = enmMediaType.Network
                                Case 3
                                    tSeparate(tSeparate.Length - 1).MediaType = enmMediaType.CDRom
                                Case 4
                                    tSeparate(tSeparate.Length - 1).MediaType = enmMediaType.Cloud
                                Case 5
                                    tSeparate(tSeparate.Length - 1).MediaType = enmMediaType.NAS
                            End Select
                        Case "fileversion"
                            ' Replaces the running executable's version that Initialize stored.
                            tSeparate(tSeparate.Length - 1).FileVersion = node.FirstChild.Value
                        Case "separateUpdate"
                            tSeparate(tSeparate.Length - 1).SeparateUpdate = CInt(node.FirstChild.Value)
                        Case Else
                            ' Any child that is not one of the names above or "task" is skipped,
                            ' and the scan goes on with the next sibling. That includes comment
                            ' nodes, whose name is "#comment".
                            If node.Name <> "task" Then
                                Continue For
                            End If
                            ' Holds the <src> code. Folder sources are rewritten to "LN" or "LD".
                            ' If no non-empty <src> child is seen, it stays "" and the task is
                            ' dropped after the loop.
                            Dim srcKind As String = ""
                            Dim tTask As New clsSetting
                            For Each taskElem As XmlElement In node
                                ' Empty children are skipped, so the task keeps its default or
                                ' copied value for that element. This loop also casts every child
                                ' to XmlElement.
                                If taskElem.FirstChild Is Nothing Then
                                    Continue For
                                End If
                                Select Case taskElem.Name
                                    Case "src"
                                        srcKind = taskElem.FirstChild.Value
                                        Select Case srcKind
                                            Case "DT", "MD", "MM", "MP", "MV"
                                                ' A fixed kind starts from a copy of that kind's
                                                ' default task at its GetKindIndex position, so any
                                                ' value that follows in the file refines the
                                                ' default. Values set by elements that came before
                                                ' <src> are lost here, just as they are by the
                                                ' Initialize calls below.
                                                tTask = tSeparate(tSeparate.Length - 1).tSetting(GetKindIndex(srcKind)).CloneCopy
                                            Case "OE"
                                                tTask.Initialize(enmBackupKind.OE)
                                            Case "OL"
                                                tTask.Initialize(enmBackupKind.OL)
                                            Case "TB"
                                                tTask.Initialize(enmBackupKind.TB)
                                            Case "WM"
                                                tTask.Initialize(enmBackupKind.WM)
                                            Case "WL"
                                                tTask.Initialize(enmBackupKind.WL)
                                            Case "BK"
                                                tTask.Initialize(enmBackupKind.BK)
                                            Case "IE"
                                                tTask.Initialize(enmBackupKind.IE)
                                            Case "FF"
                                                tTask.Initialize(enmBackupKind.FF)
                                            Case "GC"
                                                tTask.Initialize(enmBackupKind.GC)
                                            Case "EG"
                                                tTask.Initialize(enmBackupKind.EG)
                                            Case "SF"
                                                tTask.Initialize(enmBackupKind.SF)
                                            Case Else
                                                ' Any unknown code is treated as a folder path and
                                                ' initialized as LD.
                                                tTask.Initialize(enmBackupKind.LD)
                                        End Select
                                        Select Case srcKind
                                            Case "DT"
                                                ' For the five fixed kinds, the path always comes
                                                ' from the current user's special folders, never
                                                ' from the file.
                                                tTask.BackupObject = Environment.GetFolderPath(System.Environment.SpecialFolder.DesktopDirectory)
                                            Case "MD"
                                                tTask.BackupObject = Environment.GetFolderPath(System.Environment.SpecialFolder.Personal)
                                            Case "MM"
                                                tTask.BackupObject = Environment.GetFolderPath(System.Environment.SpecialFolder.MyMusic)
                                            Case "MP"
                                                tTask.BackupObject = Environment.GetFolderPath(System.Environment.SpecialFolder.MyPictures)
                                            Case "MV"
                                                tTask.BackupObject = Path.Combine(Path.GetDirectoryName(Environment.GetFolderPath(System.Environment.SpecialFolder.DesktopDirectory)), "videos")
                                            Case "OE", "OL", "TB", "WM", "WL", "BK"
                                                ' Here the <src> text is the code itself, so
                                                ' BackupObject becomes for example "OE", the same
                                                ' value Initialize assigns.
                                                tTask.BackupObject = taskElem.FirstChild.Value
                                            Case "IE", "FF", "GC", "EG"
                                                tTask.BackupObject = taskElem.FirstChild.Value
                                            Case "SF"
                                                tTask.BackupObject = taskElem.FirstChild.Value
                                            Case Else
                                                ' Text such as "<Data>\x" is passed to
                                                ' GetSharePathForAirBack and marked myShare.
                                                ' ChangeSettingToSrc writes that form back for
                                                ' myShare tasks. And evaluates both tests, but both
                                                ' are safe on any non-null string.
                                                If taskElem.FirstChild.Value.StartsWith("<") And taskElem.FirstChild.Value.IndexOf(">") >= 0 Then
                                                    tTask.BackupObject = GetSharePathForAirBack(taskElem.FirstChild.Value)
                                                    tTask.myShare = True
                                                Else
                                                    tTask.BackupObject = taskElem.FirstChild.Value
                                                    tTask.myShare = False
                                                End If
                                                ' LN and LD only route the task into the duplicate
                                                ' check below. They are never stored, because the
                                                ' kind was already set by Initialize(LD).
                                                If tTask.BackupObject.StartsWith("\\") Then
                                                    srcKind = "LN"
                                                Else
                                                    srcKind = "LD"
                                                End If
                                        End Select
                                        ' A bare drive such as "D:" becomes "D:\". This lets it
                                        ' match an existing "d:\" task in the duplicate check and
                                        ' makes it the drive root rather than the current
                                        ' directory on that drive.
                                        If tTask.BackupObject.Length = 2 AndAlso tTask.BackupObject.EndsWith(":") Then
                                            tTask.BackupObject = tTask.BackupObject & "\"
                                        End If
                                        ' Cleared so that only an explicit <logfilePrefix> keeps a
                                        ' number. Otherwise, Write's ReEditLogPrefix assigns the
                                        ' next free one.
                                        tTask.logPrefix = ""
                                    Case "networkdrive"
                                        ' Must follow <src>, because it rewrites the BackupObject
                                        ' set there. If GetDriveNameFromUNC returned "Z:" with
                                        ' uncRoot "\\srv\share", then "\\srv\share\docs" would
                                        ' become "Z:\docs". When it returns "", the UNC path is
                                        ' kept.
                                        tTask.isNetworkDrive = ChangeStrToBool(taskElem.FirstChild.Value)
                                        If tTask.isNetworkDrive Then
                                            Dim uncRoot As String = ""
                                            Dim driveName As String = GetDriveNameFromUNC(tTask.BackupObject, uncRoot)
                                            If driveName <> "" Then
                                                tTask.BackupObject = driveName & tTask.BackupObject.Replace(uncRoot, "")
                                            End If
                                        End If
                                    Case "enable"
                                        tTask.IsDoAct = ChangeStrToBool(taskElem.FirstChild.Value)
                                    Case "logfilePrefix"
                                        tTask.logPrefix = taskElem.FirstChild.Value
                                    Case "rejectMailTrash"
                                        ' The element's text is never read. Its presence sets the
                                        ' flag only for mail codes and is ignored for every other
                                        ' source.
                                        Select Case srcKind
                                            Case "OE", "OL", "TB", "WM", "WL", "BK"
                                                tTask.IsRejectTrash = True
                                        End Select
                                    Case "cycle"
                                        ' Cycle numbers outside 0 to 3 fall back to RealTime.
                                        tTask.BackupMode = ChangeEnumBackupMode(CInt(taskElem.FirstChild.Value))
                                    Case "schedule"
                                        ' The Boolean result is ignored. A schedule that cannot be
                                        ' parsed leaves the task's previous SchduleMode and
                                        ' DayOfWeek unchanged.
                                        ConvertScheduleToSetting(taskElem.FirstChild.Value, tTask)
                                    Case "intervalHour"
                                        tTask.BackupInterval = CInt(taskElem.FirstChild.Value)
                                    Case "gen"
                                        ' CUShort rejects negative or very large generation
                                        ' counts: "-1" or "70000" makes Read fail.
                                        tTask.SaveGeneration = CUShort(taskElem.FirstChild.Value)
                                    Case "crypt"
                                        ' Outside the three per-task editions, every task of one
                                        ' destination writes the same destination field, so the
                                        ' last task's value wins. Write in turn copies that one
                                        ' value into every task.
                                        If _isTypeFS Then
                                            tTask.IsEncryption = ChangeStrToBool(taskElem.FirstChild.Value)
                                        Else
                                            tSepFileBuff.IsEncryption = ChangeStrToBool(taskElem.FirstChild.Value)
                                        End If
                                    Case "compress"
                                        If _isTypeFS Then
                                            tTask.IsCompress = ChangeStrToBool(taskElem.FirstChild.Value)
                                        Else
                                            tSepFileBuff.IsCompress = ChangeStrToBool(taskElem.FirstChild.Value)
                                        End If
                                    Case "cryptPhrase"
                                        If _isTypeFS Then
                                            tTask.PassPhrase = taskElem.FirstChild.Value
                                        Else
                                            tSepFileBuff.PassPhrase = taskElem.FirstChild.Value
                                        End If
                                    Case "vss"
                                        tTask.IsVSS = ChangeStrToBool(taskElem.FirstChild.Value)
                                    Case "syncdelete"
                                        ' Stored as a raw number. Values 0 to 2 correspond to the
                                        ' enmDeleteMode members.
                                        tTask.DeleteMode = CUShort(taskElem.FirstChild.Value)
                                    Case "ignoreSyncgendelete"
                                        tTask.IgnoreSyncGenDelete = CUShort(taskElem.FirstChild.Value)
                                    Case "exceptFiles"
                                        ' DivideData clears the list first, which also removes
                                        ' defaults that Initialize added, such as those for GC.
                                        DivideData(taskElem.FirstChild.Value, tTask.RejectFile)
                                    Case "exceptFolders"
                                        DivideData(taskElem.FirstChild.Value, tTask.RejectFolder)
                                    Case "script_domain"
                                        ' The script_* values are read only for the per-task
                                        ' editions and silently ignored for the others.
                                        If _isTypeFS Then
                                            tTask.scriptDomain = taskElem.FirstChild.Value
                                        End If
                                    Case "script_user"
                                        If _isTypeFS Then
                                            tTask.scriptUser = taskElem.FirstChild.Value
                                        End If
                                    Case "script_password"
                                        If _isTypeFS Then
                                            tTask.scriptPassword = taskElem.FirstChild.Value
                                        End If
                                    Case "script_preScriptpath"
                                        If _isTypeFS Then
                                            tTask.scriptPrePath = taskElem.FirstChild.Value
                                        End If
                                    Case "script_preScriptParam"
                                        If _isTypeFS Then
                                            tTask.scriptPreParam = taskElem.FirstChild.Value
                                        End If
                                    Case "script_postScriptpath"
                                        If _isTypeFS Then
                                            tTask.scriptPostPath = taskElem.FirstChild.Value
                                        End If
                                    Case "script_postScriptParam"
                                        If _isTypeFS Then
                                            tTask.scriptPostParam = taskElem.FirstChild.Value
                                        End If
                                End Select
                            Next

                            ' A fixed kind always overwrites its default slot instead of being
                            ' appended, so each of the five appears at most once.
                            If srcKind = "DT" Or srcKind = "MD" Or srcKind = "MM" Or srcKind = "MP" Or srcKind = "MV" Then
                                tSeparate(tSeparate.Length - 1).tSetting(GetKindIndex(srcKind)) = tTask.CloneCopy
                            ElseIf srcKind <> "" Then
                                Dim isExists As Boolean = False
                                Dim existsIndex As Integer = -1
                                For w As Integer = 0 To tSeparate(tSeparate.Length - 1).tSetting.Count - 1
                                    If tSeparate(tSeparate.Length - 1).tSetting(w).BackupObject.ToLower = tTask.BackupObject.ToLower Then
                                        isExists = True
                                        existsIndex = w
                                        Exit For
                                    End If
                                Next
                                If isExists Then
                                    tSeparate(tSeparate.Length - 1).tSetting(existsIndex) = tTask.CloneCopy
                                    isMerge = True
                                Else
                                    ' Stores tTask itself rather than a copy. This works because a
                                    ' new clsSetting is created for every <task>.
                                    tSeparate(tSeparate.Length - 1).AddSetting(tTask)
                                End If
                            End If
                    End Select
                Next
                ' Added only after all children are processed, which keeps tMain.tSeparateFile(n)
                ' aligned with tSeparate(n).
                tMain.AddSeparateFile(tSepFileBuff)
            Next

            ' The returned objects are the same ones the merge below passes to Write. Log prefixes
            ' and MaxLogNo numbered during that write therefore also appear in what the caller
            ' receives.
            tSettingMain = tMain
            If IsReadSeparate Then
                tSettingsSeparate = tSeparate
            End If
            If isMerge Then
                Dim isSuccess As Boolean = False
                ' Rewrites the main file without the replaced duplicates. On failure, Write
                ' overwrites errMsg, and the failure is only logged: Read still returns True.
                isSuccess = Write(SettingPath, tSettingMain, tSeparate, errMsg, False, -1)
                If _Log Is Nothing = False Then
                    If isSuccess Then
                        _Log.WriteLog(AccessLog.AccessLog.enmLogKind.OPERATION, Now, AccessLog.AccessLog.enmMessageLevel.INFORMATION, System.Reflection.MethodInfo.GetCurrentMethod.DeclaringType.Name, System.Reflection.MethodInfo.GetCurrentMethod.Name, 0, 0, 0, "", "バックアップ元設定に重複が見つかったので主設定をマージしました。", "", "")
                    Else
                        _Log.WriteLog(AccessLog.AccessLog.enmLogKind.OPERATION, Now, AccessLog.AccessLog.enmMessageLevel.INFORMATION, System.Reflection.MethodInfo.GetCurrentMethod.DeclaringType.Name, System.Reflection.MethodInfo.GetCurrentMethod.Name, 0, 0, 0, "", "バックアップ元設定に重複が見つかりましたが、主設定のマージに失敗しました。[" & errMsg & "]", "", "")
                    End If
                End If
                ' This loop uses the freshly read array, whether or not IsReadSeparate is True.
                For y As Integer = 0 To tSeparate.Length - 1
                    ' Writes each destination's own copy under its <dst> folder. A failure for one
                    ' destination is logged and the loop continues with the next. The later calls
                    ' see the prefixes and MaxLogNo already assigned by the first call.
                    isSuccess = Write(SettingPath, tSettingMain, tSeparate, errMsg, True, y)
                    If _Log Is Nothing = False Then
                        If isSuccess Then
                            _Log.WriteLog(AccessLog.AccessLog.enmLogKind.OPERATION, Now, AccessLog.AccessLog.enmMessageLevel.INFORMATION, System.Reflection.MethodInfo.GetCurrentMethod.DeclaringType.Name, System.Reflection.MethodInfo.GetCurrentMethod.Name, 0, 0, 0, "", "バックアップ元設定に重複が見つかったので、バックアップ先の設定更新しました。", "", "")
                        Else
                            _Log.WriteLog(AccessLog.AccessLog.enmLogKind.OPERATION, Now, AccessLog.AccessLog.enmMessageLevel.INFORMATION, System.Reflection.MethodInfo.GetCurrentMethod.DeclaringType.Name, System.Reflection.MethodInfo.GetCurrentMethod.Name, 0, 0, 0, "", "バックアップ元設定に重複が見つかりましたが、バックアップ先の設定更新に失敗しました。[" & errMsg & "]", "", "")
                        End If
                    End If
                Next
            End If
            Return True
        Catch ex As Exception
            ' Unlike Write, Read shows every exception in a modal message box before returning
            ' False.
            MessageBox.Show(ex.Message & vbCrLf & System.Reflection.MethodInfo.GetCurrentMethod.Name, "ReadWriteConfigXML", MessageBoxButtons.OK, MessageBoxIcon.Hand)
            errMsg = ex.Message & vbCrLf & System.Reflection.MethodInfo.GetCurrentMethod.Name
            Return False
        End Try
    End Function

    ''' <summary>
    ''' 設定ファイル(AirBack.xml)の書き込み。Read が読む形式で書く。
    ''' isSeparate = False: SettingPath\AirBack.xml に共通設定と全バックアップ先を書く。
    ''' isSeparate = True : バックアップ先 index の &lt;BackupToFolder&gt;\RI\&lt;ユーザー名&gt;\AirBack.xml に
    ''' 共通設定とそのバックアップ先だけを書く(読み込むとそのバックアップ先が tSeparateFile(0) になる)。
    ''' 空の logPrefix は先に MaxLogNo の次から採番される(ReEditLogPrefix)。
    ''' </summary>
    Public Function Write(ByVal SettingPath As String, ByVal tSettingMain As clsSettingMain, ByVal tSettingsSeparate() As clsSeparateSettings, ByRef errMsg As String, Optional ByVal isSeparate As Boolean = False, Optional ByVal index As Integer = -1) As Boolean
        ' Any exception, for example an index outside tSeparateFile when isSeparate is True,
        ' returns False with the message and the method name in errMsg.
        Try
            Dim savePath As String = SettingPath
            If isSeparate Then
                ' The per-destination copy goes into the RI folder, then into a folder named after
                ' the current Windows user, under that destination's BackupToFolder. Index must
                ' therefore be a valid position when isSeparate is True.
                savePath = Path.Combine(Path.Combine(tSettingMain.tSeparateFile(index).BackupToFolder, "RI"), Environment.UserName)
            End If
            If Directory.Exists(savePath) = False Then
                Directory.CreateDirectory(savePath)
            End If

            'logPrefix の採番
            Dim recMax As Integer = tSettingMain.MaxLogNo
            ' Numbering changes the caller's task objects and tSettingMain.MaxLogNo before the
            ' file is written. Those changes stay even if the save below fails. For example, with
            ' MaxLogNo 7 and two empty prefixes, the prefixes become "00008" and "00009", and
            ' MaxLogNo becomes 9.
            If ReEditLogPrefix(tSettingsSeparate, recMax) = False Then
                errMsg = "ログファイル番号の採番に失敗：" & Path.Combine(savePath, "AirBack.xml")
                Return False
            End If
            tSettingMain.MaxLogNo = recMax

            ' Read keeps encryption, compression and pass phrase per task only for these editions;
            ' the others keep them per destination.
            Dim isTypeFS As Boolean = (tSettingMain.Edition = enmMode.ForFS Or tSettingMain.Edition = enmMode.LBFileBackup3Server Or tSettingMain.Edition = enmMode.PlusServer)

            Dim xmlDoc As New XmlDocument
            ' The declaration records UTF-8, and XmlDocument.Save encodes the file to match.
            xmlDoc.AppendChild(xmlDoc.CreateXmlDeclaration("1.0", "utf-8", Nothing))
            ' Read never checks the root name, because it finds <setting> and <backup> by tag
            ' anywhere in the document.
            Dim root As XmlElement = xmlDoc.CreateElement("AirBack")
            xmlDoc.AppendChild(root)

            '共通設定
            Dim settingElem As XmlElement = xmlDoc.CreateElement("setting")
            root.AppendChild(settingElem)
            With tSettingMain
                ' Written as a plain number, so Read's CUShort and its comparison with enmMode get
                ' the same code back.
                AppendElement(settingElem, "edition", .Edition.ToString)
                AppendElement(settingElem, "maxLogNo", .MaxLogNo.ToString)
                AppendElement(settingElem, "loglevel", .LogLevel.ToString)
                AppendElement(settingElem, "logsavedays", .SaveLogInterval.ToString)
                AppendElement(settingElem, "compareOption", .CompareOption.ToString)
                AppendElement(settingElem, "exceptHidefile", ChangeBoolToStr(.IsRejectHideFile))
                ' An empty list is written as an empty element. Read skips empty elements, so
                ' after a reload the list holds the Initialize defaults rather than nothing.
                AppendElement(settingElem, "exceptExt", CombineStrWithComma(.RejectExtName))
                AppendElement(settingElem, "exceptFolder", CombineStrWithComma(.RejectFolderName))
                ' 反転して保存する("0" = 1世代)
                AppendElement(settingElem, "genFreeProceed", ChangeBoolToStr(Not .IsOneGeneration))
                AppendElement(settingElem, "backupSpeed", .BackupSpeed.ToString)
                AppendElement(settingElem, "backupSpeedAC", .BackupSpeedAC.ToString)
                AppendElement(settingElem, "backupACSchedule", ChangeBoolToStr(.backupACSchedule))
                AppendElement(settingElem, "backupACFirstAct", .backupACFirstAct.ToString)
                AppendElement(settingElem, "backupACFromPreviousEnd", .backupACFromPreviousEnd.ToString)
                AppendElement(settingElem, "backupACScheduleWeekday", .backupACScheduleWeekday.ToString)
                AppendElement(settingElem, "backupACScheduleTime", .backupACScheduleTime)
                AppendElement(settingElem, "periodicDelete", ChangeBoolToStr(.periodicDelete))
                AppendElement(settingElem, "periodicDeleteWeekday", .periodicDeleteWeekday.ToString)
                AppendElement(settingElem, "periodicDeleteTime", .periodicDeleteTime)
                AppendElement(settingElem, "trackingDriveLetter", .trackingDriveLetter.ToString)
                AppendElement(settingElem, "debug", ChangeBoolToStr(.IsDebug))
                AppendElement(settingElem, "totalupdate", .TotalUpdate.ToString)
            End With

            'バックアップ先
            For n As Integer = 0 To tSettingMain.tSeparateFile.Count - 1
                ' In per-destination mode, only the chosen destination is written, so reading that
                ' file yields it at position 0.
                If isSeparate AndAlso n <> index Then
                    Continue For
                End If
                Dim tSepFile As clsSeparateFile = tSettingMain.tSeparateFile(n)
                Dim backupElem As XmlElement = xmlDoc.CreateElement("backup")
                root.AppendChild(backupElem)
                AppendElement(backupElem, "dst", tSepFile.BackupToFolder)
                AppendElement(backupElem, "enable", ChangeBoolToStr(tSepFile.enable))
                AppendElement(backupElem, "cloud", ChangeBoolToStr(tSepFile.isCloud))
                ' The enum values are the stored codes 0 to 5 that Read maps back.
                AppendElement(backupElem, "mediatype", CInt(tSettingsSeparate(n).MediaType).ToString)
                AppendElement(backupElem, "fileversion", tSettingsSeparate(n).FileVersion)
                AppendElement(backupElem, "separateUpdate", tSettingsSeparate(n).SeparateUpdate.ToString)
                For Each tTask As clsSetting In tSettingsSeparate(n).tSetting
                    Dim taskElem As XmlElement = xmlDoc.CreateElement("task")
                    backupElem.AppendChild(taskElem)
                    ' <src> comes first: Read resets the task from it.
                    AppendElement(taskElem, "src", ChangeSettingToSrc(tTask))
                    AppendElement(taskElem, "networkdrive", ChangeBoolToStr(tTask.isNetworkDrive))
                    AppendElement(taskElem, "enable", ChangeBoolToStr(tTask.IsDoAct))
                    ' ReEditLogPrefix has run already, so this is never empty unless numbering was
                    ' skipped because the array was Nothing.
                    AppendElement(taskElem, "logfilePrefix", tTask.logPrefix)
                    Select Case tTask.BackupKind
                        Case enmBackupKind.OE, enmBackupKind.OL, enmBackupKind.TB, enmBackupKind.WM, enmBackupKind.WL, enmBackupKind.BK
                            ' Read sets the flag from the element's presence, for the mail kinds only.
                            If tTask.IsRejectTrash Then
                                AppendElement(taskElem, "rejectMailTrash", "1")
                            End If
                    End Select
                    ' cycle 0 to 3 is the enum value (ChangeEnumBackupMode).
                    AppendElement(taskElem, "cycle", CInt(tTask.BackupMode).ToString)
                    ' Mode 0 gives an empty element, which Read skips, so the task keeps the
                    ' default mode 0 with seven empty day lists.
                    AppendElement(taskElem, "schedule", ConvertSettingToSchedule(tTask))
                    AppendElement(taskElem, "intervalHour", tTask.BackupInterval.ToString)
                    AppendElement(taskElem, "gen", tTask.SaveGeneration.ToString)
                    ' Per-task values are written only for the three per-task editions. Otherwise
                    ' every task of the destination carries the destination's values, which Read
                    ' folds back into one clsSeparateFile.
                    If isTypeFS Then
                        AppendElement(taskElem, "crypt", ChangeBoolToStr(tTask.IsEncryption))
                        AppendElement(taskElem, "compress", ChangeBoolToStr(tTask.IsCompress))
                        AppendElement(taskElem, "cryptPhrase", tTask.PassPhrase)
                    Else
                        AppendElement(taskElem, "crypt", ChangeBoolToStr(tSepFile.IsEncryption))
                        AppendElement(taskElem, "compress", ChangeBoolToStr(tSepFile.IsCompress))
                        AppendElement(taskElem, "cryptPhrase", tSepFile.PassPhrase)
                    End If
                    AppendElement(taskElem, "vss", ChangeBoolToStr(tTask.IsVSS))
                    AppendElement(taskElem, "syncdelete", tTask.DeleteMode.ToString)
                    AppendElement(taskElem, "ignoreSyncgendelete", tTask.IgnoreSyncGenDelete.ToString)
                    AppendElement(taskElem, "exceptFiles", CombineStrWithComma(tTask.RejectFile))
                    AppendElement(taskElem, "exceptFolders", CombineStrWithComma(tTask.RejectFolder))
                    ' Script settings are written only where Read accepts them.
                    If isTypeFS Then
                        AppendElement(taskElem, "script_domain", tTask.scriptDomain)
                        AppendElement(taskElem, "script_user", tTask.scriptUser)
                        AppendElement(taskElem, "script_password", tTask.scriptPassword)
                        AppendElement(taskElem, "script_preScriptpath", tTask.scriptPrePath)
                        AppendElement(taskElem, "script_preScriptParam", tTask.scriptPreParam)
                        AppendElement(taskElem, "script_postScriptpath", tTask.scriptPostPath)
                        AppendElement(taskElem, "script_postScriptParam", tTask.scriptPostParam)
                    End If
                Next
            Next

            ' Overwrites any existing AirBack.xml in savePath.
            xmlDoc.Save(Path.Combine(savePath, "AirBack.xml"))
            ' Folder ACLs exist only on Windows; a failure is logged by AddAccessControlToFolder.
            If Environment.OSVersion.Platform = PlatformID.Win32NT Then
                AddAccessControlToFolder(savePath)
            End If
            Return True
        Catch ex As Exception
            errMsg = ex.Message & vbCrLf & System.Reflection.MethodInfo.GetCurrentMethod.Name
            Return False
        End Try
    End Function

    ''' <summary>
    ''' Public fields with no constructor logic. The lists stay Nothing until Initialize runs, so
    ''' create it with New and then call Initialize, as Read and CloneCopy do.
    ''' </summary>
    Public Class clsSettingMain
        Public IsUpdateProg As Boolean '主設定を上書きして更新について
        ''' <summary>
        ''' The last number given to an automatically assigned log prefix. ReEditLogPrefix continues
        ''' from it.
        ''' </summary>
        Public MaxLogNo As Integer
        Public Edition As UInt16
        Public LogLevel As UInt16
        ''' <summary>
        ''' Filled from &lt;logsavedays&gt;, where Read limits it to the UInt16 range.
        ''' </summary>
        Public SaveLogInterval As UInt32
        Public CompareOption As UInt16
        Public IsRejectHideFile As Boolean
        Public IsOneGeneration As Boolean
        Public BackupSpeed As UInt16
        Public BackupSpeedAC As UInt16
        Public backupACSchedule As Boolean
        Public backupACFirstAct As UInt16
        Public backupACFromPreviousEnd As UInt16
        Public backupACScheduleWeekday As UInt16
        Public backupACScheduleTime As String
        Public periodicDelete As Boolean
        Public periodicDeleteWeekday As UInt16
        Public periodicDeleteTime As String
        Public trackingDriveLetter As UInt16
        Public RejectExtName As List(Of String)
        Public RejectFolderName As List(Of String)
        ''' <summary>
        ''' One entry per &lt;backup&gt;, kept parallel to the clsSeparateSettings array that Read
        ''' returns and that Write takes.
        ''' </summary>
        Public tSeparateFile As List(Of clsSeparateFile)
        Public IsDebug As Boolean
        Public TotalUpdate As Integer

        ''' <summary>
        ''' Resets every field, creates new lists, and copies the shared edition, so the result
        ''' depends on the last constructor or clsSeparateSettings.Initialize call.
        ''' </summary>
        Public Sub Initialize()
            IsUpdateProg = True
            MaxLogNo = 0
            Edition = _eMode
            LogLevel = 3
            SaveLogInterval = 30
            CompareOption = 1
            IsRejectHideFile = True
            IsOneGeneration = False
            BackupSpeed = 3
            BackupSpeedAC = 2
            backupACSchedule = False
            backupACFirstAct = 5
            backupACFromPreviousEnd = 24
            backupACScheduleWeekday = 0
            backupACScheduleTime = "00:00"
            periodicDelete = False
            periodicDeleteWeekday = 0
            periodicDeleteTime = "00:00"
            trackingDriveLetter = 1
            RejectExtName = New List(Of String)
            RejectFolderName = New List(Of String)
            tSeparateFile = New List(Of clsSeparateFile)
            IsDebug = False
            TotalUpdate = 0

            RejectFolderName.Add(Environment.GetEnvironmentVariable("windir").ToLower)
            RejectFolderName.Add(Environment.GetFolderPath(Environment.SpecialFolder.ProgramFiles).ToLower)
            ' When Is64bitOS is True, removing " (x86)" adds the other program folder too. For
            ' example, "c:\program files (x86)" gives "c:\program files". If ProgramFiles has no "
            ' (x86)", the same path is added twice.
            If Is64bitOS() = True Then
                RejectFolderName.Add(Environment.GetFolderPath(Environment.SpecialFolder.ProgramFiles).ToLower.Replace(" (x86)", ""))
            End If
            ' The restore folder on the desktop is excluded by default. The whole path is
            ' lower-cased, like the other defaults.
            RejectFolderName.Add(Path.Combine(System.Environment.GetFolderPath(System.Environment.SpecialFolder.DesktopDirectory).ToLower, "AirBackリストア".ToLower))
            ' Empty paths are not added, so an empty string never enters the reject list.
            If _SetPath <> "" Then
                RejectFolderName.Add(_SetPath)
            End If
            If _LogPath <> "" Then
                RejectFolderName.Add(_LogPath)
            End If
            ' Each default pattern is lower-cased before being added.
            For i As Integer = 0 To _RejectFiles.Length - 1
                RejectExtName.Add(_RejectFiles(i).ToLower)
            Next

        End Sub

        ''' <summary>
        ''' Only RejectFolderName is touched: it is cleared and refilled with the same defaults as
        ''' Initialize. RejectExtName and tSeparateFile keep their contents.
        ''' </summary>
        Public Sub InitOnlySepareteFileAndRejectFolder()
            RejectFolderName.Clear()
            RejectFolderName.Add(Environment.GetEnvironmentVariable("windir").ToLower)
            RejectFolderName.Add(Environment.GetFolderPath(Environment.SpecialFolder.ProgramFiles).ToLower)
            If Is64bitOS() = True Then
                RejectFolderName.Add(Environment.GetFolderPath(Environment.SpecialFolder.ProgramFiles).ToLower.Replace(" (x86)", ""))
            End If
            RejectFolderName.Add(Path.Combine(System.Environment.GetFolderPath(System.Environment.SpecialFolder.DesktopDirectory).ToLower, "AirBackリストア".ToLower))
            If _SetPath <> "" Then
                RejectFolderName.Add(_SetPath)
            End If
            If _LogPath <> "" Then
                RejectFolderName.Add(_LogPath)
            End If
        End Sub

        ''' <summary>
        ''' Compares the lower-cased argument with the entries exactly as stored. Entries read from
        ''' the file keep their case, so a stored "D:\Data" does not match "d:\data", and a second
        ''' entry is added.
        ''' </summary>
        Public Sub AddRejectFolder(ByVal path As String)
            '重複チェック
            For i As Integer = 0 To RejectFolderName.Count - 1
                If RejectFolderName(i) = path.ToLower Then
                    Exit Sub
                End If
            Next
            RejectFolderName.Add(path.ToLower)
        End Sub

        ''' <summary>
        ''' The lists are new, so adding or removing items on the copy leaves the original
        ''' untouched. tSeparateFile, however, holds the same clsSeparateFile objects as the
        ''' original, because InsertRange copies references.
        ''' </summary>
        Public Function CloneCopy() As clsSettingMain
            Dim CloneData As New clsSettingMain
            CloneData.Initialize()
            With CloneData
                .IsUpdateProg = Me.IsUpdateProg
                .MaxLogNo = Me.MaxLogNo
                .Edition = Me.Edition
                .LogLevel = Me.LogLevel
                .SaveLogInterval = Me.SaveLogInterval
                .CompareOption = Me.CompareOption
                .IsRejectHideFile = Me.IsRejectHideFile
                .IsOneGeneration = Me.IsOneGeneration
                .BackupSpeed = Me.BackupSpeed
                .BackupSpeedAC = Me.BackupSpeedAC
                .backupACSchedule = Me.backupACSchedule
                .backupACFirstAct = Me.backupACFirstAct
                .backupACFromPreviousEnd = Me.backupACFromPreviousEnd
                .backupACScheduleWeekday = Me.backupACScheduleWeekday
                .backupACScheduleTime = Me.backupACScheduleTime
                .periodicDelete = Me.periodicDelete
                .periodicDeleteWeekday = Me.periodicDeleteWeekday
                .periodicDeleteTime = Me.periodicDeleteTime
                .trackingDriveLetter = Me.trackingDriveLetter
                ' Initialize filled the clone's lists with defaults, so they are cleared before
                ' the original's items are inserted.
                .RejectExtName.Clear()
                .RejectFolderName.Clear()
                .tSeparateFile.Clear()
                .RejectExtName.InsertRange(0, Me.RejectExtName)
                .RejectFolderName.InsertRange(0, Me.RejectFolderName)
                .tSeparateFile.InsertRange(0, Me.tSeparateFile)
                .IsDebug = Me.IsDebug
                .TotalUpdate = Me.TotalUpdate
            End With

            Return CloneData
        End Function

        Public Sub AddSeparateFile(ByVal tPara As clsSeparateFile)
            tSeparateFile.Add(tPara)
        End Sub

        Public Sub DelSeparateFile(ByVal Index As Integer)
            tSeparateFile.RemoveAt(Index)
        End Sub

        ''' <summary>
        ''' With isMediaCheck, only Edition is compared. Otherwise every field is compared, lists
        ''' are compared item by item in order, and destinations are compared through
        ''' clsSeparateFile.Compare.
        ''' </summary>
        Public Function Compare(ByVal tComp As clsSettingMain, Optional isMediaCheck As Boolean = False) As Boolean
            If isMediaCheck = True Then
                If tComp.Edition <> Me.Edition Then
                    Return False
                End If
            Else
                If tComp.IsUpdateProg <> Me.IsUpdateProg Then
                    Return False
                End If
                If tComp.MaxLogNo <> Me.MaxLogNo Then
                    Return False
                End If
                If tComp.Edition <> Me.Edition Then
                    Return False
                End If
                If tComp.LogLevel <> Me.LogLevel Then
                    Return False
                End If
                If tComp.SaveLogInterval <> Me.SaveLogInterval Then
                    Return False
                End If
                If tComp.CompareOption <> Me.CompareOption Then
                    Return False
                End If
                If tComp.IsRejectHideFile <> Me.IsRejectHideFile Then
                    Return False
                End If
                If tComp.IsOneGeneration <> Me.IsOneGeneration Then
                    Return False
                End If
                If tComp.BackupSpeed <> Me.BackupSpeed Then
                    Return False
                End If
                If tComp.BackupSpeedAC <> Me.BackupSpeedAC Then
                    Return False
                End If
                If tComp.backupACSchedule <> Me.backupACSchedule Then
                    Return False
                End If
                If tComp.backupACFirstAct <> Me.backupACFirstAct Then
                    Return False
                End If
                If tComp.backupACFromPreviousEnd <> Me.backupACFromPreviousEnd Then
                    Return False
                End If
                If tComp.backupACScheduleWeekday <> Me.backupACScheduleWeekday Then
                    Return False
                End If
                If tComp.backupACScheduleTime <> Me.backupACScheduleTime Then
                    Return False
                End If
                If tComp.periodicDelete <> Me.periodicDelete Then
                    Return False
                End If
                If tComp.periodicDeleteWeekday <> Me.periodicDeleteWeekday Then
                    Return False
                End If
                If tComp.periodicDeleteTime <> Me.periodicDeleteTime Then
                    Return False
                End If
                If tComp.trackingDriveLetter <> Me.trackingDriveLetter Then
                    Return False
                End If

                ' Order matters: {"a","b"} and {"b","a"} are unequal even though they hold the
                ' same items.
                If tComp.RejectExtName.Count <> Me.RejectExtName.Count Then
                    Return False
                End If
                For i As Integer = 0 To tComp.RejectExtName.Count - 1
                    If tComp.RejectExtName(i) <> Me.RejectExtName(i) Then
                        Return False
                    End If
                Next
                If tComp.RejectFolderName.Count <> Me.RejectFolderName.Count Then
                    Return False
                End If
                For i As Integer = 0 To tComp.RejectFolderName.Count - 1
                    If tComp.RejectFolderName(i) <> Me.RejectFolderName(i) Then
                        Return False
                    End If
                Next
                If isMediaCheck = False Then
                    If tComp.tSeparateFile.Count <> Me.tSeparateFile.Count Then
                        Return False
                    End If
                    For i As Integer = 0 To tComp.tSeparateFile.Count - 1
                        If tComp.tSeparateFile(i).Compare(Me.tSeparateFile(i)) = False Then
                            Return False
                        End If
                    Next
                    If tComp.IsDebug <> Me.IsDebug Then
                        Return False
                    End If
                    If tComp.TotalUpdate <> Me.TotalUpdate Then
                        Return False
                    End If
                End If
            End If
            Return True
        End Function
    End Class

    ''' <summary>
    ''' One backup destination. For editions other than the three per-task ones, it also holds the
    ''' encryption, compression and pass phrase shared by all of its tasks.
    ''' </summary>
    Public Class clsSeparateFile
        Public BackupToFolder As String
        Public enable As Boolean
        Public isCloud As Boolean
        Public IsCompress As Boolean
        Public IsEncryption As Boolean
        Public PassPhrase As String

        Public Sub Initialize()
            BackupToFolder = ""
            enable = True
            isCloud = False
            IsCompress = False
            IsEncryption = False
            PassPhrase = ""
        End Sub

        ''' <summary>
        ''' A complete field-by-field copy. All fields are value types or strings, so the clone
        ''' shares nothing that can change.
        ''' </summary>
        Public Function CloneCopy() As clsSeparateFile
            Dim CloneData As New clsSeparateFile
            CloneData.Initialize()
            With CloneData
                .BackupToFolder = Me.BackupToFolder
                .enable = Me.enable
                .isCloud = Me.isCloud
                .IsCompress = Me.IsCompress
                .IsEncryption = Me.IsEncryption
                .PassPhrase = Me.PassPhrase
            End With

            Return CloneData
        End Function

        ''' <summary>
        ''' All six fields are compared, and the strings case-sensitively, so "D:\Backup" and
        ''' "d:\backup" differ.
        ''' </summary>
        Public Function Compare(ByVal tComp As clsSeparateFile) As Boolean
            If tComp.BackupToFolder <> Me.BackupToFolder Then
                Return False
            End If
            If tComp.enable <> Me.enable Then
                Return False
            End If
            If tComp.isCloud <> Me.isCloud Then
                Return False
            End If
            If tComp.IsCompress <> Me.IsCompress Then
                Return False
            End If
            If tComp.IsEncryption <> Me.IsEncryption Then
                Return False
            End If
            If tComp.PassPhrase <> Me.PassPhrase Then
                Return False
            End If

            Return True
        End Function
    End Class

    ''' <summary>
    ''' The task list and metadata of one destination. The same index in the
    ''' clsSettingMain.tSeparateFile list holds that destination's clsSeparateFile.
    ''' </summary>
    Public Class clsSeparateSettings
        Public FileVersion As String
        Public SeparateUpdate As Integer
        Public MediaType As enmMediaType
        Public tSetting As List(Of clsSetting)

        ''' <summary>
        ''' Also overwrites the Shared _eMode. Calling it with no argument resets the edition to
        ''' ForPC for every clsSettingMain.Initialize and clsSeparateSettings.CloneCopy that
        ''' follows.
        ''' </summary>
        Public Sub Initialize(Optional ByVal eMode As enmMode = enmMode.ForPC)
            _eMode = eMode
            ' Records the version of the running executable's file, which Write stores in
            ' <fileversion>.
            Dim Version As FileVersionInfo = FileVersionInfo.GetVersionInfo(System.Reflection.Assembly.GetExecutingAssembly.Location)

            FileVersion = Version.FileVersion.ToString

            SeparateUpdate = 0

            MediaType = enmMediaType.Fixed
            tSetting = New List(Of clsSetting)
            ' Outside the three per-task editions, five fixed tasks are added in the order DT, MD,
            ' MM, MP, MV, which matches GetKindIndex 0 to 4. The per-task editions start with an
            ' empty list.
            If _eMode <> enmMode.ForFS And _eMode <> enmMode.LBFileBackup3Server And _eMode <> ReadWriteXML.ReadWriteConfigXML.enmMode.PlusServer Then
                Dim tSettingData As New clsSetting
                tSettingData.Initialize(enmBackupKind.DT)
                tSettingData.BackupObject = Environment.GetFolderPath(System.Environment.SpecialFolder.DesktopDirectory)
                tSettingData.logPrefix = ""
                ' Each default is added as a clone because tSettingData is reused for all five.
                ' Adding it directly would put the same object in the list five times.
                tSetting.Add(tSettingData.CloneCopy)
                tSettingData.Initialize(enmBackupKind.MD)
                tSettingData.BackupObject = Environment.GetFolderPath(System.Environment.SpecialFolder.Personal)
                tSettingData.logPrefix = ""
                tSetting.Add(tSettingData.CloneCopy)
                tSettingData.Initialize(enmBackupKind.MM)
                tSettingData.BackupObject = Environment.GetFolderPath(System.Environment.SpecialFolder.MyMusic)
                tSettingData.logPrefix = ""
                tSetting.Add(tSettingData.CloneCopy)
                tSettingData.Initialize(enmBackupKind.MP)
                tSettingData.BackupObject = Environment.GetFolderPath(System.Environment.SpecialFolder.MyPictures)
                tSettingData.logPrefix = ""
                tSetting.Add(tSettingData.CloneCopy)
                tSettingData.Initialize(enmBackupKind.MV)
                tSettingData.BackupObject = Path.Combine(Path.GetDirectoryName(Environment.GetFolderPath(System.Environment.SpecialFolder.DesktopDirectory)), "videos")
                tSettingData.logPrefix = ""
                tSetting.Add(tSettingData.CloneCopy)
            End If
        End Sub

        ''' <summary>
        ''' The shared _eMode, not this object's state, decides which defaults Initialize creates,
        ''' and those defaults are cleared right away. The copied list holds the same clsSetting
        ''' objects as the original.
        ''' </summary>
        Public Function CloneCopy() As clsSeparateSettings
            Dim CloneData As New clsSeparateSettings
            CloneData.Initialize(_eMode)
            With CloneData
                .FileVersion = Me.FileVersion
                .SeparateUpdate = Me.SeparateUpdate
                .MediaType = Me.MediaType
                .tSetting.Clear()
                If Me.tSetting Is Nothing = False Then
                    .tSetting.InsertRange(0, Me.tSetting)
                End If
            End With

            Return CloneData
        End Function

        Public Sub AddSetting(ByVal tPara As clsSetting)
            tSetting.Add(tPara)
        End Sub

        Public Sub DelSetting(ByVal Index As Integer)
            tSetting.RemoveAt(Index)
        End Sub

        ''' <summary>
        ''' Compares the key with the enum name, for example "DT", and removes only the first
        ''' match.
        ''' </summary>
        Public Sub DelSetting(ByVal key As String)
            ' Exit Sub right after RemoveAt keeps the loop from reading past the shortened list.
            For i As Integer = 0 To tSetting.Count - 1
                If key = tSetting(i).BackupKind.ToString Then
                    tSetting.RemoveAt(i)
                    Exit Sub
                End If
            Next
        End Sub

        ''' <summary>
        ''' With isMediaCheck, only MediaType is compared and the tasks are ignored. FileVersion is
        ''' never compared, so settings written by different program versions can compare equal.
        ''' </summary>
        Public Function Compare(ByVal tComp As clsSeparateSettings, Optional isMediaCheck As Boolean = False) As Boolean
            If isMediaCheck = True Then
                If tComp.MediaType <> Me.MediaType Then
                    Return False
                End If
            Else
                If tComp.SeparateUpdate <> Me.SeparateUpdate Then
                    Return False
                End If
                If tComp.MediaType <> Me.MediaType Then
                    Return False
                End If

                If tComp.tSetting.Count <> Me.tSetting.Count Then
                    Return False
                End If
                For i As Integer = 0 To tComp.tSetting.Count - 1
                    ' isMediaCheck is False in this branch, so every task gets the full
                    ' comparison.
                    If tComp.tSetting(i).Compare(Me.tSetting(i), isMediaCheck) = False Then
                        Return False
                    End If
                Next
            End If
            Return True
        End Function
    End Class

    ''' <summary>
    ''' One backup source, the unit that Read fills from each &lt;task&gt; element and Write emits
    ''' as one.
    ''' </summary>
    Public Class clsSetting
        '削除モード(DeleteMode の値)
        Public Enum enmDeleteMode As UInt16
            削除しない = 0
            すぐに処理を実行 = 1
            一定期間前を越えるバックアップデータが作成される度に削除処理を行う = 2
        End Enum
        ''' <summary>
        ''' Initialize sets this to the opposite of its isChild argument, so it is True by default.
        ''' </summary>
        Public isParent As Boolean
        Public logPrefixParent As String
        Public BackupKind As enmBackupKind
        Public IsDoAct As Boolean
        Public BackupObject As String
        Public myShare As Boolean
        Public isNetworkDrive As Boolean    'ネットワークドライブかどうか
        Public logPrefix As String
        Public IsRejectTrash As Boolean
        Public RejectFolder As List(Of String)
        Public RejectFile As List(Of String)
        Public BackupMode As enmBackupMode
        Public BackupInterval As Integer
        Public SaveGeneration As Integer
        Public DeleteMode As UInt16
        Public IgnoreSyncGenDelete As UInt16
        ''' <summary>
        ''' 0 means no schedule. ConvertSettingToSchedule then writes an empty &lt;schedule&gt;.
        ''' </summary>
        Public SchduleMode As Integer
        ''' <summary>
        ''' Seven lists, one per day number 0 to 6, each holding the strings given for that day in
        ''' &lt;schedule&gt;.
        ''' </summary>
        Public DayOfWeek() As List(Of String)
        Public scriptDomain As String
        Public scriptUser As String
        Public scriptPassword As String
        Public scriptPrePath As String
        Public scriptPreParam As String
        Public scriptPostPath As String
        Public scriptPostParam As String
        Public IsCompress As Boolean
        Public IsEncryption As Boolean
        Public PassPhrase As String
        Public IsVSS As Boolean
        ''' <summary>
        ''' Must run before the task is used, because it creates the lists and the DayOfWeek array.
        ''' Every field gets a default here.
        ''' </summary>
        Public Sub Initialize(ByVal eBackupKind As enmBackupKind, Optional ByVal isChild As Boolean = False)
            isParent = Not isChild
            logPrefixParent = ""
            BackupKind = eBackupKind
            IsDoAct = False
            BackupObject = ""
            myShare = False
            isNetworkDrive = False
            logPrefix = ""
            ' True by default, which is also the value an element-free task keeps after Read.
            IsRejectTrash = True
            RejectFolder = New List(Of String)
            RejectFile = New List(Of String)
            ' Only the GC kind starts with default reject folders and files. DivideData replaces
            ' them when the file lists its own.
            If BackupKind = enmBackupKind.GC Then
                RejectFolder.AddRange(New String() {"Cache", "Application"})
                RejectFile.AddRange(New String() {"Current Session", "Current Tabs", "LOCK"})
            End If
            Select Case BackupKind
                ' Browser and mail kinds default to Interval mode, with BackupObject set to the
                ' enum name (for example "GC"). Read overwrites that with the <src> text.
                Case enmBackupKind.OE, enmBackupKind.OL, enmBackupKind.TB, enmBackupKind.WM,
                        enmBackupKind.WL, enmBackupKind.BK, enmBackupKind.EG, enmBackupKind.IE,
                        enmBackupKind.GC, enmBackupKind.FF
                    BackupMode = enmBackupMode.Interval
                    BackupObject = eBackupKind.ToString
                Case Else
                    BackupMode = enmBackupMode.RealTime
            End Select
            BackupInterval = 3
            SaveGeneration = 3
            ' Matches enmDeleteMode value 1.
            DeleteMode = 1
            IgnoreSyncGenDelete = 0
            SchduleMode = 0
            ' ReDim with upper bound 6 gives seven entries, indexes 0 to 6.
            ReDim DayOfWeek(6)
            For i As Integer = 0 To DayOfWeek.Length - 1
                DayOfWeek(i) = New List(Of String)
            Next i
            scriptDomain = ""
            scriptUser = ""
            scriptPassword = ""
            scriptPrePath = ""
            scriptPreParam = ""
            scriptPostPath = ""
            scriptPostParam = ""
            IsCompress = False
            IsEncryption = False
            PassPhrase = ""
            IsVSS = False
        End Sub

        ''' <summary>
        ''' Initializing with the same kind creates the clone's lists before they are refilled. The
        ''' DayOfWeek copy assumes both arrays have seven entries, which is what Initialize and
        ''' ConvertScheduleToSetting create.
        ''' </summary>
        Public Function CloneCopy() As clsSetting
            Dim CloneData As New clsSetting
            CloneData.Initialize(BackupKind)
            With CloneData
                .isParent = Me.isParent
                .logPrefixParent = Me.logPrefixParent
                .BackupKind = Me.BackupKind
                .IsDoAct = Me.IsDoAct
                .BackupObject = Me.BackupObject
                .myShare = Me.myShare
                .isNetworkDrive = Me.isNetworkDrive
                .logPrefix = Me.logPrefix
                .IsRejectTrash = Me.IsRejectTrash
                ' Clearing first removes the defaults that Initialize just added for GC, so the
                ' clone's lists match the original exactly.
                .RejectFolder.Clear()
                .RejectFile.Clear()
                .RejectFolder.InsertRange(0, Me.RejectFolder)
                .RejectFile.InsertRange(0, Me.RejectFile)
                .BackupMode = Me.BackupMode
                .BackupInterval = Me.BackupInterval
                .SaveGeneration = Me.SaveGeneration
                .DeleteMode = Me.DeleteMode
                .IgnoreSyncGenDelete = Me.IgnoreSyncGenDelete
                .SchduleMode = Me.SchduleMode
                For i As Integer = 0 To UBound(Me.DayOfWeek)
                    .DayOfWeek(i).Clear()
                    .DayOfWeek(i).InsertRange(0, Me.DayOfWeek(i))
                Next i
                .scriptDomain = Me.scriptDomain
                .scriptUser = Me.scriptUser
                .scriptPassword = Me.scriptPassword
                .scriptPrePath = Me.scriptPrePath
                .scriptPreParam = Me.scriptPreParam
                .scriptPostPath = Me.scriptPostPath
                .scriptPostParam = Me.scriptPostParam
                .IsCompress = Me.IsCompress
                .IsEncryption = Me.IsEncryption
                .PassPhrase = Me.PassPhrase
                .IsVSS = Me.IsVSS
            End With

            Return CloneData
        End Function

        ''' <summary>
        ''' With isMediaCheck, only IsCompress and IsEncryption are compared. The full comparison
        ''' skips myShare, isNetworkDrive and logPrefix.
        ''' </summary>
        Public Function Compare(ByVal tComp As clsSetting, Optional isMediaCheck As Boolean = False) As Boolean
            If isMediaCheck = True Then
                If tComp.IsCompress <> Me.IsCompress Then
                    Return False
                End If
                If tComp.IsEncryption <> Me.IsEncryption Then
                    Return False
                End If
            Else
                If tComp.isParent <> Me.isParent Then
                    Return False
                End If
                If tComp.logPrefixParent <> Me.logPrefixParent Then
                    Return False
                End If
                If tComp.BackupKind <> Me.BackupKind Then
                    Return False
                End If
                If tComp.IsDoAct <> Me.IsDoAct Then
                    Return False
                End If
                If tComp.BackupObject <> Me.BackupObject Then
                    Return False
                End If
                If tComp.IsRejectTrash <> Me.IsRejectTrash Then
                    Return False
                End If
                If tComp.RejectFolder.Count <> Me.RejectFolder.Count Then
                    Return False
                End If
                For i As Integer = 0 To tComp.RejectFolder.Count - 1
                    If tComp.RejectFolder(i) <> Me.RejectFolder(i) Then
                        Return False
                    End If
                Next
                If tComp.RejectFile.Count <> Me.RejectFile.Count Then
                    Return False
                End If
                For i As Integer = 0 To tComp.RejectFile.Count - 1
                    If tComp.RejectFile(i) <> Me.RejectFile(i) Then
                        Return False
                    End If
                Next
                If tComp.BackupMode <> Me.BackupMode Then
                    Return False
                End If
                If tComp.BackupInterval <> Me.BackupInterval Then
                    Return False
                End If
                If tComp.SaveGeneration <> Me.SaveGeneration Then
                    Return False
                End If
                If tComp.DeleteMode <> Me.DeleteMode Then
                    Return False
                End If
                If tComp.IgnoreSyncGenDelete <> Me.IgnoreSyncGenDelete Then
                    Return False
                End If
                If tComp.SchduleMode <> Me.SchduleMode Then
                    Return False
                End If
                If tComp.DayOfWeek.Length <> Me.DayOfWeek.Length Then
                    Return False
                End If
                ' Only the number of entries per day is compared. For example, {"x"} and {"y"} on
                ' the same day count as equal.
                For i As Integer = 0 To tComp.DayOfWeek.Length - 1
                    If tComp.DayOfWeek(i).Count <> Me.DayOfWeek(i).Count Then
                        Return False
                    End If
                Next
                If tComp.scriptDomain <> Me.scriptDomain Then
                    Return False
                End If
                If tComp.scriptUser <> Me.scriptUser Then
                    Return False
                End If
                If tComp.scriptPassword <> Me.scriptPassword Then
                    Return False
                End If
                If tComp.scriptPrePath <> Me.scriptPrePath Then
                    Return False
                End If
                If tComp.scriptPreParam <> Me.scriptPreParam Then
                    Return False
                End If
                If tComp.scriptPostPath <> Me.scriptPostPath Then
                    Return False
                End If
                If tComp.scriptPostParam <> Me.scriptPostParam Then
                    Return False
                End If
                If tComp.IsCompress <> Me.IsCompress Then
                    Return False
                End If
                If tComp.IsEncryption <> Me.IsEncryption Then
                    Return False
                End If
                If tComp.PassPhrase <> Me.PassPhrase Then
                    Return False
                End If
                If tComp.IsVSS <> Me.IsVSS Then
                    Return False
                End If
            End If

            Return True
        End Function
    End Class

    ''' <summary>
    ''' Ensures the folder has an Allow rule giving Everyone full control that is inherited by
    ''' subfolders and files. When an equal rule already exists, nothing is written. Errors are
    ''' logged, if a logger is present, and give False.
    ''' </summary>
    Private Function AddAccessControlToFolder(ByVal path As String) As Boolean
        Try
            Dim dirInf As New System.IO.DirectoryInfo(path)
            Dim DirectorySec As Security.AccessControl.DirectorySecurity = dirInf.GetAccessControl

            Dim ExistsRule As Security.AccessControl.FileSystemAccessRule = Nothing
            ' Includes both explicit and inherited rules, with identities translated to account
            ' names. The loop stops at the first rule named Everyone, compared case-insensitively.
            For Each tRule As Security.AccessControl.FileSystemAccessRule In DirectorySec.GetAccessRules(True, True, GetType(System.Security.Principal.NTAccount))
                If tRule.IdentityReference.Value.ToLower = "Everyone".ToLower Then
                    ExistsRule = tRule
                    Exit For
                End If
            Next

            Dim SetRule As Security.AccessControl.FileSystemAccessRule = _
                New Security.AccessControl.FileSystemAccessRule( _
                "Everyone", Security.AccessControl.FileSystemRights.FullControl, Security.AccessControl.InheritanceFlags.ContainerInherit Or Security.AccessControl.InheritanceFlags.ObjectInherit, Security.AccessControl.PropagationFlags.None, Security.AccessControl.AccessControlType.Allow)

            ' Only that first Everyone rule is examined. If its rights, flags or type differ, the
            ' new Allow rule is added alongside it rather than replacing it.
            If ExistsRule Is Nothing = False Then
                If ExistsRule.FileSystemRights = SetRule.FileSystemRights And ExistsRule.InheritanceFlags = SetRule.InheritanceFlags And _
                    ExistsRule.InheritanceFlags = SetRule.InheritanceFlags And ExistsRule.PropagationFlags = SetRule.PropagationFlags And _
                    ExistsRule.AccessControlType = SetRule.AccessControlType Then
                    Return True
                End If
            End If
            DirectorySec.AddAccessRule(SetRule)
            dirInf.SetAccessControl(DirectorySec)
            Return True

        Catch ex As Exception
            If _Log Is Nothing = False Then
                _Log.WriteLog(AccessLog.AccessLog.enmLogKind.OPERATION, Now, AccessLog.AccessLog.enmMessageLevel.Err, System.Reflection.MethodInfo.GetCurrentMethod.DeclaringType.Name, System.Reflection.MethodInfo.GetCurrentMethod.Name, 0, 0, 0, "", ex.Message & "[" & path & "]", "", "")
            End If
            Return False
        End Try

    End Function


    ''' <summary>
    ''' Gives every task with an empty log prefix the next five-digit number after recMax, then
    ''' returns the highest number used. With a Nothing array, recMax becomes 0, and Write stores
    ''' that as MaxLogNo.
    ''' </summary>
    Private Function ReEditLogPrefix(ByRef tSettingsSeparate() As clsSeparateSettings, ByRef recMax As Integer) As Boolean
        Try
            'logPrefix null の filter
            If tSettingsSeparate Is Nothing = True Then
                recMax = 0
                Return True
            End If
            For Each tbuff As clsSeparateSettings In tSettingsSeparate
                For Each Task As clsSetting In tbuff.tSetting
                    ' Turning Nothing into "" first lets the checks below treat missing and empty
                    ' prefixes the same way.
                    If Task.logPrefix Is Nothing = True Then
                        Task.logPrefix = ""
                    End If
                Next
            Next

            Dim recNo As Integer = recMax
            Dim isNullExists As Boolean = False
            'まず空白があるか調べる
            For Each tbuff As clsSeparateSettings In tSettingsSeparate
                For Each Task As clsSetting In tbuff.tSetting
                    If Task.logPrefix = "" Then
                        isNullExists = True
                    End If
                Next
            Next
            ' When nothing needs numbering, recMax is returned unchanged.
            If isNullExists = False Then
                Return True
            End If
            For Each tbuff As clsSeparateSettings In tSettingsSeparate
                For Each Task As clsSetting In tbuff.tSetting
                    If Task.logPrefix = "" Then
                        ' Numbers follow destination order and then task order. For example,
                        ' recMax 41 gives "00042", then "00043". Values above 99999 simply get
                        ' more digits, such as "100000".
                        recNo += 1
                        Task.logPrefix = recNo.ToString("00000")
                    End If
                Next
            Next
            recMax = recNo
            Return True
        Catch ex As Exception
            Return False
        End Try
    End Function

    ''' <summary>
    ''' Joins the items with commas without a trailing one. For example, {"a","b","c"} gives
    ''' "a,b,c". Nothing or an empty list gives "". An item containing a comma comes back as two
    ''' items after DivideData.
    ''' </summary>
    Private Function CombineStrWithComma(ByVal value As List(Of String)) As String
        If value Is Nothing = True Then
            Return ""
        End If
        Dim buff As String = ""
        For i As Integer = 1 To value.Count
            If i < value.Count Then
                buff += value(i - 1) & ","
            Else
                buff += value(i - 1)
            End If
        Next i
        Return buff
    End Function

    ''' <summary>
    ''' Builds "mode|day/item,item|day/item", skipping days that have no items. For example, mode 1
    ''' with day 1 = {"x","y"} and day 3 = {"z"} gives "1|1/x,y|3/z". A non-zero mode with no items
    ''' on any day gives just "1", which ConvertScheduleToSetting rejects because it needs at least
    ''' two parts.
    ''' </summary>
    Private Function ConvertSettingToSchedule(ByVal tSetDst As clsSetting) As String
        Try
            Dim buffer As String = ""
            Dim val() As List(Of String) = Nothing
            If tSetDst.SchduleMode = 0 Then
                Return ""
            End If
            buffer += tSetDst.SchduleMode.ToString & "|"
            val = tSetDst.DayOfWeek
            For i As Integer = 0 To val.Length - 1
                If val(i).Count = 0 Then
                    Continue For
                End If
                buffer += i.ToString & "/"

                For Each buff As String In val(i)
                    buffer += buff & ","
                Next
                ' Drops the comma after the last item of the current day before the day separator
                ' is added.
                If buffer.Substring(buffer.Length - 1, 1) = "," Then
                    buffer = buffer.Substring(0, buffer.Length - 1)
                End If
                buffer += "|"
            Next
            ' Drops the final "|", so the string never ends with a separator.
            If buffer.Substring(buffer.Length - 1, 1) = "|" Then
                buffer = buffer.Substring(0, buffer.Length - 1)
            End If
            Return buffer
        Catch ex As Exception
            Return ""
        End Try
    End Function

    ''' <summary>
    ''' Parses the format made by ConvertSettingToSchedule into a scratch list and copies mode and
    ''' days into tSetDst only after every part has parsed. For example, "1|1/x,y|3/z" gives mode 1,
    ''' day 1 = {x,y} and day 3 = {z}. Any exception returns False and leaves tSetDst as it was.
    ''' </summary>
    Private Function ConvertScheduleToSetting(ByVal buff As String, ByRef tSetDst As clsSetting) As Boolean
        Try
            Dim value() As String = Split(buff, "|")
            If value.Length < 2 Then
                Return False
            End If

            Dim tSchedule As New clsSetting
            Dim tList(6) As List(Of String)
            For i As Integer = 0 To UBound(tList)
                tList(i) = New List(Of String)
            Next

            ' Implicit conversion from text. A non-numeric mode throws, which ends in the Catch.
            tSchedule.SchduleMode = value(0)
            ' "1|" splits into {"1",""}, so a mode with no day part is rejected.
            If value(1) = "" Then
                Return False
            End If
            Dim buff2() As String
            For i As Integer = 1 To value.Length - 1
                buff2 = Split(value(i), "/")
                If buff2 Is Nothing = True Then
                    Exit For
                End If
                'buff2(0)=曜日番号
                Dim dow As Integer = buff2(0)
                ' A day number above 7 stops the scan, and the days collected so far are kept. A
                ' part without "/" makes buff2(1) throw, which rejects the whole schedule.
                If dow > tList.Length Then
                    Exit For
                End If


                Dim buff3() As String = Split(buff2(1), ",")
                If buff3 Is Nothing = True Then
                    Exit For
                End If
                For j As Integer = 0 To buff3.Length - 1
                    tList(dow).Add(buff3(j))
                Next
            Next

            ' Seven fresh lists replace the task's DayOfWeek, so days absent from the text end up
            ' empty.
            tSchedule.DayOfWeek = tList

            tSetDst.SchduleMode = tSchedule.SchduleMode
            tSetDst.DayOfWeek = tSchedule.DayOfWeek
            Return True
        Catch ex As Exception
            Return False
        End Try
    End Function

    ''' <summary>
    ''' Unknown cycle values fall back to RealTime.
    ''' </summary>
    Private Function ChangeEnumBackupMode(ByVal value As Integer) As enmBackupMode
        Select Case value
            Case 0
                Return enmBackupMode.RealTime
            Case 1
                Return enmBackupMode.Schedule
            Case 2
                Return enmBackupMode.Interval
            Case 3
                Return enmBackupMode.Shutdown
            Case Else
                Return enmBackupMode.RealTime
        End Select
    End Function

    ''' <summary>
    ''' The positions of the five fixed tasks in the order clsSeparateSettings.Initialize adds them.
    ''' Read calls this only with those five codes.
    ''' </summary>
    Private Function GetKindIndex(ByVal keyword As String) As Integer
        Select Case keyword
            Case "DT"
                Return 0
            Case "MD"
                Return 1
            Case "MM"
                Return 2
            Case "MP"
                Return 3
            Case "MV"
                Return 4
            Case Else
                Return -1
        End Select
    End Function

    ''' <summary>
    ''' Replaces the list's contents with the comma-separated parts, keeping empty ones. For
    ''' example, "a,,b" gives {"a","","b"}.
    ''' </summary>
    Private Function DivideData(ByVal buff As String, ByRef div As List(Of String)) As Boolean
        Try
            Dim buf() As String
            div.Clear()
            buf = Split(buff, ",")
            For i As Integer = 0 To buf.Length - 1
                div.Add(buf(i))
            Next
            Return True
        Catch ex As Exception
            Return False
        End Try
    End Function

    ''' <summary>
    ''' Inverse of the &lt;src&gt; cases in Read. The fixed kinds are stored as their code (the enum
    ''' name, e.g. "DT" or "OE"). A folder on this machine's own share "\\PC\Data\x" is stored as
    ''' "&lt;Data&gt;\x", a folder on a network drive as its UNC path, any other folder as it is.
    ''' </summary>
    Private Function ChangeSettingToSrc(ByVal tTask As clsSetting) As String
        Select Case tTask.BackupKind
            Case enmBackupKind.DT, enmBackupKind.MD, enmBackupKind.MM, enmBackupKind.MP, enmBackupKind.MV,
                    enmBackupKind.OE, enmBackupKind.OL, enmBackupKind.TB, enmBackupKind.WM, enmBackupKind.WL, enmBackupKind.BK,
                    enmBackupKind.IE, enmBackupKind.FF, enmBackupKind.GC, enmBackupKind.EG, enmBackupKind.SF
                Return tTask.BackupKind.ToString
        End Select
        ' For a machine named PC1, this is "\\PC1\", compared case-insensitively below.
        Dim shareHead As String = "\\" & Environment.MachineName & "\"
        If tTask.myShare AndAlso tTask.BackupObject.ToLower.StartsWith(shareHead.ToLower) Then
            Dim sharePath As String = tTask.BackupObject.Substring(shareHead.Length)
            Dim pos As Integer = sharePath.IndexOf("\")
            ' A share root with no subfolder, such as "\\PC1\Data", becomes "<Data>".
            If pos < 0 Then
                Return "<" & sharePath & ">"
            End If
            ' For example, "\\PC1\Data\x\y" gives sharePath "Data\x\y" and pos 4, so the result is
            ' "<Data>\x\y", the form Read recognizes by its leading "<" and a ">".
            Return "<" & sharePath.Substring(0, pos) & ">" & sharePath.Substring(pos)
        End If
        ' Read turned these tasks' UNC paths into drive form. GetUNCFromFullPath produces the text
        ' stored here so that <networkdrive> can convert it again on the next Read.
        If tTask.isNetworkDrive Then
            Return GetUNCFromFullPath(tTask.BackupObject)
        End If
        Return tTask.BackupObject
    End Function

    ''' <summary>
    ''' Appends the child at the end, so elements appear in call order, which keeps &lt;src&gt;
    ''' ahead of the task's other elements. Text nodes are escaped when saved, so "&lt;Data&gt;\x"
    ''' is written as "&amp;lt;Data&amp;gt;\x" and read back unchanged.
    ''' </summary>
    Private Sub AppendElement(ByVal parent As XmlElement, ByVal name As String, ByVal value As String)
        Dim elem As XmlElement = parent.OwnerDocument.CreateElement(name)
        ' An empty value gives an empty element, which Read skips or reads as empty.
        If value <> "" Then
            elem.AppendChild(parent.OwnerDocument.CreateTextNode(value))
        End If
        parent.AppendChild(elem)
    End Sub

    ''' <summary>
    ''' Inverse of ChangeStrToBool.
    ''' </summary>
    Private Function ChangeBoolToStr(ByVal value As Boolean) As String
        If value Then
            Return "1"
        End If
        Return "0"
    End Function

    ''' <summary>
    ''' Only the exact text "0" is False. "", "false" and "1" are all True, which is looser than
    ''' ChangeBoolToStr's output.
    ''' </summary>
    Private Function ChangeStrToBool(ByVal value As String) As Boolean
        If value = "0" Then
            Return False
        End If

        Return True
    End Function
End Class
