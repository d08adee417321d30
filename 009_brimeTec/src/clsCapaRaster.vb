' Shows a georeferenced raster, either an ECW image or a binary elevation grid ("bin"), that is
' read from disk again, part by part, on each draw. ficheroCapaLee reads only the header and keeps
' the raster's rows, columns, cell steps and bounds, plus the value range for grids, with the file
' kept in Archivo. dibujar chooses a reader by the file extension and asks funECW for a bitmap
' covering just the visible overlap, at a size limited by Precision and by the raster size. Grids
' can then be tinted, and the bitmap is blended onto the canvas with the Transparencia alpha. Only
' precision and transparency go to and from XML.
Imports belroNor.GestorParametros
Imports System.Xml
Imports funHidro
Imports System.Drawing
Imports System.Drawing.Imaging

''' <summary>
''' define la clase de capa de imágenes ráster
''' </summary>
<Serializable()> _
Public Class clsCapaRaster
    Inherits clsCapa

    ''' <summary>
    ''' TipoImagen reports these values; ninguno means no file has been read successfully.
    ''' </summary>
    Public Enum TipoRaster
        ninguno = 0
        ECW = 1
        MDT = 10
    End Enum
#Region "campos de la capa"

    Private miTipo As TipoRaster
    ''' <summary>
    ''' nAlto and nAncho are raster rows and columns, and nPasoX and nPasoY the cell size in map
    ''' units. They limit the bitmap size in dibujar and, for ECW, give the bounds.
    ''' </summary>
    Private nAlto, nAncho, nPasoX, nPasoY As Single
    Private unidad As funECW.UnidadesLongitud
    ''' <summary>
    ''' nTransparencia is a percentage where 100, the default, draws opaque. nPrecision is the
    ''' percentage of canvas pixels requested from the file.
    ''' </summary>
    Private nTransparencia As Byte
    Private nPrecision As Byte
    Private bSeAvisa As Boolean
    ''' <summary>
    ''' zMin and zMax hold the grid's value range from the header. dibujar hands them to the grid
    ''' unless bRecalcular asks the grid to update its own parameters.
    ''' </summary>
    Private zMin, zMax As Single
    Private bRecalcular As Boolean
    ''' <summary>
    ''' nDesplazamiento shifts the two values passed to LoadPictureBin. nColor selects a tint: 1
    ''' red, 2 green, 3 blue.
    ''' </summary>
    Private nDesplazamiento As Byte
    Private nColor As Byte

#End Region

#Region "propiedades de la capa"


    ''' <summary>
    ''' Indica si se avisa de los errores de dibujo de la capa
    ''' </summary>
    Public Property AvisoError() As Boolean
        Get
            ' When False, dibujar fails without a message box; the same flag is passed to the ECW
            ' loader.
            Return Me.bSeAvisa
        End Get
        Set(ByVal Value As Boolean)
            Me.bSeAvisa = Value
        End Set
    End Property

    Public Property Desplazamiento() As Byte
        Get
            Return Me.nDesplazamiento
        End Get
        Set(ByVal Value As Byte)
            Me.nDesplazamiento = Value
        End Set
    End Property
    ''' <summary>
    ''' Values 1 to 3 choose which channel goes to funGDI.translate as 255; 0 skips tinting.
    ''' </summary>
    Public Property DesplazamientoColor() As Byte
        Get
            Return Me.nColor
        End Get
        Set(ByVal Value As Byte)
            Me.nColor = Value
        End Set
    End Property

    ''' <summary>
    ''' Número de pixels por pixel de imagen
    ''' </summary>
    Public Property Precision() As Byte
        Get
            ' No range check is made: 50 halves the requested bitmap size and 200 doubles it
            ' before the limits in dibujar apply.
            Return Me.nPrecision
        End Get
        Set(ByVal Value As Byte)
            Me.nPrecision = Value
        End Set
    End Property

    Public Property RecalcularValores() As Boolean
        Get
            Return Me.bRecalcular
        End Get
        Set(ByVal Value As Boolean)
            Me.bRecalcular = Value
        End Set
    End Property
    ''' <summary>
    ''' Función para devolver la tabla de información unida a la capa
    ''' </summary>
    Public Overrides Function TablaCapa() As funGene.clsTabla

        ' Returns whatever table the base class holds; cambiaTabla here never replaces it.
        Return Me.miTabla
    End Function

    ''' <summary>
    ''' Tipo de formato de imagen que tiene almacenada la capa
    ''' </summary>
    Public ReadOnly Property TipoImagen() As TipoRaster
        Get
            Return miTipo
        End Get
    End Property

    ''' <summary>
    ''' Transparencia de la capa (0 - transparencia, 100 - opacidad total)
    ''' </summary>
    Public Property Transparencia() As Byte
        Get
            ' Values of 100 or more draw opaque, since only values below 100 build an alpha
            ' matrix.
            Return Me.nTransparencia
        End Get
        Set(ByVal Value As Byte)
            Me.nTransparencia = Value
        End Set
    End Property


#End Region

#Region "constructores de la clase"

    ''' <summary>
    ''' Constructor por defecto de la capa de imágenes ráster
    ''' </summary>
    Public Sub New()
        MyBase.New()
        ' The defaults: no file type, opaque drawing, full precision, warnings on and no tint.
        Me.iniciaClase()
    End Sub

    ''' <summary>
    ''' Constructor con nombre de la capa
    ''' </summary>
    ''' <param name="nombreCapa">nombre de la capa</param>
    Public Sub New(ByVal nombreCapa As String)
        Me.New()
        Me.Nombre = nombreCapa
        Me.Tipo_Capa = TipoCapa.tipoRaster
    End Sub

    ''' <summary>
    ''' constructor por copia de una clase pasada
    ''' </summary>
    Public Sub New(ByVal miCapaOri As clsCapaRaster, ByVal bClonaCapa As Boolean)
        Me.New(miCapaOri.Nombre)
        ' All raster fields are value types, so bClonaCapa makes no difference to them.
        Me.copiaClase(CType(miCapaOri, clsCapa), bClonaCapa)
    End Sub

    ''' <summary>
    ''' constructor por un archivo existente
    ''' </summary>
    ''' <param name="eseArchi">archivo</param>
    Public Sub New(ByVal eseArchi As funGene.clsArchivo)
        Me.New()
        ' An empty file name or a failed read resets the layer to its defaults.
        If eseArchi.NombreArchivo <> "" Then
            If Not ficheroCapaLee(eseArchi) Then
                Me.iniciaClase()
            End If
        Else
            Me.iniciaClase()
        End If
    End Sub

    Public Overloads Sub copiaClase(ByVal capaOri As clsCapa, ByVal bClonaElementos As Boolean)
        ' capaOri must really be a clsCapaRaster or the cast throws. The raster fields are copied
        ' first and the base data after.
        Me.copiaClase(CType(capaOri, clsCapaRaster), bClonaElementos)
        MyBase.copiaClase(capaOri)

    End Sub

    Public Overloads Sub copiaClase(ByVal capaOri As clsCapaRaster, ByVal bClonaElementos As Boolean)

        miTipo = capaOri.miTipo
        nAlto = capaOri.nAlto
        nAncho = capaOri.nAncho
        nPasoX = capaOri.nPasoX
        nPasoY = capaOri.nPasoY
        unidad = capaOri.unidad
        nPrecision = capaOri.nPrecision
        nTransparencia = capaOri.nTransparencia
        bSeAvisa = capaOri.bSeAvisa
        zMin = capaOri.zMin
        zMax = capaOri.zMax
        bRecalcular = capaOri.bRecalcular
        nDesplazamiento = capaOri.nDesplazamiento
        nColor = capaOri.nColor

    End Sub

    Private Sub iniciaClase()

        MyBase.iniciaClase()
        Me.Nombre = "Nueva capa ráster"
        Me.Filtro = ""
        Me.ExtensionPorDefecto = ""
        Me.Tipo_Capa = TipoCapa.tipoRaster
        miTipo = TipoRaster.ninguno
        nAlto = 0
        nAncho = 0
        nPasoX = 0
        nPasoY = 0
        unidad = funECW.UnidadesLongitud.ninguna
        nTransparencia = 100
        nPrecision = 100
        bSeAvisa = True
        zMin = 0
        zMax = 0
        bRecalcular = False
        nDesplazamiento = 0
        nColor = 0
    End Sub


#End Region

    Public Overrides Function Count() As Integer

        ' A raster has no countable elements.
        Return 0
    End Function

    Public Overrides Function deSerializaCapa(ByVal nVersion As Integer, ByVal cabecera As String, ByVal doc As XmlDocument) As Boolean
        Dim nodito As XmlNode

        ' cabecera is an XPath prefix. A missing node keeps the current value, and text that is
        ' not a number from 0 to 255 makes CType throw.
        nodito = doc.SelectSingleNode(cabecera & "capaRaster/precision")
        If Not nodito Is Nothing Then
            Me.Precision = CType(nodito.InnerXml, Byte)
        End If

        nodito = doc.SelectSingleNode(cabecera & "capaRaster/transparencia")
        If Not nodito Is Nothing Then
            Me.Transparencia = CType(nodito.InnerXml, Byte)
        End If

        Return True
    End Function

    Public Overrides Sub dibujar(ByRef draw As System.Drawing.Graphics, ByVal areaLienzo As System.Drawing.RectangleF, ByVal areaReal As funGene.clsGeoRectangulo, ByVal miLapiz As System.Drawing.Pen, ByVal miBrocha As System.Drawing.Brush, ByVal miColorSeleccion As Integer, Optional ByVal nModo As Integer = 0)
        Dim areaDibujo, areaOri As RectangleF
        Dim miRaster As Bitmap = Nothing

        ' Nothing is drawn, and no warning is shown, when the view and BND do not overlap.
        areaOri = System.Drawing.RectangleF.Intersect(areaReal.Rectangulo, BND.Rectangulo)
        'draw de la imagen
        Dim Blue As Byte
        Dim escalaX As Single = 1
        Dim green As Byte
        Dim red As Byte
        Dim nX As Integer
        Dim nY As Integer
        Dim desplazaRojo As Byte
        Dim separacion As Single = 0.751  'evita las franjas aumentando el área inicial y final.

        If areaOri.Width * areaOri.Height > 0 Then

            Dim xMin, yMin, xMax, yMax As Single
            'cojo los límites para que no se chupe la separación del borde de la imagen.
            xMin = areaOri.Left + separacion
            yMin = areaOri.Top + separacion
            xMax = areaOri.Right - separacion
            yMax = areaOri.Bottom - separacion

            ' Precision 100 gives escalaX 1, one bitmap pixel per canvas pixel.
            escalaX = nPrecision / 100

            ' nY and nX are the overlap's size on the canvas times escalaX. For example, an
            ' overlap 300 canvas pixels wide at Precision 50 asks for 150 columns.
            nY = areaOri.Height * areaLienzo.Height / areaReal.Alto * escalaX
            nX = areaOri.Width * areaLienzo.Width / areaReal.Ancho * escalaX

            ' The extension of the file kept by ficheroCapaLee picks the reader. Any other
            ' extension leaves miRaster Nothing and leads to the warning below.
            Select Case Archivo.ExtensionArchivo.ToLower
                Case "ecw"
                    Dim colus, filas As Integer
                    ' colus and filas count the cells that fit across and down the view, minus
                    ' one. Abs keeps them positive when a step is negative; a 1000-unit view with
                    ' a 2-unit step gives 499.
                    colus = areaReal.Ancho / Math.Abs(nPasoX) - 1
                    filas = areaReal.Alto / Math.Abs(nPasoY) - 1
                    ' The request is limited by the raster's own rows or columns and by the view's
                    ' cell count, and never drops below 1.
                    nY = funGene.funMates.fMax(1, funGene.funMates.fMin(funGene.funMates.fMin(nY, CInt(nAlto)), filas))
                    nX = funGene.funMates.fMax(1, funGene.funMates.fMin(funGene.funMates.fMin(nX, CInt(nAncho)), colus))
                    miRaster = funECW.LoadPictureECW(Archivo.NombreCompleto, xMin, xMax, yMin, yMax, nX, nY, bSeAvisa)
                Case "bin"
                    Dim ese As clsMallaSingle
                    Dim espacio As System.Drawing.Rectangle
                    Dim colus, filas As Integer

                    ' Reads the grid cells covering the view. A Nothing result skips drawing and
                    ' leads to the warning.
                    ese = funMDT.lecturaDatosBinaria(Archivo.NombreCompleto, areaReal, 0, 0)
                    If Not ese Is Nothing Then
                        colus = ese.Colus
                        filas = ese.Filas

                        nY = funGene.funMates.fMax(1, funGene.funMates.fMin(funGene.funMates.fMin(nY, CInt(nAlto)), filas))
                        nX = funGene.funMates.fMax(1, funGene.funMates.fMin(funGene.funMates.fMin(nX, CInt(nAncho)), colus))
                        ' Without recalculation the grid gets the range stored from the header, so
                        ' the same values map the same way in every view.
                        If bRecalcular Then
                            ese.actualizaParametros()
                        Else
                            ese.ValorMax = zMax
                            ese.ValorMin = zMin
                        End If

                        ' With Desplazamiento 40 the values passed are 215 and 20. The integer
                        ' division drops the half of an odd shift.
                        miRaster = funECW.LoadPictureBin(ese, nX, nY, 255 - nDesplazamiento, 0 + nDesplazamiento \ 2)

                        If Not miRaster Is Nothing Then
                            If nColor > 0 Then
                                Select Case nColor
                                    Case 1
                                        red = 255
                                    Case 2
                                        green = 255
                                    Case 3
                                        Blue = 255
                                End Select
                                ' An nColor above 3 still calls translate, with all three channels
                                ' at 0.
                                Call funGDI.funGDI.translate(miRaster, red, green, Blue, 0)
                            End If
                            ' Pixels of the Color.Transparent colour become see-through, letting
                            ' lower layers show.
                            miRaster.MakeTransparent(Color.Transparent)
                        End If
                    End If
            End Select
            If Not miRaster Is Nothing Then
                'situo el area
                Dim x1 As Integer = areaLienzo.Left
                Dim y1 As Integer = areaLienzo.Top

                'draw resto de imagen
                Dim ene, eme As Single
                areaOri = areaOri
                Dim x, y As Single
                x = areaOri.Left
                y = areaOri.Bottom

                Dim x0, y0, ancho0, alto0 As Single
                Dim XX, YY As Integer

                ' The overlap's left edge and largest y give the canvas corner, with y flipped
                ' against the canvas height. The size is the overlap scaled by the canvas-to-view
                ' ratio.
                XX = x1 + CInt(CSng((x - areaReal.xMin) * areaLienzo.Width / (areaReal.xMax - areaReal.xMin)))
                YY = y1 + CInt(CSng(areaLienzo.Height - ((y - areaReal.yMin) * areaLienzo.Height / (areaReal.yMax - areaReal.yMin))))
                ancho0 = areaOri.Width * areaLienzo.Width / areaReal.Ancho
                alto0 = areaOri.Height * areaLienzo.Height / areaReal.Alto

                Dim areaRealPix As System.Drawing.Rectangle
                ' The whole bitmap is the source because it was loaded for the overlap only.
                ' DrawImage stretches it to the destination, so a low Precision gives a coarser
                ' picture at the same size.
                areaRealPix = New System.Drawing.Rectangle(XX, YY, ancho0, alto0)
                'Si hay tranparencia
                If nTransparencia < 100 Then
                    Dim cmPT As ColorMatrix
                    Dim aPar As ImageAttributes
                    Dim alpha As Single
                    ' Transparencia 60 gives alpha 0.6. The matrix below multiplies each pixel's
                    ' alpha by it and leaves the colours unchanged.
                    alpha = nTransparencia / 100
                    'creo la nueva imagen
                    aPar = New ImageAttributes
                    cmPT = New ColorMatrix(New Single()() {New Single() {1, 0, 0, 0, 0}, New Single() {0, 1, 0, 0, 0}, New Single() {0, 0, 1, 0, 0}, New Single() {0, 0, 0, alpha, 0}, New Single() {0, 0, 0, 0, 1}})
                    aPar.SetColorMatrix(cmPT)
                    'dibujo la imagen
                    draw.DrawImage(miRaster, areaRealPix, 0, 0, miRaster.Width, miRaster.Height, GraphicsUnit.Pixel, aPar)
                    aPar.Dispose()
                    'sin transparencia
                Else
                    draw.DrawImage(miRaster, areaRealPix, 0, 0, miRaster.Width, miRaster.Height, GraphicsUnit.Pixel)
                End If
                ' A new bitmap is built on every draw and disposed here. dibujarResto runs only
                ' when something was drawn.
                miRaster.Dispose()
                Me.dibujarResto(draw, areaLienzo, areaReal)
            Else
                ' Failed loads warn only while AvisoError is on.
                If bSeAvisa Then
                    MsgBox("La capa " & Me.Nombre & " no se ha podido dibujar.", MsgBoxStyle.Exclamation, "Error de dibujo")
                End If
            End If
        End If

    End Sub

    Public Overrides Function cambiaTabla(ByVal laTabla As funGene.clsTabla) As Boolean

        Return False
    End Function

    Public Overrides Function ficheroCapaEscribe(ByVal eseArchi As funGene.clsArchivo) As Boolean
        Dim bBien As Boolean

        ' Writing rasters is not supported: bBien stays False, so the result is always False and
        ' bParaBorrar is never cleared.
        bBien = False

        If bBien Then Me.bParaBorrar = False
        Return bBien
    End Function

    Public Overrides Function ficheroCapaLee(ByVal eseArchi As funGene.clsArchivo) As Boolean
        Dim leeCapa As Boolean
        Dim ecw As funECW.ECWInfo

        leeCapa = False

        Select Case eseArchi.ExtensionArchivo.ToLower
            Case "ecw"
                ' LoadInfoECW fills ecw from the file header. A False result leaves the read
                ' failed with no message here.
                If funECW.LoadInfoECW(eseArchi.NombreCompleto, ecw) Then
                    Select Case ecw.unidad
                        ' Only metre units are accepted; any other unit shows a message and the
                        ' read returns False.
                        Case funECW.UnidadesLongitud.metros
                            If eseArchi.Nombre.Trim <> "" Then
                                Me.Nombre = eseArchi.Nombre
                            Else
                                Me.Nombre = eseArchi.NombreArchivo
                            End If
                            nAlto = ecw.alto
                            nAncho = ecw.ancho
                            nPasoX = ecw.pasoX
                            nPasoY = ecw.pasoY
                            ' The bounds run from the origin by columns times step and rows times
                            ' step. For example, 1000 columns of 0.5 from x = 5000 end at 5500.
                            MyBase.Make(ecw.xMin, ecw.yMin, ecw.xMin + nAncho * nPasoX, ecw.yMin + nAlto * nPasoY)

                            unidad = ecw.unidad
                            miTipo = TipoRaster.ECW
                            leeCapa = True
                        Case Else
                            MsgBox("El archivo " & eseArchi.NombreCompleto & " no está en metros.", MsgBoxStyle.Exclamation, "Error de lectura")
                    End Select
                End If
            Case "bin"
                Dim ese As clsMallaSingle
                ' Only the grid header is read here; dibujar reads the cells for each view.
                ese = funMDT.LecturaCabeceraBinaria(eseArchi.NombreCompleto)
                If Not ese Is Nothing Then
                    ' The layer name comes from the grid header, not from eseArchi.
                    Me.Nombre = ese.Nombre
                    nAlto = ese.Filas
                    nAncho = ese.Colus
                    nPasoX = ese.PasoMallaX
                    nPasoY = ese.PasoMallaY
                    MyBase.Make(ese.xMin, ese.yMin, ese.xMax, ese.yMax)
                    ' The minimum is raised to at least -10, so a header minimum of -9999 is
                    ' stored as -10. The maximum is kept as read.
                    zMin = funGene.funMates.fMax(-10, ese.ValorMin)
                    zMax = ese.ValorMax
                    ' ReBound runs after Make, once the bounds are in place.
                    Me.ReBound()
                    unidad = funECW.UnidadesLongitud.metros
                    miTipo = TipoRaster.MDT
                    leeCapa = True
                Else
                    MsgBox("El archivo " & eseArchi.NombreCompleto & " no se puede leer.", MsgBoxStyle.Exclamation, "Error de lectura")
                End If
        End Select

        ' On success the file record is updated and a copy is kept in Archivo, which dibujar uses
        ' to find and re-read the file.
        If leeCapa Then
            eseArchi.Nombre = Me.Nombre
            eseArchi.Descripcion = Me.Descripcion
            eseArchi.Filtro = Me.Filtro
            eseArchi.Fecha = funGene.funGene.dameLaFecha(eseArchi.NombreCompleto)
            Me.Archivo = eseArchi.clonaClase
            Me.HayCambios = False
        End If
        ' An extension other than ecw or bin returns False without any message.
        Return leeCapa
    End Function

    Public Overrides Function identifica(ByVal nXX As Double, ByVal nYY As Double, ByVal nDistancia As Single, ByVal areaReal As funGene.clsGeoRectangulo, ByRef eseEle As funGene.clsGeoRectangulo, ByVal nOpcion As Integer) As System.Data.DataRow
        ' Raster cells are not identified; the result is always Nothing.
        Return Nothing
    End Function

    Public Overrides Function identificaFilas(ByVal aPuntos() As System.Drawing.PointF, ByVal nDistancia As Single, ByVal areaReal As funGene.clsGeoRectangulo) As System.Data.DataRow()
        Return Nothing
    End Function

    Public Overrides Sub ReBound()
        ' Calls BND.Make with no arguments; ficheroCapaLee calls this right after setting the
        ' bounds.
        MyBase.BND.Make()
    End Sub

    Public Overrides Function serializaCapa(ByRef writer As System.Xml.XmlTextWriter) As Boolean

        writer.WriteStartElement("capaRaster")
        ' Only precision and transparency are stored, and deSerializaCapa reads exactly these two
        ' back.
        writer.WriteElementString("precision", Me.Precision.ToString)
        writer.WriteElementString("transparencia", Me.Transparencia.ToString)
        writer.WriteEndElement()
        Return True
    End Function

End Class
