' Runs daily reservoir regulation simulations for chains of dams, reading each dam's inflow series
' and monthly demands from Access databases through OleDb. chapuCalculaRegulaCascada simulates one
' or more dams in series and returns a daily consumption array, which callers pass downstream so
' each later dam's inflow is reduced by what the upstream dams retained.
' chapuCalculaRegulaCascadaSistema wires fixed dam sequences per numbered system and writes one
' output table per dam. chapuCalculaRegulaFinal replays similar chains without output tables and
' stores the annual totals of selected dams into PRESAS_FASE3 through chapuCalculaRegulaFinalAux,
' saving every edit in one update at the end.
Option Strict Off
Option Explicit On

Imports funGene.modFechas
Imports funGene.modCadenas
Imports funGene.modFiles
Imports funGene.modDocumento
Imports funGene.modGrafsVariable
Imports funHidro.modCotas
Imports funHidro.modVolumenes
Imports funGene

Partial Public Module funPresas

#Region " PROGRAMA CALCULA_REGULACION "

    ''' <summary>
    ''' Processes the dams in aPresas in order, sharing one consumption array. Each dam's daily
    ''' inflow is its series minus the accumulated consumption, and after its simulation the water
    ''' it kept (inflow minus spill) is added back into that array for the next dam. nAporta,
    ''' nRegula and numDias return the annual inflow, annual regulated volume and day percentage of
    ''' the last dam that had data. The returned array is the caller's own aConsumo when one is
    ''' passed; a new one is created only when Nothing is passed.
    ''' </summary>
    Private Function chapuCalculaRegulaCascada(ByVal aPresas() As String, ByVal aCapacidad() As Single, ByVal aConsumo() As Single, ByVal bGrabaTabla As Boolean, ByRef nAporta As Double, ByRef nRegula As Double, ByRef numDias As Integer) As Single()
        Dim aPlanoAporta() As Double = Nothing
        ' Indexed by month number 1 to 12 so a date's Month selects its demand directly; slot 0 is
        ' never written or read.
        Dim aPlanoDemanda() As Single = New Single(12) {}
        Dim aPlanoMDemanda() As Single = Nothing
        Dim aPlanoRegula() As Single = Nothing
        Dim aPlanoRebosa() As Single = Nothing
        Dim aPlanoCap() As Single = Nothing
        '
        Dim aParaCota() As String = Nothing
        '
        Dim bPrimera As Boolean = 0

        '
        Dim dr As DataRow
        '
        Dim nFila As Integer, nPresa As Integer
        Dim sArchiTemp As String
        Dim nCapa As Single
        Dim nId As Integer
        '
        Dim sCampos As String
        ' Schema of the per-dam output table; the column names match the fields filled row by row
        ' further down.
        sCampos = "[FECHA] datetime NULL," & _
                    "[APORTACION] real NULL," & _
                        "[DEMANDA] real NULL," & _
                        "[REGULADO] real NULL," & _
                        "[REBOSADO] real NULL," & _
                        "[VOLUMEN] real NULL," & _
                        "[CONSUMO] real NULL"
        '
        Dim oCon As OleDb.OleDbConnection = Nothing
        Dim sSql, sTabla As String
        Dim dt, dtdemanda As DataTable
        Dim dtArchi As New DataTable
        Dim da As OleDb.OleDbDataAdapter
        Dim cb As OleDb.OleDbCommandBuilder
        Dim dtSalida As DataTable
        '
        sSql = ""
        ' Cuencas.mdb holds one daily series table per dam, with FECHA and APORTACION columns,
        ' named either Presa_<ID> or by the dam name.
        sSql &= "Provider=Microsoft.Jet.OLEDB.4.0;"
        sSql &= "Data Source=" & dirTrabajoPresas & "Cuencas.mdb;"
        '
        oCon = New OleDb.OleDbConnection(sSql)


        For nPresa = 0 To aPresas.Length - 1
            nId = Val(aPresas(nPresa))
            ' A positive numeric entry is a dam ID whose capacity comes from Presas.mdb; any other
            ' entry (Val gives 0 for a name) is a dam name with its capacity taken from
            ' aCapacidad.
            If nId > 0 Then
                ' Recupera de la BD la capacidad de la presa
                sSql = "SELECT * FROM PRESAS_134 WHERE ID = " & nId & ";"
                dtArchi = funADO.SacaTabla(sSql, dirTrabajoPresas & "Presas.mdb", 0, "")
                ' Takes the first row, so the ID must exist in PRESAS_134 or Rows(0) throws.
                dr = dtArchi.Rows(0)
                nCapa = dr("VOL_EMBAL")
                sArchiTemp = "Presa_" & nId.ToString
            Else
                ' aCapacidad is given in millions, so 27 becomes 27,000,000 in the same units as
                ' VOL_EMBAL.
                nCapa = aCapacidad(nPresa) * 1000000.0
                sArchiTemp = aPresas(nPresa)
                ' Gives name-based dams an ID offset by 10001 from what EnMatriz returns for the
                ' name, and that ID selects their row in DEMANDAS_REAL.
                nId = funMatriz.EnMatriz({"BENIARRES", "AMADORIO", "GUADALEST"}, sArchiTemp) + 10001
            End If
            '
            sSql = "SELECT * FROM " & sArchiTemp & " ORDER BY FECHA;"
            ' ORDER BY FECHA keeps row n aligned with slot n of the consumption array across dams,
            ' which the element-wise chaining relies on.
            dt = funADO.SacaTabla(oCon, sSql)
            '
            sSql = "SELECT * FROM DEMANDAS_REAL WHERE ID = " & nId.ToString & ";"
            dtdemanda = funADO.SacaTabla(sSql, dirTrabajoPresas & "Presas.mdb", 0, "")
            ' With And both tests are evaluated. If either table is Nothing the dam is skipped: no
            ' simulation, no output table, and the consumption array is left unchanged.
            If Not dtdemanda Is Nothing And Not dt Is Nothing Then
                ' Every monthly demand from DEMANDAS_REAL is scaled by the same constant before it
                ' is spread over the days of that month.
                aPlanoDemanda(1) = CSng(dtdemanda.Rows(0)("ENE")) * 33333.332F
                aPlanoDemanda(2) = CSng(dtdemanda.Rows(0)("FEB")) * 33333.332F
                aPlanoDemanda(3) = CSng(dtdemanda.Rows(0)("MAR")) * 33333.332F
                aPlanoDemanda(4) = CSng(dtdemanda.Rows(0)("ABR")) * 33333.332F
                aPlanoDemanda(5) = CSng(dtdemanda.Rows(0)("MAY")) * 33333.332F
                aPlanoDemanda(6) = CSng(dtdemanda.Rows(0)("JUN")) * 33333.332F
                aPlanoDemanda(7) = CSng(dtdemanda.Rows(0)("JUL")) * 33333.332F
                aPlanoDemanda(8) = CSng(dtdemanda.Rows(0)("AGO")) * 33333.332F
                aPlanoDemanda(9) = CSng(dtdemanda.Rows(0)("SEP")) * 33333.332F
                aPlanoDemanda(10) = CSng(dtdemanda.Rows(0)("OCT")) * 33333.332F
                aPlanoDemanda(11) = CSng(dtdemanda.Rows(0)("NOV")) * 33333.332F
                aPlanoDemanda(12) = CSng(dtdemanda.Rows(0)("DIC")) * 33333.332F
                ' Reset before each dam, so the value returned belongs to the last simulated dam.
                numDias = 0
                '
                ' *** Calcula la regulación para la aportación en un punto.
                '     Devuelve la demanda propia del punto en ETPs
                ReDim aPlanoAporta(dt.Rows.Count - 1)
                ' The working arrays are sized to this dam's row count; ReDim fills them with
                ' zeros.
                ReDim aPlanoMDemanda(dt.Rows.Count - 1)
                ReDim aPlanoRegula(dt.Rows.Count - 1)
                ReDim aPlanoRebosa(dt.Rows.Count - 1)
                ReDim aPlanoCap(dt.Rows.Count - 1)
                '
                If (Not bPrimera) Then
                    ' Only the first dam may create the consumption array, sized to its own rows.
                    ' Every later dam, and any array passed in, must have at least as many slots
                    ' as that dam's series has rows, or aConsumo(nFila) goes out of range.
                    If (aConsumo Is Nothing) Then ReDim aConsumo(dt.Rows.Count - 1)
                    ' One slot longer than the series: slot 0 holds a centred FECHA header and
                    ' dates start at slot 1, which is why rows are read with nFila + 1.
                    ReDim aParaCota(dt.Rows.Count)
                    aParaCota(0) = funCadenas.AlinCentro("FECHA", 10)
                End If
                '
                Dim fecha As Date
                Dim nMes As Integer
                '
                For nFila = 0 To dt.Rows.Count - 1
                    fecha = dt.Rows(nFila).Item("FECHA")
                    nMes = fecha.Month
                    ' Each day gets the demand of its calendar month; a date in March, for
                    ' example, takes aPlanoDemanda(3).
                    aPlanoMDemanda(nFila) = aPlanoDemanda(nMes)
                    ' Net inflow is the series value minus water already retained upstream,
                    ' floored at zero: an inflow of 5 with consumption 7 gives -2, stored as 0.
                    aPlanoAporta(nFila) = CSng(dt.Rows(nFila).Item("APORTACION")) - aConsumo(nFila)
                    aPlanoAporta(nFila) = funMates.fMax(0, aPlanoAporta(nFila))
                    If Not aParaCota Is Nothing Then
                        ' Date labels come from the first dam only, so output tables for later
                        ' dams in the same call reuse those dates by row position.
                        If (Not bPrimera) Then aParaCota(nFila + 1) = Format(fecha, "dd/MM/yyyy")
                    End If
                Next
                '
                chapuCalculaRegulaPresa(nId, nCapa, aPlanoAporta, aPlanoMDemanda, aPlanoRegula, aPlanoRebosa, aPlanoCap, numDias)
                ' By this point chapuCalculaRegulaPresa has received the net inflow, daily demand,
                ' capacity and ID together with the zeroed regulated, spill and volume arrays that
                ' are read below.
                If bGrabaTabla Then
                    ' The name holds the dam and has only minute resolution, so an existing table
                    ' with the same name is dropped before it is created again.
                    sTabla = "SALIDA_" & sArchiTemp & "_" & Format(Now(), "yyyyMMdd_HHmm")
                    If funADO.existeTabla(oCon, sTabla) Then
                        funADO.borraTabla(oCon, sTabla)
                    End If
                    ' *** Crea la tabla
                    funADO.creaTabla(oCon, sTabla, sCampos)
                    ' *** Carga la tabla en el DataTale
                    sSql = "SELECT * FROM " & sTabla & " ORDER BY FECHA;"
                    ' The command builder derives the INSERT from the SELECT, and Fill on the
                    ' freshly created, empty table loads its schema so NewRow has every column.
                    da = New OleDb.OleDbDataAdapter(sSql, oCon)
                    cb = New OleDb.OleDbCommandBuilder(da)
                    da.InsertCommand = cb.GetInsertCommand()
                    dtSalida = New DataTable
                    da.Fill(dtSalida)
                Else
                    ' da set to Nothing is also the signal, after the loop, that no table update
                    ' is due.
                    da = Nothing
                    cb = Nothing
                    dtSalida = Nothing
                End If
                '
                bPrimera = True
                '
                nAporta = 0
                ' Totals restart for each dam, so with several dams in one call only the last dam
                ' with data is reported.
                nRegula = 0
                For nFila = 0 To dt.Rows.Count - 1
                    ' Retained water accumulates downstream: consumption 2, inflow 5 and spill 1
                    ' give 2 + 5 - 1 = 6 for the next dam, floored at zero.
                    aConsumo(nFila) = aConsumo(nFila) + aPlanoAporta(nFila) - aPlanoRebosa(nFila)
                    aConsumo(nFila) = funMates.fMax(0, aConsumo(nFila))
                    If bGrabaTabla Then
                        dr = dtSalida.NewRow
                        ' The dd/MM/yyyy text label is assigned to the datetime column and
                        ' converted when the row is stored.
                        dr("FECHA") = aParaCota(nFila + 1)
                        dr("APORTACION") = aPlanoAporta(nFila)
                        dr("DEMANDA") = aPlanoMDemanda(nFila)
                        dr("REGULADO") = aPlanoRegula(nFila)
                        dr("REBOSADO") = aPlanoRebosa(nFila)
                        dr("VOLUMEN") = aPlanoCap(nFila)
                        dr("CONSUMO") = aConsumo(nFila)
                        dtSalida.Rows.Add(dr)
                        dr = Nothing
                    End If
                    ' Daily sums that are turned into annual figures after the loop.
                    nAporta += aPlanoAporta(nFila)
                    nRegula += aPlanoRegula(nFila)
                Next
                If Not da Is Nothing Then
                    ' Sends every added row in one batch through the INSERT built by the command
                    ' builder.
                    da.Update(dtSalida)
                    dtSalida = Nothing
                    cb = Nothing
                    da = Nothing
                End If
                ' Mean daily value times 365 gives an annual figure: a sum of 2000 over 730 rows
                ' gives 2000 / 730 * 365 = 1000.
                nAporta = nAporta / dt.Rows.Count * 365
                nRegula = nRegula / dt.Rows.Count * 365
                ' Percentage of the rows counted in numDias, rounded: 73 of 730 rows gives 10.
                numDias = Math.Round(numDias / dt.Rows.Count * 100, 0)
            End If
        Next
        ' Releases the local references only; the arrays that were passed in keep the changes made
        ' to them.
        dt = Nothing
        dtdemanda = Nothing
        dtArchi = Nothing
        dtSalida = Nothing
        oCon = Nothing
        ' Nothing is returned when Nothing was passed in and no dam had both tables.
        Return aConsumo
    End Function

    ''' <summary>
    ''' Runs the fixed dam sequence of one numbered system and writes an output table per dam. A
    ''' number not listed in the Select Case does nothing. The usual pattern: a headwater dam starts
    ''' from no consumption, each side tributary gets a fresh zero array of the same length and its
    ''' retention is added into aConsumo1, and the last dam receives aConsumo1 so its inflow is
    ''' reduced by everything kept upstream.
    ''' </summary>
    Private Sub chapuCalculaRegulaCascadaSistema(ByVal nSistema As Byte)
        Dim aPresas() As String
        Dim aCapacidad() As Single
        Dim aConsumo1() As Single = Nothing
        Dim aConsumo2() As Single = Nothing

        Dim nAporta, nRegula As Double
        Dim nDias As Integer

        ' Calcula la regulacion
        Select Case nSistema
            Case 1
                '
                ' *** Beniarres
                '
                ReDim aPresas(0)
                aPresas(0) = "386"
                ReDim aCapacidad(0)
                ' Nothing lets the function size the consumption array from this dam's own series.
                aConsumo1 = chapuCalculaRegulaCascada(aPresas, aCapacidad, Nothing, True, nAporta, nRegula, nDias)
                ReDim aPresas(0)
                aPresas(0) = "223"
                ReDim aCapacidad(0)
                ' A zeroed array of the headwater length, so this tributary is simulated as if
                ' nothing upstream had been retained.
                ReDim aConsumo2(aConsumo1.Length - 1)
                aConsumo2 = chapuCalculaRegulaCascada(aPresas, aCapacidad, aConsumo2, True, nAporta, nRegula, nDias)
                For i = 0 To aConsumo2.Length - 1
                    ' Adds the tributary's retention to the running upstream total, day by day.
                    aConsumo1(i) += aConsumo2(i)
                Next
                ReDim aPresas(0)
                aPresas(0) = "305"
                ReDim aCapacidad(0)
                ReDim aConsumo2(aConsumo1.Length - 1)
                aConsumo2 = chapuCalculaRegulaCascada(aPresas, aCapacidad, aConsumo2, True, nAporta, nRegula, nDias)
                For i = 0 To aConsumo2.Length - 1
                    aConsumo1(i) += aConsumo2(i)
                Next
                ReDim aPresas(0)
                aPresas(0) = "516"
                ReDim aCapacidad(0)
                ReDim aConsumo2(aConsumo1.Length - 1)
                aConsumo2 = chapuCalculaRegulaCascada(aPresas, aCapacidad, aConsumo2, True, nAporta, nRegula, nDias)
                For i = 0 To aConsumo2.Length - 1
                    aConsumo1(i) += aConsumo2(i)
                Next
                ReDim aPresas(0)
                aPresas(0) = "499"
                ReDim aCapacidad(0)
                ReDim aConsumo2(aConsumo1.Length - 1)
                aConsumo2 = chapuCalculaRegulaCascada(aPresas, aCapacidad, aConsumo2, True, nAporta, nRegula, nDias)
                For i = 0 To aConsumo2.Length - 1
                    aConsumo1(i) += aConsumo2(i)
                Next
                '
                ReDim aPresas(0)
                aPresas(0) = "BENIARRES"
                ReDim aCapacidad(0)
                ' A name-based dam, so its capacity is taken from here in millions: 27 becomes
                ' 27,000,000.
                aCapacidad(0) = 27
                ' The final dam's inflow is reduced by the summed retention of all the dams above
                ' it.
                aConsumo2 = chapuCalculaRegulaCascada(aPresas, aCapacidad, aConsumo1, True, nAporta, nRegula, nDias)
            Case 2
                '
                ' *** Amadorio
                '
                ReDim aPresas(0)
                aPresas(0) = "1351"
                ReDim aCapacidad(0)
                aConsumo1 = chapuCalculaRegulaCascada(aPresas, aCapacidad, Nothing, True, nAporta, nRegula, nDias)
                ReDim aPresas(0)
                aPresas(0) = "1400"
                ReDim aCapacidad(0)
                ReDim aConsumo2(aConsumo1.Length - 1)
                aConsumo2 = chapuCalculaRegulaCascada(aPresas, aCapacidad, aConsumo2, True, nAporta, nRegula, nDias)
                For i = 0 To aConsumo2.Length - 1
                    aConsumo1(i) += aConsumo2(i)
                Next
                '
                ReDim aPresas(0)
                aPresas(0) = "AMADORIO"
                ReDim aCapacidad(0)
                ' Capacity of the name-based AMADORIO dam, scaled the same way by the function.
                aCapacidad(0) = 15.8
                aConsumo2 = chapuCalculaRegulaCascada(aPresas, aCapacidad, aConsumo1, True, nAporta, nRegula, nDias)
            Case 3
                '
                ' *** Guadalest
                '
                ReDim aPresas(0)
                aPresas(0) = "1645"
                ReDim aCapacidad(0)
                aConsumo1 = chapuCalculaRegulaCascada(aPresas, aCapacidad, Nothing, True, nAporta, nRegula, nDias)
                '
                ReDim aPresas(0)
                aPresas(0) = "1543"
                ReDim aCapacidad(0)
                ' 1543 parses to a positive ID, so its capacity is read from PRESAS_134 and this
                ' value is not used.
                aCapacidad(0) = 15.8
                aConsumo2 = chapuCalculaRegulaCascada(aPresas, aCapacidad, aConsumo1, True, nAporta, nRegula, nDias)
            Case 4
                '
                ' *** Tibi-Tibi II
                '
                ReDim aPresas(2)
                aPresas(0) = "1745"
                aPresas(1) = "1716"
                aPresas(2) = "1595"
                ReDim aCapacidad(2)
                ' The three dams run in series inside one call, each reduced by the retention of
                ' the ones before it.
                aConsumo1 = chapuCalculaRegulaCascada(aPresas, aCapacidad, Nothing, True, nAporta, nRegula, nDias)
                ReDim aPresas(0)
                aPresas(0) = "1716"
                ReDim aCapacidad(0)
                ' aConsumo1 is reassigned here, so 1595 below is fed only the retention of this
                ' 1716 run.
                aConsumo1 = chapuCalculaRegulaCascada(aPresas, aCapacidad, Nothing, True, nAporta, nRegula, nDias)
                ReDim aPresas(0)
                aPresas(0) = "1595"
                ReDim aCapacidad(0)
                aConsumo2 = chapuCalculaRegulaCascada(aPresas, aCapacidad, aConsumo1, True, nAporta, nRegula, nDias)
            Case 11
                '
                ' *** ALACANT
                '
                ReDim aPresas(0)
                aPresas(0) = "116"
                ReDim aCapacidad(0)
                aConsumo1 = chapuCalculaRegulaCascada(aPresas, aCapacidad, Nothing, True, nAporta, nRegula, nDias)
                ReDim aPresas(0)
                aPresas(0) = "120"
                ReDim aCapacidad(0)
                ReDim aConsumo2(aConsumo1.Length - 1)
                aConsumo2 = chapuCalculaRegulaCascada(aPresas, aCapacidad, aConsumo2, True, nAporta, nRegula, nDias)
                For i = 0 To aConsumo2.Length - 1
                    aConsumo1(i) += aConsumo2(i)
                Next
                ReDim aPresas(0)
                aPresas(0) = "83"
                ReDim aCapacidad(0)
                aConsumo2 = chapuCalculaRegulaCascada(aPresas, aCapacidad, aConsumo1, True, nAporta, nRegula, nDias)
            Case 12
                '
                ' *** ELCHE
                '
                Dim aConsumo3() As Single = Nothing
                ' A second accumulator holding the retention of the tributary run just before each
                ' paired branch.
                aConsumo3 = Nothing
                ReDim aPresas(0)
                aPresas(0) = "184"
                ReDim aCapacidad(0)
                aConsumo1 = chapuCalculaRegulaCascada(aPresas, aCapacidad, Nothing, True, nAporta, nRegula, nDias)
                '
                ReDim aPresas(0)
                aPresas(0) = "223"
                ReDim aCapacidad(0)
                ReDim aConsumo2(aConsumo1.Length - 1)
                aConsumo3 = chapuCalculaRegulaCascada(aPresas, aCapacidad, aConsumo2, True, nAporta, nRegula, nDias)

                ReDim aPresas(0)
                aPresas(0) = "386"
                ReDim aCapacidad(0)
                ReDim aConsumo2(aConsumo1.Length - 1)
                aConsumo2 = chapuCalculaRegulaCascada(aPresas, aCapacidad, aConsumo2, True, nAporta, nRegula, nDias)
                For i = 0 To aConsumo2.Length - 1
                    ' Adds both branches of the pair (223 and 386) to the running total.
                    aConsumo1(i) = aConsumo1(i) + aConsumo2(i) + aConsumo3(i)
                Next

                ReDim aPresas(0)
                aPresas(0) = "457"
                ReDim aCapacidad(0)
                ReDim aConsumo2(aConsumo1.Length - 1)
                ReDim aConsumo3(aConsumo1.Length - 1)
                ' ReDim gives a zero array that is then replaced by the returned one, which is
                ' aConsumo2 itself because that array is passed in.
                aConsumo3 = chapuCalculaRegulaCascada(aPresas, aCapacidad, aConsumo2, True, nAporta, nRegula, nDias)
                ReDim aPresas(0)
                aPresas(0) = "516"
                ReDim aCapacidad(0)
                ReDim aConsumo2(aConsumo1.Length - 1)
                aConsumo2 = chapuCalculaRegulaCascada(aPresas, aCapacidad, aConsumo2, True, nAporta, nRegula, nDias)
                For i = 0 To aConsumo2.Length - 1
                    ' Both results sit in the same array here, so this branch's retention is added
                    ' to the total twice.
                    aConsumo1(i) = aConsumo1(i) + aConsumo2(i) + aConsumo3(i)
                Next

                ReDim aPresas(0)
                aPresas(0) = "568"
                ReDim aCapacidad(0)
                ReDim aConsumo2(aConsumo1.Length - 1)
                ReDim aConsumo3(aConsumo1.Length - 1)
                aConsumo3 = chapuCalculaRegulaCascada(aPresas, aCapacidad, aConsumo2, True, nAporta, nRegula, nDias)
                ReDim aPresas(0)
                aPresas(0) = "477"
                ReDim aCapacidad(0)
                ReDim aConsumo2(aConsumo1.Length - 1)
                aConsumo2 = chapuCalculaRegulaCascada(aPresas, aCapacidad, aConsumo2, True, nAporta, nRegula, nDias)
                For i = 0 To aConsumo2.Length - 1
                    aConsumo1(i) = aConsumo1(i) + aConsumo2(i) + aConsumo3(i)
                Next

                ReDim aPresas(0)
                aPresas(0) = "BENIARRES"
                ReDim aCapacidad(0)
                aCapacidad(0) = 27
                aConsumo2 = chapuCalculaRegulaCascada(aPresas, aCapacidad, aConsumo1, True, nAporta, nRegula, nDias)
            Case 13
                '
                ' *** CANALS.R.VINALOPO
                '
                ReDim aPresas(2)
                aPresas(0) = "822"
                aPresas(1) = "651"
                aPresas(2) = "702"
                ReDim aCapacidad(2)
                ' Three dams in series inside a single call; no further chaining follows.
                aConsumo1 = chapuCalculaRegulaCascada(aPresas, aCapacidad, Nothing, True, nAporta, nRegula, nDias)
            Case 14
                '
                ' *** RMC
                '
                ReDim aPresas(0)
                aPresas(0) = "1012"
                ReDim aCapacidad(0)
                aConsumo1 = chapuCalculaRegulaCascada(aPresas, aCapacidad, Nothing, True, nAporta, nRegula, nDias)
                ReDim aPresas(0)
                aPresas(0) = "956"
                ReDim aCapacidad(0)
                ReDim aConsumo2(aConsumo1.Length - 1)
                aConsumo2 = chapuCalculaRegulaCascada(aPresas, aCapacidad, aConsumo2, True, nAporta, nRegula, nDias)
                For i = 0 To aConsumo2.Length - 1
                    aConsumo1(i) += aConsumo2(i)
                Next
                ReDim aPresas(0)
                aPresas(0) = "966"
                ReDim aCapacidad(0)
                ReDim aConsumo2(aConsumo1.Length - 1)
                aConsumo2 = chapuCalculaRegulaCascada(aPresas, aCapacidad, aConsumo1, True, nAporta, nRegula, nDias)
            Case 15
                '
                ' *** SPRINCIPAL
                '
                ReDim aPresas(0)
                aPresas(0) = "1226"
                ReDim aCapacidad(0)
                aConsumo1 = chapuCalculaRegulaCascada(aPresas, aCapacidad, Nothing, True, nAporta, nRegula, nDias)
                ReDim aPresas(0)
                aPresas(0) = "1156"
                ReDim aCapacidad(0)
                ReDim aConsumo2(aConsumo1.Length - 1)
                aConsumo2 = chapuCalculaRegulaCascada(aPresas, aCapacidad, aConsumo2, True, nAporta, nRegula, nDias)
                For i = 0 To aConsumo2.Length - 1
                    aConsumo1(i) += aConsumo2(i)
                Next
                ReDim aPresas(0)
                aPresas(0) = "1002"
                ReDim aCapacidad(0)
                ReDim aConsumo2(aConsumo1.Length - 1)
                aConsumo2 = chapuCalculaRegulaCascada(aPresas, aCapacidad, aConsumo1, True, nAporta, nRegula, nDias)
            Case 16
                '
                ' *** Serpis
                '
                ReDim aPresas(1)
                aPresas(0) = "1605"
                aPresas(1) = "1555"
                ReDim aCapacidad(1)
                ' 1605 and 1555 run in series in one call and form the upstream total for the
                ' Serpis system.
                aConsumo1 = chapuCalculaRegulaCascada(aPresas, aCapacidad, Nothing, True, nAporta, nRegula, nDias)
                ReDim aPresas(0)
                aPresas(0) = "1745"
                ReDim aCapacidad(0)
                ReDim aConsumo2(aConsumo1.Length - 1)
                aConsumo2 = chapuCalculaRegulaCascada(aPresas, aCapacidad, aConsumo2, True, nAporta, nRegula, nDias)
                For i = 0 To aConsumo2.Length - 1
                    aConsumo1(i) += aConsumo2(i)
                Next
                ReDim aPresas(1)
                aPresas(0) = "1513"
                aPresas(1) = "1502"
                ReDim aCapacidad(1)
                ReDim aConsumo2(aConsumo1.Length - 1)
                ' 1513 and 1502 run in series, the first reduced by the summed upstream retention.
                aConsumo2 = chapuCalculaRegulaCascada(aPresas, aCapacidad, aConsumo1, True, nAporta, nRegula, nDias)
            Case 17
                '
                ' *** Depuradora Vinalopo
                '
                ReDim aPresas(1)
                aPresas(0) = "1896"
                aPresas(1) = "1899"
                ReDim aCapacidad(1)
                ' Two dams in series in one call; nothing is chained after them.
                aConsumo1 = chapuCalculaRegulaCascada(aPresas, aCapacidad, Nothing, True, nAporta, nRegula, nDias)
        End Select
    End Sub

    ''' <summary>
    ''' Runs chapuCalculaRegula, then replays the regulation chains without writing output tables
    ''' and stores the annual figures of chosen dams into PRESAS_FASE3. Each system begins with a
    ''' zeroed array sized from the previous array, so all the series must have the same number of
    ''' rows as the first one.
    ''' </summary>
    Private Sub chapuCalculaRegulaFinal()
        Dim aPresas() As String
        Dim aCapacidad() As Single
        Dim aConsumo1() As Single = Nothing
        Dim aConsumo2() As Single = Nothing
        Dim aConsumo3() As Single = Nothing
        '
        Dim nAporta, nRegula As Double
        Dim nDias As Integer

        ' Runs first, before PRESAS_FASE3 is loaded and the chains below are simulated.
        chapuCalculaRegula()

        ' *** Almacena el resultado en la presa del embalse
        '
        Dim sSql, sCon As String
        Dim oCon As OleDb.OleDbConnection
        Dim da As OleDb.OleDbDataAdapter
        Dim cb As OleDb.OleDbCommandBuilder
        '
        sSql = ""
        sSql &= "Provider=Microsoft.Jet.OLEDB.4.0;"
        ' The target database comes from oArchiPresas rather than the working directory used by
        ' the cascade function.
        sSql &= "Data Source=" & oArchiPresas.NombreCompleto & ";"
        '
        sCon = "SELECT * FROM PRESAS_FASE3 ORDER BY ID;"
        ' Given a connection string, the adapter creates and opens its own connection for Fill and
        ' Update.
        da = New OleDb.OleDbDataAdapter(sCon, sSql)
        '
        Dim dt As New DataTable
        cb = New OleDb.OleDbCommandBuilder(da)
        ' Commands are generated from the SELECT; the generated UPDATE needs the ID key column in
        ' the result set.
        da.UpdateCommand = cb.GetUpdateCommand()
        da.InsertCommand = cb.GetInsertCommand()
        '
        da.Fill(dt)
        Dim claves(0) As DataColumn
        claves(0) = dt.Columns("ID")
        ' Setting ID as the primary key is what makes Rows.Find(id) below possible.
        dt.PrimaryKey = claves
        '
        Dim dr As DataRow
        '
        ' *** Alcoi
        ReDim aPresas(0)
        aPresas(0) = "116"
        ReDim aCapacidad(0)
        ' False: no SALIDA tables are written; only the annual totals returned ByRef are kept.
        aConsumo1 = chapuCalculaRegulaCascada(aPresas, aCapacidad, Nothing, False, nAporta, nRegula, nDias)
        '
        ReDim aPresas(0)
        aPresas(0) = "120"
        ReDim aCapacidad(0)
        ReDim aConsumo2(aConsumo1.Length - 1)
        aConsumo2 = chapuCalculaRegulaCascada(aPresas, aCapacidad, aConsumo2, False, nAporta, nRegula, nDias)
        For i = 0 To aConsumo2.Length - 1
            aConsumo1(i) += aConsumo2(i)
        Next
        '
        ReDim aPresas(0)
        aPresas(0) = "83"
        ReDim aCapacidad(0)
        aConsumo2 = chapuCalculaRegulaCascada(aPresas, aCapacidad, aConsumo1, False, nAporta, nRegula, nDias)
        ' Find returns Nothing if the ID is missing, and chapuCalculaRegulaFinalAux would then
        ' fail on BeginEdit, so every ID stored here must exist in PRESAS_FASE3.
        dr = dt.Rows.Find(83)
        chapuCalculaRegulaFinalAux(dr, nAporta, nRegula, nDias)
        '
        '*************************************************************************
        ' *** El Pontó
        '
        ReDim aPresas(0)
        aPresas(0) = "151"
        ReDim aCapacidad(0)
        ' A zeroed consumption array starts the next system, sized from the previous one rather
        ' than from this dam's series.
        ReDim aConsumo2(aConsumo1.Length - 1)
        ' Replaced on the next line by the array returned from the call.
        aConsumo1 = New Single(aConsumo1.Length - 1) {}
        aConsumo1 = chapuCalculaRegulaCascada(aPresas, aCapacidad, aConsumo2, False, nAporta, nRegula, nDias)
        '
        ReDim aPresas(0)
        aPresas(0) = "1929"
        ReDim aCapacidad(0)
        ReDim aConsumo2(aConsumo1.Length - 1)
        aConsumo2 = chapuCalculaRegulaCascada(aPresas, aCapacidad, aConsumo2, False, nAporta, nRegula, nDias)
        For i = 0 To aConsumo2.Length - 1
            aConsumo1(i) += aConsumo2(i)
        Next
        ReDim aPresas(0)
        aPresas(0) = "184"
        ReDim aCapacidad(0)
        ReDim aConsumo2(aConsumo1.Length - 1)
        aConsumo2 = chapuCalculaRegulaCascada(aPresas, aCapacidad, aConsumo1, False, nAporta, nRegula, nDias)
        dr = dt.Rows.Find(184)
        chapuCalculaRegulaFinalAux(dr, nAporta, nRegula, nDias)
        '
        '*************************************************************************
        ' *** Onil
        '
        ReDim aPresas(0)
        aPresas(0) = "822"
        ReDim aCapacidad(0)
        ReDim aConsumo2(aConsumo1.Length - 1)
        aConsumo1 = New Single(aConsumo1.Length - 1) {}
        aConsumo1 = chapuCalculaRegulaCascada(aPresas, aCapacidad, aConsumo2, False, nAporta, nRegula, nDias)
        '
        ReDim aPresas(0)
        aPresas(0) = "651"
        ReDim aCapacidad(0)
        ' 651 receives the array returned for 822. That same array is updated in place and
        ' returned again, so it then holds the retention of both dams.
        aConsumo1 = chapuCalculaRegulaCascada(aPresas, aCapacidad, aConsumo1, False, nAporta, nRegula, nDias)
        dr = dt.Rows.Find(651)
        chapuCalculaRegulaFinalAux(dr, nAporta, nRegula, nDias)
        '
        ReDim aPresas(0)
        aPresas(0) = "702"
        ReDim aCapacidad(0)
        ' 702 is reduced by the combined retention of 822 and 651.
        aConsumo1 = chapuCalculaRegulaCascada(aPresas, aCapacidad, aConsumo1, False, nAporta, nRegula, nDias)
        dr = dt.Rows.Find(702)
        chapuCalculaRegulaFinalAux(dr, nAporta, nRegula, nDias)
        '
        '*************************************************************************
        ' *** Crevillent
        '
        ReDim aPresas(0)
        aPresas(0) = "1012"
        ReDim aCapacidad(0)
        ReDim aConsumo2(aConsumo1.Length - 1)
        aConsumo1 = New Single(aConsumo1.Length - 1) {}
        aConsumo1 = chapuCalculaRegulaCascada(aPresas, aCapacidad, aConsumo2, False, nAporta, nRegula, nDias)
        '
        ReDim aPresas(0)
        aPresas(0) = "956"
        ReDim aCapacidad(0)
        ReDim aConsumo2(aConsumo1.Length - 1)
        aConsumo2 = chapuCalculaRegulaCascada(aPresas, aCapacidad, aConsumo2, False, nAporta, nRegula, nDias)
        For i = 0 To aConsumo2.Length - 1
            aConsumo1(i) += aConsumo2(i)
        Next
        '
        ReDim aPresas(0)
        aPresas(0) = "966"
        ReDim aCapacidad(0)
        ReDim aConsumo2(aConsumo1.Length - 1)
        aConsumo2 = chapuCalculaRegulaCascada(aPresas, aCapacidad, aConsumo1, False, nAporta, nRegula, nDias)
        dr = dt.Rows.Find(966)
        chapuCalculaRegulaFinalAux(dr, nAporta, nRegula, nDias)
        '
        '*************************************************************************
        ' *** S.Domingo
        '
        ReDim aPresas(0)
        aPresas(0) = "1226"
        ReDim aCapacidad(0)
        ReDim aConsumo2(aConsumo1.Length - 1)
        aConsumo1 = New Single(aConsumo1.Length - 1) {}
        aConsumo1 = chapuCalculaRegulaCascada(aPresas, aCapacidad, aConsumo2, False, nAporta, nRegula, nDias)
        '
        ReDim aPresas(0)
        aPresas(0) = "1156"
        ReDim aCapacidad(0)
        ReDim aConsumo2(aConsumo1.Length - 1)
        aConsumo2 = chapuCalculaRegulaCascada(aPresas, aCapacidad, aConsumo2, False, nAporta, nRegula, nDias)
        For i = 0 To aConsumo2.Length - 1
            aConsumo1(i) += aConsumo2(i)
        Next
        '
        ReDim aPresas(0)
        aPresas(0) = "1002"
        ReDim aCapacidad(0)
        ReDim aConsumo2(aConsumo1.Length - 1)
        aConsumo2 = chapuCalculaRegulaCascada(aPresas, aCapacidad, aConsumo1, False, nAporta, nRegula, nDias)
        dr = dt.Rows.Find(1002)
        chapuCalculaRegulaFinalAux(dr, nAporta, nRegula, nDias)
        '
        '*************************************************************************
        ' *** Serpis
        '
        ReDim aPresas(1)
        aPresas(0) = "1605"
        aPresas(1) = "1555"
        ReDim aCapacidad(1)
        ReDim aConsumo2(aConsumo1.Length - 1)
        aConsumo1 = New Single(aConsumo1.Length - 1) {}
        aConsumo1 = chapuCalculaRegulaCascada(aPresas, aCapacidad, aConsumo2, False, nAporta, nRegula, nDias)
        ' Totals reflect 1555, the last dam in this two-dam call.
        dr = dt.Rows.Find(1555)
        chapuCalculaRegulaFinalAux(dr, nAporta, nRegula, nDias)
        '
        ReDim aPresas(1)
        aPresas(0) = "1745"
        aPresas(1) = "1716"
        ReDim aCapacidad(1)
        ReDim aConsumo2(aConsumo1.Length - 1)
        ' 1745 and 1716 run in series into aConsumo3; the stored totals are those of 1716.
        aConsumo3 = chapuCalculaRegulaCascada(aPresas, aCapacidad, aConsumo2, False, nAporta, nRegula, nDias)
        dr = dt.Rows.Find(1716)
        chapuCalculaRegulaFinalAux(dr, nAporta, nRegula, nDias)
        '
        ReDim aPresas(0)
        aPresas(0) = "1595"
        ReDim aCapacidad(0)
        ReDim aConsumo2(aConsumo1.Length - 1)
        ' The returned array is aConsumo3 itself, updated with 1595's retention, before it is
        ' added into aConsumo1.
        aConsumo2 = chapuCalculaRegulaCascada(aPresas, aCapacidad, aConsumo3, False, nAporta, nRegula, nDias)
        dr = dt.Rows.Find(1595)
        chapuCalculaRegulaFinalAux(dr, nAporta, nRegula, nDias)
        For i = 0 To aConsumo2.Length - 1
            aConsumo1(i) += aConsumo2(i)
        Next
        '
        ReDim aPresas(0)
        aPresas(0) = "1513"
        ReDim aCapacidad(0)
        ReDim aConsumo2(aConsumo1.Length - 1)
        ' aConsumo1 is passed in, so the returned reference is aConsumo1 itself, now including
        ' 1513's retention.
        aConsumo2 = chapuCalculaRegulaCascada(aPresas, aCapacidad, aConsumo1, False, nAporta, nRegula, nDias)
        dr = dt.Rows.Find(1513)
        chapuCalculaRegulaFinalAux(dr, nAporta, nRegula, nDias)
        '
        ReDim aPresas(0)
        aPresas(0) = "1502"
        ReDim aCapacidad(0)
        ReDim aConsumo3(aConsumo1.Length - 1)
        ' 1502 is fed that same array, so its inflow is reduced by the upstream total including
        ' 1513.
        aConsumo3 = chapuCalculaRegulaCascada(aPresas, aCapacidad, aConsumo2, False, nAporta, nRegula, nDias)
        dr = dt.Rows.Find(1502)
        chapuCalculaRegulaFinalAux(dr, nAporta, nRegula, nDias)
        '
        '*************************************************************************
        ' *** Depuradoras del Vinalopo
        '
        ReDim aPresas(1)
        aPresas(0) = "1896"
        aPresas(1) = "1899"
        ReDim aCapacidad(1)
        ReDim aConsumo2(aConsumo1.Length - 1)
        aConsumo1 = New Single(aConsumo1.Length - 1) {}
        aConsumo1 = chapuCalculaRegulaCascada(aPresas, aCapacidad, aConsumo2, False, nAporta, nRegula, nDias)
        ' Totals of 1899, the second and last dam of the pair.
        dr = dt.Rows.Find(1899)
        chapuCalculaRegulaFinalAux(dr, nAporta, nRegula, nDias)
        '
        da.Update(dt)
        ' Marks the saved rows as unchanged so a later Update does not send them again.
        dt.AcceptChanges()
    End Sub

    ''' <summary>
    ''' Writes one dam's annual results into its PRESAS_FASE3 row; the values stay in the DataTable
    ''' until the caller runs Update.
    ''' </summary>
    Private Sub chapuCalculaRegulaFinalAux(ByVal dr As DataRow, ByVal nAporta As Double, ByVal nRegula As Double, ByVal numDias As Integer)
        dr.BeginEdit()
        dr("APORTACION") = nAporta
        dr("V_REGULADO") = nRegula
        ' The spill is derived from the two totals rather than read from the daily spill series.
        dr("V_REBOSADO") = nAporta - nRegula
        ' Percentage of inflow that was regulated, converted with CByte: 640 regulated out of 1000
        ' gives 64. With zero inflow the division gives a non-finite Double and CByte throws.
        dr("REGULACION") = CByte(nRegula * 100 / nAporta)
        ' numDias arrives already converted to a percentage of days by chapuCalculaRegulaCascada.
        dr("DIAS_AGUA") = numDias
        dr.EndEdit()
    End Sub

#End Region


End Module
