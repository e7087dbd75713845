<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class dlgProgress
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(dlgProgress))
        Me.lblMsg = New System.Windows.Forms.Label()
        Me.ProgressBar1 = New System.Windows.Forms.ProgressBar()
        Me.btnCancel = New System.Windows.Forms.Button()
        Me.PanelUpload = New System.Windows.Forms.Panel()
        Me.lblCapPart = New System.Windows.Forms.Label()
        Me.lblSizePart = New System.Windows.Forms.Label()
        Me.lblCapAll = New System.Windows.Forms.Label()
        Me.lblSizeAll = New System.Windows.Forms.Label()
        Me.lblUnit = New System.Windows.Forms.Label()
        Me.PanelUpload.SuspendLayout()
        Me.SuspendLayout()
        '
        'lblMsg
        '
        Me.lblMsg.AutoSize = True
        Me.lblMsg.Location = New System.Drawing.Point(34, 13)
        Me.lblMsg.Name = "lblMsg"
        Me.lblMsg.Size = New System.Drawing.Size(43, 18)
        Me.lblMsg.TabIndex = 0
        Me.lblMsg.Text = "*****"
        '
        'ProgressBar1
        '
        Me.ProgressBar1.Location = New System.Drawing.Point(15, 38)
        Me.ProgressBar1.Name = "ProgressBar1"
        Me.ProgressBar1.Size = New System.Drawing.Size(255, 23)
        Me.ProgressBar1.TabIndex = 1
        '
        'btnCancel
        '
        Me.btnCancel.BackColor = System.Drawing.Color.FromArgb(CType(CType(75, Byte), Integer), CType(CType(129, Byte), Integer), CType(CType(153, Byte), Integer))
        Me.btnCancel.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnCancel.Font = New System.Drawing.Font("Meiryo UI", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.btnCancel.ForeColor = System.Drawing.Color.White
        Me.btnCancel.Location = New System.Drawing.Point(99, 72)
        Me.btnCancel.Name = "btnCancel"
        Me.btnCancel.Size = New System.Drawing.Size(81, 26)
        Me.btnCancel.TabIndex = 2
        Me.btnCancel.Text = "キャンセル"
        Me.btnCancel.UseVisualStyleBackColor = False
        '
        'PanelUpload
        '
        Me.PanelUpload.Controls.Add(Me.lblCapPart)
        Me.PanelUpload.Controls.Add(Me.lblSizePart)
        Me.PanelUpload.Controls.Add(Me.lblCapAll)
        Me.PanelUpload.Controls.Add(Me.lblSizeAll)
        Me.PanelUpload.Controls.Add(Me.lblUnit)
        Me.PanelUpload.Enabled = False
        Me.PanelUpload.Location = New System.Drawing.Point(0, 0)
        Me.PanelUpload.Name = "PanelUpload"
        Me.PanelUpload.Size = New System.Drawing.Size(283, 36)
        Me.PanelUpload.TabIndex = 3
        Me.PanelUpload.Visible = False
        '
        'lblCapPart
        '
        Me.lblCapPart.AutoSize = True
        Me.lblCapPart.Location = New System.Drawing.Point(12, 13)
        Me.lblCapPart.Name = "lblCapPart"
        Me.lblCapPart.Size = New System.Drawing.Size(55, 15)
        Me.lblCapPart.TabIndex = 0
        Me.lblCapPart.Text = "送信済み："
        '
        'lblSizePart
        '
        Me.lblSizePart.Location = New System.Drawing.Point(70, 13)
        Me.lblSizePart.Name = "lblSizePart"
        Me.lblSizePart.Size = New System.Drawing.Size(80, 15)
        Me.lblSizePart.TabIndex = 1
        Me.lblSizePart.Text = "0"
        Me.lblSizePart.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'lblCapAll
        '
        Me.lblCapAll.AutoSize = True
        Me.lblCapAll.Location = New System.Drawing.Point(152, 13)
        Me.lblCapAll.Name = "lblCapAll"
        Me.lblCapAll.Size = New System.Drawing.Size(12, 15)
        Me.lblCapAll.TabIndex = 2
        Me.lblCapAll.Text = "/"
        '
        'lblSizeAll
        '
        Me.lblSizeAll.Location = New System.Drawing.Point(166, 13)
        Me.lblSizeAll.Name = "lblSizeAll"
        Me.lblSizeAll.Size = New System.Drawing.Size(80, 15)
        Me.lblSizeAll.TabIndex = 3
        Me.lblSizeAll.Text = "0"
        Me.lblSizeAll.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'lblUnit
        '
        Me.lblUnit.AutoSize = True
        Me.lblUnit.Location = New System.Drawing.Point(248, 13)
        Me.lblUnit.Name = "lblUnit"
        Me.lblUnit.Size = New System.Drawing.Size(31, 15)
        Me.lblUnit.TabIndex = 4
        Me.lblUnit.Text = "バイト"
        '
        'dlgProgress
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(96.0!, 96.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Dpi
        Me.BackColor = System.Drawing.Color.FromArgb(CType(CType(237, Byte), Integer), CType(CType(242, Byte), Integer), CType(CType(245, Byte), Integer))
        Me.ClientSize = New System.Drawing.Size(283, 109)
        Me.Controls.Add(Me.btnCancel)
        Me.Controls.Add(Me.ProgressBar1)
        Me.Controls.Add(Me.lblMsg)
        Me.Controls.Add(Me.PanelUpload)
        Me.Font = New System.Drawing.Font("Meiryo UI", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "dlgProgress"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "進行状況"
        Me.TopMost = True
        Me.PanelUpload.ResumeLayout(False)
        Me.PanelUpload.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents lblMsg As System.Windows.Forms.Label
    Friend WithEvents ProgressBar1 As System.Windows.Forms.ProgressBar
    Friend WithEvents btnCancel As System.Windows.Forms.Button
    Friend WithEvents PanelUpload As System.Windows.Forms.Panel
    Friend WithEvents lblCapPart As System.Windows.Forms.Label
    Friend WithEvents lblSizePart As System.Windows.Forms.Label
    Friend WithEvents lblCapAll As System.Windows.Forms.Label
    Friend WithEvents lblSizeAll As System.Windows.Forms.Label
    Friend WithEvents lblUnit As System.Windows.Forms.Label
End Class
