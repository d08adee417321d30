' Builds one of several fixed map projects chosen by a preset number. It registers the project
' item, then creates one view with a preset extent and stacks shape layers onto it. Each layer
' gets a name, geometry type, visibility, optional attribute field and a legend of one or more
' symbols before it goes into the view's AddCapa. The external connection object carries shared
' state both ways: some presets write its name and identifier and read them back to name the view
' or select a feature, while presets 104 and 105 take their extent, layer files and marked points
' from it. Each branch ends by registering its view as a project item.
Imports funGene
Imports funGene.funConstGlobales
Imports funGene.funDeclara
Imports braraZo

Imports funGDI
Imports funGDI.funGDI
Imports funGDI.clsPaletas

Imports funCapas

Partial Public Module brimeTec

    ''' <summary>
    ''' Returns True when nnn is one of the handled presets (102, 103, 104, 105, 111) and False
    ''' otherwise. The results of the individual AddCapa and nuevoItem calls are stored in vale but
    ''' do not affect the returned value.
    ''' </summary>
    Public Function nuevoProyectoPerso(ByVal eseProyecto As clsProyectoMisSapos, ByVal nnn As Integer) As Boolean
        Dim i As Integer

        Dim fichero As clsArchivo

        Dim nombre As String

        Dim capa As clsCapaShape
        Dim vista As clsVista
        Dim capaTema As vCapaTema
        Dim cnxExterna As clsConexionExterna

        Dim listaDeCampos As ArrayList
        Dim ListaDeSimbolos As ArrayList

        Dim numSimbolo As Integer
        Dim simbolo As clsSimbolo
        Dim vale As Boolean
        Dim punto As clsShapePunto
        ' The connection object is held by reference, so the ext_Nombre and ext_IDE values
        ' assigned in the branches below are written back to the project's own connection.
        cnxExterna = eseProyecto.ConexionExterna
        numSimbolo = 0
        ' Registers the project itself as the first item, before any view exists. This and
        ' DocumentoActivo run even for an unknown preset, so a False return still leaves this item
        ' in the project.
        vale = eseProyecto.nuevoItem(eseProyecto, "Proyecto personalizado", True, New clsGeoRectangulo()) IsNot Nothing
        eseProyecto.DocumentoActivo = 1

        ' Each Case builds exactly one view and registers it at the end of the branch. Cases 104
        ' and 105 share one branch and differ only in the name and legend of the per-sheet line
        ' layers.
        Select Case nnn
            'Proyecto con acuíferos

            Case 102
                eseProyecto.Nombre = "Selección de Vista por acuífero"
                cnxExterna.ext_Nombre = "CREVILLENTE"
                cnxExterna.ext_IDE = 155

                ' The view rectangle is the preset bounds widened on every side by
                ' clsVista.nMargenVista: the margin is subtracted from both minimum coordinates
                ' and added to both maximums.
                vista = New clsVista(eseProyecto, 0, 676075 - clsVista.nMargenVista, 4235820 - clsVista.nMargenVista, _
                                                     691733 + clsVista.nMargenVista, 4246554 + clsVista.nMargenVista)
                vista.Nombre = cnxExterna.ext_Nombre

                capa = New clsCapaShape()
                nombre = eseProyecto.DirProyecto & "Capas\ali_perm.shp"
                fichero = New clsArchivo(nombre)
                capa.Nombre = "Permeabilidades"
                capa.Tipo_Elemento = TipoFormas.Poligonos
                capa.Visible = True
                ' CAMPO names the attribute field that the legend below is keyed on. The five
                ' symbols are numbered 0 to 4 in the order they are added, from MUY BAJA to MUY
                ' ALTA.
                capa.CAMPO = "PERME"

                capa.LeyendaVisible = True

                ListaDeSimbolos = New ArrayList
                numSimbolo = 0
                ' Each symbol is created, appended to the legend list and then released, so the
                ' same variable can be reused for the next class. numSimbolo is incremented
                ' between the calls to give consecutive numbers.
                simbolo = New clsSimbolo(numSimbolo, "MUY BAJA", 0, Color.FromArgb(160, 192, 0, 0).ToArgb, 1, False, -16777216, -1) : ListaDeSimbolos.Add(simbolo) : simbolo = Nothing
                numSimbolo += 1
                simbolo = New clsSimbolo(numSimbolo, "BAJA", 0, Color.FromArgb(160, 255, 192, 192).ToArgb, 1, False, -16777216, -1) : ListaDeSimbolos.Add(simbolo) : simbolo = Nothing
                numSimbolo += 1
                simbolo = New clsSimbolo(numSimbolo, "MEDIA", 0, Color.FromArgb(160, 255, 255, 192).ToArgb, 1, False, -16777216, -1) : ListaDeSimbolos.Add(simbolo) : simbolo = Nothing
                numSimbolo += 1
                simbolo = New clsSimbolo(numSimbolo, "ALTA", 0, Color.FromArgb(160, 192, 255, 192).ToArgb, 1, False, -16777216, -1) : ListaDeSimbolos.Add(simbolo) : simbolo = Nothing
                numSimbolo += 1
                simbolo = New clsSimbolo(numSimbolo, "MUY ALTA", 0, Color.FromArgb(160, 0, 192, 0).ToArgb, 1, False, -16777216, -1) : ListaDeSimbolos.Add(simbolo) : simbolo = Nothing
                ' The finished symbol list is handed to the layer as its legend. The local
                ' reference is then cleared so the next layer starts from a fresh list.
                capa.MiLeyenda = ListaDeSimbolos
                ListaDeSimbolos = Nothing
                ' Layers are added in the order they should stack in the view: permeabilities
                ' first, then the aquifer limits, urban cores, rivers and lakes.
                vale = vista.AddCapa(TipoCapa.tipoShape, fichero, capa)
                capa = Nothing

                capa = New clsCapaShape()
                nombre = eseProyecto.DirProyecto & "Capas\ali_acui.shp"
                fichero = New clsArchivo(nombre)
                capa.Nombre = "Límite de acuíferos"
                capa.Tipo_Elemento = TipoFormas.Poligonos
                capa.Visible = True
                ' An empty CAMPO leaves the layer without a classifying field, which matches its
                ' single-symbol legend.
                capa.CAMPO = ""
                ListaDeSimbolos = New ArrayList
                numSimbolo = 0
                simbolo = New clsSimbolo(numSimbolo, "", 1, Color.FromArgb(122, 0, 192, 0).ToArgb(), 5, True, Color.FromArgb(122, 80, 80, 144).ToArgb) : ListaDeSimbolos.Add(simbolo) : simbolo = Nothing
                capa.MiLeyenda = ListaDeSimbolos
                ListaDeSimbolos = Nothing
                ' All features are deselected before selecting the one whose identifier was stored
                ' in ext_IDE above. Afterwards that feature is the only one selected on the layer.
                capa.selectTodo(False)
                capa.selItem(cnxExterna.ext_IDE, "", True)

                vale = vista.AddCapa(TipoCapa.tipoShape, fichero, capa)
                capa = Nothing
                ' Read straight after the aquifer-limit layer is added, the layer count points at
                ' that layer, so it becomes the active one. Layers added later do not change it.
                vista.NumeroCapaActiva = vista.Count

                capa = New clsCapaShape()
                nombre = eseProyecto.DirProyecto & "Capas\ali_nucl.shp"
                fichero = New clsArchivo(nombre)
                capa.Nombre = "Núcleos urbanos"
                capa.Tipo_Elemento = TipoFormas.Poligonos
                capa.Visible = True

                ListaDeSimbolos = New ArrayList
                numSimbolo = 0
                simbolo = New clsSimbolo(numSimbolo, "", 7, Color.FromArgb(255, 255, 192, 128).ToArgb, 1, True, Color.FromArgb(255, 128, 0, 0).ToArgb, Color.FromArgb(96, 255, 255, 255).ToArgb) : ListaDeSimbolos.Add(simbolo) : simbolo = Nothing
                capa.MiLeyenda = ListaDeSimbolos
                ListaDeSimbolos = Nothing
                vale = vista.AddCapa(TipoCapa.tipoShape, fichero, capa)
                capa = Nothing

                capa = New clsCapaShape()
                nombre = eseProyecto.DirProyecto & "Capas\RIOS_MDT.shp"
                fichero = New clsArchivo(nombre)
                capa.Nombre = "Ríos"
                capa.Tipo_Elemento = TipoFormas.Lineas
                capa.Visible = True

                ListaDeSimbolos = New ArrayList
                numSimbolo = 0
                simbolo = New clsSimbolo(numSimbolo, "", 0, Color.FromArgb(255, 0, 0, 192).ToArgb, 1, False, -16777216, -1) : ListaDeSimbolos.Add(simbolo) : simbolo = Nothing
                capa.MiLeyenda = ListaDeSimbolos
                ListaDeSimbolos = Nothing
                vale = vista.AddCapa(TipoCapa.tipoShape, fichero, capa)
                capa = Nothing

                capa = New clsCapaShape()
                nombre = eseProyecto.DirProyecto & "Capas\lagos.shp"
                fichero = New clsArchivo(nombre)
                capa.Nombre = "Lagos y embalses"
                capa.Tipo_Elemento = TipoFormas.Poligonos
                capa.Visible = True

                ListaDeSimbolos = New ArrayList
                numSimbolo = 0
                simbolo = New clsSimbolo(numSimbolo, "", 0, Color.FromArgb(255, 0, 0, 192).ToArgb, 1, False, -16777216, -1) : ListaDeSimbolos.Add(simbolo) : simbolo = Nothing
                capa.MiLeyenda = ListaDeSimbolos
                ListaDeSimbolos = Nothing
                vale = vista.AddCapa(TipoCapa.tipoShape, fichero, capa)
                capa = Nothing


                ' Registers the finished view under the connection name set at the start of this
                ' branch. The local reference is then released.
                vale = eseProyecto.nuevoItem(vista, cnxExterna.ext_Nombre, True, New clsGeoRectangulo()) IsNot Nothing
                vista = Nothing

            Case 103
                eseProyecto.Nombre = "Análisis de presas en Elmevio"
                cnxExterna.ext_Nombre = "Río Girona-Ebo"
                cnxExterna.ext_IDE = 5

                vista = New clsVista(eseProyecto, 0, 736300 - clsVista.nMargenVista, 4294500 - clsVista.nMargenVista, _
                                     763000 + clsVista.nMargenVista, 4306500 + clsVista.nMargenVista)
                vista.Nombre = "Presas seleccionadas"

                capa = New clsCapaShape()
                nombre = eseProyecto.DirProyecto & "CapasPresas\bcn_050.shp"
                fichero = New clsArchivo(nombre)
                capa.Tipo_Elemento = TipoFormas.Lineas
                capa.Visible = True
                capa.CAMPO = "LAYER"
                capa.Nombre = "Bcn 1:50.000"
                ' Limits this layer by the value 200000 in EscalaMaxima. The legend comes from a
                ' helper that builds the symbol list for this kind of layer.
                capa.EscalaMaxima = 200000
                capa.MiLeyenda = nuevoProyectoPerso_bcn50()
                vale = vista.AddCapa(TipoCapa.tipoShape, fichero, capa)
                capa = Nothing

                capa = New clsCapaShape()
                nombre = eseProyecto.DirProyecto & "CapasPresas\ali_cuen.shp"
                fichero = New clsArchivo(nombre)
                capa.Nombre = "Cuencas"
                capa.Tipo_Elemento = TipoFormas.Poligonos
                capa.Visible = True
                capa.CAMPO = ""
                ListaDeSimbolos = New ArrayList
                numSimbolo = 0
                simbolo = New clsSimbolo(numSimbolo, "", 1, Color.White.ToArgb(), 3, True, Color.FromArgb(255, 255, 128, 128).ToArgb) : ListaDeSimbolos.Add(simbolo) : simbolo = Nothing
                capa.MiLeyenda = ListaDeSimbolos
                ListaDeSimbolos = Nothing
                vale = vista.AddCapa(TipoCapa.tipoShape, fichero, capa)
                capa = Nothing
                ' Same pattern as preset 102: the basin layer becomes the active layer because the
                ' count is read right after it is added.
                vista.NumeroCapaActiva = vista.Count

                capa = New clsCapaShape()
                nombre = eseProyecto.DirProyecto & "CapasPresas\RIOS_MDT.shp"
                fichero = New clsArchivo(nombre)
                capa.Nombre = "Ríos MDT"
                capa.Tipo_Elemento = TipoFormas.Lineas
                capa.Visible = True

                capa.EscalaMaxima = 200000
                ListaDeSimbolos = New ArrayList
                numSimbolo = 0
                simbolo = New clsSimbolo(numSimbolo, "", 0, Color.FromArgb(255, 0, 0, 192).ToArgb, 1, False, -16777216, -1) : ListaDeSimbolos.Add(simbolo) : simbolo = Nothing
                capa.MiLeyenda = ListaDeSimbolos
                ListaDeSimbolos = Nothing
                vale = vista.AddCapa(TipoCapa.tipoShape, fichero, capa)
                capa = Nothing

                capa = New clsCapaShape()
                nombre = eseProyecto.DirProyecto & "CapasPresas\ALI_H10M.shp"
                fichero = New clsArchivo(nombre)
                capa.Nombre = "Hojas 1:10.000"
                capa.Tipo_Elemento = TipoFormas.Poligonos
                capa.Visible = True
                ListaDeSimbolos = New ArrayList
                numSimbolo = 0
                simbolo = New clsSimbolo(numSimbolo, "", 1, Color.FromArgb(255, 192, 0, 0).ToArgb, 1, True, Color.FromArgb(255, 192, 0, 0).ToArgb) : ListaDeSimbolos.Add(simbolo) : simbolo = Nothing
                capa.MiLeyenda = ListaDeSimbolos
                ListaDeSimbolos = Nothing
                vale = vista.AddCapa(TipoCapa.tipoShape, fichero, capa)
                capa = Nothing

                capa = New clsCapaShape()
                nombre = eseProyecto.DirProyecto & "CapasPresas\ali_h25m.shp"
                fichero = New clsArchivo(nombre)
                capa.Nombre = "Hojas 1:25.000"
                capa.Tipo_Elemento = TipoFormas.Poligonos
                capa.Visible = True
                ListaDeSimbolos = New ArrayList
                numSimbolo = 0
                simbolo = New clsSimbolo(numSimbolo, "", 1, Color.FromArgb(255, 0, 192, 0).ToArgb, 2, True, Color.FromArgb(255, 0, 192, 0).ToArgb) : ListaDeSimbolos.Add(simbolo) : simbolo = Nothing
                capa.MiLeyenda = ListaDeSimbolos
                ListaDeSimbolos = Nothing
                vale = vista.AddCapa(TipoCapa.tipoShape, fichero, capa)
                capa = Nothing

                vale = eseProyecto.nuevoItem(vista, "Presas seleccionadas", True, New clsGeoRectangulo()) IsNot Nothing
                vista = Nothing

            Case 104, 105
                '1- Creamos el proyecto
                '2- Se crean las vistas necesarias
                '3 - Se añaden las capas que vienen en la conexion externa a cada vista
                eseProyecto.Nombre = "Pepote"
                ' The view extent is taken as-is from the connection's bounds, converted to
                ' Single. No margin is applied here, unlike the fixed presets.
                vista = New clsVista(eseProyecto, 0, CSng(cnxExterna.ext_xMin), CSng(cnxExterna.ext_yMin), CSng(cnxExterna.ext_xMax), CSng(cnxExterna.ext_yMax))
                vista.Nombre = cnxExterna.ext_Nombre


                ' Theme layers listed on the connection are added from their path and name alone,
                ' without a preconfigured layer object, so no name or legend is set for them here.
                If cnxExterna.ext_ListaTema IsNot Nothing Then
                    For Each capaTema In cnxExterna.ext_ListaTema
                        fichero = New clsArchivo(capaTema.PathCapa, capaTema.NombreCapa)
                        vista.AddCapa(TipoCapa.tipoShape, fichero)
                    Next capaTema
                End If
                If cnxExterna.ext_Lista IsNot Nothing Then

                    ' Each string in ext_Lista is treated as a file path. Every file becomes its
                    ' own line layer classified by the LAYER field, named after the file with a
                    ' sheet prefix.
                    For Each cadena As String In cnxExterna.ext_Lista
                        capa = New clsCapaShape
                        fichero = New clsArchivo(cadena)
                        capa.Tipo_Elemento = TipoFormas.Lineas
                        capa.Visible = True
                        capa.CAMPO = "LAYER"
                        ' The preset number picks the scale-specific name prefix and legend
                        ' builder: 104 uses the 1:10.000 pair and 105 the 1:25.000 pair.
                        If nnn = 104 Then
                            capa.Nombre = "Bcn 1:10.000 hoja " & fichero.NombreArchivo
                            capa.MiLeyenda = nuevoProyectoPerso_bcn10()
                        Else
                            capa.Nombre = "Bcn 1:25.000 hoja " & fichero.NombreArchivo
                            capa.MiLeyenda = nuevoProyectoPerso_bcn25()
                        End If
                        vale = vista.AddCapa(TipoCapa.tipoShape, fichero, capa)
                        capa = Nothing
                    Next
                End If

                ' The aquifer boundary is added after the connection-supplied layers, so it draws
                ' above them.
                capa = New clsCapaShape()
                nombre = eseProyecto.DirProyecto & "Capas\ali_acui.shp"
                fichero = New clsArchivo(nombre)
                capa.Nombre = "Límite de acuíferos"
                capa.Tipo_Elemento = TipoFormas.Poligonos
                capa.Visible = True
                capa.CAMPO = ""
                ListaDeSimbolos = New ArrayList
                numSimbolo = 0
                simbolo = New clsSimbolo(numSimbolo, "", 1, Color.FromArgb(122, 0, 192, 0).ToArgb(), 3, True, Color.FromArgb(122, 80, 80, 144).ToArgb) : ListaDeSimbolos.Add(simbolo) : simbolo = Nothing
                capa.MiLeyenda = ListaDeSimbolos
                ListaDeSimbolos = Nothing
                vale = vista.AddCapa(TipoCapa.tipoShape, fichero, capa)
                capa = Nothing



                ' The point array is read from index 1, so index 0 is ignored. A bound of 0 means
                ' no marked points, and then no point layer is created.
                If UBound(cnxExterna.ext_ListaPuntos) > 0 Then
                    'hay alguna posición marcada dentro de la cónexión externa
                    listaDeCampos = New ArrayList
                    ' The point layer gets a single integer attribute field, ID, created together
                    ' with the layer in the constructor.
                    listaDeCampos.Add(New clsCampo("ID", "System.Int32", 11))
                    capa = New clsCapaShape("Puntos de agua", TipoFormas.Puntos, listaDeCampos)
                    capa.Visible = True



                    ListaDeSimbolos = New ArrayList
                    numSimbolo = 0
                    ' The symbol takes its fifth argument from the connection's ext_TamPuntos
                    ' rather than a fixed number, so the caller controls that setting for the
                    ' marked points.
                    simbolo = New clsSimbolo(numSimbolo, "", 0, Color.FromArgb(255, 0, 0, 192).ToArgb, cnxExterna.ext_TamPuntos, False, Color.FromArgb(255, 0, 0, 255).ToArgb) : ListaDeSimbolos.Add(simbolo) : simbolo = Nothing
                    capa.MiLeyenda = ListaDeSimbolos
                    ListaDeSimbolos = Nothing

                    ' Edit mode is switched on before the loop, ahead of the Add calls that insert
                    ' the points.
                    capa.ModoEdicion = True

                    For i = 1 To UBound(cnxExterna.ext_ListaPuntos)
                        punto = New clsShapePunto(cnxExterna.ext_ListaPuntos(i).X, cnxExterna.ext_ListaPuntos(i).Y)
                        ' The value array has one slot to match the single ID field. Before the
                        ' first Add, Count is 0, so the first point gets ID 1, the second ID 2,
                        ' and so on.
                        Dim vals(0) As Object
                        vals(0) = capa.Count + 1
                        capa.Add(punto, vals)
                    Next i
                    ' Widens the layer's bounds by the value 1000 after all points are added, so
                    ' the extent covers every inserted point.
                    capa.BND.ExtentPlus(1000)
                    ' The layer is written to a new shapefile in the TEMP folder, named with a
                    ' yyyyMMdd_HHmmss timestamp. Two runs within the same second would produce the
                    ' same file name.
                    fichero = New clsArchivo(System.Environment.GetEnvironmentVariable("TEMP") & "\Temporal_" & Format(Now, "yyyyMMdd_HHmmss") & ".shp", "", "", "")
                    ' Only when writing succeeds is the layer tied to the written file. Its name,
                    ' description, filter and current time are copied onto the file record, and
                    ' the attribute table is pointed at the .dbf beside it.
                    If capa.ficheroCapaEscribe(fichero) Then
                        fichero.Nombre = capa.Nombre
                        fichero.Descripcion = capa.Descripcion
                        fichero.Filtro = capa.Filtro
                        fichero.Fecha = Now()
                        capa.Archivo = fichero
                        capa.TablaCapa.Archivo = New clsArchivo(fichero.NombreSinExtension & ".dbf", "", "", "")
                        capa.HayTabla = True
                    End If
                    ' With a table on disk, the layer is added from its file. Otherwise the
                    ' in-memory layer object is added directly to the view.
                    If capa.HayTabla Then
                        vale = vista.AddCapa(capa.Tipo_Capa, capa.Archivo, capa)
                    Else
                        vale = vista.Add(capa)
                    End If
                    capa = Nothing
                End If


                ' The view is registered under the name supplied by the connection, which this
                ' branch reads but does not set.
                vale = eseProyecto.nuevoItem(vista, cnxExterna.ext_Nombre, True, New clsGeoRectangulo()) IsNot Nothing
                vista = Nothing

            Case 111
                eseProyecto.Nombre = "Acaro"
                cnxExterna.ext_Nombre = "Acuíferos de Elmevio"
                ' Same widening by nMargenVista as the other fixed presets, but covering a larger
                ' preset rectangle.
                vista = New clsVista(eseProyecto, 0, 665000 - clsVista.nMargenVista, 4190000 - clsVista.nMargenVista, _
                                     785000 + clsVista.nMargenVista, 4310000 + clsVista.nMargenVista)

                vista.Nombre = cnxExterna.ext_Nombre

                capa = New clsCapaShape()
                nombre = eseProyecto.DirProyecto & "CapasPresas\bcn_050.shp"
                fichero = New clsArchivo(nombre)
                capa.Tipo_Elemento = TipoFormas.Lineas
                capa.Visible = True
                capa.CAMPO = "LAYER"
                capa.Nombre = "Bcn 1:50.000"
                capa.EscalaMaxima = 200000
                ' This layer reuses the same 1:50.000 line file, field, scale limit and legend
                ' helper as preset 103.
                capa.MiLeyenda = nuevoProyectoPerso_bcn50()
                vale = vista.AddCapa(TipoCapa.tipoShape, fichero, capa)
                capa = Nothing

                capa = New clsCapaShape()
                nombre = eseProyecto.DirProyecto & "Capas\ali_muni.shp"
                fichero = New clsArchivo(nombre)
                capa.Nombre = "Municipios"
                capa.Tipo_Elemento = TipoFormas.Poligonos
                capa.Visible = True
                capa.CAMPO = ""
                ListaDeSimbolos = New ArrayList
                numSimbolo = 0
                simbolo = New clsSimbolo(numSimbolo, "", 0, Color.FromArgb(255, 255, 224, 192).ToArgb, 1, True, Color.FromArgb(255, 255, 128, 0).ToArgb) : ListaDeSimbolos.Add(simbolo) : simbolo = Nothing
                capa.MiLeyenda = ListaDeSimbolos
                ListaDeSimbolos = Nothing
                vale = vista.AddCapa(TipoCapa.tipoShape, fichero, capa)
                capa = Nothing

                capa = New clsCapaShape()
                nombre = eseProyecto.DirProyecto & "CapasPresas\ali_cuen.shp"
                fichero = New clsArchivo(nombre)
                capa.Nombre = "Cuencas"
                capa.Tipo_Elemento = TipoFormas.Poligonos
                capa.Visible = True
                capa.CAMPO = ""

                ListaDeSimbolos = New ArrayList
                numSimbolo = 0
                simbolo = New clsSimbolo(numSimbolo, "", 1, Color.White.ToArgb(), 1, True, Color.FromArgb(255, 0, 0, 192).ToArgb) : ListaDeSimbolos.Add(simbolo) : simbolo = Nothing
                capa.MiLeyenda = ListaDeSimbolos
                ListaDeSimbolos = Nothing
                vale = vista.AddCapa(TipoCapa.tipoShape, fichero, capa)
                capa = Nothing

                capa = New clsCapaShape()
                nombre = eseProyecto.DirProyecto & "Capas\ali_acui.shp"
                fichero = New clsArchivo(nombre)
                capa.Nombre = "Límite de acuíferos"
                capa.Tipo_Elemento = TipoFormas.Poligonos
                capa.Visible = True
                capa.CAMPO = ""
                ListaDeSimbolos = New ArrayList
                numSimbolo = 0
                simbolo = New clsSimbolo(numSimbolo, "", 0, Color.FromArgb(122, 0, 192, 0).ToArgb(), 2, True, Color.FromArgb(255, 0, 192, 0).ToArgb) : ListaDeSimbolos.Add(simbolo) : simbolo = Nothing
                capa.MiLeyenda = ListaDeSimbolos
                ListaDeSimbolos = Nothing
                ' The aquifer-limit layer here uses a different fill, outline value and outline
                ' color than presets 102 and 104/105, although it reads the same file.
                vale = vista.AddCapa(TipoCapa.tipoShape, fichero, capa)

                capa = Nothing

                capa = New clsCapaShape()
                nombre = eseProyecto.DirProyecto & "Capas\ali_octa.shp"
                fichero = New clsArchivo(nombre)
                capa.Nombre = "Octantes"
                capa.Tipo_Elemento = TipoFormas.Poligonos
                capa.Visible = True
                capa.CAMPO = ""
                ListaDeSimbolos = New ArrayList
                numSimbolo = 0
                simbolo = New clsSimbolo(numSimbolo, "", 1, Color.FromArgb(255, 255, 224, 192).ToArgb(), 1, True, Color.FromArgb(255, 192, 64, 0).ToArgb) : ListaDeSimbolos.Add(simbolo) : simbolo = Nothing
                capa.MiLeyenda = ListaDeSimbolos
                ListaDeSimbolos = Nothing
                vale = vista.AddCapa(TipoCapa.tipoShape, fichero, capa)
                capa = Nothing

                capa = New clsCapaShape()
                nombre = eseProyecto.DirProyecto & "Capas\esp_h50.shp"
                fichero = New clsArchivo(nombre)
                capa.Nombre = "Hojas 1:50.000"
                capa.Tipo_Elemento = TipoFormas.Poligonos
                capa.Visible = True
                capa.CAMPO = ""
                ListaDeSimbolos = New ArrayList
                numSimbolo = 0
                simbolo = New clsSimbolo(numSimbolo, "", 1, Color.FromArgb(255, 255, 224, 192).ToArgb(), 2, True, Color.FromArgb(255, 192, 0, 0).ToArgb) : ListaDeSimbolos.Add(simbolo) : simbolo = Nothing
                capa.MiLeyenda = ListaDeSimbolos
                ListaDeSimbolos = Nothing
                vale = vista.AddCapa(TipoCapa.tipoShape, fichero, capa)
                capa = Nothing

                ' Last step of preset 111: the view is registered under the connection name
                ' assigned at the start of this branch.
                vale = eseProyecto.nuevoItem(vista, cnxExterna.ext_Nombre, True, New clsGeoRectangulo()) IsNot Nothing
                vista = Nothing

            Case Else
                ' Returns before the active view and change flag are set, so those properties keep
                ' whatever values they had.
                Return False
        End Select
        ' Only reached for a known nnn. The preset's view is the active one, and the freshly built
        ' project starts with no pending changes.
        eseProyecto.VistaActiva = eseProyecto.NumeroVistas
        ' Cleared at the end so that the layers and views added above do not count as unsaved
        ' changes.
        eseProyecto.HayCambios = False
        Return True
    End Function

End Module
