' Computes dam and basin results for fixed map points and for rows of an Access table, building
' the circular polygons that the basin search takes as input. chapuCalculaEmbalses links four
' named points, by array index, to lists of circles, runs each through calculaCuencaVertiente and
' passes each success to calcuCuencaAporta. chapuCalculaLas132 loads elevation grids into the
' shared aMDT, aORI and aBOOL fields and reads table PRESAS_134. For each row with ID 1927 or
' higher it recomputes the dam, basin, cost and bounding-box values, writes a basin shapefile and
' edits the row, then saves all rows in one batch. chapuCalculaLas132Aux supplies its polygon
' list: a small circle around the dam point plus extra circles chosen by dam ID.
Imports funGene
Imports funGene.funTopo
Imports funGene.funMates
Imports funGDI
Imports brimeTec
Imports brimeTec.funSelec
Imports brimeTec.funShapes
Imports brimeTec.funGrids
Imports brimeTec.funCapas
Imports braraZo.FuncionesBD

Partial Public Module funPresas

    ''' <summary>
    ''' Links each of four layer names to a dam point and a list of circles through a shared array
    ''' index. Each point goes to calculaCuencaVertiente and, when that succeeds, the result is
    ''' passed with the layer name to calcuCuencaAporta. A failure only shows a message, and the
    ''' loop goes on to the next index.
    ''' </summary>
    Private Sub chapuCalculaEmbalses()

        Dim c As clsShapePoligono

        Dim misCapas(3) As String
        misCapas(0) = "AMADORIO"
        misCapas(1) = "GUADALEST"
        misCapas(2) = "BENIARRES"
        misCapas(3) = "TIBI"

        ' Index i here belongs to the same entry as misCapas(i) and misEmbalses(i); for example
        ' index 3 links TIBI to point (712930, 4264250).
        Dim misPuntos(3) As PointF
        Dim nFil As Integer
        Dim pto As PointF
        Dim misEmbalses(3) As ArrayList
        Dim dilata() As PointF
        Dim pre As vPresa
        Dim comil As String

        misPuntos(0) = New PointF(738670, 4268980)
        misPuntos(1) = New PointF(744380, 4285190)
        misPuntos(2) = New PointF(729660, 4299695)
        misPuntos(3) = New PointF(712930, 4264250)

        ' Each list holds circles built by PoligonoCircunferencia from a centre, a radius in map
        ' units and 360, then wrapped by creaPoligono with ids numbered from 1 in the order they
        ' are added.
        misEmbalses(0) = New ArrayList
        pto = New PointF(738280, 4269780)
        dilata = PoligonoCircunferencia(pto, 1000, 360)
        c = creaPoligono(1, dilata)
        misEmbalses(0).Add(c)
        pto = New PointF(738300, 4270730)
        dilata = PoligonoCircunferencia(pto, 500, 360)
        c = creaPoligono(2, dilata)
        misEmbalses(0).Add(c)

        misEmbalses(1) = New ArrayList
        pto = New PointF(744000, 4285400)
        dilata = PoligonoCircunferencia(pto, 500, 360)
        c = creaPoligono(1, dilata)
        misEmbalses(1).Add(c)
        pto = New PointF(742670, 4286280)
        dilata = PoligonoCircunferencia(pto, 1000, 360)
        c = creaPoligono(2, dilata)
        misEmbalses(1).Add(c)

        ' BENIARRES is the only entry with three circles; chapuCalculaLas132Aux uses the same
        ' three centres for IDs 548 and 556.
        misEmbalses(2) = New ArrayList
        pto = New PointF(729280, 4298850)
        dilata = PoligonoCircunferencia(pto, 1000, 360)
        c = creaPoligono(1, dilata)
        misEmbalses(2).Add(c)
        pto = New PointF(727520, 4297780)
        dilata = PoligonoCircunferencia(pto, 1000, 360)
        c = creaPoligono(2, dilata)
        misEmbalses(2).Add(c)
        pto = New PointF(725680, 4296740)
        dilata = PoligonoCircunferencia(pto, 1000, 360)
        c = creaPoligono(3, dilata)
        misEmbalses(2).Add(c)

        misEmbalses(3) = New ArrayList
        pto = New PointF(712650, 4264330)
        dilata = PoligonoCircunferencia(pto, 500, 360)
        c = creaPoligono(1, dilata)
        misEmbalses(3).Add(c)
        pto = New PointF(702350, 4276620)
        dilata = PoligonoCircunferencia(pto, 500, 360)
        c = creaPoligono(2, dilata)
        misEmbalses(3).Add(c)

        ' The loop bound comes from misCapas, so a new name needs matching misPuntos and
        ' misEmbalses entries at the same index, or the lookups run past those arrays.
        For nFil = 0 To misCapas.Length - 1

            comil = misCapas(nFil)

            pre = calculaCuencaVertiente(misPuntos(nFil), misEmbalses(nFil))

            If Not pre.bPosible Then
                MsgBox("No se ha podido generar presa en X: " + CStr(misPuntos(nFil).X) + " Y: " + CStr(misPuntos(nFil).Y))
            Else
                ' The Boolean result of calcuCuencaAporta is ignored here, while
                ' chapuCalculaLas132 stops a row when it is False.
                Call calcuCuencaAporta(comil, pre)
            End If

        Next nFil

    End Sub

    ''' <summary>
    ''' Recomputes stored dams in one pass over table PRESAS_134 and writes the results back. For
    ''' each eligible row it moves the point with buscaVecinoConValor, runs calculaPresa, finds the
    ''' basin and then the contribution. It writes the basin shapefile and computes permeability,
    ''' land use, costs and the bounding box. When the write succeeds it updates the row in memory.
    ''' Any failing step shows a message and leaves that row unchanged, and the database is written
    ''' only once, after the loop.
    ''' </summary>
    Private Sub chapuCalculaLas132()

        ' The cursor in use is kept so it can be restored after the wait cursor, whether the Try
        ' ends normally or through the Catch.
        Dim cursorAnt As System.Windows.Forms.Cursor = Cursor.Current
        Dim jO As New clsCambioBase
        Dim myConnection As OleDb.OleDbConnection = Nothing
        Dim miColPo As New ArrayList
        Dim miCamp As New ArrayList
        Dim sTabla As String = "PRESAS_134"
        Dim campos As String

        ' These 41 names, after [ID], form the SELECT column list that the command builder also
        ' uses for its UPDATE and INSERT statements.
        Dim cam(40) As String
        cam(0) = "CUENCA"
        cam(1) = "TRAMO"
        cam(2) = "PUNTO"
        cam(3) = "ALTO"
        cam(4) = "ITEM"
        cam(5) = "X_PUNTO"
        cam(6) = "Y_PUNTO"
        cam(7) = "X_DCHA"
        cam(8) = "Y_DCHA"
        cam(9) = "X_IZDA"
        cam(10) = "Y_IZDA"
        cam(11) = "COTA"
        cam(12) = "ANCHO"
        cam(13) = "ALT_MEDIA"
        cam(14) = "SUP_EMBAL"
        cam(15) = "VOL_EMBAL"
        cam(16) = "VERTIENTE"
        cam(17) = "APORTACION"
        cam(18) = "V_REGULADO"
        cam(19) = "V_REBOSADO"
        cam(20) = "REGULACION"
        cam(21) = "DIAS_AGUA"
        cam(22) = "PRECIPITAC"
        cam(23) = "PRECIPITAC_M3"
        cam(24) = "C_ESCORREN"
        cam(25) = "NO_PERME"
        cam(26) = "UTILIZA"
        cam(27) = "ANUALIDAD"
        cam(28) = "COSTE"
        cam(29) = "COSTE2"
        cam(30) = "REFEREN"
        cam(31) = "OBSERVA"
        cam(32) = "XMIN"
        cam(33) = "YMIN"
        cam(34) = "XMAX"
        cam(35) = "YMAX"
        cam(36) = "X_Y"
        cam(37) = "CUENCA_SHP"
        cam(38) = "ELI_MANU"
        cam(39) = "FECHA_INI"
        cam(40) = "FECHA_FIN"

        Cursor.Current = Cursors.WaitCursor

        Try

            ' Both grids are read over the same window (_minX, _minY, _maxX, _maxY) into shared
            ' fields, not locals, so they stay loaded for every row handled below.
            aMDT = funMDT.lecturaDatosBinaria(sMDE25, _minX, _minY, _maxX, _maxY, 0, 0)
            aORI = funMDT.lecturaDatosBinaria(sMDTOR, _minX, _minY, _maxX, _maxY, 0, 0)

            ' aBOOL takes aMDT's extent and cell steps, so its rows and columns line up with
            ' aMDT's cells; it starts all False.
            aBOOL = New clsMallaBool(aMDT.xMin, aMDT.yMin, aMDT.xMax, aMDT.yMax, aMDT.PasoMallaX, aMDT.PasoMallaY, False)

            Dim sConexion As String
            sConexion = ""
            sConexion = sConexion & "Provider=Microsoft.Jet.OLEDB.4.0;"
            sConexion = sConexion & "Data Source=" & oArchiPresas.NombreCompleto & ";"

            ' The connection is never opened by hand: the data adapter opens and closes it itself
            ' around Fill and Update.
            myConnection = New OleDb.OleDbConnection(sConexion)

            Dim myCommand As OleDb.OleDbDataAdapter
            Dim datos As OleDb.OleDbCommandBuilder

            campos = "[ID]"
            Dim nCam As Integer
            For nCam = 0 To UBound(cam)
                campos &= ",[" & cam(nCam) & "]"
            Next

            Dim sCom As String
            ' Only rows with ELI_MANU equal to 0 are loaded, in ascending ID order.
            sCom = "SELECT " & campos & " FROM " & sTabla & " WHERE ELI_MANU = 0 ORDER BY ID;"

            myCommand = New OleDb.OleDbDataAdapter(sCom, myConnection)
            datos = New OleDb.OleDbCommandBuilder(myCommand)
            ' GetUpdateCommand throws unless the selected columns include a primary key or unique
            ' column, which sends control to the Catch before any row is handled.
            myCommand.UpdateCommand = datos.GetUpdateCommand
            myCommand.InsertCommand = datos.GetInsertCommand()
            Dim dt As DataTable

            dt = New DataTable
            myCommand.Fill(dt)

            Dim nCont As Integer

            nCont = 0
            Dim row As DataRow
            Dim nIde As Integer
            Dim nCuenca As Integer
            Dim nTra As Integer
            Dim pto As PointF
            Dim nIF As Integer
            Dim nIC As Integer
            Dim nCot As Integer
            Dim misPreso As ArrayList
            Dim predis As funMDT.vPuntoInt

            For Each row In dt.Rows

                ' nCont counts every loaded row, including those skipped by the ID test, so
                ' messages show the position in the whole result, such as 12/300.
                nCont += 1

                nIde = row.Item("ID")

                ' Rows with ID below 1927 are not edited, so the final Update leaves them as they
                ' were.
                If nIde >= 1927 Then

                    nCuenca = Val(row.Item("CUENCA"))

                    ' ALTO is passed as the third argument of calculaPresa and is overwritten
                    ' later with pre.nAlto.
                    nTra = row.Item("ALTO")

                    pto.X = row.Item("X_PUNTO")
                    pto.Y = row.Item("Y_PUNTO")

                    ' The stored point is turned into an aMDT row and column. buscaVecinoConValor
                    ' receives that cell, its grid value minus 50, and 2. The point then moves to
                    ' the coordinates aMDT gives for the returned row nIi and column nJj.
                    nIF = aMDT.numFila(pto.Y)
                    nIC = aMDT.numColu(pto.X)

                    predis = aMDT.buscaVecinoConValor(nIF, nIC, aMDT.valor(nIF, nIC) - 50, 2)
                    pto.X = aMDT.X_UTM(predis.nJj)
                    pto.Y = aMDT.Y_UTM(predis.nIi)

                    ' COTA is later filled from this returned cell's grid value, not from any
                    ' field of pre.
                    nCot = aMDT.valor(predis.nIi, predis.nJj)


                    Dim sNomPre As String
                    sNomPre = "Presa_" + nIde.ToString

                    ' aBOOL is cleared before calculaPresa and again before the basin step, so
                    ' each of these starts from an all-False grid.
                    Call aBOOL.iniMatriz(False)

                    Dim pre As vPresa
                    ' If bPosible is False, the rest of this row is skipped and a message shows
                    ' the time and progress.
                    pre = calculaPresa(pto.X, pto.Y, nTra, False)
                    If pre.bPosible Then

                        aBOOL.iniMatriz(False)

                        Dim misPuntos As New ArrayList
                        misPuntos.Add(pto)
                        ' The basin step gets the moved point as a one-item list, so
                        ' chapuCalculaLas132Aux builds one circle with id 1 around it plus any
                        ' extra circles listed for this ID.
                        misPreso = chapuCalculaLas132Aux(nIde, misPuntos)
                        Dim preVer As vPresa
                        preVer = calculaCuencaVertienteConMallasIniciadas(pto, misPreso)

                        If preVer.bPosible Then

                            ' Only the basin value and polygon are taken from preVer; every other
                            ' dam value stays as calculaPresa produced it.
                            pre.nCuenca = preVer.nCuenca
                            pre.cuenca = preVer.cuenca

                            ' calcuCuencaAporta receives the name Presa_<ID>, such as Presa_1930;
                            ' a False result shows a message and leaves the row unchanged.
                            If calcuCuencaAporta(sNomPre, pre) Then

                                ' The shapefile gets one record with a single Int32 field ID
                                ' holding 1, matching the single polygon placed in miColPo.
                                Dim misRegi As New ArrayList
                                Dim regi() As Object
                                ReDim regi(0)
                                regi(0) = 1
                                misRegi.Add(regi)

                                miCamp = New ArrayList
                                miCamp.Add(New clsCampo("ID", "System.Int32", 11, 0, "", False, False, ""))
                                Dim miPoli As clsShapePoligono

                                miPoli = pre.cuenca
                                ' An empty basin polygon writes no file and leaves the row
                                ' unchanged.
                                If miPoli.Count > 0 Then

                                    ' miColPo is declared once, outside the loop, so it is cleared
                                    ' here to hold only this row's polygon.
                                    miColPo.Clear()
                                    miColPo.Add(miPoli)


                                    Dim miCapa As clsCapa

                                    ' sNomPre now becomes a file name, such as
                                    ' Cuenca_Presa_1930.shp. It serves as the layer title, as the
                                    ' file written under the Cuencas folder of
                                    ' oArchiPresas.PathBarra, and as the CUENCA_SHP value.
                                    sNomPre = "Cuenca_" + sNomPre + ".shp"
                                    miCapa = creaCapaShape(TipoFormas.Poligonos, "Cuenca vertiente " + sNomPre, miCamp, miColPo, misRegi)

                                    Dim sCapa As String
                                    sCapa = oArchiPresas.PathBarra & "Cuencas\" & sNomPre

                                    If miCapa.ficheroCapaEscribe(New clsArchivo(sCapa, "", "", "")) Then


                                        ' Permeability, land use, costs and restrictions are
                                        ' computed only after the shapefile is written; a failed
                                        ' write leaves the row untouched.
                                        Call calcuPresaPermea(pre)

                                        Call calcuPresaUsoSue(pre)

                                        Call calcuPresaCostes(pre)

                                        pre.nRestric = restriccionesPresa(pre)

                                        Dim xMin As Integer
                                        Dim yMin As Integer
                                        Dim xMax As Integer
                                        Dim yMax As Integer

                                        ' The minimums start above the coordinate sizes used in
                                        ' this file: six nines exceed eastings such as 738670, and
                                        ' seven nines exceed northings such as 4268980. The
                                        ' maximums start at 0.
                                        xMin = 999999
                                        yMin = 9999999
                                        xMax = 0
                                        yMax = 0

                                        Dim elPun As PointF
                                        ' CInt rounds each coordinate to the nearest integer, with
                                        ' halves going to the even number, so the box bounds are
                                        ' whole numbers; for example 738670.5 becomes 738670.
                                        For Each elPun In pre.embalse
                                            xMin = fMin(xMin, CInt(elPun.X))
                                            yMin = fMin(yMin, CInt(elPun.Y))
                                            xMax = fMax(xMax, CInt(elPun.X))
                                            yMax = fMax(yMax, CInt(elPun.Y))
                                        Next

                                        Dim xy As String
                                        Dim pun As PointF

                                        Dim xO As String
                                        Dim yO As String

                                        ' Each embalse point is stored as offsets from the box's
                                        ' lower-left corner. Each offset is converted by
                                        ' jO.Decimal2Base and followed by &, and the whole string
                                        ' ends with #. For example, point (738700, 4269000) with
                                        ' xMin 738650 and yMin 4268980 sends 50 and 20 to
                                        ' Decimal2Base.
                                        xy = ""
                                        For Each pun In pre.embalse
                                            xO = jO.Decimal2Base(pun.X - xMin)
                                            yO = jO.Decimal2Base(pun.Y - yMin)
                                            xy = xy.Trim() & xO & "&" & yO & "&"
                                        Next
                                        xy = Trim(xy) & "#"
                                        ' BeginEdit and EndEdit group these changes so the row is
                                        ' marked Modified for the final Update. Fields not set
                                        ' here, such as COSTE and REGULACION, keep the values read
                                        ' from the table.
                                        row.BeginEdit()
                                        row.Item("X_PUNTO") = pre.puntoCent.X
                                        row.Item("Y_PUNTO") = pre.puntoCent.Y
                                        row.Item("X_DCHA") = pre.puntoDcha.X
                                        row.Item("Y_DCHA") = pre.puntoDcha.Y
                                        row.Item("X_IZDA") = pre.puntoIzda.X
                                        row.Item("Y_IZDA") = pre.puntoIzda.Y
                                        row.Item("COTA") = nCot
                                        row.Item("ALTO") = pre.nAlto
                                        row.Item("ANCHO") = pre.nAncho
                                        row.Item("ALT_MEDIA") = pre.nAltuMed
                                        row.Item("SUP_EMBAL") = pre.nSuperficie
                                        row.Item("VOL_EMBAL") = pre.nVolumen
                                        row.Item("VERTIENTE") = pre.nCuenca
                                        row.Item("APORTACION") = pre.nAporta
                                        ' PRECIPITAC divides the volume by the basin value times
                                        ' 1000; for example nPrecipita 5000000 and nCuenca 10 give
                                        ' 500.
                                        row.Item("PRECIPITAC") = pre.nPrecipita / (pre.nCuenca * 1000)
                                        row.Item("PRECIPITAC_M3") = pre.nPrecipita
                                        row.Item("C_ESCORREN") = pre.nCoefEscor
                                        row.Item("NO_PERME") = pre.nPerme
                                        row.Item("UTILIZA") = pre.nUsosSi
                                        row.Item("ANUALIDAD") = pre.nAnualidad
                                        row.Item("COSTE2") = pre.nCosteAgua
                                        row.Item("XMIN") = xMin
                                        row.Item("YMIN") = yMin
                                        row.Item("XMAX") = xMax
                                        row.Item("YMAX") = yMax
                                        row.Item("X_Y") = xy
                                        row.Item("CUENCA_SHP") = sNomPre
                                        row.EndEdit()

                                    Else
                                        ' Each failure message has the same form: a timestamp, the
                                        ' current name and nCont out of the total row count, so
                                        ' the run can be followed row by row.
                                        MsgBox("No se ha podido grabar la capa con la cuenca " & Format(Now, "dd/MM/yyyy HH:mm") & " - (" & sNomPre & ") " & CStr(nCont) & "/" & dt.Rows.Count)
                                    End If

                                Else
                                    MsgBox("No se ha podido crear el polígono " & Format(Now, "dd/MM/yyyy HH:mm") & " - (" & sNomPre & ") " & CStr(nCont) & "/" & dt.Rows.Count)
                                End If


                            Else
                                MsgBox("No se ha podido calcular la aportación " & Format(Now, "dd/MM/yyyy HH:mm") & " - (" & sNomPre & ") " & CStr(nCont) & "/" & dt.Rows.Count)
                            End If

                        Else
                            MsgBox("No se ha podido calcular la cuenca " & Format(Now, "dd/MM/yyyy HH:mm") & " - (" & sNomPre & ") " & CStr(nCont) & "/" & dt.Rows.Count)
                        End If

                    Else
                        MsgBox("No se ha podido generar la presa " & Format(Now, "dd/MM/yyyy HH:mm") & " - (" & sNomPre & ") " & CStr(nCont) & "/" & dt.Rows.Count)
                    End If

                End If

            Next

            ' All edits are written in one Update after the loop. An exception at any row goes to
            ' the Catch before Update, so none of that run's changes reach the database.
            ' AcceptChanges then marks the rows as unchanged in memory.
            myCommand.Update(dt)
            dt.AcceptChanges()

        Catch ex As Exception
            MsgBox("No se han podido grabar los cambios de las presas: " & ex.Message)

        End Try

        ' Runs whether or not the Try failed, because the Catch handles the exception.
        Cursor.Current = cursorAnt

    End Sub

    ''' <summary>
    ''' Builds the polygon list for the basin search. Each given point gets a circle with id 1, and
    ''' some dam IDs then get extra fixed circles with ids counting up from 2.
    ''' </summary>
    Private Function chapuCalculaLas132Aux(nIde As Integer, misPuntos As ArrayList) As ArrayList

        Dim s As New ArrayList

        Dim nRadio As Integer
        ' The radius is the diagonal of a square with side nPaso, rounded up; for example nPaso 25
        ' gives 35.36, which becomes 36.
        nRadio = Math.Ceiling(nPaso * Math.Sqrt(2))

        ' Every point in misPuntos gets id 1, so callers that pass more than one point get
        ' repeated ids.
        For Each pto As PointF In misPuntos
            Dim eve As PointF
            eve = pto
            Dim dilata() As PointF
            dilata = PoligonoCircunferencia(eve, nRadio, 360)
            Dim c As clsShapePoligono
            c = creaPoligono(1, dilata)
            s.Add(c)
        Next

        ' The extra circles depend only on nIde; the radius is usually 1000, with 500, 750 or 2000
        ' in some cases.
        Select Case nIde

            Case 537
                Dim eve As PointF
                eve = New PointF(736731, 4296320)
                Dim dilata() As PointF
                dilata = PoligonoCircunferencia(eve, 1000, 360)
                Dim c As clsShapePoligono
                c = creaPoligono(2, dilata)
                s.Add(c)

            ' 548 and 556 add the same circle as 537, with id 2, then three circles with ids 3 to
            ' 5 at the centres used for BENIARRES in chapuCalculaEmbalses.
            Case 548, 556

                Dim eve As PointF
                eve = New PointF(736731, 4296320)
                Dim dilata() As PointF
                dilata = PoligonoCircunferencia(eve, 1000, 360)
                Dim c As clsShapePoligono
                c = creaPoligono(2, dilata)
                s.Add(c)
                eve = New PointF(729280, 4298850)
                dilata = PoligonoCircunferencia(eve, 1000, 360)
                c = creaPoligono(3, dilata)
                s.Add(c)

                eve = New PointF(727520, 4297780)
                dilata = PoligonoCircunferencia(eve, 1000, 360)
                c = creaPoligono(4, dilata)
                s.Add(c)

                eve = New PointF(725680, 4296740)
                dilata = PoligonoCircunferencia(eve, 1000, 360)
                c = creaPoligono(5, dilata)
                s.Add(c)

            Case 736

                Dim eve As PointF
                eve = New PointF(762680, 4294160)
                Dim dilata() As PointF
                dilata = PoligonoCircunferencia(eve, 1000, 360)
                Dim c As clsShapePoligono
                c = creaPoligono(2, dilata)
                s.Add(c)

            Case 966, 1012, 1027

                Dim eve As PointF
                eve = New PointF(742730, 4285850)
                Dim dilata() As PointF
                dilata = PoligonoCircunferencia(eve, 1000, 360)
                Dim c As clsShapePoligono
                c = creaPoligono(2, dilata)
                s.Add(c)

            Case 1315, 1317

                Dim eve As PointF
                eve = New PointF(738570, 4269500)
                Dim dilata() As PointF
                dilata = PoligonoCircunferencia(eve, 1000, 360)
                Dim c As clsShapePoligono
                c = creaPoligono(2, dilata)
                s.Add(c)

                eve = New PointF(738380, 4270750)
                dilata = PoligonoCircunferencia(eve, 1000, 360)
                c = creaPoligono(3, dilata)
                s.Add(c)

            ' These four IDs use two smaller circles, radii 750 and 500, instead of the usual
            ' 1000.
            Case 1495, 1502, 1508, 1513

                Dim eve As PointF
                eve = New PointF(716800, 4262860)
                Dim dilata() As PointF
                dilata = PoligonoCircunferencia(eve, 750, 360)
                Dim c As clsShapePoligono
                c = creaPoligono(2, dilata)
                s.Add(c)

                eve = New PointF(702290, 4276600)
                dilata = PoligonoCircunferencia(eve, 500, 360)
                c = creaPoligono(3, dilata)
                s.Add(c)

            ' Cases 1543/1555 and 1605/1645 add the same single circle with id 2.
            Case 1543, 1555

                Dim eve As PointF
                eve = New PointF(702300, 4276610)
                Dim dilata() As PointF
                dilata = PoligonoCircunferencia(eve, 1000, 360)
                Dim c As clsShapePoligono
                c = creaPoligono(2, dilata)
                s.Add(c)

            Case 1605, 1645

                Dim eve As PointF
                eve = New PointF(702300, 4276610)
                Dim dilata() As PointF
                dilata = PoligonoCircunferencia(eve, 1000, 360)
                Dim c As clsShapePoligono
                c = creaPoligono(2, dilata)
                s.Add(c)

            ' 1819 adds ten circles with ids 2 to 11, each with radius 1000 or 2000.
            Case 1819

                Dim eve As PointF
                eve = New PointF(698900, 4244700)
                Dim dilata() As PointF
                dilata = PoligonoCircunferencia(eve, 1000, 360)
                Dim c As clsShapePoligono
                c = creaPoligono(2, dilata)
                s.Add(c)

                eve = New PointF(681750, 4255600)
                dilata = PoligonoCircunferencia(eve, 1000, 360)
                c = creaPoligono(3, dilata)
                s.Add(c)

                eve = New PointF(686760, 4272380)
                dilata = PoligonoCircunferencia(eve, 1000, 360)
                c = creaPoligono(4, dilata)
                s.Add(c)

                eve = New PointF(683000, 4272000)
                dilata = PoligonoCircunferencia(eve, 1000, 360)
                c = creaPoligono(5, dilata)
                s.Add(c)

                eve = New PointF(685700, 4274600)
                dilata = PoligonoCircunferencia(eve, 2000, 360)
                c = creaPoligono(6, dilata)
                s.Add(c)

                eve = New PointF(683600, 4276000)
                dilata = PoligonoCircunferencia(eve, 2000, 360)
                c = creaPoligono(7, dilata)
                s.Add(c)

                eve = New PointF(681400, 4276300)
                dilata = PoligonoCircunferencia(eve, 1000, 360)
                c = creaPoligono(8, dilata)
                s.Add(c)

                eve = New PointF(681700, 4277800)
                dilata = PoligonoCircunferencia(eve, 1000, 360)
                c = creaPoligono(9, dilata)
                s.Add(c)

                eve = New PointF(680150, 4279700)
                dilata = PoligonoCircunferencia(eve, 2000, 360)
                c = creaPoligono(10, dilata)
                s.Add(c)

                eve = New PointF(679200, 4281700)
                dilata = PoligonoCircunferencia(eve, 2000, 360)
                c = creaPoligono(11, dilata)
                s.Add(c)

            ' 1833 and 1863 reuse the last eight centres and radii of case 1819, numbered 2 to 9.
            Case 1833, 1863

                Dim eve As PointF
                eve = New PointF(686760, 4272380)
                Dim dilata() As PointF
                dilata = PoligonoCircunferencia(eve, 1000, 360)
                Dim c As clsShapePoligono
                c = creaPoligono(2, dilata)
                s.Add(c)

                eve = New PointF(683000, 4272000)
                dilata = PoligonoCircunferencia(eve, 1000, 360)
                c = creaPoligono(3, dilata)
                s.Add(c)

                eve = New PointF(685700, 4274600)
                dilata = PoligonoCircunferencia(eve, 2000, 360)
                c = creaPoligono(4, dilata)
                s.Add(c)

                eve = New PointF(683600, 4276000)
                dilata = PoligonoCircunferencia(eve, 2000, 360)
                c = creaPoligono(5, dilata)
                s.Add(c)

                eve = New PointF(681400, 4276300)
                dilata = PoligonoCircunferencia(eve, 1000, 360)
                c = creaPoligono(6, dilata)
                s.Add(c)

                eve = New PointF(681700, 4277800)
                dilata = PoligonoCircunferencia(eve, 1000, 360)
                c = creaPoligono(7, dilata)
                s.Add(c)

                eve = New PointF(680150, 4279700)
                dilata = PoligonoCircunferencia(eve, 2000, 360)
                c = creaPoligono(8, dilata)
                s.Add(c)

                eve = New PointF(679200, 4281700)
                dilata = PoligonoCircunferencia(eve, 2000, 360)
                c = creaPoligono(9, dilata)
                s.Add(c)

        End Select

        ' An ID with no matching Case returns only the circles around the given points.
        Return s

    End Function

End Module
