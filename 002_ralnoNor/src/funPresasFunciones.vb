' Computes reservoir regulation figures for dams by running a day-by-day storage balance: each
' day's inflow fills the reservoir up to its capacity, any excess overflows, and the monthly
' demand is released from what is stored. chapuCalculaLasNuevas loads the elevation grids into
' aMDT, aORI and aBOOL, then handles each dam row in turn. For each row it builds the dam and its
' catchment and gets daily inflow series from calcuCuencaAportaAux. It expands the monthly demands
' to days and hands the arrays to chapuCalculaRegulaPresa, which fills per-day release, overflow
' and storage arrays. The annual results, a catchment shapefile and an encoded reservoir outline
' are written back to the row, and the data adapter then saves them. chapuCalculaRegula and
' chapuCalculaRegulaPresasExistentes run a similar balance inline, on stored daily inflow tables,
' for a fixed list of IDs or for three named reservoirs.
Imports funGene.prjs
Imports funGene.funCadenas
Imports brimeTec.funMDT
Imports funGene.funTopo
Imports funGene.funADO
Imports brimeTec
Imports funGene.funFechas
Imports funGene
Imports System.Math
Imports brimeTec.funShapes

Partial Public Module funPresas


#Region "Paso 2: Chapucillas..."
    'Calcular las presas tb como nuevas presas generadas con el método nuevo
    '//////////////////////////////////////////////////////////////////////////////

    Private Sub chapuCalculaLasNuevas()
        'Calculo de las regulaciones...
        '==============================
        Dim oCB As New funGene.clsCambioBase
        ' For each row of PRESAS_DEFINITIVAS_2008_09 with ELI_MANU = 0 and ID below 1000, this
        ' builds the dam and its catchment, simulates daily storage and writes the results back
        ' into that row. Every row is saved by the one Update after the loop. Any exception goes
        ' to the Catch, which shows it; Update is skipped and no row from the run is saved. The
        ' cursor is still restored afterwards.
        Dim captura As Cursor = Cursor.Current

        Dim aListaCuencas As New ArrayList
        Dim aCampos As New ArrayList
        ' Indexed by month number 1 to 12, and index 0 is never read. The array is shared across
        ' rows and is only overwritten when a DEMANDAS row loads.
        Dim aDemandasMes(12) As Single

        ' Holds the five crest points passed to chapuCalculaLas132Aux: left end, midpoint, centre,
        ' midpoint, right end, in that order.
        Dim aPuntos As New ArrayList

        Cursor.Current = Cursors.WaitCursor

        Try
            ' Both grids are read over the same extent. aBOOL is then built from aMDT's bounds and
            ' cell size, so its cells line up with the elevation grid's cells.
            aMDT = funMDT.lecturaDatosBinaria(funDeclara.sMDE25, _minX, _minY, _maxX, _maxY, 0)
            aORI = funMDT.lecturaDatosBinaria(funDeclara.sMDTOR, _minX, _minY, _maxX, _maxY, 0)
            aBOOL = New brimeTec.clsMallaBool(aMDT.xMin, aMDT.yMin, aMDT.xMax, aMDT.yMax, aMDT.PasoMallaX, aMDT.PasoMallaY)

            'Abro conexión con la tabla de presas...
            Dim cadCnx As String
            ' Jet OLE DB connection to the dam database named by oArchiPresas.
            cadCnx = ""
            cadCnx = cadCnx & "Provider=Microsoft.Jet.OLEDB.4.0;"
            cadCnx = cadCnx & "Data Source=" & oArchiPresas.NombreCompleto & ";"
            Dim cadSql As String 'cadena de instrucción sql
            ' Only rows with ELI_MANU = 0 are loaded, in ID order. The ID filter below then limits
            ' which of them are processed.
            cadSql = "SELECT * FROM PRESAS_DEFINITIVAS_2008_09 WHERE ELI_MANU = 0 ORDER BY ID;"
            Dim oDataAdapter As Data.OleDb.OleDbDataAdapter
            oDataAdapter = New Data.OleDb.OleDbDataAdapter(cadSql, cadCnx)
            Dim oCB2 As Data.OleDb.OleDbCommandBuilder 'objeto generador de instrucciones SQL...

            ' The command builder derives UPDATE and INSERT from the SELECT *. GetUpdateCommand
            ' throws unless the query returns a primary key or unique column.
            oCB2 = New Data.OleDb.OleDbCommandBuilder(oDataAdapter)
            oDataAdapter.UpdateCommand = oCB2.GetUpdateCommand() 'recuperamos el comando para modificar los cambios
            oDataAdapter.InsertCommand = oCB2.GetInsertCommand() 'recuperamos el comando para insertar registros...
            Dim oDataTable As Data.DataTable
            oDataTable = New Data.DataTable
            oDataAdapter.Fill(oDataTable) 'rellenamos el datatable 

            ' Counts every row visited, skipped ones included, and is shown as nPos/total in each
            ' failure message.
            Dim nPos As Integer = 0

            For Each oFila As DataRow In oDataTable.Rows
                nPos = nPos + 1

                Dim idCuenca As Integer = CInt(oFila("ID"))

                ' Rows with ID 1000 or more are jumped over untouched, so their data stays as
                ' loaded.
                If idCuenca >= 1000 Then GoTo siguePresa

                Dim idCapas As Integer = Val(oFila("CUENCA"))

                Dim nAltoPresa As Integer = CInt(oFila("ALTO")) '
                Dim puntoPresa As PointF
                puntoPresa.X = CSng(oFila("X_PUNTO"))   'coordenada
                puntoPresa.Y = CSng(oFila("Y_PUNTO"))   'coordenada

                ' The input point is snapped. Its grid row and column are found, and then
                ' buscaVecinoConValor is asked for a neighbour of that cell using the cell's value
                ' minus 50 and a last argument of 2. The X coordinate comes from the returned
                ' column (nJj) and the Y from the returned row (nIi).
                Dim nFilaOrig As Integer = aMDT.numFila(puntoPresa.Y)
                Dim nColuOrig As Integer = aMDT.numColu(puntoPresa.X)
                Dim vPuntoAux1 As funMDT.vPuntoInt = aMDT.buscaVecinoConValor(nFilaOrig, nColuOrig, aMDT.valor(nFilaOrig, nColuOrig) - 50, 2)
                puntoPresa.X = aMDT.X_UTM(vPuntoAux1.nJj)
                puntoPresa.Y = aMDT.Y_UTM(vPuntoAux1.nIi)

                ' Elevation at the snapped cell; it is later stored as COTA.
                Dim puntoZ As Integer = CInt(aMDT.valor(vPuntoAux1.nIi, vPuntoAux1.nJj)) '
                ' The same name goes to calcuCuencaAportaAux and is later turned into the
                ' shapefile name.
                Dim nombPresa As String = "Presa_Def_" & idCuenca.ToString 'Fija el nombre del fichero de la presa
'================================================================================================

                aBOOL.iniMatriz()
                ' aBOOL is cleared before the dam is computed and cleared again before the
                ' catchment, so each computation starts from an empty matrix.
                Dim vPresaOrig As vPresa = calculaPresa(puntoPresa.X, puntoPresa.Y, nAltoPresa)

                If vPresaOrig.bPosible Then
                    aBOOL.iniMatriz()

                    aPuntos.Clear()
                    aPuntos.Add(vPresaOrig.puntoIzda)
                    aPuntos.Add(funGene.funTopo.puntoMedio(vPresaOrig.puntoIzda, vPresaOrig.puntoCent))
                    aPuntos.Add(vPresaOrig.puntoCent)
                    aPuntos.Add(funGene.funTopo.puntoMedio(vPresaOrig.puntoCent, vPresaOrig.puntoDcha))
                    aPuntos.Add(vPresaOrig.puntoDcha)
                    ' The polygons built from the five crest points are what the catchment
                    ' computation below receives.
                    Dim aListaPoligonos As ArrayList = chapuCalculaLas132Aux(idCuenca, aPuntos)

                    'Me falta calcular la cuenca...
                    Dim vPresa As vPresa = calculaCuencaVertienteConMallasIniciadas(puntoPresa, aListaPoligonos)

                    If vPresa.bPosible Then
                        ' Only the catchment area and polygon are taken from the catchment result.
                        ' Every other dam value stays as calculaPresa produced it.
                        vPresaOrig.nCuenca = vPresa.nCuenca
                        vPresaOrig.cuenca = vPresa.cuenca


                        'Calcular la aportación...
                        'para esta presa...
                        'si el nombre de la presa es la cuenca vertiente
                        Dim aOriPRIM3_2008() As Double
                        Dim aMDTPRIM3_2008() As Double
                        ' Both arrays start with one element. After calcuCuencaAportaAux, the
                        ' loops below take their Length as the number of days in the series.
                        ReDim aMDTPRIM3_2008(0), aOriPRIM3_2008(0)
                        Dim miCuenca As brimeTec.clsShapePoligono = vPresaOrig.cuenca
                        'Calcula la cuenca 

                        Dim bok As Boolean = calcuCuencaAportaAux(nombPresa, miCuenca, aMDTPRIM3_2008, aOriPRIM3_2008)
                        If bok Then


                            'poner aquí la demanda del mes...
                            'Partiendo de la tabla de presas
                            'Acceso a la tabla PRESAS.MDB
                            Dim sdDEMANDAS_cmd As String = "SELECT * FROM DEMANDAS WHERE ID = " & idCuenca.ToString & ";"
                            ' Rows(0) is read below without a row-count check, so a query that
                            ' returns no rows throws there.
                            Dim oDataTableDEMANDAS As DataTable = funADO.SacaTabla(sdDEMANDAS_cmd, dirTrabajoPresas & "Presas.mdb", 0)

                            If Not oDataTableDEMANDAS Is Nothing Then
                                'Rellenará los aDemandas Mes...
                                aDemandasMes(1) = CSng(oDataTableDEMANDAS.Rows(0)("ENE")) * 33333.332F
                                aDemandasMes(2) = CSng(oDataTableDEMANDAS.Rows(0)("FEB")) * 33333.332F
                                aDemandasMes(3) = CSng(oDataTableDEMANDAS.Rows(0)("MAR")) * 33333.332F
                                aDemandasMes(4) = CSng(oDataTableDEMANDAS.Rows(0)("ABR")) * 33333.332F
                                aDemandasMes(5) = CSng(oDataTableDEMANDAS.Rows(0)("MAY")) * 33333.332F
                                aDemandasMes(6) = CSng(oDataTableDEMANDAS.Rows(0)("JUN")) * 33333.332F
                                aDemandasMes(7) = CSng(oDataTableDEMANDAS.Rows(0)("JUL")) * 33333.332F
                                aDemandasMes(8) = CSng(oDataTableDEMANDAS.Rows(0)("AGO")) * 33333.332F
                                aDemandasMes(9) = CSng(oDataTableDEMANDAS.Rows(0)("SEP")) * 33333.332F
                                aDemandasMes(10) = CSng(oDataTableDEMANDAS.Rows(0)("OCT")) * 33333.332F
                                aDemandasMes(11) = CSng(oDataTableDEMANDAS.Rows(0)("NOV")) * 33333.332F
                                aDemandasMes(12) = CSng(oDataTableDEMANDAS.Rows(0)("DIC")) * 33333.332F

                                Dim nDias As Integer = 0 'Número de días que se puede usar cuando hay agua.
                                Dim aDemandaDia() As Single 'litros/seg  aquí pongo la demanda del día...
                                Dim aDemandaRegula() As Single 'litros/seg Los que sale de regulación...
                                Dim aDemandaRebosa() As Single 'litros/seg El rebosadero asociado a la presa
                                Dim aDemandaVolumen() As Single 'litros/seg El 

                                ' All four per-day arrays match the inflow series length, because
                                ' chapuCalculaRegulaPresa indexes them in step with it.
                                ReDim aDemandaDia(aOriPRIM3_2008.Length - 1), aDemandaRegula(aOriPRIM3_2008.Length - 1), aDemandaRebosa(aOriPRIM3_2008.Length - 1), aDemandaVolumen(aOriPRIM3_2008.Length - 1)

                                'Rellenar el aDemandaDia...
                                Dim dFecha As Date
                                Dim nMes As Integer
                                ' Day j is dated fIni_Presas plus j days, and its demand is that
                                ' month's value. Both inflow series are scaled in place by nPaso
                                ' squared over 1000; with nPaso = 25, a value of 8 becomes 8 * 625
                                ' / 1000 = 5. CSng rounds each result to single precision.
                                For j As Integer = 0 To aOriPRIM3_2008.Length - 1
                                    dFecha = fIni_Presas.AddDays(j)
                                    nMes = dFecha.Month
                                    aDemandaDia(j) = aDemandasMes(nMes)
                                    aOriPRIM3_2008(j) = CSng(aOriPRIM3_2008(j) * (nPaso ^ 2) / 1000)
                                    aMDTPRIM3_2008(j) = CSng(aMDTPRIM3_2008(j) * (nPaso ^ 2) / 1000)
                                Next

                                ' The reservoir volume from calculaPresa serves as the capacity
                                ' cap in the daily balance.
                                Dim nCapacidad As Double = vPresaOrig.nVolumen
                                'Esto renueva  los parámetros de aDemandaDia, aDemandaRegula, aDemandaRebosa y aDemandaVolúmen
                                nDias = 0
                                ' Fills aDemandaRegula, aDemandaRebosa and aDemandaVolumen day by
                                ' day and returns in nDias the count of days that ended with water
                                ' stored.
                                chapuCalculaRegulaPresa(idCuenca, nCapacidad, aOriPRIM3_2008, aDemandaDia, aDemandaRegula, aDemandaRebosa, aDemandaVolumen, nDias)
                                'Meter los resultados en la tabla de presas...
                                Dim nAporta As Double = 0
                                Dim nAportaM3 As Double = 0
                                Dim nRegula As Single = 0
                                ' Sums both inflow series and the daily releases. Only the release
                                ' is taken from the simulation; overflow is derived later as
                                ' inflow minus release.
                                For j As Integer = 0 To aOriPRIM3_2008.Length - 1
                                    nAporta += aMDTPRIM3_2008(j) 'litros segundo del periodo medio
                                    nAportaM3 += aOriPRIM3_2008(j) 'litros segundo del aporte
                                    nRegula += aDemandaRegula(j)  'litros/segundo
                                Next

                                ' Annualised as sum / (Length - 1) * 365. For 731 days summing to
                                ' 1460, this gives 1460 / 730 * 365 = 730.
                                nAporta = nAporta / (aMDTPRIM3_2008.Length - 1) * 365 'litros segundo anuales
                                vPresaOrig.nPrecipita = nAporta

                                nAportaM3 = nAportaM3 / (aOriPRIM3_2008.Length - 1) * 365 'litros segundo anuales
                                vPresaOrig.nAporta = nAportaM3

                                ' Percentage of runoff over precipitation, rounded to two
                                ' decimals; for example, 300 over 1200 gives 25.
                                Dim nCoefEscort As Single = Round(nAportaM3 / nAporta * 100, 2)
                                vPresaOrig.nCoefEscor = nCoefEscort

                                nRegula = nRegula / (aOriPRIM3_2008.Length - 1) * 365 'litros segundo anuales...
                                vPresaOrig.nRegulacion = nRegula


                                ' Share of days with stored water, rounded to one decimal; for
                                ' example, 365 days out of a Length of 731 gives 365 * 100 / 730 =
                                ' 50.0.
                                vPresaOrig.nConAgua = Round(nDias * 100 / (aOriPRIM3_2008.Length - 1), 1)

                                'Debo generar la cuenca...
                                Dim aListas2 As New ArrayList
                                ' The shapefile gets one attribute record holding the value 1 in a
                                ' single Int32 field named ID.
                                Dim aReg2(0) As Object
                                aReg2(0) = 1

                                aListas2.Add(aReg2)

                                aCampos = New ArrayList
                                aCampos.Add(New funGene.clsCampo("ID", "System.Int32", 11, 0))

                                ' A polygon with no points is neither written nor used further;
                                ' the row keeps its loaded values.
                                If miCuenca.Count > 0 Then
                                    'Me la quedo...
                                    'y la grabo en la tabla de presas
                                    aListaCuencas.Clear()
                                    aListaCuencas.Add(miCuenca)
                                    ' nombPresa is reassigned here, so CUENCA_SHP stores
                                    ' Cuenca_Presa_Def_<ID>.shp, and it is written into the
                                    ' Cuencas subfolder beside the dam database.
                                    nombPresa = "Cuenca_" & nombPresa & ".shp"

                                    Dim oCapa As brimeTec.clsCapa = brimeTec.funShapes.creaCapaShape(brimeTec.funCapas.TipoFormas.Poligonos, "Cuenca vertiente " & nombPresa, aCampos, aListaCuencas, aListas2)

                                    'Guardo las capas...
                                    '===================
                                    Dim strNuevoFichero As String = oArchiPresas.PathBarra() & "Cuencas\" & nombPresa

                                    ' The remaining calculations and the row update run only if
                                    ' the layer file was written; otherwise a message is shown and
                                    ' the row is left as loaded.
                                    If oCapa.ficheroCapaEscribe(New funGene.clsArchivo(strNuevoFichero, "")) Then
                                        'Voy a calcular todos los datos de la presa...
                                        calcuPresaPermea(vPresaOrig) 'Calcula la permeabilidad de la presa
                                        calcuPresaUsoSue(vPresaOrig) 'Calcula el uso del suelo...

                                        calcuPresaCostes(vPresaOrig) 'Calculo de costes
                                        vPresaOrig.nRestric = restriccionesPresa(vPresaOrig) 'Las restricciones de las presas de forma global...


                                        '///////////////////////////////////////////////////////
                                        'Calculo el rectángulo de la presa...
                                        Dim xMin As Integer = 999999
                                        Dim yMin As Integer = 9999999
                                        Dim xMax As Integer = 0
                                        Dim yMax As Integer = 0
                                        Dim puntoFMin As PointF
                                        Dim puntoFMax As PointF

                                        For Each nomPunto As PointF In vPresaOrig.embalse
                                            puntoFMin = nomPunto
                                            ' CInt rounds each coordinate to the nearest integer,
                                            ' with halves going to the even number, before it is
                                            ' compared.
                                            xMin = fMin(xMin, CInt(puntoFMin.X))
                                            yMin = fMin(yMin, CInt(puntoFMin.Y))
                                            xMax = fMax(xMax, CInt(puntoFMin.X))
                                            yMax = fMax(yMax, CInt(puntoFMin.Y))
                                        Next

                                        Dim cadP As String = ""
                                        Dim xBase As String
                                        Dim yBase As String
                                        ' Encodes the outline as offsets from (xMin, yMin), each
                                        ' converted with Decimal2Base, with "&" after every value
                                        ' and a final "#". For points (100,200) and (105,210), the
                                        ' offsets are (0,0) and (5,10), giving the sequence
                                        ' enc(0)&enc(0)&enc(5)&enc(10)&#.
                                        For Each nomPunto As PointF In vPresaOrig.embalse
                                            puntoFMax = nomPunto
                                            xBase = oCB.Decimal2Base(CInt(puntoFMax.X - xMin))
                                            yBase = oCB.Decimal2Base(CInt(puntoFMax.Y - yMin))
                                            cadP = cadP.Trim & xBase & "&" & yBase & "&"
                                        Next
                                        cadP = Trim(cadP) & "#"

                                        'Guardar los datos en la tabla de presas...!!!
                                        oFila.BeginEdit()
                                        ' The computed crest centre overwrites the input point, so
                                        ' X_PUNTO and Y_PUNTO now hold the dam's own geometry.
                                        oFila("X_PUNTO") = vPresaOrig.puntoCent.X
                                        oFila("Y_PUNTO") = vPresaOrig.puntoCent.Y
                                        oFila("X_DCHA") = vPresaOrig.puntoDcha.X
                                        oFila("Y_DCHA") = vPresaOrig.puntoDcha.Y
                                        oFila("X_IZDA") = vPresaOrig.puntoIzda.X
                                        oFila("Y_IZDA") = vPresaOrig.puntoIzda.Y
                                        oFila("COTA") = puntoZ
                                        oFila("ALTO") = vPresaOrig.nAlto

                                        oFila("ANCHO") = vPresaOrig.nAncho
                                        oFila("ALT_MEDIA") = vPresaOrig.nAltuMed
                                        oFila("SUP_EMBAL") = vPresaOrig.nSuperficie
                                        oFila("VOL_EMBAL") = vPresaOrig.nVolumen
                                        oFila("VERTIENTE") = vPresaOrig.nCuenca
                                        oFila("APORTACION") = vPresaOrig.nAporta
                                        oFila("V_REGULADO") = vPresaOrig.nRegulacion
                                        ' Overflow is stored as annual inflow minus annual
                                        ' release.
                                        oFila("V_REBOSADO") = vPresaOrig.nAporta - vPresaOrig.nRegulacion
                                        ' Percentage of inflow released, rounded to one decimal;
                                        ' for example, 400 out of 1000 gives 40.0.
                                        oFila("REGULACION") = CSng(Round(vPresaOrig.nRegulacion * 100 / vPresaOrig.nAporta, 1))
                                        oFila("DIAS_AGUA") = vPresaOrig.nConAgua
                                        oFila("PRECIPITAC") = vPresaOrig.nPrecipita / (vPresaOrig.nCuenca * 1000) 'la pone en mm
                                        oFila("PRECIPITAC_M3") = vPresaOrig.nPrecipita
                                        oFila("C_ESCORREN") = vPresaOrig.nCoefEscor
                                        oFila("NO_PERME") = vPresaOrig.nPerme
                                        oFila("UTILIZA") = vPresaOrig.nUsosSi
                                        oFila("ANUALIDAD") = vPresaOrig.nAnualidad
                                        oFila("COSTE2") = vPresaOrig.nCosteAgua

                                        oFila("XMIN") = xMin
                                        oFila("YMIN") = yMin
                                        oFila("XMAX") = xMax
                                        oFila("YMAX") = yMax
                                        oFila("X_Y") = cadP
                                        oFila("CUENCA_SHP") = nombPresa

                                        '///////////////////////////////////////////////////////////////////

                                        oFila.EndEdit()
                                    Else
                                        ' Each failure branch shows the time, the name and the
                                        ' position, and then moves on to the next row without
                                        ' editing this one.
                                        MsgBox("No se ha podido grabar la capa con la cuenca " & Format(Now, "dd/MM/yyyy HH:mm") & " - (" & nombPresa & ") " & nPos & "/" & oDataTable.Rows.Count)

                                    End If
                                Else
                                    MsgBox("No se ha podido crear el polígono " & Format(Now, "dd/MM/yyyy HH:mm") & " - (" & nombPresa & ") " & nPos & "/" & oDataTable.Rows.Count)

                                End If
                            Else
                                MsgBox("No se ha podido cargar la demanda " & Format(Now, "dd/MM/yyyy HH:mm") & " - (" & nombPresa & ") " & nPos & "/" & oDataTable.Rows.Count)
                            End If
                        Else
                            MsgBox("No se ha podido calcular la aportación " & Format(Now, "dd/MM/yyyy HH:mm") & " - (" & nombPresa & ") " & nPos & "/" & oDataTable.Rows.Count)
                        End If
                    Else
                        MsgBox("No se ha podido calcular la cuenca " & Format(Now, "dd/MM/yyyy HH:mm") & " - (" & nombPresa & ") " & nPos & "/" & oDataTable.Rows.Count)

                    End If
                Else
                    MsgBox("No se ha podido generar la presa " & Format(Now, "dd/MM/yyyy HH:mm") & " - (" & nombPresa & ") " & nPos & "/" & oDataTable.Rows.Count)

                End If
siguePresa:
            Next

            ' All rows edited in the loop are sent in this single call. AcceptChanges then clears
            ' their Modified state.
            oDataAdapter.Update(oDataTable)
            oDataTable.AcceptChanges()

        Catch ex As Exception
            MsgBox("No se han podido calcular las presas " & Format(Now, "dd/MM/yyyy HH:mm") & " - " & ex.Message)
        End Try

        ' Runs after the Catch as well, so the cursor comes back even when the run fails.
        Cursor.Current = captura

    End Sub
    ''' <summary>
    ''' For the rows of PRESAS_20 with ID 1, 223 or 386, reads the daily inflow table
    ''' Presa_&lt;ID&gt; from Cuencas.mdb and the monthly demands from DEMANDAS_20. It runs the
    ''' daily balance and writes the annual figures back to the row. There is no Try, so any failure
    ''' propagates to the caller and the Update is not reached.
    ''' </summary>
    Private Sub chapuCalculaRegula()

        Dim aDemanda(12) As Single
        Dim cadCnx As String = ""
        cadCnx = cadCnx & "Provider=Microsoft.Jet.OLEDB.4.0;"
        cadCnx = cadCnx & "Data Source=" & oArchiPresas.NombreCompleto & ";"
        Dim cadSql As String 'cadena de instrucción sql
        cadSql = "SELECT * FROM PRESAS_20 ORDER BY ID;"
        Dim oDataAdapter As Data.OleDb.OleDbDataAdapter
        oDataAdapter = New Data.OleDb.OleDbDataAdapter(cadSql, cadCnx)
        Dim oCB As Data.OleDb.OleDbCommandBuilder 'objeto generador de instrucciones SQL...

        oCB = New Data.OleDb.OleDbCommandBuilder(oDataAdapter)
        oDataAdapter.UpdateCommand = oCB.GetUpdateCommand() 'recuperamos el comando para modificar los cambios
        oDataAdapter.InsertCommand = oCB.GetInsertCommand() 'recupero el comando para insertar registros
        Dim oDataTable As Data.DataTable
        oDataTable = New Data.DataTable
        oDataAdapter.Fill(oDataTable) 'rellenamos el datatable 

        Dim nPos As Integer = 0

        For Each oFila As DataRow In oDataTable.Rows
            nPos = nPos + 1

            Dim idCuenca As Integer = CInt(oFila("ID"))

            ' Every other ID is skipped, leaving its row unmodified and therefore not sent by
            ' Update.
            If idCuenca <> 1 And idCuenca <> 223 And idCuenca <> 386 Then GoTo siguePresa

            Dim capacidad As Single = oFila("VOL_EMBAL")

            cadSql = "SELECT * FROM Presa_" & idCuenca.ToString & " ORDER BY FECHA;"
            Dim oDataTable_Aporte As DataTable = funADO.SacaTabla(cadSql, dirTrabajoPresas & "Cuencas.mdb", 0)

            cadSql = "SELECT * FROM DEMANDAS_20 WHERE ID = " & idCuenca.ToString & " ORDER BY ID;"
            Dim oDataTable_Demanda As DataTable = funADO.SacaTabla(cadSql, dirTrabajoPresas & "Presas.mdb", 0)

            ' Both tables must be present. Rows(0) is still read without a row-count check.
            If oDataTable_Demanda IsNot Nothing And oDataTable_Aporte IsNot Nothing Then
                aDemanda(1) = CSng(oDataTable_Demanda.Rows(0)("ENE")) * 33333.332F
                aDemanda(2) = CSng(oDataTable_Demanda.Rows(0)("FEB")) * 33333.332F
                aDemanda(3) = CSng(oDataTable_Demanda.Rows(0)("MAR")) * 33333.332F
                aDemanda(4) = CSng(oDataTable_Demanda.Rows(0)("ABR")) * 33333.332F
                aDemanda(5) = CSng(oDataTable_Demanda.Rows(0)("MAY")) * 33333.332F
                aDemanda(6) = CSng(oDataTable_Demanda.Rows(0)("JUN")) * 33333.332F
                aDemanda(7) = CSng(oDataTable_Demanda.Rows(0)("JUL")) * 33333.332F
                aDemanda(8) = CSng(oDataTable_Demanda.Rows(0)("AGO")) * 33333.332F
                aDemanda(9) = CSng(oDataTable_Demanda.Rows(0)("SEP")) * 33333.332F
                aDemanda(10) = CSng(oDataTable_Demanda.Rows(0)("OCT")) * 33333.332F
                aDemanda(11) = CSng(oDataTable_Demanda.Rows(0)("NOV")) * 33333.332F
                aDemanda(12) = CSng(oDataTable_Demanda.Rows(0)("DIC")) * 33333.332F

                Dim nAportacion As Double = 0
                Dim nRegulaAcc As Single = 0
                Dim nVolumenAcc As Single = 0
                Dim nRegula As Single = 0
                Dim nVolumen As Single = 0
                Dim nDiasAgua As Integer = 0
                Dim dFecha As Date
                Dim nMes As Integer

                Dim nDemanda As Single
                Dim nAporte As Single
                Dim nRegulaDia As Single
                Dim nRebosaDia As Single

                Dim nDiasAguaDia As Single

                ' The release subtracted from storage is the one computed on the previous day. For
                ' capacity 100, stored 90, previous release 10, inflow 30 and demand 15: overflow
                ' is 20, the kept inflow is 10, storage becomes 10 + 90 - 10 = 90, the day counts
                ' as wet, and tomorrow's release is min(90, 15) = 15.
                For i As Integer = 0 To oDataTable_Aporte.Rows.Count - 1
                    dFecha = oDataTable_Aporte.Rows(i)("FECHA")
                    nMes = dFecha.Month
                    nDemanda = aDemanda(nMes)
                    nAporte = oDataTable_Aporte.Rows(i)("APORTACION")

                    If nAporte + nVolumenAcc > capacidad Then
                        nRebosaDia = nAporte + nVolumenAcc - capacidad
                    Else
                        nRebosaDia = 0
                    End If

                    nRegulaDia = nAporte - nRebosaDia
                    nVolumen = nRegulaDia + nVolumenAcc - nRegula
                    If nVolumen > 0 Then
                        nDiasAguaDia = nRegulaDia + nVolumenAcc - nRegula
                        nDiasAgua += 1
                    Else
                        nDiasAguaDia = 0
                    End If

                    nVolumenAcc = nDiasAguaDia
                    If nVolumenAcc > nDemanda Then
                        nRegula = nDemanda
                    Else
                        nRegula = nVolumenAcc
                    End If
                    ' A release is added to the total on the day it is computed, while it leaves
                    ' storage on the following iteration.
                    nRegulaAcc += nRegula
                    nAportacion += nAporte

                Next
                ' Annualised over the full row count. For 730 days and a total of 1460, this gives
                ' 730. The days-with-water count becomes a whole-number percentage.
                nAportacion = nAportacion / oDataTable_Aporte.Rows.Count * 365
                nRegulaAcc = nRegulaAcc / oDataTable_Aporte.Rows.Count * 365
                nDiasAgua = Round(nDiasAgua / oDataTable_Aporte.Rows.Count * 100, 0)
                oFila.BeginEdit()
                oFila("APORTACION") = nAportacion
                oFila("V_REGULADO") = nRegulaAcc
                oFila("V_REBOSADO") = nAportacion - nRegulaAcc
                ' CByte rounds the percentage and throws if the result falls outside 0 to 255.
                oFila("REGULACION") = CByte(nRegulaAcc * 100 / nAportacion)
                oFila("DIAS_AGUA") = nDiasAgua
                oFila.EndEdit()

            End If

siguePresa:
        Next

        oDataAdapter.Update(oDataTable)
        oDataTable.AcceptChanges()

    End Sub

    ''' <summary>
    ''' Runs the same daily balance as chapuCalculaRegula for three reservoirs. Their names double
    ''' as inflow table names in Cuencas.mdb, and each row i of aDemanda holds the monthly demands
    ''' for aPresa(i).
    ''' </summary>
    Private Sub chapuCalculaRegulaPresasExistentes()

        Dim aCapVert(2) As Single
        Dim aDemandaMes(12) As Single
        Dim aDemanda(2, 12) As Single

        'Beniarres, Amadorio y Guadalest...

        aDemanda(0, 0) = 0
        aDemanda(0, 1) = 0.9
        aDemanda(0, 2) = 0.9
        aDemanda(0, 3) = 1
        aDemanda(0, 4) = 1.2
        aDemanda(0, 5) = 2.5
        aDemanda(0, 6) = 3.1
        aDemanda(0, 7) = 5
        aDemanda(0, 8) = 5.5
        aDemanda(0, 9) = 4
        aDemanda(0, 10) = 2.6
        aDemanda(0, 11) = 1.8
        aDemanda(0, 12) = 1.5

        aDemanda(1, 0) = 0
        aDemanda(1, 1) = 0.3
        aDemanda(1, 2) = 0.35
        aDemanda(1, 3) = 0.5
        aDemanda(1, 4) = 0.55
        aDemanda(1, 5) = 0.6
        aDemanda(1, 6) = 0.9
        aDemanda(1, 7) = 1.2
        aDemanda(1, 8) = 1.4
        aDemanda(1, 9) = 0.7
        aDemanda(1, 10) = 0.65
        aDemanda(1, 11) = 0.4
        aDemanda(1, 12) = 0.35

        aDemanda(2, 0) = 0
        aDemanda(2, 1) = 1.15
        aDemanda(2, 2) = 1.35
        aDemanda(2, 3) = 1.8
        aDemanda(2, 4) = 1.85
        aDemanda(2, 5) = 1.85
        aDemanda(2, 6) = 1.95
        aDemanda(2, 7) = 2.1
        aDemanda(2, 8) = 2.2
        aDemanda(2, 9) = 1.8
        aDemanda(2, 10) = 1.75
        aDemanda(2, 11) = 1.5
        aDemanda(2, 12) = 1.3

        aCapVert(0) = 27 'Millones de m3/año
        aCapVert(1) = 15.8 'Millones de m3/año
        aCapVert(2) = 13 'Millones de m3/año

        Dim aPresa() As String = {"BENIARRES", "AMADORIO", "GUADALEST"}

        For i As Integer = 0 To 2

            Dim idCapas As Integer = 10001 + i

            'Capacidad
            '=========
            Dim capacidad As Single = aCapVert(i) * 1000000 * 0.9

            'Obtener el datatable con las aportaciones diarias...
            Dim sdDatos_cmd As String

            'Debo generar el aporte diario de cada una de las presas...
            sdDatos_cmd = "SELECT * FROM " & aPresa(i) & " ORDER BY FECHA;"
            Dim dtAPORTA As DataTable = funGene.funADO.SacaTabla(sdDatos_cmd, dirTrabajoPresas & "Cuencas.mdb", 0)

            'Demandas de cada mes de la presa...
            '===========================
            For j As Integer = 1 To 12
                ' Same monthly scaling as the other methods, which puts the demands on the same
                ' footing as the daily balance.
                aDemandaMes(j) = aDemanda(i, j) * 33333.332F
            Next

            'Recorro las aportaciones desde las Otubres hacia septiembre...
            Dim nAportacion As Double = 0
            Dim nRegulaAcc As Single = 0
            Dim nVolumenAcc As Single = 0
            Dim nRegula As Single = 0
            Dim nRebosaAcc As Single = 0
            Dim nVolumen As Single = 0
            Dim nDiasAgua As Integer = 0
            Dim dFecha As Date
            Dim nMes As Integer

            Dim nDemanda As Single
            Dim nAporte As Single
            Dim nRegulaDia As Single
            Dim nRebosaDia As Single

            Dim nDiasAguaDia As Single

            ' Same balance as chapuCalculaRegula, with the previous day's release taken out of
            ' storage.
            For k As Integer = 0 To dtAPORTA.Rows.Count - 1
                dFecha = dtAPORTA.Rows(k)("FECHA")
                nMes = dFecha.Month
                nDemanda = aDemandaMes(nMes)
                nAporte = dtAPORTA.Rows(k)("APORTACION")

                If nAporte + nVolumenAcc > capacidad Then
                    nRebosaDia = nAporte + nVolumenAcc - capacidad
                Else
                    nRebosaDia = 0
                End If

                nRegulaDia = nAporte - nRebosaDia
                nVolumen = nRegulaDia + nVolumenAcc - nRegula
                If nVolumen > 0 Then
                    nDiasAguaDia = nRegulaDia + nVolumenAcc - nRegula
                    nDiasAgua += 1
                Else
                    nDiasAguaDia = 0
                End If

                nVolumenAcc = nDiasAguaDia
                If nVolumenAcc > nDemanda Then
                    nRegula = nDemanda
                Else
                    nRegula = nVolumenAcc
                End If
                nRegulaAcc += nRegula
                nAportacion += nAporte

            Next
            ' Annual inflow, annual release, the percentage of days with water, overflow as inflow
            ' minus release, and the regulated percentage are computed into local variables.
            nAportacion = nAportacion / dtAPORTA.Rows.Count * 365
            nRegulaAcc = nRegulaAcc / dtAPORTA.Rows.Count * 365
            nDiasAgua = Round(nDiasAgua / dtAPORTA.Rows.Count * 100, 0)
            nRebosaAcc = nAportacion - nRegulaAcc
            nRegula = nRegulaAcc * 100 / nAportacion

        Next


    End Sub

    ''' <summary>
    ''' Daily balance used by chapuCalculaLasNuevas. Each day, the inflow is capped so that storage
    ''' does not exceed nCapacity, the release is the smaller of that day's demand and the water
    ''' available, and what remains is carried to the next day. aDemanda, aRegula, aRebosa and
    ''' aVolumen must be at least as long as aAporta.
    ''' </summary>
    Private Sub chapuCalculaRegulaPresa(ByVal nIdPresa As Integer, _
                                        ByVal nCapacidad As Double, _
                                        ByVal aAporta() As Double, _
                                        ByVal aDemanda() As Single, _
                                        ByRef aRegula() As Single, _
                                        ByRef aRebosa() As Single, _
                                        ByRef aVolumen() As Single, _
                                        ByRef numDias As Integer)
        'nID = Se corresponde con la cuenca vertiente...
        'aAporta = arreglo con las aportaciones...diarias...
        '=================================================================================


        Dim DiaVolume As Single = 0
        Dim nRegula As Single = 0
        Dim nVolumen As Single = 0

        Dim nAportaDiaria As Single
        Dim nVolumDiaria As Single
        Dim nRebosaDiaria As Single

        ' Reset here, so the caller's value is replaced with this run's count.
        numDias = 0 'Se va manteniendo actualizado...

        For i As Integer = 0 To aAporta.Length - 1
            nAportaDiaria = aAporta(i)
            ' Holds the day's demand, which caps the release below.
            nVolumDiaria = aDemanda(i) 'Demanda diaria...

            ' For capacity 100, stored 95 and inflow 20, the overflow is 15 and only 5 is kept.
            If nAportaDiaria + nVolumen > nCapacidad Then
                nRebosaDiaria = nAportaDiaria + nVolumen - nCapacidad
            Else
                nRebosaDiaria = 0
            End If
            DiaVolume = nAportaDiaria - nRebosaDiaria

            Dim nVolumenVirtual As Single = DiaVolume + nVolumen

            ' Unlike the inline versions, the release comes out of the same day's available water.
            ' With 100 available and a demand of 10, the release is 10 and 90 is carried over.
            If nVolumenVirtual > nVolumDiaria Then
                nRegula = nVolumDiaria
            Else
                nRegula = nVolumenVirtual
            End If

            ' A day counts towards numDias only when water is left after the release; otherwise
            ' storage is reset to 0.
            If nVolumenVirtual - nRegula > 0 Then
                nVolumen = nVolumenVirtual - nRegula

                numDias += 1
            Else
                nVolumen = 0
            End If
            'Los almaceno...
            aRegula(i) = nRegula
            aRebosa(i) = nRebosaDiaria
            aVolumen(i) = nVolumen


        Next


    End Sub


#End Region

End Module
