Imports System.Drawing
Imports funHidro
Imports funGDI
Imports braraZo
Imports funGene
Imports funDeclara

Partial Public Class clsPintaCroquis
    Inherits clsPintaGrafico

#Region "Variables Privadas"
    Private miProyecto As clsProyectoCroquis
    Private eseCroquis As clsPozoCroquis = Nothing
    ''' <summary>
    ''' aRotusV holds the depth marks for the left-hand column (depth in metres until dibuRotusV
    ''' writes pixel positions back). aRotus holds the tube labels, with slot 0 kept for the
    ''' water-level text box.
    ''' </summary>
    Private aRotusV As List(Of vRotus), aRotus As List(Of vRotus)
    Private miAreaDibu As RectangleF
    ''' <summary>
    ''' yMin..yMax is the depth range being drawn, in metres. nMM is the number of pixels per sheet
    ''' millimetre, so every offset written as k * nMM scales with the drawing height.
    ''' </summary>
    Private yMax As Single, yMin As Single, nMM As Single
    ''' <summary>
    ''' Screen boundaries: wY1/wY2 are the top and bottom of the depth axis; wX1/wX2 bound the
    ''' lithology column; wX2b is the right edge of the hole column, where observations start.
    ''' </summary>
    Private wX1 As Single, wY1 As Single, wY2 As Single, wX2 As Single, wX2b As Single
    Private nProf As Single, nLeftPf As Single
    ''' <summary>
    ''' nnDiamMaxPerfo is the largest drilled or casing diameter, and it maps to the full width
    ''' nDimIni. It must be positive before any width is computed.
    ''' </summary>
    Private nDimIni As Single, nTamTexto As Single, nTamLin As Single = 1, nnDiamMaxPerfo As Single = 0
    ''' <summary>
    ''' Pattern symbol lists, looked up by nIDE: annular fill, lithology, screen patterns and tube
    ''' types. iniciaClase creates them empty, and cargaListaTramas replaces them.
    ''' </summary>
    Private listaTramasAcondicionamiento As List(Of clsSimbolo)
    Private listaTramasLitologia As List(Of clsSimbolo)
    Private listaTubosFiltros As List(Of clsSimbolo)
    Private listaTubosNaturaleza As List(Of clsSimbolo)
#End Region

#Region "Variables Publicas"
    Public Property Croquis() As clsPozoCroquis
        Get
            Return eseCroquis
        End Get
        Set(ByVal value As clsPozoCroquis)
            eseCroquis = value
        End Set
    End Property

    Public Property Proyecto() As clsProyectoCroquis
        Get
            Return miProyecto
        End Get
        Set(ByVal value As clsProyectoCroquis)
            miProyecto = value
            ' iniciaClase guarantees the list exists. An empty lithology list is taken to mean the
            ' patterns were never loaded, or failed to load, so they are loaded again for the new
            ' project.
            If listaTramasLitologia.Count <= 0 Then
                cargaListaTramas()
            End If
        End Set
    End Property

    ''' <summary>
    ''' Passed as the third argument to the base drawing call by creaDibujo and repintaCroquis.
    ''' </summary>
    Public factorAumentoDibujo As Single = 1
    Public fontBaseSize As Integer = 9
    Public lineBaseSize As Integer = 1
#End Region


#Region "Funciones Publicas de la Clase"
    Public Sub New()
        MyBase.New()
        iniciaClase()
    End Sub

    ''' <summary>
    ''' Chains to the parameterless constructor first, so the lists and borders exist before the
    ''' project is stored and the patterns are loaded.
    ''' </summary>
    Public Sub New(ByVal elProyecto As clsProyectoCroquis, ByVal elCroquis As clsPozoCroquis)
        MyClass.New()
        miProyecto = elProyecto
        eseCroquis = elCroquis
        cargaListaTramas()
    End Sub

    ''' <summary>
    ''' The copy shares the project and sketch objects with the original, while its pattern lists
    ''' hold clones of each symbol.
    ''' </summary>
    Public Function clonaClase() As clsPintaCroquis
        Dim oClaseNue As New clsPintaCroquis
        oClaseNue.copiaClase(Me)
        clonaClase = oClaseNue
    End Function

    ''' <summary>
    ''' Only the project, the sketch, the four pattern lists and fontBaseSize are carried over on
    ''' top of the base-class copy. Each list is cleared first, so the copy ends up with exactly the
    ''' source's symbols.
    ''' </summary>
    Public Sub copiaClase(ByVal oClaseOri As clsPintaCroquis)
        Dim oSimboloOri As clsSimbolo
        MyBase.copiaClase(oClaseOri)
        miProyecto = oClaseOri.miProyecto
        eseCroquis = oClaseOri.eseCroquis
        listaTramasAcondicionamiento.Clear()
        For Each oSimboloOri In oClaseOri.listaTramasAcondicionamiento
            listaTramasAcondicionamiento.Add(oSimboloOri.clonaClase)
        Next
        listaTramasLitologia.Clear()
        For Each oSimboloOri In oClaseOri.listaTramasLitologia
            listaTramasLitologia.Add(oSimboloOri.clonaClase)
        Next
        listaTubosFiltros.Clear()
        For Each oSimboloOri In oClaseOri.listaTubosFiltros
            listaTubosFiltros.Add(oSimboloOri.clonaClase)
        Next
        listaTubosNaturaleza.Clear()
        For Each oSimboloOri In oClaseOri.listaTubosNaturaleza
            listaTubosNaturaleza.Add(oSimboloOri.clonaClase)
        Next
        fontBaseSize = oClaseOri.fontBaseSize
    End Sub

    ''' <summary>
    ''' Returns True when all four lists load. On any exception, all four are replaced by empty
    ''' lists and the result is False, so the drawing still works but without patterns.
    ''' </summary>
    Public Function cargaListaTramas() As Boolean
        Try
            listaTramasAcondicionamiento = funInventario.listaTramasAcondicionamiento(miProyecto)
            listaTramasLitologia = funInventario.listaTramasLitologia(miProyecto)
            listaTubosFiltros = funInventario.listaTubosFiltros(miProyecto)
            listaTubosNaturaleza = funInventario.listaTubosNaturaleza(miProyecto)
            cargaListaTramas = True
        Catch ex As Exception
            listaTramasAcondicionamiento = New List(Of clsSimbolo)
            listaTramasLitologia = New List(Of clsSimbolo)
            listaTubosFiltros = New List(Of clsSimbolo)
            listaTubosNaturaleza = New List(Of clsSimbolo)
            cargaListaTramas = False
        End Try
    End Function

    ''' <summary>
    ''' The depth-mark list is regenerated from the sketch before the base drawing call, because the
    ''' drawing code itself does not rebuild it.
    ''' </summary>
    Public Function creaDibujo() As Boolean
        geneRotusV()
        creaDibujo = dibujarClase(True, True, factorAumentoDibujo)
    End Function

    ''' <summary>
    ''' Dibuja el croquis en miAreaL. Fija primero las escalas: la profundidad va de 0 (yMin) al
    ''' fondo del pozo (yMax) entre wY1 y wY2, y los diámetros se miden contra el mayor de la
    ''' perforación (nnDiamMaxPerfo), que ocupa nDimIni de ancho a partir de nLeftPf. De izquierda a
    ''' derecha: cotas (hasta wX1), columna litológica (wX1 a wX2), pozo y observaciones (desde wX2b).
    ''' Luego pinta en este orden: columna litológica, perforación, columna de agua, anulares,
    ''' tuberías y filtros, nivel, rótulos de tuberías, cotas y observaciones.
    ''' </summary>
    Public Overrides Function dibujarClase(ByVal G As Graphics, ByVal miAreaL As RectangleF, ByVal bRedibuja As Boolean, ByVal miColorSeleccion As Integer, Optional nModo As Integer = 0) As Boolean
        ' Both objects are read throughout the drawing. Without them nothing is drawn and the
        ' result is False.
        If eseCroquis Is Nothing OrElse miProyecto Is Nothing Then Return False

        ' The drawing area is the given rectangle minus the base-class borders set in iniciaClase
        ' (20 on the left, 10 on the other sides).
        miAreaDibu = New RectangleF(miAreaL.Left + bordeIzquierdo, miAreaL.Top + bordeSuperior, miAreaL.Width - bordeIzquierdo - bordeDerecho, miAreaL.Height - bordeSuperior - bordeInferior)
        ' nMM is one millimetre of a sheet 200 mm high.
        nMM = miAreaDibu.Height / 200
        ' Example: an area 400 px high gives nMM = 2, so a fontBaseSize of 9 gives a 6-unit font,
        ' and lineBaseSize 1 gives 0.5, which is raised to the minimum pen width of 1.
        nTamTexto = fontBaseSize * nMM / 3
        nTamLin = fMax(1.0F, lineBaseSize * nMM / 4)

        ' The depth range starts at the well depth but grows to the deepest perforation or
        ' lithology interval, so no interval falls below the axis.
        yMin = 0 : yMax = eseCroquis.ProfundidadPozo
        nnDiamMaxPerfo = 0
        For Each oDato As vDatosCroquis In eseCroquis.ListaDiametrosPerforacion
            yMax = fMax(yMax, oDato.nHasta) : nnDiamMaxPerfo = fMax(nnDiamMaxPerfo, oDato.nDato)
        Next
        For Each oDato As vDatosCroquis In eseCroquis.ListaColumnaLitologica
            yMax = fMax(yMax, oDato.nHasta)
        Next
        For Each oTubo As vTubo In eseCroquis.ListaDiametrosEntubacion
            nnDiamMaxPerfo = fMax(nnDiamMaxPerfo, oTubo.nDiam)
        Next
        ' This guard keeps the later divisions by (yMax - yMin) and by nnDiamMaxPerfo away from
        ' zero. A sketch with no depth or no diameters draws nothing.
        If yMax <= yMin OrElse nnDiamMaxPerfo <= 0 Then Return False
        nProf = yMax

        ' Example with nMM = 2: the depth axis runs from 24 px below the top to 8 px above the
        ' bottom. Lithology takes 56 px starting 44 px from the left, and the hole column begins
        ' 16 px after it.
        wY1 = miAreaDibu.Top + 12 * nMM : wY2 = miAreaDibu.Bottom - 4 * nMM
        wX1 = miAreaDibu.Left + 22 * nMM : wX2 = wX1 + 28 * nMM
        ' The hole column is 45 mm wide, but never more than a quarter of the area width.
        nLeftPf = wX2 + 8 * nMM : nDimIni = fMin(45 * nMM, miAreaDibu.Width / 4)
        wX2b = nLeftPf + nDimIni

        Dim y1 As Single, y2 As Single, x1 As Single, nAncho As Single
        Dim miPen As New Pen(Color.Black, nTamLin)
        Dim oTexto As New clsTexto(0, 0, "", New Font("Arial", nTamTexto, FontStyle.Bold), Color.Black, AlineacionesTexto.CC, 0)

        If miProyecto.EscribirCabeceraCroquis Then
            oTexto.Texto = miProyecto.CabeceraCroquis & " - " & eseCroquis.NombreCroquis
            oTexto.escribeMe(G, miAreaDibu.Left + miAreaDibu.Width / 2, miAreaDibu.Top + 4 * nMM)
        End If

        ' Columna litológica: cada tramo con su trama (si está en la lista) y su descripción.
        oTexto.Font = New Font("Arial", nTamTexto * 0.6F, FontStyle.Regular)
        For Each oDato As vDatosCroquis In eseCroquis.ListaColumnaLitologica
            ' Depth to pixel: y = wY1 + (wY2 - wY1) * depth / (yMax - yMin). With 368 px of axis
            ' and yMax = 92 m, each metre is 4 px, so 10 m lands 40 px below wY1.
            y1 = wY1 + (wY2 - wY1) / (yMax - yMin) * (oDato.nDesde - yMin)
            y2 = wY1 + (wY2 - wY1) / (yMax - yMin) * (oDato.nHasta - yMin)
            ' Intervals shorter than one pixel are skipped entirely, including their outline and
            ' text.
            If y2 - y1 >= 1 Then
                Dim nTramaLito As Integer = oDato.nTrama
                ' A lithology code with no matching symbol still gets its outline and description,
                ' only without a pattern.
                Dim oSimbolo As clsSimbolo = listaTramasLitologia.Find(Function(x) x.nIDE = nTramaLito)
                If oSimbolo IsNot Nothing Then
                    dibuTrama(G, wX1, y1, wX2 - wX1, y2 - y1, New clsTrama(oSimbolo.nIDE, oSimbolo.Trama))
                End If
                G.DrawRectangle(miPen, wX1, y1, wX2 - wX1, y2 - y1)
                If oDato.sDescri <> "" Then
                    oTexto.Texto = oDato.sDescri : oTexto.escribeMe(G, (wX1 + wX2) / 2, (y1 + y2) / 2)
                End If
            End If
        Next

        ' Perforación: el hueco de cada diámetro, en blanco y con sus paredes.
        For Each oDato As vDatosCroquis In eseCroquis.ListaDiametrosPerforacion
            y1 = wY1 + (wY2 - wY1) / (yMax - yMin) * (oDato.nDesde - yMin)
            y2 = wY1 + (wY2 - wY1) / (yMax - yMin) * (oDato.nHasta - yMin)
            ' Each diameter is centred in the column. Example: nDimIni = 90 px, maximum 400,
            ' diameter 200 gives a width of 45 px and x1 = nLeftPf + 90 * 0.5 / 2 = nLeftPf +
            ' 22.5.
            nAncho = nDimIni * oDato.nDato / nnDiamMaxPerfo
            x1 = nLeftPf + nDimIni * (1 - (oDato.nDato / nnDiamMaxPerfo)) / 2
            ' The white fill is painted before annuli, tubes and the water column, so those are
            ' drawn on top of a blank hole.
            G.FillRectangle(Brushes.White, x1, y1, nAncho, y2 - y1)
            G.DrawRectangle(miPen, x1, y1, nAncho, y2 - y1)
        Next

        ' aRotus(0) guarda el recuadro del texto del nivel; los demás, el diámetro de cada tubo.
        aRotus.Clear()
        ' The placeholder must exist before dibuNivelP(…, 1) writes the level-text rectangle into
        ' slot 0, and before dibuRotus reads it.
        aRotus.Add(New vRotus)
        ' With RepresentaNivelPiezo = 3 this pass paints the filled water column early, so the
        ' annular fill and tube walls drawn afterwards stay visible over it.
        If miProyecto.RepresentaNivelPiezo > 2 Then dibuNivelP(G, 2)

        dibuAnul(G)

        ' Tuberías: las paredes de cada tubo; los filtros, además, con su trama.
        For Each oTubo As vTubo In eseCroquis.ListaDiametrosEntubacion
            ' Tubes with zero or negative length are neither drawn nor labelled.
            If oTubo.nHasta > oTubo.nDesde Then
                y1 = wY1 + (wY2 - wY1) / (yMax - yMin) * (oTubo.nDesde - yMin)
                y2 = wY1 + (wY2 - wY1) / (yMax - yMin) * (oTubo.nHasta - yMin)
                nAncho = nDimIni * oTubo.nDiam / nnDiamMaxPerfo
                x1 = nLeftPf + nDimIni * (1 - (oTubo.nDiam / nnDiamMaxPerfo)) / 2
                ' Tube types above ES_UN_FILTRO are drawn dashed. The rest are solid and get
                ' bPrior, so dibuRotus places their labels first.
                miPen.DashStyle = If(oTubo.nTipo > ES_UN_FILTRO, Drawing2D.DashStyle.Dash, Drawing2D.DashStyle.Solid)
                pintaLinea(G, x1, y1, x1, y2, miPen)
                pintaLinea(G, x1 + nAncho, y1, x1 + nAncho, y2, miPen)
                aRotus.Add(New vRotus With {.nDesde = oTubo.nDesde, .nHasta = oTubo.nHasta, .nDiame = oTubo.nDiam, .nEspe = oTubo.nEspe,
                                            .nTop = y1, .nColor = 0, .sTexto = oTubo.nDiam.ToString & " mm", .bPrior = oTubo.nTipo <= ES_UN_FILTRO})
            End If
        Next
        ' The pen is shared, so its dash style is reset before the later steps use solid lines.
        miPen.DashStyle = Drawing2D.DashStyle.Solid
        dibuFilt(G)

        ' Level-text pass. It also draws the triangle marker when RepresentaNivelPiezo is 2, and
        ' it must run before dibuRotus so slot 0 already holds the text rectangle.
        If miProyecto.RepresentaNivelPiezo > 1 Then dibuNivelP(G, 1)
        dibuRotus(G)
        dibuRotusV(G)
        ' Observations come last and sit to the right of wX2b, clear of the hole column.
        dibuObse(G)

        miPen.Dispose()
        Return True
    End Function

    Public Sub repintaCroquis()
        dibujarClase(True, True, factorAumentoDibujo)
    End Sub
#End Region

#Region "Funciones Privadas"

    ''' <summary>
    ''' Sets the defaults used by every constructor: empty lists, font size 9, a frame, and the
    ''' base-class borders in drawing units.
    ''' </summary>
    Private Sub iniciaClase()
        miProyecto = Nothing : eseCroquis = Nothing
        aRotusV = New List(Of vRotus) : aRotus = New List(Of vRotus)
        fontBaseSize = 9 : marcoGrafica = True
        bordeIzquierdo = 20 : bordeSuperior = 10 : bordeDerecho = 10 : bordeInferior = 10

        listaTramasAcondicionamiento = New List(Of clsSimbolo)
        listaTramasLitologia = New List(Of clsSimbolo)
        listaTubosFiltros = New List(Of clsSimbolo)
        listaTubosNaturaleza = New List(Of clsSimbolo)
    End Sub

    ''' <summary>
    ''' Builds one depth mark per depth where something starts or ends, with nColor as a digit code:
    ''' 100 for a perforation end, +10 for each casing touching that depth, +1 for each tube above
    ''' ES_UN_FILTRO touching it. Example: a perforation ending at 30 m, where one casing starts and
    ''' one dashed tube ends, gives 111.
    ''' </summary>
    Private Sub geneRotusV()
        Dim oRotus As vRotus, n As Integer

        aRotusV.Clear()
        For Each oDiam As vDatosCroquis In eseCroquis.ListaDiametrosPerforacion
            ' In each list, an entry with nHasta = 0 ends the scan. Entries after it are ignored.
            If oDiam.nHasta = 0 Then Exit For
            oRotus = New vRotus With {.nColor = 100, .nTop = oDiam.nHasta, .nDesde = oDiam.nHasta}
            For Each oEntu As vEntubo In eseCroquis.ListaAuxiliarEntubado
                If oEntu.nHasta = 0 Then Exit For
                ' Casing and tube ends are compared with exact equality, so depths must match
                ' exactly to add to a perforation mark's code.
                If oEntu.nDesde = oRotus.nTop Or oEntu.nHasta = oRotus.nTop Then
                    oRotus.nColor += 10
                End If
            Next
            For Each oTubo As vTubo In eseCroquis.ListaDiametrosEntubacion
                If oTubo.nHasta = 0 Then Exit For
                If (oTubo.nDesde = oRotus.nTop Or oTubo.nHasta = oRotus.nTop) And oTubo.nTipo > ES_UN_FILTRO Then
                    oRotus.nColor += 1
                End If
            Next
            aRotusV.Add(oRotus)
            oRotus = Nothing
        Next

        ' Casing ends that match no existing mark become new marks with code 10. Depth 0 is
        ' normally skipped, but when aRotusV is empty the search loop never runs, n stays 0 and
        ' the mark is added.
        For Each oEntu As vEntubo In eseCroquis.ListaAuxiliarEntubado
            If oEntu.nHasta = 0 Then Exit For
            ' The loop leaves n below Count on a match or a zero depth. Only a search that runs to
            ' completion makes n reach Count.
            For n = 0 To aRotusV.Count - 1
                If oEntu.nDesde = aRotusV(n).nTop Or oEntu.nDesde = 0 Then Exit For
            Next
            If n >= aRotusV.Count Then
                oRotus = New vRotus With {.nColor = 10, .nTop = oEntu.nDesde, .nDesde = oEntu.nDesde}
                aRotusV.Add(oRotus)
                oRotus = Nothing
            End If
            For n = 0 To aRotusV.Count - 1
                If oEntu.nHasta = aRotusV(n).nTop Or oEntu.nHasta = 0 Then Exit For
            Next
            If n >= aRotusV.Count Then
                oRotus = New vRotus With {.nColor = 10, .nTop = oEntu.nHasta, .nDesde = oEntu.nHasta}
                aRotusV.Add(oRotus)
                oRotus = Nothing
            End If
        Next

        ' Only dashed tubes (nTipo above ES_UN_FILTRO) add their own marks, with code 1, again
        ' skipping depths already marked.
        For Each oTubo As vTubo In eseCroquis.ListaDiametrosEntubacion
            If oTubo.nHasta = 0 Then Exit For
            If oTubo.nTipo > ES_UN_FILTRO Then
                For n = 0 To aRotusV.Count - 1
                    If oTubo.nDesde = aRotusV(n).nTop Or oTubo.nDesde = 0 Then Exit For
                Next
                If n >= aRotusV.Count Then
                    oRotus = New vRotus With {.nColor = 1, .nTop = oTubo.nDesde, .nDesde = oTubo.nDesde}
                    aRotusV.Add(oRotus)
                    oRotus = Nothing
                End If
                For n = 0 To aRotusV.Count - 1
                    If oTubo.nHasta = aRotusV(n).nTop Or oTubo.nHasta = 0 Then Exit For
                Next
                If n >= aRotusV.Count Then
                    oRotus = New vRotus With {.nColor = 1, .nTop = oTubo.nHasta, .nDesde = oTubo.nHasta}
                    aRotusV.Add(oRotus)
                    oRotus = Nothing
                End If
            End If
        Next
    End Sub

    ''' <summary>
    ''' Fills the space between the hole wall and the tube for each annulus set, using pintaRelleno
    ''' with the set's depth range. Sets with bIsoTra also get horizontal lines at their top and
    ''' bottom across the hole width.
    ''' </summary>
    Private Sub dibuAnul(ByVal G As Graphics)

        Dim oAnulares As vAnulares, oAnular As vAnular
        Dim osimbolo As clsSimbolo
        Dim nAnu As Integer, isoTop As Single, isoBot As Single
        Dim nTramaAnu As Integer
        Dim miPen As New Pen(Color.Black, nTamLin)
        Dim nTop As Single, nBot As Single, nDimExt As Single, nDimInt As Single
        Dim ntop1 As Single, nbot1 As Single, nVuelta As Integer = 0, nDimExt1 As Single, nDimExt2 As Single

        ' nVuelta counts the sets already processed. It restricts the special pattern below to the
        ' first set.
        For Each oAnulares In eseCroquis.ListaAcondicionamiento
            nAnu = 0
            For Each oAnular In oAnulares.aAnu
                nAnu += 1
                nTramaAnu = oAnular.nTrama

                ' Annuli with no pattern, a null pattern or a pattern not in the list are not
                ' filled.
                If nTramaAnu > 0 AndAlso nTramaAnu <> VALOR_NULO AndAlso listaTramasAcondicionamiento.Exists(Function(x) x.nIDE = nTramaAnu) Then
                    nTop = oAnulares.nDesde : nBot = oAnulares.nHasta
                    nDimExt1 = buscaDiametroPerforacion(oAnulares.nDesde, eseCroquis.ListaDiametrosPerforacion)
                    nDimExt2 = buscaDiametroPerforacion(oAnulares.nHasta, eseCroquis.ListaDiametrosPerforacion)
                    osimbolo = listaTramasAcondicionamiento.Find(Function(x) x.nIDE = nTramaAnu)

                    ' Symbols whose pattern equals this literal string are painted only for the
                    ' first set, across the whole range, using the diameter found at the set's
                    ' bottom.
                    If osimbolo.Trama = "000000000000000000000000000000000000" Then
                        If nVuelta = 0 Then
                            pintaRelleno(G, nTop, nBot, nDimExt2, oAnular.nDimInt, nAnu = 1 Or oAnulares.bIsoTra, osimbolo)
                        End If
                    Else
                        ' Only the last annulus of a set is split by diameter, and only when the
                        ' hole diameter differs between the set's top and bottom. The others use
                        ' their own nDimExt.
                        If nAnu = oAnulares.nNumAnu And nDimExt1 <> nDimExt2 Then
                            ntop1 = nTop : nbot1 = ntop1
                            ' Walks down in 0.1 m steps, rounding to 2 decimals to keep float
                            ' error from piling up. A slice closes at the first step whose
                            ' diameter differs from the one just below the slice top, or at the
                            ' set bottom, so each diameter change gets its own slice.
                            While nbot1 < oAnulares.nHasta
                                nbot1 = Math.Round(nbot1, 2) + 0.1F
                                nDimExt1 = buscaDiametroPerforacion(ntop1 + 0.01F, eseCroquis.ListaDiametrosPerforacion)
                                nDimExt2 = buscaDiametroPerforacion(nbot1, eseCroquis.ListaDiametrosPerforacion)
                                If nDimExt1 <> nDimExt2 Or nbot1 >= oAnulares.nHasta Then
                                    nTop = ntop1 : nBot = fMin(nbot1, oAnulares.nHasta)
                                    pintaRelleno(G, nTop, nBot, nDimExt1, oAnular.nDimInt, nAnu = 1 Or oAnulares.bIsoTra, osimbolo)
                                    ntop1 = nbot1
                                End If
                            End While
                        Else
                            pintaRelleno(G, nTop, nBot, oAnular.nDimExt, oAnular.nDimInt, nAnu = 1 Or oAnulares.bIsoTra, osimbolo)
                        End If
                    End If
                End If
            Next

            ' The two passes draw a line at the set's top and bottom depths, each as wide as the
            ' hole at that depth.
            If oAnulares.bIsoTra Then
                For nAnu = 1 To 2
                    nTop = If(nAnu = 1, oAnulares.nDesde, oAnulares.nHasta)
                    isoTop = wY1 + (wY2 - wY1) / (yMax - yMin) * (nTop - yMin)
                    nDimExt = buscaDiametroPerforacion(nTop, eseCroquis.ListaDiametrosPerforacion)
                    nDimExt1 = nDimIni * nDimExt / nnDiamMaxPerfo
                    nDimExt2 = nLeftPf + nDimIni * (1 - (nDimExt / nnDiamMaxPerfo)) / 2
                    pintaLinea(G, nDimExt2, isoTop, nDimExt2 + nDimExt1, isoTop, miPen)
                Next
            End If
            nVuelta += 1
        Next

        miPen.Dispose()
    End Sub

    ''' <summary>
    ''' Paints the wall pattern of each screen section over its depth range. The pattern symbol is
    ''' the type of the tube whose Id equals nNumTubos, and sections without a matching tube or
    ''' symbol are skipped.
    ''' </summary>
    Private Sub dibuFilt(ByVal G As Graphics)
        Dim nTramaFil As Integer, oTubo As vTubo
        Dim nDimFilt1 As Single, nDimFilt2 As Single, nYnext As Single, nDimDiam As Single, nDimExt As Single
        Dim sTrama As String, osimbolo As clsSimbolo, oTrama As clsTrama
        Dim nDimLeftIni As Single, nDimLeft As Single, nDimInt As Single

        For Each oEntu As vEntubo In eseCroquis.ListaAuxiliarFiltros
            nDimFilt1 = wY1 + (wY2 - wY1) / (yMax - yMin) * (oEntu.nDesde - yMin)
            ' The left edge is the outer wall, from nDiamMax centred in the column as for the
            ' perforation.
            nDimLeftIni = nLeftPf + nDimIni * (1 - (oEntu.nDiamMax / nnDiamMaxPerfo)) / 2
            ' The offset to the second band is the mean of the outer and inner diameters. Example:
            ' max 300, min 200, nnDiamMaxPerfo 400, nDimIni 80 gives a band width of 10 px, with
            ' the bands at +0..10 and +50..60 from the outer edge.
            nDimDiam = nDimIni * (oEntu.nDiamMax + oEntu.nDiamMin) / 2 / nnDiamMaxPerfo
            nDimLeft = nDimLeftIni + nDimDiam
            ' The band height is the section length in metres converted to pixels.
            nDimInt = (oEntu.nHasta - oEntu.nDesde)
            nDimInt = (wY2 - wY1) / (yMax - yMin) * (nDimInt - yMin)

            ' With an inner diameter, each wall band is half the difference and two bands are
            ' drawn. Without one, a single band spans the full outer width.
            If oEntu.nDiamMin > 0 Then
                nDimDiam = nDimIni * (oEntu.nDiamMax - oEntu.nDiamMin) / 2 / nnDiamMaxPerfo
            Else
                nDimDiam = nDimIni * (oEntu.nDiamMax - oEntu.nDiamMin) / nnDiamMaxPerfo
            End If

            If eseCroquis.ListaDiametrosEntubacion.Exists(Function(x) x.Id = oEntu.nNumTubos) Then
                oTubo = eseCroquis.ListaDiametrosEntubacion.Find(Function(x) x.Id = oEntu.nNumTubos)
                nTramaFil = oTubo.nTipo

                If nTramaFil > 0 AndAlso nTramaFil <> VALOR_NULO AndAlso listaTubosFiltros.Exists(Function(x) x.nIDE = nTramaFil) Then
                    sTrama = listaTubosFiltros.Find(Function(x) x.nIDE = nTramaFil).Trama
                    oTrama = New clsTrama(nTramaFil, sTrama)
                    dibuTrama(G, nDimLeftIni, nDimFilt1, nDimDiam, nDimInt, oTrama)

                    If oEntu.nDiamMin > 0 Then
                        dibuTrama(G, nDimLeft, nDimFilt1, nDimDiam, nDimInt, oTrama)
                    End If
                End If
            End If
        Next
    End Sub

    ''' <summary>
    ''' nnn selects the pass: the symbol is drawn only when nnn equals RepresentaNivelPiezo - 1, and
    ''' the text is written only when nnn = 1. With RepresentaNivelPiezo 2 the triangle and text
    ''' come from one call; with 3 the column comes from the pass-2 call and the text from the
    ''' pass-1 call.
    ''' </summary>
    Private Sub dibuNivelP(ByVal G As Graphics, ByVal nnn As Byte)
        ' Static, so the left edge of the water column set in pass 2 is still there when pass 1
        ' places the text beside it. Pass 2 must therefore run first.
        Static nDimMin1 As Single
        Dim oRotus As vRotus

        Dim ntop As Single, nbot As Single, isoTop As Single, isoTop1 As Single, measureDr As Single, measureDi As Single, nDimInt As Single
        Dim left As Single, wid As Single, y As Single, yy As Single, hei As Single, hei1 As Single, nTotaVuel As Integer = miProyecto.RepresentaNivelPiezo - 1
        Dim miPen As New Pen(Color.DarkBlue, nTamLin), nLineas As Integer, nPtos As Integer
        Dim nVuelta As Integer
        Dim nDimMin As Single, nDimTop As Single, nDimTop1 As Single, nDimWid As Single, nTotAlto As Single, strLineas As String
        Dim oRectan As System.Drawing.RectangleF
        Dim oStrTex As New clsTexto(0, 0, "", New Font("Courier New", nTamTexto, FontStyle.Italic), Color.DarkBlue, AlineacionesTexto.CC, 0)

        ' Nothing is drawn when the level is null or lies at or below the well bottom.
        If miProyecto.RepresentaNivelPiezo > 1 AndAlso eseCroquis.NivelPiezometrico <> VALOR_NULO AndAlso eseCroquis.ProfundidadPozo > eseCroquis.NivelPiezometrico Then
            isoTop = wY1 + (wY2 - wY1) / (yMax - yMin) * (eseCroquis.NivelPiezometrico - yMin)
            measureDi = nLeftPf + nDimIni / 2

            If nnn = nTotaVuel Then
                Select Case nTotaVuel
                    ' An 8 mm horizontal line with an inverted triangle above it, whose apex
                    ' touches the level.
                    Case 1
                        pintaLinea(G, measureDi - 4 * nMM, isoTop, measureDi + 4 * nMM, isoTop, miPen)
                        pintaLinea(G, measureDi, isoTop, measureDi - 3 * nMM, isoTop - 4 * nMM, miPen)
                        pintaLinea(G, measureDi - 3 * nMM, isoTop - 4 * nMM, measureDi + 3 * nMM, isoTop - 4 * nMM, miPen)
                        pintaLinea(G, measureDi + 3 * nMM, isoTop - 4 * nMM, measureDi, isoTop, miPen)

                    Case 2
                        If eseCroquis.ListaDiametrosPerforacion.Count > 0 Then
                            Dim increColor As Single = 2.1, xColor As Color, objBrush As Brush
                            Dim miColor As Color = miProyecto.ColorNivelPiezometrico
                            ' The lighter end of the gradient scales each channel by 2.1, capped
                            ' at 255. Example: R 100 becomes 210 and R 150 becomes 255.
                            xColor = Color.FromArgb(fMin(255, miColor.R * increColor), fMin(255, miColor.G * increColor), fMin(255, miColor.B * increColor))
                            Dim xy As Single, xhei As Single, laHay As Boolean = False, xpted As New List(Of PointF), ypted As New List(Of PointF)

                            For Each oDiam As vDatosCroquis In eseCroquis.ListaDiametrosPerforacion
                                ' An entry with nHasta = 0 ends the list, as in geneRotusV.
                                If oDiam.nHasta = 0 Then Exit For
                                ' The interval the helper accepts as containing the level starts
                                ' the column at the level. Each later interval is then added whole
                                ' with its own width.
                                If InterAbiertoMax(oDiam.nDesde, eseCroquis.NivelPiezometrico, oDiam.nHasta) Then
                                    laHay = True
                                    xy = oDiam.nHasta - eseCroquis.NivelPiezometrico
                                    xy = (wY2 - wY1) / (yMax - yMin) * (xy - yMin)
                                    wid = nDimIni * oDiam.nDato / nnDiamMaxPerfo
                                    left = nLeftPf + nDimIni * (1 - (oDiam.nDato / nnDiamMaxPerfo)) / 2
                                    nDimMin1 = left : nDimMin = left : nDimTop1 = isoTop : nDimWid = wid
                                    xpted.Add(New PointF(left, isoTop))
                                    xpted.Add(New PointF(left, isoTop + xy))
                                    ypted.Add(New PointF(left + wid, isoTop))
                                    ypted.Add(New PointF(left + wid, isoTop + xy))

                                ElseIf laHay Then
                                    ' isoTop moves to the bottom of the previous piece before the
                                    ' next piece's height is computed.
                                    isoTop += xy : xy = oDiam.nHasta - oDiam.nDesde
                                    xy = (wY2 - wY1) / (yMax - yMin) * (xy - yMin)

                                    wid = nDimIni * oDiam.nDato / nnDiamMaxPerfo
                                    left = nLeftPf + nDimIni * (1 - (oDiam.nDato / nnDiamMaxPerfo)) / 2
                                    xpted.Add(New PointF(left, isoTop))
                                    xpted.Add(New PointF(left, isoTop + xy))
                                    ypted.Add(New PointF(left + wid, isoTop))
                                    ypted.Add(New PointF(left + wid, isoTop + xy))
                                End If
                            Next

                            ' The outline runs down the left edges and back up the right edges, so
                            ' two intervals give an 8-point stepped polygon.
                            If xpted.Count > 0 AndAlso xpted.Count = ypted.Count Then
                                Dim nPuntos() As PointF = New PointF(2 * xpted.Count - 1) {}
                                nPtos = 0
                                For nLineas = 0 To xpted.Count - 1
                                    nPuntos(nPtos) = xpted(nLineas)
                                    nPtos += 1
                                Next
                                For nLineas = ypted.Count - 1 To 0 Step -1
                                    nPuntos(nPtos) = ypted(nLineas)
                                    nPtos += 1
                                Next

                                ' The gradient rectangle uses the first piece's left edge and
                                ' width, and reaches from the level to the bottom of the last
                                ' piece.
                                nTotAlto = isoTop + xy - nDimTop1
                                oRectan = New RectangleF(nDimMin, nDimTop1, nDimWid, nTotAlto)
                                objBrush = devuelveBrocha(oRectan, tipoGradiente.Vertical, miColor, xColor, False, 20)

                                pintaPoligono(G, nPuntos, Nothing, objBrush)
                                ' The top of the water column is outlined with the blue pen after
                                ' the brush is released.
                                objBrush.Dispose() : pintaLinea(G, nDimMin, nDimTop1, nDimMin + nDimWid, nDimTop1, miPen)
                            End If
                        End If
                End Select
            End If

            If nnn = 1 Then
                If miProyecto.EscribirNivel Then
                    ' The level text is smaller than the base text: three quarters of its size.
                    oStrTex.Font.Size = nTamTexto * 0.75
                    strLineas = eseCroquis.NivelPiezometrico.ToString
                    If nTotaVuel = 1 Then
                        nDimMin = measureDi - 1.5 * nMM : nDimTop = isoTop
                        oStrTex.Alineacion = AlineacionesTexto.CL
                    Else
                        nDimMin = nDimMin1 - 2 * nMM : nDimTop = isoTop - 0.25 * nMM
                        oStrTex.Alineacion = AlineacionesTexto.CL : strLineas = "m " & strLineas
                    End If
                    oStrTex.Texto = strLineas : oRectan = oStrTex.escribeMe(G, nDimMin, nDimTop)
                    ' The level text rectangle is read, changed and written back into slot 0 with
                    ' priority, so dibuRotus keeps tube labels off it.
                    oRotus = aRotus(0) : oRotus.oRecDibu = oRectan : oRotus.bPrior = True : aRotus(0) = oRotus
                End If

                If miProyecto.EscribirFecha Then
                    oStrTex.Font.Size = nTamTexto * 0.5
                    ' The date is written as dd/MM/yyyy at the level: to the right of the
                    ' triangle, or just below the level text when the column was drawn.
                    strLineas = Format(eseCroquis.FechaCroquis, "dd/MM/yyyy") : nDimTop = isoTop
                    If nTotaVuel = 1 Then
                        nDimMin = measureDi + 1.5 * nMM : nDimTop = isoTop
                        oStrTex.Alineacion = AlineacionesTexto.CR
                    Else
                        nDimMin = nDimMin1 - 2 * nMM : nDimTop = isoTop + 0.25 * nMM
                        oStrTex.Alineacion = AlineacionesTexto.LL
                    End If
                    oStrTex.Texto = strLineas : oStrTex.escribeMe(G, nDimMin, nDimTop)
                End If
            End If
        End If
        miPen.Dispose()
    End Sub

    ''' <summary>
    ''' Writes each observation to the right of the hole, with a short maroon tick at its depth and
    ''' the text wrapped to the remaining width.
    ''' </summary>
    Private Sub dibuObse(ByVal G As Graphics)
        Dim y As Single, miPen As New Pen(Color.Maroon, nTamLin), left As Single, n As Integer, nLineasTextoPue As Integer
        Dim yy As Single, inicio As Integer = 200, top As Single, izqui As Single, nAltoText As Single, nAnchoText As Integer
        Dim strLineas As String
        Dim xTexto1 As clsTexto = New clsTexto(0, 0, "", New Font("Arial", nTamTexto, FontStyle.Italic), Color.Maroon, AlineacionesTexto.CC, 0)

        xTexto1.Font.Size = nTamTexto * 0.75
        ' The text width is whatever is left from 17.5 mm past wX2b to the right edge of the area.
        nAnchoText = Int(miAreaDibu.Right - wX2b - 17.5 * nMM)
        nAltoText = xTexto1.TextHeight(G, "0")

        For Each oDato As vDatosCroquis In eseCroquis.ListaObservaciones
            y = wY1 + (wY2 - wY1) / (yMax - yMin) * (oDato.nDesde - yMin)
            pintaLinea(G, wX2b + 15 * nMM, y, wX2b + 16.5 * nMM, y, miPen)
            strLineas = oDato.sDescri
            ' Observation text is cut to at most 200 characters before wrapping.
            n = fMin(strLineas.Length, inicio)
            strLineas = strLineas.Substring(0, n)
            nLineasTextoPue = cuantasLineasTexto(G, strLineas, nAnchoText, xTexto1.Font)
            ' The block is centred on the tick. Example: 3 lines of 5 px with nMM = 2 start (5 +
            ' 2) * 3 / 2 = 10.5 px above it.
            izqui = wX2b + 17 * nMM : top = y - (nAltoText + 1 * nMM) * nLineasTextoPue / 2
            xTexto1.Texto = strLineas : xTexto1.escribeMe(G, izqui, top, nAnchoText)
        Next

        miPen.Dispose()
    End Sub

    ''' <summary>
    ''' Places tube labels at the centre of the hole column. It tries the middle, a quarter and
    ''' three quarters of each tube, then steps down by half a text height, keeping clear of every
    ''' label placed before it.
    ''' </summary>
    Private Sub dibuRotus(ByVal G As Graphics)
        Dim cuenta As Integer, oRecDibu As RectangleF, arusAAux As New List(Of vRotus)
        Dim n As Integer, hacerLineas As Boolean = True, paint As Color
        Dim oRotus1 As vRotus

        arusAAux.Add(aRotus(0))
        Dim strTexto As String, nDimExt As Single, nDimExt1 As Single
        Dim nDimInt As Single, nTopRo As Single, RalTAKL As Single, top As Single, vuelta As Integer
        Dim oStrTex As New clsTexto(0, 0, "", New Font("Courier New", nTamTexto, FontStyle.Regular), Color.Black, AlineacionesTexto.LC)
        Dim miPen As New Pen(Color.Black, nTamLin)

        ' Orders the labels: slot 0 (level text), then the bPrior tubes, then the rest, so earlier
        ' entries claim space first.
        For i As Integer = 0 To 1
            For n = 1 To aRotus.Count - 1
                If aRotus(n).bPrior = hacerLineas Then
                    cuenta += 1
                    arusAAux.Add(aRotus(n))
                End If
            Next
            hacerLineas = False
        Next

        oStrTex.Font.Size = nTamTexto * 0.75 : RalTAKL = nLeftPf + nDimIni / 2

        For n = 1 To arusAAux.Count - 1
            oRotus1 = arusAAux(n) : nTopRo = oRotus1.nTop
            nDimInt = oRotus1.nHasta - oRotus1.nDesde
            ' The tube length in pixels, used to choose candidate label heights within the tube.
            nDimInt = (wY2 - wY1) / (yMax - yMin) * (nDimInt - yMin)

            nDimExt = nDimIni * oRotus1.nDiame / nnDiamMaxPerfo
            nDimExt1 = nLeftPf + nDimIni * (1 - (oRotus1.nDiame / nnDiamMaxPerfo)) / 2
            paint = colorFromQGColor(oRotus1.nColor) : miPen.Color = paint : oStrTex.ColorFont = paint
            strTexto = oRotus1.sTexto

            ' top = 0 marks a tube whose label found no free spot inside its length. That label is
            ' not drawn.
            vuelta = 0 : top = 0
            Do
                Select Case vuelta
                    Case 0
                        top = nTopRo + nDimInt * 0.5
                    Case 1
                        top = nTopRo + nDimInt * 0.25
                    Case 2
                        top = nTopRo + nDimInt * 0.75
                    Case Else
                        ' From the fourth try on, candidates move down half a text height each
                        ' time from the tube top, until they pass the tube bottom.
                        top = nTopRo + oStrTex.TextHeight(G, "0") / 2 * (vuelta - 2)
                        If top >= nTopRo + nDimInt Then
                            top = 0
                        End If
                End Select

                ' Checks the candidate point against the rectangles already stored for the earlier
                ' entries, slot 0 included. cuenta reaches n only when none of them is hit.
                For cuenta = 0 To n - 1
                    If interSect(RalTAKL, top, arusAAux(cuenta).oRecDibu) Then
                        vuelta += 1 : Exit For
                    End If
                Next
                If cuenta = n Or top = 0 Then
                    Exit Do
                End If
            Loop

            If top > 0 Then
                oStrTex.Texto = strTexto : oRecDibu = oStrTex.escribeMe(G, RalTAKL, top)
                oRotus1.oRecDibu = oRecDibu
                ' When the tube is wider than the text, lines run from each wall to the text, so
                ' the label sits on a bar across the tube.
                If nDimExt > oStrTex.TextWidth(G) Then
                    pintaLinea(G, nDimExt1, top, oRecDibu.X, top, miPen)
                    pintaLinea(G, oRecDibu.X + oRecDibu.Width, top, nDimExt1 + nDimExt, top, miPen)
                End If
            End If
            arusAAux(n) = oRotus1
        Next
        miPen.Dispose()
    End Sub

    ''' <summary>
    ''' Writes a depth label and tick at the left of the lithology column for each depth mark,
    ''' shifting a label when it falls within 2 mm of an earlier one. nTop is overwritten with the
    ''' pixel position finally used.
    ''' </summary>
    Private Sub dibuRotusV(ByVal G As Graphics)
        Dim oRotus As vRotus, n As Integer, j As Integer

        Dim pene As Color, strCota As String, miPen As New Pen(Color.Black, nTamLin)
        Dim oStrTex As New clsTexto(0, 0, "", New Font("Courier New", nTamTexto, FontStyle.Regular), Color.Black, AlineacionesTexto.CC)
        Dim y As Single, x As Single, minY As Single, nVuel As Integer
        Dim nDimMin As Single, nDimTop As Single

        oStrTex.Font.Size = nTamTexto * 0.65
        For n = 0 To aRotusV.Count - 1
            oRotus = aRotusV(n)
            y = wY1 + (wY2 - wY1) / (yMax - yMin) * (aRotusV(n).nDesde - yMin) : pene = Color.Black
            nVuel = 0

            ' A label within ±2 mm of an earlier label is pushed 2 mm past it, on the side it
            ' already lies on. Example with nMM = 2: a label at 103 px next to one at 100 px moves
            ' to 104 px.
            While True
                For j = 0 To n - 1
                    ' Earlier marks already hold pixel positions here. Dropped marks, with nTop 0,
                    ' are not avoided.
                    If InterAbierto(aRotusV(j).nTop - 2 * nMM, y, aRotusV(j).nTop + 2 * nMM) And aRotusV(j).nTop > 0 Then
                        Dim xRus As vRotus = aRotusV(j)
                        y = xRus.nTop + 2 * nMM * If(y - xRus.nTop >= 0, 1, -1) : Exit For
                    End If
                Next
                ' A mark that needed three shifts is dropped (y = 0), even if its last position is
                ' clear.
                If j = n Or nVuel > 2 Then
                    If nVuel > 2 Then
                        y = 0
                    End If
                    Exit While
                End If
                nVuel += 1
            End While
            oRotus.nTop = y

            If y > 0 Then
                nDimTop = oRotus.nTop
                ' The depth is padded by AlinDerecha to 4 characters. The suffix follows the code
                ' from geneRotusV, and any code not listed, such as 120 from two touching casings,
                ' gets no suffix.
                strCota = AlinDerecha(oRotus.nDesde.ToString, 4)

                Select Case oRotus.nColor
                    Case 111
                        strCota &= " PEF"

                    Case 110
                        strCota &= " PE"

                    Case 101
                        strCota &= " PF"

                    Case 100
                        strCota &= " P"

                    Case 11
                        strCota &= " EF"

                    Case 10
                        strCota &= " E"

                    Case 1
                        strCota &= " F"

                End Select

                nDimMin = wX1 - 1 * nMM
                nDimTop = nDimTop

                oStrTex.Texto = strCota : oStrTex.escribeMe(G, nDimMin, nDimTop)
                ' The tick goes at the true depth, while the text may have been shifted away from
                ' it.
                nDimTop = wY1 + (wY2 - wY1) / (yMax - yMin) * (oRotus.nDesde - yMin)
                pintaLinea(G, wX1 - 5 * nMM, nDimTop, wX1 - 2.75 * nMM, nDimTop, miPen)
            End If

            aRotusV(n) = oRotus
            oRotus = Nothing
        Next
        miPen.Dispose()
    End Sub
#End Region
End Class
