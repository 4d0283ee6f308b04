Public Class SmokeTests
    <Fact>
    Public Sub Enums()
        Assert.Equal(MessageDirection.In, MessageDirection.Inbound)
    End Sub
End Class
