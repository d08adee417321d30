' Evaluates reservoir sites and catchments on a terrain grid and links them to daily precipitation
' from a climate-station database. The activation functions show a configuration dialog and then
' set the shared grid step and UTM extent. activaUtilidadPresas also loads the station table
' through activaBDA_Clima, which must have run before calculaPresas is asked for contributions,
' because buscaEstacionMasCerca reads wTablaClima. calculaPresas and calculaCuencaVertiente load
' the elevation grid, the orientation grid and a boolean mask of the same geometry into module
' fields, and the helpers below share those fields, so they work only while the grids are loaded.
' calculaCerrada closes a contour line into a ring across a point, and the calcuCuencaAporta
' overloads turn per-cell precipitation and runoff series into annual figures.
Imports System.Drawing
Imports funGene
Imports funGene.funTopo
Imports brimeTec
Imports brimeTec.funCurvas
Imports funHidro
Imports System.Data.OleDb
Imports funGene.funADO
Imports brimeTec.funMDT

Partial Public Module funPresas

    ''' <summary>
    ''' Inclusive date range of the precipitation counts, set only when activaBDA_Clima succeeds.
    ''' </summary>
    Public fIni_Presas, fFin_Presas As Date
    ''' <summary>
    ''' Grid step and UTM extent used to read the grids; these defaults hold until an activation
    ''' function replaces them with the grid header or the caller's values.
    ''' </summary>
    Public nPaso As Integer = 25
    Public _minX As Single = 665000
    Public _maxX As Single = 785000
    Public _minY As Single = 4190000
    Public _maxY As Single = 4310000

    ''' <summary>
    ''' Elevation grid, orientation grid and boolean work mask, all over the same extent.
    ''' calculaPresas and calculaCuencaVertiente load them, and only calculaCuencaVertiente sets
    ''' them back to Nothing afterwards.
    ''' </summary>
    Private aMDT As clsMallaSingle
    Private aORI As clsMallaSingle
    Private aBOOL As clsMallaBool

    Public dirTrabajoPresas As String

    Public oArchiPresas As clsArchivo

    ''' <summary>
    ''' Table names, set by activaUtilidadPresas.
    ''' </summary>
    Friend sTablaPresasDef As String
    Friend sTablaPresasUsu As String

    ''' <summary>
    ''' One row per station from activaBDA_Clima, with code, name, UTM position, altitude and the
    ''' NUMDATOS record count; Nothing until that query succeeds.
    ''' </summary>
    Private wTablaEstacion As DataTable
    Private wTablaClima As DataTable
    ''' <summary>
    ''' Connection and quote character, both taken from miConexionBD in activaUtilidadPresas;
    ''' activaBDA_Clima wraps its dates in sComilla.
    ''' </summary>
    Private miConex As OleDbConnection
    Private sComilla As String

    Public bCancelar As Boolean

    ''' <summary>
    ''' Fractions of a grid step that pad a polygon's bounding box before it is snapped to the grid:
    ''' 0.55 on the low side and 0.5 on the high side.
    ''' </summary>
    Private Const nAjusMin As Single = 0.55
    Private Const nAjusMax As Single = 0.5

    Private sManualidadClima As String = "D:\PROYECTOS\PF0307 - ViaGraL\BDA_Viagral.mdb"
    Private bSoyUnMandao As Boolean = False

    ''' <summary>
    ''' Shows the catchment configuration dialog. On OK it reads only the header of the sMDE25 grid
    ''' and copies that grid's step and extent into the module fields.
    ''' </summary>
    Function activaUtilidadCuencas() As Boolean

        Dim bRes As Boolean
        Dim MiArchi As New clsArchivo
        Dim MiMDT As clsMallaSingle

        bRes = False

        '------------------
        '-- ARCHIVO CONF --
        '------------------
        Dim FormConf As New frmCuencasConf(MiArchi, True, 0)
        If FormConf.ShowDialog() = Windows.Forms.DialogResult.OK Then

            MiMDT = funMDT.LecturaCabeceraBinaria(sMDE25)

            ' A missing header or a grid with no cells fails the activation and leaves the extent
            ' as it was.
            If MiMDT Is Nothing OrElse MiMDT.Filas * MiMDT.Colus = 0 Then

                bRes = False

            Else

                nPaso = MiMDT.PasoMallaX
                _minX = MiMDT.xMin
                _minY = MiMDT.yMin
                _maxX = MiMDT.xMax
                _maxY = MiMDT.yMax

                bRes = True

            End If

        End If

        FormConf.Dispose()

        activaUtilidadCuencas = bRes

    End Function

    ''' <summary>
    ''' Checks the database connection, lets the user pick the Presas.mdb work file, and on OK loads
    ''' the station table for the given dates. The grid step and extent are replaced with the
    ''' caller's values only if that load succeeds, so a failed load keeps the earlier values.
    ''' </summary>
    Function activaUtilidadPresas(PasoDeMalla As Integer,
                                  MinUTM_X As Single,
                                  MinUTM_Y As Single,
                                  MaxUTM_X As Single,
                                  MaxUTM_Y As Single,
                                  sFechaIni As String,
                                  sFechaFin As String) As Boolean
        Dim bRes As Boolean
        Dim viej As Windows.Forms.Cursor = Windows.Forms.Cursor.Current
        Dim MiArchi As New clsArchivo

        bRes = False

        ' Without a connection the function returns False before any dialog appears.
        If controlConexionBD() = False Then Return bRes

        sComilla = miConexionBD.C_COMILLAS
        miConex = miConexionBD.Conexion


        ' When the stored work folder is not found, the current folder is used instead.
        If buscaDir(dirTrabajoPresas, FileAttribute.Normal) = "" Then dirTrabajoPresas = dirActual()

        MiArchi.NombreCompleto = dirTrabajoPresas & "Presas.mdb"
        MiArchi.Filtro = "Access (*.mdb)|*.mdb"
        sTablaPresasDef = "PRESAS_134"
        sTablaPresasUsu = "PRESAS_USUARIO"


        '------------------
        '-- ARCHIVO CONF --
        '------------------
        Dim FormConf As New frmPresasConf(MiArchi, True, 0)
        If FormConf.ShowDialog() = Windows.Forms.DialogResult.OK Then

            Windows.Forms.Cursor.Current = Windows.Forms.Cursors.WaitCursor

            ' oArchiPresas and dirTrabajoPresas are updated only on OK, so a cancelled dialog
            ' keeps the previous file and folder.
            oArchiPresas = MiArchi.clonaClase
            dirTrabajoPresas = MiArchi.PathBarra

            ' The date strings are converted implicitly to the Date parameters of activaBDA_Clima
            ' here.
            bRes = activaBDA_Clima(sFechaIni, sFechaFin)

            If bRes Then
                nPaso = PasoDeMalla
                _minX = MinUTM_X
                _minY = MinUTM_Y
                _maxX = MaxUTM_X
                _maxY = MaxUTM_Y
            End If

            ' The wait cursor is both set and restored only inside the OK branch.
            Windows.Forms.Cursor.Current = viej

        End If

        FormConf.Dispose()


        activaUtilidadPresas = bRes

    End Function

    ''' <summary>
    ''' A date as the precipitation queries write it between their quotes, in a fixed format that
    ''' the database reads the same whatever the culture.
    ''' </summary>
    Private Function fechaSQL(ByVal dFecha As Date) As String
        Return dFecha.ToString("yyyy-MM-dd HH:mm:ss", System.Globalization.CultureInfo.InvariantCulture)
    End Function

    ''' <summary>
    ''' Loads every station whose TIPO_P is 'S', with its position, altitude and the number of daily
    ''' precipitation records inside the inclusive range, ordered by station code. The date filter
    ''' sits in WHERE on the joined table, so a station with no record in the range drops out
    ''' instead of getting a count of zero.
    ''' </summary>
    Function activaBDA_Clima(sFechaIni As Date,
                             sFechaFin As Date) As Boolean

        Dim bRes As Boolean
        Dim miSQL As String

        bRes = False

        ' Cleared first so that a failed query leaves Nothing rather than the previous table.
        wTablaClima = Nothing


        miSQL = "SELECT "
        miSQL &= "CL_EST_CLIMAT.C_CLIMA,"
        miSQL &= "CL_EST_CLIMAT.NOMBRE_EST AS NOMBRE,"
        miSQL &= "CL_EST_CLIMAT.X_UTM,"
        miSQL &= "CL_EST_CLIMAT.Y_UTM,"
        miSQL &= "CL_EST_CLIMAT.ALTITUD,"
        miSQL &= "Count(CL_PRECIP_DIARIA.C_CLIMA) AS NUMDATOS "
        miSQL &= "FROM CL_EST_CLIMAT LEFT JOIN CL_PRECIP_DIARIA "
        miSQL &= "  ON CL_EST_CLIMAT.C_CLIMA = CL_PRECIP_DIARIA.C_CLIMA "
        miSQL &= "WHERE FH_MEDIDA >= " & sComilla & fechaSQL(sFechaIni) & sComilla & " "
        miSQL &= "  AND FH_MEDIDA <= " & sComilla & fechaSQL(sFechaFin) & sComilla & " "
        miSQL &= "GROUP BY "
        miSQL &= "CL_EST_CLIMAT.C_CLIMA,"
        miSQL &= "CL_EST_CLIMAT.NOMBRE_EST,"
        miSQL &= "CL_EST_CLIMAT.X_UTM,"
        miSQL &= "CL_EST_CLIMAT.Y_UTM,"
        miSQL &= "CL_EST_CLIMAT.ALTITUD,"
        miSQL &= "CL_EST_CLIMAT.TIPO_P "
        ' TIPO_P is grouped only so that HAVING can filter on it.
        miSQL &= "HAVING (((CL_EST_CLIMAT.TIPO_P)='S')) "
        miSQL &= "ORDER BY CL_EST_CLIMAT.C_CLIMA;"

        wTablaClima = SacaTabla(miConex, miSQL)

        If wTablaClima Is Nothing Then

            MsgBox("No se ha podido conectar con la BDA", MsgBoxStyle.Exclamation)

        Else

            bRes = True

            ' The module dates change only when the query succeeds.
            fIni_Presas = sFechaIni
            fFin_Presas = sFechaFin

        End If

        activaBDA_Clima = bRes

    End Function

    ''' <summary>
    ''' Scans wTablaClima for the code of the nearest station that is strictly closer than nDist and
    ''' has at least numDatos records, returning an empty string when none qualifies. On equal
    ''' distance the earlier row is kept. For example, with 30000 and 1000, a station 12 km away
    ''' with 1200 records wins over one 8 km away with 900 records.
    ''' </summary>
    Private Function buscaEstacionMasCerca(nXX As Double,
                                           nYY As Double,
                                           nDist As Double,
                                           numDatos As Integer) As String

        Dim nI As Integer
        Dim dDist As Double = nDist
        Dim nDistTemp As Double
        Dim nNumDatos As Integer

        Dim sCodi, sRes As String

        Dim nEstX, nEstY As Single


        sRes = ""

        ' wTablaClima must already be loaded by activaBDA_Clima.
        For nI = 0 To wTablaClima.Rows.Count - 1

            '----------------
            '-- LO GRABAMOS --
            '----------------
            sCodi = chequeaValorNulo(wTablaClima, nI, "C_CLIMA")
            nNumDatos = wTablaClima.Rows(nI).Item("NUMDATOS")


            If sCodi <> "" And nNumDatos >= numDatos Then

                nEstX = chequeaValorNulo(wTablaClima, nI, "X_UTM")
                nEstY = chequeaValorNulo(wTablaClima, nI, "Y_UTM")

                ' A product of zero or less skips stations with a zero coordinate or with
                ' coordinates of opposite sign.
                If nEstX * nEstY > 0 Then

                    ' The distance is reduced to Single precision before the comparison.
                    nDistTemp = CSng(Math.Sqrt((nXX - nEstX) ^ 2 + (nYY - nEstY) ^ 2))

                    If nDistTemp < dDist Then

                        dDist = nDistTemp
                        sRes = sCodi

                    End If

                End If

            End If

        Next

        buscaEstacionMasCerca = sRes

    End Function

    ''' <summary>
    ''' Evaluates each requested dam for the site (nXX, nYY) and returns the feasible ones. It
    ''' returns Nothing when no dam is feasible or, with bAporta set, when no station is found. The
    ''' grids stay loaded after the call.
    ''' </summary>
    Function calculaPresas(nIde As Long,
                           nXX As Double,
                           nYY As Double,
                           aPresas() As Integer,
                           bAporta As Boolean) As ArrayList

        Dim i, nPresa As Integer

        Dim miPresa As vPresa
        Dim misPresas As New ArrayList
        Dim sIdeEstac As String

        Dim viej As Windows.Forms.Cursor = Windows.Forms.Cursor.Current


        Windows.Forms.Cursor.Current = Windows.Forms.Cursors.WaitCursor

        ' The grids are reread on every call over the module extent, and the mask copies the
        ' elevation grid's geometry.
        aMDT = funMDT.lecturaDatosBinaria(sMDE25, _minX, _minY, _maxX, _maxY, 0, 0)
        aORI = funMDT.lecturaDatosBinaria(sMDTOR, _minX, _minY, _maxX, _maxY, 0, 0)
        aBOOL = New clsMallaBool(aMDT.xMin, aMDT.yMin, aMDT.xMax, aMDT.yMax, aMDT.PasoMallaX, aMDT.PasoMallaY, True)


        '------------------------------
        '-- BUSCAMOS LA ESTACIÓN + CERCANA --
        '------------------------------
        sIdeEstac = ""

        If bAporta Then

            ' Contributions need a station within 30000 holding at least 1000 records. Without
            ' one, the dam loop is skipped and Nothing is returned.
            sIdeEstac = buscaEstacionMasCerca(nXX, nYY, 30000, 1000)

            If sIdeEstac = "" Then GoTo TalMaNoSale

        End If


        For Each nPresa In aPresas
            ' Zero or negative entries in aPresas are ignored.
            If nPresa > 0 Then

                miPresa = calculaPresa(nXX, nYY, nPresa, True)

                ' The item number packs site and dam: nIde 7 with nPresa 15 gives 7015, which
                ' stays distinct per dam while nPresa is below 1000.
                miPresa.nItem = nIde * 1000 + nPresa

                ' Infeasible dams are dropped before the remaining steps. Those steps run in this
                ' order, and restrictions are scored last, after the other figures are set.
                If miPresa.bPosible Then

                    If bAporta Then calcuPresaAporta(miPresa, sIdeEstac)

                    calcuPresaPermea(miPresa)

                    calcuPresaUsoSue(miPresa)

                    calcuPresaCostes(miPresa)

                    miPresa.nRestric = restriccionesPresa(miPresa)

                    miPresa.sReferencia = "0000"

                    misPresas.Add(miPresa)

                End If
            End If
        Next

' Reached either at the end of the loop or from the missing-station jump; in both cases the cursor
' is restored.
TalMaNoSale:

        Windows.Forms.Cursor.Current = viej

        If misPresas.Count > 0 Then calculaPresas = misPresas Else calculaPresas = Nothing

    End Function

    ''' <summary>
    ''' Loads the grids, delineates the catchment for miPunto from misPoligonos, then sets the
    ''' shared grid fields back to Nothing.
    ''' </summary>
    Function calculaCuencaVertiente(miPunto As PointF,
                                    misPoligonos As ArrayList) As vPresa
        Dim miCuenca As vPresa
        Dim viej As Windows.Forms.Cursor = Windows.Forms.Cursor.Current

        Windows.Forms.Cursor.Current = Windows.Forms.Cursors.WaitCursor

        aMDT = funMDT.lecturaDatosBinaria(sMDE25, _minX, _minY, _maxX, _maxY, 0, 0)
        aORI = funMDT.lecturaDatosBinaria(sMDTOR, _minX, _minY, _maxX, _maxY, 0, 0)
        aBOOL = New clsMallaBool(aMDT.xMin, aMDT.yMin, aMDT.xMax, aMDT.yMax, aMDT.PasoMallaX, aMDT.PasoMallaY, True)

        miCuenca = calculaCuencaVertienteConMallasIniciadas(miPunto, misPoligonos)

        aMDT = Nothing
        aORI = Nothing
        aBOOL = Nothing

        Windows.Forms.Cursor.Current = viej


        calculaCuencaVertiente = miCuenca

    End Function

    ''' <summary>
    ''' Marks in aBOOL each grid node that lies inside any of misPoligonos and collects these nodes
    ''' as row/column points. It then passes them, with the start cell of miPunto, to
    ''' calculaCuencaVertienteMalla, so aMDT and aBOOL must be loaded. When no node falls inside,
    ''' miCuenca is returned without being filled in.
    ''' </summary>
    Private Function calculaCuencaVertienteConMallasIniciadas(miPunto As PointF,
                                                              misPoligonos As ArrayList) As vPresa

        Dim p As Integer
        Dim miPoligono As clsShapePoligono
        Dim miCuenca As vPresa

        Dim miPuntoBool, miInicial As funMDT.vPuntoInt
        Dim misPuntosMalla As New ArrayList

        Dim ii, jj, ii_i, ii_d, jj_i, jj_d, nIi, nJj As Integer
        Dim viej As Windows.Forms.Cursor = Windows.Forms.Cursor.Current


        Windows.Forms.Cursor.Current = Windows.Forms.Cursors.WaitCursor


        For Each miPoligono In misPoligonos

            ' The box is padded and snapped to multiples of nPaso. With nPaso 25 and yMin 4200010,
            ' (4200010 - 13.75) / 25 rounds to 168000, giving 4200000; with yMax 4200090, (4200090
            ' + 12.5) / 25 rounds to 168004, giving 4200100.
            ii_i = Math.Round((miPoligono.yMin - nPaso * nAjusMin) / nPaso) * nPaso
            jj_i = Math.Round((miPoligono.xMin - nPaso * nAjusMin) / nPaso) * nPaso
            ii_d = Math.Round((miPoligono.yMax + nPaso * nAjusMax) / nPaso) * nPaso
            jj_d = Math.Round((miPoligono.xMax + nPaso * nAjusMax) / nPaso) * nPaso

            ' Rows follow Y (ii) and columns follow X (jj), which is why puntoDentro receives jj
            ' before ii.
            For ii = ii_i To ii_d Step nPaso
                For jj = jj_i To jj_d Step nPaso

                    nIi = aBOOL.numFila(ii)
                    nJj = aBOOL.numColu(jj)

                    If aBOOL.estoyDentroMargen(nIi, nJj) Then
                        ' Cells already marked are skipped, so a node shared by overlapping
                        ' polygons is listed only once.
                        If Not aBOOL.valor(nIi, nJj) Then
                            If puntoDentro(jj, ii, miPoligono) Then

                                aBOOL.valor(nIi, nJj) = True

                                miPuntoBool.nIi = nIi
                                miPuntoBool.nJj = nJj

                                misPuntosMalla.Add(miPuntoBool)

                            End If
                        End If
                    End If

                Next
            Next

        Next


        If misPuntosMalla.Count > 0 Then

            ' The start row comes from the point's Y and the start column from its X.
            miInicial.nIi = aBOOL.numFila(miPunto.Y)
            miInicial.nJj = aBOOL.numColu(miPunto.X)

            miCuenca = calculaCuencaVertienteMalla(miInicial.nIi, miInicial.nJj, misPuntosMalla)

        End If


        Windows.Forms.Cursor.Current = viej

        calculaCuencaVertienteConMallasIniciadas = miCuenca

    End Function

    ''' <summary>
    ''' Builds the catchment polygon from the mask. It finds the optimal neighbour of the start cell
    ''' and traces the outline with calculaEnvolvente. When the count from calculaSuper covers less
    ''' than 99% of the outline's area in cells, it cuts out holes found by calculaAnulares, and it
    ''' returns the area divided by one million.
    ''' </summary>
    Function calculaCuencaVertienteMalla(nIi As Integer,
                                         nJj As Integer,
                                         misPuntosMalla As ArrayList) As vPresa

        Dim bPosible, bSignoAreaStd As Boolean
        Dim misPuntos As New ArrayList
        Dim miPoligono As clsShapePoligono = Nothing
        Dim miVecino As funMDT.vPuntoInt
        Dim misPoligonos As ArrayList = Nothing
        Dim miAnular As clsShapePart
        Dim miCuenca As vPresa = Nothing

        Dim nTamPunto As Single
        Dim nTamBoxOri As Single
        Dim nAreaBoxOri As Single
        Dim nTamBox_I_Ini As Integer
        Dim nTamBox_I_Fin As Integer
        Dim nTamBox_J_Ini As Integer
        Dim nTamBox_J_Fin As Integer
        Dim nAreaSuper As Single

        bSignoAreaStd = False

        nTamPunto = calculaSuper(9000, nTamBox_I_Fin, nTamBox_I_Ini, nTamBox_J_Fin, nTamBox_J_Ini, nAreaSuper, misPuntosMalla)

        miVecino = aBOOL.buscaVecinoOptimo(nIi, nJj)

        If miVecino.bbb Then

            misPuntos = calculaEnvolvente(miVecino, aBOOL)

            miPoligono = funShapes.creaPoligono(1, misPuntos)

            nTamBoxOri = miPoligono.Area
            ' Outline area in whole cells: 1,000,000 with nPaso 25 gives 1600 cells. If nTamPunto
            ' is 1500, the ratio is 93.75%, below 99, so holes are searched for.
            nAreaBoxOri = Math.Round(nTamBoxOri / (nPaso ^ 2))

            If nTamPunto / nAreaBoxOri * 100 < 99 Then

                misPoligonos = calculaAnulares(miPoligono, aBOOL, 1000)

                If Not misPoligonos Is Nothing AndAlso misPoligonos.Count > 0 Then

                    For Each miAnular In misPoligonos
                        ' Mode 2 stores each hole counter-clockwise.
                        Call miPoligono.Add(miAnular, 2)
                    Next

                    Call miPoligono.calculos()

                End If

            End If

            ' Read after any holes have reduced the area, then divided by one million.
            nTamBoxOri = miPoligono.Area / 1000000

            ' With no optimal neighbour, bPosible stays False and the basin polygon is Nothing.
            bPosible = (nTamBoxOri > 0)

        End If

        miCuenca.bPosible = bPosible
        miCuenca.nCuenca = nTamBoxOri
        miCuenca.cuenca = miPoligono


        calculaCuencaVertienteMalla = miCuenca

    End Function

    ''' <summary>
    ''' Finds the shortest chord of the curve miCurva across (nXX, nYY) and returns it closed into a
    ''' ring: first cut, the curve vertices between the cuts, second cut, then the first cut again.
    ''' pPuntoI and pPuntoD receive the two cuts in orientation order. An empty list means no chord
    ''' was found within 1000, or the orientation test was degenerate.
    ''' </summary>
    Private Function calculaCerrada(nXX As Double,
                                    nYY As Double,
                                    miCurva As ArrayList,
                                    ByRef pPuntoI As PointF,
                                    ByRef pPuntoD As PointF) As ArrayList

        Dim pPuntoA, pPuntoB, puntoAux As PointF
        Dim pPuntoD_Ii, pPuntoD_Ip As PointF
        Dim nAreaCerrada As Boolean
        Dim bAbiertaEsCerrada As Boolean
        Dim bAscendentePorIii As Boolean

        Dim miLinea As clsLinea
        Dim miPunto, miPuntoCorte As clsPunto
        Dim pPuntoI_Ii As New clsPunto(0, 0)
        Dim pPuntoI_Ip As New clsPunto(0, 0)
        Dim miDistancia1, miAreaMin, miDistanciaMin As Double
        Dim nIiPun, miPtoFin, miPuntoFin, nIiPudo, nIiCurvaI, nIiCurvaF, nIiCadenaI, nIiCadenaF, nIpCurvaI, nIpCadenaI, nIpCadenaF As Integer
        Dim miListaDePuntosAux As New ArrayList
        Dim miPoliLineaImag As clsShapePolilinea

        Dim nErr As Integer = 10
        Dim I_, F_, Incr_I As Integer
        Dim nIte, nIte2 As Integer
        Dim nDesfX, nDesfY As Double


        miPoliLineaImag = funShapes.creaPolilinea(1, miCurva)

        pPuntoA = miCurva(0)
        pPuntoB = miCurva(miCurva.Count - 1)

        ' A curve whose first and last vertices coincide is treated as closed, which lets the walk
        ' below wrap past its end.
        bAbiertaEsCerrada = pPuntoA.X = pPuntoB.X And pPuntoA.Y = pPuntoB.Y

        ' Reference point 1000 north of the centre. Each rotation of it, mirrored through the
        ' centre, gives a 2000-long line across the point.
        pPuntoA = New PointF(nXX, nYY + 1000)

        miDistanciaMin = 1000

        I_ = 0
        F_ = 179
        Incr_I = nErr

        Do

            For nIte = I_ To F_ Step Incr_I
                '
                '------------------------------------------------
                '---- CREAMOS LINEA AUXILIAR PASANTE POR EL CENTRO
                '------------------------------------------------
                pPuntoB = RotacionPunto(pPuntoA, nIte, New PointF(nXX, nYY))


                nDesfX = pPuntoB.X - nXX
                nDesfY = pPuntoB.Y - nYY

                miLinea = New clsLinea(pPuntoB, New clsPunto(nXX - nDesfX, nYY - nDesfY))

                miListaDePuntosAux = funTopoPlus.intersectLinePoli(miLinea, miPoliLineaImag, True)

                ' A chord needs at least two cuts; the cut nearest the centre, if within 1000,
                ' becomes one end.
                If miListaDePuntosAux.Count > 1 Then

                    miAreaMin = 1000

                    For nIte2 = 0 To miListaDePuntosAux.Count - 1

                        miPunto = miListaDePuntosAux(nIte2)

                        miDistancia1 = distPuntoPunto(nXX, nYY, miPunto.X, miPunto.Y)

                        If miDistancia1 < miAreaMin Then
                            miAreaMin = miDistancia1
                            nIiPudo = nIte2
                        End If

                    Next

                    If miAreaMin < 1000 Then

                        miPunto = miListaDePuntosAux(nIiPudo)

                        pPuntoD_Ii = New PointF(miPunto.X, miPunto.Y)

                        For nIte2 = 0 To miListaDePuntosAux.Count - 1

                            miPuntoCorte = miListaDePuntosAux(nIte2)

                            pPuntoD_Ip = New PointF(miPuntoCorte.X, miPuntoCorte.Y)

                            If Not (pPuntoD_Ii.X = pPuntoD_Ip.X And pPuntoD_Ii.Y = pPuntoD_Ip.Y) Then

                                miDistancia1 = distPuntoPunto(pPuntoD_Ii, pPuntoD_Ip)

                                ' Over all angles, the shortest chord from the nearest cut to
                                ' another cut aligned with the centre is kept. Its angle, both
                                ' points and the vertex indices bounding each cut's segment are
                                ' stored with it.
                                If PuntosAlineados(pPuntoD_Ii, New PointF(nXX, nYY), pPuntoD_Ip, 0.2) _
                                    And miDistancia1 < miDistanciaMin Then

                                    miDistanciaMin = miDistancia1

                                    nIiPun = nIte
                                    pPuntoI_Ii = New clsPunto(miPunto.X, miPunto.Y)
                                    pPuntoI_Ip = New clsPunto(miPuntoCorte.X, miPuntoCorte.Y)
                                    nIpCurvaI = miPunto.Linea2.IdePuntoIni
                                    nIiCadenaF = miPunto.Linea2.IdePuntoFin
                                    nIiCadenaI = miPuntoCorte.Linea2.IdePuntoIni
                                    nIpCadenaF = miPuntoCorte.Linea2.IdePuntoFin
                                End If
                            End If
                        Next
                    End If
                End If
            Next
            '
            '--------------------------------------------------------
            '-- Si ha pillado alguna curva Cerrada del giro anterior,
            '-- la refinamos, de lo contrario salimos --
            '--------------------------------------------------------
            If miDistanciaMin = 1000 Then
                ' A coarse sweep that finds no chord ends with an empty list.
                miListaDePuntosAux = New ArrayList
                GoTo Vacio
            Else
                ' The coarse pass steps by 10, and the refined pass steps by 1 within 10 either
                ' side of the best angle, so a best of 40 is refined over 30 to 50. miDistanciaMin
                ' carries over, so refining only ever replaces the chord with a shorter one; the
                ' loop then ends.
                If Incr_I > 1 Then
                    Incr_I = 1
                    I_ = nIiPun - nErr
                    F_ = nIiPun + nErr

                Else
                    Exit Do
                End If
            End If
        Loop

        pPuntoA = New PointF(pPuntoI_Ii.X, pPuntoI_Ii.Y)
        pPuntoB = New PointF(pPuntoI_Ip.X, pPuntoI_Ip.Y)

        If bAbiertaEsCerrada Then
            ' For a closed curve, the direct index span between the cuts is compared with the span
            ' the other way round. With 101 vertices and cuts near 5 and 90, I_ is 85 against (100
            ' - 85) + 5 = 20, so the walk wraps past the closing vertex.
            I_ = Math.Abs(nIiCadenaF - nIiCadenaI)
            nIpCadenaI = (miCurva.Count - 1 - I_) + Math.Min(nIiCadenaF, nIiCadenaI)
            nAreaCerrada = I_ > nIpCadenaI
        Else
            nAreaCerrada = False
        End If

        ' The walk direction comes from the cut segment indices and is reversed when the walk
        ' wraps.
        bAscendentePorIii = nIiCadenaF > nIiCadenaI

        If nAreaCerrada Then bAscendentePorIii = Not bAscendentePorIii


        If bAscendentePorIii Then
            nIiCurvaI = Math.Min(nIpCurvaI, nIiCadenaF)
            nIiCurvaF = Math.Max(nIiCadenaI, nIpCadenaF)
            Incr_I = -1
        Else
            nIiCurvaI = Math.Max(nIpCurvaI, nIiCadenaF)
            nIiCurvaF = Math.Min(nIiCadenaI, nIpCadenaF)
            Incr_I = 1
        End If


        If nAreaCerrada Then
            ' A vertex midway along the walk is used to test which side of the chord the curve
            ' lies on; without wrapping, ends 12 and 30 pick vertex 21.
            miPtoFin = ((miCurva.Count - 1) + Math.Max(nIiCurvaI, nIiCurvaF)) \ 2
        Else
            miPtoFin = (nIiCurvaI + nIiCurvaF) \ 2
        End If

        puntoAux = miCurva(miPtoFin)

        ' The sign from SignoArea decides the order. A 1 keeps A as the first point; a -1 swaps
        ' the points, the walk ends and the step; a collinear result gives an empty list.
        nIiPudo = SignoArea(pPuntoA, puntoAux, pPuntoB)

        Select Case nIiPudo
            Case 1
                pPuntoI = pPuntoA
                pPuntoD = pPuntoB
            Case -1
                pPuntoI = pPuntoB
                pPuntoD = pPuntoA
                nIiPudo = nIiCurvaI
                nIiCurvaI = nIiCurvaF
                nIiCurvaF = nIiPudo
                Incr_I = -Incr_I
            Case Else
                System.Diagnostics.Debugger.Break()
                miListaDePuntosAux = New ArrayList
                GoTo Vacio
        End Select
        '
        'AHORA DEVUELVO CERRADA
        '
        If nAreaCerrada Then

            ' When wrapping, the end index is moved one period (Count - 1) on in the walk
            ' direction. Indices outside the array are folded back by that period, because the
            ' first and last vertices are the same point. With 101 vertices and a walk from 90 to
            ' 5 stepping +1, the end becomes 105 and index 103 reads vertex 3.
            If Incr_I > 0 Then
                nIiCurvaF = miCurva.Count - 1 + nIiCurvaF
            Else
                nIiCurvaF = nIiCurvaF - (miCurva.Count - 1)
            End If

        End If
        ' The intersection list is reused to hold the result.
        miListaDePuntosAux.Clear()
        miListaDePuntosAux.Add(pPuntoI)

        For miPuntoFin = nIiCurvaI To nIiCurvaF Step Incr_I
            If miPuntoFin < 0 Then
                nIiPudo = miCurva.Count - 1 + miPuntoFin
            ElseIf miPuntoFin > miCurva.Count - 1 Then
                nIiPudo = miPuntoFin - (miCurva.Count - 1)
            Else
                nIiPudo = miPuntoFin
            End If
            miListaDePuntosAux.Add(miCurva(nIiPudo))
        Next

        miListaDePuntosAux.Add(pPuntoD)
        miListaDePuntosAux.Add(pPuntoI)

Vacio:
        calculaCerrada = miListaDePuntosAux

    End Function

    ''' <summary>
    ''' Tests cell (ii, jj) and at most one neighbour in the same row. Each tested cell is appended
    ''' to miCerrada when its elevation is at or below nCota and its orientation matches none of
    ''' aOrienta(0) to aOrienta(2). An odd nOrienta tests the start cell only; 2 or 4 also tests
    ''' column jj + 1, and 6 or 8 tests jj - 1. Setting nOrienta to 9 ends the loop after the second
    ''' test.
    ''' </summary>
    Private Sub calculaPresaAux1(ii As Integer,
                                 jj As Integer,
                                 nCota As Single,
                                 nOrienta As Byte,
                                 aOrienta() As Byte,
                                 ByRef miCerrada As ArrayList)

        Dim miPunto As funMDT.vPuntoInt


        Do

            '----------------------------------------------------------------------------------
            '-- Si cumple la condición se mete una nueva presa y el identificador es el numero
            '----------------------------------------------------------------------------------
            If aMDT.valor(ii, jj) <= nCota _
                And aORI.valor(ii, jj) <> aOrienta(0) _
                And aORI.valor(ii, jj) <> aOrienta(1) _
                And aORI.valor(ii, jj) <> aOrienta(2) Then

                miPunto.nIi = ii
                miPunto.nJj = jj

                miCerrada.Add(miPunto)

            End If


            If nOrienta Mod 2 <> 0 Then Exit Do

            Select Case nOrienta
                Case 2, 4
                    jj += 1
                Case 6, 8
                    jj -= 1
            End Select

            nOrienta = 9

        Loop

    End Sub

    ''' <summary>
    ''' Resets aBOOL to False and builds the flooded area at level nCota from the seed cell plus the
    ''' candidates in miCerrada, each cell once, returning the list with the seed first. It widens
    ''' the row/column bounds by reference and sums the per-cell depths nCota minus elevation, with
    ''' no cell-area factor. At level 500, a seed at 495 with cells at 498 and 497 gives 5 + 2 + 3 =
    ''' 10.
    ''' </summary>
    Private Function calculaPresaAux2(nIi As Integer,
                                      nJj As Integer,
                                      nCota As Single,
                                      miCerrada As ArrayList,
                                      ByRef nIiMin As Integer,
                                      ByRef nJjMin As Integer,
                                      ByRef nIiMax As Integer,
                                      ByRef nJjMax As Integer,
                                      ByRef nVolumen As Single) As ArrayList

        Dim ii, jj As Integer


        Dim miPunto As New funMDT.vPuntoInt
        Dim miPuntos As New ArrayList

        ' Clearing the mask lets it deduplicate candidates; it also wipes any marks left in aBOOL
        ' by earlier work.
        aBOOL.iniMatriz(False)

        nIiMax = nIi
        nIiMin = nIi
        nJjMax = nJj
        nJjMin = nJj


        ' The seed is marked first so a candidate equal to it is not counted twice.
        aBOOL.valor(nIi, nJj) = True

        nVolumen = nCota - aMDT.valor(nIi, nJj)

        miPunto.nIi = nIi
        miPunto.nJj = nJj

        miPuntos.Add(miPunto)


        For Each miPunto In miCerrada

            ii = miPunto.nIi
            jj = miPunto.nJj

            If Not aBOOL.valor(ii, jj) Then

                nIiMax = Math.Max(ii, nIiMax)
                nIiMin = Math.Min(ii, nIiMin)
                nJjMax = Math.Max(jj, nJjMax)
                nJjMin = Math.Min(jj, nJjMin)

                aBOOL.valor(ii, jj) = True

                nVolumen += (nCota - aMDT.valor(ii, jj))

                miPuntos.Add(miPunto)

            End If

        Next

        calculaPresaAux2 = miPuntos

    End Function

    ''' <summary>
    ''' Resets both arrays to one element and lets calcuCuencaAportaAux fill them for the polygon;
    ''' the caller receives the arrays as filled.
    ''' </summary>
    Function calcuCuencaAporta(codiCuen As String,
                               miPoly As clsShapePoligono,
                               ByRef aPrec() As Double,
                               ByRef aApor() As Double) As Boolean

        ReDim aPrec(0)
        ReDim aApor(0)

        calcuCuencaAporta = calcuCuencaAportaAux(codiCuen, miPoly, aPrec, aApor)

    End Function

    ''' <summary>
    ''' Sets the dam's annual precipitation, annual contribution and runoff percentage from the
    ''' series of its catchment polygon. The fields are written whatever calcuCuencaAportaAux
    ''' returns, and its result is passed on.
    ''' </summary>
    Function calcuCuencaAporta(codiCuen As String,
                               ByRef miPresa As vPresa) As Boolean
        Dim aPrec(), aApor() As Double
        Dim bRes As Boolean

        Dim miCuenca As clsShapePoligono

        miCuenca = miPresa.cuenca

        ReDim aPrec(0)
        ReDim aApor(0)

        bRes = calcuCuencaAportaAux(codiCuen, miCuenca, aPrec, aApor)

        Dim nI As Integer

        Dim nPrec, nApor As Double
        Dim nEscor As Single

        nPrec = 0
        nApor = 0

        For nI = 0 To aApor.Length - 1
            nPrec += aPrec(nI)
            nApor += aApor(nI)
        Next

        ' Each summed value is scaled by the cell area over 1000; with nPaso 25 the factor is 625
        ' / 1000 = 0.625.
        nApor = CSng(nApor * nPaso ^ 2 / 1000)

        nPrec = CSng(nPrec * nPaso ^ 2 / 1000)

        ' The sums cover every element, then are divided by Length - 1 and multiplied by 365. An
        ' aApor of length 366 summing 3650 becomes 2281.25 after scaling, and 2281.25 / 365 * 365
        ' stays 2281.25.
        nPrec = nPrec / (aPrec.Length - 1) * 365

        miPresa.nPrecipita = nPrec

        nApor = nApor / (aApor.Length - 1) * 365

        miPresa.nAporta = nApor

        ' Runoff coefficient as a percentage rounded to two decimals: 2281.25 against 9125 gives
        ' 25.
        nEscor = Math.Round(nApor / nPrec * 100, 2)

        miPresa.nCoefEscor = nEscor

        calcuCuencaAporta = bRes

    End Function

    ''' <summary>
    ''' Builds the polygon from the packed coordinate string with sacaPoligono, offset by xMin and
    ''' yMin. Only the success flag is returned; the filled series stay local.
    ''' </summary>
    Function calcuCuencaAporta(codiCuen As String,
                               xMin As Single,
                               yMin As Single,
                               xMax As Single,
                               yMax As Single,
                               sRistraXY As String) As Boolean
        Dim aPrec(), aApor() As Double


        Dim miPoligono As clsShapePoligono = sacaPoligono(sRistraXY, xMin, yMin, "|", "E", False)

        ReDim aPrec(0)
        ReDim aApor(0)

        calcuCuencaAporta = calcuCuencaAportaAux(codiCuen, miPoligono, aPrec, aApor)

    End Function


End Module
