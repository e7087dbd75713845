''' <summary>frmHome の PanelManager のパネル位置</summary>
Public Class ManagePanels
    ''' <summary>
    ''' PanelManager.Panels 上の位置。デザイナが 01, 02, 03, 05, 07, 08, 09, 10, 11, 12 の順に追加するので
    ''' Panel09 は 6 番目 (0 始まり)
    ''' </summary>
    Public Enum IndexPanels
        Panel01 = 0
        Panel02 = 1
        Panel03 = 2
        Panel09 = 6
    End Enum
End Class
