' Shows the outcome of a restore or delete run as file and directory counts. The caller passes the
' mode and six counts to the constructor, which stores them in fields. When the form loads, it
' adds a mode-specific suffix to the title and writes each count into its label. The OK button
' closes the dialog.
Imports System.Windows.Forms
Imports AirBackSupport

Public Class dlgResult

    ' %%%%%%%%%%%%%%%%%%%%%%%%%%%%%%%%%%%%%%%%%%%%%%%%%%%%%%%%%%%%%%%%%%
    ' 項目定数セクション
    ' %%%%%%%%%%%%%%%%%%%%%%%%%%%%%%%%%%%%%%%%%%%%%%%%%%%%%%%%%%%%%%%%%%

    ' %%%%%%%%%%%%%%%%%%%%%%%%%%%%%%%%%%%%%%%%%%%%%%%%%%%%%%%%%%%%%%%%%%
    ' 項目変数セクション
    ' %%%%%%%%%%%%%%%%%%%%%%%%%%%%%%%%%%%%%%%%%%%%%%%%%%%%%%%%%%%%%%%%%%

    Private _eActMode As RestoreOrDelete.enmActModeUI               ' 処理モード

    ''' <summary>
    ''' These defaults of 0 are always replaced by the constructor's arguments.
    ''' </summary>
    Private _cntSumF As Long = 0                                    ' ファイル総数
    Private _cntOkF As Long = 0                                     ' ファイル成功数
    Private _cntNgF As Long = 0                                     ' ファイル失敗数
    Private _cntSumD As Long = 0                                    ' ディレクトリ総数
    Private _cntOkD As Long = 0                                     ' ディレクトリ成功数
    Private _cntNgD As Long = 0                                     ' ディレクトリ失敗数


    ''' <summary>
    ''' Counts are taken as given and not checked against each other, so success plus failure need
    ''' not equal the total.
    ''' </summary>
    Public Sub New(ByVal eActMode As RestoreOrDelete.enmActModeUI, ByVal cntSumF As Long, ByVal cntOkF As Long, ByVal cntNgF As Long, _
                   ByVal cntSumD As Long, ByVal cntOkD As Long, ByVal cntNgD As Long)
        ' この呼び出しは、Windows フォーム デザイナで必要です。
        InitializeComponent()

        ' InitializeComponent() 呼び出しの後で初期化を追加します。
        _eActMode = eActMode
        _cntSumF = cntSumF
        _cntOkF = cntOkF
        _cntNgF = cntNgF
        _cntSumD = cntSumD
        _cntOkD = cntOkD
        _cntNgD = cntNgD
    End Sub

    Private Sub dlgResult_Load(sender As Object, e As EventArgs) Handles Me.Load

        ' 処理モードによってＵＩ設定を変更する
        Select Case _eActMode
            ' Any other mode leaves the designer title as it is. Each suffix starts with a space,
            ' so it follows the existing title.
            Case RestoreOrDelete.enmActModeUI.Restore
                Me.Text = Me.Text & " リストア処理結果"         ' ダイアログタイトル

            Case RestoreOrDelete.enmActModeUI.Delete
                Me.Text = Me.Text & " 削除処理結果"             ' ダイアログタイトル

        End Select

        ' ToString uses the plain format with no group separators, so 12345 shows as "12345".
        lblSumF.Text = _cntSumF.ToString                ' ファイル総数
        lblOkF.Text = _cntOkF.ToString                  ' ファイル成功数
        lblNgF.Text = _cntNgF.ToString                  ' ファイル失敗数
        lblSumD.Text = _cntSumD.ToString                ' ディレクトリ総数
        lblOkD.Text = _cntOkD.ToString                  ' ディレクトリ成功数
        lblNgD.Text = _cntNgD.ToString                  ' ディレクトリ失敗数

    End Sub


    ''' <summary>
    ''' This handler only closes the form and sets no DialogResult.
    ''' </summary>
    Private Sub btnOK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnOK.Click
        Me.Close()
    End Sub
End Class
