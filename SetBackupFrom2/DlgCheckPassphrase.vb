''' <summary>
''' Holds a passphrase that the caller sets through the write-only property, and reveals it in the
''' text box only when the check button is clicked, so the property must be set first. Any error
''' while showing it appears in a message box naming the class and method. OK closes the dialog.
''' </summary>
Public Class dlgCheckPassphrase

#Region "Member Declaration"

#End Region

#Region "Property"
    ''' <summary>設定暗号パスワード</summary>
    WriteOnly Property SetPassphrase() As String
        Set(ByVal value As String)
            Me._passphrase = value
        End Set
    End Property
    Private _passphrase As String
#End Region

    Private Sub btnCheck_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCheck.Click
        Try
            Me.txtPassphrase.Text = Me._passphrase
        Catch ex As Exception
            MessageBox.Show(Me, System.Reflection.MethodBase.GetCurrentMethod().ReflectedType.Name + ":" + System.Reflection.MethodBase.GetCurrentMethod().Name + vbCrLf + ex.Message, "AirBack エラー", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub

    Private Sub btnOk_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnOk.Click
        Me.Close()
    End Sub
End Class
