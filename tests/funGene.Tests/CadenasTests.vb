Imports funGene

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
