Imports funPibe

Public Class ValorCampoTests
    ' A value beyond the range of an Integer is held to the field's limit, like any other too large.
    <Fact>
    Public Sub ValorEnormeSeLimita()
        Assert.Equal("999999", controlValorCampo(2, 1, "5000000000"))
    End Sub
End Class
