Imports System.ComponentModel
Imports System.Drawing.Drawing2D

' _________________________________________________________________
' Panel en malla de numFilas x numColus casillas de Tamaño pixeles,
' con un margen alrededor. Dibuja las líneas de la malla en ColorGrid
' y un brillo (GlowColor) en la casilla de GlowStartPoint o en todas.
' _________________________________________________________________
<ToolboxItem(True)> _
Public Class Grid
    Inherits System.Windows.Forms.Panel

    ''' <summary>
    ''' The value picks how OnPaint draws the glow. Ninguno, or an empty GlowColor, turns the glow
    ''' off.
    ''' </summary>
    Public Enum GlowStyles
        Ninguno = 0
        DesdePunto            ' brillo radial en la casilla de GlowStartPoint
        ReflexionLinealCentral_Vertical ' brillo lineal, más intenso en el centro vertical de la casilla
        Todos                 ' brillo en todas las casillas
    End Enum

    Private mGlowStyle As GlowStyles = GlowStyles.Ninguno
    Private mGlowColor As Color = Color.Empty
    ''' <summary>
    ''' A pixel position in client coordinates, not a cell index. OnPaint maps it to a cell through
    ''' casilla.
    ''' </summary>
    Private mGlowStart As Point
    ''' <summary>
    ''' ColorGrid set to Color.Empty suppresses the grid lines entirely.
    ''' </summary>
    Private mColorGrid As Color = SystemColors.ActiveCaption
    Private mMargen As Integer = 3
    Private mTam As Integer = 32
    Private mFilas As Integer = 1
    Private mColus As Integer = 1

    Public Sub New()
        Me.SetStyle(ControlStyles.ResizeRedraw Or ControlStyles.AllPaintingInWmPaint Or ControlStyles.OptimizedDoubleBuffer Or ControlStyles.UserPaint Or ControlStyles.SupportsTransparentBackColor, True)
    End Sub

    <Category("Malla"), DefaultValue(GetType(GlowStyles), "Ninguno")> _
    Public Property GlowStyle As GlowStyles
        Get
            Return mGlowStyle
        End Get
        Set(value As GlowStyles)
            mGlowStyle = value
            Invalidate()
        End Set
    End Property

    <Category("Malla")> _
    Public Property GlowColor As Color
        Get
            Return mGlowColor
        End Get
        Set(value As Color)
            mGlowColor = value
            Invalidate()
        End Set
    End Property

    <Category("Malla")> _
    Public Property GlowStartPoint As Point
        Get
            Return mGlowStart
        End Get
        Set(value As Point)
            mGlowStart = value
            Invalidate()
        End Set
    End Property

    <Category("Malla")> _
    Public Property ColorGrid As Color
        Get
            Return mColorGrid
        End Get
        Set(value As Color)
            mColorGrid = value
            Invalidate()
        End Set
    End Property

    <Category("Malla"), DefaultValue(3)> _
    Public Property Margen As Integer
        Get
            Return mMargen
        End Get
        Set(value As Integer)
            ' Margen, Tamaño, numFilas and numColus all resize the panel through ajustaTamaño.
            ' Each clamps its value first: the margin is at least 0, and the cell size and the
            ' counts are at least 1.
            mMargen = Math.Max(0, value)
            ajustaTamaño()
        End Set
    End Property

    ''' <summary>Lado de cada casilla, en pixeles</summary>
    <Category("Malla"), DefaultValue(32)> _
    Public Property Tamaño As Integer
        Get
            Return mTam
        End Get
        Set(value As Integer)
            mTam = Math.Max(1, value)
            ajustaTamaño()
        End Set
    End Property

    <Category("Malla"), DefaultValue(1)> _
    Public Property numFilas As Integer
        Get
            Return mFilas
        End Get
        Set(value As Integer)
            mFilas = Math.Max(1, value)
            ajustaTamaño()
        End Set
    End Property

    <Category("Malla"), DefaultValue(1)> _
    Public Property numColus As Integer
        Get
            Return mColus
        End Get
        Set(value As Integer)
            mColus = Math.Max(1, value)
            ajustaTamaño()
        End Set
    End Property

    '  El panel mide las casillas más el margen a cada lado
    Private Sub ajustaTamaño()
        ' The size follows from the cell counts rather than the other way round. For example, 4
        ' columns and 2 rows of 32 pixels with margin 3 give a 134×70 panel. Any Size set directly
        ' is overwritten on the next change to these properties.
        Me.Size = New Size(mColus * mTam + 2 * mMargen, mFilas * mTam + 2 * mMargen)
        Invalidate()
    End Sub

    '  Rectángulo de la casilla que contiene el punto
    Private Function casilla(ByVal p As Point) As Rectangle
        ' A point is mapped to the cell containing it and clamped into range, so points in the
        ' margin or outside the grid fall on the nearest edge cell. With margin 3 and size 32, X =
        ' 70 gives (70 − 3) \ 32 = 2, and the cell starts at x = 67.
        Dim nCol As Integer = Math.Min(mColus - 1, Math.Max(0, (p.X - mMargen) \ mTam))
        Dim nFil As Integer = Math.Min(mFilas - 1, Math.Max(0, (p.Y - mMargen) \ mTam))
        Return New Rectangle(mMargen + nCol * mTam, mMargen + nFil * mTam, mTam, mTam)
    End Function

    Protected Overrides Sub OnPaint(ByVal e As PaintEventArgs)
        MyBase.OnPaint(e)
        Dim g As Graphics = e.Graphics
        ' The glow is painted before the lines so the grid is drawn on top of it.
        If mGlowStyle <> GlowStyles.Ninguno AndAlso Not mGlowColor.IsEmpty Then
            Select Case mGlowStyle
                Case GlowStyles.DesdePunto
                    pintaBrilloRadial(g, casilla(mGlowStart))
                Case GlowStyles.ReflexionLinealCentral_Vertical
                    Dim r As Rectangle = casilla(mGlowStart)
                    Using br As New LinearGradientBrush(r, Color.FromArgb(0, mGlowColor), mGlowColor, LinearGradientMode.Vertical)
                        ' The factors 0, 1, 0 at positions 0, 0.5, 1 keep the brush at the
                        ' transparent start colour along the top and bottom edges. The full
                        ' GlowColor appears only across the middle of the cell.
                        Dim blend As New Blend(3)
                        blend.Factors = New Single() {0.0F, 1.0F, 0.0F}
                        blend.Positions = New Single() {0.0F, 0.5F, 1.0F}
                        br.Blend = blend
                        g.FillRectangle(br, r)
                    End Using
                Case GlowStyles.Todos
                    For nFil As Integer = 0 To mFilas - 1
                        For nCol As Integer = 0 To mColus - 1
                            pintaBrilloRadial(g, New Rectangle(mMargen + nCol * mTam, mMargen + nFil * mTam, mTam, mTam))
                        Next
                    Next
            End Select
        End If
        If Not mColorGrid.IsEmpty Then
            Using pen As New Pen(mColorGrid)
                ' There is one more line than cells in each direction. For 3 columns at size 32
                ' and margin 3, the vertical lines fall at x = 3, 35, 67 and 99.
                For nCol As Integer = 0 To mColus
                    Dim x As Integer = mMargen + nCol * mTam
                    g.DrawLine(pen, x, mMargen, x, mMargen + mFilas * mTam)
                Next
                For nFil As Integer = 0 To mFilas
                    Dim y As Integer = mMargen + nFil * mTam
                    g.DrawLine(pen, mMargen, y, mMargen + mColus * mTam, y)
                Next
            End Using
        End If
    End Sub

    Private Sub pintaBrilloRadial(ByVal g As Graphics, ByVal r As Rectangle)
        ' The ellipse is inscribed in the cell, so the brush fades from GlowColor at the cell
        ' centre to fully transparent at the ellipse's edge.
        Using path As New GraphicsPath()
            path.AddEllipse(r)
            Using br As New PathGradientBrush(path)
                br.CenterColor = mGlowColor
                br.SurroundColors = New Color() {Color.FromArgb(0, mGlowColor)}
                g.FillRectangle(br, r)
            End Using
        End Using
    End Sub
End Class
