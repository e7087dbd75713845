Imports GrapeCity.Win.Buttons
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class userControlSupport
    Inherits System.Windows.Forms.UserControl

    'UserControl はコンポーネント一覧をクリーンアップするために dispose をオーバーライドします。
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(userControlSupport))
        Me.TableLayoutPanel1 = New System.Windows.Forms.TableLayoutPanel
        Me.grpBoxLicence = New System.Windows.Forms.GroupBox
        Me.pnlChg2 = New System.Windows.Forms.Panel
        Me.txtLimitSupport = New System.Windows.Forms.TextBox
        Me.lblFix4 = New System.Windows.Forms.Label
        Me.lblFix23 = New System.Windows.Forms.Label
        Me.lblFix22 = New System.Windows.Forms.Label
        Me.lblFix21 = New System.Windows.Forms.Label
        Me.txtKey21 = New System.Windows.Forms.TextBox
        Me.txtKey24 = New System.Windows.Forms.TextBox
        Me.txtKey22 = New System.Windows.Forms.TextBox
        Me.txtKey23 = New System.Windows.Forms.TextBox
        Me.lblFix3 = New System.Windows.Forms.Label
        Me.lblUserName = New System.Windows.Forms.Label
        Me.lblIDNo = New System.Windows.Forms.Label
        Me.lblFixUser = New System.Windows.Forms.Label
        Me.lblFixSupportID = New System.Windows.Forms.Label
        Me.pnlChg1 = New System.Windows.Forms.Panel
        Me.btnActivation = New GrapeCity.Win.Buttons.GcButton
        Me.lblFix13 = New System.Windows.Forms.Label
        Me.lblFix12 = New System.Windows.Forms.Label
        Me.lblFix11 = New System.Windows.Forms.Label
        Me.txtKey11 = New System.Windows.Forms.TextBox
        Me.txtKey14 = New System.Windows.Forms.TextBox
        Me.txtKey12 = New System.Windows.Forms.TextBox
        Me.txtKey13 = New System.Windows.Forms.TextBox
        Me.lblVariableMsg = New System.Windows.Forms.Label
        Me.TableLayoutPanel2 = New System.Windows.Forms.TableLayoutPanel
        Me.Panel5 = New System.Windows.Forms.Panel
        Me.btnMenu = New GrapeCity.Win.Buttons.GcButton
        Me.btnSupport3 = New GrapeCity.Win.Buttons.GcButton
        Me.btnSupport2 = New GrapeCity.Win.Buttons.GcButton
        Me.btnSupport1 = New GrapeCity.Win.Buttons.GcButton
        Me.TableLayoutPanel3 = New System.Windows.Forms.TableLayoutPanel
        Me.lblVersion = New System.Windows.Forms.Label
        Me.lblVerItem = New System.Windows.Forms.Label
        Me.btnSupport4 = New GrapeCity.Win.Buttons.GcButton
        Me.btnEntryMente = New GrapeCity.Win.Buttons.GcButton
        Me.Panel1 = New System.Windows.Forms.Panel
        Me.Panel2 = New System.Windows.Forms.Panel
        Me.Panel3 = New System.Windows.Forms.Panel
        Me.Panel4 = New System.Windows.Forms.Panel
        Me.TableLayoutPanel1.SuspendLayout()
        Me.grpBoxLicence.SuspendLayout()
        Me.pnlChg2.SuspendLayout()
        Me.pnlChg1.SuspendLayout()
        Me.TableLayoutPanel2.SuspendLayout()
        Me.TableLayoutPanel3.SuspendLayout()
        Me.SuspendLayout()
        '
        'TableLayoutPanel1
        '
        Me.TableLayoutPanel1.ColumnCount = 1
        Me.TableLayoutPanel1.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.TableLayoutPanel1.Controls.Add(Me.grpBoxLicence, 0, 0)
        Me.TableLayoutPanel1.Controls.Add(Me.TableLayoutPanel2, 0, 1)
        Me.TableLayoutPanel1.Location = New System.Drawing.Point(0, 0)
        Me.TableLayoutPanel1.Name = "TableLayoutPanel1"
        Me.TableLayoutPanel1.RowCount = 2
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 30.71672!))
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 69.28328!))
        Me.TableLayoutPanel1.Size = New System.Drawing.Size(452, 480)
        Me.TableLayoutPanel1.TabIndex = 46
        '
        'grpBoxLicence
        '
        Me.grpBoxLicence.Controls.Add(Me.pnlChg2)
        Me.grpBoxLicence.Controls.Add(Me.pnlChg1)
        Me.grpBoxLicence.Location = New System.Drawing.Point(10, 3)
        Me.grpBoxLicence.Margin = New System.Windows.Forms.Padding(10, 3, 10, 3)
        Me.grpBoxLicence.Name = "grpBoxLicence"
        Me.grpBoxLicence.Size = New System.Drawing.Size(432, 130)
        Me.grpBoxLicence.TabIndex = 40
        Me.grpBoxLicence.TabStop = False
        '
        'pnlChg2
        '
        Me.pnlChg2.Controls.Add(Me.txtLimitSupport)
        Me.pnlChg2.Controls.Add(Me.lblFix4)
        Me.pnlChg2.Controls.Add(Me.lblFix23)
        Me.pnlChg2.Controls.Add(Me.lblFix22)
        Me.pnlChg2.Controls.Add(Me.lblFix21)
        Me.pnlChg2.Controls.Add(Me.txtKey21)
        Me.pnlChg2.Controls.Add(Me.txtKey24)
        Me.pnlChg2.Controls.Add(Me.txtKey22)
        Me.pnlChg2.Controls.Add(Me.txtKey23)
        Me.pnlChg2.Controls.Add(Me.lblFix3)
        Me.pnlChg2.Controls.Add(Me.lblUserName)
        Me.pnlChg2.Controls.Add(Me.lblIDNo)
        Me.pnlChg2.Controls.Add(Me.lblFixUser)
        Me.pnlChg2.Controls.Add(Me.lblFixSupportID)
        Me.pnlChg2.Font = New System.Drawing.Font("Meiryo UI", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.pnlChg2.Location = New System.Drawing.Point(188, 12)
        Me.pnlChg2.Name = "pnlChg2"
        Me.pnlChg2.Size = New System.Drawing.Size(368, 114)
        Me.pnlChg2.TabIndex = 4
        '
        'txtLimitSupport
        '
        Me.txtLimitSupport.BackColor = System.Drawing.Color.White
        Me.txtLimitSupport.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.txtLimitSupport.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
        Me.txtLimitSupport.Font = New System.Drawing.Font("Meiryo UI", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.txtLimitSupport.ImeMode = System.Windows.Forms.ImeMode.Disable
        Me.txtLimitSupport.Location = New System.Drawing.Point(114, 84)
        Me.txtLimitSupport.MaxLength = 4
        Me.txtLimitSupport.Name = "txtLimitSupport"
        Me.txtLimitSupport.ReadOnly = True
        Me.txtLimitSupport.Size = New System.Drawing.Size(112, 23)
        Me.txtLimitSupport.TabIndex = 45
        Me.txtLimitSupport.TabStop = False
        Me.txtLimitSupport.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'lblFix4
        '
        Me.lblFix4.AutoSize = True
        Me.lblFix4.Font = New System.Drawing.Font("Meiryo UI", 9.0!)
        Me.lblFix4.Location = New System.Drawing.Point(10, 88)
        Me.lblFix4.Name = "lblFix4"
        Me.lblFix4.Size = New System.Drawing.Size(67, 15)
        Me.lblFix4.TabIndex = 44
        Me.lblFix4.Text = "保守期限："
        '
        'lblFix23
        '
        Me.lblFix23.AutoSize = True
        Me.lblFix23.Font = New System.Drawing.Font("Meiryo UI", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lblFix23.Location = New System.Drawing.Point(308, 59)
        Me.lblFix23.Name = "lblFix23"
        Me.lblFix23.Size = New System.Drawing.Size(12, 15)
        Me.lblFix23.TabIndex = 41
        Me.lblFix23.Text = "-"
        Me.lblFix23.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblFix22
        '
        Me.lblFix22.AutoSize = True
        Me.lblFix22.Font = New System.Drawing.Font("Meiryo UI", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lblFix22.Location = New System.Drawing.Point(238, 59)
        Me.lblFix22.Name = "lblFix22"
        Me.lblFix22.Size = New System.Drawing.Size(12, 15)
        Me.lblFix22.TabIndex = 40
        Me.lblFix22.Text = "-"
        Me.lblFix22.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblFix21
        '
        Me.lblFix21.AutoSize = True
        Me.lblFix21.Font = New System.Drawing.Font("Meiryo UI", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lblFix21.Location = New System.Drawing.Point(169, 59)
        Me.lblFix21.Name = "lblFix21"
        Me.lblFix21.Size = New System.Drawing.Size(12, 15)
        Me.lblFix21.TabIndex = 39
        Me.lblFix21.Text = "-"
        Me.lblFix21.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'txtKey21
        '
        Me.txtKey21.BackColor = System.Drawing.Color.White
        Me.txtKey21.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.txtKey21.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
        Me.txtKey21.Font = New System.Drawing.Font("Meiryo UI", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.txtKey21.ImeMode = System.Windows.Forms.ImeMode.Disable
        Me.txtKey21.Location = New System.Drawing.Point(114, 55)
        Me.txtKey21.MaxLength = 4
        Me.txtKey21.Name = "txtKey21"
        Me.txtKey21.ReadOnly = True
        Me.txtKey21.Size = New System.Drawing.Size(53, 23)
        Me.txtKey21.TabIndex = 0
        Me.txtKey21.TabStop = False
        Me.txtKey21.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'txtKey24
        '
        Me.txtKey24.BackColor = System.Drawing.Color.White
        Me.txtKey24.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.txtKey24.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
        Me.txtKey24.Font = New System.Drawing.Font("Meiryo UI", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.txtKey24.ImeMode = System.Windows.Forms.ImeMode.Disable
        Me.txtKey24.Location = New System.Drawing.Point(322, 55)
        Me.txtKey24.MaxLength = 2
        Me.txtKey24.Name = "txtKey24"
        Me.txtKey24.ReadOnly = True
        Me.txtKey24.Size = New System.Drawing.Size(24, 23)
        Me.txtKey24.TabIndex = 3
        Me.txtKey24.TabStop = False
        Me.txtKey24.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'txtKey22
        '
        Me.txtKey22.BackColor = System.Drawing.Color.White
        Me.txtKey22.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.txtKey22.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
        Me.txtKey22.Font = New System.Drawing.Font("Meiryo UI", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.txtKey22.ImeMode = System.Windows.Forms.ImeMode.Disable
        Me.txtKey22.Location = New System.Drawing.Point(182, 55)
        Me.txtKey22.MaxLength = 4
        Me.txtKey22.Name = "txtKey22"
        Me.txtKey22.ReadOnly = True
        Me.txtKey22.Size = New System.Drawing.Size(53, 23)
        Me.txtKey22.TabIndex = 1
        Me.txtKey22.TabStop = False
        Me.txtKey22.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'txtKey23
        '
        Me.txtKey23.BackColor = System.Drawing.Color.White
        Me.txtKey23.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.txtKey23.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
        Me.txtKey23.Font = New System.Drawing.Font("Meiryo UI", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.txtKey23.ImeMode = System.Windows.Forms.ImeMode.Disable
        Me.txtKey23.Location = New System.Drawing.Point(252, 55)
        Me.txtKey23.MaxLength = 4
        Me.txtKey23.Name = "txtKey23"
        Me.txtKey23.ReadOnly = True
        Me.txtKey23.Size = New System.Drawing.Size(53, 23)
        Me.txtKey23.TabIndex = 2
        Me.txtKey23.TabStop = False
        Me.txtKey23.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'lblFix3
        '
        Me.lblFix3.AutoSize = True
        Me.lblFix3.Font = New System.Drawing.Font("Meiryo UI", 9.0!)
        Me.lblFix3.Location = New System.Drawing.Point(9, 58)
        Me.lblFix3.Name = "lblFix3"
        Me.lblFix3.Size = New System.Drawing.Size(84, 15)
        Me.lblFix3.TabIndex = 14
        Me.lblFix3.Text = "ライセンスキー："
        '
        'lblUserName
        '
        Me.lblUserName.AutoSize = True
        Me.lblUserName.Font = New System.Drawing.Font("Meiryo UI", 9.0!)
        Me.lblUserName.Location = New System.Drawing.Point(109, 34)
        Me.lblUserName.Name = "lblUserName"
        Me.lblUserName.Size = New System.Drawing.Size(43, 15)
        Me.lblUserName.TabIndex = 13
        Me.lblUserName.Text = "未登録"
        '
        'lblIDNo
        '
        Me.lblIDNo.AutoSize = True
        Me.lblIDNo.Font = New System.Drawing.Font("Meiryo UI", 9.0!)
        Me.lblIDNo.Location = New System.Drawing.Point(109, 10)
        Me.lblIDNo.Name = "lblIDNo"
        Me.lblIDNo.Size = New System.Drawing.Size(43, 15)
        Me.lblIDNo.TabIndex = 12
        Me.lblIDNo.Text = "未登録"
        '
        'lblFixUser
        '
        Me.lblFixUser.AutoSize = True
        Me.lblFixUser.Font = New System.Drawing.Font("Meiryo UI", 9.0!)
        Me.lblFixUser.Location = New System.Drawing.Point(10, 34)
        Me.lblFixUser.Name = "lblFixUser"
        Me.lblFixUser.Size = New System.Drawing.Size(81, 15)
        Me.lblFixUser.TabIndex = 11
        Me.lblFixUser.Text = "登録ユーザ　："
        '
        'lblFixSupportID
        '
        Me.lblFixSupportID.AutoSize = True
        Me.lblFixSupportID.Font = New System.Drawing.Font("Meiryo UI", 9.0!)
        Me.lblFixSupportID.Location = New System.Drawing.Point(9, 10)
        Me.lblFixSupportID.Name = "lblFixSupportID"
        Me.lblFixSupportID.Size = New System.Drawing.Size(79, 15)
        Me.lblFixSupportID.TabIndex = 10
        Me.lblFixSupportID.Text = "サポートID　："
        '
        'pnlChg1
        '
        Me.pnlChg1.Controls.Add(Me.btnActivation)
        Me.pnlChg1.Controls.Add(Me.lblFix13)
        Me.pnlChg1.Controls.Add(Me.lblFix12)
        Me.pnlChg1.Controls.Add(Me.lblFix11)
        Me.pnlChg1.Controls.Add(Me.txtKey11)
        Me.pnlChg1.Controls.Add(Me.txtKey14)
        Me.pnlChg1.Controls.Add(Me.txtKey12)
        Me.pnlChg1.Controls.Add(Me.txtKey13)
        Me.pnlChg1.Controls.Add(Me.lblVariableMsg)
        Me.pnlChg1.Font = New System.Drawing.Font("Meiryo UI", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.pnlChg1.Location = New System.Drawing.Point(8, 12)
        Me.pnlChg1.Name = "pnlChg1"
        Me.pnlChg1.Size = New System.Drawing.Size(368, 114)
        Me.pnlChg1.TabIndex = 0
        '
        'btnActivation
        '
        Me.btnActivation.BackColor = System.Drawing.Color.FromArgb(CType(CType(75, Byte), Integer), CType(CType(129, Byte), Integer), CType(CType(153, Byte), Integer))
        Me.btnActivation.DisabledForeColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
        Me.btnActivation.FlatStyle = GrapeCity.Win.Common.FlatStyleEx.Flat
        Me.btnActivation.Font = New System.Drawing.Font("Meiryo UI", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.btnActivation.ForeColor = System.Drawing.Color.White
        Me.btnActivation.Location = New System.Drawing.Point(282, 79)
        Me.btnActivation.Name = "btnActivation"
        Me.btnActivation.Size = New System.Drawing.Size(57, 28)
        Me.btnActivation.TabIndex = 35
        Me.btnActivation.Text = "認証"
        Me.btnActivation.UseVisualStyleBackColor = False
        '
        'lblFix13
        '
        Me.lblFix13.AutoSize = True
        Me.lblFix13.Font = New System.Drawing.Font("Meiryo UI", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lblFix13.Location = New System.Drawing.Point(225, 86)
        Me.lblFix13.Name = "lblFix13"
        Me.lblFix13.Size = New System.Drawing.Size(12, 15)
        Me.lblFix13.TabIndex = 34
        Me.lblFix13.Text = "-"
        Me.lblFix13.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblFix12
        '
        Me.lblFix12.AutoSize = True
        Me.lblFix12.Font = New System.Drawing.Font("Meiryo UI", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lblFix12.Location = New System.Drawing.Point(153, 86)
        Me.lblFix12.Name = "lblFix12"
        Me.lblFix12.Size = New System.Drawing.Size(12, 15)
        Me.lblFix12.TabIndex = 33
        Me.lblFix12.Text = "-"
        Me.lblFix12.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblFix11
        '
        Me.lblFix11.AutoSize = True
        Me.lblFix11.Font = New System.Drawing.Font("Meiryo UI", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lblFix11.Location = New System.Drawing.Point(81, 86)
        Me.lblFix11.Name = "lblFix11"
        Me.lblFix11.Size = New System.Drawing.Size(12, 15)
        Me.lblFix11.TabIndex = 32
        Me.lblFix11.Text = "-"
        Me.lblFix11.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'txtKey11
        '
        Me.txtKey11.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.txtKey11.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
        Me.txtKey11.Font = New System.Drawing.Font("Meiryo UI", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.txtKey11.ImeMode = System.Windows.Forms.ImeMode.Disable
        Me.txtKey11.Location = New System.Drawing.Point(25, 82)
        Me.txtKey11.MaxLength = 4
        Me.txtKey11.Name = "txtKey11"
        Me.txtKey11.Size = New System.Drawing.Size(53, 23)
        Me.txtKey11.TabIndex = 0
        '
        'txtKey14
        '
        Me.txtKey14.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.txtKey14.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
        Me.txtKey14.Font = New System.Drawing.Font("Meiryo UI", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.txtKey14.ImeMode = System.Windows.Forms.ImeMode.Disable
        Me.txtKey14.Location = New System.Drawing.Point(241, 82)
        Me.txtKey14.MaxLength = 2
        Me.txtKey14.Name = "txtKey14"
        Me.txtKey14.Size = New System.Drawing.Size(30, 23)
        Me.txtKey14.TabIndex = 3
        '
        'txtKey12
        '
        Me.txtKey12.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.txtKey12.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
        Me.txtKey12.Font = New System.Drawing.Font("Meiryo UI", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.txtKey12.ImeMode = System.Windows.Forms.ImeMode.Disable
        Me.txtKey12.Location = New System.Drawing.Point(97, 82)
        Me.txtKey12.MaxLength = 4
        Me.txtKey12.Name = "txtKey12"
        Me.txtKey12.Size = New System.Drawing.Size(53, 23)
        Me.txtKey12.TabIndex = 1
        '
        'txtKey13
        '
        Me.txtKey13.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.txtKey13.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
        Me.txtKey13.Font = New System.Drawing.Font("Meiryo UI", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.txtKey13.ImeMode = System.Windows.Forms.ImeMode.Disable
        Me.txtKey13.Location = New System.Drawing.Point(169, 82)
        Me.txtKey13.MaxLength = 4
        Me.txtKey13.Name = "txtKey13"
        Me.txtKey13.Size = New System.Drawing.Size(53, 23)
        Me.txtKey13.TabIndex = 2
        '
        'lblVariableMsg
        '
        Me.lblVariableMsg.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lblVariableMsg.AutoSize = True
        Me.lblVariableMsg.Font = New System.Drawing.Font("Meiryo UI", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lblVariableMsg.ForeColor = System.Drawing.SystemColors.Highlight
        Me.lblVariableMsg.Location = New System.Drawing.Point(9, 8)
        Me.lblVariableMsg.Name = "lblVariableMsg"
        Me.lblVariableMsg.Size = New System.Drawing.Size(84, 60)
        Me.lblVariableMsg.TabIndex = 12
        Me.lblVariableMsg.Text = "***********" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "***********" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "***********" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "***********" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10)
        '
        'TableLayoutPanel2
        '
        Me.TableLayoutPanel2.ColumnCount = 2
        Me.TableLayoutPanel2.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 20.0!))
        Me.TableLayoutPanel2.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 80.0!))
        Me.TableLayoutPanel2.Controls.Add(Me.Panel5, 0, 4)
        Me.TableLayoutPanel2.Controls.Add(Me.btnMenu, 1, 5)
        Me.TableLayoutPanel2.Controls.Add(Me.btnSupport3, 1, 2)
        Me.TableLayoutPanel2.Controls.Add(Me.btnSupport2, 1, 1)
        Me.TableLayoutPanel2.Controls.Add(Me.btnSupport1, 1, 0)
        Me.TableLayoutPanel2.Controls.Add(Me.TableLayoutPanel3, 1, 6)
        Me.TableLayoutPanel2.Controls.Add(Me.btnSupport4, 1, 4)
        Me.TableLayoutPanel2.Controls.Add(Me.btnEntryMente, 1, 3)
        Me.TableLayoutPanel2.Controls.Add(Me.Panel1, 0, 0)
        Me.TableLayoutPanel2.Controls.Add(Me.Panel2, 0, 1)
        Me.TableLayoutPanel2.Controls.Add(Me.Panel3, 0, 2)
        Me.TableLayoutPanel2.Controls.Add(Me.Panel4, 0, 3)
        Me.TableLayoutPanel2.Dock = System.Windows.Forms.DockStyle.Fill
        Me.TableLayoutPanel2.Location = New System.Drawing.Point(3, 150)
        Me.TableLayoutPanel2.Name = "TableLayoutPanel2"
        Me.TableLayoutPanel2.RowCount = 7
        Me.TableLayoutPanel2.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 15.0!))
        Me.TableLayoutPanel2.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 15.0!))
        Me.TableLayoutPanel2.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 15.0!))
        Me.TableLayoutPanel2.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 15.0!))
        Me.TableLayoutPanel2.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 15.0!))
        Me.TableLayoutPanel2.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 15.0!))
        Me.TableLayoutPanel2.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 10.0!))
        Me.TableLayoutPanel2.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 20.0!))
        Me.TableLayoutPanel2.Size = New System.Drawing.Size(446, 327)
        Me.TableLayoutPanel2.TabIndex = 41
        '
        'Panel5
        '
        Me.Panel5.BackgroundImage = CType(resources.GetObject("Panel5.BackgroundImage"), System.Drawing.Image)
        Me.Panel5.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Center
        Me.Panel5.Dock = System.Windows.Forms.DockStyle.Right
        Me.Panel5.Location = New System.Drawing.Point(26, 199)
        Me.Panel5.Name = "Panel5"
        Me.Panel5.Size = New System.Drawing.Size(60, 43)
        Me.Panel5.TabIndex = 51
        '
        'btnMenu
        '
        Me.btnMenu.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnMenu.BackColor = System.Drawing.Color.FromArgb(CType(CType(75, Byte), Integer), CType(CType(129, Byte), Integer), CType(CType(153, Byte), Integer))
        Me.btnMenu.DisabledForeColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
        Me.btnMenu.Enabled = False
        Me.btnMenu.FlatStyle = GrapeCity.Win.Common.FlatStyleEx.Flat
        Me.btnMenu.Font = New System.Drawing.Font("Meiryo UI", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.btnMenu.ForeColor = System.Drawing.Color.White
        Me.btnMenu.Location = New System.Drawing.Point(139, 252)
        Me.btnMenu.Margin = New System.Windows.Forms.Padding(50, 7, 110, 7)
        Me.btnMenu.Name = "btnMenu"
        Me.btnMenu.Size = New System.Drawing.Size(197, 35)
        Me.btnMenu.TabIndex = 10
        Me.btnMenu.Text = "メニューに戻る"
        Me.btnMenu.UseVisualStyleBackColor = False
        '
        'btnSupport3
        '
        Me.btnSupport3.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnSupport3.BackColor = System.Drawing.Color.FromArgb(CType(CType(75, Byte), Integer), CType(CType(129, Byte), Integer), CType(CType(153, Byte), Integer))
        Me.btnSupport3.DisabledForeColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
        Me.btnSupport3.Enabled = False
        Me.btnSupport3.FlatStyle = GrapeCity.Win.Common.FlatStyleEx.Flat
        Me.btnSupport3.Font = New System.Drawing.Font("Meiryo UI", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.btnSupport3.ForeColor = System.Drawing.Color.White
        Me.btnSupport3.Location = New System.Drawing.Point(139, 105)
        Me.btnSupport3.Margin = New System.Windows.Forms.Padding(50, 7, 110, 7)
        Me.btnSupport3.Name = "btnSupport3"
        Me.btnSupport3.Size = New System.Drawing.Size(197, 35)
        Me.btnSupport3.TabIndex = 7
        Me.btnSupport3.Text = "お問い合わせ"
        Me.btnSupport3.UseVisualStyleBackColor = False
        '
        'btnSupport2
        '
        Me.btnSupport2.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnSupport2.BackColor = System.Drawing.Color.FromArgb(CType(CType(75, Byte), Integer), CType(CType(129, Byte), Integer), CType(CType(153, Byte), Integer))
        Me.btnSupport2.DisabledForeColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
        Me.btnSupport2.Enabled = False
        Me.btnSupport2.FlatStyle = GrapeCity.Win.Common.FlatStyleEx.Flat
        Me.btnSupport2.Font = New System.Drawing.Font("Meiryo UI", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.btnSupport2.ForeColor = System.Drawing.Color.White
        Me.btnSupport2.Location = New System.Drawing.Point(139, 56)
        Me.btnSupport2.Margin = New System.Windows.Forms.Padding(50, 7, 110, 7)
        Me.btnSupport2.Name = "btnSupport2"
        Me.btnSupport2.Size = New System.Drawing.Size(197, 35)
        Me.btnSupport2.TabIndex = 6
        Me.btnSupport2.Text = "サポートデータ作成"
        Me.btnSupport2.UseVisualStyleBackColor = False
        '
        'btnSupport1
        '
        Me.btnSupport1.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnSupport1.BackColor = System.Drawing.Color.FromArgb(CType(CType(75, Byte), Integer), CType(CType(129, Byte), Integer), CType(CType(153, Byte), Integer))
        Me.btnSupport1.DisabledForeColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
        Me.btnSupport1.Enabled = False
        Me.btnSupport1.FlatStyle = GrapeCity.Win.Common.FlatStyleEx.Flat
        Me.btnSupport1.Font = New System.Drawing.Font("Meiryo UI", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.btnSupport1.ForeColor = System.Drawing.Color.White
        Me.btnSupport1.Location = New System.Drawing.Point(139, 7)
        Me.btnSupport1.Margin = New System.Windows.Forms.Padding(50, 7, 110, 7)
        Me.btnSupport1.Name = "btnSupport1"
        Me.btnSupport1.Size = New System.Drawing.Size(197, 35)
        Me.btnSupport1.TabIndex = 5
        Me.btnSupport1.Text = "お客様情報登録"
        Me.btnSupport1.UseVisualStyleBackColor = False
        '
        'TableLayoutPanel3
        '
        Me.TableLayoutPanel3.ColumnCount = 2
        Me.TableLayoutPanel3.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 50.0!))
        Me.TableLayoutPanel3.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 50.0!))
        Me.TableLayoutPanel3.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Absolute, 315.0!))
        Me.TableLayoutPanel3.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Absolute, 315.0!))
        Me.TableLayoutPanel3.Controls.Add(Me.lblVersion, 0, 0)
        Me.TableLayoutPanel3.Controls.Add(Me.lblVerItem, 0, 0)
        Me.TableLayoutPanel3.Dock = System.Windows.Forms.DockStyle.Fill
        Me.TableLayoutPanel3.Location = New System.Drawing.Point(92, 297)
        Me.TableLayoutPanel3.Name = "TableLayoutPanel3"
        Me.TableLayoutPanel3.RowCount = 1
        Me.TableLayoutPanel3.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.TableLayoutPanel3.Size = New System.Drawing.Size(351, 27)
        Me.TableLayoutPanel3.TabIndex = 48
        '
        'lblVersion
        '
        Me.lblVersion.AutoSize = True
        Me.lblVersion.Dock = System.Windows.Forms.DockStyle.Left
        Me.lblVersion.Font = New System.Drawing.Font("Meiryo UI", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lblVersion.Location = New System.Drawing.Point(178, 0)
        Me.lblVersion.Name = "lblVersion"
        Me.lblVersion.Size = New System.Drawing.Size(0, 27)
        Me.lblVersion.TabIndex = 50
        Me.lblVersion.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblVerItem
        '
        Me.lblVerItem.AutoSize = True
        Me.lblVerItem.Dock = System.Windows.Forms.DockStyle.Right
        Me.lblVerItem.Font = New System.Drawing.Font("Meiryo UI", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lblVerItem.Location = New System.Drawing.Point(120, 0)
        Me.lblVerItem.Name = "lblVerItem"
        Me.lblVerItem.Size = New System.Drawing.Size(52, 27)
        Me.lblVerItem.TabIndex = 52
        Me.lblVerItem.Text = "バージョン"
        Me.lblVerItem.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'btnSupport4
        '
        Me.btnSupport4.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnSupport4.BackColor = System.Drawing.Color.FromArgb(CType(CType(75, Byte), Integer), CType(CType(129, Byte), Integer), CType(CType(153, Byte), Integer))
        Me.btnSupport4.DisabledForeColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
        Me.btnSupport4.Enabled = False
        Me.btnSupport4.FlatStyle = GrapeCity.Win.Common.FlatStyleEx.Flat
        Me.btnSupport4.Font = New System.Drawing.Font("Meiryo UI", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.btnSupport4.ForeColor = System.Drawing.Color.White
        Me.btnSupport4.Location = New System.Drawing.Point(139, 203)
        Me.btnSupport4.Margin = New System.Windows.Forms.Padding(50, 7, 110, 7)
        Me.btnSupport4.Name = "btnSupport4"
        Me.btnSupport4.Size = New System.Drawing.Size(197, 35)
        Me.btnSupport4.TabIndex = 9
        Me.btnSupport4.Text = "マニュアル"
        Me.btnSupport4.UseVisualStyleBackColor = False
        '
        'btnEntryMente
        '
        Me.btnEntryMente.BackColor = System.Drawing.Color.FromArgb(CType(CType(75, Byte), Integer), CType(CType(129, Byte), Integer), CType(CType(153, Byte), Integer))
        Me.btnEntryMente.DisabledForeColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
        Me.btnEntryMente.Enabled = False
        Me.btnEntryMente.FlatStyle = GrapeCity.Win.Common.FlatStyleEx.Flat
        Me.btnEntryMente.Font = New System.Drawing.Font("Meiryo UI", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.btnEntryMente.ForeColor = System.Drawing.Color.White
        Me.btnEntryMente.Location = New System.Drawing.Point(139, 154)
        Me.btnEntryMente.Margin = New System.Windows.Forms.Padding(50, 7, 110, 7)
        Me.btnEntryMente.Name = "btnEntryMente"
        Me.btnEntryMente.Size = New System.Drawing.Size(197, 35)
        Me.btnEntryMente.TabIndex = 8
        Me.btnEntryMente.Text = "保守更新登録"
        Me.btnEntryMente.UseVisualStyleBackColor = False
        '
        'Panel1
        '
        Me.Panel1.BackgroundImage = CType(resources.GetObject("Panel1.BackgroundImage"), System.Drawing.Image)
        Me.Panel1.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Center
        Me.Panel1.Dock = System.Windows.Forms.DockStyle.Right
        Me.Panel1.Location = New System.Drawing.Point(26, 3)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(60, 43)
        Me.Panel1.TabIndex = 49
        '
        'Panel2
        '
        Me.Panel2.BackgroundImage = CType(resources.GetObject("Panel2.BackgroundImage"), System.Drawing.Image)
        Me.Panel2.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Center
        Me.Panel2.Dock = System.Windows.Forms.DockStyle.Right
        Me.Panel2.Location = New System.Drawing.Point(26, 52)
        Me.Panel2.Name = "Panel2"
        Me.Panel2.Size = New System.Drawing.Size(60, 43)
        Me.Panel2.TabIndex = 50
        '
        'Panel3
        '
        Me.Panel3.BackgroundImage = CType(resources.GetObject("Panel3.BackgroundImage"), System.Drawing.Image)
        Me.Panel3.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Center
        Me.Panel3.Dock = System.Windows.Forms.DockStyle.Right
        Me.Panel3.Location = New System.Drawing.Point(26, 101)
        Me.Panel3.Name = "Panel3"
        Me.Panel3.Size = New System.Drawing.Size(60, 43)
        Me.Panel3.TabIndex = 51
        '
        'Panel4
        '
        Me.Panel4.BackgroundImage = CType(resources.GetObject("Panel4.BackgroundImage"), System.Drawing.Image)
        Me.Panel4.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Center
        Me.Panel4.Dock = System.Windows.Forms.DockStyle.Right
        Me.Panel4.Location = New System.Drawing.Point(26, 150)
        Me.Panel4.Name = "Panel4"
        Me.Panel4.Size = New System.Drawing.Size(60, 43)
        Me.Panel4.TabIndex = 52
        '
        'userControlSupport
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(96.0!, 96.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Dpi
        Me.BackColor = System.Drawing.Color.Transparent
        Me.CausesValidation = False
        Me.Controls.Add(Me.TableLayoutPanel1)
        Me.Font = New System.Drawing.Font("Meiryo UI", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Name = "userControlSupport"
        Me.Size = New System.Drawing.Size(452, 485)
        Me.TableLayoutPanel1.ResumeLayout(False)
        Me.grpBoxLicence.ResumeLayout(False)
        Me.pnlChg2.ResumeLayout(False)
        Me.pnlChg2.PerformLayout()
        Me.pnlChg1.ResumeLayout(False)
        Me.pnlChg1.PerformLayout()
        Me.TableLayoutPanel2.ResumeLayout(False)
        Me.TableLayoutPanel3.ResumeLayout(False)
        Me.TableLayoutPanel3.PerformLayout()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents TableLayoutPanel1 As System.Windows.Forms.TableLayoutPanel
    Friend WithEvents grpBoxLicence As System.Windows.Forms.GroupBox
    Friend WithEvents TableLayoutPanel2 As System.Windows.Forms.TableLayoutPanel
    Friend WithEvents btnSupport1 As GrapeCity.Win.Buttons.GcButton
    Friend WithEvents btnMenu As GrapeCity.Win.Buttons.GcButton
    Friend WithEvents btnSupport4 As GrapeCity.Win.Buttons.GcButton
    Friend WithEvents btnSupport3 As GrapeCity.Win.Buttons.GcButton
    Friend WithEvents btnSupport2 As GrapeCity.Win.Buttons.GcButton
    Friend WithEvents TableLayoutPanel3 As System.Windows.Forms.TableLayoutPanel
    Friend WithEvents lblVersion As System.Windows.Forms.Label
    Friend WithEvents lblVerItem As System.Windows.Forms.Label
    Friend WithEvents pnlChg1 As System.Windows.Forms.Panel
    Friend WithEvents lblVariableMsg As System.Windows.Forms.Label
    Friend WithEvents lblFix13 As System.Windows.Forms.Label
    Friend WithEvents lblFix12 As System.Windows.Forms.Label
    Friend WithEvents lblFix11 As System.Windows.Forms.Label
    Friend WithEvents txtKey11 As System.Windows.Forms.TextBox
    Friend WithEvents txtKey14 As System.Windows.Forms.TextBox
    Friend WithEvents txtKey13 As System.Windows.Forms.TextBox
    Friend WithEvents txtKey12 As System.Windows.Forms.TextBox
    Friend WithEvents pnlChg2 As System.Windows.Forms.Panel
    Friend WithEvents lblFix23 As System.Windows.Forms.Label
    Friend WithEvents lblFix22 As System.Windows.Forms.Label
    Friend WithEvents lblFix21 As System.Windows.Forms.Label
    Friend WithEvents txtKey21 As System.Windows.Forms.TextBox
    Friend WithEvents txtKey24 As System.Windows.Forms.TextBox
    Friend WithEvents txtKey22 As System.Windows.Forms.TextBox
    Friend WithEvents txtKey23 As System.Windows.Forms.TextBox
    Friend WithEvents lblFix3 As System.Windows.Forms.Label
    Friend WithEvents lblUserName As System.Windows.Forms.Label
    Friend WithEvents lblIDNo As System.Windows.Forms.Label
    Friend WithEvents lblFixUser As System.Windows.Forms.Label
    Friend WithEvents lblFixSupportID As System.Windows.Forms.Label
    Friend WithEvents btnEntryMente As GrapeCity.Win.Buttons.GcButton
    Friend WithEvents btnActivation As GrapeCity.Win.Buttons.GcButton
    Friend WithEvents txtLimitSupport As System.Windows.Forms.TextBox
    Friend WithEvents lblFix4 As System.Windows.Forms.Label
    Friend WithEvents Panel5 As System.Windows.Forms.Panel
    Friend WithEvents Panel1 As System.Windows.Forms.Panel
    Friend WithEvents Panel2 As System.Windows.Forms.Panel
    Friend WithEvents Panel3 As System.Windows.Forms.Panel
    Friend WithEvents Panel4 As System.Windows.Forms.Panel

End Class
