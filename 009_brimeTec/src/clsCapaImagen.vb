' Wraps one in-memory picture as a map layer that is stretched over the inherited BND bounds.
' ficheroCapaLee loads the picture from disk and records its pixel size and file details in
' Archivo. dibujar takes the part of BND that falls inside the current view and maps it twice:
' onto the canvas and onto the picture's own pixels. ficheroCapaEscribe saves the picture back in
' a format chosen by the file extension. The layer has no table, no countable elements and no
' identify results, and its XML form is an empty element.
Imports belroNor.GestorParametros
Imports System.Xml
Imports funHidro
Imports System.Drawing

''' <summary>
''' Capa con imágenes que se superponen con algún tipo de georreferenciación incorporada
''' </summary>
<Serializable()> _
Public Class clsCapaImagen
    Inherits clsCapa

    '----- campos
    Private miImagen As System.Drawing.Image
    ''' <summary>
    ''' nAlto and nAncho hold the picture's pixel height and width. ficheroCapaLee sets them and
    ''' copiaClase copies them; they are zero until a picture has been read.
    ''' </summary>
    Private nAlto, nAncho As Single

    '----- propiedades
    Public Overrides Function TablaCapa() As funGene.clsTabla

        ' The layer has no attribute table, so callers always get Nothing.
        Return Nothing
    End Function

#Region "constructores de la clase"

    ''' <summary>
    ''' Constructor por defecto de la capa de imágenes ráster
    ''' </summary>
    Public Sub New()
        MyBase.New()
        miImagen = Nothing
        ' Sets the image file filter and the "bmp" default extension after the base constructor
        ' has run.
        Me.iniciaClase()
    End Sub

    ''' <summary>
    ''' Constructor con nombre de la capa
    ''' </summary>
    ''' <param name="nombreCapa">nombre de la capa</param>
    Public Sub New(ByVal nombreCapa As String)
        Me.New()
        Me.Nombre = nombreCapa
        Me.Tipo_Capa = TipoCapa.tipoImagen
    End Sub

    ''' <summary>
    ''' constructor por copia de una clase pasada
    ''' </summary>
    Public Sub New(ByVal miCapaOri As clsCapaImagen, ByVal bClonaCapa As Boolean)
        ' The new layer starts with the source's name, then copiaClase takes the image fields and
        ' the base data. With bClonaCapa False, both layers share the same Image object.
        Me.New(miCapaOri.Nombre)
        Me.copiaClase(CType(miCapaOri, clsCapa), bClonaCapa)
    End Sub

    ''' <summary>
    ''' constructor por un archivo existente
    ''' </summary>
    ''' <param name="eseArchi">archivo</param>
    Public Sub New(ByVal eseArchi As funGene.clsArchivo)
        Me.New()
        ' An empty file name or a read that returns False falls back to iniciaClase. The layer
        ' then keeps its defaults instead of what a failed load left behind.
        If eseArchi.NombreArchivo <> "" Then
            If Not ficheroCapaLee(eseArchi) Then
                Me.iniciaClase()
            End If
        Else
            Me.iniciaClase()
        End If
    End Sub

    Public Overloads Sub copiaClase(ByVal capaOri As clsCapa, ByVal bClonaElementos As Boolean)
        ' capaOri must really be a clsCapaImagen or the cast throws. The image fields are copied
        ' first and the base-class data after.
        Me.copiaClase(CType(capaOri, clsCapaImagen), bClonaElementos)
        MyBase.copiaClase(capaOri)
    End Sub

    Public Overloads Sub copiaClase(ByVal capaOri As clsCapaImagen, ByVal bClonaElementos As Boolean)

        nAlto = capaOri.nAlto
        nAncho = capaOri.nAncho
        ' Image.Clone gives an independent copy only when bClonaElementos is set. Otherwise, or
        ' when the source has no picture, this layer refers to the same object or to Nothing.
        If bClonaElementos And Not capaOri.miImagen Is Nothing Then
            miImagen = CType(capaOri.miImagen.Clone, System.Drawing.Image)
        Else
            miImagen = capaOri.miImagen
        End If

    End Sub

    Private Sub iniciaClase()
        Dim miColec As New ArrayList

        MyBase.iniciaClase()
        Me.Nombre = "Nueva imagen georreferenciada"
        Me.Filtro = strImage
        Me.ExtensionPorDefecto = "bmp"
        Me.Tipo_Capa = TipoCapa.tipoImagen
        miImagen = Nothing
        nAlto = 0
        nAncho = 0
    End Sub


#End Region

    Public Overrides Function Count() As Integer

        ' The picture is one undivided object, so there are no elements to count.
        Return 0
    End Function

    Public Overrides Function deSerializaCapa(ByVal nVersion As Integer, ByVal cabecera As String, ByVal doc As XmlDocument) As Boolean

        ' Nothing is read back, matching the empty element that serializaCapa writes, and the
        ' result is always True.
        Return True
    End Function

    Public Overrides Sub dibujar(ByRef draw As System.Drawing.Graphics, ByVal areaLienzo As System.Drawing.RectangleF, ByVal areaReal As funGene.clsGeoRectangulo, ByVal miLapiz As System.Drawing.Pen, ByVal miBrocha As System.Drawing.Brush, ByVal miColorSeleccion As Integer, Optional ByVal nModo As Integer = 0)
        Dim areaDibujo, areaOri As RectangleF

        ' Only the overlap of the view (areaReal) and the layer bounds (BND) is drawn. With no
        ' overlap the area is zero and the product test skips drawing.
        areaOri = System.Drawing.RectangleF.Intersect(areaReal.Rectangulo, BND.Rectangulo)
        'draw de la imagen
        If Not miImagen Is Nothing Then
            If areaOri.Width * areaOri.Height > 0 Then
                'situo el area
                Dim x1 As Integer = areaLienzo.Left
                Dim y1 As Integer = areaLienzo.Top

                'draw resto de imagen
                Dim ene, eme As Single
                areaOri = areaOri
                Dim x, y As Single
                x = areaOri.Left
                ' World y grows upward, so the on-screen top-left corner is the overlap's Left and
                ' Bottom, which is its largest y.
                y = areaOri.Bottom

                Dim x0, y0, ancho0, alto0 As Single
                Dim XX, YY As Integer

                ' Canvas example: an 800x600 canvas at (0,0) and a view from 0 to 1000 on both
                ' axes. An overlap with Left 200 and Bottom 700 lands at XX = 200*800/1000 = 160
                ' and YY = 600 - 700*600/1000 = 180. The subtraction from the canvas height flips
                ' the y axis.
                XX = x1 + CInt(CSng((x - areaReal.xMin) * areaLienzo.Width / (areaReal.xMax - areaReal.xMin)))
                YY = y1 + CInt(CSng(areaLienzo.Height - ((y - areaReal.yMin) * areaLienzo.Height / (areaReal.yMax - areaReal.yMin))))
                ancho0 = areaOri.Width * areaLienzo.Width / areaReal.Ancho
                alto0 = areaOri.Height * areaLienzo.Height / areaReal.Alto

                Dim areaRealPix, areaReaPix As System.Drawing.Rectangle
                ' The Single sizes are rounded to whole pixels when the Integer Rectangle is
                ' built.
                areaRealPix = New System.Drawing.Rectangle(XX, YY, ancho0, alto0)
                ' The same corner in picture pixels: with BND from 0 to 1000 and a 2000x2000
                ' picture, x = 200 gives 400 and y = 700 gives 2000 - 1400 = 600. It is flipped
                ' again because pixel rows count downward.
                XX = (x - BND.xMin) * miImagen.Width / BND.Ancho
                YY = miImagen.Height - ((y - BND.yMin) * miImagen.Height / BND.Alto)
                ancho0 = areaOri.Width * miImagen.Width / BND.Ancho
                alto0 = areaOri.Height * miImagen.Height / BND.Alto
                areaReaPix = New Rectangle(XX, YY, ancho0, alto0)

                ' DrawImage crops the source rectangle and scales it into the destination, so only
                ' the visible part of the picture is resampled.
                draw.DrawImage(miImagen, areaRealPix, areaReaPix, GraphicsUnit.Pixel)
            End If
        End If
        ' dibujarResto runs even when there is no picture or no overlap.
        Me.dibujarResto(draw, areaLienzo, areaReal)

    End Sub

    Public Overrides Function cambiaTabla(ByVal laTabla As funGene.clsTabla) As Boolean

        Return False
    End Function

    Public Overrides Function ficheroCapaEscribe(ByVal eseArchi As funGene.clsArchivo) As Boolean
        Dim bRes As Boolean

        bRes = False
        Try
            ' The extension's position in this list is the format index passed to num2Formato. An
            ' extension not listed gives a negative index and nothing is saved.
            Dim Formatos(5) As String
            Formatos(0) = "bmp"
            Formatos(1) = "jpg"
            Formatos(2) = "gif"
            Formatos(3) = "tif"
            Formatos(4) = "wmf"
            Formatos(5) = "emf"

            Dim i As Integer = funGene.funMatriz.EnMatriz(Formatos, eseArchi.ExtensionArchivo.ToLower)

            If i >= 0 Then
                ' If miImagen is Nothing or Save fails, the exception is swallowed and the method
                ' returns False.
                miImagen.Save(eseArchi.NombreCompleto, funGene.funMisce.num2Formato(i))
                eseArchi.Nombre = Me.Nombre
                eseArchi.Descripcion = Me.Descripcion
                eseArchi.Filtro = Me.Filtro
                eseArchi.Fecha = Now()
                Me.Archivo = eseArchi.clonaClase
                Me.HayCambios = False
                bRes = True
            End If

        Catch ex As Exception

        End Try
        ' bParaBorrar is cleared only after a successful save.
        If bRes Then Me.bParaBorrar = False

        Return bRes
    End Function

    Public Overrides Function ficheroCapaLee(ByVal eseArchi As funGene.clsArchivo) As Boolean
        Dim bRes As Boolean
        Dim c As System.Windows.Forms.Cursor
        Dim cap As clsCapaImagen = Nothing
        bRes = False
        ' The current cursor is saved here and restored after the Try block, on both success and
        ' failure.
        c = System.Windows.Forms.Cursor.Current
        System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.WaitCursor
        Try
            ' The file is read into memory first, so the image does not keep the file locked. The image is assigned
            ' before the size test, so a zero-size picture stays in the field even though the read
            ' reports False.
            miImagen = System.Drawing.Image.FromStream(New System.IO.MemoryStream(System.IO.File.ReadAllBytes(eseArchi.NombreCompleto)))
            If Not miImagen Is Nothing Then
                ' A picture with zero width or height is rejected.
                If miImagen.Width * miImagen.Height > 0 Then
                    ' A blank layer name in eseArchi is replaced by the file name.
                    If eseArchi.Nombre.Trim <> "" Then
                        Me.Nombre = eseArchi.Nombre
                    Else
                        Me.Nombre = eseArchi.NombreArchivo
                    End If
                    nAlto = miImagen.Height
                    nAncho = miImagen.Width

                    eseArchi.Nombre = Me.Nombre
                    eseArchi.Descripcion = Me.Descripcion
                    eseArchi.Filtro = Me.Filtro
                    ' The recorded date comes from the file on disk, not from the time of loading.
                    eseArchi.Fecha = funGene.funGene.dameLaFecha(eseArchi.NombreCompleto)
                    Me.Archivo = eseArchi.clonaClase

                    Me.HayCambios = False
                    bRes = True
                End If
            End If
        Catch e As Exception
            ' Read errors are shown to the user and the method returns False.
            MsgBox(e.Message, MsgBoxStyle.Exclamation, "La capa " & eseArchi.NombreArchivo & " no se ha podido cargar")
        End Try
        System.Windows.Forms.Cursor.Current = c
        Return bRes
    End Function

    Public Overrides Function identifica(ByVal nXX As Double, ByVal nYY As Double, ByVal nDistancia As Single, ByVal areaReal As funGene.clsGeoRectangulo, ByRef eseEle As funGene.clsGeoRectangulo, ByVal nOpcion As Integer) As System.Data.DataRow
        ' A picture has no identifiable rows, so both the out element and the result are Nothing.
        eseEle = Nothing
        Return Nothing
    End Function

    Public Overrides Function identificaFilas(ByVal aPuntos() As System.Drawing.PointF, ByVal nDistancia As Single, ByVal areaReal As funGene.clsGeoRectangulo) As System.Data.DataRow()
        Return Nothing
    End Function

    ''' <summary>
    ''' Does nothing; BND is left as it was set elsewhere.
    ''' </summary>
    Public Overrides Sub ReBound()

    End Sub

    Public Overrides Function serializaCapa(ByRef writer As System.Xml.XmlTextWriter) As Boolean

        ' Writes an empty capaImagen element; the picture itself is not written to XML.
        writer.WriteStartElement("capaImagen")
        writer.WriteEndElement()

        Return True
    End Function

End Class
