Imports funTrasero
Imports funTrasero.funDeclara

Public Class SerieDatosTempoTests
    ' A copy asked from before the source's start begins at the source's start, so each value keeps its month.
    <Fact>
    Public Sub CopiaDesdeAntesDelInicioConservaLasFechas()
        Dim lluvia As New clsSerieDatosTempo("Lluvia", #1/1/2000#, New Single() {0, 10, 20, 30}, Tratamiento_Temporal.mensual)
        Dim copia As New clsSerieDatosTempo("Copia", #6/1/1999#, #6/1/1999#, Tratamiento_Temporal.mensual)
        copia.copiaRestringida(lluvia, #1/1/1999#, #3/1/2000#)
        Assert.Equal(#1/1/2000#, copia.FechaInicio)
        Assert.Equal(10.0F, copia(copia.Index(#1/1/2000#)))
    End Sub

    ' Values inserted before the start move the series' start back; the months in between stay missing, not zero.
    <Fact>
    Public Sub InsertarAntesDelInicioDejaNulosLosHuecos()
        Dim serie As New clsSerieDatosTempo("Caudal", #6/1/2000#, New Single() {0, 5, 6}, Tratamiento_Temporal.mensual)
        serie.insertarDatosVector(#1/1/2000#, New Single() {0, 1})
        Assert.Equal(#1/1/2000#, serie.FechaInicio)
        Assert.Equal(serie.ValorNulo, serie(serie.Index(#2/1/2000#)))
        Assert.Equal(3, serie.NumeroDatosBuenos)
    End Sub
End Class
