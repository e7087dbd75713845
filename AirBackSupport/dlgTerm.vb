''' <summary>
''' Lets the user pick a date range, defaulting to the last seven days, and reports it through the
''' SendTermDays event. OK rejects a start after the end or either date in the future, then raises
''' the event with both dates cut to midnight and closes with OK. Cancel closes without raising it.
''' </summary>
Public Class dlgTerm

    Public Event SendTermDays(ByVal dtFrom As Date, ByVal dtTo As Date)

    ''===================================================================================================
    'フォームロード
    Private Sub dlgTerm_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' Now is read once so both pickers start from the same instant, giving a From exactly
        ' seven days before To at the same time of day.
        Dim dtNow As Date = Now()

        '初期値設定
        DateTimePickerFrom.Value = DateAdd(DateInterval.Day, -7, dtNow)

        DateTimePickerTo.Value = dtNow

    End Sub

    ''===================================================================================================
    'OKボタンクリック時
    Private Sub btnOK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnOK.Click

        '日付チェック
        If DateTimePickerFrom.Value > DateTimePickerTo.Value Then
            MessageBox.Show(Me, _
                            "日付の大小関係に誤りがあります。" & vbCrLf & _
                            "正しく入力してください。", "注意", _
                             MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            Exit Sub
        End If

        '未来の日付はアウト
        If DateTimePickerFrom.Value > Now() Or DateTimePickerTo.Value > Now() Then
            MessageBox.Show(Me, _
                            "未来の日にちは指定できません。" & vbCrLf & _
                            "正しく入力してください。", "注意", _
                             MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            Exit Sub
        End If

        '二つの日付を送る
        Dim dtFrom As Date = CDate(DateTimePickerFrom.Value.ToString("yyyy/MM/dd"))
        Dim dtTo As Date = CDate(DateTimePickerTo.Value.ToString("yyyy/MM/dd"))

        ' Handlers run synchronously here, before DialogResult is set and the form closes.
        RaiseEvent SendTermDays(dtFrom, dtTo)

        ' Callers using ShowDialog read this result to tell a confirmed range from a cancel.
        Me.DialogResult = Windows.Forms.DialogResult.OK
        Me.Close()

    End Sub

    ''===================================================================================================
    'Cancelボタンクリック時
    Private Sub btnCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCancel.Click

        '閉じる
        Me.DialogResult = Windows.Forms.DialogResult.Cancel
        Me.Close()

    End Sub

End Class
