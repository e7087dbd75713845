' Holds a list of strings that the constructor creates and that Clear empties for reuse. Dispose
' sets the list to Nothing, so Clear or any use of list after Dispose throws
' NullReferenceException.
Imports System.Windows.Forms
Imports CommonVB

Public Class clsListForRestoreOrDelete
    Implements IDisposable

#Region " Private Fields "

    Friend list As List(Of String)
#End Region

    Private disposedValue As Boolean = False        ' 重複する呼び出しを検出するには

    ' このコードは、破棄可能なパターンを正しく実装できるように Visual Basic によって追加されました。
    Protected Overridable Overloads Sub Dispose(ByVal disposing As Boolean)
        If Not Me.disposedValue Then
            If disposing Then
            End If

            ' The list is dropped whether or not disposing is True, and only on the first call.
            Me.list = Nothing
        End If
        Me.disposedValue = True
    End Sub

#Region " IDisposable Support "
    ' Visual Basic によって追加されたこのコードは、破棄可能なパターンを正しく実装できるようにするためのものです。
    Public Overloads Sub Dispose() Implements IDisposable.Dispose
        ' このコードを変更しないでください。クリーンアップ コードを上の Dispose(ByVal disposing As Boolean) に記述します。
        Dispose(True)
        GC.SuppressFinalize(Me)
    End Sub
#End Region

    Sub New()
        list = New List(Of String)
    End Sub

    Friend Sub Clear()
        list.Clear()
    End Sub

End Class
