' Sets up the first-time setup form when it loads and handles its closing. On load it logs the
' start, appends the version to the title and resets the backup options to defaults. It then
' chooses the backup-source control mode and header image by edition, initializes the XML settings
' objects and builds two managed panels. Next it shows the page held in _ePage, adjusts both
' splitters for DPI and starts the watch timer. On closing it resets the drive display, and a user
' close before _IsFinalSetted is set ends the whole application.
Option Strict Off
Option Explicit On

Partial Public Class frmFirstTime
    Inherits System.Windows.Forms.Form

    Private Sub frmFirstTime_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Try
            _AccessLog.WriteLog(AccessLog.AccessLog.enmLogKind.OPERATION, DateAndTime.Now, AccessLog.AccessLog.enmMessageLevel.INFORMATION, _
             System.Reflection.MethodBase.GetCurrentMethod().DeclaringType.Name, _
             System.Reflection.MethodBase.GetCurrentMethod().Name, _
             0, 0, 0, "", "初回設定ウィザード開始", "", "")

            Dim strMeVer As String = ""
            Dim strBuild As String = ""
            Dim strAgent As String = ""
            CommonVB.CommonFunc.GetMeVersionWithAgent(strMeVer, strBuild, strAgent, False)
            Me.Text = Me.Text & "Version " & strMeVer
            ' defColor keeps the button's back color from before anything on this form changes it.
            defColor = btnSendTest.BackColor

            ' 初期化　地図ロジック修正　2007/07/02 -----------------------------------------------st
            txtFolder.Text = "" '参照フォルダ
            lblDisp71.Text = "" 'イニシャルフォルダ
            ' 初期化　地図ロジック修正　2007/07/02 -----------------------------------------------ed

            chbCompress.Checked = False
            chbEncryption.Checked = False


            'バックアップ世代数
            cmbGeneration.SelectedIndex = 1        '1世代
            '保存期間切れファイルの処理
            rdbModeDelete2.Checked = True
            'バックアップ前に保管場所の圧縮ファイルを全て削除する
            chbLeaveGen.Checked = True


            '送信時刻　分
            cmbSendHH.SelectedIndex = 0
            cmbSendMM.SelectedIndex = 0

            ' Only the Standard and Pro editions are handled, and any other value leaves Act and
            ' the header image unchanged.
            Select Case _enmProVersion
                Case CommonVB.CommonFunc.enmProVersion.StandardVersion
                    SetBackupFromEasy.Act = SetBackupFrom2.SetBackupFrom2.enmActMode.PC
                    PnlHead.BackgroundImage = My.Resources.RI_airback2_hachimaki_Std
                Case CommonVB.CommonFunc.enmProVersion.ProVersion
                    SetBackupFromEasy.Act = SetBackupFrom2.SetBackupFrom2.enmActMode.PCPro
                    PnlHead.BackgroundImage = My.Resources.RI_airback2_hachimaki_Pro
            End Select
            SetBackupFromEasy.Mode = SetBackupFrom2.SetBackupFrom2.enmScrMode.Easy
            SetBackupFromEasy.Dock = DockStyle.Fill

            'XMLファイル初期化
            _SettingMain.Initialize()
            _SeparateFile.Initialize()
            ' Slot 0 of _SettingsSeparate gets a new object initialized in ForPC mode, which
            ' replaces whatever that slot held before.
            _SettingsSeparate(0) = New ReadWriteXML.ReadWriteConfigXML.clsSeparateSettings
            _SettingsSeparate(0).Initialize(ReadWriteXML.ReadWriteConfigXML.enmMode.ForPC)

            ' The drives object is passed only to InitManagedPanel4.
            Dim objDrives As CommonVB.SingletonDrives = CommonVB.SingletonDrives.GetInstance
            'パネルコントロール初期化（セパレート）
            InitManagedPanel3()
            InitManagedPanel4(objDrives)

            'キー振り分け
            ChangePanel(_ePage)

            CommonVB.CommonFunc.ReadjustSplitContainerForDpi(SplitContainerMain)
            CommonVB.CommonFunc.ReadjustSplitContainerForDpi(SplitContainerSub)

            ' The timer is enabled last, so if any earlier step throws, it is not started by this
            ' handler.
            tmrWatch.Enabled = True

        Catch ex As Exception
            ' A failure in any step above is logged at error level and shown with the class and
            ' method name, and the form keeps whatever was set before the failure.
            _AccessLog.WriteLog(AccessLog.AccessLog.enmLogKind.OPERATION, DateAndTime.Now, AccessLog.AccessLog.enmMessageLevel.ERR, _
                          System.Reflection.MethodBase.GetCurrentMethod().DeclaringType.Name, _
                          System.Reflection.MethodBase.GetCurrentMethod().Name, _
                          0, 0, 0, "", ex.Message, "", "")
            MessageBox.Show(Me, _
                            System.Reflection.MethodBase.GetCurrentMethod().ReflectedType.Name & _
                            ":" & System.Reflection.MethodBase.GetCurrentMethod().Name & _
                            vbCrLf & ex.Message, _
                             "AirBack エラー", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub

    Private Sub frmFirstTime_FormClosing(ByVal sender As Object, _
                                         ByVal e As System.Windows.Forms.FormClosingEventArgs) _
                                         Handles Me.FormClosing
        Try
            ' This runs on every close, whatever the reason.
            ResetDispDriveControl()
            ' Only a user close while _IsFinalSetted is False abandons setup, and other close
            ' reasons or a finished setup just let the form close.
            If e.CloseReason = CloseReason.UserClosing AndAlso _IsFinalSetted = False Then
                ' ActMode is reset to 0 and saved first, because End below stops the process at
                ' once.
                My.Settings.ActMode = 0
                My.Settings.Save()
                ' The tray icon is hidden before End, since End skips normal form cleanup.
                frmStartup.NotifyIconAirBack.Visible = False

                End
            End If

        Catch ex As Exception
            ' Errors are logged and shown, but e.Cancel is never set, so the close goes ahead.
            _AccessLog.WriteLog(AccessLog.AccessLog.enmLogKind.OPERATION, DateAndTime.Now, AccessLog.AccessLog.enmMessageLevel.ERR, _
                          System.Reflection.MethodBase.GetCurrentMethod().DeclaringType.Name, _
                          System.Reflection.MethodBase.GetCurrentMethod().Name, _
                          0, 0, 0, "", ex.Message, "", "")
            MessageBox.Show(Me, _
                            System.Reflection.MethodBase.GetCurrentMethod().ReflectedType.Name & _
                            ":" & System.Reflection.MethodBase.GetCurrentMethod().Name & _
                            vbCrLf & ex.Message, _
                             "AirBack エラー", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub

End Class
