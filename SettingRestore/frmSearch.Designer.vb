<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmSearch
    Inherits System.Windows.Forms.Form

    'フォームがコンポーネントの一覧をクリーンアップするために dispose をオーバーライドします。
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

    'Windows フォーム デザイナで必要です。
    Private components As System.ComponentModel.IContainer

    'メモ: 以下のプロシージャは Windows フォーム デザイナで必要です。
    'Windows フォーム デザイナを使用して変更できます。  
    'コード エディタを使って変更しないでください。
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmSearch))
        Me.SplitContainer1 = New System.Windows.Forms.SplitContainer()
        Me.btnCancelSearch = New System.Windows.Forms.Button()
        Me.lblFixSlash4 = New System.Windows.Forms.Label()
        Me.lblFixSlash3 = New System.Windows.Forms.Label()
        Me.txtDayE = New System.Windows.Forms.TextBox()
        Me.txtMonthE = New System.Windows.Forms.TextBox()
        Me.txtYearE = New System.Windows.Forms.TextBox()
        Me.lblFixFromTo = New System.Windows.Forms.Label()
        Me.lblFixSlash2 = New System.Windows.Forms.Label()
        Me.lblFixSlash1 = New System.Windows.Forms.Label()
        Me.txtDayS = New System.Windows.Forms.TextBox()
        Me.txtMonthS = New System.Windows.Forms.TextBox()
        Me.txtYearS = New System.Windows.Forms.TextBox()
        Me.chkboxIncludeUpdate = New System.Windows.Forms.CheckBox()
        Me.lblSearchPath = New System.Windows.Forms.Label()
        Me.txtSearchPath = New System.Windows.Forms.TextBox()
        Me.lblFreeWord = New System.Windows.Forms.Label()
        Me.lblExplain = New System.Windows.Forms.Label()
        Me.btnDoSearch = New System.Windows.Forms.Button()
        Me.txtFreeWord = New System.Windows.Forms.TextBox()
        Me.SplitContainer2 = New System.Windows.Forms.SplitContainer()
        Me.ListViewResult = New System.Windows.Forms.ListView()
        Me.ColumnHeaderS1 = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.ColumnHeaderS2 = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.ColumnHeaderS3 = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.ColumnHeaderS4 = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.ColumnHeaderS5 = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.TableLayoutPanel1 = New System.Windows.Forms.TableLayoutPanel()
        Me.btnDelete = New System.Windows.Forms.Button()
        Me.btnDoRestore = New System.Windows.Forms.Button()
        Me.btnClose = New System.Windows.Forms.Button()
        Me.grpBoxPanel3Dst = New System.Windows.Forms.GroupBox()
        Me.txtRestoreFolderPath = New System.Windows.Forms.TextBox()
        Me.rdbRestoreSelect2 = New System.Windows.Forms.RadioButton()
        Me.rdbRestoreSelect1 = New System.Windows.Forms.RadioButton()
        Me.btnRestoreOpenFolder = New System.Windows.Forms.Button()
        Me.ColumnHeader1 = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.ColumnHeader2 = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.ColumnHeader3 = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.ColumnHeader4 = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.ColumnHeader5 = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.SplitContainer1.Panel1.SuspendLayout()
        Me.SplitContainer1.Panel2.SuspendLayout()
        Me.SplitContainer1.SuspendLayout()
        Me.SplitContainer2.Panel1.SuspendLayout()
        Me.SplitContainer2.Panel2.SuspendLayout()
        Me.SplitContainer2.SuspendLayout()
        Me.TableLayoutPanel1.SuspendLayout()
        Me.grpBoxPanel3Dst.SuspendLayout()
        Me.SuspendLayout()
        '
        'SplitContainer1
        '
        Me.SplitContainer1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.SplitContainer1.FixedPanel = System.Windows.Forms.FixedPanel.Panel1
        Me.SplitContainer1.IsSplitterFixed = True
        Me.SplitContainer1.Location = New System.Drawing.Point(0, 0)
        Me.SplitContainer1.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.SplitContainer1.Name = "SplitContainer1"
        Me.SplitContainer1.Orientation = System.Windows.Forms.Orientation.Horizontal
        '
        'SplitContainer1.Panel1
        '
        Me.SplitContainer1.Panel1.Controls.Add(Me.btnCancelSearch)
        Me.SplitContainer1.Panel1.Controls.Add(Me.lblFixSlash4)
        Me.SplitContainer1.Panel1.Controls.Add(Me.lblFixSlash3)
        Me.SplitContainer1.Panel1.Controls.Add(Me.txtDayE)
        Me.SplitContainer1.Panel1.Controls.Add(Me.txtMonthE)
        Me.SplitContainer1.Panel1.Controls.Add(Me.txtYearE)
        Me.SplitContainer1.Panel1.Controls.Add(Me.lblFixFromTo)
        Me.SplitContainer1.Panel1.Controls.Add(Me.lblFixSlash2)
        Me.SplitContainer1.Panel1.Controls.Add(Me.lblFixSlash1)
        Me.SplitContainer1.Panel1.Controls.Add(Me.txtDayS)
        Me.SplitContainer1.Panel1.Controls.Add(Me.txtMonthS)
        Me.SplitContainer1.Panel1.Controls.Add(Me.txtYearS)
        Me.SplitContainer1.Panel1.Controls.Add(Me.chkboxIncludeUpdate)
        Me.SplitContainer1.Panel1.Controls.Add(Me.lblSearchPath)
        Me.SplitContainer1.Panel1.Controls.Add(Me.txtSearchPath)
        Me.SplitContainer1.Panel1.Controls.Add(Me.lblFreeWord)
        Me.SplitContainer1.Panel1.Controls.Add(Me.lblExplain)
        Me.SplitContainer1.Panel1.Controls.Add(Me.btnDoSearch)
        Me.SplitContainer1.Panel1.Controls.Add(Me.txtFreeWord)
        '
        'SplitContainer1.Panel2
        '
        Me.SplitContainer1.Panel2.Controls.Add(Me.SplitContainer2)
        Me.SplitContainer1.Panel2MinSize = 120
        Me.SplitContainer1.Size = New System.Drawing.Size(578, 659)
        Me.SplitContainer1.SplitterDistance = 160
        Me.SplitContainer1.SplitterWidth = 1
        Me.SplitContainer1.TabIndex = 0
        '
        'btnCancelSearch
        '
        Me.btnCancelSearch.BackColor = System.Drawing.Color.FromArgb(CType(CType(75, Byte), Integer), CType(CType(129, Byte), Integer), CType(CType(153, Byte), Integer))
        Me.btnCancelSearch.Cursor = System.Windows.Forms.Cursors.Default
        Me.btnCancelSearch.Enabled = False
        Me.btnCancelSearch.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnCancelSearch.ForeColor = System.Drawing.Color.White
        Me.btnCancelSearch.Location = New System.Drawing.Point(446, 120)
        Me.btnCancelSearch.Name = "btnCancelSearch"
        Me.btnCancelSearch.Size = New System.Drawing.Size(84, 28)
        Me.btnCancelSearch.TabIndex = 79
        Me.btnCancelSearch.Text = "検索中止"
        Me.btnCancelSearch.UseVisualStyleBackColor = False
        '
        'lblFixSlash4
        '
        Me.lblFixSlash4.AutoSize = True
        Me.lblFixSlash4.Enabled = False
        Me.lblFixSlash4.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lblFixSlash4.Location = New System.Drawing.Point(380, 135)
        Me.lblFixSlash4.Name = "lblFixSlash4"
        Me.lblFixSlash4.Size = New System.Drawing.Size(14, 13)
        Me.lblFixSlash4.TabIndex = 78
        Me.lblFixSlash4.Text = "/"
        '
        'lblFixSlash3
        '
        Me.lblFixSlash3.AutoSize = True
        Me.lblFixSlash3.Enabled = False
        Me.lblFixSlash3.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lblFixSlash3.Location = New System.Drawing.Point(340, 135)
        Me.lblFixSlash3.Name = "lblFixSlash3"
        Me.lblFixSlash3.Size = New System.Drawing.Size(14, 13)
        Me.lblFixSlash3.TabIndex = 77
        Me.lblFixSlash3.Text = "/"
        '
        'txtDayE
        '
        Me.txtDayE.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.txtDayE.Enabled = False
        Me.txtDayE.Font = New System.Drawing.Font("メイリオ", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.txtDayE.ImeMode = System.Windows.Forms.ImeMode.Disable
        Me.txtDayE.Location = New System.Drawing.Point(396, 131)
        Me.txtDayE.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.txtDayE.MaxLength = 2
        Me.txtDayE.Name = "txtDayE"
        Me.txtDayE.Size = New System.Drawing.Size(24, 24)
        Me.txtDayE.TabIndex = 7
        Me.txtDayE.Text = "DD"
        '
        'txtMonthE
        '
        Me.txtMonthE.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.txtMonthE.Enabled = False
        Me.txtMonthE.Font = New System.Drawing.Font("メイリオ", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.txtMonthE.ImeMode = System.Windows.Forms.ImeMode.Disable
        Me.txtMonthE.Location = New System.Drawing.Point(356, 131)
        Me.txtMonthE.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.txtMonthE.MaxLength = 2
        Me.txtMonthE.Name = "txtMonthE"
        Me.txtMonthE.Size = New System.Drawing.Size(24, 24)
        Me.txtMonthE.TabIndex = 6
        Me.txtMonthE.Text = "MM"
        '
        'txtYearE
        '
        Me.txtYearE.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.txtYearE.Enabled = False
        Me.txtYearE.Font = New System.Drawing.Font("メイリオ", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.txtYearE.ImeMode = System.Windows.Forms.ImeMode.Disable
        Me.txtYearE.Location = New System.Drawing.Point(304, 131)
        Me.txtYearE.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.txtYearE.MaxLength = 4
        Me.txtYearE.Name = "txtYearE"
        Me.txtYearE.Size = New System.Drawing.Size(36, 24)
        Me.txtYearE.TabIndex = 5
        Me.txtYearE.Text = "YYYY"
        '
        'lblFixFromTo
        '
        Me.lblFixFromTo.AutoSize = True
        Me.lblFixFromTo.Enabled = False
        Me.lblFixFromTo.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lblFixFromTo.Location = New System.Drawing.Point(281, 135)
        Me.lblFixFromTo.Name = "lblFixFromTo"
        Me.lblFixFromTo.Size = New System.Drawing.Size(21, 13)
        Me.lblFixFromTo.TabIndex = 76
        Me.lblFixFromTo.Text = "～"
        '
        'lblFixSlash2
        '
        Me.lblFixSlash2.AutoSize = True
        Me.lblFixSlash2.Enabled = False
        Me.lblFixSlash2.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lblFixSlash2.Location = New System.Drawing.Point(237, 135)
        Me.lblFixSlash2.Name = "lblFixSlash2"
        Me.lblFixSlash2.Size = New System.Drawing.Size(14, 13)
        Me.lblFixSlash2.TabIndex = 75
        Me.lblFixSlash2.Text = "/"
        '
        'lblFixSlash1
        '
        Me.lblFixSlash1.AutoSize = True
        Me.lblFixSlash1.Enabled = False
        Me.lblFixSlash1.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lblFixSlash1.Location = New System.Drawing.Point(197, 135)
        Me.lblFixSlash1.Name = "lblFixSlash1"
        Me.lblFixSlash1.Size = New System.Drawing.Size(14, 13)
        Me.lblFixSlash1.TabIndex = 74
        Me.lblFixSlash1.Text = "/"
        '
        'txtDayS
        '
        Me.txtDayS.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.txtDayS.Enabled = False
        Me.txtDayS.Font = New System.Drawing.Font("メイリオ", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.txtDayS.ImeMode = System.Windows.Forms.ImeMode.Disable
        Me.txtDayS.Location = New System.Drawing.Point(253, 131)
        Me.txtDayS.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.txtDayS.MaxLength = 2
        Me.txtDayS.Name = "txtDayS"
        Me.txtDayS.Size = New System.Drawing.Size(24, 24)
        Me.txtDayS.TabIndex = 4
        Me.txtDayS.Text = "DD"
        '
        'txtMonthS
        '
        Me.txtMonthS.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.txtMonthS.Enabled = False
        Me.txtMonthS.Font = New System.Drawing.Font("メイリオ", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.txtMonthS.ImeMode = System.Windows.Forms.ImeMode.Disable
        Me.txtMonthS.Location = New System.Drawing.Point(213, 131)
        Me.txtMonthS.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.txtMonthS.MaxLength = 2
        Me.txtMonthS.Name = "txtMonthS"
        Me.txtMonthS.Size = New System.Drawing.Size(24, 24)
        Me.txtMonthS.TabIndex = 3
        Me.txtMonthS.Text = "MM"
        '
        'txtYearS
        '
        Me.txtYearS.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.txtYearS.Enabled = False
        Me.txtYearS.Font = New System.Drawing.Font("メイリオ", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.txtYearS.ImeMode = System.Windows.Forms.ImeMode.Disable
        Me.txtYearS.Location = New System.Drawing.Point(161, 131)
        Me.txtYearS.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.txtYearS.MaxLength = 4
        Me.txtYearS.Name = "txtYearS"
        Me.txtYearS.Size = New System.Drawing.Size(36, 24)
        Me.txtYearS.TabIndex = 2
        Me.txtYearS.Text = "YYYY"
        '
        'chkboxIncludeUpdate
        '
        Me.chkboxIncludeUpdate.AutoSize = True
        Me.chkboxIncludeUpdate.Font = New System.Drawing.Font("メイリオ", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.chkboxIncludeUpdate.Location = New System.Drawing.Point(25, 133)
        Me.chkboxIncludeUpdate.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.chkboxIncludeUpdate.Name = "chkboxIncludeUpdate"
        Me.chkboxIncludeUpdate.Size = New System.Drawing.Size(126, 21)
        Me.chkboxIncludeUpdate.TabIndex = 1
        Me.chkboxIncludeUpdate.Text = "更新日時の期間指定"
        Me.chkboxIncludeUpdate.UseVisualStyleBackColor = True
        '
        'lblSearchPath
        '
        Me.lblSearchPath.AutoSize = True
        Me.lblSearchPath.Location = New System.Drawing.Point(22, 31)
        Me.lblSearchPath.Name = "lblSearchPath"
        Me.lblSearchPath.Size = New System.Drawing.Size(80, 18)
        Me.lblSearchPath.TabIndex = 54
        Me.lblSearchPath.Text = "検索開始パス"
        '
        'txtSearchPath
        '
        Me.txtSearchPath.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.txtSearchPath.ForeColor = System.Drawing.Color.Gray
        Me.txtSearchPath.Location = New System.Drawing.Point(24, 53)
        Me.txtSearchPath.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.txtSearchPath.Name = "txtSearchPath"
        Me.txtSearchPath.ReadOnly = True
        Me.txtSearchPath.Size = New System.Drawing.Size(396, 25)
        Me.txtSearchPath.TabIndex = 53
        Me.txtSearchPath.TabStop = False
        '
        'lblFreeWord
        '
        Me.lblFreeWord.AutoSize = True
        Me.lblFreeWord.Location = New System.Drawing.Point(22, 82)
        Me.lblFreeWord.Name = "lblFreeWord"
        Me.lblFreeWord.Size = New System.Drawing.Size(392, 18)
        Me.lblFreeWord.TabIndex = 51
        Me.lblFreeWord.Text = "ファイル名、フォルダ名のすべてまたは一部（複数の場合は：区切り）"
        '
        'lblExplain
        '
        Me.lblExplain.AutoSize = True
        Me.lblExplain.Font = New System.Drawing.Font("メイリオ", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lblExplain.Location = New System.Drawing.Point(6, 6)
        Me.lblExplain.Name = "lblExplain"
        Me.lblExplain.Size = New System.Drawing.Size(308, 18)
        Me.lblExplain.TabIndex = 50
        Me.lblExplain.Text = "下の条件のいくつかまたはすべてで検索してください。"
        '
        'btnDoSearch
        '
        Me.btnDoSearch.BackColor = System.Drawing.Color.FromArgb(CType(CType(75, Byte), Integer), CType(CType(129, Byte), Integer), CType(CType(153, Byte), Integer))
        Me.btnDoSearch.Cursor = System.Windows.Forms.Cursors.Hand
        Me.btnDoSearch.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnDoSearch.ForeColor = System.Drawing.Color.White
        Me.btnDoSearch.Location = New System.Drawing.Point(446, 82)
        Me.btnDoSearch.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.btnDoSearch.Name = "btnDoSearch"
        Me.btnDoSearch.Size = New System.Drawing.Size(84, 28)
        Me.btnDoSearch.TabIndex = 8
        Me.btnDoSearch.Text = "検索開始"
        Me.btnDoSearch.UseVisualStyleBackColor = False
        '
        'txtFreeWord
        '
        Me.txtFreeWord.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.txtFreeWord.ForeColor = System.Drawing.Color.Gray
        Me.txtFreeWord.Location = New System.Drawing.Point(24, 103)
        Me.txtFreeWord.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.txtFreeWord.Name = "txtFreeWord"
        Me.txtFreeWord.Size = New System.Drawing.Size(396, 25)
        Me.txtFreeWord.TabIndex = 0
        Me.txtFreeWord.Text = "ここに検索キーワードを入力してください"
        '
        'SplitContainer2
        '
        Me.SplitContainer2.Dock = System.Windows.Forms.DockStyle.Fill
        Me.SplitContainer2.FixedPanel = System.Windows.Forms.FixedPanel.Panel2
        Me.SplitContainer2.IsSplitterFixed = True
        Me.SplitContainer2.Location = New System.Drawing.Point(0, 0)
        Me.SplitContainer2.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.SplitContainer2.MinimumSize = New System.Drawing.Size(578, 498)
        Me.SplitContainer2.Name = "SplitContainer2"
        Me.SplitContainer2.Orientation = System.Windows.Forms.Orientation.Horizontal
        '
        'SplitContainer2.Panel1
        '
        Me.SplitContainer2.Panel1.Controls.Add(Me.ListViewResult)
        '
        'SplitContainer2.Panel2
        '
        Me.SplitContainer2.Panel2.Controls.Add(Me.TableLayoutPanel1)
        Me.SplitContainer2.Panel2.Controls.Add(Me.grpBoxPanel3Dst)
        Me.SplitContainer2.Panel2MinSize = 100
        Me.SplitContainer2.Size = New System.Drawing.Size(578, 498)
        Me.SplitContainer2.SplitterDistance = 372
        Me.SplitContainer2.SplitterWidth = 1
        Me.SplitContainer2.TabIndex = 0
        '
        'ListViewResult
        '
        Me.ListViewResult.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.ListViewResult.Columns.AddRange(New System.Windows.Forms.ColumnHeader() {Me.ColumnHeaderS1, Me.ColumnHeaderS2, Me.ColumnHeaderS3, Me.ColumnHeaderS4, Me.ColumnHeaderS5})
        Me.ListViewResult.Dock = System.Windows.Forms.DockStyle.Fill
        Me.ListViewResult.Font = New System.Drawing.Font("MS UI Gothic", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.ListViewResult.FullRowSelect = True
        Me.ListViewResult.HideSelection = False
        Me.ListViewResult.Location = New System.Drawing.Point(0, 0)
        Me.ListViewResult.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.ListViewResult.Name = "ListViewResult"
        Me.ListViewResult.Size = New System.Drawing.Size(578, 372)
        Me.ListViewResult.TabIndex = 2
        Me.ListViewResult.UseCompatibleStateImageBehavior = False
        Me.ListViewResult.View = System.Windows.Forms.View.Details
        '
        'ColumnHeaderS1
        '
        Me.ColumnHeaderS1.Text = "ファイル名"
        Me.ColumnHeaderS1.Width = 130
        '
        'ColumnHeaderS2
        '
        Me.ColumnHeaderS2.Text = "場所"
        Me.ColumnHeaderS2.Width = 150
        '
        'ColumnHeaderS3
        '
        Me.ColumnHeaderS3.Text = "サイズ"
        Me.ColumnHeaderS3.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.ColumnHeaderS3.Width = 80
        '
        'ColumnHeaderS4
        '
        Me.ColumnHeaderS4.Text = "更新日時"
        Me.ColumnHeaderS4.Width = 110
        '
        'ColumnHeaderS5
        '
        Me.ColumnHeaderS5.Text = "世代"
        '
        'TableLayoutPanel1
        '
        Me.TableLayoutPanel1.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.TableLayoutPanel1.ColumnCount = 3
        Me.TableLayoutPanel1.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 33.33333!))
        Me.TableLayoutPanel1.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 33.33333!))
        Me.TableLayoutPanel1.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 33.33333!))
        Me.TableLayoutPanel1.Controls.Add(Me.btnDelete, 0, 0)
        Me.TableLayoutPanel1.Controls.Add(Me.btnDoRestore, 0, 0)
        Me.TableLayoutPanel1.Controls.Add(Me.btnClose, 2, 0)
        Me.TableLayoutPanel1.Location = New System.Drawing.Point(275, 88)
        Me.TableLayoutPanel1.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.TableLayoutPanel1.Name = "TableLayoutPanel1"
        Me.TableLayoutPanel1.RowCount = 1
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.TableLayoutPanel1.Size = New System.Drawing.Size(298, 34)
        Me.TableLayoutPanel1.TabIndex = 52
        '
        'btnDelete
        '
        Me.btnDelete.BackColor = System.Drawing.Color.FromArgb(CType(CType(75, Byte), Integer), CType(CType(129, Byte), Integer), CType(CType(153, Byte), Integer))
        Me.btnDelete.Cursor = System.Windows.Forms.Cursors.Hand
        Me.btnDelete.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnDelete.ForeColor = System.Drawing.Color.White
        Me.btnDelete.Location = New System.Drawing.Point(102, 3)
        Me.btnDelete.Name = "btnDelete"
        Me.btnDelete.Size = New System.Drawing.Size(80, 26)
        Me.btnDelete.TabIndex = 49
        Me.btnDelete.Text = "削除"
        Me.btnDelete.UseVisualStyleBackColor = False
        '
        'btnDoRestore
        '
        Me.btnDoRestore.BackColor = System.Drawing.Color.FromArgb(CType(CType(75, Byte), Integer), CType(CType(129, Byte), Integer), CType(CType(153, Byte), Integer))
        Me.btnDoRestore.Cursor = System.Windows.Forms.Cursors.Hand
        Me.btnDoRestore.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnDoRestore.ForeColor = System.Drawing.Color.White
        Me.btnDoRestore.Location = New System.Drawing.Point(3, 3)
        Me.btnDoRestore.Name = "btnDoRestore"
        Me.btnDoRestore.Size = New System.Drawing.Size(80, 26)
        Me.btnDoRestore.TabIndex = 43
        Me.btnDoRestore.Text = "リストア"
        Me.btnDoRestore.UseVisualStyleBackColor = False
        '
        'btnClose
        '
        Me.btnClose.BackColor = System.Drawing.Color.FromArgb(CType(CType(75, Byte), Integer), CType(CType(129, Byte), Integer), CType(CType(153, Byte), Integer))
        Me.btnClose.Cursor = System.Windows.Forms.Cursors.Hand
        Me.btnClose.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnClose.ForeColor = System.Drawing.Color.White
        Me.btnClose.Location = New System.Drawing.Point(201, 3)
        Me.btnClose.Name = "btnClose"
        Me.btnClose.Size = New System.Drawing.Size(80, 26)
        Me.btnClose.TabIndex = 48
        Me.btnClose.Text = "閉じる"
        Me.btnClose.UseVisualStyleBackColor = False
        '
        'grpBoxPanel3Dst
        '
        Me.grpBoxPanel3Dst.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.grpBoxPanel3Dst.BackColor = System.Drawing.Color.Transparent
        Me.grpBoxPanel3Dst.Controls.Add(Me.txtRestoreFolderPath)
        Me.grpBoxPanel3Dst.Controls.Add(Me.rdbRestoreSelect2)
        Me.grpBoxPanel3Dst.Controls.Add(Me.rdbRestoreSelect1)
        Me.grpBoxPanel3Dst.Controls.Add(Me.btnRestoreOpenFolder)
        Me.grpBoxPanel3Dst.Location = New System.Drawing.Point(5, 6)
        Me.grpBoxPanel3Dst.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.grpBoxPanel3Dst.Name = "grpBoxPanel3Dst"
        Me.grpBoxPanel3Dst.Padding = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.grpBoxPanel3Dst.Size = New System.Drawing.Size(568, 78)
        Me.grpBoxPanel3Dst.TabIndex = 51
        Me.grpBoxPanel3Dst.TabStop = False
        Me.grpBoxPanel3Dst.Text = "一時フォルダに戻す"
        '
        'txtRestoreFolderPath
        '
        Me.txtRestoreFolderPath.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtRestoreFolderPath.BackColor = System.Drawing.Color.White
        Me.txtRestoreFolderPath.Enabled = False
        Me.txtRestoreFolderPath.Location = New System.Drawing.Point(13, 23)
        Me.txtRestoreFolderPath.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.txtRestoreFolderPath.Name = "txtRestoreFolderPath"
        Me.txtRestoreFolderPath.ReadOnly = True
        Me.txtRestoreFolderPath.Size = New System.Drawing.Size(478, 25)
        Me.txtRestoreFolderPath.TabIndex = 2
        '
        'rdbRestoreSelect2
        '
        Me.rdbRestoreSelect2.AutoSize = True
        Me.rdbRestoreSelect2.Checked = True
        Me.rdbRestoreSelect2.Enabled = False
        Me.rdbRestoreSelect2.Location = New System.Drawing.Point(29, 50)
        Me.rdbRestoreSelect2.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.rdbRestoreSelect2.Name = "rdbRestoreSelect2"
        Me.rdbRestoreSelect2.Size = New System.Drawing.Size(182, 22)
        Me.rdbRestoreSelect2.TabIndex = 0
        Me.rdbRestoreSelect2.TabStop = True
        Me.rdbRestoreSelect2.Text = "一時フォルダに戻す（推奨）"
        Me.rdbRestoreSelect2.UseVisualStyleBackColor = True
        Me.rdbRestoreSelect2.Visible = False
        '
        'rdbRestoreSelect1
        '
        Me.rdbRestoreSelect1.AutoSize = True
        Me.rdbRestoreSelect1.Enabled = False
        Me.rdbRestoreSelect1.Location = New System.Drawing.Point(224, 50)
        Me.rdbRestoreSelect1.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.rdbRestoreSelect1.Name = "rdbRestoreSelect1"
        Me.rdbRestoreSelect1.Size = New System.Drawing.Size(110, 22)
        Me.rdbRestoreSelect1.TabIndex = 1
        Me.rdbRestoreSelect1.Text = "元の場所に戻す"
        Me.rdbRestoreSelect1.UseVisualStyleBackColor = True
        Me.rdbRestoreSelect1.Visible = False
        '
        'btnRestoreOpenFolder
        '
        Me.btnRestoreOpenFolder.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnRestoreOpenFolder.BackColor = System.Drawing.Color.FromArgb(CType(CType(75, Byte), Integer), CType(CType(129, Byte), Integer), CType(CType(153, Byte), Integer))
        Me.btnRestoreOpenFolder.Cursor = System.Windows.Forms.Cursors.Hand
        Me.btnRestoreOpenFolder.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnRestoreOpenFolder.ForeColor = System.Drawing.Color.White
        Me.btnRestoreOpenFolder.ImageIndex = 1
        Me.btnRestoreOpenFolder.Location = New System.Drawing.Point(500, 20)
        Me.btnRestoreOpenFolder.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.btnRestoreOpenFolder.Name = "btnRestoreOpenFolder"
        Me.btnRestoreOpenFolder.Size = New System.Drawing.Size(57, 30)
        Me.btnRestoreOpenFolder.TabIndex = 3
        Me.btnRestoreOpenFolder.Text = "参照"
        Me.btnRestoreOpenFolder.UseVisualStyleBackColor = False
        '
        'ColumnHeader1
        '
        Me.ColumnHeader1.Text = "ファイル名"
        Me.ColumnHeader1.Width = 150
        '
        'ColumnHeader2
        '
        Me.ColumnHeader2.Text = "場所"
        Me.ColumnHeader2.Width = 150
        '
        'ColumnHeader3
        '
        Me.ColumnHeader3.Text = "サイズ"
        Me.ColumnHeader3.Width = 100
        '
        'ColumnHeader4
        '
        Me.ColumnHeader4.Text = "更新日時"
        Me.ColumnHeader4.Width = 100
        '
        'ColumnHeader5
        '
        Me.ColumnHeader5.Text = "世代"
        Me.ColumnHeader5.Width = 100
        '
        'frmSearch
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(96.0!, 96.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Dpi
        Me.BackColor = System.Drawing.Color.FromArgb(CType(CType(237, Byte), Integer), CType(CType(242, Byte), Integer), CType(CType(245, Byte), Integer))
        Me.ClientSize = New System.Drawing.Size(578, 659)
        Me.Controls.Add(Me.SplitContainer1)
        Me.Font = New System.Drawing.Font("メイリオ", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Margin = New System.Windows.Forms.Padding(4)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.MinimumSize = New System.Drawing.Size(569, 697)
        Me.Name = "frmSearch"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "リストア - 検索リストア"
        Me.SplitContainer1.Panel1.ResumeLayout(False)
        Me.SplitContainer1.Panel1.PerformLayout()
        Me.SplitContainer1.Panel2.ResumeLayout(False)
        Me.SplitContainer1.ResumeLayout(False)
        Me.SplitContainer2.Panel1.ResumeLayout(False)
        Me.SplitContainer2.Panel2.ResumeLayout(False)
        Me.SplitContainer2.ResumeLayout(False)
        Me.TableLayoutPanel1.ResumeLayout(False)
        Me.grpBoxPanel3Dst.ResumeLayout(False)
        Me.grpBoxPanel3Dst.PerformLayout()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents SplitContainer1 As System.Windows.Forms.SplitContainer
    Friend WithEvents lblFreeWord As System.Windows.Forms.Label
    Friend WithEvents lblExplain As System.Windows.Forms.Label
    Friend WithEvents btnDoSearch As System.Windows.Forms.Button
    Friend WithEvents txtFreeWord As System.Windows.Forms.TextBox
    Friend WithEvents SplitContainer2 As System.Windows.Forms.SplitContainer
    Friend WithEvents ListViewResult As System.Windows.Forms.ListView
    Friend WithEvents ColumnHeaderS1 As System.Windows.Forms.ColumnHeader
    Friend WithEvents ColumnHeaderS2 As System.Windows.Forms.ColumnHeader
    Friend WithEvents ColumnHeaderS3 As System.Windows.Forms.ColumnHeader
    Friend WithEvents ColumnHeaderS4 As System.Windows.Forms.ColumnHeader
    Friend WithEvents ColumnHeaderS5 As System.Windows.Forms.ColumnHeader
    Friend WithEvents ColumnHeader1 As System.Windows.Forms.ColumnHeader
    Friend WithEvents ColumnHeader2 As System.Windows.Forms.ColumnHeader
    Friend WithEvents ColumnHeader3 As System.Windows.Forms.ColumnHeader
    Friend WithEvents ColumnHeader4 As System.Windows.Forms.ColumnHeader
    Friend WithEvents ColumnHeader5 As System.Windows.Forms.ColumnHeader
    Friend WithEvents txtSearchPath As System.Windows.Forms.TextBox
    Friend WithEvents lblSearchPath As System.Windows.Forms.Label
    Friend WithEvents grpBoxPanel3Dst As System.Windows.Forms.GroupBox
    Friend WithEvents txtRestoreFolderPath As System.Windows.Forms.TextBox
    Friend WithEvents rdbRestoreSelect2 As System.Windows.Forms.RadioButton
    Friend WithEvents rdbRestoreSelect1 As System.Windows.Forms.RadioButton
    Friend WithEvents btnRestoreOpenFolder As System.Windows.Forms.Button
    Friend WithEvents TableLayoutPanel1 As System.Windows.Forms.TableLayoutPanel
    Friend WithEvents btnClose As System.Windows.Forms.Button
    Friend WithEvents btnDoRestore As System.Windows.Forms.Button
    Friend WithEvents lblFixSlash4 As System.Windows.Forms.Label
    Friend WithEvents lblFixSlash3 As System.Windows.Forms.Label
    Friend WithEvents txtDayE As System.Windows.Forms.TextBox
    Friend WithEvents txtMonthE As System.Windows.Forms.TextBox
    Friend WithEvents txtYearE As System.Windows.Forms.TextBox
    Friend WithEvents lblFixFromTo As System.Windows.Forms.Label
    Friend WithEvents lblFixSlash2 As System.Windows.Forms.Label
    Friend WithEvents lblFixSlash1 As System.Windows.Forms.Label
    Friend WithEvents txtDayS As System.Windows.Forms.TextBox
    Friend WithEvents txtMonthS As System.Windows.Forms.TextBox
    Friend WithEvents txtYearS As System.Windows.Forms.TextBox
    Friend WithEvents chkboxIncludeUpdate As System.Windows.Forms.CheckBox
    Friend WithEvents btnCancelSearch As System.Windows.Forms.Button
    Friend WithEvents btnDelete As System.Windows.Forms.Button
End Class
