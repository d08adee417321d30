' Evaluates and stores reservoir candidates on raster grids. calculaSuper flood-fills the cells
' under a water level using the shared grids aMDT, aORI and aBOOL, and cargaCerrada samples the
' cells on the line between two abutments. calcuPresaUsoSue weights the land-use cells inside the
' reservoir polygon. restriccionesPresa packs the threshold checks into a decimal digit flag word,
' and its String overload turns that word back into text. datosPresaLeer and datosPresaGrabar move
' a vPresa to and from a DataRow, keeping the contour in the same "&"/"#" format relative to
' XMIN/YMIN.
Option Strict Off
Option Explicit On

Imports funGene
Imports brimeTec
Imports System.Data.OleDb
Imports System.Drawing

Partial Public Module funPresas
    ' *****************************************************
    '       FUNCIONES PARA CÁLCULOS DE PRESAS
    ' *****************************************************
    ' .......... Para calculos .......
    ' .......... Para el proceso .......
    ' *****************************************************

    Private Sub calcuPresaUsoSue(ByRef esaPresa As vPresa)
        '--- Capas de uso de suelo: calculamos coste del agua y ponderación de agua necesaria
        Dim i, k, r As Integer
        Dim rTotal, sCoste As Single
        Dim vTotal(2), vCodigo(18) As Integer
        Dim aUsoSue As clsMallaSingle
        Dim aMDTPre As clsMallaSingle
        Dim aShape As clsShapePoligono
        Dim abPto As Boolean

        ' The land-use grid is read only over the extent of the reservoir contour; the mask grid
        ' below copies its bounds and cell size, so both can be indexed with the same (k, r).
        aUsoSue = lecturaDatosBinaria(sMDTUSO, esaPresa.embalse, 0, 0)

        aMDTPre = New clsMallaSingle( _
                            aUsoSue.xMin, aUsoSue.yMin, aUsoSue.xMax, aUsoSue.yMax, _
                            aUsoSue.PasoMallaX, aUsoSue.PasoMallaY, 0, True)

        ' delimitaPoligono writes into the mask grid; cells that end up holding 1 or 2 are the
        ' ones treated as lying within the reservoir.
        aShape = creaPoligono(1, esaPresa.embalse)
        delimitaPoligono(aMDTPre, aShape)

        ' Land-use codes in this list each add a fixed 100 to the cost and count in vTotal(1);
        ' every other positive code counts in vTotal(2) and adds the weight chosen in the Select
        ' below.
        vCodigo(0) = 110
        vCodigo(1) = 113
        vCodigo(2) = 118
        vCodigo(3) = 99
        vCodigo(4) = 27
        vCodigo(5) = 121
        vCodigo(6) = 129
        vCodigo(7) = 120
        vCodigo(8) = 30
        vCodigo(9) = 60
        vCodigo(10) = 126
        vCodigo(11) = 20
        vCodigo(12) = 23
        vCodigo(13) = 49
        vCodigo(14) = 46
        vCodigo(15) = 42
        vCodigo(16) = 53
        vCodigo(17) = 21
        vCodigo(18) = 57

        With aUsoSue
            rTotal = 0
            ' ~~~~~~~~~~~~~~~~ 
            For k = 1 To .Filas
                For r = 1 To .Colus
                    ' ~~~~~~~~~~~~~~~~ 
                    i = aMDTPre.aMatriz(k, r)
                    abPto = (i = 1)
                    abPto = (abPto Or i = 2)

                    If abPto Then
                        i = CInt(.valor(k, r))

                        ' Zero or negative land-use values are skipped entirely, so they affect
                        ' neither the counts nor the cost.
                        If i > 0 Then
                            ' A non-negative result from EnMatriz is taken as the code being in
                            ' vCodigo.
                            If EnMatriz(vCodigo, i) >= 0 Then
                                vTotal(1) = vTotal(1) + 1
                                rTotal = rTotal + 100
                            Else
                                vTotal(2) = vTotal(2) + 1
                                Select Case i
                                    Case 8, 18, 59, 66, 73
                                        rTotal = rTotal + 0.25
                                    Case 15, 63, 64, 67, 74, 75, 80, 82
                                        rTotal = rTotal + 0.6
                                    Case 11, 85, 101
                                        rTotal = rTotal + 1.02
                                    Case 92
                                        rTotal = rTotal + 1.39
                                    Case 88
                                        rTotal = rTotal + 1.44
                                    Case 69, 70
                                        rTotal = rTotal + 1.64
                                    Case 93
                                        rTotal = rTotal + 1.93
                                    Case 79, 96, 97
                                        rTotal = rTotal + 6.13
                                    Case 32, 38, 56, 81, 123, 128, 13
                                        rTotal = rTotal + 0.1
                                    ' Any positive code that is not listed in a Case falls back to
                                    ' 1.08.
                                    Case Else
                                        rTotal = rTotal + 1.08
                                End Select
                            End If
                        End If
                    End If
                Next
            Next
        End With

        sCoste = 0
        ' Only indices 1 and 2 are summed. For example, 30 listed cells and 70 others give 70 /
        ' 100 * 100 = 70, which is stored in nUsosSi after rounding to one decimal. An empty mask
        ' gives 0.
        For k = 1 To 2
            sCoste = sCoste + vTotal(k)
        Next k
        If sCoste > 0 Then
            sCoste = vTotal(2) / sCoste * 100
        Else
            sCoste = 0
        End If

        ' The per-cell sum is scaled by nPaso squared, so the cost grows with the area each cell
        ' covers.
        rTotal = rTotal * nPaso ^ 2

        esaPresa.nUsosSi = Math.Round(sCoste, 1)
        esaPresa.nCosteAgua = rTotal
    End Sub

    ''' <summary>
    ''' Grows the flooded region outward from the points already in misPuntos. It expands nVolumen
    ''' and the bounding box passed by reference, marks visited cells in aBOOL, and returns the
    ''' total point count, seeds included.
    ''' </summary>
    Private Function calculaSuper(ByVal nCota As Single, ByRef nIiMin As Integer, ByRef nJjMin As Integer, ByRef nIiMax As Integer, ByRef nJjMax As Integer, ByRef nVolumen As Single, ByRef misPuntos As ArrayList) As Integer
        '-- calculo de superficies
        Dim bCambio As Boolean
        Dim i, ii, jj, k, r, rNumerados As Integer
        Dim miPunto As vPuntoInt
        Dim vCtos As New ArrayList

        calculaSuper = 0
        rNumerados = aORI.Filas * aORI.Colus
        ' The count starts from the seed points, so the result includes them as well as every cell
        ' added below.
        rNumerados = misPuntos.Count
        bCambio = True
        r = 0
        ' Each pass scans only the points added since the previous pass (from index r). The loop
        ' stops when a pass adds nothing.
        While bCambio
            bCambio = False
            ' The upper bound of a VB For loop is evaluated once. Points appended during this pass
            ' are therefore not visited now, and k finishes at the old count, which becomes the
            ' start index for the next pass.
            For k = r To misPuntos.Count - 1
                miPunto = misPuntos(k)
                ii = miPunto.nIi
                jj = miPunto.nJj

                '.. recorremos los puntos adyacentes
                If aMDT.estoyDentro(ii, jj) Then
                    vCtos.Clear()
                    ' The eight neighbours are built in a fixed order, and their position 1 to 8
                    ' is compared with aORI below. Reordering these lines changes which cells are
                    ' accepted.
                    miPunto.nIi = ii : miPunto.nJj = jj - 1 : vCtos.Add(miPunto)
                    miPunto.nIi = ii + 1 : miPunto.nJj = jj - 1 : vCtos.Add(miPunto)
                    miPunto.nIi = ii + 1 : miPunto.nJj = jj : vCtos.Add(miPunto)
                    miPunto.nIi = ii + 1 : miPunto.nJj = jj + 1 : vCtos.Add(miPunto)
                    miPunto.nIi = ii : miPunto.nJj = jj + 1 : vCtos.Add(miPunto)
                    miPunto.nIi = ii - 1 : miPunto.nJj = jj + 1 : vCtos.Add(miPunto)
                    miPunto.nIi = ii - 1 : miPunto.nJj = jj : vCtos.Add(miPunto)
                    miPunto.nIi = ii - 1 : miPunto.nJj = jj - 1 : vCtos.Add(miPunto)

                    For i = 1 To 8
                        miPunto = vCtos.Item(i - 1)
                        ii = miPunto.nIi
                        jj = miPunto.nJj

                        ' A neighbour joins only if its ground is at or below the water level and
                        ' above zero, it is not already marked, and its aORI value equals its
                        ' position in the list. For example, the cell at (ii+1, jj) is accepted
                        ' only if aORI holds 3 there.
                        If aMDT.valor(ii, jj) <= nCota And aORI.valor(ii, jj) = i And Not aBOOL.valor(ii, jj) And aMDT.valor(ii, jj) > 0 Then
                            nIiMax = fMax(ii, nIiMax)
                            nIiMin = fMin(ii, nIiMin)
                            nJjMax = fMax(jj, nJjMax)
                            nJjMin = fMin(jj, nJjMin)
                            aBOOL.valor(ii, jj) = True
                            rNumerados = rNumerados + 1
                            ' Volume accumulates water depth per cell, not multiplied by cell
                            ' area. A cell at 497 under a level of 500 adds 3.
                            nVolumen = nVolumen + nCota - aMDT.valor(ii, jj)
                            misPuntos.Add(miPunto)
                            bCambio = True
                        End If
                    Next i
                End If
            Next k
            ' After the For loop, k equals the point count at the start of the pass, so the next
            ' pass resumes exactly at the first newly added point.
            r = k
        End While

        calculaSuper = rNumerados
    End Function

    ''' <summary>
    ''' Walks the grid cells on the straight line between the two abutment points and hands each
    ''' one, with the level and orientation data, to calculaPresaAux1, which fills the returned
    ''' list.
    ''' </summary>
    Private Function cargaCerrada(ByVal pPunto1 As PointF, ByVal pPunto2 As PointF, ByVal nCota As Single, _
                                  ByVal nOrienta As Byte, ByVal aOrienta() As Byte) As ArrayList

        '-- Selecciona los puntos "alcanzables" para una anchura 
        '-- e incorpora a Lista
        ' .......................................................................
        Dim i, j, ii, jj, di, dj As Integer
        ' .......................................................................

        cargaCerrada = New ArrayList

        ii = aORI.numFila(pPunto1.Y)
        jj = aORI.numColu(pPunto1.X)
        di = aORI.numFila(pPunto2.Y)
        dj = aORI.numColu(pPunto2.X)

        i = di - ii
        j = dj - jj

        ' An empty list is returned when either end lies outside the grid margin or both points
        ' fall in the same cell. The same-cell check also prevents division by zero in the slope
        ' terms below.
        If Not (aORI.estoyDentroMargen(ii, jj) And aORI.estoyDentroMargen(di, dj)) Or (i = 0 And j = 0) Then Return cargaCerrada

        ' The walk steps one cell at a time along the axis with the larger difference, so the line
        ' has no gaps. The other coordinate is interpolated and rounded.
        If Math.Abs(i) > Math.Abs(j) Then
            Dim nSigno, rni, rnf, rnj As Integer
            '~~~~~~~~ parto de una columna y sigo por filas
            nSigno = IIf(i < 0, -1, 1)
            rni = ii
            rnf = di
            rnj = jj
            For ii = rni To rnf Step nSigno
                ' Math.Round rounds halves to even. From row 10, column 5 to row 14, column 7 the
                ' columns come out as 5, 6, 6, 6, 7 (5.5 becomes 6 and 6.5 becomes 6).
                jj = Math.Round(rnj + j / i * (ii - rni))
                calculaPresaAux1(ii, jj, nCota, nOrienta, aOrienta, cargaCerrada)
            Next
        Else
            Dim nSigno, rnj, rnf, rni As Integer
            '~~~~~~~~ parto de una fila y sigo por columnas
            nSigno = IIf(j < 0, -1, 1)
            rnj = jj
            rnf = dj
            rni = ii
            For jj = rnj To rnf Step nSigno
                ii = Math.Round(rni + i / j * (jj - rnj))
                calculaPresaAux1(ii, jj, nCota, nOrienta, aOrienta, cargaCerrada)
            Next
        End If

    End Function

    ''' <summary>
    ''' Builds a vPresa from a row of the reservoir table. Each field is read through
    ''' chequeaValorNulo with its column and OLE DB type, then the contour is rebuilt from the
    ''' encoded X_Y text.
    ''' </summary>
    Public Function datosPresaLeer(ByVal dr As DataRow, ByVal wTablaPresas As DataTable) As vPresa
        Dim ii, jj As Integer
        Dim mifShape As clsShapePoligono
        Dim cbPuntos As String

        datosPresaLeer = New vPresa

        With datosPresaLeer
            .nItem = chequeaValorNulo(dr, wTablaPresas.Columns("ITEM"), OleDbType.Single)
            .puntoCent.X = chequeaValorNulo(dr, wTablaPresas.Columns("X_PUNTO"), OleDbType.Single)
            .puntoCent.Y = chequeaValorNulo(dr, wTablaPresas.Columns("Y_PUNTO"), OleDbType.Single)
            .puntoDcha.X = chequeaValorNulo(dr, wTablaPresas.Columns("X_DCHA"), OleDbType.Single)
            .puntoDcha.Y = chequeaValorNulo(dr, wTablaPresas.Columns("Y_DCHA"), OleDbType.Single)
            .puntoIzda.X = chequeaValorNulo(dr, wTablaPresas.Columns("X_IZDA"), OleDbType.Single)
            .puntoIzda.Y = chequeaValorNulo(dr, wTablaPresas.Columns("Y_IZDA"), OleDbType.Single)
            .nCota = chequeaValorNulo(dr, wTablaPresas.Columns("COTA"), OleDbType.Single)
            .nAlto = chequeaValorNulo(dr, wTablaPresas.Columns("ALTO"), OleDbType.Integer)
            .nAncho = chequeaValorNulo(dr, wTablaPresas.Columns("ANCHO"), OleDbType.Single)
            .nAltuMed = chequeaValorNulo(dr, wTablaPresas.Columns("ALT_MEDIA"), OleDbType.Single)
            .nSuperficie = chequeaValorNulo(dr, wTablaPresas.Columns("SUP_EMBAL"), OleDbType.Single)
            .nVolumen = CSng(chequeaValorNulo(dr, wTablaPresas.Columns("VOL_EMBAL"), OleDbType.Single))
            .nCuenca = chequeaValorNulo(dr, wTablaPresas.Columns("VERTIENTE"), OleDbType.Single)
            .nAporta = CSng(chequeaValorNulo(dr, wTablaPresas.Columns("APORTACION"), OleDbType.Single))
            .nRegulacion = CSng(chequeaValorNulo(dr, wTablaPresas.Columns("V_REGULADO"), OleDbType.Single))
            .nConAgua = CByte(chequeaValorNulo(dr, wTablaPresas.Columns("DIAS_AGUA"), OleDbType.Binary))
            .nPrecipita = chequeaValorNulo(dr, wTablaPresas.Columns("PRECIPITAC_M3"), OleDbType.Single)
            .nCoefEscor = chequeaValorNulo(dr, wTablaPresas.Columns("C_ESCORREN"), OleDbType.Single)
            .nPerme = CByte(chequeaValorNulo(dr, wTablaPresas.Columns("NO_PERME"), OleDbType.Binary))
            .nUsosSi = CByte(chequeaValorNulo(dr, wTablaPresas.Columns("UTILIZA"), OleDbType.Binary))
            .nAnualidad = chequeaValorNulo(dr, wTablaPresas.Columns("ANUALIDAD"), OleDbType.Single)
            .nCosteAgua = CSng(chequeaValorNulo(dr, wTablaPresas.Columns("COSTE2"), OleDbType.Single))
            .sReferencia = chequeaValorNulo(dr, wTablaPresas.Columns("REFEREN"), OleDbType.WChar)

            ' XMIN and YMIN are the offsets that datosPresaGrabar subtracted from every contour
            ' point. sacaPoligono uses them with the same "&" and "#" separators to restore
            ' absolute coordinates.
            ii = chequeaValorNulo(dr, wTablaPresas.Columns("XMIN"), OleDbType.Integer)
            jj = chequeaValorNulo(dr, wTablaPresas.Columns("YMIN"), OleDbType.Integer)
            cbPuntos = chequeaValorNulo(dr, wTablaPresas.Columns("X_Y"), OleDbType.WChar)
            mifShape = sacaPoligono(cbPuntos, ii, jj, "&", "#", True)
            ' Only the main sub-polygon of the decoded shape is kept as the reservoir contour.
            .embalse = mifShape.subPoligonoPrincipal.Enumera
        End With

    End Function

    ''' <summary>
    ''' Writes a vPresa into a table row. It derives the regulation percentage, the basin code, the
    ''' contour's bounding box and its encoded text, and also writes the restriction text and the
    ''' processing dates.
    ''' </summary>
    Public Sub datosPresaGrabar(ByVal dr As DataRow, ByVal esaPresa As vPresa)
        '--- pasos previos
        Dim nCodigo, nCuenca As Long
        Dim nRegulacion As Byte
        Dim rbOBserva, sbAns_ini, xbAns_ini, sbAns_uti As String
        Dim rMinX, rMinY, rMaxX, rMaxY As Integer
        Dim cAux As clsCambioBase

        cAux = New clsCambioBase

        If esaPresa.nAporta > 0 Then
            ' This is the regulated volume as a whole percentage of the contribution; for example,
            ' 30000 regulated of 60000 gives 50. CByte rounds, and it raises an overflow error
            ' when the result exceeds 255.
            nRegulacion = CByte((esaPresa.nRegulacion * 100) / esaPresa.nAporta)
        Else
            nRegulacion = 0
        End If

        nCodigo = esaPresa.nItem
        ' Integer division drops the last three digits of the item code, so item 63017 gives basin
        ' 63.
        nCuenca = CInt(nCodigo \ 1000)

        '--- recalculo puntos extremos
        rMaxX = 0
        ' The minimum trackers start from large sentinels and the maximum trackers from 0.
        ' Coordinates are rounded by CInt before comparison, so the box is in whole units.
        rMinX = 999999
        rMaxY = 0
        rMinY = 9999999
        For Each puntoPuntoFlo As PointF In esaPresa.embalse
            rMinX = fMin(rMinX, CInt(puntoPuntoFlo.X))
            rMinY = fMin(rMinY, CInt(puntoPuntoFlo.Y))
            rMaxX = fMax(rMaxX, CInt(puntoPuntoFlo.X))
            rMaxY = fMax(rMaxY, CInt(puntoPuntoFlo.Y))
        Next

        '--- puntos del contorno
        rbOBserva = ""
        ' Each point is stored relative to the box minimum and converted by Decimal2Base. X and Y
        ' are each followed by "&", and "#" closes the list; datosPresaLeer expects exactly this
        ' layout.
        For Each puntoPuntoFlo As PointF In esaPresa.embalse
            sbAns_ini = cAux.Decimal2Base(puntoPuntoFlo.X - rMinX)
            sbAns_uti = cAux.Decimal2Base(puntoPuntoFlo.Y - rMinY)
            rbOBserva = Trim(rbOBserva) & sbAns_ini & "&" & sbAns_uti & "&"
        Next
        rbOBserva = Trim(rbOBserva) & "#"

        '--- posibles restricciones de la presa
        xbAns_ini = restriccionesPresa(esaPresa.nRestric)

        '--- Grabamos la presa en base de datos
        dr("ITEM") = CStr(nCodigo)
        dr("CUENCA") = CStr(nCuenca)
        dr("TRAMO") = "0"
        dr("PUNTO") = "0"
        '--- referencias de la presa
        dr("X_PUNTO") = esaPresa.puntoCent.X
        dr("Y_PUNTO") = esaPresa.puntoCent.Y
        dr("X_DCHA") = esaPresa.puntoDcha.X
        dr("Y_DCHA") = esaPresa.puntoDcha.Y
        dr("X_IZDA") = esaPresa.puntoIzda.X
        dr("Y_IZDA") = esaPresa.puntoIzda.Y
        '--- características físicas
        dr("COTA") = esaPresa.nCota
        dr("ALTO") = esaPresa.nAlto
        dr("ANCHO") = esaPresa.nAncho
        dr("ALT_MEDIA") = esaPresa.nAltuMed
        dr("SUP_EMBAL") = esaPresa.nSuperficie
        dr("VOL_EMBAL") = esaPresa.nVolumen
        dr("VERTIENTE") = esaPresa.nCuenca
        '--- características hidrológicas
        dr("APORTACION") = esaPresa.nAporta
        dr("V_REGULADO") = esaPresa.nRegulacion
        ' Overflowed volume is the contribution not regulated.
        dr("V_REBOSADO") = esaPresa.nAporta - esaPresa.nRegulacion
        dr("REGULACION") = nRegulacion
        dr("DIAS_AGUA") = esaPresa.nConAgua
        ' This is floating division, so a basin value of zero yields infinity or NaN here instead
        ' of raising an error.
        dr("PRECIPITAC") = esaPresa.nPrecipita / (esaPresa.nCuenca * 1000)
        dr("PRECIPITAC_M3") = esaPresa.nPrecipita
        dr("C_ESCORREN") = esaPresa.nCoefEscor
        dr("NO_PERME") = esaPresa.nPerme
        dr("UTILIZA") = esaPresa.nUsosSi
        dr("ANUALIDAD") = esaPresa.nAnualidad
        dr("COSTE2") = esaPresa.nCosteAgua
        dr("REFEREN") = esaPresa.sReferencia
        dr("OBSERVA") = xbAns_ini
        '--- bounding box
        dr("XMIN") = rMinX
        dr("YMIN") = rMinY
        dr("XMAX") = rMaxX
        dr("YMAX") = rMaxY
        '--- Forma del shape
        dr("X_Y") = rbOBserva
        '--- fechas de cálculos
        dr("FECHA_INI") = FechaCadena(Format(fIni_Presas, "dd/MM/yyyy"))
        dr("FECHA_FIN") = FechaCadena(Format(fFin_Presas, "dd/MM/yyyy"))

    End Sub

    ''' <summary>
    ''' Packs eight threshold checks into one decimal number, one digit per check, each digit 1 when
    ''' that check fails. For example, a volume of 80000 with nPerme 70 gives 1 + 10000 = 10001.
    ''' </summary>
    Public Function restriccionesPresa(ByVal mipresa As vPresa) As Integer
        Dim nLocura As Integer

        restriccionesPresa = 0
        nLocura = 1

        ' The units digit is capacity, the tens digit is contribution, and so on up to the coste
        ' digit at ten million. The String overload reads the digits in the same order.
        If mipresa.nVolumen < 100000 Then
            restriccionesPresa = restriccionesPresa + nLocura
        End If

        nLocura = nLocura * 10
        If mipresa.nAporta < 50000 Then
            restriccionesPresa = restriccionesPresa + nLocura
        End If

        nLocura = nLocura * 10
        If mipresa.nRegulacion < 50000 Then
            restriccionesPresa = restriccionesPresa + nLocura
        End If

        nLocura = nLocura * 10
        If mipresa.nVolumen > (2 * mipresa.nRegulacion) Then
            restriccionesPresa = restriccionesPresa + nLocura
        End If

        nLocura = nLocura * 10
        If mipresa.nPerme < 80 Then
            restriccionesPresa = restriccionesPresa + nLocura
        End If

        nLocura = nLocura * 10
        If mipresa.nAncho > 20 * mipresa.nAlto Then
            restriccionesPresa = restriccionesPresa + nLocura
        End If

        nLocura = nLocura * 10
        ' nUsosSi is the percentage of non-listed land-use cells set by calcuPresaUsoSue, so
        ' anything under 99 sets this digit.
        If mipresa.nUsosSi < 99 Then
            restriccionesPresa = restriccionesPresa + nLocura
        End If

        nLocura = nLocura * 10
        If mipresa.nCosteAgua > 0.25 Then
            restriccionesPresa = restriccionesPresa + nLocura
        End If

    End Function

    ''' <summary>
    ''' Decodes a code from the Integer overload into a message, adding one line for each digit that
    ''' is 1.
    ''' </summary>
    Public Function restriccionesPresa(ByVal nRestriccion As Integer) As String
        Dim rbUna As String
        Dim cCifras As Integer

        cCifras = 8

        If nRestriccion = 0 Then
            restriccionesPresa = "La presa cumple las restricciones requeridas"
        Else
            restriccionesPresa = "La presa no cumple las restricciones requeridas:"
            rbUna = CStr(nRestriccion)
            ' The code is left-padded with zeros to eight characters, and only the last eight
            ' digits are kept. Position 8 is the units digit: 10001 becomes "00010001", which
            ' reports capacity (position 8) and permeability (position 4).
            rbUna = Right(StrDup(cCifras, "0") & Trim(rbUna), cCifras)

            ' Only a digit equal to "1" reports a restriction; any other digit is ignored.
            If Mid(rbUna, cCifras, 1) = "1" Then
                restriccionesPresa = restriccionesPresa & vbCrLf & "Restriccion por capacidad"
            End If
            cCifras = cCifras - 1
            If Mid(rbUna, cCifras, 1) = "1" Then
                restriccionesPresa = restriccionesPresa & vbCrLf & "Restriccion por aportacion media anual"
            End If
            cCifras = cCifras - 1
            If Mid(rbUna, cCifras, 1) = "1" Then
                restriccionesPresa = restriccionesPresa & vbCrLf & "Restriccion por volumen regulado"
            End If
            cCifras = cCifras - 1
            If Mid(rbUna, cCifras, 1) = "1" Then
                restriccionesPresa = restriccionesPresa & vbCrLf & "Restriccion por relacion capacidad/regulación"
            End If
            cCifras = cCifras - 1
            If Mid(rbUna, cCifras, 1) = "1" Then
                restriccionesPresa = restriccionesPresa & vbCrLf & "Restriccion por permeabilidad"
            End If
            cCifras = cCifras - 1
            If Mid(rbUna, cCifras, 1) = "1" Then
                restriccionesPresa = restriccionesPresa & vbCrLf & "Restriccion por dimensiones de la cerrada"
            End If
            cCifras = cCifras - 1
            If Mid(rbUna, cCifras, 1) = "1" Then
                restriccionesPresa = restriccionesPresa & vbCrLf & "Restriccion por usos del suelo"
            End If
            cCifras = cCifras - 1
            If Mid(rbUna, cCifras, 1) = "1" Then
                restriccionesPresa = restriccionesPresa & vbCrLf & "Restriccion por coste del agua"
            End If
        End If

    End Function

    ''' <summary>
    ''' Runs a single fixed step, chapuCalculaRegulaCascadaSistema with argument 1.
    ''' </summary>
    Friend Sub chapuzasVarias()

        chapuCalculaRegulaCascadaSistema(1)

    End Sub

    ''' <summary>
    ''' Reads the basin table from a fixed database file, ordered by name. For each basin whose
    ''' COLOR is 63, it runs calcuCuencaAporta with a code built from C_CH and COLOR, the corner
    ''' coordinates and the X_Y contour text.
    ''' </summary>
    Private Sub chapuCalculaCuencas()
        Dim wSql As String
        Dim wTablaCuencas As DataTable
        Dim midr As DataRow
        Dim nct, nCod, nCuenca As Integer
        Dim nx, ny, nx1, ny1 As Integer
        Dim rbCampos, rbone, rbcbPunto As String
        ' ......................................................

        wTablaCuencas = Nothing
        nct = 0

        rbCampos = "[IDE],[C_CH],[NOMBRE],[X1_UTM],[Y1_UTM],[X3_UTM],[Y3_UTM]," & _
                    "[X_Y],[COLOR]"

        wSql = "SELECT " & rbCampos & " FROM CUEN_UTM ORDER BY [NOMBRE];"
        wTablaCuencas = funADO.SacaTabla(wSql, "D:\PROYECTOS\PF0801 - MisSapos 2\Biblioteca de clases\Datos\MDT.mdb", 0, "")
        ' SacaTabla may return Nothing, in which case no basin is processed.
        If wTablaCuencas IsNot Nothing Then
            For Each midr In wTablaCuencas.Rows
                nct += 1
                nCod = midr("C_CH")
                nCuenca = midr("COLOR")
                '-----------------------------------------------------------------
                If nCuenca = 63 Then
                    ' The code is C_CH times 1000 plus COLOR, so C_CH 12 gives "12063". Its last
                    ' three digits are what datosPresaGrabar later splits off with integer
                    ' division by 1000.
                    rbone = CStr(nCod * 1000 + nCuenca)
                    nx = midr("X1_UTM")
                    ny = midr("Y1_UTM")
                    nx1 = midr("X3_UTM")
                    ny1 = midr("Y3_UTM")
                    rbcbPunto = midr("X_Y")
                    calcuCuencaAporta(rbone, nx, ny, nx1, ny1, rbcbPunto)
                End If
            Next midr
        End If
    End Sub

End Module
'#############################################################################
'#############################################################################
'#############################################################################
