' A TreeView that ignores double-clicks that do not land on a node label. Each mouse-down
' hit-tests the point, and WndProc then drops the left-button double-click message (&H203).
Imports System.Windows.Forms

Public Class TreeViewEx

    Public Sub New()
        InitializeComponent()
    End Sub

    Private _tvHit As TreeViewHitTestInfo
    Private _isCheckBox As Boolean = False

    Protected Overrides Sub WndProc(ByRef m As Message)

        Try
            ' Returning zero without calling the base handler discards the double-click.
            If (m.Msg = &H203 And _isCheckBox) Then
                m.Result = IntPtr.Zero
            Else
                MyBase.WndProc(m)
            End If

        Catch ex As Exception

        End Try
    End Sub

    'MouseDown
    Protected Overridable Sub HandleMouseDown(ByVal sender As Object, ByVal e As MouseEventArgs) Handles Me.MouseDown
        Try
            _tvHit = Me.HitTest(e.X, e.Y) '位置値取得
            _isCheckBox = _tvHit.Location <> TreeViewHitTestLocations.Label 'チェックボックスか

        Catch ex As Exception
        End Try
    End Sub

End Class
