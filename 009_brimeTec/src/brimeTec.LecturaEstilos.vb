' Turns numeric layer and shape codes into enum values, reads pipe-delimited style records, builds
' shared style catalogs with line-preview images, and checks a database connection before use. The
' record readers all work the same way: TrozosEnMatriz splits on "|", element 1 must contain a
' keyword, and elements 2 onward are "key:value" pairs with double quotes stripped from both
' sides. cargaVariables fills the module-level lists once, guarded by bLibreriasCargadas, and
' calls cargaLinea, which draws its pen caps through CustomEndCap0 or CustomEndCap1. conexionBDA
' may replace the caller's connection through a dialog, then accepts it only if the required
' tables are found.
Imports funGene
Imports funGene.cte
Imports funGene.funADO
Imports funGene.funCadenas
Imports funGene.funConexiones
Imports funGene.funDeclara
Imports funGene.funExtensiones
Imports funGene.funMatriz
Imports funGene.funOut
Imports funGene.funTypes
Imports funCapas.funCapas

Imports funSuiteCH.funDeclara

Partial Public Module brimeTec

    ''' <summary>
    ''' Versions below 200 use an older code table, and the same code can mean a different layer
    ''' type in each table: 10 gives tipoGrafo for version 150 but tipoDirectorio for version 200,
    ''' and 100 gives tipoRaster versus tipoShape. Codes outside either table give ninguna.
    ''' </summary>
    Public Function tipoCapaSegunVersion(ByVal nVersion As Integer, ByVal nTipo As Integer) As funCapas.TipoCapa
        Select Case nVersion
            ' Covers every version below 200, including zero and negative values.
            Case Is < 200
                Select Case nTipo
                    Case 0 : Return funCapas.TipoCapa.tipoShape
                    Case 10 : Return funCapas.TipoCapa.tipoGrafo
                    Case 100 : Return funCapas.TipoCapa.tipoRaster
                    Case 200 : Return funCapas.TipoCapa.tipoDirectorio
                    Case Else : Return funCapas.TipoCapa.ninguna
                End Select
            Case Else
                Select Case nTipo
                    Case 0 : Return funCapas.TipoCapa.ninguna
                    Case 10 : Return funCapas.TipoCapa.tipoDirectorio
                    Case 100 : Return funCapas.TipoCapa.tipoShape
                    Case 101 : Return funCapas.TipoCapa.tipoShape
                    Case 102 : Return funCapas.TipoCapa.tipoDXF
                    Case 150 : Return funCapas.TipoCapa.tipoRaster
                    Case 155 : Return funCapas.TipoCapa.tipoImagen
                    Case 200 : Return funCapas.TipoCapa.otro
                    Case 201 : Return funCapas.TipoCapa.tipoGrafo
                    Case 501 : Return funCapas.TipoCapa.tipoWrapper
                    Case Else : Return funCapas.TipoCapa.ninguna
                End Select
        End Select
    End Function

    ''' <summary>
    ''' Works like tipoCapaSegunVersion, with 200 as the same threshold. For example, code 1 gives
    ''' Lineas for version 150 and Partes for version 200, and code 0 gives Puntos in the old table
    ''' but Ninguna in the new one.
    ''' </summary>
    Public Function tipoFormaSegunVersion(ByVal nVersion As Integer, ByVal nTipo As Integer) As funCapas.TipoFormas
        Select Case nVersion
            Case Is < 200 : Select Case nTipo
                Case -2 : Return funCapas.TipoFormas.Rectangulos
                Case -1 : Return funCapas.TipoFormas.Partes
                Case 0 : Return funCapas.TipoFormas.Puntos
                Case 1 : Return funCapas.TipoFormas.Lineas
                Case 2 : Return funCapas.TipoFormas.Poligonos
                Case 10 : Return funCapas.TipoFormas.Lineas_Puntos
                Case Else : Return funCapas.TipoFormas.Ninguna
            End Select
            Case Else : Select Case nTipo
                Case 0 : Return funCapas.TipoFormas.Ninguna
                Case 1 : Return funCapas.TipoFormas.Partes
                Case 2 : Return funCapas.TipoFormas.Rectangulos
                Case 10 : Return funCapas.TipoFormas.Puntos
                Case 11 : Return funCapas.TipoFormas.Lineas
                Case 12 : Return funCapas.TipoFormas.Poligonos
                Case 110 : Return funCapas.TipoFormas.Lineas_Puntos
                Case Else : Return funCapas.TipoFormas.Ninguna
            End Select
        End Select
    End Function

    ''' <summary>
    ''' Returns 0 when the record is not a color record. Components that are missing stay 0, so a
    ''' record without an A field produces a fully transparent color. For example, fields A:255,
    ''' R:0, G:0 and B:255 produce opaque blue, packed as an Integer by ToArgb.
    ''' </summary>
    Private Function leeColor(ByVal sCadena As String) As Integer
        Dim nColor As Integer = 0

        Dim i As Integer
        Dim nA, nR, nG, nB As Integer
        Dim sNombreVar, sContenidoVar As String
        Dim sValorVar As String
        Dim vTroz() As String

        vTroz = TrozosEnMatriz(sCadena, "|")
        sNombreVar = vTroz(1)
        ' InStr matches substrings, so any record name that contains "Color" is accepted.
        If InStr(sNombreVar, "Color") <> 0 Then
            For i = 2 To UBound(vTroz)
                sNombreVar = vTroz(i)
                ' UnTrozo field 1 is the key before the colon and field 2 is the value after it.
                sValorVar = Trim(UnTrozo(1, sNombreVar, ":"))
                sValorVar = QuitaCaracter(sValorVar, Chr(34))

                sContenidoVar = Trim(UnTrozo(2, sNombreVar, ":"))
                sContenidoVar = QuitaCaracter(sContenidoVar, Chr(34))

                Select Case sValorVar
                    Case "A" : nA = CInt(sContenidoVar)
                    Case "R" : nR = CInt(sContenidoVar)
                    Case "G" : nG = CInt(sContenidoVar)
                    Case "B" : nB = CInt(sContenidoVar)
                End Select
            Next i
            ' Color.FromArgb throws ArgumentException when a component is outside 0 to 255, and
            ' CInt above throws on non-numeric text.
            nColor = Color.FromArgb(nA, nR, nG, nB).ToArgb
        End If

        Return nColor
    End Function

    ''' <summary>
    ''' Builds the window rectangle for the item nItem and reports its open state through bOpen.
    ''' Returns Nothing when the record is not DocWin or when its Owner differs from nItem. bOpen
    ''' stays unchanged if no Abierto field is read before the function returns.
    ''' </summary>
    Private Function leeDocWin(ByVal sCadena As String, ByVal nItem As Integer, ByRef bOpen As Boolean) As clsGeoRectangulo
        Dim i As Integer
        Dim xMin, yMin, xMax, yMax As Single
        Dim sNombreVar, sContenidoVar As String
        Dim sValorVar As String
        Dim vTroz() As String
        Dim rect As clsGeoRectangulo = Nothing

        vTroz = TrozosEnMatriz(sCadena, "|")
        sNombreVar = vTroz(1)
        If InStr(sNombreVar, "DocWin") <> 0 Then
            For i = 2 To UBound(vTroz)
                sNombreVar = vTroz(i)
                sValorVar = Trim(UnTrozo(1, sNombreVar, ":"))
                sValorVar = QuitaCaracter(sValorVar, Chr(34))

                sContenidoVar = Trim(UnTrozo(2, sNombreVar, ":"))
                sContenidoVar = QuitaCaracter(sContenidoVar, Chr(34))

                Select Case sValorVar
                    ' On an owner mismatch the GoTo skips creating the rectangle, but an Abierto
                    ' field read earlier has already set bOpen.
                    Case "Owner" : If CInt(sContenidoVar) <> nItem Then GoTo LimpiaMemoria
                    Case "Abierto"
                        ' Val returns 0 for non-numeric text, so such a value counts as closed.
                        If Val(sContenidoVar) > 0 Then bOpen = True Else bOpen = False
                    Case "X" : xMin = CInt(sContenidoVar)
                    Case "Y" : yMin = CInt(sContenidoVar)
                    ' The bottom edge is computed from yMin as it stands at this point, so Y must
                    ' come before Alto. For example, X:10, Y:20, Alto:50, Ancho:100 gives the
                    ' rectangle (10,20)-(110,70), but if Alto comes first it is measured from 0.
                    Case "Alto" : yMax = yMin + CInt(sContenidoVar)
                    Case "Ancho" : xMax = xMin + CInt(sContenidoVar)
                End Select
            Next i
            rect = New clsGeoRectangulo(xMin, yMin, xMax, yMax)
        End If
LimpiaMemoria:
        Return rect
    End Function

    ''' <summary>
    ''' Builds a Font from the Nombre, Estilo and Size fields. Estilo is cast straight to FontStyle
    ''' flags, and Size is passed through CambiaComita2 before CSng.
    ''' </summary>
    Private Function leeFuente(ByVal sCadena As String) As Font
        Dim nombreFuente As String = ""
        Dim i As Integer
        Dim estilo As FontStyle
        Dim tamano As Single
        Dim sNombreVar, sContenidoVar As String
        Dim sValorVar As String
        Dim vTroz(0) As String

        vTroz = TrozosEnMatriz(sCadena, "|")
        sNombreVar = vTroz(1)
        If InStr(sNombreVar, "Fuente") <> 0 Then
            For i = 2 To UBound(vTroz)
                sNombreVar = vTroz(i)
                sValorVar = Trim(UnTrozo(1, sNombreVar, ":"))
                sValorVar = QuitaCaracter(sValorVar, Chr(34))

                sContenidoVar = Trim(UnTrozo(2, sNombreVar, ":"))
                sContenidoVar = QuitaCaracter(sContenidoVar, Chr(34))

                Select Case sValorVar
                    Case "Nombre" : nombreFuente = sContenidoVar
                    Case "Estilo" : estilo = CInt(sContenidoVar)
                    Case "Size" : tamano = CSng(CambiaComita2(sContenidoVar))
                End Select
            Next i
        End If
        ' If the record is not a font record, or a value is unusable, the size can stay 0. The
        ' Font constructor throws for a size of 0 or less, so the catch falls back to Arial at
        ' size 11.
        Try
            leeFuente = New Font(nombreFuente, tamano, estilo)
        Catch ex As Exception
            leeFuente = New Font("Arial", 11)
        End Try
    End Function

    ''' <summary>
    ''' Writes the extent into the caller's vMapExt object, which must not be Nothing. Returns True
    ''' only when the record is MapExten and its owner matches nItem. Fields that come before a
    ''' mismatching Owner have already been written into vMapExt.
    ''' </summary>
    Private Function leeMapExtent(ByVal sCadena As String, ByVal nItem As Integer, ByVal vMapExt As clsGeoRectangulo) As Boolean
        Dim i As Integer
        Dim sNombreVar, sContenidoVar As String
        Dim sValorVar As String
        Dim vTroz() As String
        Dim bExistePos As Boolean = False

        vTroz = TrozosEnMatriz(sCadena, "|")
        sNombreVar = vTroz(1)
        If InStr(sNombreVar, "MapExten") <> 0 Then
            For i = 2 To UBound(vTroz)
                sNombreVar = vTroz(i)
                sValorVar = Trim(UnTrozo(1, sNombreVar, ":"))
                sValorVar = QuitaCaracter(sValorVar, Chr(34))

                sContenidoVar = Trim(UnTrozo(2, sNombreVar, ":"))
                sContenidoVar = QuitaCaracter(sContenidoVar, Chr(34))

                Select Case sValorVar
                    ' Val is used here instead of CInt, so a non-numeric owner reads as 0 rather
                    ' than throwing.
                    Case "Owner" : If Val(sContenidoVar) <> nItem Then GoTo LimpiaMemoria
                    Case "Left" : vMapExt.xMin = Val(sContenidoVar)
                    ' Top maps to yMax and Bottom to yMin, which treats y as growing upward.
                    Case "Top" : vMapExt.yMax = Val(sContenidoVar)
                    Case "Right" : vMapExt.xMax = Val(sContenidoVar)
                    Case "Bottom" : vMapExt.yMin = Val(sContenidoVar)
                End Select
            Next i
            bExistePos = True
        End If
LimpiaMemoria:
        Return bExistePos
    End Function

    ''' <summary>
    ''' Builds the point, line and polygon style catalogs once per process, each a SortedList keyed
    ''' by integer code holding code/name pairs. Only the line list gets images, one per style and
    ''' added in key order, so image index n shows line style n for keys 0 to 4. miListaPuntos and
    ''' miListaPoligonos are created but left empty. Polygon keys are sparse (0 to 7, then 38 up to
    ''' 151), so they cannot be used as image indexes.
    ''' </summary>
    Public Sub cargaVariables()
        If bLibreriasCargadas Then Exit Sub
        funSuiteCH.funDeclara.cargaVariables()
        estiloPuntos = New SortedList
        miListaPuntos = New ImageList
        estiloPuntos.Add(0, New vTipoDuplo(0, "Círculo"))
        estiloPuntos.Add(1, New vTipoDuplo(1, "Cuadrado"))
        estiloPuntos.Add(2, New vTipoDuplo(2, "Triángulo"))
        estiloPuntos.Add(3, New vTipoDuplo(3, "Cruz"))

        estiloLineas = New SortedList
        miListaLineas = New ImageList
        ' Each preview is drawn at this list size (130 wide, nJusI high), so the size must be set
        ' before the images are added.
        miListaLineas.ImageSize = New Size(130, nJusI)
        estiloLineas.Add(0, New vTipoDuplo(0, "Solid"))
        miListaLineas.Images.Add(cargaLinea(miListaLineas.ImageSize.Width, miListaLineas.ImageSize.Height, System.Drawing.Drawing2D.DashStyle.Solid, {}))
        estiloLineas.Add(1, New vTipoDuplo(1, "Dash"))
        miListaLineas.Images.Add(cargaLinea(miListaLineas.ImageSize.Width, miListaLineas.ImageSize.Height, System.Drawing.Drawing2D.DashStyle.Dash, {}))
        estiloLineas.Add(2, New vTipoDuplo(2, "Dot"))
        miListaLineas.Images.Add(cargaLinea(miListaLineas.ImageSize.Width, miListaLineas.ImageSize.Height, System.Drawing.Drawing2D.DashStyle.Dot, {}))
        estiloLineas.Add(3, New vTipoDuplo(3, "Dash Dot"))
        miListaLineas.Images.Add(cargaLinea(miListaLineas.ImageSize.Width, miListaLineas.ImageSize.Height, System.Drawing.Drawing2D.DashStyle.DashDot, {}))
        estiloLineas.Add(4, New vTipoDuplo(4, "Dash Dot Dot"))
        miListaLineas.Images.Add(cargaLinea(miListaLineas.ImageSize.Width, miListaLineas.ImageSize.Height, System.Drawing.Drawing2D.DashStyle.DashDotDot, {}))

        estiloPoligonos = New SortedList
        miListaPoligonos = New ImageList
        estiloPoligonos.Add(0, New vTipoDuplo(0, "Solido"))
        estiloPoligonos.Add(1, New vTipoDuplo(1, "Transparente"))
        estiloPoligonos.Add(2, New vTipoDuplo(2, "Horizontal"))
        estiloPoligonos.Add(3, New vTipoDuplo(3, "Vertical"))
        estiloPoligonos.Add(4, New vTipoDuplo(4, "ForwardDiagonal"))
        estiloPoligonos.Add(5, New vTipoDuplo(5, "BackwardDiagonal"))
        estiloPoligonos.Add(6, New vTipoDuplo(6, "Cross"))
        estiloPoligonos.Add(7, New vTipoDuplo(7, "DiagonalCross"))
        estiloPoligonos.Add(38, New vTipoDuplo(38, "ZigZag"))
        estiloPoligonos.Add(41, New vTipoDuplo(41, "Ladrillos"))
        estiloPoligonos.Add(43, New vTipoDuplo(43, "Tela escocesa"))
        estiloPoligonos.Add(44, New vTipoDuplo(44, "Terrones"))
        estiloPoligonos.Add(47, New vTipoDuplo(47, "Tejas"))
        estiloPoligonos.Add(101, New vTipoDuplo(101, "Caliza"))
        estiloPoligonos.Add(110, New vTipoDuplo(110, "Dolomía"))
        estiloPoligonos.Add(120, New vTipoDuplo(120, "Arcillas"))
        estiloPoligonos.Add(121, New vTipoDuplo(121, "Arenas"))
        estiloPoligonos.Add(122, New vTipoDuplo(122, "Conglomerados"))
        estiloPoligonos.Add(123, New vTipoDuplo(123, "Gravas"))
        estiloPoligonos.Add(124, New vTipoDuplo(124, "Bloques"))
        estiloPoligonos.Add(125, New vTipoDuplo(125, "Areniscas"))
        estiloPoligonos.Add(126, New vTipoDuplo(126, "Margas"))
        estiloPoligonos.Add(127, New vTipoDuplo(127, "Limos"))
        estiloPoligonos.Add(128, New vTipoDuplo(128, "Arcilla arenosa"))
        estiloPoligonos.Add(129, New vTipoDuplo(129, "Yeso"))
        estiloPoligonos.Add(130, New vTipoDuplo(130, "Salino"))
        estiloPoligonos.Add(131, New vTipoDuplo(131, "Fósiles"))
        estiloPoligonos.Add(150, New vTipoDuplo(150, "Granito"))
        estiloPoligonos.Add(151, New vTipoDuplo(151, "Volcánico"))
        ' The flag is set only after every list is filled, so a call that fails partway runs again
        ' in full next time.
        bLibreriasCargadas = True
    End Sub

    ''' <summary>
    ''' Returns a new bitmap, owned by the caller, with a 3-pixel gray line on a transparent
    ''' background. The line runs at mid-height from x=10 to width-5, so a 130-pixel width gives a
    ''' line from 10 to 125. Cap codes above 1000 use CustomEndCap1, codes from 1 to 1000 use
    ''' CustomEndCap0, and 0 or negative codes leave the pen's caps unchanged.
    ''' </summary>
    Private Function cargaLinea(ByVal nAncho As Integer, ByVal nAlto As Integer, ByVal estiloLinea As System.Drawing.Drawing2D.DashStyle, ByVal aDashPat() As Single, Optional ByVal nFlechaIni As Integer = 0, Optional ByVal nFlechaFin As Integer = 0) As Bitmap
        Dim p1 As New PointF(10, nAlto / 2)
        Dim p2 As New PointF(nAncho - 5, nAlto / 2)

        Dim linea As Bitmap
        Dim miGrafico As System.Drawing.Graphics
        Dim myPen As New Pen(Color.Gray, 3)
        linea = New Bitmap(nAncho, nAlto)
        miGrafico = Graphics.FromImage(linea)

        myPen.DashStyle = estiloLinea
        ' Setting DashPattern switches the pen to DashStyle.Custom, so a non-empty pattern
        ' overrides estiloLinea. cargaVariables passes an empty array, so its previews use the
        ' plain DashStyle.
        If aDashPat.Length > 0 Then myPen.DashPattern = aDashPat
        If nFlechaIni > 1000 Then myPen.CustomStartCap = CustomEndCap1(nFlechaIni)
        If nFlechaIni > 0 AndAlso nFlechaIni <= 1000 Then myPen.StartCap = CustomEndCap0(nFlechaIni)
        If nFlechaFin > 1000 Then myPen.CustomEndCap = CustomEndCap1(nFlechaFin)
        If nFlechaFin > 0 AndAlso nFlechaFin <= 1000 Then myPen.EndCap = CustomEndCap0(nFlechaFin)

        miGrafico.Clear(Color.Transparent)
        miGrafico.DrawLine(myPen, p1, p2)
        myPen.Dispose()
        miGrafico.Dispose()

        Return linea
    End Function

    ''' <summary>
    ''' Maps the codes 2, 17, 19 and 20 to standard line caps. Any other code gives Flat.
    ''' </summary>
    Private Function CustomEndCap0(ByVal nnn As Integer) As System.Drawing.Drawing2D.LineCap
        Select Case nnn
            Case 2 : Return System.Drawing.Drawing2D.LineCap.Round
            Case 17 : Return System.Drawing.Drawing2D.LineCap.SquareAnchor
            Case 19 : Return System.Drawing.Drawing2D.LineCap.DiamondAnchor
            Case 20 : Return System.Drawing.Drawing2D.LineCap.ArrowAnchor
            Case Else : Return System.Drawing.Drawing2D.LineCap.Flat
        End Select
    End Function

    ''' <summary>
    ''' Code 1001 gives a notched arrowhead, 4 wide and 3 high, with a middle inset of 1. Code 1002
    ''' gives a stroked bar across the line end with two short legs. Any other code returns Nothing.
    ''' </summary>
    Private Function CustomEndCap1(ByVal nnn As Integer) As System.Drawing.Drawing2D.CustomLineCap
        Select Case nnn
            Case 1001
                Dim arrowCap As New System.Drawing.Drawing2D.AdjustableArrowCap(4, 3)
                arrowCap.MiddleInset = 1
                Return arrowCap

            Case 1002
                Dim myPath As New System.Drawing.Drawing2D.GraphicsPath

                myPath.AddLines(New PointF() {New PointF(1.5F, -1.0F), New PointF(1.5F, 0.0F), New PointF(-1.5F, 0.0F), New PointF(-1.5F, -1.0F)})

                ' The fill path is Nothing, so the cap is drawn only as the outline of myPath,
                ' using round joins and round ends.
                Dim CustomCap As New Drawing2D.CustomLineCap(Nothing, myPath)
                CustomCap.StrokeJoin = System.Drawing.Drawing2D.LineJoin.Round
                CustomCap.SetStrokeCaps(Drawing2D.LineCap.Round, Drawing2D.LineCap.Round)

                Return CustomCap

        End Select
        Return Nothing
    End Function

    ''' <summary>
    ''' Keeps the current connection unless bCambiarConex is set or no live connection exists;
    ''' otherwise it asks for one through a dialog and replaces miConexionBDA by reference. Returns
    ''' True only when the connection is live and the required tables are reported present.
    ''' Cancelling the dialog returns False and leaves miConexionBDA untouched.
    ''' </summary>
    Public Function conexionBDA(ByRef miConexionBDA As clsConexBD, ByVal bCambiarConex As Boolean) As Boolean
        Dim bCorrecto As Boolean = False
        Dim i As Integer

        ' comprobacion de parametros para su acceso a la Base de Datos Access
        If bCambiarConex OrElse miConexionBDA Is Nothing OrElse Not miConexionBDA.HayConexion Then i = 0 Else i = 1
        ' i is 1, and the result True, only when the existing connection can be reused without
        ' showing the dialog.
        bCorrecto = CBool(i)
        If Not bCorrecto Then
            Dim frmConex As New braraZo.frmProConexBD(miConexionBDA, True, IdiomaDeLaLibreria, False)
            bCorrecto = frmConex.ShowDialog = Windows.Forms.DialogResult.OK
            If bCorrecto Then
                miConexionBDA = frmConex.Conexion
                ' Automatic connection is turned off whenever the connection was set up from a
                ' full connection string.
                miConexionBDA.ConexionAuto = miConexionBDA.ConexionAuto And Not miConexionBDA.ConexionConCadena
            End If
            ' The connection is taken from the form before it is closed and disposed, on both the
            ' accepted and the cancelled path.
            frmConex.Close() : frmConex.Dispose()
        End If

        If bCorrecto Then
            bCorrecto = False
            If Not miConexionBDA.HayConexion Then
                MessageBox.Show(APLI_GENE_AVISO75_1, APLI_GENE_AVISO76, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            Else
                Dim vTabla() As String = {"CL_EST_CLIMAT", "CL_TEMPER_DIARIA", "CL_PRECIP_DIARIA", "TOMA",
                         "IPA1", "IPA2", "IPA3", "IPA_TIPO", "TOMA_SUMINIS", "PROV", "TM"}

                ' The whole table list is passed to existeTabla in one call, and its answer alone
                ' decides whether the connection is accepted.
                If existeTabla(miConexionBDA.Conexion, vTabla) Then
                    bCorrecto = True
                Else
                    MessageBox.Show(APLI_GENE_AVISO75_2.ToUpperFirst, APLI_GENE_AVISO76, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                End If
            End If

            ' When the connection fails either check, it is closed and its connection string
            ' cleared, so the caller does not keep a connection that was rejected.
            If Not bCorrecto Then miConexionBDA.closeConex() : miConexionBDA.CadenaConexion = ""
        End If

        Return bCorrecto
    End Function
End Module
