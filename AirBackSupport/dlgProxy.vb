''' <summary>
''' A dialog for choosing no proxy, the IE setting, or a manually entered proxy address with
''' optional credentials, backed by shared fields in modActivation. On load it reads those fields,
''' picks a radio button and splits the stored host of the form a.b.c.d:port into the four address
''' boxes and the port box. The radio handler enables only the boxes the chosen mode uses, and a key
''' filter keeps the address and port boxes to digits. OK tests the connection with the entered
''' values through modActivation.IsInternetConnected and writes them back only when that test
''' succeeds.
''' </summary>
Public Class dlgProxy
    Private Sub dlgProxy_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' With the IE flag off and an empty host, nothing has been configured, so no proxy is
        ' selected. Otherwise the IE flag decides between the other two buttons.
        If modActivation._isUseIESetting = False And modActivation._proxyHost = "" Then
            rdbProxy1.Checked = True
        Else
            rdbProxy2.Checked = modActivation._isUseIESetting
            rdbProxy3.Checked = Not modActivation._isUseIESetting
        End If

        Dim tmp() As String = Nothing

        tmp = modActivation._proxyHost.Split(":"c)
        If tmp IsNot Nothing AndAlso tmp.Length = 2 Then
            txtPort.Text = tmp(1)
            tmp = tmp(0).Split("."c)
            If tmp IsNot Nothing AndAlso tmp.Length = 4 Then
                txtIP1.Text = tmp(0)
                txtIP2.Text = tmp(1)
                txtIP3.Text = tmp(2)
                txtIP4.Text = tmp(3)
            End If
        End If

        txtUser.Text = modActivation._proxyUser
        txtPass.Text = modActivation._proxyPass
    End Sub

    Private Sub OK_Button_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnOK.Click

        Dim msg As String
        ' Starting from the stored host means the IE option passes the existing host through
        ' unchanged.
        Dim proxy As String = modActivation._proxyHost

        If rdbProxy1.Checked Then
            ' The boxes are cleared so that empty credentials are what gets saved.
            txtUser.Text = ""
            txtPass.Text = ""
            proxy = ""
        End If

        If rdbProxy3.Checked Then
            If txtIP1.Text.Trim = "" Or _
               txtIP2.Text.Trim = "" Or _
               txtIP3.Text.Trim = "" Or _
               txtIP4.Text.Trim = "" Or _
               txtPort.Text.Trim = "" Then

                MessageBox.Show(Me, "プロキシサーバIP/ポート番号を入力してください。", "注意", _
                                MessageBoxButtons.OK, _
                                MessageBoxIcon.Exclamation)
                Exit Sub
            End If

            ' Builds the host in the same a.b.c.d:port shape that the load handler splits.
            proxy = txtIP1.Text & "." & _
                    txtIP2.Text & "." & _
                    txtIP3.Text & "." & _
                    txtIP4.Text & ":" & txtPort.Text
        End If

        ' If this returns False, nothing is stored, and the dialog stays open with the previous
        ' settings intact.
        If modActivation.IsInternetConnected(txtUser.Text, txtPass.Text, proxy, rdbProxy2.Checked, True) = False Then
            msg = "インターネット接続ができませんでした。"
            If rdbProxy1.Checked = False Then
                msg = "プロキシ経由での" & msg
            End If
            MessageBox.Show(Me, msg & vbCrLf & "入力を確認してください。", "注意", _
                            MessageBoxButtons.OK, _
                            MessageBoxIcon.Exclamation)
            Exit Sub
        End If

        'OKの場合
        modActivation._proxyUser = txtUser.Text
        ' Settings reach modActivation only after the connection test has passed.
        modActivation._proxyPass = txtPass.Text
        modActivation._proxyHost = proxy
        modActivation._isUseIESetting = rdbProxy2.Checked


        Me.DialogResult = System.Windows.Forms.DialogResult.OK
        Me.Close()
    End Sub

    Private Sub Cancel_Button_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCancel.Click
        ' Cancel leaves modActivation untouched.
        Me.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.Close()
    End Sub


    Private Sub rdbProxy_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles rdbProxy1.CheckedChanged, rdbProxy2.CheckedChanged, rdbProxy3.CheckedChanged
        ' Both the old and the new button raise CheckedChanged. Testing both sender and Checked
        ' means only the newly checked button changes the boxes.
        Select Case True
            Case sender Is rdbProxy1 AndAlso rdbProxy1.Checked
                'プロキシサーバを利用しない場合
                txtIP1.Enabled = False
                txtIP2.Enabled = False
                txtIP3.Enabled = False
                txtIP4.Enabled = False
                txtPort.Enabled = False
                txtUser.Enabled = False
                txtPass.Enabled = False

            Case sender Is rdbProxy2 AndAlso rdbProxy2.Checked
                'IEの設定を使う場合
                txtIP1.Enabled = False
                txtIP2.Enabled = False
                txtIP3.Enabled = False
                txtIP4.Enabled = False
                txtPort.Enabled = False
                'ユーザ認証が必要な場合
                txtUser.Enabled = True
                txtPass.Enabled = True

            Case sender Is rdbProxy3 AndAlso rdbProxy3.Checked
                'プロキシの設定を手動で行う場合
                txtIP1.Enabled = True
                txtIP2.Enabled = True
                txtIP3.Enabled = True
                txtIP4.Enabled = True
                txtPort.Enabled = True
                'ユーザ認証が必要な場合
                txtUser.Enabled = True
                txtPass.Enabled = True
        End Select
    End Sub

    Private Sub txtIPPort_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtIP1.KeyPress, txtIP2.KeyPress, txtIP3.KeyPress, txtIP4.KeyPress, txtPort.KeyPress
        ' Backspace is let through so digits can still be deleted.
        If e.KeyChar < "0"c Or e.KeyChar > "9"c Then        'KeyChar がキーボードから入力された文字
            If CStr(e.KeyChar) <> vbBack Then
                e.Handled = True        '半角で数値以外が入力された場合は終了させる
            End If
        End If
    End Sub

End Class
