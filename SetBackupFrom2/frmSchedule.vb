' Edits a backup schedule: whether it runs every week or only in chosen weeks 1–5 of the month,
' and a 7-day by 24-hour grid of values. The caller assigns InfoSchedule, which stores a deep
' copy. Load pushes that copy into the radio buttons, checkboxes and grid. The radio and checkbox
' handlers write straight back into the copy. Commit reads the grid back, validates it, raises
' SendSchduleData with the copy and closes. Cancel closes without raising the event.
Option Strict On

Public Class frmSchedule

#Region "構造体"

    ''' <summary>
    ''' The arrays are reference types, so a plain assignment of this structure shares them.
    ''' CloneCopy is needed to get independent storage.
    ''' </summary>
    Structure typSchdule
        ''' <summary>毎週を実行</summary>
        Dim IsEveryWeek As Boolean
        ''' <summary>各週を実行（１週から５週）</summary>
        Dim IsWeek() As Boolean
        ''' <summary>時刻記録領域（－１：未設定）．０：日，１：月，……，６：土、２４時まで０～２３に対応</summary>
        Dim SettingDay(,) As Short

        '初期化
        Public Sub Initialize()
            Dim idr As Integer

            IsEveryWeek = True      '入力時の状態（ここで状態を制御）
            ' ReDim IsWeek(4) gives indexes 0–4, one per week. SettingDay(6, 23) gives 7 × 24 =
            ' 168 cells.
            ReDim IsWeek(4)
            ReDim SettingDay(6, 23)
            For idr = 0 To UBound(IsWeek)
                IsWeek(idr) = False
            Next
            ' Every cell starts at -1, which Load shows as "--" and commit maps back to -1.
            For ic As Integer = 0 To UBound(SettingDay, 1)
                For ir As Integer = 0 To UBound(SettingDay, 2)
                    SettingDay(ic, ir) = -1
                Next
            Next
        End Sub

        '複製（コピー）
        Public Function CloneCopy() As typSchdule
            Dim newItem As New typSchdule

            ' Initialize allocates fresh arrays, so the loops below fill new storage instead of
            ' Me's arrays. Me must already be initialized with the same sizes, or UBound fails on
            ' Nothing.
            newItem.Initialize()
            newItem.IsEveryWeek = Me.IsEveryWeek
            For ir As Integer = 0 To UBound(Me.IsWeek)
                newItem.IsWeek(ir) = Me.IsWeek(ir)
            Next
            For ic As Integer = 0 To UBound(Me.SettingDay, 1)
                For ir As Integer = 0 To UBound(Me.SettingDay, 2)
                    newItem.SettingDay(ic, ir) = Me.SettingDay(ic, ir)
                Next
            Next
            Return newItem
        End Function
    End Structure
#End Region

#Region "イベント"

    ''' <summary>
    ''' The structure is passed by value, but its arrays are the same instances the form edited.
    ''' </summary>
    Public Event SendSchduleData(ByVal tSchdule As typSchdule)

#End Region
#Region "フィールド"

    ''' <summary>
    ''' Until InfoSchedule is set, the arrays here are Nothing.
    ''' </summary>
    Private _tScheduleEdit As typSchdule

#End Region
#Region "プロパティ"

    '編集対象
    Public Property InfoSchedule() As typSchdule
        Get
            Return _tScheduleEdit
        End Get
        Set(ByVal value As typSchdule)
            ' Storing a clone keeps edits in this form away from the caller's arrays. Cancel
            ' therefore leaves the caller's data unchanged.
            _tScheduleEdit = value.CloneCopy
        End Set
    End Property

#End Region
#Region "フォーム・イベント"

    Private Sub frmSchedule_Load(sender As System.Object, e As System.EventArgs) Handles MyBase.Load
        Try
            ' If InfoSchedule was never assigned, the controls keep their designer state.
            If _tScheduleEdit.IsWeek Is Nothing Then Exit Sub
            If _tScheduleEdit.IsEveryWeek Then
                rdbAllWeek.Checked = True
            Else
                rdbRespectivelyWeek.Checked = True
            End If
            ' If no week is selected, every-week is forced even when IsEveryWeek is False.
            ' Checking rdbAllWeek fires its handler, which sets IsEveryWeek to True and disables
            ' the checkboxes.
            If Not _tScheduleEdit.IsWeek(0) And Not _tScheduleEdit.IsWeek(1) And Not _tScheduleEdit.IsWeek(2) And Not _tScheduleEdit.IsWeek(3) And Not _tScheduleEdit.IsWeek(4) Then
                rdbAllWeek.Checked = True
            End If
            ' Each assignment fires chkBoxWeek_CheckedChanged, which writes the same value back
            ' into IsWeek.
            chkBoxWeek1.Checked = _tScheduleEdit.IsWeek(0)
            chkBoxWeek2.Checked = _tScheduleEdit.IsWeek(1)
            chkBoxWeek3.Checked = _tScheduleEdit.IsWeek(2)
            chkBoxWeek4.Checked = _tScheduleEdit.IsWeek(3)
            chkBoxWeek5.Checked = _tScheduleEdit.IsWeek(4)

            'スケジュール
            With DataGridViewWeek
                .SuspendLayout()

                '24時の表示
                .RowCount = 24
                For ir As Integer = 0 To .RowCount - 1
                    .Item(0, ir).Value = ir.ToString("00") & " 時"       '(0,ir)編集不可
                Next
                ' Grid column ic maps to day ic - 1, and row ir maps to hour ir. Column 0 holds
                ' only the hour label. For example, SettingDay(1, 9) = 5 shows "05" in column 2,
                ' row 9.
                For ir As Integer = 0 To .RowCount - 1
                    For ic As Integer = 1 To .ColumnCount - 1
                        '時刻設定
                        If _tScheduleEdit.SettingDay(ic - 1, ir) < 0 Then
                            .Item(ic, ir).Value = "--"
                        Else
                            .Item(ic, ir).Value = _tScheduleEdit.SettingDay(ic - 1, ir).ToString("00")
                        End If
                    Next
                Next

                .ResumeLayout()
            End With
        Catch ex As Exception
            MessageBox.Show(Me, _
                            Reflection.MethodBase.GetCurrentMethod.ReflectedType.Name & ":" & Reflection.MethodBase.GetCurrentMethod.Name & vbCrLf & ex.Message, _
                            "AirBack エラー", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub

    Private Sub frmSchedule_FormClosed(sender As Object, e As System.Windows.Forms.FormClosedEventArgs) Handles MyBase.FormClosed
        ' 何もしない
    End Sub

#End Region
#Region "コントロール・イベント"

    Private Sub btnCommit_Click(sender As System.Object, e As System.EventArgs) Handles btnCommit.Click
        Try

            '実行する週
            If rdbRespectivelyWeek.Checked Then
                If Not chkBoxWeek1.Checked And Not chkBoxWeek2.Checked And Not chkBoxWeek3.Checked And Not chkBoxWeek4.Checked And Not chkBoxWeek5.Checked Then
                    MessageBox.Show(Me, "実行する週の選択が必要です。", "AirBack 注意", MessageBoxButtons.OK, MessageBoxIcon.Warning)
                    Exit Sub
                End If
            End If

            With DataGridViewWeek
                Dim cntSetting As Integer = 0
                For ir As Integer = 0 To .RowCount - 1
                    For ic As Integer = 1 To .ColumnCount - 1
                        '時刻設定
                        If .Item(ic, ir).Value.ToString = "--" Then
                            _tScheduleEdit.SettingDay(ic - 1, ir) = -1
                        Else
                            _tScheduleEdit.SettingDay(ic - 1, ir) = CType(.Item(ic, ir).Value, Short)
                            cntSetting += 1
                        End If
                    Next
                Next

                '個数確認
                If cntSetting = 0 Then
                    MessageBox.Show(Me, "最低１個の時刻設定が必要です。", "AirBack 注意", MessageBoxButtons.OK, MessageBoxIcon.Warning)
                    Exit Sub
                End If

            End With

            ' Listeners get the data before the form closes.
            RaiseEvent SendSchduleData(_tScheduleEdit)
            Me.Close()
        Catch ex As Exception
            MessageBox.Show(Me, _
                            Reflection.MethodBase.GetCurrentMethod.ReflectedType.Name & ":" & Reflection.MethodBase.GetCurrentMethod.Name & vbCrLf & ex.Message, _
                            "AirBack エラー", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub

    Private Sub btnCancel_Click(sender As System.Object, e As System.EventArgs) Handles btnCancel.Click
        Try
            ' Closing without raising the event discards the edits, which only touched the clone.
            Me.Close()
        Catch ex As Exception
            MessageBox.Show(Me, _
                            Reflection.MethodBase.GetCurrentMethod.ReflectedType.Name & ":" & Reflection.MethodBase.GetCurrentMethod.Name & vbCrLf & ex.Message, _
                            "AirBack エラー", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub

    ''' <summary>
    ''' 毎週を実行する
    ''' </summary>
    Private Sub rdbAllWeek_CheckedChanged(sender As System.Object, e As System.EventArgs) Handles rdbAllWeek.CheckedChanged
        Try
            ' The week checkboxes can be edited only in per-week mode.
            chkBoxWeek1.Enabled = Not rdbAllWeek.Checked
            chkBoxWeek2.Enabled = Not rdbAllWeek.Checked
            chkBoxWeek3.Enabled = Not rdbAllWeek.Checked
            chkBoxWeek4.Enabled = Not rdbAllWeek.Checked
            chkBoxWeek5.Enabled = Not rdbAllWeek.Checked
            ' This handler also runs when rdbAllWeek is unchecked by choosing the other radio
            ' button. That is how IsEveryWeek becomes False.
            _tScheduleEdit.IsEveryWeek = rdbAllWeek.Checked
        Catch ex As Exception
            MessageBox.Show(Me, _
                            Reflection.MethodBase.GetCurrentMethod.ReflectedType.Name & ":" & Reflection.MethodBase.GetCurrentMethod.Name & vbCrLf & ex.Message, _
                            "AirBack エラー", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub

    Private Sub chkBoxWeek_CheckedChanged(sender As System.Object, e As System.EventArgs) Handles chkBoxWeek1.CheckedChanged, chkBoxWeek2.CheckedChanged, chkBoxWeek3.CheckedChanged, chkBoxWeek4.CheckedChanged, chkBoxWeek5.CheckedChanged
        Try
            ' The sender decides which index is updated. IsWeek keeps its values while the boxes
            ' are disabled, so per-week choices survive a switch to every-week.
            If sender Is chkBoxWeek1 Then _tScheduleEdit.IsWeek(0) = chkBoxWeek1.Checked
            If sender Is chkBoxWeek2 Then _tScheduleEdit.IsWeek(1) = chkBoxWeek2.Checked
            If sender Is chkBoxWeek3 Then _tScheduleEdit.IsWeek(2) = chkBoxWeek3.Checked
            If sender Is chkBoxWeek4 Then _tScheduleEdit.IsWeek(3) = chkBoxWeek4.Checked
            If sender Is chkBoxWeek5 Then _tScheduleEdit.IsWeek(4) = chkBoxWeek5.Checked
        Catch ex As Exception
            MessageBox.Show(Me, _
                            Reflection.MethodBase.GetCurrentMethod.ReflectedType.Name & ":" & Reflection.MethodBase.GetCurrentMethod.Name & vbCrLf & ex.Message, _
                            "AirBack エラー", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub

#End Region

End Class
