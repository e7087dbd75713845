''' <summary>
''' Form with a message label and a cancel button; loading it clears the label.
''' </summary>
Public Class dlgProgress
    Public Sub New()
        MyBase.New()
        InitializeComponent()
    End Sub

    Private Sub dlgProgress_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' Starts the message label empty so no text shows until one is set.
        lblMsg.Text = ""

    End Sub

    Private Sub btnCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCancel.Click

    End Sub
End Class
