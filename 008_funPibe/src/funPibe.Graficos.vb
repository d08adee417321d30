' Builds and refreshes the pumping-test charts for three kinds of interpretation: a spring
' affected by pumping, a normal drawdown test, and a steady-state (Thiem) fit. Each creaGrafico
' function starts a new XY chart and adds styled series built from the test's pumping intervals,
' the observed measurements and the interpretation's theoretical, simulated and measured series.
' While doing so it tracks the largest and smallest values it has seen, and uses them to fix the
' axis zoom limits. Every series gets a Tag constant, and refrescaGraficoManant uses that Tag to
' find the series again later and swap in fresh data without rebuilding the chart. The creation
' and refresh code must therefore keep the same tags and the same unit conversions.
' refrescaGrafico chooses the refresh routine from the interpretation's method and its bAFECC
' flag.
Imports funGene
Imports funGene.funExtensiones
Imports funGene.funDeclara
Imports funGene.funMates
Imports funHidro
Imports funHidro.funDeclara
Imports brimeTec
Imports brimeTec.funProyDeclara
Imports braraZo
Imports braraZo.funDeclaraCtl
Imports funGrid = braraZo.funGridCal
Imports funGDI
Imports funGDI.funRecDibujo
Imports funSuiteCH
Imports funSuiteCH.funSuiteCH
Imports funTrasero
Imports clsGrafico = funTrasero.clsGrafico
Imports funTrasero.funDeclara
Imports funTrasero.funGraficos
Imports funCroquis.funCroquis
Imports funCroquis.funDeclaraCrq
Partial Public Module funPibe

    ''' <summary>
    ''' crea un grafico
    ''' </summary>
    Private Function creaGraficoManant(eseEnsayo As clsEnsayoBombeo, esaInterpretacion As clsInterpreta, bTodasVisibles As Boolean) As clsGrafico
        ' --------------------------------------------------------------------------------------------
        Dim bSeriecaudal As Boolean = False
        ' These two flags set the default visibility of the pumping series and of all the other
        ' series. bTodasVisibles is ORed with them, so the pumping-rate line starts hidden unless
        ' every series is requested.
        Dim bSeriedescensoreal As Boolean = True
        Dim esaMedida As funGene.funDeclara.vDatos

        ' The observed points come from the test's spring, not from the interpretation's
        ' observation point as they do in creaGraficoNormal.
        Dim miPuntoObserva As clsPuntoObserva = eseEnsayo.elManantial
        Dim oMedida As funDeclara.oMedida
        Dim miGrafi As clsGrafico

        Dim miSerie As clsSerieDatosXY
        Dim miSerieDibu As clsRepresentaSerie
        Dim i As Integer
        ' Holds a flow already converted to cubic metres per day, so that it matches the vertical
        ' axis label set below.
        Dim nnCauDes As Single

        ' defino de momento el rango de los ejes
        Dim MaxX_h As Single = 10.0!
        ' These defaults (10 days, 100 and 0) remain the axis range only when no series replaces
        ' or widens them. MaxY_n and MinY_n collect the range of the second-axis volume series
        ' separately.
        Dim MaxY_h As Single = 100.0!
        Dim MinY_h As Single = 0.0!
        Dim MaxY_n As Single = 0.0!
        Dim MinY_n As Single = 0.0!
        ' --------------------------------------------------------------------------------------------

        ' rango inicial de X

        miGrafi = New clsGrafico
        miGrafi.TipoDeSeries = Tipo_Serie.XY
        miGrafi.Nombre = eseEnsayo.Nombre & " (" & Format(eseEnsayo.FechaInicio, "dd/MM/yyyy") & ")"
        With miGrafi
            .TituloGrafico.Texto = APLI_PIBE_AVISO214
            ' The primary axis shows flows in m3 per day and the second axis shows volume in m3.
            ' Both conversions below (times 86.4, divided by 1440) exist to match these labels.
            .RotuloVertical = funGene.funExtensiones.ToUpperFirst(APLI_HIDRO_ITEM_CAUDAL) & " (m3/" & APLI_TRASERO_UNIS_DIA & ")"
            .RotuloHorizontal = funGene.funExtensiones.ToUpperFirst(APLI_TRASERO_ITEM_TIEMPO) & " (" & APLI_TRASERO_UNIS_DIAS & ")"
            .SegundoEjeVertical.VerTituloEje = True
            .SegundoEjeVertical.TituloEje.Texto = funGene.funExtensiones.ToUpperFirst(APLI_HIDRO_ITEM_VOLUMEN) & " (m3)"
        End With

        ' Caudal de bombeo -------------------------------------------------------------------
        If Not eseEnsayo.bCICLO Then
            miSerie = New clsSerieDatosXY
            miSerie.Nombre = funGene.funExtensiones.ToUpperFirst(APLI_PIBE_ROTU_CAUDALBOMBEO)

            For Each esaMedida In eseEnsayo.aBombeo
                ' An interval is used only when its start, end and rate are all numeric. Each
                ' usable interval adds two points at the same height, so the line is drawn as a
                ' flat step over that interval.
                If IsNumeric(esaMedida.nDesde) And IsNumeric(esaMedida.nHasta) And IsNumeric(esaMedida.nDatoS) Then
                    ' 86.4 turns litres per second into cubic metres per day (86400 seconds
                    ' divided by 1000 litres), and dividing by 1440 turns minutes into days. For
                    ' example, 5 l/s from minute 0 to minute 2880 gives the points (0, 432) and
                    ' (2, 432).
                    nnCauDes = esaMedida.nDatoS * 86.4
                    miSerie.insertarDatos(esaMedida.nDesde / 1440, nnCauDes, False)
                    miSerie.insertarDatos(esaMedida.nHasta / 1440, nnCauDes, False)
                End If
            Next

            ' ================================= ESTILO DE LA SERIE X1 ======================
            miSerieDibu = New clsRepresentaSerie(miSerie)
            miSerieDibu.TipoRepresentacion = Tipo_Representacion.Lineas
            miSerieDibu.miColor = Color.Blue
            miSerieDibu.Grosor = 2
            miSerieDibu.Visible = bSeriecaudal Or bTodasVisibles
            ' The Tag is the key that refrescaGraficoManant looks up. Without this series on the
            ' chart, that refresh fails.
            miSerieDibu.Tag = sSerieCaudal
            With miGrafi
                .AddSerie(miSerieDibu)
            End With
            miSerieDibu = Nothing
            ' ================================= ESTILO DE LA SERIE X1 ======================

            MaxX_h = miSerie.X_max
            MaxY_h = miSerie.Y_max
            MinY_h = miSerie.Y_min
            miSerie = Nothing

        End If
        ' Caudal de bombeo -------------------------------------------------------------------

        ' Depresion del manantial  -----------------------------------------------------------
        If eseEnsayo.elManantial.LasMedidas.Count > 2 Then
            miSerie = New clsSerieDatosXY
            miSerie.Nombre = funGene.funExtensiones.ToUpperFirst(APLI_PIBE_ROTU_MANANTIAL)

            For Each xValor As funDeclara.oMedida In miPuntoObserva.LasMedidas
                oMedida = xValor
                If IsNumeric(oMedida.Nivel) Then
                    ' Spring levels are scaled by the same 86.4 factor and placed on the same day
                    ' axis, so they share the primary axis with the pumping rate.
                    nnCauDes = oMedida.Nivel * 86.4
                    miSerie.insertarDatos(oMedida.Minu / 1440, nnCauDes, False)
                End If
            Next

            ' ================================= ESTILO DE LA SERIE X1 ======================
            miSerieDibu = New clsRepresentaSerie(miSerie)
            miSerieDibu.TipoRepresentacion = Tipo_Representacion.Puntos
            miSerieDibu.miColor = Color.Green
            miSerieDibu.Grosor = 3
            miSerieDibu.Visible = bSeriedescensoreal Or bTodasVisibles

            miSerieDibu.bMultiSimbol = True
            miSerieDibu.Tag = sSerieDescensoReal
            With miSerieDibu
                .aColor = {Color.Blue, Color.Red}
                ' After the ReDim the array runs from 0 to NumeroDatos, and the loop fills it from
                ' index 1. i advances only under the same IsNumeric test used when the points were
                ' inserted, so one flag is written per inserted measurement, in the same order.
                ReDim .aColorPunto(miSerie.NumeroDatos)
                i = 0
                For Each xValor As funDeclara.oMedida In miPuntoObserva.LasMedidas
                    oMedida = xValor
                    If IsNumeric(oMedida.Nivel) Then
                        i += 1
                        ' A measurement marked not Util gets flag 1 and all others get 0, which
                        ' matches the two entries of aColor.
                        .aColorPunto(i) = If(Not oMedida.Util, 1, 0)
                    End If
                Next
            End With
            miGrafi.AddSerie(miSerieDibu)
            miSerieDibu = Nothing
            ' ================================= ESTILO DE LA SERIE X1 ======================

            MaxX_h = fMax(Of Single)(MaxX_h, miSerie.X_max)
            MaxY_h = fMax(Of Single)(MaxY_h, miSerie.Y_max)
            MinY_h = fMin(Of Single)(MinY_h, miSerie.Y_min)
            miSerie = Nothing
        End If
        ' Depresion del manantial  -----------------------------------------------------------


        ' la serie teorica inicial -----------------------------------------------------------
        If esaInterpretacion.SerieTeorica.NumeroDatosBuenos > 5 Then

            miSerie = esaInterpretacion.SerieTeorica
            miSerie.Nombre = APLI_PIBE_ROTU_CAUDALSIN

            ' ================================= ESTILO DE LA SERIE X1 ======================
            miSerieDibu = New clsRepresentaSerie(miSerie)
            miSerieDibu.TipoRepresentacion = Tipo_Representacion.Lineas
            miSerieDibu.miColor = Color.DarkBlue
            miSerieDibu.Grosor = 1
            miSerieDibu.Visible = bSeriedescensoreal Or bTodasVisibles
            ' sSerie1 is the tag under which refrescaGraficoManant swaps in a newer theoretical
            ' series.
            miSerieDibu.Tag = sSerie1
            With miGrafi
                .AddSerie(miSerieDibu)
            End With
            miSerieDibu = Nothing
            ' ================================= ESTILO DE LA SERIE X1 ======================

            MaxX_h = fMax(Of Single)(MaxX_h, miSerie.X_max)
            MaxY_h = fMax(Of Single)(MaxY_h, miSerie.Y_max)
            MinY_h = fMin(Of Single)(MinY_h, miSerie.Y_min)
            miSerie = Nothing

        End If
        ' la serie teorica inicial -----------------------------------------------------------

        ' la serie teorica simulada -----------------------------------------------------------
        If esaInterpretacion.SerieCurvaSimulada.NumeroDatosBuenos > 5 Then

            miSerie = esaInterpretacion.SerieCurvaSimulada
            miSerie.Nombre = APLI_PIBE_ROTU_CAUDALCON

            ' ================================= ESTILO DE LA SERIE X1 ======================
            miSerieDibu = New clsRepresentaSerie(miSerie)
            miSerieDibu.TipoRepresentacion = Tipo_Representacion.Lineas
            miSerieDibu.miColor = Color.DarkKhaki
            miSerieDibu.Grosor = 1
            miSerieDibu.Visible = bSeriedescensoreal Or bTodasVisibles
            ' sSerie2 is the tag under which the refresh routine replaces this curve, or adds it
            ' if it is missing.
            miSerieDibu.Tag = sSerie2
            With miGrafi
                .AddSerie(miSerieDibu)
            End With
            miSerieDibu = Nothing
            ' ================================= ESTILO DE LA SERIE X1 ======================

            MaxX_h = fMax(Of Single)(MaxX_h, miSerie.X_max)
            MaxY_h = fMax(Of Single)(MaxY_h, miSerie.Y_max)
            MinY_h = fMin(Of Single)(MinY_h, miSerie.Y_min)
            miSerie = Nothing

        End If
        ' la serie teorica simulada -----------------------------------------------------------

        ' la serie medida simulada -----------------------------------------------------------
        ' in days, like the chart's other series (the point's loaders leave it in minutes)
        esaInterpretacion.cargaSerieMedida(False)
        ' cargaSerieMedida has to run first, because the count test and the plotted data both read
        ' the SerieMedida it loads.
        If esaInterpretacion.SerieMedida.NumeroDatosBuenos > 5 Then

            miSerie = esaInterpretacion.SerieMedida
            miSerie.Nombre = APLI_PIBE_ROTU_VOLALMA

            ' ================================= ESTILO DE LA SERIE X1 ======================
            miSerieDibu = New clsRepresentaSerie(miSerie)
            miSerieDibu.TipoRepresentacion = Tipo_Representacion.Lineas
            miSerieDibu.miColor = Color.Green
            miSerieDibu.Grosor = 2
            miSerieDibu.Visible = bSeriedescensoreal Or bTodasVisibles
            ' Volumes are drawn against the second vertical axis, which is titled in m3 above.
            miSerieDibu.EjeVertical = TipoEje.Eje2
            miSerieDibu.Tag = sSerie3
            With miGrafi
                .AddSerie(miSerieDibu)
            End With
            miSerieDibu = Nothing
            ' ================================= ESTILO DE LA SERIE X1 ======================

            MaxX_h = fMax(Of Single)(MaxX_h, miSerie.X_max)
            ' The volume range is kept in MaxY_n and MinY_n instead of MaxY_h and MinY_h, so
            ' stored volumes do not stretch the flow axis. Only the X range is widened by this
            ' series.
            MaxY_n = miSerie.Y_max
            MinY_n = miSerie.Y_min
            miSerie = Nothing

        End If
        ' la serie medida simulada -----------------------------------------------------------

        ' Formatea ----------------------------------------------------------------------
        With miGrafi
            ' formato de los ejes
            ' ----------------  EJE HORIZONTAL

            ' rango inicial
            .EjeX.EscalaLogaritmica = False
            .EjeX.TopeZoom = False
            .EjeX.EscalaFija = True

            .EjeX.ZoomMin = 0.0!
            .EjeX.ZoomMax = MaxX_h
            ' rango inicial
            ' ----------------  EJE HORIZONTAL

            ' ----------------  PRIMER EJE VERTICAL
            .EjeY.TopeZoom = False
            .EjeY.EscalaFija = True

            ' The primary Y limits are the tracked minimum and maximum passed through ajusta, with
            ' mode 2 for the lower limit, mode 1 for the upper limit, and 100 as the last argument
            ' in both calls.
            .EjeY.ZoomMin = ajusta(CByte(2), MinY_h, 100)
            .EjeY.ZoomMax = ajusta(CByte(1), MaxY_h, 100)

            ' ----------------  PRIMER EJE VERTICAL

            ' ----------------  FUERA DE LOS EJES
            .bordeSuperior = 30
            .bordeDerecho = 60
            ' ----------------  FUERA DE LOS EJES


        End With
        ' Formatea ----------------------------------------------------------------------

        Return miGrafi
    End Function

    ''' <summary>
    ''' Builds the drawdown-versus-time chart for a non-spring interpretation. The pumping rate goes
    ''' on the second axis in l/s, measured drawdown is drawn as points and the simulated curve as a
    ''' line, all on a logarithmic time axis. Times are plotted as stored, without dividing by 1440.
    ''' </summary>
    Private Function creaGraficoNormal(eseEnsayo As clsEnsayoBombeo, esaInterpretacion As clsInterpreta, bTodasVisibles As Boolean) As clsGrafico
        ' --------------------------------------------------------------------------------------------
        Dim bSeriecaudal As Boolean = False
        Dim bSeriedescensoreal As Boolean = True
        Dim esaMedida As funGene.funDeclara.vDatos

        ' Measurements and the chart title come from the interpretation's own observation point.
        Dim miPuntoObserva As clsPuntoObserva = esaInterpretacion.PuntoObserva
        Dim oMedida As funDeclara.oMedida
        Dim miGrafi As clsGrafico

        Dim miSerie As clsSerieDatosXY
        Dim miSerieDibu As clsRepresentaSerie
        Dim i As Integer

        ' defino de momento el rango de los ejes
        Dim MaxX_f As Single = 1000.0!
        Dim sNombrePunto, sTitulo As String
        ' --------------------------------------------------------------------------------------------

        ' rango inicial de X

        miGrafi = New clsGrafico
        miGrafi.TipoDeSeries = Tipo_Serie.XY
        miGrafi.Nombre = eseEnsayo.Nombre & " (" & Format(eseEnsayo.FechaInicio, "dd/MM/yyyy") & ")"

        sTitulo = APLI_PIBE_AVISO211 & " " & EnumToString(esaInterpretacion.MODO)
        sNombrePunto = esaInterpretacion.PuntoObserva.ToString
        miGrafi.TituloGrafico.Texto = sNombrePunto & "  " & sTitulo
        miGrafi.RotuloVertical = funGene.funExtensiones.ToUpperFirst(APLI_PIBE_ITEM_DEPRESION) & " (m)"
        With miGrafi
            ' The horizontal label reads minutes for an ordinary test and days for a cycle test.
            ' The X values themselves are not converted in either case.
            If Not eseEnsayo.bCICLO Then
                .RotuloHorizontal = funGene.funExtensiones.ToUpperFirst(APLI_PIBE_ITEM_MINUTOS)
            Else
                .RotuloHorizontal = funGene.funExtensiones.ToUpperFirst(APLI_TRASERO_UNIS_DIAS)
            End If
        End With

        ' Caudal de bombeo -------------------------------------------------------------------
        If Not eseEnsayo.bCICLO Then
            miSerie = New clsSerieDatosXY
            miSerie.Nombre = funGene.funExtensiones.ToUpperFirst(APLI_HIDRO_ITEM_CAUDAL)

            For Each esaMedida In eseEnsayo.aBombeo
                If IsNumeric(esaMedida.nDesde) And IsNumeric(esaMedida.nHasta) And IsNumeric(esaMedida.nDatoS) Then
                    ' The rate is plotted unscaled, which is why the second-axis title below says
                    ' l/s rather than m3 per day.
                    miSerie.insertarDatos(esaMedida.nDesde, esaMedida.nDatoS, False)
                    miSerie.insertarDatos(esaMedida.nHasta, esaMedida.nDatoS, False)
                End If
            Next


            ' ================================= ESTILO DE LA SERIE X1 ======================
            miSerieDibu = New clsRepresentaSerie(miSerie)
            miSerieDibu.TipoRepresentacion = Tipo_Representacion.Lineas
            miSerieDibu.miColor = Color.Blue
            miSerieDibu.Grosor = 2
            miSerieDibu.Visible = bSeriecaudal Or bTodasVisibles
            ' Putting the rate on Eje2 keeps litres per second from sharing the drawdown scale.
            ' The second-axis title and the right margin of 40 are set only when this series
            ' exists, and the margin is later overwritten with 50.
            miSerieDibu.EjeVertical = TipoEje.Eje2
            miSerieDibu.Tag = sSerieCaudal
            With miGrafi
                .AddSerie(miSerieDibu)
            End With
            miSerieDibu = Nothing
            ' ================================= ESTILO DE LA SERIE X1 ======================

            With miGrafi
                .SegundoEjeVertical.VerTituloEje = True
                .SegundoEjeVertical.TituloEje.Texto = funGene.funExtensiones.ToUpperFirst(APLI_HIDRO_ITEM_CAUDAL) & " (l/s)"
                .bordeDerecho = 40
            End With

            MaxX_f = miSerie.X_max
            miSerie = Nothing

        End If
        ' Caudal de bombeo -------------------------------------------------------------------


        ' descenso  real -----------------------------------------------------------------------
        If esaInterpretacion.hayDatos Then

            miSerie = esaInterpretacion.SerieMedida

            ' ================================= ESTILO DE LA SERIE X1 ======================
            miSerieDibu = New clsRepresentaSerie(miSerie)
            miSerieDibu.TipoRepresentacion = Tipo_Representacion.Puntos
            miSerieDibu.miColor = Color.Green
            miSerieDibu.Grosor = 2
            miSerieDibu.Visible = bSeriedescensoreal Or bTodasVisibles

            miSerieDibu.bMultiSimbol = True
            miSerieDibu.Tag = sSerieDescensoReal
            With miSerieDibu
                .aColor = {Color.Blue, Color.Red}
                ReDim .aColorPunto(miSerie.NumeroDatos)
                i = 0
                ' Here i advances for every measurement, numeric or not, and a non-numeric level
                ' is flagged 1. Each flag therefore follows the measurement's position in
                ' LasMedidas, not the count of numeric levels as in creaGraficoManant.
                For Each xValor As funDeclara.oMedida In miPuntoObserva.LasMedidas
                    oMedida = xValor
                    i += 1
                    If IsNumeric(oMedida.Nivel) Then
                        .aColorPunto(i) = If(Not oMedida.Util, 1, 0)
                    Else
                        .aColorPunto(i) = 1
                    End If
                Next
            End With
            ' descenso  real -----------------------------------------------------------------------

            ' ================================= ESTILO DE LA SERIE X1 ======================

            miGrafi.AddSerie(miSerieDibu)
            miSerieDibu = Nothing

            ' Widens the X range so that the last measurement fits on the log axis.
            MaxX_f = fMax(Of Single)(MaxX_f, miSerie.X_max)
            miSerie = Nothing

        End If

        ' la curva teorica simulada -----------------------------------------------------------
        If esaInterpretacion.SerieCurvaSimulada.NumeroDatosBuenos > 5 Then

            miSerie = esaInterpretacion.SerieCurvaSimulada

            ' ================================= ESTILO DE LA SERIE X1 ======================
            miSerieDibu = New clsRepresentaSerie(miSerie)
            miSerieDibu.TipoRepresentacion = Tipo_Representacion.Lineas
            miSerieDibu.miColor = Color.Maroon
            miSerieDibu.Grosor = 1
            miSerieDibu.Visible = bSeriedescensoreal Or bTodasVisibles
            miSerieDibu.Tag = sSerieCurvaSimulada
            With miGrafi
                .AddSerie(miSerieDibu)
            End With
            miSerieDibu = Nothing
            ' ================================= ESTILO DE LA SERIE X1 ======================

            MaxX_f = fMax(Of Single)(MaxX_f, miSerie.X_max)
            miSerie = Nothing

        End If
        ' la curva teorica simulada -----------------------------------------------------------

        ' Formatea ----------------------------------------------------------------------
        With miGrafi
            ' formato de los ejes
            ' ----------------  EJE HORIZONTAL
            .EjeX.EscalaLogaritmica = True
            ' rango inicial
            .EjeX.TopeZoom = False
            .EjeX.EscalaFija = True
            ' ----------------  EJE HORIZONTAL

            .EjeX.ZoomMin = 1.0!
            .EjeX.ZoomMax = MaxX_f
            ' The right margin of 50 is applied last and overrides the 40 set when a pumping
            ' series exists.
            .bordeSuperior = 30
            .bordeDerecho = 50
        End With
        ' Formatea ----------------------------------------------------------------------

        Return miGrafi
    End Function

    ''' <summary>
    ''' Builds the steady-state chart from the interpretation's XX_YY pairs, plotted as points, plus
    ''' the simulated curve as a line. bQct selects either drawdown against distance on a log axis,
    ''' or drawdown against flow on a linear axis.
    ''' </summary>
    Private Function creaGraficoPerman(eseEnsayo As clsEnsayoBombeo, esaInterpretacion As clsInterpreta, bTodasVisibles As Boolean) As clsGrafico
        ' --------------------------------------------------------------------------------------------
        Dim bSerieDepr As Boolean = True

        Dim miGrafi As clsGrafico
        Dim miSerie As clsSerieDatosXY
        Dim miSerieDibu As clsRepresentaSerie
        Dim i, count As Integer
        Dim ValorX As Single

        ' defino de momento el rango de los ejes
        Dim MaxX_f As Single = 10.0!
        Dim MinX_f As Single = 1.0!
        Dim MaxY_h As Single = 100.0!
        Dim MinY_h As Single = 0.0!
        Dim sTitulo As String
        ' --------------------------------------------------------------------------------------------

        miGrafi = New clsGrafico
        miGrafi.TipoDeSeries = Tipo_Serie.XY
        miGrafi.Nombre = eseEnsayo.Nombre & " (" & Format(eseEnsayo.FechaInicio, "dd/MM/yyyy") & ")"

        sTitulo = APLI_PIBE_AVISO211 & " " & EnumToString(esaInterpretacion.MODO)
        miGrafi.TituloGrafico.Texto = sTitulo

        miGrafi.RotuloVertical = funGene.funExtensiones.ToUpperFirst(APLI_PIBE_ITEM_DEPRESION) & " (m)"

        ' la serie curva -----------------------------------------------------------------------
        miSerie = New clsSerieDatosXY
        miSerie.Nombre = funGene.funExtensiones.ToUpperFirst(APLI_HIDRO_ITEM_DESCENSO)

        ' The loop runs from 1 to the upper bound, so XX_YY(0) is never read. An array whose upper
        ' bound is 0 gives an empty series.
        count = esaInterpretacion.XX_YY.GetUpperBound(0)
        For i = 1 To count

            ValorX = esaInterpretacion.XX_YY(i).X
            miSerie.insertarDatos(ValorX, esaInterpretacion.XX_YY(i).Y, False)
        Next

        ' ================================= ESTILO DE LA SERIE X1 ======================
        miSerieDibu = New clsRepresentaSerie(miSerie)
        miSerieDibu.TipoRepresentacion = Tipo_Representacion.Puntos
        miSerieDibu.miColor = Color.Blue
        miSerieDibu.Grosor = 4
        miSerieDibu.Visible = bSerieDepr Or bTodasVisibles

        miSerieDibu.Tag = sSerie1
        With miSerieDibu
            .aColor = {Color.Blue, Color.Red}
            ReDim .aColorPunto(miSerie.NumeroDatos)
            ' bQct decides where the usable flags come from: the test's misPuntos, or the
            ' observation point's aCauDes. Both are read from index 0, hence i - 1; for example,
            ' XX_YY(1) is flagged by misPuntos(0).
            If esaInterpretacion.bQct Then
                .bMultiSimbol = True
                For i = 1 To count
                    ' A usable point gets flag 0 and an unused one gets flag 1, matching the two
                    ' entries of aColor.
                    If eseEnsayo.misPuntos(i - 1).bUtilizado Then
                        .aColorPunto(i) = 0
                    Else
                        .aColorPunto(i) = 1
                    End If
                Next
            Else
                .bMultiSimbol = True
                For i = 1 To count
                    If esaInterpretacion.PuntoObserva.aCauDes(i - 1).bUtil Then
                        .aColorPunto(i) = 0
                    Else
                        .aColorPunto(i) = 1
                    End If
                Next
            End If
        End With
        miGrafi.AddSerie(miSerieDibu)
        miSerieDibu = Nothing

        ' ================================= ESTILO DE LA SERIE X1 ======================

        MaxX_f = miSerie.X_max
        MaxY_h = miSerie.Y_max
        miSerie = Nothing
        ' la serie curva -----------------------------------------------------------------------


        ' la curva teorica simulada -----------------------------------------------------------
        If esaInterpretacion.SerieCurvaSimulada.NumeroDatosBuenos > 5 Then

            miSerie = esaInterpretacion.SerieCurvaSimulada

            ' ================================= ESTILO DE LA SERIE X1 ======================
            miSerieDibu = New clsRepresentaSerie(miSerie)
            miSerieDibu.TipoRepresentacion = Tipo_Representacion.Lineas
            miSerieDibu.miColor = Color.Maroon
            miSerieDibu.Grosor = 1
            miSerieDibu.Visible = bSerieDepr Or bTodasVisibles
            miSerieDibu.Tag = sSerieCurvaSimulada
            With miGrafi
                .AddSerie(miSerieDibu)
            End With
            miSerieDibu = Nothing
            ' ================================= ESTILO DE LA SERIE X1 ======================

            MaxX_f = fMax(Of Single)(MaxX_f, miSerie.X_max)
            MaxY_h = fMax(Of Single)(MaxY_h, miSerie.Y_max)
            miSerie = Nothing

        End If
        ' la curva teorica simulada -----------------------------------------------------------


        ' Formatea ----------------------------------------------------------------------
        With miGrafi
            ' formato de los ejes
            ' ----------------  EJE HORIZONTAL

            ' rango inicial
            If esaInterpretacion.bQct Then
                .RotuloHorizontal = funGene.funExtensiones.ToUpperFirst(APLI_PIBE_ITEM_DISTANCIA) & " (m)"
                .EjeX.EscalaLogaritmica = True
                MinX_f = 0.1!
            Else
                .RotuloHorizontal = funGene.funExtensiones.ToUpperFirst(APLI_HIDRO_ITEM_CAUDAL) & " (l/s)"
                .EjeX.EscalaLogaritmica = False

                MinX_f = 0.0!

                .EjeX.TopeZoom = False
                .EjeX.EscalaFija = True
                .EjeX.ZoomMin = MinX_f
                .EjeX.ZoomMax = ajusta(CByte(1), MaxX_f, 100)
            End If
            ' rango inicial
            ' ----------------  EJE HORIZONTAL


            ' ----------------  PRIMER EJE VERTICAL
            MinY_h = 0.0!
            .EjeY.TopeZoom = False
            .EjeY.EscalaFija = True

            .EjeY.ZoomMin = MinY_h
            .EjeY.ZoomMax = ajusta(CByte(1), MaxY_h, 10)
            ' formato de los ejes
            ' ----------------  PRIMER EJE VERTICAL

            .bordeSuperior = 30

        End With
        ' Formatea ----------------------------------------------------------------------

        Return miGrafi
    End Function


    ''' <summary>
    ''' Refresca el gráfico, preparando los ejes al rango que ocupen las series
    ''' </summary>
    Public Function refrescaGrafico(eseEnsayo As clsEnsayoBombeo, esaInterpretacion As clsInterpreta, ByRef miGrafi As clsGrafico) As Boolean
        ' The Thiem method is tested before bAFECC, so a Thiem interpretation always refreshes as
        ' steady-state, whatever the value of bAFECC. Other methods refresh as a spring chart when
        ' bAFECC is set, and as a normal chart otherwise. miGrafi is passed ByRef straight
        ' through.
        If esaInterpretacion.MODO = metodo_interpreta.Thiem Then
            Return refrescaGraficoPerman(eseEnsayo, esaInterpretacion, miGrafi)
        Else
            ' afec.con COEF.ACUIF.100% y COEF.ACUIF.0% --------------------------------------
            If esaInterpretacion.bAFECC Then
                Return refrescaGraficoManant(eseEnsayo, esaInterpretacion, miGrafi)
            Else
                Return refrescaGraficoNormal(eseEnsayo, esaInterpretacion, miGrafi)
            End If
        End If

    End Function
    ''' <summary>
    ''' Swaps fresh data into the series already on the chart, found by Tag; a fitted curve not yet
    ''' on it is added. Style, visibility and the per-point colour flags set at creation stay as
    ''' they were. Any exception makes it return
    ''' False, and then the axis ranges are not recomputed.
    ''' </summary>
    Private Function refrescaGraficoManant(eseEnsayo As clsEnsayoBombeo, esaInterpretacion As clsInterpreta, ByRef miGrafi As clsGrafico) As Boolean
        ' --------------------------------------------------------------------------------------------
        Dim esaMedida As funGene.funDeclara.vDatos

        Dim miSerieDibu As clsRepresentaSerie, miSerie As clsSerieDatosXY
        ' bRes is set to True only after every step has finished, and the Catch sets it to False.
        Dim nnCauDes As Single, bRes As Boolean
        Dim oMedida As funDeclara.oMedida
        ' --------------------------------------------------------------------------------------------

        Try


            ' Caudal de bombeo -------------------------------------------------------------------
            If Not eseEnsayo.bCICLO Then
                ' Unlike the other series, a missing pumping-rate series is an error. Err.Raise
                ' throws, the Catch below returns False, and nothing after this point is
                ' refreshed. This happens, for example, when the chart was built for a cycle test
                ' and bCICLO has since become False.
                miSerieDibu = buscaSeriePorTag(miGrafi, sSerieCaudal)
                If miSerieDibu Is Nothing Then
                    Err.Raise(513)
                End If

                ' This rebuild repeats the creation code's conversion exactly (times 86.4 and
                ' divided by 1440), so the refreshed line keeps the axis units in m3 per day
                ' against days.
                miSerie = New clsSerieDatosXY
                miSerie.Nombre = funGene.funExtensiones.ToUpperFirst(APLI_HIDRO_ITEM_CAUDAL)

                For Each esaMedida In eseEnsayo.aBombeo
                    If IsNumeric(esaMedida.nDesde) And IsNumeric(esaMedida.nHasta) And IsNumeric(esaMedida.nDatoS) Then
                        nnCauDes = esaMedida.nDatoS * 86.4
                        miSerie.insertarDatos(esaMedida.nDesde / 1440, nnCauDes, False)
                        miSerie.insertarDatos(esaMedida.nHasta / 1440, nnCauDes, False)
                    End If
                Next

                ' ================================= ESTILO DE LA SERIE X1 ======================
                miSerieDibu.SerieDatos = miSerie
                ' ================================= ESTILO DE LA SERIE X1 ======================

            End If
            ' Caudal de bombeo -------------------------------------------------------------------

            ' depresion del manantial  -----------------------------------------------------------
            If eseEnsayo.elManantial.LasMedidas.Count > 2 Then
                ' A missing spring series is skipped without error. Its per-point colour flags are
                ' not rebuilt, so a new measurement count leaves the old flag array unchanged.
                miSerieDibu = buscaSeriePorTag(miGrafi, sSerieDescensoReal)
                If Not miSerieDibu Is Nothing Then
                    miSerie = New clsSerieDatosXY
                    miSerie.Nombre = funGene.funExtensiones.ToUpperFirst(APLI_PIBE_ROTU_MANANTIAL)

                    For Each xValor As funDeclara.oMedida In eseEnsayo.elManantial.LasMedidas
                        oMedida = xValor
                        If IsNumeric(oMedida.Nivel) Then
                            nnCauDes = oMedida.Nivel * 86.4
                            miSerie.insertarDatos(oMedida.Minu / 1440, nnCauDes, False)
                        End If
                    Next

                    ' ================================= ESTILO DE LA SERIE X1 ======================
                    miSerieDibu.SerieDatos = miSerie
                    ' ================================= ESTILO DE LA SERIE X1 ======================

                End If
            End If
            ' Depresion del manantial  -----------------------------------------------------------


            ' la serie teorica inicial -----------------------------------------------------------
            If esaInterpretacion.SerieTeorica.NumeroDatosBuenos > 5 Then
                miSerie = esaInterpretacion.SerieTeorica
                ' sSerie1 is only ever replaced here, never added. A chart built while
                ' SerieTeorica had five or fewer points stays without it.
                miSerieDibu = buscaSeriePorTag(miGrafi, sSerie1)
                If Not miSerieDibu Is Nothing Then
                    miSerieDibu.SerieDatos = miSerie
                End If
            End If
            ' la serie teorica inicial -----------------------------------------------------------

            ' la serie teorica simulada -----------------------------------------------------------
            If esaInterpretacion.SerieCurvaSimulada.NumeroDatosBuenos > 5 Then

                ' This is the only series the refresh can add. The added series is made visible
                ' unconditionally, because this function has no bTodasVisibles argument.
                miSerie = esaInterpretacion.SerieCurvaSimulada

                ' En el grafi
                miSerieDibu = buscaSeriePorTag(miGrafi, sSerie2)
                If Not miSerieDibu Is Nothing Then
                    miSerieDibu.SerieDatos = miSerie
                Else
                    ' a curve fitted after the chart was built joins it with creaGraficoManant's style
                    miSerie.Nombre = APLI_PIBE_ROTU_CAUDALCON
                    miSerieDibu = New clsRepresentaSerie(miSerie)
                    miSerieDibu.TipoRepresentacion = Tipo_Representacion.Lineas
                    miSerieDibu.miColor = Color.DarkKhaki
                    miSerieDibu.Grosor = 1
                    miSerieDibu.Visible = True
                    miSerieDibu.Tag = sSerie2
                    miGrafi.AddSerie(miSerieDibu)
                End If
            End If
            ' la serie teorica simulada -----------------------------------------------------------

            ' la serie medida simulada -----------------------------------------------------------
            esaInterpretacion.cargaSerieMedida(False)
            ' cargaSerieMedida runs again before the count test, so the volume series reflects the
            ' interpretation's current state. A missing sSerie3 is not added.
            If esaInterpretacion.SerieMedida.NumeroDatosBuenos > 5 Then

                miSerie = esaInterpretacion.SerieMedida

                ' En el grafi

                miSerieDibu = buscaSeriePorTag(miGrafi, sSerie3)
                If Not miSerieDibu Is Nothing Then
                    miSerieDibu.SerieDatos = miSerie
                End If
            End If
            ' la serie medida simulada -----------------------------------------------------------

            If miGrafi.Count > 0 Then miGrafi.reValMaxMinTotal(True)

            bRes = True


        Catch ex As Exception
            ' Any exception lands here, including the raised 513 or a failure inside
            ' cargaSerieMedida or the data loops. Series already replaced before the failure keep
            ' their new data.
            bRes = False

        End Try


        Return bRes

    End Function
End Module
