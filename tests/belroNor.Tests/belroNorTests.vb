Public Class belroNorTests
    ' The language switch rewrites the message texts; an unknown code falls back to Spanish.
    <Fact>
    Public Sub IdiomaCambiaLosTextos()
        belroNor.funDeclara.IdiomaDeLaLibreria = "en-US"
        Assert.Equal("Pipe table not found or is not correct", belroNor.funDeclara.APLI_IXSAVEL_AVISO3)
        belroNor.funDeclara.IdiomaDeLaLibreria = "fr-FR"
        Assert.Equal("es-ES", belroNor.funDeclara.IdiomaDeLaLibreria)
        Assert.Equal("La tabla de materiales no se encuentra o no es correcta", belroNor.funDeclara.APLI_IXSAVEL_AVISO3)
    End Sub
End Class
