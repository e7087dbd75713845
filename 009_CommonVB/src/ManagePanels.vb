''' <summary>frmHome の PanelManager のパネル位置</summary>
Public Class ManagePanels
    ''' <summary>PanelManager.Panels 上の位置 (デザイナが追加した順)</summary>
    Public Enum IndexPanels
        Panel01 = 0
        Panel02 = 1
        Panel03 = 2
        Panel05 = 3
        Panel07 = 4
        Panel08 = 5
        Panel09 = 6
        Panel10 = 7
        Panel11 = 8
        Panel12 = 9
    End Enum
End Class
