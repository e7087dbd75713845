Imports System.IO
Imports Xunit
Imports AccessLog.AccessLog

''' <summary>
''' AccessLog: 種別ごとのログファイルへの書き込みと ReadLogVar / ReadLogVarReverse による読み戻し。
''' </summary>
Public Class AccessLogTests

    ''' <summary>
    ''' The date part of this fixed event time gives the "20240305" that the file names and the
    ''' ReadLogVar date argument must match. It reads back as "2024/03/05 10:20:30".
    ''' </summary>
    Private Shared ReadOnly EventDate As New DateTime(2024, 3, 5, 10, 20, 30)

    ''' <summary>
    ''' Each call resets the test environment and returns a fresh, empty folder through dir.
    ''' Directory.GetFiles therefore sees only the files this test wrote.
    ''' </summary>
    Private Shared Function NewLog(ByRef dir As String) As AccessLog.AccessLog
        TestEnv.Init()
        dir = TestEnv.NewDir("log")
        Return New AccessLog.AccessLog(dir)
    End Function

    ''' <summary>
    ''' In each case the kind picks the file prefix: OPERATION gives "op_", and RESTORE with no key
    ''' gives "rt__". The level reads back as its number text, so INFORMATION is "0" and ERR is "3".
    ''' </summary>
    <Theory>
    <InlineData(enmLogKind.OPERATION, enmMessageLevel.INFORMATION, "op_20240305.log", "0")>
    <InlineData(enmLogKind.OPERATION, enmMessageLevel.WARNNING, "op_20240305.log", "1")>
    <InlineData(enmLogKind.OPERATION, enmMessageLevel.ALERT, "op_20240305.log", "2")>
    <InlineData(enmLogKind.OPERATION, enmMessageLevel.ERR, "op_20240305.log", "3")>
    <InlineData(enmLogKind.RESTORE, enmMessageLevel.INFORMATION, "rt__20240305.log", "0")>
    <InlineData(enmLogKind.RESTORE, enmMessageLevel.ERR, "rt__20240305.log", "3")>
    Public Sub WriteLog_LandsInKindFile_AndReadsBack(kind As enmLogKind, level As enmMessageLevel, fileName As String, levelText As String)
        Dim dir As String = Nothing
        Dim log = NewLog(dir)

        ' The numeric codes read back zero-padded. The error and correspond codes 7 and 12 take
        ' four digits ("0007", "0012"), and the run-time code 5 takes five ("00005").
        log.WriteLog(kind, EventDate, level, "Prog", "Part", 7, 12, 5, "SetA", "src.txt", "dst.txt")

        Assert.Equal({fileName}, Directory.GetFiles(dir).Select(Function(f) Path.GetFileName(f)).ToArray())
        Dim recs() As typLogRecordVar = Nothing
        Dim last As Long
        ' Start 0 with -1 as the fifth argument reads the day's records. After one WriteLog,
        ' exactly one record must come back.
        log.ReadLogVar(kind, 0, recs, last, -1, "20240305")
        Assert.Single(recs)
        With recs(0)
            Assert.Equal("2024/03/05 10:20:30", .DateEvent)
            Assert.Equal(levelText, .MessageLevel)
            Assert.Equal("Prog", .SourceProg)
            Assert.Equal("Part", .GeneratedPart)
            Assert.Equal("0007", .ErrorCode)
            Assert.Equal("0012", .CorrespondCode)
            Assert.Equal("00005", .RunTimeErrCode)
            Assert.Equal("SetA", .BackupSet)
            Assert.Equal("src.txt", .SrcFileName)
            Assert.Equal("dst.txt", .DstFileName)
        End With
    End Sub

    <Fact>
    Public Sub WriteLog_RestoreWithKind_LandsInKeyFile_AndReadsBackReverse()
        Dim dir As String = Nothing
        Dim log = NewLog(dir)

        ' AirBack の呼び方: 省略した引数と 12 番目の種別
        log.WriteLog(enmLogKind.RESTORE, EventDate, enmMessageLevel.INFORMATION, "RestoreOrDelete", "GoRestore", , , , "E:\bk", "a.txt", "b.txt", "ST_LD")

        ' The twelfth argument "ST_LD" puts "LD" between the prefix and the date. The file is
        ' rt_LD_20240305.log rather than rt__20240305.log, so the read below must pass the same
        ' key.
        Assert.True(File.Exists(Path.Combine(dir, "rt_LD_20240305.log")))
        Dim recs() As typLogRecordVar = Nothing
        Dim last As Long
        ' This asks for up to 10 records, newest first. With only one record written, the test
        ' expects last to come back as -1.
        Assert.True(log.ReadLogVarReverse(enmLogKind.RESTORE, "20240305", 10, 0, last, recs, "ST_LD"))
        Assert.Equal(-1, last)
        Assert.Single(recs)
        Assert.Equal("E:\bk", recs(0).BackupSet)
        Assert.Equal("a.txt", recs(0).SrcFileName)
        Assert.Equal("b.txt", recs(0).DstFileName)
    End Sub

    <Fact>
    Public Sub ReadLogVar_FromEnd_CountsCrLfRecords()
        Dim dir As String = Nothing
        Dim log = NewLog(dir)
        ' SettingRestore の呼び方: 13 個目の引数(ログキー)付き
        For i As Integer = 1 To 3
            ' Three records go into the same day's file, each with a different part name, so the
            ' read below can tell which one it got.
            log.WriteLog(enmLogKind.OPERATION, EventDate, enmMessageLevel.INFORMATION, "Prog", "Part" & i, 0, 0, 0, "", "s", "d", "0", "LD00001")
        Next

        Dim recs() As typLogRecordVar = Nothing
        Dim last As Long
        ' Start 1 returns just the newest record, Part3. Counting from the end relies on every
        ' record ending in CrLf, which the last assert checks on the raw file.
        log.ReadLogVar(enmLogKind.OPERATION, 1, recs, last, -1, "20240305")

        Assert.Single(recs)
        Assert.Equal("Part3", recs(0).GeneratedPart)
        Assert.EndsWith(vbCrLf, File.ReadAllText(Path.Combine(dir, "op_20240305.log")))
    End Sub

    <Fact>
    Public Sub WriteLog_ErrWithoutRunTimeCode_WritesLastError()
        ' GetLastError (kernel32) は stubs/native の代役が返す
        Dim dir As String = Nothing
        Dim log = NewLog(dir)

        ' Because the level is ERR and the run-time code is 0, WriteLog fills in the last system
        ' error. Only the five-digit shape is checked, since the value is not fixed. The tenth
        ' argument lands in SrcFileName.
        log.WriteLog(enmLogKind.OPERATION, EventDate, enmMessageLevel.ERR, "Prog", "Part", 0, 0, 0, "", "失敗")

        Dim recs() As typLogRecordVar = Nothing
        Dim last As Long
        log.ReadLogVar(enmLogKind.OPERATION, 0, recs, last, -1, "20240305")
        Assert.Single(recs)
        Assert.Matches("^\d{5}$", recs(0).RunTimeErrCode)
        Assert.Equal("失敗", recs(0).SrcFileName)
    End Sub

    <Fact>
    Public Sub WriteLog_Backup_IsDropped()
        Dim dir As String = Nothing
        Dim log = NewLog(dir)

        ' BACKUP records are not written by this log, so the folder stays empty.
        log.WriteLog(enmLogKind.BACKUP, EventDate, enmMessageLevel.INFORMATION, "Prog", "Part", 0, 0, 0, "")

        Assert.Empty(Directory.GetFiles(dir))
    End Sub
End Class
