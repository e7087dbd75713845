Imports System.IO
Imports System.Net
Imports System.Net.Sockets
Imports System.Text
Imports System.Xml
Imports Xunit

''' <summary>
''' メール送信プログラムの代替 (ABSendMail.exe) を mono で起動し、127.0.0.1 の小さな SMTP 応答役が受けた内容を見る。
''' XML は frmHome.MakeMailInfoFile が書く形（要素の順と有無、パスワードは CommonFunc.EzCrypt）で作る。
''' </summary>
Public Class ABSendMailTests

    ''' <summary>MakeMailInfoFile と同じ形の XML を書く（SMTP-AUTH、ユーザー・パスワードあり）</summary>
    Private Shared Function MakeMailInfoFile(dir As String, port As Integer, auth As String, user As String, pass As String) As String
        Dim xmlDoc As New XmlDocument()
        Dim xmlNode As XmlElement = xmlDoc.CreateElement("Config")
        xmlDoc.AppendChild(xmlDoc.CreateXmlDeclaration("1.0", Encoding.GetEncoding("utf-8").BodyName, Nothing))
        xmlDoc.AppendChild(xmlNode)
        Dim add = Sub(name As String, text As String)
                      Dim xmlNew As XmlElement = xmlDoc.CreateElement(name)
                      xmlNode.AppendChild(xmlNew)
                      xmlNew.AppendChild(xmlDoc.CreateTextNode(text))
                  End Sub
        add("logdir", dir)
        add("auth", auth)
        add("smtpserver", "127.0.0.1")
        add("smtpport", port.ToString())
        If auth = "1" Then
            add("smtpuser", user)
            Dim para(pass.Length - 1) As Byte
            CommonVB.CommonFunc.EzCrypt(pass, para(0))
            add("smtppassword", Encoding.ASCII.GetString(para).TrimEnd(New Char() {Chr(0)}))
            add("connect_protect", "0")
        End If
        add("from", "airback@example.com")
        add("to1", "user1@example.com")
        add("to2", "user2@example.com")
        add("subject", "Air Back 2 for PC からのテストメール")
        add("body", "本メールはAir Back 2 for PC からのテスト送信です。")
        Dim fileOut As String = Path.Combine(dir, "sendmail_" & Now.ToString("yyyyMMdd") & ".xml")
        xmlDoc.Save(fileOut)
        Return fileOut
    End Function

    ''' <summary>modCommon.SendMail と同じく XML のパスを引用符で囲んで渡し、終了コードを返す</summary>
    Private Shared Function RunSendMail(xmlPath As String) As Integer
        Dim exe As String = Path.Combine(Path.GetDirectoryName(GetType(ABSendMailTests).Assembly.Location), "ABSendMail.exe")
        Dim psi As New ProcessStartInfo("mono", """" & exe & """ """ & xmlPath & """") With {.UseShellExecute = False}
        Using p As Process = Process.Start(psi)
            Assert.True(p.WaitForExit(120000), "ABSendMail が終わらない")
            Return p.ExitCode
        End Using
    End Function

    <Fact>
    Public Sub SmtpAuthMailReachesServerWithDecryptedPassword()
        TestEnv.Init()
        Dim dir As String = TestEnv.NewDir("sendmail")
        Dim smtp As New SmtpResponder()
        Dim xmlPath As String = MakeMailInfoFile(dir, smtp.Port, "1", "abuser", "Pa$s!word9")

        Assert.Equal(0, RunSendMail(xmlPath))
        Assert.True(smtp.Done.Wait(10000))
        Assert.Contains("USER=abuser", smtp.Lines)
        Assert.Contains("PASS=Pa$s!word9", smtp.Lines)
        Assert.Contains(smtp.Lines, Function(l) l.StartsWith("MAIL FROM:<airback@example.com>"))
        Assert.Contains(smtp.Lines, Function(l) l.StartsWith("RCPT TO:<user1@example.com>"))
        Assert.Contains(smtp.Lines, Function(l) l.StartsWith("RCPT TO:<user2@example.com>"))
        Assert.Contains(smtp.Lines, Function(l) l.StartsWith("Subject:"))
        Assert.Contains(vbTab & "0" & vbTab, File.ReadAllText(Path.Combine(dir, "ABSendMail.log")))
    End Sub

    <Fact>
    Public Sub UnreachableServerGivesNonZeroExit()
        TestEnv.Init()
        Dim dir As String = TestEnv.NewDir("sendmail")
        ' 空いているポートを取って閉じる: そこには誰も待っていない
        Dim l As New TcpListener(IPAddress.Loopback, 0)
        l.Start()
        Dim port As Integer = CType(l.LocalEndpoint, IPEndPoint).Port
        l.Stop()

        Assert.NotEqual(0, RunSendMail(MakeMailInfoFile(dir, port, "0", "", "")))
    End Sub

End Class
