Imports System.IO
Imports System.Windows.Forms
Imports brimeTec
Imports funGene

Public Class Issue29bTests
    ' The layer catalogue of a project folder, as the project properties open it: New then
    ' Descartar on the empty list goes back to it, and New, Buscar... to the folder's wells layer,
    ' Guardar ficha and Aceptar write the folder's ListadoCapas.info_xml with that layer. The file
    ' dialogs and message boxes are answered as a user would.
    <Fact>
    Public Sub LayerCatalogueTakesALayerOfTheProjectFolder()
        Dim sDir = ProyectoTests.DirNuevo()
        Dim capa = ProyectoTests.CapaPozos(sDir)
        Dim sLista = Path.Combine(sDir, funInfoMeta.sArchivoListaCapas)
        Dim fallos As New List(Of String)
        Dim botones As Func(Of Control, IEnumerable(Of Control)) = Nothing
        botones = Function(c) c.Controls.Cast(Of Control).SelectMany(Function(h) {h}.Concat(botones(h)))
        Dim responde As New Timer With {.Interval = 200}
        AddHandler responde.Tick, Sub()
                                      For Each f As Form In Application.OpenForms.Cast(Of Form).ToList
                                          Dim todos = botones(f).ToList
                                          Dim nombre = todos.OfType(Of ComboBox).FirstOrDefault(Function(c) c.DropDownStyle = ComboBoxStyle.DropDown)
                                          Dim abre = todos.OfType(Of Button).FirstOrDefault(Function(b) b.Text = "Open" OrElse b.Text = "Save")
                                          If nombre IsNot Nothing AndAlso abre IsNot Nothing Then
                                              nombre.Text = If(abre.Text = "Open", capa.NombreCompleto, sLista)
                                              abre.PerformClick()
                                          ElseIf f.GetType.Name = "MessageBoxForm" Then
                                              fallos.Add(f.Text & ": " & String.Join(" ", todos.Select(Function(c) c.Text)))
                                              todos.OfType(Of Button).First.PerformClick()
                                          End If
                                      Next
                                  End Sub
        Dim alFallar As Threading.ThreadExceptionEventHandler = Sub(s, ev) fallos.Add(ev.Exception.ToString)
        AddHandler Application.ThreadException, alFallar
        responde.Start()
        Using frm As New frmListadoCapas(0, sDir)
            Dim pulsa = Sub(sBoton As String) CType(frm.Controls.Find(sBoton, True)(0), Button).PerformClick()
            AddHandler frm.Shown, Sub()
                                      pulsa("btnGestion_1")
                                      pulsa("btnAccion_2")
                                      pulsa("btnGestion_1")
                                      pulsa("cmdBuscar_0")
                                      pulsa("btnAccion_1")
                                      pulsa("BAceptar_1")
                                      If frm.Visible Then frm.Close()
                                  End Sub
            frm.ShowDialog()
        End Using
        responde.Stop()
        RemoveHandler Application.ThreadException, alFallar
        Assert.Empty(fallos)
        Assert.True(File.Exists(sLista))
        Assert.Contains("<path>" & capa.NombreCompleto & "</path>", File.ReadAllText(sLista))
    End Sub

    ' The off-screen picture of a preset project (102, an aquifer's view), as an outside caller
    ' asks for it: the preset reads its layers from the Capas folder of the current folder (the
    ' rivers as lines), and the picture of its view is drawn 1000 wide, its layers in it.
    <Fact>
    Public Sub PresetProjectGivesThePictureOfItsView()
        Dim sDir = ProyectoTests.DirNuevo()
        Directory.CreateDirectory(Path.Combine(sDir, "Capas"))
        For Each sCapa In {"ali_perm", "ali_acui", "ali_nucl", "RIOS_MDT", "lagos"}
            Dim bRios = sCapa = "RIOS_MDT"
            Dim capa As New clsCapaShape(sCapa, If(bRios, funCapas.TipoFormas.Lineas, funCapas.TipoFormas.Poligonos), New ArrayList From {New clsCampo("PERME", "System.String", 10)})
            capa.ModoEdicion = True
            Dim puntos = {New Drawing.PointF(678000, 4237000), New Drawing.PointF(678000, 4245000), New Drawing.PointF(690000, 4245000), New Drawing.PointF(678000, 4237000)}
            capa.Add(If(bRios, CType(funShapes.creaPolilinea(1, puntos), clsShape), funShapes.creaPoligono(1, puntos)), New Object() {"ALTA"})
            Assert.True(capa.ficheroCapaEscribe(New clsArchivo(Path.Combine(sDir, "Capas", sCapa & ".shp"), "", "", "")))
        Next
        Dim sAntes = CurDir()
        ChDir(sDir)
        Try
            Dim xMin As Single = 676075, yMin As Single = 4235820, xMax As Single = 691733, yMax As Single = 4246554
            Dim imagen = brimeTec.creaVistaInvisible(xMin, yMin, xMax, yMax, Nothing, 0, 0, 0, Nothing, 102)
            Assert.NotNull(imagen)
            Assert.Equal(New Drawing.Size(1000, 686), imagen.Size)
            ' Inside the triangle the top layer (lakes) is painted with its own legend colour.
            Assert.Equal(Drawing.Color.FromArgb(0, 0, 192).ToArgb, CType(imagen, Drawing.Bitmap).GetPixel(300, 300).ToArgb)
        Finally
            ChDir(sAntes)
        End Try
    End Sub
End Class
