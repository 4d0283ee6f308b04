Imports System.Linq
Imports System.Windows.Forms

' The screens are shown non-modally (under Xvfb) and driven through their controls.
Public Class ScreenTests

    ''' <summary>
    ''' The shared default settings instance, the same one UseLocalServers edits, so changes carry
    ''' from test to test unless a Finally block puts them back.
    ''' </summary>
    Private ReadOnly Settings As DORRINOR.My.MySettings = DORRINOR.My.MySettings.Default

    ''' <summary>Sets a setting the way the user does, through the row of the settings grid.</summary>
    Private Shared Sub SetInGrid(ByVal grid As PropertyGrid, ByVal name As String, ByVal value As Object)
        ' Climbs from the selected row to the root, then searches two levels down (category rows,
        ' then their property rows) for the label; Single throws if no row or more than one row
        ' matches.
        Dim root As GridItem = grid.SelectedGridItem
        While root.Parent IsNot Nothing : root = root.Parent : End While
        Dim row As GridItem = root.GridItems.Cast(Of GridItem).SelectMany(Function(c) c.GridItems.Cast(Of GridItem)).Single(Function(r) r.Label = name)
        ' Writes through the row's property descriptor on the grid's selected object, as an edit
        ' in the grid would.
        row.PropertyDescriptor.SetValue(grid.SelectedObject, value)
    End Sub

    <Fact>
    Public Sub SettingsOkSavesChangedSetting()
        UseLocalServers()
        ' A fresh GUID makes the host unique, so a value saved by an earlier run can't make the
        ' assertion pass.
        Dim host As String = "smtp-" & Guid.NewGuid().ToString("N") & ".example.test"
        Try
            Using frm As New frmSettings()
                frm.Show()
                SetInGrid(frm.pgSettings, "SMTP_Host", host)
                frm.btnOK.PerformClick()
            End Using
            ' Reload discards in-memory values and reads back what was persisted, so the assertion
            ' checks what OK saved.
            Settings.Reload()
            Assert.Equal(host, Settings.SMTP_Host)
            ' untouched settings keep their defaults through the save
            Assert.Equal(Settings.Properties("NS_tp").DefaultValue, Settings.NS_tp)
            Assert.Equal(10, Settings.AutoCheck_Time)
        Finally
            ' Reset brings every setting back to its default before UseLocalServers reapplies the
            ' test servers.
            Settings.Reset()
            UseLocalServers()
        End Try
    End Sub

    <Fact>
    Public Sub SettingsCancelDropsEdits()
        UseLocalServers()
        Try
            Using frm As New frmSettings()
                frm.Show()
                SetInGrid(frm.pgSettings, "SMTP_Subject", "[changed]")
                frm.btnCancel.PerformClick()
            End Using
            ' Checked without Reload, so Cancel must also leave the in-memory setting unchanged.
            Assert.NotEqual("[changed]", Settings.SMTP_Subject)
        Finally
            UseLocalServers()
        End Try
    End Sub

    ''' <summary>Opens the screen until the mails tagged with <paramref name="tag"/> have arrived.</summary>
    Private Shared Function OpenDeletePopMail(ByVal tag As String, ByVal count As Integer) As frmDeletePopMail
        ' Up to 50 attempts 200 ms apart (about 10 seconds of sleeping). Each attempt opens a new
        ' form and reads its list right after Show. Forms that fall short are closed, and the
        ' caller disposes the returned one.
        For attempt As Integer = 1 To 50
            Dim frm As New frmDeletePopMail()
            frm.Show()
            If Subjects(frm, tag).Length >= count Then Return frm
            frm.Close()
            Threading.Thread.Sleep(200)
        Next
        Throw New TimeoutException("mails not delivered")
    End Function

    Private Shared Function Subjects(ByVal frm As frmDeletePopMail, ByVal tag As String) As String()
        ' The second column holds the subject; matching the run's tag ignores other mail in the
        ' mailbox.
        Return frm.lvMails.Items.Cast(Of ListViewItem).Select(Function(i) i.SubItems(1).Text).Where(Function(s) s.EndsWith(tag)).ToArray()
    End Function

    <Fact>
    Public Sub DeletePopMailDeletesSelectedMailOnly()
        UseLocalServers()
        Dim tag As String = Guid.NewGuid().ToString("N")
        ' Port 2525 is the SMTP port UseLocalServers configures, and both mails go to user1, whose
        ' mailbox the screen reads.
        Using smtp As New Net.Mail.SmtpClient("127.0.0.1", 2525)
            smtp.Send("user2@example.test", "user1@example.test", "keep " & tag, "first")
            smtp.Send("user2@example.test", "user1@example.test", "delete " & tag, "second")
        End Using
        Using frm As frmDeletePopMail = OpenDeletePopMail(tag, 2)
            ' The first column of the kept mail's row must show the sender.
            Assert.Contains("user2@example.test", frm.lvMails.Items.Cast(Of ListViewItem).First(Function(i) i.SubItems(1).Text = "keep " & tag).Text)
            frm.lvMails.Items.Cast(Of ListViewItem).First(Function(i) i.SubItems(1).Text = "delete " & tag).Selected = True
            frm.btnDelete.PerformClick()
            Assert.Equal({"keep " & tag}, Subjects(frm, tag))
            ' leaves user1's mailbox as it was
            frm.lvMails.Items.Cast(Of ListViewItem).First(Function(i) i.SubItems(1).Text = "keep " & tag).Selected = True
            ' Deleting the kept mail too leaves no mail from this run behind.
            frm.btnDelete.PerformClick()
        End Using
    End Sub

    <Fact>
    Public Sub DeletePopMailShowsConnectionFailure()
        UseLocalServers()
        ' Port 1 makes the POP connection fail, and Finally restores port 2110.
        Settings.POP_Port = 1
        Try
            Using frm As New frmDeletePopMail()
                frm.Show()
                Assert.Empty(frm.lvMails.Items)
                Assert.StartsWith("Can't read the mailbox", frm.lblStatus.Text)
            End Using
        Finally
            UseLocalServers()
        End Try
    End Sub

End Class
