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

Public Class TablaTests
    Private Function tablaConValores(ParamArray valores() As Object) As clsTabla
        Dim campos As New ArrayList From {
            New clsCampo("POZO", "System.String", 20),
            New clsCampo("NIVEL", "System.Double", 12, 3, "", True)}
        Dim oTabla As New clsTabla(campos)
        For Each v As Object In valores
            oTabla.addFila(New Object() {"P" & oTabla.Filas, v})
        Next
        Return oTabla
    End Function

    <Fact>
    Public Sub TotalDeColumnaSumaOMedia()
        Dim oTabla As clsTabla = tablaConValores(4.0, DBNull.Value, 8.0)
        Dim oCampo As clsCampo = oTabla.buscaCampo("NIVEL")
        Dim n As Integer
        oCampo.TipoTotalizacion = 1
        Assert.Equal(12.0, CDbl(oTabla.totalColu(oCampo, True, n)))
        oCampo.TipoTotalizacion = 2
        Assert.Equal(6.0, CDbl(oTabla.totalColu(oCampo, True, n)))
        oCampo.TipoTotalizacion = 0
        Assert.Null(oTabla.totalColu(oCampo, True, n))
    End Sub

    <Fact>
    Public Sub TablaSeGrabaYSeLeeEnDBF()
        Dim oTabla As clsTabla = tablaConValores(1.5, 2.25)
        Dim sRuta As String = IO.Path.Combine(IO.Path.GetTempPath(), "funGeneTest.dbf")
        Assert.True(oTabla.TablaEscribe(New clsArchivo(sRuta)))
        Dim oLeida As New clsTabla(New clsArchivo(sRuta))
        Assert.Equal(2, oLeida.Filas)
        Assert.Equal("P1", CStr(oLeida(1, "POZO")).Trim)
        Assert.Equal(2.25, CDbl(oLeida(1, "NIVEL")), 3)
    End Sub
End Class

Public Class CadenasTests
    ' Column headers of two lines (funTrasero frmCompRegSim asks for lines of about 12 characters):
    ' the line is cut at the last blank within those characters.
    <Fact>
    Public Sub CortaCadenaEnLineasDeSuLongitud()
        Assert.Equal("Serie que|completa", funCadenas.CortaCadena("Serie que completa", 12, 100, "|"))
        Assert.Equal("uno|dos|tres", funCadenas.CortaCadena("uno dos tres", 3, 7, "|"))
    End Sub

    ' Figures of a report: a length wider than the digits asked for is written whole, a small
    ' conductivity in scientific notation.
    <Fact>
    Public Sub FormatoLimitadoDeLongitudYConductividad()
        Assert.Equal("25", funCadenas.fFormatoLimitado(25, 1, True))
        Assert.Equal((1.921).ToString("0.000") & "E-05", funCadenas.fFormatoLimitado(0.00001921, 5, True))
    End Sub
End Class
