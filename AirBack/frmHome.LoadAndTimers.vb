' Runs the main form's startup, its timers and its left-hand navigation. Load reads the settings
' XML, centres the window on first run, stamps the version and switches to the home panel through
' btnCommon_Click, which every navigation path shares. tmrWatch polls the drive list while the
' backup-to panel is shown and reinitialises each backup-to control when a drive appears or goes
' away. RefreshAfterDriveChanged, called from other threads, marshals onto the UI thread and
' starts tmrKickOuter. Its tick rereads the settings and re-runs the current panel's button
' handler with _isRefreshAfterDriveChanged set, so the usual leave-screen check is skipped.
Imports System.Configuration
Imports System.Runtime.InteropServices
Imports System.ComponentModel
Imports System.IO

Partial Public Class frmHome
    Inherits System.Windows.Forms.Form

#Region " Windows フォーム デザイナで必要です。"

#End Region

    ''' <summary>
    ''' Screen mode that btnCommon_Click passes to CheckBeforeScrSetting before leaving the current
    ''' screen; it is reset to OtherMode after every switch that gets past that check.
    ''' </summary>
    Private _eScrMode As enmScrMode = enmScrMode.OtherMode

    ''' <summary>
    ''' Caption table of 7 rows by 3 columns (back, next or action, cancel), one row per step.
    ''' </summary>
    Private ButtonSet2(,) As String = {{"", "追加", "削除"}, _
                                       {"", "適用", "キャンセル"}, _
                                       {"", "削除", "キャンセル"}, _
                                       {"", "次へ", "キャンセル"}, _
                                       {"戻る", "次へ", "キャンセル"}, _
                                       {"戻る", "次へ", "キャンセル"}, _
                                       {"戻る", "完了", "キャンセル"}}

    ''' <summary>
    ''' Caption table of 4 rows in the same back / next-or-save / cancel layout as ButtonSet2.
    ''' </summary>
    Private ButtonSet3(,) As String = {{"", "次へ", "キャンセル"}, _
                                       {"戻る", "次へ", "キャンセル"}, _
                                       {"戻る", "次へ", "キャンセル"}, _
                                       {"戻る", "保存", "キャンセル"}}

    Private _IndexTabOfBackupTo As Int32 = -1
    Private _ListViewSortOrder As SortOrder = SortOrder.None
    Private _isOptionChanged(2) As Boolean
    Private _ColorBar As System.Drawing.Color = Color.FromArgb(129, 167, 184)
    Private _ColorBtnSend As System.Drawing.Color = Color.FromArgb(75, 129, 153)

    ''' <summary>
    ''' True only while tmrKickOuter_Tick replays a panel button; btnCommon_Click reads it to skip
    ''' the unsaved-change check during that replay.
    ''' </summary>
    Private _isRefreshAfterDriveChanged As Boolean = False
    ''' <summary>
    ''' Opens the log panel as if its button were clicked; because the sender is not Nothing, the
    ''' leave-screen check still applies.
    ''' </summary>
    Friend Sub ClickbtnLog()
        Dim e As New EventArgs
        btnCommon_Click(btnPnlLog, e)
    End Sub

#Region "ListViewSorter"

    ''' <summary>
    ''' Handler attached in frmHome_Load to My.Settings.SettingChanging; it keeps the saved
    ''' LocationFrmHome to positions taken while the form is in the Normal state, so a minimised or
    ''' maximised position is not stored.
    ''' </summary>
    Private Sub Settings_SettingChanging(ByVal sender As Object, ByVal e As SettingChangingEventArgs)
        Try
            If Not (Me.WindowState = FormWindowState.Normal) Then
                If e.SettingName = "LocationFrmHome" Then
                    e.Cancel = True
                End If
            End If
        Catch ex As Exception
            ' Logs the failure, then rethrows it wrapped with this method's name appended on a new
            ' line.
            _AccessLog.WriteLog(AccessLog.AccessLog.enmLogKind.OPERATION,
                                Now,
                                AccessLog.AccessLog.enmMessageLevel.ERR,
                                System.Reflection.MethodBase.GetCurrentMethod().DeclaringType.Name,
                                System.Reflection.MethodBase.GetCurrentMethod().Name,
                                ,
                                ,
                                ,
                                "",
                                ex.Message,
                                "",
                                "")
            Throw New ApplicationException(ex.Message & vbCrLf & System.Reflection.MethodBase.GetCurrentMethod().Name)
        End Try
    End Sub

#End Region
#Region "Method"
    ''' <summary>
    ''' Passes the result code to _RestoreOrDelete; when no such object exists the value is dropped
    ''' without error.
    ''' </summary>
    Friend Sub SetRstResult(iRet As Integer)
        If Not _RestoreOrDelete Is Nothing Then
            _RestoreOrDelete.SetRstResult = iRet
        End If
    End Sub
    ''' <summary>
    ''' Same forwarding as SetRstResult, for the ready flag.
    ''' </summary>
    Friend Sub SetRstReady(IsReady As Boolean)
        If Not _RestoreOrDelete Is Nothing Then
            _RestoreOrDelete.SetRstReady = IsReady
        End If
    End Sub
    ''' <summary>
    ''' Switches to the support panel by routing through the support button's click handler.
    ''' </summary>
    Friend Function KickSupportForm() As Boolean
        Dim e As New EventArgs()
        btnCommon_Click(Me.btnPnlSupport, e)
    End Function
    ''' <summary>
    ''' Safe to call off the UI thread: Invoke runs OnTmrKick on the form's thread and blocks until
    ''' it returns, and the refresh itself happens later on the timer tick.
    ''' </summary>
    Friend Sub RefreshAfterDriveChanged()
        Dim dlgtmrKick As New AddDelegateKickTmr(AddressOf Me.OnTmrKick)
        Me.Invoke(DirectCast(dlgtmrKick, [Delegate]))
    End Sub
#End Region

#Region "Handler"
    Private Sub OnTmrKick()
        ' Starting the timer instead of refreshing here lets the actual reload run from the
        ' message loop after the caller's Invoke has returned.
        Me.tmrKickOuter.Enabled = True
    End Sub
    Private Sub tmrKickOuter_Tick(sender As Object, e As EventArgs) Handles tmrKickOuter.Tick
        Try
            ' Disabled first so each kick gives one refresh, even if the work below fails.
            Me.tmrKickOuter.Enabled = False
            Dim strErrMessage As String = ""

            ' Settings are rebuilt from file because a drive change can alter them; on failure the
            ' error is shown and the panels are left as they were.
            _RdWrSettingXML = New ReadWriteXML.ReadWriteConfigXML(_SetPath, _LogPath, ReadWriteXML.ReadWriteConfigXML.enmMode.ForPC, _AccessLog)
            If Not _RdWrSettingXML.Read(_SetPath, _SettingMain, _SettingsSeparate, strErrMessage, True) Then
                MessageBox.Show(Me, "設定ファイルの読込みに失敗しました。" & vbCrLf & strErrMessage, "AirBack エラー", MessageBoxButtons.OK, MessageBoxIcon.Error)
                Exit Sub
            End If
            Me.SuspendLayout()
            ' Raised around the replayed click so btnCommon_Click does not ask about pending
            ' changes on the current screen.
            _isRefreshAfterDriveChanged = True
            ' Only panels 01, 02, 03 and 09 are redrawn; for any other selected panel nothing is
            ' replayed.
            Dim index As Integer = ManagePanels.Panels.IndexOf(ManagePanels.SelectedPanel)
            Select Case index
                Case CommonVB.ManagePanels.IndexPanels.Panel01
                    btnCommon_Click(Me.btnPnlHome, e)
                Case CommonVB.ManagePanels.IndexPanels.Panel02
                    btnSetBackup_Click(Me.btnSetBackup1, e)
                Case CommonVB.ManagePanels.IndexPanels.Panel03
                    btnSetBackup_Click(Me.btnSetBackup2, e)
                Case CommonVB.ManagePanels.IndexPanels.Panel09
                    btnLogKind_Click(btnLogKind1, e)
            End Select
            _isRefreshAfterDriveChanged = False
            Me.ResumeLayout()
        Catch ex As Exception
            ' Balances the SuspendLayout above if the failure came after it; the error is logged
            ' only, with no message box.
            Me.ResumeLayout()
            _AccessLog.WriteLog(AccessLog.AccessLog.enmLogKind.OPERATION, Now, AccessLog.AccessLog.enmMessageLevel.ERR, System.Reflection.MethodBase.GetCurrentMethod().DeclaringType.Name, System.Reflection.MethodBase.GetCurrentMethod().Name, , , , "", ex.Message, "", "")
        End Try
    End Sub
#End Region

#Region "Constructor"
    Public Sub New()

        ' この呼び出しは、Windows フォーム デザイナで必要です。
        InitializeComponent()

        ' InitializeComponent() 呼び出しの後で初期化を追加します。
        Dim g As Graphics = Me.CreateGraphics()
        g.Dispose()
    End Sub
#End Region

#Region "EventHandler"
    Private Sub frmHome_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Try
            Me.ImageListForSelect.Images.Clear()
            Me.ImageListForSelect.Images.Add(My.Resources.HardDisk)
            Me.ImageListForSelect.Images.Add(My.Resources.USB)
            Me.ImageListForSelect.Images.Add(My.Resources.Network)

            Dim strErrMessage As String = ""

            ' Settings must load before anything else is built; on failure the form stays empty
            ' and Load returns before SuspendLayout, so no ResumeLayout is owed.
            _RdWrSettingXML = New ReadWriteXML.ReadWriteConfigXML(_SetPath, _LogPath, ReadWriteXML.ReadWriteConfigXML.enmMode.ForPC, _AccessLog)
            If Not _RdWrSettingXML.Read(_SetPath, _SettingMain, _SettingsSeparate, strErrMessage, True) Then
                MessageBox.Show(Me, "設定ファイルの読込みに失敗しました。" & vbCrLf & strErrMessage, "AirBack エラー", MessageBoxButtons.OK, MessageBoxIcon.Error)
                Exit Sub
            End If
            Me.SuspendLayout()

            ' Marks the session as normal (interactive) mode before logging the screen display.
            My.Settings.ActMode = frmHome.enmActMode.Normal

            _AccessLog.WriteLog(AccessLog.AccessLog.enmLogKind.OPERATION, Now, AccessLog.AccessLog.enmMessageLevel.INFORMATION, System.Reflection.MethodBase.GetCurrentMethod().DeclaringType.Name, System.Reflection.MethodBase.GetCurrentMethod().Name, , , , "", "ノーマル画面表示", "", "")
            AddHandler My.Settings.SettingChanging, AddressOf Settings_SettingChanging
            ' On first run the stored location still equals _FirstPoint, so the form is centred: a
            ' 1920x1080 screen and an 800x600 form give (960-400, 540-300) = (560, 240).
            If My.Settings.LocationFrmHome = _FirstPoint Then
                My.Settings.LocationFrmHome = New Point(Screen.PrimaryScreen.Bounds.Width / 2 - Me.Width / 2, Screen.PrimaryScreen.Bounds.Height / 2 - Me.Height / 2)
            End If

            Dim strVSS As String
            Dim strVersion As String
            Dim strVssDate As String
            strVersion = ""
            strVSS = ""
            strVssDate = ""
            ' The last argument is False here and True in the support branch of btnCommon_Click.
            CommonVB.CommonFunc.GetMeVersionWithAgent(strVersion, strVSS, strVssDate, False)
            Me.Text &= "Version " & strVersion
            If _debugMode Then
                Me.Text &= " /debug"
            End If
            Me.lblVersion.Text = strVersion
            ' The Professional edition swaps the header image and reveals the image backup button,
            ' which otherwise keeps its designer state.
            If _enmProVersion = CommonVB.CommonFunc.enmProVersion.Professional Then
                PanelHead.BackgroundImage = My.Resources.RI_airback2_hachimaki_Pro
                btnPnlImageBackup.Visible = True
                btnPnlImageBackup.Enabled = True
            End If

            ' These lists and the tab manager must exist before the SetCommon calls and the home
            ' switch below, which may use them.
            _SetBackupFrom2 = New List(Of SetBackupFrom2.SetBackupFrom2)
            _SetBackupTo = New List(Of SetBackupTo.SetBackupTo)
            _TabPageManagerTo = New TabMangerForGC(Me.TabBackupTo)
            CommonVB.CommonFunc.ReadjustSplitContainerForDpi(SplitContainerMain)
            SetCommon1Data()
            SetCommon2Data()
            SetCommon3Data()

            ' Passes the real Load EventArgs; the sender is the home button, so ChangeButtonLayout
            ' runs for it.
            btnCommon_Click(btnPnlHome, e)

            ' Grid, log tabs and list view are shrunk to their minimum sizes, then PanelEx is put
            ' 2 pixels under the grid and lblInfo2 2 pixels above PanelDrives.
            dgvInfoBackupSetting.Size = dgvInfoBackupSetting.MinimumSize
            Me.TabControlLogBk.Size = Me.TabControlLogBk.MinimumSize
            Me.TabControlLogRt.Size = Me.TabControlLogRt.MinimumSize
            ListViewPanel9.Size = ListViewPanel9.MinimumSize
            PanelEx.Top = dgvInfoBackupSetting.Top + dgvInfoBackupSetting.Height + 2
            lblInfo2.Top = PanelDrives.Top - lblInfo2.Height - 2
            Me.ResumeLayout()
        Catch ex As Exception
            Me.ResumeLayout()
            _AccessLog.WriteLog(AccessLog.AccessLog.enmLogKind.OPERATION, Now, AccessLog.AccessLog.enmMessageLevel.ERR, System.Reflection.MethodBase.GetCurrentMethod().DeclaringType.Name, System.Reflection.MethodBase.GetCurrentMethod().Name, , , , "", ex.Message, "", "")
            MessageBox.Show(Me, System.Reflection.MethodBase.GetCurrentMethod().ReflectedType.Name & ":" & System.Reflection.MethodBase.GetCurrentMethod().Name & ControlChars.CrLf & ex.Message, "AirBack エラー", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub

    Private Sub tmrWatch_Tick(ByVal sender As Object, ByVal e As EventArgs) Handles tmrWatch.Tick
        Try
            ' Polling happens only while the backup-to panel is visible; changes made while it is
            ' hidden are found on the first tick after it shows again.
            If Not ManagedPanel03.Visible Then Exit Sub
            Dim xdrive As String
            Dim i As Integer
            Dim lstAdd As New List(Of String)
            Dim lstDel As New List(Of String)
            ' First tick: both snapshots get the same drive state, so CheckDeffLst finds no
            ' difference and no refresh is triggered at start.
            If _lstDrivesSave Is Nothing And _lstDrivesNow Is Nothing Then
                ' There are 24 slots, for drive letters C to Z. Any other name (A, B, or "/" under
                ' Mono) is skipped below, which keeps the index inside the slots.
                ReDim _lstDrivesSave(23)
                ReDim _lstDrivesNow(23)
                For j As Integer = 0 To _lstDrivesSave.Length - 1
                    ' Slot j holds letter C+j: slot 0 is C, slot 2 is E, slot 23 is Z.
                    _lstDrivesSave(j).name = Chr(AscW("C"c) + j)
                    _lstDrivesNow(j).name = Chr(AscW("C"c) + j)
                Next
                Dim drvs() As IO.DriveInfo = IO.DriveInfo.GetDrives()
                For Each drv As IO.DriveInfo In drvs
                    xdrive = drv.Name.Substring(0, 1).ToUpper
                    If xdrive >= "C" And xdrive <= "Z" Then
                        ' Only removable and fixed drives are tracked; network, optical and other
                        ' types stay unrecognised in every slot.
                        If drv.DriveType = IO.DriveType.Removable Or drv.DriveType = IO.DriveType.Fixed Then
                            ' Letter to slot, for example "E": 69 - 67 = 2.
                            i = Asc(xdrive) - AscW("C"c)
                            _lstDrivesSave(i).isRecognized = True
                            _lstDrivesSave(i).isReady = drv.IsReady
                            _lstDrivesNow(i).isRecognized = True
                            _lstDrivesNow(i).isReady = drv.IsReady
                        End If
                    End If
                Next
            End If
            ' The current snapshot is cleared before each poll so a drive missing from GetDrives
            ' ends up unrecognised and not ready.
            For j As Integer = 0 To _lstDrivesNow.Length - 1
                _lstDrivesNow(j).isRecognized = False
                _lstDrivesNow(j).isReady = False
            Next
            Dim drvs2() As IO.DriveInfo = IO.DriveInfo.GetDrives()
            For Each drv As IO.DriveInfo In drvs2
                xdrive = drv.Name.Substring(0, 1).ToUpper
                If xdrive >= "C" And xdrive <= "Z" Then
                    If drv.DriveType = IO.DriveType.Removable Or drv.DriveType = IO.DriveType.Fixed Then
                        i = Asc(xdrive) - AscW("C"c)
                        _lstDrivesNow(i).isRecognized = True
                        _lstDrivesNow(i).isReady = drv.IsReady
                    End If
                End If
            Next
            lstAdd.Clear()
            lstDel.Clear()

            ' Compares the previous and current snapshots and fills lstAdd and lstDel with the
            ' drives that differ.
            CheckDeffLst(_lstDrivesSave, _lstDrivesNow, lstAdd, lstDel)
            ' A copy is stored, not the reference, so clearing _lstDrivesNow on the next tick does
            ' not also clear the saved array.
            _lstDrivesSave = _lstDrivesNow.Clone()

            If lstAdd.Count = 0 And lstDel.Count = 0 Then Exit Sub

            Dim sdrv As CommonVB.SingletonDrives = CommonVB.SingletonDrives.GetInstance()
            ' The shared drive list is refreshed once, then every backup-to control is
            ' reinitialised from it.
            sdrv.doRefresh()
            For i = 0 To _SetBackupTo.Count - 1
                _SetBackupTo(i).InitControl(sdrv, _TimeOut, False, True)
            Next

        Catch ex As Exception
            _AccessLog.WriteLog(AccessLog.AccessLog.enmLogKind.OPERATION, Now, AccessLog.AccessLog.enmMessageLevel.ERR, System.Reflection.MethodBase.GetCurrentMethod().DeclaringType.Name, System.Reflection.MethodBase.GetCurrentMethod().Name, , , , "", ex.Message, "", "")
            ' Errors are logged and rethrown from the timer callback wrapped with this method's
            ' name.
            Throw New ApplicationException(ex.Message & vbCrLf & System.Reflection.MethodBase.GetCurrentMethod().Name)
        End Try
    End Sub


    ''' <summary>
    ''' Shared handler for every navigation button, also called directly by other methods with a
    ''' button as sender.
    ''' </summary>
    Private Sub btnCommon_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) _
    Handles btnPnlHome.Click, btnPnlBackup.Click, btnPnlRestore.Click, btnPnlOption.Click, btnPnlLog.Click, btnPnlSupport.Click, btnPnlImageBackup.Click
        Try
            ' When not in a replay, a False from CheckBeforeScrSetting stops the switch, unless
            ' sender is Nothing; a Nothing sender always proceeds.
            If Not _isRefreshAfterDriveChanged Then
                If Not CheckBeforeScrSetting(_eScrMode, enmScrMode.OtherMode, True) AndAlso sender IsNot Nothing Then Exit Sub
            End If
            _eScrMode = enmScrMode.OtherMode

            Me.SuspendLayout()
            ' Restore and image backup skip ChangeButtonLayout; the other buttons pass themselves
            ' to it.
            If Not (sender Is Me.btnPnlRestore Or sender Is Me.btnPnlImageBackup) Then
                ChangeButtonLayout(sender)
            End If
            ' Select Case True takes the first Case whose comparison holds, so the sender is
            ' matched by identity against each button.
            Select Case True
                Case sender Is Me.btnPnlHome
                    lblHead.Text = "ホーム"
                    SetPanel1Data()
                    ManagePanels.SelectedPanel = ManagedPanel01
                Case sender Is Me.btnPnlBackup
                    btnSetBackup_Click(Me.btnSetBackup1, e)
                Case sender Is Me.btnPnlRestore
                    KickRestoreLocal()
                Case sender Is Me.btnPnlOption
                    btnSetCommon_Click(Me.btnSetCommon1, e)
                Case sender Is Me.btnPnlLog
                    btnLogKind_Click(btnLogKind1, e)
                Case sender Is Me.btnPnlSupport
                    lblHead.Text = "サポート"
                    Dim strVersionBase As String
                    Dim strVersionMain As String
                    Dim strVssDate As String
                    Dim strDirCommonData As String
                    Dim strFilePathIni As String
                    Dim objSetFileCollector As AirBackSupport.InterfaceSupportFileCollector

                    Cursor = Cursors.WaitCursor

                    strVersionBase = ""
                    strVersionMain = ""
                    strVssDate = ""
                    CommonVB.CommonFunc.GetMeVersionWithAgent(strVersionBase, strVersionMain, strVssDate, True)

                    ' Builds CommonApplicationData\RI\<exe name>\<user name>, and an ini name from
                    ' the exe: "AirBack.exe" gives "AirBack.ini".
                    strDirCommonData = IO.Path.Combine(System.Environment.GetFolderPath(Environment.SpecialFolder.CommonApplicationData), "RI", Path.GetFileNameWithoutExtension(Application.ExecutablePath), Environment.UserName)
                    strFilePathIni = Path.GetFileNameWithoutExtension(Application.ExecutablePath) & ".ini"

                    objSetFileCollector = New clsCopySupportFiles

                    Dim strProxyUser, strProxyPass, strProxyServerPort As String
                    Dim bChangeProxy As Boolean
                    Dim bSetCanceled As Boolean
                    strProxyUser = ""
                    strProxyPass = ""
                    strProxyServerPort = ""
                    bChangeProxy = False
                    bSetCanceled = False


                    Dim updateSettings As AirBackSupport.userControlSupport.enmRegistedUserInfo
                    Dim typRegistedLicence As AirBackSupport.userControlSupport.enmRegistedLicence
                    Dim timeLimit As AirBackSupport.userControlSupport.enmTimeLimit
                    Dim qtyLicence As AirBackSupport.userControlSupport.enmQtyLicence

                    ' Proxy values are read from settings first so the support control starts with
                    ' them.
                    GetSettingProxy(strProxyUser, strProxyPass, strProxyServerPort, bChangeProxy)


                    UserControlSupport.ModeDebug = _debugMode
                    UserControlSupport.VersionMain = strVersionBase
                    UserControlSupport.logDirectory = _LogPath
                    UserControlSupport.SetSupportFileCollector = objSetFileCollector
                    UserControlSupport.SetLimitSupport = _supportLimit
                    UserControlSupport.proxyUser = strProxyUser
                    UserControlSupport.proxyPass = strProxyPass

                    ' Init gets the proxy variables and bSetCanceled, which are checked right
                    ' after it.
                    UserControlSupport.Init(_debugMode, System.IO.Path.Combine(strDirCommonData, strFilePathIni), False, False, False, False, typRegistedLicence, timeLimit, qtyLicence, updateSettings, strProxyUser, strProxyPass, strProxyServerPort, bChangeProxy, bSetCanceled, False)

                    ' The proxy values are saved back only when bSetCanceled is True after Init.
                    If bSetCanceled Then
                        SaveSettingProxy(strProxyUser, strProxyPass, strProxyServerPort, bChangeProxy)
                    End If
                    ' The cursor is reset here, so it stays a wait cursor if anything between this
                    ' and the WaitCursor line throws.
                    Cursor = Cursors.Default
                    ManagePanels.SelectedPanel = ManagedPanel12
                Case sender Is Me.btnPnlImageBackup
                    KickImageBackup()
            End Select
            Me.ResumeLayout()
        Catch ex As Exception
            Me.ResumeLayout()
            _AccessLog.WriteLog(AccessLog.AccessLog.enmLogKind.OPERATION, Now, AccessLog.AccessLog.enmMessageLevel.ERR, System.Reflection.MethodBase.GetCurrentMethod().DeclaringType.Name, System.Reflection.MethodBase.GetCurrentMethod().Name, , , , "", ex.Message, "", "")
            MessageBox.Show(Me, System.Reflection.MethodBase.GetCurrentMethod().ReflectedType.Name & ":" & System.Reflection.MethodBase.GetCurrentMethod().Name & ControlChars.CrLf & ex.Message, "AirBack エラー", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub

    Private Sub KickImageBackup()
        Try
            Dim strExePath As String
            strExePath = Environment.GetFolderPath(Environment.SpecialFolder.ProgramFiles)
            If strExePath = "" Then strExePath = If(Environment.GetEnvironmentVariable("ProgramFiles"), "")   ' Mono: GetFolderPath(ProgramFiles) は ""
            ' Removes " (x86)" so a 32-bit process still targets the native folder: "C:\Program
            ' Files (x86)" becomes "C:\Program Files".
            strExePath = strExePath.Replace(" (x86)", "")
            strExePath = IO.Path.Combine(strExePath, "Paragon Software\Recovery Media Builder\program\rmb2\rmbwizard.exe")
            If Not IO.File.Exists(strExePath) Then
                MessageBox.Show(Me, "イメージバックアップのプログラムが存在しません。", "AirBack 注意", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                Exit Sub
            End If

            ' The loop exits on its first pass, so any running process with this name stops a
            ' second launch.
            Dim processes() As Process = Process.GetProcessesByName("rmbwizard")
            For Each p As Process In processes
                MessageBox.Show(Me, "すでに起動しています。", "AirBack 注意", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                Exit Sub
            Next

            Dim psi As New System.Diagnostics.ProcessStartInfo()
            psi.FileName = strExePath '開くファイル(実行ファイル)のパス
            ' The "runas" verb only takes effect through the shell, so UseShellExecute must stay
            ' True for the elevation request.
            psi.UseShellExecute = True 'シェルを使用する
            psi.Verb = "runas" '動詞として"runas"を指定
            Dim p1 As System.Diagnostics.Process = System.Diagnostics.Process.Start(psi)

        Catch ex As ComponentModel.Win32Exception
            ' A Win32Exception with native code 1223 is ignored without a log or message; any
            ' other code is logged and shown.
            If ex.NativeErrorCode <> 1223 Then
                _AccessLog.WriteLog(AccessLog.AccessLog.enmLogKind.OPERATION, Now, AccessLog.AccessLog.enmMessageLevel.ERR, System.Reflection.MethodBase.GetCurrentMethod().DeclaringType.Name, System.Reflection.MethodBase.GetCurrentMethod().Name, , , , "", ex.Message, "", "")
                MessageBox.Show(Me, System.Reflection.MethodBase.GetCurrentMethod().ReflectedType.Name & ":" & System.Reflection.MethodBase.GetCurrentMethod().Name & ControlChars.CrLf & ex.Message, "AirBack エラー", MessageBoxButtons.OK, MessageBoxIcon.Error)
            End If
        Catch ex As Exception
            ' Other failures, such as a missing path or a launch error, are logged and reported to
            ' the user.
            _AccessLog.WriteLog(AccessLog.AccessLog.enmLogKind.OPERATION, Now, AccessLog.AccessLog.enmMessageLevel.ERR, System.Reflection.MethodBase.GetCurrentMethod().DeclaringType.Name, System.Reflection.MethodBase.GetCurrentMethod().Name, , , , "", ex.Message, "", "")
            MessageBox.Show(Me, System.Reflection.MethodBase.GetCurrentMethod().ReflectedType.Name & ":" & System.Reflection.MethodBase.GetCurrentMethod().Name & ControlChars.CrLf & ex.Message, "AirBack エラー", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub

#End Region
End Class
