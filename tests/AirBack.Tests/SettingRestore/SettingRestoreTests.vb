Imports System.IO
Imports System.Windows.Forms
Imports Xunit
Imports CommonVB.CommonFunc
Imports ReadWriteXML.ReadWriteConfigXML

''' <summary>
''' リストアツール: AirBackRestore の画面 (frmAirBackRestore) が SettingRestore を AirBackRestore モードで載せる。
''' バックアップはテストが &lt;dst&gt;\RI\$AFS\LD\NN\&lt;元のパス&gt;\ に置き、設定は AirBack と同じく
''' &lt;set&gt;\AirBack.xml と &lt;dst&gt;\RI\&lt;ユーザー名&gt;\AirBack.xml に ReadWriteConfigXML.Write で書く。
''' 出てくる MessageBox・ダイアログはタイマーで答えて記録する (MessageBox は OK)。
''' </summary>
<Collection("WinForms")>
Public Class SettingRestoreTests

    ''' <summary>
    ''' Holds the MessageBox texts and short summaries of other dialogs, in the order the timer met
    ''' them. Tests compare the list as a whole sequence, so an extra or missing prompt fails them.
    ''' </summary>
    Private ReadOnly _boxes As New List(Of String)
    ''' <summary>
    ''' A form that has been given a DialogResult can still be listed on a later tick. This set
    ''' makes sure each form is answered and recorded only once.
    ''' </summary>
    Private ReadOnly _handled As New HashSet(Of Form)
    '暗号パスワードの入力ダイアログに入れる文字
    Private _passPhrase As String = ""
    'frmSearch が開いた時の処理
    Private _onSearch As Action(Of Form) = Nothing

    ''' <summary>
    ''' These hold the source, destination, settings and log folders of the current test. MakeBackup
    ''' sets them, and Open and the assertions read them.
    ''' </summary>
    Private _src, _dst, _set, _log As String

    ''' <summary>
    ''' 元のフォルダ src (sub\ を含む) の 2 世代分のバックアップと設定を作る。networkSetFirst では、その前に
    ''' もう一つのバックアップ先の組があり、そこでは同じフォルダがネットワークドライブ
    ''' </summary>
    Private Sub MakeBackup(Optional passPhrase As String = "", Optional networkSetFirst As Boolean = False)
        TestEnv.Init()
        _src = TestEnv.NewDir("sr-src")
        _dst = TestEnv.NewDir("sr-dst")
        _set = TestEnv.NewDir("sr-set")
        _log = TestEnv.NewDir("sr-log")
        ' Generation 00 is the newest, with report.txt "v2" and sub\memo.txt, and 01 is one
        ' generation older, with report.txt "v1" and old.txt. Both sit below RI\$AFS\LD under the
        ' source path as turned by ChangeShareToBackupPath.
        Dim gen0 = Path.Combine(_dst, "RI", "$AFS", "LD", "00", ChangeShareToBackupPath(_src))
        Dim gen1 = Path.Combine(_dst, "RI", "$AFS", "LD", "01", ChangeShareToBackupPath(_src))
        Directory.CreateDirectory(Path.Combine(gen0, "sub"))
        File.WriteAllText(Path.Combine(gen0, "report.txt"), "v2")
        File.WriteAllText(Path.Combine(gen0, "sub", "memo.txt"), "memo")
        Directory.CreateDirectory(gen1)
        File.WriteAllText(Path.Combine(gen1, "report.txt"), "v1")
        File.WriteAllText(Path.Combine(gen1, "old.txt"), "old")

        Dim main As New clsSettingMain
        main.Initialize()
        Dim seps As New List(Of clsSeparateSettings)
        ' With networkSetFirst, an extra empty destination comes first, so _dst becomes set index
        ' 1, which the second-set test selects.
        For Each dst In If(networkSetFirst, {TestEnv.NewDir("sr-dst0"), _dst}, {_dst})
            Dim sf As New clsSeparateFile
            sf.Initialize()
            sf.BackupToFolder = dst
            ' An empty passphrase leaves the destination unencrypted. Otherwise the passphrase is
            ' stored in its encrypted form, and the restore later has to match it.
            If passPhrase <> "" Then
                sf.IsEncryption = True
                sf.PassPhrase = DoEncryptPassphrase(passPhrase)
            End If
            main.AddSeparateFile(sf)
            Dim sep As New clsSeparateSettings
            sep.Initialize()
            Dim task As New clsSetting
            task.Initialize(enmBackupKind.LD)
            task.IsDoAct = True
            task.BackupObject = _src
            ' Only the set whose destination is not _dst marks the source as a network drive, so
            ' with a single set this is False.
            task.isNetworkDrive = (dst <> _dst)
            sep.AddSetting(task)
            seps.Add(sep)
        Next
        Dim rw As New ReadWriteXML.ReadWriteConfigXML(_set, _log, ReadWriteXML.ReadWriteConfigXML.enmMode.ForPC)
        Dim msg As String = ""
        ' The first Write stores the main settings. The loop then writes once more for each set
        ' index, so networkSetFirst gives two further writes (i = 0 and 1). A False result fails
        ' the test with msg as its message.
        Assert.True(rw.Write(_set, main, seps.ToArray, msg), msg)
        For i As Integer = 0 To seps.Count - 1
            Assert.True(rw.Write(_set, main, seps.ToArray, msg, True, i), msg)
        Next
    End Sub

    ''' <summary>AirBackRestore の画面を開き、元のフォルダのノードを選ぶ</summary>
    Private Function Open() As Form
        Dim frm As New AirBackRestore.frmAirBackRestore(_set, _log, {"1", "2", "3", "4"})
        ' The timer starts before frm.Show, so any dialog raised while the form loads is answered
        ' as well.
        Dim watch As New Timer With {.Interval = 200}
        AddHandler watch.Tick, Sub() AnswerDialogs()
        AddHandler frm.Disposed, Sub() watch.Dispose()
        watch.Start()
        frm.Show()
        Dim tree = Find(Of TreeView)(frm, "TreeViewRestore")
        ' The string indexer looks nodes up by key, so the top node must be keyed by the source
        ' path. With no matching key the indexer returns Nothing and no node is selected.
        tree.SelectedNode = tree.Nodes(_src)
        Return frm
    End Function

    Private Sub AnswerDialogs()
        For Each f As Form In Application.OpenForms.Cast(Of Form)().ToList()
            ' HashSet.Add returns False for a form already handled, which skips it.
            If Not _handled.Add(f) Then Continue For
            Select Case True
                Case f.GetType().Name.Contains("MessageBox")
                    Dim fld = f.GetType().GetField("msgbox_text", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance)
                    _boxes.Add(If(fld Is Nothing, "", CStr(fld.GetValue(f))))
                    ' Every MessageBox gets OK except the access-rights question, which gets No.
                    ' The access-rights test relies on that answer.
                    f.DialogResult = If(_boxes.Last() = "アクセス権をリストアしますか？", DialogResult.No, DialogResult.OK)
                Case TypeOf f Is SettingRestore.dlgResult
                    ' Recorded as sum/ok/ng for files (F) and folders (D). For example, one file
                    ' restored without error reads "F:1/1/0 D:0/0/0".
                    _boxes.Add("result F:" & Count(f, "F") & " D:" & Count(f, "D"))
                    f.Close()
                ' The overwrite prompt is matched by form name, cancelled and recorded. An
                ' unexpected overwrite therefore shows up in the sequence assertions.
                Case f.Name = "dlgOverWrite"
                    _boxes.Add(f.Name)
                    f.DialogResult = DialogResult.Cancel
                Case TypeOf f Is SettingRestore.dlgDeleteReadonly
                    ' The read-only prompt is answered with btnAll and is not recorded.
                    Find(Of Button)(f, "btnAll").PerformClick()
                Case TypeOf f Is SettingRestore.dlgInputPassPhrase
                    ' Fills in the current _passPhrase and confirms; this dialog leaves nothing in
                    ' _boxes.
                    Find(Of TextBox)(f, "txtPassphrese").Text = _passPhrase
                    Find(Of Button)(f, "OK_Button").PerformClick()
                Case TypeOf f Is SettingRestore.frmSearch
                    ' 検索中の MessageBox に次の Tick で答えるため、この Tick の外で動かす (Mono のタイマーは再入しない)
                    f.BeginInvoke(New Action(Sub()
                                                 Try
                                                     ' Any exception, including a failed Assert inside
                                                     ' _onSearch or a Nothing _onSearch, would otherwise
                                                     ' be lost in the posted delegate. It is recorded in
                                                     ' _boxes, where the outer test sees it.
                                                     _onSearch(f)
                                                 Catch ex As Exception
                                                     _boxes.Add(ex.ToString)
                                                 End Try
                                                 ' 無効のまま残った画面は閉じられない（それは _onSearch が記録する）
                                                 f.Enabled = True
                                                 ' Closing frmSearch ends its modal loop, so the
                                                 ' test's click on btnSearch can return.
                                                 f.Close()
                                             End Sub))
            End Select
        Next
    End Sub

    Private Shared Function Count(f As Form, kind As String) As String
        ' Joins the sum, ok and ng label texts with "/", for example "1/1/0".
        Return Find(Of Label)(f, "lblSum" & kind).Text & "/" & Find(Of Label)(f, "lblOk" & kind).Text & "/" & Find(Of Label)(f, "lblNg" & kind).Text
    End Function

    Private Shared Function Find(Of T As Control)(ctl As Control, name As String) As T
        Return CType(ctl.Controls.Find(name, True)(0), T)
    End Function

    Private Shared Function Items(frm As Form) As List(Of String)
        ' The names are sorted so that assertions do not depend on the list's display order.
        Return Find(Of ListView)(frm, "ListViewRestore").Items.Cast(Of ListViewItem).Select(Function(i) i.Text).OrderBy(Function(s) s).ToList()
    End Function

    Private Shared Sub Check(frm As Form, name As String)
        ' First throws when no item has that name, which fails the test.
        Find(Of ListView)(frm, "ListViewRestore").Items.Cast(Of ListViewItem).First(Function(i) i.Text = name).Checked = True
    End Sub

    ''' <summary>バックアップしたフォルダをツリーに出し、最新と 1 世代前の中身を一覧に出す</summary>
    <Fact>
    Public Sub ListsBackedUpFolderAndGenerations()
        MakeBackup()
        Using frm = Open()
            Dim node = Find(Of TreeView)(frm, "TreeViewRestore").SelectedNode
            Assert.Equal("ローカルディスク<" & _src & ">", node.Text)
            Assert.Equal({"sub"}, node.Nodes.Cast(Of TreeNode).Select(Function(n) n.Text).ToArray())
            Assert.Equal({"report.txt", "sub"}, Items(frm))
            ' lblMax shows the highest generation number: 1, from folders 00 and 01.
            Assert.Equal("1", Find(Of Label)(frm, "lblMax").Text)

            ' btnNext steps one generation older. After 01 there is none, so the button is
            ' disabled.
            Find(Of Button)(frm, "btnNext").PerformClick()
            Assert.Equal("1世代前", Find(Of Label)(frm, "lblGeneration").Text)
            Assert.Equal({"old.txt", "report.txt"}, Items(frm))
            Assert.False(Find(Of Button)(frm, "btnNext").Enabled)
            Assert.Empty(_boxes)
        End Using
    End Sub

    ''' <summary>最も古い世代は LD・NP・SP のうち一番多いもの（NP と SP が同じ数でも）</summary>
    <Fact>
    Public Sub OldestGenerationIsTheHighestOfAllSourceTypes()
        MakeBackup()
        For Each kind In {"NP", "SP"}
            For Each gen In {"00", "01", "02"}
                ' NP and SP each get generations 00 to 02 while LD stops at 01, so the expected
                ' maximum is 2.
                Directory.CreateDirectory(Path.Combine(_dst, "RI", "$AFS", kind, gen))
            Next
        Next
        Using frm = Open()
            Assert.Equal("2", Find(Of Label)(frm, "lblMax").Text)
        End Using
    End Sub

    ''' <summary>ドメインでアクセス権のリストアに「いいえ」と答えると、フォルダはバックアップのアクセス権を写さない</summary>
    <Fact>
    Public Sub AccessRightsAreNotRestoredWhenTheUserSaysNo()
        MakeBackup()
        Dim gen0Sub = Path.Combine(_dst, "RI", "$AFS", "LD", "00", ChangeShareToBackupPath(_src), "sub")
        ' The backed-up sub folder gets mode 700, a mode the restored folder must not copy when
        ' the user declines.
        Process.Start("chmod", "700 """ & gen0Sub & """").WaitForExit()
        Using frm = Open()
            Dim ctl = frm.Controls.OfType(Of SettingRestore.SettingRestore)().Single()
            ' _isDomain is forced to True through reflection so that the access-rights question is
            ' asked at all.
            ctl.GetType().GetField("_isDomain", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).SetValue(ctl, True)
            Dim other = TestEnv.NewDir("sr-acl")
            Check(frm, "sub")
            Find(Of TextBox)(frm, "txtRestoreFolderPath").Text = other
            Find(Of Button)(frm, "btnDoRestore").PerformClick()
            Assert.Equal("memo", File.ReadAllText(Path.Combine(other, "sub", "memo.txt")))
            ' The expected order is the confirmation, then the access-rights question (answered
            ' No), then one result for one file and one folder.
            Assert.Equal({"リストアを実行しますか？", "アクセス権をリストアしますか？", "result F:1/1/0 D:1/1/0"}, _boxes)
            ' stat -c %a prints the octal mode of the restored folder, which is compared with the
            ' 700 set above.
            Dim stat = Process.Start(New ProcessStartInfo("stat", "-c %a """ & Path.Combine(other, "sub") & """") With {.UseShellExecute = False, .RedirectStandardOutput = True})
            Assert.NotEqual("700", stat.StandardOutput.ReadToEnd().Trim())
        End Using
    End Sub

    ''' <summary>
    ''' 2 つ目のバックアップ先を選ぶと、その組の設定（1 つ目では同じフォルダがネットワークドライブ）で
    ''' 元の場所へのリストアと削除をする
    ''' </summary>
    <Fact>
    Public Sub SecondBackupSetRestoresAndDeletesWithItsOwnSettings()
        MakeBackup(networkSetFirst:=True)
        Using frm = Open()
            Find(Of ComboBox)(frm, "cmbSelBackupSet").SelectedIndex = 1
            Dim tree = Find(Of TreeView)(frm, "TreeViewRestore")
            ' The source node is selected again after switching to set index 1, so the restore and
            ' delete below work on that set's tree.
            tree.SelectedNode = tree.Nodes(_src)
            Check(frm, "report.txt")
            ' rdbRestoreSelect1 restores to the original place, so _src\report.txt receives the
            ' newest generation's "v2".
            Find(Of RadioButton)(frm, "rdbRestoreSelect1").Checked = True
            Find(Of Button)(frm, "btnDoRestore").PerformClick()
            Assert.Equal("v2", File.ReadAllText(Path.Combine(_src, "report.txt")))

            Find(Of Button)(frm, "btnDoDelete").PerformClick()
            Assert.False(File.Exists(Path.Combine(_dst, "RI", "$AFS", "LD", "00", ChangeShareToBackupPath(_src), "report.txt")))
            ' There is only one confirmation, for the restore. The delete adds only its result, so
            ' two identical results follow.
            Assert.Equal({"リストアを実行しますか？", "result F:1/1/0 D:0/0/0", "result F:1/1/0 D:0/0/0"}, _boxes)
        End Using
    End Sub

    ''' <summary>選んだファイルを元の場所と別のフォルダにリストアし、結果の件数を出す</summary>
    <Fact>
    Public Sub RestoresChosenFileToOriginalPlaceAndToAnotherFolder()
        MakeBackup()
        Using frm = Open()
            Check(frm, "report.txt")
            Find(Of RadioButton)(frm, "rdbRestoreSelect1").Checked = True
            Find(Of Button)(frm, "btnDoRestore").PerformClick()
            Assert.Equal("v2", File.ReadAllText(Path.Combine(_src, "report.txt")))
            ' Only the checked file is restored; the unchecked sub folder is not created.
            Assert.False(File.Exists(Path.Combine(_src, "sub", "memo.txt")))

            Dim other = TestEnv.NewDir("sr-other")
            Find(Of RadioButton)(frm, "rdbRestoreSelect2").Checked = True
            Find(Of TextBox)(frm, "txtRestoreFolderPath").Text = other
            Find(Of Button)(frm, "btnDoRestore").PerformClick()
            Assert.Equal("v2", File.ReadAllText(Path.Combine(other, "report.txt")))
            ' Each restore adds a confirmation and a result, so two restores give four entries.
            Assert.Equal({"リストアを実行しますか？", "result F:1/1/0 D:0/0/0", "リストアを実行しますか？", "result F:1/1/0 D:0/0/0"}, _boxes)
            ' 状態ファイル (ini) にはバックアップ先ごとに成功数・失敗数を足していく
            Dim status = File.ReadAllText(Path.Combine(_log, "rt_" & Now.ToString("yyyyMMdd") & ".status"))
            Assert.Contains("[" & _dst & "]", status)
            ' Two successful restores to one destination add up to 2 successes and 0 failures. The
            ' key only has to start with LD.
            Assert.Matches("(?m)^LD\w*=2,0\s*$", status)

            ' 本体のリストアログ画面（frmHome と同じく設定の項目とバックアップ先で UserStatusMonitor を作る）が今日の件数を項目ごとに出す
            AirBack.modAirBack._LogPath = _log
            Dim main As clsSettingMain = Nothing
            Dim seps() As clsSeparateSettings = Nothing
            Dim err = ""
            ' The settings are read back from _set, and the items of set 0 feed the monitor the
            ' same way frmHome does.
            Assert.True(New ReadWriteXML.ReadWriteConfigXML(_set, _log, ReadWriteXML.ReadWriteConfigXML.enmMode.ForPC, Nothing).Read(_set, main, seps, err, True), err)
            Using monitor As New AirBack.UserStatusMonitor(enmLogMode.Restore, _dst, seps(0).tSetting, 5000)
                monitor.DispRowHeader()
                monitor.SetData(enmLogMode.Restore, Today, _dst)
                Dim grid = monitor.dgvStatusBackup
                ' Exactly one row is expected. Columns 0, 2, 3 and 5 hold the source path, 2, 0
                ' and an empty cell.
                Assert.Equal({_src & ",2,0,"}, Enumerable.Range(0, grid.RowCount).Select(Function(r) String.Join(",", grid(0, r).Value, grid(2, r).Value, grid(3, r).Value, grid(5, r).Value)))
                ' 詳細: 項目ごとのログは無いので何もしない
                GetType(DataGridView).GetMethod("OnCellContentClick", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).Invoke(grid, {New DataGridViewCellEventArgs(4, 0)})
            End Using
        End Using
    End Sub

    ''' <summary>選んだファイルをバックアップから削除し、結果の件数を出して一覧を更新する</summary>
    <Fact>
    Public Sub DeletesChosenFileFromBackup()
        MakeBackup()
        Using frm = Open()
            Check(frm, "report.txt")
            Find(Of Button)(frm, "btnDoDelete").PerformClick()
            ' Only generation 00 loses report.txt, while generation 01 keeps its copy.
            Assert.False(File.Exists(Path.Combine(_dst, "RI", "$AFS", "LD", "00", ChangeShareToBackupPath(_src), "report.txt")))
            Assert.True(File.Exists(Path.Combine(_dst, "RI", "$AFS", "LD", "01", ChangeShareToBackupPath(_src), "report.txt")))
            ' No confirmation precedes a delete; only the result is recorded.
            Assert.Equal({"result F:1/1/0 D:0/0/0"}, _boxes)
            ' The list is refreshed after the delete and now shows only sub.
            Assert.Equal({"sub"}, Items(frm))
        End Using
    End Sub

    ''' <summary>検索はファイル名で全世代から探し、世代を添えて出す</summary>
    <Fact>
    Public Sub SearchFindsFileByNameInEveryGeneration()
        MakeBackup()
        Dim hits As New List(Of String)
        _onSearch = Sub(f)
                        Find(Of TextBox)(f, "txtFreeWord").Text = "report"
                        Find(Of Button)(f, "btnDoSearch").PerformClick()
                        For Each it As ListViewItem In Find(Of ListView)(f, "ListViewResult").Items
                            ' SubItems(4) carries the generation folder name, such as "00" or
                            ' "01".
                            hits.Add(it.Text & " " & it.SubItems(4).Text)
                        Next
                    End Sub
        Using frm = Open()
            Find(Of Button)(frm, "btnSearch").PerformClick()
            hits.Sort()
            ' Each generation holding report.txt gives one hit, and the search raises one
            ' end-of-search MessageBox.
            Assert.Equal({"report.txt 00", "report.txt 01"}, hits)
            Assert.Equal({"検索が終了しました。"}, _boxes)
        End Using
    End Sub

    ''' <summary>
    ''' フォルダ名の検索語は各世代のフォルダからの相対パスに当てる（バックアップ先のパスには当てない）。
    ''' 日付の欄に数字でない文字を貼っても、欄を離れた時に落ちない。結果のリストアが失敗しても画面は使えるまま
    ''' </summary>
    <Fact>
    Public Sub SearchMatchesFolderNamesBelowEachGenerationAndSurvivesErrors()
        MakeBackup()
        ' sub1 exists only in generation 01, so a folder hit from it must report "01".
        Directory.CreateDirectory(Path.Combine(_dst, "RI", "$AFS", "LD", "01", ChangeShareToBackupPath(_src), "sub1"))
        Dim hits As New List(Of String)
        _onSearch = Sub(f)
                        Dim year = Find(Of TextBox)(f, "txtYearS")
                        year.Text = "abc"
                        ' Raises LostFocus through reflection. The non-numeric text must stay as
                        ' typed and nothing may throw.
                        GetType(Control).GetMethod("OnLostFocus", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).Invoke(year, {EventArgs.Empty})
                        Assert.Equal("abc", year.Text)
                        ' "afs" occurs only in the destination path ($AFS), so it must give no
                        ' folder hits. "sub" matches sub in 00 and sub1 in 01. Names containing
                        ' "." are treated as files and skipped.
                        For Each word In {"afs", "sub"}
                            Find(Of TextBox)(f, "txtFreeWord").Text = word
                            Find(Of Button)(f, "btnDoSearch").PerformClick()
                            For Each it As ListViewItem In Find(Of ListView)(f, "ListViewResult").Items
                                If Not it.Text.Contains(".") Then hits.Add(it.Text & " " & it.SubItems(4).Text)
                            Next
                        Next
                        ' 見つかったフォルダがリストアの前にバックアップから消えた: エラーを出し、画面は使えるまま
                        Find(Of ListView)(f, "ListViewResult").Items.Cast(Of ListViewItem).First(Function(i) i.Text = "sub1").Selected = True
                        ' The folder is removed after the search found it, so the restore of that
                        ' hit fails.
                        Directory.Delete(Path.Combine(_dst, "RI", "$AFS", "LD", "01", ChangeShareToBackupPath(_src), "sub1"))
                        Find(Of RadioButton)(f, "rdbRestoreSelect2").Checked = True
                        Find(Of TextBox)(f, "txtRestoreFolderPath").Text = TestEnv.NewDir("sr-gone")
                        Find(Of Button)(f, "btnDoRestore").PerformClick()
                        ' Records whether frmSearch is still enabled after the failed restore; the
                        ' test expects True.
                        hits.Add("enabled " & f.Enabled)
                    End Sub
        Using frm = Open()
            Find(Of Button)(frm, "btnSearch").PerformClick()
            hits.Sort()
            Assert.Equal({"検索が終了しました。", "検索が終了しました。", "リストアを実行しますか？"}, _boxes.Take(3))
            ' The failure is recorded as a MessageBox whose text starts with the form and handler
            ' name.
            Assert.StartsWith("frmSearch:btnDoRestore_Click", _boxes.Last())
            Assert.Equal({"enabled True", "sub 00", "sub1 01"}, hits)
        End Using
    End Sub

    ''' <summary>暗号化したバックアップ先は暗号パスワードが違うとリストアしない (正しいとする)</summary>
    <Fact>
    Public Sub WrongPassphraseForEncryptedDestinationIsRefused()
        MakeBackup("right-Pass1")
        Using frm = Open()
            Dim other = TestEnv.NewDir("sr-enc")
            Check(frm, "report.txt")
            Find(Of TextBox)(frm, "txtRestoreFolderPath").Text = other
            _passPhrase = "wrong"
            Find(Of Button)(frm, "btnDoRestore").PerformClick()
            ' With the wrong passphrase, nothing is restored and the only prompt is the mismatch
            ' message.
            Assert.False(File.Exists(Path.Combine(other, "report.txt")))
            Assert.Equal({"暗号パスワードが一致しません。"}, _boxes)

            _passPhrase = "right-Pass1"
            Find(Of Button)(frm, "btnDoRestore").PerformClick()
            Assert.Equal("v2", File.ReadAllText(Path.Combine(other, "report.txt")))
            ' After the correct passphrase, modRestore._inputPassPhrase holds the accepted text.
            Assert.Equal("right-Pass1", SettingRestore.modRestore._inputPassPhrase)
        End Using
    End Sub

End Class
