''' <summary>
''' AirBackRestore でリストアする前に暗号パスワードを入力させる（照合は modRestore.DoCheckMedia）
''' </summary>
Public Class dlgInputPassPhrase

    ''' <summary>
    ''' 入力された暗号パスワード
    ''' </summary>
    Friend ReadOnly Property PassPhrase() As String
        Get
            ' Raw typed text; DoCheckMedia reads it only after ShowDialog returns OK, and before
            ' the dialog is disposed.
            Return txtPassphrese.Text
        End Get
    End Property

    Private Sub dlgInputPassPhrase_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' Starts empty on each load, so no earlier entry is offered again.
        txtPassphrese.Text = ""
    End Sub

    Private Sub OK_Button_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles OK_Button.Click
        ' DoCheckMedia treats any result other than OK, including closing the window, as a cancel.
        Me.DialogResult = Windows.Forms.DialogResult.OK
        Me.Close()
    End Sub

    Private Sub Cancel_Button_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Cancel_Button.Click
        Me.DialogResult = Windows.Forms.DialogResult.Cancel
        Me.Close()
    End Sub
End Class
