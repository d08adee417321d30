' Sizes and costs a pumped water supply. For a range of pumping flows it prices the year's pumping
' under every selected electricity tariff and keeps the cheapest flow and tariff. For that choice
' it then builds the hydraulic profile, the water-hammer envelope, the electrical checks and the
' cost tables. LlamaCalculos picks and reads the tariff file, runs Calculos and turns the results
' into an RTF list of warnings. Calculos calls calculosConducciones, which fills SING and ACE
' through GELEM and returns the gravity flow from QGRAV, then searches flows with calculaCostes,
' then rebuilds the line at the chosen flow and finishes with HPERDEP, CALFAC and SALIDAS. The
' helpers pass data mostly through module arrays indexed from 1, so each must run after the one
' that sizes and fills the arrays it reads.
Imports System.Math
Imports funGene
Imports funGene.funExtensiones
Imports System.Windows.Forms
Imports funTrasero
Imports System.Drawing

''' <summary>
''' All working data lives in module fields that the routines share. LlamaCalculos sets datosIxsavel,
''' laConexion and tarifasIxsavel before Calculos runs, and two calculations cannot run at once.
''' </summary>
Public Module funCalculos


    ''' <summary>
    ''' Input set for the run; its misResultados(0) receives the final clsResultados, the tank flag
    ''' and the hourly tank arrays.
    ''' </summary>
    Private datosIxsavel As clsDatosIxsavel
    Private tarifasIxsavel As clsTarifas
    Private laConexion As OleDb.OleDbConnection

    ''' <summary>
    ''' Head loss per mesh point: PCARGA stores each stretch's local and friction loss, and LCARMA
    ''' turns these into running totals from the downstream end, set back to zero at reference
    ''' points.
    ''' </summary>
    Private PCE_1() As Single
    ''' <summary>
    ''' Columns from 1 hold one point each along the line: row 0 the nOrden code (codes 38, 39 and
    ''' 30 are tested by the routines here), row 1 L_D, row 2 the position measured from the start
    ''' of the borehole, row 3 the VARCEN column of a code 39 point. GELEM sorts it by row 2 and
    ''' NNUEVOS inserts columns.
    ''' </summary>
    Private SING(,) As Single
    ''' <summary>
    ''' One column per code 39 point: rows 1 to 4 come from aVar (row 1 divided by 100), rows 5 and
    ''' 6 are filled by MINICEN and rows 7 and 8 by SALIDAS.
    ''' </summary>
    Private VARCEN(,) As Single
    ''' <summary>
    ''' Number of mesh points; each ACE column gives two of them (odd index, then even) at the same
    ''' XDIS, and NNUEVOS adds two for each inserted position.
    ''' </summary>
    Private NPUNTOS As Integer
    ''' <summary>
    ''' Mesh index at which GOLARI and LCARES split the line: derived from the highest stretch
    ''' PMAXE, or NPUNTOS when that stretch is the last ACE column.
    ''' </summary>
    Private PMAXCOTA As Integer

    Private bHorFijas As Boolean
    Private XDIS() As Single
    Private LCM() As Single
    ''' <summary>
    ''' Pressure-like value per mesh point from LCARMA, clamped at -10 from below.
    ''' </summary>
    Private PM() As Single
    ''' <summary>
    ''' Built by GELEM, one column per stretch between consecutive SING positions: row 1 length, 2
    ''' nLongE, 3 nDiam, 4 nEspe, 5 elevation at the stretch end, 6 pressure rating, 7 material k, 8
    ''' material k0. The last column has length 0 and copies its neighbour.
    ''' </summary>
    Private ACE(,) As Single
    ''' <summary>
    ''' Pumping hours per month, index 1 to 12: taken from aHoras or from demand divided by the
    ''' hourly flow, then multiplied by the days in the month.
    ''' </summary>
    Private NHOR(12) As Single
    ''' <summary>
    ''' Current trial flow during the search and the chosen flow afterwards; many helpers read it
    ''' directly instead of taking it as a parameter.
    ''' </summary>
    Private QE As Single
    Private DIES As Single
    Private NMAX As Single
    Private PMAXE As Integer

    ''' <summary>
    ''' Ascending list of conductor sections, scanned from index 1 by calcuSecc_CU and calcuSecc_AL;
    ''' the final 10 ^ 6 entry is the top of the scan.
    ''' </summary>
    Private Cable() As Single = {0, 1.5, 2.5, 4, 6, 10, 16, 25, 35, 50, 70, 95, 120, 150, 185, 250, 500, 10 ^ 6}
    ''' <summary>
    ''' Starts as nHg in Calculos; calculosConducciones then lowers it by nPp before GELEM and
    ''' TRACON use it as the starting elevation.
    ''' </summary>
    Private NIVEL0 As Single
    Private PACT As Single
    Private RENT, RENTRA, RENTC As Single
    Private PCAB As Single
    Private INTENC As Single
    Private SECC As Single
    Private SEAC As Single
    Private YCON() As Single
    Private PTR() As Single
    ''' <summary>
    ''' Hours per (tariff IDE, period 0 to 6, month) that HPERDEP counts when the tank is not
    ''' controlled; HORPER reads it as the room each period has.
    ''' </summary>
    Private NHPER(,,) As Integer

    Private PREC As Single
    ''' <summary>
    ''' In SALIDAS this is first the largest daily pumping hours of any month. When nCapaDepo is
    ''' given, it then becomes the tank volume for up to 8 of those hours, which LlamaCalculos
    ''' compares with nCapaDepo.
    ''' </summary>
    Private PORCAP As Single
    Private PCON As Single
    Private VELS As Single
    Private VELMIN As Single
    Private VELMAX As Single
    ''' <summary>
    ''' Largest LSAL row 9 value from point 4 on, set in SALIDAS and checked against the pipe rating
    ''' in LlamaCalculos.
    ''' </summary>
    Private PMAX As Single
    Private PETEN As Single

    Private QMING As Single
    Private bFijarPotencia As Boolean

    ''' <summary>
    ''' Tolerance for the flow comparisons in LlamaCalculos, the stop width in OPTQQ and position
    ''' matching in XTRANS.
    ''' </summary>
    Private Const nTol As Single = 0.00001


    ''' <summary>
    ''' Scales flow times head, e.g. FnAct(10, 50) = 0.00981333333 × 500 ≈ 4.907. Calculos and
    ''' calculaCostes store the result in PACT before calcuRENTyPACT divides it by the efficiency.
    ''' </summary>
    Private Function FnAct(ByVal X As Single, ByVal Y As Single) As Single
        Return 0.00981333333 * X * Y
    End Function


    ''' <summary>
    ''' Gives X·V + Y·V^Z. calcuCARGAyCARMA passes the nAACc, nBBCc and nNNCc coefficients with the
    ''' flow QE and stores the result as DIES. Example: X 0.5, Y 0.02, Z 2, V 10 gives 5 + 2 = 7.
    ''' </summary>
    Public Function FnDies(ByVal X As Single, ByVal Y As Single, ByVal Z As Single, ByVal V As Single) As Single
        Return X * V + Y * V ^ Z
    End Function

    ''' <summary>
    ''' FnHp passes the FnRe value as X, the roughness ACE(7) as Y and the diameter as Z. Below 2000
    ''' the result is 64 / X, from 2000 up to 4000 the middle formula is used, and from 4000 the
    ''' last one.
    ''' </summary>
    Private Function FnFric(ByVal X As Single, ByVal Y As Single, ByVal Z As Single) As Single
        If X < 2000 Then
            Return 64 / X
        ElseIf X >= 2000 And X < 4000 Then
            Return 0.0055 * (1.0# + ((20000.0# * Y / (0.001 * Z) + 1000000.0# / X) ^ 0.3333))
        Else
            Return 0.25 / (Log(Y / (0.0037 * Z) + 5.74 / (X ^ 0.9)) * 0.4342945) ^ 2
        End If
    End Function

    ''' <summary>
    ''' Head loss for flow X through diameter Y over length Z with roughness W. Velocity comes from
    ''' FnVel, then FnRe and FnFric, and the result is FC · V² · Z / (0.01962 · Y). Zero flow
    ''' returns 0 without calling FnFric. PCARGA passes an L_D-based length for local losses and the
    ''' stretch length for friction; OPTQQ sums it over a conduit.
    ''' </summary>
    Private Function FnHp(ByVal X As Single, ByVal Y As Single, ByVal Z As Single, ByVal W As Single) As Single
        Dim V As Single = FnVel(X, Y)

        Dim Re As Single = FnRe(V, Y)
        Dim FC As Single
        If V > 0 Then
            FC = FnFric(Re, W, Y)
            Return FC * V ^ 2 * Z / (0.01962 * Y)
        Else
            Return 0
        End If
    End Function

    ''' <summary>
    ''' Scales velocity times diameter by 1 / 0.0013. Example: V 1.27 and diameter 100 give about
    ''' 97,700, which selects FnFric's last branch.
    ''' </summary>
    Private Function FnRe(ByVal X As Single, ByVal Y As Single) As Single
        Return X * Y / (0.0013)
    End Function

    ''' <summary>
    ''' Abs drops the sign of the flow. Example: X 10 and Y 100 give 10 × 1273.2395 / 10000 ≈ 1.27;
    ''' doubling the diameter quarters the result.
    ''' </summary>
    Private Function FnVel(ByVal X As Single, ByVal Y As Single) As Single
        Return Abs(X) * 1273.2395 / (Y ^ 2)
    End Function

    Private Function FnEne(ByVal X As Single, ByVal Y As Single, ByVal Z As Single) As Single
        Return X * Z / (Y * 3.6)
    End Function

    Private Function FnDi0(ByVal X As Single, ByVal Y As Single, ByVal Z As Single) As Single
        Return (0.03 * X - 0.55 * Y) * Z
    End Function

    Private Function FnDi1(ByVal X As Single, ByVal Y As Single) As Single
        Return 0.2 * X * Y
    End Function

    Private Function FnDi2(ByVal X As Single, ByVal Y As Single) As Single
        Return 0.4 * X * Y
    End Function

    Private Function FnDi3(ByVal X As Single, ByVal Y As Single, ByVal Z As Single) As Single
        Return (0.7 * X - 0.43 * Y) * Z
    End Function

    Private Function FnDi4(ByVal X As Single, ByVal Y As Single, ByVal Z As Single) As Single
        Return (1.0# * X - 0.43 * Y) * Z
    End Function

    ''' <summary>
    ''' For each selected tariff and month, spreads NHOR(month) pumping hours over the periods from
    ''' 6 down to 0, filling each period up to its NHPER hours before moving to the next. Example:
    ''' 100 hours, with 60 available in period 6 and 80 in period 5, gives 60 and 40, and the loop
    ''' stops. Hours left after period 0 are not placed. Column 13 adds up each period's yearly
    ''' total.
    ''' </summary>
    Private Function HORPER() As Single(,,)
        ' Indexed (tariff IDE, period 0 to 6, month 1 to 12 plus 13 for the year), the same shape
        ' HPERDEP gives PERHOR.
        Dim PERHOR(tarifasIxsavel.count(), 6, 13) As Single
        Dim NHORT As Single
        Dim i, j, it As Integer
        Dim oTARI As clsTarifa
        For Each oTARI In tarifasIxsavel.LasTarifas
            it = oTARI.IDE

            ' aTarifas is read at it - 1, while the arrays here are indexed by it itself.
            If datosIxsavel.aTarifas(it - 1) Then

                For j = 1 To 12
                    i = 6
                    NHORT = NHOR(j)
                    ' The 0.001 margin stops the loop once the hours left are only rounding
                    ' residue.
                    While NHORT > 0.001
                        If NHORT - NHPER(it, i, j) > 0 Then
                            PERHOR(it, i, j) = NHPER(it, i, j)
                        Else
                            PERHOR(it, i, j) = NHORT
                        End If
                        NHORT = NHORT - PERHOR(it, i, j)
                        PERHOR(it, i, 13) = PERHOR(it, i, 13) + PERHOR(it, i, j)
                        i = i - 1
                        If i < 0 Then Exit While
                    End While
                Next
            End If
        Next

        Return PERHOR

    End Function

    ''' <summary>
    ''' Walks every hour of the tariff year for each selected tariff and finds its period from the
    ''' tariff's day tables. With bCtrlDepo it simulates the tank hour by hour and returns: in
    ''' PERHOR the pumping hours per period and month, in aCapaDepo the level after each hour, and
    ''' in aEvolPeri the period pumped in (0 for none). Without bCtrlDepo it only counts period
    ''' hours into NHPER and lets HORPER place NHOR. Returns True when the tank of tariff nTariSel
    ''' fell to zero or below.
    ''' </summary>
    Private Function HPERDEP(ByVal A1() As Single, ByVal PDD() As Single, ByVal INIV As Integer, ByVal INII As Integer, ByVal nTariSel As Integer,
                             ByRef PERHOR(,,) As Single, ByRef aCapaDepo(,) As Single, ByRef aEvolPeri(,) As Byte) As Boolean


        Dim BOMB, GASTO As Single
        Dim CAPAC(tarifasIxsavel.count()) As Single

        Dim ContBombeo, DIA, it As Integer
        Dim bHiber As Boolean
        Dim FI, FII As Integer
        Dim PORCBO As Single
        Dim TIPO As Integer
        Dim PERIO As Byte
        Dim DIAY As Integer
        Dim NPERI, NPERITo As Integer
        Dim iMax, NPE As Int32

        Dim aBombIni() As Boolean
        Dim oTarif As clsTarifa

        ' Inflow from one full hour of pumping at QE; a partly pumped hour adds the fraction
        ' PORCBO of it.
        Dim QEH As Single = QE * 3.6

        ReDim aBombIni(tarifasIxsavel.count())

        HPERDEP = False

        iMax = If(DateTime.IsLeapYear(tarifasIxsavel.Año), 366, 365)
        ' PERHOR, NHPER and the two hourly arrays are redimensioned here, so every call starts
        ' from zero. The hourly arrays get one column per hour of the year, 8760 or 8784.
        ReDim PERHOR(tarifasIxsavel.count(), 6, 13)
        ReDim NHPER(tarifasIxsavel.count(), 6, 12)
        NPE = iMax * 24
        ReDim aCapaDepo(tarifasIxsavel.count(), NPE)
        ReDim aEvolPeri(tarifasIxsavel.count(), NPE)

        For Each oTarif In tarifasIxsavel.LasTarifas
            it = oTarif.IDE
            ' Every tariff starts with the same tank level nCapaIni.
            CAPAC(it) = datosIxsavel.nCapaIni
        Next


        For Each oTarif In tarifasIxsavel.LasTarifas
            ' bAux_1 marks tariffs whose tank runs dry; LlamaCalculos lists them in the report.
            oTarif.bAux_1 = False
        Next

        ContBombeo = 0
        NPERITo = 0
        For NPERI = 1 To 12

            DIAY = DateTime.DaysInMonth(tarifasIxsavel.Año, NPERI)

            For DIA = 1 To DIAY

                ContBombeo = ContBombeo + 1
                ' bHiber is true from day INIV up to, but not including, day INII, counted as day
                ' of the year; it picks the second (or fourth) day table of two- and three-period
                ' tariffs.
                bHiber = (INIV <= ContBombeo) And (ContBombeo < INII)
                For NPE = 1 To 24
                    NPERITo = NPERITo + 1

                    For Each oTarif In tarifasIxsavel.LasTarifas
                        it = oTarif.IDE
                        If datosIxsavel.aTarifas(it - 1) Then

                            ' TIPO is 1, 2, 3 or 4 for tariffs of 1, 2, 3 or 6 periods and, with
                            ' PERIO, indexes the NARR and NPAR levels. Case 3 chooses among up to
                            ' four day tables depending on bFestivos and bEstacion. Case 6 uses
                            ' table 4 on DiasFestivos days and the month's aTempo otherwise. Any
                            ' other numPer keeps the previous PERIO and TIPO.
                            Select Case oTarif.numPer
                                Case 1
                                    PERIO = 1
                                    TIPO = 1
                                Case 2
                                    FII = If(bHiber, 2, 1)
                                    PERIO = oTarif.aPer(FII, NPE)
                                    TIPO = 2
                                Case 3
                                    If oTarif.bFestivos And oTarif.bEstacion Then
                                        If oTarif.TuDeQuienEres.DiasFestivos(ContBombeo) Then
                                            FI = If(bHiber, 4, 3)
                                        Else
                                            FI = If(bHiber, 2, 1)
                                        End If
                                    ElseIf oTarif.bFestivos Then
                                        FI = If(oTarif.TuDeQuienEres.DiasFestivos(ContBombeo), 2, 1)
                                    ElseIf oTarif.bEstacion Then
                                        FI = If(bHiber, 2, 1)
                                    Else
                                        FI = 1
                                    End If
                                    PERIO = oTarif.aPer(FI, NPE)
                                    TIPO = 3
                                Case 6
                                    If oTarif.TuDeQuienEres.DiasFestivos(ContBombeo) Then
                                        FII = 4
                                    Else
                                        FII = oTarif.aTempo(NPERI)
                                    End If

                                    PERIO = oTarif.aPer(FII, NPE)
                                    TIPO = 4
                            End Select


                            If datosIxsavel.bCtrlDepo Then

                                PORCBO = 0

                                ' Pumping starts when the level is below NARR for this type and
                                ' period. It goes on while the level stays below NPAR, but only if
                                ' the previous hour pumped at full rate. Example: NPAR 500, level
                                ' 480, QEH 36 gives PORCBO = 20 / 36 ≈ 0.56 of the hour; at level
                                ' 380 the fraction is capped at 1.
                                If (CAPAC(it) < datosIxsavel.NARR(TIPO, PERIO)) Or ((CAPAC(it) < datosIxsavel.NPAR(TIPO, PERIO)) And aBombIni(it)) Then

                                    PORCBO = (datosIxsavel.NPAR(TIPO, PERIO) - CAPAC(it)) / QEH
                                    If PORCBO > 1 Then PORCBO = 1
                                    PERHOR(it, PERIO, NPERI) = PERHOR(it, PERIO, NPERI) + PORCBO

                                End If 'Control de depósito

                                GASTO = QEH * PORCBO

                                ' The hourly draw is the month's demand A1 times that hour's
                                ' percentage PD; e.g. A1 720 and PD 5 give 36.
                                BOMB = ((A1(NPERI) * PDD(NPE)) / 100)
                                CAPAC(it) = CAPAC(it) + (GASTO - BOMB)
                                ' A dry tank is clamped to zero and marks the tariff in bAux_1; it
                                ' also sets the result when this is the tariff being checked.
                                If CAPAC(it) <= 0 Then
                                    CAPAC(it) = 0
                                    If it = nTariSel Then HPERDEP = True
                                    oTarif.bAux_1 = True


                                End If

                                aCapaDepo(it, NPERITo) = CAPAC(it)
                                aEvolPeri(it, NPERITo) = If(PORCBO > 0, PERIO, 0)

                                ' Only a full-hour pump lets pumping continue up to NPAR in the
                                ' next hour. A partial hour has already brought the level to NPAR
                                ' before the draw.
                                aBombIni(it) = If(PORCBO = 1, True, False)

                            Else
                                ' Without tank control every hour is just counted in its period
                                ' and month, for HORPER to fill later.
                                NHPER(it, PERIO, NPERI) = NHPER(it, PERIO, NPERI) + 1

                            End If

                        End If
                    Next

                Next

            Next

        Next


        ' Column 13 receives the sum of months 1 to 12, for PERHOR first indices 1 to 4 and
        ' periods 1 to 6.
        If datosIxsavel.bCtrlDepo Then

            For TIPO = 1 To 4
                For PERIO = 1 To 6
                    For NPERI = 1 To 12
                        PERHOR(TIPO, PERIO, 13) = PERHOR(TIPO, PERIO, 13) + PERHOR(TIPO, PERIO, NPERI)
                    Next
                Next
            Next

        Else
            ' HORPER places NHOR into the period hours counted above.
            PERHOR = HORPER()
        End If


    End Function


    ''' <summary>
    ''' Counts, for every tariff, how many hours of each month fall in each period. It uses calendar
    ''' days from January 1 and the same day-table rules as HPERDEP. Days from primerDiaVerano up to
    ''' primerDiaInvierno select the second or fourth table. Single-period tariffs add 24 hours a
    ''' day to period 1. It does not read aTarifas, so unselected tariffs are counted too.
    ''' </summary>
    Private Sub _HPERIO()

        Dim NPE, DIA, DIPRIVE As Integer
        Dim PERIO As Integer
        Dim FIV, FI, DIPRISE As Integer

        Dim primerDia, ultiDia, primerDiaVe, primerDiaInv As Date
        Dim qNPEs As Integer
        Dim bAyB As Boolean
        Dim nTarI As Integer

        Dim oTarif As clsTarifa

        FIV = If(DateTime.IsLeapYear(tarifasIxsavel.Año), 366, 365)

        primerDiaVe = funTrasero.primerDiaVerano(tarifasIxsavel.Año)
        primerDiaInv = funTrasero.primerDiaInvierno(tarifasIxsavel.Año)

        DIPRIVE = primerDiaVe.DayOfYear
        DIPRISE = primerDiaInv.DayOfYear

        primerDia = New Date(tarifasIxsavel.Año, 1, 1)

        ReDim NHPER(tarifasIxsavel.count(), 6, 12)
        For DIA = 1 To FIV
            ultiDia = primerDia.AddDays(DIA - 1)
            qNPEs = ultiDia.Month
            bAyB = (DIPRIVE <= DIA) And (DIA < DIPRISE)


            For Each oTarif In tarifasIxsavel.LasTarifas()
                nTarI = oTarif.IDE
                Select Case oTarif.numPer
                    Case 1
                        NHPER(nTarI, 1, qNPEs) = NHPER(nTarI, 1, qNPEs) + 24
                    Case 2
                        FI = If(bAyB, 2, 1)
                        For NPE = 1 To 24
                            PERIO = oTarif.aPer(FI, NPE)
                            NHPER(nTarI, PERIO, qNPEs) = NHPER(nTarI, PERIO, qNPEs) + 1
                        Next
                    Case 3
                        If (oTarif.bFestivos) And (oTarif.bEstacion) Then
                            If oTarif.TuDeQuienEres.DiasFestivos(DIA) Then
                                FI = If(bAyB, 4, 3)
                            Else
                                FI = If(bAyB, 2, 1)
                            End If
                        ElseIf (oTarif.bFestivos) Then
                            FI = If(oTarif.TuDeQuienEres.DiasFestivos(DIA), 2, 1)
                        ElseIf (oTarif.bEstacion) Then
                            FI = If(bAyB, 2, 1)
                        Else
                            FI = 1
                        End If

                        For NPE = 1 To 24
                            PERIO = oTarif.aPer(FI, NPE)
                            NHPER(nTarI, PERIO, qNPEs) = NHPER(nTarI, PERIO, qNPEs) + 1
                        Next

                    Case 6
                        If oTarif.TuDeQuienEres.DiasFestivos(DIA) Then
                            FI = 4
                        Else
                            FI = oTarif.aTempo(qNPEs)
                        End If
                        For NPE = 1 To 24
                            PERIO = oTarif.aPer(FI, NPE)
                            NHPER(nTarI, PERIO, qNPEs) = NHPER(nTarI, PERIO, qNPEs) + 1
                        Next
                End Select

            Next


        Next

    End Sub

    ''' <summary>
    ''' Entry point. Validates the flow limits, picks and reads the tariff file, and runs Calculos.
    ''' Unless called with bDesdeGrafi, it then writes an RTF warning list into texto, which stays
    ''' empty when there is nothing to warn about. XTOF and LSAL return the profile arrays. Returns
    ''' True only when Calculos and the report both finish; every path, including errors, restores
    ''' the cursor at label Fi.
    ''' </summary>
    Friend Function LlamaCalculos(ByRef esosDatos As clsDatosIxsavel, ByVal miConex As OleDb.OleDbConnection, ByVal oLasTarifas As clsTarifas,
                            ByRef texto As String, ByRef XTOF() As Single, ByRef LSAL(,) As Single,
                   ByVal bDesdeGrafi As Boolean, ByVal _FijarPotencia As Boolean) As Boolean

        Dim miTarifas As clsTarifas
        Dim tiene As Boolean

        Dim tRes As String = ""
        Dim it As Integer
        Dim PRediadas As Single
        Dim oTarif As clsTarifa
        Dim oCursor As System.Windows.Forms.Cursor = System.Windows.Forms.Cursor.Current

        LlamaCalculos = False

        ' Reset first so that early exits return empty profile arrays.
        ReDim XTOF(0)
        ReDim LSAL(0, 0)

        bFijarPotencia = _FijarPotencia

        datosIxsavel = esosDatos
        laConexion = miConex

        If esosDatos.nQmax.ToNumber < esosDatos.nQmin.ToNumber Then

            MessageBox.Show(APLI_IXSAVEL_AVISO4, APLI_GENE_AVISO36, MessageBoxButtons.OK, MessageBoxIcon.Error)
            GoTo Fi
        End If

        miTarifas = New clsTarifas

        ' With bConTarisPropis the run's own tariff file is used. If its name is empty or the file
        ' is not found, the user is asked to choose one, and cancelling ends the run. Otherwise
        ' the shared oLasTarifas are used.
        If esosDatos.bConTarisPropis Then
            If (esosDatos.Tarifas.Archivo.NombreCompleto = "") OrElse (buscaDir(esosDatos.Tarifas.Archivo.NombreCompleto, FileAttribute.Normal) = "") Then

                Dim arcSele As ArrayList = New ArrayList()
                arcSele = buscaArchivo(True, APLI_GENE_ITEM_ABRIR & " " & APLI_IXSAVEL_TARIFA & "...",
                                               oLasTarifas.Archivo.PathArchivo(), "", APLI_IXSAVEL_TARI_EXT, APLI_IXSAVEL_FILTROTARIFA, 0, False)
                miTarifas.Archivo = arcSele.Item(0)

                If miTarifas.Archivo.NombreCompleto = "" Then
                    GoTo Fi
                End If
            Else
                miTarifas = esosDatos.Tarifas
            End If

        Else
            miTarifas = oLasTarifas
        End If

        ' A file that cannot be read ends the run with False.
        If Not miTarifas.ficheroLee(miTarifas.Archivo) Then GoTo Fi

        ' Keeps a copy of the tariffs just read in the input set. aTarifas is then resized to one
        ' flag per tariff, keeping the flags it already has.
        If esosDatos.bConTarisPropis Then esosDatos.Tarifas = miTarifas.clonaClase()
        ReDim Preserve esosDatos.aTarifas(miTarifas.count - 1)
        System.Windows.Forms.Cursor.Current = Cursors.WaitCursor

        Try
            tarifasIxsavel = miTarifas

            ' A False from Calculos is turned into an error so that the Catch below shows the
            ' generic failure message; in several of its exits Calculos has already shown its own
            ' message.
            If Not Calculos(XTOF, LSAL) Then
                Err.Raise(666)
            End If

            If bDesdeGrafi = False Then

                tiene = False
                texto = ""

                ' RTF header with a monospaced font and a colour table. Each warning is appended
                ' below as a bold paragraph, and the closing brace is added at the end.
                tRes = "{\rtf1\ansi\ansicpg1252\deff0\deflang3082{\fonttbl{\f0\fnil\fcharset0 Courier New;}{\f1\froman\fcharset2 Symbol;}{\f2\fswiss MS Sans Serif;}}{\colortbl ;\red192\green0\blue0;\red0\green128\blue0;\red255\green0\blue0;\red0\green0\blue255;}"

                tRes = tRes & "\uc1\pard\f0\fs20\cf0\ql \par"

                ' PORCAP here holds the tank volume SALIDAS derived from up to 8 pumping hours at
                ' flow QE.
                If Not (datosIxsavel.nCapaDepo = "") And (PORCAP > datosIxsavel.nCapaDepo.ToNumber) Then
                    tiene = True
                    tRes = tRes & "{\pard\ql\b  - Depósito de " & datosIxsavel.nCapaDepo & " m³ insuficiente: Mínimo recomendado " & Int(PORCAP).ToString & " m³ para llenarlo en 8 horas con un caudal de " & QE.ToString & " l/s.}\par "

                End If
                If datosIxsavel.bCtrlDepo Then
                    Dim NHO, CR1, HPO1, HPO2, CRIAGU, MINIDE, H As Single


                    NHO = 0
                    CRIAGU = 0
                    HPO2 = -500
                    MINIDE = 10000
                    CR1 = 0
                    H = 0


                    ' CR1 is the largest monthly demand; the hourly profile below is applied to
                    ' it.
                    For DIA = 1 To 12

                        CR1 = fMax(CSng(datosIxsavel.aDemandas(DIA).ToNumber), CR1)
                    Next


                    For NPERI = 1 To 24

                        NHO = CSng(datosIxsavel.aDemanHoras(NPERI).ToNumber) * CR1 / 100
                        CRIAGU = datosIxsavel.nQmin.ToNumber * 3.6

                        ' Running balance: each hour adds the inflow at nQmin times 3.6 and
                        ' removes that hour's share of CR1. HPO2 tracks the highest balance and
                        ' MINIDE the lowest. Example: nQmin 10 adds 36 per hour; a 5 % hour of CR1
                        ' 1000 removes 50, so the balance falls by 14.
                        HPO1 = CRIAGU - NHO + H
                        HPO2 = fMax(HPO1, HPO2)
                        MINIDE = fMin(HPO1, MINIDE)

                        H = HPO1
                    Next


                    ' If the balance went negative, the day is replayed starting from -MINIDE so
                    ' that it never drops below zero. HPO2 is then the storage needed, which is
                    ' compared with nCapaDepo below.
                    If MINIDE < 0 Then
                        H = -1 * MINIDE
                        MINIDE = 10000

                        For NPERI = 1 To 24
                            NHO = CSng(datosIxsavel.aDemanHoras(NPERI).ToNumber) * CR1 / 100
                            CRIAGU = datosIxsavel.nQmin.ToNumber * 3.6
                            HPO1 = CRIAGU - NHO + H
                            HPO2 = fMax(HPO1, HPO2)
                            MINIDE = fMin(HPO1, MINIDE)
                            H = HPO1
                        Next
                    End If


                    If datosIxsavel.nCapaDepo.ToNumber < HPO2 Then
                        tiene = True
                        tRes = tRes & "{\pard\ql\b  - Depósito de " & datosIxsavel.nCapaDepo & " m³ insuficiente para cubrir la demanda máxima diaria con el caudal mínimo establecido de " & datosIxsavel.nQmin & " l/s.}\par "

                    End If
                End If

                ' bPocoDepo comes from HPERDEP for the chosen tariff. The tariffs listed are those
                ' whose bAux_1 was set by that last HPERDEP call.
                If datosIxsavel.misResultados(0).bPocoDepo Then
                    tiene = True
                    tRes = tRes & "{\pard\ql\b  - Depósito insuficiente (" & datosIxsavel.nCapaDepo & " m³) para cubrir la demanda con el régimen de bombeo obtenido.}\par "
                    tRes = tRes & "{\pard\ql\b Con las tarifas:}\par "
                    For Each oTarif In tarifasIxsavel.LasTarifas()
                        it = oTarif.IDE
                        If datosIxsavel.aTarifas(it - 1) And oTarif.bAux_1 Then tRes = tRes & "{\pard\ql\b " & "-".PadLeft(10) & " " & oTarif.Nombre & "}\par "
                    Next
                End If

                If datosIxsavel.nQmin.ToNumber > QE + nTol Then
                    tiene = True
                    tRes = tRes & "{\pard\ql\b  - Caudal " & QE.ToString & " l/s insuficiente para cubrir la demanda. El mínimo es " & datosIxsavel.nQmin & " l/s.}\par "

                End If

                ' QMING is the smallest flow the gravity conduits carry, as returned by QGRAV.
                If datosIxsavel.nQmin.ToNumber > QMING + nTol Then
                    tiene = True
                    tRes = tRes & "{\pard\ql\b  - Las conducciones por gravedad (" & QMING.ToString & " l/s) no permiten cubrir la demanda " & datosIxsavel.nQmin & " l/s.}\par "

                End If

                If VELS > 3 Or VELMAX > 3 Then
                    tiene = True
                    tRes = tRes & "{\pard\ql\b  - Velocidad excesiva en las conducciones. Superior a 3 m/s.}\par "
                End If

                ' And binds tighter than Or. A low VELS warns on its own, while VELMIN warns only
                ' when it was set (not -1) and is below 0.5.
                If VELS < 0.5 Or (VELMIN <> -1) And (VELMIN < 0.5) Then
                    tiene = True
                    tRes = tRes & "{\pard\ql\b  - Velocidad baja. Inferior a 0.5 m/s. Posibilidad de decantación.}\par "
                End If

                If datosIxsavel.misTramos.Count > 0 Then
                    If datosIxsavel.misTramos(0).sTipo <> "" Then
                        If datosIxsavel.misTramos(0).sPres <> "" Then
                            ' The pipe rating is the first number found in the first section's
                            ' sPres; it is multiplied by 10 before being compared with PMAX.
                            PRediadas = QuitaCharHastaPrimerNumero(datosIxsavel.misTramos(0).sPres).ToNumber
                            If PMAX > PRediadas * 10 Then
                                tiene = True

                                tRes = tRes & "{\pard\ql\b  - Golpe de ariete superior a la presión de trabajo de la tubería: " & PMAX & " > " & Trim((PRediadas * 10)) & " (m.)}\par "
                            End If
                        End If
                    End If
                End If


                ' PCON is either the given contracted power or PACT itself, so this warns only
                ' when a contracted power was given and it is lower than PACT.
                If Val(PACT) > Val(PCON) Then
                    tiene = True
                    tRes = tRes & "{\pard\ql\b  - La potencia contratada es menor que la de la instalación " & PACT & " kW > " & PCON & " kW.}\par "
                End If

                ' -1 in SECC or SEAC means calcuRENTyPACT did not compute that section.
                If Not (datosIxsavel.nSeccCu = "") And Not (SECC = -1) And (datosIxsavel.nSeccCu.ToNumber < SECC) Then
                    tiene = True
                    tRes = tRes & "{\pard\ql\b  - Sección del conductor de Cu pequeña: " & datosIxsavel.nSeccCu & " (mm²) < " & SECC & " (mm².)}\par "
                End If

                If Not (datosIxsavel.nSeccAl = "") And Not (SEAC = -1) And (datosIxsavel.nSeccAl.ToNumber < SEAC) Then
                    tiene = True
                    tRes = tRes & "{\pard\ql\b  - Sección del conductor de Al pequeña: " & datosIxsavel.nSeccAl & " (mm²) < " & SEAC & " (mm².)}\par "
                End If

                If Not (datosIxsavel.nTen = "") And Not (PETEN = -1) Then
                    ' The drop is taken as a percentage of nTen: PETEN 12 on 400 is exactly 3 and
                    ' does not warn, while 14 gives 3.5.
                    If (PETEN * 100) / datosIxsavel.nTen.ToNumber > 3 Then
                        tiene = True
                        tRes = tRes & "{\pard\ql\b  - Caída de tensión superior al 3%: " & Str(Int((PETEN * 100) / datosIxsavel.nTen.ToNumber * 100) / 100) & " (%.)}\par "
                    End If
                End If


                If datosIxsavel.nCos_1.ToNumber < 0.95F Then
                    tiene = True
                    tRes = tRes & "{\pard\ql\b  - Cos " & Chr(248) & " total de la instalación pequeño. Existe recargo por reactiva.}\par "
                End If

                tRes = tRes & "}"

                ' texto is filled only when at least one warning was added.
                If tiene Then
                    texto = tRes
                End If

            End If

            LlamaCalculos = True


        Catch ex As Exception
            MessageBox.Show(APLI_IXSAVEL_AVISO6, APLI_GENE_AVISO36, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try

Fi:

        ' Reached from every exit path, so the wait cursor set above is undone after errors too.
        System.Windows.Forms.Cursor.Current = oCursor

    End Function





    ''' <summary>
    ''' Loads the materials table and turns the borehole and each pipe section of esosDatos into
    ''' columns of ACEN. It turns the singular points into SING and VARCEN, then lets GELEM build
    ''' ACE and QGRAV find the gravity flow, which it returns. Returns -1 when the table is missing
    ''' or empty (after a message) or when any step throws. It reads laConexion and lowers NIVEL0 by
    ''' nPp.
    ''' </summary>
    Public Function calculosConducciones(ByVal esosDatos As clsDatosIxsavel) As Single

        Dim qSingu, tot, nn, k, j As Integer

        Dim ACEN(,) As Single

        Dim oTr As funDeclara.CaracterTramo
        Dim oSi As funDeclara.EleSingular

        tot = esosDatos.misTramos.Count
        qSingu = esosDatos.misSingus.Count

        Dim loSac As System.Data.DataTable = SacaTabla(laConexion, ("SELECT codigo, k, k0 FROM [Materiales];"))
        If loSac Is Nothing OrElse loSac.Rows.Count = 0 Then

            MessageBox.Show(APLI_IXSAVEL_AVISO3, APLI_GENE_AVISO36, MessageBoxButtons.OK, MessageBoxIcon.Error)
            Return -1
        End If

        Dim filtro As String
        Dim milsita() As System.Data.DataRow

        Try

            ' Column 1 is the borehole, with length nPp and elevation NIVEL0; the columns after it
            ' are the sections in misTramos order. Rows hold nLong, nLongE, nDiam, nEspe, nCota,
            ' the number from sPres, and the material k and k0.
            ReDim ACEN(8, tot + 1)

            ACEN(1, 1) = esosDatos.nPp.ToNumber
            ACEN(2, 1) = 0
            ACEN(3, 1) = esosDatos.elSondeo.nDiam
            ACEN(4, 1) = esosDatos.elSondeo.nEspe
            ACEN(5, 1) = NIVEL0
            ACEN(6, 1) = QuitaCharHastaPrimerNumero(esosDatos.elSondeo.sPres).ToNumber

            ' Quotes in the material code are doubled so that DataTable.Select reads it as one
            ' literal. An unknown code falls back to 0.0001 and 0.5.
            filtro = "codigo = '" & Replace(esosDatos.elSondeo.sTipo, "'", "''") & "'"
            milsita = loSac.Select(filtro)

            ACEN(7, 1) = If(milsita.Count > 0, milsita(0).Item(1), 0.0001)
            ACEN(8, 1) = If(milsita.Count > 0, milsita(0).Item(2), 0.5)

            ' From here on NIVEL0 refers to the bottom of the borehole, which GELEM uses for the
            ' first slope.
            NIVEL0 = NIVEL0 - CSng(esosDatos.nPp.ToNumber)

            nn = 1
            For Each oTr In esosDatos.misTramos

                nn = nn + 1
                ACEN(1, nn) = oTr.nLong
                ACEN(2, nn) = oTr.nLongE
                ACEN(3, nn) = oTr.nDiam
                ACEN(4, nn) = oTr.nEspe
                ACEN(5, nn) = oTr.nCota
                ACEN(6, nn) = QuitaCharHastaPrimerNumero(oTr.sPres).ToNumber

                filtro = "codigo = '" & Replace(oTr.sTipo, "'", "''") & "'"
                milsita = loSac.Select(filtro)

                ACEN(7, nn) = If(milsita.Count > 0, milsita(0).Item(1), 0.0001)
                ACEN(8, nn) = If(milsita.Count > 0, milsita(0).Item(2), 0.5)
            Next

            ReDim SING(3, qSingu)
            ReDim VARCEN(8, qSingu)

            nn = 0
            j = 0

            For Each oSi In esosDatos.misSingus
                nn = nn + 1
                SING(0, nn) = oSi.nOrden
                SING(1, nn) = oSi.L_D
                ' Positions are shifted by the borehole length so they share GELEM's distance
                ' origin.
                SING(2, nn) = oSi.nPos + ACEN(1, 1)
                ' Only code 39 points get a VARCEN column; SING row 3 keeps its index so that
                ' MINICEN and SALIDAS can find it.
                If oSi.nOrden = 39 Then
                    j = j + 1
                    SING(3, nn) = j

                    For k = 1 To oSi.aVar.GetUpperBound(0)

                        VARCEN(1, j) = oSi.aVar(1) / 100
                        VARCEN(2, j) = oSi.aVar(2)
                        VARCEN(3, j) = oSi.aVar(3)
                        VARCEN(4, j) = oSi.aVar(4)
                        VARCEN(5, j) = 0
                        VARCEN(6, j) = 0
                        VARCEN(7, j) = 0
                        VARCEN(8, j) = 0
                    Next

                End If


            Next

            ' Trims VARCEN to the number of code 39 points.
            ReDim Preserve VARCEN(8, j)

            ReDim ACE(0, 0)

            GELEM(ACEN)
            calculosConducciones = QGRAV()

        Catch ex As Exception
            calculosConducciones = -1
        End Try

    End Function


    ''' <summary>
    ''' Runs the whole calculation. It first narrows in on the cheapest flow: calculaCostes prices
    ''' KK + 1 equally spaced flows between CRIAGU and CRI2, the range shrinks to one step either
    ''' side of the best, and this repeats until the step is at most PREC. It then rebuilds the
    ''' hydraulic line at that flow and computes water hammer, pressures and tank behaviour for the
    ''' chosen tariff. Finally it prices the tariff with CALFAC and hands everything to SALIDAS.
    ''' Returns False when inputs are inconsistent or no tariff fits.
    ''' </summary>
    Private Function Calculos(ByRef XTOF() As Single, ByRef LSAL(,) As Single) As Boolean

        Dim cosPoten As Single = datosIxsavel.nCos_1.ToNumber
        Dim A1(12) As Single
        Dim QMIN, QMAX As Single
        Dim CAPAC(,) As Single
        Dim LCAPAC(,) As Byte
        Dim Bseguimos, DevBool As Boolean
        Dim CLT, TC, MINI1, D9, PDA1, CAR, CARMA, PFAC, PREAC As Single
        Dim COTGOL() As Single
        Dim NPER_tn, npe, NPE2, DIA, INIV, INII As Integer
        Dim oTARI, TarSel As clsTarifa
        Dim CE(), XDGA(), LGA(), SPGA(), Q_C1() As Single
        Dim NANOS2, NCE, ib, DIAYEAR, NTOF, NTOCO As Integer
        Dim NPPS() As Single
        Dim PD(24) As Single
        Dim KK As Integer
        Dim PERHOR(,,) As Single
        Dim PGOLX(,), PGOLY(,) As Single
        Dim CRIAGU, HORA, CRIAGUMIN, CRI2 As Single
        Dim ERRMSG As String
        Dim NH, NH1, cBomb As Integer
        Dim qPP2, nCero, ke, iNTOF As Integer

        INIV = funTrasero.primerDiaVerano(tarifasIxsavel.Año).DayOfYear
        INII = funTrasero.primerDiaInvierno(tarifasIxsavel.Año).DayOfYear
        NANOS2 = tarifasIxsavel.Año
        ib = If(DateTime.IsLeapYear(NANOS2), 366, 365)
        Calculos = False

        KK = 10
        ' KK = 10 gives 11 trial flows per pass; PREC is the step width at which the search stops.
        PREC = 0.01

        PDA1 = 0
        For DIA = 1 To 12
            A1(DIA) = datosIxsavel.aDemandas(DIA).ToNumber
            PDA1 = fMax(PDA1, A1(DIA))
        Next

        For DIA = 1 To 24
            PD(DIA) = datosIxsavel.aDemanHoras(DIA).ToNumber
        Next

        QMIN = datosIxsavel.nQmin.ToNumber
        ' A missing nQmin defaults to the largest monthly demand over 86.4, so 864 gives 10; a
        ' missing nQmax defaults to 200.
        If QMIN = 0 Then QMIN = PDA1 / 86.4

        QMAX = datosIxsavel.nQmax.ToNumber
        If QMAX = 0 Then QMAX = 200

        NIVEL0 = datosIxsavel.nHg.ToNumber

        bHorFijas = False

        ' A given nCaudal fixes the flow, so both ends of the range equal it and only one pass
        ' runs. bHorFijas then tells whether monthly hours aHoras were also given; if so, A1 is
        ' rebuilt from those hours times the flow times 3.6.
        If datosIxsavel.nCaudal <> "" Then
            CRIAGU = datosIxsavel.nCaudal.ToNumber
            CRI2 = CRIAGU
            For NPER_tn = 1 To 12
                If datosIxsavel.aHoras(NPER_tn) <> "" Then
                    bHorFijas = True
                    Exit For
                End If
            Next
        Else
            CRIAGU = QMIN
            CRI2 = QMAX
        End If

        If bHorFijas Then
            For NPER_tn = 1 To 12
                A1(NPER_tn) = datosIxsavel.aHoras(NPER_tn).ToNumber * CRIAGU * 3.6
            Next
        End If

        ReDim PERHOR(0, 0, 0), CAPAC(0, 0), LCAPAC(0, 0)


        ' Also builds ACE and SING, which everything below reads.
        QMING = calculosConducciones(datosIxsavel)

        If QMING = -1 Then Exit Function

        NPUNTOS = ACE.GetUpperBound(1) * 2

        MAXELEV()

        ' When the highest stretch is the last ACE column the whole mesh is used; otherwise the
        ' split is at mesh index (PMAXE + 1) * 2, e.g. PMAXE 3 gives 8.
        If PMAXE = ACE.GetUpperBound(1) Then
            PMAXCOTA = NPUNTOS
        Else
            PMAXCOTA = (PMAXE + 1) * 2
        End If

        ReDim YCON(NPUNTOS)
        ReDim PTR(NPUNTOS)
        TRACON()

        Dim YD(6, 13) As Single
        Dim YD1(6, 13) As Single
        Dim YD2(6, 13) As Single

        ERRMSG = ""
        CRIAGUMIN = 0
        NH1 = 0

        Bseguimos = True

        While Bseguimos

            ' HORA is the step between trial flows; a range of 5 to 25 gives 2.
            HORA = (CRI2 - CRIAGU) / KK
            MINI1 = Single.MaxValue

            npe = 1
            While npe <= KK + 1
                QE = CRIAGU + HORA * (npe - 1)

                For NPE2 = 1 To 12
                    If bHorFijas Then
                        NHOR(NPE2) = datosIxsavel.aHoras(NPE2).ToNumber
                    Else
                        ' Hours of pumping per day needed to meet the month's demand at this flow,
                        ' turned into hours per month below. Example: A1 720 at QE 10 is 720 / 36
                        ' = 20 hours a day, or 620 in January.
                        NHOR(NPE2) = A1(NPE2) / (QE * 3.6)
                    End If

                    ' para coger bien cuando año bisiesto
                    DIAYEAR = DateTime.DaysInMonth(NANOS2, NPE2)
                    NHOR(NPE2) = NHOR(NPE2) * DIAYEAR
                Next

                ' Returns the 1-based index of the cheapest fitting tariff (0 for none) and its
                ' yearly cost in D9; the tank arrays are overwritten on each call.
                NH = calculaCostes(A1, PD, INIV, INII, PERHOR, YD, YD1, YD2, D9, CAPAC, LCAPAC,
                                   PFAC, ERRMSG)

                If ERRMSG <> "" Then
                    MessageBox.Show(ERRMSG, "Error en datos de entrada", MessageBoxButtons.OK, MessageBoxIcon.Information)
                    Exit Function
                End If

                ' D9 stays Single.MaxValue when no tariff fits, so such a flow is never kept.
                If D9 < MINI1 Then

                    MINI1 = D9
                    CRIAGUMIN = QE
                    NH1 = NH
                End If

                npe = npe + 1
                ' With a fixed nCaudal, npe = 12 exceeds KK + 1 and ends the loop after one flow.
                If datosIxsavel.nCaudal <> "" Then npe = 12

            End While


            ' CRIAGUMIN stays 0 when no flow in the pass produced a fitting tariff.
            If CRIAGUMIN = 0 Then
                MessageBox.Show("Las tarifas seleccionadas son incompatibles" & vbNewLine &
                                       "con la potencia contratada (rango de caudales)", "Incompatibilidad de datos",
                                       MessageBoxButtons.OK, MessageBoxIcon.Information)
                Exit Function
            End If

            ' True is -1 in numeric expressions, so -X * (condition) yields X when the condition
            ' holds and 0 otherwise. The new lower end is the best flow when it already was the
            ' lower end, else one step below it; the upper end works likewise. Example: range 5 to
            ' 25, step 2, best 11 gives 9 to 13 and a next step of 0.4; best 5 gives 5 to 7. A
            ' lower end that is not positive falls back to QMIN.
            CRIAGU = -CRIAGUMIN * (CRIAGU = CRIAGUMIN) - (CRIAGUMIN - HORA) * (CRIAGUMIN > CRIAGU)
            CRI2 = -CRIAGUMIN * (CRI2 = CRIAGUMIN) - (CRIAGUMIN + HORA) * (CRIAGUMIN < CRI2)
            CRIAGU = If(CRIAGU > 0, CRIAGU, QMIN)
            Bseguimos = (HORA > PREC)

            If datosIxsavel.nCaudal <> "" Then Bseguimos = False
        End While

        QE = CRIAGUMIN

        If NH1 = 0 Then
            MessageBox.Show("Las tarifas seleccionadas son incompatibles" & vbNewLine &
                                   "con la potencia contratada (rango de caudales)", "Incompatibilidad de datos",
                                   MessageBoxButtons.OK, MessageBoxIcon.Information)
            Exit Function
        End If

        If QE <= 0 Then
            Exit Function
        End If

        ' NH1 is 1-based, while LasTarifas is indexed from 0.
        oTARI = tarifasIxsavel.LasTarifas(NH1 - 1)

        ReDim NPPS(0)

        ' Rebuilds XDIS, PCE_1 and PM at the chosen flow. CAR becomes GOLARI's HMT, and CARMA the
        ' head used for the active power.
        CAR = calcuCARGAyCARMA(NPPS, CARMA)

        PACT = FnAct(QE, CARMA)

        ' Must follow calcuCARGAyCARMA, because NNUEVOS inserts the points LCARMA listed into the
        ' arrays just filled. LCM is then sized to the enlarged NPUNTOS.
        NNUEVOS(NPPS)
        ReDim LCM(NPUNTOS)
        LCMANOM()

        'COTAS PIEZOMETRICAS DEBIDAS AL CENTRIFUGO
        MINICEN()

        calcuRENTyPACT()

        ' Low-voltage tariffs without a given nR_1 multiply PACT by RENTRA; calculaCostes applies
        ' the same rule to each tariff.
        If Not oTARI.AltaTension And datosIxsavel.nR_1 = "" Then
            PACT = PACT * RENTRA
        End If

        ' Contracted power is nPotContra when given, otherwise PACT; each boolean term is -1 or 0.
        PCON = -PACT * (datosIxsavel.nPotContra = "") - CSng(datosIxsavel.nPotContra.ToNumber) * (Not (datosIxsavel.nPotContra = ""))

        NCE = ACE.GetUpperBound(1)
        ReDim PGOLX(3, 100), PGOLY(3, 100), COTGOL(100)
        GOLARI(CAR, NCE, PGOLX, PGOLY, CLT, TC, COTGOL)

        NTOF = COTGOL.GetUpperBound(0) * 3
        ReDim CE(0)
        LCARES(CE)
        ' Room for three hammer points per run, with one slot to spare.
        ReDim XDGA(NTOF + 1), LGA(NTOF + 1), SPGA(NTOF + 1)
        ' Arguments are matched by position, so the array Calculos names LGA receives the x
        ' positions and XDGA the heights. PCOMUN and LCARGA take them in that same crossed order.
        LCARPA(XDGA, LGA, SPGA, PGOLX, PGOLY, COTGOL)
        ReDim Q_C1(0)
        PCOMUN(LGA, Q_C1)

        NTOCO = NPUNTOS * 3

        ReDim XTOF(NTOCO), LSAL(11, NTOCO)
        ' Merges mesh and hammer points into XTOF and LSAL; NTOCO = NPUNTOS * 3 is a first size
        ' that LCARGA trims.
        LCARGA(Q_C1, CE, XTOF, LSAL, LGA, XDGA, SPGA)
        LPRES(XTOF.GetUpperBound(0), LSAL, datosIxsavel.nPne.ToNumber)
        ' nCero is the first point whose LSAL row 5 is exactly 0. Every later point gets -999 in
        ' rows 2, 4, 5 and 9, and its row 10 falls back to row 8. When no such point exists
        ' nothing is marked.
        qPP2 = XTOF.GetUpperBound(0)
        nCero = qPP2
        ke = 1
        While ke < qPP2 And nCero = qPP2
            If LSAL(5, ke) = 0 Then nCero = ke
            ke = ke + 1
        End While

        For iNTOF = nCero + 1 To qPP2
            LSAL(2, iNTOF) = -999
            LSAL(4, iNTOF) = -999
            LSAL(5, iNTOF) = -999
            LSAL(9, iNTOF) = -999
            LSAL(10, iNTOF) = LSAL(8, iNTOF)
        Next

        ' NHOR is recomputed because the search left it at the last trial flow rather than the
        ' chosen one.
        For NPE2 = 1 To 12
            If bHorFijas Then
                NHOR(NPE2) = datosIxsavel.aHoras(NPE2).ToNumber
            Else
                NHOR(NPE2) = A1(NPE2) / (QE * 3.6)

            End If
            ' para coger bien cuando año bisiesto
            DIAYEAR = DateTime.DaysInMonth(NANOS2, NPE2)
            NHOR(NPE2) = NHOR(NPE2) * DIAYEAR
        Next


        ' This call passes the chosen tariff NH1, so its result tells whether that tariff's tank
        ' ran dry.
        DevBool = HPERDEP(A1, PD, INIV, INII, NH1, PERHOR, CAPAC, LCAPAC)

        For Each TarSel In tarifasIxsavel.LasTarifas

            cBomb = TarSel.IDE

            For NPE2 = 1 To 6

                PERHOR(cBomb, NPE2, 13) = 0

                For DIA = 1 To 12
                    DIAYEAR = DateTime.DaysInMonth(NANOS2, DIA)
                    ' Rounds each month's hours up so the daily average is whole hundredths.
                    ' Example: 100 hours in a 31-day month gives Ceiling(322.58) = 323, and 323 ×
                    ' 31 / 100 = 100.13. Column 13 is then rebuilt from the rounded months.
                    PERHOR(cBomb, NPE2, DIA) = Ceiling((100 * PERHOR(cBomb, NPE2, DIA)) / DIAYEAR) * DIAYEAR / 100

                    PERHOR(cBomb, NPE2, 13) = PERHOR(cBomb, NPE2, 13) + PERHOR(cBomb, NPE2, DIA)
                Next

            Next


        Next

        ' Final pricing of the chosen tariff; fills YD, YD1, YD2, PREAC and PFAC for SALIDAS.
        D9 = CALFAC(oTARI, cosPoten, PACT, PCON, PERHOR, YD, YD1, YD2, PREAC, PFAC)

        SALIDAS(oTARI, PERHOR, YD, YD1, YD2, PREAC, PFAC, CLT, TC, XTOF, LSAL)

        ' Must follow SALIDAS, which replaces misResultados(0) with a new clsResultados.
        datosIxsavel.misResultados(0).bPocoDepo = DevBool
        datosIxsavel.misResultados(0).aCapaDepo = CAPAC
        datosIxsavel.misResultados(0).aEvolPeri = LCAPAC

        Calculos = True

    End Function

    ''' <summary>
    ''' Prices one trial flow QE under every selected tariff. Flows whose drawdown DIES plus nPne
    ''' exceeds nPmax or nPp are rejected: it returns 0, with COSTE at Single.MaxValue and a message
    ''' in sMsgError. Otherwise it computes the head and active power and runs HPERDEP once for all
    ''' tariffs. CALFAC then prices each tariff whose power range admits the contracted power.
    ''' Returns the 1-based index of the cheapest with its cost in COSTE; TPOT, TENE, TREAC and
    ''' nPotFactu keep the values of the last tariff priced.
    ''' </summary>
    Private Function calculaCostes(ByVal A1() As Single, ByVal PDD() As Single, ByVal INIV As Integer, ByVal INII As Integer, ByRef PERHOR(,,) As Single,
                                   ByRef TPOT(,) As Single, ByRef TENE(,) As Single, ByRef TREAC(,) As Single, ByRef COSTE As Single,
                                   ByRef aCapaDepo(,) As Single, ByRef aEvolPeri(,) As Byte,
                                   ByRef nPotFactu As Single, ByRef sMsgError As String) As Integer

        Dim KW, NIVEV, cosPoten, IDAT(), CPPP, CAR1, PCONT As Single
        Dim i, qTari As Integer

        Dim PREAC As Single
        Dim bPotSuperada As Boolean
        Dim esaTArifa As clsTarifa

        calculaCostes = 0


        ReDim IDAT(0)
        ' Also sets DIES and rebuilds the mesh arrays for QE; NIVEV receives the head.
        CPPP = calcuCARGAyCARMA(IDAT, NIVEV)

        cosPoten = datosIxsavel.nCos_1.ToNumber

        sMsgError = ""

        If Not (datosIxsavel.nPmax = "") Then
            If DIES + CSng(datosIxsavel.nPne.ToNumber) > CSng(datosIxsavel.nPmax.ToNumber) Then

                COSTE = Single.MaxValue
                sMsgError = "Con el caudal de bombeo (" & QE.ToString & " l/s) se sobrepasa la profundidad máxima del nivel dinámico (" & datosIxsavel.nPmax & " m)."
                Exit Function
            End If
        End If

        If DIES + CSng(datosIxsavel.nPne.ToNumber) > CSng(datosIxsavel.nPp.ToNumber) Then
            COSTE = Single.MaxValue
            sMsgError = "Con el caudal de bombeo (" & QE.ToString & " l/s) se sobrepasa la profundidad de la bomba (" & datosIxsavel.nPp & " m)."


            Exit Function
        End If

        PACT = FnAct(QE, NIVEV)
        calcuRENTyPACT()
        KW = PACT

        COSTE = Single.MaxValue

        ' Passes nTariSel 0 and ignores the dry-tank result; only PERHOR is needed here.
        HPERDEP(A1, PDD, INIV, INII, 0, PERHOR, aCapaDepo, aEvolPeri)
        calculaCostes = 0

        For qTari = 0 To tarifasIxsavel.count() - 1

            If datosIxsavel.aTarifas(qTari) Then

                i = qTari + 1
                esaTArifa = tarifasIxsavel.LasTarifas(qTari)

                With esaTArifa
                    ' PACT is reset from KW for each tariff, because low-voltage tariffs without
                    ' nR_1 multiply it by RENTRA.
                    If Not .AltaTension And datosIxsavel.nR_1 = "" Then
                        PACT = KW * RENTRA
                    Else
                        PACT = KW
                    End If

                    PCONT = -PACT * (datosIxsavel.nPotContra = "") - CSng(datosIxsavel.nPotContra.ToNumber) * (Not (datosIxsavel.nPotContra = ""))

                    ' Tariffs whose power range does not admit PCONT, as InterAbiertoMin judges
                    ' it, are skipped.
                    bPotSuperada = InterAbiertoMin(CSng(.nPotenciaMin), PCONT, CSng(.nPotenciaMax))

                    If bPotSuperada Then

                        CAR1 = CALFAC(esaTArifa, cosPoten, PACT, PCONT, PERHOR, TPOT, TENE, TREAC, PREAC, nPotFactu)


                        ' The comparison is strict, so on equal cost the earlier tariff is kept.
                        If CAR1 < COSTE Then
                            COSTE = CAR1
                            calculaCostes = i

                        End If

                    End If

                End With

            End If

        Next

    End Function

    ''' <summary>
    ''' Rebuilds the per-point arrays for the current QE and returns the head. DIES comes from
    ''' FnDies, and PCARGA fills XDIS and the raw losses. The odd mesh points of code 38 and 39
    ''' singularities become reference points for LCARMA, which accumulates the losses and lists
    ''' extra points in NPP. HMT2 is the computed head CALPRO1 unless nHm is given; then it is nHm
    ''' plus the borehole part D2.
    ''' </summary>
    Private Function calcuCARGAyCARMA(ByRef NPP() As Single, ByRef HMT2 As Single) As Single
        Dim CALPRO1, D2 As Single

        ' FUNCION PARA EL CALCULO DE LAS PPAS
        ' Y CARGAS PARCIALES Y NUMER ASIGNADAs A LoS NUEVoS PUNTOS
        ReDim XDIS(NPUNTOS)

        ReDim PCE_1(NPUNTOS)

        ReDim PM(NPUNTOS)

        ' CALCULO DEL DIES (NdII)
        DIES = FnDies(datosIxsavel.nAACc.ToNumber, datosIxsavel.nBBCc.ToNumber, datosIxsavel.nNNCc.ToNumber, QE)


        PCARGA()


        ' CALCULO DE LAS CARGAS A.P.P.A.S.
        Dim PIEZ() As Single
        Dim it As Integer

        it = 0
        ReDim PIEZ(SING.GetUpperBound(1))
        For i = 1 To SING.GetUpperBound(1)
            If SING(0, i) = 38 Or SING(0, i) = 39 Then
                it = it + 1
                ' Odd mesh index of SING column i, since each column yields two points.
                PIEZ(it) = i * 2 - 1

            End If
        Next

        ReDim Preserve PIEZ(it)
        LCARMA(PIEZ, NPP)


        ' Head at the start: PM(1) + YCON(1) above NIVEL0, minus the borehole length less nPne and
        ' DIES.
        CALPRO1 = PM(1) + YCON(1) - NIVEL0 - (ACE(1, 1) - datosIxsavel.nPne.ToNumber - DIES)


        D2 = PCE_1(2) - PCE_1(3) + DIES + CSng(datosIxsavel.nPne.ToNumber)

        If datosIxsavel.nHm = "" Then
            HMT2 = CALPRO1
        Else
            HMT2 = D2 + datosIxsavel.nHm.ToNumber
        End If

        calcuCARGAyCARMA = CALPRO1

    End Function

    ''' <summary>
    ''' Works out currents, conductor sections, cable losses and efficiencies from the electrical
    ''' inputs, then divides PACT by the overall efficiency RENT. PACT must hold the power before
    ''' losses when this is called. Values that cannot be computed stay -1, which SALIDAS and
    ''' LlamaCalculos test. Example: nR_1 80 gives RENT 0.8 and turns PACT 20 into 25.
    ''' </summary>
    Private Sub calcuRENTyPACT()
        SECC = -1
        PCAB = -1


        Dim SEACAL As Single
        Dim CUADAL As Single
        Dim dAlmen As Single
        Dim ALMENT As Single = -1
        INTENC = -1
        Dim PMAXACUM As Single = -1
        RENTC = -1
        SEAC = -1
        Dim MULPH As Integer
        Dim ALMENS As Single
        Dim SPEC, SPEC_1, SECCACU As Single


        SPEC = datosIxsavel.nR_4.ToNumber / 100

        '***********************************************************************
        '*    CÁLCULO DEL RENDIMIENTO ELECTROMECÁNICO SIN TRANSFORMADOR        *
        ' ----------------------------------------------------------------------
        '*  OBTENCIÓN DE LA CORRIENTE EN EL INTERIOR DEL CUADRO ELÉCTRICO (I)   *
        '***********************************************************************

        SPEC_1 = If(datosIxsavel.nR_4 = "", datosIxsavel.nR_1.ToNumber / 100, SPEC)

        ' The current is computed only when both nCos_2 and nTen are given; a given nInt replaces
        ' it in the loss and section formulas.
        If Not ((datosIxsavel.nCos_2 = "") Or (datosIxsavel.nTen = "")) Then
            INTENC = PACT * 577.35 / (datosIxsavel.nCos_2.ToNumber * SPEC_1 * datosIxsavel.nTen.ToNumber)
        End If
        If Not (datosIxsavel.nInt = "") Then
            CUADAL = datosIxsavel.nInt.ToNumber
        Else
            CUADAL = INTENC
        End If

        If Not ((datosIxsavel.nCos_2 = "") Or (datosIxsavel.nTen = "") Or (datosIxsavel.nLongCu = "")) Then
            SECC = calcuSecc_CU(CUADAL)
        End If

        If Not (datosIxsavel.nSeccCu = "") Then
            SECCACU = datosIxsavel.nSeccCu.ToNumber
        Else
            SECCACU = SECC
        End If

        If Not ((datosIxsavel.nCos_2 = "") Or (datosIxsavel.nTen = "") Or (datosIxsavel.nLongAl = "")) Then
            SEAC = calcuSecc_AL(CUADAL)
        End If

        If Not (datosIxsavel.nSeccAl = "") Then
            SEACAL = datosIxsavel.nSeccAl.ToNumber
        Else
            SEACAL = SEAC
        End If


        If Not ((datosIxsavel.nInt = "") And (INTENC = -1)) And Not ((datosIxsavel.nSeccCu = "") And (SECC = -1)) And Not (datosIxsavel.nLongCu = "") Then
            MULPH = If(datosIxsavel.bTipoAr, 3, 2)
            ' Copper loss is MULPH · I² · length / (56 · section · 1000), with MULPH 3 under
            ' bTipoAr and 2 otherwise. Example: 3 × 50² × 100 / (56 × 16 × 1000) ≈ 0.84.
            ALMENS = MULPH * CUADAL ^ 2 * CSng(datosIxsavel.nLongCu.ToNumber) / (56 * SECCACU * 1000)
        Else
            ALMENS = -1
        End If

        If Not ((datosIxsavel.nInt = "") And (INTENC = -1)) And Not ((datosIxsavel.nSeccAl = "") And (SEAC = -1)) And Not (datosIxsavel.nLongAl = "") Then
            ' The aluminium loss always uses 3 and the divisor 35 instead of 56.
            dAlmen = 3 * CUADAL ^ 2 * CSng(datosIxsavel.nLongAl.ToNumber) / (35 * SEACAL * 1000)
        Else
            dAlmen = -1
        End If

        ' PCAB is the sum of both losses, or whichever one is available, or stays -1.
        If Not (ALMENS = -1) Then PCAB = ALMENS
        If Not (dAlmen = -1) Then PCAB = If(PCAB = -1, dAlmen, PCAB + dAlmen)


        If Not (PCAB = -1) And Not (datosIxsavel.nR_4 = "") Then
            ' Example: PCAB 1, SPEC 0.9 and PACT 20 give 1 / 1.045 ≈ 0.957.
            PMAXACUM = 1 / (1 + (PCAB * SPEC / PACT))
        End If

        RENTRA = If(datosIxsavel.nR_3 = "", 1, datosIxsavel.nR_3.ToNumber / 100)

        If Not (datosIxsavel.nR_4 = "") Then

            If Not (PCAB = -1) Then
                RENTC = SPEC * PMAXACUM * RENTRA
            End If

            ' A given nR_2 overrides the value from cable losses.
            If Not (datosIxsavel.nR_2 = "") Then
                RENTC = SPEC * CSng(datosIxsavel.nR_2.ToNumber / 100) * RENTRA
            End If
        End If


        ' A given nR_1 is used directly; otherwise the combined RENTC is used.
        RENT = If(datosIxsavel.nR_1 = "", RENTC, datosIxsavel.nR_1.ToNumber / 100)


        PACT = PACT / RENT

    End Sub

    ''' <summary>
    ''' Aluminium section for current INTEN: the larger of a voltage-drop figure and INTEN^1.49 /
    ''' 30, raised to the next Cable entry. W1 is nLongAl plus nLongCu when that is given, because
    ''' Not(...) is -1. Example: INTEN 40 gives about 8.1, so 10 is chosen unless the drop figure is
    ''' larger.
    ''' </summary>
    Private Function calcuSecc_AL(ByVal INTEN As Single) As Single
        Dim PMAXIMO, SECCA, LONGIT, W1, TENS, COS, CT As Single
        Dim tipodima As Integer

        W1 = CSng(datosIxsavel.nLongAl.ToNumber) - CSng(datosIxsavel.nLongCu.ToNumber) * (Not datosIxsavel.nLongCu = "")

        LONGIT = datosIxsavel.nLongAl.ToNumber
        TENS = datosIxsavel.nTen.ToNumber
        COS = datosIxsavel.nCos_2.ToNumber
        CT = 1.649572

        PMAXIMO = (CT * LONGIT * INTEN * COS) / (TENS * (LONGIT / W1))
        SECCA = INTEN ^ 1.49 / 30


        If SECCA < PMAXIMO Then SECCA = PMAXIMO


        tipodima = 1
        While Cable(tipodima) < SECCA
            tipodima = tipodima + 1
        End While

        SECCA = Cable(tipodima)

        calcuSecc_AL = SECCA

    End Function

    ''' <summary>
    ''' Copper counterpart. W1 is nLongCu plus nLongAl when given. With bTipoAr it uses CT and
    ''' INTEN² / 900, otherwise DTAL and INTEN² / 2700. The scan stops at index 17, the last Cable
    ''' entry. Example: INTEN 100 without bTipoAr gives 3.7, so 4 is chosen unless the drop figure
    ''' is larger.
    ''' </summary>
    Private Function calcuSecc_CU(ByVal INTEN As Single) As Single
        Dim CT, COSFEC, TENS, W1, PMAXIMO, SECC As Single
        Dim LONGC As Single, tipodima As Integer

        W1 = CSng(datosIxsavel.nLongCu.ToNumber) - CSng(datosIxsavel.nLongAl.ToNumber) * (Not datosIxsavel.nLongAl = "")


        ' SECCIoN DEL CONDUCTOR DE COBRE
        LONGC = datosIxsavel.nLongCu.ToNumber
        TENS = datosIxsavel.nTen.ToNumber
        COSFEC = datosIxsavel.nCos_2.ToNumber

        CT = 1.030983
        Dim DTAL As Single = 0.687322
        If datosIxsavel.bTipoAr Then

            PMAXIMO = (CT * LONGC * INTEN * COSFEC) / (TENS * (LONGC / W1))
            SECC = INTEN ^ 2 / 900

            If SECC < PMAXIMO Then SECC = PMAXIMO

        Else

            PMAXIMO = (DTAL * LONGC * INTEN * COSFEC) / (TENS * (LONGC / W1))
            SECC = INTEN ^ 2 / 2700

            If SECC < PMAXIMO Then SECC = PMAXIMO
        End If

        tipodima = 1
        While Cable(tipodima) < SECC And tipodima < 17
            tipodima = tipodima + 1
        End While
        SECC = Cable(tipodima)

        calcuSecc_CU = SECC

    End Function


    ''' <summary>
    ''' Builds the three-point hammer profile for stretches KK1 to KK2: P3 at the run's end mesh
    ''' point with height 0, and a plateau before it. LTT is the run length and LGANAR = TC · CLT /
    ''' 2. A run shorter than LGANAR peaks at 2 · LTT · VELT / (9.81 · TC) at its start. A longer
    ''' one holds CLT · VELT / 9.81 from its start to LGANAR before the end. Example: TC 2, CLT 1000
    ''' gives LGANAR 1000; a 600 long run with VELT 1 peaks at about 61.2.
    ''' </summary>
    Private Sub ARIETE(KK1 As Integer, KK2 As Integer, _
        ByVal TC As Single, ByVal CLT As Single, ByVal VELT As Single, _
          ByRef P1X As Single, ByRef P1Y As Single, ByRef P2X As Single, ByRef P2Y As Single, ByRef P3X As Single, ByRef P3Y As Single)
        Dim LTT As Single
        Dim KK As Integer
        Dim LGANAR As Single
        LTT = 0


        For KK = KK1 To KK2
            LTT = LTT + ACE(1, KK)
        Next
        LGANAR = TC * CLT / 2
        P3X = XDIS(KK2 * 2 + 1)
        P3Y = 0

        If LTT < LGANAR Then

            P2X = XDIS(KK2 * 2 + 1) - LTT
            P2Y = 2 * LTT * VELT / (9.81 * TC)
            P1X = P2X
            P1Y = P2Y
        Else

            P2X = XDIS(KK2 * 2 + 1) - LGANAR
            P2Y = CLT * VELT / 9.81
            P1X = XDIS(KK2 * 2 + 1) - LTT
            P1Y = P2Y

        End If


    End Sub

    ''' <summary>
    ''' Prices a year under tariff laTarifa. For each period and month, energy PEJA is power times
    ''' PERHOR hours, the billed power depends on bPotPorPer, and reactive energy is charged at
    ''' PREAC. Monthly values go into columns 1 to 12 of TPOT, TENE and TREAC, with yearly totals in
    ''' column 13. Returns the sum of all three totals; nPotFactu comes back as the value for month
    ''' 12 of the last period.
    ''' </summary>
    Private Function CALFAC(ByVal laTarifa As clsTarifa, ByVal A9 As Single, ByVal nPotActiva As Single, ByVal nPotContra As Single, ByVal PERHOR(,,) As Single,
                            ByRef TPOT(,) As Single, ByRef TENE(,) As Single, ByRef TREAC(,) As Single, ByRef PREAC As Single, ByRef nPotFactu As Single) As Single
        Dim Ilena As Integer
        Dim PEJA As Single
        Dim NPERIO, Dosnel As Integer
        Dim AñoTari As Integer
        Dim NUMPERTAR As Integer, NDGDG As Integer

        CALFAC = 0
        Ilena = laTarifa.IDE
        NUMPERTAR = laTarifa.numPer

        AñoTari = laTarifa.TuDeQuienEres.Año
        NDGDG = If(Not DateTime.IsLeapYear(AñoTari), 365, 366)

        PREAC = 0

        Dim bb As Integer

        ' PREAC is the price of the first aCostRea band whose nHasta exceeds the power factor A9;
        ' if no band does, it stays 0.
        For bb = 1 To laTarifa.aCostRea.GetUpperBound(0)
            If A9 < laTarifa.aCostRea(bb).nHasta Then
                PREAC = laTarifa.aCostRea(bb).nDatoS
                Exit For
            End If
        Next

        ReDim TPOT(NUMPERTAR, 13)
        ReDim TENE(NUMPERTAR, 13)
        ReDim TREAC(NUMPERTAR, 13)

        For Dosnel = 1 To NUMPERTAR
            For NPERIO = 1 To 12
                PEJA = nPotActiva * PERHOR(Ilena, Dosnel, NPERIO)

                nPotFactu = nPotContra
                If laTarifa.bPotPorPer Then
                    nPotFactu = nPotActiva
                    ' With bPotPorPer, billed power is the actual power, raised to 85 % of
                    ' contracted when below it or when the period has no hours. Above 105 % of
                    ' contracted it is increased by twice the excess. Example: contracted 100,
                    ' actual 110 gives 110 + 2 × 5 = 120.
                    If nPotActiva < 0.85 * nPotContra Or PEJA = 0 Then
                        nPotFactu = 0.85 * nPotContra
                    End If
                    If nPotActiva > 1.05 * nPotContra Then
                        nPotFactu = nPotActiva + 2 * (nPotActiva - nPotContra * 1.05)
                    End If
                End If

                ' Power cost is spread by the month's share of the year's days.
                TPOT(Dosnel, NPERIO) = nPotFactu * laTarifa.aCostPot(NPERIO, Dosnel) * System.DateTime.DaysInMonth(AñoTari, NPERIO) / NDGDG

                TENE(Dosnel, NPERIO) = PEJA * laTarifa.aCostEne(NPERIO, Dosnel)

                If laTarifa.bReactiva And datosIxsavel.bConReactiva Then

                    If NUMPERTAR < 3 Or (NUMPERTAR = 3 And Dosnel <> 3) Or (NUMPERTAR = 6 And Dosnel <> 6) Then
                        ' Reactive energy is PEJA times the tangent of the angle whose cosine is
                        ' A9, less 33 % of PEJA, clamped at zero. The last period of 3- and
                        ' 6-period tariffs is excluded.
                        TREAC(Dosnel, NPERIO) = PEJA * ((1 / (A9 * A9) - 1) ^ 0.5) - 0.33 * PEJA
                    End If

                    If TREAC(Dosnel, NPERIO) < 0 Then TREAC(Dosnel, NPERIO) = 0

                End If

                ' This multiplication runs even without reactive billing and leaves 0.
                TREAC(Dosnel, NPERIO) = TREAC(Dosnel, NPERIO) * PREAC

                TPOT(Dosnel, 13) = TPOT(Dosnel, 13) + TPOT(Dosnel, NPERIO)
                TENE(Dosnel, 13) = TENE(Dosnel, 13) + TENE(Dosnel, NPERIO)
                TREAC(Dosnel, 13) = TREAC(Dosnel, 13) + TREAC(Dosnel, NPERIO)
            Next

            CALFAC = CALFAC + (TPOT(Dosnel, 13) + TENE(Dosnel, 13) + TREAC(Dosnel, 13))

        Next

    End Function


    ''' <summary>
    ''' Builds ACE, the list of stretches between consecutive points of interest. SING gets a point
    ''' at 0 if it has none, and one at each cumulative section end not already present within
    ''' 0.001. It is then bubble-sorted by row 2, moving all four rows together. Each stretch takes
    ''' its length from consecutive positions, its data from the ACEN section containing it, and its
    ''' elevation by following that section's slope from NIVEL0. Example: sections 50 and 100 long
    ''' with a singularity at 80 give stretches 50, 30 and 70 plus a zero-length end.
    ''' </summary>
    Private Sub GELEM(ByVal ACEN(,) As Single)

        Dim IND1, IND2, R, RI, SIGR, K, PEND As Single
        Dim i, j, N, NS As Integer
        Dim Recorridas As Boolean

        NS = SING.GetUpperBound(1)
        N = ACEN.GetUpperBound(1)

        R = 0
        Recorridas = False

        Dim nrSi As Integer

        nrSi = NS
        For i = 1 To NS
            If SING(2, i) = 0 Then

                Recorridas = True

            End If
        Next

        If Not Recorridas Then
            nrSi = nrSi + 1
            ReDim Preserve SING(3, nrSi)
        End If

        For j = 1 To N
            R = R + ACEN(1, j)
            Recorridas = False
            For i = 1 To NS
                If Abs(SING(2, i) - R) < 0.001 Then

                    Recorridas = True

                End If
            Next

            If Not Recorridas Then
                nrSi = nrSi + 1
                ReDim Preserve SING(3, nrSi)
                SING(2, nrSi) = R
            End If

        Next

        Recorridas = False

        While Not Recorridas

            Recorridas = True

            For i = 1 To nrSi - 1

                If SING(2, i) > SING(2, i + 1) Then
                    K = SING(3, i)
                    RI = SING(2, i)

                    IND2 = SING(1, i)
                    IND1 = SING(0, i)

                    SING(3, i) = SING(3, i + 1)
                    SING(2, i) = SING(2, i + 1)
                    SING(1, i) = SING(1, i + 1)
                    SING(0, i) = SING(0, i + 1)

                    SING(3, i + 1) = K
                    SING(2, i + 1) = RI
                    SING(1, i + 1) = IND2
                    SING(0, i + 1) = IND1

                    Recorridas = False
                End If
            Next

        End While


        ReDim ACE(8, nrSi)

        For j = 2 To nrSi
            SIGR = 0
            i = 0
            ' Finds the section i whose cumulative end reaches this position.
            While SING(2, j) - SIGR > 0.001
                i = i + 1
                SIGR = SIGR + ACEN(1, i)
            End While


            ' Slope of section i: its rise from the previous section's elevation (NIVEL0 for the
            ' first) over its length.
            PEND = 0
            If i = 1 Then
                PEND = (ACEN(5, i) - NIVEL0) / ACEN(1, i)
            Else
                PEND = (ACEN(5, i) - ACEN(5, i - 1)) / ACEN(1, i)
            End If


            ACE(1, j - 1) = SING(2, j) - SING(2, j - 1)
            ACE(2, j - 1) = ACEN(2, i)
            ACE(3, j - 1) = ACEN(3, i)
            ACE(4, j - 1) = ACEN(4, i)
            If j = 2 Then ACE(5, j - 1) = NIVEL0 + ACE(1, j - 1) * PEND Else ACE(5, j - 1) = ACE(5, j - 2) + ACE(1, j - 1) * PEND
            ACE(6, j - 1) = ACEN(6, i)
            ACE(7, j - 1) = ACEN(7, i)
            ACE(8, j - 1) = ACEN(8, i)

        Next

        ' Closing column of zero length copied from the last stretch, so ACE has one column per
        ' SING point.
        ACE(1, nrSi) = 0
        ACE(2, nrSi) = ACE(2, nrSi - 1)
        ACE(3, nrSi) = ACE(3, nrSi - 1)
        ACE(4, nrSi) = ACE(4, nrSi - 1)
        ACE(5, nrSi) = ACE(5, nrSi - 1)
        ACE(6, nrSi) = ACE(6, nrSi - 1)
        ACE(7, nrSi) = ACE(7, nrSi - 1)
        ACE(8, nrSi) = ACE(8, nrSi - 1)

    End Sub


    ''' <summary>
    ''' Estimates the closing time TC and the wave speed CLT over the stretches up to PMAXE. It then
    ''' splits those stretches into runs that end at code 30 singularities or at PMAXE, and asks
    ''' ARIETE for each run's three hammer points. COTGOL receives the elevation at each run's end.
    ''' The arrays start with room for 100 runs, grow when needed and are trimmed to the runs found.
    ''' </summary>
    Private Sub GOLARI(ByVal HMT As Single, ByVal NCE As Integer, ByRef PGOLX(,) As Single, ByRef PGOLY(,) As Single,
                       ByRef CLT As Single, ByRef TC As Single, ByRef COTGOL() As Single)
        ' HMT : CARGA ESTATICA TOTAL 
        ' NCE : NUMERO UNIDADES LINEA
        ' PGOLX,PGOLY : COORDENADAS PARA BUSCAR EL GOLPE DE ARIETE
        ' CLT : CELERIDAD TOTAL
        ' TC  : TIEMPO DE CIERRE
        ' COTGOL : COTAS PIEZOMETRICAS CALCULADAS EN LOS PUNTOS DE MAXIMA SOBRE PRESION
        Dim L, JJ1, JJ2, JJ3 As Integer
        Dim PP, PT, ALT_1, PAR, LT, VP As Single
        Dim P1X, P1Y, P2X As Single, P2Y, P3X, P3Y As Single
        PAR = HMT / XDIS(PMAXCOTA)
        LT = 0

        For L = 1 To PMAXE
            LT = LT + FnVel(QE, ACE(3, L)) * ACE(1, L)
        Next

        VP = LT / XDIS(PMAXCOTA)
        ' PP depends on head over length PAR: 1 up to 0.2, 3.21 · (0.4 − PAR)^0.74 up to 0.4, and
        ' 0 above; PAR 0.3 gives about 0.58. PT is 2 below length 500, 8.75 · L^−0.27 up to 2000,
        ' and 1 above; 1000 gives about 1.36.
        If (PAR > 0.2 And PAR <= 0.4) Then PP = 3.21 * (0.4 - PAR) ^ 0.74
        If (PAR <= 0.2) Then PP = 1
        If (PAR > 0.4) Then PP = 0
        If XDIS(PMAXCOTA) >= 500 And XDIS(PMAXCOTA) <= 2000 Then PT = 8.75 * XDIS(PMAXCOTA) ^ -0.27
        If XDIS(PMAXCOTA) < 500 Then PT = 2
        If XDIS(PMAXCOTA) > 2000 Then PT = 1
        TC = PP + PT * VP / (9.81 * (PAR))

        '*****************************************************************************
        CLT = 0

        For L = 1 To PMAXE
            ' Wave speed per stretch from the material k0, diameter and thickness; CLT ends as
            ' total length over total travel time.
            ALT_1 = 9900 / ((48.3 + ACE(8, L) * ACE(3, L) / ACE(4, L)) ^ (1 / 2))
            CLT = CLT + ACE(1, L) / ALT_1
        Next


        CLT = XDIS(PMAXCOTA) / CLT


        JJ1 = PMAXE
        JJ2 = 0

        Dim K_1 As Integer


        K_1 = 0
        For L = 2 To JJ1 + 1

            ' OrElse keeps SING from being read at the closing index JJ1 + 1.
            If L = JJ1 + 1 OrElse SING(0, L) = 30 Then
                JJ3 = JJ2 + 1
                JJ2 = L - 1

                ' A run is not allowed to end on the last ACE column, NCE.
                If JJ2 = NCE Then JJ2 = JJ2 - 1

                ARIETE(JJ3, JJ2, TC, CLT, VP, P1X, P1Y, P2X, P2Y, P3X, P3Y)


                K_1 = K_1 + 1
                If K_1 > 100 Then
                    ReDim Preserve PGOLX(3, K_1)
                    ReDim Preserve PGOLY(3, K_1)
                    ReDim Preserve COTGOL(K_1)

                End If

                PGOLX(1, K_1) = P1X
                PGOLY(1, K_1) = P1Y
                PGOLX(2, K_1) = P2X
                PGOLY(2, K_1) = P2Y
                PGOLX(3, K_1) = P3X
                PGOLY(3, K_1) = P3Y
                COTGOL(K_1) = ACE(5, JJ2)
            End If

        Next

        ReDim Preserve PGOLX(3, K_1), PGOLY(3, K_1), COTGOL(K_1)

    End Sub


    ''' <summary>
    ''' Walks the mesh from the end back to point 1. PCE_1 becomes the losses accumulated since the
    ''' nearest downstream reference point, and PM that total minus the elevation plus the reference
    ''' elevation LCART. Reference points are the indices in PARQ, plus odd interior points with
    ''' negative PM that are higher than the points two away on each side. PM below -10 is clamped
    ''' to -10. Over a gap longer than 5, NPP then gets a point PRIP = −DELTAX · 10 / PENDI before
    ''' XDIS(JCM + 1); DELTAX 100 with PM −30 and −5 gives 40.
    ''' </summary>
    Private Sub LCARMA(ByVal PARQ() As Single, ByRef NPP() As Single)
        'LEE COTAS DE POZOS Y MANANTIALES PARA CALCULO
        'DE LA LINEA DE PIEZOMETRICAS
        ' ENVIA SALTOS ( NO PUNTOS A MALLAR ). LOS PUNTOS HAY QUE DESHACERLOS ( DIVIDIR POR DOS ) 
        Dim LCART As Single
        Dim DELTAX, PENDI, PRIP As Single
        Dim I_1, JCM As Integer
        Dim CONTANPP As Integer

        PCE_1(NPUNTOS) = 0
        PM(NPUNTOS) = 0
        LCART = YCON(NPUNTOS)

        CONTANPP = 0

        ReDim NPP(NPUNTOS)
        For JCM = NPUNTOS - 1 To 1 Step -1
            Dim ESTA_EN_LA_LISTA As Boolean
            ESTA_EN_LA_LISTA = False
            For I_1 = 1 To PARQ.GetUpperBound(0)
                If JCM = PARQ(I_1) Then
                    ESTA_EN_LA_LISTA = True
                    Exit For
                End If
            Next


            If ESTA_EN_LA_LISTA Then

                ' PUESTO LCART
                LCART = YCON(JCM)
                PCE_1(JCM) = 0
            Else

                PCE_1(JCM) = PCE_1(JCM) + PCE_1(JCM + 1)
            End If


            PM(JCM) = PCE_1(JCM) - YCON(JCM) + LCART

            If InterCerrado(3, JCM, NPUNTOS - 2) Then
                ' Int(JCM / 2) * 2 − JCM < 0 holds only for odd JCM.
                If PM(JCM) < 0 And Int(JCM / 2) * 2 - JCM < 0 Then

                    If YCON(JCM + 2) - YCON(JCM) < 0 And YCON(JCM - 2) - YCON(JCM) < 0 Then
                        ' OoB
                        ' PUESTO LCART
                        LCART = YCON(JCM)
                        PCE_1(JCM) = 0
                    End If
                End If
            End If

            PM(JCM) = PCE_1(JCM) - YCON(JCM) + LCART

            If PM(JCM) < -10 Then

                DELTAX = XDIS(JCM + 1) - XDIS(JCM)

                If DELTAX > 5 Then
                    CONTANPP = CONTANPP + 1
                    PENDI = PM(JCM) - PM(JCM + 1)
                    PRIP = -DELTAX * 10 / PENDI
                    NPP(CONTANPP) = XDIS(JCM + 1) - PRIP
                End If

                PM(JCM) = -10
            End If
        Next JCM
        ReDim Preserve NPP(CONTANPP)

    End Sub


    ''' <summary>
    ''' Static head line: NMAX up to PMAXCOTA, then held constant. From PMAXCOTA on, every other
    ''' point whose SING column is code 38 or 39 resets it to YCON there.
    ''' </summary>
    Private Sub LCARES(ByRef LCE() As Single)
        ' ********************************************************************
        ' * CALCULO DE LA COTA DEL TERRENO ( DESDE P1 HASTA FINAL )          *
        ' ****************************************************************** *

        ReDim LCE(NPUNTOS)

        Dim LCEElev As Single


        Dim i, PP_1, JCM As Integer


        For PP_1 = 1 To PMAXCOTA
            LCE(PP_1) = NMAX
        Next

        LCEElev = NMAX
        'CALCULO DE LA LCE PARA EL NUM. DE PUNTOS A MALLAR
        i = 1
        For JCM = PMAXCOTA To NPUNTOS
            PP_1 = (JCM + 1) \ 2

            If i > 0 And ((SING(0, PP_1) = 38) Or (SING(0, PP_1) = 39)) Then LCEElev = YCON(JCM)

            LCE(JCM) = LCEElev

            i = i * (-1)

        Next


    End Sub

    ''' <summary>
    ''' Merges the mesh with the extra positions NPUN, which must be ascending because both lists
    ''' are walked forward. Mesh points are copied to XTOF and LSAL rows 1, 2, 3, 6 and 11. Each
    ''' extra position is entered twice, with values interpolated between its neighbours. The hammer
    ''' points are then made into pairs, and rows 4 and 7 are filled at odd points and copied to the
    ''' next even point.
    ''' </summary>
    Private Sub LCARGA(ByVal NPUN() As Single, ByVal LCE() As Single, ByRef XTOF() As Single, ByRef LSAL(,) As Single, _
                 ByRef XDGA() As Single, ByRef LGA() As Single, ByRef SPGA() As Single)
        ' ********************************************************************
        ' MODULO PARA EL CALCULO DE LAS PENDIENTES DE LOS TRAMOS              *
        ' DE CONDUCTO LIBRE Y PARA FORMAR MATRIZ LSAL(I,J)                   *
        ' ********************************************************************

        Dim IND13, IFIN11, IFIN12 As Integer
        Dim FRAC, SGA, LGA1, SENSA_1 As Single
        Dim J, I, IUC As Integer
        Dim J2, KK, JJ As Integer
        Dim CAR As Integer
        CAR = NPUN.GetUpperBound(0)

        J2 = XDGA.GetUpperBound(0) - 1
        IFIN11 = 1
        IFIN12 = 1
        For KK = 1 To CAR
            While XDIS(IFIN12) < NPUN(KK)

                XTOF(IFIN11) = XDIS(IFIN12)
                LSAL(1, IFIN11) = YCON(IFIN12)
                LSAL(2, IFIN11) = LCE(IFIN12)
                LSAL(3, IFIN11) = LCM(IFIN12)
                LSAL(6, IFIN11) = PCE_1(IFIN12)
                LSAL(11, IFIN11) = PTR(IFIN12)
                IFIN11 = IFIN11 + 1
                IFIN12 = IFIN12 + 1
            End While

            XTOF(IFIN11) = NPUN(KK)
            ' Example: NPUN 130 between mesh positions 100 and 150 gives FRAC 0.6.
            FRAC = (XTOF(IFIN11) - XDIS(IFIN12 - 1)) / (XDIS(IFIN12) - XDIS(IFIN12 - 1))
            LSAL(1, IFIN11) = (YCON(IFIN12) - YCON(IFIN12 - 1)) * FRAC + YCON(IFIN12 - 1)
            LSAL(2, IFIN11) = (LCE(IFIN12) - LCE(IFIN12 - 1)) * FRAC + LCE(IFIN12 - 1)
            LSAL(3, IFIN11) = (LCM(IFIN12) - LCM(IFIN12 - 1)) * FRAC + LCM(IFIN12 - 1)
            LSAL(6, IFIN11) = (PCE_1(IFIN12) - PCE_1(IFIN12 - 1)) * FRAC + PCE_1(IFIN12 - 1)
            LSAL(11, IFIN11) = (PTR(IFIN12) - PTR(IFIN12 - 1)) * FRAC + PTR(IFIN12 - 1)

            IFIN11 = IFIN11 + 1
            XTOF(IFIN11) = XTOF(IFIN11 - 1)
            LSAL(1, IFIN11) = LSAL(1, IFIN11 - 1)
            LSAL(2, IFIN11) = LSAL(2, IFIN11 - 1)
            LSAL(3, IFIN11) = LSAL(3, IFIN11 - 1)
            LSAL(6, IFIN11) = LSAL(6, IFIN11 - 1)
            LSAL(11, IFIN11) = LSAL(11, IFIN11 - 1)
            IFIN11 = IFIN11 + 1
        Next

        For IUC = IFIN12 To NPUNTOS
            XTOF(IFIN11) = XDIS(IUC)
            LSAL(1, IFIN11) = YCON(IUC)
            LSAL(2, IFIN11) = LCE(IUC)
            LSAL(3, IFIN11) = LCM(IUC)
            LSAL(6, IFIN11) = PCE_1(IUC)
            LSAL(11, IFIN11) = PTR(IUC)
            IFIN11 = IFIN11 + 1
        Next


        '****************************************************************************
        ' * PREPARACION DE VECTORES
        ' ****************************************************************************
        IND13 = IFIN11 - 1
        ReDim Preserve XTOF(IND13)
        ReDim Preserve LSAL(11, IND13)

        ' REMUESTREO DE LAS PENDIENTES
        I = 1
        While I <= J2
            If Math.Round(XDGA(I), 1) = Math.Round(XDGA(I + 1), 1) Then
                I = I + 2
            Else
                SENSA_1 = XDGA(I + 1)
                SGA = LGA(I + 1)
                LGA1 = SPGA(I + 1)
                XDGA(I + 1) = XDGA(I)
                LGA(I + 1) = LGA(I)
                SPGA(I + 1) = SPGA(I)
                J2 = J2 + 1

                ReDim Preserve XDGA(J2 + 1), LGA(J2 + 1), SPGA(J2 + 1)

                For JJ = J2 To I + 3 Step -1
                    XDGA(JJ) = XDGA(JJ - 1)
                    LGA(JJ) = LGA(JJ - 1)
                    SPGA(JJ) = SPGA(JJ - 1)

                Next
                XDGA(I + 2) = SENSA_1


                LGA(I + 2) = SGA
                SPGA(I + 2) = LGA1
                I = I + 2

            End If
        End While


        J = 1


        For I = 1 To IND13 Step 2
            ' Past the last hammer position the hammer line equals the static line and the
            ' overpressure is 0. On an exact match J advances by one pair, so this relies on every
            ' hammer x also appearing in XTOF.
            If XTOF(I) >= XDGA(J2) Then
                LSAL(4, I) = LSAL(2, I)
                LSAL(7, I) = 0
                LSAL(4, (I + 1)) = LSAL(2, (I + 1))
                LSAL(7, (I + 1)) = 0
            ElseIf XTOF(I) = XDGA(J) Then
                LSAL(4, I) = LGA(J)
                LSAL(7, I) = SPGA(J)

                LSAL(4, (I + 1)) = LGA(J + 1)
                LSAL(7, (I + 1)) = SPGA(J + 1)
                J = J + 2
            Else
                ' Linear interpolation between hammer points J − 1 and J.
                FRAC = (XTOF(I) - XDGA(J - 1)) / (XDGA(J) - XDGA(J - 1))
                LSAL(4, I) = LGA(J - 1) + (LGA(J) - LGA(J - 1)) * FRAC


                LSAL(7, I) = SPGA(J - 1) + (SPGA(J) - SPGA(J - 1)) * FRAC

                LSAL(4, I + 1) = LSAL(4, I)
                LSAL(7, I + 1) = LSAL(7, I)
            End If
        Next

    End Sub

    ''' <summary>
    ''' Flattens each run's three hammer points into three arrays: the x position, the hammer height
    ''' plus the run's end elevation COTGOL, and the hammer height alone.
    ''' </summary>
    Private Sub LCARPA(ByRef LGA() As Single, ByRef XDGA() As Single, ByRef SPGA() As Single, _
                 ByVal PGOLX As Single(,), ByVal PGOLY As Single(,), ByVal COTGOL() As Single)

        Dim ICOTAC, KT, KTC As Integer

        Dim COTAC As Single

        ' TOMA PTOS. GOLPE ARIETE PARA ANADIR A LSAL(XTOF(I),*)
        ICOTAC = COTGOL.GetUpperBound(0)
        KTC = 0

        For KT = 1 To ICOTAC
            COTAC = COTGOL(KT)

            KTC = KTC + 1
            XDGA(KTC) = PGOLX(1, KT)
            LGA(KTC) = PGOLY(1, KT) + COTAC
            SPGA(KTC) = PGOLY(1, KT)

            KTC = KTC + 1
            XDGA(KTC) = PGOLX(2, KT)
            LGA(KTC) = PGOLY(2, KT) + COTAC
            SPGA(KTC) = PGOLY(2, KT)

            KTC = KTC + 1
            XDGA(KTC) = PGOLX(3, KT)
            LGA(KTC) = PGOLY(3, KT) + COTAC
            SPGA(KTC) = PGOLY(3, KT)

        Next


    End Sub


    ''' <summary>
    ''' Piezometric line: PM plus the profile YCON at each mesh point.
    ''' </summary>
    Private Sub LCMANOM()

        Dim PP_1 As Integer
        For PP_1 = NPUNTOS To 1 Step -1
            LCM(PP_1) = PM(PP_1) + YCON(PP_1)
        Next


    End Sub

    ''' <summary>
    ''' Fills the LSAL pressure rows from the head lines. Row 5 is the static line minus the
    ''' profile, row 9 the hammer line minus the profile, row 8 the piezometric line minus the
    ''' profile, and row 10 the larger of rows 8 and 9. At the first two points rows 5 and 9 also
    ''' subtract the borehole length less A3 (nPne) and DIES.
    ''' </summary>
    Private Sub LPRES(ByVal NTOF As Integer, ByRef LSAL(,) As Single, ByVal A3 As Single)

        Dim PP_1 As Integer
        For PP_1 = 1 To NTOF

            If PP_1 > 2 Then
                LSAL(5, PP_1) = LSAL(2, PP_1) - LSAL(1, PP_1)
                LSAL(9, PP_1) = LSAL(4, PP_1) - LSAL(1, PP_1)
            Else
                LSAL(5, PP_1) = LSAL(2, PP_1) - LSAL(1, PP_1) - (ACE(1, 1) - A3 - DIES)
                LSAL(9, PP_1) = LSAL(4, PP_1) - LSAL(1, PP_1) - (ACE(1, 1) - A3 - DIES)
            End If
            'PRESIÓN DE TUBERIA LLENA
            LSAL(8, PP_1) = LSAL(3, PP_1) - LSAL(1, PP_1)
            'PRESIÓN MÁXIMA
            LSAL(10, PP_1) = LSAL(8, PP_1)

            If LSAL(10, PP_1) <= LSAL(9, PP_1) Then LSAL(10, PP_1) = LSAL(9, PP_1)
        Next
    End Sub


    ''' <summary>
    ''' Scans the ACE elevations; &lt;= lets the last of equal maxima win, so PMAXE is the furthest
    ''' of the highest stretches.
    ''' </summary>
    Private Sub MAXELEV()
        Dim PP_1 As Integer
        Dim nn As Integer = ACE.GetUpperBound(1)

        'ALZADO DE LA TUBERIA A PRESION
        NMAX = -10000
        For PP_1 = 1 To nn
            'POS. DE LA ALTURA MAXIMA
            If NMAX <= ACE(5, PP_1) Then
                'ALTURA MAXIMA A LO LARGO DE LA TUBERIA
                NMAX = ACE(5, PP_1)
                PMAXE = PP_1

            End If
        Next

    End Sub
    ''' <summary>
    ''' For each code 39 point, from the last, finds the nearest upstream point where PCE_1 is zero;
    ''' index 0 is never written, so the search stops there at worst. VARCEN row 5 gets the
    ''' elevation drop minus the loss just after that point and minus row 3. Row 6 gets QE · row 5 ·
    ''' 0.736 · row 1 · row 2 / 75. Example: QE 10, row 5 20, rows 1 and 2 0.8 and 1 give about
    ''' 1.57.
    ''' </summary>
    Private Sub MINICEN()

        Dim KK As Integer
        Dim LT As Single
        Dim AKK1, AKK2, PP_1, n As Integer
        Dim ESEPPO As Integer = 0

        n = SING.GetUpperBound(1)

        For KK = n To 1 Step -1

            If SING(0, KK) = 39 Then

                AKK1 = KK * 2 - 1

                ' * Averiguar el punto bajo que haga de aguas arriba
                PP_1 = (KK - 1) * 2
                While PCE_1(PP_1) > 0.0001
                    PP_1 = PP_1 - 1
                End While
                AKK2 = PP_1

                ESEPPO = CInt(SING(3, KK))

                LT = YCON(AKK2) - YCON(AKK1)
                VARCEN(5, ESEPPO) = LT - PCE_1(AKK2 + 1) - VARCEN(3, ESEPPO)
                VARCEN(6, ESEPPO) = QE * VARCEN(5, ESEPPO) * 0.736 * VARCEN(1, ESEPPO) * VARCEN(2, ESEPPO) / 75

            End If
        Next

    End Sub

    ''' <summary>
    ''' Inserts each position in NPP into the mesh as a new pair of points. It finds the first mesh
    ''' point at or beyond the position (within 0.001), and every per-point array grows by two and
    ''' shifts right. SING gets a zero column carrying the position. The pair takes YCON, PCE_1 and
    ''' PTR interpolated between its neighbours, and PM −10. One pair is inserted per NPP value.
    ''' </summary>
    Private Sub NNUEVOS(ByVal NPP() As Single)

        ' CREACION DE NUEVOS PUNTOS POR NN	( EXCEPTO EN C.C. Y O.O. )
        Dim I_1, NIN, JJCM As Integer
        Dim OOB As Boolean

        For I_1 = 1 To NPP.GetUpperBound(0)
            NIN = 1
            OOB = False

            While NIN <= NPUNTOS And Not OOB
                If NPP(I_1) - XDIS(NIN) < 0.001 Then
                    NPUNTOS = NPUNTOS + 2

                    ReDim Preserve XDIS(NPUNTOS)
                    ReDim Preserve PCE_1(NPUNTOS)
                    ReDim Preserve PM(NPUNTOS)
                    ReDim Preserve YCON(NPUNTOS)
                    ReDim Preserve PTR(NPUNTOS)

                    For JJCM = NPUNTOS To NIN + 2 Step -1
                        XDIS(JJCM) = XDIS(JJCM - 2)
                        YCON(JJCM) = YCON(JJCM - 2)
                        PCE_1(JJCM) = PCE_1(JJCM - 2)
                        PM(JJCM) = PM(JJCM - 2)
                        PTR(JJCM) = PTR(JJCM - 2)
                    Next


                    Dim pp_2 As Integer = NPUNTOS \ 2
                    ReDim Preserve SING(3, pp_2)

                    Dim PP_1 As Integer = (Int(NIN / 2) + 1)
                    For JJCM = pp_2 To PP_1 + 1 Step -1
                        SING(0, JJCM) = SING(0, JJCM - 1)
                        SING(1, JJCM) = SING(1, JJCM - 1)

                        SING(2, JJCM) = SING(2, JJCM - 1)
                        SING(3, JJCM) = SING(3, JJCM - 1)
                    Next


                    SING(0, PP_1) = 0
                    SING(1, PP_1) = 0
                    SING(2, PP_1) = NPP(I_1)
                    SING(3, PP_1) = 0

                    XDIS(NIN) = NPP(I_1)
                    XDIS(NIN + 1) = NPP(I_1)

                    ' Example: neighbours at 100 and 200 and a new point at 140 give PROP 0.4.
                    Dim PROP = (XDIS(NIN) - XDIS(NIN - 1)) / (XDIS(NIN + 2) - XDIS(NIN - 1))
                    YCON(NIN) = (YCON(NIN + 2) - YCON(NIN - 1)) * PROP + YCON(NIN - 1)

                    YCON(NIN + 1) = YCON(NIN)

                    PCE_1(NIN) = (PCE_1(NIN + 2) - PCE_1(NIN - 1)) * PROP + PCE_1(NIN - 1)
                    PCE_1(NIN + 1) = PCE_1(NIN)

                    PTR(NIN) = (PTR(NIN + 2) - PTR(NIN - 1)) * PROP + PTR(NIN - 1)
                    PTR(NIN + 1) = PTR(NIN)

                    PM(NIN) = -10
                    PM(NIN + 1) = PM(NIN)

                    OOB = True
                End If
                NIN = NIN + 1
            End While
        Next

    End Sub

    ''' <summary>
    ''' Golden-section search over flows 0 to 1000 for the flow at which the conduit's head loss
    ''' matches HGEO. RECONELI(CONDUC, 0) holds the number of stretches and the next columns their
    ''' ACE indices. Losses are FnHp summed over those stretches, using length plus nLongE plus an
    ''' L_D term, plus an exit term from the last stretch's diameter. It stops when 0.618 of the
    ''' width is at most nTol or after 100 passes, and returns the midpoint. The first pass probes
    ''' 381.966 and 618.034.
    ''' </summary>
    Private Function OPTQQ(ByVal CONDUC As Integer, ByVal HGEO As Single, ByVal RECONELI(,) As Integer) As Single
        Dim dif1, DEOT, DE0B, RAD1, RAD2, PERDI As Single
        Dim tramosCond, tt1 As Integer
        Dim JCM, KCM, t1 As Single
        Dim DE0A, DENU1 As Single
        Dim iter As Single
        Dim CONTITER As Integer

        OPTQQ = 0

        DE0A = 0
        DE0B = 1000
        HGEO = Abs(HGEO)

        dif1 = nTol
        iter = 100
        DEOT = 100
        CONTITER = 0

        Dim P1 As Single
        Dim P2 As Single
        Dim A As Single

        While Abs(DEOT) > dif1 And CONTITER < iter

            DEOT = 0.618034 * (DE0B - DE0A)
            CONTITER = CONTITER + 1
            JCM = DE0B - DEOT
            KCM = DE0A + DEOT


            'SUMARIO ALTURAS MANOMÉTRICAS
            P1 = 0
            P2 = 0

            'NUMERO DE TRAMOS CON LOS CAUDALES JCM Y KCM
            For tramosCond = 1 To RECONELI(CONDUC, 0)
                tt1 = RECONELI(CONDUC, tramosCond)
                t1 = ACE(1, tt1) + ACE(2, tt1) + SING(1, tt1) * ACE(3, tt1) / 1000
                DENU1 = ACE(3, tt1)
                A = ACE(7, tt1)

                P1 = P1 + FnHp(JCM, DENU1, t1, A)
                P2 = P2 + FnHp(KCM, DENU1, t1, A)


            Next


            'CONDICION DE SALIDA DE FUNCION OPTQ
            PERDI = (JCM / 1000) ^ 2 * 0.0826269 / (DENU1 / 1000) ^ 4

            P1 = P1 + PERDI

            PERDI = (KCM / 1000) ^ 2 * 0.0826269 / (DENU1 / 1000) ^ 4

            P2 = P2 + PERDI

            RAD1 = Abs(P1 - HGEO)
            RAD2 = Abs(P2 - HGEO)

            ' Keeps the side whose probe misses HGEO by less.
            If RAD2 < RAD1 Then
                DE0A = JCM
            Else
                DE0B = KCM
            End If
        End While

        OPTQQ = (JCM + KCM) / 2

    End Function

    ''' <summary>
    ''' Lays out two mesh points per ACE stretch at the same x. The odd point holds the local loss,
    ''' using L_D times diameter / 1000 as length; the even point holds the friction loss over
    ''' length plus nLongE. A stretch's x is the previous x plus the previous stretch's length, so
    ''' stretch 1 sits at 0 and stretch 2 at ACE(1, 1).
    ''' </summary>
    Private Sub PCARGA()

        Dim PP_1, KK, I_1 As Integer
        Dim HPER, HPERI, ALT_2, ALT_1 As Single


        PP_1 = 1

        KK = ACE.GetUpperBound(1)
        XDIS(0) = 0
        HPERI = 0

        For I_1 = 1 To KK

            HPER = FnVel(QE, ACE(3, I_1))
            ALT_2 = FnRe(HPER, ACE(3, I_1))
            ALT_1 = SING(1, I_1) * ACE(3, I_1) / 1000
            PCE_1(PP_1) = FnHp(QE, ACE(3, I_1), ALT_1, ACE(7, I_1))
            XDIS(PP_1) = XDIS(PP_1 - 1) + HPERI
            PP_1 = PP_1 + 1

            ALT_1 = ACE(1, I_1) + ACE(2, I_1)
            PCE_1(PP_1) = FnHp(QE, ACE(3, I_1), ALT_1, ACE(7, I_1))
            XDIS(PP_1) = XDIS(PP_1 - 1)
            PP_1 = PP_1 + 1


            HPERI = ACE(1, I_1)
        Next

    End Sub


    ''' <summary>
    ''' Keeps, in order, the hammer positions that are not within 0.001 of any mesh x; these are the
    ''' points LCARGA adds.
    ''' </summary>
    Private Sub PCOMUN(ByVal XDGA() As Single, ByRef NPUN() As Single)

        ' PUNTOS DEL GOLPE DE ARIETE QUE NO COINCIDEN CON LOS DE LA CONDUCCION
        Dim I_1, J_1, N_1, ESTA As Integer
        Dim nn As Integer = XDGA.GetUpperBound(0)

        ESTA = 0
        N_1 = 0
        ReDim NPUN(nn)

        For J_1 = 1 To nn
            ESTA = 0
            I_1 = 1
            While I_1 <= NPUNTOS And ESTA = 0
                If Abs(XDGA(J_1) - XDIS(I_1)) < 0.001 Then ESTA = 1
                I_1 = I_1 + 1
            End While

            If ESTA = 0 Then
                N_1 = N_1 + 1
                NPUN(N_1) = XDGA(J_1)
            End If
        Next

        ReDim Preserve NPUN(N_1)

    End Sub


    ''' <summary>
    ''' Splits the stretches into conduits. Each starts at a code 38 or 39 point and takes the
    ''' following stretches until the next such point or the last stretch, which is not included.
    ''' For each conduit it takes the elevation drop from the stretch before the start to its end.
    ''' OPTQQ finds the flow that drop drives, with 0.001 for a level conduit. Returns the smallest,
    ''' or 10000 when there is no conduit.
    ''' </summary>
    Private Function QGRAV() As Single
        Dim igr, NTRARE1 As Integer
        Dim HINI, HFIN, dif, optimo, QMINIMO As Single
        Dim qSi, NTRARE, ncond As Integer
        Dim OOB_1 As Boolean
        Dim tra1, tra2, cont_1 As Integer

        Dim SISTIE1(,) As Integer

        qSi = ACE.GetUpperBound(1)

        ReDim SISTIE1(qSi, qSi)

        ncond = 0

        cont_1 = 1

        Do While cont_1 <= qSi

            tra1 = 1
            tra2 = 1

            If (SING(0, cont_1) = 38) Or (SING(0, cont_1) = 39) Then

                ncond = ncond + 1

                SISTIE1(ncond, tra1) = cont_1
                tra1 = tra1 + 1
                OOB_1 = False
                tra2 = cont_1 + 1
                Do While Not (OOB_1) And (tra2 <= qSi)

                    If (SING(0, tra2) = 38) Or (SING(0, tra2) = 39) Or (tra2 = qSi) Then
                        OOB_1 = True
                    Else
                        SISTIE1(ncond, tra1) = tra2
                        tra1 = tra1 + 1
                    End If

                    tra2 = tra2 + 1

                Loop

                tra1 = tra1 - 1
                SISTIE1(ncond, 0) = tra1
            End If


            ' tra1 is 1 for a stretch that starts no conduit, else the conduit's length, so the
            ' scan jumps past the conduit.
            cont_1 = cont_1 + tra1

        Loop


        '-------------------------------------------------

        QMINIMO = 10000
        For igr = 1 To ncond
            NTRARE1 = SISTIE1(igr, 1)
            NTRARE = NTRARE1 + SISTIE1(igr, 0) - 1

            HINI = ACE(5, NTRARE1 - 1)

            HFIN = ACE(5, NTRARE)


            dif = HINI - HFIN


            If dif = 0 Then
                optimo = 0.001
            Else

                optimo = OPTQQ(igr, dif, SISTIE1)
            End If


            If optimo < QMINIMO Then
                QMINIMO = optimo

            End If


        Next
        QGRAV = QMINIMO

    End Function


    ''' <summary>
    ''' Turns the chosen tariff's results into report values and stores a new clsResultados in
    ''' misResultados(0). It converts monthly period hours to daily hours and builds the energy,
    ''' volume and cost tables, the investment annuities, the summary TARIENER and the hammer
    ''' maxima, all formatted as strings. It also sets module fields that LlamaCalculos checks:
    ''' PORCAP, VELS, VELMIN, VELMAX, PMAX, PETEN and RENTC.
    ''' </summary>
    Private Sub SALIDAS(ByVal laTarifaSel As clsTarifa, _
        ByVal PER(,,) As Single, ByVal TPOT(,) As Single, ByVal TENE(,) As Single, ByVal TREAC(,) As Single, _
        ByVal PREAC As Single, ByVal PFAC As Single, ByVal CLT As Single, ByVal TC As Single, ByVal XTOF() As Single, ByVal LSAL(,) As Single)

        Dim H, MALME, PMAXACUM As Single
        Dim SPC As Single
        Dim cosPoten As Single = datosIxsavel.nCos_1.ToNumber
        Dim CRIAGU, QH, HMTEXT As Single
        Dim DISNAN() As Single
        Dim CAGUA, CENER, kVAR, KW, RAZONE As Single
        Dim VARSIN(,) As Single
        Dim NPERI, nPeELEM As Integer
        Dim CUADAL As Single
        Dim DIA, KCM As Integer
        Dim PMAXIMO As Single
        Dim resPun As clsResultados
        Dim ANOS As Single
        Dim AñoTari As Integer
        Dim NTRAMOS As Integer = ACE.GetUpperBound(1)
        AñoTari = laTarifaSel.TuDeQuienEres.Año
        Dim ib As Integer = If(DateTime.IsLeapYear(AñoTari), 366, 365)
        Dim ndiasMesTari, nInver As Integer
        Dim COEFA As Single
        Dim TT, COS, COT As Double
        Dim PC, PotenR, JP As Single
        Dim CRINI As String
        Dim VMT, ANU, ValInver, SEACAL, SECCACU, SH, SHSON As Single
        Dim PERHOR(9, 13) As Single
        Dim Dosnel() As Single
        Dim ACUCEN, COSTOT, IVA, TAGUA As Single
        Dim POTLI(,) As Single
        Dim TARIENER(,) As String
        Dim KWB, KWANU As Single
        Dim oInv As funDeclara.LaInversion
        Dim i, j, l, iPit As Integer

        ' ******* SALIDAS *************

        PORCAP = 0

        nPeELEM = laTarifaSel.IDE

        For NPERI = 1 To 12

            ndiasMesTari = DateTime.DaysInMonth(AñoTari, NPERI)
            PERHOR(7, NPERI) = 0

            For DIA = 1 To 6
                ' Daily hours per period from the month's total; row 7 is the day's total.
                PERHOR(DIA, NPERI) = PER(nPeELEM, DIA, NPERI) / ndiasMesTari

                PERHOR(7, NPERI) = PERHOR(7, NPERI) + PERHOR(DIA, NPERI)

            Next


            ' A day over 24 hours is scaled back proportionally, so 30 hours become 24 with each
            ' period multiplied by 0.8; the total is then capped at 24.
            If PERHOR(7, NPERI) > 24 Then
                TT = 24 / PERHOR(7, NPERI)
                PERHOR(7, NPERI) = 0

                For DIA = 1 To 6
                    PERHOR(DIA, NPERI) = System.Math.Round(PERHOR(DIA, NPERI) * TT, 2)
                    PERHOR(7, NPERI) = PERHOR(7, NPERI) + PERHOR(DIA, NPERI)
                Next
            End If
            PERHOR(7, NPERI) = fMin(24.0F, PERHOR(7, NPERI))

            If PERHOR(7, NPERI) > PORCAP Then
                PORCAP = PERHOR(7, NPERI)
            End If


        Next

        PERHOR(7, 13) = 0

        For DIA = 1 To 6
            PERHOR(DIA, 13) = PER(nPeELEM, DIA, 13)
            PERHOR(7, 13) = PERHOR(7, 13) + PERHOR(DIA, 13)
        Next

        PERHOR(8, 13) = 0
        PERHOR(9, 13) = 0

        For DIA = 1 To 12
            ndiasMesTari = DateTime.DaysInMonth(AñoTari, DIA)
            ' Monthly energy (row 8) and volume (row 9) are daily hours × PACT or × QE · 3.6,
            ' times the days; 10 hours, PACT 20 and 30 days give 6000.
            PERHOR(8, DIA) = PERHOR(7, DIA) * (PACT) * ndiasMesTari
            PERHOR(9, DIA) = PERHOR(7, DIA) * QE * 3.6 * ndiasMesTari

            PERHOR(8, 13) = PERHOR(8, 13) + PERHOR(8, DIA)
            PERHOR(9, 13) = PERHOR(9, 13) + PERHOR(9, DIA)
        Next


        ReDim Dosnel(8)

        ReDim POTLI(6, 7)

        ' POTLI per period: 1 average power price, 2 power cost, 3 hours × PACT, 4 average energy
        ' price, 5 energy cost, 6 reactive amount, 7 reactive cost.
        For DIA = 1 To laTarifaSel.numPer

            POTLI(DIA, 2) = TPOT(DIA, 13)
            POTLI(DIA, 3) = PERHOR(DIA, 13) * PACT
            POTLI(DIA, 5) = TENE(DIA, 13)
            POTLI(DIA, 6) = If(PREAC = 0, 0, TREAC(DIA, 13) / PREAC)
            POTLI(DIA, 7) = TREAC(DIA, 13)
            COS = 0
            COT = 0

            For NPERI = 1 To 12
                COS = COS + laTarifaSel.aCostPot(NPERI, DIA)
                COT = COT + laTarifaSel.aCostEne(NPERI, DIA)
            Next

            POTLI(DIA, 1) = COS / 12
            POTLI(DIA, 4) = COT / 12


            Dosnel(1) = Dosnel(1) + POTLI(DIA, 2)
            Dosnel(2) = Dosnel(2) + POTLI(DIA, 5)
            Dosnel(3) = Dosnel(3) + POTLI(DIA, 7)

        Next

        ' Example: subtotal 1000 with Impuesto 5 gives 50 and 1050; Alquiler 30 and IVA 21 then
        ' give 1080 × 1.21 = 1306.80.
        Dosnel(4) = Dosnel(1) + Dosnel(2) + Dosnel(3)
        Dosnel(5) = Dosnel(4) * (laTarifaSel.TuDeQuienEres.Impuesto) / 100
        Dosnel(6) = Dosnel(4) + Dosnel(5)
        Dosnel(7) = laTarifaSel.TuDeQuienEres.Alquiler
        Dosnel(8) = (Dosnel(6) + Dosnel(7)) * (1 + laTarifaSel.TuDeQuienEres.IVA / 100)


        ReDim VARSIN(5, 13)

        VARSIN(5, 13) = 0
        VARSIN(1, 13) = 0
        VARSIN(2, 13) = 0
        VARSIN(4, 13) = 0

        KWB = PERHOR(9, 13)
        KWANU = PERHOR(8, 13)

        For NPERI = 1 To 12
            ndiasMesTari = DateTime.DaysInMonth(AñoTari, NPERI)

            VARSIN(1, NPERI) = 0
            VARSIN(2, NPERI) = 0
            VARSIN(4, NPERI) = 0
            VARSIN(3, NPERI) = 0
            VARSIN(5, NPERI) = 0


            For DIA = 1 To laTarifaSel.numPer

                KW = PERHOR(DIA, NPERI) * ndiasMesTari * PACT

                ' Monthly power cost spreads each period's price times PFAC evenly over 12 months.
                VARSIN(2, NPERI) = VARSIN(2, NPERI) + laTarifaSel.aCostPot(NPERI, DIA) * PFAC / 12

                VARSIN(1, NPERI) = VARSIN(1, NPERI) + KW * laTarifaSel.aCostEne(NPERI, DIA)

                If laTarifaSel.bReactiva And datosIxsavel.bConReactiva And cosPoten < 0.95 Then

                    If laTarifaSel.numPer < 3 Or (laTarifaSel.numPer = 3 And DIA <> 3) Or (laTarifaSel.numPer = 6 And DIA <> 6) Then

                        VARSIN(3, NPERI) = KW * ((1 / (cosPoten ^ 2) - 1) ^ 0.5) - 0.33 * KW
                        VARSIN(4, NPERI) = VARSIN(4, NPERI) + (VARSIN(3, NPERI) * PREAC)
                    End If
                End If

            Next

            VARSIN(5, NPERI) = VARSIN(1, NPERI) + VARSIN(2, NPERI) + VARSIN(4, NPERI)
            VARSIN(5, 13) = VARSIN(5, 13) + VARSIN(5, NPERI)
            VARSIN(1, 13) = VARSIN(1, 13) + VARSIN(1, NPERI)
            VARSIN(2, 13) = VARSIN(2, 13) + VARSIN(2, NPERI)
            VARSIN(4, 13) = VARSIN(4, 13) + VARSIN(4, NPERI)
        Next

        '***INCLUSION IMPUESTO*********

        For NPERI = 1 To 13
            ' Impuesto is applied to every month and to the year column 13.
            VARSIN(5, NPERI) = VARSIN(5, NPERI) * (1 + laTarifaSel.TuDeQuienEres.Impuesto / 100)
        Next

        nInver = datosIxsavel.misInversiones.Count
        IVA = 0
        TAGUA = 0
        ReDim DISNAN(nInver)
        nInver = 0

        For Each oInv In datosIxsavel.misInversiones
            nInver = nInver + 1
            ValInver = CSng(oInv.interes.ToNumber) / 100
            TAGUA = TAGUA + CSng(oInv.capital.ToNumber)

            ANOS = oInv.agnus.ToNumber

            ' This is the annuity of the capital over ANOS years at rate ValInver. Example: 10,000
            ' at 5 % over 10 years gives 1,295.05. An interest of 0 spreads the capital evenly over
            ' the years.
            If ValInver = 0 Then
                DISNAN(nInver) = Math.Round(CSng(oInv.capital.ToNumber) / ANOS, 2)
            Else
                DISNAN(nInver) = Math.Round(CSng(oInv.capital.ToNumber) * ValInver * ((1 + ValInver) ^ ANOS) / (((ValInver + 1) ^ ANOS) - 1), 2)
            End If

            IVA = IVA + DISNAN(nInver)

        Next

        ' Adds the yearly annuities to the taxed bill; the code 39 total ACUCEN is subtracted
        ' further down.
        COSTOT = Dosnel(6) + IVA

        '*************************
        ' DEPRESION

        PC = PCE_1(2) - PCE_1(3)
        ' PotenR is the accumulated loss at the first point less the borehole part PC.
        PotenR = LSAL(6, 1) - PC

        '******************************

        ReDim TARIENER(2, 22)

        TARIENER(1, 1) = datosIxsavel.nPne
        TARIENER(2, 1) = ""
        TARIENER(1, 2) = ""
        TARIENER(2, 2) = Math.Round(DIES, 2).ToString

        TARIENER(1, 3) = ""

        TARIENER(2, 3) = Math.Round(PC, 2).ToString

        HMTEXT = PC + DIES + CSng(datosIxsavel.nPne.ToNumber)

        TARIENER(1, 4) = ""
        TARIENER(2, 4) = Math.Round(HMTEXT, 2).ToString

        VELS = FnVel(QE, ACE(3, 1))

        TARIENER(1, 5) = ""
        TARIENER(2, 5) = Math.Round(VELS, 2).ToString

        If NTRAMOS > 0 Then

            CRIAGU = -10000

            For NPERI = 1 To NTRAMOS
                If ACE(5, NPERI) > CRIAGU Then CRIAGU = ACE(5, NPERI)
            Next
            H = CRIAGU - ACE(5, 1)
            TARIENER(1, 6) = Math.Round(H, 2).ToString
        Else
            TARIENER(1, 6) = ""
        End If

        ' H stays 0 when there are no stretches.
        QH = H + PotenR
        TARIENER(2, 6) = ""
        TARIENER(1, 7) = ""
        TARIENER(1, 8) = datosIxsavel.nHm

        If NTRAMOS = 1 Then
            TARIENER(2, 7) = ""
            TARIENER(2, 8) = ""
        Else
            TARIENER(2, 7) = Math.Round(PotenR, 2).ToString
            TARIENER(2, 8) = Math.Round(QH, 2).ToString
        End If


        ' The '*' marks which value was used: the given nHm when present, otherwise the computed
        ' one.
        If TARIENER(1, 8) <> "" Then
            TARIENER(1, 8) = TARIENER(1, 8) & "*"
        Else
            TARIENER(2, 8) = TARIENER(2, 8) & "*"
        End If


        TARIENER(1, 9) = ""
        TARIENER(2, 9) = ""

        ' VELMIN and VELMAX cover stretches 2 onward and are updated only when there is more than
        ' one stretch.
        If NTRAMOS > 1 Then

            VELMIN = 100000
            VELMAX = 0

            For i = 2 To NTRAMOS
                JP = FnVel(QE, ACE(3, i))
                If JP < VELMIN Then VELMIN = JP
                If JP > VELMAX Then VELMAX = JP
            Next
        End If

        TARIENER(1, 9) = Math.Round(VELMIN, 2).ToString
        TARIENER(2, 9) = Math.Round(VELMAX, 2).ToString

        TARIENER(1, 10) = ""

        If datosIxsavel.nHm = "" Then
            TARIENER(2, 10) = Math.Round(HMTEXT + QH, 2).ToString
        Else
            TARIENER(2, 10) = Math.Round(HMTEXT + datosIxsavel.nHm.ToNumber, 2).ToString
        End If

        ' Hammer maxima: SH and PMAX from point 4 on, SHSON and JP over the first three points.
        SH = 0
        PMAX = 0
        For j = 4 To LSAL.GetUpperBound(1)
            If LSAL(7, j) > SH Then SH = LSAL(7, j)
            If LSAL(9, j) > PMAX Then PMAX = LSAL(9, j)
        Next

        SHSON = 0

        JP = 0
        For i = 1 To 3
            If LSAL(7, i) > SHSON Then SHSON = LSAL(7, i)
            If LSAL(9, i) > JP Then JP = LSAL(9, i)
        Next

        TARIENER(1, 11) = datosIxsavel.nR_4
        TARIENER(2, 11) = ""


        If datosIxsavel.nR_2 <> "" Then
            SPC = datosIxsavel.nR_2.ToNumber
            If laTarifaSel.AltaTension Then
                TARIENER(1, 12) = Math.Round(PACT * RENTRA * (1 - SPC / 100) * 1000, 2).ToString
            Else
                TARIENER(1, 12) = Math.Round(PACT * (1 - SPC / 100) * 1000, 2).ToString
            End If
        Else
            TARIENER(1, 12) = ""
        End If

        If PCAB = -1 Then
            TARIENER(2, 12) = ""
        Else
            TARIENER(2, 12) = Math.Round(PCAB * 1000, 2).ToString
        End If

        If datosIxsavel.nR_1 = "" Then

            If TARIENER(1, 12) <> "" Then
                TARIENER(1, 12) = TARIENER(1, 12) & "*"
            Else
                TARIENER(2, 12) = TARIENER(2, 12) & "*"
            End If
        End If


        TARIENER(1, 13) = datosIxsavel.nR_3

        TARIENER(2, 13) = ""
        If Not laTarifaSel.AltaTension And Not (RENTC = -1) Then
            RENTC = RENTC / RENTRA
        End If

        TARIENER(1, 14) = datosIxsavel.nR_1
        If RENTC = -1 Then
            TARIENER(2, 14) = ""
        Else

            TARIENER(2, 14) = Math.Round(RENTC * 100, 2).ToString
        End If

        If TARIENER(1, 14) <> "" Then
            TARIENER(1, 14) = TARIENER(1, 14) & "*"
        Else
            TARIENER(2, 14) = TARIENER(2, 14) & "*"
        End If

        TARIENER(1, 15) = datosIxsavel.nTen
        PETEN = -1

        ' The voltage drop is computed only when voltage, cos, a current, a section and a length
        ' are all available. The copper and aluminium parts each need their own length.
        If Not (datosIxsavel.nTen = "") And Not (datosIxsavel.nCos_2 = "") And
           (Not (INTENC = -1) Or Not (datosIxsavel.nInt = "")) And
           (Not (datosIxsavel.nSeccCu = "") Or Not (SECC = -1) Or Not (datosIxsavel.nSeccAl = "") Or Not (SEAC = -1)) And
           (Not (datosIxsavel.nLongCu = "") Or Not (datosIxsavel.nLongAl = "")) Then

            If Not (datosIxsavel.nInt = "") Then
                CUADAL = datosIxsavel.nInt.ToNumber
            Else
                CUADAL = INTENC
            End If

            If Not (datosIxsavel.nLongCu = "") Then
                If Not (datosIxsavel.nSeccCu = "") Then
                    SECCACU = datosIxsavel.nSeccCu.ToNumber
                Else
                    SECCACU = SECC
                End If
                ' The copper factor is 0.03093 with bTipoAr and 0.02062 otherwise; aluminium uses
                ' 0.04949.
                PMAXIMO = If(datosIxsavel.bTipoAr, 0.03093, 0.02062)

                PMAXACUM = PMAXIMO * CSng(datosIxsavel.nLongCu.ToNumber) * CUADAL * CSng(datosIxsavel.nCos_2.ToNumber) / SECCACU

            End If

            If Not (datosIxsavel.nLongAl = "") Then
                If Not (datosIxsavel.nSeccAl = "") Then
                    SEACAL = datosIxsavel.nSeccAl.ToNumber
                Else
                    SEACAL = SEAC
                End If

                MALME = 0.04949 * CSng(datosIxsavel.nLongAl.ToNumber) * CUADAL * CSng(datosIxsavel.nCos_2.ToNumber) / SEACAL

            End If

            PETEN = PMAXACUM + MALME
        End If
        If PETEN = -1 Then
            TARIENER(2, 15) = ""
        End If

        If PETEN <> -1 Then
            TARIENER(2, 15) = Math.Round(PETEN, 2).ToString
        End If


        TARIENER(1, 16) = datosIxsavel.nCos_2

        TARIENER(2, 16) = ""

        TARIENER(1, 17) = datosIxsavel.nInt
        If INTENC = -1 Then
            TARIENER(2, 17) = ""
        Else

            TARIENER(2, 17) = Math.Round(INTENC, 2).ToString
        End If

        TARIENER(1, 18) = datosIxsavel.nSeccCu
        If SECC = -1 Then
            TARIENER(2, 18) = ""
        Else
            TARIENER(2, 18) = Math.Round(SECC, 2).ToString
        End If

        TARIENER(1, 22) = datosIxsavel.nSeccAl
        If SEAC = -1 Then
            TARIENER(2, 22) = ""
        Else
            TARIENER(2, 22) = Math.Round(SEAC, 2).ToString
        End If

        TARIENER(1, 19) = If(datosIxsavel.bTipoAr, "D", "E")
        TARIENER(2, 19) = ""

        If datosIxsavel.nCos_2 <> "" Then
            VMT = 1.25 * PACT / CSng(datosIxsavel.nCos_2.ToNumber)
            If Not laTarifaSel.AltaTension Then VMT = VMT / RENTRA

        Else

            VMT = -1
        End If

        TARIENER(1, 20) = datosIxsavel.nPotTrans

        If VMT = -1 Then
            TARIENER(2, 20) = ""
        Else
            TARIENER(2, 20) = Math.Round(VMT, 2).ToString
        End If


        If cosPoten > 0 Then
            ANU = PACT * ((1 / (cosPoten ^ 2) - 1) ^ 0.5)
        Else
            ANU = 0
        End If

        ' ANU is the reactive power at cosPoten; subtracting PACT × 0.32868... and the boolean
        ' term leave only a positive remainder, else 0.
        kVAR = ANU - PACT * 0.32868410517886323
        kVAR = -kVAR * (kVAR > 0)

        TARIENER(1, 21) = ""
        TARIENER(2, 21) = Math.Round(kVAR, 2).ToString

        For l = 1 To 2

            For iPit = 1 To 22

                ' Pads every cell to 8 characters, adding a trailing space unless it ends in '*'.
                ' Blank cells become '  ---   ', except in the listed positions.
                If Not (Right(TARIENER(l, iPit), 1) = "*") Then
                    TARIENER(l, iPit) = TARIENER(l, iPit) & " "
                End If

                For KCM = 1 To (8 - Len(TARIENER(l, iPit)))
                    TARIENER(l, iPit) = " " & TARIENER(l, iPit)
                Next


                If Not ((l = 2) And ((iPit = 1) Or (iPit = 6) Or (iPit = 11) Or (iPit = 13) Or (iPit = 16) Or (iPit = 19))) Then
                    If Not ((l = 1) And ((iPit = 5) Or (iPit = 2) Or (iPit = 3) Or (iPit = 4) Or (iPit = 10) Or (iPit = 7) Or (iPit = 9) Or (iPit = 21))) Then

                        If (TARIENER(l, iPit) = "        ") Then TARIENER(l, iPit) = "  ---   "
                    End If
                End If

            Next
        Next


        If datosIxsavel.nCapaDepo = "" Then
            CRINI = "---"
        Else

            ' Tank size for up to 8 hours of the longest pumping day: 10 hours at QE 10 gives 8 ×
            ' 36 = 288. It is shown as '--' when larger than the given tank.
            PORCAP = -((PORCAP <= 8) * PORCAP + (PORCAP > 8) * 8) * QE * 3.6

            CRINI = Math.Round(PORCAP).ToString

            If Val(CRINI) > CSng(datosIxsavel.nCapaDepo.ToNumber) Then CRINI = "--"
        End If

        ' Energy per volume, then cost per volume and cost per energy.
        RAZONE = KWANU / KWB

        CAGUA = Dosnel(6) / KWB
        CENER = Dosnel(6) / KWANU

        resPun = New clsResultados(datosIxsavel)
        With resPun
            ' XTRANS rewrites the XTOF array in place, and arrays are references, so .XTOF,
            ' assigned next, holds the converted distances.
            .misPuntos = XTRANS(XTOF, LSAL)
            .XTOF = XTOF
            .LSAL = LSAL
            .sCapaDepo = If(datosIxsavel.nCapaDepo.ToNumber() <= 0, .sNula, fFormato(datosIxsavel.nCapaDepo.ToNumber, "#,###,##0.##"))

            .laTarifaSel = laTarifaSel.clonaClase()
            .sTarifa = laTarifaSel.Nombre
            .sTipoDiscri = ""
            .bReactiva = datosIxsavel.bConReactiva And laTarifaSel.bReactiva
            .sPotActiva = fFormato(PACT, "0.00")
            .sPotContra = fFormato(PCON, "0.00")
            .sPotAfactu = fFormato(PFAC, "0.00")
            .sCaudal = fFormato(QE, "0.00")

            ReDim .TABRES(PERHOR.GetUpperBound(0), PERHOR.GetUpperBound(1))

            For iPit = 1 To PERHOR.GetUpperBound(0)
                For j = 1 To PERHOR.GetUpperBound(1)
                    ' Rows 8 and 9 (energy and volume) are shown as whole numbers; rows 1 to 7
                    ' have two decimals.
                    If iPit > 7 Then
                        .TABRES(iPit, j) = fFormato(CSng(Math.Round(PERHOR(iPit, j))), "###,##0")
                    Else
                        .TABRES(iPit, j) = fFormato(CSng(Math.Round(PERHOR(iPit, j), 2)), "###,##0.00")

                    End If
                Next

            Next

            ReDim .TPER(POTLI.GetUpperBound(0), POTLI.GetUpperBound(1))

            For DIA = 1 To laTarifaSel.numPer
                For j = 1 To 7
                    If j = 1 Or j = 4 Then
                        .TPER(DIA, j) = fFormato(CSng(Math.Round(POTLI(DIA, j), 6)), "###,##0.0#####")
                    Else
                        .TPER(DIA, j) = fFormato(CSng(Math.Round(POTLI(DIA, j), 2)), "###,##0.00")
                    End If
                Next
            Next

            ' Without per-period power billing the second period's power cells are left blank.
            If Not (laTarifaSel.bPotPorPer) Then
                .TPER(2, 1) = ""
                .TPER(2, 2) = ""
                .TPER(2, 3) = ""
            End If

            .sH_PREAC = APLI_GENE_ITEM_TOTAL & "(" & PREAC.ToString & " €/kVArh)"


            ReDim .TANUAL(Dosnel.GetUpperBound(0))

            For i = 1 To Dosnel.GetUpperBound(0)
                .TANUAL(i) = If(Dosnel(i) = 0, .sNula, fFormato(Dosnel(i), "#,###,##0.00"))
            Next


            .IMPUES = laTarifaSel.TuDeQuienEres.Impuesto.ToString

            ReDim .ANU(DISNAN.GetUpperBound(0))

            For i = 1 To DISNAN.GetUpperBound(0)
                .ANU(i) = fFormato(DISNAN(i), "#,###,##0.00")
            Next

            .TOTINV = If(TAGUA = 0, .sNula, fFormato(TAGUA, "#,###,##0.00"))
            .TOTANU = If(IVA = 0, .sNula, fFormato(IVA, "#,###,##0.00"))

            ' COEFA is yearly volume over hourly volume, the pumping hours in a year. VARCEN row 7
            ' is row 6 times those hours and row 8 is that times row 4; the sum is taken off the
            ' total cost.
            COEFA = PERHOR(9, 13) / (QE * 3.6)
            ACUCEN = 0

            ReDim .VARCEN(VARCEN.GetUpperBound(0), VARCEN.GetUpperBound(1))


            For NPERI = 1 To VARCEN.GetUpperBound(1)
                .VARCEN(1, NPERI) = fFormato(VARCEN(1, NPERI), "#,###,##0.00")
                .VARCEN(2, NPERI) = fFormato(VARCEN(2, NPERI), "#,###,##0.00")
                .VARCEN(3, NPERI) = fFormato(VARCEN(3, NPERI), "#,###,##0.00")
                .VARCEN(4, NPERI) = fFormato(VARCEN(4, NPERI), "#,###,##0.00")
                .VARCEN(5, NPERI) = fFormato(VARCEN(5, NPERI), "#,###,##0.00")
                .VARCEN(6, NPERI) = fFormato(VARCEN(6, NPERI), "#,###,##0.00")
                VARCEN(7, NPERI) = COEFA * VARCEN(6, NPERI)
                .VARCEN(7, NPERI) = fFormato(VARCEN(7, NPERI), "#,###,##0.00")
                VARCEN(8, NPERI) = VARCEN(7, NPERI) * VARCEN(4, NPERI)
                .VARCEN(8, NPERI) = fFormato(VARCEN(8, NPERI), "#,###,##0.00")
                ACUCEN = ACUCEN + VARCEN(8, NPERI)
            Next

            .TOTALCENT = If(ACUCEN = 0, .sNula, fFormato(ACUCEN, "#,###,##0.00"))

            COSTOT = COSTOT - ACUCEN

            .TOTALCOS = If(COSTOT = 0, .sNula, fFormato(COSTOT, "#,###,##0.00"))

            .nPne = fFormato(TARIENER(1, 1), "#,###,##0.00")
            .nHg = fFormato(TARIENER(1, 6), "#,###,##0.00")
            .nHm = fFormato(TARIENER(1, 8), "#,###,##0.00")
            .VELS = fFormato(TARIENER(2, 5), "#,###,##0.00")
            .ND = fFormato(TARIENER(2, 2), "#,###,##0.00")
            .PC = fFormato(TARIENER(2, 3), "#,###,##0.00")
            .nHmCalc = fFormato(TARIENER(2, 4), "#,###,##0.00")
            .VELMIN = fFormato(TARIENER(1, 9), "#,###,##0.00")
            .VELMAX = fFormato(TARIENER(2, 9), "#,###,##0.00")
            .PCExt = fFormato(TARIENER(2, 7), "#,###,##0.00")
            .nHmExt = fFormato(TARIENER(2, 8), "#,###,##0.00")
            .nHmTot = fFormato(TARIENER(2, 10), "#,###,##0.00")

            .PORCAP = fFormato(CRINI, "#,###,##0")

            .nR_4 = fFormato(TARIENER(1, 11), "#,###,##0.00")
            .PerCab_1 = fFormato(TARIENER(1, 12), "#,###,##0.00")
            .nR_3 = fFormato(TARIENER(1, 13), "#,###,##0.00")
            .nR_1 = fFormato(TARIENER(1, 14), "#,###,##0.00")

            .nTen = If(TARIENER(1, 15) = "", .sNula, fFormato(TARIENER(1, 15), "#,###,##0.00"))
            .nCos_2 = fFormato(TARIENER(1, 16), "#,###,##0.00")
            .nInt = fFormato(TARIENER(1, 17), "#,###,##0.00")
            .nSeccCu = fFormato(TARIENER(1, 18), "#,###,##0.00")

            .sD_E = fFormato(TARIENER(1, 19), "#,###,##0.00")
            .nPotTrans = fFormato(TARIENER(1, 20), "#,###,##0.00")
            .nSeccAl = fFormato(TARIENER(1, 22), "#,###,##0.00")
            .PerCab_2 = fFormato(TARIENER(2, 12), "#,###,##0.00")
            .RenTot = fFormato(TARIENER(2, 14), "#,###,##0.00")
            .TenCal = If(TARIENER(2, 15) = "", .sNula, fFormato(TARIENER(2, 15), "#,###,##0.00"))
            .IntCal = fFormato(TARIENER(2, 17), "#,###,##0.00")
            .SecCuCal = fFormato(TARIENER(2, 18), "#,###,##0.00")
            .PotTraCal = fFormato(TARIENER(2, 20), "#,###,##0.00")
            .kVar = fFormato(TARIENER(2, 21), "#,###,##0.00")
            .SecAlCal = fFormato(TARIENER(2, 22), "#,###,##0.00")

            .CAGUA = If(CAGUA = 0, .sNula, fFormato(CAGUA, "#,###,##0.000"))
            .CENER = If(CENER = 0, .sNula, fFormato(CENER, "#,###,##0.000"))

            .XCON = fFormato(KWB, "#,###,##0")
            .XENE = fFormato(KWANU, "#,###,##0")
            .GENE = fFormato(RAZONE, "#0.000")

            .CLT = If(CLT = -999, .sNula, fFormato(CLT, "#,###,##0"))
            .TC = If(TC = -999, .sNula, fFormato(TC, "#,###,##0.00"))

            .SH = If(SH = -999, .sNula, fFormato(SH, "#,###,##0.#"))
            .PMAX = If(PMAX = -999, .sNula, fFormato(PMAX, "#,###,##0.#"))
            .SHSON = If(SHSON = -999, .sNula, fFormato(SHSON, "#,###,##0.#"))
            .PMAXSON = If(JP = -999, .sNula, fFormato(JP, "#,###,##0.#"))
            ReDim .GGE(VARSIN.GetUpperBound(0), VARSIN.GetUpperBound(1))

            For NPERI = 1 To VARSIN.GetUpperBound(0)
                For i = 1 To VARSIN.GetUpperBound(1)
                    .GGE(NPERI, i) = VARSIN(NPERI, i)
                Next
            Next
        End With

        datosIxsavel.misResultados(0) = resPun

    End Sub

    ''' <summary>
    ''' Fills the profile YCON and the rating PTR for each mesh point. Points 1 and 2 are at NIVEL0
    ''' with the first rating × 10. Each later stretch gives two points at the previous stretch's
    ''' end elevation, the first with the previous rating and the second with its own, so a rating
    ''' change shows as a step at the joint.
    ''' </summary>
    Private Sub TRACON()
        Dim KK As Integer
        Dim PP_1 As Integer
        'REESCRIBE DATOS PARA LINEA DE ENERGIA
        Dim NLLE As Integer = ACE.GetUpperBound(1)
        YCON(1) = NIVEL0
        YCON(2) = NIVEL0
        PTR(1) = ACE(6, 1) * 10
        PTR(2) = ACE(6, 1) * 10
        PP_1 = 3
        For KK = 2 To NLLE
            YCON(PP_1) = ACE(5, KK - 1)
            PTR(PP_1) = ACE(6, KK - 1) * 10.0#
            PP_1 = PP_1 + 1
            YCON(PP_1) = ACE(5, KK - 1)
            PTR(PP_1) = ACE(6, KK) * 10.0#
            PP_1 = PP_1 + 1
        Next

    End Sub

    ''' <summary>
    ''' Turns horizontal positions into lengths along the pipe. Each step's length is √(Δx² − Δy²)
    ''' rounded to five decimals, or 0 if negative, added to the previous converted value; Δx 5 and
    ''' Δy 3 give 4. At even points it adds (length, elevation) to the returned list for each
    ''' singularity with nOrden above 0 whose nPos + nPp matches the original x within nTol.
    ''' </summary>
    Private Function XTRANS(ByRef XTOF() As Single, ByVal LSAL(,) As Single) As System.Collections.Generic.List(Of PointF)
        Dim PRIXOF, NP, XOF As Single
        Dim DIST1, DIST As Double
        Dim i As Integer

        PRIXOF = XTOF(1)

        i = 2
        NP = XTOF.GetUpperBound(0)
        XTRANS = New List(Of PointF)
        Dim SING_1 As funDeclara.EleSingular

        While i <= NP
            XOF = XTOF(i)

            DIST = ((XOF - PRIXOF) ^ 2 - (LSAL(1, i) - LSAL(1, i - 1)) ^ 2) ^ 0.5 + XTOF(i - 1)
            DIST = (XOF - PRIXOF) ^ 2
            DIST1 = (LSAL(1, i) - LSAL(1, i - 1)) ^ 2

            DIST1 = Math.Round(DIST - DIST1, 5)
            If DIST1 >= 0 Then
                DIST1 = DIST1 ^ 0.5
            Else
                DIST1 = 0
            End If

            DIST1 = DIST1 + XTOF(i - 1)

            XTOF(i) = DIST1

            If i Mod 2 = 0 Then

                For Each SING_1 In datosIxsavel.misSingus
                    If SING_1.nOrden > 0 Then
                        If Abs(SING_1.nPos + CSng(datosIxsavel.nPp.ToNumber) - XOF) < nTol Then
                            Dim PUN_2 As New PointF
                            PUN_2.X = Math.Round(XTOF(i), 2)
                            PUN_2.Y = Math.Round(LSAL(1, i), 2)
                            XTRANS.Add(PUN_2)
                        End If
                    End If
                Next

            End If

            PRIXOF = XOF
            i = i + 1

        End While
    End Function


End Module
