Imports System.Drawing
Imports System.IO
Imports brimeTec
Imports brimeTec.funCapas
Imports funGene
' Forms are built on one thread at a time (the assembly's CollectionBehavior, in FormsOpenTests.vb): Mono's WinForms
' fails natively when two test classes build them at once.

Public Class FaultTests19
    ' A windowed read of a binary grid (as ralnoNor's dam and catchment jobs read the MDT) gives
    ' the cells of the window; the rectangle test it makes first is funGene's.
    <Fact>
    Public Sub GridReadThroughAWindowGivesTheWindowCells()
        Dim malla As New clsMallaSingle(0, 0, 1000, 1000, 25, 25, -9999, True)
        For i = 1 To malla.Filas
            For j = 1 To malla.Colus
                malla.valor(i, j) = 100 + i + 1000 * j
            Next
        Next
        Dim f = Path.Combine(ProyectoTests.DirNuevo(), "mdt.bin")
        Assert.True(funMDT.EscrituraBinaria(f, malla))
        Dim ventana = funMDT.lecturaDatosBinaria(f, 200, 300, 500, 600, 0, 0)
        Assert.NotNull(ventana)
        Assert.Equal(New Single() {200, 300, 500, 600}, {ventana.xMin, ventana.yMin, ventana.xMax, ventana.yMax})
        Assert.Null(funMDT.lecturaDatosBinaria(f, 2000, 2000, 3000, 3000, 0, 0))
    End Sub

    ' Two polygon layers written as shapefiles read back whole, and the .shp header gives the
    ' .shp's own length.
    <Fact>
    Public Sub PolygonShapefileIsReadBack()
        Dim sDir = ProyectoTests.DirNuevo()
        Dim campos As New ArrayList From {New clsCampo("ID", "System.Int32", 11)}
        Dim capa As New clsCapaShape("Parcelas", TipoFormas.Poligonos, campos)
        capa.ModoEdicion = True
        capa.Add(funShapes.creaPoligono(1, {New PointF(0, 0), New PointF(0, 100), New PointF(100, 100), New PointF(100, 0), New PointF(0, 0)}), New Object() {1})
        capa.Add(funShapes.creaPoligono(2, {New PointF(200, 0), New PointF(200, 50), New PointF(300, 50), New PointF(200, 0)}), New Object() {2})
        Dim fichero As New clsArchivo(Path.Combine(sDir, "parcelas.shp"), "", "", "")
        Assert.True(capa.ficheroCapaEscribe(fichero))
        Dim bytes = File.ReadAllBytes(fichero.NombreCompleto)
        Assert.Equal(bytes.Length \ 2, (CInt(bytes(24)) << 24) Or (CInt(bytes(25)) << 16) Or (CInt(bytes(26)) << 8) Or bytes(27))

        Dim leida As New clsCapaShape()
        Assert.True(leida.ficheroCapaLee(New clsArchivo(fichero.NombreCompleto, "", "", "")))
        Assert.Equal(2, leida.Count)
        Assert.Equal(New Single() {0, 0, 300, 100}, {leida.xMin, leida.yMin, leida.xMax, leida.yMax})
    End Sub
End Class

Public Class FaultTests19Conducciones
    ' The pipes database of a network layer: with no file chosen yet, conectaBD_Tubos looks for
    ' Conducciones.mdb in the data folder and asks for the connection (cancelled here: there is no
    ' Access engine), instead of stopping on an unassigned file.
    <Fact>
    Public Sub ConexionDeConduccionesPideLaBaseDeDatos()
        brimeTec.DirDatos = New clsArchivo(ProyectoTests.DirNuevo() & IO.Path.DirectorySeparatorChar, "", "", "")
        Dim vistos As New List(Of String)
        Dim botones As Func(Of Windows.Forms.Control, IEnumerable(Of Windows.Forms.Button)) = Nothing
        botones = Function(c) c.Controls.OfType(Of Windows.Forms.Button).Concat(c.Controls.Cast(Of Windows.Forms.Control).SelectMany(botones))
        ' Answers each dialog as a user would: No to the retry question, Cancelar to the connection.
        Dim cierra As EventHandler = Sub()
                                         For Each f As Windows.Forms.Form In Windows.Forms.Application.OpenForms.Cast(Of Windows.Forms.Form).ToList
                                             vistos.Add(f.GetType.Name)
                                             Dim b = botones(f).FirstOrDefault(Function(x) x.DialogResult = Windows.Forms.DialogResult.No OrElse x.Text.Replace("&", "") = "No" OrElse x.Text.Replace("&", "") = "Cancelar")
                                             If b IsNot Nothing Then b.PerformClick()
                                         Next
                                     End Sub
        AddHandler Windows.Forms.Application.Idle, cierra
        Try
            Assert.False(funGrafos.conectaBD_Tubos())
        Finally
            RemoveHandler Windows.Forms.Application.Idle, cierra
        End Try
        Assert.Contains("frmProConexBD", vistos)
        Assert.EndsWith("Conducciones.mdb", funGrafos.archiConducciones.NombreCompleto)
    End Sub
End Class
