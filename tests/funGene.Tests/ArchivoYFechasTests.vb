Imports funGene

Public Class ArchivoYFechasTests
    <Fact>
    Public Sub ArchivoSeparaNombreYExtension()
        ' The assertions expect the name without its folder or extension, the extension without
        ' its dot, and the two joined again with the dot.
        Dim oArchi As New clsArchivo("/tmp/datos/pozo.txt")
        Assert.Equal("pozo", oArchi.NombreArchivo)
        Assert.Equal("txt", oArchi.ExtensionArchivo)
        Assert.Equal("pozo.txt", oArchi.NombreArchivoExtension)
    End Sub

    ' A path over 255 characters keeps its whole folder.
    <Fact>
    Public Sub ArchivoDeRutaLargaGuardaSuCarpeta()
        ' Fourteen repeats of a 19-character folder name give 5 + 14·19 + 13 slashes = 284
        ' characters, already past 255 before the file name is added.
        Dim sCarpeta As String = "/tmp/" & String.Join("/", Enumerable.Repeat("campanya_de_medidas", 14))
        Dim oArchi As New clsArchivo(sCarpeta & "/pozo.txt")
        Assert.Equal(sCarpeta, oArchi.PathArchivo)
        Assert.Equal("pozo", oArchi.NombreArchivo)
    End Sub

    <Fact>
    Public Sub FechasIdaYVuelta()
        ' Dates go between yyyymmdd and dd/mm/yyyy: a one-digit day gets its leading zero back,
        ' and a string too short for a date comes back unchanged.
        Assert.Equal("15/03/2024", CadenaFecha("20240315"))
        Dim sCorta As String = "5/03/2024"
        Assert.Equal("20240305", FechaCadena(sCorta))
        Assert.Equal("1234", CadenaFecha("1234"))
    End Sub
End Class
