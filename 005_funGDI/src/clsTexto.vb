' Keeps one text label with its position, font, colour, alignment, rotation and visibility, and
' draws it on a Graphics. Every escribeMe overload ends in the brush overload. That overload adds
' an offset to the stored point, maps the result from a real-world rectangle onto a canvas
' rectangle when the two differ, and passes the drawing to funGDI.pintaTexto. The colour lives
' inside the font object, so ColorFont, and any overload that reads it, needs miFuente to be set.
' clonaClase and copiaClase copy the font into a new object instead of sharing it.
Imports System.Drawing
Imports System.Drawing.Drawing2D

<Serializable()> _
Public Class clsTexto
    Private sTexto As String
    Private nXX As Single
    Private nYY As Single
    Private miFuente As clsFontSerializable
    Private sAlineacion As AlineacionesTexto
    Private nRotacion As Single
    Private bVisible As Boolean

    'Las coordenadas son con respecto al area de dibujo
    Public Function escribeMe(ByRef draw As Graphics, ByVal _XX As Single, ByVal _YY As Single, ByVal miBrocha As Brush) As RectangleF
        ' Both rectangles are the same 10x10 area, so no mapping happens and _XX and _YY are
        ' simply added to X and Y in canvas units.
        Return escribeMe(draw, New Rectangle(0, 0, 10, 10), New Rectangle(0, 0, 10, 10), _XX, _YY, miBrocha)
    End Function

    Public Function escribeMe(ByRef draw As Graphics, ByVal _XX As Single, ByVal _YY As Single) As RectangleF
        Return escribeMe(draw, New Rectangle(0, 0, 10, 10), New Rectangle(0, 0, 10, 10), _XX, _YY)
    End Function


    Public Function escribeMe(ByRef draw As Graphics, ByVal areaLienzo As RectangleF, ByVal areaReal As RectangleF, ByVal _XX As Single, ByVal _YY As Single, Optional ByVal bLaY_UTM As Boolean = False) As RectangleF
        'Espera como brocha un color solido
        Dim miBrocha As System.Drawing.Brush
        ' The brush is built from the font's own colour and is disposed once the drawing call
        ' returns.
        miBrocha = New System.Drawing.SolidBrush(Me.ColorFont)
        Dim cuadro As RectangleF = Me.escribeMe(draw, areaLienzo, areaReal, _XX, _YY, miBrocha, bLaY_UTM)
        miBrocha.Dispose()
        Return cuadro
    End Function


    Public Function escribeMe(ByRef draw As Graphics, ByVal areaLienzo As RectangleF, ByVal areaReal As RectangleF, ByVal _XX As Single, ByVal _YY As Single, ByVal oColorTexto As Color, Optional ByVal bLaY_UTM As Boolean = False) As RectangleF
        'Espera como brocha un color solido
        Dim miBrocha As System.Drawing.Brush
        miBrocha = New System.Drawing.SolidBrush(oColorTexto)
        Dim cuadro As RectangleF = Me.escribeMe(draw, areaLienzo, areaReal, _XX, _YY, miBrocha, bLaY_UTM)
        miBrocha.Dispose()
        Return cuadro
    End Function


    Public Function escribeMe(ByRef draw As Graphics, ByVal areaLienzo As RectangleF, ByVal areaReal As RectangleF, ByVal _XX As Single, ByVal _YY As Single, ByVal miBrocha As Brush, Optional ByVal bLaY_UTM As Boolean = False) As RectangleF
        Dim NuevaX As Single
        Dim NuevaY As Single
        Dim MinX As Single
        Dim MinY As Single

        ' Texto must not be Nothing, since Trim is called on it; text that is empty or only spaces
        ' draws nothing.
        Dim TextoQuePinto As String = Me.Texto.Trim
        Dim RectanguloRellenoTexto As New RectangleF

        MinX = areaLienzo.Left
        MinY = areaLienzo.Top

        If Me.Visible And Not TextoQuePinto = "" Then
            'A las coordenadas propias de la clase le sumo los incrementos X,Y
            NuevaX = Me.X + _XX
            NuevaY = Me.Y + _YY

            If areaReal <> areaLienzo Then
                ' Example: with areaReal X 100 and width 200 and a canvas left 0 and width 400,
                ' NuevaX 150 becomes 0 + 50 * 400 / 200 = 100. A zero-width areaReal gives an
                ' infinite or NaN coordinate, not an exception.
                NuevaX = MinX + (NuevaX - areaReal.X) * areaLienzo.Width / areaReal.Width

                If bLaY_UTM Then
                    ' With bLaY_UTM the Y axis is flipped and measured down from areaReal.Bottom.
                    ' For a real Y range of 0 to 100 on a canvas 200 high, NuevaY 25 maps to (100
                    ' - 25) * 2 = 150, while the other branch gives 25 * 2 = 50.
                    NuevaY = MinY + (areaReal.Bottom - NuevaY) * areaLienzo.Height / areaReal.Height
                Else
                    NuevaY = MinY + (NuevaY - areaReal.Y) * areaLienzo.Height / areaReal.Height
                End If

            End If

            'Pintar el simbolo enviando el estilo
            RectanguloRellenoTexto = funGDI.pintaTexto(draw, NuevaX, NuevaY, TextoQuePinto, Me.miFuente, miBrocha, Me.Alineacion, Me.Rotacion, True)
        End If
        ' The result is an empty RectangleF when the text is hidden or blank; otherwise it is the
        ' rectangle that pintaTexto reports.
        Return RectanguloRellenoTexto
    End Function

    'Sobrecargas
    Public Function TextHeight(ByVal draw As Graphics) As Single
        Return Me.TextHeight(draw, sTexto)

    End Function

    Public Function TextHeight(ByVal draw As Graphics, ByVal esteTexto As String) As Single
        ' miFuente is turned into a new Font through the widening operator of clsFontSerializable
        ' before the text is measured.
        Return draw.MeasureString(esteTexto, miFuente).Height

    End Function


    Public Function TextWidth(ByVal draw As Graphics) As Single
        Return Me.TextWidth(draw, sTexto)

    End Function

    Public Function TextWidth(ByVal draw As Graphics, ByVal esteTexto As String) As Single
        Return draw.MeasureString(esteTexto, miFuente).Width
    End Function


    Public Property Alineacion() As AlineacionesTexto
        Get
            Return sAlineacion
        End Get
        Set(ByVal value As AlineacionesTexto)
            sAlineacion = value
        End Set
    End Property

    Public Property Font() As clsFontSerializable
        Get
            Return miFuente
        End Get
        Set(ByVal value As clsFontSerializable)
            miFuente = value
        End Set
    End Property
    ''--------------------------------------------------------------------------------------
    <System.Xml.Serialization.XmlIgnore()> _
    Public Property ColorFont() As clsColorSerializable
        Get
            ' Reading or writing the colour goes through the font object, so replacing Font also
            ' replaces the colour.
            Return Me.miFuente.Color
        End Get
        Set(ByVal value As clsColorSerializable)
            Me.miFuente.Color = value
        End Set
    End Property


    Public Property Texto() As String
        Get
            Return sTexto
        End Get
        Set(ByVal value As String)
            sTexto = value
        End Set
    End Property

    Public Property Rotacion() As Single
        Get
            Return nRotacion
        End Get
        Set(ByVal value As Single)
            ' Every value goes through fMin with 359 and then fMax with 0 before it is stored,
            ' including the value given to the constructor.
            nRotacion = funGene.funMates.fMax(0, funGene.funMates.fMin(value, 359))
        End Set
    End Property


    Public Property Visible() As Boolean
        Get
            Return (bVisible)
        End Get
        Set(ByVal value As Boolean)
            bVisible = value
        End Set
    End Property


    Public Property X() As Single
        Get
            Return nXX
        End Get
        Set(ByVal value As Single)
            nXX = value

        End Set
    End Property

    Public Property Y() As Single
        Get
            Return nYY
        End Get
        Set(ByVal value As Single)
            nYY = value
        End Set
    End Property

    Public Sub New()
        iniciaClase()

    End Sub

    Public Sub New(ByVal _XX As Int32, ByVal _YY As Int32, ByVal Texto As String, ByVal FuenteLetras As System.Drawing.Font, ByVal _Color As Color, Optional ByVal _Alin As AlineacionesTexto = AlineacionesTexto.CC, Optional ByVal _Rota As Single = 0)
        Me.New()
        'Con inicializacion
        Me.nXX = _XX
        Me.nYY = _YY
        Me.Texto = Texto
        ' The Font converts through the widening operator, which sets the colour to black.
        ' ColorFont must be assigned after this line, or the given colour would be lost.
        Me.miFuente = FuenteLetras
        Me.ColorFont = _Color

        Me.Alineacion = _Alin
        Me.Rotacion = _Rota
    End Sub


    '--------------------------------------------------------------------------------

    Public Function clonaClase() As clsTexto
        clonaClase = New clsTexto
        clonaClase.copiaClase(Me)

    End Function

    '#####################################################################################################
    Public Sub copiaClase(ByVal eseTextoOri As clsTexto)

        'Identificacion general
        Me.sTexto = eseTextoOri.sTexto
        Me.nXX = eseTextoOri.nXX
        Me.nYY = eseTextoOri.nYY
        ' The font is copied into a new object, so changing ColorFont on the copy leaves the
        ' source's colour as it was.
        Me.miFuente = eseTextoOri.miFuente.clonaClase
        Me.sAlineacion = eseTextoOri.sAlineacion
        Me.nRotacion = eseTextoOri.nRotacion
        Me.bVisible = eseTextoOri.bVisible


    End Sub


    Private Sub iniciaClase()
        Me.sTexto = ""
        Me.nXX = 0
        Me.nYY = 0
        ' The wrapper keeps only name, size and style from this Font, so disposing it at End Using
        ' leaves miFuente usable.
        Using fuenteIni As New System.Drawing.Font("Arial", 11, FontStyle.Regular)
            Me.miFuente = New clsFontSerializable(fuenteIni, Color.Black)
        End Using
        Me.sAlineacion = AlineacionesTexto.CC
        Me.nRotacion = 0
        ' New labels start visible, unrotated, at the origin and with empty text.
        Me.bVisible = True

    End Sub
End Class
