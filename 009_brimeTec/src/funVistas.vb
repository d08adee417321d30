' Links a clsVista map view to its layers and to screen drawing. It converts between map
' coordinates and canvas pixels, fits a map rectangle to the canvas proportions, and derives a
' scale number and a round scale-bar length. It also turns mouse tool input into identify, pan and
' zoom actions, loads layer files chosen by the user into the view, and edits layer properties
' through dialogs. The drawing helpers map each coordinate through the view's fUTM2Punto and then
' draw with GDI+.
Option Strict On
Option Explicit On
Option Infer Off

Imports System.Data
Imports System.Windows.Forms
Imports System.Drawing.Brushes
Imports funGene
Imports funGene.funGene
Imports funGene.funMates
Imports funGene.funTopo
Imports funGDI.funGDI
Imports funTrasero.Trasero
Imports brimeTec.funCapas

Public Module funVistas
    ''' <summary>
    ''' Used as the drag size, in the units of p1 and p2, above which zoom-in takes the dragged
    ''' rectangle as it is. It is also the 100 step that calculaTope returns.
    ''' </summary>
    Public Const margenZoomMax As Integer = 100
    Public Const relAreas As Single = 0.00001F

    ''' <summary>
    ''' Chooses which rectangle GetRecuadroMapa returns. In this module only Actual, the rectangle
    ''' currently shown, is requested.
    ''' </summary>
    Public Enum TipoRecuadroVista
        Actual = 0
        CapaActiva = 1 '{Se calcula  a partir de los diferentes objetos de un
        ZonaEstudio = 2 '{ Muestra  y no contempla los objetos}
        Maximo = 3 '{Se calcula  a partir de los rect}ngulos m}ximo y m}nimo de la capa activa
        ElementoSel = 4 '{Recuadro que engloba a los elementos seleccionados  de la capa activa}

        Anterior = 10
        Siguiente = 11
        Primero = 12
        Ultimo = 13

        LimiteMaximo = 20
        LimiteMinimo = 21
    End Enum

    'Comprueba si esa capa puede cambiar la imagen. Se da un rectángulo
    Public Function afectaVisualizacion(esaVista As clsVista, esaCapa As clsGeoRectangulo) As Boolean
        ' Returns True when the rectangle's BND overlaps the map area visible on the canvas. A
        ' clsCapa goes to the overload that also checks scale limits. The result is False if the
        ' view returns no rectangle.
        Dim bAfecta As Boolean = False
        Dim recLienzo As RectangleF
        Dim recVista As clsGeoRectangulo
        Dim recCapa As clsGeoRectangulo

        If TypeOf esaCapa Is clsCapa Then
            bAfecta = afectaVisualizacion(esaVista, CType(esaCapa, clsCapa))
        Else
            ' Built from the Lienzo's pixel size at origin 0,0, so that GetRecuadroMapa maps the
            ' whole canvas to map coordinates.
            recLienzo = New Rectangle(0, 0, esaVista.Lienzo.Width, esaVista.Lienzo.Height)
            recVista = esaVista.GetRecuadroMapa(recLienzo, TipoRecuadroVista.Actual)
            If recVista IsNot Nothing Then
                recCapa = esaCapa.BND
                If funGene.funTopo.interSect(recCapa, recVista) Then
                    bAfecta = True
                End If
            End If
        End If

        Return bAfecta
    End Function

    Public Function afectaVisualizacion(esaVista As clsVista, esaCapa As clsCapa) As Boolean
        Dim bAfecta As Boolean = False
        Dim recLienzo As RectangleF
        Dim recVista As clsGeoRectangulo
        Dim recCapa As clsGeoRectangulo

        ' Both scale bounds are inclusive. With limits 1000..5000, a view scale of 5000 passes and
        ' 5001 does not; when the scale fails, the extent is never tested.
        If esaCapa.EscalaMinima <= esaVista.EscalaVista And esaVista.EscalaVista <= esaCapa.EscalaMaxima Then
            recLienzo = New Rectangle(0, 0, esaVista.Lienzo.Width, esaVista.Lienzo.Height)
            recVista = esaVista.GetRecuadroMapa(recLienzo, TipoRecuadroVista.Actual)
            If recVista IsNot Nothing Then
                recCapa = esaCapa.BND
                If funGene.funTopo.interSect(recCapa, recVista) Then
                    bAfecta = True
                End If
            End If
        End If

        Return bAfecta
    End Function

    '''' <Resumen>
    '''' Permite ajustar el recuadro real al im}gen de mapa para maximizar el {rea visible
    '''' </Resumen>
    ''''
    '''' <parámetro nombre="areaLienzo">Área disponible en la pantalla</parámetro>
    '''' <parámetro nombre="areaReal">Rect}ngulo real del área de actuaci}n</parámetro>
    Public Function ajustaAreaMapa(areaLienzo As RectangleF, areaReal As clsGeoRectangulo) As clsGeoRectangulo
        ' Widens one side of areaReal so its width-to-height ratio matches the canvas, keeping the
        ' other side and centring the growth. uSx and uSy are pixels per map unit on each axis.
        Dim mapaX1 As Double
        Dim mapaX2 As Double
        Dim mapaY1 As Double
        Dim mapaY2 As Double
        Dim deltaY As Double
        Dim deltaX As Double

        Dim anchoMapa As Double = areaLienzo.Width
        Dim altoMapa As Double = areaLienzo.Height
        Dim anchoGeo As Double = areaReal.Ancho
        Dim altoGeo As Double = areaReal.Alto
        Dim uSx As Double
        Dim uSy As Double

        uSx = anchoMapa / anchoGeo
        uSy = altoMapa / altoGeo

        ' If the two ratios agree to three decimals, the same areaReal instance is returned
        ' unchanged.
        If Math.Round(uSx, 3) = Math.Round(uSy, 3) Then
            ajustaAreaMapa = areaReal
        Else
            ' Example: canvas 100x200, real 100x100 gives uSx 1 and uSy 2. The height becomes
            ' 200/1 = 200 units, yMin moves down by (200-100)/2 = 50, and yMax = yMin+200. Every
            ' coordinate goes through CInt, so the result holds whole units only.
            If uSy > uSx Then
                'Debemos ajustar el rectángulo real en vertical
                mapaX1 = CInt(areaReal.xMin)
                mapaX2 = CInt(areaReal.xMax)
                'Las dimensiones área verdaderas tienen q ser 
                'proporcionales a las del área en pantalla
                deltaY = CInt(altoMapa / uSx)
                mapaY1 = CInt(areaReal.yMin - (deltaY - altoGeo) / 2.0)
                mapaY2 = mapaY1 + CInt(deltaY)
            Else
                mapaY1 = CInt(areaReal.yMin)
                mapaY2 = CInt(areaReal.yMax)
                'Las dimensiones área verdaderas tienen q ser 
                'proporcionales a las del área en pantalla
                deltaX = CInt(anchoMapa / uSy)
                mapaX1 = CInt(areaReal.xMin - (deltaX - anchoGeo) / 2.0)
                mapaX2 = mapaX1 + CInt(deltaX)
            End If
            ajustaAreaMapa = New clsGeoRectangulo(CSng(mapaX1), CSng(mapaY1), CSng(mapaX2), CSng(mapaY2))
        End If
    End Function

    Public Function calculaEscala(nAnchoMapaPan As Single, nAnchoMapaExt As Single) As Integer
        'El factor de conversión del gráfico al terreno correcto
        Dim nDeltaPantallaEnPulg As Double = nAnchoMapaPan / nDpi
        Dim nDeltaExtremosEnMetros As Double = nAnchoMapaExt * 39.37F
        Dim nDeltaPantallaEnCm As Double = nDeltaExtremosEnMetros / nDeltaPantallaEnPulg

        ' Asignamos el factor de conversión del terreno al mapa como la escala
        calculaEscala = fMax(1, CInt(nDeltaPantallaEnCm))
    End Function

    ''' <summary>
    ''' Shows a properties dialog chosen by the layer type. On OK it copies the edited values back
    ''' into the same laCapa object and returns True. Cancel leaves the layer as it was and returns
    ''' False. The dialog is closed and disposed either way.
    ''' </summary>
    Public Function cambiaPropiedadesCapa(miFormu As IFormuConVista, ByRef laCapa As clsCapa) As Boolean
        Dim elShape As clsCapaShape
        Dim elDxf As clsCapaDxf
        Dim elRaster As clsCapaRaster
        Dim elImage As clsCapaImagen
        Dim elDir As clsCapaDir
        Dim elGrafo As clsCapaGrafo
        Dim nFue As Integer

        cambiaPropiedadesCapa = False

        Select Case laCapa.Tipo_Capa
            Case TipoCapa.tipoShape, TipoCapa.tipoDXF, TipoCapa.tipoRaster, TipoCapa.tipoImagen, TipoCapa.tipoDirectorio
                ' The dialog edits its own MiCapa. Only after OK is that copied into the caller's
                ' layer, through the subclass's copiaClase with False.
                Dim cProCapa As New frmProCapa_2(laCapa)
                If cProCapa.ShowDialog(miFormu.Formu) = System.Windows.Forms.DialogResult.OK Then
                    Select Case laCapa.Tipo_Capa
                        Case TipoCapa.tipoShape
                            elShape = CType(laCapa, clsCapaShape)
                            elShape.copiaClase(cProCapa.MiCapa, False)
                        Case TipoCapa.tipoDXF
                            elDxf = CType(laCapa, clsCapaDxf)
                            elDxf.copiaClase(cProCapa.MiCapa, False)
                        Case TipoCapa.tipoDirectorio
                            elDir = CType(laCapa, clsCapaDir)
                            elDir.copiaClase(cProCapa.MiCapa, False)
                        Case TipoCapa.tipoRaster
                            elRaster = CType(laCapa, clsCapaRaster)
                            elRaster.copiaClase(cProCapa.MiCapa, False)
                        Case TipoCapa.tipoImagen
                            elImage = CType(laCapa, clsCapaImagen)
                            elImage.copiaClase(cProCapa.MiCapa, False)
                        Case Else
                            laCapa.copiaClase(cProCapa.MiCapa)
                    End Select
                    cambiaPropiedadesCapa = True
                End If
                cProCapa.Close()
                cProCapa.Dispose()
            Case TipoCapa.tipoGrafo
                'Grafos
                elGrafo = CType(laCapa, clsCapaGrafo)

                ' Graph layers have their own dialog, which receives the owner form and the graph
                ' file's full name.
                Dim cProCapaGrafo As New frmGrafoPropis(miFormu, elGrafo, False, elGrafo.Archivo.NombreCompleto)
                If cProCapaGrafo.ShowDialog(miFormu.Formu) = System.Windows.Forms.DialogResult.OK Then
                    elGrafo = cProCapaGrafo.Grafo
                    elGrafo.HayCambios = cProCapaGrafo.HayCambios

                    If cProCapaGrafo.CambianLasFuentes Then
                        ' When the default fonts change, each node and arc label takes the default
                        ' font indexed by its type cast to Integer. This happens before the
                        ' copy-back so the new fonts travel with it.
                        elGrafo.FuentesDefecto = cProCapaGrafo.Grafo.FuentesDefecto
                        '
                        'Actualizamos tb el valor del nuevo texto en todos los elems q lo tengan por defecto
                        '
                        For Each eseNodo As clsGrafoEleNodo In elGrafo.ListaNodos
                            nFue = CInt(eseNodo.TipoNodo)
                            eseNodo.Simbolo.miTexto.Font = elGrafo.FuentesDefecto(nFue)
                        Next

                        For Each eseArco As clsGrafoEleArco In elGrafo.ListaArcos
                            nFue = CInt(eseArco.TipoArco)
                            eseArco.Simbolo.miTexto.Font = elGrafo.FuentesDefecto(nFue)
                        Next
                    End If

                    ' Copies the edited graph into the layer, gives the layer a clone of the
                    ' graph's Archivo and takes the change flag from the dialog.
                    CType(laCapa, clsCapaGrafo).copiaClase(elGrafo, False)
                    laCapa.Archivo = elGrafo.Archivo.clonaClase
                    laCapa.HayCambios = cProCapaGrafo.HayCambios
                    cambiaPropiedadesCapa = True
                End If
                cProCapaGrafo.Close()
                cProCapaGrafo.Dispose()
            Case Else
                'Ha pasado algo raro
                MsgBox("Pendiente de desarrollo", MsgBoxStyle.Information)
                MessageBox.Show("Pendiente de desarrollo", funGene.funDeclara.APLI_GENE_AVISO0, MessageBoxButtons.OK, MessageBoxIcon.Information)
        End Select

    End Function

    '''' <Resumen>
    '''' Se ejecuta una zona  qui a partir de los par}metros recibidos decide la acción
    '''' a realizar en el mapa
    '''' </Resumen>
    '''' <parámetro nombre="numOpcion"></parámetro>
    '''' <parámetro nombre="p1">El primer punto determina el inicio del object a detectar o la
    '''' primera esquina del rect}ngulo a analizar</parámetro>
    '''' <parámetro nombre="p2">El {ltimo punto se utiliza para detectar los objetos o la segunda
    '''' esquina del rect}ngulo de comprobación</parámetro>
    '''' <parámetro nombre="nMargenBusqueda">Margen de b{squeda en puntos del dispositivo de entrada</parámetro>
    '''' <parámetro nombre="nOpcion">Indica el tipo de herramienta que se quiere ejercutar sobre el recuadro</parámetro>
    '''' <parámetro nombre="eseEle">Devuelve el elemento geogr}fico encontrado</parámetro>
    '''' <parámetro nombre="miLista">Devuelve el registro con los datos del objeto encontrado</parámetro>
    '''' <parámetro nombre="sItem">En este par}metro se devuelve el texto extendido y traducido del
    '''' elemento detectado</parámetro>
    Public Function doAccion(esaVista As clsVista, numOpcion As Integer, p1 As PointF, p2 As PointF, nMargenBusqueda As Single,
        nOpcion As Integer, ByRef eseEle As clsGeoRectangulo, ByRef miLista As DataRow, ByRef sItem As String) As Boolean
        ' Runs the map tool numOpcion with p1 as the press point and p2 as the release point: 0
        ' highlights, 3 identifies, 4 pans, 1 zooms in and 2 zooms out. Only 0 and 3 can return
        ' True. The increments are start minus end.
        Dim nIncX As Double = p1.X - p2.X
        Dim nIncY As Double = p1.Y - p2.Y
        Dim nIncZ As Integer
        Dim nuevoRec As clsGeoRectangulo
        Dim centro As PointF

        doAccion = False

        Select Case numOpcion
            Case 0
                doAccion = doResalte(esaVista, p2, nMargenBusqueda, nOpcion, eseEle, miLista, sItem)
                ' Highlight counts as done whenever an element came back, even if doResalte itself
                ' returned False.
                If eseEle IsNot Nothing Then doAccion = True
            Case 3
                doAccion = doIdentify(esaVista, p2, nMargenBusqueda, nOpcion, eseEle, miLista, sItem)
            Case 4
                'Panorámica
                nuevoRec = esaVista.GetRecuadroMapa(TipoRecuadroVista.Actual).clonaClase
                nuevoRec.xMin = CSng(nuevoRec.xMin + nIncX)
                nuevoRec.yMin = CSng(nuevoRec.yMin + nIncY)
                nuevoRec.xMax = CSng(nuevoRec.xMax + nIncX)
                nuevoRec.yMax = CSng(nuevoRec.yMax + nIncY)

                esaVista.SetRecuadroMapa(nuevoRec, True, True, True, False)
            Case 1
                'Zoom +
                If Math.Abs(nIncX) > margenZoomMax Or Math.Abs(nIncY) > margenZoomMax Then
                    'Ha sido una zona amplia que se ha delimitado manualmente
                    nuevoRec = New clsGeoRectangulo(p1.X, p1.Y, p2.X, p2.Y)
                Else
                    If p1 = p2 Then
                        ' A click with no movement centres the view on the point, then sets 75% of
                        ' the resulting rectangle.
                        esaVista.centroVista(p1.X, p1.Y, p2.X, p2.Y)
                        nuevoRec = esaVista.GetRecuadroMapa(TipoRecuadroVista.Actual).clonaClase
                        nuevoRec = nuevoRec.EscalaRectangulo(0.75F)
                        esaVista.SetRecuadroMapa(nuevoRec, True, True, True, False)
                    Else
                        'A pelo
                        'Si no se han detectado los puntos necesarios los saco yo
                        nIncZ = 50
                        centro = New PointF((p1.X + p2.X) / 2, (p1.Y + p2.Y) / 2)

                        nuevoRec = New clsGeoRectangulo(centro.X - nIncZ, centro.Y - nIncZ, centro.X + nIncZ, centro.Y + nIncZ)
                    End If

                End If

                ' Applies the rectangle chosen by whichever zoom-in case ran.
                esaVista.SetRecuadroMapa(nuevoRec, True, True, True, False)
            Case 2
                ' Zoom-out centres on the points, then enlarges the current rectangle by 1.5.
                esaVista.centroVista(p1.X, p1.Y, p2.X, p2.Y)
                nuevoRec = esaVista.GetRecuadroMapa(TipoRecuadroVista.Actual).clonaClase
                nuevoRec = nuevoRec.EscalaRectangulo(1.5F)
                esaVista.SetRecuadroMapa(nuevoRec, True, True, True, False)
        End Select
    End Function

    Public Function doIdentify(esaVista As clsVista, pPunto As PointF, nMargenBusca As Single, nOpcion As Integer,
        ByRef eseEle As clsGeoRectangulo, ByRef miLista As DataRow, ByRef sItem As String) As Boolean
        doIdentify = False
        ' The search margin is at least 5, whatever the caller passes. When no row is found, sItem
        ' is left as it was and the result is False.
        miLista = esaVista.DoBusca(pPunto.X, pPunto.Y, fMax(5.0F, nMargenBusca), eseEle, nOpcion)
        If miLista IsNot Nothing Then
            ' The descriptive text comes from the active layer, whichever layer the found row
            ' belongs to.
            sItem = esaVista.capaActiva.muestraInfoElemento(miLista)
            doIdentify = True
        End If
    End Function

    Public Function doResalte(esaVista As clsVista, pPunto As PointF, nMargenBusca As Single, nOpcion As Integer,
        ByRef eseEle As clsGeoRectangulo, ByRef miLista As DataRow, ByRef sItem As String) As Boolean
        ' Highlight uses exactly the identify search, so both return the same element, row and
        ' text.
        doResalte = doIdentify(esaVista, pPunto, nMargenBusca, nOpcion, eseEle, miLista, sItem)

    End Function

    'Añade las capas del proyecto
    '''' <Resumen>
    '''' Busca todos los shapes en el directorio de trabajo y muestra un listado
    '''' al que sólo se le pueden añadir capas porque van todos los que hay
    '''' </Resumen>
    Public Function meteCapasEnVista(esaVista As clsVista) As Boolean
        ' Static, so it keeps its value between calls: it holds the folder of the last layer
        ' added, and the file dialog opens there next time.
        Static bw As String = ""
        Const originTrasr As Integer = 1
        Dim elArchi As clsArchivo
        Dim lArchivos As New ArrayList
        Dim lArchivosMultiples As ArrayList = Nothing
        Dim listaSap As ArrayList
        Dim dirAbrir As String
        Dim bArchi As Boolean
        Dim nTipo As TipoCapa

        ' The flow is: an optional saved layer list in the project folder, then a file dialog
        ' repeated until a choice is made, then adding each recognised file as a layer. The result
        ' is True if at least one layer was added.
        meteCapasEnVista = False
        bArchi = False  'nos servirá para saber si mostramos el dialog de búsqueda
        'Buscar capas del proyecto
        'Me traigo los shapes que hay en el directorio que me indican
        'Haríamos bien en comprobar q hay capas
        dirAbrir = esaVista.MiProyecto.DirCapas
        ' Tried only when the project layer folder is set and found. A trailing backslash is added
        ' so that file names can be appended to it.
        If dirAbrir <> "" AndAlso buscaDir(dirAbrir, FileAttribute.Normal) <> "" Then
            If dirAbrir.Substring(dirAbrir.Length - 1) <> "\" Then dirAbrir &= "\"

            elArchi = New clsArchivo(dirAbrir & sArchivoListaCapas, "", "", "")
            If buscaDir(elArchi.NombreCompleto(), FileAttribute.Normal) <> "" Then
                'Tiene una listado de ficheros guardados
                'Llamaríamosa a frmListado
                Dim cListadoCap As New frmListadoCapas(originTrasr, dirAbrir)
                Dim f As DialogResult = cListadoCap.ShowDialog

                ' On OK the list dialog's files are used. Cancel leaves with False. Any other
                ' result falls through to the file dialog.
                If f = Windows.Forms.DialogResult.OK Then
                    lArchivos = cListadoCap.losArchivos
                    bArchi = True
                ElseIf f = Windows.Forms.DialogResult.Cancel Then
                    cListadoCap.Close()
                    cListadoCap.Dispose()
                    Exit Function
                End If

                cListadoCap.Close()
                cListadoCap.Dispose()
            End If
        End If

        'Bucle para buscar
        Do While bArchi = False
            If bw = "" Then bw = esaVista.MiProyecto.DirCapas

            Dim sAcep As String = _
                "ESRI Shapefiles (*.shp)|*.shp|" & _
                "DXF AutoCad (*.dxf)|*.dxf|" & _
                strECW & "|" & strMDT & "|" & strDir & "|" & strImage & "|" & strSapCH & "|" & _
                "Listado de Capas (*." & sExtensionInfo & ")|" & sArchivoListaCapas


            ' The filter lets the user pick layer files or the saved layer list itself. An empty
            ' selection ends the loop with nothing to add.
            lArchivos = buscaArchivo(True, APLI_SAPOS_AVISO3, bw, "", "shp", sAcep, 0, False)
            bArchi = True

            If lArchivos.Count > 0 Then
                'comprobamos si es una lista de archivos cualquiera
                elArchi = CType(lArchivos.Item(0), clsArchivo)
                ' elArchi is declared outside the loop. If no name matches, it keeps the last
                ' file, so the test below succeeds only for a real list file.
                For Each elArchi In lArchivos
                    If elArchi.NombreArchivoExtension.ToLower = sArchivoListaCapas.ToLower Then Exit For
                Next

                If elArchi.NombreArchivoExtension.ToLower = sArchivoListaCapas.ToLower Then
                    'Se trata de una lista de archivos
                    'Debemos abrirla y procesarla
                    Dim cListadoCap As New frmListadoCapas(originTrasr, elArchi.PathArchivo)
                    Dim f As DialogResult = cListadoCap.ShowDialog

                    If f = Windows.Forms.DialogResult.OK Then
                        lArchivos = cListadoCap.losArchivos
                    ElseIf f = Windows.Forms.DialogResult.Cancel Then
                        Exit Function
                    Else
                        bArchi = False
                    End If

                    cListadoCap.Close()
                    cListadoCap.Dispose()

                End If
            End If
        Loop

        'Una vez que ya se han buscado todos los archivos
        'Habría que introducirlos todos sin preguntar y a ver q resulta
        For Each elArchi In lArchivos   'esas son las capas
            ' Files whose type is ninguna are skipped.
            nTipo = tipoCapaSegunArchi(elArchi)

            If nTipo <> TipoCapa.ninguna Then
                Dim miMeta As clsCapa = Nothing

                ' Metadata is loaded only when a sidecar file exists with the same base name and
                ' the sExtensionInfo extension.
                If buscaDir(elArchi.NombreSinExtension & "." & sExtensionInfo, FileAttribute.Normal) <> "" Then
                    miMeta = cargaInfoCapa(New clsArchivo(elArchi.NombreSinExtension & "." & sExtensionInfo, "", "", ""), listaSap)
                End If

                If esaVista.AddCapa(nTipo, elArchi, miMeta, listaSap) Then
                    ' bw is updated only when AddCapa succeeds.
                    bw = elArchi.PathArchivo
                    meteCapasEnVista = True
                End If
            End If
        Next
    End Function

    Public Function pintaEscala(ByRef esaVista As clsVista, g As Graphics, nTipo As Byte, nXX As Single, nYY As Single, anchoVista As Single, miFuente As Font) As RectangleF
        Dim myPuntoOri As PointF
        Dim myPenNegra As New Pen(Color.Black, 1)
        Dim myBrocha As SolidBrush = Nothing, laBrocha As SolidBrush
        Dim nHastaCuantos As Integer
        Dim i As Integer
        Dim nTam As Single
        Dim nDeltaX As Single, nDeltaY As Single
        Dim nTopX As Integer = 5
        Dim nSignaX As Integer
        Dim recuadroEscala As RectangleF
        Dim X1 As Single, Y1 As Single, X2 As Single, Y2 As Single
        Dim inicial As PointF, finalTope As PointF, final As PointF
        Dim recAct As clsGeoRectangulo = esaVista.RecuadroActual

        ' The scale comes from the pixel width against the map width. calculaTope rounds it to a
        ' bar distance, which is then converted to pixels. For example, a distance of 200 with 500
        ' px showing 2000 units gives nSignaX = 50 px.
        nHastaCuantos = calculaTope(calculaEscala(anchoVista, CSng(recAct.Ancho)))
        nSignaX = CInt(nHastaCuantos * anchoVista / recAct.Ancho)

        X1 = nXX
        Y1 = nYY
        X2 = X1 + nSignaX
        Y2 = Y1

        Select Case nTipo
            Case 0
                inicial.X = X1 : inicial.Y = Y1
                finalTope.X = X2 : finalTope.Y = Y2
                final = inicial
                ' Ten segments alternate, with odd ones black and even ones white. Each is
                ' nSignaX\10 wide by integer division, so 57 px gives ten 5 px segments and a 50
                ' px bar.
                For i = 1 To 10
                    finalTope.X = X1 + (i * (nSignaX \ 10)) : finalTope.Y = Y1
                    If myBrocha IsNot Nothing Then myBrocha.Dispose()
                    If i Mod 2 = 0 Then
                        myBrocha = New SolidBrush(Color.White)
                    Else
                        myBrocha = New SolidBrush(Color.Black)
                    End If
                    g.FillRectangle(myBrocha, final.X, final.Y, finalTope.X - final.X, nTopX)
                    final = finalTope
                Next

                ' The outline spans the segments actually drawn. The ticks at 0, the middle and
                ' the end are nTopX high, with labels placed nTopX+13 above and nTopX to the left.
                g.DrawRectangle(myPenNegra, inicial.X, inicial.Y, finalTope.X - inicial.X, nTopX)

                'Ponemos las marcas
                g.DrawLine(myPenNegra, inicial.X, inicial.Y, inicial.X, inicial.Y - nTopX)
                g.DrawString("0", miFuente, Black, inicial.X - nTopX, inicial.Y - (nTopX + 13))
                final.X = CInt((inicial.X + finalTope.X) / 2)
                g.DrawLine(myPenNegra, final.X, inicial.Y, final.X, inicial.Y - nTopX)
                g.DrawString(CStr(nHastaCuantos \ 2), miFuente, Black, final.X - nTopX, inicial.Y - (nTopX + 13))
                g.DrawLine(myPenNegra, finalTope.X, inicial.Y, finalTope.X, inicial.Y - nTopX)
                g.DrawString(CStr(nHastaCuantos), miFuente, Black, finalTope.X - nTopX, inicial.Y - (nTopX + 13))
        End Select

        myPenNegra.Dispose()
        If myBrocha IsNot Nothing Then myBrocha.Dispose()

        ' The returned box reaches 5*nTopX left of and above the origin. Its width is the bar plus
        ' 10*nTopX and its height is 8*nTopX, so 50 px gives 100x40.
        X1 = nXX - (5 * nTopX)
        Y1 = nYY - (5 * nTopX)
        nDeltaX = nSignaX + (10 * nTopX)
        nDeltaY = 8 * nTopX
        pintaEscala = New RectangleF(X1, Y1, nDeltaX, nDeltaY)
    End Function

    '''' <Resumen>
    '''' Esta parte dibuja la barra gr}fica
    '''' </Resumen>
    Public Sub pintaEscala(ByRef esaVista As clsVista, g As Graphics, nTipo As Byte)
        Dim myPuntoOri As PointF
        Dim myPenNegra As New Pen(Color.Black, 1)
        Dim myBrocha As SolidBrush = Nothing, laBrocha As SolidBrush
        Dim nHastaCuantos As Integer
        Dim i As Integer
        Dim nAltoEscala As Single
        Dim nTope As Integer = 5
        Dim nSignaX As Integer
        Dim inicial As PointF, final As PointF, mitad As PointF
        Dim Rec_Real_Act As clsGeoRectangulo = esaVista.RecuadroActual
        Dim ixOri As Integer, iyOri As Integer, ix2 As Integer, iy2 As Integer

        ' Uses the view's stored scale instead of computing one, and works in map units: the bar
        ' is nHastaCuantos units long.
        nHastaCuantos = calculaTope(esaVista.EscalaVista)

        ' The bar starts inset by 1/25 of the view height from xMin and yMin. With Alto 2500 that
        ' is 100 units.
        nAltoEscala = CSng(Rec_Real_Act.Alto / 25)
        ixOri = CInt(Rec_Real_Act.xMin + nAltoEscala) : iyOri = CInt(Rec_Real_Act.yMin + nAltoEscala)
        nSignaX = ixOri + nHastaCuantos : iy2 = iyOri

        inicial = esaVista.fUTM2Punto(ixOri, iyOri)
        mitad = inicial

        For i = 1 To 10
            ' Each segment end is converted from map units, so segment widths in pixels follow the
            ' view transform.
            final = esaVista.fUTM2Punto(ixOri + (i * (nHastaCuantos \ 10)), iyOri)
            If myBrocha IsNot Nothing Then myBrocha.Dispose()
            If i Mod 2 = 0 Then
                myBrocha = New SolidBrush(Color.White)
            Else
                myBrocha = New SolidBrush(Color.Black)
            End If

            g.FillRectangle(myBrocha, mitad.X, mitad.Y, final.X - mitad.X, nTope)
            mitad = final
        Next

        g.DrawRectangle(myPenNegra, inicial.X, inicial.Y, final.X - inicial.X, nTope)

        'Ponemos las marcas
        g.DrawLine(myPenNegra, inicial.X, inicial.Y, inicial.X, inicial.Y - nTope)
        g.DrawString("0", esaVista.Lienzo.Font, Black, inicial.X - nTope, inicial.Y - (nTope + 13))
        mitad.X = CInt((inicial.X + final.X) / 2)
        g.DrawLine(myPenNegra, mitad.X, inicial.Y, mitad.X, inicial.Y - nTope)
        g.DrawString(CStr(nHastaCuantos \ 2), esaVista.Lienzo.Font, Black, mitad.X - nTope, inicial.Y - (nTope + 13))
        g.DrawLine(myPenNegra, final.X, inicial.Y, final.X, inicial.Y - nTope)
        g.DrawString(CStr(nHastaCuantos), esaVista.Lienzo.Font, Black, final.X - nTope, inicial.Y - (nTope + 13))

        myPenNegra.Dispose()
        If myBrocha IsNot Nothing Then myBrocha.Dispose()
    End Sub

    ''' <summary>
    ''' Maps a scale number to a round distance that is lower for larger scales. For example, 3000
    ''' falls under the 5000 threshold and gives 200, and anything from 1000000 up gives 100000.
    ''' </summary>
    Private Function calculaTope(nnn As Integer) As Integer
        Select Case nnn
            'objetivo 50
            Case Is < 1000 : calculaTope = 50
                'objetivo 100
            Case Is < 2500 : calculaTope = margenZoomMax
                'objetivo 200
            Case Is < 5000 : calculaTope = 200
                'objetivo 500
            Case Is < 10000 : calculaTope = 500
                'objetivo 1000
            Case Is < 25000 : calculaTope = 1000
                'objetivo 2000
            Case Is < 50000 : calculaTope = 2000
                'objetivo 5000
            Case Is < 100000 : calculaTope = 5000
                'objetivo 10000
            Case Is < 250000 : calculaTope = 10000
                'objetivo 20000
            Case Is < 500000 : calculaTope = 20000
                'objetivo 50000
            Case Is < 1000000 : calculaTope = 50000
            Case Else : calculaTope = 100000
        End Select
    End Function

    Public Sub pintaLinea(esaVista As clsVista, ByRef g As Graphics, sItem As String, nX1 As Double, nY1 As Double, nX2 As Double, nY2 As Double, miLapiz As Pen)
        ' Both ends are converted with the view's transform before drawing.
        Dim puntoAux As PointF = esaVista.fUTM2Punto(nX1, nY1)
        Dim punto2 As PointF = esaVista.fUTM2Punto(nX2, nY2)
        g.DrawLine(miLapiz, puntoAux, punto2)
    End Sub

    Public Sub pintaPoligono(esaVista As clsVista, ByRef g As Graphics, sItem As String, nX1 As Double, nY1 As Double, ByRef sRistraXY As String, miLapiz As Pen, miBrocha As Brush)
        'This can go into a function
        Dim elShape As clsShapePoligono
        Dim recLienzo As Rectangle
        Dim recReal As clsGeoRectangulo
        ' Reads the polygon from the coordinate string with "&" and "#" as separators, using nX1
        ' and nY1 rounded to whole numbers. It is drawn against the current visible rectangle.
        elShape = funShapes.sacaPoligono(sRistraXY, CInt(nX1), CInt(nY1), "&", "#", True)
        recLienzo = New System.Drawing.Rectangle(0, 0, esaVista.Lienzo.Width, esaVista.Lienzo.Height)
        recReal = esaVista.GetRecuadroMapa(TipoRecuadroVista.Actual)
        elShape.dibujar(g, recLienzo, recReal, miLapiz, miBrocha, New funGDI.clsSimbolo(0), 1)
    End Sub

    Public Sub pintaPoligono(esaVista As clsVista, ByRef g As Graphics, miLinea As ArrayList, miLapiz As Pen, miBrocha As Brush)
        Dim c As Integer = 0
        Dim myPunto, myPunto2 As PointF
        ' The array is sized by the list count, so an empty list gives a zero-length point array.
        Dim myPuntos(miLinea.Count - 1) As PointF

        For Each myPunto In miLinea
            ' Each element is converted from map coordinates. An element that is not a PointF
            ' raises an invalid cast.
            myPuntos(c) = esaVista.fUTM2Punto(myPunto)
            c = c + 1
        Next

        funGDI.pintaPoligono(g, myPuntos, miLapiz, miBrocha)
    End Sub

    Public Sub pintaPunto(esaVista As clsVista, ByRef g As Graphics, sItem As String, nX1 As Double, nY1 As Double, nTipo As Integer, nTam As Integer, bEnMetros As Boolean, miLapiz As Pen, miBrocha As Brush)
        Dim nTam_Ele As Integer

        If bEnMetros Then
            ' In metres the size is nTam/scale*1000: 5 at scale 1000 gives 5 px and at 5000 gives
            ' 1 px. Sizes below 1 become 1.
            nTam_Ele = CInt(nTam / esaVista.EscalaVista * 1000)
        Else
            nTam_Ele = nTam
        End If

        nTam_Ele = fMax(1, nTam_Ele)
        ' Passes False because the size is already in pixels, so it is not converted a second
        ' time.
        pintaCirculo(esaVista, g, sItem, nX1, nY1, nTam_Ele, False, miLapiz, miBrocha)
    End Sub

    Public Sub pintaCirculo(esaVista As clsVista, ByRef g As Graphics, sItem As String, nX1 As Double, nY1 As Double, nRadio As Integer, bEnMetros As Boolean, miLapiz As Pen, miBrocha As Brush)
        Dim myPunto As PointF = esaVista.fUTM2Punto(nX1, nY1)

        If bEnMetros Then
            ' Uses the same metres-to-pixels rule as pintaPunto. The radius is at least 1 px.
            nRadio = CInt(nRadio / esaVista.EscalaVista * 1000)
        End If

        nRadio = fMax(1, nRadio)
        ' Fill is drawn before outline so the outline stays on top. Either one is skipped when it
        ' is Nothing.
        If miBrocha IsNot Nothing Then g.FillEllipse(miBrocha, myPunto.X - nRadio, myPunto.Y - nRadio, nRadio * 2, nRadio * 2)
        If miLapiz IsNot Nothing Then g.DrawEllipse(miLapiz, myPunto.X - nRadio, myPunto.Y - nRadio, nRadio * 2, nRadio * 2)
    End Sub

    Public Sub pintaTexto(esaVista As clsVista, ByRef g As Graphics, elTexto As String, nX1 As Double, nY1 As Double,
                          sAlineacion As AlineacionesTexto, laFont As Font, miColor As Color)
        ' The map point is converted to pixels, then alignment and drawing are left to
        ' funGDI.pintaTexto.
        Dim myPunto As PointF = esaVista.fUTM2Punto(nX1, nY1)
        funGDI.pintaTexto(g, myPunto.X, myPunto.Y, elTexto, laFont, miColor, sAlineacion, 0, True)
    End Sub

    Public Function CalCoorXY(xxx As Integer, nXY1 As Single, nXY2 As Single, nMin As Integer, nMax As Integer) As Single
        ' Linear mapping of xxx from nMin..nMax onto nXY1..nXY2. With 0..1000 onto 0..500, 400
        ' gives 200. Equal nMin and nMax divide by zero, giving infinity or NaN rather than an
        ' exception.
        Return nXY1 + (nXY2 - nXY1) / (nMax - nMin) * (xxx - nMin)
    End Function

    Public Function CalUtmXY(xxx As Single, nXY1 As Single, nXY2 As Single, nMin As Integer, nMax As Integer) As Integer
        ' The inverse of CalCoorXY, rounded to an Integer: 200 in 0..500 onto 0..1000 gives 400.
        Return CInt(nMin + (xxx - nXY1) * (nMax - nMin) / (nXY2 - nXY1))
    End Function

    Public Function fPunto2UTM(nX As Double, nY As Double, picPic As PictureBox, ByVal recReal As clsGeoRectangulo) As clsPunto
        Dim Xxx, Yyy As Double
        Dim pPto As clsPunto

        Xxx = CalUtmXY(CSng(nX), 0, picPic.Width - 1, CInt(recReal.xMin), CInt(recReal.xMax))
        ' The Y axis is flipped. Pixel row 0 maps to yMax and row Height-1 maps to yMin, because
        ' screen rows grow downward.
        Yyy = CalUtmXY(CSng(nY), picPic.Height - 1, 0, CInt(recReal.yMin), CInt(recReal.yMax))
        pPto = New clsPunto(CSng(Xxx), CSng(Yyy))
        fPunto2UTM = pPto
    End Function

    Public Function fUTM2Punto(nX As Double, nY As Double, recLienzo As Rectangle, ByVal recReal As clsGeoRectangulo) As PointF
        ' Inputs and bounds are rounded to whole units first. With xMin 0, xMax 1000 and a width
        ' of 501, X 500 gives 250. Y is flipped the same way as in fPunto2UTM.
        fUTM2Punto.X = CalCoorXY(CInt(nX), 0, recLienzo.Width - 1, CInt(recReal.xMin), CInt(recReal.xMax))
        fUTM2Punto.Y = CalCoorXY(CInt(nY), recLienzo.Height - 1, 0, CInt(recReal.yMin), CInt(recReal.yMax))
    End Function

End Module
