''' <summary>
''' Result dialog that receives an action mode and six counts through its constructor and keeps them
''' in fields. On load it appends a mode-specific suffix to the title and writes each count into its
''' label; OK closes it.
''' </summary>
Public Class dlgResult
    Private _eActMode As RestoreOrDelete.enmActModeUI
    Private _cntSumF As Long = 0
    Private _cntOkF As Long = 0
    Private _cntNgF As Long = 0
    Private _cntSumD As Long = 0
    Private _cntOkD As Long = 0
    Private _cntNgD As Long = 0

    Public Sub New(ByVal eActMode As RestoreOrDelete.enmActModeUI, _
                   ByVal cntSumF As Long, ByVal cntOkF As Long, ByVal cntNgF As Long, _
                   ByVal cntSumD As Long, ByVal cntOkD As Long, ByVal cntNgD As Long)
        MyBase.New()
        InitializeComponent()
        ' These fields are read only by the Load handler, so the values must be passed to this
        ' constructor before the dialog is shown.
        _eActMode = eActMode
        _cntSumF = cntSumF
        _cntOkF = cntOkF
        _cntNgF = cntNgF
        _cntSumD = cntSumD
        _cntOkD = cntOkD
        _cntNgD = cntNgD
    End Sub

    Private Sub dlgResult_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' Any mode other than Restore or Delete leaves the title unchanged.
        Select Case _eActMode
            Case RestoreOrDelete.enmActModeUI.Restore
                Me.Text &= " リストア処理結果"
            Case RestoreOrDelete.enmActModeUI.Delete
                Me.Text &= " 削除処理結果"
        End Select

        lblSumF.Text = _cntSumF.ToString
        lblOkF.Text = _cntOkF.ToString
        lblNgF.Text = _cntNgF.ToString
        lblSumD.Text = _cntSumD.ToString
        lblOkD.Text = _cntOkD.ToString
        lblNgD.Text = _cntNgD.ToString

    End Sub

    Private Sub btnOK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnOK.Click
        Me.Close()
    End Sub
End Class
