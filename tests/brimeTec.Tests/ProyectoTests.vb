Imports System.IO
Imports brimeTec
Imports brimeTec.funCapas
Imports funGene

Public Class ProyectoTests
    ' A point layer of two wells written as a shapefile in a new folder.
    Friend Shared Function CapaPozos(ByVal sDir As String) As clsArchivo
        Dim campos As New ArrayList From {New clsCampo("ID", "System.Int32", 11)}
        Dim capa As New clsCapaShape("Pozos", TipoFormas.Puntos, campos)
        capa.ModoEdicion = True
        capa.Add(New clsShapePunto(100, 200), New Object() {1})
        capa.Add(New clsShapePunto(300, 500), New Object() {2})
        Dim fichero As New clsArchivo(Path.Combine(sDir, "pozos.shp"), "", "", "")
        Assert.True(capa.ficheroCapaEscribe(fichero))
        Return fichero
    End Function

    Friend Shared Function DirNuevo() As String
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
        Assert.Equal(CType(vista.Item(0).MiLeyenda(0), funGDI.clsSimbolo).ColorSimbolo.ToArgb, CType(c.MiLeyenda(0), funGDI.clsSimbolo).ColorSimbolo.ToArgb)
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
        Assert.Equal(New Single() {300, 500}, {capa.Item(1).xMin, capa.Item(1).yMin})
        Dim tabla As New clsTablaDBF(New clsArchivo(fichero.NombreSinExtension & ".dbf", "", "", ""))
        Assert.True(tabla.abreDBF())
        Dim filas = tabla.leeTablaDBF()
        tabla.cierraDBF()
        Assert.Equal({1, 2}, filas.Rows.Cast(Of Data.DataRow).Select(Function(r) CInt(r("ID"))))
    End Sub
End Class
