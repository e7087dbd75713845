<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class ProgressStep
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
        Me.lblStep = New System.Windows.Forms.Label()
        Me.picBase = New System.Windows.Forms.PictureBox()
        CType(Me.picBase, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'lblStep
        '
        Me.lblStep.AutoSize = True
        Me.lblStep.Location = New System.Drawing.Point(6, 11)
        Me.lblStep.Name = "lblStep"
        Me.lblStep.Size = New System.Drawing.Size(121, 18)
        Me.lblStep.TabIndex = 94
        Me.lblStep.Text = "現在のステップ(*/*)"
        '
        'picBase
        '
        Me.picBase.Location = New System.Drawing.Point(141, 2)
        Me.picBase.Name = "picBase"
        Me.picBase.Size = New System.Drawing.Size(23, 33)
        Me.picBase.TabIndex = 90
        Me.picBase.TabStop = False
        Me.picBase.Visible = False
        '
        'ProgressStep
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(96.0!, 96.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Dpi
        Me.BackColor = System.Drawing.Color.Transparent
        Me.Controls.Add(Me.lblStep)
        Me.Controls.Add(Me.picBase)
        Me.Font = New System.Drawing.Font("メイリオ", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.MaximumSize = New System.Drawing.Size(270, 38)
        Me.MinimumSize = New System.Drawing.Size(270, 38)
        Me.Name = "ProgressStep"
        Me.Size = New System.Drawing.Size(270, 38)
        CType(Me.picBase, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents lblStep As System.Windows.Forms.Label
    Friend WithEvents picBase As System.Windows.Forms.PictureBox

End Class
