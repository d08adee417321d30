' 009_brimeTec: a point and a polygon shapefile made here, shown in the map view (frmVistaSimple), saved in a map project (.mpr_xml) and read back.
Imports brimeTec
Imports brimeTec.funCapas
Imports funGene

''' <summary>
''' Builds two shapefile layers on disk, then a project whose view loads them from those files,
''' shows the view, saves the project and reads it back to list its layers.
''' </summary>
Module EjemploBrimeTec
    Sub Ejecuta()
        ' Everything goes into one fixed folder under the system temp path. CreateDirectory does
        ' nothing when the folder already exists.
        Dim sDir As String = IO.Path.Combine(IO.Path.GetTempPath(), "ejemplo_brimeTec")
        IO.Directory.CreateDirectory(sDir)
        Dim oPozos As New clsCapaShape("Pozos", TipoFormas.Puntos, New ArrayList From {New clsCampo("ID", "System.Int32", 11)})
        oPozos.ModoEdicion = True
        For i As Integer = 1 To 3
            ' Each well is offset 300 m east and 200 m north of the previous one: i = 1, 2, 3 give
            ' (440300, 4474200), (440600, 4474400) and (440900, 4474600). Each carries its index
            ' as ID, one value for the layer's single field.
            oPozos.Add(New clsShapePunto(440000 + 300 * i, 4474000 + 200 * i), New Object() {i})
        Next
        Dim oAcuifero As New clsCapaShape("Acuifero", TipoFormas.Poligonos, New ArrayList From {New clsCampo("ID", "System.Int32", 11)})
        oAcuifero.ModoEdicion = True
        ' The four vertices span x 440000–441400 and y 4473800–4475000, so all three wells fall
        ' inside the polygon.
        oAcuifero.Add(funShapes.creaPoligono(1, {New PointF(440000, 4473800), New PointF(441400, 4473900), New PointF(441200, 4475000), New PointF(440100, 4474900)}), New Object() {1})
        Dim fPozos As New clsArchivo(IO.Path.Combine(sDir, "pozos.shp"), "", "", "")
        Dim fAcuifero As New clsArchivo(IO.Path.Combine(sDir, "acuifero.shp"), "", "", "")
        ' The layers are written first because AddCapa below receives only the clsArchivo objects,
        ' not the layers built in memory.
        oPozos.ficheroCapaEscribe(fPozos) : oAcuifero.ficheroCapaEscribe(fAcuifero)

        Dim oProyecto As New clsProyectoMisSapos(GetType(EjemploBrimeTec).Assembly) With {.Nombre = "Ejemplo"}
        Dim oVista As New clsVista(oProyecto)
        oProyecto.nuevoItem(oVista, "Vista del ejemplo", True, 10, 20, 800, 600)
        oVista.AddCapa(TipoCapa.tipoShape, fAcuifero)
        oVista.AddCapa(TipoCapa.tipoShape, fPozos)
        For n As Integer = 0 To oVista.Count - 1
            oVista.Item(n).Visible = True
        Next
        oVista.SetRecuadroMapa(oVista.RecuadroMaximo(), False, False, False, False)
        Using oForm As New frmVistaSimple(oVista)
            oForm.ShowDialog()
        End Using
        Dim fProyecto As New clsArchivo(IO.Path.Combine(sDir, "ejemplo.mpr_xml"), "", "", "")
        oProyecto.ficheroEscribe(fProyecto)
        Dim oLeido As New clsProyectoMisSapos(GetType(EjemploBrimeTec).Assembly)
        ' Nothing is printed when ficheroLee returns False.
        If oLeido.ficheroLee(fProyecto) Then
            Dim v As clsVista = oLeido.ItemVista(1)
            Console.WriteLine("Proyecto " & oLeido.Nombre & " leído de " & fProyecto.NombreCompleto & ": vista """ & v.Nombre & """")
            For n As Integer = 0 To v.Count - 1
                ' The CType holds because both layers were added as TipoCapa.tipoShape. The
                ' written layers held 1 polygon and 3 points.
                Console.WriteLine("  capa " & v.Item(n).Nombre & ": " & CType(v.Item(n), clsCapaShape).Count & " elementos")
            Next
        End If
    End Sub
End Module
