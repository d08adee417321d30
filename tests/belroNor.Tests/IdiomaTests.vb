Imports belroNor

Public Class IdiomaTests
    ' The language switch rewrites the message texts; an unknown code falls back to Spanish.
    <Fact>
    Public Sub IdiomaCambiaLosTextos()
        funDeclara.IdiomaDeLaLibreria = "en-US"
        Assert.Equal("Pipe table not found or is not correct", funDeclara.APLI_IXSAVEL_AVISO3)
        funDeclara.IdiomaDeLaLibreria = "fr-FR"
        Assert.Equal("es-ES", funDeclara.IdiomaDeLaLibreria)
        Assert.Equal("La tabla de materiales no se encuentra o no es correcta", funDeclara.APLI_IXSAVEL_AVISO3)
    End Sub
End Class
