Imports System.Drawing

''' <summary>
''' Draws on an off-screen bitmap and shows nothing on the control until Actualizar copies the
''' bitmap across. All coordinates are pixels of that bitmap, with no drawing scale.
''' </summary>
Public Class clsGrafico
    Implements IDisposable

    '-------------------------------------------------------------------------------------------------------------------
    'Declaraciones simplificadas de la clase
    'Año de creación: 2015
    'Lenguaje: VisualBasic 2010 (VBA)
    'Se puede dibujar sobre cualquier control que tenga el método CreateGraphics (Picturebox, Panel, PaintBox...)
    'En la actualidad, solo funciona a escala de pixel ya que no se tiene en cuenta ninguna escala de dibujo.
    '-------------------------------------------------------------------------------------------------------------------

    Private Grafico, GraficoBuffer As Graphics
    ''' <summary>
    ''' ImgBuffer keeps the control's size from construction. A later resize of the control does not
    ''' resize it, so drawing outside the original size is clipped.
    ''' </summary>
    Private ImgBuffer As Bitmap
    ''' <summary>
    ''' The back colour is read once here. Borrar clears to this value, not to the control's current
    ''' BackColor.
    ''' </summary>
    Private ColorFondo As Color

    '------------------------------------------------------------------------------------------
    'Inicialmente el constructor
    '------------------------------------------------------------------------------------------

    Public Sub New(ByVal controlADibujar As System.Windows.Forms.Control)
        'inicializo el lare al componente pasado como referencia


        Grafico = controlADibujar.CreateGraphics
        ' GDI+ throws when Width or Height is zero, so the control must already have a size when
        ' this object is built.
        ImgBuffer = New Bitmap(controlADibujar.Width, controlADibujar.Height)
        ' Every drawing method targets this buffer Graphics, never Grafico, which is used only to
        ' copy the finished frame.
        GraficoBuffer = Graphics.FromImage(ImgBuffer)
        ColorFondo = controlADibujar.BackColor


    End Sub


    'Sobrecarga para conseguir acceso al objeto graphics
    Public ReadOnly Property miGraficoAux() As Graphics
        Get
            ' This is the buffer, not the control, so drawing through it also stays hidden until
            ' Actualizar. It returns Nothing after Dispose.
            Return GraficoBuffer
        End Get
    End Property


    '////////////////////////////////////////////////
    'EDICIÓN BÁSICA
    '////////////////////////////////////////////////

    '************************************************
    'FICHERO: clsGrafico.vb

    'DESCRIPCIÓN
    '       Refresca el frame dibujando la imagen en el objeto que se esta dibujando
    '****************************************************************************************

    Public Sub Actualizar()
        'pinto la imagen final sobre el objeto grafico donde dibujo

        Grafico.DrawImage(ImgBuffer, 0, 0)
    End Sub


    '************************************************
    'Limpia el control donde estoy dibujando
    'FICHERO: clsGrafico.vb

    'DESCRIPCIÓN
    '       Limpia la imagen utilizada para pintar, es decir la borra pero no la pinta, por lo que no se ve hasta que se llame a refrescar.
    '****************************************************************************************

    Public Sub Borrar()
        'Borro la imagen que uso como área de dibujo
        GraficoBuffer.Clear(ColorFondo)
    End Sub


    '////////////////////////////////////////////////
    'DIBUJO DE FIGURAS GEOMÉTRICAS
    '////////////////////////////////////////////////

    Public Sub DibujarCirculo(ByVal x As Integer, ByVal y As Integer, ByVal radio As Integer, ByVal miLapiz As Pen, ByVal miBrocha As Brush)
        'Si hay un objeto brocha especificado para rellenar

        If Not miBrocha Is Nothing Then
            'relleno el círculo con mi broha
            GraficoBuffer.FillEllipse(miBrocha, CSng(x - radio), CSng(y - radio), CSng(radio * 2), CSng(radio * 2))
        End If


        ' The fill is drawn before the outline so the outline stays visible over the fill's edge.
        ' Either part is skipped when its object is Nothing.
        If Not miLapiz Is Nothing Then
            'Si hay un objeto pluma especificado para dibujar las líneas
            'dibujo el circulo

            GraficoBuffer.DrawEllipse(miLapiz, x - radio, y - radio, radio * 2, radio * 2)
        End If

    End Sub

    ''' <summary>
    ''' The Single coordinates are narrowed to Integer with VB rounding to even, so 2.5 becomes 2
    ''' and 3.5 becomes 4.
    ''' </summary>
    Public Sub DibujarCirculo(ByVal punto As PointF, ByVal radio As Integer, ByVal miLapiz As Pen, ByVal miBrocha As Brush)
        'Llamo a la sobrecarga de sub incluyendo el miembro x e y del punto
        DibujarCirculo(punto.X, punto.Y, radio, miLapiz, miBrocha)
    End Sub

    '********************************************************************************************************************
    'DIBUJA UNA IMAGEN en las coordenadas suministradas con el tamaño de la imagen

    Public Sub DibujarImagen(ByVal x As Integer, ByVal y As Integer, ByVal miImagen As Image)

        ' This overload draws the image at its physical size, so an image whose DPI differs from
        ' the buffer's comes out scaled.
        GraficoBuffer.DrawImage(miImagen, x, y)
    End Sub

    'Sobrecaraga que permite pasar las coordenadas como un punto
    Public Sub DibujarImagen(ByVal punto As PointF, ByVal miImagen As Image)
        ' The point is narrowed to Integer with the same rounding as the circle overload.
        DibujarImagen(punto.X, punto.Y, miImagen)
    End Sub


    'Sobrecaraga que permite pasar el archivo de imagen que se va a cargar
    Public Sub DibujarImagen(ByVal x As Integer, ByVal y As Integer, ByVal fichImagen As String)
        ' The file is loaded on every call, and a missing or unreadable file throws here.
        Using Imagen As New Bitmap(fichImagen)
            DibujarImagen(x, y, Imagen)
        End Using
    End Sub

    'Sobrecaraga que permite pasar el archivo de imagen que se va a cargar
    Public Sub DibujarImagen(ByVal punto As PointF, ByVal fichImagen As String)
        Using Imagen As New Bitmap(fichImagen)
            DibujarImagen(punto.X, punto.Y, Imagen)
        End Using
    End Sub

    '********************************************************************************************************************
    'DIBUJA UNA IMAGEN  en las coordenadas suministradas con el tamaño de la imagen y con un ancho, un alto y una imagen concretos
    Public Sub DibujarImagen(ByVal x As Integer, ByVal y As Integer, ByVal ancho As Integer, ByVal alto As Integer, ByVal fichImagen As String)
        ' The image is stretched to exactly ancho by alto, whatever its aspect ratio.
        Using Imagen As New Bitmap(fichImagen)
            ' Drawing goes straight to the buffer rather than through the Image overload, because that
            ' overload has no size.
            GraficoBuffer.DrawImage(Imagen, x, y, ancho, alto)
        End Using
    End Sub

    '********************************************************************************************************************
    'DIBUJA UNA LÍNEA ENTRE DOS PUNTOS
    Public Sub DibujarLinea(ByVal x1 As Integer, ByVal y1 As Integer, ByVal x2 As Integer, ByVal y2 As Integer, ByVal miLapiz As Pen)
        'Dibujo la linea con el objeto pluma que me han pasado
        GraficoBuffer.DrawLine(miLapiz, x1, y1, x2, y2)



    End Sub
    'Sobrecarga a través de puntos
    Public Sub DibujarLinea(ByVal punto1 As PointF, ByVal punto2 As PointF, ByVal miLapiz As Pen)
        ' Unlike the integer overload, a Nothing pen here draws nothing.
        If Not miLapiz Is Nothing Then GraficoBuffer.DrawLine(miLapiz, punto1, punto2)
    End Sub

    '********************************************************************************************************************
    'DIBUJA UN POLÍGONO EN LA SUPERFICIE GRÁFICA
    'Requiere de la declaración de un array de puntos (scnPts)
    Public Sub DibujarPoligono(ByVal scnPts() As PointF, ByVal miLapiz As Pen, ByVal miBrocha As Brush)
        ' The fill comes first so the outline drawn next is not covered by it.
        If Not miBrocha Is Nothing Then GraficoBuffer.FillPolygon(miBrocha, scnPts)
        If Not miLapiz Is Nothing Then GraficoBuffer.DrawPolygon(miLapiz, scnPts)
    End Sub


    '********************************************************************************************************************
    'DIBUJA UN RECTÁNGULO EN LA PANTALLA  con un único color
    Public Sub DibujarRectangulo(ByVal x As Integer, ByVal y As Integer, ByVal ancho As Integer, ByVal alto As Integer, ByVal color As Color)
        'Creo la brocha con la que se va a rellenar el rectangulo y su tamaño
        Using miBrocha As New SolidBrush(color)

            'dibujo el rectangulo
            GraficoBuffer.FillRectangle(miBrocha, x, y, ancho, alto)
        End Using

    End Sub

    'Rectangulo 2 colores
    Public Sub DibujarRectangulo(ByVal x As Integer, ByVal y As Integer, ByVal ancho As Integer, ByVal alto As Integer, ByVal color1 As Color, ByVal color2 As Color)

        'Creo la brocha con la que se va a rellenar el rectangulo y su tamaño

        Dim elRectangulo As New Rectangle(x, y, ancho, alto)
        ' In Vertical mode color1 is at the top edge and color2 at the bottom. A rectangle with
        ' zero width or height makes this brush throw.
        Using miBrocha As New Drawing2D.LinearGradientBrush(elRectangulo, color1, color2, Drawing2D.LinearGradientMode.Vertical)

            'dibujo el rectangulo
            GraficoBuffer.FillRectangle(miBrocha, elRectangulo)
        End Using

    End Sub

    '********************************************************************************************************************
    'Dibuja un rectangulo con pluma y brocha

    Public Sub DibujarRectangulo(ByVal x As Integer, ByVal y As Integer, ByVal ancho As Integer, ByVal alto As Integer, ByVal miLapiz As Pen, ByVal miBrocha As Brush)
        'Creo la región con la que se va a rellenar el rectangulo y su tamaño
        Dim region As New Rectangle(x, y, ancho, alto)

        'Creo la brocha con la que el objeto Brush por que cualquier objeto
        '(Blalco, pattern, gradiante, SolidColor, etc...)
        'dibujo el rectangulo
        If Not miBrocha Is Nothing Then
            ' The fill covers exactly ancho by alto pixels.
            GraficoBuffer.FillRectangle(miBrocha, region)
        End If

        'Dibujo el rectangulo de la pluma
        If Not miLapiz Is Nothing Then
            ' A 1-pixel pen outline spans one extra pixel: a 10x10 rectangle covers 11x11, so it
            ' overhangs the fill on the right and bottom.
            GraficoBuffer.DrawRectangle(miLapiz, region)
        End If
    End Sub

    '********************************************************************************************************************
    'Libero los recursos gráficos
    '***********************************
    Public Sub Dispose() Implements IDisposable.Dispose

        'busco si se ha llamado antes a dispose
        If Not Grafico Is Nothing Then
            ' Grafico set to Nothing marks this object as disposed, so a second Dispose does
            ' nothing. Any drawing call after that fails on the Nothing fields.
            Grafico.Dispose()
            GraficoBuffer.Dispose()
            ImgBuffer.Dispose()
            Grafico = Nothing
            GraficoBuffer = Nothing
            ImgBuffer = Nothing
        End If
    End Sub


    '********************************************************************************************************************
    'ESCRIBE UN TEXTO EN UNA DETERMINADA LOCALIZACIÓN DE LA PANTALLA PERMITIENDO TENER COLOR DE LA FUENTE, TAMAÑO Y TIPO.
    Public Sub Escribir(ByVal Texto As String, ByVal x As Integer, ByVal y As Integer, ByVal tamano As Integer, ByVal color As Color)
        'Creo la fuente que se va a escribir (sólo nombre y tamaño)
        'Si quiero poner una fuente concreta cambiaria el nombre de fuente

        '*************************************************************************
        'TAMAÑO EN PIXEL [GraphicsUnit.Pixel]
        Using miFuente As New Font("Arial", tamano, GraphicsUnit.Pixel)

            ' tamano is in pixels because of GraphicsUnit.Pixel, so 12 gives a 12-pixel em height at
            ' any screen DPI.
            Escribir(Texto, x, y, miFuente, color)
        End Using

    End Sub

    '----------------------------------------------------------------------------------------------------------------------------------------------------------
    Public Sub Escribir(ByVal Texto As String, ByVal x As Integer, ByVal y As Integer, ByVal fuente As Font, ByVal color As Color)
        'el color de letra siempre es utilizar brocha en el objeto de graphics

        Using Brocha As New SolidBrush(color)

            'pinto el caracter con la propia brocha
            GraficoBuffer.DrawString(Texto, fuente, Brocha, x, y)
        End Using

    End Sub
End Class
