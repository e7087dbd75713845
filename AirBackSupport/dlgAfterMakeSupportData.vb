''' <summary>
''' Closes the dialog when its Close button is clicked.
''' </summary>
Public Class dlgAfterMakeSupportData

    Private Sub btnClose_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnClose.Click
        Me.Close()
    End Sub
End Class
