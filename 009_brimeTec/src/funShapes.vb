Imports funGene
Imports funGene.funCadenas
Imports funGene.funMates

Public Module funShapes
  'Capa de edición
  Private Const shpFileCode = 9994
  ''' <summary>
  ''' Separates source, number and description in the error messages.
  ''' </summary>
  Private Const sTab = "   "
  ''' <summary>
  ''' nJusD is both the point record length in 16-bit words and the alignment width used in
  ''' AVL_Escribe. Changing it for one use changes the other.
  ''' </summary>
  Private Const nJusD = 10
  Private Const nJusI = 15

  '*** [ TRATAMIENTO MEMORIA CAPAS VECTORIALES EN EDIC–N ] ***********************************
  Public Function creaParte(ByVal nIde As Integer, ByVal misPuntos() As PointF, _
                                 ByVal miTipo As TipoFormas) As clsShapePart
    'Informaci¢n: Creo una parte de Shape a trav‚s de una Matriz de Puntos
    Dim misParts As New ArrayList
    ' Built from the points kept by quitaPuntos with tolerance 0. calculos runs after the last Add
    ' so the extremes cover every point.
    Dim esePart As New clsShapePart(miTipo)
    Dim ePunto As PointF

    'Me aseguro que no aparecen puntos repetidos
    misParts = quitaPuntos(misPuntos, 0F)
    esePart.IDE = nIde

    Dim nOrden As Integer = 0
    For Each ePunto In misParts
      esePart.Add(ePunto)
    Next
    'Defino Extremos:
    esePart.calculos()
    Return esePart
  End Function
  ''' <summary>
  ''' The ArrayList must hold only PointF, or CopyTo throws. An empty list gives a zero-length
  ''' array.
  ''' </summary>
  Public Function creaParte(ByVal nIde As Integer, ByVal misPuntos As ArrayList, _
                            ByVal miTipo As TipoFormas) As clsShapePart
    'Informaci¢n: Creo una parte de Shape a trav‚s de un ArrayList de Puntos
    Dim misPtos(misPuntos.Count - 1) As PointF
    misPuntos.CopyTo(misPtos)
    Return creaParte(nIde, misPtos, miTipo)
  End Function
  Public Function creaPoligono(ByVal nIde As Integer, ByVal misPuntos() As PointF) As clsShapePoligono
    'Informaci¢n: Puntos del Shape a trav‚s de una matriz de Coordenadas
    'Ref.: funShapes.creaPoligono = miPoligono
    Dim miPoligono As New clsShapePoligono, ePart As clsShapePart
    miPoligono.IDE = nIde
    ePart = creaParte(1, misPuntos, TipoFormas.Poligonos)
    ' A polygon needs at least 3 points after repeats are removed. With fewer, it is returned with
    ' no parts.
    If ePart.Count() > 2 Then
      miPoligono.Add(ePart, 1)
    End If
    miPoligono.calculos()
    Return miPoligono
  End Function
  Public Function creaPoligono(ByVal nIde As Integer, ByVal misPuntos As ArrayList) As clsShapePoligono
    'Creo un pol¡gono Shape a partir de un ArrayList de Puntos
    Dim misPtos(misPuntos.Count - 1) As PointF
    misPuntos.CopyTo(misPtos)
    Return creaPoligono(nIde, misPtos)
  End Function
  Public Function creaPolilinea(ByVal nIde As Integer, ByVal misPuntos() As PointF) As clsShapePolilinea
    'Informaci¢n: Puntos del Shape a trav‚s de una matriz de Coordenadas
    'Ref.: funShapes.creaPolilinea = miPolilinea
    Dim miPolilinea As New clsShapePolilinea, ePart As New clsShapePart(TipoFormas.Lineas)
    miPolilinea.IDE = nIde
    ePart.IDE = 1
    For Each ePunto As PointF In misPuntos
      ePart.Add(ePunto)
    Next
    ' A line needs at least 2 points. Unlike creaParte, repeated points are kept here.
    If ePart.Count() > 1 Then
      ePart.calculos()
      miPolilinea.Add(ePart)
    End If
    miPolilinea.calculos()
    Return miPolilinea
  End Function
  Public Function creaPolilinea(ByVal nIde As Integer, ByVal misPuntos As ArrayList) As clsShapePolilinea
    'Informaci¢n: Puntos del Shape a trav‚s de una Arraylist()
    '-> Devuelvo una polil¡nea con los Puntos "misPuntos"
    '+ Ref.: funShapes.creaPolilinea = miPolilinea
    Dim misPtos(misPuntos.Count - 1) As PointF
    misPuntos.CopyTo(misPtos)
    Return creaPolilinea(nIde, misPtos)
  End Function
  Public Function creaPunto(ByVal nIde As Integer, ByVal pPunto As PointF) As clsShapePunto
    'Informaci¢n: Devuelvo el punto "PPunto" como elemento de tipo Shape
    Dim miPunto As New clsShapePunto(pPunto.X, pPunto.Y)
    miPunto.IDE = nIde
    miPunto.calculos()
    Return miPunto
  End Function

  '***   NOVEDADES PROYECTO 2.0 
  Public Function creaCapaShape(ByVal tipoShape As TipoFormas, _
                                ByVal nombreCapa As String, _
                                ByVal aEstructuraDBF As ArrayList) As clsCapaShape
    ' New layers start in edit mode, so shapes stay in memory until ShapeEscribe writes them.
    Dim laCapa As New clsCapaShape(nombreCapa, tipoShape, aEstructuraDBF)
    '- Ponemos la capa en modo edici¢n, para poder trabajar con ella:
    laCapa.ModoEdicion = True
    Return laCapa
  End Function
  ''' <summary>
  ''' filasDatos is matched to misElementos by position and needs at least as many rows. Each row
  ''' must be an Object array.
  ''' </summary>
  Public Function creaCapaShape(ByVal tipoShape As TipoFormas, _
                               ByVal nombreCapa As String, _
                               ByVal aEstructuraDBF As ArrayList, _
                               ByVal misElementos As ArrayList, _
                               ByVal filasDatos As ArrayList) As clsCapaShape
    'Proposito: Crea la capa con todos sus elementos, de acuerdo a sci/sch
    Dim i As Integer = 0, ele As clsShape
    Dim laCapa As clsCapaShape = creaCapaShape(tipoShape, nombreCapa, aEstructuraDBF)
    '-
    i = 0
    For Each ele In misElementos
      i = i + 1
      laCapa.Add(ele, CType(filasDatos.Item(i - 1), Object()))
    Next
    Return laCapa
  End Function
  Public Function devuelveElementosDeCapa(ByVal esaCapa As clsCapaShape) As ArrayList
    Dim misElementos As New ArrayList, nIDDBF As Integer
    Dim eleShape As clsShape, shapeClon As clsShape, fila As DataRow = Nothing
    Dim eleEsta As clsGeoRectangulo
    '- Sacamos los elementos de la capa (ya SIN DUPLICACION Y SIN NULOS):
    If esaCapa IsNot Nothing Then
      If esaCapa.Count() > 0 Then
        ' Only read-mode layers whose file opens are read; in edit mode the result is empty.
        If Not esaCapa.ModoEdicion Then
          If esaCapa.FileOpen() Then
            '-
            Try
            For Each eleEsta In esaCapa.Enumera()
              ' Index entries are numbered from 1, while ItemShape takes a 0-based position.
              eleShape = esaCapa.ItemShape(eleEsta.IDE - 1)
              If eleShape IsNot Nothing Then
                '2. Buscamos fila de esa GEC:
                fila = esaCapa.devuelveFila(eleEsta.IDE - 1, eleShape)
                ' The ID comes from the table's ID field when one is set and the row is found.
                ' Otherwise the 1-based record number is used.
                If fila Is Nothing Or esaCapa.TablaCapa.campoID = "" Then
                  nIDDBF = eleEsta.IDE
                Else
                  nIDDBF = CInt(fila(esaCapa.TablaCapa.campoID))
                End If

                '- 1. Hacemos una copia del objeto eleShape:
                shapeClon = eleShape.clonaClase()
                '- 3. Asignamos ID:
                shapeClon.IDE = nIDDBF
                ' Copies are returned, so changes made by the caller do not reach the layer.
                misElementos.Add(shapeClon)
                shapeClon = Nothing
              End If
            Next
            Finally
            esaCapa.FileClose()
            End Try
          End If
        End If
      End If
    End If
    '-
    Return misElementos
  End Function
  ''' <summary>
  ''' Same rules as devuelveElementosDeCapa, keeping only shapes marked as selected.
  ''' </summary>
  Public Function devuelveElementosSeleccionadosDeCapa(ByVal esaCapa As clsCapaShape) As List(Of clsShape)
    Dim misElementos As List(Of clsShape) = New List(Of clsShape), nIDDBF As Integer
    Dim eleShape As clsShape, shapeClon As clsShape, fila As DataRow = Nothing
    Dim eleEsta As clsGeoRectangulo
    '- Sacamos los elementos de la capa (ya SIN DUPLICACION Y SIN NULOS):
    If esaCapa IsNot Nothing Then
      If esaCapa.Count() > 0 Then
        If Not esaCapa.ModoEdicion Then
          If esaCapa.FileOpen() Then
            '-
            For Each eleEsta In esaCapa.Enumera()
              eleShape = esaCapa.ItemShape(eleEsta.IDE - 1)
              If eleShape IsNot Nothing Then
                If eleShape.Seleccionado Then
                  '2. Buscamos fila de esa GEC:
                  fila = esaCapa.devuelveFila(eleEsta.IDE - 1, eleShape)
                  If fila Is Nothing Or esaCapa.TablaCapa.campoID = "" Then
                    nIDDBF = eleEsta.IDE
                  Else
                    nIDDBF = CInt(fila(esaCapa.TablaCapa.campoID))
                  End If

                  '- 1. Hacemos una copia del objeto eleShape:
                  shapeClon = eleShape.clonaClase()
                  '- 3. Asignamos ID:
                  shapeClon.IDE = nIDDBF
                  misElementos.Add(shapeClon)
                  shapeClon = Nothing
                End If
              End If
            Next
            esaCapa.FileClose()
          End If
        End If
      End If
    End If
    '-
    Return misElementos
  End Function

  ''' <summary>
  ''' The array is sized by Count, so Enumera must yield exactly Count points.
  ''' </summary>
  Public Function parte2Matriz(ByVal miParte As clsShapePart) As PointF()
    'Saco un array de puntos con la definici¢n de un poligono/polilinea
    Dim misPtos((miParte.Count - 1)) As PointF, nOrden As Integer = 0
    For Each ePunto As PointF In miParte.Enumera()
      misPtos(nOrden) = ePunto
      nOrden = nOrden + 1
    Next
    Return misPtos
  End Function
  Public Function partesDePoli(ByVal miPoly As clsShape) As ArrayList
    'Informaci¢n: Me devuelve un ArrayList con las diferentes partes en
    'las que se divide un objeto poligonal (poligono o polil¡neas)
    Dim misPartes As ArrayList = Nothing, poliLinea As clsShapePolilinea, poliGono As clsShapePoligono
    ' Dispatch is by the exact runtime type name; any other type returns Nothing.
    Select Case TypeName(miPoly)
      Case "clsShapePolilinea"
        poliLinea = miPoly : misPartes = poliLinea.Enumera()
      Case "clsShapePoligono"
        poliGono = miPoly : misPartes = poliGono.Enumera()
      Case "clsShapePart"
        misPartes = New ArrayList() : misPartes.Add(miPoly)
    End Select
    Return misPartes
  End Function
  ''' <summary>
  ''' Builds a polygon from a string of parts. Each part ends with sSepaEnd and holds values, each
  ''' followed by sSepaDat, alternating X and Y. For example, uncompressed
  ''' "0&amp;0&amp;10&amp;0&amp;10&amp;10&amp;0&amp;0&amp;#" gives one closed part of 4 points. An
  ''' empty string returns an empty polygon.
  ''' </summary>
  Public Function sacaPoligono(ByVal sListaX_Y As String, ByVal xMin As Integer, ByVal yMin As Integer,
                               Optional ByVal sSepaDat As String = "&", Optional ByVal sSepaEnd As String = "#",
                               Optional ByVal bComprimido As Boolean = True) As clsShapePoligono
    'Objetivo: Saco un poligono en memoria a partir de una cadena que define cada uno de sus puntos
    'en la que cada par, est  codificado en base64
    'VERSION: 1.1
    '**- DEPENDENCIAS:
    'Ref.: funShapes.creaPoligono
    'Ref.: funGene.clsCambioBase
    Dim eSigue As Boolean
    Dim nPos As Integer, nPar As Integer, sTrozo As String, sResto As String, sPar As String
    Dim miParte() As ArrayList, ePart As clsShapePart
    Dim nPartes As Integer, nPActual As Integer, ePto As PointF, ePoli As New clsShapePoligono
    Dim nPt As Integer, nParte As Integer
    Dim cto1 As Integer, cto2 As Integer, nVeces As Integer
    Dim nOffsetX As Integer, nOffsetY As Integer
    Dim nPrimX As Integer, nPrimY As Integer
    Dim cBase As New clsCambioBase()
    '-
    sResto = sListaX_Y
    '1. CONTAMOS PARTES:
    If sResto = "" Then
      'SALIMOS
    Else
      'Obtenemos los pares de puntos:
      nPartes = numRepes(sResto, sSepaEnd)
      'Iniciamos array de partes en base a n§ de partes:
      ReDim miParte(nPartes - 1)
      For nPos = 0 To nPartes - 1
        miParte(nPos) = New ArrayList()
      Next
      '-
      nOffsetX = xMin : nOffsetY = yMin
      '3. Recorremos los trozos y los llevamos a pares de valores:
      nParte = 0
      nPActual = 0
      Do
        'Extraemos cada uno de los pares:
        nPt = 0
        nPos = InStr(sResto, sSepaEnd)
        'Verifico si existe otro par:
        If nPos = 0 Then
          Stop
        End If
        sTrozo = Mid(sResto, 1, nPos - 1)
        sResto = Mid(sResto, nPos + 1)
        '-
        eSigue = False
        Do
          ' A value not followed by sSepaDat is dropped, so the last Y of each part needs its
          ' separator too.
          nPar = InStr(sTrozo, sSepaDat)
          If nPar = 0 Then
            'Salimos:
            Exit Do
          End If
          'Examinamos el trozo:
          sPar = Trim(Mid(sTrozo, 1, nPar - 1))
          eSigue = Not eSigue
          If eSigue Then
            'Coordenada X:
            nPActual = nPActual + 1 : nPt = nPt + 1
            If bComprimido Then
              ' In compressed form, each value is converted by Base2Decimal and shifted by xMin or
              ' yMin. Plain values are used as they are, without the offset.
              cto1 = cBase.Base2Decimal(sPar) + nOffsetX
            Else
              cto1 = CInt(sPar)
            End If
          Else
            'Coordenada Y:
            If bComprimido Then
              cto2 = cBase.Base2Decimal(sPar) + nOffsetY
            Else
              cto2 = CInt(sPar)
            End If
            ePto = New PointF(cto1, cto2)
            '+ A§adimos el punto
            miParte(nParte).Add(ePto)
            ' The first point of each part is kept so the part can be checked for closure.
            If nPt = 1 Then
              nPrimX = cto1 : nPrimY = cto2
            End If
          End If
          '4. Seguimos con lo que resta:
          sTrozo = Mid(sTrozo, nPar + 1)
        Loop
        If nPrimX <> cto1 Or nPrimY <> cto2 Then Stop
        'No hay forma de saber si un poligono ha sido cerrado o no
        'por eso siempre recibiremos poligonos cerrados
        nParte = nParte + 1
      Loop While sResto <> ""
      'Dados los pares en que puede estar dividida el poligono saco las partes
      '-
      If nParte > 1 Then
        '-
        nVeces = 0
        ' The part with the most points becomes the main part; on a tie, the first one wins.
        For nPar = 0 To miParte.Length - 1
          If miParte(nPar).Count > nVeces Then
            nPt = nPar : nVeces = miParte(nPar).Count
          End If
        Next
        ' If even the largest part has 2 points or fewer, the empty polygon created at the start
        ' is returned.
        If nVeces > 2 Then
          'Creamos la parte ppal del poligono
          ePoli = New clsShapePoligono()
          ePoli.IDE = 1
          ePart = creaParte(1, miParte(nPt), TipoFormas.Poligonos)
          ePoli.Add(ePart, 1)
          '-
          nVeces = 1
          For nPar = 0 To miParte.Length - 1
            If nPar <> nPt Then
              ' Other parts with 3 or more points are numbered from 2. They are added with type 2
              ' only when relacionPartPart returns 2 against the main part.
              If miParte(nPar).Count > 2 Then
                nVeces = nVeces + 1
                ePart = creaParte(nVeces, miParte(nPar), TipoFormas.Poligonos)
                Dim ePos As Integer = relacionPartPart(ePoli.Item(0), ePart)
                If ePos = 2 Then
                  ePoli.Add(ePart, 2)
                Else
                  Stop
                End If
              End If
            End If
          Next
        End If
      Else
        'Aqui pueden entrar los elementos sueltos(mosquitos)
        ePoli = creaPoligono(1, miParte(0))
      End If
    End If
    Return ePoli
  End Function

  '*** [ LECTURA/ESCRITURA/INFO  SHAPEFILES ] ************************************************
  Private Function escribePunto(ByVal _miCapa As clsCapaShape, ByVal miPunto As clsShapePunto, _
                     ByVal nOrden As Integer, _
                     ByVal offset As Integer) As Integer
    'Funcion que escribe un punto en Shape
    Dim uPunt As PointF = CType(miPunto, PointF)

    'RESERVA ESPACIO PARA LA CABECERA DEL RECORD
    LetRecordHeader(_miCapa, nOrden, offset, nJusD)

    'ESCRIBE EN EL FICHERO SHAPE
    _miCapa.oAuxParaShapeFiles.ShpFileWriter.Write(1)   'Escribimos tipo punto:
    ' Coordinates are widened to Double because the file stores 8-byte doubles.
    _miCapa.oAuxParaShapeFiles.ShpFileWriter.Write(CDbl(uPunt.X))
    _miCapa.oAuxParaShapeFiles.ShpFileWriter.Write(CDbl(uPunt.Y))
    ' A point record holds a 4-byte type and two 8-byte doubles, which is 20 bytes or 10 words
    ' (nJusD). With the 4-word header, the next record starts 14 words later, e.g. 50 then 64.
    Return (4 + offset + nJusD)
  End Function
  Private Function escribePolilinea(ByVal _miCapa As clsCapaShape, ByVal miPoly As clsShapePolilinea, _
                           ByVal nOrden As Integer, _
                           ByVal offset As Integer) As Integer
    'Funcion que escribe una polilinea en Shape
    Dim ePart As clsShapePart, ePto As PointF
    Dim nRePaTo As Integer = 0, nLaLong As Integer = 0
    Dim nPtosT As Integer, nPart As Integer, nPto As Integer
    '- Repartimos la suma de tama¤os de las partes:
    For Each ePart In miPoly.Enumera()
      nRePaTo += ePart.Count()
    Next
    ' This is the content length in 16-bit words. The type (4 bytes), bounding box (32), part
    ' count (4) and point count (4) make 44 bytes, plus 4 bytes per part start and 16 per point.
    ' One part of 5 points gives (44 + 4 + 80) / 2 = 64 words. The byte total is always even, so
    ' the division is exact.
    nLaLong = (44 + 4 * miPoly.Count + 16 * nRePaTo) / 2
    'REESERVA ESPACIO PARA LA CABECERA DEL RECORD y escribe tama¤o de subregion
    LetRecordHeader(_miCapa, nOrden, offset, nLaLong)
    ' Type 3 is the shapefile polyline type. The readers reject a record whose type does not match
    ' the layer.
    _miCapa.oAuxParaShapeFiles.ShpFileWriter.Write(3)   'Escribimos tipo Poligono/Poliilinea
    'Coordenadas del boundingbox
    _miCapa.oAuxParaShapeFiles.ShpFileWriter.Write(CDbl(miPoly.xMin))
    _miCapa.oAuxParaShapeFiles.ShpFileWriter.Write(CDbl(miPoly.yMin))
    _miCapa.oAuxParaShapeFiles.ShpFileWriter.Write(CDbl(miPoly.xMax))
    _miCapa.oAuxParaShapeFiles.ShpFileWriter.Write(CDbl(miPoly.yMax))
    'Numero de Partes y numero de puntos
    _miCapa.oAuxParaShapeFiles.ShpFileWriter.Write(miPoly.Count)    'returns # of NumParts
    _miCapa.oAuxParaShapeFiles.ShpFileWriter.Write(nRePaTo)         'numpoints
    '--------
    nPto = 0          'related to Points array start (beginning of the part),index 0.
    ' Part starts are indexes into the single point array of the record. The first part starts at
    ' 0 and each later one at the running sum of earlier part sizes; parts of 5 and 3 points give
    ' 0 and 5.
    _miCapa.oAuxParaShapeFiles.ShpFileWriter.Write(nPto)
    ' The loop stops at Count - 2 because the first part's start was written above.
    For nPart = 0 To miPoly.Count - 2
      nPto += miPoly.Item(nPart).Count()
      _miCapa.oAuxParaShapeFiles.ShpFileWriter.Write(nPto)
    Next
    'Escribimos:
    For nPart = 0 To miPoly.Count - 1
      ePart = miPoly.Item(nPart)
      For nPtosT = 0 To ePart.Count() - 1
        ePto = ePart.Item(nPtosT)
        _miCapa.oAuxParaShapeFiles.ShpFileWriter.Write(CDbl(ePto.X))
        _miCapa.oAuxParaShapeFiles.ShpFileWriter.Write(CDbl(ePto.Y))
      Next
    Next
    ' The next record starts after this one: 4 words of record header plus the content length, all
    ' in 16-bit words as the .shx expects.
    Return (4 + offset + nLaLong)
  End Function
  Private Function escribePoligono(ByVal _miCapa As clsCapaShape, ByVal miPoly As clsShapePoligono, _
                          ByVal nOrden As Integer, _
                          ByVal offset As Integer) As Integer
    'Funcion que escribe un poligono en Shape
    Dim ePart As clsShapePart, ePto As PointF
    Dim nRePaTo As Integer = 0, nLaLong As Integer = 0
    Dim nPtosT As Integer, nPart As Integer, nPto As Integer
    '- Repartimos la suma de tama¤os de las partes:
    For Each ePart In miPoly.Enumera()
      nRePaTo += ePart.Count()
    Next
    nLaLong = (44 + 4 * miPoly.Count + 16 * nRePaTo) / 2
    'REESERVA ESPACIO PARA LA CABECERA DEL RECORD y escribe tama¤o de subregion
    LetRecordHeader(_miCapa, nOrden, offset, nLaLong)
    ' Type 5 is the shapefile polygon type; it must match the layer type when read back.
    _miCapa.oAuxParaShapeFiles.ShpFileWriter.Write(5)   'Escribimos tipo Poligono/Poliilinea
    'Coordenadas del boundingbox
    _miCapa.oAuxParaShapeFiles.ShpFileWriter.Write(CDbl(miPoly.xMin))
    _miCapa.oAuxParaShapeFiles.ShpFileWriter.Write(CDbl(miPoly.yMin))
    _miCapa.oAuxParaShapeFiles.ShpFileWriter.Write(CDbl(miPoly.xMax))
    _miCapa.oAuxParaShapeFiles.ShpFileWriter.Write(CDbl(miPoly.yMax))
    'Numero de Partes y numero de puntos
    _miCapa.oAuxParaShapeFiles.ShpFileWriter.Write(miPoly.Count)    'returns # of NumParts
    _miCapa.oAuxParaShapeFiles.ShpFileWriter.Write(nRePaTo)         'numpoints
    '--------
    nPto = 0          'related to Points array start (beginning of the part),index 0.
    _miCapa.oAuxParaShapeFiles.ShpFileWriter.Write(nPto)
    For nPart = 0 To miPoly.Count - 2
      nPto += miPoly.Item(nPart).Count()
      _miCapa.oAuxParaShapeFiles.ShpFileWriter.Write(nPto)
    Next
    'Escribimos:
    For nPart = 0 To miPoly.Count - 1
      ePart = miPoly.Item(nPart)
      For nPtosT = 0 To ePart.Count() - 1
        ePto = ePart.Item(nPtosT)
        _miCapa.oAuxParaShapeFiles.ShpFileWriter.Write(CDbl(ePto.X))
        _miCapa.oAuxParaShapeFiles.ShpFileWriter.Write(CDbl(ePto.Y))
      Next
    Next
    Return (4 + offset + nLaLong)
  End Function
  Private Function escribeNulo(ByVal _miCapa As clsCapaShape, ByVal miShp As clsShape, _
                      ByVal nOrden As Integer, _
                      ByVal offset As Integer) As Integer
    'Funcion que escribe un elemento Nulo
    'Control de Nulos
    '- Escribimos 2 bytes por cabecera, y 2 bytes de datos (4 en total):
    LetRecordHeader(_miCapa, nOrden, offset, 2)
    _miCapa.oAuxParaShapeFiles.ShpFileWriter.Write(0)
    ' The content is only the 4-byte null type (0), which is 2 words, plus the 4-word record
    ' header.
    Return (4 + offset + 2)
  End Function

  '- LECTURA
  Friend Function leeShape(ByVal _miCapa As clsCapaShape, ByVal eseEle As clsGeoRectangulo, ByVal bTambienDatos As Boolean) As clsShape
    'Proposito: Lee un record de SHP (usado por los moldes), y devuelve la forma
    Dim esaForma As clsShape = Nothing
    ' Returns Nothing when the layer is not open or its type is none of point, line or polygon.
    If _miCapa.Abierto Then
      Select Case _miCapa.Tipo_Elemento
        Case TipoFormas.Puntos
          esaForma = ReadPoint(_miCapa, eseEle.IDE, bTambienDatos)
        Case TipoFormas.Poligonos
          esaForma = ReadPolygon(_miCapa, eseEle.IDE, bTambienDatos)
        Case TipoFormas.Lineas
          esaForma = ReadPolyLine(_miCapa, eseEle.IDE, bTambienDatos)
      End Select
    End If
    '-
    If Not esaForma Is Nothing Then
      '-
      esaForma.IDE = eseEle.IDE
      ' ID, visibility and selection come from the index entry, not from the file.
      esaForma.Visible = eseEle.Visible
      esaForma.Seleccionado = eseEle.Seleccionado

      'si bTambienDatos = TRUE
      If bTambienDatos Then
        ' Derived values are computed only when the parts were read.
        esaForma.calculos()
      End If
    End If
    Return esaForma
  End Function
  Private Function ReadPoint(ByVal _miCapa As clsCapaShape, ByVal Index As Integer, ByVal bTambienDatos As Boolean) As clsShapePunto
    'Funcion que lee un punto de un Shape y devuelve su coordenada X,Y
    'Devolvemos Nada
    Dim nPt As clsShapePunto = Nothing
    Dim eTipo As TipoFormas, ptox As Double, ptoy As Double
    ' Every Err.Raise below jumps to ERR_handel, which shows a message box and returns Nothing.
    ' Callers get Nothing, not an exception.
    On Error GoTo ERR_handel
    If ConsultaOffset(_miCapa, Index) Then
      ' The .shx stores the record offset in 16-bit words, so it is doubled to get the byte
      ' position of the record in the .shp.
      GetRecordHeader(_miCapa, _miCapa.oAuxParaShapeFiles.ShxRecordHeader.offset * 2)
      ' The record number read from the .shp must equal the one requested. A mismatch means the
      ' .shp and .shx disagree, and the read is abandoned.
      If _miCapa.oAuxParaShapeFiles.ShpRecordHeader.RecordNumber = Index Then
        eTipo = tipoShape(CType(_miCapa.oAuxParaShapeFiles.ShpFileReader.ReadInt32, SHAPEFILETYPE))
        If eTipo <> _miCapa.Tipo_Elemento Or eTipo = TipoFormas.Ninguna Then
          Err.Raise(ERRORCODES.ShapeNotMatch, "funShapes.ReadPoint", APLI_SAPOS_ERROR_03 & ".")
        End If
        ptox = _miCapa.oAuxParaShapeFiles.ShpFileReader.ReadDouble()
        ptoy = _miCapa.oAuxParaShapeFiles.ShpFileReader.ReadDouble()
        nPt = New clsShapePunto(CSng(ptox), CSng(ptoy))
      Else
        Err.Raise(ERRORCODES.RecordsNotMatch, "funShapes.ReadPoint", APLI_SAPOS_ERROR_04 & ".")
      End If
    Else
      Err.Raise(ERRORCODES.OffsetPastEOF, "funShapes.ReadPoint", APLI_SAPOS_ERROR_05 & ".")
    End If
    Return nPt
ERR_handel:
    MsgBox("procedure: ReadPoint(funShapes) " & Err.Source & sTab & Err.Number & sTab & Err.Description)
    Return Nothing
  End Function
  Private Function ReadPolyLine(ByVal _miCapa As clsCapaShape, ByVal Index As Integer, ByVal bTambienDatos As Boolean) As clsShapePolilinea
    'Funcion que lee una polil¡nea de un Shape y devuelve todos los puntos
    'que forman las partes
    'Devolvemos Nada
    '- PARTES DE UNA POLILINEA/POLIGONO ->
    Dim nPtosLinea As clsShapePart, nPoligono As clsShapePolilinea = Nothing
    Dim eTipo As TipoFormas
    Dim nNumParts As Integer, nNumPoint As Integer, PartIndex() As Integer
    Dim x As Double, y As Double, i As Integer, j As Integer
    On Error GoTo ERR_handel

    If ConsultaOffset(_miCapa, Index) Then
      GetRecordHeader(_miCapa, _miCapa.oAuxParaShapeFiles.ShxRecordHeader.offset * 2)
      If _miCapa.oAuxParaShapeFiles.ShpRecordHeader.RecordNumber = Index Then
        eTipo = tipoShape(CType(_miCapa.oAuxParaShapeFiles.ShpFileReader.ReadInt32, SHAPEFILETYPE))
        If eTipo <> _miCapa.Tipo_Elemento Or eTipo = TipoFormas.Ninguna Then
          Err.Raise(ERRORCODES.ShapeNotMatch, "funShapes.ReadPolyLine", APLI_SAPOS_ERROR_03 & ".")
        End If

        '-XMin,YMin,XMax,YMax of bounding box coordinates
        nPoligono = New clsShapePolilinea
        ' Coordinates are narrowed from Double to Single, which keeps about 7 significant digits.
        ' For example, 4,500,000.37 is stored as 4,500,000.5.
        nPoligono.xMin = CSng(_miCapa.oAuxParaShapeFiles.ShpFileReader.ReadDouble)
        nPoligono.yMin = CSng(_miCapa.oAuxParaShapeFiles.ShpFileReader.ReadDouble)
        nPoligono.xMax = CSng(_miCapa.oAuxParaShapeFiles.ShpFileReader.ReadDouble)
        nPoligono.yMax = CSng(_miCapa.oAuxParaShapeFiles.ShpFileReader.ReadDouble)
        nPoligono.Make()

        ' Without bTambienDatos, only the bounding box is read and the shape gets no parts.
        If bTambienDatos Then
          '-
          ' Read the number of parts and points
          nNumParts = _miCapa.oAuxParaShapeFiles.ShpFileReader.ReadInt32
          nNumPoint = _miCapa.oAuxParaShapeFiles.ShpFileReader.ReadInt32
          ' These counts come from the file. Checking them against the bytes left in the stream (4
          ' per part index, 16 per point) stops a corrupt record from causing a huge ReDim or a
          ' read past the end. Long arithmetic keeps large counts from overflowing.
          If nNumParts < 0 OrElse nNumPoint < 0 OrElse _
             4L * nNumParts + 16L * nNumPoint > _miCapa.oAuxParaShapeFiles.ShpFileReader.BaseStream.Length - _miCapa.oAuxParaShapeFiles.ShpFileReader.BaseStream.Position Then
            Err.Raise(ERRORCODES.ErrorLectura, "funShapes.ReadPolyLine", APLI_GENE_AVISO111 & ".")
          End If

          ' Read in the parts array
          ReDim PartIndex(nNumParts)
          For i = 0 To nNumParts - 1
            PartIndex(i) = _miCapa.oAuxParaShapeFiles.ShpFileReader.ReadInt32()
            ' Each part start must lie in 0..nNumPoint and must not decrease, so every part read
            ' below covers a non-negative range of points.
            If PartIndex(i) < 0 OrElse PartIndex(i) > nNumPoint OrElse (i > 0 AndAlso PartIndex(i) < PartIndex(i - 1)) Then
              Err.Raise(ERRORCODES.ErrorLectura, "funShapes.ReadPolyLine", APLI_GENE_AVISO111 & ".")
            End If
          Next
          ' A sentinel equal to the point count closes the last part, which is why PartIndex has
          ' nNumParts + 1 slots. With starts 0 and 5 and 8 points, part 1 takes points 0-4 and
          ' part 2 takes points 5-7.
          PartIndex(i) = nNumPoint

          ' Read in the Points array
          For i = 0 To nNumParts - 1
            nPtosLinea = New clsShapePart(TipoFormas.Lineas)
            nPtosLinea.IDE = i + 1
            For j = PartIndex(i) To PartIndex(i + 1) - 1
              x = _miCapa.oAuxParaShapeFiles.ShpFileReader.ReadDouble()
              y = _miCapa.oAuxParaShapeFiles.ShpFileReader.ReadDouble()
              nPtosLinea.Add(New PointF(CSng(x), CSng(y)))
            Next
            nPtosLinea.calculos()

            nPoligono.Add(nPtosLinea)
          Next
        End If
      Else
        Err.Raise(ERRORCODES.RecordsNotMatch, "funShapes.ReadPolyLine", APLI_SAPOS_ERROR_04 & ".")
      End If
    Else
      Err.Raise(ERRORCODES.OffsetPastEOF, "funShapes.ReadPolyLine", APLI_SAPOS_ERROR_05 & ".")
    End If
    Return nPoligono
ERR_handel:
    MsgBox("procedure: ReadPolyLine(funShapes) " & Err.Source & sTab & Err.Number & sTab & Err.Description)
    Return Nothing
  End Function
  Private Function ReadPolygon(ByVal _miCapa As clsCapaShape, ByVal Index As Integer, ByVal bTambienDatos As Boolean) As clsShapePoligono
    'Funcion que lee un poligono de un Shape y devuelve todos los puntos
    'que forman las partes
    'Devolvemos Nada
    '- PARTES DE UN POLIGONO ->
    Dim nPtosLinea As clsShapePart, nPoligono As clsShapePoligono = Nothing
    Dim eTipo As TipoFormas
    Dim nNumParts As Integer, nNumPoint As Integer, PartIndex() As Integer, x As Double, y As Double
    Dim i As Integer, j As Integer
    On Error GoTo ERR_handel

    If ConsultaOffset(_miCapa, Index) Then
      GetRecordHeader(_miCapa, _miCapa.oAuxParaShapeFiles.ShxRecordHeader.offset * 2)
      If _miCapa.oAuxParaShapeFiles.ShpRecordHeader.RecordNumber = Index Then
        eTipo = tipoShape(CType(_miCapa.oAuxParaShapeFiles.ShpFileReader.ReadInt32, SHAPEFILETYPE))
        If eTipo <> _miCapa.Tipo_Elemento Or eTipo = TipoFormas.Ninguna Then
          Err.Raise(ERRORCODES.ShapeNotMatch, "funShapes.ReadPolygon", APLI_SAPOS_ERROR_03 & ".")
        End If

        '-XMin,YMin,XMax,YMax of bounding box coordinates
        nPoligono = New clsShapePoligono
        nPoligono.xMin = CSng(_miCapa.oAuxParaShapeFiles.ShpFileReader.ReadDouble())
        nPoligono.yMin = CSng(_miCapa.oAuxParaShapeFiles.ShpFileReader.ReadDouble())
        nPoligono.xMax = CSng(_miCapa.oAuxParaShapeFiles.ShpFileReader.ReadDouble())
        nPoligono.yMax = CSng(_miCapa.oAuxParaShapeFiles.ShpFileReader.ReadDouble())
        nPoligono.Make()

        If bTambienDatos Then
          '-
          ' Read the number of parts and points
          nNumParts = _miCapa.oAuxParaShapeFiles.ShpFileReader.ReadInt32
          nNumPoint = _miCapa.oAuxParaShapeFiles.ShpFileReader.ReadInt32
          If nNumParts < 0 OrElse nNumPoint < 0 OrElse _
             4L * nNumParts + 16L * nNumPoint > _miCapa.oAuxParaShapeFiles.ShpFileReader.BaseStream.Length - _miCapa.oAuxParaShapeFiles.ShpFileReader.BaseStream.Position Then
            Err.Raise(ERRORCODES.ErrorLectura, "funShapes.ReadPolygon", APLI_GENE_AVISO111 & ".")
          End If

          ' Read in the parts array
          ReDim PartIndex(nNumParts)
          For i = 0 To nNumParts - 1
            PartIndex(i) = _miCapa.oAuxParaShapeFiles.ShpFileReader.ReadInt32()
            If PartIndex(i) < 0 OrElse PartIndex(i) > nNumPoint OrElse (i > 0 AndAlso PartIndex(i) < PartIndex(i - 1)) Then
              Err.Raise(ERRORCODES.ErrorLectura, "funShapes.ReadPolygon", APLI_GENE_AVISO111 & ".")
            End If
          Next
          PartIndex(i) = nNumPoint

          ' Read in the Points array
          For i = 0 To nNumParts - 1
            nPtosLinea = New clsShapePart(TipoFormas.Poligonos)
            nPtosLinea.IDE = i + 1
            For j = PartIndex(i) To PartIndex(i + 1) - 1
              x = _miCapa.oAuxParaShapeFiles.ShpFileReader.ReadDouble()
              y = _miCapa.oAuxParaShapeFiles.ShpFileReader.ReadDouble()
              nPtosLinea.Add(New PointF(CSng(x), CSng(y)))
            Next
            nPtosLinea.calculos()
            nPoligono.Add(nPtosLinea, 0)
          Next
        End If
      Else
        Err.Raise(ERRORCODES.RecordsNotMatch, "funShapes.ReadPolygon", APLI_SAPOS_ERROR_04 & ".")
      End If
    Else
      Err.Raise(ERRORCODES.OffsetPastEOF, "funShapes.ReadPolygon", APLI_SAPOS_ERROR_05 & ".")
    End If
    Return nPoligono
ERR_handel:
    MsgBox("procedure: ReadPolygon(funShapes) " & Err.Source & sTab & Err.Number & sTab & Err.Description)
    Return Nothing
  End Function
  '-
  Private Function ConsultaOffset(ByVal _miCapa As clsCapaShape, ByVal RecordNumber As Long) As Boolean
    'Funcion que a partir de un numero de elemento devuelve su offset dentro del shapefile
    Dim ShxOffset As Long
    On Error GoTo ERR_handel
    'ir al offset del record en .SHX --------------------------
    If RecordNumber = 1 Then
      ShxOffset = Len(_miCapa.oAuxParaShapeFiles.ShxMainFileHeader)
    Else
      ' Entry n of the .shx starts after the main header and n - 1 earlier entries. With the
      ' 100-byte header and 8-byte entries, record 3 starts at byte 100 + 2 * 8 = 116. Record
      ' numbers are 1-based.
      ShxOffset = Len(_miCapa.oAuxParaShapeFiles.ShxMainFileHeader) + ((RecordNumber - 1) * Len(_miCapa.oAuxParaShapeFiles.ShxRecordHeader))
    End If

    ' FileLength is in 16-bit words, so it is doubled before comparing it with the byte offset. A
    ' record number past the last index entry returns False instead of seeking beyond the file.
    If ShxOffset > _miCapa.oAuxParaShapeFiles.ShxMainFileHeader.FileLength * 2 - 7 Then
      'Error: Offset Out of File
      Return False
    Else
      _miCapa.oAuxParaShapeFiles.ShxFileReader.BaseStream.Seek(ShxOffset, IO.SeekOrigin.Begin)
      With _miCapa
        .oAuxParaShapeFiles.ShxRecordHeader.offset = _miCapa.oAuxParaShapeFiles.ShxFileReader.ReadInt32()
        .oAuxParaShapeFiles.ShxRecordHeader.ContentLength = _miCapa.oAuxParaShapeFiles.ShxFileReader.ReadInt32()

        .oAuxParaShapeFiles.ShxRecordHeader.ContentLength = Swap_32(.oAuxParaShapeFiles.ShxRecordHeader.ContentLength)
        .oAuxParaShapeFiles.ShxRecordHeader.offset = Swap_32(.oAuxParaShapeFiles.ShxRecordHeader.offset)
      End With
      Return True
    End If
ERR_handel:
    Err.Source = "funShapes.ConsultaOffset"
    MsgBox("procedure: ConsultaOffset(funShapes) " & Err.Source & sTab & Err.Number & sTab & Err.Description)
    Return False
  End Function
  ''' <summary>
  ''' The result is stored in Abierto, which leeShape checks before reading.
  ''' </summary>
  Friend Function abreSHP_SHX(ByVal _miCapa As clsCapaShape) As Boolean
    _miCapa.Abierto = abreSHP_SHX(_miCapa.Archivo, _miCapa)
    Return _miCapa.Abierto
  End Function
  ''' <summary>
  ''' Opens the .shx and .shp readers and loads both main headers. Errors raised inside the Try are
  ''' swallowed, and the result stays False.
  ''' </summary>
  Private Function abreSHP_SHX(ByVal eseArchi As clsArchivo, ByVal _miCapa As clsCapaShape) As Boolean
    'Funcion que la abre y pone punteros necesarios para futuras lecturas del ShapeFile
    abreSHP_SHX = False
    Dim sFile As String, eStream As System.IO.Stream
    Try
      If buscaDir(eseArchi.NombreCompleto, FileAttribute.Normal) = "" Then
        Err.Raise(ERRORCODES.FileDoesNotExist, "funShapes.abreSHP_SHX", APLI_GENE_AVISO106 & " " & eseArchi.NombreCompleto)
      Else
        '- Abrimos SHX:
        sFile = eseArchi.NombreSinExtension() & ".shx"
        If buscaDir(sFile, FileAttribute.Normal) = "" Then
          Err.Raise(ERRORCODES.FileDoesNotExist, "funShapes.abreSHP_SHX", APLI_GENE_AVISO106 & " " & sFile)
        Else
          eStream = New System.IO.FileStream(sFile, IO.FileMode.Open, IO.FileAccess.Read)
          _miCapa.oAuxParaShapeFiles.ShxFileReader = New System.IO.BinaryReader(eStream)

          '- Abrimos SHP:
          eStream = New System.IO.FileStream(eseArchi.NombreCompleto, IO.FileMode.Open, IO.FileAccess.Read)
          _miCapa.oAuxParaShapeFiles.ShpFileReader = New System.IO.BinaryReader(eStream)

          '-Read shx MainFiler-----------------------------------------
          CabeceraLee(_miCapa.oAuxParaShapeFiles.ShxMainFileHeader, _miCapa.oAuxParaShapeFiles.ShxFileReader)
          ' The first seven header words are big-endian. Version, type and bounding box are
          ' little-endian and are left as read.
          With _miCapa.oAuxParaShapeFiles.ShxMainFileHeader
            .FileCode = Swap_32(.FileCode)
            .FileLength = Swap_32(.FileLength)
            .u1 = Swap_32(.u1)
            .u2 = Swap_32(.u2)
            .u3 = Swap_32(.u3)
            .u4 = Swap_32(.u4)
            .u5 = Swap_32(.u5)
          End With

          ' After swapping, a valid file code is 9994. Otherwise the reader is closed and opening
          ' fails.
          If _miCapa.oAuxParaShapeFiles.ShxMainFileHeader.FileCode <> shpFileCode Then
            _miCapa.oAuxParaShapeFiles.ShxFileReader.Close()
            _miCapa.oAuxParaShapeFiles.ShxFileReader = Nothing
            Err.Raise(ERRORCODES.InvalidShapeFile, "funShapes.abreSHP_SHX", APLI_SAPOS_ERROR_06 & ".")
          End If

          '-Read shp MainFiler-----------------------------------------
          CabeceraLee(_miCapa.oAuxParaShapeFiles.ShpMainFileHeader, _miCapa.oAuxParaShapeFiles.ShpFileReader)
          With _miCapa.oAuxParaShapeFiles.ShpMainFileHeader
            .FileCode = Swap_32(.FileCode)
            .FileLength = Swap_32(.FileLength)
            .u1 = Swap_32(.u1)
            .u2 = Swap_32(.u2)
            .u3 = Swap_32(.u3)
            .u4 = Swap_32(.u4)
            .u5 = Swap_32(.u5)
          End With
          '-
          If _miCapa.oAuxParaShapeFiles.ShpMainFileHeader.FileCode <> shpFileCode Then
            _miCapa.oAuxParaShapeFiles.ShpFileReader.Close()
            _miCapa.oAuxParaShapeFiles.ShpFileReader = Nothing
            Err.Raise(ERRORCODES.InvalidShapeFile, "funShapes.abreSHP_SHX", APLI_SAPOS_ERROR_07 & ".")
          End If
          '-
          abreSHP_SHX = True
        End If
      End If   'buscaDir(eseArchi.NombreCompleto)=""
    Catch oE As Exception
    End Try
  End Function
  Friend Function cierraSHP_SHX(ByVal _miCapa As clsCapaShape) As Boolean
    cierraSHP_SHX = False
    Try

      If _miCapa.oAuxParaShapeFiles.ShxFileReader IsNot Nothing Then
        _miCapa.oAuxParaShapeFiles.ShxFileReader.Close()
        _miCapa.oAuxParaShapeFiles.ShxFileReader = Nothing
      End If
      If _miCapa.oAuxParaShapeFiles.ShpFileReader IsNot Nothing Then
        _miCapa.oAuxParaShapeFiles.ShpFileReader.Close()
        _miCapa.oAuxParaShapeFiles.ShpFileReader = Nothing
      End If

    Catch oE As Exception
    End Try
    ' The result is never set to True, so Abierto ends False once the readers are closed.
    _miCapa.Abierto = cierraSHP_SHX
  End Function
  '- VECTOR DE BITS
  '[Masa]: Es el fichero que contiene la leyenda, en un principio tan solo tratamos leyendas a color.
  Friend Function AVL_Escribe(ByVal sArchivo As String, ByRef _shapeFile As clsCapaShape) As Boolean
    'Vble. local
    Dim miArch As New clsLineFile("(", ")", "|")
    Dim nLine As Integer = 0
    Try

      '1. AVISO, si no puedo crear el archivo:
      If miArch.CreaArchivo(sArchivo) > 0 Then
        Err.Raise(ERRORCODES.ErrorEscritura, "funShapes.AVL_Escribe", APLI_GENE_AVISO32 & " (" & sArchivo & ")")
      End If

      '2. Escribe la primera l¡nea:
      miArch.EscribeLinea("/3.2")
      nLine += 1
      '-
      miArch.EscribeParentesis("ODB." & nLine & "|   FirstRootClassName: " & Chr(34) & "Legend" & Chr(34) & "|   Roots:" & _
                                AlinDerecha(CStr(nLine + 1), nJusD) & _
                                "|   Version:" & AlinDerecha(CStr(32), nJusD) & "|")

      '3. CIERRO EL FICHERO PARA TERMINAR:
      miArch.CierraArchivo()
      '-
      miArch = Nothing

    Catch oE As Exception
    End Try
  End Function
  ''' <summary>
  ''' Reads a colour legend for line layers only. On any failure, including other layer types or a
  ''' missing file, CAMPO is cleared, a single default symbol is set and False is returned.
  ''' </summary>
  Friend Function AVL_Lee(ByVal sArchivo As String, ByRef _shapeFile As clsCapaShape) As Boolean
    Dim bAvl As Boolean, sCampoAvl As String = "", azStr As String
    Dim nColor As Color, miSimbo As funGDI.clsSimbolo, miLeyenda As ArrayList, miArch As New clsLineFile("(", ")", "|")
    Dim nFNa As Integer, nSymT As Integer, a_Class() As Integer
    Dim nCBund() As Integer
    Dim nCla As Integer, nBLnSy As Integer, aListaN As ArrayList, aMatri() As String
    Dim i As Integer, ftNam As String, cToken As String, nCBundL As Integer, nUnidadDelToken As Integer
    Dim bLClass As Boolean, sMinStr As String = "", sLabel As String = ""
    '-
    Try
      If _shapeFile.Tipo_Elemento <> TipoFormas.Lineas Then
        bAvl = False
      Else
        bAvl = miArch.AbrirArchivo(sArchivo)
      End If
      If bAvl Then

        '2. Devuelve la lista de todas las líneas del archivo.
        '- Ensamblamos en una matriz de Cadenas (ftNam):
        'Del fichero .AVL vamos a extraer los indicadores que nos interesan
        'para poder representar los SHAPES de fichero mediante simbología:
        aListaN = miArch.enumera()
        miArch.CierraArchivo()
        '-
        nCla = 0 : nBLnSy = 0 : nFNa = 0 : nSymT = 0
        ' This is temporary capacity while scanning the Legend line. More than 10000 Class entries
        ' raise an error and fall back to the default legend.
        ReDim nCBund(10000)
        ReDim a_Class(10000)
        '-
        Do
          ftNam = aListaN.Item(nBLnSy)
          aMatri = TrozosEnMatriz(ftNam, "|")

          ftNam = aMatri(1) : cToken = Trim(UnTrozo(1, ftNam, "."))
          nUnidadDelToken = CInt(Trim(UnTrozo(2, ftNam, ".")))
          Select Case cToken
            Case "Legend"
              'En este apartado nos interesa el:
              'FieldNames: 1 #numero de campo de las fieldNames al que hace referencia
              'Symbols: 1 #numero de pares de Clase-Símbolo
              'Class: 17 #dónde estan definidos los rangos de la leyenda
              'BLnSym: 17 #dónde esta definida la simbología de cada uno de los rangos
              For i = 2 To UBound(aMatri)
                ftNam = aMatri(i) : cToken = Trim(UnTrozo(1, ftNam, ":"))
                cToken = QuitaCaracter(cToken, Chr(34)) : cToken = QuitaCaracter(cToken, vbTab)
                azStr = Trim(UnTrozo(2, ftNam, ":")) : azStr = QuitaCaracter(azStr, Chr(34))
                azStr = QuitaCaracter(azStr, vbTab)
                Select Case cToken
                  Case "SymType"
                  Case "LegType"
                  Case "ClassType"
                  Case "FieldNames"
                    '1 Pto de la fuente por cada Símbolo de la leyenda
                    nFNa = CInt(azStr)
                  Case "Symbols"
                    nSymT = CInt(azStr)
                  Case "Class"
                    nCla = nCla + 1
                    a_Class(nCla) = CInt(azStr)
                  Case "StdDevs"
                  Case "NullSym"
                  Case "NullValues"
                  Case "StatValues"
                  Case "Precision"
                End Select
              Next i
              Exit Do

            Case Else
              nBLnSy = nBLnSy + 1
          End Select
        Loop While nBLnSy <= 5
        '- Creamos estructuras donde guardar la info posterior:
        If nFNa * nSymT * nCla = 0 Then
          ' If any of FieldNames, Symbols or Class is missing, the product is 0 and the default
          ' legend is used.
          Err.Raise(-2147220971, "funShapes.AVL_Lee", funGene.APLI_GENE_AVISO111 & " (" & sArchivo & ")")
        End If
        ' Both arrays are shrunk to the classes found, with index 0 unused. a_Class keeps its
        ' values; nCBund is filled below.
        ReDim nCBund(nCla)
        ReDim Preserve a_Class(nCla)
        'Class: 4 # Línea en la que aparecen los rangos
        'Recogemos Rangos en los que esta dividido el nombre del elemento:
        '*** [ VISUALIZACION ] ***
        ftNam = aListaN.Item(nFNa - 1) : aMatri = TrozosEnMatriz(ftNam, "|")
        ' FieldNames, Symbols, Class, Child and Color values are 1-based line numbers in the file,
        ' hence the - 1 on each lookup.
        For i = 2 To UBound(aMatri)
          ftNam = aMatri(i) : cToken = Trim(UnTrozo(1, ftNam, ":"))
          cToken = QuitaCaracter(cToken, Chr(34)) : cToken = QuitaCaracter(cToken, vbTab)
          azStr = Trim(UnTrozo(2, ftNam, ":")) : azStr = QuitaCaracter(azStr, Chr(34))
          azStr = QuitaCaracter(azStr, vbTab)
          ' The legend field is the value of the first "S" token.
          If UCase(cToken) = "S" Then
            sCampoAvl = azStr : Exit For
          End If
        Next i
        '- AVISO, Si no encuentro el campo->
        If sCampoAvl = "" Then
          Err.Raise(-2147220971, "funShapes.AVL_Lee", funGene.APLI_GENE_AVISO111 & " (" & sArchivo & ")")
        End If
        '2-> Leemos rangos:
        'ChildTotal:2 #uno para el nombre fichero,otro para letras Capitales
        nCla = 0
        ' The Symbols line lists one Child per class, pointing at that class's BLnSym line. Child
        ' i is paired with Class i by position.
        ftNam = aListaN.Item(nSymT - 1) : aMatri = TrozosEnMatriz(ftNam, "|")
        For i = 2 To UBound(aMatri)
          ftNam = aMatri(i) : cToken = Trim(UnTrozo(1, ftNam, ":"))
          cToken = QuitaCaracter(cToken, Chr(34)) : cToken = QuitaCaracter(cToken, vbTab)
          azStr = Trim(UnTrozo(2, ftNam, ":")) : azStr = QuitaCaracter(azStr, Chr(34))
          azStr = QuitaCaracter(azStr, vbTab)
          Select Case cToken
            Case "Child"
              nCla = nCla + 1 : nCBund(nCla) = CInt(azStr)
          End Select
        Next i
        If nCla = 0 Then
          Err.Raise(-2147220971, "funShapes.AVL_Lee", funGene.APLI_GENE_AVISO111 & " (" & sArchivo & ")")
        End If
        '-
        miLeyenda = New ArrayList
        For i = 1 To nCla
          'Leemos Color:
          ftNam = aListaN.Item(nCBund(i) - 1) : aMatri = TrozosEnMatriz(ftNam, "|")
          ftNam = aMatri(1) : cToken = Trim(UnTrozo(1, ftNam, "."))
          nUnidadDelToken = CInt(Trim(UnTrozo(2, ftNam, ".")))
          If cToken = "BLnSym" Then
            For nCBundL = 2 To UBound(aMatri)
              ftNam = aMatri(nCBundL) : cToken = Trim(UnTrozo(1, ftNam, ":"))
              cToken = QuitaCaracter(cToken, Chr(34)) : cToken = QuitaCaracter(cToken, vbTab)
              azStr = Trim(UnTrozo(2, ftNam, ":")) : azStr = QuitaCaracter(azStr, Chr(34))
              azStr = QuitaCaracter(azStr, vbTab)
              Select Case cToken
                Case "Color"
                  ' The Color value is the line number of a TClr line, which leeColor decodes.
                  nColor = leeColor(aListaN.Item(CInt(azStr) - 1))
                Case "Width"
                Case "Pattern"
              End Select
            Next nCBundL
          Else
            Err.Raise(-2147220971, "funShapes.AVL_Lee", funGene.APLI_GENE_AVISO111 & " (" & sArchivo & ")")
          End If

          '2. Buscamos STR mínimo (marcaremos los puntos a partir de este valor):
          ftNam = aListaN.Item(a_Class(i) - 1) : aMatri = TrozosEnMatriz(ftNam, "|")
          ftNam = aMatri(1) : cToken = Trim(UnTrozo(1, ftNam, "."))
          nUnidadDelToken = CInt(Trim(UnTrozo(2, ftNam, ".")))
          If cToken = "LClass" Then
            bLClass = True
            For nCBundL = 2 To UBound(aMatri)
              ftNam = aMatri(nCBundL) : cToken = Trim(UnTrozo(1, ftNam, ":"))
              cToken = QuitaCaracter(cToken, Chr(34)) : cToken = QuitaCaracter(cToken, vbTab)
              azStr = Trim(UnTrozo(2, ftNam, ":")) : azStr = QuitaCaracter(azStr, Chr(34))
              azStr = QuitaCaracter(azStr, vbTab)
              Select Case cToken
                Case "IsNoData"
                  ' A class marked IsNoData gets no symbol.
                  bLClass = False
                Case "IsText"
                Case "Label"
                  sLabel = azStr
                Case "MinStr"
                  sMinStr = azStr
                Case "MaxStr"
                Case "Precision"
              End Select
            Next nCBundL
          Else
            Err.Raise(-2147220971, "funShapes.AVL_Lee", funGene.APLI_GENE_AVISO111 & " (" & sArchivo & ")")
          End If

          '2- Marcamos los Shapes con delimitador menor que "MinStr"
          If bLClass Then
            ' Symbols are numbered from 1 in class order, and MinStr is the class's lower bound.
            miSimbo = New funGDI.clsSimbolo(i, sMinStr, 0, nColor.ToArgb(), 1, False, -16777216, -1)
            miSimbo.sTexto = sLabel
            miLeyenda.Add(miSimbo) : miSimbo = Nothing
          End If
        Next i
        'Definimos Leyenda:
        If sCampoAvl <> "" And miLeyenda.Count > 0 Then
          _shapeFile.CAMPO = sCampoAvl
          _shapeFile.MiLeyenda = miLeyenda
          Return True
        End If
      End If
      '-
    Catch oE As Exception
    End Try
    'No hay
    _shapeFile.CAMPO = ""
    ' This fallback is reached after any exception and whenever no class produced a symbol.
    miLeyenda = New ArrayList
    miLeyenda.Add(nuevoSimboloDefecto(0, "", _shapeFile.Tipo_Elemento))
    _shapeFile.MiLeyenda = miLeyenda
    Return False
  End Function
  ''' <summary>
  ''' Reads a TClr line, where each channel is given as a 16-bit hex value after an "x".
  ''' </summary>
  Private Function leeColor(ByVal sLinea As String) As Color
    'Info: Desentra¤amos la linea tipo color para generar las distintas capas
    'Observaciones
    'El color viene codificado en el fichero de extracci¢n como un triplete RGB
    'en hexadecimal
    Dim tokens() As String, c2ken As String, sRes As String, nUnidadDelToken As Integer
    Dim nColor As Integer = 0, i As Integer = 0, j As Integer = 0, sRtoCol As String, k As Integer
    '-
    tokens = TrozosEnMatriz(sLinea, "|") : sRtoCol = tokens(1)
    c2ken = Trim(UnTrozo(1, sRtoCol, ".")) : nUnidadDelToken = CInt(Trim(UnTrozo(2, sRtoCol, ".")))
    If c2ken = "TClr" Then
      For k = 2 To UBound(tokens)
        sRtoCol = tokens(k)
        c2ken = Trim(UnTrozo(1, sRtoCol, ":")) : c2ken = QuitaCaracter(c2ken, Chr(34))
        c2ken = QuitaCaracter(c2ken, vbTab)
        sRes = Trim(UnTrozo(2, sRtoCol, ":")) : sRes = QuitaCaracter(sRes, Chr(34))
        sRes = Trim(UnTrozo(2, sRes, "x")) : sRes = QuitaCaracter(sRes, Chr(34))
        sRes = QuitaCaracter(sRes, vbTab)
        Select Case UCase(c2ken)
          ' Scales a 16-bit channel to 8 bits. 0xFFFF = 65535 gives 65535 / 256 - 1 = 254.996,
          ' rounded to 255; 0x8000 gives 127; 0 gives -1, clamped to 0 below.
          Case "RED" : nColor = Convert.ToInt32(sRes, 16) : nColor = CInt(nColor / 256 - 1)
          Case "GREEN" : i = Convert.ToInt32(sRes, 16) : i = CInt(i / 256 - 1)
          Case "BLUE" : j = Convert.ToInt32(sRes, 16) : j = CInt(j / 256 - 1)
        End Select
      Next k
    End If
    ' Clamping to 0..255 keeps FromArgb from throwing. A channel absent from the line stays 0.
    nColor = fMax(0, fMin(nColor, 255)) : i = fMax(0, fMin(i, 255)) : j = fMax(0, fMin(j, 255))
    Return Color.FromArgb(255I, nColor, i, j)
  End Function
  '- CABECERA:
  Private Sub CabeceraEscribe(ByRef eseMain As T_MainFileHeader, ByRef eseArchiBin As System.IO.BinaryWriter)
    ' Field order and byte order must mirror CabeceraLee: file code, five spare words and file
    ' length big-endian, the rest little-endian, 100 bytes in all.
    With eseArchiBin
      .Write(Swap_32(eseMain.FileCode))
      .Write(Swap_32(eseMain.u1))
      .Write(Swap_32(eseMain.u2))
      .Write(Swap_32(eseMain.u3))
      .Write(Swap_32(eseMain.u4))
      .Write(Swap_32(eseMain.u5))
      .Write(Swap_32(eseMain.FileLength))
      .Write((eseMain.version))
      .Write((eseMain.shapeType))
      .Write((eseMain.BndBoxXmin))
      .Write((eseMain.BndBoxYmin))
      .Write((eseMain.BndBoxXmax))
      .Write((eseMain.BndBoxYmax))
      .Write((eseMain.BndBoxZmin))
      .Write((eseMain.BndBoxZmax))
      .Write((eseMain.BndboxMmin))
      .Write((eseMain.BndBoxMmax))
    End With
  End Sub
  ''' <summary>
  ''' Reads the 100-byte main header as stored; the caller swaps the big-endian fields afterwards.
  ''' </summary>
  Private Sub CabeceraLee(ByRef eseMain As T_MainFileHeader, ByRef eseArchiBin As System.IO.BinaryReader)
    With eseArchiBin
      eseMain.FileCode = .ReadInt32()
      eseMain.u1 = .ReadInt32()
      eseMain.u2 = .ReadInt32()
      eseMain.u3 = .ReadInt32()
      eseMain.u4 = .ReadInt32()
      eseMain.u5 = .ReadInt32()
      eseMain.FileLength = .ReadInt32()
      eseMain.version = .ReadInt32()
      eseMain.shapeType = .ReadInt32()
      eseMain.BndBoxXmin = .ReadDouble()
      eseMain.BndBoxYmin = .ReadDouble()
      eseMain.BndBoxXmax = .ReadDouble()
      eseMain.BndBoxYmax = .ReadDouble()
      eseMain.BndBoxZmin = .ReadDouble()
      eseMain.BndBoxZmax = .ReadDouble()
      eseMain.BndboxMmin = .ReadDouble()
      eseMain.BndBoxMmax = .ReadDouble()
    End With
  End Sub
  '****************************************************************************************
  '* ESCRITURA SHAPES A FICHERO:
  '****************************************************************************************
  Friend Function ShapeEscribe(ByVal _miCapa As clsCapaShape, _
                               ByVal eseArchi As clsArchivo) As Boolean
    'Funcion que exporta la informacion grafica en memoria asociada a una capa de tipo shapefile.
    'Reconstrucción y Visibilidad
    Dim offset As Integer = 50, eArray As Object(), i As Integer, nTotalEleme As Integer, nLinea As Integer
    ' offset starts at 50, which is the 100-byte main header in 16-bit words, so the first record
    ' sits right after it.
    Dim miCursor As Cursor, sShape As String, eleShape As clsShape
    Dim shpStream As System.IO.Stream, tbStream As System.IO.Stream
    '-
    ShapeEscribe = False
    '- Preparamos el puntero para mostrar evolución de la exportación:
    miCursor = Cursor.Current
    Cursor.Current = Cursors.WaitCursor
    Try

      '2. Preparamos las estructuras de datos:
      nTotalEleme = _miCapa.cuentaVisibles()
      ' Nothing is written when no shape is visible or the table has no columns. The raise is
      ' caught below, and only a message is shown.
      If nTotalEleme <= 0 Or _miCapa.TablaCapa.Columnas() <= 0 Then
        Err.Raise(ERRORCODES.NullShape, "funShapes.FicheroEscribe", APLI_SAPOS_ERROR_01 & ".")
      End If
      Dim misShps As ArrayList, tablaEscribe As clsTablaDBF
      misShps = New ArrayList()

      'Proceso nº1 - abrimos capa, sacamos claves y vamos leyendo:
      If Not _miCapa.ModoEdicion Then

        ' Outside edit mode, shapes are read back from the file by position and Nothing results
        ' are skipped. A failed read therefore makes the count check below fail.
        If _miCapa.FileOpen() Then
          'Recuperamos de memoria cada uno de los elementos:
          For i = 0 To _miCapa.Count - 1
            eleShape = _miCapa.ItemShape(i)
            If eleShape IsNot Nothing Then
              misShps.Add(eleShape)
              eleShape = Nothing
            End If
          Next
        End If
        '-
        _miCapa.FileClose()
        '- Recuperamos la tabla:
        tablaEscribe = New clsTablaDBF(_miCapa.TablaCapa.Archivo, 1)
      Else
        '-
        misShps = _miCapa.misShapes
        '- Hacemos copia de la capa:
        tablaEscribe = CType(_miCapa.TablaCapa, clsTablaDBF).clonaClase()
      End If

      '3. Control de Errores:
      If tablaEscribe.Filas <> misShps.Count Then
        ' Row i of the table belongs to shape i. If the counts differ, the rows copied below would
        ' not match their records.
        Err.Raise(ERRORCODES.ErrorLectura, "funShapes.FicheroEscribe", APLI_SAPOS_ERROR_02 & ".")
      End If

      '4. Guardamos la información meta:
      '- Salida del .SHP (Shape Layer):
      shpStream = New IO.FileStream(eseArchi.NombreCompleto, IO.FileMode.Create, IO.FileAccess.Write)
      _miCapa.oAuxParaShapeFiles.ShpFileWriter = New System.IO.BinaryWriter(shpStream)
      '-
      sShape = eseArchi.NombreSinExtension() & ".shx"
      tbStream = New IO.FileStream(sShape, IO.FileMode.Create, IO.FileAccess.Write)
      _miCapa.oAuxParaShapeFiles.ShxFileWriter = New System.IO.BinaryWriter(tbStream)

      'Escribimos la Informacion Metrica al Shp:
      '- Buscamos el BoundingBox de la Capa (MinX, MaxX, MaxY, MinY)
      _miCapa.ReBound()
      '-
      With _miCapa
        ' This is the .shx length in 16-bit words: 4 words per entry plus the 50-word main header.
        ' Ten visible shapes give 10 * 4 + 50 = 90. Only visible shapes are counted because only
        ' they are written below.
        .oAuxParaShapeFiles.ShxMainFileHeader.FileLength = nTotalEleme * (Len(_miCapa.oAuxParaShapeFiles.ShxRecordHeader) \ 2) + (Len(_miCapa.oAuxParaShapeFiles.ShxMainFileHeader) \ 2)
        .oAuxParaShapeFiles.ShxMainFileHeader.shapeType = shapeType(_miCapa.Tipo_Elemento)
        .oAuxParaShapeFiles.ShxMainFileHeader.BndBoxXmin = _miCapa.BND().xMin()
        .oAuxParaShapeFiles.ShxMainFileHeader.BndBoxYmin = _miCapa.BND().yMin()
        .oAuxParaShapeFiles.ShxMainFileHeader.BndBoxXmax = _miCapa.BND().xMax()
        .oAuxParaShapeFiles.ShxMainFileHeader.BndBoxYmax = _miCapa.BND().yMax()

        '- Escribimos información metrica BND:
        CabeceraEscribe(_miCapa.oAuxParaShapeFiles.ShxMainFileHeader, _miCapa.oAuxParaShapeFiles.ShxFileWriter)
        CabeceraEscribe(_miCapa.oAuxParaShapeFiles.ShxMainFileHeader, _miCapa.oAuxParaShapeFiles.ShpFileWriter)

      End With

      '4. Reconstruimos la tabla asociada:
      _miCapa.TablaCapa.removeFilas()
      '*** [ VISIBILIDAD ] *** ->
      nLinea = 0
      For i = 0 To misShps.Count - 1
        eleShape = CType(misShps(i), clsShape)
        ' Only visible shapes get a record and a DBF row. nLinea numbers the written records from
        ' 1 without gaps, so hidden shapes shift the record numbers of later ones.
        If eleShape.Visible Then
          'Incrementamos linea:
          nLinea = nLinea + 1
          Select Case _miCapa.Tipo_Elemento
            Case TipoFormas.Puntos
              offset = escribePunto(_miCapa, CType(eleShape, clsShapePunto), nLinea, offset)
            Case TipoFormas.Poligonos
              offset = escribePoligono(_miCapa, CType(eleShape, clsShapePoligono), nLinea, offset)
            Case TipoFormas.Lineas
              offset = escribePolilinea(_miCapa, CType(eleShape, clsShapePolilinea), nLinea, offset)
            Case Else
              offset = escribeNulo(_miCapa, eleShape, nLinea, offset)
          End Select
          '-
          eArray = tablaEscribe.todaLaFila(i)
          ' The rebuilt table holds exactly the rows of the written shapes, in record order, so
          ' the .dbf stays aligned with the .shp.
          _miCapa.TablaCapa.addFila(eArray)
        End If
      Next
      '- Longitud del .SHP (en palabras) en su cabecera:
      _miCapa.oAuxParaShapeFiles.ShpFileWriter.Seek(24, IO.SeekOrigin.Begin) : _miCapa.oAuxParaShapeFiles.ShpFileWriter.Write(Swap_32(offset))

      'Escribimos .DBF (BBDD):
      sShape = eseArchi.NombreSinExtension() & ".dbf"
      ' HayTabla and the table path are updated only when the .dbf write succeeds.
      If _miCapa.TablaCapa.TablaEscribe(New clsArchivo(sShape, eseArchi.NombreArchivo(), "", "")) Then
        _miCapa.HayTabla = True
        _miCapa.TablaCapa.Archivo = New clsArchivo(sShape, eseArchi.NombreArchivo(), "", "")
      Else
        Err.Raise(ERRORCODES.ErrorEscritura, "funShapes.FicheroEscribe", APLI_GENE_AVISO32 & " (" & sShape & ")")
      End If

      '11. Completamos proc:
      '- Liberamos Array de Orden:
      _miCapa.misShapes = New ArrayList()
      '- Liberamos de memoria:
      CType(_miCapa.TablaCapa, clsTablaDBF).DBFdescarga()
      '-
      'Buscamos si tiene vector de bits:
      If Not _miCapa.CAMPO = "" And _miCapa.MiLeyenda.Count > 0 Then
      End If

      '- Guardamos la info del archivo.
      eseArchi.Nombre = _miCapa.Nombre : eseArchi.Descripcion = _miCapa.Descripcion
      eseArchi.Filtro = _miCapa.Filtro
      eseArchi.Fecha = Now
      _miCapa.Archivo = eseArchi.clonaClase()
      _miCapa.HayCambios = False
      '-
      _miCapa.ModoEdicion = False
      ' After a successful write, the layer leaves edit mode with an empty in-memory shape list,
      ' so later reads go to the new files.
      ShapeEscribe = True

    Catch oE As Exception
      MsgBox(oE.Message, MsgBoxStyle.Critical, APLI_SAPOS_AVISO1_1 & " " & eseArchi.NombreArchivo() & " " & APLI_SAPOS_AVISO1_2 & ".")
    End Try
    '-
    If _miCapa.oAuxParaShapeFiles.ShxFileWriter IsNot Nothing Then
      ' The writers are closed after the Try whether or not the export succeeded, so the .shp and
      ' .shx are not left open.
      _miCapa.oAuxParaShapeFiles.ShxFileWriter.Close() : _miCapa.oAuxParaShapeFiles.ShxFileWriter = Nothing
    End If
    If _miCapa.oAuxParaShapeFiles.ShpFileWriter IsNot Nothing Then
      _miCapa.oAuxParaShapeFiles.ShpFileWriter.Close() : _miCapa.oAuxParaShapeFiles.ShpFileWriter = Nothing
    End If
    '- Aviso:
    Cursor.Current = miCursor
  End Function

  '****************************************************************************************
  '* LECTURA SHAPES A FICHERO:
  '****************************************************************************************
  Friend Function ShapeLee(ByVal eseArchi As clsArchivo) As clsCapaShape
    ' Opens a shapefile with its .shx, .dbf and optional .avl, and returns the layer in read mode.
    ' On any failure it shows a message and returns Nothing.
    Dim ret As Boolean = False, miShape As clsCapaShape = Nothing, dRecord As DataRow, totalRegis As Integer
    Dim nI As Integer, elNShape As clsGeoRectangulo, eleShape As clsShape
    Dim elArchi As clsArchivo = New clsArchivo
    Dim miCampoExtra As clsCampo, miTabla As clsTablaDBF
    Dim miCursor As Cursor = Cursor.Current
    Dim lCampos As ArrayList

    ShapeLee = Nothing : Cursor.Current = Cursors.WaitCursor
    '- Capa:
    Try
      miShape = New clsCapaShape()
      ' The record count comes from the index header. FileLength counts 16-bit words, the 100-byte
      ' main header is 50 words, and each 8-byte index entry is 4 words. So (FileLength - 50) / 4
      ' is the number of records; for example, FileLength 90 gives 10 records.
      With miShape

        '1. Intentamos abrir el Fichero de Capa:
        If Not abreSHP_SHX(eseArchi, miShape) Then
          Err.Raise(-2147220971, "funShapes.FicheroLee", APLI_GENE_AVISO34)
        End If

        '2. Lectura de Metadatos de la estructura:
        totalRegis = ((.oAuxParaShapeFiles.ShxMainFileHeader.FileLength - 50) / 4)

        '-
        .ModoEdicion = True
        ' Tipo_Elemento comes from the .shp header. Every record must have this type, or it fails
        ' to read.
        .Tipo_Elemento = tipoShape(.oAuxParaShapeFiles.ShpMainFileHeader.shapeType)
        .xMin = .oAuxParaShapeFiles.ShpMainFileHeader.BndBoxXmin
        .yMin = .oAuxParaShapeFiles.ShpMainFileHeader.BndBoxYmin
        .xMax = .oAuxParaShapeFiles.ShpMainFileHeader.BndBoxXmax
        .yMax = .oAuxParaShapeFiles.ShpMainFileHeader.BndBoxYmax
        .Abierto = True

        'La diferencia shx/shp estan en los Boolean que indican si el elemento
        'es eliminado o anulado.
        For nI = 1 To totalRegis
          'Leemos el record segun el tipo de shape asociado a la capa:
          elNShape = New clsGeoRectangulo() : elNShape.IDE = nI : elNShape.Visible = True
          elNShape.Seleccionado = False
          '-Leemos la forma asociada:
          eleShape = leeShape(miShape, elNShape, True)
          '-
          If eleShape IsNot Nothing Then
            'Si no hubiese habido error en la Capa:
            '-Calculamos Extremos:
            eleShape.calculaCentroide() : elNShape = eleShape
            ' Shapes that fail to read are left out. The count check below then rejects the whole
            ' layer, so one bad record makes ShapeLee return Nothing.
            miShape.AddEle(elNShape, nI, 0)
          End If
          elNShape = Nothing
        Next
        .FileClose()

        '- CONTROL DE ERRORES:
        If Not (.Count() > 0 And .Count() = totalRegis) Then
          Err.Raise(ERRORCODES.ErrorLectura, "funShapes.FicheroLee", APLI_GENE_AVISO111 & " (" & eseArchi.NombreCompleto & ")")
        End If

        '8. La tabla:
        elArchi = New clsArchivo(eseArchi.NombreSinExtension() & ".dbf", "", "", "")   'Fichero de datos
        If .Tipo_Elemento = TipoFormas.Lineas Then
          nI = 2
        ElseIf .Tipo_Elemento = TipoFormas.Poligonos Then
          nI = 3
        Else
          nI = 1
        End If
        miTabla = Nothing
        If buscaDir(elArchi.NombreCompleto, FileAttribute.Normal) <> "" Then miTabla = New clsTablaDBF(elArchi, nI)
        If miTabla Is Nothing And miShape.Count > 0 Then
          'Creamos una Tabla en un archivo temporal, aunque sin datos:
          lCampos = New ArrayList : lCampos.Add(New clsCampo("ID", "System.Int32", 11, 0, "", False, False, ""))
          miTabla = New clsTablaDBF(lCampos, 1)
          For nI = 0 To miShape.Count - 1
            '-
            dRecord = miTabla.nuevaFila(False)
            dRecord.Item("ID") = nI + 1
            miTabla.addFila(dRecord)
            dRecord = Nothing
          Next
          'Guardamos la estructura en el temporal:
          elArchi = New clsArchivo(Environment.GetEnvironmentVariable("TEMP") & "\Temporal_" & Format(Now(), "yyyyMMdd_HHmmss") & ".dbf", "", "", "")
          If Not miTabla.TablaEscribe(elArchi) Then
            miTabla = Nothing
          End If
        End If
        ' The table must have exactly one row per shape, or the layer is rejected.
        If miTabla Is Nothing OrElse Not miTabla.Filas() = miShape.Count() Then
          Err.Raise(ERRORCODES.ErrorLectura, "funShapes.FicheroLee", APLI_GENE_AVISO111 & " (" & eseArchi.NombreCompleto & ")")
        End If
        CType(miShape.TablaCapa, clsTablaDBF).copiaClase(miTabla)
        miShape.HayTabla = True
        '- Guardamos directorio:
        miShape.TablaCapa.Archivo = elArchi.clonaClase()
        CType(miShape.TablaCapa, clsTablaDBF).DBFdescarga()

        '9. El vector de bits:
        'buscamos si existe el fichero de bandas:
        elArchi = New clsArchivo(eseArchi.NombreSinExtension() & ".avl", "", "", "")
        ' The legend field is kept only if the table has a field with that name. The stored name
        ' is the table's own.
        If AVL_Lee(elArchi.NombreCompleto, miShape) Then
          'VERIFICACION CAMPO EN BANDA DE FICHERO EXISTE EN MDE:
          miCampoExtra = New clsCampo : miCampoExtra = miTabla.buscaCampo(miShape.CAMPO)
          If miCampoExtra IsNot Nothing Then
            miShape.HayAVL = True : miShape.CAMPO = miCampoExtra.Nombre
          End If
        End If
        miShape.ModoEdicion = False
      End With
      '-
      ret = True
    Catch oE As Exception
      MsgBox(oE.Message, MsgBoxStyle.Exclamation, APLI_SAPOS_AVISO1_1 & " " & eseArchi.NombreArchivo() & " " & APLI_SAPOS_AVISO1_3 & ".")
    End Try
    ' FileClose runs on both success and failure, so the readers are released even when loading
    ' fails.
    miShape.FileClose()
    '- Restauramos el Puntero.
    Cursor.Current = miCursor
    If Not ret Then
      miShape = Nothing
    End If
    Return miShape
  End Function

  Private Sub GetRecordHeader(ByVal _miCapa As clsCapaShape, ByRef offset As Integer)
    On Error GoTo ERR_handel
    ' offset is in bytes here. Both record header values are big-endian.
    _miCapa.oAuxParaShapeFiles.ShpFileReader.BaseStream.Seek(offset, IO.SeekOrigin.Begin)
    _miCapa.oAuxParaShapeFiles.ShpRecordHeader.RecordNumber = _miCapa.oAuxParaShapeFiles.ShpFileReader.ReadInt32()
    _miCapa.oAuxParaShapeFiles.ShpRecordHeader.ContentLength = _miCapa.oAuxParaShapeFiles.ShpFileReader.ReadInt32()
    With _miCapa
      .oAuxParaShapeFiles.ShpRecordHeader.ContentLength = Swap_32(.oAuxParaShapeFiles.ShpRecordHeader.ContentLength)
      .oAuxParaShapeFiles.ShpRecordHeader.RecordNumber = Swap_32(.oAuxParaShapeFiles.ShpRecordHeader.RecordNumber)
    End With
    Exit Sub
ERR_handel:
    Err.Source = "funShapes.GetRecordHeader"
    MsgBox("procedure: GetRecordHeader(funShapes) " & Err.Source & sTab & Err.Number & sTab & Err.Description)
  End Sub
  ''' <summary>
  ''' Writes the record header to the .shp and the matching entry to the .shx in one step, so both
  ''' files keep one entry per record in the same order. All four values are big-endian and counted
  ''' in 16-bit words; index is the 1-based record number.
  ''' </summary>
  Private Sub LetRecordHeader(ByVal _miCapa As clsCapaShape, ByVal index As Integer, ByVal offset As Integer, ByVal largo As Integer)
    _miCapa.oAuxParaShapeFiles.ShpFileWriter.Write(Swap_32(index))
    _miCapa.oAuxParaShapeFiles.ShpFileWriter.Write(Swap_32(largo))
    _miCapa.oAuxParaShapeFiles.ShxFileWriter.Write(Swap_32(offset))
    _miCapa.oAuxParaShapeFiles.ShxFileWriter.Write(Swap_32(largo))
  End Sub
  ''' <summary>
  ''' Any other kind is written with the null type 0.
  ''' </summary>
  Private Function shapeType(ByVal miTipo As TipoFormas) As SHAPEFILETYPE
    Select Case miTipo
      Case TipoFormas.Puntos
        Return SHAPEFILETYPE.typePoint
      Case TipoFormas.Lineas
        Return SHAPEFILETYPE.typePolyLine
      Case TipoFormas.Poligonos
        Return SHAPEFILETYPE.typePolygon
      Case Else
        Return SHAPEFILETYPE.typeNullShape
    End Select
  End Function
  ''' <summary>
  ''' MultiPoint is read as points. Z and M types map to Ninguna, so every record of such a layer
  ''' fails to read.
  ''' </summary>
  Private Function tipoShape(ByVal myType As SHAPEFILETYPE) As TipoFormas
    Select Case myType
      Case SHAPEFILETYPE.typePoint, SHAPEFILETYPE.typeMultiPoint
        Return TipoFormas.Puntos
      Case SHAPEFILETYPE.typePolyLine
        Return TipoFormas.Lineas
      Case SHAPEFILETYPE.typePolygon
        Return TipoFormas.Poligonos
      Case Else
        Return TipoFormas.Ninguna
    End Select
  End Function

#Region "Funciones privadas"
  '-----------------------------------------------------
  Private Enum BYTESFICHERO As Integer
    CabeceraTamanio = 100    ' Main File Header
    IndexRecTamanio = &H8& ' Tamano del registro en el .shx sin la cabecera
    shpRecTamanio = &H8& ' Tamano de la cabecera del .shp
  End Enum

  Friend Enum ERRORCODES As Integer
    NoSuchRecord = -2147220988  ' in .shp file
    RecordsNotMatch = -2147220987  ' .shp .shx
    OffsetPastEOF = -2147220986  ' shx file
    InvalidShapeFile = -2147220985  ' header
    WrongShapeType = -2147220983
    TypeNotSupported = -2147220981
    FileDoesNotExist = -2147220980
    ArgNotOptional = -2147220979
    ShapeNotMatch = -2147220978  'recibido el tipo de shape fisica pero no el pedido por la capa
    InvalidObject = -2147220977  'tipo shape desconocido
    CollectionERROR = -2147220976  'tabla asociada a la capa
    InvalidShapeType = -2147220975
    NullShape = -2147220974  'campo id de la capa no se ha definido, o no hay vinculo con la tablas dbf
    ErrorLectura = -2147220971
    ErrorEscritura = -2147220970
  End Enum

  Friend Enum SHAPEFILETYPE As Integer
    typeNullShape = 0
    ' Valores diferentes a 0 para el main file header
    typePoint = 1
    typePolyLine = 3
    typePolygon = 5
    typeMultiPoint = 8
    typePointZ = 11
    typePolyLineZ = 13
    typePolygonZ = 15
    typeMultiPointZ = 18
    typePointM = 21
    typePolyLineM = 23
    typePolygonM = 25
    typeMultiPointM = 28
    typeMultiPatch = 31
  End Enum

  '-----------------------------------------------------
  Friend Structure T_MainFileHeader
    'Byte Order
    Public FileCode As Integer ' BigEndian ' Must be 9994
    Public u1 As Integer         'little-endian byte order
    Public u2 As Integer
    Public u3 As Integer
    Public u4 As Integer
    Public u5 As Integer
    Public FileLength As Integer       ' BigEndian
    Public version As Integer       'little-endian byte order
    Public shapeType As Integer
    Public BndBoxXmin As Double
    Public BndBoxYmin As Double
    Public BndBoxXmax As Double
    Public BndBoxYmax As Double
    Public BndBoxZmin As Double
    Public BndBoxZmax As Double
    Public BndboxMmin As Double
    Public BndBoxMmax As Double
  End Structure

  ''' <summary>
  ''' Both values are in 16-bit words: the record's position in the .shp and its content length,
  ''' excluding the 8-byte record header.
  ''' </summary>
  Friend Structure T_ShxRecordHeader
    '"Record header" debido a que a veces cada registro tiene unBinaryReader
    ' cabecera determinada que identifica el tipo de dato e indica la longitud
    ' del mismo, entre otras cosas. Byteorder es BigEndian.
    Public offset As Integer
    Public ContentLength As Integer
  End Structure

  Friend Structure T_ShpRecordHeader
    '"Record header" debido a que a veces cada registro tiene unBinaryReader
    ' cabecera determinada que identifica el tipo de dato e indica la longitud
    ' del mismo, entre otras cosas. Byteorder es BigEndian.
    Public RecordNumber As Integer       'BigEndian
    Public ContentLength As Integer       'BigEndian
  End Structure

  'Reservas módulo LEER y ESCRIBIR shapefiles
  Friend Structure ParaShapeFiles
    ''' <summary>
    ''' Holds per-layer file state. The readers are set by abreSHP_SHX and cleared by cierraSHP_SHX;
    ''' the writers exist only during ShapeEscribe.
    ''' </summary>
    Public ShpMainFileHeader As T_MainFileHeader
    Public ShxMainFileHeader As T_MainFileHeader
    Public ShpRecordHeader As T_ShpRecordHeader
    Public ShxRecordHeader As T_ShxRecordHeader
    Public ShxFileReader As System.IO.BinaryReader
    Public ShpFileReader As System.IO.BinaryReader
    Public ShxFileWriter As System.IO.BinaryWriter
    Public ShpFileWriter As System.IO.BinaryWriter
  End Structure

#End Region

#Region "Byte Swapper procedures               "
  'Funcion que invierte palabras de 32 bits
  Private Function Swap_32(ByVal nIni As Integer) As Integer
    'info: Dado un numero lo pasa a bytes y los invierte
    Dim aux(3) As Byte, bux(3) As Byte
    On Error GoTo ERR_handel
    '-
    aux = BitConverter.GetBytes(nIni) 'te lo pasa a bytes separados
    ' Reverses the four bytes to convert between the big-endian words of the shapefile and the
    ' machine order BitConverter uses. Swapping twice restores the value.
    bux(0) = aux(3) : bux(1) = aux(2) : bux(2) = aux(1) : bux(3) = aux(0)
    '-
    Swap_32 = BitConverter.ToInt32(bux, 0)
    Exit Function
    '-
ERR_handel:
    MsgBox("procedure: Swap_32(funShapes) " & Err.Source & sTab & Err.Number & sTab & Err.Description)
  End Function
#End Region

End Module
