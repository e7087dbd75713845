Partial Class SetBackupFrom2
    Inherits System.Windows.Forms.UserControl

    'メモ: 以下のプロシージャはコンポーネント デザイナーで必要です。
    'コンポーネント デザイナーを使用して変更できます。  
    'コード エディターを使って変更しないでください。
    <System.Diagnostics.DebuggerStepThrough()>
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(SetBackupFrom2))
        Me.ImageListForCategory = New System.Windows.Forms.ImageList(Me.components)
        Me.ImageListForFolder = New System.Windows.Forms.ImageList(Me.components)
        Me.SplitContainerMain = New System.Windows.Forms.SplitContainer()
        Me.TabControlBackupFrom = New GrapeCity.Win.Containers.GcTabControl()
        Me.GcTabPage1 = New GrapeCity.Win.Containers.GcTabPage()
        Me.GcTabPage2 = New GrapeCity.Win.Containers.GcTabPage()
        Me.PanelSelectFolder = New System.Windows.Forms.Panel()
        Me.lblMsg41 = New System.Windows.Forms.Label()
        Me.btnReferFolder = New GrapeCity.Win.Buttons.GcButton()
        Me.txtFolder = New System.Windows.Forms.TextBox()
        Me.btnAddFolder = New GrapeCity.Win.Buttons.GcButton()
        Me.lblHead = New System.Windows.Forms.Label()
        Me.lblMsg = New System.Windows.Forms.Label()
        Me.PanelSetting = New System.Windows.Forms.Panel()
        Me.pnlDebug = New System.Windows.Forms.Panel()
        Me.lblDebug8 = New System.Windows.Forms.Label()
        Me.lblDebug7 = New System.Windows.Forms.Label()
        Me.lblDebug6 = New System.Windows.Forms.Label()
        Me.lblDebug5 = New System.Windows.Forms.Label()
        Me.lblDebug4 = New System.Windows.Forms.Label()
        Me.lblDebug3 = New System.Windows.Forms.Label()
        Me.lblDebug2 = New System.Windows.Forms.Label()
        Me.lblDebug1 = New System.Windows.Forms.Label()
        Me.PanelBase = New System.Windows.Forms.Panel()
        Me.lblRejectFile = New System.Windows.Forms.Label()
        Me.btnRejectFile = New GrapeCity.Win.Buttons.GcButton()
        Me.btnSubordination = New GrapeCity.Win.Buttons.GcButton()
        Me.grpBoxShell = New System.Windows.Forms.GroupBox()
        Me.txtPasswd = New System.Windows.Forms.TextBox()
        Me.lblFix6 = New System.Windows.Forms.Label()
        Me.txtShellAfter = New System.Windows.Forms.TextBox()
        Me.txtShellBefore = New System.Windows.Forms.TextBox()
        Me.lblFix4 = New System.Windows.Forms.Label()
        Me.btnLogin = New GrapeCity.Win.Buttons.GcButton()
        Me.txtAccount = New System.Windows.Forms.TextBox()
        Me.lblFix5 = New System.Windows.Forms.Label()
        Me.txtDomain = New System.Windows.Forms.TextBox()
        Me.lblFix3 = New System.Windows.Forms.Label()
        Me.lblFix2 = New System.Windows.Forms.Label()
        Me.lblFix1 = New System.Windows.Forms.Label()
        Me.btnReferAfter = New GrapeCity.Win.Buttons.GcButton()
        Me.btnReferBefore = New GrapeCity.Win.Buttons.GcButton()
        Me.grpBoxSaveDel = New System.Windows.Forms.GroupBox()
        Me.lblSaveGen = New System.Windows.Forms.Label()
        Me.chbLeaveGen = New System.Windows.Forms.CheckBox()
        Me.lblFix83 = New System.Windows.Forms.Label()
        Me.lblFix81 = New System.Windows.Forms.Label()
        Me.cmbDelMethod = New System.Windows.Forms.ComboBox()
        Me.lblFixGen = New System.Windows.Forms.Label()
        Me.numUpDwGeneration = New System.Windows.Forms.NumericUpDown()
        Me.cmbGeneration = New System.Windows.Forms.ComboBox()
        Me.grpBoxBackupMethod = New System.Windows.Forms.GroupBox()
        Me.lblPasswd = New System.Windows.Forms.Label()
        Me.btnPassword = New GrapeCity.Win.Buttons.GcButton()
        Me.chbVSS = New System.Windows.Forms.CheckBox()
        Me.chbEncryption = New System.Windows.Forms.CheckBox()
        Me.chbCompress = New System.Windows.Forms.CheckBox()
        Me.lblInterval = New System.Windows.Forms.Label()
        Me.numUpDownInterval = New System.Windows.Forms.NumericUpDown()
        Me.lblSchdule = New System.Windows.Forms.Label()
        Me.btnSchedule = New GrapeCity.Win.Buttons.GcButton()
        Me.cmbBackupMethod = New System.Windows.Forms.ComboBox()
        Me.TreeViewCategory = New TreeViewEx()
        Me.TreeViewFolder = New TreeViewEx()
        Me.SplitContainerMain.Panel1.SuspendLayout()
        Me.SplitContainerMain.Panel2.SuspendLayout()
        Me.SplitContainerMain.SuspendLayout()
        CType(Me.TabControlBackupFrom, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.TabControlBackupFrom.SuspendLayout()
        Me.GcTabPage1.SuspendLayout()
        Me.GcTabPage2.SuspendLayout()
        Me.PanelSelectFolder.SuspendLayout()
        Me.PanelSetting.SuspendLayout()
        Me.pnlDebug.SuspendLayout()
        Me.PanelBase.SuspendLayout()
        Me.grpBoxShell.SuspendLayout()
        Me.grpBoxSaveDel.SuspendLayout()
        CType(Me.numUpDwGeneration, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.grpBoxBackupMethod.SuspendLayout()
        CType(Me.numUpDownInterval, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'ImageListForCategory
        '
        Me.ImageListForCategory.ImageStream = CType(resources.GetObject("ImageListForCategory.ImageStream"), System.Windows.Forms.ImageListStreamer)
        Me.ImageListForCategory.TransparentColor = System.Drawing.Color.Transparent
        Me.ImageListForCategory.Images.SetKeyName(0, "Computer.ico")
        Me.ImageListForCategory.Images.SetKeyName(1, "desktop.ico")
        Me.ImageListForCategory.Images.SetKeyName(2, "document.ico")
        Me.ImageListForCategory.Images.SetKeyName(3, "music.ico")
        Me.ImageListForCategory.Images.SetKeyName(4, "picture.ico")
        Me.ImageListForCategory.Images.SetKeyName(5, "MyVideo.ico")
        Me.ImageListForCategory.Images.SetKeyName(6, "mail.ico")
        Me.ImageListForCategory.Images.SetKeyName(7, "internet.ico")
        '
        'ImageListForFolder
        '
        Me.ImageListForFolder.ImageStream = CType(resources.GetObject("ImageListForFolder.ImageStream"), System.Windows.Forms.ImageListStreamer)
        Me.ImageListForFolder.TransparentColor = System.Drawing.Color.Transparent
        Me.ImageListForFolder.Images.SetKeyName(0, "Computer.ico")
        Me.ImageListForFolder.Images.SetKeyName(1, "networks.ico")
        Me.ImageListForFolder.Images.SetKeyName(2, "hdd.ico")
        Me.ImageListForFolder.Images.SetKeyName(3, "usb.ico")
        Me.ImageListForFolder.Images.SetKeyName(4, "network_drive.ico")
        Me.ImageListForFolder.Images.SetKeyName(5, "CloseFolder.ico")
        Me.ImageListForFolder.Images.SetKeyName(6, "OpenFolder.ico")
        '
        'SplitContainerMain
        '
        Me.SplitContainerMain.BackColor = System.Drawing.Color.White
        Me.SplitContainerMain.Dock = System.Windows.Forms.DockStyle.Fill
        Me.SplitContainerMain.Location = New System.Drawing.Point(0, 0)
        Me.SplitContainerMain.MinimumSize = New System.Drawing.Size(540, 500)
        Me.SplitContainerMain.Name = "SplitContainerMain"
        '
        'SplitContainerMain.Panel1
        '
        Me.SplitContainerMain.Panel1.Controls.Add(Me.TabControlBackupFrom)
        Me.SplitContainerMain.Panel1.Controls.Add(Me.lblHead)
        Me.SplitContainerMain.Panel1MinSize = 300
        '
        'SplitContainerMain.Panel2
        '
        Me.SplitContainerMain.Panel2.Controls.Add(Me.lblMsg)
        Me.SplitContainerMain.Panel2.Controls.Add(Me.PanelSetting)
        Me.SplitContainerMain.Panel2MinSize = 200
        Me.SplitContainerMain.Size = New System.Drawing.Size(730, 510)
        Me.SplitContainerMain.SplitterDistance = 396
        Me.SplitContainerMain.SplitterWidth = 1
        Me.SplitContainerMain.TabIndex = 9
        '
        'TabControlBackupFrom
        '
        Me.TabControlBackupFrom.Appearance = CType(13, GrapeCity.Win.Containers.TabAppearance)
        Me.TabControlBackupFrom.Dock = System.Windows.Forms.DockStyle.Fill
        Me.TabControlBackupFrom.Flat = True
        Me.TabControlBackupFrom.Font = New System.Drawing.Font("Meiryo UI", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.TabControlBackupFrom.HotTrackEffect = CType(2, GrapeCity.Win.Containers.HotTrackEffect)
        Me.TabControlBackupFrom.Location = New System.Drawing.Point(0, 17)
        Me.TabControlBackupFrom.Name = "TabControlBackupFrom"
        Me.TabControlBackupFrom.NavigatorStyle = New GrapeCity.Win.Containers.NavigatorStyle(System.Drawing.Color.FromArgb(CType(CType(183, Byte), Integer), CType(CType(205, Byte), Integer), CType(CType(214, Byte), Integer)), System.Drawing.Color.White, CType(-1, GrapeCity.Win.Containers.VisualStyle), CType(81922, GrapeCity.Win.Containers.TabNavigatorType), New System.Drawing.Size(0, 0), "", "", "", "")
        Me.TabControlBackupFrom.OutLineColor = System.Drawing.Color.Transparent
        Me.TabControlBackupFrom.ShowFocus = False
        Me.TabControlBackupFrom.Size = New System.Drawing.Size(396, 493)
        Me.TabControlBackupFrom.TabIndex = 7
        Me.TabControlBackupFrom.TabPages.Add(Me.GcTabPage1)
        Me.TabControlBackupFrom.TabPages.Add(Me.GcTabPage2)
        Me.TabControlBackupFrom.TextOrientation = CType(1, GrapeCity.Win.Common.TextOrientation)
        Me.TabControlBackupFrom.TransparentBackground = True
        '
        'GcTabPage1
        '
        Me.GcTabPage1.Controls.Add(Me.TreeViewCategory)
        Me.GcTabPage1.Location = New System.Drawing.Point(4, 26)
        Me.GcTabPage1.Name = "GcTabPage1"
        Me.GcTabPage1.Size = New System.Drawing.Size(388, 463)
        Me.GcTabPage1.TabIndex = 0
        Me.GcTabPage1.Text = KeywordCategory
        Me.GcTabPage1.UseVisualStyleBackColor = True
        '
        'GcTabPage2
        '
        Me.GcTabPage2.Controls.Add(Me.TreeViewFolder)
        Me.GcTabPage2.Controls.Add(Me.PanelSelectFolder)
        Me.GcTabPage2.Location = New System.Drawing.Point(4, 26)
        Me.GcTabPage2.Name = "GcTabPage2"
        Me.GcTabPage2.Size = New System.Drawing.Size(388, 463)
        Me.GcTabPage2.TabIndex = 1
        Me.GcTabPage2.Text = KeywordFolder
        Me.GcTabPage2.UseVisualStyleBackColor = True
        '
        'PanelSelectFolder
        '
        Me.PanelSelectFolder.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.PanelSelectFolder.Controls.Add(Me.lblMsg41)
        Me.PanelSelectFolder.Controls.Add(Me.btnReferFolder)
        Me.PanelSelectFolder.Controls.Add(Me.txtFolder)
        Me.PanelSelectFolder.Controls.Add(Me.btnAddFolder)
        Me.PanelSelectFolder.Location = New System.Drawing.Point(9, 394)
        Me.PanelSelectFolder.Name = "PanelSelectFolder"
        Me.PanelSelectFolder.Size = New System.Drawing.Size(377, 61)
        Me.PanelSelectFolder.TabIndex = 49
        '
        'lblMsg41
        '
        Me.lblMsg41.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.lblMsg41.AutoSize = True
        Me.lblMsg41.Location = New System.Drawing.Point(8, 5)
        Me.lblMsg41.Name = "lblMsg41"
        Me.lblMsg41.Size = New System.Drawing.Size(266, 15)
        Me.lblMsg41.TabIndex = 46
        Me.lblMsg41.Text = "バックアップ元に追加する対象を選択/追加してください。"
        '
        'btnReferFolder
        '
        Me.btnReferFolder.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.btnReferFolder.BackColor = System.Drawing.Color.FromArgb(CType(CType(75, Byte), Integer), CType(CType(129, Byte), Integer), CType(CType(153, Byte), Integer))
        Me.btnReferFolder.Cursor = System.Windows.Forms.Cursors.Hand
        Me.btnReferFolder.DisabledForeColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
        Me.btnReferFolder.FlatStyle = CType(0, GrapeCity.Win.Common.FlatStyleEx)
        Me.btnReferFolder.ForeColor = System.Drawing.Color.White
        Me.btnReferFolder.Location = New System.Drawing.Point(260, 21)
        Me.btnReferFolder.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.btnReferFolder.Name = "btnReferFolder"
        Me.btnReferFolder.Size = New System.Drawing.Size(52, 30)
        Me.btnReferFolder.TabIndex = 47
        Me.btnReferFolder.Text = "参照"
        Me.btnReferFolder.UseVisualStyleBackColor = False
        '
        'txtFolder
        '
        Me.txtFolder.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.txtFolder.BackColor = System.Drawing.SystemColors.Window
        Me.txtFolder.Location = New System.Drawing.Point(22, 24)
        Me.txtFolder.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.txtFolder.Name = "txtFolder"
        Me.txtFolder.Size = New System.Drawing.Size(227, 23)
        Me.txtFolder.TabIndex = 44
        Me.txtFolder.TabStop = False
        '
        'btnAddFolder
        '
        Me.btnAddFolder.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.btnAddFolder.BackColor = System.Drawing.Color.FromArgb(CType(CType(75, Byte), Integer), CType(CType(129, Byte), Integer), CType(CType(153, Byte), Integer))
        Me.btnAddFolder.Cursor = System.Windows.Forms.Cursors.Hand
        Me.btnAddFolder.DisabledForeColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
        Me.btnAddFolder.FlatStyle = CType(0, GrapeCity.Win.Common.FlatStyleEx)
        Me.btnAddFolder.ForeColor = System.Drawing.Color.White
        Me.btnAddFolder.Location = New System.Drawing.Point(318, 21)
        Me.btnAddFolder.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.btnAddFolder.Name = "btnAddFolder"
        Me.btnAddFolder.Size = New System.Drawing.Size(52, 30)
        Me.btnAddFolder.TabIndex = 45
        Me.btnAddFolder.Text = "追加"
        Me.btnAddFolder.UseVisualStyleBackColor = False
        '
        'lblHead
        '
        Me.lblHead.Dock = System.Windows.Forms.DockStyle.Top
        Me.lblHead.Font = New System.Drawing.Font("Meiryo UI", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lblHead.Location = New System.Drawing.Point(0, 0)
        Me.lblHead.Name = "lblHead"
        Me.lblHead.Size = New System.Drawing.Size(396, 17)
        Me.lblHead.TabIndex = 8
        Me.lblHead.Text = "バックアップ元"
        Me.lblHead.Visible = False
        '
        'lblMsg
        '
        Me.lblMsg.AutoSize = True
        Me.lblMsg.Font = New System.Drawing.Font("Meiryo UI", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lblMsg.Location = New System.Drawing.Point(32, 69)
        Me.lblMsg.Name = "lblMsg"
        Me.lblMsg.Size = New System.Drawing.Size(272, 15)
        Me.lblMsg.TabIndex = 10
        Me.lblMsg.Text = "左側の一覧からバックアップ元フォルダを選択してください。"
        '
        'PanelSetting
        '
        Me.PanelSetting.Controls.Add(Me.pnlDebug)
        Me.PanelSetting.Controls.Add(Me.PanelBase)
        Me.PanelSetting.Controls.Add(Me.grpBoxShell)
        Me.PanelSetting.Controls.Add(Me.grpBoxSaveDel)
        Me.PanelSetting.Controls.Add(Me.grpBoxBackupMethod)
        Me.PanelSetting.Location = New System.Drawing.Point(26, 125)
        Me.PanelSetting.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.PanelSetting.Name = "PanelSetting"
        Me.PanelSetting.Size = New System.Drawing.Size(333, 510)
        Me.PanelSetting.TabIndex = 8
        '
        'pnlDebug
        '
        Me.pnlDebug.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.pnlDebug.Controls.Add(Me.lblDebug8)
        Me.pnlDebug.Controls.Add(Me.lblDebug7)
        Me.pnlDebug.Controls.Add(Me.lblDebug6)
        Me.pnlDebug.Controls.Add(Me.lblDebug5)
        Me.pnlDebug.Controls.Add(Me.lblDebug4)
        Me.pnlDebug.Controls.Add(Me.lblDebug3)
        Me.pnlDebug.Controls.Add(Me.lblDebug2)
        Me.pnlDebug.Controls.Add(Me.lblDebug1)
        Me.pnlDebug.Location = New System.Drawing.Point(339, 298)
        Me.pnlDebug.Name = "pnlDebug"
        Me.pnlDebug.Size = New System.Drawing.Size(240, 212)
        Me.pnlDebug.TabIndex = 25
        Me.pnlDebug.Visible = False
        '
        'lblDebug8
        '
        Me.lblDebug8.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lblDebug8.Font = New System.Drawing.Font("Meiryo UI", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lblDebug8.Location = New System.Drawing.Point(6, 160)
        Me.lblDebug8.Name = "lblDebug8"
        Me.lblDebug8.Size = New System.Drawing.Size(242, 20)
        Me.lblDebug8.TabIndex = 32
        Me.lblDebug8.Text = "lblDebug8"
        '
        'lblDebug7
        '
        Me.lblDebug7.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lblDebug7.Font = New System.Drawing.Font("Meiryo UI", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lblDebug7.Location = New System.Drawing.Point(6, 138)
        Me.lblDebug7.Name = "lblDebug7"
        Me.lblDebug7.Size = New System.Drawing.Size(242, 20)
        Me.lblDebug7.TabIndex = 31
        Me.lblDebug7.Text = "lblDebug7"
        '
        'lblDebug6
        '
        Me.lblDebug6.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lblDebug6.Font = New System.Drawing.Font("Meiryo UI", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lblDebug6.Location = New System.Drawing.Point(6, 116)
        Me.lblDebug6.Name = "lblDebug6"
        Me.lblDebug6.Size = New System.Drawing.Size(242, 20)
        Me.lblDebug6.TabIndex = 30
        Me.lblDebug6.Text = "lblDebug6"
        '
        'lblDebug5
        '
        Me.lblDebug5.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lblDebug5.Font = New System.Drawing.Font("Meiryo UI", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lblDebug5.Location = New System.Drawing.Point(6, 94)
        Me.lblDebug5.Name = "lblDebug5"
        Me.lblDebug5.Size = New System.Drawing.Size(242, 20)
        Me.lblDebug5.TabIndex = 29
        Me.lblDebug5.Text = "lblDebug5"
        '
        'lblDebug4
        '
        Me.lblDebug4.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lblDebug4.Font = New System.Drawing.Font("Meiryo UI", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lblDebug4.Location = New System.Drawing.Point(6, 72)
        Me.lblDebug4.Name = "lblDebug4"
        Me.lblDebug4.Size = New System.Drawing.Size(129, 20)
        Me.lblDebug4.TabIndex = 28
        Me.lblDebug4.Text = "lblDebug4"
        '
        'lblDebug3
        '
        Me.lblDebug3.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lblDebug3.Font = New System.Drawing.Font("Meiryo UI", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lblDebug3.Location = New System.Drawing.Point(6, 50)
        Me.lblDebug3.Name = "lblDebug3"
        Me.lblDebug3.Size = New System.Drawing.Size(129, 20)
        Me.lblDebug3.TabIndex = 27
        Me.lblDebug3.Text = "lblDebug3"
        '
        'lblDebug2
        '
        Me.lblDebug2.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lblDebug2.Font = New System.Drawing.Font("Meiryo UI", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lblDebug2.Location = New System.Drawing.Point(6, 28)
        Me.lblDebug2.Name = "lblDebug2"
        Me.lblDebug2.Size = New System.Drawing.Size(241, 20)
        Me.lblDebug2.TabIndex = 26
        Me.lblDebug2.Text = "lblDebug2"
        '
        'lblDebug1
        '
        Me.lblDebug1.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lblDebug1.Font = New System.Drawing.Font("Meiryo UI", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lblDebug1.Location = New System.Drawing.Point(6, 6)
        Me.lblDebug1.Name = "lblDebug1"
        Me.lblDebug1.Size = New System.Drawing.Size(129, 20)
        Me.lblDebug1.TabIndex = 25
        Me.lblDebug1.Text = "lblDebug1"
        '
        'PanelBase
        '
        Me.PanelBase.BackColor = System.Drawing.Color.Transparent
        Me.PanelBase.Controls.Add(Me.lblRejectFile)
        Me.PanelBase.Controls.Add(Me.btnRejectFile)
        Me.PanelBase.Controls.Add(Me.btnSubordination)
        Me.PanelBase.Font = New System.Drawing.Font("Meiryo UI", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.PanelBase.Location = New System.Drawing.Point(7, 470)
        Me.PanelBase.Name = "PanelBase"
        Me.PanelBase.Size = New System.Drawing.Size(284, 36)
        Me.PanelBase.TabIndex = 32
        '
        'lblRejectFile
        '
        Me.lblRejectFile.AutoSize = True
        Me.lblRejectFile.Location = New System.Drawing.Point(5, 10)
        Me.lblRejectFile.Name = "lblRejectFile"
        Me.lblRejectFile.Size = New System.Drawing.Size(43, 15)
        Me.lblRejectFile.TabIndex = 15
        Me.lblRejectFile.Text = "除外無"
        Me.lblRejectFile.Visible = False
        '
        'btnRejectFile
        '
        Me.btnRejectFile.BackColor = System.Drawing.Color.FromArgb(CType(CType(75, Byte), Integer), CType(CType(129, Byte), Integer), CType(CType(153, Byte), Integer))
        Me.btnRejectFile.Cursor = System.Windows.Forms.Cursors.Hand
        Me.btnRejectFile.DisabledForeColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
        Me.btnRejectFile.Enabled = False
        Me.btnRejectFile.FlatStyle = CType(0, GrapeCity.Win.Common.FlatStyleEx)
        Me.btnRejectFile.Font = New System.Drawing.Font("Meiryo UI", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.btnRejectFile.ForeColor = System.Drawing.Color.White
        Me.btnRejectFile.Location = New System.Drawing.Point(52, 4)
        Me.btnRejectFile.Name = "btnRejectFile"
        Me.btnRejectFile.Size = New System.Drawing.Size(96, 28)
        Me.btnRejectFile.TabIndex = 7
        Me.btnRejectFile.Text = "除外ファイル"
        Me.btnRejectFile.UseVisualStyleBackColor = False
        '
        'btnSubordination
        '
        Me.btnSubordination.BackColor = System.Drawing.Color.FromArgb(CType(CType(75, Byte), Integer), CType(CType(129, Byte), Integer), CType(CType(153, Byte), Integer))
        Me.btnSubordination.Cursor = System.Windows.Forms.Cursors.Hand
        Me.btnSubordination.DisabledForeColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
        Me.btnSubordination.Enabled = False
        Me.btnSubordination.FlatStyle = CType(0, GrapeCity.Win.Common.FlatStyleEx)
        Me.btnSubordination.Font = New System.Drawing.Font("Meiryo UI", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.btnSubordination.ForeColor = System.Drawing.Color.White
        Me.btnSubordination.Location = New System.Drawing.Point(166, 4)
        Me.btnSubordination.Name = "btnSubordination"
        Me.btnSubordination.Size = New System.Drawing.Size(114, 28)
        Me.btnSubordination.TabIndex = 8
        Me.btnSubordination.Text = "親属性に合わせる"
        Me.btnSubordination.UseVisualStyleBackColor = False
        Me.btnSubordination.Visible = False
        '
        'grpBoxShell
        '
        Me.grpBoxShell.Controls.Add(Me.txtPasswd)
        Me.grpBoxShell.Controls.Add(Me.lblFix6)
        Me.grpBoxShell.Controls.Add(Me.txtShellAfter)
        Me.grpBoxShell.Controls.Add(Me.txtShellBefore)
        Me.grpBoxShell.Controls.Add(Me.lblFix4)
        Me.grpBoxShell.Controls.Add(Me.btnLogin)
        Me.grpBoxShell.Controls.Add(Me.txtAccount)
        Me.grpBoxShell.Controls.Add(Me.lblFix5)
        Me.grpBoxShell.Controls.Add(Me.txtDomain)
        Me.grpBoxShell.Controls.Add(Me.lblFix3)
        Me.grpBoxShell.Controls.Add(Me.lblFix2)
        Me.grpBoxShell.Controls.Add(Me.lblFix1)
        Me.grpBoxShell.Controls.Add(Me.btnReferAfter)
        Me.grpBoxShell.Controls.Add(Me.btnReferBefore)
        Me.grpBoxShell.Enabled = False
        Me.grpBoxShell.Font = New System.Drawing.Font("Meiryo UI", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.grpBoxShell.Location = New System.Drawing.Point(8, 268)
        Me.grpBoxShell.Name = "grpBoxShell"
        Me.grpBoxShell.Size = New System.Drawing.Size(316, 199)
        Me.grpBoxShell.TabIndex = 31
        Me.grpBoxShell.TabStop = False
        Me.grpBoxShell.Text = "バックアップ前後の処理"
        '
        'txtPasswd
        '
        Me.txtPasswd.Location = New System.Drawing.Point(78, 169)
        Me.txtPasswd.MaxLength = 127
        Me.txtPasswd.Name = "txtPasswd"
        Me.txtPasswd.PasswordChar = Global.Microsoft.VisualBasic.ChrW(42)
        Me.txtPasswd.Size = New System.Drawing.Size(163, 23)
        Me.txtPasswd.TabIndex = 6
        '
        'lblFix6
        '
        Me.lblFix6.AutoSize = True
        Me.lblFix6.Location = New System.Drawing.Point(22, 173)
        Me.lblFix6.Name = "lblFix6"
        Me.lblFix6.Size = New System.Drawing.Size(53, 15)
        Me.lblFix6.TabIndex = 12
        Me.lblFix6.Text = "パスワード"
        '
        'txtShellAfter
        '
        Me.txtShellAfter.Location = New System.Drawing.Point(13, 76)
        Me.txtShellAfter.Name = "txtShellAfter"
        Me.txtShellAfter.Size = New System.Drawing.Size(245, 23)
        Me.txtShellAfter.TabIndex = 2
        '
        'txtShellBefore
        '
        Me.txtShellBefore.Location = New System.Drawing.Point(13, 35)
        Me.txtShellBefore.Name = "txtShellBefore"
        Me.txtShellBefore.Size = New System.Drawing.Size(245, 23)
        Me.txtShellBefore.TabIndex = 0
        '
        'lblFix4
        '
        Me.lblFix4.AutoSize = True
        Me.lblFix4.Location = New System.Drawing.Point(22, 123)
        Me.lblFix4.Name = "lblFix4"
        Me.lblFix4.Size = New System.Drawing.Size(41, 15)
        Me.lblFix4.TabIndex = 11
        Me.lblFix4.Text = "ドメイン"
        '
        'btnLogin
        '
        Me.btnLogin.BackColor = System.Drawing.Color.FromArgb(CType(CType(75, Byte), Integer), CType(CType(129, Byte), Integer), CType(CType(153, Byte), Integer))
        Me.btnLogin.DisabledForeColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
        Me.btnLogin.FlatStyle = CType(0, GrapeCity.Win.Common.FlatStyleEx)
        Me.btnLogin.Font = New System.Drawing.Font("Meiryo UI", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.btnLogin.ForeColor = System.Drawing.Color.White
        Me.btnLogin.Location = New System.Drawing.Point(247, 142)
        Me.btnLogin.Name = "btnLogin"
        Me.btnLogin.Size = New System.Drawing.Size(64, 46)
        Me.btnLogin.TabIndex = 7
        Me.btnLogin.Text = "ログイン" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "テスト"
        Me.btnLogin.UseVisualStyleBackColor = False
        '
        'txtAccount
        '
        Me.txtAccount.Location = New System.Drawing.Point(78, 144)
        Me.txtAccount.Name = "txtAccount"
        Me.txtAccount.Size = New System.Drawing.Size(163, 23)
        Me.txtAccount.TabIndex = 5
        '
        'lblFix5
        '
        Me.lblFix5.AutoSize = True
        Me.lblFix5.Location = New System.Drawing.Point(22, 148)
        Me.lblFix5.Name = "lblFix5"
        Me.lblFix5.Size = New System.Drawing.Size(51, 15)
        Me.lblFix5.TabIndex = 8
        Me.lblFix5.Text = "アカウント"
        '
        'txtDomain
        '
        Me.txtDomain.Location = New System.Drawing.Point(78, 119)
        Me.txtDomain.Name = "txtDomain"
        Me.txtDomain.Size = New System.Drawing.Size(163, 23)
        Me.txtDomain.TabIndex = 4
        '
        'lblFix3
        '
        Me.lblFix3.AutoSize = True
        Me.lblFix3.Location = New System.Drawing.Point(16, 103)
        Me.lblFix3.Name = "lblFix3"
        Me.lblFix3.Size = New System.Drawing.Size(61, 15)
        Me.lblFix3.TabIndex = 6
        Me.lblFix3.Text = "実行ユーザ"
        '
        'lblFix2
        '
        Me.lblFix2.AutoSize = True
        Me.lblFix2.Location = New System.Drawing.Point(16, 60)
        Me.lblFix2.Name = "lblFix2"
        Me.lblFix2.Size = New System.Drawing.Size(127, 15)
        Me.lblFix2.TabIndex = 5
        Me.lblFix2.Text = "バックアップ後実行ファイル"
        '
        'lblFix1
        '
        Me.lblFix1.AutoSize = True
        Me.lblFix1.Location = New System.Drawing.Point(16, 20)
        Me.lblFix1.Name = "lblFix1"
        Me.lblFix1.Size = New System.Drawing.Size(127, 15)
        Me.lblFix1.TabIndex = 4
        Me.lblFix1.Text = "バックアップ前実行ファイル"
        '
        'btnReferAfter
        '
        Me.btnReferAfter.BackColor = System.Drawing.Color.FromArgb(CType(CType(75, Byte), Integer), CType(CType(129, Byte), Integer), CType(CType(153, Byte), Integer))
        Me.btnReferAfter.DisabledForeColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
        Me.btnReferAfter.FlatStyle = CType(0, GrapeCity.Win.Common.FlatStyleEx)
        Me.btnReferAfter.Font = New System.Drawing.Font("Meiryo UI", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.btnReferAfter.ForeColor = System.Drawing.Color.White
        Me.btnReferAfter.Location = New System.Drawing.Point(262, 74)
        Me.btnReferAfter.Name = "btnReferAfter"
        Me.btnReferAfter.Size = New System.Drawing.Size(50, 28)
        Me.btnReferAfter.TabIndex = 3
        Me.btnReferAfter.Text = "参照"
        Me.btnReferAfter.UseVisualStyleBackColor = False
        '
        'btnReferBefore
        '
        Me.btnReferBefore.BackColor = System.Drawing.Color.FromArgb(CType(CType(75, Byte), Integer), CType(CType(129, Byte), Integer), CType(CType(153, Byte), Integer))
        Me.btnReferBefore.DisabledForeColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
        Me.btnReferBefore.FlatStyle = CType(0, GrapeCity.Win.Common.FlatStyleEx)
        Me.btnReferBefore.Font = New System.Drawing.Font("Meiryo UI", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.btnReferBefore.ForeColor = System.Drawing.Color.White
        Me.btnReferBefore.Location = New System.Drawing.Point(262, 33)
        Me.btnReferBefore.Name = "btnReferBefore"
        Me.btnReferBefore.Size = New System.Drawing.Size(50, 28)
        Me.btnReferBefore.TabIndex = 1
        Me.btnReferBefore.Text = "参照"
        Me.btnReferBefore.UseVisualStyleBackColor = False
        '
        'grpBoxSaveDel
        '
        Me.grpBoxSaveDel.Controls.Add(Me.lblSaveGen)
        Me.grpBoxSaveDel.Controls.Add(Me.chbLeaveGen)
        Me.grpBoxSaveDel.Controls.Add(Me.lblFix83)
        Me.grpBoxSaveDel.Controls.Add(Me.lblFix81)
        Me.grpBoxSaveDel.Controls.Add(Me.cmbDelMethod)
        Me.grpBoxSaveDel.Controls.Add(Me.lblFixGen)
        Me.grpBoxSaveDel.Controls.Add(Me.numUpDwGeneration)
        Me.grpBoxSaveDel.Controls.Add(Me.cmbGeneration)
        Me.grpBoxSaveDel.Enabled = False
        Me.grpBoxSaveDel.Font = New System.Drawing.Font("Meiryo UI", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.grpBoxSaveDel.Location = New System.Drawing.Point(8, 158)
        Me.grpBoxSaveDel.Name = "grpBoxSaveDel"
        Me.grpBoxSaveDel.Padding = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.grpBoxSaveDel.Size = New System.Drawing.Size(316, 106)
        Me.grpBoxSaveDel.TabIndex = 6
        Me.grpBoxSaveDel.TabStop = False
        Me.grpBoxSaveDel.Text = "世代保存と削除方式"
        '
        'lblSaveGen
        '
        Me.lblSaveGen.AutoSize = True
        Me.lblSaveGen.Location = New System.Drawing.Point(18, 81)
        Me.lblSaveGen.Margin = New System.Windows.Forms.Padding(3)
        Me.lblSaveGen.Name = "lblSaveGen"
        Me.lblSaveGen.Size = New System.Drawing.Size(132, 15)
        Me.lblSaveGen.TabIndex = 103
        Me.lblSaveGen.Text = "「削除する」選択時の世代"
        '
        'chbLeaveGen
        '
        Me.chbLeaveGen.AutoSize = True
        Me.chbLeaveGen.Font = New System.Drawing.Font("Meiryo UI", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.chbLeaveGen.Location = New System.Drawing.Point(168, 80)
        Me.chbLeaveGen.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.chbLeaveGen.Name = "chbLeaveGen"
        Me.chbLeaveGen.Size = New System.Drawing.Size(76, 18)
        Me.chbLeaveGen.TabIndex = 102
        Me.chbLeaveGen.Text = "世代を残す"
        Me.chbLeaveGen.UseVisualStyleBackColor = True
        '
        'lblFix83
        '
        Me.lblFix83.AutoSize = True
        Me.lblFix83.Location = New System.Drawing.Point(18, 54)
        Me.lblFix83.Name = "lblFix83"
        Me.lblFix83.Size = New System.Drawing.Size(55, 15)
        Me.lblFix83.TabIndex = 72
        Me.lblFix83.Text = "削除方式"
        '
        'lblFix81
        '
        Me.lblFix81.AutoSize = True
        Me.lblFix81.Location = New System.Drawing.Point(18, 27)
        Me.lblFix81.Name = "lblFix81"
        Me.lblFix81.Size = New System.Drawing.Size(55, 15)
        Me.lblFix81.TabIndex = 71
        Me.lblFix81.Text = "世代保存"
        '
        'cmbDelMethod
        '
        Me.cmbDelMethod.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbDelMethod.FormattingEnabled = True
        Me.cmbDelMethod.Items.AddRange(New Object() {"バックアップ先からは削除しない", "バックアップ先からも削除する", "オートコンプリータで削除する"})
        Me.cmbDelMethod.Location = New System.Drawing.Point(86, 50)
        Me.cmbDelMethod.Name = "cmbDelMethod"
        Me.cmbDelMethod.Size = New System.Drawing.Size(190, 23)
        Me.cmbDelMethod.TabIndex = 2
        '
        'lblFixGen
        '
        Me.lblFixGen.AutoSize = True
        Me.lblFixGen.Location = New System.Drawing.Point(260, 27)
        Me.lblFixGen.Margin = New System.Windows.Forms.Padding(3)
        Me.lblFixGen.Name = "lblFixGen"
        Me.lblFixGen.Size = New System.Drawing.Size(31, 15)
        Me.lblFixGen.TabIndex = 69
        Me.lblFixGen.Text = "世代"
        '
        'numUpDwGeneration
        '
        Me.numUpDwGeneration.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.numUpDwGeneration.Location = New System.Drawing.Point(214, 22)
        Me.numUpDwGeneration.Maximum = New Decimal(New Integer() {99, 0, 0, 0})
        Me.numUpDwGeneration.Minimum = New Decimal(New Integer() {1, 0, 0, 0})
        Me.numUpDwGeneration.Name = "numUpDwGeneration"
        Me.numUpDwGeneration.Size = New System.Drawing.Size(44, 23)
        Me.numUpDwGeneration.TabIndex = 1
        Me.numUpDwGeneration.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.numUpDwGeneration.Value = New Decimal(New Integer() {3, 0, 0, 0})
        '
        'cmbGeneration
        '
        Me.cmbGeneration.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbGeneration.FormattingEnabled = True
        Me.cmbGeneration.Items.AddRange(New Object() {"保存しない", "保存する"})
        Me.cmbGeneration.Location = New System.Drawing.Point(86, 22)
        Me.cmbGeneration.Name = "cmbGeneration"
        Me.cmbGeneration.Size = New System.Drawing.Size(122, 23)
        Me.cmbGeneration.TabIndex = 0
        '
        'grpBoxBackupMethod
        '
        Me.grpBoxBackupMethod.Controls.Add(Me.lblPasswd)
        Me.grpBoxBackupMethod.Controls.Add(Me.btnPassword)
        Me.grpBoxBackupMethod.Controls.Add(Me.chbVSS)
        Me.grpBoxBackupMethod.Controls.Add(Me.chbEncryption)
        Me.grpBoxBackupMethod.Controls.Add(Me.chbCompress)
        Me.grpBoxBackupMethod.Controls.Add(Me.lblInterval)
        Me.grpBoxBackupMethod.Controls.Add(Me.numUpDownInterval)
        Me.grpBoxBackupMethod.Controls.Add(Me.lblSchdule)
        Me.grpBoxBackupMethod.Controls.Add(Me.btnSchedule)
        Me.grpBoxBackupMethod.Controls.Add(Me.cmbBackupMethod)
        Me.grpBoxBackupMethod.Font = New System.Drawing.Font("Meiryo UI", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.grpBoxBackupMethod.Location = New System.Drawing.Point(8, 4)
        Me.grpBoxBackupMethod.Name = "grpBoxBackupMethod"
        Me.grpBoxBackupMethod.Padding = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.grpBoxBackupMethod.Size = New System.Drawing.Size(316, 150)
        Me.grpBoxBackupMethod.TabIndex = 5
        Me.grpBoxBackupMethod.TabStop = False
        Me.grpBoxBackupMethod.Tag = "154"
        Me.grpBoxBackupMethod.Text = "バックアップ方式"
        '
        'lblPasswd
        '
        Me.lblPasswd.AutoSize = True
        Me.lblPasswd.Location = New System.Drawing.Point(130, 102)
        Me.lblPasswd.Name = "lblPasswd"
        Me.lblPasswd.Size = New System.Drawing.Size(43, 15)
        Me.lblPasswd.TabIndex = 13
        Me.lblPasswd.Text = "設定無"
        Me.lblPasswd.Visible = False
        '
        'btnPassword
        '
        Me.btnPassword.BackColor = System.Drawing.Color.FromArgb(CType(CType(75, Byte), Integer), CType(CType(129, Byte), Integer), CType(CType(153, Byte), Integer))
        Me.btnPassword.DisabledForeColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
        Me.btnPassword.Enabled = False
        Me.btnPassword.FlatStyle = CType(0, GrapeCity.Win.Common.FlatStyleEx)
        Me.btnPassword.Font = New System.Drawing.Font("Meiryo UI", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.btnPassword.ForeColor = System.Drawing.Color.White
        Me.btnPassword.Location = New System.Drawing.Point(176, 96)
        Me.btnPassword.Name = "btnPassword"
        Me.btnPassword.Size = New System.Drawing.Size(67, 26)
        Me.btnPassword.TabIndex = 2
        Me.btnPassword.Text = "パスワード"
        Me.btnPassword.UseVisualStyleBackColor = False
        '
        'chbVSS
        '
        Me.chbVSS.AutoSize = True
        Me.chbVSS.CheckAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.chbVSS.Font = New System.Drawing.Font("Meiryo UI", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.chbVSS.Location = New System.Drawing.Point(37, 125)
        Me.chbVSS.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.chbVSS.Name = "chbVSS"
        Me.chbVSS.Size = New System.Drawing.Size(62, 19)
        Me.chbVSS.TabIndex = 105
        Me.chbVSS.Text = "ＶＳＳ"
        Me.chbVSS.UseVisualStyleBackColor = True
        '
        'chbEncryption
        '
        Me.chbEncryption.AutoSize = True
        Me.chbEncryption.CheckAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.chbEncryption.Font = New System.Drawing.Font("Meiryo UI", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.chbEncryption.Location = New System.Drawing.Point(37, 101)
        Me.chbEncryption.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.chbEncryption.Name = "chbEncryption"
        Me.chbEncryption.Size = New System.Drawing.Size(62, 19)
        Me.chbEncryption.TabIndex = 104
        Me.chbEncryption.Text = "暗号化"
        Me.chbEncryption.UseVisualStyleBackColor = True
        '
        'chbCompress
        '
        Me.chbCompress.AutoSize = True
        Me.chbCompress.CheckAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.chbCompress.Font = New System.Drawing.Font("Meiryo UI", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.chbCompress.Location = New System.Drawing.Point(37, 77)
        Me.chbCompress.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.chbCompress.Name = "chbCompress"
        Me.chbCompress.Size = New System.Drawing.Size(62, 19)
        Me.chbCompress.TabIndex = 103
        Me.chbCompress.Text = "圧縮   "
        Me.chbCompress.UseVisualStyleBackColor = True
        '
        'lblInterval
        '
        Me.lblInterval.AutoSize = True
        Me.lblInterval.Enabled = False
        Me.lblInterval.Location = New System.Drawing.Point(226, 52)
        Me.lblInterval.Name = "lblInterval"
        Me.lblInterval.Size = New System.Drawing.Size(55, 15)
        Me.lblInterval.TabIndex = 16
        Me.lblInterval.Text = "時間間隔"
        '
        'numUpDownInterval
        '
        Me.numUpDownInterval.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.numUpDownInterval.Enabled = False
        Me.numUpDownInterval.Location = New System.Drawing.Point(176, 49)
        Me.numUpDownInterval.Maximum = New Decimal(New Integer() {24, 0, 0, 0})
        Me.numUpDownInterval.Minimum = New Decimal(New Integer() {1, 0, 0, 0})
        Me.numUpDownInterval.Name = "numUpDownInterval"
        Me.numUpDownInterval.Size = New System.Drawing.Size(46, 23)
        Me.numUpDownInterval.TabIndex = 15
        Me.numUpDownInterval.Value = New Decimal(New Integer() {3, 0, 0, 0})
        '
        'lblSchdule
        '
        Me.lblSchdule.AutoSize = True
        Me.lblSchdule.Enabled = False
        Me.lblSchdule.Location = New System.Drawing.Point(131, 52)
        Me.lblSchdule.Name = "lblSchdule"
        Me.lblSchdule.Size = New System.Drawing.Size(43, 15)
        Me.lblSchdule.TabIndex = 14
        Me.lblSchdule.Text = "設定無"
        Me.lblSchdule.Visible = False
        '
        'btnSchedule
        '
        Me.btnSchedule.BackColor = System.Drawing.Color.FromArgb(CType(CType(75, Byte), Integer), CType(CType(129, Byte), Integer), CType(CType(153, Byte), Integer))
        Me.btnSchedule.Cursor = System.Windows.Forms.Cursors.Hand
        Me.btnSchedule.DisabledForeColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
        Me.btnSchedule.Enabled = False
        Me.btnSchedule.FlatStyle = CType(0, GrapeCity.Win.Common.FlatStyleEx)
        Me.btnSchedule.Font = New System.Drawing.Font("Meiryo UI", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.btnSchedule.ForeColor = System.Drawing.Color.White
        Me.btnSchedule.Location = New System.Drawing.Point(15, 47)
        Me.btnSchedule.Name = "btnSchedule"
        Me.btnSchedule.Size = New System.Drawing.Size(110, 26)
        Me.btnSchedule.TabIndex = 1
        Me.btnSchedule.Text = "スケジュール編集"
        Me.btnSchedule.UseVisualStyleBackColor = False
        '
        'cmbBackupMethod
        '
        Me.cmbBackupMethod.AutoCompleteCustomSource.AddRange(New String() {"-1", "0", "1", "3"})
        Me.cmbBackupMethod.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbBackupMethod.FormattingEnabled = True
        Me.cmbBackupMethod.Location = New System.Drawing.Point(15, 20)
        Me.cmbBackupMethod.Name = "cmbBackupMethod"
        Me.cmbBackupMethod.Size = New System.Drawing.Size(140, 23)
        Me.cmbBackupMethod.TabIndex = 0
        '
        'TreeViewCategory
        '
        Me.TreeViewCategory.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.TreeViewCategory.CheckBoxes = True
        Me.TreeViewCategory.DrawMode = System.Windows.Forms.TreeViewDrawMode.OwnerDrawAll
        Me.TreeViewCategory.Font = New System.Drawing.Font("Meiryo UI", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.TreeViewCategory.ForeColor = System.Drawing.Color.DarkGray
        Me.TreeViewCategory.HideSelection = False
        Me.TreeViewCategory.ImageIndex = 0
        Me.TreeViewCategory.ImageList = Me.ImageListForCategory
        Me.TreeViewCategory.Location = New System.Drawing.Point(8, 15)
        Me.TreeViewCategory.Name = "TreeViewCategory"
        Me.TreeViewCategory.SelectedImageIndex = 0
        Me.TreeViewCategory.Size = New System.Drawing.Size(370, 436)
        Me.TreeViewCategory.TabIndex = 1
        '
        'TreeViewFolder
        '
        Me.TreeViewFolder.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.TreeViewFolder.CheckBoxes = True
        Me.TreeViewFolder.DrawMode = System.Windows.Forms.TreeViewDrawMode.OwnerDrawAll
        Me.TreeViewFolder.ForeColor = System.Drawing.Color.DarkGray
        Me.TreeViewFolder.HideSelection = False
        Me.TreeViewFolder.ImageIndex = 0
        Me.TreeViewFolder.ImageList = Me.ImageListForFolder
        Me.TreeViewFolder.Location = New System.Drawing.Point(8, 17)
        Me.TreeViewFolder.Name = "TreeViewFolder"
        Me.TreeViewFolder.SelectedImageIndex = 0
        Me.TreeViewFolder.Size = New System.Drawing.Size(370, 374)
        Me.TreeViewFolder.TabIndex = 2
        '
        'SetBackupFrom2
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(96.0!, 96.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Dpi
        Me.BackColor = System.Drawing.Color.FromArgb(CType(CType(237, Byte), Integer), CType(CType(242, Byte), Integer), CType(CType(245, Byte), Integer))
        Me.Controls.Add(Me.SplitContainerMain)
        Me.Font = New System.Drawing.Font("Meiryo UI", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Margin = New System.Windows.Forms.Padding(4)
        Me.Name = "SetBackupFrom2"
        Me.Size = New System.Drawing.Size(730, 510)
        Me.SplitContainerMain.Panel1.ResumeLayout(False)
        Me.SplitContainerMain.Panel2.ResumeLayout(False)
        Me.SplitContainerMain.Panel2.PerformLayout()
        Me.SplitContainerMain.ResumeLayout(False)
        CType(Me.TabControlBackupFrom, System.ComponentModel.ISupportInitialize).EndInit()
        Me.TabControlBackupFrom.ResumeLayout(False)
        Me.GcTabPage1.ResumeLayout(False)
        Me.GcTabPage2.ResumeLayout(False)
        Me.PanelSelectFolder.ResumeLayout(False)
        Me.PanelSelectFolder.PerformLayout()
        Me.PanelSetting.ResumeLayout(False)
        Me.pnlDebug.ResumeLayout(False)
        Me.PanelBase.ResumeLayout(False)
        Me.PanelBase.PerformLayout()
        Me.grpBoxShell.ResumeLayout(False)
        Me.grpBoxShell.PerformLayout()
        Me.grpBoxSaveDel.ResumeLayout(False)
        Me.grpBoxSaveDel.PerformLayout()
        CType(Me.numUpDwGeneration, System.ComponentModel.ISupportInitialize).EndInit()
        Me.grpBoxBackupMethod.ResumeLayout(False)
        Me.grpBoxBackupMethod.PerformLayout()
        CType(Me.numUpDownInterval, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
End Class
