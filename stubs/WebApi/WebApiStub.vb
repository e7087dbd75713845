' 外部コードの代替: ベンダーの Web API（ライセンスサーバ、お客様情報の登録と取得、サポート問い合わせと
' サポートファイルのアップロード（WebDAV の PUT）、お知らせ、郵便番号からの住所検索、接続確認）の代わりです。
' AirBackSupport の modActivation（API_* 定数）と clsWebAPI が呼ぶものだけに応えます。
' ライセンス確認とアクティベーションは常に拒否します（アクティベーションキーは発行しません）。
'
' 起動: WebApiStub.exe <ポート> <データフォルダ>      （mono WebApiStub.exe 8080 /tmp/webapi）
'   http://127.0.0.1:<ポート>/ で待ち受けます。プログラム側の設定:
'   - ini [Download] url = EzCrypt した "http://127.0.0.1:<ポート>/RX77API/"（API の基底URL）
'   - 環境変数 AIRBACK_WEBAPI_HOST = "http://127.0.0.1:<ポート>/"（接続確認・アップロード・住所検索の固定ホストの代わり）
' データフォルダ:
'   customers\<ライセンスキー>.txt   登録されたお客様情報（項目名 TAB 値）
'   support\<サポートNo.>.txt        問い合わせの記録（送られた項目）
'   upload\<ライセンスキー>\<サポートNo.>.zip   アップロードされたサポートファイル
'   notices\<ID>.txt                 配信するお知らせ（1 行目 タイトル、2 行目以降 本文HTML）
'   zip\<郵便番号7桁>.json           住所検索の応答（無ければ 1000001 だけ内蔵の例で答えます）
Imports System.IO
Imports System.Net
Imports System.Text

Module WebApiStub

    Private _dataDir As String

    Function Main(ByVal args() As String) As Integer
        If args.Length < 2 Then
            Console.Error.WriteLine("usage: WebApiStub.exe <port> <dataFolder>")
            Return 2
        End If
        Dim port As Integer = CInt(args(0))
        _dataDir = Path.GetFullPath(args(1))
        Directory.CreateDirectory(_dataDir)

        Dim listener As New HttpListener
        listener.Prefixes.Add("http://127.0.0.1:" & port & "/")
        listener.Start()
        Console.WriteLine("WebApiStub listening on http://127.0.0.1:" & port & "/ data=" & _dataDir)
        Console.Out.Flush()

        While True
            Dim ctx As HttpListenerContext = listener.GetContext()
            Try
                Handle(ctx)
            Catch ex As Exception
                Console.Error.WriteLine(ex.ToString)
                Try
                    ctx.Response.StatusCode = 500
                Catch
                End Try
            End Try
            ctx.Response.Close()
        End While
    End Function

    Private Sub Handle(ByVal ctx As HttpListenerContext)
        Dim req As HttpListenerRequest = ctx.Request
        Dim urlPath As String = req.Url.AbsolutePath
        Console.WriteLine(req.HttpMethod & " " & urlPath)

        Select Case req.HttpMethod
            Case "HEAD"
                ctx.Response.StatusCode = 200
            Case "PUT"
                Upload(ctx, urlPath, ReadBody(req))
            Case "GET"
                Postcode(ctx, urlPath)
            Case "POST"
                Dim form As Dictionary(Of String, String) = ParseForm(Encoding.UTF8.GetString(ReadBody(req)))
                WriteText(ctx, 200, Api(urlPath, form), "application/json; charset=utf-8")
            Case Else
                ctx.Response.StatusCode = 405
        End Select
    End Sub

#Region "API"
    ''' <summary>
    ''' api/... の応答（1 行の JSON、値はすべて文字列）
    ''' </summary>
    Private Function Api(ByVal urlPath As String, ByVal form As Dictionary(Of String, String)) As String
        Dim lkey As String = Field(form, "data[License][key]")
        Dim res As New List(Of KeyValuePair(Of String, String))
        Dim add = Sub(k As String, v As String) res.Add(New KeyValuePair(Of String, String)(k, v))

        Select Case True
            Case urlPath.EndsWith("/api/chkLicense2/"), urlPath.EndsWith("/api/activate2/")
                ' ライセンス確認・アクティベーションは常に拒否
                add("apiResult", "OK") : add("authResult", "NG") : add("result", "NG")

            Case urlPath.EndsWith("/api/chkUpdate2/")
                add("apiResult", "OK") : add("result", "NG")

            Case urlPath.EndsWith("/api/updateCustomer/")
                If Not IsSafeName(lkey) Then
                    add("apiResult", "NG") : add("result", "NG")
                Else
                    Dim sb As New StringBuilder
                    For Each kv In form
                        If kv.Key.StartsWith("data[Customer][") AndAlso kv.Key.EndsWith("]") Then
                            sb.Append(kv.Key.Substring(15, kv.Key.Length - 16)).Append(vbTab).Append(kv.Value.Replace(vbCr, " ").Replace(vbLf, " ")).Append(vbLf)
                        End If
                    Next
                    Directory.CreateDirectory(Path.Combine(_dataDir, "customers"))
                    File.WriteAllText(CustomerFile(lkey), sb.ToString, Encoding.UTF8)
                    add("apiResult", "OK") : add("result", "OK")
                End If

            Case urlPath.EndsWith("/api/getCustomerData/")
                add("apiResult", "OK")
                If IsSafeName(lkey) AndAlso File.Exists(CustomerFile(lkey)) Then
                    add("result", "OK")
                    For Each line As String In File.ReadAllLines(CustomerFile(lkey), Encoding.UTF8)
                        Dim i As Integer = line.IndexOf(vbTab)
                        If i > 0 Then add(line.Substring(0, i), line.Substring(i + 1))
                    Next
                Else
                    add("result", "NG")
                End If

            Case urlPath.EndsWith("/api/support/")
                Dim dir As String = Path.Combine(_dataDir, "support")
                Directory.CreateDirectory(dir)
                Dim supportNo As String = (Directory.GetFiles(dir, "*.txt").Length + 1).ToString("D6")
                Dim sb As New StringBuilder
                For Each kv In form
                    sb.Append(kv.Key).Append(vbTab).Append(kv.Value.Replace(vbCr, " ").Replace(vbLf, " ")).Append(vbLf)
                Next
                File.WriteAllText(Path.Combine(dir, supportNo & ".txt"), sb.ToString, Encoding.UTF8)
                add("apiResult", "OK") : add("result", "OK") : add("supportNo", supportNo)

            Case urlPath.EndsWith("/api/getInformation2/")
                add("apiResult", "OK")
                add("supportLimit", "")
                add("isRegistered", If(IsSafeName(lkey) AndAlso File.Exists(CustomerFile(lkey)), "1", "0"))
                Dim dir As String = Path.Combine(_dataDir, "notices")
                Dim files() As String = If(Directory.Exists(dir), Directory.GetFiles(dir, "*.txt"), New String() {})
                Array.Sort(files)
                add("count", files.Length.ToString)
                For n As Integer = 1 To files.Length
                    Dim lines() As String = File.ReadAllLines(files(n - 1), Encoding.UTF8)
                    Dim stamp As String = File.GetLastWriteTime(files(n - 1)).ToString("yyyy/MM/dd HH:mm:ss")
                    add(n & ".id", Path.GetFileNameWithoutExtension(files(n - 1)))
                    add(n & ".from", "Web API 代替サーバ")
                    add(n & ".subject", If(lines.Length > 0, lines(0), ""))
                    add(n & ".information", String.Join("", lines.Skip(1)))
                    add(n & ".start_date", stamp)
                    add(n & ".create_date", stamp)
                Next

            Case Else
                add("apiResult", "NG")
        End Select

        Return "{" & String.Join(",", res.Select(Function(kv) """" & Esc(kv.Key) & """:""" & Esc(kv.Value) & """")) & "}"
    End Function

    Private Function CustomerFile(ByVal lkey As String) As String
        Return Path.Combine(_dataDir, "customers", lkey & ".txt")
    End Function
#End Region

#Region "アップロード・住所検索"
    ''' <summary>
    ''' PUT /webdav-rx77[-dev]/<ライセンスキー>/<サポートNo.>.zip （multipart の upfile 部分を保存）
    ''' </summary>
    Private Sub Upload(ByVal ctx As HttpListenerContext, ByVal urlPath As String, ByVal body() As Byte)
        Dim parts() As String = urlPath.Trim("/"c).Split("/"c)
        Dim boundary As String = ctx.Request.ContentType.Substring(ctx.Request.ContentType.IndexOf("boundary=") + 9)
        Dim fileName As String = If(parts.Length = 3, Path.GetFileNameWithoutExtension(parts(2)), "")
        If parts.Length <> 3 OrElse Not parts(0).StartsWith("webdav-rx77") OrElse (parts(1) <> "" AndAlso Not IsSafeName(parts(1))) _
           OrElse Not IsSafeName(fileName) OrElse Not parts(2).EndsWith(".zip") Then
            ctx.Response.StatusCode = 403
            Return
        End If

        Dim header As Integer = IndexOf(body, Encoding.ASCII.GetBytes("name=""upfile"""), 0)
        Dim start As Integer = If(header < 0, -1, IndexOf(body, Encoding.ASCII.GetBytes(vbCrLf & vbCrLf), header))
        Dim finish As Integer = If(start < 0, -1, IndexOf(body, Encoding.ASCII.GetBytes(vbCrLf & "--" & boundary), start + 4))
        If finish < 0 Then
            ctx.Response.StatusCode = 400
            Return
        End If

        Dim dir As String = Path.Combine(_dataDir, "upload", If(parts(1) = "", "_", parts(1)))
        Directory.CreateDirectory(dir)
        Using fs As New FileStream(Path.Combine(dir, parts(2)), FileMode.Create)
            fs.Write(body, start + 4, finish - start - 4)
        End Using
        WriteText(ctx, 201, "<html><head><title>201 Created</title></head></html>", "text/html")
    End Sub

    ''' <summary>
    ''' GET /<郵便番号>.json （1 行に 1 項目、yomi より前に prefecture / city / town）
    ''' </summary>
    Private Sub Postcode(ByVal ctx As HttpListenerContext, ByVal urlPath As String)
        Dim code As String = Path.GetFileNameWithoutExtension(urlPath)
        Dim file As String = Path.Combine(_dataDir, "zip", code & ".json")
        If IsSafeName(code) AndAlso IO.File.Exists(file) Then
            WriteText(ctx, 200, IO.File.ReadAllText(file, Encoding.UTF8), "application/json; charset=utf-8")
        ElseIf code = "1000001" Then
            WriteText(ctx, 200, "{" & vbLf & "  ""zipcode"": ""1000001""," & vbLf & "  ""prefecture"": ""東京都""," & vbLf & _
                      "  ""city"": ""千代田区""," & vbLf & "  ""town"": ""千代田""," & vbLf & "  ""yomi"": ""トウキョウト チヨダク チヨダ""" & vbLf & "}", _
                      "application/json; charset=utf-8")
        Else
            ctx.Response.StatusCode = 404
        End If
    End Sub
#End Region

#Region "共通"
    Private Function ReadBody(ByVal req As HttpListenerRequest) As Byte()
        Using ms As New MemoryStream
            req.InputStream.CopyTo(ms)
            Return ms.ToArray()
        End Using
    End Function

    ''' <summary>
    ''' 送られる本文は "key=value&..."（URLエンコードなし）: & で分け、最初の = で分ける
    ''' </summary>
    Private Function ParseForm(ByVal body As String) As Dictionary(Of String, String)
        Dim form As New Dictionary(Of String, String)
        For Each pair As String In body.Split("&"c)
            Dim i As Integer = pair.IndexOf("="c)
            If i > 0 Then form(pair.Substring(0, i)) = pair.Substring(i + 1)
        Next
        Return form
    End Function

    Private Function Field(ByVal form As Dictionary(Of String, String), ByVal key As String) As String
        Dim value As String = ""
        If form.TryGetValue(key, value) Then Return value
        Return ""
    End Function

    ''' <summary>
    ''' 値の中の , : " \ と改行・タブは \uXXXX にする（呼び出し側は , と : で分けてから \u を戻す）
    ''' </summary>
    Private Function Esc(ByVal s As String) As String
        Dim sb As New StringBuilder
        For Each c As Char In s
            If ",:""\".IndexOf(c) >= 0 OrElse c = vbCr OrElse c = vbLf OrElse c = vbTab Then
                sb.Append("\u").Append(AscW(c).ToString("x4"))
            Else
                sb.Append(c)
            End If
        Next
        Return sb.ToString
    End Function

    Private Function IsSafeName(ByVal name As String) As Boolean
        Return name <> "" AndAlso name.All(Function(c) Char.IsLetterOrDigit(c) OrElse c = "-"c OrElse c = "_"c)
    End Function

    Private Function IndexOf(ByVal data() As Byte, ByVal pattern() As Byte, ByVal from As Integer) As Integer
        For i As Integer = from To data.Length - pattern.Length
            Dim j As Integer = 0
            While j < pattern.Length AndAlso data(i + j) = pattern(j)
                j += 1
            End While
            If j = pattern.Length Then Return i
        Next
        Return -1
    End Function

    Private Sub WriteText(ByVal ctx As HttpListenerContext, ByVal status As Integer, ByVal text As String, ByVal contentType As String)
        Dim bytes() As Byte = Encoding.UTF8.GetBytes(text)
        ctx.Response.StatusCode = status
        ctx.Response.ContentType = contentType
        ctx.Response.ContentLength64 = bytes.Length
        ctx.Response.OutputStream.Write(bytes, 0, bytes.Length)
    End Sub
#End Region

End Module
