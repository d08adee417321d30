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
    End Sub

    ' The title is written centred on the point it is given (alignment CC), so the graph hands it the middle of
    ' its top border; a long title stood half its width too far left and lost its start.
    <Fact>
    Public Sub ElTituloQuedaCentradoSobreElGrafico()
        Dim g As New clsGrafico("Caudal", New ListadoSeriesTempo With {.FechaInicio = #1/1/2000#, .FechaFinal = #1/1/2002#, .TratamientoTemporal = Tratamiento_Temporal.mensual, .Intervalo = 1})
        g.AddSerie(New clsRepresentaSerie(FormsOpenTests.SerieMensual()))
        g.TituloGrafico.Texto = "Caudal mensual medido en la estación de aforo del río"
        Using bmp As New Drawing.Bitmap(500, 300), lienzo = Drawing.Graphics.FromImage(bmp)
            lienzo.Clear(Drawing.Color.White)
            g.dibujarClase(lienzo, New Drawing.RectangleF(0, 0, 500, 300), True, 0, 1)
            ' The columns that the title darkens in the top border, above the axes' labels.
            Dim columnas = Enumerable.Range(0, 500).Where(Function(x) Enumerable.Range(0, g.bordeSuperior - 12).Any(Function(y) bmp.GetPixel(x, y).R < 128)).ToList()
            Assert.NotEmpty(columnas)
            Assert.InRange(columnas.First() + columnas.Last(), 500 - 6, 500 + 6)
        End Using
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
