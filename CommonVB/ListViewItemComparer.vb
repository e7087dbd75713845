Imports System.Collections

''' <summary>ListView の列クリックによる並び替え (ListViewItemSorter に渡す)</summary>
Public Class ListViewItemComparer
    Implements IComparer

    ''' <summary>列の比較方法</summary>
    Public Enum enmSortItem
        ''' <summary>
        ''' None and sNone fall to Case Else in Compare, a case-sensitive comparison under the
        ''' current culture. All the Size aliases take the numeric branch.
        ''' </summary>
        None = 0        ' 文字列 (そのまま)
        sNone = 0
        Text = 1        ' 名前 (大文字小文字を区別しない)
        txt = 1
        FileName = 1
        NAME = 1
        sString = 1
        SortItemInt = 2 ' サイズ ("1,234 KB" の数字部分。空欄 = -1)
        Size = 2
        [sByte] = 2
        [Date] = 3      ' 日時
    End Enum

    ''' <summary>
    ''' Sub-item index; 0 is the item's own text.
    ''' </summary>
    Private _column As Integer
    Private _order As SortOrder
    Private _kind As enmSortItem

    Public Sub New(ByVal column As Integer, ByVal order As SortOrder, ByVal kind As enmSortItem)
        _column = column
        _order = order
        _kind = kind
    End Sub

    Public Function Compare(ByVal x As Object, ByVal y As Object) As Integer Implements IComparer.Compare
        ' Both arguments must be ListViewItem objects, or the cast throws.
        Dim sx As String = CellText(CType(x, ListViewItem))
        Dim sy As String = CellText(CType(y, ListViewItem))
        Dim result As Integer
        Select Case _kind
            Case enmSortItem.Text
                result = String.Compare(sx, sy, StringComparison.CurrentCultureIgnoreCase)
            Case enmSortItem.Size
                result = SizeValue(sx).CompareTo(SizeValue(sy))
            Case enmSortItem.Date
                Dim dx, dy As DateTime
                ' If either cell does not parse as a date, both cells are compared as text
                ' instead.
                If DateTime.TryParse(sx, dx) AndAlso DateTime.TryParse(sy, dy) Then
                    result = dx.CompareTo(dy)
                Else
                    result = String.Compare(sx, sy)
                End If
            Case Else
                result = String.Compare(sx, sy)
        End Select
        Return If(_order = SortOrder.Descending, -result, result)
    End Function

    Private Function CellText(ByVal item As ListViewItem) As String
        ' A row with fewer sub-items than the column sorts as an empty cell.
        If _column < item.SubItems.Count Then Return item.SubItems(_column).Text
        Return ""
    End Function

    Private Shared Function SizeValue(ByVal s As String) As Double
        ' Keeps only digits and dots, so "1,234 KB" gives 1234. The unit is dropped, so "2 MB"
        ' sorts below "10 KB".
        Dim digits As String = New String(s.Where(Function(c) Char.IsDigit(c) OrElse c = "."c).ToArray)
        Dim v As Double
        ' An empty or unparsable size gives -1, so blank cells come before zero in ascending
        ' order.
        If digits = "" OrElse Not Double.TryParse(digits, Globalization.NumberStyles.Float, Globalization.CultureInfo.InvariantCulture, v) Then Return -1
        Return v
    End Function
End Class
