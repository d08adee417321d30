Imports funGene

Public Class TablaTests
    ''' <summary>
    ''' Each value gets a row whose POZO is "P" plus the row count before it is added, so the first
    ''' row is P0 and the second P1.
    ''' </summary>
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
        ' Of the rows 4, null and 8, the null is left out. Total type 1 sums 4 + 8 = 12 over n = 2
        ' rows, type 2 averages 12 / 2 = 6, and type 0 gives no total.
        Dim oTabla As clsTabla = tablaConValores(4.0, DBNull.Value, 8.0)
        Dim oCampo As clsCampo = oTabla.buscaCampo("NIVEL")
        Dim n As Integer
        oCampo.TipoTotalizacion = 1
        Assert.Equal(12.0, CDbl(oTabla.totalColu(oCampo, True, n)))
        Assert.Equal(2, n)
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
        ' The table is read back through the file constructor. Row 1 holds the second value, 2.25,
        ' and "P1", which is compared trimmed against the field width of 20.
        Dim oLeida As New clsTabla(New clsArchivo(sRuta))
        Assert.Equal(2, oLeida.Filas)
        Assert.Equal("P1", CStr(oLeida(1, "POZO")).Trim)
        Assert.Equal(2.25, CDbl(oLeida(1, "NIVEL")), 3)
    End Sub
End Class
