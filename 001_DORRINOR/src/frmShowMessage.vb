''' <summary>
''' Displays a received message file in an embedded browser and keeps the form hidden until a file
''' to show is settled. Load looks for the file under Inbox in the startup path first, then at the
''' filename as given. If neither exists, it offers to rebuild the file from the database payload
''' keyed by the message number. If the user declines or the rebuild fails, the form is disposed.
''' The title moves from Loading... to the message name once the document completes.
''' </summary>
Public Class frmShowMessage

    Private messageNumber As String
    Private filename As String

    ''' <summary>
    ''' messageNumberToShow is the key used to fetch the payload from the database. filenameToShow is
    ''' looked for under Inbox first, then as given.
    ''' </summary>
    Sub New(ByVal messageNumberToShow As String, ByVal filenameToShow As String)

        ' Questa chiamata è richiesta da Progettazione Windows Form.
        InitializeComponent()

        ' Aggiungere le eventuali istruzioni di inizializzazione dopo la chiamata a InitializeComponent().
        messageNumber = messageNumberToShow
        filename = filenameToShow

    End Sub

    Private Sub showPrintPreviewDialog(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripButton1.Click
        wbMessage.ShowPrintPreviewDialog()
    End Sub

    Private Sub frmShowMessage_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Dim FromInbox As Boolean = True

        ' The form stays invisible so it does not flash on screen when Load ends up disposing it.
        Me.Visible = False

        If My.Computer.FileSystem.FileExists(System.IO.Path.Combine(Application.StartupPath, "Inbox\" & filename)) = False Then
            FromInbox = False

            If My.Computer.FileSystem.FileExists(filename) = False Then
                If MsgBox("Message """ & filename & """ does not exists in Inbox folder, do you want to recreate it from then database?", _
                        MsgBoxStyle.Question Or MsgBoxStyle.YesNo, _
                        Application.ProductName) = MsgBoxResult.Yes Then

                    Try
                        ' The payload is saved at the filename as given, not under Inbox. With
                        ' FromInbox now False, the browser navigates to that same path later in
                        ' Load.
                        DB.GetReceivedMessagePayload(messageNumber).Save(filename)

                    Catch ex As Exception
                        MsgBox(ex.Message, MsgBoxStyle.Critical, Application.ProductName)
                        Me.Dispose()
                        Exit Sub

                    End Try

                Else
                    Me.Dispose()
                    Exit Sub

                End If

            End If

        End If

        Me.Visible = True
        Me.Text = "Loading..."

        ' FromInbox remains True only when the Inbox copy was found, so the Inbox path is combined
        ' again here.
        If FromInbox Then
            wbMessage.Navigate(System.IO.Path.Combine(Application.StartupPath, "Inbox\" & filename))

        Else
            wbMessage.Navigate(filename)

        End If

    End Sub

    Private Sub wbMessage_DocumentCompleted(ByVal sender As System.Object, ByVal e As System.Windows.Forms.WebBrowserDocumentCompletedEventArgs) Handles wbMessage.DocumentCompleted
        ' The title shows the filename passed to the constructor, not the resolved path.
        Me.Text = "Message: " & filename
    End Sub

End Class
