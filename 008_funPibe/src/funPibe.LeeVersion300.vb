' Rebuilds one stored pumping test as a clsEnsayoBombeo object graph by querying a header table
' and then each child table in a fixed order, all filtered by the same test id. The header
' supplies the sheet, octant and point codes of the pumping well, which are then looked up in the
' inventory. The rows of the points table must be read before the measurements and
' interpretations, because those rows are matched to points through the ID values stored on each
' point. A final renumbering runs only once all linking is done.
Imports funGene.funDeclara
Imports funGene.funConstantesGenerales
Imports funGene
Imports System.Data.OleDb
Imports Microsoft.VisualBasic.FileIO


Partial Public Module funPibe


    ''' <summary>
    ''' Builds one pumping test from the IPA_AF header and its child tables, all keyed by nIde. It
    ''' returns Nothing when the header row is missing, any table query returns Nothing or an
    ''' exception stops the load, so a partly filled test is never returned as loaded.
    ''' </summary>
    Private Function sacaVar_3(ByVal esaConexion As funGene.clsConexBD, ByVal nIde As Integer) As clsEnsayoBombeo
        Dim sSql As String
        Dim vDato As funGene.funDeclara.vDatos
        Dim laToma As funHidro.clsPuntoDalronia
        Dim lInterpre As clsInterpreta
        Dim LEstrato As clsAcuiEstra
        ' Created before any query so that each later block can fill it in place; the connection
        ' is handed to the test object as well.
        Dim lEnsayo As New clsEnsayoBombeo(esaConexion)
        Dim lPunto As clsPuntoObserva
        Dim oMedida As funDeclara.oMedida
        Dim Tabla As DataTable
        Dim reggen As DataRow
        Dim aFiltro() As DataRow
        ' These counters are reused: nPrundidad is the running end time of the pumping steps, then
        ' the row index of the points table, then the count of measurements kept per point, and
        ' nConta carries each measurement's minute.
        Dim nSU As Integer
        Dim nPrundidad As Integer
        Dim nConta As Integer
        Try
            sSql = "SELECT * FROM [IPA_AF] "
            ' The id is joined straight into the SQL text; the later queries use Str, which puts a
            ' leading space before a non-negative number, and SQL ignores that space.
            sSql = sSql & " WHERE [ID] = " & nIde.ToString
            Tabla = funADO.SacaTabla(esaConexion.Conexion, sSql)
            If Tabla IsNot Nothing Then
                If Tabla.Rows.Count > 0 Then
                    ' Only the first header row is read, even if more than one row carries the
                    ' same ID.
                    reggen = Tabla.Rows.Item(0)
                    ' These fields are read with no null check. A null raises an error, and the
                    ' outer Catch then returns Nothing.
                    lEnsayo.IDE = reggen.Item("ID")
                    lEnsayo.Nombre = funADO.chequeaValorNulo(Tabla, reggen, "NOMBRE")
                    ' el pozo de bombeo, mas tarde lo relacionará con el INP
                    lEnsayo.PozoBombeo.Hoja = reggen.Item("C_HOJA")
                    lEnsayo.PozoBombeo.Octante = reggen.Item("C_OCT")
                    lEnsayo.PozoBombeo.Punto = reggen.Item("C_TOMA")

                    lEnsayo.FechaInicio = reggen.Item("F_INICIO")
                    lEnsayo.sPaga = funADO.chequeaValorNulo(Tabla, reggen, "PAGA")
                    lEnsayo.sRealiza = funADO.chequeaValorNulo(Tabla, reggen, "REALIZA")
                    lEnsayo.sControla = funADO.chequeaValorNulo(Tabla, reggen, "CONTROLA")
                    lEnsayo.nGrupo = compruebaNulo(reggen.Item("P_KWA"), OleDbType.Integer)
                    lEnsayo.sGrupo = funADO.chequeaValorNulo(Tabla, reggen, "M_KWA")
                    lEnsayo.nBomba = compruebaNulo(reggen.Item("P_CV"), OleDbType.Integer)
                    lEnsayo.sBomba = funADO.chequeaValorNulo(Tabla, reggen, "M_CV")

                    lEnsayo.nAspira = compruebaNulo(reggen.Item("PROF_A"), OleDbType.Single)
                    lEnsayo.nDiam = compruebaNulo(reggen.Item("DIAME"), OleDbType.Integer)

                    lEnsayo.sObserva = funADO.chequeaValorNulo(Tabla, reggen, "OBSERVACION")
                    lEnsayo.sProye = funADO.chequeaValorNulo(Tabla, reggen, "PROYECTO")
                Else
                    Return Nothing
                End If
            Else
                Return Nothing
            End If
            Tabla = Nothing

            ' Runs only after Hoja, Octante and Punto are set from the header, because the lookup
            ' goes by those codes. If no inventory record matches, the well keeps only its codes
            ' and the fields below stay unset.
            laToma = funHidro.funInventario.buscaToma(esaConexion, lEnsayo.PozoBombeo)
            If laToma IsNot Nothing Then
                lEnsayo.PozoBombeo.Nombre = laToma.Nombre
                lEnsayo.PozoBombeo.Provincia = laToma.Provincia
                lEnsayo.PozoBombeo.Municipio = laToma.Municipio
                lEnsayo.PozoBombeo.X_UTM = laToma.X_UTM
                lEnsayo.PozoBombeo.Y_UTM = laToma.Y_UTM
            End If


            sSql = "SELECT * FROM [IPA_AFC] "
            sSql = sSql & " WHERE [ID_AF] = " & Str(nIde)
            sSql = sSql & " ;"
            Tabla = funADO.SacaTabla(esaConexion.Conexion, sSql)
            ' A missing table aborts the whole load, but an empty one does not: with no IPA_AFC
            ' row, nAACc, nBBCc and nNNCc keep whatever the new test object started with.
            If Tabla IsNot Nothing Then
                If Tabla.Rows.Count > 0 Then
                    reggen = Tabla.Rows.Item(0)
                    lEnsayo.nAACc = funADO.chequeaValorNulo(Tabla, reggen, "AA")
                    lEnsayo.nBBCc = funADO.chequeaValorNulo(Tabla, reggen, "BB")
                    lEnsayo.nNNCc = funADO.chequeaValorNulo(Tabla, reggen, "NN")
                End If
            Else
                Return Nothing
            End If
            Tabla = Nothing

            sSql = "SELECT * FROM [IPA_AFQ] "
            sSql = sSql & " WHERE [ID_AF] = " & Str(nIde)
            sSql = sSql & " ORDER BY [ORDEN];"
            Tabla = funADO.SacaTabla(esaConexion.Conexion, sSql)
            If Tabla IsNot Nothing Then
                ' Cleared before filling so the list holds only this test's rows, even if the
                ' object already held entries.
                lEnsayo.PozoBombeo.aCauDes.Clear()
                If Tabla.Rows.Count > 0 Then
                    For Each reggen In Tabla.Rows
                        vDato = Nothing
                        ' Each row has its own Try: a row whose CAUDAL or DEPRESION cannot be
                        ' assigned is skipped without notice and the other rows still load. The
                        ' vDatos pair is reused here with nDesde holding the flow and nHasta the
                        ' drawdown.
                        Try
                            vDato.nDesde = reggen.Item("CAUDAL")
                            vDato.nHasta = reggen.Item("DEPRESION")
                            vDato.bUtil = True
                            lEnsayo.PozoBombeo.aCauDes.Add(vDato)
                        Catch ex As Exception
                        End Try
                        vDato = Nothing
                    Next
                End If
            Else
                Return Nothing
            End If
            Tabla = Nothing

            sSql = "SELECT * FROM [IPA_AFE] "
            sSql = sSql & " WHERE [ID_AF] = " & Str(nIde)
            sSql = sSql & " ORDER BY [ORDEN];"
            Tabla = funADO.SacaTabla(esaConexion.Conexion, sSql)
            If Tabla IsNot Nothing Then
                lEnsayo.misEstratos.Clear()
                If Tabla.Rows.Count > 0 Then
                    For Each reggen In Tabla.Rows
                        LEstrato = New clsAcuiEstra
                        ' A stratum is added only when all three of TT, SS and PP convert; any
                        ' failure drops that stratum alone.
                        Try
                            LEstrato.Transmisividad = reggen.Item("TT")
                            LEstrato.CoefAlmacena = reggen.Item("SS")
                            LEstrato.ProfMuro = reggen.Item("PP")
                            lEnsayo.misEstratos.Add(LEstrato)
                        Catch ex As Exception
                        End Try
                        LEstrato = Nothing
                    Next
                End If
            Else
                Return Nothing
            End If
            Tabla = Nothing

            sSql = "SELECT * FROM [IPA_AFB1] "
            sSql = sSql & " WHERE [ID_AF] = " & Str(nIde)
            sSql = sSql & " ;"
            Tabla = funADO.SacaTabla(esaConexion.Conexion, sSql)
            If Tabla IsNot Nothing Then
                If Tabla.Rows.Count > 0 Then
                    reggen = Tabla.Rows.Item(0)
                    lEnsayo.bPozoRecarga = funADO.chequeaValorNulo(Tabla, reggen, "RECARGA")
                    lEnsayo.bCICLO = funADO.chequeaValorNulo(Tabla, reggen, "CICLO")
                    lEnsayo.numAgnus = funADO.chequeaValorNulo(Tabla, reggen, "ENANO")
                    lEnsayo.caudalCiclico = funADO.chequeaValorNulo(Tabla, reggen, "Q_LS")
                    ' The months fill indexes 1 to 12 of aHoraMes in calendar order; this code
                    ' never writes index 0.
                    lEnsayo.aHoraMes(1) = funADO.chequeaValorNulo(Tabla, reggen, "H_ENE")
                    lEnsayo.aHoraMes(2) = funADO.chequeaValorNulo(Tabla, reggen, "H_FEB")
                    lEnsayo.aHoraMes(3) = funADO.chequeaValorNulo(Tabla, reggen, "H_MAR")
                    lEnsayo.aHoraMes(4) = funADO.chequeaValorNulo(Tabla, reggen, "H_ABR")
                    lEnsayo.aHoraMes(5) = funADO.chequeaValorNulo(Tabla, reggen, "H_MAY")
                    lEnsayo.aHoraMes(6) = funADO.chequeaValorNulo(Tabla, reggen, "H_JUN")
                    lEnsayo.aHoraMes(7) = funADO.chequeaValorNulo(Tabla, reggen, "H_JUL")
                    lEnsayo.aHoraMes(8) = funADO.chequeaValorNulo(Tabla, reggen, "H_AGO")
                    lEnsayo.aHoraMes(9) = funADO.chequeaValorNulo(Tabla, reggen, "H_SEP")
                    lEnsayo.aHoraMes(10) = funADO.chequeaValorNulo(Tabla, reggen, "H_OCT")
                    lEnsayo.aHoraMes(11) = funADO.chequeaValorNulo(Tabla, reggen, "H_NOV")
                    lEnsayo.aHoraMes(12) = funADO.chequeaValorNulo(Tabla, reggen, "H_DIC")
                End If
            Else
                Return Nothing
            End If
            Tabla = Nothing

            sSql = "SELECT * FROM [IPA_AFB2] "
            sSql = sSql & " WHERE [ID_AF] = " & Str(nIde)
            sSql = sSql & " ORDER BY [ESCALON];"
            Tabla = funADO.SacaTabla(esaConexion.Conexion, sSql)
            If Tabla IsNot Nothing Then
                lEnsayo.aBombeo.Clear()
                ' Each step row holds only its end time, so each start is taken from the previous
                ' step's end. Rows HASTA 60 with Q_LS 10 and HASTA 180 with Q_LS 15 give the steps
                ' 0 to 60 at 10 and 60 to 180 at 15, and nDuracion becomes 180.
                nPrundidad = 0
                If Tabla.Rows.Count > 0 Then
                    For Each reggen In Tabla.Rows
                        vDato = Nothing
                        Try
                            vDato.nDesde = nPrundidad
                            vDato.nHasta = reggen.Item("HASTA")
                            vDato.nDatoS = reggen.Item("Q_LS")
                            vDato.bUtil = True
                            lEnsayo.aBombeo.Add(vDato)
                            ' Updated only after the Add succeeds, so a failed row leaves no gap:
                            ' the next good step starts where the last good one ended.
                            nPrundidad = vDato.nHasta
                        Catch ex As Exception
                        End Try
                        vDato = Nothing
                    Next
                End If
                ' With no step rows, nDuracion is set to 0.
                lEnsayo.nDuracion = nPrundidad
            Else
                Return Nothing
            End If
            Tabla = Nothing
            ' Ahora los puntos de observación y las medidas de cada uno
            ' Hay que empezar por el pozo de bombeo
            sSql = "SELECT * FROM [IPA_AFP] "
            sSql = sSql & " WHERE [ID_AF] = " & Str(nIde)
            sSql = sSql & " ORDER BY [ID];"
            Tabla = funADO.SacaTabla(esaConexion.Conexion, sSql)
            If Tabla IsNot Nothing Then
                If Tabla.Rows.Count > 0 Then
                    ' Rows are taken in ID order and the first one, with the lowest ID, is treated
                    ' as the pumping well already built from the header; each later row becomes a
                    ' new observation point.
                    nPrundidad = 0
                    For Each reggen In Tabla.Rows
                        If nPrundidad = 0 Then
                            lPunto = lEnsayo.PozoBombeo
                            lPunto.InicioBombeo = 0
                        Else
                            lPunto = New clsPuntoObserva(lEnsayo)
                            ' This provisional IDE is overwritten below by the stored ID column.
                            lPunto.IDE = nPrundidad + 1

                            lPunto.Hoja = funADO.chequeaValorNulo(Tabla, reggen, "C_HOJA_M")
                            lPunto.Octante = funADO.chequeaValorNulo(Tabla, reggen, "C_OCT_M")
                            lPunto.Punto = funADO.chequeaValorNulo(Tabla, reggen, "C_TOMA_M")
                            laToma = funHidro.funInventario.buscaToma(esaConexion, lPunto)
                            If laToma IsNot Nothing Then
                                lPunto.Nombre = laToma.Nombre
                                lPunto.Provincia = laToma.Provincia
                                lPunto.Municipio = laToma.Municipio
                                lPunto.X_UTM = laToma.X_UTM
                                lPunto.Y_UTM = laToma.Y_UTM
                            Else
                                ' Without an inventory match, the point is named with the
                                ' piezometer label plus its row index, so the second row of the
                                ' table gets the suffix 1.
                                lPunto.Nombre = funDeclara.APLI_PIBE_ITEM_PIEZOMETRO & " " & nPrundidad.ToString
                            End If
                            lPunto.InicioBombeo = funADO.chequeaValorNulo(Tabla, reggen, "INI")
                        End If
                        ' These columns are applied to every row, the pumping well included, so
                        ' the stored XXX and YYY replace any coordinates copied from the
                        ' inventory.
                        lPunto.X_UTM = funADO.chequeaValorNulo(Tabla, reggen, "XXX")
                        lPunto.Y_UTM = funADO.chequeaValorNulo(Tabla, reggen, "YYY")
                        lPunto.Caudal = funADO.chequeaValorNulo(Tabla, reggen, "QQQ")
                        ' The stored ID is what the measurement and interpretation tables refer to
                        ' through ID_AFP, so it must be kept as read.
                        lPunto.IDE = funADO.chequeaValorNulo(Tabla, reggen, "ID")
                        ' Only observation points go into misPuntos; the first row's values stay
                        ' on PozoBombeo and are not added to that list by this code.
                        If nPrundidad > 0 Then
                            lEnsayo.misPuntos.Add(lPunto)
                            lPunto = Nothing
                        End If
                        nPrundidad = nPrundidad + 1
                    Next
                End If
            Else
                Return Nothing
            End If

            ' All measurements of the test are fetched in one query and split per point in memory
            ' with DataTable.Select, so the database is queried only once however many points
            ' exist.
            sSql = "SELECT * FROM [IPA_AFM] "
            sSql = sSql & " WHERE [ID_AF] = " & Str(nIde)
            sSql = sSql & " ORDER BY [ID_AFP],[TR_MIN];"
            Tabla = funADO.SacaTabla(esaConexion.Conexion, sSql)
            If Tabla IsNot Nothing Then
                ' This loop covers only the points in misPuntos, so no measurements are assigned
                ' here to the first row of the points table.
                For Each lPunto In lEnsayo.misPuntos
                    lPunto.LasMedidas.Clear()
                    nPrundidad = 0
                    ' The filter matches ID_AFP against the point's IDE, which was loaded from the
                    ' ID column of IPA_AFP.
                    aFiltro = Tabla.Select("[ID_AFP] = " & lPunto.IDE, "TR_MIN")
                    If aFiltro.Count > 0 Then
                        For Each reggen In aFiltro
                            oMedida = Nothing
                            ' The first row of a point decides whether the point has any
                            ' measurements at all: a null or non-numeric PNP_M there ends the loop
                            ' at once, leaving the list empty.
                            If nPrundidad = 0 Then
                                ' The first kept measurement is always given minute 0, whatever
                                ' its TR_MIN holds. Rows with TR_MIN 1, 2 and 5 get minutes 0, 2
                                ' and 5.
                                nConta = 0
                                If IsDBNull(reggen.Item("PNP_M")) Then
                                    Exit For
                                Else
                                    If Not IsNumeric(reggen.Item("PNP_M")) Then
                                        Exit For
                                    End If

                                End If
                            Else
                                ' Que pasa con el TOTAL ??? ???
                                nConta = funADO.chequeaValorNulo(Tabla, reggen, "TR_MIN")
                            End If
                            oMedida.Minu = nConta
                            ' Later rows with a null level are still kept, but with Util set to
                            ' False and Nivel left at its default.
                            If Not IsDBNull(reggen.Item("PNP_M")) Then
                                oMedida.Nivel = reggen.Item("PNP_M")
                                oMedida.Util = funADO.chequeaValorNulo(Tabla, reggen, "GRF")
                            Else
                                oMedida.Util = False
                            End If
                            oMedida.Observa = funADO.chequeaValorNulo(Tabla, reggen, "OBSERVACIO")
                            lPunto.LasMedidas.Add(oMedida)
                            oMedida = Nothing
                            nPrundidad = nPrundidad + 1
                        Next
                    End If
                    ' True only when at least one measurement was added, so a point whose first
                    ' row was rejected reports none.
                    lPunto.HayMedidas = nPrundidad > 0
                Next

            Else
                Return Nothing
            End If
            sSql = "SELECT * FROM [IPA_AFO] "
            sSql = sSql & " WHERE [ID_AF]  = " & Str(nIde)
            sSql = sSql & " ORDER BY [ID_AF],[ID_AFP],[ORDEN];"
            Tabla = funADO.SacaTabla(esaConexion.Conexion, sSql)
            If Tabla IsNot Nothing Then
                ' Interpretations are cleared even if the table turns out empty, so stale ones
                ' never survive a reload.
                lEnsayo.ClearInterpretaciones()
                If Tabla.Rows.Count > 0 Then
                    For Each reggen In Tabla.Rows
                        lInterpre = New clsInterpreta(lEnsayo)
                        lInterpre.IDE = funADO.chequeaValorNulo(Tabla, reggen, "ID_AFP")
                        ' The same ID_AFP value goes into nSU so it can be compared with each
                        ' point's IDE; the first point with an equal IDE wins.
                        nSU = funADO.chequeaValorNulo(Tabla, reggen, "ID_AFP")
                        lInterpre.PuntoObserva = Nothing

                        For Each lPunto In lEnsayo.LosPuntos
                            If nSU = lPunto.IDE Then
                                lInterpre.PuntoObserva = lPunto
                                Exit For
                            End If
                        Next

                        ' If no point matches, the interpretation falls back to the first entry of
                        ' LosPuntos; when that list is empty, PuntoObserva stays Nothing.
                        If lInterpre.PuntoObserva Is Nothing And lEnsayo.LosPuntos.Count > 0 Then
                            lInterpre.PuntoObserva = lEnsayo.LosPuntos.Item(0)
                        End If
                        lInterpre.ORDEN = funADO.chequeaValorNulo(Tabla, reggen, "ORDEN")

                        lInterpre.nTT = funADO.chequeaValorNulo(Tabla, reggen, "TT")
                        lInterpre.nSS = funADO.chequeaValorNulo(Tabla, reggen, "SS")
                        lInterpre.nRp = funADO.chequeaValorNulo(Tabla, reggen, "R")
                        lInterpre.nBB = funADO.chequeaValorNulo(Tabla, reggen, "BB")
                        lInterpre.nNN = funADO.chequeaValorNulo(Tabla, reggen, "NN")
                        lInterpre.nH0 = funADO.chequeaValorNulo(Tabla, reggen, "H0")
                        lInterpre.nBH = funADO.chequeaValorNulo(Tabla, reggen, "RB")
                        lInterpre.nINSIG = funADO.chequeaValorNulo(Tabla, reggen, "INSIG")
                        lInterpre.nBETA = funADO.chequeaValorNulo(Tabla, reggen, "BETA")

                        lInterpre.nVCAP = funADO.chequeaValorNulo(Tabla, reggen, "VCAP")
                        lInterpre.nREF = funADO.chequeaValorNulo(Tabla, reggen, "REF")
                        lInterpre.nR2 = funADO.chequeaValorNulo(Tabla, reggen, "R2")
                        lInterpre.nT2 = funADO.chequeaValorNulo(Tabla, reggen, "T2")
                        lInterpre.bSITBAR1 = funADO.chequeaValorNulo(Tabla, reggen, "SITBAR1")
                        lInterpre.bSITBAR2 = funADO.chequeaValorNulo(Tabla, reggen, "SITBAR2")
                        lInterpre.bSITBAR3 = funADO.chequeaValorNulo(Tabla, reggen, "SITBAR3")
                        lInterpre.bSITBAR4 = funADO.chequeaValorNulo(Tabla, reggen, "SITBAR4")
                        lInterpre.XX11 = funADO.chequeaValorNulo(Tabla, reggen, "XX11")
                        lInterpre.YY11 = funADO.chequeaValorNulo(Tabla, reggen, "YY11")
                        lInterpre.XX21 = funADO.chequeaValorNulo(Tabla, reggen, "XX21")
                        lInterpre.YY21 = funADO.chequeaValorNulo(Tabla, reggen, "YY21")
                        lInterpre.XX12 = funADO.chequeaValorNulo(Tabla, reggen, "XX12")
                        lInterpre.YY12 = funADO.chequeaValorNulo(Tabla, reggen, "YY12")
                        lInterpre.XX22 = funADO.chequeaValorNulo(Tabla, reggen, "XX22")
                        lInterpre.YY22 = funADO.chequeaValorNulo(Tabla, reggen, "YY22")
                        lInterpre.XX31 = funADO.chequeaValorNulo(Tabla, reggen, "XX31")
                        lInterpre.YY31 = funADO.chequeaValorNulo(Tabla, reggen, "YY31")

                        lInterpre.bPECA = funADO.chequeaValorNulo(Tabla, reggen, "PECA")
                        lInterpre.bDUPUIT = funADO.chequeaValorNulo(Tabla, reggen, "DUPUIT")
                        lInterpre.bALMA = funADO.chequeaValorNulo(Tabla, reggen, "ALMA")
                        lInterpre.MODO = funADO.chequeaValorNulo(Tabla, reggen, "MODO")
                        lInterpre.nBARRA = funADO.chequeaValorNulo(Tabla, reggen, "BARRA")
                        lInterpre.bESTRA = funADO.chequeaValorNulo(Tabla, reggen, "ESTRA")
                        lInterpre.bCAMPO = funADO.chequeaValorNulo(Tabla, reggen, "CAMPO")

                        ' Every interpretation loaded here is flagged with bOptiIni set to True
                        ' before it is added.
                        lInterpre.bOptiIni = True
                        lEnsayo.AddInterpretacion(lInterpre)
                        lInterpre = Nothing
                    Next
                End If
            Else
                Return Nothing
            End If
            ' Called last, once measurements and interpretations have already been matched using
            ' the stored ID values.
            lEnsayo.renumeraPuntos()
        Catch ex As Exception
            Return Nothing
        End Try
        Return lEnsayo
    End Function


End Module
