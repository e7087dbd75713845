''' <summary>
''' Empties the message label on load, so the dialog opens without text.
''' </summary>
Public Class dlgProgress

    Private Sub dlgProgress_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.Load
        lblMsg.Text = ""
    End Sub

End Class
