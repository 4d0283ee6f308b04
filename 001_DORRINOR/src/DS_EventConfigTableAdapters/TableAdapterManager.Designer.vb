Namespace DS_EventConfigTableAdapters

    '''<summary>
    '''Saves the changes of a DS_EventConfig in one transaction, in the order UpdateOrder names.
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

        Public Property EventConfigTableAdapter As EventConfigTableAdapter

        Public Overridable Function UpdateAll(ByVal dataSet As DS_EventConfig) As Integer
            Dim connection As Global.System.Data.SqlClient.SqlConnection = Me.EventConfigTableAdapter.Connection
            Dim states() As Global.System.Data.DataViewRowState = {Global.System.Data.DataViewRowState.Added, Global.System.Data.DataViewRowState.ModifiedCurrent, Global.System.Data.DataViewRowState.Deleted}
            If (Me.UpdateOrder = UpdateOrderOption.UpdateInsertDelete) Then
                states = New Global.System.Data.DataViewRowState() {Global.System.Data.DataViewRowState.ModifiedCurrent, Global.System.Data.DataViewRowState.Added, Global.System.Data.DataViewRowState.Deleted}
            End If
            Dim result As Integer = 0
            connection.Open
            Dim transaction As Global.System.Data.SqlClient.SqlTransaction = connection.BeginTransaction
            Try
                Me.EventConfigTableAdapter.Transaction = transaction
                For Each state As Global.System.Data.DataViewRowState In states
                    Dim rows() As Global.System.Data.DataRow = dataSet.EventConfig.Select(Nothing, Nothing, state)
                    If (rows.Length > 0) Then
                        result = (result + Me.EventConfigTableAdapter.Update(rows))
                    End If
                Next
                transaction.Commit
            Catch
                transaction.Rollback
                Throw
            Finally
                Me.EventConfigTableAdapter.Transaction = Nothing
                connection.Close
            End Try
            Return result
        End Function
    End Class

End Namespace
