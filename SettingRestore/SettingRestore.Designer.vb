<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class SettingRestore
    Inherits System.Windows.Forms.UserControl

    'UserControl はコンポーネント一覧に後処理を実行するために、dispose をオーバーライドします。
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

    'Windows フォーム デザイナーで必要です。
    Private components As System.ComponentModel.IContainer

    'メモ: 以下のプロシージャは Windows フォーム デザイナーで必要です。
    'Windows フォーム デザイナーを使用して変更できます。  
    'コード エディターを使って変更しないでください。
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(SettingRestore))
        Me.SplitContainerSet = New System.Windows.Forms.SplitContainer()
        Me.SplitContainer1 = New System.Windows.Forms.SplitContainer()
        Me.cmbSelBackupSet = New System.Windows.Forms.ComboBox()
        Me.lblPanel3Fix2 = New System.Windows.Forms.Label()
        Me.TreeViewSave = New System.Windows.Forms.TreeView()
        Me.ImageListForTreeView = New System.Windows.Forms.ImageList(Me.components)
        Me.lblCntGen = New System.Windows.Forms.Label()
        Me.lblMax = New System.Windows.Forms.Label()
        Me.lblMin = New System.Windows.Forms.Label()
        Me.btnSearch = New System.Windows.Forms.Button()
        Me.lblGeneration = New System.Windows.Forms.Label()
        Me.btnRev = New System.Windows.Forms.Button()
        Me.btnFor = New System.Windows.Forms.Button()
        Me.lblPanel3Fix1 = New System.Windows.Forms.Label()
        Me.btnNext = New System.Windows.Forms.Button()
        Me.btnPrev = New System.Windows.Forms.Button()
        Me.SplitContainer2 = New System.Windows.Forms.SplitContainer()
        Me.SplitContainer3 = New System.Windows.Forms.SplitContainer()
        Me.TreeViewRestore = New System.Windows.Forms.TreeView()
        Me.SplitContainer4 = New System.Windows.Forms.SplitContainer()
        Me.ListViewRestore = New System.Windows.Forms.ListView()
        Me.ColumnHeader11 = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.ColumnHeader12 = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.ColumnHeader13 = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.ColumnHeader14 = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.ImageListForIcon = New System.Windows.Forms.ImageList(Me.components)
        Me.btnSelectNone = New System.Windows.Forms.Button()
        Me.btnSelectAll = New System.Windows.Forms.Button()
        Me.btnUpperFolder = New System.Windows.Forms.Button()
        Me.chbNetworkDrive = New System.Windows.Forms.CheckBox()
        Me.chbMyShare = New System.Windows.Forms.CheckBox()
        Me.btnDoDelete = New System.Windows.Forms.Button()
        Me.btnDoRestore = New System.Windows.Forms.Button()
        Me.grpBoxDst = New System.Windows.Forms.GroupBox()
        Me.lblKindFolder = New System.Windows.Forms.Label()
        Me.txtRestoreFolderPath = New System.Windows.Forms.TextBox()
        Me.rdbRestoreSelect2 = New System.Windows.Forms.RadioButton()
        Me.rdbRestoreSelect1 = New System.Windows.Forms.RadioButton()
        Me.btnRestoreOpenFolder = New System.Windows.Forms.Button()
        Me.ToolTipForNode = New System.Windows.Forms.ToolTip(Me.components)
        Me.ImageListExt = New System.Windows.Forms.ImageList(Me.components)
        Me.SplitContainerSet.SuspendLayout()
        Me.SplitContainer1.Panel1.SuspendLayout()
        Me.SplitContainer1.Panel2.SuspendLayout()
        Me.SplitContainer1.SuspendLayout()
        Me.SplitContainer2.Panel1.SuspendLayout()
        Me.SplitContainer2.Panel2.SuspendLayout()
        Me.SplitContainer2.SuspendLayout()
        Me.SplitContainer3.Panel1.SuspendLayout()
        Me.SplitContainer3.Panel2.SuspendLayout()
        Me.SplitContainer3.SuspendLayout()
        Me.SplitContainer4.Panel1.SuspendLayout()
        Me.SplitContainer4.Panel2.SuspendLayout()
        Me.SplitContainer4.SuspendLayout()
        Me.grpBoxDst.SuspendLayout()
        Me.SuspendLayout()
        '
        'SplitContainerSet
        '
        Me.SplitContainerSet.BackColor = System.Drawing.SystemColors.Control
        Me.SplitContainerSet.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.SplitContainerSet.Dock = System.Windows.Forms.DockStyle.Fill
        Me.SplitContainerSet.Location = New System.Drawing.Point(3, 3)
        Me.SplitContainerSet.Name = "SplitContainerSet"
        Me.SplitContainerSet.Size = New System.Drawing.Size(618, 460)
        Me.SplitContainerSet.SplitterDistance = 370
        Me.SplitContainerSet.SplitterWidth = 2
        Me.SplitContainerSet.TabIndex = 0
        '
        'SplitContainer1
        '
        Me.SplitContainer1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.SplitContainer1.FixedPanel = System.Windows.Forms.FixedPanel.Panel1
        Me.SplitContainer1.IsSplitterFixed = True
        Me.SplitContainer1.Location = New System.Drawing.Point(0, 0)
        Me.SplitContainer1.Name = "SplitContainer1"
        Me.SplitContainer1.Orientation = System.Windows.Forms.Orientation.Horizontal
        '
        'SplitContainer1.Panel1
        '
        Me.SplitContainer1.Panel1.BackColor = System.Drawing.Color.Transparent
        Me.SplitContainer1.Panel1.Controls.Add(Me.cmbSelBackupSet)
        Me.SplitContainer1.Panel1.Controls.Add(Me.lblPanel3Fix2)
        Me.SplitContainer1.Panel1.Controls.Add(Me.TreeViewSave)
        Me.SplitContainer1.Panel1.Controls.Add(Me.lblCntGen)
        Me.SplitContainer1.Panel1.Controls.Add(Me.lblMax)
        Me.SplitContainer1.Panel1.Controls.Add(Me.lblMin)
        Me.SplitContainer1.Panel1.Controls.Add(Me.btnSearch)
        Me.SplitContainer1.Panel1.Controls.Add(Me.lblGeneration)
        Me.SplitContainer1.Panel1.Controls.Add(Me.btnRev)
        Me.SplitContainer1.Panel1.Controls.Add(Me.btnFor)
        Me.SplitContainer1.Panel1.Controls.Add(Me.lblPanel3Fix1)
        Me.SplitContainer1.Panel1.Controls.Add(Me.btnNext)
        Me.SplitContainer1.Panel1.Controls.Add(Me.btnPrev)
        '
        'SplitContainer1.Panel2
        '
        Me.SplitContainer1.Panel2.BackColor = System.Drawing.Color.Transparent
        Me.SplitContainer1.Panel2.Controls.Add(Me.SplitContainer2)
        Me.SplitContainer1.Size = New System.Drawing.Size(800, 600)
        Me.SplitContainer1.SplitterDistance = 58
        Me.SplitContainer1.SplitterWidth = 1
        Me.SplitContainer1.TabIndex = 0
        Me.SplitContainer1.TabStop = False
        '
        'cmbSelBackupSet
        '
        Me.cmbSelBackupSet.Cursor = System.Windows.Forms.Cursors.Hand
        Me.cmbSelBackupSet.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbSelBackupSet.Font = New System.Drawing.Font("メイリオ", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.cmbSelBackupSet.FormattingEnabled = True
        Me.cmbSelBackupSet.Location = New System.Drawing.Point(256, 28)
        Me.cmbSelBackupSet.Name = "cmbSelBackupSet"
        Me.cmbSelBackupSet.Size = New System.Drawing.Size(308, 26)
        Me.cmbSelBackupSet.TabIndex = 89
        '
        'lblPanel3Fix2
        '
        Me.lblPanel3Fix2.AutoSize = True
        Me.lblPanel3Fix2.Font = New System.Drawing.Font("メイリオ", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lblPanel3Fix2.Location = New System.Drawing.Point(255, 9)
        Me.lblPanel3Fix2.Name = "lblPanel3Fix2"
        Me.lblPanel3Fix2.Size = New System.Drawing.Size(272, 18)
        Me.lblPanel3Fix2.TabIndex = 90
        Me.lblPanel3Fix2.Text = "下記バックアップ先からリストアを行ないます。"
        '
        'TreeViewSave
        '
        Me.TreeViewSave.HideSelection = False
        Me.TreeViewSave.ImageIndex = 0
        Me.TreeViewSave.ImageList = Me.ImageListForTreeView
        Me.TreeViewSave.Location = New System.Drawing.Point(143, 5)
        Me.TreeViewSave.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.TreeViewSave.Name = "TreeViewSave"
        Me.TreeViewSave.SelectedImageIndex = 0
        Me.TreeViewSave.Size = New System.Drawing.Size(52, 16)
        Me.TreeViewSave.TabIndex = 88
        Me.TreeViewSave.TabStop = False
        Me.TreeViewSave.Visible = False
        '
        'ImageListForTreeView
        '
        Me.ImageListForTreeView.ImageStream = CType(resources.GetObject("ImageListForTreeView.ImageStream"), System.Windows.Forms.ImageListStreamer)
        Me.ImageListForTreeView.TransparentColor = System.Drawing.Color.Transparent
        Me.ImageListForTreeView.Images.SetKeyName(0, "Network_Drive.ico")
        Me.ImageListForTreeView.Images.SetKeyName(1, "Hard_Drive.ico")
        Me.ImageListForTreeView.Images.SetKeyName(2, "CloseFolder.ico")
        Me.ImageListForTreeView.Images.SetKeyName(3, "OpenFolder.ico")
        '
        'lblCntGen
        '
        Me.lblCntGen.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lblCntGen.Location = New System.Drawing.Point(588, 0)
        Me.lblCntGen.Name = "lblCntGen"
        Me.lblCntGen.Size = New System.Drawing.Size(40, 20)
        Me.lblCntGen.TabIndex = 86
        Me.lblCntGen.Text = "0"
        Me.lblCntGen.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.lblCntGen.Visible = False
        '
        'lblMax
        '
        Me.lblMax.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lblMax.Location = New System.Drawing.Point(632, 0)
        Me.lblMax.Name = "lblMax"
        Me.lblMax.Size = New System.Drawing.Size(40, 20)
        Me.lblMax.TabIndex = 85
        Me.lblMax.Text = "-1"
        Me.lblMax.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.lblMax.Visible = False
        '
        'lblMin
        '
        Me.lblMin.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lblMin.Location = New System.Drawing.Point(544, 0)
        Me.lblMin.Name = "lblMin"
        Me.lblMin.Size = New System.Drawing.Size(40, 20)
        Me.lblMin.TabIndex = 84
        Me.lblMin.Text = "-1"
        Me.lblMin.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.lblMin.Visible = False
        '
        'btnSearch
        '
        Me.btnSearch.BackColor = System.Drawing.Color.Orange
        Me.btnSearch.BackgroundImage = My.Resources.Resources.search
        Me.btnSearch.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Center
        Me.btnSearch.Cursor = System.Windows.Forms.Cursors.Hand
        Me.btnSearch.Enabled = False
        Me.btnSearch.FlatAppearance.BorderSize = 0
        Me.btnSearch.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnSearch.ForeColor = System.Drawing.Color.White
        Me.btnSearch.Location = New System.Drawing.Point(580, 8)
        Me.btnSearch.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.btnSearch.Name = "btnSearch"
        Me.btnSearch.Size = New System.Drawing.Size(46, 46)
        Me.btnSearch.TabIndex = 9
        Me.btnSearch.TabStop = False
        Me.btnSearch.Text = "検索"
        Me.btnSearch.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.btnSearch.UseVisualStyleBackColor = False
        '
        'lblGeneration
        '
        Me.lblGeneration.BackColor = System.Drawing.Color.LightCyan
        Me.lblGeneration.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lblGeneration.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.lblGeneration.Font = New System.Drawing.Font("メイリオ", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lblGeneration.ForeColor = System.Drawing.Color.Magenta
        Me.lblGeneration.Location = New System.Drawing.Point(61, 26)
        Me.lblGeneration.Name = "lblGeneration"
        Me.lblGeneration.Size = New System.Drawing.Size(64, 26)
        Me.lblGeneration.TabIndex = 83
        Me.lblGeneration.Text = "最新"
        Me.lblGeneration.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'btnRev
        '
        Me.btnRev.BackColor = System.Drawing.Color.FromArgb(CType(CType(75, Byte), Integer), CType(CType(129, Byte), Integer), CType(CType(153, Byte), Integer))
        Me.btnRev.Cursor = System.Windows.Forms.Cursors.Hand
        Me.btnRev.Enabled = False
        Me.btnRev.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnRev.Font = New System.Drawing.Font("MS UI Gothic", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.btnRev.ForeColor = System.Drawing.Color.White
        Me.btnRev.Location = New System.Drawing.Point(7, 26)
        Me.btnRev.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.btnRev.Name = "btnRev"
        Me.btnRev.Size = New System.Drawing.Size(30, 26)
        Me.btnRev.TabIndex = 0
        Me.btnRev.Text = "<<"
        Me.btnRev.UseVisualStyleBackColor = False
        '
        'btnFor
        '
        Me.btnFor.BackColor = System.Drawing.Color.FromArgb(CType(CType(75, Byte), Integer), CType(CType(129, Byte), Integer), CType(CType(153, Byte), Integer))
        Me.btnFor.Cursor = System.Windows.Forms.Cursors.Hand
        Me.btnFor.Enabled = False
        Me.btnFor.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnFor.Font = New System.Drawing.Font("MS UI Gothic", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.btnFor.ForeColor = System.Drawing.Color.White
        Me.btnFor.Location = New System.Drawing.Point(149, 26)
        Me.btnFor.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.btnFor.Name = "btnFor"
        Me.btnFor.Size = New System.Drawing.Size(30, 26)
        Me.btnFor.TabIndex = 3
        Me.btnFor.Text = ">>"
        Me.btnFor.UseVisualStyleBackColor = False
        '
        'lblPanel3Fix1
        '
        Me.lblPanel3Fix1.AutoSize = True
        Me.lblPanel3Fix1.Font = New System.Drawing.Font("メイリオ", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lblPanel3Fix1.Location = New System.Drawing.Point(5, 5)
        Me.lblPanel3Fix1.Name = "lblPanel3Fix1"
        Me.lblPanel3Fix1.Size = New System.Drawing.Size(128, 18)
        Me.lblPanel3Fix1.TabIndex = 82
        Me.lblPanel3Fix1.Text = "世代を選択して下さい"
        '
        'btnNext
        '
        Me.btnNext.BackColor = System.Drawing.Color.FromArgb(CType(CType(75, Byte), Integer), CType(CType(129, Byte), Integer), CType(CType(153, Byte), Integer))
        Me.btnNext.Cursor = System.Windows.Forms.Cursors.Hand
        Me.btnNext.Enabled = False
        Me.btnNext.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnNext.Font = New System.Drawing.Font("MS UI Gothic", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.btnNext.ForeColor = System.Drawing.Color.White
        Me.btnNext.Location = New System.Drawing.Point(126, 26)
        Me.btnNext.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.btnNext.Name = "btnNext"
        Me.btnNext.Size = New System.Drawing.Size(22, 26)
        Me.btnNext.TabIndex = 2
        Me.btnNext.Text = ">"
        Me.btnNext.UseVisualStyleBackColor = False
        '
        'btnPrev
        '
        Me.btnPrev.BackColor = System.Drawing.Color.FromArgb(CType(CType(75, Byte), Integer), CType(CType(129, Byte), Integer), CType(CType(153, Byte), Integer))
        Me.btnPrev.Cursor = System.Windows.Forms.Cursors.Hand
        Me.btnPrev.Enabled = False
        Me.btnPrev.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnPrev.Font = New System.Drawing.Font("MS UI Gothic", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.btnPrev.ForeColor = System.Drawing.Color.White
        Me.btnPrev.Location = New System.Drawing.Point(38, 26)
        Me.btnPrev.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.btnPrev.Name = "btnPrev"
        Me.btnPrev.Size = New System.Drawing.Size(22, 26)
        Me.btnPrev.TabIndex = 1
        Me.btnPrev.Text = "<"
        Me.btnPrev.UseVisualStyleBackColor = False
        '
        'SplitContainer2
        '
        Me.SplitContainer2.BackColor = System.Drawing.Color.Transparent
        Me.SplitContainer2.Dock = System.Windows.Forms.DockStyle.Fill
        Me.SplitContainer2.FixedPanel = System.Windows.Forms.FixedPanel.Panel2
        Me.SplitContainer2.IsSplitterFixed = True
        Me.SplitContainer2.Location = New System.Drawing.Point(0, 0)
        Me.SplitContainer2.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.SplitContainer2.Name = "SplitContainer2"
        Me.SplitContainer2.Orientation = System.Windows.Forms.Orientation.Horizontal
        '
        'SplitContainer2.Panel1
        '
        Me.SplitContainer2.Panel1.Controls.Add(Me.SplitContainer3)
        '
        'SplitContainer2.Panel2
        '
        Me.SplitContainer2.Panel2.BackColor = System.Drawing.Color.Transparent
        Me.SplitContainer2.Panel2.Controls.Add(Me.chbNetworkDrive)
        Me.SplitContainer2.Panel2.Controls.Add(Me.chbMyShare)
        Me.SplitContainer2.Panel2.Controls.Add(Me.btnDoDelete)
        Me.SplitContainer2.Panel2.Controls.Add(Me.btnDoRestore)
        Me.SplitContainer2.Panel2.Controls.Add(Me.grpBoxDst)
        Me.SplitContainer2.Panel2MinSize = 96
        Me.SplitContainer2.Size = New System.Drawing.Size(800, 541)
        Me.SplitContainer2.SplitterDistance = 444
        Me.SplitContainer2.SplitterWidth = 1
        Me.SplitContainer2.TabIndex = 0
        '
        'SplitContainer3
        '
        Me.SplitContainer3.Dock = System.Windows.Forms.DockStyle.Fill
        Me.SplitContainer3.Location = New System.Drawing.Point(0, 0)
        Me.SplitContainer3.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.SplitContainer3.Name = "SplitContainer3"
        '
        'SplitContainer3.Panel1
        '
        Me.SplitContainer3.Panel1.Controls.Add(Me.TreeViewRestore)
        Me.SplitContainer3.Panel1MinSize = 100
        '
        'SplitContainer3.Panel2
        '
        Me.SplitContainer3.Panel2.Controls.Add(Me.SplitContainer4)
        Me.SplitContainer3.Panel2MinSize = 100
        Me.SplitContainer3.Size = New System.Drawing.Size(800, 444)
        Me.SplitContainer3.SplitterDistance = 253
        Me.SplitContainer3.SplitterWidth = 1
        Me.SplitContainer3.TabIndex = 0
        '
        'TreeViewRestore
        '
        Me.TreeViewRestore.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.TreeViewRestore.Dock = System.Windows.Forms.DockStyle.Fill
        Me.TreeViewRestore.Font = New System.Drawing.Font("メイリオ", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.TreeViewRestore.HideSelection = False
        Me.TreeViewRestore.ImageIndex = 0
        Me.TreeViewRestore.ImageList = Me.ImageListForTreeView
        Me.TreeViewRestore.Location = New System.Drawing.Point(0, 0)
        Me.TreeViewRestore.Name = "TreeViewRestore"
        Me.TreeViewRestore.SelectedImageIndex = 0
        Me.TreeViewRestore.Size = New System.Drawing.Size(253, 444)
        Me.TreeViewRestore.TabIndex = 4
        '
        'SplitContainer4
        '
        Me.SplitContainer4.Dock = System.Windows.Forms.DockStyle.Fill
        Me.SplitContainer4.FixedPanel = System.Windows.Forms.FixedPanel.Panel2
        Me.SplitContainer4.IsSplitterFixed = True
        Me.SplitContainer4.Location = New System.Drawing.Point(0, 0)
        Me.SplitContainer4.Name = "SplitContainer4"
        Me.SplitContainer4.Orientation = System.Windows.Forms.Orientation.Horizontal
        '
        'SplitContainer4.Panel1
        '
        Me.SplitContainer4.Panel1.Controls.Add(Me.ListViewRestore)
        '
        'SplitContainer4.Panel2
        '
        Me.SplitContainer4.Panel2.Controls.Add(Me.btnSelectNone)
        Me.SplitContainer4.Panel2.Controls.Add(Me.btnSelectAll)
        Me.SplitContainer4.Panel2.Controls.Add(Me.btnUpperFolder)
        Me.SplitContainer4.Panel2MinSize = 34
        Me.SplitContainer4.Size = New System.Drawing.Size(546, 444)
        Me.SplitContainer4.SplitterDistance = 409
        Me.SplitContainer4.SplitterWidth = 1
        Me.SplitContainer4.TabIndex = 0
        '
        'ListViewRestore
        '
        Me.ListViewRestore.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.ListViewRestore.CheckBoxes = True
        Me.ListViewRestore.Columns.AddRange(New System.Windows.Forms.ColumnHeader() {Me.ColumnHeader11, Me.ColumnHeader12, Me.ColumnHeader13, Me.ColumnHeader14})
        Me.ListViewRestore.Dock = System.Windows.Forms.DockStyle.Fill
        Me.ListViewRestore.Font = New System.Drawing.Font("メイリオ", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.ListViewRestore.FullRowSelect = True
        Me.ListViewRestore.LargeImageList = Me.ImageListForIcon
        Me.ListViewRestore.Location = New System.Drawing.Point(0, 0)
        Me.ListViewRestore.MultiSelect = False
        Me.ListViewRestore.Name = "ListViewRestore"
        Me.ListViewRestore.Size = New System.Drawing.Size(546, 409)
        Me.ListViewRestore.SmallImageList = Me.ImageListForIcon
        Me.ListViewRestore.TabIndex = 5
        Me.ListViewRestore.UseCompatibleStateImageBehavior = False
        Me.ListViewRestore.View = System.Windows.Forms.View.Details
        '
        'ColumnHeader11
        '
        Me.ColumnHeader11.Text = "名前"
        Me.ColumnHeader11.Width = 180
        '
        'ColumnHeader12
        '
        Me.ColumnHeader12.Text = "サイズ(KB)"
        Me.ColumnHeader12.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.ColumnHeader12.Width = 90
        '
        'ColumnHeader13
        '
        Me.ColumnHeader13.Text = "種類"
        Me.ColumnHeader13.Width = 120
        '
        'ColumnHeader14
        '
        Me.ColumnHeader14.Text = "更新日時"
        Me.ColumnHeader14.Width = 126
        '
        'ImageListForIcon
        '
        Me.ImageListForIcon.ColorDepth = System.Windows.Forms.ColorDepth.Depth32Bit
        Me.ImageListForIcon.ImageSize = New System.Drawing.Size(16, 16)
        Me.ImageListForIcon.TransparentColor = System.Drawing.Color.Transparent
        '
        'btnSelectNone
        '
        Me.btnSelectNone.BackColor = System.Drawing.Color.FromArgb(CType(CType(75, Byte), Integer), CType(CType(129, Byte), Integer), CType(CType(153, Byte), Integer))
        Me.btnSelectNone.Cursor = System.Windows.Forms.Cursors.Hand
        Me.btnSelectNone.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnSelectNone.Font = New System.Drawing.Font("メイリオ", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.btnSelectNone.ForeColor = System.Drawing.Color.White
        Me.btnSelectNone.Location = New System.Drawing.Point(249, 5)
        Me.btnSelectNone.Name = "btnSelectNone"
        Me.btnSelectNone.Size = New System.Drawing.Size(75, 28)
        Me.btnSelectNone.TabIndex = 11
        Me.btnSelectNone.Text = "全解除"
        Me.btnSelectNone.UseVisualStyleBackColor = False
        '
        'btnSelectAll
        '
        Me.btnSelectAll.BackColor = System.Drawing.Color.FromArgb(CType(CType(75, Byte), Integer), CType(CType(129, Byte), Integer), CType(CType(153, Byte), Integer))
        Me.btnSelectAll.Cursor = System.Windows.Forms.Cursors.Hand
        Me.btnSelectAll.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnSelectAll.Font = New System.Drawing.Font("メイリオ", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.btnSelectAll.ForeColor = System.Drawing.Color.White
        Me.btnSelectAll.Location = New System.Drawing.Point(168, 5)
        Me.btnSelectAll.Name = "btnSelectAll"
        Me.btnSelectAll.Size = New System.Drawing.Size(75, 28)
        Me.btnSelectAll.TabIndex = 10
        Me.btnSelectAll.Text = "全選択"
        Me.btnSelectAll.UseVisualStyleBackColor = False
        '
        'btnUpperFolder
        '
        Me.btnUpperFolder.BackColor = System.Drawing.Color.FromArgb(CType(CType(75, Byte), Integer), CType(CType(129, Byte), Integer), CType(CType(153, Byte), Integer))
        Me.btnUpperFolder.Cursor = System.Windows.Forms.Cursors.Hand
        Me.btnUpperFolder.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnUpperFolder.Font = New System.Drawing.Font("メイリオ", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.btnUpperFolder.ForeColor = System.Drawing.Color.White
        Me.btnUpperFolder.Location = New System.Drawing.Point(6, 5)
        Me.btnUpperFolder.Name = "btnUpperFolder"
        Me.btnUpperFolder.Size = New System.Drawing.Size(90, 28)
        Me.btnUpperFolder.TabIndex = 9
        Me.btnUpperFolder.Text = "上位フォルダ"
        Me.btnUpperFolder.UseVisualStyleBackColor = False
        '
        'chbNetworkDrive
        '
        Me.chbNetworkDrive.AutoSize = True
        Me.chbNetworkDrive.Location = New System.Drawing.Point(688, 41)
        Me.chbNetworkDrive.Name = "chbNetworkDrive"
        Me.chbNetworkDrive.Size = New System.Drawing.Size(108, 22)
        Me.chbNetworkDrive.TabIndex = 16
        Me.chbNetworkDrive.Text = "NetworkDrive"
        Me.chbNetworkDrive.UseVisualStyleBackColor = True
        Me.chbNetworkDrive.Visible = False
        '
        'chbMyShare
        '
        Me.chbMyShare.AutoSize = True
        Me.chbMyShare.Location = New System.Drawing.Point(688, 13)
        Me.chbMyShare.Name = "chbMyShare"
        Me.chbMyShare.Size = New System.Drawing.Size(78, 22)
        Me.chbMyShare.TabIndex = 15
        Me.chbMyShare.Text = "MyShare"
        Me.chbMyShare.UseVisualStyleBackColor = True
        Me.chbMyShare.Visible = False
        '
        'btnDoDelete
        '
        Me.btnDoDelete.BackColor = System.Drawing.Color.FromArgb(CType(CType(75, Byte), Integer), CType(CType(129, Byte), Integer), CType(CType(153, Byte), Integer))
        Me.btnDoDelete.Cursor = System.Windows.Forms.Cursors.Hand
        Me.btnDoDelete.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnDoDelete.Font = New System.Drawing.Font("メイリオ", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.btnDoDelete.ForeColor = System.Drawing.Color.White
        Me.btnDoDelete.Location = New System.Drawing.Point(531, 51)
        Me.btnDoDelete.Name = "btnDoDelete"
        Me.btnDoDelete.Size = New System.Drawing.Size(90, 30)
        Me.btnDoDelete.TabIndex = 11
        Me.btnDoDelete.Text = "削除"
        Me.btnDoDelete.UseVisualStyleBackColor = False
        '
        'btnDoRestore
        '
        Me.btnDoRestore.BackColor = System.Drawing.Color.FromArgb(CType(CType(75, Byte), Integer), CType(CType(129, Byte), Integer), CType(CType(153, Byte), Integer))
        Me.btnDoRestore.Cursor = System.Windows.Forms.Cursors.Hand
        Me.btnDoRestore.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnDoRestore.Font = New System.Drawing.Font("メイリオ", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.btnDoRestore.ForeColor = System.Drawing.Color.White
        Me.btnDoRestore.Location = New System.Drawing.Point(531, 13)
        Me.btnDoRestore.Name = "btnDoRestore"
        Me.btnDoRestore.Size = New System.Drawing.Size(90, 30)
        Me.btnDoRestore.TabIndex = 10
        Me.btnDoRestore.Text = "リストア"
        Me.btnDoRestore.UseVisualStyleBackColor = False
        '
        'grpBoxDst
        '
        Me.grpBoxDst.BackColor = System.Drawing.Color.Transparent
        Me.grpBoxDst.Controls.Add(Me.lblKindFolder)
        Me.grpBoxDst.Controls.Add(Me.txtRestoreFolderPath)
        Me.grpBoxDst.Controls.Add(Me.rdbRestoreSelect2)
        Me.grpBoxDst.Controls.Add(Me.rdbRestoreSelect1)
        Me.grpBoxDst.Controls.Add(Me.btnRestoreOpenFolder)
        Me.grpBoxDst.Font = New System.Drawing.Font("メイリオ", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.grpBoxDst.Location = New System.Drawing.Point(8, 2)
        Me.grpBoxDst.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.grpBoxDst.Name = "grpBoxDst"
        Me.grpBoxDst.Padding = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.grpBoxDst.Size = New System.Drawing.Size(512, 83)
        Me.grpBoxDst.TabIndex = 9
        Me.grpBoxDst.TabStop = False
        Me.grpBoxDst.Text = "リストア先を選択"
        '
        'lblKindFolder
        '
        Me.lblKindFolder.AutoSize = True
        Me.lblKindFolder.Location = New System.Drawing.Point(360, 25)
        Me.lblKindFolder.Name = "lblKindFolder"
        Me.lblKindFolder.Size = New System.Drawing.Size(29, 18)
        Me.lblKindFolder.TabIndex = 13
        Me.lblKindFolder.Text = "***"
        Me.lblKindFolder.Visible = False
        '
        'txtRestoreFolderPath
        '
        Me.txtRestoreFolderPath.BackColor = System.Drawing.SystemColors.Window
        Me.txtRestoreFolderPath.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.txtRestoreFolderPath.Font = New System.Drawing.Font("メイリオ", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.txtRestoreFolderPath.Location = New System.Drawing.Point(15, 48)
        Me.txtRestoreFolderPath.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.txtRestoreFolderPath.Name = "txtRestoreFolderPath"
        Me.txtRestoreFolderPath.ReadOnly = True
        Me.txtRestoreFolderPath.Size = New System.Drawing.Size(423, 24)
        Me.txtRestoreFolderPath.TabIndex = 2
        Me.txtRestoreFolderPath.TabStop = False
        '
        'rdbRestoreSelect2
        '
        Me.rdbRestoreSelect2.AutoSize = True
        Me.rdbRestoreSelect2.Checked = True
        Me.rdbRestoreSelect2.Font = New System.Drawing.Font("メイリオ", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.rdbRestoreSelect2.Location = New System.Drawing.Point(15, 22)
        Me.rdbRestoreSelect2.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.rdbRestoreSelect2.Name = "rdbRestoreSelect2"
        Me.rdbRestoreSelect2.Size = New System.Drawing.Size(182, 22)
        Me.rdbRestoreSelect2.TabIndex = 0
        Me.rdbRestoreSelect2.TabStop = True
        Me.rdbRestoreSelect2.Text = "一時フォルダに戻す（推奨）"
        Me.rdbRestoreSelect2.UseVisualStyleBackColor = True
        '
        'rdbRestoreSelect1
        '
        Me.rdbRestoreSelect1.AutoSize = True
        Me.rdbRestoreSelect1.Font = New System.Drawing.Font("メイリオ", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.rdbRestoreSelect1.Location = New System.Drawing.Point(205, 22)
        Me.rdbRestoreSelect1.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.rdbRestoreSelect1.Name = "rdbRestoreSelect1"
        Me.rdbRestoreSelect1.Size = New System.Drawing.Size(110, 22)
        Me.rdbRestoreSelect1.TabIndex = 1
        Me.rdbRestoreSelect1.Text = "元の場所に戻す"
        Me.rdbRestoreSelect1.UseVisualStyleBackColor = True
        '
        'btnRestoreOpenFolder
        '
        Me.btnRestoreOpenFolder.BackColor = System.Drawing.Color.FromArgb(CType(CType(75, Byte), Integer), CType(CType(129, Byte), Integer), CType(CType(153, Byte), Integer))
        Me.btnRestoreOpenFolder.Cursor = System.Windows.Forms.Cursors.Hand
        Me.btnRestoreOpenFolder.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnRestoreOpenFolder.Font = New System.Drawing.Font("メイリオ", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.btnRestoreOpenFolder.ForeColor = System.Drawing.Color.White
        Me.btnRestoreOpenFolder.ImageIndex = 1
        Me.btnRestoreOpenFolder.Location = New System.Drawing.Point(450, 42)
        Me.btnRestoreOpenFolder.Name = "btnRestoreOpenFolder"
        Me.btnRestoreOpenFolder.Size = New System.Drawing.Size(53, 30)
        Me.btnRestoreOpenFolder.TabIndex = 3
        Me.btnRestoreOpenFolder.Text = "参照"
        Me.btnRestoreOpenFolder.UseVisualStyleBackColor = False
        '
        'ImageListExt
        '
        Me.ImageListExt.ImageStream = CType(resources.GetObject("ImageListExt.ImageStream"), System.Windows.Forms.ImageListStreamer)
        Me.ImageListExt.TransparentColor = System.Drawing.Color.Transparent
        Me.ImageListExt.Images.SetKeyName(0, "CloseFolder.ico")
        Me.ImageListExt.Images.SetKeyName(1, "OpenFolder.ico")
        Me.ImageListExt.Images.SetKeyName(2, "不明なドキュメント.ico")
        '
        'SettingRestore
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(96.0!, 96.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Dpi
        Me.BackColor = System.Drawing.Color.FromArgb(CType(CType(237, Byte), Integer), CType(CType(242, Byte), Integer), CType(CType(245, Byte), Integer))
        Me.Controls.Add(Me.SplitContainer1)
        Me.Font = New System.Drawing.Font("メイリオ", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Name = "SettingRestore"
        Me.Size = New System.Drawing.Size(800, 600)
        Me.SplitContainerSet.ResumeLayout(False)
        Me.SplitContainer1.Panel1.ResumeLayout(False)
        Me.SplitContainer1.Panel1.PerformLayout()
        Me.SplitContainer1.Panel2.ResumeLayout(False)
        Me.SplitContainer1.ResumeLayout(False)
        Me.SplitContainer2.Panel1.ResumeLayout(False)
        Me.SplitContainer2.Panel2.ResumeLayout(False)
        Me.SplitContainer2.Panel2.PerformLayout()
        Me.SplitContainer2.ResumeLayout(False)
        Me.SplitContainer3.Panel1.ResumeLayout(False)
        Me.SplitContainer3.Panel2.ResumeLayout(False)
        Me.SplitContainer3.ResumeLayout(False)
        Me.SplitContainer4.Panel1.ResumeLayout(False)
        Me.SplitContainer4.Panel2.ResumeLayout(False)
        Me.SplitContainer4.ResumeLayout(False)
        Me.grpBoxDst.ResumeLayout(False)
        Me.grpBoxDst.PerformLayout()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents SplitContainerSet As System.Windows.Forms.SplitContainer
    Friend WithEvents SplitContainer1 As System.Windows.Forms.SplitContainer
    Friend WithEvents SplitContainer2 As System.Windows.Forms.SplitContainer
    Friend WithEvents lblGeneration As System.Windows.Forms.Label
    Friend WithEvents btnRev As System.Windows.Forms.Button
    Friend WithEvents btnFor As System.Windows.Forms.Button
    Friend WithEvents lblPanel3Fix1 As System.Windows.Forms.Label
    Friend WithEvents btnNext As System.Windows.Forms.Button
    Friend WithEvents btnPrev As System.Windows.Forms.Button
    Friend WithEvents btnSearch As System.Windows.Forms.Button
    Friend WithEvents SplitContainer3 As System.Windows.Forms.SplitContainer
    Friend WithEvents TreeViewRestore As System.Windows.Forms.TreeView
    Friend WithEvents grpBoxDst As System.Windows.Forms.GroupBox
    Friend WithEvents txtRestoreFolderPath As System.Windows.Forms.TextBox
    Friend WithEvents rdbRestoreSelect2 As System.Windows.Forms.RadioButton
    Friend WithEvents rdbRestoreSelect1 As System.Windows.Forms.RadioButton
    Friend WithEvents btnRestoreOpenFolder As System.Windows.Forms.Button
    Friend WithEvents btnDoDelete As System.Windows.Forms.Button
    Friend WithEvents btnDoRestore As System.Windows.Forms.Button
    Friend WithEvents SplitContainer4 As System.Windows.Forms.SplitContainer
    Friend WithEvents ListViewRestore As System.Windows.Forms.ListView
    Friend WithEvents ColumnHeader11 As System.Windows.Forms.ColumnHeader
    Friend WithEvents ColumnHeader12 As System.Windows.Forms.ColumnHeader
    Friend WithEvents ColumnHeader13 As System.Windows.Forms.ColumnHeader
    Friend WithEvents ColumnHeader14 As System.Windows.Forms.ColumnHeader
    Friend WithEvents ImageListForTreeView As System.Windows.Forms.ImageList
    Friend WithEvents ImageListForIcon As System.Windows.Forms.ImageList
    Friend WithEvents ToolTipForNode As System.Windows.Forms.ToolTip
    Friend WithEvents lblKindFolder As System.Windows.Forms.Label
    Friend WithEvents lblCntGen As System.Windows.Forms.Label
    Friend WithEvents lblMax As System.Windows.Forms.Label
    Friend WithEvents lblMin As System.Windows.Forms.Label
    Friend WithEvents TreeViewSave As System.Windows.Forms.TreeView
    Friend WithEvents btnSelectNone As System.Windows.Forms.Button
    Friend WithEvents btnSelectAll As System.Windows.Forms.Button
    Friend WithEvents btnUpperFolder As System.Windows.Forms.Button
    Friend WithEvents cmbSelBackupSet As System.Windows.Forms.ComboBox
    Friend WithEvents lblPanel3Fix2 As System.Windows.Forms.Label
    Friend WithEvents ImageListExt As System.Windows.Forms.ImageList
    Friend WithEvents chbNetworkDrive As System.Windows.Forms.CheckBox
    Friend WithEvents chbMyShare As System.Windows.Forms.CheckBox

End Class
