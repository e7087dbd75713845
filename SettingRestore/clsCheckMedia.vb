' Decides whether a media folder carries settings that match the ones saved on this PC, answering
' NG, OTHER or MINE. The constructor only stores the two folder paths and two pairs of settings
' objects, and CheckMedia reads them later. Checks run from cheapest to costliest: blank paths,
' then both folders, then AirBack.xml in each, then Compare on the main settings and finally on
' the separate settings.
Imports CommonVB

Public Class clsCheckMedia
    Implements IDisposable

#Region " Private Fields "

    ''' <summary>
    ''' Paths default to empty strings, and CheckMedia treats blank or whitespace-only values as NG.
    ''' </summary>
    Private _SettingPath As String = ""
    Private _MediaPath As String = ""
    Private _MediaKey As String = ""

    '全般
    Private _SettingMainPC As ReadWriteXML.ReadWriteConfigXML.clsSettingMain
    ''' <summary>
    ''' The objects ending in PC call Compare with the matching non-PC object as the argument; a
    ''' Nothing in either pair throws there and comes back as NG.
    ''' </summary>
    Private _SettingSeparetePC As ReadWriteXML.ReadWriteConfigXML.clsSeparateSettings
    Private _SettingMain As ReadWriteXML.ReadWriteConfigXML.clsSettingMain
    Private _SettingSeparete As ReadWriteXML.ReadWriteConfigXML.clsSeparateSettings
#End Region

    Private disposedValue As Boolean = False        ' 重複する呼び出しを検出するには

    ' このコードは、破棄可能なパターンを正しく実装できるように Visual Basic によって追加されました。
    Protected Overridable Overloads Sub Dispose(ByVal disposing As Boolean)
        ' After the first call the flag is True, so later calls skip this block; nothing is
        ' released here.
        If Not Me.disposedValue Then
            If disposing Then
            End If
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

    ''' <summary>
    ''' Declared in this order, the values are NG = 0, OTHER = 1 and MINE = 2.
    ''' </summary>
    Friend Enum enmCheckMedia
        NG
        OTHER
        MINE
    End Enum

    Private Structure typConfigIndividual
        Dim Version As String
        Dim cntUpdate As Integer
    End Structure

    Sub New(ByVal SettingPath As String, ByVal MediaPath As String, ByVal SettingMainPC As ReadWriteXML.ReadWriteConfigXML.clsSettingMain, ByVal SettingSeparetePC As ReadWriteXML.ReadWriteConfigXML.clsSeparateSettings, _
                        ByVal SettingMain As ReadWriteXML.ReadWriteConfigXML.clsSettingMain, ByVal SettingSeparete As ReadWriteXML.ReadWriteConfigXML.clsSeparateSettings)

        _SettingPath = SettingPath
        _MediaPath = MediaPath
        _SettingMainPC = SettingMainPC
        _SettingSeparetePC = SettingSeparetePC
        _SettingMain = SettingMain
        _SettingSeparete = SettingSeparete

    End Sub

    ''' <summary>
    ''' Returns NG when either path is blank, either folder or either AirBack.xml is missing, or
    ''' anything throws; OTHER when the saved settings differ; MINE only when both comparisons pass.
    ''' </summary>
    Friend Function CheckMedia() As enmCheckMedia

        Try
            ' Or evaluates both sides, so a path passed in as Nothing throws on Trim and the catch
            ' turns it into NG.
            If _MediaPath.Trim = "" Or _SettingPath.Trim = "" Then Return enmCheckMedia.NG

            ' Both folders are checked before any file, so a missing folder returns NG without
            ' probing for AirBack.xml.
            If Not IO.Directory.Exists(CommonFunc.AddFolderSlash(_SettingPath)) Then Return enmCheckMedia.NG
            If Not IO.Directory.Exists(CommonFunc.AddFolderSlash(_MediaPath)) Then Return enmCheckMedia.NG

            '自分のメディアが存在するか
            Dim PathSavedMyXML_AirBackFS As String = IO.Path.Combine(_SettingPath, "AirBack.xml")
            Dim PathMediaXML_AirBackFS As String = IO.Path.Combine(_MediaPath, "AirBack.xml")

            If Not IO.File.Exists(PathSavedMyXML_AirBackFS) Then Return enmCheckMedia.NG

            If Not IO.File.Exists(PathMediaXML_AirBackFS) Then Return enmCheckMedia.NG

            ' Main settings are compared first, so a mismatch there returns OTHER without
            ' comparing the separate settings.
            If Not _SettingMainPC.Compare(_SettingMain, True) Then Return enmCheckMedia.OTHER

            If Not _SettingSeparetePC.Compare(_SettingSeparete, True) Then Return enmCheckMedia.OTHER

            Return enmCheckMedia.MINE

        Catch ex As Exception

            ' Every exception, including any from Compare, becomes NG, so callers cannot tell an
            ' error apart from a missing folder or file.
            Return enmCheckMedia.NG
        End Try

    End Function

End Class
