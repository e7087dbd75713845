''' <summary>インポートされるだけのクラス (メンバーは使われない)</summary>
Public Class clsLib
End Class
