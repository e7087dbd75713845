' CommonFunc の列挙型 (呼び出し元の綴りと値に合わせる)
Partial Public Module CommonFunc

    ''' <summary>バックアップ対象の種別。ToString が設定/ステータスに保存されるので別名は置かない</summary>
    Public Enum enmBackupKind
        ''' <summary>
        ''' NULL is -1, outside the stored codes 0 to 16. ChangeSettingToSrc writes
        ''' BackupKind.ToString into &lt;src&gt;, and Read matches those exact names, so renaming
        ''' any member from DT to SF changes the saved settings format.
        ''' </summary>
        NULL = -1
        ''' <summary>
        ''' DT to MV are 0 to 4, in the same order as the fixed-folder slots that GetKindIndex
        ''' returns and clsSeparateSettings.Initialize fills.
        ''' </summary>
        DT = 0      ' デスクトップ
        MD = 1      ' ドキュメント
        MM = 2      ' ミュージック
        MP = 3      ' ピクチャ
        MV = 4      ' ビデオ
        OE = 5      ' Outlook Express
        OL = 6      ' Outlook
        TB = 7      ' Thunderbird
        WM = 8      ' Windows Mail
        WL = 9      ' Windows Live Mail
        BK = 10     ' Becky!
        EG = 11     ' Microsoft Edge
        IE = 12     ' Internet Explorer
        GC = 13     ' Chrome
        FF = 14     ' Firefox
        SF = 15     ' シークレットフォルダー
        ''' <summary>
        ''' LD is not among the kinds ChangeSettingToSrc writes by name, so an LD task is saved as
        ''' its path, and Read turns any unrecognised &lt;src&gt; back into LD.
        ''' </summary>
        LD = 16     ' 任意のフォルダ
        ' 設定には現れない値 (分岐が成立しないための番号)
        Mail = 100
        ProcFullBackup = 101
        ProcPartialBackup = 102
        ProcDifferenceBackup = 103
        指定世代前の内容に復元 = 104
    End Enum

    ''' <summary>バックアップ方法 (ImageListBackupKind の番号, XML cycle)</summary>
    Public Enum enmBackupMode
        ''' <summary>
        ''' Several names share each value, and Enum.ToString on a shared value can return any of
        ''' them, so this enum is stored by number. Write saves CInt(BackupMode), and
        ''' ChangeEnumBackupMode maps 0 to 3 back; anything else, including Restore's 4, is read as
        ''' RealTime.
        ''' </summary>
        NotTarget = -1
        NOT_TARGET = -1
        NotBackUp = -1
        Not_Use = -1
        NoBackup = -1
        Unused = -1
        None = -1
        RealTime = 0
        Modify = 0
        AllBackUp = 0
        DForD = 0
        Schedule = 1
        BackupSchedule = 1
        JustTime = 1
        Day = 1
        eTimeChangeBackup = 1
        VSS = 1
        AutoSave = 1
        Interval = 2
        BackupInterval = 2
        Compare = 2
        Shutdown = 3
        BackupShutdown = 3
        ContinueBackUp = 3
        App = 3
        UnRegister = 3
        Restore = 4
    End Enum

    ''' <summary>バックアップ先のメディア種別 (XML mediatype 0..5)</summary>
    Public Enum enmMediaType
        ''' <summary>
        ''' Write stores CInt(MediaType), and Read maps 0 to 5 back. NotSet and eOther (6) are saved
        ''' as "6", which Read ignores, so that destination comes back as Fixed.
        ''' </summary>
        Removable = 0
        eUsb = 0
        Fixed = 1
        eHdd = 1
        Network = 2
        NetworkDrive = 2
        eShare = 2
        CDRom = 3
        Cloud = 4
        NAS = 5
        NotSet = 6
        eOther = 6
    End Enum

    ''' <summary>製品のエディション</summary>
    Public Enum enmProVersion
        StandardVersion = 0
        ProVersion = 1
        Professional = 1
        EVAL_TO_PRO = 2
    End Enum

    ''' <summary>ログ表示の種類</summary>
    Public Enum enmLogMode
        Backup = 0
        BackupLog = 0
        OPERATELOG = 0
        バックアップ = 0
        Restore = 1
        RUNLOG = 1
        リストア = 1
    End Enum

    ''' <summary>バックアップ先 RI\$AFS\&lt;code&gt; の種別</summary>
    Public Enum enmRX77SourceType
        ''' <summary>
        ''' These numbers differ from enmBackupKind for the same code: MD is 1 there and 3 here, and
        ''' DT is 0 there and 7 here. Convert between the two by name, not by casting the value.
        ''' </summary>
        NotFound = -1
        SearchResultFolderName = -1
        LD = 0
        C_LocalData = 0
        Normal = 0
        eIF = 0
        LocalApplicationData = 0
        NP = 1
        C_NavAddrData = 1
        NetWork = 1
        eShare = 1
        ApplicationData = 1
        SP = 2
        MD = 3
        C_NavMapData = 3
        MyDocumentFile = 3
        MM = 4
        C_NavMapDataM = 4
        MyMusicFile = 4
        MP = 5
        C_NavMapDataP = 5
        MyPictureFile = 5
        MV = 6
        C_NavMapDataV = 6
        DT = 7
        C_DtaData = 7
        DesktopFile = 7
        OE = 8
        C_ObjEpg = 8
        OutlookExpress = 8
        OL = 9
        C_ObjEpgLog = 9
        Outlook = 9
        TB = 10
        C_TvBookMark = 10
        Thunderbird = 10
        WM = 11
        C_WatchedMovieM = 11
        WindowsMail = 11
        WL = 12
        C_WatchedMovieL = 12
        WindowsLive = 12
        BK = 13
        C_BookMark = 13
        Becky = 13
        EG = 14
        C_EpgGenre = 14
        IE = 15
        C_IeBookmark = 15
        InternetExplorerFavorite = 15
        GC = 16
        C_GrapeCityData = 16
        FF = 17
        C_FFData = 17
        Fx_FavoritName = 17
        SF = 18
        HGA_Corp = 100
        Twinhead = 101
        ASUS = 102
        CASIO = 103
        NECPC8 = 104
        NECPC9 = 105
        HITACHI = 106
        HP = 107
    End Enum

    ''' <summary>リストア一覧の種別 ("|0|" フォルダ, "|1|" ファイル)</summary>
    Public Enum enmRestoreType
        Folder = 0
        isFolder = 0
        Files = 1
        isFile = 1
        Other = 2
        isNothing = 2
    End Enum

    ''' <summary>比較方法 (XML compareOption)</summary>
    Public Enum enmCompareOption
        ''' <summary>
        ''' clsSettingMain.Initialize defaults CompareOption to 1, which is TimeStampFAT here.
        ''' </summary>
        TimeStampNTFS_5 = 0
        TimeStampFAT = 1
        ModifidDate = 1
    End Enum

    ''' <summary>比較方法 (frmHome が使う名前。System.IO.SearchOption とは別物)</summary>
    Public Enum SearchOption
        ''' <summary>
        ''' These are the same numbers as enmCompareOption, so a value converted with CInt keeps its
        ''' meaning between the two.
        ''' </summary>
        TimeStampNTFS_5 = 0
        TimeStampFAT = 1
    End Enum

    ''' <summary>ユーザーフォルダの表示位置 (1 始まり)</summary>
    Public Enum enmIdxInfoForUser
        ''' <summary>
        ''' Each value is one more than the GetKindIndex slot for the same folder; for example,
        ''' Desktop is 1 and DT is 0.
        ''' </summary>
        Desktop = 1
        Documents = 2
        Music = 3
        Pictures = 4
        Videos = 5
    End Enum

    ''' <summary>VSS のスケジュール (0 = なし)</summary>
    Public Enum enmVSSScheduleMode
        NONE = 0
    End Enum

    ''' <summary>リストアエンジンへ渡す鍵の種類</summary>
    Public Enum enmRX77KeyType
        Rx77KeyTypePassphrase = 0
    End Enum

End Module
