' Two map-layer classes: clsCapaDir groups many shape or raster files listed in an ArrayList of
' named rectangles, and clsCapaDxf wraps a single clsDxf drawing. clsCapaDir loads and saves
' itself as XML through XmlSerializer. After loading, it fills a two-column table (ID, Nombre)
' whose row positions match the list order, and the selection and visibility methods find elements
' through that table. When drawing, it builds a temporary shape or raster layer for each visible
' element that meets the view and draws it. clsCapaDxf reads and writes through clsDxf, and it
' draws by scaling and translating the Graphics transform, which it restores afterwards.
Imports funGene
Imports funGene.funGene
Imports funGDI
Imports funCapas
Imports System.xml

' -----------------------------------------------------------
'   variante de la capa estándar pero SIN Tabla Asociada
' -----------------------------------------------------------
' The legend's symbols go in MiLeyenda, an ArrayList, so XmlSerializer must be told their type.
<Serializable(), Xml.Serialization.XmlInclude(GetType(funGDI.clsSimbolo))> Public Class clsCapaDir
    Inherits clsCapa
    Implements funCapas.IConElementos

#Region "Propiedades"


    ''' <summary>
    ''' Each entry is an InfoElementoConNombre that the code also treats as a clsGeoRectangulo. Its
    ''' Nombre is a file name relative to the layer's folder, and its bounds, Visible and
    ''' Seleccionado flags drive drawing, picking and selection. The table rows are added in the
    ''' same order, so a table row position is also a list index.
    ''' </summary>
    <Xml.Serialization.XmlArray("MisCapas"), Xml.Serialization.XmlArrayItem("Capa", GetType(InfoElementoConNombre))> Public miRelacionCapas As ArrayList

    ''' <summary>
    ''' Counters kept by selItem/visibleItem, which change them only when an element's flag actually
    ''' flips, and reset by selectTodo/visibleTodo. XmlSerializer writes only public members, so
    ''' these are not stored in the file.
    ''' </summary>
    Protected numSelectos, numVisibles As Integer

    ''' <summary>
    ''' Chooses which layer class dibujar creates for each listed file: tipoShape or tipoRaster. Any
    ''' other value draws nothing.
    ''' </summary>
    Dim _TipoCapasEnDir As TipoCapa
    ''' <summary>
    ''' Passed to every raster sub-layer when drawing. iniciaClase sets them to 100 and 80.
    ''' </summary>
    Dim nTransparencia As Byte, nPrecision As Byte

    ' -----------------------------
    Public Function HaySeleccion() As Boolean Implements IConElementos.HaySeleccion
        ' Relies on the numSelectos counter, so it is only correct if selection goes through
        ' selItem/selectTodo rather than setting Seleccionado directly.
        Return (Me.numSelectos > 0)
    End Function

    Public Property Precision() As Byte
        Get
            Return nPrecision
        End Get
        Set(ByVal value As Byte)
            nPrecision = value
        End Set
    End Property

#Region "Aconsejadas"

    Public Overrides Function TablaCapa() As funGene.clsTabla
        ' The table built in iniciaClase or cloned in copiaClase; cambiaTabla never replaces it.
        Return miTabla
    End Function

    Public Property TipoCapasEnDir() As TipoCapa
        Get
            Return _TipoCapasEnDir
        End Get
        Set(ByVal value As TipoCapa)
            _TipoCapasEnDir = value
        End Set
    End Property

    Public Property Transparencia() As Byte
        Get
            Return nTransparencia
        End Get
        Set(ByVal value As Byte)
            nTransparencia = value
        End Set
    End Property

#End Region
#End Region

    ' -----------------------------
    Sub New()
        ' Every other constructor chains here, so each instance starts with an empty list and a
        ' fresh ID/Nombre table before anything is copied or loaded into it.
        iniciaClase()
    End Sub

    Sub New(ByVal nombreCapa As String)
        Me.New()
        Me.Nombre = nombreCapa
        Me.Tipo_Capa = TipoCapa.tipoDirectorio
    End Sub

    Sub New(ByVal miCapaOri As clsCapaDir, ByVal bClonaCapa As Boolean)
        Me.New(miCapaOri.Nombre)
        copiaClase(CType(miCapaOri, clsCapa), bClonaCapa)
    End Sub

    Sub New(ByVal eseArchi As clsArchivo)
        Me.New()
        ' The short-circuit avoids trying to read when no file name is given. A failed read resets
        ' the layer so a half-loaded state is not kept.
        If (eseArchi.NombreArchivo() <> "") AndAlso ficheroCapaLee(eseArchi) Then
            ' OK
        Else
            iniciaClase()
        End If
    End Sub

    Public Overloads Sub copiaClase(ByVal capaOri As clsCapa, ByVal bClonaElementos As Boolean)
        ' This layer's own fields are copied first, then the base class copies the common ones.
        ' The cast throws if capaOri is not a clsCapaDir.
        copiaClase(CType(capaOri, clsCapaDir), bClonaElementos)
        MyBase.copiaClase(capaOri)
    End Sub

    Public Overloads Sub copiaClase(ByVal capaOri As clsCapaDir, ByVal bClonaElementos As Boolean)
        Dim uno, otro As InfoElementoConNombre
        ' Cloning appends copies to the current list rather than replacing it. Callers rely on the
        ' list being fresh from iniciaClase, as it is in the constructors and in ficheroCapaLee.
        If bClonaElementos Then
            For Each uno In capaOri.miRelacionCapas
                otro = uno.clonaClase()
                Me.miRelacionCapas.Add(otro)
            Next
            ' y la tabla
            miTabla = capaOri.miTabla.clonaClase()
        Else
            ' Without cloning, both layers share the same ArrayList and table, so selecting,
            ' hiding or adding in one shows up in the other.
            miRelacionCapas = capaOri.miRelacionCapas
            miTabla = capaOri.miTabla
        End If

        Me._TipoCapasEnDir = capaOri._TipoCapasEnDir
        nPrecision = capaOri.nPrecision
        nTransparencia = capaOri.nTransparencia

        ' The counters are copied as they are, not recounted, so they stay consistent only if the
        ' copied elements carry the same flags.
        numSelectos = capaOri.numSelectos
        numVisibles = capaOri.numVisibles
    End Sub

    ' -----------------------------
    Private Sub iniciaClase()
        Dim nuevosCampos As New ArrayList
        MyBase.iniciaClase()
        Nombre = "Nueva multicapa"
        Filtro = ""
        ExtensionPorDefecto = ""
        Tipo_Capa = TipoCapa.tipoDirectorio
        ' Default scale range for showing the layer; the base class decides how it is used.
        EscalaMinima = 100 : EscalaMaxima = 100000
        miRelacionCapas = New ArrayList
        _TipoCapasEnDir = TipoCapa.ninguna
        ' y la tabla
        nuevosCampos.Add(New clsCampo("ID", "System.Int32", 11, 0, "", False, False, ""))
        nuevosCampos.Add(New clsCampo("Nombre", "System.String", 11, 0, "", False, False, ""))
        ' Two fields, ID and Nombre, which ficheroCapaLee fills with one row per listed element.
        miTabla = New clsTabla(nuevosCampos, 1)
        HayTabla = miTabla.Abierta
        '
        nTransparencia = 100 : nPrecision = 80
        '
        numSelectos = 0 : numVisibles = 0
    End Sub

    ''' <summary>
    ''' Aconsejada
    ''' </summary>
    Public Overrides Function Count() As Integer Implements IConElementos.Count
        ' Number of listed files, not of drawn features.
        Return miRelacionCapas.Count
    End Function

    Public Overrides Function deSerializaCapa(ByVal nVersion As Integer, ByVal cabecera As String, doc As System.Xml.XmlDocument) As Boolean
        Dim nodo As System.Xml.XmlNode
        ' Reads what serializaCapa writes. The cabecera prefix locates this layer's block inside a
        ' larger project document.
        nodo = doc.SelectSingleNode(cabecera & "capaDir/precision")
        If Not nodo Is Nothing Then
            ' A missing node leaves the current value. CByte throws on text that is not a number
            ' in 0 to 255.
            Me.Precision = CByte(nodo.InnerXml)
        End If
        nodo = doc.SelectSingleNode(cabecera & "capaDir/transparencia")
        If Not nodo Is Nothing Then
            Me.Transparencia = CByte(nodo.InnerXml)
        End If
        Return True
    End Function

    Public Function Enumera() As ArrayList Implements IConElementos.Enumera
        ' Returns the live list, not a copy, so callers that change it also change the layer.
        Return miRelacionCapas
    End Function

    Public Function Item(ByVal Index As Integer) As clsGeoRectangulo Implements IConElementos.Item
        ' Index must be within 0 and Count-1; anything else gives Nothing instead of throwing.
        Dim result As Boolean = (miRelacionCapas.Count > 0) AndAlso (Index >= 0)
        If result And (Index < miRelacionCapas.Count) Then
            Return CType(miRelacionCapas(Index), InfoElementoConNombre)
        Else
            Return Nothing
        End If
    End Function

    Public Function cuentaVisibles() As Integer Implements IConElementos.cuentaVisibles
        Dim cont As Integer = 0
        ' Counts the flags directly, so it can differ from numVisibles if Visible was set without
        ' visibleItem.
        For Each elEle As InfoElementoConNombre In miRelacionCapas
            If CType(elEle, clsGeoRectangulo).Visible Then
                cont += 1
            End If
        Next
        Return cont
    End Function

    Public Overrides Sub dibujar( _
            ByRef draw As System.Drawing.Graphics, _
            ByVal areaLienzo As RectangleF, _
            ByVal areaReal As clsGeoRectangulo, _
             ByVal miLapiz As Pen _
             , ByVal miBrocha As Brush, ByVal miColorSeleccion As Integer, Optional nModo As Integer = 0)
        ' -------------------
        Dim elArchivo As New clsArchivo
        ' With an empty list, neither the sub-layers nor dibujarResto are drawn.
        If miRelacionCapas.Count > 0 Then
            Dim instancia As clsCapa, rect As clsGeoRectangulo
            For Each elem As InfoElementoConNombre In miRelacionCapas
                ' The element's bounds are rebuilt as a plain rectangle for the intersection test
                ' against the visible area.
                rect = New clsGeoRectangulo(elem.xMin, elem.yMin, elem.xMax, elem.yMax)
                If (elem.Visible) AndAlso funGene.funTopo.interSect(rect, areaReal) Then
                    ' en el archivo
                    elArchivo.NombreCompleto = Archivo.PathBarra & elem.Nombre

                    ' OJO
                    Select Case _TipoCapasEnDir
                        Case TipoCapa.tipoShape
                            ' A new layer is built and read from disk for each element on every
                            ' redraw.
                            instancia = New clsCapaShape(elArchivo)
                        Case TipoCapa.tipoRaster
                            instancia = New clsCapaRaster(elArchivo)
                            ' Errors are silenced so that a missing raster does not open a message
                            ' box on every redraw; the layer-wide precision and transparency are
                            ' applied to it.
                            CType(instancia, clsCapaRaster).AvisoError = False
                            ' que es suyo
                            CType(instancia, clsCapaRaster).Precision = nPrecision
                            CType(instancia, clsCapaRaster).Transparencia = nTransparencia
                        Case Else
                            instancia = Nothing
                    End Select
                    ' Skips elements whose file could not be resolved, which the sub-layer signals
                    ' with an empty NombreCompleto.
                    If instancia IsNot Nothing AndAlso instancia.Archivo.NombreCompleto <> "" Then
                        instancia.dibujar(draw, areaLienzo, areaReal, miLapiz, miBrocha, miColorSeleccion, nModo)
                    End If
                End If
            Next
            ' ahora lo de las bases de datos, veremos si los selectos
            dibujarResto(draw, areaLienzo, areaReal)
        End If
    End Sub

    ''' <summary>
    ''' Devuelve una Arraylist con los ELEMENTOS seleccionados de la capa
    ''' </summary>
    Public Function elementoSeleccionado() As ArrayList Implements IConElementos.elementoSeleccionado
        ' Builds a new list on each call, so changing it does not change the layer, but its items
        ' are the same element objects.
        Dim misSeleccs As New ArrayList
        For Each elEle As InfoElementoConNombre In Me.Enumera
            If CType(elEle, clsGeoRectangulo).Seleccionado Then
                misSeleccs.Add(elEle)
            End If
        Next
        Return misSeleccs
    End Function

    ''' <summary>
    ''' Deja desasociada la capa de la tabla. Es aconsejada
    ''' </summary>
    Public Overrides Function cambiaTabla(ByVal laTabla As clsTabla) As Boolean
        ' Always refuses, so the ID/Nombre table built from the element list stays attached.
        Return False
    End Function
    ''' <summary>
    ''' Aconsejada
    ''' </summary>
    Public Overrides Function ficheroCapaEscribe(ByVal eseArchi As clsArchivo) As Boolean
        Dim objStreamWriter As System.IO.FileStream
        Dim x As Xml.Serialization.XmlSerializer
        Try
            ' FileMode.Create overwrites any existing file of that name.
            objStreamWriter = New System.IO.FileStream(eseArchi.NombreCompleto, IO.FileMode.Create)
            x = New Xml.Serialization.XmlSerializer(Me.GetType)
            ' Stores the whole object: public fields and read/write properties such as the element
            ' list, TipoCapasEnDir, Precision and Transparencia.
            x.Serialize(objStreamWriter, Me) 'objeto que se guarda
            ' A successful save marks the layer as one to keep.
            bParaBorrar = False
            Return True
        Catch ex As Exception
            Return False
        Finally
            ' Closed also when serializing fails, so the file is not left locked.
            If objStreamWriter IsNot Nothing Then objStreamWriter.Close()
        End Try

    End Function

    Public Overrides Function ficheroCapaLee(ByVal eseArchi As clsArchivo) As Boolean
        '
        Dim resultado As Boolean = False, valores() As Object, fila As DataRow
        ' Saves the current cursor so it can be restored on both success and failure.
        Dim elCursor As Cursor = Cursor.Current
        Cursor.Current = Cursors.WaitCursor
        Dim objStreamReader As System.IO.FileStream = Nothing
        '
        Try
            Dim capa As New clsCapaDir, nombreClase As InfoElementoConNombre, x As System.Xml.Serialization.XmlSerializer
            objStreamReader = New System.IO.FileStream(eseArchi.NombreCompleto, IO.FileMode.Open, System.IO.FileAccess.Read)

            x = New System.Xml.Serialization.XmlSerializer(capa.GetType)
            ' The serializer creates a new instance through the parameterless constructor, so the
            ' temporary layer starts with the empty ID/Nombre table from iniciaClase before the
            ' stored fields are filled in.
            capa = CType(x.Deserialize(objStreamReader), clsCapaDir)
            ''colocamos los atributos.
            If eseArchi.Nombre.Trim <> "" Then
                capa.Nombre = eseArchi.Nombre
            Else
                capa.Nombre = eseArchi.NombreArchivo
            End If
            eseArchi.Nombre = capa.Nombre
            eseArchi.Descripcion = capa.Descripcion
            eseArchi.Filtro = capa.Filtro
            eseArchi.Fecha = funGene.funGene.dameLaFecha(eseArchi.NombreCompleto)
            ' A copy is stored so that later changes to the caller's descriptor do not change the
            ' layer.
            capa.Archivo = eseArchi.clonaClase
            If capa.miRelacionCapas.Count > 0 Then
                ' Recomputes the layer bounds from the visible elements before the table is
                ' filled.
                capa.ReBound()
                For Each nombreClase In capa.miRelacionCapas
                    ReDim valores(1)
                    valores(0) = CType(nombreClase, clsGeoRectangulo).IDE
                    valores(1) = nombreClase.Nombre
                    ' One row per element in list order, which keeps row position equal to list
                    ' index for the ID lookups in selItem and visibleItem.
                    fila = CType(capa, clsCapa).TablaCapa.nuevaFila(False)
                    fila("ID") = CType(nombreClase, clsGeoRectangulo).IDE
                    fila("Nombre") = nombreClase.Nombre
                    CType(capa, clsCapa).TablaCapa.addFila(fila)
                    fila = Nothing
                Next
            End If
            ' Loads the temporary layer into this instance, cloning elements and table, so this
            ' layer's list must still be empty at this point.
            copiaClase(CType(capa, clsCapa), True)
            '
            objStreamReader.Close()
            resultado = True
        Catch EX As Exception
            If objStreamReader IsNot Nothing Then objStreamReader.Close()
            ' Any read or format error is reported to the user and gives False, and the
            ' constructor then resets the layer.
            MsgBox(EX.Message, MsgBoxStyle.Exclamation, "La capa " & eseArchi.NombreArchivo & " no se ha podido cargar")
        End Try
        '
        Cursor.Current = elCursor
        Return resultado
    End Function

    ''' <summary>
    ''' Aconsejada
    ''' </summary>
    ''' <param name="nXX">Coordenada X real</param>
    ''' <param name="nYY">Coordenada Y real</param>
    ''' <param name="nDistancia">Distancia</param>
    ''' <returns>Fila asociada (Nothing si no hay nada seleccionado)</returns>
    Public Overrides Function identifica( _
            ByVal nXX As Double, ByVal nYY As Double, _
            ByVal nDistancia As Single, _
        ByVal areaReal As funGene.clsGeoRectangulo, ByRef eseEle As clsGeoRectangulo, _
        ByVal nOpcion As Integer) As DataRow
        Dim resul As DataRow = Nothing
        Dim nPos As Integer
        eseEle = Nothing
        ' Every visible element whose rectangle contains the point is checked without stopping, so
        ' with overlapping elements the last one in list order is the one returned.
        For Each elEle As InfoElementoConNombre In Me.miRelacionCapas
            ' cuando se para en un punto
            If CType(elEle, clsGeoRectangulo).Visible Then
                '
                If funTopo.puntoDentro(nXX, nYY, CType(elEle, clsGeoRectangulo)) Then
                    '
                    nPos = TablaCapa.buscaID("ID", elEle.IDE, 0)
                    eseEle = CType(elEle, clsGeoRectangulo)
                    resul = TablaCapa.todaLaFila(nPos, True)
                End If
            End If
        Next
        Return resul
    End Function
    Public Overrides Function identificaFilas(ByVal aPuntos() As PointF, ByVal nDistancia As Single, areaReal As clsGeoRectangulo) As DataRow()
        Return Nothing
    End Function

    ''' <summary>
    ''' Devuelve un recuadro con los elementos seleccionados
    ''' </summary>
    Public Function RecuadroSelec() As clsGeoRectangulo Implements IConElementos.RecuadroSelec
        ' Starts from inverted extremes so that the first selected element sets all four edges.
        Dim miExtent As New clsGeoRectangulo
        '
        miExtent.xMin = Single.MaxValue
        miExtent.xMax = Single.MinValue
        miExtent.yMin = Single.MaxValue
        miExtent.yMax = Single.MinValue
        For Each elEle As clsGeoRectangulo In miRelacionCapas
            If elEle.Seleccionado Then
                If elEle.xMin < miExtent.xMin Then miExtent.xMin = elEle.xMin
                If elEle.yMin < miExtent.yMin Then miExtent.yMin = elEle.yMin
                If elEle.xMax > miExtent.xMax Then miExtent.xMax = elEle.xMax
                If elEle.yMax > miExtent.yMax Then miExtent.yMax = elEle.yMax
            End If
        Next
        ' If no element is selected the sentinels remain and Nothing is returned.
        If (miExtent.xMin <> Single.MaxValue) And (miExtent.xMax <> Single.MinValue) And (miExtent.yMin <> Single.MaxValue) And (miExtent.yMax <> Single.MinValue) Then

            ' ampliamos el extent un poquito
            If miExtent.Area = 0 Then
                miExtent = miExtent.ExtentPlus(100)
            End If
            '
            Return miExtent

        Else
            Return Nothing
        End If
    End Function

    ''' <summary>
    ''' Like RecuadroSelec, but over visible elements, and the result becomes the layer's own bounds
    ''' through Make.
    ''' </summary>
    Public Overrides Sub ReBound()
        Dim miExtent As New clsGeoRectangulo
        miExtent.xMin = Single.MaxValue
        miExtent.xMax = Single.MinValue
        miExtent.yMin = Single.MaxValue
        miExtent.yMax = Single.MinValue
        '
        For Each elEle As InfoElementoConNombre In miRelacionCapas
            If elEle.Visible Then
                If elEle.xMin < miExtent.xMin Then miExtent.xMin = elEle.xMin
                If elEle.yMin < miExtent.yMin Then miExtent.yMin = elEle.yMin
                If elEle.xMax > miExtent.xMax Then miExtent.xMax = elEle.xMax
                If elEle.yMax > miExtent.yMax Then miExtent.yMax = elEle.yMax
            End If
        Next
        ' With no visible element the layer keeps its previous bounds.
        If (miExtent.xMin <> Single.MaxValue) And (miExtent.xMax <> Single.MinValue) And (miExtent.yMin <> Single.MaxValue) And (miExtent.yMax <> Single.MinValue) Then

            ' ampliamos el extent un poquito
            If miExtent.Area = 0 Then
                miExtent = miExtent.ExtentPlus(100)
            End If
            '
            MyBase.Make(miExtent)
        End If
    End Sub

    ''' <summary>
    ''' Aconsejada
    ''' </summary>
    Public Overloads Sub selItem(ByVal eseEle As clsGeoRectangulo, ByVal bSel As Boolean) Implements IConElementos.selItem
        ' Acts only on a real change, so repeated calls do not drift the counter.
        If eseEle.Seleccionado <> bSel Then
            eseEle.Seleccionado = bSel
            If bSel Then
                numSelectos += 1
            Else
                numSelectos -= 1
            End If
        End If
    End Sub

    Public Overloads Sub selItem(ByVal nID As Integer, ByVal sCampo As String, ByVal bSel As Boolean) Implements IConElementos.selItem
        If Me.Count > 0 Then
            '
            ' puede que el ID mostrado no sea el usual
            If Not miTabla.existeCampo(sCampo) Then
                sCampo = miTabla.campoID
            End If
            Dim nPos As Integer, eseEle As clsGeoRectangulo

            ' The row position found is used directly as the list index, which depends on the
            ' row/list order set up when loading.
            nPos = miTabla.buscaID(sCampo, CDbl(nID), 0)
            If nPos >= 0 Then
                eseEle = Item(nPos)
                selItem(eseEle, bSel)
            Else
                ' no esta
            End If
        End If
    End Sub

    Public Overloads Sub selItem(ByVal nID As Integer, ByVal bASEL As Boolean, ByVal bSel As Boolean) Implements IConElementos.selItem
        If Me.Count > 0 Then
            Dim estaSEL As Boolean
            Dim eseEle As clsGeoRectangulo = Nothing

            ' bASEL False gives an exclusive selection: everything is cleared first, which also
            ' zeroes numSelectos.
            If Not bASEL Then
                selectTodo(False)
            End If
            ' buscamos
            For Each laCapa As clsGeoRectangulo In Enumera()
                If nID = laCapa.IDE Then
                    eseEle = laCapa
                End If
            Next
            If Not eseEle Is Nothing Then
                estaSEL = eseEle.Seleccionado
                If estaSEL <> bSel Then selItem(eseEle, bSel)
            End If

        End If
    End Sub

    ''' <summary>
    ''' Same as the ID form but with the element already in hand. The Count check means nothing
    ''' happens on an empty layer, not even the clearing.
    ''' </summary>
    Public Overloads Sub selItem(ByVal eseEle As clsGeoRectangulo, ByVal bASEL As Boolean, ByVal bSel As Boolean) Implements IConElementos.selItem
        If Me.Count > 0 Then
            Dim estaSEL As Boolean

            If Not bASEL Then
                selectTodo(False)
            End If
            ' buscamos
            If Not eseEle Is Nothing Then
                estaSEL = eseEle.Seleccionado
                If estaSEL <> bSel Then selItem(eseEle, bSel)
            End If

        End If
    End Sub

    Public Sub selectTodo(ByVal bSeleccionado As Boolean) Implements IConElementos.selectTodo
        ' Sets every flag and then the counter as a whole, instead of stepping it per element.
        For Each laCapa As clsGeoRectangulo In Enumera()
            laCapa.Seleccionado = bSeleccionado
        Next
        If bSeleccionado Then
            numSelectos = Count()
            ' Records the selection criterion: " * " for all, empty for none.
            sCriSelec = " * "
        Else
            numSelectos = 0
            sCriSelec = ""
        End If
    End Sub

    ''' <summary>
    ''' Written at the point the project writer has reached; deSerializaCapa reads these two values
    ''' back under the same element name.
    ''' </summary>
    Public Overrides Function serializaCapa(ByRef writer As System.Xml.XmlTextWriter) As Boolean
        writer.WriteStartElement("capaDir")
        writer.WriteElementString("precision", Precision.ToString)
        writer.WriteElementString("transparencia", Transparencia.ToString)
        writer.WriteEndElement() ' de capadir
        Return True
    End Function

    Public Sub visibleItem(ByVal eseEle As clsGeoRectangulo, ByVal bVisible As Boolean) Implements IConElementos.visibleItem
        ' Same change-only rule as selItem, applied to numVisibles.
        If eseEle.Visible <> bVisible Then
            eseEle.Visible = bVisible
            If bVisible Then
                numVisibles += 1
            Else
                numVisibles -= 1
            End If
        End If
    End Sub

    Public Sub visibleItem(ByVal nID As Integer, ByVal sCampo As String, ByVal bVisible As Boolean) Implements IConElementos.visibleItem
        If Me.Count > 0 Then
            '
            ' puede que el ID mostrado no sea el usual
            If Not miTabla.existeCampo(sCampo) Then
                sCampo = miTabla.campoID
            End If
            Dim nPos As Integer, eseEle As clsGeoRectangulo

            ' Same field fallback and row-to-index lookup as the ID form of selItem.
            nPos = miTabla.buscaID(sCampo, CDbl(nID), 0)
            If nPos >= 0 Then
                eseEle = Item(nPos)
                visibleItem(eseEle, bVisible)
            Else
                ' no esta
            End If
        End If
    End Sub


    Public Sub visibleTodo(ByVal bVisible As Boolean) Implements IConElementos.visibleTodo
        ' Sets the flags and the counter as a whole; sCriTabla becomes " * " when all are visible
        ' and empty otherwise.
        For Each laCapa As clsGeoRectangulo In Enumera()
            laCapa.Visible = bVisible
        Next
        If bVisible Then
            numVisibles = Count()
            sCriTabla = " * "
        Else
            numVisibles = 0
            sCriTabla = ""
        End If
    End Sub

End Class

' -----------------------------------------------------------
'   CAPA DXF
' -----------------------------------------------------------
''' <summary>
''' Capa vectorial
''' </summary>
Public Class clsCapaDxf
    Inherits clsCapa

    ''' <summary>
    ''' The drawing that is read, written and drawn. The layer's bounds are copied from it only in
    ''' ficheroCapaLee.
    ''' </summary>
    Private miElemento As clsDxf

    ' -----------------------------
    Sub New()
        iniciaClase()
    End Sub

    Sub New(ByVal nombreCapa As String, ByVal _tipoFormas As TipoFormas)
        Me.New()
        MyBase.Nombre = nombreCapa
        Tipo_Capa = TipoCapa.tipoDXF
        Tipo_Elemento = _tipoFormas
    End Sub

    Sub New(ByVal miCapaOri As clsCapaDxf, ByVal bClonaCapa As Boolean)
        ' Runs iniciaClase and then takes the source's name and element type before copying its
        ' content.
        Me.New(miCapaOri.Nombre, miCapaOri.Tipo_Elemento)
        Me.copiaClase(CType(miCapaOri, clsCapa), bClonaCapa)
    End Sub

    Sub New(ByVal eseArchi As clsArchivo)
        Me.New()
        ' As in clsCapaDir, a missing name or failed read leaves a freshly reset layer.
        If (eseArchi.NombreArchivo() <> "") AndAlso ficheroCapaLee(eseArchi) Then
            ' ok
        Else
            iniciaClase()
        End If
    End Sub
    ''' <summary>
    ''' Las características propias de esta clase anulan (a las comunes)
    ''' </summary>
    ''' <param name="capaOri">Capa original</param>
    ''' <param name="bClonaElementos">Si se desean clonar los Items de la misma</param>
    Public Overloads Sub copiaClase(ByVal capaOri As clsCapa, ByVal bClonaElementos As Boolean)
        ' A source in edit mode is not copied at all; the user is warned and this layer is left
        ' unchanged.
        If Not capaOri.ModoEdicion Then
            copiaClase(CType(capaOri, clsCapaDxf), bClonaElementos)
            MyBase.copiaClase(capaOri)
        Else
            MsgBox("La capa origen se está manipulando, hay que salir del modo edición.", MsgBoxStyle.Exclamation, "Capa bloqueada")
        End If
    End Sub
    Public Overloads Sub copiaClase(ByVal capaOri As clsCapaDxf, ByVal bClonaElementos As Boolean)
        If bClonaElementos Then
            ' Both branches end with this layer using the same clsDxf object as the source.
            miElemento = New clsDxf
            miElemento = capaOri.miElemento
        Else
            miElemento = capaOri.miElemento
        End If
    End Sub
    Protected Sub iniciaClase()
        MyBase.iniciaClase()
        MyBase.Nombre = "Nueva capa vectorial"      ' lo notamos 
        ' Filter string in the form used by file dialogs, together with the extension used by
        ' default.
        MyBase.Filtro = "DXF AutoCad (*.dxf)|*.dxf"
        ExtensionPorDefecto = "dxf"
        Tipo_Capa = TipoCapa.tipoDXF

        miElemento = New clsDxf
    End Sub

    ' -----------------------------
    Public Overrides Function Count() As Integer
        ' The drawing is handled as a whole, with no individual elements to count.
        Return 0
    End Function

    Public Overrides Function deSerializaCapa(ByVal nVersion As Integer, ByVal cabecera As String, doc As System.Xml.XmlDocument) As Boolean
        ' serializaCapa stores no settings for this layer, so there is nothing to read back.
        Return True
    End Function

    Public Overrides Sub dibujar( _
           ByRef draw As System.Drawing.Graphics, _
           ByVal areaLienzo As RectangleF, _
           ByVal areaReal As clsGeoRectangulo, _
            ByVal miLapiz As Pen _
            , ByVal miBrocha As Brush, ByVal miColorSeleccion As Integer, Optional nModo As Integer = 0)
        ' -------------------
        ' anulamos cualquier transform previo
        Dim aux As System.Drawing.Drawing2D.Matrix = draw.Transform
        draw.ResetTransform()

        ' para dibujar proporcionalmente, sin cambios debido al tamaño del lienzo
        Dim escala As Single
        Dim dX_re, dY_re As Single
        '
        escala = CType(areaLienzo.Width / areaReal.Ancho(), Single)
        draw.ScaleTransform(escala, escala)
        '
        dX_re = miElemento.xMin - areaReal.xMin   ' valor positivo si se va a la derecha
        dY_re = miElemento.yMax - areaReal.yMax   ' valor negativo si se va hacia arriba
        draw.TranslateTransform(dX_re, -dY_re)
        '
        miElemento.dibujar(draw, 1, 0, 0)
        '
        draw.Transform = aux
        '
        dibujarResto(draw, areaLienzo, areaReal)
    End Sub

    ' -----------------------------
    ''' <summary>
    ''' Aconsejada
    ''' </summary>
    Public Overrides Function cambiaTabla(ByVal laTabla As clsTabla) As Boolean
        Return False
    End Function
    ''' <summary>
    ''' Escribe la capa completel sobre el parámetro
    ''' </summary>
    Public Overrides Function ficheroCapaEscribe(ByVal eseArchi As clsArchivo) As Boolean
        ' Only a successful write updates the file descriptor, the stored Archivo and the change
        ' flags; on failure nothing else changes.
        If miElemento.escribir(eseArchi.NombreCompleto) Then

            eseArchi.Nombre = Nombre
            eseArchi.Descripcion = Descripcion
            eseArchi.Filtro = Filtro
            ' The write time is taken from the clock here, while ficheroCapaLee takes it from the
            ' file.
            eseArchi.Fecha = Now

            MyBase.Archivo = eseArchi.clonaClase

            HayCambios = False
            bParaBorrar = False

            Return True
        Else
            Return False
        End If
    End Function

    Public Overrides Function ficheroCapaLee(ByVal eseArchi As clsArchivo) As Boolean
        Dim resultado As Boolean = False 'resultado
        ' The extension check ignores case. For other extensions nothing is read, but the name and
        ' bounds steps below still run and True is returned.
        If eseArchi.ExtensionArchivo.ToLower = "dxf" Then
            Try
                ' CON PROYECCION 
                '******************************************
                miElemento.leer(eseArchi.NombreCompleto)
                '******************************************
            Catch exc As Exception
                ' A read error gives False before any layer field has been changed.
                Return resultado
            End Try
        End If
        '
        ' actualizamos las variabbles de la capa
        If eseArchi.Nombre.Trim <> "" Then
            Me.Nombre = eseArchi.Nombre
        Else
            Me.Nombre = eseArchi.NombreArchivo
        End If
        eseArchi.Nombre = Nombre
        eseArchi.Descripcion = Descripcion
        eseArchi.Filtro = Filtro
        eseArchi.Fecha = funGene.funGene.dameLaFecha(eseArchi.NombreCompleto)
        '
        Archivo = eseArchi.clonaClase
        '
        xMax = miElemento.xMax : xMin = miElemento.xMin
        yMax = miElemento.yMax : yMin = miElemento.yMin
        Tipo_Elemento = TipoFormas.Ninguna
        '
        Return True
    End Function

    Public Overrides Function identifica( _
            ByVal nXX As Double, ByVal nYY As Double, _
            ByVal nDistancia As Single, ByVal areaReal As clsGeoRectangulo, ByRef eseEle As clsGeoRectangulo, ByVal nOpcion As Integer) As DataRow
        Return Nothing
    End Function
    Public Overrides Function identificaFilas(ByVal aPuntos() As PointF, ByVal nDistancia As Single, areaReal As clsGeoRectangulo) As DataRow()
        Return Nothing
    End Function

    Friend Function meteDXF(ByVal elDXF As clsDxf) As Boolean
        ' Replaces the drawing without touching the layer's bounds or Archivo, so a caller that
        ' needs them current must set them itself.
        miElemento = elDXF
    End Function

    ''' <summary>
    ''' Bounds are only set when the file is read.
    ''' </summary>
    Public Overrides Sub ReBound()

    End Sub

    Public Overrides Function serializaCapa(ByRef writer As System.Xml.XmlTextWriter) As Boolean
        ' Writes an empty marker element, since this layer keeps no settings of its own in the
        ' project file.
        writer.WriteStartElement("capaDxf")
        writer.WriteEndElement() ' de capaDxf
        Return True
    End Function

    Public Overrides Function TablaCapa() As funGene.clsTabla
        ' No attribute table, so table-based operations have nothing to use for this layer.
        Return Nothing
    End Function
End Class
