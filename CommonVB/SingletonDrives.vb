Imports System.IO

''' <summary>
''' バックアップ先に使えるドライブの一覧 (アプリ内で一つ)。
''' 準備のできた固定/リムーバブルドライブ (A:, B: を除く) のルート名を DriveInfo.Name の形 ("C:\", Mono では "/") で持つ
''' </summary>
Public Class SingletonDrives
    ''' <summary>
    ''' Created by the class's shared field initialisation, so the first drive scan has already run
    ''' when GetInstance returns.
    ''' </summary>
    Private Shared ReadOnly _instance As New SingletonDrives
    Private _driveNames As New List(Of String)

    Private Sub New()
        doRefresh()
    End Sub

    Public Shared Function GetInstance() As SingletonDrives
        Return _instance
    End Function

    Public ReadOnly Property DriveNames As List(Of String)
        Get
            ' Returns the current list itself. doRefresh swaps in a new list, so a reference taken
            ' earlier keeps the old names.
            Return _driveNames
        End Get
    End Property

    ''' <summary>ドライブを数え直す (ドライブが増えた/減ったとき)</summary>
    Public Sub doRefresh()
        Dim names As New List(Of String)
        For Each d As DriveInfo In DriveInfo.GetDrives()
            ' A drive whose properties throw is skipped instead of ending the scan.
            Try
                ' On Mono the name is "/", so this letter check never matches there.
                Dim letter As String = d.Name.Substring(0, 1).ToUpper
                If letter = "A" OrElse letter = "B" Then Continue For
                If d.DriveType <> DriveType.Fixed AndAlso d.DriveType <> DriveType.Removable Then Continue For
                If Not d.IsReady Then Continue For
                names.Add(d.Name)
            Catch ex As Exception
            End Try
        Next
        _driveNames = names
    End Sub
End Class
