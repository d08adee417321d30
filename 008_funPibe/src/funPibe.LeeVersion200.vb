' Reads one pumping test, keyed by nIde, from a set of related tables and builds a clsEnsayoBombeo
' from them. If any query yields no table, or any step throws, the result is Nothing. The tables
' are read in a fixed order because each stage depends on the one before. The header row and the
' inventory lookup fill the pumping well. The interpretation row chooses the observed point. The
' point rows then build the observation points and the extra pumping wells, and only after that
' can the measurement rows be attached to the chosen point. Later tables add coefficients,
' flow–drawdown pairs and strata, then the points are renumbered, the cyclic flow is taken from
' the first pumping step and each interpretation with measurements loads its series.
Imports funGene
Imports funHidro
Imports funGene.funMates
Imports funGene.funConvier
Imports funGene.funDeclara
Imports funGene.funCadena
Imports funGene.funADO
Imports funGene.clsGeoPunto

Partial Public Module funPibe
    ''' <summary>
    ''' nIde keys every query, while nIdp is only stored as the IDE of the interpretation built from
    ''' IPA_AFO.
    ''' </summary>
    Private Function sacaVar_2(esaConexion As clsConexBD, nIde As Integer, nIdp As Integer) As clsEnsayoBombeo
        Dim lEnsayo As New clsEnsayoBombeo(esaConexion)
        Dim sSql As String
        Dim MiReg As DataRow
        Dim nSeq As Integer = 0
        ' Holds the pumping steps found in the Q_LS column, indices 0 to 100. A 102nd rate change
        ' would index past the end, and the outer Catch would turn that into a Nothing result.
        Dim aBomDes(100) As vDatos
        Dim stVarTemp As vDatos = Nothing
        Dim MiPuntoDalronia As clsPuntoDalronia
        Dim UnPunto As clsPuntoObserva
        Dim MiDato As funDeclara.oMedida
        Dim tmpTabla As DataTable
        Dim Reg() As DataRow
        Dim i As Integer
        Dim t1, d1, tMinAnt As Single, dMinAnt As Single
        Dim j, nPunto As Integer
        Dim UnaInterp As clsInterpreta
        Dim UnEstrato As clsAcuiEstra
        Try
            sSql = "SELECT * FROM [IPA_AF] "
            sSql += " WHERE [ID] = " + nIde.ToString
            tmpTabla = sacaTabla(esaConexion.Conexion, sSql)
            ' A test with no header row is treated as absent and returns Nothing at once.
            If tmpTabla IsNot Nothing AndAlso tmpTabla.Rows.Count > 0 Then
                MiReg = tmpTabla.Rows(0)
                lEnsayo.IDE = MiReg("ID")
                lEnsayo.Nombre = chequeaValorNulo(tmpTabla, MiReg, "NOMBRE")
                lEnsayo.PozoBombeo.Hoja = MiReg("C_HOJA")
                lEnsayo.PozoBombeo.Octante = MiReg("C_OCT")
                lEnsayo.PozoBombeo.Punto = MiReg("C_TOMA")
                ' A missing start date is replaced by the current date and time.
                lEnsayo.FechaInicio = If(IsDBNull(MiReg("F_INICIO")), Now, MiReg("F_INICIO"))
                lEnsayo.sPaga = chequeaValorNulo(tmpTabla, MiReg, "PAGA")
                lEnsayo.sRealiza = chequeaValorNulo(tmpTabla, MiReg, "REALIZA")
                lEnsayo.sControla = chequeaValorNulo(tmpTabla, MiReg, "CONTROLA")
                lEnsayo.nGrupo = compruebaNulo(MiReg("P_KWA"), Data.OleDb.OleDbType.Integer)
                lEnsayo.sGrupo = chequeaValorNulo(tmpTabla, MiReg, "M_KWA")
                lEnsayo.nBomba = compruebaNulo(MiReg("P_CV"), Data.OleDb.OleDbType.Integer)
                lEnsayo.sBomba = chequeaValorNulo(tmpTabla, MiReg, "M_CV")
                lEnsayo.nAspira = compruebaNulo(MiReg("PROF_A"), Data.OleDb.OleDbType.Single)
                lEnsayo.nDiam = compruebaNulo(MiReg("DIAME"), Data.OleDb.OleDbType.Integer)
                lEnsayo.sObserva = chequeaValorNulo(tmpTabla, MiReg, "OBSERVACION")
                lEnsayo.sProye = chequeaValorNulo(tmpTabla, MiReg, "PROYECTO")
            Else
                Return Nothing
            End If
            tmpTabla = Nothing
            ' Looks up the inventory record for the sheet, octant and point just read. When none
            ' is found, the well keeps no name or location until the 9-coded rows below give it
            ' coordinates.
            MiPuntoDalronia = funInventario.buscaToma(esaConexion, lEnsayo.PozoBombeo)
            If MiPuntoDalronia IsNot Nothing Then
                lEnsayo.PozoBombeo.Nombre = MiPuntoDalronia.Nombre
                lEnsayo.PozoBombeo.Provincia = MiPuntoDalronia.Provincia
                lEnsayo.PozoBombeo.Municipio = MiPuntoDalronia.Municipio
                lEnsayo.PozoBombeo.X_UTM = MiPuntoDalronia.X_UTM
                lEnsayo.PozoBombeo.Y_UTM = MiPuntoDalronia.Y_UTM
            End If
            sSql = "SELECT * FROM [IPA_AFO] "
            sSql += " WHERE [ID_AF]  = " + Str(nIde)
            sSql += " ORDER BY [ID_AF],[ID];"
            tmpTabla = sacaTabla(esaConexion.Conexion, sSql)
            If tmpTabla IsNot Nothing Then
                ' The default of 10 makes the pumping well itself the observed point when IPA_AFO
                ' has no rows.
                nPunto = 10
                If tmpTabla.Rows.Count > 0 Then
                    MiReg = tmpTabla.Rows(0)
                    ' Only the first IPA_AFO row is used. Existing interpretations are cleared
                    ' first, so this row replaces any interpretation the test held before.
                    lEnsayo.ClearInterpretaciones()
                    UnaInterp = New clsInterpreta(lEnsayo)
                    UnaInterp.IDE = nIdp
                    UnaInterp.ORDEN = chequeaValorNulo(tmpTabla, MiReg, "ORDEN")
                    UnaInterp.nTT = chequeaValorNulo(tmpTabla, MiReg, "TT")
                    UnaInterp.nSS = chequeaValorNulo(tmpTabla, MiReg, "SS")
                    UnaInterp.nRp = chequeaValorNulo(tmpTabla, MiReg, "R")
                    UnaInterp.nBB = chequeaValorNulo(tmpTabla, MiReg, "BB")
                    UnaInterp.nNN = chequeaValorNulo(tmpTabla, MiReg, "NN")
                    UnaInterp.nH0 = chequeaValorNulo(tmpTabla, MiReg, "H0")
                    UnaInterp.nBH = chequeaValorNulo(tmpTabla, MiReg, "RB")
                    UnaInterp.nINSIG = chequeaValorNulo(tmpTabla, MiReg, "INSIG")
                    UnaInterp.nBETA = chequeaValorNulo(tmpTabla, MiReg, "BETA")
                    UnaInterp.nVCAP = chequeaValorNulo(tmpTabla, MiReg, "VCAP")
                    ' REF is optional in this table, so nREF is set only when the column exists.
                    If existeCampo(tmpTabla.Columns, "REF") Then
                        UnaInterp.nREF = chequeaValorNulo(tmpTabla, MiReg, "REF")
                    End If
                    UnaInterp.nR2 = chequeaValorNulo(tmpTabla, MiReg, "R2")
                    UnaInterp.nT2 = chequeaValorNulo(tmpTabla, MiReg, "T2")
                    ' Banderas 
                    UnaInterp.bSITBAR1 = (chequeaValorNulo(tmpTabla, MiReg, "SITBAR1") = 1)
                    ' Each flag is True only when the stored value equals 1. Any other value gives
                    ' False.
                    UnaInterp.bSITBAR2 = (chequeaValorNulo(tmpTabla, MiReg, "SITBAR2") = 1)
                    UnaInterp.bSITBAR3 = (chequeaValorNulo(tmpTabla, MiReg, "SITBAR3") = 1)
                    UnaInterp.bSITBAR4 = (chequeaValorNulo(tmpTabla, MiReg, "SITBAR4") = 1)
                    ' Limites para Jacob 
                    UnaInterp.XX11 = chequeaValorNulo(tmpTabla, MiReg, "XX11")
                    UnaInterp.YY11 = chequeaValorNulo(tmpTabla, MiReg, "YY11")
                    UnaInterp.XX21 = chequeaValorNulo(tmpTabla, MiReg, "XX21")
                    UnaInterp.YY21 = chequeaValorNulo(tmpTabla, MiReg, "YY21")
                    UnaInterp.XX12 = chequeaValorNulo(tmpTabla, MiReg, "XX12")
                    UnaInterp.YY12 = chequeaValorNulo(tmpTabla, MiReg, "YY12")
                    UnaInterp.XX22 = chequeaValorNulo(tmpTabla, MiReg, "XX22")
                    UnaInterp.YY22 = chequeaValorNulo(tmpTabla, MiReg, "YY22")
                    UnaInterp.XX31 = chequeaValorNulo(tmpTabla, MiReg, "XX31")
                    UnaInterp.YY31 = chequeaValorNulo(tmpTabla, MiReg, "YY31")
                    ' a que tipo pertenece
                    UnaInterp.bPECA = (chequeaValorNulo(tmpTabla, MiReg, "PECA") = 1)
                    UnaInterp.bDUPUIT = (chequeaValorNulo(tmpTabla, MiReg, "DUPUIT") = 1)
                    UnaInterp.bALMA = (chequeaValorNulo(tmpTabla, MiReg, "ALMA") = 1)
                    UnaInterp.MODO = chequeaValorNulo(tmpTabla, MiReg, "MODO")
                    UnaInterp.nBARRA = chequeaValorNulo(tmpTabla, MiReg, "BARRA")
                    UnaInterp.bESTRA = (chequeaValorNulo(tmpTabla, MiReg, "ESTRA") = 1)
                    UnaInterp.bCAMPO = (chequeaValorNulo(tmpTabla, MiReg, "CAMPO") = 1)
                    ' bOptiIni is always set to True here, whatever the stored row contains.
                    UnaInterp.bOptiIni = True
                    lEnsayo.AddInterpretacion(UnaInterp)
                    UnaInterp = Nothing
                    ' POZO picks which point the interpretation observes. The Select Case below
                    ' maps it onto the nSeq index used in the 9-coded loop.
                    nPunto = chequeaValorNulo(tmpTabla, MiReg, "POZO")
                    lEnsayo.bCICLO = (chequeaValorNulo(tmpTabla, MiReg, "CICLO") = 1)
                    lEnsayo.numAgnus = chequeaValorNulo(tmpTabla, MiReg, "ENANO")
                    lEnsayo.bPozoRecarga = (chequeaValorNulo(tmpTabla, MiReg, "RECARGA") = 1)
                    ' Alimentación del pozo al rio 
                    lEnsayo.aHoraMes(1) = chequeaValorNulo(tmpTabla, MiReg, "H_ENE")
                    lEnsayo.aHoraMes(2) = chequeaValorNulo(tmpTabla, MiReg, "H_FEB")
                    lEnsayo.aHoraMes(3) = chequeaValorNulo(tmpTabla, MiReg, "H_MAR")
                    lEnsayo.aHoraMes(4) = chequeaValorNulo(tmpTabla, MiReg, "H_ABR")
                    lEnsayo.aHoraMes(5) = chequeaValorNulo(tmpTabla, MiReg, "H_MAY")
                    lEnsayo.aHoraMes(6) = chequeaValorNulo(tmpTabla, MiReg, "H_JUN")
                    lEnsayo.aHoraMes(7) = chequeaValorNulo(tmpTabla, MiReg, "H_JUL")
                    lEnsayo.aHoraMes(8) = chequeaValorNulo(tmpTabla, MiReg, "H_AGO")
                    lEnsayo.aHoraMes(9) = chequeaValorNulo(tmpTabla, MiReg, "H_SEP")
                    lEnsayo.aHoraMes(10) = chequeaValorNulo(tmpTabla, MiReg, "H_OCT")
                    lEnsayo.aHoraMes(11) = chequeaValorNulo(tmpTabla, MiReg, "H_NOV")
                    lEnsayo.aHoraMes(12) = chequeaValorNulo(tmpTabla, MiReg, "H_DIC")
                End If
                ' Maps POZO onto an offset from 10 that the 9-coded loop compares with nSeq. For
                ' example, POZO 0 becomes 11, which is nSeq 1 (the first piezometer). POZO 1
                ' becomes 10, which is nSeq 0 (the pumping well). Values 2 to 10 are left as they
                ' are, and so is any value not listed.
                Select Case nPunto
                    Case 0
                        nPunto = 11
                    Case 1
                        nPunto = 10
                    Case 2
                    Case 3
                    Case 4
                    Case 5
                    Case 6
                    Case 7
                    Case 8
                    Case 9
                    Case 10
                End Select
            Else
                Return Nothing
            End If
            tmpTabla = Nothing
            sSql = "SELECT * FROM [IPA_AFP] "
            sSql += " WHERE [ID_AF] = " + Str(nIde)
            sSql += " ORDER BY [CODIGO];"
            tmpTabla = sacaTabla(esaConexion.Conexion, sSql)
            If tmpTabla IsNot Nothing Then
                ' DataTable.Select with a LIKE wildcard keeps the rows whose CODIGO starts with 9,
                ' sorted by CODIGO. These rows hold the observation points.
                sSql = "[CODIGO] LIKE '9*'"
                Reg = tmpTabla.Select(sSql, "CODIGO")
                If Reg.Count > 0 Then
                    nSeq = 0
                    For Each MiReg In Reg
                        ' The first 9-coded row describes the pumping well. Only its coordinates
                        ' are taken, and they replace those from the inventory lookup.
                        If nSeq = 0 Then
                            UnPunto = lEnsayo.PozoBombeo
                        Else
                            UnPunto = New clsPuntoObserva(lEnsayo)
                            UnPunto.IDE = nSeq + 1
                            UnPunto.Nombre = APLI_PIBE_ITEM_PIEZOMETRO + " " + nSeq.ToString
                            UnPunto.Hoja = chequeaValorNulo(tmpTabla, MiReg, "C_HOJA_M")
                            UnPunto.Octante = chequeaValorNulo(tmpTabla, MiReg, "C_OCT_M")
                            UnPunto.Punto = chequeaValorNulo(tmpTabla, MiReg, "C_TOMA_M")
                        End If
                        UnPunto.X_UTM = chequeaValorNulo(tmpTabla, MiReg, "XXX")
                        UnPunto.Y_UTM = chequeaValorNulo(tmpTabla, MiReg, "YYY")
                        ' Worked case: with POZO 0, nPunto is 11, so the row at nSeq 1 (the first
                        ' piezometer) becomes the observed point of interpretation 0.
                        If nSeq = nPunto - 10 Then
                            lEnsayo(0).PuntoObserva = UnPunto
                        End If
                        ' The pumping well is not added to misPuntos here. Only rows after the
                        ' first are added.
                        If nSeq > 0 Then
                            lEnsayo.misPuntos.Add(UnPunto)
                            UnPunto = Nothing
                        End If
                        nSeq += 1
                    Next
                End If
                ' CODIGO values starting with 8 describe pumping wells, again sorted by CODIGO.
                sSql = "[CODIGO] LIKE '8*'"
                Reg = tmpTabla.Select(sSql, "CODIGO")
                If Reg.Count > 0 Then
                    nSeq = 0
                    For Each MiReg In Reg
                        If nSeq = 0 Then
                            lEnsayo.PozoBombeo.Caudal = MiReg.Item("QQQ")
                            lEnsayo.PozoBombeo.InicioBombeo = 0
                        Else
                            UnPunto = New clsPuntoObserva(lEnsayo)
                            ' IDE continues numbering after the points already gathered, and
                            ' renumeraPuntos runs later anyway.
                            UnPunto.IDE = nSeq + lEnsayo.misPuntos.Count
                            UnPunto.Nombre = APLI_PIBE_ITEM_BOMBEO + " " + nSeq.ToString
                            UnPunto.Hoja = chequeaValorNulo(tmpTabla, MiReg, "C_HOJA_M")
                            UnPunto.Octante = chequeaValorNulo(tmpTabla, MiReg, "C_OCT_M")
                            UnPunto.Punto = chequeaValorNulo(tmpTabla, MiReg, "C_TOMA_M")
                            UnPunto.X_UTM = chequeaValorNulo(tmpTabla, MiReg, "XXX")
                            UnPunto.Y_UTM = chequeaValorNulo(tmpTabla, MiReg, "YYY")
                            UnPunto.Caudal = chequeaValorNulo(tmpTabla, MiReg, "QQQ")
                            UnPunto.InicioBombeo = chequeaValorNulo(tmpTabla, MiReg, "INI")
                            ' A negative result means the point is not yet listed, so the new
                            ' point is appended. A point already present, such as a piezometer
                            ' that also pumps, only has its flow and pumping start updated.
                            j = lEnsayo.estaElPunto(UnPunto)
                            If j >= 0 Then
                                lEnsayo.misPuntos(j).Caudal = UnPunto.Caudal
                                lEnsayo.misPuntos(j).InicioBombeo = UnPunto.InicioBombeo
                            Else
                                lEnsayo.misPuntos.Add(UnPunto)
                            End If
                            UnPunto = Nothing
                        End If
                        nSeq += 1
                    Next
                End If
            Else
                Return Nothing
            End If
            tmpTabla = Nothing
            ' Leemos las medidas 
            sSql = "SELECT * FROM [IPA_AFM] "
            sSql += " WHERE [ID_AF] = " + Str(nIde)
            sSql += " ORDER BY [ESCALON],[TR_MIN];"
            tmpTabla = sacaTabla(esaConexion.Conexion, sSql)
            If tmpTabla IsNot Nothing Then
                If tmpTabla.Rows.Count > 0 Then
                    MiReg = tmpTabla.Rows(0)
                    ' All measurement rows go to the single point chosen in the 9-coded loop. Its
                    ' position in misPuntos is looked up, and a negative position is passed
                    ' through fMax with 0 before it is used as an index.
                    UnPunto = lEnsayo(0).PuntoObserva
                    nSeq = lEnsayo.estaElPunto(UnPunto)
                    nSeq = fMax(0, nSeq)
                    If nSeq >= 0 Then
                        UnPunto = lEnsayo.misPuntos(nSeq)
                        ' Any earlier measurements of that point are discarded, so the series is
                        ' rebuilt from these rows.
                        UnPunto.LasMedidas.Clear()
                        nSeq = 0
                        i = 0
                        tMinAnt = 0
                        dMinAnt = 0.0
                        d1 = 0.0
                        For Each MiReg In tmpTabla.Rows
                            MiDato = New funDeclara.oMedida
                            ' The first row is always taken at time 0, whatever its TR_MIN. If its
                            ' level is null or not numeric, the loop stops, and the point ends
                            ' with no measurements and a duration of 0.
                            If nSeq = 0 Then
                                t1 = 0
                                MiDato.Minu = 0
                                If IsDBNull(MiReg.Item("PNP_M")) Then
                                    Exit For
                                Else
                                    If IsNumeric(MiReg.Item("PNP_M")) Then
                                    Else
                                        Exit For
                                    End If
                                End If
                            Else
                                ' TR_MIN is the time within the current step. A drop means a new
                                ' step has begun, so that time is added to the running total.
                                ' Otherwise only the increase is added. Example: TR_MIN 0, 10, 30,
                                ' 5, 20 gives 0, 10, 30, 35, 50.
                                t1 = CInt(chequeaValorNulo(tmpTabla, MiReg, "TR_MIN"))
                                If tMinAnt > t1 Then
                                    MiDato.Minu = dMinAnt + t1
                                Else
                                    MiDato.Minu = dMinAnt + t1 - tMinAnt
                                End If
                            End If
                            dMinAnt = MiDato.Minu
                            tMinAnt = t1
                            ' Rows with no level are still kept, but they are marked as not
                            ' usable. Rows with a level take usability from GRF.
                            If IsDBNull(MiReg.Item("PNP_M")) Then
                                MiDato.Util = False
                            Else
                                MiDato.Nivel = CSng(MiReg.Item("PNP_M"))
                                MiDato.Util = chequeaValorNulo(tmpTabla, MiReg, "GRF")
                            End If
                            MiDato.Observa = chequeaValorNulo(tmpTabla, MiReg, "OBSERVACIO")
                            UnPunto.LasMedidas.Add(MiDato)
                            MiDato = New funDeclara.oMedida
                            ' A new pumping step opens only when Q_LS differs from the current
                            ' rate by more than 0.006. Because d1 starts at 0, a first rate of 0
                            ' opens no step. Example: 2.5 from the start and 4.0 from minute 60
                            ' gives the steps 0–60 at 2.5 and 60–end at 4.0.
                            If Not IsDBNull(MiReg.Item("Q_LS")) Then
                                If IsNumeric(MiReg.Item("Q_LS")) Then
                                    If Math.Abs(d1 - CSng(MiReg.Item("Q_LS"))) > 0.006 Then
                                        d1 = Math.Round(CSng(MiReg.Item("Q_LS")), 3)
                                        If i = 0 Then
                                            aBomDes(i).nDesde = 0
                                        Else
                                            ' The previous step closes, and the new one opens, at
                                            ' the cumulative time of the row where the rate
                                            ' changed.
                                            aBomDes(i - 1).nHasta = dMinAnt
                                            aBomDes(i).nDesde = dMinAnt
                                        End If
                                        aBomDes(i).nDatoS = d1
                                        i += 1
                                    End If
                                End If
                            End If
                            nSeq += 1
                        Next
                        ' HayMedidas is True when at least one row was processed, including rows
                        ' whose level was null.
                        UnPunto.HayMedidas = (nSeq > 0)
                        ' The test duration is the cumulative time of the last row read.
                        lEnsayo.nDuracion = dMinAnt
                        ' The stored pumping steps are replaced only when at least one rate was
                        ' found. The last step is closed at the final cumulative time.
                        If i >= 1 Then
                            lEnsayo.aBombeo.Clear()
                            aBomDes(i - 1).nHasta = dMinAnt
                            For nSeq = 0 To i - 1
                                lEnsayo.aBombeo.Add(aBomDes(nSeq))
                            Next
                        End If
                    End If
                End If
            Else
                Return Nothing
            End If
            tmpTabla = Nothing
            ' Only the first IPA_AFC row supplies the three coefficients. With no rows, they are
            ' left unchanged.
            sSql = "SELECT * FROM [IPA_AFC] "
            sSql += " WHERE [ID_AF] = " + Str(nIde)
            sSql += " ORDER BY [ID];"
            tmpTabla = sacaTabla(esaConexion.Conexion, sSql)
            If tmpTabla IsNot Nothing Then
                If tmpTabla.Rows.Count > 0 Then
                    MiReg = tmpTabla.Rows(0)
                    lEnsayo.nAACc = chequeaValorNulo(tmpTabla, MiReg, "AA")
                    lEnsayo.nBBCc = chequeaValorNulo(tmpTabla, MiReg, "BB")
                    lEnsayo.nNNCc = chequeaValorNulo(tmpTabla, MiReg, "NN")
                End If
            Else
                Return Nothing
            End If
            tmpTabla = Nothing
            sSql = "SELECT * FROM [IPA_AFQ] "
            sSql += " WHERE [ID_AF] = " + Str(nIde)
            sSql += " ORDER BY [ID];"
            tmpTabla = sacaTabla(esaConexion.Conexion, sSql)
            If tmpTabla IsNot Nothing Then
                If tmpTabla.Rows.Count > 0 Then
                    ' The well's flow–drawdown list is replaced only when rows exist. CAUDAL goes
                    ' into nDesde and DEPRESION into nHasta.
                    lEnsayo.PozoBombeo.aCauDes.Clear()
                    For Each MiReg In tmpTabla.Rows
                        stVarTemp = New vDatos
                        ' A row whose values cannot be converted is skipped silently, and the
                        ' remaining rows are still read.
                        Try
                            stVarTemp.nDesde = MiReg.Item("CAUDAL")
                            stVarTemp.nHasta = CSng(MiReg.Item("DEPRESION"))
                            stVarTemp.bUtil = True
                            lEnsayo.PozoBombeo.aCauDes.Add(stVarTemp)
                        Catch ex As Exception

                        End Try
                        stVarTemp = Nothing
                    Next
                End If
            Else
                Return Nothing
            End If
            tmpTabla = Nothing
            sSql = "SELECT * FROM [IPA_AFE] "
            sSql += " WHERE [ID_AF] = " + Str(nIde)
            sSql += " ORDER BY [ID];"
            tmpTabla = sacaTabla(esaConexion.Conexion, sSql)
            If tmpTabla IsNot Nothing Then
                If tmpTabla.Rows.Count > 0 Then
                    ' Strata are replaced only when rows exist. A row that fails to convert is
                    ' skipped without stopping the load.
                    lEnsayo.misEstratos.Clear()
                    For Each MiReg In tmpTabla.Rows
                        UnEstrato = New clsAcuiEstra()
                        Try
                            UnEstrato.Transmisividad = MiReg.Item("TT")
                            UnEstrato.CoefAlmacena = MiReg.Item("SS")
                            UnEstrato.ProfMuro = MiReg.Item("PP")
                            lEnsayo.misEstratos.Add(UnEstrato)
                        Catch ex As Exception

                        End Try
                        UnEstrato = Nothing
                    Next
                End If
            Else
                Return Nothing
            End If
            tmpTabla = Nothing
            ' Renumbering runs after all point sources have been merged, so the IDs assigned above
            ' are provisional.
            lEnsayo.renumeraPuntos()
            ' The cyclic flow is the rate of the first pumping step, or 0 when no step was found.
            ' The main well's flow is set to match it.
            If lEnsayo.aBombeo.Count > 0 Then
                If IsNumeric(lEnsayo.aBombeo.Item(0).nDatoS) Then
                    lEnsayo.caudalCiclico = lEnsayo.aBombeo.Item(0).nDatoS
                Else
                    lEnsayo.caudalCiclico = 0
                End If
            Else
                lEnsayo.caudalCiclico = 0
            End If
            lEnsayo.PozoBombeo.Caudal = lEnsayo.caudalCiclico
            ' Carga las series de medidas . 
            For Each UnaInterp In lEnsayo.misInterpreta
                ' Series are loaded only for interpretations whose observed point received
                ' measurements above.
                If UnaInterp.PuntoObserva.HayMedidas Then
                    UnaInterp.cargaSerieMedida(True)
                End If
            Next
        Catch ex As Exception
            ' Any failure while loading discards the partly built test, and the caller receives
            ' Nothing.
            Return Nothing
        End Try
        Return lEnsayo
    End Function

End Module
