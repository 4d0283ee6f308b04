' SKELETON (contract only) - to be replaced by the real implementation.
Namespace Global.SharedComponents

    Public Class Logger
        Public Shared Sub AddEntry(ByVal entryType As LogEntryType, ByVal text As String)
            Throw New NotImplementedException()
        End Sub
    End Class

End Namespace
