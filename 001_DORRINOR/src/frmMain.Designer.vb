<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmMain
    Inherits System.Windows.Forms.Form

    'Form esegue l'override del metodo Dispose per pulire l'elenco dei componenti.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

    'Richiesto da Progettazione Windows Form
    Private components As System.ComponentModel.IContainer

    'NOTA: la procedura che segue è richiesta da Progettazione Windows Form
    'Può essere modificata in Progettazione Windows Form.  
    'Non modificarla nell'editor del codice.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmMain))
        Dim DataGridViewCellStyle29 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle
        Dim DataGridViewCellStyle30 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle
        Me.splitMain = New System.Windows.Forms.SplitContainer
        Me.splitMailboxes = New System.Windows.Forms.SplitContainer
        Me.lblReceivedMessages = New System.Windows.Forms.Label
        Me.PictureBox1 = New System.Windows.Forms.PictureBox
        Me.gridInBox = New System.Windows.Forms.DataGridView
        Me.IDDataGridViewTextBoxColumn2 = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.messageID = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.ingridTimeStamp = New DataGridViewAutoFilter.DataGridViewAutoFilterTextBoxColumn
        Me.AddressFromDataGridViewTextBoxColumn2 = New DataGridViewAutoFilter.DataGridViewAutoFilterTextBoxColumn
        Me.conversationId = New DataGridViewAutoFilter.DataGridViewAutoFilterTextBoxColumn
        Me.PayloadDescription = New DataGridViewAutoFilter.DataGridViewAutoFilterTextBoxColumn
        Me.AddressToDataGridViewTextBoxColumn2 = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.PartyIdFromDataGridViewTextBoxColumn2 = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.PartyIdToDataGridViewTextBoxColumn2 = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.SOAPActionDataGridViewTextBoxColumn2 = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.SOAPStartDataGridViewTextBoxColumn2 = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.SOAPMessageDataGridViewTextBoxColumn2 = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.SOAPPayloadDataGridViewTextBoxColumn2 = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.EBMSServiceDataGridViewTextBoxColumn2 = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.TransportDataGridViewTextBoxColumn2 = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.signed = New System.Windows.Forms.DataGridViewCheckBoxColumn
        Me.encrypted = New System.Windows.Forms.DataGridViewCheckBoxColumn
        Me.ackSent = New System.Windows.Forms.DataGridViewCheckBoxColumn
        Me.inHasErrors = New System.Windows.Forms.DataGridViewCheckBoxColumn
        Me.ErrorDescriptionDataGridViewTextBoxColumn2 = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.DeletedDataGridViewTextBoxColumn2 = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.SourceDataGridViewTextBoxColumn = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.InBoxBindingSource = New System.Windows.Forms.BindingSource(Me.components)
        Me.DS_InBox = New DORRINOR.DS_InBox
        Me.lblSentMessages = New System.Windows.Forms.Label
        Me.PictureBox2 = New System.Windows.Forms.PictureBox
        Me.gridSentBox = New System.Windows.Forms.DataGridView
        Me.IDDataGridViewTextBoxColumn = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.DataGridViewTextBoxColumn1 = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.sentGridTimestamp = New DataGridViewAutoFilter.DataGridViewAutoFilterTextBoxColumn
        Me.AddressFromDataGridViewTextBoxColumn = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.AddressToDataGridViewTextBoxColumn = New DataGridViewAutoFilter.DataGridViewAutoFilterTextBoxColumn
        Me.DataGridViewAutoFilterTextBoxColumn1 = New DataGridViewAutoFilter.DataGridViewAutoFilterTextBoxColumn
        Me.DataGridViewAutoFilterTextBoxColumn2 = New DataGridViewAutoFilter.DataGridViewAutoFilterTextBoxColumn
        Me.PartyIdFromDataGridViewTextBoxColumn = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.PartyIdToDataGridViewTextBoxColumn = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.SOAPActionDataGridViewTextBoxColumn = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.SOAPStartDataGridViewTextBoxColumn = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.SOAPMessageDataGridViewTextBoxColumn = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.SOAPPayloadDataGridViewTextBoxColumn = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.EBMSServiceDataGridViewTextBoxColumn = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.TransportDataGridViewTextBoxColumn = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.DataGridViewCheckBoxColumn1 = New System.Windows.Forms.DataGridViewCheckBoxColumn
        Me.DataGridViewCheckBoxColumn2 = New System.Windows.Forms.DataGridViewCheckBoxColumn
        Me.ackReceived = New System.Windows.Forms.DataGridViewCheckBoxColumn
        Me.outHasErrors = New System.Windows.Forms.DataGridViewCheckBoxColumn
        Me.ErrorDescriptionDataGridViewTextBoxColumn = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.DeletedDataGridViewTextBoxColumn = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.SentBoxBindingSource = New System.Windows.Forms.BindingSource(Me.components)
        Me.DS_SentBox = New DORRINOR.DS_SentBox
        Me.txtLog = New System.Windows.Forms.TextBox
        Me.mainStatusStrip = New System.Windows.Forms.StatusStrip
        Me.tslblDateTime = New System.Windows.Forms.ToolStripStatusLabel
        Me.mainMenuStrip = New System.Windows.Forms.MenuStrip
        Me.FileToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.ExitToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.MessagesToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.SendToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.CheckToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.ToolStripSeparator3 = New System.Windows.Forms.ToolStripSeparator
        Me.DeleteFromPOP3ToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.ToolsToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.OptionsToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.AgreementToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.btnDisplayCPA = New System.Windows.Forms.ToolStripMenuItem
        Me.LaunchCPAFastEditorToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.HelpToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.AboutToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.mainToolStrip = New System.Windows.Forms.ToolStrip
        Me.tsBtnCheck = New System.Windows.Forms.ToolStripButton
        Me.ToolStripSeparator1 = New System.Windows.Forms.ToolStripSeparator
        Me.tsBtnSend = New System.Windows.Forms.ToolStripButton
        Me.ToolStripSeparator2 = New System.Windows.Forms.ToolStripSeparator
        Me.tsBtnSettings = New System.Windows.Forms.ToolStripButton
        Me.OutBoxFileSystemWatcher = New System.IO.FileSystemWatcher
        Me.tmrAutoCheck = New System.Windows.Forms.Timer(Me.components)
        Me.trayIcon01 = New System.Windows.Forms.NotifyIcon(Me.components)
        Me.trayMenu01 = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.RestoreToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.ExitToolStripMenuItem1 = New System.Windows.Forms.ToolStripMenuItem
        Me.SentBoxTableAdapter = New DORRINOR.DS_SentBoxTableAdapters.SentBoxTableAdapter
        Me.InBoxTableAdapter = New DORRINOR.DS_InBoxTableAdapters.InBoxTableAdapter
        Me.tmrReliability = New System.Windows.Forms.Timer(Me.components)
        Me.tmrExportPolling = New System.Windows.Forms.Timer(Me.components)
        Me.splitMain.Panel1.SuspendLayout()
        Me.splitMain.Panel2.SuspendLayout()
        Me.splitMain.SuspendLayout()
        Me.splitMailboxes.Panel1.SuspendLayout()
        Me.splitMailboxes.Panel2.SuspendLayout()
        Me.splitMailboxes.SuspendLayout()
        CType(Me.PictureBox1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.gridInBox, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.InBoxBindingSource, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.DS_InBox, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.PictureBox2, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.gridSentBox, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.SentBoxBindingSource, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.DS_SentBox, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.mainStatusStrip.SuspendLayout()
        Me.mainMenuStrip.SuspendLayout()
        Me.mainToolStrip.SuspendLayout()
        CType(Me.OutBoxFileSystemWatcher, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.trayMenu01.SuspendLayout()
        Me.SuspendLayout()
        '
        'splitMain
        '
        Me.splitMain.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        resources.ApplyResources(Me.splitMain, "splitMain")
        Me.splitMain.Name = "splitMain"
        '
        'splitMain.Panel1
        '
        Me.splitMain.Panel1.Controls.Add(Me.splitMailboxes)
        '
        'splitMain.Panel2
        '
        Me.splitMain.Panel2.Controls.Add(Me.txtLog)
        '
        'splitMailboxes
        '
        Me.splitMailboxes.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        resources.ApplyResources(Me.splitMailboxes, "splitMailboxes")
        Me.splitMailboxes.Name = "splitMailboxes"
        '
        'splitMailboxes.Panel1
        '
        Me.splitMailboxes.Panel1.Controls.Add(Me.lblReceivedMessages)
        Me.splitMailboxes.Panel1.Controls.Add(Me.PictureBox1)
        Me.splitMailboxes.Panel1.Controls.Add(Me.gridInBox)
        '
        'splitMailboxes.Panel2
        '
        Me.splitMailboxes.Panel2.Controls.Add(Me.lblSentMessages)
        Me.splitMailboxes.Panel2.Controls.Add(Me.PictureBox2)
        Me.splitMailboxes.Panel2.Controls.Add(Me.gridSentBox)
        '
        'lblReceivedMessages
        '
        resources.ApplyResources(Me.lblReceivedMessages, "lblReceivedMessages")
        Me.lblReceivedMessages.Name = "lblReceivedMessages"
        '
        'PictureBox1
        '
        Me.PictureBox1.Image = My.Resources.Resources._16_mail_generic
        resources.ApplyResources(Me.PictureBox1, "PictureBox1")
        Me.PictureBox1.Name = "PictureBox1"
        Me.PictureBox1.TabStop = False
        '
        'gridInBox
        '
        Me.gridInBox.AllowUserToAddRows = False
        Me.gridInBox.AllowUserToDeleteRows = False
        Me.gridInBox.AllowUserToResizeRows = False
        resources.ApplyResources(Me.gridInBox, "gridInBox")
        Me.gridInBox.AutoGenerateColumns = False
        Me.gridInBox.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.DisableResizing
        Me.gridInBox.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.IDDataGridViewTextBoxColumn2, Me.messageID, Me.ingridTimeStamp, Me.AddressFromDataGridViewTextBoxColumn2, Me.conversationId, Me.PayloadDescription, Me.AddressToDataGridViewTextBoxColumn2, Me.PartyIdFromDataGridViewTextBoxColumn2, Me.PartyIdToDataGridViewTextBoxColumn2, Me.SOAPActionDataGridViewTextBoxColumn2, Me.SOAPStartDataGridViewTextBoxColumn2, Me.SOAPMessageDataGridViewTextBoxColumn2, Me.SOAPPayloadDataGridViewTextBoxColumn2, Me.EBMSServiceDataGridViewTextBoxColumn2, Me.TransportDataGridViewTextBoxColumn2, Me.signed, Me.encrypted, Me.ackSent, Me.inHasErrors, Me.ErrorDescriptionDataGridViewTextBoxColumn2, Me.DeletedDataGridViewTextBoxColumn2, Me.SourceDataGridViewTextBoxColumn})
        Me.gridInBox.DataSource = Me.InBoxBindingSource
        Me.gridInBox.Name = "gridInBox"
        Me.gridInBox.ReadOnly = True
        Me.gridInBox.RowHeadersVisible = False
        Me.gridInBox.RowTemplate.Height = 18
        '
        'IDDataGridViewTextBoxColumn2
        '
        Me.IDDataGridViewTextBoxColumn2.DataPropertyName = "ID"
        resources.ApplyResources(Me.IDDataGridViewTextBoxColumn2, "IDDataGridViewTextBoxColumn2")
        Me.IDDataGridViewTextBoxColumn2.Name = "IDDataGridViewTextBoxColumn2"
        Me.IDDataGridViewTextBoxColumn2.ReadOnly = True
        '
        'messageID
        '
        Me.messageID.DataPropertyName = "messageID"
        resources.ApplyResources(Me.messageID, "messageID")
        Me.messageID.Name = "messageID"
        Me.messageID.ReadOnly = True
        '
        'ingridTimeStamp
        '
        Me.ingridTimeStamp.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.DisplayedCells
        Me.ingridTimeStamp.DataPropertyName = "timeStamp"
        DataGridViewCellStyle29.Format = "dd/MM/yyyy HH:mm:ss"
        Me.ingridTimeStamp.DefaultCellStyle = DataGridViewCellStyle29
        resources.ApplyResources(Me.ingridTimeStamp, "ingridTimeStamp")
        Me.ingridTimeStamp.Name = "ingridTimeStamp"
        Me.ingridTimeStamp.ReadOnly = True
        Me.ingridTimeStamp.Resizable = System.Windows.Forms.DataGridViewTriState.[True]
        Me.ingridTimeStamp.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.Programmatic
        '
        'AddressFromDataGridViewTextBoxColumn2
        '
        Me.AddressFromDataGridViewTextBoxColumn2.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.DisplayedCells
        Me.AddressFromDataGridViewTextBoxColumn2.DataPropertyName = "addressFrom"
        resources.ApplyResources(Me.AddressFromDataGridViewTextBoxColumn2, "AddressFromDataGridViewTextBoxColumn2")
        Me.AddressFromDataGridViewTextBoxColumn2.Name = "AddressFromDataGridViewTextBoxColumn2"
        Me.AddressFromDataGridViewTextBoxColumn2.ReadOnly = True
        Me.AddressFromDataGridViewTextBoxColumn2.Resizable = System.Windows.Forms.DataGridViewTriState.[True]
        Me.AddressFromDataGridViewTextBoxColumn2.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.Programmatic
        '
        'conversationId
        '
        Me.conversationId.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.ColumnHeader
        Me.conversationId.DataPropertyName = "conversationId"
        resources.ApplyResources(Me.conversationId, "conversationId")
        Me.conversationId.Name = "conversationId"
        Me.conversationId.ReadOnly = True
        Me.conversationId.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.Programmatic
        '
        'PayloadDescription
        '
        Me.PayloadDescription.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.DisplayedCells
        Me.PayloadDescription.DataPropertyName = "PayloadDescription"
        resources.ApplyResources(Me.PayloadDescription, "PayloadDescription")
        Me.PayloadDescription.Name = "PayloadDescription"
        Me.PayloadDescription.ReadOnly = True
        Me.PayloadDescription.Resizable = System.Windows.Forms.DataGridViewTriState.[True]
        Me.PayloadDescription.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.Programmatic
        '
        'AddressToDataGridViewTextBoxColumn2
        '
        Me.AddressToDataGridViewTextBoxColumn2.DataPropertyName = "addressTo"
        resources.ApplyResources(Me.AddressToDataGridViewTextBoxColumn2, "AddressToDataGridViewTextBoxColumn2")
        Me.AddressToDataGridViewTextBoxColumn2.Name = "AddressToDataGridViewTextBoxColumn2"
        Me.AddressToDataGridViewTextBoxColumn2.ReadOnly = True
        '
        'PartyIdFromDataGridViewTextBoxColumn2
        '
        Me.PartyIdFromDataGridViewTextBoxColumn2.DataPropertyName = "partyIdFrom"
        resources.ApplyResources(Me.PartyIdFromDataGridViewTextBoxColumn2, "PartyIdFromDataGridViewTextBoxColumn2")
        Me.PartyIdFromDataGridViewTextBoxColumn2.Name = "PartyIdFromDataGridViewTextBoxColumn2"
        Me.PartyIdFromDataGridViewTextBoxColumn2.ReadOnly = True
        '
        'PartyIdToDataGridViewTextBoxColumn2
        '
        Me.PartyIdToDataGridViewTextBoxColumn2.DataPropertyName = "partyIdTo"
        resources.ApplyResources(Me.PartyIdToDataGridViewTextBoxColumn2, "PartyIdToDataGridViewTextBoxColumn2")
        Me.PartyIdToDataGridViewTextBoxColumn2.Name = "PartyIdToDataGridViewTextBoxColumn2"
        Me.PartyIdToDataGridViewTextBoxColumn2.ReadOnly = True
        '
        'SOAPActionDataGridViewTextBoxColumn2
        '
        Me.SOAPActionDataGridViewTextBoxColumn2.DataPropertyName = "SOAPAction"
        resources.ApplyResources(Me.SOAPActionDataGridViewTextBoxColumn2, "SOAPActionDataGridViewTextBoxColumn2")
        Me.SOAPActionDataGridViewTextBoxColumn2.Name = "SOAPActionDataGridViewTextBoxColumn2"
        Me.SOAPActionDataGridViewTextBoxColumn2.ReadOnly = True
        '
        'SOAPStartDataGridViewTextBoxColumn2
        '
        Me.SOAPStartDataGridViewTextBoxColumn2.DataPropertyName = "SOAPStart"
        resources.ApplyResources(Me.SOAPStartDataGridViewTextBoxColumn2, "SOAPStartDataGridViewTextBoxColumn2")
        Me.SOAPStartDataGridViewTextBoxColumn2.Name = "SOAPStartDataGridViewTextBoxColumn2"
        Me.SOAPStartDataGridViewTextBoxColumn2.ReadOnly = True
        '
        'SOAPMessageDataGridViewTextBoxColumn2
        '
        Me.SOAPMessageDataGridViewTextBoxColumn2.DataPropertyName = "SOAPMessage"
        resources.ApplyResources(Me.SOAPMessageDataGridViewTextBoxColumn2, "SOAPMessageDataGridViewTextBoxColumn2")
        Me.SOAPMessageDataGridViewTextBoxColumn2.Name = "SOAPMessageDataGridViewTextBoxColumn2"
        Me.SOAPMessageDataGridViewTextBoxColumn2.ReadOnly = True
        '
        'SOAPPayloadDataGridViewTextBoxColumn2
        '
        Me.SOAPPayloadDataGridViewTextBoxColumn2.DataPropertyName = "SOAPPayload"
        resources.ApplyResources(Me.SOAPPayloadDataGridViewTextBoxColumn2, "SOAPPayloadDataGridViewTextBoxColumn2")
        Me.SOAPPayloadDataGridViewTextBoxColumn2.Name = "SOAPPayloadDataGridViewTextBoxColumn2"
        Me.SOAPPayloadDataGridViewTextBoxColumn2.ReadOnly = True
        '
        'EBMSServiceDataGridViewTextBoxColumn2
        '
        Me.EBMSServiceDataGridViewTextBoxColumn2.DataPropertyName = "EBMSService"
        resources.ApplyResources(Me.EBMSServiceDataGridViewTextBoxColumn2, "EBMSServiceDataGridViewTextBoxColumn2")
        Me.EBMSServiceDataGridViewTextBoxColumn2.Name = "EBMSServiceDataGridViewTextBoxColumn2"
        Me.EBMSServiceDataGridViewTextBoxColumn2.ReadOnly = True
        '
        'TransportDataGridViewTextBoxColumn2
        '
        Me.TransportDataGridViewTextBoxColumn2.DataPropertyName = "transport"
        resources.ApplyResources(Me.TransportDataGridViewTextBoxColumn2, "TransportDataGridViewTextBoxColumn2")
        Me.TransportDataGridViewTextBoxColumn2.Name = "TransportDataGridViewTextBoxColumn2"
        Me.TransportDataGridViewTextBoxColumn2.ReadOnly = True
        '
        'signed
        '
        Me.signed.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.ColumnHeader
        Me.signed.DataPropertyName = "signed"
        resources.ApplyResources(Me.signed, "signed")
        Me.signed.Name = "signed"
        Me.signed.ReadOnly = True
        Me.signed.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.Automatic
        '
        'encrypted
        '
        Me.encrypted.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.ColumnHeader
        Me.encrypted.DataPropertyName = "encrypted"
        resources.ApplyResources(Me.encrypted, "encrypted")
        Me.encrypted.Name = "encrypted"
        Me.encrypted.ReadOnly = True
        Me.encrypted.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.Automatic
        '
        'ackSent
        '
        Me.ackSent.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.ColumnHeader
        Me.ackSent.DataPropertyName = "ackSent"
        resources.ApplyResources(Me.ackSent, "ackSent")
        Me.ackSent.Name = "ackSent"
        Me.ackSent.ReadOnly = True
        Me.ackSent.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.Automatic
        Me.ackSent.ThreeState = True
        '
        'inHasErrors
        '
        Me.inHasErrors.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.ColumnHeader
        Me.inHasErrors.DataPropertyName = "inHasErrors"
        resources.ApplyResources(Me.inHasErrors, "inHasErrors")
        Me.inHasErrors.Name = "inHasErrors"
        Me.inHasErrors.ReadOnly = True
        Me.inHasErrors.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.Automatic
        '
        'ErrorDescriptionDataGridViewTextBoxColumn2
        '
        Me.ErrorDescriptionDataGridViewTextBoxColumn2.DataPropertyName = "errorDescription"
        resources.ApplyResources(Me.ErrorDescriptionDataGridViewTextBoxColumn2, "ErrorDescriptionDataGridViewTextBoxColumn2")
        Me.ErrorDescriptionDataGridViewTextBoxColumn2.Name = "ErrorDescriptionDataGridViewTextBoxColumn2"
        Me.ErrorDescriptionDataGridViewTextBoxColumn2.ReadOnly = True
        '
        'DeletedDataGridViewTextBoxColumn2
        '
        Me.DeletedDataGridViewTextBoxColumn2.DataPropertyName = "deleted"
        resources.ApplyResources(Me.DeletedDataGridViewTextBoxColumn2, "DeletedDataGridViewTextBoxColumn2")
        Me.DeletedDataGridViewTextBoxColumn2.Name = "DeletedDataGridViewTextBoxColumn2"
        Me.DeletedDataGridViewTextBoxColumn2.ReadOnly = True
        '
        'SourceDataGridViewTextBoxColumn
        '
        Me.SourceDataGridViewTextBoxColumn.DataPropertyName = "source"
        resources.ApplyResources(Me.SourceDataGridViewTextBoxColumn, "SourceDataGridViewTextBoxColumn")
        Me.SourceDataGridViewTextBoxColumn.Name = "SourceDataGridViewTextBoxColumn"
        Me.SourceDataGridViewTextBoxColumn.ReadOnly = True
        '
        'InBoxBindingSource
        '
        Me.InBoxBindingSource.DataMember = "InBox"
        Me.InBoxBindingSource.DataSource = Me.DS_InBox
        '
        'DS_InBox
        '
        Me.DS_InBox.DataSetName = "DS_InBox"
        Me.DS_InBox.SchemaSerializationMode = System.Data.SchemaSerializationMode.IncludeSchema
        '
        'lblSentMessages
        '
        resources.ApplyResources(Me.lblSentMessages, "lblSentMessages")
        Me.lblSentMessages.Name = "lblSentMessages"
        '
        'PictureBox2
        '
        Me.PictureBox2.Image = My.Resources.Resources._16_mail_forward
        resources.ApplyResources(Me.PictureBox2, "PictureBox2")
        Me.PictureBox2.Name = "PictureBox2"
        Me.PictureBox2.TabStop = False
        '
        'gridSentBox
        '
        Me.gridSentBox.AllowUserToAddRows = False
        Me.gridSentBox.AllowUserToDeleteRows = False
        Me.gridSentBox.AllowUserToResizeRows = False
        resources.ApplyResources(Me.gridSentBox, "gridSentBox")
        Me.gridSentBox.AutoGenerateColumns = False
        Me.gridSentBox.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.DisableResizing
        Me.gridSentBox.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.IDDataGridViewTextBoxColumn, Me.DataGridViewTextBoxColumn1, Me.sentGridTimestamp, Me.AddressFromDataGridViewTextBoxColumn, Me.AddressToDataGridViewTextBoxColumn, Me.DataGridViewAutoFilterTextBoxColumn1, Me.DataGridViewAutoFilterTextBoxColumn2, Me.PartyIdFromDataGridViewTextBoxColumn, Me.PartyIdToDataGridViewTextBoxColumn, Me.SOAPActionDataGridViewTextBoxColumn, Me.SOAPStartDataGridViewTextBoxColumn, Me.SOAPMessageDataGridViewTextBoxColumn, Me.SOAPPayloadDataGridViewTextBoxColumn, Me.EBMSServiceDataGridViewTextBoxColumn, Me.TransportDataGridViewTextBoxColumn, Me.DataGridViewCheckBoxColumn1, Me.DataGridViewCheckBoxColumn2, Me.ackReceived, Me.outHasErrors, Me.ErrorDescriptionDataGridViewTextBoxColumn, Me.DeletedDataGridViewTextBoxColumn})
        Me.gridSentBox.DataSource = Me.SentBoxBindingSource
        Me.gridSentBox.Name = "gridSentBox"
        Me.gridSentBox.ReadOnly = True
        Me.gridSentBox.RowHeadersVisible = False
        Me.gridSentBox.RowTemplate.Height = 18
        '
        'IDDataGridViewTextBoxColumn
        '
        Me.IDDataGridViewTextBoxColumn.DataPropertyName = "ID"
        resources.ApplyResources(Me.IDDataGridViewTextBoxColumn, "IDDataGridViewTextBoxColumn")
        Me.IDDataGridViewTextBoxColumn.Name = "IDDataGridViewTextBoxColumn"
        Me.IDDataGridViewTextBoxColumn.ReadOnly = True
        '
        'DataGridViewTextBoxColumn1
        '
        Me.DataGridViewTextBoxColumn1.DataPropertyName = "messageId"
        resources.ApplyResources(Me.DataGridViewTextBoxColumn1, "DataGridViewTextBoxColumn1")
        Me.DataGridViewTextBoxColumn1.Name = "DataGridViewTextBoxColumn1"
        Me.DataGridViewTextBoxColumn1.ReadOnly = True
        '
        'sentGridTimestamp
        '
        Me.sentGridTimestamp.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.DisplayedCells
        Me.sentGridTimestamp.DataPropertyName = "timeStamp"
        DataGridViewCellStyle30.Format = "dd/MM/yyyy HH:mm:ss"
        Me.sentGridTimestamp.DefaultCellStyle = DataGridViewCellStyle30
        resources.ApplyResources(Me.sentGridTimestamp, "sentGridTimestamp")
        Me.sentGridTimestamp.Name = "sentGridTimestamp"
        Me.sentGridTimestamp.ReadOnly = True
        Me.sentGridTimestamp.Resizable = System.Windows.Forms.DataGridViewTriState.[True]
        Me.sentGridTimestamp.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.Programmatic
        '
        'AddressFromDataGridViewTextBoxColumn
        '
        Me.AddressFromDataGridViewTextBoxColumn.DataPropertyName = "addressFrom"
        resources.ApplyResources(Me.AddressFromDataGridViewTextBoxColumn, "AddressFromDataGridViewTextBoxColumn")
        Me.AddressFromDataGridViewTextBoxColumn.Name = "AddressFromDataGridViewTextBoxColumn"
        Me.AddressFromDataGridViewTextBoxColumn.ReadOnly = True
        '
        'AddressToDataGridViewTextBoxColumn
        '
        Me.AddressToDataGridViewTextBoxColumn.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.DisplayedCells
        Me.AddressToDataGridViewTextBoxColumn.DataPropertyName = "addressTo"
        resources.ApplyResources(Me.AddressToDataGridViewTextBoxColumn, "AddressToDataGridViewTextBoxColumn")
        Me.AddressToDataGridViewTextBoxColumn.Name = "AddressToDataGridViewTextBoxColumn"
        Me.AddressToDataGridViewTextBoxColumn.ReadOnly = True
        Me.AddressToDataGridViewTextBoxColumn.Resizable = System.Windows.Forms.DataGridViewTriState.[True]
        Me.AddressToDataGridViewTextBoxColumn.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.Programmatic
        '
        'DataGridViewAutoFilterTextBoxColumn1
        '
        Me.DataGridViewAutoFilterTextBoxColumn1.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.DisplayedCells
        Me.DataGridViewAutoFilterTextBoxColumn1.DataPropertyName = "conversationId"
        resources.ApplyResources(Me.DataGridViewAutoFilterTextBoxColumn1, "DataGridViewAutoFilterTextBoxColumn1")
        Me.DataGridViewAutoFilterTextBoxColumn1.Name = "DataGridViewAutoFilterTextBoxColumn1"
        Me.DataGridViewAutoFilterTextBoxColumn1.ReadOnly = True
        Me.DataGridViewAutoFilterTextBoxColumn1.Resizable = System.Windows.Forms.DataGridViewTriState.[True]
        Me.DataGridViewAutoFilterTextBoxColumn1.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.Programmatic
        '
        'DataGridViewAutoFilterTextBoxColumn2
        '
        Me.DataGridViewAutoFilterTextBoxColumn2.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.DisplayedCells
        Me.DataGridViewAutoFilterTextBoxColumn2.DataPropertyName = "PayloadDescription"
        resources.ApplyResources(Me.DataGridViewAutoFilterTextBoxColumn2, "DataGridViewAutoFilterTextBoxColumn2")
        Me.DataGridViewAutoFilterTextBoxColumn2.Name = "DataGridViewAutoFilterTextBoxColumn2"
        Me.DataGridViewAutoFilterTextBoxColumn2.ReadOnly = True
        Me.DataGridViewAutoFilterTextBoxColumn2.Resizable = System.Windows.Forms.DataGridViewTriState.[True]
        Me.DataGridViewAutoFilterTextBoxColumn2.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.Programmatic
        '
        'PartyIdFromDataGridViewTextBoxColumn
        '
        Me.PartyIdFromDataGridViewTextBoxColumn.DataPropertyName = "partyIdFrom"
        resources.ApplyResources(Me.PartyIdFromDataGridViewTextBoxColumn, "PartyIdFromDataGridViewTextBoxColumn")
        Me.PartyIdFromDataGridViewTextBoxColumn.Name = "PartyIdFromDataGridViewTextBoxColumn"
        Me.PartyIdFromDataGridViewTextBoxColumn.ReadOnly = True
        '
        'PartyIdToDataGridViewTextBoxColumn
        '
        Me.PartyIdToDataGridViewTextBoxColumn.DataPropertyName = "partyIdTo"
        resources.ApplyResources(Me.PartyIdToDataGridViewTextBoxColumn, "PartyIdToDataGridViewTextBoxColumn")
        Me.PartyIdToDataGridViewTextBoxColumn.Name = "PartyIdToDataGridViewTextBoxColumn"
        Me.PartyIdToDataGridViewTextBoxColumn.ReadOnly = True
        '
        'SOAPActionDataGridViewTextBoxColumn
        '
        Me.SOAPActionDataGridViewTextBoxColumn.DataPropertyName = "SOAPAction"
        resources.ApplyResources(Me.SOAPActionDataGridViewTextBoxColumn, "SOAPActionDataGridViewTextBoxColumn")
        Me.SOAPActionDataGridViewTextBoxColumn.Name = "SOAPActionDataGridViewTextBoxColumn"
        Me.SOAPActionDataGridViewTextBoxColumn.ReadOnly = True
        '
        'SOAPStartDataGridViewTextBoxColumn
        '
        Me.SOAPStartDataGridViewTextBoxColumn.DataPropertyName = "SOAPStart"
        resources.ApplyResources(Me.SOAPStartDataGridViewTextBoxColumn, "SOAPStartDataGridViewTextBoxColumn")
        Me.SOAPStartDataGridViewTextBoxColumn.Name = "SOAPStartDataGridViewTextBoxColumn"
        Me.SOAPStartDataGridViewTextBoxColumn.ReadOnly = True
        '
        'SOAPMessageDataGridViewTextBoxColumn
        '
        Me.SOAPMessageDataGridViewTextBoxColumn.DataPropertyName = "SOAPMessage"
        resources.ApplyResources(Me.SOAPMessageDataGridViewTextBoxColumn, "SOAPMessageDataGridViewTextBoxColumn")
        Me.SOAPMessageDataGridViewTextBoxColumn.Name = "SOAPMessageDataGridViewTextBoxColumn"
        Me.SOAPMessageDataGridViewTextBoxColumn.ReadOnly = True
        '
        'SOAPPayloadDataGridViewTextBoxColumn
        '
        Me.SOAPPayloadDataGridViewTextBoxColumn.DataPropertyName = "SOAPPayload"
        resources.ApplyResources(Me.SOAPPayloadDataGridViewTextBoxColumn, "SOAPPayloadDataGridViewTextBoxColumn")
        Me.SOAPPayloadDataGridViewTextBoxColumn.Name = "SOAPPayloadDataGridViewTextBoxColumn"
        Me.SOAPPayloadDataGridViewTextBoxColumn.ReadOnly = True
        '
        'EBMSServiceDataGridViewTextBoxColumn
        '
        Me.EBMSServiceDataGridViewTextBoxColumn.DataPropertyName = "EBMSService"
        resources.ApplyResources(Me.EBMSServiceDataGridViewTextBoxColumn, "EBMSServiceDataGridViewTextBoxColumn")
        Me.EBMSServiceDataGridViewTextBoxColumn.Name = "EBMSServiceDataGridViewTextBoxColumn"
        Me.EBMSServiceDataGridViewTextBoxColumn.ReadOnly = True
        '
        'TransportDataGridViewTextBoxColumn
        '
        Me.TransportDataGridViewTextBoxColumn.DataPropertyName = "transport"
        resources.ApplyResources(Me.TransportDataGridViewTextBoxColumn, "TransportDataGridViewTextBoxColumn")
        Me.TransportDataGridViewTextBoxColumn.Name = "TransportDataGridViewTextBoxColumn"
        Me.TransportDataGridViewTextBoxColumn.ReadOnly = True
        '
        'DataGridViewCheckBoxColumn1
        '
        Me.DataGridViewCheckBoxColumn1.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.ColumnHeader
        Me.DataGridViewCheckBoxColumn1.DataPropertyName = "signed"
        resources.ApplyResources(Me.DataGridViewCheckBoxColumn1, "DataGridViewCheckBoxColumn1")
        Me.DataGridViewCheckBoxColumn1.Name = "DataGridViewCheckBoxColumn1"
        Me.DataGridViewCheckBoxColumn1.ReadOnly = True
        Me.DataGridViewCheckBoxColumn1.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.Automatic
        '
        'DataGridViewCheckBoxColumn2
        '
        Me.DataGridViewCheckBoxColumn2.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.ColumnHeader
        Me.DataGridViewCheckBoxColumn2.DataPropertyName = "encrypted"
        resources.ApplyResources(Me.DataGridViewCheckBoxColumn2, "DataGridViewCheckBoxColumn2")
        Me.DataGridViewCheckBoxColumn2.Name = "DataGridViewCheckBoxColumn2"
        Me.DataGridViewCheckBoxColumn2.ReadOnly = True
        Me.DataGridViewCheckBoxColumn2.Resizable = System.Windows.Forms.DataGridViewTriState.[False]
        Me.DataGridViewCheckBoxColumn2.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.Automatic
        '
        'ackReceived
        '
        Me.ackReceived.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.ColumnHeader
        Me.ackReceived.DataPropertyName = "ackReceived"
        Me.ackReceived.FalseValue = ""
        resources.ApplyResources(Me.ackReceived, "ackReceived")
        Me.ackReceived.IndeterminateValue = ""
        Me.ackReceived.Name = "ackReceived"
        Me.ackReceived.ReadOnly = True
        Me.ackReceived.Resizable = System.Windows.Forms.DataGridViewTriState.[False]
        Me.ackReceived.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.Automatic
        Me.ackReceived.ThreeState = True
        Me.ackReceived.TrueValue = ""
        '
        'outHasErrors
        '
        Me.outHasErrors.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.ColumnHeader
        Me.outHasErrors.DataPropertyName = "outHasErrors"
        resources.ApplyResources(Me.outHasErrors, "outHasErrors")
        Me.outHasErrors.Name = "outHasErrors"
        Me.outHasErrors.ReadOnly = True
        Me.outHasErrors.Resizable = System.Windows.Forms.DataGridViewTriState.[False]
        Me.outHasErrors.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.Automatic
        '
        'ErrorDescriptionDataGridViewTextBoxColumn
        '
        Me.ErrorDescriptionDataGridViewTextBoxColumn.DataPropertyName = "errorDescription"
        resources.ApplyResources(Me.ErrorDescriptionDataGridViewTextBoxColumn, "ErrorDescriptionDataGridViewTextBoxColumn")
        Me.ErrorDescriptionDataGridViewTextBoxColumn.Name = "ErrorDescriptionDataGridViewTextBoxColumn"
        Me.ErrorDescriptionDataGridViewTextBoxColumn.ReadOnly = True
        '
        'DeletedDataGridViewTextBoxColumn
        '
        Me.DeletedDataGridViewTextBoxColumn.DataPropertyName = "deleted"
        resources.ApplyResources(Me.DeletedDataGridViewTextBoxColumn, "DeletedDataGridViewTextBoxColumn")
        Me.DeletedDataGridViewTextBoxColumn.Name = "DeletedDataGridViewTextBoxColumn"
        Me.DeletedDataGridViewTextBoxColumn.ReadOnly = True
        '
        'SentBoxBindingSource
        '
        Me.SentBoxBindingSource.DataMember = "SentBox"
        Me.SentBoxBindingSource.DataSource = Me.DS_SentBox
        '
        'DS_SentBox
        '
        Me.DS_SentBox.DataSetName = "DS_SentBox"
        Me.DS_SentBox.SchemaSerializationMode = System.Data.SchemaSerializationMode.IncludeSchema
        '
        'txtLog
        '
        Me.txtLog.BackColor = System.Drawing.Color.White
        Me.txtLog.BorderStyle = System.Windows.Forms.BorderStyle.None
        resources.ApplyResources(Me.txtLog, "txtLog")
        Me.txtLog.Name = "txtLog"
        Me.txtLog.ReadOnly = True
        '
        'mainStatusStrip
        '
        Me.mainStatusStrip.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.tslblDateTime})
        resources.ApplyResources(Me.mainStatusStrip, "mainStatusStrip")
        Me.mainStatusStrip.Name = "mainStatusStrip"
        '
        'tslblDateTime
        '
        Me.tslblDateTime.Name = "tslblDateTime"
        resources.ApplyResources(Me.tslblDateTime, "tslblDateTime")
        '
        'mainMenuStrip
        '
        Me.mainMenuStrip.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.FileToolStripMenuItem, Me.MessagesToolStripMenuItem, Me.ToolsToolStripMenuItem, Me.AgreementToolStripMenuItem, Me.HelpToolStripMenuItem})
        resources.ApplyResources(Me.mainMenuStrip, "mainMenuStrip")
        Me.mainMenuStrip.Name = "mainMenuStrip"
        '
        'FileToolStripMenuItem
        '
        Me.FileToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ExitToolStripMenuItem})
        Me.FileToolStripMenuItem.Name = "FileToolStripMenuItem"
        resources.ApplyResources(Me.FileToolStripMenuItem, "FileToolStripMenuItem")
        '
        'ExitToolStripMenuItem
        '
        Me.ExitToolStripMenuItem.Image = My.Resources.Resources._16_exit
        Me.ExitToolStripMenuItem.Name = "ExitToolStripMenuItem"
        resources.ApplyResources(Me.ExitToolStripMenuItem, "ExitToolStripMenuItem")
        '
        'MessagesToolStripMenuItem
        '
        Me.MessagesToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.SendToolStripMenuItem, Me.CheckToolStripMenuItem, Me.ToolStripSeparator3, Me.DeleteFromPOP3ToolStripMenuItem})
        Me.MessagesToolStripMenuItem.Name = "MessagesToolStripMenuItem"
        resources.ApplyResources(Me.MessagesToolStripMenuItem, "MessagesToolStripMenuItem")
        '
        'SendToolStripMenuItem
        '
        Me.SendToolStripMenuItem.Image = My.Resources.Resources._16_mail_forward
        Me.SendToolStripMenuItem.Name = "SendToolStripMenuItem"
        resources.ApplyResources(Me.SendToolStripMenuItem, "SendToolStripMenuItem")
        '
        'CheckToolStripMenuItem
        '
        Me.CheckToolStripMenuItem.Image = My.Resources.Resources._16_mail_find
        Me.CheckToolStripMenuItem.Name = "CheckToolStripMenuItem"
        resources.ApplyResources(Me.CheckToolStripMenuItem, "CheckToolStripMenuItem")
        '
        'ToolStripSeparator3
        '
        Me.ToolStripSeparator3.Name = "ToolStripSeparator3"
        resources.ApplyResources(Me.ToolStripSeparator3, "ToolStripSeparator3")
        '
        'DeleteFromPOP3ToolStripMenuItem
        '
        Me.DeleteFromPOP3ToolStripMenuItem.Image = My.Resources.Resources._16_mail_delete
        Me.DeleteFromPOP3ToolStripMenuItem.Name = "DeleteFromPOP3ToolStripMenuItem"
        resources.ApplyResources(Me.DeleteFromPOP3ToolStripMenuItem, "DeleteFromPOP3ToolStripMenuItem")
        '
        'ToolsToolStripMenuItem
        '
        Me.ToolsToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.OptionsToolStripMenuItem})
        Me.ToolsToolStripMenuItem.Name = "ToolsToolStripMenuItem"
        resources.ApplyResources(Me.ToolsToolStripMenuItem, "ToolsToolStripMenuItem")
        '
        'OptionsToolStripMenuItem
        '
        Me.OptionsToolStripMenuItem.Image = My.Resources.Resources._16_package_system
        Me.OptionsToolStripMenuItem.Name = "OptionsToolStripMenuItem"
        resources.ApplyResources(Me.OptionsToolStripMenuItem, "OptionsToolStripMenuItem")
        '
        'AgreementToolStripMenuItem
        '
        Me.AgreementToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.btnDisplayCPA, Me.LaunchCPAFastEditorToolStripMenuItem})
        Me.AgreementToolStripMenuItem.Name = "AgreementToolStripMenuItem"
        resources.ApplyResources(Me.AgreementToolStripMenuItem, "AgreementToolStripMenuItem")
        '
        'btnDisplayCPA
        '
        Me.btnDisplayCPA.Image = My.Resources.Resources._16_viewmag
        Me.btnDisplayCPA.Name = "btnDisplayCPA"
        resources.ApplyResources(Me.btnDisplayCPA, "btnDisplayCPA")
        '
        'LaunchCPAFastEditorToolStripMenuItem
        '
        Me.LaunchCPAFastEditorToolStripMenuItem.Image = My.Resources.Resources.html
        Me.LaunchCPAFastEditorToolStripMenuItem.Name = "LaunchCPAFastEditorToolStripMenuItem"
        resources.ApplyResources(Me.LaunchCPAFastEditorToolStripMenuItem, "LaunchCPAFastEditorToolStripMenuItem")
        '
        'HelpToolStripMenuItem
        '
        Me.HelpToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.AboutToolStripMenuItem})
        Me.HelpToolStripMenuItem.Name = "HelpToolStripMenuItem"
        resources.ApplyResources(Me.HelpToolStripMenuItem, "HelpToolStripMenuItem")
        '
        'AboutToolStripMenuItem
        '
        Me.AboutToolStripMenuItem.Image = My.Resources.Resources._16_help
        Me.AboutToolStripMenuItem.Name = "AboutToolStripMenuItem"
        resources.ApplyResources(Me.AboutToolStripMenuItem, "AboutToolStripMenuItem")
        '
        'mainToolStrip
        '
        Me.mainToolStrip.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.tsBtnCheck, Me.ToolStripSeparator1, Me.tsBtnSend, Me.ToolStripSeparator2, Me.tsBtnSettings})
        resources.ApplyResources(Me.mainToolStrip, "mainToolStrip")
        Me.mainToolStrip.Name = "mainToolStrip"
        '
        'tsBtnCheck
        '
        Me.tsBtnCheck.Image = My.Resources.Resources._32_mail_find
        resources.ApplyResources(Me.tsBtnCheck, "tsBtnCheck")
        Me.tsBtnCheck.Name = "tsBtnCheck"
        '
        'ToolStripSeparator1
        '
        Me.ToolStripSeparator1.Name = "ToolStripSeparator1"
        resources.ApplyResources(Me.ToolStripSeparator1, "ToolStripSeparator1")
        '
        'tsBtnSend
        '
        Me.tsBtnSend.Image = My.Resources.Resources._32_mail_forward
        resources.ApplyResources(Me.tsBtnSend, "tsBtnSend")
        Me.tsBtnSend.Name = "tsBtnSend"
        '
        'ToolStripSeparator2
        '
        Me.ToolStripSeparator2.Name = "ToolStripSeparator2"
        resources.ApplyResources(Me.ToolStripSeparator2, "ToolStripSeparator2")
        '
        'tsBtnSettings
        '
        resources.ApplyResources(Me.tsBtnSettings, "tsBtnSettings")
        Me.tsBtnSettings.Name = "tsBtnSettings"
        '
        'OutBoxFileSystemWatcher
        '
        Me.OutBoxFileSystemWatcher.EnableRaisingEvents = True
        Me.OutBoxFileSystemWatcher.Filter = "*.xml"
        Me.OutBoxFileSystemWatcher.SynchronizingObject = Me
        '
        'tmrAutoCheck
        '
        Me.tmrAutoCheck.Interval = 60000
        '
        'trayIcon01
        '
        Me.trayIcon01.ContextMenuStrip = Me.trayMenu01
        resources.ApplyResources(Me.trayIcon01, "trayIcon01")
        '
        'trayMenu01
        '
        Me.trayMenu01.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.RestoreToolStripMenuItem, Me.ExitToolStripMenuItem1})
        Me.trayMenu01.Name = "trayMenu01"
        resources.ApplyResources(Me.trayMenu01, "trayMenu01")
        '
        'RestoreToolStripMenuItem
        '
        Me.RestoreToolStripMenuItem.Image = My.Resources.Resources._16_reload
        Me.RestoreToolStripMenuItem.Name = "RestoreToolStripMenuItem"
        resources.ApplyResources(Me.RestoreToolStripMenuItem, "RestoreToolStripMenuItem")
        '
        'ExitToolStripMenuItem1
        '
        Me.ExitToolStripMenuItem1.Image = My.Resources.Resources._16_exit
        Me.ExitToolStripMenuItem1.Name = "ExitToolStripMenuItem1"
        resources.ApplyResources(Me.ExitToolStripMenuItem1, "ExitToolStripMenuItem1")
        '
        'SentBoxTableAdapter
        '
        Me.SentBoxTableAdapter.ClearBeforeFill = True
        '
        'InBoxTableAdapter
        '
        Me.InBoxTableAdapter.ClearBeforeFill = True
        '
        'tmrExportPolling
        '
        Me.tmrExportPolling.Interval = 60000
        '
        'frmMain
        '
        resources.ApplyResources(Me, "$this")
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.Controls.Add(Me.splitMain)
        Me.Controls.Add(Me.mainToolStrip)
        Me.Controls.Add(Me.mainStatusStrip)
        Me.Controls.Add(Me.mainMenuStrip)
        Me.Name = "frmMain"
        Me.splitMain.Panel1.ResumeLayout(False)
        Me.splitMain.Panel2.ResumeLayout(False)
        Me.splitMain.Panel2.PerformLayout()
        Me.splitMain.ResumeLayout(False)
        Me.splitMailboxes.Panel1.ResumeLayout(False)
        Me.splitMailboxes.Panel1.PerformLayout()
        Me.splitMailboxes.Panel2.ResumeLayout(False)
        Me.splitMailboxes.Panel2.PerformLayout()
        Me.splitMailboxes.ResumeLayout(False)
        CType(Me.PictureBox1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.gridInBox, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.InBoxBindingSource, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.DS_InBox, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.PictureBox2, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.gridSentBox, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.SentBoxBindingSource, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.DS_SentBox, System.ComponentModel.ISupportInitialize).EndInit()
        Me.mainStatusStrip.ResumeLayout(False)
        Me.mainStatusStrip.PerformLayout()
        Me.mainMenuStrip.ResumeLayout(False)
        Me.mainMenuStrip.PerformLayout()
        Me.mainToolStrip.ResumeLayout(False)
        Me.mainToolStrip.PerformLayout()
        CType(Me.OutBoxFileSystemWatcher, System.ComponentModel.ISupportInitialize).EndInit()
        Me.trayMenu01.ResumeLayout(False)
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents txtLog As System.Windows.Forms.TextBox
    Friend WithEvents IDDataGridViewTextBoxColumn1 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents TimeStampDataGridViewTextBoxColumn1 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents AddressFromDataGridViewTextBoxColumn1 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents AddressToDataGridViewTextBoxColumn1 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents PartyIdFromDataGridViewTextBoxColumn1 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents PartyIdToDataGridViewTextBoxColumn1 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents SOAPActionDataGridViewTextBoxColumn1 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents SOAPStartDataGridViewTextBoxColumn1 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents SOAPMessageDataGridViewTextBoxColumn1 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents SOAPPayloadDataGridViewTextBoxColumn1 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents EBMSServiceDataGridViewTextBoxColumn1 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents TransportDataGridViewTextBoxColumn1 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents SourceDataGridViewTextBoxColumn1 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents HasErrorsDataGridViewTextBoxColumn1 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents ErrorDescriptionDataGridViewTextBoxColumn1 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents DeletedDataGridViewTextBoxColumn1 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents SentBox_col_source As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents mainStatusStrip As System.Windows.Forms.StatusStrip
    Friend WithEvents tslblDateTime As System.Windows.Forms.ToolStripStatusLabel
    Friend WithEvents mainMenuStrip As System.Windows.Forms.MenuStrip
    Friend WithEvents FileToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ExitToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolsToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents OptionsToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents HelpToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents AboutToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents MessagesToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mainToolStrip As System.Windows.Forms.ToolStrip
    Friend WithEvents ToolStripSeparator1 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents tsBtnCheck As System.Windows.Forms.ToolStripButton
    Friend WithEvents tsBtnSend As System.Windows.Forms.ToolStripButton
    Friend WithEvents ToolStripSeparator2 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents tsBtnSettings As System.Windows.Forms.ToolStripButton
    Friend WithEvents splitMain As System.Windows.Forms.SplitContainer
    Friend WithEvents splitMailboxes As System.Windows.Forms.SplitContainer
    Friend WithEvents SendToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents CheckToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents OutBoxFileSystemWatcher As System.IO.FileSystemWatcher
    Friend WithEvents DS_SentBox As DORRINOR.DS_SentBox
    Friend WithEvents SentBoxBindingSource As System.Windows.Forms.BindingSource
    Friend WithEvents SentBoxTableAdapter As DORRINOR.DS_SentBoxTableAdapters.SentBoxTableAdapter
    Friend WithEvents gridSentBox As System.Windows.Forms.DataGridView
    Friend WithEvents gridInBox As System.Windows.Forms.DataGridView
    Friend WithEvents DS_InBox As DORRINOR.DS_InBox
    Friend WithEvents InBoxBindingSource As System.Windows.Forms.BindingSource
    Friend WithEvents InBoxTableAdapter As DORRINOR.DS_InBoxTableAdapters.InBoxTableAdapter
    Friend WithEvents PictureBox1 As System.Windows.Forms.PictureBox
    Friend WithEvents lblReceivedMessages As System.Windows.Forms.Label
    Friend WithEvents lblSentMessages As System.Windows.Forms.Label
    Friend WithEvents PictureBox2 As System.Windows.Forms.PictureBox
    Friend WithEvents tmrAutoCheck As System.Windows.Forms.Timer
    Friend WithEvents trayIcon01 As System.Windows.Forms.NotifyIcon
    Friend WithEvents trayMenu01 As System.Windows.Forms.ContextMenuStrip
    Friend WithEvents RestoreToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ExitToolStripMenuItem1 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents AgreementToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents btnDisplayCPA As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents LaunchCPAFastEditorToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator3 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents DeleteFromPOP3ToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents IDDataGridViewTextBoxColumn As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents DataGridViewTextBoxColumn1 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents sentGridTimestamp As DataGridViewAutoFilter.DataGridViewAutoFilterTextBoxColumn
    Friend WithEvents AddressFromDataGridViewTextBoxColumn As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents AddressToDataGridViewTextBoxColumn As DataGridViewAutoFilter.DataGridViewAutoFilterTextBoxColumn
    Friend WithEvents DataGridViewAutoFilterTextBoxColumn1 As DataGridViewAutoFilter.DataGridViewAutoFilterTextBoxColumn
    Friend WithEvents DataGridViewAutoFilterTextBoxColumn2 As DataGridViewAutoFilter.DataGridViewAutoFilterTextBoxColumn
    Friend WithEvents PartyIdFromDataGridViewTextBoxColumn As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents PartyIdToDataGridViewTextBoxColumn As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents SOAPActionDataGridViewTextBoxColumn As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents SOAPStartDataGridViewTextBoxColumn As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents SOAPMessageDataGridViewTextBoxColumn As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents SOAPPayloadDataGridViewTextBoxColumn As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents EBMSServiceDataGridViewTextBoxColumn As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents TransportDataGridViewTextBoxColumn As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents DataGridViewCheckBoxColumn1 As System.Windows.Forms.DataGridViewCheckBoxColumn
    Friend WithEvents DataGridViewCheckBoxColumn2 As System.Windows.Forms.DataGridViewCheckBoxColumn
    Friend WithEvents ackReceived As System.Windows.Forms.DataGridViewCheckBoxColumn
    Friend WithEvents outHasErrors As System.Windows.Forms.DataGridViewCheckBoxColumn
    Friend WithEvents ErrorDescriptionDataGridViewTextBoxColumn As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents DeletedDataGridViewTextBoxColumn As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents tmrReliability As System.Windows.Forms.Timer
    Friend WithEvents IDDataGridViewTextBoxColumn2 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents messageID As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents ingridTimeStamp As DataGridViewAutoFilter.DataGridViewAutoFilterTextBoxColumn
    Friend WithEvents AddressFromDataGridViewTextBoxColumn2 As DataGridViewAutoFilter.DataGridViewAutoFilterTextBoxColumn
    Friend WithEvents conversationId As DataGridViewAutoFilter.DataGridViewAutoFilterTextBoxColumn
    Friend WithEvents PayloadDescription As DataGridViewAutoFilter.DataGridViewAutoFilterTextBoxColumn
    Friend WithEvents AddressToDataGridViewTextBoxColumn2 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents PartyIdFromDataGridViewTextBoxColumn2 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents PartyIdToDataGridViewTextBoxColumn2 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents SOAPActionDataGridViewTextBoxColumn2 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents SOAPStartDataGridViewTextBoxColumn2 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents SOAPMessageDataGridViewTextBoxColumn2 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents SOAPPayloadDataGridViewTextBoxColumn2 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents EBMSServiceDataGridViewTextBoxColumn2 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents TransportDataGridViewTextBoxColumn2 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents signed As System.Windows.Forms.DataGridViewCheckBoxColumn
    Friend WithEvents encrypted As System.Windows.Forms.DataGridViewCheckBoxColumn
    Friend WithEvents ackSent As System.Windows.Forms.DataGridViewCheckBoxColumn
    Friend WithEvents inHasErrors As System.Windows.Forms.DataGridViewCheckBoxColumn
    Friend WithEvents ErrorDescriptionDataGridViewTextBoxColumn2 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents DeletedDataGridViewTextBoxColumn2 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents SourceDataGridViewTextBoxColumn As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents tmrExportPolling As System.Windows.Forms.Timer

End Class
