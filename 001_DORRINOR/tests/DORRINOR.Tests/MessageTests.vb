Imports System.Security.Cryptography.X509Certificates

' Messages between it-11111 (mailbox user1) and it-22222 (mailbox user2) under TestData\cpa.xml.
Public Class MessageTests

    ''' <summary>
    ''' Every folder the tests rebuild or read from (CPA, schemas, Outbox, Inbox) lives under this
    ''' directory, while Data is the source the fixtures are copied from.
    ''' </summary>
    Friend Shared ReadOnly Dir As String = System.Windows.Forms.Application.StartupPath
    ''' <summary>
    ''' Shared, not per instance, so the certificate stores are touched at most once per test
    ''' process even though the folders are rebuilt before every test.
    ''' </summary>
    Shared certificatesInstalled As Boolean
    Friend Shared ReadOnly Data As String = Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "TestData")

    ''' <summary>
    ''' xUnit builds a new instance for each test, so this resets settings and folders before each
    ''' one, undoing anything a previous test changed, such as MyPartyID being switched to it-22222.
    ''' </summary>
    Public Sub New()
        UseAgreement()
    End Sub

    ''' <summary>Settings as party it-11111; the test agreement alone in CPA\; the XSDs in schemas\.</summary>
    Friend Shared Sub UseAgreement()
        UseLocalServers()
        DORRINOR.My.MySettings.Default.MyPartyID = "it-11111"
        DORRINOR.My.MySettings.Default.SaveTempFile = False
        ' Each folder is deleted and recreated so nothing from an earlier test survives; a 2024
        ' agreement left by WriteNewerAgreement would otherwise win in every later test.
        For Each folder In {"CPA", "schemas", "Outbox", "Inbox"}
            If Directory.Exists(Path.Combine(Dir, folder)) Then Directory.Delete(Path.Combine(Dir, folder), True)
            Directory.CreateDirectory(Path.Combine(Dir, folder))
        Next
        ' The name follows CPA_<from>_<to>_<date>.xml; WriteNewerAgreement adds a second file with
        ' a later date in the same pattern.
        File.Copy(Path.Combine(Data, "cpa.xml"), Path.Combine(Dir, "CPA", "CPA_it-11111_it-22222_2020-01-01.xml"))
        File.Copy(Path.Combine(Data, "order.xsd"), Path.Combine(Dir, "schemas", "order.xsd"))
        File.Copy(Path.Combine(Data, "soap-envelope.xsd"), Path.Combine(Dir, "schemas", "soap-envelope.xsd"))
        ' Both parties' keys in the own store (My), their certificates in the partners' store.
        If certificatesInstalled Then Return
        certificatesInstalled = True
        For Each party In {"it-11111", "it-22222"}
            Dim pfx As String = Path.Combine(Data, party & ".pfx")
            ' Empty password and PersistKeySet, so the private key stays in the store after this
            ' object is gone and can later sign or decrypt.
            Dim cert As New X509Certificate2(pfx, "", X509KeyStorageFlags.PersistKeySet)
            ' Both parties go into both stores because one machine plays sender and receiver, so
            ' each side finds its own key and the partner's certificate.
            For Each name In {StoreName.My, StoreName.TrustedPeople}
                Dim store As New X509Store(name, StoreLocation.CurrentUser)
                store.Open(OpenFlags.ReadWrite)
                store.Add(cert)
                store.Close()
            Next
            ' Mono's store keeps no private key on Add; Mono's certmgr stores it where that store looks.
            If Type.GetType("Mono.Runtime") IsNot Nothing Then Process.Start("certmgr", "-importKey -c -p """" My """ & pfx & """").WaitForExit()
        Next
    End Sub

    ''' <summary>An Outbox file for it-22222 in the given business state with a TestData payload.</summary>
    Friend Shared Function Outbox(ByVal state As Integer, Optional ByVal payload As String = "order.xml") As String
        ' The name must be <receiver>_<state>_<name>.xml; for state 2 this gives
        ' "it-22222_2_order.xml", which the first test checks as the message's Filename.
        Dim file As String = Path.Combine(Dir, "Outbox", "it-22222_" & state & "_order.xml")
        ' Overwrite is on because a test may call this twice with the same state, as the resend
        ' test does.
        IO.File.Copy(Path.Combine(Data, payload), file, True)
        Return file
    End Function

    ''' <summary>
    ''' The message as it-11111 sends it; the state picks the agreement's handling, which the tests
    ''' show as 0 SSL only, 1 receipt requested, 2 signed, 3 encrypted, 4 full.
    ''' </summary>
    Friend Shared Function Prepared(ByVal state As Integer, Optional ByVal payload As String = "order.xml") As Message
        Dim m As New Message
        m.PrepareMessageFromFile(Outbox(state, payload))
        Return m
    End Function

    ''' <summary>The envelope as the other party reads it.</summary>
    Friend Shared Function Received(ByVal envelope As String) As Message
        ' Whitespace is kept so the signed and encrypted parts are read exactly as sent;
        ' reformatting them would change the signed bytes.
        Dim doc As New XmlDocument With {.PreserveWhitespace = True}
        doc.LoadXml(envelope)
        Dim m As New Message
        ' Problems found while parsing show up in HasErrors and ErrorDescription instead of as
        ' exceptions, which the signature and error-signal tests rely on.
        m.ParseSOAPMessage(doc)
        Return m
    End Function

    ''' <summary>A newer agreement (2024) with one value changed.</summary>
    Shared Sub WriteNewerAgreement(ByVal xpath As String, ByVal value As String)
        Dim doc As New XmlDocument
        doc.Load(Path.Combine(Data, "cpa.xml"))
        Dim ns As New XmlNamespaceManager(doc.NameTable)
        ns.AddNamespace("tp", "http://docs.oasis-open.org/ebxmlcppa/cppa-3.0")
        ' The XPath may select an attribute, as @uri does; setting InnerText then changes the
        ' attribute's value.
        doc.SelectSingleNode(xpath, ns).InnerText = value
        ' Saved beside the 2020 file under a later date, so both agreements exist for the same two
        ' parties.
        doc.Save(Path.Combine(Dir, "CPA", "CPA_it-11111_it-22222_2024-01-01.xml"))
    End Sub

    Shared Function Order() As Message
        ' Only parties and direction are set, which is all CPA.Load needs here to pick an
        ' agreement.
        Return New Message With {.PartyIdFrom = "it-11111", .PartyIdTo = "it-22222", .Direction = MessageDirection.Out}
    End Function

    <Fact>
    Public Sub OutboxFileBecomesUserMessageForThePartner()
        Dim m = Prepared(0)
        Assert.Equal({"it-11111", "it-22222", "user2@example.test", "urn:test:orders", "standard", "order"}, {m.PartyIdFrom, m.PartyIdTo, m.AddressTo, m.Service, m.Action, m.PayloadDescription})
        Assert.Equal(TransportProtocol.SMTP, m.Transport)
        Assert.Equal(MessageSecurityLevel.SSLOnly, m.SecurityLevel)
        Assert.Equal("it-22222_0_order.xml", m.Filename)
        Dim agreement As New CPA
        ' Load looks up the agreement from the message's parties; the values below come from
        ' TestData's cpa.xml.
        agreement.Load(m)
        Assert.True(agreement.AckRequested)
        Assert.Equal(3, agreement.Retries)
        Assert.Equal("PT30M", agreement.RetryInterval)
        Dim ns As New XmlNamespaceManager(m.SOAPMessage.NameTable)
        ns.AddNamespace("eb", "http://docs.oasis-open.org/ebxml-msg/ebms/v3.0/ns/core/200704/")
        ns.AddNamespace("S12", "http://www.w3.org/2003/05/soap-envelope")
        Assert.Equal("Seller", m.SOAPMessage.SelectSingleNode("/S12:Envelope/S12:Header/eb:Messaging/eb:UserMessage/eb:PartyInfo/eb:To/eb:Role", ns).InnerText)
        Assert.Equal(m.MessageId, m.SOAPMessage.SelectSingleNode("//eb:UserMessage/eb:MessageInfo/eb:MessageId", ns).InnerText)
        Assert.Equal("pencil", m.SOAPMessage.SelectSingleNode("/S12:Envelope/S12:Body", ns).InnerText)
        ' The envelope names its schema here; InvalidPayloadIsMarkedInvalid removes this attribute
        ' to get an envelope judged invalid.
        Assert.NotNull(m.SOAPMessage.DocumentElement.GetAttributeNode("schemaLocation", "http://www.w3.org/2001/XMLSchema-instance"))
    End Sub

    <Fact>
    Public Sub OutboxFileNameMustNameReceiverAndState()
        File.Copy(Path.Combine(Data, "order.xml"), Path.Combine(Dir, "Outbox", "order.xml"), True)
        Dim ex = Assert.ThrowsAny(Of Exception)(Sub() Call New Message().PrepareMessageFromFile(Path.Combine(Dir, "Outbox", "order.xml")))
        Assert.Contains("<receiver party ID>_<business state>_<name>.xml", ex.Message)
    End Sub

    <Fact>
    Public Sub LatestAgreementIsChosen()
        ' Only the newer file has user9, so seeing it proves the 2024 agreement was chosen over
        ' the 2020 one.
        WriteNewerAgreement("//tp:Endpoint[@uri='user2@example.test']/@uri", "user9@example.test")
        Dim agreement As New CPA
        agreement.Load(Order())
        Assert.Equal("user9@example.test", agreement.ReceiverAddress)
        Assert.Equal({"user9@example.test"}, CPA.GetEmailAddresses("it-22222"))
        ' Two agreement files exist for it-22222, yet the party appears once.
        Assert.Equal(New ArrayList From {"it-22222"}, CPA.GetPartyList())
    End Sub

    <Theory>
    <InlineData("//tp:End", "2021-01-01", "no longer valid")>
    <InlineData("//tp:Endpoint[@uri='user2@example.test']/@uri", "nobody", "Endpoint")>
    <InlineData("", "", "CPA not found")>
    Public Sub CpaLoadRefusesBadOrMissingAgreement(ByVal xpath As String, ByVal value As String, ByVal expected As String)
        ' Case one gives the newer agreement a past end date, and Load refuses it instead of
        ' falling back to the still valid 2020 file; case two points the endpoint at "nobody"; the
        ' empty case deletes the only agreement.
        If xpath = "" Then File.Delete(Path.Combine(Dir, "CPA", "CPA_it-11111_it-22222_2020-01-01.xml")) Else WriteNewerAgreement(xpath, value)
        Dim ex = Assert.ThrowsAny(Of Exception)(Sub() Call New CPA().Load(Order()))
        Assert.Contains(expected, ex.Message)
    End Sub

    <Theory>
    <InlineData(2, MessageSecurityLevel.PayloadSigned, "Signature")>
    <InlineData(3, MessageSecurityLevel.PayloadEncrypted, "EncryptedData")>
    <InlineData(4, MessageSecurityLevel.Full, "EncryptedData")>
    Public Sub SecuredMessageIsReadBackByThePartner(ByVal state As Integer, ByVal level As MessageSecurityLevel, ByVal securityElement As String)
        Dim sent = Prepared(state)
        Assert.Equal(level, sent.SecurityLevel)
        ' Exactly one Signature or EncryptedData element; with encryption the payload text
        ' "pencil" must appear nowhere, while signing leaves it readable.
        Assert.Equal(1, sent.SOAPMessage.GetElementsByTagName(securityElement).Count)
        If level <> MessageSecurityLevel.PayloadSigned Then Assert.DoesNotContain("pencil", sent.SOAPMessage.OuterXml)

        Dim got = Received(sent.SOAPMessage.OuterXml)
        Assert.False(got.HasErrors, got.ErrorDescription)
        Assert.Equal(MessageType.UserMessage, got.Type)
        Assert.Equal({sent.MessageId, sent.ConversationId, "it-11111", "it-22222", sent.Action}, {got.MessageId, got.ConversationId, got.PartyIdFrom, got.PartyIdTo, got.Action})
        Assert.Equal(state, got.BusinessState)
        Assert.Equal(level, got.SecurityLevel)
        Assert.Equal(SchemaValidity.Valid, got.EnvelopeValidity)
        Assert.Equal(SchemaValidity.Valid, got.PayloadValidity)
        ' The partner's decrypted or verified payload matches what was sent.
        Assert.Equal(sent.SOAPPayload.DocumentElement.OuterXml, got.SOAPPayload.DocumentElement.OuterXml)
    End Sub

    <Fact>
    Public Sub AlteredSignedMessageHasErrors()
        ' Changing signed text after signing must be caught as a signature error, reported through
        ' HasErrors.
        Dim got = Received(Prepared(2).SOAPMessage.OuterXml.Replace("pencil", "rubber"))
        Assert.True(got.HasErrors)
        Assert.Contains("signature", got.ErrorDescription.ToLower)
    End Sub

    <Fact>
    Public Sub InvalidPayloadIsMarkedInvalid()
        ' Payload and envelope are validated separately: a payload failing order.xsd leaves the
        ' envelope valid.
        Dim got = Received(Prepared(2, "order-invalid.xml").SOAPMessage.OuterXml)
        Assert.Equal(SchemaValidity.Invalid, got.PayloadValidity)
        Assert.Equal(SchemaValidity.Valid, got.EnvelopeValidity)
        ' an envelope that names no schema
        Dim bare = Received(Text.RegularExpressions.Regex.Replace(Prepared(0).SOAPMessage.OuterXml, " xsi:schemaLocation=""[^""]*""", ""))
        Assert.Equal(SchemaValidity.Invalid, bare.EnvelopeValidity)
    End Sub

    <Fact>
    Public Sub ReceiptRefersToTheReceivedMessage()
        Dim sent = Prepared(1)
        Dim got = Received(sent.SOAPMessage.OuterXml)
        Assert.True(got.AckRequested)
        ' The receipt is written as the receiver; the constructor restores it-11111 for the next
        ' test.
        DORRINOR.My.MySettings.Default.MyPartyID = "it-22222"
        Dim receipt As New Message
        ' Returns True because state 1's agreement asks for a receipt; the address comes from that
        ' agreement's mailbox for it-11111.
        Assert.True(receipt.PrepareReceiptMessage(got.PartyIdFrom, got.MessageId, got))
        Assert.Equal("user1@example.test", receipt.AddressTo)
        Dim ack = Received(receipt.SOAPMessage.OuterXml)
        Assert.Equal(MessageType.Acknowledge, ack.Type)
        ' The acknowledgement points back at the original message id, not the receipt's own id.
        Assert.Equal(sent.MessageId, ack.RefToMessageId)
    End Sub

    <Fact>
    Public Sub NoReceiptWhenTheAgreementAsksNone()
        Dim got = Received(Prepared(2).SOAPMessage.OuterXml)
        ' State 2's agreement asks for no receipt, so nothing is prepared and False comes back.
        Assert.False(New Message().PrepareReceiptMessage(got.PartyIdFrom, got.MessageId, got))
    End Sub

    <Fact>
    Public Sub ErrorSignalIsRecognised()
        Dim got = Received("<S12:Envelope xmlns:S12='http://www.w3.org/2003/05/soap-envelope' xmlns:eb='http://docs.oasis-open.org/ebxml-msg/ebms/v3.0/ns/core/200704/'><S12:Header><eb:Messaging><eb:SignalMessage>" &
            "<eb:MessageInfo><eb:Timestamp>2024-01-01T00:00:00Z</eb:Timestamp><eb:MessageId>e1@it-22222</eb:MessageId></eb:MessageInfo>" &
            "<eb:Error errorCode='EBMS:0004' severity='failure' shortDescription='Other' refToMessageInError='m1@it-11111'><eb:Description xml:lang='en'>unknown order</eb:Description></eb:Error>" &
            "</eb:SignalMessage></eb:Messaging></S12:Header><S12:Body/></S12:Envelope>")
        Assert.Equal(MessageType.ErrorMessage, got.Type)
        Assert.True(got.HasErrors)
        Assert.Equal("m1@it-11111", got.RefToMessageId)
        ' The description is built as "<errorCode> <shortDescription>: <Description>".
        Assert.Contains("EBMS:0004 Other: unknown order", got.ErrorDescription)
    End Sub

    <Fact>
    Public Sub ReceivedPayloadIsSavedUnderItsInboxNumber()
        Dim got = Received(Prepared(2).SOAPMessage.OuterXml)
        ' Stored first, because the saved file's name uses the number the database gives for this
        ' message id, as DORRINOR_<sender>_<number>.xml.
        DB.SaveMessage(got)
        got.SavePayloadToDisk("\Inbox")
        Assert.Equal("DORRINOR_it-11111_" & DB.GetReceivedMessageNumber(got.MessageId) & ".xml", got.Filename)
        Assert.Contains("pencil", File.ReadAllText(Path.Combine(Dir, "Inbox", got.Filename)))
    End Sub

    <Fact>
    Public Sub ResendKeepsTheStoredMessageId()
        ' A placeholder row reserves the sent-box number before the message exists, and the
        ' message is prepared and saved under that number.
        Dim id As Integer = DB.InsertSentboxPlaceholder()
        Dim sent As New Message
        sent.PrepareMessageFromFile(Outbox(2), id)
        DB.SaveMessage(sent, id)
        ' Built from the stored number, so preparing the same Outbox file again reuses the stored
        ' MessageId and ConversationId instead of making new ones.
        Dim again As New Message(id)
        again.PrepareMessageFromFile(Outbox(2))
        Assert.Equal({sent.MessageId, sent.ConversationId}, {again.MessageId, again.ConversationId})
        Assert.Equal(id, again.MessageNumber)
    End Sub

End Class
