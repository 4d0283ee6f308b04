Imports System.Net.Mail

' Against the mail servers of tools/mailsrv.sh (SMTP 127.0.0.1:2525, POP3 127.0.0.1:2110).
Public Class CommunicationTests
    Implements IDisposable

    ReadOnly Raised As New List(Of EventType)

    Public Sub New()
        MessageTests.UseAgreement()
        For Each user In {"user1", "user2"}
            Receive(user, 0)
        Next
        AddHandler Communication.MessageSent, AddressOf Record
        AddHandler Communication.MessageReceived, AddressOf Record
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        RemoveHandler Communication.MessageSent, AddressOf Record
        RemoveHandler Communication.MessageReceived, AddressOf Record
    End Sub

    Sub Record(ByVal sender As Object, ByVal e As MSH2EventArgs)
        Raised.Add(CType(sender, EventType))
    End Sub

    ''' <summary>Reads the mailbox of that user until it holds the expected number of messages, 10 s at most.</summary>
    Shared Function Receive(ByVal user As String, ByVal expected As Integer) As List(Of Message)
        DORRINOR.My.MySettings.Default.POP_Username = user
        DORRINOR.My.MySettings.Default.POP_Password = user.Replace("user", "secret")
        Dim messages As New List(Of Message)
        For i = 1 To 50
            Communication.Receive(TransportProtocol.SMTP, messages)
            If messages.Count >= expected Then Exit For
            Threading.Thread.Sleep(200)
        Next
        Return messages
    End Function

    <Fact>
    Public Sub MailedMessageArrivesInThePartnersMailbox()
        Dim sent = MessageTests.Prepared(2)
        Communication.Send(sent)
        Dim got = Receive("user2", 1).Single
        Assert.Equal({sent.MessageId, "it-11111", "user1@example.test", "user2@example.test"}, {got.MessageId, got.PartyIdFrom, got.AddressFrom, got.AddressTo})
        Assert.False(got.HasErrors, got.ErrorDescription)
        Assert.Equal(SchemaValidity.Valid, got.PayloadValidity)
        Assert.Equal({EventType.MessageSent_Success, EventType.MessageReceived_SchemaValid}, Raised.ToArray)
        Assert.Empty(Receive("user2", 0))
    End Sub

    <Fact>
    Public Sub ReceiptComesBackAndIsRecognised()
        Dim sent = MessageTests.Prepared(1)
        Communication.Send(sent)
        Dim got = Receive("user2", 1).Single
        DORRINOR.My.MySettings.Default.MyPartyID = "it-22222"
        DORRINOR.My.MySettings.Default.MyEmailAddress = "user2@example.test"
        Dim receipt As New Message
        Assert.True(receipt.PrepareReceiptMessage(got.PartyIdFrom, got.MessageId, got))
        Communication.Send(receipt)
        Dim ack = Receive("user1", 1).Single
        Assert.Equal(MessageType.Acknowledge, ack.Type)
        Assert.Equal(sent.MessageId, ack.RefToMessageId)
        Assert.Equal(EventType.AckReceived, Raised.Last)
    End Sub

    <Theory>
    <InlineData("boss@example.test", True)>
    <InlineData("someone@example.test", False)>
    Public Sub SimpleMailAttachmentIsSavedOnlyFromApprovedAddress(ByVal from As String, ByVal saved As Boolean)
        Dim s = DORRINOR.My.MySettings.Default
        s.SimpleMail_Enable = True
        s.SimpleMail_UseApprovedAddr = True
        s.SimpleMail_ApprovedAddresses = New Specialized.StringCollection From {"boss@example.test"}
        Dim folder As String = Path.Combine(MessageTests.Dir, s.SimpleMail_InboxFolder)
        If Directory.Exists(folder) Then Directory.Delete(folder, True)
        Using mail As New MailMessage(from, "user1@example.test", s.SimpleMail_Subject, "document attached"),
              client As New SmtpClient(s.SMTP_Host, s.SMTP_Port)
            mail.Attachments.Add(New Attachment(Path.Combine(MessageTests.Data, "order.xml")))
            client.Send(mail)
        End Using
        Threading.Thread.Sleep(1000)
        Assert.Empty(Receive("user1", 0))
        Assert.Equal(saved, File.Exists(Path.Combine(folder, "order.xml")))
        Assert.Equal(If(saved, {EventType.SimpleMailReceived}, New EventType() {}), Raised.ToArray)
    End Sub

    <Fact>
    Public Sub ForwardMailsACopy()
        Dim sent = MessageTests.Prepared(2)
        Communication.Forward("user2@example.test", sent)
        Assert.Equal(sent.MessageId, Receive("user2", 1).Single.MessageId)
        Assert.DoesNotContain(EventType.MessageSent_Success, Raised)
    End Sub

    <Fact>
    Public Sub SendToUnreachableServerThrows()
        Dim sent = MessageTests.Prepared(2)
        DORRINOR.My.MySettings.Default.SMTP_Port = 1
        Assert.ThrowsAny(Of Exception)(Sub() Communication.Send(sent))
        Assert.Empty(Raised)
    End Sub

    <Fact>
    Public Sub HttpTransportPostsTheEnvelopeToTheEndpoint()
        Dim url As String = "http://127.0.0.1:18080/ebms/"
        Dim doc As New XmlDocument
        doc.Load(Path.Combine(MessageTests.Dir, "CPA", "CPA_it-11111_it-22222_2020-01-01.xml"))
        doc.InnerXml = doc.InnerXml.Replace("<tp:TransportProtocol>SMTP</tp:TransportProtocol><tp:Endpoint uri=""user2@example.test""", "<tp:TransportProtocol>HTTP</tp:TransportProtocol><tp:Endpoint uri=""" & url & """")
        doc.Save(Path.Combine(MessageTests.Dir, "CPA", "CPA_it-11111_it-22222_2020-01-01.xml"))
        Dim sent = MessageTests.Prepared(2)
        Assert.Equal(url, sent.AddressTo)
        Using listener As New Net.HttpListener
            listener.Prefixes.Add(url)
            listener.Start()
            Dim sending = Threading.Tasks.Task.Run(Sub() Communication.Send(sent))
            Dim context = listener.GetContext()
            Assert.Equal("application/soap+xml; charset=utf-8", context.Request.ContentType)
            Assert.Equal(sent.SOAPMessage.OuterXml, New StreamReader(context.Request.InputStream).ReadToEnd)
            context.Response.Close()
            sending.Wait()
        End Using
    End Sub

End Class
