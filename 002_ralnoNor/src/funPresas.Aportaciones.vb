' Estimates daily precipitation and runoff over a basin polygon and derives reservoir figures for
' a vPresa: annual inflow, regulated volume, runoff coefficient, costs and permeable share. Runoff
' follows the SCS curve-number formula. It is applied to land-use grid cells read from sMDTUE,
' grouped by curve number and paired with daily rainfall from the nearest climate station in
' CL_PRECIP_DIARIA. calcuCuencaAportaAux snaps the basin box to the grid, has
' calcuCuencaAportaAuxOpti fill the ByRef day arrays, then writes them to a table in Cuencas.mdb.
' Module-level state (nPaso, fIni_Presas, fFin_Presas, miConex, wTablaEstacion) is shared, and
' each station query overwrites wTablaEstacion.
Imports System.Data.OleDb

Imports funGene
Imports funGene.funADO
Imports funGene.funConver
Imports funGene.funMates
Imports funGene.funTopo
Imports funHidro
Imports brimeTec
Imports brimeTec.funFicheros
Imports brimeTec.funMDT
Imports brimeTec.funShapes
Imports funTrasero

Partial Public Module funPresas

    ''' <summary>
    ''' Returns True only when the grid read and calcuCuencaAportaAuxOpti both succeed. When
    ''' codiCuen is not empty, it also rebuilds that table with one row per day. Table-step failures
    ''' jump to salida without changing the already-True result. The cursor is restored on every
    ''' exit path.
    ''' </summary>
    Private Function calcuCuencaAportaAux( _
            ByVal codiCuen As String, ByVal miCuenca As clsShapePoligono, _
            ByRef aPrec() As Double, ByRef aApor() As Double _
            ) As Boolean
        calcuCuencaAportaAux = False
        ' The current cursor is saved so that both the early exit and salida can restore it.
        Dim wCursor = System.Windows.Forms.Cursor.Current
        System.Windows.Forms.Cursor.Current = Cursors.WaitCursor


        Dim xIni = miCuenca.xMin, yIni = miCuenca.yMin, xFin = miCuenca.xMax, yFin = miCuenca.yMax
        ' Snaps the box to multiples of nPaso so that grid cells line up. With nPaso = 20 and xMax
        ' = 1013, xFin = Round((1013 + 10) / 20) * 20 = Round(51.15) * 20 = 1020, which covers the
        ' edge.
        xIni = Math.Round((xIni - nPaso * nAjusMin) / nPaso) * nPaso 'Hace un cuadrado múltiplo del paso
        yIni = Math.Round((yIni - nPaso * nAjusMin) / nPaso) * nPaso
        xFin = Math.Round((xFin + nPaso * 0.5F) / nPaso) * nPaso
        yFin = Math.Round((yFin + nPaso * 0.5F) / nPaso) * nPaso
        Dim NUsoControl = funMDT.lecturaDatosBinaria(sMDTUE, xIni, yIni, xFin, yFin, 0, 0)
        ' A grid with zero rows or columns means there is no raster data for the box, and the
        ' function returns False.
        If (NUsoControl.Filas * NUsoControl.Colus) = 0 Then
            System.Windows.Forms.Cursor.Current = wCursor
            Exit Function
        End If

        calcuCuencaAportaAux = calcuCuencaAportaAuxOpti(NUsoControl, miCuenca, aPrec, aApor)

        ' Persistence is optional: an empty codiCuen only fills aPrec and aApor for the caller.
        If calcuCuencaAportaAux And codiCuen <> "" Then
            Dim conUnica As OleDbConnection = Nothing, tCuencas As DataTable, filaNueva As DataRow
            Dim sConex As String, sTabla As String, sConsult As String, miComando As OleDbDataAdapter
            ' Lo primero es crear la conexion y el dataAdapter
            Dim nPrec As Single, nApor As Single
            Try
                sConex = ""
                sConex = sConex & "Provider=Microsoft.Jet.OLEDB.4.0;"
                sConex = sConex & "Data Source=" & dirTrabajoPresas & "Cuencas.mdb;"
                conUnica = New OleDbConnection(sConex)
            Catch ex As Exception
                GoTo salida
            End Try
            ' Any existing table with the basin code as its name is dropped first, so reruns
            ' replace the old series instead of appending to it.
            If existeTabla(conUnica, codiCuen) Then
                If Not borraTabla(conUnica, codiCuen) Then GoTo salida
            End If
            sTabla = "[FECHA] datetime NULL,[PRECIPITACION] real NULL,[APORTACION] real NULL"
            If Not creaTabla(conUnica, codiCuen, sTabla) Then
                GoTo salida
            End If
            ' The table was just created, so Fill returns no rows and only loads the schema. The
            ' command builder needs that schema to generate the INSERT used by Update.
            sConsult = "SELECT * FROM [" & codiCuen.Replace("]", "") & "] ORDER BY FECHA;"
            miComando = New OleDbDataAdapter(sConsult, conUnica)
            Dim creadorComando As OleDbCommandBuilder
            creadorComando = New OleDbCommandBuilder(miComando)
            miComando.InsertCommand = creadorComando.GetInsertCommand
            tCuencas = New DataTable
            miComando.Fill(tCuencas)

            ' Each array slot n becomes the row for fIni_Presas + n. Multiplying by nPaso² / 1000
            ' turns sums of per-cell depth times cell count into area-weighted totals.
            For n As Integer = 0 To aApor.Length - 1
                nApor = aApor(n) * nPaso ^ 2 / 1000
                nPrec = aPrec(n) * nPaso ^ 2 / 1000
                filaNueva = tCuencas.NewRow
                filaNueva("FECHA") = fIni_Presas.AddDays(n)
                filaNueva("PRECIPITACION") = nPrec : filaNueva("APORTACION") = nApor
                tCuencas.Rows.Add(filaNueva)
            Next n
            ' Update sends every row added above through the generated INSERT command in a single
            ' call.
            miComando.Update(tCuencas)
            tCuencas = Nothing
        End If
salida:
        System.Windows.Forms.Cursor.Current = wCursor
    End Function

    ''' <summary>
    ''' Fills aPrec and aApor (indices 0..nDias) for the cells inside miCuenca. First it assigns
    ''' each 40×40-cell block to its nearest station. Then, for each station, it counts basin cells
    ''' per adjusted curve number and accumulates that station's daily rainfall and runoff weighted
    ''' by those counts. Returns False if any block finds no station or a station table cannot be
    ''' read.
    ''' </summary>
    Private Function calcuCuencaAportaAuxOpti( _
            ByVal aNUC As clsMallaSingle, ByVal miCuenca As clsShapePoligono, _
            ByRef aPrec() As Double, ByRef aApor() As Double _
            ) As Boolean
        calcuCuencaAportaAuxOpti = False
        Dim sEstaMin As String = ""

        Dim eCUE As clsMallaSingle, nNCs(96) As Integer, hayPuntos As Boolean, nNCPunt As Integer, I As Integer, J As Integer
        Dim fFecha As Date, nNumEsta As Integer
        Dim nNC As Integer, CT As Single, nGrupo As Integer, nAño As Integer, fEfe As Integer
        Dim nPrec As Single, I0 As Single, S0 As Single, nPunGlo() As Integer, aEstaPrec() As Single
        Dim NumFila As Integer, NumColu As Integer, nPunFila As Integer, nPunColu As Integer
        Dim nEstas(1000) As String, nEsta As String
        Dim xCentro As Single, yCentro As Single

        NumFila = aNUC.Filas
        NumColu = aNUC.Colus

        ' ReDim takes an upper bound, so the arrays hold nDias + 1 days. For example, 1 to 31
        ' January gives nDias = 30 and 31 slots.
        Dim nDias As Integer = DateDiff(DateInterval.Day, fIni_Presas, fFin_Presas)
        ReDim aApor(nDias) : ReDim aPrec(nDias)
        ReDim nPunGlo(96)

        ' eCUE starts at zero and is masked by the basin polygon. Later loops treat cell values 1
        ' or 2 as inside the basin.
        eCUE = New clsMallaSingle(aNUC.xMin, aNUC.yMin, aNUC.xMax, aNUC.yMax, aNUC.PasoMallaX, aNUC.PasoMallaY, 0.0F, True)
        funMDT.delimitaPoligono(eCUE, miCuenca)

        ReDim nEstas(1000)

        'Saco un mapa virtual de estaciones, para evitar buscar múltiples veces
        'el numero de Estacion correcta para cada punto; estimo el paso por 40 puntos para 20 m el paso de Malla de Usos y Cultivos --> 800 m
        'Asigno a todos los puntos el numero de estacion. Capturo las estaciones que son, y las guardo en NumEsta
        Dim nPasoEsta As Integer = 40, nSemiPaso As Integer = nPasoEsta \ 2
        Dim NucEsta As New clsMallaSingle(aNUC.xMin, aNUC.yMin, aNUC.xMax, aNUC.yMax, aNUC.PasoMallaX, aNUC.PasoMallaY, 0.0F, True)
        ' Block centres run 20, 60, 100… and each one covers rows centre−19 to centre+20, clipped
        ' to the grid. With NumFila = 100 the blocks cover rows 1–40, 41–80 and 81–100.
        For nPunFila = nSemiPaso To NumFila + (nSemiPaso - 1) Step nPasoEsta
            For nPunColu = nSemiPaso To NumColu + (nSemiPaso - 1) Step nPasoEsta
                ' The station search uses the real coordinates of the block centre, taken from the
                ' grid origin plus (index − 1) × nPaso.
                xCentro = aNUC.xMin + (nPunColu - 1) * nPaso : yCentro = aNUC.yMin + (nPunFila - 1) * nPaso
                sEstaMin = buscaEstacionMasCerca(xCentro, yCentro, 30000, nDias)
                If sEstaMin = "" Then GoTo salida 'El alto porque no tiene estaciones (podia ir al siguiente)
                ' nEstas works as a set of station codes starting at index 1. A code is appended
                ' at the first empty slot or matched where it already is, so nNumEsta ends up as
                ' that station's index.
                For nNumEsta = 1 To nEstas.Length - 1
                    If nEstas(nNumEsta) = "" Then nEstas(nNumEsta) = sEstaMin : Exit For
                    If nEstas(nNumEsta) = sEstaMin Then Exit For
                Next nNumEsta
                If nNumEsta > nEstas.Length Then GoTo salida
                For I = nPunFila - (nSemiPaso - 1) To Math.Min(nPunFila + nSemiPaso, NumFila)
                    For J = nPunColu - (nSemiPaso - 1) To Math.Min(nPunColu + nSemiPaso, NumColu)
                        ' Every cell in the block stores the station index, so each cell needs no
                        ' station search of its own.
                        NucEsta.aMatriz(I, J) = nNumEsta
                    Next J
                Next I
            Next nPunColu
        Next nPunFila

        sEstaMin = ""
        ' Stations are processed in discovery order. The loop stops at the first empty slot, which
        ' marks the end of the list.
        For nNumEsta = 1 To nEstas.Length - 1
            nEsta = nEstas(nNumEsta) : If nEsta = "" Then Exit For
            ' The curve-number histogram is reset for each station, so each station's rainfall is
            ' weighted only by its own cells.
            ReDim nNCs(96) : hayPuntos = False
            For I = 1 To NumFila
                For J = 1 To NumColu
                    nNC = eCUE.aMatriz(I, J)
                    If nNC <> 1 And nNC <> 2 Then Continue For 'Si no está en la cuenca, olvídalo
                    If NucEsta.aMatriz(I, J) <> nNumEsta Then Continue For 'Si no es la estacion, olvídalo
                    hayPuntos = True 'En el punto de malla está en la cuenca y es la estacion
                    ' Setting the value to 4 takes the cell out of the 1-or-2 inside test, so it
                    ' is never counted twice.
                    eCUE.aMatriz(I, J) = 4.0 'Lo marco como procesado
                    nNCPunt = aNUC.valor(I, J)
                    ' Cells that pass InterCerrado with bounds 29 and 96 are binned by their
                    ' adjusted curve number from cambiaNC. All other basin cells go to bin 0,
                    ' which adds rainfall but no runoff.
                    If InterCerrado(29, nNCPunt, 96) Then
                        nNCPunt = cambiaNC(nNCPunt)
                        nNCs(nNCPunt) += 1 : nPunGlo(nNCPunt) += 1
                    Else
                        nNCs(0) += 1 : nPunGlo(0) += 1
                    End If
                Next J
            Next I


            If hayPuntos Then
                ' wTablaEstacion is queried again only when the station differs from the one
                ' loaded last.
                If nEsta <> sEstaMin Then
                    'Leo la Tabla de Precipitaciones 
                    sEstaMin = nEsta
                    wTablaEstacion = funGene.funADO.SacaTabla(miConex, _
                         "SELECT C_CLIMA,FH_MEDIDA,PRECIP FROM CL_PRECIP_DIARIA WHERE C_CLIMA = '" & sEstaMin.Replace("'", "''") & "'   AND FH_MEDIDA >= " & sComilla & fechaSQL(fIni_Presas) & sComilla & "   AND FH_MEDIDA <= " & sComilla & fechaSQL(fIni_Presas.AddDays(nDias)) & sComilla & " ORDER BY FH_MEDIDA ")
                End If
                If wTablaEstacion Is Nothing Then GoTo salida

                ' aEstaPrec is a six-slot shift register: slot 0 holds today's rainfall and slots
                ' 1–5 hold the five previous rows. CT sums slots 1–5 as the antecedent rain.
                ReDim aEstaPrec(5)
                For I = 0 To wTablaEstacion.Rows.Count - 1
                    nPrec = CDbl(funGene.funADO.chequeaValorNulo(wTablaEstacion, I, "PRECIP")) / 10

                    ' Negative readings are clamped to zero, so they neither add rainfall nor
                    ' trigger runoff.
                    nPrec = funMates.fMax(0, nPrec)
                    For J = UBound(aEstaPrec) To 1 Step -1
                        aEstaPrec(J) = aEstaPrec(J - 1)
                    Next J : aEstaPrec(0) = nPrec
                    'Saco el grado de almacenamiento en los cinco días anteriores, para saber si da el aguacero
                    If nPrec > 0 Then 'no esté ya todo saturado previamente, y segun sea la estacion del año calculamos CT
                        CT = 0
                        For J = 1 To 5 : CT += aEstaPrec(J) : Next J

                        fFecha = fIni_Presas.AddDays(I) : nGrupo = 0 : fEfe = 0 : nAño = fFecha.Month

                        ' Months April to September use thresholds of 36 and 53 for CT; the other
                        ' months use 13 and 28.
                        If 3 < nAño And nAño < 10 Then
                            fEfe = 36 : nGrupo = 53
                        Else
                            fEfe = 13 : nGrupo = 28
                        End If
                        For J = 20 To 96
                            If nNCs(J) > 0 Then 'si esta en la cuenca y es el grupo de NC hago el algoritmo. 
                                ' Runoff starts only from row 5, once five earlier days fill the
                                ' buffer. Rainfall is still accumulated for rows 0–4.
                                If I >= 5 Then
                                    If CT < fEfe Then
                                        ' Below the lower threshold the curve number is lowered
                                        ' (dry case), and above the upper one it is raised (wet
                                        ' case). For J = 70: dry gives 294 / 5.94 ≈ 49.5, normal
                                        ' keeps 70, and wet gives 1610 / 19.1 ≈ 84.3.
                                        S0 = 4.2 * J / (10 - 0.058 * J)
                                    ElseIf CT < nGrupo Then
                                        S0 = J
                                    Else
                                        S0 = 23 * J / (10 + 0.13 * J)
                                    End If
                                    ' Initial abstraction of the curve-number method, 0.2 × (25400
                                    ' / CN − 254). For CN = 70: 72.57 − 50.8 ≈ 21.77.
                                    I0 = 5080 / S0 - 50.8
                                    If nPrec > I0 Then
                                        ' Runoff depth is (P − Ia)² / (P + 4·Ia), weighted by the
                                        ' number of cells in the bin. For P = 50 and Ia = 21.77:
                                        ' 28.23² / 137.08 ≈ 5.81 per cell.
                                        aApor(I) = aApor(I) + (nPrec - I0) ^ 2 / (nPrec + 4 * I0) * nNCs(J)
                                    End If
                                End If
                                aPrec(I) = aPrec(I) + nPrec * nNCs(J)
                            End If
                        Next J
                        aPrec(I) = aPrec(I) + nPrec * nNCs(0)
                    End If
                Next I
            End If 'del Hay Puntos
        Next nNumEsta

        calcuCuencaAportaAuxOpti = True
salida:

    End Function

    ''' <summary>
    ''' Works like calcuCuencaAportaAuxOpti but walks 40×40-cell blocks and finds basin cells
    ''' through the quadtree in calcuCuencaAportaAux_1. Each block is paired with its nearest
    ''' station. Runoff uses the curve number with no antecedent-moisture adjustment and no five-day
    ''' buffer, and each block's contribution is added to the same day slots.
    ''' </summary>
    Private Function calcuCuencaAportaAuxLargo( _
            ByVal aNUC As clsMallaSingle, ByVal miCuenca As clsShapePoligono, _
            ByRef aPrec() As Double, ByRef aApor() As Double _
            ) As Boolean
        calcuCuencaAportaAuxLargo = False

        Dim sEstaMin As String = ""
        Dim hayPuntos As Boolean, nNCPunt As Integer
        Dim nNCs() As Integer
        Dim nPrec As Single, I0 As Single, S0 As Single, nPunGlo() As Integer
        Dim bCUE(,) As Boolean, NumFila As Integer, NumColu As Integer, I As Integer
        Dim J As Integer, nPunFila As Integer, nPunColu As Integer, nRangoMalla As Integer
        Dim nEsta As String, xCentro As Single, yCentro As Single

        NumFila = aNUC.Filas
        NumColu = aNUC.Colus

        Dim nDias As Integer = DateDiff(DateInterval.Day, fIni_Presas, fFin_Presas)
        ReDim aApor(nDias) : ReDim aPrec(nDias)
        ReDim nPunGlo(96)

        nRangoMalla = 40

        For nPunFila = (nRangoMalla \ 2) To NumFila + ((nRangoMalla \ 2) - 1) Step nRangoMalla
            For nPunColu = (nRangoMalla \ 2) To NumColu + ((nRangoMalla \ 2) - 1) Step nRangoMalla
                ReDim bCUE(nRangoMalla, nRangoMalla)
                bCUE = calcuCuencaAportaAux_1(nRangoMalla, nPunFila, nPunColu, aNUC, miCuenca)
                ' Element (0,0) of the returned matrix flags whether the block may contain basin
                ' cells. When it is False, the whole block is skipped.
                If bCUE(0, 0) = True Then
                    ReDim nNCs(96)
                    For I = nPunFila - (nRangoMalla \ 2) + 1 To Math.Min(nPunFila + nRangoMalla \ 2, NumFila)
                        For J = nPunColu - (nRangoMalla \ 2) + 1 To Math.Min(nPunColu + nRangoMalla \ 2, NumColu)
                            ' Converts grid indices into the block's local 1-based indices. For
                            ' example, row nPunFila − 19 maps to row 1.
                            hayPuntos = bCUE(I - (nPunFila - nRangoMalla \ 2), J - (nPunColu - nRangoMalla \ 2))
                            If hayPuntos Then
                                nNCPunt = aNUC.valor(I, J)
                                If InterCerrado(29, nNCPunt, 96) Then
                                    nNCPunt = cambiaNC(nNCPunt)
                                    nNCs(nNCPunt) += 1 : nPunGlo(nNCPunt) += 1
                                Else
                                    nNCs(0) += 1 : nPunGlo(0) += 1
                                End If
                            End If
                        Next J
                    Next I


                    'Ahora tengo que calcular las precipitaciones ponderando
                    xCentro = aNUC.xMin + (nPunColu - 1) * nPaso : yCentro = aNUC.yMin + (nPunFila - 1) * nPaso
                    sEstaMin = buscaEstacionMasCerca(xCentro, yCentro, 30000, nDias)

                    If sEstaMin = "" Then GoTo salida 'El alto porque no tiene estaciones (podia ir al siguiente)

                    ' The station table is queried again only when this block's nearest station
                    ' differs from the previous block's.
                    If sEstaMin <> nEsta Then
                        'Leo la Tabla de Precipitaciones 
                        nEsta = sEstaMin
                        wTablaEstacion = funGene.funADO.SacaTabla(miConex, _
                             "SELECT C_CLIMA,FH_MEDIDA,PRECIP FROM CL_PRECIP_DIARIA WHERE C_CLIMA = '" & sEstaMin.Replace("'", "''") & "'   AND FH_MEDIDA >= " & sComilla & fechaSQL(fIni_Presas) & sComilla & "   AND FH_MEDIDA <= " & sComilla & fechaSQL(fIni_Presas.AddDays(nDias)) & sComilla & " ORDER BY FH_MEDIDA ")
                    End If
                    If wTablaEstacion Is Nothing Then Exit Function

                    For I = 0 To wTablaEstacion.Rows.Count - 1
                        nPrec = CDbl(funGene.funADO.chequeaValorNulo(wTablaEstacion, I, "PRECIP")) / 10
                        If nPrec > 0 Then 'no esté ya todo saturado previamente, y segun sea la estacion del año calculamos CT
                            For J = 20 To 96
                                If nNCs(J) > 0 Then 'si esta en la cuenca y es el grupo de NC hago el algoritmo. 
                                    ' S0 − 50.8 equals 5080 / CN − 50.8, which is the same initial
                                    ' abstraction as the normal case in calcuCuencaAportaAuxOpti.
                                    S0 = 5080 / J : I0 = S0 - 50.8
                                    If nPrec > I0 Then
                                        aApor(I) = aApor(I) + (nPrec - I0) ^ 2 / (nPrec + 4 * I0) * nNCs(J)
                                    End If
                                    aPrec(I) = aPrec(I) + nPrec * nNCs(J)
                                End If
                            Next J
                            aPrec(I) = aPrec(I) + nPrec * nNCs(0)
                        End If
                    Next I
                End If
            Next nPunColu
        Next nPunFila
        calcuCuencaAportaAuxLargo = True

salida:
    End Function

    ''' <summary>
    ''' Builds an (nDim+1)×(nDim+1) Boolean block centred on grid cell (i, j), where True means the
    ''' cell lies inside miCuenca. Element (0,0) is False when the block is judged outside. If
    ''' relacionCuadradoMallaPoligono returns 1, the whole block is set True. If it returns 0 or 2,
    ''' the block is split into four quadrants recursively while nDim ≥ 20, and smaller blocks test
    ''' each point with puntoDentro.
    ''' </summary>
    Private Function calcuCuencaAportaAux_1(ByVal nDim As Integer, ByVal i As Integer, ByVal j As Integer, ByVal aMatriz As clsMallaSingle, ByVal miCuenca As clsShapePoligono) As Boolean(,)
        Dim bValo(nDim, nDim) As Boolean, res As Boolean, aCen As Integer, aEst As Integer
        Dim nRela As Integer = relacionCuadradoMallaPoligono(nDim, i, j, aMatriz.xMin, aMatriz.yMin, aMatriz.xMax, aMatriz.yMax, aMatriz.PasoMallaX, miCuenca)
        Dim x As Single, y As Single

        bValo(0, 0) = True
        Select Case nRela
            Case 0, 2
                ' For nDim = 40, nSemi = 20 and nSub = 10. The quadrant centres sit 10 cells
                ' either side of (i, j), and each 20-cell quadrant is split once more into 10-cell
                ' blocks, which are tested point by point.
                Dim nSemi As Integer = nDim \ 2
                If nDim >= 20 Then
                    Dim bValoAux(,) As Boolean, nSub As Integer = nDim \ 4
                    bValoAux = New Boolean(nSemi, nSemi) {}
                    aCen = i - nSub : aEst = j - nSub : bValoAux = calcuCuencaAportaAux_1(nSemi, aCen, aEst, aMatriz, miCuenca)
                    If bValoAux(0, 0) = True Then
                        ' Each quadrant result is copied into its own corner by offsetting the
                        ' rows and/or columns by nSemi. Quadrants flagged outside stay False.
                        For aCen = 1 To nSemi : For aEst = 1 To nSemi : bValo(aCen, aEst) = bValoAux(aCen, aEst) : Next aEst : Next aCen
                    End If

                    aCen = i + nSub : aEst = j - nSub : bValoAux = calcuCuencaAportaAux_1(nSemi, aCen, aEst, aMatriz, miCuenca)
                    If bValoAux(0, 0) = True Then
                        For aCen = 1 To nSemi : For aEst = 1 To nSemi : bValo(aCen + nSemi, aEst) = bValoAux(aCen, aEst) : Next aEst : Next aCen
                    End If

                    aCen = i + nSub : aEst = j + nSub : bValoAux = calcuCuencaAportaAux_1(nSemi, aCen, aEst, aMatriz, miCuenca)
                    If bValoAux(0, 0) = True Then
                        For aCen = 1 To nSemi : For aEst = 1 To nSemi : bValo(aCen + nSemi, aEst + nSemi) = bValoAux(aCen, aEst) : Next aEst : Next aCen
                    End If

                    aCen = i - nSub : aEst = j + nSub : bValoAux = calcuCuencaAportaAux_1(nSemi, aCen, aEst, aMatriz, miCuenca)
                    If bValoAux(0, 0) = True Then
                        For aCen = 1 To nSemi : For aEst = 1 To nSemi : bValo(aCen, aEst + nSemi) = bValoAux(aCen, aEst) : Next aEst : Next aCen
                    End If
                Else
                    For aCen = 1 To nDim : For aEst = 1 To nDim
                            ' Local (aCen, aEst) maps to grid column aEst + j − nSemi and grid row
                            ' aCen + i − nSemi, which are then converted to coordinates using
                            ' nPaso.
                            x = aMatriz.xMin + (aEst + j - nSemi - 1) * nPaso : y = aMatriz.yMin + (aCen + i - nSemi - 1) * nPaso
                            res = puntoDentro(x, y, miCuenca)
                            bValo(aCen, aEst) = res
                        Next aEst : Next aCen
                End If
            Case 1
                For aCen = 1 To nDim : For aEst = 1 To nDim : bValo(aCen, aEst) = True : Next aEst : Next aCen
            Case Else
                bValo(0, 0) = False
        End Select
        Return bValo
    End Function

    ''' <summary>
    ''' Maps a raw curve-number value to the one used for runoff. 91 becomes 46 and 94 becomes 56.
    ''' Any other value is scaled by 0.75 and rounded, with a floor of 20. For example, 80 gives 60
    ''' and 30 gives Round(22.5) = 22 under banker's rounding.
    ''' </summary>
    Private Function cambiaNC(ByVal nOri As Integer) As Integer
        Select Case nOri
            Case 91
                Return 46
            Case 94
                Return 56
            Case Else
                cambiaNC = Math.Round(nOri * 0.75)
                cambiaNC = fMax(20, cambiaNC)
        End Select
    End Function

    ''' <summary>
    ''' Computes a dam's annual inflow, regulated volume, share of days with stored water, annual
    ''' precipitation and runoff coefficient. It uses station sEsta over fIni_Presas..fFin_Presas
    ''' and the curve numbers of the cells inside esaPresa.cuenca. An empty station code or a failed
    ''' query leaves esaPresa unchanged.
    ''' </summary>
    Private Sub calcuPresaAporta(ByRef esaPresa As vPresa, ByVal sEsta As String)
        If sEsta = "" Then Exit Sub
        'Leo la Tabla de Precipitaciones 
        wTablaEstacion = funGene.funADO.SacaTabla(miConex, "SELECT C_CLIMA,FH_MEDIDA,PRECIP FROM CL_PRECIP_DIARIA WHERE C_CLIMA = '" & sEsta.Replace("'", "''") & "'   AND FH_MEDIDA >= " & sComilla & fechaSQL(fIni_Presas) & sComilla & "   AND FH_MEDIDA <= " & sComilla & fechaSQL(fFin_Presas) & sComilla & " ORDER BY FH_MEDIDA ")
        If wTablaEstacion Is Nothing Then Exit Sub

        Dim NucRedu As clsMallaSingle, aNUCCuenca() As Integer, i As Integer, j As Integer, nNC As Integer
        Dim nAporObje As Double, nPrecTotal As Double, nPrec As Single, T As Double, aApor() As Single, S0 As Single
        Dim nRegulaSedi As Single, nRegulaObje As Single, nSuma As Single
        Dim UmbrReg As Single, nRegu As Single, UmbrRegAgu As Single, NumRegAgu As Integer
        Dim nRegAgu As Single, PorcRegAgu As Single


        NucRedu = funMDT.lecturaDatosBinaria(sMDTUE, esaPresa.cuenca, 0, 0)
        ReDim aNUCCuenca(96)
        For i = 1 To NucRedu.Filas
            For j = 1 To NucRedu.Colus
                ' This histogram keeps raw curve numbers and remaps only 94 and 91. Unlike
                ' cambiaNC, it does not apply the 0.75 factor.
                If InterCerrado(29, NucRedu.aMatriz(i, j), 96) Then
                    If puntoDentro(NucRedu.X_UTM(j), NucRedu.Y_UTM(i), esaPresa.cuenca) Then
                        nNC = NucRedu.aMatriz(i, j)
                        If nNC = 94 Then
                            nNC = 56
                        ElseIf nNC = 91 Then
                            nNC = 46
                        End If
                        aNUCCuenca(nNC) += 1
                    End If
                End If
            Next j
        Next i

        ReDim aApor(wTablaEstacion.Rows.Count - 1)
        nPrecTotal = 0
        For i = 0 To wTablaEstacion.Rows.Count - 1
            T = 0
            nPrec = CDbl(funGene.funADO.chequeaValorNulo(wTablaEstacion, i, "PRECIP")) / 10
            nPrec = funMates.fMax(0, nPrec)
            ' Days with 2 or less produce no runoff. S0 here holds the initial abstraction 5080 /
            ' CN − 50.8, not the retention.
            If nPrec > CSng(2) Then
                For J = 29 To 96
                    If aNUCCuenca(J) > 0 Then
                        S0 = CSng(5080 / J - 50.8)
                        If nPrec > S0 Then
                            T += (nPrec - S0) ^ 2 / (nPrec + 4 * S0) * aNUCCuenca(J)
                        End If
                    End If
                Next J
            End If
            ' The daily runoff is converted to volume by cell area nPaso² / 1000. Like every slot,
            ' it is indexed by row position.
            aApor(i) = T * nPaso * nPaso / 1000
            nPrecTotal += nPrec
        Next i

        ' Runs a daily reservoir balance. T is the capacity, and nRegulaObje (one fifth of it)
        ' caps each day's release.
        T = esaPresa.nVolumen
        nRegulaObje = T / 5
        nAporObje = 0 : nRegulaSedi = 0 : UmbrRegAgu = 0 : nRegAgu = 0 : NumRegAgu = 0
        For i = 0 To wTablaEstacion.Rows.Count - 1
            ' Inflow that would push storage above capacity is spilled. For capacity 100, storage
            ' 30 and inflow 90, the spill is 20 and 70 is kept.
            If aApor(i) + UmbrRegAgu > T Then
                nSuma = aApor(i) + UmbrRegAgu - T
            Else
                nSuma = 0
            End If
            nRegu = aApor(i) - nSuma
            ' The release subtracted here is the previous day's nRegAgu, because it is only
            ' updated below. When the balance is positive, the day counts as a day with water.
            If nRegu + UmbrRegAgu - nRegAgu > 0 Then
                UmbrReg = nRegu + UmbrRegAgu - nRegAgu
                NumRegAgu = NumRegAgu + 1
            Else
                UmbrReg = 0
            End If
            UmbrRegAgu = UmbrReg
            ' Release is the smaller of the storage and the daily cap. With cap 20 and storage 80,
            ' 20 is released and added to nRegulaSedi.
            If UmbrRegAgu > nRegulaObje Then
                nRegAgu = nRegulaObje
            Else
                nRegAgu = UmbrRegAgu
            End If
            nRegulaSedi += nRegAgu
            nAporObje += aApor(i)
        Next i
        ' Daily sums are turned into yearly figures by dividing by the number of rows and
        ' multiplying by 365.
        nAporObje = nAporObje / wTablaEstacion.Rows.Count * 365
        nRegulaSedi = nRegulaSedi / wTablaEstacion.Rows.Count * 365

        ' Summed rainfall depth times nCuenca × 1000 gives a volume comparable to nAporObje. The
        ' ratio, ×100 and rounded to two decimals, becomes nCoefEscor.
        nPrecTotal = nPrecTotal * esaPresa.nCuenca * 1000.0#
        nPrecTotal = nPrecTotal / wTablaEstacion.Rows.Count * 365
        PorcRegAgu = CSng(Math.Round(nAporObje / nPrecTotal * 100, 2))
        esaPresa.nAporta = CSng(nAporObje)
        esaPresa.nRegulacion = nRegulaSedi
        esaPresa.nConAgua = NumRegAgu * 100 / wTablaEstacion.Rows.Count
        esaPresa.nPrecipita = CSng(nPrecTotal)
        esaPresa.nCoefEscor = PorcRegAgu
    End Sub

    ''' <summary>
    ''' Replaces nCosteAgua with cost per unit of volume. Its old value is read first as the
    ''' starting cost, so calling this twice compounds the result. Costs grow with the height (Alto)
    ''' and width (Ancho).
    ''' </summary>
    Private Sub calcuPresaCostes(ByRef esaPresa As vPresa)
        Dim Alto As Single = esaPresa.nAlto
        Dim Ancho As Single = esaPresa.nAncho
        Dim nAntigu As Single

        Dim nC1 As Single, nC2 As Single, nC3 As Single
        Dim MediaAltura As Single, NumAltTerr As Single, NumCosteConst As Single, nCosteIni As Single
        Dim NumConstTerr As Single, CosteTerr As Single, VporH As Single
        nCosteIni = esaPresa.nCosteAgua

        'Calculo el Terraplen Medio en vertical
        MediaAltura = Alto / 5

        'Calculo el terraplen Equivalente en horizontal
        NumAltTerr = Alto + MediaAltura

        'Calculo el Coste de Terraplenado Equivalente (horizontal = Alto + MediaAlturaTerr)
        CosteTerr = CSng(38.27 * NumAltTerr ^ 2 * Ancho)
        ' For Alto = 10 and Ancho = 100: NumAltTerr = 12, CosteTerr = 38.27 × 144 × 100 = 551,088,
        ' and this term = 48,684 + 1,944 = 50,628.
        NumCosteConst = CSng(40.57 * NumAltTerr * Ancho + 13.5 * NumAltTerr ^ 2)
        'Calculo el Coste de Excavacion y Cim. y Impermea. La Vertical de cada embalse 
        VporH = 10 * NumAltTerr * MediaAltura * Ancho
        'Calculo el Coste de Tunelación
        NumConstTerr = CSng((CosteTerr + NumCosteConst + VporH) * 0.25)
        'Calculo el precio total de la presa a nivel de obra de fabrica
        nC1 = nCosteIni + CosteTerr + NumCosteConst + VporH + NumConstTerr
        'Paso el Precio total de la obra de fábrica a euros de hoy en dia en V
        nAntigu = 11.467374F
        ' nC2 is stored as the annuity. Dividing by nVolumen gives the unit cost; a zero volume
        ' yields Infinity or NaN, since Single division does not throw.
        nC2 = nC1 * 0.05F + (nAntigu / (nAntigu - 1))
        nC3 = CSng(nC2 / esaPresa.nVolumen)

        esaPresa.nAnualidad = nC2
        esaPresa.nCosteAgua = nC3
    End Sub

    ''' <summary>
    ''' Sets nPerme to the percentage of cells inside the reservoir polygon whose sMDTPER value is
    ''' 2, 3 or 4, out of the cells valued 2 to 6. The result is rounded to one decimal.
    ''' </summary>
    Private Sub calcuPresaPermea(ByRef esaPresa As vPresa)
        Dim i As Integer, j As Integer, nPerm As Integer
        Dim bPerm As Boolean, nUsos(5) As Integer, nPerme As Single

        ' Acoto los usos que pueden tener infiltración
        Dim NucRedu As clsMallaSingle
        Dim esaCuenca As clsShapePoligono

        NucRedu = funMDT.lecturaDatosBinaria(sMDTPER, esaPresa.embalse, 0, 0)
        Dim NuzMapa = New clsMallaSingle(NucRedu.xMin, NucRedu.yMin, NucRedu.xMax, NucRedu.yMax, NucRedu.PasoMallaX, NucRedu.PasoMallaY, 0.0F, True)
        esaCuenca = funShapes.creaPoligono(1, esaPresa.embalse)
        funMDT.delimitaPoligono(NuzMapa, esaCuenca)
        For i = 1 To NucRedu.Filas
            For j = 1 To NucRedu.Colus
                nPerm = NuzMapa.aMatriz(i, j)
                ' A cell counts only if the mask built from esaPresa.embalse marks it 1 or 2. The
                ' raw class minus 1 then indexes nUsos, and values of 1 or less are ignored.
                bPerm = nPerm = 1 Or nPerm = 2
                If bPerm Then
                    nPerm = NucRedu.aMatriz(i, j) - 1
                    If nPerm > 0 Then nUsos(nPerm) += 1
                End If
            Next j
        Next i
        nPerme = 0
        For nPerm = 1 To 5 : nPerme += nUsos(nPerm) : Next nPerm
        ' With no counted cells the result stays 0. Counts of 10, 20, 30, 5 and 35 give 60 / 100 ×
        ' 100 = 60.0.
        If nPerme > 0 Then
            nPerme = CSng((nUsos(1) + nUsos(2) + nUsos(3)) / nPerme * 100)
        Else
            nPerme = 0
        End If
        esaPresa.nPerme = CSng(Math.Round(nPerme, 1))
    End Sub

End Module
