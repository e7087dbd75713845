''' <summary>
''' Ver11(旧インストーラー)の情報を新インストーラーで作成した情報に更新する
''' </summary>
Public Class clsUpdateIni

    ''' <summary>
    ''' Path of the older installer's INI. Update only reads from it: its Version, and the Download
    ''' and Network values it carries forward.
    ''' </summary>
    Private _srcIni As String = ""
    ''' <summary>
    ''' Path of the INI made by the new installer. Every write in Update goes here, including the
    ''' Version key that records which step was applied last.
    ''' </summary>
    Private _dstIni As String = ""

    ''' <summary>
    ''' Only stores the two paths. Nothing is checked until Update runs, so a bad path shows up as
    ''' Update returning False.
    ''' </summary>
    Public Sub New(ByVal srcIni As String, ByVal dstIni As String)
        _srcIni = srcIni
        _dstIni = dstIni
    End Sub

    ''' <summary>
    ''' 情報を更新する
    ''' </summary>
    Friend Function Update() As Boolean
        ' Returns False when either file or either Version is missing, or when any write fails.
        ' dstVer is read once, so a single call applies every step whose threshold is above the
        ' starting version, in ascending order.
        Try
            ' A missing file stops Update before any read or write, leaving the destination
            ' untouched.
            If (Not IO.File.Exists(_srcIni)) Then
                Return False
            End If
            If (Not IO.File.Exists(_dstIni)) Then
                Return False
            End If

            ' The empty default plus Trim makes a missing or blank Version compare equal to "",
            ' which the check below rejects.
            Dim srcVer As String = modCommon.ReadStringFromIni(_srcIni, "INI", "Version", "").Trim
            Dim dstVer As String = modCommon.ReadStringFromIni(_dstIni, "INI", "Version", "").Trim
            ' Or evaluates both sides; an empty version on either side stops the update before
            ' anything is written.
            If (srcVer = "" Or dstVer = "") Then
                Return False
            End If

            ' DOWNLOAD_INQUIRY は、既定値を書き込む
            If Not modCommon.WriteToIni(_dstIni, "DownLoad", "inquiry", """" + "https://www.vendor.example/support/form/support_form.php" + """") Then
                Return False
            End If

            '-------------------------------------------------------------------------
            ' AirBackLogTransfer.iniに追加あり
            '-------------------------------------------------------------------------
            ' 同じバージョンの場合
            If srcVer = dstVer Then
                ' DOWNLOAD_URL は、暗号化して書き込む
                If (Not modCommon.WriteToIni(_dstIni, "DownLoad", "url", """UGGCF%00JJJ1QNGN2ONPXHC1WC0ek((ncv0""")) Then
                    ' Matching versions take only this branch: the default inquiry written above
                    ' stays in place and every later step is skipped.
                    Return False
                End If
                Return True
            End If
            ' "1.0.1"よりも前のバージョンの場合
            If Not (dstVer > "1.0.0") Then
                ' DOWNLOAD_MANUAL
                Dim manual As String = modCommon.ReadStringFromIni(_srcIni, "Download", "manual", "")
                ' A missing manual key in the source is written as an empty quoted value, not left
                ' out.
                If (Not modCommon.WriteToIni(_dstIni, "Download", "manual", """" + manual + """")) Then
                    Return False
                End If
                ' Verは古いもの(1.0.1)に書き換え
                If (Not modCommon.WriteToIni(_dstIni, "INI", "Version", "1.0.1")) Then
                    Return False
                End If
            End If
            '-------------------------------------------------------------------------
            ' AirBackLogTransfer.iniに追加あり
            '-------------------------------------------------------------------------
            ' "1.0.2"よりも前のバージョンの場合
            If (dstVer < "1.0.2") Then

                ' TCP/IP に追加項目
                If Not modCommon.WriteToIni(_dstIni, "TCP/IP", "PortUiToAgent", "60001") Then
                    ' Steps are not undone on failure. Because each step writes its Version last,
                    ' a failed write leaves Version at the last completed step, and a later call
                    ' resumes from the next one.
                    Return False
                End If
                If Not modCommon.WriteToIni(_dstIni, "TCP/IP", "PortAgentToUi", "60002") Then
                    Return False
                End If
                If Not modCommon.WriteToIni(_dstIni, "TCP/IP", "PortAgentToAR", "60003") Then
                    Return False
                End If
                ' Logging に追加項目
                If Not modCommon.WriteToIni(_dstIni, "Logging", "Level", "2") Then
                    Return False
                End If

                ' Verは新しいもの(1.0.2)に書き換え
                If Not modCommon.WriteToIni(_dstIni, "INI", "Version", "1.0.2") Then
                    Return False
                End If
            End If
            '-------------------------------------------------------------------------
            ' AirBackLogTransfer.iniに追加あり
            '-------------------------------------------------------------------------
            ' "1.0.3"よりも前のバージョンの場合
            If (dstVer < "1.0.3") Then

                ' DOWNLOAD_URL は、暗号化して書き込む
                If (Not modCommon.WriteToIni(_dstIni, "DownLoad", "url", """UGGCF%00JJJ1QNGN2ONPXHC1WC0ek((ncv0""")) Then
                    Return False
                End If

                ' Verは新しいもの(1.0.3)に書き換え
                If (Not modCommon.WriteToIni(_dstIni, "INI", "Version", "1.0.3")) Then
                    Return False
                End If
            End If
            '-------------------------------------------------------------------------
            ' AirBackLogTransfer.iniに追加あり
            '-------------------------------------------------------------------------
            ' "1.0.4"よりも前のバージョンの場合
            If (dstVer < "1.0.4") Then
                ' DOWNLOAD_INQUIRY
                Dim inquiry As String = modCommon.ReadStringFromIni(_srcIni, "Download", "inquiry", "")
                ' This overwrites the default inquiry written at the start with the source's
                ' value. A missing source key becomes an empty quoted string.
                If (Not modCommon.WriteToIni(_dstIni, "Download", "inquiry", """" + inquiry + """")) Then
                    Return False
                End If
                ' DOWNLOAD_MANUAL
                Dim manual As String = modCommon.ReadStringFromIni(_srcIni, "Download", "manual", "")
                If (Not modCommon.WriteToIni(_dstIni, "Download", "manual", """" + manual + """")) Then
                    Return False
                End If
                ' Verは新しいもの(1.0.4)に書き換え
                If (Not modCommon.WriteToIni(_dstIni, "INI", "Version", "1.0.4")) Then
                    Return False
                End If
            End If
            '-------------------------------------------------------------------------
            ' AirBackLogTransfer.iniに追加あり
            '-------------------------------------------------------------------------
            ' "1.0.5"よりも前のバージョンの場合
            If (dstVer < "1.0.5") Then
                ' NETWORK_TIMEOUT
                Dim timeout As String = modCommon.ReadStringFromIni(_srcIni, "Network", "Timeout", "5000")
                ' The value is written without quotes. When the source has no Network Timeout, the
                ' default "5000" is written.
                If (Not modCommon.WriteToIni(_dstIni, "Network", "Timeout", timeout)) Then
                    Return False
                End If

                ' Verは新しいもの(1.0.5)に書き換え
                If (Not modCommon.WriteToIni(_dstIni, "INI", "Version", "1.0.5")) Then
                    Return False
                End If
            End If

            ' Success means every step whose threshold was above the starting dstVer finished. For
            ' example, a starting "1.0.3" runs only the 1.0.4 and 1.0.5 steps.
            Return True
        Catch ex As Exception
            ' Any exception shows a dialog with the class and method name, then returns False, so
            ' Update must run where a message box can be shown.
            MessageBox.Show(Reflection.MethodBase.GetCurrentMethod.ReflectedType.Name & ":" & Reflection.MethodBase.GetCurrentMethod.Name + vbCrLf + ex.Message, "AirBack エラー", MessageBoxButtons.OK, MessageBoxIcon.Error)
            ' A False return can follow a partial update, so the caller cannot tell how far the
            ' destination got without reading its Version.
            Return False
        End Try
    End Function

End Class
