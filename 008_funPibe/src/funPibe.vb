' Helpers for pumping-test data: they write observation points to the TOMA table, delete a pumping
' test and its child rows, lay out a test's readings in a DataTable, clamp form field values and
' pick a chart builder. Every write builds its SQL by concatenation, doubling single quotes in
' text values so a quote stays inside the literal, then sends it through the connection wrapper's
' ejecutaComando. The readings layout walks the readings in order while a pumping schedule
' advances alongside, so each row gets the rate in force at its minute. The module fields hold
' chart series names and two selection colours.
Imports System.Drawing
Imports funGene.funExtensiones
Imports funGene.funDeclara
Imports funHidro.funDeclaraHidro
Imports funGDI.funInterGDI
Imports funHidro.funInterHidro
Imports funGene.funInterp
Imports funGene.funCadenas
Imports braraZo.braraZo1
Imports funTrasero.funDeclaraGraf
Imports funTrasero.funRecursos
Imports funTrasero.funGrafAux
Imports funTrasero.funGrafics
Imports funGene.funInterface
Imports funGene.funMates
Imports funHidro
Imports funGene

Partial Public Module funPibe

    ''' <summary>
    ''' Names for chart series; they are public and writable, so any code can change them.
    ''' </summary>
    Public sSerieCaudal As String = "Caudal"
    Public sSerieDescensoReal As String = "DescensoReal"
    Public sSerieDescensoTeorico As String = "DescensoTeorico"
    Public sSerieCurvaSimulada As String = "CurvaSimulada"
    Public sSerie1 As String = "Serie_1"
    Public sSerie2 As String = "Serie_2"
    Public sSerie3 As String = "Serie_3"

    ''' <summary>
    ''' Background colours for the selected state (light blue) and unselected state (the system
    ''' window colour).
    ''' </summary>
    Friend oColorSelSi As Color = Color.FromArgb(221, 236, 254)
    Friend oColorSelNo As Color = SystemColors.Window

#Region "Punto de Observación"

    ''' <summary>
    ''' Inserts one point into TOMA with TIPO fixed to 'B'; text fields are quoted with quotes
    ''' doubled, while numbers go in unquoted as their ToString text (Cota through implicit
    ''' conversion).
    ''' </summary>
    Public Function altaToma(ByVal esaConexion As funGene.clsConexBD, ByVal esePunto As funHidro.clsPuntoDalronia) As Boolean
        Dim sSQL As String    'String para almacenar sentencias SQL
        sSQL = "INSERT INTO [TOMA] " & _
                            "(C_HOJA,C_OCT,C_TOMA,NOMBRE,X_UTM,Y_UTM,HUSO,Z,C_PROV,C_TM,TIPO) VALUES (" & _
                            "'" & Replace(esePunto.Hoja, "'", "''") & "'," & _
                            "'" & Replace(esePunto.Octante, "'", "''") & "'," & _
                            "'" & Replace(esePunto.Punto, "'", "''") & "'," & _
                            "'" & Replace(esePunto.Nombre, "'", "''") & "'," & _
                            "" & esePunto.X_UTM.ToString & "," & _
                            "" & esePunto.Y_UTM.ToString & "," & _
                            "" & esePunto.Huso.ToString & "," & _
                            "" & esePunto.Cota & "," & _
                            "'" & Replace(esePunto.Provincia, "'", "''") & "'," & _
                            "'" & Replace(esePunto.Municipio, "'", "''") & "','B');"
        ' False when the command fails, True otherwise; no other check is made on the result.
        If esaConexion.ejecutaComando(sSQL) = False Then Return False
        Return True
    End Function
    ''' <summary>
    ''' The WHERE clause uses the same Hoja, Octante and Punto values that SET writes, so the three
    ''' key columns are rewritten with their own values and a point cannot be moved to a new key
    ''' here; only TIPO 'B' rows match.
    ''' </summary>
    Public Function modificaToma(ByVal esaConexion As funGene.clsConexBD, ByVal esePunto As funHidro.clsPuntoDalronia) As Boolean
        Dim sSQL As String    'String para almacenar sentencias SQL
        sSQL = "UPDATE [TOMA] " & _
                            "SET   [C_HOJA] = '" & Replace(esePunto.Hoja, "'", "''") & "'," & _
                            "[C_OCT]  = '" & Replace(esePunto.Octante, "'", "''") & "'," & _
                            "[C_TOMA] = '" & Replace(esePunto.Punto, "'", "''") & "'," & _
                            "[NOMBRE] = '" & Replace(esePunto.Nombre, "'", "''") & "'," & _
                            "[X_UTM]  = " & esePunto.X_UTM.ToString & "," & _
                            "[Y_UTM]  = " & esePunto.Y_UTM.ToString & "," & _
                            "[HUSO]   = " & esePunto.Huso.ToString & "," & _
                            "[Z]   = " & esePunto.Cota.ToString & "," & _
                            "[C_PROV] = '" & Replace(esePunto.Provincia, "'", "''") & "'," & _
                            "[C_TM]   = '" & Replace(esePunto.Municipio, "'", "''") & "' " & _
                       "WHERE [C_HOJA] = '" & Replace(esePunto.Hoja, "'", "''") & "' " & _
                         "AND [C_OCT]  = '" & Replace(esePunto.Octante, "'", "''") & "' " & _
                         "AND [C_TOMA] = '" & Replace(esePunto.Punto, "'", "''") & "' " & _
                         "AND [TIPO]   = 'B';"
        If esaConexion.ejecutaComando(sSQL) = False Then Return False
        Return True
    End Function
    ''' <summary>
    ''' Deletes the TIPO 'B' row matching the three key values; no match is not a failure, since
    ''' only the command's success is returned.
    ''' </summary>
    Public Function borraToma(ByVal esaConexion As funGene.clsConexBD, ByVal sHoja As String, ByVal sOcta As String, ByVal sToma As String) As Boolean
        Dim sSQL As String    'String para almacenar sentencias SQL
        sSQL = "DELETE FROM [TOMA] WHERE [C_HOJA] = '" & Replace(sHoja, "'", "''") & "'" & _
                                       "AND [C_OCT]  = '" & Replace(sOcta, "'", "''") & "'" & _
                                       "AND [C_TOMA] = '" & Replace(sToma, "'", "''") & "'" & _
                                       "AND [TIPO]   = 'B';"
        If esaConexion.ejecutaComando(sSQL) = False Then Return False
        Return True
    End Function

#End Region

#Region "Ensayo de Bombeo"

    ''' <summary>
    ''' Deletes a pumping test: first its rows in each child table keyed by ID_AF, then the parent
    ''' IPA_AF row keyed by ID, so the parent goes last. The child tables depend on the database
    ''' version; it stops at the first failing statement.
    ''' </summary>
    Public Function borraEnsayo(ByVal esaConexion As funGene.clsConexBD, ByVal nIde As Integer) As Boolean
        Dim sSQL As String    'String para almacenar sentencias SQL
        ' The schema version read from the connection picks which child tables exist.
        Dim nVersionBD As Integer = numVersion(esaConexion.Conexion)
        ' Versions 199 to 201 have six child tables; 300 and above have nine, adding IPA_AFB1,
        ' IPA_AFB2 and ID_IPA_AF. Any other version, such as 250, matches no case, deletes nothing
        ' and returns False.
        Select Case nVersionBD
            Case 199, 200, 201
                Dim aTablas() As String = {"[IPA_AFO]", "[IPA_AFP]", "[IPA_AFM]", "[IPA_AFE]", "[IPA_AFQ]", "[IPA_AFC]"}
                For i As Integer = 0 To aTablas.Length - 1
                    sSQL = "DELETE FROM " & aTablas(i) & " WHERE [ID_AF] = " & nIde.ToString & ";"
                    If esaConexion.ejecutaComando(sSQL) = False Then GoTo [error]
                Next
                sSQL = "DELETE FROM [IPA_AF] WHERE [ID] = " & nIde.ToString & ";"
                If esaConexion.ejecutaComando(sSQL) = False Then GoTo [error]
                Return True
            Case Is >= 300
                Dim aTablas() As String = {"[IPA_AFO]", "[IPA_AFM]", "[IPA_AFP]", "[IPA_AFB2]", "[IPA_AFB1]", "[IPA_AFE]", "[IPA_AFQ]", "[IPA_AFC]", "[ID_IPA_AF]"}
                For i As Integer = 0 To aTablas.Length - 1
                    sSQL = "DELETE FROM " & aTablas(i) & " WHERE [ID_AF] = " & nIde.ToString & ";"
                    If esaConexion.ejecutaComando(sSQL) = False Then GoTo [error]
                Next
                sSQL = "DELETE FROM [IPA_AF] WHERE [ID] = " & nIde.ToString & ";"
                If esaConexion.ejecutaComando(sSQL) = False Then GoTo [error]
                Return True
        End Select
[error]:
        Return False
    End Function
    ''' <summary>
    ''' Returns one more than sCampo in the last row of the query criterio, so the query must sort
    ''' that field ascending for this to be the next free value. Example: last row holds 41, result
    ''' 42. An empty result gives 1; a Nothing table leaves 0.
    ''' </summary>
    Private Function buscaUltimoID(ByVal esaConexion As funGene.clsConexBD, _
                                       ByVal criterio As String, _
                                       ByVal sCampo As String) As Integer
        buscaUltimoID = 0
        Dim laTabla As System.Data.DataTable
        laTabla = funADO.SacaTabla(esaConexion.Conexion, criterio)
        If Not laTabla Is Nothing Then
            If laTabla.Rows.Count > 0 Then
                buscaUltimoID = 1 + CInt(laTabla.Rows(laTabla.Rows.Count - 1).Item(sCampo))
            Else
                buscaUltimoID = 1
            End If
        End If
        laTabla = Nothing
    End Function

#End Region


#Region "Funciones Matemáticas"

    'función - calculaDistancia
    'Calcula la distancia entre dos puntos representados con su coordenada UTM en cada uno de los ejes
    '   parámetros de entrada: dos coordenadas de puntos UTM
    '   parámetros de salida: la distancia entre los dos puntos
    Public Function calculaDistancia(ByVal esePunto1 As clsPuntoObserva, ByVal esePunto2 As clsPuntoObserva) As Single
        ' Plain Euclidean distance on the UTM axes, narrowed to Single. Example: points (0,0) and
        ' (3,4) give 5.
        calculaDistancia = Math.Sqrt(Math.Pow(esePunto1.X_UTM - esePunto2.X_UTM, 2) + Math.Pow(esePunto1.Y_UTM - esePunto2.Y_UTM, 2))
    End Function

#End Region

#Region "Medidas"
    ''' <summary>
    ''' Fills laTabla with one row per reading. nOpcion 0 writes Nivel and Descenso (drawdown from
    ''' the first reading); any other value writes the level to Manantial. Each row gets the pumping
    ''' rate in force at its minute, from the daily cycle or the staged schedule. Date and hour
    ''' labels are written only when they change or at set intervals. lasMedidas must hold at least
    ''' one reading and be ordered by Minu, since the schedule only moves forward.
    ''' </summary>
    Public Sub cargaMedidasEnTabla(ByVal nOpcion As Byte, ByVal elEnsayo As clsEnsayoBombeo, ByVal lasMedidas As ArrayList, ByRef laTabla As System.Data.DataTable, Optional ByVal nLapso As Integer = 10, Optional ByVal bTodos As Boolean = False)
        Dim oMedida As oMedida, bMedidaUtil As Boolean

        Dim nEtapa As Integer = 0
        Dim fechaSiguiente As Date
        Dim nLapsoDias As Integer
        Dim nLapsoHoras As Integer
        ' Calendar position (year, month, day) of the cycle, advanced one day per night in cyclic
        ' mode.
        Dim fechaAuxAgnus As Date = elEnsayo.FechaInicio
        Dim nAnyoAct As Integer = fechaAuxAgnus.Year

        Dim nMesAct As System.Int32 = fechaAuxAgnus.Month
        Dim nDiaAct As System.Int32 = fechaAuxAgnus.Day
        ' The cycle runs numAgnus years from the start; readings after this date get rate 0.
        Dim fechaSiguienteAgnus As Date = DateAdd(DateInterval.Year, elEnsayo.numAgnus, elEnsayo.FechaInicio)
        Dim nMinutoHastaNext As Single
        Dim nMinutosHoras As Integer = 0
        Dim nMinutosNoche As Integer = 0
        Dim bNoche As Boolean = False

        Dim nNivelIni As Single
        Dim nCaudal As Single
        Dim elDato As vDatos
        Dim nNivel As Single

        Dim fechaMedSiguiente As Date
        Dim nIndiceMed As Integer
        Dim elDataRow As System.Data.DataRow

        laTabla.Rows.Clear()
        ' Sentinel date far before any test, so the first row always differs in date and hour and
        ' gets both labels.
        fechaMedSiguiente = #1/1/1900#
        nLapsoDias = 0
        nLapsoHoras = 0

        oMedida = lasMedidas.Item(0)
        ' a first reading with no level yet counts as 0, as the sheet's validaNivel takes it
        nNivelIni = oMedida.Nivel.GetValueOrDefault()

        ' Cyclic mode: each day starts with aHoraMes(month) hours of pumping, then the rest of 24
        ' hours off. Example: aHoraMes = 8 gives 480 minutes on, then 960 off.
        If elEnsayo.bCICLO = True Then
            nMinutosHoras = 60 * elEnsayo.aHoraMes(nMesAct)
            nMinutosNoche = 60 * (24 - elEnsayo.aHoraMes(nMesAct))
            nMinutoHastaNext = nMinutosHoras
            nCaudal = elEnsayo.caudalCiclico
        Else
            ' Staged mode: the first stage lasts until its nHasta minute; a stage with no nHasta
            ' lasts forever.
            elDato = elEnsayo.aBombeo(nEtapa)
            nMinutoHastaNext = elDato.nHasta.GetValueOrDefault(Single.MaxValue)
            elDato = elEnsayo.aBombeo(nEtapa)
            nCaudal = elDato.nDatoS.GetValueOrDefault()
        End If

        For nIndiceMed = 0 To lasMedidas.Count - 1
            oMedida = lasMedidas.Item(nIndiceMed)
            fechaSiguiente = elEnsayo.FechaInicio.AddMinutes(oMedida.Minu)
            If elEnsayo.bCICLO = True Then
                ' Moves through on/off boundaries until the reading falls inside the current
                ' interval; a reading exactly on a boundary stays in the earlier one, since the
                ' test is strictly greater. Example with 480/960: a reading at minute 500 moves
                ' into the night, next boundary 1440, rate 0.
                While oMedida.Minu > nMinutoHastaNext
                    If fechaSiguienteAgnus > fechaSiguiente Then
                        ' Night ends, pumping resumes at the cyclic rate for the current month's
                        ' hours.
                        If bNoche = True Then
                            nMinutoHastaNext = nMinutoHastaNext + nMinutosHoras
                            nCaudal = elEnsayo.caudalCiclico
                        Else
                            ' Pumping ends and the night begins; the day counter advances here,
                            ' rolling over month and year, and a new month's hours take effect
                            ' from its first night onward.
                            nMinutoHastaNext = nMinutoHastaNext + nMinutosNoche
                            nCaudal = 0
                            nDiaAct = nDiaAct + 1
                            If nDiaAct > System.DateTime.DaysInMonth(nAnyoAct, nMesAct) Then
                                nDiaAct = 1
                                nMesAct = nMesAct + 1
                                If nMesAct > 12 Then
                                    nMesAct = 1
                                    nAnyoAct = nAnyoAct + 1
                                End If
                                nMinutosHoras = 60 * elEnsayo.aHoraMes(nMesAct)
                                nMinutosNoche = 60 * (24 - elEnsayo.aHoraMes(nMesAct))
                            End If
                        End If
                        bNoche = Not bNoche
                    Else
                        ' Past the cycle's end: Integer.MaxValue stops the loop for all later
                        ' readings and the rate stays 0.
                        nMinutoHastaNext = Integer.MaxValue
                        nCaudal = 0
                    End If
                End While
            Else
                ' Steps through stages; past the last stage the rate is 0 for good.
                While oMedida.Minu > nMinutoHastaNext
                    nEtapa = nEtapa + 1
                    If nEtapa <= elEnsayo.aBombeo.Count - 1 Then
                        elDato = elEnsayo.aBombeo(nEtapa)
                        nMinutoHastaNext = elDato.nHasta.GetValueOrDefault(Single.MaxValue)
                        elDato = elEnsayo.aBombeo(nEtapa)
                        nCaudal = elDato.nDatoS.GetValueOrDefault()
                    Else
                        nMinutoHastaNext = Integer.MaxValue
                        nCaudal = 0
                    End If
                End While
            End If

            ' A reading without a level still gets a row, with SN False and the level columns left
            ' empty.
            bMedidaUtil = oMedida.Nivel.HasValue
            elDataRow = laTabla.NewRow

            If nOpcion = 0 Then
                ' SN is true only for readings marked Util that also have a level.
                elDataRow("SN") = oMedida.Util And bMedidaUtil
                If bMedidaUtil = True Then
                    nNivel = oMedida.Nivel
                    elDataRow("Nivel") = CambiaComita2(nNivel.ToString)
                    ' Drawdown relative to the first reading, rounded to three decimals. Example:
                    ' first level 12.40, current 13.125, drawdown 0.725.
                    nNivel = Math.Round(nNivel - nNivelIni, 3)
                    elDataRow("Descenso") = CambiaComita2(nNivel.ToString)
                End If
            Else
                elDataRow("SN") = oMedida.Util And bMedidaUtil
                If bMedidaUtil = True Then
                    nNivel = oMedida.Nivel
                    elDataRow("Manantial") = CambiaComita2(nNivel.ToString)
                End If
            End If
            ' The date label appears on a date change, on the last row, when bTodos is set, or
            ' once the counter reaches nLapso. The counter is reset and then incremented, so with
            ' nLapso 10 a same-day label repeats every tenth row.
            If bTodos OrElse nLapsoDias >= nLapso OrElse fechaMedSiguiente.Date <> fechaSiguiente.Date OrElse nIndiceMed = lasMedidas.Count - 1 Then
                elDataRow("Fecha") = Format(fechaSiguiente, "dd/MM/yyyy")
                nLapsoDias = 0
            End If

            ' Same rule for the hour label, comparing date plus clock hour so it appears each time
            ' the hour changes.
            If bTodos OrElse nLapsoHoras >= nLapso OrElse fechaMedSiguiente.Date.AddHours(fechaMedSiguiente.Hour) <> fechaSiguiente.Date.AddHours(fechaSiguiente.Hour) OrElse nIndiceMed = lasMedidas.Count - 1 Then
                elDataRow("Hora") = Format(fechaSiguiente, "HH:mm")
                nLapsoHoras = 0
            End If

            elDataRow("Minuto") = oMedida.Minu
            elDataRow("Caudal") = CambiaComita2(nCaudal.ToString)

            elDataRow("Observa") = oMedida.Observa

            laTabla.Rows.Add(elDataRow)

            ' This reading's time becomes the reference for the next row's date and hour
            ' comparisons.
            fechaMedSiguiente = fechaSiguiente

            nLapsoDias = nLapsoDias + 1
            nLapsoHoras = nLapsoHoras + 1
        Next nIndiceMed


    End Sub

    ''' <summary>
    ''' Same date and hour labelling as cargaMedidasEnTabla but with no rate schedule: each
    ''' reading's Nivel value is written to the Caudal column, and readings without one leave it
    ''' empty. An empty list just leaves the table cleared.
    ''' </summary>
    Public Sub _cargaMedidasEnTabla_1(ByVal elEnsayo As clsEnsayoBombeo, ByVal lasMedidas As ArrayList, ByRef laTabla As System.Data.DataTable, Optional ByVal nLapso As Integer = 10, Optional ByVal bTodos As Boolean = False)
        Dim oMedida As oMedida, bMedidaUtil As Boolean
        Dim fechaSiguiente As Date
        Dim nLapsoDias As Integer
        Dim nLapsoHoras As Integer
        Dim nCaudal As Single
        Dim fechaMedSiguiente As Date
        Dim nIndiceMed As Integer
        Dim elDataRow As System.Data.DataRow
        laTabla.Rows.Clear()
        fechaMedSiguiente = #1/1/1900#
        nLapsoDias = 0
        nLapsoHoras = 0
        For nIndiceMed = 0 To lasMedidas.Count - 1
            oMedida = lasMedidas.Item(nIndiceMed)
            fechaSiguiente = elEnsayo.FechaInicio.AddMinutes(oMedida.Minu)
            bMedidaUtil = oMedida.Nivel.HasValue
            elDataRow = laTabla.NewRow
            If bTodos OrElse nLapsoDias >= nLapso OrElse fechaMedSiguiente.Date <> fechaSiguiente.Date OrElse nIndiceMed = lasMedidas.Count - 1 Then
                elDataRow("Fecha") = Format(fechaSiguiente, "dd/MM/yyyy")
                nLapsoDias = 0
            End If
            If bTodos OrElse nLapsoHoras >= nLapso OrElse fechaMedSiguiente.Date.AddHours(fechaMedSiguiente.Hour) <> fechaSiguiente.Date.AddHours(fechaSiguiente.Hour) OrElse nIndiceMed = lasMedidas.Count - 1 Then
                elDataRow("Hora") = Format(fechaSiguiente, "HH:mm")
                nLapsoHoras = 0
            End If
            elDataRow("Minuto") = oMedida.Minu

            If bMedidaUtil = True Then
                nCaudal = oMedida.Nivel
                elDataRow("Caudal") = CambiaComita2(nCaudal.ToString)
            End If

            elDataRow("Observa") = oMedida.Observa
            laTabla.Rows.Add(elDataRow)
            fechaMedSiguiente = fechaSiguiente
            nLapsoDias = nLapsoDias + 1
            nLapsoHoras = nLapsoHoras + 1
        Next nIndiceMed
    End Sub

    ''' <summary>
    ''' Probes write access by inserting a dummy IPA_AF row (ID 0, name __BORRAR__) and deleting it
    ''' at once; any exception on either statement returns False, and a failed delete can leave the
    ''' dummy row in place.
    ''' </summary>
    Public Function compruebaEscritura(ByVal esaConexion As funGene.clsConexBD) As Boolean
        Dim elComando As System.Data.OleDb.OleDbCommand    'Comando con Base de Datos
        Dim sSQL As String                          'String para almacenar CONSULTAS SQL
        Try
            ' Reopens the connection first if it is not open, since the commands run directly on
            ' it.
            If esaConexion.Conexion.State <> ConnectionState.Open Then esaConexion.refrescaConexion("")
            sSQL = "INSERT INTO [IPA_AF] (ID, NOMBRE, C_HOJA, C_OCT, C_TOMA, F_INICIO) " & _
                "VALUES (0,'__BORRAR__','0000','0','0000'," & esaConexion.C_COMILLAS & Now & esaConexion.C_COMILLAS & ");"
            elComando = New System.Data.OleDb.OleDbCommand(sSQL, esaConexion.Conexion)
            elComando.ExecuteNonQuery()
            elComando = Nothing
            sSQL = "DELETE FROM [IPA_AF] WHERE [ID] = 0 AND [NOMBRE] = '__BORRAR__';"
            elComando = New System.Data.OleDb.OleDbCommand(sSQL, esaConexion.Conexion)
            elComando.ExecuteNonQuery()
            elComando = Nothing
            Return True
        Catch ex As Exception
            Return False
        End Try
    End Function

    ''' <summary>
    ''' Returns "" for DBNull or non-numeric input, otherwise the value as text for the given OleDb
    ''' type. Example: 3.7 as Integer goes through Val and rounds to "4".
    ''' </summary>
    Private Function compruebaNulo(ByVal nExpresion As Object, ByVal nTipo As OleDb.OleDbType) As String
        If IsDBNull(nExpresion) = False AndAlso IsNumeric(nExpresion) = True Then
            Select Case nTipo
                Case Data.OleDb.OleDbType.Integer
                    Dim nAuxInt As Integer = Val(nExpresion)
                    Return nAuxInt.ToString
                Case Data.OleDb.OleDbType.Single
                    Dim nAuxSng As Single = Val(nExpresion)
                    Return nAuxSng.ToString
                Case Else
                    Return Val(nExpresion).ToString
            End Select
        End If
        Return ""
    End Function

    ''' <summary>
    ''' Builds a parameter holding the value, or DBNull when the value is null or not numeric, so
    ''' bad input is stored as null rather than raising an error.
    ''' </summary>
    Private Function compruebaNulo_y_Num(ByVal sCampo As String, ByVal nExpresion As Object) As OleDb.OleDbParameter
        If IsDBNull(nExpresion) = False AndAlso IsNumeric(nExpresion) = True Then
            Return New OleDb.OleDbParameter(sCampo, nExpresion)
        End If
        Return New OleDb.OleDbParameter(sCampo, DBNull.Value)
    End Function

#End Region

#Region "Multiformulario"

    ''' <summary>
    ''' Clamps a field's text to the range for its form and variable, keyed as nFormu*100+nVari.
    ''' Example: form 4, variable 1 gives key 401, range 1E-10 to 1. Empty text and keys without a
    ''' case come back unchanged.
    ''' </summary>
    Public Function controlValorCampo(ByVal nFormu As Integer, ByVal nVari As Integer, ByVal sValor As String) As String
        Dim nIdePaso As Integer = (nFormu * 100) + nVari
        Dim nAuxDbl As Double = sValor.ToNumber
        Dim nAuxSng As Single = sValor.ToNumber
        ' The Double is bounded to Integer's range before CInt, so a huge entry such as 5E12
        ' becomes Integer.MaxValue instead of overflowing.
        Dim nAuxInt As Integer = CInt(Math.Max(Integer.MinValue, Math.Min(Integer.MaxValue, nAuxDbl)))
        controlValorCampo = sValor
        If sValor = "" Then Exit Function
        Select Case nIdePaso
            ' Integer keys keep whole numbers only; Single keys go through fFormatoLimitado with 5
            ' after clamping. Example: key 120 with "2500" is capped at 1000.
            Case 116, 118, 121 : controlValorCampo = fMax(0, fMin(nAuxInt, 1000)).ToString                                          '[1/01-1000]
            Case 120, 414, 415, 416, 603 : controlValorCampo = fFormatoLimitado(fMax(0, fMin(nAuxSng, 1000)), 5, True)                  '[0/01-1000]
            Case 201, 521, 523, 525, 527, 531, 533, 541, 543, 545, 801 : controlValorCampo = fMax(-1000000, fMin(nAuxInt, 999999)).ToString    '[-1000000/01-999999]
            Case 202, 522, 524, 526, 528, 532, 534, 542, 544, 546, 802 : controlValorCampo = fMax(-1000000, fMin(nAuxInt, 9999999)).ToString    '[1000000/01-99999999]
            Case 204, 300, 312 : controlValorCampo = fFormatoLimitado(fMax(-100000, fMin(nAuxSng, 100000)), 5, True) 'Desnivel (+/-)
            Case 205 : controlValorCampo = fMax(0, nAuxInt).ToString 'PORTHILL_ANCHO_CALADO
            Case 311 : controlValorCampo = fFormatoLimitado(fMax(0, fMin(nAuxSng, 6000000)), 5, True)    'PORTHILL_LONG_PUENTE
            Case 321 : controlValorCampo = fMax(0, fMin(nAuxInt, 24)).ToString                           'PORTHILL_PUENTE_EXTERIOR
            Case 400, 502, 601, 1000, 1008, 1010 : controlValorCampo = fFormatoLimitado(fMax(0, fMin(nAuxSng, 1000000)), 5, True)
            Case 401, 602, 1001, 1011 : controlValorCampo = fFormatoLimitado(fMax(1.0E-10F, fMin(nAuxSng, 1)), 5, True)                  '[0.0000000001/01-1]
            Case 402, 1003, 1083 : controlValorCampo = fFormatoLimitado(fMax(0.000001F, fMin(nAuxSng, 1000000)), 5, True)                '[0.000001/01-1000000]
            Case 403, 501, 1007 : controlValorCampo = fFormatoLimitado(fMax(0.1F, fMin(nAuxSng, 1000000)), 5, True)                  '[0.1/00001-1000000]
            Case 404, 1002 : controlValorCampo = fFormatoLimitado(fMax(1, fMin(nAuxSng, 100000000)), 5, True)                        '[1/0,00001-999999999]
            Case 405, 406, 1014, 1015 : controlValorCampo = fFormatoLimitado(fMax(0, fMin(nAuxSng, 100)), 5, True)                  '[0/0,00001-100]
            Case 407, 1009 : controlValorCampo = fFormatoLimitado(fMax(0.1F, fMin(nAuxSng, 1000)), 5, True)                            '[0.1/00001-1000]
            Case 408, 1004 : controlValorCampo = fFormatoLimitado(fMax(0, fMin(nAuxSng, 100000)), 5, True)                            '[0.00001-100000]
            Case 409, 1005 : controlValorCampo = fFormatoLimitado(fMax(0, fMin(nAuxSng, 9)), 5, True)                                 '[0/0.00001-9]
            Case 410, 1006 : controlValorCampo = fFormatoLimitado(fMax(0.001F, fMin(nAuxSng, 100)), 5, True)                           '[0.001/00001-100]
            Case 412, 1012 : controlValorCampo = fMax(0, fMin(nAuxInt, 360)).ToString                                                  '[1/01-360]
            Case 413, 1013 : controlValorCampo = fMax(0, fMin(nAuxInt, 500)).ToString                                                  '[1/01-500]
            Case 499 : controlValorCampo = fFormatoLimitado(fMax(0.1F, fMin(nAuxSng, 100)), 5, True)                                    '[0.1/00001-100]
            Case 803 : controlValorCampo = fFormatoLimitado(fMax(0.1F, fMin(nAuxSng, 1000)), 5, True)                                  '[1/001-1000]
            Case 804, 1093 : controlValorCampo = fFormatoLimitado(fMax(0.00001F, fMin(nAuxSng, 1000)), 5, True)                        '[0.0000001/0001-1000]
            ' These keys clamp the Double value, keeping up to 1E9 at more precision than Single
            ' would give.
            Case 805, 1092 : controlValorCampo = fFormatoLimitado(fMax(0, fMin(nAuxDbl, 1000000000)), 5, True)
        End Select
    End Function

#End Region

#Region "Grafico"
    ''' <summary>
    ''' Picks the chart builder: Thiem interpretations always get the steady-state chart, even with
    ''' bAFECC set; otherwise bAFECC selects the spring chart and anything else the normal one.
    ''' </summary>
    Public Function creaGrafico(ByVal eseEnsayo As clsEnsayoBombeo, ByVal esaInterpretacion As clsInterpreta, ByVal bTodasVisibles As Boolean) As funTrasero.clsGrafico
        If esaInterpretacion.MODO = metodo_interpreta.Thiem Then
            Return creaGraficoPerman(eseEnsayo, esaInterpretacion, bTodasVisibles)
        Else
            If esaInterpretacion.bAFECC = True Then
                Return creaGraficoManant(eseEnsayo, esaInterpretacion, bTodasVisibles)
            Else
                Return creaGraficoNormal(eseEnsayo, esaInterpretacion, bTodasVisibles)
            End If
        End If
    End Function
#End Region

End Module
