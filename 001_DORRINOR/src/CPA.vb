Imports System.Xml
Imports SharedComponents

''' <summary>
'''     This class has the special function of loading and returning the agreement
'''     of two partners taking part in a ebMS communication, based on the file provided
'''     by that partner and contained in the CPA folder of this program.
'''     Agreements are stored in the CPA folder according to the following naming convention:
'''     CPA_A_B_yyyy-mm-dd.xml where A and B are to parties sorted alphabetically and
'''     yyyy-mm-dd is a validity start date. When loading an agreement the list of all
'''     available agreements for the two parties are searched and the one with the closest
'''     start-date to the current date is selected.
''' </summary>
''' <remarks></remarks>
Public Class CPA

    ''' <summary>
    '''     Loads the agreement based on the partner id and the business state.
    '''     The business state is then used to retrieve data on the transport used for the
    '''     transmission of this message, the message packaging and the security of the message.
    '''     This information is then stored so that it can be easily retrieved by other classes.
    ''' </summary>
    ''' <remarks></remarks>

    Public Sub Load(ByRef message As Message)

        Dim senderChannel, cpaFileName, ackRequestedValue, retryIntervalValue, docExchangeId As String
        Dim cpaDoc As New XmlDocument
        Dim mshNSMgr As XmlNamespaceManager
        Dim retryCount As Integer
        Dim signed, encrypted As Boolean
        Dim startDate, endDate As Date
        Dim activityNodes As XmlNodeList
        Dim activityNode As XmlNode

        ' Initialization
        _senderID = message.PartyIdFrom
        _receiverID = message.PartyIdTo
        _securitylevel = MessageSecurityLevel.SSLOnly
        _transport = TransportProtocol.SMTP
        _senderAddress = Nothing
        _senderCertificate = Nothing
        _receiverAddress = Nothing
        _receiverCertificate = Nothing
        _messageParts = MessageParts.SignalOnly
        _ackRequested = False
        _retries = 0
        _retryInterval = ""

        Dim xsdErrors As String = ""

        ' The two IDs are put in the same order as in the file names. For sender "B" and receiver
        ' "A" the name starts "CPA_A_B_". String.Compare here is culture-sensitive.
        If String.Compare(SenderID, ReceiverID) < 0 Then
            cpaFileName = "CPA_" & SenderID & "_" & ReceiverID & "_0000-00-00.xml"
        Else
            cpaFileName = "CPA_" & ReceiverID & "_" & SenderID & "_0000-00-00.xml"
        End If

        For Each CPAFile As String In My.Computer.FileSystem.GetFiles(Application.StartupPath & "\CPA\")
            ' We only consider XML files
            If System.IO.Path.GetExtension(CPAFile).EndsWith(".xml") Then
                ' Careful! Ignore the path and extension to compare
                CPAFile = System.IO.Path.GetFileName(CPAFile)
                ' Do we have an agreement between this two partners?
                If Len(CPAFile) >= Len("0000-00-00.xml") AndAlso Left(CPAFile, Len(CPAFile) - Len("0000-00-00.xml")) = Left(cpaFileName, Len(CPAFile) - Len("0000-00-00.xml")) Then
                    ' Yes, is this agreement more recent? Note that CPA files must be date with the ISO 8601 convention
                    ' aka YYYY-MM-DD
                    If String.Compare(CPAFile, cpaFileName) > 0 Then
                        ' Yes, we will preferentially choose this agreement
                        cpaFileName = CPAFile
                    End If
                End If
            End If
        Next

        ' If no file matched, cpaFileName is still the "0000-00-00" placeholder name, and loading it fails
        ' with the "CPA not found" exception.
        Try
            cpaDoc.Load(Application.StartupPath & "\CPA\" & cpaFileName)
        Catch
            Throw New Exception("CPA not found, file """ & Application.StartupPath & "\CPA\" & cpaFileName & """ missing")
        End Try

        ' Setup the namespace manager
        mshNSMgr = New XmlNamespaceManager(cpaDoc.NameTable)
        mshNSMgr.AddNamespace("tp", My.Settings.NS_tp)
        mshNSMgr.AddNamespace("ds", My.Settings.NS_ds)

        ' Verify that the agreement is still valid
        Try
            ' A missing Start or End node, or text that CDate cannot parse, ends up in the "bad
            ' validity dates" exception.
            startDate = CDate(cpaDoc.SelectSingleNode("tp:CollaborationProtocolAgreement/tp:Start", mshNSMgr).InnerText)
            endDate = CDate(cpaDoc.SelectSingleNode("tp:CollaborationProtocolAgreement/tp:End", mshNSMgr).InnerText)
        Catch
            Throw New Exception("Error processing CPA file """ & Application.StartupPath & "\CPA\" & cpaFileName & """: bad CPA inner validity dates")
        End Try
        ' The agreement must have started and not yet ended at the current local time.
        If startDate > Now() Or endDate < Now() Then
            Throw New Exception("Error processing CPA file """ & Application.StartupPath & "\CPA\" & cpaFileName & """: CPA is not yet or no longer valid")
        End If

        senderChannel = ""
        ackRequestedValue = ""

        ' State 0 means no earlier exchange. The receiver's default channel and package are used
        ' instead of an action binding.
        If message.BusinessState = 0 Then
            Dim tchannel As String
            Dim tpackage As String
            Dim ttransport As String
            Dim tprotocol As String
            Dim tAddress As String

            ' This seems to be a first message in the bussiness process
            tchannel = cpaDoc.SelectSingleNode("//tp:PartyInfo[tp:PartyId='" & ReceiverID & "_party-1']/@defaultMshChannelId", mshNSMgr).Value
            tpackage = cpaDoc.SelectSingleNode("//tp:PartyInfo[tp:PartyId='" & ReceiverID & "_party-1']/@defaultMshPackageId", mshNSMgr).Value
            ttransport = cpaDoc.SelectSingleNode("//tp:PartyInfo[tp:PartyId='" & ReceiverID & "_party-1']/tp:DeliveryChannel[@channelId='" & tchannel & "']/@transportId", mshNSMgr).Value
            tprotocol = cpaDoc.SelectSingleNode("//tp:PartyInfo[tp:PartyId='" & ReceiverID & "_party-1']/tp:Transport[@transportId='" & ttransport & "']/tp:TransportReceiver/tp:TransportProtocol", mshNSMgr).InnerText
            tAddress = cpaDoc.SelectSingleNode("//tp:PartyInfo[tp:PartyId='" & ReceiverID & "_party-1']/tp:Transport[@transportId='" & ttransport & "']/tp:TransportReceiver/tp:Endpoint/@uri", mshNSMgr).Value

            ' Get the delivery channel
            senderChannel = cpaDoc.SelectSingleNode("//tp:PartyInfo[tp:PartyId='" & SenderID & "_party-1']/@defaultMshChannelId", mshNSMgr).Value

            ' Get the roles
            _receiverRole = cpaDoc.SelectSingleNode("//tp:PartyInfo[tp:PartyId='" & ReceiverID & "_party-1']/tp:CollaborationRole/tp:Role/@name", mshNSMgr).Value
            _senderRole = cpaDoc.SelectSingleNode("//tp:PartyInfo[tp:PartyId='" & SenderID & "_party-1']/tp:CollaborationRole/tp:Role/@name", mshNSMgr).Value

            ' Get the service
            _service = cpaDoc.SelectSingleNode("//tp:PartyInfo[tp:PartyId='" & SenderID & "_party-1']/tp:CollaborationRole/tp:ServiceBinding/tp:Service", mshNSMgr).InnerText
            ' Get the action
            _action = "standard"

            ' Get the package ID and the Schema/XSD references.
            Dim firstPartId, secondPartId, packagingSchema, messageSchema As String
            ' In the tp:SimplePart, the NamespaceSupported could be either the packaging or the message but since this
            ' is an eb:Mshsignal this is the packaging. The eb:Manifest is not relevant.
            firstPartId = cpaDoc.SelectSingleNode("//tp:Packaging[@id='" & tpackage & "']/tp:CompositeList/tp:Composite/tp:Constituent[1]/@idref", mshNSMgr).Value
            packagingSchema = cpaDoc.SelectSingleNode("//tp:SimplePart[@id='" & firstPartId & "']/tp:NamespaceSupported/@location", mshNSMgr).Value
            ' A missing second constituent makes SelectSingleNode return Nothing and .Value throw.
            ' That is how a package with no attachment is detected.
            Try
                ' Check for potential base64-encoded payload
                secondPartId = cpaDoc.SelectSingleNode("//tp:Packaging[@id='" & tpackage & "']/tp:CompositeList/tp:Composite/tp:Constituent[2]/@idref", mshNSMgr).Value
                messageSchema = cpaDoc.SelectSingleNode("//tp:SimplePart[@id='" & secondPartId & "']/tp:NamespaceSupported/@location", mshNSMgr).Value
                _messageParts = MessageParts.SignalAndAttachments
            Catch ex As Exception
                ' No base64-encoded attachment
                secondPartId = ""
                messageSchema = ""
            End Try
            ' If the second constituent was absent, _messageParts still holds its reset value, and
            ' a one-part package is treated as payload only.
            If _messageParts = MessageParts.SignalOnly Then _messageParts = MessageParts.PayloadOnly
            ' A missing ackRequested attribute leaves ackRequestedValue empty, so reliable messaging is not
            ' requested below.
            Try
                ' Try to get the confirmation if this is the DP filer sending the response and requesting an acknowledgment.
                ackRequestedValue = cpaDoc.SelectSingleNode("//tp:PartyInfo[tp:PartyId='" & ReceiverID & "_party-1']/tp:DeliveryChannel[@channelId='" & tchannel & "']/tp:MessagingCharacteristics/@ackRequested", mshNSMgr).Value
            Catch
                ' Eh, I guess not in any other case...
            End Try

            ' Only SMTP and HTTP are accepted. Any other value, or a missing element, stops the
            ' load.
            Select Case tprotocol
                Case "SMTP"
                    _transport = TransportProtocol.SMTP
                Case "HTTP"
                    _transport = TransportProtocol.HTTP
                Case Else
                    Throw New Exception("Error processing CPA file """ & Application.StartupPath & "\CPA\" & cpaFileName & """: element ""tp:TransportProtocol"" invalid or not found")
            End Select
            If _transport = TransportProtocol.SMTP Then
                ' IndexOf must be greater than 0, so an SMTP endpoint that starts with "@" or has
                ' no "@" is rejected. For HTTP, _receiverAddress is the endpoint URL.
                If tAddress.IndexOf("@") > 0 Then
                    _receiverAddress = tAddress
                Else
                    Throw New Exception("Error processing CPA file """ & Application.StartupPath & "\CPA\" & cpaFileName & """: attribute ""tp:Endpoint[@tp:Uri]"" invalid or not found")
                End If
            Else
                _receiverAddress = tAddress
            End If
        Else

            '
            ' We have a BusinessState that lets us retrieve the service. Therefore we can find the
            ' delivery channel of the action that sends the current message.
            '
            Dim bta, pkgId As String
            bta = ""
            Try
                activityNodes = cpaDoc.SelectNodes("//tp:PartyInfo[tp:PartyId='" & SenderID & "_party-1']//tp:CanSend/tp:ThisPartyActionBinding/tp:ActionContext2/@businessTransactionActivity", mshNSMgr)
                For Each activityNode In activityNodes
                    ' The first binding whose activity ends with "-" and the state is used. State
                    ' 3 matches "Submit-3" but not "Submit-13".
                    If activityNode.Value.EndsWith("-" & message.BusinessState) Then
                        bta = activityNode.Value
                        Exit For
                    End If
                Next
            Catch ex As Exception
                Throw New Exception("Error processing CPA file """ & Application.StartupPath & "\CPA\" & cpaFileName & """: no valid CanSend element found fot BusinessState = " & message.BusinessState)
            End Try
            ' No sender binding for this state is an error rather than a fallback to the default
            ' channel.
            If bta = "" Then Throw New Exception("Error processing CPA file """ & Application.StartupPath & "\CPA\" & cpaFileName & """: no valid CanSend element found fot BusinessState = " & message.BusinessState)
            ' senderChannel is the sender's delivery channel. It also selects the action below and the
            ' DocExchange for reliable messaging and security.
            senderChannel = cpaDoc.SelectSingleNode("//tp:PartyInfo[tp:PartyId='" & SenderID & "_party-1']//tp:CanSend/tp:ThisPartyActionBinding[tp:ActionContext2[@businessTransactionActivity='" & bta & "']]/tp:ChannelId", mshNSMgr).InnerText
            pkgId = cpaDoc.SelectSingleNode("//tp:PartyInfo[tp:PartyId='" & SenderID & "_party-1']//tp:CanSend/tp:ThisPartyActionBinding[tp:ActionContext2[@businessTransactionActivity='" & bta & "']]/@packageId", mshNSMgr).Value

            ' Get the roles
            _receiverRole = cpaDoc.SelectSingleNode("//tp:PartyInfo[tp:PartyId='" & ReceiverID & "_party-1']/tp:CollaborationRole/tp:Role/@name", mshNSMgr).Value
            _senderRole = cpaDoc.SelectSingleNode("//tp:PartyInfo[tp:PartyId='" & SenderID & "_party-1']/tp:CollaborationRole/tp:Role/@name", mshNSMgr).Value

            ' Get the service and action
            _service = cpaDoc.SelectSingleNode("//tp:PartyInfo[tp:PartyId='" & SenderID & "_party-1']/tp:CollaborationRole/tp:ServiceBinding/tp:Service", mshNSMgr).InnerText
            ' The action is the sender's CanSend binding on senderChannel. If more than one binding
            ' uses that channel, the first one in document order wins.
            _action = cpaDoc.SelectSingleNode("//tp:PartyInfo[tp:PartyId='" & SenderID & "_party-1']/tp:CollaborationRole/tp:ServiceBinding/tp:CanSend[tp:ThisPartyActionBinding/tp:ChannelId='" & senderChannel & "']/tp:ThisPartyActionBinding/@action", mshNSMgr).InnerText

            ' Find the package ID and the corresponding schema/xsd references
            Dim firstPartId, secondPartId, firstLocation, secondLocation, packagingSchema, messageSchema, warning As String
            packagingSchema = ""
            messageSchema = ""
            firstPartId = cpaDoc.SelectSingleNode("//tp:Packaging[@id='" & pkgId & "']/tp:CompositeList/tp:Composite/tp:Constituent[1]/@idref", mshNSMgr).Value
            firstLocation = cpaDoc.SelectSingleNode("//tp:SimplePart[@id='" & firstPartId & "']/tp:NamespaceSupported/@location", mshNSMgr).Value
            Try
                secondPartId = cpaDoc.SelectSingleNode("//tp:Packaging[@id='" & pkgId & "']/tp:CompositeList/tp:Composite/tp:Constituent[2]/@idref", mshNSMgr).Value
                secondLocation = cpaDoc.SelectSingleNode("//tp:SimplePart[@id='" & secondPartId & "']/tp:NamespaceSupported/@location", mshNSMgr).Value
                _messageParts = MessageParts.SignalAndAttachments
            Catch ex As Exception
                ' No base64-encoded attachment
                secondPartId = ""
                secondLocation = ""
            End Try
            ' With only one constituent, its location is taken as the message schema.
            If _messageParts = MessageParts.SignalOnly Then
                _messageParts = MessageParts.PayloadOnly
                packagingSchema = ""
                messageSchema = firstLocation
            End If
            ' Of the two constituents, the one whose location equals the ebMS namespace setting is
            ' the packaging, and the other is the message schema. If neither matches, the payload
            ' is validated against an empty schema reference and a warning is logged.
            If _messageParts = MessageParts.SignalAndAttachments Then
                If firstLocation = My.Settings.NS_eb Then
                    ' The package is actually the eb
                    packagingSchema = firstLocation
                    messageSchema = secondLocation
                ElseIf secondLocation = My.Settings.NS_eb Then
                    ' The package is actually the eb
                    packagingSchema = secondLocation
                    messageSchema = firstLocation
                Else
                    ' Couldn't find the eb one... Odd. Might not even be a valid attachment...
                    packagingSchema = ""
                    messageSchema = ""
                    Logger.AddEntry(LogEntryType.SystemWarning, "ebMS namespace is inconsistent between CPA (" & cpaFileName & ") and settings")
                End If
            End If

            ' A payload that fails validation is only marked Invalid and logged. Processing goes
            ' on.
            If Utilities.ValidateXmlDocument(message.SOAPPayload, messageSchema, xsdErrors) = True Then
                message.PayloadValidity = SchemaValidity.Valid
            Else
                message.PayloadValidity = SchemaValidity.Invalid
                If message.Direction = MessageDirection.Out Then
                    warning = "WARNING: the message you are sending "
                Else
                    warning = "WARNING: the message received "
                End If
                warning &= "is not valid against schema (ID: " & message.MessageId & ")"
                Logger.AddEntry(LogEntryType.SystemWarning, warning)
            End If

            bta = ""
            Try
                ' The receiver's CanReceive binding for the same state decides the channel, and
                ' from it the transport and address.
                activityNodes = cpaDoc.SelectNodes("//tp:PartyInfo[tp:PartyId='" & ReceiverID & "_party-1']//tp:CanReceive/tp:ThisPartyActionBinding/tp:ActionContext2/@businessTransactionActivity", mshNSMgr)
                For Each activityNode In activityNodes
                    If activityNode.Value.EndsWith("-" & message.BusinessState) Then
                        bta = activityNode.Value
                        Exit For
                    End If
                Next
            Catch ex As Exception
                Throw New Exception("Error processing CPA file """ & Application.StartupPath & "\CPA\" & cpaFileName & """: no valid CanSend element found fot BusinessState = " & message.BusinessState)
            End Try
            If bta = "" Then Throw New Exception("Error processing CPA file """ & Application.StartupPath & "\CPA\" & cpaFileName & """: no valid CanSend element found fot BusinessState = " & message.BusinessState)

            Dim pchannel As String
            Dim ptransport As String
            Dim pprotocol As String
            Dim paddress As String

            pchannel = cpaDoc.SelectSingleNode("//tp:PartyInfo[tp:PartyId='" & ReceiverID & "_party-1']//tp:CanReceive/tp:ThisPartyActionBinding[tp:ActionContext2[@businessTransactionActivity='" & bta & "']]/tp:ChannelId", mshNSMgr).InnerText
            ptransport = cpaDoc.SelectSingleNode("//tp:PartyInfo[tp:PartyId='" & ReceiverID & "_party-1']/tp:DeliveryChannel[@channelId='" & pchannel & "']/@transportId", mshNSMgr).Value
            pprotocol = cpaDoc.SelectSingleNode("//tp:PartyInfo[tp:PartyId='" & ReceiverID & "_party-1']/tp:Transport[@transportId='" & ptransport & "']/tp:TransportReceiver/tp:TransportProtocol", mshNSMgr).InnerText
            paddress = cpaDoc.SelectSingleNode("//tp:PartyInfo[tp:PartyId='" & ReceiverID & "_party-1']/tp:Transport[@transportId='" & ptransport & "']/tp:TransportReceiver/tp:Endpoint/@uri", mshNSMgr).Value

            Try
                ' Try to get the confirmation on the reply of a previous message
                ackRequestedValue = cpaDoc.SelectSingleNode("//tp:PartyInfo[tp:PartyId='" & ReceiverID & "_party-1']/tp:DeliveryChannel[@channelId='" & pchannel & "']/tp:MessagingCharacteristics/@ackRequested", mshNSMgr).Value
            Catch
                ' Eh, I guess not in any other case...
            End Try

            Select Case pprotocol
                Case "SMTP"
                    _transport = TransportProtocol.SMTP
                Case "HTTP"
                    _transport = TransportProtocol.HTTP
                Case Else
                    Throw New Exception("Error processing CPA file """ & Application.StartupPath & "\CPA\" & cpaFileName & """: element ""tp:TransportProtocol"" invalid or not found")
            End Select
            If _transport = TransportProtocol.SMTP Then
                ' Same rule as the first-message branch.
                If paddress.IndexOf("@") > 0 Then
                    _receiverAddress = paddress
                Else
                    Throw New Exception("Error processing CPA file """ & Application.StartupPath & "\CPA\" & cpaFileName & """: attribute ""tp:Endpoint[@uri]"" invalid or not found")
                End If
            Else
                _receiverAddress = paddress
            End If

        End If

        '
        ' Get the schemas
        '
        If message.Direction = MessageDirection.In Then
            Dim envSchema As String
            Dim warning As String
            mshNSMgr.AddNamespace("SOAP", My.Settings.NS_SOAP)
            mshNSMgr.AddNamespace("S12", My.Settings.NS_SOAP)
            mshNSMgr.AddNamespace("xsi", My.Settings.NS_xsi)
            ' An envelope without schemaLocation names no schema, and is found not valid.
            envSchema = Trim(message.SOAPMessage.SelectSingleNode("//SOAP:Envelope/@xsi:schemaLocation", mshNSMgr)?.Value)
            ' Since the envelope default namespace is needed here, and since it could
            ' be the SOAP default namespace (for MSH messages without payloads), the schemaLocation
            ' attribute is used and its first URN evaluated.
            If envSchema.IndexOf(vbNewLine) > 0 Then envSchema = Trim(Split(envSchema, vbNewLine)(1))
            message.EnvelopeValidity = SchemaValidity.NotTested
            xsdErrors = ""
            If Utilities.ValidateXmlDocument(message.SOAPMessage, envSchema, xsdErrors) = True Then
                message.EnvelopeValidity = SchemaValidity.Valid
            Else
                message.EnvelopeValidity = SchemaValidity.Invalid
                If message.Direction = MessageDirection.Out Then
                    warning = "WARNING: the envelope of the message you are sending "
                Else
                    warning = "WARNING: the envelope of the message received "
                End If
                warning &= "is not valid against schema (message ID: " & message.MessageId & ")"
                Logger.AddEntry(LogEntryType.SystemWarning, warning)
            End If
        End If

        ' Get the certificates
        If _messageParts = MessageParts.SignalAndAttachments Then
            ' Certificates are read only for signal-plus-attachment messages. Whitespace is
            ' stripped so the base64 text is one run. If the receiver's certificate is missing,
            ' the sender's certificate stays set, and no error is raised.
            Try
                _senderCertificate = cpaDoc.SelectSingleNode("//tp:PartyInfo[tp:PartyId='" & SenderID & "_party-1']/tp:Certificate/ds:KeyInfo/ds:X509Data/ds:X509Certificate", mshNSMgr).InnerXml.Replace(" ", "").Replace(vbTab, "").Replace(vbNewLine, "")
                _receiverCertificate = cpaDoc.SelectSingleNode("//tp:PartyInfo[tp:PartyId='" & ReceiverID & "_party-1']/tp:Certificate/ds:KeyInfo/ds:X509Data/ds:X509Certificate", mshNSMgr).InnerXml.Replace(" ", "").Replace(vbTab, "").Replace(vbNewLine, "")
            Catch
                ' is it really bad not to have a certificate if there is no encryption needed?
            End Try
        End If

        signed = False
        encrypted = False
        retryCount = 0
        retryIntervalValue = ""
        docExchangeId = ""

        ' Get the reliable message parameters, why these are in the DocExchange part and not the service binding is
        ' a mystery to me.
        If _messageParts = MessageParts.SignalAndAttachments Then
            ' docExchangeId stays empty outside this branch, so the security lookups below run only for
            ' signal-plus-attachment messages.
            docExchangeId = cpaDoc.SelectSingleNode("//tp:PartyInfo[tp:PartyId='" & SenderID & "_party-1']/tp:DeliveryChannel[@channelId='" & senderChannel & "']/@docExchangeId", mshNSMgr).Value
            ' The check is case-insensitive. Any value other than "always" leaves acknowledgement
            ' off.
            If ackRequestedValue.ToLower = "always" Then
                Try
                    ' Retries and interval are stored only after both are read. A non-integer
                    ' Retries or a missing node leaves them at their reset values with no
                    ' acknowledgement.
                    retryCount = CInt(cpaDoc.SelectSingleNode("//tp:PartyInfo[tp:PartyId='" & SenderID & "_party-1']/tp:DocExchange[@docExchangeId='" & docExchangeId & "']/tp:ebXMLSenderBinding/tp:ReliableMessaging/tp:Retries", mshNSMgr).InnerText)
                    retryIntervalValue = cpaDoc.SelectSingleNode("//tp:PartyInfo[tp:PartyId='" & SenderID & "_party-1']/tp:DocExchange[@docExchangeId='" & docExchangeId & "']/tp:ebXMLSenderBinding/tp:ReliableMessaging/tp:RetryInterval", mshNSMgr).InnerText
                    _ackRequested = True
                    _retries = retryCount
                    _retryInterval = retryIntervalValue
                Catch ex As Exception
                    _ackRequested = False
                End Try
            End If

            ' Get the security 
            ' Matching with regular expression didn't work...So, a try/catch then.

            Dim signingCertificateId, encryptionSecurityId As String
            signingCertificateId = ""
            Try
                ' Signing is inferred only from the presence of a signing certificate reference in
                ' the sender's DocExchange.
                signingCertificateId = cpaDoc.SelectSingleNode("//tp:PartyInfo[tp:PartyId='" & SenderID & "_party-1']/tp:DocExchange[@docExchangeId='" & docExchangeId & "']/tp:ebXMLSenderBinding/tp:SenderNonRepudiation/tp:SigningCertificateRef/@certId", mshNSMgr).Value
                signed = True
            Catch ex As Exception
                signed = False
            End Try
            encryptionSecurityId = ""
            Try
                ' Encryption is inferred only from the presence of an encryption details
                ' reference.
                encryptionSecurityId = cpaDoc.SelectSingleNode("//tp:PartyInfo[tp:PartyId='" & SenderID & "_party-1']/tp:DocExchange[@docExchangeId='" & docExchangeId & "']/tp:ebXMLSenderBinding/tp:SenderDigitalEnvelope/tp:EncryptionSecurityDetailsRef/@securityId", mshNSMgr).Value
                encrypted = True
            Catch ex As Exception
                encrypted = False
            End Try
        End If

        ' The two flags map to exactly one level. Messages that skipped the security lookups
        ' always get SSLOnly.
        If signed = False And encrypted = False Then _securitylevel = MessageSecurityLevel.SSLOnly
        If signed = False And encrypted = True Then _securitylevel = MessageSecurityLevel.PayloadEncrypted
        If signed = True And encrypted = False Then _securitylevel = MessageSecurityLevel.PayloadSigned
        If signed = True And encrypted = True Then _securitylevel = MessageSecurityLevel.Full

    End Sub

    Private _securitylevel As MessageSecurityLevel
    Private _transport As TransportProtocol

    Private _receiverAddress As String

    Private _receiverID As String
    Private _receiverCertificate As String
    Private _senderAddress As String
    Private _senderID As String
    Private _senderCertificate As String

    Private _ackRequested As Boolean
    Private _retries As Integer
    Private _retryInterval As String

    Private _service, _action, _senderRole, _receiverRole As String

    Private _messageParts As MessageParts

    ReadOnly Property MessageParts() As MessageParts
        Get
            Return _messageParts
        End Get
    End Property

    ReadOnly Property Service() As String
        Get
            Return _service
        End Get
    End Property

    ReadOnly Property Action() As String
        Get
            Return _action
        End Get
    End Property

    ReadOnly Property ReceiverRole() As String
        Get
            Return _receiverRole
        End Get
    End Property

    ReadOnly Property SenderRole() As String
        Get
            Return _senderRole
        End Get
    End Property

    ReadOnly Property Transport() As TransportProtocol
        Get
            Return _transport
        End Get
    End Property

    ReadOnly Property SecurityLevel() As MessageSecurityLevel
        Get
            Return _securitylevel
        End Get
    End Property
    ReadOnly Property ReceiverID() As String
        Get
            Return _receiverID
        End Get
    End Property
    ReadOnly Property ReceiverAddress() As String
        Get
            Return _receiverAddress
        End Get
    End Property
    ReadOnly Property ReceiverCertificate() As String
        Get
            Return _receiverCertificate
        End Get
    End Property
    ReadOnly Property SenderID() As String
        Get
            Return _senderID
        End Get
    End Property
    ReadOnly Property SenderAddress() As String
        Get
            Return _senderAddress
        End Get
    End Property
    ReadOnly Property SenderCertificate() As String
        Get
            Return _senderCertificate
        End Get
    End Property

    ReadOnly Property AckRequested() As Boolean
        Get
            Return _ackRequested
        End Get
    End Property

    ReadOnly Property Retries() As Integer
        Get
            Return _retries
        End Get
    End Property

    ReadOnly Property RetryInterval() As String
        Get
            Return _retryInterval
        End Get
    End Property

    ''' <summary>
    ''' This function performs a neat trick to return a list of all the partners
    ''' the current user is able to establish a link with, based on his party ID.
    ''' </summary>
    ''' <returns>An array containing the list of all ebMS partners.</returns>
    ''' <remarks></remarks>
    Public Shared Function GetPartyList() As ArrayList

        Dim parties() As String
        Dim partners As New ArrayList

        ReDim parties(1)

        ' This is a bit of a "fake" procedure, it actually looks for
        ' agreements files and extract the partner name in them to
        ' return the compiled list.

        For Each CPAFile As String In My.Computer.FileSystem.GetFiles(Application.StartupPath & "\CPA\")
            ' We only consider XML files
            If System.IO.Path.GetExtension(CPAFile).EndsWith(".xml") = True _
                        AndAlso CPAFile.IndexOf(My.Settings.MyPartyID) > 0 AndAlso System.IO.Path.GetFileName(CPAFile).Length >= 19 Then
                CPAFile = System.IO.Path.GetFileName(CPAFile)
                ' Skips "CPA_" (4 characters) and drops "_yyyy-mm-dd.xml" (15 characters), 19 in
                ' all. "CPA_A_B_yyyy-mm-dd.xml" (22 characters) gives "A_B".
                CPAFile = Mid(CPAFile, 5, CPAFile.Length - 19)
                ' Here's a trick to extract part names. We know that
                ' agreements will be named "CPA_partyname1_partyname2_yyyy-mm-dd.xml",
                ' so we can split the name just like I did and extract the2 parties.
                Try
                    ' Party IDs must not contain "_" or the split gives wrong names. A name with
                    ' no "_" throws on parties(1) and is silently skipped.
                    parties = CPAFile.Split("_"c)
                    ' Only agreements of the own party count: the other party is added, each once.
                    If parties(1) = My.Settings.MyPartyID And Not partners.Contains(parties(0)) Then partners.Add(parties(0))
                    If parties(0) = My.Settings.MyPartyID And Not partners.Contains(parties(1)) Then partners.Add(parties(1))
                Catch
                End Try
            End If
        Next

        Return partners

    End Function

    ''' <summary>
    ''' Returns every SMTP endpoint of the partner that contains "@" past its first character. It
    ''' uses the latest agreement by file name and rejects an expired one. The result is an empty
    ''' array when there are none.
    ''' </summary>
    Public Shared Function GetEmailAddresses(ByVal PartnerId As String) As String()

        Dim cpaFileName As String ' First file found
        Dim cpaDoc As XmlDocument ' Loaded File
        Dim mshNSMgr As XmlNamespaceManager
        Dim addresses As List(Of String)
        Dim startDate As Date, endDate As Date
        Dim endpoints As XmlNodeList
        Dim i As Integer

        addresses = New List(Of String)
        cpaDoc = New XmlDocument


        If String.Compare(My.Settings.MyPartyID, PartnerId) < 0 Then
            ' This starting name sorts below any real dated file name, so any matching agreement
            ' replaces it.
            cpaFileName = "CPA_" & My.Settings.MyPartyID & "_" & PartnerId & "_0000-00-00_0.xml"
        Else
            cpaFileName = "CPA_" & PartnerId & "_" & My.Settings.MyPartyID & "_0000-00-00_0.xml"
        End If

        For Each cpaFile As String In My.Computer.FileSystem.GetFiles(Application.StartupPath & "\CPA\")
            ' We only consider XML files
            If System.IO.Path.GetExtension(cpaFile).EndsWith(".xml") = True Then
                ' Careful! Ignore the path and extension to compare
                cpaFile = System.IO.Path.GetFileName(cpaFile)
                ' Do we have an agreement between this two partners?
                If Len(cpaFile) >= Len("0000-00-00.xml") AndAlso Left(cpaFile, Len(cpaFile) - Len("0000-00-00.xml")) = Left(cpaFileName, Len(cpaFile) - Len("0000-00-00.xml")) Then
                    ' Yes, is this agreement more recent? Note that CPA files must be date with the ISO 8601 convention
                    ' aka YYYY-MM-DD
                    If String.Compare(cpaFile, cpaFileName) > 0 Then
                        ' Yes, we will preferentially choose this agreement
                        cpaFileName = cpaFile
                    End If
                End If
            End If
        Next

        Try
            cpaDoc.Load(Application.StartupPath & "\CPA\" & cpaFileName)
        Catch
            Throw New Exception("CPA not found, file """ & Application.StartupPath & "\CPA\" & cpaFileName & """ missing")
        End Try

        ' Setup the namespace manager
        mshNSMgr = New XmlNamespaceManager(cpaDoc.NameTable)
        mshNSMgr.AddNamespace("tp", My.Settings.NS_tp)

        ' Verify that the agreement is still valid
        Try
            startDate = CDate(cpaDoc.SelectSingleNode("tp:CollaborationProtocolAgreement/tp:Start", mshNSMgr).InnerText)
            endDate = CDate(cpaDoc.SelectSingleNode("tp:CollaborationProtocolAgreement/tp:End", mshNSMgr).InnerText)
        Catch
            Throw New Exception("Error processing CPA file """ & Application.StartupPath & "\CPA\" & cpaFileName & """: bad CPA inner validity dates")
        End Try
        If startDate > Now() Or endDate < Now() Then
            Throw New Exception("Error processing CPA file """ & Application.StartupPath & "\CPA\" & cpaFileName & """: CPA is not yet or no longer valid")
        End If


        ' All of the partner's SMTP receivers are collected, not only the default channel's.
        endpoints = cpaDoc.SelectNodes("//tp:PartyInfo[tp:PartyId='" & PartnerId & "_party-1']//tp:TransportReceiver[tp:TransportProtocol='SMTP']/tp:Endpoint/@uri", mshNSMgr)

        For i = 0 To endpoints.Count - 1
            If endpoints.Item(i).Value.IndexOf("@") > 0 Then addresses.Add(endpoints.Item(i).Value)
        Next

        Return addresses.ToArray

    End Function

End Class
