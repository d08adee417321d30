' Loads one pumping test from the older per-field tables into a single clsEnsayoBombeo, running
' six queries in a fixed order: TP_PUNTOS and the last two tables are filtered by nIdp, the other
' three by nIde. Each step fills another part of the same object: header and pumping well, one
' observation point with one interpretation, the flow steps, the level readings of one point, the
' flow and drawdown pairs, and the curve coefficients. The order matters because POZO, read from
' TS_OPT, decides which point receives the TS_EST levels. The flow steps must be loaded before the
' cyclic flow is taken from them, and levels before interpretations load their series.
Imports funGene.funSTRING
Imports funGene.funDeclara
Imports funGene.funNumeros
Imports funGene.funADO
Imports funGene.funFechas
Imports funGene.funPrincipalBase
Imports funGene.funGrafo
Imports funGene

Partial Public Module funPibe

    ''' <summary>
    ''' Builds one pumping test from the older tables. It returns Nothing when TP_PUNTOS has no row
    ''' for nIdp, any later query gives no table or an exception stops the load, so a partly filled
    ''' test is never returned as loaded.
    ''' </summary>
    Private Function sacaVar_1(ByVal esaConexion As clsConexBD, ByVal nIde As Integer, ByVal nIdp As Integer) As clsEnsayoBombeo
        'solo se usa (a mano) para migrar de una BD con variables en campos a datos en lineas
        'se usa directamente sobre un bombeo que arranca con datos PIBE
        Dim sSQL As String
        ' The test object is filled step by step and handed back only at the very end.
        Dim r_oEnsaBomb As New clsEnsayoBombeo(esaConexion)
        Dim r_oPuntoObs As clsPuntoObserva
        Dim l_oMedid As oMedida
        Dim oTabla As DataTable
        Dim oFila As DataRow
        Dim nMin As Integer
        Dim nPozo As Integer
        Dim dProf As Integer
        Dim sFecha As String
        Dim sObserva As String
        Dim vDatos As vDatos
        Dim Interpreta As clsInterpreta
        '
        Try
            sSQL = "SELECT * FROM [TP_PUNTOS] "
            ' The SQL is built by concatenating the integer parameters; Str puts a leading space
            ' before a non-negative number, which the statement tolerates.
            sSQL = sSQL & " WHERE [ID] = " & Str(nIdp)
            oTabla = SacaTabla(esaConexion.Conexion, sSQL)
            If oTabla IsNot Nothing Then
                If oTabla.Rows.Count > 0 Then
                    oFila = oTabla.Rows(0)
                    'cabecera del ensayo
                    r_oEnsaBomb.IDE = CInt(oFila("ID"))
                    r_oEnsaBomb.Nombre = chequeaValorNulo(oTabla, oFila, "NOMBRE")
                    'punto de bombeo
                    r_oEnsaBomb.PozoBombeo.Hoja = CStr(oFila("C_HOJA"))
                    r_oEnsaBomb.PozoBombeo.Octante = CStr(oFila("C_OCT"))
                    r_oEnsaBomb.PozoBombeo.Punto = CStr(oFila("C_TOMA"))
                Else
                    Return Nothing
                End If
            Else
                Return Nothing
            End If
            oTabla = Nothing
            'cabecera de la obra
            sSQL = "SELECT * FROM [TS_OPT] "
            sSQL = sSQL & " WHERE [ID] = " & Str(nIde)
            ' Only the first row is used, so ordering by IDP and FECHA picks which of several rows
            ' for the same ID supplies the header and interpretation.
            sSQL = sSQL & " ORDER BY [IDP],[FECHA];"
            oTabla = SacaTabla(esaConexion.Conexion, sSQL)
            ' Only a missing table aborts here. An empty result skips the block, leaving no start
            ' date, no observation point and no interpretation, with nPozo still 0.
            If oTabla IsNot Nothing Then
                If oTabla.Rows.Count > 0 Then
                    oFila = oTabla.Rows(0)
                    'cabecera del ensayo
                    'fecha
                    sFecha = CStr(oFila("FECHA"))
                    sFecha = CadenaFecha(sFecha)
                    ' A date string that CDate cannot parse throws and makes the whole load return
                    ' Nothing.
                    r_oEnsaBomb.FechaInicio = CDate(sFecha)

                    'punto de bombeo
                    r_oEnsaBomb.PozoBombeo.X_UTM = CInt(oFila("BX1"))
                    r_oEnsaBomb.PozoBombeo.Y_UTM = CInt(oFila("BY1"))

                    'punto de observa 1
                    r_oPuntoObs = New clsPuntoObserva(r_oEnsaBomb)
                    ' The observation point gets IDE 2 and fixed sheet, octant and point codes;
                    ' only its coordinates come from the row.
                    With r_oPuntoObs
                        .IDE = 2
                        .Nombre = APLI_PIBE_ITEM_PIEZOMETRO & " " & 1.ToString
                        .Hoja = "9999"
                        .Octante = "9"
                        .Punto = "9002"
                    End With

                    r_oPuntoObs.X_UTM = CInt(oFila("PX1"))
                    r_oPuntoObs.Y_UTM = CInt(oFila("PY1"))
                    r_oEnsaBomb.misPuntos.Add(r_oPuntoObs)
                    r_oPuntoObs = Nothing

                    ' Existing interpretations are cleared first, so the row read here supplies
                    ' the interpretation added below.
                    r_oEnsaBomb.ClearInterpretaciones()
                    Interpreta = New clsInterpreta(r_oEnsaBomb)
                    Interpreta.nTT = chequeaValorNulo(oTabla, oFila, "TT")
                    Interpreta.nSS = chequeaValorNulo(oTabla, oFila, "SS")
                    Interpreta.nRp = chequeaValorNulo(oTabla, oFila, "R")
                    Interpreta.nBB = chequeaValorNulo(oTabla, oFila, "BB")
                    Interpreta.nNN = chequeaValorNulo(oTabla, oFila, "NN")
                    Interpreta.nH0 = chequeaValorNulo(oTabla, oFila, "H0")
                    Interpreta.nBH = chequeaValorNulo(oTabla, oFila, "RB")
                    Interpreta.nINSIG = chequeaValorNulo(oTabla, oFila, "INSIG")
                    Interpreta.nBETA = chequeaValorNulo(oTabla, oFila, "BETA")
                    Interpreta.nR2 = chequeaValorNulo(oTabla, oFila, "R2")
                    Interpreta.nT2 = chequeaValorNulo(oTabla, oFila, "T2")
                    Interpreta.XX11 = chequeaValorNulo(oTabla, oFila, "XX11")
                    Interpreta.YY11 = chequeaValorNulo(oTabla, oFila, "YY11")
                    Interpreta.XX21 = chequeaValorNulo(oTabla, oFila, "XX21")
                    Interpreta.YY21 = chequeaValorNulo(oTabla, oFila, "YY21")
                    Interpreta.XX12 = chequeaValorNulo(oTabla, oFila, "XX12")
                    Interpreta.YY12 = chequeaValorNulo(oTabla, oFila, "YY12")
                    Interpreta.XX22 = chequeaValorNulo(oTabla, oFila, "XX22")
                    Dim l_nAng2 As Single = chequeaValorNulo(oTabla, oFila, "ANG2")
                    ' YY22 is not stored; it is placed on the line through (XX12, YY12) that rises
                    ' at ANG2 degrees. For example, ANG2 = 45, XX12 = 1, YY12 = 2 and XX22 = 3
                    ' give tan 45° ≈ 1, so YY22 ≈ 1 × (3 − 1) + 2 = 4.
                    Interpreta.YY22 = Math.Tan(l_nAng2 * Math.PI / 180) * (Interpreta.XX22 - Interpreta.XX12) + Interpreta.YY12
                    ' These flags are True only when the stored value is exactly 1; 0 or any other
                    ' number gives False.
                    Interpreta.bSITBAR1 = If(CInt(chequeaValorNulo(oTabla, oFila, "SITBAR1")) = 1, True, False)
                    Interpreta.bSITBAR2 = If(CInt(chequeaValorNulo(oTabla, oFila, "SITBAR2")) = 1, True, False)
                    Interpreta.bPECA = If(CInt(chequeaValorNulo(oTabla, oFila, "PECA")) = 1, True, False)
                    Interpreta.bDUPUIT = If(CInt(chequeaValorNulo(oTabla, oFila, "DUPUIT")) = 1, True, False)
                    Interpreta.MODO = chequeaValorNulo(oTabla, oFila, "MODO")
                    Interpreta.nBARRA = chequeaValorNulo(oTabla, oFila, "BARRA")
                    ' Bar code 4 is stored as 5; every other code is kept as read.
                    If Interpreta.nBARRA = 4 Then
                        Interpreta.nBARRA = 5
                    End If
                    nPozo = chequeaValorNulo(oTabla, oFila, "POZO")
                    If nPozo = 0 Then
                        r_oPuntoObs = r_oEnsaBomb.misPuntos(1)
                    Else
                        r_oPuntoObs = r_oEnsaBomb.misPuntos(0)
                    End If
                    Interpreta.PuntoObserva = r_oPuntoObs

                    Interpreta.bOptiIni = True
                    r_oEnsaBomb.AddInterpretacion(Interpreta)
                    Interpreta = Nothing
                End If
            Else
                Return Nothing
            End If
            oTabla = Nothing

            'datos del bombeo
            sSQL = "SELECT * FROM [TS_CAU] "
            sSQL = sSQL & " WHERE [IDE] = " & Str(nIde)
            sSQL = sSQL & " ORDER BY [IDE],[HASTA];"
            oTabla = SacaTabla(esaConexion.Conexion, sSQL)
            If oTabla IsNot Nothing Then
                ' ATENCION el enlace directo con BOMBEO desde agua esta muy roto y no vale
                r_oEnsaBomb.aBombeo.Clear()
                ' nMin is an Integer, so a fractional HASTA is rounded before it becomes the next
                ' start and the duration.
                nMin = 0
                If oTabla.Rows.Count > 0 Then
                    For Each oFila In oTabla.Rows
                        vDatos = Nothing
                        ' A row whose values do not convert is skipped without being added, and
                        ' nMin keeps the previous end, so the next interval starts there.
                        Try
                            vDatos.nDesde = nMin
                            vDatos.nHasta = CSng(oFila("HASTA"))
                            vDatos.nDatoS = CSng(oFila("CAUDAL"))
                            vDatos.bUtil = True
                            r_oEnsaBomb.aBombeo.Add(vDatos)
                            nMin = vDatos.nHasta
                        Catch ex As Exception
                        End Try
                        vDatos = Nothing
                    Next 'oFila In oTabla.Rows
                End If
                ' Duration is the end of the last interval that converted, or 0 when there were no
                ' rows.
                r_oEnsaBomb.nDuracion = nMin
            Else
                Return Nothing
            End If
            oTabla = Nothing

            'datos sobre los piezometros
            sSQL = "SELECT * FROM [TS_EST] "
            sSQL = sSQL & " WHERE [IDE] = " & Str(nIde)
            sSQL = sSQL & " ORDER BY [IDE],[MIN];"
            oTabla = SacaTabla(esaConexion.Conexion, sSQL)
            If oTabla IsNot Nothing Then
                ' This test is the reverse of the POZO test above, so the levels land on the
                ' interpreted point when POZO is 0 or 1. If TS_OPT had no rows, nPozo is still 0
                ' here and there is no misPuntos(1), so the levels go to misPuntos(0).
                If nPozo = 1 OrElse r_oEnsaBomb.misPuntos.Count < 2 Then
                    r_oPuntoObs = r_oEnsaBomb.misPuntos(0)
                Else
                    r_oPuntoObs = r_oEnsaBomb.misPuntos(1)
                End If
                ' Earlier readings of the chosen point are discarded, so it holds only the rows
                ' read here.
                r_oPuntoObs.LasMedidas.Clear()
                nMin = 0
                ' nMin counts rows added, not minutes. The first row is forced to minute 0 and
                ' must have a numeric NIV, or the loop ends with no readings. Later rows take
                ' their minute from MIN.
                If oTabla.Rows.Count > 0 Then
                    For Each oFila In oTabla.Rows
                        l_oMedid = Nothing
                        If nMin = 0 Then
                            dProf = 0
                            If IsDBNull(oFila("NIV")) Then
                                Exit For
                            ElseIf IsNumeric(oFila("NIV")) Then
                            Else
                                Exit For
                            End If
                        Else
                            dProf = chequeaValorNulo(oTabla, oFila, "MIN")
                        End If

                        l_oMedid.Minu = dProf

                        ' para incluir las observaciones de cada minuto
                        If Not IsDBNull(oFila("NIV")) Then
                            If IsNumeric(oFila("NIV")) Then
                                l_oMedid.Nivel = CSng(oFila("NIV"))
                                l_oMedid.Util = chequeaValorNulo(oTabla, oFila, "GRF")
                            Else
                                l_oMedid.Util = False
                            End If
                        Else
                            l_oMedid.Util = False
                        End If
                        sObserva = chequeaValorNulo(oTabla, oFila, "OBS")
                        ' NUL characters are stripped from the note text.
                        l_oMedid.Observa = sObserva.Replace(Chr(0), "")

                        r_oPuntoObs.LasMedidas.Add(l_oMedid)
                        l_oMedid = Nothing

                        nMin = nMin + 1
                    Next 'oFila In oTabla.Rows
                End If

                ' HayMedidas is True only if at least one row was added; the last step uses it to
                ' decide which interpretations load a measured series.
                r_oPuntoObs.HayMedidas = (nMin > 0)

            Else
                Return Nothing
            End If
            oTabla = Nothing

            'los caudales especificos
            sSQL = "SELECT * FROM [TS_QDD] "
            sSQL = sSQL & " WHERE [IDP] = " & Str(nIdp)
            sSQL = sSQL & " ORDER BY [IDP];"
            oTabla = SacaTabla(esaConexion.Conexion, sSQL)
            If oTabla IsNot Nothing Then
                r_oEnsaBomb.PozoBombeo.aCauDes.Clear()
                If oTabla.Rows.Count > 0 Then
                    For Each oFila In oTabla.Rows
                        vDatos = Nothing
                        Try
                            vDatos.nDesde = CSng(oFila("CAUDAL"))
                            vDatos.nHasta = CSng(oFila("DEPRESION"))
                            vDatos.bUtil = True
                            r_oEnsaBomb.PozoBombeo.aCauDes.Add(vDatos)
                        Catch ex As Exception

                        End Try
                        vDatos = Nothing
                    Next 'oFila In oTabla.Rows
                End If
            Else
                Return Nothing
            End If
            oTabla = Nothing

            'leo los datos del punto de agua bombeado
            sSQL = "SELECT * FROM [TS_CUR] "
            sSQL = sSQL & " WHERE [IDP] = " & Str(nIdp)
            sSQL = sSQL & " ORDER BY [IDP];"
            oTabla = SacaTabla(esaConexion.Conexion, sSQL)
            ' Only the first row supplies the curve coefficients; an empty result leaves them as
            ' they were and the load goes on.
            If oTabla IsNot Nothing Then
                If oTabla.Rows.Count > 0 Then
                    oFila = oTabla.Rows(0)
                    r_oEnsaBomb.nAACc = chequeaValorNulo(oTabla, oFila, "AA")
                    r_oEnsaBomb.nBBCc = chequeaValorNulo(oTabla, oFila, "BB")
                    r_oEnsaBomb.nNNCc = chequeaValorNulo(oTabla, oFila, "NN")
                End If
            Else
                Return Nothing
            End If
            oTabla = Nothing

            ' Points are renumbered only after every point has been added.
            r_oEnsaBomb.renumeraPuntos()

            ' The cyclic flow is the flow of the first interval, 5 in the TS_CAU example above, or
            ' 0 when no interval was loaded. It is copied to the pumping well's flow as well.
            If r_oEnsaBomb.aBombeo.Count > 0 Then
                vDatos = r_oEnsaBomb.aBombeo(0)
                If IsNumeric(vDatos.nDatoS) Then
                    r_oEnsaBomb.caudalCiclico = vDatos.nDatoS
                Else
                    r_oEnsaBomb.caudalCiclico = 0
                End If
            Else
                r_oEnsaBomb.caudalCiclico = 0
            End If
            r_oEnsaBomb.PozoBombeo.Caudal = r_oEnsaBomb.caudalCiclico

            ' Only interpretations whose point received readings load their series; an exception
            ' here also makes the whole load return Nothing.
            For Each Interpreta In r_oEnsaBomb.misInterpreta
                If Interpreta.PuntoObserva.HayMedidas Then Interpreta.cargaSerieMedida(True)
            Next

        Catch ex As Exception
            Return Nothing
        End Try

        Return r_oEnsaBomb

    End Function


End Module
