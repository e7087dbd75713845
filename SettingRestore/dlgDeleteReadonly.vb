''' <summary>
''' A dialog whose one handler sets DialogResult to Yes for btnAll or Cancel for btnCancel before
''' Close, so the form's caller sees which button was pressed.
''' </summary>
Public Class dlgDeleteReadonly


#Region " フォーム "

    Private Sub dlgDeleteReadonly_FormClosed(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed

    End Sub

    Private Sub Button_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnAll.Click, btnCancel.Click

        Select Case True
            Case sender Is Me.btnAll
                Me.DialogResult = DialogResult.Yes

            Case sender Is Me.btnCancel
                Me.DialogResult = DialogResult.Cancel
        End Select

        Me.Close()

    End Sub
#End Region
End Class
