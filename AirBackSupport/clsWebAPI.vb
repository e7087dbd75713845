Imports System.IO
Imports System.Net
Imports System.Text
Imports Microsoft.VisualBasic.FileIO
Imports System.Security.Cryptography.X509Certificates
Imports System.Net.Security

Public Class clsWebAPI
    ''' <summary>
    ''' Upload base URL used when the instance was created with isDebug True; a file lands at base +
    ''' LKey + "/" + supportNo + ".zip".
    ''' </summary>
    Private Const URL_UPLOAD_D As String = "https://www.upload-host.example/webdav-rx77-dev/"
    ''' <summary>
    ''' Upload base URL used when isDebug is False.
    ''' </summary>
    Private Const URL_UPLOAD As String = "https://www.upload-host.example/webdav-rx77/"

    Dim _apiUrl As String = ""
    ''' <summary>
    ''' Progress dialog shared by UploadSupportFile and DownLoadFile2; each creates its own dialog,
    ''' and both success and error paths close it.
    ''' </summary>
    Dim _pd As ProgressDialog = Nothing
    Dim _isDebug As Boolean = False
    Public Sub New(apiUrl As String, isDebug As Boolean)
        _apiUrl = apiUrl
        _isDebug = isDebug
    End Sub

    ''' <summary>
    ''' PUTs the file at outPath as a multipart body while updating a progress dialog. It returns
    ''' True only when the response body's &lt;title&gt; starts with a 2xx number. errMsg is set on
    ''' cancel or exception, but a non-2xx title returns False with errMsg left as passed.
    ''' </summary>
    Public Function UploadSupportFile(ByVal LKey As String, ByVal supportNo As String, outPath As String, proxyUser As String, proxyPass As String, proxyHost As String, isUseIESetting As Boolean, Optional ByRef errMsg As String = "") As Boolean

        Dim URL As String = ""
        If _isDebug Then
            URL = ApplyHostSetting(URL_UPLOAD_D) & LKey & "/" & supportNo & ".zip"
        Else
            URL = ApplyHostSetting(URL_UPLOAD) & LKey & "/" & supportNo & ".zip"
        End If

        Dim req As System.Net.HttpWebRequest = Nothing
        Dim fileReader As FileStream = Nothing
        Try
            Dim zFi As FileInfo = New FileInfo(outPath)
            ' The file size is used for the progress text and percentage; an empty file leaves the
            ' loop on the first read, before any division by this size.
            Dim zFileSize As Long = zFi.Length

            '進捗ダイアログを作成
            _pd = New ProgressDialog(ProgressDialog.enmMode.UpLoad)
            _pd.Title = "サポートファイル アップロード進捗状況"
            _pd.SetLoop = False
            _pd.Minimum = 0
            _pd.Maximum = 100
            _pd.MessageAll = zFileSize.ToString("#,0")
            _pd.MessagePart = "0"
            _pd.Show()
            _pd.TopMost = True

            ' ServicePointManager is process-wide, so this callback also governs every later HTTPS
            ' request in the process, not only this one.
            System.Net.ServicePointManager.ServerCertificateValidationCallback = New  _
                      System.Net.Security.RemoteCertificateValidationCallback(AddressOf OnRemoteCertificateValidationCallback)

            Dim filepath As String = outPath
            Dim filename = System.IO.Path.GetFileName(filepath)

            Dim enc As System.Text.Encoding

            Dim upUrl As String = URL

            enc = System.Text.Encoding.GetEncoding("utf-8")

            ' TickCount digits serve as the multipart boundary, so each part opens with "--" plus
            ' those digits.
            Dim timestamp As String = System.Environment.TickCount.ToString
            req = DirectCast(System.Net.WebRequest.Create(upUrl), System.Net.HttpWebRequest)
            ' With write buffering off, the body streams straight to the connection, so
            ' ContentLength must be exact before GetRequestStream is called.
            req.AllowWriteStreamBuffering = False
            req.Method = "PUT"
            req.ContentType = "multipart/form-data; boundary=" & timestamp

            '★タイムアウトは１時間
            req.Timeout = 3600000

            ' Proxy choice: the IE-derived setting, then an explicit proxyHost, else none. The
            ' parameters are ByVal here, so clearing them has no effect on the caller.
            Dim ieProxy As String = ""
            If isUseIESetting Then
                IsUseProxyFromIE(ieProxy)
                proxyHost = ieProxy
                Dim wp As WebProxy = New WebProxy(proxyHost)
                wp.Credentials = New NetworkCredential(proxyUser, proxyPass)
                req.Proxy = wp
            Else
                If proxyHost <> "" Then
                    Dim wp As WebProxy = New WebProxy(proxyHost)
                    wp.Credentials = New NetworkCredential(proxyUser, proxyPass)
                    req.Proxy = wp
                Else
                    req.Proxy = Nothing
                    proxyUser = ""
                    proxyPass = ""
                    proxyHost = ""
                    isUseIESetting = False
                End If
            End If
            Dim postData As String = ""

            ' Preamble: a "comment" field part, then the header of the file part. The raw file
            ' bytes are written directly after its blank line.
            postData += "--" & timestamp & vbCrLf & "Content-Disposition: form-data; name=""comment""" & vbCrLf & vbCrLf & "サポートファイルアップロード" & vbCrLf
            postData += "--" & timestamp & vbCrLf & "Content-Disposition: form-data; name=""upfile""; filename=""" & filename & """" & vbCrLf & _
                        "Content-Type: application/octet-stream" & vbCrLf & "Content-Transfer-Encoding: binary" & vbCrLf & vbCrLf

            Dim postBuffer_1 As Byte() = enc.GetBytes(postData)

            ' Trailer: CRLF ends the file part, then the closing boundary. With an 8-digit
            ' boundary this is 2+2+8+2+2 = 16 bytes.
            postData = vbCrLf & "--" & timestamp & "--" & vbCrLf

            Dim postBuffer_2 As Byte() = enc.GetBytes(postData)

            fileReader = New FileStream(filepath, FileMode.Open, FileAccess.Read)
            ' Exact body length, for example a 250-byte preamble + a 16-byte trailer + a
            ' 1,000,000-byte file = 1,000,266. A mismatch makes the request fail when it is
            ' written or closed.
            req.ContentLength = postBuffer_1.Length + postBuffer_2.Length + fileReader.Length

            Dim requestStream As Stream = req.GetRequestStream()
            requestStream.Write(postBuffer_1, 0, postBuffer_1.Length)

            ' Byte(8192) declares an upper bound, so each Read asks for up to 8193 bytes.
            Dim buff As Byte() = New Byte(8192) {}
            Dim rlen As Integer = 0
            Dim Total_length As Int64 = 0

            While 1

                ' The cancel flag is checked before every chunk. Cancelling closes the file,
                ' aborts the half-sent request and returns False with a fixed message.
                If _pd.Canceled Then
                    fileReader.Close()
                    req.Abort()
                    If _pd IsNot Nothing Then _pd.Close()
                    errMsg = "Upload File Canceled"
                    Return False
                End If

                rlen = fileReader.Read(buff, 0, buff.Length)

                ' Read returning 0 means end of file, so the dialog is forced to 100 regardless of
                ' rounding.
                If rlen = 0 Then
                    _pd.MessagePart = Total_length.ToString("#,0")
                    _pd.Value = 100
                    Exit While
                End If

                requestStream.Write(buff, 0, rlen)
                Total_length += rlen
                '進捗状況を更新
                _pd.TopMost = True
                _pd.MessagePart = Total_length.ToString("#,0")
                ' Whole-percent progress: 4,096 of 10,000 bytes gives 40.96, and Fix truncates it
                ' to 40.
                _pd.Value = Fix((Total_length / zFileSize) * 100)

            End While


            fileReader.Close()

            requestStream.Write(postBuffer_2, 0, postBuffer_2.Length)

            requestStream.Close()

            ' HttpWebRequest raises WebException for error HTTP statuses, so those reach the Catch
            ' below rather than the title check.
            Dim res As System.Net.HttpWebResponse = DirectCast(req.GetResponse(), System.Net.HttpWebResponse)

            Dim resStream As Stream = res.GetResponseStream()

            Dim reader As StreamReader = New StreamReader(resStream, enc)
            Dim resBody As String = reader.ReadToEnd()
            reader.Close()
            '進捗状況を更新
            If _pd Is Nothing = False Then
                _pd.Close()
            End If
            '>>201 OK Upload suceeded.
            ' Indicates a successful PUT or MKCOL request.
            'Statusコード取得
            Dim sIndex As Integer = -1
            Dim eIndex As Integer = -1
            Dim sCode As String = ""
            Dim statusCode As Integer = 0
            sIndex = InStr(resBody, "<title>", CompareMethod.Binary)
            eIndex = InStr(resBody, "</title>", CompareMethod.Binary)
            If sIndex > 0 And eIndex > 0 Then
                ' InStr is 1-based and Substring is 0-based. For "<title>201 Created</title>",
                ' sIndex=1 and eIndex=19, so Substring(7, 11) gives "201 Created" and its first
                ' three characters give 201.
                sCode = resBody.Substring(sIndex + "<title>".Length - 1, eIndex - sIndex - "<title>".Length)
                If sCode.Length >= 3 Then
                    sCode = sCode.Substring(0, 3)
                    If IsNumeric(sCode) Then
                        statusCode = CType(sCode, Integer)
                    End If
                End If
            End If
            ' A body with no title, a short title or a non-numeric start leaves statusCode at 0
            ' and returns False.
            If 200 <= statusCode And statusCode < 300 Then
                Return True
            Else
                Return False
            End If


        Catch ex As Exception
            errMsg = ex.Message
            ' Release the file and request on any failure so the file isn't left open and the
            ' connection is dropped.
            If fileReader IsNot Nothing Then fileReader.Close()
            If req IsNot Nothing Then req.Abort()
            If _pd Is Nothing = False Then
                _pd.Close()
            End If
            Return False
        End Try

    End Function

    ''' <summary>
    ''' Sends sendTable as a form-encoded POST with RequestHeader as the User-Agent and parses the
    ''' JSON reply into resTable. The proxy arguments are ByRef, so the caller sees the resolved IE
    ''' proxy host or the cleared values.
    ''' </summary>
    Function PostData(RequestHeader As String, URL As String, ByVal sendTable As Hashtable, ByRef resTable As Hashtable, _
                      ByRef proxyUser As String, ByRef proxyPass As String, ByRef proxyHost As String, ByRef isUseIESetting As Boolean, Optional ByRef errmsg As String = "") As Boolean

        Try

            System.Net.ServicePointManager.ServerCertificateValidationCallback = _
            New System.Net.Security.RemoteCertificateValidationCallback(AddressOf OnRemoteCertificateValidationCallback)

            Dim postDataStr As String = ""
            ' Keys and values are joined as they are with "=" and "&"; Hashtable enumeration order
            ' decides the field order.
            For Each key As String In sendTable.Keys
                postDataStr += String.Format("{0}={1}&", key, sendTable(key))
            Next
            ' Drops the trailing "&". An empty table leaves an empty string, so Substring(0, -1)
            ' throws and the outer Catch returns False.
            postDataStr = postDataStr.Substring(0, postDataStr.Length - 1)

            Dim postDataBytes As Byte() = System.Text.Encoding.UTF8.GetBytes(postDataStr)

            Dim req As System.Net.HttpWebRequest = _
                CType(System.Net.WebRequest.Create(URL), _
                System.Net.HttpWebRequest)

            Dim ieProxy As String = ""
            If isUseIESetting Then
                IsUseProxyFromIE(ieProxy)
                proxyHost = ieProxy
                Dim wp As WebProxy = New WebProxy(proxyHost)
                wp.Credentials = New NetworkCredential(proxyUser, proxyPass)
                req.Proxy = wp
            Else
                If proxyHost <> "" Then
                    Dim wp As WebProxy = New WebProxy(proxyHost)
                    wp.Credentials = New NetworkCredential(proxyUser, proxyPass)
                    req.Proxy = wp
                Else
                    req.Proxy = Nothing
                    proxyUser = ""
                    proxyPass = ""
                    proxyHost = ""
                    isUseIESetting = False
                End If
            End If

            req.UserAgent = RequestHeader
            req.Method = "POST"
            req.ContentType = "application/x-www-form-urlencoded"
            req.ContentLength = postDataBytes.Length
            ' Timeout is 360,000 ms, six minutes, for getting the request stream and the response.
            req.Timeout = 360000
            Dim reqStream As System.IO.Stream = Nothing

            '要求ストリームを取得する
            Try
                reqStream = req.GetRequestStream()
            Catch wex As WebException
                errmsg = wex.Message()
                ' A WebException here sets errmsg but returns True with resTable untouched, so
                ' callers have to inspect errmsg as well as the result.
                Return True
            Catch ex As Exception
                errmsg = ex.Message
                Return False
            End Try

            '書き込む
            reqStream.Write(postDataBytes, 0, postDataBytes.Length)
            reqStream.Close()
            '応答を取得する
            Dim resp As System.Net.WebResponse = Nothing
            Try
                resp = req.GetResponse()
            Catch wex As WebException
                errmsg = wex.Message()
                ' Same as above: a WebException on the response returns True, with only errmsg
                ' telling the caller the call failed.
                Return True
            Catch ex As Exception
                errmsg = ex.Message
                Return False
            End Try
            ' Anything other than exactly 200 counts as failure, and errmsg gets the server's
            ' status description.
            If DirectCast(req.GetResponse, HttpWebResponse).StatusCode <> HttpStatusCode.OK Then
                errmsg = DirectCast(req.GetResponse, HttpWebResponse).StatusDescription
                resp.Close()
                Return False
            End If
            Dim resStream As Stream = resp.GetResponseStream()
            Dim sr As System.IO.StreamReader = New System.IO.StreamReader(resStream, System.Text.Encoding.UTF8)
            Dim resData As String = sr.ReadToEnd()
            sr.Close()
            resStream.Close()
            '戻り値HashTableを返す
            resTable = ConvertJsonToHashtable(resData)
            Return True
        Catch ex As Exception
            modActivation.WriteLogForSupport(System.Reflection.MethodInfo.GetCurrentMethod.Name & ":" & ex.Message)
            errmsg = ex.Message
            Return False
        End Try

    End Function

    ''' <summary>
    ''' Accepts a server certificate only when SslPolicyErrors is None; any name mismatch, chain
    ''' error or missing certificate rejects the connection.
    ''' </summary>
    Private Function OnRemoteCertificateValidationCallback(sender As Object, certificate As X509Certificate, chain As X509Chain, sslPolicyErrors As SslPolicyErrors) As Boolean
        Return sslPolicyErrors = SslPolicyErrors.None
    End Function

    ''' <summary>
    ''' Saves DURL to Savefilename after deleting any existing file. With no proxyHost it uses the
    ''' VB network helper, otherwise a WebClient through the proxy. It returns False with errmsg on
    ''' exceptions, but returns False without errmsg for a malformed proxyHost.
    ''' </summary>
    Friend Function DownLoadFile2(ByVal DURL As String, ByVal Savefilename As String, ByVal proxyUser As String, ByVal proxyPass As String, ByVal proxyHost As String, ByVal isUseIESetting As Boolean, Optional ByRef errmsg As String = "") As Boolean
        _pd = Nothing
        Try
            If File.Exists(Savefilename) Then
                File.Delete(Savefilename)
            End If
            If proxyHost = "" Then
                System.Net.ServicePointManager.ServerCertificateValidationCallback = New  _
                   System.Net.Security.RemoteCertificateValidationCallback(AddressOf OnRemoteCertificateValidationCallback)
                ' Arguments: no credentials, the built-in progress UI shown, a 10,000 ms
                ' connection timeout, overwrite allowed, and a user cancel raised as an exception
                ' into the Catch.
                My.Computer.Network.DownloadFile(DURL, Savefilename, "", "", True, 10000, True, UICancelOption.ThrowException)
            Else
                ' proxyHost must look like "host:port". For example "proxy:8080" gives a WebProxy
                ' on port 8080, a host with no colon returns False, and a non-numeric port throws
                ' into the Catch.
                Dim sAddress() As String = Split(proxyHost, ":")
                If sAddress Is Nothing Then
                    Return False
                End If
                If sAddress.Length < 2 Then
                    Return False
                End If
                Dim ieProxy As String = ""
                Dim wClient As WebClient = New WebClient
                Dim proxy As WebProxy = New WebProxy(sAddress(0), CType(sAddress(1), Integer))
                ' With IE settings on, the proxy built from proxyHost is replaced by one from the
                ' IE-derived string, with credentials attached.
                If isUseIESetting Then
                    IsUseProxyFromIE(ieProxy)
                    proxyHost = ieProxy
                    proxy = New WebProxy(proxyHost)
                    proxy.Credentials = New NetworkCredential(proxyUser, proxyPass)
                Else
                    If proxyHost <> "" Then
                        proxy = New WebProxy(sAddress(0), CType(sAddress(1), Integer))
                        proxy.Credentials = New NetworkCredential(proxyUser, proxyPass)
                    End If
                End If
                System.Net.ServicePointManager.ServerCertificateValidationCallback = _
                    New System.Net.Security.RemoteCertificateValidationCallback(AddressOf OnRemoteCertificateValidationCallback)
                wClient.Proxy = proxy
                '進捗ダイアログを作成
                _pd = New ProgressDialog(ProgressDialog.enmMode.DownLoad)
                _pd.Title = "ダウンロード進捗状況"
                ' WebClient.DownloadFile blocks and reports nothing back, so the dialog runs in
                ' looping mode instead of showing a byte count.
                _pd.SetLoop = True
                _pd.Show()
                _pd.TopMost = True
                '中止ボタンを非表示にする。
                _pd.DisablCancel = True
                ' The message shows DURL with a fixed host prefix removed, followed by the target
                ' path.
                _pd.Message = DURL.Replace("https://upload-host.example", "") & " を" & vbCrLf & Savefilename & vbCrLf & "にダウンロードしています。"
                wClient.DownloadFile(DURL, Savefilename)
                '進捗状況を更新
                If _pd Is Nothing = False Then
                    _pd.Close()
                End If
            End If
            Return True
        Catch ex As Exception
            modActivation.WriteLogForSupport(System.Reflection.MethodInfo.GetCurrentMethod.Name & ":" & ex.Message)
            errmsg = ex.Message
            If _pd Is Nothing = False Then
                _pd.Close()
            End If
            Return False
        End Try
    End Function

    ''' <summary>
    ''' Downloads a JSON reply for zipCode and scans it line by line. The ByRef outputs are filled
    ''' from lines that mention prefecture, city or town, and a later match overwrites an earlier
    ''' one. Scanning stops at the first line containing "yomi", and outputs not found are left as
    ''' passed.
    ''' </summary>
    Function GetInfoAddressFromRicoLab(ByVal zipCode As String, _
                                       ByRef prefName As String, _
                                       ByRef cityName As String, _
                                       ByRef houseNumber As String, _
                                       Optional ByRef errmsg As String = "") As Boolean

        Try
            Dim wClient As WebClient = New WebClient
            Dim enc As System.Text.Encoding = System.Text.Encoding.UTF8
            Dim objReturn As Byte() = wClient.DownloadData(ApplyHostSetting("http://zip.ricollab.jp/" & zipCode & ".json"))
            Dim strbuff As String = enc.GetString(objReturn)
            Dim lines() As String = strbuff.Split(Chr(10))
            For Each line As String In lines
                ' IndexOf > 0 ignores a match at position 0 of the trimmed line; quoted JSON keys
                ' start at position 1, so they still match.
                If line.Trim.IndexOf("yomi") > 0 Then
                    Exit For
                End If
                If line.Trim.IndexOf("prefecture") > 0 Then
                    prefName = FindData(line, "prefecture")
                End If
                If line.Trim.IndexOf("city") > 0 Then
                    cityName = FindData(line, "city")
                End If
                If line.Trim.IndexOf("town") > 0 Then
                    houseNumber = FindData(line, "town")
                End If
            Next
            Return True
        Catch ex As Exception
            modActivation.WriteLogForSupport(System.Reflection.MethodInfo.GetCurrentMethod.Name & ":" & ex.Message)
            errmsg = ex.Message
            Return False
        End Try

    End Function

    ''' <summary>
    ''' Returns the text between the first pair of double quotes after the first colon, or "" when
    ''' any of those is missing. For "city": "Kita", the colon is at 7, the quotes at 9 and 14, and
    ''' Substring(9, 4) gives Kita.
    ''' </summary>
    Private Function FindData(ByVal search As String, ByVal key As String) As String

        Try
            If search.Length = 0 Then
                Return ""
            End If

            search = search.Trim
            Dim colonPos As Integer = 0
            Dim closeQuotePos As Integer = 0
            Dim openQuotePos As Integer = 0

            colonPos = InStr(search, ":", CompareMethod.Binary)
            If colonPos = 0 Then
                Return ""
            End If
            openQuotePos = InStr(colonPos + 1, search, """", CompareMethod.Binary)
            If openQuotePos = 0 Then
                Return ""
            End If
            closeQuotePos = InStr(openQuotePos + 1, search, """", CompareMethod.Binary)
            If closeQuotePos = 0 Then
                Return ""
            End If
            Return search.Substring(openQuotePos, (closeQuotePos - openQuotePos - 1))
        Catch ex As Exception
            modActivation.WriteLogForSupport(System.Reflection.MethodInfo.GetCurrentMethod.Name & ":" & ex.Message)
            Return ""
        End Try

    End Function


    ''' <summary>
    ''' Flat-JSON reader: it strips the outer braces, removes LF and tab, normalises ": " to ":",
    ''' splits on commas and then on colons. Values are assumed quoted, and a comma inside a value
    ''' splits it into separate pieces.
    ''' </summary>
    Private Function ConvertJsonToHashtable(ByVal json As String) As Hashtable

        Try
            Dim bodys() As String
            Dim strTemp As String = RemoveTopTail1Byte(json.Trim)
            strTemp = strTemp.Replace(Chr(10), "")
            strTemp = strTemp.Replace(Chr(9), "")
            strTemp = strTemp.Replace("""" & ": """, """" & ":""")
            bodys = strTemp.Split(",")
            Dim mapBody As Hashtable = New Hashtable
            For Each body As String In bodys
                Dim cIndex As Integer = body.IndexOf(":")
                Dim sItem() As String = body.Split(":")
                ' Pieces with no colon or with more than two colons are dropped. A duplicate key
                ' makes Add throw, so the whole result becomes Nothing.
                If sItem.Length = 2 Then
                    Dim sKey As String = sItem(0)
                    Dim sValue As String = sItem(1)
                    mapBody.Add(RemoveUniCodeESC(RemoveTopTail1Byte(sKey)), RemoveUniCodeESC(RemoveTopTail1Byte(sValue)))
                ElseIf sItem.Length = 3 Then
                    Dim sKey As String = sItem(0)
                    Dim sValue As String = sItem(1) & ":" & sItem(2)
                    mapBody.Add(RemoveUniCodeESC(RemoveTopTail1Byte(sKey)), RemoveUniCodeESC(RemoveTopTail1Byte(sValue)))
                End If
            Next
            Return mapBody
        Catch ex As Exception
            modActivation.WriteLogForSupport(System.Reflection.MethodInfo.GetCurrentMethod.Name & ":" & ex.Message)
            Return Nothing
        End Try

    End Function

    ''' <summary>
    ''' Removes the first and last character, such as the quotes round a JSON string or the braces
    ''' round an object. Inputs shorter than two characters throw inside and come back as "".
    ''' </summary>
    Private Function RemoveTopTail1Byte(ByVal str As String) As String

        Try
            str = str.Remove(0, 1)
            str = str.Remove(str.Length - 1, 1)
            Return str
        Catch ex As Exception
            modActivation.WriteLogForSupport(System.Reflection.MethodInfo.GetCurrentMethod.Name & ":" & ex.Message)
            Return ""
        End Try

    End Function


    Private Function RemoveUniCodeESC(ByVal strTemp As String) As String

        Try
            Dim strRet As String = ""
            Dim uniCodeLeng As Integer = 4
            Dim mode As Boolean = False
            Dim i As Integer = 0
            Dim len As Integer = strTemp.Length - 1
            For i = 0 To len
                ' On a backslash the loop peeks one character ahead. For "u" it moves onto the
                ' first hex digit, otherwise it steps back so the backslash itself is copied.
                If mode = False And strTemp.Substring(i, 1) = "\" Then
                    i = i + 1
                    If strTemp.Substring(i, 1) = "u" Then
                        i = i + 1 : mode = True
                    Else
                        i = i - 1 : mode = False
                    End If
                End If
                If mode Then
                    ' Reads exactly four hex digits. An escape cut short at the end of the string
                    ' throws, and the Catch returns "" for the whole value.
                    strRet = strRet & ChrW(CInt("&H" & strTemp.Substring(i, uniCodeLeng)))
                    i = i + 3 : mode = False
                Else
                    strRet = strRet & strTemp.Substring(i, 1)
                End If
            Next
            Return strRet
        Catch ex As Exception
            modActivation.WriteLogForSupport(System.Reflection.MethodInfo.GetCurrentMethod.Name & ":" & ex.Message)
            Return ""
        End Try

    End Function


End Class
