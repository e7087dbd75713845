' Shows the support control as a dialog: the constructor loads version, mode, limit and connection
' settings into it, and its ReturnMenu event closes the dialog with OK when activated, otherwise
' Cancel.
Imports System.Runtime.InteropServices
Public Class frmSupport

    Public Sub New(ByVal isDebug As Boolean, ByVal iniFile As String, ByVal version As String, eAirBack As clsActivation.enmAirBack,
                   ByVal supportLimit As String, Optional ByVal versionMSSQL As String = "", Optional ByVal versionOp As String = "")

        InitializeComponent()
       
        ' A failure here is only logged, so the form is still built and can be shown.
        Try
            UserControlSupport.ModeAirBack = eAirBack
            UserControlSupport.VersionMain = version
            UserControlSupport.VersionMSSQL = versionMSSQL
            UserControlSupport.VersionOption = versionOp
            UserControlSupport.logDirectory = _logDir
            UserControlSupport.SetSupportFileCollector = _SupportFileCollector
            UserControlSupport.SetLimitSupport = supportLimit
            UserControlSupport.Init(isDebug, iniFile, False, False, False, False, Nothing, Nothing, Nothing, Nothing, _proxyUser, _proxyPass, _proxyHost, _isUseIESetting, False, False)
            ' Cancel is the default, so closing the window without a ReturnMenu event reports no
            ' activation.
            Me.DialogResult = Windows.Forms.DialogResult.Cancel
        Catch ex As Exception
            WriteLogForSupport(System.Reflection.MethodInfo.GetCurrentMethod().Name + ":" + ex.Message)
        End Try
    End Sub

    Private Sub UserControlSupport_ReturnMenu(isActivated As Boolean) Handles UserControlSupport.ReturnMenu
        Try

            If isActivated Then
                Me.DialogResult = Windows.Forms.DialogResult.OK
            Else
                Me.DialogResult = Windows.Forms.DialogResult.Cancel
            End If
            ' The result is set before closing so the caller reads OK or Cancel.
            Me.Close()

        Catch ex As Exception
            WriteLogForSupport(System.Reflection.MethodInfo.GetCurrentMethod().Name + ":" + ex.Message)
        End Try
    End Sub
End Class
