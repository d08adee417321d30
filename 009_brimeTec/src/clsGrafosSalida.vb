' Two classes live here. The first is a graph node that owns a list of child nodes: it clones them
' on copy, writes them to and reads them from XML under a "nodos" element with a count and
' numbered "nodo_N" children, draws them after itself, and moves them along with itself. The
' second holds result tables tied to one graph layer, plus tab captions. XML reading and writing
' return False instead of throwing when anything inside them fails.
Imports funGene
Imports funGDI

Public Class clsGrafoEleNodoNodriza
    Inherits clsGrafoEleNodo
    Private miListaNodos As List(Of clsGrafoEleNodo)
    Private _nodoSel As clsGrafoEleNodo
    Public Property ListaNodos() As List(Of clsGrafoEleNodo)
        Get
            Return miListaNodos
        End Get
        Set(ByVal value As List(Of clsGrafoEleNodo))
            miListaNodos = value
        End Set
    End Property
    Public Property NodoSelec() As clsGrafoEleNodo
        Get
            Return _nodoSel
        End Get
        Set(ByVal value As clsGrafoEleNodo)
            _nodoSel = value
        End Set
    End Property

    ''' <summary>
    ''' Base properties are copied first. The children are then replaced by clones of the source's
    ''' children, so the two nodes share no child objects afterwards.
    ''' </summary>
    Public Overrides Sub copia(ByVal eseEleOri As clsGrafoEle)

        copiaPropiedades(eseEleOri)

        Dim miPlan As clsGrafoEleNodoNodriza = TryCast(eseEleOri, clsGrafoEleNodoNodriza)

        ' A new list, since the base constructor calls this before the list is created. When the
        ' source is not a clsGrafoEleNodoNodriza, the list is left empty.
        miListaNodos = New List(Of clsGrafoEleNodo)
        If miPlan Is Nothing Then Exit Sub

        For Each prs1 As clsGrafoEleNodo In miPlan.miListaNodos
            miListaNodos.Add(CType(prs1.clonaClase(), clsGrafoEleNodo))
        Next

    End Sub
    ''' <summary>
    ''' The base node must read successfully first. Children are read from "nodos/nodo_1" up to
    ''' "nodos/nodo_N", matching the numbering SerializaXML writes. A child is skipped when its
    ''' tipoElemento is missing, is 100 or above, fails tipoNodoValido, fails to read, or is
    ''' Auxiliar. For example, numero 3 with nodo_2 holding tipoElemento 150 yields at most two
    ''' children.
    ''' </summary>
    Public Overrides Function DeSerializaXML(ByVal _miCapa As clsCapaGrafo, ByVal nVersion As Integer, ByVal ruta As String, ByVal doc As Xml.XmlDocument) As Boolean
        Dim bResultado = False
        Try
            If MyBase.DeSerializaXML(_miCapa, nVersion, ruta, doc) = False Then Return bResultado
            ' Clearing happens before the count is read. If "nodos/numero" is absent or not
            ' numeric, the exception is caught and False is returned with the list already empty.
            miListaNodos.Clear()

            Dim n As Integer = 0

            Dim elNode As Xml.XmlNode = doc.SelectSingleNode(ruta & "nodos/numero")

            n = CInt(elNode.InnerXml)

            Dim iEle As Integer
            For iEle = 1 To n
                elNode = doc.SelectSingleNode(ruta & "nodos/nodo_" & iEle.ToString & "/tipoElemento")
                If elNode IsNot Nothing Then
                    Dim nEntero As Integer = CInt(elNode.InnerXml)
                    ' Only values below 100 are converted to TipoNodos and read as plain
                    ' clsGrafoEleNodo children.
                    If nEntero < 100 Then
                        Dim tipo As TipoNodos = CType(nEntero, TipoNodos)
                        If tipoNodoValido(tipo) Then
                            Dim eleNo = New clsGrafoEleNodo(tipo)
                            If eleNo.DeSerializaXML(_miCapa, nVersion, ruta & "nodos/nodo_" & iEle.ToString & "/", doc) Then
                                If eleNo.Auxiliar = False Then
                                    miListaNodos.Add(eleNo)
                                End If

                            End If

                        End If
                    End If



                End If


            Next

            bResultado = True

        Catch ex As Exception

        End Try

        Return bResultado

    End Function 'DeSerializaXML
    ''' <summary>
    ''' The bounding box from BND is tested against the visible area first, so an off-screen node
    ''' draws neither itself nor any child. Children are drawn after the base symbol, so they appear
    ''' on top of it. nDist is not forwarded to either call.
    ''' </summary>
    Public Overrides Sub dibujar(ByRef draw As System.Drawing.Graphics, ByVal areaLienzo As System.Drawing.RectangleF, ByVal areaReal As clsGeoRectangulo, ByVal miLapiz As System.Drawing.Pen, ByVal miBrocha As System.Drawing.Brush, ByVal bEscriboTexto As Boolean, ByVal nFactorTam As Single, ByVal nModo As Integer, Optional ByVal nDist As Single = 0)

        Dim mibbb = BND()

        If funTopo.interSect(mibbb, areaReal) = False Then Exit Sub

        MyBase.dibujar(draw, areaLienzo, areaReal, miLapiz, miBrocha, bEscriboTexto, nFactorTam, nModo)

        For Each elNode As clsGrafoEleNodo In miListaNodos
            elNode.dibujar(draw, areaLienzo, areaReal, miLapiz, miBrocha, bEscriboTexto, nFactorTam, nModo)
        Next
        If (bEscriboTexto And (VerTexto Or TuDeQuienEres.VerTextosElementos = 2)) Then
        End If
    End Sub
    ''' <summary>
    ''' Each child receives nXX, nYY plus its current offset from this node's centre. For example,
    ''' with the centre at (10,10), a child at (12,9) and nXX=20, nYY=20, the child gets 22,19. The
    ''' offsets are taken before this node itself is moved.
    ''' </summary>
    Public Overrides Sub mueve(ByVal bbb As Boolean, ByVal nXX As Single, ByVal nYY As Single)
        Dim dx As Single
        Dim dy As Single

        For Each elNode As clsGrafoEleNodo In miListaNodos
            dx = elNode.xMed - xMed()
            dy = elNode.yMed - yMed()

            elNode.mueve(bbb, (nXX + dx), (nYY + dy))
        Next
        MyBase.mueve(bbb, nXX, nYY)


    End Sub
    Public Sub resaltaNodo(ByVal elNodo As clsGrafoEleNodo, ByVal draw As System.Drawing.Graphics, ByVal areaLienzo As System.Drawing.RectangleF, ByVal areaReal As clsGeoRectangulo, ByVal miColor As System.Drawing.Color, ByVal bRecuadros As Boolean)

        elNodo.resalta(draw, areaLienzo, areaReal, miColor, bRecuadros)
    End Sub
    ''' <summary>
    ''' nIndex is 1-based: 1 highlights the first child. Zero or a value above the count throws from
    ''' List.Item.
    ''' </summary>
    Public Sub resaltaNodo(ByVal nIndex As Integer, ByVal draw As System.Drawing.Graphics, ByVal areaLienzo As System.Drawing.RectangleF, ByVal areaReal As clsGeoRectangulo, ByVal miColor As System.Drawing.Color, ByVal bRecuadros As Boolean)

        miListaNodos.Item(nIndex - 1).resalta(draw, areaLienzo, areaReal, miColor, bRecuadros)
    End Sub
    ''' <summary>
    ''' NodoSelec must be set beforehand; when it is Nothing the call throws a
    ''' NullReferenceException.
    ''' </summary>
    Public Sub resaltaNodo(ByVal draw As System.Drawing.Graphics, ByVal areaLienzo As System.Drawing.RectangleF, ByVal areaReal As clsGeoRectangulo, ByVal miColor As System.Drawing.Color, ByVal bRecuadros As Boolean)

        _nodoSel.resalta(draw, areaLienzo, areaReal, miColor, bRecuadros)
    End Sub

    ''' <summary>
    ''' The base node is written first, then "nodos" with "numero" and one "nodo_N" element per
    ''' child in list order. If a child fails, Err.Raise(513) jumps to the Catch and the function
    ''' returns False.
    ''' </summary>
    Public Overrides Function SerializaXML(ByVal _miCapa As clsCapaGrafo, ByRef writer As System.Xml.XmlTextWriter) As Boolean
        Dim bResultado = False
        Try
            If MyBase.SerializaXML(_miCapa, writer) = False Then Return bResultado
            writer.WriteStartElement("nodos")
            writer.WriteElementString("numero", CStr(miListaNodos.Count))

            Dim iNo As Integer = 0

            For Each elNodo As clsGrafoEleNodo In miListaNodos
                iNo += 1
                writer.WriteStartElement("nodo_" & iNo.ToString)
                If elNodo.SerializaXML(_miCapa, writer) = False Then Err.Raise(513)
                writer.WriteEndElement()
            Next
            writer.WriteEndElement()

            bResultado = True
        Catch ex As Exception

        End Try

        Return bResultado

    End Function
    Public Sub New(ByVal Tipo As TipoNodos)
        MyBase.New(Tipo)
        miListaNodos = New List(Of clsGrafoEleNodo)
        _nodoSel = Nothing
    End Sub
    Public Sub New(ByVal Tipo As TipoNodos, ByVal eseSimbolo As clsSimbolo, ByVal nXX As Single, ByVal nYY As Single, ByVal bEsOculto As Boolean)
        MyBase.New(Tipo, eseSimbolo, nXX, nYY, bEsOculto)
        miListaNodos = New List(Of clsGrafoEleNodo)
        _nodoSel = Nothing
    End Sub
    ''' <summary>
    ''' The list is created before copia is called, and copia then replaces it with clones of the
    ''' source's children.
    ''' </summary>
    Public Sub New(ByVal miNodoOri As clsGrafoEleNodo)
        MyBase.New(miNodoOri)
        miListaNodos = New List(Of clsGrafoEleNodo)
        _nodoSel = Nothing
        copia(miNodoOri)
    End Sub


End Class 'clsGrafoEleNodoNodriza
''' <summary>
''' A named, titled collection of clsTabla results that belongs to one clsCapaGrafo, with captions
''' held in misPestas.
''' </summary>
Public Class clsGrafoSalida
    Private _miNombre As String

    Private _titulo As String
    Public ReadOnly Property MiGrafo As clsCapaGrafo
        Get
            Return _miGrafo
        End Get
    End Property
    Private _miGrafo As clsCapaGrafo
    Private misTablas As List(Of clsTabla)
    ''' <summary>
    ''' Eight slots, 0 to 7. Only slots 1 to 7 are ever assigned here, so slot 0 stays Nothing.
    ''' </summary>
    Public misPestas(7) As String
    Public Property Nombre As String
        Get
            Return _miNombre

        End Get
        Set(ByVal value As String)
            _miNombre = value

        End Set
    End Property
    Public Property Titulo() As String
        Get
            Return _titulo

        End Get
        Set(ByVal value As String)
            _titulo = value

        End Set
    End Property

    Public Sub New(ByVal eseGrafo As clsCapaGrafo)
        _miGrafo = eseGrafo
        misTablas = New List(Of clsTabla)
        misPestas(1) = "Balance Sistema"
        misPestas(2) = "Balance por nudos"
        misPestas(3) = "Anual"
        misPestas(4) = "Mensual"
        misPestas(5) = "Diario"
        misPestas(6) = ""
        misPestas(7) = ""
    End Sub
    ''' <summary>
    ''' Any table is appended, including duplicates, and the result is always True.
    ''' </summary>
    Public Function Add(ByVal miTabla As clsTabla) As Boolean
        misTablas.Add(miTabla)
        Return True
    End Function
    Public Function Clear() As Boolean
        misTablas.Clear()
        Return True
    End Function

    Public Function NumTablas() As Integer
        Return misTablas.Count

    End Function
    ''' <summary>
    ''' Returns the internal list itself, not a copy, so callers that add or remove items change
    ''' this object's tables.
    ''' </summary>
    Public Function Enumera() As List(Of clsTabla)
        Return misTablas
    End Function
    ''' <summary>
    ''' Unlike the constructor, this leaves only the first caption non-empty.
    ''' </summary>
    Public Sub iniciaPestas()
        misPestas(1) = "Balance Sistema"
        misPestas(2) = ""
        misPestas(3) = ""
        misPestas(4) = ""
        misPestas(5) = ""
        misPestas(6) = ""
        misPestas(7) = ""
    End Sub
    ''' <summary>
    ''' Looks tables up by ID rather than by position, returning the first match or Nothing when no
    ''' table has that ID.
    ''' </summary>
    Public Function Item(ByVal numTabla As Integer) As clsTabla
        For Each tbl As clsTabla In misTablas
            If tbl.ID = numTabla Then
                Return tbl
            End If
        Next

        Return Nothing
    End Function

    ''' <summary>
    ''' Starts at 0 and folds each table's ID through fMax, so an empty list returns 0.
    ''' </summary>
    Public Function ultimoIDE() As Integer
        ultimoIDE = 0

        For Each tbl As clsTabla In misTablas
            ultimoIDE = fMax(ultimoIDE, tbl.ID)
        Next

    End Function
End Class
