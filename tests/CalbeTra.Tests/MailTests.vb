' Sends mail through C_MailClient against local endpoints: an SMTP server, an HTTP listener that
' plays EWS, and a proxy that catches the requests to Microsoft's sign-in service. MailServers is
' an xUnit class fixture that all tests in MailTests share, so each test's constructor first
' empties its queues. Each test gets its own temp directory for attachments and the .eml copy, and
' Dispose deletes it. Client registers a handler that records every OnEmailSended call in _events,
' which lets the tests count the result events of a send. Settings and Mail build a baseline that
' each test then changes.
Imports System.Buffers
Imports System.Collections.Concurrent
Imports System.IO
Imports System.Net
Imports System.Net.Http
Imports System.Net.Sockets
Imports System.Threading
Imports System.Xml.Linq
Imports CalbeTra
Imports SmtpServer
Imports SmtpServer.Storage
Imports Xunit

' A local SMTP server (SmtpServer package) that keeps what it gets, and a local HTTP proxy for the whole
' test process that only records the request line, so no path reaches an outside host.
Public Class MailServers
    Implements IDisposable

    ''' <summary>
    ''' Keeps each delivered message together with its envelope recipients, which include BCC
    ''' addresses that never appear in the headers.
    ''' </summary>
    Public Class Store
        Inherits MessageStore
        Public ReadOnly Mails As New ConcurrentQueue(Of (Envelope As String(), Message As MimeKit.MimeMessage))
        Public Overrides Function SaveAsync(context As ISessionContext, transaction As IMessageTransaction, buffer As ReadOnlySequence(Of Byte), cancellationToken As CancellationToken) As Task(Of Protocol.SmtpResponse)
            ' The buffer holds the raw message as received; copying it to an array lets MimeKit
            ' parse headers, body and attachments.
            Mails.Enqueue((transaction.To.Select(Function(m) m.User & "@" & m.Host).ToArray(), MimeKit.MimeMessage.Load(New MemoryStream(buffer.ToArray()))))
            ' Answering Ok makes the client count the delivery as successful.
            Return Task.FromResult(Protocol.SmtpResponse.Ok)
        End Function
    End Class

    ''' <summary>
    ''' Logins records "user:password" for each authentication attempt. ProxyRequests records the
    ''' first line of each proxied request.
    ''' </summary>
    Public ReadOnly Received As New Store, Logins As New ConcurrentQueue(Of String), ProxyRequests As New ConcurrentQueue(Of String)
    ''' <summary>
    ''' The port is chosen before the server is built, because the endpoint builder needs a fixed
    ''' port.
    ''' </summary>
    Public ReadOnly SmtpPort As Integer = FreePort()
    ''' <summary>
    ''' Port 0 lets the system choose the proxy port, which is read from LocalEndpoint after Start.
    ''' </summary>
    Private ReadOnly _cts As New CancellationTokenSource, _proxy As New TcpListener(IPAddress.Loopback, 0)

    Public Sub New()
        Dim options = New SmtpServerOptionsBuilder().ServerName("localhost").Endpoint(
            Sub(b) b.Endpoint(New IPEndPoint(IPAddress.Loopback, SmtpPort)).AllowUnsecureAuthentication(True)).Build()
        Dim services As New ComponentModel.ServiceProvider()
        services.Add(Received)
        ' Every login is recorded, but only the password that Settings supplies is accepted.
        services.Add(New Authentication.DelegatingUserAuthenticator(Function(u As String, p As String)
                                                                        Logins.Enqueue(u & ":" & p)
                                                                        Return p = "pass"
                                                                    End Function))
        ' The server runs until _cts is cancelled in Dispose. It is not awaited, so the
        ' constructor returns while the server keeps listening.
        Dim server = New SmtpServer.SmtpServer(options, services).StartAsync(_cts.Token)
        _proxy.Start()
        ' This sets the default proxy for the whole process, so HttpClient traffic that has no
        ' proxy of its own reaches this listener. BypassProxyOnLocal keeps local addresses off the
        ' proxy.
        HttpClient.DefaultProxy = New WebProxy("http://127.0.0.1:" & CType(_proxy.LocalEndpoint, IPEndPoint).Port) With {.BypassProxyOnLocal = True}
        Task.Run(Async Function()
                     While True
                         ' Only the request line is read, for example a CONNECT line for an HTTPS
                         ' target. The connection is then closed, so the caller's request fails
                         ' instead of going further.
                         Using c = Await _proxy.AcceptTcpClientAsync()
                             ProxyRequests.Enqueue(New StreamReader(c.GetStream()).ReadLine())
                         End Using
                     End While
                 End Function)
    End Sub

    ''' <summary>
    ''' Binding to port 0 makes the system assign an unused port, which is read and released. Tests
    ''' also use the result as a port that nothing listens on.
    ''' </summary>
    Public Shared Function FreePort() As Integer
        Dim l As New TcpListener(IPAddress.Loopback, 0)
        l.Start()
        FreePort = CType(l.LocalEndpoint, IPEndPoint).Port
        l.Stop()
    End Function

    Public Sub Dispose() Implements IDisposable.Dispose
        ' Cancelling stops the SMTP server, and stopping the listener makes the pending accept in
        ' the proxy loop fail.
        _cts.Cancel()
        _proxy.Stop()
    End Sub
End Class

Public Class MailTests
    Implements IClassFixture(Of MailServers), IDisposable

    Private ReadOnly _srv As MailServers
    Private ReadOnly _dir As String = Directory.CreateTempSubdirectory("calbetra").FullName
    Private ReadOnly _events As New List(Of (Sent As Boolean, Msg As String, Data As C_MailData))

    Public Sub New(servers As MailServers)
        _srv = servers
        ' The fixture outlives each test, so what earlier tests left in its queues is cleared
        ' here. xUnit runs the tests of one class one after another, so no other test fills the
        ' queues in the meantime.
        _srv.Received.Mails.Clear()
        _srv.Logins.Clear()
        _srv.ProxyRequests.Clear()
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        Directory.Delete(_dir, True)
    End Sub

    Private Function Settings(Optional smtp As Boolean = True) As C_MailConfigaration
        ' Points at the fixture's SMTP server with the credentials it accepts. The smtp argument
        ' sets UseSendClientSMTP, which the send tests treat as MailKit when True and
        ' System.Net.Mail when False.
        Return New C_MailConfigaration With {.SmtpHost = "127.0.0.1", .SmtpPort = _srv.SmtpPort, .UseSendClientSMTP = smtp,
            .UseUserCredentials = True, .SmtpUserName = "user", .SmtpPassword = "pass", .SmtpFrom = "sender@example.test"}
    End Function

    Private Function Attachment(name As String, kb As Integer) As String
        Attachment = Path.Combine(_dir, name)
        ' Fills the file with kb * 1024 copies of the letter A; for example, kb 3 gives 3072
        ' bytes.
        File.WriteAllBytes(Attachment, Enumerable.Repeat(CByte(65), kb * 1024).ToArray())
    End Function

    Private Function Mail() As C_MailData
        ' MailTo holds one valid address and one invalid entry, so the sends also check that
        ' invalid recipients are dropped instead of failing the mail. The CRLF in the body is
        ' expected back as <br>.
        Dim data As New C_MailData With {.MailTo = "to@example.test; no address", .MailCC = "cc@example.test", .MailBCC = "bcc@example.test",
            .MailSubject = "Bericht", .MailBody = "Zeile 1" & vbCrLf & "Zeile 2", .IsUrgent = True, .MailEmlFilePath = Path.Combine(_dir, "copy.eml")}
        data.AddAttachemnt(Attachment("report.txt", 1))
        Return data
    End Function

    Private Function Client(cfg As C_MailConfigaration, data As C_MailData) As C_MailClient
        Dim c As New C_MailClient(cfg, data)
        AddHandler c.OnEmailSended, Sub(d, sent, msg) _events.Add((sent, msg, d))
        Return c
    End Function

    ' C6 and C7: the same mail over MailKit and over System.Net.Mail reaches the server whole
    <Theory>
    <InlineData(True)>
    <InlineData(False)>
    Public Sub C6_C7_SendEmailOverSmtp(mailKit As Boolean)
        Dim c = Client(Settings(mailKit), Mail())
        ' The error message is passed as the assertion text, so a failed send shows why.
        Assert.True(c.SendEmail(), c.ErrorMessage)
        Dim m = Assert.Single(_srv.Received.Mails)
        ' Exactly one login with the configured credentials shows that the client authenticated
        ' once.
        Assert.Equal({"user:pass"}, _srv.Logins.ToArray())
        ' The envelope lists all three recipients, BCC included, while the headers checked next
        ' carry only To and Cc. Sorting makes the check independent of the send order.
        Assert.Equal({"bcc@example.test", "cc@example.test", "to@example.test"}, m.Envelope.OrderBy(Function(a) a).ToArray())
        Assert.Equal("to@example.test", m.Message.To.Mailboxes.Single().Address)
        Assert.Equal("cc@example.test", m.Message.Cc.Mailboxes.Single().Address)
        Assert.Equal("sender@example.test", m.Message.From.Mailboxes.Single().Address)
        Assert.Equal("Bericht", m.Message.Subject)
        Assert.Equal("Zeile 1<br>Zeile 2", m.Message.HtmlBody.Trim())
        Assert.Equal(MimeKit.MessagePriority.Urgent, m.Message.Priority)
        Dim att = Assert.Single(m.Message.Attachments.OfType(Of MimeKit.MimePart)())
        Assert.Equal("report.txt", att.FileName)
        Using ms As New MemoryStream
            att.Content.DecodeTo(ms)
            ' Decoding the transfer encoding must give back the 1024 bytes that Attachment wrote.
            Assert.Equal(1024, ms.Length)
        End Using
        ' Because MailEmlFilePath is set, a copy of the sent mail is written to disk.
        Assert.Contains("Subject: Bericht", File.ReadAllText(Path.Combine(_dir, "copy.eml")))
        Dim ev = Assert.Single(_events)
        Assert.True(ev.Sent)
        ' A successful send raises exactly one event, with an empty message.
        Assert.Equal("", ev.Msg)
    End Sub

    <Fact>
    Public Sub C6_ConnectFailureAndOAuth2FailureGiveFalseAndOneEvent()
        Dim cfg = Settings()
        ' A port just released by FreePort has no listener, so the connect fails.
        cfg.SmtpPort = MailServers.FreePort()
        Dim c = Client(cfg, Mail())
        Assert.False(c.SendEmail())
        Assert.StartsWith("MailKit-Connect Fehler", c.ErrorMessage)
        ' OAuth2 needs Microsoft's sign-in service: it fails here before anything is sent
        cfg = Settings()
        cfg.SendAuthType = C_MailConfigaration.AuthType.OAuth2
        cfg.AplicationClientId = Guid.NewGuid().ToString()
        cfg.AplicationTenantId = Guid.NewGuid().ToString()
        cfg.OAuthScopes = "https://outlook.office365.com/SMTP.Send"
        Dim sw = Diagnostics.Stopwatch.StartNew()
        c = Client(cfg, Mail())
        Assert.False(c.SendEmail())
        ' The bound checks that the failure comes quickly instead of waiting for a long timeout.
        Assert.True(sw.Elapsed.TotalSeconds < 30)
        Assert.StartsWith("MailKit-Authenticate Fehler", c.ErrorMessage)
        Assert.Contains("Mail - OAuth AcquireTokenByUsernamePassword", c.ErrorMessage)
        ' The recorded CONNECT line shows that the token request went through the proxy and no
        ' further.
        Assert.Contains("CONNECT login.microsoftonline.com:443 HTTP/1.1", _srv.ProxyRequests)
        Assert.Empty(_srv.Received.Mails)
        ' Two failed sends give two events, one each.
        Assert.Equal(2, _events.Count)
        Assert.All(_events, Sub(e) Assert.False(e.Sent))
    End Sub

    ' C8: EWS sends a CreateItem request to the service URL
    <Fact>
    Public Sub C8_SendEmailOverEws()
        Dim url = $"http://127.0.0.1:{MailServers.FreePort()}/EWS/Exchange.asmx"
        ' The answers drive two sends: the Success reply must make SendEmail return True, and the
        ' Error reply must make it return False.
        Dim body As String = Nothing, answers = {"Success", "Error"}
        Using listener As New HttpListener
            ' HttpListener prefixes must end with a slash.
            listener.Prefixes.Add(url & "/")
            listener.Start()
            Dim cfg = Settings(False)
            cfg.UseSendClientEWS = True
            ' For EWS the service URL goes into SmtpHost.
            cfg.SmtpHost = url
            Dim requests As New List(Of String)
            For Each answer In answers
                ' Each pass serves exactly one request, records its body and replies with a
                ' CreateItem response that carries the current ResponseClass.
                Dim serve As Action = Sub()
                                          Dim ctx = listener.GetContext()
                                          requests.Add(New StreamReader(ctx.Request.InputStream).ReadToEnd())
                                          Dim bytes = System.Text.Encoding.UTF8.GetBytes(
                                              "<s:Envelope xmlns:s='http://schemas.xmlsoap.org/soap/envelope/'><s:Body><m:CreateItemResponse xmlns:m='http://schemas.microsoft.com/exchange/services/2006/messages'><m:ResponseMessages>" &
                                              $"<m:CreateItemResponseMessage ResponseClass='{answer}'><m:MessageText>Mailbox full</m:MessageText><m:ResponseCode>ErrorQuotaExceeded</m:ResponseCode></m:CreateItemResponseMessage></m:ResponseMessages></m:CreateItemResponse></s:Body></s:Envelope>")
                                          ctx.Response.ContentType = "text/xml"
                                          ctx.Response.OutputStream.Write(bytes, 0, bytes.Length)
                                          ctx.Response.Close()
                                      End Sub
                ' The listener runs on another task because SendEmail waits for the reply.
                Dim served = Task.Run(serve)
                Assert.Equal(answer = "Success", Client(cfg, Mail()).SendEmail())
                ' The wait is capped at 5 seconds, so a send that never reaches the listener does
                ' not hang the test.
                served.Wait(5000)
            Next
            Dim t As XNamespace = "http://schemas.microsoft.com/exchange/services/2006/types"
            ' requests(0) is the request of the successful send, and it must contain exactly one
            ' Message element.
            Dim msg = XDocument.Parse(requests(0)).Descendants(t + "Message").Single()
            ' Message sits inside Items inside CreateItem, so its grandparent carries
            ' MessageDisposition.
            Assert.Equal("SendOnly", CStr(msg.Parent.Parent.Attribute("MessageDisposition")))
            Assert.Equal("Bericht", CStr(msg.Element(t + "Subject")))
            Assert.Equal("Zeile 1<br>Zeile 2", CStr(msg.Element(t + "Body")))
            Assert.Equal("High", CStr(msg.Element(t + "Importance")))
            ' Each recipient list holds only the valid address, so the invalid To entry is dropped
            ' for EWS as well.
            Assert.Equal({"to@example.test", "cc@example.test", "bcc@example.test"},
                         {"ToRecipients", "CcRecipients", "BccRecipients"}.Select(Function(n) msg.Element(t + n).Value).ToArray())
            Dim att = msg.Descendants(t + "FileAttachment").Single()
            Assert.Equal("report.txt", CStr(att.Element(t + "Name")))
            ' The Base64 content must decode back to the 1024 bytes of report.txt.
            Assert.Equal(1024, Convert.FromBase64String(CStr(att.Element(t + "Content"))).Length)
        End Using
        Assert.Equal({True, False}, _events.Select(Function(e) e.Sent).ToArray())
        ' For an Error reply, the event message holds the response code followed by the message
        ' text.
        Assert.Contains("ErrorQuotaExceeded Mailbox full", _events(1).Msg)
    End Sub

    ' C9: Graph needs a token from Microsoft's sign-in service; here the request ends at the local proxy
    <Fact>
    Public Sub C9_GraphWithoutTokenGivesFalseAndOneEvent()
        Dim cfg = Settings(False)
        cfg.UseSendClientGraph = True
        cfg.AplicationClientId = "client" : cfg.AplicationTenantId = "tenant" : cfg.AplicationSecret = "secret"
        Dim c = Client(cfg, Mail())
        Assert.False(c.SendEmail())
        ' The proxy closes the token request, so no token is obtained and the send stops before
        ' anything is sent.
        Assert.Equal("Graph-Token Fehler: Could not obtain access token", c.ErrorMessage)
        Dim ev = Assert.Single(_events)
        Assert.False(ev.Sent)
        Assert.Contains("CONNECT login.microsoftonline.com:443 HTTP/1.1", _srv.ProxyRequests)
        Assert.Empty(_srv.Received.Mails)
    End Sub

    ' C10: MaxEmailSize (MB) splits the attachments into numbered mails
    <Fact>
    Public Sub C10_MaxEmailSizeSplitsIntoNumberedMails()
        Dim data = Mail()
        ' Removing the default report.txt leaves only the files added below.
        data.MailAttachment.Clear()
        data.AddAttachemnt(Attachment("a.bin", 3))
        ' A missing file sits between the two real ones. The event data later lists only a.bin and
        ' b.bin, so files that do not exist are dropped.
        data.AddAttachemnt(Path.Combine(_dir, "missing.bin"))
        data.AddAttachemnt(Attachment("b.bin", 3))
        Dim c = Client(Settings(), data)
        c.MaxEmailSize = 0.005D ' 5 KB: 3 + 3 KB do not fit into one mail
        Assert.True(c.SendEmail(), c.ErrorMessage)
        Dim got = _srv.Received.Mails.ToArray()
        ' Each part gets "Mail n/m : " in front of the subject; sorting makes the check
        ' independent of arrival order.
        Assert.Equal({"Mail 1/2 : Bericht", "Mail 2/2 : Bericht"}, got.Select(Function(m) m.Message.Subject).OrderBy(Function(s) s).ToArray())
        ' Each part carries exactly one attachment, so the two 3 KB files were split one per mail.
        Assert.All(got, Sub(m) Assert.Single(m.Message.Attachments))
        Dim ev = Assert.Single(_events)
        ' Splitting into two mails still raises only one result event.
        Assert.True(ev.Sent)
        Assert.Equal({"a.bin", "b.bin"}, ev.Data.MailAttachment.Select(Function(f) Path.GetFileName(f)).ToArray())
        ' The numbered subjects go only to the parts; the caller's data keeps its subject.
        Assert.Equal("Bericht", data.MailSubject)
    End Sub

    ' C11: veto before sending, and settings or data that a mail cannot go without
    <Fact>
    Public Sub C11_VetoAndMissingSettingsOrDataSendNothing()
        Dim c = Client(Settings(), Mail())
        ' The handler gets allow by reference, and setting it to False cancels the send.
        AddHandler c.OnBeforeEmailSending, Sub(d As C_MailData, ByRef allow As Boolean) allow = False
        Assert.False(c.SendEmail())
        ' After a veto IsValid stays True, so the refusal is not counted as invalid data.
        Assert.True(c.IsValid)

        ' With neither settings nor data, SendEmail returns False rather than throwing.
        Assert.False(Client(Nothing, Nothing).SendEmail())
        c = Client(Nothing, Mail())
        Assert.False(c.SendEmail())
        Assert.Equal("Mail Einstellungen sind nicht vorhanden.", c.ErrorMessage)
        Dim cfg = Settings()
        cfg.SmtpHost = "" : cfg.SmtpPort = 0 : cfg.SmtpUserName = ""
        c = Client(cfg, Mail())
        Assert.False(c.SendEmail())
        ' Each failed check adds its own line, in the order host, port, user name.
        Assert.Equal({"SMTP Server fehlt.", "SMTP Port ist ungültig.", "Benutzername fehlt."}, c.ErrorMessage.Split(vbCrLf))
        Dim data = Mail()
        data.MailTo = "no address" : data.MailCC = "" : data.MailBCC = ""
        c = Client(Settings(), data)
        Assert.False(c.SendEmail())
        Assert.Equal("Kein gültiger Empfänger.", c.ErrorMessage)
        ' Validation failures raise no event on their own. ShowError then raises one carrying the
        ' current ErrorMessage.
        Assert.Empty(_events)
        c.ShowError()
        Assert.Equal("Kein gültiger Empfänger.", Assert.Single(_events).Msg)
        Assert.Empty(_srv.Received.Mails)
    End Sub

    <Fact>
    Public Sub C11_SettingsAndDataCheckWhatASendNeeds()
        Dim graph As New C_MailConfigaration With {.UseSendClientGraph = True, .AplicationClientId = "c", .AplicationTenantId = "t"}
        ' Graph settings without a secret fail, with two entries in ErrorList.
        Assert.False(graph.ValidData())
        Assert.Equal(2, graph.ErrorList.Count)
        Dim ews As New C_MailConfigaration With {.UseSendClientEWS = True, .SmtpHost = "mail.example.test"}
        ' EWS needs a full service URL in SmtpHost; a bare host name fails.
        Assert.False(ews.ValidData())
        ews.SmtpHost = "https://mail.example.test/EWS/Exchange.asmx"
        Assert.True(ews.ValidData())
        Dim oauth = Settings()
        oauth.SendAuthType = C_MailConfigaration.AuthType.OAuth2
        ' OAuth2 is refused while UseSendClientSMTP is set.
        Assert.False(oauth.ValidData())
        oauth.UseSendClientSMTP = False ' System.Net.Mail does no OAuth2
        Assert.True(oauth.ValidData())
        ' With IsBodyView set, a mail with only a BCC recipient fails; without it, the same mail
        ' passes.
        Assert.False(New C_MailData With {.MailBCC = "b@example.test", .IsBodyView = True}.ValidData())
        Assert.True(New C_MailData With {.MailBCC = "b@example.test"}.ValidData())
        Dim invalid As String = Nothing
        ' Commas and semicolons both separate addresses, and blanks and empty entries are skipped.
        ' The valid addresses are joined with ";", and the invalid one comes back in invalid.
        Assert.Equal("a@example.test;b@example.test", C_MailChecking.ValidEmailAddress(" a@example.test, x@ ;;b@example.test ", invalid))
        Assert.Equal("x@", invalid)
    End Sub

End Class
