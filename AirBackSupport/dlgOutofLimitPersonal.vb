' Shows a trial-expired notice for one of the product variants, using a product type and release
' stage that the constructor stores. On load, the release stage decides which words are put in
' front of the designer title, and the message label is filled in. The link opens the purchase
' site only after an internet check passes, and the close button returns OK.
Option Strict Off
Option Explicit On
Public Class dlgOutofLimitPersonal

#Region "member variable"

    ''' <summary>
    ''' These defaults hold only until the constructor overwrites both fields.
    ''' </summary>
    Private _eAirBack As clsActivation.enmAirBack = clsActivation.enmAirBack.ForPC
    Private _eVersion As userControlSupport.enmVersion = userControlSupport.enmVersion.REGULAR

#End Region

#Region "Form Event"

    Public Sub New(ByVal eAirBack As clsActivation.enmAirBack, ByVal eVersion As userControlSupport.enmVersion)
        ' この呼び出しは、Windows フォーム デザイナで必要です。
        InitializeComponent()
        ' InitializeComponent() 呼び出しの後で初期化を追加します。
        _eAirBack = eAirBack
        _eVersion = eVersion

    End Sub


    Private Sub dlgOutofLimit_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load

        Dim strAirBack As String = ""
        Dim strVersion As String = ""
        Dim strTenseVersion As String = ""

        Select Case _eAirBack
            Case clsActivation.enmAirBack.ForPC
                strAirBack = "Air Back Personal"
            Case clsActivation.enmAirBack.ForFS
                strAirBack = "Air Back for File Server"
            Case clsActivation.enmAirBack.ForSQL
                strAirBack = "Air Back for MSSQL"

        End Select

        ' BETA and RC are labelled as in use and REGULAR as on trial; any other value leaves both
        ' strings empty, so the title keeps its designer text.
        Select Case _eVersion
            Case userControlSupport.enmVersion.BETA
                strVersion = " β版"
                strTenseVersion = "使用"
            Case userControlSupport.enmVersion.RC
                strVersion = " RC版"
                strTenseVersion = "使用"
            Case userControlSupport.enmVersion.REGULAR
                strVersion = " 製品版"
                strTenseVersion = "試用"

        End Select

        ' The stage words go in front of the existing title, so REGULAR with title T becomes "
        ' 製品版試用T".
        Me.Text = strVersion & strTenseVersion & Me.Text

        Me.lblMain.Text = "試用期限が切れました。" + vbCrLf + "引き続きご利用する場合は、" + vbCrLf + "下記のサイトでお買い求めください。"

    End Sub
#End Region

#Region "Control Event"
    Private Sub LinkLabel_LinkClicked(ByVal sender As Object, ByVal e As System.Windows.Forms.LinkLabelLinkClickedEventArgs) Handles LinkLabel1.LinkClicked

        Try
            ' Connectivity is checked with the proxy settings first; on failure the user is warned
            ' and the dialog stays open without starting a browser.
            If IsInternetConnected(_proxyUser, _proxyPass, _proxyHost, _isUseIESetting, False) = False Then
                MessageBox.Show(Me, "インターネット接続ができません。" + vbCrLf + "ネットワーク環境をご確認ください。", "注意", MessageBoxButtons.OK, MessageBoxIcon.Warning)
                Exit Sub
            End If

            Dim p As System.Diagnostics.Process
            Dim bRet As Boolean
            bRet = True
            ' This is true only when the click came from LinkLabel1, whose own text is the address
            ' handed to Process.Start.
            If bRet = (sender Is LinkLabel1) Then
                p = System.Diagnostics.Process.Start(LinkLabel1.Text)
            End If

        Catch ex As Exception
            ' A failure in the check or the browser launch is only logged with this method's name
            ' and is not shown to the user.
            WriteLogForSupport(System.Reflection.MethodBase.GetCurrentMethod().Name & ":" & ex.Message)
        End Try

    End Sub

    Private Sub btnClose_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnClose.Click
        Me.DialogResult = Windows.Forms.DialogResult.OK
        Me.Close()
    End Sub

#End Region

End Class
