' SKELETON (contract only) - to be replaced by the real typed dataset.
Public Class DS_Logs
    Inherits Global.System.Data.DataSet
    Private tableLogs As New LogsDataTable
    Public Sub New()
        Me.Tables.Add(tableLogs)
    End Sub
    Public ReadOnly Property Logs() As LogsDataTable
        Get
            Return tableLogs
        End Get
    End Property
    Public Class LogsDataTable
        Inherits Global.System.Data.DataTable
        Public Sub New()
            MyBase.New("Logs")
        End Sub
    End Class
    Public Class LogsRow
        Inherits Global.System.Data.DataRow
        Friend Sub New(ByVal rb As Global.System.Data.DataRowBuilder)
            MyBase.New(rb)
        End Sub
    End Class
End Class

Namespace DS_LogsTableAdapters
    Public Class LogsTableAdapter
        Inherits Global.System.ComponentModel.Component
        Public Property ClearBeforeFill As Boolean
        Public Function Fill(ByVal dataTable As DS_Logs.LogsDataTable) As Integer
            Throw New NotImplementedException()
        End Function
    End Class
    Public Class TableAdapterManager
        Inherits Global.System.ComponentModel.Component
        Public Enum UpdateOrderOption
            InsertUpdateDelete = 0
            UpdateInsertDelete = 1
        End Enum
        Public Property BackupDataSetBeforeUpdate As Boolean
        Public Property UpdateOrder As UpdateOrderOption
        Public Property LogsTableAdapter As LogsTableAdapter
        Public Function UpdateAll(ByVal dataSet As DS_Logs) As Integer
            Throw New NotImplementedException()
        End Function
    End Class
End Namespace
