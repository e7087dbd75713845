Imports System.IO
Imports System.Threading
Imports AccessLog.AccessLog

''' <summary>
''' 常駐フォーム（My.Application の MainForm）。画面には出さず、タスクトレイのアイコンとメニュー、
''' エージェントとの通信（共有メモリ ABCommunication.memory）、初回設定ウィザードの起動を受け持つ。
''' 他のフォームからは既定のインスタンス（frmStartup.X / My.Forms.frmStartup.X）で呼ばれる。
''' </summary>
Public Class frmStartup

#Region "定数／変数定義"

    ''' <summary>
    ''' トレイアイコンの状態
    ''' </summary>
    Private Enum enmIconState
        None = -1
        '待機中
        Normal = 0
        'バックアップ中（緑と反転を交互に表示）
        Running = 1
        'エラー発生
        ErrorOccur = 2
        'エージェントと通信できない
        NoAgent = 3
    End Enum

    'エージェント（プログラムと同じフォルダ）
    Private Const AGENT_EXE As String = "AirBackAgent.exe"
    '全てのバックアップを対象にする要求
    Private Const BACKUP_ALL As String = "00000"
    '今すぐバックアップの受付待ち（ミリ秒）
    Private Const WAIT_BACKUP_REQUEST As Integer = 300000
    'キックファイルの拡張子
    Private Const KICK_EXT As String = ".kick"

    'エージェント通信用共有メモリ
    Private _smCommunication As clsSharedMemoryForCommunication = Nothing
    Private ReadOnly _lockCommunication As New Object
    Private _isConnecting As Boolean = False

    'ユーザー毎の設定ファイル（CommonApplicationData\RI\<exe>\<user>\<exe>.ini）
    Private _IniFile As String = ""
    'AirBack.xml が無い（初回起動）
    Private _isFirstTime As Boolean = False
    'サポートコントロールの初期化済み
    Private _isInitSupport As Boolean = False

    Private _eIconState As enmIconState = enmIconState.None
    Private _isReverse As Boolean = False

#End Region

#Region "起動／終了"

    ''' <summary>
    ''' Order matters here: the ini path comes first, then the folders, then the log. An exception
    ''' before _AccessLog is assigned can only be shown in a message box (see the check in the
    ''' Catch).
    ''' </summary>
    Private Sub frmStartup_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Try
            '設定ファイル（ユーザー毎）
            Dim strExe As String = Path.GetFileNameWithoutExtension(Application.ExecutablePath)
            ' The per-user folder is CommonApplicationData\RI\<exe name>\<user name>. Its parent
            ' folder holds the shared ini that clsUpdateIni compares against.
            Dim strIniDir As String = Path.Combine(Environment.GetFolderPath(Environment.SpecialFolder.CommonApplicationData), "RI", strExe, Environment.UserName)
            _IniFile = Path.Combine(strIniDir, strExe & ".ini")
            ' 旧インストーラーで作られたユーザー毎の ini を、インストール時の共通 ini に合わせて更新する
            Dim objUpdateIni As New clsUpdateIni(Path.Combine(Path.GetDirectoryName(strIniDir), strExe & ".ini"), _IniFile)
            ' Runs before any ReadStringFromIni call, so the reads below see the updated per-user
            ' ini.
            objUpdateIni.Update()

            ' ini に無い時は ini のフォルダ（AirBack.xml もここ）、その下の Log、システムの一時フォルダ
            _SetPath = ReadStringFromIni(_IniFile, "Folder", "Set", "")
            ' An empty result covers both a missing key and an empty value; either way the
            ' per-user ini folder is used.
            If _SetPath = "" Then _SetPath = strIniDir
            _LogPath = ReadStringFromIni(_IniFile, "Folder", "Log", "")
            If _LogPath = "" Then _LogPath = Path.Combine(strIniDir, "Log")
            _TmpPath = ReadStringFromIni(_IniFile, "Folder", "Temp", "")
            If _TmpPath = "" Then _TmpPath = Path.GetTempPath
            _TimeOut = ReadIntegerFromIni(_IniFile, "Network", "Timeout", 5000)
            ' A missing key gives the default 5000. A zero or negative value is also replaced by
            ' 5000, so _TimeOut is always positive.
            If _TimeOut <= 0 Then _TimeOut = 5000
            ' Only the settings and log folders are created; the temp folder is not.
            ' CreateDirectory does nothing when the folder already exists.
            Directory.CreateDirectory(_SetPath)
            Directory.CreateDirectory(_LogPath)

            ' From here on _AccessLog is not Nothing, so every later handler writes to it without
            ' checking.
            _AccessLog = New AccessLog.AccessLog(_LogPath)

            'フォームのロケーション（未保存の印）
            _FirstPoint = New Point(-1, -1)
            'ライセンスキーとエディション
            ReDim _LicenceKey(3)
            ' Every slot is preset to "" so that a failed or partial GetLicensekey leaves empty
            ' strings, not Nothing.
            For i As Integer = 0 To _LicenceKey.Length - 1
                _LicenceKey(i) = ""
            Next
            ' The edition is worked out from the four parts only when a key was found; otherwise
            ' it is always the standard edition.
            If GetLicensekey(_LicenceKey(0), _LicenceKey(1), _LicenceKey(2), _LicenceKey(3)) Then
                _enmProVersion = CommonVB.CommonFunc.IdentifyProVersion(_LicenceKey(0), _LicenceKey(1), _LicenceKey(2), _LicenceKey(3))
            Else
                _enmProVersion = CommonVB.CommonFunc.enmProVersion.StandardVersion
            End If
            _debugMode = False
            For Each strArg As String In My.Application.CommandLineArgs
                ' The match is trimmed and case-insensitive, so " /DEBUG" also turns debug mode
                ' on. No argument turns it back off.
                If strArg.Trim.ToLower = "/debug" Then _debugMode = True
            Next
            ' An empty limit is what InitSupport later hands to the support control.
            _supportLimit = ""

            _AccessLog.WriteLog(enmLogKind.OPERATION, Now, enmMessageLevel.INFORMATION, _
                                System.Reflection.MethodBase.GetCurrentMethod().DeclaringType.Name, _
                                System.Reflection.MethodBase.GetCurrentMethod().Name, 0, 0, 0, "", "AirBack 起動", "", "")

            'スプラッシュ（「スプラッシュを表示しない」= [Splash] Set=1 の時は出さない）
            If ReadIntegerFromIni(_IniFile, "Splash", "Set", 0) <> 1 Then
                ' Shown modelessly, so Load carries on while the splash is visible.
                Dim frmSplash As New frmSplashAirBack
                frmSplash.Show()
            End If

            '設定ファイル
            _isFirstTime = Not File.Exists(Path.Combine(_SetPath, "AirBack.xml"))
            _RdWrSettingXML = New ReadWriteXML.ReadWriteConfigXML(_SetPath, _LogPath, ReadWriteXML.ReadWriteConfigXML.enmMode.ForPC, _AccessLog)
            ' On first start nothing is read, and _SettingMain keeps whatever value it already
            ' had. ChangeDriveLetter checks it for Nothing.
            If Not _isFirstTime Then
                Dim strErrMessage As String = ""
                ' A failed read is only logged. Start-up continues with whatever the read left in
                ' the settings objects.
                If Not _RdWrSettingXML.Read(_SetPath, _SettingMain, _SettingsSeparate, strErrMessage, True) Then
                    _AccessLog.WriteLog(enmLogKind.OPERATION, Now, enmMessageLevel.ERR, _
                                        System.Reflection.MethodBase.GetCurrentMethod().DeclaringType.Name, _
                                        System.Reflection.MethodBase.GetCurrentMethod().Name, 0, 0, 0, "", strErrMessage, "", "")
                End If
            End If

            'タスクトレイ
            FileSystemWatcherKick.Path = _SetPath
            ' An empty Tag means "not backing up"; tmrStatus_Tick sets it to "BACKUP" while a
            ' backup request is pending.
            NotifyIconAirBack.Tag = ""
            ' The gray icon stays until a timer tick finds a live connection.
            SetIconState(enmIconState.NoAgent)
            ToolStripMenuItemBackupNow.Image = My.Resources.backupNow.ToBitmap
            NotifyIconAirBack.Visible = True

            'エージェントとの接続（見つからない時は待つので別スレッド）と状態の監視
            ConnectAgent()
            ' The first tick may still find no connection. It then calls ConnectAgent again, which
            ' returns at once while the first attempt is running.
            tmrStatus.Enabled = True

        Catch ex As Exception
            ' Load can fail before the log exists, for example while updating the ini or creating
            ' folders, so the log is written only if it was built.
            If _AccessLog IsNot Nothing Then
                _AccessLog.WriteLog(enmLogKind.OPERATION, Now, enmMessageLevel.ERR, _
                                    System.Reflection.MethodBase.GetCurrentMethod().DeclaringType.Name, _
                                    System.Reflection.MethodBase.GetCurrentMethod().Name, 0, 0, 0, "", ex.Message, "", "")
            End If
            MessageBox.Show(System.Reflection.MethodBase.GetCurrentMethod().ReflectedType.Name & ":" & System.Reflection.MethodBase.GetCurrentMethod().Name & vbCrLf & ex.Message, _
                            "AirBack エラー", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub

    Private Sub frmStartup_Shown(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Shown
        Try
            ' このフォームは表示しない
            Me.Hide()

            ' During the wizard, every menu item and the menu itself are disabled. The tray
            ' double-click reads ToolStripMenuItemOpen.Enabled to tell that the wizard is active.
            If _isFirstTime Then
                ' 初回設定が終わるまでメニューとキックの監視は止めておく（frmFirstTime が完了時に戻す）
                FileSystemWatcherKick.EnableRaisingEvents = False
                ContextMenuStripAirBack.Enabled = False
                ToolStripMenuItemOpen.Enabled = False
                ToolStripMenuItemBackupNow.Enabled = False
                ToolStripMenuItemLog.Enabled = False
                ToolStripMenuItemMonitor.Enabled = False
                ToolStripMenuItemEnd.Enabled = False

                Dim frmWizard As New frmFirstTime
                ' tmrWatch_Tick が Tag.ToString を読む
                frmWizard.Tag = ""
                frmWizard.Show()
            Else
                ' Kick files are only watched from Shown onward. Files placed while Load runs
                ' raise no events.
                FileSystemWatcherKick.EnableRaisingEvents = True
            End If

        Catch ex As Exception
            _AccessLog.WriteLog(enmLogKind.OPERATION, Now, enmMessageLevel.ERR, _
                                System.Reflection.MethodBase.GetCurrentMethod().DeclaringType.Name, _
                                System.Reflection.MethodBase.GetCurrentMethod().Name, 0, 0, 0, "", ex.Message, "", "")
            MessageBox.Show(System.Reflection.MethodBase.GetCurrentMethod().ReflectedType.Name & ":" & System.Reflection.MethodBase.GetCurrentMethod().Name & vbCrLf & ex.Message, _
                            "AirBack エラー", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub

    ''' <summary>
    ''' The timer and the watcher are stopped before the window goes away, so no tick or kick
    ''' handler runs against a closing form.
    ''' </summary>
    Private Sub frmStartup_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        tmrStatus.Enabled = False
        FileSystemWatcherKick.EnableRaisingEvents = False
        ' 終了後にトレイにアイコンが残らないよう先に隠す
        NotifyIconAirBack.Visible = False
    End Sub

#End Region

#Region "タスクトレイ"

    Private Sub ToolStripMenuItemOpen_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripMenuItemOpen.Click
        OpenHome()
    End Sub

    ''' <summary>
    ''' ToolStripMenuItemOpen.Enabled doubles as the "wizard finished" flag, because
    ''' frmStartup_Shown disables it for the first-time setup.
    ''' </summary>
    Private Sub NotifyIconAirBack_DoubleClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles NotifyIconAirBack.DoubleClick
        ' 初回設定ウィザードの間は開かない
        If Not ToolStripMenuItemOpen.Enabled Then Exit Sub
        OpenHome()
    End Sub

    Private Sub ToolStripMenuItemBackupNow_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripMenuItemBackupNow.Click
        ' The Boolean result is ignored. When the agent is unreachable, SendBackupNow only logs a
        ' warning.
        SendBackupNow(BACKUP_ALL)
    End Sub

    Private Sub ToolStripMenuItemLog_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripMenuItemLog.Click
        ' ClickbtnLog is called only when OpenHome returned True, that is when _frmHome exists and
        ' was shown. On failure OpenHome has already logged the error.
        If OpenHome() Then
            _frmHome.ClickbtnLog()
        End If
    End Sub

    Private Sub ToolStripMenuItemMonitor_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripMenuItemMonitor.Click
        Try
            ' A dialog that was closed is disposed, so a new one is built and given this form.
            If _dlgMonitor Is Nothing OrElse _dlgMonitor.IsDisposed Then
                _dlgMonitor = New dlgMonitor(Me)
                _dlgMonitor.Show()
            Else
                ' 表示中は共有メモリに接続し直す
                _dlgMonitor.ResetDlgMonitor()
                ' Show comes before Activate so that a hidden dialog becomes visible before it is
                ' brought to the front.
                _dlgMonitor.Show()
                _dlgMonitor.Activate()
            End If
        Catch ex As Exception
            _AccessLog.WriteLog(enmLogKind.OPERATION, Now, enmMessageLevel.ERR, _
                                System.Reflection.MethodBase.GetCurrentMethod().DeclaringType.Name, _
                                System.Reflection.MethodBase.GetCurrentMethod().Name, 0, 0, 0, "", ex.Message, "", "")
        End Try
    End Sub

    Private Sub ToolStripMenuItemEnd_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripMenuItemEnd.Click
        _AccessLog.WriteLog(enmLogKind.OPERATION, Now, enmMessageLevel.INFORMATION, _
                            System.Reflection.MethodBase.GetCurrentMethod().DeclaringType.Name, _
                            System.Reflection.MethodBase.GetCurrentMethod().Name, 0, 0, 0, "", "AirBack 終了", "", "")
        ' MainForm を閉じるとアプリケーションが終了する
        Me.Close()
    End Sub

    ''' <summary>
    ''' メイン画面（frmHome）を開く。閉じられていれば作り直す
    ''' </summary>
    Private Function OpenHome() As Boolean
        Try
            ' The form is created on first use or after the user closed it (disposed); otherwise
            ' the same instance is reused and keeps its state.
            If _frmHome Is Nothing OrElse _frmHome.IsDisposed Then
                _frmHome = New frmHome
            End If
            _frmHome.Show()
            ' Show alone does not restore a minimized window, so the state is set back to Normal
            ' before Activate.
            If _frmHome.WindowState = FormWindowState.Minimized Then
                _frmHome.WindowState = FormWindowState.Normal
            End If
            _frmHome.Activate()
            ' True tells callers that _frmHome is live and shown, so they may call its methods.
            Return True
        Catch ex As Exception
            _AccessLog.WriteLog(enmLogKind.OPERATION, Now, enmMessageLevel.ERR, _
                                System.Reflection.MethodBase.GetCurrentMethod().DeclaringType.Name, _
                                System.Reflection.MethodBase.GetCurrentMethod().Name, 0, 0, 0, "", ex.Message, "", "")
            Return False
        End Try
    End Function

    ''' <summary>
    ''' エージェントの状態をアイコンに出す（1 秒毎）。NotifyIconAirBack.Tag はバックアップ中だけ空でない
    ''' </summary>
    Private Sub tmrStatus_Tick(ByVal sender As Object, ByVal e As System.EventArgs) Handles tmrStatus.Tick
        Try
            ' The field is copied once, so the whole tick works on one instance even if
            ' ConnectAgentThread replaces _smCommunication meanwhile.
            Dim sm As clsSharedMemoryForCommunication = _smCommunication
            ' Never connected or connection lost: the Tag is cleared, the icon turns gray and a
            ' background reconnect is tried. ConnectAgent ignores the call if an attempt is
            ' already running.
            If sm Is Nothing OrElse Not sm.Alive Then
                NotifyIconAirBack.Tag = ""
                SetIconState(enmIconState.NoAgent)
                ConnectAgent()
                Exit Sub
            End If

            Dim errFindFlag As Byte = 0
            Dim errMessage As String = ""
            ' The error flag is a byte holding a character code. Only the character '1' (code 49)
            ' counts as an error.
            sm.GetErrorInfo(errFindFlag, errMessage)
            ' 今すぐバックアップの要求はエージェントが処理を終えるまで '1' のまま
            Dim isRunning As Boolean = Not sm.IsReadyBackupRequest()
            If isRunning Then
                NotifyIconAirBack.Tag = "BACKUP"
            Else
                NotifyIconAirBack.Tag = ""
            End If

            ' Error beats running. When both hold, the static error icon is shown instead of the
            ' blinking one, yet the Tag still says "BACKUP".
            If errFindFlag = AscW("1"c) Then
                SetIconState(enmIconState.ErrorOccur, errMessage)
            ElseIf isRunning Then
                SetIconState(enmIconState.Running)
            Else
                SetIconState(enmIconState.Normal)
            End If

        Catch ex As Exception
            _AccessLog.WriteLog(enmLogKind.OPERATION, Now, enmMessageLevel.ERR, _
                                System.Reflection.MethodBase.GetCurrentMethod().DeclaringType.Name, _
                                System.Reflection.MethodBase.GetCurrentMethod().Name, 0, 0, 0, "", ex.Message, "", "")
        End Try
    End Sub

    Private Sub SetIconState(ByVal eState As enmIconState, Optional ByVal strMessage As String = "")
        Dim strText As String = "AirBack"
        Select Case eState
            Case enmIconState.Normal
                ' For the non-blinking states the icon is reassigned only on a change of state.
                ' Running flips its icon on every call, so the 1-second timer makes it blink.
                If _eIconState <> eState Then NotifyIconAirBack.Icon = My.Resources.AirBack_Normal
            Case enmIconState.Running
                ' 緑と反転を交互に表示する
                _isReverse = Not _isReverse
                If _isReverse Then
                    NotifyIconAirBack.Icon = My.Resources.AirBack_Reverse
                Else
                    NotifyIconAirBack.Icon = My.Resources.AirBack_Green
                End If
                strText = "AirBack バックアップ中"
            Case enmIconState.ErrorOccur
                If _eIconState <> eState Then NotifyIconAirBack.Icon = My.Resources.AirBack_Error
                strText = "AirBack エラー " & strMessage
            Case enmIconState.NoAgent
                If _eIconState <> eState Then NotifyIconAirBack.Icon = My.Resources.AirBack_Gray
                strText = "AirBack エージェント停止中"
        End Select
        ' Stored after the icon choice, so the next call compares against this state.
        _eIconState = eState
        ' NotifyIcon.Text は 63 文字まで
        If strText.Length > 63 Then strText = strText.Substring(0, 63)
        NotifyIconAirBack.Text = strText
    End Sub

#End Region

#Region "エージェントとの通信"

    ''' <summary>
    ''' 共有メモリへの接続を別スレッドで試みる（共有メモリが無いと約 11 秒かかる）
    ''' </summary>
    Private Sub ConnectAgent()
        ' The check and the set happen under one lock, so when the timer and other callers overlap
        ' only one connection thread is started.
        SyncLock _lockCommunication
            If _isConnecting Then Exit Sub
            _isConnecting = True
        End SyncLock
        Dim th As New Thread(AddressOf ConnectAgentThread)
        ' A background thread does not keep the process alive after the main form closes. A slow
        ' connection attempt therefore never blocks exit.
        th.IsBackground = True
        th.Start()
    End Sub

    Private Sub ConnectAgentThread()
        Try
            Dim sm As New clsSharedMemoryForCommunication
            ' Only a live instance is stored. After a failed attempt _smCommunication keeps its
            ' previous (possibly dead) value, and the next tick tries again.
            If sm.Alive Then _smCommunication = sm
        Catch ex As Exception
            '次の監視で再接続する
        Finally
            ' Cleared in Finally so that an exception in the constructor cannot leave
            ' _isConnecting stuck at True, which would stop all further reconnects.
            SyncLock _lockCommunication
                _isConnecting = False
            End SyncLock
        End Try
    End Sub

    Private Function IsAgentAlive() As Boolean
        ' False both when no connection was ever made and when the stored one has died.
        Return _smCommunication IsNot Nothing AndAlso _smCommunication.Alive
    End Function

    ''' <summary>
    ''' 設定ファイルを書き換えたことをエージェントに知らせる（WRF作成・転送）
    ''' </summary>
    ''' <param name="isFirst">初回設定：エージェントを起動して接続を待つ</param>
    ''' <param name="isBackupNow">続けて全てを今すぐバックアップする</param>
    ''' <returns>エージェントに要求を送れた時 True</returns>
    Public Function SendWRF(ByVal isFirst As Boolean, Optional ByVal isBackupNow As Boolean = False) As Boolean
        Try
            ' First-time setup starts the agent and then tries a direct connection on the caller's
            ' thread, which blocks the caller until the attempt ends. The regular path never
            ' starts the agent.
            If isFirst Then
                KickAgent(True)
                If Not IsAgentAlive() Then
                    Dim sm As New clsSharedMemoryForCommunication
                    If sm.Alive Then _smCommunication = sm
                End If
            End If
            If Not IsAgentAlive() Then
                _AccessLog.WriteLog(enmLogKind.OPERATION, Now, enmMessageLevel.WARNNING, _
                                    System.Reflection.MethodBase.GetCurrentMethod().DeclaringType.Name, _
                                    System.Reflection.MethodBase.GetCurrentMethod().Name, 0, 0, 0, "", "エージェントと通信できません", "", "")
                Return False
            End If

            ' If the reload request fails, no backup request is sent; the reload must be accepted
            ' first.
            If Not _smCommunication.RequestReload() Then Return False
            If isBackupNow Then
                ' With isBackupNow, the result of the backup request becomes the result of the
                ' whole call.
                Return _smCommunication.BackupNow(BACKUP_ALL)
            End If
            Return True

        Catch ex As Exception
            _AccessLog.WriteLog(enmLogKind.OPERATION, Now, enmMessageLevel.ERR, _
                                System.Reflection.MethodBase.GetCurrentMethod().DeclaringType.Name, _
                                System.Reflection.MethodBase.GetCurrentMethod().Name, 0, 0, 0, "", ex.Message, "", "")
            Return False
        End Try
    End Function

    ''' <summary>
    ''' 今すぐバックアップ（"00000" は全て、それ以外はログのプレフィックス）
    ''' </summary>
    Public Function SendBackupNow(ByVal reqPrefix As String) As Boolean
        Try
            If Not IsAgentAlive() Then
                _AccessLog.WriteLog(enmLogKind.OPERATION, Now, enmMessageLevel.WARNNING, _
                                    System.Reflection.MethodBase.GetCurrentMethod().DeclaringType.Name, _
                                    System.Reflection.MethodBase.GetCurrentMethod().Name, 0, 0, 0, "", "エージェントと通信できません", "", "")
                Return False
            End If
            ' reqPrefix is passed on unchanged; BACKUP_ALL ("00000") is the value the tray menu
            ' uses for "everything".
            Return _smCommunication.BackupNow(reqPrefix)
        Catch ex As Exception
            _AccessLog.WriteLog(enmLogKind.OPERATION, Now, enmMessageLevel.ERR, _
                                System.Reflection.MethodBase.GetCurrentMethod().DeclaringType.Name, _
                                System.Reflection.MethodBase.GetCurrentMethod().Name, 0, 0, 0, "", ex.Message, "", "")
            Return False
        End Try
    End Function

    ''' <summary>
    ''' 選択されたバックアップを一つずつ今すぐバックアップする。前の要求をエージェントが終えるのを待って次を送る
    ''' </summary>
    ''' <returns>全ての要求を送れた時 True</returns>
    Public Function SendBackupNow2(ByVal reqPrefixes() As String) As Boolean
        Try
            ' A Nothing array returns False. An empty array returns True with nothing sent.
            If reqPrefixes Is Nothing OrElse Not IsAgentAlive() Then Return False
            For Each strPrefix As String In reqPrefixes
                ' The stopwatch restarts for each prefix, so the 300000 ms (5 minute) limit
                ' applies per request, not to the whole list.
                Dim swWait As Stopwatch = Stopwatch.StartNew
                Do Until _smCommunication.IsReadyBackupRequest()
                    ' On timeout the prefixes already sent stay sent and the rest are skipped.
                    ' Returning False reports that not all were sent.
                    If swWait.ElapsedMilliseconds > WAIT_BACKUP_REQUEST Then Return False
                    Thread.Sleep(100)
                    ' DoEvents keeps the UI responsive during the 100 ms polling loop, so timer
                    ' ticks and clicks are handled while waiting.
                    Application.DoEvents()
                Loop
                If Not _smCommunication.BackupNow(strPrefix) Then Return False
            Next
            Return True
        Catch ex As Exception
            _AccessLog.WriteLog(enmLogKind.OPERATION, Now, enmMessageLevel.ERR, _
                                System.Reflection.MethodBase.GetCurrentMethod().DeclaringType.Name, _
                                System.Reflection.MethodBase.GetCurrentMethod().Name, 0, 0, 0, "", ex.Message, "", "")
            Return False
        End Try
    End Function

    ''' <summary>
    ''' エージェントを起動する（起動中ならライセンスの再確認を依頼する）。試用期限・ライセンスで起動できない時は何もしない
    ''' </summary>
    ''' <param name="isNoRebootAgent">起動中のエージェントは再起動しない</param>
    Public Sub KickAgent(ByVal isNoRebootAgent As Boolean)
        Try
            ' The support control must be initialised before the licence check; InitSupport does
            ' this only once.
            InitSupport()
            If Not UserControlSupport.IsCanKickAgent(AirBackSupport.clsActivation.enmAirBack.ForPC) Then
                _AccessLog.WriteLog(enmLogKind.OPERATION, Now, enmMessageLevel.WARNNING, _
                                    System.Reflection.MethodBase.GetCurrentMethod().DeclaringType.Name, _
                                    System.Reflection.MethodBase.GetCurrentMethod().Name, 0, 0, 0, "", "ライセンスが無いためエージェントを起動できません", "", "")
                Exit Sub
            End If

            ' A connected agent is never restarted; it is only asked to check its licence again.
            If IsAgentAlive() Then
                _smCommunication.ChkLicenseRequest()
                Exit Sub
            End If

            Dim strAgent As String = Path.Combine(Path.GetDirectoryName(Application.ExecutablePath), AGENT_EXE)
            If Not File.Exists(strAgent) Then
                _AccessLog.WriteLog(enmLogKind.OPERATION, Now, enmMessageLevel.WARNNING, _
                                    System.Reflection.MethodBase.GetCurrentMethod().DeclaringType.Name, _
                                    System.Reflection.MethodBase.GetCurrentMethod().Name, 0, 0, 0, "", "エージェントがありません", strAgent, "")
                Exit Sub
            End If
            ' The process check catches an agent that is running but not yet reachable through
            ' shared memory, so no second copy is started.
            If Process.GetProcessesByName(Path.GetFileNameWithoutExtension(AGENT_EXE)).Length > 0 Then Exit Sub
            Dim psi As New ProcessStartInfo(strAgent)
            ' UseShellExecute must be False for CreateNoWindow to take effect.
            psi.UseShellExecute = False
            psi.CreateNoWindow = True
            ' Does not wait for the agent. SendWRF connects right afterwards, and the timer keeps
            ' retrying.
            Process.Start(psi)

        Catch ex As Exception
            _AccessLog.WriteLog(enmLogKind.OPERATION, Now, enmMessageLevel.ERR, _
                                System.Reflection.MethodBase.GetCurrentMethod().DeclaringType.Name, _
                                System.Reflection.MethodBase.GetCurrentMethod().Name, 0, 0, 0, "", ex.Message, "", "")
        End Try
    End Sub

    ''' <summary>
    ''' エラー表示を解除する（ログ画面を開いた時）
    ''' </summary>
    Public Sub ResetErrorOccur()
        Try
            ' Without a live agent nothing is cleared and the icon is left alone. The next tick
            ' sets it from the agent state.
            If IsAgentAlive() Then
                _smCommunication.ClearErrorInfor()
                SetIconState(enmIconState.Normal)
            End If
        Catch ex As Exception
            _AccessLog.WriteLog(enmLogKind.OPERATION, Now, enmMessageLevel.ERR, _
                                System.Reflection.MethodBase.GetCurrentMethod().DeclaringType.Name, _
                                System.Reflection.MethodBase.GetCurrentMethod().Name, 0, 0, 0, "", ex.Message, "", "")
        End Try
    End Sub

#End Region

#Region "サポート（ライセンス）"

    ''' <summary>
    ''' サポートコントロールを起動時モードで初期化する（最初に使う時に一度だけ）
    ''' </summary>
    Private Sub InitSupport()
        If _isInitSupport Then Exit Sub
        ' The flag is set before any work, so a failure partway through Init is not retried on a
        ' later call.
        _isInitSupport = True

        Dim strVersionBase As String = ""
        Dim strVersionMain As String = ""
        Dim strVssDate As String = ""
        ' Only strVersionBase is used below; it becomes UserControlSupport.VersionMain.
        CommonVB.CommonFunc.GetMeVersionWithAgent(strVersionBase, strVersionMain, strVssDate, True)

        Dim strProxyUser As String = ""
        Dim strProxyPass As String = ""
        Dim strProxyServerPort As String = ""
        Dim bChangeProxy As Boolean = False
        Dim bConnected As Boolean = False
        ' The proxy values come back by reference and are passed both to the properties and to
        ' Init.
        GetSettingProxy(strProxyUser, strProxyPass, strProxyServerPort, bChangeProxy)

        Dim updateSettings As AirBackSupport.userControlSupport.enmRegistedUserInfo
        Dim typRegistedLicence As AirBackSupport.userControlSupport.enmRegistedLicence
        Dim timeLimit As AirBackSupport.userControlSupport.enmTimeLimit
        Dim qtyLicence As AirBackSupport.userControlSupport.enmQtyLicence

        UserControlSupport.ModeDebug = _debugMode
        UserControlSupport.VersionMain = strVersionBase
        UserControlSupport.logDirectory = _LogPath
        UserControlSupport.SetLimitSupport = _supportLimit
        UserControlSupport.proxyUser = strProxyUser
        UserControlSupport.proxyPass = strProxyPass
        ' Init is called with _IniFile, so the support control uses the same per-user ini that
        ' Load resolved.
        UserControlSupport.Init(_debugMode, _IniFile, False, False, False, True, typRegistedLicence, timeLimit, qtyLicence, updateSettings, _
                                strProxyUser, strProxyPass, strProxyServerPort, bChangeProxy, bConnected, False)
    End Sub

    Public Function MakeFingerPrint() As Boolean
        ' Unlike GetOneDayPassword and DispOnLineManual, this does not call InitSupport first.
        Return UserControlSupport.MakeFingerPrint()
    End Function

    ''' <summary>
    ''' ワンデイパスワード（無い時は ""）
    ''' </summary>
    Public Function GetOneDayPassword() As String
        InitSupport()
        Return UserControlSupport.GetOneDayPassword()
    End Function

    Public Sub DispOnLineManual()
        InitSupport()
        UserControlSupport.DispOnLineManual()
    End Sub

#End Region

#Region "キック（外部からの通知）"

    ''' <summary>
    ''' 設定フォルダに置かれた &lt;名前&gt;.kick を読んで消し、名前の処理を行う（内容は引数）
    ''' </summary>
    Private Sub FileSystemWatcherKick_Created(ByVal sender As Object, ByVal e As System.IO.FileSystemEventArgs) Handles FileSystemWatcherKick.Created, FileSystemWatcherKick.Changed
        ' Handles both Created and Changed, so one file can raise several events. Whichever runs
        ' first reads and deletes it, and later ones stop at the File.Exists check.
        Dim strParam As String
        Try
            If Not File.Exists(e.FullPath) Then Exit Sub
            strParam = File.ReadAllText(e.FullPath).Trim
            ' Deleting right after reading means the same request is acted on only once.
            File.Delete(e.FullPath)
        Catch ex As IOException
            ' 書き込み中：次の Changed で読む
            Exit Sub
        End Try

        Try
            _AccessLog.WriteLog(enmLogKind.OPERATION, Now, enmMessageLevel.INFORMATION, _
                                System.Reflection.MethodBase.GetCurrentMethod().DeclaringType.Name, _
                                System.Reflection.MethodBase.GetCurrentMethod().Name, 0, 0, 0, "", e.Name, strParam, "")
            ' The action depends only on the file name without its extension. An unknown name is
            ' logged and otherwise ignored.
            Select Case Path.GetFileNameWithoutExtension(e.Name)
                Case "RefreshAfterDriveChanged"
                    ' These names only refresh an open home form; ClickbtnLog and KickSupportForm
                    ' instead open or restore it first.
                    If _frmHome IsNot Nothing AndAlso Not _frmHome.IsDisposed Then _frmHome.RefreshAfterDriveChanged()
                Case "ClickbtnLog"
                    If OpenHome() Then _frmHome.ClickbtnLog()
                Case "KickSupportForm"
                    If OpenHome() Then _frmHome.KickSupportForm()
                Case "SetRstResult"
                    ' Val reads a leading number, so "12abc" gives 12 and text with no number
                    ' gives 0.
                    If _frmHome IsNot Nothing AndAlso Not _frmHome.IsDisposed Then _frmHome.SetRstResult(CInt(Val(strParam)))
                Case "SetRstReady"
                    If _frmHome IsNot Nothing AndAlso Not _frmHome.IsDisposed Then _frmHome.SetRstReady(True)
                Case "ChangeDriveLetter"
                    ChangeDriveLetter(strParam)
            End Select
        Catch ex As Exception
            _AccessLog.WriteLog(enmLogKind.OPERATION, Now, enmMessageLevel.ERR, _
                                System.Reflection.MethodBase.GetCurrentMethod().DeclaringType.Name, _
                                System.Reflection.MethodBase.GetCurrentMethod().Name, 0, 0, 0, "", ex.Message, "", "")
        End Try
    End Sub

    ''' <summary>
    ''' 新しいドライブを検知した：バックアップ先のドライブを変更するか確認し、変更したら設定を書き込んでエージェントに知らせる
    ''' </summary>
    ''' <param name="strLetterKindOwner">新ドライブ文字・種類・所有者・旧ドライブ文字</param>
    Private Sub ChangeDriveLetter(ByVal strLetterKindOwner As String)
        Dim dlg As New dlgChangeDriveLetter
        dlg.SetInfo(strLetterKindOwner)
        Dim ret As DialogResult = dlg.ShowDialog()
        ' The result is saved before Dispose, so the dialog is released even when the user
        ' cancels.
        dlg.Dispose()
        ' Index 3 is read below, so fewer than 4 characters ends here. For example, in "E??D" the
        ' new letter is E and the old one D.
        If ret <> DialogResult.OK OrElse strLetterKindOwner.Length < 4 Then Exit Sub
        If strLetterKindOwner.Substring(0, 1).Trim = "" OrElse strLetterKindOwner.Substring(3, 1).Trim = "" Then Exit Sub
        If _SettingMain Is Nothing Then Exit Sub

        Dim strTo As String = strLetterKindOwner.Substring(0, 1).ToUpper & ":"
        Dim strFrom As String = strLetterKindOwner.Substring(3, 1).ToUpper & ":"
        Dim isChanged As Boolean = False
        For Each tSepFile As ReadWriteXML.ReadWriteConfigXML.clsSeparateFile In _SettingMain.tSeparateFile
            ' The match ignores case. With old letter D and new letter E, "d:\Backup" becomes
            ' "E:\Backup", because Substring(2) keeps "\Backup".
            If tSepFile.BackupToFolder.ToUpper.StartsWith(strFrom) Then
                tSepFile.BackupToFolder = strTo & tSepFile.BackupToFolder.Substring(2)
                isChanged = True
            End If
        Next
        ' If no backup destination used the old drive, nothing is written and the agent is not
        ' told.
        If Not isChanged Then Exit Sub

        Dim strErrMessage As String = ""
        ' The settings are written before the agent is notified, so the reload requested by
        ' SendWRF reads the new drive letters.
        If Not _RdWrSettingXML.Write(_SetPath, _SettingMain, _SettingsSeparate, strErrMessage, False, -1) Then
            MessageBox.Show("設定ファイルの書込みに失敗しました。" & vbCrLf & strErrMessage, "AirBack エラー", MessageBoxButtons.OK, MessageBoxIcon.Error)
            Exit Sub
        End If
        ' False means the agent is not started if it is down; the result is ignored, and a failure
        ' is only logged inside SendWRF.
        SendWRF(False)
        If _frmHome IsNot Nothing AndAlso Not _frmHome.IsDisposed Then _frmHome.RefreshAfterDriveChanged()
    End Sub

#End Region

End Class
