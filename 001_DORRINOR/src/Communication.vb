Imports System.Linq
Imports System.Net.Mail
Imports System.Xml
Imports MailKit.Net.Pop3
Imports MailKit.Security
Imports MimeKit

Namespace Global.SharedComponents

    ''' <summary>
    ''' Sends messages by the transport their CPA gives (SMTP or HTTP POST), receives them from the
    ''' POP3 mailbox and forwards copies. A mail carries the envelope (application/soap+xml) and,
    ''' when it is not encrypted, the payload as its parts. The events have the EventType value as
    ''' sender.
    ''' </summary>
    Public Class Communication
        ''' <summary>
        ''' Receive raises MessageReceived once for each envelope mail, and SaveSimpleMail raises it
        ''' once for each saved attachment.
        ''' </summary>
        Public Shared Event MessageReceived(ByVal sender As Object, ByVal e As MSH2EventArgs)
        Public Shared Event MessageSent(ByVal sender As Object, ByVal e As MSH2EventArgs)

        ''' <summary>A failure throws.</summary>
        Public Shared Sub Send(ByVal message As Message)
            ' HTTP posts only the envelope's XML; every other Transport value goes by mail, where
            ' SendMail may add the payload as a second attachment.
            If message.Transport = TransportProtocol.HTTP Then
                Using client As New Net.WebClient
                    client.Encoding = System.Text.Encoding.UTF8
                    client.Headers(Net.HttpRequestHeader.ContentType) = "application/soap+xml; charset=utf-8"
                    ' UploadString posts the body and waits for the reply, which is ignored; an
                    ' HTTP error status throws here, before MessageSent.
                    client.UploadString(message.AddressTo, message.SOAPMessage.OuterXml)
                End Using
            Else
                SendMail(message.AddressTo, message)
            End If
            ' Reached only when the transport returned without throwing, so a failed send raises
            ' no success event.
            RaiseEvent MessageSent(EventType.MessageSent_Success, New MSH2EventArgs(message))
        End Sub

        ''' <summary>
        ''' Downloads every mail of the POP3 mailbox (messages come in by mail only) and deletes
        ''' them from the server. A mail with an envelope becomes a Message in the list; a simple
        ''' mail (SimpleMail_Subject) from an allowed address has its attachments saved into
        ''' SimpleMail_InboxFolder; other mails are dropped.
        ''' </summary>
        Public Shared Sub Receive(ByVal protocol As TransportProtocol, ByVal messages As List(Of Message))
            Using client As New Pop3Client
                ' With SSL on, Auto lets MailKit choose SSL on connect or STARTTLS by port;
                ' otherwise the session is plain text.
                client.Connect(My.Settings.POP_Host, My.Settings.POP_Port, If(My.Settings.POP_Enable_SSL, SecureSocketOptions.Auto, SecureSocketOptions.None))
                client.Authenticate(My.Settings.POP_Username, My.Settings.POP_Password)
                ' In POP3, DeleteMessage only marks a mail, so the indexes stay stable during the
                ' loop; the marked mails go when Disconnect(True) ends the session.
                For i As Integer = 0 To client.Count - 1
                    Dim mail As MimeMessage = client.GetMessage(i)
                    Dim from As String = mail.From.Mailboxes.First.Address
                    ' A mail with the simple-mail subject never reaches the envelope branch, even
                    ' when its sender is refused and it is only deleted.
                    If My.Settings.SimpleMail_Enable AndAlso mail.Subject = My.Settings.SimpleMail_Subject Then
                        ' With UseApprovedAddr off, every sender is accepted; otherwise the From
                        ' address must be found by the list's Contains.
                        If Not My.Settings.SimpleMail_UseApprovedAddr OrElse My.Settings.SimpleMail_ApprovedAddresses.Contains(from) Then SaveSimpleMail(mail, from)
                    Else
                        ' BodyParts includes parts nested in multiparts, and only the first
                        ' application/soap+xml part counts as the envelope.
                        Dim envelope As MimePart = mail.BodyParts.OfType(Of MimePart).FirstOrDefault(Function(p) p.ContentType.IsMimeType("application", "soap+xml"))
                        If envelope IsNot Nothing Then
                            Dim m As New Message
                            ' The envelope gives type, IDs and the CPA checks, while both
                            ' addresses come from the mail headers.
                            m.ParseSOAPMessage(ReadXml(envelope))
                            m.AddressFrom = from
                            m.AddressTo = mail.To.Mailboxes.First.Address
                            messages.Add(m)
                            ' The event is chosen after parsing, so the validity set by the CPA
                            ' check decides it.
                            RaiseEvent MessageReceived(ReceivedEventType(m), New MSH2EventArgs(m))
                        End If
                    End If
                    ' Every mail read here is marked, whether it was kept, saved or dropped.
                    client.DeleteMessage(i)
                Next
                client.Disconnect(True)
            End Using
        End Sub

        ''' <summary>Mails a copy of the message to address.</summary>
        Public Shared Sub Forward(ByVal address As String, ByVal message As Message)
            SendMail(address, message)
        End Sub

        Private Shared Sub SendMail(ByVal address As String, ByVal message As Message)
            ' The body text is empty, so the content travels only as attachments.
            Using mail As New MailMessage(My.Settings.MyEmailAddress, address, My.Settings.SMTP_Subject, "")
                If message.SOAPMessage IsNot Nothing Then mail.Attachments.Add(XmlAttachment(message.SOAPMessage, "envelope.xml", "application/soap+xml"))
                ' an encrypted payload travels only inside the envelope
                If message.SOAPPayload IsNot Nothing AndAlso message.SecurityLevel <> MessageSecurityLevel.PayloadEncrypted AndAlso message.SecurityLevel <> MessageSecurityLevel.Full Then
                    mail.Attachments.Add(XmlAttachment(message.SOAPPayload, "payload.xml", "text/xml"))
                End If
                ' Disposing the MailMessage also disposes its attachments and their memory
                ' streams.
                Using client As New SmtpClient(My.Settings.SMTP_Host, My.Settings.SMTP_Port)
                    client.EnableSsl = My.Settings.SMTP_Enable_SSL
                    ' With no SMTP_Username, no credentials are set and the mail is sent without
                    ' authentication.
                    If Not String.IsNullOrEmpty(My.Settings.SMTP_Username) Then client.Credentials = New Net.NetworkCredential(My.Settings.SMTP_Username, My.Settings.SMTP_Password)
                    client.Send(mail)
                End Using
            End Using
        End Sub

        Private Shared Function XmlAttachment(ByVal doc As XmlDocument, ByVal name As String, ByVal mediaType As String) As Attachment
            Dim content As New System.IO.MemoryStream
            doc.Save(content)
            ' Rewinding lets the attachment read the saved XML from the start; otherwise it would
            ' read nothing.
            content.Position = 0
            Return New Attachment(content, name, mediaType)
        End Function

        Private Shared Function ReadXml(ByVal part As MimePart) As XmlDocument
            ' Kept whitespace leaves the envelope as it was signed, so verifying in
            ' ParseSOAPMessage can still match.
            Dim doc As New XmlDocument With {.PreserveWhitespace = True}
            Using content As New System.IO.MemoryStream
                ' DecodeTo removes the transfer encoding, such as base64, so Load reads the raw
                ' XML.
                part.Content.DecodeTo(content)
                content.Position = 0
                doc.Load(content)
            End Using
            Return doc
        End Function

        Private Shared Sub SaveSimpleMail(ByVal mail As MimeMessage, ByVal from As String)
            ' The folder is relative to the program's folder, and CreateDirectory does nothing
            ' when it already exists.
            Dim folder As String = System.IO.Path.Combine(Application.StartupPath, My.Settings.SimpleMail_InboxFolder)
            System.IO.Directory.CreateDirectory(folder)
            For Each part As MimePart In mail.Attachments.OfType(Of MimePart)()
                ' GetFileName drops any directory part of the attachment's name, so the file lands
                ' in folder; File.Create replaces a file of the same name.
                Dim m As New Message With {.Direction = MessageDirection.In, .AddressFrom = from, .AddressTo = mail.To.Mailboxes.First.Address, .Filename = System.IO.Path.GetFileName(part.FileName)}
                Dim path As String = System.IO.Path.Combine(folder, m.Filename)
                ' The file is closed before Load reads it back.
                Using file As System.IO.Stream = System.IO.File.Create(path)
                    part.Content.DecodeTo(file)
                End Using
                Try
                    m.SOAPPayload = New XmlDocument
                    m.SOAPPayload.Load(path)
                Catch ex As XmlException
                    ' an attachment that is no XML document is saved but carries no payload
                    m.SOAPPayload = Nothing
                End Try
                ' Raised for each attachment with its saved path, even when SOAPPayload is
                ' Nothing.
                RaiseEvent MessageReceived(EventType.SimpleMailReceived, New MSH2EventArgs(m, path))
            Next
        End Sub

        ''' <summary>
        ''' Signal types are tested first, so an ack or error never reports payload validity; for
        ''' example, a user message with NotTested gives MessageReceived_NotValidable.
        ''' </summary>
        Private Shared Function ReceivedEventType(ByVal m As Message) As EventType
            If m.Type = MessageType.Acknowledge Then Return EventType.AckReceived
            If m.Type = MessageType.ErrorMessage Then Return EventType.ErrorMessageReceived
            If m.PayloadValidity = SchemaValidity.Valid Then Return EventType.MessageReceived_SchemaValid
            If m.PayloadValidity = SchemaValidity.Invalid Then Return EventType.MessageReceived_SchemaInvalid
            Return EventType.MessageReceived_NotValidable
        End Function

    End Class

End Namespace
