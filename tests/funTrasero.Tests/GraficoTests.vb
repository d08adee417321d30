Imports funTrasero
Imports funTrasero.funDeclara

' Forms are built one test class at a time: the form tests of this assembly read the application's thread
' exceptions, which another class's forms would raise beside them.
<Assembly: CollectionBehavior(DisableTestParallelization:=True)>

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
End Class

Public Class GraficoTests
    <Fact>
    Public Sub AChartTakesOnlySeriesOfItsType()
        Dim g As New clsGrafico("g", New ListadoSeriesTempo)
        Dim xy As New clsSerieDatosXY
        Assert.False(g.AddSerie(New clsRepresentaSerie(xy)))
        Assert.True(g.AddSerie(New clsRepresentaSerie(New clsSerieDatosTempo)))
        Assert.Equal(1, g.Count)
        Assert.False(g.SegundoEjeVertical.Visible)
    End Sub
End Class


Public Class ProGraficoTests
    ' The properties of a graph without dates (the XY graphs of the slug and pumping tests): the
    ' pickers refused its Date.MaxValue start and the window's Load stopped.
    <Fact>
    Public Sub PropiedadesDeUnGraficoXYCargan()
        Dim errores As New List(Of String)
        Dim anota As Threading.ThreadExceptionEventHandler = Sub(o, e) errores.Add(e.Exception.ToString)
        AddHandler Windows.Forms.Application.ThreadException, anota
        Try
            Using f As New frmProGrafico(New clsGrafico With {.TipoDeSeries = Tipo_Serie.XY, .Lienzo = New Windows.Forms.PictureBox With {.Width = 800, .Height = 500}})
                f.Show() : Windows.Forms.Application.DoEvents()
            End Using
        Finally
            RemoveHandler Windows.Forms.Application.ThreadException, anota
        End Try
        Assert.True(errores.Count = 0, String.Join(" | ", errores))
    End Sub
End Class
