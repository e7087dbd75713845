Imports System.IO
Imports System.Windows.Forms
Imports Xunit
Imports ReadWriteXML
Imports CommonVB.CommonFunc
Imports Page = SetBackupTo.SetBackupTo.enmPage

''' <summary>
''' バックアップ先コントロール SetBackupTo をテスト用フォームに載せ、frmHome と同じ順に SelectedPage を呼ぶ。
''' コントロールが出す MessageBox や暗号パスワードの確認ダイアログはタイマーで閉じて記録する。
''' </summary>
<Collection("WinForms")>
Public Class SetBackupToTests

    ''' <summary>
    ''' Each dialog the timer closes adds one entry here. A MessageBox adds "title:message" and a
    ''' passphrase dialog adds "type name:passphrase". The tests check this list to prove which
    ''' prompts the control raised, and an empty list means the control raised none.
    ''' </summary>
    Private ReadOnly _boxes As New List(Of String)

    ''' <summary>
    ''' Hosts the control on a shown form so that its panels can report Visible. It also starts a
    ''' dialog-closing timer that is disposed together with the form, so callers wrap the result in
    ''' Using.
    ''' </summary>
    Private Function Show(ctl As SetBackupTo.SetBackupTo) As Form
        TestEnv.Init()
        Dim frm As New Form With {.Width = 760, .Height = 600}
        frm.Controls.Add(ctl)
        frm.Show()
        ' A modal MessageBox blocks the test inside the control's own call. The message loop the
        ' dialog runs still raises this WinForms timer's Tick, so CloseBoxes can close the dialog
        ' and the call can return.
        Dim watch As New Timer With {.Interval = 200}
        AddHandler watch.Tick, Sub() CloseBoxes()
        AddHandler frm.Disposed, Sub() watch.Dispose()
        watch.Start()
        Return frm
    End Function

    ''' <summary>開いている MessageBox・確認ダイアログを閉じ、その文言を記録する</summary>
    Private Sub CloseBoxes()
        ' ToList takes a snapshot first, because closing a form changes Application.OpenForms
        ' while it is being enumerated.
        For Each f As Form In Application.OpenForms.Cast(Of Form)().ToList()
            ' A MessageBox form is recognised by its type name, and its text is read from the
            ' non-public field msgbox_text. When that field is absent, only the title is recorded
            ' with an empty message.
            If f.GetType().Name.Contains("MessageBox") Then
                Dim fld = f.GetType().GetField("msgbox_text", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance)
                _boxes.Add(f.Text & ":" & If(fld Is Nothing, "", CStr(fld.GetValue(f))))
                f.Close()
            ElseIf TypeOf f Is SetBackupTo.dlgCheckPassphrase2 OrElse TypeOf f Is SetBackupTo.dlgCheckPassphrase Then
                ' Records the text the passphrase dialog shows in txtPassphrase, so a test can
                ' check which passphrase the control decrypted and displayed.
                _boxes.Add(f.GetType().Name & ":" & Find(Of TextBox)(f, "txtPassphrase").Text)
                f.Close()
            End If
        Next
    End Sub

    ''' <summary>
    ''' Searches the whole child tree and takes the first match. When no control has the name,
    ''' indexing the empty result throws, so a renamed designer control fails the test at once.
    ''' </summary>
    Private Shared Function Find(Of T As Control)(ctl As Control, name As String) As T
        Return CType(ctl.Controls.Find(name, True)(0), T)
    End Function

    ''' <summary>「追加」から frmHome と同じ順にページを進め、入力した内容が GetAddData に入る</summary>
    <Fact>
    Public Sub AddWizardGivesFolderFlagsAndEncryptedPassphrase()
        Dim ctl As New SetBackupTo.SetBackupTo
        Using frm = Show(ctl)
            Dim dir = TestEnv.NewDir("sbt-add")
            ctl.InitControl(CommonVB.SingletonDrives.GetInstance, 5000, True, False)
            ' The Drive page's return value is not checked here. Every later SelectedPage call is
            ' asserted, because True means the current page's input passed and the new panel is
            ' shown.
            ctl.SelectedPage(Page.Drive, False)
            Assert.True(Find(Of Panel)(ctl, "pnlDrive").Visible)
            ' Typing into txtFolder is enough for GetPathTo2 to report the folder, without any
            ' page change in between.
            Find(Of TextBox)(ctl, "txtFolder").Text = dir
            Assert.Equal(dir, ctl.GetPathTo2)

            ' The folder is valid, so the move is accepted and the media page's info label quotes
            ' that folder.
            Assert.True(ctl.SelectedPage(Page.eBackupToMedia, False))
            Assert.True(Find(Of Panel)(ctl, "pnlMedia").Visible)
            Assert.Contains(dir, Find(Of Label)(ctl, "lblMediaInfo").Text)
            Assert.True(ctl.SelectedPage(Page.eSettingDataMedia, False))
            Find(Of CheckBox)(ctl, "chbCompress").Checked = True
            Find(Of CheckBox)(ctl, "chbEncryption").Checked = True
            ' The same text goes into both boxes so that the data page accepts the encryption
            ' settings; the next test shows that a mismatch blocks the move.
            Find(Of TextBox)(ctl, "txtPassphrase").Text = "Pass-1234"
            Find(Of TextBox)(ctl, "txtReEnter").Text = "Pass-1234"
            Assert.True(ctl.SelectedPage(Page.eModeSetTo, False))
            Assert.Contains(dir, Find(Of Label)(ctl, "lblConfirmInfo").Text)
            Assert.True(ctl.GetChanged)

            ' The passphrase comes back encrypted. It differs from the typed "Pass-1234", yet
            ' DoDecryptPassphrase turns it back into exactly that text.
            Dim data As ReadWriteConfigXML.clsSeparateFile = ctl.GetAddData
            Assert.Equal(dir, data.BackupToFolder)
            Assert.Equal(ctl.GetPathTo, data.BackupToFolder)
            Assert.True(data.IsCompress)
            Assert.True(data.IsEncryption)
            Assert.NotEqual("Pass-1234", data.PassPhrase)
            Assert.Equal("Pass-1234", DoDecryptPassphrase(data.PassPhrase))

            '---frmHome: 追加完了後
            ctl.SetChanged()
            ' SetChanged clears the changed flag, so GetChanged goes from True to False.
            Assert.False(ctl.GetChanged)
            Assert.True(ctl.SelectedPage(Page.eNoPage, False))
            Assert.Contains(dir, Find(Of Label)(ctl, "lblShowInfo").Text)
            ' The whole successful path raised no dialog at all.
            Assert.Empty(_boxes)
        End Using
    End Sub

    ''' <summary>フォルダが空、確認用の暗号パスワードが違う時は先へ進めない</summary>
    <Fact>
    Public Sub RefusesEmptyFolderAndDifferentPassphrases()
        Dim ctl As New SetBackupTo.SetBackupTo
        Using frm = Show(ctl)
            ctl.InitControl(CommonVB.SingletonDrives.GetInstance, 5000, True, False)
            ctl.SelectedPage(Page.Drive, False)
            ' A folder made only of spaces counts as empty. The move is refused, the drive panel
            ' stays visible, and exactly one MessageBox is recorded.
            Find(Of TextBox)(ctl, "txtFolder").Text = "  "
            Assert.False(ctl.SelectedPage(Page.eBackupToMedia, False))
            Assert.True(Find(Of Panel)(ctl, "pnlDrive").Visible)
            Assert.Contains("バックアップ先を指定してください。", Assert.Single(_boxes))

            Find(Of TextBox)(ctl, "txtFolder").Text = TestEnv.NewDir("sbt-pass")
            Assert.True(ctl.SelectedPage(Page.eBackupToMedia, False))
            Assert.True(ctl.SelectedPage(Page.eSettingDataMedia, False))
            Find(Of CheckBox)(ctl, "chbEncryption").Checked = True
            Find(Of TextBox)(ctl, "txtPassphrase").Text = "abc"
            Find(Of TextBox)(ctl, "txtReEnter").Text = "abd"
            ' "abc" against "abd" blocks the move to the confirm page and keeps the data panel.
            ' The mismatch message is the second entry, after the earlier empty-folder message.
            Assert.False(ctl.SelectedPage(Page.eModeSetTo, False))
            Assert.True(Find(Of Panel)(ctl, "pnlData").Visible)
            Assert.Equal(2, _boxes.Count)
            Assert.Contains("確認用の入力が一致しません。", _boxes(1))
        End Using
    End Sub

    ''' <summary>登録済みのバックアップ先を表示し、鍵ボタンで暗号パスワードを見て、削除ページで GetDestroy を返す</summary>
    <Fact>
    Public Sub SavedDestinationShowsAndDeletes()
        Dim ctl As New SetBackupTo.SetBackupTo
        Using frm = Show(ctl)
            Dim dir = TestEnv.NewDir("sbt-saved")
            Dim saved As New ReadWriteConfigXML.clsSeparateFile
            saved.Initialize()
            saved.BackupToFolder = dir
            saved.IsEncryption = True
            saved.PassPhrase = DoEncryptPassphrase("secret")
            ' The saved destination is handed in before InitControl, and the BackupSet page then
            ' shows it without setting the changed flag.
            ctl.PutAddData = saved
            ctl.InitControl(CommonVB.SingletonDrives.GetInstance, 5000, False, False)
            ctl.SelectedPage(Page.BackupSet, False)
            Assert.Contains(dir, Find(Of Label)(ctl, "lblShowInfo").Text)
            Assert.False(ctl.GetChanged)

            '---鍵ボタン (セキュリティパスワード未設定なので dlgCheckPassphrase2)
            Dim btnKey = Find(Of Button)(ctl, "btnKey")
            ' PerformClick does nothing on a disabled button, so the dialog check that follows
            ' only means something while the key button is enabled.
            Assert.True(btnKey.Enabled)
            ' The click opens the dialog modally and the timer closes it before PerformClick
            ' returns. The record therefore already holds the passphrase, decrypted back to
            ' "secret".
            btnKey.PerformClick()
            Assert.Equal({"dlgCheckPassphrase2:secret"}, _boxes.ToArray())

            '---frmHome: 「削除」→ 削除ページ
            Assert.True(ctl.SelectedPage(Page.EditPage, False))
            Assert.True(Find(Of Panel)(ctl, "pnlDelete").Visible)
            ' GetDestroy follows chkDestroy directly, with no page change needed.
            Assert.False(ctl.GetDestroy)
            Find(Of CheckBox)(ctl, "chkDestroy").Checked = True
            Assert.True(ctl.GetDestroy)
            Assert.Equal(dir, ctl.GetPathTo)

            '---キャンセルで戻すとチェックも戻る
            Assert.True(ctl.SelectedPage(Page.AddPage, True))
            Assert.False(ctl.GetDestroy)
        End Using
    End Sub

End Class
