Imports System.ComponentModel

' _________________________________________________________________
' Mapa guía: una imagen georreferenciada (setPicture) sobre la que se
' pinta un recuadro (repinta_box) y en la que, si MapaActivo, el
' usuario puede arrastrar un recuadro nuevo; al soltar el ratón se
' lanza RatonEnAlto con sus coordenadas en el mapa.
' _________________________________________________________________
<ToolboxItem(True)> _
Public Class MapControl
    Inherits System.Windows.Forms.Control

    Private laImagen As Image
    Private xMin As Double, xMax As Double = 1, yMin As Double, yMax As Double = 1
    Private nTamMinimo As Double
    Private bMapaActivo As Boolean
    Private rRecuadro As Rectangle
    Private bArrastrando As Boolean
    Private pInicio As Point

    ''' <summary>Se lanza al soltar el ratón tras marcar un recuadro: esquinas en coordenadas del mapa.</summary>
    Public Event RatonEnAlto(ByVal nnX1 As Integer, ByVal nnY1 As Integer, ByVal nnX2 As Integer, ByVal nnY2 As Integer)

    Public Sub New()
        Me.SetStyle(ControlStyles.ResizeRedraw Or ControlStyles.AllPaintingInWmPaint Or ControlStyles.OptimizedDoubleBuffer Or ControlStyles.UserPaint, True)
    End Sub

    ''' <summary>Si es cierto, el usuario puede marcar recuadros con el ratón.</summary>
    <DefaultValue(False)> Public Property MapaActivo As Boolean
        Get
            Return bMapaActivo
        End Get
        Set(ByVal value As Boolean)
            bMapaActivo = value
            Me.Cursor = If(value, Cursors.Cross, Cursors.Default)
        End Set
    End Property

    ''' <summary>Recuadro pintado sobre el mapa, en píxeles del control.</summary>
    Public Property Recuadro As Rectangle
        Get
            Return rRecuadro
        End Get
        Set(ByVal value As Rectangle)
            rRecuadro = value
            Me.Invalidate()
        End Set
    End Property

    ''' <summary>
    ''' Pone la imagen del mapa y las coordenadas de sus bordes. nTamMin es el lado del recuadro
    ''' (en unidades del mapa) que se marca con un clic sin arrastrar.
    ''' </summary>
    Public Sub setPicture(ByVal laFoto As Image, ByVal x1 As Double, ByVal x2 As Double, ByVal y1 As Double, ByVal y2 As Double, ByVal nTamMin As Double)
        laImagen = laFoto
        xMin = Math.Min(x1, x2) : xMax = Math.Max(x1, x2)
        yMin = Math.Min(y1, y2) : yMax = Math.Max(y1, y2)
        nTamMinimo = nTamMin
        Me.Invalidate()
    End Sub

    ''' <summary>Pinta el recuadro dado en coordenadas del mapa.</summary>
    Public Sub repinta_box(ByVal x1 As Double, ByVal x2 As Double, ByVal y1 As Double, ByVal y2 As Double)
        Dim p1 As Point = mapaAPixel(Math.Min(x1, x2), Math.Max(y1, y2))
        Dim p2 As Point = mapaAPixel(Math.Max(x1, x2), Math.Min(y1, y2))
        Recuadro = Rectangle.FromLTRB(p1.X, p1.Y, p2.X, p2.Y)
    End Sub

    Friend Function mapaAPixel(ByVal x As Double, ByVal y As Double) As Point
        Dim w As Integer = Math.Max(1, Me.ClientSize.Width), h As Integer = Math.Max(1, Me.ClientSize.Height)
        Return New Point(CInt((x - xMin) / (xMax - xMin) * w), CInt((yMax - y) / (yMax - yMin) * h))
    End Function

    Friend Function pixelAMapa(ByVal p As Point) As PointF
        Dim w As Integer = Math.Max(1, Me.ClientSize.Width), h As Integer = Math.Max(1, Me.ClientSize.Height)
        Return New PointF(CSng(xMin + p.X * (xMax - xMin) / w), CSng(yMax - p.Y * (yMax - yMin) / h))
    End Function

    Protected Overrides Sub OnPaint(ByVal e As PaintEventArgs)
        e.Graphics.Clear(Me.BackColor)
        If laImagen IsNot Nothing Then e.Graphics.DrawImage(laImagen, Me.ClientRectangle)
        If rRecuadro.Width > 0 OrElse rRecuadro.Height > 0 Then
            Using p As New Pen(Color.Red, 2)
                e.Graphics.DrawRectangle(p, rRecuadro)
            End Using
        End If
        MyBase.OnPaint(e)
    End Sub

    Protected Overrides Sub OnMouseDown(ByVal e As MouseEventArgs)
        MyBase.OnMouseDown(e)
        If Not bMapaActivo OrElse e.Button <> MouseButtons.Left Then Return
        bArrastrando = True
        pInicio = e.Location
        Recuadro = New Rectangle(e.Location, Size.Empty)
    End Sub

    Protected Overrides Sub OnMouseMove(ByVal e As MouseEventArgs)
        MyBase.OnMouseMove(e)
        If Not bArrastrando Then Return
        Recuadro = Rectangle.FromLTRB(Math.Min(pInicio.X, e.X), Math.Min(pInicio.Y, e.Y), Math.Max(pInicio.X, e.X), Math.Max(pInicio.Y, e.Y))
    End Sub

    Protected Overrides Sub OnMouseUp(ByVal e As MouseEventArgs)
        MyBase.OnMouseUp(e)
        If Not bArrastrando Then Return
        bArrastrando = False
        terminaRecuadro(e.Location)
    End Sub

    ''' <summary>Cierra el recuadro que empezó en pInicio y avisa con sus coordenadas de mapa.</summary>
    Friend Sub terminaRecuadro(ByVal pFin As Point)
        Dim a As PointF = pixelAMapa(pInicio), b As PointF = pixelAMapa(pFin)
        Dim x1 As Double = Math.Min(a.X, b.X), x2 As Double = Math.Max(a.X, b.X)
        Dim y1 As Double = Math.Min(a.Y, b.Y), y2 As Double = Math.Max(a.Y, b.Y)
        ' Un clic sin arrastrar marca un cuadrado de lado nTamMinimo centrado en el punto
        If Math.Abs(pFin.X - pInicio.X) < 3 AndAlso Math.Abs(pFin.Y - pInicio.Y) < 3 Then
            x1 = a.X - nTamMinimo / 2 : x2 = a.X + nTamMinimo / 2
            y1 = a.Y - nTamMinimo / 2 : y2 = a.Y + nTamMinimo / 2
        End If
        repinta_box(x1, x2, y1, y2)
        RaiseEvent RatonEnAlto(CInt(x1), CInt(y1), CInt(x2), CInt(y2))
    End Sub

End Class
