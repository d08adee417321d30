' 012_funTrasero: a monthly series: its statistics and an ARIMA forecast printed, then the series in its time-series graph window.
Imports funTrasero
Imports funTrasero.funDeclara

Module EjemploFunTrasero
    Sub Ejecuta()
        ' Sixty monthly steps, from January 2015 to December 2019.
        Dim oTempo As New ListadoSeriesTempo With {.FechaInicio = #1/1/2015#, .FechaFinal = #12/1/2019#, .TratamientoTemporal = Tratamiento_Temporal.mensual, .Intervalo = 1}
        Dim dt As New System.Data.DataTable("Caudal")
        dt.Columns.Add("Fecha", GetType(Date)) : dt.Columns.Add("Caudal", GetType(Single))
        For i As Integer = 0 To 59
            ' Value = 20 + 8·sin(i·π/6) + 0.5·(i mod 7): a 12-month wave plus a small 7-step ramp.
            ' For i = 3 (April 2015), 20 + 8 + 1.5 = 29.5.
            dt.Rows.Add(#1/1/2015#.AddMonths(i), CSng(20 + 8 * Math.Sin(i * Math.PI / 6) + (i Mod 7) * 0.5))
        Next
        Dim oTabla As New funGene.clsTabla(dt)
        ' These flags mark which columns give the dates and the values; they are set before the
        ' series is built from the table.
        oTabla.buscaCampo("Fecha").ParaEjeTemporal = True
        oTabla.buscaCampo("Caudal").ParaDatos = True
        Dim oSerie As clsSerieDatosTempo = funSeries.creaSerieTempoDesdeCampoTabla(oTabla, oTabla.buscaCampo("Caudal"), oTempo)
        Dim nMed, nMedAn, nMin, nMax, nRango, nVar, nDesv, nCoef, nAsim, nCurt As Single
        ' AndAlso runs calculosEstadisticos only when calculosIniciales returns True. When it does
        ' not, nothing is printed.
        If funEstadis.calculosIniciales(oSerie, oTempo) AndAlso funEstadis.calculosEstadisticos(oSerie, oTempo, nMed, nMedAn, nMin, nMax, nRango, nVar, nDesv, nCoef, nAsim, nCurt) Then
            Console.WriteLine(String.Format("Media {0:0.00}  mínimo {1:0.00}  máximo {2:0.00}  desviación típica {3:0.00}  asimetría {4:0.00}", nMed, nMin, nMax, nDesv, nAsim))
        End If
        ' These outputs start as Nothing and are filled by arimaPaso1. arimaPaso2 then uses
        ' nModOpt and nResul, so the two steps must run in this order.
        Dim nModOpt() As Integer = Nothing, nAic(,) As Single = Nothing, nEcm(,) As Single = Nothing, nResul(,,) As Single = Nothing
        funEstadis.arimaPaso1(2, 1, 0, True, oSerie(1), nModOpt, nAic, nEcm, nResul)
        Dim oPrevision As New clsSerieDatosTempo("Previsión", #12/1/2019#, #12/1/2020#)
        ' 13 values: the seed month plus the twelve months of 2020.
        funEstadis.arimaPaso2(0, 2, 1, nModOpt(0), oSerie(60), True, True, 13, nResul, oPrevision)
        Console.WriteLine("Modelo ARIMA elegido: " & nModOpt(0) & "; previsión para 2020:")
        ' The first value is the seed (December 2019); the twelve after it are the forecast.
        For i As Integer = 2 To 13
            Console.Write(String.Format(" {0:0.0}", oPrevision(i)))
        Next
        Console.WriteLine()
        ' The graph window is given the same table and time settings that built the series.
        Using oForm As New frmGraficoTempo("Caudal mensual", 1, "Fecha", "l/s", oTabla, oTempo)
            oForm.ShowDialog()
        End Using
    End Sub
End Module
