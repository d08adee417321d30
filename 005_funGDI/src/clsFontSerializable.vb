' Holds a font as plain name, size and style plus a serializable colour, so the XML serializer can
' store it, and builds a System.Drawing.Font from those values when asked. Widening conversions
' let it stand in for a Font in either direction. clonaClase creates a fresh instance and then
' fills it through copiaClase.
Imports System.Drawing


<Serializable()> _
Public Class clsFontSerializable

    Private cFontColor As clsColorSerializable
    Private sFontName As String
    Private nFontTam As Single
    Private oFontStil As FontStyle


    <System.Xml.Serialization.XmlIgnore()> _
    Public Property Font() As Font

        Get
            ' Each read builds a new Font in the constructor's default unit, points, so the caller
            ' owns the returned object and must dispose it.
            Return New Font(sFontName, nFontTam, oFontStil)
        End Get


        Set(ByVal value As Font)
            ' Only name, size and style are kept, not the Font object or its unit, and the size is
            ' stored without the bound the Size setter applies.
            sFontName = value.Name
            nFontTam = value.Size
            oFontStil = value.Style

        End Set
    End Property

    Public Property Name() As String
        Get
            Return sFontName
        End Get
        Set(ByVal value As String)

            Try
                sFontName = value
            Catch ex As Exception
            End Try

        End Set
    End Property


    Public Property Size() As Single
        Get
            Return nFontTam

        End Get
        Set(ByVal value As Single)


            Dim medidaFuente As Single
            ' The value goes through fMin with 100 and then fMax with 1 before it is stored.
            medidaFuente = funGene.funMates.fMax(1, funGene.funMates.fMin(value, 100))

            nFontTam = medidaFuente
        End Set
    End Property

    Public Property Style() As FontStyle
        Get
            Return oFontStil

        End Get
        Set(ByVal value As FontStyle)
            oFontStil = value

        End Set
    End Property

    Public Property Color() As clsColorSerializable
        Get
            Return cFontColor

        End Get
        Set(ByVal value As clsColorSerializable)
            cFontColor = value

        End Set
    End Property


    Public Sub New()
        iniciaClase()
    End Sub

    Public Sub New(ByVal esaFont As Font, ByVal elColor As System.Drawing.Color)

        Me.Font = esaFont
        ' This constructor skips iniciaClase and relies on an implicit conversion from Color to
        ' clsColorSerializable.
        Me.cFontColor = elColor


    End Sub

    Public Function clonaClase() As clsFontSerializable
        clonaClase = New clsFontSerializable
        clonaClase.copiaClase(Me)

    End Function
    Public Sub copiaClase(ByVal oClaseOri As clsFontSerializable)
        ' The colour is cloned so the copy owns its own colour object, and the source colour must
        ' not be Nothing.
        Me.cFontColor = oClaseOri.cFontColor.clonaClase
        Me.sFontName = oClaseOri.sFontName
        Me.nFontTam = oClaseOri.nFontTam
        Me.oFontStil = oClaseOri.oFontStil


    End Sub

    Private Sub iniciaClase()
        Using fuenteIni As New Font("Arial", 11, FontStyle.Regular)
            Font = fuenteIni
        End Using
        cFontColor = New clsColorSerializable(System.Drawing.Color.Black)
    End Sub


    Public Shared Widening Operator CType(ByVal esaFont As clsFontSerializable) As Font
        Return esaFont.Font


    End Operator

    Public Shared Widening Operator CType(ByVal esaFont As Font) As clsFontSerializable
        ' The colour is always black here, because a Font carries no colour.
        Return New clsFontSerializable(esaFont, System.Drawing.Color.Black)


    End Operator


End Class
