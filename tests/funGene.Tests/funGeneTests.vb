Public Class funGeneTests
    <Fact>
    Public Sub Arranca()
        Assert.True(True)
    End Sub
End Class
