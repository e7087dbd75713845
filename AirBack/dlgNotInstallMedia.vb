''' <summary>
''' 接続できないバックアップ先の一覧を示し、そのまま保存を続けるかを確認する
''' （frmHome.CheckBackupSettings から表示。OK = 続行、Cancel = 中止）
''' </summary>
Public Class dlgNotInstallMedia

    ''' <summary>
    ''' 接続できないバックアップ先フォルダの一覧
    ''' </summary>
    Public WriteOnly Property SetNotInstall() As List(Of String)
        Set(ByVal value As List(Of String))
            ' Clearing first makes each assignment replace the list rather than add to it, so an
            ' empty list leaves the box empty.
            lstNotInstall.Items.Clear()
            For Each strFolder As String In value
                lstNotInstall.Items.Add(strFolder)
            Next
        End Set
    End Property

    ''' <summary>
    ''' One handler serves both buttons: the sender picks the result, then Close ends the dialog so
    ''' the caller reads OK or Cancel.
    ''' </summary>
    Private Sub Button_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles OK_Button.Click, Cancel_Button.Click
        Select Case True
            Case sender Is OK_Button
                Me.DialogResult = DialogResult.OK
            Case sender Is Cancel_Button
                Me.DialogResult = DialogResult.Cancel
        End Select
        Me.Close()
    End Sub

End Class
