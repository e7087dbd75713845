' Checks a passphrase against a challenge code stored on removable media for the current Windows
' user. The caller first sets MediaPath, which points the instance at a per-user folder under the
' media root, then calls CheckChallengcode. CheckChallengcode reads AirBack.xml in that folder
' through GetIndivualFileNameOnMedia, which takes the challenge code from the file's first line
' starting with "F". It then hands that code and the passphrase to
' CommonVB.CommonFunc.CheckPassphrase. Any missing folder or exception gives False rather than an
' error.
Imports System.IO
Public Class clsCheckMedia
    Implements IDisposable

#Region "   Member"
    Private _ModeBeta As Boolean = False

    'File Ë®≠ÂÆö„ÇÆ„Ç¢„É´„Ç§„É≥„Éá„Ç£„Ç≠„É•„Ç¢„É´„Éá„Éº„ÇøÊ†ºÁ¥ç
    Private Structure typConfigIndividual
        Dim Version As String
        Dim cntUpdate As Integer
    End Structure

    Friend Enum enmCheckMedia
        NG
        OTHER
        MINE
    End Enum
#End Region

    ''' <summary>
    ''' Stays empty until MediaPath is set, and CheckChallengcode returns False while it is empty or
    ''' blank.
    ''' </summary>
    Private _MediaPath As String = ""
    Private _SettingPath As String = ""
    Private _MediaKey As String = ""

    'Check Media Key (Challenge Code)    

#Region " ÈùûÂÖ¨ÈñãÈñ°Êï∞"

#Region "  „Ç§„É≥„Éá„Ç£„Ç≠„É•„Ç¢„É´„Éï„Ç°„Ç§„É´„ÅÆÊÉÖÂ†±Âèñ„ÅÆÈñ¢Êï∞"
    Private Function GetIndivualInfo(ByVal configPath As String, ByRef infConfig As typConfigIndividual) As Boolean
        Dim iStream As StreamReader = Nothing   'Ë™≠„ÅøËæº„ÅøÁî®
        Dim iLine As String = Nothing

        Dim iPtrStr As String() = Nothing    'ÂàÜÂâ≤„Éù„Ç§„É≥„Çø

        Try
            iPtrStr = Nothing

            'Ë™≠„ÅøËæº„ÅøÁî®„Éï„Ç°„Ç§„É´‰ΩúÊàê
            iStream = New StreamReader(configPath, System.Text.Encoding.UTF8)

            'Ë≠òÂà•Êñá
            Do While iStream.EndOfStream <> True
                iLine = iStream.ReadLine()
                If iLine.Substring(0, 1) = "I" Then
                    iPtrStr = iLine.Split("|"c)
                    Exit Do
                End If
            Loop

            'File„ÇíÈñâ„Åò„Çã
            iStream.Close()

            'Dispose„ÇíÂëº„Å∂
            iStream.Dispose()

            'Individual info
            If iPtrStr Is Nothing OrElse iPtrStr.Length < 5 Then Return False

            'set value
            infConfig.Version = iPtrStr(1)
            infConfig.cntUpdate = CInt(iPtrStr(3))

            Return True

        Catch ex As Exception
            If iStream IsNot Nothing Then iStream.Dispose()
            Return False
        End Try
    End Function

    ''' <summary>
    ''' Reads the file line by line up to the first line beginning with "F", splits it on '|' and
    ''' needs at least five fields. It sets challengecode to field 2 and returns field 4, so
    ''' "F|a|b|c|d" yields challengecode "b" and returns "d". With no such line, or fewer than five
    ''' fields, it returns "" and leaves challengecode as the caller passed it.
    ''' </summary>
    Private Function GetIndivualFileNameOnMedia(ByVal configPath As String, Optional ByRef challengecode As String = "") As String
        Dim iStream As StreamReader = Nothing   'Ë™≠„ÅøËæº„ÅøÁî®
        Dim iLine As String = Nothing

        Dim iPtrStr As String() = Nothing    'ÂàÜÂâ≤„Éù„Ç§„É≥„Çø

        Try
            iPtrStr = Nothing

            'Ë™≠„ÅøËæº„ÅøÁî®„Éï„Ç°„Ç§„É´‰ΩúÊàê
            iStream = New StreamReader(configPath, System.Text.Encoding.UTF8)

            'Ë≠òÂà•Êñá
            Do While iStream.EndOfStream <> True
                iLine = iStream.ReadLine()
                ' Only the first "F" line is used. A blank line makes Substring(0, 1) throw, and
                ' the Catch below turns that into "".
                If iLine.Substring(0, 1) = "F" Then
                    iPtrStr = iLine.Split("|"c)
                    Exit Do
                End If
            Loop

            'File„ÇíÈñâ„Åò„Çã
            iStream.Close()

            'Dispose„ÇíÂëº„Å∂
            iStream.Dispose()

            'Individual info
            If iPtrStr Is Nothing OrElse iPtrStr.Length < 5 Then Return ""

            'MediaKey
            challengecode = iPtrStr(2)

            Return iPtrStr(4)

        Catch ex As Exception
            ' The Close and Dispose calls above are skipped when an exception is thrown, so the
            ' reader is released here before returning "".
            If iStream IsNot Nothing Then iStream.Dispose()
            Return ""
        End Try
    End Function
#End Region

#Region "   Set Challengecode"

    Private Function CheckContent(ByVal IndividualMedia As String, ByVal configCommon As String, ByRef mediaKey As String) As Boolean
        'Read configCommon to check IndividualPath
        Dim iStream As StreamReader = Nothing   'Ë™≠„ÅøËæº„ÅøÁî®
        Dim iLine As String = Nothing

        Dim iPtrStr As String() = Nothing    'ÂàÜÂâ≤„Éù„Ç§„É≥„Çø

        Try
            iPtrStr = Nothing

            'Ë™≠„ÅøËæº„ÅøÁî®„Éï„Ç°„Ç§„É´‰ΩúÊàê
            iStream = New StreamReader(configCommon, System.Text.Encoding.UTF8)

            'Ë≠òÂà•Êñá
            Do While iStream.EndOfStream <> True
                iLine = iStream.ReadLine()
                iPtrStr = Nothing
                If iLine.Substring(0, 1) = "F" Then
                    iPtrStr = iLine.Split("|"c)
                    If iPtrStr.Length > 5 AndAlso iPtrStr(4) = IndividualMedia Then
                        Exit Do
                    End If
                End If
            Loop

            'File„ÇíÈñâ„Åò„Çã
            iStream.Close()

            'Dispose„ÇíÂëº„Å∂
            iStream.Dispose()

            'Individual info
            If iPtrStr Is Nothing OrElse iPtrStr.Length < 5 Then Return False

            'MediaKey
            If _ModeBeta = True Then
                'Media key always empty
                mediaKey = ""
            Else
                mediaKey = iPtrStr(2)
            End If


            Return True

        Catch ex As Exception
            If iStream IsNot Nothing Then iStream.Dispose()
            Return False
        End Try

    End Function
#End Region

#End Region

#Region "  „Ç≥„É≥„Éà„É≠„Éº„É´"


#Region "   „Ç≥„É≥„Çπ„Éà„É©„ÇØ„Çø"
    'Property
    Friend WriteOnly Property ModeBeta As Boolean
        Set(ByVal value As Boolean)
            _ModeBeta = value
        End Set
    End Property
    ''' <summary>
    ''' The stored path is two levels below the given root, for example "E:\" becomes "E:\RI\"
    ''' followed by the current user name.
    ''' </summary>
    Friend WriteOnly Property MediaPath() As String
        Set(ByVal value As String)
            _MediaPath = ""

            'Add User name
            _MediaPath = IO.Path.Combine(value, "RI")
            ' Environment.UserName gives each Windows account its own folder on the same media.
            _MediaPath = IO.Path.Combine(_MediaPath, Environment.UserName)
        End Set
    End Property
    Friend WriteOnly Property SetttingPath() As String
        Set(ByVal value As String)
            _SettingPath = value
        End Set
    End Property


    'Constructor
    Public Sub New()
    End Sub
#End Region

#Region "   Public"
    ''' <summary>
    ''' Returns False at once if no media folder has been set or the folder does not exist.
    ''' Otherwise the result is whatever CheckPassphrase decides for the challenge code read from
    ''' AirBack.xml and the given passphrase.
    ''' </summary>
    Friend Function CheckChallengcode(ByVal passphrase As String) As Boolean
        Try
            If _MediaPath.Trim = "" OrElse Not Directory.Exists(_MediaPath) _
                Then Return False

            'Read IndividualMedia File On Media
            Dim contentPath As String = IO.Path.Combine(_MediaPath, "AirBack.xml")
            Dim challengecode As String = ""
            Dim datePath As String = ""

            ' challengecode is filled through the ByRef argument. If the file has no usable "F"
            ' line, it keeps its initial value and that value goes to CheckPassphrase.
            Dim FolderDate As String = GetIndivualFileNameOnMedia(contentPath, challengecode)

            'Check challengecode and passphrase
            Return CommonVB.CommonFunc.CheckPassphrase(challengecode, passphrase)

        Catch ex As Exception
            ' Any exception, including one from CheckPassphrase, is reported as a failed check.
            Return False
        End Try

    End Function
#End Region

#End Region

    Private disposedValue As Boolean = False        ' To detect redundant calls

    ' IDisposable
    Protected Overridable Sub Dispose(ByVal disposing As Boolean)
        If Not Me.disposedValue Then
            If disposing Then
            End If
        End If
        Me.disposedValue = True
    End Sub

#Region " IDisposable Support "
    ' Do not change or add Overridable to these methods.
    ' Put cleanup code in Dispose(ByVal disposing As Boolean).
    Public Sub Dispose() Implements IDisposable.Dispose
        ' Uses the standard IDisposable pattern. Every StreamReader in this class is opened and
        ' disposed inside the method that reads it, so Dispose(True) only records the disposed
        ' state.
        Dispose(True)
        GC.SuppressFinalize(Me)
    End Sub
#End Region

End Class
