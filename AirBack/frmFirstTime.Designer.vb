Partial Class frmFirstTime
    Inherits System.Windows.Forms.Form

    'メモ: 以下のプロシージャは Windows フォーム デザイナで必要です。
    'Windows フォーム デザイナを使用して変更できます。  
    'コード エディタを使って変更しないでください。
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmFirstTime))
        Me.SplitContainerMain = New System.Windows.Forms.SplitContainer
        Me.pnlProgress7 = New System.Windows.Forms.Panel
        Me.picBarVertical7 = New System.Windows.Forms.PictureBox
        Me.pnlProgress6 = New System.Windows.Forms.Panel
        Me.picBarVertical6 = New System.Windows.Forms.PictureBox
        Me.pnlProgress5 = New System.Windows.Forms.Panel
        Me.picBarVertical5 = New System.Windows.Forms.PictureBox
        Me.pnlProgress4 = New System.Windows.Forms.Panel
        Me.picBarVertical4 = New System.Windows.Forms.PictureBox
        Me.pnlProgress3 = New System.Windows.Forms.Panel
        Me.picBarVertical3 = New System.Windows.Forms.PictureBox
        Me.pnlProgress1 = New System.Windows.Forms.Panel
        Me.picBarVertical1 = New System.Windows.Forms.PictureBox
        Me.btnEnd = New GrapeCity.Win.Buttons.GcButton
        Me.SplitContainerSub = New System.Windows.Forms.SplitContainer
        Me.PanelManager = New PanelController.Controls.PanelManager
        Me.ManagedPanel5 = New PanelController.Controls.ManagedPanel
        Me.picToolTipMode = New System.Windows.Forms.PictureBox
        Me.Label2 = New System.Windows.Forms.Label
        Me.Panel1 = New System.Windows.Forms.Panel
        Me.Label1 = New System.Windows.Forms.Label
        Me.lblFix512 = New System.Windows.Forms.Label
        Me.lblFix511 = New System.Windows.Forms.Label
        Me.chbLeaveGen = New System.Windows.Forms.CheckBox
        Me.PanelMode = New System.Windows.Forms.Panel
        Me.rdbModeDelete2 = New System.Windows.Forms.RadioButton
        Me.rdbModeDelete1 = New System.Windows.Forms.RadioButton
        Me.chbEncryption = New System.Windows.Forms.CheckBox
        Me.chbCompress = New System.Windows.Forms.CheckBox
        Me.lblFix54 = New System.Windows.Forms.Label
        Me.lblFix52 = New System.Windows.Forms.Label
        Me.lblFix53 = New System.Windows.Forms.Label
        Me.numUpDwGeneration = New System.Windows.Forms.NumericUpDown
        Me.cmbGeneration = New System.Windows.Forms.ComboBox
        Me.lblFix50 = New System.Windows.Forms.Label
        Me.txtReEnter = New System.Windows.Forms.TextBox
        Me.lblFix5E1 = New System.Windows.Forms.Label
        Me.txtPassphrase = New System.Windows.Forms.TextBox
        Me.lblFix51 = New System.Windows.Forms.Label
        Me.ManagedPanel3 = New PanelController.Controls.ManagedPanel
        Me.Panel6 = New System.Windows.Forms.Panel
        Me.lblMsg = New System.Windows.Forms.Label
        Me.ManagedPanel4 = New PanelController.Controls.ManagedPanel
        Me.PanelReferFolder = New System.Windows.Forms.Panel
        Me.txtFolder = New System.Windows.Forms.TextBox
        Me.lblMsg42 = New System.Windows.Forms.Label
        Me.btnRefer = New GrapeCity.Win.Buttons.GcButton
        Me.rdbNetwork = New System.Windows.Forms.RadioButton
        Me.PanelLocal = New System.Windows.Forms.Panel
        Me.rdbLocal = New System.Windows.Forms.RadioButton
        Me.PanelHead = New System.Windows.Forms.Panel
        Me.lblMsg40 = New System.Windows.Forms.Label
        Me.ManagedPanel6 = New PanelController.Controls.ManagedPanel
        Me.Panel7 = New System.Windows.Forms.Panel
        Me.Label3 = New System.Windows.Forms.Label
        Me.grpBoxSMTP1 = New System.Windows.Forms.GroupBox
        Me.btnSendTest = New GrapeCity.Win.Buttons.GcButton
        Me.grpBoxSMTP83 = New System.Windows.Forms.GroupBox
        Me.txtPBSServerPort = New System.Windows.Forms.TextBox
        Me.lblFix66 = New System.Windows.Forms.Label
        Me.txtPBSServerName = New System.Windows.Forms.TextBox
        Me.lblFix65 = New System.Windows.Forms.Label
        Me.txtPBSPass = New System.Windows.Forms.TextBox
        Me.lblFix68 = New System.Windows.Forms.Label
        Me.txtPBSUser = New System.Windows.Forms.TextBox
        Me.lblFix67 = New System.Windows.Forms.Label
        Me.rdbSelect3 = New System.Windows.Forms.RadioButton
        Me.rdbSelect2 = New System.Windows.Forms.RadioButton
        Me.rdbSelect1 = New System.Windows.Forms.RadioButton
        Me.grpBoxSMTP82 = New System.Windows.Forms.GroupBox
        Me.txtSecurityPass = New System.Windows.Forms.TextBox
        Me.lblFix63 = New System.Windows.Forms.Label
        Me.cmbSelAttestation = New System.Windows.Forms.ComboBox
        Me.lblFix64 = New System.Windows.Forms.Label
        Me.txtSecurityUser = New System.Windows.Forms.TextBox
        Me.lblFix62 = New System.Windows.Forms.Label
        Me.grpBoxSMTP11 = New System.Windows.Forms.GroupBox
        Me.txtServerPort = New System.Windows.Forms.TextBox
        Me.txtServerName = New System.Windows.Forms.TextBox
        Me.lblFix61 = New System.Windows.Forms.Label
        Me.lblFix60 = New System.Windows.Forms.Label
        Me.grpBoxSendMail = New System.Windows.Forms.GroupBox
        Me.cmbSendMM = New System.Windows.Forms.ComboBox
        Me.lblFix614 = New System.Windows.Forms.Label
        Me.cmbSendHH = New System.Windows.Forms.ComboBox
        Me.lblFix613 = New System.Windows.Forms.Label
        Me.rdbReport3 = New System.Windows.Forms.RadioButton
        Me.rdbReport2 = New System.Windows.Forms.RadioButton
        Me.rdbReport1 = New System.Windows.Forms.RadioButton
        Me.grpBoxMail = New System.Windows.Forms.GroupBox
        Me.txtAddrSend = New System.Windows.Forms.TextBox
        Me.lblFix69 = New System.Windows.Forms.Label
        Me.txtAddrRecv3 = New System.Windows.Forms.TextBox
        Me.lblFix612 = New System.Windows.Forms.Label
        Me.txtAddrRecv2 = New System.Windows.Forms.TextBox
        Me.lblFix611 = New System.Windows.Forms.Label
        Me.txtAddrRecv1 = New System.Windows.Forms.TextBox
        Me.lblFix610 = New System.Windows.Forms.Label
        Me.ManagedPanel1 = New PanelController.Controls.ManagedPanel
        Me.lblFirst = New System.Windows.Forms.Label
        Me.Panel9 = New System.Windows.Forms.Panel
        Me.Label5 = New System.Windows.Forms.Label
        Me.ManagedPanel7 = New PanelController.Controls.ManagedPanel
        Me.Panel8 = New System.Windows.Forms.Panel
        Me.Label4 = New System.Windows.Forms.Label
        Me.lblDisp78 = New System.Windows.Forms.Label
        Me.lblMsgL10 = New System.Windows.Forms.Label
        Me.lblDisp77 = New System.Windows.Forms.Label
        Me.listBoxSave = New System.Windows.Forms.ListBox
        Me.lblMsg72 = New System.Windows.Forms.Label
        Me.lblDisp76 = New System.Windows.Forms.Label
        Me.lblMsg76 = New System.Windows.Forms.Label
        Me.lblDisp75 = New System.Windows.Forms.Label
        Me.lblMsg75 = New System.Windows.Forms.Label
        Me.lblDisp74 = New System.Windows.Forms.Label
        Me.lblMsg74 = New System.Windows.Forms.Label
        Me.lblDisp73 = New System.Windows.Forms.Label
        Me.lblMsg73 = New System.Windows.Forms.Label
        Me.lblDisp71 = New System.Windows.Forms.Label
        Me.lblMsg71 = New System.Windows.Forms.Label
        Me.lblMsg7E1 = New System.Windows.Forms.Label
        Me.lblMsg70 = New System.Windows.Forms.Label
        Me.btnFinish = New GrapeCity.Win.Buttons.GcButton
        Me.btnNext = New GrapeCity.Win.Buttons.GcButton
        Me.btnPrev = New GrapeCity.Win.Buttons.GcButton
        Me.ImageListForTreeView = New System.Windows.Forms.ImageList(Me.components)
        Me.tmrWatch = New System.Windows.Forms.Timer(Me.components)
        Me.PnlHead = New System.Windows.Forms.Panel
        Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
        Me.SetBackupFromEasy = New SetBackupFrom2.SetBackupFrom2
        Me.SplitContainerMain.Panel1.SuspendLayout()
        Me.SplitContainerMain.Panel2.SuspendLayout()
        Me.SplitContainerMain.SuspendLayout()
        Me.pnlProgress7.SuspendLayout()
        CType(Me.picBarVertical7, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.pnlProgress6.SuspendLayout()
        CType(Me.picBarVertical6, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.pnlProgress5.SuspendLayout()
        CType(Me.picBarVertical5, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.pnlProgress4.SuspendLayout()
        CType(Me.picBarVertical4, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.pnlProgress3.SuspendLayout()
        CType(Me.picBarVertical3, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.pnlProgress1.SuspendLayout()
        CType(Me.picBarVertical1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SplitContainerSub.Panel1.SuspendLayout()
        Me.SplitContainerSub.Panel2.SuspendLayout()
        Me.SplitContainerSub.SuspendLayout()
        Me.PanelManager.SuspendLayout()
        Me.ManagedPanel5.SuspendLayout()
        CType(Me.picToolTipMode, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.Panel1.SuspendLayout()
        Me.PanelMode.SuspendLayout()
        CType(Me.numUpDwGeneration, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.ManagedPanel3.SuspendLayout()
        Me.Panel6.SuspendLayout()
        Me.ManagedPanel4.SuspendLayout()
        Me.PanelReferFolder.SuspendLayout()
        Me.PanelHead.SuspendLayout()
        Me.ManagedPanel6.SuspendLayout()
        Me.Panel7.SuspendLayout()
        Me.grpBoxSMTP1.SuspendLayout()
        Me.grpBoxSMTP83.SuspendLayout()
        Me.grpBoxSMTP82.SuspendLayout()
        Me.grpBoxSMTP11.SuspendLayout()
        Me.grpBoxSendMail.SuspendLayout()
        Me.grpBoxMail.SuspendLayout()
        Me.ManagedPanel1.SuspendLayout()
        Me.Panel9.SuspendLayout()
        Me.ManagedPanel7.SuspendLayout()
        Me.Panel8.SuspendLayout()
        Me.SuspendLayout()
        '
        'SplitContainerMain
        '
        Me.SplitContainerMain.Dock = System.Windows.Forms.DockStyle.Fill
        Me.SplitContainerMain.FixedPanel = System.Windows.Forms.FixedPanel.Panel1
        Me.SplitContainerMain.IsSplitterFixed = True
        Me.SplitContainerMain.Location = New System.Drawing.Point(0, 48)
        Me.SplitContainerMain.Margin = New System.Windows.Forms.Padding(3, 5, 3, 3)
        Me.SplitContainerMain.Name = "SplitContainerMain"
        '
        'SplitContainerMain.Panel1
        '
        Me.SplitContainerMain.Panel1.BackColor = System.Drawing.Color.Transparent
        Me.SplitContainerMain.Panel1.BackgroundImage = CType(resources.GetObject("SplitContainerMain.Panel1.BackgroundImage"), System.Drawing.Image)
        Me.SplitContainerMain.Panel1.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.SplitContainerMain.Panel1.Controls.Add(Me.pnlProgress7)
        Me.SplitContainerMain.Panel1.Controls.Add(Me.pnlProgress6)
        Me.SplitContainerMain.Panel1.Controls.Add(Me.pnlProgress5)
        Me.SplitContainerMain.Panel1.Controls.Add(Me.pnlProgress4)
        Me.SplitContainerMain.Panel1.Controls.Add(Me.pnlProgress3)
        Me.SplitContainerMain.Panel1.Controls.Add(Me.pnlProgress1)
        Me.SplitContainerMain.Panel1.Controls.Add(Me.btnEnd)
        '
        'SplitContainerMain.Panel2
        '
        Me.SplitContainerMain.Panel2.Controls.Add(Me.SplitContainerSub)
        Me.SplitContainerMain.Size = New System.Drawing.Size(812, 588)
        Me.SplitContainerMain.SplitterDistance = 210
        Me.SplitContainerMain.SplitterWidth = 1
        Me.SplitContainerMain.TabIndex = 0
        '
        'pnlProgress7
        '
        Me.pnlProgress7.BackgroundImage = My.Resources.Resources._07設定の確認と完了off
        Me.pnlProgress7.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.pnlProgress7.Controls.Add(Me.picBarVertical7)
        Me.pnlProgress7.Location = New System.Drawing.Point(2, 213)
        Me.pnlProgress7.Name = "pnlProgress7"
        Me.pnlProgress7.Size = New System.Drawing.Size(208, 34)
        Me.pnlProgress7.TabIndex = 36
        '
        'picBarVertical7
        '
        Me.picBarVertical7.BackColor = System.Drawing.Color.FromArgb(CType(CType(129, Byte), Integer), CType(CType(167, Byte), Integer), CType(CType(184, Byte), Integer))
        Me.picBarVertical7.Dock = System.Windows.Forms.DockStyle.Left
        Me.picBarVertical7.Location = New System.Drawing.Point(0, 0)
        Me.picBarVertical7.Name = "picBarVertical7"
        Me.picBarVertical7.Size = New System.Drawing.Size(8, 34)
        Me.picBarVertical7.TabIndex = 116
        Me.picBarVertical7.TabStop = False
        '
        'pnlProgress6
        '
        Me.pnlProgress6.BackgroundImage = My.Resources.Resources._06レポートメールoff
        Me.pnlProgress6.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.pnlProgress6.Controls.Add(Me.picBarVertical6)
        Me.pnlProgress6.Location = New System.Drawing.Point(2, 179)
        Me.pnlProgress6.Name = "pnlProgress6"
        Me.pnlProgress6.Size = New System.Drawing.Size(208, 34)
        Me.pnlProgress6.TabIndex = 36
        '
        'picBarVertical6
        '
        Me.picBarVertical6.BackColor = System.Drawing.Color.FromArgb(CType(CType(129, Byte), Integer), CType(CType(167, Byte), Integer), CType(CType(184, Byte), Integer))
        Me.picBarVertical6.Dock = System.Windows.Forms.DockStyle.Left
        Me.picBarVertical6.Location = New System.Drawing.Point(0, 0)
        Me.picBarVertical6.Name = "picBarVertical6"
        Me.picBarVertical6.Size = New System.Drawing.Size(8, 34)
        Me.picBarVertical6.TabIndex = 116
        Me.picBarVertical6.TabStop = False
        '
        'pnlProgress5
        '
        Me.pnlProgress5.BackgroundImage = My.Resources.Resources._05その他の設定off
        Me.pnlProgress5.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.pnlProgress5.Controls.Add(Me.picBarVertical5)
        Me.pnlProgress5.Location = New System.Drawing.Point(2, 145)
        Me.pnlProgress5.Name = "pnlProgress5"
        Me.pnlProgress5.Size = New System.Drawing.Size(208, 34)
        Me.pnlProgress5.TabIndex = 36
        '
        'picBarVertical5
        '
        Me.picBarVertical5.BackColor = System.Drawing.Color.FromArgb(CType(CType(129, Byte), Integer), CType(CType(167, Byte), Integer), CType(CType(184, Byte), Integer))
        Me.picBarVertical5.Dock = System.Windows.Forms.DockStyle.Left
        Me.picBarVertical5.Location = New System.Drawing.Point(0, 0)
        Me.picBarVertical5.Name = "picBarVertical5"
        Me.picBarVertical5.Size = New System.Drawing.Size(8, 34)
        Me.picBarVertical5.TabIndex = 116
        Me.picBarVertical5.TabStop = False
        '
        'pnlProgress4
        '
        Me.pnlProgress4.BackgroundImage = My.Resources.Resources._04バックアップ先off
        Me.pnlProgress4.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.pnlProgress4.Controls.Add(Me.picBarVertical4)
        Me.pnlProgress4.Location = New System.Drawing.Point(2, 111)
        Me.pnlProgress4.Name = "pnlProgress4"
        Me.pnlProgress4.Size = New System.Drawing.Size(208, 34)
        Me.pnlProgress4.TabIndex = 36
        '
        'picBarVertical4
        '
        Me.picBarVertical4.BackColor = System.Drawing.Color.FromArgb(CType(CType(129, Byte), Integer), CType(CType(167, Byte), Integer), CType(CType(184, Byte), Integer))
        Me.picBarVertical4.Dock = System.Windows.Forms.DockStyle.Left
        Me.picBarVertical4.Location = New System.Drawing.Point(0, 0)
        Me.picBarVertical4.Name = "picBarVertical4"
        Me.picBarVertical4.Size = New System.Drawing.Size(8, 34)
        Me.picBarVertical4.TabIndex = 116
        Me.picBarVertical4.TabStop = False
        '
        'pnlProgress3
        '
        Me.pnlProgress3.BackgroundImage = My.Resources.Resources._03バックアップ元off
        Me.pnlProgress3.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.pnlProgress3.Controls.Add(Me.picBarVertical3)
        Me.pnlProgress3.Location = New System.Drawing.Point(2, 77)
        Me.pnlProgress3.Name = "pnlProgress3"
        Me.pnlProgress3.Size = New System.Drawing.Size(208, 34)
        Me.pnlProgress3.TabIndex = 36
        '
        'picBarVertical3
        '
        Me.picBarVertical3.BackColor = System.Drawing.Color.FromArgb(CType(CType(129, Byte), Integer), CType(CType(167, Byte), Integer), CType(CType(184, Byte), Integer))
        Me.picBarVertical3.Dock = System.Windows.Forms.DockStyle.Left
        Me.picBarVertical3.Location = New System.Drawing.Point(0, 0)
        Me.picBarVertical3.Name = "picBarVertical3"
        Me.picBarVertical3.Size = New System.Drawing.Size(8, 34)
        Me.picBarVertical3.TabIndex = 116
        Me.picBarVertical3.TabStop = False
        '
        'pnlProgress1
        '
        Me.pnlProgress1.BackgroundImage = My.Resources.Resources._01ようこそoff
        Me.pnlProgress1.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.pnlProgress1.Controls.Add(Me.picBarVertical1)
        Me.pnlProgress1.Location = New System.Drawing.Point(2, 43)
        Me.pnlProgress1.Name = "pnlProgress1"
        Me.pnlProgress1.Size = New System.Drawing.Size(208, 34)
        Me.pnlProgress1.TabIndex = 35
        '
        'picBarVertical1
        '
        Me.picBarVertical1.BackColor = System.Drawing.Color.FromArgb(CType(CType(129, Byte), Integer), CType(CType(167, Byte), Integer), CType(CType(184, Byte), Integer))
        Me.picBarVertical1.Dock = System.Windows.Forms.DockStyle.Left
        Me.picBarVertical1.Location = New System.Drawing.Point(0, 0)
        Me.picBarVertical1.Name = "picBarVertical1"
        Me.picBarVertical1.Size = New System.Drawing.Size(8, 34)
        Me.picBarVertical1.TabIndex = 116
        Me.picBarVertical1.TabStop = False
        '
        'btnEnd
        '
        Me.btnEnd.BackColor = System.Drawing.Color.FromArgb(CType(CType(75, Byte), Integer), CType(CType(129, Byte), Integer), CType(CType(153, Byte), Integer))
        Me.btnEnd.Cursor = System.Windows.Forms.Cursors.Hand
        Me.btnEnd.DisabledForeColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
        Me.btnEnd.FlatAppearance.BorderSize = 0
        Me.btnEnd.FlatStyle = GrapeCity.Win.Common.FlatStyleEx.Flat
        Me.btnEnd.ForeColor = System.Drawing.Color.White
        Me.btnEnd.Location = New System.Drawing.Point(31, 550)
        Me.btnEnd.Name = "btnEnd"
        Me.btnEnd.Size = New System.Drawing.Size(148, 30)
        Me.btnEnd.TabIndex = 27
        Me.btnEnd.Text = "設定を中断して終了"
        Me.btnEnd.UseVisualStyleBackColor = False
        '
        'SplitContainerSub
        '
        Me.SplitContainerSub.Dock = System.Windows.Forms.DockStyle.Fill
        Me.SplitContainerSub.FixedPanel = System.Windows.Forms.FixedPanel.Panel1
        Me.SplitContainerSub.IsSplitterFixed = True
        Me.SplitContainerSub.Location = New System.Drawing.Point(0, 0)
        Me.SplitContainerSub.Name = "SplitContainerSub"
        Me.SplitContainerSub.Orientation = System.Windows.Forms.Orientation.Horizontal
        '
        'SplitContainerSub.Panel1
        '
        Me.SplitContainerSub.Panel1.Controls.Add(Me.PanelManager)
        '
        'SplitContainerSub.Panel2
        '
        Me.SplitContainerSub.Panel2.BackColor = System.Drawing.Color.FromArgb(CType(CType(237, Byte), Integer), CType(CType(242, Byte), Integer), CType(CType(245, Byte), Integer))
        Me.SplitContainerSub.Panel2.Controls.Add(Me.btnFinish)
        Me.SplitContainerSub.Panel2.Controls.Add(Me.btnNext)
        Me.SplitContainerSub.Panel2.Controls.Add(Me.btnPrev)
        Me.SplitContainerSub.Size = New System.Drawing.Size(601, 588)
        Me.SplitContainerSub.SplitterDistance = 544
        Me.SplitContainerSub.SplitterWidth = 1
        Me.SplitContainerSub.TabIndex = 0
        '
        'PanelManager
        '
        Me.PanelManager.BackColor = System.Drawing.Color.White
        Me.PanelManager.Controls.Add(Me.ManagedPanel5)
        Me.PanelManager.Controls.Add(Me.ManagedPanel3)
        Me.PanelManager.Controls.Add(Me.ManagedPanel4)
        Me.PanelManager.Controls.Add(Me.ManagedPanel6)
        Me.PanelManager.Controls.Add(Me.ManagedPanel1)
        Me.PanelManager.Controls.Add(Me.ManagedPanel7)
        Me.PanelManager.Dock = System.Windows.Forms.DockStyle.Fill
        Me.PanelManager.Font = New System.Drawing.Font("Meiryo UI", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.PanelManager.Location = New System.Drawing.Point(0, 0)
        Me.PanelManager.Name = "PanelManager"
        Me.PanelManager.SelectedIndex = 0
        Me.PanelManager.SelectedPanel = Me.ManagedPanel5
        Me.PanelManager.Size = New System.Drawing.Size(601, 544)
        Me.PanelManager.TabIndex = 0
        '
        'ManagedPanel5
        '
        Me.ManagedPanel5.BackColor = System.Drawing.Color.White
        Me.ManagedPanel5.Controls.Add(Me.picToolTipMode)
        Me.ManagedPanel5.Controls.Add(Me.Label2)
        Me.ManagedPanel5.Controls.Add(Me.Panel1)
        Me.ManagedPanel5.Controls.Add(Me.lblFix512)
        Me.ManagedPanel5.Controls.Add(Me.lblFix511)
        Me.ManagedPanel5.Controls.Add(Me.chbLeaveGen)
        Me.ManagedPanel5.Controls.Add(Me.PanelMode)
        Me.ManagedPanel5.Controls.Add(Me.chbEncryption)
        Me.ManagedPanel5.Controls.Add(Me.chbCompress)
        Me.ManagedPanel5.Controls.Add(Me.lblFix54)
        Me.ManagedPanel5.Controls.Add(Me.lblFix52)
        Me.ManagedPanel5.Controls.Add(Me.lblFix53)
        Me.ManagedPanel5.Controls.Add(Me.numUpDwGeneration)
        Me.ManagedPanel5.Controls.Add(Me.cmbGeneration)
        Me.ManagedPanel5.Controls.Add(Me.lblFix50)
        Me.ManagedPanel5.Controls.Add(Me.txtReEnter)
        Me.ManagedPanel5.Controls.Add(Me.lblFix5E1)
        Me.ManagedPanel5.Controls.Add(Me.txtPassphrase)
        Me.ManagedPanel5.Controls.Add(Me.lblFix51)
        Me.ManagedPanel5.Font = New System.Drawing.Font("MS UI Gothic", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.ManagedPanel5.Location = New System.Drawing.Point(0, 0)
        Me.ManagedPanel5.Name = "ManagedPanel5"
        Me.ManagedPanel5.Size = New System.Drawing.Size(601, 544)
        Me.ManagedPanel5.Text = "ManagedPanel5"
        '
        'picToolTipMode
        '
        Me.picToolTipMode.BackColor = System.Drawing.Color.Transparent
        Me.picToolTipMode.BackgroundImage = My.Resources.Resources.hatena
        Me.picToolTipMode.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.picToolTipMode.Location = New System.Drawing.Point(140, 357)
        Me.picToolTipMode.Name = "picToolTipMode"
        Me.picToolTipMode.Size = New System.Drawing.Size(16, 16)
        Me.picToolTipMode.TabIndex = 112
        Me.picToolTipMode.TabStop = False
        Me.ToolTip1.SetToolTip(Me.picToolTipMode, "バックアップモード：削除したファイルもバックアップ先には残ります。" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "レプリケーションモード：削除したファイルはバックアップ先からも削除します。")
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Font = New System.Drawing.Font("Meiryo UI", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Label2.Location = New System.Drawing.Point(45, 354)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(85, 19)
        Me.Label2.TabIndex = 88
        Me.Label2.Text = "モードの設定"
        '
        'Panel1
        '
        Me.Panel1.BackColor = System.Drawing.Color.FromArgb(CType(CType(237, Byte), Integer), CType(CType(242, Byte), Integer), CType(CType(245, Byte), Integer))
        Me.Panel1.Controls.Add(Me.Label1)
        Me.Panel1.Dock = System.Windows.Forms.DockStyle.Top
        Me.Panel1.Location = New System.Drawing.Point(0, 0)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(601, 44)
        Me.Panel1.TabIndex = 87
        '
        'Label1
        '
        Me.Label1.BackColor = System.Drawing.Color.Transparent
        Me.Label1.Font = New System.Drawing.Font("Meiryo UI", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Label1.Location = New System.Drawing.Point(173, 10)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(203, 26)
        Me.Label1.TabIndex = 31
        Me.Label1.Text = "その他の設定"
        Me.Label1.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblFix512
        '
        Me.lblFix512.AutoSize = True
        Me.lblFix512.Enabled = False
        Me.lblFix512.Font = New System.Drawing.Font("Meiryo UI", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lblFix512.Location = New System.Drawing.Point(98, 215)
        Me.lblFix512.Name = "lblFix512"
        Me.lblFix512.Size = New System.Drawing.Size(146, 17)
        Me.lblFix512.TabIndex = 85
        Me.lblFix512.Text = "パスワードを入力(確認用)"
        '
        'lblFix511
        '
        Me.lblFix511.AutoSize = True
        Me.lblFix511.Enabled = False
        Me.lblFix511.Font = New System.Drawing.Font("Meiryo UI", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lblFix511.Location = New System.Drawing.Point(98, 185)
        Me.lblFix511.Name = "lblFix511"
        Me.lblFix511.Size = New System.Drawing.Size(95, 17)
        Me.lblFix511.TabIndex = 84
        Me.lblFix511.Text = "パスワードを入力"
        '
        'chbLeaveGen
        '
        Me.chbLeaveGen.AutoSize = True
        Me.chbLeaveGen.Font = New System.Drawing.Font("Meiryo UI", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.chbLeaveGen.Location = New System.Drawing.Point(65, 478)
        Me.chbLeaveGen.Name = "chbLeaveGen"
        Me.chbLeaveGen.Size = New System.Drawing.Size(87, 21)
        Me.chbLeaveGen.TabIndex = 83
        Me.chbLeaveGen.Text = "世代を残す"
        Me.chbLeaveGen.UseVisualStyleBackColor = True
        '
        'PanelMode
        '
        Me.PanelMode.BackColor = System.Drawing.Color.Transparent
        Me.PanelMode.Controls.Add(Me.rdbModeDelete2)
        Me.PanelMode.Controls.Add(Me.rdbModeDelete1)
        Me.PanelMode.Font = New System.Drawing.Font("Meiryo UI", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.PanelMode.Location = New System.Drawing.Point(52, 380)
        Me.PanelMode.Name = "PanelMode"
        Me.PanelMode.Size = New System.Drawing.Size(224, 57)
        Me.PanelMode.TabIndex = 82
        '
        'rdbModeDelete2
        '
        Me.rdbModeDelete2.AutoSize = True
        Me.rdbModeDelete2.Location = New System.Drawing.Point(13, 30)
        Me.rdbModeDelete2.Name = "rdbModeDelete2"
        Me.rdbModeDelete2.Size = New System.Drawing.Size(133, 21)
        Me.rdbModeDelete2.TabIndex = 1
        Me.rdbModeDelete2.TabStop = True
        Me.rdbModeDelete2.Text = "レプリケーションモード"
        Me.rdbModeDelete2.UseVisualStyleBackColor = True
        '
        'rdbModeDelete1
        '
        Me.rdbModeDelete1.AutoSize = True
        Me.rdbModeDelete1.Location = New System.Drawing.Point(13, 4)
        Me.rdbModeDelete1.Name = "rdbModeDelete1"
        Me.rdbModeDelete1.Size = New System.Drawing.Size(112, 21)
        Me.rdbModeDelete1.TabIndex = 0
        Me.rdbModeDelete1.TabStop = True
        Me.rdbModeDelete1.Text = "バックアップモード"
        Me.rdbModeDelete1.UseVisualStyleBackColor = True
        '
        'chbEncryption
        '
        Me.chbEncryption.AutoSize = True
        Me.chbEncryption.Font = New System.Drawing.Font("Meiryo UI", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.chbEncryption.Location = New System.Drawing.Point(65, 128)
        Me.chbEncryption.Name = "chbEncryption"
        Me.chbEncryption.Size = New System.Drawing.Size(87, 21)
        Me.chbEncryption.TabIndex = 81
        Me.chbEncryption.Text = "暗号化する"
        Me.chbEncryption.UseVisualStyleBackColor = True
        '
        'chbCompress
        '
        Me.chbCompress.AutoSize = True
        Me.chbCompress.Font = New System.Drawing.Font("Meiryo UI", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.chbCompress.Location = New System.Drawing.Point(65, 97)
        Me.chbCompress.Name = "chbCompress"
        Me.chbCompress.Size = New System.Drawing.Size(74, 21)
        Me.chbCompress.TabIndex = 80
        Me.chbCompress.Text = "圧縮する"
        Me.chbCompress.UseVisualStyleBackColor = True
        '
        'lblFix54
        '
        Me.lblFix54.AutoSize = True
        Me.lblFix54.Font = New System.Drawing.Font("Meiryo UI", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lblFix54.Location = New System.Drawing.Point(45, 452)
        Me.lblFix54.Name = "lblFix54"
        Me.lblFix54.Size = New System.Drawing.Size(216, 19)
        Me.lblFix54.TabIndex = 78
        Me.lblFix54.Text = "レプリケーションモード時の世代保存"
        '
        'lblFix52
        '
        Me.lblFix52.AutoSize = True
        Me.lblFix52.Font = New System.Drawing.Font("Meiryo UI", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lblFix52.Location = New System.Drawing.Point(45, 284)
        Me.lblFix52.Name = "lblFix52"
        Me.lblFix52.Size = New System.Drawing.Size(111, 19)
        Me.lblFix52.TabIndex = 77
        Me.lblFix52.Text = "世代保存の設定"
        '
        'lblFix53
        '
        Me.lblFix53.AutoSize = True
        Me.lblFix53.Font = New System.Drawing.Font("Meiryo UI", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lblFix53.Location = New System.Drawing.Point(247, 316)
        Me.lblFix53.Name = "lblFix53"
        Me.lblFix53.Size = New System.Drawing.Size(34, 17)
        Me.lblFix53.TabIndex = 74
        Me.lblFix53.Text = "世代"
        '
        'numUpDwGeneration
        '
        Me.numUpDwGeneration.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.numUpDwGeneration.Font = New System.Drawing.Font("Meiryo UI", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.numUpDwGeneration.Location = New System.Drawing.Point(197, 312)
        Me.numUpDwGeneration.Maximum = New Decimal(New Integer() {99, 0, 0, 0})
        Me.numUpDwGeneration.Minimum = New Decimal(New Integer() {1, 0, 0, 0})
        Me.numUpDwGeneration.Name = "numUpDwGeneration"
        Me.numUpDwGeneration.Size = New System.Drawing.Size(46, 24)
        Me.numUpDwGeneration.TabIndex = 73
        Me.numUpDwGeneration.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.numUpDwGeneration.Value = New Decimal(New Integer() {3, 0, 0, 0})
        '
        'cmbGeneration
        '
        Me.cmbGeneration.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbGeneration.Font = New System.Drawing.Font("Meiryo UI", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.cmbGeneration.FormattingEnabled = True
        Me.cmbGeneration.Items.AddRange(New Object() {"保存しない", "保存する"})
        Me.cmbGeneration.Location = New System.Drawing.Point(67, 311)
        Me.cmbGeneration.Name = "cmbGeneration"
        Me.cmbGeneration.Size = New System.Drawing.Size(115, 25)
        Me.cmbGeneration.TabIndex = 72
        '
        'lblFix50
        '
        Me.lblFix50.AutoSize = True
        Me.lblFix50.Font = New System.Drawing.Font("Meiryo UI", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lblFix50.Location = New System.Drawing.Point(45, 67)
        Me.lblFix50.Name = "lblFix50"
        Me.lblFix50.Size = New System.Drawing.Size(106, 19)
        Me.lblFix50.TabIndex = 62
        Me.lblFix50.Text = "圧縮/暗号設定"
        '
        'txtReEnter
        '
        Me.txtReEnter.BackColor = System.Drawing.Color.White
        Me.txtReEnter.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.txtReEnter.Enabled = False
        Me.txtReEnter.Font = New System.Drawing.Font("Meiryo UI", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.txtReEnter.ImeMode = System.Windows.Forms.ImeMode.Disable
        Me.txtReEnter.Location = New System.Drawing.Point(273, 212)
        Me.txtReEnter.MaxLength = 16
        Me.txtReEnter.Name = "txtReEnter"
        Me.txtReEnter.PasswordChar = Global.Microsoft.VisualBasic.ChrW(42)
        Me.txtReEnter.ReadOnly = True
        Me.txtReEnter.Size = New System.Drawing.Size(158, 24)
        Me.txtReEnter.TabIndex = 57
        '
        'lblFix5E1
        '
        Me.lblFix5E1.AutoSize = True
        Me.lblFix5E1.Enabled = False
        Me.lblFix5E1.Font = New System.Drawing.Font("Meiryo UI", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lblFix5E1.ForeColor = System.Drawing.Color.Red
        Me.lblFix5E1.Location = New System.Drawing.Point(91, 242)
        Me.lblFix5E1.Name = "lblFix5E1"
        Me.lblFix5E1.Size = New System.Drawing.Size(297, 17)
        Me.lblFix5E1.TabIndex = 61
        Me.lblFix5E1.Text = "※暗号パスワードを忘れるとデータの復元が出来ません。"
        '
        'txtPassphrase
        '
        Me.txtPassphrase.BackColor = System.Drawing.Color.White
        Me.txtPassphrase.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.txtPassphrase.Enabled = False
        Me.txtPassphrase.Font = New System.Drawing.Font("Meiryo UI", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.txtPassphrase.ImeMode = System.Windows.Forms.ImeMode.Disable
        Me.txtPassphrase.Location = New System.Drawing.Point(273, 182)
        Me.txtPassphrase.MaxLength = 16
        Me.txtPassphrase.Name = "txtPassphrase"
        Me.txtPassphrase.PasswordChar = Global.Microsoft.VisualBasic.ChrW(42)
        Me.txtPassphrase.ReadOnly = True
        Me.txtPassphrase.Size = New System.Drawing.Size(158, 24)
        Me.txtPassphrase.TabIndex = 56
        '
        'lblFix51
        '
        Me.lblFix51.AutoSize = True
        Me.lblFix51.Enabled = False
        Me.lblFix51.Font = New System.Drawing.Font("Meiryo UI", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lblFix51.Location = New System.Drawing.Point(84, 159)
        Me.lblFix51.Name = "lblFix51"
        Me.lblFix51.Size = New System.Drawing.Size(182, 17)
        Me.lblFix51.TabIndex = 60
        Me.lblFix51.Text = "暗号化する場合のパスワード設定"
        '
        'ManagedPanel3
        '
        Me.ManagedPanel3.BackColor = System.Drawing.Color.White
        Me.ManagedPanel3.Controls.Add(Me.SetBackupFromEasy)
        Me.ManagedPanel3.Controls.Add(Me.Panel6)
        Me.ManagedPanel3.Location = New System.Drawing.Point(0, 0)
        Me.ManagedPanel3.Name = "ManagedPanel3"
        Me.ManagedPanel3.Size = New System.Drawing.Size(0, 0)
        Me.ManagedPanel3.Text = "ManagedPanel3"
        '
        'Panel6
        '
        Me.Panel6.BackColor = System.Drawing.Color.FromArgb(CType(CType(237, Byte), Integer), CType(CType(242, Byte), Integer), CType(CType(245, Byte), Integer))
        Me.Panel6.Controls.Add(Me.lblMsg)
        Me.Panel6.Dock = System.Windows.Forms.DockStyle.Top
        Me.Panel6.Location = New System.Drawing.Point(0, 0)
        Me.Panel6.Name = "Panel6"
        Me.Panel6.Size = New System.Drawing.Size(0, 44)
        Me.Panel6.TabIndex = 31
        '
        'lblMsg
        '
        Me.lblMsg.BackColor = System.Drawing.Color.Transparent
        Me.lblMsg.Font = New System.Drawing.Font("Meiryo UI", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lblMsg.Location = New System.Drawing.Point(173, 10)
        Me.lblMsg.Name = "lblMsg"
        Me.lblMsg.Size = New System.Drawing.Size(203, 26)
        Me.lblMsg.TabIndex = 31
        Me.lblMsg.Text = "バックアップ元"
        Me.lblMsg.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'ManagedPanel4
        '
        Me.ManagedPanel4.BackColor = System.Drawing.Color.White
        Me.ManagedPanel4.Controls.Add(Me.PanelReferFolder)
        Me.ManagedPanel4.Controls.Add(Me.rdbNetwork)
        Me.ManagedPanel4.Controls.Add(Me.PanelLocal)
        Me.ManagedPanel4.Controls.Add(Me.rdbLocal)
        Me.ManagedPanel4.Controls.Add(Me.PanelHead)
        Me.ManagedPanel4.Location = New System.Drawing.Point(0, 0)
        Me.ManagedPanel4.Name = "ManagedPanel4"
        Me.ManagedPanel4.Size = New System.Drawing.Size(601, 544)
        Me.ManagedPanel4.Text = "ManagedPanel4"
        '
        'PanelReferFolder
        '
        Me.PanelReferFolder.Controls.Add(Me.txtFolder)
        Me.PanelReferFolder.Controls.Add(Me.lblMsg42)
        Me.PanelReferFolder.Controls.Add(Me.btnRefer)
        Me.PanelReferFolder.Location = New System.Drawing.Point(50, 477)
        Me.PanelReferFolder.Name = "PanelReferFolder"
        Me.PanelReferFolder.Size = New System.Drawing.Size(472, 59)
        Me.PanelReferFolder.TabIndex = 49
        '
        'txtFolder
        '
        Me.txtFolder.BackColor = System.Drawing.Color.White
        Me.txtFolder.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.txtFolder.Location = New System.Drawing.Point(26, 27)
        Me.txtFolder.Name = "txtFolder"
        Me.txtFolder.Size = New System.Drawing.Size(349, 23)
        Me.txtFolder.TabIndex = 43
        Me.txtFolder.TabStop = False
        '
        'lblMsg42
        '
        Me.lblMsg42.AutoSize = True
        Me.lblMsg42.Location = New System.Drawing.Point(23, 5)
        Me.lblMsg42.Name = "lblMsg42"
        Me.lblMsg42.Size = New System.Drawing.Size(195, 15)
        Me.lblMsg42.TabIndex = 42
        Me.lblMsg42.Text = "バックアップ先フォルダの設定をして下さい"
        '
        'btnRefer
        '
        Me.btnRefer.BackColor = System.Drawing.Color.FromArgb(CType(CType(75, Byte), Integer), CType(CType(129, Byte), Integer), CType(CType(153, Byte), Integer))
        Me.btnRefer.DisabledForeColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
        Me.btnRefer.FlatStyle = GrapeCity.Win.Common.FlatStyleEx.Flat
        Me.btnRefer.ForeColor = System.Drawing.Color.White
        Me.btnRefer.Location = New System.Drawing.Point(381, 25)
        Me.btnRefer.Name = "btnRefer"
        Me.btnRefer.Size = New System.Drawing.Size(66, 28)
        Me.btnRefer.TabIndex = 44
        Me.btnRefer.Text = "参照"
        Me.btnRefer.UseVisualStyleBackColor = False
        '
        'rdbNetwork
        '
        Me.rdbNetwork.AutoSize = True
        Me.rdbNetwork.Font = New System.Drawing.Font("Meiryo UI", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.rdbNetwork.Location = New System.Drawing.Point(158, 59)
        Me.rdbNetwork.Name = "rdbNetwork"
        Me.rdbNetwork.Size = New System.Drawing.Size(96, 24)
        Me.rdbNetwork.TabIndex = 36
        Me.rdbNetwork.Text = "ネットワーク"
        Me.rdbNetwork.UseVisualStyleBackColor = True
        '
        'PanelLocal
        '
        Me.PanelLocal.AutoScroll = True
        Me.PanelLocal.BackColor = System.Drawing.Color.White
        Me.PanelLocal.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.PanelLocal.Location = New System.Drawing.Point(50, 101)
        Me.PanelLocal.Name = "PanelLocal"
        Me.PanelLocal.Size = New System.Drawing.Size(472, 373)
        Me.PanelLocal.TabIndex = 39
        '
        'rdbLocal
        '
        Me.rdbLocal.AutoSize = True
        Me.rdbLocal.Checked = True
        Me.rdbLocal.Font = New System.Drawing.Font("Meiryo UI", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.rdbLocal.Location = New System.Drawing.Point(61, 59)
        Me.rdbLocal.Name = "rdbLocal"
        Me.rdbLocal.Size = New System.Drawing.Size(76, 24)
        Me.rdbLocal.TabIndex = 35
        Me.rdbLocal.TabStop = True
        Me.rdbLocal.Text = "ローカル"
        Me.rdbLocal.UseVisualStyleBackColor = True
        '
        'PanelHead
        '
        Me.PanelHead.BackColor = System.Drawing.Color.FromArgb(CType(CType(237, Byte), Integer), CType(CType(242, Byte), Integer), CType(CType(245, Byte), Integer))
        Me.PanelHead.Controls.Add(Me.lblMsg40)
        Me.PanelHead.Dock = System.Windows.Forms.DockStyle.Top
        Me.PanelHead.Location = New System.Drawing.Point(0, 0)
        Me.PanelHead.Name = "PanelHead"
        Me.PanelHead.Size = New System.Drawing.Size(601, 44)
        Me.PanelHead.TabIndex = 36
        '
        'lblMsg40
        '
        Me.lblMsg40.AutoSize = True
        Me.lblMsg40.BackColor = System.Drawing.Color.Transparent
        Me.lblMsg40.Font = New System.Drawing.Font("Meiryo UI", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lblMsg40.Location = New System.Drawing.Point(250, 12)
        Me.lblMsg40.Name = "lblMsg40"
        Me.lblMsg40.Size = New System.Drawing.Size(87, 19)
        Me.lblMsg40.TabIndex = 34
        Me.lblMsg40.Text = "バックアップ先"
        '
        'ManagedPanel6
        '
        Me.ManagedPanel6.BackColor = System.Drawing.Color.White
        Me.ManagedPanel6.Controls.Add(Me.Panel7)
        Me.ManagedPanel6.Controls.Add(Me.grpBoxSMTP1)
        Me.ManagedPanel6.Controls.Add(Me.grpBoxSendMail)
        Me.ManagedPanel6.Controls.Add(Me.grpBoxMail)
        Me.ManagedPanel6.Font = New System.Drawing.Font("MS UI Gothic", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.ManagedPanel6.Location = New System.Drawing.Point(0, 0)
        Me.ManagedPanel6.Name = "ManagedPanel6"
        Me.ManagedPanel6.Size = New System.Drawing.Size(601, 544)
        Me.ManagedPanel6.Text = "ManagedPanel6"
        '
        'Panel7
        '
        Me.Panel7.BackColor = System.Drawing.Color.FromArgb(CType(CType(237, Byte), Integer), CType(CType(242, Byte), Integer), CType(CType(245, Byte), Integer))
        Me.Panel7.Controls.Add(Me.Label3)
        Me.Panel7.Dock = System.Windows.Forms.DockStyle.Top
        Me.Panel7.Location = New System.Drawing.Point(0, 0)
        Me.Panel7.Name = "Panel7"
        Me.Panel7.Size = New System.Drawing.Size(601, 44)
        Me.Panel7.TabIndex = 88
        '
        'Label3
        '
        Me.Label3.BackColor = System.Drawing.Color.Transparent
        Me.Label3.Font = New System.Drawing.Font("Meiryo UI", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Label3.Location = New System.Drawing.Point(173, 10)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(203, 26)
        Me.Label3.TabIndex = 31
        Me.Label3.Text = "レポートメール"
        Me.Label3.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'grpBoxSMTP1
        '
        Me.grpBoxSMTP1.Controls.Add(Me.btnSendTest)
        Me.grpBoxSMTP1.Controls.Add(Me.grpBoxSMTP83)
        Me.grpBoxSMTP1.Controls.Add(Me.rdbSelect3)
        Me.grpBoxSMTP1.Controls.Add(Me.rdbSelect2)
        Me.grpBoxSMTP1.Controls.Add(Me.rdbSelect1)
        Me.grpBoxSMTP1.Controls.Add(Me.grpBoxSMTP82)
        Me.grpBoxSMTP1.Controls.Add(Me.grpBoxSMTP11)
        Me.grpBoxSMTP1.Font = New System.Drawing.Font("Meiryo UI", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.grpBoxSMTP1.Location = New System.Drawing.Point(21, 222)
        Me.grpBoxSMTP1.Name = "grpBoxSMTP1"
        Me.grpBoxSMTP1.Size = New System.Drawing.Size(541, 307)
        Me.grpBoxSMTP1.TabIndex = 11
        Me.grpBoxSMTP1.TabStop = False
        Me.grpBoxSMTP1.Text = "SMTP設定"
        '
        'btnSendTest
        '
        Me.btnSendTest.BackColor = System.Drawing.Color.FromArgb(CType(CType(75, Byte), Integer), CType(CType(129, Byte), Integer), CType(CType(153, Byte), Integer))
        Me.btnSendTest.DisabledForeColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
        Me.btnSendTest.FlatStyle = GrapeCity.Win.Common.FlatStyleEx.Flat
        Me.btnSendTest.Font = New System.Drawing.Font("Meiryo UI", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.btnSendTest.ForeColor = System.Drawing.Color.White
        Me.btnSendTest.Location = New System.Drawing.Point(28, 263)
        Me.btnSendTest.Name = "btnSendTest"
        Me.btnSendTest.Size = New System.Drawing.Size(89, 28)
        Me.btnSendTest.TabIndex = 6
        Me.btnSendTest.Text = "テスト送信"
        Me.btnSendTest.UseVisualStyleBackColor = False
        '
        'grpBoxSMTP83
        '
        Me.grpBoxSMTP83.Controls.Add(Me.txtPBSServerPort)
        Me.grpBoxSMTP83.Controls.Add(Me.lblFix66)
        Me.grpBoxSMTP83.Controls.Add(Me.txtPBSServerName)
        Me.grpBoxSMTP83.Controls.Add(Me.lblFix65)
        Me.grpBoxSMTP83.Controls.Add(Me.txtPBSPass)
        Me.grpBoxSMTP83.Controls.Add(Me.lblFix68)
        Me.grpBoxSMTP83.Controls.Add(Me.txtPBSUser)
        Me.grpBoxSMTP83.Controls.Add(Me.lblFix67)
        Me.grpBoxSMTP83.Enabled = False
        Me.grpBoxSMTP83.Font = New System.Drawing.Font("Meiryo UI", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.grpBoxSMTP83.Location = New System.Drawing.Point(136, 169)
        Me.grpBoxSMTP83.Name = "grpBoxSMTP83"
        Me.grpBoxSMTP83.Size = New System.Drawing.Size(385, 127)
        Me.grpBoxSMTP83.TabIndex = 7
        Me.grpBoxSMTP83.TabStop = False
        Me.grpBoxSMTP83.Text = " POP Before SMTP"
        '
        'txtPBSServerPort
        '
        Me.txtPBSServerPort.BackColor = System.Drawing.Color.White
        Me.txtPBSServerPort.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.txtPBSServerPort.Font = New System.Drawing.Font("Meiryo UI", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.txtPBSServerPort.ImeMode = System.Windows.Forms.ImeMode.Off
        Me.txtPBSServerPort.Location = New System.Drawing.Point(103, 43)
        Me.txtPBSServerPort.MaxLength = 5
        Me.txtPBSServerPort.Name = "txtPBSServerPort"
        Me.txtPBSServerPort.Size = New System.Drawing.Size(64, 21)
        Me.txtPBSServerPort.TabIndex = 2
        Me.txtPBSServerPort.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'lblFix66
        '
        Me.lblFix66.AutoSize = True
        Me.lblFix66.Font = New System.Drawing.Font("Meiryo UI", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lblFix66.Location = New System.Drawing.Point(8, 46)
        Me.lblFix66.Name = "lblFix66"
        Me.lblFix66.Size = New System.Drawing.Size(77, 14)
        Me.lblFix66.TabIndex = 11
        Me.lblFix66.Text = "POPポート番号"
        '
        'txtPBSServerName
        '
        Me.txtPBSServerName.BackColor = System.Drawing.Color.White
        Me.txtPBSServerName.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.txtPBSServerName.Font = New System.Drawing.Font("Meiryo UI", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.txtPBSServerName.Location = New System.Drawing.Point(83, 17)
        Me.txtPBSServerName.MaxLength = 256
        Me.txtPBSServerName.Name = "txtPBSServerName"
        Me.txtPBSServerName.Size = New System.Drawing.Size(229, 21)
        Me.txtPBSServerName.TabIndex = 1
        '
        'lblFix65
        '
        Me.lblFix65.AutoSize = True
        Me.lblFix65.Font = New System.Drawing.Font("Meiryo UI", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lblFix65.Location = New System.Drawing.Point(8, 20)
        Me.lblFix65.Name = "lblFix65"
        Me.lblFix65.Size = New System.Drawing.Size(56, 14)
        Me.lblFix65.TabIndex = 9
        Me.lblFix65.Text = "受信サーバ"
        '
        'txtPBSPass
        '
        Me.txtPBSPass.BackColor = System.Drawing.Color.White
        Me.txtPBSPass.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.txtPBSPass.Font = New System.Drawing.Font("Meiryo UI", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.txtPBSPass.Location = New System.Drawing.Point(83, 94)
        Me.txtPBSPass.MaxLength = 256
        Me.txtPBSPass.Name = "txtPBSPass"
        Me.txtPBSPass.PasswordChar = Global.Microsoft.VisualBasic.ChrW(42)
        Me.txtPBSPass.Size = New System.Drawing.Size(229, 21)
        Me.txtPBSPass.TabIndex = 4
        '
        'lblFix68
        '
        Me.lblFix68.AutoSize = True
        Me.lblFix68.Font = New System.Drawing.Font("Meiryo UI", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lblFix68.Location = New System.Drawing.Point(10, 97)
        Me.lblFix68.Name = "lblFix68"
        Me.lblFix68.Size = New System.Drawing.Size(49, 14)
        Me.lblFix68.TabIndex = 7
        Me.lblFix68.Text = "パスワード"
        '
        'txtPBSUser
        '
        Me.txtPBSUser.BackColor = System.Drawing.Color.White
        Me.txtPBSUser.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.txtPBSUser.Font = New System.Drawing.Font("Meiryo UI", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.txtPBSUser.Location = New System.Drawing.Point(83, 69)
        Me.txtPBSUser.MaxLength = 256
        Me.txtPBSUser.Name = "txtPBSUser"
        Me.txtPBSUser.Size = New System.Drawing.Size(229, 21)
        Me.txtPBSUser.TabIndex = 3
        '
        'lblFix67
        '
        Me.lblFix67.AutoSize = True
        Me.lblFix67.Font = New System.Drawing.Font("Meiryo UI", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lblFix67.Location = New System.Drawing.Point(10, 73)
        Me.lblFix67.Name = "lblFix67"
        Me.lblFix67.Size = New System.Drawing.Size(45, 14)
        Me.lblFix67.TabIndex = 1
        Me.lblFix67.Text = "ユーザ名"
        '
        'rdbSelect3
        '
        Me.rdbSelect3.AutoSize = True
        Me.rdbSelect3.Font = New System.Drawing.Font("Meiryo UI", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.rdbSelect3.Location = New System.Drawing.Point(12, 131)
        Me.rdbSelect3.Name = "rdbSelect3"
        Me.rdbSelect3.Size = New System.Drawing.Size(120, 18)
        Me.rdbSelect3.TabIndex = 4
        Me.rdbSelect3.TabStop = True
        Me.rdbSelect3.Text = "POP Before SMTP"
        Me.rdbSelect3.UseVisualStyleBackColor = True
        '
        'rdbSelect2
        '
        Me.rdbSelect2.AutoSize = True
        Me.rdbSelect2.Font = New System.Drawing.Font("Meiryo UI", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.rdbSelect2.Location = New System.Drawing.Point(12, 106)
        Me.rdbSelect2.Name = "rdbSelect2"
        Me.rdbSelect2.Size = New System.Drawing.Size(77, 18)
        Me.rdbSelect2.TabIndex = 3
        Me.rdbSelect2.TabStop = True
        Me.rdbSelect2.Text = "SMTP認証"
        Me.rdbSelect2.UseVisualStyleBackColor = True
        '
        'rdbSelect1
        '
        Me.rdbSelect1.AutoSize = True
        Me.rdbSelect1.Checked = True
        Me.rdbSelect1.Font = New System.Drawing.Font("Meiryo UI", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.rdbSelect1.Location = New System.Drawing.Point(12, 81)
        Me.rdbSelect1.Name = "rdbSelect1"
        Me.rdbSelect1.Size = New System.Drawing.Size(64, 18)
        Me.rdbSelect1.TabIndex = 2
        Me.rdbSelect1.TabStop = True
        Me.rdbSelect1.Text = "認証なし"
        Me.rdbSelect1.UseVisualStyleBackColor = True
        '
        'grpBoxSMTP82
        '
        Me.grpBoxSMTP82.Controls.Add(Me.txtSecurityPass)
        Me.grpBoxSMTP82.Controls.Add(Me.lblFix63)
        Me.grpBoxSMTP82.Controls.Add(Me.cmbSelAttestation)
        Me.grpBoxSMTP82.Controls.Add(Me.lblFix64)
        Me.grpBoxSMTP82.Controls.Add(Me.txtSecurityUser)
        Me.grpBoxSMTP82.Controls.Add(Me.lblFix62)
        Me.grpBoxSMTP82.Enabled = False
        Me.grpBoxSMTP82.Font = New System.Drawing.Font("Meiryo UI", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.grpBoxSMTP82.Location = New System.Drawing.Point(136, 66)
        Me.grpBoxSMTP82.Name = "grpBoxSMTP82"
        Me.grpBoxSMTP82.Size = New System.Drawing.Size(385, 98)
        Me.grpBoxSMTP82.TabIndex = 5
        Me.grpBoxSMTP82.TabStop = False
        Me.grpBoxSMTP82.Text = " SMTP"
        '
        'txtSecurityPass
        '
        Me.txtSecurityPass.BackColor = System.Drawing.Color.White
        Me.txtSecurityPass.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.txtSecurityPass.Font = New System.Drawing.Font("Meiryo UI", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.txtSecurityPass.Location = New System.Drawing.Point(85, 41)
        Me.txtSecurityPass.MaxLength = 256
        Me.txtSecurityPass.Name = "txtSecurityPass"
        Me.txtSecurityPass.PasswordChar = Global.Microsoft.VisualBasic.ChrW(42)
        Me.txtSecurityPass.Size = New System.Drawing.Size(227, 21)
        Me.txtSecurityPass.TabIndex = 2
        '
        'lblFix63
        '
        Me.lblFix63.AutoSize = True
        Me.lblFix63.Font = New System.Drawing.Font("Meiryo UI", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lblFix63.Location = New System.Drawing.Point(7, 44)
        Me.lblFix63.Name = "lblFix63"
        Me.lblFix63.Size = New System.Drawing.Size(49, 14)
        Me.lblFix63.TabIndex = 7
        Me.lblFix63.Text = "パスワード"
        '
        'cmbSelAttestation
        '
        Me.cmbSelAttestation.Font = New System.Drawing.Font("Meiryo UI", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.cmbSelAttestation.FormattingEnabled = True
        Me.cmbSelAttestation.Items.AddRange(New Object() {"なし", "STARTTLS", "SSL/TLS"})
        Me.cmbSelAttestation.Location = New System.Drawing.Point(85, 66)
        Me.cmbSelAttestation.Name = "cmbSelAttestation"
        Me.cmbSelAttestation.Size = New System.Drawing.Size(123, 22)
        Me.cmbSelAttestation.TabIndex = 4
        '
        'lblFix64
        '
        Me.lblFix64.AutoSize = True
        Me.lblFix64.Font = New System.Drawing.Font("Meiryo UI", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lblFix64.Location = New System.Drawing.Point(13, 70)
        Me.lblFix64.Name = "lblFix64"
        Me.lblFix64.Size = New System.Drawing.Size(60, 14)
        Me.lblFix64.TabIndex = 5
        Me.lblFix64.Text = "接続の保護"
        '
        'txtSecurityUser
        '
        Me.txtSecurityUser.BackColor = System.Drawing.Color.White
        Me.txtSecurityUser.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.txtSecurityUser.Font = New System.Drawing.Font("Meiryo UI", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.txtSecurityUser.Location = New System.Drawing.Point(85, 15)
        Me.txtSecurityUser.MaxLength = 256
        Me.txtSecurityUser.Name = "txtSecurityUser"
        Me.txtSecurityUser.Size = New System.Drawing.Size(227, 21)
        Me.txtSecurityUser.TabIndex = 1
        '
        'lblFix62
        '
        Me.lblFix62.AutoSize = True
        Me.lblFix62.Font = New System.Drawing.Font("Meiryo UI", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lblFix62.Location = New System.Drawing.Point(7, 19)
        Me.lblFix62.Name = "lblFix62"
        Me.lblFix62.Size = New System.Drawing.Size(45, 14)
        Me.lblFix62.TabIndex = 1
        Me.lblFix62.Text = "ユーザ名"
        '
        'grpBoxSMTP11
        '
        Me.grpBoxSMTP11.Controls.Add(Me.txtServerPort)
        Me.grpBoxSMTP11.Controls.Add(Me.txtServerName)
        Me.grpBoxSMTP11.Controls.Add(Me.lblFix61)
        Me.grpBoxSMTP11.Controls.Add(Me.lblFix60)
        Me.grpBoxSMTP11.Font = New System.Drawing.Font("Meiryo UI", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.grpBoxSMTP11.Location = New System.Drawing.Point(12, 18)
        Me.grpBoxSMTP11.Name = "grpBoxSMTP11"
        Me.grpBoxSMTP11.Size = New System.Drawing.Size(509, 46)
        Me.grpBoxSMTP11.TabIndex = 1
        Me.grpBoxSMTP11.TabStop = False
        Me.grpBoxSMTP11.Text = "設定"
        '
        'txtServerPort
        '
        Me.txtServerPort.BackColor = System.Drawing.Color.White
        Me.txtServerPort.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.txtServerPort.Font = New System.Drawing.Font("Meiryo UI", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.txtServerPort.ImeMode = System.Windows.Forms.ImeMode.Off
        Me.txtServerPort.Location = New System.Drawing.Point(399, 15)
        Me.txtServerPort.MaxLength = 5
        Me.txtServerPort.Name = "txtServerPort"
        Me.txtServerPort.Size = New System.Drawing.Size(64, 21)
        Me.txtServerPort.TabIndex = 1
        Me.txtServerPort.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'txtServerName
        '
        Me.txtServerName.BackColor = System.Drawing.Color.White
        Me.txtServerName.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.txtServerName.Font = New System.Drawing.Font("Meiryo UI", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.txtServerName.Location = New System.Drawing.Point(71, 15)
        Me.txtServerName.MaxLength = 256
        Me.txtServerName.Name = "txtServerName"
        Me.txtServerName.Size = New System.Drawing.Size(230, 21)
        Me.txtServerName.TabIndex = 0
        '
        'lblFix61
        '
        Me.lblFix61.AutoSize = True
        Me.lblFix61.Font = New System.Drawing.Font("Meiryo UI", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lblFix61.Location = New System.Drawing.Point(322, 18)
        Me.lblFix61.Name = "lblFix61"
        Me.lblFix61.Size = New System.Drawing.Size(55, 14)
        Me.lblFix61.TabIndex = 1
        Me.lblFix61.Text = "ポート番号"
        '
        'lblFix60
        '
        Me.lblFix60.AutoSize = True
        Me.lblFix60.Font = New System.Drawing.Font("Meiryo UI", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lblFix60.Location = New System.Drawing.Point(13, 18)
        Me.lblFix60.Name = "lblFix60"
        Me.lblFix60.Size = New System.Drawing.Size(34, 14)
        Me.lblFix60.TabIndex = 0
        Me.lblFix60.Text = "サーバ"
        '
        'grpBoxSendMail
        '
        Me.grpBoxSendMail.Controls.Add(Me.cmbSendMM)
        Me.grpBoxSendMail.Controls.Add(Me.lblFix614)
        Me.grpBoxSendMail.Controls.Add(Me.cmbSendHH)
        Me.grpBoxSendMail.Controls.Add(Me.lblFix613)
        Me.grpBoxSendMail.Controls.Add(Me.rdbReport3)
        Me.grpBoxSendMail.Controls.Add(Me.rdbReport2)
        Me.grpBoxSendMail.Controls.Add(Me.rdbReport1)
        Me.grpBoxSendMail.Font = New System.Drawing.Font("Meiryo UI", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.grpBoxSendMail.Location = New System.Drawing.Point(21, 56)
        Me.grpBoxSendMail.Name = "grpBoxSendMail"
        Me.grpBoxSendMail.Size = New System.Drawing.Size(269, 157)
        Me.grpBoxSendMail.TabIndex = 9
        Me.grpBoxSendMail.TabStop = False
        Me.grpBoxSendMail.Text = "メール通知設定"
        '
        'cmbSendMM
        '
        Me.cmbSendMM.BackColor = System.Drawing.Color.FromArgb(CType(CType(237, Byte), Integer), CType(CType(242, Byte), Integer), CType(CType(245, Byte), Integer))
        Me.cmbSendMM.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbSendMM.Font = New System.Drawing.Font("Meiryo UI", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.cmbSendMM.FormattingEnabled = True
        Me.cmbSendMM.Items.AddRange(New Object() {"00", "10", "20", "30", "40", "50"})
        Me.cmbSendMM.Location = New System.Drawing.Point(179, 117)
        Me.cmbSendMM.Name = "cmbSendMM"
        Me.cmbSendMM.Size = New System.Drawing.Size(50, 22)
        Me.cmbSendMM.TabIndex = 24
        '
        'lblFix614
        '
        Me.lblFix614.AutoSize = True
        Me.lblFix614.Font = New System.Drawing.Font("Meiryo UI", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lblFix614.Location = New System.Drawing.Point(160, 120)
        Me.lblFix614.Name = "lblFix614"
        Me.lblFix614.Size = New System.Drawing.Size(18, 14)
        Me.lblFix614.TabIndex = 23
        Me.lblFix614.Text = "："
        '
        'cmbSendHH
        '
        Me.cmbSendHH.BackColor = System.Drawing.Color.FromArgb(CType(CType(237, Byte), Integer), CType(CType(242, Byte), Integer), CType(CType(245, Byte), Integer))
        Me.cmbSendHH.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbSendHH.Font = New System.Drawing.Font("Meiryo UI", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.cmbSendHH.FormattingEnabled = True
        Me.cmbSendHH.Items.AddRange(New Object() {"00", "01", "02", "03", "04", "05", "06", "07", "08", "09", "10", "11", "12", "13", "14", "15", "16", "17", "18", "19", "20", "21", "22", "23"})
        Me.cmbSendHH.Location = New System.Drawing.Point(109, 117)
        Me.cmbSendHH.Name = "cmbSendHH"
        Me.cmbSendHH.Size = New System.Drawing.Size(50, 22)
        Me.cmbSendHH.TabIndex = 22
        '
        'lblFix613
        '
        Me.lblFix613.AutoSize = True
        Me.lblFix613.Font = New System.Drawing.Font("Meiryo UI", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lblFix613.Location = New System.Drawing.Point(43, 122)
        Me.lblFix613.Name = "lblFix613"
        Me.lblFix613.Size = New System.Drawing.Size(51, 14)
        Me.lblFix613.TabIndex = 21
        Me.lblFix613.Text = "送信時刻"
        '
        'rdbReport3
        '
        Me.rdbReport3.AutoSize = True
        Me.rdbReport3.Font = New System.Drawing.Font("Meiryo UI", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.rdbReport3.Location = New System.Drawing.Point(17, 80)
        Me.rdbReport3.Name = "rdbReport3"
        Me.rdbReport3.Size = New System.Drawing.Size(130, 18)
        Me.rdbReport3.TabIndex = 2
        Me.rdbReport3.Text = "レポートを送信しません。"
        Me.rdbReport3.UseVisualStyleBackColor = True
        '
        'rdbReport2
        '
        Me.rdbReport2.AutoSize = True
        Me.rdbReport2.Font = New System.Drawing.Font("Meiryo UI", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.rdbReport2.Location = New System.Drawing.Point(17, 54)
        Me.rdbReport2.Name = "rdbReport2"
        Me.rdbReport2.Size = New System.Drawing.Size(207, 18)
        Me.rdbReport2.TabIndex = 1
        Me.rdbReport2.Text = "異常があった日のみレポートを送信します。"
        Me.rdbReport2.UseVisualStyleBackColor = True
        '
        'rdbReport1
        '
        Me.rdbReport1.AutoSize = True
        Me.rdbReport1.Checked = True
        Me.rdbReport1.Font = New System.Drawing.Font("Meiryo UI", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.rdbReport1.Location = New System.Drawing.Point(17, 28)
        Me.rdbReport1.Name = "rdbReport1"
        Me.rdbReport1.Size = New System.Drawing.Size(143, 18)
        Me.rdbReport1.TabIndex = 0
        Me.rdbReport1.TabStop = True
        Me.rdbReport1.Text = "毎日レポートを送信します。"
        Me.rdbReport1.UseVisualStyleBackColor = True
        '
        'grpBoxMail
        '
        Me.grpBoxMail.Controls.Add(Me.txtAddrSend)
        Me.grpBoxMail.Controls.Add(Me.lblFix69)
        Me.grpBoxMail.Controls.Add(Me.txtAddrRecv3)
        Me.grpBoxMail.Controls.Add(Me.lblFix612)
        Me.grpBoxMail.Controls.Add(Me.txtAddrRecv2)
        Me.grpBoxMail.Controls.Add(Me.lblFix611)
        Me.grpBoxMail.Controls.Add(Me.txtAddrRecv1)
        Me.grpBoxMail.Controls.Add(Me.lblFix610)
        Me.grpBoxMail.Font = New System.Drawing.Font("Meiryo UI", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.grpBoxMail.Location = New System.Drawing.Point(305, 56)
        Me.grpBoxMail.Name = "grpBoxMail"
        Me.grpBoxMail.Size = New System.Drawing.Size(257, 157)
        Me.grpBoxMail.TabIndex = 10
        Me.grpBoxMail.TabStop = False
        Me.grpBoxMail.Text = "メールアドレス設定"
        '
        'txtAddrSend
        '
        Me.txtAddrSend.BackColor = System.Drawing.Color.White
        Me.txtAddrSend.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.txtAddrSend.Font = New System.Drawing.Font("Meiryo UI", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.txtAddrSend.Location = New System.Drawing.Point(61, 31)
        Me.txtAddrSend.MaxLength = 256
        Me.txtAddrSend.Name = "txtAddrSend"
        Me.txtAddrSend.Size = New System.Drawing.Size(180, 21)
        Me.txtAddrSend.TabIndex = 0
        '
        'lblFix69
        '
        Me.lblFix69.AutoSize = True
        Me.lblFix69.Font = New System.Drawing.Font("Meiryo UI", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lblFix69.Location = New System.Drawing.Point(10, 34)
        Me.lblFix69.Name = "lblFix69"
        Me.lblFix69.Size = New System.Drawing.Size(40, 14)
        Me.lblFix69.TabIndex = 16
        Me.lblFix69.Text = "送信者"
        '
        'txtAddrRecv3
        '
        Me.txtAddrRecv3.BackColor = System.Drawing.Color.White
        Me.txtAddrRecv3.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.txtAddrRecv3.Font = New System.Drawing.Font("Meiryo UI", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.txtAddrRecv3.Location = New System.Drawing.Point(61, 112)
        Me.txtAddrRecv3.MaxLength = 256
        Me.txtAddrRecv3.Name = "txtAddrRecv3"
        Me.txtAddrRecv3.Size = New System.Drawing.Size(180, 21)
        Me.txtAddrRecv3.TabIndex = 5
        '
        'lblFix612
        '
        Me.lblFix612.AutoSize = True
        Me.lblFix612.Font = New System.Drawing.Font("Meiryo UI", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lblFix612.Location = New System.Drawing.Point(10, 115)
        Me.lblFix612.Name = "lblFix612"
        Me.lblFix612.Size = New System.Drawing.Size(40, 14)
        Me.lblFix612.TabIndex = 14
        Me.lblFix612.Text = "宛先３"
        '
        'txtAddrRecv2
        '
        Me.txtAddrRecv2.BackColor = System.Drawing.Color.White
        Me.txtAddrRecv2.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.txtAddrRecv2.Font = New System.Drawing.Font("Meiryo UI", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.txtAddrRecv2.Location = New System.Drawing.Point(61, 86)
        Me.txtAddrRecv2.MaxLength = 256
        Me.txtAddrRecv2.Name = "txtAddrRecv2"
        Me.txtAddrRecv2.Size = New System.Drawing.Size(180, 21)
        Me.txtAddrRecv2.TabIndex = 3
        '
        'lblFix611
        '
        Me.lblFix611.AutoSize = True
        Me.lblFix611.Font = New System.Drawing.Font("Meiryo UI", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lblFix611.Location = New System.Drawing.Point(10, 89)
        Me.lblFix611.Name = "lblFix611"
        Me.lblFix611.Size = New System.Drawing.Size(40, 14)
        Me.lblFix611.TabIndex = 12
        Me.lblFix611.Text = "宛先２"
        '
        'txtAddrRecv1
        '
        Me.txtAddrRecv1.BackColor = System.Drawing.Color.White
        Me.txtAddrRecv1.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.txtAddrRecv1.Font = New System.Drawing.Font("Meiryo UI", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.txtAddrRecv1.Location = New System.Drawing.Point(61, 60)
        Me.txtAddrRecv1.MaxLength = 256
        Me.txtAddrRecv1.Name = "txtAddrRecv1"
        Me.txtAddrRecv1.Size = New System.Drawing.Size(180, 21)
        Me.txtAddrRecv1.TabIndex = 1
        '
        'lblFix610
        '
        Me.lblFix610.AutoSize = True
        Me.lblFix610.Font = New System.Drawing.Font("Meiryo UI", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lblFix610.Location = New System.Drawing.Point(10, 63)
        Me.lblFix610.Name = "lblFix610"
        Me.lblFix610.Size = New System.Drawing.Size(40, 14)
        Me.lblFix610.TabIndex = 10
        Me.lblFix610.Text = "宛先１"
        '
        'ManagedPanel1
        '
        Me.ManagedPanel1.BackColor = System.Drawing.Color.White
        Me.ManagedPanel1.BackgroundImage = CType(resources.GetObject("ManagedPanel1.BackgroundImage"), System.Drawing.Image)
        Me.ManagedPanel1.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Zoom
        Me.ManagedPanel1.Controls.Add(Me.lblFirst)
        Me.ManagedPanel1.Controls.Add(Me.Panel9)
        Me.ManagedPanel1.Location = New System.Drawing.Point(0, 0)
        Me.ManagedPanel1.Name = "ManagedPanel1"
        Me.ManagedPanel1.Size = New System.Drawing.Size(0, 0)
        Me.ManagedPanel1.Text = "ManagedPanel1"
        '
        'lblFirst
        '
        Me.lblFirst.AutoSize = True
        Me.lblFirst.BackColor = System.Drawing.Color.Transparent
        Me.lblFirst.Font = New System.Drawing.Font("Meiryo UI", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lblFirst.Location = New System.Drawing.Point(137, 486)
        Me.lblFirst.Name = "lblFirst"
        Me.lblFirst.Size = New System.Drawing.Size(299, 20)
        Me.lblFirst.TabIndex = 83
        Me.lblFirst.Text = "続行するには、［次へ］をクリックしてください。"
        '
        'Panel9
        '
        Me.Panel9.BackColor = System.Drawing.Color.FromArgb(CType(CType(237, Byte), Integer), CType(CType(242, Byte), Integer), CType(CType(245, Byte), Integer))
        Me.Panel9.Controls.Add(Me.Label5)
        Me.Panel9.Dock = System.Windows.Forms.DockStyle.Top
        Me.Panel9.Font = New System.Drawing.Font("Meiryo UI", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Panel9.Location = New System.Drawing.Point(0, 0)
        Me.Panel9.Name = "Panel9"
        Me.Panel9.Size = New System.Drawing.Size(0, 44)
        Me.Panel9.TabIndex = 32
        '
        'Label5
        '
        Me.Label5.BackColor = System.Drawing.Color.Transparent
        Me.Label5.Font = New System.Drawing.Font("Meiryo UI", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Label5.Location = New System.Drawing.Point(173, 10)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(203, 26)
        Me.Label5.TabIndex = 31
        Me.Label5.Text = "ようこそ"
        Me.Label5.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'ManagedPanel7
        '
        Me.ManagedPanel7.BackColor = System.Drawing.Color.White
        Me.ManagedPanel7.Controls.Add(Me.Panel8)
        Me.ManagedPanel7.Controls.Add(Me.lblDisp78)
        Me.ManagedPanel7.Controls.Add(Me.lblMsgL10)
        Me.ManagedPanel7.Controls.Add(Me.lblDisp77)
        Me.ManagedPanel7.Controls.Add(Me.listBoxSave)
        Me.ManagedPanel7.Controls.Add(Me.lblMsg72)
        Me.ManagedPanel7.Controls.Add(Me.lblDisp76)
        Me.ManagedPanel7.Controls.Add(Me.lblMsg76)
        Me.ManagedPanel7.Controls.Add(Me.lblDisp75)
        Me.ManagedPanel7.Controls.Add(Me.lblMsg75)
        Me.ManagedPanel7.Controls.Add(Me.lblDisp74)
        Me.ManagedPanel7.Controls.Add(Me.lblMsg74)
        Me.ManagedPanel7.Controls.Add(Me.lblDisp73)
        Me.ManagedPanel7.Controls.Add(Me.lblMsg73)
        Me.ManagedPanel7.Controls.Add(Me.lblDisp71)
        Me.ManagedPanel7.Controls.Add(Me.lblMsg71)
        Me.ManagedPanel7.Controls.Add(Me.lblMsg7E1)
        Me.ManagedPanel7.Controls.Add(Me.lblMsg70)
        Me.ManagedPanel7.Location = New System.Drawing.Point(0, 0)
        Me.ManagedPanel7.Name = "ManagedPanel7"
        Me.ManagedPanel7.Size = New System.Drawing.Size(601, 544)
        Me.ManagedPanel7.Text = "ManagedPanel7"
        '
        'Panel8
        '
        Me.Panel8.BackColor = System.Drawing.Color.FromArgb(CType(CType(237, Byte), Integer), CType(CType(242, Byte), Integer), CType(CType(245, Byte), Integer))
        Me.Panel8.Controls.Add(Me.Label4)
        Me.Panel8.Dock = System.Windows.Forms.DockStyle.Top
        Me.Panel8.Location = New System.Drawing.Point(0, 0)
        Me.Panel8.Name = "Panel8"
        Me.Panel8.Size = New System.Drawing.Size(601, 44)
        Me.Panel8.TabIndex = 89
        '
        'Label4
        '
        Me.Label4.BackColor = System.Drawing.Color.Transparent
        Me.Label4.Font = New System.Drawing.Font("Meiryo UI", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Label4.Location = New System.Drawing.Point(173, 10)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(203, 26)
        Me.Label4.TabIndex = 31
        Me.Label4.Text = "設定の確認と完了"
        Me.Label4.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblDisp78
        '
        Me.lblDisp78.AutoSize = True
        Me.lblDisp78.BackColor = System.Drawing.Color.Transparent
        Me.lblDisp78.Font = New System.Drawing.Font("Meiryo UI", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lblDisp78.ForeColor = System.Drawing.SystemColors.Highlight
        Me.lblDisp78.Location = New System.Drawing.Point(179, 410)
        Me.lblDisp78.Name = "lblDisp78"
        Me.lblDisp78.Size = New System.Drawing.Size(111, 17)
        Me.lblDisp78.TabIndex = 60
        Me.lblDisp78.Text = "毎日レポートを送信"
        '
        'lblMsgL10
        '
        Me.lblMsgL10.AutoSize = True
        Me.lblMsgL10.Font = New System.Drawing.Font("Meiryo UI", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lblMsgL10.Location = New System.Drawing.Point(48, 410)
        Me.lblMsgL10.Name = "lblMsgL10"
        Me.lblMsgL10.Size = New System.Drawing.Size(80, 17)
        Me.lblMsgL10.TabIndex = 59
        Me.lblMsgL10.Text = "レポートメール"
        '
        'lblDisp77
        '
        Me.lblDisp77.AutoSize = True
        Me.lblDisp77.BackColor = System.Drawing.Color.Transparent
        Me.lblDisp77.Font = New System.Drawing.Font("Meiryo UI", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lblDisp77.ForeColor = System.Drawing.SystemColors.Highlight
        Me.lblDisp77.Location = New System.Drawing.Point(179, 380)
        Me.lblDisp77.Name = "lblDisp77"
        Me.lblDisp77.Size = New System.Drawing.Size(165, 17)
        Me.lblDisp77.TabIndex = 58
        Me.lblDisp77.Text = "バックアップ先からは削除しない"
        '
        'listBoxSave
        '
        Me.listBoxSave.BackColor = System.Drawing.Color.White
        Me.listBoxSave.Font = New System.Drawing.Font("Meiryo UI", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.listBoxSave.ForeColor = System.Drawing.SystemColors.Highlight
        Me.listBoxSave.FormattingEnabled = True
        Me.listBoxSave.ItemHeight = 17
        Me.listBoxSave.Location = New System.Drawing.Point(176, 122)
        Me.listBoxSave.Name = "listBoxSave"
        Me.listBoxSave.Size = New System.Drawing.Size(252, 72)
        Me.listBoxSave.TabIndex = 52
        '
        'lblMsg72
        '
        Me.lblMsg72.AutoSize = True
        Me.lblMsg72.Font = New System.Drawing.Font("Meiryo UI", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lblMsg72.Location = New System.Drawing.Point(48, 122)
        Me.lblMsg72.Name = "lblMsg72"
        Me.lblMsg72.Size = New System.Drawing.Size(77, 17)
        Me.lblMsg72.TabIndex = 51
        Me.lblMsg72.Text = "バックアップ元"
        '
        'lblDisp76
        '
        Me.lblDisp76.AutoSize = True
        Me.lblDisp76.BackColor = System.Drawing.Color.Transparent
        Me.lblDisp76.Font = New System.Drawing.Font("Meiryo UI", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lblDisp76.ForeColor = System.Drawing.SystemColors.Highlight
        Me.lblDisp76.Location = New System.Drawing.Point(179, 356)
        Me.lblDisp76.Name = "lblDisp76"
        Me.lblDisp76.Size = New System.Drawing.Size(165, 17)
        Me.lblDisp76.TabIndex = 48
        Me.lblDisp76.Text = "バックアップ先からは削除しない"
        '
        'lblMsg76
        '
        Me.lblMsg76.AutoSize = True
        Me.lblMsg76.Font = New System.Drawing.Font("Meiryo UI", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lblMsg76.Location = New System.Drawing.Point(48, 356)
        Me.lblMsg76.Name = "lblMsg76"
        Me.lblMsg76.Size = New System.Drawing.Size(38, 17)
        Me.lblMsg76.TabIndex = 47
        Me.lblMsg76.Text = "モード"
        '
        'lblDisp75
        '
        Me.lblDisp75.AutoSize = True
        Me.lblDisp75.BackColor = System.Drawing.Color.Transparent
        Me.lblDisp75.Font = New System.Drawing.Font("Meiryo UI", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lblDisp75.ForeColor = System.Drawing.SystemColors.Highlight
        Me.lblDisp75.Location = New System.Drawing.Point(179, 329)
        Me.lblDisp75.Name = "lblDisp75"
        Me.lblDisp75.Size = New System.Drawing.Size(105, 17)
        Me.lblDisp75.TabIndex = 46
        Me.lblDisp75.Text = "保存する (3世代)"
        '
        'lblMsg75
        '
        Me.lblMsg75.AutoSize = True
        Me.lblMsg75.Font = New System.Drawing.Font("Meiryo UI", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lblMsg75.Location = New System.Drawing.Point(48, 329)
        Me.lblMsg75.Name = "lblMsg75"
        Me.lblMsg75.Size = New System.Drawing.Size(60, 17)
        Me.lblMsg75.TabIndex = 45
        Me.lblMsg75.Text = "世代保存"
        '
        'lblDisp74
        '
        Me.lblDisp74.AutoSize = True
        Me.lblDisp74.BackColor = System.Drawing.Color.Transparent
        Me.lblDisp74.Font = New System.Drawing.Font("Meiryo UI", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lblDisp74.ForeColor = System.Drawing.SystemColors.Highlight
        Me.lblDisp74.Location = New System.Drawing.Point(179, 302)
        Me.lblDisp74.Name = "lblDisp74"
        Me.lblDisp74.Size = New System.Drawing.Size(78, 17)
        Me.lblDisp74.TabIndex = 44
        Me.lblDisp74.Text = "暗号化しない"
        '
        'lblMsg74
        '
        Me.lblMsg74.AutoSize = True
        Me.lblMsg74.Font = New System.Drawing.Font("Meiryo UI", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lblMsg74.Location = New System.Drawing.Point(48, 302)
        Me.lblMsg74.Name = "lblMsg74"
        Me.lblMsg74.Size = New System.Drawing.Size(47, 17)
        Me.lblMsg74.TabIndex = 43
        Me.lblMsg74.Text = "暗号化"
        '
        'lblDisp73
        '
        Me.lblDisp73.AutoSize = True
        Me.lblDisp73.BackColor = System.Drawing.Color.Transparent
        Me.lblDisp73.Font = New System.Drawing.Font("Meiryo UI", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lblDisp73.ForeColor = System.Drawing.SystemColors.Highlight
        Me.lblDisp73.Location = New System.Drawing.Point(179, 275)
        Me.lblDisp73.Name = "lblDisp73"
        Me.lblDisp73.Size = New System.Drawing.Size(65, 17)
        Me.lblDisp73.TabIndex = 42
        Me.lblDisp73.Text = "圧縮しない"
        '
        'lblMsg73
        '
        Me.lblMsg73.AutoSize = True
        Me.lblMsg73.Font = New System.Drawing.Font("Meiryo UI", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lblMsg73.Location = New System.Drawing.Point(48, 275)
        Me.lblMsg73.Name = "lblMsg73"
        Me.lblMsg73.Size = New System.Drawing.Size(34, 17)
        Me.lblMsg73.TabIndex = 41
        Me.lblMsg73.Text = "圧縮"
        '
        'lblDisp71
        '
        Me.lblDisp71.AutoSize = True
        Me.lblDisp71.BackColor = System.Drawing.Color.Transparent
        Me.lblDisp71.Font = New System.Drawing.Font("Meiryo UI", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lblDisp71.ForeColor = System.Drawing.SystemColors.Highlight
        Me.lblDisp71.Location = New System.Drawing.Point(179, 226)
        Me.lblDisp71.Name = "lblDisp71"
        Me.lblDisp71.Size = New System.Drawing.Size(182, 17)
        Me.lblDisp71.TabIndex = 31
        Me.lblDisp71.Text = "設定したメディア名が表示されます"
        '
        'lblMsg71
        '
        Me.lblMsg71.AutoSize = True
        Me.lblMsg71.Font = New System.Drawing.Font("Meiryo UI", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lblMsg71.Location = New System.Drawing.Point(48, 226)
        Me.lblMsg71.Name = "lblMsg71"
        Me.lblMsg71.Size = New System.Drawing.Size(77, 17)
        Me.lblMsg71.TabIndex = 30
        Me.lblMsg71.Text = "バックアップ先"
        '
        'lblMsg7E1
        '
        Me.lblMsg7E1.AutoSize = True
        Me.lblMsg7E1.Font = New System.Drawing.Font("Meiryo UI", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lblMsg7E1.Location = New System.Drawing.Point(48, 463)
        Me.lblMsg7E1.Name = "lblMsg7E1"
        Me.lblMsg7E1.Size = New System.Drawing.Size(303, 19)
        Me.lblMsg7E1.TabIndex = 29
        Me.lblMsg7E1.Text = "以上の内容でよろしければ保存をクリックして下さい"
        '
        'lblMsg70
        '
        Me.lblMsg70.AutoSize = True
        Me.lblMsg70.Font = New System.Drawing.Font("Meiryo UI", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lblMsg70.Location = New System.Drawing.Point(48, 80)
        Me.lblMsg70.Name = "lblMsg70"
        Me.lblMsg70.Size = New System.Drawing.Size(163, 20)
        Me.lblMsg70.TabIndex = 28
        Me.lblMsg70.Text = "設定の確認をして下さい"
        '
        'btnFinish
        '
        Me.btnFinish.BackColor = System.Drawing.Color.FromArgb(CType(CType(75, Byte), Integer), CType(CType(129, Byte), Integer), CType(CType(153, Byte), Integer))
        Me.btnFinish.DisabledForeColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
        Me.btnFinish.FlatStyle = GrapeCity.Win.Common.FlatStyleEx.Flat
        Me.btnFinish.ForeColor = System.Drawing.Color.White
        Me.btnFinish.Location = New System.Drawing.Point(416, 7)
        Me.btnFinish.Name = "btnFinish"
        Me.btnFinish.Size = New System.Drawing.Size(110, 30)
        Me.btnFinish.TabIndex = 28
        Me.btnFinish.Text = "完了"
        Me.btnFinish.UseVisualStyleBackColor = False
        Me.btnFinish.Visible = False
        '
        'btnNext
        '
        Me.btnNext.BackColor = System.Drawing.Color.FromArgb(CType(CType(75, Byte), Integer), CType(CType(129, Byte), Integer), CType(CType(153, Byte), Integer))
        Me.btnNext.DisabledForeColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
        Me.btnNext.FlatStyle = GrapeCity.Win.Common.FlatStyleEx.Flat
        Me.btnNext.ForeColor = System.Drawing.Color.White
        Me.btnNext.Location = New System.Drawing.Point(303, 7)
        Me.btnNext.Name = "btnNext"
        Me.btnNext.Size = New System.Drawing.Size(110, 30)
        Me.btnNext.TabIndex = 27
        Me.btnNext.Text = "次へ"
        Me.btnNext.UseVisualStyleBackColor = False
        '
        'btnPrev
        '
        Me.btnPrev.BackColor = System.Drawing.Color.FromArgb(CType(CType(75, Byte), Integer), CType(CType(129, Byte), Integer), CType(CType(153, Byte), Integer))
        Me.btnPrev.DisabledForeColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
        Me.btnPrev.Enabled = False
        Me.btnPrev.FlatStyle = GrapeCity.Win.Common.FlatStyleEx.Flat
        Me.btnPrev.ForeColor = System.Drawing.Color.White
        Me.btnPrev.Location = New System.Drawing.Point(190, 7)
        Me.btnPrev.Name = "btnPrev"
        Me.btnPrev.Size = New System.Drawing.Size(110, 30)
        Me.btnPrev.TabIndex = 26
        Me.btnPrev.Text = "戻る"
        Me.btnPrev.UseVisualStyleBackColor = False
        '
        'ImageListForTreeView
        '
        Me.ImageListForTreeView.ImageStream = CType(resources.GetObject("ImageListForTreeView.ImageStream"), System.Windows.Forms.ImageListStreamer)
        Me.ImageListForTreeView.TransparentColor = System.Drawing.Color.Transparent
        Me.ImageListForTreeView.Images.SetKeyName(0, "Computer.ico")
        Me.ImageListForTreeView.Images.SetKeyName(1, "Desktop.ico")
        Me.ImageListForTreeView.Images.SetKeyName(2, "My Documents.ico")
        Me.ImageListForTreeView.Images.SetKeyName(3, "Music.ico")
        Me.ImageListForTreeView.Images.SetKeyName(4, "Pictures.ico")
        Me.ImageListForTreeView.Images.SetKeyName(5, "Movies.ico")
        Me.ImageListForTreeView.Images.SetKeyName(6, "Mail.ico")
        Me.ImageListForTreeView.Images.SetKeyName(7, "Internet.ico")
        Me.ImageListForTreeView.Images.SetKeyName(8, "OpenFolder.ico")
        Me.ImageListForTreeView.Images.SetKeyName(9, "CloseFolder.ico")
        '
        'tmrWatch
        '
        Me.tmrWatch.Interval = 500
        '
        'PnlHead
        '
        Me.PnlHead.BackColor = System.Drawing.Color.FromArgb(CType(CType(129, Byte), Integer), CType(CType(167, Byte), Integer), CType(CType(184, Byte), Integer))
        Me.PnlHead.BackgroundImage = My.Resources.Resources.RI_airback2_hachimaki_Std
        Me.PnlHead.BackgroundImageLayout = System.Windows.Forms.ImageLayout.None
        Me.PnlHead.Dock = System.Windows.Forms.DockStyle.Top
        Me.PnlHead.Location = New System.Drawing.Point(0, 0)
        Me.PnlHead.Name = "PnlHead"
        Me.PnlHead.Size = New System.Drawing.Size(812, 48)
        Me.PnlHead.TabIndex = 97
        '
        'SetBackupFromEasy
        '
        Me.SetBackupFromEasy.Act = SetBackupFrom2.SetBackupFrom2.enmActMode.PC
        Me.SetBackupFromEasy.BackColor = System.Drawing.Color.FromArgb(CType(CType(237, Byte), Integer), CType(CType(242, Byte), Integer), CType(CType(245, Byte), Integer))
        Me.SetBackupFromEasy.Dock = System.Windows.Forms.DockStyle.Fill
        Me.SetBackupFromEasy.Font = New System.Drawing.Font("Meiryo UI", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.SetBackupFromEasy.Location = New System.Drawing.Point(0, 44)
        Me.SetBackupFromEasy.Margin = New System.Windows.Forms.Padding(4)
        Me.SetBackupFromEasy.Mode = SetBackupFrom2.SetBackupFrom2.enmScrMode.Easy
        Me.SetBackupFromEasy.Name = "SetBackupFromEasy"
        Me.SetBackupFromEasy.Size = New System.Drawing.Size(0, 0)
        Me.SetBackupFromEasy.TabIndex = 29
        '
        'frmFirstTime
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(96.0!, 96.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Dpi
        Me.BackColor = System.Drawing.Color.White
        Me.ClientSize = New System.Drawing.Size(812, 636)
        Me.Controls.Add(Me.SplitContainerMain)
        Me.Controls.Add(Me.PnlHead)
        Me.Font = New System.Drawing.Font("Meiryo UI", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmFirstTime"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Air Back 2 for PC [初回設定ウィザード] "
        Me.SplitContainerMain.Panel1.ResumeLayout(False)
        Me.SplitContainerMain.Panel2.ResumeLayout(False)
        Me.SplitContainerMain.ResumeLayout(False)
        Me.pnlProgress7.ResumeLayout(False)
        CType(Me.picBarVertical7, System.ComponentModel.ISupportInitialize).EndInit()
        Me.pnlProgress6.ResumeLayout(False)
        CType(Me.picBarVertical6, System.ComponentModel.ISupportInitialize).EndInit()
        Me.pnlProgress5.ResumeLayout(False)
        CType(Me.picBarVertical5, System.ComponentModel.ISupportInitialize).EndInit()
        Me.pnlProgress4.ResumeLayout(False)
        CType(Me.picBarVertical4, System.ComponentModel.ISupportInitialize).EndInit()
        Me.pnlProgress3.ResumeLayout(False)
        CType(Me.picBarVertical3, System.ComponentModel.ISupportInitialize).EndInit()
        Me.pnlProgress1.ResumeLayout(False)
        CType(Me.picBarVertical1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.SplitContainerSub.Panel1.ResumeLayout(False)
        Me.SplitContainerSub.Panel2.ResumeLayout(False)
        Me.SplitContainerSub.ResumeLayout(False)
        Me.PanelManager.ResumeLayout(False)
        Me.ManagedPanel5.ResumeLayout(False)
        Me.ManagedPanel5.PerformLayout()
        CType(Me.picToolTipMode, System.ComponentModel.ISupportInitialize).EndInit()
        Me.Panel1.ResumeLayout(False)
        Me.PanelMode.ResumeLayout(False)
        Me.PanelMode.PerformLayout()
        CType(Me.numUpDwGeneration, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ManagedPanel3.ResumeLayout(False)
        Me.Panel6.ResumeLayout(False)
        Me.ManagedPanel4.ResumeLayout(False)
        Me.ManagedPanel4.PerformLayout()
        Me.PanelReferFolder.ResumeLayout(False)
        Me.PanelReferFolder.PerformLayout()
        Me.PanelHead.ResumeLayout(False)
        Me.PanelHead.PerformLayout()
        Me.ManagedPanel6.ResumeLayout(False)
        Me.Panel7.ResumeLayout(False)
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
        Me.ManagedPanel1.ResumeLayout(False)
        Me.ManagedPanel1.PerformLayout()
        Me.Panel9.ResumeLayout(False)
        Me.ManagedPanel7.ResumeLayout(False)
        Me.ManagedPanel7.PerformLayout()
        Me.Panel8.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub

End Class
