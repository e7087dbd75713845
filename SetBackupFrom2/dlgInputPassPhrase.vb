' Dialog for entering a passphrase twice and returning it encrypted. The caller sets SetPassPhrase
' with an encrypted value before showing it; Load decrypts that into the first box. On OK, a
' non-blank matching entry is encrypted, raised through SendPassphrase, and the dialog closes with
' OK.
Option Explicit On

Public Class dlgInputPassPhrase

    Friend Event SendPassphrase(ByVal passPhrase As String)
    Friend WriteOnly Property SetPassPhrase() As String
        Set(ByVal value As String)
            _PassPhrase = value
        End Set
    End Property
    ''' <summary>
    ''' Encrypted passphrase from the caller; stays empty if SetPassPhrase is not set before Load.
    ''' </summary>
    Private _PassPhrase As String = ""

    Private Sub dlgInputPassPhrase_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Me.txtPassphrese1.Text = CommonVB.CommonFunc.DoDecryptPassphrase(_PassPhrase)
        ' The confirmation box starts empty, so even an unchanged passphrase must be retyped
        ' before OK succeeds.
        Me.txtPassphrese2.Text = ""
    End Sub

    Private Sub OK_Button_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles OK_Button.Click
        Try
            ' TrimEnd rejects input made only of spaces, such as "   ".
            If Me.txtPassphrese1.Text = "" OrElse Me.txtPassphrese1.Text.TrimEnd = "" Then
                MessageBox.Show(Me, "パスワードを設定してください。", "AirBack 注意", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                Exit Sub
            End If

            If Me.txtPassphrese1.Text <> Me.txtPassphrese2.Text Then
                MessageBox.Show(Me, "入力パスワードと再入力パスワードが一致しません。" & vbCrLf & _
                                "確認の上、再入力してください。", _
                                "AirBack 注意", _
                                MessageBoxButtons.OK, _
                                MessageBoxIcon.Exclamation)
                Exit Sub
            End If

            ' Subscribers receive only the encrypted form, before the dialog closes.
            RaiseEvent SendPassphrase(CommonVB.CommonFunc.DoEncryptPassphrase(Me.txtPassphrese1.Text))

            Me.DialogResult = Windows.Forms.DialogResult.OK
            Me.Close()

        Catch ex As Exception
            MessageBox.Show(Me, _
                            System.Reflection.MethodInfo.GetCurrentMethod.ReflectedType.Name & ":" & System.Reflection.MethodInfo.GetCurrentMethod.Name & vbCrLf & ex.Message, _
                            "AirBack エラー", _
                            MessageBoxButtons.OK, _
                            MessageBoxIcon.Error)
        End Try
    End Sub

    Private Sub Cancel_Button_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Cancel_Button.Click
        Me.DialogResult = Windows.Forms.DialogResult.Cancel
        Me.Close()
    End Sub
End Class
