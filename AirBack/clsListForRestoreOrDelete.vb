''' <summary>
''' Holds a string list, reachable within the assembly, that callers fill and clear; disposing drops
''' the list.
''' </summary>
Public Class clsListForRestoreOrDelete
    Implements IDisposable

    Friend list As List(Of String)

#Region " IDisposable Support "
    Private disposedValue As Boolean = False        ' 重複する呼び出しを検出するには

    ' IDisposable
    Protected Overridable Sub Dispose(ByVal disposing As Boolean)
        If Not Me.disposedValue Then
            If disposing Then
            End If

            ' After Dispose the list is Nothing, so Clear or any other use of list then throws
            ' NullReferenceException.
            list = Nothing
        End If
        Me.disposedValue = True
    End Sub

#Region " IDisposable Support "
    ' このコードは、破棄可能なパターンを正しく実装できるように Visual Basic によって追加されました。
    Public Sub Dispose() Implements IDisposable.Dispose
        ' このコードを変更しないでください。クリーンアップ コードを上の Dispose(ByVal disposing As Boolean) に記述します。
        Dispose(True)
        GC.SuppressFinalize(Me)
    End Sub
#End Region

#End Region

    Public Sub New()
        list = New List(Of String)
    End Sub
    Friend Sub Clear()
        list.Clear()
    End Sub
End Class
