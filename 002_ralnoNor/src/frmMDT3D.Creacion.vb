' Form logic that turns the chosen map layers into stored 3D data. Contact polylines become spaced
' points with heights sampled from the grid in aMDT and are saved to an Access table, and the
' polygon files listed in a grid are merged into one shapefile of bodies. Button1 loads aMDT for
' the project rectangle, Button2 runs one of the two builds depending on nOperacion, and DaButi
' recomputes which buttons and tabs are available after each action. Rows reach miTablaLin through
' meteDato and leave through quitaDato, and the IDE value the user fills in decides which rows
' each build uses. Each build records its outcome in aEstado and shows it with a gear icon.
Imports funGene
Imports funGene.funGene
Imports funGene.funADO
Imports funGene.funTopo
Imports funGene.funLee
Imports funGene.funMates
Imports funGene.funDeclara
Imports funGene.clsShape
Imports funGene.clsGeoRectangulo
Imports funGene.clsCadenaTexto
Imports funGene.funGrafGDI
Imports brimeTec
Imports brimeTec.brimeTec
Imports brimeTec.funVistas
Imports brimeTec.funCapas
Imports brimeTec.clsCapa
Imports brimeTec.clsCapaShape
Imports brimeTec.funShapes
Imports brimeTec.clsShapePart
Imports brimeTec.clsShapePolilinea
Imports brimeTec.clsShapeArea
Imports brimeTec.funMalla
Imports brimeTec.clsSupMallaCosa
Imports brimeTec.clsSupMallaPoint
Imports brimeTec.funMDT
Imports braraZo
Imports braraZo.frmBarraProgreso

Partial Public Class frmMDT3D
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Runs three cancellable steps behind a progress window: densify the contact lines into
    ''' points, drop near-duplicates, then write the survivors to a fresh CONTACTOS table. The form
    ''' is disabled while it runs. Nothing happens, apart from the failure icon, unless CapaLin is
    ''' not being edited, holds lines and has its file open.
    ''' </summary>
    Private Function creaBDContactos() As Boolean
        Dim bRta As Boolean
        Dim bCorta As Boolean
        Dim misPuntos As New ArrayList
        Dim lMaxRegi As Integer, lRegis As Integer, lPartes As Integer
        Dim oShape As clsShapePolilinea
        Dim nPasos As Integer
        Dim oDatos As DataRow
        Dim dx As Double, dy As Double, x As Double, y As Double
        Dim nIDE As Integer
        Dim esaPart As clsShapePart
        Dim p1 As PointF, p2 As PointF
        Dim ra As Double
        Dim nPtos As Integer
        Dim elPunto As punto3DconID, xElPto As Integer, yElPto As Integer
        bRta = False
        '
        aEstado(0) = False
        picEstado_1.BackgroundImage = My.Resources.gear_time
        '
        If ElProyecto3D.CapaLin.ModoEdicion = False Then
            If ElProyecto3D.CapaLin.Tipo_Elemento = funCapas.TipoFormas.Lineas Then
                If ElProyecto3D.CapaLin.FileOpen Then
                    Me.Enabled = False
                    Dim ventana As New frmBarraProgreso
                    With ventana
                        .Titulo = "Pasar contactos a ristra de puntos con cota (en tres pasos)"
                        .Aviso = "Paso 1 : Leyendo lista de contactos"
                        .Show()
                    End With
                    lMaxRegi = Me.miTablaLin.Rows.Count
                    lRegis = 0
                    ' The spacing chosen in the spinner is stored on the project and used as the
                    ' maximum gap, in map units, between generated points.
                    ElProyecto3D.PasoCon = NumericUpDown_2.Value

                    nPasos = ElProyecto3D.PasoCon
                    ' Step 1. Rows whose IDE is empty or zero are skipped, so only contacts the
                    ' user has tagged produce points, and that IDE is what later goes into LITO.
                    For Each oDatos In miTablaLin.Rows
                        ' DoEvents keeps the window responsive and lets its cancel button set
                        ' CortaYa; a cancel jumps past the loop to SigoCorta.
                        Application.DoEvents()
                        If ventana.CortaYa = True Then
                            bCorta = True
                            GoTo SigoCorta
                        End If
                        lRegis = lRegis + 1
                        ventana.Aviso = "Paso 1 de 3 (Leyendo lista de contactos) " & lRegis & " / " & lMaxRegi
                        ' Step 1 fills only the first 5% of the bar: row 50 of 200 gives 25, then
                        ' Math.Round(1.25) = 1.
                        lPartes = fMax(0, fMin(CInt(100 * (lRegis / lMaxRegi)), 100))
                        'al 5% de lo que le quede para llenar la barra
                        lPartes = Math.Round(lPartes * 0.05)

                        ventana.BarraAvance = lPartes
                        ventana.BarraRotulo = lPartes.ToString() & " %"

                        Dim nRegistro As Integer = CInt(oDatos("Recno"))
                        If TypeOf oDatos("IDE") Is DBNull Then
                            nIDE = 0
                        Else
                            nIDE = CInt(oDatos("IDE"))
                        End If
                        If nIDE > 0 Then
                            ' Recno is treated as 1-based here; ItemShape receives it minus one.
                            oShape = ElProyecto3D.CapaLin.ItemShape(nRegistro - 1)
                            For Each esaPart In oShape.Enumera
                                If esaPart.Count > 1 Then
                                    ' p1 restarts at (0,0) for every part, and an X of 0 is then
                                    ' read as having no previous vertex, so the first vertex of a
                                    ' part is added as is.
                                    p1 = New PointF(0, 0)
                                    For Each p2 In esaPart.Enumera
                                        ' Vertices outside the grid bounds are ignored entirely
                                        ' and do not move p1, so the next inside vertex is
                                        ' measured from the last inside one.
                                        If InterCerrado(aMDT.xMin, p2.X, aMDT.xMax) = True And InterCerrado(aMDT.yMin, p2.Y, aMDT.yMax) Then
                                            ra = distPuntoPunto(p1, p2)
                                            ' A vertex within 1 unit of the previous one adds no
                                            ' point, though p1 still moves on to it.
                                            If ra > 1 Then
                                                If p1.X = 0 OrElse ra <= nPasos Then
                                                    misPuntos.Add(AuxMetePunto(nIDE, p2))
                                                Else
                                                    ' Gaps longer than nPasos are filled with points
                                                    ' every nPasos along the segment. Example with
                                                    ' nPasos = 10, p1 = (100,100), p2 = (125,100): ra =
                                                    ' 25 and dx = 10, points go at x = 110 and x = 120,
                                                    ' the remaining ra is 5, and then p2 itself is
                                                    ' added.
                                                    dx = nPasos * (p2.X - p1.X) / ra
                                                    dy = nPasos * (p2.Y - p1.Y) / ra
                                                    x = p1.X
                                                    y = p1.Y
                                                    While ra > nPasos
                                                        x = x + dx
                                                        y = y + dy
                                                        misPuntos.Add(AuxMetePunto(nIDE, New PointF(x, y)))
                                                        '
                                                        ra = System.Math.Round(distPuntoPunto(x, y, p2.X, p2.Y))
                                                        '
                                                    End While
                                                    ' p2 is added unless the last step landed within 1
                                                    ' unit of it.
                                                    If ra > 1 Then
                                                        misPuntos.Add(AuxMetePunto(nIDE, p2))
                                                    End If
                                                End If
                                            End If
                                            p1 = p2
                                        End If
                                    Next
                                End If
                            Next
                        End If
                    Next oDatos
SigoCorta:
                    ' Reached after the last row or after a cancel in step 1; the line layer file
                    ' is closed in both cases.
                    ElProyecto3D.CapaLin.FileClose()
                    ' Steps 2 and 3 run only when step 1 finished without a cancel and produced at
                    ' least one point.
                    If bCorta = False And misPuntos.Count > 0 Then
                        '
                        ventana.Aviso = "Paso 2 : Comprobación de puntos"
                        lMaxRegi = misPuntos.Count

                        ' Step 2 keeps a point only if distConPunto gives at least 1 against every
                        ' point already kept. Each candidate is compared with the whole kept list,
                        ' so the work grows with the square of the count. The first point is
                        ' always kept.
                        Dim esaColle As New ArrayList
                        lRegis = 0
                        Dim yapunto2 As punto3DconID
                        For Each elPunto In misPuntos
                            If lRegis = 0 Then
                                esaColle.Add(elPunto)
                            Else
                                Dim siMeto As Boolean = True
                                For Each yapunto2 In esaColle
                                    ra = elPunto.distConPunto(yapunto2)
                                    If ra < 1 Then
                                        siMeto = False
                                        Exit For
                                    End If
                                Next
                                If siMeto Then esaColle.Add(elPunto)
                            End If

                            lRegis = lRegis + 1
                            Application.DoEvents()
                            If ventana.CortaYa = True Then
                                bCorta = True
                                GoTo SigoCorta2
                            End If
                            ventana.Aviso = "Paso 2 de 3 (Comprobación de puntos) " & lRegis & " / " & lMaxRegi

                            lPartes = fMax(0, fMin(CInt(100 * (lRegis / lMaxRegi)), 100))
                            'enter al 5% del progreso total
                            lPartes = 5 + CInt(Math.Round(lPartes * 0.1))

                            ventana.BarraAvance = lPartes
                            ventana.BarraRotulo = lPartes.ToString() & " %"
                        Next
SigoCorta2:
                        ' Step 3 runs only when step 2 was not cancelled and left at least one
                        ' point.
                        If bCorta = False And esaColle.Count > 0 Then
                            ventana.Aviso = "Paso 3 : Carga en la base de datos"
                            lMaxRegi = esaColle.Count
                            ' Any existing contacts file is deleted first so the table is created
                            ' in a new database.
                            If buscaDir(ElProyecto3D.ArchiContactos, FileAttribute.Normal) <> "" Then
                                Kill(ElProyecto3D.ArchiContactos)
                            End If
                            If CreaAccessDB(ElProyecto3D.ArchiContactos, 97) Then

                                Dim miCnx As OleDb.OleDbConnection, sError As String
                                Dim sCnx As String
                                '
                                sCnx = ""
                                ' The connection uses the Jet 4.0 OLE DB provider pointed at the
                                ' database just created.
                                sCnx = sCnx & "Provider=Microsoft.Jet.OLEDB.4.0;"
                                sCnx = sCnx & "Data Source=" & ElProyecto3D.ArchiContactos & ";"

                                miCnx = New OleDb.OleDbConnection(sCnx)


                                Dim nomTabla As String, miCampos As String
                                nomTabla = "CONTACTOS"
                                miCampos = ""
                                ' LITO receives the contact's IDE, X and Y the rounded
                                ' coordinates, and COTA the grid value times ten, all taken from
                                ' punto3DconID.
                                miCampos = miCampos & "[LITO] short not NULL" '0
                                miCampos = miCampos & ",[X] long not NULL" '1
                                miCampos = miCampos & ",[Y] long not NULL" '2
                                miCampos = miCampos & ",[COTA] short not NULL" '3
                                If creaTabla(miCnx, nomTabla, miCampos) Then
                                    miCampos = "[LITO],[X],[Y],[COTA]"

                                    Dim miLinea As String
                                    Dim nColu As Integer
                                    lRegis = 0
                                    For Each elPunto In esaColle
                                        ' Values are joined with commas in the same order as
                                        ' miCampos, and insertaLinea receives them as one string.
                                        miLinea = elPunto.ID.ToString & "," & elPunto.x.ToString & "," & elPunto.y.ToString & "," & elPunto.z.ToString
                                        insertaLinea(miCnx, nomTabla, miCampos, miLinea)
                                        Application.DoEvents()
                                        If ventana.CortaYa = True Then
                                            bCorta = True
                                            GoTo SigoCorta3
                                        End If
                                        lRegis = lRegis + 1
                                        ventana.Aviso = "Paso 3 de 3 (Carga en la base de datos) " & lRegis & " / " & lMaxRegi
                                        lPartes = fMax(0, fMin(CInt(100 * (lRegis / lMaxRegi)), 100))
                                        ' Step 3 spans 15–100% of the bar: the last row gives 15 +
                                        ' 85 = 100.
                                        lPartes = 15 + CInt(Math.Round(lPartes * 0.85))

                                        ventana.BarraAvance = lPartes
                                        ventana.BarraRotulo = lPartes.ToString() & " %"
                                        '
                                    Next elPunto
' Reached after the last row or after a cancel during step 3. Only the first marks the project as
' changed and the step as done; after a cancel the rows inserted so far stay in the table.
SigoCorta3:
                                    If bCorta = False Then
                                        ElProyecto3D.HayCambios = True
                                        aEstado(0) = True
                                    End If
                                End If
                            End If
                        End If
                    End If
                    ' Runs whenever the progress window was opened, including after a cancel or a
                    ' failed database or table creation.
                    Me.Enabled = True
                    ventana.cerrarMe()
                    ventana = Nothing
                End If
            End If
        End If
        ' The status icon reflects aEstado(0), which becomes True only once step 3 has
        ' completed.
        If aEstado(0) = True Then
            picEstado_1.BackgroundImage = My.Resources.gear_ok
        Else
            picEstado_1.BackgroundImage = My.Resources.gear_delete
        End If
    End Function

    ''' <summary>
    ''' Builds one contact point. Coordinates are rounded to whole units, the grid cell holding them
    ''' is found through aMDT.numFila and numColu, and the cell value is multiplied by ten and
    ''' stored as an Integer, so a value of 123.47 becomes 1235. The point carries the contact's
    ''' nIDE.
    ''' </summary>
    Private Function AuxMetePunto(ByVal nIDE As Integer, ByVal p2 As PointF) As punto3DconID
        Dim xElPto As Integer, yElPto As Integer, nFila As Integer, nCol As Integer, nCota As Integer
        xElPto = Math.Round(p2.X)
        yElPto = Math.Round(p2.Y)

        nFila = aMDT.numFila(yElPto)
        nCol = aMDT.numColu(xElPto)
        nCota = aMDT.valor(nFila, nCol) * 10

        Return New punto3DconID(nIDE, xElPto, yElPto, nCota)
    End Function

    ''' <summary>
    ''' Merges the polygons from every shapefile listed in miTablaPol into a new polygon layer with
    ''' a single ID field, writes it to ArchiCuerpos, adds it to the view and redraws the map. It
    ''' needs both a target path and a layer name in txtDatos_0. The outcome is stored in aEstado(2)
    ''' and shown by its icon.
    ''' </summary>
    Private Function creaSHPCuerpos() As Boolean
        Dim miR As Boolean
        Dim miLibrero As New clsArchivo
        Dim miFichero As clsArchivo
        Dim miCuerpo As brimeTec.clsShape
        Dim miCapaLit As clsCapaShape
        Dim miCapaNue As clsCapaShape
        Dim misCampos As ArrayList, misRegis As ArrayList, misIDEs As ArrayList
        Dim miDato, lista1, losDatos As DataRow
        Dim tipoCuerpo As TipoFormas = TipoFormas.Poligonos
        Dim miQuad As clsGeoRectangulo
        Dim lista2() As Object

        Dim nIDE As Integer
        miDato = Nothing
        misCampos = New ArrayList
        misRegis = New ArrayList
        misIDEs = New ArrayList
        aEstado(2) = False
        picEstado_3.BackgroundImage = My.Resources.gear_time
        If ElProyecto3D.ArchiCuerpos <> "" And txtDatos_0.Text <> "" Then
            If miTablaPol IsNot Nothing Then
                If miTablaPol.Rows.Count > 0 Then
                    ' The output layer has one Int32 field, ID, which receives each file's IDE.
                    misCampos.Add(New clsCampo("ID", "System.Int32", 11, 0, "", False, False, ""))
                    For Each lista1 In Me.miTablaPol.Rows
                        miLibrero.NombreCompleto = lista1("Path").ToString()
                        ' Rows whose Path is not a .shp file are skipped; the extension test
                        ' ignores case.
                        If miLibrero.NombreArchivo() <> "" And miLibrero.ExtensionArchivo.ToLower() = "shp" Then
                            miCapaLit = cargaCapaDesdeArchi(101, miLibrero)
                            If miCapaLit IsNot Nothing Then
                                ' Only polygon layers whose file opens are read, and that file is
                                ' closed after its features are copied.
                                If miCapaLit.Tipo_Elemento = tipoCuerpo Then
                                    If miCapaLit.FileOpen Then
                                        For Each miQuad In miCapaLit.Enumera
                                            ' Features are addressed by IDE minus one, as in
                                            ' creaBDContactos.
                                            miCuerpo = miCapaLit.ItemShape(miQuad.IDE - 1)
                                            miDato = miCapaLit.devuelveFila(miQuad.IDE - 1, miCuerpo)
                                            ' The feature's own ID comes from the layer's ID
                                            ' field, or from the feature IDE when there is no row
                                            ' or no such field. It only decides whether the
                                            ' feature is used, since it is then replaced by the
                                            ' grid row's IDE.
                                            If miDato Is Nothing Or miCapaLit.TablaCapa.campoID = "" Then
                                                nIDE = miQuad.IDE
                                            Else
                                                nIDE = miDato(miCapaLit.TablaCapa.campoID)
                                            End If
                                            If Not (miCuerpo Is Nothing) Then
                                                If nIDE > 0 Then
                                                    '
                                                    losDatos = lista1
                                                    ' Every polygon from one file gets that file's IDE,
                                                    ' and a missing or zero IDE drops all the polygons
                                                    ' of the file.
                                                    If TypeOf losDatos("IDE") Is DBNull Then
                                                        nIDE = 0
                                                    Else
                                                        nIDE = CInt(losDatos("IDE"))
                                                    End If
                                                    If nIDE > 0 Then
                                                        ' misRegis and misIDEs grow in step, so each cloned
                                                        ' shape lines up with its one-element ID array.
                                                        misRegis.Add(miCuerpo.clonaClase)
                                                        ReDim lista2(0)
                                                        lista2(0) = nIDE
                                                        misIDEs.Add(lista2)
                                                        lista2 = Nothing
                                                    End If
                                                End If
                                            End If
                                        Next
                                        miCapaLit.FileClose()
                                    End If
                                End If
                            End If
                        End If
                    Next
                    If misRegis.Count > 0 Then

                        ' The layer is built from the collected shapes under the name typed in
                        ' txtDatos_0. Success needs a non-empty name, a written file and the view
                        ' accepting the layer.
                        miCapaNue = creaCapaShape(tipoCuerpo, txtDatos_0.Text, misCampos, misRegis, misIDEs)
                        If miCapaNue IsNot Nothing Then
                            If miCapaNue.Nombre <> "" Then
                                If miCapaNue.ficheroCapaEscribe(New clsArchivo(ElProyecto3D.ArchiCuerpos, "", "", "")) Then
                                    If _miVista.AddCapa(miCapaNue.Tipo_Capa, miCapaNue.Archivo, miCapaNue) Then
                                        _miVista.actualizaMapa(miCapaNue)
                                        aEstado(2) = True
                                    End If
                                End If
                            End If
                        End If
                    End If
                End If
            End If
        End If
        If aEstado(2) = True Then
            picEstado_3.BackgroundImage = My.Resources.gear_ok
        Else
            picEstado_3.BackgroundImage = My.Resources.gear_delete
        End If
    End Function

    ''' <summary>
    ''' Creates the three tables and binds the first two to the grids. The line and body tables are
    ''' named after the grids' Tags, which is what lets SetDataBinding find them as data members, so
    ''' the Tags must be set before this runs. miTablaPuntos is created but not added to the DataSet
    ''' or bound.
    ''' </summary>
    Private Sub crearDataSet()
        Dim miDts As DataSet
        Dim miColumna As DataColumn
        miDts = New DataSet("MiDataSet")
        '
        miTablaLin = New DataTable(ctlDataGrid_1.Tag.ToString)
        miColumna = New DataColumn("Recno", GetType(System.Int32))
        miTablaLin.Columns.Add(miColumna)
        miColumna = Nothing
        miColumna = New DataColumn("Largo", GetType(System.Int32))
        miTablaLin.Columns.Add(miColumna)
        miColumna = Nothing
        miColumna = New DataColumn("IDE", GetType(System.Int32))
        miTablaLin.Columns.Add(miColumna)
        miColumna = Nothing
        '
        miTablaPol = New DataTable(ctlDataGrid_2.Tag.ToString)
        miColumna = New DataColumn("Nombre", GetType(System.String))
        miTablaPol.Columns.Add(miColumna)
        miColumna = Nothing
        miColumna = New DataColumn("IDE", GetType(System.Int32))
        miTablaPol.Columns.Add(miColumna)
        miColumna = Nothing
        miColumna = New DataColumn("Path", GetType(System.String))
        miTablaPol.Columns.Add(miColumna)
        miColumna = Nothing
        '
        miTablaPuntos = New DataTable("PuntosLito")
        miColumna = New DataColumn("LITO", GetType(System.Int32))
        miTablaPuntos.Columns.Add(miColumna)
        miColumna = Nothing
        miColumna = New DataColumn("ORDEN", GetType(System.Int32))
        miTablaPuntos.Columns.Add(miColumna)
        miColumna = Nothing
        miColumna = New DataColumn("X", GetType(System.Int32))
        miTablaPuntos.Columns.Add(miColumna)
        miColumna = Nothing
        miColumna = New DataColumn("Y", GetType(System.Int32))
        miTablaPuntos.Columns.Add(miColumna)
        miColumna = Nothing
        miColumna = New DataColumn("COTA", GetType(System.Int32))
        miTablaPuntos.Columns.Add(miColumna)
        miColumna = Nothing


        miDts.Tables.Add(miTablaLin)
        miDts.Tables.Add(miTablaPol)
        '
        ctlDataGrid_1.SetDataBinding(miDts, ctlDataGrid_1.Tag.ToString)

        ctlDataGrid_2.SetDataBinding(miDts, ctlDataGrid_2.Tag.ToString)
        miDts = Nothing
        '
    End Sub

    ''' <summary>
    ''' Returns True only when every prerequisite for the later tabs is in place: layers, rectangle,
    ''' grid, list entries, profiles and both output files existing on disk. It also enables each
    ''' button from its own narrower condition, and shows TabPage3 and TabPage4 only when the result
    ''' is True.
    ''' </summary>
    Public Function DaButi() As Boolean
        Dim miR As Boolean = True
        If (_miVista.Count > 0 AndAlso ElProyecto3D.CapaLin Is Nothing = False AndAlso ElProyecto3D.CapaPoli Is Nothing = False AndAlso ElProyecto3D.miRect Is Nothing = False AndAlso aMDT Is Nothing = False AndAlso Me.Lista_1.Items.Count > 0 AndAlso ElProyecto3D.misPerfiles Is Nothing = False AndAlso ElProyecto3D.misPerfiles.Count > 0 AndAlso ElProyecto3D.ArchiContactos <> "" AndAlso buscaDir(ElProyecto3D.ArchiContactos, FileAttribute.Normal) <> "" AndAlso ElProyecto3D.ArchiCuerpos <> "" AndAlso buscaDir(ElProyecto3D.ArchiCuerpos, FileAttribute.Normal) <> "") = False Then
            miR = False
        End If
        Button2.Enabled = (Not ElProyecto3D.ArchiContactos = "")
        Button4.Enabled = (Not ElProyecto3D.CapaLin Is Nothing)
        Button5.Enabled = (Not Me.miTablaLin Is Nothing AndAlso Me.miTablaLin.Rows.Count > 0)
        Button6.Enabled = (Me.Lista_1.Items.Count > 0)
        Button8.Enabled = (aLitos.Count > 0 AndAlso Me.misMallas.Count > 0)
        Button10.Enabled = (Not aMDT Is Nothing)
        Button11.Enabled = (Not ElProyecto3D.ArchiCuerpos = "" AndAlso buscaDir(ElProyecto3D.ArchiCuerpos, FileAttribute.Normal) <> "")
        Button12.Enabled = Not Me.miTablaPol Is Nothing AndAlso Me.miTablaPol.Rows.Count > 0
        Button13.Enabled = Not Me.misMallas Is Nothing AndAlso misMallas.Count > 0 And misRaster.Count > 0
        If miR = True Then
            ' IndexOf guards against adding a page twice when DaButi is called repeatedly.
            If TabControl1.TabPages.IndexOf(TabPage3) < 0 Then
                TabControl1.TabPages.Add(TabPage3)
            End If
            If TabControl1.TabPages.IndexOf(TabPage4) < 0 Then
                TabControl1.TabPages.Add(TabPage4)
            End If
        Else
            TabControl1.TabPages.Remove(TabPage3)
            TabControl1.TabPages.Remove(TabPage4)
        End If
        Return miR
    End Function

    ''' <summary>
    ''' Prepares the form. It fills the line and polygon combos from the view's shape layers,
    ''' selecting the first entry of each, sets the grid Tags before crearDataSet reads them, styles
    ''' both grids, resets all three step flags and loads the project data.
    ''' </summary>
    Private Sub iniFormu()
        cmbDatos_1.Items.Clear()
        cmbDatos_2.Items.Clear()
        Dim miCapa As clsCapa
        Dim esaCapa As clsCapaShape
        For Each miCapa In _miVista.Enumera
            If TypeOf miCapa Is clsCapaShape Then
                esaCapa = miCapa
                If esaCapa.Tipo_Elemento = TipoFormas.Lineas Then
                    cmbDatos_1.Items.Add(New vTipoDuploObjeto(esaCapa, esaCapa.Nombre))
                End If
                If esaCapa.Tipo_Elemento = TipoFormas.Poligonos Then
                    cmbDatos_2.Items.Add(New vTipoDuploObjeto(esaCapa, esaCapa.Nombre))
                End If
            End If
        Next
        If cmbDatos_1.Items.Count > 0 Then
            cmbDatos_1.SelectedIndex = 0
        End If
        If cmbDatos_2.Items.Count > 0 Then
            cmbDatos_2.SelectedIndex = 0
        End If
        ComboBox_1.Items.Clear()
        ComboBox_1.Items.Add("Capa de contactos a puntos en BD")
        ComboBox_1.Items.Add("Perfiles SHP a ristra de sondeos en BD")
        ComboBox_1.Items.Add("Generar capa única de cuerpos")
        ComboBox_1.SelectedIndex = 0
        ctlDataGrid_1.Tag = "Polilineas"
        ctlDataGrid_2.Tag = "Cuerpos"
        crearDataSet()
        agregarEstiloDataGrid(ctlDataGrid_1)
        agregarEstiloDataGrid(ctlDataGrid_2)
        aEstado(0) = False
        aEstado(1) = False
        aEstado(2) = False
        txtDatos_0.Text = "Delimitación de cuerpos"
        ' The project rectangle starts as the view's maximum extent before cargaDatosPro3D runs.
        ElProyecto3D.miRect = _miVista.GetRecuadroMapa(TipoRecuadroVista.Maximo)
        cargaDatosPro3D()
        ' Cleared last so the setup itself does not count as a change.
        ElProyecto3D.HayCambios = False

    End Sub

    ''' <summary>
    ''' Adds a clicked line feature to miTablaLin, but only on tab 1, in RECORDOnuevo mode and when
    ''' the feature belongs to CapaLin. Returns True only when a row was added; the lock checkbox or
    ''' an existing row with the same Recno prevents it.
    ''' </summary>
    Public Function meteDato(ByVal esaCapa As clsCapaShape, ByVal miLista As DataRow) As Boolean
        If TabControl1.SelectedIndex = 1 And nOperacion = PendienteOperacion.RECORDOnuevo And esaCapa Is Nothing = False AndAlso ElProyecto3D.CapaLin Is Nothing = False AndAlso esaCapa Is ElProyecto3D.CapaLin() Then
            Dim bRta As Boolean = (True And chkCandado_1.Checked = False)
            Dim oDatos As DataRow, nFila As Integer = 0
            For Each oDatos In Me.miTablaLin.Rows
                ' nFila counts up to the matching row, so after the loop it is that row's index,
                ' or the row count when nothing matched.
                If CInt(oDatos("Recno")) = CInt(miLista("__RECNO__")) Then
                    bRta = False
                    Exit For
                End If
                nFila = nFila + 1
            Next
            If bRta = True Then
                '
                nFila = Me.miTablaLin.Rows.Count

                ctlDataGrid_1.AllowNew = True
                oDatos = miTablaLin.NewRow()
                ' IDE is left empty; creaBDContactos treats an empty IDE as 0 and skips the row
                ' until the user fills it in.
                oDatos("Recno") = miLista("__RECNO__")
                oDatos("Largo") = miLista("__LONGITUD__")
                Me.miTablaLin.Rows.Add(oDatos)
                oDatos = Nothing
                ctlDataGrid_1.AllowNew = False
            End If
            ' The grid selection moves to the found or new row when that index is within the
            ' grid's rows.
            If InterCerrado(0, nFila, ctlDataGrid_1.Filas - 1) = True Then
                If nFila <> ctlDataGrid_1.CurrentRowIndex Then
                    ctlDataGrid_1.UnSelect(ctlDataGrid_1.CurrentRowIndex)
                    ctlDataGrid_1.CurrentRowIndex = nFila
                End If
                ctlDataGrid_1.Select(ctlDataGrid_1.CurrentRowIndex)
            End If
            Me.DaButi()
            Return bRta
        End If
        Return False
    End Function

    ''' <summary>
    ''' Removes the grid's selected row from miTablaLin when the index is valid, reselects the
    ''' current row if any rows remain, and refreshes the button states.
    ''' </summary>
    Private Function quitaDato() As Boolean
        Dim nFila As Integer
        If Me.miTablaLin.Rows.Count > 0 Then
            nFila = ctlDataGrid_1.FilaSel
            If InterCerrado(0, nFila, ctlDataGrid_1.Filas - 1) = True Then
                miTablaLin.Rows.RemoveAt(nFila)
                If Me.miTablaLin.Rows.Count > 0 Then
                    ctlDataGrid_1.Select(ctlDataGrid_1.CurrentRowIndex)
                End If
            End If
        End If
        Me.DaButi()
    End Function

    ''' <summary>
    ''' Reads the grid data for the project rectangle into aMDT with the wait cursor shown, and
    ''' shows the rectangle bounds in Label5. The view's study rectangle is set only if the read
    ''' returns a grid. Nothing is read without layers or a rectangle, but DaButi runs either way.
    ''' </summary>
    Private Sub Button1_Click(sender As Object, e As EventArgs) Handles Button1.Click
        Dim Ultmo As System.Windows.Forms.Cursor
        Ultmo = System.Windows.Forms.Cursor.Current
        If _miVista.Count > 0 AndAlso (Not ElProyecto3D.miRect Is Nothing) Then
            Dim miRecu As New clsGeoRectangulo
            System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.WaitCursor
            '
            Label5.Text = "Min: " & Format((ElProyecto3D.miRect.xMin), "###,###") & " - " & Format((ElProyecto3D.miRect.yMin), "#,###,###") & vbCrLf & "Max: " & Format((ElProyecto3D.miRect.xMax), "###,###") & " - " & Format((ElProyecto3D.miRect.yMax), "#,###,###")
            '
            aMDT = lecturaDatosBinaria(eseMDT, ElProyecto3D.miRect, 0, 0)
            '
            If Not aMDT Is Nothing Then
                _miVista.RecuadroEstudio = ElProyecto3D.miRect
            End If
            System.Windows.Forms.Cursor.Current = Ultmo
        End If
        DaButi()
    End Sub


    Private Sub Button2_Click(sender As Object, e As EventArgs) Handles Button2.Click
        ' RECORDOnuevo selects the contacts build; any other mode builds the bodies layer.
        If nOperacion = PendienteOperacion.RECORDOnuevo Then
            creaBDContactos()
        Else
            creaSHPCuerpos()
        End If
        DaButi()
    End Sub


    ''' <summary>
    ''' Hides GroupBox3 and enables GroupBox4 and GroupBox7.
    ''' </summary>
    Private Sub Button3_Click(sender As Object, e As EventArgs) Handles Button3.Click
        GroupBox3.Visible = False
        GroupBox4.Enabled = True
        GroupBox7.Enabled = True
    End Sub

End Class
