Imports System.Windows.Forms
Imports System.Drawing.Drawing2D
Imports System.Drawing

''' <summary>
''' Serializable style of a map symbol. It holds identification, colours, size, text and an optional
''' image.
''' </summary>
<Serializable()> _
Partial Public Class clsSimbolo
    'Idenificacion general de la funcion
    Public nIDE As Integer
    Public sNombre, sDescri As String
    Public sIde As String

    Public sTexto As String
    ''' <summary>Pattern code of a hatch symbol (letter plus 12-character layers).</summary>
    Public Trama As String


    Public miTexto As clsTexto



    '************************************************
    'PROPIEDADES DE RENDERIZADO DE LA SUPERFICIE
    'Propiedades generales para renderizar
    'Tipo de Simbolo:
    '0-Punto
    '1-Linea
    '2-Poligono 
    Private _Tipo As Integer
    Public nStyle As Byte
    Public Property ColorSimbolo() As clsColorSerializable
        Get
            Return _Color
        End Get
        Set(ByVal value As clsColorSerializable)
            _Color = value
        End Set
    End Property

    Private _Color As clsColorSerializable

    Public nSize As Integer
    'Letras y rotaciones
    Public sFuent As String
    Public nLetra As Integer
    Public nRota As Integer

    'Elementos comunes para los diferentes tipos de digitalización
    'en funcion del tipo he de tener cuidado de poner valores que esten
    'dentro del rango 0-255
    Public bOutLine As Boolean
    Public Property ColorContorno() As clsColorSerializable
        Get
            Return _OutLineColor
        End Get
        Set(ByVal value As clsColorSerializable)
            _OutLineColor = value
        End Set
    End Property
    Private _OutLineColor As clsColorSerializable
    'Para los poligonos
    Public bVertex As Boolean

    Public Property ColorFondo() As clsColorSerializable
        Get
            Return _ColorFondo
        End Get
        Set(ByVal value As clsColorSerializable)
            _ColorFondo = value
        End Set
    End Property
    Private _ColorFondo As clsColorSerializable


    Private bSoyVisible As Boolean

    ''' <summary>
    ''' The image is left out of XML serialization only; binary serialization still includes
    ''' _miImagen.
    ''' </summary>
    <System.Xml.Serialization.XmlIgnore()>
    Public Property MiImagen() As System.Drawing.Image
        Get
            Return _miImagen
        End Get
        Set(ByVal value As System.Drawing.Image)
            _miImagen = value
        End Set
    End Property

    Dim _miImagen As System.Drawing.Image = Nothing 'Utilizado a partir de ahora para abrir el archivo *.bmp externo


    ''' <summary>
    ''' No range check: any integer is stored, not only the 0 to 2 listed above.
    ''' </summary>
    Public Property Tipo() As Integer
        Get
            Return Me._Tipo
        End Get
        Set(ByVal value As Integer)
            Me._Tipo = value
        End Set
    End Property

    Public Property Visible() As Boolean
        Get
            Return bSoyVisible
        End Get
        Set(ByVal value As Boolean)
            bSoyVisible = value
        End Set
    End Property

    'CONSTRUCTORES---------------------------------------------------------------
    Public Sub New()
        iniciaClase()

    End Sub

    Public Sub New(ByVal _ID As Int32)
        ' Me.New runs iniciaClase first, so every field not set afterwards keeps its default.
        Me.New()
        Me.nIDE = _ID
    End Sub


    ''' <summary>
    ''' The colours are packed ARGB values. The defaults &amp;HFF000000 and &amp;HFFFFFFFF are
    ''' opaque black and opaque white.
    ''' </summary>
    Public Sub New(ByVal _ID As Int32, ByVal _IDE As String, ByVal _Estilo As Byte, ByVal _Color As Int32, ByVal _Tam As Int32, Optional ByVal bLineaContorno As Boolean = False, Optional ByVal ColorContorno As Int32 = &HFF000000, Optional ByVal ColorFondo As Int32 = &HFFFFFFFF)


        ' The defaults, including miTexto and Visible = True, are set before the arguments
        ' overwrite some fields.
        Me.New()

        'Y un tipo de letra valido
        Me.nIDE = _ID
        Me.sIde = _IDE
        Me.nStyle = _Estilo
        ' Alpha is the top byte of _Color, so a value without it, such as &HFF0000, gives a fully
        ' transparent red.
        Me._Color = Color.FromArgb(_Color)
        Me.nSize = _Tam

        Me.bOutLine = bLineaContorno

        Me._OutLineColor = Color.FromArgb(ColorContorno)
        Me._ColorFondo = Color.FromArgb(ColorFondo)


    End Sub

    '--------------------------------------------------------------------------------

    Public Function clonaClase() As clsSimbolo
        clonaClase = New clsSimbolo
        clonaClase.copiaClase(Me)

    End Function


    '#####################################################################################################
    Public Sub copiaClase(ByVal simboloOri As clsSimbolo)
        'Identificacion general

        Me.nIDE = simboloOri.nIDE
        Me.sNombre = simboloOri.sNombre
        Me.sDescri = simboloOri.sDescri
        Me.sIde = simboloOri.sIde

        Me.sTexto = simboloOri.sTexto
        Me.Trama = simboloOri.Trama


        ' miTexto is cloned, so the source's miTexto must not be Nothing.
        Me.miTexto = simboloOri.miTexto.clonaClase

        '************************************************************
        'Propiedades de dibujado del simbolo de la superfice

        Me._Tipo = simboloOri._Tipo
        'Propiedades para el renderizado del simbolo
        Me.nStyle = simboloOri.nStyle
        ' The colour objects are copied by reference, so the copy and the source share them.
        Me._Color = simboloOri._Color
        Me.nSize = simboloOri.nSize

        'Letras y rotaciones
        Me.sFuent = simboloOri.sFuent
        Me.nLetra = simboloOri.nLetra
        Me.nRota = simboloOri.nRota

        'Elementos comunes para los diferentes tipos de digitalización
        'en funcion del tipo he de tener cuidado de poner valores que esten
        'dentro del rango 0-255

        Me.bOutLine = simboloOri.bOutLine
        Me._OutLineColor = simboloOri._OutLineColor

        'Para los poligonos
        Me.bVertex = simboloOri.bVertex
        Me._ColorFondo = simboloOri._ColorFondo


        '-------------------------------------------------------------------------------------
        'Nuevas propiedades de dibujado para la miscelanea

        Me.bSoyVisible = simboloOri.Visible

        ' The image is shared, not duplicated, so disposing it affects both symbols.
        Me._miImagen = simboloOri._miImagen

    End Sub

    Private Sub iniciaClase()



        'Identificacion general
        Me.nIDE = 0
        Me.sNombre = ""
        Me.sDescri = ""
        Me.sIde = ""

        Me.sTexto = ""
        Me.Trama = ""

        ' The default label text is empty, so it draws nothing until Texto is set.
        Using fuenteIni As New System.Drawing.Font("Arial", 11)
            Me.miTexto = New clsTexto(0, 0, "", fuenteIni, Color.Black, AlineacionesTexto.CC)
        End Using


        '************************************************************
        'Propiedades de dibujado del simbolo de la superfice

        Me._Tipo = TipoSimbolo.Punto
        'Propiedades para el renderizado del simbolo
        Me.nStyle = 0
        Me._Color = New clsColorSerializable(Color.Black)
        Me.nSize = 1

        'Letras y rotaciones
        Me.sFuent = ""
        Me.nLetra = 0
        Me.nRota = 0

        'Elementos comunes para los diferentes tipos de digitalización
        'en funcion del tipo he de tener cuidado de poner valores que esten
        'dentro del rango 0-255

        Me.bOutLine = False
        Me._OutLineColor = New clsColorSerializable(Color.Black)

        'Para los poligonos
        Me.bVertex = False
        Me._ColorFondo = New clsColorSerializable(Color.White)


        '-------------------------------------------------------------------------------------
        'Nuevas propiedades de dibujado para la miscelanea

        Me.bSoyVisible = True

        Me._miImagen = Nothing

    End Sub

End Class
