' Keeps the labels above the sent and received message grids in step with the auto-filter state of
' each grid, in English or Italian depending on the application UI culture. Menu and toolbar
' handlers clear the on-screen log, open Explorer on the application folder, show the log viewer
' and event configurator as modal dialogs, and open the help address from settings. Eight events
' are declared, each with its own delegate type sharing the same sender and EventArgs signature.
Imports System.Runtime.CompilerServices
Imports SharedComponents
Imports SecurityModule
Imports DataGridViewAutoFilter
Partial Public Class Main
    Inherits System.Windows.Forms.Form

    Friend WithEvents txtLog As System.Windows.Forms.TextBox
    Friend WithEvents gridSentBox As System.Windows.Forms.DataGridView
    Friend WithEvents gridInBox As System.Windows.Forms.DataGridView
    Friend WithEvents lblReceivedMessages As System.Windows.Forms.Label
    Friend WithEvents lblSentMessages As System.Windows.Forms.Label

    ''''Handles the complete data binding for the sent messages filter
    Private Sub gridSentBox_DataBindingComplete(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewBindingCompleteEventArgs) Handles gridSentBox.DataBindingComplete
        'Get the filter status of the grid
        Dim strStatus As String = DataGridViewAutoFilterColumnHeaderCell.GetFilterStatus(gridSentBox)

        ' An empty status means no filter is active, so the label gets its plain title; only the
        ' exact culture names "en" and "it" change the text, and any other name leaves the label
        ' as it was.
        If String.IsNullOrEmpty(strStatus) = True Then
            'Not filtered at the moment
            If My.Application.UICulture.Name = "en" Then
                lblSentMessages.Text = "Sent messages"
            End If
            If My.Application.UICulture.Name = "it" Then
                lblSentMessages.Text = "Messaggi inviati"
            End If

        Else
            'Display filter information
            If My.Application.UICulture.Name = "en" Then
                ' The first two space-separated words of the status are used as the shown and
                ' total counts, so a status of "5 20" gives "showing 5 of 20 messages".
                lblSentMessages.Text = "Sent messages (filtered list, showing " & strStatus.Split(" "c)(0) & " of " & strStatus.Split(" "c)(1) & " messages)"
            End If
            If My.Application.UICulture.Name = "it" Then
                lblSentMessages.Text = "Messaggi inviati (lista filtrata, visualizzati " & strStatus.Split(" "c)(0) & " di " & strStatus.Split(" "c)(1) & " messaggi)"
            End If

        End If

    End Sub

    ''''''''''Handles the complete data binding for the inbox messages filter
    Private Sub gridInBox_DataBindingComplete(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewBindingCompleteEventArgs) Handles gridInBox.DataBindingComplete
        'Get the filter status of the grid
        Dim strStatus As String = DataGridViewAutoFilterColumnHeaderCell.GetFilterStatus(gridInBox)

        ' Same logic as the sent grid, applied to the inbox grid and its label.
        If String.IsNullOrEmpty(strStatus) = True Then
            'Not filtered at the moment
            If My.Application.UICulture.Name = "en" Then
                lblReceivedMessages.Text = "Received messages"
            End If
            If My.Application.UICulture.Name = "it" Then
                lblReceivedMessages.Text = "Messaggi ricevuti"
            End If

        Else
            'Display filter information
            If My.Application.UICulture.Name = "en" Then
                ' Words 0 and 1 of the status again supply the shown and total counts for the
                ' received list.
                lblReceivedMessages.Text = "Received messages (filtered list, showing " & strStatus.Split(" "c)(0) & " of " & strStatus.Split(" "c)(1) & " messages)"
            End If
            If My.Application.UICulture.Name = "it" Then
                lblReceivedMessages.Text = "Messaggi ricevuti (lista filtrata, visualizzati " & strStatus.Split(" "c)(0) & " di " & strStatus.Split(" "c)(1) & " messaggi)"
            End If

        End If

    End Sub

    Private Sub CleanConsoleLogToolStripMenuItem_Click(ByVal sender As Object, ByVal e As EventArgs) Handles CleanConsoleLogToolStripMenuItem.Click
        ' Only the text box contents are cleared; nothing written elsewhere is touched.
        txtLog.Clear()
    End Sub

    Private Sub OpenMSH2FolderToolStripMenuItem_Click(ByVal sender As Object, ByVal e As EventArgs) Handles OpenMSH2FolderToolStripMenuItem.Click
        Dim p As New Process
        p.StartInfo.FileName = "explorer.exe"
        ' The /n and /e switches make Explorer open a new window in explorer view, rooted at the
        ' folder the program started from.
        p.StartInfo.Arguments = "/n, /e, " + Application.StartupPath
        p.Start()
    End Sub
    Private Sub ViewLogsToolStripMenuItem_Click(ByVal sender As Object, ByVal e As EventArgs) Handles ViewLogsToolStripMenuItem.Click
        Dim frm As New frmLogViewer
        ' ShowDialog blocks this form until the log viewer is closed.
        frm.ShowDialog()
    End Sub

    ''' <summary>
    ''' One handler serves both the toolbar button and the menu item, so both open the same modal
    ''' configurator.
    ''' </summary>
    Private Sub tsBtnevents_Click(ByVal sender As Object, ByVal e As EventArgs) Handles tsBtnEvents.Click, tsMnEvents.Click
        Dim ev As New frmEventConfigurator
        ev.ShowDialog()
    End Sub
    Private Sub HelponlineToolStripMenuItem_Click(ByVal sender As Object, ByVal e As EventArgs) Handles HelponlineToolStripMenuItem.Click
        ' Passing the configured address to Process.Start lets the shell open it with the default
        ' handler for that address type.
        Process.Start(My.Settings.HelpUrl)
    End Sub

    ''' <summary>
    ''' Every delegate here has the same sender and EventArgs signature, so handlers receive no data
    ''' beyond the sender.
    ''' </summary>
    Public Delegate Sub AckMessageReceivedEventHandler(ByVal sender As Object, ByVal e As EventArgs)
    Public Delegate Sub AttachmentSavedEventHandler(ByVal sender As Object, ByVal e As EventArgs)
    Public Delegate Sub ErrorMessageReceivedEventHandler(ByVal sender As Object, ByVal e As EventArgs)
    Public Delegate Sub MessageReceivedEventHandler(ByVal sender As Object, ByVal e As EventArgs)
    Public Delegate Sub MessageSentEventHandler(ByVal sender As Object, ByVal e As EventArgs)
    Public Delegate Sub MessageSentFailureEventHandler(ByVal sender As Object, ByVal e As EventArgs)
    Public Delegate Sub SimpleMailReceivedEventHandler(ByVal sender As Object, ByVal e As EventArgs)
    Public Delegate Sub SimpleMailSentEventHandler(ByVal sender As Object, ByVal e As EventArgs)

    ''' <summary>
    ''' Each event is typed by its matching delegate; subscribers attach with AddHandler or a
    ''' Handles clause.
    ''' </summary>
    Public Event AckMessageReceived As AckMessageReceivedEventHandler
    Public Event AttachmentSaved As AttachmentSavedEventHandler
    Public Event ErrorMessageReceived As ErrorMessageReceivedEventHandler
    Public Event MessageReceived As MessageReceivedEventHandler
    Public Event MessageSent As MessageSentEventHandler
    Public Event MessageSentFailure As MessageSentFailureEventHandler
    Public Event SimpleMailReceived As SimpleMailReceivedEventHandler
    Public Event SimpleMailSent As SimpleMailSentEventHandler
End Class
