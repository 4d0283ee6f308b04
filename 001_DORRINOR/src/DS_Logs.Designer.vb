'''<summary>
'''Typed dataset of the Logs table, shown in the log viewer.
'''</summary>
Public Class DS_Logs
    Inherits Global.System.Data.DataSet

    Private tableLogs As LogsDataTable

    Public Sub New()
        MyBase.New
        Me.DataSetName = "DS_Logs"
        Me.tableLogs = New LogsDataTable()
        MyBase.Tables.Add(Me.tableLogs)
    End Sub

    Public ReadOnly Property Logs() As LogsDataTable
        Get
            Return Me.tableLogs
        End Get
    End Property

    '''<summary>
    '''The Logs table, one typed column for each column of the database table.
    '''</summary>
    Public Class LogsDataTable
        Inherits Global.System.Data.DataTable

        Public Sub New()
            MyBase.New("Logs")
            Me.Columns.Add("logID", GetType(Integer))
            Me.Columns.Add("dateTime", GetType(DateTime))
            Me.Columns.Add("entryType", GetType(String))
            Me.Columns.Add("caller", GetType(String))
            Me.Columns.Add("message", GetType(String))
            Me.PrimaryKey = New Global.System.Data.DataColumn() {Me.Columns("logID")}
            With Me.Columns("logID")
                .AutoIncrement = True
                .AutoIncrementSeed = -1
                .AutoIncrementStep = -1
                .ReadOnly = True
            End With
            Me.Columns("dateTime").AllowDBNull = False
            Me.Columns("entryType").AllowDBNull = False
        End Sub

        Protected Overrides Function NewRowFromBuilder(ByVal builder As Global.System.Data.DataRowBuilder) As Global.System.Data.DataRow
            Return New LogsRow(builder)
        End Function

        Protected Overrides Function GetRowType() As Global.System.Type
            Return GetType(LogsRow)
        End Function
    End Class

    '''<summary>
    '''A row of the Logs table.
    '''</summary>
    Public Class LogsRow
        Inherits Global.System.Data.DataRow

        Friend Sub New(ByVal rb As Global.System.Data.DataRowBuilder)
            MyBase.New(rb)
        End Sub
    End Class
End Class

Namespace DS_LogsTableAdapters

    '''<summary>
    '''Fills the Logs table and writes its rows (Logger adds entries through Insert) on the database named by the MSH2ConnectionString setting.
    '''</summary>
    Public Class LogsTableAdapter
        Inherits Global.System.ComponentModel.Component

        Private _adapter As Global.System.Data.SqlClient.SqlDataAdapter

        Private _clearBeforeFill As Boolean

        Public Sub New()
            MyBase.New
            Me.ClearBeforeFill = true
        End Sub

        Protected Friend ReadOnly Property Adapter() As Global.System.Data.SqlClient.SqlDataAdapter
            Get
                If (Me._adapter Is Nothing) Then
                    Me.InitAdapter
                End If
                Return Me._adapter
            End Get
        End Property

        Public Property ClearBeforeFill() As Boolean
            Get
                Return Me._clearBeforeFill
            End Get
            Set
                Me._clearBeforeFill = value
            End Set
        End Property

        Private Sub InitAdapter()
            Dim connection As New Global.System.Data.SqlClient.SqlConnection(Global.DORRINOR.My.MySettings.Default.MSH2ConnectionString)
            Me._adapter = New Global.System.Data.SqlClient.SqlDataAdapter("SELECT logID, dateTime, entryType, caller, message FROM Logs", connection)
            Me._adapter.InsertCommand = New Global.System.Data.SqlClient.SqlCommand("INSERT INTO Logs (dateTime, entryType, caller, message) VALUES (@dateTime, @entryType, @caller, @message)", connection)
            Me._adapter.InsertCommand.Parameters.Add("@dateTime", Global.System.Data.SqlDbType.DateTime, 0, "dateTime")
            Me._adapter.InsertCommand.Parameters.Add("@entryType", Global.System.Data.SqlDbType.NVarChar, 50, "entryType")
            Me._adapter.InsertCommand.Parameters.Add("@caller", Global.System.Data.SqlDbType.NVarChar, 255, "caller")
            Me._adapter.InsertCommand.Parameters.Add("@message", Global.System.Data.SqlDbType.NVarChar, -1, "message")
        End Sub

        Public Overridable Function Fill(ByVal dataTable As DS_Logs.LogsDataTable) As Integer
            If (Me.ClearBeforeFill = true) Then
                dataTable.Clear
            End If
            Return Me.Adapter.Fill(dataTable)
        End Function

        Public Overridable Function Insert(ByVal dateTime As Date, ByVal entryType As String, ByVal caller As String, ByVal message As String) As Integer
            Dim command As Global.System.Data.SqlClient.SqlCommand = Me.Adapter.InsertCommand
            command.Parameters(0).Value = dateTime
            command.Parameters(1).Value = entryType
            command.Parameters(2).Value = If(caller, CObj(Global.System.DBNull.Value))
            command.Parameters(3).Value = If(message, CObj(Global.System.DBNull.Value))
            command.Connection.Open
            Try
                Return command.ExecuteNonQuery
            Finally
                command.Connection.Close
            End Try
        End Function
    End Class

    '''<summary>
    '''The log viewer's designer sets these properties; the viewer saves nothing.
    '''</summary>
    Public Class TableAdapterManager
        Inherits Global.System.ComponentModel.Component

        Public Enum UpdateOrderOption
            InsertUpdateDelete = 0
            UpdateInsertDelete = 1
        End Enum

        ' The designers set it False: no copy of the dataset is kept.
        Public Property BackupDataSetBeforeUpdate As Boolean

        Public Property UpdateOrder As UpdateOrderOption

        Public Property LogsTableAdapter As LogsTableAdapter
    End Class

End Namespace
