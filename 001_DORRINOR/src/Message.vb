Imports System.Xml
Imports SecurityModule

Namespace Global.SharedComponents

    ''' <summary>
    ''' An ebMS 3 message: a SOAP 1.2 envelope whose eb:Messaging header holds a user message (the
    ''' payload is the SOAP Body's content) or a receipt / error signal. Outbox files are named
    ''' &lt;receiver party ID&gt;_&lt;business state&gt;_&lt;any name&gt;.xml; business state 0 is the
    ''' first message of a process. The agreement (CPA) between the two parties gives service,
    ''' action, roles, transport, address, receipt and security.
    ''' </summary>
    Public Class Message

        Public Sub New()
        End Sub

        ''' <summary>A stored sent message (SentBox row ID), for resending.</summary>
        Public Sub New(ByVal number As Integer)
            Dim row As DataRow = DB.GetSentMessageRow(number)
            MessageNumber = number
            MessageId = row("messageId").ToString
            UniqueLocalId = Split(MessageId, "@")(0)
            Type = MessageType.UserMessage
            Direction = MessageDirection.Out
            PartyIdFrom = row("partyIdFrom").ToString
            PartyIdTo = row("partyIdTo").ToString
            AddressFrom = row("addressFrom").ToString
            AddressTo = row("addressTo").ToString
            ConversationId = row("conversationId").ToString
            RefToMessageId = row("refToMessageId").ToString
            BusinessState = CInt(row("businessState"))
            PayloadDescription = row("PayloadDescription").ToString
            Action = row("SOAPAction").ToString
            Service = row("EBMSService").ToString
            Transport = CType([Enum].Parse(GetType(TransportProtocol), row("transport").ToString), TransportProtocol)
            Filename = row("sourceFilename").ToString
            SOAPMessage = ToXml(row("SOAPMessage").ToString)
            SOAPPayload = ToXml(row("SOAPPayload").ToString)
        End Sub

        Public Sub PrepareMessageFromFile(ByVal file As String, ByVal sentboxId As Integer)
            MessageNumber = sentboxId
            PrepareMessageFromFile(file)
        End Sub

        ''' <summary>
        ''' Builds the user message for an Outbox file: receiver and business state from the file
        ''' name, payload from its content, the rest from the CPA. A message loaded with New(number)
        ''' keeps its message and conversation IDs.
        ''' </summary>
        Public Sub PrepareMessageFromFile(ByVal file As String)
            Filename = System.IO.Path.GetFileName(file)
            Dim nameParts() As String = Filename.Split("_"c)
            If nameParts.Length < 3 OrElse Not IsNumeric(nameParts(1)) Then
                Throw New Exception("File """ & Filename & """ is not named <receiver party ID>_<business state>_<name>.xml")
            End If
            Type = MessageType.UserMessage
            Direction = MessageDirection.Out
            PartyIdFrom = My.Settings.MyPartyID
            PartyIdTo = nameParts(0)
            BusinessState = CInt(nameParts(1))
            AddressFrom = My.Settings.MyEmailAddress
            SOAPPayload = New XmlDocument
            Using content As System.IO.Stream = System.IO.File.OpenRead(file)
                SOAPPayload.Load(content)
            End Using
            PayloadDescription = SOAPPayload.DocumentElement.LocalName
            If String.IsNullOrEmpty(MessageId) Then NewMessageId()
            If String.IsNullOrEmpty(ConversationId) Then ConversationId = Guid.NewGuid.ToString

            Dim agreement As CPA = LoadAgreement()
            SecurityLevel = agreement.SecurityLevel

            Dim userMessage As XmlElement = Add(NewEnvelope(), "UserMessage")
            AddMessageInfo(userMessage)
            Dim partyInfo As XmlElement = Add(userMessage, "PartyInfo")
            Dim partyFrom As XmlElement = Add(partyInfo, "From")
            Add(partyFrom, "PartyId", PartyIdFrom)
            Add(partyFrom, "Role", agreement.SenderRole)
            Dim partyTo As XmlElement = Add(partyInfo, "To")
            Add(partyTo, "PartyId", PartyIdTo)
            Add(partyTo, "Role", agreement.ReceiverRole)
            Dim collaboration As XmlElement = Add(userMessage, "CollaborationInfo")
            Add(collaboration, "Service", Service)
            Add(collaboration, "Action", Action)
            Add(collaboration, "ConversationId", ConversationId)
            Add(Add(userMessage, "MessageProperties"), "Property", CStr(BusinessState)).SetAttribute("name", "BusinessState")
            Add(Add(Add(userMessage, "PayloadInfo"), "PartInfo"), "Description", PayloadDescription).SetAttribute("xml:lang", "en")
            ' A PartInfo without href: the payload is the SOAP Body's content.
            SOAPMessage.SelectSingleNode("//S12:Body", Namespaces(SOAPMessage)).AppendChild(SOAPMessage.ImportNode(SOAPPayload.DocumentElement, True))

            ApplySecurity(agreement)
            If My.Settings.SaveTempFile Then SOAPMessage.Save(System.IO.Path.Combine(Application.StartupPath, "Temp", UniqueLocalId & ".xml"))
            If agreement.AckRequested Then DB.WaitForAck(MessageId, MessageNumber, agreement.Retries, agreement.RetryInterval)
        End Sub

        ''' <summary>
        ''' Builds the receipt of a received user message for its sender, partyId, on the transport
        ''' of the sender's default channel. Returns False, with nothing built, when the CPA asks no
        ''' receipt.
        ''' </summary>
        Public Function PrepareReceiptMessage(ByVal partyId As String, ByVal messageId As String, ByVal received As Message) As Boolean
            If Not received.AckRequested Then Return False
            Type = MessageType.Acknowledge
            Direction = MessageDirection.Out
            PartyIdFrom = My.Settings.MyPartyID
            PartyIdTo = partyId
            AddressFrom = My.Settings.MyEmailAddress
            RefToMessageId = messageId
            ConversationId = received.ConversationId
            NewMessageId()
            LoadAgreement()
            Dim signal As XmlElement = Add(NewEnvelope(), "SignalMessage")
            AddMessageInfo(signal)
            ' The receipt carries a copy of the received eb:UserMessage.
            Add(signal, "Receipt").AppendChild(SOAPMessage.ImportNode(received.SOAPMessage.SelectSingleNode("//eb:UserMessage", Namespaces(received.SOAPMessage)), True))
            Return True
        End Function

        ''' <summary>
        ''' Reads a received envelope: type, IDs, parties and, for a user message, the CPA's checks
        ''' (envelope and payload validity) after verifying / decrypting it as the CPA says. A
        ''' user message the CPA or the security refuses gets HasErrors and ErrorDescription.
        ''' </summary>
        Public Sub ParseSOAPMessage(ByVal envelope As XmlDocument)
            Direction = MessageDirection.In
            SOAPMessage = envelope
            MessageId = Text(envelope, "//eb:MessageInfo/eb:MessageId")
            RefToMessageId = Text(envelope, "//eb:MessageInfo/eb:RefToMessageId")
            UniqueLocalId = Split(MessageId, "@")(0)
            If envelope.SelectSingleNode("//eb:SignalMessage/eb:Receipt", Namespaces(envelope)) IsNot Nothing Then
                Type = MessageType.Acknowledge
            ElseIf envelope.SelectSingleNode("//eb:SignalMessage", Namespaces(envelope)) IsNot Nothing Then
                Type = MessageType.ErrorMessage
                HasErrors = True
                For Each e As XmlElement In envelope.SelectNodes("//eb:SignalMessage/eb:Error", Namespaces(envelope))
                    ErrorDescription &= e.GetAttribute("errorCode") & " " & e.GetAttribute("shortDescription") & ": " & e.InnerText & vbCrLf
                    If RefToMessageId = "" Then RefToMessageId = e.GetAttribute("refToMessageInError")
                Next
            Else
                Type = MessageType.UserMessage
                PartyIdFrom = Text(envelope, "//eb:PartyInfo/eb:From/eb:PartyId")
                PartyIdTo = Text(envelope, "//eb:PartyInfo/eb:To/eb:PartyId")
                Service = Text(envelope, "//eb:CollaborationInfo/eb:Service")
                Action = Text(envelope, "//eb:CollaborationInfo/eb:Action")
                ConversationId = Text(envelope, "//eb:CollaborationInfo/eb:ConversationId")
                BusinessState = CInt(Val(Text(envelope, "//eb:MessageProperties/eb:Property[@name='BusinessState']")))
                PayloadDescription = Text(envelope, "//eb:PartInfo/eb:Description")
                SOAPPayload = BodyContent()
                Try
                    Dim agreement As New CPA
                    agreement.Load(Me)
                    Transport = agreement.Transport
                    SecurityLevel = agreement.SecurityLevel
                    AckRequested = agreement.AckRequested
                    ApplySecurity(agreement)
                    If SecurityLevel = MessageSecurityLevel.PayloadEncrypted Or SecurityLevel = MessageSecurityLevel.Full Then
                        ' the payload is validated again, now in clear
                        SOAPPayload = BodyContent()
                        agreement.Load(Me)
                    End If
                Catch ex As Exception
                    HasErrors = True
                    ErrorDescription = ex.Message
                End Try
            End If
        End Sub

        ''' <summary>
        ''' Writes the payload of a received message as DORRINOR_&lt;sender party&gt;_&lt;InBox number&gt;.xml
        ''' into a folder under the program's folder (e.g. "\Inbox").
        ''' </summary>
        Public Sub SavePayloadToDisk(ByVal folder As String)
            MessageNumber = DB.GetReceivedMessageNumber(MessageId)
            Filename = InboxFilename()
            SOAPPayload.Save(Application.StartupPath & folder & "\" & Filename)
        End Sub

        ''' <summary>Writes the envelope, named as SavePayloadToDisk names the payload.</summary>
        Public Sub SaveSOAPMessageToDisk(ByVal folder As String)
            SOAPMessage.Save(Application.StartupPath & folder & "\" & InboxFilename())
        End Sub

        Private Function InboxFilename() As String
            Return "DORRINOR_" & PartyIdFrom & "_" & MessageNumber & ".xml"
        End Function

        Public Property MessageId As String
        Public Property MessageNumber As Integer
        Public Property UniqueLocalId As String
        Public Property Type As MessageType
        Public Property Direction As MessageDirection
        Public Property PartyIdFrom As String
        Public Property PartyIdTo As String
        Public Property AddressFrom As String
        Public Property AddressTo As String
        Public Property ConversationId As String
        Public Property RefToMessageId As String
        Public Property BusinessState As Integer
        Public Property PayloadDescription As String
        Public Property Filename As String
        Public Property SOAPMessage As XmlDocument
        Public Property SOAPPayload As XmlDocument
        Public Property PayloadValidity As SchemaValidity
        Public Property EnvelopeValidity As SchemaValidity
        Public Property Discarded As Boolean
        Public Property HasErrors As Boolean
        Public Property ErrorDescription As String
        ' taken from the CPA when the message is prepared or parsed; stored by DB
        Public Property Service As String
        Public Property Action As String
        Public Property Transport As TransportProtocol
        Public Property SecurityLevel As MessageSecurityLevel
        ''' <summary>For a received user message: the CPA asks a receipt for it.</summary>
        Public Property AckRequested As Boolean

        Private Sub NewMessageId()
            UniqueLocalId = Guid.NewGuid.ToString
            MessageId = UniqueLocalId & "@" & My.Settings.MyPartyID
        End Sub

        Private Function LoadAgreement() As CPA
            Dim agreement As New CPA
            agreement.Load(Me)
            Service = agreement.Service
            Action = agreement.Action
            Transport = agreement.Transport
            AddressTo = agreement.ReceiverAddress
            Return agreement
        End Function

        ''' <summary>
        ''' Outgoing: sign with the own certificate and / or encrypt for the partner's. Incoming:
        ''' decrypt with the own certificate and / or verify with the partner's. The sender's
        ''' certificate signs, the receiver's encrypts. The CPA names the certificates, so no chain
        ''' check is made.
        ''' </summary>
        Private Sub ApplySecurity(ByVal agreement As CPA)
            If SecurityLevel = MessageSecurityLevel.SSLOnly Then Return
            If Direction = MessageDirection.Out Then
                Dim own = SecureMessage.FindYourCertByBase64String(agreement.SenderCertificate)
                Dim partner = SecureMessage.FindPartnerCertByBase64String(agreement.ReceiverCertificate)
                Select Case SecurityLevel
                    Case MessageSecurityLevel.PayloadSigned : SecureMessage.Sign(SOAPMessage, own, False)
                    Case MessageSecurityLevel.PayloadEncrypted : SecureMessage.Encrypt(SOAPMessage, partner)
                    Case MessageSecurityLevel.Full : SecureMessage.SignAndEncrypt(SOAPMessage, own, False, partner)
                End Select
            Else
                Dim partner = SecureMessage.FindPartnerCertByBase64String(agreement.SenderCertificate)
                Dim own = SecureMessage.FindYourCertByBase64String(agreement.ReceiverCertificate)
                Select Case SecurityLevel
                    Case MessageSecurityLevel.PayloadSigned : SecureMessage.Verify(SOAPMessage, partner, False)
                    Case MessageSecurityLevel.PayloadEncrypted : SecureMessage.Decrypt(SOAPMessage, own)
                    Case MessageSecurityLevel.Full : SecureMessage.DecryptAndVerify(SOAPMessage, partner, False, own)
                End Select
            End If
        End Sub

        ''' <summary>A new envelope in SOAPMessage; returns its eb:Messaging header.</summary>
        Private Function NewEnvelope() As XmlElement
            ' Whitespace is kept as it is, so a signature still matches the envelope once sent.
            SOAPMessage = New XmlDocument With {.PreserveWhitespace = True}
            Dim envelope As XmlElement = SOAPMessage.AppendChild(SOAPMessage.CreateElement("S12", "Envelope", My.Settings.NS_SOAP))
            envelope.SetAttribute("xmlns:eb", My.Settings.NS_eb)
            Dim schemaLocation As XmlAttribute = SOAPMessage.CreateAttribute("xsi", "schemaLocation", My.Settings.NS_xsi)
            schemaLocation.Value = My.Settings.NS_SOAP & " soap-envelope.xsd"
            envelope.Attributes.Append(schemaLocation)
            Dim messaging As XmlElement = envelope.AppendChild(SOAPMessage.CreateElement("S12", "Header", My.Settings.NS_SOAP)).AppendChild(SOAPMessage.CreateElement("eb", "Messaging", My.Settings.NS_eb))
            messaging.SetAttribute("mustUnderstand", My.Settings.NS_SOAP, "true")
            envelope.AppendChild(SOAPMessage.CreateElement("S12", "Body", My.Settings.NS_SOAP))
            Return messaging
        End Function

        Private Sub AddMessageInfo(ByVal parent As XmlElement)
            Dim info As XmlElement = Add(parent, "MessageInfo")
            Add(info, "Timestamp", DateToISO8601(Now))
            Add(info, "MessageId", MessageId)
            If Not String.IsNullOrEmpty(RefToMessageId) Then Add(info, "RefToMessageId", RefToMessageId)
        End Sub

        Private Function Add(ByVal parent As XmlElement, ByVal name As String, Optional ByVal value As String = Nothing) As XmlElement
            Dim element As XmlElement = parent.AppendChild(SOAPMessage.CreateElement("eb", name, My.Settings.NS_eb))
            If value IsNot Nothing Then element.InnerText = value
            Return element
        End Function

        ''' <summary>The SOAP Body's content as a document of its own.</summary>
        Private Function BodyContent() As XmlDocument
            Dim payload As New XmlDocument
            Dim content As XmlNode = SOAPMessage.SelectSingleNode("//S12:Body/*", Namespaces(SOAPMessage))
            If content IsNot Nothing Then payload.AppendChild(payload.ImportNode(content, True))
            Return payload
        End Function

        Private Shared Function Namespaces(ByVal doc As XmlDocument) As XmlNamespaceManager
            Dim ns As New XmlNamespaceManager(doc.NameTable)
            ns.AddNamespace("S12", My.Settings.NS_SOAP)
            ns.AddNamespace("eb", My.Settings.NS_eb)
            Return ns
        End Function

        Private Shared Function Text(ByVal doc As XmlDocument, ByVal path As String) As String
            Dim node As XmlNode = doc.SelectSingleNode(path, Namespaces(doc))
            Return If(node Is Nothing, "", node.InnerText)
        End Function

        Private Shared Function ToXml(ByVal value As String) As XmlDocument
            If value = "" Then Return Nothing
            Dim doc As New XmlDocument With {.PreserveWhitespace = True}
            doc.LoadXml(value)
            Return doc
        End Function

    End Class

End Namespace
