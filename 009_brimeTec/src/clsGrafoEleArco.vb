' Models a graph arc as a polyline whose first and last points are tied to two other graph
' elements, held by their IDE, while the points in between are free bends that can be added,
' moved, picked or deleted. The vertex editors follow each change with ReBound so the bounds match
' the points. addVertex, cambiaIniFin and mueve also call mueveAux, which drags the start of the
' first arc in the owner that begins at this one to this arc's new midpoint, so one move can
' ripple along a chain of arcs. An arc may start on another arc; its start point is then that
' arc's PuntoMedio, while the end point is taken from the end element's xMed and yMed.
' DeSerializaXML rebuilds an arc from XML by resolving its ends as 1-based positions in the layer,
' SerializaXML writes that layout, and drawing, highlighting and hit testing build a fresh
' polyline from the current points on each call.
Imports funGene
Imports funGene.funMates
Imports funGDI
Imports System.Math
Imports funHidro.funHidraulica
Imports funSuiteCH.funSerializa
Imports funGrafoMuni
Imports System.Drawing.Drawing2D

Public Class clsGrafoEleArco
    Inherits clsGrafoEle
#Region "Declaraciones"
    ''' <summary>
    ''' IDE of the start element; nEleFin below holds the end element's. Both stay -1 until a
    ''' constructor, copia, cambiaIniFin or DeSerializaXML sets them.
    ''' </summary>
    Private nEleIni As Integer = -1
    Private nEleFin As Integer = -1
    ''' <summary>
    ''' Index 0 is the start point, the last index is the end point, and anything between is a bend.
    ''' The vertex editors only touch indices 1 to Count-2, so once both ends are in place they
    ''' never take the list below two points.
    ''' </summary>
    Private aVertex As List(Of PointF)
#End Region
#Region "Añadir vertex"
    ''' <summary>
    ''' Replaces every bend with the points of miLista and keeps the current first and last points:
    ''' miPtoFin holds aVertex(0), the start, and miPtoIni the last point. Needs at least one point
    ''' in aVertex. Afterwards the bounds are rebuilt and mueveAux drags any arc that starts on this
    ''' one to the new midpoint.
    ''' </summary>
    Public Function addVertex(ByVal miLista As List(Of PointF)) As Boolean
        Dim miPuntoVx As PointF
        Dim miPtoFin As PointF = aVertex(0)
        Dim miPtoIni As PointF = aVertex(aVertex.Count - 1)
        aVertex.Clear()
        aVertex.Add(miPtoFin)
        For Each miPuntoVx In miLista
            aVertex.Add(miPuntoVx)
        Next
        aVertex.Add(miPtoIni)
        ReBound()
        mueveAux()
    End Function
    ''' <summary>
    ''' Inserts miPuntoVx as a bend on the first segment it lies on and returns True, or leaves the
    ''' arc untouched and returns False. A segment counts when the path from its start through the
    ''' point to its end is less than 1 coordinate unit longer than the segment itself. On equal
    ''' fits the earlier segment wins.
    ''' </summary>
    Public Function addVertex(ByVal miPuntoVx As PointF) As Boolean
        Dim misVertex As New List(Of PointF)
        Dim i As Integer
        Dim nDistBase As Double
        Dim nDist1 As Double
        Dim nDist2 As Double
        Dim nFin As Integer = aVertex.Count - 1
        addVertex = False
        ' misVertex collects the bends before the matching segment: each segment that misses adds
        ' its end vertex, except the arc's last point, which addVertex(list) supplies.
        For i = 1 To aVertex.Count - 1
            nDistBase = distPuntoPunto(aVertex(i - 1), aVertex(i))
            nDist1 = distPuntoPunto(aVertex(i - 1), miPuntoVx)
            nDist2 = distPuntoPunto(miPuntoVx, aVertex(i))
            ' Example: with points A(0,0), B(10,0), C(10,10) and P(10,5), segment A-B gives
            ' 11.18+5-10=6.18, so B is kept; segment B-C gives 5+5-10=0, so P is added and nFin
            ' becomes 2.
            If Abs(nDist1 + nDist2 - nDistBase) < 1 Then
                misVertex.Add(miPuntoVx)
                nFin = i
                addVertex = True
                Exit For
            Else
                If i < aVertex.Count - 1 Then misVertex.Add(aVertex(i))
            End If
        Next i
        ' Copies the bends from the end of the matched segment onward. With no match nFin stays
        ' Count-1 and this loop adds nothing. In the example the loop runs from 2 to 1, so
        ' misVertex is [B, P] and the arc becomes A, B, P, C.
        For i = nFin To aVertex.Count - 2
            misVertex.Add(aVertex(i))
        Next i
        ' Only a match rebuilds the arc. The list version keeps the first and last points, so the
        ' inserted point always lands as a bend.
        If addVertex Then addVertex(misVertex)
    End Function
#End Region
#Region "modificar Vertex"
    ''' <summary>
    ''' Moves the bend whose index is carried in the ID of eseVertex, as returned by
    ''' identificaVertex, to its x and y; z is ignored. The bounds 1 and Count-2 given to
    ''' InterCerrado keep both end points out of reach, and False is returned then. Unlike addVertex
    ''' it does not call mueveAux.
    ''' </summary>
    Public Function cambiaVertex(ByVal eseVertex As punto3DconID) As Boolean
        Dim elVertex As Integer = CInt(eseVertex.ID)
        Dim miPunto As PointF
        cambiaVertex = False
        If InterCerrado(1, elVertex, aVertex.Count - 2) Then
            miPunto = New PointF(eseVertex.x, eseVertex.y)
            aVertex(elVertex) = miPunto
            ReBound()
            cambiaVertex = True
        End If
    End Function
    ''' <summary>
    ''' Deletes the bend at the index held in the ID. The same bounds protect both ends, so repeated
    ''' deletes stop at a two-point arc. Later bends shift down one index.
    ''' </summary>
    Public Function eliminaVertex(ByVal eseVertex As punto3DconID) As Boolean
        Dim elVertex As Integer = CInt(eseVertex.ID)
        eliminaVertex = False
        If InterCerrado(1, elVertex, aVertex.Count - 2) Then
            aVertex.RemoveAt(elVertex)
            ReBound()
            eliminaVertex = True
        End If
    End Function
    ''' <summary>
    ''' Finds the bend nearest to (nXX, nYY) within ten times nMargenBusca; end points are never
    ''' candidates and, on equal distance, the lower index wins. The result carries the bend index
    ''' as ID with its coordinates, or all zeros when nothing is in range. Since 0 is never a bend
    ''' index, cambiaVertex and eliminaVertex reject such a result. Example: a margin of 2 gives a
    ''' radius of 20, and a bend 15 away is picked over one 18 away.
    ''' </summary>
    Public Function identificaVertex(ByVal nXX As Double, _
                                     ByVal nYY As Double, _
                          ByVal nMargenBusca As Single) As punto3DconID
        Dim nDist As Double, minDist As Double = nMargenBusca * 10
        Dim nRectDistancia As Integer = 0
        For i As Integer = 1 To aVertex.Count - 2
            nDist = distPuntoPunto(New PointF(CSng(nXX), CSng(nYY)), aVertex(i))
            If nDist < minDist Then
                minDist = nDist
                nRectDistancia = i
            End If
        Next i
        If nRectDistancia = 0 Then
            identificaVertex = New punto3DconID(0, 0, 0, 0)
        Else
            identificaVertex = _
                  New punto3DconID(nRectDistancia, _
                                   aVertex(nRectDistancia).X, _
                                   aVertex(nRectDistancia).Y, 0)
        End If
    End Function
#End Region
    ''' <summary>
    ''' Reattaches the arc to new end elements and discards every bend, leaving a straight two-point
    ''' arc. The start is the start element's midpoint when it is an arc and its xMed, yMed
    ''' otherwise; the end always uses xMed, yMed. aVertex must already exist.
    ''' </summary>
    Public Function cambiaIniFin(ByVal elementoIni As clsGrafoEle, ByVal elementoFin As clsGrafoEle) As Boolean
        aVertex.Clear()
        nEleIni = elementoIni.IDE
        nEleFin = elementoFin.IDE
        Dim miPunto As PointF
        If TypeOf elementoIni Is clsGrafoEleArco Then
            miPunto = DirectCast(elementoIni, clsGrafoEleArco).PuntoMedio
        Else
            miPunto = New PointF(elementoIni.xMed, elementoIni.yMed)
        End If
        aVertex.Add(miPunto)
        miPunto = Nothing
        miPunto = New PointF(elementoFin.xMed, elementoFin.yMed)
        aVertex.Add(miPunto)
        miPunto = Nothing
        ReBound()
        mueveAux()
        Return True
    End Function
    ''' <summary>
    ''' Turns this arc into a copy of eseEleOri, which must be a clsGrafoEleArco or DirectCast
    ''' throws. The point list is a new list filled from the source, so later edits to one arc's
    ''' list do not reach the other. Bounds are not recomputed here.
    ''' </summary>
    Public Overrides Sub copia(ByVal eseEleOri As clsGrafoEle)
        copiaPropiedades(eseEleOri)
        Dim elArco As clsGrafoEleArco = DirectCast(eseEleOri, clsGrafoEleArco)
        nEleIni = elArco.nEleIni
        nEleFin = elArco.nEleFin
        aVertex = New List(Of PointF)
        Dim miPtoVx As PointF
        For Each miPtoVx In elArco.aVertex
            aVertex.Add(miPtoVx)
        Next
    End Sub
    ''' <summary>
    ''' Rebuilds the arc from the nodes under the ruta prefix, resolving its ends in _miCapa, which
    ''' must already hold them. Most nodes are optional and keep a default when absent. A missing
    ''' elementoInicial, elementoFinal or vertice_k entry, or any other exception, stops the read,
    ''' and the Finally block returns False with whatever was already assigned left in place. True
    ''' comes back only when every step ran.
    ''' </summary>
    Public Overrides Function DeSerializaXML(ByVal _miCapa As clsCapaGrafo, _
                      ByVal nVersion As Integer, _
                      ByVal ruta As String, _
                      ByVal doc As Xml.XmlDocument) As Boolean
        Dim sElementos As String
        Dim sRes As Boolean
        Dim miPunto As PointF
        Dim bTxtBold As Boolean, bTxtItalic As Boolean, bTxtUnderline As Boolean, bTxtStrike As Boolean
        Dim sTxtFont As String, nTxtSize As Single
        Dim nVar As Integer, nVar1 As Integer, nVar2 As Integer
        Dim elemento As String, listaElem As ArrayList
        Dim iPtoIni As clsGrafoEle = Nothing
        Dim iPtoFin As clsGrafoEle = Nothing
        Dim laFuente As Font
        Dim miEstiloFont As FontStyle
        Dim Vertex As List(Of PointF)
        Dim miSimboloArco As clsSimbolo, n As Integer
        Dim nColorA As Byte, nColorR As Byte, nColorG As Byte, nColorB As Byte
        Dim nElementos As Integer
        Dim xmlNode As Xml.XmlNode
        Dim sTrozos() As String
        Dim nTipoData As Integer
        ' The arc type is captured here for queSimboloArco at the end.
        nTipoData = TipoArco

        iPtoIni = Nothing
        iPtoFin = Nothing
        sTxtFont = ""
        DeSerializaXML = False
        Try
            xmlNode = doc.SelectSingleNode(ruta & "id")
            If Not xmlNode Is Nothing Then Me.IDE = CInt(xmlNode.InnerXml)
            xmlNode = doc.SelectSingleNode(ruta & "activo")
            If Not xmlNode Is Nothing Then
                sElementos = xmlNode.InnerXml
                ' Flags accept "1" or "true" in any letter case; any other text reads as False.
                ' The same test is used for every flag below.
                bActivo = (sElementos = "1" Or sElementos.ToLower = "true")
            End If
            xmlNode = doc.SelectSingleNode(ruta & "auxiliar")
            If Not xmlNode Is Nothing Then
                sElementos = xmlNode.InnerXml
                bAuxiliar = (sElementos = "1" Or sElementos.ToLower = "true")
            End If
            xmlNode = doc.SelectSingleNode(ruta & "texto/texto")
            If Not xmlNode Is Nothing Then Texto = xmlNode.InnerText
            xmlNode = doc.SelectSingleNode(ruta & "texto/visible")
            If Not xmlNode Is Nothing Then
                sElementos = xmlNode.InnerXml
                Me.VerTexto = (sElementos = "1" Or sElementos.ToLower = "true")
            End If
            xmlNode = doc.SelectSingleNode(ruta & "texto/x")
            If Not xmlNode Is Nothing Then
                simbolo.miTexto.X = xmlNode.InnerXml.ToString.ToNumber
            End If
            xmlNode = doc.SelectSingleNode(ruta & "texto/y")
            If Not xmlNode Is Nothing Then
                simbolo.miTexto.Y = xmlNode.InnerXml.ToString.ToNumber
            End If
            xmlNode = doc.SelectSingleNode(ruta & "texto/alineacion")
            If Not xmlNode Is Nothing Then
                simbolo.miTexto.Alineacion = CInt(xmlNode.InnerXml)
            End If
            xmlNode = doc.SelectSingleNode(ruta & "texto/rotacion")
            If Not xmlNode Is Nothing Then
                simbolo.miTexto.Rotacion = xmlNode.InnerXml.ToString.ToNumber
            End If
            xmlNode = doc.SelectSingleNode(ruta & "texto/font/fontName")
            If Not xmlNode Is Nothing Then sTxtFont = xmlNode.InnerXml
            xmlNode = doc.SelectSingleNode(ruta & "texto/font/fontSize")
            If Not xmlNode Is Nothing Then nTxtSize = xmlNode.InnerXml.ToString.ToNumber
            xmlNode = doc.SelectSingleNode(ruta & "texto/font/fontBold")
            If Not xmlNode Is Nothing Then
                sElementos = xmlNode.InnerXml
                bTxtBold = (sElementos = "1" Or sElementos.ToLower = "true")
            End If
            xmlNode = doc.SelectSingleNode(ruta & "texto/font/fontItalic")
            If Not xmlNode Is Nothing Then
                sElementos = xmlNode.InnerXml
                bTxtItalic = (sElementos = "1" Or sElementos.ToLower = "true")
            End If
            xmlNode = doc.SelectSingleNode(ruta & "texto/font/fontUnderline")
            If Not xmlNode Is Nothing Then
                sElementos = xmlNode.InnerXml
                bTxtUnderline = (sElementos = "1" Or sElementos.ToLower = "true")
            End If
            xmlNode = doc.SelectSingleNode(ruta & "texto/font/fontStrikeout")
            If Not xmlNode Is Nothing Then
                sElementos = xmlNode.InnerXml
                bTxtStrike = (sElementos = "1" Or sElementos.ToLower = "true")
            End If
            ' The four style flags are OR-ed into one FontStyle, so Bold and Italic both set give
            ' a bold italic font.
            miEstiloFont = FontStyle.Regular
            If bTxtBold Then miEstiloFont = miEstiloFont Or FontStyle.Bold
            If bTxtItalic Then miEstiloFont = miEstiloFont Or FontStyle.Italic
            If bTxtUnderline Then miEstiloFont = miEstiloFont Or FontStyle.Underline
            If bTxtStrike Then miEstiloFont = miEstiloFont Or FontStyle.Strikeout
            ' With no fontSize node nTxtSize stays 0, and the Font constructor throws for a size
            ' of 0, which ends the read with False.
            laFuente = New Font(sTxtFont, nTxtSize, miEstiloFont)
            simbolo.miTexto.Font = laFuente
            xmlNode = doc.SelectSingleNode(ruta & "texto/color/A")
            ' Colour parts are converted from text to Byte implicitly. A missing part stays 0, so
            ' a colour with no A node is fully transparent, and text outside 0 to 255 throws and
            ' ends the read.
            If Not xmlNode Is Nothing Then nColorA = xmlNode.InnerXml
            xmlNode = doc.SelectSingleNode(ruta & "texto/color/R")
            If Not xmlNode Is Nothing Then nColorR = xmlNode.InnerXml
            xmlNode = doc.SelectSingleNode(ruta & "texto/color/G")
            If Not xmlNode Is Nothing Then nColorG = xmlNode.InnerXml
            xmlNode = doc.SelectSingleNode(ruta & "texto/color/B")
            If Not xmlNode Is Nothing Then nColorB = xmlNode.InnerXml
            simbolo.miTexto.ColorFont = Color.FromArgb(nColorA, nColorR, nColorG, nColorB)
            xmlNode = doc.SelectSingleNode(ruta & "variables/prioridad")
            If Not xmlNode Is Nothing Then Me.Prioridad = xmlNode.InnerXml
            ' misVar always becomes 30 entries, 0 to 29. They are set to -9999 only when a
            ' numVariables node exists; otherwise they keep the zeros ReDim gives.
            ReDim misVar(29)
            xmlNode = doc.SelectSingleNode(ruta & "variables/numVariables")
            If Not xmlNode Is Nothing Then
                For nVar = 1 To 30
                    misVar(nVar - 1) = -9999
                Next
                ' At most 30 values are read, whatever numVariables says. Files with nVersion
                ' below 520 keep one node per value (var_1, var_2, ...). Later files pack ten
                ' values per node named by their range, and item k of the node starting at nVar1
                ' goes to misVar(nVar1 + k). Example: numVariables 25 reads variables_1_10,
                ' variables_11_20 and variables_21_30.
                nElementos = fMin(CInt(xmlNode.InnerXml), 30)
                If nVersion < 520 Then
                    For nVar = 1 To nElementos
                        xmlNode = doc.SelectSingleNode(ruta & "variables/var_" & nVar.ToString)
                        If Not xmlNode Is Nothing Then
                            misVar(nVar - 1) = xmlNode.InnerXml.ToString.ToNumber
                        End If
                    Next
                Else
                    For nVar1 = 0 To nElementos - 1 Step 10
                        xmlNode = doc.SelectSingleNode(ruta & "variables/variables_" & _
                                                nVar1 + 1 & "_" & nVar1 + 10)
                        If Not xmlNode Is Nothing Then
                            elemento = xmlNode.InnerXml
                            listaElem = devuelveElementos(elemento)
                            For nVar2 = 0 To listaElem.Count - 1
                                misVar(nVar1 + nVar2) = listaElem(nVar2).ToString.ToNumber
                            Next
                        End If
                    Next
                End If
            End If
            ' Material and pressure fall back to empty text when their nodes are absent; the
            ' pressure text goes through leeCadenaXML first.
            xmlNode = doc.SelectSingleNode(ruta & "variables/material")
            If Not xmlNode Is Nothing Then
                sMaterial = xmlNode.InnerText
            Else
                sMaterial = ""
            End If
            xmlNode = doc.SelectSingleNode(ruta & "variables/presion")
            If Not xmlNode Is Nothing Then
                sPresion = leeCadenaXML(xmlNode.InnerXml)
            Else
                sPresion = ""
            End If
            xmlNode = doc.SelectSingleNode(ruta & "columnaAportDeman")
            If Not xmlNode Is Nothing Then Me.ColumnaAportDeman = xmlNode.InnerXml
            xmlNode = doc.SelectSingleNode(ruta & "curvaCaracteristica")
            If Not xmlNode Is Nothing Then Me.CurvaCaracteristica = xmlNode.InnerXml
            xmlNode = doc.SelectSingleNode(ruta & "curvaRendimiento")
            If Not xmlNode Is Nothing Then Me.CurvaRendimiento = xmlNode.InnerXml
            xmlNode = doc.SelectSingleNode(ruta & "nodoRelacionado")
            If Not xmlNode Is Nothing Then Me.NodoRelacionado = xmlNode.InnerXml

            ' The file stores the ends as 1-based positions in _miCapa, not as IDE. Either one
            ' missing raises error 513, which the outer Catch turns into a False result.
            xmlNode = doc.SelectSingleNode(ruta & "elementoInicial")
            If Not xmlNode Is Nothing Then
                n = xmlNode.InnerXml
                iPtoIni = DirectCast(_miCapa.Item(n - 1), clsGrafoEle)
                If TypeOf iPtoIni Is clsGrafoEleArco Then
                    miPunto = DirectCast(iPtoIni, clsGrafoEleArco).PuntoMedio
                Else
                    miPunto = New PointF(iPtoIni.xMed, iPtoIni.yMed)
                End If
                ' The bounds get the start point as minimum and the end element's centre as
                ' maximum before Make runs.
                xMin = miPunto.X
                yMin = miPunto.Y
            Else
                Err.Raise(513)
            End If
            xmlNode = doc.SelectSingleNode(ruta & "elementoFinal")
            If Not xmlNode Is Nothing Then
                n = xmlNode.InnerXml
                iPtoFin = DirectCast(_miCapa.Item(n - 1), clsGrafoEle)
                xMax = iPtoFin.xMed
                yMax = iPtoFin.yMed
            Else
                Err.Raise(513)
            End If
            Me.Make()
            ' From here the ends are held by the IDE of the referenced elements, and the point
            ' list starts again from the two end points, found as in the constructor.
            nEleIni = iPtoIni.IDE
            nEleFin = iPtoFin.IDE
            aVertex = New List(Of PointF)
            miPunto = Nothing
            If TypeOf iPtoIni Is clsGrafoEleArco Then
                miPunto = DirectCast(iPtoIni, clsGrafoEleArco).PuntoMedio
            Else
                miPunto = New PointF(iPtoIni.xMed, iPtoIni.yMed)
            End If
            aVertex.Add(miPunto)
            miPunto = Nothing
            miPunto = New PointF(iPtoFin.xMed, iPtoFin.yMed)
            aVertex.Add(miPunto)
            miPunto = Nothing
            ' A missing asociaciones node makes InnerXml throw; the Catch clears the list instead
            ' of failing the read. Values are added to whatever the list already held.
            Try
                xmlNode = doc.SelectSingleNode(ruta & "asociaciones")
                elemento = xmlNode.InnerXml
                listaElem = devuelveElementos(elemento)
                For nVar = 0 To listaElem.Count - 1
                    Me.MisElementosAsociados.Add(listaElem(nVar).ToString.ToNumber)
                Next
            Catch ex As Exception
                MisElementosAsociados.Clear()
            End Try
            ' Each volume node must give at least 12 values, one per index 0 to 11. If it is
            ' missing or holds fewer, all 12 entries of that array are reset to 0, including any
            ' already filled.
            Try
                xmlNode = doc.SelectSingleNode(ruta & "volumenMax")
                elemento = xmlNode.InnerXml
                listaElem = devuelveElementos(elemento)
                For nVar = 0 To 11
                    VolMax(nVar) = listaElem(nVar).ToString.ToNumber
                Next
            Catch ex As Exception
                For nVar = 0 To 11
                    VolMax(nVar) = 0
                Next
            End Try
            Try
                xmlNode = doc.SelectSingleNode(ruta & "volumenMin")
                elemento = xmlNode.InnerXml
                listaElem = devuelveElementos(elemento)
                For nVar = 0 To 11
                    VolMin(nVar) = listaElem(nVar).ToString.ToNumber
                Next
            Catch ex As Exception
                For nVar = 0 To 11
                    VolMin(nVar) = 0
                Next
            End Try
            Try
                xmlNode = doc.SelectSingleNode(ruta & "volumenOtro")
                elemento = xmlNode.InnerXml
                listaElem = devuelveElementos(elemento)
                For nVar = 0 To 11
                    VolOtro(nVar) = listaElem(nVar).ToString.ToNumber
                Next
            Catch ex As Exception
                For nVar = 0 To 11
                    VolOtro(nVar) = 0
                Next
            End Try
            ' numero counts every stored point including both ends, as SerializaXML writes them.
            ' Only entries 2 to numero-1 become bends, because the ends were already derived from
            ' the linked elements. Each entry is "n x y", so items 1 and 2 are the coordinates;
            ' numero 4 adds vertice_2 and vertice_3. Every entry from 1 to numero must exist, even
            ' the skipped ends, since InnerXml is read before the range test.
            xmlNode = doc.SelectSingleNode(ruta & "vertices/numero")
            If Not xmlNode Is Nothing Then
                nElementos = xmlNode.InnerXml
            Else
                nElementos = 0
            End If
            Vertex = New List(Of PointF)
            For nVar = 1 To nElementos
                xmlNode = doc.SelectSingleNode(ruta & "vertices/vertice_" & nVar.ToString)
                elemento = xmlNode.InnerXml
                listaElem = devuelveElementos(elemento)
                If InterCerrado(2, nVar, nElementos - 1) Then
                    Vertex.Add(New PointF(listaElem(1).ToString.ToNumber, listaElem(2).ToString.ToNumber))
                End If
            Next
            ' With bends, addVertex places them between the ends and rebuilds the bounds; with
            ' none, ReBound is not called here.
            If Vertex.Count > 0 Then addVertex(Vertex)
            ' Conditions and boolean expressions are read only for conduction arcs in a municipal
            ' graph.
            If _miCapa.Tipo_Grafo = funCapas.TipoGrafo.Municipal And _
                            TipoArco = (funGrafos.TipoArcos.Conduccion) Then
                xmlNode = doc.SelectSingleNode(ruta & "condiciones/numero")
                If Not xmlNode Is Nothing Then
                    nElementos = xmlNode.InnerXml
                Else
                    nElementos = 0
                End If
                For nVar = 1 To nElementos
                    Dim miCondi As laCondicion = Nothing
                    xmlNode = doc.SelectSingleNode(ruta & "condiciones/condicion_" & nVar.ToString & "/ide")
                    If Not xmlNode Is Nothing Then miCondi.nId = xmlNode.InnerXml
                    xmlNode = doc.SelectSingleNode(ruta & "condiciones/condicion_" & nVar.ToString & "/periodo")
                    If Not xmlNode Is Nothing Then
                        miCondi.nPeri = xmlNode.InnerXml
                    Else
                        miCondi.nPeri = 0 'este es el valor que pongo por defecto'
                    End If
                    xmlNode = doc.SelectSingleNode(ruta & "condiciones/condicion_" & nVar.ToString & "/tipo")
                    If Not xmlNode Is Nothing Then miCondi.nTipo = xmlNode.InnerXml
                    xmlNode = doc.SelectSingleNode(ruta & "condiciones/condicion_" & nVar.ToString & "/deposito")
                    If Not xmlNode Is Nothing Then miCondi.nDepo = xmlNode.InnerXml
                    xmlNode = doc.SelectSingleNode(ruta & "condiciones/condicion_" & nVar.ToString & "/capacidad")
                    If Not xmlNode Is Nothing Then miCondi.nCapa = xmlNode.InnerXml.ToString.ToNumber
                    xmlNode = doc.SelectSingleNode(ruta & "condiciones/condicion_" & nVar.ToString & "/arriba")
                    If Not xmlNode Is Nothing Then
                        elemento = xmlNode.InnerXml
                        ' For nVersion above 500, arriba holds the condition code as a number.
                        ' Older files store a flag mapped to Superior or Inferior, from
                        ' TipoCondicionDeposito when SoyDeposito is True and from
                        ' TipoCondicionDemanda otherwise.
                        If nVersion > 500 Then
                            miCondi.nCondi = xmlNode.InnerXml.ToString.ToNumber
                        Else
                            If miCondi.SoyDeposito Then
                                miCondi.nCondi = If(elemento = "1" Or elemento.ToLower = "true", TipoCondicionDeposito.Superior, TipoCondicionDeposito.Inferior)
                            Else
                                miCondi.nCondi = If(elemento = "1" Or elemento.ToLower = "true", TipoCondicionDemanda.Superior, TipoCondicionDemanda.Inferior)
                            End If
                        End If
                    End If
                    ' A type whose last decimal digit is 3 is lowered by one and its period
                    ' replaced, overriding any periodo read above: 6 when Variable(5) is 6, else
                    ' 3. Example: nTipo 13 becomes 12.
                    If miCondi.nTipo Mod 10 = 3 Then
                        miCondi.nTipo -= 1
                        If Me.Variable(5) = 6 Then
                            miCondi.nPeri = 6
                        Else
                            miCondi.nPeri = 3
                        End If
                    End If
                    misCondiciones.Add(miCondi)
                    miCondi = Nothing
                Next
                ' sExpreBool keeps its current size. Slot k reads expresion_(k+1), and a missing
                ' node leaves empty text.
                For nVar = 0 To sExpreBool.GetUpperBound(0)
                    xmlNode = doc.SelectSingleNode(ruta & "expresion_" & (nVar + 1).ToString)
                    If Not xmlNode Is Nothing Then
                        sExpreBool(nVar) = xmlNode.InnerXml
                    Else
                        sExpreBool(nVar) = ""
                    End If
                Next
            End If
            ' misValores is emptied for every arc and refilled only in an ecological graph. Each
            ' punto_k must split on spaces into exactly three parts, "n x y"; empty, missing or
            ' otherwise shaped entries are skipped without error.
            misValores.Clear()
            If _miCapa.Tipo_Grafo = funCapas.TipoGrafo.Ecologico Then
                xmlNode = doc.SelectSingleNode(ruta & "Puntos/numero")
                If Not xmlNode Is Nothing Then
                    nElementos = xmlNode.InnerXml
                Else
                    nElementos = 0
                End If
                For nVar = 1 To nElementos
                    xmlNode = doc.SelectSingleNode(ruta & "Puntos/punto_" & nVar.ToString)
                    If Not xmlNode Is Nothing Then
                        If xmlNode.InnerXml = String.Empty Then
                            Continue For
                        Else
                            sTrozos = xmlNode.InnerXml.TrozosEnMatriz(" ")
                            If sTrozos.Count = 3 Then
                                miPunto = Nothing
                                With miPunto
                                    .X = sTrozos(1).ToNumber
                                    .Y = sTrozos(2).ToNumber
                                End With
                                misValores.Add(miPunto)
                                miPunto = Nothing
                            End If
                        End If
                    End If
                Next
            End If
            ' The symbol is chosen from the layer, the arc type and the end element's TipoNodo,
            ' then given the label settings just read so they survive the swap. Municipal
            ' conduction arcs with Variable(0) equal to 0 get a fixed colour.
            miSimboloArco = queSimboloArco(_miCapa, nTipoData, iPtoFin.TipoNodo)
            miSimboloArco.miTexto = simbolo.miTexto
            If _miCapa.Tipo_Grafo = funCapas.TipoGrafo.Municipal And _
               Me.TipoArco = funGrafos.TipoArcos.Conduccion And _
               Me.Variable(0) = 0 Then
                miSimboloArco.ColorSimbolo = Drawing.Color.FromArgb(244, 0, 0, 255)
            End If
            simbolo = miSimboloArco
            sRes = True
        Catch ex As Exception
        Finally
            DeSerializaXML = sRes
        End Try
    End Function
    ''' <summary>
    ''' Draws only when the arc's bounds meet areaReal. The incoming pen, brush and mode are
    ''' replaced by values built from simbolo, with Not bActivo and LightGray passed to defineLapiz.
    ''' </summary>
    Public Overrides Sub dibujar(ByRef draw As System.Drawing.Graphics, _
                                 ByVal areaLienzo As System.Drawing.RectangleF, _
                                 ByVal areaReal As funGene.clsGeoRectangulo, _
                                 ByVal miLapiz As System.Drawing.Pen, _
                                 ByVal miBrocha As System.Drawing.Brush, _
                                 ByVal bEscriboTexto As Boolean, _
                                 ByVal nFactorTam As Single, _
                                 ByVal nModo As Integer, _
                                 Optional ByVal nDist As Single = 0)
        Dim miRect As funGene.clsGeoRectangulo = BND()
        Dim miPtoMed As PointF = PuntoMedio()
        If funTopo.interSect(miRect, areaReal) Then
            miLapiz = defineLapiz(simbolo, funCapas.TipoFormas.Lineas, Not bActivo, System.Drawing.Color.LightGray.ToArgb)
            miBrocha = defineBrocha(simbolo, funCapas.TipoFormas.Lineas, False)
            ' Mode 12 is used when Variable(0) is 1 and the arc is not Conduccion_obligatoria,
            ' otherwise 11. A positive nDist is rounded up and added in hundreds: nDist 2.3 gives
            ' 3, so mode 11 becomes 311.
            nModo = If(variable(0) = 1 And Not Me.TipoArco = funGrafos.TipoArcos.Conduccion_obligatoria, 12, 11)
            If nDist > 0 Then
                Dim nDist2 As Integer = CInt(Math.Ceiling(nDist))
                nModo += nDist2 * 100
            End If
            Dim miPoli As clsShapePolilinea = creaPolilinea(Me.IDE, aVertex.ToArray)
            miPoli.dibujar(draw, areaLienzo, areaReal, miLapiz, miBrocha, simbolo, nModo)
            ' A label is written at the midpoint when the caller asks for text and either this arc
            ' shows its text or the owner's VerTextosElementos is 2. Otherwise the owner is told
            ' this arc has no label. Arcs outside the view make neither call.
            If bEscriboTexto And (VerTexto Or TuDeQuienEres.VerTextosElementos = 2) Then
                Dim miRecUTM As RectangleF = simbolo.miTexto.escribeMe(draw, areaLienzo, areaReal, miPtoMed.X, miPtoMed.Y, True)
                ' The screen rectangle from escribeMe is mapped back to map units. X uses the
                ' range 0 to canvas width; Y gets the reversed range, canvas height to 0. Sizes
                ' scale by map size over canvas size, so 40 pixels on a 1000-pixel canvas showing
                ' 500 map units is 20 units.
                Dim nMinX As Single = CalUtmXY(miRecUTM.X, 0, areaLienzo.Width, areaReal.xMin, areaReal.xMax)
                Dim nMinY As Single = CalUtmXY(miRecUTM.Y, areaLienzo.Height, 0, areaReal.yMin, areaReal.yMax)
                Dim nAncho As Single = miRecUTM.Width * areaReal.Ancho / areaLienzo.Width
                Dim nAlto As Single = miRecUTM.Height * areaReal.Alto / areaLienzo.Height
                TuDeQuienEres.ActivaTxt(Me, True, miPtoMed.X, miPtoMed.Y, nMinX, nMinY - nAlto, nAncho, nAlto)
            Else
                TuDeQuienEres.ActivaTxt(Me, False)
            End If
        End If
    End Sub
    ''' <summary>
    ''' Hit test: the distance from (nXX, nYY) to the polyline through all points. nMargenBusca
    ''' plays no part in the result.
    ''' </summary>
    Public Overrides Function identifica(ByVal nXX As Double, _
                                         ByVal nYY As Double, _
                                         ByVal nMargenBusca As Single) As Single
        Dim miPoli As clsShapePolilinea = creaPolilinea(Me.IDE, aVertex.ToArray)
        identifica = distPuntoPoli(nXX, nYY, miPoli)
    End Function
    ''' <summary>
    ''' Moves one end to (nXX, nYY), the start when bNodoIni is True. Each bend is shifted by the
    ''' same offset, scaled by its distance to the fixed end over the old distance between the ends.
    ''' Bends near the fixed end barely move, and one farther from the fixed end than that old
    ''' distance moves more than the end itself. Example: ends (0,0) and (10,0), bend (5,0), start
    ''' moved to (0,4): weight 5/10, so the bend goes to (5,2).
    ''' </summary>
    Public Overrides Sub mueve(ByVal bNodoIni As Boolean, ByVal nXX As Single, ByVal nYY As Single)
        Dim deltaX As Single, deltaY As Single
        Dim vxControl As New ArrayList
        Dim elVertex As PointF, p3 As PointF, p2 As PointF
        Dim p1 As PointF = aVertex(0)
        p2 = aVertex(aVertex.Count - 1)
        ' The old points are copied out first because aVertex is cleared and rebuilt in order:
        ' start, shifted bends, end.
        For Each elVertex In aVertex
            vxControl.Add(elVertex)
        Next
        aVertex.Clear()
        Dim nDistIni As Single = distPuntoPunto(p1, p2)
        ' P0 is the old position of the end being moved and p3 the end that stays; the offset is
        ' measured from P0.
        Dim P0 As PointF
        If bNodoIni Then
            P0 = New PointF(p1.X, p1.Y)
            p3 = New PointF(p2.X, p2.Y)
            p1 = New PointF(nXX, nYY)
        Else
            P0 = New PointF(p2.X, p2.Y)
            p3 = New PointF(p1.X, p1.Y)
            p2 = New PointF(nXX, nYY)
        End If
        aVertex.Add(p1)
        If vxControl.Count > 2 Then
            deltaX = nXX - P0.X
            deltaY = nYY - P0.Y
            Dim nDist As Single
            For i As Integer = 1 To vxControl.Count - 2
                elVertex = vxControl(i)
                nDist = distPuntoPunto(elVertex, p3)
                Dim nPorcen As Single = nDist / nDistIni
                elVertex.X += deltaX * nPorcen
                elVertex.Y += deltaY * nPorcen
                aVertex.Add(elVertex)
            Next
        End If
        aVertex.Add(p2)
        ReBound()
        mueveAux()
    End Sub
    ''' <summary>
    ''' Keeps arcs that start on this one attached. If this arc has an owner and is one of the types
    ''' soyNoObligada accepts, the first arc in the owner's ListaArcos whose ElementoInicial equals
    ''' this IDE has its start moved to this arc's midpoint. That arc's mueve calls its own
    ''' mueveAux, so the move runs down a chain, one arc per step.
    ''' </summary>
    Private Sub mueveAux()
        Dim M1 As PointF
        Dim elArco As clsGrafoEleArco
        If Not TuDeQuienEres Is Nothing AndAlso soyNoObligada() Then
            For Each elArco In TuDeQuienEres.ListaArcos
                If elArco.ElementoInicial = Me.IDE Then
                    M1 = PuntoMedio()
                    elArco.mueve(True, M1.X, M1.Y)
                    Exit For
                End If
            Next elArco
        End If
    End Sub
    ''' <summary>
    ''' With bends, the midpoint is the middle point of the list by integer division: 3 points give
    ''' index 1, and 4 or 5 give index 2. A straight two-point arc uses xMed and yMed instead.
    ''' </summary>
    Public Overrides Function PuntoMedio() As PointF
        Dim i As Integer
        If aVertex.Count > 2 Then
            i = aVertex.Count \ 2
            PuntoMedio = aVertex(i)
        Else
            PuntoMedio = New PointF(xMed(), yMed())
        End If
    End Function
    ''' <summary>
    ''' Recomputes the bounds from every point. Starting from the extreme Single values makes the
    ''' first point set all four; an empty list leaves them at those extremes.
    ''' </summary>
    Public Overrides Sub ReBound()
        xMin = Single.MaxValue : yMin = Single.MaxValue
        xMax = Single.MinValue : yMax = Single.MinValue
        For Each elVertex As PointF In aVertex
            xMin = fMin(xMin, elVertex.X) : yMin = fMin(yMin, elVertex.Y)
            xMax = fMax(xMax, elVertex.X) : yMax = fMax(yMax, elVertex.Y)
        Next
    End Sub
    ''' <summary>
    ''' Highlights the arc by outlining a buffer six times the symbol size around it, using the
    ''' first shape BufferPolilinea returns. In edit mode every bend is marked with the vertex
    ''' symbol; otherwise bRecuadros adds a single size-6 marker at the midpoint.
    ''' </summary>
    Public Overrides Sub resalta(ByVal draw As Graphics, _
                   ByVal areaLienzo As RectangleF, _
                   ByVal areaReal As funGene.clsGeoRectangulo, _
                   ByVal miColor As Drawing.Color, _
                   ByVal bRecuadros As Boolean)
        Dim miPen As New Drawing.Pen(miColor, 1.0)
        Dim miBrush As New Drawing.SolidBrush(miColor)
        Dim misColl As New ArrayList
        Dim i As Integer
        Dim nDist As Single = 6 * simbolo.nSize
        Dim miPoli As clsShapePolilinea
        Dim miPolig As clsShapePoligono
        Dim misSimbo As clsSimbolo
        Dim miPunto As clsShapePunto
        miPoli = creaPolilinea(Me.IDE, aVertex.ToArray)
        misColl = BufferPolilinea(miPoli, nDist)
        miPolig = DirectCast(misColl(0), clsShapePoligono)
        miPolig.dibujar(draw, areaLienzo, areaReal, miPen, Nothing, simbolo, 0)
        If bEnEdicion Then
            If aVertex.Count > 2 Then
                misSimbo = simboloVertice()
                For i = 1 To aVertex.Count - 2
                    miPunto = New clsShapePunto(aVertex(i).X, aVertex(i).Y)
                    miPunto.dibujar(draw, areaLienzo, areaReal, Nothing, Brushes.DarkGreen, misSimbo, 0)
                Next
            End If
        ElseIf bRecuadros Then
            Dim misimb As New clsSimbolo(0, "", 0, miColor.ToArgb, 6)
            Dim miPtoMed As PointF = PuntoMedio()
            miPunto = New clsShapePunto(miPtoMed.X, miPtoMed.Y)
            miPunto.dibujar(draw, areaLienzo, areaReal, Nothing, Brushes.DarkGreen, misimb, 0)
        End If
    End Sub
    ''' <summary>
    ''' True when the start element has node type Aportacion or Evaporacion, otherwise False. The
    ''' start is fetched from the owner at position ElementoInicial - 1, so this relies on the start
    ''' element's IDE equalling its 1-based position there.
    ''' </summary>
    Public Function soyAportacion() As Boolean
        Dim nNodoIni As Integer = ElementoInicial
        If DirectCast(TuDeQuienEres.Item(nNodoIni - 1), clsGrafoEle).TipoNodo = funGrafos.TipoNodos.Aportacion _
                                 Or _
           DirectCast(TuDeQuienEres.Item(nNodoIni - 1), clsGrafoEle).TipoNodo = funGrafos.TipoNodos.Evaporacion Then
            Return True
        End If
    End Function
    ''' <summary>
    ''' True only for Conduccion_obligatoria arcs whose start is neither an Aportacion or
    ''' Evaporacion node nor a line element. Both checks run every time because Or does not
    ''' short-circuit.
    ''' </summary>
    Public Function soyDescarga() As Boolean
        soyDescarga = False
        If Me.TipoArco = funGrafos.TipoArcos.Conduccion_obligatoria Then
            If Not (soyAportacion() Or soyFiltracion()) Then
                soyDescarga = True
            End If
        End If
    End Function
    ''' <summary>
    ''' True when the start element's TipoBase is Lineas, the base both constructors give to arcs,
    ''' so an arc starting on another arc counts. Uses the same position lookup as soyAportacion.
    ''' </summary>
    Public Function soyFiltracion() As Boolean
        Dim nNodoIni As Integer = ElementoInicial
        With DirectCast(TuDeQuienEres.Item(nNodoIni - 1), clsGrafoEle)
            If .TipoBase = funCapas.TipoFormas.Lineas Then
                Return True
            End If
        End With
    End Function
    ''' <summary>
    ''' The five arc types listed here are the ones whose moves mueveAux passes on to dependent
    ''' arcs.
    ''' </summary>
    Public Function soyNoObligada() As Boolean
        Return (Me.TipoArco = funGrafos.TipoArcos.Conduccion Or Me.TipoArco = funGrafos.TipoArcos.Conduccion_rio _
                                                             Or Me.TipoArco = funGrafos.TipoArcos.Toma _
                                                             Or Me.TipoArco = funGrafos.TipoArcos.Toma_ecologica Or Me.TipoArco = funGrafos.TipoArcos.Descarga_natural)
    End Function
    ''' <summary>
    ''' Default property: the arc's bounds grown by nMargen on every side, so (0,0)-(10,10) with
    ''' margin 5 gives (-5,-5)-(15,15).
    ''' </summary>
    Default Public Overrides ReadOnly Property BNDPlus(ByVal nMargen As Single) As clsGeoRectangulo
        Get
            Dim miRect As clsGeoRectangulo = BND()
            Return New clsGeoRectangulo(miRect.xMin - nMargen, miRect.yMin - nMargen, _
                                        miRect.xMax + nMargen, miRect.yMax + nMargen)
        End Get
    End Property
    ''' <summary>
    ''' IDE of the start element; setting it moves no point.
    ''' </summary>
    Public Property ElementoInicial() As Integer
        Get
            Return nEleIni
        End Get
        Set(ByVal value As Integer)
            nEleIni = value
        End Set
    End Property
    Public Property ElementoFinal() As Integer
        Get
            Return nEleFin
        End Get
        Set(ByVal value As Integer)
            nEleFin = value
        End Set
    End Property
    ''' <summary>
    ''' First point of the list; indexing throws when the list is empty.
    ''' </summary>
    Public ReadOnly Property PuntoIni() As System.Drawing.PointF
        Get
            Return aVertex(0)
        End Get
    End Property
    Public ReadOnly Property PuntoFin() As System.Drawing.PointF
        Get
            Return aVertex(aVertex.Count - 1)
        End Get
    End Property
    Public Overrides ReadOnly Property Shape() As clsShape
        Get
            Return creaPolilinea(Me.IDE, aVertex.ToArray)
        End Get
    End Property
    ''' <summary>
    ''' Returns the live list, not a copy, so changes made through it bypass ReBound and mueveAux.
    ''' </summary>
    Public ReadOnly Property Vertex() As List(Of PointF)
        Get
            Return aVertex
        End Get
    End Property
    ''' <summary>
    ''' Creates an arc of the given type on a line base. aVertex is left unset here, so
    ''' DeSerializaXML or copia must run before any vertex method.
    ''' </summary>
    Public Sub New(ByVal Tipo As funGrafos.TipoArcos)
        MyBase.New()
        TipoArco = Tipo
        TipoBase = funCapas.TipoFormas.Lineas
    End Sub
    ''' <summary>
    ''' Builds an arc between two elements. The base gets both centres, and the points are the start
    ''' (the midpoint when the start is an arc) and the end centre. For Descarga_natural,
    ''' Variable(4) of an Acuifero or Humedal start is copied into Variable(3), and that of such an
    ''' end into Variable(4).
    ''' </summary>
    Public Sub New(ByVal Tipo As funGrafos.TipoArcos, ByVal eseSimbolo As clsSimbolo, _
                   ByVal eleIni As clsGrafoEle, _
                   ByVal eleFin As clsGrafoEle, ByVal bEsOculto As Boolean)
        MyBase.New(funCapas.TipoFormas.Lineas, eseSimbolo, _
                   CSng(eleIni.xMed), CSng(eleIni.yMed), CSng(eleFin.xMed), CSng(eleFin.yMed), bEsOculto)
        Dim miPunto As PointF
        Me.TipoArco = Tipo
        nEleIni = eleIni.IDE
        nEleFin = eleFin.IDE
        aVertex = New List(Of PointF)
        If TypeOf eleIni Is clsGrafoEleArco Then
            miPunto = DirectCast(eleIni, clsGrafoEleArco).PuntoMedio
        Else
            miPunto = New PointF(eleIni.xMed, eleIni.yMed)
        End If
        aVertex.Add(miPunto)
        miPunto = Nothing
        miPunto = New PointF(eleFin.xMed, eleFin.yMed)
        aVertex.Add(miPunto)
        miPunto = Nothing
        Select Case Me.TipoArco
            Case funGrafos.TipoArcos.Descarga_natural
                If eleIni.TipoNodo = funGrafos.TipoNodos.Acuifero _
                    Or eleIni.TipoNodo = funGrafos.TipoNodos.Humedal Then
                    Me.Variable(3) = eleIni.Variable(4)
                End If
                If eleFin.TipoNodo = funGrafos.TipoNodos.Acuifero _
                   Or eleFin.TipoNodo = funGrafos.TipoNodos.Humedal Then
                    Me.Variable(4) = eleFin.Variable(4)
                End If

        End Select
    End Sub
    ''' <summary>
    ''' Copy constructor; copia does all the work.
    ''' </summary>
    Public Sub New(ByVal miArcoOri As clsGrafoEleArco)
        MyBase.New()
        Call copia(miArcoOri)
    End Sub
    ''' <summary>
    ''' Writes what DeSerializaXML reads: type, id, flags, label with its place, font and colour,
    ''' the shared members (escribeVariables), curves, associated elements, both ends as 1-based
    ''' positions in the layer and every point ("n x y") including both ends. The municipal
    ''' conditions and the ecological points are not written.
    ''' </summary>
    Public Overrides Function SerializaXML(ByVal _miCapa As clsCapaGrafo, ByRef writer As Xml.XmlTextWriter) As Boolean
        Try
            ' Values with fractions use the invariant culture, so the decimal separator does not
            ' depend on the machine's regional settings.
            Dim inv As Globalization.CultureInfo = Globalization.CultureInfo.InvariantCulture
            Dim nIni As Integer = 0, nFin As Integer = 0
            ' Finds the 1-based positions in _miCapa of the elements whose IDE match the two ends,
            ' the form DeSerializaXML expects. An element not found leaves its position at 0.
            For i As Integer = 1 To _miCapa.Count
                Dim otro As clsGrafoEle = DirectCast(_miCapa.Item(i - 1), clsGrafoEle)
                If otro.IDE = nEleIni Then nIni = i
                If otro.IDE = nEleFin Then nFin = i
            Next
            writer.WriteElementString("tipoElemento", CInt(TipoArco).ToString)
            writer.WriteElementString("id", IDE.ToString)
            writer.WriteElementString("activo", If(bActivo, "1", "0"))
            writer.WriteElementString("auxiliar", If(bAuxiliar, "1", "0"))
            writer.WriteStartElement("texto")
            writer.WriteElementString("texto", Texto)
            writer.WriteElementString("visible", If(VerTexto, "1", "0"))
            writer.WriteElementString("x", simbolo.miTexto.X.ToString(inv))
            writer.WriteElementString("y", simbolo.miTexto.Y.ToString(inv))
            writer.WriteElementString("alineacion", CInt(simbolo.miTexto.Alineacion).ToString)
            writer.WriteElementString("rotacion", simbolo.miTexto.Rotacion.ToString(inv))
            writer.WriteStartElement("font")
            writer.WriteElementString("fontName", simbolo.miTexto.Font.Name)
            writer.WriteElementString("fontSize", simbolo.miTexto.Font.Size.ToString(inv))
            writer.WriteElementString("fontBold", If((simbolo.miTexto.Font.Style And FontStyle.Bold) <> 0, "1", "0"))
            writer.WriteElementString("fontItalic", If((simbolo.miTexto.Font.Style And FontStyle.Italic) <> 0, "1", "0"))
            writer.WriteElementString("fontUnderline", If((simbolo.miTexto.Font.Style And FontStyle.Underline) <> 0, "1", "0"))
            writer.WriteElementString("fontStrikeout", If((simbolo.miTexto.Font.Style And FontStyle.Strikeout) <> 0, "1", "0"))
            writer.WriteEndElement()
            writer.WriteStartElement("color")
            writer.WriteElementString("A", simbolo.miTexto.ColorFont.A.ToString)
            writer.WriteElementString("R", simbolo.miTexto.ColorFont.R.ToString)
            writer.WriteElementString("G", simbolo.miTexto.ColorFont.G.ToString)
            writer.WriteElementString("B", simbolo.miTexto.ColorFont.B.ToString)
            writer.WriteEndElement()
            writer.WriteEndElement()
            escribeVariables(writer)
            writer.WriteElementString("curvaCaracteristica", CurvaCaracteristica.ToString)
            writer.WriteElementString("curvaRendimiento", CurvaRendimiento.ToString)
            writer.WriteElementString("asociaciones", String.Join(" ", MisElementosAsociados))
            writer.WriteElementString("elementoInicial", nIni.ToString)
            writer.WriteElementString("elementoFinal", nFin.ToString)
            writer.WriteStartElement("vertices")
            writer.WriteElementString("numero", aVertex.Count.ToString)
            ' Both ends are written too, but DeSerializaXML skips the first and last entries and
            ' rebuilds the ends from elementoInicial and elementoFinal.
            For n As Integer = 1 To aVertex.Count
                writer.WriteElementString("vertice_" & n.ToString, n.ToString & " " & aVertex(n - 1).X.ToString(inv) & " " & aVertex(n - 1).Y.ToString(inv))
            Next
            writer.WriteEndElement()
            Return True
        Catch ex As Exception
            Return False
        End Try
    End Function
End Class
