' Holds the data types for the GDI function library: a window record that pairs a rectangle with a
' visibility flag, a description of how a point is drawn, and a language setting that changes the
' display names of the point shapes. Setting IdiomaDeLaLibreria to a new value runs cambiaIdioma,
' which rewrites the shared aTipo_Punto table in place. EnumToString reads from that table, so the
' names it returns depend on the last language that was set.
Imports System.Drawing

Public Module funDeclara

#Region "estructuras para el soporte de datos"

    Public Structure Ventana
        Public R As Rectangle
        Public Property Visible() As Boolean
            Get
                Return bVisible
            End Get
            Set(ByVal value As Boolean)
                bVisible = value
            End Set
        End Property
        ''' <summary>
        ''' A default Ventana built without a constructor leaves this False, so that window starts
        ''' hidden.
        ''' </summary>
        Private bVisible As Boolean
        ''' <summary>
        ''' A window built from a rectangle starts visible.
        ''' </summary>
        Public Sub New(ByVal miRect As Rectangle)
            Me.R = miRect
            bVisible = True
        End Sub
        ''' <summary>
        ''' Copies both the rectangle and the visibility flag from the given window.
        ''' </summary>
        Public Sub New(ByVal laVentanita As Ventana)
            Me.R = laVentanita.R
            Me.bVisible = laVentanita.bVisible
        End Sub
    End Structure

#Region "Puntos"
    Public Structure RepresentaPunto
        Public Tipo As Tipo_Dibujo_Punto
        ''' <summary>
        ''' Byte limits the size to 0–255.
        ''' </summary>
        Public Tam As Byte
        Public Contorno As Color
        Public Relleno As Color
    End Structure

    Public Enum Tipo_Dibujo_Punto
        Ninguno
        Linea
        Circulo
        Triangulo
        Cuadrado
        Rectangulo
        Hexagono
        Cruz
        Aspa
    End Enum

    ''' <summary>
    ''' Maps each member to its position in aTipo_Punto. A value outside the enum, such as CType(42,
    ''' Tipo_Dibujo_Punto), falls back to index 0.
    ''' </summary>
    Public Function EnumToString(ByVal eseItem As Tipo_Dibujo_Punto) As String
        Select Case eseItem
            Case funDeclara.Tipo_Dibujo_Punto.Ninguno
                Return aTipo_Punto(0)
            Case funDeclara.Tipo_Dibujo_Punto.Linea
                Return aTipo_Punto(1)
            Case funDeclara.Tipo_Dibujo_Punto.Circulo
                Return aTipo_Punto(2)
            Case funDeclara.Tipo_Dibujo_Punto.Triangulo
                Return aTipo_Punto(3)
            Case funDeclara.Tipo_Dibujo_Punto.Cuadrado
                Return aTipo_Punto(4)
            Case funDeclara.Tipo_Dibujo_Punto.Rectangulo
                Return aTipo_Punto(5)
            Case funDeclara.Tipo_Dibujo_Punto.Hexagono
                Return aTipo_Punto(6)
            Case funDeclara.Tipo_Dibujo_Punto.Cruz
                Return aTipo_Punto(7)
            Case funDeclara.Tipo_Dibujo_Punto.Aspa
                Return aTipo_Punto(8)
            Case Else
                Return aTipo_Punto(0)
        End Select
    End Function

    ''' <summary>
    ''' The indices follow the enum order. meLoPongaEnIngles and meLoPongaEnEspañol overwrite the
    ''' entries.
    ''' </summary>
    Private aTipo_Punto() As String = {"ninguno", "línea", "círculo", "triángulo", "cuadrado", _
                                       "rectángulo", "hexágono", "cruz", "aspa"}
#End Region 'Puntos

#End Region 'estructuras para el soporte de datos

#Region "idioma"
    ''' <summary>
    ''' Propiedad que fija el idioma a utilizar por las librerías de funciones.
    ''' Sobre la funGDI
    ''' </summary>
    Public Property IdiomaDeLaLibreria() As String
        Get
            Return sIdioma
        End Get
        Set(ByVal value As String)
            ' Setting the current language again does nothing and is not passed on to funGene.
            If sIdioma <> value Then
                sIdioma = value
                cambiaIdioma()
            End If
        End Set
    End Property
    Private sIdioma As String = "es-ES"

    Private Sub cambiaIdioma()
        Dim bValido As Boolean = True
        Select Case sIdioma
            Case "en-US"
                meLoPongaEnIngles()
            Case "es-ES"
                meLoPongaEnEspañol()
            ' An unsupported code such as "fr-FR" is replaced by "es-ES" and the method calls
            ' itself once. That inner call loads the Spanish names and passes "es-ES" on, so the
            ' outer call skips passing it.
            Case Else
                sIdioma = "es-ES"
                cambiaIdioma()
                bValido = False
        End Select
        If bValido = True Then
            ' Passes the language to funGene so that library uses the same one.
            funGene.funDeclara.IdiomaDeLaLibreria = sIdioma
        End If
    End Sub

    Private Sub meLoPongaEnIngles()
        aTipo_Punto(0) = "none"
        aTipo_Punto(1) = "line"
        aTipo_Punto(2) = "circle"
        aTipo_Punto(3) = "triangle"
        aTipo_Punto(4) = "square"
        aTipo_Punto(5) = "rectangle"
        aTipo_Punto(6) = "hexagon"
        aTipo_Punto(7) = "cross"
        aTipo_Punto(8) = "x-shaped"
    End Sub

    Private Sub meLoPongaEnEspañol()
        aTipo_Punto(0) = "ninguno"
        aTipo_Punto(1) = "línea"
        aTipo_Punto(2) = "círculo"
        aTipo_Punto(3) = "triángulo"
        aTipo_Punto(4) = "cuadrado"
        aTipo_Punto(5) = "rectángulo"
        aTipo_Punto(6) = "hexágono"
        aTipo_Punto(7) = "cruz"
        aTipo_Punto(8) = "aspa"
    End Sub
#End Region 'idioma

End Module
