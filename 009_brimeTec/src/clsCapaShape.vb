' Implements a vector layer whose geometry lives in a shapefile (.shp) or a binary .sch file,
' while memory holds only one bounding rectangle per element, tagged with an ID and an offset.
' Full shapes are read from disk only when needed, for drawing, hit-testing and recomputing table
' fields, between FileOpen and FileClose calls. Entering edit mode loads every shape into
' misShapes. The attribute table is matched to the element list by position: row i describes
' element i. Table filters drive each element's Visible and Seleccionado flags, and the counters
' numVisibles and numSelectos keep track of them.
Imports funGene
Imports VB = Microsoft.VisualBasic
Imports funGDI
Imports funCapas
Imports funWinGDI
Imports funShapes
Imports funShapesBin
Imports System.IO
Imports System.Xml

''' <summary>
''' Serializable vector layer that inherits its extent and general layer state from clsCapa and
''' exposes its elements through IConElementos.
''' </summary>
<Serializable()> _
Public Class clsCapaShape
    Inherits clsCapa
    Implements IConElementos

    ''' <summary>
    ''' Chooses the reader and the open/close path. iniciaClase defaults it to
    ''' TipoFormatoArchivo.shape, and ficheroCapaLee sets it from the file extension (shp or sch).
    ''' </summary>
    Friend _tipoFormatoArchivo As Byte 'Pudiera ser 'TipoFormatoArchivo'
    ''' <summary>
    ''' Array de georectangulos ampliados con offsets.
    ''' </summary>
    ''' <remarks></remarks>
    Private misElementos As ArrayList
    ''' <summary>
    ''' Array de verdaderos elementos (en cuanto se entran en modo edición cada elemento geoRectangulo 
    ''' del Array elementos se transforma(n) en shape y se guarda en misShapes (que se hace relevante), 
    ''' y cuando se sale del modo edición se vacía.
    ''' </summary>
    ''' <remarks></remarks>
    Public misShapes As ArrayList
    Friend oAuxParaShapeFiles As ParaShapeFiles 'Si es una capa Shapefile, en oAux se guarda la cabecera de la tabla (solo lectura).
    ''' <summary>
    ''' Used only by the sche format. FileOpen opens it read-only and FileClose closes it, but the
    ''' reference is kept afterwards.
    ''' </summary>
    Friend oFileStream As FileStream
    ''' <summary>
    ''' Attribute table. Several methods use a row index directly as an element index (selItem,
    ''' visibleItem, capaDBFRecarga, labels in dibujar), so rows and misElementos must keep the same
    ''' order.
    ''' </summary>
    Private miTablaDBF As clsTablaDBF
    ''' <summary>
    ''' Kept incrementally by the two-argument selItem and reset by selectTodo. HaySeleccion reads
    ''' it instead of scanning the elements.
    ''' </summary>
    Protected numSelectos As Integer
    ''' <summary>
    ''' Kept incrementally by the two-argument visibleItem and reset by visibleTodo. cuentaVisibles
    ''' recounts by scanning and does not use it.
    ''' </summary>
    Protected numVisibles As Integer

    ''' <summary>
    ''' The getter returns sCriTabla as filtraTabla last left it. A blank or "*" criterion, or a
    ''' failed filter on a layer with a table, stores " * " instead of the value that was set.
    ''' </summary>
    Public Property FiltroTabla() As String
        Get
            Return sCriTabla
        End Get
        Set(ByVal value As String)
            filtraTabla(value)
        End Set
    End Property

    ''' <summary>
    ''' The getter returns sCriSelec. A blank, "*" or failing criterion clears the selection, which
    ''' also sets sCriSelec to an empty string, so the value set is not always what is read back.
    ''' </summary>
    Public Property FiltroSeleccion() As String
        Get
            Return sCriSelec
        End Get
        Set(ByVal value As String)
            filtraElementosSelec(value)
        End Set
    End Property

    Public Function HaySeleccion() As Boolean Implements IConElementos.HaySeleccion
        Return (numSelectos > 0)
    End Function

    ''' <summary>
    ''' When True, dibujar draws the selected elements with drawing mode 10 instead of 1.
    ''' </summary>
    Private bVerVertex As Boolean

    ''' <summary>
    ''' Stored flag. copiaClase copies it from the source layer and iniciaClase resets it to False.
    ''' </summary>
    Private bHayAVL As Boolean = False

    Public Property HayAVL() As Boolean
        Get
            Return bHayAVL
        End Get
        Set(ByVal value As Boolean)
            bHayAVL = value
        End Set
    End Property

    ''' <summary>
    ''' Excluded from XML serialization. Setting it True loads the geometry into misShapes the first
    ''' time; setting it False only takes effect when nothing was loaded.
    ''' </summary>
    <System.Xml.Serialization.XmlIgnore()> _
    Public Overloads Property ModoEdicion() As Boolean
        Get

            Return MyBase.ModoEdicion
        End Get
        Set(ByVal value As Boolean)

            ' Evaluated before any loading, so it describes the state on entry: no shapes in
            ' memory and a table that holds only its header. Both operands are evaluated, so
            ' miTablaDBF must not be Nothing.
            Dim bCapaVacia As Boolean = misShapes.Count = 0 And miTablaDBF.SoloEstaLaCabecera
            If value = True And MyBase.ModoEdicion = False Then
                If misElementos.Count > 0 Then
                    If bCapaVacia Then
                        ' Each rectangle is turned into a full shape in list order, so
                        ' misShapes(i) matches misElementos(i). The table rows are then reloaded
                        ' so edits have data to work on. FileClose runs even when FileOpen failed.
                        If FileOpen() Then
                            For Each gg As clsGeoRectanguloConOffset In misElementos
                                Dim eShape As clsShape = leeShape(gg)
                                misShapes.Add(eShape)
                                eShape = Nothing
                            Next
                        End If
                        FileClose()
                        miTablaDBF.DBFrecarga()
                    End If
                End If
            End If

            ' Example: calling Set False after shapes were loaded leaves bCapaVacia False, so
            ' bModo becomes True and the base mode stays on. Setting True always gives True.
            Dim bModo As Boolean
            If value = False AndAlso bCapaVacia Then
                bModo = False
            Else
                bModo = True
            End If
            MyBase.ModoEdicion = bModo
        End Set
    End Property

    ''' <summary>
    ''' Returns the layer's own table instance, so changes made through it affect the layer
    ''' directly.
    ''' </summary>
    Public Overrides Function TablaCapa() As clsTabla
        Return miTablaDBF
    End Function

    Public Property VerVertices() As Boolean
        Get
            Return bVerVertex
        End Get
        Set(ByVal value As Boolean)
            bVerVertex = value
        End Set
    End Property

    ''' <summary>
    ''' Every constructor chains here, so iniciaClase always sets the defaults before any other
    ''' field is assigned.
    ''' </summary>
    Public Sub New()
        iniciaClase()
    End Sub

    '''' <summary>
    '''' 'Constructor para crear una capa de cero
    '''' </summary>
    '''' <param name="nombreCapa"></param>
    '''' <param name="_tipoFormas"></param>
    '''' <remarks></remarks>
    Public Sub New(ByVal nombreCapa As String, ByVal _tipoFormas As TipoFormas, Optional ByVal aEstructuraDBF As ArrayList = Nothing)
        Me.New()
        Nombre = nombreCapa
        Tipo_Capa = funCapas.TipoCapa.tipoShape
        Tipo_Elemento = _tipoFormas
        ' When no structure is given, the empty table created by iniciaClase is kept.
        If IsNothing(aEstructuraDBF) = False Then
            miTablaDBF = New clsTablaDBF(aEstructuraDBF, 1)
            miTablaDBF.Contenido = Me
        End If
    End Sub

    ''' <summary>
    ''' Passes Nothing for the structure because copiaClase then either clones the source table or
    ''' shares it.
    ''' </summary>
    Public Sub New(ByVal miCapaOri As clsCapaShape, ByVal bClonaCapa As Boolean)
        Me.New(miCapaOri.Nombre, miCapaOri.Tipo_Elemento, Nothing)
        copiaClase(CType(miCapaOri, clsCapa), bClonaCapa)
    End Sub

    Public Sub New(ByVal eseArchi As clsArchivo)
        Me.New()
        ' When the name is empty or the read fails, the defaults are restored, discarding anything
        ' a partial read may have set.
        If Not (eseArchi.NombreArchivo <> "" AndAlso ficheroCapaLee(eseArchi)) Then
            iniciaClase()
        End If
    End Sub

    '''' <summary>
    '''' Este SUBconstructor deja algunos atributos vacios
    '''' </summary>
    '''' <param name="miCapaOri"></param>
    '''' <remarks></remarks>
    Public Overloads Sub copiaClase(ByVal capaOri As clsCapa, ByVal bClonaElementos As Boolean)
        If capaOri.ModoEdicion = False Then
            copiaClase(CType(capaOri, clsCapaShape), bClonaElementos)
            Me.copiaClase(CType(capaOri, clsCapa))
        Else
            MsgBox("La capa origen se está manipulando, hay que salir del modo edición.", MsgBoxStyle.Exclamation, "Capa bloqueada")
        End If
    End Sub


    Public Overloads Sub copiaClase(ByVal capaOri As clsCapaShape, ByVal bClonaElementos As Boolean)


        ' The header data, counters and flags are copied in both branches. Only the element list
        ' and the table depend on bClonaElementos.
        _tipoFormatoArchivo = capaOri._tipoFormatoArchivo
        oAuxParaShapeFiles = capaOri.oAuxParaShapeFiles
        numSelectos = capaOri.numSelectos
        numVisibles = capaOri.numVisibles
        bVerVertex = capaOri.bVerVertex
        bHayAVL = capaOri.bHayAVL

        ' Clone: the table is cloned and each rectangle is rebuilt with its offset and its
        ' selection cleared. misShapes keeps whatever list the target already had, which is empty
        ' after the constructors.
        If bClonaElementos = True Then
            miTablaDBF = capaOri.miTablaDBF.clonaClase()
            misElementos = New ArrayList
            For Each eleOri As clsCapaShape.clsGeoRectanguloConOffset In capaOri.misElementos
                Dim elItem As New clsGeoRectanguloConOffset(eleOri, eleOri.offset)
                elItem.Seleccionado = False
                misElementos.Add(elItem)
                elItem = Nothing
            Next
        Else
            ' Share: the element list and the table are the same instances as the source's, so
            ' later changes to one layer show up in the other. misShapes starts empty.
            misElementos = capaOri.misElementos
            misShapes = New ArrayList
            miTablaDBF = capaOri.miTablaDBF
        End If
    End Sub

    ''' <summary>
    ''' Sets the default name, the .shp dialog filter and the default format, and creates empty
    ''' lists. Both header records (.shx and .shp) are filled with the shapefile file code 9994,
    ''' version 1000, shape type 0 and a zero bounding box, ready to be filled in when the file is
    ''' written.
    ''' </summary>
    Protected Overloads Sub iniciaClase()
        MyBase.iniciaClase()
        Nombre = "Nueva capa vectorial"
        Filtro = "ESRI Shapefiles (*.shp)|*.shp"
        ExtensionPorDefecto = "shp"
        Tipo_Capa = funCapas.TipoCapa.tipoShape
        _tipoFormatoArchivo = TipoFormatoArchivo.shape
        misElementos = New ArrayList
        misShapes = New ArrayList
        oAuxParaShapeFiles = New ParaShapeFiles
        oAuxParaShapeFiles.ShxMainFileHeader.FileCode = 9994                   'Código fijo al principio de todo archivo shapefile (Read only).
        oAuxParaShapeFiles.ShxMainFileHeader.u1 = 0
        oAuxParaShapeFiles.ShxMainFileHeader.u2 = 0
        oAuxParaShapeFiles.ShxMainFileHeader.u3 = 0
        oAuxParaShapeFiles.ShxMainFileHeader.u4 = 0
        oAuxParaShapeFiles.ShxMainFileHeader.u5 = 0
        oAuxParaShapeFiles.ShxMainFileHeader.FileLength = 0                    'Value length is the combined length of the main file header and all variable length records in 16-bit words.
        oAuxParaShapeFiles.ShxMainFileHeader.version = 1000                    'For shapefiles, the version will be 1000
        oAuxParaShapeFiles.ShxMainFileHeader.shapeType = 0                     'Todavivía no está definido
        oAuxParaShapeFiles.ShxMainFileHeader.BndBoxXmin = 0                    'Mínimo valor del eje X del contorno de la capa.
        oAuxParaShapeFiles.ShxMainFileHeader.BndBoxYmin = 0                    'Mínimo valor del eje Y del contorno de la capa.
        oAuxParaShapeFiles.ShxMainFileHeader.BndBoxXmax = 0                    'Máximo valor del eje X del contorno de la capa.
        oAuxParaShapeFiles.ShxMainFileHeader.BndBoxYmax = 0                    'Máximo valor del eje Y del contorno de la capa.
        oAuxParaShapeFiles.ShxMainFileHeader.BndBoxZmin = 0                    'Mínimo valor del eje Z del contorno de la capa.
        oAuxParaShapeFiles.ShxMainFileHeader.BndBoxZmax = 0
        oAuxParaShapeFiles.ShxMainFileHeader.BndboxMmin = 0
        oAuxParaShapeFiles.ShxMainFileHeader.BndBoxMmax = 0
        oAuxParaShapeFiles.ShpMainFileHeader.FileCode = 9994                   'Código fijo al principio de todo archivo shapefile (Read only).
        oAuxParaShapeFiles.ShpMainFileHeader.u1 = 0
        oAuxParaShapeFiles.ShpMainFileHeader.u2 = 0
        oAuxParaShapeFiles.ShpMainFileHeader.u3 = 0
        oAuxParaShapeFiles.ShpMainFileHeader.u4 = 0
        oAuxParaShapeFiles.ShpMainFileHeader.u5 = 0
        oAuxParaShapeFiles.ShpMainFileHeader.FileLength = 0                    'Value length is the combined length of the main file header and all variable length records in 16-bit words.
        oAuxParaShapeFiles.ShpMainFileHeader.version = 1000                    'For shapefiles, the version will be 1000
        oAuxParaShapeFiles.ShpMainFileHeader.shapeType = 0                     'Todavivía no está definido
        oAuxParaShapeFiles.ShpMainFileHeader.BndBoxXmin = 0                    'Mínimo valor del eje X del contorno de la capa.
        oAuxParaShapeFiles.ShpMainFileHeader.BndBoxYmin = 0                    'Mínimo valor del eje Y del contorno de la capa.
        oAuxParaShapeFiles.ShpMainFileHeader.BndBoxXmax = 0                    'Máximo valor del eje X del contorno de la capa.
        oAuxParaShapeFiles.ShpMainFileHeader.BndBoxYmax = 0                    'Máximo valor del eje Y del contorno de la capa.
        oAuxParaShapeFiles.ShpMainFileHeader.BndBoxZmin = 0                    'Mínimo valor del eje Z del contorno de la capa.
        oAuxParaShapeFiles.ShpMainFileHeader.BndBoxZmax = 0
        oAuxParaShapeFiles.ShpMainFileHeader.BndboxMmin = 0
        oAuxParaShapeFiles.ShpMainFileHeader.BndBoxMmax = 0
        ' Starts with an empty table, which is why ModoEdicion can treat a header-only table as an
        ' empty layer.
        miTablaDBF = New clsTablaDBF(1)
        numSelectos = 0
        numVisibles = 0
        ' " * " is the value visibleTodo(True) also writes, meaning all elements are visible. An
        ' empty sCriSelec means nothing is selected.
        sCriTabla = " * "
        sCriSelec = ""
        bVerVertex = False
        bHayAVL = False
    End Sub

    ''' <summary>
    ''' Works only in edit mode. The table row is appended before the geometry because addAux takes
    ''' the new element's ID from the last table row. Any exception returns False.
    ''' </summary>
    Public Overloads Function Add(ByVal eseShape As clsShape, ByVal filaDatos() As Object) As Boolean
        Try
            If ModoEdicion Then
                If miTablaDBF.addFila(filaDatos) Then
                    Return addAux(eseShape)
                End If
            End If
        Catch ex As Exception
        End Try
        Return False
    End Function

    ''' <summary>
    ''' Same as the array overload, but the attributes come from an existing DataRow.
    ''' </summary>
    Public Overloads Function Add(ByVal eseShape As clsShape, ByVal dr As DataRow) As Boolean
        Try
            If ModoEdicion Then
                If miTablaDBF.addFila(dr) Then
                    Return addAux(eseShape)
                End If
            End If
        Catch ex As Exception
        End Try
        Return False
    End Function

    ''' <summary>
    ''' The geometry goes into both stores: AddEle appends a rectangle with offset 0 to
    ''' misElementos, and the shape itself is appended to misShapes. The shape then gets the same ID
    ''' and has its derived values computed by calculos.
    ''' </summary>
    Private Function addAux(ByVal eseShape As clsShape) As Boolean
        Try
            If ModoEdicion Then
                Dim nuevoGeoRect As New clsGeoRectangulo
                ' After this line the variable refers to eseShape itself. The rectangle created by
                ' New is dropped, and AddEle copies the rectangle data into its own new element.
                nuevoGeoRect = eseShape
                ' The ID is the campoRecNo value of the table's last row, so it is only correct
                ' right after a row has been appended.
                Dim nIDE As Integer = CInt(miTablaDBF.Tabla.Rows(miTablaDBF.Tabla.Rows.Count - 1)(miTablaDBF.campoRecNo))
                If AddEle(nuevoGeoRect, nIDE, 0) Then
                    eseShape.IDE = nIDE
                    eseShape.calculos()
                    misShapes.Add(eseShape)
                    Return True
                End If
            End If
        Catch ex As Exception
        End Try
        Return False
    End Function
    ''' <summary>
    ''' Public entry point that also serves to fill the layer without edit mode (it does not check
    ''' ModoEdicion). It wraps the rectangle with its ID and offset and widens the layer extent.
    ''' </summary>
    Public Function AddEle(ByVal eseEle As clsGeoRectangulo, ByVal nIDE As Integer, ByVal offset As Integer) As Boolean
        Dim nuevoElemento As New clsGeoRectanguloConOffset(eseEle, offset)
        Try
            nuevoElemento.IDE = nIDE

            ' The first element sets the extent outright. Later ones only widen it. Example: with
            ' an extent of (0,0)-(10,10), adding (5,-2)-(12,8) gives (0,-2)-(12,10).
            If misElementos.Count = 0 Then
                Me.xMin = eseEle.xMin
                Me.yMin = eseEle.yMin
                Me.xMax = eseEle.xMax
                Me.yMax = eseEle.yMax
            Else
                If eseEle.xMin < Me.xMin Then
                    Me.xMin = eseEle.xMin
                End If
                If eseEle.yMin < Me.yMin Then
                    Me.yMin = eseEle.yMin
                End If
                If eseEle.xMax > Me.xMax Then
                    Me.xMax = eseEle.xMax
                End If
                If eseEle.yMax > Me.yMax Then
                    Me.yMax = eseEle.yMax
                End If
            End If
            'GESTIÓN DE INDICES
            misElementos.Add(nuevoElemento)
            Return True
        Catch ex As Exception
        End Try
        Return False
    End Function

    ''' <summary>
    ''' Counts the rectangle entries, which exist whether or not the shapes are loaded, not the
    ''' loaded shapes.
    ''' </summary>
    Public Overrides Function Count() As Integer Implements IConElementos.Count
        Return misElementos.Count
    End Function

    ''' <summary>
    ''' Returns the internal list itself, so adding or removing through it changes the layer without
    ''' updating the extent, the counters or the table.
    ''' </summary>
    Public Function Enumera() As ArrayList Implements IConElementos.Enumera
        Return misElementos
    End Function

    ''' <summary>
    ''' Returns Nothing for any index outside 0..Count-1 instead of throwing.
    ''' </summary>
    Public Function Item(ByVal Index As Integer) As clsGeoRectangulo Implements IConElementos.Item
        If misElementos.Count > 0 AndAlso Index >= 0 AndAlso Index < misElementos.Count Then
            Return misElementos.Item(Index)
        End If
        Return Nothing
    End Function

    ''' <summary>
    ''' Reads the shape from disk, so it returns Nothing in edit mode or for a bad index. It does
    ''' not call FileOpen itself, whereas the other readers in this class open the file before
    ''' calling leeShape.
    ''' </summary>
    Public Function ItemShape(ByVal Index As Integer) As clsShape
        Dim eShape As clsShape = Nothing
        If ModoEdicion = False AndAlso Index >= 0 AndAlso Index < misElementos.Count Then 'PREGUNTA SI AÚN NO HEMOS LEIDO EN EDICIÓN.
            Dim eseEle As clsGeoRectanguloConOffset = misElementos.Item(Index)
            eShape = leeShape(eseEle)
        End If
        Return eShape
    End Function

    ''' <summary>
    ''' Matches by IDE rather than by reference, so any rectangle carrying the right ID works. If no
    ''' ID matches, leeShape gets Nothing and returns Nothing.
    ''' </summary>
    Public Function ItemShape(ByVal eseEle As clsGeoRectangulo) As clsShape
        Dim eShape As clsShape = Nothing
        If ModoEdicion = False Then
            eShape = leeShape(localizaElePorIde(eseEle))
        End If
        Return eShape
    End Function

    ''' <summary>
    ''' Returns 0 for an out-of-range index as well.
    ''' </summary>
    Public Function ItemOffset(ByVal Index As Integer) As Integer
        If misElementos.Count > 0 AndAlso Index >= 0 AndAlso Index < misElementos.Count Then
            Dim eseEle As clsGeoRectanguloConOffset = misElementos.Item(Index)
            Return eseEle.offset
        End If
        Return 0
    End Function

    ''' <summary>
    ''' Dispatches on the file format. The shapefile reader takes the element, the binary reader
    ''' also takes its offset, and both are called with True. Returns Nothing for a Nothing element
    ''' or an unknown format.
    ''' </summary>
    Private Function leeShape(ByVal eseEle As clsGeoRectanguloConOffset, _
                       Optional ByVal bTambienDatos As Boolean = True) As clsShape
        Dim eShape As clsShape = Nothing
        Dim nOffset As Integer
        If eseEle IsNot Nothing Then
            nOffset = eseEle.offset
            Select Case _tipoFormatoArchivo
                Case TipoFormatoArchivo.shape
                    eShape = funShapes.leeShape(Me, eseEle, True)
                Case TipoFormatoArchivo.sche
                    eShape = funShapesBin.leeShapeBin(Me, eseEle, nOffset, True)
            End Select
        End If
        Return eShape
    End Function

    ''' <summary>
    ''' Linear scan that returns the first element with the same IDE, or Nothing.
    ''' </summary>
    Private Function localizaElePorIde(ByVal eseEle As clsGeoRectangulo) As clsGeoRectanguloConOffset
        For Each ese As clsGeoRectanguloConOffset In misElementos
            If ese.IDE = eseEle.IDE Then
                Return ese
            End If
        Next
        Return Nothing
    End Function

    ''' <summary>
    ''' Finds the table row whose campoRecNo equals the element's IDE, then removes both that row
    ''' and the element. If no row matches, nothing is removed. misShapes and the layer extent are
    ''' left as they are.
    ''' </summary>
    Public Function Remove(ByVal eseElemento As clsGeoRectangulo) As Boolean
        Try
            If misElementos.Count > 0 And IsNothing(eseElemento) = False Then
                Dim nIndice As Integer = miTablaDBF.buscaID(miTablaDBF.campoRecNo, eseElemento.IDE, 0)
                If nIndice >= 0 Then 'Quiere decir que se encontró un match
                    miTablaDBF.removeFila(nIndice)
                    misElementos.Remove(eseElemento)
                    Return True
                End If
            End If
        Catch ex As Exception
        End Try
        Return False
    End Function

    ''' <summary>
    ''' Resolves the index to the element and delegates, so the table row is still found by ID
    ''' rather than by position.
    ''' </summary>
    Public Function Remove(ByVal Index As Integer) As Boolean
        Try
            If misElementos.Count > 0 AndAlso Index >= 0 AndAlso Index < misElementos.Count Then
                Dim eseElemento As clsGeoRectangulo = misElementos(Index)
                Return Remove(eseElemento)
            End If
        Catch ex As Exception
        End Try
        Return False
    End Function

    ''' <summary>
    ''' Only in edit mode. Clears shapes, rectangles and table rows together, then recomputes the
    ''' extent. With no elements left, ReBound keeps the previous extent.
    ''' </summary>
    Public Overloads Function RemoveAll() As Boolean
        If ModoEdicion Then
            misShapes.Clear()
            misElementos.Clear()
            miTablaDBF.removeFilas()
            ReBound()
        End If
    End Function

    ''' <summary>
    ''' Reloads the table rows, then, outside edit mode and when the table has at least two fixed
    ''' fields, reads each visible shape to store its perimeter in campoLongitud and, with three or
    ''' more fixed fields, its area in campoArea. Values are rounded to 2 decimals; for example, a
    ''' perimeter of 12.3456 becomes 12.35.
    ''' </summary>
    Public Function capaDBFRecarga() As Boolean
        miTablaDBF.DBFrecarga()
        If miTablaDBF.CamposFijos >= 2 AndAlso ModoEdicion = False AndAlso FileOpen() Then
            Dim i As Integer
            i = 0
            For Each igeo As clsGeoRectanguloConOffset In misElementos
                If igeo.Visible Then
                    Dim eShape As clsShape = leeShape(igeo)
                    If IsNothing(eShape) = False Then
                        If miTablaDBF.CamposFijos >= 3 Then
                            miTablaDBF.valor(i, miTablaDBF.campoArea) = Math.Round(eShape.Area, 2)
                        End If
                        If miTablaDBF.CamposFijos >= 2 Then
                            miTablaDBF.valor(i, miTablaDBF.campoLongitud) = Math.Round(eShape.Perimetro, 2)
                        End If
                    End If
                End If
                ' Incremented for invisible elements too, so i stays equal to the element's
                ' position and therefore to its table row.
                i += 1
            Next
        End If
        ' Runs even when the file was never opened in this call.
        FileClose()
    End Function

    Public Function capaDBFDescarga() As Boolean
        miTablaDBF.DBFdescarga()
    End Function

    ''' <summary>
    ''' Counts by scanning the Visible flags, independent of the numVisibles counter.
    ''' </summary>
    Public Function cuentaVisibles() As Integer Implements IConElementos.cuentaVisibles
        Dim iDbuelta As Integer = 0
        For Each igeo As clsGeoRectangulo In misElementos
            If igeo.Visible Then
                iDbuelta += 1
            End If
        Next
        Return iDbuelta
    End Function

    ''' <summary>
    ''' Reads the criterio node written by serializaCapa and applies it through FiltroTabla, so the
    ''' filter is run again on load. Returns True even when the node is missing.
    ''' </summary>
    Public Overrides Function deSerializaCapa(ByVal nVersion As Integer, ByVal cabecera As String, ByVal doc As System.Xml.XmlDocument) As Boolean
        Dim node As XmlNode = doc.SelectSingleNode(cabecera & "capaShape/criterio")
        If IsNothing(node) = False Then
            FiltroTabla = leeCadenaXML(node.InnerXml)
        End If

        Return True
    End Function

    ''' <summary>
    ''' Opens the DBF only if it is not already open and closes it only in that case, so callers
    ''' that hold it open keep it open. In the returned row, recNo, area and length are overwritten
    ''' with the shape's current values; the table itself is not changed. Any exception gives
    ''' Nothing.
    ''' </summary>
    Public Function devuelveFila(ByVal nFila As Integer, ByVal eseShape As clsShape) As DataRow
        Dim dr As DataRow = Nothing
        Dim bCerrar As Boolean = False
        Try
            If miTablaDBF.DBFestaOpen = False Then
                miTablaDBF.abreDBF()
                bCerrar = True
            End If

            dr = miTablaDBF.leefilaDBF(nFila)
            If IsNothing(dr) = False AndAlso IsNothing(eseShape) = False Then
                dr.Item(miTablaDBF.campoRecNo) = eseShape.IDE
                If miTablaDBF.CamposFijos >= 3 Then dr.Item(miTablaDBF.campoArea) = eseShape.Area
                If miTablaDBF.CamposFijos >= 2 Then dr.Item(miTablaDBF.campoLongitud) = eseShape.Perimetro
            End If
            If bCerrar Then
                miTablaDBF.cierraDBF()
            End If
        Catch ex As Exception
            dr = Nothing
        End Try
        Return dr
    End Function
    ''' <summary>
    ''' In edit mode, every loaded shape is drawn with the first legend symbol and the caller's pen
    ''' and brush. Otherwise the file is opened and, when nModo is 0, every element is drawn the
    ''' same way. With any other mode, each element gets its legend symbol (one pass), the selection
    ''' is redrawn on top (second pass), and labels are drawn last, over everything.
    ''' </summary>
    Public Overrides Sub dibujar(ByRef draw As Graphics, ByVal areaLienzo As System.Drawing.RectangleF, _
                                 ByVal areaReal As clsGeoRectangulo, ByVal miLapiz As Pen, ByVal miBrocha As Brush, _
                                 ByVal miColorSeleccion As Integer, Optional ByVal nModo As Integer = 0)
        Dim aLeyen As ArrayList = MiLeyenda

        Dim bHayTextos As Boolean = False
        Dim miTablaX As DataTable = Nothing
        Dim miMiniTex As clsTexto = Nothing
        Dim nReflTextos As Single
        Dim miSimbolo As clsSimbolo
        ' Upper bound for a scaled label size: twice the configured font size.
        Dim nPixelTex As Single = LabelFuente.Size * 2
        Dim MiPluma As Pen = Nothing
        Dim MibrochaRelleno As Brush = Nothing
        If ModoEdicion Then
            miSimbolo = aLeyen(0)
            For Each eShape As clsShape In misShapes

                eShape.dibujar(draw, areaLienzo, areaReal, miLapiz, miBrocha, miSimbolo, 1)
            Next
        Else
            If FileOpen() Then
                If nModo = 0 Then
                    miSimbolo = aLeyen(0)
                    For Each gg As clsCapaShape.clsGeoRectanguloConOffset In misElementos
                        dibujaEle(gg, draw, areaLienzo, areaReal, miLapiz, miBrocha, miSimbolo, 1)

                    Next
                Else
                    ' With no records there is nothing to classify, so every element is drawn with
                    ' the first symbol and a pen and brush built from it.
                    If miTablaDBF.Cabecera.numrecords = 0 Then
                        miSimbolo = aLeyen(0)
                        MiPluma = defineLapiz(miSimbolo, Tipo_Elemento, False, 0)
                        MibrochaRelleno = defineBrocha(miSimbolo, Tipo_Elemento, False, 0)
                        For Each gg As clsCapaShape.clsGeoRectanguloConOffset In misElementos
                            dibujaEle(gg, draw, areaLienzo, areaReal, MiPluma, MibrochaRelleno, miSimbolo, 1)
                        Next
                        If IsNothing(MiPluma) = False Then
                            MiPluma.Dispose()
                        End If
                        If IsNothing(MibrochaRelleno) = False Then
                            MibrochaRelleno.Dispose()
                        End If
                    Else
                        Dim bSalgo As Boolean = False
                        ' Labels are only possible when a label field is set and exists in the
                        ' table. The table is opened just long enough to read it whole, and closed
                        ' again only if it was opened here.
                        If LabelCampo <> "" AndAlso miTablaDBF.existeCampo(LabelCampo) Then
                            If miTablaDBF.DBFestaOpen = False Then
                                miTablaDBF.abreDBF()
                                bSalgo = True
                            End If
                            miTablaX = miTablaDBF.leeTablaDBF()
                            ' Checked before the table is closed again, so it reflects whether the
                            ' read happened on an open table and returned data.
                            bHayTextos = miTablaDBF.DBFestaOpen AndAlso miTablaX IsNot Nothing
                            If bSalgo Then
                                miTablaDBF.cierraDBF()
                            End If
                        End If


                        ' Stores pairs starting at index 1: odd slots hold an element index, even
                        ' slots its symbol index. Example: elements 3 and 7 selected with symbols
                        ' 0 and 2 give aPoint(1..4) = 3,0,7,2 and npCom = 4. The size Count*2+1
                        ' leaves room for every element to be selected.
                        Dim aPoint(misElementos.Count * 2) As Integer 'Array con los índices y símbolos de los elementos seleccionados
                        Dim npCom As Integer = 0
                        Dim nHasta As Integer = 1
                        For mElem As Integer = 0 To misElementos.Count - 1
                            Dim eseEle As clsGeoRectanguloConOffset = misElementos.Item(mElem)

                            If eseEle.Visible Then
                                ' misSimbols(mElem) is the legend index for element mElem, so
                                ' legend classes also follow element order.
                                miSimbolo = aLeyen.Item(misSimbols(mElem))

                                If miSimbolo.Visible Then
                                    MiPluma = defineLapiz(miSimbolo, Tipo_Elemento, False, 0)
                                    MibrochaRelleno = defineBrocha(miSimbolo, Tipo_Elemento, False, 0)
                                    Dim miShape As clsShape = dibujaEle(eseEle, draw, areaLienzo, areaReal, MiPluma, MibrochaRelleno, miSimbolo, 1)

                                    If IsNothing(MiPluma) = False Then
                                        MiPluma.Dispose()
                                    End If
                                    If IsNothing(MibrochaRelleno) = False Then
                                        MibrochaRelleno.Dispose()
                                    End If

                                    ' Selected elements are remembered for highlighting only when
                                    ' the layer is active, and only if they were drawn in this
                                    ' pass.
                                    If Activa AndAlso Item(mElem).Seleccionado Then
                                        npCom += 1
                                        aPoint(npCom) = mElem
                                        npCom += 1
                                        aPoint(npCom) = misSimbols(mElem)
                                    End If
                                End If
                            End If
                        Next

                        If npCom > 0 Then
                            If bVerVertex Then
                                nHasta = 10
                            End If
                            ' Trims the array to the pairs actually stored. The loop below steps
                            ' by 2 so that mm points to an element index and mm+1 to its symbol.
                            ReDim Preserve aPoint(npCom)
                            'Dibuja seleccionados en modo normal pero con color de selección 
                            For mm As Integer = 1 To npCom Step 2
                                miSimbolo = aLeyen.Item(aPoint(mm + 1))
                                MiPluma = defineLapiz(miSimbolo, Tipo_Elemento, True, miColorSeleccion)
                                MibrochaRelleno = defineBrocha(miSimbolo, Tipo_Elemento, True, miColorSeleccion)
                                Dim eseEle As clsGeoRectanguloConOffset = misElementos.Item(aPoint(mm))
                                Dim miShape As clsShape = dibujaEle(eseEle, draw, areaLienzo, areaReal, MiPluma, MibrochaRelleno, miSimbolo, nHasta)
                                If IsNothing(MiPluma) = False Then
                                    MiPluma.Dispose()
                                End If
                                If IsNothing(MibrochaRelleno) = False Then
                                    MibrochaRelleno.Dispose()
                                End If
                            Next
                        End If
                        'Pasada 2: Dibuja el texto.

                        'Textos. Parte 1: Criterios para dibujar los textos. Se pinta todo por encima.
                        If bHayTextos Then
                            ' When InterCerrado accepts LabelEscala against the bounds 1000 and
                            ' 1000000, the font size is scaled by LabelEscala divided by the
                            ' current view scale. Example: font 10, LabelEscala 5000, view scale
                            ' 10000 gives 5. The result is clamped between 1 and nPixelTex (20
                            ' here). Sizes of 2 or less hide the labels. Outside those bounds, the
                            ' configured font is used as is.
                            If funMates.InterCerrado(1000, LabelEscala, 1000000) Then
                                nReflTextos = funVistas.calculaEscala(areaLienzo.Width, areaReal.Ancho)
                                nReflTextos = LabelFuente.Size * (LabelEscala / nReflTextos)
                                If nReflTextos > 2 Then
                                    nReflTextos = fMax(1.0F, fMin(nReflTextos, nPixelTex))

                                    miMiniTex = New clsTexto(0, 0, "", New Font(LabelFuente.Name, nReflTextos, LabelFuente.Style), Color.FromArgb(LabelColor), AlineacionesTexto.CC, 0)
                                Else
                                    bHayTextos = False
                                End If
                            Else
                                miMiniTex = New clsTexto(0, 0, "", LabelFuente, Color.FromArgb(LabelColor), AlineacionesTexto.CC, 0)
                            End If
                            If bHayTextos And IsNothing(miMiniTex) = False Then

                                miMiniTex.Alineacion = LabelAlineacion
                                Dim miCad As String

                                Dim mipointPos As PointF
                                For mElem As Integer = 0 To misElementos.Count - 1

                                    Dim eseEle As clsGeoRectanguloConOffset = misElementos.Item(mElem)

                                    If eseEle.Visible Then
                                        miSimbolo = aLeyen.Item(misSimbols(mElem))
                                        If miSimbolo.Visible Then
                                            ' Takes the text from row mElem, relying on rows being
                                            ' in element order. Empty texts are skipped, and each
                                            ' label is placed at the centroid of the element's
                                            ' bounding rectangle.
                                            miCad = funGene.chequeaValorNulo2String(miTablaX, mElem, LabelCampo, "")
                                            If miCad <> "" Then
                                                miMiniTex.Texto = miCad
                                                mipointPos = eseEle.Centroide
                                                miMiniTex.escribeMe(draw, areaLienzo, areaReal, mipointPos.X, mipointPos.Y, True)
                                            End If
                                        End If
                                    End If
                                Next
                            End If

                        End If

                    End If

                    ' Runs only in the classified drawing mode, after elements and labels.
                    dibujarResto(draw, areaLienzo, areaReal)
                End If
                FileClose()


            End If
        End If
        If IsNothing(MiPluma) = False Then
            MiPluma.Dispose()
        End If
        If IsNothing(MibrochaRelleno) = False Then
            MibrochaRelleno.Dispose()
        End If
    End Sub

    ''' <summary>
    ''' Reads and draws a shape only if its rectangle intersects the view. For non-point layers, it
    ''' also skips elements whose height and width are both at most 0.00001 of the view's. Example:
    ''' in a view 100000 wide and high, an element 0.5 by 0.5 gives ratios of 0.000005 and is not
    ''' read. Returns the shape it drew, or Nothing.
    ''' </summary>
    Private Function dibujaEle(ByVal eseEle As clsGeoRectanguloConOffset, _
                               ByRef draw As Graphics, _
                               ByVal areaLienzo As System.Drawing.RectangleF, _
                               ByVal areaReal As clsGeoRectangulo, _
                               ByVal miLapiz As Pen, _
                               ByVal miBrocha As Brush, _
                               ByVal miSimbolo As clsSimbolo, Optional ByVal nModo As Integer = 0) As clsShape
        Dim eShape As clsShape = Nothing
        If funGene.funTopo.interSect(eseEle, areaReal) Then
            If Tipo_Elemento <> funCapas.TipoFormas.Puntos Then
                If eseEle.Alto / areaReal.Alto > 0.00001F OrElse _
                   eseEle.Ancho / areaReal.Ancho > 0.00001F Then
                    eShape = leeShape(eseEle)
                    If IsNothing(eShape) = False Then
                        eShape.dibujar(draw, areaLienzo, areaReal, miLapiz, miBrocha, miSimbolo, nModo)
                    End If
                End If
            Else
                eShape = leeShape(eseEle)
                If IsNothing(eShape) = False Then
                    eShape.dibujar(draw, areaLienzo, areaReal, miLapiz, miBrocha, miSimbolo, nModo)
                End If
            End If
        End If
        Return eShape
    End Function

    ''' <summary>
    ''' Collects the selected elements by scanning their flags, in element order.
    ''' </summary>
    Public Function elementoSeleccionado() As ArrayList Implements IConElementos.elementoSeleccionado
        Dim listaSelectos As ArrayList = New ArrayList()
        For Each elem As clsGeoRectangulo In Enumera()
            If elem.Seleccionado Then
                listaSelectos.Add(elem)
            End If
        Next
        Return listaSelectos
    End Function

    ''' <summary>
    ''' Accepts only a DBF table with as many rows as there are elements. The table is written to a
    ''' timestamped file in the TEMP folder, which then replaces the .dbf next to the layer file.
    ''' The result is copied into the layer's own table, which is then pointed at that .dbf.
    ''' </summary>
    Public Overrides Function cambiaTabla(ByVal laTabla As clsTabla) As Boolean

        If TypeOf laTabla Is clsTablaDBF AndAlso laTabla.Filas = Count() Then


            Dim bCierraTabla As Boolean = False
            Dim eseArchi As clsArchivo = New clsArchivo(Archivo.NombreSinExtension & ".dbf", Archivo.NombreArchivo, "", "")
            ' If the incoming table held only its header, its rows are loaded for the write and
            ' unloaded again at the end.
            If CType(laTabla, clsTablaDBF).SoloEstaLaCabecera Then
                If CType(laTabla, clsTablaDBF).DBFrecarga() Then
                    bCierraTabla = True
                End If
            End If

            Dim eseEleApoyo As clsArchivo = New clsArchivo(Environment.GetEnvironmentVariable("TEMP") & "\" & "Temporal_" & Format(Now, "yyyyMMdd_HHmmss") & ".dbf", "", "", "")
            If CType(laTabla, clsTablaDBF).TablaEscribe(eseEleApoyo) Then
                ' The existing .dbf is deleted first because Rename fails when the target already
                ' exists.
                If buscaDir(eseArchi.NombreCompleto, FileAttribute.Normal) <> "" Then
                    Kill(eseArchi.NombreCompleto)
                End If
                Rename(eseEleApoyo.NombreCompleto, eseArchi.NombreCompleto)
                CType(TablaCapa(), clsTablaDBF).copiaClase(laTabla)
                HayTabla = True

                CType(TablaCapa(), clsTablaDBF).Archivo = eseArchi
            End If

            If bCierraTabla Then
                CType(laTabla, clsTablaDBF).DBFdescarga()
            End If

        End If

    End Function

    ''' <summary>
    ''' Escribe en el disco el fichero de la capa
    ''' </summary>
    ''' <param name="eseArchi">Objeto archivo que contiene el nombre completo del archivo a crear</param>
    ''' <remarks>Necesita ser modificado en caso de que el archivo sea un shape ya existente sin ser dummy</remarks>
    Public Overrides Function ficheroCapaEscribe(ByVal eseArchi As clsArchivo) As Boolean
        ' Picks the writer by extension (shp or sch). Any other extension writes nothing and
        ' returns False. A successful write clears bParaBorrar.
        Dim bTodoOk As Boolean = False
        Select Case eseArchi.ExtensionArchivo.ToLower
            Case "shp"
                bTodoOk = funShapes.ShapeEscribe(Me, eseArchi)

            Case "sch"
                bTodoOk = sapoBinarioEscribe(Me, eseArchi)
        End Select
        If bTodoOk Then
            bParaBorrar = False
        End If
        Return bTodoOk
    End Function

    ''' <summary>
    ''' Lee una capa desde memoria. Como son virtuales, leer una capa tiene poco coste, además
    ''' se hace poco necesario.
    ''' </summary>
    ''' <param name="eseArchi">Objeto archivo que contiene el nombre del archivo a leer.</param>
    ''' <returns>True: lectura exitosa. False: lectura fallida.</returns>
    ''' <remarks></remarks>
    Public Overrides Function ficheroCapaLee(ByVal eseArchi As clsArchivo) As Boolean
        ' Reads into a temporary layer, sets its format from the extension, and fixes its name and
        ' file descriptor. It then copies it into this instance with copiaClase(False), so this
        ' layer takes over the temporary layer's element list and table.
        Dim bTodoOk As Boolean = False
        Dim miCapaRecu As clsCapaShape = Nothing
        Select Case eseArchi.ExtensionArchivo.ToLower
            Case "shp"
                miCapaRecu = shapeLee(eseArchi)

            Case "sch"
                miCapaRecu = sapoBinarioLee(eseArchi)
            Case Else
                'Dejarlo así y que luego saque que el fichero no es de los previstos.
        End Select
        If IsNothing(miCapaRecu) = False Then
            Select Case eseArchi.ExtensionArchivo.ToLower
                Case "shp"
                    miCapaRecu._tipoFormatoArchivo = TipoFormatoArchivo.shape

                Case "sch"
                    miCapaRecu._tipoFormatoArchivo = TipoFormatoArchivo.sche
                Case Else
                    'Dejarlo así y que luego saque que el fichero no es de los previstos.
            End Select
            ' Falls back to the file name when the descriptor has no display name.
            If eseArchi.Nombre.Trim <> "" Then
                miCapaRecu.Nombre = eseArchi.Nombre
            Else
                miCapaRecu.Nombre = eseArchi.NombreArchivo
            End If

            ' Writes the layer's name, description, filter and file date back into eseArchi, and
            ' the layer then keeps its own clone of it.
            eseArchi.Nombre = miCapaRecu.Nombre
            eseArchi.Descripcion = miCapaRecu.Descripcion
            eseArchi.Filtro = miCapaRecu.Filtro
            eseArchi.Fecha = funGene.dameLaFecha(eseArchi.NombreCompleto)
            miCapaRecu.Archivo = eseArchi.clonaClase
            copiaClase(CType(miCapaRecu, clsCapa), False)
            miCapaRecu = Nothing
            bTodoOk = True
        End If

        Return bTodoOk
    End Function

    ''' <summary>
    ''' Returns the new value of Abierto. For sche it is always False after closing. The stream
    ''' reference is not cleared, which is why FileOpen tests CanRead as well as Nothing.
    ''' </summary>
    Public Function FileClose() As Boolean
        Select Case _tipoFormatoArchivo
            Case TipoFormatoArchivo.shape
                Abierto = cierraSHP_SHX(Me)
            Case TipoFormatoArchivo.sche
                If Not oFileStream Is Nothing Then
                    oFileStream.Close()
                End If
                Abierto = False
            Case Else
                Abierto = False
        End Select
        Return Abierto
    End Function

    ''' <summary>
    ''' For sche, reopens read-only only when there is no stream or the stream can no longer be
    ''' read, so nested calls reuse an open stream. Any error opening the file gives False.
    ''' </summary>
    Public Function FileOpen() As Boolean
        Select Case _tipoFormatoArchivo
            Case TipoFormatoArchivo.shape
                Abierto = abreSHP_SHX(Me)
            Case TipoFormatoArchivo.sche
                Try
                    If Me.oFileStream Is Nothing OrElse oFileStream.CanRead = False Then 'O sea, no está abierto.
                        Me.oFileStream = File.Open(Me.Archivo.NombreCompleto, FileMode.Open, FileAccess.Read)
                    End If
                    Abierto = Me.oFileStream.CanRead

                Catch ex As Exception
                    Abierto = False
                End Try
            Case Else
                Abierto = False
        End Select
        Return Abierto
    End Function

    ''' <summary>
    ''' Bounding rectangle copied from the source, plus the offset that leeShape passes to the
    ''' binary reader.
    ''' </summary>
    Private Class clsGeoRectanguloConOffset
        Inherits clsGeoRectangulo
        Public offset As Integer = 0
        Public Sub New(ByVal elGeoRec As clsGeoRectangulo, ByVal _offset As Integer)
            MyBase.New()
            copiaClase(elGeoRec)
            offset = _offset
        End Sub
    End Class

    ''' <summary>
    ''' With a table, replaces the selection with the rows matching sCriterio and returns copies of
    ''' those rows. A blank or "*" criterion clears the selection and returns Nothing. Without a
    ''' table, nothing happens.
    ''' </summary>
    Public Function filtraElementosSelec(ByVal sCriterio As String) As DataRow()
        Dim bHayTabla As Boolean = False
        Dim miRes(-1) As DataRow

        If HayTabla Then
            If sCriterio.Trim = "" OrElse sCriterio.Trim = "*" Then
                selectTodo(False)
                Return Nothing
            End If

            Try
                ' In this method, bHayTabla means "rows were loaded here", so they are unloaded
                ' again before returning.
                bHayTabla = miTablaDBF.SoloEstaLaCabecera
                If bHayTabla Then
                    miTablaDBF.DBFrecarga()
                End If
                'TRANSFORMACION1
                Dim aFilasFiltro() As DataRow = miTablaDBF.filtraTabla(sCriterio) ' Rellena el campo SELEC del hasta ahora más alla IMPORTANTE SABER SI SE HARÁ ASÍ PARA TODO
                ' The selection is cleared after filtering, so if the filter throws, the catch
                ' clears it anyway.
                selectTodo(False) 'Pone el campo "SELECTED" a FALSE.
                ReDim miRes(aFilasFiltro.Length - 1)
                For ii As Integer = 0 To aFilasFiltro.Length - 1
                    Dim miDR As DataRow = aFilasFiltro(ii)
                    Dim nID As Integer = CInt(miDR.Item(miTablaDBF.campoRecNo))
                    ' Selects through the table: buscaID gives the row index, which is used as the
                    ' element index.
                    selItem(nID, miTablaDBF.campoRecNo, True)
                    ' NewRow gives a row that is not in the table. Values are copied column by
                    ' column, so the caller cannot alter the table through the result.
                    miRes(ii) = miTablaDBF.Tabla.NewRow()
                    For Each dc As DataColumn In miDR.Table.Columns
                        miRes(ii)(dc.ColumnName) = miDR.Item(dc.ColumnName)
                    Next
                Next
                sCriSelec = sCriterio
                If bHayTabla Then
                    miTablaDBF.DBFdescarga()
                End If
                Return miRes
            Catch ex As Exception

                MessageBox.Show(APLI_GENE_AVISO116, APLI_GENE_ITEM_ERROR.ToUpperFirst, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)

                selectTodo(False)
                Return Nothing
            End Try
        Else
            Return Nothing
        End If
    End Function

    ''' <summary>
    ''' Clears the selection, then, with a table, shows only the elements whose rows match sCriterio
    ''' and returns the matching table rows themselves. A blank or "*" criterion shows everything.
    ''' On error, a message is shown and every element is made visible again.
    ''' </summary>
    Public Overloads Function filtraTabla(ByVal sCriterio As String) As DataRow()
        If HayTabla Then
            selectTodo(False)
            If sCriterio.Trim = "" OrElse sCriterio.Trim = "*" Then
                visibleTodo(True)
                Return Nothing
            End If

            Try

                Dim bHayTabla As Boolean = miTablaDBF.SoloEstaLaCabecera
                If bHayTabla Then
                    miTablaDBF.DBFrecarga()
                End If
                'TRANSFORMACION1
                Dim aFilasFiltro() As DataRow = miTablaDBF.filtraTabla(sCriterio) ' Rellena el campo SELEC del hasta ahora más alla IMPORTANTE SABER SI SE HARÁ ASÍ PARA TODO
                ' Hides every element and empties sCriTabla, so only the matches made visible
                ' below remain shown.
                visibleTodo(False) 'Pone el campo "SELECTED" a FALSE.

                For ii As Integer = 0 To aFilasFiltro.Length - 1
                    Dim miDR As DataRow = aFilasFiltro(ii)
                    Dim nID As Integer = CInt(miDR.Item(miTablaDBF.campoRecNo))
                    visibleItem(nID, miTablaDBF.campoRecNo, True)
                Next
                ' Only a filter that succeeds stores the criterion. Without a table, the else
                ' branch stores it unapplied so it can be applied later.
                sCriTabla = sCriterio
                If bHayTabla Then
                    miTablaDBF.DBFdescarga()
                End If
                Return aFilasFiltro
            Catch ex As Exception
                MessageBox.Show(APLI_GENE_AVISO116, APLI_GENE_ITEM_ERROR.ToUpperFirst, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                visibleTodo(True)
                Return Nothing
            End Try
        Else
            sCriTabla = sCriterio
            Return Nothing
        End If

    End Function
    ''' <summary>
    ''' Applies the stored criterion again, for example after the table has changed.
    ''' </summary>
    Public Overloads Function filtraTabla() As DataRow()
        Return filtraTabla(sCriTabla)
    End Function

    ''' <summary>
    ''' Finds the element nearest the point within nDistancia and returns its row with the computed
    ''' fields filled in. The search radius starts at (nDistancia+1)*10; for example, 2 gives 30.
    ''' Candidates must be visible, intersect the view and contain the point in their extent grown
    ''' by nDistancia. The smallest non-negative distance wins, and a distance of 0 ends the search
    ''' at once.
    ''' </summary>
    Public Overrides Function identifica(ByVal nXX As Double, ByVal nYY As Double, ByVal nDistancia As Single, ByVal areaReal As clsGeoRectangulo, ByRef eseEle As clsGeoRectangulo, ByVal nOpcion As Integer) As DataRow

        Dim eseEleApoyo As clsShape = Nothing
        Dim miRes As DataRow = Nothing
        Dim nCon As Integer = -1
        Dim nNewCriba As Single
        Dim nNewDistan As Single
        nNewCriba = (nDistancia + 1) * 10
        nNewDistan = nNewCriba
        If ModoEdicion = False Then
            If FileOpen() Then
                Dim contItem As Integer = 0
                For Each miItem As clsCapaShape.clsGeoRectanguloConOffset In misElementos
                    If miItem.Visible Then 'Solo contamos los visibles.
                        If funGene.funTopo.interSect(miItem, areaReal) AndAlso funGene.funTopo.puntoDentro(nXX, nYY, miItem.ExtentPlus(nDistancia)) Then
                            Dim miShape As clsShape = leeShape(miItem)
                            If IsNothing(miShape) = False Then
                                Dim nNewDis As Single = miShape.identifica(nXX, nYY)
                                If nNewDis < nNewDistan And nNewDis >= 0 Then
                                    nNewDistan = nNewDis
                                    nCon = contItem
                                    eseEle = miItem
                                    eseEleApoyo = miShape
                                    eseEleApoyo.IDE = eseEle.IDE
                                    If nNewDistan = 0 Then
                                        Exit For
                                    End If
                                End If
                            End If
                        End If
                    End If
                    ' Counts every element, visible or not, so nCon is the element's position and
                    ' therefore its table row.
                    contItem += 1
                Next
            End If
        End If
        FileClose()
        ' In edit mode the loaded shapes are searched instead. nCon is then a position in
        ' misShapes, and the shape itself is returned as the element.
        If ModoEdicion AndAlso misShapes.Count > 0 Then
            Dim contItem As Integer = 0
            For Each miItem As clsShape In misShapes
                If IsNothing(miItem) = False Then
                    Dim nNewDis As Single = miItem.identifica(nXX, nYY)
                    If nNewDis < nNewDistan And nNewDis >= 0 Then
                        nNewDistan = nNewDis
                        nCon = contItem
                        eseEle = miItem
                        eseEleApoyo = miItem
                        eseEleApoyo.IDE = eseEle.IDE
                        If nNewDistan = 0 Then
                            Exit For
                        End If
                    End If
                End If
                contItem += 1
            Next
        End If
        ' Example: with nDistancia 2, a best distance of 1.5 returns a row, while 5 returns
        ' Nothing and clears eseEle.
        If nNewDistan > nDistancia Then
            miRes = Nothing ' Si bola es mayor que distancia, entonces no se ha encontrado ningún elemento.
            eseEle = Nothing
        Else
            miRes = devuelveFila(nCon, eseEleApoyo)
        End If
        Return miRes
    End Function

    ''' <summary>
    ''' Runs a nearest-element search for each point and returns one row or Nothing per point, in
    ''' point order. Outside edit mode the file and the DBF are opened once for all points. In edit
    ''' mode nothing is searched and every slot stays Nothing.
    ''' </summary>
    Public Overrides Function identificaFilas(ByVal aPuntos() As System.Drawing.PointF, ByVal nDistancia As Single, ByVal areaReal As clsGeoRectangulo) As System.Data.DataRow()
        Dim nSize As Integer = UBound(aPuntos)
        Dim miResu(nSize) As DataRow
        Dim bHayTabla As Boolean = False

        Dim nCon As Integer
        Dim eseEleApoyo As clsShape
        Dim miRes As DataRow
        Dim nNewDistan As Single
        Dim nNewDis As Single
        Dim nNewXX As Double
        Dim nNewYY As Double
        Dim eShape As clsShape = Nothing
        eseEleApoyo = Nothing
        miRes = Nothing

        If ModoEdicion = False Then
            If FileOpen() Then
                If miTablaDBF.DBFestaOpen = False Then
                    miTablaDBF.abreDBF()
                    bHayTabla = True
                End If
                For mX As Integer = 0 To nSize

                    nNewXX = aPuntos(mX).X
                    nNewYY = aPuntos(mX).Y

                    ' The radius is reset for each point to ten times nDistancia, but never below
                    ' 0.5.
                    nNewDistan = fMax(0.5F, nDistancia * 10)
                    ' Tests the point against the last shape found first. Consecutive points that
                    ' still fall within nDistancia of it reuse the previous row without scanning
                    ' again.
                    If eseEleApoyo IsNot Nothing Then
                        nNewDis = eseEleApoyo.identifica(nNewXX, nNewYY)
                        If nNewDis < nNewDistan And nNewDis >= 0 Then
                            nNewDistan = nNewDis
                        End If
                    End If

                    If nNewDistan <= nDistancia Then
                        'El punto sigue sobre el último elemento encontrado: se reutiliza su fila.
                    Else
                        ' nCon is reset so that a point with no candidate is reported as Nothing
                        ' rather than reusing the previous element's index.
                        nCon = -1
                        Dim contItem As Integer = 0
                        For Each miItem As clsGeoRectanguloConOffset In misElementos
                            If miItem.Visible Then 'Solo contamos los visibles.
                                If funGene.funTopo.interSect(miItem, areaReal) AndAlso funGene.funTopo.puntoDentro(nNewXX, nNewYY, miItem.ExtentPlus(nDistancia)) Then
                                    eShape = leeShape(miItem)
                                    If IsNothing(eShape) = False Then
                                        nNewDis = eShape.identifica(nNewXX, nNewYY)
                                        If nNewDis < nNewDistan And nNewDis >= 0 Then
                                            nNewDistan = nNewDis
                                            nCon = contItem
                                            eseEleApoyo = eShape
                                            eseEleApoyo.IDE = miItem.IDE
                                            If nNewDistan = 0 Then
                                                Exit For
                                            End If
                                        End If
                                    End If
                                End If
                            End If
                            contItem += 1
                        Next
                        ' Either condition means no element lies within nDistancia of this point.
                        If nCon = -1 Or nNewDistan > nDistancia Then
                            miRes = Nothing ' Si bola es mayor que distancia, entonces no se ha encontrado ningún elemento.
                        Else
                            miRes = devuelveFila(nCon, eseEleApoyo)
                        End If
                    End If
                    miResu(mX) = miRes
                Next
                If bHayTabla Then
                    miTablaDBF.cierraDBF()
                End If

            End If
        End If
        FileClose()
        Return miResu

    End Function

    ''' <summary>
    ''' Recomputes the layer extent from the visible elements, after letting each one recompute its
    ''' own. With no visible elements, the sentinels stay in place and the extent is left unchanged.
    ''' </summary>
    Public Overrides Sub ReBound()
        Dim envoltura As New clsGeoRectangulo
        envoltura.xMin = Single.MaxValue
        envoltura.xMax = Single.MinValue
        envoltura.yMin = Single.MaxValue
        envoltura.yMax = Single.MinValue
        For Each igeo As clsGeoRectangulo In misElementos
            If igeo.Visible Then
                igeo.ReBound()
                If igeo.xMin < envoltura.xMin Then
                    envoltura.xMin = igeo.xMin
                End If
                If igeo.yMin < envoltura.yMin Then
                    envoltura.yMin = igeo.yMin
                End If
                If igeo.xMax > envoltura.xMax Then
                    envoltura.xMax = igeo.xMax
                End If
                If igeo.yMax > envoltura.yMax Then
                    envoltura.yMax = igeo.yMax
                End If
            End If
        Next
        If (Not (envoltura.xMin = Single.MaxValue)) And (Not (envoltura.xMax = Single.MinValue)) And _
           (Not (envoltura.yMin = Single.MaxValue)) And (Not (envoltura.yMax = Single.MinValue)) Then
            ' A zero-area envelope, such as a single point, is grown with ExtentPlus(100) so the
            ' layer has a usable extent.
            If envoltura.Area = 0 Then
                envoltura = envoltura.ExtentPlus(100)
            End If
            MyBase.Make(envoltura)
        End If
    End Sub

    ''' <summary>
    ''' Envelope of the selected elements, whether visible or not, grown with ExtentPlus(100) when
    ''' its area is zero. Returns Nothing when nothing is selected.
    ''' </summary>
    Public Function RecuadroSelec() As clsGeoRectangulo Implements IConElementos.RecuadroSelec

        Dim envoltura As New clsGeoRectangulo
        envoltura.xMin = Single.MaxValue
        envoltura.xMax = Single.MinValue
        envoltura.yMin = Single.MaxValue
        envoltura.yMax = Single.MinValue
        For Each igeo As clsGeoRectangulo In misElementos
            If igeo.Seleccionado Then
                If igeo.xMin < envoltura.xMin Then
                    envoltura.xMin = igeo.xMin
                End If
                If igeo.yMin < envoltura.yMin Then
                    envoltura.yMin = igeo.yMin
                End If
                If igeo.xMax > envoltura.xMax Then
                    envoltura.xMax = igeo.xMax
                End If
                If igeo.yMax > envoltura.yMax Then
                    envoltura.yMax = igeo.yMax
                End If
            End If
        Next
        If (Not (envoltura.xMin = Single.MaxValue)) And (Not (envoltura.xMax = Single.MinValue)) And _
           (Not (envoltura.yMin = Single.MaxValue)) And (Not (envoltura.yMax = Single.MinValue)) Then
            If envoltura.Area = 0 Then
                envoltura = envoltura.ExtentPlus(100)
            End If
            Return envoltura
        End If
        Return Nothing
    End Function

    Public Overloads Sub selItem(ByVal eseEle As clsGeoRectangulo, ByVal bSel As Boolean) Implements IConElementos.selItem
        ' The counter changes only when the flag actually changes, so repeated calls cannot count
        ' an element twice.
        If eseEle.Seleccionado <> bSel Then
            eseEle.Seleccionado = bSel
            If bSel Then
                numSelectos += 1
            Else
                numSelectos -= 1
            End If
        End If
    End Sub

    ''' <summary>
    ''' Falls back to campoID when sCampo is not a table field. The row index found is then used as
    ''' the element index.
    ''' </summary>
    Public Overloads Sub selItem(ByVal nID As Integer, ByVal sCampo As String, ByVal bSel As Boolean) Implements IConElementos.selItem
        If Count() > 0 Then
            If (miTablaDBF.existeCampo(sCampo)) = False Then
                sCampo = miTablaDBF.campoID
            End If
            Dim nIndice As Integer = miTablaDBF.buscaID(sCampo, nID, 0)
            If nIndice >= 0 Then
                Dim eseEle As clsGeoRectangulo = Item(nIndice)
                selItem(eseEle, bSel)
            End If
        End If
    End Sub

    ''' <summary>
    ''' Looks the element up by IDE; if several share the ID, the last one found wins. With bASEL
    ''' False, everything else is deselected first, giving a single selection; with True the element
    ''' is added to the current selection.
    ''' </summary>
    Public Overloads Sub selItem(ByVal nID As Integer, ByVal bASEL As Boolean, ByVal bSel As Boolean) Implements IConElementos.selItem
        Dim bAntes As Boolean
        Dim eseElegido As clsGeoRectangulo = Nothing
        If Count() > 0 Then
            If bASEL = False Then
                selectTodo(False)
            End If
            For Each elem As clsGeoRectangulo In Enumera()
                If nID = elem.IDE Then
                    eseElegido = elem
                End If
            Next
            If IsNothing(eseElegido) = False Then
                bAntes = eseElegido.Seleccionado
                If bAntes <> bSel Then
                    selItem(eseElegido, bSel)
                End If
            End If
        End If
    End Sub

    ''' <summary>
    ''' Same as the ID overload, but takes the element directly. A Nothing element with bASEL False
    ''' still clears the selection.
    ''' </summary>
    Public Overloads Sub selItem(ByVal eseEle As clsGeoRectangulo, ByVal bASEL As Boolean, ByVal bSel As Boolean) Implements IConElementos.selItem
        If Count() > 0 Then
            If bASEL = False Then
                selectTodo(False)
            End If
            If IsNothing(eseEle) = False Then
                Dim bAntes As Boolean = eseEle.Seleccionado
                If bAntes <> bSel Then
                    selItem(eseEle, bSel)
                End If
            End If
        End If
    End Sub


    ''' <summary>
    ''' Sets every flag and resets the counter to Count() or 0. The empty sCriSelec for False is
    ''' what FiltroSeleccion reads back after a cleared selection.
    ''' </summary>
    Public Sub selectTodo(ByVal bSeleccionado As Boolean) Implements IConElementos.selectTodo
        For Each eseEle As clsGeoRectangulo In Enumera()
            eseEle.Seleccionado = bSeleccionado
        Next
        If bSeleccionado = True Then
            numSelectos = Count()
            sCriSelec = " * "
        Else
            numSelectos = 0
            sCriSelec = ""
        End If
    End Sub

    ''' <summary>
    ''' Writes a capaShape element containing criterio with the current FiltroTabla. deSerializaCapa
    ''' reads it back from the same path under its header.
    ''' </summary>
    Public Overrides Function serializaCapa(ByRef writer As System.Xml.XmlTextWriter) As Boolean
        writer.WriteStartElement("capaShape")

        writer.WriteElementString("criterio", FiltroTabla)

        writer.WriteEndElement()

        Return True

    End Function

    Public Overloads Sub visibleItem(ByVal eseEle As clsGeoRectangulo, ByVal bVisible As Boolean) Implements IConElementos.visibleItem
        ' The counter changes only on an actual change, mirroring the two-argument selItem.
        If eseEle.Visible <> bVisible Then
            eseEle.Visible = bVisible
            If bVisible Then
                numVisibles += 1
            Else
                numVisibles -= 1
            End If
        End If
    End Sub


    ''' <summary>
    ''' Locates the element through the table the same way as selItem: a table row index used as the
    ''' element index.
    ''' </summary>
    Public Overloads Sub visibleItem(ByVal nID As Integer, ByVal sCampo As String, ByVal bVisible As Boolean) Implements IConElementos.visibleItem
        If Count() > 0 Then
            If (miTablaDBF.existeCampo(sCampo)) = False Then
                sCampo = miTablaDBF.campoID
            End If
            Dim nIndice As Integer = miTablaDBF.buscaID(sCampo, nID, 0)
            If nIndice >= 0 Then
                Dim eseEle As clsGeoRectangulo = Item(nIndice)
                visibleItem(eseEle, bVisible)
            End If
        End If
    End Sub

    ''' <summary>
    ''' Sets every flag and resets numVisibles to Count() or 0. sCriTabla becomes " * " when
    ''' everything is shown, or empty when everything is hidden.
    ''' </summary>
    Public Sub visibleTodo(ByVal bVisible As Boolean) Implements IConElementos.visibleTodo
        For Each eseEle As clsGeoRectanguloConOffset In Enumera()
            eseEle.Visible = bVisible
        Next

        If bVisible = True Then
            numVisibles = Count()
            sCriTabla = " * "
        Else
            numVisibles = 0
            sCriTabla = ""
        End If
    End Sub


End Class
