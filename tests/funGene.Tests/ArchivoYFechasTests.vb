Imports funGene

Public Class ArchivoYFechasTests
    <Fact>
    Public Sub ArchivoSeparaNombreYExtension()
        Dim oArchi As New clsArchivo("/tmp/datos/pozo.txt")
        Assert.Equal("pozo", oArchi.NombreArchivo)
        Assert.Equal("txt", oArchi.ExtensionArchivo)
        Assert.Equal("pozo.txt", oArchi.NombreArchivoExtension)
    End Sub

    <Fact>
    Public Sub FechasIdaYVuelta()
        Assert.Equal("15/03/2024", CadenaFecha("20240315"))
        Dim sCorta As String = "5/03/2024"
        Assert.Equal("20240305", FechaCadena(sCorta))
        Assert.Equal("1234", CadenaFecha("1234"))
    End Sub
End Class
