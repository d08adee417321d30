' Shares three module-level settings, set through frmAcaroConf by activaUtilidadAcaro, and helpers
' for time series read over OLE DB. sacaSeriesTemp builds a clsSerieDatosTempo for each row of a
' query and stores that row in Tag. cota2Reservas later reads RESERVA_MAX, NPL and TABLA_LLENADO
' from that Tag and converts every value through a lookup table with linear interpolation.
' ejecutaSQL runs arbitrary SQL over the shared miConexionBD and returns a read-only view.
Imports System.Data.OleDb
Imports funGene
Imports funTrasero
Imports funTrasero.clsSerieDatosTempo
Imports funTrasero.funDeclara.Tipo_Serie_Temporal
Imports funTrasero.funDeclara.Tratamiento_Temporal
Imports funGene.funGene
Imports funGene.funMates
Imports funGene.funADO
Imports funGene.funMatriz
Imports funGene.funIncrustadas.clsRecordSet
Imports funTrasero.funSeries
Imports funTrasero.funDeclara
Imports funTrasero.funTrasero
Public Module funAcaro

    ''' <summary>
    ''' These are changed only by activaUtilidadAcaro: the two folders can be replaced by dirActual
    ''' before the form opens, and all three take the form's results only on OK.
    ''' </summary>
    Public dirTrabajoAcaro As String
    Public oArchiLlena As clsArchivo
    Public dirSeries As String

    ''' <summary>
    ''' oArchiLlena must not be Nothing, since its NombreCompleto is read with no check. When
    ''' buscaDir returns an empty string for it, the default is "Tablas de Llenado.mdb" in
    ''' dirTrabajoAcaro.
    ''' </summary>
    Public Function activaUtilidadAcaro() As Boolean
        Dim oArchiEntra As New clsArchivo
        Dim ofDirSeries As New clsArchivo

        activaUtilidadAcaro = False

        If buscaDir(dirTrabajoAcaro, vbNormal) = "" Then
            dirTrabajoAcaro = dirActual()
        End If
        If buscaDir(dirSeries, vbNormal) = "" Then
            dirSeries = dirActual()
        End If

        If buscaDir(oArchiLlena.NombreCompleto, vbNormal) = "" Then
            oArchiEntra.NombreCompleto = dirTrabajoAcaro & "Tablas de Llenado.mdb"
        Else
            oArchiEntra = oArchiLlena.clonaClase
        End If
        oArchiEntra.Filtro = "Access (*.mdb)|*.mdb"
        ofDirSeries.NombreCompleto = dirSeries


        Dim eFAcaroConf As New frmAcaroConf(oArchiEntra, ofDirSeries, True)

        ' The values stored after OK are read back from oArchiEntra and ofDirSeries, the same
        ' objects passed to the form.
        If eFAcaroConf.ShowDialog() = Windows.Forms.DialogResult.OK Then
            oArchiLlena = oArchiEntra.clonaClase
            dirSeries = ofDirSeries.PathBarra
            dirTrabajoAcaro = oArchiEntra.PathBarra
            activaUtilidadAcaro = True
        End If
    End Function

    ''' <summary>
    ''' seriePiezo.Tag must be a DataRow holding RESERVA_MAX, NPL and TABLA_LLENADO, as
    ''' sacaSeriesTemp sets up. The method returns Nothing when the table query returns Nothing, has
    ''' 2 rows or fewer, or yields fewer than 4 rows that convert.
    ''' </summary>
    Public Function cota2Reservas(ByVal seriePiezo As clsSerieDatosTempo, _
                               ByVal miConex As OleDbConnection, _
                               ByVal bReserTotal As Boolean) As clsSerieDatosTempo

        Dim nNumDatosSerie As Integer = seriePiezo.NumeroDatos
        ' The upper bound is NumeroDatos, so positions 1 to n match the 1-based
        ' seriePiezo.valor(j).
        Dim losDatosDestino(nNumDatosSerie) As Single
        Dim cotaNPL As Single
        Dim reserMax As Single
        Dim nReser As Single
        Dim vCotas(), vReser() As Single
        Dim nCuenta1, nCuenta2 As Integer
        Dim irDeTabla As DataRow, renglones As DataTable
        Dim nombreBD As String
        Dim sConsu As String
        Dim j As Integer
        Dim nvalor As Single
        Dim errores As New Exception
        Dim nombPieAux As String
        Dim nombrReserAux As String
        Dim loDestinoTemp As clsSerieDatosTempo

        nombPieAux = "NPIEZOMETRO_msnm"
        nombrReserAux = "RESERVA_hm³"


        irDeTabla = seriePiezo.Tag

        loDestinoTemp = New clsSerieDatosTempo
        With loDestinoTemp
            .TipoSerieTemporal = 33
            .TipoValor = 1
            .TratamientoTemporal = seriePiezo.TratamientoTemporal
            .Intervalo = seriePiezo.Intervalo
            .Nombre = seriePiezo.Nombre
            .FechaInicio = seriePiezo.FechaInicio
            .Unidades = "hm³"

        End With
        reserMax = CSng(irDeTabla("RESERVA_MAX"))
        cotaNPL = CSng(irDeTabla("NPL"))
        nombreBD = irDeTabla("TABLA_LLENADO").ToString
        ' ORDER BY the level column gives cota2ReservasAux the ascending order its range checks
        ' rely on.
        sConsu = "SELECT * FROM " & nombreBD & _
                       " ORDER BY [" & nombPieAux & "];"

        renglones = sacaTabla(miConex, sConsu)
        If Not renglones Is Nothing Then
            If renglones.Rows.Count > 2 Then
                ReDim vCotas(CInt(renglones.Rows.Count - 1))
                ReDim vReser(CInt(renglones.Rows.Count - 1))

                Dim irDeTabla2 As DataRow
                nCuenta1 = 0
                ' A row whose level or volume cannot be converted is skipped without advancing
                ' nCuenta1, so the arrays hold only converted pairs.
                For Each irDeTabla2 In renglones.Rows
                    Try
                        vCotas(nCuenta1) = CSng(irDeTabla2(nombPieAux))
                        vReser(nCuenta1) = CSng(irDeTabla2(nombrReserAux))
                        nCuenta1 += 1
                    Catch ex As Exception
                        errores = ex
                    End Try
                Next
                nCuenta2 = nCuenta1 - 1
                If nCuenta2 > 2 Then
                    ' The arrays are trimmed to upper bound nCuenta1 - 1, leaving out the unfilled
                    ' slots left by skipped rows.
                    ReDim Preserve vCotas(nCuenta2)
                    ReDim Preserve vReser(nCuenta2)

                    ' This is the NPL value, with nothing subtracted. Unless bReserTotal is set,
                    ' it is subtracted from each converted value. For example, with NPL mapping to
                    ' 20 and a reading mapping to 26, the result is 6.
                    nReser = cota2ReservasAux(cotaNPL, vCotas, vReser, reserMax, 0)
                    nReser = IIf(bReserTotal, 0, nReser)
                    For j = 1 To nNumDatosSerie
                        nvalor = seriePiezo.valor( _
                                 j)
                        ' Values equal to ValorNulo are copied through unconverted.
                        If nvalor <> seriePiezo.ValorNulo Then
                            nvalor = cota2ReservasAux(nvalor, vCotas, vReser, _
                                    reserMax, nReser)
                        End If
                        losDatosDestino(j) = nvalor
                    Next j
                    loDestinoTemp.insertarDatosVector(losDatosDestino)
                    Return loDestinoTemp
                End If
            End If
        End If
        Return Nothing
    End Function
    ''' <summary>
    ''' aCotas must be ascending. Below aCotas(0), the line through index 0 and the first higher
    ''' level is extended. Above the top, the line through the top and the last lower level is
    ''' extended. Inside the range, EnMatrizOrden is tried with idxInf and idxSupe, and a result
    ''' above -1 returns that table volume directly.
    ''' </summary>
    Private Function cota2ReservasAux(ByVal nvalor As Single, _
                                      ByVal aCotas() As Single, _
                                      ByVal aReser() As Single, _
                                      ByVal nResMax As Single, _
                                      ByVal nResMin As Single) As Single

        Dim ival As Integer
        Dim idxSupe As Integer, idxInf As Integer
        Dim bEncontrado As Boolean
        Dim nCuenta3, elResult2 As Integer

        ival = UBound(aCotas, 1)
        bEncontrado = False
        idxInf = 0 : idxSupe = ival
        If nvalor < aCotas(0) Then
            For nCuenta3 = 1 To ival
                idxSupe = nCuenta3
                If aCotas(nCuenta3) > aCotas(0) Then
                    Exit For
                End If
            Next
        ElseIf nvalor > aCotas(ival) Then
            For nCuenta3 = ival - 1 To 0 Step -1
                idxInf = nCuenta3
                If aCotas(ival) > aCotas(nCuenta3) Then
                    Exit For
                End If
            Next
        Else
            elResult2 = EnMatrizOrden(aCotas, nvalor, idxInf, idxSupe)
            If elResult2 > -1 Then
                nvalor = aReser(elResult2)
                bEncontrado = True
            End If
        End If
        If Not bEncontrado Then
            ' Linear interpolation. For example, with levels 100 and 110 and volumes 10 and 30, a
            ' value of 108 gives 10 + 8*20/10 = 26.
            nvalor = aReser(idxInf) + _
                           ((nvalor - aCotas(idxInf)) * _
                    (aReser(idxSupe) - aReser(idxInf))) / _
                    (aCotas(idxSupe) - aCotas(idxInf))
        End If
        If nResMin > 0 Then
            nvalor -= nResMin
        End If
        ' The result is clamped to the range 0 to nResMax, so levels below NPL, after the
        ' subtraction, give 0.
        nvalor = fMax(0, fMin(nvalor, nResMax))
        Return nvalor
    End Function

    ''' <summary>
    ''' It returns Nothing if controlConexionBD fails, if the connection is Nothing, or if Fill
    ''' throws. Otherwise the rows are in the table named "Tablas".
    ''' </summary>
    Public Function ejecutaSQL(ByVal sentenciaSQL As String) As DataSet
        Dim conexionStr As String
        Dim laConex As OleDbConnection
        Dim OleDbCom As OleDbCommand
        If Not controlConexionBD() Then
            Return Nothing
        End If
        conexionStr = miConexionBD.CadenaConexion
        laConex = miConexionBD.Conexion
        If laConex Is Nothing Then
            Return Nothing
        End If
        OleDbCom = New OleDbCommand()

        With OleDbCom
            .Connection = laConex
            .CommandText = sentenciaSQL
            .CommandType = CommandType.Text
        End With
        Dim OleDBDA As New OleDbDataAdapter(OleDbCom)
        Dim DS As New DataSet
        Try

            OleDBDA.Fill(DS, "Tablas")
        Catch ex As Exception
            Return Nothing
        End Try


        ' These flags make the DataView refuse deletes, edits and new rows through anything bound
        ' to DefaultView.
        DS.Tables("Tablas").DefaultView.AllowDelete = False
        DS.Tables("Tablas").DefaultView.AllowEdit = False
        DS.Tables("Tablas").DefaultView.AllowNew = False
        laConex.Close()

        Return DS

    End Function

    ''' <summary>
    ''' Each row produces a daily series named like "A_3: 12-4-7", built from C_ACU, the row
    ''' counter, and the HOJA, OCT and TOMA values. cuenta counts every row, so the numbers skip
    ''' rows whose series is not added. A series is added only when TOMA returns a row and
    ''' leerDatosDesdeBDA succeeds.
    ''' </summary>
    Public Function sacaSeriesTemp(ByVal miConex As System.Data.OleDb.OleDbConnection, _
                                 ByVal criterio As String) As List(Of clsSerieDatosTempo)
        Dim nombre As String
        Dim lista As New List(Of clsSerieDatosTempo)
        Dim datos As clsSerieDatosTempo = Nothing
        Dim registro, regisDat As DataRow
        Dim losDatos As DataTable, laFechas As DataTable
        Dim hoja As String = ""
        Dim oct As String = ""
        Dim toma As String = ""
        Dim cuenta As Integer = 0

        losDatos = sacaTabla(miConex, criterio)

        If Not losDatos Is Nothing Then
            If losDatos.Rows.Count > 0 Then
                For Each registro In losDatos.Rows
                    nombre = registro("C_ACU").ToString & "_"
                    hoja = registro("PIEZOMETRO_HOJA").ToString
                    oct = registro("PIEZOMETRO_OCT").ToString
                    toma = registro("PIEZOMETRO_TOMA").ToString
                    cuenta += 1

                    nombre &= cuenta.ToString & ": " & hoja & "-" & oct & "-" & toma
                    datos = New clsSerieDatosTempo
                    With datos
                        .TipoSerieTemporal = Tipo_Serie_Temporal.Piezometría
                        .TipoValor = TipoValorSerie.VALOR_TIPO_Cota
                        .TratamientoTemporal = Tratamiento_Temporal.Diario
                        .FormatoFecha = funTrasero.funTrasero.formatoFecha(1)
                        .Intervalo = 1

                        .Nombre = nombre
                        .Tag = registro
                    End With
                    ' Single quotes are doubled so that the values stay inside their SQL string
                    ' literals. TIPO matches 'B' in either case.
                    criterio = "SELECT TOMA.X_UTM, TOMA.Y_UTM, TOMA.Z " & _
                        "FROM TOMA WHERE  C_HOJA = '" & hoja.Replace("'", "''") & "' " & _
                        "  AND  C_OCT  = '" & oct.Replace("'", "''") & "' " & _
                        "  AND  C_TOMA = '" & toma.Replace("'", "''") & "' " & _
                        "  AND (TIPO   = 'B'    OR  TIPO   = 'b') "
                    ' The coordinate lookup uses miConexionBD.Conexion, not the miConex passed in,
                    ' and CInt rounds the coordinates and Z to whole numbers.
                    laFechas = sacaTabla(miConexionBD.Conexion, criterio)
                    If Not laFechas Is Nothing Then
                        If laFechas.Rows.Count > 0 Then
                            regisDat = laFechas.Rows(0)
                            With datos
                                .X_UTM = CInt(regisDat("X_UTM"))
                                .Y_UTM = CInt(regisDat("Y_UTM"))
                                .COTA = CInt(regisDat("Z"))
                            End With

                            criterio = devuelveConsultaBDA(5, _
                                        "", hoja, oct, toma, "B")
                            If leerDatosDesdeBDA(miConexionBD, _
                                                 criterio, _
                                                 datos, False) Then
                                lista.Add(datos)
                            End If
                        End If
                    End If
                    datos = Nothing
                Next
            End If
        End If
        Return lista
    End Function

 End Module
