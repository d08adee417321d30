' Holds colors in forms that can be stored and edited outside GDI+. clsColorSerializable keeps a
' color as four separate alpha, red, green and blue bytes and rebuilds a System.Drawing.Color from
' them on demand. It converts implicitly to and from Color, so callers can pass either type. CMYK
' and HSL are plain holders whose components are each clamped into 0 to 1 when assigned.
Imports System.Drawing
Imports System.Xml.Serialization


''' <summary>
''' Binary serialization saves fields, so the four channel bytes are what gets stored.
''' </summary>
<Serializable()>
Public Class clsColorSerializable

    ''' <summary>
    ''' These four bytes are the only store of the color; Color, A, R, G and B all read and write
    ''' them.
    ''' </summary>
    Private nAAA As Byte
    Private nRRR As Byte
    Private nGGG As Byte
    Private nBBB As Byte

    ''' <summary>
    ''' Color.ToArgb packs the channels into one Integer with alpha in the top byte, so opaque white
    ''' gives &amp;HFFFFFFFF, which is -1 as a signed Integer.
    ''' </summary>
    Public Function ToARGB() As Integer
        Return Color.ToArgb
    End Function

    ''' <summary>
    ''' Excluded from XML, so the color is written through the four byte properties below instead.
    ''' </summary>
    <XmlIgnore()>
    Public Property Color As Color
        Get
            Return Drawing.Color.FromArgb(nAAA, nRRR, nGGG, nBBB)
        End Get
        Set(ByVal value As Color)
            nAAA = value.A
            nRRR = value.R
            nGGG = value.G
            nBBB = value.B
        End Set
    End Property

    Public Property A As Byte
        Get
            Return nAAA
        End Get
        Set(ByVal value As Byte)
            nAAA = value
        End Set
    End Property
    Public Property R As Byte
        Get
            Return nRRR
        End Get
        Set(ByVal value As Byte)
            nRRR = value
        End Set
    End Property
    Public Property G As Byte
        Get
            Return nGGG
        End Get
        Set(ByVal value As Byte)
            nGGG = value
        End Set
    End Property
    Public Property B As Byte
        Get
            Return nBBB
        End Get
        Set(ByVal value As Byte)
            nBBB = value
        End Set
    End Property

    ''' <summary>
    ''' XmlSerializer needs a parameterless constructor; this one starts at opaque white, so an
    ''' instance has a defined color before any byte property is set.
    ''' </summary>
    Public Sub New()
        iniciaClase()
    End Sub

    ''' <summary>
    ''' Takes all four channels from the given color, so no white default is applied first.
    ''' </summary>
    Public Sub New(elColor As Color)
        Color = elColor
    End Sub

    Public Function clonaClase() As clsColorSerializable
        Dim oClase As New clsColorSerializable()
        oClase.copiaClase(Me)
        Return oClase
    End Function

    ''' <summary>
    ''' Reads the other instance's private fields directly, and passing Nothing throws. clonaClase
    ''' uses this to return an independent copy.
    ''' </summary>
    Public Sub copiaClase(oClaseOri As clsColorSerializable)
        nAAA = oClaseOri.nAAA
        nRRR = oClaseOri.nRRR
        nGGG = oClaseOri.nGGG
        nBBB = oClaseOri.nBBB
    End Sub


    Private Sub iniciaClase()
        Color = Drawing.Color.White
    End Sub

    ''' <summary>
    ''' Together the two widening conversions allow Dim c As Color = eseColor and the reverse
    ''' without casts; a Nothing instance fails here.
    ''' </summary>
    Public Shared Widening Operator CType(ByVal eseColor As clsColorSerializable) As Color
        Return eseColor.Color
    End Operator

    Public Shared Widening Operator CType(ByVal elColor As Color) As clsColorSerializable
        Return New clsColorSerializable(elColor)
    End Operator

End Class

''' <summary>
''' Each of C, M, Y and K starts at 0 and is clamped on set, so 1.3 is stored as 1 and -0.2 as 0.
''' </summary>
Public Class CMYK
    Private _C As Double = 0
    Private _M As Double = 0
    Private _Y As Double = 0
    Private _K As Double = 0

    Property C As Double
        Get
            Return _C
        End Get
        Set(ByVal value As Double)
            _C = value
            If _C < 0 Then _C = 0
            If _C > 1 Then _C = 1
        End Set
    End Property

    Property M As Double
        Get
            Return _M
        End Get
        Set(ByVal value As Double)
            _M = value
            If _M < 0 Then _M = 0
            If _M > 1 Then _M = 1
        End Set
    End Property

    Property Y As Double
        Get
            Return _Y
        End Get
        Set(ByVal value As Double)
            _Y = value
            If _Y < 0 Then _Y = 0
            If _Y > 1 Then _Y = 1
        End Set
    End Property

    Property K As Double
        Get
            Return _K
        End Get
        Set(ByVal value As Double)
            _K = value
            If _K < 0 Then _K = 0
            If _K > 1 Then _K = 1
        End Set
    End Property

End Class

''' <summary>
''' H, S and L use the same 0 to 1 clamping, so hue is not held in degrees: setting H to 240 stores
''' 1.
''' </summary>
Public Class HSL
    Private _H As Double = 0
    Private _S As Double = 0
    Private _L As Double = 0

    Property H As Double
        Get
            Return _H
        End Get
        Set(ByVal value As Double)
            _H = value
            If _H < 0 Then _H = 0
            If _H > 1 Then _H = 1
        End Set
    End Property

    Property S As Double
        Get
            Return _S
        End Get
        Set(ByVal value As Double)
            _S = value
            If _S < 0 Then _S = 0
            If _S > 1 Then _S = 1
        End Set
    End Property

    Property L As Double
        Get
            Return _L
        End Get
        Set(ByVal value As Double)
            _L = value
            If _L < 0 Then _L = 0
            If _L > 1 Then _L = 1
        End Set
    End Property

End Class
