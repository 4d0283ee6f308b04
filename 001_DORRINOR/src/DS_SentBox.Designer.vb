' SKELETON (contract only) - to be replaced by the real typed dataset.
Public Class DS_SentBox
    Inherits Global.System.Data.DataSet
    Private tableSentBox As New SentBoxDataTable
    Public Sub New()
        Me.Tables.Add(tableSentBox)
    End Sub
    Public ReadOnly Property SentBox() As SentBoxDataTable
        Get
            Return tableSentBox
        End Get
    End Property
    Public Class SentBoxDataTable
        Inherits Global.System.Data.DataTable
        Public Sub New()
            MyBase.New("SentBox")
        End Sub
    End Class
    Public Class SentBoxRow
        Inherits Global.System.Data.DataRow
        Friend Sub New(ByVal rb As Global.System.Data.DataRowBuilder)
            MyBase.New(rb)
        End Sub
    End Class
End Class

Namespace DS_SentBoxTableAdapters
    Public Class SentBoxTableAdapter
        Inherits Global.System.ComponentModel.Component
        Public Property ClearBeforeFill As Boolean
        Public Function Fill(ByVal dataTable As DS_SentBox.SentBoxDataTable) As Integer
            Throw New NotImplementedException()
        End Function
    End Class
End Namespace
