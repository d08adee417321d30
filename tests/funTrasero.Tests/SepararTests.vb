Imports funTrasero
Imports funTrasero.funDeclara

Public Class SepararTests
    ' A yearly total of 1200 spread over months and regrouped every nGrupo months.
    Private Shared Function Separa(ByVal nGrupo As Integer) As Single()
        Dim s As New clsSerieDatosTempo With {.TratamientoTemporal = Tratamiento_Temporal.anual, .FechaInicio = #1/1/2000#, .Intervalo = 1, .TipoValor = 1}
        s.iniSerie(1, 1200)
        Return funSeries.valoresSeparar(s, #1/1/2000#, #1/1/2000#, Tratamiento_Temporal.mensual, nGrupo)
    End Function

    <Fact>
    Public Sub TotalsAreSpreadAndRegrouped()
        Dim v = Separa(3)
        Assert.Equal(4, UBound(v))
        Assert.Equal(300.0F, v(1))
        Assert.Equal(300.0F, v(4))
    End Sub

    <Fact>
    Public Sub AnIncompleteLastGroupStaysNull()
        Dim v = Separa(5)
        Assert.Equal(3, UBound(v))
        Assert.Equal(500.0F, v(2))
        Assert.Equal(-9999.0F, v(3))
    End Sub

    ' Split to days from its second year, 2000: the leap year's 366 days share its total of 366.
    <Fact>
    Public Sub UnAnoTrasElInicioSeSeparaEnSusDias()
        Dim s As New clsSerieDatosTempo("Aportación", #1/1/1999#, New Single() {0, 365, 366}, Tratamiento_Temporal.anual)
        Dim v = funSeries.valoresSeparar(s, #1/1/2000#, #1/1/2000#, Tratamiento_Temporal.diario, 1)
        Assert.Equal(366, UBound(v))
        Assert.Equal(1.0F, v(1))
    End Sub
End Class
