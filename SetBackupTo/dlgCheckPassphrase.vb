''' <summary>
''' Reveals a caller-supplied passphrase only after the typed password's CalcMD5 result matches the
''' PW value under HKCU Software\RI\RX77. SetPassphrase must be assigned before the check button is
''' clicked.
''' </summary>
Public Class dlgCheckPassphrase

    Private _passphrase As String

    Public WriteOnly Property SetPassphrase() As String
        Set(ByVal value As String)
            _passphrase = value
        End Set
    End Property

    Private Sub btnCheck_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCheck.Click

        Try
            Dim regVal As String = ""
            ' The key is opened read-only, and a missing key leaves regVal at its empty default
            ' instead of raising.
            Dim regKey As Microsoft.Win32.RegistryKey = Microsoft.Win32.Registry.CurrentUser.OpenSubKey("Software\RI\RX77", False)
            If Not regKey Is Nothing Then

                regVal = CType(regKey.GetValue("PW", ""), String)
                regKey.Close()
            End If

            ' On a mismatch the dialog warns and returns before the passphrase is copied into the
            ' text box.
            If regVal <> CommonVB.CommonFunc.CalcMD5(txtSystem.Text) Then

                MessageBox.Show(Me, "セキュリティパスワードが一致しません。", "AirBack 注意", _
                                MessageBoxButtons.OK, MessageBoxIcon.Warning)
                Return
            End If

            txtPassphrase.Text = _passphrase

        Catch ex As Exception

            ' Any registry or hashing exception is shown with the class and method name instead of
            ' escaping the click handler.
            MessageBox.Show(Me, System.Reflection.MethodBase.GetCurrentMethod.ReflectedType.Name + ":" _
                        + System.Reflection.MethodBase.GetCurrentMethod.Name + vbCrLf + ex.Message, _
                        "AirBack エラー", MessageBoxButtons.OK, MessageBoxIcon.Error)

        End Try
    End Sub

    Private Sub btnOk_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnOk.Click
        Me.Close()
    End Sub

End Class
