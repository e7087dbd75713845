' Asks the user for a passphrase and closes with OK only when the input checks out, otherwise
' warning and staying open. Before showing it, callers set the encrypted passphrase and a media
' value through the two write-only properties. The OK handler compares the input with the
' decrypted passphrase and the media challenge, then falls back to frmStartup's one-day password.
Imports CommonVB

Public Class dlgInputPassPhrase
    Dim _PassPhrase As String = ""
    Dim _PassPhraseMedia As String = ""

    Friend WriteOnly Property SetPassPhrase() As String
        Set(ByVal Value As String)
            _PassPhrase = Value
        End Set
    End Property

    Friend WriteOnly Property SetPassPhraseMedia() As String
        Set(ByVal Value As String)
            _PassPhraseMedia = Value
        End Set
    End Property

    Private Sub dlgInputPassPhrase_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' Clearing the field on each load means a reused dialog never shows earlier input.
        txtPassphrese.Text = ""

    End Sub

    Private Sub OK_Button_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles OK_Button.Click
        Try

            Dim CtlChar(0) As Char
            CtlChar(0) = ControlChars.NullChar
            Dim wPassPhrase As String
            wPassPhrase = CommonFunc.DoDecryptPassphrase(_PassPhrase)
            ' Both checks must pass; VB's And does not short-circuit, so ChallengePassphrase runs
            ' even when the first comparison fails.
            If txtPassphrese.Text = wPassPhrase And CommonFunc.ChallengePassphrase(_PassPhraseMedia, txtPassphrese.Text) Then
                '正常
                Me.DialogResult = Windows.Forms.DialogResult.OK
                Me.Close()
            Else
                Dim PassPhrase As String = frmStartup.GetOneDayPassword()
                ' An empty one-day password skips the fallback, so a blank entry cannot match it.
                If PassPhrase <> "" Then
                    '一致しない場合
                    If txtPassphrese.Text = PassPhrase Then
                        '正常
                        Me.DialogResult = Windows.Forms.DialogResult.OK
                        Me.Close()
                        ' Exit Sub stops a matched one-day password from reaching the mismatch
                        ' warning below.
                        Exit Sub
                    End If
                End If
                MessageBox.Show(Me, "暗号パスワードが一致しません。" + ControlChars.CrLf + "確認の上、再入力してください。", "AirBack 注意", MessageBoxButtons.OK, MessageBoxIcon.Warning)
            End If
        Catch ex As Exception
            ' Any exception is shown with this class and method name, and the dialog stays open.
            MessageBox.Show(Me, System.Reflection.MethodBase.GetCurrentMethod().ReflectedType.Name + ":" + System.Reflection.MethodBase.GetCurrentMethod().Name + ControlChars.NewLine + ex.Message, _
                            "AirBack エラー", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub

    Private Sub Cancel_Button_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Cancel_Button.Click
        Me.DialogResult = Windows.Forms.DialogResult.Cancel
        Me.Close()
    End Sub
End Class
