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

    ' Each axis's title, with Visible ticked, is written in the border beside its axis: the X's below the plot,
    ' the Y's on its left and the second Y's on its right.
    <Fact>
    Public Sub LosTitulosDeLosEjesSeVenJuntoASuEje()
        Dim g As New clsGrafico("Nivel", New ListadoSeriesTempo With {.FechaInicio = #1/1/2000#, .FechaFinal = #1/1/2002#, .TratamientoTemporal = Tratamiento_Temporal.mensual, .Intervalo = 1})
        g.AddSerie(New clsRepresentaSerie(FormsOpenTests.SerieMensual()))
        g.AddSerie(FormsOpenTests.SerieMensual(), Tipo_Representacion.Lineas, Drawing.Color.Blue, 1, True, 2)
        g.EjeX.TituloEje.Texto = "Fecha" : g.EjeY.TituloEje.Texto = "Nivel (m)" : g.SegundoEjeVertical.TituloEje.Texto = "Lluvia (mm)"
        Dim dibujo = Function(visibles As Boolean)
                         For Each eje In {g.EjeX, g.EjeY, g.SegundoEjeVertical} : eje.VerTituloEje = visibles : Next
                         Dim bmp As New Drawing.Bitmap(500, 300)
                         Using lienzo = Drawing.Graphics.FromImage(bmp)
                             lienzo.Clear(Drawing.Color.White)
                             g.dibujarClase(lienzo, New Drawing.RectangleF(0, 0, 500, 300), True, 0, 1)
                         End Using
                         Return bmp
                     End Function
        Using sin = dibujo(False), con = dibujo(True)
            Dim cambia = Function(x0 As Integer, x1 As Integer, y0 As Integer, y1 As Integer) Enumerable.Range(x0, x1 - x0).Any(Function(x) Enumerable.Range(y0, y1 - y0).Any(Function(y) sin.GetPixel(x, y) <> con.GetPixel(x, y)))
            Assert.True(cambia(g.bordeIzquierdo, 500 - g.bordeDerecho, 300 - g.bordeInferior, 300), "X")
            Assert.True(cambia(0, g.bordeIzquierdo, g.bordeSuperior, 300 - g.bordeInferior), "Y")
            Assert.True(cambia(500 - g.bordeDerecho, 500, g.bordeSuperior, 300 - g.bordeInferior), "Y2")
        End Using
    End Sub

    ' The cursor read-out of frmGrafico's status bar comes from punto2Texto: inside the plot it gives the date
    ' and the value under the cursor, outside it nothing.
    <Fact>
    Public Sub ElCursorDaFechaYValorDentroDelGrafico()
        Dim lluvia = FormsOpenTests.SerieMensual()
        Dim proyecto As New clsProyectoTrasero(lluvia, GetType(clsSerieDatosTempo).Assembly)
        proyecto.AddSerie(lluvia)
        Dim g As New clsGrafico(lluvia.Nombre, lluvia)
        g.AddSerie(lluvia, Tipo_Representacion.Lineas, Drawing.Color.Blue, 1, True, 1)
        Using f = frmGrafico.Instance(proyecto, g)
            f.ShowInTaskbar = False
            f.Show()
            For i As Integer = 1 To 20 : Windows.Forms.Application.DoEvents() : Threading.Thread.Sleep(50) : Next
            Dim mapa = FormsOpenTests.Busca(Of Windows.Forms.PictureBox)(f, "picMapa")
            Dim raton = Function(x As Integer, y As Integer) g.punto2Texto(New Windows.Forms.MouseEventArgs(Windows.Forms.MouseButtons.None, 0, x, y, 0))
            Assert.Matches("^\d+/\d{4} - [\d,.]+$", raton(mapa.Width \ 2, mapa.Height \ 2))
            Assert.Equal("", raton(2, 2))
            f.bCerrarForm = True
            f.Close()
        End Using
    End Sub
End Class
