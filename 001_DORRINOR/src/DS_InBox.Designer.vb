'''<summary>
'''Typed dataset of the InBox table (received messages), shown in the main window's InBox grid.
'''</summary>
Public Class DS_InBox
    Inherits Global.System.Data.DataSet

    Private tableInBox As InBoxDataTable

    Public Sub New()
        MyBase.New
        Me.DataSetName = "DS_InBox"
        Me.tableInBox = New InBoxDataTable()
        MyBase.Tables.Add(Me.tableInBox)
    End Sub

    Public ReadOnly Property InBox() As InBoxDataTable
        Get
            Return Me.tableInBox
        End Get
    End Property

    '''<summary>
    '''The InBox table, one typed column for each column of the database table.
    '''</summary>
    Public Class InBoxDataTable
        Inherits Global.System.Data.DataTable

        Public Sub New()
            MyBase.New("InBox")
            Me.Columns.Add("ID", GetType(Integer))
            Me.Columns.Add("messageID", GetType(String))
            Me.Columns.Add("timeStamp", GetType(DateTime))
            Me.Columns.Add("addressFrom", GetType(String))
            Me.Columns.Add("addressTo", GetType(String))
            Me.Columns.Add("partyIdFrom", GetType(String))
            Me.Columns.Add("partyIdTo", GetType(String))
            Me.Columns.Add("conversationId", GetType(String))
            Me.Columns.Add("refToMessageId", GetType(String))
            Me.Columns.Add("businessState", GetType(Integer))
            Me.Columns.Add("PayloadDescription", GetType(String))
            Me.Columns.Add("SOAPAction", GetType(String))
            Me.Columns.Add("SOAPStart", GetType(String))
            Me.Columns.Add("SOAPMessage", GetType(String))
            Me.Columns.Add("SOAPPayload", GetType(String))
            Me.Columns.Add("EBMSService", GetType(String))
            Me.Columns.Add("transport", GetType(String))
            Me.Columns.Add("signed", GetType(Boolean))
            Me.Columns.Add("encrypted", GetType(Boolean))
            Me.Columns.Add("ackSent", GetType(Boolean))
            Me.Columns.Add("inHasErrors", GetType(Boolean))
            Me.Columns.Add("errorDescription", GetType(String))
            Me.Columns.Add("deleted", GetType(Boolean))
            Me.Columns.Add("source", GetType(String))
            Me.Columns.Add("sourceFilename", GetType(String))
            Me.PrimaryKey = New Global.System.Data.DataColumn() {Me.Columns("ID")}
            With Me.Columns("ID")
                .AutoIncrement = True
                .AutoIncrementSeed = -1
                .AutoIncrementStep = -1
                .ReadOnly = True
            End With
            Me.Columns("messageID").AllowDBNull = False
            Me.Columns("timeStamp").AllowDBNull = False
            Me.Columns("businessState").AllowDBNull = False
            Me.Columns("businessState").DefaultValue = 0
            Me.Columns("signed").AllowDBNull = False
            Me.Columns("signed").DefaultValue = False
            Me.Columns("encrypted").AllowDBNull = False
            Me.Columns("encrypted").DefaultValue = False
            Me.Columns("ackSent").AllowDBNull = False
            Me.Columns("ackSent").DefaultValue = False
            Me.Columns("inHasErrors").AllowDBNull = False
            Me.Columns("inHasErrors").DefaultValue = False
            Me.Columns("deleted").AllowDBNull = False
            Me.Columns("deleted").DefaultValue = False
        End Sub

        Protected Overrides Function NewRowFromBuilder(ByVal builder As Global.System.Data.DataRowBuilder) As Global.System.Data.DataRow
            Return New InBoxRow(builder)
        End Function

        Protected Overrides Function GetRowType() As Global.System.Type
            Return GetType(InBoxRow)
        End Function
    End Class

    '''<summary>
    '''A row of the InBox table.
    '''</summary>
    Public Class InBoxRow
        Inherits Global.System.Data.DataRow

        Friend Sub New(ByVal rb As Global.System.Data.DataRowBuilder)
            MyBase.New(rb)
        End Sub
    End Class
End Class

Namespace DS_InBoxTableAdapters

    '''<summary>
    '''Fills the InBox table from the database named by the MSH2ConnectionString setting.
    '''</summary>
    Public Class InBoxTableAdapter
        Inherits Global.System.ComponentModel.Component

        Private _clearBeforeFill As Boolean

        Public Sub New()
            MyBase.New
            Me.ClearBeforeFill = true
        End Sub

        Public Property ClearBeforeFill() As Boolean
            Get
                Return Me._clearBeforeFill
            End Get
            Set
                Me._clearBeforeFill = value
            End Set
        End Property

        Public Overridable Function Fill(ByVal dataTable As DS_InBox.InBoxDataTable) As Integer
            Dim adapter As New Global.System.Data.SqlClient.SqlDataAdapter("SELECT ID, messageID, timeStamp, addressFrom, addressTo, partyIdFrom, partyIdTo, conversationId, refToMessageId, businessState, PayloadDescription, SOAPAction, SOAPStart, SOAPMessage, SOAPPayload, EBMSService, transport, signed, encrypted, ackSent, inHasErrors, errorDescription, deleted, source, sourceFilename FROM InBox", Global.DORRINOR.My.MySettings.Default.MSH2ConnectionString)
            If (Me.ClearBeforeFill = true) Then
                dataTable.Clear
            End If
            Return adapter.Fill(dataTable)
        End Function
    End Class

End Namespace
