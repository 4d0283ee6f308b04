''' <summary>
''' Lists the .xml files in the CPA folder under the startup path in a toolbar combo box and shows
''' the chosen one in an embedded browser. Index 0 of the combo box is reserved for a prompt.
''' Choosing an item or pressing Open loads it; the title shows a wait text until the document
''' completes and then shows the file name. Print opens the browser's print preview.
''' </summary>
Public Class frmShowCPA

    Sub New()

        ' Questa chiamata è richiesta da Progettazione Windows Form.
        InitializeComponent()

        ' Aggiungere le eventuali istruzioni di inizializzazione dopo la chiamata a InitializeComponent().

    End Sub

    Private Sub showPrintPreviewDialog(ByVal sender As Object, ByVal e As System.EventArgs) Handles tsBtnPrint.Click
        wbCPA.ShowPrintPreviewDialog()
    End Sub


    Private Sub frmShowCPA_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Dim CpaFilename As String
        Dim CpaFileInfo As IO.FileInfo

        'Clears combobox
        tsCbCpaFilename.Items.Clear()

        ' The prompt entry is added only for the en and it cultures. ShowSelectedCPA skips index
        ' 0, so the prompt is never navigated to.
        If My.Application.UICulture.Name = "en" Then tsCbCpaFilename.Items.Add(" Select CPA to display and press Open...")
        If My.Application.UICulture.Name = "it" Then tsCbCpaFilename.Items.Add(" Selezionare il CPA da visualizzare e premere Apri...")

        'Populates combobox with local CPAs
        For Each CpaFilename In My.Computer.FileSystem.GetFiles(Application.StartupPath & "\CPA")
            CpaFileInfo = My.Computer.FileSystem.GetFileInfo(CpaFilename)
            If CpaFileInfo.Extension = ".xml" Then
                tsCbCpaFilename.Items.Add(CpaFileInfo.Name)
            End If
        Next

        'Select default CPA
        tsCbCpaFilename.SelectedIndex = 0

    End Sub

    Private Sub wbCPA_DocumentCompleted(ByVal sender As System.Object, ByVal e As System.Windows.Forms.WebBrowserDocumentCompletedEventArgs) Handles wbCPA.DocumentCompleted
        ' The title is replaced only after navigation finishes, so the wait text stays up while
        ' the file loads.
        Me.Text = tsCbCpaFilename.SelectedItem.ToString
    End Sub

    ''' <summary>
    ''' This handles both the Open click and a selection change. Picking an item loads it at once,
    ''' and Open reloads the current item.
    ''' </summary>
    Private Sub ShowSelectedCPA(ByVal sender As Object, ByVal e As System.EventArgs) Handles tsBtnOpen.Click, tsCbCpaFilename.SelectedIndexChanged
        Dim CpaFile As String

        If tsCbCpaFilename.SelectedIndex <> 0 Then
            CpaFile = Application.StartupPath & "\CPA\" & tsCbCpaFilename.SelectedItem.ToString
            If My.Application.UICulture.Name = "en" Then Me.Text = "Loading..."
            If My.Application.UICulture.Name = "it" Then Me.Text = "Attendere prego..."

            Try

                wbCPA.Navigate(CpaFile)

            Catch ex As Exception
                MsgBox("Error loading file """ & tsCbCpaFilename.SelectedItem.ToString & """, please check source folder", _
                        MsgBoxStyle.Exclamation, _
                        Application.ProductName)
                ' If Navigate throws, the form is disposed after the message box.
                Me.Dispose()

            End Try

        End If

    End Sub
End Class
