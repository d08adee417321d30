Imports System.Drawing
Imports brimeTec
Imports brimeTec.funCapas
Imports funGene

Public Class MapaTests
    ' The picture of an 800 x 780 sheet never drawn, as grabaMap2BMP exports it, with a title at
    ' (30, 40), the frame of a 2000 m wide view open in no window (700 x 400 px) and its scale bar
    ' at (100, 540): the title starts at its point; the view's 1000 m square shows in its legend
    ' colour, 350 px a side (bare above it); the bar (1000 m, 350 px) starts black at its point
    ' and ends within the sheet. A second frame of the view, 600 x 120 px, shows it fitted at
    ' 1000 m in 120 px: its bar at (100, 740) spans 2000 m in 240 px, not 1000 m in 300 px.
    <Fact>
    Public Sub SheetShowsItsTitleItsMapAndItsScaleBar()
        Dim proyecto As New clsProyectoMisSapos(GetType(MapaTests).Assembly)
        Dim vista = VistaConCuadrado(proyecto)
        Dim mapa As New clsMapa(proyecto, "Plano", 1, 800, 780)
        Dim marco As New clsGrafiVista(50, 80, 700, 400, vista)
        mapa.Add(marco, False)
        mapa.Add(New clsGrafiTexto(30, 40, "Acuífero", New Font("Arial", 20), Color.Red), False)
        mapa.Add(New clsGrafiEscala(100, 540, 300, 40, marco, 0, New Font("Arial", 10)), False)
        Dim marcoAncho As New clsGrafiVista(50, 570, 600, 120, vista)
        mapa.Add(marcoAncho, False)
        mapa.Add(New clsGrafiEscala(100, 740, 300, 40, marcoAncho, 0, New Font("Arial", 10)), False)
        Dim imagen = CType(funMisce.grabaMap2Imagen(mapa), Bitmap)
        Dim rojos = From x In Enumerable.Range(0, 200) From y In Enumerable.Range(0, 80) Where imagen.GetPixel(x, y).ToArgb = Color.Red.ToArgb Select x
        Assert.InRange(rojos.Min, 30, 40)
        Assert.Equal({Color.Black.ToArgb, imagen.GetPixel(799, 5).ToArgb}, {imagen.GetPixel(101, 542).ToArgb, imagen.GetPixel(799, 542).ToArgb})
        Assert.Equal({CType(vista.Item(0).MiLeyenda(0), funGDI.clsSimbolo).ColorSimbolo.ToArgb, imagen.GetPixel(799, 5).ToArgb}, {imagen.GetPixel(240, 440).ToArgb, imagen.GetPixel(400, 95).ToArgb})
        Assert.Equal(340, (From x In Enumerable.Range(100, 400) Where imagen.GetPixel(x, 742).ToArgb = Color.Black.ToArgb).Max)
    End Sub

    ' A view shown in its window (frmVistaSimple) and closed, then put in a 700 x 350 frame of a
    ' sheet: its 1000 m square shows square, drawn at the frame's size, not the closed window's
    ' picture stretched into the frame.
    <Fact>
    Public Sub ViewClosedInItsWindowShowsInTheFrameAtTheFramesSize()
        Dim proyecto As New clsProyectoMisSapos(GetType(MapaTests).Assembly)
        Dim vista = VistaConCuadrado(proyecto)
        Using fVista As New frmVistaSimple(vista)
            AddHandler fVista.Shown, Sub() fVista.Close()
            fVista.ShowDialog()
            Dim mapa As New clsMapa(proyecto, "Plano", 1, 800, 600)
            mapa.Add(New clsGrafiVista(50, 80, 700, 350, vista), False)
            Dim imagen = CType(funMisce.grabaMap2Imagen(mapa), Bitmap)
            Dim nColor = CType(vista.Item(0).MiLeyenda(0), funGDI.clsSimbolo).ColorSimbolo.ToArgb
            Dim cuadro = (From x In Enumerable.Range(50, 700) From y In Enumerable.Range(80, 350) Where imagen.GetPixel(x, y).ToArgb = nColor Select New Point(x, y)).ToList
            Dim nAlto = cuadro.Max(Function(p) p.Y) - cuadro.Min(Function(p) p.Y)
            Assert.InRange(cuadro.Max(Function(p) p.X) - cuadro.Min(Function(p) p.X), nAlto - 2, nAlto + 2)
        End Using
    End Sub

    ' One view in two frames of a sheet (500 x 250 and 200 x 200), the sheet drawn three times:
    ' the view's 1000 m square shows 250 px wide in the first frame each time.
    <Fact>
    Public Sub ViewInTwoFramesKeepsItsSizeOnEachRedraw()
        Dim proyecto As New clsProyectoMisSapos(GetType(MapaTests).Assembly)
        Dim vista = VistaConCuadrado(proyecto)
        Dim mapa As New clsMapa(proyecto, "Plano", 1, 800, 600)
        mapa.Add(New clsGrafiVista(50, 80, 500, 250, vista), False)
        mapa.Add(New clsGrafiVista(580, 80, 200, 200, vista), False)
        Dim nColor = CType(vista.Item(0).MiLeyenda(0), funGDI.clsSimbolo).ColorSimbolo.ToArgb
        Dim anchos = From n In Enumerable.Range(1, 3) Let imagen = CType(mapa.generaImagen(True, 0), Bitmap)
                     Select (From x In Enumerable.Range(50, 500) Where imagen.GetPixel(x, 205).ToArgb = nColor).Count
        Assert.All(anchos, Sub(nAncho) Assert.InRange(nAncho, 245, 255))
    End Sub

    ' A 2000 x 1000 m view holding a layer with a 1000 m square in its middle.
    Private Shared Function VistaConCuadrado(proyecto As clsProyectoMisSapos) As clsVista
        Dim vista As New clsVista(proyecto, 1, 0, 0, 2000, 1000)
        Dim capa As New clsCapaShape("Acuifero", TipoFormas.Poligonos, New ArrayList From {New clsCampo("ID", "System.Int32", 11)})
        capa.ModoEdicion = True
        capa.Add(funShapes.creaPoligono(1, {New PointF(500, 0), New PointF(500, 1000), New PointF(1500, 1000), New PointF(1500, 0), New PointF(500, 0)}), New Object() {1})
        Dim fichero As New clsArchivo(IO.Path.Combine(ProyectoTests.DirNuevo(), "acuifero.shp"), "", "", "")
        Assert.True(capa.ficheroCapaEscribe(fichero))
        vista.AddCapa(TipoCapa.tipoShape, fichero)
        vista.Item(0).Visible = True
        Return vista
    End Function
End Class
