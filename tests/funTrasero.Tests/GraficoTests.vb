Imports funTrasero
Imports funTrasero.funDeclara

' Forms are built one test class at a time: the form tests of this assembly read the application's thread
' exceptions, which another class's forms would raise beside them.
<Assembly: CollectionBehavior(DisableTestParallelization:=True)>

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
    ' its top border: a long title stands centred over the graph.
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
