' Shows a read-only list of the backup entries that will run and fits the dialog's height to that
' list. The settings constructor stores the main settings and the per-group settings, and Load
' reads them. Load walks each group and each setting in it, skips the entries that will not be
' backed up, and writes one grid row of six display texts per remaining setting. After filling,
' Load resizes the grid for at most ten rows and grows or shrinks the form by the same amount. OK
' and Cancel only set DialogResult and close.
Imports CommonVB.CommonFunc

Public Class dlgCheckList

#Region "定数／変数定義"

    ''' <summary>
    ''' Groups of settings; the index of a group here is also used to index tSeparateFile in
    ''' _tSettingMain.
    ''' </summary>
    Private _tSeparateSettings() As ReadWriteXML.ReadWriteConfigXML.clsSeparateSettings
    Private _tSettingMain As ReadWriteXML.ReadWriteConfigXML.clsSettingMain

#End Region

#Region "コンストラクタ－"

    Public Sub New()

        ' この呼び出しは、Windows フォーム デザイナで必要です。
        InitializeComponent()

        ' InitializeComponent() 呼び出しの後で初期化を追加します。

    End Sub

    ''' <summary>
    ''' Use this constructor to show the list; with the parameterless one both fields stay Nothing,
    ''' and Load ends in its error message box.
    ''' </summary>
    Public Sub New(tSettingMain As ReadWriteXML.ReadWriteConfigXML.clsSettingMain,
                   tSeparateSettings() As ReadWriteXML.ReadWriteConfigXML.clsSeparateSettings)
        ' この呼び出しは、Windows フォーム デザイナで必要です。
        InitializeComponent()

        ' InitializeComponent() 呼び出しの後で初期化を追加します。
        _tSettingMain = tSettingMain
        _tSeparateSettings = tSeparateSettings

    End Sub

#End Region

    '---------------------------------------------------------------------------------------
    ' Procedure : dlgCheckList_Load
    '　ロード中に呼ばれるイベント
    '---------------------------------------------------------------------------------------
    Private Sub dlgCheckList_Load(sender As Object, e As EventArgs) Handles Me.Load
        Try
            Dim rowIndex As Integer
            Dim j As Integer

            ' Paired with ResumeLayout on both the success path and the Catch path, so layout is
            ' never left suspended.
            Me.SuspendLayout()

            Dim intDataGridViewListHeight As Integer

            ' Designer height saved before any resizing; the form's height later changes by the
            ' difference from this value.
            intDataGridViewListHeight = DataGridViewList.Height

            '初期化
            DataGridViewList.RowCount = 0

            ' Counts only the rows actually added, so it runs behind j whenever settings are
            ' skipped.
            rowIndex = 0
            For sepIndex = 0 To (_tSeparateSettings.Length - 1)
                For j = 0 To _tSeparateSettings(sepIndex).tSetting.Count - 1
                    Dim setting = _tSeparateSettings(sepIndex).tSetting(j)

                    'バックアップしない設定はスルー
                    If (setting.IsDoAct = False) Or (setting.BackupMode = enmBackupMode.NoBackup) Then
                        Continue For
                    End If

                    With DataGridViewList
                        ' The new row is the last one, at index rowIndex.
                        .RowCount += 1
                        '1行データを追加
                        .Item(0, rowIndex).Value = ConvertBackupKindToName(setting.BackupKind, setting.BackupObject)
                        ' The destination comes from the main settings entry with the same group
                        ' index, so tSeparateFile needs at least as many entries as there are
                        ' groups.
                        .Item(1, rowIndex).Value = _tSettingMain.tSeparateFile(sepIndex).BackupToFolder
                        ' Marked as having exclusions if either the reject-file or the
                        ' reject-folder list has entries; otherwise the cell is blank.
                        If (setting.RejectFile.Count = 0) And (setting.RejectFolder.Count = 0) Then
                            .Item(2, rowIndex).Value = ""
                        Else
                            .Item(2, rowIndex).Value = "有"
                        End If
                        .Item(3, rowIndex).Value = MethodBackupMode(setting.BackupMode)
                        Dim iSaveGeneration As Integer = setting.SaveGeneration
                        ' Only a value of 0 reads as not saving; any other value, negative
                        ' included, reads as saving.
                        If iSaveGeneration = 0 Then
                            .Item(4, rowIndex).Value = "保存しない"
                        Else
                            .Item(4, rowIndex).Value = "保存する"
                        End If
                        ' A DeleteMode outside 0 to 2 leaves this cell empty.
                        Select Case setting.DeleteMode
                            Case 0
                                .Item(5, rowIndex).Value = "削除しない"
                            Case 1
                                .Item(5, rowIndex).Value = "削除する"
                            Case 2
                                .Item(5, rowIndex).Value = "時間をあけて削除する"
                        End Select
                    End With

                    rowIndex += 1

                Next
            Next

            'Height調整
            With DataGridViewList
                ' One extra row height is added to the capped row count, plus 2 pixels. With a row
                ' height of 22: 3 rows give 22 * 4 + 2 = 90, and 15 rows are capped at 10, giving
                ' 22 * 11 + 2 = 244.
                .Height = (.RowTemplate.Height * (Math.Min(rowIndex, 10) + 1)) + 2

                Dim bAjust = True

                ' Because bAjust is True, each branch runs just when its comparison holds, and
                ' equal heights leave the form alone. Example: saved height 200 and new height 90
                ' shrink the form by 110.
                If bAjust = (intDataGridViewListHeight > .Height) Then
                    Me.Height -= (intDataGridViewListHeight - .Height)
                ElseIf bAjust = (intDataGridViewListHeight < .Height) Then
                    Me.Height += (.Height - intDataGridViewListHeight)
                End If

            End With

            ' Leaves no row highlighted when the dialog opens.
            DataGridViewList.ClearSelection()

            Me.ResumeLayout()

        Catch ex As Exception
            Me.ResumeLayout()
            ' The caption text is built from the class and method names found by reflection,
            ' followed by the exception message.
            MessageBox.Show(Me, System.Reflection.MethodBase.GetCurrentMethod().ReflectedType.Name & ":" & System.Reflection.MethodBase.GetCurrentMethod().Name & vbCrLf & ex.Message, "AirBack エラー", MessageBoxButtons.OK, MessageBoxIcon.Error)
            Exit Sub
        End Try

    End Sub

    '---------------------------------------------------------------------------------------------
    ' Function : ConvertBackupKindToName
    ' Backup対象に対する表示名程取得
    '---------------------------------------------------------------------------------------------
    Private Function ConvertBackupKindToName(eBackupKind As CommonVB.CommonFunc.enmBackupKind,
                                             Optional value As String = "") As String

        ' Only LD appends the given value in brackets; any kind not listed returns an empty
        ' string, which gives a blank name cell.
        Select Case eBackupKind
            Case CommonVB.CommonFunc.enmBackupKind.DT
                Return "デスクトップ"
            Case CommonVB.CommonFunc.enmBackupKind.MD
                Return "ドキュメント"
            Case CommonVB.CommonFunc.enmBackupKind.MM
                Return "ミュージック"
            Case CommonVB.CommonFunc.enmBackupKind.MP
                Return "ピクチャ"
            Case CommonVB.CommonFunc.enmBackupKind.MV
                Return "ビデオ"
            Case CommonVB.CommonFunc.enmBackupKind.OE
                Return "Outlook Express"
            Case CommonVB.CommonFunc.enmBackupKind.OL
                Return "Outlook"
            Case CommonVB.CommonFunc.enmBackupKind.TB
                Return "Thunderbird"
            Case CommonVB.CommonFunc.enmBackupKind.WM
                Return "Windows Mail"
            Case CommonVB.CommonFunc.enmBackupKind.WL
                Return "Windows Live Mail"
            Case CommonVB.CommonFunc.enmBackupKind.BK
                Return "Becky!"
            Case CommonVB.CommonFunc.enmBackupKind.IE
                Return "Internet Explorer"
            Case CommonVB.CommonFunc.enmBackupKind.FF
                Return "Firefox"
            Case CommonVB.CommonFunc.enmBackupKind.GC
                Return "Chrome"
            Case CommonVB.CommonFunc.enmBackupKind.EG
                Return "Microsoft Edge"
            Case CommonVB.CommonFunc.enmBackupKind.SF
                Return "シークレットフォルダー"
            Case CommonVB.CommonFunc.enmBackupKind.LD
                Return "任意のフォルダ" & "[" & value & "]"
            Case Else
                Return ""
        End Select
    End Function

    '---------------------------------------------------------------------------------------
    ' Procedure : dlgCheckList_FormClosed
    ' フォーム終了
    '---------------------------------------------------------------------------------------
    Private Sub dlgCheckList_FormClosed(sender As Object, e As FormClosedEventArgs) Handles Me.FormClosed


    End Sub

    Private Sub OK_Button_Click(sender As System.Object, e As System.EventArgs) Handles OK_Button.Click
        ' DialogResult is set before Close so the caller of ShowDialog gets OK; Cancel below does
        ' the same with Cancel.
        Me.DialogResult = DialogResult.OK
        Me.Close()
    End Sub

    Private Sub Cancel_Button_Click(sender As System.Object, e As System.EventArgs) Handles Cancel_Button.Click
        Me.DialogResult = DialogResult.Cancel
        Me.Close()
    End Sub

End Class
