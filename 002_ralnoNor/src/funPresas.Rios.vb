' Loads river reaches and dam rows into the working Access database and works out an order number
' for each river reach. Each writer reads source rows, then fills a target table through an OleDb
' data adapter whose insert or update command comes from a command builder, and saves everything
' with one Update. The river loader must run first: the ordering routine reads RIOS back, links
' each reach to the reach whose item equals its start node, and repeats passes until the order
' numbers settle. A separate helper wraps one shape in a single-field layer and writes it to a
' file.
Imports System
Imports System.IO
Imports System.Data
Imports System.Data.SqlClient
Imports System.Data.OleDb
Imports System.Drawing
Imports System.Reflection
Imports System.Math

Imports funGene
Imports funGene.fun
Imports funGene.funMatriz
Imports funGene.funADO
Imports funGene.funConvers
Imports funGene.funCadena

Imports brimeTec
Imports brimeTec.brimeTec
Imports brimeTec.funCapas
Imports brimeTec.funMapas
Imports brimeTec.funShapes

Imports funHidro.FunHidroDatosMapa

Imports funGDI.funFormas

Imports funTrasero.funTrasero

Partial Public Module funPresas

    ''' <summary>
    ''' Everything held for one candidate dam: its centre and two side points, curve and reservoir
    ''' point lists, the basin polygon, and numeric results such as elevation, height, width,
    ''' reservoir area, volume, inflow, rainfall, runoff coefficient, regulation and water cost.
    ''' </summary>
    Public Structure vPresa
        Public nItem As Long
        Public bPosible As Boolean
        Public puntoCent As PointF
        Public puntoIzda As PointF
        Public puntoDcha As PointF
        Public curva As ArrayList
        Public embalse As ArrayList
        Public cuenca As clsShapePoligono

        Public nCota As Single
        Public nAlto As Integer
        Public nAncho As Single
        Public nSuperficie As Single
        Public nVolumen As Double
        Public nAltuMed As Single
        Public nCuenca As Single
        Public nPerme As Single
        Public nUsosSi As Single
        Public nAporta As Double
        Public nPrecipita As Double
        Public nCoefEscor As Single
        Public nAnualidad As Single, nRegulacion As Double
        Public nConAgua As Single, nCosteAgua As Single

        Public nRestric As Integer, sReferencia As String
        Public Tag As String
    End Structure

    ''' <summary>
    ''' Copies every PRESAS_USUARIO row with ELI_MANU = 1 into PRESAS_134, one named column at a
    ''' time. ID is read but never copied, so it stays unset in the new rows.
    ''' </summary>
    Private Sub chapuMetePresasManu()
        Dim datosConexion, sSql As String
        Dim conex As OleDbConnection = Nothing
        Dim da As OleDbDataAdapter
        Dim orCB As OleDbCommandBuilder
        Dim regActual As DataRow, regNuevo As DataRow
        Dim dt As DataTable, dtOLE As DataTable
        Dim nCampos() As String = {"CUENCA", "TRAMO", "PUNTO", "ALTO", "ITEM", "X_PUNTO", "Y_PUNTO", "X_DCHA", "Y_DCHA", _
                                       "X_IZDA", "Y_IZDA", "COTA", "ANCHO", "ALT_MEDIA", "SUP_EMBAL", "VOL_EMBAL", "VERTIENTE", _
                                       "APORTACION", "V_REGULADO", "V_REBOSADO", "REGULACION", _
                                       "DIAS_AGUA", "PRECIPITAC", "PRECIPITAC_M3", "C_ESCORREN", "NO_PERME", _
                                       "UTILIZA", "ANUALIDAD", "COSTE", "COSTE2", "REFEREN", "OBSERVA", _
                                      "XMIN", "YMIN", "XMAX", "YMAX", "X_Y", _
                                      "CUENCA_SHP", "ELI_MANU", "FECHA_INI", "FECHA_FIN"}
        Dim sCampos As String
        Dim i As Integer

        datosConexion = ""
        datosConexion = datosConexion + "Provider=Microsoft.Jet.OLEDB.4.0;"
        datosConexion = datosConexion + "Data Source=" + dirTrabajoPresas + "Presas.mdb;"
        conex = New OleDbConnection(datosConexion)

        '-----------------------------------------------------------------------------------------------------
        sCampos = "[ID]"
        ' Produces a bracketed column list with ID first, for example "[ID],[CUENCA],[TRAMO],…".
        ' The same list is used for both SELECTs, so every copied name exists on both sides.
        For i = 0 To UBound(nCampos)
            sCampos = sCampos + ",[" + nCampos(i) + "]"
        Next
        '---------------------------------------------------------------------------------------
        ' leemos la tabla de usuario
        sSql = "SELECT " + sCampos + " FROM PRESAS_USUARIO " + _
                "WHERE ELI_MANU = 1 " + _
                "ORDER BY ID;"
        dtOLE = funADO.SacaTabla(conex, sSql)
        ' If the source cannot be read, the routine stops before the target table is opened.
        If dtOLE Is Nothing Then Exit Sub
        '------------------------------------------------------------------------------------------------
        sSql = "SELECT " + sCampos + " FROM PRESAS_134 ORDER BY ID;"
        ' The command builder derives an INSERT from this SELECT. Only InsertCommand is set
        ' because this routine only adds rows.
        da = New OleDbDataAdapter(sSql, conex)
        orCB = New OleDbCommandBuilder(da)

        da.InsertCommand = orCB.GetInsertCommand

        dt = New DataTable
        ' Existing target rows are loaded only so the new rows can be added beside them. Update
        ' sends only the rows in Added state.
        da.Fill(dt)
        '------------------------------------------------------
        'recorremos los registros, y añadimos
        For Each regActual In dtOLE.Rows
            regNuevo = dt.NewRow
            For i = 0 To UBound(nCampos)
                regNuevo(nCampos(i)) = regActual(nCampos(i))
            Next
            dt.Rows.Add(regNuevo)
        Next
        da.Update(dt) : dt = Nothing : dtOLE = Nothing
        conex = Nothing
    End Sub

    '------------------------------------------------------------------------------------------------------
    Private Sub chapuCargaRios()
        ' Fills RIOS from text lists, one file per basin listed in CUEN_UTM. Each line of a file
        ' becomes one reach row, and every row is inserted by a single Update at the end.
        Dim sSql As String
        Dim dt As DataTable = Nothing
        Dim sCarpeta As String

        Dim rgoActual As DataRow, regNuevo As DataRow
        Dim nCuenca As Integer
        Dim nItem As Integer, nNum As Integer
        Dim nVertice As Integer, nLargo As Integer
        Dim nIniX As Integer, nIniY As Integer, nFinX As Integer, nFinY As Integer
        Dim nNodoIni As Integer, nNodoFin As Integer
        Dim dtPresas As DataTable, datosConexion As String
        Dim adPresas As OleDbDataAdapter, orComPresas As OleDbCommandBuilder
        Dim conex As OleDbConnection = Nothing

        Dim sFich As String, nItemCuenca As String
        Dim leexml As StreamReader

        sCarpeta = "D:\PROYECTOS\PH0410 - Presas Elmevio\Resultados\Buenos"
        '-------------------------------------------------------------------------------------------------
        ' obtener del MDT las cuencas
        sSql = ""
        sSql = sSql + "SELECT [C_CH],[COLOR] "
        sSql = sSql + "FROM CUEN_UTM "
        sSql = sSql + "ORDER BY [C_CH],[COLOR];"

        dt = funGene.funADO.SacaTabla(sSql, "D:\PROYECTOS\PF0801 - MisSapos 2\Biblioteca de clases\Datos\MDT.mdb", 0, "")
        If dt Is Nothing Then Exit Sub
        '-------------------------------------------------------------------------------------------------
        ' preparo la carga
        Try
            datosConexion = ""
            datosConexion = datosConexion + "Provider=Microsoft.Jet.OLEDB.4.0;"
            datosConexion = datosConexion + "Data Source=" + dirTrabajoPresas + "Presas.mdb;"
            conex = New OleDbConnection(datosConexion)
        Catch ex As Exception
            Exit Sub
        End Try

        ' Without an existing RIOS table there is nowhere to insert, so nothing is read.
        If Not existeTabla(conex, "RIOS") Then Exit Sub

        sSql = "SELECT * FROM RIOS"
        adPresas = New OleDbDataAdapter(sSql, conex)
        orComPresas = New OleDbCommandBuilder(adPresas)

        adPresas.InsertCommand = orComPresas.GetInsertCommand

        dtPresas = New DataTable
        adPresas.Fill(dtPresas)
        '-------------------------------------------------------------------------------
        For Each rgoActual In dt.Rows
            Try
                ' The basin key is C_CH × 1000 + COLOR. For example, C_CH 12 and COLOR 3 give
                ' 12003, which leads to the file C_12003_LISTA.txt in the results folder.
                nItemCuenca = (CInt(rgoActual.Item("C_CH")) * 1000) + CInt(rgoActual.Item("COLOR"))
                sFich = "C_" + nItemCuenca + "_LISTA.txt"
                Dim nLinea As String
                Dim VerItem() As String

                sFich = sCarpeta + "\" + sFich
                leexml = New StreamReader(sFich, System.Text.Encoding.ASCII, False)
                While Not leexml.EndOfStream
                    nLinea = leexml.ReadLine
                    ' The line is split on spaces. Fields 2 to 10 hold item, vertex count, length,
                    ' start and end nodes, and then the start and end coordinates, with Y before X
                    ' for each point.
                    VerItem = TrozosEnMatriz(nLinea, " ")
                    '--------------------------------------------------
                    nItem = VerItem(2)
                    ' The item packs basin and reach number together. For example, 12045 \ 1000 =
                    ' 12 gives the basin, and 12045 − 12000 = 45 gives the number.
                    nCuenca = nItem \ 1000
                    nNum = nItem - (nCuenca * 1000)
                    nVertice = VerItem(3)
                    nLargo = VerItem(4)
                    nNodoIni = VerItem(5)
                    nNodoFin = VerItem(6)
                    nIniY = VerItem(7)
                    nIniX = VerItem(8)
                    nFinY = VerItem(9)
                    nFinX = VerItem(10)
                    '-----------------------------------------------------
                    regNuevo = dtPresas.NewRow
                    regNuevo("ITEM") = nItem
                    regNuevo("CUENCA") = nCuenca
                    regNuevo("NUM") = nNum
                    regNuevo("VERTEX") = nVertice
                    regNuevo("LARGO") = nLargo
                    regNuevo("NODO_INI") = nNodoIni
                    regNuevo("NODO_FIN") = nNodoFin
                    '-----------------------------------------------------
                    regNuevo("X_INI") = nIniX
                    regNuevo("Y_INI") = nIniY
                    regNuevo("X_FIN") = nFinX
                    regNuevo("Y_FIN") = nFinY
                    dtPresas.Rows.Add(regNuevo)
                End While
                leexml.Close()
            Catch ex As Exception
                If leexml IsNot Nothing Then leexml.Close()
                Continue For
            End Try
        Next
        '-------------------------------------------------------------------------------------------------------
        adPresas.Update(dtPresas)
        dtPresas = Nothing
    End Sub

    ''' <summary>
    ''' Working record for one reach: its ID, its item, the ID of the reach found at its start node
    ''' (0 if none), and its computed order.
    ''' </summary>
    Private Structure OrdenRios
        Public nId As Integer
        Public nItem As Integer
        Public nItemIni As Integer
        Public nItemFin As Integer
        Public nOrden As Integer
    End Structure

    ''' <summary>
    ''' Assigns ORDEN to every RIOS row. Reaches with no linked reach at their start node get order
    ''' 1, and every other reach gets one more than its linked reach.
    ''' </summary>
    Private Sub chapuCargaRiosOrden()
        Dim sSql As String
        Dim dt As DataTable
        Dim dtCuencas As DataTable = Nothing

        ' ordenamos en función de su diagrama
        sSql = "SELECT * FROM RIOS ORDER BY ID;"
        dt = funGene.funADO.SacaTabla(sSql, dirTrabajoPresas + "Presas.mdb", 0, "")
        If dt Is Nothing Then Exit Sub
        '---------------------------------------------------------------------------------------
        Dim aRios() As OrdenRios
        Dim rgoActual As DataRow, rgoCuenca As DataRow
        Dim n As Integer
        ' Indices run from 0 to the row count and IDs are used directly as indices, so every ID
        ' must fall within that range.
        ReDim aRios(dt.Rows.Count)  ' los datos van de 1
        '-------------------------------------------------------------------------------
        For Each rgoActual In dt.Rows
            n = rgoActual.Item("ID")
            aRios(n).nId = n
            aRios(n).nItem = rgoActual.Item("ITEM")
        Next
        dt = Nothing
        '----------------------------------------------------------------------------------------
        ' buscamos los ordenes
        sSql = "SELECT [C_CH],[COLOR] "
        sSql = sSql + "FROM CUEN_UTM "
        sSql = sSql + "ORDER BY [C_CH],[COLOR];"

        dtCuencas = funGene.funADO.SacaTabla(sSql, "D:\PROYECTOS\PF0801 - MisSapos 2\Biblioteca de clases\Datos\MDT.mdb", 0, "")
        If dtCuencas Is Nothing Then Exit Sub

        Dim sItemCuenca As String
        Dim nTmpId As Integer, nMinId As Integer, nMaxId As Integer
        Dim nTmpIni As Integer
        For Each rgoCuenca In dtCuencas.Rows
            sItemCuenca = (CInt(rgoCuenca.Item("C_CH")) * 1000) + CInt(rgoCuenca.Item("COLOR"))
            sSql = "SELECT * FROM RIOS WHERE CUENCA = " + sItemCuenca.ToString + " ORDER BY ID;"
            dt = funGene.funADO.SacaTabla(sSql, dirTrabajoPresas + "Presas.mdb", 0, "")
            '----------------------------------------------------------------------------------------------------------
            If dt Is Nothing OrElse dt.Rows.Count = 0 Then
                Continue For
            End If
            '----------------------------------------------------------------------------------------------------------------
            nMinId = dt.Rows(0).Item("ID")
            nMaxId = dt.Rows(dt.Rows.Count - 1).Item("ID")
            For Each rgoActual In dt.Rows
                nTmpId = rgoActual.Item("ID")
                nTmpIni = rgoActual.Item("NODO_INI")
                ' The link is the ID of the reach in this basin whose ITEM equals NODO_INI. A
                ' NODO_INI of zero or less, or no match, leaves the link at 0 and makes this reach
                ' order 1.
                aRios(nTmpId).nItemIni = 0
                If nTmpIni > 0 Then
                    For n = nMinId To nMaxId
                        If aRios(n).nItem = nTmpIni Then
                            aRios(nTmpId).nItemIni = n
                            Exit For
                        End If
                    Next
                End If
                If aRios(nTmpId).nItemIni = 0 Then
                    aRios(nTmpId).nOrden = 1
                End If
            Next
            dt = Nothing
        Next
        '----------------------------------------------------------------------------------------------------------------
        Dim nIni As Integer, nTmpOrden As Integer
        Dim hayPendientes As Boolean = True
        ' Each pass raises a linked reach to its linked reach's order + 1 when it is not already
        ' higher. For example, A = 1 gives B = 2 and then C = 3, even when C comes before B and so
        ' needs an extra pass. Passes stop once every linked reach already has a nonzero order.
        While hayPendientes
            hayPendientes = False
            For nTmpId = 1 To aRios.Length - 1
                nIni = aRios(nTmpId).nItemIni
                If nIni > 0 Then
                    nTmpOrden = aRios(nIni).nOrden
                    If nTmpOrden = 0 Then
                        hayPendientes = True
                    ElseIf nTmpOrden >= aRios(nTmpId).nOrden Then
                        aRios(nTmpId).nOrden = nTmpOrden + 1
                    End If
                End If
            Next
        End While
        '-------------------------------------------------------------------------------------------------------
        For nTmpId = 1 To aRios.Length - 1
            ' A reach still at order 0 produces one message box per reach; the run continues and
            ' stores the zero.
            If aRios(nTmpId).nOrden = 0 Then MsgBox("algo no ha ido bien")
        Next
        '-------------------------------------------------------------------------------------------------
        Dim datosConexion As String
        Dim adPresas As OleDbDataAdapter, orComPresas As OleDbCommandBuilder
        Dim dtPresas As DataTable, rgoPresas As DataRow
        ' preparo la bd
        datosConexion = ""
        datosConexion = datosConexion + "Provider=Microsoft.Jet.OLEDB.4.0;"
        datosConexion = datosConexion + "Data Source=" + dirTrabajoPresas + "Presas.mdb;"

        sSql = "SELECT * FROM RIOS ORDER BY ID;"
        ' A fresh adapter is opened on the connection string. UpdateCommand is needed here because
        ' existing rows are changed rather than added.
        adPresas = New OleDbDataAdapter(sSql, datosConexion)
        orComPresas = New OleDbCommandBuilder(adPresas)

        adPresas.UpdateCommand = orComPresas.GetUpdateCommand
        adPresas.InsertCommand = orComPresas.GetInsertCommand

        dtPresas = New DataTable
        adPresas.Fill(dtPresas)

        For Each rgoPresas In dtPresas.Rows
            nTmpId = rgoPresas.Item("ID")
            rgoPresas.BeginEdit()
            ' The value is found by ID in the array. Editing the row marks it Modified, which is
            ' what Update sends.
            rgoPresas.Item("ORDEN") = aRios(nTmpId).nOrden
            rgoPresas.EndEdit()
        Next
        adPresas.Update(dtPresas)
        ' Accepting the changes after saving resets the row states, so the same rows are not seen
        ' as pending again.
        dtPresas.AcceptChanges()
    End Sub

    ''' <summary>
    ''' Builds a layer with a single integer field ID and one record with value 1 that holds the
    ''' given shape, then writes it to oArchi's full path. The result is whatever ficheroCapaEscribe
    ''' returns.
    ''' </summary>
    Private Function creaGrabaUnShape(ByVal elShape As clsShape, ByVal eseTipo As TipoFormas, ByVal oArchi As clsArchivo) As Boolean
        Dim nomCapa As String, rutaCapa As String
        Dim cbd As New ArrayList, colFichs As New ArrayList
        Dim camposCon() As Object, listaConValores As ArrayList
        Dim capa As clsCapa

        listaConValores = New ArrayList
        ' One element per field: this array is the value row for the single ID field, and the list
        ' holds one such row for the one shape.
        camposCon = New Object(0) {}
        camposCon(0) = 1 : listaConValores.Add(camposCon)

        cbd = New ArrayList : cbd.Add(New clsCampo("ID", "System.Int32", 11, 0, "", False, False, ""))
        colFichs.Clear() : colFichs.Add(elShape)

        ' An empty Nombre makes the layer take the file name instead.
        If oArchi.Nombre <> "" Then
            nomCapa = oArchi.Nombre
        Else
            nomCapa = oArchi.NombreArchivo
        End If
        capa = creaCapaShape(eseTipo, nomCapa, cbd, colFichs, listaConValores)

        rutaCapa = oArchi.NombreCompleto
        Return capa.ficheroCapaEscribe(New clsArchivo(rutaCapa, "", "", ""))
    End Function
End Module
