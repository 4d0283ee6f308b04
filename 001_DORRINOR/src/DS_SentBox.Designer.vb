'''<summary>
'''Typed dataset of the SentBox table (sent messages), shown in the main window's SentBox grid.
'''</summary>
Public Class DS_SentBox
    Inherits Global.System.Data.DataSet

    Private tableSentBox As SentBoxDataTable

    Public Sub New()
        MyBase.New
        Me.DataSetName = "DS_SentBox"
        Me.tableSentBox = New SentBoxDataTable()
        MyBase.Tables.Add(Me.tableSentBox)
    End Sub

    Public ReadOnly Property SentBox() As SentBoxDataTable
        Get
            Return Me.tableSentBox
        End Get
    End Property

    '''<summary>
    '''The SentBox table, one typed column for each column of the database table.
    '''</summary>
    Public Class SentBoxDataTable
        Inherits Global.System.Data.DataTable

        Public Sub New()
            MyBase.New("SentBox")
            Me.Columns.Add("ID", GetType(Integer))
            Me.Columns.Add("messageId", GetType(String))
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
            Me.Columns.Add("ackReceived", GetType(Boolean))
            Me.Columns.Add("outHasErrors", GetType(Boolean))
            Me.Columns.Add("errorDescription", GetType(String))
            Me.Columns.Add("deleted", GetType(Boolean))
            Me.Columns.Add("sourceFilename", GetType(String))
            Me.PrimaryKey = New Global.System.Data.DataColumn() {Me.Columns("ID")}
            With Me.Columns("ID")
                .AutoIncrement = True
                .AutoIncrementSeed = -1
                .AutoIncrementStep = -1
                .ReadOnly = True
            End With
            Me.Columns("timeStamp").AllowDBNull = False
            Me.Columns("businessState").AllowDBNull = False
            Me.Columns("businessState").DefaultValue = 0
            Me.Columns("signed").AllowDBNull = False
            Me.Columns("signed").DefaultValue = False
            Me.Columns("encrypted").AllowDBNull = False
            Me.Columns("encrypted").DefaultValue = False
            Me.Columns("ackReceived").AllowDBNull = False
            Me.Columns("ackReceived").DefaultValue = False
            Me.Columns("outHasErrors").AllowDBNull = False
            Me.Columns("outHasErrors").DefaultValue = False
            Me.Columns("deleted").AllowDBNull = False
            Me.Columns("deleted").DefaultValue = False
        End Sub

        Protected Overrides Function NewRowFromBuilder(ByVal builder As Global.System.Data.DataRowBuilder) As Global.System.Data.DataRow
            Return New SentBoxRow(builder)
        End Function

        Protected Overrides Function GetRowType() As Global.System.Type
            Return GetType(SentBoxRow)
        End Function
    End Class

    '''<summary>
    '''A row of the SentBox table.
    '''</summary>
    Public Class SentBoxRow
        Inherits Global.System.Data.DataRow

        Friend Sub New(ByVal rb As Global.System.Data.DataRowBuilder)
            MyBase.New(rb)
        End Sub

        Public Property ID() As Integer
            Get
                Return CType(Me("ID"), Integer)
            End Get
            Set
                Me("ID") = value
            End Set
        End Property

        Public Property messageId() As String
            Get
                Return If(Me.IsNull("messageId"), Nothing, CType(Me("messageId"), String))
            End Get
            Set
                Me("messageId") = value
            End Set
        End Property

        Public Property timeStamp() As DateTime
            Get
                Return CType(Me("timeStamp"), DateTime)
            End Get
            Set
                Me("timeStamp") = value
            End Set
        End Property

        Public Property addressFrom() As String
            Get
                Return If(Me.IsNull("addressFrom"), Nothing, CType(Me("addressFrom"), String))
            End Get
            Set
                Me("addressFrom") = value
            End Set
        End Property

        Public Property addressTo() As String
            Get
                Return If(Me.IsNull("addressTo"), Nothing, CType(Me("addressTo"), String))
            End Get
            Set
                Me("addressTo") = value
            End Set
        End Property

        Public Property partyIdFrom() As String
            Get
                Return If(Me.IsNull("partyIdFrom"), Nothing, CType(Me("partyIdFrom"), String))
            End Get
            Set
                Me("partyIdFrom") = value
            End Set
        End Property

        Public Property partyIdTo() As String
            Get
                Return If(Me.IsNull("partyIdTo"), Nothing, CType(Me("partyIdTo"), String))
            End Get
            Set
                Me("partyIdTo") = value
            End Set
        End Property

        Public Property conversationId() As String
            Get
                Return If(Me.IsNull("conversationId"), Nothing, CType(Me("conversationId"), String))
            End Get
            Set
                Me("conversationId") = value
            End Set
        End Property

        Public Property refToMessageId() As String
            Get
                Return If(Me.IsNull("refToMessageId"), Nothing, CType(Me("refToMessageId"), String))
            End Get
            Set
                Me("refToMessageId") = value
            End Set
        End Property

        Public Property businessState() As Integer
            Get
                Return CType(Me("businessState"), Integer)
            End Get
            Set
                Me("businessState") = value
            End Set
        End Property

        Public Property PayloadDescription() As String
            Get
                Return If(Me.IsNull("PayloadDescription"), Nothing, CType(Me("PayloadDescription"), String))
            End Get
            Set
                Me("PayloadDescription") = value
            End Set
        End Property

        Public Property SOAPAction() As String
            Get
                Return If(Me.IsNull("SOAPAction"), Nothing, CType(Me("SOAPAction"), String))
            End Get
            Set
                Me("SOAPAction") = value
            End Set
        End Property

        Public Property SOAPStart() As String
            Get
                Return If(Me.IsNull("SOAPStart"), Nothing, CType(Me("SOAPStart"), String))
            End Get
            Set
                Me("SOAPStart") = value
            End Set
        End Property

        Public Property SOAPMessage() As String
            Get
                Return If(Me.IsNull("SOAPMessage"), Nothing, CType(Me("SOAPMessage"), String))
            End Get
            Set
                Me("SOAPMessage") = value
            End Set
        End Property

        Public Property SOAPPayload() As String
            Get
                Return If(Me.IsNull("SOAPPayload"), Nothing, CType(Me("SOAPPayload"), String))
            End Get
            Set
                Me("SOAPPayload") = value
            End Set
        End Property

        Public Property EBMSService() As String
            Get
                Return If(Me.IsNull("EBMSService"), Nothing, CType(Me("EBMSService"), String))
            End Get
            Set
                Me("EBMSService") = value
            End Set
        End Property

        Public Property transport() As String
            Get
                Return If(Me.IsNull("transport"), Nothing, CType(Me("transport"), String))
            End Get
            Set
                Me("transport") = value
            End Set
        End Property

        Public Property signed() As Boolean
            Get
                Return CType(Me("signed"), Boolean)
            End Get
            Set
                Me("signed") = value
            End Set
        End Property

        Public Property encrypted() As Boolean
            Get
                Return CType(Me("encrypted"), Boolean)
            End Get
            Set
                Me("encrypted") = value
            End Set
        End Property

        Public Property ackReceived() As Boolean
            Get
                Return CType(Me("ackReceived"), Boolean)
            End Get
            Set
                Me("ackReceived") = value
            End Set
        End Property

        Public Property outHasErrors() As Boolean
            Get
                Return CType(Me("outHasErrors"), Boolean)
            End Get
            Set
                Me("outHasErrors") = value
            End Set
        End Property

        Public Property errorDescription() As String
            Get
                Return If(Me.IsNull("errorDescription"), Nothing, CType(Me("errorDescription"), String))
            End Get
            Set
                Me("errorDescription") = value
            End Set
        End Property

        Public Property deleted() As Boolean
            Get
                Return CType(Me("deleted"), Boolean)
            End Get
            Set
                Me("deleted") = value
            End Set
        End Property

        Public Property sourceFilename() As String
            Get
                Return If(Me.IsNull("sourceFilename"), Nothing, CType(Me("sourceFilename"), String))
            End Get
            Set
                Me("sourceFilename") = value
            End Set
        End Property
    End Class
End Class

Namespace DS_SentBoxTableAdapters

    '''<summary>
    '''Fills the SentBox table from the database named by the MSH2ConnectionString setting.
    '''</summary>
    Public Class SentBoxTableAdapter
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

        Public Overridable Function Fill(ByVal dataTable As DS_SentBox.SentBoxDataTable) As Integer
            Dim adapter As New Global.System.Data.SqlClient.SqlDataAdapter("SELECT ID, messageId, timeStamp, addressFrom, addressTo, partyIdFrom, partyIdTo, conversationId, refToMessageId, businessState, PayloadDescription, SOAPAction, SOAPStart, SOAPMessage, SOAPPayload, EBMSService, transport, signed, encrypted, ackReceived, outHasErrors, errorDescription, deleted, sourceFilename FROM SentBox", Global.DORRINOR.My.MySettings.Default.MSH2ConnectionString)
            If (Me.ClearBeforeFill = true) Then
                dataTable.Clear
            End If
            Return adapter.Fill(dataTable)
        End Function
    End Class

End Namespace
