''' <summary>
''' Asks for an activation key when the Web license check cannot be reached, and shows the
''' registration page to use. The page is the test one or the live one, chosen by DebugMode. Typed
''' input is limited to letters, digits and backspace. On OK the key is checked through the
''' Activation object against the license-key parts. Only after that are the license key and
''' activation key written to the registry. A shared closing flag, read in FormClosing, keeps the
''' dialog open after any failed check. So callers should set Activation, LicenseKey and DebugMode
''' before showing it.
''' </summary>
Public Class dlgLocalEntryReg

#Region "定数"
#End Region

#Region "変数"
    ''' <summary>
    ''' Holds four license-key parts, indexes 0 to 3, which are passed one by one to
    ''' SetLicenseKeyToRegistry.
    ''' </summary>
    Private _Lkey() As String = New String(3) {}
    Private _supportID As UInt32

    ''' <summary>
    ''' Read by FormClosing, which cancels the close when this is False; each failed check in
    ''' OK_Button_Click sets it False.
    ''' </summary>
    Private _isCanClosing As Boolean = True
    ''' <summary>
    ''' Chooses which registration page Load appends to the message, so it must be set before the
    ''' form loads.
    ''' </summary>
    Private _modeDebug As Boolean = False
#End Region

#Region "プロパティ"
    Public WriteOnly Property Activation() As clsActivation
        Set(ByVal value As clsActivation)
            _Activation = value
        End Set
    End Property

    Public WriteOnly Property LicenseKey() As String()
        Set(ByVal value As String())
            ' Copies the caller's parts by index into the fixed four-slot array.
            For i As Integer = 0 To Math.Max(value.Length - 1, _Lkey.Length - 1)
                _Lkey(i) = value(i)
            Next
        End Set
    End Property

    Public WriteOnly Property DebugMode() As Boolean
        Set(ByVal value As Boolean)
            _modeDebug = value
        End Set
    End Property

    Private Property GetCurrentMethod As Object

#End Region

    Private Sub dlgLocalEntryReg_Load(sender As Object, e As System.EventArgs) Handles MyBase.Load
        Me.lblMsg10.Text = "インターネットに接続ができませんでした。" & vbCrLf & _
                           "Webによるライセンス認証を行う場合は、" & vbCrLf & _
                           "ライセンスキーをご用意頂き、下記URLにアクセスして " & vbCrLf & _
                           "アクティベーションキーを取得してください。" & vbCrLf & vbCrLf

        Me.Text = "Webによるライセンス登録"

        'テスト環境
        If _modeDebug = True Then
            Me.lblMsg10.Text &= "http://dev.example/register/airback2/dev.html"
        Else
            Me.lblMsg10.Text &= "https://www.example/register/airback2/index.html"
        End If

    End Sub

    Private Sub dlgLocalEntryReg_FormClosing( _
                    ByVal sender As Object, _
                    ByVal e As System.Windows.Forms.FormClosingEventArgs _
                    ) Handles MyBase.FormClosing
        If _isCanClosing = False Then e.Cancel = True

    End Sub

    Private Sub OK_Button_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles OK_Button.Click

        Try

            ' Reset first so that a valid entry after an earlier failure can close the dialog.
            _isCanClosing = True

            ' Cases are tested top to bottom and only the first True one runs, so the Nothing
            ' check guards the later Activation calls. It also means the license key is written
            ' before the activation key, and only if the comparison passed.
            Select Case True
                Case txtAKey.Text.Trim() = ""

                    MessageBox.Show(Me, "アクティベーションキー情報を入力してください。", "情報", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                    _isCanClosing = False
                    txtAKey.Focus()
                    Exit Sub

                ' Counts the untrimmed text, so an 11-character entry is rejected here, while
                ' trailing spaces count toward the 12.
                Case txtAKey.Text.Length < 12
                    MessageBox.Show(Me, "入力桁数が不足しています。", "情報", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                    _isCanClosing = False
                    txtAKey.Focus()
                    Exit Sub

                Case _Activation Is Nothing
                    MessageBox.Show(Me, "アクティベーションクラスが存在しません。", "情報", MessageBoxButtons.OK, MessageBoxIcon.Information)
                    _isCanClosing = False
                    Exit Sub

                Case _Activation.CompareAKey(_Lkey, txtAKey.Text) = False
                    MessageBox.Show(Me, "入力されたアクティベーションキーに誤りがあります。", "警告", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                    _isCanClosing = False
                    Exit Sub

                Case _Activation.SetLicenseKeyToRegistry(_Lkey(0), _Lkey(1), _Lkey(2), _Lkey(3)) = False
                    MessageBox.Show(Me, "ライセンスキーの登録ができません。", "警告", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                    _isCanClosing = False
                    Exit Sub

                ' If this write fails, the license key from the previous case has already been
                ' stored.
                Case _Activation.SetActivationKeyToRegistry(txtAKey.Text.Trim()) = False
                    MessageBox.Show(Me, "アクティベーションキーの登録ができません。", "警告", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                    _isCanClosing = False
                    Exit Sub

                Case Else
                    Me.DialogResult = DialogResult.OK
                    Me.Close()

            End Select

        Catch ex As Exception
            ' Exceptions are only logged; no DialogResult is set and Close is not called, so the
            ' dialog stays open.
            WriteLogForSupport(System.Reflection.MethodBase.GetCurrentMethod.Name & ":" & ex.Message)
        End Try
    End Sub

    Private Sub Cancel_Button_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Cancel_Button.Click
        ' Lets Cancel close the dialog even after a failed OK left the flag False.
        _isCanClosing = True
        Me.DialogResult = DialogResult.Cancel

        Me.Close()

    End Sub


    'ActivationKeyで入力できる文字は0-9,A-Z
    Private Sub txtAKey_KeyPress(sender As Object, e As System.Windows.Forms.KeyPressEventArgs) Handles txtAKey.KeyPress
        '0-9，A-Zまたは、バックスペース
        '以外入力を受け付けない
        If (e.KeyChar < "0"c Or e.KeyChar > "9"c) And _
                (e.KeyChar < "A"c Or e.KeyChar > "Z"c) And _
                (e.KeyChar < "a"c Or e.KeyChar > "z"c) And _
                (e.KeyChar <> vbBack) Then
            ' Digits, A-Z, lowercase a-z and backspace pass through; every other character is
            ' swallowed.
            e.Handled = True
        End If
    End Sub
End Class
