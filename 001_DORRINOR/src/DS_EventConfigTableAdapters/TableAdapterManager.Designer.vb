' SKELETON (contract only) - to be replaced by the real TableAdapterManager.
Namespace DS_EventConfigTableAdapters
    Public Class TableAdapterManager
        Inherits Global.System.ComponentModel.Component
        Public Enum UpdateOrderOption
            InsertUpdateDelete = 0
            UpdateInsertDelete = 1
        End Enum
        Public Property BackupDataSetBeforeUpdate As Boolean
        Public Property UpdateOrder As UpdateOrderOption
        Public Property EventConfigTableAdapter As EventConfigTableAdapter
        Public Function UpdateAll(ByVal dataSet As DS_EventConfig) As Integer
            Throw New NotImplementedException()
        End Function
    End Class
End Namespace
