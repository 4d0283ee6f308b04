' SKELETON (contract only) - to be replaced by the real typed dataset.
Public Class DS_InBox
    Inherits Global.System.Data.DataSet
    Private tableInBox As New InBoxDataTable
    Public Sub New()
        Me.Tables.Add(tableInBox)
    End Sub
    Public ReadOnly Property InBox() As InBoxDataTable
        Get
            Return tableInBox
        End Get
    End Property
    Public Class InBoxDataTable
        Inherits Global.System.Data.DataTable
        Public Sub New()
            MyBase.New("InBox")
        End Sub
    End Class
    Public Class InBoxRow
        Inherits Global.System.Data.DataRow
        Friend Sub New(ByVal rb As Global.System.Data.DataRowBuilder)
            MyBase.New(rb)
        End Sub
    End Class
End Class

Namespace DS_InBoxTableAdapters
    Public Class InBoxTableAdapter
        Inherits Global.System.ComponentModel.Component
        Public Property ClearBeforeFill As Boolean
        Public Function Fill(ByVal dataTable As DS_InBox.InBoxDataTable) As Integer
            Throw New NotImplementedException()
        End Function
    End Class
End Namespace
