Imports System.Data.SqlClient

' The data layer (DB, Logger, the typed datasets and their adapters) against the SQL Server stand-in.
Public Class DataTests

    Public Sub New()
        UseLocalServers()
    End Sub

    Private Shared Function Sql(ByVal text As String, ByVal ParamArray nameValues() As Object) As Object
        Using c As New SqlConnection(ConnectionString), cmd As New SqlCommand(text, c)
            For i As Integer = 0 To nameValues.Length - 1 Step 2
                cmd.Parameters.AddWithValue(CStr(nameValues(i)), nameValues(i + 1))
            Next
            c.Open()
            Return cmd.ExecuteScalar()
        End Using
    End Function

    Private Shared Sub Clean(ByVal ParamArray tables() As String)
        For Each t As String In tables
            Sql("DELETE FROM " & t)
        Next
    End Sub

    Private Shared Function Xml(ByVal text As String) As XmlDocument
        Dim d As New XmlDocument
        d.LoadXml(text)
        Return d
    End Function

    Private Shared Function NewMessage(ByVal messageId As String) As Message
        Return New Message With {.MessageId = messageId, .AddressFrom = "user2@example.test", .AddressTo = "user1@example.test",
            .PartyIdFrom = "P2", .PartyIdTo = "P1", .ConversationId = "conv", .BusinessState = 3, .PayloadDescription = "order",
            .Action = "Send", .Service = "Orders", .Transport = TransportProtocol.SMTP, .SecurityLevel = MessageSecurityLevel.PayloadSigned,
            .SOAPMessage = Xml("<Envelope/>"), .SOAPPayload = Xml("<order n=""" & messageId & """/>"), .Filename = messageId & ".xml"}
    End Function

    ' a sent message: placeholder row, filled on save, waiting for its ack until the ack comes
    Private Shared Function SendMessage(ByVal messageId As String, ByVal retries As Integer) As Integer
        Dim id As Integer = DB.InsertSentboxPlaceholder()
        DB.WaitForAck(messageId, id, retries, "PT30M")
        DB.SaveMessage(NewMessage(messageId), id)
        Return id
    End Function

    Private Shared Function SentRow(ByVal id As Integer) As DS_SentBox.SentBoxRow
        Dim ds As New DS_SentBox
        Dim adapter As New DS_SentBoxTableAdapters.SentBoxTableAdapter
        adapter.Fill(ds.SentBox)
        Return CType(ds.SentBox.Rows.Find(id), DS_SentBox.SentBoxRow)
    End Function

    Private Shared Sub AgeWaits()
        Sql("UPDATE WaitForAck SET lastSent = @t", "@t", Now.AddHours(-1))
    End Sub

    <Fact>
    Public Sub SentMessageIsSavedInItsPlaceholderAndTakesAckAndError()
        Clean("SentBox", "WaitForAck")
        Dim id As Integer = SendMessage("out-1", 2)
        Dim row As DS_SentBox.SentBoxRow = SentRow(id)
        Assert.Equal(New Object() {"out-1", "user1@example.test", "P1", "conv", 3, "order", "Send", "Orders", "<Envelope />", "<order n=""out-1"" />", "SMTP", True, False, "out-1.xml", False},
                     New Object() {row.messageId, row.addressTo, row.partyIdTo, row.conversationId, row.businessState, row.PayloadDescription, row.SOAPAction, row.EBMSService,
                                   row.SOAPMessage, row.SOAPPayload, row.transport, row.signed, row.encrypted, row.sourceFilename, row.ackReceived})
        DB.SetAckReceived("out-1")
        DB.SetErrorReceived("out-1", "bad")
        row = SentRow(id)
        Assert.Equal(New Object() {True, True, "bad", 0}, New Object() {row.ackReceived, row.outHasErrors, row("errorDescription"), CInt(Sql("SELECT COUNT(*) FROM WaitForAck"))})
        DB.DeleteSentboxPlaceholder(id)
        Assert.Null(SentRow(id))
    End Sub

    <Fact>
    Public Sub ReceivedMessageIsSavedOnceWithItsNumberAndPayload()
        Clean("InBox")
        Assert.False(DB.ReceivedMessageExists("in-1"))
        DB.SaveMessage(NewMessage("in-1"))
        DB.SetAckSent("in-1")
        Assert.True(DB.ReceivedMessageExists("in-1"))
        Dim ds As New DS_InBox
        Dim adapter As New DS_InBoxTableAdapters.InBoxTableAdapter
        adapter.Fill(ds.InBox)
        Dim row As DataRow = ds.InBox.Rows(0)
        Assert.Equal(New Object() {1, row("ID"), "DORRINOR_P2_" & row("ID").ToString & ".xml", True, True, "Orders", "<Envelope />"},
                     New Object() {ds.InBox.Rows.Count, DB.GetReceivedMessageNumber("in-1"), row("sourceFilename"), row("ackSent"), row("signed"), row("EBMSService"), row("SOAPMessage")})
        Assert.Equal("<order n=""in-1"" />", DB.GetReceivedMessagePayload(row("ID").ToString).OuterXml)
    End Sub

    <Fact>
    Public Sub ExpiredAckWaitWithRetriesLeftIsResentUntilRetriesAreUsed()
        Clean("SentBox", "WaitForAck")
        Dim id As Integer = SendMessage("out-2", 1)
        SendMessage("out-3", 1)
        Assert.Empty(DB.GetResendMessageList())
        AgeWaits()
        DB.SetAckReceived("out-3")
        Assert.Equal(New List(Of Integer) From {id}, DB.GetResendMessageList())
        DB.WaitForAck("out-2", id, 1, "PT30M") ' the resend uses the last retry and restarts the wait
        Assert.Empty(DB.GetResendMessageList())
        AgeWaits()
        Assert.Empty(DB.GetResendMessageList())
    End Sub

    <Fact>
    Public Sub ExpiredAckWaitWithoutRetriesIsNeverReceivedUntilDropped()
        Clean("SentBox", "WaitForAck")
        Dim id As Integer = SendMessage("out-4", 0)
        Assert.Empty(DB.GetNeverReceivedAckMessageList())
        AgeWaits()
        Dim never As List(Of Message) = DB.GetNeverReceivedAckMessageList()
        Assert.Equal("out-4", Assert.Single(never).MessageId)
        DB.NoMoreWaitForAck("out-4")
        Assert.Empty(DB.GetNeverReceivedAckMessageList())
    End Sub

    <Fact>
    Public Sub SaveMessageToFileWritesThePayloadOnlyWhenTheRowsAgree()
        Clean("SentBox", "WaitForAck")
        Directory.CreateDirectory(Path.Combine(Windows.Forms.Application.StartupPath, "Resend"))
        Dim id As Integer = SendMessage("out-5", 1)
        Assert.Equal("out-5.xml", DB.SaveMessageToFile(id, "Resend"))
        Assert.Equal("<order n=""out-5"" />", File.ReadAllText(Path.Combine(Windows.Forms.Application.StartupPath, "Resend", "out-5.xml")))
        Sql("UPDATE WaitForAck SET messageId = @m", "@m", "other")
        Assert.Equal("", DB.SaveMessageToFile(id, "Resend"))
        DB.RemoveWaitForAck("other")
        Assert.Equal("", DB.SaveMessageToFile(id, "Resend"))
        Assert.Equal("", DB.SaveMessageToFile(id + 1, "Resend"))
    End Sub

    <Fact>
    Public Sub SortedActionListHoldsTheEventsAndAnyEventsActionsByName()
        Clean("EventConfig")
        Dim adapter As New DS_EventConfigTableAdapters.EventConfigTableAdapter
        adapter.Insert(True, "b", "AckReceived", "SendMail", "t.txt", "a@b")
        adapter.Insert(False, "a", "AnyEvent", "ExecuteApplication", "x.exe", "")
        adapter.Insert(True, "c", "MessageSent_Success", "SendMail", "t.txt", "")
        Dim list As List(Of EventResponse) = DB.GetSortedActionList(EventType.AckReceived)
        Assert.Equal(New Object() {"a", False, EventType.AnyEvent, ActionType.ExecuteApplication, "x.exe", "b", True, EventType.AckReceived, ActionType.SendMail, "a@b"},
                     New Object() {list(0).Name, list(0).Enabled, list(0).Event, list(0).Action, list(0).MainArgument, list(1).Name, list(1).Enabled, list(1).Event, list(1).Action, list(1).OtherArguments})
        Assert.Equal(2, list.Count)
    End Sub

    <Fact>
    Public Sub EventConfigManagerSavesAnAddedRow()
        Clean("EventConfig")
        Dim ds As New DS_EventConfig
        Dim adapter As New DS_EventConfigTableAdapters.EventConfigTableAdapter
        ds.EventConfig.AddEventConfigRow(True, "AckReceived", "SendMail", "t.txt", "", "new")
        Dim manager As New DS_EventConfigTableAdapters.TableAdapterManager With {.EventConfigTableAdapter = adapter,
            .UpdateOrder = DS_EventConfigTableAdapters.TableAdapterManager.UpdateOrderOption.InsertUpdateDelete}
        Assert.Equal(1, manager.UpdateAll(ds))
        Dim saved As DS_EventConfig.EventConfigRow = Assert.Single(adapter.GetData().Rows.Cast(Of DS_EventConfig.EventConfigRow))
        Assert.Equal(New Object() {"new", "AckReceived", ds.EventConfig(0).ID}, New Object() {saved.Name, saved.EventType, saved.ID})
    End Sub

    <Fact>
    Public Sub LoggerWritesTheDayFileAndTheLogsTable()
        Clean("Logs")
        DORRINOR.My.MySettings.Default.LogToFilesystem = True
        DORRINOR.My.MySettings.Default.LogToDatabase = True
        Directory.CreateDirectory(Path.Combine(Windows.Forms.Application.StartupPath, "Logs"))
        Dim text As String = "entry " & Guid.NewGuid.ToString
        Logger.AddEntry(LogEntryType.Warning, text)
        Dim line As String = File.ReadAllLines(Path.Combine(Windows.Forms.Application.StartupPath, "Logs", Now.ToString("yyyy-MM-dd") & ".log")).Last
        Assert.EndsWith("Warning" & vbTab & "LoggerWritesTheDayFileAndTheLogsTable" & vbTab & text, line)
        Dim ds As New DS_Logs
        Dim adapter As New DS_LogsTableAdapters.LogsTableAdapter
        adapter.Fill(ds.Logs)
        Dim row As DataRow = Assert.Single(ds.Logs.Rows.Cast(Of DataRow))
        Assert.Equal(New Object() {"Warning", "LoggerWritesTheDayFileAndTheLogsTable", text}, New Object() {row("entryType"), row("caller"), row("message")})
    End Sub

End Class
