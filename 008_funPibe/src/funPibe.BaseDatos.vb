' Reads pumping-test databases that come in several schema layouts, identifies the layout by which
' tables and fields exist, and then picks the matching SQL and loader. numVersion is the hub:
' sacaConsulta, sacaVar and pasaDatosEntreBDs call it first, and its number selects both the
' listing query text and the sacaVarAux branch that builds a clsEnsayoBombeo. pasaDatosEntreBDs
' runs the import listing, loads each listed test through sacaVarAux and writes it to the
' destination with meteVar_3. _pasaTablasDesdeVersion300 copies tables directly instead. sacaVar
' adds post-load fixes to point distances and stratum depths, and preparaMatriz trims or extends a
' measurement list against the last pumping step's nHasta.
Imports braraZo
Imports funGene
Imports funGene.funADO
Imports funGene.funGeneGUI
Imports funGene.funMates
Imports funGene.funTipos
Imports funHidro
Imports funHidro.modAcuif
Imports funHidro.modEnsayosBombeo

Partial Public Module funPibe


#Region " importacion"

#End Region '(amarillo) funciones relativas a la importacion

#Region " EXPORTACION"
#End Region '(naranja) funciones relativas a la exportacion

#Region " Combos "

#End Region

#Region " Adodb "

    ''' <summary>
    ''' Counts the rows of IPA_AF by loading the whole table. Returns -1 when SacaTabla gives
    ''' Nothing or any exception is raised, so a failed read can be told apart from an empty table,
    ''' which gives 0.
    ''' </summary>
    Public Function numAforos(ByVal esaConexion As clsConexBD) As Integer

        Try
            Dim laTabla As DataTable
            laTabla = SacaTabla(esaConexion.Conexion, _
             "SELECT * FROM [" & "IPA_AF" & "];")
            If Not laTabla Is Nothing Then
                Return laTabla.Rows.Count
            End If
        Catch ex As Exception
            'acabado nada más
        End Try
        Return -1
    End Function

    ''' <summary>
    ''' Returns a schema number based on which tables and fields exist: 320, 300, 201, 200, 199,
    ''' 100, or 0 when no table set is complete. The checks run from the largest table set to the
    ''' smallest because each later set is a subset of an earlier one, so testing a smaller set
    ''' first would classify a newer database as an older one.
    ''' </summary>
    Private Function numVersion(ByVal miConex As OleDb.OleDbConnection) As Integer


        If ExisteTabla(miConex, _
                New String() {"IPA_AF", "IPA_AFB1", "IPA_AFB2", "IPA_AFC", _
                              "IPA_AFE", "IPA_AFM", "IPA_AFO", "IPA_AFP", _
                              "IPA_AFQ", "PROV", "PROYECTOS", "TM", "TOMA"}) Then

            ' With all thirteen tables present, the DDD field in IPA_AFP alone separates 320 from
            ' 300. For example, a database with every table but no DDD yields 300.
            If ExisteCampo(miConex, _
                          "IPA_AFP", _
                          New String() {"DDD"}) Then

                Return 320
            Else
                Return 300
            End If
        End If


        ' These are the same tables as above without IPA_AFB1 and IPA_AFB2, and this check is
        ' reached only when the thirteen-table check failed.
        If ExisteTabla(miConex, _
       New String() {"IPA_AF", "IPA_AFC", "IPA_AFE", "IPA_AFM", _
                     "IPA_AFO", "IPA_AFP", "IPA_AFQ", "PROV", "PROYECTOS", "TM", "TOMA"}) Then


            ' Giving 201 needs all four listed fields in IPA_AFC; missing any one of them gives
            ' 200.
            If ExisteCampo(miConex, _
                           "IPA_AFC", _
                           New String() {"C_HOJA", "C_OCT", "C_TOMA", "F_INICIO"}) Then

                Return 201
            Else
                Return 200
            End If

        Else

            ' The seven IPA tables alone, without TOMA, PROV, TM or PROYECTOS, give 199.
            If ExisteTabla(miConex, _
        New String() {"IPA_AF", "IPA_AFC", "IPA_AFE", "IPA_AFM", _
                      "IPA_AFO", "IPA_AFP", "IPA_AFQ"}) Then
                Return 199
            End If


            ' This separate table family is checked last. A result of 0 makes sacaVar keep asking
            ' for a connection and makes sacaConsulta return an empty query.
            If ExisteTabla(miConex, _
                New String() {"TP_PUNTOS", "TS_CAU", "TS_CUR", _
                              "TS_EST", "TS_OPT", "TS_QDD"}) Then

                Return 100
            Else
                Return 0
            End If
        End If



    End Function


    ''' <summary>
    ''' Copies a version-300 database into the destination file: eleven tables whole via
    ''' copiaTablaCompletaAccess, then IPA_AFB2, IPA_AFM and IPA_AFP row by row with explicit INSERT
    ''' statements. Any failed copy or insert returns False at once and leaves what was already
    ''' written in place. For any nVer other than 300 nothing is done, and the function ends with
    ''' the Boolean default, False.
    ''' </summary>
    Friend Function _pasaTablasDesdeVersion300(ByVal miConexOri As clsConexBD, _
                         ByVal oArchiDes As clsArchivo, _
                         ByVal nVer As Integer) As Boolean

        Dim laConsulta As String
        Dim elReg As DataRow
        Dim laTabla As DataTable
        ' This destination connection, built with user admin and an empty password, carries the
        ' INSERT statements, while the whole-table copies receive oArchiDes itself.
        Dim miConexDes As New clsConexBD(oArchiDes, "admin", "")

        If nVer = 300 Then

            Dim lasTablas() As String = New String() {"IPA_AF", "IPA_AFC", "IPA_AFQ", "IPA_AFE", _
                                                      "IPA_AFB1", "IPA_AFO", "ID_IPA_AF", _
                                                      "TOMA", "PROYECTOS", "PROV", "TM"}
            Dim laTablaNom As String

            ' The first failed whole-table copy returns False before any row-by-row table is
            ' touched.
            For Each laTablaNom In lasTablas
                If Not copiaTablaCompletaAccess(miConexOri, oArchiDes, laTablaNom, True) Then Return False
            Next


            laTabla = SacaTabla(miConexOri.Conexion, "SELECT * FROM [IPA_AFB2];")
            If Not laTabla Is Nothing AndAlso laTabla.Rows.Count > 0 Then
                For Each elReg In laTabla.Rows
                    ' Text columns have single quotes doubled so a value containing an apostrophe
                    ' stays inside its SQL literal; numeric columns go through numSql.
                    laConsulta = "INSERT INTO [IPA_AFB2] (ID_AF,ESCALON,DESDE,HASTA,Q_LS,OBSERVACION) VALUES (" & _
                        numSql(elReg("ID_AF")) & "," & _
                        numSql(elReg("ESCALON")) & "," & _
                        numSql(elReg("DESDE")) & "," & _
                        numSql(elReg("HASTA")) & "," & _
                        numSql(elReg("Q_LS")) & ",'" & _
                        elReg("OBSERVACION").ToString.Replace("'", "''") & "');"
                    If Not ejecutaComando(miConexDes.Conexion, laConsulta) Then Return False
                Next
            End If


            laTabla = SacaTabla(miConexOri.Conexion, "SELECT * FROM [IPA_AFM];")
            If Not laTabla Is Nothing AndAlso laTabla.Rows.Count > 0 Then
                For Each elReg In laTabla.Rows
                    laConsulta = "INSERT INTO [IPA_AFM] (ID_AF,ID_AFP,TR_MIN,PNP_M,OBSERVACIO,GRF) VALUES (" & _
                        numSql(elReg("ID_AF")) & "," & _
                        numSql(elReg("ID_AFP")) & "," & _
                        numSql(elReg("TR_MIN")) & "," & _
                        numSql(elReg("PNP_M")) & ",'" & _
                        elReg("OBSERVACIO").ToString.Replace("'", "''") & "'," & _
                        numSql(elReg("GRF")) & ");"
                    If Not ejecutaComando(miConexDes.Conexion, laConsulta) Then Return False
                Next
            End If


            laTabla = SacaTabla(miConexOri.Conexion, "SELECT * FROM [IPA_AFP];")
            If Not laTabla Is Nothing AndAlso laTabla.Rows.Count > 0 Then
                For Each elReg In laTabla.Rows
                    ' numVersion returns 300 exactly when IPA_AFP lacks DDD, so the source has no
                    ' DDD value and every copied row gets the literal 0 for that column.
                    laConsulta = "INSERT INTO [IPA_AFP] (ID,ID_AF,C_HOJA_M,C_OCT_M,C_TOMA_M,CODIGO,XXX,YYY,QQQ,INI,DDD) VALUES (" & _
                        numSql(elReg("ID")) & "," & _
                        numSql(elReg("ID_AF")) & ",'" & _
                        elReg("C_HOJA_M").ToString.Replace("'", "''") & "','" & _
                        elReg("C_OCT_M").ToString.Replace("'", "''") & "','" & _
                        elReg("C_TOMA_M").ToString.Replace("'", "''") & "','" & _
                        elReg("CODIGO").ToString.Replace("'", "''") & "'," & _
                        numSql(elReg("XXX")) & "," & _
                        numSql(elReg("YYY")) & "," & _
                        numSql(elReg("QQQ")) & "," & _
                        numSql(elReg("INI")) & ",0);"
                    If Not ejecutaComando(miConexDes.Conexion, laConsulta) Then Return False
                Next
            End If

            Return True
        End If

    End Function

    ''' <summary>
    ''' Formats a value for embedding in SQL. Nothing or DBNull becomes the keyword NULL, and
    ''' everything else is written with invariant culture, so 3.5 becomes "3.5" rather than "3,5",
    ''' which in a comma-separated VALUES list would read as two values.
    ''' </summary>
    Private Function numSql(ByVal elValor As Object) As String
        If elValor Is Nothing OrElse IsDBNull(elValor) Then Return "NULL"
        Return Convert.ToString(elValor, System.Globalization.CultureInfo.InvariantCulture)
    End Function


    ''' <summary>
    ''' Imports every test listed by the source's R_ENSAYO_IMPORTAR query into the destination file
    ''' while showing a cancellable progress form. Returns True only when the loop finishes with no
    ''' exception and no cancel. A cancel or an exception leaves the tests already written in place
    ''' and returns False. Once shown, the form is closed in all three outcomes.
    ''' </summary>
    Friend Function pasaDatosEntreBDs(ByVal miConexOri As clsConexBD, _
                         ByVal oArchiDes As clsArchivo) As Boolean

        Dim esteEnsayo As clsEnsayoBombeo = Nothing

        Dim miConexDes As New clsConexBD(oArchiDes, "admin", "")
        Dim laTabla As DataTable

        Dim nVersionOri, x1, nReg, nRegTotal, nPorcen As Integer
        Dim laConsulta As String
        Dim elReg As DataRow

        Dim elTitulo As String

        Dim miFormulario As frmBarraProgreso

        nVersionOri = numVersion(miConexOri.Conexion)
        elTitulo = APLI_PIBE_AVISO85
        pasaDatosEntreBDs = False
        ' Layouts numbered 200 and above carry TOMA and PROYECTOS, which are copied whole before
        ' any test is written; lower layouts lack these tables.
        If nVersionOri >= 200 Then

            If Not copiaTablaCompletaAccess(miConexOri, oArchiDes, _
                                            "TOMA", True) Then Return False

            If Not copiaTablaCompletaAccess(miConexOri, oArchiDes, _
                                            "PROYECTOS", True) Then Return False

        End If


        ' sacaConsulta detects the source version again for this option. A version with no
        ' matching query, such as 0, yields an empty string and the import stops here.
        laConsulta = sacaConsulta(registroDesdeBD.R_ENSAYO_IMPORTAR, _
                              miConexOri.Conexion)

        If Trim(laConsulta) = "" Then Return False
        laTabla = SacaTabla(miConexOri.Conexion, laConsulta)
        If laTabla Is Nothing OrElse laTabla.Rows.Count <= 0 Then Return False

        miFormulario = New frmBarraProgreso

        With miFormulario
            .Titulo = elTitulo
            .Aviso = APLI_GENE_AVISO87 & "."
            .BarraAvance = 0
            .Show()
        End With


        Try


            nReg = 0
            nRegTotal = laTabla.Rows.Count

            For Each elReg In laTabla.Rows

                ' DoEvents lets the progress form process its pending input so that CortaYa can
                ' change before it is read.
                Application.DoEvents()
                If miFormulario.CortaYa Then
                    ' Jumping to FinFor skips setting the result to True, so a cancelled import
                    ' returns False.
                    GoTo FinFor
                End If

                nReg += 1

                miFormulario.Aviso = nReg & " " & APLI_GENE_ITEM_PREPOSI_DE & " " & _
                    nRegTotal & " " & APLI_PIBE_ITEM_ENSAYOS.ToLower()

                ' Division with / gives a Double that is rounded on assignment to Integer: record
                ' 1 of 3 gives 33.33, shown as 33, and record 2 of 3 gives 66.67, shown as 67.
                nPorcen = nReg * 100 / nRegTotal
                miFormulario.BarraAvance = nPorcen : miFormulario.BarraRotulo = nPorcen.ToString & " " & "%"
                ' Column 0 is the ID alias that the version-detected queries (100, 199, and 200
                ' and above) put first. The same value is passed as both nIde and nIdp.
                x1 = elReg(0)
                esteEnsayo = sacaVarAux(miConexOri, nVersionOri, x1, x1)
                ' A test that sacaVarAux cannot load is skipped without notice; IDE is set to 0
                ' before meteVar_3 writes the test to the destination.
                If Not esteEnsayo Is Nothing Then
                    esteEnsayo.IDE = 0
                    meteVar_3(miConexDes, esteEnsayo)
                End If

            Next

            pasaDatosEntreBDs = True
        Catch ex As Exception

        End Try


FinFor:

        ' Execution arrives here after normal completion, after a cancel, and after an exception
        ' inside the loop, because that exception is caught and ignored.
        Application.DoEvents()
        miFormulario.Aviso = APLI_GENE_AVISO102

        miFormulario.cerrarMe()
        miFormulario = Nothing

    End Function

#End Region


#Region " ENSAYOS "

    ''' <summary>
    ''' Builds the SQL that lists tests for a schema version, or rows of TOMA with TIPO 'B' for
    ''' version 11. Opening and importing detect the version from the connection; any other option's
    ''' numeric value is used directly as the version. Versions that match no Case, such as 0 or 101
    ''' to 198, return an empty string, which callers treat as failure.
    ''' </summary>
    Public Function sacaConsulta(ByVal nOpcion As registroDesdeBD, oConexion As OleDb.OleDbConnection) As String

        Dim nVer As Integer
        sacaConsulta = ""
        If nOpcion = registroDesdeBD.R_ENSAYO_ABRIR Or _
            nOpcion = registroDesdeBD.R_ENSAYO_IMPORTAR Then

            nVer = numVersion(oConexion)
        Else
            nVer = nOpcion
        End If


        Dim losOrd As String
        Select Case nVer

            Case 11
                'necesito estos campos por si elijo
                'alguno de los ordens por encima de la selección
                losOrd = "[" & "C_HOJA" & "],[" & "C_OCT" & "],[" & "C_TOMA" & "],[" & "NOMBRE" & "]"

                ' The LEFT JOINs keep every TOMA row even without a matching TM or PROV entry; the
                ' columns aliased by APLI_HIDRO_PROVINCIA and APLI_HIDRO_MUNICIPIO then come back
                ' null.
                sacaConsulta = "SELECT " & _
                    "TOMA.C_HOJA,TOMA.C_OCT,TOMA.C_TOMA,TOMA.NOMBRE,TOMA.X_UTM,TOMA.Y_UTM,TOMA.HUSO,TOMA.Z," & _
                        "TOMA.C_PROV,PROV.DESCRI AS " & APLI_HIDRO_PROVINCIA & _
                        ",TOMA.C_TM,TM.DESCRI     AS " & APLI_HIDRO_MUNICIPIO & _
                        " FROM (TOMA LEFT JOIN TM ON (TOMA.C_TM = TM.C_TM) AND " & _
                        "(TOMA.C_PROV = TM.C_PROV)) LEFT JOIN PROV ON TM.C_PROV = PROV.C_PROV" & _
                        " WHERE TOMA.TIPO = 'B'" & _
                        " ORDER BY " & losOrd & ";"

            Case 100
                ' CODIGO joins C_HOJA, C_OCT and C_TOMA with +, and in Access SQL a null part
                ' makes the whole CODIGO null.
                sacaConsulta = "SELECT TS_OPT.ID AS ID,TP_PUNTOS.C_HOJA,TP_PUNTOS.C_OCT," & _
                            "TP_PUNTOS.C_TOMA,TP_PUNTOS.NOMBRE AS DENOMINACION," & _
                            "TS_OPT.FECHA," & _
                            "TS_OPT.IDP," & _
                            "TP_PUNTOS.NOMBRE," & _
                            "TP_PUNTOS.X_UTM," & _
                            "TP_PUNTOS.Y_UTM," & _
                            "TA_PRO.DESCRI AS " & APLI_HIDRO_PROVINCIA & _
                            ",TA_MUN.DESCRI AS " & APLI_HIDRO_MUNICIPIO & _
                            ",TP_PUNTOS.C_HOJA + TP_PUNTOS.C_OCT + TP_PUNTOS.C_TOMA " & _
                              "AS CODIGO " & _
                            "FROM ((TS_OPT LEFT JOIN TP_PUNTOS ON " & _
                                  " (TS_OPT.IDP = TP_PUNTOS.ID)) LEFT JOIN TA_PRO ON  " & _
                                  " TP_PUNTOS.C_PROV = TA_PRO.C_PROV) LEFT JOIN TA_MUN ON " & _
                                  " (TP_PUNTOS.C_TM = TA_MUN.C_TM) AND (TP_PUNTOS.C_PROV = TA_MUN.C_PROV)" & _
                                  "ORDER BY TP_PUNTOS.C_HOJA,TP_PUNTOS.C_OCT,TP_PUNTOS.C_TOMA,TS_OPT.FECHA,TP_PUNTOS.NOMBRE;"

            ' Layout 199 has no TOMA, PROV or TM tables, so only IPA_AF columns are listed.
            Case 199
                sacaConsulta = "SELECT IPA_AF.ID AS ID,IPA_AF.C_HOJA,IPA_AF.C_OCT,IPA_AF.C_TOMA," & _
                     "IPA_AF.NOMBRE AS DENOMINACION," & _
                     "IPA_AF.F_INICIO AS FECHA" & _
                     ",IPA_AF.C_HOJA + IPA_AF.C_OCT + IPA_AF.C_TOMA " & _
               "AS CODIGO " & _
                  "FROM IPA_AF" & _
                     " ORDER BY IPA_AF.C_HOJA,IPA_AF.C_OCT,IPA_AF.C_TOMA,IPA_AF.F_INICIO,IPA_AF.NOMBRE;"

            ' The join matches TOMA on all three code columns; a test with no matching TOMA row
            ' still appears, with null TOMA fields.
            Case Is >= 200
                sacaConsulta = "SELECT IPA_AF.ID AS ID,IPA_AF.C_HOJA,IPA_AF.C_OCT,IPA_AF.C_TOMA," & _
                     "IPA_AF.NOMBRE AS DENOMINACION," & _
                     "IPA_AF.F_INICIO AS FECHA" & _
                     ",TOMA.NOMBRE" & _
                     ",TOMA.X_UTM" & _
                     ",TOMA.Y_UTM" & _
                     ",PROV.DESCRI AS " & APLI_HIDRO_PROVINCIA & _
                     ",TM.DESCRI   AS " & APLI_HIDRO_MUNICIPIO & _
                     ",IPA_AF.C_HOJA + IPA_AF.C_OCT + IPA_AF.C_TOMA " & _
               "AS CODIGO " & _
                  "FROM ((IPA_AF LEFT JOIN TOMA ON " & _
                     " (IPA_AF.C_TOMA = TOMA.C_TOMA) AND (IPA_AF.C_OCT = TOMA.C_OCT) AND " & _
                     "(IPA_AF.C_HOJA = TOMA.C_HOJA)) LEFT JOIN PROV ON  " & _
                     " TOMA.C_PROV = PROV.C_PROV) LEFT JOIN TM ON " & _
                     " (TOMA.C_TM = TM.C_TM) AND (TOMA.C_PROV = TM.C_PROV)" & _
                     "ORDER BY IPA_AF.C_HOJA,IPA_AF.C_OCT,IPA_AF.C_TOMA,IPA_AF.F_INICIO,IPA_AF.NOMBRE;"

        End Select


    End Function

    ''' <summary>
    ''' Loads one test for display. It first makes sure a recognised database is connected, then
    ''' loads the test through sacaVarAux, then fixes point distances and stratum depths. While
    ''' numVersion gives 0, it calls conexionBDA and asks Yes/No: No returns Nothing, and Yes
    ''' retries. A wait cursor and a notice form are shown during the load, and the cursor is
    ''' restored at the end.
    ''' </summary>
    Public Function sacaVar(ByVal esaConexion As clsConexBD, _
           ByVal bLaUltima As Boolean, _
           ByVal nIde As Integer, ByVal nIdp As Integer) As clsEnsayoBombeo

        Dim bHayConex As Boolean
        Dim elCursor As Cursor
        Dim i As Integer
        Dim elPunto, anterPunto As clsPuntoObserva
        Dim elEst As clsAcuiEstra


        Dim elEns As clsEnsayoBombeo = Nothing
        Dim nVersion As Integer
        Dim nProfReferCDT As Single
        Dim miAvis As frmAviso

        nVersion = numVersion(esaConexion.Conexion)
        bHayConex = nVersion > 0

        Dim elTitulo As String
        Dim laOpci As MsgBoxResult

        elTitulo = APLI_PIBE_AVISO83

        elCursor = Cursor.Current


        Do Until bHayConex

            conexionBDA(esaConexion, True)
            nVersion = numVersion(esaConexion.Conexion)
            bHayConex = nVersion > 0
            If Not bHayConex Then

                laOpci = MsgBox( _
                    String.Concat(APLI_GENE_AVISO75_1, " ", APLI_GENE_ITEM_CONJUN_O, " ", APLI_GENE_AVISO75_2, "."), _
                    MsgBoxStyle.Information Or MsgBoxStyle.YesNo, APLI_GENE_AVISO74)

                If laOpci = MsgBoxResult.No Then
                    Return Nothing
                End If
            End If

        Loop


        Cursor.Current = Cursors.WaitCursor

        miAvis = New frmAviso(elTitulo)
        With miAvis
            .Rotulo = elTitulo
            .Show()
            Application.DoEvents()
        End With


        elEns = sacaVarAux(esaConexion, nVersion, nIde, nIdp)

        If Not elEns Is Nothing Then

            ' Each point from index 1 onward gets its Distancia computed against misPuntos(0),
            ' which stays the reference for all of them. The first point's Distancia is left as
            ' loaded.
            If elEns.misPuntos.Count > 1 Then
                anterPunto = elEns.misPuntos(0)
                For i = 1 To elEns.misPuntos.Count - 1
                    elPunto = elEns.misPuntos(i)
                    elPunto.Distancia = calculaDistancia(anterPunto, elPunto)
                Next
            End If


            'ahora deberíamos fijar una profundidad de referencia (la primera
            'medida)
            If elEns.PozoBombeo.LasMedidas.Count > 0 AndAlso _
            IsNumeric(CType(elEns.PozoBombeo.LasMedidas(0), funDeclara.oMedida).Nivel) Then
                nProfReferCDT = CType(elEns.PozoBombeo.LasMedidas(0), funDeclara.oMedida).Nivel
            Else
                nProfReferCDT = 0
            End If


            ' Each stratum's ProfMuro is raised to at least one more than the previous value. The
            ' starting value is the Nivel of the first measurement, or 0 if that is not numeric.
            ' For example, a start of 10 with ProfMuro 10.5 and 20 gives 11 then 20, while
            ' ProfMuro 10 and 10.5 gives 11 then 12.
            For Each elEst In elEns.misEstratos
                'recalculamos la profundidad del muro que no se orden
                'puede salir de acuerdo con la precisión capturada de las observaciones
                'hay que tener en cuenta también que el cálculo del espesor no
                'puede ser cero
                elEst.ProfMuro = fMax(nProfReferCDT + 1, _
                                        elEst.ProfMuro)

                nProfReferCDT = elEst.ProfMuro
            Next

        End If

        ' The notice form is closed and the cursor reset whether or not a test was loaded.
        miAvis.cerrarMe() : miAvis = Nothing
        Cursor.Current = elCursor

        Return elEns
    End Function


    ''' <summary>
    ''' Dispatches to the loader for the schema version. Version 100 uses both identifiers; 199, 200
    ''' and 201 share one loader; 300 and 320-plus use only nIde, with 320-plus also receiving the
    ''' version. Anything else, including 0, yields Nothing.
    ''' </summary>
    Private Function sacaVarAux(ByVal esaConexion As clsConexBD, _
               ByVal nVer As Integer, _
               ByVal nIde As Integer, ByVal nIdp As Integer) As clsEnsayoBombeo

        Select Case nVer
            Case 100
                Return sacaVar_1(esaConexion, nIde, nIdp)
            Case 199, 200, 201
                Return sacaVar_2(esaConexion, nIde, nIdp)
            Case 300
                Return sacaVar_3(esaConexion, nIde)
            Case Is >= 320
                Return sacaVar_3_2(esaConexion, nVer, nIde)
            Case Else
                Return Nothing
        End Select

    End Function



#Region " puntos geológicos "


#End Region 'puntos geológicos (lila) gestión de puntos de la tabla TP_PUNTOS

#End Region 'ENSAYOS

#Region " cálculos matemáticos "

    ''' <summary>
    ''' Adjusts lasMedidas, passed ByRef and either appended to or replaced, so that its last Minu
    ''' matches nCaudHasta, the nHasta of the last aBombeo entry. It runs only when aBombeo is
    ''' non-empty, its first entry has both nHasta and nDatoS, and bCICLO is False. Nothing changes
    ''' when nCaudHasta is 0 or below, or already equals the last Minu. Every path returns False, so
    ''' callers see the effect only through lasMedidas.
    ''' </summary>
    Public Function preparaMatriz(ByVal eseEnsayo As clsEnsayoBombeo, _
                    ByRef lasMedidas As ArrayList) As Boolean

        Dim eseEst, esaMedi, otraMedi As funDeclara.oMedida
        Dim nuevasMedidas As ArrayList
        Dim lasPorDefecto As ArrayList
        Dim nPos As Integer
        Dim nCaudHasta As Single = 0
        Dim bTomaHasta As Boolean = Not eseEnsayo.bCICLO

        If eseEnsayo.aBombeo.Count > 0 _
                        AndAlso eseEnsayo.aBombeo(0).nHasta IsNot Nothing _
                        AndAlso eseEnsayo.aBombeo(0).nDatoS IsNot Nothing _
                        AndAlso bTomaHasta Then

            nPos = eseEnsayo.aBombeo.Count - 1
            nCaudHasta = eseEnsayo.aBombeo(nPos).nHasta.GetValueOrDefault()

            If nCaudHasta > 0 Then
                'ahora vamos con el cálculo de la matriz

                'primero cogemos las medidas con menor caudal que el de
                'al medida con menor caudal que el caudal de bombeo
                nPos = lasMedidas.Count - 1
                ' lasMedidas must hold at least one element here, and its last Minu decides
                ' between truncating and extending.
                esaMedi = lasMedidas(nPos)

                Dim nCaudal, nCaudalMenor As Single

                nCaudal = esaMedi.Minu

                If nCaudal = nCaudHasta Then
                    Return False
                ElseIf nCaudal > nCaudHasta Then
                    'en este calor de matriz hay que agregar medidas
                    nuevasMedidas = New ArrayList
                    ' Truncation keeps entries up to the first whose Minu reaches nCaudHasta and
                    ' clamps that one. For example, Minu values 1, 5, 10, 20 with nCaudHasta 8
                    ' become 1, 5, 8.
                    For Each esaMedi In lasMedidas

                        If esaMedi.Minu >= nCaudHasta Then
                            'agregamos esta y salimos, no copiamos
                            esaMedi.Minu = nCaudHasta
                            nuevasMedidas.Add(esaMedi)
                            Exit For
                        End If

                        nuevasMedidas.Add(esaMedi)
                    Next
                    'salimos y tomamos ésta como matriz definitiva
                    lasMedidas = nuevasMedidas
                Else

                    ' Extension draws from medidasPorDefecto, and its last entry is the candidate
                    ' when a single appended value is enough.
                    lasPorDefecto = medidasPorDefecto()
                    otraMedi = lasPorDefecto(lasPorDefecto.Count - 1)
                    'me da un valor de la medida cuyo caudal debe ser inferior
                    nCaudalMenor = otraMedi.Minu

                    ' Doubling the last Minu sets the lower bound, so the loop below appends only
                    ' defaults above twice the current last value.
                    nCaudal = 2 * nCaudal

                    ' A single entry is used when nCaudHasta exceeds the last default, or when
                    ' that default is no larger than twice the last Minu; it is appended with Minu
                    ' set to nCaudHasta.
                    If nCaudHasta > nCaudalMenor Or nCaudalMenor <= nCaudal Then
                        'hay que meter ésta
                        otraMedi.Minu = nCaudHasta
                        lasMedidas.Add(otraMedi)

                    Else

                        ' Otherwise, defaults above the doubled value are appended in order until
                        ' one exceeds nCaudHasta; that one is clamped and ends the loop. For
                        ' example, a last Minu of 10, nCaudHasta 100 and defaults 30, 60, 120, 240
                        ' append 30, 60 and 100.
                        For Each esaMedi In lasPorDefecto
                            If esaMedi.Minu > nCaudal Then
                                If esaMedi.Minu > nCaudHasta Then
                                    esaMedi.Minu = nCaudHasta
                                    lasMedidas.Add(esaMedi)
                                    Exit For
                                Else
                                    lasMedidas.Add(esaMedi)
                                End If
                            End If
                        Next

                    End If

                End If

            End If
        End If

        Return False

    End Function


#End Region 'cálculos matemáticos (fucsia)

#Region " Instalar / Desinstalar "


#End Region


End Module
