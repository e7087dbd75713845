Imports System.IO
Imports System.Net
Imports System.Net.Sockets
Imports System.Text

''' <summary>1 接続だけ受ける SMTP 応答役。受けた行をすべて Lines に残す</summary>
Friend Class SmtpResponder
    ''' <summary>
    ''' Port 0 lets the OS choose a free port, which the Port property reads back after Start.
    ''' </summary>
    Public ReadOnly Listener As New TcpListener(IPAddress.Loopback, 0)
    Public ReadOnly Lines As New List(Of String)
    Public ReadOnly Done As Task

    Public Sub New()
        Listener.Start()
        ' Serve runs on the thread pool. Done completes once the single connection has ended and
        ' the listener has stopped.
        Done = Task.Run(Sub() Serve())
    End Sub

    Public ReadOnly Property Port As Integer
        Get
            Return CType(Listener.LocalEndpoint, IPEndPoint).Port
        End Get
    End Property

    Private Sub Serve()
        Using tcp As TcpClient = Listener.AcceptTcpClient()
            Dim st As NetworkStream = tcp.GetStream()
            Dim rd As New StreamReader(st, Encoding.ASCII)
            Dim wr As New StreamWriter(st, Encoding.ASCII) With {.NewLine = vbCrLf, .AutoFlush = True}
            ' The server speaks first in SMTP, so the greeting goes out before any line is read.
            wr.WriteLine("220 localhost ESMTP")
            Do
                Dim line As String = rd.ReadLine()
                If line Is Nothing Then Exit Do
                SyncLock Lines : Lines.Add(line) : End SyncLock
                Dim cmd As String = line.ToUpperInvariant()
                If cmd.StartsWith("EHLO") Then
                    ' "250-" marks a continuation line, and the last line "250 " advertises AUTH
                    ' LOGIN.
                    wr.WriteLine("250-localhost" & vbCrLf & "250 AUTH LOGIN")
                ElseIf cmd.StartsWith("AUTH LOGIN") Then
                    ' For AUTH LOGIN, the client's next two lines are Base64. They are decoded as
                    ' UTF-8 and stored with USER= and PASS= prefixes.
                    wr.WriteLine("334 VXNlcm5hbWU6")
                    Lines.Add("USER=" & Encoding.UTF8.GetString(Convert.FromBase64String(rd.ReadLine())))
                    wr.WriteLine("334 UGFzc3dvcmQ6")
                    Lines.Add("PASS=" & Encoding.UTF8.GetString(Convert.FromBase64String(rd.ReadLine())))
                    wr.WriteLine("235 OK")
                ElseIf cmd.StartsWith("DATA") Then
                    wr.WriteLine("354 go ahead")
                    ' Message lines are stored until a lone "." or the end of the stream, and the
                    ' dot line itself is not kept.
                    Do
                        line = rd.ReadLine()
                        If line Is Nothing OrElse line = "." Then Exit Do
                        Lines.Add(line)
                    Loop
                    wr.WriteLine("250 queued")
                ElseIf cmd.StartsWith("QUIT") Then
                    wr.WriteLine("221 bye")
                    Exit Do
                Else
                    ' Any other command, such as MAIL FROM or RCPT TO, is accepted with 250 OK.
                    wr.WriteLine("250 OK")
                End If
            Loop
        End Using
        ' The listener stops after the one connection, so a second client cannot connect.
        Listener.Stop()
    End Sub
End Class
