' Routes the program's events to their configured responses. Handlers attach to events raised by
' Main, to its two timers and to the outbox file watcher, and everything arrives in ManageEvent,
' which dispatches on the sender's type. For EventType senders it first updates the database or
' forwards the message, then runs the enabled actions stored for that event: launching a program
' or sending an email built from a template, with tokens filled in by Detokenize. The reliability
' timer drives CheckReliabilityResend, which gives up on messages whose ack never came and resends
' the rest. EventType handling runs with all handlers detached and reattaches them when its
' actions finish.
Imports SharedComponents

Public MustInherit Class EventManager
    ''' <summary>
    ''' Set to True before any handler is attached and to False after all are removed, so it
    ''' reflects only the most recent StartListening or StopListening call.
    ''' </summary>
    Private Shared _isListening As Boolean

    ''' <summary>
    ''' Raised only inside this class, by CheckReliabilityResend and ManageFileSystemWatcherEvent.
    ''' They let those paths reach ManageEvent through the same subscriptions as Main's events, so
    ''' StopListening also silences them.
    ''' </summary>
    Private Shared Event AckNeverReceived(ByVal sender As Object, ByVal e As System.EventArgs)
    Private Shared Event NewXmlFileCreated(ByVal sender As Object, ByVal e As System.EventArgs)

    Public Shared ReadOnly Property IsListening() As Boolean
        Get
            Return _isListening
        End Get
    End Property

    ''' <summary>
    ''' Each AddHandler adds one more subscription, so two calls without a StopListening between
    ''' them would run ManageEvent twice per event. Calls must alternate with StopListening.
    ''' </summary>
    Public Shared Sub StartListening()
        _isListening = True

        AddHandler Main.MessageReceived, AddressOf ManageEvent
        AddHandler Main.MessageSent, AddressOf ManageEvent
        AddHandler Main.MessageSentFailure, AddressOf ManageEvent
        AddHandler Main.ErrorMessageReceived, AddressOf ManageEvent
        AddHandler Main.AckMessageReceived, AddressOf ManageEvent
        AddHandler AckNeverReceived, AddressOf ManageEvent
        AddHandler NewXmlFileCreated, AddressOf ManageEvent
        AddHandler Main.SimpleMailReceived, AddressOf ManageEvent
        AddHandler Main.SimpleMailSent, AddressOf ManageEvent
        AddHandler Main.AttachmentSaved, AddressOf ManageEvent
        AddHandler Main.tmrAutoCheck.Tick, AddressOf ManageEvent
        AddHandler Main.tmrReliability.Tick, AddressOf ManageEvent
        ' Created passes FileSystemEventArgs, so it goes through ManageFileSystemWatcherEvent.
        ' That handler re-raises it as NewXmlFileCreated with the watcher still as sender.
        AddHandler Main.OutBoxFileSystemWatcher.Created, AddressOf ManageFileSystemWatcherEvent
    End Sub

    ''' <summary>
    ''' Removes exactly the subscriptions StartListening adds, one per call. The flag is cleared
    ''' only after every handler is gone.
    ''' </summary>
    Public Shared Sub StopListening()
        RemoveHandler Main.MessageReceived, AddressOf ManageEvent
        RemoveHandler Main.MessageSent, AddressOf ManageEvent
        RemoveHandler Main.MessageSentFailure, AddressOf ManageEvent
        RemoveHandler Main.ErrorMessageReceived, AddressOf ManageEvent
        RemoveHandler Main.AckMessageReceived, AddressOf ManageEvent
        RemoveHandler AckNeverReceived, AddressOf ManageEvent
        RemoveHandler NewXmlFileCreated, AddressOf ManageEvent
        RemoveHandler Main.SimpleMailReceived, AddressOf ManageEvent
        RemoveHandler Main.SimpleMailSent, AddressOf ManageEvent
        RemoveHandler Main.AttachmentSaved, AddressOf ManageEvent
        RemoveHandler Main.tmrAutoCheck.Tick, AddressOf ManageEvent
        RemoveHandler Main.tmrReliability.Tick, AddressOf ManageEvent
        RemoveHandler Main.OutBoxFileSystemWatcher.Created, AddressOf ManageFileSystemWatcherEvent
        _isListening = False
    End Sub

    ''' <summary>
    ''' The start and end patterns come from settings, and the lazy (.+?) takes each token name as
    ''' the shortest text up to the next end pattern. Singleline lets a name span line breaks, and
    ''' IgnorePatternWhitespace drops unescaped spaces in the settings patterns. For example, were
    ''' the patterns \{ and \}, the text "{MessageID} {Foo}" would give MessageID, then Foo, which
    ''' fails.
    ''' </summary>
    Public Shared Function ValidateTokens(ByVal text As String) As Boolean
        Dim RegExp As String = My.Settings.Token_RegExpStart & "(.+?)" & My.Settings.Token_RegExpEnd
        Dim rgxTokenFinder As New System.Text.RegularExpressions.Regex(RegExp, System.Text.RegularExpressions.RegexOptions.IgnoreCase Or System.Text.RegularExpressions.RegexOptions.Compiled Or System.Text.RegularExpressions.RegexOptions.Singleline Or System.Text.RegularExpressions.RegexOptions.IgnorePatternWhitespace)
        Dim matches As System.Text.RegularExpressions.MatchCollection = rgxTokenFinder.Matches(text)

        Dim match As System.Text.RegularExpressions.Match
        Dim currValue As String
        Dim result As Boolean = True
        For Each match In matches
            currValue = match.Groups(1).Value
            ' Only a token name written exactly as Detokenize replaces it is valid (no other case,
            ' no number). The first name that fails stops the scan. Text with no tokens returns
            ' True.
            If Not System.Enum.IsDefined(GetType(Tokens), currValue) Then
                result = False
                Exit For
            End If
        Next
        Return result
    End Function

    ''' <summary>
    ''' Only forwards the event, keeping the watcher as sender so ManageEvent picks the
    ''' FileSystemWatcher branch.
    ''' </summary>
    Private Shared Sub ManageFileSystemWatcherEvent(ByVal sender As Object, ByVal e As System.IO.FileSystemEventArgs)
        RaiseEvent NewXmlFileCreated(sender, e)
    End Sub

    ''' <summary>
    ''' The sender decides the branch, compared by full type name: a FileSystemWatcher, a Timer, or
    ''' a boxed EventType value that the event raisers pass as sender. A sender of any other type
    ''' matches no case and is ignored.
    ''' </summary>
    Private Shared Sub ManageEvent(ByVal sender As Object, ByVal e As System.EventArgs)
        Select Case sender.GetType.ToString
            Case GetType(System.IO.FileSystemWatcher).ToString
                ' EVENTO SOLLEVATO DALLA CREAZIONE DI UN NUOVO XML DI ACK o di ERRORE
                Main.OutBoxFileSystemWatcher.EnableRaisingEvents = False
                Main.SendMessage(Nothing, Nothing)
                Main.OutBoxFileSystemWatcher.EnableRaisingEvents = True
            Case GetType(Timer).ToString
                ' The two timers are told apart by reference. The auto-check timer keeps ticking
                ' when the setting is off, but then does nothing.
                If sender.Equals(Main.tmrAutoCheck) Then
                    ' CONTROLLO AUTOMATICO DEI MESSAGGI IN ENTRATA
                    If My.Settings.AutoCheck_Enabled Then Main.CheckForNewMessages(Nothing, Nothing)
                ElseIf sender.Equals(Main.tmrReliability) Then
                    CheckReliabilityResend()
                End If
            ' Here sender is the EventType member itself, so sender.ToString yields the member
            ' name that the inner cases compare against.
            Case GetType(EventType).ToString
                ' EVENTO SOLLEVATO DALLA RICEZIONE DI UN MESSAGGIO O DI UN ACK
                Logger.AddEntry(LogEntryType.Debug, sender.GetType.ToString & " - " & sender.ToString)
                ' With the handlers detached, no event raised by the forwarding, database calls or
                ' actions below re-enters ManageEvent until StartListening runs again.
                StopListening()

                Select Case sender.ToString
                    Case EventType.SimpleMailReceived.ToString
                        ' This case and the other forwarding and database cases expect e to be an
                        ' MSH2EventArgs carrying the message.
                        If My.Settings.ForwardMessages_Enabled Then Communication.Forward(My.Settings.ForwardMessages_Address, TryCast(e, MSH2EventArgs).MSH2Message)
                    Case EventType.SimpleMailSent.ToString
                        If My.Settings.ForwardMessages_Enabled Then Communication.Forward(My.Settings.ForwardMessages_Address, TryCast(e, MSH2EventArgs).MSH2Message)
                    Case EventType.AttachmentSaved.ToString
                        ' do nothing
                    Case EventType.MessageReceived_SchemaValid.ToString
                        If My.Settings.ForwardMessages_Enabled Then Communication.Forward(My.Settings.ForwardMessages_Address, TryCast(e, MSH2EventArgs).MSH2Message)
                    Case EventType.MessageReceived_SchemaInvalid.ToString
                        '  già inoltrato l'xml di errore dell'azione precedente
                    Case EventType.MessageReceived_NotValidable.ToString
                        ' Non c'è nulla da fare
                    Case EventType.AckReceived.ToString
                        ' An ack or error message names the message it answers through
                        ' RefToMessageId. AckNeverReceived below uses the MessageId of the
                        ' unanswered message itself.
                        DB.SetAckReceived(TryCast(e, MSH2EventArgs).MSH2Message.RefToMessageId)
                    Case EventType.ErrorMessageReceived.ToString
                        DB.SetErrorReceived(TryCast(e, MSH2EventArgs).MSH2Message.RefToMessageId, TryCast(e, MSH2EventArgs).MSH2Message.ErrorDescription)
                    Case EventType.MessageSent_Success.ToString
                        If My.Settings.ForwardMessages_Enabled Then Communication.Forward(My.Settings.ForwardMessages_Address, TryCast(e, MSH2EventArgs).MSH2Message)
                    Case EventType.MessageSent_Failure.ToString
                        ' InboxBox AND SentBox AND Cache - gestito dalla funzione di invio
                    Case EventType.AckNeverReceived.ToString
                        DB.NoMoreWaitForAck(TryCast(e, MSH2EventArgs).MSH2Message.MessageId)
                    Case Else
                        ' A message box appears only when the UI culture name is exactly "en" or
                        ' "it", so a culture such as "en-US" only logs. The configured actions
                        ' still run after this.
                        If My.Application.UICulture.Name = "en" Then MsgBox("Unhandled event (new): " & vbCrLf & sender.GetType.ToString & vbCrLf & sender.ToString, MsgBoxStyle.Exclamation)
                        If My.Application.UICulture.Name = "it" Then MsgBox("Evento non gestito (nuovo):" & vbCrLf & sender.GetType.ToString & vbCrLf & sender.ToString, MsgBoxStyle.Exclamation)
                        Logger.AddEntry(LogEntryType.Debug, "Unhandled DORRINOR event: " & sender.GetType.ToString)
                End Select

                ' The name parses without fail because it came from an EventType member. Actions
                ' run in the order the database returns them.
                Dim ActionList As List(Of EventResponse) = DB.GetSortedActionList(System.Enum.Parse(GetType(EventType), sender.ToString, True))
                For Each action As EventResponse In ActionList
                    If action.Enabled Then
                        Select Case action.Action
                            Case ActionType.ExecuteApplication
                                Try
                                    Dim p As New System.Diagnostics.Process
                                    ' MainArgument is the program to start. OtherArguments is
                                    ' detokenized in argument mode, so message fields become
                                    ' single, properly quoted command-line arguments.
                                    p.StartInfo.FileName = action.MainArgument
                                    p.StartInfo.Arguments = Detokenize(action.OtherArguments, TryCast(e, MSH2EventArgs), CType(System.Enum.Parse(GetType(EventType), sender.ToString, True), EventType), True)
                                    p.Start()
                                    Logger.AddEntry(LogEntryType.Debug, "Executed application """ & action.MainArgument & """ in response to the event " & sender.ToString & ".")
                                Catch ex As Exception
                                    Logger.AddEntry(LogEntryType.Error, "Cannot execute application """ & action.MainArgument & """ in response to the event " & sender.ToString & ". Error: " & ex.Message)
                                    If My.Application.UICulture.Name = "en" Then MsgBox("Cannot execute application """ & action.MainArgument & """ in response to the event " & sender.ToString & ".", MsgBoxStyle.Exclamation, Application.ProductName)
                                    If My.Application.UICulture.Name = "it" Then MsgBox("Impossibile lanciare l'applicazione """ & action.MainArgument & """ in risposta all'evento " & sender.ToString & ".", MsgBoxStyle.Exclamation, Application.ProductName)
                                End Try
                            Case ActionType.SendMail
                                ' For mail actions MainArgument is the template path and
                                ' OtherArguments the recipients. A missing template skips only
                                ' this action.
                                Dim EmailTemplateFN As String = action.MainArgument
                                If Not My.Computer.FileSystem.FileExists(EmailTemplateFN) Then
                                    Logger.AddEntry(LogEntryType.Error, "Can't send email as response to event " & action.Event & ": template file """ & action.MainArgument & """ not found.")
                                    If My.Application.UICulture.Name = "en" Then MsgBox("Can't send email as response to event " & action.Event & ": template file """ & action.MainArgument & """ not found.", MsgBoxStyle.Exclamation)
                                    If My.Application.UICulture.Name = "it" Then MsgBox("Impossibile inviare una email in risposta all'evento " & action.Event & ": template """ & action.MainArgument & """ non trovato.", MsgBoxStyle.Exclamation)
                                Else
                                    ' The subject is taken from the template file name. It is the
                                    ' text between the first "_" and the last ".". Example:
                                    ' "42_Ack received.txt" has "_" at 2 and "." at 15, giving
                                    ' Substring(3, 12) = "Ack received". A "_" at index 0, a "." at
                                    ' index 0 or a "_" after the last "." matches no branch and
                                    ' leaves "DORRINOR Event".
                                    Dim EmailTemplate As String = System.IO.Path.GetFileName(action.MainArgument)
                                    Dim EmailSubject As String = "DORRINOR Event"
                                    Dim firstUnderscore As Integer = EmailTemplate.IndexOf("_")
                                    Dim lastDot As Integer = EmailTemplate.LastIndexOf(".")
                                    If firstUnderscore > 0 And lastDot > firstUnderscore Then
                                        EmailSubject = EmailTemplate.Substring(firstUnderscore + 1, lastDot - firstUnderscore - 1)
                                    ElseIf firstUnderscore < 0 And lastDot > 0 Then
                                        EmailSubject = EmailTemplate.Substring(0, lastDot)
                                    ElseIf firstUnderscore < 0 And lastDot < 0 Then
                                        EmailSubject = EmailTemplate
                                    ElseIf firstUnderscore > 0 And lastDot < 0 Then
                                        EmailSubject = EmailTemplate.Substring(firstUnderscore + 1)
                                    End If

                                    Dim EmailBody As String = My.Computer.FileSystem.ReadAllText(EmailTemplateFN)
                                    ' An invalid token only produces a warning. Detokenize still
                                    ' runs, and any marker it does not know stays in the body as
                                    ' written.
                                    If Not ValidateTokens(EmailBody) Then
                                        If My.Application.UICulture.Name = "en" Then MsgBox("WARNING: template " & EmailTemplate & " contains at least an invalid token that won't be processed", MsgBoxStyle.Exclamation, Application.ProductName)
                                        If My.Application.UICulture.Name = "it" Then MsgBox("ATTENZIONE: il template " & EmailTemplate & " contiene almeno un token non valido che non verrà processato", MsgBoxStyle.Exclamation, Application.ProductName)
                                        Logger.AddEntry(LogEntryType.Warning, "WARNING: template " & action.MainArgument & " contains at least an invalid token that won't be processed")
                                    End If
                                    ' Not in argument mode, so message fields are inserted
                                    ' unquoted. Only the file name tokens get plain double quotes,
                                    ' and only when they contain a space.
                                    EmailBody = Detokenize(EmailBody, TryCast(e, MSH2EventArgs), CType(System.Enum.Parse(GetType(EventType), sender.ToString, True), EventType))
                                    Dim msg As New System.Net.Mail.MailMessage
                                    msg.From = New System.Net.Mail.MailAddress(My.Settings.MyEmailAddress)
                                    ' MailAddressCollection.Add takes a comma-separated list, so
                                    ' one action can mail several recipients.
                                    msg.To.Add(action.OtherArguments)
                                    msg.Subject = EmailSubject
                                    msg.Body = EmailBody

                                    Dim smtpserver As New System.Net.Mail.SmtpClient(My.Settings.SMTP_Host, My.Settings.SMTP_Port)
                                    ' Credentials are set only when both user name and password
                                    ' settings are non-null. Otherwise the client keeps its
                                    ' default credentials.
                                    If My.Settings.SMTP_Username IsNot Nothing And My.Settings.SMTP_Password IsNot Nothing Then smtpserver.Credentials = New System.Net.NetworkCredential(My.Settings.SMTP_Username, My.Settings.SMTP_Password)
                                    If My.Settings.SMTP_Enable_SSL = True Then smtpserver.EnableSsl = True
                                    Try
                                        ' The Finally block disposes the message and client on
                                        ' both success and failure, before the exception leaves
                                        ' this method.
                                        smtpserver.Send(msg)
                                        Logger.AddEntry(LogEntryType.Debug, "Sent email to """ & action.OtherArguments & """ in response to the event " & sender.ToString & ".")
                                    Catch exc As Exception
                                        Logger.AddEntry(LogEntryType.Error, "ERROR sending email to """ & action.OtherArguments & """ in response to the event " & sender.ToString & ".")
                                        ' Rethrowing leaves the loop, so later actions for this
                                        ' event do not run; the handlers are attached again first.
                                        StartListening()
                                        Throw exc
                                    Finally
                                        msg.Dispose()
                                        smtpserver.Dispose()
                                    End Try
                                End If
                        End Select
                    End If
                Next
                ' Reached when every action for the event has run, so events are handled again
                ' from here on.
                StartListening()
        End Select
    End Sub

    ''' <summary>
    ''' Public entry for email bodies: it always uses text mode, which leaves message fields
    ''' unquoted.
    ''' </summary>
    Public Shared Function Detokenize(ByVal text As String, ByRef arg As MSH2EventArgs, ByVal raisedEvent As EventType) As String
        Return Detokenize(text, arg, raisedEvent, False)
    End Function

    ''' <summary>
    ''' Quotes one value so a command line parsed by the usual Windows C runtime rules yields it as
    ''' a single argument. Backslashes before a quote, or before the closing quote, are doubled, and
    ''' each embedded quote gets one more backslash. For example, a "b" becomes "a \"b\"", and C:\My
    ''' Dir\ becomes "C:\My Dir\\".
    ''' </summary>
    Private Shared Function QuoteArgument(ByVal value As String) As String
        ' A null or empty value gives an empty string, so a token that stands alone adds no
        ' argument at all.
        If String.IsNullOrEmpty(value) Then Return ""
        ' Without spaces, tabs, line breaks or quotes the value is returned as is. Backslashes are
        ' left alone because they only matter before a quote.
        If value.IndexOfAny(New Char() {" "c, ControlChars.Tab, ControlChars.Cr, ControlChars.Lf, """"c}) < 0 Then Return value
        Dim sb As New System.Text.StringBuilder("""")
        ' Counts the run of backslashes not yet written, since how many to emit depends on whether
        ' a quote follows.
        Dim slashes As Integer = 0
        For Each c As Char In value
            If c = "\"c Then
                slashes += 1
            ElseIf c = """"c Then
                sb.Append("\"c, slashes * 2 + 1).Append(""""c)
                slashes = 0
            Else
                sb.Append("\"c, slashes).Append(c)
                slashes = 0
            End If
        Next
        sb.Append("\"c, slashes * 2).Append(""""c)
        Return sb.ToString()
    End Function

    ''' <summary>
    ''' Argument mode quotes the value for a command line. Otherwise the value is returned
    ''' unchanged.
    ''' </summary>
    Private Shared Function EncodeValue(ByVal value As String, ByVal asArguments As Boolean) As String
        If asArguments Then Return QuoteArgument(value)
        Return value
    End Function

    ''' <summary>
    ''' With no event arguments only the four general tokens can be filled, and message-specific
    ''' markers are left in the text.
    ''' </summary>
    Private Shared Function Detokenize(ByVal text As String, ByRef arg As MSH2EventArgs, ByVal raisedEvent As EventType, ByVal asArguments As Boolean) As String
        If arg Is Nothing Then
            text = Replace(text, My.Settings.Token_DelimiterStart & "MyPartyID" & My.Settings.Token_DelimiterEnd, My.Settings.MyPartyID)
            text = Replace(text, My.Settings.Token_DelimiterStart & "DateTimeISO" & My.Settings.Token_DelimiterEnd, DateToISO8601(Now.ToUniversalTime))
            text = Replace(text, My.Settings.Token_DelimiterStart & "MSH2Folder" & My.Settings.Token_DelimiterEnd, Application.StartupPath)
            text = Replace(text, My.Settings.Token_DelimiterStart & "EventName" & My.Settings.Token_DelimiterEnd, raisedEvent.ToString)
        Else
            Dim msg As Message = arg.MSH2Message
            Dim sbFullPath As String
            ' Each token's value is looked up and all markers are replaced in one pass at the end,
            ' so a marker inside an inserted value (a message field) stays as it is.
            Dim values As New Dictionary(Of String, String)
            ' The four general values are inserted unencoded in both modes. Only the message
            ' fields pass through EncodeValue or the quoting below.
            values(My.Settings.Token_DelimiterStart & "MyPartyID" & My.Settings.Token_DelimiterEnd) = My.Settings.MyPartyID
            values(My.Settings.Token_DelimiterStart & "DateTimeISO" & My.Settings.Token_DelimiterEnd) = DateToISO8601(Now.ToUniversalTime)
            values(My.Settings.Token_DelimiterStart & "MSH2Folder" & My.Settings.Token_DelimiterEnd) = Application.StartupPath
            values(My.Settings.Token_DelimiterStart & "EventName" & My.Settings.Token_DelimiterEnd) = raisedEvent.ToString
            values(My.Settings.Token_DelimiterStart & "SenderPartyID" & My.Settings.Token_DelimiterEnd) = EncodeValue(msg.PartyIdFrom, asArguments)
            values(My.Settings.Token_DelimiterStart & "SenderAddress" & My.Settings.Token_DelimiterEnd) = EncodeValue(msg.AddressFrom, asArguments)
            values(My.Settings.Token_DelimiterStart & "RecvPartyID" & My.Settings.Token_DelimiterEnd) = EncodeValue(msg.PartyIdTo, asArguments)
            values(My.Settings.Token_DelimiterStart & "RecvAddress" & My.Settings.Token_DelimiterEnd) = EncodeValue(msg.AddressTo, asArguments)
            values(My.Settings.Token_DelimiterStart & "MessageID" & My.Settings.Token_DelimiterEnd) = EncodeValue(msg.MessageId, asArguments)
            values(My.Settings.Token_DelimiterStart & "MsgNumber" & My.Settings.Token_DelimiterEnd) = EncodeValue(msg.MessageNumber, asArguments)
            values(My.Settings.Token_DelimiterStart & "RefMessageID" & My.Settings.Token_DelimiterEnd) = EncodeValue(msg.RefToMessageId, asArguments)
            values(My.Settings.Token_DelimiterStart & "ConversationID" & My.Settings.Token_DelimiterEnd) = EncodeValue(msg.ConversationId, asArguments)
            values(My.Settings.Token_DelimiterStart & "PayloadDesc" & My.Settings.Token_DelimiterEnd) = EncodeValue(msg.PayloadDescription, asArguments)
            values(My.Settings.Token_DelimiterStart & "BusinessState" & My.Settings.Token_DelimiterEnd) = EncodeValue(msg.BusinessState, asArguments)
            ' In text mode a file name with a space is wrapped in plain quotes. For example, my
            ' doc.xml becomes "my doc.xml", while mydoc.xml stays bare.
            values(My.Settings.Token_DelimiterStart & "DocFilename" & My.Settings.Token_DelimiterEnd) = If(asArguments, QuoteArgument(msg.Filename), CStr(IIf(InStr(msg.Filename, " ") > 0, """", "") & msg.Filename & IIf(InStr(msg.Filename, " ") > 0, """", "")))
            values(My.Settings.Token_DelimiterStart & "AttachmentFname" & My.Settings.Token_DelimiterEnd) = If(asArguments, QuoteArgument(arg.SavedFilename), CStr(IIf(InStr(arg.SavedFilename, " ") > 0, """", "") & arg.SavedFilename & IIf(InStr(arg.SavedFilename, " ") > 0, """", "")))
            ' calcolo il path completo del file savebox
            sbFullPath = System.IO.Path.Combine(Application.StartupPath, IIf(msg.Direction = MessageDirection.Inbound, "InBox", "SentBox"))
            ' Concatenating with "" turns a Nothing file name into an empty string before
            ' Path.Combine uses it.
            values(My.Settings.Token_DelimiterStart & "FullDocFname" & My.Settings.Token_DelimiterEnd) = If(asArguments, QuoteArgument(System.IO.Path.Combine(sbFullPath, "" & msg.Filename)), CStr(IIf(InStr(System.IO.Path.Combine(sbFullPath, "" & msg.Filename), " ") > 0, """", "") & System.IO.Path.Combine(sbFullPath, "" & msg.Filename) & IIf(InStr(System.IO.Path.Combine(sbFullPath, "" & msg.Filename), " ") > 0, """", "")))
            ' Builds one alternation of all escaped markers and replaces every match through the
            ' dictionary. Matching is case-sensitive, and each match is a full key, so the lookup
            ' cannot miss.
            text = System.Text.RegularExpressions.Regex.Replace(text, String.Join("|", New List(Of String)(values.Keys).ConvertAll(AddressOf System.Text.RegularExpressions.Regex.Escape)), Function(m) values(m.Value))
        End If
        Return text
    End Function

    ''' <summary>
    ''' Runs two passes with the outbox watcher off. First it gives up on each message that has used
    ''' up its resend terms, then it rebuilds and resends each message whose ack wait has expired.
    ''' </summary>
    Private Shared Sub CheckReliabilityResend()
        ' ACK non ricevuti, devo rispedire

        ' STOP OUTBOX WATCH
        Main.OutBoxFileSystemWatcher.EnableRaisingEvents = False
        ' ritrasmissione degli ack scaduti e raggiungimento del max trasmission time: tolgo l'messaggio dal database
        Dim NeverReceivedAckMessages As List(Of Message) = DB.GetNeverReceivedAckMessageList
        ' A Nothing list is skipped, and the resend pass still runs.
        If Not NeverReceivedAckMessages Is Nothing Then
            For Each msg As Message In NeverReceivedAckMessages
                ' The newest line goes on top of the on-screen log, and only for the "en" or "it"
                ' cultures.
                If My.Application.UICulture.Name = "en" Then Main.txtLog.Text = Now.ToString("dd/MM/yyyy HH:mm:ss") & " - wait time for receipt (ACK) expired and resend terms reached: message number " & msg.MessageNumber & " has not received ACK and will not be sent anymore." & vbCrLf & Main.txtLog.Text
                If My.Application.UICulture.Name = "it" Then Main.txtLog.Text = Now.ToString("dd/MM/yyyy HH:mm:ss") & " - E' terminato il tempo di attesa per la ricevuta (ACK) e sono stati raggiunti i termini di reinvio: il messaggio numero " & msg.MessageNumber & " non verrà più rispedito." & vbCrLf & Main.txtLog.Text
                ' Raised synchronously, so ManageEvent clears the wait and runs the
                ' AckNeverReceived actions for this message before the next one, provided handlers
                ' are attached.
                RaiseEvent AckNeverReceived(EventType.AckNeverReceived, New MSH2EventArgs(msg))
            Next
        End If

        ' ritrasmissione degli ack scaduti (non raggiungimento del max trasmission time): sposto il messaggio dalla sentbox, cambio stato da cancellare a cancellare dopo l'ack e rispedisco
        Dim ResendMessageList As List(Of Integer) = DB.GetResendMessageList
        If Not ResendMessageList Is Nothing Then
            Dim FileName As String
            For Each MsgNum As Integer In ResendMessageList
                ' rigenerazione ed invio dell'xml dalla cache XMLCache
                FileName = DB.SaveMessageToFile(MsgNum, "Resend")
                ' An empty file name ends the whole pass, and later numbers wait for a later tick.
                ' The watcher must be re-enabled here because the line at the end of the method is
                ' skipped.
                If FileName = "" Then
                    If My.Application.UICulture.Name = "en" Then Main.txtLog.Text = Now.ToString("dd/MM/yyyy HH:mm:ss") & " - WARNING: message number number " & MsgNum & " cannot be sent again due to a database inconsistency." & vbCrLf & Main.txtLog.Text
                    If My.Application.UICulture.Name = "it" Then Main.txtLog.Text = Now.ToString("dd/MM/yyyy HH:mm:ss") & " - ATTENZIONE: il messaggio numero " & MsgNum & " non può essere rispedito a causa di una inconsistenza nel database." & vbCrLf & Main.txtLog.Text
                    Main.OutBoxFileSystemWatcher.EnableRaisingEvents = True
                    Exit Sub
                Else
                    If My.Application.UICulture.Name = "en" Then Main.txtLog.Text = Now.ToString("dd/MM/yyyy HH:mm:ss") & " - wait time for receipt (ACK) expired: recreated message number " & MsgNum & " for resending." & vbCrLf & Main.txtLog.Text
                    If My.Application.UICulture.Name = "it" Then Main.txtLog.Text = Now.ToString("dd/MM/yyyy HH:mm:ss") & " - E' terminato il tempo di attesa per la ricevuta (ACK): ho ricreato il messaggio numero " & MsgNum & " per la rispedizione" & vbCrLf & Main.txtLog.Text
                    Dim msg As Message = New Message(MsgNum)
                    ' SaveMessageToFile returns a bare file name, which the code joins to the
                    ' Resend folder under the program path.
                    msg.PrepareMessageFromFile(Application.StartupPath & "\Resend\" & FileName)
                    Try
                        Communication.Send(msg)
                    Catch ex As Exception
                        ' On a failed send the wait for its ack is cleared; the SentBox row stays,
                        ' it holds the message sent before. The resend file stays in Resend because
                        ' the delete below is not reached. The watcher restarts as after the loop.
                        DB.RemoveWaitForAck(msg.MessageId)
                        Logger.AddEntry(LogEntryType.Error, "ERROR resending message: " & FileName)
                        Main.OutBoxFileSystemWatcher.EnableRaisingEvents = True
                        Exit Sub
                    End Try
                    ' The resend file is deleted only after Send has returned without an
                    ' exception.
                    My.Computer.FileSystem.DeleteFile(Application.StartupPath & "\Resend\" & FileName)

                    ' Refills the SentBox data table from the database.
                    Main.SentBoxTableAdapter.Fill(Main.DS_SentBox.SentBox)
                    If My.Application.UICulture.Name = "en" Then Main.txtLog.Text = Now.ToString("dd/MM/yyyy HH:mm:ss") & " - File """ & FileName & """ resent successfully" & vbCrLf & Main.txtLog.Text
                    If My.Application.UICulture.Name = "it" Then Main.txtLog.Text = Now.ToString("dd/MM/yyyy HH:mm:ss") & " - Il file """ & FileName & """ è stato rispedito correttamente" & vbCrLf & Main.txtLog.Text
                    Logger.AddEntry(LogEntryType.Debug, "Message resent succesfully: " & FileName)
                End If
            Next
        End If

        ' RESTART OUTBOX WATCH
        Main.OutBoxFileSystemWatcher.EnableRaisingEvents = True
    End Sub
End Class
