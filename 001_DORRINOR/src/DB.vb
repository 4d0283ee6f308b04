Imports System.Data.SqlClient
Imports System.Xml

Namespace Global.SharedComponents

    ''' <summary>
    ''' The program's database jobs on the InBox, SentBox, WaitForAck and EventConfig tables, on the
    ''' database named by the MSH2ConnectionString setting.
    ''' </summary>
    Public Class DB

        Public Shared Function InsertSentboxPlaceholder() As Integer
            Return CInt(Scalar("INSERT INTO SentBox DEFAULT VALUES; SELECT SCOPE_IDENTITY()"))
        End Function

        Public Shared Sub DeleteSentboxPlaceholder(ByVal id As Integer)
            Execute("DELETE FROM SentBox WHERE ID = @ID", "@ID", id)
        End Sub

        ''' <summary>Fills the SentBox placeholder row id with the sent message.</summary>
        Public Shared Sub SaveMessage(ByVal m As Message, ByVal id As Integer)
            Execute("UPDATE SentBox SET messageId = @messageId, addressFrom = @addressFrom, addressTo = @addressTo, partyIdFrom = @partyIdFrom, partyIdTo = @partyIdTo, " & _
                    "conversationId = @conversationId, refToMessageId = @refToMessageId, businessState = @businessState, PayloadDescription = @PayloadDescription, " & _
                    "SOAPAction = @SOAPAction, EBMSService = @EBMSService, SOAPMessage = @SOAPMessage, SOAPPayload = @SOAPPayload, transport = @transport, " & _
                    "signed = @signed, encrypted = @encrypted, sourceFilename = @sourceFilename WHERE ID = @ID", _
                    MessageParameters(m, "@sourceFilename", m.Filename, "@ID", id))
        End Sub

        ''' <summary>Inserts a received message into InBox.</summary>
        Public Shared Sub SaveMessage(ByVal m As Message)
            Dim id As Integer = CInt(Scalar("INSERT INTO InBox (messageID, addressFrom, addressTo, partyIdFrom, partyIdTo, conversationId, refToMessageId, businessState, " & _
                    "PayloadDescription, SOAPAction, EBMSService, SOAPMessage, SOAPPayload, transport, signed, encrypted) VALUES (@messageId, @addressFrom, @addressTo, " & _
                    "@partyIdFrom, @partyIdTo, @conversationId, @refToMessageId, @businessState, @PayloadDescription, @SOAPAction, @EBMSService, @SOAPMessage, " & _
                    "@SOAPPayload, @transport, @signed, @encrypted); SELECT SCOPE_IDENTITY()", MessageParameters(m)))
            ' the name of the file Message.SavePayloadToDisk writes into the Inbox folder
            Execute("UPDATE InBox SET sourceFilename = @sourceFilename WHERE ID = @ID", "@sourceFilename", "DORRINOR_" & m.PartyIdFrom & "_" & id & ".xml", "@ID", id)
            m.MessageNumber = id
        End Sub

        ''' <summary>Called by Message when the CPA asks for an ack: a new wait for messageId, or, when one exists (a resend), one retry used and the wait restarted.</summary>
        Public Shared Sub WaitForAck(ByVal messageId As String, ByVal sentboxId As Integer, ByVal retries As Integer, ByVal retryInterval As String)
            If Execute("UPDATE WaitForAck SET retriesLeft = retriesLeft - 1, lastSent = @lastSent WHERE messageId = @messageId", "@lastSent", Now, "@messageId", messageId) = 0 Then
                Execute("INSERT INTO WaitForAck (messageId, sentboxId, lastSent, retriesLeft, retryInterval) VALUES (@messageId, @sentboxId, @lastSent, @retriesLeft, @retryInterval)", _
                        "@messageId", messageId, "@sentboxId", sentboxId, "@lastSent", Now, "@retriesLeft", retries, "@retryInterval", retryInterval)
            End If
        End Sub

        ''' <summary>The SentBox row of a sent message, for New Message(number).</summary>
        Public Shared Function GetSentMessageRow(ByVal number As Integer) As DS_SentBox.SentBoxRow
            Dim table As New DS_SentBox.SentBoxDataTable
            Fill(table, "SELECT * FROM SentBox WHERE ID = @ID", "@ID", number)
            If table.Rows.Count = 0 Then Return Nothing
            Return CType(table.Rows(0), DS_SentBox.SentBoxRow)
        End Function

        Public Shared Sub RemoveWaitForAck(ByVal messageId As String)
            Execute("DELETE FROM WaitForAck WHERE messageId = @messageId", "@messageId", messageId)
        End Sub

        Public Shared Function ReceivedMessageExists(ByVal messageId As String) As Boolean
            Return CInt(Scalar("SELECT COUNT(*) FROM InBox WHERE messageID = @messageId", "@messageId", messageId)) > 0
        End Function

        Public Shared Function GetReceivedMessageNumber(ByVal messageId As String) As Integer
            Return CInt(Scalar("SELECT ID FROM InBox WHERE messageID = @messageId", "@messageId", messageId))
        End Function

        Public Shared Sub SetAckSent(ByVal messageId As String)
            Execute("UPDATE InBox SET ackSent = 1 WHERE messageID = @messageId", "@messageId", messageId)
        End Sub

        Public Shared Sub SetAckReceived(ByVal refToMessageId As String)
            Execute("UPDATE SentBox SET ackReceived = 1 WHERE messageId = @messageId", "@messageId", refToMessageId)
            RemoveWaitForAck(refToMessageId)
        End Sub

        Public Shared Sub SetErrorReceived(ByVal refToMessageId As String, ByVal errorDescription As String)
            Execute("UPDATE SentBox SET outHasErrors = 1, errorDescription = @errorDescription WHERE messageId = @messageId", _
                    "@errorDescription", errorDescription, "@messageId", refToMessageId)
        End Sub

        ''' <summary>The SentBox IDs of the messages whose ack wait expired and that have retries left.</summary>
        Public Shared Function GetResendMessageList() As List(Of Integer)
            Dim list As New List(Of Integer)
            For Each row As DataRow In ExpiredWaits()
                If CInt(row("retriesLeft")) > 0 Then list.Add(CInt(row("sentboxId")))
            Next
            Return list
        End Function

        ''' <summary>The messages whose ack wait expired with no retries left.</summary>
        Public Shared Function GetNeverReceivedAckMessageList() As List(Of Message)
            Dim list As New List(Of Message)
            For Each row As DataRow In ExpiredWaits()
                If CInt(row("retriesLeft")) = 0 Then list.Add(New Message(CInt(row("sentboxId"))))
            Next
            Return list
        End Function

        Public Shared Sub NoMoreWaitForAck(ByVal messageId As String)
            RemoveWaitForAck(messageId)
        End Sub

        ''' <summary>
        ''' Writes the stored payload of SentBox row number into the folder under the program's folder
        ''' and returns the file name; "" when the SentBox row or its ack wait is missing or they name
        ''' different messages.
        ''' </summary>
        Public Shared Function SaveMessageToFile(ByVal number As Integer, ByVal folder As String) As String
            Dim row As DS_SentBox.SentBoxRow = GetSentMessageRow(number)
            If row Is Nothing Then Return ""
            Dim waitMessageId As Object = Scalar("SELECT messageId FROM WaitForAck WHERE sentboxId = @sentboxId", "@sentboxId", number)
            If waitMessageId Is Nothing OrElse CStr(waitMessageId) <> row.messageId Then Return ""
            My.Computer.FileSystem.WriteAllText(Application.StartupPath & "\" & folder & "\" & row.sourceFilename, row.SOAPPayload, False)
            Return row.sourceFilename
        End Function

        ''' <summary>The configured actions of an event and of AnyEvent, ordered by name.</summary>
        Public Shared Function GetSortedActionList(ByVal raisedEvent As EventType) As List(Of EventResponse)
            Dim list As New List(Of EventResponse)
            Dim adapter As New DS_EventConfigTableAdapters.EventConfigTableAdapter
            For Each row As DS_EventConfig.EventConfigRow In adapter.GetSortedActionList(raisedEvent.ToString)
                list.Add(New EventResponse(row.Enabled, row.Name, CType([Enum].Parse(GetType(EventType), row.EventType), EventType), _
                                           CType([Enum].Parse(GetType(ActionType), row.ActionType), ActionType), row.MainArgument, row.OtherArguments))
            Next
            Return list
        End Function

        Public Shared Function GetReceivedMessagePayload(ByVal number As String) As XmlDocument
            Dim payload As New XmlDocument
            payload.LoadXml(CStr(Scalar("SELECT SOAPPayload FROM InBox WHERE ID = @ID", "@ID", CInt(number))))
            Return payload
        End Function

        ' the ack waits whose RetryInterval (an xs:duration such as PT30M) has passed since the last send
        Private Shared Function ExpiredWaits() As List(Of DataRow)
            Dim expired As New List(Of DataRow)
            For Each row As DataRow In Fill(New DataTable, "SELECT sentboxId, lastSent, retriesLeft, retryInterval FROM WaitForAck").Rows
                If CDate(row("lastSent")).Add(XmlConvert.ToTimeSpan(CStr(row("retryInterval")))) < Now Then expired.Add(row)
            Next
            Return expired
        End Function

        ' the values a stored message keeps in both InBox and SentBox, followed by the given name/value pairs
        Private Shared Function MessageParameters(ByVal m As Message, ByVal ParamArray more() As Object) As Object()
            Dim values As New List(Of Object)(New Object() { _
                "@messageId", m.MessageId, "@addressFrom", m.AddressFrom, "@addressTo", m.AddressTo, "@partyIdFrom", m.PartyIdFrom, "@partyIdTo", m.PartyIdTo, _
                "@conversationId", m.ConversationId, "@refToMessageId", m.RefToMessageId, "@businessState", m.BusinessState, "@PayloadDescription", m.PayloadDescription, _
                "@SOAPAction", m.Action, "@EBMSService", m.Service, "@SOAPMessage", m.SOAPMessage.OuterXml, "@SOAPPayload", m.SOAPPayload.OuterXml, _
                "@transport", m.Transport.ToString, _
                "@signed", m.SecurityLevel = MessageSecurityLevel.PayloadSigned OrElse m.SecurityLevel = MessageSecurityLevel.Full, _
                "@encrypted", m.SecurityLevel = MessageSecurityLevel.PayloadEncrypted OrElse m.SecurityLevel = MessageSecurityLevel.Full})
            values.AddRange(more)
            Return values.ToArray
        End Function

        ' a command on a new connection, with the parameters given as name/value pairs (Nothing is NULL)
        Private Shared Function NewCommand(ByVal sql As String, ByVal nameValues() As Object) As SqlCommand
            Dim command As New SqlCommand(sql, New SqlConnection(My.Settings.MSH2ConnectionString))
            For i As Integer = 0 To nameValues.Length - 1 Step 2
                command.Parameters.AddWithValue(CStr(nameValues(i)), If(nameValues(i + 1), DBNull.Value))
            Next
            Return command
        End Function

        Private Shared Function Execute(ByVal sql As String, ByVal ParamArray nameValues() As Object) As Integer
            Using command As SqlCommand = NewCommand(sql, nameValues)
                command.Connection.Open()
                Try
                    Return command.ExecuteNonQuery()
                Finally
                    command.Connection.Close()
                End Try
            End Using
        End Function

        ' the first value of the first row, Nothing when there is no row or it is NULL
        Private Shared Function Scalar(ByVal sql As String, ByVal ParamArray nameValues() As Object) As Object
            Using command As SqlCommand = NewCommand(sql, nameValues)
                command.Connection.Open()
                Try
                    Dim value As Object = command.ExecuteScalar()
                    If IsDBNull(value) Then Return Nothing
                    Return value
                Finally
                    command.Connection.Close()
                End Try
            End Using
        End Function

        Private Shared Function Fill(ByVal table As DataTable, ByVal sql As String, ByVal ParamArray nameValues() As Object) As DataTable
            Using command As SqlCommand = NewCommand(sql, nameValues)
                Dim adapter As New SqlDataAdapter(command)
                adapter.Fill(table)
            End Using
            Return table
        End Function

    End Class

End Namespace
