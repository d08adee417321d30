' Renders a map view off-screen and delivers it as an image, an in-memory bitmap or a file on
' disk. The first creaVistaInvisible overload loads a project view when it is not given one with
' layers, sizes the view's canvas from the requested bounds or output scale, draws it, and writes
' the view's resulting extent back through its ByRef bounds. The connection-based overload drives
' that for an external caller. It then passes the filled view to grabaMap2OBJ or to the
' grabaMap2BMP chain, which asks for a file name, checks the directory and saves. The remaining
' functions translate between symbol type codes, TipoFormas values and style table entries.
Imports funGene.funMisce
Imports funGene.funDeclara
Imports funGene.funGene
Imports funGene.funErrores
Imports funGDI.funGDI

Imports braraZo

Imports System.Drawing
Imports System.Drawing.Drawing2D
Imports System.Drawing.Imaging
Imports System.Drawing.Printing

Imports System.Windows.Forms
Imports System.Windows.Forms.Application
Imports System.Windows.Forms.Cursors
Imports System.Windows.Forms.Cursor
Imports System.Windows.Forms.DialogResult

Imports System.Data.Odbc

Imports System.IO.Path

Imports System.Math

Public Module brimeTec

#Region "Funciones & Sub GE"

    ''' <summary>
    ''' Last directory offered by the save dialog. Because it is module-level, it keeps its value
    ''' between calls, so a later save starts where the previous one pointed. It is set to the
    ''' current directory only while it is empty.
    ''' </summary>
    Private bu As String

    ''' <summary>
    ''' Returns Nothing when no view with layers can be obtained or when any error is raised,
    ''' because On Error sends every failure to the label that only restores the cursor. On success,
    ''' xMin..yMax and nEscalaVista are overwritten with the extent and scale the view reports after
    ''' drawing, and miVista holds the view that was drawn.
    ''' </summary>
    Public Function creaVistaInvisible(ByRef xMin As Single, ByRef yMin As Single, ByRef xMax As Single,
                                       ByRef yMax As Single, Optional ByRef miVista As clsVista = Nothing,
                                       Optional ByRef nEscalaVista As Integer = 0, Optional ByVal nEscalaSalida As Integer = 0,
                                       Optional ByVal nTipoEscala As Byte = 0, Optional ByVal eseArchiMPR As funGene.clsArchivo = Nothing,
                                       Optional ByVal nParticularización As Integer = 0) As Image
        Dim miRectaYballa As New clsGeoRectangulo(xMin, yMin, xMax, yMax)
        Dim miImagen As Image = Nothing
        Dim elRect As Rectangle
        Dim miRectaMapa As New Rectangle(0, 0, 1000, 1000)
        Dim elRectSalida As Rectangle
        Dim miCursor As Cursor = Current
        Dim miAssembly As System.Reflection.Assembly
        Dim miPtoReferencia As PointF

        Dim nIndiVista As Integer
        Dim nAnchoSalida As Integer
        Dim nAltoSalida As Integer
        Dim nEscX As Integer
        Dim nEscY As Integer

        miAssembly = System.Reflection.Assembly.GetExecutingAssembly

        On Error GoTo ErrorHandler
        Current = WaitCursor
        ' A view is loaded only when the caller gave none or gave one without layers. An .mpr or
        ' .mpr_xml file, compared in lower case, is opened as the project; otherwise the project
        ' is built from nParticularización. In both cases its active view is taken.
        If miVista Is Nothing OrElse Not miVista.HayCapas Then
            Dim miProyecto As clsProyectoMisSapos
            If eseArchiMPR IsNot Nothing AndAlso (eseArchiMPR.ExtensionArchivo.ToLower = "mpr" Or eseArchiMPR.ExtensionArchivo.ToLower = "mpr_xml".ToLower) Then
                miProyecto = New clsProyectoMisSapos(eseArchiMPR, Nothing, miAssembly)
            Else
                miProyecto = New clsProyectoMisSapos(nParticularización, miAssembly)
            End If
            nIndiVista = miProyecto.VistaActiva 'indice de la vista actual
            miVista = miProyecto.ItemVista(nIndiVista)
        End If
        If miVista IsNot Nothing AndAlso miVista.HayCapas Then
            ' Output scales above 500 size the canvas from real-world size. The span in metres is
            ' stored as an Integer, turned into inches by 39.37, divided by the scale denominator
            ' and multiplied by nDpi. For example, a 100 m span gives 3937 inches, and at 1/1000
            ' that is 3.937 inches of paper, times nDpi pixels. Each Integer assignment rounds the
            ' intermediate value.
            If nEscalaSalida > 500 Then
                'caso seleccion de escala de salida predeterminada 1/500...1/5000
                nAnchoSalida = xMax - xMin 'metros
                nAltoSalida = yMax - yMin 'metros
                nAnchoSalida *= 39.37 'a pulgadas
                nAltoSalida *= 39.37 'a pulgadas
                nEscX = (nAnchoSalida / nEscalaSalida) * nDpi
                nEscY = (nAltoSalida / nEscalaSalida) * nDpi
                elRectSalida = New Rectangle(0, 0, nEscX, nEscY)
            Else
                ' Otherwise the canvas size comes from fitting the geographic rectangle through
                ' ajustaAreaLienzo against a fixed 1000 by 1000 frame.
                elRectSalida = ajustaAreaLienzo(miRectaMapa, miRectaYballa, 0)
            End If
            With miVista.Lienzo
                .Size = New Size(elRectSalida.Width, elRectSalida.Height)
            End With
            ' Scales of 10 or less leave the view's own scale untouched. The fourth argument is
            ' True only when nParticularización is 100.
            If nEscalaVista > 10 Then
                miVista.cambiaEscalaVista(nEscalaVista, True, True, nParticularización = 100, True)
            End If

            'dibuja
            Dim bmp As Bitmap = New Bitmap(miVista.Lienzo.Width, miVista.Lienzo.Height)
            ' The view is drawn into a bitmap the size of the canvas and cleared to the canvas
            ' background colour. The bitmap is then passed with the canvas to cierraLienzo, so no
            ' visible window is needed.
            Dim g As Graphics = preparaLienzo(bmp, True)
            g.Clear(miVista.Lienzo.BackColor)
            elRect = New Rectangle(0, 0, miVista.Lienzo.Width, miVista.Lienzo.Height)
            miVista.dibujarClase(g, elRect, True, Color.PaleGreen.ToArgb, 1)
            cierraLienzo(miVista.Lienzo, bmp, True)
            'el nuevo rectangulo 
            Dim miVistaRecuadro As clsGeoRectangulo
            ' The bounds handed back are the frame the view reports after the scale change and
            ' drawing, not the ones passed in.
            miVistaRecuadro = miVista.GetRecuadroMapa(miVista.Lienzo, TipoRecuadroVista.Actual)
            nEscalaVista = miVista.EscalaVista
            xMin = miVistaRecuadro.xMin
            yMin = miVistaRecuadro.yMin
            xMax = miVistaRecuadro.xMax
            yMax = miVistaRecuadro.yMax
            miImagen = miVista.generaImagen(False, nTipoEscala)
        End If
' Reached both after normal completion and after any error, so the saved cursor is restored either
' way.
ErrorHandler:
        Current = miCursor
        Return miImagen
    End Function

    ''' <summary>
    ''' Does nothing and returns False unless ext_Modo is set. The bounds are passed as CSng
    ''' conversions, so the extent written back by the first overload lands in temporaries and
    ''' ext_xMin..ext_yMax keep their values. miVista, however, comes back filled, and it is what
    ''' gets saved.
    ''' </summary>
    Public Function creaVistaInvisible(ByRef miConexionExterna As clsConexionExterna) As Boolean
        Dim miImagen As Image
        Dim miVista As clsVista = Nothing
        creaVistaInvisible = False
        If miConexionExterna.ext_Modo Then
            miImagen = creaVistaInvisible(CSng(miConexionExterna.ext_xMin), CSng(miConexionExterna.ext_yMin), CSng(miConexionExterna.ext_xMax),
                                          CSng(miConexionExterna.ext_yMax), miVista, miConexionExterna.ext_Escala, miConexionExterna.ext_EscalaResu, miConexionExterna.ext_EscalaGraf,
                                          miConexionExterna.ext_Archivo, miConexionExterna.ext_Particu)
            ' With ext_ObjBmp the image is kept in memory as ext_bmp, and True is returned once
            ' that copy is made. Otherwise it is written as a BMP file, and the result reports
            ' whether the save succeeded.
            If miConexionExterna.ext_ObjBmp Then
                miConexionExterna.ext_bmp = grabaMap2OBJ(miVista)
                creaVistaInvisible = True

            Else
                creaVistaInvisible = grabaMap2BMP(miConexionExterna, miVista, miConexionExterna.ext_PathBMP, ImageFormat.Bmp, miConexionExterna.ext_FijaDirImagenes)
            End If
        End If
    End Function

    ''' <summary>
    ''' Looks the style up in the table for the shape type. Lineas_Puntos shares the point table,
    ''' and any other type falls through Case Else and returns Nothing.
    ''' </summary>
    Public Function estiloSimbolo(ByVal nTipo As TipoFormas, ByVal nEstilo As Integer) As vTipoDuplo
        ''07Mar2008
        '------------------------------------------------------------------------------
        Select Case nTipo
            Case TipoFormas.Puntos
                Return CType(estiloPuntos.Item(nEstilo), vTipoDuplo)
            Case TipoFormas.Lineas
                Return CType(estiloLineas.Item(nEstilo), vTipoDuplo)
            Case TipoFormas.Poligonos
                Return CType(estiloPoligonos.Item(nEstilo), vTipoDuplo)
            Case TipoFormas.Lineas_Puntos
                Return CType(estiloPuntos.Item(nEstilo), vTipoDuplo)
            Case Else
        End Select
    End Function

    Public Function estiloSimbolo(ByVal miSimbolo As funGDI.clsSimbolo) As vTipoDuplo
        '07Mar2008

        Return estiloSimbolo(tipoSimbolo2tipoForma(miSimbolo.Tipo), miSimbolo.nStyle)
    End Function

    ''' <summary>
    ''' Maps symbol type codes 0 to 3 onto shapes; any other code is treated as points.
    ''' </summary>
    Public Function tipoSimbolo2tipoForma(ByVal nTipo As Integer) As TipoFormas
        '07Mar2008
        Select Case nTipo
            Case 0
                Return TipoFormas.Puntos
            Case 1
                Return TipoFormas.Lineas
            Case 2
                Return TipoFormas.Poligonos
            Case 3
                Return TipoFormas.Lineas_Puntos
            Case Else
                Return TipoFormas.Puntos
        End Select
    End Function

    ''' <summary>
    ''' Inverse of tipoSimbolo2tipoForma, except that Rectangulos also gives 2 and so comes back as
    ''' Poligonos on a round trip. Unlisted shapes give 0.
    ''' </summary>
    Public Function tipoForma2tipoSimbolo(ByVal eseTipo As TipoFormas) As Integer
        '07Mar2008
        Select Case eseTipo
            Case TipoFormas.Puntos
                Return 0
            Case TipoFormas.Lineas
                Return 1
            Case TipoFormas.Poligonos, TipoFormas.Rectangulos
                Return 2
            Case TipoFormas.Lineas_Puntos
                Return 3
            Case Else
                Return 0
        End Select
    End Function

    ''' <summary>
    ''' Converts the numeric format code with num2Formato and continues with the ImageFormat
    ''' overload.
    ''' </summary>
    Public Function grabaMap2BMP(ByRef miConexionExterna As clsConexionExterna, ByVal miFormMapa As IDibujable, ByVal sArchi As String, ByVal nFormatoImagen As Integer, ByVal bFijaDirImagenes As Boolean) As Boolean
        '22Jul2015
        '08Jun2009
        '07Mar2008
        '06Ene2007
        '12Jun2005
        Return grabaMap2BMP(miConexionExterna, miFormMapa, sArchi, num2Formato(nFormatoImagen), bFijaDirImagenes)
    End Function

    ''' <summary>
    ''' Clears the connection bounds first, so they stay zero whatever the outcome. A fixed
    ''' directory applies only when bFijaDirImagenes is set and ext_PathBMP is not empty. In that
    ''' case the dialog starts in that path's directory and filters on its extension. Otherwise the
    ''' filter comes from the format name in lower case; for example, ImageFormat.Bmp gives "bmp".
    ''' </summary>
    Public Function grabaMap2BMP(ByRef miConexionExterna As clsConexionExterna, ByVal miFormMapa As IDibujable, ByVal sArchi As String, ByVal formatoImagen As ImageFormat, ByVal bFijaDirImagenes As Boolean) As Boolean
        '22Jul2015
        '08Jun2009
        '07Mar2008
        '06Ene2007
        '12Jun2005
        Dim miSfd As New SaveFileDialog
        Dim bFijaValida As Boolean
        Dim eseArchi As New clsArchivo
        Dim resDialog As System.Windows.Forms.DialogResult
        Dim miPath As String
        Dim sDirActual As String = dirActual()

        miConexionExterna.ext_xMin = 0
        miConexionExterna.ext_yMin = 0
        miConexionExterna.ext_xMax = 0
        miConexionExterna.ext_yMax = 0
        grabaMap2BMP = False 'prederminado
        bFijaValida = bFijaDirImagenes And miConexionExterna.ext_PathBMP <> ""
        If bFijaValida Then
            eseArchi.NombreCompleto = miConexionExterna.ext_PathBMP
            bu = eseArchi.PathBarra
            miPath = eseArchi.ExtensionArchivo
        Else
            If bu = "" Then
                bu = sDirActual
            End If
            miPath = LCase(formatoImagen.ToString)
        End If
        'cuestión de preguntar el nombre del archivo
        If miConexionExterna.ext_Pregunto Or Not bFijaValida Then
            eseArchi.NombreCompleto = sArchi
            Dim strFilter As String = "Archivo de imagen (*." + miPath + ")|*." + miPath
            miSfd.Title = "Guardar la imagen de la Vista como"
            miSfd.InitialDirectory = bu
            miSfd.FileName = eseArchi.NombreArchivoExtension
            miSfd.DefaultExt() = miPath
            miSfd.Filter = strFilter
            miSfd.FilterIndex = 1
            resDialog = miSfd.ShowDialog()
            If resDialog = Windows.Forms.DialogResult.Cancel Then
                GoTo Salida
            End If
            If resDialog <> Windows.Forms.DialogResult.OK Or miSfd.FileName = "" Then
                GoTo Salida
            End If
            sArchi = miSfd.FileName
            eseArchi.NombreCompleto = sArchi
        End If
        ' With a fixed directory, the chosen file must sit in that same directory, compared
        ' without regard to case. A different folder only raises a message, and the result stays
        ' False.
        If bFijaValida AndAlso UCase(bu) <> UCase(eseArchi.PathBarra) Then
            MsgBox("El directorio seleccionado no es correcto." & vbCrLf & "Detalles del error:" & vbCrLf & bu & vbCrLf & eseArchi.PathBarra)
        Else
            grabaMap2BMP = grabaMap2BMP(miConexionExterna, miFormMapa, eseArchi, formatoImagen)
        End If
' Runs on every exit path. The current directory is set back to the one captured at entry, since
' the file dialog may have changed it, and the dialog is disposed.
Salida:
        ChDir(sDirActual)
        miSfd.Dispose()
    End Function

    ''' <summary>
    ''' Renders through grabaMap2Imagen and saves under the file's full name; on success the
    ''' connection records the path and name. On any exception the message is shown, path, name and
    ''' bounds are cleared, and Exit Function returns the default False.
    ''' </summary>
    Public Function grabaMap2BMP(ByRef miConexionExterna As clsConexionExterna, ByVal miFormMapa As IDibujable, ByVal oArchivo As funGene.clsArchivo, ByVal formatoImagen As ImageFormat) As Boolean
        '22Jul2015
        '08Jun2009
        '07Mar2008
        '06Ene2007
        '12Jun2005
        Dim bmp As Image
        Try
            bmp = grabaMap2Imagen(miFormMapa)
            bmp.Save(oArchivo.NombreCompleto, formatoImagen)
            miConexionExterna.ext_PathBMP = oArchivo.NombreCompleto
            miConexionExterna.ext_Nombre = oArchivo.NombreArchivo
            Return True
        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.Critical, APLI_GENE_AVISO32 + " " + oArchivo.NombreCompleto)
            miConexionExterna.ext_PathBMP = ""
            miConexionExterna.ext_Nombre = ""
            miConexionExterna.ext_xMin = 0
            miConexionExterna.ext_yMin = 0
            miConexionExterna.ext_xMax = 0
            miConexionExterna.ext_yMax = 0
            Exit Function
        End Try
    End Function

    ''' <summary>
    ''' Returns a new Bitmap copied from the rendered image, so the caller always gets a Bitmap
    ''' separate from the image object grabaMap2Imagen returned.
    ''' </summary>
    Public Function grabaMap2OBJ(ByVal miFormMapa As IDibujable) As Bitmap
        '22Jul2015
        '08Jun2009
        '07Mar2008
        Dim bmp As Image
        bmp = grabaMap2Imagen(miFormMapa)
        Return New Bitmap(bmp)
    End Function

#End Region

End Module
