Imports System.Collections.ObjectModel

Imports funGene
Imports funGene.funGene
Imports braraZo

Public Module funCapas

    ''' <summary>
    ''' Each filter follows the file dialog format "description|pattern;pattern". buscaCapa joins
    ''' several of them with "|".
    ''' </summary>
    Public Const strShape As String = "ESRI Shapefiles (*.shp)|*.shp"
    Public Const strDXF As String = "DXF AutoCad (*.dxf)|*.dxf"
    Public Const strCov As String = "ESRI Coverages (*.adf,*.tat,*.pat,*.rat)|aat.adf;pat.adf;nat.adf;txt.adf;*.tat;*.pat;*.rat"
    Public Const strGRID As String = "GRID (hdr.adf)|hdr.adf"
    Public Const strCAD As String = "CAD dibujos (*.dwg,*.dxf)|*.dwg;*.dxf"
    Public Const strVPF As String = "VPF (*.pft,*.lat,*.aft,*.tft)|*.pft;*.lat;*.aft;*.tft"

    ''' <summary>
    ''' These filters are fields, not constants, so they take their values from the APLI_SAPOS_*
    ''' settings when the module starts.
    ''' </summary>
    Public strImage As String = APLI_SAPOS_FILTROIMA
    Public strECW As String = APLI_SAPOS_FILTROECW
    Public strMDT As String = APLI_SAPOS_FILTROMDT
    Public strSrf As String = APLI_SAPOS_FILTROGRID
    Public strDir As String = APLI_SAPOS_FILTRODIR
    Public strM3D As String = APLI_SAPOS_FILTROMDT3D
    Public strSapCH As String = APLI_SAPOS_FILTROSCH
    Public strTodos As String = APLI_SAPOS_FILTROTODO


    ''' <summary>
    ''' Clase que es implementada por todas las Clases Capas que manejan elementos geográficos.
    ''' Estas clases implementan las tres operaciones: Enumera(), Count() e Item(Index).
    ''' </summary>
    ''' <remarks></remarks>
    Public Interface IConElementos

        ''' <summary>
        ''' Enumera todos los elementos de la capa.
        ''' </summary>
        ''' <returns>Devuelve una enumeración de elementos</returns>
        Function Enumera() As ArrayList

        ''' <summary>
        ''' Cuenta todos los elementos de la capa
        ''' </summary>
        ''' <returns>Número de elementos que tiene la capa</returns>
        Function Count() As Integer

        ''' <summary>
        ''' Devuelve el elemento que ocupa la posición "Index"
        ''' dentro de la capa.
        ''' </summary>
        ''' <param name="Index">Posición de elemento a devolver</param>
        ''' <returns>Elemento en la posición Index</returns>
        Function Item(ByVal Index As Integer) As funGene.clsGeoRectangulo

        ''' <summary>
        ''' Cuenta el número de elementos que son visibles en la capa
        ''' </summary>
        ''' <returns>Número de elementos visibles
        ''' </returns>
        Function cuentaVisibles() As Integer

        ''' <summary>
        ''' Devuelve una Colección con todos los elementos que son
        ''' actualmente vsiibles en la capa
        ''' </summary>
        ''' <returns>Colección (Collection) con los elementos visibles
        ''' </returns>
        Function elementoSeleccionado() As ArrayList

        ''' <summary>
        ''' Indica si ha algun ELEMENTO SELECCIONADO
        ''' </summary>
        Function HaySeleccion() As Boolean

        ''' <summary>
        ''' Devuelve el rectángulo que envuelve a todos los elementos 
        ''' seleccionados de la capa.
        ''' </summary>
        ''' <returns>Rectangulo recuadro que envuelve a todos los
        ''' elementos seleccionados.</returns>
        Function RecuadroSelec() As funGene.clsGeoRectangulo

        ''' <summary>
        ''' Esta rutina se usa para ACTIVAR o DESACTIVAR la condición
        ''' de elemento SELECCIONADO de un determinado elemento. Para 
        ''' los elementos no seleccionados no se almacena su situación
        ''' como atributo de Elemento. Pero para los elementos 
        ''' seleccionados se almacena como atributo SELECCIONADO.
        ''' </summary>
        ''' <param name="eseEle">Elemento a marcar</param>
        ''' <param name="bSel">Booleano True si se selecciona</param>
        Overloads Sub selItem(ByVal eseEle As funGene.clsGeoRectangulo, ByVal bSel As Boolean)
        Overloads Sub selItem(ByVal nID As Integer, ByVal sCampo As String, ByVal bSel As Boolean)
        Overloads Sub selItem(ByVal nID As Integer, ByVal bASEL As Boolean, ByVal bSel As Boolean)
        Overloads Sub selItem(ByVal eseEle As funGene.clsGeoRectangulo, ByVal bASEL As Boolean, ByVal bSel As Boolean)
        Sub selectTodo(ByVal bSeleccionado As Boolean)

        '' como visibles 
        Overloads Sub visibleItem(ByVal eseEle As funGene.clsGeoRectangulo, ByVal bVisible As Boolean)
        Overloads Sub visibleItem(ByVal nID As Integer, ByVal sCampo As String, ByVal bVisible As Boolean)
        Sub visibleTodo(ByVal bVisible As Boolean)
    End Interface

    Public Enum TipoGrafo
        Ninguno = 0
        Ecologico
        Municipal
    End Enum


    ''' <summary>
    ''' El tipo TipoCapa es la codificación de todos los tipos de Capas que
    ''' vamos a manejar. Los elementos con centena = 1 son los vectoriales.
    ''' Esto permitiría ir añadiendo tipos de Capas.
    ''' </summary>
    ''' <remarks></remarks>
    Public Enum TipoCapa
        ninguna = 0
        tipoDirectorio = 10
        tipoShape = 101
        tipoDXF = 102
        tipoRaster = 150
        tipoImagen = 155
        otro = 200
        tipoGrafo = 201
        tipoWrapper = 501
    End Enum

    ''' <summary>
    ''' Tipos de objeto gráficos que se pueden almacenar en una capa.
    ''' </summary>
    ''' <remarks></remarks>
    Public Enum TipoFormas
        Ninguna = 0  '' Null Shape (0)
        Partes = 1
        Rectangulos
        Puntos = 10    '' Point Shape -Punto- (1)
        Lineas = 11    '' Linea (3)
        Poligonos = 12    '' Punto Shape - Poligono (5)
        Lineas_Puntos = 110
    End Enum

    Public Function nuevoSimboloDefecto(ByVal nIde As Integer, ByVal sIde As String, ByVal tipoShape As TipoFormas) As funGDI.clsSimbolo
        Dim nClaseForma As Integer
        ' Point layers get a shape class of 5 and every other shape type gets 1; both values go
        ' straight to funGDI.nuevoSimboloDefecto.
        nClaseForma = If(tipoShape = TipoFormas.Puntos, 5, 1)
        nuevoSimboloDefecto = funGDI.nuevoSimboloDefecto(nIde, sIde, tipoForma2tipoSimbolo(tipoShape), nClaseForma)
        nuevoSimboloDefecto.miTexto.Visible = False
    End Function
    ''' <summary>
    ''' oArchivo is changed in place. A blank Nombre is filled from NombreArchivo, and Descripcion
    ''' is set according to the extension. An empty NombreArchivo returns ninguna and leaves the
    ''' object untouched.
    ''' </summary>
    Public Function tipoCapaSegunArchi(ByRef oArchivo As clsArchivo) As TipoCapa

        '' Asigna si no tiene
        If oArchivo.NombreArchivo = "" Then
            Return TipoCapa.ninguna
        Else
            If oArchivo.Nombre.Trim() = "" Then oArchivo.Nombre = oArchivo.NombreArchivo
        End If
        ' The extension is matched without regard to case. Both "shp" and "sch" give a shape
        ' layer.
        Select Case oArchivo.ExtensionArchivo.ToLower
            Case "shp"
                oArchivo.Descripcion = "ESRI Shapefiles"
                Return TipoCapa.tipoShape
            Case "sch"
                oArchivo.Descripcion = "Capas CH"
                Return TipoCapa.tipoShape
            Case "dxf"
                oArchivo.Descripcion = "DXF AutoCad"
                Return TipoCapa.tipoDXF
            Case "ecw"
                oArchivo.Descripcion = "Ortoimagenes en formato ECW"
                Return TipoCapa.tipoRaster
            Case "bin"
                oArchivo.Descripcion = "Archivos MDT en binario"
                Return TipoCapa.tipoRaster
            Case "xml"
                oArchivo.Descripcion = "Capa Directorio"
                Return TipoCapa.tipoDirectorio
            Case "eco"
                oArchivo.Descripcion = "Grafo de gestión hídrica"
                Return TipoCapa.tipoGrafo
            Case "g_xml"
                oArchivo.Descripcion = "Grafo de gestión hídrica o municipal"
                Return TipoCapa.tipoGrafo
            Case "bmp", "jpg", "gif", "tif", "wmf", "emf"
                oArchivo.Descripcion = APLI_SAPOS_DESCRI_IMA
                Return TipoCapa.tipoImagen
            Case Else
                ' For an unknown extension, Descripcion is cleared and ninguna is returned. This
                ' function never returns tipoWrapper or tipoDirectorio for images.
                oArchivo.Descripcion = ""
                Return TipoCapa.ninguna
        End Select
    End Function

    ''' <summary>
    ''' Only the shape and DXF layers use _tipoFormas. An unlisted type returns Nothing.
    ''' </summary>
    Public Function nuevaCapaDefecto(ByVal nTipoCapa As TipoCapa, ByVal nombreCapa As String, ByVal _tipoFormas As TipoFormas) As clsCapa

        Select Case nTipoCapa
            Case TipoCapa.tipoDirectorio
                Return New clsCapaDir(nombreCapa)
            Case TipoCapa.tipoShape
                Return New clsCapaShape(nombreCapa, _tipoFormas)
            Case TipoCapa.tipoDXF
                Return New clsCapaDxf(nombreCapa, _tipoFormas)
            Case TipoCapa.tipoRaster
                Return New clsCapaRaster(nombreCapa)
            Case TipoCapa.tipoGrafo
                Return New clsCapaGrafo(nombreCapa)
            Case TipoCapa.tipoImagen
                Return New clsCapaImagen(nombreCapa)
            Case TipoCapa.tipoWrapper
                Return New clsCapaWrapper(nombreCapa)
            Case Else
                Return Nothing
        End Select
    End Function

    ''' <summary>
    ''' The dispatch uses Tipo_Capa before casting. A layer whose Tipo_Capa does not match its class
    ''' raises InvalidCastException, and a null capaOri raises NullReferenceException.
    ''' </summary>
    Public Function nuevaCapa(ByVal capaOri As clsCapa, ByVal bClonaCapa As Boolean) As clsCapa
        Select Case capaOri.Tipo_Capa
            Case TipoCapa.tipoShape
                Return New clsCapaShape(CType(capaOri, clsCapaShape), bClonaCapa)
            Case TipoCapa.tipoDXF
                Return New clsCapaDxf(CType(capaOri, clsCapaDxf), bClonaCapa)
            Case TipoCapa.tipoGrafo
                Return New clsCapaGrafo(CType(capaOri, clsCapaGrafo), bClonaCapa)
            Case TipoCapa.tipoRaster
                Return New clsCapaRaster(CType(capaOri, clsCapaRaster), bClonaCapa)
            Case TipoCapa.tipoDirectorio
                Return New clsCapaDir(CType(capaOri, clsCapaDir), bClonaCapa)
            Case TipoCapa.tipoImagen
                Return New clsCapaImagen(CType(capaOri, clsCapaImagen), bClonaCapa)
            Case TipoCapa.tipoWrapper
                Return New clsCapaWrapper(CType(capaOri, clsCapaWrapper), bClonaCapa)
            Case Else
                Return Nothing
        End Select
    End Function

    ''' <summary>
    ''' Luego pasaria a PROTECTED
    ''' </summary>
    ''' <param name="esaCapa"></param>
    ''' <returns></returns>
    Public Function grabaCapa(ByRef esaCapa As clsCapa) As Boolean
        Dim archivo As New clsArchivo
        grabaCapa = False
        ' A layer marked for deletion, or one with no file path, starts from an empty clsArchivo.
        ' That forces the save-file dialog below instead of writing over its old file.
        If esaCapa.bParaBorrar OrElse esaCapa.Archivo Is Nothing OrElse esaCapa.Archivo.NombreCompleto = "" Then
            archivo = New clsArchivo
        Else
            archivo = esaCapa.Archivo.clonaClase
        End If

        '' GRABAMOS LA CAPA SI NO ESTÁ EN EL DISCO
        If archivo.NombreCompleto = "" OrElse buscaDir(archivo.NombreCompleto) = "" Then
            archivo = New clsArchivo(esaCapa.Nombre & "." & esaCapa.ExtensionPorDefecto, esaCapa.Nombre, esaCapa.Descripcion, esaCapa.Filtro)
            archivo = buscaArchivo(False, archivo, "", esaCapa.Filtro)(0)
        End If
        ' An empty name after the dialog means nothing is written and the result is False.
        If archivo.NombreCompleto = "" Then Exit Function
        If Not esaCapa.ficheroCapaEscribe(archivo) Then Exit Function

        '' LA GRABAMOS 
        esaCapa.HayCambios = False
        esaCapa.bParaBorrar = False

        Return True
    End Function

    Public Function imagenCapa24(ByVal esaCapa As clsCapa) As Image
        Select Case esaCapa.Tipo_Capa
            Case TipoCapa.tipoShape
                Return My.Resources._24_ShapeFile
            Case TipoCapa.tipoDXF
                Return My.Resources._24_AutoCad
            Case TipoCapa.tipoRaster
                ' The raster icon depends on the raster kind: MDT rasters get the MDT icon and all
                ' others the satellite icon.
                If CType(esaCapa, clsCapaRaster).TipoImagen = clsCapaRaster.TipoRaster.MDT Then
                    Return My.Resources._24_MDT
                Else
                    Return My.Resources._24_Satelite
                End If
            Case TipoCapa.tipoDirectorio
                Return My.Resources._24_Carpeta
            Case TipoCapa.tipoGrafo
                Return My.Resources._24_Grafo
            Case TipoCapa.tipoImagen
                Return My.Resources._24_foto
            Case TipoCapa.tipoWrapper
                ' Wrapper layers share the MDT icon.
                Return My.Resources._24_MDT
            Case Else
                Return My.Resources._24_Desconocido
        End Select
    End Function
    ''' <summary>
    ''' The titulos and iconos arrays are filled in parallel, so index n of each describes the same
    ''' button. Option 0 builds six buttons (indices 0 to 5) and option 1 builds three. Any other
    ''' option returns Nothing.
    ''' </summary>
    Public Function instanciaFrmHerraCapaEdi(ByVal miFormu As Form, ByVal miCapa As clsCapa, ByVal nOpcion As Integer) As frmHerraCapaEdi
        Dim titulos() As String
        Dim iconos() As Bitmap
        Dim nBot As Integer
        Dim nRowUltiIzq As Integer
        Dim nUrlDerecha As Integer

        Select Case nOpcion
        Case 0
            ReDim titulos(5)
            ReDim iconos(5)
            nBot = 0

            titulos(nBot) = "Activar/desactivar herramientas"
            iconos(nBot) = My.Resources._24_flecha
            nBot += 1
            titulos(nBot) = "Grabar capa"
            iconos(nBot) = My.Resources._24_disco_azul
            nBot += 1
            titulos(nBot) = "Terminar edición"
            iconos(nBot) = My.Resources._24_exit
            nBot += 1
            titulos(nBot) = "Nuevo elemento"
            iconos(nBot) = My.Resources.t32_add
            nBot += 1
            titulos(nBot) = "Modificar elemento"
            iconos(nBot) = My.Resources._24_pencil
            nBot += 1
            titulos(nBot) = "Eliminar elemento"
            iconos(nBot) = My.Resources.t32_delete
            '' Fila a partir de la cual las herramientas se sitúan a la derecha
            nRowUltiIzq = 2  '' última fila normal antes de dejar hueco para situar otras a la derecha
            nUrlDerecha = 3
            Return frmHerraCapaEdi.Instance(0, miFormu, miCapa, titulos, iconos, nRowUltiIzq, nUrlDerecha)
        Case 1
            ReDim titulos(2)
            ReDim iconos(2)
            nBot = 0

            titulos(nBot) = "Añadir vértice/s"
            iconos(nBot) = My.Resources.t32_add
            nBot += 1
            titulos(nBot) = "Mover vértice/s"
            iconos(nBot) = My.Resources.t32_hand_point
            nBot += 1
            titulos(nBot) = "Eliminar vértice/s"
            iconos(nBot) = My.Resources.t32_delete
            '' Fila a partir de la cual las herramientas se sitúan a la derecha
            nRowUltiIzq = 3  '' última fila normal antes de dejar hueco para situar otras a la derecha
            nUrlDerecha = 1
            Return frmHerraCapaEdi.Instance(1, miFormu, miCapa, titulos, iconos, nRowUltiIzq, nUrlDerecha)
        Case Else
            Return Nothing
        End Select
    End Function
    ''' <summary>
    ''' If a file with the same base name and extension sExtensionInfo exists, its layer and field
    ''' list are loaded first. They are then passed as the external layer, so the data file is
    ''' merged into the info layer.
    ''' </summary>
    Public Function cargaCapaDesdeArchi(ByVal oArchivo As clsArchivo) As clsCapa
        Dim miCapaExt As clsCapa = Nothing
        Dim misCampos As ArrayList = Nothing

        If oArchivo.NombreCompleto <> "" Then
            Dim nTipoCapa As TipoCapa = tipoCapaSegunArchi(oArchivo)
            If nTipoCapa <> TipoCapa.ninguna Then

                Dim miCapaInfo As clsCapa = Nothing
                '' Si tiene informacion cargada en el archivo infometa
                If buscaDir(oArchivo.NombreSinExtension & "." & sExtensionInfo) <> "" Then
                    miCapaInfo = cargaInfoCapa(New clsArchivo(oArchivo.NombreSinExtension & "." & sExtensionInfo), misCampos)
                End If
                ''  Cargar con datos de info cargada
                miCapaExt = cargaCapaDesdeArchi(nTipoCapa, oArchivo, oArchivo.PathArchivo, miCapaInfo, misCampos)
            End If
        End If
        Return miCapaExt
    End Function


    Public Function cargaCapaDesdeArchi(ByVal nTipoCapa As TipoCapa, ByVal eseArchivo As clsArchivo) As clsCapa
        Select Case nTipoCapa
            Case TipoCapa.tipoShape
                cargaCapaDesdeArchi = New clsCapaShape(eseArchivo)
            Case TipoCapa.tipoDXF
                cargaCapaDesdeArchi = New clsCapaDxf(eseArchivo)
            Case TipoCapa.tipoRaster
                cargaCapaDesdeArchi = New clsCapaRaster(eseArchivo)
            Case TipoCapa.tipoDirectorio
                cargaCapaDesdeArchi = New clsCapaDir(eseArchivo)
            Case TipoCapa.tipoGrafo
                cargaCapaDesdeArchi = New clsCapaGrafo(eseArchivo)
            Case TipoCapa.tipoImagen
                cargaCapaDesdeArchi = New clsCapaImagen(eseArchivo)
            Case TipoCapa.tipoWrapper
                cargaCapaDesdeArchi = New clsCapaWrapper(eseArchivo)
            Case Else
                cargaCapaDesdeArchi = Nothing
        End Select

        '' Si es nulo salimos
        If cargaCapaDesdeArchi Is Nothing Then Exit Function
        ' A constructor that did not resolve a file name counts as a failed load, so Nothing is
        ' returned.
        If cargaCapaDesdeArchi.Archivo.NombreCompleto = "" Then cargaCapaDesdeArchi = Nothing
    End Function
    
    ''' <summary>
    ''' The caller's miCapaExt is returned unchanged when fExisteArchi does not report 2 or when the
    ''' layer cannot be built from the file.
    ''' </summary>
    Public Function cargaCapaDesdeArchi(ByVal nTipoCapa As TipoCapa, ByVal oArchivo As clsArchivo, _
            ByVal sDir As String, ByVal miCapaExt As clsCapa, ByVal misCampos As ArrayList) As clsCapa
        Dim oCampo As clsCampo
        Dim bEsValido As Boolean
        Dim miCapaInt As clsCapa
        Dim nOK As Byte
        Dim ffrmGeorreferencia As frmGeorreferencia
        Dim miCampoExt As clsCampo
        Dim miOldCursor As Cursor = Cursor.Current

        '' Si existe cargamos
        nOK = fExisteArchi(oArchivo, sDir)
        If nOK = 2 Then
            '' Nivel 1
            miCapaInt = cargaCapaDesdeArchi(nTipoCapa, oArchivo)
            If miCapaInt Is Nothing Then Return miCapaExt

            ' The wait cursor is set only after the early return above, and it is restored at the
            ' end of this branch.
            Cursor.Current = Cursors.WaitCursor

            '' Comprobamos si se carga externamente
            If miCapaExt Is Nothing Then
                '' COMPROBAMOS si es un una imagen sin georreferenciación
                bEsValido = True
                ' An image whose bounding rectangle has zero area has no georeference, so the user
                ' must supply one. If the dialog is not accepted, miCapaExt stays Nothing and the
                ' caller gets Nothing.
                If nTipoCapa = TipoCapa.tipoImagen AndAlso miCapaInt.BND.Area = 0 Then
                    bEsValido = False
                    ffrmGeorreferencia = New frmGeorreferencia(miCapaInt)
                    If ffrmGeorreferencia.ShowDialog() = DialogResult.OK Then
                        miCapaInt.Make(ffrmGeorreferencia.GeoRectangulo)
                        bEsValido = True
                    End If
                    ffrmGeorreferencia.Close()
                    ffrmGeorreferencia.Dispose()
                End If
                If bEsValido Then miCapaExt = miCapaInt
            Else
                '' Cargamos las PROPIEDADES COMUNES en la CapaExterna (clase clsCapa)
                '' Para mantener la vinculación con otras capas, elementos externos a la 
                '' clase Capa
                miCapaExt.Archivo = miCapaInt.Archivo.clonaClase

                miCapaExt.HayTabla = miCapaInt.HayTabla

                'Actualizamos si procede
                If nTipoCapa <> TipoCapa.tipoImagen OrElse miCapaInt.BND.Area <> 0 Then      ' no se cargan rectangulos
                    miCapaExt.xMin = miCapaInt.xMin
                    miCapaExt.yMin = miCapaInt.yMin
                    miCapaExt.xMax = miCapaInt.xMax
                    miCapaExt.yMax = miCapaInt.yMax
                End If

                'Actualizamos información con Capa interna
                Select Case miCapaExt.Tipo_Capa
                    Case TipoCapa.tipoShape
                        CType(miCapaExt, clsCapaShape).copiaClase(CType(miCapaInt, clsCapaShape), False)
                    Case TipoCapa.tipoDXF
                        CType(miCapaExt, clsCapaDxf).copiaClase(CType(miCapaInt, clsCapaDxf), False)
                    Case TipoCapa.tipoRaster
                        CType(miCapaExt, clsCapaRaster).copiaClase(CType(miCapaInt, clsCapaRaster), False)
                    Case TipoCapa.tipoDirectorio
                        CType(miCapaExt, clsCapaDir).copiaClase(CType(miCapaInt, clsCapaDir), False)
                    Case TipoCapa.tipoGrafo
                        CType(miCapaExt, clsCapaGrafo).copiaClase(CType(miCapaInt, clsCapaGrafo), False)
                        ' Graph layers take the file name as their layer name, replacing the name
                        ' copied from the info file.
                        miCapaExt.Nombre = oArchivo.NombreArchivo
                    Case TipoCapa.tipoImagen
                        CType(miCapaExt, clsCapaImagen).copiaClase(CType(miCapaInt, clsCapaImagen), False)
                    Case TipoCapa.tipoWrapper
                        CType(miCapaExt, clsCapaWrapper).copiaClase(CType(miCapaInt, clsCapaWrapper), False)
                    Case Else
                        ' An unhandled type yields Nothing, and the legend and field steps below
                        ' are skipped.
                        miCapaExt = Nothing
                End Select

                If Not miCapaExt Is Nothing Then

                    '' CARGAMOS LA LEYENDA
                    miCapaExt.cargaLeyenda()

                    '' Control de LEYENDA
                    If miCapaExt.MiLeyenda.Count = 0 Then
                        '' Qué pasa si no tiene
                        miCapaExt.MiLeyenda.Add(nuevoSimboloDefecto(0, "", miCapaExt.Tipo_Elemento))
                    End If

                    '' Actualizamos la información de los campos
                    If miCapaExt.HayTabla Then
                        If Not misCampos Is Nothing AndAlso misCampos.Count > 0 Then

                            ''actualizamos los campos desde la OBTENIDA de disco
                            For Each miCampoExt In misCampos
                                ' Fields from the info file that are missing in the table are
                                ' ignored. A blank alias falls back to the field name.
                                oCampo = miCapaExt.TablaCapa.buscaCampo(miCampoExt.Nombre)
                                If Not oCampo Is Nothing Then
                                    oCampo.MiAlias = If(miCampoExt.MiAlias.Trim() <> "", miCampoExt.MiAlias, miCampoExt.Nombre)
                                    oCampo.Visible = miCampoExt.Visible
                                End If
                            Next
                        End If
                    End If

                    '' Grabamos si se han introducido modificaciones (sólo clase trabajada es SHAPE POR AHORA LUEGO SEGUN VAYA FUNCIONANDO)
                    If miCapaExt.Modificaciones And TypeOf miCapaExt Is clsCapaShape Then
                        modificaFiltroCapa(CType(miCapaExt, clsCapaShape))  '' graba
                    End If
                End If
            End If

            Cursor.Current = miOldCursor
        End If
        Return miCapaExt
    End Function


    ''' <summary>
    ''' BUSCA 
    ''' </summary>
    ''' <returns></returns>
    Public Function buscaCapa() As clsCapa
        Dim miCapa As clsCapa
        Dim miListaArchi As New ArrayList
        Dim ficheroCapa As New clsArchivo

        ''objetos de la capa
        Dim sDirActual As String = dirActual
        ' Static: the starting folder for the dialog survives between calls. It is set from
        ' dirActual only on the first call, and afterwards it holds the folder of the last layer
        ' opened.
        Static sMiDir_PrimerCapa As String = sDirActual

        ''atributos necesarios para el dialogo
        Dim nTcapa As TipoCapa
        Dim sFiltro As String

        miCapa = Nothing

        '' control del elemento actual
        sFiltro = strShape & "|" & strDXF & "|" & strECW & "|" & _
                  strMDT & "|" & strDir & "|" & strImage & "|" & strSapCH

        miListaArchi = buscaArchivo(True, APLI_SAPOS_AVISO3, sMiDir_PrimerCapa, "", "shp", sFiltro, 1)
        ' The first list entry is the chosen file, and an empty NombreCompleto means no file was
        ' chosen.
        ficheroCapa = miListaArchi(0)
        If ficheroCapa.NombreCompleto <> "" Then
            If ficheroCapa.Nombre.Trim() = "" Then ficheroCapa.Nombre = ficheroCapa.NombreArchivo
            nTcapa = funCapas.tipoCapaSegunArchi(ficheroCapa)
            '' Creamos la capa y cargamos la informacion
            miCapa = funCapas.cargaCapaDesdeArchi(nTcapa, ficheroCapa)
            sMiDir_PrimerCapa = ficheroCapa.PathArchivo
        End If
        ' The current directory is reset to the one read on entry, whatever the dialog changed.
        Microsoft.VisualBasic.ChDir(sDirActual)

        Return miCapa

    End Function

    Public Function leeTablaDBF(ByVal sArchivo As clsArchivo, Optional ByVal bTambienLasFilas As Boolean = True) As clsTablaDBF

        ' The field definitions are copied from the header into the table. The header's subrecords
        ' are then cut down to one empty slot so the definitions are not held twice.
        Dim oTabla As New clsTablaDBF(1)
        Dim oCampo As clsCampo

        Try

            oTabla.Cabecera = leeCabeceraDBF(sArchivo.NombreCompleto)

            For Each oCampo In oTabla.Cabecera.subrecords
                oTabla.addCampo(oCampo.clonaClase)
            Next
            ReDim oTabla.Cabecera.subrecords(0)

            ' A header type of 0 or less means the file was not read as a DBF, so the result is
            ' Nothing. Any exception also gives Nothing.
            If oTabla.Cabecera.tipo > 0 Then
                ' Because AndAlso short-circuits, DBFrecarga runs only when bTambienLasFilas is
                ' True.
                oTabla.SoloEstaLaCabecera = Not (bTambienLasFilas AndAlso oTabla.DBFrecarga)
                Return oTabla
            Else
                Return Nothing
            End If

        Catch ex As Exception
            Return Nothing
        End Try

    End Function


End Module
