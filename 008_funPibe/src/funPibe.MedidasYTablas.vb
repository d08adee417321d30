' Fills an observation point's measurement list from a DataTable, and checks whether table IPA_AF
' already holds a test with the same pumping well code, name and start time. The measurement load
' clears the point's list before reading and records in HayMedidas whether anything was added.
Option Strict Off
Option Explicit On

Partial Module funPibe


    Private Function sacaMedidasPunto(ByVal laTabla As DataTable, ByRef esePunto As clsPuntoObserva) As Boolean
        Dim esaMedida As oMedida
        Dim elRow As DataRow
        Dim loRows() As DataRow
        Dim laMinu As Single

        esePunto.LasMedidas.Clear()
        Dim j As Integer = 0

        ' Rows are filtered by the point's IDE in ID_AFP and sorted by TR_MIN, so measurements are
        ' added in time order.
        loRows = laTabla.Select("[ID_AFP] = " & esePunto.IDE, "TR_MIN")
        If loRows.Count > 0 Then

            For Each elRow In loRows
                esaMedida = Nothing

                ' The first row is forced to minute 0 and must have a numeric PNP_M level; if not,
                ' the loop ends with no measurement kept, so HayMedidas ends False.
                If j = 0 Then
                    laMinu = 0
                    If IsDBNull(elRow("PNP_M")) Then Exit For
                    If Not IsNumeric(elRow("PNP_M")) Then Exit For
                Else
                    laMinu = funGene.funADO.chequeaValorNulo(laTabla, elRow, "TR_MIN")
                End If

                esaMedida.Minu = laMinu
                If Not IsDBNull(elRow("PNP_M")) Then
                    esaMedida.Nivel = CSng(elRow("PNP_M"))
                    esaMedida.Util = funGene.funADO.chequeaValorNulo(laTabla, elRow, "GRF")
                Else
                    esaMedida.Util = False
                End If
                esaMedida.Observa = funGene.funADO.chequeaValorNulo(laTabla, elRow, "OBSERVACIO")
                esePunto.LasMedidas.Add(esaMedida)
                esaMedida = Nothing
                j += 1

            Next
        End If
        ' True as soon as at least one row was added.
        esePunto.HayMedidas = j > 0

        Return esePunto.HayMedidas
    End Function

    Public Function fYaExiste(ByVal esaConexion As funGene.clsConexBD, ByVal eseEnsayo As clsEnsayoBombeo) As Boolean
        Dim elSQL As String
        Dim esePozo As clsPuntoObserva = eseEnsayo.PozoBombeo
        fYaExiste = False
        Dim laTabla As DataTable
        Dim laComi As String = esaConexion.C_COMILLAS

        ' Single quotes are doubled to escape them inside the SQL literals; the start time is
        ' written with the invariant culture and wrapped in the connection's C_COMILLAS delimiter.
        elSQL = "SELECT [ID],[NOMBRE],[C_HOJA],[C_OCT],[C_TOMA],[F_INICIO] FROM [IPA_AF] WHERE " & _
        "[C_HOJA]   = '" & Replace(esePozo.Hoja, "'", "''") & "' AND " & _
        "[C_OCT]    = '" & Replace(esePozo.Octante, "'", "''") & "' AND " & _
        "[C_TOMA]   = '" & Replace(esePozo.Punto, "'", "''") & "' AND " & _
        "[NOMBRE]   = '" & Replace(eseEnsayo.Nombre, "'", "''") & "' AND " & _
        "[F_INICIO] =  " & laComi & eseEnsayo.FechaInicio.ToString("MM/dd/yyyy HH:mm:ss", System.Globalization.CultureInfo.InvariantCulture) & laComi & ";"

        laTabla = funGene.funADO.SacaTabla(esaConexion.Conexion, elSQL)
        ' Any matching row counts as an existing test.
        If laTabla.Rows.Count > 0 Then
            fYaExiste = True
        End If
        laTabla = Nothing
    End Function

    Private Function _creaTablas(ByRef cnn As OleDb.OleDbConnection) As Boolean
        _creaTablas = False
    End Function
    Public Function _exportaTablas(ByVal oConexOriDatos As OleDb.OleDbConnection, bCargar As Boolean, laConexDirNom As funGene.clsConexBD) As funGene.clsArchivo
        _exportaTablas = Nothing
    End Function
End Module
