' Computes statistics, fits time-series models and fills gaps for one working series kept in
' module fields. calculosIniciales loads the series for a given time treatment into DAT and NDAT
' and caches its mean, variance, standard deviation, minimum and maximum; most other public
' functions read those fields, so it has to run first for the current series. The public entry
' points fit a normal distribution, run Fourier analysis, select ARIMA, ARMA and ARMAX models,
' compute correlograms, deconvolution and transfer models, and write their results into
' clsSerieDatosXY or clsSerieDatosTempo objects. Arrays are one-based, and VALOR_NULO marks a
' missing value, which the private helpers skip or pass on rather than use in arithmetic. Long
' loops show a notice or progress form and call Application.DoEvents so the form repaints and,
' where a progress bar is used, the user can cancel.
Imports funGene.funMatriz
Imports funGene.funMates
Imports braraZo
Imports funGene
Imports System.Windows.Forms
Imports funTrasero.funSeries

Public Module funEstadis

    ''' <summary>
    ''' Working series shared by the module: DAT(1..NDAT) is set by calculosIniciales and read by
    ''' nearly every other routine. The loops here treat index 0 as outside the data.
    ''' </summary>
    Private DAT() As Single, NDAT As Integer
    ''' <summary>
    ''' Summary statistics of DAT cached by calculosIniciales. Before each recomputation they are
    ''' reset to VALOR_NULO, so a load that stops partway leaves nulls behind instead of figures
    ''' from an earlier series.
    ''' </summary>
    Public MIN As Single, MAX As Single, MED As Single, VAR As Single
    Public STDEV As Single

    ''' <summary>
    ''' Builds the data for a normal-distribution plot. DISNOR produces the theoretical cumulative
    ''' curve from the cached mean, deviation and range. The non-null data are compacted, passed
    ''' through ORDEN and paired with plotting positions. For annual or hydrological-year series
    ''' with interval 1, ANOTIPO also picks typical years and places them on the empirical curve.
    ''' Returns False only when ORDEN fails.
    ''' </summary>
    Public Function ajusteNormal(ByVal _ITempo As funDeclara.ITratamientoTempo _
                                 , ByVal NSIM As Int32 _
                                 , ByRef serieOutValores As clsSerieDatosXY _
                                 , ByRef serieOutFrecuencias As clsSerieDatosXY _
                                 , ByRef serieOutPuntosSingu As clsSerieDatosXY _
                                 , ByRef PPMIN As Single, ByRef AMIN As String _
                                 , ByRef PPSEC As Single, ByRef ASEC As String _
                                 , ByRef PPMED As Single, ByRef AMED As String _
                                 , ByRef PPHUM As Single, ByRef AHUM As String _
                                 , ByRef PPMAX As Single, ByRef AMAX As String) As Boolean

        Dim aa1 As Integer = _ITempo.FechaInicio.Year, DAT1() As Single, DAT3() As Single _
            , desXY() As Single, freXY() As Single, L1 As Integer _
            , FRE As Single, L As Integer _
            , INDTS As Integer, INDTH As Integer, INDTM As Integer _
            , aFin As Integer

        Dim cuAnt As System.Windows.Forms.Cursor = Windows.Forms.Cursor.Current
        ' DAT1 gets room for every value before compaction. The curve buffers are made ten times
        ' NSIM because DISNOR keeps stepping until the computed frequency reaches 1, which can
        ' take more than NSIM steps.
        ReDim DAT1(NDAT), desXY(NSIM * 10), freXY(NSIM * 10)

        ajusteNormal = False

        Windows.Forms.Cursor.Current = Windows.Forms.Cursors.WaitCursor
        ' The notice form is shown and DoEvents is pumped so it paints before the blocking work
        ' starts. The Salida block closes it on every exit path.
        Dim nAviso As New frmAviso(APLI_TRASERO_AVISO89) : nAviso.Show() : Application.DoEvents()

        Dim PPLHUM As Single, PPLSEC As Single, PPTH As Single, PPTS As Single _
            , pro1 As Single, pro3 As Single, PROTH As Single, PROTS As Single
        ' DISNOR fills desXY (values) and freXY (cumulative percentages). Through its ByRef PASOS
        ' argument it writes back into NSIM the number of points it actually produced, and it also
        ' returns the dry and wet reference values PPTS and PPTH used below.
        DISNOR(_ITempo, MED, STDEV, MIN, MAX, PPLSEC, PPLHUM, pro1, pro3, PPTH, PPTS, PROTH, PROTS, _
            NSIM, desXY, freXY)
        ' Trims the curve to the point count DISNOR returned, so only filled entries reach the
        ' output series.
        ReDim Preserve desXY(NSIM), freXY(NSIM)

        aFin = 0
        ' Copies only the non-null values into DAT1. aFin counts them, so DAT1(1..aFin) is dense.
        For L = 1 To NDAT
            If DAT(L) <> VALOR_NULO Then
                aFin = aFin + 1
                DAT1(aFin) = DAT(L)
            End If
        Next L
        ReDim Preserve DAT1(aFin)

        ReDim DAT3(aFin)
        ' ORDEN replaces DAT1 with its QuickSort result and fills DAT3 with the plotting positions
        ' (2L-1)/(2n)*100. For n = 4 these are 12.5, 37.5, 62.5 and 87.5.
        If ORDEN(DAT1, DAT3) = False Then GoTo Salida

        ' Typical years are only computed for yearly steps of one year, because ANOTIPO turns an
        ' array index into a year label by adding it to the start year.
        If (_ITempo.TratamientoTemporal = funDeclara.Tratamiento_Temporal.anual Or _
            _ITempo.TratamientoTemporal = funDeclara.Tratamiento_Temporal.año_hidro) And _
            _ITempo.Intervalo = 1 Then

            ' ANOTIPO scans the unsorted DAT and returns, in INDTS, INDTM and INDTH, the indices
            ' of the values closest to the dry reference, the mean and the wet reference, along
            ' with min and max values and their year labels.
            Call ANOTIPO(_ITempo.TratamientoTemporal, PPTS, MED, PPTH, aa1, DAT, INDTS, _
                INDTM, INDTH, PPMIN, AMIN, PPSEC, ASEC, PPMED, AMED, PPHUM, AHUM, PPMAX, AMAX)

            ' The value returned by EnMatrizOrden on the sorted DAT1 is used as the rank L1 in the
            ' same plotting-position formula as ORDEN, so each singular point lies on the
            ' empirical curve.
            L1 = EnMatrizOrden(DAT1, DAT(INDTS))
            ' Worked example: rank 3 of 10 values gives (2*3-1)/(2*10)*100 = 25 percent.
            FRE = (2 * L1 - 1) / (2 * aFin) * 100
            serieOutPuntosSingu.insertarDatos(DAT(INDTS), FRE, False)

            L1 = EnMatrizOrden(DAT1, DAT(INDTM))
            FRE = (2 * L1 - 1) / (2 * aFin) * 100
            serieOutPuntosSingu.insertarDatos(DAT(INDTM), FRE, False)

            L1 = EnMatrizOrden(DAT1, DAT(INDTH))
            FRE = (2 * L1 - 1) / (2 * aFin) * 100
            serieOutPuntosSingu.insertarDatos(DAT(INDTH), FRE, False)

        End If

        serieOutValores.insertarDatosVector(DAT1, DAT3)
        serieOutFrecuencias.insertarDatosVector(desXY, freXY)

        ajusteNormal = True

' Reached both on success and when ORDEN fails. It always closes the notice form and restores the
' cursor that was active on entry.
Salida:
        nAviso.cerrarMe() : nAviso = Nothing

        Windows.Forms.Cursor.Current = cuAnt

    End Function

    ''' <summary>
    ''' Runs a Fourier analysis of DAT and fills up to three outputs. SUAV 0 or 1 gives the
    ''' spectrum, raw or smoothed. PERIO 1 gives the cumulative periodogram. ESTIM 1 gives a
    ''' reconstruction of nn points from the H strongest harmonics. The coefficients are cached in
    ''' static locals and recomputed only when the source series changes.
    ''' </summary>
    Public Function analisisFourier(ByVal SUAV As Byte _
            , ByVal PERIO As Byte _
            , ByVal ESTIM As Byte _
            , ByVal nn As Integer _
            , ByVal H As Integer _
            , ByRef serieFourier As clsSerieDatosXY _
            , ByRef seriePeriodograma As clsSerieDatosXY _
            , ByRef serieEstimacion As clsSerieDatosTempo _
            , ByVal serieOriginal As clsSerieDatosTempo) As Boolean
        ' These statics live for the whole process. They act as a one-entry cache keyed on the
        ' series IDE and Fecha, shared by every call whatever series is passed.
        Static fou_IdeSerieOriginal As Integer = 0
        Static fou_fechaOriginal As Date = Now
        Static fou_ALFA() As Single, fou_BETA() As Single, fou_IND() As Integer, fou_AUY() As Single
        Dim N2 As Integer, AUY() As Single _
            , aux2() As Single, NN1 As Integer, bMismaSerie As Boolean

        analisisFourier = False

        ' N2 is the number of harmonics, counting harmonic 0. CInt rounds halves to even: NDAT =
        ' 11 gives CInt(5.5) = 6 and so N2 = 7, and NDAT = 13 gives CInt(6.5) = 6 and so also N2 =
        ' 7.
        N2 = CInt(NDAT / 2) + 1
        ' The cache is reused only when the IDE and date match and the series reports no pending
        ' changes. Any difference forces FOURIER to run again.
        bMismaSerie = Not (fou_IdeSerieOriginal <> serieOriginal.IDE _
                OrElse fou_fechaOriginal <> serieOriginal.Fecha _
                OrElse serieOriginal.HayCambios)

        ' The cache keys are updated only after FOURIER succeeds. A cancelled or failed run
        ' therefore forces a recomputation next time.
        If Not bMismaSerie Then
            If FOURIER(DAT, fou_ALFA, fou_BETA, fou_IND, fou_AUY, N2) = False _
                Then GoTo Salida

            fou_IdeSerieOriginal = serieOriginal.IDE
            fou_fechaOriginal = serieOriginal.Fecha
        End If

        ' The spectrum is only produced for SUAV 0 (raw power) or 1 (smoothed power). Any other
        ' value skips it.
        If Not serieFourier Is Nothing AndAlso SUAV < 2 Then

            ReDim AUY(N2)

            For NN1 = 1 To N2
                ' The x axis is frequency in cycles per time step. With NDAT = 12 it runs 0, 1/12,
                ' ..., 6/12.
                AUY(NN1) = (NN1 - 1) / NDAT
            Next NN1

            If SUAV = 0 Then
                ReDim Preserve fou_AUY(N2)
                serieFourier.insertarDatosVector(AUY, fou_AUY)

            ElseIf SUAV = 1 Then

                ' SUAVE applies 1/4, 1/2, 1/4 weights to interior points and keeps both end
                ' points.
                aux2 = SUAVE(fou_AUY)
                serieFourier.insertarDatosVector(AUY, aux2)
            End If

        End If

        ' The periodogram is also computed when only ESTIM = 1, because PERIODO reorders fou_IND
        ' by decreasing power. ESTIMA then takes the first H entries of that order, so the
        ' reconstruction uses the H strongest harmonics.
        If (Not seriePeriodograma Is Nothing AndAlso PERIO = 1) _
                    Or ESTIM = 1 Then

            ' aux2 receives the cumulative percentage of total power, in decreasing-power order.
            aux2 = PERIODO(fou_AUY, fou_IND)

            If PERIO = 1 Then
                ReDim AUY(N2)
                For NN1 = 1 To N2
                    ' The periodogram x axis is the rank position minus one, not a frequency.
                    AUY(NN1) = NN1 - 1
                Next NN1

                seriePeriodograma.insertarDatosVector(AUY, aux2)
            End If
        End If

        If Not serieEstimacion Is Nothing AndAlso ESTIM = 1 Then
            aux2 = ESTIMA(NDAT, nn, H, fou_ALFA, fou_BETA, fou_IND)

            serieEstimacion.insertarDatosVector(aux2)
        End If

        analisisFourier = True
' Reached with the result still False when FOURIER is cancelled or finds no data.
Salida:

    End Function

    ''' <summary>
    ''' Model selection for ARIMA. For each differencing order K from 0 to D1, every model with AR
    ''' order 1..P1 and MA order 0..Q1 is fitted, and its AIC, error and coefficients are stored.
    ''' MODOPT(K) receives the number of the model with the lowest AIC. Models are numbered from 1
    ''' within each K, with AR order as the outer loop. For P1 = 2 and Q1 = 1 the numbers are 1 =
    ''' (1,0), 2 = (1,1), 3 = (2,0), 4 = (2,1).
    ''' </summary>
    Public Function arimaPaso1(ByVal P1 As Byte, ByVal Q1 As Byte, ByVal D1 As Byte _
            , ByVal bTipifica As Boolean, ByVal CAUDAL0 As Single _
            , ByRef MODOPT() As Integer, ByRef AIC(,) As Single _
            , ByRef ECM(,) As Single, ByRef RESUL(,,) As Single) As Boolean
        Dim AICM As Single, AICMIN As Single, K As Integer, DAT1() As Single, DS(,) As Single _
            , ERRM As Single, L As Integer, NN As Integer, NP As Integer, MEDR As Single _
            , NMOD As Integer, II As Integer, PHI() As Single, JJ As Integer, RES() As Single _
            , STDR As Single, TETA() As Single, VARR As Single, NMODMAX As Integer
        ' X is the packed parameter vector: the AR coefficients in 1..II, then the MA coefficients
        ' in II+1..II+JJ.
        Dim X(P1 + Q1) As Single

        ' NMODMAX = P1*(Q1+1) is the number of models per differencing order, which fixes the
        ' second dimension of AIC, ECM and RESUL.
        NMODMAX = P1 * (Q1 + 1)
        ReDim MODOPT(D1), AIC(D1, NMODMAX), ECM(D1, NMODMAX), RESUL(D1, NMODMAX, P1 + Q1)
        Dim AUX1(NDAT) As Single

        ' With standardization, the module field DAT itself is replaced by its standardized copy
        ' while MED and STDEV keep their original values. Later routines that read DAT see
        ' standardized data until calculosIniciales reloads the series.
        If bTipifica Then
            DAT = TIPIFI(MED, STDEV, DAT)
            CAUDAL0 = (CAUDAL0 - MED) / STDEV
        End If

        For K = 0 To D1
            ' DiferOrden returns the K-th difference, with null wherever a needed neighbour is
            ' null.
            DAT1 = DiferOrden(K, DAT)
            ' SUMACROS builds the lagged cross-product matrix of the differenced series. ARPHI
            ' solves it for the starting AR coefficients of each order.
            DS = SUMACROS(P1, DAT1)
            NMOD = 1
            MODOPT(K) = 1
            AICMIN = Single.MaxValue
            For II = 1 To P1
                For JJ = 0 To Q1
                    PHI = ARPHI(II, DS)
                    ReDim TETA(JJ)
                    ' TARMA with True packs PHI and the zeroed TETA into X, ready for the
                    ' optimizer.
                    TARMA(True, II, JJ, PHI, TETA, X)
                    ' OPARMA refines only the first II entries of X, the AR part, by Gauss–Newton
                    ' on the residuals of the AR-only simulation. It writes the best values back
                    ' into X.
                    OPARMA(II, JJ, CAUDAL0, DAT1, X)
                    NP = II
                    ' The residuals of the AR-only fit are passed to MEMOVRES, whose lag-1..JJ
                    ' autocorrelations become the MA coefficients. They are then written into X
                    ' after the AR block, at offset NP = II.
                    RES = SIMARMA(II, JJ, False, CAUDAL0, X, DAT1, AUX1)
                    TETA = MEMOVRES(JJ, RES)
                    For L = 1 To JJ
                        X(L + NP) = TETA(L)
                    Next L
                    ' A second simulation with the MA part switched on gives the residuals on
                    ' which the model is scored.
                    RES = SIMARMA(II, JJ, True, CAUDAL0, X, DAT1, AUX1)
                    ERRM = ERRMED(RES)
                    MEDR = MEDIA(RES)
                    NN = 0
                    VARR = AUTOVAR(NN, MEDR, RES)
                    STDR = VARR ^ 0.5
                    ' AIC = ln(residual variance) + 2*(number of parameters)/NDAT. For example, a
                    ' variance of 0.5 with II+JJ = 3 and NDAT = 60 gives -0.693 + 0.1 = -0.593.
                    AICM = Math.Log(VARR) + 2 * (II + JJ) / NDAT
                    ' TARMA with False unpacks X back into PHI and TETA, so RESUL stores the
                    ' optimized values.
                    TARMA(False, II, JJ, PHI, TETA, X)
                    ' Columns 1..P1 of RESUL hold AR coefficients and columns P1+1..P1+Q1 hold MA
                    ' coefficients. Orders above the model's own are set to VALOR_NULO, and
                    ' arimaPaso2 relies on that to recover the order.
                    For L = 1 To P1
                        If II < L Then RESUL(K, NMOD, L) = VALOR_NULO Else RESUL(K, NMOD, L) = PHI(L)
                    Next L
                    For L = 1 To Q1
                        If JJ < L Then RESUL(K, NMOD, L + P1) = VALOR_NULO Else RESUL(K, NMOD, L + P1) = TETA(L)
                    Next L
                    ' The comparison is strict, so on a tie the model numbered first keeps the
                    ' place.
                    If AICM < AICMIN Then
                        AICMIN = AICM
                        MODOPT(K) = NMOD
                    End If
                    AIC(K, NMOD) = AICM
                    ECM(K, NMOD) = ERRM
                    NMOD = NMOD + 1
                Next JJ
            Next II
        Next K

        Return True
    End Function

    ''' <summary>
    ''' Generates NESTIM values from the ARIMA model numbered MODELO at differencing order DIF in
    ''' RESUL. It rebuilds the coefficients, estimates the noise level from the residuals on the
    ''' differenced data, generates, integrates back DIF times, undoes standardization and
    ''' optionally clips negatives.
    ''' </summary>
    Public Function arimaPaso2(ByVal DIF As Integer, ByVal P1 As Integer, ByVal Q1 As Integer _
            , ByVal MODELO As Integer, ByVal CAUDAL0 As Single, ByVal bTipifica As Boolean _
            , ByVal bSinCero As Boolean, ByVal NESTIM As Integer _
            , ByRef RESUL(,,) As Single, ByRef serieOutEstimacion As clsSerieDatosTempo) As Boolean

        ' The starting value is standardized the same way arimaPaso1 did when bTipifica is set.
        ' bTipifica has to match that earlier call, because arimaPaso1 may already have
        ' standardized DAT.
        If bTipifica Then CAUDAL0 = (CAUDAL0 - MED) / STDEV

        Dim GENER() As Single, DATD() As Single, K As Integer, M As Integer _
            , MEDD As Single, MEDR As Single, PHI() As Single, RES() As Single _
            , STDD As Single, STDR As Single, TETA() As Single, VARD As Single, VARR As Single
        Dim X(P1 + Q1) As Single

        ' The coefficients are read until the first VALOR_NULO, which marks the end of the model's
        ' real order. With P1 = 3 and an AR(2) model, RESUL(DIF, MODELO, 3) is null and PHI is cut
        ' back to two terms.
        ReDim PHI(P1)
        M = 1
        For K = 1 To P1
            PHI(K) = RESUL(DIF, MODELO, K)
            If PHI(K) = VALOR_NULO Then
                ReDim Preserve PHI(K - 1)
                Exit For
            End If
            X(M) = PHI(K)
            M = M + 1
        Next K
        ReDim TETA(Q1)
        For K = 1 To Q1
            TETA(K) = RESUL(DIF, MODELO, K + P1)
            If TETA(K) = VALOR_NULO Then
                ReDim Preserve TETA(K - 1)
                Exit For
            End If
            X(M) = TETA(K)
            M = M + 1
        Next K
        ' P1 and Q1 now hold the actual orders, so X is trimmed to the packed length that SIMARMA
        ' and GENERA expect.
        P1 = UBound(PHI, 1)
        Q1 = UBound(TETA, 1)
        ReDim Preserve X(P1 + Q1)

        DATD = DiferOrden(DIF, DAT)
        MEDD = MEDIA(DATD)
        M = 0
        VARD = AUTOVAR(M, MEDD, DATD)
        STDD = VARD ^ 0.5
        Dim AUX1(NDAT) As Single
        ' Residuals are taken without the MA part. Their mean and deviation set the level of the
        ' noise that GENERA draws.
        RES = SIMARMA(P1, Q1, False, CAUDAL0, X, DATD, AUX1)
        MEDR = MEDIA(RES)
        M = 0
        VARR = AUTOVAR(M, MEDR, RES)
        STDR = VARR ^ 0.5

        ' This is the second GENERA overload: noise is centred to mean zero, the first value is
        ' CAUDAL0, and the AR terms use only generated values.
        GENER = GENERA(NESTIM, CAUDAL0, MEDR, STDR, MEDD, P1, Q1, PHI, TETA)
        ' DESDIFER takes cumulative sums DIF times in place, which reverses the differencing.
        GENER = DESDIFER(NESTIM, DIF, GENER)

        ' Undoes the standardization with the cached original mean and deviation.
        If bTipifica Then
            For K = 1 To NESTIM
                GENER(K) = GENER(K) * STDEV + MED
            Next K
        End If
        If bSinCero Then
            For K = 1 To NESTIM
                If GENER(K) < 0 Then GENER(K) = 0
            Next K
        End If

        serieOutEstimacion.insertarDatosVector(GENER)
        Return True
    End Function

    ''' <summary>
    ''' Fits every ARMA(II,JJ) with II in 0..P1 and JJ in 0..Q1, except (0,0). Each fit starts from
    ''' moment estimates (ARMAINI) and is refined by CALARMA. The mean absolute residual is stored
    ''' in ECM, and MODOPT gets the model with the smallest value. Numbering skips (0,0); for P1 =
    ''' Q1 = 1 it is 1 = (0,1), 2 = (1,0), 3 = (1,1), the same order GENERA searches.
    ''' </summary>
    Public Function armaPaso1(ByVal P1 As Integer, ByVal Q1 As Integer, ByRef ECM() As Single _
            , ByRef RESUL(,) As Single, ByRef MODOPT As Integer) As Boolean
        Dim DES As Single, AUTOCO() As Single, DESMIN As Single, L As Integer, NMOD As Integer _
            , II As Integer, JJ As Integer
        ' Fixed buffers, which hold AR and MA orders of up to 5.
        Dim PHI(5) As Single, TETA(5) As Single

        ' (P1+1)*(Q1+1)-1 is the number of fitted models, since (0,0) is skipped.
        ReDim RESUL((P1 + 1) * (Q1 + 1) - 1, P1 + Q1)
        ReDim ECM((P1 + 1) * (Q1 + 1))

        armaPaso1 = False
        ' Autocorrelations up to lag P1, which ARMAINI uses for its Yule–Walker start of the AR
        ' part.
        AUTOCO = AUTOCOR(P1, MED, VAR, DAT)
        NMOD = 1
        DESMIN = 1.0E+30
        MODOPT = 1

        For II = 0 To P1
            For JJ = 0 To Q1
                If II > 0 Or JJ > 0 Then
                    ' A failure in either step abandons the whole search, and the result stays
                    ' False.
                    If ARMAINI(II, JJ, PHI, TETA, DAT, AUTOCO) = False Then GoTo Salida
                    If CALARMA(II, JJ, PHI, TETA, DAT, MED, DES) = False Then GoTo Salida
                    For L = 1 To P1
                        If II < L Then
                            RESUL(NMOD, L) = VALOR_NULO
                        Else
                            RESUL(NMOD, L) = PHI(L)
                        End If
                    Next L
                    For L = 1 To Q1
                        If JJ < L Then
                            RESUL(NMOD, L + P1) = VALOR_NULO
                        Else
                            RESUL(NMOD, L + P1) = TETA(L)
                        End If
                    Next L
                    If DES < DESMIN Then
                        DESMIN = DES
                        MODOPT = NMOD
                    End If
                    ECM(NMOD) = DES
                    NMOD = NMOD + 1
                End If
            Next JJ
        Next II
        NMOD = NMOD - 1

        armaPaso1 = True
Salida:
    End Function

    ''' <summary>
    ''' Generates NESTIM values from model MODELO through the first GENERA overload, using the
    ''' cached mean and the working series.
    ''' </summary>
    Public Function armaPaso2(ByVal P1 As Integer, ByVal Q1 As Integer, ByVal MODELO As Integer _
            , ByVal RESUL(,) As Single, ByVal NESTIM As Integer _
            , ByRef serieOutEstimacion As clsSerieDatosTempo) As Boolean
        Dim GENER() As Single = GENERA(P1, Q1, MODELO, RESUL, MED, DAT, NESTIM)
        serieOutEstimacion.insertarDatosVector(GENER)
        Return True
    End Function

    ''' <summary>
    ''' First ARMAX step. SerieIn, read over the same window, is the output series (DAT2) and the
    ''' working series is the input (DAT1). For each AR order II and input lag count JJ, the
    ''' starting input weights come from cross-correlations. The parameters are optimized without
    ''' noise terms, and the error, residual variance and AIC are stored. One XY series of error
    ''' against JJ is returned per AR order for plotting. The best model is encoded in MODOPT as
    ''' II*100+JJ. Cancelling sets MODOPT to 0, so the function returns False.
    ''' </summary>
    Public Function armaxPaso1(ByVal SerieIn As clsSerieDatosTempo _
            , ByVal _ITempo As funDeclara.ITratamientoTempo _
            , ByVal P1 As Byte, ByVal Q1 As Byte, ByVal R1 As Byte _
            , ByVal bTipifica As Boolean, ByVal CAUDAL0 As Single _
            , ByRef DS(,) As Single, ByRef COCRU() As Single _
            , ByRef DAT1() As Single, ByRef DAT2() As Single _
            , ByRef MEDQ As Single, ByRef STDQ As Single _
            , ByRef ECM(,) As Single, ByRef VARR(,) As Single, ByRef AIC(,) As Single _
            , ByRef MODOPT As Integer, ByRef misSeriesXY As ArrayList) As Boolean
        Dim COV0 As Single, AICMIN As Single, nAviso As frmBarraProgreso _
            , L As Integer, NN As Integer, MED1 As Single, MED2 As Single, MEDR As Single _
            , serieXY As clsSerieDatosXY, MM As Integer, NACT As Integer, K As Integer, NTOT As Integer _
            , OMEGA() As Single, II As Integer, PHI() As Single, JJ As Integer, RR As Integer _
            , RES() As Single, STD1 As Single, STD2 As Single, SUMA As Single, TETA() As Single _
            , VAR1 As Single, VAR2 As Single, VARQ As Single
        ' X holds P1 AR terms, Q1+1 input weights for lags 0..Q1, and room for noise terms.
        Dim X(P1 + 1 + Q1 + 1) As Single

        ReDim AIC(P1, Q1), ECM(P1, Q1), VARR(P1, Q1)
        Dim AUX1(NDAT) As Single
        MODOPT = 0

        nAviso = New frmBarraProgreso
        With nAviso
            .Titulo = APLI_TRASERO_HERRA_87
            .Aviso = APLI_TRASERO_AVISO88 & "."
            .Show()
        End With

        ' DAT1 starts as the same array object as DAT. TIPIFI returns a new array, so
        ' standardizing below does not change DAT.
        DAT1 = DAT
        ' The output series is read over the same dates, treatment and interval as the working
        ' series, so that index L refers to the same period in both.
        DAT2 = SerieIn.obtenerDatosVector(_ITempo.FechaInicio, _ITempo.FechaFinal _
                    , _ITempo.TratamientoTemporal, _ITempo.Intervalo, True, False)
        misSeriesXY = New ArrayList

        MEDQ = MEDIA(DAT2)
        NN = 0
        VARQ = AUTOVAR(NN, MEDQ, DAT2)
        STDQ = VARQ ^ 0.5

        ' With standardization, both series end up with mean 0 and variance 1, so the
        ' cross-correlation normalizer below becomes 1.
        If bTipifica Then
            DAT1 = TIPIFI(MED, STDEV, DAT1)
            MED1 = 0 : STD1 = 1 : VAR1 = 1
            DAT2 = TIPIFI(MEDQ, STDQ, DAT2)
            MED2 = 0 : STD2 = 1 : VAR2 = 1
            CAUDAL0 = (CAUDAL0 - MEDQ) / STDQ
        Else
            MED1 = MED : STD1 = STDEV : VAR1 = VAR
            MED2 = MEDQ : STD2 = STDQ : VAR2 = VARQ
        End If

        ' The AR starting values come from the output series' own lagged cross-products.
        DS = SUMACROS(P1, DAT2)

        ' The cross-correlation normalizer is floored at a small positive value so that a constant
        ' series cannot cause a division by zero.
        COV0 = Math.Sqrt(VAR1 * VAR2)
        If COV0 = 0 Then COV0 = 0.00001
        ' Cross-correlations are computed for lags -MM..MM, with MM = NDAT\2.
        MM = NDAT \ 2
        COCRU = CRUZCOR(MM, COV0, DAT1, DAT2, MED1, MED2)
        ' CRUZCOR stores lag L at position L+MM+1. This loop moves the non-negative lags down so
        ' that COCRU(L) is the lag-L value. With MM = 3, positions 4..7 become indices 0..3.
        For L = 0 To MM
            COCRU(L) = COCRU(L + MM + 1)
        Next L

        RR = 0
        ReDim OMEGA(Q1)
        AICMIN = 1.0E+30
        MODOPT = 0
        ' The total number of (II,JJ) fits, used for the progress bar.
        NTOT = (P1 + 1) * (Q1 + 1)

        For II = 0 To P1
            PHI = ARPHI(II, DS)
            serieXY = New clsSerieDatosXY With {.Nombre = "P" & II.ToString}
            For JJ = 0 To Q1
                Application.DoEvents()
                ' Checked once per fit, so a cancel takes effect before the next optimization
                ' starts.
                If nAviso.CortaYa = True Then
                    MODOPT = 0
                    GoTo Salida
                End If

                ' A one-based sequence number for the fit. With Q1 = 3, II = 1 and JJ = 2 give
                ' 1*4+3 = 7.
                NACT = II * (Q1 + 1) + (JJ + 1)
                nAviso.Aviso = NACT & " " & APLI_GENE_ITEM_PREPOSI_DE & " " & NTOT _
                                & " " & APLI_TRASERO_ITEM_PARAMETROS.ToLower
                K = CInt(100 * (NACT / NTOT))
                nAviso.BarraAvance = K
                nAviso.BarraRotulo = K.ToString & " %"

                SUMA = 0
                L = 1
                ' OMEGA(JJ) = c(JJ) - the sum of PHI(L)*c(JJ-L) for L up to min(JJ,II). This
                ' removes the part of the lag-JJ cross-correlation already explained by the AR
                ' terms.
                Do While L <= JJ And L <= II
                    SUMA = SUMA + COCRU(JJ - L) * PHI(L)
                    L = L + 1
                Loop
                OMEGA(JJ) = COCRU(JJ) - SUMA

                ' RR stays 0 throughout this step, so TETA is empty and no noise terms are packed.
                ReDim TETA(RR)
                TARMAX(True, II, JJ, RR, PHI, OMEGA, TETA, X)
                ' OPARMAX writes its best parameters back into the elements of X, so the SIMARMAX
                ' call that follows scores the optimized model.
                ECM(II, JJ) = OPARMAX(II, JJ, RR, CAUDAL0, DAT2, DAT1, X)
                RES = SIMARMAX(II, JJ, RR, False, CAUDAL0, False, 0, 0, X, DAT2, DAT1, AUX1)
                MEDR = MEDIA(RES)
                NN = 0
                VARR(II, JJ) = AUTOVAR(NN, MEDR, RES)
                AIC(II, JJ) = Math.Log(VARR(II, JJ)) + 2 * (II + JJ) / NDAT
                If AIC(II, JJ) < AICMIN Then
                    AICMIN = AIC(II, JJ)
                    ' The best model is encoded as AR order times 100 plus input lag count. For
                    ' example, II = 2 and JJ = 3 give 203, and Fix(MODOPT/100) recovers the AR
                    ' order as long as Q1 < 100.
                    MODOPT = II * 100 + JJ
                End If
                serieXY.insertarDatos(JJ, ECM(II, JJ), False)
            Next JJ
            ' A curve is kept only when it has more than one point. Its IDE carries MODOPT when
            ' the best model belongs to this AR order, so the caller can highlight that curve, and
            ' 0 otherwise.
            If Q1 > 1 AndAlso serieXY.NumeroDatos > 1 Then
                If Fix(MODOPT / 100) = II Then serieXY.IDE = MODOPT Else serieXY.IDE = 0
                misSeriesXY.Add(serieXY)
            End If
            serieXY = Nothing
        Next II

        Application.DoEvents()
        nAviso.Aviso = APLI_GENE_AVISO102

Salida:
        nAviso.cerrarMe()
        nAviso = Nothing

        Return MODOPT > 0
    End Function

    ''' <summary>
    ''' Second ARMAX step for the chosen AR order P2 and input lags Q2. It refits the transfer part,
    ''' then adds RR = 1..R1 noise terms estimated from the base model's residuals and scores each
    ''' of them. Row RR of RESUL holds their coefficients, and row 0 is the model with no noise
    ''' terms. DS, COCRU, DAT1, DAT2, MEDQ and STDQ must be the values armaxPaso1 returned.
    ''' </summary>
    Public Function armaxPaso2(ByVal P2 As Integer, ByVal Q2 As Integer, ByVal R1 As Integer _
            , ByVal CAUDAL0 As Single, ByRef DS(,) As Single, ByRef COCRU() As Single _
            , ByRef DAT1() As Single, ByRef DAT2() As Single _
            , ByRef MEDQ As Single, ByRef STDQ As Single, ByVal bTipifica As Boolean _
            , ByRef ECM() As Single, ByRef VARR() As Single, ByRef AIC() As Single _
            , ByRef RESUL(,) As Single, ByRef MODOPT As Integer _
            , ByRef PHI() As Single, ByRef OMEGA() As Single) As Boolean
        Dim RES2() As Single, AICMIN As Single, K As Integer, L As Integer, NN As Integer _
            , NP As Integer, MEDR As Single, JJ As Integer, RR As Integer, RES() As Single _
            , STDR As Single, SUMA As Single, TETA() As Single
        Dim X(P2 + Q2 + R1 + 1) As Single

        ' NP is the number of packed entries before the noise terms: P2 AR plus Q2+1 input
        ' weights. With P2 = 1 and Q2 = 2, X(1) is the AR term, X(2..4) the input weights and X(5)
        ' the first noise term.
        NP = P2 + Q2 + 1
        ReDim PHI(P2), OMEGA(Q2), AIC(R1), ECM(R1), VARR(R1), RESUL(R1, R1)
        Dim AUX1(NDAT) As Single

        If bTipifica Then CAUDAL0 = (CAUDAL0 - MEDQ) / STDQ

        ' PHI and OMEGA are rebuilt with the same formulas as in armaxPaso1, now only for the
        ' chosen orders.
        PHI = ARPHI(P2, DS)
        For JJ = 0 To Q2
            SUMA = 0
            L = 1
            Do While L <= JJ And L <= P2
                SUMA = SUMA + COCRU(JJ - L) * PHI(L)
                L = L + 1
            Loop
            OMEGA(JJ) = COCRU(JJ) - SUMA
        Next JJ

        ReDim TETA(0)
        ' The order is pack, optimize in place and unpack. After this, PHI and OMEGA returned by
        ' reference hold the optimized transfer coefficients.
        TARMAX(True, P2, Q2, 0, PHI, OMEGA, TETA, X)
        OPARMAX(P2, Q2, 0, CAUDAL0, DAT2, DAT1, X)
        TARMAX(False, P2, Q2, 0, PHI, OMEGA, TETA, X)

        For K = 1 To R1
            RESUL(0, K) = VALOR_NULO
        Next K

        ' The residuals of the model without noise terms. RES stays fixed for the whole RR loop,
        ' and each set of noise coefficients is estimated from it.
        RES = SIMARMAX(P2, Q2, 0, False, CAUDAL0, False, 0, 0, X, DAT2, DAT1, AUX1)
        ECM(0) = ERRMED(RES)
        MEDR = MEDIA(RES)
        NN = 0
        VARR(0) = AUTOVAR(NN, MEDR, RES)
        STDR = VARR(0) ^ 0.5
        AIC(0) = Math.Log(VARR(0)) + 2 * (P2 + Q2) / NDAT

        AICMIN = 1.0E+30
        MODOPT = 0
        For RR = 1 To R1
            ' MEMOVRESX solves the lagged normal equations on those residuals for RR coefficients,
            ' in the same way ARPHI does for AR terms.
            TETA = MEMOVRESX(RR, RES)
            For K = 1 To RR
                X(K + NP) = TETA(K)
            Next K
            ' Simulates with the noise terms switched on. RES2 is used only for scoring, so the
            ' residual base stays the same from one RR to the next.
            RES2 = SIMARMAX(P2, Q2, RR, True, CAUDAL0, False, 0, 0, X, DAT2, DAT1, AUX1)
            ECM(RR) = ERRMED(RES2)
            MEDR = MEDIA(RES2)
            NN = 0
            VARR(RR) = AUTOVAR(NN, MEDR, RES2)
            STDR = VARR(RR) ^ 0.5
            ' The penalty counts only P2 + Q2, so it is the same for every RR and the choice
            ' follows residual variance. AIC(0) is reported, but MODOPT only ranges over 1..R1;
            ' with R1 = 0 it stays 0, the model without MA terms.
            AIC(RR) = Math.Log(VARR(RR)) + 2 * (P2 + Q2) / NDAT
            For K = 1 To RR
                RESUL(RR, K) = TETA(K)
            Next K
            For K = RR + 1 To R1
                RESUL(RR, K) = VALOR_NULO
            Next K
            If AIC(RR) < AICMIN Then
                AICMIN = AIC(RR)
                MODOPT = RR
            End If
        Next RR

        Return MODOPT > 0 OrElse R1 = 0
    End Function

    ''' <summary>
    ''' Final ARMAX simulation with the chosen orders and coefficients. With CALRES, it first
    ''' measures the mean and deviation of the deterministic residuals and then simulates again with
    ''' normal noise of that size. Otherwise the output is the deterministic simulation. The
    ''' simulated series goes into serieOutEstimacion after optional back-transformation and
    ''' clipping.
    ''' </summary>
    Public Function armaxPaso3(ByVal P2 As Integer, ByVal Q2 As Integer, ByVal R2 As Integer _
            , ByVal CAUDAL0 As Single, ByVal bTipifica As Boolean, ByVal bSinCero As Boolean _
            , ByVal CALRES As Boolean, ByRef DAT1() As Single, ByRef DAT2() As Single _
            , ByRef MEDQ As Single, ByRef STDQ As Single _
            , ByRef PHI() As Single, ByRef OMEGA() As Single, ByRef TETA() As Single _
            , ByRef serieOutEstimacion As clsSerieDatosTempo) As Boolean
        Dim ECMR As Single, NN As Integer, MEDR As Single, RES() As Single _
            , STDR As Single, VARR As Single, L As Integer
        Dim X(P2 + Q2 + R2 + 1) As Single
        Dim AUX1(NDAT) As Single

        If bTipifica Then CAUDAL0 = (CAUDAL0 - MEDQ) / STDQ

        ' Only packs the coefficients into X. No optimization is done here, so PHI, OMEGA and TETA
        ' must already be fitted.
        TARMAX(True, P2, Q2, R2, PHI, OMEGA, TETA, X)
        If CALRES Then
            RES = SIMARMAX(P2, Q2, R2, False, CAUDAL0, False, 0, 0, X, DAT2, DAT1, AUX1)
            ECMR = ERRMED(RES)
            MEDR = MEDIA(RES)
            NN = 0
            VARR = AUTOVAR(NN, MEDR, RES)
            STDR = VARR ^ 0.5
            ' In this pass SIMARMAX subtracts a fresh normal draw at each step. AUX1 receives the
            ' simulated series, and the returned residuals are not used.
            RES = SIMARMAX(P2, Q2, R2, True, CAUDAL0, True, MEDR, STDR, X, DAT2, DAT1, AUX1)
        Else
            RES = SIMARMAX(P2, Q2, R2, False, CAUDAL0, False, 0, 0, X, DAT2, DAT1, AUX1)
        End If

        ' Undoes the standardization with the output series' own mean and deviation, which
        ' armaxPaso1 returned.
        If bTipifica Then
            For L = 1 To NDAT
                AUX1(L) = AUX1(L) * STDQ + MEDQ
            Next L
        End If
        If bSinCero Then
            For L = 1 To NDAT
                If AUX1(L) < 0 Then AUX1(L) = 0
            Next L
        End If

        serieOutEstimacion.insertarDatosVector(AUX1)
        Return True
    End Function

    ''' <summary>
    ''' Fills three XY series: the autocorrelation of DAT for lags 0..MM, and upper and lower
    ''' significance bands. Returns False when AUTOCOR does not return exactly MM+1 lags.
    ''' </summary>
    Public Function autocorrelacion(ByVal M As Integer _
            , ByRef serieOut1 As clsSerieDatosXY _
            , ByRef serieOut2 As clsSerieDatosXY _
            , ByRef serieOut3 As clsSerieDatosXY) As Boolean
        Dim AUX() As Single, BANDSUP() As Single, BANDINF() As Single, AUTOCO() As Single _
            , L As Integer
        ' M is limited to the range 1..NDAT\2. With NDAT = 30 and M = 40, MM = 15.
        Dim MM As Integer = fMax(1, fMin(M, NDAT \ 2))

        ReDim AUX(0)
        ReDim AUTOCO(MM), BANDSUP(MM), BANDINF(MM)

        autocorrelacion = False

        ' The autocorrelations are normalized by the cached variance VAR.
        AUTOCO = AUTOCOR(MM, MED, VAR, DAT)
        If UBound(AUTOCO, 1) = MM Then
            For L = 0 To MM
                ' The bands are (-1 ± 1.96*sqrt(n-k-1))/(n-k). For NDAT = 50 and lag 1 this gives
                ' about 0.257 and -0.298.
                BANDSUP(L) = (-1 + 1.96 * (NDAT - L - 1) ^ 0.5) / (NDAT - L)
                BANDINF(L) = (-1 - 1.96 * (NDAT - L - 1) ^ 0.5) / (NDAT - L)
            Next L
            serieOut1.insertarDatosVector(AUX, AUTOCO)
            serieOut2.insertarDatosVector(AUX, BANDSUP)
            serieOut3.insertarDatosVector(AUX, BANDINF)
            autocorrelacion = True
        End If
    End Function

    ''' <summary>
    ''' Loads the working series for the given time treatment into DAT and caches MED, VAR, STDEV,
    ''' MIN and MAX. It needs at least five values, checked before and again after optional purging
    ''' of nulls. Any runtime error ends the function with False, and a failure can leave DAT and
    ''' NDAT already replaced.
    ''' </summary>
    Public Function calculosIniciales(ByVal SerieIn As clsSerieDatosTempo _
            , ByVal _ITempo As funDeclara.ITratamientoTempo _
            , Optional ByVal bPurgarNulos As Boolean = False) As Boolean
        calculosIniciales = False
        On Error GoTo Salida
        Dim DATOS() As Single = SerieIn.obtenerDatosVector(_ITempo, True, False)
        ' The arrays are one-based, so the upper bound is the number of values.
        NDAT = UBound(DATOS, 1)
        If NDAT >= 5 Then
            ReDim DAT(NDAT)
            ' Purging packs the non-null values to the front and shortens DAT. After that, index L
            ' no longer matches a date of the source series.
            If bPurgarNulos Then
                Dim L As Integer
                Dim NN As Integer = 0
                For L = 1 To NDAT
                    If DATOS(L) <> VALOR_NULO Then
                        NN = NN + 1
                        DAT(NN) = DATOS(L)
                    End If
                Next L
                NDAT = NN
                ReDim Preserve DAT(NDAT)
            Else
                ' Without purging, DAT refers to the array returned by the series.
                DAT = DATOS
            End If

            If NDAT < 5 Then Exit Function

            MED = VALOR_NULO : VAR = VALOR_NULO : STDEV = VALOR_NULO : MIN = VALOR_NULO : MAX = VALOR_NULO

            MED = MEDIA(DAT)
            If MED = VALOR_NULO Then Exit Function
            ' AUTOVAR at lag 0 is the sample variance, divided by the pair count minus 1.
            VAR = AUTOVAR(0, MED, DAT)
            If VAR = VALOR_NULO Then Exit Function
            STDEV = VAR ^ 0.5
            ' MAXMIN returns False only when every value is null.
            If MAXMIN(DAT, MIN, MAX) = False Then Exit Function

            calculosIniciales = True
        End If
Salida:
    End Function

    ''' <summary>
    ''' Derives summary statistics from the cached fields. MEDAN scales the mean to a 365-day year,
    ''' but only for series whose TipoValor is 1. Range, coefficient of variation, skewness and
    ''' kurtosis are computed only where their inputs allow. An unsupported time treatment makes
    ''' every output VALOR_NULO.
    ''' </summary>
    Public Function calculosEstadisticos(ByVal SerieIn As clsSerieDatosTempo _
            , ByVal _ITempo As funDeclara.ITratamientoTempo _
            , ByRef MED1 As Single, ByRef MEDAN As Single _
            , ByRef MIN1 As Single, ByRef MAX1 As Single, ByRef RANGO As Single _
            , ByRef VARI As Single, ByRef DESTIP As Single, ByRef COFVAR As Single _
            , ByRef ASIM As Single, ByRef CUR As Single) As Boolean
        Dim NDIAS As Single

        calculosEstadisticos = False
        MED1 = MED

        Select Case _ITempo.TratamientoTemporal
            Case funDeclara.Tratamiento_Temporal.diario
                NDIAS = _ITempo.Intervalo
            Case funDeclara.Tratamiento_Temporal.mensual
                ' Monthly steps use a fixed day factor per interval. With interval 1 and a mean of
                ' 10, MEDAN = 10*365/30.41667 ≈ 120.
                NDIAS = CSng(_ITempo.Intervalo * 30.41667)
            Case funDeclara.Tratamiento_Temporal.anual, funDeclara.Tratamiento_Temporal.año_hidro
                NDIAS = _ITempo.Intervalo * 365
            Case Else
                MED1 = VALOR_NULO
        End Select

        If MED1 <> VALOR_NULO Then
            If SerieIn.TipoValor = 1 Then
                MEDAN = MED1 * 365 / NDIAS
            Else
                MEDAN = VALOR_NULO
            End If
        Else
            MEDAN = VALOR_NULO
        End If

        If MED1 <> VALOR_NULO Then
            MIN1 = MIN
            MAX1 = MAX
            RANGO = MAX - MIN
        Else
            MIN1 = VALOR_NULO
            MAX1 = VALOR_NULO
            RANGO = VALOR_NULO
        End If

        If MED1 <> VALOR_NULO Then
            VARI = VAR
            DESTIP = VARI ^ 0.5
            ' The coefficient of variation needs a non-zero mean, otherwise it is set to null.
            If MED1 <> 0 Then COFVAR = DESTIP / MED1 Else COFVAR = VALOR_NULO
        Else
            VARI = VALOR_NULO
            DESTIP = VALOR_NULO
            COFVAR = VALOR_NULO
        End If

        ' Skewness and kurtosis are also skipped when the mean is zero, in which case both are
        ' null.
        If MED1 <> VALOR_NULO And MED1 <> 0 Then
            ASIM = ASIME(MED1, DESTIP, DAT)
            CUR = CURTO(MED1, DESTIP, DAT)
        Else
            ASIM = VALOR_NULO
            CUR = VALOR_NULO
        End If

        calculosEstadisticos = True
    End Function

    ''' <summary>
    ''' Replaces every null of serieComple with nValor. Non-null values are left as they are.
    ''' </summary>
    Public Function completaSerieConValor(ByVal nValor As Single _
            , ByRef serieComple As clsSerieDatosTempo) As Boolean
        Dim L As Integer
        Dim NN As Integer = serieComple.NumeroDatos
        For L = 1 To NN
            If serieComple(L) = serieComple.ValorNulo Then serieComple(L) = nValor
        Next L
        Return True
    End Function

    ''' <summary>
    ''' Fills nulls with the mean for the same day of year (daily series) or month (monthly series).
    ''' MEDIAS is indexed so that position 1 is the period of FechaInicio. Shows a warning and
    ''' returns False for other treatments or when no means are returned.
    ''' </summary>
    Public Function completaSerieMediasPeriodicas(ByRef serieComple As clsSerieDatosTempo) As Boolean
        Dim FECHA As Date, NINI As Integer, NPOS As Integer, L As Integer
        Dim NN As Integer = serieComple.NumeroDatos
        Dim MEDIAS() As Single

        Select Case serieComple.TratamientoTemporal
            Case funDeclara.Tratamiento_Temporal.diario
                MEDIAS = funSeries.mediasDiasEntreFechas(serieComple)
                NINI = serieComple.FechaInicio.DayOfYear
                ' In a leap year, 29 February and every later day are shifted down by one, so both
                ' leap and normal years map onto 365 positions.
                If Date.IsLeapYear(serieComple.FechaInicio.Year) Then
                    If NINI >= 60 Then NINI = NINI - 1
                End If
            Case funDeclara.Tratamiento_Temporal.mensual
                MEDIAS = funSeries.mediasMesEntreFechas(serieComple)
                NINI = serieComple.FechaInicio.Month
            Case Else
                ReDim MEDIAS(0)
        End Select

        If UBound(MEDIAS, 1) = 0 Then
            MsgBox(APLI_TRASERO_AVISO10 & ".", MsgBoxStyle.Exclamation)
            Return False
        End If

        For L = 1 To NN
            If serieComple(L) = serieComple.ValorNulo Then
                FECHA = serieComple.Index(L)
                If serieComple.TratamientoTemporal = funDeclara.Tratamiento_Temporal.mensual Then
                    NPOS = FECHA.Month
                    ' The month is counted from the start month with wrap-around. Starting in
                    ' October, a gap in March gives 12+3-10+1 = 6.
                    NPOS = If(NPOS >= NINI, NPOS, 12 + NPOS) - NINI + 1
                Else
                    NPOS = FECHA.DayOfYear
                    If Date.IsLeapYear(FECHA.Year) AndAlso NPOS >= 60 Then NPOS = NPOS - 1
                    ' The same wrap-around on days. Starting on day 60 of a normal year, a gap on
                    ' day 10 gives 365+10-60+1 = 316.
                    NPOS = If(NPOS >= NINI, NPOS, 365 + NPOS) - NINI + 1
                End If
                serieComple(L) = MEDIAS(NPOS)
            End If
        Next L

        Return True
    End Function

    ''' <summary>
    ''' Fills each null with an inverse-distance-squared average of the nearest nPuntos non-null
    ''' values. The neighbours are looked up in the working series DAT at the same index, so
    ''' serieComple and DAT must be aligned.
    ''' </summary>
    Public Function completaSerieInvDistCua(ByVal nPuntos As Integer _
            , ByRef serieComple As clsSerieDatosTempo) As Boolean
        Dim L As Integer
        Dim NN As Integer = serieComple.NumeroDatos
        Dim VALOR As Single
        For L = 1 To NN
            If serieComple(L) = serieComple.ValorNulo Then
                ' INCUA looks outward from L, alternating after and before, and weights each value
                ' by 1/d². With 10 at distance 1 and 20 at distance 2: (10 + 20/4)/(1 + 1/4) = 12.
                VALOR = INCUA(nPuntos, L, DAT)
                serieComple(L) = VALOR
            End If
        Next L
        Return True
    End Function

    ''' <summary>
    ''' Fills each null by linear interpolation between the nearest non-null neighbours on either
    ''' side. The neighbours are found in DAT, which is never updated here, so the interpolation
    ''' bridges original values. Returns False and warns when nothing could be filled, and warns
    ''' with a count when some gaps remain.
    ''' </summary>
    Public Function completaSerieInterpolacion(ByRef serieComple As clsSerieDatosTempo) As Boolean
        Dim bHayNulos As Boolean, K1 As Integer, K2 As Integer, L As Integer
        Dim NN As Integer = serieComple.NumeroDatos
        Dim NFAL As Integer, NOK As Integer

        bHayNulos = False
        NOK = 0
        NFAL = 0
        For L = 1 To NN
            If serieComple(L) = serieComple.ValorNulo Then
                ANTPOS(L, DAT, K1, K2)
                ' With a missing neighbour the position stays null and is counted as not filled.
                If serieComple(K1) = VALOR_NULO Or serieComple(K2) = VALOR_NULO Then
                    serieComple(L) = VALOR_NULO
                    bHayNulos = True
                    NFAL = NFAL + 1
                Else
                    ' Linear interpolation. With 10 at index 3 and 19 at index 6, L = 4 gives 10 +
                    ' 1*9/3 = 13.
                    serieComple(L) = serieComple(K1) + (L - K1) * (serieComple(K2) - serieComple(K1)) / (K2 - K1)
                    NOK = NOK + 1
                End If
            End If
        Next L

        If NOK = 0 Then
            MsgBox(APLI_TRASERO_AVISO10 & ".", MsgBoxStyle.Exclamation)
            Return False
        End If
        If bHayNulos Then
            MsgBox(APLI_TRASERO_AVISO10_1 & " (" & NFAL.ToString & ").", MsgBoxStyle.Exclamation)
        End If
        Return True
    End Function

    ''' <summary>
    ''' Fills each null of the dependent series from single regressions on independent series. The
    ''' series are tried in the order given by ORD (from comparaSerieConSeriesSim), and the first
    ''' one with a value on the same date is used to compute AA + B*x. bHayNegativos reports whether
    ''' any filled value was negative.
    ''' </summary>
    Public Function completaSerieRegSimple(ByRef serieDep As clsSerieDatosTempo _
            , ByVal seriesIndep As ArrayList, ByVal ORD() As Integer, ByVal R2() As Single _
            , ByVal B() As Single, ByVal AA() As Single, ByVal bNegativosA0 As Boolean _
            , ByRef bHayNegativos As Boolean) As Boolean
        Dim serieIndep As clsSerieDatosTempo, FECHA As Date, L As Integer, M As Integer
        Dim NSER As Integer = seriesIndep.Count
        Dim POS As Integer
        Dim NN As Integer = serieDep.NumeroDatos

        bHayNegativos = False
        For L = 1 To NN
            If serieDep(L) = serieDep.ValorNulo Then
                M = 1
                Do While M <= NSER And serieDep(L) = serieDep.ValorNulo
                    ' ORD holds one-based series numbers, so one is subtracted to index the
                    ' ArrayList. The same numbers index AA and B directly.
                    serieIndep = CType(seriesIndep(ORD(M) - 1), clsSerieDatosTempo)
                    FECHA = serieDep.Index(L)
                    POS = serieIndep.Index(FECHA)
                    If serieIndep(POS) <> serieDep.ValorNulo Then
                        serieDep(L) = AA(ORD(M)) + B(ORD(M)) * serieIndep(POS)
                        If serieDep(L) < 0 Then bHayNegativos = True
                    End If
                    M = M + 1
                Loop
            End If
            ' The clamp is applied to every position, including values that were not gaps.
            If bNegativosA0 And serieDep(L) < 0 Then serieDep(L) = 0
        Next L
        Return True
    End Function

    ''' <summary>
    ''' Fills nulls with the predictions in AUY, for example those returned by
    ''' comparaSerieConSeriesMul, where a prediction exists. Negatives are optionally clamped to 0
    ''' at every position.
    ''' </summary>
    Public Function completaSerieRegMulti(ByRef serieDep As clsSerieDatosTempo _
            , ByVal seriesIndep As ArrayList, ByVal AUY() As Single _
            , ByVal bNegativosA0 As Boolean) As Boolean
        Dim NN As Integer = serieDep.NumeroDatos
        Dim L As Integer
        For L = 1 To NN
            If serieDep(L) = serieDep.ValorNulo And AUY(L) <> serieDep.ValorNulo Then
                serieDep(L) = AUY(L)
            End If
            If bNegativosA0 And serieDep(L) < 0 Then serieDep(L) = 0
        Next L
        Return True
    End Function

    ''' <summary>
    ''' Copies values from serie2 on matching dates into the nulls of serie1. Negatives are
    ''' optionally clamped to 0 at every position.
    ''' </summary>
    Public Function completaConOtraSerie(ByRef serie1 As clsSerieDatosTempo _
            , ByVal serie2 As clsSerieDatosTempo, ByVal bNegativosA0 As Boolean) As Boolean
        Dim FECHA As Date, L As Integer, POS As Integer
        Dim NN As Integer = serie1.NumeroDatos
        For L = 1 To NN
            If serie1(L) = serie1.ValorNulo Then
                FECHA = serie1.Index(L)
                POS = serie2.Index(FECHA)
                If serie2(POS) <> serie1.ValorNulo Then serie1(L) = serie2(POS)
            End If
            If bNegativosA0 And serie1(L) < 0 Then serie1(L) = 0
        Next L
        Return True
    End Function

    ''' <summary>
    ''' Fills three XY series: the cross-correlation between DAT and SerieIn for lags -M..M, and the
    ''' same kind of significance bands as the autocorrelation. Returns False when either variance
    ''' cannot be computed.
    ''' </summary>
    Public Function correlogramaCruzado(ByVal SerieIn As clsSerieDatosTempo _
            , ByVal _ITempo As funDeclara.ITratamientoTempo, ByVal M As Integer _
            , ByRef serieOut1 As clsSerieDatosXY _
            , ByRef serieOut2 As clsSerieDatosXY _
            , ByRef serieOut3 As clsSerieDatosXY) As Boolean
        Dim LAGS() As Single, BANDSUP() As Single, BANDINF() As Single, COCRU() As Single _
            , COV0 As Single, NN As Integer, L As Integer, LL As Integer

        correlogramaCruzado = False

        ' SerieIn is read over the working series' dates, treatment and interval so that indices
        ' line up.
        Dim DAT2() As Single = SerieIn.obtenerDatosVector(_ITempo.FechaInicio, _ITempo.FechaFinal _
                    , _ITempo.TratamientoTemporal, _ITempo.Intervalo, True, False)
        Dim MED2 As Single = MEDIA(DAT2)
        L = 0
        Dim VAR2 As Single = AUTOVAR(L, MED2, DAT2)

        If VAR = VALOR_NULO Or VAR2 = VALOR_NULO Then Exit Function

        COV0 = Math.Sqrt(VAR * VAR2)
        If COV0 = 0 Then COV0 = 0.00001
        ' CRUZCOR returns lag L at position L+M+1. The LAGS array is filled at the same positions,
        ' so x and y match.
        COCRU = CRUZCOR(M, COV0, DAT, DAT2, MED, MED2)

        NN = 1
        ReDim LAGS(2 * M + 1), BANDSUP(2 * M + 1), BANDINF(2 * M + 1)
        For L = -M To M
            LL = Math.Abs(L)
            LAGS(NN) = L
            BANDSUP(NN) = (-1 + 1.96 * (NDAT - LL - 1) ^ 0.5) / (NDAT - LL)
            BANDINF(NN) = (-1 - 1.96 * (NDAT - LL - 1) ^ 0.5) / (NDAT - LL)
            NN = NN + 1
        Next L

        serieOut1.insertarDatosVector(LAGS, COCRU)
        serieOut2.insertarDatosVector(LAGS, BANDSUP)
        serieOut3.insertarDatosVector(LAGS, BANDINF)

        correlogramaCruzado = True
    End Function

    ''' <summary>
    ''' Compares a dependent series with each independent series, using only the dates where both
    ''' have values. It fits a regression (least squares with intercept when bOpta is set, otherwise
    ''' the ratio of means through the origin) and scores it with R2. ORD receives the series ranked
    ''' by R2. DATPL counts how many dependent gaps each series would fill first in that order, and
    ''' NDFAL how many gaps remain after each one. The caller sizes the output arrays to the series
    ''' count and starts DATPL at zero.
    ''' </summary>
    Public Function comparaSerieConSeriesSim(ByVal serieDep As clsSerieDatosTempo _
            , ByVal seriesIndep As ArrayList, ByVal bOpta As Boolean _
            , ByRef ORD() As Integer, ByRef R2() As Single, ByRef B() As Single _
            , ByRef AA() As Single, ByRef NDCO() As Integer, ByRef DATPL() As Integer _
            , ByRef NDFAL() As Integer) As Boolean
        Dim DATX() As Single, DATY() As Single, serieIndep As clsSerieDatosTempo, FECHA As Date _
            , L As Integer, K As Integer, KMAX As Integer
        Dim NSER As Integer = seriesIndep.Count
        Dim POS As Integer, NFAL As Integer
        Dim NN As Integer = serieDep.NumeroDatos
        Dim RMAX As Single, VARX As Single, COVXY As Single, VARY As Single
        Dim DATIND(NN, NSER) As Single
        Dim MEDX As Single, MEDY As Single
        Dim DATDEP() As Single = serieDep.obtenerDatosVector()

        K = 0
        For Each serieIndep In seriesIndep
            K = K + 1
            ReDim DATX(NN), DATY(NN)
            NDCO(K) = NN
            For L = 1 To NN
                FECHA = serieDep.Index(L)
                POS = serieIndep.Index(FECHA)
                ' A date where either value is null is marked null in both vectors and drops out
                ' of the common count NDCO(K).
                If DATDEP(L) = serieDep.ValorNulo Or serieIndep(POS) = serieIndep.ValorNulo Then
                    DATY(L) = serieDep.ValorNulo
                    DATX(L) = serieIndep.ValorNulo
                    NDCO(K) = NDCO(K) - 1
                Else
                    DATY(L) = DATDEP(L)
                    DATX(L) = serieIndep(POS)
                End If
                ' DATIND keeps every independent value, null or not, for the gap count below.
                DATIND(L, K) = serieIndep(POS)
            Next L

            MEDY = MEDIA(DATY)
            ' CRUZCOV at lag 0 divides by the pair count. The variances and covariance use the
            ' same divisor, so their ratios are unaffected.
            VARY = CRUZCOV(2, 0, DATY, DATY, MEDY, MEDY)
            MEDX = MEDIA(DATX)
            VARX = CRUZCOV(2, 0, DATX, DATX, MEDX, MEDX)
            If VARX <> 0 And NDCO(K) >= 2 Then
                COVXY = CRUZCOV(2, 0, DATX, DATY, MEDX, MEDY)
                If bOpta Then
                    B(K) = COVXY / VARX
                    AA(K) = MEDY - B(K) * MEDX
                Else
                    ' The ratio of means, with the intercept forced to zero.
                    B(K) = MEDY / MEDX
                    AA(K) = 0
                End If
                ' R2 = B²*VARX/VARY.
                R2(K) = B(K) ^ 2 * VARX / VARY
            Else
                B(K) = 0
                AA(K) = 0
                R2(K) = 0
            End If
        Next

        ReDim DATX(NSER)
        For K = 1 To NSER
            DATX(K) = R2(K)
        Next K
        For K = 1 To NSER
            RMAX = 0
            KMAX = 0
            For L = 1 To NSER
                ' Selection sort by absolute R2. Entries already taken are marked Single.MinValue,
                ' and >= lets a later equal score win. R2 = [0.4, 0.9, 0.1] gives ORD = [2, 1, 3].
                If Math.Abs(DATX(L)) >= Math.Abs(RMAX) And DATX(L) <> Single.MinValue Then
                    KMAX = L
                    RMAX = DATX(L)
                End If
            Next L
            DATX(KMAX) = Single.MinValue
            ORD(K) = KMAX
        Next K

        NFAL = 0
        For L = 1 To NN
            If DATDEP(L) = serieDep.ValorNulo Then
                NFAL = NFAL + 1
                For K = 1 To NSER
                    ' For each dependent gap, the first series in rank order that has a value
                    ' there (and at least two common points) gets the credit.
                    If NDCO(K) >= 2 And DATIND(L, ORD(K)) <> serieDep.ValorNulo Then
                        DATPL(ORD(K)) = DATPL(ORD(K)) + 1
                        Exit For
                    End If
                Next K
            End If
        Next L

        ' The remaining gaps are counted down in rank order. With 10 gaps and 6 and 3 filled by
        ' the first two series, NDFAL becomes 4, then 1.
        NDFAL(ORD(1)) = NFAL - DATPL(ORD(1))
        For K = 2 To NSER
            NDFAL(ORD(K)) = NDFAL(ORD(K - 1)) - DATPL(ORD(K))
        Next K

        Return True
    End Function

    ''' <summary>
    ''' Fits a multiple regression of the dependent series on all independent series, aligned by
    ''' date. AUY receives the predictions, DES the RMS error and R2 the spread ratio from CALREG.
    ''' NOCOM is the number of dependent gaps that get a prediction.
    ''' </summary>
    Public Function comparaSerieConSeriesMul(ByVal serieDep As clsSerieDatosTempo _
            , ByVal seriesIndep As ArrayList, ByRef AUY() As Single, ByRef DES As Single _
            , ByRef R2 As Single, ByRef B() As Single, ByRef NOCOM As Integer) As Boolean
        Dim A1(,) As Single, serieIndep As clsSerieDatosTempo, FECHA As Date _
            , L As Integer, M As Integer
        Dim NSER As Integer = seriesIndep.Count
        Dim POS As Integer, NFAL As Integer
        Dim NN As Integer = serieDep.NumeroDatos

        ReDim A1(NSER + 1, NSER + 1)
        ' Column 1 holds the dependent values and columns 2..NSER+1 the independent series, with
        ' row L matching date L of the dependent series.
        Dim XDAT(NN, NSER + 1) As Single

        NFAL = 0
        For L = 1 To NN
            If serieDep(L) = serieDep.ValorNulo Then NFAL = NFAL + 1
            XDAT(L, 1) = serieDep(L)
        Next L

        M = 1
        For Each serieIndep In seriesIndep
            M = M + 1
            For L = 1 To NN
                FECHA = serieDep.Index(L)
                POS = serieIndep.Index(FECHA)
                XDAT(L, M) = serieIndep(POS)
            Next L
        Next

        ' REGMUL skips rows with any null and puts the intercept in B(1).
        REGMUL(NSER + 1, XDAT, A1, B)
        NOCOM = CALREG(NSER + 1, XDAT, B, AUY, DES, R2)

        Return True
    End Function

    ''' <summary>
    ''' Counts, date by date, how serie2 covers serie1. NDCO is the number of dates where both have
    ''' values, NOCOM the serie1 gaps that serie2 can fill, and NDFAL the serie1 gaps that would
    ''' stay empty.
    ''' </summary>
    Public Function comparaSerieConSerie(ByVal serie1 As clsSerieDatosTempo _
            , ByVal serie2 As clsSerieDatosTempo, ByRef NDCO As Integer _
            , ByRef NOCOM As Integer, ByRef NDFAL As Integer) As Boolean
        Dim FECHA As Date, POS As Integer, L As Integer
        Dim NN As Integer = serie1.NumeroDatos

        NDCO = NN
        NDFAL = 0
        NOCOM = 0
        For L = 1 To NN
            FECHA = serie1.Index(L)
            POS = serie2.Index(FECHA)
            If serie1(L) = serie1.ValorNulo Or serie2(POS) = serie2.ValorNulo Then NDCO = NDCO - 1
            If serie1(L) = serie1.ValorNulo Then
                NDFAL = NDFAL + 1
                If serie2(POS) <> serie2.ValorNulo Then NOCOM = NOCOM + 1
            End If
        Next L
        ' NDFAL first counts every serie1 gap, and the fillable ones are then removed.
        NDFAL = NDFAL - NOCOM

        Return True
    End Function

    ''' <summary>
    ''' Estimates an impulse response from the working series (input) to SerieIn (output). EROR = 1
    ''' plots the RMS error for response lengths 1..nPar. param = 1 plots the nPar coefficients
    ''' against their lags. ESTIM = 1 outputs the reconstructed output series. DES returns the last
    ''' error computed. Cancel, an empty output series or a zero error ends with False.
    ''' </summary>
    Public Function deconvolucion(ByVal EROR As Byte, ByVal param As Byte, ByVal ESTIM As Byte _
            , ByVal SerieIn As clsSerieDatosTempo, ByVal _ITempo As funDeclara.ITratamientoTempo _
            , ByVal nPar As Integer, ByRef serieOut1 As clsSerieDatosXY _
            , ByRef serieOut2 As clsSerieDatosTempo, ByRef DES As Single) As Boolean
        Dim A1(,) As Single, LAGS() As Single
        Dim AUY1(NDAT) As Single
        Dim COEF() As Single, DAT2() As Single
        Dim nAviso As New frmBarraProgreso
        Dim MED2 As Single, L As Integer, K As Integer

        deconvolucion = False

        With nAviso
            .Titulo = APLI_TRASERO_AVISO88
            .Aviso = APLI_TRASERO_AVISO88 & "."
            .Show()
        End With

        ReDim A1(0, 0)
        ReDim COEF(0)

        DAT2 = SerieIn.obtenerDatosVector(_ITempo.FechaInicio, _ITempo.FechaFinal _
                    , _ITempo.TratamientoTemporal, _ITempo.Intervalo, True, False)
        If ESTIM = 1 Then funSeries.completaConNulos(_ITempo, SerieIn.FechaInicio, DAT2, NDAT)

        MED2 = MEDIA(DAT2)
        If MED2 = VALOR_NULO Then GoTo Salida

        ' Each length L needs a full solve. Progress is updated, and a cancel is checked, once per
        ' length.
        If EROR = 1 And Not serieOut1 Is Nothing Then
            For L = 1 To nPar
                Application.DoEvents()
                If nAviso.CortaYa = True Then GoTo Salida

                nAviso.Aviso = L & " " & APLI_GENE_ITEM_PREPOSI_DE & " " & nPar _
                                & " " & APLI_TRASERO_ITEM_PARAMETROS.ToLower
                K = CInt(100 * (L / nPar))
                nAviso.BarraAvance = K
                nAviso.BarraRotulo = K.ToString & " %"

                ' DECON solves the covariance system for L coefficients, and CALDECON convolves
                ' them with the input and measures the RMS misfit.
                If DECON(L, DAT, DAT2, MED, MED2, A1, COEF) = False Then GoTo Salida
                DES = CALDECON(L, DAT, DAT2, COEF, AUY1)
                ' CALDECON returns 0 when there is no pair to compare, and that case is handled as
                ' a failure.
                If DES = 0 Then GoTo Salida
                serieOut1.insertarDatos(L - 1, DES, False)
            Next L
        End If

        ' A single solve with the full length supplies both the coefficient plot and the
        ' reconstruction.
        If param = 1 Or ESTIM = 1 Then
            If DECON(nPar, DAT, DAT2, MED, MED2, A1, COEF) = False Then GoTo Salida
            DES = CALDECON(nPar, DAT, DAT2, COEF, AUY1)
            If DES = 0 Then GoTo Salida

            If param = 1 And Not serieOut1 Is Nothing Then
                ReDim LAGS(nPar)
                For L = 1 To nPar
                    LAGS(L) = L - 1
                Next L
                serieOut1.insertarDatosVector(LAGS, COEF)
            End If
            If ESTIM = 1 And Not serieOut2 Is Nothing Then
                serieOut2.insertarDatosVector(AUY1)
            End If
        End If

        Application.DoEvents()
        nAviso.Aviso = APLI_GENE_AVISO102

        deconvolucion = True

Salida:
        nAviso.cerrarMe()
        nAviso = Nothing
    End Function

    ''' <summary>
    ''' Writes the cumulative sum of deviations from the cached mean. A null step carries the
    ''' previous total forward.
    ''' </summary>
    Public Function desviacionesAcumuladas(ByRef serieOut As clsSerieDatosTempo) As Boolean
        Dim DESV() As Single = DESACU(DAT, MED)
        serieOut.insertarDatosVector(DESV)
        Return True
    End Function

    ''' <summary>
    ''' Writes the numD-th difference of the working series.
    ''' </summary>
    Public Function diferenciacionOrdenD(ByVal numD As Integer, ByVal serieOut As clsSerieDatosTempo) As Boolean
        Dim DIFER() As Single = DiferOrden(numD, DAT)
        serieOut.insertarDatosVector(DIFER)
        Return True
    End Function

    ''' <summary>
    ''' Writes the centred moving average of the working series over a window of VAG\2 values on
    ''' each side.
    ''' </summary>
    Public Function mediasMoviles(ByVal VAG As Integer, ByRef serieOut As clsSerieDatosTempo) As Boolean
        Dim MEDIAS() As Single = MEDMOV(VAG, DAT)
        serieOut.insertarDatosVector(MEDIAS)
        Return True
    End Function

    ''' <summary>
    ''' Transfer model linking the working series, scaled into APOR, to the levels of SerieIn, with
    ''' optional pumping. Without bSimula, it calibrates ALFA on [ALFAMIN, ALFAMAX] by repeated grid
    ''' refinement. For each candidate it turns the observed series into an implied input (VOLAPOR
    ''' or VOLPZ), deconvolves APOR against it to get LANDA, simulates and scores. It then
    ''' resimulates with the best ALFA. With bSimula, the given ALFA and LANDA are used directly.
    ''' Volumes and yearly figures are then derived from the simulation.
    ''' </summary>
    Public Function modeloTransfer(ByVal SerieIn As clsSerieDatosTempo _
            , ByVal SerieBomb As clsSerieDatosTempo _
            , ByVal _ITempo As funDeclara.ITratamientoTempo _
            , ByVal bSimula As Boolean, ByVal bConBombeo As Boolean _
            , ByRef ALFA As Single, ByVal nPar As Integer, ByVal SUP As Single _
            , ByVal CRE As Integer, ByVal VALINICIAL As Single, ByVal SUPACU As Single _
            , ByRef serieOut As clsSerieDatosTempo, ByRef ITEM As Integer _
            , ByRef DES As Single, ByRef LANDA() As Single _
            , ByRef APINFIL As Single, ByRef APORANU As Single _
            , ByRef APTOTIN As Single, ByRef APORTOT As Single _
            , ByRef ALFAMIN As Single, ByRef ALFAMAX As Single _
            , ByRef EXPANU As Single) As Boolean
        ' Static, so the observed mean from the last calibration survives into later
        ' simulation-only calls, which use it for APTOTIN without reading the observed series.
        Static MEDOBS As Single = 0
        Dim ALFAOPT As Single, MEDBOMB As Single
        Dim A1(,) As Single, FACTOR As Single, ALFA1 As Single, PASO As Single _
            , ALFAINF As Single, ALFA2 As Single, ALFASUP As Single _
            , APOR() As Single, VOLOBS() As Single, CALC() As Single, BCOEF As Single _
            , DATOBS() As Single, BOMBEO() As Single, DESMIN As Single _
            , nAviso As frmAviso, L As Integer, ITER As Integer _
            , MEDAPOR As Single, MEDVOL As Single, NANOS As Single, NDIAS As Integer _
            , cuAnt As System.Windows.Forms.Cursor, NDIV As Integer
        Dim TOL As Single = 0.0000001
        NDIV = 10

        ReDim DATOBS(NDAT), BOMBEO(NDAT), VOLOBS(NDAT), CALC(NDAT), APOR(NDAT)
        ReDim A1(0, 0)

        modeloTransfer = False

        cuAnt = Windows.Forms.Cursor.Current
        Windows.Forms.Cursor.Current = Windows.Forms.Cursors.WaitCursor
        nAviso = New frmAviso(APLI_TRASERO_AVISO90) : nAviso.Show() : Application.DoEvents()

        ' ITEM is the number of days per step. It stays 0 for any other treatment, which also
        ' makes BCOEF equal 1.
        Select Case _ITempo.TratamientoTemporal
            Case funDeclara.Tratamiento_Temporal.diario
                ITEM = 1
            Case funDeclara.Tratamiento_Temporal.mensual
                ITEM = 30
            Case funDeclara.Tratamiento_Temporal.anual, funDeclara.Tratamiento_Temporal.año_hidro
                ITEM = 365
            Case Else
                ITEM = 0
        End Select
        ITEM = ITEM * _ITempo.Intervalo

        ' Covers the span between the dates plus one final step. Monthly from the 1st of January
        ' to the 1st of December gives 334 + 30 = 364 days.
        NDIAS = ITEM + CInt(DateDiff(DateInterval.Day, _ITempo.FechaInicio, _ITempo.FechaFinal))
        NANOS = NDIAS / 365

        ' For example, SUP = 2 and CRE = 10 give FACTOR = 200000, so each DAT value is multiplied
        ' by 200.
        FACTOR = SUP * 1000000 * CRE / 100
        For L = 1 To NDAT
            APOR(L) = DAT(L) * FACTOR / 1000
        Next L
        MEDAPOR = MEDIA(APOR)

        If bConBombeo Then
            BOMBEO = SerieBomb.obtenerDatosVector(_ITempo.FechaInicio, _ITempo.FechaFinal _
                        , _ITempo.TratamientoTemporal, _ITempo.Intervalo, True, False)
            MEDBOMB = MEDIA(BOMBEO)
        End If

        If Not bSimula Then
            DATOBS = SerieIn.obtenerDatosVector(_ITempo.FechaInicio, _ITempo.FechaFinal _
                        , _ITempo.TratamientoTemporal, _ITempo.Intervalo, True, False)
            ' Index 0 receives the initial value so that VOLAPOR and VOLPZ have a previous value
            ' at step 1.
            DATOBS(0) = VALINICIAL
            MEDOBS = MEDIA(DATOBS)

            ALFAINF = ALFAMIN
            ALFASUP = ALFAMAX
            ALFA1 = ALFAINF
            ALFA2 = ALFASUP
            PASO = 1
            ITER = 1
            Do While PASO > TOL
                DESMIN = 1.0E+20
                ' Each pass tests 11 evenly spaced values, both ends included. Each pass narrows
                ' the interval, and the loop stops once the spacing falls to TOL or below.
                PASO = (ALFA2 - ALFA1) / NDIV
                For L = 1 To NDIV + 1
                    ALFA = ALFA1 + PASO * (L - 1)
                    If bConBombeo Then
                        ' VOLPZ inverts the CALTRPZ recursion, and VOLAPOR inverts CALTRAN. The
                        ' deconvolution therefore fits LANDA against the input each candidate ALFA
                        ' implies.
                        VOLOBS = VOLPZ(DATOBS, BOMBEO, ALFA, SUPACU)
                        MEDVOL = MEDIA(VOLOBS)
                        If DECON(nPar, APOR, VOLOBS, MEDAPOR, MEDVOL, A1, LANDA) = False Then GoTo Salida
                        CALC = CALTRPZ(nPar, LANDA, APOR, VALINICIAL, ALFA, BOMBEO, SUPACU)
                    Else
                        ' BCOEF is the per-step recession factor exp(-ALFA*ITEM).
                        BCOEF = Math.Exp(-ALFA * ITEM)
                        VOLOBS = VOLAPOR(DATOBS, BCOEF, ALFA)
                        MEDVOL = MEDIA(VOLOBS)
                        If DECON(nPar, APOR, VOLOBS, MEDAPOR, MEDVOL, A1, LANDA) = False Then GoTo Salida
                        CALC = CALTRAN(nPar, BCOEF, LANDA, APOR, VALINICIAL, ALFA)
                    End If
                    ' ERTRAN scores the simulation against the observed values, ignoring null
                    ' observations.
                    DES = ERTRAN(nPar, DATOBS, CALC)
                    If DES < DESMIN Then
                        DESMIN = DES
                        ALFAOPT = ALFA
                    End If
                Next L
                ' In Visual Basic a True comparison is -1, so -(condition)*value keeps value only
                ' when the condition holds. The new interval is one step on each side of the best
                ' value, clipped to the old bounds. On [0,1] with step 0.1, a best value of 0.3
                ' gives [0.2, 0.4], and a best value of 0 gives [0, 0.1].
                ALFA1 = -ALFAOPT * (ALFA1 = ALFAOPT) - (ALFAOPT - PASO) * (ALFAOPT > ALFA1)
                ALFA2 = -ALFAOPT * (ALFA2 = ALFAOPT) - (ALFAOPT + PASO) * (ALFAOPT < ALFA2)
                ITER = ITER + 1
            Loop

            ' The final run repeats the loop body for the chosen ALFA, so that LANDA, CALC and DES
            ' all match it.
            ALFA = ALFAOPT
            If bConBombeo Then
                VOLOBS = VOLPZ(DATOBS, BOMBEO, ALFA, SUPACU)
                MEDVOL = MEDIA(VOLOBS)
                If DECON(nPar, APOR, VOLOBS, MEDAPOR, MEDVOL, A1, LANDA) = False Then GoTo Salida
                CALC = CALTRPZ(nPar, LANDA, APOR, VALINICIAL, ALFA, BOMBEO, SUPACU)
            Else
                BCOEF = Math.Exp(-ALFA * ITEM)
                VOLOBS = VOLAPOR(DATOBS, BCOEF, ALFA)
                MEDVOL = MEDIA(VOLOBS)
                If DECON(nPar, APOR, VOLOBS, MEDAPOR, MEDVOL, A1, LANDA) = False Then GoTo Salida
                CALC = CALTRAN(nPar, BCOEF, LANDA, APOR, VALINICIAL, ALFA)
            End If
            DES = ERTRAN(nPar, DATOBS, CALC)

        ElseIf bConBombeo Then
            ' In simulation mode LANDA and ALFA come from the caller, usually from an earlier
            ' calibration.
            CALC = CALTRPZ(nPar, LANDA, APOR, VALINICIAL, ALFA, BOMBEO, SUPACU)
        Else
            BCOEF = Math.Exp(-ALFA * ITEM)
            CALC = CALTRAN(nPar, BCOEF, LANDA, APOR, VALINICIAL, ALFA)
        End If

        ' Converts the mean simulated value into a volume over NDIAS days, and then into a value
        ' per year.
        APORTOT = MEDIA(CALC)
        APTOTIN = MEDOBS
        APORTOT = APORTOT * 86.4 * NDIAS / 1000000.0
        APORANU = APORTOT / NANOS
        APTOTIN = APTOTIN * 365 * 86.4 / 1000000.0
        ' APINFIL and EXPANU are the input and pumping totals per year, with NDAT steps spread
        ' over NANOS years.
        APINFIL = MEDAPOR * NDAT / (NANOS * 1000000.0)
        If bConBombeo Then EXPANU = MEDBOMB * NDAT / (NANOS * 1000000.0)

        serieOut.insertarDatosVector(CALC)

        modeloTransfer = True

Salida:
        nAviso.cerrarMe() : nAviso = Nothing
        Windows.Forms.Cursor.Current = cuAnt
    End Function

    ''' <summary>
    ''' Multiple regression of the working series on the given independent series over the same
    ''' window. b(1) is the intercept, and serieOut receives the fitted values. DES is the RMS error
    ''' and RR the spread ratio from CALREG.
    ''' </summary>
    Public Function regresionMultiple(ByVal serieDep As clsSerieDatosTempo _
            , ByVal seriesIndep As ArrayList, ByVal _ITempo As funDeclara.ITratamientoTempo _
            , ByRef serieOut As clsSerieDatosTempo, ByRef b() As Single _
            , ByRef DES As Single, ByRef RR As Single) As Boolean
        Dim A1(,) As Single, AUY1() As Single, L As Integer, M As Integer
        Dim NSER As Integer = seriesIndep.Count
        Dim serieIndep As clsSerieDatosTempo

        regresionMultiple = False

        Dim DATIND(NDAT) As Single
        Dim XDAT(NDAT, NSER + 1) As Single
        ReDim AUY1(NDAT)
        ReDim A1(NSER + 1, NSER + 1)
        ReDim b(NSER + 1)

        For L = 1 To NDAT
            XDAT(L, 1) = DAT(L)
        Next L

        ' Column M holds series M-1, read over the working series' dates, so row L is the same
        ' period in every column.
        For M = 2 To NSER + 1
            serieIndep = CType(seriesIndep(M - 2), clsSerieDatosTempo)
            DATIND = serieIndep.obtenerDatosVector(_ITempo.FechaInicio, _ITempo.FechaFinal _
                        , _ITempo.TratamientoTemporal, _ITempo.Intervalo, True, False)
            For L = 1 To NDAT
                XDAT(L, M) = DATIND(L)
            Next L
        Next M

        REGMUL(NSER + 1, XDAT, A1, b)
        CALREG(NSER + 1, XDAT, b, AUY1, DES, RR)
        serieOut.insertarDatosVector(AUY1)

        regresionMultiple = True
    End Function

    ''' <summary>
    ''' Scans the non-null values for the minimum, the maximum, and the values closest to the dry
    ''' reference PPTS, the mean and the wet reference PPTH. It returns those values, their indices,
    ''' and labels built from the start year AA1 plus the index.
    ''' </summary>
    Private Sub ANOTIPO(ByVal nTipoANN As funDeclara.Tratamiento_Temporal _
            , ByVal PPTS As Single, ByVal MED1 As Single, ByVal PPTH As Single _
            , ByVal AA1 As Integer, ByVal DAT1() As Single _
            , ByRef INDTS As Integer, ByRef INDTM As Integer, ByRef INDTH As Integer _
            , ByRef PPMIN As Single, ByRef AMIN As String _
            , ByRef PPSEC As Single, ByRef ASEC As String _
            , ByRef PPMED As Single, ByRef AMED As String _
            , ByRef PPHUM As Single, ByRef AHUM As String _
            , ByRef PPMAX As Single, ByRef AMAX As String)
        Dim DIFS As Single, DIFM As Single, DIFH As Single _
            , DMINM As Single, DMINH As Single, DMINS As Single _
            , L As Integer, IMAX As Integer, IMIN As Integer
        Dim NDAT1 As Integer = UBound(DAT1, 1)

        PPMIN = Single.MaxValue : IMIN = 1
        DMINS = Single.MaxValue : INDTS = 1
        DMINH = Single.MaxValue : INDTM = 1
        DMINM = Single.MaxValue : INDTH = 1
        PPMAX = Single.MinValue : IMAX = 1

        For L = 1 To NDAT1
            If DAT1(L) <> VALOR_NULO Then
                DIFS = Math.Abs(DAT1(L) - PPTS)
                DIFM = Math.Abs(DAT1(L) - MED1)
                DIFH = Math.Abs(DAT1(L) - PPTH)
                If DAT1(L) < PPMIN Then PPMIN = DAT1(L) : IMIN = L
                If DAT1(L) > PPMAX Then PPMAX = DAT1(L) : IMAX = L
                If DIFS < DMINS Then DMINS = DIFS : INDTS = L
                If DIFM < DMINM Then DMINM = DIFM : INDTM = L
                If DIFH < DMINH Then DMINH = DIFH : INDTH = L
            End If
        Next L

        ' The values are re-read by index, so every output is an actual observation.
        PPMIN = DAT1(IMIN)
        PPSEC = DAT1(INDTS)
        PPMED = DAT1(INDTM)
        PPHUM = DAT1(INDTH)
        PPMAX = DAT1(IMAX)

        ' Annual labels are single years. For hydrological years the label is the last two digits
        ' of that year and of the following one, joined by a hyphen.
        If nTipoANN = funDeclara.Tratamiento_Temporal.anual Then
            AMIN = (AA1 + (IMIN - 1)).ToString
            ASEC = (AA1 + (INDTS - 1)).ToString
            AMED = (AA1 + (INDTM - 1)).ToString
            AHUM = (AA1 + (INDTH - 1)).ToString
            AMAX = (AA1 + (IMAX - 1)).ToString
        Else
            AMIN = Mid(CStr(AA1 + (IMIN - 1)), 3, 2) & "-" & Mid(CStr(AA1 + IMIN), 3, 2)
            ASEC = Mid(CStr(AA1 + (INDTS - 1)), 3, 2) & "-" & Mid(CStr(AA1 + INDTS), 3, 2)
            AMED = Mid(CStr(AA1 + (INDTM - 1)), 3, 2) & "-" & Mid(CStr(AA1 + INDTM), 3, 2)
            AHUM = Mid(CStr(AA1 + (INDTH - 1)), 3, 2) & "-" & Mid(CStr(AA1 + INDTH), 3, 2)
            AMAX = Mid(CStr(AA1 + (IMAX - 1)), 3, 2) & "-" & Mid(CStr(AA1 + IMAX), 3, 2)
        End If
    End Sub

    Private Sub ANTPOS(ByVal I As Integer, ByVal YY() As Single, ByRef K1 As Integer, ByRef K2 As Integer)
        Dim NN As Integer = UBound(YY, 1)
        K1 = I - 1
        K2 = I + 1
        Do While InterCerrado(1, K1, NN) AndAlso YY(K1) = VALOR_NULO
            K1 = K1 - 1
        Loop
        Do While InterCerrado(1, K2, NN) AndAlso YY(K2) = VALOR_NULO
            K2 = K2 + 1
        Loop
    End Sub

    ''' <summary>
    ''' Solves the p AR normal equations taken from a SUMACROS matrix: row 1 from column 2 on is the
    ''' right-hand side, and the block from (2,2) is the system. For p = 1, PHI(1) =
    ''' DS(1,2)/DS(2,2).
    ''' </summary>
    Private Function ARPHI(ByVal p As Integer, ByVal DS(,) As Single) As Single()
        Dim A(p, p) As Single, PHI(p) As Single, L As Integer, K As Integer
        For L = 2 To p + 1
            PHI(L - 1) = DS(1, L)
            For K = 2 To p + 1
                A(L - 1, K - 1) = DS(L, K)
            Next K
        Next L
        ' SLE eliminates in place and leaves the solution in PHI.
        SLE(p, 0.00000001, A, PHI)
        Return PHI
    End Function

    ''' <summary>
    ''' Moment-based starting values for ARMA(p,q). The AR part comes from Yule–Walker on the
    ''' autocorrelations in AUX2. The series is then filtered by that AR part, and the MA part comes
    ''' from the same Yule–Walker construction on the autocorrelations of the resulting residuals.
    ''' Returns False if a needed autocorrelation or variance is null.
    ''' </summary>
    Private Function ARMAINI(ByVal p As Integer, ByVal q As Integer, ByRef PHI() As Single _
            , ByRef TETA() As Single, ByRef DAT1() As Single, ByRef AUX2() As Single) As Boolean
        Dim A1(,) As Single, AUTOCO() As Single, RES() As Single, X1() As Single _
            , CV As Single, L As Integer, K As Integer, J As Integer, MEDR As Single, CX0 As Single
        Dim NDAT1 As Integer = UBound(DAT1, 1)

        ' Work matrices of fixed size 100 limit p and q to 100.
        ReDim A1(100, 100)
        ReDim X1(100)
        ReDim AUTOCO(NDAT1)
        ReDim RES(NDAT1)
        ARMAINI = False

        ' With no AR part, the residuals are the data themselves.
        If p = 0 Then
            For L = 1 To NDAT1
                RES(L) = DAT1(L)
            Next L
        Else
            For L = 0 To p - 1
                If AUX2(L) = VALOR_NULO Or AUX2(L + 1) = VALOR_NULO Then GoTo Salida
                A1(1, L + 1) = AUX2(L)
                X1(L + 1) = AUX2(L + 1)
            Next L
            ' Builds a symmetric Toeplitz matrix from row 1. For p = 3 the rows are [r0 r1 r2],
            ' [r1 r0 r1], [r2 r1 r0].
            For L = 2 To p
                For K = L To p
                    A1(L, K) = A1(1, K - L + 1)
                Next K
            Next L
            For L = 2 To p
                For K = 1 To L - 1
                    A1(L, K) = A1(K, L)
                Next K
            Next L
            SLE(p, 0.00000001, A1, X1)
            For L = 1 To p
                PHI(L) = X1(L)
            Next L

            ' The first p residuals are set to 0 because their lags are not available. A residual
            ' becomes null if its own value or any needed lag is null.
            For L = 1 To p
                RES(L) = 0
            Next L
            For L = p + 1 To NDAT1
                If DAT1(L) = VALOR_NULO Then
                    RES(L) = VALOR_NULO
                Else
                    RES(L) = DAT1(L)
                    For K = 1 To p
                        If DAT1(L - K) = VALOR_NULO Then
                            RES(L) = VALOR_NULO
                            Exit For
                        End If
                        RES(L) = RES(L) - DAT1(L - K) * PHI(K)
                    Next K
                End If
            Next L
        End If

        MEDR = MEDIA(RES)
        J = 0
        CX0 = AUTOVAR(J, MEDR, RES)
        If CX0 = VALOR_NULO Then GoTo Salida

        ' The residual autocorrelations up to lag q form the right-hand side of the MA system.
        ' With q = 0, SLE does nothing and TETA is left as it was.
        For J = 0 To q
            CV = AUTOVAR(J, MEDR, RES)
            If CV = VALOR_NULO Then GoTo Salida
            AUTOCO(J) = CV / CX0
        Next J

        For L = 0 To q - 1
            A1(1, L + 1) = AUTOCO(L)
            X1(L + 1) = AUTOCO(L + 1)
        Next L
        For L = 2 To q
            For K = L To q
                A1(L, K) = A1(1, K - L + 1)
            Next K
        Next L
        For L = 2 To q
            For K = 1 To L - 1
                A1(L, K) = A1(K, L)
            Next K
        Next L
        SLE(q, 0.00000001, A1, X1)
        For L = 1 To q
            TETA(L) = X1(L)
        Next L

        ARMAINI = True
Salida:
    End Function

    ''' <summary>
    ''' Sample skewness: n/((n-1)(n-2)) times the sum of cubed standardized deviations over non-null
    ''' values. Needs more than three values, otherwise it returns null.
    ''' </summary>
    Private Function ASIME(ByVal XMED As Single, ByVal XDEST As Single, ByVal AUX1() As Single) As Single
        Dim SUMA As Single, L As Integer
        Dim NDAT1 As Integer = UBound(AUX1, 1)
        SUMA = 0
        Dim NN As Integer = 0
        For L = 1 To NDAT1
            If AUX1(L) <> VALOR_NULO Then
                SUMA = SUMA + ((AUX1(L) - XMED) / XDEST) ^ 3
                NN = NN + 1
            End If
        Next L
        If NN > 3 Then
            SUMA = NN * SUMA / ((NN - 1) * (NN - 2))
        Else
            SUMA = VALOR_NULO
        End If
        Return SUMA
    End Function

    ''' <summary>
    ''' Autocorrelations for lags 0..M, computed as the lag covariance divided by CX0. A lag whose
    ''' covariance is null, or larger in absolute value than CX0 after rounding to 10 decimals, is
    ''' set to VALOR_NULO. A notice form is shown while it runs.
    ''' </summary>
    Private Function AUTOCOR(ByVal M As Integer, ByVal XMED As Single, ByVal CX0 As Single _
            , ByVal AUX1() As Single) As Single()
        Dim AUTOCO(M) As Single, CV As Single, nAviso As frmAviso, L As Integer
        Dim cuAnt As System.Windows.Forms.Cursor = Windows.Forms.Cursor.Current

        Windows.Forms.Cursor.Current = Windows.Forms.Cursors.WaitCursor
        nAviso = New frmAviso(APLI_TRASERO_AVISO70) : nAviso.Show() : Application.DoEvents()

        For L = 0 To M
            CV = AUTOVAR(L, XMED, AUX1)
            If CV = VALOR_NULO Or Math.Abs(Math.Round(CV, 10)) > Math.Abs(Math.Round(CX0, 10)) Then
                AUTOCO(L) = VALOR_NULO
            Else
                AUTOCO(L) = CV / CX0
            End If
        Next L

        nAviso.cerrarMe() : nAviso = Nothing
        Windows.Forms.Cursor.Current = cuAnt
        Return AUTOCO
    End Function

    ''' <summary>
    ''' Lag-K autocovariance over the pairs where both values are non-null, divided by the pair
    ''' count minus 1. For [1,2,3] with mean 2, lag 0 gives (1+0+1)/2 = 1 and lag 1 gives 0. Returns
    ''' null when the mean is null or there are fewer than two pairs.
    ''' </summary>
    Private Function AUTOVAR(ByVal K As Integer, ByVal XMED As Single, ByVal AUX1() As Single) As Single
        Dim SUMA As Single, L As Integer
        Dim NDAT1 As Integer = UBound(AUX1, 1)
        SUMA = 0
        Dim NN As Integer = 0
        If XMED <> VALOR_NULO Then
            For L = 1 To NDAT1 - K
                If AUX1(L) <> VALOR_NULO And AUX1(L + K) <> VALOR_NULO Then
                    SUMA = SUMA + (AUX1(L) - XMED) * (AUX1(L + K) - XMED)
                    NN = NN + 1
                End If
            Next L
        End If
        If NN > 1 Then
            SUMA = SUMA / (NN - 1)
        Else
            SUMA = VALOR_NULO
        End If
        Return SUMA
    End Function

    ''' <summary>
    ''' Refines the ARMA coefficients by Gauss–Newton on the residuals from RESIDUO, scored by their
    ''' mean absolute value. COEFI builds the normal equations and SISTEMA solves them for a step.
    ''' It stops when the error falls below TOLDES, after ITERMAX iterations, or when the gain is
    ''' below TOLDIF. PHI and TETA receive the result, and DES the final error.
    ''' </summary>
    Private Function CALARMA(ByVal p As Integer, ByVal Q As Integer, ByRef PHI() As Single _
            , ByRef TETA() As Single, ByVal DAT1() As Single, ByVal XMED As Single _
            , ByRef DES As Single) As Boolean
        Dim A1(,) As Single, RES() As Single, X1() As Single, CALANDA() As Single, ANT() As Single _
            , CALNP As Integer, DESANT As Single, TOLDIF As Single, TOLDES As Single _
            , L As Integer, ITER As Integer, ITERMAX As Integer
        Dim NDAT1 As Integer = UBound(DAT1, 1)

        ReDim A1(100, 100)
        ReDim X1(100)
        CALARMA = False
        ReDim CALANDA(p + Q)
        ' XDAT holds the finite-difference Jacobian, one column per parameter, which COEFI fills.
        Dim XDAT(NDAT1, p + Q) As Single
        ReDim RES(NDAT1)

        TOLDES = 0.001
        ITERMAX = 50
        TOLDIF = 0.001
        CALNP = p + Q

        For L = 1 To p
            CALANDA(L) = PHI(L)
        Next L
        For L = p + 1 To CALNP
            CALANDA(L) = TETA(L - p)
        Next L

        ' CALANDA packs PHI into 1..p and TETA into p+1..p+q, the layout RESIDUO reads.
        RES = RESIDUO(p, Q, CALANDA, XMED, DAT1)
        DESANT = ERRORES(RES)
        If DESANT = VALOR_NULO Then GoTo Salida

        ITER = 0
        DES = DESANT
        Do
            DESANT = DES
            ' COEFI leaves the augmented matrix in A (right-hand side in column CALNP+1), which is
            ' the layout SISTEMA expects.
            If COEFI(CALNP, CALANDA, p, Q, XDAT, A1, DAT1, XMED, RES) = False Then GoTo Salida
            If SISTEMA(CALNP, A1, X1) = False Then GoTo Salida
            ' X1 is the Gauss–Newton step. A step that does not lower the mean absolute residual
            ' (near-cancelling AR and MA terms can make it diverge) is taken back and ends the loop.
            ANT = CALANDA.Clone()
            For L = 1 To CALNP
                CALANDA(L) = CALANDA(L) + X1(L)
            Next L
            RES = RESIDUO(p, Q, CALANDA, XMED, DAT1)
            DES = ERRORES(RES)
            If DES = VALOR_NULO Then GoTo Salida
            If Not DES < DESANT Then CALANDA = ANT : DES = DESANT : Exit Do
            ITER = ITER + 1
        Loop Until DES < TOLDES Or ITER >= ITERMAX Or Math.Abs(DESANT - DES) < TOLDIF

        For L = 1 To p
            PHI(L) = CALANDA(L)
        Next L
        For L = p + 1 To CALNP
            TETA(L - p) = CALANDA(L)
        Next L

        CALARMA = True
Salida:
    End Function

    ''' <summary>
    ''' Convolves the input DAT1 with the M weights in B: AUY1(L) = the sum of B(K)*DAT1(L-K+1). The
    ''' first M-1 outputs are copied from the observed DAT2. Returns the RMS difference from DAT2;
    ''' NN also counts the copied leading values, which add zero error. Returns 0 when there is
    ''' nothing to compare.
    ''' </summary>
    Private Function CALDECON(ByVal M As Integer, ByVal DAT1() As Single, ByVal DAT2() As Single _
            , ByVal B() As Single, ByRef AUY1() As Single) As Single
        Dim DES As Single, L As Integer, K As Integer
        Dim NDAT1 As Integer = UBound(DAT1, 1)
        DES = 0
        Dim NN As Integer = 0

        For L = 1 To M - 1
            AUY1(L) = DAT2(L)
            If AUY1(L) <> VALOR_NULO Then NN = NN + 1
        Next L

        DES = 0
        ' With M = 2 and B = [0.5, 0.3], AUY1(L) = 0.5*DAT1(L) + 0.3*DAT1(L-1). A null input in
        ' the window makes the output null.
        For L = M To NDAT1
            AUY1(L) = 0
            For K = 1 To M
                If DAT1(L - K + 1) = VALOR_NULO Or AUY1(L) = VALOR_NULO Then
                    AUY1(L) = VALOR_NULO
                    Exit For
                End If
                AUY1(L) = AUY1(L) + B(K) * DAT1(L - K + 1)
            Next K
            If Not (AUY1(L) = VALOR_NULO Or DAT2(L) = VALOR_NULO) Then
                DES = DES + (AUY1(L) - DAT2(L)) ^ 2
                NN = NN + 1
            End If
        Next L

        If NN > 0 Then DES = (DES / NN) ^ 0.5 Else DES = 0
        Return DES
    End Function

    ''' <summary>
    ''' Evaluates the regression b on each row of XDAT. Column 1 is the observed value and columns
    ''' 2..M are the predictors. AUY1 receives the predictions (null if any term is null), DES the
    ''' RMS error, and RR the square root of the ratio of prediction spread to observation spread
    ''' over rows where both exist. Returns the number of rows with a missing observation but a
    ''' prediction.
    ''' </summary>
    Private Function CALREG(ByVal M As Integer, ByVal XDAT(,) As Single, ByVal b() As Single _
    , ByRef AUY1() As Single, ByRef DES As Single, ByRef RR As Single) As Integer

        Dim NDAT As Integer, L As Integer, K As Integer, NN1 As Integer, NN2 As Integer _
            , ERRABS As Single, AUX3 As Single, AUX1 As Single, AUX2 As Single, AUX4 As Single

        ' This local NDAT hides the module field and is the row count of XDAT.
        NDAT = UBound(XDAT, 1)

        AUX3 = 0 : AUX1 = 0 : AUX2 = 0 : AUX4 = 0 : DES = 0 : NN1 = 0 : NN2 = 0

        For L = 1 To NDAT
            AUY1(L) = b(1)
            For K = 2 To M
                If AUY1(L) <> VALOR_NULO And b(K) <> VALOR_NULO _
                     And XDAT(L, K) <> VALOR_NULO Then
                    AUY1(L) = AUY1(L) + b(K) * XDAT(L, K)
                Else
                    AUY1(L) = VALOR_NULO
                    Exit For
                End If
            Next K
            If AUY1(L) <> VALOR_NULO And XDAT(L, 1) <> VALOR_NULO Then
                DES = DES + (AUY1(L) - XDAT(L, 1)) ^ 2
                AUX3 = AUX3 + XDAT(L, 1)
                AUX1 = AUX1 + XDAT(L, 1) ^ 2
                AUX2 = AUX2 + AUY1(L)
                AUX4 = AUX4 + AUY1(L) ^ 2
                NN1 = NN1 + 1
            End If
            If XDAT(L, 1) = VALOR_NULO And AUY1(L) <> VALOR_NULO Then NN2 = NN2 + 1
        Next L

        If NN1 > 0 Then
            DES = (DES / NN1) ^ 0.5
            ' These are corrected sums of squares: the sum of x² minus (sum of x)²/n, for the
            ' observations and for the predictions.
            ERRABS = AUX1 - AUX3 * AUX3 / NN1
            AUX4 = AUX4 - AUX2 * AUX2 / NN1
            If ERRABS > 0 And AUX4 > 0 Then
                RR = (AUX4 / ERRABS) ^ 0.5
            Else
                RR = 0
            End If
        End If

        CALREG = NN2
    End Function

    ''' <summary>
    ''' Simulates levels from the convolved input. The state A, in scaled units, follows A(L) =
    ''' BCOEF*A(L-1) + ALFA*(the sum of LANDA(K)*APOR(L-K+1)). Values at or below 1e-5 are set to 0,
    ''' and the series is converted back at the end. With BCOEF = 0.9, ALFA = 0.1, a previous value
    ''' of 100 and a convolution of 50, A = 90 + 5 = 95.
    ''' </summary>
    Private Function CALTRAN(ByVal M As Integer _
            , ByVal BCOEF As Single _
            , ByVal LANDA() As Single _
            , ByVal APOR() As Single _
            , ByVal CAUDAL0 As Single _
            , ByVal ALFA As Single) As Single()
        Dim NDAT As Integer, L As Integer, K As Integer, A() As Single

        NDAT = Microsoft.VisualBasic.UBound(APOR, 1) : ReDim A(NDAT)
        A(1) = CAUDAL0 * 86.4
        For L = 2 To NDAT
            A(L) = 0
            For K = 1 To M
                If L - K + 1 > 0 Then A(L) = A(L) + LANDA(K) * APOR(L - K + 1)
            Next K
            A(L) = A(L - 1) * BCOEF + A(L) * ALFA
            If A(L) <= 0.00001 Then A(L) = 0
        Next L
        For L = 1 To NDAT
            A(L) = A(L) / 86.4
        Next L
        Return A
    End Function

    ''' <summary>
    ''' Simulates levels with pumping: A(L) = A(L-1) + (the convolved input - the pumping
    ''' DAT3(L))/(ALFA*SUPACU*1e6), starting from A(0) = CAUDAL0. The loop runs to the module field
    ''' NDAT, so APOR and DAT3 must reach that index.
    ''' </summary>
    Private Function CALTRPZ(ByVal M As Integer, ByVal LANDA() As Single, ByVal APOR() As Single _
    , ByVal CAUDAL0 As Single, ByVal ALFA As Single, ByVal DAT3() As Single, ByVal SUPACU As Single) As Single()
        Dim NAPOR As Integer, L As Integer, K As Integer, A() As Single
        NAPOR = Microsoft.VisualBasic.UBound(APOR, 1) : ReDim A(NAPOR)
        A(0) = CAUDAL0
        For L = 1 To NDAT
            A(L) = 0
            For K = 1 To M
                If L - K + 1 > 0 Then A(L) = A(L) + LANDA(K) * APOR(L - K + 1)
            Next K
            A(L) = A(L - 1) + (A(L) - DAT3(L)) / (ALFA * SUPACU * 1000000)
        Next L
        Return A
    End Function

    ''' <summary>
    ''' Builds the Gauss–Newton normal equations for CALARMA. Each parameter is nudged by 0.001 and
    ''' the residuals are recomputed. XDAT receives the base residual minus the nudged residual,
    ''' divided by the nudge, which is the negative derivative, so the solved step can be added
    ''' directly. A receives the matrix in columns 1..CALNP and the right-hand side in column
    ''' CALNP+1. Returns False when any pair of columns has no rows in common.
    ''' </summary>
    Private Function COEFI(ByVal CALNP As Integer, ByRef CALANDA() As Single, ByVal p As Integer _
    , ByVal q As Integer, ByRef XDAT(,) As Single, ByRef A(,) As Single _
    , ByVal DAT1() As Single, ByVal XMED As Single, ByVal AUY1() As Single) As Boolean

        Dim K As Integer, NN As Integer, NDAT As Integer, AUY() As Single _
            , II As Integer, JJ As Integer

        COEFI = False
        NDAT = Microsoft.VisualBasic.UBound(DAT1, 1) : ReDim AUY(NDAT)

        For II = 1 To CALNP
            ' The parameter is restored right after the nudge, so CALANDA comes out unchanged.
            CALANDA(II) = CALANDA(II) + 0.001
            AUY = RESIDUO(p, q, CALANDA, XMED, DAT1)
            CALANDA(II) = CALANDA(II) - 0.001
            For JJ = 1 To NDAT
                If AUY1(JJ) <> VALOR_NULO And AUY(JJ) <> VALOR_NULO Then
                    XDAT(JJ, II) = (AUY1(JJ) - AUY(JJ)) / 0.001
                Else
                    XDAT(JJ, II) = VALOR_NULO
                End If
            Next JJ
        Next II

        ' The augmented matrix is cleared first, because the loops below add to it.
        For II = 1 To CALNP
            For JJ = 1 To CALNP + 1
                A(II, JJ) = 0
            Next JJ
        Next II

        K = 0
        Do While K < CALNP

            K = K + 1
            For JJ = 1 To K
                NN = 0
                For II = 1 To NDAT
                    If XDAT(II, JJ) <> VALOR_NULO And XDAT(II, K) <> VALOR_NULO Then
                        A(JJ, K) = A(JJ, K) + XDAT(II, JJ) * XDAT(II, K)
                        NN = NN + 1
                    End If
                Next II
                If NN = 0 Then GoTo SALCOEFI
                A(K, JJ) = A(JJ, K)
            Next JJ
        Loop

        For II = 1 To CALNP
            NN = 0
            For JJ = 1 To NDAT
                If XDAT(JJ, II) <> VALOR_NULO And AUY1(JJ) <> VALOR_NULO Then
                    A(II, CALNP + 1) = A(II, CALNP + 1) + XDAT(JJ, II) * AUY1(JJ)
                    NN = NN + 1
                End If
            Next JJ
            If NN = 0 Then GoTo SALCOEFI
        Next II
        COEFI = True
SALCOEFI:

    End Function

    ''' <summary>
    ''' Cholesky factorization in place. The lower triangle of A, diagonal included, becomes L with
    ''' L·Lᵀ equal to the original matrix, and the upper triangle is left untouched. A negative
    ''' diagonal remainder is replaced by 1e8 instead of stopping.
    ''' </summary>
    Private Sub CHOFAC(ByVal M As Integer, ByRef A(,) As Single)
        Dim L As Integer, K As Integer, J As Integer
        For L = 1 To M
            For K = 1 To L
                If L = K Then
                    For J = 1 To L - 1
                        A(L, K) = A(L, K) - A(L, J) ^ 2
                    Next J
                    If A(L, K) < 0 Then A(L, K) = 100000000.0# Else A(L, K) = A(L, K) ^ 0.5
                Else
                    For J = 1 To K - 1
                        A(L, K) = A(L, K) - A(L, J) * A(K, J)
                    Next J
                    A(L, K) = A(L, K) / A(K, K)
                End If
            Next K
        Next L
    End Sub

    ''' <summary>
    ''' Solves A1·x = X with the Cholesky factor: forward substitution into Y, then back
    ''' substitution with the transposed factor, read as A1(L,J). The result overwrites X.
    ''' </summary>
    Private Sub CHOLES(ByVal M As Integer, ByRef A1(,) As Single, ByRef X() As Single)
        Dim L As Integer, J As Integer, Y() As Single
        ReDim Y(M)
        CHOFAC(M, A1)
        For J = 1 To M
            Y(J) = X(J)
            For L = 1 To J - 1
                Y(J) = Y(J) - A1(J, L) * Y(L)
            Next L
            Y(J) = Y(J) / A1(J, J)
        Next J
        X(M) = Y(M) / A1(M, M)

        For J = M - 1 To 1 Step -1
            X(J) = Y(J)
            For L = J + 1 To M
                X(J) = X(J) - A1(L, J) * X(L)
            Next L
            X(J) = X(J) / A1(J, J)
        Next J
    End Sub

    ''' <summary>
    ''' Cross-correlations for lags -M..M at positions 1..2M+1, with lag 0 at position M+1. A
    ''' negative lag pairs DAT2 with later values of DAT1, and a positive lag pairs DAT1 with later
    ''' values of DAT2. A value is null when its covariance is null or exceeds COV0 in absolute
    ''' value.
    ''' </summary>
    Private Function CRUZCOR(ByVal M As Integer, ByVal COV0 As Single, ByVal DAT1() As Single _
            , ByVal DAT2() As Single, ByVal MED1 As Single, ByVal MED2 As Single) As Single()
        Dim COCRU(2 * M + 1) As Single, CV As Single
        Dim NN As Integer = 1
        Dim L As Integer, LUZ As Byte
        For L = -M To M
            If L < 0 Then
                LUZ = 1
            Else
                LUZ = 2
            End If
            CV = CRUZCOV(LUZ, L, DAT1, DAT2, MED1, MED2)
            If CV = VALOR_NULO Or Math.Abs(CV) > Math.Abs(COV0) Then
                COCRU(NN) = VALOR_NULO
            Else
                COCRU(NN) = CV / COV0
            End If
            NN = NN + 1
        Next L
        Return COCRU
    End Function

    ''' <summary>
    ''' Lag-K cross-covariance over pairs where both values are non-null, divided by the pair count
    ''' (not count minus 1). LUZ 1 shifts DAT1 forward and LUZ 2 shifts DAT2 forward. Returns null
    ''' for fewer than two pairs.
    ''' </summary>
    Private Function CRUZCOV(ByVal LUZ As Byte, ByVal K As Integer, ByVal DAT1() As Single _
            , ByVal DAT2() As Single, ByVal MED1 As Single, ByVal MED2 As Single) As Single
        Dim SUMA As Single, L As Integer, KK As Integer
        Dim NDAT1 As Integer = UBound(DAT1, 1)
        SUMA = 0
        Dim NN As Long = 0
        KK = Math.Abs(K)
        If LUZ = 1 Then
            For L = 1 To NDAT1 - KK
                If DAT2(L) <> VALOR_NULO And DAT1(L + KK) <> VALOR_NULO Then
                    SUMA = SUMA + (DAT2(L) - MED2) * (DAT1(L + KK) - MED1)
                    NN = NN + 1
                End If
            Next L
        End If
        If LUZ = 2 Then
            For L = 1 To NDAT1 - KK
                If DAT1(L) <> VALOR_NULO And DAT2(L + KK) <> VALOR_NULO Then
                    SUMA = SUMA + (DAT1(L) - MED1) * (DAT2(L + KK) - MED2)
                    NN = NN + 1
                End If
            Next L
        End If
        If NN > 1 Then
            SUMA = SUMA / NN
        Else
            SUMA = VALOR_NULO
        End If
        Return SUMA
    End Function

    ''' <summary>
    ''' Sample excess kurtosis with the usual small-sample corrections, using a Double accumulator.
    ''' Needs more than four non-null values, otherwise it returns null.
    ''' </summary>
    Private Function CURTO(ByVal XMED As Single, ByVal XDEST As Single, ByVal AUX1() As Single) As Single
        Dim L As Integer, SUMA As Double
        Dim NDAT1 As Integer = UBound(AUX1, 1)
        SUMA = 0
        Dim NN As Integer = 0
        For L = 1 To NDAT1
            If AUX1(L) <> VALOR_NULO Then
                SUMA = SUMA + ((AUX1(L) - XMED) / XDEST) ^ 4
                NN = NN + 1
            End If
        Next L
        If NN > 4 Then
            SUMA = NN * (NN + 1) * SUMA / (CSng(NN - 1) * CSng(NN - 2) * (NN - 3))
            SUMA = SUMA - 3 * (NN - 1) ^ 2 / (CSng(NN - 2) * CSng(NN - 3))
        Else
            SUMA = VALOR_NULO
        End If
        Return SUMA
    End Function

    ''' <summary>
    ''' Sets up the M-term impulse-response system. b1 is the Toeplitz matrix of input
    ''' autocovariances at lags 0..M-1, and b2 holds the input-to-output cross-covariances at the
    ''' same lags. The system is solved by Cholesky, and b2 receives the coefficients. A null
    ''' covariance stops it with False.
    ''' </summary>
    Private Function DECON(ByVal M As Integer, ByVal DAT1() As Single, ByVal DAT2() As Single _
        , ByVal MED1 As Single, ByVal MED2 As Single, ByRef b1(,) As Single _
        , ByRef b2() As Single) As Boolean
        Dim L As Integer, K As Integer, AUX As Single, JJ As Integer

        ReDim b1(M, M), b2(M)

        'CALCULO DE LAS DOS PRIMERAS FILAS DE LA MATRIZ
        DECON = False
        For K = 1 To M
            JJ = K - 1
            AUX = CRUZCOV(2, JJ, DAT1, DAT1, MED1, MED1)
            If AUX = VALOR_NULO Then
                b1(1, K) = VALOR_NULO
                GoTo SALDECON
            Else
                b1(1, K) = AUX
            End If
            AUX = CRUZCOV(2, JJ, DAT1, DAT2, MED1, MED2)
            If AUX = VALOR_NULO Then
                b2(K) = VALOR_NULO
                GoTo SALDECON
            Else
                b2(K) = AUX
            End If
        Next K
        'COMPLETAR MATRIZ
        For K = 2 To M
            For L = K To M
                b1(K, L) = b1(1, L - K + 1)
            Next L
        Next K
        For K = 2 To M
            For L = 1 To K - 1
                b1(K, L) = b1(L, K)
            Next L
        Next K
        'CALCULO DE LA MATRIZ RESULTADO
        CHOLES(M, b1, b2)
        DECON = True
SALDECON:
    End Function

    ''' <summary>
    ''' Cumulative deviations from XMED, starting from DESTAC(0) = 0. A null step repeats the
    ''' previous total.
    ''' </summary>
    Private Function DESACU(ByVal UBnd() As Single, ByVal XMED As Single) As Single()
        Dim L As Integer, NDAT As Integer, DESTAC() As Single

        NDAT = UBound(UBnd, 1) : ReDim DESTAC(NDAT)
        For L = 1 To NDAT
            If UBnd(L) <> VALOR_NULO Then
                DESTAC(L) = DESTAC(L - 1) + (UBnd(L) - XMED)
            Else
                DESTAC(L) = DESTAC(L - 1)
            End If
        Next L
        Return DESTAC
    End Function

    ''' <summary>
    ''' Reverses D orders of differencing by cumulative sums, in place. AUX1(1) is the anchor.
    ''' [5,1,2] with D = 1 becomes [5,6,8]. A null spreads to every later value.
    ''' </summary>
    Private Function DESDIFER(ByVal NESTIM As Integer, ByVal D As Integer, ByVal AUX1() As Single) As Single()
        Dim L As Integer, K As Integer
        For K = 1 To D
            For L = 2 To NESTIM
                If AUX1(L) = VALOR_NULO Or AUX1(L - 1) = VALOR_NULO Then
                    AUX1(L) = VALOR_NULO
                Else
                    AUX1(L) = AUX1(L) + AUX1(L - 1)
                End If
            Next L
        Next K
        Return AUX1
    End Function

    ''' <summary>
    ''' Differences the series nOrdenD times into a new array, without changing the input. Order 1
    ''' turns [3,5,9] into 2 and 4 at positions 2 and 3. A null on either side makes the difference
    ''' null.
    ''' </summary>
    Private Function DiferOrden(ByVal nOrdenD As Integer, ByVal AUX1() As Single) As Single()
        Dim DIFER() As Single, L As Integer, K As Integer
        Dim NDAT1 As Integer = UBound(AUX1, 1)
        ReDim DIFER(NDAT1)
        Dim AUX(NDAT1) As Single
        For L = 1 To NDAT1
            AUX(L) = AUX1(L)
        Next L
        For K = 1 To nOrdenD
            For L = 1 To NDAT1
                If AUX(L) = VALOR_NULO Or AUX(L - 1) = VALOR_NULO Then
                    DIFER(L) = VALOR_NULO
                Else
                    DIFER(L) = AUX(L) - AUX(L - 1)
                End If
            Next L
            For L = 1 To NDAT1
                AUX(L) = DIFER(L)
            Next L
        Next K
        Return AUX
    End Function

    ''' <summary>
    ''' Tabulates the normal cumulative curve, as percentages, from MIN0 (0, or the minimum if that
    ''' is negative) with step (MAX-MIN0)/(PASOS-1), until the frequency reaches 1. PASOS returns
    ''' the point count. For yearly series with interval 1 it also sets dry and wet limits at 0.85
    ''' and 1.15 times the mean, their probabilities, target probabilities halfway to 0 and to 100
    ''' percent, and the curve values nearest those targets.
    ''' </summary>
    Private Sub DISNOR(ByVal _ITempo As funDeclara.ITratamientoTempo, ByVal MED1 As Single, ByVal STDEV1 As Single _
            , ByVal MIN1 As Single, ByVal MAX1 As Single, ByRef PPLSEC As Single _
            , ByRef PPLHUM As Single, ByRef PRO1 As Single, ByRef PRO3 As Single _
            , ByRef PPTH As Single, ByRef PPTS As Single _
            , ByRef PROTHUM As Single, ByRef PROTSEC As Single _
            , ByRef PASOS As Int32, ByRef AUX1() As Single, ByRef AUY1() As Single)

        Dim DIF1 As Single, DIF2 As Single, D1 As Single, D2 As Single, PASO As Single, L As Integer, FRE As Single _
            , MIN0 As Single, ZZ As Single, L1 As Integer
        If MIN1 >= 0 Then MIN0 = 0 Else MIN0 = MIN1
        PASO = (MAX1 - MIN0) / (PASOS - 1) : FRE = 0 : L = 0
        Do While FRE < 1
            L = L + 1
            ZZ = (MIN0 - MED1) / STDEV1
            FRE = FRECNOR(ZZ)
            AUY1(L) = FRE * 100
            AUX1(L) = MIN0
            MIN0 = MIN0 + PASO
        Loop

        L1 = L

        If (_ITempo.TratamientoTemporal = funDeclara.Tratamiento_Temporal.anual Or _
            _ITempo.TratamientoTemporal = funDeclara.Tratamiento_Temporal.año_hidro) And _
            _ITempo.Intervalo = 1 Then

            PPLSEC = 0.85 * MED1 : PPLHUM = 1.15 * MED1
            ZZ = (PPLSEC - MED1) / STDEV1 : PRO1 = FRECNOR(ZZ) * 100
            ZZ = (PPLHUM - MED1) / STDEV1 : PRO3 = FRECNOR(ZZ) * 100
            ' With probabilities of 20 and 80 percent for the limits, the targets are 10 and 90
            ' percent.
            PROTSEC = PRO1 / 2 : PROTHUM = (PRO3 + 100) / 2
            DIF1 = 1.0E+10 : PPTS = AUX1(1)
            DIF2 = 1.0E+10 : PPTH = AUX1(1)

            For L = 1 To L1
                D1 = Math.Abs(AUY1(L) - PROTSEC) : D2 = Math.Abs(AUY1(L) - PROTHUM)
                If D1 < DIF1 Then DIF1 = D1 : PPTS = AUX1(L)
                If D2 < DIF2 Then DIF2 = D2 : PPTH = AUX1(L)
            Next L

        End If

        PASOS = L1

    End Sub

    ''' <summary>
    ''' Square root of the sum of squared non-null residuals. It is not divided by the count, so it
    ''' grows with series length.
    ''' </summary>
    Private Function ERRMED(ByVal RES() As Single) As Single
        Dim L As Integer
        Dim NDAT1 As Integer = UBound(RES, 1)
        Dim SUMA As Double = 0
        For L = 1 To NDAT1
            If RES(L) <> VALOR_NULO Then SUMA = SUMA + RES(L) ^ 2
        Next L
        SUMA = SUMA ^ 0.5
        Return SUMA
    End Function

    ''' <summary>
    ''' Mean absolute value of the non-null entries, or null when there are none.
    ''' </summary>
    Private Function ERRORES(ByVal AUY1() As Single) As Single
        Dim L As Integer, NDAT As Integer, ERRABS As Single, NN As Integer
        NDAT = UBound(AUY1, 1) : ERRABS = 0 : NN = 0
        For L = 1 To NDAT
            If AUY1(L) <> VALOR_NULO Then ERRABS = ERRABS + Math.Abs(AUY1(L)) : NN = NN + 1
        Next L
        If NN > 0 Then ERRABS = ERRABS / NN Else ERRABS = VALOR_NULO
        Return ERRABS
    End Function

    ''' <summary>
    ''' RMS misfit over observed non-null points. The divisor is the point count minus M plus 1:
    ''' with 24 points and M = 3 it is 22. When the divisor is not positive, the raw sum of squares
    ''' is returned.
    ''' </summary>
    Private Function ERTRAN(ByVal M As Integer, ByVal AUX1() As Single, ByVal AUY1() As Single) As Single

        Dim L As Integer, NDAT As Integer, ERR As Single, NN As Integer

        NDAT = UBound(AUX1, 1) : ERR = 0 : NN = 0

        For L = 1 To NDAT
            If AUX1(L) <> VALOR_NULO Then
                ERR = ERR + (AUY1(L) - AUX1(L)) ^ 2
                NN = NN + 1
            End If
        Next L

        L = NN - M + 1
        If L > 0 Then ERR = (ERR / L) ^ 0.5

        Return ERR
    End Function

    ''' <summary>
    ''' Rebuilds nn values from the H harmonics listed first in IND: the sum of a·cos + b·sin, with
    ''' the phase growing by harmonic*CUOCA per step. Negative values are set to 0.
    ''' </summary>
    Private Function ESTIMA(ByVal nDatos As Integer, ByVal nn As Integer, ByVal H As Integer _
            , ByVal AUX1() As Single, ByVal AUX2() As Single, ByVal IND() As Integer) As Single()
        Dim PHI As Single, ESTIM(nn) As Single, XX As Single
        Dim CUOCA As Single = 6.2831854 / nDatos
        Dim L As Integer, K As Integer, YY As Single
        For L = 1 To nn
            ESTIM(L) = 0
            XX = 0
            YY = 0
            For K = 1 To H
                PHI = (L - 1) * IND(K) * CUOCA
                XX = Math.Cos(PHI)
                YY = Math.Sin(PHI)
                ' The coefficient arrays are indexed by harmonic number plus one, as FOURIER fills
                ' them.
                ESTIM(L) = ESTIM(L) + AUX1(IND(K) + 1) * XX + AUX2(IND(K) + 1) * YY
            Next K
            If ESTIM(L) < 0 Then ESTIM(L) = 0
        Next L
        Return ESTIM
    End Function

    ''' <summary>
    ''' Discrete Fourier transform of DAT1 for harmonics 0..N2-1. AUX1 and AUX2 receive the cosine
    ''' and sine coefficients (2/n times the sums), AUY1 receives a²+b², and IND the harmonic
    ''' numbers. Nulls are skipped but n stays NDAT. Returns False on cancel or when every value is
    ''' null.
    ''' </summary>
    Private Function FOURIER(ByVal DAT1() As Single, ByRef AUX1() As Single _
        , ByRef AUX2() As Single, ByRef IND() As Integer _
        , ByRef AUY1() As Single, ByRef N2 As Integer) As Boolean

        Dim L As Integer, M As Integer, K As Integer, NDAT As Integer, AUX As Single _
            , CUOCA1 As Single, XX As Single, YY As Single, PHI As Single
        Dim nAviso As frmBarraProgreso

        NDAT = UBound(DAT1, 1) : ReDim AUX1(N2), AUX2(N2), AUY1(N2), IND(N2)
        FOURIER = False


        nAviso = New frmBarraProgreso
        With nAviso
            .Titulo = APLI_TRASERO_AVISO72
            .Aviso = APLI_TRASERO_AVISO71_1 & " (" _
                                & N2 & " * " & NDAT & ") " _
                                & APLI_TRASERO_AVISO71_2 & "."
            .Show()
        End With

        CUOCA1 = 6.2831854 / NDAT : AUX = 2 / NDAT

        For L = 1 To N2
            XX = 0
            YY = 0

            Application.DoEvents()
            If nAviso.CortaYa = True Then GoTo Salidafouri

            nAviso.Aviso = L & " " & APLI_GENE_ITEM_PREPOSI_DE & " " & N2
            K = CInt(100 * (L / N2)) : nAviso.BarraAvance = K : nAviso.BarraRotulo = K.ToString & " %"

            K = 0
            For M = 1 To NDAT
                If DAT1(M) <> VALOR_NULO Then
                    PHI = (L - 1) * (M - 1) * CUOCA1
                    XX = XX + DAT1(M) * Math.Cos(PHI)
                    YY = YY + DAT1(M) * Math.Sin(PHI)
                    K = K + 1
                End If
            Next M
            If K = 0 Then GoTo Salidafouri

            AUX1(L) = XX * AUX
            ' Halving harmonic 0 makes it the plain average when no value is null.
            If L = 1 Then AUX1(L) = AUX1(L) / 2
            AUX2(L) = YY * AUX
            AUY1(L) = AUX1(L) * AUX1(L) + AUX2(L) * AUX2(L)
            IND(L) = L - 1

        Next L

        Application.DoEvents()
        nAviso.Aviso = APLI_GENE_AVISO102

        FOURIER = True

Salidafouri:
        nAviso.cerrarMe()
        nAviso = Nothing

    End Function

    ''' <summary>
    ''' Polynomial approximation of the standard normal cumulative probability. It evaluates the
    ''' upper tail from |z| and takes the complement for z ≥ 0. At z = 0 the density factor 0.39894
    ''' times the polynomial 1.25331 gives about 0.5.
    ''' </summary>
    Private Function FRECNOR(ByVal XXST As Single) As Single
        Dim COEF1 As Single, COEF2 As Single, COEF3 As Single, COEF5 As Single _
            , COEF6 As Single, COEF7 As Single, AUX As Single, AUY As Single, COEF4 As Single
        COEF1 = 2.5066283 : COEF4 = 0.231619
        COEF2 = 0.31938154 : COEF3 = -0.35656378
        COEF5 = 1.7814779 : COEF6 = -1.8212559
        COEF7 = 1.3302745
        AUY = Math.Exp(-XXST ^ 2 / 2) / COEF1
        If XXST >= 0 Then
            AUX = 1 / (1 + COEF4 * XXST)
        Else
            AUX = 1 / (1 - COEF4 * XXST)
        End If
        AUX = COEF2 * AUX + COEF3 * AUX ^ 2 + COEF5 * AUX ^ 3 + COEF6 * AUX ^ 4 + COEF7 * AUX ^ 5
        If XXST >= 0 Then
            AUY = 1 - AUY * AUX
        Else
            AUY = AUY * AUX
        End If
        Return AUY
    End Function

    ''' <summary>
    ''' Generates NESTIM values from ARMA model number MODELO, stored in RESUL with the armaPaso1
    ''' layout. It finds the orders by repeating that numbering, estimates the noise from the
    ''' model's residuals on DAT1 and draws normal noise. The ARMA recursion then starts from the
    ''' end of DAT1, so the output continues the observed series. Values are clipped at 0.
    ''' </summary>
    Private Function GENERA(ByVal P1 As Integer, ByVal Q1 As Integer, ByVal MODELO As Integer _
            , ByVal RESUL(,) As Single, ByVal MED1 As Single, ByVal DAT1() As Single _
            , ByVal NESTIM As Integer) As Single()
        Dim GENER() As Single, RUIDO() As Single, COEF() As Single, ANT As Single _
            , L As Integer, K As Integer, NMOD As Integer, MEDR As Single, NMAX As Integer
        Dim NDAT1 As Integer = UBound(DAT1, 1)

        ReDim GENER(NESTIM)
        ReDim COEF(P1 + Q1)
        NMAX = fMax(NESTIM, NDAT1)
        ReDim RUIDO(NMAX)

        NMOD = 0
        Dim PP As Integer, QQ As Integer
        Dim AUX As Single, STDR As Single, CTE As Single, VARR As Single
        ' Exit For leaves only the inner loop. NMOD keeps growing and cannot match MODELO again,
        ' so PP and QQ keep the values found.
        For L = 0 To P1
            For K = 0 To Q1
                If Not (L = 0 And K = 0) Then NMOD = NMOD + 1
                If NMOD = MODELO Then
                    PP = L
                    QQ = K
                    Exit For
                End If
            Next K
        Next L

        For L = 1 To PP
            COEF(L) = RESUL(MODELO, L)
        Next L
        For L = 1 To QQ
            COEF(L + PP) = RESUL(MODELO, P1 + L)
        Next L

        RUIDO = RESIDUO(PP, QQ, COEF, MED1, DAT1)
        MEDR = MEDIA(RUIDO)
        NMOD = 0
        VARR = AUTOVAR(NMOD, MEDR, RUIDO)
        STDR = VARR ^ 0.5
        ReDim Preserve RUIDO(NMAX)

        For L = 1 To NESTIM
            AUX = NORMAL(MEDR, STDR)
            RUIDO(L) = AUX
        Next L

        CTE = 0
        For L = 1 To PP
            CTE = CTE + COEF(L)
        Next L
        ' CTE = mean*(1 - the sum of the AR coefficients), so the process level equals MED1.
        CTE = MED1 * (1 - CTE)

        For L = 1 To NESTIM
            GENER(L) = CTE + RUIDO(L)
            For K = 1 To PP
                ' For lags before the first generated value, the last observed values are used.
                ' For L = 1 and K = 2 that is DAT1(NDAT1-1).
                If L - K > 0 Then
                    ANT = GENER(L - K)
                Else
                    ANT = DAT1(NDAT1 - (K - L))
                End If
                GENER(L) = GENER(L) + COEF(K) * ANT
            Next K
            ' MA terms use only generated noise, so they start contributing from L = 2.
            For K = 1 To QQ
                If L - K > 0 Then GENER(L) = GENER(L) - COEF(PP + K) * RUIDO(L - K)
            Next K
            If GENER(L) < 0 Then GENER(L) = 0
        Next L

        Return GENER
    End Function

    ''' <summary>
    ''' Generates NESTIM values with the AR coefficients PHI and MA coefficients TETA. The noise is
    ''' drawn from a normal with MEDR and STDEVR, then centred to a mean of exactly zero. The first
    ''' value is CAUDAL0, and AR terms use only generated values. The output is not clipped.
    ''' </summary>
    Private Function GENERA(ByVal NESTIM As Integer _
                            , ByVal CAUDAL0 As Single _
                            , ByVal MEDR As Single _
                            , ByVal STDEVR As Single _
                            , ByVal MED1 As Single _
                            , ByVal P1 As Integer, ByVal Q1 As Integer _
                            , ByVal PHI() As Single _
                            , ByVal TETA() As Single) As Single()
        Dim RUIDO() As Single, GENER() As Single, L As Integer _
            , K As Integer, AUX As Single, MEDIARUIDO As Single _
            , AUY As Single
        ReDim RUIDO(NESTIM), GENER(NESTIM)
        For L = 1 To NESTIM
            AUY = NORMAL(MEDR, STDEVR)
            RUIDO(L) = AUY
        Next L
        MEDIARUIDO = MEDIA(RUIDO)
        For L = 1 To NESTIM
            RUIDO(L) = RUIDO(L) - MEDIARUIDO
        Next L

        AUX = 0
        For K = 1 To P1
            AUX = AUX + PHI(K)
        Next K
        AUX = MED1 * (1 - AUX)

        GENER(1) = CAUDAL0
        For L = 2 To NESTIM
            GENER(L) = AUX
            For K = 1 To P1
                If L - K > 0 Then GENER(L) = GENER(L) + GENER(L - K) * PHI(K)
            Next K

            For K = 1 To Q1
                If L - K > 0 Then GENER(L) = GENER(L) - TETA(K) * RUIDO(L - K)
            Next K
            GENER(L) = GENER(L) + RUIDO(L)
        Next L

        Return GENER
    End Function

    ''' <summary>
    ''' Inverse-distance-squared estimate at position K from the M nearest non-null YY values. It
    ''' looks at K+1, K-1, K+2, K-2 and so on, keeping only positions strictly between 1 and the
    ''' module NDAT, and continues until M values are found. Returns null when all weights are zero.
    ''' </summary>
    Private Function INCUA(ByVal M As Integer, ByVal K As Integer, ByVal YY() As Single) As Single

        Dim PAS As Integer, AUX As Single, AA As Integer, NN As Integer, AUX1 As Single _
            , AUX2 As Single, AUX3 As Single, L As Integer
        NN = 0 : AUX3 = 1 : PAS = 1
        Do While NN < M
            ' AUX3 grows by 0.5 per pass while PAS alternates in sign, so the distance goes up by
            ' one only after both sides have been tried.
            AA = Int(AUX3) : L = K + AA * PAS
            If L > 1 And L < NDAT Then
                If YY(L) <> VALOR_NULO Then
                    NN = NN + 1
                    AUX = (K - L) ^ 2
                    AUX1 = AUX1 + YY(L) / AUX
                    AUX2 = AUX2 + 1 / AUX
                End If
            End If

            PAS = -PAS
            AUX3 = AUX3 + 0.5
        Loop

        If AUX2 <> 0 Then
            INCUA = AUX1 / AUX2
        Else
            INCUA = VALOR_NULO
        End If


    End Function

    ''' <summary>
    ''' Jacobian of the ARMA one-step predictions with respect to the first M parameters, by forward
    ''' difference with fixed step P1. YT must hold the predictions for the current X, and SIMARMA
    ''' writes the nudged predictions into AUY. Each element of X is restored after its column.
    ''' </summary>
    Private Function JACOB(ByVal M As Integer, ByVal P As Integer, ByVal Q As Integer _
    , ByVal CAUDAL0 As Single, ByVal X() As Single, ByVal YT() As Single _
    , ByVal AUX1() As Single) As Single(,)
        Dim NDAT As Integer, P1 As Double, L As Integer, K As Integer, AUY() As Single _
            , A(,) As Single
        NDAT = UBound(AUX1, 1) : ReDim AUY(NDAT), A(NDAT, M)
        P1 = 0.00034527
        For L = 1 To M
            X(L) = X(L) + P1
            SIMARMA(P, Q, False, CAUDAL0, X, AUX1, AUY)
            X(L) = X(L) - P1
            For K = 1 To NDAT
                A(K, L) = (AUY(K) - YT(K)) / P1
            Next K
        Next L
        Return A
    End Function

    ''' <summary>
    ''' The ARMAX version of the Jacobian, using SIMARMAX without noise. The same rules apply: YT
    ''' must match the current X, and X is restored.
    ''' </summary>
    Private Function JACOB(ByVal M As Integer, ByVal P As Integer, ByVal Q As Integer _
        , ByVal R As Integer, ByVal CAUDAL0 As Single, ByVal X() As Single _
        , ByVal YT() As Single, ByVal AUX1() As Single, ByVal AUX2() As Single) As Single(,)
        Dim NDAT As Integer, P1 As Double, L As Integer, K As Integer, AUY() As Single _
            , A(,) As Single, aux3() As Single

        NDAT = UBound(AUX1, 1) : ReDim AUY(NDAT), A(NDAT, M), aux3(NDAT)
        P1 = 0.00034527

        For L = 1 To M
            X(L) = X(L) + P1
            SIMARMAX(P, Q, R, False, CAUDAL0, False, 0, 0, X, AUX1, AUX2, AUY)
            X(L) = X(L) - P1
            For K = 1 To NDAT
                A(K, L) = (AUY(K) - YT(K)) / P1
            Next K
        Next L

        Return A
    End Function

    ''' <summary>
    ''' Largest absolute value over indices 1..N. It is 0 for an empty or all-zero array.
    ''' </summary>
    Private Function MAXMAB(ByVal IP() As Single) As Single
        Dim K As Integer, N As Integer, AAA As Single
        N = UBound(IP, 1) : AAA = 0
        For K = 1 To N
            AAA = fMax(Math.Abs(IP(K)), AAA)
        Next K
        MAXMAB = AAA
    End Function


    ''' <summary>
    ''' Minimum and maximum of the non-null values. With none, both become null and the function
    ''' returns False.
    ''' </summary>
    Private Function MAXMIN(ByVal AUX1() As Single, ByRef MIN As Single, ByRef MAX As Single) As Boolean

        Dim L As Integer, NDAT As Integer, NN As Integer

        NDAT = UBound(AUX1, 1)

        MAXMIN = True
        MIN = Single.MaxValue
        MAX = Single.MinValue

        For L = 1 To NDAT
            If AUX1(L) <> VALOR_NULO Then
                If MIN > AUX1(L) Then MIN = AUX1(L)
                If MAX < AUX1(L) Then MAX = AUX1(L)
                NN = NN + 1
            End If
        Next L

        If NN = 0 Then
            MIN = VALOR_NULO
            MAX = VALOR_NULO
            MAXMIN = False
        End If

    End Function

    ''' <summary>
    ''' Mean of the non-null values over 1..n, or VALOR_NULO when there are none. Nearly every
    ''' routine here relies on this null-skipping behaviour.
    ''' </summary>
    Public Function MEDIA(ByVal AUX1() As Single) As Single

        Dim L As Integer, AUX As Single, NDAT As Integer, NNUM As Long


        NDAT = AUX1.GetUpperBound(0)
        AUX = 0 : NNUM = 0

        For L = 1 To NDAT
            If AUX1(L) <> VALOR_NULO Then
                AUX = AUX + AUX1(L)
                NNUM = NNUM + 1
            End If
        Next L

        If NNUM > 0 Then AUX = AUX / NNUM Else AUX = VALOR_NULO

        Return AUX

    End Function

    ''' <summary>
    ''' Centred moving average with VAG\2 values on each side, cut short at the ends and skipping
    ''' nulls. VAG = 3 on [2,4,6] gives 3 at position 1, because only positions 1 and 2 are inside.
    ''' </summary>
    Public Function MEDMOV(ByVal VAG As Integer, ByVal AUX1() As Single) As Single()

        Dim L As Integer, M As Integer, AAA() As Single, N As Integer, NN As Integer, MM As Integer

        N = UBound(AUX1, 1) : ReDim AAA(N) : MM = VAG \ 2

        For L = 1 To N
            NN = 0 : AAA(L) = 0
            For M = L - MM To L + MM
                If M > 0 And M <= N Then
                    If AUX1(M) <> VALOR_NULO Then
                        AAA(L) = AAA(L) + AUX1(M)
                        NN = NN + 1
                    End If
                End If
            Next M

            If NN > 0 Then
                AAA(L) = AAA(L) / NN
            Else
                AAA(L) = VALOR_NULO
            End If
        Next L

        Return AAA
    End Function

    ''' <summary>
    ''' Estimates R MA coefficients as the lag-1..R autocorrelations of the residuals in AUX1. A lag
    ''' whose covariance cannot be computed is set to null.
    ''' </summary>
    Public Function MEMOVRES(ByVal R As Integer, ByVal AUX1() As Single) As Single()
        Dim CV As Single, L As Integer, MEDR As Single
        Dim NDAT1 As Integer = UBound(AUX1, 1)
        Dim COEF(R) As Single
        MEDR = MEDIA(AUX1)
        L = 0
        Dim CX0 As Single = AUTOVAR(L, MEDR, AUX1)
        For L = 1 To R
            CV = AUTOVAR(L, MEDR, AUX1)
            If CV = VALOR_NULO Or CX0 = VALOR_NULO Then
                COEF(L) = VALOR_NULO
            Else
                COEF(L) = CV / CX0
            End If
        Next L
        Return COEF
    End Function

    ''' <summary>
    ''' Estimates R noise coefficients by solving the lagged cross-product equations of the
    ''' residuals, the same construction ARPHI uses for AR terms.
    ''' </summary>
    Public Function MEMOVRESX(ByVal R As Integer, ByVal AUX1() As Single) As Single()
        Dim A1(,) As Single
        Dim COEF(R) As Single
        Dim L As Integer, K As Integer
        A1 = SUMACROS(R, AUX1)
        For L = 2 To R + 1
            COEF(L - 1) = A1(1, L)
        Next L
        For L = 2 To R + 1
            For K = 2 To R + 1
                A1(L - 1, K - 1) = A1(L, K)
            Next K
        Next L
        SLE(R, 0.00000001, A1, COEF)
        Return COEF
    End Function

    ''' <summary>
    ''' Approximate normal draw: twelve uniforms from Rnd minus 6 give mean 0 and variance 1, which
    ''' is then scaled and shifted.
    ''' </summary>
    Private Function NORMAL(ByVal MEDR As Single, ByVal STDEVR As Single) As Single
        Dim II As Integer, SUMA As Single
        SUMA = -6
        For II = 1 To 12
            SUMA = SUMA + Rnd(II)
        Next II
        SUMA = MEDR + STDEVR * SUMA
        Return SUMA
    End Function

    ''' <summary>
    ''' Gauss–Newton fit of the first NP = P entries of X (the AR part) to the observed series. Each
    ''' step solves the Jacobian least-squares problem with QRDES. The MA entries in X are left
    ''' unchanged. It keeps the best X seen and writes it back, and returns the smallest ERRMED.
    ''' Returns VALOR_NULO if QRDES fails.
    ''' </summary>
    Private Function OPARMA(ByVal P As Integer, ByVal Q As Integer, ByVal CAUDAL0 As Single _
            , ByVal AUX1() As Single, ByRef X() As Single) As Single
        Dim TOLPASO As Single, EPS As Single, DX() As Single, ITER As Integer, ITERMAX As Integer _
            , ITEROPT As Integer, L As Integer, JX(,) As Single, NP As Integer, TOLERR As Single
        Dim NDAT1 As Integer = UBound(AUX1, 1)
        Dim ERR1 As Single, ERR2 As Single, ERRMIN As Single

        OPARMA = VALOR_NULO
        NP = P
        Dim RES() As Single, TOLREL As Single, XNEW() As Single, XOPT() As Single
        Dim AUY(NDAT1) As Single

        ' This call also fills AUY with the predictions for the starting X, which JACOB needs as
        ' its base.
        RES = SIMARMA(P, Q, False, CAUDAL0, X, AUX1, AUY)
        ERR1 = ERRMED(RES)
        ERRMIN = ERR1
        ITEROPT = 0
        ReDim XOPT(NP)
        For L = 1 To NP
            XOPT(L) = X(L)
        Next L

        TOLPASO = 100000000.0
        EPS = 1.192093E-07
        TOLREL = EPS ^ 0.5
        ITERMAX = 50
        TOLERR = 0.001
        ITER = 0
        ReDim XNEW(P + Q)

        ' It stops after ITERMAX steps, when the error falls to TOLERR, or when the relative step
        ' TOLPASO drops to TOLREL, the square root of EPS.
        Do While ITER < ITERMAX And ERR1 > TOLERR And TOLPASO > TOLREL
            JX = JACOB(NP, P, Q, CAUDAL0, X, AUY, AUX1)
            DX = QRDES(JX, RES)
            If DX Is Nothing Then GoTo Salida
            ITER = ITER + 1
            For L = 1 To NP
                XNEW(L) = X(L) + DX(L)
            Next L
            ' Full Gauss–Newton step with no line search. The step is kept even if the error
            ' rises, and only XOPT remembers the best point.
            RES = SIMARMA(P, Q, False, CAUDAL0, XNEW, AUX1, AUY)
            If RES Is Nothing Then GoTo Salida
            ERR2 = ERRMED(RES)
            For L = 1 To NP
                X(L) = XNEW(L)
            Next L
            ERR1 = ERR2
            If ERR1 < ERRMIN Then
                ERRMIN = ERR1
                ITEROPT = ITER
                For L = 1 To NP
                    XOPT(L) = X(L)
                Next L
            End If
            ' The largest step component divided by the largest parameter.
            TOLPASO = MAXMAB(DX) / MAXMAB(X)
        Loop

        For L = 1 To NP
            X(L) = XOPT(L)
        Next L

        OPARMA = ERRMIN
Salida:
    End Function

    ''' <summary>
    ''' Gauss–Newton fit of every ARMAX parameter in X, with step halving. The best X is written
    ''' into the caller's array elements, and the smallest error is returned. Returns VALOR_NULO if
    ''' QRDES fails.
    ''' </summary>
    Private Function OPARMAX(ByVal P As Integer, ByVal Q As Integer, ByVal R As Integer _
            , ByVal CAUDAL0 As Single, ByVal AUX1() As Single, ByVal AUX2() As Single _
            , ByVal X() As Single) As Single
        Dim FACT As Single, TOLPASO As Single, EPS As Single, DX() As Single _
            , ITER As Integer, ITERMAX As Integer, ITEROPT As Integer, L As Integer _
            , JX(,) As Single, NP As Integer, TOLERR As Single
        Dim NDAT1 As Integer = UBound(AUX1, 1)
        Dim ERR1 As Single, ERR2 As Single, ERRMIN As Single

        OPARMAX = VALOR_NULO
        ' AR terms, Q+1 input weights and R noise terms.
        NP = P + Q + R + 1
        Dim RES() As Single, TOLREL As Single, XNEW() As Single, XOPT() As Single
        Dim AUY(NDAT1) As Single

        RES = SIMARMAX(P, Q, R, False, CAUDAL0, False, 0, 0, X, AUX1, AUX2, AUY)
        ERR1 = ERRMED(RES)
        ERRMIN = ERR1
        ITEROPT = 0

        TOLPASO = 100000000.0
        EPS = 1.192093E-07
        TOLREL = EPS ^ 0.5
        ITERMAX = 50
        TOLERR = 0.001
        ITER = 0
        ReDim XNEW(NP), XOPT(NP)
        For L = 1 To NP
            XOPT(L) = X(L)
        Next L

        Do While ITER < ITERMAX And ERR1 > TOLERR And TOLPASO > TOLREL
            JX = JACOB(NP, P, Q, R, CAUDAL0, X, AUY, AUX1, AUX2)
            DX = QRDES(JX, RES)
            If DX Is Nothing Then GoTo Salida
            ITER = ITER + 1
            For L = 1 To NP
                XNEW(L) = X(L) + DX(L)
            Next L
            RES = SIMARMAX(P, Q, R, False, CAUDAL0, False, 0, 0, XNEW, AUX1, AUX2, AUY)
            ERR2 = ERRMED(RES)

            FACT = 1
            ' While the error has not fallen enough compared with ERR1, the step is shortened by
            ' halving FACT, until FACT reaches 0.015 or less.
            Do While ERR2 > (1 - FACT / 2) * ERR1 And FACT > 0.015
                For L = 1 To NP
                    XNEW(L) = X(L) + FACT * DX(L)
                Next L
                RES = SIMARMAX(P, Q, R, False, CAUDAL0, False, 0, 0, XNEW, AUX1, AUX2, AUY)
                ERR2 = ERRMED(RES)
                FACT = FACT / 2
            Loop

            For L = 1 To NP
                X(L) = XNEW(L)
            Next L
            ERR1 = ERR2
            If ERR1 < ERRMIN Then
                ERRMIN = ERR1
                ITEROPT = ITER
                For L = 1 To NP
                    XOPT(L) = X(L)
                Next L
            End If
            TOLPASO = MAXMAB(DX) / MAXMAB(X)
        Loop

        For L = 1 To NP
            X(L) = XOPT(L)
        Next L

        OPARMAX = ERRMIN
Salida:
    End Function

    ''' <summary>
    ''' Replaces DATOR with the result of QuickSort and fills B(1..n) with plotting positions
    ''' (2L-1)/(2n)*100. B must already have room for n.
    ''' </summary>
    Private Function ORDEN(ByRef DATOR() As Single, ByRef B() As Single) As Boolean
        Dim L As Integer
        Dim NDAT1 As Integer = UBound(DATOR, 1)
        DATOR = QuickSort(DATOR, 1)
        For L = 1 To NDAT1
            B(L) = (2 * L - 1) / (2 * NDAT1) * 100
        Next L
        Return True
    End Function

    ''' <summary>
    ''' Least-squares solve of JX·dx ≈ RES by Householder QR. Each reflection is applied to the
    ''' following columns and to RES in place, so both arrays are changed, then back substitution
    ''' uses DIAG as the diagonal of R. A column that is all zero at and below the diagonal shows a
    ''' message and returns Nothing.
    ''' </summary>
    Private Function QRDES(ByVal JX(,) As Single, ByVal RES() As Single) As Single()
        Dim DIAG() As Single, SUMA As Single, K As Integer, DX() As Single _
            , J As Integer, I As Integer, JJ As Integer, NCOL As Integer
        Dim NFIL As Integer = UBound(JX, 1)
        Dim AMAX As Single, PROD As Single, SIGMA As Single, SUMA2 As Single, PIV As Single

        NCOL = UBound(JX, 2)
        ReDim DX(NCOL)
        ReDim DIAG(NCOL)

        For J = 1 To NCOL
            AMAX = 0
            For K = J To NFIL
                AMAX = fMax(AMAX, Math.Abs(JX(K, J)))
            Next K
            If AMAX = 0 Then
                MsgBox(APLI_TRASERO_AVISO159, MsgBoxStyle.OkOnly)
                Return Nothing
            End If

            SUMA = 0
            For K = J + 1 To NFIL
                SUMA = SUMA + JX(K, J) ^ 2
            Next K
            ' The sign of SIGMA follows the pivot, so PIV + SIGMA does not lose precision to
            ' cancellation.
            PIV = JX(J, J)
            SIGMA = (SUMA + PIV * PIV) ^ 0.5
            If PIV < 0 Then SIGMA = -SIGMA
            PIV = PIV + SIGMA
            SUMA = 2 / (SUMA + PIV * PIV)
            JX(J, J) = PIV
            DIAG(J) = -SIGMA

            For JJ = J + 1 To NCOL
                PROD = 0
                For I = J To NFIL
                    PROD = PROD + JX(I, J) * JX(I, JJ)
                Next I
                PROD = SUMA * PROD
                For I = J To NFIL
                    JX(I, JJ) = JX(I, JJ) - JX(I, J) * PROD
                Next I
            Next JJ

            PROD = 0
            For I = J To NFIL
                PROD = PROD + JX(I, J) * RES(I)
            Next I
            PROD = SUMA * PROD
            For I = J To NFIL
                RES(I) = RES(I) - JX(I, J) * PROD
            Next I
        Next J

        DX(NCOL) = RES(NCOL) / DIAG(NCOL)
        For K = NCOL - 1 To 1 Step -1
            SUMA2 = 0
            For I = K + 1 To NCOL
                SUMA2 = SUMA2 + JX(K, I) * DX(I)
            Next I
            DX(K) = (RES(K) - SUMA2) / DIAG(K)
        Next K

        Return DX
    End Function

    ''' <summary>
    ''' Sorts a copy of the powers into decreasing order and reorders IND in place with them. It
    ''' then returns the running percentage of total power. Powers [1,3] give [75, 100], with IND
    ''' swapped to match.
    ''' </summary>
    Private Function PERIODO(ByVal AUY1() As Single, ByRef IND() As Integer) As Single()
        Dim L As Integer, NDAT As Integer, AUX As Single, AUX1() As Single _
            , ENT As Integer, AUX2 As Single, TEST As Boolean
        NDAT = UBound(AUY1, 1) : ReDim AUX1(NDAT) : AUX2 = 0

        For L = 1 To NDAT
            AUX1(L) = AUY1(L) : AUX2 = AUX2 + AUX1(L)
        Next L

        Do
            TEST = False
            For L = 1 To NDAT - 1
                If AUX1(L) < AUX1(L + 1) Then
                    AUX = AUX1(L) : ENT = IND(L) : AUX1(L) = AUX1(L + 1)
                    IND(L) = IND(L + 1) : AUX1(L + 1) = AUX : IND(L + 1) = ENT : TEST = True
                End If
            Next L
        Loop Until TEST = False
        AUX1(1) = AUX1(1) * 100 / AUX2
        For L = 2 To NDAT
            AUX1(L) = AUX1(L) * 100 / AUX2 + AUX1(L - 1)
        Next L
        Return AUX1
    End Function

    ''' <summary>
    ''' Least-squares regression with intercept on rows that have no null. Column 1 of XDAT is
    ''' temporarily replaced by 1 to form the design row [1, x2..xM], and XᵀX and Xᵀy are
    ''' accumulated before the dependent value is put back. SLE solves the system into B, with B(1)
    ''' as the intercept.
    ''' </summary>
    Private Sub REGMUL(ByVal M As Integer, ByVal XDAT(,) As Single, ByRef A1(,) As Single, ByRef B() As Single)
        Dim NDAT As Integer, L As Integer, NONULO As Boolean, K As Integer, J As Integer _
            , X As Single
        ' ReDim clears B and A1, so the accumulators start at zero.
        NDAT = UBound(XDAT, 1) : ReDim B(M) : ReDim A1(M, M)
        For L = 1 To NDAT
            NONULO = False
            For K = 1 To M
                If XDAT(L, K) = VALOR_NULO Then NONULO = True : Exit For
            Next K
            If NONULO = False Then
                X = XDAT(L, 1)
                XDAT(L, 1) = 1

                For K = 1 To M
                    B(K) = B(K) + XDAT(L, K) * X
                    For J = 1 To M
                        A1(K, J) = A1(K, J) + XDAT(L, K) * XDAT(L, J)
                    Next J
                Next K
                XDAT(L, 1) = X

            End If
        Next L
        SLE(M, 0.00000001, A1, B)
    End Sub

    ''' <summary>
    ''' ARMA residuals: e(L) = x(L) - c - the sum of φ(K)*x(L-K) + the sum of θ(K)*e(L-K), with c =
    ''' XMED*(1 - the sum of φ). This matches the minus sign on MA terms in GENERA. The first
    ''' max(p,q) residuals are 0.
    ''' </summary>
    Private Function RESIDUO(ByVal p As Integer _
    , ByVal q As Integer, ByVal CALANDA() As Single, ByVal XMED As Single _
    , ByVal DAT1() As Single) As Single()
        Dim OK As Boolean, L As Integer, AUX As Single, K As Integer, RES() As Single _
            , MA As Integer, NDAT As Integer
        NDAT = Microsoft.VisualBasic.UBound(DAT1, 1) : ReDim RES(NDAT) : MA = fMax(p, q)
        AUX = 0
        For L = 1 To p : AUX = AUX + CALANDA(L) : Next L
        AUX = XMED * (1 - AUX)
        For L = 1 To MA : RES(L) = 0 : Next L
        For L = MA + 1 To NDAT
            If DAT1(L) = VALOR_NULO Then
                RES(L) = VALOR_NULO
            Else
                RES(L) = DAT1(L) - AUX
                OK = True
                For K = 1 To p
                    If DAT1(L - K) = VALOR_NULO Then
                        RES(L) = VALOR_NULO
                        OK = False
                        Exit For
                    Else
                        RES(L) = RES(L) - CALANDA(K) * DAT1(L - K)
                        ' Values are capped at ±1e12 so that an explosive parameter set gives a
                        ' large but finite error instead of overflowing single precision.
                        If Math.Abs(RES(L)) > 1.0E+12 Then
                            RES(L) = 1000000000000.0# * Math.Sign(RES(L))
                            OK = False
                            Exit For
                        End If
                    End If
                Next K
                If OK = True Then
                    For K = 1 To q
                        If RES(L - K) <> VALOR_NULO Then
                            RES(L) = RES(L) + CALANDA(p + K) * RES(L - K)
                        End If
                        If Math.Abs(RES(L)) > 1.0E+12 Then
                            RES(L) = 1000000000000.0# * Math.Sign(RES(L))
                            Exit For
                        End If
                    Next K
                End If
            End If
        Next L
        Return RES
    End Function


    ''' <summary>
    ''' One-step ARMA prediction from the observed lags in AUX2: the sum of X(K)*x(L-K), plus the MA
    ''' terms on earlier residuals when bParteAleatoria is set. No constant term is added. AUX1
    ''' receives the predictions (AUX1(1) = CAUDAL0), and the returned residuals are observed minus
    ''' predicted.
    ''' </summary>
    Private Function SIMARMA(ByVal P As Integer, ByVal Q As Integer _
            , ByVal bParteAleatoria As Boolean, ByVal CAUDAL0 As Single _
            , ByVal X() As Single, ByVal AUX2() As Single _
            , ByRef AUX1() As Single) As Single()
        Dim L As Integer, K As Integer, M As Integer, NDAT As Integer, AUX As Single, RR() As Single
        NDAT = UBound(AUX2, 1)
        ReDim AUX1(NDAT), RR(NDAT)

        AUX1(1) = CAUDAL0 : RR(1) = 0

        For L = 2 To NDAT
            If AUX2(L) <> VALOR_NULO Then
                AUX1(L) = 0 : M = 1
                For K = 1 To P
                    If L - K > 0 Then
                        If AUX1(L) <> VALOR_NULO And AUX2(L - K) <> VALOR_NULO _
                            And X(M) <> VALOR_NULO Then _
                            AUX1(L) = AUX1(L) + AUX2(L - K) * X(M)
                    End If
                    M = M + 1
                Next K
                ' Once a prediction exceeds 1e10 the loop stops, and the remaining residuals are
                ' left at 0.
                If Math.Abs(AUX1(L)) > 10000000000.0# Then Exit For
                If bParteAleatoria = True Then
                    For K = 1 To Q
                        If L - K > 0 Then
                            AUX = RR(L - K)
                            If AUX1(L) <> VALOR_NULO And AUX <> VALOR_NULO _
                                And X(M) <> VALOR_NULO Then _
                                AUX1(L) = AUX1(L) + AUX * X(M)
                        End If
                        M = M + 1
                    Next K
                    If Math.Abs(AUX1(L)) > 10000000000.0# Then Exit For
                End If

            End If
            ' A null observation or prediction gives a residual of 0, not null, so later MA terms
            ' treat it as no shock.
            If AUX2(L) = VALOR_NULO Or AUX1(L) = VALOR_NULO Then
                RR(L) = 0
            Else
                RR(L) = AUX2(L) - AUX1(L)
            End If

        Next L
        Return RR
    End Function

    ''' <summary>
    ''' ARMAX simulation. The AR part uses the model's own earlier outputs in AUX1, not the
    ''' observations. The input part uses AUX3 at lags 0..Q, and the noise part uses earlier
    ''' residuals. Parameters are read from X in the order TARMAX packs them. With CALRES, each step
    ''' subtracts a normal draw and records it as the residual. Otherwise the residual is AUX2 minus
    ''' the simulation, and 0 where anything is null.
    ''' </summary>
    Private Function SIMARMAX(ByVal P As Integer, ByVal Q As Integer, ByVal R As Integer _
            , ByVal bParteAleatoria As Boolean, ByVal CAUDAL0 As Single, ByVal CALRES As Boolean, ByVal MEDR As Single _
            , ByVal STDEVR As Single, ByVal X() As Single, ByVal AUX2() As Single _
            , ByVal AUX3() As Single, ByRef AUX1() As Single) As Single()
        Dim L As Integer, K As Integer, M As Integer, NDAT As Integer, AUX As Single, RR() As Single, RUIDO As Single
        NDAT = UBound(AUX2, 1)
        ReDim AUX1(NDAT), RR(NDAT)
        AUX1(1) = CAUDAL0 : RR(1) = 0
        For L = 2 To NDAT
            If AUX3(L) <> VALOR_NULO Then
                AUX1(L) = 0 : M = 1
                ' The AR loop allows lag index 0. AUX1(0) is 0 after ReDim, so it adds nothing.
                For K = 1 To P
                    If L - K >= 0 Then
                        If AUX1(L) <> VALOR_NULO And AUX1(L - K) <> VALOR_NULO _
                            And X(M) <> VALOR_NULO Then _
                            AUX1(L) = AUX1(L) + AUX1(L - K) * X(M)
                    End If
                    M = M + 1
                Next K
                If Math.Abs(AUX1(L)) > 10000000000.0# Then Exit For
                For K = 0 To Q
                    If L - K > 0 Then
                        If AUX1(L) <> VALOR_NULO And AUX3(L - K) <> VALOR_NULO _
                            And X(M) <> VALOR_NULO Then _
                            AUX1(L) = AUX1(L) + AUX3(L - K) * X(M)
                    End If
                    M = M + 1
                Next K
                If bParteAleatoria = True Then
                    For K = 1 To R
                        If L - K > 0 Then
                            AUX = RR(L - K)
                            If AUX1(L) <> VALOR_NULO And AUX <> VALOR_NULO _
                                And X(M) <> VALOR_NULO Then _
                                AUX1(L) = AUX1(L) + AUX * X(M)
                        End If
                        M = M + 1
                    Next K
                End If

            End If
            If CALRES = True Then
                RUIDO = NORMAL(MEDR, STDEVR)
                RR(L) = RUIDO
                AUX1(L) = AUX1(L) - RUIDO
            Else
                If AUX3(L) = VALOR_NULO Or AUX1(L) = VALOR_NULO _
                    Or AUX2(L) = VALOR_NULO Then
                    RR(L) = 0
                Else
                    RR(L) = AUX2(L) - AUX1(L)
                End If
            End If
        Next L
        Return RR
    End Function

    ''' <summary>
    ''' Gauss–Jordan solve of the augmented CALNP system with partial pivoting over rows not yet
    ''' used. XBOR(L) remembers the pivot row of column L, and b(L) is read from that row at the
    ''' end. Returns False when a column has no non-zero pivot.
    ''' </summary>
    Private Function SISTEMA(ByVal CALNP As Integer, ByRef A(,) As Single _
                             , ByRef b() As Single) As Boolean
        Dim L As Integer, K As Integer _
            , YAP() As Boolean, KK As Integer, II As Integer, XBOR() As Integer
        Dim PIVOT As Single, JJ As Integer

        ReDim YAP(CALNP), XBOR(CALNP) : SISTEMA = False
        For L = 1 To CALNP
            PIVOT = 0
            For K = 1 To CALNP
                If YAP(K) = False Then
                    If Math.Abs(A(K, L)) > Math.Abs(PIVOT) Then PIVOT = A(K, L) : KK = K
                End If
            Next K
            If PIVOT = 0 Then Exit Function
            YAP(KK) = True
            XBOR(L) = KK
            For K = 1 To CALNP
                If K <> KK Then
                    For JJ = L + 1 To CALNP + 1
                        A(K, JJ) = A(K, JJ) - A(KK, JJ) * A(K, L) / PIVOT
                    Next JJ
                End If
            Next K
        Next L
        For L = 1 To CALNP
            II = XBOR(L)
            b(L) = A(II, CALNP + 1) / A(II, L)
        Next L
        SISTEMA = True
    End Function


    ''' <summary>
    ''' Gauss–Jordan elimination without pivoting: each row is divided by its diagonal and the
    ''' column is cleared from the other rows. The solution is left in b. Entries equal to
    ''' VALOR_NULO are skipped. A diagonal at or below ZERO stops it silently, leaving b partly
    ''' reduced.
    ''' </summary>
    Private Sub SLE(ByVal M As Integer, ByVal ZERO As Single, ByRef A(,) As Single, ByRef b() As Single)
        Dim L As Integer, K As Integer, PIV As Single, J As Integer
        For K = 1 To M
            PIV = A(K, K)
            If Math.Abs(PIV) <= ZERO Then GoTo Salida

            For L = 1 To M
                If A(K, L) <> VALOR_NULO Then A(K, L) = A(K, L) / PIV
            Next L
            If b(K) <> VALOR_NULO Then b(K) = b(K) / PIV

            For L = 1 To M
                If K <> L And A(L, K) <> VALOR_NULO Then
                    PIV = A(L, K)
                    For J = 1 To M
                        If A(L, J) <> VALOR_NULO And A(K, J) <> VALOR_NULO Then
                            A(L, J) = A(L, J) - PIV * A(K, J)
                        End If
                    Next J
                    If b(L) <> VALOR_NULO And b(K) <> VALOR_NULO Then b(L) = b(L) - PIV * b(K)
                End If
            Next L
        Next K

Salida:
    End Sub

    ''' <summary>
    ''' Smooths with weights 1/4, 1/2, 1/4 and copies both end points. [0,4,0] gives 2 in the
    ''' middle.
    ''' </summary>
    Private Function SUAVE(ByVal AUY1() As Single) As Single()
        Dim M As Integer, NDAT As Integer, AUY() As Single
        NDAT = UBound(AUY1)
        ReDim AUY(NDAT)
        AUY(1) = AUY1(1)
        For M = 2 To NDAT - 1
            AUY(M) = AUY1(M - 1) / 4 + AUY1(M) / 2 + AUY1(M + 1) / 4
        Next M
        AUY(NDAT) = AUY1(NDAT)
        Return AUY
    End Function

    ''' <summary>
    ''' Matrix of lagged cross-products of the raw values, with no mean removed. SUMA(L,K) is the
    ''' sum of x(L+m)*x(K+m) over non-null pairs, scaled by NN/(NN+2-L-K). The diagonal (L = K = 1)
    ''' is unscaled, and (1,2) is scaled by NN/(NN-1). The matrix is symmetric.
    ''' </summary>
    Private Function SUMACROS(ByVal pp As Integer, ByVal UBnd() As Single) As Single(,)
        Dim L As Integer, K As Integer, M As Integer,
            NDAT As Integer, NN As Long, SUMA(,) As Single
        NDAT = UBound(UBnd, 1) : ReDim SUMA(pp + 1, pp + 1)

        For L = 1 To pp + 1
            For K = L To pp + 1
                SUMA(L, K) = 0 : NN = 0
                For M = 0 To NDAT + 1 - (L + K)
                    If UBnd(L + M) <> VALOR_NULO And UBnd(K + M) <> VALOR_NULO Then
                        SUMA(L, K) = SUMA(L, K) + UBnd(L + M) * UBnd(K + M)
                        NN = NN + 1
                    End If
                Next M
                SUMA(L, K) = NN / (NN + 2 - L - K) * SUMA(L, K)
                SUMA(K, L) = SUMA(L, K)
            Next K
        Next L
        Return SUMA
    End Function

    ''' <summary>
    ''' With True, packs PHI then TETA into X starting at 1. With False, unpacks X back into them in
    ''' the same order.
    ''' </summary>
    Private Sub TARMA(ByVal bArma2Comun As Boolean, ByVal p As Integer _
            , ByVal q As Integer, ByRef PHI() As Single, ByVal TETA() As Single, ByRef X() As Single)
        Dim L As Integer, M As Integer
        If bArma2Comun = True Then
            M = 1
            For L = 1 To p : X(M) = PHI(L) : M = M + 1 : Next L
            For L = 1 To q : X(M) = TETA(L) : M = M + 1 : Next L
        Else
            M = 1
            For L = 1 To p : PHI(L) = X(M) : M = M + 1 : Next L
            For L = 1 To q : TETA(L) = X(M) : M = M + 1 : Next L
        End If
    End Sub

    ''' <summary>
    ''' Packs or unpacks X in the order AR(1..p), input weights OMEGA(0..q), noise TETA(1..r).
    ''' SIMARMAX and armaxPaso2's NP offset rely on this order.
    ''' </summary>
    Private Sub TARMAX(ByVal bArma2Comun As Boolean, ByVal p As Integer, ByVal q As Integer _
            , ByVal r As Integer, ByRef PHI() As Single, ByRef OMEGA() As Single, ByVal TETA() As Single _
            , ByRef X() As Single)
        Dim L As Integer, M As Integer
        M = 1
        If bArma2Comun = True Then
            For L = 1 To p
                X(M) = PHI(L) : M = M + 1
            Next L
            For L = 0 To q
                X(M) = OMEGA(L) : M = M + 1
            Next L
            For L = 1 To r
                X(M) = TETA(L) : M = M + 1
            Next L
        Else
            For L = 1 To p
                PHI(L) = X(M) : M = M + 1
            Next L
            For L = 0 To q
                OMEGA(L) = X(M) : M = M + 1
            Next L
            For L = 1 To r
                TETA(L) = X(M) : M = M + 1
            Next L
        End If

    End Sub

    ''' <summary>
    ''' Standardizes to (x - XMED)/XSTD and keeps nulls. It returns a new array, so the input is not
    ''' changed.
    ''' </summary>
    Private Function TIPIFI(ByVal XMED As Single, ByVal XSTD As Single _
                            , ByVal AUX1() As Single) As Single()
        Dim L As Integer, NDAT As Integer, DAT() As Single
        NDAT = UBound(AUX1, 1) : ReDim DAT(NDAT)
        For L = 1 To NDAT
            If AUX1(L) = VALOR_NULO Then
                DAT(L) = VALOR_NULO
            Else
                DAT(L) = (AUX1(L) - XMED) / XSTD
            End If
        Next L
        Return DAT
    End Function

    ''' <summary>
    ''' Inverse of the CALTRAN recursion. It returns, for each step, the convolved input that would
    ''' take the level from DAT2(L-1) to DAT2(L). Negative results are set to 0.
    ''' </summary>
    Private Function VOLAPOR(ByVal DAT2() As Single, ByVal BCOEF As Single _
                             , ByVal ALFA As Single) As Single()
        Dim L As Integer, NDAT As Integer, DAT() As Single
        NDAT = UBound(DAT2, 1) : ReDim DAT(NDAT)
        For L = 1 To NDAT
            If DAT2(L) = VALOR_NULO Or DAT2(L - 1) = VALOR_NULO Then
                DAT(L) = VALOR_NULO
            Else
                DAT(L) = (DAT2(L) - BCOEF * DAT2(L - 1)) * 86.4 / ALFA
                If DAT(L) < 0 Then DAT(L) = 0
            End If
        Next L
        Return DAT
    End Function

    ''' <summary>
    ''' Inverse of the CALTRPZ recursion. The level change times ALFA*SUPACU*1e6, plus the pumping
    ''' DAT3(L), gives the implied convolved input. Negative results are set to 0.
    ''' </summary>
    Private Function VOLPZ(ByVal DAT2() As Single, ByVal DAT3() As Single _
                            , ByVal ALFA As Single, ByVal SUPACU As Single) As Single()
        Dim L As Integer, NDAT As Integer, DAT() As Single
        NDAT = UBound(DAT2, 1) : ReDim DAT(NDAT)
        For L = 1 To NDAT
            If DAT2(L) = VALOR_NULO Or DAT2(L - 1) = VALOR_NULO Then
                DAT(L) = VALOR_NULO
            Else
                DAT(L) = (DAT2(L) - DAT2(L - 1)) * SUPACU * 1000000 * ALFA + DAT3(L)
                If DAT(L) < 0 Then DAT(L) = 0
            End If
        Next L
        Return DAT
    End Function

End Module
