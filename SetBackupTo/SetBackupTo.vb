Imports System.IO
Imports System.Reflection
Imports CommonVB.CommonFunc
Imports ReadWriteXML.ReadWriteConfigXML

''' <summary>
''' バックアップ先１件分の設定画面 (frmHome のバックアップ先タブに１つずつ載る)
''' 登録済みの表示・削除と、追加ウィザード (ドライブ/フォルダ → メディア確認 → 圧縮暗号化 → 確認) を持つ
''' </summary>
Public Class SetBackupTo

    ''' <summary>
    ''' 表示ページ。値は frmHome の ButtonSet2 の行番号 (ボタンの表示文字列) と同じ
    ''' (行 1 「適用」を使うページはない)
    ''' </summary>
    Public Enum enmPage
        ''' <summary>
        ''' Several names share one value, so SelectedPage and CheckPageContent can tell them apart
        ''' only by number. Any name equal to 3, for example, selects the drive panel and its
        ''' checks. The value 1 has no name.
        ''' </summary>
        eNoPage = 0             '---登録済みのバックアップ先表示 (追加／削除)
        Page1 = 0
        AddPage = 0
        BackupSet = 0
        eBackupToMain = 2       '---削除 (削除／キャンセル)
        EditPage = 2
        eInformationMain = 3    '---ドライブ・フォルダ・共有フォルダの選択 (次へ／キャンセル)
        Drive = 3
        DeletePage = 3
        eBackupToMedia = 4      '---メディアの確認 (戻る／次へ／キャンセル)
        eSettingDataMedia = 5   '---圧縮・暗号化 (戻る／次へ／キャンセル)
        eModeSetTo = 6          '---確認 (戻る／完了／キャンセル)
        DeletePageEnd = 6
    End Enum

    ''' <summary>
    ''' Holds the page shown last. It changes only when SelectedPage finishes a switch, so a failed
    ''' check leaves it on the page being left.
    ''' </summary>
    Private _ePage As enmPage = enmPage.eNoPage
    Private _Drives As CommonVB.SingletonDrives
    ''' <summary>
    ''' Timeout in milliseconds passed to directoryExistsWithTimeout. InitControl replaces it with
    ''' the caller's value.
    ''' </summary>
    Private _TimeOut As Integer = 5000
    ''' <summary>
    ''' Decides whether GetAddData and GetPathTo read the input controls (True) or the stored
    ''' _AddData (False).
    ''' </summary>
    Private _isNew As Boolean = False                   '---新規追加中
    ''' <summary>
    ''' Set equal to isNew by InitControl, so a new entry counts as unfinished until SetChanged
    ''' clears it.
    ''' </summary>
    Private _isChanged As Boolean = False               '---追加が完了していない
    Private _AddData As clsSeparateFile = Nothing       '---登録済みのバックアップ先

    Public Sub New()

        ' この呼び出しはデザイナーで必要です。
        InitializeComponent()

    End Sub

    ''' <summary>登録済みのバックアップ先 (InitControl の前にセット。接続されていない時はセットされない)</summary>
    Public WriteOnly Property PutAddData() As clsSeparateFile
        Set(ByVal value As clsSeparateFile)
            ' Storing a value does not refresh the panels. The display picks it up on the next
            ' SelectedPage call.
            _AddData = value
        End Set
    End Property

    ''' <summary>入力されたバックアップ先 (パスフレーズは DoEncryptPassphrase 済み)。登録済みの時はその内容</summary>
    Public ReadOnly Property GetAddData() As clsSeparateFile
        Get
            ' A stored entry is handed out as a CloneCopy. For a new entry, a Nothing _AddData
            ' does not matter because the data comes from the controls.
            If Not _isNew Then
                If _AddData Is Nothing Then Return Nothing
                Return _AddData.CloneCopy
            End If
            ' The passphrase goes through DoEncryptPassphrase even when encryption is off, with an
            ' empty input. The stored field is therefore always the output of that call.
            Dim tData As New clsSeparateFile
            tData.Initialize()
            tData.BackupToFolder = GetPathTo
            tData.IsCompress = chbCompress.Checked
            tData.IsEncryption = chbEncryption.Checked
            If chbEncryption.Checked Then
                tData.PassPhrase = DoEncryptPassphrase(txtPassphrase.Text)
            Else
                tData.PassPhrase = DoEncryptPassphrase("")
            End If
            Return tData
        End Get
    End Property

    ''' <summary>バックアップ先フォルダ (保存する形。ルート以外は末尾の \ を除く)</summary>
    Public ReadOnly Property GetPathTo() As String
        Get
            If Not _isNew Then
                If _AddData Is Nothing Then Return ""
                Return _AddData.BackupToFolder
            End If
            Dim tPath As String = txtFolder.Text.Trim
            ' Trailing backslashes are removed only above three characters, so a drive root keeps
            ' its slash. "D:\" stays as it is, and "D:\Backup\" becomes "D:\Backup". TrimEnd
            ' removes every trailing backslash, not just one.
            If tPath.Length > 3 AndAlso tPath.EndsWith("\") Then tPath = tPath.TrimEnd("\"c)
            Return tPath
        End Get
    End Property

    ''' <summary>入力されたままのバックアップ先 (前後の空白を除く)</summary>
    Public ReadOnly Property GetPathTo2() As String
        Get
            ' Unlike GetPathTo, this ignores _isNew and always returns the text box content.
            Return txtFolder.Text.Trim
        End Get
    End Property

    ''' <summary>削除時、以前のバックアップデータも削除するか</summary>
    Public ReadOnly Property GetDestroy() As Boolean
        Get
            Return chkDestroy.Checked
        End Get
    End Property

    ''' <summary>追加の設定が完了していないか</summary>
    Public ReadOnly Property GetChanged() As Boolean
        Get
            Return _isChanged
        End Get
    End Property

    ''' <summary>追加が完了した (入力内容を登録済みのバックアップ先とする)</summary>
    Public Sub SetChanged()
        ' GetAddData must be read while _isNew is still True, so it builds the entry from the
        ' controls. If _isNew were cleared first, the old _AddData would be copied back instead.
        _AddData = GetAddData
        _isNew = False
        _isChanged = False
    End Sub

    ''' <summary>
    ''' 初期化。isRefreshOnly はドライブの増減時でドライブ一覧だけ作り直す。
    ''' isNew は新規追加 (最初のドライブを選択)、それ以外は PutAddData の内容を表示する
    ''' </summary>
    Public Sub InitControl(ByVal drives As CommonVB.SingletonDrives, ByVal timeOut As Integer, ByVal isNew As Boolean, ByVal isRefreshOnly As Boolean)
        Try
            _Drives = drives
            _TimeOut = timeOut

            '---ドライブ一覧 (選択中のドライブは残す)
            Dim tSelected As Object = lstDrive.SelectedItem
            lstDrive.Items.Clear()
            If Not _Drives Is Nothing Then
                For Each strDriveName As String In _Drives.DriveNames
                    lstDrive.Items.Add(strDriveName)
                Next
            End If
            ' A refresh only rebuilds the list. While the old selection is restored, the handler
            ' is detached so lstDrive_SelectedIndexChanged does not overwrite txtFolder. If that
            ' drive has gone, nothing is selected and the folder text stays. This path exits
            ' before _isNew or any input is touched.
            If isRefreshOnly Then
                If Not tSelected Is Nothing AndAlso lstDrive.Items.Contains(tSelected) Then
                    RemoveHandler lstDrive.SelectedIndexChanged, AddressOf lstDrive_SelectedIndexChanged
                    lstDrive.SelectedItem = tSelected
                    AddHandler lstDrive.SelectedIndexChanged, AddressOf lstDrive_SelectedIndexChanged
                End If
                Exit Sub
            End If

            _isNew = isNew
            _isChanged = isNew
            chkDestroy.Checked = False
            If isNew Then
                txtFolder.Text = ""
                chbCompress.Checked = False
                chbEncryption.Checked = False
                txtPassphrase.Text = ""
                txtReEnter.Text = ""
                ' Items.Clear left no selection, so setting index 0 fires SelectedIndexChanged.
                ' That copies the first drive name into txtFolder, which was just emptied above.
                If lstDrive.Items.Count > 0 Then lstDrive.SelectedIndex = 0
            End If
            SetPassphraseEnabled()

        Catch ex As Exception
            MessageBox.Show(Me, MethodBase.GetCurrentMethod.ReflectedType.Name & ":" & MethodBase.GetCurrentMethod.Name & vbNewLine & ex.Message, "AirBack エラー", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub

    ''' <summary>
    ''' ページの切替え。追加ウィザードで先へ進む時は、離れるページの入力内容をチェックし、
    ''' 問題があればメッセージを出して False を返す (ページはそのまま)
    ''' </summary>
    Public Function SelectedPage(ByVal ePage As enmPage, ByVal isReset As Boolean) As Boolean
        Try
            ' Checks run only when moving to a higher page number from the drive page or later.
            ' For example, 3 to 4 validates the drive page, 5 to 4 validates nothing, and 0 to 3
            ' validates nothing. A jump from 3 to 6 checks only page 3.
            If ePage > _ePage AndAlso _ePage >= enmPage.Drive Then
                If Not CheckPageContent(_ePage) Then Return False
            End If

            If isReset Then
                chkDestroy.Checked = False
            End If

            ' Every panel is hidden first, so exactly one is visible after the Select below.
            pnlShow.Visible = False
            pnlDelete.Visible = False
            pnlDrive.Visible = False
            pnlMedia.Visible = False
            pnlData.Visible = False
            pnlConfirm.Visible = False

            Select Case ePage
                Case enmPage.eBackupToMain
                    If _AddData Is Nothing Then
                        lblDeleteInfo.Text = "バックアップ先が見つかりません。"
                    Else
                        lblDeleteInfo.Text = "バックアップ先 : " & _AddData.BackupToFolder
                    End If
                    pnlDelete.Visible = True
                Case enmPage.Drive
                    pnlDrive.Visible = True
                Case enmPage.eBackupToMedia
                    ' GetPathTo reads the text box while adding, so this shows the normalized path
                    ' just entered.
                    lblMediaInfo.Text = "バックアップ先 : " & GetPathTo & vbCrLf & GetMediaText(GetPathTo)
                    pnlMedia.Visible = True
                Case enmPage.eSettingDataMedia
                    SetPassphraseEnabled()
                    pnlData.Visible = True
                Case enmPage.eModeSetTo
                    ' For a new entry GetAddData builds the data from the controls. The
                    ' confirmation shows only the folder, media, and the two flags, never the
                    ' passphrase.
                    lblConfirmInfo.Text = GetInfoText(GetAddData)
                    pnlConfirm.Visible = True
                ' Value 0 and any value without its own case, including 1, fall here and show the
                ' stored entry.
                Case Else
                    If _AddData Is Nothing Then
                        lblShowInfo.Text = "バックアップ先が見つかりません。バックアップメディアを接続してください。"
                        btnKey.Enabled = False
                    Else
                        lblShowInfo.Text = GetInfoText(_AddData)
                        ' The key button works only for a stored entry that uses encryption.
                        btnKey.Enabled = _AddData.IsEncryption
                    End If
                    pnlShow.Visible = True
            End Select

            _ePage = ePage
            Return True

        Catch ex As Exception
            MessageBox.Show(Me, MethodBase.GetCurrentMethod.ReflectedType.Name & ":" & MethodBase.GetCurrentMethod.Name & vbNewLine & ex.Message, "AirBack エラー", MessageBoxButtons.OK, MessageBoxIcon.Error)
            Return False
        End Try
    End Function

    ''' <summary>離れるページの入力内容チェック。問題が無ければ True</summary>
    Private Function CheckPageContent(ByVal ePage As enmPage) As Boolean
        ' Only the drive page and the compression/encryption page have checks. Every other page
        ' passes.
        Select Case ePage
            Case enmPage.Drive
                Dim tPath As String = txtFolder.Text.Trim
                If tPath = "" Then
                    txtFolder.Focus()
                    MessageBox.Show(Me, "バックアップ先を指定してください。", "AirBack 注意", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                    Return False
                End If
                ' Two characters or fewer are rejected, such as "D:" or "\\", while "D:\" (three
                ' characters) passes.
                If tPath.Length <= 2 Then
                    txtFolder.Focus()
                    MessageBox.Show(Me, "正しいバックアップ先を指定してください。", "AirBack 注意", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                    Return False
                End If
                If tPath.StartsWith("\\\") Then
                    txtFolder.Focus()
                    MessageBox.Show(Me, "バックアップ先の記述に誤りがあります。", "AirBack 注意", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                    Return False
                End If
                ' The slash is added before the existence check, so "D:" is tested as the root
                ' "D:\" rather than as a relative path. An unreachable network path fails after
                ' _TimeOut instead of blocking.
                If Not directoryExistsWithTimeout(AddFolderSlash(tPath), _TimeOut) Then
                    txtFolder.Focus()
                    MessageBox.Show(Me, "バックアップ先が存在しません。", "AirBack 注意", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                    Return False
                End If
                '---使用できるドライブか (共有フォルダはアクセスできれば使用できる)
                If Not tPath.StartsWith("\\") Then
                    ' For example, "d:\work" gives the root "D:\", which is uppercased for the
                    ' A:/B: test. Any drive that is not fixed, removable or network is refused.
                    Dim tRoot As String = Path.GetPathRoot(tPath).ToUpper
                    Dim tDrive As New DriveInfo(tRoot)
                    If tRoot.StartsWith("A:") OrElse tRoot.StartsWith("B:") OrElse _
                       (tDrive.DriveType <> DriveType.Fixed AndAlso tDrive.DriveType <> DriveType.Removable AndAlso tDrive.DriveType <> DriveType.Network) Then
                        txtFolder.Focus()
                        MessageBox.Show(Me, "このドライブはバックアップ先に使用できません。" & vbCrLf & "別のフォルダか、ドライブを選択して下さい。", "AirBack 注意", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                        Return False
                    End If
                End If
            Case enmPage.eSettingDataMedia
                ' The checks run only with encryption on, in this order: passphrase empty,
                ' confirmation empty, mismatch. Focus goes to the box at fault.
                If chbEncryption.Checked Then
                    If txtPassphrase.Text = "" Then
                        txtPassphrase.Focus()
                        MessageBox.Show(Me, "暗号パスワード入力がありません。", "AirBack 注意", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                        Return False
                    End If
                    If txtReEnter.Text = "" Then
                        txtReEnter.Focus()
                        MessageBox.Show(Me, "確認用の入力がありません。", "AirBack 注意", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                        Return False
                    End If
                    If txtPassphrase.Text <> txtReEnter.Text Then
                        txtReEnter.Focus()
                        MessageBox.Show(Me, "確認用の入力が一致しません。", "AirBack 注意", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                        Return False
                    End If
                End If
        End Select
        Return True
    End Function

    ''' <summary>バックアップ先の内容 (表示用)</summary>
    Private Function GetInfoText(ByVal tData As clsSeparateFile) As String
        ' Used both for the stored entry and for the confirmation page. It builds the same
        ' four-part text from whichever entry is passed in.
        Return "バックアップ先 : " & tData.BackupToFolder & vbCrLf & _
               GetMediaText(tData.BackupToFolder) & vbCrLf & _
               "圧縮 : " & If(tData.IsCompress, "する", "しない") & vbCrLf & _
               "暗号化 : " & If(tData.IsEncryption, "する", "しない")
    End Function

    ''' <summary>メディアの種類と空き容量 (表示用)</summary>
    Private Function GetMediaText(ByVal tPath As String) As String
        ' A UNC path returns at once without building a DriveInfo, so a share's free space is
        ' never shown.
        If tPath.StartsWith("\\") Then Return "メディア : ネットワーク共有フォルダ"
        Dim tRoot As String = Path.GetPathRoot(tPath)
        ' A relative path has an empty root and reads as not connected, as does a root that cannot
        ' be reached within _TimeOut.
        If tRoot = "" OrElse Not directoryExistsWithTimeout(tRoot, _TimeOut) Then Return "メディア : 接続されていません"
        Dim tDrive As New DriveInfo(tRoot)
        Dim tText As String
        Select Case tDrive.DriveType
            Case DriveType.Removable : tText = "メディア : リムーバブルディスク"
            Case DriveType.Fixed : tText = "メディア : ハードディスク"
            Case DriveType.Network : tText = "メディア : ネットワークドライブ"
            Case Else : tText = "メディア : その他"
        End Select
        If tDrive.IsReady Then
            ' Free space is read only for a ready drive, because DriveInfo raises an error
            ' otherwise. Bytes are divided by 1024 three times, so 53,687,091,200 bytes shows as
            ' "50.0 GB".
            tText &= vbCrLf & "空き容量 : " & (tDrive.AvailableFreeSpace / 1024 / 1024 / 1024).ToString("#,##0.0") & " GB"
        End If
        Return tText
    End Function

    ''' <summary>
    ''' Disabled boxes keep their text. GetAddData and the checks ignore that text unless encryption
    ''' is checked.
    ''' </summary>
    Private Sub SetPassphraseEnabled()
        txtPassphrase.Enabled = chbEncryption.Checked
        txtReEnter.Enabled = chbEncryption.Checked
    End Sub

    Private Sub chbEncryption_CheckedChanged(ByVal sender As Object, ByVal e As EventArgs) Handles chbEncryption.CheckedChanged
        SetPassphraseEnabled()
    End Sub

    ''' <summary>
    ''' Picking a drive replaces any folder typed so far with the bare drive name.
    ''' </summary>
    Private Sub lstDrive_SelectedIndexChanged(ByVal sender As Object, ByVal e As EventArgs) Handles lstDrive.SelectedIndexChanged
        If Not lstDrive.SelectedItem Is Nothing Then
            txtFolder.Text = lstDrive.SelectedItem.ToString
        End If
    End Sub

    Private Sub btnRefer_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btnRefer.Click
        Try
            ' The dialog opens at the current text. Only OK replaces it, so cancelling keeps the
            ' typed folder.
            Using objFolderDialog As New FolderBrowserDialog
                With objFolderDialog
                    .SelectedPath = txtFolder.Text.Trim
                    .ShowNewFolderButton = True
                    .Description = "バックアップ先フォルダを指定してください"
                    If .ShowDialog(Me) = DialogResult.OK Then
                        txtFolder.Text = .SelectedPath
                    End If
                End With
            End Using
        Catch ex As Exception
            MessageBox.Show(Me, MethodBase.GetCurrentMethod.ReflectedType.Name & ":" & MethodBase.GetCurrentMethod.Name & vbNewLine & ex.Message, "AirBack エラー", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub

    ''' <summary>暗号パスワードの確認 (セキュリティパスワードが設定されている時はその入力が必要)</summary>
    Private Sub btnKey_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btnKey.Click
        Try
            ' Nothing is stored, so there is no passphrase to decrypt.
            If _AddData Is Nothing Then Exit Sub
            Dim tPass As String = DoDecryptPassphrase(_AddData.PassPhrase)

            Dim regVal As String = ""
            ' The key is opened read-only. A missing key or value leaves regVal empty.
            Dim regKey As Microsoft.Win32.RegistryKey = Microsoft.Win32.Registry.CurrentUser.OpenSubKey("Software\RI\RX77", False)
            If Not regKey Is Nothing Then
                regVal = CType(regKey.GetValue("PW", ""), String)
                regKey.Close()
            End If

            ' A non-empty registry value selects dlgCheckPassphrase, and otherwise
            ' dlgCheckPassphrase2 is used. Both receive the decrypted passphrase.
            If regVal <> "" Then
                Using dlg As New dlgCheckPassphrase
                    dlg.SetPassphrase = tPass
                    dlg.ShowDialog(Me)
                End Using
            Else
                Using dlg As New dlgCheckPassphrase2
                    dlg.SetPassphrase = tPass
                    dlg.ShowDialog(Me)
                End Using
            End If
        Catch ex As Exception
            MessageBox.Show(Me, MethodBase.GetCurrentMethod.ReflectedType.Name & ":" & MethodBase.GetCurrentMethod.Name & vbNewLine & ex.Message, "AirBack エラー", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub

End Class
