<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmEventConfigurator
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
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

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmEventConfigurator))
        Me.SplitContainer1 = New System.Windows.Forms.SplitContainer
        Me.SplitContainer2 = New System.Windows.Forms.SplitContainer
        Me.lblHelp = New System.Windows.Forms.Label
        Me.tsTokenList = New System.Windows.Forms.ToolStrip
        Me.ToolStripLabel1 = New System.Windows.Forms.ToolStripLabel
        Me.ToolStripLabel10 = New System.Windows.Forms.ToolStripLabel
        Me.ToolStripLabel13 = New System.Windows.Forms.ToolStripLabel
        Me.ToolStripLabel14 = New System.Windows.Forms.ToolStripLabel
        Me.ToolStripSeparator1 = New System.Windows.Forms.ToolStripSeparator
        Me.ToolStripLabel2 = New System.Windows.Forms.ToolStripLabel
        Me.ToolStripLabel3 = New System.Windows.Forms.ToolStripLabel
        Me.ToolStripLabel40 = New System.Windows.Forms.ToolStripLabel
        Me.ToolStripLabel50 = New System.Windows.Forms.ToolStripLabel
        Me.ToolStripSeparator2 = New System.Windows.Forms.ToolStripSeparator
        Me.ToolStripLabel6 = New System.Windows.Forms.ToolStripLabel
        Me.ToolStripLabel5 = New System.Windows.Forms.ToolStripLabel
        Me.ToolStripLabel9 = New System.Windows.Forms.ToolStripLabel
        Me.ToolStripLabel7 = New System.Windows.Forms.ToolStripLabel
        Me.ToolStripLabel60 = New System.Windows.Forms.ToolStripLabel
        Me.ToolStripLabel8 = New System.Windows.Forms.ToolStripLabel
        Me.ToolStripLabel90 = New System.Windows.Forms.ToolStripLabel
        Me.ToolStripLabel100 = New System.Windows.Forms.ToolStripLabel
        Me.ToolStripSeparator3 = New System.Windows.Forms.ToolStripSeparator
        Me.ToolStripLabel11 = New System.Windows.Forms.ToolStripLabel
        Me.ToolStripLabel12 = New System.Windows.Forms.ToolStripLabel
        Me.ToolStripSeparator5 = New System.Windows.Forms.ToolStripSeparator
        Me.EventConfigDataGridView = New System.Windows.Forms.DataGridView
        Me.colID = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.colEnabled = New System.Windows.Forms.DataGridViewCheckBoxColumn
        Me.colName = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.colEventType = New System.Windows.Forms.DataGridViewComboBoxColumn
        Me.colActionType = New System.Windows.Forms.DataGridViewComboBoxColumn
        Me.colMainArgument = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.colOtherArguments = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.EventConfigBindingSource = New System.Windows.Forms.BindingSource(Me.components)
        Me.DS_EventConfig = New DORRINOR.DS_EventConfig
        Me.EventConfigBindingNavigator = New System.Windows.Forms.BindingNavigator(Me.components)
        Me.BindingNavigatorAddNewItem = New System.Windows.Forms.ToolStripButton
        Me.BindingNavigatorCountItem = New System.Windows.Forms.ToolStripLabel
        Me.BindingNavigatorDeleteItem = New System.Windows.Forms.ToolStripButton
        Me.BindingNavigatorMoveFirstItem = New System.Windows.Forms.ToolStripButton
        Me.BindingNavigatorMovePreviousItem = New System.Windows.Forms.ToolStripButton
        Me.BindingNavigatorSeparator = New System.Windows.Forms.ToolStripSeparator
        Me.BindingNavigatorPositionItem = New System.Windows.Forms.ToolStripTextBox
        Me.BindingNavigatorSeparator1 = New System.Windows.Forms.ToolStripSeparator
        Me.BindingNavigatorMoveNextItem = New System.Windows.Forms.ToolStripButton
        Me.BindingNavigatorMoveLastItem = New System.Windows.Forms.ToolStripButton
        Me.BindingNavigatorSeparator2 = New System.Windows.Forms.ToolStripSeparator
        Me.EventConfigBindingNavigatorSaveItem = New System.Windows.Forms.ToolStripButton
        Me.ToolStripSeparator4 = New System.Windows.Forms.ToolStripSeparator
        Me.ToolStripLabel4 = New System.Windows.Forms.ToolStripLabel
        Me.DataGridViewTextBoxColumn1 = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.DataGridViewCheckBoxColumn1 = New System.Windows.Forms.DataGridViewCheckBoxColumn
        Me.DataGridViewComboBoxColumn1 = New System.Windows.Forms.DataGridViewComboBoxColumn
        Me.DataGridViewComboBoxColumn2 = New System.Windows.Forms.DataGridViewComboBoxColumn
        Me.DataGridViewTextBoxColumn2 = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.DataGridViewTextBoxColumn3 = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.EventConfigTableAdapter = New DORRINOR.DS_EventConfigTableAdapters.EventConfigTableAdapter
        Me.TableAdapterManager = New DORRINOR.DS_EventConfigTableAdapters.TableAdapterManager
        Me.ToolStripLabel15 = New System.Windows.Forms.ToolStripLabel
        Me.SplitContainer1.Panel1.SuspendLayout()
        Me.SplitContainer1.Panel2.SuspendLayout()
        Me.SplitContainer1.SuspendLayout()
        Me.SplitContainer2.Panel1.SuspendLayout()
        Me.SplitContainer2.Panel2.SuspendLayout()
        Me.SplitContainer2.SuspendLayout()
        Me.tsTokenList.SuspendLayout()
        CType(Me.EventConfigDataGridView, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.EventConfigBindingSource, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.DS_EventConfig, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.EventConfigBindingNavigator, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.EventConfigBindingNavigator.SuspendLayout()
        Me.SuspendLayout()
        '
        'SplitContainer1
        '
        Me.SplitContainer1.AccessibleDescription = Nothing
        Me.SplitContainer1.AccessibleName = Nothing
        resources.ApplyResources(Me.SplitContainer1, "SplitContainer1")
        Me.SplitContainer1.BackgroundImage = Nothing
        Me.SplitContainer1.FixedPanel = System.Windows.Forms.FixedPanel.Panel1
        Me.SplitContainer1.Font = Nothing
        Me.SplitContainer1.Name = "SplitContainer1"
        '
        'SplitContainer1.Panel1
        '
        Me.SplitContainer1.Panel1.AccessibleDescription = Nothing
        Me.SplitContainer1.Panel1.AccessibleName = Nothing
        resources.ApplyResources(Me.SplitContainer1.Panel1, "SplitContainer1.Panel1")
        Me.SplitContainer1.Panel1.BackgroundImage = Nothing
        Me.SplitContainer1.Panel1.Controls.Add(Me.SplitContainer2)
        Me.SplitContainer1.Panel1.Font = Nothing
        '
        'SplitContainer1.Panel2
        '
        Me.SplitContainer1.Panel2.AccessibleDescription = Nothing
        Me.SplitContainer1.Panel2.AccessibleName = Nothing
        resources.ApplyResources(Me.SplitContainer1.Panel2, "SplitContainer1.Panel2")
        Me.SplitContainer1.Panel2.BackgroundImage = Nothing
        Me.SplitContainer1.Panel2.Controls.Add(Me.EventConfigDataGridView)
        Me.SplitContainer1.Panel2.Controls.Add(Me.EventConfigBindingNavigator)
        Me.SplitContainer1.Panel2.Font = Nothing
        '
        'SplitContainer2
        '
        Me.SplitContainer2.AccessibleDescription = Nothing
        Me.SplitContainer2.AccessibleName = Nothing
        resources.ApplyResources(Me.SplitContainer2, "SplitContainer2")
        Me.SplitContainer2.BackgroundImage = Nothing
        Me.SplitContainer2.FixedPanel = System.Windows.Forms.FixedPanel.Panel1
        Me.SplitContainer2.Font = Nothing
        Me.SplitContainer2.Name = "SplitContainer2"
        '
        'SplitContainer2.Panel1
        '
        Me.SplitContainer2.Panel1.AccessibleDescription = Nothing
        Me.SplitContainer2.Panel1.AccessibleName = Nothing
        resources.ApplyResources(Me.SplitContainer2.Panel1, "SplitContainer2.Panel1")
        Me.SplitContainer2.Panel1.BackgroundImage = Nothing
        Me.SplitContainer2.Panel1.Controls.Add(Me.lblHelp)
        Me.SplitContainer2.Panel1.Font = Nothing
        '
        'SplitContainer2.Panel2
        '
        Me.SplitContainer2.Panel2.AccessibleDescription = Nothing
        Me.SplitContainer2.Panel2.AccessibleName = Nothing
        resources.ApplyResources(Me.SplitContainer2.Panel2, "SplitContainer2.Panel2")
        Me.SplitContainer2.Panel2.BackgroundImage = Nothing
        Me.SplitContainer2.Panel2.Controls.Add(Me.tsTokenList)
        Me.SplitContainer2.Panel2.Font = Nothing
        '
        'lblHelp
        '
        Me.lblHelp.AccessibleDescription = Nothing
        Me.lblHelp.AccessibleName = Nothing
        resources.ApplyResources(Me.lblHelp, "lblHelp")
        Me.lblHelp.Font = Nothing
        Me.lblHelp.Name = "lblHelp"
        '
        'tsTokenList
        '
        Me.tsTokenList.AccessibleDescription = Nothing
        Me.tsTokenList.AccessibleName = Nothing
        resources.ApplyResources(Me.tsTokenList, "tsTokenList")
        Me.tsTokenList.BackgroundImage = Nothing
        Me.tsTokenList.Font = Nothing
        Me.tsTokenList.GripMargin = New System.Windows.Forms.Padding(0)
        Me.tsTokenList.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ToolStripLabel1, Me.ToolStripLabel10, Me.ToolStripLabel13, Me.ToolStripLabel14, Me.ToolStripSeparator1, Me.ToolStripLabel2, Me.ToolStripLabel3, Me.ToolStripLabel40, Me.ToolStripLabel50, Me.ToolStripSeparator2, Me.ToolStripLabel6, Me.ToolStripLabel5, Me.ToolStripLabel9, Me.ToolStripLabel7, Me.ToolStripLabel60, Me.ToolStripLabel8, Me.ToolStripLabel90, Me.ToolStripLabel100, Me.ToolStripSeparator3, Me.ToolStripLabel11, Me.ToolStripLabel12, Me.ToolStripLabel15, Me.ToolStripSeparator5})
        Me.tsTokenList.LayoutStyle = System.Windows.Forms.ToolStripLayoutStyle.VerticalStackWithOverflow
        Me.tsTokenList.Name = "tsTokenList"
        '
        'ToolStripLabel1
        '
        Me.ToolStripLabel1.AccessibleDescription = Nothing
        Me.ToolStripLabel1.AccessibleName = Nothing
        resources.ApplyResources(Me.ToolStripLabel1, "ToolStripLabel1")
        Me.ToolStripLabel1.BackgroundImage = Nothing
        Me.ToolStripLabel1.Image = My.Resources.Resources._16_singleuser
        Me.ToolStripLabel1.Margin = New System.Windows.Forms.Padding(0, 1, 6, 2)
        Me.ToolStripLabel1.Name = "ToolStripLabel1"
        Me.ToolStripLabel1.Tag = "MyPartyID"
        '
        'ToolStripLabel10
        '
        Me.ToolStripLabel10.AccessibleDescription = Nothing
        Me.ToolStripLabel10.AccessibleName = Nothing
        resources.ApplyResources(Me.ToolStripLabel10, "ToolStripLabel10")
        Me.ToolStripLabel10.BackgroundImage = Nothing
        Me.ToolStripLabel10.Image = My.Resources.Resources._16_kworldclock
        Me.ToolStripLabel10.Margin = New System.Windows.Forms.Padding(0, 1, 6, 2)
        Me.ToolStripLabel10.Name = "ToolStripLabel10"
        Me.ToolStripLabel10.Tag = "DateTimeISO"
        '
        'ToolStripLabel13
        '
        Me.ToolStripLabel13.AccessibleDescription = Nothing
        Me.ToolStripLabel13.AccessibleName = Nothing
        resources.ApplyResources(Me.ToolStripLabel13, "ToolStripLabel13")
        Me.ToolStripLabel13.BackgroundImage = Nothing
        Me.ToolStripLabel13.Image = My.Resources.Resources._16_folder
        Me.ToolStripLabel13.Margin = New System.Windows.Forms.Padding(0, 1, 6, 2)
        Me.ToolStripLabel13.Name = "ToolStripLabel13"
        Me.ToolStripLabel13.Tag = "MSH2Folder"
        '
        'ToolStripLabel14
        '
        Me.ToolStripLabel14.AccessibleDescription = Nothing
        Me.ToolStripLabel14.AccessibleName = Nothing
        resources.ApplyResources(Me.ToolStripLabel14, "ToolStripLabel14")
        Me.ToolStripLabel14.BackgroundImage = Nothing
        Me.ToolStripLabel14.Image = My.Resources.Resources._16_event
        Me.ToolStripLabel14.Margin = New System.Windows.Forms.Padding(0, 1, 6, 2)
        Me.ToolStripLabel14.Name = "ToolStripLabel14"
        Me.ToolStripLabel14.Tag = "EventName"
        '
        'ToolStripSeparator1
        '
        Me.ToolStripSeparator1.AccessibleDescription = Nothing
        Me.ToolStripSeparator1.AccessibleName = Nothing
        resources.ApplyResources(Me.ToolStripSeparator1, "ToolStripSeparator1")
        Me.ToolStripSeparator1.Name = "ToolStripSeparator1"
        '
        'ToolStripLabel2
        '
        Me.ToolStripLabel2.AccessibleDescription = Nothing
        Me.ToolStripLabel2.AccessibleName = Nothing
        resources.ApplyResources(Me.ToolStripLabel2, "ToolStripLabel2")
        Me.ToolStripLabel2.BackgroundImage = Nothing
        Me.ToolStripLabel2.Image = My.Resources.Resources._16_mail_forward
        Me.ToolStripLabel2.Margin = New System.Windows.Forms.Padding(0, 1, 6, 2)
        Me.ToolStripLabel2.Name = "ToolStripLabel2"
        Me.ToolStripLabel2.Tag = "SenderPartyID"
        '
        'ToolStripLabel3
        '
        Me.ToolStripLabel3.AccessibleDescription = Nothing
        Me.ToolStripLabel3.AccessibleName = Nothing
        resources.ApplyResources(Me.ToolStripLabel3, "ToolStripLabel3")
        Me.ToolStripLabel3.BackgroundImage = Nothing
        Me.ToolStripLabel3.Image = My.Resources.Resources._16_mail_forward
        Me.ToolStripLabel3.Margin = New System.Windows.Forms.Padding(0, 1, 6, 2)
        Me.ToolStripLabel3.Name = "ToolStripLabel3"
        Me.ToolStripLabel3.Tag = "SenderAddress"
        '
        'ToolStripLabel40
        '
        Me.ToolStripLabel40.AccessibleDescription = Nothing
        Me.ToolStripLabel40.AccessibleName = Nothing
        resources.ApplyResources(Me.ToolStripLabel40, "ToolStripLabel40")
        Me.ToolStripLabel40.BackgroundImage = Nothing
        Me.ToolStripLabel40.Image = My.Resources.Resources._16_mail_reply
        Me.ToolStripLabel40.Margin = New System.Windows.Forms.Padding(0, 1, 6, 2)
        Me.ToolStripLabel40.Name = "ToolStripLabel40"
        Me.ToolStripLabel40.Tag = "RecvPartyID"
        '
        'ToolStripLabel50
        '
        Me.ToolStripLabel50.AccessibleDescription = Nothing
        Me.ToolStripLabel50.AccessibleName = Nothing
        resources.ApplyResources(Me.ToolStripLabel50, "ToolStripLabel50")
        Me.ToolStripLabel50.BackgroundImage = Nothing
        Me.ToolStripLabel50.Image = My.Resources.Resources._16_mail_reply
        Me.ToolStripLabel50.Margin = New System.Windows.Forms.Padding(0, 1, 6, 2)
        Me.ToolStripLabel50.Name = "ToolStripLabel50"
        Me.ToolStripLabel50.Tag = "RecvAddress"
        '
        'ToolStripSeparator2
        '
        Me.ToolStripSeparator2.AccessibleDescription = Nothing
        Me.ToolStripSeparator2.AccessibleName = Nothing
        resources.ApplyResources(Me.ToolStripSeparator2, "ToolStripSeparator2")
        Me.ToolStripSeparator2.Name = "ToolStripSeparator2"
        '
        'ToolStripLabel6
        '
        Me.ToolStripLabel6.AccessibleDescription = Nothing
        Me.ToolStripLabel6.AccessibleName = Nothing
        resources.ApplyResources(Me.ToolStripLabel6, "ToolStripLabel6")
        Me.ToolStripLabel6.BackgroundImage = Nothing
        Me.ToolStripLabel6.Margin = New System.Windows.Forms.Padding(0, 1, 6, 2)
        Me.ToolStripLabel6.Name = "ToolStripLabel6"
        Me.ToolStripLabel6.Tag = "MsgID"
        '
        'ToolStripLabel5
        '
        Me.ToolStripLabel5.AccessibleDescription = Nothing
        Me.ToolStripLabel5.AccessibleName = Nothing
        resources.ApplyResources(Me.ToolStripLabel5, "ToolStripLabel5")
        Me.ToolStripLabel5.BackgroundImage = Nothing
        Me.ToolStripLabel5.Margin = New System.Windows.Forms.Padding(0, 1, 6, 2)
        Me.ToolStripLabel5.Name = "ToolStripLabel5"
        Me.ToolStripLabel5.Tag = "MsgID"
        '
        'ToolStripLabel9
        '
        Me.ToolStripLabel9.AccessibleDescription = Nothing
        Me.ToolStripLabel9.AccessibleName = Nothing
        resources.ApplyResources(Me.ToolStripLabel9, "ToolStripLabel9")
        Me.ToolStripLabel9.BackgroundImage = Nothing
        Me.ToolStripLabel9.Margin = New System.Windows.Forms.Padding(0, 1, 6, 2)
        Me.ToolStripLabel9.Name = "ToolStripLabel9"
        Me.ToolStripLabel9.Tag = "MessageID"
        '
        'ToolStripLabel7
        '
        Me.ToolStripLabel7.AccessibleDescription = Nothing
        Me.ToolStripLabel7.AccessibleName = Nothing
        resources.ApplyResources(Me.ToolStripLabel7, "ToolStripLabel7")
        Me.ToolStripLabel7.BackgroundImage = Nothing
        Me.ToolStripLabel7.Margin = New System.Windows.Forms.Padding(0, 1, 6, 2)
        Me.ToolStripLabel7.Name = "ToolStripLabel7"
        Me.ToolStripLabel7.Tag = "MsgNumber"
        '
        'ToolStripLabel60
        '
        Me.ToolStripLabel60.AccessibleDescription = Nothing
        Me.ToolStripLabel60.AccessibleName = Nothing
        resources.ApplyResources(Me.ToolStripLabel60, "ToolStripLabel60")
        Me.ToolStripLabel60.BackgroundImage = Nothing
        Me.ToolStripLabel60.Margin = New System.Windows.Forms.Padding(0, 1, 6, 2)
        Me.ToolStripLabel60.Name = "ToolStripLabel60"
        Me.ToolStripLabel60.Tag = "RefMessageID"
        '
        'ToolStripLabel8
        '
        Me.ToolStripLabel8.AccessibleDescription = Nothing
        Me.ToolStripLabel8.AccessibleName = Nothing
        resources.ApplyResources(Me.ToolStripLabel8, "ToolStripLabel8")
        Me.ToolStripLabel8.BackgroundImage = Nothing
        Me.ToolStripLabel8.Margin = New System.Windows.Forms.Padding(0, 1, 6, 2)
        Me.ToolStripLabel8.Name = "ToolStripLabel8"
        Me.ToolStripLabel8.Tag = "ConversationID"
        '
        'ToolStripLabel90
        '
        Me.ToolStripLabel90.AccessibleDescription = Nothing
        Me.ToolStripLabel90.AccessibleName = Nothing
        resources.ApplyResources(Me.ToolStripLabel90, "ToolStripLabel90")
        Me.ToolStripLabel90.BackgroundImage = Nothing
        Me.ToolStripLabel90.Margin = New System.Windows.Forms.Padding(0, 1, 6, 2)
        Me.ToolStripLabel90.Name = "ToolStripLabel90"
        Me.ToolStripLabel90.Tag = "PayloadDesc"
        '
        'ToolStripLabel100
        '
        Me.ToolStripLabel100.AccessibleDescription = Nothing
        Me.ToolStripLabel100.AccessibleName = Nothing
        resources.ApplyResources(Me.ToolStripLabel100, "ToolStripLabel100")
        Me.ToolStripLabel100.BackgroundImage = Nothing
        Me.ToolStripLabel100.Margin = New System.Windows.Forms.Padding(0, 1, 6, 2)
        Me.ToolStripLabel100.Name = "ToolStripLabel100"
        Me.ToolStripLabel100.Tag = "BusinessState"
        '
        'ToolStripSeparator3
        '
        Me.ToolStripSeparator3.AccessibleDescription = Nothing
        Me.ToolStripSeparator3.AccessibleName = Nothing
        resources.ApplyResources(Me.ToolStripSeparator3, "ToolStripSeparator3")
        Me.ToolStripSeparator3.Name = "ToolStripSeparator3"
        '
        'ToolStripLabel11
        '
        Me.ToolStripLabel11.AccessibleDescription = Nothing
        Me.ToolStripLabel11.AccessibleName = Nothing
        resources.ApplyResources(Me.ToolStripLabel11, "ToolStripLabel11")
        Me.ToolStripLabel11.BackgroundImage = Nothing
        Me.ToolStripLabel11.Image = My.Resources.Resources._16_folder
        Me.ToolStripLabel11.Margin = New System.Windows.Forms.Padding(0, 1, 6, 2)
        Me.ToolStripLabel11.Name = "ToolStripLabel11"
        Me.ToolStripLabel11.Tag = "DocFilename"
        '
        'ToolStripLabel12
        '
        Me.ToolStripLabel12.AccessibleDescription = Nothing
        Me.ToolStripLabel12.AccessibleName = Nothing
        resources.ApplyResources(Me.ToolStripLabel12, "ToolStripLabel12")
        Me.ToolStripLabel12.BackgroundImage = Nothing
        Me.ToolStripLabel12.Image = My.Resources.Resources._16_folder
        Me.ToolStripLabel12.Margin = New System.Windows.Forms.Padding(0, 1, 6, 2)
        Me.ToolStripLabel12.Name = "ToolStripLabel12"
        Me.ToolStripLabel12.Tag = "FullDocFname"
        '
        'ToolStripSeparator5
        '
        Me.ToolStripSeparator5.AccessibleDescription = Nothing
        Me.ToolStripSeparator5.AccessibleName = Nothing
        resources.ApplyResources(Me.ToolStripSeparator5, "ToolStripSeparator5")
        Me.ToolStripSeparator5.Name = "ToolStripSeparator5"
        '
        'EventConfigDataGridView
        '
        Me.EventConfigDataGridView.AccessibleDescription = Nothing
        Me.EventConfigDataGridView.AccessibleName = Nothing
        ' Rules are added with the navigator's Add button: Mono's grid fails on its own new row.
        Me.EventConfigDataGridView.AllowUserToAddRows = False
        resources.ApplyResources(Me.EventConfigDataGridView, "EventConfigDataGridView")
        Me.EventConfigDataGridView.AutoGenerateColumns = False
        Me.EventConfigDataGridView.BackgroundImage = Nothing
        Me.EventConfigDataGridView.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.EventConfigDataGridView.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.colID, Me.colEnabled, Me.colName, Me.colEventType, Me.colActionType, Me.colMainArgument, Me.colOtherArguments})
        Me.EventConfigDataGridView.DataSource = Me.EventConfigBindingSource
        Me.EventConfigDataGridView.Font = Nothing
        Me.EventConfigDataGridView.Name = "EventConfigDataGridView"
        '
        'colID
        '
        Me.colID.DataPropertyName = "ID"
        resources.ApplyResources(Me.colID, "colID")
        Me.colID.Name = "colID"
        Me.colID.ReadOnly = True
        '
        'colEnabled
        '
        Me.colEnabled.DataPropertyName = "Enabled"
        resources.ApplyResources(Me.colEnabled, "colEnabled")
        Me.colEnabled.Name = "colEnabled"
        '
        'colName
        '
        Me.colName.DataPropertyName = "Name"
        resources.ApplyResources(Me.colName, "colName")
        Me.colName.Name = "colName"
        '
        'colEventType
        '
        Me.colEventType.DataPropertyName = "EventType"
        resources.ApplyResources(Me.colEventType, "colEventType")
        Me.colEventType.Name = "colEventType"
        Me.colEventType.Resizable = System.Windows.Forms.DataGridViewTriState.[True]
        Me.colEventType.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.Automatic
        '
        'colActionType
        '
        Me.colActionType.DataPropertyName = "ActionType"
        resources.ApplyResources(Me.colActionType, "colActionType")
        Me.colActionType.Name = "colActionType"
        Me.colActionType.Resizable = System.Windows.Forms.DataGridViewTriState.[True]
        Me.colActionType.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.Automatic
        '
        'colMainArgument
        '
        Me.colMainArgument.DataPropertyName = "MainArgument"
        resources.ApplyResources(Me.colMainArgument, "colMainArgument")
        Me.colMainArgument.Name = "colMainArgument"
        '
        'colOtherArguments
        '
        Me.colOtherArguments.DataPropertyName = "OtherArguments"
        resources.ApplyResources(Me.colOtherArguments, "colOtherArguments")
        Me.colOtherArguments.Name = "colOtherArguments"
        '
        'EventConfigBindingSource
        '
        Me.EventConfigBindingSource.DataMember = "EventConfig"
        Me.EventConfigBindingSource.DataSource = Me.DS_EventConfig
        '
        'DS_EventConfig
        '
        Me.DS_EventConfig.DataSetName = "DS_EventConfig"
        Me.DS_EventConfig.SchemaSerializationMode = System.Data.SchemaSerializationMode.IncludeSchema
        '
        'EventConfigBindingNavigator
        '
        Me.EventConfigBindingNavigator.AccessibleDescription = Nothing
        Me.EventConfigBindingNavigator.AccessibleName = Nothing
        Me.EventConfigBindingNavigator.AddNewItem = Me.BindingNavigatorAddNewItem
        resources.ApplyResources(Me.EventConfigBindingNavigator, "EventConfigBindingNavigator")
        Me.EventConfigBindingNavigator.BackgroundImage = Nothing
        Me.EventConfigBindingNavigator.BindingSource = Me.EventConfigBindingSource
        Me.EventConfigBindingNavigator.CountItem = Me.BindingNavigatorCountItem
        Me.EventConfigBindingNavigator.CountItemFormat = "di {0}"
        Me.EventConfigBindingNavigator.DeleteItem = Me.BindingNavigatorDeleteItem
        Me.EventConfigBindingNavigator.Font = Nothing
        Me.EventConfigBindingNavigator.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.BindingNavigatorMoveFirstItem, Me.BindingNavigatorMovePreviousItem, Me.BindingNavigatorSeparator, Me.BindingNavigatorPositionItem, Me.BindingNavigatorCountItem, Me.BindingNavigatorSeparator1, Me.BindingNavigatorMoveNextItem, Me.BindingNavigatorMoveLastItem, Me.BindingNavigatorSeparator2, Me.BindingNavigatorAddNewItem, Me.BindingNavigatorDeleteItem, Me.EventConfigBindingNavigatorSaveItem, Me.ToolStripSeparator4, Me.ToolStripLabel4})
        Me.EventConfigBindingNavigator.MoveFirstItem = Me.BindingNavigatorMoveFirstItem
        Me.EventConfigBindingNavigator.MoveLastItem = Me.BindingNavigatorMoveLastItem
        Me.EventConfigBindingNavigator.MoveNextItem = Me.BindingNavigatorMoveNextItem
        Me.EventConfigBindingNavigator.MovePreviousItem = Me.BindingNavigatorMovePreviousItem
        Me.EventConfigBindingNavigator.Name = "EventConfigBindingNavigator"
        Me.EventConfigBindingNavigator.PositionItem = Me.BindingNavigatorPositionItem
        '
        'BindingNavigatorAddNewItem
        '
        Me.BindingNavigatorAddNewItem.AccessibleDescription = Nothing
        Me.BindingNavigatorAddNewItem.AccessibleName = Nothing
        resources.ApplyResources(Me.BindingNavigatorAddNewItem, "BindingNavigatorAddNewItem")
        Me.BindingNavigatorAddNewItem.BackgroundImage = Nothing
        Me.BindingNavigatorAddNewItem.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.BindingNavigatorAddNewItem.Name = "BindingNavigatorAddNewItem"
        '
        'BindingNavigatorCountItem
        '
        Me.BindingNavigatorCountItem.AccessibleDescription = Nothing
        Me.BindingNavigatorCountItem.AccessibleName = Nothing
        resources.ApplyResources(Me.BindingNavigatorCountItem, "BindingNavigatorCountItem")
        Me.BindingNavigatorCountItem.BackgroundImage = Nothing
        Me.BindingNavigatorCountItem.Name = "BindingNavigatorCountItem"
        '
        'BindingNavigatorDeleteItem
        '
        Me.BindingNavigatorDeleteItem.AccessibleDescription = Nothing
        Me.BindingNavigatorDeleteItem.AccessibleName = Nothing
        resources.ApplyResources(Me.BindingNavigatorDeleteItem, "BindingNavigatorDeleteItem")
        Me.BindingNavigatorDeleteItem.BackgroundImage = Nothing
        Me.BindingNavigatorDeleteItem.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.BindingNavigatorDeleteItem.Name = "BindingNavigatorDeleteItem"
        '
        'BindingNavigatorMoveFirstItem
        '
        Me.BindingNavigatorMoveFirstItem.AccessibleDescription = Nothing
        Me.BindingNavigatorMoveFirstItem.AccessibleName = Nothing
        resources.ApplyResources(Me.BindingNavigatorMoveFirstItem, "BindingNavigatorMoveFirstItem")
        Me.BindingNavigatorMoveFirstItem.BackgroundImage = Nothing
        Me.BindingNavigatorMoveFirstItem.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.BindingNavigatorMoveFirstItem.Name = "BindingNavigatorMoveFirstItem"
        '
        'BindingNavigatorMovePreviousItem
        '
        Me.BindingNavigatorMovePreviousItem.AccessibleDescription = Nothing
        Me.BindingNavigatorMovePreviousItem.AccessibleName = Nothing
        resources.ApplyResources(Me.BindingNavigatorMovePreviousItem, "BindingNavigatorMovePreviousItem")
        Me.BindingNavigatorMovePreviousItem.BackgroundImage = Nothing
        Me.BindingNavigatorMovePreviousItem.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.BindingNavigatorMovePreviousItem.Name = "BindingNavigatorMovePreviousItem"
        '
        'BindingNavigatorSeparator
        '
        Me.BindingNavigatorSeparator.AccessibleDescription = Nothing
        Me.BindingNavigatorSeparator.AccessibleName = Nothing
        resources.ApplyResources(Me.BindingNavigatorSeparator, "BindingNavigatorSeparator")
        Me.BindingNavigatorSeparator.Name = "BindingNavigatorSeparator"
        '
        'BindingNavigatorPositionItem
        '
        Me.BindingNavigatorPositionItem.AccessibleDescription = Nothing
        resources.ApplyResources(Me.BindingNavigatorPositionItem, "BindingNavigatorPositionItem")
        Me.BindingNavigatorPositionItem.Name = "BindingNavigatorPositionItem"
        '
        'BindingNavigatorSeparator1
        '
        Me.BindingNavigatorSeparator1.AccessibleDescription = Nothing
        Me.BindingNavigatorSeparator1.AccessibleName = Nothing
        resources.ApplyResources(Me.BindingNavigatorSeparator1, "BindingNavigatorSeparator1")
        Me.BindingNavigatorSeparator1.Name = "BindingNavigatorSeparator1"
        '
        'BindingNavigatorMoveNextItem
        '
        Me.BindingNavigatorMoveNextItem.AccessibleDescription = Nothing
        Me.BindingNavigatorMoveNextItem.AccessibleName = Nothing
        resources.ApplyResources(Me.BindingNavigatorMoveNextItem, "BindingNavigatorMoveNextItem")
        Me.BindingNavigatorMoveNextItem.BackgroundImage = Nothing
        Me.BindingNavigatorMoveNextItem.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.BindingNavigatorMoveNextItem.Name = "BindingNavigatorMoveNextItem"
        '
        'BindingNavigatorMoveLastItem
        '
        Me.BindingNavigatorMoveLastItem.AccessibleDescription = Nothing
        Me.BindingNavigatorMoveLastItem.AccessibleName = Nothing
        resources.ApplyResources(Me.BindingNavigatorMoveLastItem, "BindingNavigatorMoveLastItem")
        Me.BindingNavigatorMoveLastItem.BackgroundImage = Nothing
        Me.BindingNavigatorMoveLastItem.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.BindingNavigatorMoveLastItem.Name = "BindingNavigatorMoveLastItem"
        '
        'BindingNavigatorSeparator2
        '
        Me.BindingNavigatorSeparator2.AccessibleDescription = Nothing
        Me.BindingNavigatorSeparator2.AccessibleName = Nothing
        resources.ApplyResources(Me.BindingNavigatorSeparator2, "BindingNavigatorSeparator2")
        Me.BindingNavigatorSeparator2.Name = "BindingNavigatorSeparator2"
        '
        'EventConfigBindingNavigatorSaveItem
        '
        Me.EventConfigBindingNavigatorSaveItem.AccessibleDescription = Nothing
        Me.EventConfigBindingNavigatorSaveItem.AccessibleName = Nothing
        resources.ApplyResources(Me.EventConfigBindingNavigatorSaveItem, "EventConfigBindingNavigatorSaveItem")
        Me.EventConfigBindingNavigatorSaveItem.BackgroundImage = Nothing
        Me.EventConfigBindingNavigatorSaveItem.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.EventConfigBindingNavigatorSaveItem.Name = "EventConfigBindingNavigatorSaveItem"
        '
        'ToolStripSeparator4
        '
        Me.ToolStripSeparator4.AccessibleDescription = Nothing
        Me.ToolStripSeparator4.AccessibleName = Nothing
        resources.ApplyResources(Me.ToolStripSeparator4, "ToolStripSeparator4")
        Me.ToolStripSeparator4.Name = "ToolStripSeparator4"
        '
        'ToolStripLabel4
        '
        Me.ToolStripLabel4.AccessibleDescription = Nothing
        Me.ToolStripLabel4.AccessibleName = Nothing
        resources.ApplyResources(Me.ToolStripLabel4, "ToolStripLabel4")
        Me.ToolStripLabel4.BackgroundImage = Nothing
        Me.ToolStripLabel4.Name = "ToolStripLabel4"
        '
        'DataGridViewTextBoxColumn1
        '
        Me.DataGridViewTextBoxColumn1.DataPropertyName = "ID"
        resources.ApplyResources(Me.DataGridViewTextBoxColumn1, "DataGridViewTextBoxColumn1")
        Me.DataGridViewTextBoxColumn1.Name = "DataGridViewTextBoxColumn1"
        Me.DataGridViewTextBoxColumn1.ReadOnly = True
        '
        'DataGridViewCheckBoxColumn1
        '
        Me.DataGridViewCheckBoxColumn1.DataPropertyName = "Enabled"
        resources.ApplyResources(Me.DataGridViewCheckBoxColumn1, "DataGridViewCheckBoxColumn1")
        Me.DataGridViewCheckBoxColumn1.Name = "DataGridViewCheckBoxColumn1"
        '
        'DataGridViewComboBoxColumn1
        '
        Me.DataGridViewComboBoxColumn1.DataPropertyName = "EventType"
        resources.ApplyResources(Me.DataGridViewComboBoxColumn1, "DataGridViewComboBoxColumn1")
        Me.DataGridViewComboBoxColumn1.Name = "DataGridViewComboBoxColumn1"
        Me.DataGridViewComboBoxColumn1.Resizable = System.Windows.Forms.DataGridViewTriState.[True]
        Me.DataGridViewComboBoxColumn1.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.Automatic
        '
        'DataGridViewComboBoxColumn2
        '
        Me.DataGridViewComboBoxColumn2.DataPropertyName = "ActionType"
        resources.ApplyResources(Me.DataGridViewComboBoxColumn2, "DataGridViewComboBoxColumn2")
        Me.DataGridViewComboBoxColumn2.Name = "DataGridViewComboBoxColumn2"
        Me.DataGridViewComboBoxColumn2.Resizable = System.Windows.Forms.DataGridViewTriState.[True]
        Me.DataGridViewComboBoxColumn2.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.Automatic
        '
        'DataGridViewTextBoxColumn2
        '
        Me.DataGridViewTextBoxColumn2.DataPropertyName = "MainArgument"
        resources.ApplyResources(Me.DataGridViewTextBoxColumn2, "DataGridViewTextBoxColumn2")
        Me.DataGridViewTextBoxColumn2.Name = "DataGridViewTextBoxColumn2"
        '
        'DataGridViewTextBoxColumn3
        '
        Me.DataGridViewTextBoxColumn3.DataPropertyName = "OtherArguments"
        resources.ApplyResources(Me.DataGridViewTextBoxColumn3, "DataGridViewTextBoxColumn3")
        Me.DataGridViewTextBoxColumn3.Name = "DataGridViewTextBoxColumn3"
        '
        'EventConfigTableAdapter
        '
        Me.EventConfigTableAdapter.ClearBeforeFill = True
        '
        'TableAdapterManager
        '
        Me.TableAdapterManager.BackupDataSetBeforeUpdate = False
        Me.TableAdapterManager.EventConfigTableAdapter = Me.EventConfigTableAdapter
        Me.TableAdapterManager.UpdateOrder = DORRINOR.DS_EventConfigTableAdapters.TableAdapterManager.UpdateOrderOption.InsertUpdateDelete
        '
        'ToolStripLabel15
        '
        Me.ToolStripLabel15.AccessibleDescription = Nothing
        Me.ToolStripLabel15.AccessibleName = Nothing
        resources.ApplyResources(Me.ToolStripLabel15, "ToolStripLabel15")
        Me.ToolStripLabel15.BackgroundImage = Nothing
        Me.ToolStripLabel15.Image = My.Resources.Resources._16_folder
        Me.ToolStripLabel15.Margin = New System.Windows.Forms.Padding(0, 1, 6, 2)
        Me.ToolStripLabel15.Name = "ToolStripLabel15"
        Me.ToolStripLabel15.Tag = "AttachmentFname"
        '
        'frmEventConfigurator
        '
        Me.AccessibleDescription = Nothing
        Me.AccessibleName = Nothing
        resources.ApplyResources(Me, "$this")
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackgroundImage = Nothing
        Me.Controls.Add(Me.SplitContainer1)
        Me.Font = Nothing
        Me.Name = "frmEventConfigurator"
        Me.SplitContainer1.Panel1.ResumeLayout(False)
        Me.SplitContainer1.Panel2.ResumeLayout(False)
        Me.SplitContainer1.Panel2.PerformLayout()
        Me.SplitContainer1.ResumeLayout(False)
        Me.SplitContainer2.Panel1.ResumeLayout(False)
        Me.SplitContainer2.Panel2.ResumeLayout(False)
        Me.SplitContainer2.ResumeLayout(False)
        Me.tsTokenList.ResumeLayout(False)
        Me.tsTokenList.PerformLayout()
        CType(Me.EventConfigDataGridView, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.EventConfigBindingSource, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.DS_EventConfig, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.EventConfigBindingNavigator, System.ComponentModel.ISupportInitialize).EndInit()
        Me.EventConfigBindingNavigator.ResumeLayout(False)
        Me.EventConfigBindingNavigator.PerformLayout()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents DS_EventConfig As DORRINOR.DS_EventConfig
    Friend WithEvents EventConfigBindingSource As System.Windows.Forms.BindingSource
    Friend WithEvents EventConfigTableAdapter As DS_EventConfigTableAdapters.EventConfigTableAdapter
    Friend WithEvents EventConfigBindingNavigator As System.Windows.Forms.BindingNavigator
    Friend WithEvents BindingNavigatorAddNewItem As System.Windows.Forms.ToolStripButton
    Friend WithEvents BindingNavigatorCountItem As System.Windows.Forms.ToolStripLabel
    Friend WithEvents BindingNavigatorDeleteItem As System.Windows.Forms.ToolStripButton
    Friend WithEvents BindingNavigatorMoveFirstItem As System.Windows.Forms.ToolStripButton
    Friend WithEvents BindingNavigatorMovePreviousItem As System.Windows.Forms.ToolStripButton
    Friend WithEvents BindingNavigatorSeparator As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents BindingNavigatorPositionItem As System.Windows.Forms.ToolStripTextBox
    Friend WithEvents BindingNavigatorSeparator1 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents BindingNavigatorMoveNextItem As System.Windows.Forms.ToolStripButton
    Friend WithEvents BindingNavigatorMoveLastItem As System.Windows.Forms.ToolStripButton
    Friend WithEvents BindingNavigatorSeparator2 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents EventConfigBindingNavigatorSaveItem As System.Windows.Forms.ToolStripButton
    Friend WithEvents EventConfigDataGridView As System.Windows.Forms.DataGridView
    Friend WithEvents SplitContainer1 As System.Windows.Forms.SplitContainer
    Friend WithEvents tsTokenList As System.Windows.Forms.ToolStrip
    Friend WithEvents ToolStripLabel1 As System.Windows.Forms.ToolStripLabel
    Friend WithEvents ToolStripLabel2 As System.Windows.Forms.ToolStripLabel
    Friend WithEvents ToolStripLabel3 As System.Windows.Forms.ToolStripLabel
    Friend WithEvents SplitContainer2 As System.Windows.Forms.SplitContainer
    Friend WithEvents ToolStripSeparator4 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents ToolStripLabel4 As System.Windows.Forms.ToolStripLabel
    Friend WithEvents ToolStripSeparator1 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents ToolStripLabel40 As System.Windows.Forms.ToolStripLabel
    Friend WithEvents ToolStripLabel50 As System.Windows.Forms.ToolStripLabel
    Friend WithEvents ToolStripSeparator2 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents ToolStripLabel100 As System.Windows.Forms.ToolStripLabel
    Friend WithEvents ToolStripLabel8 As System.Windows.Forms.ToolStripLabel
    Friend WithEvents ToolStripSeparator3 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents ToolStripLabel60 As System.Windows.Forms.ToolStripLabel
    Friend WithEvents ToolStripLabel12 As System.Windows.Forms.ToolStripLabel
    Friend WithEvents lblHelp As System.Windows.Forms.Label
    Friend WithEvents ToolStripLabel11 As System.Windows.Forms.ToolStripLabel
    Friend WithEvents ToolStripSeparator5 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents ToolStripLabel90 As System.Windows.Forms.ToolStripLabel
    Friend WithEvents ToolStripLabel6 As System.Windows.Forms.ToolStripLabel
    Friend WithEvents ToolStripLabel7 As System.Windows.Forms.ToolStripLabel
    Friend WithEvents ToolStripLabel5 As System.Windows.Forms.ToolStripLabel
    Friend WithEvents ToolStripLabel9 As System.Windows.Forms.ToolStripLabel
    Friend WithEvents colArguments As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents TableAdapterManager As DORRINOR.DS_EventConfigTableAdapters.TableAdapterManager
    Friend WithEvents DataGridViewTextBoxColumn1 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents DataGridViewCheckBoxColumn1 As System.Windows.Forms.DataGridViewCheckBoxColumn
    Friend WithEvents DataGridViewComboBoxColumn1 As System.Windows.Forms.DataGridViewComboBoxColumn
    Friend WithEvents DataGridViewComboBoxColumn2 As System.Windows.Forms.DataGridViewComboBoxColumn
    Friend WithEvents DataGridViewTextBoxColumn2 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents DataGridViewTextBoxColumn3 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents ToolStripLabel10 As System.Windows.Forms.ToolStripLabel
    Friend WithEvents ToolStripLabel13 As System.Windows.Forms.ToolStripLabel
    Friend WithEvents ToolStripLabel14 As System.Windows.Forms.ToolStripLabel
    Friend WithEvents colID As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents colEnabled As System.Windows.Forms.DataGridViewCheckBoxColumn
    Friend WithEvents colName As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents colEventType As System.Windows.Forms.DataGridViewComboBoxColumn
    Friend WithEvents colActionType As System.Windows.Forms.DataGridViewComboBoxColumn
    Friend WithEvents colMainArgument As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents colOtherArguments As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents ToolStripLabel15 As System.Windows.Forms.ToolStripLabel
End Class
