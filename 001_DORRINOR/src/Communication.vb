' SKELETON (contract only) - to be replaced by the real implementation.
Namespace Global.SharedComponents

    Public Class Communication
        Public Shared Event MessageReceived(ByVal sender As Object, ByVal e As MSH2EventArgs)
        Public Shared Event MessageSent(ByVal sender As Object, ByVal e As MSH2EventArgs)

        Public Shared Sub Send(ByVal message As Message)
            Throw New NotImplementedException()
        End Sub
        Public Shared Sub Receive(ByVal protocol As TransportProtocol, ByVal messages As List(Of Message))
            Throw New NotImplementedException()
        End Sub
        Public Shared Sub Forward(ByVal address As String, ByVal message As Message)
            Throw New NotImplementedException()
        End Sub
    End Class

End Namespace
