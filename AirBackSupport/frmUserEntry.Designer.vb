<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmUserEntry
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

    'Windows フォーム デザイナーで必要です。
    Private components As System.ComponentModel.IContainer

    'メモ: 以下のプロシージャは Windows フォーム デザイナーで必要です。
    'Windows フォーム デザイナーを使用して変更できます。  
    'コード エディターを使って変更しないでください。
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmUserEntry))
        Me.rdbPrivate = New System.Windows.Forms.RadioButton()
        Me.rdbCompany = New System.Windows.Forms.RadioButton()
        Me.grpCompany = New System.Windows.Forms.GroupBox()
        Me.lblCompanyName = New System.Windows.Forms.Label()
        Me.txtCompanyName = New System.Windows.Forms.TextBox()
        Me.lblCompanyNameRead = New System.Windows.Forms.Label()
        Me.txtCompanyNameRead = New System.Windows.Forms.TextBox()
        Me.lblCompanyBranch = New System.Windows.Forms.Label()
        Me.txtCompanyBranch = New System.Windows.Forms.TextBox()
        Me.lblCompanyDivision = New System.Windows.Forms.Label()
        Me.txtCompanyDivision = New System.Windows.Forms.TextBox()
        Me.lblChargeLastName = New System.Windows.Forms.Label()
        Me.txtChargeLastName = New System.Windows.Forms.TextBox()
        Me.lblChargeFirstName = New System.Windows.Forms.Label()
        Me.txtChargeFirstName = New System.Windows.Forms.TextBox()
        Me.lblChargeLastNameRead = New System.Windows.Forms.Label()
        Me.txtChargeLastNameRead = New System.Windows.Forms.TextBox()
        Me.lblChargeFirstNameRead = New System.Windows.Forms.Label()
        Me.txtChargeFirstNameRead = New System.Windows.Forms.TextBox()
        Me.lblCompanyCategory = New System.Windows.Forms.Label()
        Me.txtCompanyCategory = New System.Windows.Forms.TextBox()
        Me.lblCompanyEmployees = New System.Windows.Forms.Label()
        Me.txtCompanyEmployees = New System.Windows.Forms.TextBox()
        Me.lblCompanyTel = New System.Windows.Forms.Label()
        Me.txtCompanyTel = New System.Windows.Forms.TextBox()
        Me.grpPrivate = New System.Windows.Forms.GroupBox()
        Me.lblLastName = New System.Windows.Forms.Label()
        Me.txtLastName = New System.Windows.Forms.TextBox()
        Me.lblFirstName = New System.Windows.Forms.Label()
        Me.txtFirstName = New System.Windows.Forms.TextBox()
        Me.lblLastNameRead = New System.Windows.Forms.Label()
        Me.txtLastNameRead = New System.Windows.Forms.TextBox()
        Me.lblFirstNameRead = New System.Windows.Forms.Label()
        Me.txtFirstNameRead = New System.Windows.Forms.TextBox()
        Me.lblBirthday = New System.Windows.Forms.Label()
        Me.txtBirthday = New System.Windows.Forms.TextBox()
        Me.lblSex = New System.Windows.Forms.Label()
        Me.cmbSex = New System.Windows.Forms.ComboBox()
        Me.lblJob = New System.Windows.Forms.Label()
        Me.txtJob = New System.Windows.Forms.TextBox()
        Me.lblPcSkill = New System.Windows.Forms.Label()
        Me.txtPcSkill = New System.Windows.Forms.TextBox()
        Me.grpCommon = New System.Windows.Forms.GroupBox()
        Me.lblEmail = New System.Windows.Forms.Label()
        Me.txtEmail = New System.Windows.Forms.TextBox()
        Me.lblZip = New System.Windows.Forms.Label()
        Me.txtZip = New System.Windows.Forms.TextBox()
        Me.btnZip = New System.Windows.Forms.Button()
        Me.lblPref = New System.Windows.Forms.Label()
        Me.txtPref = New System.Windows.Forms.TextBox()
        Me.lblCity = New System.Windows.Forms.Label()
        Me.txtCity = New System.Windows.Forms.TextBox()
        Me.lblStreet = New System.Windows.Forms.Label()
        Me.txtStreet = New System.Windows.Forms.TextBox()
        Me.lblBuilding = New System.Windows.Forms.Label()
        Me.txtBuilding = New System.Windows.Forms.TextBox()
        Me.lblQuestionProduct = New System.Windows.Forms.Label()
        Me.txtQuestionProduct = New System.Windows.Forms.TextBox()
        Me.lblQuestionProductDetail = New System.Windows.Forms.Label()
        Me.txtQuestionProductDetail = New System.Windows.Forms.TextBox()
        Me.chkSendInformation = New System.Windows.Forms.CheckBox()
        Me.btnOK = New System.Windows.Forms.Button()
        Me.btnCancel = New System.Windows.Forms.Button()
        Me.grpCompany.SuspendLayout()
        Me.grpPrivate.SuspendLayout()
        Me.grpCommon.SuspendLayout()
        Me.SuspendLayout()
        '
        'rdbPrivate
        '
        Me.rdbPrivate.AutoSize = True
        Me.rdbPrivate.Location = New System.Drawing.Point(16, 12)
        Me.rdbPrivate.Name = "rdbPrivate"
        Me.rdbPrivate.Size = New System.Drawing.Size(50, 19)
        Me.rdbPrivate.TabIndex = 0
        Me.rdbPrivate.TabStop = True
        Me.rdbPrivate.Text = "個人"
        Me.rdbPrivate.UseVisualStyleBackColor = True
        '
        'rdbCompany
        '
        Me.rdbCompany.AutoSize = True
        Me.rdbCompany.Location = New System.Drawing.Point(90, 12)
        Me.rdbCompany.Name = "rdbCompany"
        Me.rdbCompany.Size = New System.Drawing.Size(50, 19)
        Me.rdbCompany.TabIndex = 1
        Me.rdbCompany.Text = "法人"
        Me.rdbCompany.UseVisualStyleBackColor = True
        '
        'lblCompanyName
        '
        Me.lblCompanyName.AutoSize = True
        Me.lblCompanyName.Location = New System.Drawing.Point(10, 27)
        Me.lblCompanyName.Name = "lblCompanyName"
        Me.lblCompanyName.Size = New System.Drawing.Size(110, 15)
        Me.lblCompanyName.TabIndex = 2
        Me.lblCompanyName.Text = "会社名"
        '
        'txtCompanyName
        '
        Me.txtCompanyName.Location = New System.Drawing.Point(125, 24)
        Me.txtCompanyName.Name = "txtCompanyName"
        Me.txtCompanyName.Size = New System.Drawing.Size(170, 23)
        Me.txtCompanyName.TabIndex = 3
        '
        'lblCompanyNameRead
        '
        Me.lblCompanyNameRead.AutoSize = True
        Me.lblCompanyNameRead.Location = New System.Drawing.Point(10, 54)
        Me.lblCompanyNameRead.Name = "lblCompanyNameRead"
        Me.lblCompanyNameRead.Size = New System.Drawing.Size(110, 15)
        Me.lblCompanyNameRead.TabIndex = 4
        Me.lblCompanyNameRead.Text = "会社名（フリガナ）"
        '
        'txtCompanyNameRead
        '
        Me.txtCompanyNameRead.Location = New System.Drawing.Point(125, 51)
        Me.txtCompanyNameRead.Name = "txtCompanyNameRead"
        Me.txtCompanyNameRead.Size = New System.Drawing.Size(170, 23)
        Me.txtCompanyNameRead.TabIndex = 5
        '
        'lblCompanyBranch
        '
        Me.lblCompanyBranch.AutoSize = True
        Me.lblCompanyBranch.Location = New System.Drawing.Point(10, 81)
        Me.lblCompanyBranch.Name = "lblCompanyBranch"
        Me.lblCompanyBranch.Size = New System.Drawing.Size(110, 15)
        Me.lblCompanyBranch.TabIndex = 6
        Me.lblCompanyBranch.Text = "支店・事業所"
        '
        'txtCompanyBranch
        '
        Me.txtCompanyBranch.Location = New System.Drawing.Point(125, 78)
        Me.txtCompanyBranch.Name = "txtCompanyBranch"
        Me.txtCompanyBranch.Size = New System.Drawing.Size(170, 23)
        Me.txtCompanyBranch.TabIndex = 7
        '
        'lblCompanyDivision
        '
        Me.lblCompanyDivision.AutoSize = True
        Me.lblCompanyDivision.Location = New System.Drawing.Point(10, 108)
        Me.lblCompanyDivision.Name = "lblCompanyDivision"
        Me.lblCompanyDivision.Size = New System.Drawing.Size(110, 15)
        Me.lblCompanyDivision.TabIndex = 8
        Me.lblCompanyDivision.Text = "部署"
        '
        'txtCompanyDivision
        '
        Me.txtCompanyDivision.Location = New System.Drawing.Point(125, 105)
        Me.txtCompanyDivision.Name = "txtCompanyDivision"
        Me.txtCompanyDivision.Size = New System.Drawing.Size(170, 23)
        Me.txtCompanyDivision.TabIndex = 9
        '
        'lblChargeLastName
        '
        Me.lblChargeLastName.AutoSize = True
        Me.lblChargeLastName.Location = New System.Drawing.Point(10, 135)
        Me.lblChargeLastName.Name = "lblChargeLastName"
        Me.lblChargeLastName.Size = New System.Drawing.Size(110, 15)
        Me.lblChargeLastName.TabIndex = 10
        Me.lblChargeLastName.Text = "ご担当者（姓）"
        '
        'txtChargeLastName
        '
        Me.txtChargeLastName.Location = New System.Drawing.Point(125, 132)
        Me.txtChargeLastName.Name = "txtChargeLastName"
        Me.txtChargeLastName.Size = New System.Drawing.Size(170, 23)
        Me.txtChargeLastName.TabIndex = 11
        '
        'lblChargeFirstName
        '
        Me.lblChargeFirstName.AutoSize = True
        Me.lblChargeFirstName.Location = New System.Drawing.Point(10, 162)
        Me.lblChargeFirstName.Name = "lblChargeFirstName"
        Me.lblChargeFirstName.Size = New System.Drawing.Size(110, 15)
        Me.lblChargeFirstName.TabIndex = 12
        Me.lblChargeFirstName.Text = "ご担当者（名）"
        '
        'txtChargeFirstName
        '
        Me.txtChargeFirstName.Location = New System.Drawing.Point(125, 159)
        Me.txtChargeFirstName.Name = "txtChargeFirstName"
        Me.txtChargeFirstName.Size = New System.Drawing.Size(170, 23)
        Me.txtChargeFirstName.TabIndex = 13
        '
        'lblChargeLastNameRead
        '
        Me.lblChargeLastNameRead.AutoSize = True
        Me.lblChargeLastNameRead.Location = New System.Drawing.Point(10, 189)
        Me.lblChargeLastNameRead.Name = "lblChargeLastNameRead"
        Me.lblChargeLastNameRead.Size = New System.Drawing.Size(110, 15)
        Me.lblChargeLastNameRead.TabIndex = 14
        Me.lblChargeLastNameRead.Text = "セイ"
        '
        'txtChargeLastNameRead
        '
        Me.txtChargeLastNameRead.Location = New System.Drawing.Point(125, 186)
        Me.txtChargeLastNameRead.Name = "txtChargeLastNameRead"
        Me.txtChargeLastNameRead.Size = New System.Drawing.Size(170, 23)
        Me.txtChargeLastNameRead.TabIndex = 15
        '
        'lblChargeFirstNameRead
        '
        Me.lblChargeFirstNameRead.AutoSize = True
        Me.lblChargeFirstNameRead.Location = New System.Drawing.Point(10, 216)
        Me.lblChargeFirstNameRead.Name = "lblChargeFirstNameRead"
        Me.lblChargeFirstNameRead.Size = New System.Drawing.Size(110, 15)
        Me.lblChargeFirstNameRead.TabIndex = 16
        Me.lblChargeFirstNameRead.Text = "メイ"
        '
        'txtChargeFirstNameRead
        '
        Me.txtChargeFirstNameRead.Location = New System.Drawing.Point(125, 213)
        Me.txtChargeFirstNameRead.Name = "txtChargeFirstNameRead"
        Me.txtChargeFirstNameRead.Size = New System.Drawing.Size(170, 23)
        Me.txtChargeFirstNameRead.TabIndex = 17
        '
        'lblCompanyCategory
        '
        Me.lblCompanyCategory.AutoSize = True
        Me.lblCompanyCategory.Location = New System.Drawing.Point(10, 243)
        Me.lblCompanyCategory.Name = "lblCompanyCategory"
        Me.lblCompanyCategory.Size = New System.Drawing.Size(110, 15)
        Me.lblCompanyCategory.TabIndex = 18
        Me.lblCompanyCategory.Text = "業種"
        '
        'txtCompanyCategory
        '
        Me.txtCompanyCategory.Location = New System.Drawing.Point(125, 240)
        Me.txtCompanyCategory.Name = "txtCompanyCategory"
        Me.txtCompanyCategory.Size = New System.Drawing.Size(170, 23)
        Me.txtCompanyCategory.TabIndex = 19
        '
        'lblCompanyEmployees
        '
        Me.lblCompanyEmployees.AutoSize = True
        Me.lblCompanyEmployees.Location = New System.Drawing.Point(10, 270)
        Me.lblCompanyEmployees.Name = "lblCompanyEmployees"
        Me.lblCompanyEmployees.Size = New System.Drawing.Size(110, 15)
        Me.lblCompanyEmployees.TabIndex = 20
        Me.lblCompanyEmployees.Text = "従業員数"
        '
        'txtCompanyEmployees
        '
        Me.txtCompanyEmployees.Location = New System.Drawing.Point(125, 267)
        Me.txtCompanyEmployees.Name = "txtCompanyEmployees"
        Me.txtCompanyEmployees.Size = New System.Drawing.Size(170, 23)
        Me.txtCompanyEmployees.TabIndex = 21
        '
        'lblCompanyTel
        '
        Me.lblCompanyTel.AutoSize = True
        Me.lblCompanyTel.Location = New System.Drawing.Point(10, 297)
        Me.lblCompanyTel.Name = "lblCompanyTel"
        Me.lblCompanyTel.Size = New System.Drawing.Size(110, 15)
        Me.lblCompanyTel.TabIndex = 22
        Me.lblCompanyTel.Text = "電話番号"
        '
        'txtCompanyTel
        '
        Me.txtCompanyTel.Location = New System.Drawing.Point(125, 294)
        Me.txtCompanyTel.Name = "txtCompanyTel"
        Me.txtCompanyTel.Size = New System.Drawing.Size(170, 23)
        Me.txtCompanyTel.TabIndex = 23
        '
        'grpCompany
        '
        Me.grpCompany.Controls.Add(Me.lblCompanyName)
        Me.grpCompany.Controls.Add(Me.txtCompanyName)
        Me.grpCompany.Controls.Add(Me.lblCompanyNameRead)
        Me.grpCompany.Controls.Add(Me.txtCompanyNameRead)
        Me.grpCompany.Controls.Add(Me.lblCompanyBranch)
        Me.grpCompany.Controls.Add(Me.txtCompanyBranch)
        Me.grpCompany.Controls.Add(Me.lblCompanyDivision)
        Me.grpCompany.Controls.Add(Me.txtCompanyDivision)
        Me.grpCompany.Controls.Add(Me.lblChargeLastName)
        Me.grpCompany.Controls.Add(Me.txtChargeLastName)
        Me.grpCompany.Controls.Add(Me.lblChargeFirstName)
        Me.grpCompany.Controls.Add(Me.txtChargeFirstName)
        Me.grpCompany.Controls.Add(Me.lblChargeLastNameRead)
        Me.grpCompany.Controls.Add(Me.txtChargeLastNameRead)
        Me.grpCompany.Controls.Add(Me.lblChargeFirstNameRead)
        Me.grpCompany.Controls.Add(Me.txtChargeFirstNameRead)
        Me.grpCompany.Controls.Add(Me.lblCompanyCategory)
        Me.grpCompany.Controls.Add(Me.txtCompanyCategory)
        Me.grpCompany.Controls.Add(Me.lblCompanyEmployees)
        Me.grpCompany.Controls.Add(Me.txtCompanyEmployees)
        Me.grpCompany.Controls.Add(Me.lblCompanyTel)
        Me.grpCompany.Controls.Add(Me.txtCompanyTel)
        Me.grpCompany.Location = New System.Drawing.Point(12, 40)
        Me.grpCompany.Name = "grpCompany"
        Me.grpCompany.Size = New System.Drawing.Size(305, 329)
        Me.grpCompany.TabIndex = 24
        Me.grpCompany.TabStop = False
        Me.grpCompany.Text = "法人のお客様"
        '
        'lblLastName
        '
        Me.lblLastName.AutoSize = True
        Me.lblLastName.Location = New System.Drawing.Point(10, 27)
        Me.lblLastName.Name = "lblLastName"
        Me.lblLastName.Size = New System.Drawing.Size(110, 15)
        Me.lblLastName.TabIndex = 25
        Me.lblLastName.Text = "姓"
        '
        'txtLastName
        '
        Me.txtLastName.Location = New System.Drawing.Point(125, 24)
        Me.txtLastName.Name = "txtLastName"
        Me.txtLastName.Size = New System.Drawing.Size(170, 23)
        Me.txtLastName.TabIndex = 26
        '
        'lblFirstName
        '
        Me.lblFirstName.AutoSize = True
        Me.lblFirstName.Location = New System.Drawing.Point(10, 54)
        Me.lblFirstName.Name = "lblFirstName"
        Me.lblFirstName.Size = New System.Drawing.Size(110, 15)
        Me.lblFirstName.TabIndex = 27
        Me.lblFirstName.Text = "名"
        '
        'txtFirstName
        '
        Me.txtFirstName.Location = New System.Drawing.Point(125, 51)
        Me.txtFirstName.Name = "txtFirstName"
        Me.txtFirstName.Size = New System.Drawing.Size(170, 23)
        Me.txtFirstName.TabIndex = 28
        '
        'lblLastNameRead
        '
        Me.lblLastNameRead.AutoSize = True
        Me.lblLastNameRead.Location = New System.Drawing.Point(10, 81)
        Me.lblLastNameRead.Name = "lblLastNameRead"
        Me.lblLastNameRead.Size = New System.Drawing.Size(110, 15)
        Me.lblLastNameRead.TabIndex = 29
        Me.lblLastNameRead.Text = "セイ"
        '
        'txtLastNameRead
        '
        Me.txtLastNameRead.Location = New System.Drawing.Point(125, 78)
        Me.txtLastNameRead.Name = "txtLastNameRead"
        Me.txtLastNameRead.Size = New System.Drawing.Size(170, 23)
        Me.txtLastNameRead.TabIndex = 30
        '
        'lblFirstNameRead
        '
        Me.lblFirstNameRead.AutoSize = True
        Me.lblFirstNameRead.Location = New System.Drawing.Point(10, 108)
        Me.lblFirstNameRead.Name = "lblFirstNameRead"
        Me.lblFirstNameRead.Size = New System.Drawing.Size(110, 15)
        Me.lblFirstNameRead.TabIndex = 31
        Me.lblFirstNameRead.Text = "メイ"
        '
        'txtFirstNameRead
        '
        Me.txtFirstNameRead.Location = New System.Drawing.Point(125, 105)
        Me.txtFirstNameRead.Name = "txtFirstNameRead"
        Me.txtFirstNameRead.Size = New System.Drawing.Size(170, 23)
        Me.txtFirstNameRead.TabIndex = 32
        '
        'lblBirthday
        '
        Me.lblBirthday.AutoSize = True
        Me.lblBirthday.Location = New System.Drawing.Point(10, 135)
        Me.lblBirthday.Name = "lblBirthday"
        Me.lblBirthday.Size = New System.Drawing.Size(110, 15)
        Me.lblBirthday.TabIndex = 33
        Me.lblBirthday.Text = "生年月日"
        '
        'txtBirthday
        '
        Me.txtBirthday.Location = New System.Drawing.Point(125, 132)
        Me.txtBirthday.Name = "txtBirthday"
        Me.txtBirthday.Size = New System.Drawing.Size(170, 23)
        Me.txtBirthday.TabIndex = 34
        '
        'lblSex
        '
        Me.lblSex.AutoSize = True
        Me.lblSex.Location = New System.Drawing.Point(10, 162)
        Me.lblSex.Name = "lblSex"
        Me.lblSex.Size = New System.Drawing.Size(110, 15)
        Me.lblSex.TabIndex = 35
        Me.lblSex.Text = "性別"
        '
        'cmbSex
        '
        Me.cmbSex.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbSex.FormattingEnabled = True
        Me.cmbSex.Items.AddRange(New Object() {"男性", "女性"})
        Me.cmbSex.Location = New System.Drawing.Point(125, 159)
        Me.cmbSex.Name = "cmbSex"
        Me.cmbSex.Size = New System.Drawing.Size(170, 23)
        Me.cmbSex.TabIndex = 36
        '
        'lblJob
        '
        Me.lblJob.AutoSize = True
        Me.lblJob.Location = New System.Drawing.Point(10, 189)
        Me.lblJob.Name = "lblJob"
        Me.lblJob.Size = New System.Drawing.Size(110, 15)
        Me.lblJob.TabIndex = 37
        Me.lblJob.Text = "職業"
        '
        'txtJob
        '
        Me.txtJob.Location = New System.Drawing.Point(125, 186)
        Me.txtJob.Name = "txtJob"
        Me.txtJob.Size = New System.Drawing.Size(170, 23)
        Me.txtJob.TabIndex = 38
        '
        'lblPcSkill
        '
        Me.lblPcSkill.AutoSize = True
        Me.lblPcSkill.Location = New System.Drawing.Point(10, 216)
        Me.lblPcSkill.Name = "lblPcSkill"
        Me.lblPcSkill.Size = New System.Drawing.Size(110, 15)
        Me.lblPcSkill.TabIndex = 39
        Me.lblPcSkill.Text = "PCスキル"
        '
        'txtPcSkill
        '
        Me.txtPcSkill.Location = New System.Drawing.Point(125, 213)
        Me.txtPcSkill.Name = "txtPcSkill"
        Me.txtPcSkill.Size = New System.Drawing.Size(170, 23)
        Me.txtPcSkill.TabIndex = 40
        '
        'grpPrivate
        '
        Me.grpPrivate.Controls.Add(Me.lblLastName)
        Me.grpPrivate.Controls.Add(Me.txtLastName)
        Me.grpPrivate.Controls.Add(Me.lblFirstName)
        Me.grpPrivate.Controls.Add(Me.txtFirstName)
        Me.grpPrivate.Controls.Add(Me.lblLastNameRead)
        Me.grpPrivate.Controls.Add(Me.txtLastNameRead)
        Me.grpPrivate.Controls.Add(Me.lblFirstNameRead)
        Me.grpPrivate.Controls.Add(Me.txtFirstNameRead)
        Me.grpPrivate.Controls.Add(Me.lblBirthday)
        Me.grpPrivate.Controls.Add(Me.txtBirthday)
        Me.grpPrivate.Controls.Add(Me.lblSex)
        Me.grpPrivate.Controls.Add(Me.cmbSex)
        Me.grpPrivate.Controls.Add(Me.lblJob)
        Me.grpPrivate.Controls.Add(Me.txtJob)
        Me.grpPrivate.Controls.Add(Me.lblPcSkill)
        Me.grpPrivate.Controls.Add(Me.txtPcSkill)
        Me.grpPrivate.Location = New System.Drawing.Point(329, 40)
        Me.grpPrivate.Name = "grpPrivate"
        Me.grpPrivate.Size = New System.Drawing.Size(305, 248)
        Me.grpPrivate.TabIndex = 41
        Me.grpPrivate.TabStop = False
        Me.grpPrivate.Text = "個人のお客様"
        '
        'lblEmail
        '
        Me.lblEmail.AutoSize = True
        Me.lblEmail.Location = New System.Drawing.Point(10, 27)
        Me.lblEmail.Name = "lblEmail"
        Me.lblEmail.Size = New System.Drawing.Size(110, 15)
        Me.lblEmail.TabIndex = 42
        Me.lblEmail.Text = "メールアドレス"
        '
        'txtEmail
        '
        Me.txtEmail.Location = New System.Drawing.Point(125, 24)
        Me.txtEmail.Name = "txtEmail"
        Me.txtEmail.Size = New System.Drawing.Size(170, 23)
        Me.txtEmail.TabIndex = 43
        '
        'lblZip
        '
        Me.lblZip.AutoSize = True
        Me.lblZip.Location = New System.Drawing.Point(10, 54)
        Me.lblZip.Name = "lblZip"
        Me.lblZip.Size = New System.Drawing.Size(110, 15)
        Me.lblZip.TabIndex = 44
        Me.lblZip.Text = "郵便番号"
        '
        'txtZip
        '
        Me.txtZip.Location = New System.Drawing.Point(125, 51)
        Me.txtZip.Name = "txtZip"
        Me.txtZip.Size = New System.Drawing.Size(100, 23)
        Me.txtZip.TabIndex = 45
        '
        'btnZip
        '
        Me.btnZip.Location = New System.Drawing.Point(230, 50)
        Me.btnZip.Name = "btnZip"
        Me.btnZip.Size = New System.Drawing.Size(65, 25)
        Me.btnZip.TabIndex = 46
        Me.btnZip.Text = "住所検索"
        Me.btnZip.UseVisualStyleBackColor = True
        '
        'lblPref
        '
        Me.lblPref.AutoSize = True
        Me.lblPref.Location = New System.Drawing.Point(10, 81)
        Me.lblPref.Name = "lblPref"
        Me.lblPref.Size = New System.Drawing.Size(110, 15)
        Me.lblPref.TabIndex = 47
        Me.lblPref.Text = "都道府県"
        '
        'txtPref
        '
        Me.txtPref.Location = New System.Drawing.Point(125, 78)
        Me.txtPref.Name = "txtPref"
        Me.txtPref.Size = New System.Drawing.Size(170, 23)
        Me.txtPref.TabIndex = 48
        '
        'lblCity
        '
        Me.lblCity.AutoSize = True
        Me.lblCity.Location = New System.Drawing.Point(10, 108)
        Me.lblCity.Name = "lblCity"
        Me.lblCity.Size = New System.Drawing.Size(110, 15)
        Me.lblCity.TabIndex = 49
        Me.lblCity.Text = "市区町村"
        '
        'txtCity
        '
        Me.txtCity.Location = New System.Drawing.Point(125, 105)
        Me.txtCity.Name = "txtCity"
        Me.txtCity.Size = New System.Drawing.Size(170, 23)
        Me.txtCity.TabIndex = 50
        '
        'lblStreet
        '
        Me.lblStreet.AutoSize = True
        Me.lblStreet.Location = New System.Drawing.Point(10, 135)
        Me.lblStreet.Name = "lblStreet"
        Me.lblStreet.Size = New System.Drawing.Size(110, 15)
        Me.lblStreet.TabIndex = 51
        Me.lblStreet.Text = "番地"
        '
        'txtStreet
        '
        Me.txtStreet.Location = New System.Drawing.Point(125, 132)
        Me.txtStreet.Name = "txtStreet"
        Me.txtStreet.Size = New System.Drawing.Size(170, 23)
        Me.txtStreet.TabIndex = 52
        '
        'lblBuilding
        '
        Me.lblBuilding.AutoSize = True
        Me.lblBuilding.Location = New System.Drawing.Point(10, 162)
        Me.lblBuilding.Name = "lblBuilding"
        Me.lblBuilding.Size = New System.Drawing.Size(110, 15)
        Me.lblBuilding.TabIndex = 53
        Me.lblBuilding.Text = "建物名"
        '
        'txtBuilding
        '
        Me.txtBuilding.Location = New System.Drawing.Point(125, 159)
        Me.txtBuilding.Name = "txtBuilding"
        Me.txtBuilding.Size = New System.Drawing.Size(170, 23)
        Me.txtBuilding.TabIndex = 54
        '
        'lblQuestionProduct
        '
        Me.lblQuestionProduct.AutoSize = True
        Me.lblQuestionProduct.Location = New System.Drawing.Point(310, 27)
        Me.lblQuestionProduct.Name = "lblQuestionProduct"
        Me.lblQuestionProduct.Size = New System.Drawing.Size(110, 15)
        Me.lblQuestionProduct.TabIndex = 55
        Me.lblQuestionProduct.Text = "ご購入の製品"
        '
        'txtQuestionProduct
        '
        Me.txtQuestionProduct.Location = New System.Drawing.Point(425, 24)
        Me.txtQuestionProduct.Name = "txtQuestionProduct"
        Me.txtQuestionProduct.Size = New System.Drawing.Size(170, 23)
        Me.txtQuestionProduct.TabIndex = 56
        '
        'lblQuestionProductDetail
        '
        Me.lblQuestionProductDetail.AutoSize = True
        Me.lblQuestionProductDetail.Location = New System.Drawing.Point(310, 54)
        Me.lblQuestionProductDetail.Name = "lblQuestionProductDetail"
        Me.lblQuestionProductDetail.Size = New System.Drawing.Size(110, 15)
        Me.lblQuestionProductDetail.TabIndex = 57
        Me.lblQuestionProductDetail.Text = "ご購入のきっかけ"
        '
        'txtQuestionProductDetail
        '
        Me.txtQuestionProductDetail.Location = New System.Drawing.Point(425, 51)
        Me.txtQuestionProductDetail.Name = "txtQuestionProductDetail"
        Me.txtQuestionProductDetail.Size = New System.Drawing.Size(170, 23)
        Me.txtQuestionProductDetail.TabIndex = 58
        '
        'chkSendInformation
        '
        Me.chkSendInformation.AutoSize = True
        Me.chkSendInformation.Location = New System.Drawing.Point(313, 81)
        Me.chkSendInformation.Name = "chkSendInformation"
        Me.chkSendInformation.Size = New System.Drawing.Size(220, 19)
        Me.chkSendInformation.TabIndex = 59
        Me.chkSendInformation.Text = "製品情報などのお知らせを受け取る"
        Me.chkSendInformation.UseVisualStyleBackColor = True
        '
        'grpCommon
        '
        Me.grpCommon.Controls.Add(Me.lblEmail)
        Me.grpCommon.Controls.Add(Me.txtEmail)
        Me.grpCommon.Controls.Add(Me.lblZip)
        Me.grpCommon.Controls.Add(Me.txtZip)
        Me.grpCommon.Controls.Add(Me.btnZip)
        Me.grpCommon.Controls.Add(Me.lblPref)
        Me.grpCommon.Controls.Add(Me.txtPref)
        Me.grpCommon.Controls.Add(Me.lblCity)
        Me.grpCommon.Controls.Add(Me.txtCity)
        Me.grpCommon.Controls.Add(Me.lblStreet)
        Me.grpCommon.Controls.Add(Me.txtStreet)
        Me.grpCommon.Controls.Add(Me.lblBuilding)
        Me.grpCommon.Controls.Add(Me.txtBuilding)
        Me.grpCommon.Controls.Add(Me.lblQuestionProduct)
        Me.grpCommon.Controls.Add(Me.txtQuestionProduct)
        Me.grpCommon.Controls.Add(Me.lblQuestionProductDetail)
        Me.grpCommon.Controls.Add(Me.txtQuestionProductDetail)
        Me.grpCommon.Controls.Add(Me.chkSendInformation)
        Me.grpCommon.Location = New System.Drawing.Point(12, 377)
        Me.grpCommon.Name = "grpCommon"
        Me.grpCommon.Size = New System.Drawing.Size(622, 194)
        Me.grpCommon.TabIndex = 60
        Me.grpCommon.TabStop = False
        Me.grpCommon.Text = "ご連絡先・アンケート"
        '
        'btnOK
        '
        Me.btnOK.Location = New System.Drawing.Point(430, 581)
        Me.btnOK.Name = "btnOK"
        Me.btnOK.Size = New System.Drawing.Size(95, 28)
        Me.btnOK.TabIndex = 61
        Me.btnOK.Text = "登録"
        Me.btnOK.UseVisualStyleBackColor = True
        '
        'btnCancel
        '
        Me.btnCancel.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.btnCancel.Location = New System.Drawing.Point(539, 581)
        Me.btnCancel.Name = "btnCancel"
        Me.btnCancel.Size = New System.Drawing.Size(95, 28)
        Me.btnCancel.TabIndex = 62
        Me.btnCancel.Text = "キャンセル"
        Me.btnCancel.UseVisualStyleBackColor = True
        '
        'frmUserEntry
        '
        Me.AcceptButton = Me.btnOK
        Me.AutoScaleDimensions = New System.Drawing.SizeF(96.0!, 96.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Dpi
        Me.CancelButton = Me.btnCancel
        Me.ClientSize = New System.Drawing.Size(646, 621)
        Me.Controls.Add(Me.btnCancel)
        Me.Controls.Add(Me.btnOK)
        Me.Controls.Add(Me.grpCommon)
        Me.Controls.Add(Me.grpPrivate)
        Me.Controls.Add(Me.grpCompany)
        Me.Controls.Add(Me.rdbCompany)
        Me.Controls.Add(Me.rdbPrivate)
        Me.Font = New System.Drawing.Font("Meiryo UI", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmUserEntry"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "お客様情報登録"
        Me.grpCompany.ResumeLayout(False)
        Me.grpCompany.PerformLayout()
        Me.grpPrivate.ResumeLayout(False)
        Me.grpPrivate.PerformLayout()
        Me.grpCommon.ResumeLayout(False)
        Me.grpCommon.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents rdbPrivate As System.Windows.Forms.RadioButton
    Friend WithEvents rdbCompany As System.Windows.Forms.RadioButton
    Friend WithEvents grpCompany As System.Windows.Forms.GroupBox
    Friend WithEvents lblCompanyName As System.Windows.Forms.Label
    Friend WithEvents txtCompanyName As System.Windows.Forms.TextBox
    Friend WithEvents lblCompanyNameRead As System.Windows.Forms.Label
    Friend WithEvents txtCompanyNameRead As System.Windows.Forms.TextBox
    Friend WithEvents lblCompanyBranch As System.Windows.Forms.Label
    Friend WithEvents txtCompanyBranch As System.Windows.Forms.TextBox
    Friend WithEvents lblCompanyDivision As System.Windows.Forms.Label
    Friend WithEvents txtCompanyDivision As System.Windows.Forms.TextBox
    Friend WithEvents lblChargeLastName As System.Windows.Forms.Label
    Friend WithEvents txtChargeLastName As System.Windows.Forms.TextBox
    Friend WithEvents lblChargeFirstName As System.Windows.Forms.Label
    Friend WithEvents txtChargeFirstName As System.Windows.Forms.TextBox
    Friend WithEvents lblChargeLastNameRead As System.Windows.Forms.Label
    Friend WithEvents txtChargeLastNameRead As System.Windows.Forms.TextBox
    Friend WithEvents lblChargeFirstNameRead As System.Windows.Forms.Label
    Friend WithEvents txtChargeFirstNameRead As System.Windows.Forms.TextBox
    Friend WithEvents lblCompanyCategory As System.Windows.Forms.Label
    Friend WithEvents txtCompanyCategory As System.Windows.Forms.TextBox
    Friend WithEvents lblCompanyEmployees As System.Windows.Forms.Label
    Friend WithEvents txtCompanyEmployees As System.Windows.Forms.TextBox
    Friend WithEvents lblCompanyTel As System.Windows.Forms.Label
    Friend WithEvents txtCompanyTel As System.Windows.Forms.TextBox
    Friend WithEvents grpPrivate As System.Windows.Forms.GroupBox
    Friend WithEvents lblLastName As System.Windows.Forms.Label
    Friend WithEvents txtLastName As System.Windows.Forms.TextBox
    Friend WithEvents lblFirstName As System.Windows.Forms.Label
    Friend WithEvents txtFirstName As System.Windows.Forms.TextBox
    Friend WithEvents lblLastNameRead As System.Windows.Forms.Label
    Friend WithEvents txtLastNameRead As System.Windows.Forms.TextBox
    Friend WithEvents lblFirstNameRead As System.Windows.Forms.Label
    Friend WithEvents txtFirstNameRead As System.Windows.Forms.TextBox
    Friend WithEvents lblBirthday As System.Windows.Forms.Label
    Friend WithEvents txtBirthday As System.Windows.Forms.TextBox
    Friend WithEvents lblSex As System.Windows.Forms.Label
    Friend WithEvents cmbSex As System.Windows.Forms.ComboBox
    Friend WithEvents lblJob As System.Windows.Forms.Label
    Friend WithEvents txtJob As System.Windows.Forms.TextBox
    Friend WithEvents lblPcSkill As System.Windows.Forms.Label
    Friend WithEvents txtPcSkill As System.Windows.Forms.TextBox
    Friend WithEvents grpCommon As System.Windows.Forms.GroupBox
    Friend WithEvents lblEmail As System.Windows.Forms.Label
    Friend WithEvents txtEmail As System.Windows.Forms.TextBox
    Friend WithEvents lblZip As System.Windows.Forms.Label
    Friend WithEvents txtZip As System.Windows.Forms.TextBox
    Friend WithEvents btnZip As System.Windows.Forms.Button
    Friend WithEvents lblPref As System.Windows.Forms.Label
    Friend WithEvents txtPref As System.Windows.Forms.TextBox
    Friend WithEvents lblCity As System.Windows.Forms.Label
    Friend WithEvents txtCity As System.Windows.Forms.TextBox
    Friend WithEvents lblStreet As System.Windows.Forms.Label
    Friend WithEvents txtStreet As System.Windows.Forms.TextBox
    Friend WithEvents lblBuilding As System.Windows.Forms.Label
    Friend WithEvents txtBuilding As System.Windows.Forms.TextBox
    Friend WithEvents lblQuestionProduct As System.Windows.Forms.Label
    Friend WithEvents txtQuestionProduct As System.Windows.Forms.TextBox
    Friend WithEvents lblQuestionProductDetail As System.Windows.Forms.Label
    Friend WithEvents txtQuestionProductDetail As System.Windows.Forms.TextBox
    Friend WithEvents chkSendInformation As System.Windows.Forms.CheckBox
    Friend WithEvents btnOK As System.Windows.Forms.Button
    Friend WithEvents btnCancel As System.Windows.Forms.Button
End Class
