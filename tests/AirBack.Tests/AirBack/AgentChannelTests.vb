Imports System.IO
Imports System.Windows.Forms
Imports Xunit
Imports CommonVB.CommonFunc
Imports ReadWriteXML.ReadWriteConfigXML

''' <summary>
''' エージェントとの通信（ABCommunication.memory）を、プログラムの起動（frmStartup の既定のインスタンス）から
''' エージェントの代替（AirBackAgent.exe を mono で起動）に対して動かす: 今すぐバックアップ、ホーム画面と
''' バックアップログ画面の件数、エージェントが知らせたエラーのアイコンとその解除。
''' 設定はバックアップ先 1 個と、ファイルのあるバックアップ元フォルダ 2 個（ReadWriteConfigXML.Write で書く）。
''' 共有メモリ（ABNATIVE_DIR の下）はテストのプロセスで一つなので、WinForms のテストとも
''' 同時には動かさない。
''' </summary>
<Collection("AgentChannel")>
Public Class AgentChannelTests
    Inherits AirBackTestBase
    Implements IDisposable

    ''' <summary>
    ''' These binding flags reach the message box's private YesClick and the DataGridView's
    ''' protected OnCellContentClick through reflection.
    ''' </summary>
    Private Const NonPublic As Reflection.BindingFlags = Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance
    ''' <summary>
    ''' This is the same Log path the base class writes into the ini. It is also handed to the agent
    ''' on its command line, so both sides use one log folder.
    ''' </summary>
    Private ReadOnly _logDir As String = Path.Combine(_setDir, "log")
    Private ReadOnly _dst As String = TestEnv.NewDir("agent-dst")
    Private ReadOnly _src() As String = {TestEnv.NewDir("agent-src1"), TestEnv.NewDir("agent-src2")}
    Private ReadOnly _prefixes() As String
    Private ReadOnly _agent As Process
    ''' <summary>
    ''' This is the project's default frmStartup instance. Show runs the program's start-up, and
    ''' DisposeAgent disposes it at the end.
    ''' </summary>
    Private ReadOnly _startup As AirBack.frmStartup = AirBack.My.MyProject.Forms.frmStartup
    ''' <summary>
    ''' Today's date in the yyyyMMdd form used in the agent's log and status file names, e.g.
    ''' op_20240305.log.
    ''' </summary>
    Private ReadOnly _today As String = DateTime.Now.ToString("yyyyMMdd")

    Public Sub New()
        ' 空白を含む設定フォルダ（ログの「詳細」は関連付けたプログラムにパスを一つの引数として渡す）
        MyBase.New("agent set")
        ' There are three files in total: the first source gets a.txt and b.txt, and the second
        ' gets c.txt. A backup therefore copies something from both sources.
        File.WriteAllText(Path.Combine(_src(0), "a.txt"), "a")
        File.WriteAllText(Path.Combine(_src(0), "b.txt"), "b")
        File.WriteAllText(Path.Combine(_src(1), "c.txt"), "c")
        ' AirBack.xml
        Dim main As New clsSettingMain
        main.Initialize()
        Dim sf As New clsSeparateFile
        sf.Initialize()
        sf.BackupToFolder = _dst
        main.AddSeparateFile(sf)
        Dim seps(0) As clsSeparateSettings
        seps(0) = New clsSeparateSettings
        seps(0).Initialize()
        For Each src As String In _src
            Dim t As New clsSetting
            t.Initialize(enmBackupKind.LD)
            t.IsDoAct = True
            t.BackupObject = src
            seps(0).AddSetting(t)
        Next
        Dim err As String = ""
        ' This writes AirBack.xml with one destination holding both sources as enabled LD tasks.
        ' On failure, err becomes the assert message.
        Assert.True(New ReadWriteXML.ReadWriteConfigXML(_setDir, _logDir, ReadWriteXML.ReadWriteConfigXML.enmMode.ForPC).Write(_setDir, main, seps, err), err)
        ' The first five settings entries are skipped, leaving the log prefixes of the two added
        ' sources, in the same order as _src.
        _prefixes = seps(0).tSetting.Skip(5).Select(Function(t) t.logPrefix).ToArray

        ' README の起動と同じく、エージェントを先に起動してからプログラムを起動する
        Dim exe As String = Path.Combine(Path.GetDirectoryName(GetType(AgentChannelTests).Assembly.Location), "AirBackAgent.exe")
        ' The agent runs under mono with the settings and log folders as quoted arguments. The
        ' quotes are needed because the settings folder name "agent set" contains a space.
        _agent = Process.Start(New ProcessStartInfo("mono", """" & exe & """ """ & _setDir & """ """ & _logDir & """") With {.UseShellExecute = False})
        ' This waits up to 15 s for today's operation log to hold the agent's start message. The
        ' program is shown only after that, so it finds a running agent.
        Pump(15000, Function() File.Exists(Path.Combine(_logDir, "op_" & _today & ".log")) AndAlso
                                   File.ReadAllText(Path.Combine(_logDir, "op_" & _today & ".log")).Contains("エージェント開始"))
        _startup.Show()
        ' The tray text becoming "AirBack" is taken as the end of the program's start-up.
        Pump(15000, Function() _startup.NotifyIconAirBack.Text = "AirBack")
        Assert.Equal("AirBack", _startup.NotifyIconAirBack.Text)
    End Sub

    ''' <summary>プログラムを閉じ、エージェントに終了を頼む</summary>
    Private Sub DisposeAgent() Implements IDisposable.Dispose
        ' The forms are closed first, then the agent is asked to close through shared memory and
        ' killed if it has not exited within 15 s. The base Dispose runs in Finally, so the ini
        ' and environment are restored even if this fails.
        Try
            If AirBack.modAirBack._frmHome IsNot Nothing Then AirBack.modAirBack._frmHome.Dispose()
            _startup.Dispose()
            Dim sm As New AirBack.clsSharedMemoryForCommunication
            sm.RequestClose()
            If Not _agent.WaitForExit(15000) Then _agent.Kill()
        Finally
            MyBase.Dispose()
        End Try
    End Sub

    ''' <summary>今すぐバックアップの要求を送り、エージェントが終える（トレイの Tag が空に戻る）のを待つ</summary>
    Private Sub WaitBackup(send As Action)
        ' The tray Tag turning non-empty (up to 5 s) marks the start of the backup, and turning
        ' empty again (up to 30 s) marks its end. If the start is missed, the first wait just runs
        ' out.
        send()
        Pump(5000, Function() CStr(_startup.NotifyIconAirBack.Tag) <> "")
        Pump(30000, Function() CStr(_startup.NotifyIconAirBack.Tag) = "")
    End Sub

    Private Function GenPath(i As Integer, name As String) As String
        ' A file's generation-00 copy sits at <dst>\RI\$AFS\LD\00\<source as mapped by
        ' ChangeShareToBackupPath>\name.
        Return Path.Combine(_dst, "RI", "$AFS", "LD", "00", ChangeShareToBackupPath(_src(i)), name)
    End Function

    Private Function OpenHome() As AirBack.frmHome
        ' This uses the tray's "open" item and waits up to 5 s for the module's home form to be
        ' visible.
        _startup.ToolStripMenuItemOpen.PerformClick()
        Pump(5000, Function() AirBack.modAirBack._frmHome IsNot Nothing AndAlso AirBack.modAirBack._frmHome.Visible)
        Return AirBack.modAirBack._frmHome
    End Function

    ''' <summary>
    ''' トレイの「今すぐバックアップ」は全てを、ホーム画面の「今すぐバックアップ実行」はチェックした行だけを
    ''' エージェントに頼み、ファイルが世代 00 に写る
    ''' </summary>
    <Fact>
    Public Sub BackupNow_FromTrayAndHomePanel_CopiesFiles()
        ' The tray's backup covers every source, so both the first and the second source get
        ' copied.
        WaitBackup(Sub() _startup.ToolStripMenuItemBackupNow.PerformClick())
        Assert.Equal("a", File.ReadAllText(GenPath(0, "a.txt")))
        Assert.Equal("c", File.ReadAllText(GenPath(1, "c.txt")))

        ' ホーム画面: 2 つ目の行だけチェックして実行（確認は「はい」）
        File.WriteAllText(Path.Combine(_src(0), "a.txt"), "a2")
        ' Both sources change, but only the second row is checked below. Only c.txt may therefore
        ' be recopied.
        File.WriteAllText(Path.Combine(_src(1), "c.txt"), "c2")
        Dim home = OpenHome()
        Assert.Equal(2, home.dgvInfoBackupSetting.RowCount)
        ' Column 0 holds the check box, and row 1 is the second source.
        home.dgvInfoBackupSetting(0, 1).Value = True
        ' The base timer would close the confirmation, which counts as cancel. It is stopped here,
        ' and this 20 ms timer presses Yes instead and records the box title.
        _watch.Stop()
        Dim yes As New Timer With {.Interval = 20}
        AddHandler yes.Tick, Sub()
                                 For Each f In Application.OpenForms.Cast(Of Form)().Where(Function(x) x.GetType().Name.Contains("MessageBox")).ToList()
                                     _boxes.Add(f.Text)
                                     f.GetType().GetMethod("YesClick", NonPublic).Invoke(f, {Nothing, EventArgs.Empty})
                                 Next
                             End Sub
        yes.Start()
        WaitBackup(Sub() ClickPanel(home.btnBackupNow))
        yes.Dispose()
        ' Exactly one confirmation must appear during the panel backup.
        Assert.Equal({"AirBack 確認"}, _boxes)
        Assert.Equal("c2", File.ReadAllText(GenPath(1, "c.txt")))
        ' The unchecked first row keeps its old copy "a". The check box is cleared once the run
        ' ends.
        Assert.Equal("a", File.ReadAllText(GenPath(0, "a.txt")))
        Assert.False(CBool(home.dgvInfoBackupSetting(0, 1).Value))
    End Sub

    ''' <summary>
    ''' エージェントが書いた今日の件数を、ホーム画面（成功数）とバックアップログ画面（バックアップ先毎の成功数・失敗数）が
    ''' 出す。日付の一覧には前の日もあり、「前の日へ」「次の日へ」でその日の件数に替わる
    ''' </summary>
    <Fact>
    Public Sub StatusCounts_ShownOnHomePanelAndBackupLogForToday()
        Dim yesterday As String = DateTime.Now.AddDays(-1).ToString("yyyyMMdd")
        ' This writes a status file for yesterday: section [dst], key "LD" plus the first prefix,
        ' and values 7,3,1. The backup log screen's "previous day" shows 7 and 3 from it.
        File.WriteAllText(Path.Combine(_logDir, "bk_" & yesterday & ".status"), "[" & _dst & "]" & vbCrLf & "LD" & _prefixes(0) & "=7,3,1," & vbCrLf)
        ' Deleting the second source makes its task fail. The home panel shows 0 with "初回未完了", and
        ' the log shows one failure.
        Directory.Delete(_src(1), True)
        WaitBackup(Sub() _startup.ToolStripMenuItemBackupNow.PerformClick())

        Dim home = OpenHome()
        Assert.Equal(2, home.dgvInfoBackupSetting.RowCount)
        Dim homeRows = Enumerable.Range(0, 2).Select(Function(r) String.Join(",", home.dgvInfoBackupSetting(1, r).Value, home.dgvInfoBackupSetting(4, r).Value,
                                                                         home.dgvInfoBackupSetting(5, r).Value, home.dgvInfoBackupSetting(6, r).Value)).ToArray
        ' Columns 1, 4, 5 and 6 are the source, its success count, its status text and its log
        ' prefix.
        Assert.Equal({_src(0) & ",2,," & _prefixes(0), _src(1) & ",0,初回未完了," & _prefixes(1)}, homeRows)

        _startup.ToolStripMenuItemLog.PerformClick()
        Pump(500)
        ' The log menu switches the home form to panel 9 with one tab, for the single destination.
        Assert.Same(home.ManagedPanel09, home.ManagePanels.SelectedPanel)
        Assert.Equal(1, home.TabControlLogBk.TabPages.Count)
        Dim grid = home.TabControlLogBk.TabPages(0).Controls.OfType(Of AirBack.UserStatusMonitor)().Single().dgvStatusBackup
        Dim rows = Function() Enumerable.Range(0, grid.RowCount).Select(Function(r) String.Join(",", grid(0, r).Value, grid(2, r).Value, grid(3, r).Value, grid(5, r).Value)).ToArray
        ' The date list holds yesterday, from the status file written above, followed by today.
        Assert.Equal({DateTime.Now.AddDays(-1).ToString("yyyy/MM/dd"), DateTime.Now.ToString("yyyy/MM/dd")}, home.cmbPanel7SelectDay.Items.Cast(Of String)())
        Assert.Equal({_src(0) & ",2,0," & _prefixes(0), _src(1) & ",0,1," & _prefixes(1)}, rows())
        ' "Previous day" shows only yesterday's row (7 successes, 3 failures). "Next day" brings
        ' back today's two rows.
        ClickPanel(home.btnPanel7Prev)
        Assert.Equal({_src(0) & ",7,3," & _prefixes(0)}, rows())
        ClickPanel(home.btnPanel7Next)
        Assert.Equal(2, grid.RowCount)
        Assert.Equal(_src(1) & ",0,1," & _prefixes(1), rows()(1))
        ' No message box may have been closed during any of this.
        Assert.Empty(_boxes)
    End Sub

    ''' <summary>
    ''' エージェントが失敗を知らせる（errFindFlag '1'）とトレイのアイコンがエラーになり、ログ画面を開くと
    ''' 通常に戻ってエージェントの旗も '0' に戻る
    ''' </summary>
    <Fact>
    Public Sub AgentError_TurnsIconToErrorAndLogScreenResetsIt()
        ' The missing source makes the backup fail, which the agent reports through shared memory.
        Directory.Delete(_src(1), True)
        WaitBackup(Sub() _startup.ToolStripMenuItemBackupNow.PerformClick())
        ' This waits up to 3 s, because the tray only shows the error when it next checks the
        ' agent.
        Pump(3000, Function() _startup.NotifyIconAirBack.Text.StartsWith("AirBack エラー"))
        Assert.StartsWith("AirBack エラー", _startup.NotifyIconAirBack.Text)

        ' Opening the log screen is what clears both the icon and the agent's flag.
        _startup.ToolStripMenuItemLog.PerformClick()
        Pump(500)
        Assert.Equal("AirBack", _startup.NotifyIconAirBack.Text)
        Dim sm As New AirBack.clsSharedMemoryForCommunication
        Dim errFindFlag As Byte = 0
        Dim errMessage As String = Nothing
        Assert.True(sm.GetErrorInfo(errFindFlag, errMessage))
        ' The flag is stored as the character '0', not as the byte 0.
        Assert.Equal(AscW("0"c), CInt(errFindFlag))
        Assert.Equal("", errMessage)
        ' 次の監視でもエラーに戻らない
        Pump(2500)
        ' The icon is checked again after 2.5 s. This shows the agent's flag was cleared too, not
        ' just the icon.
        Assert.Equal("AirBack", _startup.NotifyIconAirBack.Text)
    End Sub

    ''' <summary>
    ''' バックアップログ画面の今日の行の「詳細」は、その日のログを .log に関連付けたプログラム（start.sh と同じく
    ''' メモ帳の代替を /register で登録）で開く
    ''' </summary>
    <Fact>
    Public Sub BackupLogDetails_OpensTodaysLogInAssociatedViewer()
        ' A viewer program is registered for .log with /register, as start.sh does, so the
        ' "details" link has something to open.
        Dim notepad As String = Path.Combine(Path.GetDirectoryName(GetType(AgentChannelTests).Assembly.Location), "Notepad.exe")
        Assert.True(Process.Start(New ProcessStartInfo("mono", """" & notepad & """ /register") With {.UseShellExecute = False}).WaitForExit(15000))
        WaitBackup(Sub() _startup.ToolStripMenuItemBackupNow.PerformClick())
        _startup.ToolStripMenuItemLog.PerformClick()
        Pump(500)
        Dim grid = AirBack.modAirBack._frmHome.TabControlLogBk.TabPages(0).Controls.OfType(Of AirBack.UserStatusMonitor)().Single().dgvStatusBackup
        ' Row 0 belongs to the first source, whose log file name carries _prefixes(0).
        Assert.Equal(_prefixes(0), grid(5, 0).Value)
        ' The protected OnCellContentClick is called for column 4 of row 0, the same as clicking
        ' that row's "details" cell.
        GetType(DataGridView).GetMethod("OnCellContentClick", NonPublic).Invoke(grid, {New DataGridViewCellEventArgs(4, 0)})

        ' mono で動く代替のコマンドライン（/proc）に、今日のログのパスが引数としてある
        Dim cmdLine As String = notepad & vbNullChar & Path.Combine(_logDir, "bk_" & _prefixes(0) & "_" & _today & ".log") & vbNullChar
        ' /proc gives arguments separated by NUL. The expected text is the viewer path and then
        ' the whole log path, each followed by NUL, which holds only if the path with its space
        ' arrived as one argument.
        Dim viewer As Process = Nothing
        ' The process list is searched for up to 10 s, because the viewer starts asynchronously.
        Pump(10000, Function()
                        viewer = Process.GetProcesses().FirstOrDefault(Function(p) CommandLineOf(p).Contains(cmdLine))
                        Return viewer IsNot Nothing
                    End Function)
        Assert.NotNull(viewer)
        ' ファイルを読めて窓を出したまま動いている
        Pump(1000)
        ' One second later the same process is still running with the same command line.
        Assert.Contains(cmdLine, CommandLineOf(viewer))
        viewer.Kill()
        Assert.Empty(_boxes)
    End Sub

    ''' <summary>モニター用の共有メモリを閉じると、ビューのアドレスも消える（閉じたビューを二度使わない）</summary>
    <Fact>
    Public Sub MonitorMapClose_ClearsTheViewAddress()
        ' MakeFileMap fills the handle and view address through ByRef. CloseFileMap must set both
        ' back to IntPtr.Zero.
        Dim sm As New AirBack.clsSharedMemoryForMonitor
        Dim hFileMap, lpFileMap As IntPtr
        Assert.True(sm.MakeFileMap("ABCommunication.memory", hFileMap, lpFileMap))
        Assert.True(sm.CloseFileMap(hFileMap, lpFileMap))
        Assert.Equal(IntPtr.Zero, hFileMap)
        Assert.Equal(IntPtr.Zero, lpFileMap)
    End Sub

    ''' <summary>Linux の /proc から読むプロセスのコマンドライン（NUL 区切り）。終わったプロセスは ""</summary>
    Private Shared Function CommandLineOf(p As Process) As String
        ' If the process ends between listing and reading, the read raises IOException, and the
        ' function then returns "".
        Try
            Return File.ReadAllText("/proc/" & p.Id & "/cmdline")
        Catch ex As IOException
            Return ""
        End Try
    End Function

End Class

''' <summary>
''' Parallel runs are turned off for this collection because the shared memory is one per test
''' process.
''' </summary>
<CollectionDefinition("AgentChannel", DisableParallelization:=True)>
Public Class AgentChannelCollection
End Class
