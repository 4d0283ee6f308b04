Imports System.Data.OleDb
Imports System.IO

Public Class frmEventConfigurator

#Region "Form Events"

    Private argTextBox As DataGridViewTextBoxEditingControl
    Private modifiedGrid As Boolean = False
    Private validGrid As Boolean = True

    Private Sub EventConfigDataGridView_CellBeginEdit(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellCancelEventArgs) Handles EventConfigDataGridView.CellBeginEdit
        ' Starting any edit marks the grid as changed, even if the value ends up the same.
        modifiedGrid = True
    End Sub

    Private Sub EventConfigDataGridView_EditingControlShowing(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewEditingControlShowingEventArgs) Handles EventConfigDataGridView.EditingControlShowing

        'registro il textbox contenuto nella cella in corso di editing
        If EventConfigDataGridView.CurrentCell.Equals(EventConfigDataGridView.CurrentRow.Cells("colOtherArguments")) Then
            If TypeOf e.Control Is DataGridViewTextBoxEditingControl Then
                argTextBox = CType(e.Control, DataGridViewTextBoxEditingControl)
            End If
        Else
            ' Clearing the reference outside colOtherArguments keeps tokens from going into other
            ' columns.
            argTextBox = Nothing
        End If
    End Sub

    Private Sub EventConfigBindingSource_ListChanged(ByVal sender As Object, ByVal e As System.ComponentModel.ListChangedEventArgs) Handles EventConfigBindingSource.ListChanged
        ' Mono's grid adds a row for each ItemAdded, also for the one that commits a new row: rebuilding its rows drops the extra one.
        If EventConfigDataGridView.RowCount > EventConfigBindingSource.Count Then EventConfigBindingSource.ResetBindings(False)
    End Sub

    Private Sub SaveConfiguration(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles EventConfigBindingNavigatorSaveItem.Click

        'salvo la configurazione da database
        ' Mono's ContainerControl.Validate does not commit the cell being edited: the grid does it.
        Me.EventConfigDataGridView.EndEdit()
        Me.Validate()
        ' Mono's grid never raises RowValidating: its check runs here for the current row, and with
        ' no row left (the incomplete one deleted) nothing is invalid.
        If Type.GetType("Mono.Runtime") IsNot Nothing Then
            validGrid = True
            If Me.EventConfigDataGridView.CurrentRow IsNot Nothing Then EventConfigDataGridView_RowValidating(Me.EventConfigDataGridView, New DataGridViewCellCancelEventArgs(0, Me.EventConfigDataGridView.CurrentRow.Index))
        End If
        ' validGrid is set by RowValidating, which Validate above can trigger for the current row.
        If Not validGrid Then
            'la griglia non è valida, non salvo nulla
            If My.Application.UICulture.Name = "en" Then MsgBox("Grid is not valid, can't save", MsgBoxStyle.Exclamation, Application.ProductName)
            ' UI culture names are compared exactly, so only "en" and "it" get a message.
            If My.Application.UICulture.Name = "it" Then MsgBox("La griglia non è valida, impossibile salvare", MsgBoxStyle.Exclamation, Application.ProductName)
        Else
            'la griglia è valida, posso salvare i dati
            Me.EventConfigBindingSource.EndEdit()
            Me.TableAdapterManager.UpdateAll(Me.DS_EventConfig)
            'faccio il check sui token di ogni riga, ma proseguo in ogni caso
            For i As Integer = 0 To Me.EventConfigDataGridView.RowCount - 1
                ' The rows are already written to the database at this point, so an invalid token
                ' only raises a warning.
                If Not EventManager.ValidateTokens(CStr(Me.EventConfigDataGridView.Rows(i).Cells("colOtherArguments").FormattedValue)) Then
                    If My.Application.UICulture.Name = "en" Then MsgBox("WARNING: row " & CStr(i + 1) & " contains an invalid token, please correct", MsgBoxStyle.Exclamation, Application.ProductName)
                    If My.Application.UICulture.Name = "it" Then MsgBox("ATTENZIONE: la riga " & CStr(i + 1) & " contiene un token non valido, correggere prima di proseguire", MsgBoxStyle.Exclamation, Application.ProductName)
                End If
            Next
            modifiedGrid = False
        End If
    End Sub

    Private Sub ThisForm_Closing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        If Not validGrid Then
            'la griglia non è valida, la uscita viene annullata
            If My.Application.UICulture.Name = "en" Then MsgBox("Grid is not valid, can't close this form", MsgBoxStyle.Exclamation, Application.ProductName)
            If My.Application.UICulture.Name = "it" Then MsgBox("La griglia non è valida, impossibile chiudere il form", MsgBoxStyle.Exclamation, Application.ProductName)
            e.Cancel = True
        End If
        ' When the grid is invalid, closing is already cancelled and no save prompt is shown.
        If validGrid And modifiedGrid Then
            'la griglia è valida, ma non è stata salvata
            Dim answer As MsgBoxResult = MsgBoxResult.No
            If My.Application.UICulture.Name = "en" Then
                ' Yes saves, No closes without saving, Cancel keeps the form open.
                answer = MsgBox("Save before exiting?", MsgBoxStyle.Information + MsgBoxStyle.YesNoCancel, Application.ProductName)
            End If
            If My.Application.UICulture.Name = "it" Then
                answer = MsgBox("Salvare prima di uscire?", MsgBoxStyle.Information + MsgBoxStyle.YesNoCancel, Application.ProductName)
            End If
            If answer = MsgBoxResult.Yes Then SaveConfiguration(Nothing, Nothing)
            ' A refused save keeps the form open too, with the edits.
            If answer = MsgBoxResult.Cancel Or Not validGrid Then e.Cancel = True
        End If
    End Sub

    Private Sub ThisForm_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load
        'carico i dati nelle tabelle
        Me.EventConfigTableAdapter.Fill(Me.DS_EventConfig.EventConfig)
        ' Filling the table is not a user change, so the form starts out unmodified.
        modifiedGrid = False

        'assegno handles di inserimento token nel testo
        For Each tsmi As ToolStripItem In TryCast(SplitContainer2.Panel2.Controls("tsTokenList"), ToolStrip).Items
            AddHandler tsmi.Click, AddressOf InsertToken
        Next

        'carico il valore del ComboBox per il Type del trigger
        TryCast(EventConfigDataGridView.Columns("colEventType"), DataGridViewComboBoxColumn).DataSource = [Enum].GetNames(GetType(EventType))

        'carico il valore del ComboBox per il Type dell'action
        TryCast(EventConfigDataGridView.Columns("colActionType"), DataGridViewComboBoxColumn).DataSource = [Enum].GetNames(GetType(ActionType))
    End Sub

    ''' <summary>
    ''' The clicked label's Tag is wrapped in the configured start and end delimiters. For example,
    ''' with the caret at 4 and a wrapped token 9 characters long, the caret ends at 13.
    ''' </summary>
    Private Sub InsertToken(ByVal sender As Object, ByVal e As System.EventArgs)
        'inserisco il token nella cella correntemente in editing
        If argTextBox Is Nothing Then Exit Sub
        ' A token is inserted only while the argument editor still has focus, so a reference left
        ' over from an ended edit does nothing.
        If Not argTextBox.Focused Then Exit Sub

        'definisco la stringa da inserire
        Dim token As String = My.Settings.Token_DelimiterStart & (TryCast(sender, ToolStripLabel)).Tag & My.Settings.Token_DelimiterEnd

        'determino la posizione del cursore
        Dim caretPosition As Integer = argTextBox.SelectionStart

        'abbondo se c'è una selezione
        If argTextBox.SelectionLength > 0 Then
            argTextBox.SelectedText = token
        Else
            'inserisco nella posizione del cursore
            argTextBox.Text = argTextBox.Text.Insert(argTextBox.SelectionStart, token)
        End If

        'sposto il cursore alla fine del token
        If argTextBox.Text.Length >= caretPosition + token.Length Then argTextBox.SelectionStart = caretPosition + token.Length

    End Sub

    Private Sub EventConfigDataGridView_RowValidating(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellCancelEventArgs) Handles EventConfigDataGridView.RowValidating
        Dim errorMessage As String = ""
        ' The flag is reset on every row check, so it reflects only the row validated most
        ' recently.
        validGrid = True
        ' The last row is skipped while its Name is empty, so leaving the blank new row never
        ' blocks navigation.
        If TryCast(sender, DataGridView).RowCount - 1 = e.RowIndex Then
            If IsDBNull(TryCast(sender, DataGridView).CurrentRow.Cells("colName").Value) Then Exit Sub
        End If
        ' The loop starts at 1 because column 0 is the read-only colID, which stays empty until
        ' the row is saved.
        For i As Integer = 1 To TryCast(sender, DataGridView).CurrentRow.Cells.Count - 1
            If IsDBNull(TryCast(sender, DataGridView).CurrentRow.Cells(i).Value) Then
                If My.Application.UICulture.Name = "en" Then errorMessage += "WARNING: column """ & TryCast(sender, DataGridView).Columns(i).HeaderText & """ can't be left blank!" & vbCrLf
                If My.Application.UICulture.Name = "it" Then errorMessage += "WARNING: la colonna """ & TryCast(sender, DataGridView).Columns(i).HeaderText & """ non può restare vuota!" & vbCrLf
            End If
        Next
        If Not errorMessage = "" Then
            If My.Application.UICulture.Name = "en" Then errorMessage += vbCrLf & vbCrLf & "Press ESC to leave the row"
            If My.Application.UICulture.Name = "it" Then errorMessage += vbCrLf & vbCrLf & "Premre ESC per abbandonare la riga"
            MsgBox(errorMessage, MsgBoxStyle.Exclamation, Application.ProductName)
            validGrid = False
            ' Cancelling keeps the user on the incomplete row until it is filled or abandoned with
            ' ESC.
            e.Cancel = True
        End If
    End Sub

    ''' <summary>
    ''' Every data error, whatever its cause, shows the same fill-all-fields message.
    ''' </summary>
    Private Sub EventConfigDataGridView_DataError(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewDataErrorEventArgs) Handles EventConfigDataGridView.DataError
        If My.Application.UICulture.Name = "en" Then MsgBox("Please fill all the data field before leaving the current row", MsgBoxStyle.Exclamation, Application.ProductName)
        If My.Application.UICulture.Name = "it" Then MsgBox("E' necessario compilare tutti i campi prima di proseguire", MsgBoxStyle.Exclamation, Application.ProductName)
        e.Cancel = True
    End Sub

    Private Sub EventConfigDataGridView_CellClick(ByVal sender As System.Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles EventConfigDataGridView.CellClick
        ' A RowIndex of -1 is the header row, which never opens the file dialog.
        If e.RowIndex > -1 And e.ColumnIndex = CType(sender, DataGridView).Columns("colMainArgument").Index Then
            Dim dgv As DataGridView = CType(sender, DataGridView)
            Dim aRow As DataGridViewRow = dgv.Rows(e.RowIndex)
            Dim aDialog As New OpenFileDialog()
            aDialog.Multiselect = False
            ' The cell holds an enum name as a string because the combo lists come from
            ' Enum.GetNames. An empty cell (database null) falls to Case Else.
            Select Case Convert.ToString(aRow.Cells("colActionType").Value)
                Case "ExecuteApplication"
                    aDialog.Filter = "Executable Files (*.EXE;*.COM;*.BAT;*.VBS;...)|*.EXE;*.COM;*.BAT;*.VBS;*.VBE;*.CMD;*.PL;*.WSH|All files|*.*"
                    aDialog.InitialDirectory = "C:\"
                Case "SendMail"
                    aDialog.Filter = "Template files (*.txt)|*.txt|All files|*.*"
                    aDialog.InitialDirectory = Path.Combine(Application.StartupPath, "Data")
                Case Else
                    aDialog.Filter = "All files|*.*"
                    aDialog.InitialDirectory = "C:\"
            End Select
            If aDialog.ShowDialog() = DialogResult.OK Then
                ' The path changes only on OK; cancelling the dialog keeps the old value.
                aRow.Cells("colMainArgument").Value = aDialog.FileName
            End If
            aDialog.Dispose()
        End If
    End Sub

    #End Region

End Class
