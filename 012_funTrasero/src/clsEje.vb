' Models one chart axis: its configuration (name, visibility, temporal, logarithmic or fixed
' scale, orientation, text styles, custom divisions, extra labels and zoom range) and the drawing
' of its ticks, grid lines and labels onto a Graphics. dibujaMe turns ZoomMin/ZoomMax into the
' range actually laid along the axis (ValorMinAux/ValorMaxAux), builds the mark positions and
' draws each line through dibujaMeAux. Each draw also records the axis pixel start, end and
' length, which Valor and escalaEje read later, so those two give meaningful results only after a
' dibujaMe call. Valor2String formats a value for display, and clonaClase/copiaClase copy the
' whole configuration into another axis.
Imports funGDI.funGDI
Imports funGene

Public Class clsEje
    Private sNombre As String
    Private bVisible As Boolean
    Private bSoyTemporal As Boolean
    Private bEsLoga As Boolean 'si es log o lin
    Private bEsFija As Boolean 'si es fija o dinámica
    ''' <summary>
    ''' Angle in degrees; the drawing code treats 90 and 270 as a vertical axis and every other
    ''' value as horizontal.
    ''' </summary>
    Private nOrienta As Integer
    Private oRotulo As funGDI.clsTexto
    Private bVerDivisiones As Boolean
    Private oRotuloDatos As funGDI.clsTexto
    Private bFijaInterEsc As Boolean
    ''' <summary>
    ''' Used as the mark step only when the scale is fixed and FijarIntervaloEntreDivisiones is set.
    ''' </summary>
    Private nPasoIntervalo As Single
    ''' <summary>
    ''' When non-empty, these values replace the evenly spaced marks of a non-temporal linear axis.
    ''' </summary>
    Private aDivisionesPerso() As Single
    '-----------------------
    Private oTipoOleDB As System.Data.OleDb.OleDbType

    Private _formatoDatos As String
    Public Property FormatoDatos() As String
        Get
            Return _formatoDatos
        End Get
        Set(value As String)
            _formatoDatos = value
        End Set
    End Property

    Private nValMin As Single
    Private nValMax As Single
    Private bObliga0 As Boolean '16may17
    Private bTopeZoom As Boolean
    ''' <summary>
    ''' Requested range that dibujaMe reads; on a temporal linear axis dibujaMe overwrites it with
    ''' the rounded start and end dates.
    ''' </summary>
    Private nZoomMin As Single
    Private nZoomMax As Single
    ''' <summary>
    ''' Range actually mapped onto the axis pixels, computed by dibujaMe and read by Valor,
    ''' escalaEje and later draws.
    ''' </summary>
    Private nValMinAux As Single
    Private nValMaxAux As Single
    <Obsolete("ESTO DEBE SER SUSTITUIDO POR CÓDIGO CON LINQ (LÉASE LA SOLUCIÓN PARA EL PARÁMETRO 'uniPi' de dibujaMe")>
    Dim losExtras As New List(Of vTipoDuplo)
    Private oRotulosExtra As funGDI.clsTexto
    ''' <summary>
    ''' Pixel start, end and length (end minus start, so it may be negative) saved by every dibujaMe
    ''' call.
    ''' </summary>
    Private nLargoEje As Integer
    Private nIniEje As Integer
    Private nFinEje As Integer

    ''' <summary>
    ''' All defaults come from iniciaClase.
    ''' </summary>
    Public Sub New()
        iniciaClase()
    End Sub

    Public Property Obliga0() As Boolean
        Get
            Obliga0 = bObliga0
        End Get
        Set(ByVal value As Boolean)
            bObliga0 = value
        End Set
    End Property
    Public Property DivisionesPersonalizadas() As Single()
        Get
            DivisionesPersonalizadas = aDivisionesPerso
        End Get
        Set(ByVal value As Single())
            aDivisionesPerso = value
        End Set
    End Property
    Public Property Nombre() As String
        Get
            Nombre = sNombre
        End Get
        Set(ByVal value As String)
            ' Blank or whitespace-only names are ignored and the previous name is kept.
            If value.Trim.Length > 0 Then
                sNombre = value
            End If
        End Set
    End Property
    Public Property Visible() As Boolean
        Get
            Visible = bVisible
        End Get
        Set(ByVal value As Boolean)
            bVisible = value
        End Set
    End Property
    Public Property SoyTemporal() As Boolean
        Get
            SoyTemporal = bSoyTemporal
        End Get
        Set(ByVal value As Boolean)
            bSoyTemporal = value
        End Set
    End Property
    Public Property EscalaLogaritmica() As Boolean
        Get
            EscalaLogaritmica = bEsLoga
        End Get
        Set(ByVal value As Boolean)
            ' While the axis is temporal the log flag is forced off; setting SoyTemporal
            ' afterwards does not clear a log flag already set, so SoyTemporal must be set first.
            bEsLoga = If(bSoyTemporal, False, value)
        End Set
    End Property
    Public Property EscalaFija() As Boolean
        Get
            EscalaFija = bEsFija
        End Get
        Set(ByVal value As Boolean)
            bEsFija = value
        End Set
    End Property
    Public Property Orientacion() As Integer
        Get
            Orientacion = nOrienta
        End Get
        Set(ByVal value As Integer)
            ' VB Mod keeps the sign, so 450 becomes 90 but -90 stays -90 and is then drawn as a
            ' horizontal axis.
            nOrienta = value Mod 360
        End Set
    End Property
    Public Property TituloEje() As funGDI.clsTexto
        Get
            TituloEje = oRotulo
        End Get
        Set(ByVal value As funGDI.clsTexto)
            oRotulo = value
        End Set
    End Property
    Public Property VerTituloEje() As Boolean
        Get
            ' Reads and writes the Visible flag of the current title text object, so assigning a
            ' new TituloEje also replaces this setting.
            VerTituloEje = oRotulo.Visible
        End Get
        Set(ByVal value As Boolean)
            oRotulo.Visible = value
        End Set
    End Property
    Public Property VerDivisiones() As Boolean
        Get
            VerDivisiones = bVerDivisiones
        End Get
        Set(ByVal value As Boolean)
            bVerDivisiones = value
        End Set
    End Property
    Public Property RotulosDatos() As funGDI.clsTexto
        Get
            RotulosDatos = oRotuloDatos
        End Get
        Set(ByVal value As funGDI.clsTexto)
            oRotuloDatos = value
        End Set
    End Property

    Public Property RotulosExtraLista() As List(Of vTipoDuplo)
        Get
            ' Returns the live list, so entries added by the caller are drawn on the next
            ' dibujaMe.
            RotulosExtraLista = losExtras
        End Get
        Set(ByVal value As List(Of vTipoDuplo))
            losExtras = value
        End Set
    End Property

    Public Property RotulosExtraFont() As funGDI.clsTexto
        Get
            RotulosExtraFont = oRotulosExtra
        End Get
        Set(ByVal value As funGDI.clsTexto)
            oRotulosExtra = value
        End Set
    End Property

    Public Property VerRotulosDatos() As Boolean
        Get
            ' Stored on the RotulosDatos text object itself, like VerTituloEje.
            VerRotulosDatos = oRotuloDatos.Visible
        End Get
        Set(ByVal value As Boolean)
            oRotuloDatos.Visible = value
        End Set
    End Property
    Public Property FijarIntervaloEntreDivisiones() As Boolean
        Get
            FijarIntervaloEntreDivisiones = bFijaInterEsc
        End Get
        Set(ByVal value As Boolean)
            bFijaInterEsc = value
        End Set
    End Property
    Public Property PasoEntreDivisiones() As Single
        Get
            PasoEntreDivisiones = nPasoIntervalo
        End Get
        Set(ByVal value As Single)
            nPasoIntervalo = value
        End Set
    End Property
    Public Property TipoDatos() As System.Data.OleDb.OleDbType
        Get
            TipoDatos = oTipoOleDB
        End Get
        Set(ByVal value As System.Data.OleDb.OleDbType)
            oTipoOleDB = value
        End Set
    End Property
    Public Property ValorMax() As Single
        Get
            ValorMax = nValMax
        End Get
        Set(ByVal value As Single)
            nValMax = value
        End Set
    End Property
    Public Property ValorMin() As Single
        Get
            ValorMin = nValMin
        End Get
        Set(ByVal value As Single)
            nValMin = value
        End Set
    End Property
    Public Property ValorMaxAux() As Single
        Get
            ValorMaxAux = nValMaxAux
        End Get
        Set(ByVal value As Single)
            nValMaxAux = value
        End Set
    End Property
    Public Property ValorMinAux() As Single
        Get
            ValorMinAux = nValMinAux
        End Get
        Set(ByVal value As Single)
            nValMinAux = value
        End Set
    End Property
    Public Property TopeZoom() As Boolean
        Get
            TopeZoom = bTopeZoom
        End Get
        Set(ByVal value As Boolean)
            bTopeZoom = value
        End Set
    End Property
    Public Property ZoomMin() As Single
        Get
            ZoomMin = nZoomMin
        End Get
        Set(ByVal value As Single)
            nZoomMin = value
        End Set
    End Property
    Public Property ZoomMax() As Single
        Get
            ZoomMax = nZoomMax
        End Get
        Set(ByVal value As Single)
            nZoomMax = value
        End Set
    End Property
    ''' <summary>
    ''' nDesde/nHasta are the pixel ends along the axis, nPosiEje the cross coordinate of the axis
    ''' line and nPosiEje2 the far edge reached by long lines and the mirrored ticks; besides
    ''' drawing, this recomputes ValorMinAux/ValorMaxAux and may rewrite ZoomMin/ZoomMax.
    ''' </summary>
    <DebuggerStepThrough()>
    Public Sub dibujaMe(ByVal G As Graphics, TratamientoTempo As Tratamiento_Temporal,
                        ByVal nDesde As Integer, ByVal nHasta As Integer, ByVal nPosiEje As Integer,
                        ByVal nPosiEje2 As Integer, bHayBarras As Boolean,
                        ByVal nLargoRayasCortas As Integer, ByVal bPintarRayasLargas As Boolean,
                        ByVal bPintarRayasCortas As Boolean,
                        ByVal oLapizRayas As Pen, ByVal bFormatoRotuloDecimal As Boolean,
                        Optional bPintaCuadricula As Boolean = False)

        Dim aMarcas() As Single
        Dim bGoodDetalles As Boolean
        Dim fIniNew As Date
        Dim fFinNew As Date
        Dim i, j As Integer
        Dim nStepMayor As Single
        Dim nRayon As Integer
        Dim nValAct As Single
        Dim nValAnt As Single
        Dim lapizLinea As Pen
        Dim lapizCuadri As Pen
        Dim nnn As Integer
        Dim nStepCoef As Single
        Dim nMultStep As Byte
        Dim nDeltaX As Single
        Dim nLargo As Integer
        Dim nRayonAnt As Integer
        Dim nDesdeDiv As Integer
        Dim nAncho As Single
        Dim nTextoX As Single
        Dim nTextoY As Single
        Dim sRotuloFormatFin As String
        ' Serves both as the lowest allowed log range start and as a small bias added inside Log10
        ' when stepping log marks.
        Dim nStep As Single = 0.001
        ' Both grid pens are created on every call and disposed at the end.
        lapizCuadri = New Pen(Color.Gray, 1)
        lapizLinea = New Pen(Color.LightGray, 1)
        nIniEje = nDesde
        nFinEje = nHasta
        nLargoEje = nFinEje - nIniEje
        ' Nothing is drawn and the Aux range is left unchanged unless the axis spans more than 100
        ' pixels in either direction and is visible with divisions on.
        If Math.Abs(nLargoEje) > 100 And Visible And VerDivisiones Then
            ' Tick length is clamped to 2..20 pixels.
            nLargoRayasCortas = fMax(2, fMin(nLargoRayasCortas, 20))
            If EscalaLogaritmica Then
                Select Case ZoomMin
                    Case Is >= 1
                        ' Start at the power of ten just below ZoomMin from its digit count: 350
                        ' gives "350", three digits, so 10^2 = 100.
                        ValorMinAux = 10 ^ (Int(ZoomMin).ToString.Length - 1)
                    Case Is > 0
                        ' Below 1 the digits of 1/ZoomMin set a negative power: 0.03 gives
                        ' Int(33.3) = 33, two digits, so 10^-2 = 0.01.
                        ValorMinAux = 10 ^ (-(Int(1 / ZoomMin).ToString.Length))
                    Case Else
                        ValorMinAux = 0
                End Select
                ' Zero or negative ZoomMin ends up at 0.001, keeping Log10 defined.
                ValorMinAux = If(ValorMinAux < nStep, nStep, ValorMinAux)
                ' End at the power of ten above ZoomMax: 4200 has four digits, so 10000; any
                ' ZoomMax below 1 gives Int 0, one digit, so 10.
                ValorMaxAux = 10 ^ (Int(ZoomMax).ToString.Length)
                If SoyTemporal Then
                    sRotuloFormatFin = "M/yyyy"
                Else
                    sRotuloFormatFin = "0 E-0"
                End If
                ' A non-empty FormatoDatos always overrides the built-in label format.
                sRotuloFormatFin = If(FormatoDatos = "", sRotuloFormatFin, FormatoDatos)
                nStepMayor = ValorMinAux
                j = 1
                ' Marks run 1,2,...,9 times each power of ten up to ValorMaxAux, e.g. 100, 200,
                ' ..., 900, 1000, 2000.
                Do While nStepMayor <= ValorMaxAux
                    ' Position is proportional to the Log10 distance from the range start.
                    nRayon = nLargoEje / (Math.Log10(ValorMaxAux) - Math.Log10(ValorMinAux)) *
                        (Math.Log10(nStepMayor) - Math.Log10(ValorMinAux)) + nIniEje
                    ' With nine marks per decade and a start on a power of ten, j = 1, 10, 19...
                    ' are exactly the decade marks, which alone get a label and a long line.
                    If j Mod 9 = 1 Then 'cada decena
                        If oRotuloDatos.Visible Then
                            Dim sFormatted As String
                            If SoyTemporal Then
                                sFormatted = Format(FromTotalDays(CLng(nStepMayor)), sRotuloFormatFin)
                            Else
                                sFormatted = Format(nStepMayor, sRotuloFormatFin)
                            End If
                            RotulosDatos.Texto = sFormatted
                            Select Case nOrienta
                                Case 270, 90
                                    nTextoX = nPosiEje + nLargoRayasCortas * If(nOrienta = 270, -1, 1)
                                    nTextoY = nRayon
                                Case Else
                                    nTextoX = nRayon
                                    nTextoY = nPosiEje + RotulosDatos.TextHeight(G)
                            End Select
                            RotulosDatos.escribeMe(G, nTextoX, nTextoY)
                        End If
                        If bPintarRayasLargas Then
                            bGoodDetalles = dibujaMeAux(G, oLapizRayas, nRayon, nPosiEje, nPosiEje2, False)
                        End If
                    End If
                    ' Every mark gets a short tick on the axis line, and optionally a mirrored one
                    ' pointing back from the far edge.
                    bGoodDetalles = dibujaMeAux(G, oLapizRayas, nRayon, nPosiEje, nLargoRayasCortas, True)
                    If bPintarRayasCortas Then
                        bGoodDetalles = dibujaMeAux(G, oLapizRayas, nRayon, nPosiEje2, nLargoRayasCortas * -1, True)
                    End If
                    ' Adds the current decade unit, 10^Int(Log10(v)); the 0.001 bias keeps an
                    ' exact power such as 1000 from rounding down to the previous decade.
                    nStepMayor = nStepMayor + 10 ^ Int(Math.Log10(nStepMayor) + nStep)
                    j = j + 1
                Loop
            Else
                'EscalaLineal
                '------------------------------------------------------------
                If SoyTemporal Then
                    ' Zoom values are day counts; they become dates and are rounded by
                    ' redondeaFecha for the chosen time treatment.
                    fIniNew = FromTotalDays(CLng(ZoomMin))
                    fFinNew = FromTotalDays(CLng(ZoomMax))
                    fIniNew = redondeaFecha(fIniNew, TratamientoTempo, True)
                    fFinNew = redondeaFecha(fFinNew, TratamientoTempo, True)
                    Dim intervaloTemporal As DateInterval
                    If EscalaFija Then
                    Else
                        ' For a dynamic scale showing bars the start is moved one treatment
                        ' interval earlier.
                        If bHayBarras Then
                            'son barras
                            intervaloTemporal = intervaloFecha(TratamientoTempo)
                            fIniNew = DateAdd(intervaloTemporal, -1, fIniNew)
                        End If
                    End If
                    ' The rounded dates are written back, so the zoom range itself changes with
                    ' each draw.
                    ZoomMin = fIniNew.ToTotalDays
                    ZoomMax = fFinNew.ToTotalDays
                    ' Day span chooses the unit: under 100 days counts days, under 1200 counts
                    ' months, else years; e.g. from January of one year to February of the next is
                    ' 13 months + 1 = 14 units.
                    nnn = ZoomMax - ZoomMin
                    If nnn < 100 Then
                        intervaloTemporal = DateInterval.Day
                    ElseIf nnn < 1200 Then
                        nnn = DateDiff(DateInterval.Month, fIniNew, fFinNew) + 1
                        intervaloTemporal = DateInterval.Month
                    Else
                        nnn = DateDiff(DateInterval.Year, fIniNew, fFinNew) + 1
                        intervaloTemporal = DateInterval.Year
                    End If
                    ' Beyond 20 units a divisor j in the 15..25 band comes from fDivisionMejor;
                    ' the step is nnn / j rounded, and one interval is added when j steps fall
                    ' short (60 units with j = 20 gives step 3 and 20 intervals).
                    If nnn > 20 Then
                        j = fDivisionMejor(nnn, 15, 25)
                        nStepMayor = Math.Round(nnn / j)
                        nnn = If(j * nStepMayor < nnn, j + 1, j)
                    Else
                        nStepMayor = 1
                    End If
                    ' At least two marks are kept, as on the linear scale.
                    If nnn < 1 Then
                        nnn = 1
                    End If
                    ' nnn + 1 marks, each j steps of the unit after the start date, stored as day
                    ' counts.
                    ReDim aMarcas(0 To nnn)
                    For j = 0 To nnn
                        fFinNew = DateAdd(intervaloTemporal, j * nStepMayor, fIniNew)
                        aMarcas(j) = fFinNew.ToTotalDays
                    Next j
                    ' A fixed scale pins the ends to the zoom range, trimming the last marks
                    ' exactly as the linear branch does below; a dynamic one widens the range to
                    ' the first and last marks.
                    If EscalaFija Then
                        ValorMinAux = ZoomMin
                        ValorMaxAux = ZoomMax
                        aMarcas(0) = ValorMinAux
                        If ValorMaxAux > aMarcas(nnn - 1) Then
                            aMarcas(nnn) = ValorMaxAux
                        Else
                            aMarcas(nnn - 1) = ValorMaxAux
                            ReDim Preserve aMarcas(nnn - 1)
                        End If
                    Else
                        ValorMinAux = aMarcas(0)
                        ValorMaxAux = aMarcas(nnn)
                    End If
                    sRotuloFormatFin = formatoFecha(TratamientoTempo)
                Else
                    'No Temporal
                    If EscalaFija Then
                        ValorMinAux = ZoomMin
                        ValorMaxAux = ZoomMax
                    Else
                        ' Dynamic range is widened by 5% outward on each side: min 20 becomes 19,
                        ' min -20 becomes -21, max 80 becomes 84, and zero stays zero.
                        ValorMinAux = (1 - 0.05 * Math.Sign(ZoomMin)) * ZoomMin
                        ValorMaxAux = (1 + 0.05 * Math.Sign(ZoomMax)) * ZoomMax
                    End If
                    If EscalaFija And FijarIntervaloEntreDivisiones Then
                        nStepMayor = PasoEntreDivisiones
                        ' Interval count is the span divided by the step, converted to Integer:
                        ' 0..100 with step 30 gives 3.33, so 3. The step must be non-zero.
                        nnn = (ValorMaxAux - ValorMinAux) / nStepMayor
                        nValAnt = ValorMinAux
                    Else
                        ' The first mark nValAnt, the step nStepMayor and the interval count nnn
                        ' used below come from escalar.
                        escalar(ValorMinAux, ValorMaxAux, nValAnt, nStepMayor, nnn)
                    End If
                    ' Custom divisions are taken greedily in array order, each one strictly above
                    ' the last taken value, starting just below the first computed mark; so only
                    ' an ascending run is used, e.g. {0,25,50,100} over marks from 0 gives 0, 25,
                    ' 50, 100.
                    If aDivisionesPerso.Count > 0 Then
                        ReDim aMarcas(aDivisionesPerso.GetUpperBound(0))
                        nValAct = nValAnt + nnn * nStepMayor
                        j = 0
                        nValAnt = nValAnt - 1
                        nDesdeDiv = 0
                        Do While nValAnt <= nValAct
                            For i = nDesdeDiv To aDivisionesPerso.GetUpperBound(0)
                                If aDivisionesPerso(i) > nValAnt Then
                                    aMarcas(j) = aDivisionesPerso(i)
                                    nValAnt = aDivisionesPerso(i)
                                    j = j + 1
                                    nDesdeDiv = i + 1
                                    Exit For
                                End If
                            Next i
                            ' The walk ends at the last custom value or when none above the
                            ' previous one remains; a value beyond the last computed mark is still
                            ' kept.
                            If i >= aDivisionesPerso.GetUpperBound(0) Then
                                Exit Do
                            End If
                        Loop
                        ' j counted taken values, so j - 1 is the last index; if none were taken
                        ' the array becomes empty and is handled just below.
                        j = j - 1
                        ReDim Preserve aMarcas(j)
                        nnn = aMarcas.GetUpperBound(0)
                    Else
                        ReDim aMarcas(nnn)
                        For j = 0 To nnn
                            aMarcas(j) = nValAnt + j * nStepMayor
                        Next j
                    End If
                    ' With fewer than two marks a two-element array is made, and the block below
                    ' fills it with the range ends.
                    Dim hayXuna As Boolean = False
                    If aMarcas.GetUpperBound(0) < 1 Then
                        ReDim aMarcas(1)
                        nnn = 1
                        hayXuna = True
                    End If
                    ' Fixed range: first mark becomes the minimum; the maximum replaces the last
                    ' mark if it lies beyond the one before, else replaces that one and the last
                    ' is dropped, e.g. marks 0,30,60,90 with range 0..50 become 0,30,50.
                    If EscalaFija Or hayXuna Then
                        aMarcas(0) = ValorMinAux
                        If ValorMaxAux > aMarcas(nnn - 1) Then
                            aMarcas(nnn) = ValorMaxAux
                        Else
                            aMarcas(nnn - 1) = ValorMaxAux
                            ReDim Preserve aMarcas(nnn - 1)
                        End If
                    Else
                        ' Dynamic range snaps to the outer marks so both axis ends carry a mark.
                        ValorMinAux = aMarcas(0)
                        ValorMaxAux = aMarcas(nnn)
                    End If
                    If bFormatoRotuloDecimal And aMarcas.GetUpperBound(0) >= 4 Then
                        'AQUI ANALIZAR QUE HAY ENTRE 0 Y 1
                        'We format and check, whether pairs of subsequent
                        'values differ in the formatted string and test more decimal
                        'places if not.
                        '===========================================================
                        sRotuloFormatFin = "##0"
                        ' Runs only while marks 1/2 and 3/4 hold different values; decimals are
                        ' added from "##0.0" one at a time, stopping at five places once the
                        ' string exceeds eight characters.
                        Do While (aMarcas(1) <> aMarcas(2)) And (aMarcas(3) <> aMarcas(4))
                            If (Format(aMarcas(1), sRotuloFormatFin) <> Format(aMarcas(2), sRotuloFormatFin)) And
                            (Format(aMarcas(3), sRotuloFormatFin) <> Format(aMarcas(4), sRotuloFormatFin)) Then
                                Exit Do
                            Else
                                If InStr(sRotuloFormatFin, ".") = 0 Then
                                    sRotuloFormatFin = "##0.0"
                                Else
                                    sRotuloFormatFin = sRotuloFormatFin & "0"
                                End If
                                If Len(sRotuloFormatFin) > 8 Then
                                    Exit Do
                                End If
                            End If
                        Loop
                    Else
                        ' Otherwise the format comes from fFormato using the step and
                        ' FormatoDatos.
                        sRotuloFormatFin = fFormato(nStepMayor, FormatoDatos)
                    End If
                End If
                sRotuloFormatFin = If(FormatoDatos = "", sRotuloFormatFin, FormatoDatos)
                If nOrienta = 0 Then
                    ' On a horizontal axis a sample label built from the format string is measured
                    ' to see how many fit along the axis; e.g. 600 pixels over 60 per label fits
                    ' 10, and 25 intervals then label every Ceiling(2.5) = 3rd mark.
                    nDeltaX = RotulosDatos.TextWidth(G, "->" & sRotuloFormatFin & "<-")
                    nDeltaX = CInt(Math.Abs(nLargoEje) / nDeltaX)
                    nMultStep = fMax(1, Math.Ceiling(nnn / nDeltaX))
                Else
                    ' Vertical axes label every second mark.
                    nMultStep = 2
                End If
                ' nTextoX holds the previous label centre and nDeltaX the right edge it occupies,
                ' both reset before the marks.
                nTextoX = 0
                nDeltaX = 0
                For nnn = 0 To UBound(aMarcas)
                    nValAct = aMarcas(nnn)
                    ' Linear mapping from value to pixel, the inverse of Valor.
                    nRayon = nLargoEje / (ValorMaxAux - ValorMinAux) * (nValAct - ValorMinAux) + nIniEje
                    If bPintaCuadricula Then
                        If nnn > 0 Then
                            ' Each gap between marks gets nine light lines at tenths, plus a grey
                            ' line at the marks InterAbierto accepts between the first and last
                            ' index.
                            nStepCoef = (nRayon - nRayonAnt) / 10
                            For j = 1 To 9
                                bGoodDetalles = dibujaMeAux(G, lapizLinea, nRayonAnt + nStepCoef * j, nPosiEje, nPosiEje2, False)
                            Next j
                        End If
                        If InterAbierto(0, nnn, UBound(aMarcas)) Then
                            bGoodDetalles = dibujaMeAux(G, lapizCuadri, nRayon, nPosiEje, nPosiEje2, False)
                        End If
                        nRayonAnt = nRayon
                    End If
                    ' Labels and long lines go on every nMultStep-th mark, on the maximum and on
                    ' zero.
                    If nnn Mod nMultStep = 0 Or nValAct = ValorMaxAux Or nValAct = 0 Then
                        If oRotuloDatos.Visible Then
                            Dim sTexto As String
                            If SoyTemporal Then
                                sTexto = Format(FromTotalDays(CLng(nValAct)), sRotuloFormatFin)
                            Else
                                sTexto = Format(nValAct, sRotuloFormatFin)
                            End If
                            RotulosDatos.Texto = sTexto
                            nAncho = (RotulosDatos.TextWidth(G))
                            nAncho = nAncho / 2 * 1.1
                            bGoodDetalles = True
                            Select Case nOrienta
                                Case 270, 90
                                    nTextoX = nPosiEje + nLargoRayasCortas * If(nOrienta = 270, -1, 1)
                                    nTextoY = nRayon
                                Case Else
                                    nValAnt = nRayon - nTextoX
                                    nTextoX = nRayon
                                    ' Label half-width is enlarged by 10%; a label whose left edge
                                    ' clears the previous right edge goes on the first row,
                                    ' otherwise on a second row. E.g. previous at 100 with width
                                    ' 40 ends at 122, so a label at 130 and width 40 starts at 108
                                    ' and drops.
                                    If nTextoX - nAncho > nDeltaX Then
                                        nTextoY = nPosiEje + RotulosDatos.TextHeight(G)
                                    Else
                                        nTextoY = nPosiEje + 2 * RotulosDatos.TextHeight(G)
                                        ' After a drop, nDeltaX becomes the previous label centre,
                                        ' and drops at mark 0 or 1 are not drawn.
                                        nAncho = -nValAnt
                                        bGoodDetalles = nnn > 1
                                    End If
                            End Select
                            If bGoodDetalles Then
                                RotulosDatos.escribeMe(G, nTextoX, nTextoY)
                            End If
                            nDeltaX = nRayon + nAncho
                        End If
                        If bPintarRayasLargas Then
                            ' Horizontal axes get a long line only at the maximum; vertical ones
                            ' at every labelled mark.
                            If nOrienta <> 0 Or nValAct = ValorMaxAux Then
                                bGoodDetalles = dibujaMeAux(G, oLapizRayas, nRayon, nPosiEje, nPosiEje2, False)
                            End If
                        End If
                        nLargo = nLargoRayasCortas
                    Else
                        ' Unlabelled marks get half-length ticks (integer division, 7 gives 3);
                        ' vertical axes always use full length.
                        nLargo = nLargoRayasCortas \ 2
                    End If
                    If nOrienta <> 0 Then
                        nLargo = nLargoRayasCortas
                    End If
                    bGoodDetalles = dibujaMeAux(G, oLapizRayas, nRayon, nPosiEje, nLargo, True)
                    If bPintarRayasCortas Then
                        bGoodDetalles = dibujaMeAux(G, oLapizRayas, nRayon, nPosiEje2, nLargo * -1, True)
                    End If
                Next nnn
                ' With Obliga0 a long line also marks zero whenever the range spans it.
                If bPintarRayasLargas AndAlso bObliga0 AndAlso InterAbierto(ValorMinAux, 0, ValorMaxAux) Then
                    nRayon = nLargoEje / (ValorMaxAux - ValorMinAux) * (0 - ValorMinAux) + nIniEje
                    bGoodDetalles = dibujaMeAux(G, oLapizRayas, nRayon, nPosiEje, nPosiEje2, False)
                End If
                ' Extra labels sit at each entry's nIDE value with its sCadena text, using the
                ' same two-row overlap rule at 1.25 and 2.5 text heights; vertical axes shift them
                ' one text height further out. They are drawn only on linear axes.
                If losExtras.Count > 0 Then
                    nTextoX = 0
                    nDeltaX = 0
                    For Each uParo As vTipoDuplo In losExtras
                        nValAct = uParo.nIDE
                        nRayon = nLargoEje / (ValorMaxAux - ValorMinAux) * (nValAct - ValorMinAux) + nIniEje
                        RotulosExtraFont.Texto = uParo.sCadena
                        nAncho = (RotulosExtraFont.TextWidth(G))
                        nAncho = nAncho / 2 * 1.1
                        bGoodDetalles = True
                        Select Case nOrienta
                            Case 270, 90
                                nTextoX = nPosiEje + nLargoRayasCortas * If(nOrienta = 270, -1, 1)
                                nTextoX += RotulosExtraFont.TextHeight(G)
                                nTextoY = nRayon
                            Case Else
                                nValAnt = nRayon - nTextoX
                                nTextoX = nRayon
                                If nTextoX - nAncho > nDeltaX Then
                                    nTextoY = nPosiEje + 1.25F * RotulosExtraFont.TextHeight(G)
                                Else
                                    nTextoY = nPosiEje + 2.5F * RotulosExtraFont.TextHeight(G)
                                    nAncho = -nValAnt
                                    bGoodDetalles = nnn > 1
                                End If
                        End Select
                        If bGoodDetalles Then
                            RotulosExtraFont.escribeMe(G, nTextoX, nTextoY)
                        End If
                        nDeltaX = nRayon + nAncho
                    Next
                End If
            End If
        End If
        lapizCuadri.Dispose()
        lapizLinea.Dispose()
    End Sub
    ''' <summary>
    ''' nnn is the pixel position along the axis; when bSonCortas the fourth number is a tick length
    ''' from the axis line (flipped for 270), otherwise the absolute far coordinate. The result is
    ''' always True.
    ''' </summary>
    Private Function dibujaMeAux(ByVal G As Graphics, ByVal oLapizRayas As Pen, ByVal nnn As Integer,
                                 ByVal nPosiEje As Integer, ByVal nPosiEje2_Largo As Integer,
                                 ByVal bSonCortas As Boolean) As Boolean
        Dim bRes As Boolean = True
        Dim nX1, nX2, nY1, nY2 As Single
        Select Case nOrienta
            Case 270, 90
                nX1 = nPosiEje
                If bSonCortas Then
                    nX2 = nPosiEje + nPosiEje2_Largo * If(nOrienta = 270, -1, 1)
                Else
                    nX2 = nPosiEje2_Largo
                End If
                nY1 = nnn
                nY2 = nnn
            Case Else
                nX1 = nnn
                nX2 = nnn
                nY1 = nPosiEje
                If bSonCortas Then
                    nY2 = nPosiEje + nPosiEje2_Largo
                Else
                    nY2 = nPosiEje2_Largo
                End If
        End Select
        G.DrawLine(oLapizRayas, nX1, nY1, nX2, nY2)
        Return bRes
    End Function
    ''' <summary>
    ''' Divides the Aux range, scaled as shown (as Log10 difference on a log axis), by the last
    ''' drawn axis length over nPixels, never returning less than 1; it relies on values left by the
    ''' latest dibujaMe.
    ''' </summary>
    Public Function escalaEje() As Single
        Dim nRes As Single
        Dim dAncho_Escala As Double
        Dim dAncho_Eje As Double
        Dim nPixels As Single = 96
        dAncho_Eje = Math.Abs(nLargoEje) / nPixels
        If EscalaLogaritmica Then
            'hay que evitar que entre 2 puntos haya menos de 1 punto
            'porque estoy rotulando y formateando el mismo valor
            dAncho_Escala = Math.Log10(ValorMaxAux * 39.37F) - Math.Log10(ValorMinAux * 39.37F)
        Else
            dAncho_Escala = (ValorMaxAux - ValorMinAux) * 39.37F  'hay que evitar que entre 2 puntos haya menos de 1 punto
        End If
        nRes = dAncho_Escala / dAncho_Eje
        nRes = fMax(1, nRes)
        Return nRes
    End Function
    ''' <summary>
    ''' Converts a pixel coordinate back to a value using the last draw's axis and Aux range: start
    ''' 50, length 500, range 0..100 and nXY 300 give 250 / 500 * 100 = 50; on a log range 1..1000
    ''' the same point gives 10^1.5, about 31.6.
    ''' </summary>
    Public Function Valor(ByVal nXY As Single) As Single
        Dim nExtracto As Single
        If EscalaLogaritmica Then
            nExtracto = (nXY - nIniEje) / nLargoEje * (Math.Log10(ValorMaxAux) - Math.Log10(ValorMinAux)) + Math.Log10(ValorMinAux)
            Valor = 10 ^ nExtracto
        Else
            Valor = (nXY - nIniEje) / nLargoEje * (ValorMaxAux - ValorMinAux) + ValorMinAux
        End If
    End Function

    Public Function Valor2String(ByVal nXY As Single) As String
        Dim sRes As String
        Dim sRotuloFormatFin As String
        sRes = ""
        ' When isNaN reports the value the result is an empty string.
        If Not isNaN(nXY) Then
            If SoyTemporal Then
                sRotuloFormatFin = "M/yyyy"
            Else
                If EscalaLogaritmica Then
                    sRotuloFormatFin = "0.0 E-0"
                Else
                    ' Without FormatoDatos, decimals follow the zoom span: 120 gives "##0", 3
                    ' gives "##0.00", and 500000 or more uses exponent form.
                    Dim n0 As Single = nZoomMax - nZoomMin
                    Select Case n0
                        Case Is >= 500000
                            sRotuloFormatFin = "0.0## E+0"
                        Case Is >= 50
                            sRotuloFormatFin = "##0"
                        Case Is >= 5
                            sRotuloFormatFin = "##0.0"
                        Case Is >= 0.5
                            sRotuloFormatFin = "##0.00"
                        Case Else
                            sRotuloFormatFin = "##0.000"
                    End Select
                End If
            End If
            sRotuloFormatFin = If(FormatoDatos = "", sRotuloFormatFin, FormatoDatos)
            If SoyTemporal Then
                ' Temporal values are day counts, converted with CLng to a whole day before
                ' formatting as a date.
                sRes = Format(FromTotalDays(CLng(nXY)), sRotuloFormatFin)
            Else
                sRes = Format(nXY, sRotuloFormatFin)
            End If
        End If
        Return sRes
    End Function

    ''' <summary>
    ''' A new axis with defaults that copiaClase then overwrites.
    ''' </summary>
    Public Function clonaClase() As clsEje
        Dim ese = New clsEje
        ese.copiaClase(Me)
        Return ese
    End Function
    Public Sub copiaClase(ByVal eseEjeOri As clsEje)
        sNombre = eseEjeOri.sNombre
        bVisible = eseEjeOri.bVisible
        bSoyTemporal = eseEjeOri.bSoyTemporal
        bEsLoga = eseEjeOri.bEsLoga
        bEsFija = eseEjeOri.bEsFija
        nOrienta = eseEjeOri.nOrienta
        ' Text styles are copied through their own clonaClase, so the copy's fonts and visibility
        ' can change independently.
        oRotulo = eseEjeOri.oRotulo.clonaClase
        bVerDivisiones = eseEjeOri.bVerDivisiones
        oRotuloDatos = eseEjeOri.oRotuloDatos.clonaClase
        bFijaInterEsc = eseEjeOri.bFijaInterEsc
        nPasoIntervalo = eseEjeOri.nPasoIntervalo
        oTipoOleDB = eseEjeOri.oTipoOleDB
        _formatoDatos = eseEjeOri._formatoDatos
        nValMin = eseEjeOri.nValMin
        nValMax = eseEjeOri.nValMax
        bTopeZoom = eseEjeOri.bTopeZoom
        nZoomMin = eseEjeOri.nZoomMin
        nZoomMax = eseEjeOri.nZoomMax
        nValMinAux = eseEjeOri.nValMinAux
        nValMaxAux = eseEjeOri.nValMaxAux
        bObliga0 = eseEjeOri.bObliga0
        ' Array assignment copies only the reference, so both axes share the same custom divisions
        ' array; changing an element shows in both, while assigning a new array to one does not.
        aDivisionesPerso = eseEjeOri.aDivisionesPerso
        ' This axis keeps its own list and is refilled entry by entry from the source.
        losExtras.Clear()
        For Each uParo As vTipoDuplo In eseEjeOri.losExtras
            losExtras.Add(uParo)
        Next uParo
        oRotulosExtra = eseEjeOri.oRotulosExtra.clonaClase
    End Sub
    ''' <summary>
    ''' Defaults: a visible linear, dynamic, horizontal axis with divisions shown, no custom
    ''' divisions and no extra labels.
    ''' </summary>
    Private Sub iniciaClase()
        sNombre = APLI_TRASERO_ITEM_EJE
        bVisible = True
        bSoyTemporal = False
        bEsLoga = False
        bEsFija = False
        nOrienta = 0 'Absicas
        oRotulo = New funGDI.clsTexto(0, 0, "", New Font("Microsoft Sans Serif", 9, FontStyle.Bold), Color.Black, AlineacionesTexto.CC, 0)
        bVerDivisiones = True
        oRotuloDatos = New funGDI.clsTexto(0, 0, "", New Font("Small Fonts", 7, FontStyle.Regular), Color.Black, AlineacionesTexto.CC, 0)
        bFijaInterEsc = False
        nPasoIntervalo = 0
        oTipoOleDB = OleDb.OleDbType.Single
        _formatoDatos = ""
        ' Min and max start at the opposite extremes of Single.
        nValMin = Single.MaxValue
        nValMax = Single.MinValue
        bTopeZoom = True
        nZoomMin = 0
        nZoomMax = 0
        nValMinAux = 0
        nValMaxAux = 0
        bObliga0 = False
        ' Empty, so dibujaMe uses the computed marks until custom divisions are set.
        aDivisionesPerso = {}
        oRotulosExtra = New funGDI.clsTexto(0, 0, "", New Font("Microsoft Sans Serif", 9, FontStyle.Bold), Color.Black, AlineacionesTexto.CC, 0)
        losExtras = New List(Of vTipoDuplo)
    End Sub
End Class
