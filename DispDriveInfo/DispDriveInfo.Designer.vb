<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class DispDriveInfo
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
        Me.rdoSelect = New System.Windows.Forms.RadioButton()
        Me.lblDriveName = New System.Windows.Forms.Label()
        Me.pgbUsage = New System.Windows.Forms.ProgressBar()
        Me.lblCapacity = New System.Windows.Forms.Label()
        Me.SuspendLayout()
        '
        'rdoSelect
        '
        Me.rdoSelect.AutoCheck = False
        Me.rdoSelect.Location = New System.Drawing.Point(10, 28)
        Me.rdoSelect.Name = "rdoSelect"
        Me.rdoSelect.Size = New System.Drawing.Size(16, 16)
        Me.rdoSelect.TabIndex = 0
        Me.rdoSelect.UseVisualStyleBackColor = True
        '
        'lblDriveName
        '
        Me.lblDriveName.AutoSize = True
        Me.lblDriveName.Location = New System.Drawing.Point(34, 6)
        Me.lblDriveName.Name = "lblDriveName"
        Me.lblDriveName.Size = New System.Drawing.Size(0, 15)
        Me.lblDriveName.TabIndex = 1
        '
        'pgbUsage
        '
        Me.pgbUsage.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.pgbUsage.Location = New System.Drawing.Point(34, 28)
        Me.pgbUsage.Name = "pgbUsage"
        Me.pgbUsage.Size = New System.Drawing.Size(380, 16)
        Me.pgbUsage.Style = System.Windows.Forms.ProgressBarStyle.Continuous
        Me.pgbUsage.TabIndex = 2
        '
        'lblCapacity
        '
        Me.lblCapacity.AutoSize = True
        Me.lblCapacity.Location = New System.Drawing.Point(34, 50)
        Me.lblCapacity.Name = "lblCapacity"
        Me.lblCapacity.Size = New System.Drawing.Size(0, 15)
        Me.lblCapacity.TabIndex = 3
        '
        'DispDriveInfo
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(96.0!, 96.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Dpi
        Me.Controls.Add(Me.rdoSelect)
        Me.Controls.Add(Me.lblDriveName)
        Me.Controls.Add(Me.pgbUsage)
        Me.Controls.Add(Me.lblCapacity)
        Me.Font = New System.Drawing.Font("Meiryo UI", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Name = "DispDriveInfo"
        Me.Size = New System.Drawing.Size(428, 74)
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents rdoSelect As System.Windows.Forms.RadioButton
    Friend WithEvents lblDriveName As System.Windows.Forms.Label
    Friend WithEvents pgbUsage As System.Windows.Forms.ProgressBar
    Friend WithEvents lblCapacity As System.Windows.Forms.Label

End Class
