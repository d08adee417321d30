' Renders a chart area onto a PictureBox canvas for the screen, for an exported image and for a
' printed page, as an IDibujable element. Position and size are held in a rectangle, but drawing
' sizes are taken from the picture box itself, and screen and printer margins are kept separately.
' The public dibujarClase overloads build a Graphics, either on an off-screen bitmap that is then
' handed to the box or directly on the control, and call the overridable dibujarClase that
' subclasses fill in. The dibujaResto event lets the owner paint extra layers on that same
' Graphics. generaImagen and print_PrintPage reuse these paths to return an image copy and to
' print one page.
Imports System.Drawing
Imports System.Windows.Forms
Imports funGene.funDeclara
Imports System.Drawing.Printing


Public Class clsPintaGrafico
    Implements funGene.funDeclara.IDibujable, IDisposable

    Private sNombre As String
    Private numID As Integer
    Private picMapa As PictureBox
    ''' <summary>
    ''' Keeps the picture box created by iniciaClase, so Dispose releases only that one even after
    ''' Lienzo has been pointed at another box.
    ''' </summary>
    Private picPropio As PictureBox
    Private nOrden As Integer

    Private bHeCambiado As Boolean
    Private bToyBorrao As Boolean


    Private bVisible As Boolean
    ''' <summary>
    ''' Backs Left, Top, Width and Height; drawing methods size their output from picMapa, not from
    ''' this rectangle.
    ''' </summary>
    Private miRectReal As Rectangle
    Private nAlto As Integer
    Private nAncho As Integer

    Private _tituloGrafico As clsTexto
    ''' <summary>
    ''' Selection colour held as a packed ARGB Integer rather than a Color.
    ''' </summary>
    Private nMapColorSel As Integer

    '----------------------------------------------
    Public marcoGrafica As Boolean
    '----------------------------------------------
    Public bordeSuperior As Integer
    ''' <summary>
    ''' Screen margins in pixels, subtracted from the drawing area by the overridable dibujarClase
    ''' to get the inner plot rectangle.
    ''' </summary>
    Public bordeInferior As Integer
    Public bordeIzquierdo As Integer
    Public bordeDerecho As Integer
    ''' <summary>
    ''' Printer margins used only by print_PrintPage to place and shrink the rendered page image.
    ''' </summary>
    Public bordeSuperiorImpresora As Integer
    Public bordeInferiorImpresora As Integer
    Public bordeIzquierdoImpresora As Integer
    Public bordeDerechoImpresora As Integer
    '----------------------------------------------
    Public bConservarRelacionAnchoAlto As Boolean = True ' 30-01-2014: para conservar la relación de aspecto del área de trabajo.
    '-------------------------------------------------
    Public Event actualizaLienzo As funGene.funDeclara.IDibujable.actualizaLienzoEventHandler Implements funGene.funDeclara.IDibujable.actualizaLienzo
    Public Event dibujaLienzo As funGene.funDeclara.IDibujable.dibujaLienzoEventHandler Implements funGene.funDeclara.IDibujable.dibujaLienzo
    ''' <summary>
    ''' Raised after the chart is drawn so the owner can paint more on the same Graphics; the Byte
    ''' is 0 for screen and print draws and the caller's nTipoSobrecarga in generaImagen.
    ''' </summary>
    Public Event dibujaResto(G As Graphics, nTipoSobrecarga As Byte)
    '------------------------------------------------------------
    Public Event refrescaLienzo As funGene.funDeclara.IDibujable.refrescaLienzoEventHandler Implements funGene.funDeclara.IDibujable.refrescaLienzo

    '------------------------------------------------------------

    Property Borra As Boolean Implements funGene.funDeclara.IDibujable.Borra
        Get
            Return bToyBorrao
        End Get
        Set(value As Boolean)
            bToyBorrao = value
        End Set
    End Property

    Property HayCambios As Boolean Implements funGene.funDeclara.IDibujable.HayCambios
        Get
            Return bHeCambiado
        End Get
        Set(value As Boolean)
            bHeCambiado = value
        End Set
    End Property

    Property Height As Integer Implements funGene.funDeclara.IDibujable.Height
        Get
            Return miRectReal.Height
        End Get
        Set(value As Integer)
            miRectReal.Height = value
        End Set
    End Property

    Property Index As Integer Implements funGene.funDeclara.IDibujable.Index
        Get
            Return numID
        End Get
        Set(value As Integer)
            numID = value
        End Set
    End Property

    Property Left As Integer Implements funGene.funDeclara.IDibujable.Left
        Get
            Return miRectReal.Left
        End Get
        Set(value As Integer)
            miRectReal.X = value
        End Set
    End Property

    Property Lienzo As PictureBox Implements funGene.funDeclara.IDibujable.Lienzo
        Get
            Return picMapa
        End Get
        Set(value As PictureBox)
            picMapa = value
        End Set
    End Property

    Property Nombre() As String Implements funGene.funDeclara.IDibujable.Nombre
        Get
            Return Me.sNombre
        End Get
        Set(ByVal value As String)
            ' A blank or whitespace-only name is ignored and the previous name stays.
            If value.Trim.Length > 0 Then
                Me.sNombre = value
            End If
        End Set
    End Property

    Public Property Orden As Integer Implements funGene.funDeclara.IDibujable.Orden
        Get
            Return nOrden
        End Get
        Set(Value As Integer)
            nOrden = Value
        End Set
    End Property


    Public ReadOnly Property Tipo As funGene.funDeclara.eTiposForm Implements funGene.funDeclara.IDibujable.Tipo
        Get
            Return funGene.funDeclara.eTiposForm.GRAFICO
        End Get
    End Property

    Property Top As Integer Implements funGene.funDeclara.IDibujable.Top
        Get
            Return miRectReal.Top
        End Get
        Set(value As Integer)
            miRectReal.Y = value
        End Set
    End Property

    Property Visible As Boolean Implements funGene.funDeclara.IDibujable.Visible
        Get
            Return bVisible
        End Get
        Set(value As Boolean)
            bVisible = value
        End Set
    End Property


    Property Width As Integer Implements funGene.funDeclara.IDibujable.Width
        Get
            Return miRectReal.Width
        End Get
        Set(value As Integer)
            miRectReal.Width = value
        End Set
    End Property

    Public Property ColorSeleccion() As Integer
        Get
            Return nMapColorSel
        End Get
        Set(Value As Integer)
            nMapColorSel = Value
        End Set
    End Property

    '--------------------------------------------------------------
    Public Property TituloGrafico() As clsTexto
        Get
            Return _tituloGrafico
        End Get
        Set(ByVal value As clsTexto)
            _tituloGrafico = value
        End Set
    End Property


    ''' <summary>
    ''' Reads and writes the title object directly, so it needs TituloGrafico to hold an object;
    ''' iniciaClase creates one.
    ''' </summary>
    Public Property MostrarTituloGrafico() As Boolean
        Get
            Return _tituloGrafico.Visible
        End Get
        Set(ByVal value As Boolean)
            _tituloGrafico.Visible = value
        End Set
    End Property

    '----------------------------------------------------
    Public Sub New()
        MyBase.New()

        iniciaClase()

    End Sub

    Public Sub New(ByVal _ID As Integer, ByVal _nombre As String)
        Me.New()

        numID = _ID
        sNombre = _nombre
    End Sub
    ''' <summary>
    ''' The new instance first runs iniciaClase, so it owns its own picture box, then copiaClase
    ''' overwrites its fields with this instance's values.
    ''' </summary>
    Public Function clonaClase() As clsPintaGrafico
        Dim oNueva As clsPintaGrafico

        oNueva = New clsPintaGrafico

        oNueva.copiaClase(Me)

        Return oNueva
    End Function
    '----------------------------------------------------
    Public Sub copiaClase(ByVal oClaseOri As clsPintaGrafico)
        ' A shallow copy: picMapa and _tituloGrafico end up as the same objects in both instances,
        ' so a clone draws on the source's picture box and changes to the title show in both,
        ' while picPropio is not copied and the clone still disposes only the box it created.
        With oClaseOri

            sNombre = oClaseOri.sNombre
            numID = oClaseOri.numID
            picMapa = oClaseOri.picMapa
            nOrden = oClaseOri.nOrden
            bHeCambiado = oClaseOri.bHeCambiado
            bToyBorrao = oClaseOri.bToyBorrao
            bVisible = oClaseOri.bVisible
            miRectReal = oClaseOri.miRectReal
            nAlto = oClaseOri.nAlto
            nAncho = oClaseOri.nAncho
            '------------------------------------------------
            _tituloGrafico = oClaseOri._tituloGrafico

            nMapColorSel = oClaseOri.nMapColorSel

            marcoGrafica = oClaseOri.marcoGrafica

            bordeSuperior = oClaseOri.bordeSuperior
            bordeInferior = oClaseOri.bordeInferior
            bordeIzquierdo = oClaseOri.bordeIzquierdo
            bordeDerecho = oClaseOri.bordeDerecho

            bordeSuperiorImpresora = oClaseOri.bordeSuperiorImpresora
            bordeInferiorImpresora = oClaseOri.bordeInferiorImpresora
            bordeIzquierdoImpresora = oClaseOri.bordeIzquierdoImpresora
            bordeDerechoImpresora = oClaseOri.bordeDerechoImpresora
        End With
    End Sub
    '----------------------------------------------------
    Protected Sub iniciaClase()

        sNombre = ""
        numID = 0
        ' The canvas starts as a new picture box with a 100x100 bitmap, so picMapa.Image is never
        ' empty for generaImagen or dibuja before a real canvas is assigned.
        picMapa = New PictureBox
        picPropio = picMapa
        picMapa.Image = New Bitmap(100, 100)
        nOrden = 0
        bHeCambiado = False
        bToyBorrao = False

        bVisible = True
        miRectReal = New Rectangle
        nAlto = 100
        nAncho = 100

        Using fuenteTitulo As New Font("Arial", 12, FontStyle.Bold)
            _tituloGrafico = New clsTexto(0, 0, "", fuenteTitulo, Color.Black, AlineacionesTexto.CC, 0)
        End Using

        ' Default selection colour: opaque, red 128, green 255, blue 255, stored as its ARGB
        ' integer.
        nMapColorSel = Color.FromArgb(255, 128, 255, 255).ToArgb
        '--------------------------------------
        Me.marcoGrafica = False
        ' The left margin is larger than the other three; all are in pixels of the drawing area.
        Me.bordeIzquierdo = 20
        Me.bordeSuperior = 10
        Me.bordeDerecho = 10
        Me.bordeInferior = 10
        '---------------------------------------
        Me.bordeSuperiorImpresora = 10
        Me.bordeInferiorImpresora = 15
        Me.bordeIzquierdoImpresora = 10
        Me.bordeDerechoImpresora = 15
    End Sub

#Region " Miembros de IDisposable "

    Private disposedValue As Boolean = False		' Para detectar llamadas redundantes

    ' IDisposable
    Protected Overridable Sub Dispose(ByVal disposing As Boolean)
        If Not Me.disposedValue Then
            ' Only the picture box this instance created is disposed, with its image; a box
            ' assigned later through Lienzo is left to its owner.
            If disposing AndAlso picPropio IsNot Nothing Then
                If picPropio.Image IsNot Nothing Then
                    picPropio.Image.Dispose()
                End If
                picPropio.Dispose()
            End If
        End If
        Me.disposedValue = True
    End Sub

#Region " IDisposable Support "
    ' Visual Basic agrega este código para implementar correctamente el modelo Desechable.
    Public Sub Dispose() Implements IDisposable.Dispose
        ' No cambie este código. Ponga el código de limpieza en Dispose(ByVal disposing As Boolean).
        Dispose(True)
        GC.SuppressFinalize(Me)
    End Sub
#End Region

#End Region

    ''' <summary>
    ''' Replaces the box's content with a blank bitmap of the box's size filled with its BackColor;
    ''' the bitmap is handed over through cierraLienzo before the local copy is disposed.
    ''' </summary>
    Public Sub borraLienzo()
        Dim miMapaBits As Bitmap
        Dim lienzoI As Graphics

        miMapaBits = New Bitmap(picMapa.Width, picMapa.Height)

        lienzoI = preparaLienzo(miMapaBits, False)
        lienzoI.Clear(Lienzo.BackColor)
        cierraLienzo(picMapa, miMapaBits, False)

        lienzoI.Dispose()
        miMapaBits.Dispose()
    End Sub

    '-------------------------------------------------
    ' 27-04-2011: respeta la relacion del tamaño inicial del lienzo
    Public Function dibuja(ByVal G As Graphics, ByVal nAncho As Single, ByVal nAlto As Single) As RectangleF Implements funGene.funDeclara.IDibujable.dibuja
        Try
            Dim areaOri As RectangleF

            ' With the aspect flag set, funGDI.ajustaAreaLienzo fits the canvas image bounds into
            ' the target size and the chart is drawn in that fitted area instead of the full
            ' nAncho by nAlto.
            If bConservarRelacionAnchoAlto Then
                ' dibujo las lineas con la relación realAncho/Alto = 1
                areaOri = funGDI.ajustaAreaLienzo(Me.Lienzo.Image.GetBounds(GraphicsUnit.Pixel), New RectangleF(0, 0, nAncho, nAlto), 10)
            Else
                ' dibujo las lineas con la relación realAncho/Alto = realAltoLienzo/realAnchoLienzo
                areaOri = New RectangleF(0, 0, nAncho, nAlto)
            End If

            ' The whole target is cleared even when only the fitted area is drawn, so the band
            ' around it takes the canvas BackColor.
            G.Clear(Me.Lienzo.BackColor)

            ' Draws with PaleGreen as the selection colour instead of ColorSeleccion, then lets
            ' the owner add its layers with type 0.
            Me.dibujarClase(G, areaOri, True, Color.PaleGreen.ToArgb)
            RaiseEvent dibujaResto(G, 0)

            ' Returns the area actually used; any exception is caught and the function then
            ' returns an empty RectangleF.
            Return areaOri
        Catch ex As Exception

        End Try

    End Function


    ''' <summary>
    ''' Shortcut that always draws double-buffered and without raising dibujaResto.
    ''' </summary>
    Public Function dibujarClase(ByVal bRedibuja As Boolean, bCalidadDibu As Boolean, ByVal factorAumento As Single) As Boolean
        Return dibujarClase(bRedibuja, False, True, bCalidadDibu, True, factorAumento)
    End Function

    Public Function dibujarClase(ByVal bRedibujaClase As Boolean, bRedibujaResto As Boolean, bDobleBuffer As Boolean, ByVal bCalidadDibu As Boolean, Optional bResalte As Boolean = True, Optional factorAumento As Single = 1) As Boolean
        Dim alto As Single
        Dim ancho As Single
        Dim unLienzo As Graphics
        Dim miMapaBits As Bitmap = Nothing

        Dim altoResalteReal As Single
        Dim factorResalte As Single = factorAumento

        Dim anchoResalteReal As Single


        ancho = picMapa.Width
        alto = picMapa.Height

        anchoResalteReal = ancho * factorResalte
        altoResalteReal = alto * factorResalte

        ' A box whose width times height is below 10, such as 3x3, is treated as too small and
        ' nothing is drawn.
        If ancho * alto < 10 Then
            Return False
        End If

        '-------------------------
        If bDobleBuffer Then
            ' The buffer is scaled by factorAumento: a 200x100 box at factor 2 gives a 400x200
            ' bitmap, and the chart is drawn into a 400x200 area.
            miMapaBits = New Bitmap(CType(anchoResalteReal, Integer), CType(altoResalteReal, Integer))

            unLienzo = funGDI.preparaLienzo(miMapaBits, bCalidadDibu)
        Else
            ' Without buffering the Graphics comes from the control, and quality level 2 or 0 is
            ' set from bCalidadDibu.
            unLienzo = funGene.funMisce.getGraphicsObject(picMapa)
            funGDI.calidadDibujo(unLienzo, IIf(bCalidadDibu, 2, 0))
        End If

        ' Clearing only on a full redraw lets later calls paint over what is already there.
        If bRedibujaClase Then
            unLienzo.Clear(Me.picMapa.BackColor)
        End If

        ' Calls the overridable drawing method with mode 1 and the instance's own selection
        ' colour.
        Me.dibujarClase(unLienzo, New RectangleF(0, 0, anchoResalteReal, altoResalteReal), bRedibujaClase, Me.ColorSeleccion, 1)

        ' resto cosas pintadas en el lienzo_paint
        If bRedibujaResto Then
            RaiseEvent dibujaResto(unLienzo, 0)
        End If

        ' Only the buffered path has a bitmap to hand back to the picture box, brought back to
        ' the box's size (factorAumento draws it larger). The direct path has already drawn on screen.
        If bDobleBuffer Then
            ' At factor 1 the buffer already has the box's size and goes as it is.
            Dim miMapaBitsCaja As Bitmap = If(factorResalte = 1, miMapaBits, New Bitmap(miMapaBits, CInt(ancho), CInt(alto)))
            funGDI.cierraLienzo(picMapa, miMapaBitsCaja, True)
            If miMapaBitsCaja IsNot miMapaBits Then miMapaBitsCaja.Dispose()
        End If

        ' The Graphics and the buffer are disposed only after cierraLienzo has been given the
        ' bitmap.
        unLienzo.Dispose()
        If miMapaBits IsNot Nothing Then
            miMapaBits.Dispose()
        End If

        Return True
    End Function
    '-------------------------------------------------------------------------------------
    Public Overridable Function dibujarClase(ByVal G As Graphics, ByVal miAreaL As RectangleF, ByVal bRedibuja As Boolean, ByVal miColorSeleccion As Integer, Optional nModo As Integer = 0) As Boolean Implements funGene.funDeclara.IDibujable.dibujarClase
        Dim alto As Single
        Dim ancho As Single

        Dim xIni As Single
        Dim xFin As Single
        Dim yIni As Single
        Dim yFin As Single
        Dim bb As RectangleF

        yIni = Me.bordeSuperior
        yFin = miAreaL.Height - Me.bordeInferior

        xIni = Me.bordeIzquierdo
        xFin = miAreaL.Width - Me.bordeDerecho

        ancho = xFin - xIni
        alto = yFin - yIni

        bb = New RectangleF(xIni, yIni, ancho, alto)

        Return False
    End Function

    ''' <summary>
    ''' With bReDibuja the chart is first redrawn on the canvas through the three-argument
    ''' dibujarClase at quality on and factor 1, which does not raise dibujaResto.
    ''' </summary>
    Public Function generaImagen(ByVal bReDibuja As Boolean, ByVal nTipoSobrecarga As Byte) As Image Implements funGene.funDeclara.IDibujable.generaImagen
        Dim ii As System.Drawing.Bitmap
        Dim GG As Graphics

        Dim picImagen As PictureBox

        picImagen = New PictureBox

        If bReDibuja Then
            Me.dibujarClase(True, True, 1)
        End If

        ' Works on a copy of the canvas image, so extra layers painted for the export do not
        ' appear on screen.
        ii = New Bitmap(picMapa.Image)
        picImagen.Image = ii

        GG = Graphics.FromImage(ii)

        ' Extra layers are requested only when nTipoSobrecarga is above 0; with 0 the returned
        ' image is a plain copy of the canvas.
        If nTipoSobrecarga > 0 Then
            RaiseEvent dibujaResto(GG, nTipoSobrecarga)
        End If

        GG.Dispose()

        Return picImagen.Image
    End Function

    Public Sub print_PrintPage(ByVal sender As Object, ByVal e As System.Drawing.Printing.PrintPageEventArgs)

        Dim factorFidelidadPrint As Single
        Dim aTrabajo As System.Drawing.RectangleF
        Dim anchoTrabajo As Single
        Dim altoTrabajo As Single
        Dim miMapaBitsTrabajo As System.Drawing.Bitmap
        Dim graTrabajo As System.Drawing.Graphics

        Dim compostura As System.Drawing.Drawing2D.CompositingQuality
        Dim suavisa As System.Drawing.Drawing2D.SmoothingMode
        Dim interpola As System.Drawing.Drawing2D.InterpolationMode

        factorFidelidadPrint = 2

        compostura = Drawing2D.CompositingQuality.HighQuality
        suavisa = Drawing2D.SmoothingMode.HighQuality
        interpola = Drawing2D.InterpolationMode.HighQualityBicubic


        ' PaperSize gives portrait width and height in hundredths of an inch, so they are swapped
        ' for landscape.
        anchoTrabajo = If(e.PageSettings.Landscape, e.PageSettings.PaperSize.Height, e.PageSettings.PaperSize.Width)

        altoTrabajo = If(e.PageSettings.Landscape, e.PageSettings.PaperSize.Width, e.PageSettings.PaperSize.Height)

        ' Renders at twice the paper size for finer output: a portrait page of 827x1169 gives a
        ' 1654x2338 bitmap.
        anchoTrabajo *= factorFidelidadPrint
        altoTrabajo *= factorFidelidadPrint

        miMapaBitsTrabajo = New Bitmap(CType(anchoTrabajo, Integer), CType(altoTrabajo, Integer))

        graTrabajo = Graphics.FromImage(miMapaBitsTrabajo)

        graTrabajo.CompositingQuality = compostura
        graTrabajo.SmoothingMode = suavisa
        graTrabajo.InterpolationMode = interpola

        ' Uses the same path as the screen, including the aspect-ratio fit and the dibujaResto
        ' layers.
        Me.dibuja(graTrabajo, anchoTrabajo, altoTrabajo)


        e.Graphics.CompositingQuality = compostura
        e.Graphics.SmoothingMode = suavisa
        e.Graphics.InterpolationMode = interpola

        ' The image is scaled back to paper size, starting at the left and top printer margins and
        ' shrunk by the right and bottom ones. For 827 wide with defaults it starts at 10 and is
        ' 812 wide, ending at 822.
        e.Graphics.DrawImage(miMapaBitsTrabajo, Me.bordeIzquierdoImpresora, Me.bordeSuperiorImpresora, _
                             anchoTrabajo / factorFidelidadPrint - bordeDerechoImpresora, altoTrabajo / factorFidelidadPrint - Me.bordeInferiorImpresora)

        graTrabajo.Dispose()
        miMapaBitsTrabajo.Dispose()

        ' The chart always fits on a single page.
        e.HasMorePages = False

    End Sub
End Class
