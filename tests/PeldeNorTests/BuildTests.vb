Public Class BuildTests
    <Fact>
    Public Sub RunsUnderMono()
        Assert.NotNull(Type.GetType("Mono.Runtime"))
    End Sub
End Class
