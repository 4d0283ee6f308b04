Imports System.Xml
Imports SharedComponents
Imports System.Configuration

Partial Public Class Main

    ''' <summary>
    ''' All working folders are created before the grids, timers or watcher need them.
    ''' </summary>
    Private Sub OnMainFormLoad(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load

        'set windows title
        Me.Text = Application.ProductName & " v." & Application.ProductVersion

        'check files/directories and if left out create them
        If Not My.Computer.FileSystem.DirectoryExists(Application.StartupPath & "\CPA\") Then
            My.Computer.FileSystem.CreateDirectory(Application.StartupPath & "\CPA\")
        End If
        If Not My.Computer.FileSystem.DirectoryExists(Application.StartupPath & "\Data\") Then
            My.Computer.FileSystem.CreateDirectory(Application.StartupPath & "\Data\")
        End If
        If Not My.Computer.FileSystem.DirectoryExists(Application.StartupPath & "\Logs\") Then
            My.Computer.FileSystem.CreateDirectory(Application.StartupPath & "\Logs\")
        End If
        If Not My.Computer.FileSystem.DirectoryExists(Application.StartupPath & "\Inbox\") Then
            My.Computer.FileSystem.CreateDirectory(Application.StartupPath & "\Inbox\")
        End If
        If Not My.Computer.FileSystem.DirectoryExists(Application.StartupPath & "\InboxEBMS\") Then
            My.Computer.FileSystem.CreateDirectory(Application.StartupPath & "\InboxEBMS\")
        End If
        If Not My.Computer.FileSystem.DirectoryExists(Application.StartupPath & "\Outbox\") Then
            My.Computer.FileSystem.CreateDirectory(Application.StartupPath & "\Outbox\")
        End If
        If Not My.Computer.FileSystem.DirectoryExists(Application.StartupPath & "\Sentbox\") Then
            My.Computer.FileSystem.CreateDirectory(Application.StartupPath & "\Sentbox\")
        End If
        If Not My.Computer.FileSystem.DirectoryExists(Application.StartupPath & "\Discarded\") Then
            My.Computer.FileSystem.CreateDirectory(Application.StartupPath & "\Discarded\")
        End If
        If Not My.Computer.FileSystem.DirectoryExists(Application.StartupPath & "\Resend\") Then
            My.Computer.FileSystem.CreateDirectory(Application.StartupPath & "\Resend\")
        End If
        If Not My.Computer.FileSystem.DirectoryExists(Application.StartupPath & "\Temp\") Then
            My.Computer.FileSystem.CreateDirectory(Application.StartupPath & "\Temp\")
        End If
        If Not My.Computer.FileSystem.DirectoryExists(Application.StartupPath & "\css\") Then
            My.Computer.FileSystem.CreateDirectory(Application.StartupPath & "\css\")
        End If
        If Not My.Computer.FileSystem.DirectoryExists(Application.StartupPath & "\js\") Then
            My.Computer.FileSystem.CreateDirectory(Application.StartupPath & "\js\")
        End If
        If Not My.Computer.FileSystem.DirectoryExists(Application.StartupPath & "\schemas\") Then
            My.Computer.FileSystem.CreateDirectory(Application.StartupPath & "\schemas\")
        End If
        If Not My.Computer.FileSystem.DirectoryExists(Application.StartupPath & "\xslt\") Then
            My.Computer.FileSystem.CreateDirectory(Application.StartupPath & "\xslt\")
        End If

        'sets the auto check timer
        tmrAutoCheck.Enabled = My.Settings.AutoCheck_Enabled
        ' Settings are in minutes and Interval is in milliseconds, so 5 minutes gives 300000. A
        ' Windows Forms timer rejects an interval below 1, so a setting of 0 throws here.
        tmrAutoCheck.Interval = My.Settings.AutoCheck_Time * 1000 * 60
        If tmrAutoCheck.Enabled Then tmrAutoCheck.Start()

        If My.Settings.EnableExportPolling Then
            ' Unlike the other timers, this setting is used directly as milliseconds, so 60000
            ' means one minute.
            tmrExportPolling.Interval = CInt(My.Settings.ExportPollingInterval)
            tmrExportPolling.Enabled = True
        End If

        'subscribe events
        AddHandler Communication.MessageReceived, AddressOf MessageReceivedHandler
        ' Handlers are added on each load, which happens only once for the main form.
        AddHandler Communication.MessageSent, AddressOf MessageSentHandler
        'Main's events, the timers and the Outbox watcher go through EventManager
        EventManager.StartListening()

        'fill grids
        Try
            SentBoxTableAdapter.Fill(DS_SentBox.SentBox)
            InBoxTableAdapter.Fill(DS_InBox.InBox)
        Catch ex As Data.SqlClient.SqlException
            'handles database connection failure
            If My.Application.UICulture.Name = "en" Then MsgBox("Can't connect to data source, please verify the Connection Strings setting", MsgBoxStyle.Critical, Application.ProductName)
            If My.Application.UICulture.Name = "it" Then MsgBox("Impossibile collegarsi all'origine dati, verificare le impostazioni di connessione", MsgBoxStyle.Critical, Application.ProductName)
        Catch ex As Exception
            If My.Application.UICulture.Name = "en" Then MsgBox("Unexpected error updating message datagrid: " & ex.Message, MsgBoxStyle.Critical, Application.ProductName)
            If My.Application.UICulture.Name = "it" Then MsgBox("Errore nell'aggiornamento delle liste messaggi: " & ex.Message, MsgBoxStyle.Critical, Application.ProductName)
        End Try

        'sets watch for new messages in OutBox folder: the Outbox file system watcher will pick
        'them up and EventManager will send them. It raises no event for files already there,
        'so pending messages are sent now.
        ' Path.Combine: the watcher takes its path as written (Mono maps no backslashes there)
        OutBoxFileSystemWatcher.Path = IO.Path.Combine(Application.StartupPath, "Outbox")
        NewXmlFileDetected(Nothing, Nothing)

        'temp --------------------------------------
        tmrReliability.Enabled = True
        ' ReliabilityCheck_Time is in minutes, converted the same way as the auto-check interval.
        tmrReliability.Interval = My.Settings.ReliabilityCheck_Time * 1000 * 60
        tmrReliability.Start()
    End Sub

    ''' <summary>
    ''' Sends every file in the Outbox, not just the new one. The watcher is switched off meanwhile
    ''' so that files arriving during the batch do not start a second, nested run. The watcher's
    ''' Created event itself is handled by EventManager, which does the same.
    ''' </summary>
    Private Sub NewXmlFileDetected(ByVal sender As System.Object, ByVal e As System.IO.FileSystemEventArgs)

        'disables file watcher
        OutBoxFileSystemWatcher.EnableRaisingEvents = False

        'send new message routine
        SendMessage(Nothing, Nothing)

        'reenables file watcher
        OutBoxFileSystemWatcher.EnableRaisingEvents = True

    End Sub

    Friend Sub SendMessage(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsBtnSend.Click, SendToolStripMenuItem.Click
        'if there is no file in outbox
        If Not sender Is Nothing Then
            ' Only a user click passes a sender. The watcher calls with Nothing, so no box is
            ' shown when running unattended. The count includes non-xml files, so if only those
            ' are present the box is skipped and nothing is sent.
            If My.Computer.FileSystem.GetFiles(Application.StartupPath & "\Outbox\").Count = 0 Then
                If My.Application.UICulture.Name = "en" Then MsgBox("No files in Outbox folder", MsgBoxStyle.Information, Application.ProductName)
                If My.Application.UICulture.Name = "it" Then MsgBox("Non ci sono file nella cartella Outbox", MsgBoxStyle.Information, Application.ProductName)
                Exit Sub
            End If
        End If

        'prepares each matching file
        For Each s As String In My.Computer.FileSystem.GetFiles(Application.StartupPath & "\Outbox\")
            ' Only a case-insensitive .xml extension is handled. Other files are left in the
            ' Outbox untouched.
            If Microsoft.VisualBasic.Right(s, 4).ToLower = ".xml" Then

                Dim fileName As String = System.IO.Path.GetFileName(s)

                'asks the user
                If My.Settings.AskBeforeSend Then
                    Dim msg As String = ""
                    If My.Application.UICulture.Name = "en" Then msg = "Send file """ & fileName & """?"
                    If My.Application.UICulture.Name = "it" Then msg = "Inviare il file """ & fileName & """?"

                    Select Case MsgBox(msg, MsgBoxStyle.YesNoCancel Or MsgBoxStyle.Question, Application.ProductName)
                        Case MsgBoxResult.Cancel
                            ' Cancel stops the whole batch, so this file and any later files stay
                            ' in the Outbox for the next run.
                            Exit Sub
                        Case MsgBoxResult.No
                            ' No skips only this file, which stays in the Outbox.
                            Continue For
                        Case MsgBoxResult.Yes
                    End Select
                End If

                Dim m As New Message

                Try 'to prepare message from file
                    'creates a task in sentbox and get its id
                    Dim sentboxId As Integer = DB.InsertSentboxPlaceholder()

                    'creates the message object and saves it to the db
                    m.PrepareMessageFromFile(s, sentboxId)

                    Try 'to send the message
                        Communication.Send(m) '<----------------------
                    Catch ex As Exception
                        ' The placeholder and the wait-for-ack entry are undone so the reliability
                        ' timer does not pick up a message that never left. The rethrow reaches
                        ' the outer Catch, which logs it and ends the whole batch.
                        DB.DeleteSentboxPlaceholder(sentboxId)
                        DB.RemoveWaitForAck(m.MessageId)
                        RaiseEvent MessageSentFailure(EventType.MessageSent_Failure, New MSH2EventArgs(m))
                        Throw ex
                    End Try

                    Try 'to save the sent message in DB
                        ' At this point Send has already returned, so a failure here rolls back
                        ' the database records of a message that did go out.
                        DB.SaveMessage(m, sentboxId) 'insert in db
                    Catch ex As Exception
                        DB.DeleteSentboxPlaceholder(sentboxId)
                        DB.RemoveWaitForAck(m.MessageId)
                        Throw ex
                    End Try

                    'moves file to sentbox
                    My.Computer.FileSystem.MoveFile(s, Application.StartupPath & "\Sentbox\" & fileName, True) '----- copy anche xml in sentbox (alias outbox)

                    'update SentBox datagrid
                    SentBoxTableAdapter.Fill(DS_SentBox.SentBox)

                    'postprocessing
                    If My.Settings.EnableSentPostProcess Then
                        SentPostProcess(m.UniqueLocalId)
                    End If

                Catch ex As ebMSException
                    Dim msg As String = ex.Message & vbCrLf
                    For Each entry As DictionaryEntry In ex.Data
                        msg += entry.Key & ": " & entry.Value & vbCrLf
                    Next
                    ' The log is kept newest first by putting each entry in front of the existing
                    ' text. Exit Sub leaves any remaining Outbox files for a later run.
                    txtLog.Text = Now.ToString("dd/MM/yyyy HH:mm:ss") & " - " & msg & vbCrLf & txtLog.Text
                    Exit Sub
                Catch ex As Exception
                    txtLog.Text = Now.ToString("dd/MM/yyyy HH:mm:ss") & " - " & ex.Message & vbCrLf & txtLog.Text
                    Exit Sub
                End Try

                'adds to log text
                If My.Application.UICulture.Name = "en" Then txtLog.Text = Now.ToString("dd/MM/yyyy HH:mm:ss") & " - File """ & fileName & """ sent successfully" & vbCrLf & txtLog.Text
                If My.Application.UICulture.Name = "it" Then txtLog.Text = Now.ToString("dd/MM/yyyy HH:mm:ss") & " - Il file """ & fileName & """ è stato spedito correttamente" & vbCrLf & txtLog.Text
            End If
        Next

    End Sub

    ''' <summary>
    ''' Starts the configured program and returns at once without waiting for it. The id is put in
    ''' place of {0} in the argument format.
    ''' </summary>
    Private Sub SentPostProcess(ByVal docId As String)
        ' Prepare the process to run
        Dim sentPostProcess As New Process()
        sentPostProcess.StartInfo.FileName = My.Settings.SentPostProcess
        'enter the parameters for the command line
        sentPostProcess.StartInfo.Arguments = String.Format(My.Settings.ReceivePostProcessArguments, docId)
        ' Run the external process
        sentPostProcess.Start()
    End Sub

    Friend Sub CheckForNewMessages(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsBtnCheck.Click, CheckToolStripMenuItem.Click

        ' Every downloaded message is counted, whatever its type, and the count numbers the log
        ' and popup entries.
        Dim newMsgNum As Integer = 0
        Dim newMsgHeader As String = ""
        Dim newMsg As String = ""

        'downloads messages
        Dim receivedMessageList As New List(Of Message)
        Try
            ' The list is filled in place. Any failure ends the check before anything is saved or
            ' acknowledged.
            Communication.Receive(TransportProtocol.SMTP, receivedMessageList)
        Catch ebex As ebMSException
            Dim msg As String = ebex.Message & vbCrLf
            For Each entry As DictionaryEntry In ebex.Data
                msg += entry.Key & ": " & entry.Value & vbCrLf
            Next
            txtLog.Text = Now.ToString("dd/MM/yyyy HH:mm:ss") & " - ERROR: " & msg & vbCrLf & txtLog.Text
            Exit Sub
        Catch ex As Exception
            txtLog.Text = Now.ToString("dd/MM/yyyy HH:mm:ss") & " - ERROR: " & ex.Message & vbCrLf & txtLog.Text
            Exit Sub
        End Try

        'sets global popup messages
        If My.Application.UICulture.Name = "en" Then newMsg = Application.ProductName & " received the following new messages:" & vbCrLf & vbCrLf
        If My.Application.UICulture.Name = "it" Then newMsg = Application.ProductName & " ha ricevuto i seguenti nuovi messaggi:" & vbCrLf & vbCrLf

        ' 1) Downloads messages and parses to type non error/ack/UI
        ' - add/del recipient, service, action
        ' 2) On non error/ack/UI prepare receipt and send
        ' 3) Updates db
        ' - Add row / set ackReceived / set error
        ' - Add msg in sentBox with errors
        ' 4) Add content to local ui files

        'goes through each new message
        For Each NewMessage As Message In receivedMessageList

            newMsgNum += 1

            ' Only user messages are stored and acknowledged. Error and ack messages only update
            ' the sent row named by RefToMessageId.
            If NewMessage.Type = MessageType.UserMessage Then

                ' A repeated MessageId is marked discarded and its payload goes to the Discarded
                ' folder. It is not saved to the database again.
                If DB.ReceivedMessageExists(NewMessage.MessageId) Then
                    NewMessage.Discarded = True
                    NewMessage.SavePayloadToDisk("\Discarded")
                End If

                'tests if the message is not of a type discarded
                'because it's already been received
                If Not NewMessage.Discarded Then
                    'adds the message to db
                    DB.SaveMessage(NewMessage)
                    'saves the message xml on disk
                    NewMessage.SavePayloadToDisk("\Inbox")

                    'postprocessing
                    If My.Settings.EnableReceivePostProcess Then
                        ' This has to follow SaveMessage, because the number is read from the row
                        ' that call inserts.
                        Dim id As Integer = DB.GetReceivedMessageNumber(NewMessage.MessageId)

                        ' The id is the inbox row number looked up after the save. With
                        ' StartupPath C:\App, party P1 and number 42 this gives
                        ' C:\App\Inbox\DORRINOR_P1_42.xml, the file SavePayloadToDisk wrote.
                        Dim xmlfile As String = Application.StartupPath & "\Inbox\DORRINOR_" & NewMessage.PartyIdFrom & "_" & id & ".xml"
                        ReceivePostProcess(xmlfile)

                    End If

                    NewMessage.SaveSOAPMessageToDisk("\InboxEBMS")
                End If

                'prepares and sends receipt message (ack)
                Dim m As New Message
                'preparing
                Try
                    ' The receipt is prepared for discarded duplicates too, since this block is
                    ' outside the Discarded test. When this returns False nothing is sent and the
                    ' ack is not marked as sent.
                    Dim prepared As Boolean = m.PrepareReceiptMessage(NewMessage.PartyIdFrom, NewMessage.MessageId, NewMessage)
                    'sending
                    If prepared Then
                        Communication.Send(m) '<----------------
                        ' The ack is marked only after Send returns. A failed send is logged below
                        ' and the loop moves on to the next message.
                        DB.SetAckSent(NewMessage.MessageId)
                    End If
                Catch ex As Exception
                    txtLog.Text = Now.ToString("dd/MM/yyyy HH:mm:ss") & " - Can't send receipt message (ack) for message id """ & NewMessage.MessageId & """: " & ex.Message & vbCrLf & txtLog.Text
                    newMsgHeader = Now.ToString("dd/MM/yyyy HH:mm:ss") & " - Can't send receipt message (ack) for message id """ & NewMessage.MessageId & """: " & ex.Message & vbCrLf & newMsgHeader
                End Try

            ElseIf NewMessage.Type = MessageType.ErrorMessage Then
                'sets error description in the row of the refered (am error message doesn't have a ref message id)
                DB.SetErrorReceived(NewMessage.RefToMessageId, NewMessage.ErrorDescription)
            ElseIf NewMessage.Type = MessageType.Acknowledge Then
                'updates the record of the sent message with the ack received
                'ack is always a ref message of a usermessage (it never come out as receipt of an ack)
                DB.SetAckReceived(NewMessage.RefToMessageId)

            End If

            Dim discardedString As String = ""
            If NewMessage.Discarded And My.Application.UICulture.Name = "en" Then discardedString = " - DISCARDED"
            If NewMessage.Discarded And My.Application.UICulture.Name = "it" Then discardedString = " - SCARTATO"

            If My.Application.UICulture.Name = "en" Then newMsgHeader = newMsgHeader & "New message #" & newMsgNum & ": from """ & NewMessage.AddressFrom & """ - type: " & NewMessage.Type.ToString & " - validity: " & NewMessage.PayloadValidity.ToString & " - envelope: " & NewMessage.EnvelopeValidity.ToString & discardedString & vbCrLf
            If My.Application.UICulture.Name = "it" Then newMsgHeader = newMsgHeader & "Nuovo messaggio #" & newMsgNum & ": da """ & NewMessage.AddressFrom & """ - tipo: " & NewMessage.Type.ToString & " - validità: " & NewMessage.PayloadValidity.ToString & " - busta: " & NewMessage.EnvelopeValidity.ToString & discardedString & vbCrLf
            If My.Application.UICulture.Name = "en" Then newMsg = newMsg & newMsgNum & ": from """ & NewMessage.AddressFrom & """ - type: " & NewMessage.Type.ToString & discardedString
            If My.Application.UICulture.Name = "it" Then newMsg = newMsg & newMsgNum & ": da """ & NewMessage.AddressFrom & """ - tipo: " & NewMessage.Type.ToString & discardedString
            If NewMessage.HasErrors Then
                If My.Application.UICulture.Name = "en" Then newMsgHeader = newMsgHeader & vbTab & "Received message contains an error: " & NewMessage.ErrorDescription & vbCrLf
                If My.Application.UICulture.Name = "it" Then newMsgHeader = newMsgHeader & vbTab & "Il messaggio ricevuto contiene un errore: " & NewMessage.ErrorDescription & vbCrLf
                If My.Application.UICulture.Name = "en" Then newMsg = newMsg & " - contains ERRORS" & vbCrLf
                If My.Application.UICulture.Name = "it" Then newMsg = newMsg & " - contiene ERRORI" & vbCrLf
            End If
            newMsg = newMsg & vbCrLf
        Next

        'updates log text
        If My.Application.UICulture.Name = "en" Then
            ' Only the "en" and "it" culture names get text. Any other name, such as en-US, logs
            ' nothing here.
            If receivedMessageList.Count = 0 Then txtLog.Text = Now.ToString("dd/MM/yyyy HH:mm:ss") & " - No new messages" & vbCrLf & txtLog.Text
        End If
        If My.Application.UICulture.Name = "it" Then
            If receivedMessageList.Count = 0 Then txtLog.Text = Now.ToString("dd/MM/yyyy HH:mm:ss") & " - Nessun nuovo messaggio" & vbCrLf & txtLog.Text
        End If

        'updates log text
        If receivedMessageList.Count > 0 Then
            ' A count of 1 picks the singular wording. Any larger count picks the plural.
            If receivedMessageList.Count = 1 Then
                If My.Application.UICulture.Name = "en" Then txtLog.Text = Now.ToString("dd/MM/yyyy HH:mm:ss") & " - Downloaded " & receivedMessageList.Count & " new message" & vbCrLf & newMsgHeader & vbCrLf & txtLog.Text
                If My.Application.UICulture.Name = "it" Then txtLog.Text = Now.ToString("dd/MM/yyyy HH:mm:ss") & " - Scaricati " & receivedMessageList.Count & " nuovo messaggio" & vbCrLf & newMsgHeader & vbCrLf & txtLog.Text
            Else
                If My.Application.UICulture.Name = "en" Then txtLog.Text = Now.ToString("dd/MM/yyyy HH:mm:ss") & " - Downloaded " & receivedMessageList.Count & " new messages" & vbCrLf & newMsgHeader & vbCrLf & txtLog.Text
                If My.Application.UICulture.Name = "it" Then txtLog.Text = Now.ToString("dd/MM/yyyy HH:mm:ss") & " - Scaricati " & receivedMessageList.Count & " nuovi messaggi" & vbCrLf & newMsgHeader & vbCrLf & txtLog.Text
            End If
            'only displays popup messages if the main window is minimized and the system tray is on
            If Me.WindowState = FormWindowState.Minimized And trayIcon01.Visible Then
                'show popup
                trayIcon01.ShowBalloonTip(10, Application.ProductName, newMsg, ToolTipIcon.Info)
            End If
        End If

        'updates InBox datagrid
        InBoxTableAdapter.Fill(DS_InBox.InBox)

        'updates SentBox datagrid
        SentBoxTableAdapter.Fill(DS_SentBox.SentBox)

    End Sub

    Private Sub ReceivePostProcess(ByVal xmlFile As String)

        Dim receivePostProcess As New Process()

        receivePostProcess.StartInfo.FileName = My.Settings.ReceivePostProcess

        'enter the parameters for the command line
        receivePostProcess.StartInfo.Arguments = String.Format(My.Settings.ReceivePostProcessArguments, EscapeCommandLineValue(xmlFile))

        ' Run the external process
        receivePostProcess.Start()
    End Sub

    ''' <summary>
    ''' Escapes a value so it stays one argument under the usual Windows command-line parsing, as
    ''' long as the format string puts quotes around the placeholder. Examples: a"b becomes a\"b,
    ''' a\"b becomes a\\\"b, and C:\dir\ becomes C:\dir\\. Null or empty values are returned
    ''' unchanged.
    ''' </summary>
    Private Shared Function EscapeCommandLineValue(ByVal value As String) As String
        If String.IsNullOrEmpty(value) Then Return value
        'backslashes before a quote are doubled and the quote itself is escaped,
        'so the value cannot close a quoted argument
        Dim result As String = System.Text.RegularExpressions.Regex.Replace(value, "(\\*)""", "$1$1\""")
        'trailing backslashes are doubled so they cannot escape a closing quote
        Return System.Text.RegularExpressions.Regex.Replace(result, "(\\+)$", "$1$1")
    End Function


    Private Sub ShowSettingsForm(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles OptionsToolStripMenuItem.Click, tsBtnSettings.Click
        ' The timer intervals are read only at load. The auto-check tick re-reads only the enabled
        ' flag.
        frmSettings.ShowDialog()
    End Sub

    Private Sub ShowAboutForm(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles AboutToolStripMenuItem.Click
        frmAbout.ShowDialog()
    End Sub

    Private Sub Quit(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ExitToolStripMenuItem.Click, ExitToolStripMenuItem1.Click
        ' Application.Exit raises FormClosing, so the confirmation still applies and answering No
        ' keeps the application running.
        Application.Exit()
    End Sub

    Private Sub OnMainFormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles MyBase.FormClosing
        If My.Application.UICulture.Name = "en" Then
            ' DefaultButton2 makes No the default, so pressing Enter does not close the
            ' application.
            If MsgBox("Close " & Application.ProductName & "?", MsgBoxStyle.Question + MsgBoxStyle.YesNo + MsgBoxStyle.DefaultButton2, Application.ProductName) = MsgBoxResult.No Then e.Cancel = True
        End If
        If My.Application.UICulture.Name = "it" Then
            If MsgBox("Chiudere " & Application.ProductName & "?", MsgBoxStyle.Question + MsgBoxStyle.YesNo + MsgBoxStyle.DefaultButton2, Application.ProductName) = MsgBoxResult.No Then e.Cancel = True
        End If
    End Sub

    Private Sub DisplayMessageWindow(ByVal sender As System.Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles gridInBox.CellDoubleClick
        ' RowIndex is -1 when the header is double-clicked.
        If e.RowIndex <> -1 Then
            ' inboxID is the column bound to the ID field.
            Dim messageNumber As String = CStr(gridInBox.Rows(e.RowIndex).Cells(inboxID.Index).Value)
            Dim messageWin As New frmShowMessage(messageNumber, CStr(gridInBox.Rows(e.RowIndex).Cells(sourceFilename.Index).Value))
            messageWin.ShowDialog()
        End If
    End Sub

    ''' <summary>
    ''' Minimizing hides the form and shows only the tray icon. Normal or maximized hides the icon
    ''' again.
    ''' </summary>
    Private Sub Main_Resize(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Resize
        Dim msg As String = ""
        If My.Application.UICulture.Name = "en" Then msg = Application.ProductName & " is running in background." & vbCrLf
        If My.Application.UICulture.Name = "it" Then msg = Application.ProductName & " è in esecuzione in background." & vbCrLf
        Select Case Me.WindowState
            Case FormWindowState.Normal, FormWindowState.Maximized
                trayIcon01.Visible = False

            Case FormWindowState.Minimized
                If My.Application.UICulture.Name = "en" Then msg += Application.ProductName & " will " & IIf(My.Settings.AutoCheck_Enabled, "", "NOT ") & "check for new messages" & IIf(My.Settings.AutoCheck_Enabled, " every " & My.Settings.AutoCheck_Time & " minutes", "")
                If My.Application.UICulture.Name = "it" Then msg += Application.ProductName & IIf(My.Settings.AutoCheck_Enabled, "", " NON ") & " scaricherà i nuovi messaggi" & IIf(My.Settings.AutoCheck_Enabled, " ogni " & My.Settings.AutoCheck_Time & " minuti", "")

                'Shows the system tray icon
                trayIcon01.Visible = True
                trayIcon01.ShowBalloonTip(10, Application.ProductName, msg, ToolTipIcon.Info)

                'Hides the form
                Me.Visible = False
        End Select
    End Sub

    Private Sub RestoreApplication(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles RestoreToolStripMenuItem.Click, trayIcon01.DoubleClick
        trayIcon01.Visible = False
        ' The form is made visible before its state is reset, so the restore acts on a shown
        ' window.
        Me.Visible = True
        Me.WindowState = FormWindowState.Normal
    End Sub

    Private Sub btnDisplayCPA_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnDisplayCPA.Click
        Dim frm As New frmShowCPA()
        frm.ShowDialog()
    End Sub

    Private Sub DeleteFromPOP3ToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles DeleteFromPOP3ToolStripMenuItem.Click
        Dim frm As New frmDeletePopMail()
        frm.ShowDialog()
    End Sub

    Private Sub LaunchCPAFastEditorToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles LaunchCPAFastEditorToolStripMenuItem.Click
        ' Process.Start with a path or URL opens it with the shell's default handler.
        Process.Start(My.Settings.CPA_FastEditorUrl)

    End Sub

    ''' <summary>
    ''' Each tick starts the export program without waiting, so runs can overlap when one takes
    ''' longer than the interval.
    ''' </summary>
    Private Sub tmrExportPolling_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tmrExportPolling.Tick

        Dim exportProcess As New Process()
        exportProcess.StartInfo.FileName = My.Settings.ExportProcess
        exportProcess.StartInfo.Arguments = My.Settings.ExportProcessArguments

        exportProcess.Start()
        ' the program runs on; only this handle to it is released
        exportProcess.Dispose()

    End Sub

    '*********************************************
    ' These handles the reliability layer
    '*********************************************

    ' The timer's Tick is handled by EventManager (CheckReliabilityResend).
    Private Sub tmrReliability_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs)
        ' Outbox events are held off until the resend loop has finished.
        OutBoxFileSystemWatcher.EnableRaisingEvents = False

        Dim msgToResendList As List(Of Integer) = DB.GetResendMessageList()

        If msgToResendList IsNot Nothing Then
            For Each item As Integer In msgToResendList
                ' The stored message is written to the Resend folder and rebuilt under its
                ' original sentbox id, so the resend reuses that row.
                Dim fileName As String = DB.SaveMessageToFile(item, "Resend")

                If My.Application.UICulture.Name = "en" Then txtLog.Text = Now.ToString("dd/MM/yyyy HH:mm:ss") & " - Recreated message number " & item & " for resending: wait time for receipt (ACK) expired." & vbCrLf & txtLog.Text
                If My.Application.UICulture.Name = "it" Then txtLog.Text = Now.ToString("dd/MM/yyyy HH:mm:ss") & " - Ho ricreato il messaggio numero " & item & " per la rispedizione: è terminato il tempo di attesa per la ricevuta (ACK)." & vbCrLf & txtLog.Text

                Dim m As New Message
                m.PrepareMessageFromFile(Application.StartupPath & "\Resend\" & fileName, item)
                Try
                    Communication.Send(m)
                Catch ex As Exception
                    'the SentBox row stays: it holds the message sent before
                    'if exception purgeWaitForAck
                    DB.RemoveWaitForAck(m.MessageId)
                    'restarts the Outbox watch, as after the loop
                    OutBoxFileSystemWatcher.EnableRaisingEvents = True
                    Exit Sub
                End Try

                ' The resend file is deleted only after Send returns.
                My.Computer.FileSystem.DeleteFile(Application.StartupPath & "\Resend\" & fileName)

                'update SentBox datagrid
                SentBoxTableAdapter.Fill(DS_SentBox.SentBox)

                If My.Application.UICulture.Name = "en" Then txtLog.Text = Now.ToString("dd/MM/yyyy HH:mm:ss") & " - File """ & fileName & """ sent successfully" & vbCrLf & txtLog.Text
                If My.Application.UICulture.Name = "it" Then txtLog.Text = Now.ToString("dd/MM/yyyy HH:mm:ss") & " - Il file """ & fileName & """ è stato spedito correttamente" & vbCrLf & txtLog.Text
            Next
        End If

        OutBoxFileSystemWatcher.EnableRaisingEvents = True

    End Sub


    Private Sub tmrAutoCheck_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs)
        ' The timer's Tick is handled by EventManager, which likewise checks the setting again on
        ' every tick, so turning it off stops checks even though the timer keeps running.
        If My.Settings.AutoCheck_Enabled Then CheckForNewMessages(Nothing, Nothing)
    End Sub

    ''' <summary>
    ''' Communication's events go on as Main's events (sender is the EventType value), which
    ''' EventManager handles, forwarding included.
    ''' </summary>
    Private Sub MessageSentHandler(ByVal sender As System.Object, ByVal e As MSH2EventArgs)
        RaiseEvent MessageSent(sender, e)
    End Sub

    Private Sub MessageReceivedHandler(ByVal sender As System.Object, ByVal e As MSH2EventArgs)
        Select Case sender
            Case EventType.AckReceived : RaiseEvent AckMessageReceived(sender, e)
            Case EventType.ErrorMessageReceived : RaiseEvent ErrorMessageReceived(sender, e)
            Case EventType.SimpleMailReceived
                RaiseEvent SimpleMailReceived(sender, e)
                RaiseEvent AttachmentSaved(EventType.AttachmentSaved, e)
            Case Else : RaiseEvent MessageReceived(sender, e)
        End Select
    End Sub
End Class
