''' <summary>
''' スプラッシュスクリーン
''' </summary>
''' <remarks>VBから</remarks>
Public NotInheritable Class frmSplashAirBack

    ''' <summary>
    ''' Closes the splash after a fixed delay; the timer is started in the Load handler.
    ''' </summary>
    Dim WithEvents tmrKill As New System.Windows.Forms.Timer

    ''' <summary>
    ''' Version.Text serves as the format string, so its {0} to {2} placeholders receive the major,
    ''' minor and build numbers.
    ''' </summary>
    Private Sub SplashScreen1_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' バージョンと著作権の情報を設定します。
        ' 注意: ここでの情報はアセンブリ情報から設定された値です。
        Version.Text = String.Format(Version.Text, _
                  My.Application.Info.Version.Major, _
                  My.Application.Info.Version.Minor, _
                  My.Application.Info.Version.Build)
        Copyright.Text = My.Application.Info.Copyright
        With tmrKill
            ' 2000 ms shows the splash for two seconds.
            .Interval = 2000
            .Enabled = True
        End With
    End Sub

    Private Sub tmrKill_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tmrKill.Tick
        ' The timer is stopped first so that no further Tick reaches the closing form.
        Me.tmrKill.Enabled = False
        Me.Close()
    End Sub
End Class
