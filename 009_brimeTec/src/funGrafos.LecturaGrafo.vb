' Reads a water-management graph layer from a database file over OleDb, saves a layer under a
' user-chosen file, prepares the graph tool form for each graph kind, and turns a list index into
' a display pair. GrafoLee reads the single GRAFO header row first, because its VERSION value
' decides which columns and tables the rest of the load may use. It then loads the VOLUMEN,
' CONDICION and VERTICES tables whole and filters them per element while walking ELEMENTOS in IDE
' order. After that it reads the time tables, reorders the layer and runs añadeConduccionAux on
' each element. grafoGuardaComo keeps the last used folder in a static variable that is shared
' across calls.
Option Strict Off
Option Explicit On

Imports VB = Microsoft.VisualBasic
Imports System.Data.OleDb
Imports funGene
Imports funSuiteCH.funciones
Imports funGene.funNumericos
Imports funGene.funFechas
Imports funGene.funExtensiones
Imports funGrafoMuni
Imports funGDI.funGDI

Partial Public Module funGrafos

    ''' <summary>
    ''' Returns a fully built layer, or Nothing if the connection fails, a required table is missing
    ''' or any runtime error occurs. The On Error handler and the bLeido flag together make sure a
    ''' partly built layer is never returned.
    ''' </summary>
    Friend Function GrafoLee(ByVal eseArchivo As funGene.clsArchivo) As clsCapaGrafo

        Dim retornoCosas As clsCapaGrafo
        ' Holds the file format version as an integer with the dots removed. It stays 1 when GRAFO
        ' has no VERSION column, so such files take the oldest reading path.
        Dim seguirTraza As Integer = 1
        Dim bLeido As Boolean

        retornoCosas = Nothing

        Dim tVolumen As DataTable = Nothing
        Dim tCondicion As DataTable = Nothing
        Dim tVertices As DataTable = Nothing
        Dim tElementos As DataTable = Nothing

        Dim miCursor As Cursor
        ' The current cursor is kept so that L1 can restore it on both success and failure.
        miCursor = Cursor.Current

        bLeido = False
        Cursor.Current = Cursors.WaitCursor
        ' From here on, any runtime error jumps to L1, where bLeido is still False and the result
        ' becomes Nothing.
        On Error GoTo L1
        Dim conG As System.Data.OleDb.OleDbConnection

        conG = creaConexion(eseArchivo.NombreCompleto, 0, "")
        If conG Is Nothing = False Then
            'Cargo el grafo propiamente dicho
            retornoCosas = New clsCapaGrafo
            ' The layer is marked unordered while elements are added; reordenaElementos is called
            ' once all of them are loaded.
            retornoCosas.EstoyOrdenado = False

            Dim sConsulta As String
            sConsulta = "SELECT * FROM GRAFO;"

            tElementos = funADO.SacaTabla(conG, sConsulta)
            If tElementos Is Nothing Then GoTo L1
            Dim miFilaElementos As DataRow
            ' Only the first GRAFO row is used. An empty table makes Rows(0) raise an error, which
            ' ends the load with Nothing.
            miFilaElementos = tElementos.Rows(0)

            If funADO.existeCampo(tElementos.Columns, "VERSION") Then
                Dim sVersion As String
                sVersion = miFilaElementos("VERSION").ToString
                ' For example, "4.0.0" becomes "400" and then 400, which turns on the newer
                ' columns below, while "1" stays 1.
                seguirTraza = sVersion.Replace(".", "").ToNumber
            End If

            With retornoCosas
                .Nombre = miFilaElementos("NOMBRE")
                .FechaInicio = CDate(funFechas.CadenaFecha(CStr(miFilaElementos("FECHA_INI"))))
                .FechaFinal = CDate(funFechas.CadenaFecha(CStr(miFilaElementos("FECHA_FIN"))))
                .PintoDescargas = miFilaElementos("DIBU_DESCAR")
                .PintoFiltraciones = miFilaElementos("DIBU_FILTRA")
                ' Older files have no TAM_ESCALA column, so they get a scale of 50000.
                If funADO.existeCampo(tElementos.Columns, "TAM_ESCALA") Then
                    .TamEscala = miFilaElementos("TAM_ESCALA")
                Else
                    .TamEscala = 50000
                End If
                .xMin = miFilaElementos("X_MIN")
                .yMin = miFilaElementos("Y_MIN")
                .xMax = miFilaElementos("X_MAX")
                .yMax = miFilaElementos("Y_MAX")
                ' DESCRIPCION is read for any version above 1.
                If seguirTraza > 1 Then .Descripcion = miFilaElementos("DESCRIPCION").ToString
                ' Only from version 400 does the header store graph type, temporal treatment and
                ' unit. Older files are treated as ecological, monthly and hm3.
                If seguirTraza >= 400 Then
                    .Tipo_Grafo = miFilaElementos("TIPO")
                    .TratamientoTemporal = miFilaElementos("TRATAMNTO")
                    .Unidad = miFilaElementos("UNIDAD")
                Else
                    .Tipo_Grafo = funCapas.TipoGrafo.Ecologico
                    .TratamientoTemporal = funTrasero.Tratamiento_Temporal.Mensual
                    .Unidad = "hm3"
                End If
                ' This must come after TratamientoTemporal is set, because rounding and the date
                ' format both depend on it. The start date is rounded with True and the end date
                ' with False.
                .FechaInicio = funTrasero.redondeaFecha(.FechaInicio, .TratamientoTemporal, True)
                .FechaFinal = funTrasero.redondeaFecha(.FechaFinal, .TratamientoTemporal, False)
                .FormatoFecha = funTrasero.formatoFecha(.TratamientoTemporal)
            End With

            tElementos = Nothing

            'Volumen  (2)
            sConsulta = "SELECT * FROM VOLUMEN ORDER BY IDE;"
            ' VOLUMEN, CONDICION and VERTICES are loaded once and filtered per element with
            ' DataTable.Select. Any of them may be Nothing, in which case its step is skipped for
            ' every element.
            tVolumen = funADO.SacaTabla(conG, sConsulta)
            'Condiciones (2)
            If seguirTraza >= 400 Then
                sConsulta = "SELECT * FROM CONDICION ORDER BY IDE;"
                ' tCondicion stays Nothing for files below version 400, so no conditions are
                ' loaded for them.
                tCondicion = funADO.SacaTabla(conG, sConsulta)
            End If
            sConsulta = "SELECT * FROM VERTICES ORDER BY ARCO,ORDEN;"
            tVertices = funADO.SacaTabla(conG, sConsulta)

            ' elementos (1)
            sConsulta = "SELECT * FROM ELEMENTOS ORDER BY IDE;"
            tElementos = funADO.SacaTabla(conG, sConsulta)
            ' ELEMENTOS is required; without it the load ends with Nothing.
            If tElementos Is Nothing Then GoTo L1

            If tElementos.Rows.Count > 0 Then
                ' Because the rows are ordered by IDE, the last row carries the highest IDE. This
                ' value is later reset to 0 before the time tables are read.
                miFilaElementos = tElementos.Rows(tElementos.Rows.Count - 1)
                retornoCosas.numUltimoEle = miFilaElementos("IDE")
                Dim misColumnas As DataColumnCollection
                misColumnas = tElementos.Columns
                Dim elGrafo As clsGrafoEle
                Dim id, Tipo As Integer
                Dim lNodo As Integer
                Dim miCaption As String
                Dim unNodoArriba As Boolean
                Dim elNodo As clsGrafoEleNodo
                Dim elArco As clsGrafoEleArco
                Dim uTipoNodo As TipoNodos
                Dim uTipoArco As TipoArcos
                Dim elNodoAux As clsGrafoEle
                Dim miSimbolo As funGDI.clsSimbolo
                Dim lasCondiciones As laCondicion
                Dim miX As Integer
                Dim miY As Integer
                Dim veces As Integer
                Dim miTabla As Integer
                Dim nnn As Integer
                Dim miFila As DataRow
                Dim vOpcion As String
                Dim misVols() As DataRow
                Dim listaVertices As System.Collections.Generic.List(Of System.Drawing.PointF)
                Dim elPunto As System.Drawing.PointF

                For Each miFilaElementos In tElementos.Rows
                    id = miFilaElementos("IDE")
                    Tipo = miFilaElementos("TIPO")
                    ' TIPO values below 100 are node types; 100 and above are arc types. Rows with
                    ' an invalid node type or an unsupported arc type leave elGrafo as Nothing and
                    ' are not added.
                    If Tipo < 100 Then
                        uTipoNodo = Tipo
                        If tipoNodoValido(uTipoNodo) Then
                            miX = miFilaElementos("X_UTM")
                            miY = miFilaElementos("Y_UTM")
                            ' In municipal graphs a Depuradora node is stored as a
                            ' Planta_tratamiento, and this happens before its symbol is chosen.
                            If retornoCosas.Tipo_Grafo = funCapas.TipoGrafo.Municipal Then
                                If uTipoNodo = funGrafos.TipoNodos.Depuradora Then uTipoNodo = funGrafos.TipoNodos.Planta_tratamiento
                            End If

                            miSimbolo = queSimboloNodo(retornoCosas, uTipoNodo)
                            elNodo = New clsGrafoEleNodo(uTipoNodo, miSimbolo, miX, miY, False)
                            miSimbolo = Nothing
                            elGrafo = elNodo
                        Else
                            elGrafo = Nothing
                        End If
                    Else
                        uTipoArco = Tipo
                        lNodo = miFilaElementos("ELE_INI")
                        ' Arc endpoints are found by position among the elements already added,
                        ' using ELE_INI minus one and ELE_FIN minus one. This is why ELEMENTOS is
                        ' read in IDE order, so that nodes come before the arcs that refer to
                        ' them.
                        elNodoAux = retornoCosas.Item(lNodo - 1)
                        lNodo = miFilaElementos("ELE_FIN")
                        elGrafo = retornoCosas.Item(lNodo - 1)
                        ' Only these five arc types are built. The arc symbol depends on the type
                        ' of its end node.
                        If uTipoArco = TipoArcos.Conduccion Or uTipoArco = TipoArcos.Conduccion_rio Or uTipoArco = TipoArcos.Descarga_natural Or uTipoArco = TipoArcos.Toma Or uTipoArco = TipoArcos.Toma_ecologica Then
                            miSimbolo = queSimboloArco(retornoCosas, uTipoArco, elGrafo.TipoNodo)
                            elArco = New clsGrafoEleArco(uTipoArco, miSimbolo, elNodoAux, elGrafo, False)
                            miSimbolo = Nothing
                            elGrafo = elArco
                        Else
                            elGrafo = Nothing
                        End If

                    End If
                    If elGrafo Is Nothing = False Then
                        elGrafo.IDE = id
                        ' Files without an ACTIVO column load every element as active.
                        If funADO.existeCampo(tElementos.Columns, "ACTIVO") Then
                            elGrafo.bActivo = miFilaElementos("ACTIVO")
                        Else
                            elGrafo.bActivo = True
                        End If
                        ' Nullable columns go through chequeaValorNulo. Columns read directly,
                        ' such as VER_TEXTO, the FT_ flags and PRIORIDAD, raise an error if they
                        ' are null, and that ends the whole load.
                        elGrafo.Texto = chequeaValorNulo(miFilaElementos, misColumnas("TEXTO"), OleDbType.WChar)
                        elGrafo.VerTexto = miFilaElementos("VER_TEXTO")
                        elGrafo.Simbolo.miTexto.X = chequeaValorNulo(miFilaElementos, misColumnas("X_TEXTO"), OleDbType.WChar)
                        elGrafo.Simbolo.miTexto.Y = chequeaValorNulo(miFilaElementos, misColumnas("Y_TEXTO"), OleDbType.WChar)
                        elGrafo.Simbolo.miTexto.Alineacion = funGDI.Alineacion2Cadena(chequeaValorNulo(miFilaElementos, misColumnas("ALINEA"), OleDbType.WChar))
                        elGrafo.Simbolo.miTexto.Rotacion = chequeaValorNulo(miFilaElementos, misColumnas("ROTACION"), OleDbType.WChar)
                        Dim nombreFuente As String
                        Dim size As Single
                        Dim fNegrita, fInclin, fSubraya, fTacha As Boolean
                        Dim esteEstilo As System.Drawing.FontStyle
                        Dim laFuente As System.Drawing.Font
                        nombreFuente = chequeaValorNulo(miFilaElementos, misColumnas("FT_NOMBRE"), OleDbType.WChar)
                        size = chequeaValorNulo(miFilaElementos, misColumnas("FT_SIZE"), OleDbType.WChar)
                        ' The font size is raised to at least 5 points; for example, a stored 3
                        ' becomes 5.
                        size = fMax(5, size)
                        fNegrita = miFilaElementos("FT_BOLD")
                        fInclin = miFilaElementos("FT_ITAL")
                        fSubraya = miFilaElementos("FT_UNDER")
                        fTacha = miFilaElementos("FT_STRI")
                        ' Each stored flag adds its style bit, so bold plus italic gives Bold Or
                        ' Italic.
                        esteEstilo = FontStyle.Regular
                        If fNegrita Then esteEstilo = esteEstilo Or FontStyle.Bold
                        If fInclin Then esteEstilo = esteEstilo Or FontStyle.Italic
                        If fSubraya Then esteEstilo = esteEstilo Or FontStyle.Underline
                        If fTacha Then esteEstilo = esteEstilo Or FontStyle.Strikeout

                        laFuente = New Font(nombreFuente, size, esteEstilo)
                        elGrafo.Simbolo.miTexto.Font = laFuente

                        ' FT_COLOR is stored as a single ARGB integer.
                        elGrafo.Simbolo.miTexto.ColorFont = Color.FromArgb(chequeaValorNulo(miFilaElementos, misColumnas("FT_COLOR"), OleDbType.WChar))
                        elGrafo.Prioridad = miFilaElementos("PRIORIDAD")
                        ' VAR_0 and VAR_5 are optional columns, so in older files those variables
                        ' keep their default values.
                        If funADO.existeCampo(misColumnas, "VAR_0") Then elGrafo.Variable(0) = chequeaValorNulo(miFilaElementos, misColumnas("VAR_0"), OleDbType.WChar)
                        elGrafo.Variable(1) = miFilaElementos("VAR_1")
                        elGrafo.Variable(2) = miFilaElementos("VAR_2")
                        elGrafo.Variable(3) = miFilaElementos("VAR_3")
                        elGrafo.Variable(4) = chequeaValorNulo(miFilaElementos, misColumnas("VAR_4"), OleDbType.WChar)
                        If funADO.existeCampo(misColumnas, "VAR_5") Then elGrafo.Variable(5) = chequeaValorNulo(miFilaElementos, misColumnas("VAR_5"), OleDbType.WChar)
                        elGrafo.ColumnaAportDeman = miFilaElementos("NUM_COL")
                        elGrafo.NodoRelacionado = miFilaElementos("NODO_REC")

                        If tVolumen Is Nothing = False Then
                            miCaption = "IDE = " & CStr(elGrafo.IDE)
                            ' Sacamos todos los renglones... y van a estar ordenados ... 0 - minimo ; 1 - maximo ; 2 otro
                            vOpcion = "IDE"
                            ' These are all VOLUMEN rows for this element. In each row the twelve
                            ' monthly values start at the third column, which is why the code
                            ' reads column nnn + 2.
                            misVols = tVolumen.Select(miCaption, vOpcion)
                            For Each miFila In misVols
                                miTabla = miFila("TIPO")
                                ' The row's TIPO value chooses the target: 0 is the minimum, 1 the
                                ' maximum and 2 the other volume. Codes 10 to 12 are used only for
                                ' demand nodes, and any other code is ignored.
                                Select Case miTabla
                                    Case 0
                                        For nnn = 0 To 11
                                            elGrafo.VolMin(nnn) = CDbl(miFila(nnn + 2))
                                        Next
                                    Case 1
                                        For nnn = 0 To 11
                                            elGrafo.VolMax(nnn) = CDbl(miFila(nnn + 2))
                                        Next
                                    Case 2
                                        For nnn = 0 To 11
                                            elGrafo.VolOtro(nnn) = CDbl(miFila(nnn + 2))
                                        Next
                                    ' Annual demand fills aDemanDia positions 1 to 12; for
                                    ' example, nnn = 0 writes to index 1.
                                    Case 11
                                        'Demanda anual
                                        If elGrafo.TipoNodo = TipoNodos.Demanda_urbana Or elGrafo.TipoNodo = TipoNodos.Demanda Then
                                            miTabla = 1
                                            For nnn = 0 To 11
                                                CType(elGrafo, clsGrafoEleNodo).aDemanDia(miTabla + nnn) = miFila(nnn + 2).ToString
                                            Next
                                        End If
                                    ' Monthly demand fills aDemanDia positions 13 to 24; for
                                    ' example, nnn = 0 writes to index 13. This places it after
                                    ' the annual block in the same array.
                                    Case 12
                                        'Demanda mensual
                                        If elGrafo.TipoNodo = TipoNodos.Demanda_urbana Or elGrafo.TipoNodo = TipoNodos.Demanda Then
                                            miTabla = 13
                                            For nnn = 0 To 11
                                                CType(elGrafo, clsGrafoEleNodo).aDemanDia(miTabla + nnn) = miFila(nnn + 2).ToString
                                            Next
                                        End If
                                    ' Code 10 fills aDemanMes positions 1 to 12 as text.
                                    Case 10
                                        If elGrafo.TipoNodo = TipoNodos.Demanda_urbana Or elGrafo.TipoNodo = TipoNodos.Demanda Then
                                            For nnn = 0 To 11
                                                CType(elGrafo, clsGrafoEleNodo).aDemanMes(nnn + 1) = miFila(nnn + 2).ToString
                                            Next
                                        End If
                                End Select
                            Next
                        End If
                        If seguirTraza >= 400 Then
                            ' Only municipal conduction arcs in files of version 400 or later get
                            ' this treatment. A zero first variable gives the symbol a nearly
                            ' opaque blue colour.
                            If retornoCosas.Tipo_Grafo = funCapas.TipoGrafo.Municipal And elGrafo.TipoArco = TipoArcos.Conduccion Then
                                If elGrafo.Variable(0) = 0 Then
                                    elGrafo.Simbolo.ColorSimbolo = Color.FromArgb(244, 0, 0, 255)
                                End If
                                If tCondicion Is Nothing = False Then
                                    ' The arc's condition list is cleared and rebuilt from
                                    ' CONDICION. Conditions are numbered 1, 2, 3 and so on in the
                                    ' order Select returns them.
                                    CType(elGrafo, clsGrafoEleArco).misCondiciones.Clear()
                                    miCaption = "IDE = " & CStr(elGrafo.IDE)

                                    vOpcion = "IDE"
                                    misVols = tCondicion.Select(miCaption, vOpcion)
                                    veces = 0
                                    For Each miFila In misVols
                                        lasCondiciones = New laCondicion
                                        veces += 1
                                        lasCondiciones.nId = veces
                                        lasCondiciones.nTipo = miFila("TIPO")
                                        lasCondiciones.nDepo = miFila("DEPOSITO")
                                        lasCondiciones.nCapa = miFila("CAPACIDAD")
                                        unNodoArriba = miFila("ARRIBA")
                                        ' ARRIBA selects Superior or Inferior. Whether a deposit
                                        ' or a demand enum is used depends on SoyDeposito.
                                        If lasCondiciones.SoyDeposito Then
                                            lasCondiciones.nCondi = If(unNodoArriba, TipoCondicionDeposito.Superior, TipoCondicionDeposito.Inferior)
                                        Else
                                            lasCondiciones.nCondi = If(unNodoArriba, TipoCondicionDemanda.Superior, TipoCondicionDemanda.Inferior)
                                        End If

                                        CType(elGrafo, clsGrafoEleArco).misCondiciones.Add(lasCondiciones)
                                        lasCondiciones = Nothing
                                    Next miFila
                                End If
                            End If
                        End If

                        ' Only arcs get vertices. They are sorted by ORDEN, and an arc with no
                        ' matching vertex rows is left unchanged.
                        If TypeOf elGrafo Is clsGrafoEleArco Then
                            If tVertices Is Nothing = False Then
                                If tVertices.Rows.Count > 0 Then
                                    miCaption = "ARCO = " & CStr(elGrafo.IDE)
                                    Dim losPuntos() As DataRow
                                    losPuntos = tVertices.Select(miCaption, "ORDEN")
                                    listaVertices = New List(Of System.Drawing.PointF)
                                    For Each miFila In losPuntos
                                        ' The coordinates pass through Integer variables, so
                                        ' fractional UTM values are rounded to whole units before
                                        ' they become PointF.
                                        miX = miFila("X_UTM")
                                        miY = miFila("Y_UTM")
                                        elPunto = New System.Drawing.PointF(miX, miY)
                                        listaVertices.Add(elPunto)
                                    Next
                                    If listaVertices.Count > 0 Then
                                        CType(elGrafo, clsGrafoEleArco).addVertex(listaVertices)
                                    End If
                                End If
                            End If
                        End If
                        retornoCosas.Add(elGrafo, False)
                    End If
                    elNodo = Nothing
                    elArco = Nothing
                    elGrafo = Nothing

                Next miFilaElementos
            End If

            tVolumen = Nothing
            tCondicion = Nothing
            tVertices = Nothing
            tElementos = Nothing

            retornoCosas.numUltimoEle = 0

            ' Files without a version, or of version 1, use the first time-table reader; every
            ' other version uses the second.
            If seguirTraza = 1 Then
                TablaTempoLee_1(conG, retornoCosas)
            Else
                TablaTempoLee_2(conG, retornoCosas)
            End If

            retornoCosas.reordenaElementos()

            ' The elements are copied first so that the loop walks a fixed snapshot. Any change
            ' made to the layer inside añadeConduccionAux does not affect which elements are
            ' visited.
            Dim losARemodelar As New ArrayList
            Dim que As clsGrafoEle
            For Each que In retornoCosas.Enumera
                losARemodelar.Add(que)
            Next que
            For Each que In losARemodelar
                añadeConduccionAux(retornoCosas, que)
            Next que

            bLeido = True
        End If
' L1 is reached both after a normal finish and through the error handler. bLeido tells the two
' apart.
L1:
        If Not bLeido Then retornoCosas = Nothing

        Cursor.Current = miCursor

        GrafoLee = retornoCosas

    End Function


    ''' <summary>
    ''' Asks the user for a target file and writes the layer there. It returns True only if the
    ''' write succeeds, and in that case it also clears HayCambios.
    ''' </summary>
    Public Function grafoGuardaComo(ByRef eseGrafo As clsCapaGrafo) As Boolean

        Dim retorno As Boolean
        Dim elArchivoDatos As funGene.clsArchivo
        Dim tipoArchivos As String
        Dim miNombre As String

        ' Static, so the folder is remembered between calls and offered again next time.
        Static miUltimoCarp As String = ""

        tipoArchivos = "Gestion hídrica (*." & EXT_XML & ")|*." & EXT_XML
        retorno = False
        elArchivoDatos = New funGene.clsArchivo(eseGrafo.Nombre & "." & EXT_XML, "", "", "")
        miNombre = eseGrafo.Nombre
        ' If the layer's folder is empty or does not exist, the dialog opens in the last used
        ' folder, or the current directory the first time, with the graph name. Otherwise it opens
        ' in the file's own folder with its file name.
        If funGene.buscaDir(eseGrafo.Archivo.PathArchivo, vbDirectory) = "" OrElse eseGrafo.Archivo.PathArchivo = "" Then
            If miUltimoCarp = "" Then miUltimoCarp = dirActual()
            miNombre = eseGrafo.Nombre
        Else
            miUltimoCarp = eseGrafo.Archivo.PathArchivo
            miNombre = eseGrafo.Archivo.NombreArchivo
        End If

        ' buscaArchivo returns an array, and only its first entry is used. An empty full name
        ' means the user cancelled, and the function returns False.
        elArchivoDatos = funGene.buscaArchivo(False, _
                                             APLI_GENE_ITEM_GUARDAR _
                                             & " grafo  " & eseGrafo.Nombre _
                                             & " " & APLI_GENE_ITEM_PREPOSI_COMO _
                                             & "...", _
                                             miUltimoCarp, miNombre, _
                                             EXT_XML, tipoArchivos, 1, False)(0)

        If elArchivoDatos.NombreCompleto <> "" Then
            ' The name is changed before writing, so the layer keeps the new name even if
            ' ficheroCapaEscribe fails.
            eseGrafo.Nombre = elArchivoDatos.NombreArchivo
            If eseGrafo.ficheroCapaEscribe(elArchivoDatos) Then
                eseGrafo.HayCambios = False
                miUltimoCarp = elArchivoDatos.PathArchivo
                retorno = True
            End If
        End If

        grafoGuardaComo = retorno

    End Function

    ''' <summary>
    ''' Builds the lists of arc and node types offered by the graph tool form for the given graph
    ''' kind. Any kind other than ecological or municipal returns Nothing and opens no form.
    ''' </summary>
    Public Function instanciaFrmHerraGrafo(ByVal miFormu As System.Windows.Forms.Form, _
                                           ByVal nOpcion As funCapas.TipoGrafo) As frmHerraGrafo

        Dim colArcos() As funGrafos.TipoArcos
        Dim colNodos() As funGrafos.TipoNodos
        Dim nDefaultNodo As Integer
        Dim nDefaultArco As Integer


        Select Case nOpcion
            Case funCapas.TipoGrafo.Ecologico
                ' ReDim sets the upper bound, so bound 4 holds the five arc types assigned below
                ' and bound 13 holds fourteen node types.
                ReDim colArcos(4)
                Dim oo As Integer = 0
                colArcos(oo) = funGrafos.TipoArcos.Toma : oo += 1
                colArcos(oo) = funGrafos.TipoArcos.Toma_ecologica : oo += 1
                colArcos(oo) = funGrafos.TipoArcos.Conduccion : oo += 1
                colArcos(oo) = funGrafos.TipoArcos.Descarga_natural : oo += 1
                colArcos(oo) = funGrafos.TipoArcos.Conduccion_rio

                ReDim colNodos(13)
                oo = 0
                colNodos(oo) = funGrafos.TipoNodos.Aportacion : oo += 1
                colNodos(oo) = funGrafos.TipoNodos.Evaporacion : oo += 1
                colNodos(oo) = funGrafos.TipoNodos.Nodo : oo += 1
                colNodos(oo) = funGrafos.TipoNodos.Presa : oo += 1
                colNodos(oo) = funGrafos.TipoNodos.Acuifero : oo += 1
                colNodos(oo) = funGrafos.TipoNodos.Humedal : oo += 1
                colNodos(oo) = funGrafos.TipoNodos.Depuradora : oo += 1
                colNodos(oo) = funGrafos.TipoNodos.Desaladora : oo += 1
                colNodos(oo) = funGrafos.TipoNodos.Potabilizadora : oo += 1
                colNodos(oo) = funGrafos.TipoNodos.Demanda_agricola : oo += 1
                colNodos(oo) = funGrafos.TipoNodos.Demanda_urbana : oo += 1
                colNodos(oo) = funGrafos.TipoNodos.Demanda_industrial : oo += 1
                colNodos(oo) = funGrafos.TipoNodos.Central_hidroelectrica : oo += 1
                colNodos(oo) = funGrafos.TipoNodos.Caudal_ecologico

                ' In the ecological case, 4 and 5 match Presa and Conduccion_rio when the list
                ' entries are counted from one.
                nDefaultNodo = 4 ' coloco el nodo presa
                nDefaultArco = 5
                instanciaFrmHerraGrafo = frmHerraGrafo.Instance(miFormu, colArcos, colNodos, nDefaultNodo, nDefaultArco, "")
            Case funCapas.TipoGrafo.Municipal
                ' Municipal graphs offer only two arc types and ten node types, and they pass a
                ' caption for the conduction settings.
                ReDim colArcos(1)
                Dim oo As Integer = 0
                colArcos(oo) = funGrafos.TipoArcos.Toma : oo += 1
                colArcos(oo) = funGrafos.TipoArcos.Conduccion

                ReDim colNodos(9)
                oo = 0
                colNodos(oo) = funGrafos.TipoNodos.Aportacion : oo += 1
                colNodos(oo) = funGrafos.TipoNodos.Acuifero : oo += 1
                colNodos(oo) = funGrafos.TipoNodos.Presa : oo += 1
                colNodos(oo) = funGrafos.TipoNodos.Deposito : oo += 1
                colNodos(oo) = funGrafos.TipoNodos.Arqueta : oo += 1
                colNodos(oo) = funGrafos.TipoNodos.Sondeo : oo += 1
                colNodos(oo) = funGrafos.TipoNodos.Valvula : oo += 1
                colNodos(oo) = funGrafos.TipoNodos.Nodo : oo += 1
                colNodos(oo) = funGrafos.TipoNodos.Planta_tratamiento : oo += 1
                colNodos(oo) = funGrafos.TipoNodos.Demanda

                nDefaultNodo = 5 ' coloco el nodo Nodo
                nDefaultArco = 3 ' coloco la tuberia que es conducción
                instanciaFrmHerraGrafo = frmHerraGrafo.Instance(miFormu, colArcos, colNodos, nDefaultNodo, nDefaultArco, "Características de las conducciones")
            Case Else
                instanciaFrmHerraGrafo = Nothing
        End Select

    End Function

    ''' <summary>
    ''' A positive nnn counts list entries from one; for example, 3 gives the pair (3, Texto of
    ''' miLista(2)). Zero returns oAccNor and any negative value returns oAccPen.
    ''' </summary>
    Public Function itemLista(ByVal nnn As Integer, ByVal miLista As ArrayList) As funGene.funDeclara.vTipoDuplo


        If nnn > 0 Then
            itemLista = New funGene.funDeclara.vTipoDuplo(nnn, CType(miLista(nnn - 1), clsGrafoEle).Texto)
        ElseIf nnn = 0 Then
            itemLista = oAccNor
        Else
            itemLista = oAccPen
        End If
    End Function


End Module
