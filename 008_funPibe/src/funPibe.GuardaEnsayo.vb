' Writes one pumping test and everything hanging off it to the database, replacing whatever was
' stored before under the same test ID. meteVar_3 first fixes the test ID, either reusing
' eseEnsayo.IDE or taking a new one, and rewrites the header row in IPA_AF. It then walks a fixed
' chain of child tables keyed by ID_AF: IPA_AFC, IPA_AFQ, IPA_AFE, IPA_AFB1, IPA_AFB2, IPA_AFP,
' IPA_AFM, IPA_AFO and ID_IPA_AF. Each child table is cleared with a DELETE and then refilled with
' parameterised INSERTs. The point IDE values set by renumeraPuntos are the shared key that ties
' rows for the same observation point together across IPA_AFQ, IPA_AFP, IPA_AFM, IPA_AFO and
' ID_IPA_AF.
Imports funGene.funDeclara
Imports funGene.funADO
Imports funGene.funConver
Imports funGene.funColectSimple

Imports funHidro.funDeclara
Imports funHidro.funConver

Imports funPibe.funDeclara
Imports System.Data.OleDb

Partial Public Module funPibe

    '############### NUEVO SISTEMA DE GUARDAR ENSAYOS BOMBEO, Partiendo de un ENSAYO

    Private Function meteVar_3(esaConexion As funGene.clsConexBD, eseEnsayo As clsEnsayoBombeo) As Boolean
        ' Returns True only when every delete and insert in the chain succeeds. Any DELETE that
        ' ejecutaComando reports as failed, and any exception in an insert block, ends the
        ' function with False. Nothing in this function undoes the rows already deleted or written
        ' before that point. nID holds the test key used in every table. nConta is reused as the
        ' ORDEN, ESCALON or point counter of whichever block is running.
        Dim sOrden As String, miInsert As OleDbCommand, nID As Integer, nConta As Integer
        '
        '============ Con esto SI que puedo forzar que coja el ID nuevo para meterlo en las otras tablas
        eseEnsayo.renumeraPuntos()
        ' A positive IDE means the test was saved before. Its header row is deleted and
        ' re-inserted below under the same ID, so the child rows rewritten later still match it by
        ' ID_AF.
        If eseEnsayo.IDE > 0 Then
            nID = eseEnsayo.IDE
            sOrden = "DELETE FROM [IPA_AF] WHERE [ID] = " & nID.ToString & ";"
            ' If the header delete fails, the function returns False before anything new has been
            ' written for this test.
            If Not ejecutaComando(esaConexion, sOrden) Then Exit Function                        ' No metemos la variable en la COLA
        Else
            sOrden = "SELECT * FROM [IPA_AF] ORDER BY [ID];"
            ' New tests take their key from buscaUltimoID over IPA_AF read in ID order. A result
            ' of 0 is treated as failure. The key is stored back in eseEnsayo.IDE, so the next
            ' save of the same object takes the delete-and-reinsert path above.
            nID = buscaUltimoID(esaConexion, sOrden, "ID")
            If nID = 0 Then Exit Function
            eseEnsayo.IDE = nID
        End If
ContinuaEnTable_3:
        Try
            ' ExecuteNonQuery needs an open connection, so each insert block checks the state
            ' first and asks the connection object to refresh itself when it is not open.
            If esaConexion.Conexion.State <> ConnectionState.Open Then esaConexion.refrescaConexion("")

            ' The VISTA column ends up holding either the name of the XML file the view was
            ' serialised to or an empty string. The empty string is kept whenever no file was
            ' written.
            eseEnsayo.Vista.Observaciones = ""  ' Por defecto, voy a poner que no usa archivo de extension
            ' The view file is written only for the MDB kind of connection, never when SoySQL is
            ' True.
            If Not esaConexion.SoySQL Then
                ' File name pattern: the MDB name without extension, then the test ID, then the
                ' test name, then "_Vista.xml". For example, database Acuifero.mdb, ID 7 and test
                ' name P1 give Acuifero_7_P1_Vista.xml.
                Dim eseArch As New funGene.clsArchivo(esaConexion.FicheroMDB.NombreSinExtension & "_" & nID & "_" & eseEnsayo.Nombre & "_Vista.xml", "", "", "")
                ' Names longer than 255 characters are not serialised at all, so VISTA stays empty
                ' for them.
                If eseArch.NombreArchivoExtension.Length <= 255 Then
                    If eseEnsayo.serializaVista(eseArch) Then
                        ' The file name is recorded only if serializaVista reports success, so a
                        ' failed write leaves VISTA empty rather than pointing at a missing file.
                        eseEnsayo.Vista.Observaciones = eseArch.NombreArchivoExtension
                    End If
                End If
            End If

            ' OleDb binds "?" placeholders by position, not by the names given to OleDbParameter.
            ' The order of the Parameters.Add calls below must match the column list exactly, 19
            ' values for 19 columns, and the same holds for every INSERT in this function.
            sOrden = "INSERT INTO [IPA_AF] (ID,NOMBRE,C_HOJA,C_OCT,C_TOMA,F_INICIO,F_FIN,PAGA,REALIZA,CONTROLA,P_KWA,M_KWA,P_CV,M_CV,PROF_A,DIAME,OBSERVACION,PROYECTO,VISTA) VALUES (?,?,?,?,?,?,?,?,?,?,?,?,?,?,?,?,?,?,?);"

            miInsert = esaConexion.Conexion.CreateCommand
            miInsert.CommandText = sOrden

            miInsert.Parameters.Add(New OleDbParameter("ID", nID))
            miInsert.Parameters.Add(New OleDbParameter("NOMBRE", eseEnsayo.Nombre))
            ' The pumping well's sheet, octant and point codes identify it in the header row. The
            ' same three values are repeated later in every ID_IPA_AF row.
            miInsert.Parameters.Add(New OleDbParameter("C_HOJA", eseEnsayo.PozoBombeo.Hoja))             ' hoja_fun muchos como variables, no vale
            miInsert.Parameters.Add(New OleDbParameter("C_OCT", eseEnsayo.PozoBombeo.Octante))           ' octante_fun muchos como variables, no vale
            miInsert.Parameters.Add(New OleDbParameter("C_TOMA", eseEnsayo.PozoBombeo.Punto))            ' punto_fun muchos como variables, no vale
            miInsert.Parameters.Add(New OleDbParameter("F_INICIO", eseEnsayo.FechaInicio))
            miInsert.Parameters.Add(New OleDbParameter("F_FIN", eseEnsayo.FechaFin))
            miInsert.Parameters.Add(New OleDbParameter("PAGA", eseEnsayo.sPaga))
            miInsert.Parameters.Add(New OleDbParameter("REALIZA", eseEnsayo.sRealiza))
            miInsert.Parameters.Add(New OleDbParameter("CONTROLA", eseEnsayo.sControla))
            ' The four numeric pump and well values P_KWA, P_CV, PROF_A and DIAME are added
            ' through compruebaNulo_y_Num instead of a direct OleDbParameter. The text fields
            ' around them are passed as they are.
            miInsert.Parameters.Add(compruebaNulo_y_Num("P_KWA", eseEnsayo.nGrupo))
            miInsert.Parameters.Add(New OleDbParameter("M_KWA", eseEnsayo.sGrupo))
            miInsert.Parameters.Add(compruebaNulo_y_Num("P_CV", eseEnsayo.nBomba))
            miInsert.Parameters.Add(New OleDbParameter("M_CV", eseEnsayo.sBomba))
            miInsert.Parameters.Add(compruebaNulo_y_Num("PROF_A", eseEnsayo.nAspira))
            miInsert.Parameters.Add(compruebaNulo_y_Num("DIAME", eseEnsayo.nDiam))
            miInsert.Parameters.Add(New OleDbParameter("OBSERVACION", eseEnsayo.sObserva))
            miInsert.Parameters.Add(New OleDbParameter("PROYECTO", eseEnsayo.sProye))
            miInsert.Parameters.Add(New OleDbParameter("VISTA", eseEnsayo.Vista.Observaciones))                                     ' Nombre del archivo donde se guarda la vista

            miInsert.ExecuteNonQuery()

            miInsert = Nothing
        Catch ex As Exception
            ' Once this point is reached the old header has already been deleted. An exception
            ' here therefore leaves the test with no IPA_AF row, and the function returns False.
            Exit Function
        End Try

        ' Each child table follows the same pattern: delete all rows for nID, and only if that
        ' delete succeeds, insert the current data. The next table is handled inside the Else, so
        ' one failed delete skips every later table and falls through to Return False.
        sOrden = "DELETE FROM [IPA_AFC] WHERE [ID_AF] = " & nID.ToString & ";"
        If Not ejecutaComando(esaConexion, sOrden) Then
            ' No metemos la variable en la COLA
        Else
            Try
                If esaConexion.Conexion.State <> ConnectionState.Open Then esaConexion.refrescaConexion("")

                ' IPA_AFC holds a single row per test with the three coefficients nAACc, nBBCc and
                ' nNNCc.
                sOrden = "INSERT INTO [IPA_AFC] (ID_AF,AA,BB,NN) VALUES (?,?,?,?);"

                miInsert = esaConexion.Conexion.CreateCommand
                miInsert.CommandText = sOrden

                miInsert.Parameters.Add(New OleDbParameter("ID_AF", nID))
                miInsert.Parameters.Add(New OleDbParameter("AA", eseEnsayo.nAACc))
                miInsert.Parameters.Add(New OleDbParameter("BB", eseEnsayo.nBBCc))
                miInsert.Parameters.Add(New OleDbParameter("NN", eseEnsayo.nNNCc))

                miInsert.ExecuteNonQuery()

                miInsert = Nothing
            Catch ex As Exception
                Exit Function
            End Try

            sOrden = "DELETE FROM [IPA_AFQ] WHERE [ID_AF] = " & nID.ToString & ";"
            If Not ejecutaComando(esaConexion, sOrden) Then
                ' No metemos la variable en la COLA
            Else
                Try
                    If esaConexion.Conexion.State <> ConnectionState.Open Then esaConexion.refrescaConexion("")

                    sOrden = "INSERT INTO [IPA_AFQ] (ID_AF,ID_AFP,ORDEN,CAUDAL,DEPRESION) VALUES (?,?,?,?,?);"
                    ' IPA_AFQ gets one row per flow and drawdown pair of every point. Each row is
                    ' tagged with the point's IDE.
                    For Each miPunto In eseEnsayo.misPuntos
                        ' ORDEN restarts at 1 for each point. A point with three pairs writes
                        ' ORDEN 1, 2 and 3, and the next point starts again at 1.
                        nConta = 1
                        For Each miIntervalo In miPunto.aCauDes

                            miInsert = esaConexion.Conexion.CreateCommand
                            miInsert.CommandText = sOrden

                            miInsert.Parameters.Add(New OleDbParameter("ID_AF", nID))
                            miInsert.Parameters.Add(New OleDbParameter("ID_AFP", miPunto.IDE))
                            miInsert.Parameters.Add(New OleDbParameter("ORDEN", nConta))
                            ' In each aCauDes item, nDesde is stored as the flow (CAUDAL) and
                            ' nHasta as the drawdown (DEPRESION).
                            miInsert.Parameters.Add(New OleDbParameter("CAUDAL", miIntervalo.nDesde))
                            miInsert.Parameters.Add(New OleDbParameter("DEPRESION", miIntervalo.nHasta))

                            miInsert.ExecuteNonQuery()

                            miInsert = Nothing
                            nConta += 1
                        Next
                    Next
                Catch ex As Exception
                    Exit Function
                End Try

                sOrden = "DELETE FROM [IPA_AFE] WHERE [ID_AF] = " & nID.ToString & ";"
                If Not ejecutaComando(esaConexion, sOrden) Then
                    ' No metemos la variable en la COLA
                Else
                    Try
                        If esaConexion.Conexion.State <> ConnectionState.Open Then esaConexion.refrescaConexion("")

                        sOrden = "INSERT INTO [IPA_AFE] (ID_AF,ORDEN,TT,SS,PP) VALUES (?,?,?,?,?);"
                        ' Unlike IPA_AFQ, strata are numbered once across the whole test. Three
                        ' strata get ORDEN 1, 2 and 3, in the order of misEstratos.
                        nConta = 1
                        For Each miEstra In eseEnsayo.misEstratos
                            miInsert = esaConexion.Conexion.CreateCommand
                            miInsert.CommandText = sOrden

                            miInsert.Parameters.Add(New OleDbParameter("ID_AF", nID))
                            miInsert.Parameters.Add(New OleDbParameter("ORDEN", nConta))
                            ' Transmissivity, storage coefficient and bottom depth of each stratum
                            ' go to TT, SS and PP respectively.
                            miInsert.Parameters.Add(New OleDbParameter("TT", miEstra.Transmisividad))
                            miInsert.Parameters.Add(New OleDbParameter("SS", miEstra.CoefAlmacena))
                            miInsert.Parameters.Add(New OleDbParameter("PP", miEstra.ProfMuro))

                            miInsert.ExecuteNonQuery()

                            miInsert = Nothing
                            nConta += 1
                        Next
                    Catch ex As Exception
                        Exit Function
                    End Try
EstratosMetidos:
                    sOrden = "DELETE FROM [IPA_AFB1] WHERE [ID_AF] = " & nID.ToString & ";"
                    If Not ejecutaComando(esaConexion, sOrden) Then
                        ' No metemos la variable en la COLA
                    Else
                        Try
                            If esaConexion.Conexion.State <> ConnectionState.Open Then esaConexion.refrescaConexion("")

                            ' IPA_AFB1 holds one row per test with the recharge and cycle flags,
                            ' numAgnus, the cyclic flow and twelve monthly hour values. That is 17
                            ' placeholders for 17 parameters.
                            sOrden = "INSERT INTO [IPA_AFB1] (ID_AF,RECARGA,CICLO,ENANO,Q_LS,H_ENE,H_FEB,H_MAR,H_ABR,H_MAY,H_JUN,H_JUL,H_AGO,H_SEP,H_OCT,H_NOV,H_DIC) VALUES (?,?,?,?,?,?,?,?,?,?,?,?,?,?,?,?,?);"
                            miInsert = esaConexion.Conexion.CreateCommand
                            miInsert.CommandText = sOrden

                            miInsert.Parameters.Add(New OleDbParameter("ID_AF", nID))
                            miInsert.Parameters.Add(New OleDbParameter("RECARGA", eseEnsayo.bPozoRecarga))
                            miInsert.Parameters.Add(New OleDbParameter("CICLO", eseEnsayo.bCICLO))
                            miInsert.Parameters.Add(New OleDbParameter("ENANO", eseEnsayo.numAgnus))
                            miInsert.Parameters.Add(New OleDbParameter("Q_LS", eseEnsayo.caudalCiclico))
                            ' aHoraMes is read at indexes 1 to 12, January to December, so it must
                            ' reach index 12. Whatever sits at index 0 is never stored.
                            miInsert.Parameters.Add(New OleDbParameter("H_ENE", eseEnsayo.aHoraMes(1)))
                            miInsert.Parameters.Add(New OleDbParameter("H_FEB", eseEnsayo.aHoraMes(2)))
                            miInsert.Parameters.Add(New OleDbParameter("H_MAR", eseEnsayo.aHoraMes(3)))
                            miInsert.Parameters.Add(New OleDbParameter("H_ABR", eseEnsayo.aHoraMes(4)))
                            miInsert.Parameters.Add(New OleDbParameter("H_MAY", eseEnsayo.aHoraMes(5)))
                            miInsert.Parameters.Add(New OleDbParameter("H_JUN", eseEnsayo.aHoraMes(6)))
                            miInsert.Parameters.Add(New OleDbParameter("H_JUL", eseEnsayo.aHoraMes(7)))
                            miInsert.Parameters.Add(New OleDbParameter("H_AGO", eseEnsayo.aHoraMes(8)))
                            miInsert.Parameters.Add(New OleDbParameter("H_SEP", eseEnsayo.aHoraMes(9)))
                            miInsert.Parameters.Add(New OleDbParameter("H_OCT", eseEnsayo.aHoraMes(10)))
                            miInsert.Parameters.Add(New OleDbParameter("H_NOV", eseEnsayo.aHoraMes(11)))
                            miInsert.Parameters.Add(New OleDbParameter("H_DIC", eseEnsayo.aHoraMes(12)))

                            miInsert.ExecuteNonQuery()

                            miInsert = Nothing
                        Catch ex As Exception
                            Exit Function
                        End Try

                        sOrden = "DELETE FROM [IPA_AFB2] WHERE [ID_AF] = " & nID.ToString & ";"
                        If Not ejecutaComando(esaConexion, sOrden) Then
                            ' No metemos la variable en la COLA
                        Else
                            Try
                                If esaConexion.Conexion.State <> ConnectionState.Open Then esaConexion.refrescaConexion("")

                                sOrden = "INSERT INTO [IPA_AFB2] (ID_AF,ESCALON,HASTA,Q_LS) VALUES (?,?,?,?);"
                                ' Each item of aBombeo becomes one pumping step. ESCALON counts 1,
                                ' 2, 3 and so on in list order, HASTA comes from nHasta and Q_LS
                                ' from nDatoS.
                                nConta = 1
                                For Each miAcceso In eseEnsayo.aBombeo
                                    miInsert = esaConexion.Conexion.CreateCommand
                                    miInsert.CommandText = sOrden

                                    miInsert.Parameters.Add(New OleDbParameter("ID_AF", nID))
                                    miInsert.Parameters.Add(New OleDbParameter("ESCALON", nConta))
                                    miInsert.Parameters.Add(New OleDbParameter("HASTA", miAcceso.nHasta))
                                    miInsert.Parameters.Add(New OleDbParameter("Q_LS", miAcceso.nDatoS))

                                    miInsert.ExecuteNonQuery()

                                    miInsert = Nothing
                                    nConta += 1
                                Next
                            Catch ex As Exception
                                Exit Function
                            End Try
CaudalesGraduales:
                            sOrden = "DELETE FROM [IPA_AFP] WHERE [ID_AF] = " & nID.ToString & ";"
                            If Not ejecutaComando(esaConexion, sOrden) Then
                                ' No metemos la variable en la COLA
                            Else
                                Try
                                    ' The points are renumbered again before their own rows are
                                    ' written. The IPA_AFQ rows above took ID_AFP from the
                                    ' numbering done at the top, so both calls must give each
                                    ' point the same IDE for those rows to line up with IPA_AFP.
                                    eseEnsayo.renumeraPuntos()
                                    If esaConexion.Conexion.State <> ConnectionState.Open Then esaConexion.refrescaConexion("")

                                    sOrden = "INSERT INTO [IPA_AFP] (ID_AF,ID_AFP,C_HOJA_M,C_OCT_M,C_TOMA_M,XXX,YYY,QQQ,INI,DDD,MANAN) VALUES (?,?,?,?,?,?,?,?,?,?,?);"
                                    ' Here nConta only counts the points written, starting from 0,
                                    ' so after the loop it equals the number of points in
                                    ' misPuntos.
                                    nConta = 0
                                    For Each miPunto In eseEnsayo.misPuntos

                                        miInsert = esaConexion.Conexion.CreateCommand
                                        miInsert.CommandText = sOrden

                                        miInsert.Parameters.Add(New OleDbParameter("ID_AF", nID))
                                        miInsert.Parameters.Add(New OleDbParameter("ID_AFP", miPunto.IDE))
                                        miInsert.Parameters.Add(New OleDbParameter("C_HOJA_M", miPunto.Hoja))
                                        miInsert.Parameters.Add(New OleDbParameter("C_OCT_M", miPunto.Octante))
                                        miInsert.Parameters.Add(New OleDbParameter("C_TOMA_M", miPunto.Punto))
                                        ' Point positions are stored as the UTM coordinates X_UTM
                                        ' and Y_UTM.
                                        miInsert.Parameters.Add(New OleDbParameter("XXX", miPunto.X_UTM)) ' Mejor me lo meto en UTM
                                        miInsert.Parameters.Add(New OleDbParameter("YYY", miPunto.Y_UTM)) ' Mejor me lo meto en UTM
                                        miInsert.Parameters.Add(New OleDbParameter("QQQ", miPunto.Caudal))
                                        miInsert.Parameters.Add(New OleDbParameter("INI", miPunto.InicioBombeo))  ' El tiempo en minutos
                                        miInsert.Parameters.Add(New OleDbParameter("DDD", miPunto.Descenso))  ' Saco el DESCENSO SIN CORREGIR
                                        ' For ordinary points, MANAN is True only when the point's
                                        ' Tipo is MANANTIAL.
                                        miInsert.Parameters.Add(New OleDbParameter("MANAN", miPunto.Tipo = funHidro.funDeclara.tipo_captacion.MANANTIAL))

                                        miInsert.ExecuteNonQuery()

                                        miInsert = Nothing
                                        nConta += 1
                                    Next
                                    'Saco el Manantial para que venga en la lista de PUNTOS
                                    With eseEnsayo.elManantial
                                        ' The spring is written as one more point whose IDE is the
                                        ' point count plus one. With 4 points, nConta is 4 and the
                                        ' spring gets IDE 5. This IDE is assigned here, so the
                                        ' spring's measurements in IPA_AFM can only be written
                                        ' after this block.
                                        .IDE = nConta + 1
                                        miInsert = esaConexion.Conexion.CreateCommand
                                        miInsert.CommandText = sOrden

                                        miInsert.Parameters.Add(New OleDbParameter("ID_AF", nID))
                                        miInsert.Parameters.Add(New OleDbParameter("ID_AFP", .IDE))
                                        miInsert.Parameters.Add(New OleDbParameter("C_HOJA_M", .Hoja))
                                        miInsert.Parameters.Add(New OleDbParameter("C_OCT_M", .Octante))
                                        miInsert.Parameters.Add(New OleDbParameter("C_TOMA_M", .Punto))
                                        miInsert.Parameters.Add(New OleDbParameter("XXX", .X_UTM)) ' Mejor me lo meto en UTM
                                        miInsert.Parameters.Add(New OleDbParameter("YYY", .Y_UTM)) ' Mejor me lo meto en UTM
                                        miInsert.Parameters.Add(New OleDbParameter("QQQ", .Caudal))
                                        miInsert.Parameters.Add(New OleDbParameter("INI", .InicioBombeo))  ' El tiempo en minutos
                                        miInsert.Parameters.Add(New OleDbParameter("DDD", .Descenso))  ' Saco el DESCENSO SIN CORREGIR
                                        ' Unlike the ordinary points, the spring row never takes
                                        ' its MANAN flag from Tipo.
                                        miInsert.Parameters.Add(New OleDbParameter("MANAN", True))  ' Se guarda siempre marcado como manantial en la base de datos

                                        miInsert.ExecuteNonQuery()

                                        miInsert = Nothing
                                    End With

                                Catch ex As Exception
                                    Exit Function
                                End Try
                                'En este punto ya tengo metido todos los puntos del ensayo
                                '
                                sOrden = "DELETE FROM [IPA_AFM] WHERE [ID_AF] = " & nID.ToString & ";"
                                If Not ejecutaComando(esaConexion, sOrden) Then
                                    ' No metemos la variable en la COLA
                                Else
                                    Try
                                        If esaConexion.Conexion.State <> ConnectionState.Open Then esaConexion.refrescaConexion("")

                                        ' IPA_AFM stores the time-level readings of each point,
                                        ' and then of the spring, keyed by ID_AF and the point
                                        ' IDE.
                                        sOrden = "INSERT INTO [IPA_AFM] (ID_AF,ID_AFP,TR_MIN,PNP_M,OBSERVACIO,GRF) VALUES (?,?,?,?,?,?);"
                                        For Each miPunto In eseEnsayo.misPuntos
                                            ' Points whose HayMedidas is False contribute no rows
                                            ' to IPA_AFM.
                                            If miPunto.HayMedidas Then
                                                For Each miMedida As funDeclara.oMedida In miPunto.LasMedidas
                                                    ' A reading is written if its level is numeric or
                                                    ' its remark is not blank. Level "12.5" with an
                                                    ' empty remark is written, level "" with remark
                                                    ' "seco" is written, and both empty is skipped. VB's
                                                    ' Or evaluates both sides, so Observa is trimmed
                                                    ' even when Nivel is numeric. An Observa of Nothing
                                                    ' therefore throws, and the Catch makes the function
                                                    ' return False.
                                                    If IsNumeric(miMedida.Nivel) Or miMedida.Observa.Trim <> "" Then
                                                        miInsert = esaConexion.Conexion.CreateCommand
                                                        miInsert.CommandText = sOrden

                                                        miInsert.Parameters.Add(New OleDbParameter("ID_AF", nID))
                                                        miInsert.Parameters.Add(New OleDbParameter("ID_AFP", miPunto.IDE))
                                                        miInsert.Parameters.Add(New OleDbParameter("TR_MIN", miMedida.Minu))
                                                        ' The level goes through compruebaNulo_y_Num, while
                                                        ' the minutes, remark and Util flag go in directly.
                                                        miInsert.Parameters.Add(compruebaNulo_y_Num("PNP_M", miMedida.Nivel))
                                                        miInsert.Parameters.Add(New OleDbParameter("OBSERVACIO", miMedida.Observa))
                                                        miInsert.Parameters.Add(New OleDbParameter("GRF", miMedida.Util))

                                                        miInsert.ExecuteNonQuery()

                                                        miInsert = Nothing
                                                    End If
                                                Next
                                            End If
                                        Next
                                        ' The spring's readings use the .IDE assigned in the
                                        ' IPA_AFP block, so they attach to the same ID_AFP as the
                                        ' spring's point row.
                                        With eseEnsayo.elManantial
                                            If .HayMedidas Then
                                                For Each miMedida As funDeclara.oMedida In .LasMedidas
                                                    If IsNumeric(miMedida.Nivel) Or miMedida.Observa.Trim <> "" Then
                                                        miInsert = esaConexion.Conexion.CreateCommand
                                                        miInsert.CommandText = sOrden

                                                        miInsert.Parameters.Add(New OleDbParameter("ID_AF", nID))
                                                        miInsert.Parameters.Add(New OleDbParameter("ID_AFP", .IDE))
                                                        miInsert.Parameters.Add(New OleDbParameter("TR_MIN", miMedida.Minu))
                                                        miInsert.Parameters.Add(compruebaNulo_y_Num("PNP_M", miMedida.Nivel))
                                                        miInsert.Parameters.Add(New OleDbParameter("OBSERVACIO", miMedida.Observa))
                                                        miInsert.Parameters.Add(New OleDbParameter("GRF", miMedida.Util))

                                                        miInsert.ExecuteNonQuery()

                                                        miInsert = Nothing
                                                    End If
                                                Next
                                            End If
                                        End With

                                    Catch ex As Exception
                                        Exit Function
                                    End Try
MedidasGraficoMetidas:
                                    sOrden = "DELETE FROM [IPA_AFO] WHERE [ID_AF] = " & nID.ToString & ";"
                                    If Not ejecutaComando(esaConexion, sOrden) Then
                                        ' No metemos la variable en la COLA
                                    Else
                                        Try
                                            If esaConexion.Conexion.State <> ConnectionState.Open Then esaConexion.refrescaConexion("")

                                            ' IPA_AFO gets one row per interpretation in
                                            ' misInterpreta, with 49 columns bound in the order
                                            ' listed. ORDEN numbers the interpretations 1, 2, 3
                                            ' and so on across the test.
                                            sOrden = "INSERT INTO [IPA_AFO] (ID_AF,ID_AFP,ORDEN,TT,SS,Rp,Pc,BB,NN,H0,BH,ZP,LP,Z,DFLU,PEND,INSIG,BETA,VCAP,REF,RINF,R2,T2,SITBAR1,SITBAR2,SITBAR3,SITBAR4,XX11,YY11,XX21,YY21,XX12,YY12,XX22,YY22,XX31,YY31,PECA,DUPUIT,ALMA,MODO,Qct,BARRA,CAMPO,ESTRA,AFECC,PARCIAL,INCLINA,OBSERVACION) VALUES (?,?,?,?,?,?,?,?,?,?,?,?,?,?,?,?,?,?,?,?,?,?,?,?,?,?,?,?,?,?,?,?,?,?,?,?,?,?,?,?,?,?,?,?,?,?,?,?,?);"
                                            nConta = 1
                                            For Each Item In eseEnsayo.misInterpreta
                                                ' For AFECC interpretations, SS is forced to 0.001
                                                ' and TT is derived from nDIF. For example, nDIF 500
                                                ' gives TT 500 × 0.001 = 0.5. The values are written
                                                ' into the Item itself, so the in-memory
                                                ' interpretation keeps them after saving.
                                                If Item.bAFECC Then  ' Si es direccion AFECCION le pongo los valores preestablecidos para que lo guarden en la tabla del Access
                                                    Item.nSS = 1 / 1000
                                                    Item.nTT = Item.nDIF * Item.nSS
                                                End If

                                                miInsert = esaConexion.Conexion.CreateCommand
                                                miInsert.CommandText = sOrden

                                                miInsert.Parameters.Add(New OleDbParameter("ID_AF", nID))
                                                ' The observation point is stored by its IDE, which
                                                ' only matches IPA_AFP if PuntoObserva is one of the
                                                ' renumbered points or the spring.
                                                miInsert.Parameters.Add(New OleDbParameter("ID_AFP", Item.PuntoObserva.IDE))
                                                miInsert.Parameters.Add(New OleDbParameter("ORDEN", nConta))
                                                miInsert.Parameters.Add(New OleDbParameter("TT", Item.nTT))
                                                miInsert.Parameters.Add(New OleDbParameter("SS", Item.nSS))
                                                miInsert.Parameters.Add(New OleDbParameter("Rp", Item.nRp))
                                                miInsert.Parameters.Add(New OleDbParameter("Pc", Item.nPc))
                                                miInsert.Parameters.Add(New OleDbParameter("BB", Item.nBB))
                                                miInsert.Parameters.Add(New OleDbParameter("NN", Item.nNN))
                                                miInsert.Parameters.Add(New OleDbParameter("H0", Item.nH0))
                                                miInsert.Parameters.Add(New OleDbParameter("BH", Item.nBH))
                                                miInsert.Parameters.Add(New OleDbParameter("ZP", Item.nZP))
                                                miInsert.Parameters.Add(New OleDbParameter("LP", Item.nLP))
                                                miInsert.Parameters.Add(New OleDbParameter("Z", Item.nZ))
                                                miInsert.Parameters.Add(New OleDbParameter("DFLU", Item.nDFLU))
                                                miInsert.Parameters.Add(New OleDbParameter("PEND", Item.nPEND))
                                                miInsert.Parameters.Add(New OleDbParameter("INSIG", Item.nINSIG))
                                                miInsert.Parameters.Add(New OleDbParameter("BETA", Item.nBETA))
                                                miInsert.Parameters.Add(New OleDbParameter("VCAP", Item.nVCAP))
                                                miInsert.Parameters.Add(New OleDbParameter("REF", Item.nREF))
                                                miInsert.Parameters.Add(New OleDbParameter("RINF", Item.nRINF))
                                                miInsert.Parameters.Add(New OleDbParameter("R2", Item.nR2))
                                                miInsert.Parameters.Add(New OleDbParameter("T2", Item.nT2))
                                                miInsert.Parameters.Add(New OleDbParameter("SITBAR1", Item.bSITBAR1))
                                                miInsert.Parameters.Add(New OleDbParameter("SITBAR2", Item.bSITBAR2))
                                                miInsert.Parameters.Add(New OleDbParameter("SITBAR3", Item.bSITBAR3))
                                                miInsert.Parameters.Add(New OleDbParameter("SITBAR4", Item.bSITBAR4))
                                                miInsert.Parameters.Add(New OleDbParameter("XX11", Item.XX11))
                                                miInsert.Parameters.Add(New OleDbParameter("YY11", Item.YY11))
                                                miInsert.Parameters.Add(New OleDbParameter("XX21", Item.XX21))
                                                miInsert.Parameters.Add(New OleDbParameter("YY21", Item.YY21))
                                                miInsert.Parameters.Add(New OleDbParameter("XX12", Item.XX12))
                                                miInsert.Parameters.Add(New OleDbParameter("YY12", Item.YY12))
                                                miInsert.Parameters.Add(New OleDbParameter("XX22", Item.XX22))
                                                miInsert.Parameters.Add(New OleDbParameter("YY22", Item.YY22))
                                                miInsert.Parameters.Add(New OleDbParameter("XX31", Item.XX31))
                                                miInsert.Parameters.Add(New OleDbParameter("YY31", Item.YY31))
                                                miInsert.Parameters.Add(New OleDbParameter("PECA", Item.bPECA))
                                                miInsert.Parameters.Add(New OleDbParameter("DUPUIT", Item.bDUPUIT))
                                                miInsert.Parameters.Add(New OleDbParameter("ALMA", Item.bALMA))
                                                miInsert.Parameters.Add(New OleDbParameter("MODO", Item.MODO))   '  tipoCalculo
                                                miInsert.Parameters.Add(New OleDbParameter("Qct", Item.bQct))
                                                miInsert.Parameters.Add(New OleDbParameter("BARRA", Item.nBARRA))
                                                miInsert.Parameters.Add(New OleDbParameter("CAMPO", Item.bCAMPO))
                                                miInsert.Parameters.Add(New OleDbParameter("ESTRA", Item.bESTRA))
                                                miInsert.Parameters.Add(New OleDbParameter("AFECC", Item.bAFECC))
                                                miInsert.Parameters.Add(New OleDbParameter("PARCIAL", Item.bParcial))  ' tipoPozo
                                                miInsert.Parameters.Add(New OleDbParameter("INCLINA", Item.bInclina))
                                                miInsert.Parameters.Add(New OleDbParameter("OBSERVACION", Item.sObserva))

                                                miInsert.ExecuteNonQuery()

                                                miInsert = Nothing
                                                nConta += 1
                                            Next
                                        Catch ex As Exception
                                            Exit Function
                                        End Try
ChotillosGraficosMetidos:
                                        ' ID_IPA_AF gets one link row per ordinary point. Each row
                                        ' repeats the pumping well's codes and the start date next
                                        ' to the point's IDE and codes. The spring is not included
                                        ' here.
                                        sOrden = "DELETE FROM [ID_IPA_AF] WHERE [ID_AF] = " & nID.ToString & ";"
                                        If Not ejecutaComando(esaConexion, sOrden) Then
                                            ' No metemos la variable en la COLA
                                        Else
                                            Try
                                                If esaConexion.Conexion.State <> ConnectionState.Open Then esaConexion.refrescaConexion("")

                                                sOrden = "INSERT INTO [ID_IPA_AF] (ID_AF,C_HOJA,C_OCT,C_TOMA,F_INICIO,ID_AFP,C_HOJA_M,C_OCT_M,C_TOMA_M) VALUES (?,?,?,?,?,?,?,?,?);"
                                                For Each miPunto In eseEnsayo.misPuntos

                                                    miInsert = esaConexion.Conexion.CreateCommand
                                                    miInsert.CommandText = sOrden

                                                    miInsert.Parameters.Add(New OleDbParameter("ID_AF", nID))
                                                    miInsert.Parameters.Add(New OleDbParameter("C_HOJA", eseEnsayo.PozoBombeo.Hoja))             ' hoja_fun muchos como variables, no vale
                                                    miInsert.Parameters.Add(New OleDbParameter("C_OCT", eseEnsayo.PozoBombeo.Octante))           ' octante_fun muchos como variables, no vale
                                                    miInsert.Parameters.Add(New OleDbParameter("C_TOMA", eseEnsayo.PozoBombeo.Punto))            ' punto_fun muchos como variables, no vale
                                                    miInsert.Parameters.Add(New OleDbParameter("F_INICIO", eseEnsayo.FechaInicio))

                                                    miInsert.Parameters.Add(New OleDbParameter("ID_AFP", miPunto.IDE))
                                                    miInsert.Parameters.Add(New OleDbParameter("C_HOJA_M", miPunto.Hoja))
                                                    miInsert.Parameters.Add(New OleDbParameter("C_OCT_M", miPunto.Octante))
                                                    miInsert.Parameters.Add(New OleDbParameter("C_TOMA_M", miPunto.Punto))

                                                    miInsert.ExecuteNonQuery()

                                                    miInsert = Nothing
                                                Next
                                            Catch ex As Exception
                                                Exit Function
                                            End Try

                                            ' Returning True is reached only after all ten tables
                                            ' have been rewritten. Every other path ends in Exit
                                            ' Function or the final Return False.
                                            Return True
                                        End If ' ID_IPA_AF
                                    End If ' IPA_AFO
                                End If ' IPA_AFM
                            End If ' IPA_AFP
                        End If ' IPA_AFB2
                    End If ' IPA_AFB1
                End If ' IPA_AFE
            End If ' IPA_AFQ
        End If ' IPA_AFC
        '=======================================================================================
        '
        Return False
    End Function

End Module
