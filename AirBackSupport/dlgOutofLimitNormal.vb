''' <summary>
''' Shows a notice that a trial or usage period has ended, with wording chosen by product edition
''' and release stage. The constructor stores both values, and the Load handler later uses them to
''' build the window title and the two message labels. The link handler checks for an internet
''' connection first, then launches the clicked label's text through Process.Start. The close button
''' ends the dialog with an OK result.
''' </summary>
Public Class dlgOutofLimitNormal

    Private _eAirBack As clsActivation.enmAirBack = clsActivation.enmAirBack.ForPC
    Private _eVersion As userControlSupport.enmVersion = userControlSupport.enmVersion.REGULAR

    Sub New(ByVal eAirBack As clsActivation.enmAirBack, ByVal eVersion As userControlSupport.enmVersion)

        ' この呼び出しは、Windows フォーム デザイナで必要です。
        InitializeComponent()

        ' InitializeComponent() 呼び出しの後で初期化を追加します。
        _eAirBack = eAirBack
        _eVersion = eVersion
    End Sub

    Private Sub dlgOutofLimit_Load(sender As System.Object, e As System.EventArgs) Handles MyBase.Load
        Dim sAirBack As String = ""
        Dim sVersion As String = ""
        Dim sPrefix As String = ""
        ' An edition not listed here leaves sAirBack empty, so the messages below would show no
        ' product name.
        Select Case _eAirBack
            Case clsActivation.enmAirBack.ForPC
                sAirBack = "Air Back 2 for PC"
            Case clsActivation.enmAirBack.ForFS
                sAirBack = "Air Back 2 for File Server"
            Case clsActivation.enmAirBack.ForSQL
                sAirBack = "Air Back for MSSQL"
        End Select

        Select Case _eVersion
            Case userControlSupport.enmVersion.BETA
                sVersion = " β版"
                sPrefix = "使用"
            Case userControlSupport.enmVersion.RC
                sVersion = " RC版"
                sPrefix = "使用"
            Case userControlSupport.enmVersion.REGULAR
                sVersion = " 製品版"
                sPrefix = "試用"
        End Select

        ' The designer caption is kept as the suffix, so REGULAR yields " 製品版" then "試用" then the
        ' original title.
        Me.Text = sVersion + sPrefix + Me.Text
        ' Only REGULAR asks for a purchase or a license key; BETA and RC instead point to
        ' downloading the latest build.
        If _eVersion = userControlSupport.enmVersion.REGULAR Then
            lblMain.Text = "現在ご利用中の " & sAirBack & " は試用期間が終了しました。" & Chr(13) & Chr(10) & _
                "引き続きご利用する場合は、製品版を購入するかすでに購入済みの場合は" & Chr(13) & Chr(10) & "" & _
                "ライセンスキーの登録を行って下さい。"
        Else
            lblMain.Text = "現在ご利用中の " & sAirBack & sVersion & " は使用期間が終了しました。" & Chr(13) & Chr(10) & _
          "引き続きご利用いただける場合は、アール・アイのWebサイトから" & Chr(13) & Chr(10) & "" & _
          "最新版の" & sAirBack & "をダウンロードしてください。"

        End If

        lblSub.Text = "なお、" & sAirBack & " に関するお問い合わせは" & Chr(13) & Chr(10) & _
           "Webサイトの専用フォームにて受け付けております。"

    End Sub

    Private Sub LinkLabel_LinkClicked(sender As System.Object, e As System.Windows.Forms.LinkLabelLinkClickedEventArgs) Handles LinkLabel1.LinkClicked, LinkLabel2.LinkClicked

        Dim GrapecoPage As System.Diagnostics.Process
        Dim Page2 As System.Diagnostics.Process
        Dim blnResult As Boolean

        Try
            Dim blnCheck As Boolean
            ' The check's result is negated, so when no connection is found the user is warned and
            ' nothing is opened.
            blnCheck = Not IsInternetConnected(_proxyUser, _proxyPass, _proxyHost, _isUseIESetting, False)
            If blnCheck = True Then
                MessageBox.Show(Me, "インターネット接続ができません。" + Chr(13) + Chr(10) + _
                "ネットワーク環境をご確認ください。", "警告", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                Exit Sub
            End If


            blnResult = True
            ' blnResult is always True, so these tests just pick the label that raised the event,
            ' and that label's visible text must be a startable target such as a URL.
            If blnResult = (sender Is LinkLabel1) Then
                GrapecoPage = System.Diagnostics.Process.Start(LinkLabel1.Text)

            ElseIf blnResult = (sender Is LinkLabel2) Then
                Page2 = System.Diagnostics.Process.Start(LinkLabel2.Text)
            End If

        Catch ex As Exception
            ' Any failure, including Process.Start, is logged with the method name and then
            ' swallowed.
            WriteLogForSupport(System.Reflection.MethodBase.GetCurrentMethod().Name + ":" + ex.Message)
            Exit Sub

        End Try


    End Sub

    Private Sub btnClose_Click(sender As System.Object, e As System.EventArgs) Handles btnClose.Click
        ' Setting OK lets a ShowDialog caller tell a normal close apart from other ways of
        ' dismissing the dialog.
        Me.DialogResult = System.Windows.Forms.DialogResult.OK
        Me.Close()
    End Sub
End Class
