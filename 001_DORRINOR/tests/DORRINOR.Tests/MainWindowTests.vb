Imports System.Linq
Imports System.Data
Imports System.Reflection
Imports System.Windows.Forms

' The main window as the start creates it: the UI culture set from GUILanguage, then the default
' instance My.Forms.Main (the one EventManager drives) shown on one UI thread with its message loop.
' Message boxes are closed and their texts kept. Party it-11111 (user1) under TestData\cpa.xml.
Public Class MainWindowTests

    Shared ReadOnly Settings As DORRINOR.My.MySettings = DORRINOR.My.MySettings.Default
    Shared ReadOnly Dir As String = Application.StartupPath
    Shared ReadOnly Data As String = Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "TestData")
    Shared ReadOnly Boxes As New List(Of String)
    Shared ui As Control
    Shared Pending As String
    Shared PendingSentAtStart As Boolean

    ''' <summary>The default instance; only on the window's thread.</summary>
    Shared ReadOnly Property Win As Main
        Get
            Return DORRINOR.My.MyProject.Forms.Main
        End Get
    End Property

    Shared Function OnUi(Of T)(ByVal f As Func(Of T)) As T
        SyncLock Boxes
            If ui Is Nothing Then Start()
        End SyncLock
        Return CType(ui.Invoke(f), T)
    End Function

    Shared Sub OnUi(ByVal a As Action)
        OnUi(Of Integer)(Function()
                             a()
                             Return 0
                         End Function)
    End Sub

    Shared Sub Start()
        UseLocalServers()
        Sql("DELETE FROM EventConfig")
        For Each table In {"InBox", "SentBox"}
            For Each address In {"a@example.test", "b@example.test"}
                Sql("INSERT INTO " & table & " (messageId, addressFrom, addressTo, sourceFilename) VALUES (@p0, @p1, @p1, 'seed.xml')", "seed-" & Guid.NewGuid().ToString("N"), address)
            Next
        Next
        For Each folder In {"Inbox", "Outbox", "Sentbox"}
            If Directory.Exists(Path.Combine(Dir, folder)) Then Directory.Delete(Path.Combine(Dir, folder), True)
        Next
        UseAgreement()
        Directory.CreateDirectory(Path.Combine(Dir, "Outbox"))
        Pending = Outbox("it-22222")
        Dim ready As New Threading.ManualResetEvent(False)
        Dim th As New Threading.Thread(
            Sub()
                DORRINOR.My.MyProject.Application.SetUICulture()
                ui = New Control()
                ui.CreateControl()
                Dim closer As New Timer With {.Interval = 100}
                AddHandler closer.Tick, Sub()
                                            For Each box In Application.OpenForms.OfType(Of Form)().Where(Function(f) f.GetType().Name = "MessageBoxForm" OrElse f.GetType().Name = "DialogForm").ToArray()
                                                Boxes.Add(If(box.GetType().Name = "DialogForm", box.Text, CStr(box.GetType().GetField("msgbox_text", BindingFlags.NonPublic Or BindingFlags.Instance).GetValue(box))))
                                                box.Close()
                                            Next
                                        End Sub
                closer.Start()
                Win.Show()
                ready.Set()
                Application.Run()
            End Sub)
        th.IsBackground = True
        th.SetApartmentState(Threading.ApartmentState.STA)
        th.Start()
        ready.WaitOne()
        PendingSentAtStart = File.Exists(Path.Combine(Dir, "Sentbox", Pending))
    End Sub

    Shared Function Sql(ByVal text As String, ByVal ParamArray values() As Object) As Object
        Using cn As New Data.SqlClient.SqlConnection(ConnectionString), cmd As New Data.SqlClient.SqlCommand(text, cn)
            For i As Integer = 0 To values.Length - 1
                cmd.Parameters.AddWithValue("@p" & i, values(i))
            Next
            cn.Open()
            Return cmd.ExecuteScalar()
        End Using
    End Function

    Shared Sub WaitFor(ByVal done As Func(Of Boolean), ByVal what As String)
        For i As Integer = 1 To 300
            If done() Then Return
            Threading.Thread.Sleep(100)
        Next
        Throw New TimeoutException(what & "; message boxes: " & String.Join(" | ", Boxes) & "; log: " & OnUi(Function() Win.txtLog.Text))
    End Sub

    ''' <summary>Settings as party it-11111; the test agreement in CPA\, the XSDs in schemas\.</summary>
    Shared Sub UseAgreement(Optional ByVal party As String = "it-11111", Optional ByVal user As String = "user1")
        UseLocalServers()
        Settings.MyPartyID = party
        Settings.MyEmailAddress = user & "@example.test"
        Settings.POP_Username = user
        Settings.POP_Password = "secret" & user.Last()
        Directory.CreateDirectory(Path.Combine(Dir, "CPA"))
        Directory.CreateDirectory(Path.Combine(Dir, "schemas"))
        File.Copy(Path.Combine(Data, "cpa.xml"), Path.Combine(Dir, "CPA", "CPA_it-11111_it-22222_2020-01-01.xml"), True)
        For Each xsd In {"order.xsd", "soap-envelope.xsd"}
            File.Copy(Path.Combine(Data, xsd), Path.Combine(Dir, "schemas", xsd), True)
        Next
    End Sub

    ''' <summary>An Outbox file of order.xml for the partner in business state 0; returns its name.</summary>
    Shared Function Outbox(ByVal partner As String, Optional ByVal folder As String = "Outbox") As String
        Dim name As String = partner & "_0_order" & Guid.NewGuid().ToString("N").Substring(0, 8) & ".xml"
        File.Copy(Path.Combine(Data, "order.xml"), Path.Combine(Dir, folder, name))
        Return name
    End Function

    ''' <summary>An executable that writes its arguments, one a line, to the returned file.</summary>
    Shared Function Script(ByRef program As String) As String
        Dim out As String = Path.Combine(Dir, "Temp", Guid.NewGuid().ToString("N") & ".args")
        program = out & ".sh"
        Directory.CreateDirectory(Path.Combine(Dir, "Temp"))
        File.WriteAllText(program, "#!/bin/sh" & vbLf & "printf '%s\n' ""$@"" > '" & out & "'" & vbLf)
        Process.Start("chmod", "+x " & program).WaitForExit()
        Return out
    End Function

    ''' <summary>Sends an Outbox file through the watcher and waits until it is in Sentbox; returns its SentBox ID.</summary>
    Shared Function SendThroughOutbox(ByRef name As String) As Integer
        OnUi(Sub() UseAgreement())
        name = Outbox("it-22222")
        Dim sent As String = Path.Combine(Dir, "Sentbox", name)
        WaitFor(Function() File.Exists(sent), "file moved to Sentbox")
        Return CInt(Sql("SELECT MAX(ID) FROM SentBox WHERE sourceFilename = @p0", name))
    End Function

    <Fact>
    Public Sub StartCreatesFoldersAndFillsBothGrids()
        Dim rows As Integer() = OnUi(Function() New Integer() {Win.gridInBox.Rows.Count, Win.gridSentBox.Rows.Count})
        For Each folder In {"CPA", "Data", "Logs", "Inbox", "InboxEBMS", "Outbox", "Sentbox", "Discarded", "Resend", "Temp", "css", "js", "schemas", "xslt"}
            Assert.True(Directory.Exists(Path.Combine(Dir, folder)), folder)
        Next
        Assert.Equal(New Integer() {CInt(Sql("SELECT COUNT(*) FROM InBox")), CInt(Sql("SELECT COUNT(*) FROM SentBox"))}, rows)
        Assert.True(rows.Min() >= 2)
        Assert.True(PendingSentAtStart, "a file waiting in the Outbox is sent at the start")
    End Sub

    <Fact>
    Public Sub OutboxFileIsSentMovedLoggedAndListed()
        Dim program As String = Nothing
        Dim args As String = Script(program)
        Settings.EnableSentPostProcess = True
        Settings.SentPostProcess = program
        Settings.ReceivePostProcessArguments = "--id {0}"
        Try
            Dim name As String = Nothing
            Dim id As Integer = SendThroughOutbox(name)
            Assert.False(File.Exists(Path.Combine(Dir, "Outbox", name)))
            OnUi(Sub()
                     Assert.StartsWith(Now.ToString("dd/MM/yyyy"), Win.txtLog.Text)
                     Assert.Contains("File """ & name & """ sent successfully", Win.txtLog.Text)
                     Dim row As DataRow = Win.DS_SentBox.SentBox.Select("ID = " & id).Single()
                     Assert.Equal({"it-22222", "user2@example.test"}, {row("partyIdTo"), row("addressTo")})
                 End Sub)
            WaitFor(Function() File.Exists(args), "sent post-process")
            Dim lines As String() = File.ReadAllLines(args)
            Assert.Equal("--id", lines(0))
            Assert.NotEmpty(lines(1))
        Finally
            Settings.EnableSentPostProcess = False
        End Try
    End Sub

    <Fact>
    Public Sub CheckStoresMessageSavesItInInboxAndSendsReceipt()
        Dim program As String = Nothing
        Dim args As String = Script(program)
        ' it-22222 (user2) sends an order to it-11111
        Dim messageId As String = OnUi(Function()
                                           UseAgreement("it-22222", "user2")
                                           Dim m As New SharedComponents.Message
                                           m.PrepareMessageFromFile(Path.Combine(Dir, "Temp", Outbox("it-11111", "Temp")))
                                           Communication.Send(m)
                                           UseAgreement()
                                           Return m.MessageId
                                       End Function)
        Settings.EnableReceivePostProcess = True
        Settings.ReceivePostProcess = program
        Settings.ReceivePostProcessArguments = "--file ""{0}"""
        Try
            Dim row As DataRow = Nothing
            WaitFor(Function() OnUi(Function()
                                         Win.tsBtnCheck.PerformClick()
                                         row = Win.DS_InBox.InBox.Select("messageID = '" & messageId & "'").SingleOrDefault()
                                         Return row IsNot Nothing
                                     End Function), "message in the inbox grid")
            Assert.True(CBool(row("ackSent")), OnUi(Function() Win.txtLog.Text))
            Dim saved As String = Path.Combine(Dir, "Inbox", "DORRINOR_it-22222_" & row("ID") & ".xml")
            Assert.True(File.Exists(saved))
            WaitFor(Function() File.Exists(args), "receive post-process")
            Assert.Equal({"--file", Dir & "\Inbox\DORRINOR_it-22222_" & row("ID") & ".xml"}, File.ReadAllLines(args))
            OnUi(Sub() Assert.Contains("Downloaded", Win.txtLog.Text))
        Finally
            Settings.EnableReceivePostProcess = False
        End Try
    End Sub

    <Fact>
    Public Sub ExpiredAckWaitResendsTheMessage()
        Dim name As String = Nothing
        Dim id As Integer = SendThroughOutbox(name)
        Dim retries As Integer = CInt(Sql("SELECT retriesLeft FROM WaitForAck WHERE sentboxId = @p0", id))
        Sql("UPDATE WaitForAck SET lastSent = @p0 WHERE sentboxId = @p1", Now.AddDays(-1), id)
        OnUi(Sub() Win.tmrReliability.Interval = 100)
        Try
            WaitFor(Function() OnUi(Function() Win.txtLog.Text.Contains("File """ & name & """ resent successfully")), "resend logged")
        Finally
            OnUi(Sub() Win.tmrReliability.Interval = 30 * 60000)
        End Try
        OnUi(Sub() Assert.Contains("recreated message number " & id & " for resending", Win.txtLog.Text))
        Assert.Equal(retries - 1, CInt(Sql("SELECT retriesLeft FROM WaitForAck WHERE sentboxId = @p0", id)))

        ' a resend that fails (no mail server) ends the wait, keeps the sent row and the Outbox watch
        Sql("UPDATE WaitForAck SET lastSent = @p0 WHERE sentboxId = @p1", Now.AddDays(-1), id)
        Settings.SMTP_Port = 1
        OnUi(Sub() Win.tmrReliability.Interval = 100)
        Try
            WaitFor(Function() CInt(Sql("SELECT COUNT(*) FROM WaitForAck WHERE sentboxId = @p0", id)) = 0, "failed resend")
        Finally
            OnUi(Sub() Win.tmrReliability.Interval = 30 * 60000)
            UseLocalServers()
        End Try
        Assert.Equal(1, CInt(Sql("SELECT COUNT(*) FROM SentBox WHERE ID = @p0", id)))
        Assert.True(OnUi(Function() Win.OutBoxFileSystemWatcher.EnableRaisingEvents))
    End Sub

    <Fact>
    Public Sub EventManagerRunsTheActionsOfAnEventWithTokensReplaced()
        Dim program As String = Nothing
        Dim args As String = Script(program)
        Dim tag As String = Guid.NewGuid().ToString("N")
        Dim template As String = Path.Combine(Dir, "Data", "7_Sent " & tag & ".txt")
        File.WriteAllText(template, "Message <#MessageID#> to <#RecvPartyID#> on <#EventName#>")
        Sql("INSERT INTO EventConfig (Enabled, Name, EventType, ActionType, MainArgument, OtherArguments) VALUES (1, @p0, 'MessageSent_Success', 'ExecuteApplication', @p1, '<#RecvPartyID#> <#EventName#>')", tag & "a", program)
        Sql("INSERT INTO EventConfig (Enabled, Name, EventType, ActionType, MainArgument, OtherArguments) VALUES (1, @p0, 'MessageSent_Success', 'SendMail', @p1, 'user2@example.test')", tag & "b", template)
        Try
            Dim name As String = Nothing
            SendThroughOutbox(name)
            WaitFor(Function() File.Exists(args), "application started")
            Assert.Equal({"it-22222", "MessageSent_Success"}, File.ReadAllLines(args))
            Dim body As String = Nothing
            WaitFor(Function()
                        Using pop As New MailKit.Net.Pop3.Pop3Client()
                            pop.Connect("127.0.0.1", 2110, MailKit.Security.SecureSocketOptions.None)
                            pop.Authenticate("user2", "secret2")
                            For i As Integer = 0 To pop.Count - 1
                                Dim mail = pop.GetMessage(i)
                                If mail.Subject = "Sent " & tag Then body = mail.TextBody
                            Next
                        End Using
                        Return body IsNot Nothing
                    End Function, "action mail")
            Assert.Matches("^Message \S+ to it-22222 on MessageSent_Success", body)

            ' a mail action that fails (recipient refused) leaves the events attached
            Sql("INSERT INTO EventConfig (Enabled, Name, EventType, ActionType, MainArgument, OtherArguments) VALUES (1, @p0, 'MessageSent_Success', 'SendMail', @p1, 'nobody@elsewhere.test')", tag & "c", template)
            Dim logged As Integer = OnUi(Function() Win.txtLog.TextLength)
            name = Outbox("it-22222")
            WaitFor(Function() OnUi(Function() Win.txtLog.TextLength > logged), "send logged")
            File.Delete(Path.Combine(Dir, "Outbox", name))
            Assert.True(EventManager.IsListening)
        Finally
            Sql("DELETE FROM EventConfig WHERE Name IN (@p0, @p1, @p2)", tag & "a", tag & "b", tag & "c")
        End Try
    End Sub

    <Fact>
    Public Sub EventConfiguratorSavesAnAddedRuleWithTheCellStillInEdit()
        Dim tag As String = Guid.NewGuid().ToString("N")
        Try
            OnUi(Sub()
                     Using frm As New frmEventConfigurator
                         frm.Show()
                         frm.BindingNavigatorAddNewItem.PerformClick()
                         Dim grid As DataGridView = frm.EventConfigDataGridView
                         Dim row As DataGridViewRow = grid.Rows(frm.EventConfigBindingSource.Position)
                         row.Cells("colEnabled").Value = True
                         row.Cells("colName").Value = tag
                         row.Cells("colEventType").Value = "MessageSent_Success"
                         row.Cells("colActionType").Value = "SendMail"
                         row.Cells("colMainArgument").Value = "t.txt"
                         grid.CurrentCell = row.Cells("colOtherArguments")
                         grid.BeginEdit(True)
                         ' a token label replaces the selected text, once
                         Dim box As TextBox = CType(grid.EditingControl, TextBox)
                         box.Text = "user2"
                         Application.DoEvents()
                         box.SelectAll()
                         frm.ToolStripLabel1.PerformClick()
                         Assert.Equal("<#MyPartyID#>", box.Text)
                         box.Text = "user2@example.test"
                         frm.EventConfigBindingNavigatorSaveItem.PerformClick()
                         Assert.Equal(frm.EventConfigBindingSource.Count, grid.RowCount)
                     End Using
                 End Sub)
            Assert.Equal("user2@example.test", Sql("SELECT OtherArguments FROM EventConfig WHERE Name = @p0", tag))
            Assert.Equal(1, CInt(Sql("SELECT COUNT(*) FROM EventConfig WHERE Name = @p0 AND Enabled = 1 AND EventType = 'MessageSent_Success' AND ActionType = 'SendMail' AND MainArgument = 't.txt'", tag)))
        Finally
            Sql("DELETE FROM EventConfig WHERE Name = @p0", tag)
        End Try
    End Sub

    <Fact>
    Public Sub EventConfiguratorRefusesARuleWithBlankColumnsUntilItIsCompletedOrDeleted()
        Dim tag As String = Guid.NewGuid().ToString("N")
        Try
            OnUi(Sub()
                     Using frm As New frmEventConfigurator
                         frm.Show()
                         frm.BindingNavigatorAddNewItem.PerformClick()
                         Dim grid As DataGridView = frm.EventConfigDataGridView
                         Dim row As DataGridViewRow = grid.Rows(frm.EventConfigBindingSource.Position)
                         grid.CurrentCell = row.Cells("colName")
                         grid.BeginEdit(True)
                         grid.EditingControl.Text = tag
                         frm.EventConfigBindingNavigatorSaveItem.PerformClick()
                         Assert.Contains(Boxes, Function(b) b.Contains("WARNING: column ""Event"" can't be left blank!"))
                         Assert.Contains("Grid is not valid, can't save", Boxes)
                         Assert.Equal(0, CInt(Sql("SELECT COUNT(*) FROM EventConfig WHERE Name = @p0", tag)))
                         Dim shown As Integer = Boxes.Count
                         frm.BindingNavigatorDeleteItem.PerformClick()
                         frm.EventConfigBindingNavigatorSaveItem.PerformClick()
                         Assert.Equal(shown, Boxes.Count)
                         frm.BindingNavigatorAddNewItem.PerformClick()
                         row = grid.Rows(frm.EventConfigBindingSource.Position)
                         grid.CurrentCell = row.Cells("colName")
                         row.Cells("colName").Value = tag
                         row.Cells("colEnabled").Value = True
                         row.Cells("colEventType").Value = "MessageSent_Success"
                         row.Cells("colActionType").Value = "SendMail"
                         row.Cells("colMainArgument").Value = "t.txt"
                         row.Cells("colOtherArguments").Value = "user2@example.test"
                         frm.EventConfigBindingNavigatorSaveItem.PerformClick()
                         ' a new rule with no action yet: its main argument cell opens the file dialog
                         frm.BindingNavigatorAddNewItem.PerformClick()
                         GetType(DataGridView).GetMethod("OnCellClick", BindingFlags.NonPublic Or BindingFlags.Instance).Invoke(grid, {New DataGridViewCellEventArgs(grid.Columns("colMainArgument").Index, grid.RowCount - 1)})
                         Assert.Equal(shown + 1, Boxes.Count)
                         ' closing with unsaved edits: Cancel on "Save before exiting?" keeps the form open
                         grid.CurrentCell = grid.Rows(grid.RowCount - 1).Cells("colName")
                         grid.BeginEdit(True)
                         frm.Close()
                         Assert.Equal("Save before exiting?", Boxes.Last())
                         Assert.True(frm.Visible)
                         frm.BindingNavigatorDeleteItem.PerformClick()
                     End Using
                 End Sub)
            Assert.Equal(1, CInt(Sql("SELECT COUNT(*) FROM EventConfig WHERE Name = @p0 AND EventType = 'MessageSent_Success'", tag)))
        Finally
            Sql("DELETE FROM EventConfig WHERE Name = @p0", tag)
        End Try
    End Sub

    ''' <summary>Picks entry index of an auto-filter column's header drop-down, as a click on its button does.</summary>
    Shared Sub Filter(ByVal grid As DataGridView, ByVal column As DataGridViewColumn, ByVal index As Integer)
        Dim click As New DataGridViewCellMouseEventArgs(column.Index, -1, column.Width - 5, 5, New MouseEventArgs(MouseButtons.Left, 1, 0, 0, 0))
        GetType(DataGridView).GetMethod("OnColumnHeaderMouseClick", BindingFlags.NonPublic Or BindingFlags.Instance).Invoke(grid, {click})
        Dim box As ListBox = grid.Controls.OfType(Of ListBox)().Single()
        box.SelectedIndex = index
        GetType(Control).GetMethod("OnKeyDown", BindingFlags.NonPublic Or BindingFlags.Instance).Invoke(box, {New KeyEventArgs(Keys.Enter)})
    End Sub

    <Fact>
    Public Sub CaptionsFollowTheFilterStatus()
        OnUi(Sub()
                 Filter(Win.gridSentBox, Win.AddressToDataGridViewTextBoxColumn, 1)
                 Assert.Equal("Sent messages (filtered list, showing " & Win.SentBoxBindingSource.Count & " of " & Win.DS_SentBox.SentBox.Rows.Count & " messages)", Win.lblSentMessages.Text)
                 Filter(Win.gridInBox, Win.AddressFromDataGridViewTextBoxColumn2, 1)
                 Assert.Equal("Received messages (filtered list, showing " & Win.InBoxBindingSource.Count & " of " & Win.DS_InBox.InBox.Rows.Count & " messages)", Win.lblReceivedMessages.Text)
                 Assert.True(Win.InBoxBindingSource.Count < Win.DS_InBox.InBox.Rows.Count)
                 Filter(Win.gridSentBox, Win.AddressToDataGridViewTextBoxColumn, 0)
                 Filter(Win.gridInBox, Win.AddressFromDataGridViewTextBoxColumn2, 0)
                 Assert.Equal({"Sent messages", "Received messages"}, {Win.lblSentMessages.Text, Win.lblReceivedMessages.Text})
             End Sub)
    End Sub

    Shared Function Sent() As MSH2EventArgs
        Return New MSH2EventArgs(New SharedComponents.Message With {.PartyIdFrom = "it-11111", .PartyIdTo = "it-22222", .MessageId = "m-1@x", .MessageNumber = 42,
                                                   .Filename = "my order.xml", .Direction = MessageDirection.Outbound, .PayloadDescription = "see <#DocFilename#>"}, "C:\in\att 1.pdf")
    End Function

    <Fact>
    Public Sub DetokenizeReplacesTokensExactlyAsWritten()
        Dim text As String = EventManager.Detokenize("<#MyPartyID#>/<#EventName#>/<#MessageID#>/<#MsgNumber#>/<#DocFilename#>/<#AttachmentFname#>/<#RecvPartyID#>/<#messageid#>/<#Unknown#>/<#PayloadDesc#>", Sent(), EventType.MessageSent_Success)
        Assert.Equal(Settings.MyPartyID & "/MessageSent_Success/m-1@x/42/""my order.xml""/""C:\in\att 1.pdf""/it-22222/<#messageid#>/<#Unknown#>/see <#DocFilename#>", text)
        Assert.Equal(Path.Combine(Application.StartupPath, "SentBox", "my order.xml"), EventManager.Detokenize("<#FullDocFname#>", Sent(), EventType.AnyEvent).Trim(""""c))
    End Sub

    <Fact>
    Public Sub DetokenizeWithoutMessageLeavesMessageTokens()
        Assert.Equal(Application.StartupPath & " AckNeverReceived <#MessageID#>", EventManager.Detokenize("<#MSH2Folder#> <#EventName#> <#MessageID#>", Nothing, EventType.AckNeverReceived))
        Assert.Matches("^\d{4}-\d\d-\d\dT", EventManager.Detokenize("<#DateTimeISO#>", Nothing, EventType.AnyEvent))
    End Sub

    <Theory>
    <InlineData("Sent <#MessageID#> to <#RecvPartyID#>", True)>
    <InlineData("no tokens", True)>
    <InlineData("Sent <#MessageID#> to <#recvpartyid#>", False)>
    <InlineData("number <#3#>", False)>
    <InlineData("<#MessageID#> and <#NoSuchToken#>", False)>
    Public Sub ValidateTokensAcceptsOnlyTokenNames(ByVal text As String, ByVal valid As Boolean)
        Assert.Equal(valid, EventManager.ValidateTokens(text))
    End Sub

End Class
