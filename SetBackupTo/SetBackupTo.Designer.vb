<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class SetBackupTo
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

    'Windows フォーム デザイナーで必要です。
    Private components As System.ComponentModel.IContainer

    'メモ: 以下のプロシージャは Windows フォーム デザイナーで必要です。
    'Windows フォーム デザイナーを使用して変更できます。  
    'コード エディターを使って変更しないでください。
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.pnlShow = New System.Windows.Forms.Panel()
        Me.pnlDelete = New System.Windows.Forms.Panel()
        Me.pnlDrive = New System.Windows.Forms.Panel()
        Me.pnlMedia = New System.Windows.Forms.Panel()
        Me.pnlData = New System.Windows.Forms.Panel()
        Me.pnlConfirm = New System.Windows.Forms.Panel()
        Me.lblShowTitle = New System.Windows.Forms.Label()
        Me.lblShowInfo = New System.Windows.Forms.Label()
        Me.btnKey = New System.Windows.Forms.Button()
        Me.lblKey = New System.Windows.Forms.Label()
        Me.lblDeleteTitle = New System.Windows.Forms.Label()
        Me.lblDeleteInfo = New System.Windows.Forms.Label()
        Me.chkDestroy = New System.Windows.Forms.CheckBox()
        Me.lblDriveTitle = New System.Windows.Forms.Label()
        Me.lstDrive = New System.Windows.Forms.ListBox()
        Me.lblFolder = New System.Windows.Forms.Label()
        Me.txtFolder = New System.Windows.Forms.TextBox()
        Me.btnRefer = New System.Windows.Forms.Button()
        Me.lblNetwork = New System.Windows.Forms.Label()
        Me.lblMediaTitle = New System.Windows.Forms.Label()
        Me.picMedia = New System.Windows.Forms.PictureBox()
        Me.lblMediaInfo = New System.Windows.Forms.Label()
        Me.lblDataTitle = New System.Windows.Forms.Label()
        Me.chbCompress = New System.Windows.Forms.CheckBox()
        Me.chbEncryption = New System.Windows.Forms.CheckBox()
        Me.lblPassphrase = New System.Windows.Forms.Label()
        Me.txtPassphrase = New System.Windows.Forms.TextBox()
        Me.lblReEnter = New System.Windows.Forms.Label()
        Me.txtReEnter = New System.Windows.Forms.TextBox()
        Me.lblDataNote = New System.Windows.Forms.Label()
        Me.lblConfirmTitle = New System.Windows.Forms.Label()
        Me.lblConfirmInfo = New System.Windows.Forms.Label()
        CType(Me.picMedia, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.pnlShow.SuspendLayout()
        Me.pnlDelete.SuspendLayout()
        Me.pnlDrive.SuspendLayout()
        Me.pnlMedia.SuspendLayout()
        Me.pnlData.SuspendLayout()
        Me.pnlConfirm.SuspendLayout()
        Me.SuspendLayout()
        '
        'pnlShow
        '
        Me.pnlShow.Controls.Add(Me.lblShowTitle)
        Me.pnlShow.Controls.Add(Me.lblShowInfo)
        Me.pnlShow.Controls.Add(Me.btnKey)
        Me.pnlShow.Controls.Add(Me.lblKey)
        Me.pnlShow.Location = New System.Drawing.Point(0, 0)
        Me.pnlShow.Name = "pnlShow"
        Me.pnlShow.Size = New System.Drawing.Size(690, 500)
        Me.pnlShow.TabIndex = 0
        Me.pnlShow.Visible = False
        '
        'pnlDelete
        '
        Me.pnlDelete.Controls.Add(Me.lblDeleteTitle)
        Me.pnlDelete.Controls.Add(Me.lblDeleteInfo)
        Me.pnlDelete.Controls.Add(Me.chkDestroy)
        Me.pnlDelete.Location = New System.Drawing.Point(0, 0)
        Me.pnlDelete.Name = "pnlDelete"
        Me.pnlDelete.Size = New System.Drawing.Size(690, 500)
        Me.pnlDelete.TabIndex = 1
        Me.pnlDelete.Visible = False
        '
        'pnlDrive
        '
        Me.pnlDrive.Controls.Add(Me.lblDriveTitle)
        Me.pnlDrive.Controls.Add(Me.lstDrive)
        Me.pnlDrive.Controls.Add(Me.lblFolder)
        Me.pnlDrive.Controls.Add(Me.txtFolder)
        Me.pnlDrive.Controls.Add(Me.btnRefer)
        Me.pnlDrive.Controls.Add(Me.lblNetwork)
        Me.pnlDrive.Location = New System.Drawing.Point(0, 0)
        Me.pnlDrive.Name = "pnlDrive"
        Me.pnlDrive.Size = New System.Drawing.Size(690, 500)
        Me.pnlDrive.TabIndex = 2
        Me.pnlDrive.Visible = False
        '
        'pnlMedia
        '
        Me.pnlMedia.Controls.Add(Me.lblMediaTitle)
        Me.pnlMedia.Controls.Add(Me.picMedia)
        Me.pnlMedia.Controls.Add(Me.lblMediaInfo)
        Me.pnlMedia.Location = New System.Drawing.Point(0, 0)
        Me.pnlMedia.Name = "pnlMedia"
        Me.pnlMedia.Size = New System.Drawing.Size(690, 500)
        Me.pnlMedia.TabIndex = 3
        Me.pnlMedia.Visible = False
        '
        'pnlData
        '
        Me.pnlData.Controls.Add(Me.lblDataTitle)
        Me.pnlData.Controls.Add(Me.chbCompress)
        Me.pnlData.Controls.Add(Me.chbEncryption)
        Me.pnlData.Controls.Add(Me.lblPassphrase)
        Me.pnlData.Controls.Add(Me.txtPassphrase)
        Me.pnlData.Controls.Add(Me.lblReEnter)
        Me.pnlData.Controls.Add(Me.txtReEnter)
        Me.pnlData.Controls.Add(Me.lblDataNote)
        Me.pnlData.Location = New System.Drawing.Point(0, 0)
        Me.pnlData.Name = "pnlData"
        Me.pnlData.Size = New System.Drawing.Size(690, 500)
        Me.pnlData.TabIndex = 4
        Me.pnlData.Visible = False
        '
        'pnlConfirm
        '
        Me.pnlConfirm.Controls.Add(Me.lblConfirmTitle)
        Me.pnlConfirm.Controls.Add(Me.lblConfirmInfo)
        Me.pnlConfirm.Location = New System.Drawing.Point(0, 0)
        Me.pnlConfirm.Name = "pnlConfirm"
        Me.pnlConfirm.Size = New System.Drawing.Size(690, 500)
        Me.pnlConfirm.TabIndex = 5
        Me.pnlConfirm.Visible = False
        '
        'lblShowTitle
        '
        Me.lblShowTitle.AutoSize = True
        Me.lblShowTitle.Location = New System.Drawing.Point(10, 10)
        Me.lblShowTitle.Name = "lblShowTitle"
        Me.lblShowTitle.TabIndex = 0
        Me.lblShowTitle.Text = "登録されているバックアップ先"
        '
        'lblShowInfo
        '
        Me.lblShowInfo.AutoSize = False
        Me.lblShowInfo.Location = New System.Drawing.Point(30, 45)
        Me.lblShowInfo.Name = "lblShowInfo"
        Me.lblShowInfo.Size = New System.Drawing.Size(600, 120)
        Me.lblShowInfo.TabIndex = 1
        Me.lblShowInfo.Text = ""
        '
        'btnKey
        '
        Me.btnKey.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnKey.Image = Global.SetBackupTo.My.Resources.Resources.key
        Me.btnKey.Location = New System.Drawing.Point(30, 180)
        Me.btnKey.Name = "btnKey"
        Me.btnKey.Size = New System.Drawing.Size(36, 36)
        Me.btnKey.TabIndex = 2
        Me.btnKey.UseVisualStyleBackColor = True
        '
        'lblKey
        '
        Me.lblKey.AutoSize = True
        Me.lblKey.Location = New System.Drawing.Point(75, 189)
        Me.lblKey.Name = "lblKey"
        Me.lblKey.TabIndex = 3
        Me.lblKey.Text = "暗号パスワードの確認"
        '
        'lblDeleteTitle
        '
        Me.lblDeleteTitle.AutoSize = True
        Me.lblDeleteTitle.Location = New System.Drawing.Point(10, 10)
        Me.lblDeleteTitle.Name = "lblDeleteTitle"
        Me.lblDeleteTitle.TabIndex = 0
        Me.lblDeleteTitle.Text = "このバックアップ先を削除します。"
        '
        'lblDeleteInfo
        '
        Me.lblDeleteInfo.AutoSize = False
        Me.lblDeleteInfo.Location = New System.Drawing.Point(30, 45)
        Me.lblDeleteInfo.Name = "lblDeleteInfo"
        Me.lblDeleteInfo.Size = New System.Drawing.Size(600, 40)
        Me.lblDeleteInfo.TabIndex = 1
        Me.lblDeleteInfo.Text = ""
        '
        'chkDestroy
        '
        Me.chkDestroy.AutoSize = True
        Me.chkDestroy.Location = New System.Drawing.Point(30, 100)
        Me.chkDestroy.Name = "chkDestroy"
        Me.chkDestroy.TabIndex = 2
        Me.chkDestroy.Text = "以前のバックアップデータも削除する"
        Me.chkDestroy.UseVisualStyleBackColor = True
        '
        'lblDriveTitle
        '
        Me.lblDriveTitle.AutoSize = True
        Me.lblDriveTitle.Location = New System.Drawing.Point(10, 10)
        Me.lblDriveTitle.Name = "lblDriveTitle"
        Me.lblDriveTitle.TabIndex = 0
        Me.lblDriveTitle.Text = "バックアップ先のドライブを選択するか、フォルダを指定してください。"
        '
        'lstDrive
        '
        Me.lstDrive.FormattingEnabled = True
        Me.lstDrive.ItemHeight = 18
        Me.lstDrive.Location = New System.Drawing.Point(30, 40)
        Me.lstDrive.Name = "lstDrive"
        Me.lstDrive.Size = New System.Drawing.Size(400, 148)
        Me.lstDrive.TabIndex = 1
        '
        'lblFolder
        '
        Me.lblFolder.AutoSize = True
        Me.lblFolder.Location = New System.Drawing.Point(30, 205)
        Me.lblFolder.Name = "lblFolder"
        Me.lblFolder.TabIndex = 2
        Me.lblFolder.Text = "バックアップ先フォルダ"
        '
        'txtFolder
        '
        Me.txtFolder.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.txtFolder.Location = New System.Drawing.Point(30, 228)
        Me.txtFolder.Name = "txtFolder"
        Me.txtFolder.Size = New System.Drawing.Size(500, 24)
        Me.txtFolder.TabIndex = 3
        '
        'btnRefer
        '
        Me.btnRefer.BackColor = System.Drawing.Color.FromArgb(CType(CType(75, Byte), Integer), CType(CType(129, Byte), Integer), CType(CType(153, Byte), Integer))
        Me.btnRefer.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnRefer.ForeColor = System.Drawing.Color.White
        Me.btnRefer.Location = New System.Drawing.Point(540, 227)
        Me.btnRefer.Name = "btnRefer"
        Me.btnRefer.Size = New System.Drawing.Size(70, 26)
        Me.btnRefer.TabIndex = 4
        Me.btnRefer.Text = "参照..."
        Me.btnRefer.UseVisualStyleBackColor = False
        '
        'lblNetwork
        '
        Me.lblNetwork.AutoSize = False
        Me.lblNetwork.Location = New System.Drawing.Point(30, 265)
        Me.lblNetwork.Name = "lblNetwork"
        Me.lblNetwork.Size = New System.Drawing.Size(620, 40)
        Me.lblNetwork.TabIndex = 5
        Me.lblNetwork.Text = "ネットワーク上の共有フォルダは「\\コンピュータ名\共有名\フォルダ名」の形式で入力してください。"
        '
        'lblMediaTitle
        '
        Me.lblMediaTitle.AutoSize = True
        Me.lblMediaTitle.Location = New System.Drawing.Point(10, 10)
        Me.lblMediaTitle.Name = "lblMediaTitle"
        Me.lblMediaTitle.TabIndex = 0
        Me.lblMediaTitle.Text = "バックアップ先のメディアを確認してください。"
        '
        'picMedia
        '
        Me.picMedia.Image = Global.SetBackupTo.My.Resources.Resources.backup_saki_no_kakunin
        Me.picMedia.Location = New System.Drawing.Point(30, 40)
        Me.picMedia.Name = "picMedia"
        Me.picMedia.Size = New System.Drawing.Size(320, 240)
        Me.picMedia.SizeMode = System.Windows.Forms.PictureBoxSizeMode.Zoom
        Me.picMedia.TabIndex = 1
        Me.picMedia.TabStop = False
        '
        'lblMediaInfo
        '
        Me.lblMediaInfo.AutoSize = False
        Me.lblMediaInfo.Location = New System.Drawing.Point(30, 295)
        Me.lblMediaInfo.Name = "lblMediaInfo"
        Me.lblMediaInfo.Size = New System.Drawing.Size(620, 80)
        Me.lblMediaInfo.TabIndex = 2
        Me.lblMediaInfo.Text = ""
        '
        'lblDataTitle
        '
        Me.lblDataTitle.AutoSize = True
        Me.lblDataTitle.Location = New System.Drawing.Point(10, 10)
        Me.lblDataTitle.Name = "lblDataTitle"
        Me.lblDataTitle.TabIndex = 0
        Me.lblDataTitle.Text = "バックアップデータの圧縮・暗号化を設定してください。"
        '
        'chbCompress
        '
        Me.chbCompress.AutoSize = True
        Me.chbCompress.Location = New System.Drawing.Point(30, 45)
        Me.chbCompress.Name = "chbCompress"
        Me.chbCompress.TabIndex = 1
        Me.chbCompress.Text = "圧縮する"
        Me.chbCompress.UseVisualStyleBackColor = True
        '
        'chbEncryption
        '
        Me.chbEncryption.AutoSize = True
        Me.chbEncryption.Location = New System.Drawing.Point(30, 75)
        Me.chbEncryption.Name = "chbEncryption"
        Me.chbEncryption.TabIndex = 2
        Me.chbEncryption.Text = "暗号化する"
        Me.chbEncryption.UseVisualStyleBackColor = True
        '
        'lblPassphrase
        '
        Me.lblPassphrase.AutoSize = True
        Me.lblPassphrase.Location = New System.Drawing.Point(50, 108)
        Me.lblPassphrase.Name = "lblPassphrase"
        Me.lblPassphrase.TabIndex = 3
        Me.lblPassphrase.Text = "暗号パスワード(16文字以内)"
        '
        'txtPassphrase
        '
        Me.txtPassphrase.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.txtPassphrase.Location = New System.Drawing.Point(50, 130)
        Me.txtPassphrase.MaxLength = 16
        Me.txtPassphrase.Name = "txtPassphrase"
        Me.txtPassphrase.PasswordChar = Global.Microsoft.VisualBasic.ChrW(42)
        Me.txtPassphrase.Size = New System.Drawing.Size(196, 24)
        Me.txtPassphrase.TabIndex = 4
        '
        'lblReEnter
        '
        Me.lblReEnter.AutoSize = True
        Me.lblReEnter.Location = New System.Drawing.Point(50, 163)
        Me.lblReEnter.Name = "lblReEnter"
        Me.lblReEnter.TabIndex = 5
        Me.lblReEnter.Text = "暗号パスワード(確認用)"
        '
        'txtReEnter
        '
        Me.txtReEnter.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.txtReEnter.Location = New System.Drawing.Point(50, 185)
        Me.txtReEnter.MaxLength = 16
        Me.txtReEnter.Name = "txtReEnter"
        Me.txtReEnter.PasswordChar = Global.Microsoft.VisualBasic.ChrW(42)
        Me.txtReEnter.Size = New System.Drawing.Size(196, 24)
        Me.txtReEnter.TabIndex = 6
        '
        'lblDataNote
        '
        Me.lblDataNote.AutoSize = True
        Me.lblDataNote.Location = New System.Drawing.Point(50, 220)
        Me.lblDataNote.Name = "lblDataNote"
        Me.lblDataNote.TabIndex = 7
        Me.lblDataNote.Text = "暗号パスワードを忘れると復元できません。大切に保管してください。"
        '
        'lblConfirmTitle
        '
        Me.lblConfirmTitle.AutoSize = True
        Me.lblConfirmTitle.Location = New System.Drawing.Point(10, 10)
        Me.lblConfirmTitle.Name = "lblConfirmTitle"
        Me.lblConfirmTitle.TabIndex = 0
        Me.lblConfirmTitle.Text = "以下の内容でバックアップ先を追加します。"
        '
        'lblConfirmInfo
        '
        Me.lblConfirmInfo.AutoSize = False
        Me.lblConfirmInfo.Location = New System.Drawing.Point(30, 45)
        Me.lblConfirmInfo.Name = "lblConfirmInfo"
        Me.lblConfirmInfo.Size = New System.Drawing.Size(600, 120)
        Me.lblConfirmInfo.TabIndex = 1
        Me.lblConfirmInfo.Text = ""
        '
        'SetBackupTo
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(96.0!, 96.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Dpi
        Me.BackColor = System.Drawing.Color.Transparent
        Me.Controls.Add(Me.pnlShow)
        Me.Controls.Add(Me.pnlDelete)
        Me.Controls.Add(Me.pnlDrive)
        Me.Controls.Add(Me.pnlMedia)
        Me.Controls.Add(Me.pnlData)
        Me.Controls.Add(Me.pnlConfirm)
        Me.Font = New System.Drawing.Font("Meiryo UI", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Name = "SetBackupTo"
        Me.Size = New System.Drawing.Size(690, 500)
        CType(Me.picMedia, System.ComponentModel.ISupportInitialize).EndInit()
        Me.pnlShow.ResumeLayout(False)
        Me.pnlShow.PerformLayout()
        Me.pnlDelete.ResumeLayout(False)
        Me.pnlDelete.PerformLayout()
        Me.pnlDrive.ResumeLayout(False)
        Me.pnlDrive.PerformLayout()
        Me.pnlMedia.ResumeLayout(False)
        Me.pnlMedia.PerformLayout()
        Me.pnlData.ResumeLayout(False)
        Me.pnlData.PerformLayout()
        Me.pnlConfirm.ResumeLayout(False)
        Me.pnlConfirm.PerformLayout()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents pnlShow As System.Windows.Forms.Panel
    Friend WithEvents pnlDelete As System.Windows.Forms.Panel
    Friend WithEvents pnlDrive As System.Windows.Forms.Panel
    Friend WithEvents pnlMedia As System.Windows.Forms.Panel
    Friend WithEvents pnlData As System.Windows.Forms.Panel
    Friend WithEvents pnlConfirm As System.Windows.Forms.Panel
    Friend WithEvents lblShowTitle As System.Windows.Forms.Label
    Friend WithEvents lblShowInfo As System.Windows.Forms.Label
    Friend WithEvents btnKey As System.Windows.Forms.Button
    Friend WithEvents lblKey As System.Windows.Forms.Label
    Friend WithEvents lblDeleteTitle As System.Windows.Forms.Label
    Friend WithEvents lblDeleteInfo As System.Windows.Forms.Label
    Friend WithEvents chkDestroy As System.Windows.Forms.CheckBox
    Friend WithEvents lblDriveTitle As System.Windows.Forms.Label
    Friend WithEvents lstDrive As System.Windows.Forms.ListBox
    Friend WithEvents lblFolder As System.Windows.Forms.Label
    Friend WithEvents txtFolder As System.Windows.Forms.TextBox
    Friend WithEvents btnRefer As System.Windows.Forms.Button
    Friend WithEvents lblNetwork As System.Windows.Forms.Label
    Friend WithEvents lblMediaTitle As System.Windows.Forms.Label
    Friend WithEvents picMedia As System.Windows.Forms.PictureBox
    Friend WithEvents lblMediaInfo As System.Windows.Forms.Label
    Friend WithEvents lblDataTitle As System.Windows.Forms.Label
    Friend WithEvents chbCompress As System.Windows.Forms.CheckBox
    Friend WithEvents chbEncryption As System.Windows.Forms.CheckBox
    Friend WithEvents lblPassphrase As System.Windows.Forms.Label
    Friend WithEvents txtPassphrase As System.Windows.Forms.TextBox
    Friend WithEvents lblReEnter As System.Windows.Forms.Label
    Friend WithEvents txtReEnter As System.Windows.Forms.TextBox
    Friend WithEvents lblDataNote As System.Windows.Forms.Label
    Friend WithEvents lblConfirmTitle As System.Windows.Forms.Label
    Friend WithEvents lblConfirmInfo As System.Windows.Forms.Label
End Class
