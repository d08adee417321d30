Imports funTrasero
Imports funTrasero.funDeclara

Public Class FechasTests
    ''' <summary>
    ''' Builds a period from its start, end, time treatment and interval.
    ''' </summary>
    Private Shared Function Lapso(ByVal ini As Date, ByVal fin As Date, ByVal trata As Tratamiento_Temporal, ByVal inter As Integer) As ListadoSeriesTempo
        Return New ListadoSeriesTempo With {.FechaInicio = ini, .FechaFinal = fin, .TratamientoTemporal = trata, .Intervalo = inter}
    End Function

    <Fact>
    Public Sub LastDateCountsWholeGroupsOfIntervals()
        ' A 5-month interval over 2000 starts groups in January, June and November, so three are
        ' counted and the last datum falls on 1 November.
        Dim l = Lapso(#1/1/2000#, #12/31/2000#, Tratamiento_Temporal.mensual, 5)
        Assert.Equal(3, numeroIntervalos(l))
        Assert.Equal(#11/1/2000#, l.fechaUltimoDato())
        ' 2000 is a leap year, so a daily interval of 1 gives 366 days.
        Assert.Equal(366, numeroIntervalos(Lapso(#1/1/2000#, #12/31/2000#, Tratamiento_Temporal.diario, 1)))
    End Sub

    <Fact>
    Public Sub RoundingFollowsTheTreatment()
        ' False rounds to the end of the month, and February 2004 ends on the 29th.
        Assert.Equal(#2/29/2004#, redondeaFecha(#2/10/2004#, Tratamiento_Temporal.mensual, False))
        Assert.Equal(#1/1/2004#, redondeaFecha(#7/10/2004#, Tratamiento_Temporal.anual, True))
        ' the hydrological year runs from October to September
        Assert.Equal(#10/1/2004#, redondeaFecha(#11/15/2004#, Tratamiento_Temporal.año_hidro, True))
        ' March 2004 belongs to the hydrological year that began in October 2003.
        Assert.Equal(#10/1/2003#, redondeaFecha(#3/15/2004#, Tratamiento_Temporal.año_hidro, True))
        ' Rounding to the end from November 2004 gives the close of the hydrological year that
        ' runs to September 2005.
        Assert.Equal(#9/30/2005#, redondeaFecha(#11/15/2004#, Tratamiento_Temporal.año_hidro, False))
    End Sub

    <Fact>
    Public Sub DateFormatRoundTrip()
        Assert.Equal("MM/yyyy", formatoFecha(Tratamiento_Temporal.mensual))
        Assert.Equal(Tratamiento_Temporal.mensual, formatoFecha2Trata("MM/yyyy"))
        ' A format that matches no treatment falls back to daily.
        Assert.Equal(Tratamiento_Temporal.diario, formatoFecha2Trata("x"))
    End Sub
End Class
