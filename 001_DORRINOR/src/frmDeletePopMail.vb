Public Class frmDeletePopMail

    Private Sub frmDeletePopMail_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ListMails()
    End Sub

    ''' <summary>
    ''' Opens a POP3 session with the POP_* settings. With SSL on, port 995 connects over SSL and any
    ''' other port uses STARTTLS.
    ''' </summary>
    Private Function ConnectPop() As MailKit.Net.Pop3.Pop3Client
        Dim client As New MailKit.Net.Pop3.Pop3Client()
        client.Connect(My.Settings.POP_Host, My.Settings.POP_Port, _
                       If(My.Settings.POP_Enable_SSL, MailKit.Security.SecureSocketOptions.Auto, MailKit.Security.SecureSocketOptions.None))
        client.Authenticate(My.Settings.POP_Username, My.Settings.POP_Password)
        Return client
    End Function

    ''' <summary>
    ''' Lists the waiting mails; each item keeps the mail's unique ID in its Tag.
    ''' </summary>
    Private Sub ListMails()
        lvMails.Items.Clear()
        Try
            Using client As MailKit.Net.Pop3.Pop3Client = ConnectPop()
                Dim uids As IList(Of String) = client.GetMessageUids()
                For i As Integer = 0 To client.Count - 1
                    Dim headers As MimeKit.HeaderList = client.GetMessageHeaders(i)
                    Dim item As ListViewItem = lvMails.Items.Add(headers(MimeKit.HeaderId.From))
                    item.SubItems.Add(headers(MimeKit.HeaderId.Subject))
                    item.SubItems.Add(headers(MimeKit.HeaderId.Date))
                    item.Tag = uids(i)
                Next
                client.Disconnect(True)
            End Using
            lblStatus.Text = lvMails.Items.Count & " message(s) waiting on " & My.Settings.POP_Host
        Catch ex As Exception
            lblStatus.Text = "Can't read the mailbox on " & My.Settings.POP_Host & ": " & ex.Message
        End Try
    End Sub

    ''' <summary>
    ''' Message numbers hold for one session only, so the selected mails are found again by their
    ''' unique ID. The server deletes them when the session quits.
    ''' </summary>
    Private Sub DeleteSelectedMails(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnDelete.Click
        Try
            Using client As MailKit.Net.Pop3.Pop3Client = ConnectPop()
                Dim uids As IList(Of String) = client.GetMessageUids()
                For Each item As ListViewItem In lvMails.SelectedItems
                    If uids.Contains(CStr(item.Tag)) Then client.DeleteMessage(uids.IndexOf(CStr(item.Tag)))
                Next
                client.Disconnect(True)
            End Using
            ListMails()
        Catch ex As Exception
            lblStatus.Text = "Can't delete from the mailbox on " & My.Settings.POP_Host & ": " & ex.Message
        End Try
    End Sub

    Private Sub btnClose_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnClose.Click
        Me.Close()
    End Sub
End Class
