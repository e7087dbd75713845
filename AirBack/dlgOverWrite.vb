''' <summary>
''' ファイルの上書き確認ダイアログ（RestoreOrDelete.ConfirmOverWrite から表示）
''' 上書き = Yes、すべて上書き = OK、無視 = No、中断 = Cancel を返す
''' </summary>
Public Class dlgOverWrite

    ''' <summary>
    ''' isReadonly が True の時は読み取り専用属性を解除して上書きするかを確認する
    ''' </summary>
    Public Sub New(ByVal isReadonly As Boolean, ByVal FileName As String, ByVal location As Point)

        ' この呼び出しは、Windows フォーム デザイナで必要です。
        InitializeComponent()

        ' InitializeComponent() 呼び出しの後で初期化を追加します。
        lblFileName.Text = FileName
        If isReadonly Then
            lblMsg.Text = "読み取り専用のファイルが既に存在します。属性を解除して上書きしますか？"
        End If
        Me.StartPosition = FormStartPosition.Manual
        Me.Location = location
    End Sub

    Private Sub Button_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnYes.Click, btnAll.Click, btnNo.Click, btnCancel.Click
        Select Case True
            Case sender Is btnYes
                Me.DialogResult = DialogResult.Yes          '上書き
            Case sender Is btnAll
                Me.DialogResult = DialogResult.OK           'すべて上書き
            Case sender Is btnNo
                Me.DialogResult = DialogResult.No           '無視
            Case sender Is btnCancel
                Me.DialogResult = DialogResult.Cancel       '中断
        End Select
        Me.Close()
    End Sub

End Class
