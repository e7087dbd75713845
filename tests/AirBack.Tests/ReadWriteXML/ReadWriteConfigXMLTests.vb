Imports System.IO
Imports Xunit
Imports CommonVB.CommonFunc
Imports ReadWriteXML.ReadWriteConfigXML

''' <summary>
''' ReadWriteConfigXML: Write で書いた AirBack.xml を Read で読み戻す。
''' </summary>
Public Class ReadWriteConfigXMLTests

    ''' <summary>バックアップ先 2 個 (2 個目は暗号化・圧縮あり) と固定/メール/任意/共有フォルダーのタスク。</summary>
    Private Shared Sub MakeSettings(setDir As String, ByRef main As clsSettingMain, ByRef seps() As clsSeparateSettings)
        ' Each settings object is constructed and then Initialize is called before any field is
        ' set.
        main = New clsSettingMain
        main.Initialize()
        main.IsOneGeneration = True
        main.backupACSchedule = True
        main.backupACScheduleTime = "03:30"
        main.periodicDelete = True
        main.periodicDeleteWeekday = 2
        main.TotalUpdate = 4
        main.RejectExtName.Add("*.bak")
        ' The two elements are one per destination. Each pass adds a clsSeparateFile to main and
        ' fills the clsSeparateSettings at the same index, so both sides stay aligned by index.
        ReDim seps(1)
        For i As Integer = 0 To 1
            Dim sf As New clsSeparateFile
            sf.Initialize()
            sf.BackupToFolder = TestEnv.NewDir("dst" & i)
            main.AddSeparateFile(sf)
            seps(i) = New clsSeparateSettings
            seps(i).Initialize()
        Next
        main.tSeparateFile(1).IsEncryption = True
        main.tSeparateFile(1).IsCompress = True
        main.tSeparateFile(1).PassPhrase = "UGSaz1UhykBeJO=="
        main.tSeparateFile(1).isCloud = True
        ' The second destination differs from the first: network media and its own update count of
        ' 3, where main has 4.
        seps(1).MediaType = enmMediaType.Network
        seps(1).SeparateUpdate = 3

        ' デスクトップ: スケジュール
        With seps(0).tSetting(enmBackupKind.DT)
            .IsDoAct = True
            .BackupMode = enmBackupMode.Schedule
            .SchduleMode = 31
            .DayOfWeek(1).AddRange({"09:00", "18:00"})
            .DayOfWeek(5).Add("12:30")
        End With
        ' メール
        Dim mail As New clsSetting
        mail.Initialize(enmBackupKind.OE)
        mail.IsDoAct = True
        mail.BackupMode = enmBackupMode.Shutdown
        seps(0).AddSetting(mail)
        ' 任意のフォルダー: インターバル
        Dim free As New clsSetting
        free.Initialize(enmBackupKind.LD)
        free.IsDoAct = True
        ' The folder is placed under setDir.
        free.BackupObject = Path.Combine(setDir, "docs")
        free.BackupMode = enmBackupMode.Interval
        free.BackupInterval = 6
        free.SaveGeneration = 5
        free.DeleteMode = clsSetting.enmDeleteMode.一定期間前を越えるバックアップデータが作成される度に削除処理を行う
        free.IsVSS = True
        free.RejectFile.AddRange({"*.tmp", "~*.*"})
        free.RejectFolder.Add("cache")
        seps(0).AddSetting(free)
        ' 自分の共有フォルダー
        Dim share As New clsSetting
        share.Initialize(enmBackupKind.LD)
        share.IsDoAct = True
        ' The share path is built from this machine's name and marked with myShare.
        share.BackupObject = "\\" & Environment.MachineName & "\Data\work"
        share.myShare = True
        seps(1).AddSetting(share)
    End Sub

    <Fact>
    Public Sub Write_ThenRead_GivesBackTheSettings()
        TestEnv.Init()
        Dim setDir = TestEnv.NewDir("set")
        Dim rw As New ReadWriteXML.ReadWriteConfigXML(setDir, TestEnv.NewDir("log"), ReadWriteXML.ReadWriteConfigXML.enmMode.ForPC)
        Dim main As clsSettingMain = Nothing
        Dim seps() As clsSeparateSettings = Nothing
        MakeSettings(setDir, main, seps)
        Dim msg As String = ""

        ' On failure Write returns False and fills msg. msg is passed as the assertion message so
        ' the reason shows up.
        Assert.True(rw.Write(setDir, main, seps, msg), msg)
        Dim main2 As clsSettingMain = Nothing
        Dim seps2() As clsSeparateSettings = Nothing
        Assert.True(rw.Read(setDir, main2, seps2, msg), msg)

        ' 空の logPrefix は MaxLogNo の次から採番されて書かれる (7 + 6 タスク)
        Assert.Equal(13, main.MaxLogNo)
        Assert.True(main.Compare(main2))
        Assert.Equal(2, seps2.Length)
        Assert.True(seps(0).Compare(seps2(0)))
        Assert.True(seps(1).Compare(seps2(1)))
        ' Compare は時刻の個数だけを比べるので時刻そのものも確かめる
        Assert.Equal({"09:00", "18:00"}, seps2(0).tSetting(enmBackupKind.DT).DayOfWeek(1).ToArray())
        Assert.Equal({"12:30"}, seps2(0).tSetting(enmBackupKind.DT).DayOfWeek(5).ToArray())
        ' Numbering runs on across destinations as five-digit zero-padded strings. seps(1) starts
        ' at 00008 after seps(0)'s seven tasks.
        Assert.Equal({"00008", "00009", "00010", "00011", "00012", "00013"}, seps2(1).tSetting.Select(Function(t) t.logPrefix).ToArray())
        ' The share task was added after the entries that Initialize creates, so it reads back at
        ' index 5.
        Assert.True(seps2(1).tSetting(5).myShare)
    End Sub

    <Fact>
    Public Sub Write_Separate_WritesOnlyThatDestinationUnderRIUser()
        TestEnv.Init()
        Dim setDir = TestEnv.NewDir("set")
        Dim rw As New ReadWriteXML.ReadWriteConfigXML(setDir, TestEnv.NewDir("log"), ReadWriteXML.ReadWriteConfigXML.enmMode.ForPC)
        Dim main As clsSettingMain = Nothing
        Dim seps() As clsSeparateSettings = Nothing
        MakeSettings(setDir, main, seps)
        Dim msg As String = ""

        ' The extra arguments True and 1 ask Write to write only destination 1.
        Assert.True(rw.Write(setDir, main, seps, msg, True, 1), msg)

        ' AirBack (frmFirstTime.CheckDeleteOldBackupFolder) が読む場所
        Dim mediaDir = Path.Combine(Path.Combine(main.tSeparateFile(1).BackupToFolder, "RI"), Environment.UserName)
        ' In this mode nothing is written to the settings folder itself.
        Assert.False(File.Exists(Path.Combine(setDir, "AirBack.xml")))
        Dim main2 As clsSettingMain = Nothing
        Dim seps2() As clsSeparateSettings = Nothing
        Assert.True(rw.Read(mediaDir, main2, seps2, msg), msg)
        ' Reading the media folder yields one destination: the original index 1 becomes index 0.
        Assert.Single(main2.tSeparateFile)
        Assert.True(main.tSeparateFile(1).Compare(main2.tSeparateFile(0)))
        Assert.Single(seps2)
        Assert.True(seps(1).Compare(seps2(0)))
    End Sub

    <Fact>
    Public Sub Read_SkipsACommentAheadOfTheTasks()
        TestEnv.Init()
        Dim setDir = TestEnv.NewDir("set")
        Dim rw As New ReadWriteXML.ReadWriteConfigXML(setDir, TestEnv.NewDir("log"), ReadWriteXML.ReadWriteConfigXML.enmMode.ForPC)
        Dim main As clsSettingMain = Nothing
        Dim seps() As clsSeparateSettings = Nothing
        MakeSettings(setDir, main, seps)
        Dim msg As String = ""
        Assert.True(rw.Write(setDir, main, seps, msg), msg)

        Dim xmlPath = Path.Combine(setDir, "AirBack.xml")
        Dim doc As New Xml.XmlDocument
        doc.Load(xmlPath)
        For Each backup As Xml.XmlElement In doc.GetElementsByTagName("backup")
            ' Item("task") returns the first child element with that name, so the comment lands
            ' just before the first task of each backup element.
            backup.InsertBefore(doc.CreateComment("note"), backup.Item("task"))
        Next
        doc.Save(xmlPath)

        Dim main2 As clsSettingMain = Nothing
        Dim seps2() As clsSeparateSettings = Nothing
        ' Read must step over the comment nodes, and Compare shows that every task still matches.
        Assert.True(rw.Read(setDir, main2, seps2, msg), msg)
        Assert.True(seps(0).Compare(seps2(0)))
        Assert.True(seps(1).Compare(seps2(1)))
    End Sub
End Class
