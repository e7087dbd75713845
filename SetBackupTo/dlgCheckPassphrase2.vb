''' <summary>
''' Shows the caller-supplied passphrase with no password check. SetPassphrase must be assigned
''' before the form loads, because Load copies it into the text box only once.
''' </summary>
Public Class dlgCheckPassphrase2

    Private _passphrase As String

    Public WriteOnly Property SetPassphrase() As String
        Set(ByVal value As String)
            _passphrase = value
        End Set
    End Property

    Private Sub dlgCheckPassphrase2_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        txtPassphrase.Text = _passphrase
    End Sub

    Private Sub btnOk_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnOk.Click
        Me.Close()
    End Sub

End Class
