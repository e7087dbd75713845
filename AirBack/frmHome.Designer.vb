Partial Class frmHome
    Inherits System.Windows.Forms.Form

    'メモ: 以下のプロシージャは Windows フォーム デザイナで必要です。
    'Windows フォーム デザイナを使用して変更できます。  
    'コード エディタを使って変更しないでください。
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmHome))
        Dim DataGridViewCellStyle1 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle10 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle2 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle3 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle13 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle4 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle12 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Me.ToolStripMenuItem_File = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripMenuItem_Import = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripMenuItem_Export = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripMenuItem_End = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripMenuItem_Backup = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripMenuItem_Restore = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripMenuItem_Folder = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripMenuItem_MailAndInternet = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripMenuItem_Option = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripMenuItem_GenAndShutdown = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripMenuItem_Security = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripMenuItem_Log = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripMenuItem_LogBk = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripMenuItem_LogOp = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripMenuItem_LogUd = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripMenuItem_ChgMode = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripMenuItem_Easy = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripMenuItem_Help = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripMenuItem_SubHelp = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripMenuItem_Version = New System.Windows.Forms.ToolStripMenuItem()
        Me.btnEditSet = New GrapeCity.Win.Buttons.GcButton()
        Me.ImageListForLog = New System.Windows.Forms.ImageList(Me.components)
        Me.tmrWatch = New System.Windows.Forms.Timer(Me.components)
        Me.ImageListForSelect = New System.Windows.Forms.ImageList(Me.components)
        Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
        Me.picToolTipDel = New System.Windows.Forms.PictureBox()
        Me.picToolTipAC = New System.Windows.Forms.PictureBox()
        Me.ImageListBackupKind = New System.Windows.Forms.ImageList(Me.components)
        Me.SplitContainerMain = New System.Windows.Forms.SplitContainer()
        Me.btnPnlImageBackup = New System.Windows.Forms.Panel()
        Me.picBarVertical7 = New System.Windows.Forms.PictureBox()
        Me.picBarVerticalDummyL = New System.Windows.Forms.PictureBox()
        Me.btnPnlSupport = New System.Windows.Forms.Panel()
        Me.picBarVertical6 = New System.Windows.Forms.PictureBox()
        Me.SplitContainerBackup = New System.Windows.Forms.SplitContainer()
        Me.btnSetBackup1 = New System.Windows.Forms.Panel()
        Me.btnSetBackup2 = New System.Windows.Forms.Panel()
        Me.btnPnlLog = New System.Windows.Forms.Panel()
        Me.picBarVertical5 = New System.Windows.Forms.PictureBox()
        Me.SplitContainerLog = New System.Windows.Forms.SplitContainer()
        Me.btnLogKind1 = New System.Windows.Forms.Panel()
        Me.SplitContainerLogSub = New System.Windows.Forms.SplitContainer()
        Me.btnLogKind2 = New System.Windows.Forms.Panel()
        Me.btnLogKind3 = New System.Windows.Forms.Panel()
        Me.btnPnlOption = New System.Windows.Forms.Panel()
        Me.picBarVertical4 = New System.Windows.Forms.PictureBox()
        Me.SplitContainerCommon = New System.Windows.Forms.SplitContainer()
        Me.btnSetCommon1 = New System.Windows.Forms.Panel()
        Me.SplitContainerCommonSub = New System.Windows.Forms.SplitContainer()
        Me.btnSetCommon2 = New System.Windows.Forms.Panel()
        Me.btnSetCommon3 = New System.Windows.Forms.Panel()
        Me.btnPnlRestore = New System.Windows.Forms.Panel()
        Me.picBarVertical3 = New System.Windows.Forms.PictureBox()
        Me.btnPnlHome = New System.Windows.Forms.Panel()
        Me.picBarVertical1 = New System.Windows.Forms.PictureBox()
        Me.btnPnlBackup = New System.Windows.Forms.Panel()
        Me.picBarVertical2 = New System.Windows.Forms.PictureBox()
        Me.ManagePanels = New PanelController.Controls.PanelManager()
        Me.ManagedPanel01 = New PanelController.Controls.ManagedPanel()
        Me.PanelHome = New System.Windows.Forms.Panel()
        Me.PanelEx = New System.Windows.Forms.Panel()
        Me.lblEx4 = New System.Windows.Forms.Label()
        Me.lblEx3 = New System.Windows.Forms.Label()
        Me.lblEx1 = New System.Windows.Forms.Label()
        Me.lblEx2 = New System.Windows.Forms.Label()
        Me.lblInfo2 = New System.Windows.Forms.Label()
        Me.lblInfo1 = New System.Windows.Forms.Label()
        Me.dgvInfoBackupSetting = New System.Windows.Forms.DataGridView()
        Me.Column6 = New System.Windows.Forms.DataGridViewCheckBoxColumn()
        Me.Column1 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Column2 = New System.Windows.Forms.DataGridViewImageColumn()
        Me.Column3 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Column4 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Column5 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Column7 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.picHomeSymble = New System.Windows.Forms.PictureBox()
        Me.btnBackupNow = New GrapeCity.Win.Buttons.GcButton()
        Me.lblVersion = New System.Windows.Forms.Label()
        Me.lblFixVer = New System.Windows.Forms.Label()
        Me.PanelDrives = New System.Windows.Forms.Panel()
        Me.ManagedPanel02 = New PanelController.Controls.ManagedPanel()
        Me.TabBackupFrom = New GrapeCity.Win.Containers.GcTabControl()
        Me.GcTabPage1 = New GrapeCity.Win.Containers.GcTabPage()
        Me.lblBackupFrom = New System.Windows.Forms.Label()
        Me.PanelBackupFromCmds = New System.Windows.Forms.Panel()
        Me.btnComm22 = New GrapeCity.Win.Buttons.GcButton()
        Me.btnComm21 = New GrapeCity.Win.Buttons.GcButton()
        Me.ManagedPanel03 = New PanelController.Controls.ManagedPanel()
        Me.TabBackupTo = New GrapeCity.Win.Containers.GcTabControl()
        Me.GcTabPage2 = New GrapeCity.Win.Containers.GcTabPage()
        Me.PanelBackupToCmds = New System.Windows.Forms.Panel()
        Me.btnComm33 = New GrapeCity.Win.Buttons.GcButton()
        Me.btnComm32 = New GrapeCity.Win.Buttons.GcButton()
        Me.btnComm31 = New GrapeCity.Win.Buttons.GcButton()
        Me.ManagedPanel05 = New PanelController.Controls.ManagedPanel()
        Me.PanelOption1 = New System.Windows.Forms.Panel()
        Me.rdbProxy1 = New System.Windows.Forms.RadioButton()
        Me.lblFix2 = New System.Windows.Forms.Label()
        Me.lblFix1 = New System.Windows.Forms.Label()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.txtIP4 = New System.Windows.Forms.TextBox()
        Me.txtIP3 = New System.Windows.Forms.TextBox()
        Me.txtIP2 = New System.Windows.Forms.TextBox()
        Me.txtPort = New System.Windows.Forms.TextBox()
        Me.txtIP1 = New System.Windows.Forms.TextBox()
        Me.lblProxyPort = New System.Windows.Forms.Label()
        Me.lblProxyIP = New System.Windows.Forms.Label()
        Me.rdbProxy3 = New System.Windows.Forms.RadioButton()
        Me.rdbProxy2 = New System.Windows.Forms.RadioButton()
        Me.txtPass = New System.Windows.Forms.TextBox()
        Me.txtUser = New System.Windows.Forms.TextBox()
        Me.lblPass = New System.Windows.Forms.Label()
        Me.lblUser = New System.Windows.Forms.Label()
        Me.lblMsg = New System.Windows.Forms.Label()
        Me.Panel14 = New System.Windows.Forms.Panel()
        Me.PanelWithOutLine = New System.Windows.Forms.Panel()
        Me.RichTxtRejectExt = New System.Windows.Forms.RichTextBox()
        Me.lblOp11 = New System.Windows.Forms.Label()
        Me.chkBoxRejectHide = New System.Windows.Forms.CheckBox()
        Me.lblOp12 = New System.Windows.Forms.Label()
        Me.PanelOp12 = New System.Windows.Forms.Panel()
        Me.rdbGeneration2 = New System.Windows.Forms.RadioButton()
        Me.rdbGeneration1 = New System.Windows.Forms.RadioButton()
        Me.lblOp13 = New System.Windows.Forms.Label()
        Me.Panel1 = New System.Windows.Forms.Panel()
        Me.Panel3 = New System.Windows.Forms.Panel()
        Me.Panel2 = New System.Windows.Forms.Panel()
        Me.grpBoxPanel8Part2 = New System.Windows.Forms.GroupBox()
        Me.chkBoxTimeStampFAT = New System.Windows.Forms.CheckBox()
        Me.btnPanel5OK = New GrapeCity.Win.Buttons.GcButton()
        Me.btnPanel5Cancel = New GrapeCity.Win.Buttons.GcButton()
        Me.ManagedPanel07 = New PanelController.Controls.ManagedPanel()
        Me.PanelOption3 = New System.Windows.Forms.Panel()
        Me.chbDispSplash = New System.Windows.Forms.CheckBox()
        Me.lblPanel8Del3 = New System.Windows.Forms.Label()
        Me.lblPanel8At0 = New System.Windows.Forms.Label()
        Me.lblPanel8Del2 = New System.Windows.Forms.Label()
        Me.lblPanel8Bk1 = New System.Windows.Forms.Label()
        Me.cmbKickDelMinute = New System.Windows.Forms.ComboBox()
        Me.lblPanel8At1 = New System.Windows.Forms.Label()
        Me.cmbKickDelHour = New System.Windows.Forms.ComboBox()
        Me.lblLv4 = New System.Windows.Forms.Label()
        Me.lblPanel8Del1 = New System.Windows.Forms.Label()
        Me.lblPanel8At2 = New System.Windows.Forms.Label()
        Me.cmbKickDelWeekday = New System.Windows.Forms.ComboBox()
        Me.lblPanel8Bk2 = New System.Windows.Forms.Label()
        Me.chbRegularlyDelete = New System.Windows.Forms.CheckBox()
        Me.lblPanel8At3 = New System.Windows.Forms.Label()
        Me.lblOp34 = New System.Windows.Forms.Label()
        Me.TrackBarAutoCompleter = New System.Windows.Forms.TrackBar()
        Me.lblPanel8Bk3 = New System.Windows.Forms.Label()
        Me.picLoad = New System.Windows.Forms.PictureBox()
        Me.TrackBarSpeed = New System.Windows.Forms.TrackBar()
        Me.lblOp33 = New System.Windows.Forms.Label()
        Me.lblLv0 = New System.Windows.Forms.Label()
        Me.lblOp32 = New System.Windows.Forms.Label()
        Me.lblLv1 = New System.Windows.Forms.Label()
        Me.lblOp31 = New System.Windows.Forms.Label()
        Me.lblLv2 = New System.Windows.Forms.Label()
        Me.Panel7 = New System.Windows.Forms.Panel()
        Me.lblLv3 = New System.Windows.Forms.Label()
        Me.Panel6 = New System.Windows.Forms.Panel()
        Me.lblLevel = New System.Windows.Forms.Label()
        Me.TrackBarLv = New System.Windows.Forms.TrackBar()
        Me.Panel5 = New System.Windows.Forms.Panel()
        Me.btnOpenFolderForLog = New GrapeCity.Win.Buttons.GcButton()
        Me.Panel4 = New System.Windows.Forms.Panel()
        Me.lblInterval = New System.Windows.Forms.Label()
        Me.nudSaveInterval = New System.Windows.Forms.NumericUpDown()
        Me.lblFixLog2 = New System.Windows.Forms.Label()
        Me.lblFilLog1 = New System.Windows.Forms.Label()
        Me.btnPanel7OK = New GrapeCity.Win.Buttons.GcButton()
        Me.txtSaveLogPath = New System.Windows.Forms.TextBox()
        Me.btnPanel7Cancel = New GrapeCity.Win.Buttons.GcButton()
        Me.ManagedPanel08 = New PanelController.Controls.ManagedPanel()
        Me.PanelOption4 = New System.Windows.Forms.Panel()
        Me.Panel16 = New System.Windows.Forms.Panel()
        Me.Panel15 = New System.Windows.Forms.Panel()
        Me.Panel8 = New System.Windows.Forms.Panel()
        Me.grpBoxSMTP1 = New System.Windows.Forms.GroupBox()
        Me.btnSendTest = New GrapeCity.Win.Buttons.GcButton()
        Me.rdbSelect3 = New System.Windows.Forms.RadioButton()
        Me.rdbSelect2 = New System.Windows.Forms.RadioButton()
        Me.rdbSelect1 = New System.Windows.Forms.RadioButton()
        Me.grpBoxSMTP83 = New System.Windows.Forms.GroupBox()
        Me.txtPBSServerPort = New System.Windows.Forms.TextBox()
        Me.lblFix111 = New System.Windows.Forms.Label()
        Me.txtPBSServerName = New System.Windows.Forms.TextBox()
        Me.lblFix110 = New System.Windows.Forms.Label()
        Me.txtPBSPass = New System.Windows.Forms.TextBox()
        Me.lblFix113 = New System.Windows.Forms.Label()
        Me.txtPBSUser = New System.Windows.Forms.TextBox()
        Me.lblFix112 = New System.Windows.Forms.Label()
        Me.grpBoxSMTP82 = New System.Windows.Forms.GroupBox()
        Me.txtSecurityPass = New System.Windows.Forms.TextBox()
        Me.lblFix104 = New System.Windows.Forms.Label()
        Me.cmbSelAttestation = New System.Windows.Forms.ComboBox()
        Me.lblFix105 = New System.Windows.Forms.Label()
        Me.txtSecurityUser = New System.Windows.Forms.TextBox()
        Me.lblFix103 = New System.Windows.Forms.Label()
        Me.grpBoxSMTP11 = New System.Windows.Forms.GroupBox()
        Me.txtServerPort = New System.Windows.Forms.TextBox()
        Me.txtServerName = New System.Windows.Forms.TextBox()
        Me.lblFix102 = New System.Windows.Forms.Label()
        Me.lblFix101 = New System.Windows.Forms.Label()
        Me.grpBoxSendMail = New System.Windows.Forms.GroupBox()
        Me.cmbSendMM = New System.Windows.Forms.ComboBox()
        Me.lblFix62 = New System.Windows.Forms.Label()
        Me.cmbSendHH = New System.Windows.Forms.ComboBox()
        Me.lblFix61 = New System.Windows.Forms.Label()
        Me.rdbReport3 = New System.Windows.Forms.RadioButton()
        Me.rdbReport2 = New System.Windows.Forms.RadioButton()
        Me.rdbReport1 = New System.Windows.Forms.RadioButton()
        Me.grpBoxMail = New System.Windows.Forms.GroupBox()
        Me.txtAddrSend = New System.Windows.Forms.TextBox()
        Me.lblFix106 = New System.Windows.Forms.Label()
        Me.txtAddrRecv3 = New System.Windows.Forms.TextBox()
        Me.lblFix109 = New System.Windows.Forms.Label()
        Me.txtAddrRecv2 = New System.Windows.Forms.TextBox()
        Me.lblFix108 = New System.Windows.Forms.Label()
        Me.txtAddrRecv1 = New System.Windows.Forms.TextBox()
        Me.lblFix107 = New System.Windows.Forms.Label()
        Me.btnPanel8OK = New GrapeCity.Win.Buttons.GcButton()
        Me.btnPanel8Cancel = New GrapeCity.Win.Buttons.GcButton()
        Me.ManagedPanel09 = New PanelController.Controls.ManagedPanel()
        Me.PanelLog1 = New System.Windows.Forms.Panel()
        Me.Panel9 = New System.Windows.Forms.Panel()
        Me.TabControlLogBk = New GrapeCity.Win.Containers.GcTabControl()
        Me.btnPanel7Next = New GrapeCity.Win.Buttons.GcButton()
        Me.btnPanel7Prev = New GrapeCity.Win.Buttons.GcButton()
        Me.cmbPanel7SelectDay = New System.Windows.Forms.ComboBox()
        Me.lblPanel7Msg = New System.Windows.Forms.Label()
        Me.ManagedPanel10 = New PanelController.Controls.ManagedPanel()
        Me.PanelLog2 = New System.Windows.Forms.Panel()
        Me.Panel10 = New System.Windows.Forms.Panel()
        Me.TabControlLogRt = New GrapeCity.Win.Containers.GcTabControl()
        Me.btnPanel8Next = New GrapeCity.Win.Buttons.GcButton()
        Me.btnPanel8Prev = New GrapeCity.Win.Buttons.GcButton()
        Me.cmbPanel8SelectDay = New System.Windows.Forms.ComboBox()
        Me.lblPanel8Msg = New System.Windows.Forms.Label()
        Me.ManagedPanel11 = New PanelController.Controls.ManagedPanel()
        Me.PanelLog3 = New System.Windows.Forms.Panel()
        Me.Panel11 = New System.Windows.Forms.Panel()
        Me.ListViewPanel9 = New System.Windows.Forms.ListView()
        Me.ColumnHeader91 = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.ColumnHeader92 = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.ColumnHeader93 = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.btnPanel9Next = New GrapeCity.Win.Buttons.GcButton()
        Me.btnPanel9Prev = New GrapeCity.Win.Buttons.GcButton()
        Me.cmbPanel9SelectDay = New System.Windows.Forms.ComboBox()
        Me.lblPanel9Msg = New System.Windows.Forms.Label()
        Me.ManagedPanel12 = New PanelController.Controls.ManagedPanel()
        Me.PanelSupport = New System.Windows.Forms.Panel()
        Me.UserControlSupport = New AirBackSupport.userControlSupport()
        Me.lblHead = New System.Windows.Forms.Label()
        Me.tmrKickOuter = New System.Windows.Forms.Timer(Me.components)
        Me.PanelHead = New System.Windows.Forms.Panel()
        CType(Me.picToolTipDel, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.picToolTipAC, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SplitContainerMain.Panel1.SuspendLayout()
        Me.SplitContainerMain.Panel2.SuspendLayout()
        Me.SplitContainerMain.SuspendLayout()
        Me.btnPnlImageBackup.SuspendLayout()
        CType(Me.picBarVertical7, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.picBarVerticalDummyL, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.btnPnlSupport.SuspendLayout()
        CType(Me.picBarVertical6, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SplitContainerBackup.Panel1.SuspendLayout()
        Me.SplitContainerBackup.Panel2.SuspendLayout()
        Me.SplitContainerBackup.SuspendLayout()
        Me.btnPnlLog.SuspendLayout()
        CType(Me.picBarVertical5, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SplitContainerLog.Panel1.SuspendLayout()
        Me.SplitContainerLog.Panel2.SuspendLayout()
        Me.SplitContainerLog.SuspendLayout()
        Me.SplitContainerLogSub.Panel1.SuspendLayout()
        Me.SplitContainerLogSub.Panel2.SuspendLayout()
        Me.SplitContainerLogSub.SuspendLayout()
        Me.btnPnlOption.SuspendLayout()
        CType(Me.picBarVertical4, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SplitContainerCommon.Panel1.SuspendLayout()
        Me.SplitContainerCommon.Panel2.SuspendLayout()
        Me.SplitContainerCommon.SuspendLayout()
        Me.SplitContainerCommonSub.Panel1.SuspendLayout()
        Me.SplitContainerCommonSub.Panel2.SuspendLayout()
        Me.SplitContainerCommonSub.SuspendLayout()
        Me.btnPnlRestore.SuspendLayout()
        CType(Me.picBarVertical3, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.btnPnlHome.SuspendLayout()
        CType(Me.picBarVertical1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.btnPnlBackup.SuspendLayout()
        CType(Me.picBarVertical2, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.ManagePanels.SuspendLayout()
        Me.ManagedPanel01.SuspendLayout()
        Me.PanelHome.SuspendLayout()
        Me.PanelEx.SuspendLayout()
        CType(Me.dgvInfoBackupSetting, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.picHomeSymble, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.ManagedPanel02.SuspendLayout()
        CType(Me.TabBackupFrom, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.TabBackupFrom.SuspendLayout()
        Me.PanelBackupFromCmds.SuspendLayout()
        Me.ManagedPanel03.SuspendLayout()
        CType(Me.TabBackupTo, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.TabBackupTo.SuspendLayout()
        Me.PanelBackupToCmds.SuspendLayout()
        Me.ManagedPanel05.SuspendLayout()
        Me.PanelOption1.SuspendLayout()
        Me.PanelWithOutLine.SuspendLayout()
        Me.PanelOp12.SuspendLayout()
        Me.grpBoxPanel8Part2.SuspendLayout()
        Me.ManagedPanel07.SuspendLayout()
        Me.PanelOption3.SuspendLayout()
        CType(Me.TrackBarAutoCompleter, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.picLoad, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.TrackBarSpeed, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.TrackBarLv, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.nudSaveInterval, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.ManagedPanel08.SuspendLayout()
        Me.PanelOption4.SuspendLayout()
        Me.grpBoxSMTP1.SuspendLayout()
        Me.grpBoxSMTP83.SuspendLayout()
        Me.grpBoxSMTP82.SuspendLayout()
        Me.grpBoxSMTP11.SuspendLayout()
        Me.grpBoxSendMail.SuspendLayout()
        Me.grpBoxMail.SuspendLayout()
        Me.ManagedPanel09.SuspendLayout()
        Me.PanelLog1.SuspendLayout()
        CType(Me.TabControlLogBk, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.ManagedPanel10.SuspendLayout()
        Me.PanelLog2.SuspendLayout()
        CType(Me.TabControlLogRt, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.ManagedPanel11.SuspendLayout()
        Me.PanelLog3.SuspendLayout()
        Me.ManagedPanel12.SuspendLayout()
        Me.PanelSupport.SuspendLayout()
        Me.SuspendLayout()
        '
        'ToolStripMenuItem_File
        '
        Me.ToolStripMenuItem_File.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ToolStripMenuItem_Import, Me.ToolStripMenuItem_Export, Me.ToolStripMenuItem_End})
        Me.ToolStripMenuItem_File.Name = "ToolStripMenuItem_File"
        Me.ToolStripMenuItem_File.Size = New System.Drawing.Size(66, 20)
        Me.ToolStripMenuItem_File.Text = "ファイル"
        '
        'ToolStripMenuItem_Import
        '
        Me.ToolStripMenuItem_Import.Name = "ToolStripMenuItem_Import"
        Me.ToolStripMenuItem_Import.Size = New System.Drawing.Size(266, 22)
        Me.ToolStripMenuItem_Import.Text = "設定ファイルの読込(インポート)"
        '
        'ToolStripMenuItem_Export
        '
        Me.ToolStripMenuItem_Export.Name = "ToolStripMenuItem_Export"
        Me.ToolStripMenuItem_Export.Size = New System.Drawing.Size(266, 22)
        Me.ToolStripMenuItem_Export.Text = "設定ファイルの出力(エクスポート)"
        '
        'ToolStripMenuItem_End
        '
        Me.ToolStripMenuItem_End.Name = "ToolStripMenuItem_End"
        Me.ToolStripMenuItem_End.Size = New System.Drawing.Size(266, 22)
        Me.ToolStripMenuItem_End.Text = "終了"
        '
        'ToolStripMenuItem_Backup
        '
        Me.ToolStripMenuItem_Backup.Name = "ToolStripMenuItem_Backup"
        Me.ToolStripMenuItem_Backup.Size = New System.Drawing.Size(107, 20)
        Me.ToolStripMenuItem_Backup.Text = "バックアップ設定"
        '
        'ToolStripMenuItem_Restore
        '
        Me.ToolStripMenuItem_Restore.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ToolStripMenuItem_Folder, Me.ToolStripMenuItem_MailAndInternet})
        Me.ToolStripMenuItem_Restore.Name = "ToolStripMenuItem_Restore"
        Me.ToolStripMenuItem_Restore.Size = New System.Drawing.Size(66, 20)
        Me.ToolStripMenuItem_Restore.Text = "リストア"
        '
        'ToolStripMenuItem_Folder
        '
        Me.ToolStripMenuItem_Folder.Name = "ToolStripMenuItem_Folder"
        Me.ToolStripMenuItem_Folder.Size = New System.Drawing.Size(244, 22)
        Me.ToolStripMenuItem_Folder.Text = "フォルダの復旧"
        '
        'ToolStripMenuItem_MailAndInternet
        '
        Me.ToolStripMenuItem_MailAndInternet.Name = "ToolStripMenuItem_MailAndInternet"
        Me.ToolStripMenuItem_MailAndInternet.Size = New System.Drawing.Size(244, 22)
        Me.ToolStripMenuItem_MailAndInternet.Text = "メールとインターネットの復旧"
        '
        'ToolStripMenuItem_Option
        '
        Me.ToolStripMenuItem_Option.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ToolStripMenuItem_GenAndShutdown, Me.ToolStripMenuItem_Security})
        Me.ToolStripMenuItem_Option.Name = "ToolStripMenuItem_Option"
        Me.ToolStripMenuItem_Option.Size = New System.Drawing.Size(76, 20)
        Me.ToolStripMenuItem_Option.Text = "オプション"
        '
        'ToolStripMenuItem_GenAndShutdown
        '
        Me.ToolStripMenuItem_GenAndShutdown.Name = "ToolStripMenuItem_GenAndShutdown"
        Me.ToolStripMenuItem_GenAndShutdown.Size = New System.Drawing.Size(220, 22)
        Me.ToolStripMenuItem_GenAndShutdown.Text = "世代とシャットダウン設定"
        '
        'ToolStripMenuItem_Security
        '
        Me.ToolStripMenuItem_Security.Name = "ToolStripMenuItem_Security"
        Me.ToolStripMenuItem_Security.Size = New System.Drawing.Size(220, 22)
        Me.ToolStripMenuItem_Security.Text = "セキュリティ設定"
        '
        'ToolStripMenuItem_Log
        '
        Me.ToolStripMenuItem_Log.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ToolStripMenuItem_LogBk, Me.ToolStripMenuItem_LogOp, Me.ToolStripMenuItem_LogUd})
        Me.ToolStripMenuItem_Log.Name = "ToolStripMenuItem_Log"
        Me.ToolStripMenuItem_Log.Size = New System.Drawing.Size(83, 20)
        Me.ToolStripMenuItem_Log.Text = "ログの確認"
        '
        'ToolStripMenuItem_LogBk
        '
        Me.ToolStripMenuItem_LogBk.Name = "ToolStripMenuItem_LogBk"
        Me.ToolStripMenuItem_LogBk.Size = New System.Drawing.Size(220, 22)
        Me.ToolStripMenuItem_LogBk.Text = "バックアップログの確認"
        '
        'ToolStripMenuItem_LogOp
        '
        Me.ToolStripMenuItem_LogOp.Name = "ToolStripMenuItem_LogOp"
        Me.ToolStripMenuItem_LogOp.Size = New System.Drawing.Size(220, 22)
        Me.ToolStripMenuItem_LogOp.Text = "オペレーションログの確認"
        '
        'ToolStripMenuItem_LogUd
        '
        Me.ToolStripMenuItem_LogUd.Name = "ToolStripMenuItem_LogUd"
        Me.ToolStripMenuItem_LogUd.Size = New System.Drawing.Size(220, 22)
        Me.ToolStripMenuItem_LogUd.Text = "アップデートログの確認"
        '
        'ToolStripMenuItem_ChgMode
        '
        Me.ToolStripMenuItem_ChgMode.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ToolStripMenuItem_Easy})
        Me.ToolStripMenuItem_ChgMode.Name = "ToolStripMenuItem_ChgMode"
        Me.ToolStripMenuItem_ChgMode.Size = New System.Drawing.Size(86, 20)
        Me.ToolStripMenuItem_ChgMode.Text = "モード切替"
        '
        'ToolStripMenuItem_Easy
        '
        Me.ToolStripMenuItem_Easy.Name = "ToolStripMenuItem_Easy"
        Me.ToolStripMenuItem_Easy.Size = New System.Drawing.Size(160, 22)
        Me.ToolStripMenuItem_Easy.Text = "かんたんモード"
        '
        'ToolStripMenuItem_Help
        '
        Me.ToolStripMenuItem_Help.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ToolStripMenuItem_SubHelp, Me.ToolStripMenuItem_Version})
        Me.ToolStripMenuItem_Help.Name = "ToolStripMenuItem_Help"
        Me.ToolStripMenuItem_Help.Size = New System.Drawing.Size(62, 20)
        Me.ToolStripMenuItem_Help.Text = "ヘルプ"
        '
        'ToolStripMenuItem_SubHelp
        '
        Me.ToolStripMenuItem_SubHelp.Name = "ToolStripMenuItem_SubHelp"
        Me.ToolStripMenuItem_SubHelp.Size = New System.Drawing.Size(160, 22)
        Me.ToolStripMenuItem_SubHelp.Text = "ヘルプ"
        '
        'ToolStripMenuItem_Version
        '
        Me.ToolStripMenuItem_Version.Name = "ToolStripMenuItem_Version"
        Me.ToolStripMenuItem_Version.Size = New System.Drawing.Size(160, 22)
        Me.ToolStripMenuItem_Version.Text = "バージョン情報"
        '
        'btnEditSet
        '
        Me.btnEditSet.DisabledForeColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
        Me.btnEditSet.FlatStyle = GrapeCity.Win.Common.FlatStyleEx.Flat
        Me.btnEditSet.Location = New System.Drawing.Point(410, 478)
        Me.btnEditSet.Name = "btnEditSet"
        Me.btnEditSet.Size = New System.Drawing.Size(103, 26)
        Me.btnEditSet.TabIndex = 5
        Me.btnEditSet.Text = "編集"
        Me.btnEditSet.UseVisualStyleBackColor = True
        '
        'ImageListForLog
        '
        Me.ImageListForLog.ImageStream = CType(resources.GetObject("ImageListForLog.ImageStream"), System.Windows.Forms.ImageListStreamer)
        Me.ImageListForLog.TransparentColor = System.Drawing.Color.Transparent
        Me.ImageListForLog.Images.SetKeyName(0, "Information.ico")
        Me.ImageListForLog.Images.SetKeyName(1, "Alert.ico")
        Me.ImageListForLog.Images.SetKeyName(2, "Warning.ico")
        Me.ImageListForLog.Images.SetKeyName(3, "Error.ico")
        '
        'tmrWatch
        '
        Me.tmrWatch.Interval = 500
        '
        'ImageListForSelect
        '
        Me.ImageListForSelect.ColorDepth = System.Windows.Forms.ColorDepth.Depth32Bit
        Me.ImageListForSelect.ImageSize = New System.Drawing.Size(32, 32)
        Me.ImageListForSelect.TransparentColor = System.Drawing.Color.Transparent
        '
        'picToolTipDel
        '
        Me.picToolTipDel.BackColor = System.Drawing.Color.Transparent
        Me.picToolTipDel.BackgroundImage = My.Resources.Resources.hatena
        Me.picToolTipDel.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.picToolTipDel.Location = New System.Drawing.Point(174, 411)
        Me.picToolTipDel.Name = "picToolTipDel"
        Me.picToolTipDel.Size = New System.Drawing.Size(16, 16)
        Me.picToolTipDel.TabIndex = 112
        Me.picToolTipDel.TabStop = False
        Me.ToolTip1.SetToolTip(Me.picToolTipDel, "世代データを指定スケジュールで全削除することにより" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "HDD" & _
        "の空き容量を確保する機能です。")
        '
        'picToolTipAC
        '
        Me.picToolTipAC.BackColor = System.Drawing.Color.Transparent
        Me.picToolTipAC.BackgroundImage = My.Resources.Resources.hatena
        Me.picToolTipAC.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.picToolTipAC.Location = New System.Drawing.Point(425, 281)
        Me.picToolTipAC.Name = "picToolTipAC"
        Me.picToolTipAC.Size = New System.Drawing.Size(16, 16)
        Me.picToolTipAC.TabIndex = 111
        Me.picToolTipAC.TabStop = False
        Me.ToolTip1.SetToolTip(Me.picToolTipAC, "Air Back 起動から5分後にリアルタイムのバックアップ元全てをスキャン開始し、" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "取り漏れてい" & _
        "るファイルが無いかを探し再転送する機能です。")
        '
        'ImageListBackupKind
        '
        Me.ImageListBackupKind.ImageStream = CType(resources.GetObject("ImageListBackupKind.ImageStream"), System.Windows.Forms.ImageListStreamer)
        Me.ImageListBackupKind.TransparentColor = System.Drawing.Color.Transparent
        Me.ImageListBackupKind.Images.SetKeyName(0, "realtime.ico")
        Me.ImageListBackupKind.Images.SetKeyName(1, "schedule.ico")
        Me.ImageListBackupKind.Images.SetKeyName(2, "interval.ico")
        Me.ImageListBackupKind.Images.SetKeyName(3, "shutdown.ico")
        '
        'SplitContainerMain
        '
        Me.SplitContainerMain.Dock = System.Windows.Forms.DockStyle.Fill
        Me.SplitContainerMain.FixedPanel = System.Windows.Forms.FixedPanel.Panel1
        Me.SplitContainerMain.IsSplitterFixed = True
        Me.SplitContainerMain.Location = New System.Drawing.Point(0, 48)
        Me.SplitContainerMain.Name = "SplitContainerMain"
        '
        'SplitContainerMain.Panel1
        '
        Me.SplitContainerMain.Panel1.BackColor = System.Drawing.Color.White
        Me.SplitContainerMain.Panel1.BackgroundImage = CType(resources.GetObject("SplitContainerMain.Panel1.BackgroundImage"), System.Drawing.Image)
        Me.SplitContainerMain.Panel1.Controls.Add(Me.btnPnlImageBackup)
        Me.SplitContainerMain.Panel1.Controls.Add(Me.picBarVerticalDummyL)
        Me.SplitContainerMain.Panel1.Controls.Add(Me.btnPnlSupport)
        Me.SplitContainerMain.Panel1.Controls.Add(Me.SplitContainerBackup)
        Me.SplitContainerMain.Panel1.Controls.Add(Me.btnPnlLog)
        Me.SplitContainerMain.Panel1.Controls.Add(Me.SplitContainerLog)
        Me.SplitContainerMain.Panel1.Controls.Add(Me.btnPnlOption)
        Me.SplitContainerMain.Panel1.Controls.Add(Me.SplitContainerCommon)
        Me.SplitContainerMain.Panel1.Controls.Add(Me.btnPnlRestore)
        Me.SplitContainerMain.Panel1.Controls.Add(Me.btnPnlHome)
        Me.SplitContainerMain.Panel1.Controls.Add(Me.btnPnlBackup)
        '
        'SplitContainerMain.Panel2
        '
        Me.SplitContainerMain.Panel2.Controls.Add(Me.ManagePanels)
        Me.SplitContainerMain.Panel2.Controls.Add(Me.lblHead)
        Me.SplitContainerMain.Size = New System.Drawing.Size(1008, 654)
        Me.SplitContainerMain.SplitterDistance = 270
        Me.SplitContainerMain.SplitterWidth = 1
        Me.SplitContainerMain.TabIndex = 95
        '
        'btnPnlImageBackup
        '
        Me.btnPnlImageBackup.BackColor = System.Drawing.Color.Transparent
        Me.btnPnlImageBackup.BackgroundImage = My.Resources.Resources.リカバリーoff
        Me.btnPnlImageBackup.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.btnPnlImageBackup.Controls.Add(Me.picBarVertical7)
        Me.btnPnlImageBackup.Cursor = System.Windows.Forms.Cursors.Hand
        Me.btnPnlImageBackup.Enabled = False
        Me.btnPnlImageBackup.Location = New System.Drawing.Point(1, 291)
        Me.btnPnlImageBackup.MinimumSize = New System.Drawing.Size(269, 44)
        Me.btnPnlImageBackup.Name = "btnPnlImageBackup"
        Me.btnPnlImageBackup.Size = New System.Drawing.Size(269, 44)
        Me.btnPnlImageBackup.TabIndex = 117
        Me.btnPnlImageBackup.Visible = False
        '
        'picBarVertical7
        '
        Me.picBarVertical7.BackColor = System.Drawing.Color.FromArgb(CType(CType(129, Byte), Integer), CType(CType(167, Byte), Integer), CType(CType(184, Byte), Integer))
        Me.picBarVertical7.Dock = System.Windows.Forms.DockStyle.Left
        Me.picBarVertical7.Location = New System.Drawing.Point(0, 0)
        Me.picBarVertical7.Name = "picBarVertical7"
        Me.picBarVertical7.Size = New System.Drawing.Size(10, 44)
        Me.picBarVertical7.TabIndex = 116
        Me.picBarVertical7.TabStop = False
        '
        'picBarVerticalDummyL
        '
        Me.picBarVerticalDummyL.BackColor = System.Drawing.Color.FromArgb(CType(CType(129, Byte), Integer), CType(CType(167, Byte), Integer), CType(CType(184, Byte), Integer))
        Me.picBarVerticalDummyL.Location = New System.Drawing.Point(130, 0)
        Me.picBarVerticalDummyL.Name = "picBarVerticalDummyL"
        Me.picBarVerticalDummyL.Size = New System.Drawing.Size(10, 44)
        Me.picBarVerticalDummyL.TabIndex = 116
        Me.picBarVerticalDummyL.TabStop = False
        Me.picBarVerticalDummyL.Visible = False
        '
        'btnPnlSupport
        '
        Me.btnPnlSupport.BackColor = System.Drawing.Color.Transparent
        Me.btnPnlSupport.BackgroundImage = My.Resources.Resources.サポートoff
        Me.btnPnlSupport.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.btnPnlSupport.Controls.Add(Me.picBarVertical6)
        Me.btnPnlSupport.Cursor = System.Windows.Forms.Cursors.Hand
        Me.btnPnlSupport.Location = New System.Drawing.Point(1, 248)
        Me.btnPnlSupport.MinimumSize = New System.Drawing.Size(269, 44)
        Me.btnPnlSupport.Name = "btnPnlSupport"
        Me.btnPnlSupport.Size = New System.Drawing.Size(269, 44)
        Me.btnPnlSupport.TabIndex = 113
        '
        'picBarVertical6
        '
        Me.picBarVertical6.BackColor = System.Drawing.Color.FromArgb(CType(CType(129, Byte), Integer), CType(CType(167, Byte), Integer), CType(CType(184, Byte), Integer))
        Me.picBarVertical6.Dock = System.Windows.Forms.DockStyle.Left
        Me.picBarVertical6.Location = New System.Drawing.Point(0, 0)
        Me.picBarVertical6.Name = "picBarVertical6"
        Me.picBarVertical6.Size = New System.Drawing.Size(10, 44)
        Me.picBarVertical6.TabIndex = 116
        Me.picBarVertical6.TabStop = False
        '
        'SplitContainerBackup
        '
        Me.SplitContainerBackup.BackColor = System.Drawing.Color.Transparent
        Me.SplitContainerBackup.BackgroundImage = CType(resources.GetObject("SplitContainerBackup.BackgroundImage"), System.Drawing.Image)
        Me.SplitContainerBackup.Font = New System.Drawing.Font("Meiryo UI", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.SplitContainerBackup.IsSplitterFixed = True
        Me.SplitContainerBackup.Location = New System.Drawing.Point(1, 338)
        Me.SplitContainerBackup.Name = "SplitContainerBackup"
        Me.SplitContainerBackup.Orientation = System.Windows.Forms.Orientation.Horizontal
        '
        'SplitContainerBackup.Panel1
        '
        Me.SplitContainerBackup.Panel1.Controls.Add(Me.btnSetBackup1)
        Me.SplitContainerBackup.Panel1MinSize = 29
        '
        'SplitContainerBackup.Panel2
        '
        Me.SplitContainerBackup.Panel2.Controls.Add(Me.btnSetBackup2)
        Me.SplitContainerBackup.Panel2MinSize = 29
        Me.SplitContainerBackup.Size = New System.Drawing.Size(269, 80)
        Me.SplitContainerBackup.SplitterDistance = 39
        Me.SplitContainerBackup.SplitterWidth = 1
        Me.SplitContainerBackup.TabIndex = 96
        Me.SplitContainerBackup.TabStop = False
        '
        'btnSetBackup1
        '
        Me.btnSetBackup1.BackgroundImage = My.Resources.Resources.子_バックアップ元off
        Me.btnSetBackup1.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.btnSetBackup1.Cursor = System.Windows.Forms.Cursors.Hand
        Me.btnSetBackup1.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.btnSetBackup1.Location = New System.Drawing.Point(0, 10)
        Me.btnSetBackup1.Name = "btnSetBackup1"
        Me.btnSetBackup1.Size = New System.Drawing.Size(269, 29)
        Me.btnSetBackup1.TabIndex = 0
        '
        'btnSetBackup2
        '
        Me.btnSetBackup2.BackgroundImage = My.Resources.Resources.子_バックアップ先off
        Me.btnSetBackup2.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.btnSetBackup2.Cursor = System.Windows.Forms.Cursors.Hand
        Me.btnSetBackup2.Dock = System.Windows.Forms.DockStyle.Top
        Me.btnSetBackup2.Location = New System.Drawing.Point(0, 0)
        Me.btnSetBackup2.Name = "btnSetBackup2"
        Me.btnSetBackup2.Size = New System.Drawing.Size(269, 29)
        Me.btnSetBackup2.TabIndex = 0
        '
        'btnPnlLog
        '
        Me.btnPnlLog.BackColor = System.Drawing.Color.Transparent
        Me.btnPnlLog.BackgroundImage = My.Resources.Resources.ステータス_ログoff
        Me.btnPnlLog.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.btnPnlLog.Controls.Add(Me.picBarVertical5)
        Me.btnPnlLog.Cursor = System.Windows.Forms.Cursors.Hand
        Me.btnPnlLog.Location = New System.Drawing.Point(1, 205)
        Me.btnPnlLog.MinimumSize = New System.Drawing.Size(269, 44)
        Me.btnPnlLog.Name = "btnPnlLog"
        Me.btnPnlLog.Size = New System.Drawing.Size(269, 44)
        Me.btnPnlLog.TabIndex = 112
        '
        'picBarVertical5
        '
        Me.picBarVertical5.BackColor = System.Drawing.Color.FromArgb(CType(CType(129, Byte), Integer), CType(CType(167, Byte), Integer), CType(CType(184, Byte), Integer))
        Me.picBarVertical5.Dock = System.Windows.Forms.DockStyle.Left
        Me.picBarVertical5.Location = New System.Drawing.Point(0, 0)
        Me.picBarVertical5.Name = "picBarVertical5"
        Me.picBarVertical5.Size = New System.Drawing.Size(10, 44)
        Me.picBarVertical5.TabIndex = 116
        Me.picBarVertical5.TabStop = False
        '
        'SplitContainerLog
        '
        Me.SplitContainerLog.BackColor = System.Drawing.Color.Transparent
        Me.SplitContainerLog.BackgroundImage = CType(resources.GetObject("SplitContainerLog.BackgroundImage"), System.Drawing.Image)
        Me.SplitContainerLog.Font = New System.Drawing.Font("Meiryo UI", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.SplitContainerLog.IsSplitterFixed = True
        Me.SplitContainerLog.Location = New System.Drawing.Point(1, 539)
        Me.SplitContainerLog.Name = "SplitContainerLog"
        Me.SplitContainerLog.Orientation = System.Windows.Forms.Orientation.Horizontal
        '
        'SplitContainerLog.Panel1
        '
        Me.SplitContainerLog.Panel1.Controls.Add(Me.btnLogKind1)
        Me.SplitContainerLog.Panel1MinSize = 29
        '
        'SplitContainerLog.Panel2
        '
        Me.SplitContainerLog.Panel2.Controls.Add(Me.SplitContainerLogSub)
        Me.SplitContainerLog.Panel2MinSize = 58
        Me.SplitContainerLog.Size = New System.Drawing.Size(269, 110)
        Me.SplitContainerLog.SplitterDistance = 39
        Me.SplitContainerLog.SplitterWidth = 1
        Me.SplitContainerLog.TabIndex = 105
        Me.SplitContainerLog.TabStop = False
        '
        'btnLogKind1
        '
        Me.btnLogKind1.BackgroundImage = My.Resources.Resources.子_バックアップoff
        Me.btnLogKind1.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.btnLogKind1.Cursor = System.Windows.Forms.Cursors.Hand
        Me.btnLogKind1.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.btnLogKind1.Location = New System.Drawing.Point(0, 10)
        Me.btnLogKind1.Name = "btnLogKind1"
        Me.btnLogKind1.Size = New System.Drawing.Size(269, 29)
        Me.btnLogKind1.TabIndex = 0
        '
        'SplitContainerLogSub
        '
        Me.SplitContainerLogSub.Dock = System.Windows.Forms.DockStyle.Fill
        Me.SplitContainerLogSub.IsSplitterFixed = True
        Me.SplitContainerLogSub.Location = New System.Drawing.Point(0, 0)
        Me.SplitContainerLogSub.Name = "SplitContainerLogSub"
        Me.SplitContainerLogSub.Orientation = System.Windows.Forms.Orientation.Horizontal
        '
        'SplitContainerLogSub.Panel1
        '
        Me.SplitContainerLogSub.Panel1.Controls.Add(Me.btnLogKind2)
        Me.SplitContainerLogSub.Panel1MinSize = 29
        '
        'SplitContainerLogSub.Panel2
        '
        Me.SplitContainerLogSub.Panel2.BackColor = System.Drawing.Color.Transparent
        Me.SplitContainerLogSub.Panel2.Controls.Add(Me.btnLogKind3)
        Me.SplitContainerLogSub.Panel2MinSize = 29
        Me.SplitContainerLogSub.Size = New System.Drawing.Size(269, 70)
        Me.SplitContainerLogSub.SplitterDistance = 29
        Me.SplitContainerLogSub.SplitterWidth = 1
        Me.SplitContainerLogSub.TabIndex = 19
        Me.SplitContainerLogSub.TabStop = False
        '
        'btnLogKind2
        '
        Me.btnLogKind2.BackgroundImage = My.Resources.Resources.子_リストアoff
        Me.btnLogKind2.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.btnLogKind2.Cursor = System.Windows.Forms.Cursors.Hand
        Me.btnLogKind2.Dock = System.Windows.Forms.DockStyle.Fill
        Me.btnLogKind2.Location = New System.Drawing.Point(0, 0)
        Me.btnLogKind2.Name = "btnLogKind2"
        Me.btnLogKind2.Size = New System.Drawing.Size(269, 29)
        Me.btnLogKind2.TabIndex = 0
        '
        'btnLogKind3
        '
        Me.btnLogKind3.BackColor = System.Drawing.Color.Transparent
        Me.btnLogKind3.BackgroundImage = My.Resources.Resources.子_オペレーションoff
        Me.btnLogKind3.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.btnLogKind3.Cursor = System.Windows.Forms.Cursors.Hand
        Me.btnLogKind3.Dock = System.Windows.Forms.DockStyle.Top
        Me.btnLogKind3.Location = New System.Drawing.Point(0, 0)
        Me.btnLogKind3.Name = "btnLogKind3"
        Me.btnLogKind3.Size = New System.Drawing.Size(269, 29)
        Me.btnLogKind3.TabIndex = 0
        '
        'btnPnlOption
        '
        Me.btnPnlOption.BackColor = System.Drawing.Color.Transparent
        Me.btnPnlOption.BackgroundImage = My.Resources.Resources.オプションoff
        Me.btnPnlOption.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.btnPnlOption.Controls.Add(Me.picBarVertical4)
        Me.btnPnlOption.Cursor = System.Windows.Forms.Cursors.Hand
        Me.btnPnlOption.Location = New System.Drawing.Point(1, 162)
        Me.btnPnlOption.MinimumSize = New System.Drawing.Size(269, 44)
        Me.btnPnlOption.Name = "btnPnlOption"
        Me.btnPnlOption.Size = New System.Drawing.Size(269, 44)
        Me.btnPnlOption.TabIndex = 111
        '
        'picBarVertical4
        '
        Me.picBarVertical4.BackColor = System.Drawing.Color.FromArgb(CType(CType(129, Byte), Integer), CType(CType(167, Byte), Integer), CType(CType(184, Byte), Integer))
        Me.picBarVertical4.Dock = System.Windows.Forms.DockStyle.Left
        Me.picBarVertical4.Location = New System.Drawing.Point(0, 0)
        Me.picBarVertical4.Name = "picBarVertical4"
        Me.picBarVertical4.Size = New System.Drawing.Size(10, 44)
        Me.picBarVertical4.TabIndex = 116
        Me.picBarVertical4.TabStop = False
        '
        'SplitContainerCommon
        '
        Me.SplitContainerCommon.BackColor = System.Drawing.Color.Transparent
        Me.SplitContainerCommon.BackgroundImage = CType(resources.GetObject("SplitContainerCommon.BackgroundImage"), System.Drawing.Image)
        Me.SplitContainerCommon.Font = New System.Drawing.Font("Meiryo UI", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.SplitContainerCommon.IsSplitterFixed = True
        Me.SplitContainerCommon.Location = New System.Drawing.Point(1, 423)
        Me.SplitContainerCommon.Name = "SplitContainerCommon"
        Me.SplitContainerCommon.Orientation = System.Windows.Forms.Orientation.Horizontal
        '
        'SplitContainerCommon.Panel1
        '
        Me.SplitContainerCommon.Panel1.Controls.Add(Me.btnSetCommon1)
        Me.SplitContainerCommon.Panel1MinSize = 29
        '
        'SplitContainerCommon.Panel2
        '
        Me.SplitContainerCommon.Panel2.Controls.Add(Me.SplitContainerCommonSub)
        Me.SplitContainerCommon.Panel2MinSize = 58
        Me.SplitContainerCommon.Size = New System.Drawing.Size(269, 110)
        Me.SplitContainerCommon.SplitterDistance = 39
        Me.SplitContainerCommon.SplitterWidth = 1
        Me.SplitContainerCommon.TabIndex = 100
        Me.SplitContainerCommon.TabStop = False
        '
        'btnSetCommon1
        '
        Me.btnSetCommon1.BackgroundImage = My.Resources.Resources.子_共通設定off
        Me.btnSetCommon1.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.btnSetCommon1.Cursor = System.Windows.Forms.Cursors.Hand
        Me.btnSetCommon1.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.btnSetCommon1.Location = New System.Drawing.Point(0, 10)
        Me.btnSetCommon1.Name = "btnSetCommon1"
        Me.btnSetCommon1.Size = New System.Drawing.Size(269, 29)
        Me.btnSetCommon1.TabIndex = 0
        '
        'SplitContainerCommonSub
        '
        Me.SplitContainerCommonSub.BackColor = System.Drawing.Color.Transparent
        Me.SplitContainerCommonSub.Dock = System.Windows.Forms.DockStyle.Fill
        Me.SplitContainerCommonSub.Location = New System.Drawing.Point(0, 0)
        Me.SplitContainerCommonSub.Name = "SplitContainerCommonSub"
        Me.SplitContainerCommonSub.Orientation = System.Windows.Forms.Orientation.Horizontal
        '
        'SplitContainerCommonSub.Panel1
        '
        Me.SplitContainerCommonSub.Panel1.BackColor = System.Drawing.Color.Transparent
        Me.SplitContainerCommonSub.Panel1.Controls.Add(Me.btnSetCommon2)
        Me.SplitContainerCommonSub.Panel1MinSize = 29
        '
        'SplitContainerCommonSub.Panel2
        '
        Me.SplitContainerCommonSub.Panel2.BackColor = System.Drawing.Color.Transparent
        Me.SplitContainerCommonSub.Panel2.Controls.Add(Me.btnSetCommon3)
        Me.SplitContainerCommonSub.Panel2MinSize = 29
        Me.SplitContainerCommonSub.Size = New System.Drawing.Size(269, 70)
        Me.SplitContainerCommonSub.SplitterDistance = 29
        Me.SplitContainerCommonSub.SplitterWidth = 1
        Me.SplitContainerCommonSub.TabIndex = 14
        Me.SplitContainerCommonSub.TabStop = False
        '
        'btnSetCommon2
        '
        Me.btnSetCommon2.BackColor = System.Drawing.Color.Transparent
        Me.btnSetCommon2.BackgroundImage = My.Resources.Resources.子_パフォーマンス設定off
        Me.btnSetCommon2.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.btnSetCommon2.Cursor = System.Windows.Forms.Cursors.Hand
        Me.btnSetCommon2.Dock = System.Windows.Forms.DockStyle.Fill
        Me.btnSetCommon2.Location = New System.Drawing.Point(0, 0)
        Me.btnSetCommon2.Name = "btnSetCommon2"
        Me.btnSetCommon2.Size = New System.Drawing.Size(269, 29)
        Me.btnSetCommon2.TabIndex = 0
        '
        'btnSetCommon3
        '
        Me.btnSetCommon3.BackColor = System.Drawing.Color.Transparent
        Me.btnSetCommon3.BackgroundImage = My.Resources.Resources.子_レポートメールoff
        Me.btnSetCommon3.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.btnSetCommon3.Cursor = System.Windows.Forms.Cursors.Hand
        Me.btnSetCommon3.Dock = System.Windows.Forms.DockStyle.Top
        Me.btnSetCommon3.Location = New System.Drawing.Point(0, 0)
        Me.btnSetCommon3.Name = "btnSetCommon3"
        Me.btnSetCommon3.Size = New System.Drawing.Size(269, 29)
        Me.btnSetCommon3.TabIndex = 0
        '
        'btnPnlRestore
        '
        Me.btnPnlRestore.BackColor = System.Drawing.Color.Transparent
        Me.btnPnlRestore.BackgroundImage = My.Resources.Resources.リストアoff
        Me.btnPnlRestore.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.btnPnlRestore.Controls.Add(Me.picBarVertical3)
        Me.btnPnlRestore.Cursor = System.Windows.Forms.Cursors.Hand
        Me.btnPnlRestore.Location = New System.Drawing.Point(1, 119)
        Me.btnPnlRestore.MinimumSize = New System.Drawing.Size(269, 44)
        Me.btnPnlRestore.Name = "btnPnlRestore"
        Me.btnPnlRestore.Size = New System.Drawing.Size(269, 44)
        Me.btnPnlRestore.TabIndex = 110
        '
        'picBarVertical3
        '
        Me.picBarVertical3.BackColor = System.Drawing.Color.FromArgb(CType(CType(129, Byte), Integer), CType(CType(167, Byte), Integer), CType(CType(184, Byte), Integer))
        Me.picBarVertical3.Dock = System.Windows.Forms.DockStyle.Left
        Me.picBarVertical3.Location = New System.Drawing.Point(0, 0)
        Me.picBarVertical3.Name = "picBarVertical3"
        Me.picBarVertical3.Size = New System.Drawing.Size(10, 44)
        Me.picBarVertical3.TabIndex = 116
        Me.picBarVertical3.TabStop = False
        '
        'btnPnlHome
        '
        Me.btnPnlHome.BackColor = System.Drawing.Color.Transparent
        Me.btnPnlHome.BackgroundImage = My.Resources.Resources.ホームoff
        Me.btnPnlHome.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.btnPnlHome.Controls.Add(Me.picBarVertical1)
        Me.btnPnlHome.Cursor = System.Windows.Forms.Cursors.Hand
        Me.btnPnlHome.Location = New System.Drawing.Point(1, 33)
        Me.btnPnlHome.MinimumSize = New System.Drawing.Size(269, 44)
        Me.btnPnlHome.Name = "btnPnlHome"
        Me.btnPnlHome.Size = New System.Drawing.Size(269, 44)
        Me.btnPnlHome.TabIndex = 108
        '
        'picBarVertical1
        '
        Me.picBarVertical1.BackColor = System.Drawing.Color.FromArgb(CType(CType(129, Byte), Integer), CType(CType(167, Byte), Integer), CType(CType(184, Byte), Integer))
        Me.picBarVertical1.Dock = System.Windows.Forms.DockStyle.Left
        Me.picBarVertical1.Location = New System.Drawing.Point(0, 0)
        Me.picBarVertical1.Name = "picBarVertical1"
        Me.picBarVertical1.Size = New System.Drawing.Size(10, 44)
        Me.picBarVertical1.TabIndex = 115
        Me.picBarVertical1.TabStop = False
        '
        'btnPnlBackup
        '
        Me.btnPnlBackup.BackColor = System.Drawing.Color.Transparent
        Me.btnPnlBackup.BackgroundImage = My.Resources.Resources.バックアップoff
        Me.btnPnlBackup.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.btnPnlBackup.Controls.Add(Me.picBarVertical2)
        Me.btnPnlBackup.Cursor = System.Windows.Forms.Cursors.Hand
        Me.btnPnlBackup.Location = New System.Drawing.Point(1, 76)
        Me.btnPnlBackup.MinimumSize = New System.Drawing.Size(269, 44)
        Me.btnPnlBackup.Name = "btnPnlBackup"
        Me.btnPnlBackup.Size = New System.Drawing.Size(269, 44)
        Me.btnPnlBackup.TabIndex = 109
        '
        'picBarVertical2
        '
        Me.picBarVertical2.BackColor = System.Drawing.Color.FromArgb(CType(CType(129, Byte), Integer), CType(CType(167, Byte), Integer), CType(CType(184, Byte), Integer))
        Me.picBarVertical2.Dock = System.Windows.Forms.DockStyle.Left
        Me.picBarVertical2.Location = New System.Drawing.Point(0, 0)
        Me.picBarVertical2.Name = "picBarVertical2"
        Me.picBarVertical2.Size = New System.Drawing.Size(10, 44)
        Me.picBarVertical2.TabIndex = 116
        Me.picBarVertical2.TabStop = False
        '
        'ManagePanels
        '
        Me.ManagePanels.Controls.Add(Me.ManagedPanel01)
        Me.ManagePanels.Controls.Add(Me.ManagedPanel02)
        Me.ManagePanels.Controls.Add(Me.ManagedPanel03)
        Me.ManagePanels.Controls.Add(Me.ManagedPanel05)
        Me.ManagePanels.Controls.Add(Me.ManagedPanel07)
        Me.ManagePanels.Controls.Add(Me.ManagedPanel08)
        Me.ManagePanels.Controls.Add(Me.ManagedPanel09)
        Me.ManagePanels.Controls.Add(Me.ManagedPanel10)
        Me.ManagePanels.Controls.Add(Me.ManagedPanel11)
        Me.ManagePanels.Controls.Add(Me.ManagedPanel12)
        Me.ManagePanels.Dock = System.Windows.Forms.DockStyle.Fill
        Me.ManagePanels.Font = New System.Drawing.Font("Meiryo UI", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.ManagePanels.Location = New System.Drawing.Point(0, 32)
        Me.ManagePanels.Name = "ManagePanels"
        Me.ManagePanels.SelectedIndex = 0
        Me.ManagePanels.SelectedPanel = Me.ManagedPanel01
        Me.ManagePanels.Size = New System.Drawing.Size(737, 622)
        Me.ManagePanels.TabIndex = 93
        '
        'ManagedPanel01
        '
        Me.ManagedPanel01.Controls.Add(Me.PanelHome)
        Me.ManagedPanel01.Location = New System.Drawing.Point(0, 0)
        Me.ManagedPanel01.Name = "ManagedPanel01"
        Me.ManagedPanel01.Size = New System.Drawing.Size(737, 622)
        Me.ManagedPanel01.Text = "ManagedPanel01"
        '
        'PanelHome
        '
        Me.PanelHome.BackColor = System.Drawing.Color.Transparent
        Me.PanelHome.BackgroundImageLayout = System.Windows.Forms.ImageLayout.None
        Me.PanelHome.Controls.Add(Me.PanelEx)
        Me.PanelHome.Controls.Add(Me.lblInfo2)
        Me.PanelHome.Controls.Add(Me.lblInfo1)
        Me.PanelHome.Controls.Add(Me.dgvInfoBackupSetting)
        Me.PanelHome.Controls.Add(Me.picHomeSymble)
        Me.PanelHome.Controls.Add(Me.btnBackupNow)
        Me.PanelHome.Controls.Add(Me.lblVersion)
        Me.PanelHome.Controls.Add(Me.lblFixVer)
        Me.PanelHome.Controls.Add(Me.PanelDrives)
        Me.PanelHome.Dock = System.Windows.Forms.DockStyle.Fill
        Me.PanelHome.Location = New System.Drawing.Point(0, 0)
        Me.PanelHome.Name = "PanelHome"
        Me.PanelHome.Size = New System.Drawing.Size(737, 622)
        Me.PanelHome.TabIndex = 93
        '
        'PanelEx
        '
        Me.PanelEx.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.PanelEx.Controls.Add(Me.lblEx4)
        Me.PanelEx.Controls.Add(Me.lblEx3)
        Me.PanelEx.Controls.Add(Me.lblEx1)
        Me.PanelEx.Controls.Add(Me.lblEx2)
        Me.PanelEx.Location = New System.Drawing.Point(255, 289)
        Me.PanelEx.Name = "PanelEx"
        Me.PanelEx.Size = New System.Drawing.Size(458, 24)
        Me.PanelEx.TabIndex = 50
        '
        'lblEx4
        '
        Me.lblEx4.Font = New System.Drawing.Font("Meiryo UI", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lblEx4.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.lblEx4.ImageIndex = 3
        Me.lblEx4.ImageList = Me.ImageListBackupKind
        Me.lblEx4.Location = New System.Drawing.Point(336, 3)
        Me.lblEx4.Name = "lblEx4"
        Me.lblEx4.Size = New System.Drawing.Size(83, 16)
        Me.lblEx4.TabIndex = 3
        Me.lblEx4.Text = "　　シャットダウン"
        Me.lblEx4.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'lblEx3
        '
        Me.lblEx3.Font = New System.Drawing.Font("Meiryo UI", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lblEx3.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.lblEx3.ImageIndex = 2
        Me.lblEx3.ImageList = Me.ImageListBackupKind
        Me.lblEx3.Location = New System.Drawing.Point(225, 3)
        Me.lblEx3.Name = "lblEx3"
        Me.lblEx3.Size = New System.Drawing.Size(79, 16)
        Me.lblEx3.TabIndex = 2
        Me.lblEx3.Text = "　　インターバル"
        Me.lblEx3.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'lblEx1
        '
        Me.lblEx1.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.lblEx1.ImageIndex = 0
        Me.lblEx1.ImageList = Me.ImageListBackupKind
        Me.lblEx1.Location = New System.Drawing.Point(3, 3)
        Me.lblEx1.Name = "lblEx1"
        Me.lblEx1.Size = New System.Drawing.Size(76, 16)
        Me.lblEx1.TabIndex = 1
        Me.lblEx1.Text = "　　リアルタイム"
        Me.lblEx1.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'lblEx2
        '
        Me.lblEx2.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.lblEx2.ImageIndex = 1
        Me.lblEx2.ImageList = Me.ImageListBackupKind
        Me.lblEx2.Location = New System.Drawing.Point(114, 3)
        Me.lblEx2.Name = "lblEx2"
        Me.lblEx2.Size = New System.Drawing.Size(79, 16)
        Me.lblEx2.TabIndex = 0
        Me.lblEx2.Text = "　　スケジュール"
        Me.lblEx2.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'lblInfo2
        '
        Me.lblInfo2.AutoSize = True
        Me.lblInfo2.Font = New System.Drawing.Font("Meiryo UI", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lblInfo2.Location = New System.Drawing.Point(20, 317)
        Me.lblInfo2.Name = "lblInfo2"
        Me.lblInfo2.Size = New System.Drawing.Size(140, 17)
        Me.lblInfo2.TabIndex = 49
        Me.lblInfo2.Text = "バックアップ先ドライブ情報"
        '
        'lblInfo1
        '
        Me.lblInfo1.AutoSize = True
        Me.lblInfo1.Font = New System.Drawing.Font("Meiryo UI", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lblInfo1.Location = New System.Drawing.Point(20, 56)
        Me.lblInfo1.Name = "lblInfo1"
        Me.lblInfo1.Size = New System.Drawing.Size(90, 17)
        Me.lblInfo1.TabIndex = 48
        Me.lblInfo1.Text = "バックアップ情報"
        '
        'dgvInfoBackupSetting
        '
        Me.dgvInfoBackupSetting.AllowUserToAddRows = False
        Me.dgvInfoBackupSetting.AllowUserToDeleteRows = False
        Me.dgvInfoBackupSetting.AllowUserToResizeRows = False
        Me.dgvInfoBackupSetting.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.dgvInfoBackupSetting.BackgroundColor = System.Drawing.Color.White
        Me.dgvInfoBackupSetting.ColumnHeadersBorderStyle = System.Windows.Forms.DataGridViewHeaderBorderStyle.[Single]
        DataGridViewCellStyle1.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
        DataGridViewCellStyle1.BackColor = System.Drawing.Color.FromArgb(CType(CType(129, Byte), Integer), CType(CType(167, Byte), Integer), CType(CType(184, Byte), Integer))
        DataGridViewCellStyle1.Font = New System.Drawing.Font("Meiryo UI", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        DataGridViewCellStyle1.ForeColor = System.Drawing.Color.White
        DataGridViewCellStyle1.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle1.SelectionForeColor = System.Drawing.SystemColors.ControlText
        DataGridViewCellStyle1.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        Me.dgvInfoBackupSetting.ColumnHeadersDefaultCellStyle = DataGridViewCellStyle1
        Me.dgvInfoBackupSetting.ColumnHeadersHeight = 25
        Me.dgvInfoBackupSetting.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.DisableResizing
        Me.dgvInfoBackupSetting.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.Column6, Me.Column1, Me.Column2, Me.Column3, Me.Column4, Me.Column5, Me.Column7})
        DataGridViewCellStyle10.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle10.BackColor = System.Drawing.Color.White
        DataGridViewCellStyle10.Font = New System.Drawing.Font("Meiryo UI", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        DataGridViewCellStyle10.ForeColor = System.Drawing.SystemColors.ControlText
        DataGridViewCellStyle10.SelectionBackColor = System.Drawing.Color.WhiteSmoke
        DataGridViewCellStyle10.SelectionForeColor = System.Drawing.SystemColors.ControlText
        DataGridViewCellStyle10.WrapMode = System.Windows.Forms.DataGridViewTriState.[False]
        Me.dgvInfoBackupSetting.DefaultCellStyle = DataGridViewCellStyle10
        Me.dgvInfoBackupSetting.EnableHeadersVisualStyles = False
        Me.dgvInfoBackupSetting.Location = New System.Drawing.Point(17, 77)
        Me.dgvInfoBackupSetting.MinimumSize = New System.Drawing.Size(702, 211)
        Me.dgvInfoBackupSetting.MultiSelect = False
        Me.dgvInfoBackupSetting.Name = "dgvInfoBackupSetting"
        Me.dgvInfoBackupSetting.ReadOnly = True
        Me.dgvInfoBackupSetting.RowHeadersVisible = False
        Me.dgvInfoBackupSetting.RowTemplate.Height = 23
        Me.dgvInfoBackupSetting.Size = New System.Drawing.Size(702, 211)
        Me.dgvInfoBackupSetting.TabIndex = 44
        '
        'Column6
        '
        DataGridViewCellStyle2.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
        DataGridViewCellStyle2.Font = New System.Drawing.Font("Meiryo UI", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        DataGridViewCellStyle2.NullValue = False
        Me.Column6.DefaultCellStyle = DataGridViewCellStyle2
        Me.Column6.FalseValue = "false"
        Me.Column6.HeaderText = ""
        Me.Column6.Name = "Column6"
        Me.Column6.ReadOnly = True
        Me.Column6.Resizable = System.Windows.Forms.DataGridViewTriState.[False]
        Me.Column6.ToolTipText = "今すぐ個別バックアップ"
        Me.Column6.Width = 40
        '
        'Column1
        '
        DataGridViewCellStyle3.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        Me.Column1.DefaultCellStyle = DataGridViewCellStyle3
        Me.Column1.HeaderText = "バックアップ元"
        Me.Column1.Name = "Column1"
        Me.Column1.ReadOnly = True
        Me.Column1.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        Me.Column1.Width = 180
        '
        'Column2
        '
        Me.Column2.HeaderText = "方式"
        Me.Column2.Name = "Column2"
        Me.Column2.ReadOnly = True
        Me.Column2.Resizable = System.Windows.Forms.DataGridViewTriState.[False]
        Me.Column2.Width = 60
        '
        'Column3
        '
        DataGridViewCellStyle13.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        Me.Column3.DefaultCellStyle = DataGridViewCellStyle13
        Me.Column3.HeaderText = "バックアップ先"
        Me.Column3.Name = "Column3"
        Me.Column3.ReadOnly = True
        Me.Column3.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        Me.Column3.Width = 170
        '
        'Column4
        '
        DataGridViewCellStyle4.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleRight
        Me.Column4.DefaultCellStyle = DataGridViewCellStyle4
        Me.Column4.HeaderText = "成功数"
        Me.Column4.Name = "Column4"
        Me.Column4.ReadOnly = True
        Me.Column4.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        '
        'Column5
        '
        DataGridViewCellStyle12.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        Me.Column5.DefaultCellStyle = DataGridViewCellStyle12
        Me.Column5.HeaderText = "情報"
        Me.Column5.Name = "Column5"
        Me.Column5.ReadOnly = True
        Me.Column5.Resizable = System.Windows.Forms.DataGridViewTriState.[True]
        Me.Column5.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        Me.Column5.Width = 130
        '
        'Column7
        '
        Me.Column7.HeaderText = "logprefix"
        Me.Column7.Name = "Column7"
        Me.Column7.ReadOnly = True
        Me.Column7.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        Me.Column7.Visible = False
        '
        'picHomeSymble
        '
        Me.picHomeSymble.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.picHomeSymble.BackgroundImage = CType(resources.GetObject("picHomeSymble.BackgroundImage"), System.Drawing.Image)
        Me.picHomeSymble.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.picHomeSymble.Location = New System.Drawing.Point(466, 339)
        Me.picHomeSymble.Name = "picHomeSymble"
        Me.picHomeSymble.Size = New System.Drawing.Size(257, 222)
        Me.picHomeSymble.TabIndex = 47
        Me.picHomeSymble.TabStop = False
        '
        'btnBackupNow
        '
        Me.btnBackupNow.BackColor = System.Drawing.Color.FromArgb(CType(CType(75, Byte), Integer), CType(CType(129, Byte), Integer), CType(CType(153, Byte), Integer))
        Me.btnBackupNow.DisabledForeColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
        Me.btnBackupNow.FlatStyle = GrapeCity.Win.Common.FlatStyleEx.Flat
        Me.btnBackupNow.Font = New System.Drawing.Font("Meiryo UI", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.btnBackupNow.ForeColor = System.Drawing.Color.White
        Me.btnBackupNow.Location = New System.Drawing.Point(17, 15)
        Me.btnBackupNow.Name = "btnBackupNow"
        Me.btnBackupNow.Size = New System.Drawing.Size(154, 36)
        Me.btnBackupNow.TabIndex = 46
        Me.btnBackupNow.Text = "今すぐバックアップ実行"
        Me.btnBackupNow.UseVisualStyleBackColor = False
        '
        'lblVersion
        '
        Me.lblVersion.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lblVersion.AutoSize = True
        Me.lblVersion.Font = New System.Drawing.Font("Meiryo UI", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lblVersion.Location = New System.Drawing.Point(662, 591)
        Me.lblVersion.Name = "lblVersion"
        Me.lblVersion.Size = New System.Drawing.Size(42, 15)
        Me.lblVersion.TabIndex = 35
        Me.lblVersion.Text = "*****"
        '
        'lblFixVer
        '
        Me.lblFixVer.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lblFixVer.AutoSize = True
        Me.lblFixVer.Font = New System.Drawing.Font("Meiryo UI", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lblFixVer.Location = New System.Drawing.Point(599, 591)
        Me.lblFixVer.Name = "lblFixVer"
        Me.lblFixVer.Size = New System.Drawing.Size(52, 15)
        Me.lblFixVer.TabIndex = 37
        Me.lblFixVer.Text = "バージョン"
        '
        'PanelDrives
        '
        Me.PanelDrives.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.PanelDrives.AutoScroll = True
        Me.PanelDrives.BackColor = System.Drawing.Color.White
        Me.PanelDrives.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.PanelDrives.Font = New System.Drawing.Font("MS UI Gothic", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.PanelDrives.Location = New System.Drawing.Point(17, 339)
        Me.PanelDrives.Name = "PanelDrives"
        Me.PanelDrives.Size = New System.Drawing.Size(440, 222)
        Me.PanelDrives.TabIndex = 38
        '
        'ManagedPanel02
        '
        Me.ManagedPanel02.BackColor = System.Drawing.Color.White
        Me.ManagedPanel02.Controls.Add(Me.TabBackupFrom)
        Me.ManagedPanel02.Controls.Add(Me.lblBackupFrom)
        Me.ManagedPanel02.Controls.Add(Me.PanelBackupFromCmds)
        Me.ManagedPanel02.Location = New System.Drawing.Point(0, 0)
        Me.ManagedPanel02.Name = "ManagedPanel02"
        Me.ManagedPanel02.Size = New System.Drawing.Size(737, 622)
        Me.ManagedPanel02.Text = "ManagedPanel02"
        '
        'TabBackupFrom
        '
        Me.TabBackupFrom.Appearance = GrapeCity.Win.Containers.TabAppearance.Normal
        Me.TabBackupFrom.Dock = System.Windows.Forms.DockStyle.Fill
        Me.TabBackupFrom.Flat = True
        Me.TabBackupFrom.Location = New System.Drawing.Point(0, 18)
        Me.TabBackupFrom.Name = "TabBackupFrom"
        Me.TabBackupFrom.Size = New System.Drawing.Size(737, 554)
        Me.TabBackupFrom.TabIndex = 23
        Me.TabBackupFrom.TabPages.Add(Me.GcTabPage1)
        '
        'GcTabPage1
        '
        Me.GcTabPage1.Location = New System.Drawing.Point(4, 26)
        Me.GcTabPage1.Name = "GcTabPage1"
        Me.GcTabPage1.Size = New System.Drawing.Size(729, 524)
        Me.GcTabPage1.TabIndex = 0
        Me.GcTabPage1.Text = "GcTabPage1"
        Me.GcTabPage1.UseVisualStyleBackColor = True
        '
        'lblBackupFrom
        '
        Me.lblBackupFrom.BackColor = System.Drawing.Color.Transparent
        Me.lblBackupFrom.Dock = System.Windows.Forms.DockStyle.Top
        Me.lblBackupFrom.Font = New System.Drawing.Font("Meiryo UI", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lblBackupFrom.Location = New System.Drawing.Point(0, 0)
        Me.lblBackupFrom.Margin = New System.Windows.Forms.Padding(0)
        Me.lblBackupFrom.Name = "lblBackupFrom"
        Me.lblBackupFrom.Size = New System.Drawing.Size(737, 18)
        Me.lblBackupFrom.TabIndex = 102
        Me.lblBackupFrom.Text = "バックアップ先"
        Me.lblBackupFrom.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'PanelBackupFromCmds
        '
        Me.PanelBackupFromCmds.BackColor = System.Drawing.Color.FromArgb(CType(CType(237, Byte), Integer), CType(CType(242, Byte), Integer), CType(CType(245, Byte), Integer))
        Me.PanelBackupFromCmds.Controls.Add(Me.btnComm22)
        Me.PanelBackupFromCmds.Controls.Add(Me.btnComm21)
        Me.PanelBackupFromCmds.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.PanelBackupFromCmds.Location = New System.Drawing.Point(0, 572)
        Me.PanelBackupFromCmds.Name = "PanelBackupFromCmds"
        Me.PanelBackupFromCmds.Size = New System.Drawing.Size(737, 50)
        Me.PanelBackupFromCmds.TabIndex = 100
        '
        'btnComm22
        '
        Me.btnComm22.BackColor = System.Drawing.Color.FromArgb(CType(CType(75, Byte), Integer), CType(CType(129, Byte), Integer), CType(CType(153, Byte), Integer))
        Me.btnComm22.DisabledForeColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
        Me.btnComm22.FlatStyle = GrapeCity.Win.Common.FlatStyleEx.Flat
        Me.btnComm22.Font = New System.Drawing.Font("Meiryo UI", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.btnComm22.ForeColor = System.Drawing.Color.White
        Me.btnComm22.Location = New System.Drawing.Point(628, 10)
        Me.btnComm22.Name = "btnComm22"
        Me.btnComm22.Size = New System.Drawing.Size(100, 30)
        Me.btnComm22.TabIndex = 27
        Me.btnComm22.Text = "保存"
        Me.btnComm22.UseVisualStyleBackColor = False
        '
        'btnComm21
        '
        Me.btnComm21.BackColor = System.Drawing.Color.FromArgb(CType(CType(75, Byte), Integer), CType(CType(129, Byte), Integer), CType(CType(153, Byte), Integer))
        Me.btnComm21.DisabledForeColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
        Me.btnComm21.FlatStyle = GrapeCity.Win.Common.FlatStyleEx.Flat
        Me.btnComm21.Font = New System.Drawing.Font("Meiryo UI", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.btnComm21.ForeColor = System.Drawing.Color.White
        Me.btnComm21.Location = New System.Drawing.Point(516, 10)
        Me.btnComm21.Name = "btnComm21"
        Me.btnComm21.Size = New System.Drawing.Size(100, 30)
        Me.btnComm21.TabIndex = 26
        Me.btnComm21.Text = "元に戻す"
        Me.btnComm21.UseVisualStyleBackColor = False
        '
        'ManagedPanel03
        '
        Me.ManagedPanel03.Controls.Add(Me.TabBackupTo)
        Me.ManagedPanel03.Controls.Add(Me.PanelBackupToCmds)
        Me.ManagedPanel03.Location = New System.Drawing.Point(0, 0)
        Me.ManagedPanel03.Name = "ManagedPanel03"
        Me.ManagedPanel03.Size = New System.Drawing.Size(737, 622)
        Me.ManagedPanel03.Text = "ManagedPanel03"
        '
        'TabBackupTo
        '
        Me.TabBackupTo.Appearance = GrapeCity.Win.Containers.TabAppearance.Normal
        Me.TabBackupTo.Cursor = System.Windows.Forms.Cursors.Default
        Me.TabBackupTo.Dock = System.Windows.Forms.DockStyle.Fill
        Me.TabBackupTo.Flat = True
        Me.TabBackupTo.Location = New System.Drawing.Point(0, 0)
        Me.TabBackupTo.Name = "TabBackupTo"
        Me.TabBackupTo.Size = New System.Drawing.Size(737, 572)
        Me.TabBackupTo.TabIndex = 12
        Me.TabBackupTo.TabPages.Add(Me.GcTabPage2)
        '
        'GcTabPage2
        '
        Me.GcTabPage2.Location = New System.Drawing.Point(4, 26)
        Me.GcTabPage2.Name = "GcTabPage2"
        Me.GcTabPage2.Size = New System.Drawing.Size(729, 542)
        Me.GcTabPage2.TabIndex = 0
        Me.GcTabPage2.Text = "GcTabPage2"
        Me.GcTabPage2.UseVisualStyleBackColor = True
        '
        'PanelBackupToCmds
        '
        Me.PanelBackupToCmds.Controls.Add(Me.btnComm33)
        Me.PanelBackupToCmds.Controls.Add(Me.btnComm32)
        Me.PanelBackupToCmds.Controls.Add(Me.btnComm31)
        Me.PanelBackupToCmds.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.PanelBackupToCmds.Location = New System.Drawing.Point(0, 572)
        Me.PanelBackupToCmds.Name = "PanelBackupToCmds"
        Me.PanelBackupToCmds.Size = New System.Drawing.Size(737, 50)
        Me.PanelBackupToCmds.TabIndex = 99
        '
        'btnComm33
        '
        Me.btnComm33.BackColor = System.Drawing.Color.FromArgb(CType(CType(75, Byte), Integer), CType(CType(129, Byte), Integer), CType(CType(153, Byte), Integer))
        Me.btnComm33.DisabledForeColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
        Me.btnComm33.FlatStyle = GrapeCity.Win.Common.FlatStyleEx.Flat
        Me.btnComm33.Font = New System.Drawing.Font("Meiryo UI", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.btnComm33.ForeColor = System.Drawing.Color.White
        Me.btnComm33.Location = New System.Drawing.Point(628, 10)
        Me.btnComm33.Name = "btnComm33"
        Me.btnComm33.Size = New System.Drawing.Size(100, 30)
        Me.btnComm33.TabIndex = 14
        Me.btnComm33.UseVisualStyleBackColor = False
        '
        'btnComm32
        '
        Me.btnComm32.BackColor = System.Drawing.Color.FromArgb(CType(CType(75, Byte), Integer), CType(CType(129, Byte), Integer), CType(CType(153, Byte), Integer))
        Me.btnComm32.DisabledForeColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
        Me.btnComm32.FlatStyle = GrapeCity.Win.Common.FlatStyleEx.Flat
        Me.btnComm32.Font = New System.Drawing.Font("Meiryo UI", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.btnComm32.ForeColor = System.Drawing.Color.White
        Me.btnComm32.Location = New System.Drawing.Point(519, 10)
        Me.btnComm32.Name = "btnComm32"
        Me.btnComm32.Size = New System.Drawing.Size(100, 30)
        Me.btnComm32.TabIndex = 13
        Me.btnComm32.UseVisualStyleBackColor = False
        '
        'btnComm31
        '
        Me.btnComm31.BackColor = System.Drawing.Color.FromArgb(CType(CType(75, Byte), Integer), CType(CType(129, Byte), Integer), CType(CType(153, Byte), Integer))
        Me.btnComm31.DisabledForeColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
        Me.btnComm31.FlatStyle = GrapeCity.Win.Common.FlatStyleEx.Flat
        Me.btnComm31.Font = New System.Drawing.Font("Meiryo UI", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.btnComm31.ForeColor = System.Drawing.Color.White
        Me.btnComm31.Location = New System.Drawing.Point(410, 10)
        Me.btnComm31.Name = "btnComm31"
        Me.btnComm31.Size = New System.Drawing.Size(100, 30)
        Me.btnComm31.TabIndex = 12
        Me.btnComm31.UseVisualStyleBackColor = False
        '
        'ManagedPanel05
        '
        Me.ManagedPanel05.Controls.Add(Me.PanelOption1)
        Me.ManagedPanel05.Location = New System.Drawing.Point(0, 0)
        Me.ManagedPanel05.Name = "ManagedPanel05"
        Me.ManagedPanel05.Size = New System.Drawing.Size(737, 622)
        Me.ManagedPanel05.Text = "ManagedPanel05"
        '
        'PanelOption1
        '
        Me.PanelOption1.BackColor = System.Drawing.Color.White
        Me.PanelOption1.Controls.Add(Me.rdbProxy1)
        Me.PanelOption1.Controls.Add(Me.lblFix2)
        Me.PanelOption1.Controls.Add(Me.lblFix1)
        Me.PanelOption1.Controls.Add(Me.Label5)
        Me.PanelOption1.Controls.Add(Me.Label4)
        Me.PanelOption1.Controls.Add(Me.Label3)
        Me.PanelOption1.Controls.Add(Me.txtIP4)
        Me.PanelOption1.Controls.Add(Me.txtIP3)
        Me.PanelOption1.Controls.Add(Me.txtIP2)
        Me.PanelOption1.Controls.Add(Me.txtPort)
        Me.PanelOption1.Controls.Add(Me.txtIP1)
        Me.PanelOption1.Controls.Add(Me.lblProxyPort)
        Me.PanelOption1.Controls.Add(Me.lblProxyIP)
        Me.PanelOption1.Controls.Add(Me.rdbProxy3)
        Me.PanelOption1.Controls.Add(Me.rdbProxy2)
        Me.PanelOption1.Controls.Add(Me.txtPass)
        Me.PanelOption1.Controls.Add(Me.txtUser)
        Me.PanelOption1.Controls.Add(Me.lblPass)
        Me.PanelOption1.Controls.Add(Me.lblUser)
        Me.PanelOption1.Controls.Add(Me.lblMsg)
        Me.PanelOption1.Controls.Add(Me.Panel14)
        Me.PanelOption1.Controls.Add(Me.PanelWithOutLine)
        Me.PanelOption1.Controls.Add(Me.lblOp11)
        Me.PanelOption1.Controls.Add(Me.chkBoxRejectHide)
        Me.PanelOption1.Controls.Add(Me.lblOp12)
        Me.PanelOption1.Controls.Add(Me.PanelOp12)
        Me.PanelOption1.Controls.Add(Me.lblOp13)
        Me.PanelOption1.Controls.Add(Me.Panel1)
        Me.PanelOption1.Controls.Add(Me.Panel3)
        Me.PanelOption1.Controls.Add(Me.Panel2)
        Me.PanelOption1.Controls.Add(Me.grpBoxPanel8Part2)
        Me.PanelOption1.Controls.Add(Me.btnPanel5OK)
        Me.PanelOption1.Controls.Add(Me.btnPanel5Cancel)
        Me.PanelOption1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.PanelOption1.Location = New System.Drawing.Point(0, 0)
        Me.PanelOption1.Name = "PanelOption1"
        Me.PanelOption1.Size = New System.Drawing.Size(737, 622)
        Me.PanelOption1.TabIndex = 81
        '
        'rdbProxy1
        '
        Me.rdbProxy1.AutoSize = True
        Me.rdbProxy1.Location = New System.Drawing.Point(106, 299)
        Me.rdbProxy1.Margin = New System.Windows.Forms.Padding(41, 22, 41, 22)
        Me.rdbProxy1.Name = "rdbProxy1"
        Me.rdbProxy1.Size = New System.Drawing.Size(134, 19)
        Me.rdbProxy1.TabIndex = 20
        Me.rdbProxy1.Text = "プロキシを使用しません"
        Me.rdbProxy1.UseVisualStyleBackColor = True
        '
        'lblFix2
        '
        Me.lblFix2.AutoSize = True
        Me.lblFix2.Location = New System.Drawing.Point(380, 469)
        Me.lblFix2.Name = "lblFix2"
        Me.lblFix2.Size = New System.Drawing.Size(96, 15)
        Me.lblFix2.TabIndex = 39
        Me.lblFix2.Text = "(必要な場合のみ)"
        '
        'lblFix1
        '
        Me.lblFix1.AutoSize = True
        Me.lblFix1.Location = New System.Drawing.Point(380, 445)
        Me.lblFix1.Name = "lblFix1"
        Me.lblFix1.Size = New System.Drawing.Size(96, 15)
        Me.lblFix1.TabIndex = 38
        Me.lblFix1.Text = "(必要な場合のみ)"
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.Location = New System.Drawing.Point(387, 387)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(11, 15)
        Me.Label5.TabIndex = 37
        Me.Label5.Text = "."
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Location = New System.Drawing.Point(330, 388)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(11, 15)
        Me.Label4.TabIndex = 36
        Me.Label4.Text = "."
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Location = New System.Drawing.Point(273, 388)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(11, 15)
        Me.Label3.TabIndex = 35
        Me.Label3.Text = "."
        '
        'txtIP4
        '
        Me.txtIP4.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.txtIP4.ImeMode = System.Windows.Forms.ImeMode.Disable
        Me.txtIP4.Location = New System.Drawing.Point(401, 381)
        Me.txtIP4.MaxLength = 3
        Me.txtIP4.Name = "txtIP4"
        Me.txtIP4.Size = New System.Drawing.Size(40, 23)
        Me.txtIP4.TabIndex = 29
        Me.txtIP4.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'txtIP3
        '
        Me.txtIP3.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.txtIP3.ImeMode = System.Windows.Forms.ImeMode.Disable
        Me.txtIP3.Location = New System.Drawing.Point(345, 381)
        Me.txtIP3.MaxLength = 3
        Me.txtIP3.Name = "txtIP3"
        Me.txtIP3.Size = New System.Drawing.Size(40, 23)
        Me.txtIP3.TabIndex = 28
        Me.txtIP3.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'txtIP2
        '
        Me.txtIP2.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.txtIP2.ImeMode = System.Windows.Forms.ImeMode.Disable
        Me.txtIP2.Location = New System.Drawing.Point(288, 381)
        Me.txtIP2.MaxLength = 3
        Me.txtIP2.Name = "txtIP2"
        Me.txtIP2.Size = New System.Drawing.Size(40, 23)
        Me.txtIP2.TabIndex = 27
        Me.txtIP2.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'txtPort
        '
        Me.txtPort.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.txtPort.ImeMode = System.Windows.Forms.ImeMode.Disable
        Me.txtPort.Location = New System.Drawing.Point(230, 408)
        Me.txtPort.MaxLength = 5
        Me.txtPort.Name = "txtPort"
        Me.txtPort.Size = New System.Drawing.Size(66, 23)
        Me.txtPort.TabIndex = 30
        Me.txtPort.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'txtIP1
        '
        Me.txtIP1.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.txtIP1.ImeMode = System.Windows.Forms.ImeMode.Disable
        Me.txtIP1.Location = New System.Drawing.Point(230, 381)
        Me.txtIP1.MaxLength = 3
        Me.txtIP1.Name = "txtIP1"
        Me.txtIP1.Size = New System.Drawing.Size(40, 23)
        Me.txtIP1.TabIndex = 26
        Me.txtIP1.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'lblProxyPort
        '
        Me.lblProxyPort.AutoSize = True
        Me.lblProxyPort.Location = New System.Drawing.Point(130, 413)
        Me.lblProxyPort.Name = "lblProxyPort"
        Me.lblProxyPort.Size = New System.Drawing.Size(59, 15)
        Me.lblProxyPort.TabIndex = 34
        Me.lblProxyPort.Text = "ポート番号"
        '
        'lblProxyIP
        '
        Me.lblProxyIP.AutoSize = True
        Me.lblProxyIP.Location = New System.Drawing.Point(130, 385)
        Me.lblProxyIP.Name = "lblProxyIP"
        Me.lblProxyIP.Size = New System.Drawing.Size(91, 15)
        Me.lblProxyIP.TabIndex = 32
        Me.lblProxyIP.Text = "プロキシサーバ IP"
        '
        'rdbProxy3
        '
        Me.rdbProxy3.AutoSize = True
        Me.rdbProxy3.Location = New System.Drawing.Point(106, 351)
        Me.rdbProxy3.Margin = New System.Windows.Forms.Padding(41, 22, 41, 22)
        Me.rdbProxy3.Name = "rdbProxy3"
        Me.rdbProxy3.Size = New System.Drawing.Size(111, 19)
        Me.rdbProxy3.TabIndex = 24
        Me.rdbProxy3.Text = "手動で設定します"
        Me.rdbProxy3.UseVisualStyleBackColor = True
        '
        'rdbProxy2
        '
        Me.rdbProxy2.AutoSize = True
        Me.rdbProxy2.Location = New System.Drawing.Point(106, 325)
        Me.rdbProxy2.Margin = New System.Windows.Forms.Padding(41, 22, 41, 22)
        Me.rdbProxy2.Name = "rdbProxy2"
        Me.rdbProxy2.Size = New System.Drawing.Size(220, 19)
        Me.rdbProxy2.TabIndex = 21
        Me.rdbProxy2.Text = "Internet Explorerの設定を使用します"
        Me.rdbProxy2.UseVisualStyleBackColor = True
        '
        'txtPass
        '
        Me.txtPass.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.txtPass.Location = New System.Drawing.Point(230, 466)
        Me.txtPass.MaxLength = 256
        Me.txtPass.Name = "txtPass"
        Me.txtPass.PasswordChar = Global.Microsoft.VisualBasic.ChrW(42)
        Me.txtPass.Size = New System.Drawing.Size(144, 23)
        Me.txtPass.TabIndex = 33
        '
        'txtUser
        '
        Me.txtUser.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.txtUser.Location = New System.Drawing.Point(230, 439)
        Me.txtUser.MaxLength = 256
        Me.txtUser.Name = "txtUser"
        Me.txtUser.Size = New System.Drawing.Size(144, 23)
        Me.txtUser.TabIndex = 31
        '
        'lblPass
        '
        Me.lblPass.AutoSize = True
        Me.lblPass.Location = New System.Drawing.Point(130, 468)
        Me.lblPass.Name = "lblPass"
        Me.lblPass.Size = New System.Drawing.Size(53, 15)
        Me.lblPass.TabIndex = 25
        Me.lblPass.Text = "パスワード"
        '
        'lblUser
        '
        Me.lblUser.AutoSize = True
        Me.lblUser.Location = New System.Drawing.Point(130, 444)
        Me.lblUser.Name = "lblUser"
        Me.lblUser.Size = New System.Drawing.Size(49, 15)
        Me.lblUser.TabIndex = 23
        Me.lblUser.Text = "ユーザ名"
        '
        'lblMsg
        '
        Me.lblMsg.AutoSize = True
        Me.lblMsg.Font = New System.Drawing.Font("Meiryo UI", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lblMsg.Location = New System.Drawing.Point(96, 264)
        Me.lblMsg.Margin = New System.Windows.Forms.Padding(41, 0, 41, 0)
        Me.lblMsg.Name = "lblMsg"
        Me.lblMsg.Size = New System.Drawing.Size(75, 17)
        Me.lblMsg.TabIndex = 22
        Me.lblMsg.Text = "プロキシ設定"
        '
        'Panel14
        '
        Me.Panel14.BackgroundImage = CType(resources.GetObject("Panel14.BackgroundImage"), System.Drawing.Image)
        Me.Panel14.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Center
        Me.Panel14.Location = New System.Drawing.Point(22, 254)
        Me.Panel14.Name = "Panel14"
        Me.Panel14.Size = New System.Drawing.Size(60, 56)
        Me.Panel14.TabIndex = 16
        '
        'PanelWithOutLine
        '
        Me.PanelWithOutLine.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.PanelWithOutLine.Controls.Add(Me.RichTxtRejectExt)
        Me.PanelWithOutLine.Location = New System.Drawing.Point(442, 53)
        Me.PanelWithOutLine.Name = "PanelWithOutLine"
        Me.PanelWithOutLine.Size = New System.Drawing.Size(162, 173)
        Me.PanelWithOutLine.TabIndex = 0
        '
        'RichTxtRejectExt
        '
        Me.RichTxtRejectExt.BackColor = System.Drawing.Color.White
        Me.RichTxtRejectExt.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.RichTxtRejectExt.Dock = System.Windows.Forms.DockStyle.Fill
        Me.RichTxtRejectExt.Location = New System.Drawing.Point(0, 0)
        Me.RichTxtRejectExt.Name = "RichTxtRejectExt"
        Me.RichTxtRejectExt.Size = New System.Drawing.Size(160, 171)
        Me.RichTxtRejectExt.TabIndex = 1
        Me.RichTxtRejectExt.Text = ""
        '
        'lblOp11
        '
        Me.lblOp11.AutoSize = True
        Me.lblOp11.Font = New System.Drawing.Font("Meiryo UI", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lblOp11.Location = New System.Drawing.Point(96, 32)
        Me.lblOp11.Name = "lblOp11"
        Me.lblOp11.Size = New System.Drawing.Size(130, 17)
        Me.lblOp11.TabIndex = 15
        Me.lblOp11.Text = "隠し属性ファイルの除外"
        '
        'chkBoxRejectHide
        '
        Me.chkBoxRejectHide.AutoSize = True
        Me.chkBoxRejectHide.Checked = True
        Me.chkBoxRejectHide.CheckState = System.Windows.Forms.CheckState.Checked
        Me.chkBoxRejectHide.Location = New System.Drawing.Point(107, 53)
        Me.chkBoxRejectHide.Name = "chkBoxRejectHide"
        Me.chkBoxRejectHide.Size = New System.Drawing.Size(157, 19)
        Me.chkBoxRejectHide.TabIndex = 0
        Me.chkBoxRejectHide.Text = "隠し属性ファイルを除外する"
        Me.chkBoxRejectHide.UseVisualStyleBackColor = True
        '
        'lblOp12
        '
        Me.lblOp12.AutoSize = True
        Me.lblOp12.Font = New System.Drawing.Font("Meiryo UI", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lblOp12.Location = New System.Drawing.Point(96, 117)
        Me.lblOp12.Name = "lblOp12"
        Me.lblOp12.Size = New System.Drawing.Size(134, 17)
        Me.lblOp12.TabIndex = 14
        Me.lblOp12.Text = "世代ファイルの保存方式"
        '
        'PanelOp12
        '
        Me.PanelOp12.Controls.Add(Me.rdbGeneration2)
        Me.PanelOp12.Controls.Add(Me.rdbGeneration1)
        Me.PanelOp12.Location = New System.Drawing.Point(93, 138)
        Me.PanelOp12.Name = "PanelOp12"
        Me.PanelOp12.Size = New System.Drawing.Size(286, 65)
        Me.PanelOp12.TabIndex = 13
        '
        'rdbGeneration2
        '
        Me.rdbGeneration2.AutoSize = True
        Me.rdbGeneration2.Checked = True
        Me.rdbGeneration2.Location = New System.Drawing.Point(14, 38)
        Me.rdbGeneration2.Name = "rdbGeneration2"
        Me.rdbGeneration2.Size = New System.Drawing.Size(146, 19)
        Me.rdbGeneration2.TabIndex = 1
        Me.rdbGeneration2.TabStop = True
        Me.rdbGeneration2.Text = "無制限に世代を更新する"
        Me.rdbGeneration2.UseVisualStyleBackColor = True
        '
        'rdbGeneration1
        '
        Me.rdbGeneration1.AutoSize = True
        Me.rdbGeneration1.Location = New System.Drawing.Point(14, 12)
        Me.rdbGeneration1.Name = "rdbGeneration1"
        Me.rdbGeneration1.Size = New System.Drawing.Size(245, 19)
        Me.rdbGeneration1.TabIndex = 0
        Me.rdbGeneration1.Text = "1日に更新する世代を1世代目のみに制限する"
        Me.rdbGeneration1.UseVisualStyleBackColor = True
        '
        'lblOp13
        '
        Me.lblOp13.AutoSize = True
        Me.lblOp13.Font = New System.Drawing.Font("Meiryo UI", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lblOp13.Location = New System.Drawing.Point(442, 32)
        Me.lblOp13.Name = "lblOp13"
        Me.lblOp13.Size = New System.Drawing.Size(162, 17)
        Me.lblOp13.TabIndex = 12
        Me.lblOp13.Text = "ファイル名、拡張子による除外"
        '
        'Panel1
        '
        Me.Panel1.BackgroundImage = CType(resources.GetObject("Panel1.BackgroundImage"), System.Drawing.Image)
        Me.Panel1.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Center
        Me.Panel1.Location = New System.Drawing.Point(22, 24)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(60, 56)
        Me.Panel1.TabIndex = 10
        '
        'Panel3
        '
        Me.Panel3.BackgroundImage = CType(resources.GetObject("Panel3.BackgroundImage"), System.Drawing.Image)
        Me.Panel3.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Center
        Me.Panel3.Location = New System.Drawing.Point(374, 24)
        Me.Panel3.Name = "Panel3"
        Me.Panel3.Size = New System.Drawing.Size(60, 56)
        Me.Panel3.TabIndex = 11
        '
        'Panel2
        '
        Me.Panel2.BackgroundImage = CType(resources.GetObject("Panel2.BackgroundImage"), System.Drawing.Image)
        Me.Panel2.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Center
        Me.Panel2.Location = New System.Drawing.Point(22, 111)
        Me.Panel2.Name = "Panel2"
        Me.Panel2.Size = New System.Drawing.Size(60, 56)
        Me.Panel2.TabIndex = 11
        '
        'grpBoxPanel8Part2
        '
        Me.grpBoxPanel8Part2.BackColor = System.Drawing.Color.White
        Me.grpBoxPanel8Part2.Controls.Add(Me.chkBoxTimeStampFAT)
        Me.grpBoxPanel8Part2.Enabled = False
        Me.grpBoxPanel8Part2.Font = New System.Drawing.Font("Meiryo UI", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.grpBoxPanel8Part2.Location = New System.Drawing.Point(478, 314)
        Me.grpBoxPanel8Part2.Name = "grpBoxPanel8Part2"
        Me.grpBoxPanel8Part2.Size = New System.Drawing.Size(237, 67)
        Me.grpBoxPanel8Part2.TabIndex = 1
        Me.grpBoxPanel8Part2.TabStop = False
        Me.grpBoxPanel8Part2.Text = "FATタイムスタンプオプション"
        Me.grpBoxPanel8Part2.Visible = False
        '
        'chkBoxTimeStampFAT
        '
        Me.chkBoxTimeStampFAT.AutoSize = True
        Me.chkBoxTimeStampFAT.Enabled = False
        Me.chkBoxTimeStampFAT.Location = New System.Drawing.Point(19, 30)
        Me.chkBoxTimeStampFAT.Name = "chkBoxTimeStampFAT"
        Me.chkBoxTimeStampFAT.Size = New System.Drawing.Size(170, 19)
        Me.chkBoxTimeStampFAT.TabIndex = 0
        Me.chkBoxTimeStampFAT.Text = "2秒の差を同一時刻として扱う"
        Me.chkBoxTimeStampFAT.UseVisualStyleBackColor = True
        Me.chkBoxTimeStampFAT.Visible = False
        '
        'btnPanel5OK
        '
        Me.btnPanel5OK.BackColor = System.Drawing.Color.FromArgb(CType(CType(75, Byte), Integer), CType(CType(129, Byte), Integer), CType(CType(153, Byte), Integer))
        Me.btnPanel5OK.DisabledForeColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
        Me.btnPanel5OK.FlatStyle = GrapeCity.Win.Common.FlatStyleEx.Flat
        Me.btnPanel5OK.Font = New System.Drawing.Font("Meiryo UI", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.btnPanel5OK.ForeColor = System.Drawing.Color.White
        Me.btnPanel5OK.Location = New System.Drawing.Point(445, 538)
        Me.btnPanel5OK.Name = "btnPanel5OK"
        Me.btnPanel5OK.Size = New System.Drawing.Size(104, 30)
        Me.btnPanel5OK.TabIndex = 7
        Me.btnPanel5OK.Text = "適用"
        Me.btnPanel5OK.UseVisualStyleBackColor = False
        '
        'btnPanel5Cancel
        '
        Me.btnPanel5Cancel.BackColor = System.Drawing.Color.FromArgb(CType(CType(75, Byte), Integer), CType(CType(129, Byte), Integer), CType(CType(153, Byte), Integer))
        Me.btnPanel5Cancel.DisabledForeColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
        Me.btnPanel5Cancel.FlatStyle = GrapeCity.Win.Common.FlatStyleEx.Flat
        Me.btnPanel5Cancel.Font = New System.Drawing.Font("Meiryo UI", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.btnPanel5Cancel.ForeColor = System.Drawing.Color.White
        Me.btnPanel5Cancel.Location = New System.Drawing.Point(559, 538)
        Me.btnPanel5Cancel.Name = "btnPanel5Cancel"
        Me.btnPanel5Cancel.Size = New System.Drawing.Size(104, 30)
        Me.btnPanel5Cancel.TabIndex = 8
        Me.btnPanel5Cancel.Text = "キャンセル"
        Me.btnPanel5Cancel.UseVisualStyleBackColor = False
        '
        'ManagedPanel07
        '
        Me.ManagedPanel07.Controls.Add(Me.PanelOption3)
        Me.ManagedPanel07.Location = New System.Drawing.Point(0, 0)
        Me.ManagedPanel07.Name = "ManagedPanel07"
        Me.ManagedPanel07.Size = New System.Drawing.Size(737, 622)
        Me.ManagedPanel07.Text = "ManagedPanel07"
        '
        'PanelOption3
        '
        Me.PanelOption3.BackColor = System.Drawing.Color.White
        Me.PanelOption3.Controls.Add(Me.chbDispSplash)
        Me.PanelOption3.Controls.Add(Me.picToolTipDel)
        Me.PanelOption3.Controls.Add(Me.picToolTipAC)
        Me.PanelOption3.Controls.Add(Me.lblPanel8Del3)
        Me.PanelOption3.Controls.Add(Me.lblPanel8At0)
        Me.PanelOption3.Controls.Add(Me.lblPanel8Del2)
        Me.PanelOption3.Controls.Add(Me.lblPanel8Bk1)
        Me.PanelOption3.Controls.Add(Me.cmbKickDelMinute)
        Me.PanelOption3.Controls.Add(Me.lblPanel8At1)
        Me.PanelOption3.Controls.Add(Me.cmbKickDelHour)
        Me.PanelOption3.Controls.Add(Me.lblLv4)
        Me.PanelOption3.Controls.Add(Me.lblPanel8Del1)
        Me.PanelOption3.Controls.Add(Me.lblPanel8At2)
        Me.PanelOption3.Controls.Add(Me.cmbKickDelWeekday)
        Me.PanelOption3.Controls.Add(Me.lblPanel8Bk2)
        Me.PanelOption3.Controls.Add(Me.chbRegularlyDelete)
        Me.PanelOption3.Controls.Add(Me.lblPanel8At3)
        Me.PanelOption3.Controls.Add(Me.lblOp34)
        Me.PanelOption3.Controls.Add(Me.TrackBarAutoCompleter)
        Me.PanelOption3.Controls.Add(Me.lblPanel8Bk3)
        Me.PanelOption3.Controls.Add(Me.picLoad)
        Me.PanelOption3.Controls.Add(Me.TrackBarSpeed)
        Me.PanelOption3.Controls.Add(Me.lblOp33)
        Me.PanelOption3.Controls.Add(Me.lblLv0)
        Me.PanelOption3.Controls.Add(Me.lblOp32)
        Me.PanelOption3.Controls.Add(Me.lblLv1)
        Me.PanelOption3.Controls.Add(Me.lblOp31)
        Me.PanelOption3.Controls.Add(Me.lblLv2)
        Me.PanelOption3.Controls.Add(Me.Panel7)
        Me.PanelOption3.Controls.Add(Me.lblLv3)
        Me.PanelOption3.Controls.Add(Me.Panel6)
        Me.PanelOption3.Controls.Add(Me.lblLevel)
        Me.PanelOption3.Controls.Add(Me.TrackBarLv)
        Me.PanelOption3.Controls.Add(Me.Panel5)
        Me.PanelOption3.Controls.Add(Me.btnOpenFolderForLog)
        Me.PanelOption3.Controls.Add(Me.Panel4)
        Me.PanelOption3.Controls.Add(Me.lblInterval)
        Me.PanelOption3.Controls.Add(Me.nudSaveInterval)
        Me.PanelOption3.Controls.Add(Me.lblFixLog2)
        Me.PanelOption3.Controls.Add(Me.lblFilLog1)
        Me.PanelOption3.Controls.Add(Me.btnPanel7OK)
        Me.PanelOption3.Controls.Add(Me.txtSaveLogPath)
        Me.PanelOption3.Controls.Add(Me.btnPanel7Cancel)
        Me.PanelOption3.Dock = System.Windows.Forms.DockStyle.Fill
        Me.PanelOption3.Location = New System.Drawing.Point(0, 0)
        Me.PanelOption3.Name = "PanelOption3"
        Me.PanelOption3.Size = New System.Drawing.Size(737, 622)
        Me.PanelOption3.TabIndex = 0
        '
        'chbDispSplash
        '
        Me.chbDispSplash.AutoSize = True
        Me.chbDispSplash.Location = New System.Drawing.Point(445, 441)
        Me.chbDispSplash.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.chbDispSplash.Name = "chbDispSplash"
        Me.chbDispSplash.Size = New System.Drawing.Size(139, 19)
        Me.chbDispSplash.TabIndex = 31
        Me.chbDispSplash.Text = "スプラッシュを表示しない"
        Me.chbDispSplash.UseVisualStyleBackColor = True
        Me.chbDispSplash.Visible = False
        '
        'lblPanel8Del3
        '
        Me.lblPanel8Del3.AutoSize = True
        Me.lblPanel8Del3.Location = New System.Drawing.Point(213, 503)
        Me.lblPanel8Del3.Name = "lblPanel8Del3"
        Me.lblPanel8Del3.Size = New System.Drawing.Size(19, 15)
        Me.lblPanel8Del3.TabIndex = 32
        Me.lblPanel8Del3.Text = "："
        '
        'lblPanel8At0
        '
        Me.lblPanel8At0.AutoSize = True
        Me.lblPanel8At0.Location = New System.Drawing.Point(341, 372)
        Me.lblPanel8At0.Name = "lblPanel8At0"
        Me.lblPanel8At0.Size = New System.Drawing.Size(26, 15)
        Me.lblPanel8At0.TabIndex = 17
        Me.lblPanel8At0.Text = "なし"
        '
        'lblPanel8Del2
        '
        Me.lblPanel8Del2.AutoSize = True
        Me.lblPanel8Del2.Location = New System.Drawing.Point(102, 503)
        Me.lblPanel8Del2.Name = "lblPanel8Del2"
        Me.lblPanel8Del2.Size = New System.Drawing.Size(55, 15)
        Me.lblPanel8Del2.TabIndex = 31
        Me.lblPanel8Del2.Text = "実行時刻"
        '
        'lblPanel8Bk1
        '
        Me.lblPanel8Bk1.AutoSize = True
        Me.lblPanel8Bk1.Location = New System.Drawing.Point(127, 350)
        Me.lblPanel8Bk1.Name = "lblPanel8Bk1"
        Me.lblPanel8Bk1.Size = New System.Drawing.Size(31, 15)
        Me.lblPanel8Bk1.TabIndex = 16
        Me.lblPanel8Bk1.Text = "低速"
        '
        'cmbKickDelMinute
        '
        Me.cmbKickDelMinute.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbKickDelMinute.Font = New System.Drawing.Font("Meiryo UI", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.cmbKickDelMinute.FormattingEnabled = True
        Me.cmbKickDelMinute.Items.AddRange(New Object() {"00", "05", "10", "15", "20", "25", "30", "35", "40", "45", "50", "55"})
        Me.cmbKickDelMinute.Location = New System.Drawing.Point(235, 499)
        Me.cmbKickDelMinute.Name = "cmbKickDelMinute"
        Me.cmbKickDelMinute.Size = New System.Drawing.Size(49, 22)
        Me.cmbKickDelMinute.TabIndex = 30
        '
        'lblPanel8At1
        '
        Me.lblPanel8At1.AutoSize = True
        Me.lblPanel8At1.Location = New System.Drawing.Point(341, 351)
        Me.lblPanel8At1.Name = "lblPanel8At1"
        Me.lblPanel8At1.Size = New System.Drawing.Size(31, 15)
        Me.lblPanel8At1.TabIndex = 16
        Me.lblPanel8At1.Text = "低速"
        '
        'cmbKickDelHour
        '
        Me.cmbKickDelHour.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbKickDelHour.Font = New System.Drawing.Font("Meiryo UI", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.cmbKickDelHour.FormattingEnabled = True
        Me.cmbKickDelHour.Items.AddRange(New Object() {"00", "01", "02", "03", "04", "05", "06", "07", "08", "09", "10", "11", "12", "13", "14", "15", "16", "17", "18", "19", "20", "21", "22", "23"})
        Me.cmbKickDelHour.Location = New System.Drawing.Point(162, 499)
        Me.cmbKickDelHour.Name = "cmbKickDelHour"
        Me.cmbKickDelHour.Size = New System.Drawing.Size(49, 22)
        Me.cmbKickDelHour.TabIndex = 29
        '
        'lblLv4
        '
        Me.lblLv4.AutoSize = True
        Me.lblLv4.Location = New System.Drawing.Point(163, 70)
        Me.lblLv4.Name = "lblLv4"
        Me.lblLv4.Size = New System.Drawing.Size(254, 15)
        Me.lblLv4.TabIndex = 19
        Me.lblLv4.Text = "Lv4：成功/失敗/スキップ/詳細情報を記録します。"
        '
        'lblPanel8Del1
        '
        Me.lblPanel8Del1.AutoSize = True
        Me.lblPanel8Del1.Location = New System.Drawing.Point(102, 476)
        Me.lblPanel8Del1.Name = "lblPanel8Del1"
        Me.lblPanel8Del1.Size = New System.Drawing.Size(55, 15)
        Me.lblPanel8Del1.TabIndex = 28
        Me.lblPanel8Del1.Text = "実行曜日"
        '
        'lblPanel8At2
        '
        Me.lblPanel8At2.AutoSize = True
        Me.lblPanel8At2.Location = New System.Drawing.Point(341, 330)
        Me.lblPanel8At2.Name = "lblPanel8At2"
        Me.lblPanel8At2.Size = New System.Drawing.Size(31, 15)
        Me.lblPanel8At2.TabIndex = 15
        Me.lblPanel8At2.Text = "中速"
        '
        'cmbKickDelWeekday
        '
        Me.cmbKickDelWeekday.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbKickDelWeekday.Font = New System.Drawing.Font("Meiryo UI", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.cmbKickDelWeekday.FormattingEnabled = True
        Me.cmbKickDelWeekday.Items.AddRange(New Object() {"日曜日", "月曜日", "火曜日", "水曜日", "木曜日", "金曜日", "土曜日", "毎日"})
        Me.cmbKickDelWeekday.Location = New System.Drawing.Point(162, 471)
        Me.cmbKickDelWeekday.Name = "cmbKickDelWeekday"
        Me.cmbKickDelWeekday.Size = New System.Drawing.Size(79, 22)
        Me.cmbKickDelWeekday.TabIndex = 27
        '
        'lblPanel8Bk2
        '
        Me.lblPanel8Bk2.AutoSize = True
        Me.lblPanel8Bk2.Location = New System.Drawing.Point(128, 331)
        Me.lblPanel8Bk2.Name = "lblPanel8Bk2"
        Me.lblPanel8Bk2.Size = New System.Drawing.Size(31, 15)
        Me.lblPanel8Bk2.TabIndex = 15
        Me.lblPanel8Bk2.Text = "中速"
        '
        'chbRegularlyDelete
        '
        Me.chbRegularlyDelete.AutoSize = True
        Me.chbRegularlyDelete.Checked = True
        Me.chbRegularlyDelete.CheckState = System.Windows.Forms.CheckState.Checked
        Me.chbRegularlyDelete.Location = New System.Drawing.Point(95, 441)
        Me.chbRegularlyDelete.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.chbRegularlyDelete.Name = "chbRegularlyDelete"
        Me.chbRegularlyDelete.Size = New System.Drawing.Size(93, 19)
        Me.chbRegularlyDelete.TabIndex = 1
        Me.chbRegularlyDelete.Text = "定期削除する"
        Me.chbRegularlyDelete.UseVisualStyleBackColor = True
        '
        'lblPanel8At3
        '
        Me.lblPanel8At3.AutoSize = True
        Me.lblPanel8At3.Location = New System.Drawing.Point(341, 310)
        Me.lblPanel8At3.Name = "lblPanel8At3"
        Me.lblPanel8At3.Size = New System.Drawing.Size(31, 15)
        Me.lblPanel8At3.TabIndex = 14
        Me.lblPanel8At3.Text = "高速"
        '
        'lblOp34
        '
        Me.lblOp34.AutoSize = True
        Me.lblOp34.Font = New System.Drawing.Font("Meiryo UI", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lblOp34.Location = New System.Drawing.Point(83, 410)
        Me.lblOp34.Name = "lblOp34"
        Me.lblOp34.Size = New System.Drawing.Size(86, 17)
        Me.lblOp34.TabIndex = 110
        Me.lblOp34.Text = "定期世代削除"
        '
        'TrackBarAutoCompleter
        '
        Me.TrackBarAutoCompleter.AutoSize = False
        Me.TrackBarAutoCompleter.BackColor = System.Drawing.Color.White
        Me.TrackBarAutoCompleter.Location = New System.Drawing.Point(298, 304)
        Me.TrackBarAutoCompleter.Maximum = 3
        Me.TrackBarAutoCompleter.Name = "TrackBarAutoCompleter"
        Me.TrackBarAutoCompleter.Orientation = System.Windows.Forms.Orientation.Vertical
        Me.TrackBarAutoCompleter.Size = New System.Drawing.Size(35, 88)
        Me.TrackBarAutoCompleter.TabIndex = 0
        Me.TrackBarAutoCompleter.Value = 2
        '
        'lblPanel8Bk3
        '
        Me.lblPanel8Bk3.AutoSize = True
        Me.lblPanel8Bk3.Location = New System.Drawing.Point(128, 311)
        Me.lblPanel8Bk3.Name = "lblPanel8Bk3"
        Me.lblPanel8Bk3.Size = New System.Drawing.Size(31, 15)
        Me.lblPanel8Bk3.TabIndex = 14
        Me.lblPanel8Bk3.Text = "高速"
        '
        'picLoad
        '
        Me.picLoad.BackColor = System.Drawing.Color.Transparent
        Me.picLoad.Image = CType(resources.GetObject("picLoad.Image"), System.Drawing.Image)
        Me.picLoad.Location = New System.Drawing.Point(480, 40)
        Me.picLoad.Name = "picLoad"
        Me.picLoad.Size = New System.Drawing.Size(68, 121)
        Me.picLoad.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        Me.picLoad.TabIndex = 18
        Me.picLoad.TabStop = False
        '
        'TrackBarSpeed
        '
        Me.TrackBarSpeed.AutoSize = False
        Me.TrackBarSpeed.BackColor = System.Drawing.Color.White
        Me.TrackBarSpeed.Location = New System.Drawing.Point(87, 304)
        Me.TrackBarSpeed.Maximum = 3
        Me.TrackBarSpeed.Minimum = 1
        Me.TrackBarSpeed.Name = "TrackBarSpeed"
        Me.TrackBarSpeed.Orientation = System.Windows.Forms.Orientation.Vertical
        Me.TrackBarSpeed.Size = New System.Drawing.Size(35, 66)
        Me.TrackBarSpeed.TabIndex = 0
        Me.TrackBarSpeed.Value = 3
        '
        'lblOp33
        '
        Me.lblOp33.AutoSize = True
        Me.lblOp33.Font = New System.Drawing.Font("Meiryo UI", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lblOp33.Location = New System.Drawing.Point(294, 280)
        Me.lblOp33.Name = "lblOp33"
        Me.lblOp33.Size = New System.Drawing.Size(125, 17)
        Me.lblOp33.TabIndex = 109
        Me.lblOp33.Text = "オートコンプリータ(AC)"
        '
        'lblLv0
        '
        Me.lblLv0.AutoSize = True
        Me.lblLv0.Location = New System.Drawing.Point(163, 150)
        Me.lblLv0.Name = "lblLv0"
        Me.lblLv0.Size = New System.Drawing.Size(136, 15)
        Me.lblLv0.TabIndex = 17
        Me.lblLv0.Text = "Lv0：ログを記録しません。"
        '
        'lblOp32
        '
        Me.lblOp32.AutoSize = True
        Me.lblOp32.Font = New System.Drawing.Font("Meiryo UI", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lblOp32.Location = New System.Drawing.Point(83, 280)
        Me.lblOp32.Name = "lblOp32"
        Me.lblOp32.Size = New System.Drawing.Size(90, 17)
        Me.lblOp32.TabIndex = 108
        Me.lblOp32.Text = "バックアップ速度"
        '
        'lblLv1
        '
        Me.lblLv1.AutoSize = True
        Me.lblLv1.Location = New System.Drawing.Point(163, 130)
        Me.lblLv1.Name = "lblLv1"
        Me.lblLv1.Size = New System.Drawing.Size(153, 15)
        Me.lblLv1.TabIndex = 16
        Me.lblLv1.Text = "Lv1：失敗のみを記録します。"
        '
        'lblOp31
        '
        Me.lblOp31.AutoSize = True
        Me.lblOp31.Font = New System.Drawing.Font("Meiryo UI", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lblOp31.Location = New System.Drawing.Point(76, 14)
        Me.lblOp31.Name = "lblOp31"
        Me.lblOp31.Size = New System.Drawing.Size(127, 17)
        Me.lblOp31.TabIndex = 107
        Me.lblOp31.Text = "ログファイルの保存設定"
        '
        'lblLv2
        '
        Me.lblLv2.AutoSize = True
        Me.lblLv2.Location = New System.Drawing.Point(163, 110)
        Me.lblLv2.Name = "lblLv2"
        Me.lblLv2.Size = New System.Drawing.Size(161, 15)
        Me.lblLv2.TabIndex = 15
        Me.lblLv2.Text = "Lv2：成功/失敗を記録します。"
        '
        'Panel7
        '
        Me.Panel7.BackgroundImage = CType(resources.GetObject("Panel7.BackgroundImage"), System.Drawing.Image)
        Me.Panel7.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Center
        Me.Panel7.Location = New System.Drawing.Point(12, 412)
        Me.Panel7.Name = "Panel7"
        Me.Panel7.Size = New System.Drawing.Size(60, 56)
        Me.Panel7.TabIndex = 106
        '
        'lblLv3
        '
        Me.lblLv3.AutoSize = True
        Me.lblLv3.Location = New System.Drawing.Point(163, 90)
        Me.lblLv3.Name = "lblLv3"
        Me.lblLv3.Size = New System.Drawing.Size(201, 15)
        Me.lblLv3.TabIndex = 14
        Me.lblLv3.Text = "Lv3：成功/失敗/スキップを記録します。"
        '
        'Panel6
        '
        Me.Panel6.BackgroundImage = CType(resources.GetObject("Panel6.BackgroundImage"), System.Drawing.Image)
        Me.Panel6.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Center
        Me.Panel6.Location = New System.Drawing.Point(217, 280)
        Me.Panel6.Name = "Panel6"
        Me.Panel6.Size = New System.Drawing.Size(60, 56)
        Me.Panel6.TabIndex = 105
        '
        'lblLevel
        '
        Me.lblLevel.AutoSize = True
        Me.lblLevel.Location = New System.Drawing.Point(95, 44)
        Me.lblLevel.Name = "lblLevel"
        Me.lblLevel.Size = New System.Drawing.Size(60, 15)
        Me.lblLevel.TabIndex = 13
        Me.lblLevel.Text = "記録レベル"
        '
        'TrackBarLv
        '
        Me.TrackBarLv.AutoSize = False
        Me.TrackBarLv.BackColor = System.Drawing.Color.White
        Me.TrackBarLv.Location = New System.Drawing.Point(116, 65)
        Me.TrackBarLv.Maximum = 4
        Me.TrackBarLv.Name = "TrackBarLv"
        Me.TrackBarLv.Orientation = System.Windows.Forms.Orientation.Vertical
        Me.TrackBarLv.Size = New System.Drawing.Size(35, 108)
        Me.TrackBarLv.TabIndex = 0
        '
        'Panel5
        '
        Me.Panel5.BackgroundImage = CType(resources.GetObject("Panel5.BackgroundImage"), System.Drawing.Image)
        Me.Panel5.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Center
        Me.Panel5.Location = New System.Drawing.Point(12, 280)
        Me.Panel5.Name = "Panel5"
        Me.Panel5.Size = New System.Drawing.Size(60, 56)
        Me.Panel5.TabIndex = 105
        '
        'btnOpenFolderForLog
        '
        Me.btnOpenFolderForLog.BackColor = System.Drawing.Color.FromArgb(CType(CType(75, Byte), Integer), CType(CType(129, Byte), Integer), CType(CType(153, Byte), Integer))
        Me.btnOpenFolderForLog.DisabledForeColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
        Me.btnOpenFolderForLog.FlatStyle = GrapeCity.Win.Common.FlatStyleEx.Flat
        Me.btnOpenFolderForLog.ForeColor = System.Drawing.Color.White
        Me.btnOpenFolderForLog.Location = New System.Drawing.Point(527, 182)
        Me.btnOpenFolderForLog.Name = "btnOpenFolderForLog"
        Me.btnOpenFolderForLog.Size = New System.Drawing.Size(53, 26)
        Me.btnOpenFolderForLog.TabIndex = 2
        Me.btnOpenFolderForLog.Text = "参照"
        Me.btnOpenFolderForLog.UseVisualStyleBackColor = False
        '
        'Panel4
        '
        Me.Panel4.BackgroundImage = CType(resources.GetObject("Panel4.BackgroundImage"), System.Drawing.Image)
        Me.Panel4.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Center
        Me.Panel4.Location = New System.Drawing.Point(12, 14)
        Me.Panel4.Name = "Panel4"
        Me.Panel4.Size = New System.Drawing.Size(60, 56)
        Me.Panel4.TabIndex = 104
        '
        'lblInterval
        '
        Me.lblInterval.AutoSize = True
        Me.lblInterval.Location = New System.Drawing.Point(246, 215)
        Me.lblInterval.Name = "lblInterval"
        Me.lblInterval.Size = New System.Drawing.Size(31, 15)
        Me.lblInterval.TabIndex = 9
        Me.lblInterval.Text = "日間"
        '
        'nudSaveInterval
        '
        Me.nudSaveInterval.Location = New System.Drawing.Point(176, 211)
        Me.nudSaveInterval.Maximum = New Decimal(New Integer() {180, 0, 0, 0})
        Me.nudSaveInterval.Minimum = New Decimal(New Integer() {1, 0, 0, 0})
        Me.nudSaveInterval.Name = "nudSaveInterval"
        Me.nudSaveInterval.Size = New System.Drawing.Size(66, 23)
        Me.nudSaveInterval.TabIndex = 3
        Me.nudSaveInterval.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.nudSaveInterval.Value = New Decimal(New Integer() {30, 0, 0, 0})
        '
        'lblFixLog2
        '
        Me.lblFixLog2.AutoSize = True
        Me.lblFixLog2.Location = New System.Drawing.Point(68, 215)
        Me.lblFixLog2.Name = "lblFixLog2"
        Me.lblFixLog2.Size = New System.Drawing.Size(83, 15)
        Me.lblFixLog2.TabIndex = 5
        Me.lblFixLog2.Text = "ログの保存期間"
        '
        'lblFilLog1
        '
        Me.lblFilLog1.AutoSize = True
        Me.lblFilLog1.Location = New System.Drawing.Point(68, 185)
        Me.lblFilLog1.Name = "lblFilLog1"
        Me.lblFilLog1.Size = New System.Drawing.Size(71, 15)
        Me.lblFilLog1.TabIndex = 3
        Me.lblFilLog1.Text = "ログの保存先"
        '
        'btnPanel7OK
        '
        Me.btnPanel7OK.BackColor = System.Drawing.Color.FromArgb(CType(CType(75, Byte), Integer), CType(CType(129, Byte), Integer), CType(CType(153, Byte), Integer))
        Me.btnPanel7OK.DisabledForeColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
        Me.btnPanel7OK.FlatStyle = GrapeCity.Win.Common.FlatStyleEx.Flat
        Me.btnPanel7OK.Font = New System.Drawing.Font("Meiryo UI", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.btnPanel7OK.ForeColor = System.Drawing.Color.White
        Me.btnPanel7OK.Location = New System.Drawing.Point(445, 538)
        Me.btnPanel7OK.Name = "btnPanel7OK"
        Me.btnPanel7OK.Size = New System.Drawing.Size(104, 30)
        Me.btnPanel7OK.TabIndex = 4
        Me.btnPanel7OK.Text = "適用"
        Me.btnPanel7OK.UseVisualStyleBackColor = False
        '
        'txtSaveLogPath
        '
        Me.txtSaveLogPath.BackColor = System.Drawing.Color.FromArgb(CType(CType(237, Byte), Integer), CType(CType(242, Byte), Integer), CType(CType(245, Byte), Integer))
        Me.txtSaveLogPath.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.txtSaveLogPath.Location = New System.Drawing.Point(176, 183)
        Me.txtSaveLogPath.Name = "txtSaveLogPath"
        Me.txtSaveLogPath.ReadOnly = True
        Me.txtSaveLogPath.Size = New System.Drawing.Size(348, 23)
        Me.txtSaveLogPath.TabIndex = 1
        '
        'btnPanel7Cancel
        '
        Me.btnPanel7Cancel.BackColor = System.Drawing.Color.FromArgb(CType(CType(75, Byte), Integer), CType(CType(129, Byte), Integer), CType(CType(153, Byte), Integer))
        Me.btnPanel7Cancel.DisabledForeColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
        Me.btnPanel7Cancel.FlatStyle = GrapeCity.Win.Common.FlatStyleEx.Flat
        Me.btnPanel7Cancel.Font = New System.Drawing.Font("Meiryo UI", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.btnPanel7Cancel.ForeColor = System.Drawing.Color.White
        Me.btnPanel7Cancel.Location = New System.Drawing.Point(559, 538)
        Me.btnPanel7Cancel.Name = "btnPanel7Cancel"
        Me.btnPanel7Cancel.Size = New System.Drawing.Size(104, 30)
        Me.btnPanel7Cancel.TabIndex = 5
        Me.btnPanel7Cancel.Text = "キャンセル"
        Me.btnPanel7Cancel.UseVisualStyleBackColor = False
        '
        'ManagedPanel08
        '
        Me.ManagedPanel08.Controls.Add(Me.PanelOption4)
        Me.ManagedPanel08.Location = New System.Drawing.Point(0, 0)
        Me.ManagedPanel08.Name = "ManagedPanel08"
        Me.ManagedPanel08.Size = New System.Drawing.Size(737, 622)
        Me.ManagedPanel08.Text = "ManagedPanel08"
        '
        'PanelOption4
        '
        Me.PanelOption4.BackColor = System.Drawing.Color.White
        Me.PanelOption4.Controls.Add(Me.Panel16)
        Me.PanelOption4.Controls.Add(Me.Panel15)
        Me.PanelOption4.Controls.Add(Me.Panel8)
        Me.PanelOption4.Controls.Add(Me.grpBoxSMTP1)
        Me.PanelOption4.Controls.Add(Me.grpBoxSendMail)
        Me.PanelOption4.Controls.Add(Me.grpBoxMail)
        Me.PanelOption4.Controls.Add(Me.btnPanel8OK)
        Me.PanelOption4.Controls.Add(Me.btnPanel8Cancel)
        Me.PanelOption4.Dock = System.Windows.Forms.DockStyle.Fill
        Me.PanelOption4.Font = New System.Drawing.Font("MS UI Gothic", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.PanelOption4.Location = New System.Drawing.Point(0, 0)
        Me.PanelOption4.Name = "PanelOption4"
        Me.PanelOption4.Size = New System.Drawing.Size(737, 622)
        Me.PanelOption4.TabIndex = 1
        '
        'Panel16
        '
        Me.Panel16.BackgroundImage = CType(resources.GetObject("Panel16.BackgroundImage"), System.Drawing.Image)
        Me.Panel16.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Center
        Me.Panel16.Location = New System.Drawing.Point(5, 303)
        Me.Panel16.Name = "Panel16"
        Me.Panel16.Size = New System.Drawing.Size(60, 56)
        Me.Panel16.TabIndex = 106
        '
        'Panel15
        '
        Me.Panel15.BackgroundImage = CType(resources.GetObject("Panel15.BackgroundImage"), System.Drawing.Image)
        Me.Panel15.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Center
        Me.Panel15.Location = New System.Drawing.Point(5, 160)
        Me.Panel15.Name = "Panel15"
        Me.Panel15.Size = New System.Drawing.Size(60, 56)
        Me.Panel15.TabIndex = 106
        '
        'Panel8
        '
        Me.Panel8.BackgroundImage = CType(resources.GetObject("Panel8.BackgroundImage"), System.Drawing.Image)
        Me.Panel8.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Center
        Me.Panel8.Location = New System.Drawing.Point(4, 11)
        Me.Panel8.Name = "Panel8"
        Me.Panel8.Size = New System.Drawing.Size(60, 56)
        Me.Panel8.TabIndex = 105
        '
        'grpBoxSMTP1
        '
        Me.grpBoxSMTP1.Controls.Add(Me.btnSendTest)
        Me.grpBoxSMTP1.Controls.Add(Me.rdbSelect3)
        Me.grpBoxSMTP1.Controls.Add(Me.rdbSelect2)
        Me.grpBoxSMTP1.Controls.Add(Me.rdbSelect1)
        Me.grpBoxSMTP1.Controls.Add(Me.grpBoxSMTP83)
        Me.grpBoxSMTP1.Controls.Add(Me.grpBoxSMTP82)
        Me.grpBoxSMTP1.Controls.Add(Me.grpBoxSMTP11)
        Me.grpBoxSMTP1.Font = New System.Drawing.Font("Meiryo UI", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.grpBoxSMTP1.Location = New System.Drawing.Point(70, 308)
        Me.grpBoxSMTP1.Name = "grpBoxSMTP1"
        Me.grpBoxSMTP1.Size = New System.Drawing.Size(654, 233)
        Me.grpBoxSMTP1.TabIndex = 8
        Me.grpBoxSMTP1.TabStop = False
        Me.grpBoxSMTP1.Text = "SMTP設定"
        '
        'btnSendTest
        '
        Me.btnSendTest.BackColor = System.Drawing.Color.FromArgb(CType(CType(75, Byte), Integer), CType(CType(129, Byte), Integer), CType(CType(153, Byte), Integer))
        Me.btnSendTest.DisabledForeColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
        Me.btnSendTest.FlatAppearance.BorderSize = 0
        Me.btnSendTest.FlatStyle = GrapeCity.Win.Common.FlatStyleEx.Flat
        Me.btnSendTest.Font = New System.Drawing.Font("Meiryo UI", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.btnSendTest.ForeColor = System.Drawing.Color.White
        Me.btnSendTest.Location = New System.Drawing.Point(10, 188)
        Me.btnSendTest.Name = "btnSendTest"
        Me.btnSendTest.Size = New System.Drawing.Size(85, 28)
        Me.btnSendTest.TabIndex = 7
        Me.btnSendTest.Text = "テスト送信"
        Me.btnSendTest.UseVisualStyleBackColor = False
        '
        'rdbSelect3
        '
        Me.rdbSelect3.AutoSize = True
        Me.rdbSelect3.Font = New System.Drawing.Font("Meiryo UI", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.rdbSelect3.Location = New System.Drawing.Point(12, 140)
        Me.rdbSelect3.Name = "rdbSelect3"
        Me.rdbSelect3.Size = New System.Drawing.Size(90, 34)
        Me.rdbSelect3.TabIndex = 4
        Me.rdbSelect3.TabStop = True
        Me.rdbSelect3.Text = "POP Before" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "  SMTP"
        Me.rdbSelect3.UseVisualStyleBackColor = True
        '
        'rdbSelect2
        '
        Me.rdbSelect2.AutoSize = True
        Me.rdbSelect2.Font = New System.Drawing.Font("Meiryo UI", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.rdbSelect2.Location = New System.Drawing.Point(12, 115)
        Me.rdbSelect2.Name = "rdbSelect2"
        Me.rdbSelect2.Size = New System.Drawing.Size(82, 19)
        Me.rdbSelect2.TabIndex = 3
        Me.rdbSelect2.TabStop = True
        Me.rdbSelect2.Text = "SMTP認証"
        Me.rdbSelect2.UseVisualStyleBackColor = True
        '
        'rdbSelect1
        '
        Me.rdbSelect1.AutoSize = True
        Me.rdbSelect1.Checked = True
        Me.rdbSelect1.Font = New System.Drawing.Font("Meiryo UI", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.rdbSelect1.Location = New System.Drawing.Point(12, 90)
        Me.rdbSelect1.Name = "rdbSelect1"
        Me.rdbSelect1.Size = New System.Drawing.Size(68, 19)
        Me.rdbSelect1.TabIndex = 2
        Me.rdbSelect1.TabStop = True
        Me.rdbSelect1.Text = "認証なし"
        Me.rdbSelect1.UseVisualStyleBackColor = True
        '
        'grpBoxSMTP83
        '
        Me.grpBoxSMTP83.Controls.Add(Me.txtPBSServerPort)
        Me.grpBoxSMTP83.Controls.Add(Me.lblFix111)
        Me.grpBoxSMTP83.Controls.Add(Me.txtPBSServerName)
        Me.grpBoxSMTP83.Controls.Add(Me.lblFix110)
        Me.grpBoxSMTP83.Controls.Add(Me.txtPBSPass)
        Me.grpBoxSMTP83.Controls.Add(Me.lblFix113)
        Me.grpBoxSMTP83.Controls.Add(Me.txtPBSUser)
        Me.grpBoxSMTP83.Controls.Add(Me.lblFix112)
        Me.grpBoxSMTP83.Enabled = False
        Me.grpBoxSMTP83.Font = New System.Drawing.Font("Meiryo UI", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.grpBoxSMTP83.Location = New System.Drawing.Point(378, 81)
        Me.grpBoxSMTP83.Name = "grpBoxSMTP83"
        Me.grpBoxSMTP83.Size = New System.Drawing.Size(264, 138)
        Me.grpBoxSMTP83.TabIndex = 6
        Me.grpBoxSMTP83.TabStop = False
        Me.grpBoxSMTP83.Text = " POP Before SMTP"
        '
        'txtPBSServerPort
        '
        Me.txtPBSServerPort.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.txtPBSServerPort.Font = New System.Drawing.Font("Meiryo UI", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.txtPBSServerPort.Location = New System.Drawing.Point(120, 49)
        Me.txtPBSServerPort.Name = "txtPBSServerPort"
        Me.txtPBSServerPort.Size = New System.Drawing.Size(64, 23)
        Me.txtPBSServerPort.TabIndex = 2
        Me.txtPBSServerPort.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'lblFix111
        '
        Me.lblFix111.AutoSize = True
        Me.lblFix111.Font = New System.Drawing.Font("Meiryo UI", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lblFix111.Location = New System.Drawing.Point(8, 52)
        Me.lblFix111.Name = "lblFix111"
        Me.lblFix111.Size = New System.Drawing.Size(82, 15)
        Me.lblFix111.TabIndex = 11
        Me.lblFix111.Text = "POPポート番号"
        '
        'txtPBSServerName
        '
        Me.txtPBSServerName.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.txtPBSServerName.Font = New System.Drawing.Font("Meiryo UI", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.txtPBSServerName.Location = New System.Drawing.Point(84, 21)
        Me.txtPBSServerName.Name = "txtPBSServerName"
        Me.txtPBSServerName.Size = New System.Drawing.Size(170, 23)
        Me.txtPBSServerName.TabIndex = 1
        '
        'lblFix110
        '
        Me.lblFix110.AutoSize = True
        Me.lblFix110.Font = New System.Drawing.Font("Meiryo UI", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lblFix110.Location = New System.Drawing.Point(8, 24)
        Me.lblFix110.Name = "lblFix110"
        Me.lblFix110.Size = New System.Drawing.Size(61, 15)
        Me.lblFix110.TabIndex = 9
        Me.lblFix110.Text = "受信サーバ"
        '
        'txtPBSPass
        '
        Me.txtPBSPass.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.txtPBSPass.Font = New System.Drawing.Font("Meiryo UI", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.txtPBSPass.Location = New System.Drawing.Point(84, 107)
        Me.txtPBSPass.Name = "txtPBSPass"
        Me.txtPBSPass.PasswordChar = Global.Microsoft.VisualBasic.ChrW(42)
        Me.txtPBSPass.Size = New System.Drawing.Size(170, 23)
        Me.txtPBSPass.TabIndex = 4
        '
        'lblFix113
        '
        Me.lblFix113.AutoSize = True
        Me.lblFix113.Font = New System.Drawing.Font("Meiryo UI", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lblFix113.Location = New System.Drawing.Point(10, 110)
        Me.lblFix113.Name = "lblFix113"
        Me.lblFix113.Size = New System.Drawing.Size(53, 15)
        Me.lblFix113.TabIndex = 7
        Me.lblFix113.Text = "パスワード"
        '
        'txtPBSUser
        '
        Me.txtPBSUser.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.txtPBSUser.Font = New System.Drawing.Font("Meiryo UI", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.txtPBSUser.Location = New System.Drawing.Point(84, 78)
        Me.txtPBSUser.Name = "txtPBSUser"
        Me.txtPBSUser.Size = New System.Drawing.Size(170, 23)
        Me.txtPBSUser.TabIndex = 3
        '
        'lblFix112
        '
        Me.lblFix112.AutoSize = True
        Me.lblFix112.Font = New System.Drawing.Font("Meiryo UI", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lblFix112.Location = New System.Drawing.Point(10, 82)
        Me.lblFix112.Name = "lblFix112"
        Me.lblFix112.Size = New System.Drawing.Size(49, 15)
        Me.lblFix112.TabIndex = 1
        Me.lblFix112.Text = "ユーザ名"
        '
        'grpBoxSMTP82
        '
        Me.grpBoxSMTP82.Controls.Add(Me.txtSecurityPass)
        Me.grpBoxSMTP82.Controls.Add(Me.lblFix104)
        Me.grpBoxSMTP82.Controls.Add(Me.cmbSelAttestation)
        Me.grpBoxSMTP82.Controls.Add(Me.lblFix105)
        Me.grpBoxSMTP82.Controls.Add(Me.txtSecurityUser)
        Me.grpBoxSMTP82.Controls.Add(Me.lblFix103)
        Me.grpBoxSMTP82.Enabled = False
        Me.grpBoxSMTP82.Font = New System.Drawing.Font("Meiryo UI", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.grpBoxSMTP82.Location = New System.Drawing.Point(105, 81)
        Me.grpBoxSMTP82.Name = "grpBoxSMTP82"
        Me.grpBoxSMTP82.Size = New System.Drawing.Size(262, 138)
        Me.grpBoxSMTP82.TabIndex = 5
        Me.grpBoxSMTP82.TabStop = False
        Me.grpBoxSMTP82.Text = " SMTP"
        '
        'txtSecurityPass
        '
        Me.txtSecurityPass.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.txtSecurityPass.Font = New System.Drawing.Font("Meiryo UI", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.txtSecurityPass.Location = New System.Drawing.Point(80, 49)
        Me.txtSecurityPass.Name = "txtSecurityPass"
        Me.txtSecurityPass.PasswordChar = Global.Microsoft.VisualBasic.ChrW(42)
        Me.txtSecurityPass.Size = New System.Drawing.Size(170, 23)
        Me.txtSecurityPass.TabIndex = 2
        '
        'lblFix104
        '
        Me.lblFix104.AutoSize = True
        Me.lblFix104.Font = New System.Drawing.Font("Meiryo UI", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lblFix104.Location = New System.Drawing.Point(7, 52)
        Me.lblFix104.Name = "lblFix104"
        Me.lblFix104.Size = New System.Drawing.Size(53, 15)
        Me.lblFix104.TabIndex = 7
        Me.lblFix104.Text = "パスワード"
        '
        'cmbSelAttestation
        '
        Me.cmbSelAttestation.Font = New System.Drawing.Font("Meiryo UI", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.cmbSelAttestation.FormattingEnabled = True
        Me.cmbSelAttestation.Items.AddRange(New Object() {"なし", "STARTTLS", "SSL/TLS"})
        Me.cmbSelAttestation.Location = New System.Drawing.Point(80, 78)
        Me.cmbSelAttestation.Name = "cmbSelAttestation"
        Me.cmbSelAttestation.Size = New System.Drawing.Size(123, 23)
        Me.cmbSelAttestation.TabIndex = 4
        '
        'lblFix105
        '
        Me.lblFix105.AutoSize = True
        Me.lblFix105.Font = New System.Drawing.Font("Meiryo UI", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lblFix105.Location = New System.Drawing.Point(7, 82)
        Me.lblFix105.Name = "lblFix105"
        Me.lblFix105.Size = New System.Drawing.Size(65, 15)
        Me.lblFix105.TabIndex = 5
        Me.lblFix105.Text = "接続の保護"
        '
        'txtSecurityUser
        '
        Me.txtSecurityUser.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.txtSecurityUser.Font = New System.Drawing.Font("Meiryo UI", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.txtSecurityUser.Location = New System.Drawing.Point(80, 20)
        Me.txtSecurityUser.Name = "txtSecurityUser"
        Me.txtSecurityUser.Size = New System.Drawing.Size(170, 23)
        Me.txtSecurityUser.TabIndex = 1
        '
        'lblFix103
        '
        Me.lblFix103.AutoSize = True
        Me.lblFix103.Font = New System.Drawing.Font("Meiryo UI", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lblFix103.Location = New System.Drawing.Point(7, 23)
        Me.lblFix103.Name = "lblFix103"
        Me.lblFix103.Size = New System.Drawing.Size(49, 15)
        Me.lblFix103.TabIndex = 1
        Me.lblFix103.Text = "ユーザ名"
        '
        'grpBoxSMTP11
        '
        Me.grpBoxSMTP11.Controls.Add(Me.txtServerPort)
        Me.grpBoxSMTP11.Controls.Add(Me.txtServerName)
        Me.grpBoxSMTP11.Controls.Add(Me.lblFix102)
        Me.grpBoxSMTP11.Controls.Add(Me.lblFix101)
        Me.grpBoxSMTP11.Font = New System.Drawing.Font("Meiryo UI", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.grpBoxSMTP11.Location = New System.Drawing.Point(10, 22)
        Me.grpBoxSMTP11.Name = "grpBoxSMTP11"
        Me.grpBoxSMTP11.Size = New System.Drawing.Size(632, 52)
        Me.grpBoxSMTP11.TabIndex = 1
        Me.grpBoxSMTP11.TabStop = False
        Me.grpBoxSMTP11.Text = "設定"
        '
        'txtServerPort
        '
        Me.txtServerPort.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.txtServerPort.Font = New System.Drawing.Font("Meiryo UI", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.txtServerPort.Location = New System.Drawing.Point(450, 19)
        Me.txtServerPort.Name = "txtServerPort"
        Me.txtServerPort.Size = New System.Drawing.Size(64, 23)
        Me.txtServerPort.TabIndex = 1
        Me.txtServerPort.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'txtServerName
        '
        Me.txtServerName.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.txtServerName.Font = New System.Drawing.Font("Meiryo UI", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.txtServerName.Location = New System.Drawing.Point(109, 19)
        Me.txtServerName.Name = "txtServerName"
        Me.txtServerName.Size = New System.Drawing.Size(230, 23)
        Me.txtServerName.TabIndex = 0
        '
        'lblFix102
        '
        Me.lblFix102.AutoSize = True
        Me.lblFix102.Font = New System.Drawing.Font("Meiryo UI", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lblFix102.Location = New System.Drawing.Point(373, 22)
        Me.lblFix102.Name = "lblFix102"
        Me.lblFix102.Size = New System.Drawing.Size(59, 15)
        Me.lblFix102.TabIndex = 1
        Me.lblFix102.Text = "ポート番号"
        '
        'lblFix101
        '
        Me.lblFix101.AutoSize = True
        Me.lblFix101.Font = New System.Drawing.Font("Meiryo UI", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lblFix101.Location = New System.Drawing.Point(51, 22)
        Me.lblFix101.Name = "lblFix101"
        Me.lblFix101.Size = New System.Drawing.Size(37, 15)
        Me.lblFix101.TabIndex = 0
        Me.lblFix101.Text = "サーバ"
        '
        'grpBoxSendMail
        '
        Me.grpBoxSendMail.Controls.Add(Me.cmbSendMM)
        Me.grpBoxSendMail.Controls.Add(Me.lblFix62)
        Me.grpBoxSendMail.Controls.Add(Me.cmbSendHH)
        Me.grpBoxSendMail.Controls.Add(Me.lblFix61)
        Me.grpBoxSendMail.Controls.Add(Me.rdbReport3)
        Me.grpBoxSendMail.Controls.Add(Me.rdbReport2)
        Me.grpBoxSendMail.Controls.Add(Me.rdbReport1)
        Me.grpBoxSendMail.Font = New System.Drawing.Font("Meiryo UI", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.grpBoxSendMail.Location = New System.Drawing.Point(70, 14)
        Me.grpBoxSendMail.Name = "grpBoxSendMail"
        Me.grpBoxSendMail.Size = New System.Drawing.Size(349, 138)
        Me.grpBoxSendMail.TabIndex = 6
        Me.grpBoxSendMail.TabStop = False
        Me.grpBoxSendMail.Text = "メール通知設定"
        '
        'cmbSendMM
        '
        Me.cmbSendMM.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbSendMM.Font = New System.Drawing.Font("Meiryo UI", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.cmbSendMM.FormattingEnabled = True
        Me.cmbSendMM.Items.AddRange(New Object() {"00", "10", "20", "30", "40", "50"})
        Me.cmbSendMM.Location = New System.Drawing.Point(178, 100)
        Me.cmbSendMM.Name = "cmbSendMM"
        Me.cmbSendMM.Size = New System.Drawing.Size(50, 23)
        Me.cmbSendMM.TabIndex = 24
        '
        'lblFix62
        '
        Me.lblFix62.AutoSize = True
        Me.lblFix62.Font = New System.Drawing.Font("Meiryo UI", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lblFix62.Location = New System.Drawing.Point(155, 103)
        Me.lblFix62.Name = "lblFix62"
        Me.lblFix62.Size = New System.Drawing.Size(19, 15)
        Me.lblFix62.TabIndex = 23
        Me.lblFix62.Text = "："
        '
        'cmbSendHH
        '
        Me.cmbSendHH.BackColor = System.Drawing.SystemColors.Window
        Me.cmbSendHH.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbSendHH.Font = New System.Drawing.Font("Meiryo UI", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.cmbSendHH.FormattingEnabled = True
        Me.cmbSendHH.Items.AddRange(New Object() {"00", "01", "02", "03", "04", "05", "06", "07", "08", "09", "10", "11", "12", "13", "14", "15", "16", "17", "18", "19", "20", "21", "22", "23"})
        Me.cmbSendHH.Location = New System.Drawing.Point(101, 100)
        Me.cmbSendHH.Name = "cmbSendHH"
        Me.cmbSendHH.Size = New System.Drawing.Size(50, 23)
        Me.cmbSendHH.TabIndex = 22
        '
        'lblFix61
        '
        Me.lblFix61.AutoSize = True
        Me.lblFix61.Font = New System.Drawing.Font("Meiryo UI", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lblFix61.Location = New System.Drawing.Point(33, 103)
        Me.lblFix61.Name = "lblFix61"
        Me.lblFix61.Size = New System.Drawing.Size(55, 15)
        Me.lblFix61.TabIndex = 21
        Me.lblFix61.Text = "送信時刻"
        '
        'rdbReport3
        '
        Me.rdbReport3.AutoSize = True
        Me.rdbReport3.Font = New System.Drawing.Font("Meiryo UI", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.rdbReport3.Location = New System.Drawing.Point(19, 69)
        Me.rdbReport3.Name = "rdbReport3"
        Me.rdbReport3.Size = New System.Drawing.Size(141, 19)
        Me.rdbReport3.TabIndex = 2
        Me.rdbReport3.Text = "レポートを送信しません。"
        Me.rdbReport3.UseVisualStyleBackColor = True
        '
        'rdbReport2
        '
        Me.rdbReport2.AutoSize = True
        Me.rdbReport2.Font = New System.Drawing.Font("Meiryo UI", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.rdbReport2.Location = New System.Drawing.Point(19, 45)
        Me.rdbReport2.Name = "rdbReport2"
        Me.rdbReport2.Size = New System.Drawing.Size(225, 19)
        Me.rdbReport2.TabIndex = 1
        Me.rdbReport2.Text = "異常があった日のみレポートを送信します。"
        Me.rdbReport2.UseVisualStyleBackColor = True
        '
        'rdbReport1
        '
        Me.rdbReport1.AutoSize = True
        Me.rdbReport1.Checked = True
        Me.rdbReport1.Font = New System.Drawing.Font("Meiryo UI", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.rdbReport1.Location = New System.Drawing.Point(19, 21)
        Me.rdbReport1.Name = "rdbReport1"
        Me.rdbReport1.Size = New System.Drawing.Size(155, 19)
        Me.rdbReport1.TabIndex = 0
        Me.rdbReport1.TabStop = True
        Me.rdbReport1.Text = "毎日レポートを送信します。"
        Me.rdbReport1.UseVisualStyleBackColor = True
        '
        'grpBoxMail
        '
        Me.grpBoxMail.Controls.Add(Me.txtAddrSend)
        Me.grpBoxMail.Controls.Add(Me.lblFix106)
        Me.grpBoxMail.Controls.Add(Me.txtAddrRecv3)
        Me.grpBoxMail.Controls.Add(Me.lblFix109)
        Me.grpBoxMail.Controls.Add(Me.txtAddrRecv2)
        Me.grpBoxMail.Controls.Add(Me.lblFix108)
        Me.grpBoxMail.Controls.Add(Me.txtAddrRecv1)
        Me.grpBoxMail.Controls.Add(Me.lblFix107)
        Me.grpBoxMail.Font = New System.Drawing.Font("Meiryo UI", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.grpBoxMail.Location = New System.Drawing.Point(70, 162)
        Me.grpBoxMail.Name = "grpBoxMail"
        Me.grpBoxMail.Size = New System.Drawing.Size(349, 136)
        Me.grpBoxMail.TabIndex = 7
        Me.grpBoxMail.TabStop = False
        Me.grpBoxMail.Text = "メールアドレス設定"
        '
        'txtAddrSend
        '
        Me.txtAddrSend.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.txtAddrSend.Font = New System.Drawing.Font("Meiryo UI", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.txtAddrSend.Location = New System.Drawing.Point(82, 21)
        Me.txtAddrSend.Name = "txtAddrSend"
        Me.txtAddrSend.Size = New System.Drawing.Size(240, 23)
        Me.txtAddrSend.TabIndex = 0
        '
        'lblFix106
        '
        Me.lblFix106.AutoSize = True
        Me.lblFix106.Font = New System.Drawing.Font("Meiryo UI", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lblFix106.Location = New System.Drawing.Point(19, 24)
        Me.lblFix106.Name = "lblFix106"
        Me.lblFix106.Size = New System.Drawing.Size(43, 15)
        Me.lblFix106.TabIndex = 16
        Me.lblFix106.Text = "送信者"
        '
        'txtAddrRecv3
        '
        Me.txtAddrRecv3.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.txtAddrRecv3.Font = New System.Drawing.Font("Meiryo UI", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.txtAddrRecv3.Location = New System.Drawing.Point(82, 102)
        Me.txtAddrRecv3.Name = "txtAddrRecv3"
        Me.txtAddrRecv3.Size = New System.Drawing.Size(240, 23)
        Me.txtAddrRecv3.TabIndex = 5
        '
        'lblFix109
        '
        Me.lblFix109.AutoSize = True
        Me.lblFix109.Font = New System.Drawing.Font("Meiryo UI", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lblFix109.Location = New System.Drawing.Point(19, 105)
        Me.lblFix109.Name = "lblFix109"
        Me.lblFix109.Size = New System.Drawing.Size(43, 15)
        Me.lblFix109.TabIndex = 14
        Me.lblFix109.Text = "宛先３"
        '
        'txtAddrRecv2
        '
        Me.txtAddrRecv2.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.txtAddrRecv2.Font = New System.Drawing.Font("Meiryo UI", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.txtAddrRecv2.Location = New System.Drawing.Point(82, 75)
        Me.txtAddrRecv2.Name = "txtAddrRecv2"
        Me.txtAddrRecv2.Size = New System.Drawing.Size(240, 23)
        Me.txtAddrRecv2.TabIndex = 3
        '
        'lblFix108
        '
        Me.lblFix108.AutoSize = True
        Me.lblFix108.Font = New System.Drawing.Font("Meiryo UI", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lblFix108.Location = New System.Drawing.Point(19, 78)
        Me.lblFix108.Name = "lblFix108"
        Me.lblFix108.Size = New System.Drawing.Size(43, 15)
        Me.lblFix108.TabIndex = 12
        Me.lblFix108.Text = "宛先２"
        '
        'txtAddrRecv1
        '
        Me.txtAddrRecv1.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.txtAddrRecv1.Font = New System.Drawing.Font("Meiryo UI", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.txtAddrRecv1.Location = New System.Drawing.Point(82, 48)
        Me.txtAddrRecv1.Name = "txtAddrRecv1"
        Me.txtAddrRecv1.Size = New System.Drawing.Size(240, 23)
        Me.txtAddrRecv1.TabIndex = 1
        '
        'lblFix107
        '
        Me.lblFix107.AutoSize = True
        Me.lblFix107.Font = New System.Drawing.Font("Meiryo UI", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lblFix107.Location = New System.Drawing.Point(19, 51)
        Me.lblFix107.Name = "lblFix107"
        Me.lblFix107.Size = New System.Drawing.Size(43, 15)
        Me.lblFix107.TabIndex = 10
        Me.lblFix107.Text = "宛先１"
        '
        'btnPanel8OK
        '
        Me.btnPanel8OK.BackColor = System.Drawing.Color.FromArgb(CType(CType(75, Byte), Integer), CType(CType(129, Byte), Integer), CType(CType(153, Byte), Integer))
        Me.btnPanel8OK.DisabledForeColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
        Me.btnPanel8OK.FlatAppearance.BorderSize = 0
        Me.btnPanel8OK.FlatStyle = GrapeCity.Win.Common.FlatStyleEx.Flat
        Me.btnPanel8OK.Font = New System.Drawing.Font("Meiryo UI", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.btnPanel8OK.ForeColor = System.Drawing.Color.White
        Me.btnPanel8OK.Location = New System.Drawing.Point(477, 549)
        Me.btnPanel8OK.Name = "btnPanel8OK"
        Me.btnPanel8OK.Size = New System.Drawing.Size(104, 30)
        Me.btnPanel8OK.TabIndex = 4
        Me.btnPanel8OK.Text = "適用"
        Me.btnPanel8OK.UseVisualStyleBackColor = False
        '
        'btnPanel8Cancel
        '
        Me.btnPanel8Cancel.BackColor = System.Drawing.Color.FromArgb(CType(CType(75, Byte), Integer), CType(CType(129, Byte), Integer), CType(CType(153, Byte), Integer))
        Me.btnPanel8Cancel.DisabledForeColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
        Me.btnPanel8Cancel.FlatAppearance.BorderSize = 0
        Me.btnPanel8Cancel.FlatStyle = GrapeCity.Win.Common.FlatStyleEx.Flat
        Me.btnPanel8Cancel.Font = New System.Drawing.Font("Meiryo UI", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.btnPanel8Cancel.ForeColor = System.Drawing.Color.White
        Me.btnPanel8Cancel.Location = New System.Drawing.Point(590, 549)
        Me.btnPanel8Cancel.Name = "btnPanel8Cancel"
        Me.btnPanel8Cancel.Size = New System.Drawing.Size(104, 30)
        Me.btnPanel8Cancel.TabIndex = 5
        Me.btnPanel8Cancel.Text = "キャンセル"
        Me.btnPanel8Cancel.UseVisualStyleBackColor = False
        '
        'ManagedPanel09
        '
        Me.ManagedPanel09.Controls.Add(Me.PanelLog1)
        Me.ManagedPanel09.Location = New System.Drawing.Point(0, 0)
        Me.ManagedPanel09.Name = "ManagedPanel09"
        Me.ManagedPanel09.Size = New System.Drawing.Size(737, 622)
        Me.ManagedPanel09.Text = "ManagedPanel09"
        '
        'PanelLog1
        '
        Me.PanelLog1.BackColor = System.Drawing.Color.White
        Me.PanelLog1.Controls.Add(Me.Panel9)
        Me.PanelLog1.Controls.Add(Me.TabControlLogBk)
        Me.PanelLog1.Controls.Add(Me.btnPanel7Next)
        Me.PanelLog1.Controls.Add(Me.btnPanel7Prev)
        Me.PanelLog1.Controls.Add(Me.cmbPanel7SelectDay)
        Me.PanelLog1.Controls.Add(Me.lblPanel7Msg)
        Me.PanelLog1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.PanelLog1.Location = New System.Drawing.Point(0, 0)
        Me.PanelLog1.Name = "PanelLog1"
        Me.PanelLog1.Size = New System.Drawing.Size(737, 622)
        Me.PanelLog1.TabIndex = 0
        '
        'Panel9
        '
        Me.Panel9.BackgroundImage = CType(resources.GetObject("Panel9.BackgroundImage"), System.Drawing.Image)
        Me.Panel9.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Center
        Me.Panel9.Location = New System.Drawing.Point(27, 15)
        Me.Panel9.Name = "Panel9"
        Me.Panel9.Size = New System.Drawing.Size(60, 56)
        Me.Panel9.TabIndex = 105
        '
        'TabControlLogBk
        '
        Me.TabControlLogBk.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.TabControlLogBk.Appearance = GrapeCity.Win.Containers.TabAppearance.Normal
        Me.TabControlLogBk.BackColor = System.Drawing.Color.White
        Me.TabControlLogBk.Flat = True
        Me.TabControlLogBk.Location = New System.Drawing.Point(27, 82)
        Me.TabControlLogBk.MinimumSize = New System.Drawing.Size(685, 500)
        Me.TabControlLogBk.Name = "TabControlLogBk"
        Me.TabControlLogBk.Size = New System.Drawing.Size(685, 500)
        Me.TabControlLogBk.TabIndex = 99
        '
        'btnPanel7Next
        '
        Me.btnPanel7Next.BackColor = System.Drawing.Color.FromArgb(CType(CType(75, Byte), Integer), CType(CType(129, Byte), Integer), CType(CType(153, Byte), Integer))
        Me.btnPanel7Next.DisabledForeColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
        Me.btnPanel7Next.Enabled = False
        Me.btnPanel7Next.FlatStyle = GrapeCity.Win.Common.FlatStyleEx.Flat
        Me.btnPanel7Next.ForeColor = System.Drawing.Color.White
        Me.btnPanel7Next.Location = New System.Drawing.Point(423, 44)
        Me.btnPanel7Next.Name = "btnPanel7Next"
        Me.btnPanel7Next.Size = New System.Drawing.Size(100, 26)
        Me.btnPanel7Next.TabIndex = 3
        Me.btnPanel7Next.Text = "次の日へ >"
        Me.btnPanel7Next.UseVisualStyleBackColor = False
        '
        'btnPanel7Prev
        '
        Me.btnPanel7Prev.BackColor = System.Drawing.Color.FromArgb(CType(CType(75, Byte), Integer), CType(CType(129, Byte), Integer), CType(CType(153, Byte), Integer))
        Me.btnPanel7Prev.DisabledForeColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
        Me.btnPanel7Prev.FlatStyle = GrapeCity.Win.Common.FlatStyleEx.Flat
        Me.btnPanel7Prev.ForeColor = System.Drawing.Color.White
        Me.btnPanel7Prev.Location = New System.Drawing.Point(202, 44)
        Me.btnPanel7Prev.Name = "btnPanel7Prev"
        Me.btnPanel7Prev.Size = New System.Drawing.Size(100, 26)
        Me.btnPanel7Prev.TabIndex = 1
        Me.btnPanel7Prev.Text = "< 前の日へ"
        Me.btnPanel7Prev.UseVisualStyleBackColor = False
        '
        'cmbPanel7SelectDay
        '
        Me.cmbPanel7SelectDay.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbPanel7SelectDay.FormattingEnabled = True
        Me.cmbPanel7SelectDay.Location = New System.Drawing.Point(308, 46)
        Me.cmbPanel7SelectDay.Name = "cmbPanel7SelectDay"
        Me.cmbPanel7SelectDay.Size = New System.Drawing.Size(109, 23)
        Me.cmbPanel7SelectDay.TabIndex = 2
        Me.cmbPanel7SelectDay.TabStop = False
        '
        'lblPanel7Msg
        '
        Me.lblPanel7Msg.AutoSize = True
        Me.lblPanel7Msg.Location = New System.Drawing.Point(92, 16)
        Me.lblPanel7Msg.Name = "lblPanel7Msg"
        Me.lblPanel7Msg.Size = New System.Drawing.Size(192, 15)
        Me.lblPanel7Msg.TabIndex = 21
        Me.lblPanel7Msg.Text = "バックアップのステータスを表示しています"
        '
        'ManagedPanel10
        '
        Me.ManagedPanel10.Controls.Add(Me.PanelLog2)
        Me.ManagedPanel10.Location = New System.Drawing.Point(0, 0)
        Me.ManagedPanel10.Name = "ManagedPanel10"
        Me.ManagedPanel10.Size = New System.Drawing.Size(737, 622)
        Me.ManagedPanel10.Text = "ManagedPanel10"
        '
        'PanelLog2
        '
        Me.PanelLog2.BackColor = System.Drawing.Color.White
        Me.PanelLog2.Controls.Add(Me.Panel10)
        Me.PanelLog2.Controls.Add(Me.TabControlLogRt)
        Me.PanelLog2.Controls.Add(Me.btnPanel8Next)
        Me.PanelLog2.Controls.Add(Me.btnPanel8Prev)
        Me.PanelLog2.Controls.Add(Me.cmbPanel8SelectDay)
        Me.PanelLog2.Controls.Add(Me.lblPanel8Msg)
        Me.PanelLog2.Dock = System.Windows.Forms.DockStyle.Fill
        Me.PanelLog2.Location = New System.Drawing.Point(0, 0)
        Me.PanelLog2.Name = "PanelLog2"
        Me.PanelLog2.Size = New System.Drawing.Size(737, 622)
        Me.PanelLog2.TabIndex = 0
        '
        'Panel10
        '
        Me.Panel10.BackgroundImage = CType(resources.GetObject("Panel10.BackgroundImage"), System.Drawing.Image)
        Me.Panel10.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Center
        Me.Panel10.Location = New System.Drawing.Point(27, 15)
        Me.Panel10.Name = "Panel10"
        Me.Panel10.Size = New System.Drawing.Size(60, 56)
        Me.Panel10.TabIndex = 106
        '
        'TabControlLogRt
        '
        Me.TabControlLogRt.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.TabControlLogRt.Appearance = GrapeCity.Win.Containers.TabAppearance.Normal
        Me.TabControlLogRt.BackColor = System.Drawing.Color.White
        Me.TabControlLogRt.Flat = True
        Me.TabControlLogRt.Location = New System.Drawing.Point(27, 82)
        Me.TabControlLogRt.MinimumSize = New System.Drawing.Size(685, 500)
        Me.TabControlLogRt.Name = "TabControlLogRt"
        Me.TabControlLogRt.Size = New System.Drawing.Size(685, 500)
        Me.TabControlLogRt.TabIndex = 99
        '
        'btnPanel8Next
        '
        Me.btnPanel8Next.BackColor = System.Drawing.Color.FromArgb(CType(CType(75, Byte), Integer), CType(CType(129, Byte), Integer), CType(CType(153, Byte), Integer))
        Me.btnPanel8Next.DisabledForeColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
        Me.btnPanel8Next.Enabled = False
        Me.btnPanel8Next.FlatStyle = GrapeCity.Win.Common.FlatStyleEx.Flat
        Me.btnPanel8Next.ForeColor = System.Drawing.Color.White
        Me.btnPanel8Next.Location = New System.Drawing.Point(423, 44)
        Me.btnPanel8Next.Name = "btnPanel8Next"
        Me.btnPanel8Next.Size = New System.Drawing.Size(100, 26)
        Me.btnPanel8Next.TabIndex = 3
        Me.btnPanel8Next.Text = "次の日へ >"
        Me.btnPanel8Next.UseVisualStyleBackColor = False
        '
        'btnPanel8Prev
        '
        Me.btnPanel8Prev.BackColor = System.Drawing.Color.FromArgb(CType(CType(75, Byte), Integer), CType(CType(129, Byte), Integer), CType(CType(153, Byte), Integer))
        Me.btnPanel8Prev.DisabledForeColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
        Me.btnPanel8Prev.FlatStyle = GrapeCity.Win.Common.FlatStyleEx.Flat
        Me.btnPanel8Prev.ForeColor = System.Drawing.Color.White
        Me.btnPanel8Prev.Location = New System.Drawing.Point(202, 44)
        Me.btnPanel8Prev.Name = "btnPanel8Prev"
        Me.btnPanel8Prev.Size = New System.Drawing.Size(100, 26)
        Me.btnPanel8Prev.TabIndex = 1
        Me.btnPanel8Prev.Text = "< 前の日へ"
        Me.btnPanel8Prev.UseVisualStyleBackColor = False
        '
        'cmbPanel8SelectDay
        '
        Me.cmbPanel8SelectDay.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbPanel8SelectDay.FormattingEnabled = True
        Me.cmbPanel8SelectDay.Location = New System.Drawing.Point(308, 46)
        Me.cmbPanel8SelectDay.Name = "cmbPanel8SelectDay"
        Me.cmbPanel8SelectDay.Size = New System.Drawing.Size(109, 23)
        Me.cmbPanel8SelectDay.TabIndex = 2
        Me.cmbPanel8SelectDay.TabStop = False
        '
        'lblPanel8Msg
        '
        Me.lblPanel8Msg.AutoSize = True
        Me.lblPanel8Msg.Location = New System.Drawing.Point(92, 16)
        Me.lblPanel8Msg.Name = "lblPanel8Msg"
        Me.lblPanel8Msg.Size = New System.Drawing.Size(175, 15)
        Me.lblPanel8Msg.TabIndex = 31
        Me.lblPanel8Msg.Text = "リストアのステータスを表示しています"
        '
        'ManagedPanel11
        '
        Me.ManagedPanel11.Controls.Add(Me.PanelLog3)
        Me.ManagedPanel11.Location = New System.Drawing.Point(0, 0)
        Me.ManagedPanel11.Name = "ManagedPanel11"
        Me.ManagedPanel11.Size = New System.Drawing.Size(737, 622)
        Me.ManagedPanel11.Text = "ManagedPanel11"
        '
        'PanelLog3
        '
        Me.PanelLog3.BackColor = System.Drawing.Color.White
        Me.PanelLog3.Controls.Add(Me.Panel11)
        Me.PanelLog3.Controls.Add(Me.ListViewPanel9)
        Me.PanelLog3.Controls.Add(Me.btnPanel9Next)
        Me.PanelLog3.Controls.Add(Me.btnPanel9Prev)
        Me.PanelLog3.Controls.Add(Me.cmbPanel9SelectDay)
        Me.PanelLog3.Controls.Add(Me.lblPanel9Msg)
        Me.PanelLog3.Dock = System.Windows.Forms.DockStyle.Fill
        Me.PanelLog3.Location = New System.Drawing.Point(0, 0)
        Me.PanelLog3.Name = "PanelLog3"
        Me.PanelLog3.Size = New System.Drawing.Size(737, 622)
        Me.PanelLog3.TabIndex = 0
        '
        'Panel11
        '
        Me.Panel11.BackgroundImage = CType(resources.GetObject("Panel11.BackgroundImage"), System.Drawing.Image)
        Me.Panel11.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Center
        Me.Panel11.Location = New System.Drawing.Point(27, 15)
        Me.Panel11.Name = "Panel11"
        Me.Panel11.Size = New System.Drawing.Size(60, 56)
        Me.Panel11.TabIndex = 106
        '
        'ListViewPanel9
        '
        Me.ListViewPanel9.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.ListViewPanel9.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.ListViewPanel9.Columns.AddRange(New System.Windows.Forms.ColumnHeader() {Me.ColumnHeader91, Me.ColumnHeader92, Me.ColumnHeader93})
        Me.ListViewPanel9.Font = New System.Drawing.Font("Meiryo UI", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.ListViewPanel9.FullRowSelect = True
        Me.ListViewPanel9.Location = New System.Drawing.Point(27, 82)
        Me.ListViewPanel9.MinimumSize = New System.Drawing.Size(685, 500)
        Me.ListViewPanel9.MultiSelect = False
        Me.ListViewPanel9.Name = "ListViewPanel9"
        Me.ListViewPanel9.Size = New System.Drawing.Size(685, 500)
        Me.ListViewPanel9.SmallImageList = Me.ImageListForLog
        Me.ListViewPanel9.TabIndex = 19
        Me.ListViewPanel9.UseCompatibleStateImageBehavior = False
        Me.ListViewPanel9.View = System.Windows.Forms.View.Details
        '
        'ColumnHeader91
        '
        Me.ColumnHeader91.Text = "種類"
        '
        'ColumnHeader92
        '
        Me.ColumnHeader92.Text = "日時"
        Me.ColumnHeader92.Width = 140
        '
        'ColumnHeader93
        '
        Me.ColumnHeader93.Text = "詳細"
        Me.ColumnHeader93.Width = 370
        '
        'btnPanel9Next
        '
        Me.btnPanel9Next.BackColor = System.Drawing.Color.FromArgb(CType(CType(75, Byte), Integer), CType(CType(129, Byte), Integer), CType(CType(153, Byte), Integer))
        Me.btnPanel9Next.DisabledForeColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
        Me.btnPanel9Next.Enabled = False
        Me.btnPanel9Next.FlatStyle = GrapeCity.Win.Common.FlatStyleEx.Flat
        Me.btnPanel9Next.ForeColor = System.Drawing.Color.White
        Me.btnPanel9Next.Location = New System.Drawing.Point(423, 44)
        Me.btnPanel9Next.Name = "btnPanel9Next"
        Me.btnPanel9Next.Size = New System.Drawing.Size(100, 26)
        Me.btnPanel9Next.TabIndex = 3
        Me.btnPanel9Next.Text = "次の日へ >"
        Me.btnPanel9Next.UseVisualStyleBackColor = False
        '
        'btnPanel9Prev
        '
        Me.btnPanel9Prev.BackColor = System.Drawing.Color.FromArgb(CType(CType(75, Byte), Integer), CType(CType(129, Byte), Integer), CType(CType(153, Byte), Integer))
        Me.btnPanel9Prev.DisabledForeColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
        Me.btnPanel9Prev.FlatStyle = GrapeCity.Win.Common.FlatStyleEx.Flat
        Me.btnPanel9Prev.ForeColor = System.Drawing.Color.White
        Me.btnPanel9Prev.Location = New System.Drawing.Point(202, 44)
        Me.btnPanel9Prev.Name = "btnPanel9Prev"
        Me.btnPanel9Prev.Size = New System.Drawing.Size(100, 26)
        Me.btnPanel9Prev.TabIndex = 1
        Me.btnPanel9Prev.Text = "< 前の日へ"
        Me.btnPanel9Prev.UseVisualStyleBackColor = False
        '
        'cmbPanel9SelectDay
        '
        Me.cmbPanel9SelectDay.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbPanel9SelectDay.FormattingEnabled = True
        Me.cmbPanel9SelectDay.Location = New System.Drawing.Point(308, 46)
        Me.cmbPanel9SelectDay.Name = "cmbPanel9SelectDay"
        Me.cmbPanel9SelectDay.Size = New System.Drawing.Size(109, 23)
        Me.cmbPanel9SelectDay.TabIndex = 2
        Me.cmbPanel9SelectDay.TabStop = False
        '
        'lblPanel9Msg
        '
        Me.lblPanel9Msg.AutoSize = True
        Me.lblPanel9Msg.Location = New System.Drawing.Point(92, 16)
        Me.lblPanel9Msg.Name = "lblPanel9Msg"
        Me.lblPanel9Msg.Size = New System.Drawing.Size(175, 15)
        Me.lblPanel9Msg.TabIndex = 18
        Me.lblPanel9Msg.Text = "操作に関する履歴を表示しています"
        '
        'ManagedPanel12
        '
        Me.ManagedPanel12.Controls.Add(Me.PanelSupport)
        Me.ManagedPanel12.Location = New System.Drawing.Point(0, 0)
        Me.ManagedPanel12.Name = "ManagedPanel12"
        Me.ManagedPanel12.Size = New System.Drawing.Size(0, 0)
        Me.ManagedPanel12.Text = "ManagedPanel12"
        '
        'PanelSupport
        '
        Me.PanelSupport.BackColor = System.Drawing.Color.White
        Me.PanelSupport.Controls.Add(Me.UserControlSupport)
        Me.PanelSupport.Dock = System.Windows.Forms.DockStyle.Fill
        Me.PanelSupport.Font = New System.Drawing.Font("Meiryo UI", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.PanelSupport.Location = New System.Drawing.Point(0, 0)
        Me.PanelSupport.Name = "PanelSupport"
        Me.PanelSupport.Size = New System.Drawing.Size(0, 0)
        Me.PanelSupport.TabIndex = 0
        '
        'UserControlSupport
        '
        Me.UserControlSupport._Activation = Nothing
        Me.UserControlSupport.actMode = AirBackSupport.userControlSupport.enmMode.AtNormal
        Me.UserControlSupport.BackColor = System.Drawing.Color.Transparent
        Me.UserControlSupport.BaseColor = System.Drawing.Color.Transparent
        Me.UserControlSupport.CausesValidation = False
        Me.UserControlSupport.Font = New System.Drawing.Font("MS UI Gothic", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.UserControlSupport.kindVersion = AirBackSupport.userControlSupport.enmVersion.REGULAR
        Me.UserControlSupport.Location = New System.Drawing.Point(141, 59)
        Me.UserControlSupport.logDirectory = ""
        Me.UserControlSupport.Margin = New System.Windows.Forms.Padding(41, 22, 41, 22)
        Me.UserControlSupport.MaximumSize = New System.Drawing.Size(5925, 3198)
        Me.UserControlSupport.MinimumSize = New System.Drawing.Size(450, 433)
        Me.UserControlSupport.ModeAirBack = AirBackSupport.clsActivation.enmAirBack.ForPC
        Me.UserControlSupport.ModeDebug = False
        Me.UserControlSupport.Name = "UserControlSupport"
        Me.UserControlSupport.proxyPass = ""
        Me.UserControlSupport.proxyUser = ""
        Me.UserControlSupport.ShowVersion = False
        Me.UserControlSupport.Size = New System.Drawing.Size(450, 433)
        Me.UserControlSupport.TabIndex = 99
        Me.UserControlSupport.VersionMain = ""
        Me.UserControlSupport.VersionMSSQL = ""
        Me.UserControlSupport.VersionOption = ""
        Me.UserControlSupport.withMenuButton = False
        '
        'lblHead
        '
        Me.lblHead.BackColor = System.Drawing.Color.FromArgb(CType(CType(237, Byte), Integer), CType(CType(242, Byte), Integer), CType(CType(245, Byte), Integer))
        Me.lblHead.Dock = System.Windows.Forms.DockStyle.Top
        Me.lblHead.Font = New System.Drawing.Font("Meiryo UI", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lblHead.ForeColor = System.Drawing.Color.Black
        Me.lblHead.Location = New System.Drawing.Point(0, 0)
        Me.lblHead.Name = "lblHead"
        Me.lblHead.Size = New System.Drawing.Size(737, 32)
        Me.lblHead.TabIndex = 103
        Me.lblHead.Text = "*****"
        Me.lblHead.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'tmrKickOuter
        '
        Me.tmrKickOuter.Interval = 500
        '
        'PanelHead
        '
        Me.PanelHead.BackColor = System.Drawing.Color.FromArgb(CType(CType(129, Byte), Integer), CType(CType(167, Byte), Integer), CType(CType(184, Byte), Integer))
        Me.PanelHead.BackgroundImage = My.Resources.Resources.RI_airback2_hachimaki_Std
        Me.PanelHead.BackgroundImageLayout = System.Windows.Forms.ImageLayout.None
        Me.PanelHead.Dock = System.Windows.Forms.DockStyle.Top
        Me.PanelHead.Location = New System.Drawing.Point(0, 0)
        Me.PanelHead.Name = "PanelHead"
        Me.PanelHead.Size = New System.Drawing.Size(1008, 48)
        Me.PanelHead.TabIndex = 96
        '
        'frmHome
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(96.0!, 96.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Dpi
        Me.BackColor = System.Drawing.Color.White
        Me.ClientSize = New System.Drawing.Size(1008, 702)
        Me.Controls.Add(Me.SplitContainerMain)
        Me.Controls.Add(Me.PanelHead)
        Me.DataBindings.Add(New System.Windows.Forms.Binding("Location", My.MySettings.Default, "LocationFrmHome", True, System.Windows.Forms.DataSourceUpdateMode.OnPropertyChanged))
        Me.Font = New System.Drawing.Font("Meiryo UI", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Location = My.MySettings.Default.LocationFrmHome
        Me.Margin = New System.Windows.Forms.Padding(4)
        Me.MinimumSize = New System.Drawing.Size(1024, 740)
        Me.Name = "frmHome"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Air Back 2 for PC "
        CType(Me.picToolTipDel, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.picToolTipAC, System.ComponentModel.ISupportInitialize).EndInit()
        Me.SplitContainerMain.Panel1.ResumeLayout(False)
        Me.SplitContainerMain.Panel2.ResumeLayout(False)
        Me.SplitContainerMain.ResumeLayout(False)
        Me.btnPnlImageBackup.ResumeLayout(False)
        CType(Me.picBarVertical7, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.picBarVerticalDummyL, System.ComponentModel.ISupportInitialize).EndInit()
        Me.btnPnlSupport.ResumeLayout(False)
        CType(Me.picBarVertical6, System.ComponentModel.ISupportInitialize).EndInit()
        Me.SplitContainerBackup.Panel1.ResumeLayout(False)
        Me.SplitContainerBackup.Panel2.ResumeLayout(False)
        Me.SplitContainerBackup.ResumeLayout(False)
        Me.btnPnlLog.ResumeLayout(False)
        CType(Me.picBarVertical5, System.ComponentModel.ISupportInitialize).EndInit()
        Me.SplitContainerLog.Panel1.ResumeLayout(False)
        Me.SplitContainerLog.Panel2.ResumeLayout(False)
        Me.SplitContainerLog.ResumeLayout(False)
        Me.SplitContainerLogSub.Panel1.ResumeLayout(False)
        Me.SplitContainerLogSub.Panel2.ResumeLayout(False)
        Me.SplitContainerLogSub.ResumeLayout(False)
        Me.btnPnlOption.ResumeLayout(False)
        CType(Me.picBarVertical4, System.ComponentModel.ISupportInitialize).EndInit()
        Me.SplitContainerCommon.Panel1.ResumeLayout(False)
        Me.SplitContainerCommon.Panel2.ResumeLayout(False)
        Me.SplitContainerCommon.ResumeLayout(False)
        Me.SplitContainerCommonSub.Panel1.ResumeLayout(False)
        Me.SplitContainerCommonSub.Panel2.ResumeLayout(False)
        Me.SplitContainerCommonSub.ResumeLayout(False)
        Me.btnPnlRestore.ResumeLayout(False)
        CType(Me.picBarVertical3, System.ComponentModel.ISupportInitialize).EndInit()
        Me.btnPnlHome.ResumeLayout(False)
        CType(Me.picBarVertical1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.btnPnlBackup.ResumeLayout(False)
        CType(Me.picBarVertical2, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ManagePanels.ResumeLayout(False)
        Me.ManagedPanel01.ResumeLayout(False)
        Me.PanelHome.ResumeLayout(False)
        Me.PanelHome.PerformLayout()
        Me.PanelEx.ResumeLayout(False)
        CType(Me.dgvInfoBackupSetting, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.picHomeSymble, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ManagedPanel02.ResumeLayout(False)
        CType(Me.TabBackupFrom, System.ComponentModel.ISupportInitialize).EndInit()
        Me.TabBackupFrom.ResumeLayout(False)
        Me.PanelBackupFromCmds.ResumeLayout(False)
        Me.ManagedPanel03.ResumeLayout(False)
        CType(Me.TabBackupTo, System.ComponentModel.ISupportInitialize).EndInit()
        Me.TabBackupTo.ResumeLayout(False)
        Me.PanelBackupToCmds.ResumeLayout(False)
        Me.ManagedPanel05.ResumeLayout(False)
        Me.PanelOption1.ResumeLayout(False)
        Me.PanelOption1.PerformLayout()
        Me.PanelWithOutLine.ResumeLayout(False)
        Me.PanelOp12.ResumeLayout(False)
        Me.PanelOp12.PerformLayout()
        Me.grpBoxPanel8Part2.ResumeLayout(False)
        Me.grpBoxPanel8Part2.PerformLayout()
        Me.ManagedPanel07.ResumeLayout(False)
        Me.PanelOption3.ResumeLayout(False)
        Me.PanelOption3.PerformLayout()
        CType(Me.TrackBarAutoCompleter, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.picLoad, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.TrackBarSpeed, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.TrackBarLv, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.nudSaveInterval, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ManagedPanel08.ResumeLayout(False)
        Me.PanelOption4.ResumeLayout(False)
        Me.grpBoxSMTP1.ResumeLayout(False)
        Me.grpBoxSMTP1.PerformLayout()
        Me.grpBoxSMTP83.ResumeLayout(False)
        Me.grpBoxSMTP83.PerformLayout()
        Me.grpBoxSMTP82.ResumeLayout(False)
        Me.grpBoxSMTP82.PerformLayout()
        Me.grpBoxSMTP11.ResumeLayout(False)
        Me.grpBoxSMTP11.PerformLayout()
        Me.grpBoxSendMail.ResumeLayout(False)
        Me.grpBoxSendMail.PerformLayout()
        Me.grpBoxMail.ResumeLayout(False)
        Me.grpBoxMail.PerformLayout()
        Me.ManagedPanel09.ResumeLayout(False)
        Me.PanelLog1.ResumeLayout(False)
        Me.PanelLog1.PerformLayout()
        CType(Me.TabControlLogBk, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ManagedPanel10.ResumeLayout(False)
        Me.PanelLog2.ResumeLayout(False)
        Me.PanelLog2.PerformLayout()
        CType(Me.TabControlLogRt, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ManagedPanel11.ResumeLayout(False)
        Me.PanelLog3.ResumeLayout(False)
        Me.PanelLog3.PerformLayout()
        Me.ManagedPanel12.ResumeLayout(False)
        Me.PanelSupport.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub

End Class
