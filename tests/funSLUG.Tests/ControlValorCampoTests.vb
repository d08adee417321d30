Imports funSLUG

Public Class ControlValorCampoTests
    ' A whole number beyond the range of an Integer is held to the field's limit, like any other too large.
    <Fact>
    Public Sub ValorEnormeSeLimita()
        Assert.Equal("999999", funSlug.controlValorCampo(2, 2, "5000000000"))
    End Sub
End Class
