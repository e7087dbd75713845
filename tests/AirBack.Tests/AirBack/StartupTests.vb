Imports System.IO
Imports System.Windows.Forms
Imports Xunit

''' <summary>
''' Collection("WinForms") puts these classes in one xUnit collection, so their tests run one after
''' another. They share Application.OpenForms, the My.Forms default instances and module fields such
''' as _frmHome.
''' </summary>
<Collection("WinForms")>
Public Class StartupTests
    Inherits AirBackTestBase

    ''' <summary>AirBack.xml が無い：トレイアイコンは出るがメニューと監視は止まり、初回設定ウィザードが開く</summary>
    <Fact>
    Public Sub FirstRunShowsWizardWithTrayMenuDisabled()
        ' This is the My.Forms default instance, so once the Finally block disposes it, the next
        ' test that reads frmStartup gets a new form.
        Dim startup = AirBack.My.MyProject.Forms.frmStartup
        Try
            startup.Show()
            ' The wizard need not be open when Show returns, so messages are pumped with a 20000
            ' ms limit until an frmFirstTime appears.
            Pump(20000, Function() OpenForm(Of AirBack.frmFirstTime)() IsNot Nothing)
            Dim wizard = OpenForm(Of AirBack.frmFirstTime)()
            Assert.NotNull(wizard)
            ' In the first-run state the startup form stays hidden and the tray icon is shown. The
            ' context menu, its Open item and the kick watcher all stay off while the wizard is
            ' open.
            Assert.False(startup.Visible)
            Assert.True(startup.NotifyIconAirBack.Visible)
            Assert.NotNull(startup.NotifyIconAirBack.Icon)
            Assert.False(startup.ContextMenuStripAirBack.Enabled)
            Assert.False(startup.ToolStripMenuItemOpen.Enabled)
            Assert.False(startup.FileSystemWatcherKick.EnableRaisingEvents)
            ' The settings path must be the per-test directory. The log check below reads that
            ' same directory's log folder.
            Assert.Equal(_setDir, AirBack.modAirBack._SetPath)
            ' Only the first op_*.log match is read, so this check relies on the fresh settings
            ' directory holding a single op log.
            Assert.Contains("初回設定ウィザード開始", File.ReadAllText(Directory.GetFiles(Path.Combine(_setDir, "log"), "op_*.log")(0)))
            ' An empty _boxes means startup raised no message box on the first-run path.
            Assert.Empty(_boxes)
        Finally
            ' 中断扱い（End）にならないよう完了済みにして閉じる
            For Each wizard In Application.OpenForms.OfType(Of AirBack.frmFirstTime)().ToList()
                wizard.GetType().GetField("_IsFinalSetted", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).SetValue(wizard, True)
                wizard.Close()
            Next
            ' The form is closed and then disposed, so the default instance is recreated for the
            ' next test.
            startup.Close()
            startup.Dispose()
        End Try
    End Sub

    ''' <summary>AirBack.xml がある：ウィザードは出ず、トレイの「開く」で frmHome が開き、左メニューの各画面がエラー無しで開く。「終了」で閉じる</summary>
    <Fact>
    Public Sub TrayOpenShowsHomeAndEachMenuScreen()
        Dim dest = TestEnv.NewDir("startup-dest")
        Dim src = TestEnv.NewDir("startup-src")
        ' Writing AirBack.xml before Show is what turns this into the configured path. It holds
        ' one enabled backup to dest with one enabled task whose source is src.
        File.WriteAllText(Path.Combine(_setDir, "AirBack.xml"),
            "<?xml version=""1.0"" encoding=""utf-8""?><AirBack><setting><edition>0</edition><maxLogNo>1</maxLogNo><loglevel>3</loglevel>" &
            "<logsavedays>30</logsavedays><compareOption>1</compareOption><backupSpeed>3</backupSpeed><backupSpeedAC>2</backupSpeedAC></setting>" &
            "<backup><dst>" & dest & "</dst><enable>1</enable><cloud>0</cloud><mediatype>1</mediatype><fileversion>1</fileversion><separateUpdate>1</separateUpdate>" &
            "<task><src>" & src & "</src><networkdrive>0</networkdrive><enable>1</enable><logfilePrefix>00001</logfilePrefix><cycle>0</cycle>" &
            "<intervalHour>1</intervalHour><gen>1</gen><crypt>0</crypt><compress>0</compress><cryptPhrase></cryptPhrase><vss>0</vss><syncdelete>1</syncdelete></task></backup></AirBack>")
        Dim startup = AirBack.My.MyProject.Forms.frmStartup
        Try
            startup.Show()
            ' The watcher being enabled is the signal that startup has loaded the settings, so the
            ' wait ends there (10000 ms limit).
            Pump(10000, Function() startup.FileSystemWatcherKick.EnableRaisingEvents)
            Assert.Null(OpenForm(Of AirBack.frmFirstTime)())
            Assert.True(startup.ToolStripMenuItemOpen.Enabled)
            Assert.True(startup.FileSystemWatcherKick.EnableRaisingEvents)

            ' PerformClick on the tray item runs the same Click handler as a user's choice.
            startup.ToolStripMenuItemOpen.PerformClick()
            ' _frmHome is a module field, so the wait covers both its assignment and the form
            ' becoming visible.
            Pump(3000, Function() AirBack.modAirBack._frmHome IsNot Nothing AndAlso AirBack.modAirBack._frmHome.Visible)
            Dim home = AirBack.modAirBack._frmHome
            Assert.True(home.Visible)
            Assert.Same(home.ManagedPanel01, home.ManagePanels.SelectedPanel)

            ' Each pair is a left-menu button and the panel it must select. No button in this list
            ' selects ManagedPanel04 or ManagedPanel06.
            For Each pair In {(home.btnPnlHome, home.ManagedPanel01), (home.btnSetBackup1, home.ManagedPanel02), (home.btnSetBackup2, home.ManagedPanel03),
                              (home.btnSetCommon1, home.ManagedPanel05), (home.btnSetCommon2, home.ManagedPanel07), (home.btnSetCommon3, home.ManagedPanel08),
                              (home.btnLogKind1, home.ManagedPanel09), (home.btnLogKind2, home.ManagedPanel10), (home.btnLogKind3, home.ManagedPanel11),
                              (home.btnPnlSupport, home.ManagedPanel12)}
                ClickPanel(pair.Item1)
                ' 500 ms of pumping lets the panel switch and any error box appear before the two
                ' checks.
                Pump(500)
                Assert.Same(pair.Item2, home.ManagePanels.SelectedPanel)
                Assert.Empty(_boxes)
            Next

            ' After End, the tray icon must be hidden and the op log must hold the shutdown line.
            startup.ToolStripMenuItemEnd.PerformClick()
            Pump(500)
            Assert.False(startup.NotifyIconAirBack.Visible)
            Assert.Contains("AirBack 終了", File.ReadAllText(Directory.GetFiles(Path.Combine(_setDir, "log"), "op_*.log")(0)))
        Finally
            ' frmHome is disposed only if the Open click got far enough to create it.
            If AirBack.modAirBack._frmHome IsNot Nothing Then AirBack.modAirBack._frmHome.Dispose()
            startup.Dispose()
        End Try
    End Sub

End Class
