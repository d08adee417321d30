' Describes how one data series is drawn on a chart: the series itself, line colour and width,
' vertical axis, point symbols, per-point colour choices and text labels. The X and Y bound
' properties read the extent from the underlying series; for a temporal series the dates become
' day counts, so both kinds of series give plain numbers. Every constructor runs iniciaClase
' first, so the arrays and the label text object start non-null before any other field is set.
' copiaClase depends on this because it clones those arrays and the label object without checking
' them. TiposDeRepresentacion picks the symbol for one point, using the per-point tables in
' multi-symbol mode and the line settings otherwise.
Imports funGene.funMates
Imports funGene.funExtensiones
Imports funGene.funDeclara
Imports funGDI
Imports funGDI.funGDI
Imports funGDI.funDeclara
Imports System.Drawing
Imports funGene

Public Class clsRepresentaSerie
#Region "Estado interno"
    Private numID As Integer
    Private miSerie As clsSerieDatos
    Private tipoRepre As Tipo_Representacion
    Private colorLin As Color
    Private anchoLin As Byte
    Private tipoReprePunto As Tipo_Dibujo_Punto
    Private numEje As Byte

    Private bHayCambios As Boolean
    Private bEnEdicion As Boolean
    Private _Tag As Object
    Private bVisible As Boolean
    Private bActiva As Boolean

    ''' <summary>
    ''' In multi-symbol mode, aColorPunto gives, for each point order, an index into aColor and
    ''' aRepre.
    ''' </summary>
    Public bMultiSimbol As Boolean
    Public aColor() As Color
    Public aRepre() As RepresentaPunto
    Public aColorPunto() As Integer

    Public bRotulos As Boolean = False
    Public aRotulos() As String
    Public rotuTexto As clsTexto
#End Region

#Region "Propiedades"
    Public Property Activa() As Boolean
        Get
            Return bActiva
        End Get
        Set(value As Boolean)
            bActiva = value
        End Set
    End Property

    Public ReadOnly Property X_DatoMax() As Single
        Get
            If miSerie.TipoSerie = Tipo_Serie.Temporal Then
                ' The series end date is converted with ToTotalDays, so temporal X bounds are on
                ' the same numeric scale as XY bounds.
                Return DirectCast(miSerie, clsSerieDatosTempo).FechaFinal.ToTotalDays()
            Else
                Return DirectCast(miSerie, clsSerieDatosXY).X_max
            End If
        End Get
    End Property

    Public ReadOnly Property X_DatoMin() As Single
        Get
            If miSerie.TipoSerie = Tipo_Serie.Temporal Then
                Return DirectCast(miSerie, clsSerieDatosTempo).FechaInicio.ToTotalDays()
            Else
                Return DirectCast(miSerie, clsSerieDatosXY).X_min
            End If
        End Get
    End Property

    Public ReadOnly Property Y_DatoMax() As Single
        Get
            If miSerie.TipoSerie = Tipo_Serie.Temporal Then
                Return DirectCast(miSerie, clsSerieDatosTempo).ValorMax
            Else
                Return DirectCast(miSerie, clsSerieDatosXY).Y_max
            End If
        End Get
    End Property

    Public ReadOnly Property Y_DatoMin() As Single
        Get
            If miSerie.TipoSerie = Tipo_Serie.Temporal Then
                Return DirectCast(miSerie, clsSerieDatosTempo).ValorMin
            Else
                Return DirectCast(miSerie, clsSerieDatosXY).Y_min
            End If
        End Get
    End Property

    Public Property EnEdicion() As Boolean
        Get
            Return bEnEdicion
        End Get
        Set(value As Boolean)
            bEnEdicion = value
        End Set
    End Property

    ''' <summary>
    ''' The axis number defaults to 1 in iniciaClase.
    ''' </summary>
    Public Property EjeVertical() As Byte
        Get
            Return numEje
        End Get
        Set(value As Byte)
            numEje = value
        End Set
    End Property

    Public Property Grosor() As Byte
        Get
            Return anchoLin
        End Get
        Set(value As Byte)
            anchoLin = value
        End Set
    End Property

    ''' <summary>
    ''' Excluded from XML serialization, so a deserialized instance keeps the False set by
    ''' iniciaClase.
    ''' </summary>
    <System.Xml.Serialization.XmlIgnore()> _
    Public Property HayCambios() As Boolean
        Get
            Return bHayCambios
        End Get
        Set(value As Boolean)
            bHayCambios = value
        End Set
    End Property

    Public Property IDE() As Integer
        Get
            Return numID
        End Get
        Set(value As Integer)
            numID = value
        End Set
    End Property

    Public Property miColor() As Color
        Get
            Return colorLin
        End Get
        Set(value As Color)
            colorLin = value
        End Set
    End Property

    Public Property SerieDatos() As clsSerieDatos
        Get
            Return miSerie
        End Get
        Set(value As clsSerieDatos)
            miSerie = value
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

    Public Property TipoRepresentacion() As funDeclara.Tipo_Representacion
        Get
            Return tipoRepre
        End Get
        Set(value As funDeclara.Tipo_Representacion)
            tipoRepre = value
        End Set
    End Property

    Public Property TipoRepresentacionPunto() As funGDI.funDeclara.Tipo_Dibujo_Punto
        Get
            Return tipoReprePunto
        End Get
        Set(value As funGDI.funDeclara.Tipo_Dibujo_Punto)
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

#End Region

#Region "Metodos"
    Sub New()
        iniciaClase()
    End Sub

    Sub New(ByVal _esaSerie As clsSerieDatos)
        ' Defaults are set here before the series is stored, so the arrays and label text exist
        ' for any series.
        Me.new()

        miSerie = _esaSerie
    End Sub

    ''' <summary>
    ''' The optional width and visibility defaults match iniciaClase; tipoReprePunto and numEje keep
    ''' their defaults.
    ''' </summary>
    Sub New(ByVal _esaSerie As clsSerieDatos, _
            ByVal _tipo As Tipo_Representacion, _
            ByVal _color As Color, _
            Optional _ancho As Byte = 1, _
            Optional _visible As Boolean = True)
        Me.new()

        miSerie = _esaSerie
        tipoRepre = _tipo
        colorLin = _color
        anchoLin = _ancho
        bVisible = _visible
    End Sub

    Public Function clonaClase() As clsRepresentaSerie
        ' The new instance first gets its own defaults, including a fresh colour and font, which
        ' copiaClase then overwrites.
        Dim miNueva As New clsRepresentaSerie

        miNueva.copiaClase(Me)

        Return miNueva
    End Function

    Public Sub copiaClase(oClaseOri As clsRepresentaSerie)
        With oClaseOri
            numID = .numID
            ' The series object is shared by reference between the original and the copy.
            miSerie = .miSerie
            tipoRepre = .tipoRepre
            colorLin = .colorLin
            anchoLin = .anchoLin
            tipoReprePunto = .tipoReprePunto
            numEje = .numEje
            _Tag = ._Tag
            bVisible = .bVisible
            bEnEdicion = .bEnEdicion

            bMultiSimbol = .bMultiSimbol
            ' Arrays are cloned shallowly, so each instance can resize or replace its own tables
            ' without affecting the other.
            aColor = CType(.aColor.Clone(), Color())
            aRepre = CType(.aRepre.Clone(), RepresentaPunto())
            aColorPunto = CType(.aColorPunto.Clone(), Integer())

            bRotulos = .bRotulos
            aRotulos = CType(.aRotulos.Clone(), String())
            ' The label style gets its own copy through clsTexto.clonaClase.
            rotuTexto = .rotuTexto.clonaClase()

            bHayCambios = .bHayCambios
        End With
    End Sub

    Protected Sub iniciaClase()
        numID = 0
        miSerie = Nothing
        tipoRepre = funDeclara.Tipo_Representacion.Ninguna
        ' The default line colour comes from colorAleatorio and is reused below for the first
        ' palette entry and the first symbol outline.
        colorLin = colorAleatorio(False)
        anchoLin = 1
        numEje = 1
        _Tag = Nothing
        bVisible = True
        bActiva = False
        bEnEdicion = False

        bMultiSimbol = False

        ' Single-entry tables keep index 0 valid for lookups and copies before any multi-symbol
        ' setup.
        ReDim aColor(0)
        aColor(0) = colorLin

        ReDim aRepre(0)
        With aRepre(0)
            .Contorno = colorLin
            .Relleno = Color.Empty
            .Tam = anchoLin
            .Tipo = Tipo_Dibujo_Punto.cuadrado
        End With

        ReDim aColorPunto(0)

        bRotulos = False
        ReDim aRotulos(0)
        ' Default label style is Arial 9 bold in black with alignment CC.
        rotuTexto = New clsTexto(0, 0, "", New Font("Arial", 9, FontStyle.Bold), Color.Black, AlineacionesTexto.CC, 0.0F)

        bHayCambios = False
    End Sub

    Public Function TiposDeRepresentacion(nOrden As Integer) As RepresentaPunto
        ' A stored symbol is returned only if more than one symbol exists, multi-symbol mode is
        ' on, and nOrden passes the InterCerrado test against 0 and aColorPunto.Count - 1.
        ' Example: aRepre has 3 entries and aColorPunto = {2, 0}, so nOrden 0 returns aRepre(2),
        ' while nOrden 5 falls through to a symbol built below.
        If aRepre.GetUpperBound(0) > 0 AndAlso bMultiSimbol AndAlso InterCerrado(Of Integer)(0, nOrden, aColorPunto.Count - 1) Then
            Return aRepre(aColorPunto(nOrden))
        End If

        Dim miColor As Color
        Dim miRepre As New RepresentaPunto

        ' Even with a single symbol, multi-symbol mode still takes the point colour from the
        ' aColor palette.
        If bMultiSimbol AndAlso InterCerrado(Of Integer)(0, nOrden, aColorPunto.Count - 1) Then miColor = aColor(aColorPunto(nOrden)) Else miColor = colorLin

        miRepre.Contorno = miColor
        ' Circles get an empty fill, so only their outline takes the colour.
        If tipoRepre = funDeclara.Tipo_Representacion.Circunferencias Then
            miRepre.Relleno = Color.Empty
        Else
            miRepre.Relleno = miColor
        End If
        miRepre.Tam = anchoLin
        ' The built symbol is always a square, regardless of TipoRepresentacionPunto.
        miRepre.Tipo = Tipo_Dibujo_Punto.cuadrado

        Return miRepre
    End Function
#End Region
End Class
