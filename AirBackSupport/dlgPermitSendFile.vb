' Takes a query text from the user and, on OK, raises SendContentAndKind with it before closing;
' Cancel closes without raising the event.
Option Strict Off
Option Explicit On
Imports CommonVB.clsLib

Public Class dlgPermitSendFile
    Public Event SendContentAndKind(ByVal report As String)

    Private Sub OK_Button_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles OK_Button.Click
        Try
            ' Half-width characters are widened to full-width first; if a handler throws,
            ' DialogResult is not set, the dialog stays open and the error is logged.
            RaiseEvent SendContentAndKind(StrConv(Me.txtQuery.Text, VbStrConv.Wide))
            Me.DialogResult = System.Windows.Forms.DialogResult.OK

            Me.Close()

        Catch ex As Exception
            WriteLogForSupport(System.Reflection.MethodBase.GetCurrentMethod().Name & ":" & ex.Message)
        End Try
    End Sub

    Private Sub Cancel_Button_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Cancel_Button.Click
        Me.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.Close()
    End Sub

End Class
