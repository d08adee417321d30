' Loads one pumping test, identified by nIde, from a family of tables that share that key. The
' main IPA_AF row comes first, then single-row settings, aquifer strata, pumping steps,
' observation points, their measurements, interpretations and flow-drawdown pairs. Every step
' writes into the same oEnsayo through the With block, and the order matters. The recharge flag is
' read before the steps that use it, points exist before measurements and interpretations are
' attached to them, and the step ends add up to the test duration. Table reads go through
' SacaTabla and null-tolerant column reads through chequeaValorNulo.
Imports funHidro
Imports funHidro.funDeclara
Imports funGene
Imports funGene.funGenGeo
Imports funGene.funADO
Imports funGene.funString
Imports funGene.funNumero
Imports funGene.funDeclara

Partial Public Module funPibe
    ''' <summary>
    ''' Builds a pumping test from the rows keyed by nIde. The function returns Nothing when IPA_AF
    ''' has no row or when any table read returns Nothing. An empty child table is accepted and
    ''' leaves that part at its defaults. An exception in any step also gives Nothing, so a partly
    ''' filled test is never returned as loaded.
    ''' </summary>
    Private Function sacaVar_3_2(ByVal esaConexion As clsConexBD, ByVal nVer As Integer, ByVal nIde As Integer) As clsEnsayoBombeo
        ' The test is built against the same connection used for every query, and it is returned
        ' only if the whole sequence finishes.
        Dim oEnsayo As New clsEnsayoBombeo(esaConexion)
        Dim oPunto As clsPuntoObserva
        Dim mDataTable As DataTable
        Dim mDataRow As DataRow, mesDataRow() As DataRow

        ' nDesdeCol1 carries the end time of the last pumping step read, so each new step starts
        ' where the previous one ended.
        Dim nord As Integer, i As Integer, nDesdeCol1 As Single, sVista As String
        Dim oArchivo As clsArchivo
        Dim sSql As String

        Try
            sSql = "SELECT * FROM [IPA_AF] "
            ' nIde is an Integer, so ToString here and Str below give only digits; Str adds a
            ' leading space for positive values, which the SQL ignores.
            sSql = sSql & " WHERE [ID] = " & nIde.ToString
            mDataTable = SacaTabla(esaConexion.Conexion, sSql)
            With oEnsayo
                If Not (mDataTable Is Nothing) Then
                    If mDataTable.Rows.Count > 0 Then
                        mDataRow = mDataTable.Rows(0)
                        ' These identity and date columns are assigned straight from the row,
                        ' without the null helpers; if one cannot be converted, the outer Catch
                        ' makes the function return Nothing.
                        .IDE = mDataRow.Item("ID")
                        .Nombre = chequeaValorNulo(mDataTable, mDataRow, "NOMBRE")
                        .PozoBombeo.Hoja = mDataRow.Item("C_HOJA")
                        .PozoBombeo.Octante = mDataRow.Item("C_OCT")
                        .PozoBombeo.Punto = mDataRow.Item("C_TOMA")
                        .FechaInicio = mDataRow.Item("F_INICIO")
                        .sPaga = chequeaValorNulo(mDataTable, mDataRow, "PAGA")
                        .sRealiza = chequeaValorNulo(mDataTable, mDataRow, "REALIZA")
                        .sControla = chequeaValorNulo(mDataTable, mDataRow, "CONTROLA")
                        ' compruebaNulo receives the OleDb type so that a null value gets a value
                        ' of that type.
                        .nGrupo = compruebaNulo(mDataRow.Item("P_KWA"), OleDb.OleDbType.Integer)
                        .sGrupo = chequeaValorNulo(mDataTable, mDataRow, "M_KWA")
                        .nBomba = compruebaNulo(mDataRow.Item("P_CV"), OleDb.OleDbType.Integer)
                        .sBomba = chequeaValorNulo(mDataTable, mDataRow, "M_CV")
                        .nAspira = compruebaNulo(mDataRow.Item("PROF_A"), OleDb.OleDbType.Single)
                        .nDiam = compruebaNulo(mDataRow.Item("DIAME"), OleDb.OleDbType.Integer)
                        .sObserva = chequeaValorNulo(mDataTable, mDataRow, "OBSERVACION")
                        .sProye = chequeaValorNulo(mDataTable, mDataRow, "PROYECTO")
                        ' Loading the saved view is optional, so this inner Try swallows its own
                        ' failures and the rest of the test still loads.
                        Try
                            sVista = chequeaValorNulo(mDataTable, mDataRow, "VISTA")
                            ' The view file is looked up only on non-SQL connections, with its
                            ' stored name taken relative to the folder of the MDB file, and it is
                            ' read only when buscaDir returns a non-empty result.
                            If Not esaConexion.SoySQL And Not sVista = "" Then
                                sVista = esaConexion.FicheroMDB.PathBarra & sVista
                                If Not buscaDir(sVista, FileAttribute.Normal) = "" Then
                                    oArchivo = New clsArchivo(sVista, "", "", "")
                                    .deserializaVista(oArchivo)
                                End If
                            End If
                        Catch ex As Exception
                        End Try
                    Else
                        ' Exit Function inside the Try leaves the return value unassigned, so the
                        ' caller gets Nothing when the main row is missing; every later Exit
                        ' Function behaves the same way.
                        Exit Function
                    End If
                    mDataTable = Nothing

                    ' Inventory data for the pumping well overrides the name, province,
                    ' municipality and UTM coordinates when the sheet/octant/point triple is
                    ' found; otherwise the values read so far stay.
                    Dim oTomaPozo As funHidro.clsPuntoDalronia = funHidro.funInventario.buscaToma(esaConexion, .PozoBombeo)
                    If Not (oTomaPozo Is Nothing) Then
                        .PozoBombeo.Nombre = oTomaPozo.Nombre
                        .PozoBombeo.Provincia = oTomaPozo.Provincia
                        .PozoBombeo.Municipio = oTomaPozo.Municipio
                        .PozoBombeo.X_UTM = oTomaPozo.X_UTM
                        .PozoBombeo.Y_UTM = oTomaPozo.Y_UTM
                    End If

                    sSql = "SELECT * FROM [IPA_AFC] "
                    sSql = sSql & " WHERE [ID_AF] = " & Str(nIde)
                    sSql = sSql & " ;"
                    ' Only the first IPA_AFC row is used; if there is no row, the three
                    ' coefficients keep their defaults.
                    mDataTable = SacaTabla(esaConexion.Conexion, sSql)
                    If Not (mDataTable Is Nothing) Then
                        If mDataTable.Rows.Count > 0 Then
                            mDataRow = mDataTable.Rows(0)
                            .nAACc = funADO.chequeaValorNulo(mDataTable, mDataRow, "AA")
                            .nBBCc = funADO.chequeaValorNulo(mDataTable, mDataRow, "BB")
                            .nNNCc = funADO.chequeaValorNulo(mDataTable, mDataRow, "NN")
                        End If
                    Else
                        Exit Function
                    End If

                    mDataTable = Nothing

                    'estratos
                    sSql = "SELECT * FROM [IPA_AFE] "
                    sSql = sSql & " WHERE [ID_AF] = " & Str(nIde)
                    sSql = sSql & " ORDER BY [ORDEN];"
                    mDataTable = SacaTabla(esaConexion.Conexion, sSql)
                    If Not (mDataTable Is Nothing) Then
                        ' The strata list is cleared before it is filled, so a reused test object
                        ' does not keep old layers.
                        .misEstratos.Clear()
                        If mDataTable.Rows.Count > 0 Then
                            For Each mDataRow In mDataTable.Rows
                                Dim oEstrato As New clsAcuiEstra
                                ' Each stratum has its own Try, so a row whose TT, SS or PP cannot
                                ' be converted (for example a null) is dropped and the others are
                                ' still added.
                                Try
                                    oEstrato.Transmisividad = mDataRow("TT")
                                    oEstrato.CoefAlmacena = mDataRow("SS")
                                    oEstrato.ProfMuro = mDataRow("PP")
                                    .misEstratos.Add(oEstrato)
                                Catch ex As Exception
                                End Try
                                oEstrato = Nothing
                            Next
                        End If
                    Else
                        Exit Function
                    End If

                    mDataTable = Nothing
                    'bombeo 1º
                    sSql = "SELECT * FROM [IPA_AFB1] "
                    sSql = sSql & " WHERE [ID_AF] = " & Str(nIde)
                    sSql = sSql & " ;"
                    mDataTable = SacaTabla(esaConexion.Conexion, sSql)
                    If Not (mDataTable Is Nothing) Then
                        If mDataTable.Rows.Count > 0 Then
                            mDataRow = mDataTable.Rows(0)
                            ' bPozoRecarga must be read here, before the IPA_AFB2 block, because
                            ' that block uses it to set the sign of each step's flow.
                            .bPozoRecarga = funADO.chequeaValorNulo(mDataTable, mDataRow, "RECARGA")
                            .bCICLO = funADO.chequeaValorNulo(mDataTable, mDataRow, "CICLO")
                            .numAgnus = funADO.chequeaValorNulo(mDataTable, mDataRow, "ENANO")
                            .caudalCiclico = funADO.chequeaValorNulo(mDataTable, mDataRow, "Q_LS")
                            ' aHoraMes is filled at indices 1 to 12, one per month column from
                            ' H_ENE to H_DIC; index 0 is not written.
                            .aHoraMes(1) = funADO.chequeaValorNulo(mDataTable, mDataRow, "H_ENE")
                            .aHoraMes(2) = funADO.chequeaValorNulo(mDataTable, mDataRow, "H_FEB")
                            .aHoraMes(3) = funADO.chequeaValorNulo(mDataTable, mDataRow, "H_MAR")
                            .aHoraMes(4) = funADO.chequeaValorNulo(mDataTable, mDataRow, "H_ABR")
                            .aHoraMes(5) = funADO.chequeaValorNulo(mDataTable, mDataRow, "H_MAY")
                            .aHoraMes(6) = funADO.chequeaValorNulo(mDataTable, mDataRow, "H_JUN")
                            .aHoraMes(7) = funADO.chequeaValorNulo(mDataTable, mDataRow, "H_JUL")
                            .aHoraMes(8) = funADO.chequeaValorNulo(mDataTable, mDataRow, "H_AGO")
                            .aHoraMes(9) = funADO.chequeaValorNulo(mDataTable, mDataRow, "H_SEP")
                            .aHoraMes(10) = funADO.chequeaValorNulo(mDataTable, mDataRow, "H_OCT")
                            .aHoraMes(11) = funADO.chequeaValorNulo(mDataTable, mDataRow, "H_NOV")
                            .aHoraMes(12) = funADO.chequeaValorNulo(mDataTable, mDataRow, "H_DIC")
                        End If
                    Else
                        Exit Function
                    End If

                    mDataTable = Nothing
                    'bombeo 2º
                    sSql = "SELECT * FROM [IPA_AFB2] "
                    sSql = sSql & " WHERE [ID_AF] = " & Str(nIde)
                    sSql = sSql & " ORDER BY [ESCALON];"
                    mDataTable = SacaTabla(esaConexion.Conexion, sSql)
                    If Not (mDataTable Is Nothing) Then
                        .aBombeo.Clear()
                        ' Steps are stored as consecutive ranges. Example: HASTA 60 and 120 with
                        ' Q_LS 5 and 8 give [0,60] with flow 5 and [60,120] with flow 8, and
                        ' nDuracion becomes 120.
                        nDesdeCol1 = 0
                        If mDataTable.Rows.Count > 0 Then
                            For Each mDataRow In mDataTable.Rows
                                Dim vv As New funGene.funDeclara.vDatos()
                                Try
                                    vv.nDesde = nDesdeCol1
                                    vv.nHasta = CSng(mDataRow("HASTA"))
                                    vv.nDatoS = CSng(mDataRow("Q_LS"))
                                    vv.bUtil = True
                                    'si es recarga el Q debe ser positivo y con un - 
                                    If .bPozoRecarga = True Then
                                        ' For a recharge well the same example stores -5 and -8,
                                        ' so recharge shows up as negative flow.
                                        vv.nDatoS = -vv.nDatoS
                                    End If
                                    .aBombeo.Add(vv)
                                    ' The start point moves forward only after a row is added, so
                                    ' if a row fails its time span is folded into the next step's
                                    ' range.
                                    nDesdeCol1 = vv.nHasta
                                Catch ex As Exception
                                End Try
                                vv = New funGene.funDeclara.vDatos()
                            Next
                        End If
                        ' Once the signs are applied the recharge flag is cleared. nDuracion is
                        ' the end of the last step that was read, or 0 when there are none.
                        .bPozoRecarga = False
                        .nDuracion = nDesdeCol1
                    Else
                        Exit Function
                    End If

                    mDataTable = Nothing
                    'puntos de observacion
                    sSql = "SELECT * FROM [IPA_AFP] "
                    sSql = sSql & " WHERE [ID_AF] = " & Str(nIde)
                    sSql = sSql & " ORDER BY [ID_AFP];"
                    mDataTable = SacaTabla(esaConexion.Conexion, sSql)
                    If Not (mDataTable Is Nothing) Then
                        If mDataTable.Rows.Count > 0 Then
                            ' nPieza counts the non-spring rows seen so far. Rows come sorted by
                            ' ID_AFP, so the first non-spring row is taken as the pumping well.
                            Dim bManantial As Boolean, nPieza As Integer = 0
                            For Each mDataRow In mDataTable.Rows
                                bManantial = funADO.chequeaValorNulo(mDataTable, mDataRow, "MANAN")
                                ' Example: rows well, piezometer, spring, piezometer. The well row
                                ' updates PozoBombeo, and the piezometers get nPieza 1 and 2. The
                                ' spring becomes elManantial and does not advance nPieza.
                                If nPieza = 0 And Not bManantial Then '% ES pozo de bombeo
                                    ' The pumping well reuses the existing PozoBombeo object
                                    ' instead of a new point, and its pumping start is fixed at 0.
                                    oPunto = .PozoBombeo
                                    oPunto.InicioBombeo = 0
                                Else
                                    ' Spring rows always come here, even when they appear first,
                                    ' because the well branch requires a non-spring row.
                                    oPunto = New clsPuntoObserva(oEnsayo)
                                    oPunto.Hoja = funADO.chequeaValorNulo(mDataTable, mDataRow, "C_HOJA_M")
                                    oPunto.Octante = funADO.chequeaValorNulo(mDataTable, mDataRow, "C_OCT_M")
                                    oPunto.Punto = funADO.chequeaValorNulo(mDataTable, mDataRow, "C_TOMA_M")

                                    '% es un punto de inventario?
                                    Dim oToma As funHidro.clsPuntoDalronia = funHidro.funInventario.buscaToma(esaConexion, oPunto)
                                    If Not (oToma Is Nothing) Then
                                        oPunto.Nombre = oToma.Nombre
                                        oPunto.Provincia = oToma.Provincia
                                        oPunto.Municipio = oToma.Municipio
                                        oPunto.X_UTM = oToma.X_UTM
                                        oPunto.Y_UTM = oToma.Y_UTM
                                    Else
                                        ' When the point is not in the inventory, the default name
                                        ' uses nPieza, which is its position among the non-spring
                                        ' rows.
                                        oPunto.Nombre = APLI_PIBE_ITEM_PIEZOMETRO & " " & nPieza.ToString
                                    End If
                                    oPunto.InicioBombeo = funADO.chequeaValorNulo(mDataTable, mDataRow, "INI")
                                End If
                                ' The row's XXX and YYY overwrite any UTM coordinates copied from
                                ' the inventory above, for the pumping well too.
                                oPunto.X_UTM = funADO.chequeaValorNulo(mDataTable, mDataRow, "XXX")
                                oPunto.Y_UTM = funADO.chequeaValorNulo(mDataTable, mDataRow, "YYY")
                                oPunto.Caudal = funADO.chequeaValorNulo(mDataTable, mDataRow, "QQQ")
                                oPunto.Descenso = funADO.chequeaValorNulo(mDataTable, mDataRow, "DDD")
                                bManantial = funADO.chequeaValorNulo(mDataTable, mDataRow, "MANAN")
                                If bManantial Then
                                    oPunto.Tipo = funHidro.funDeclara.tipo_captacion.manantial
                                Else
                                    oPunto.Tipo = funHidro.funDeclara.tipo_captacion.Sondeo
                                End If
                                ' Only piezometers go through AddPunto; the pumping well stays as
                                ' PozoBombeo and a spring is kept apart.
                                If (nPieza > 0) And (Not bManantial) Then
                                    .AddPunto(oPunto)
                                    oPunto = Nothing
                                End If
                                If bManantial Then
                                    ' If several rows are springs, each one replaces the previous
                                    ' one, so the last spring row wins.
                                    .elManantial = oPunto
                                Else
                                    nPieza += 1
                                End If

                            Next
                        End If
                    Else
                        Exit Function
                    End If

                    'puntos de medida
                    sSql = "SELECT * FROM [IPA_AFM] "
                    sSql = sSql & " WHERE [ID_AF] = " & Str(nIde)
                    sSql = sSql & " ORDER BY [ID_AFP],[TR_MIN];"
                    mDataTable = SacaTabla(esaConexion.Conexion, sSql)
                    If Not (mDataTable Is Nothing) Then
                        ' Measurements from one shared table, ordered by point and then by time,
                        ' are handed to sacaMedidasPunto once for each point in misPuntos.
                        For Each oPunto In .misPuntos
                            sacaMedidasPunto(mDataTable, oPunto)
                        Next

                        If Not (.elManantial Is Nothing) Then
                            ' The spring gets an IDE one past the count of LosPuntos before its
                            ' measurements are read, so it does not reuse a listed point's IDE.
                            .elManantial.IDE = .LosPuntos.Count + 1
                            sacaMedidasPunto(mDataTable, .elManantial)
                        End If
                    Else
                        Exit Function
                    End If

                    'interpretaciones
                    sSql = "SELECT * FROM [IPA_AFO] "
                    sSql = sSql & " WHERE [ID_AF]  = " & Str(nIde)
                    sSql = sSql & " ORDER BY [ID_AFP],[ORDEN];"
                    mDataTable = SacaTabla(esaConexion.Conexion, sSql)
                    If Not (mDataTable Is Nothing) Then
                        ' Old interpretations are cleared first. If the table exists but has no
                        ' rows, one default interpretation is added, so the test still has one.
                        .ClearInterpretaciones()
                        If mDataTable.Rows.Count > 0 Then
                            For Each mDataRow In mDataTable.Rows
                                Dim esInterpre As New clsInterpreta(oEnsayo)

                                Dim nPunto As Integer = chequeaValorNulo(mDataTable, mDataRow, "ID_AFP")
                                ' The constructor may already have assigned a point, so it is
                                ' cleared to make the match below decide.
                                esInterpre.PuntoObserva = Nothing 'machacar el punto asignado
                                For Each oPunto In .LosPuntos
                                    If nPunto = oPunto.IDE Then
                                        esInterpre.PuntoObserva = oPunto
                                        Exit For
                                    End If
                                Next
                                ' If no point has the stored ID_AFP, the first point in LosPuntos
                                ' is used; with no points at all, PuntoObserva stays Nothing.
                                If esInterpre.PuntoObserva Is Nothing And .LosPuntos.Count > 0 Then
                                    esInterpre.PuntoObserva = .LosPuntos(0)
                                End If

                                esInterpre.ORDEN = chequeaValorNulo(mDataTable, mDataRow, "ORDEN")
                                esInterpre.nTT = chequeaValorNulo(mDataTable, mDataRow, "TT")
                                esInterpre.nSS = chequeaValorNulo(mDataTable, mDataRow, "SS")
                                esInterpre.nRp = chequeaValorNulo(mDataTable, mDataRow, "Rp")
                                esInterpre.nPc = chequeaValorNulo(mDataTable, mDataRow, "Pc")
                                esInterpre.nBB = chequeaValorNulo(mDataTable, mDataRow, "BB")
                                esInterpre.nNN = chequeaValorNulo(mDataTable, mDataRow, "NN")
                                esInterpre.nH0 = chequeaValorNulo(mDataTable, mDataRow, "H0")
                                esInterpre.nBH = chequeaValorNulo(mDataTable, mDataRow, "BH")
                                esInterpre.nZP = chequeaValorNulo(mDataTable, mDataRow, "ZP")
                                esInterpre.nLP = chequeaValorNulo(mDataTable, mDataRow, "LP")
                                esInterpre.nZ = chequeaValorNulo(mDataTable, mDataRow, "Z")
                                esInterpre.nDFLU = chequeaValorNulo(mDataTable, mDataRow, "DFLU")
                                esInterpre.nPEND = chequeaValorNulo(mDataTable, mDataRow, "PEND")
                                esInterpre.nINSIG = chequeaValorNulo(mDataTable, mDataRow, "INSIG")
                                esInterpre.nBETA = chequeaValorNulo(mDataTable, mDataRow, "BETA")
                                esInterpre.nVCAP = chequeaValorNulo(mDataTable, mDataRow, "VCAP")
                                esInterpre.nREF = chequeaValorNulo(mDataTable, mDataRow, "REF")
                                esInterpre.nRINF = chequeaValorNulo(mDataTable, mDataRow, "RINF")
                                esInterpre.nR2 = chequeaValorNulo(mDataTable, mDataRow, "R2")
                                esInterpre.nT2 = chequeaValorNulo(mDataTable, mDataRow, "T2")

                                esInterpre.bSITBAR1 = chequeaValorNulo(mDataTable, mDataRow, "SITBAR1")
                                esInterpre.bSITBAR2 = chequeaValorNulo(mDataTable, mDataRow, "SITBAR2")
                                esInterpre.bSITBAR3 = chequeaValorNulo(mDataTable, mDataRow, "SITBAR3")
                                esInterpre.bSITBAR4 = chequeaValorNulo(mDataTable, mDataRow, "SITBAR4")

                                esInterpre.XX11 = chequeaValorNulo(mDataTable, mDataRow, "XX11")
                                esInterpre.YY11 = chequeaValorNulo(mDataTable, mDataRow, "YY11")
                                esInterpre.XX21 = chequeaValorNulo(mDataTable, mDataRow, "XX21")
                                esInterpre.YY21 = chequeaValorNulo(mDataTable, mDataRow, "YY21")
                                esInterpre.XX12 = chequeaValorNulo(mDataTable, mDataRow, "XX12")
                                esInterpre.YY12 = chequeaValorNulo(mDataTable, mDataRow, "YY12")
                                esInterpre.XX22 = chequeaValorNulo(mDataTable, mDataRow, "XX22")
                                esInterpre.YY22 = chequeaValorNulo(mDataTable, mDataRow, "YY22")
                                esInterpre.XX31 = chequeaValorNulo(mDataTable, mDataRow, "XX31")
                                esInterpre.YY31 = chequeaValorNulo(mDataTable, mDataRow, "YY31")
                                esInterpre.bPECA = chequeaValorNulo(mDataTable, mDataRow, "PECA")
                                esInterpre.bDUPUIT = chequeaValorNulo(mDataTable, mDataRow, "DUPUIT")
                                esInterpre.bALMA = chequeaValorNulo(mDataTable, mDataRow, "ALMA")
                                esInterpre.MODO = chequeaValorNulo(mDataTable, mDataRow, "MODO")
                                esInterpre.bQct = chequeaValorNulo(mDataTable, mDataRow, "Qct")
                                esInterpre.nBARRA = chequeaValorNulo(mDataTable, mDataRow, "BARRA")
                                esInterpre.bCAMPO = chequeaValorNulo(mDataTable, mDataRow, "CAMPO")
                                esInterpre.bESTRA = chequeaValorNulo(mDataTable, mDataRow, "ESTRA")
                                esInterpre.bAFECC = chequeaValorNulo(mDataTable, mDataRow, "AFECC")
                                esInterpre.bParcial = chequeaValorNulo(mDataTable, mDataRow, "PARCIAL")
                                esInterpre.bInclina = chequeaValorNulo(mDataTable, mDataRow, "INCLINA")

                                esInterpre.sObserva = chequeaValorNulo(mDataTable, mDataRow, "OBSERVACION")

                                ' bOptiIni is set to True for every loaded interpretation,
                                ' whatever was stored.
                                esInterpre.bOptiIni = True
                                If esInterpre.bAFECC Then
                                    ' nDIF is computed from the stored bAFECC before the rules
                                    ' below run, so it can be set even when those rules later
                                    ' clear bAFECC.
                                    esInterpre.nDIF = esInterpre.nTT / esInterpre.nSS
                                End If

                                ' The flag rules below settle clashes between options. A Thiem
                                ' interpretation ends up with all five options off.
                                If esInterpre.MODO = metodo_interpreta.Thiem Then
                                    esInterpre.bParcial = False
                                    esInterpre.bInclina = False
                                    esInterpre.bCAMPO = False
                                    esInterpre.bESTRA = False
                                    esInterpre.bAFECC = False
                                End If
                                ' A partial-penetration option turns off inclination, field and
                                ' strata, but the bAFECC check further down can turn partial off
                                ' again.
                                If esInterpre.bParcial Then
                                    esInterpre.bInclina = False
                                    esInterpre.bCAMPO = False
                                    esInterpre.bESTRA = False
                                End If
                                ' Field beats strata and AFECC, and strata beats AFECC. Example:
                                ' bParcial, bCAMPO and bAFECC all set; the partial rule clears
                                ' bCAMPO, so bAFECC survives and then clears bParcial, leaving
                                ' only bAFECC.
                                If esInterpre.bCAMPO Then
                                    esInterpre.bESTRA = False
                                    esInterpre.bAFECC = False
                                ElseIf esInterpre.bESTRA Then
                                    esInterpre.bAFECC = False
                                End If
                                If esInterpre.bAFECC Then
                                    esInterpre.bParcial = False
                                    esInterpre.bInclina = False
                                End If
                                .AddInterpretacion(esInterpre)
                                esInterpre = Nothing

                            Next
                        Else
                            ' This default interpretation is built with no fields read from the
                            ' database.
                            .AddInterpretacion(New clsInterpreta(oEnsayo))
                        End If
                    Else
                        Exit Function
                    End If

                    'caudalx_descensos
                    sSql = "SELECT * FROM [IPA_AFQ] "
                    sSql = sSql & " WHERE [ID_AF] = " & Str(nIde)
                    sSql = sSql & " ORDER BY [ORDEN];"
                    mDataTable = SacaTabla(esaConexion.Conexion, sSql)
                    If Not (mDataTable Is Nothing) Then
                        For Each oPunto In .misPuntos
                            oPunto.aCauDes.Clear()
                            nord = 0
                            ' For each point, its flow-drawdown rows are picked from the one table
                            ' by ID_AFP and sorted by ORDEN. Only points in misPuntos are
                            ' processed, and each list is cleared first.
                            mesDataRow = mDataTable.Select("[ID_AFP] = " & oPunto.IDE, "ORDEN")
                            If mesDataRow.Count > 0 Then
                                For i = 0 To mesDataRow.Length - 1
                                    mDataRow = mesDataRow(i)
                                    Dim vv As New funGene.funDeclara.vDatos()
                                    Try
                                        ' The pair reuses the range fields: flow goes in nDesde
                                        ' and drawdown in nHasta. A row that fails conversion is
                                        ' skipped.
                                        vv.nDesde = mDataRow("CAUDAL")
                                        vv.nHasta = CSng(mDataRow("DEPRESION"))
                                        vv.bUtil = True
                                        oPunto.aCauDes.Add(vv)
                                    Catch ex As Exception
                                    End Try
                                    vv = New funGene.funDeclara.vDatos()
                                Next
                            End If
                        Next
                    Else
                        Exit Function
                    End If

                    mDataTable = Nothing

                Else
                    ' A Nothing result for the IPA_AF table also ends the load with Nothing.
                    Exit Function
                End If
            End With
        Catch ex As Exception
            ' Any exception not caught by an inner handler throws away the partly built test.
            Return Nothing
        End Try

        ' Reaching this line means every table read returned a table and the main row existed.
        Return oEnsayo

    End Function

End Module
