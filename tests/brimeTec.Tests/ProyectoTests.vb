Imports System.IO
Imports brimeTec
Imports brimeTec.funCapas
Imports funGene
Imports System.Windows.Forms

''' <summary>
''' Besides its own tests, the class holds helpers that other test classes call: CapaPozos, DirNuevo
''' for a fresh folder, and Avisos to answer message boxes.
''' </summary>
Public Class ProyectoTests
    ' A point layer of two wells written as a shapefile in a new folder.
    Friend Shared Function CapaPozos(ByVal sDir As String) As clsArchivo
        Dim campos As New ArrayList From {New clsCampo("ID", "System.Int32", 11)}
        Dim capa As New clsCapaShape("Pozos", TipoFormas.Puntos, campos)
        capa.ModoEdicion = True
        ' The two wells span x from 100 to 300 and y from 200 to 500, the extent checked after the
        ' project is read back.
        capa.Add(New clsShapePunto(100, 200), New Object() {1})
        capa.Add(New clsShapePunto(300, 500), New Object() {2})
        Dim fichero As New clsArchivo(Path.Combine(sDir, "pozos.shp"), "", "", "")
        ' Writing also puts a .dbf table beside the .shp, which ShapefileAndItsTableAreReadBack
        ' opens by the same base name.
        Assert.True(capa.ficheroCapaEscribe(fichero))
        Return fichero
    End Function

    Friend Shared Function DirNuevo() As String
        ' Each call makes a folder under the temporary path, named with a new GUID in "N" form (32
        ' hex digits, no hyphens), so tests do not share files.
        Dim sDir = Path.Combine(Path.GetTempPath(), "brimeTec_" & Guid.NewGuid.ToString("N"))
        Directory.CreateDirectory(sDir)
        Return sDir
    End Function

    <Fact>
    Public Sub ProjectWrittenAsMprIsReadBackWithItsViewAndLayer()
        Dim sDir = DirNuevo()
        Dim ensamblado = GetType(ProyectoTests).Assembly
        Dim proyecto As New clsProyectoMisSapos(ensamblado) With {.Nombre = "Cuenca"}
        Dim vista As New clsVista(proyecto)
        ' The 400 passed here comes back as the read view's Width.
        proyecto.nuevoItem(vista, "Vista norte", True, 10, 20, 400, 300)
        Assert.True(vista.AddCapa(TipoCapa.tipoShape, CapaPozos(sDir)))
        Dim mapa As New clsMapa(proyecto)
        proyecto.nuevoItem(mapa, "Plano", True, 0, 0, 500, 400)
        mapa.Add(New clsGrafiTexto(30, 40, "Acuífero", New Drawing.Font("Arial", 14), Drawing.Color.Red), False)
        Dim mpr As New clsArchivo(Path.Combine(sDir, "cuenca.mpr"), "", "", "")
        Assert.True(brimeTec._MprEscribe(proyecto, mpr))

        Dim leido As New clsProyectoMisSapos(ensamblado)
        Assert.True(brimeTec.MprLee(leido, mpr))
        Assert.Equal("Cuenca", leido.Nombre)
        Assert.Equal(1, leido.NumeroVistas)
        Dim v = leido.ItemVista(1)
        Assert.Equal("Vista norte", v.Nombre)
        Assert.Equal(400, v.Width)
        Assert.Equal(1, v.Count)
        Dim c = CType(v.Item(0), clsCapaShape)
        Assert.Equal("Pozos", c.Nombre)
        Assert.Equal(2, c.Count)
        Assert.Equal(New Single() {100, 200, 300, 500}, {c.xMin, c.yMin, c.xMax, c.yMax})
        ' The read layer's first legend symbol must have the same colour the added layer got, so
        ' legend colours travel through the file.
        Assert.Equal(CType(vista.Item(0).MiLeyenda(0), funGDI.clsSimbolo).ColorSimbolo.ToArgb, CType(c.MiLeyenda(0), funGDI.clsSimbolo).ColorSimbolo.ToArgb)
        ' ItemMapa counts from 1 while Enumera counts from 0, so this is the first map's first
        ' graphic, the text.
        Dim t = CType(leido.ItemMapa(1).Enumera(0), clsGrafiTexto)
        Assert.Equal({"Acuífero", "14", Drawing.Color.Red.ToArgb.ToString}, {t.Texto, t.Font.Size.ToString, t.ColorFuente.ToArgb.ToString})
    End Sub

    <Fact>
    Public Sub AnXmlFileIsNotTakenForAnMpr()
        Dim sDir = DirNuevo()
        Dim f = Path.Combine(sDir, "otro.mpr")
        File.WriteAllText(f, "<MisSapos><Proyecto/></MisSapos>")
        Dim proyecto As New clsProyectoMisSapos(GetType(ProyectoTests).Assembly) With {.Nombre = "Sin tocar"}
        Assert.False(brimeTec.MprLee(proyecto, New clsArchivo(f, "", "", "")))
        Assert.Equal("Sin tocar", proyecto.Nombre)
        Assert.Equal(0, proyecto.NumeroVistas)
    End Sub

    <Fact>
    Public Sub ShapefileAndItsTableAreReadBack()
        Dim fichero = CapaPozos(DirNuevo())
        Dim capa As New clsCapaShape(fichero)
        Assert.Equal(2, capa.Count)
        ' Item counts from 0, so Item(1) is the second well, at (300, 500).
        Assert.Equal(New Single() {300, 500}, {capa.Item(1).xMin, capa.Item(1).yMin})
        Dim tabla As New clsTablaDBF(New clsArchivo(fichero.NombreSinExtension & ".dbf", "", "", ""))
        Assert.True(tabla.abreDBF())
        Dim filas = tabla.leeTablaDBF()
        tabla.cierraDBF()
        Assert.Equal({1, 2}, filas.Rows.Cast(Of Data.DataRow).Select(Function(r) CInt(r("ID"))))
    End Sub

    ' Runs the job and answers every message box with its close button, or with the button
    ' captioned sBoton, returning their texts, so a failed save or read reports instead of waiting
    ' for a click.
    Friend Shared Function Avisos(ByVal trabajo As Action, Optional ByVal sBoton As String = Nothing) As List(Of String)
        Dim vistos As New List(Of String)
        ' The handler runs on Application.Idle, which is raised while a shown message box's loop
        ' waits, so each box is seen and answered while trabajo is still running.
        Dim cierra As EventHandler = Sub()
                                         ' The open forms are copied with ToList because closing
                                         ' one changes Application.OpenForms during the loop.
                                         For Each f As Windows.Forms.Form In Windows.Forms.Application.OpenForms.Cast(Of Windows.Forms.Form).ToList
                                             If Not f.GetType.Name.Contains("MessageBox") Then Continue For
                                             vistos.Add(f.Text)
                                             If sBoton Is Nothing Then f.Close() Else f.Controls.OfType(Of Windows.Forms.Button).First(Function(b) b.Text = sBoton).PerformClick()
                                         Next
                                     End Sub
        AddHandler Windows.Forms.Application.Idle, cierra
        Try
            trabajo()
        Finally
            ' Removing the handler in Finally keeps later tests' boxes from being closed or
            ' clicked.
            RemoveHandler Windows.Forms.Application.Idle, cierra
        End Try
        Return vistos
    End Function

    ' The off-screen picture of a preset project (102, an aquifer's view), as an outside caller
    ' asks for it: the preset reads its layers from the Capas folder of the current folder (the
    ' rivers as lines), and the picture of its view is drawn 1000 wide, its layers in it.
    <Fact>
    Public Sub PresetProjectGivesThePictureOfItsView()
        Dim sDir = ProyectoTests.DirNuevo()
        Directory.CreateDirectory(Path.Combine(sDir, "Capas"))
        For Each sCapa In {"ali_perm", "ali_acui", "ali_nucl", "RIOS_MDT", "lagos"}
            ' Only RIOS_MDT is written as lines; the other four are polygons, each holding the
            ' same closed triangle with PERME "ALTA".
            Dim bRios = sCapa = "RIOS_MDT"
            Dim capa As New clsCapaShape(sCapa, If(bRios, funCapas.TipoFormas.Lineas, funCapas.TipoFormas.Poligonos), New ArrayList From {New clsCampo("PERME", "System.String", 10)})
            capa.ModoEdicion = True
            Dim puntos = {New Drawing.PointF(678000, 4237000), New Drawing.PointF(678000, 4245000), New Drawing.PointF(690000, 4245000), New Drawing.PointF(678000, 4237000)}
            capa.Add(If(bRios, CType(funShapes.creaPolilinea(1, puntos), clsShape), funShapes.creaPoligono(1, puntos)), New Object() {"ALTA"})
            Assert.True(capa.ficheroCapaEscribe(New clsArchivo(Path.Combine(sDir, "Capas", sCapa & ".shp"), "", "", "")))
        Next
        ' The preset reads its layers relative to the current folder, so that folder is moved to
        ' sDir here and restored in Finally for the other tests.
        Dim sAntes = CurDir()
        ChDir(sDir)
        Try
            Dim xMin As Single = 676075, yMin As Single = 4235820, xMax As Single = 691733, yMax As Single = 4246554
            Dim imagen = brimeTec.creaVistaInvisible(xMin, yMin, xMax, yMax, Nothing, 0, 0, 0, Nothing, 102)
            Assert.NotNull(imagen)
            ' The height 686 agrees with 1000 × 10734 / 15658 ≈ 685.5, the extent's height over
            ' its width, rounded.
            Assert.Equal(New Drawing.Size(1000, 686), imagen.Size)
            ' Inside the triangle the top layer (lakes) is painted with its own legend colour.
            Assert.Equal(Drawing.Color.FromArgb(0, 0, 192).ToArgb, CType(imagen, Drawing.Bitmap).GetPixel(300, 300).ToArgb)
        Finally
            ChDir(sAntes)
        End Try
    End Sub
End Class
