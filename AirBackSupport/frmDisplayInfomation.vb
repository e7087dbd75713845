''' <summary>
''' Shows stored notice files one at a time: each html file under an edition-specific Information
''' folder supplies three label lines plus one line of HTML for the embedded browser.
''' ReadHistoryFiles builds the sorted path list in _tFileInfo and starts at its last entry. The Up
''' and Down buttons move the shared index through that list, and Delete removes the current file
''' from disk and list; all of them display through ReadFileInfoFromRI. Link clicks inside the
''' browser are cancelled and handed to the default browser. _isDisplayed lets only the first
''' navigation after it is lowered through, and tmrReturn raises it again after Refresh or Delete.
''' The helper methods log and rethrow, while the button and Load handlers log and show an error
''' box.
''' </summary>
Public Class frmDisplayInfomation

#Region "構造体の定義"
    ''' <summary>
    ''' 表示するファイル
    ''' </summary>
    ''' <remarks>表示するファイルの管理</remarks>
    Private Structure typFileInfo
        '※indexは配列の先頭を０とする
        Dim index As Integer
        ''' <summary>
        ''' The list is shared with ReadFileInfoFromRI even though the structure is passed ByVal,
        ''' because List is a reference type; only index is copied. index is -1 after the last file
        ''' is deleted, and otherwise lies in 0..Count-1.
        ''' </summary>
        Dim filePaths As List(Of String)
    End Structure
#End Region

#Region "変数宣言"
    ''' <summary>
    ''' filePaths stays Nothing until ReadHistoryFiles finds at least one file; the click handlers
    ''' test for that before using index.
    ''' </summary>
    Private _tFileInfo As typFileInfo
    ''' <summary>
    ''' False means the next Navigating event is treated as the form's own content load and allowed;
    ''' once it fires the flag becomes True, and every later navigation is cancelled and redirected.
    ''' </summary>
    Private _isDisplayed As Boolean = False
    ''' <summary>
    ''' Chosen by the caller; it selects which Information folder ReadHistoryFiles scans.
    ''' </summary>
    Private _eAirBack As clsActivation.enmAirBack
#End Region

    ''' <summary>
    ''' The edition must be stored here because the Load handler reads it through ReadHistoryFiles.
    ''' </summary>
    Public Sub New(ByVal eAirBack As clsActivation.enmAirBack)
        MyBase.New()
        InitializeComponent()
        _eAirBack = eAirBack
    End Sub

    ''' <summary>
    ''' フォーム起動
    ''' </summary>
    ''' <remarks>初期処理</remarks>
    Private Sub frmDisplayInfomation_Load(ByVal sender As System.Object, _
                                          ByVal e As System.EventArgs) Handles MyBase.Load
        ' Labels are blanked first so nothing from the designer stays visible when no file is
        ' found, since the empty-folder path in ReadHistoryFiles clears only the browser.
        Try
            'ラベルの空化
            lblVar1.Text = ""
            lblVar2.Text = ""
            lblVar3.Text = ""
            'フォームへの表示
            DispHistoryFilesAndChangeButton()
        Catch ex As Exception
            ' GetCurrentMethod inside the Catch names this handler, so the log and the dialog show
            ' which handler failed; every handler below repeats the pattern.
            WriteLogForSupport(System.Reflection.MethodBase.GetCurrentMethod().Name + ":" + ex.Message)
            MessageBox.Show(Me, _
                            System.Reflection.MethodBase.GetCurrentMethod().ReflectedType.Name + _
                            ":" + System.Reflection.MethodBase.GetCurrentMethod().Name + vbCrLf + _
                            ex.Message, _
                            "AirBack エラー", _
                            MessageBoxButtons.OK, _
                            MessageBoxIcon.Error)
        End Try
    End Sub

    Private Sub btnRefresh_Click(ByVal sender As System.Object, _
                                 ByVal e As System.EventArgs) Handles btnRefresh.Click
        Try
            ' Lowered so the page load started by the reload is let through instead of being
            ' treated as a link click.
            _isDisplayed = False
            DispHistoryFilesAndChangeButton()
            ' tmrReturn_Tick disables itself, so this arms a single tick that raises _isDisplayed
            ' afterwards, whether or not a navigation consumed it.
            tmrReturn.Enabled = True
        Catch ex As Exception
            WriteLogForSupport(System.Reflection.MethodBase.GetCurrentMethod().Name + ":" + ex.Message)
            MessageBox.Show(Me, _
                            System.Reflection.MethodBase.GetCurrentMethod().ReflectedType.Name + _
                            ":" + System.Reflection.MethodBase.GetCurrentMethod().Name + vbCrLf + _
                            ex.Message, _
                            "AirBack エラー", _
                            MessageBoxButtons.OK, _
                            MessageBoxIcon.Error)
        End Try
    End Sub

    ''' <summary>
    ''' 前のお知らせを読み込む処理
    ''' </summary>
    ''' <remarks>前のお知らせを読み込み</remarks>
    Private Sub btnUp_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnUp.Click
        Try
            'ファイル情報なしの場合処理を求める 
            If _tFileInfo.filePaths Is Nothing OrElse _tFileInfo.filePaths.Count = 0 Then
                Return
            End If

            ' Lowered so the navigation started when ReadFileInfoFromRI sets DocumentText is
            ' allowed; no timer is armed here, so the flag rises only when that navigation fires.
            _isDisplayed = False

            '１つ進める
            _tFileInfo.index += 1
            'チェックとフォーム構成
            If _tFileInfo.index >= (_tFileInfo.filePaths.Count - 1) Then
                ' Clamps at the last sorted entry: with 3 files and index 1, one click gives 2 =
                ' Count-1, and Up is disabled. With a single file, index goes from 0 to 1 and is
                ' clamped back to 0.
                _tFileInfo.index = (_tFileInfo.filePaths.Count - 1)
                btnUp.Enabled = False
                btnDw.Enabled = True
            Else
                btnUp.Enabled = True
                btnDw.Enabled = True
            End If
            '読み込んで表示
            ReadFileInfoFromRI(_tFileInfo)

        Catch ex As Exception
            WriteLogForSupport(System.Reflection.MethodBase.GetCurrentMethod().Name + ":" + ex.Message)
            MessageBox.Show(Me, _
                            System.Reflection.MethodBase.GetCurrentMethod().ReflectedType.Name + _
                            ":" + System.Reflection.MethodBase.GetCurrentMethod().Name + vbCrLf + _
                            ex.Message, _
                            "AirBack エラー", _
                            MessageBoxButtons.OK, _
                            MessageBoxIcon.Error)
        End Try
    End Sub

    ''' <summary>
    ''' 後のお知らせを読み込む処理
    ''' </summary>
    ''' <remarks>後のお知らせを読み込み</remarks>
    Private Sub btnDw_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnDw.Click
        Try
            'ファイル情報なしの場合処理を求める 
            If _tFileInfo.filePaths Is Nothing OrElse _tFileInfo.filePaths.Count = 0 Then
                Return
            End If

            _isDisplayed = False

            '１つ戻す
            _tFileInfo.index -= 1
            'チェックとフォーム構成
            If _tFileInfo.index <= 0 Then
                ' Clamps at the first sorted entry: from index 1, one click gives 0, so Down is
                ' disabled while Up stays enabled.
                _tFileInfo.index = 0
                btnUp.Enabled = True
                btnDw.Enabled = False
            Else
                btnUp.Enabled = True
                btnDw.Enabled = True
            End If
            '読み込んで表示
            ReadFileInfoFromRI(_tFileInfo)

        Catch ex As Exception
            WriteLogForSupport(System.Reflection.MethodBase.GetCurrentMethod().Name + ":" + ex.Message)
            MessageBox.Show(Me, _
                            System.Reflection.MethodBase.GetCurrentMethod().ReflectedType.Name + _
                            ":" + System.Reflection.MethodBase.GetCurrentMethod().Name + vbCrLf + _
                            ex.Message, _
                            "AirBack エラー", _
                            MessageBoxButtons.OK, _
                            MessageBoxIcon.Error)
        End Try
    End Sub

    ''' <summary>
    ''' 表示しているファイルを削除する
    ''' </summary>
    ''' <remarks>履歴から削除</remarks>
    Private Sub btnDel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnDel.Click
        Try
            _isDisplayed = False

            'ラベル・ブラウザーの要素を空化
            lblVar1.Text = ""
            lblVar2.Text = ""
            lblVar3.Text = ""
            webBrowser.DocumentText = ""

            'ファイル情報なしの場合処理を求める 
            If _tFileInfo.filePaths Is Nothing OrElse _tFileInfo.filePaths.Count = 0 Then
                Return
            End If

            'ファイルを削除
            If System.IO.File.Exists(_tFileInfo.filePaths.Item(_tFileInfo.index)) Then
                System.IO.File.Delete(_tFileInfo.filePaths.Item(_tFileInfo.index))
            End If
            _tFileInfo.filePaths.RemoveAt(_tFileInfo.index)

            'リストの数で制御
            Select Case _tFileInfo.filePaths.Count
                ' An empty list gets index -1, and Delete, Up and Down are disabled before
                ' returning without a reload.
                Case 0
                    _tFileInfo.index = -1
                    webBrowser.DocumentText = ""
                    btnDel.Enabled = False
                    btnUp.Enabled = False
                    btnDw.Enabled = False
                    Return
                Case 1
                    btnUp.Enabled = False
                    btnDw.Enabled = False
                Case Else
                    btnUp.Enabled = True
                    btnDw.Enabled = True
            End Select
            _tFileInfo.filePaths.Sort()

            'インデックスを１つ戻す
            _tFileInfo.index -= 1
            If _tFileInfo.index < 0 Then
                _tFileInfo.index = 0
            End If
            '読み込んで表示
            ' Clearing the browser above took the flag, so it is lowered again for this load.
            _isDisplayed = False
            ReadFileInfoFromRI(_tFileInfo)
            ' As in Refresh, the single timer tick raises _isDisplayed after the reload.
            tmrReturn.Enabled = True
        Catch ex As Exception
            WriteLogForSupport(System.Reflection.MethodBase.GetCurrentMethod().Name + ":" + ex.Message)
            MessageBox.Show(Me, _
                            System.Reflection.MethodBase.GetCurrentMethod().ReflectedType.Name + _
                            ":" + System.Reflection.MethodBase.GetCurrentMethod().Name + vbCrLf + _
                            ex.Message, _
                            "AirBack エラー", _
                            MessageBoxButtons.OK, _
                            MessageBoxIcon.Error)
        End Try
    End Sub

    ''' <summary>
    ''' お知らせを閉じる処理
    ''' </summary>
    ''' <remarks>お知らせを表示するフォームを閉じる</remarks>
    Private Sub btnClose_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnClose.Click
        Try
            Me.Close()
        Catch ex As Exception
            WriteLogForSupport(System.Reflection.MethodBase.GetCurrentMethod().Name + ":" + ex.Message)
            MessageBox.Show(Me, _
                            System.Reflection.MethodBase.GetCurrentMethod().ReflectedType.Name + _
                            ":" + System.Reflection.MethodBase.GetCurrentMethod().Name + vbCrLf + _
                            ex.Message, _
                            "AirBack エラー", _
                            MessageBoxButtons.OK, _
                            MessageBoxIcon.Error)
        End Try
    End Sub

    ''' <summary>
    ''' 履歴を表示するとフォームのボタンの表示を設定
    ''' </summary>
    ''' <remarks>履歴を表示するとフォームのボタンの表示を設定</remarks>
    Private Sub DispHistoryFilesAndChangeButton()
        Try
            '履歴ファイルを読み込む
            Dim count As Long = ReadHistoryFiles()
            '戻り値に応じてボタン変更
            Select Case count
                ' With no files, the buttons keep whatever state the designer or earlier clicks
                ' left.
                Case 0
                    Return
                ' With one file, Up and Down are left untouched; the reader is already on the only
                ' entry.
                Case 1
                    btnRefresh.Enabled = True
                    btnDel.Enabled = True
                ' The reader starts at the last sorted entry, so Up, which increments the index,
                ' starts disabled and Down starts enabled.
                Case Else
                    btnRefresh.Enabled = True
                    btnUp.Enabled = False
                    btnDw.Enabled = True
                    btnDel.Enabled = True
            End Select

        Catch ex As Exception
            WriteLogForSupport(System.Reflection.MethodBase.GetCurrentMethod().Name + ":" + ex.Message)
            ' Only the message survives the rethrow, so the caller's dialog shows this text but
            ' not the original exception type or stack.
            Throw New Exception(ex.Message)
        End Try
    End Sub

    ''' <summary>
    ''' 履歴からお知らせを読み込む処理
    ''' </summary>
    ''' <returns>履歴ファイルの数</returns>
    ''' <remarks>履歴ファイルの更新 / 読み込む</remarks>
    Private Function ReadHistoryFiles() As Long
        Try
            'パス作成
            Dim dirPath As String = Environment.GetFolderPath(Environment.SpecialFolder.CommonApplicationData) + "\RI\AirBack\" + Environment.UserName + "\Information"
            ' The initial value equals the ForPC path, so any edition not listed below falls back
            ' to it. Personal looks under the per-user ApplicationData folder, the others under
            ' machine-wide CommonApplicationData, and only ForPC adds the user name.
            Select Case _eAirBack
                Case clsActivation.enmAirBack.ForPC
                    dirPath = Environment.GetFolderPath(Environment.SpecialFolder.CommonApplicationData) + "\RI\AirBack\" + Environment.UserName + "\Information"
                Case clsActivation.enmAirBack.ForFS
                    dirPath = Environment.GetFolderPath(Environment.SpecialFolder.CommonApplicationData) + "\RI\AirBackFS\Information"
                Case clsActivation.enmAirBack.ForSQL
                    dirPath = Environment.GetFolderPath(Environment.SpecialFolder.CommonApplicationData) + "\RI\AirBack for MSSQL\Information"
                Case clsActivation.enmAirBack.Personal
                    dirPath = Environment.GetFolderPath(Environment.SpecialFolder.ApplicationData) + "\RI\AirBackPersonal\Information"
            End Select

            'フォルダ存在の確認
            If Not (System.IO.Directory.Exists(dirPath)) Then
                'ラベルを空化
                lblVar1.Text = ""
                lblVar2.Text = ""
                lblVar3.Text = ""
                webBrowser.DocumentText = ""
                ' A missing folder clears the labels and the browser, while an empty folder below
                ' clears only the browser; in both cases _tFileInfo keeps the list it had before.
                Return 0
            End If

            'ファイルの取得
            Dim arrFiles As String()
            ' The pattern needs an underscore in the file name, and the search includes
            ' subfolders, so html files in nested folders join the same list.
            arrFiles = System.IO.Directory.GetFiles(dirPath, "*_*.html", System.IO.SearchOption.AllDirectories)
            If arrFiles Is Nothing OrElse arrFiles.Length = 0 Then
                'ブラウザを空化
                webBrowser.DocumentText = ""
                Return 0
            End If

            'ファイルのリストアップ
            _tFileInfo.filePaths = New List(Of String)
            For Each strFile As String In arrFiles
                _tFileInfo.filePaths.Add(strFile)
            Next
            ' Sort compares whole paths with the default string comparer, so folder names as well
            ' as file names decide the order. The entry at Count-1 is then shown first.
            _tFileInfo.filePaths.Sort()

            '最後のファイル読み込み
            _tFileInfo.index = _tFileInfo.filePaths.Count - 1
            ReadFileInfoFromRI(_tFileInfo)

            Return _tFileInfo.filePaths.Count

        Catch ex As Exception
            WriteLogForSupport(System.Reflection.MethodBase.GetCurrentMethod().Name + ":" + ex.Message)
            Throw New Exception(ex.Message)
        End Try
    End Function

    ''' <summary>
    ''' お知らせを読み込む処理
    ''' </summary>
    ''' <remarks>構造体内のパス情報を元に、お知らせを画面に表示する</remarks>
    Private Sub ReadFileInfoFromRI(ByVal tFileInfo As typFileInfo)
        ' An index outside the list throws from Item before any file is opened; the exception is
        ' logged and rethrown to the caller.
        Try
            'ファイルの存在を確認
            If Not System.IO.File.Exists(tFileInfo.filePaths.Item(tFileInfo.index)) Then
                'ラベル・ウェブブラウザの空化
                lblVar1.Text = ""
                ' A missing file blanks everything instead of raising, so a file removed outside
                ' the form just shows as empty.
                lblVar2.Text = ""
                lblVar3.Text = ""
                webBrowser.DocumentText = ""
                Return
            End If
            'ファイルをオープン(Unicode)
            Dim sr As New System.IO.StreamReader( _
                                       tFileInfo.filePaths.Item(tFileInfo.index), _
                                       System.Text.Encoding.Unicode _
                                            )
            'ファイルの内容を読み込んでフォームへ表示
            lblVar1.Text = sr.ReadLine
            ' The file is read as UTF-16 text, one label per line in order. A shorter file makes
            ' the remaining ReadLine calls return Nothing.
            lblVar2.Text = sr.ReadLine
            lblVar3.Text = sr.ReadLine
            ' The whole HTML document must sit on the fourth line, and anything after it is
            ' ignored. Setting DocumentText starts the navigation that webBrowser_Navigating lets
            ' through while _isDisplayed is False.
            webBrowser.DocumentText = sr.ReadLine
            'ファイルクローズ
            sr.Close()

        Catch ex As Exception
            WriteLogForSupport(System.Reflection.MethodBase.GetCurrentMethod().Name + ":" + ex.Message)
            Throw New Exception(ex.Message)
        End Try
    End Sub

    ''' <summary>
    ''' reference urlへのリンクを開く
    ''' </summary>
    ''' <remarks>既定ブラウザにリンクを開く/ブラウザには開かせない</remarks>
    Private Sub webBrowser_Navigating(ByVal sender As Object, ByVal e As System.Windows.Forms.WebBrowserNavigatingEventArgs) Handles webBrowser.Navigating
        Try
            'フォームの表示後、最初は空のディレクトリに飛ぶので無視
            If _isDisplayed = False Then
                ' This first navigation is the form's own content load; raising the flag makes
                ' every later navigation a link click.
                _isDisplayed = True
                Return
            End If

            'IEでの遷移をキャンセル
            e.Cancel = True

            '表示先未定の場合は何もせず処理を求める
            If e.Url.AbsoluteUri = "" Then
                ' Every return from here on comes after e.Cancel is set, so the embedded browser
                ' keeps its current content whichever way the link is handled.
                Return
            End If

            'Webページ以外のリンクは開かない
            If Not (e.Url.IsAbsoluteUri AndAlso _
                    (e.Url.Scheme = Uri.UriSchemeHttp OrElse e.Url.Scheme = Uri.UriSchemeHttps)) Then
                ' Only absolute http and https addresses are passed on; a mailto: or file: link,
                ' for example, is cancelled and nothing opens.
                Return
            End If

            'インターネットに接続されているか判断
            If Not (IsInternetConnected(_proxyUser, _proxyPass, _proxyHost, _isUseIESetting, False)) Then
                ' When the connectivity check fails, the link is dropped with a warning instead of
                ' being handed to the system.
                MessageBox.Show(Me, _
                                "インターネット接続ができないため、Nexoraのサイトに接続できません。" + vbCrLf + _
                                "インターネット接続できる環境で接続してください。", _
                                "注意", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                Return
            End If

            '表示先が定まっている場合既定ブラウザで開く
            Dim p As System.Diagnostics.Process
            ' Process.Start with a URL lets the shell open it in the user's default browser.
            p = System.Diagnostics.Process.Start(e.Url.AbsoluteUri)

        Catch ex As Exception
            WriteLogForSupport(System.Reflection.MethodBase.GetCurrentMethod().Name + ":" + ex.Message)
            ' Unlike the button handlers, this event handler shows no dialog and rethrows after
            ' logging.
            Throw New Exception(ex.Message)
        End Try
    End Sub

    ''' <summary>
    ''' 更新 or 削除時の自動戻る ステータス更新
    ''' </summary>
    ''' <remarks>履歴から削除を起動するために必須</remarks>
    Private Sub tmrReturn_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tmrReturn.Tick
        ' Disabling first makes each arming by Refresh or Delete produce a single tick.
        tmrReturn.Enabled = False
        ' Whatever the reload did to the flag, it ends up True, so the next link click is
        ' cancelled and sent to the default browser instead of passing as a content load.
        _isDisplayed = True
    End Sub

End Class
