' 外部コードの代替: ベンダーのメール送信プログラム ABSendMail.exe の代わりです。
' AirBack.exe と同じフォルダに ABSendMail.exe として置きます（modCommon.SendMail がそこを起動します）。
'
' 起動: ABSendMail.exe "<XML ファイル>"      （mono ABSendMail.exe "<XML ファイル>"）
' XML は frmHome / frmFirstTime の MakeMailInfoFile が書く形（ルート Config、UTF-8）:
'   logdir          ログフォルダ。あれば結果を 1 行 ABSendMail.log に追記します
'   auth            0 = 認証しない、1 = SMTP-AUTH、2 = POP Before SMTP
'   smtpserver, smtpport
'   smtpuser, smtppassword   auth 1/2 の時だけ、空なら要素なし。smtppassword は CommonFunc.EzCrypt で暗号化した
'                   ASCII 文字列で、同じ EzCrypt をもう一度かけて元に戻します
'   connect_protect cmbSelAttestation の番号: -1/0 = なし、1 = STARTTLS、2 = SSL/TLS
'   pop3server, pop3port, pop3user, pop3password   auth 2 の時だけ（pop3password も EzCrypt）
'   from, to1, to2, to3, subject, body
' System.Net.Mail.SmtpClient で送ります。SMTP-AUTH は Credentials（SmtpClient の LOGIN 認証）、
' POP Before SMTP は送信前に POP3 サーバへ USER/PASS でログインします。
' 接続の保護 1・2 はどちらも EnableSsl（SmtpClient にできるのは STARTTLS だけで、465 番の SSL/TLS 直接接続はできません）。
'
' 終了コード（呼び出し側 modCommon.SendMail は文字列にして "0" だけを成功と見ます。999 は SendMail 自身の
' 起動失敗・5 分の待ち切れ）:
'   0 送信成功 / 1 引数か XML の誤り / 2 POP3 ログイン失敗 / 3 SMTP 送信失敗
Imports System.IO
Imports System.Net
Imports System.Net.Mail
Imports System.Net.Sockets
Imports System.Text
Imports System.Xml

Public Module ABSendMail

    Public Function Main(ByVal args() As String) As Integer
        Dim logDir As String = ""
        Dim code As Integer
        Dim msg As String = ""
        Try
            If args.Length < 1 OrElse Not File.Exists(args(0)) Then
                Console.Error.WriteLine("ABSendMail: XML ファイルがありません")
                Return 1
            End If
            Dim doc As New XmlDocument()
            doc.Load(args(0))
            logDir = Value(doc, "logdir")
            code = Send(doc, msg)
        Catch ex As Exception
            code = 1
            msg = ex.Message
        End Try
        Console.Error.WriteLine("ABSendMail: " & code & " " & msg)
        WriteLog(logDir, code, msg)
        Return code
    End Function

    ''' <summary>XML の内容でメールを送る。戻り値は終了コード</summary>
    Private Function Send(ByVal doc As XmlDocument, ByRef msg As String) As Integer
        Dim mail As New MailMessage()
        Dim client As SmtpClient
        Dim auth As String = Value(doc, "auth")
        Try
            client = New SmtpClient(Value(doc, "smtpserver"), Integer.Parse(Value(doc, "smtpport")))
            mail.From = New MailAddress(Value(doc, "from"))
            For Each tName As String In {"to1", "to2", "to3"}
                If Value(doc, tName) <> "" Then mail.To.Add(Value(doc, tName))
            Next
            mail.Subject = Value(doc, "subject")
            mail.Body = Value(doc, "body")
            mail.SubjectEncoding = Encoding.UTF8
            mail.BodyEncoding = Encoding.UTF8
            client.DeliveryMethod = SmtpDeliveryMethod.Network
            client.EnableSsl = (Value(doc, "connect_protect") = "1" Or Value(doc, "connect_protect") = "2")
            If auth = "1" Then
                client.Credentials = New NetworkCredential(Value(doc, "smtpuser"), Decrypt(Value(doc, "smtppassword")))
            End If
        Catch ex As Exception
            msg = ex.Message
            Return 1
        End Try

        If auth = "2" Then
            Try
                PopLogin(Value(doc, "pop3server"), Integer.Parse(Value(doc, "pop3port")), Value(doc, "pop3user"), Decrypt(Value(doc, "pop3password")))
            Catch ex As Exception
                msg = "POP3: " & ex.Message
                Return 2
            End Try
        End If

        Try
            client.Send(mail)
            msg = "送信しました"
            Return 0
        Catch ex As Exception
            msg = ex.Message & If(ex.InnerException IsNot Nothing, " " & ex.InnerException.Message, "")
            Return 3
        End Try
    End Function

    ''' <summary>POP Before SMTP: POP3 サーバにログインして切る。-ERR なら例外</summary>
    Private Sub PopLogin(ByVal host As String, ByVal port As Integer, ByVal user As String, ByVal pass As String)
        Using tcp As New TcpClient(host, port)
            Dim st As NetworkStream = tcp.GetStream()
            st.ReadTimeout = 30000
            Dim rd As New StreamReader(st, Encoding.ASCII)
            Dim wr As New StreamWriter(st, Encoding.ASCII) With {.NewLine = vbCrLf, .AutoFlush = True}
            Dim ans As String = rd.ReadLine()
            For Each cmd As String In {"USER " & user, "PASS " & pass, "QUIT"}
                If ans Is Nothing OrElse Not ans.StartsWith("+OK") Then Throw New IOException(If(ans, "応答がありません"))
                wr.WriteLine(cmd)
                ans = rd.ReadLine()
            Next
        End Using
    End Sub

    ''' <summary>MakeMailInfoFile が EzCrypt で書いたパスワードを戻す（EzCrypt は 2 度かけると元に戻る）</summary>
    Private Function Decrypt(ByVal text As String) As String
        If text = "" Then Return ""
        Dim buf(text.Length - 1) As Byte
        CommonVB.CommonFunc.EzCrypt(text, buf(0))
        Return Encoding.ASCII.GetString(buf).TrimEnd(New Char() {Chr(0)})
    End Function

    ''' <summary>Config 直下の要素の文字列。無ければ ""</summary>
    Private Function Value(ByVal doc As XmlDocument, ByVal name As String) As String
        Dim node As XmlNode = doc.SelectSingleNode("/Config/" & name)
        If node Is Nothing Then Return ""
        Return node.InnerText
    End Function

    Private Sub WriteLog(ByVal logDir As String, ByVal code As Integer, ByVal msg As String)
        Try
            If logDir = "" OrElse Not Directory.Exists(logDir) Then Exit Sub
            File.AppendAllText(Path.Combine(logDir, "ABSendMail.log"), Now.ToString("yyyy/MM/dd HH:mm:ss") & vbTab & code & vbTab & msg & vbCrLf, Encoding.UTF8)
        Catch ex As Exception
        End Try
    End Sub

End Module
