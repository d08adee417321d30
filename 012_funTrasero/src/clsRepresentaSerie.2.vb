' Holds how one data series is drawn on a chart: line colour and width, representation type,
' vertical axis, visibility and edit flags, plus optional per-point symbols. Every constructor
' runs iniciaClase first, so each instance starts with a random colour and single-entry symbol
' arrays before any arguments overwrite fields. The X_ and Y_ range properties read limits from
' the wrapped clsSerieDatos, choosing the cast by its TipoSerie. TiposDeRepresentacion combines
' the arrays aColorPunto, aColor and aRepre into the symbol for one point. clonaClase and
' copiaClase duplicate the settings.
Imports System.Drawing
Imports System.Xml.Serialization
Imports funGDI.funDeclara
Imports funGene

Public Class clsRepresentaSerie

#Region "Atributos"
    Private numID As Integer
    Private miSerie As clsSerieDatos
    Private tipoRepre As funTrasero.funDeclara.Tipo_Representacion
    Private colorLin As Drawing.Color
    Private anchoLin As Byte
    Private tipoReprePunto As funGDI.funDeclara.Tipo_Dibujo_Punto
    Private numEje As Byte
    Private bHayCambios As Boolean
    Private bEnEdicion As Boolean
    ''' <summary>
    ''' When True, aColorPunto maps each point position to an index into aColor or aRepre. When
    ''' False, every point built by TiposDeRepresentacion uses colorLin.
    ''' </summary>
    Public bMultiSimbol As Boolean
    Public aColor() As Drawing.Color
    Public aRepre() As funGDI.funDeclara.RepresentaPunto
    Public aColorPunto() As Integer
    Private bActiva As Boolean
    Private _Tag As Object
    Private bVisible As Boolean
#End Region

#Region "Constructor"
    Public Sub New()
        Call iniciaClase()
    End Sub
    Public Sub New(ByVal _esaSerie As clsSerieDatos)
        Call Me.New()
        miSerie = _esaSerie
    End Sub
    ''' <summary>
    ''' Only the scalar fields take the arguments. aColor(0) and aRepre(0).Contorno keep the random
    ''' colour chosen by iniciaClase, and aRepre(0).Tam stays 1 whatever _ancho is.
    ''' </summary>
    Public Sub New(ByVal _esaSerie As clsSerieDatos, ByVal _tipo As funTrasero.funDeclara.Tipo_Representacion, _
                   ByVal _color As Drawing.Color, Optional ByVal _ancho As Byte = 1, _
                   Optional ByVal _visible As Boolean = True)
        Call Me.New()
        miSerie = _esaSerie
        tipoRepre = _tipo
        colorLin = _color
        anchoLin = _ancho
        bVisible = _visible
    End Sub
#End Region

#Region "Propiedades"
    Public Property Grosor() As Byte
        Get
            Return anchoLin
        End Get
        Set(ByVal value As Byte)
            anchoLin = value
        End Set
    End Property

    ''' <summary>
    ''' XmlIgnore keeps the change flag out of XmlSerializer output. A deserialized instance
    ''' therefore starts with it False, as set by iniciaClase through the parameterless constructor.
    ''' </summary>
    <XmlIgnore()> _
    Public Property HayCambios() As Boolean
        Get
            Return bHayCambios
        End Get
        Set(ByVal value As Boolean)
            bHayCambios = value
        End Set
    End Property

    Public Property IDE() As Integer
        Get
            Return numID
        End Get
        Set(ByVal value As Integer)
            numID = value
        End Set
    End Property

    Public Property miColor() As Drawing.Color
        Get
            Return colorLin
        End Get
        Set(ByVal value As Drawing.Color)
            colorLin = value
        End Set
    End Property

    Public Property Tag() As Object
        Get
            Return _Tag
        End Get
        Set(value As Object)
            _Tag = value
        End Set
    End Property

    Public Property TipoRepresentacion() As funTrasero.funDeclara.Tipo_Representacion
        Get
            Return tipoRepre
        End Get
        Set(ByVal value As funTrasero.funDeclara.Tipo_Representacion)
            tipoRepre = value
        End Set
    End Property

    Public Property TipoRepresentacionPunto() As funGDI.funDeclara.Tipo_Dibujo_Punto
        Get
            Return tipoReprePunto
        End Get
        Set(ByVal value As funGDI.funDeclara.Tipo_Dibujo_Punto)
            tipoReprePunto = value
        End Set
    End Property

    Public Property Visible() As Boolean
        Get
            Return bVisible
        End Get
        Set(value As Boolean)
            bVisible = value
        End Set
    End Property

    Public Property EjeVertical() As Byte
        Get
            Return numEje
        End Get
        Set(ByVal value As Byte)
            numEje = value
        End Set
    End Property

    Public Property Activa() As Boolean
        Get
            Return bActiva
        End Get
        Set(ByVal value As Boolean)
            bActiva = value
        End Set
    End Property

    Public Property EnEdicion() As Boolean
        Get
            Return bEnEdicion
        End Get
        Set(ByVal value As Boolean)
            bEnEdicion = value
        End Set
    End Property

    Public Property SerieDatos() As clsSerieDatos
        Get
            Return miSerie
        End Get
        Set(ByVal value As clsSerieDatos)
            miSerie = value
        End Set
    End Property
    ''' <summary>
    ''' Para series temporales devuelve el valor máximo de esta serie en formato ToTotalDays()
    ''' para series x-y devuelve el máximo de la x
    ''' </summary>
    Public ReadOnly Property X_DatoMax() As Single
        Get
            ' miSerie must be set. Any type other than Temporal is treated as x-y, so the cast
            ' throws InvalidCastException if the object is not a clsSerieDatosXY. Temporal limits
            ' become day counts via ToTotalDays, converted to Single.
            If miSerie.TipoSerie = funTrasero.funDeclara.Tipo_Serie.Temporal Then
                Return CType(miSerie, clsSerieDatosTempo).FechaFinal.ToTotalDays
            Else
                Return CType(miSerie, clsSerieDatosXY).X_max
            End If
        End Get
    End Property
    ''' <summary>
    ''' Para series temporales devuelve el valor mínimo de esta serie en formato ToTotalDays()
    ''' para series x-y devuelve el mínimo de la x
    ''' </summary>
    Public ReadOnly Property X_DatoMin() As Single
        Get
            If miSerie.TipoSerie = funTrasero.funDeclara.Tipo_Serie.Temporal Then
                Return CType(miSerie, clsSerieDatosTempo).FechaInicio.ToTotalDays
            Else
                Return CType(miSerie, clsSerieDatosXY).X_min
            End If
        End Get
    End Property
    ''' <summary>
    ''' Para series temporal o de medida devuelve el valor máximo de la serie
    ''' para la serie x-y se devuelve el mayor valor de las Y
    ''' </summary>
    Public ReadOnly Property Y_DatoMax() As Single
        Get
            ' Same branching as the X limits, but for Temporal series the vertical range comes
            ' from the stored values rather than the dates.
            If miSerie.TipoSerie = funTrasero.funDeclara.Tipo_Serie.Temporal Then
                Return CType(miSerie, clsSerieDatosTempo).ValorMax
            Else
                Return CType(miSerie, clsSerieDatosXY).Y_max
            End If
        End Get
    End Property
    ''' <summary>
    ''' Para series temporal o de medida devuelve el valor mínimo de la serie
    ''' para la serie x-y se devuelve el menor valor de las Y
    ''' </summary>
    Public ReadOnly Property Y_DatoMin() As Single
        Get
            If miSerie.TipoSerie = funTrasero.funDeclara.Tipo_Serie.Temporal Then
                Return CType(miSerie, clsSerieDatosTempo).ValorMin
            Else
                Return CType(miSerie, clsSerieDatosXY).Y_min
            End If
        End Get
    End Property
#End Region

#Region "Métodos"
    ''' <summary>
    ''' Creador de clones
    ''' </summary>
    Public Function clonaClase() As clsRepresentaSerie
        ' New() runs iniciaClase and picks a random colour, which copiaClase immediately
        ' overwrites.
        Dim oSalida As New clsRepresentaSerie()
        oSalida.copiaClase(Me)
        Return oSalida
    End Function

    ''' <summary>
    ''' miSerie and _Tag end up as shared references with the source. The three arrays get new
    ''' arrays via Clone, so resizing or replacing entries in one copy's arrays leaves the other
    ''' alone. bActiva is not copied and keeps its current value on Me.
    ''' </summary>
    Public Sub copiaClase(ByVal oClaseOri As clsRepresentaSerie)
        Me.numID = oClaseOri.numID
        Me.miSerie = oClaseOri.miSerie
        Me.tipoRepre = oClaseOri.tipoRepre
        Me.colorLin = oClaseOri.colorLin
        Me.anchoLin = oClaseOri.anchoLin
        Me.tipoReprePunto = oClaseOri.tipoReprePunto
        Me.numEje = oClaseOri.numEje
        Me._Tag = oClaseOri._Tag
        Me.bVisible = oClaseOri.bVisible
        Me.bEnEdicion = oClaseOri.bEnEdicion
        Me.bMultiSimbol = oClaseOri.bMultiSimbol
        Me.aColor = oClaseOri.aColor.Clone
        Me.aRepre = oClaseOri.aRepre.Clone
        Me.aColorPunto = oClaseOri.aColorPunto.Clone
        Me.bHayCambios = oClaseOri.bHayCambios
    End Sub

    ''' <summary>
    ''' Called by every constructor before any argument is applied. tipoReprePunto is not set here
    ''' and keeps its enum default.
    ''' </summary>
    Protected Sub iniciaClase()
        numID = 0
        miSerie = Nothing
        tipoRepre = Tipo_Representacion.Ninguna
        colorLin = funGDI.funGDI.colorAleatorio(False)
        anchoLin = 1
        numEje = 1
        _Tag = Nothing
        bVisible = True
        bActiva = False
        bEnEdicion = False
        bMultiSimbol = False
        ReDim aColor(0)
        aColor(0) = colorLin
        ReDim aRepre(0)
        With aRepre(0)
            .Contorno = colorLin
            .Relleno = Color.Empty
            .Tam = anchoLin
            .Tipo = Tipo_Dibujo_Punto.Cuadrado
        End With
        ' aColorPunto(0) is 0, so the single default entry points at aColor(0) and aRepre(0).
        ReDim aColorPunto(0)
        bHayCambios = False
    End Sub
    ''' <summary>
    ''' Devuelve la variable bonita de Tipo_Dibujoo_Punto dpendiendo del tipo serie
    ''' </summary>
    ''' <param name="nOrden">posición del punto dentro de la serie</param>
    Public Function TiposDeRepresentacion(ByVal nOrden As Integer) As funGDI.funDeclara.RepresentaPunto
        ' The stored symbol in aRepre is returned only when aRepre has at least two entries,
        ' multi-symbol mode is on and InterCerrado accepts nOrden between 0 and the last index of
        ' aColorPunto. Otherwise a symbol is built below.
        If aRepre.GetUpperBound(0) > 0 AndAlso _
            bMultiSimbol AndAlso _
            InterCerrado(0, nOrden, aColorPunto.Count - 1) Then
            Return aRepre(aColorPunto(nOrden))
        End If
        Dim cColor As Color
        Dim oSimbolo As New funGDI.funDeclara.RepresentaPunto
        ' Example: bMultiSimbol True, aColorPunto = {0, 2, 1} and aRepre with one entry. nOrden 1
        ' takes the colour aColor(2), while nOrden 5 is outside 0..2 and falls back to colorLin.
        If bMultiSimbol AndAlso _
            InterCerrado(0, nOrden, aColorPunto.Count - 1) Then
            cColor = aColor(aColorPunto(nOrden))
        Else
            cColor = colorLin
        End If
        With oSimbolo
            .Contorno = cColor
            ' Circunferencias gives outline-only points with an empty fill; every other type fills
            ' with the outline colour. The shape is always Cuadrado here, regardless of
            ' tipoReprePunto.
            If tipoRepre = Tipo_Representacion.Circunferencias Then
                .Relleno = Drawing.Color.Empty
            Else
                .Relleno = cColor
            End If
            .Tam = anchoLin
            .Tipo = Tipo_Dibujo_Punto.Cuadrado
        End With
        Return oSimbolo
    End Function
#End Region

End Class
