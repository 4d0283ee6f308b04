' SKELETON (contract only) - to be replaced by the real implementation.
Imports System.Xml

Namespace Global.SharedComponents

    Public Class DB
        Public Shared Function InsertSentboxPlaceholder() As Integer
            Throw New NotImplementedException()
        End Function
        Public Shared Sub DeleteSentboxPlaceholder(ByVal id As Integer)
            Throw New NotImplementedException()
        End Sub
        ''' <summary>Fills the SentBox placeholder row id with the sent message.</summary>
        Public Shared Sub SaveMessage(ByVal m As Message, ByVal id As Integer)
            Throw New NotImplementedException()
        End Sub
        ''' <summary>Inserts a received message into InBox.</summary>
        Public Shared Sub SaveMessage(ByVal m As Message)
            Throw New NotImplementedException()
        End Sub
        ''' <summary>Called by Message when the CPA asks for an ack: a new wait for messageId, or, when one exists (a resend), one retry used and the wait restarted.</summary>
        Public Shared Sub WaitForAck(ByVal messageId As String, ByVal sentboxId As Integer, ByVal retries As Integer, ByVal retryInterval As String)
            Throw New NotImplementedException()
        End Sub
        ''' <summary>The SentBox row of a sent message, for New Message(number).</summary>
        Public Shared Function GetSentMessageRow(ByVal number As Integer) As DS_SentBox.SentBoxRow
            Throw New NotImplementedException()
        End Function
        Public Shared Sub RemoveWaitForAck(ByVal messageId As String)
            Throw New NotImplementedException()
        End Sub
        Public Shared Function ReceivedMessageExists(ByVal messageId As String) As Boolean
            Throw New NotImplementedException()
        End Function
        Public Shared Function GetReceivedMessageNumber(ByVal messageId As String) As Integer
            Throw New NotImplementedException()
        End Function
        Public Shared Sub SetAckSent(ByVal messageId As String)
            Throw New NotImplementedException()
        End Sub
        Public Shared Sub SetAckReceived(ByVal refToMessageId As String)
            Throw New NotImplementedException()
        End Sub
        Public Shared Sub SetErrorReceived(ByVal refToMessageId As String, ByVal errorDescription As String)
            Throw New NotImplementedException()
        End Sub
        Public Shared Function GetResendMessageList() As List(Of Integer)
            Throw New NotImplementedException()
        End Function
        Public Shared Function GetNeverReceivedAckMessageList() As List(Of Message)
            Throw New NotImplementedException()
        End Function
        Public Shared Sub NoMoreWaitForAck(ByVal messageId As String)
            Throw New NotImplementedException()
        End Sub
        Public Shared Function SaveMessageToFile(ByVal number As Integer, ByVal folder As String) As String
            Throw New NotImplementedException()
        End Function
        Public Shared Function GetSortedActionList(ByVal raisedEvent As EventType) As List(Of EventResponse)
            Throw New NotImplementedException()
        End Function
        Public Shared Function GetReceivedMessagePayload(ByVal number As String) As XmlDocument
            Throw New NotImplementedException()
        End Function
    End Class

End Namespace
