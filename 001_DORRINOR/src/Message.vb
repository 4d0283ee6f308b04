' SKELETON (contract only) - to be replaced by the real implementation.
Imports System.Xml

Namespace Global.SharedComponents

    Public Class Message
        Public Sub New()
        End Sub
        ''' <summary>A stored sent message (SentBox row ID), for resending.</summary>
        Public Sub New(ByVal number As Integer)
            Throw New NotImplementedException()
        End Sub
        Public Sub PrepareMessageFromFile(ByVal file As String, ByVal sentboxId As Integer)
            Throw New NotImplementedException()
        End Sub
        Public Sub PrepareMessageFromFile(ByVal file As String)
            Throw New NotImplementedException()
        End Sub
        Public Function PrepareReceiptMessage(ByVal partyId As String, ByVal messageId As String, ByVal received As Message) As Boolean
            Throw New NotImplementedException()
        End Function
        Public Sub SavePayloadToDisk(ByVal folder As String)
            Throw New NotImplementedException()
        End Sub
        Public Sub SaveSOAPMessageToDisk(ByVal folder As String)
            Throw New NotImplementedException()
        End Sub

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
    End Class

End Namespace
