Imports System.Drawing
Imports System.Collections
Imports System.Collections.Generic
Imports funGene
Imports funGDI
Imports funGene.funMates
Imports funGene.funMisce
Imports funGene.funTopo

''' <summary>
''' clase para crear graficos opcionalmente temporales
''' tiene todo lo necesario para manejar sus ejes
''' 1- si dibuja un eje numerico con una clase progresion
''' </summary>
<Serializable> _
Partial Public Class clsGrafico
#Region " ----------------------------- variables locales a la clase "

    'interfaces
    Implements funDeclara.ITratamientoTempo
    Implements funGene.funDeclara.IDibujable
    Implements funGene.funDeclara.IEnumerable

    ''' <summary>nombre de la gráfica . No permite tener nombre nulo</summary>
    Private sNombre As String
    ''' <summary>numero de identificación único de la gráfica</summary>
    Private numID As Integer
    ''' <summary>tipo de las series</summary>
    Private nTipoSeries As funDeclara.Tipo_Serie
    ''' <summary>puntero del lienzo donde se dibuja la grafica</summary>
    Private picMapa As System.Windows.Forms.PictureBox
    ''' <summary>puntero del num orden de este objeto en el ordenamiento de la lista de otros mapas</summary>
    Private nOrden As Integer
    ''' <summary>indica si se han hecho cambios al uultimo guardar</summary>
    Private bHeCambiado As Boolean
    ''' <summary>para uso interno del programador </summary>
    Private bToyBorrao As Boolean
    ''' <summary>si debe visualizarse o no.</summary>
    Private bVisible As Boolean
    ''' <summary>objeto que contiene la situación del lienzo dentro de su contenedor</summary>
    Private miRectReal As Rectangle
    Private nAlto As Integer, nAncho As Integer

    'temporal
    Private _fechaInicio As Date
    Private _fechaFinal As Date
    Private oTratamientoTemp As funDeclara.Tratamiento_Temporal
    Private numInter As Integer
    Private _formatoFecha As String

    'numericas
    ''' <summary> series a representar en la gráfica</summary>
    Private misSeries As ArrayList
    ''' <summary>índice de la serie activa </summary>
    Private nSerieAct As Integer = 0

    ''' <summary>titulo del objeto que dibujo</summary>
    Private _tituloGrafico As clsTexto
    Private numSeriesBar As Integer
    Private numSeriesLin As Integer
    Private numSeriesPun As Integer

    'ejes
    Private oEjeX As clsEje
    Private oEjeY As clsEje
    Private oEjeY_2 As clsEje
    'decoracion
    ''' <summary> para saber si se debe pintar el contorno exterior de la gráfica</summary>
    Public marcoGrafica As Boolean
    ''' <summary> para saber si se debe de pintar la cuadricula</summary>
    Public pintaCuadricula As Boolean

    'captura de los margenes
    ''' <summary>margen superior del area de pintado de la grafica (>=0)</summary>
    Public bordeSuperior As Integer
    ''' <summary>margen inferior del area de pintado de la grafica (>=0)</summary>
    Public bordeInferior As Integer
    ''' <summary>margen izquierdo del area de pintado de la grafica (>=0)</summary>
    Public bordeIzquierdo As Integer
    ''' <summary>margen derecho del area de pintado de la grafica (>=0)</summary>
    Public bordeDerecho As Integer

    ''' <summary>para contar si alguna serie vinculada a la gráfica usa el segundo eje vertical</summary>
    Public b2EjeY_conSeries As Boolean = False


    ''' <summary>
    ''' coordenadas del area donde se representan las series.
    ''' será un valor global para todas las ventanas de visualización.
    ''' si su valor es nulo el valor se obtendrá en al dibujar la grafica
    ''' pero si lo hemos prefijado, dibujará siempre en el area indicada
    ''' </summary>
    Private miAreaDibu As RectangleF = New RectangleF(0, 0, 0, 0)

#Region "variables para las notas"

    Private sEsasNotas As String ' texto que dispondra la grafica como nota a pie de grafica
    Private sTituNotas As String ' texto que dispondra de titulo de la nota
    Private recPosiNotas As funGDI.funDeclara.Ventana ' posicion donde se dibujaran las notas
    Private bHayDatos As Boolean ' indica si el grafico tiene datos que dibujar
#End Region

#End Region

#Region " ----------------------------- definición de eventos "

#Region " ----------------------- codigo necesario para la interfase IDibujable"
    Public Event actualizaLienzo As funGene.funDeclara.IDibujable.actualizaLienzoEventHandler Implements funGene.funDeclara.IDibujable.actualizaLienzo
    Public Event dibujaLienzo As funGene.funDeclara.IDibujable.dibujaLienzoEventHandler Implements funGene.funDeclara.IDibujable.dibujaLienzo
    Public Event refrescaLienzo As funGene.funDeclara.IDibujable.refrescaLienzoEventHandler Implements funGene.funDeclara.IDibujable.refrescaLienzo
#End Region


    Public Event dibujaSeriePersonal(ByVal G As System.Drawing.Graphics, ByVal miAreaDibu As System.Drawing.RectangleF, ByVal miSerie As clsRepresentaSerie, ByVal nMax As Single, ByVal nMin As Single, ByVal bEscaLog As Boolean)

#End Region

#Region " ----------------------------- definición de propiedades "

    Public Property FechaFinal() As Date Implements funDeclara.ITratamientoTempo.FechaFinal
        Get
            Return Me._fechaFinal
        End Get
        Set(ByVal Value As Date)
            ' Dates outside the range checked by InterCerrado are ignored, and the previous date
            ' is kept.
            If InterCerrado(New Date(1900, 1, 1), Value, New Date(2100, 1, 1)) Then
                Me._fechaFinal = Value
            End If
        End Set
    End Property

    Public Property FechaInicio() As Date Implements funDeclara.ITratamientoTempo.FechaInicio
        Get
            Return Me._fechaInicio
        End Get
        Set(ByVal Value As Date)
            ' Dates outside the range checked by InterCerrado are ignored, and the previous date
            ' is kept.
            If InterCerrado(New Date(1900, 1, 1), Value, New Date(2100, 1, 1)) Then
                Me._fechaInicio = Value
            End If
        End Set
    End Property

    Public Property FormatoFecha() As String Implements funDeclara.ITratamientoTempo.FormatoFecha
        Get
            Return Me._formatoFecha
        End Get
        Set(ByVal Value As String)
            Try
                ' A format is accepted only if the current time, formatted with it, parses back as
                ' a date with CDate. Otherwise it is ignored and the old format stays.
                Dim newDate As Date = CDate(Format$(Now, Value))
                Me._FormatoFecha = Value
            Catch ex As Exception

            End Try
        End Set
    End Property

    Public Property Intervalo() As Integer Implements funDeclara.ITratamientoTempo.Intervalo
        Get
            Return Me.numInter
        End Get
        Set(ByVal Value As Integer)
            Me.numInter = Value
            ' Clamped to 1..30: zero or a negative value becomes 1, and 45 becomes 30.
            Me.numInter = fMax(1, fMin(Value, 30))
        End Set
    End Property

    Public Property TratamientoTemporal() As funDeclara.Tratamiento_Temporal Implements funDeclara.ITratamientoTempo.TratamientoTemporal
        Get
            Return Me.oTratamientoTemp
        End Get
        Set(ByVal Value As funDeclara.Tratamiento_Temporal)
            Me.oTratamientoTemp = Value
        End Set
    End Property

    Public Function fechaUltimoDato() As Date Implements funDeclara.ITratamientoTempo.fechaUltimoDato
        Return funTrasero.fechaUltimoDato(Me)
    End Function
#Region " --------- codigo necesario para la interfase ITratamientoTemporal"

    Public Property ClaseTemporal() As funDeclara.ITratamientoTempo
        Get
            Return Me
        End Get
        Set(ByVal Value As funDeclara.ITratamientoTempo)
            ' Copies straight into the fields, so the date range check and the 1..30 interval
            ' clamp of the property setters are not applied.
            Me._fechaInicio = Value.FechaInicio
            Me._fechaFinal = Value.FechaFinal
            Me.oTratamientoTemp = Value.TratamientoTemporal
            Me.numInter = Value.Intervalo
            Me._formatoFecha = Value.FormatoFecha
        End Set
    End Property


#End Region

#Region " ---------------------------- código necesario para la interfase Idibujable "


    Public Property Borra() As Boolean Implements funGene.funDeclara.IDibujable.Borra
        Get
            Return Me.bToyBorrao
        End Get
        Set(ByVal Value As Boolean)
            Me.bToyBorrao = Value
        End Set
    End Property
    Public Property HayCambios() As Boolean Implements funGene.funDeclara.IDibujable.HayCambios
        Get
            Return Me.bHeCambiado
        End Get
        Set(ByVal Value As Boolean)
            Me.bHeCambiado = Value
        End Set
    End Property
    Public Property Height() As Integer Implements funGene.funDeclara.IDibujable.Height
        Get
            Return Me.miRectReal.Height
        End Get
        Set(ByVal Value As Integer)
            Me.miRectReal.Height = Value
        End Set
    End Property

    Public Property Index() As Integer Implements funGene.funDeclara.IDibujable.Index
        Get
            Return Me.numID
        End Get
        Set(ByVal Value As Integer)
            Me.numID = Value
        End Set
    End Property
    Public Property Left() As Integer Implements funGene.funDeclara.IDibujable.Left
        Get
            Return Me.miRectReal.Left
        End Get
        Set(ByVal Value As Integer)
            Me.miRectReal.X = Value
        End Set
    End Property
    Public Property Lienzo() As System.Windows.Forms.PictureBox Implements funGene.funDeclara.IDibujable.Lienzo
        Get
            Return Me.picMapa
        End Get
        Set(ByVal Value As System.Windows.Forms.PictureBox)
            Me.picMapa = Value
        End Set
    End Property

    Public Property Nombre() As String Implements funGene.funDeclara.IDibujable.Nombre
        Get
            Return Me.sNombre
        End Get
        Set(ByVal Value As String)
            ' Blank or all-space names are ignored and the old name is kept.
            If Value.Trim.Length > 0 Then
                Me.sNombre = Value
            End If
        End Set
    End Property

    Public Property Orden() As Integer Implements funGene.funDeclara.IDibujable.Orden
        Get
            Return Me.nOrden
        End Get
        Set(ByVal Value As Integer)
            Me.nOrden = Value
        End Set
    End Property
    Public ReadOnly Property Tipo() As funGene.funDeclara.eTiposForm Implements funGene.funDeclara.IDibujable.Tipo
        Get
            Return funGene.funDeclara.eTiposForm.Grafico
        End Get
    End Property
    Public Property Top() As Integer Implements funGene.funDeclara.IDibujable.Top
        Get
            Return Me.miRectReal.Top
        End Get
        Set(ByVal Value As Integer)
            Me.miRectReal.Y = Value
        End Set
    End Property

    Public Property Visible() As Boolean Implements funGene.funDeclara.IDibujable.Visible
        Get
            Return Me.bVisible
        End Get
        Set(ByVal Value As Boolean)
            Me.bVisible = Value
        End Set
    End Property
    Public Property Width() As Integer Implements funGene.funDeclara.IDibujable.Width
        Get
            Return Me.miRectReal.Width
        End Get
        Set(ByVal Value As Integer)
            Me.miRectReal.Width = Value
        End Set
    End Property

#End Region

#Region " ---------------- código necesario para la interfase Ienumerable"

    Public ReadOnly Property Count() As Integer Implements funGene.funDeclara.IEnumerable.Count
        Get
            Return misSeries.Count
        End Get
    End Property

    Public ReadOnly Property Enumera() As ArrayList Implements funGene.funDeclara.IEnumerable.Enumera
        Get
            ' Returns the live list. Changes made through it bypass IDE numbering and axis range
            ' updates.
            Return Me.misSeries
        End Get
    End Property

    ''' <summary>
    ''' entrega una serie
    ''' </summary>
    ''' <param name="Index">posición de la serie</param>
    Public Function Item(ByVal Index As Integer) As clsRepresentaSerie
        ' An out-of-range index returns Nothing instead of throwing.
        If misSeries.Count > 0 AndAlso 0 <= Index And Index < misSeries.Count Then
            Return misSeries(Index)
        End If
        Return Nothing
    End Function

#End Region

    Public Property EjeX() As clsEje
        Get
            Return Me.oEjeX
        End Get
        Set(ByVal Value As clsEje)
            Me.oEjeX = Value
        End Set
    End Property
    Public Property SegundoEjeVertical() As clsEje
        Get
            Return Me.oEjeY_2
        End Get
        Set(ByVal Value As clsEje)
            Me.oEjeY_2 = Value
        End Set
    End Property
    Public Property EjeY() As clsEje
        Get
            Return Me.oEjeY
        End Get
        Set(ByVal Value As clsEje)
            Me.oEjeY = Value
        End Set
    End Property

    ''' <summary>
    ''' facilita el formato de los datos del eje horizontal
    ''' </summary>
    Public Property FormatoEjeHorizontal() As String
        Get
            Return Me.oEjeX.FormatoDatos
        End Get
        Set(ByVal value As String)
            Me.oEjeX.FormatoDatos = value
            ' Setting a format also shows the axis and its divisions.
            Me.oEjeX.Visible = True
            Me.oEjeX.VerDivisiones = True
        End Set
    End Property

    ''' <summary>
    ''' facilita el formato de los datos del eje vertical
    ''' </summary>
    Public Property FormatoEjeVertical() As String
        Get
            Return Me.oEjeY.FormatoDatos
        End Get
        Set(ByVal value As String)
            Me.oEjeY.FormatoDatos = value
            ' Setting a format also shows the axis and its divisions.
            Me.oEjeY.Visible = True
            Me.oEjeY.VerDivisiones = True
        End Set
    End Property

    Public ReadOnly Property Precision() As Single
        Get
            Return nPrecision
        End Get
    End Property

    ''' <summary>
    ''' facilita el rotulo para el eje horizontal
    ''' </summary>
    Public Property RotuloHorizontal() As String
        Get
            Return Me.oEjeX.TituloEje.Texto
        End Get
        Set(ByVal value As String)
            Me.oEjeX.TituloEje.Texto = value.Trim
            ' The text is stored trimmed. Non-blank text shows the axis title; blank text leaves
            ' its visibility unchanged.
            If value.Trim.Length > 0 Then Me.oEjeX.VerTituloEje = True
        End Set
    End Property

    ''' <summary>
    ''' facilita el rotulo para el eje vertical
    ''' </summary>
    Public Property RotuloVertical() As String
        Get
            Return Me.oEjeY.TituloEje.Texto
        End Get
        Set(ByVal value As String)
            Me.oEjeY.TituloEje.Texto = value.Trim
            ' The text is stored trimmed. Non-blank text shows the axis title; blank text leaves
            ' its visibility unchanged.
            If value.Trim.Length > 0 Then Me.oEjeY.VerTituloEje = True
        End Set
    End Property

    ''' <summary>
    ''' situación de la nota a pie de grafica
    ''' </summary>
    Public Property SituacionNotas() As funGDI.funDeclara.Ventana
        Get
            Return Me.recPosiNotas
        End Get
        Set(ByVal value As funGDI.funDeclara.Ventana)
            Me.recPosiNotas = value
        End Set
    End Property

    ''' <summary>
    ''' texto que se adjuntara a la grafica para hacerlo constar en la exportacion de la grafica a BMP
    ''' </summary>
    Public Property TextoEnNotas() As String
        Get
            Return Me.sEsasNotas
        End Get
        Set(ByVal value As String)
            Me.sEsasNotas = value
            ' Non-blank text shows the notes; blank text does not hide them.
            If Me.sEsasNotas.Trim.Length > 0 Then Me.recPosiNotas.Visible = True
        End Set
    End Property

    ''' <summary>tipo de la serie (sea informativa o no)</summary>
    ''' <remarks>Aprovecha para inicializar el tipo de datos del eje X</remarks>
    Public Property TipoDeSeries() As funDeclara.Tipo_Serie
        Get
            Return Me.nTipoSeries
        End Get
        Set(ByVal Value As funDeclara.Tipo_Serie)
            Me.nTipoSeries = Value
            ' Temporal series make the X axis temporal and take its format from the temporal
            ' treatment. Other types clear the format.
            If nTipoSeries = funDeclara.Tipo_Serie.Temporal Then
                Me.EjeX.SoyTemporal = True
                Me.EjeX.FormatoDatos = funTrasero.formatoFecha(Me.oTratamientoTemp)
            Else
                Me.EjeX.SoyTemporal = False
                Me.EjeX.FormatoDatos = ""
            End If
        End Set
    End Property

    ''' <summary>
    ''' texto que se adjuntara a las notas para encabezar el texto de las notas
    ''' </summary>
    Public Property TituloEnNotas() As String
        Get
            Return Me.sTituNotas
        End Get
        Set(ByVal value As String)
            Me.sTituNotas = value
        End Set
    End Property

    ''' <summary>
    ''' titulo del objeto que dibujo
    ''' </summary>
    Public Property TituloGrafico() As clsTexto
        Get
            Return Me._tituloGrafico
        End Get
        Set(ByVal value As clsTexto)
            Me._tituloGrafico = value
        End Set
    End Property

    ''' <summary>
    ''' activa y desactiva la presentacion del texto que hace de titulo de la grafica
    ''' </summary>
    Public Property MostrarTituloGrafico() As Boolean
        Get
            Return Me._tituloGrafico.Visible
        End Get
        Set(ByVal value As Boolean)
            Me._tituloGrafico.Visible = value
        End Set
    End Property

    ''' <summary>
    ''' objeto clsRepresentaSerie activo
    ''' </summary>
    <Xml.Serialization.XmlIgnore()> _
    Public Property serieActiva() As clsRepresentaSerie
        Get
            ' nSerieAct is one-based and 0 means no active series. This getter needs it to be at
            ' least 1.
            Return misSeries(nSerieAct - 1)
        End Get
        Set(ByVal Value As clsRepresentaSerie)
            ' A series not in the list gives IndexOf -1, so the index becomes 0 and no series is
            ' active.
            Dim nI As Integer = misSeries.IndexOf(Value)
            Me.NumeroSerieActiva = nI + 1
        End Set
    End Property

    ''' <summary>
    ''' indice de la serie activa
    ''' </summary>
    Public Property NumeroSerieActiva() As Integer
        Get
            Return nSerieAct
        End Get
        Set(ByVal Value As Integer)
            'todas a falso
            Dim unaSerie As clsRepresentaSerie
            ' All flags are cleared first, so at most one series is marked active.
            For Each unaSerie In misSeries
                unaSerie.Activa = False
            Next
            nSerieAct = Value
            If nSerieAct > 0 Then
                CType(misSeries(nSerieAct - 1), clsRepresentaSerie).Activa = True
            End If
        End Set
    End Property
#End Region

#Region " ----------------------------- declaración de la clase "

#Region " ------------- metodos constructores"

    Public Sub New()

        'el codigo que sigue es común para todos los metodos constructores
        'lo siguiente siempre es necesario
        Call iniciaClase()
    End Sub
    Public Sub New(ByVal _ID As Integer, ByVal _nombre As String, ByVal eseTipo As funDeclara.Tipo_Serie)
        MyClass.New()
        Me.numID = _ID
        Me.sNombre = _nombre
        ' Assigned straight to the field, so the X axis temporal flag and format are not set here
        ' as the TipoDeSeries property would set them.
        Me.nTipoSeries = eseTipo
    End Sub
    Public Sub New(ByVal _nombre As String, ByVal Temporal As funDeclara.ITratamientoTempo)
        MyClass.New()
        Me.sNombre = _nombre
        Me.ClaseTemporal = Temporal
        ' ClaseTemporal must be set first, because TipoDeSeries reads oTratamientoTemp to set the
        ' X axis date format.
        Me.TipoDeSeries = funDeclara.Tipo_Serie.Temporal
    End Sub

#End Region


    ''' <summary>clona la clase y devuelve un puntero al nuevo clon</summary>
    Public Function clonaClase() As clsGrafico
        Dim oNuevaClase As New clsGrafico
        oNuevaClase.copiaClase(Me)
        clonaClase = oNuevaClase
    End Function

    ''' <summary>copia a si misma una clase similar</summary>
    Public Sub copiaClase(ByVal oClaseOri As clsGrafico)
        Me.sNombre = oClaseOri.sNombre
        Me.numID = oClaseOri.numID
        ' The series type is copied before the series so that AddSerie's type check accepts the
        ' clones.
        Me.nTipoSeries = oClaseOri.nTipoSeries
        ' The picture box is shared, so a clone draws onto the same control as the original.
        Me.picMapa = oClaseOri.picMapa
        Me.nOrden = oClaseOri.nOrden
        Me.bHeCambiado = oClaseOri.bHeCambiado
        Me.bToyBorrao = oClaseOri.bToyBorrao
        Me.bVisible = oClaseOri.bVisible
        Me.miRectReal = oClaseOri.miRectReal
        Me.nAlto = oClaseOri.nAlto
        Me.nAncho = oClaseOri.nAncho

        Me._fechaInicio = oClaseOri._fechaInicio
        Me._fechaFinal = oClaseOri._fechaFinal
        Me.oTratamientoTemp = oClaseOri.oTratamientoTemp
        Me.numInter = oClaseOri.numInter
        Me._formatoFecha = oClaseOri._formatoFecha

        Me.misSeries = New ArrayList
        Dim UnaSerie As clsRepresentaSerie
        For Each UnaSerie In oClaseOri.misSeries
            ' AddSerie also renumbers IDE and widens this object's axes for each clone.
            Me.AddSerie(UnaSerie.clonaClase)
        Next
        Me.nSerieAct = oClaseOri.nSerieAct
        ' The title object is shared by reference and not cloned; a change made through one chart
        ' shows in both.
        Me._tituloGrafico = oClaseOri._tituloGrafico
        ' Axes are cloned after the series, so the copy ends with the original's ranges and not
        ' the ones widened by AddSerie.
        Me.oEjeX = oClaseOri.oEjeX.clonaClase
        Me.oEjeY = oClaseOri.oEjeY.clonaClase
        Me.oEjeY_2 = oClaseOri.oEjeY_2.clonaClase
        Me.marcoGrafica = oClaseOri.marcoGrafica
        Me.bordeSuperior = oClaseOri.bordeSuperior
        Me.bordeInferior = oClaseOri.bordeInferior
        Me.bordeIzquierdo = oClaseOri.bordeIzquierdo
        Me.bordeDerecho = oClaseOri.bordeDerecho
        Me.sEsasNotas = oClaseOri.sEsasNotas
        Me.sTituNotas = oClaseOri.sTituNotas
        Me.recPosiNotas = oClaseOri.recPosiNotas
    End Sub


    ''' <summary>
    ''' añade una serie a la gráfica
    ''' </summary>
    Public Function AddSerie(ByVal esaSerie As clsRepresentaSerie) As Boolean
        Dim exito As Boolean = False
        ' Only series whose data type matches TipoDeSeries are accepted. Otherwise the result is
        ' False and nothing changes.
        If Me.TipoDeSeries = esaSerie.SerieDatos.TipoSerie Then
            'le asigno el numero de orden como id
            esaSerie.IDE = misSeries.Count + 1
            misSeries.Add(esaSerie)
            ' Axis ranges only widen here.
            reValMaxMin(esaSerie)
            ' The first series added while none is active becomes the active one.
            If nSerieAct = 0 And Me.Count > 0 Then serieActiva = esaSerie
            exito = True
        End If
        AddSerie = exito
    End Function

    ''' <summary>
    ''' añade una serie a la gráfica
    ''' </summary>
    Public Function AddSerie(ByVal esaSerie As clsSerieDatos, ByVal eseTipo As funDeclara.Tipo_Representacion, ByVal miColor As Color, ByVal nGrosor As Byte, ByVal bVisible As Boolean, Optional ByVal numEjeY As Byte = 1) As Boolean

        Dim UnaRepre As New clsRepresentaSerie(esaSerie, eseTipo, miColor, nGrosor, bVisible)
        'decidimos el eje respecto al cual va a pintarse
        UnaRepre.EjeVertical = If(numEjeY = 2, 2, 1)
        AddSerie = AddSerie(UnaRepre)
    End Function

    ''' <summary>
    ''' remueve una serie de la gráfica
    ''' </summary>
    Public Function Remove(ByVal esaSerie As clsRepresentaSerie) As Boolean


        Try
            If misSeries.Count > 0 And Not esaSerie Is Nothing Then
                misSeries.Remove(esaSerie)
                ' reValMaxMin only widens the ranges, so after a removal they are rebuilt from the
                ' remaining series.
                reValMaxMinTotal()
                Return True
            End If
        Catch ex As Exception

        End Try
        Remove = False

    End Function
    ''' <summary>
    ''' remueve una serie de la gráfica
    ''' </summary>
    Public Function Remove(ByVal Index As Integer) As Boolean

        Try
            If misSeries.Count > 0 AndAlso 0 <= Index And Index < misSeries.Count Then
                misSeries.RemoveAt(Index)
                reValMaxMinTotal()

                Return True
            End If

        Catch ex As Exception

        End Try
        Remove = False

    End Function
    ''' <summary>
    ''' borra todas las series de la gráfica
    ''' </summary>
    Public Function RemoveAll() As Boolean

        Try
            misSeries.Clear()
            nSerieAct = 0
            ' With no series left, the axes stay at the reset values: minimum Single.MaxValue and
            ' maximum Single.MinValue.
            reValMaxMinTotal() ' mira los valores maximos y minimos de las series
            Return True

        Catch ex As Exception
            Return False
        End Try

    End Function

    ''' <summary>
    ''' cambia la capa de la serie de posición
    ''' </summary>
    Public Function cambiaCapa(ByVal nOri As Integer, ByVal nDes As Integer) As Boolean

        ' Moves the series at zero-based position nOri to nDes and shifts every series in between
        ' by one place. Example: A B C D with nOri 0 and nDes 2 becomes B C A D. Every moved
        ' series is replaced by a clone, so references held elsewhere no longer match list
        ' entries.
        Dim miClon As clsRepresentaSerie = CType(misSeries(nOri), clsRepresentaSerie).clonaClase
        Dim i As Integer, otraSerie As clsRepresentaSerie

        If nDes > nOri Then
            For i = nOri To nDes - 1
                otraSerie = CType(misSeries(i + 1), clsRepresentaSerie).clonaClase
                misSeries(i) = otraSerie
            Next
        Else
            For i = nOri To nDes + 1 Step -1
                otraSerie = CType(misSeries(i - 1), clsRepresentaSerie).clonaClase
                misSeries(i) = otraSerie
            Next
        End If

        misSeries(nDes) = miClon
        ' IDE must follow the new order of the list.
        reNumeraIDE()
        Return True

    End Function

#Region " ----------------------------- interfase IDibuja"
    'borra el contenido de la grafica
    Public Sub borraLienzo()

        'creo el lienzo
        Dim Lienzo As New System.Drawing.Bitmap(Me.Lienzo.Width, Me.Lienzo.Height)

        Dim G As Graphics = funGDI.preparaLienzo(Lienzo, False)

        'borro el contenido del lienzo
        G.Clear(Me.Lienzo.BackColor) 'color por defecto

        'y nunca más se supo... 
        funGDI.cierraLienzo(Me.Lienzo, Lienzo, False)

    End Sub

    ''' <summary>dibuja el grafico en el contexto que lo llama</summary>
    ''' <param name="G">contexto que recibe el control</param>
    Public Function dibuja(ByVal G As System.Drawing.Graphics, ByVal nAncho As Single, ByVal nAlto As Single) As System.Drawing.RectangleF Implements funGene.funDeclara.IDibujable.dibuja
        Try
            Dim miRectReal As Rectangle = New Rectangle(0, 0, Me.Lienzo.Width, Me.Lienzo.Height)
            Dim miAreaDibu As RectangleF = ajustaAreaLienzo(CType(miRectReal, RectangleF), New RectangleF(0, 0, nAncho, nAlto), 10)

            G.Clear(Me.Lienzo.BackColor)
            Call dibujarClase(G, miAreaDibu, True, Color.PaleGreen.ToArgb, 1)

            ' Returns the area used for the series. On any failure the result is the empty
            ' rectangle, with all fields zero.
            Return miAreaDibu

        Catch ex As Exception : End Try
        Return Nothing
    End Function


    ''' <summary>
    ''' dibuja la gráfic a volcándola al tubo de salida
    ''' </summary>
    Public Function dibuja( _
Optional ByVal bRedibuja As Boolean = True, Optional ByVal bCalidad As Boolean = False) As Boolean

        'creo el lienzo
        Dim Lienzo As New System.Drawing.Bitmap(Me.Lienzo.Width, Me.Lienzo.Height)

        'creo el objeto dibujo
        Dim G As Graphics = funGDI.preparaLienzo(Lienzo, bCalidad)

        'borro el contenido del lienzo
        G.Clear(Me.Lienzo.BackColor) 'color por defecto

        'dibujo la grafica en si:
        Dim miAreaDibu As RectangleF = New RectangleF(0, 0, Me.Lienzo.Width, Me.Lienzo.Height)
        ' The whole picture box is used as the drawing area.
        Call dibujarClase(G, miAreaDibu, bRedibuja, Color.PaleGreen.ToArgb, 0)

        'y nunca más se supo... 
        funGDI.cierraLienzo(Me.Lienzo, Lienzo, True)

        ' Always returns True.
        dibuja = True

    End Function

#Region "---------------- dibuja series"
    ''' <summary>
    ''' Floor used in place of zero or negative values on logarithmic scales.
    ''' </summary>
    Const nPrecision As Single = 0.001
    Private Sub dibujaSerieBarras(ByVal G As Graphics, ByVal miAreaDibu As RectangleF, _
ByVal miSerie As clsRepresentaSerie, ByVal Offset As Integer, ByVal bDobleDir As Boolean, _
ByVal nMax As Single, ByVal nMin As Single, ByVal bEscaLog As Boolean)

        'pinta en una grafica las series que se hayan indicado

        'no permite pintar barras si la escala horizontal es logarítmica
        If Me.oEjeX.EscalaLogaritmica Then
            dibujaSerieLineas(G, miAreaDibu, miSerie, nMax, nMin, bEscaLog)
            Exit Sub
        End If

        Dim miPe As New Pen(miSerie.miColor, 1), i As Integer
        Dim x As Single ' coordenadas temporales
        Dim y As Single, miBro As Brush = New SolidBrush(miSerie.miColor)
        Dim bError As Boolean = False
        Dim l As Single, eje2 As Single, ancho2 As Single, ancho As Integer, alto As Single, puntoX As Single, puntoY As Single, yBase As Single
        Dim miRectangulo As RectangleF

        ' A series with fewer than two data points draws no bars.
        If miSerie.SerieDatos.NumeroDatos < 2 Then
            miPe.Dispose()
            miBro.Dispose()
            Exit Sub
        End If

        Dim miLista As Integer
        Dim objetoSerieDatos() As Single = New Single(0) {}
        Dim ordenadasSerie() As Single = New Single(0) {}
        miLista = miSerie.SerieDatos.obtenerDatosVector(objetoSerieDatos, ordenadasSerie)

        'dejo el valor axuliar con la longitud de la escala
        eje2 = oEjeX.ValorMaxAux - oEjeX.ValorMinAux

        'el ancho lo hago en función de los datos
        '(CUANTAS VECES CABE EL GROSOR DE LA BARRA EN EL EJE DE PINTADO?)

        'si es temporal, el tratamiento temporal es importante
        If TypeOf miSerie.SerieDatos Is clsSerieDatosTempo Then

            With CType(miSerie.SerieDatos, clsSerieDatosTempo)
                ' For monthly or annual temporal series the span is divided by 30 or 365 before
                ' the slot width is worked out, giving fewer and wider slots.
                Select Case .TratamientoTemporal
                    Case funDeclara.Tratamiento_Temporal.mensual
                        eje2 = eje2 / 30
                    Case funDeclara.Tratamiento_Temporal.anual
                        eje2 = eje2 / 365
                End Select
            End With

        End If

        'anchura total (la pasamos a eje X:
        ancho2 = miAreaDibu.Width / eje2 * 0.9

        'cuantos pixels de ancho va a tener cada barra
        ancho = fMax(2, fMin(miSerie.Grosor, ancho2))

        'calculo el eje 

        If bDobleDir Then
            eje2 = fMax(0, nMin)
            ' el eje Y en base a ese eje2
            yBase = Int(-miAreaDibu.Height / (nMax - nMin) * (eje2 - nMin) + miAreaDibu.Bottom)
        Else
            yBase = miAreaDibu.Bottom
        End If

        For i = 1 To miLista

            ' -9999 or NaN in either coordinate marks a missing value, and the point is skipped.
            ' Data run from index 1 to the count returned by obtenerDatosVector.
            If Not (ordenadasSerie(i) = VALOR_NULO Or objetoSerieDatos(i) = VALOR_NULO _
             Or IsNaN(ordenadasSerie(i)) Or IsNaN(objetoSerieDatos(i))) Then

                'calculo el ancho de la barra (dato temporal X)
                'lo calculo en función del ancho total del área de dibujo
                x = objetoSerieDatos(i)
                '
                If InterAbierto(oEjeX.ValorMinAux, x, oEjeX.ValorMaxAux) Then
                    'que esté dentro del area valida 
                    bError = False
                    Try

                        'calculo el punto medio de la siguiente barra:
                        eje2 = x
                        ' CInt rounds to whole pixels. A zero axis span makes the single-precision
                        ' division give infinity or NaN, and CInt then throws; bError catches this
                        ' and the point is skipped.
                        puntoX = CInt(miAreaDibu.Width / (oEjeX.ValorMaxAux - oEjeX.ValorMinAux) * (eje2 - oEjeX.ValorMinAux) + miAreaDibu.Left)

                        'calculo el valor vertical:
                        If bEscaLog Then
                            ' Values at or below nPrecision (0.001) are raised to it so Log10
                            ' stays defined. Log10(0.001) = -3, so such values sit at the floor of
                            ' the logarithmic scale.
                            eje2 = If(ordenadasSerie(i) > nPrecision, ordenadasSerie(i), nPrecision)
                            puntoY = CInt(-miAreaDibu.Height / (Math.Log10(nMax) - Math.Log10(nMin)) * (Math.Log10(eje2) - Math.Log10(nMin)) + miAreaDibu.Bottom)
                        Else
                            eje2 = ordenadasSerie(i)
                            puntoY = CInt(-miAreaDibu.Height / (nMax - nMin) * (eje2 - nMin) + miAreaDibu.Bottom)
                        End If
                    Catch err As Exception
                        bError = True
                    End Try

                    If Not bError Then

                        'pinto solo si el valor es mas pequeño que el area de dibujo
                        If puntoY < miAreaDibu.Bottom Then

                            eje2 = yBase
                            y = fMax(puntoY, miAreaDibu.Top)

                            'tomamos la coordenada y del area que falta por dibujar (de ahi el signo menos)
                            'la comparamos con el eje de valor cero:
                            l = puntoX - ancho * numSeriesBar / 2 + (Offset - 1) * ancho

                            'la base del rectangulo es el eje Y de el valor 0 (o el minimo)
                            'la altura del rectangulo:
                            alto = Math.Abs(eje2 - y)

                            'necesitamos que lo haga hacia arriba...
                            y = fMin(eje2, y)
                            ' Clips a bar that reaches above the area. The overhang y - Top is
                            ' negative, so adding it shortens the height by the same amount before
                            ' y is moved to Top.
                            If y < miAreaDibu.Top Then
                                alto = alto + y - miAreaDibu.Top
                                y = miAreaDibu.Top
                            End If
                            ' Bars of zero height after clipping are not drawn.
                            If alto > 0 Then

                                miRectangulo = New RectangleF(l, y, ancho, alto)

                                G.FillRectangle(miBro, miRectangulo)


                            End If

                        End If

                    End If
                End If
            End If

        Next i

        miPe.Dispose()
        miBro.Dispose()

    End Sub

    Private Sub dibujaSerieLineas(ByVal G As Graphics, ByVal miAreaDibu As RectangleF, _
ByVal miSerie As clsRepresentaSerie, ByVal nMax As Single, ByVal nMin As Single, ByVal bEscaLog As Boolean)

        'pinta en una grafica las series que se hayan indicado
        Dim miPe As New Pen(miSerie.miColor, miSerie.Grosor), i As Integer, x As Single, y As Single
        Dim bError As Boolean = False
        Dim puntoX As Single, puntoY As Single, miListaPuntos As ArrayList, bCortaAnterior As Boolean, bPrimera As Boolean
        Dim valor As Single
        Dim ultimoX As Single
        Dim ultimoY As Single

        Dim miLista As Integer
        Dim objetoSerieDatos() As Single = New Single(0) {}
        Dim ordenadasSerie() As Single = New Single(0) {}
        miLista = miSerie.SerieDatos.obtenerDatosVector(objetoSerieDatos, ordenadasSerie)
        bCortaAnterior = False
        bPrimera = False
        ultimoX = 0
        ultimoY = 0
        For i = 1 To miLista
            ' A missing value (-9999 or NaN), or an x of zero or less on a logarithmic X axis,
            ' breaks the line. The next valid point starts a new stretch instead of joining the
            ' last one.
            If ordenadasSerie(i) = VALOR_NULO Or objetoSerieDatos(i) = VALOR_NULO Or IsNaN(ordenadasSerie(i)) Or IsNaN(objetoSerieDatos(i)) Or (oEjeX.EscalaLogaritmica And objetoSerieDatos(i) <= 0) Then
                bPrimera = False
            Else

                bError = False

                Try
                    If TipoDeSeries = funDeclara.Tipo_Serie.Temporal Then
                        valor = objetoSerieDatos(i)
                    Else
                        valor = objetoSerieDatos(i)
                    End If

                    If oEjeX.EscalaLogaritmica Then
                        ' SI LA ESCALA ES LOGARITMICA EL VALOR MINIMO ES DISTITO DE CERO
                        x = If(valor > nPrecision, valor, nPrecision)
                        ' calculamos el x del grafico
                        puntoX = CInt(miAreaDibu.Width / (Math.Log10(oEjeX.ValorMaxAux) - Math.Log10(oEjeX.ValorMinAux)) * (Math.Log10(x) - Math.Log10(oEjeX.ValorMinAux)) + miAreaDibu.Left)
                    Else
                        x = valor
                        ' sino es temporal 
                        puntoX = CInt(miAreaDibu.Width / (oEjeX.ValorMaxAux - oEjeX.ValorMinAux) * (x - oEjeX.ValorMinAux) + miAreaDibu.Left)
                    End If

                    If bEscaLog Then
                        ' SI LA ESCALA ES LOGARITMICA EL VALOR MINIMO ES DISTITO DE CERO
                        y = If(ordenadasSerie(i) > nPrecision, ordenadasSerie(i), nPrecision)
                        puntoY = CInt(-miAreaDibu.Height / (Math.Log10(nMax) - Math.Log10(nMin)) * (Math.Log10(y) - Math.Log10(nMin)) + miAreaDibu.Bottom)
                    Else
                        y = ordenadasSerie(i)
                        puntoY = CInt(-miAreaDibu.Height / (nMax - nMin) * (y - nMin) + miAreaDibu.Bottom)
                    End If

                Catch ex As Exception
                    bError = True
                    bPrimera = False
                End Try

                'las divergencias maximas admitidas son las pixelares (sin decimales)

                If (Not bError) Then
                    ' Points that round to the same pixel as the previous one are skipped. ultimoX
                    ' and ultimoY start at 0.
                    If ultimoX <> puntoX Or ultimoY <> puntoY Then 'la diferencia debe de ser inapreciable
                        ' Each segment is clipped against the drawing area, and bCortaAnterior
                        ' records whether the previous point was inside. Both inside: plain line.
                        ' Previous outside and current inside: line from the crossing point to the
                        ' current point. Previous inside and current outside: line from the
                        ' previous point to the crossing. Both outside: drawn only when the
                        ' segment enters and leaves the area, giving two crossings.
                        If InterCerrado(miAreaDibu.Left, puntoX, miAreaDibu.Right) And InterCerrado(miAreaDibu.Top, puntoY, miAreaDibu.Bottom) Then
                            If bPrimera Then
                                If Not bCortaAnterior Then

                                    miListaPuntos = puntoCruce(ultimoX, ultimoY, puntoX, puntoY, miAreaDibu)
                                    If miListaPuntos.Count > 0 Then
                                        x = CType(miListaPuntos(0), clsPunto).X
                                        y = CType(miListaPuntos(0), clsPunto).Y
                                        'no es un punto
                                        G.DrawLine(miPe, x, y, puntoX, puntoY)
                                    End If
                                Else
                                    G.DrawLine(miPe, ultimoX, ultimoY, puntoX, puntoY)
                                End If
                            End If
                            bCortaAnterior = True
                        Else
                            If bPrimera Then

                                'un extremo est i otro no:
                                miListaPuntos = puntoCruce(ultimoX, ultimoY, puntoX, puntoY, miAreaDibu)
                                If Not bCortaAnterior Then
                                    If miListaPuntos.Count = 2 Then
                                        ' se cortan dos veces el rectangulo !! lo pinto:
                                        G.DrawLine(miPe, CType(miListaPuntos(0), clsPunto), CType(miListaPuntos(1), clsPunto))
                                    End If
                                Else
                                    If miListaPuntos.Count = 1 Then
                                        x = CType(miListaPuntos(0), clsPunto).X
                                        y = CType(miListaPuntos(0), clsPunto).Y
                                        G.DrawLine(miPe, ultimoX, ultimoY, x, y)
                                    End If
                                End If
                                bCortaAnterior = False
                            End If
                        End If

                        ultimoX = puntoX
                        ultimoY = puntoY

                        If Not bPrimera Then
                            bPrimera = True
                        End If

                    End If

                End If
            End If
        Next i

        miPe.Dispose()

    End Sub

    'para los puntos de las series
    Private Sub dibujaSeriePuntos(ByVal G As Graphics, ByVal miAreaDibu As RectangleF, _
ByVal miSerie As clsRepresentaSerie, ByVal nMax As Single, ByVal nMin As Single, ByVal bEscaLog As Boolean)

        'pinta en una grafica las series que se hayan indicado


        Dim i As Integer, x As Single, y As Single, miBros As Brush = Nothing
        Dim bError As Boolean = False, unaRepre As funGDI.funDeclara.RepresentaPunto, miPe As Pen
        Dim puntoX As Single, puntoY As Single, valor As Single

        Dim ultimoX As Single
        Dim ultimoY As Single

        Dim miLista As Integer
        Dim objetoSerieDatos() As Single = New Single(0) {}
        Dim ordenadasSerie() As Single = New Single(0) {}
        miLista = miSerie.SerieDatos.obtenerDatosVector(objetoSerieDatos, ordenadasSerie)
        ultimoX = 0
        ultimoY = 0
        For i = 1 To miLista

            If Not (ordenadasSerie(i) = VALOR_NULO Or objetoSerieDatos(i) = VALOR_NULO Or IsNaN(ordenadasSerie(i)) Or IsNaN(objetoSerieDatos(i))) Then
                'filtro los puntos sin valor temporal (los FFC) y los que tienen valor 0
                If oEjeX.EscalaLogaritmica Then
                    ' On a logarithmic X axis, points with x of zero or less are left out.
                    If objetoSerieDatos(i) > 0 Then
                        bError = False
                        Try
                            valor = objetoSerieDatos(i)
                            ' SI LA ESCALA ES LOGARITMICA EL VALOR MINIMO ES DISTITO DE CERO
                            x = If(valor > nPrecision, valor, nPrecision)
                            ' calculamos el x del grafico
                            puntoX = CInt(miAreaDibu.Width / (Math.Log10(oEjeX.ValorMaxAux) - Math.Log10(oEjeX.ValorMinAux)) * (Math.Log10(x) - Math.Log10(oEjeX.ValorMinAux)) + miAreaDibu.Left)
                            If bEscaLog Then
                                y = If(ordenadasSerie(i) > nPrecision, ordenadasSerie(i), nPrecision)
                                puntoY = CInt(-miAreaDibu.Height / (Math.Log10(nMax) - Math.Log10(nMin)) * (Math.Log10(y) - Math.Log10(nMin)) + miAreaDibu.Bottom)
                            Else 'si es de valor real
                                y = ordenadasSerie(i)
                                puntoY = CInt(-miAreaDibu.Height / (nMax - nMin) * (y - nMin) + miAreaDibu.Bottom)
                            End If
                        Catch ex As Exception
                            bError = True
                        End Try
                        'las divergencias maximas admitidas son las pixelares (sin decimales)
                        If (Not bError) Then
                            ' Only drawn points move ultimoX and ultimoY, so a point is skipped
                            ' when it lands on the same pixel as the last drawn point.
                            If ultimoX <> puntoX Or ultimoY <> puntoY Then 'la diferencia debe de ser inapreciable
                                If InterCerrado(miAreaDibu.Left, puntoX, miAreaDibu.Right) And InterCerrado(miAreaDibu.Top, puntoY, miAreaDibu.Bottom) Then
                                    ' Each point takes its own style from TiposDeRepresentacion at
                                    ' the same index. A Color.Empty fill means only the outline is
                                    ' drawn. The pen and brush are created and disposed for every
                                    ' point.
                                    unaRepre = miSerie.TiposDeRepresentacion(i)
                                    miPe = New Pen(unaRepre.Contorno, 1)
                                    If unaRepre.Relleno = Color.Empty Then
                                        miBros = Nothing
                                    Else
                                        miBros = New SolidBrush(unaRepre.Relleno)
                                    End If
                                    Call pintaPunto(G, puntoX, puntoY, miPe, miBros, unaRepre.Tipo, unaRepre.Tam)
                                    miPe.Dispose()
                                    If Not miBros Is Nothing Then miBros.Dispose()
                                    ' almaceno lo posiciones:
                                    ultimoX = puntoX
                                    ultimoY = puntoY
                                End If
                            End If
                        End If
                    End If
                Else 'no es escala logaritmica

                    ' para que no pinte las series vacias
                    bError = False
                    Try
                        valor = objetoSerieDatos(i)

                        puntoX = CInt(miAreaDibu.Width / (oEjeX.ValorMaxAux - oEjeX.ValorMinAux) * (valor - oEjeX.ValorMinAux) + miAreaDibu.Left)

                        If bEscaLog Then
                            y = If(ordenadasSerie(i) > nPrecision, ordenadasSerie(i), nPrecision)
                            puntoY = CInt(-miAreaDibu.Height / (Math.Log10(nMax) - Math.Log10(nMin)) * (Math.Log10(y) - Math.Log10(nMin)) + miAreaDibu.Bottom)
                        Else 'si es de valor real
                            y = ordenadasSerie(i)
                            puntoY = CInt(-miAreaDibu.Height / (nMax - nMin) * (y - nMin) + miAreaDibu.Bottom)
                        End If
                    Catch ex As Exception
                        bError = True
                    End Try
                    'las divergencias maximas admitidas son las pixelares (sin decimales)
                    If (Not bError) Then
                        If ultimoX <> puntoX Or ultimoY <> puntoY Then 'la diferencia debe de ser inapreciable
                            If InterCerrado(miAreaDibu.Left, puntoX, miAreaDibu.Right) And InterCerrado(miAreaDibu.Top, puntoY, miAreaDibu.Bottom) Then
                                unaRepre = miSerie.TiposDeRepresentacion(i)
                                miPe = New Pen(unaRepre.Contorno, 1)
                                If unaRepre.Relleno = Color.Empty Then
                                    miBros = Nothing
                                Else
                                    miBros = New SolidBrush(unaRepre.Relleno)
                                End If
                                Call pintaPunto(G, puntoX, puntoY, miPe, miBros, unaRepre.Tipo, unaRepre.Tam)
                                miPe.Dispose()
                                If Not miBros Is Nothing Then miBros.Dispose()
                                ' almaceno lo posiciones:
                                ultimoX = puntoX
                                ultimoY = puntoY
                            End If
                        End If
                    End If

                End If
            End If

        Next i

    End Sub

    'para los rótulos de la serie
    Private Sub dibujaSerieRotulos(ByVal G As Graphics, ByVal miAreaDibu As RectangleF, _
ByVal miSerie As clsRepresentaSerie, ByVal nMax As Single, ByVal nMin As Single, ByVal bEscaLog As Boolean)

        'pinta en una grafica las series que se hayan indicado
        Dim i As Integer, valor As Single, x As Single, y As Single
        Dim puntoX As Single, puntoY As Single
        Dim ultimoX As Single, ultimoY As Single
        Dim miLista As Integer
        Dim objetoSerieDatos() As Single = New Single(0) {}
        Dim ordenadasSerie() As Single = New Single(0) {}

        miLista = miSerie.SerieDatos.obtenerDatosVector(objetoSerieDatos, ordenadasSerie)

        ultimoX = 0
        ultimoY = 0
        For i = 1 To miLista

            If Not (ordenadasSerie(i) = VALOR_NULO Or objetoSerieDatos(i) = VALOR_NULO Or IsNaN(ordenadasSerie(i)) Or IsNaN(objetoSerieDatos(i))) Then
                'filtro los puntos sin valor temporal (los FFC)

                If Not (oEjeX.EscalaLogaritmica And objetoSerieDatos(i) <= 0) Then
                    valor = objetoSerieDatos(i)
                    If oEjeX.EscalaLogaritmica Then
                        ' SI LA ESCALA ES LOGARITMICA EL VALOR MINIMO ES DISTITO DE CERO
                        x = If(valor > nPrecision, valor, nPrecision)
                        ' calculamos el x del grafico
                        puntoX = CInt(miAreaDibu.Width / (Math.Log10(oEjeX.ValorMaxAux) - Math.Log10(oEjeX.ValorMinAux)) * (Math.Log10(x) - Math.Log10(oEjeX.ValorMinAux)) + miAreaDibu.Left)
                    Else 'es valor real

                        x = valor
                        puntoX = CInt(miAreaDibu.Width / (oEjeX.ValorMaxAux - oEjeX.ValorMinAux) * (x - oEjeX.ValorMinAux) + miAreaDibu.Left)
                    End If

                    If bEscaLog Then
                        ' SI LA ESCALA ES LOGARITMICA EL VALOR MINIMO ES DISTITO DE CERO
                        y = If(ordenadasSerie(i) > nPrecision, ordenadasSerie(i), nPrecision)
                        puntoY = CInt(-miAreaDibu.Height / (Math.Log10(nMax) - Math.Log10(nMin)) * (Math.Log10(y) - Math.Log10(nMin)) + miAreaDibu.Bottom)
                    Else 'no es logaritmico

                        y = ordenadasSerie(i)
                        puntoY = CInt(-miAreaDibu.Height / (nMax - nMin) * (y - nMin) + miAreaDibu.Bottom)
                    End If

                    'las divergencias maximas admitidas son las pixelares (sin decimales)
                    If ultimoX <> puntoX Or ultimoY <> puntoY Then 'la diferencia debe de ser inapreciable
                        If InterCerrado(miAreaDibu.Left, puntoX, miAreaDibu.Right) And InterCerrado(miAreaDibu.Top, puntoY, miAreaDibu.Bottom) Then
                            ' Empty labels are skipped and do not become the last drawn position.
                            ' rotuTexto is a single shared text object, so its Texto is
                            ' overwritten for each label and keeps the last one written.
                            Dim miTexto As String = miSerie.aRotulos(i)
                            If miTexto <> "" Then
                                miSerie.rotuTexto.Texto = miTexto
                                miSerie.rotuTexto.escribeMe(G, puntoX, puntoY)
                                ' almaceno lo posiciones:
                                ultimoX = puntoX
                                ultimoY = puntoY
                            End If
                        End If
                    End If
                End If


            End If

        Next i

    End Sub

#End Region


#Region "------- seccion para exportar la imagen del grafico a un fichero"

    ''' <summary>
    ''' genera una imagen del grafico. 
    ''' </summary>
    Public Function generaImagen(ByVal bReDibuja As Boolean, ByVal nPintaEscala As Byte) As System.Drawing.Image Implements funGene.funDeclara.IDibujable.generaImagen

        Dim unaGrafica As New System.Windows.Forms.PictureBox, mIm As Bitmap

        If bReDibuja Then Me.dibuja()

        ' The returned image is a copy of the picture box image, so later redraws do not change
        ' it.
        mIm = New Bitmap(picMapa.Image)
        unaGrafica.Image = mIm

        Return unaGrafica.Image

    End Function


    ''' <summary>
    ''' genera un fichero con el gráfico acutal
    ''' </summary>
    Public Function graficoExportar() As Boolean
        Call dibuja()
        Return grabaMap2BMP(Me, 0)
    End Function

#End Region

#End Region

    ''' <summary>
    ''' mira si el grafico dispone de datos que dibujar
    ''' </summary>
    Public Function HayDatos() As Boolean

        Dim unaSerie As clsRepresentaSerie

        HayDatos = False

        'busca entre todas las respresentaciones de las series si hay datos decentes
        For Each unaSerie In misSeries
            ' A chart has data only when some series has more than five good values: five is not
            ' enough, six is.
            If unaSerie.SerieDatos.NumeroDatosBuenos > 5 Then
                HayDatos = True
                Exit Function
            End If
        Next

    End Function
    ''' <summary>
    ''' renumera los ID de las series para que su secuencia sea impecable
    ''' </summary>
    Public Sub reNumeraIDE()

        Dim unaSerie As clsRepresentaSerie, c As Integer = 0
        For Each unaSerie In misSeries
            c += 1
            unaSerie.IDE = c
        Next

    End Sub

    Public Sub reValMaxMin(ByVal esaSerie As clsRepresentaSerie)
        ' A series with no good values leaves the ranges untouched. The ranges only ever widen
        ' here.
        If esaSerie.SerieDatos.NumeroDatosBuenos > 0 Then
            oEjeX.ValorMax = fMax(oEjeX.ValorMax, esaSerie.X_DatoMax)
            oEjeX.ValorMin = fMin(oEjeX.ValorMin, esaSerie.X_DatoMin)
            ' EjeVertical 1 uses the first vertical axis; any other value uses the second.
            If esaSerie.EjeVertical = TipoEje.Eje1 Then
                oEjeY.ValorMax = fMax(oEjeY.ValorMax, esaSerie.Y_DatoMax)
                oEjeY.ValorMin = fMin(oEjeY.ValorMin, esaSerie.Y_DatoMin)
            Else
                oEjeY_2.ValorMax = fMax(oEjeY_2.ValorMax, esaSerie.Y_DatoMax)
                oEjeY_2.ValorMin = fMin(oEjeY_2.ValorMin, esaSerie.Y_DatoMin)
            End If
        End If
    End Sub
    Public Sub reValMaxMinTotal(Optional ByVal bTodas As Boolean = True)

        'mira los valores maximos y minimos de las series
        Dim unaSerie As clsRepresentaSerie
        'borro los valroes del eje
        oEjeX.ValorMin = Single.MaxValue : oEjeX.ValorMax = Single.MinValue
        oEjeY.ValorMin = Single.MaxValue : oEjeY.ValorMax = Single.MinValue : oEjeY_2.ValorMin = Single.MaxValue : oEjeY_2.ValorMax = Single.MinValue


        For Each unaSerie In misSeries
            'sólo si está está activa:
            If bTodas Or unaSerie.Visible Then
                Call reValMaxMin(unaSerie)
            End If
        Next unaSerie
    End Sub
    ''' <summary>
    ''' genera el punto X Y en base a la posición del ratón
    '''  devuelve el punto en formato cadena
    ''' </summary>
    Public Function punto2Texto(ByVal e As System.Windows.Forms.MouseEventArgs) As String

        Dim nuValor As Single, miTexto As String = ""
        ' Text is produced only when bHayDatos is set, the area covers more than 100 square pixels
        ' (10 by 10 fails, 11 by 10 passes), and the mouse is inside the area, edges included.
        ' Otherwise the result is an empty string.
        If bHayDatos And miAreaDibu.Width * miAreaDibu.Height > 100 AndAlso InterCerrado(miAreaDibu.Left, e.X, miAreaDibu.Right) AndAlso InterCerrado(miAreaDibu.Top, e.Y, miAreaDibu.Bottom) Then
            nuValor = Me.EjeX.Valor(e.X)
            miTexto = Me.EjeX.Valor2String(nuValor)

            nuValor = Me.EjeY.Valor(e.Y)
            miTexto = miTexto & " - " & Me.EjeY.Valor2String(nuValor)

        End If
        punto2Texto = miTexto
    End Function

    ''' <summary>
    ''' genera el punto X "formateado" en cadena en base a la posición del ratón
    ''' </summary>
    Public Function puntoX2Texto(ByVal e As System.Windows.Forms.MouseEventArgs) As String

        Dim nuValor As Single, miTexto As String = ""
        ' Same conditions as punto2Texto; outside them the result is an empty string.
        If bHayDatos And miAreaDibu.Width * miAreaDibu.Height > 100 AndAlso InterCerrado(miAreaDibu.Left, e.X, miAreaDibu.Right) AndAlso InterCerrado(miAreaDibu.Top, e.Y, miAreaDibu.Bottom) Then
            nuValor = Me.EjeX.Valor(e.X)
            miTexto = Me.EjeX.Valor2String(nuValor)
        End If
        puntoX2Texto = miTexto
    End Function

    ''' <summary>
    ''' genera el punto Y "formateado" en cadena en base a la posición del ratón
    ''' </summary>
    Public Function puntoY2Texto(ByVal e As System.Windows.Forms.MouseEventArgs) As String

        Dim nuValor As Single, miTexto As String = ""
        ' Same conditions as punto2Texto; outside them the result is an empty string.
        If bHayDatos And miAreaDibu.Width * miAreaDibu.Height > 100 AndAlso InterCerrado(miAreaDibu.Left, e.X, miAreaDibu.Right) AndAlso InterCerrado(miAreaDibu.Top, e.Y, miAreaDibu.Bottom) Then
            nuValor = Me.EjeY.Valor(e.Y)
            miTexto = Me.EjeY.Valor2String(nuValor)
        End If
        puntoY2Texto = miTexto
    End Function


#End Region

End Class
