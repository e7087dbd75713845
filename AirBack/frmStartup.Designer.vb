<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmStartup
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
        Me.components = New System.ComponentModel.Container()
        Me.NotifyIconAirBack = New System.Windows.Forms.NotifyIcon(Me.components)
        Me.ContextMenuStripAirBack = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.ToolStripMenuItemOpen = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripMenuItemBackupNow = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripMenuItemLog = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripMenuItemMonitor = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator1 = New System.Windows.Forms.ToolStripSeparator()
        Me.ToolStripMenuItemEnd = New System.Windows.Forms.ToolStripMenuItem()
        Me.FileSystemWatcherKick = New System.IO.FileSystemWatcher()
        Me.tmrStatus = New System.Windows.Forms.Timer(Me.components)
        Me.UserControlSupport = New AirBackSupport.userControlSupport()
        Me.ContextMenuStripAirBack.SuspendLayout()
        CType(Me.FileSystemWatcherKick, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'NotifyIconAirBack
        '
        Me.NotifyIconAirBack.ContextMenuStrip = Me.ContextMenuStripAirBack
        Me.NotifyIconAirBack.Text = "AirBack"
        '
        'ContextMenuStripAirBack
        '
        Me.ContextMenuStripAirBack.Font = New System.Drawing.Font("Meiryo UI", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.ContextMenuStripAirBack.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ToolStripMenuItemOpen, Me.ToolStripMenuItemBackupNow, Me.ToolStripMenuItemLog, Me.ToolStripMenuItemMonitor, Me.ToolStripSeparator1, Me.ToolStripMenuItemEnd})
        Me.ContextMenuStripAirBack.Name = "ContextMenuStripAirBack"
        Me.ContextMenuStripAirBack.Size = New System.Drawing.Size(181, 120)
        '
        'ToolStripMenuItemOpen
        '
        Me.ToolStripMenuItemOpen.Font = New System.Drawing.Font("Meiryo UI", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.ToolStripMenuItemOpen.Name = "ToolStripMenuItemOpen"
        Me.ToolStripMenuItemOpen.Size = New System.Drawing.Size(180, 22)
        Me.ToolStripMenuItemOpen.Text = "開く"
        '
        'ToolStripMenuItemBackupNow
        '
        Me.ToolStripMenuItemBackupNow.Name = "ToolStripMenuItemBackupNow"
        Me.ToolStripMenuItemBackupNow.Size = New System.Drawing.Size(180, 22)
        Me.ToolStripMenuItemBackupNow.Text = "今すぐバックアップ"
        '
        'ToolStripMenuItemLog
        '
        Me.ToolStripMenuItemLog.Name = "ToolStripMenuItemLog"
        Me.ToolStripMenuItemLog.Size = New System.Drawing.Size(180, 22)
        Me.ToolStripMenuItemLog.Text = "ログ"
        '
        'ToolStripMenuItemMonitor
        '
        Me.ToolStripMenuItemMonitor.Name = "ToolStripMenuItemMonitor"
        Me.ToolStripMenuItemMonitor.Size = New System.Drawing.Size(180, 22)
        Me.ToolStripMenuItemMonitor.Text = "バックアップモニター"
        '
        'ToolStripSeparator1
        '
        Me.ToolStripSeparator1.Name = "ToolStripSeparator1"
        Me.ToolStripSeparator1.Size = New System.Drawing.Size(177, 6)
        '
        'ToolStripMenuItemEnd
        '
        Me.ToolStripMenuItemEnd.Name = "ToolStripMenuItemEnd"
        Me.ToolStripMenuItemEnd.Size = New System.Drawing.Size(180, 22)
        Me.ToolStripMenuItemEnd.Text = "終了"
        '
        'FileSystemWatcherKick
        '
        Me.FileSystemWatcherKick.EnableRaisingEvents = False
        Me.FileSystemWatcherKick.Filter = "*.kick"
        Me.FileSystemWatcherKick.NotifyFilter = CType((System.IO.NotifyFilters.FileName Or System.IO.NotifyFilters.LastWrite), System.IO.NotifyFilters)
        Me.FileSystemWatcherKick.SynchronizingObject = Me
        '
        'tmrStatus
        '
        Me.tmrStatus.Interval = 1000
        '
        'UserControlSupport
        '
        Me.UserControlSupport.actMode = AirBackSupport.userControlSupport.enmMode.AtStart
        Me.UserControlSupport.kindVersion = AirBackSupport.userControlSupport.enmVersion.REGULAR
        Me.UserControlSupport.Location = New System.Drawing.Point(0, 0)
        Me.UserControlSupport.ModeAirBack = AirBackSupport.clsActivation.enmAirBack.ForPC
        Me.UserControlSupport.Name = "UserControlSupport"
        Me.UserControlSupport.Visible = False
        '
        'frmStartup
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(96.0!, 96.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Dpi
        Me.ClientSize = New System.Drawing.Size(120, 40)
        Me.Controls.Add(Me.UserControlSupport)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.None
        Me.Name = "frmStartup"
        Me.Opacity = 0.0R
        Me.ShowIcon = False
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.Manual
        Me.Location = New System.Drawing.Point(-2000, -2000)
        Me.Text = "AirBack"
        Me.ContextMenuStripAirBack.ResumeLayout(False)
        CType(Me.FileSystemWatcherKick, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents NotifyIconAirBack As System.Windows.Forms.NotifyIcon
    Friend WithEvents ContextMenuStripAirBack As System.Windows.Forms.ContextMenuStrip
    Friend WithEvents ToolStripMenuItemOpen As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripMenuItemBackupNow As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripMenuItemLog As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripMenuItemMonitor As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator1 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents ToolStripMenuItemEnd As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents FileSystemWatcherKick As System.IO.FileSystemWatcher
    Friend WithEvents tmrStatus As System.Windows.Forms.Timer
    Friend WithEvents UserControlSupport As AirBackSupport.userControlSupport
End Class
