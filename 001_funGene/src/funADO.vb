Imports System.Data.OleDb
Imports System.Runtime.InteropServices

''' <summary>
''' Shared helpers that put ADO.NET to work on Jet (.mdb), dBASE and SQL Server databases: they
''' build connection strings, open connections, run commands, fill DataTables, inspect schemas,
''' create, drop and copy tables, insert rows and swap DBNull for type-based defaults. Reads mostly
''' go through the OleDb SacaTabla overload, which fills a DataSet and hands back its first table.
''' The chequeaValorNulo overloads and compruebaNulo share one mapping:
''' funDataBase.TipoSystem2TipoOleDB and TipoOleDB2TipoDBF reduce a type to a letter code C, N, L or
''' D. Most command helpers open the connection they are given when needed and close it in Finally,
''' so a caller's connection comes back closed. Most failures are swallowed into False or Nothing,
''' and some also show a message box.
''' </summary>
Public Module funADO

    ' Esta subrutina se utiliza para obtener el último identificador que se
    ' generó en una tabla MDB mediante el uso de la función Max().
    Private Const PROV_ACCESS2000 As String = "Microsoft.Jet.OLEDB.4.0"

    ''' <summary>
    ''' The maximum is read by selecting the rows whose value equals the subquery MAX, then taking
    ''' the first one. For values 3, 7 and 7 the subquery yields 7, two rows match, and the first
    ''' gives 7. The row goes through the DataRow overload of chequeaValorNulo, so a DBNull would
    ''' come back as the column type's default.
    ''' </summary>
    Public Function buscaMaximoValorCampo(ByVal esaConexion As clsConexBD, ByVal NombreTabla As String, ByVal NombreCampo As String) As Integer

        Dim sSQL As String
        Dim miTabla As DataTable
        Dim miFila As DataRow
        Dim nUltimoVal As Integer = 0

        sSQL = ""

        ' Crea el comando SQL en el que se almacerá el valor máximo del campo solicitado.
        sSQL = "SELECT [" & NombreCampo & "] FROM [" & NombreTabla & "] WHERE [" & NombreCampo & "] = (SELECT MAX([" & NombreCampo & "]) FROM [" & NombreTabla & "]);"

        'Abre la conexión y extrae el último valor.
        miTabla = SacaTabla(esaConexion.Conexion, sSQL)
        ' Compruebo que existe la fila.
        If Not (miTabla Is Nothing) AndAlso miTabla.Rows.Count > 0 Then
            ' Ties all hold the same maximum value, so the first row is enough.
            miFila = miTabla.Rows(0)

            nUltimoVal = chequeaValorNulo(miTabla, miFila, NombreCampo)
        Else
            ' Reached when SacaTabla returned Nothing because the query failed, or when no row
            ' matched. That includes a table where every value is null, since MAX is then NULL and
            ' the equality test matches nothing.
            Return 0
        End If

        'Devuelve el valor de la tabla.
        Return nUltimoVal
    End Function

    ''' <summary>
    ''' The default for a null is chosen from the field's declared TipoOleDB in clsCampo, not from
    ''' the DataColumn type. The other overloads use the DataColumn type instead.
    ''' </summary>
    Public Function chequeaValorNulo(ByVal wTabla As DataTable, ByVal nFila As Integer, ByVal miCampo As clsCampo) As Object
        Try
            ' A bad row index or an unknown field name throws here, and the Catch turns that into
            ' Nothing. So Nothing means either an error or a type outside the four letter codes.
            If IsDBNull(wTabla.Rows(nFila).Item(miCampo.Nombre)) Then
                ' Null replacement by letter code: C gives an empty string, N gives 0, L gives
                ' False and D gives Date.MinValue.
                Select Case funDataBase.TipoOleDB2TipoDBF(miCampo.TipoOleDB)
                    Case "C" 'OleDbType.Char, OleDbType.VarChar, OleDbType.WChar, OleDbType.BSTR, OleDbType.BinaryVariant, OleDbType.LongVarChar, OleDbType.LongVarWChar, OleDbType.VarWChar
                        Return ""
                    Case "N" 'OleDbType.BigInt, OleDbType.Decimal, OleDbType.Currency, OleDbType.Double, OleDbType.Numeric, OleDbType.Integer, OleDbType.UnsignedBigInt, OleDbType.UnsignedInt, OleDbType.VarNumeric
                        Return 0
                    Case "L" 'OleDbType.Boolean
                        Return False
                    Case "D" 'OleDbType.Date,OleDbType.DBDate, OleDbType.DBTimeStamp
                        Return Date.MinValue
                    Case Else
                        Return Nothing
                End Select
            End If

            Return wTabla.Rows(nFila).Item(miCampo.Nombre)
        Catch ex As Exception
            Return Nothing
        End Try

    End Function

#Region "Comprueba Valores"
    ''' <summary>
    ''' The type comes from the DataColumn's .NET DataType, converted to an OleDb type and then to
    ''' the letter code.
    ''' </summary>
    Public Function chequeaValorNulo(ByVal wTabla As DataTable, ByVal nFila As Integer, ByVal sCampo As String) As Object
        Try
            ' Looking up an unknown name gives no column, and the row access below then throws
            ' into the Catch, so a misspelt field returns Nothing rather than a default.
            Dim miCol As DataColumn = wTabla.Columns.Item(sCampo)
            If IsDBNull(wTabla.Rows(nFila).Item(sCampo)) Then
                Select Case funDataBase.TipoOleDB2TipoDBF(funDataBase.TipoSystem2TipoOleDB(miCol.DataType))
                    Case "C" 'OleDbType.Char, OleDbType.VarChar, OleDbType.WChar, OleDbType.BSTR, OleDbType.BinaryVariant, OleDbType.LongVarChar, OleDbType.LongVarWChar, OleDbType.VarWChar
                        Return ""
                    Case "N" 'OleDbType.BigInt, OleDbType.Decimal, OleDbType.Currency, OleDbType.Double, OleDbType.Numeric, OleDbType.Integer, OleDbType.UnsignedBigInt, OleDbType.UnsignedInt, OleDbType.VarNumeric
                        Return 0
                    Case "L" 'OleDbType.Boolean
                        Return False
                    Case "D" 'OleDbType.Date,OleDbType.DBDate, OleDbType.DBTimeStamp
                        Return Date.MinValue
                    Case Else
                        Return Nothing
                End Select
            End If

            Return wTabla.Rows(nFila).Item(sCampo)
        Catch ex As Exception
            Return Nothing
        End Try
    End Function

    ''' <summary>
    ''' Same as the name overload, but the column is addressed by zero-based index. An index outside
    ''' the column range ends in the Catch and returns Nothing.
    ''' </summary>
    Public Function chequeaValorNulo(ByVal wTabla As DataTable, ByVal nFila As Integer, ByVal nColu As Integer) As Object
        Try
            Dim miCol As DataColumn = wTabla.Columns(nColu)
            If IsDBNull(wTabla.Rows(nFila).Item(nColu)) Then
                Select Case funDataBase.TipoOleDB2TipoDBF(funDataBase.TipoSystem2TipoOleDB(miCol.DataType))
                    Case "C" 'OleDbType.Char, OleDbType.VarChar, OleDbType.WChar, OleDbType.BSTR, OleDbType.BinaryVariant, OleDbType.LongVarChar, OleDbType.LongVarWChar, OleDbType.VarWChar
                        Return ""
                    Case "N" 'OleDbType.BigInt, OleDbType.Decimal, OleDbType.Currency, OleDbType.Double, OleDbType.Numeric, OleDbType.Integer, OleDbType.UnsignedBigInt, OleDbType.UnsignedInt, OleDbType.VarNumeric
                        Return 0
                    Case "L" 'OleDbType.Boolean
                        Return False
                    Case "D" 'OleDbType.Date,OleDbType.DBDate, OleDbType.DBTimeStamp
                        Return Date.MinValue
                    Case Else
                        Return Nothing
                End Select
            End If

            Return wTabla.Rows(nFila).Item(nColu)
        Catch ex As Exception
            Return Nothing
        End Try
    End Function

    ''' <summary>
    ''' The row is passed directly, and wTabla is used only to read the column type. The row must
    ''' therefore have a column of the same name, normally because it belongs to wTabla.
    ''' </summary>
    Public Function chequeaValorNulo(ByVal wTabla As DataTable, ByVal esaFila As System.Data.DataRow, ByVal sCampo As String) As Object

        Try
            Dim miCol As DataColumn = wTabla.Columns.Item(sCampo)
            If IsDBNull(esaFila.Item(sCampo)) Then

                Select Case funDataBase.TipoOleDB2TipoDBF(funDataBase.TipoSystem2TipoOleDB(miCol.DataType))
                    Case "C" 'OleDbType.Char, OleDbType.VarChar, OleDbType.WChar, OleDbType.BSTR, OleDbType.BinaryVariant, OleDbType.LongVarChar, OleDbType.LongVarWChar, OleDbType.VarWChar
                        Return ""
                    Case "N" 'OleDbType.BigInt, OleDbType.Decimal, OleDbType.Currency, OleDbType.Double, OleDbType.Numeric, OleDbType.Integer, OleDbType.UnsignedBigInt, OleDbType.UnsignedInt, OleDbType.VarNumeric
                        Return 0
                    Case "L" 'OleDbType.Boolean
                        Return False
                    Case "D" 'OleDbType.Date,OleDbType.DBDate, OleDbType.DBTimeStamp
                        Return Date.MinValue
                    Case Else
                        Return Nothing
                End Select
            End If

            Return esaFila.Item(sCampo)
        Catch ex As Exception
            Return Nothing
        End Try

    End Function

    ''' <summary>
    ''' Index variant of the DataRow overload. The column type comes from wTabla.Columns(nColu), and
    ''' the value comes from the row at that same position.
    ''' </summary>
    Public Function chequeaValorNulo(ByVal wTabla As DataTable, ByVal esaFila As System.Data.DataRow, ByVal nColu As Integer) As Object

        Try
            Dim miCol As DataColumn = wTabla.Columns(nColu)
            If IsDBNull(esaFila.Item(nColu)) Then

                Select Case funDataBase.TipoOleDB2TipoDBF(funDataBase.TipoSystem2TipoOleDB(miCol.DataType))
                    Case "C" 'OleDbType.Char, OleDbType.VarChar, OleDbType.WChar, OleDbType.BSTR, OleDbType.BinaryVariant, OleDbType.LongVarChar, OleDbType.LongVarWChar, OleDbType.VarWChar
                        Return ""
                    Case "N" 'OleDbType.BigInt, OleDbType.Decimal, OleDbType.Currency, OleDbType.Double, OleDbType.Numeric, OleDbType.Integer, OleDbType.UnsignedBigInt, OleDbType.UnsignedInt, OleDbType.VarNumeric
                        Return 0
                    Case "L" 'OleDbType.Boolean
                        Return False
                    Case "D" 'OleDbType.Date,OleDbType.DBDate, OleDbType.DBTimeStamp
                        Return Date.MinValue
                    Case Else
                        Return Nothing
                End Select
            End If

            Return esaFila.Item(nColu)
        Catch ex As Exception
            Return Nothing
        End Try

    End Function


    ''' <summary>
    ''' Works in two stages. First a DBNull is replaced by the default for the column's own type.
    ''' Then, if the result is still Nothing, the default for miTipo is used instead. That second
    ''' stage covers both a read that threw and a column type outside C, N, L and D.
    ''' </summary>
    Public Function chequeaValorNulo(ByVal dr As DataRow, ByVal dc As DataColumn, Optional ByVal miTipo As OleDb.OleDbType = OleDbType.WChar) As Object
        Dim miObj As Object = Nothing

        Try
            ' The value is read through the column name, not the DataColumn object, so the column
            ' only needs a matching name in dr's table.
            If IsDBNull(dr(dc.ColumnName)) Then
                Select Case funDataBase.TipoOleDB2TipoDBF(funDataBase.TipoSystem2TipoOleDB(dc.DataType))
                    Case "C" 'OleDbType.Char, OleDbType.VarChar, OleDbType.WChar, OleDbType.BSTR, OleDbType.BinaryVariant, OleDbType.LongVarChar, OleDbType.LongVarWChar, OleDbType.VarWChar
                        miObj = ""
                    Case "N" 'OleDbType.BigInt, OleDbType.Decimal, OleDbType.Currency, OleDbType.Double, OleDbType.Numeric, OleDbType.Integer, OleDbType.UnsignedBigInt, OleDbType.UnsignedInt, OleDbType.VarNumeric
                        miObj = 0
                    Case "L" 'OleDbType.Boolean
                        miObj = False
                    Case "D" 'OleDbType.Date,OleDbType.DBDate, OleDbType.DBTimeStamp
                        miObj = Date.MinValue
                    Case Else
                        miObj = Nothing
                End Select
            Else
                miObj = dr(dc.ColumnName)
            End If

        Catch ex As Exception
            miObj = Nothing
        End Try

        ' Fallback stage. With the default miTipo of WChar, the case comments list that type under
        ' C, so the caller would get an empty string.
        If miObj Is Nothing Then
            Select Case funDataBase.TipoOleDB2TipoDBF(miTipo)
                Case "C" 'OleDbType.Char, OleDbType.VarChar, OleDbType.WChar, OleDbType.BSTR, OleDbType.BinaryVariant, OleDbType.LongVarChar, OleDbType.LongVarWChar, OleDbType.VarWChar
                    miObj = ""
                Case "N" 'OleDbType.BigInt, OleDbType.Decimal, OleDbType.Currency, OleDbType.Double, OleDbType.Numeric, OleDbType.Integer, OleDbType.UnsignedBigInt, OleDbType.UnsignedInt, OleDbType.VarNumeric
                    miObj = 0
                Case "L" 'OleDbType.Boolean
                    miObj = False
                Case "D" 'OleDbType.Date,OleDbType.DBDate, OleDbType.DBTimeStamp
                    miObj = Date.MinValue
                Case Else
                    miObj = Nothing
            End Select

        End If
        Return miObj

    End Function

    ''' <summary>
    ''' Validates typed text rather than a stored value. An empty string, and Nothing, which VB
    ''' compares equal to "", becomes the field type's default. Any other text is returned unchanged
    ''' as a String, with no conversion. For an N field, "" gives 0 and "12" gives the string "12".
    ''' </summary>
    Public Function chequeaValorNulo(ByVal sValor As String, ByVal miCampo As clsCampo) As Object
        If sValor = "" Then
            Select Case funDataBase.TipoOleDB2TipoDBF(miCampo.TipoOleDB)
                Case "C" 'OleDbType.Char, OleDbType.VarChar, OleDbType.WChar, OleDbType.BSTR, OleDbType.BinaryVariant, OleDbType.LongVarChar, OleDbType.LongVarWChar, OleDbType.VarWChar
                    Return ""
                Case "N" 'OleDbType.BigInt, OleDbType.Decimal, OleDbType.Currency, OleDbType.Double, OleDbType.Numeric, OleDbType.Integer, OleDbType.UnsignedBigInt, OleDbType.UnsignedInt, OleDbType.VarNumeric
                    Return 0
                Case "L" 'OleDbType.Boolean
                    Return False
                Case "D" 'OleDbType.Date,OleDbType.DBDate, OleDbType.DBTimeStamp
                    Return Date.MinValue
                Case Else
                    Return Nothing
            End Select
        End If

        Return sValor

    End Function

    ''' <summary>
    ''' Always returns a String. DBNull, a bad row index, an unknown column or a formatting error
    ''' all give "", because the empty Catch keeps the initial value.
    ''' </summary>
    Public Function chequeaValorNulo2String(ByVal wTabla As DataTable, ByVal nFila As Integer, ByVal sCampo As String, Optional ByVal sFormato As String = "") As String
        Dim sRes As String = ""

        Try
            If Not IsDBNull(wTabla.Rows(nFila).Item(sCampo)) Then
                sRes = wTabla.Rows(nFila).Item(sCampo).ToString()

                ' Formatting only applies when a format is given and the text looks numeric, so
                ' dates and text come back exactly as ToString renders them.
                If sFormato <> "" AndAlso IsNumeric(sRes) Then
                    ' Val accepts only a period as decimal separator and stops at the first
                    ' character it cannot read, so the text is first passed through
                    ' funCadenas.CambiaComita2. For example, Format(3.5, "0.00") gives 3.50 with
                    ' the culture's separator.
                    sRes = Format(Val(funCadenas.CambiaComita2(sRes)), sFormato)
                End If

            End If
        Catch ex As Exception
        End Try

        Return sRes
    End Function

#End Region

    ''' <summary>
    ''' Gives "" for Nothing or DBNull. Anything else is parsed as Decimal with the current culture,
    ''' and text that fails to parse leaves 0, so the result is "0".
    ''' </summary>
    Friend Function dataDecimal2String(obj As Object) As String
        If obj Is Nothing OrElse obj.Equals(DBNull.Value) Then
            Return ""
        End If

        Dim dableDecimal As Decimal = 0
        Decimal.TryParse(obj.ToString(), dableDecimal)

        ' Decimal keeps its scale in ToString, so parsing "12.500" prints 12.500.
        Dim sTexto As String = dableDecimal.ToString()
        ' Trimming only runs when a separator is present, so whole numbers keep their zeros.
        ' 12.500 becomes 12.5, 3.000 becomes "3." and then 3, and 100 stays 100.
        If sTexto.Contains(".") OrElse sTexto.Contains(",") Then
            sTexto = sTexto.TrimEnd("0"c).TrimEnd("."c, ","c)
        End If

        Return sTexto
    End Function

    ''' <summary>
    ''' Probes write access by running cadenaInsert and then cadenaDelete on the same connection.
    ''' The result is True only when both run without an exception. If the insert succeeds and the
    ''' delete throws, the result is False and the inserted row stays. The connection is not closed
    ''' afterwards.
    ''' </summary>
    Public Function compruebaEscrituraBD(ByVal esaConexion As clsConexBD, cadenaInsert As String, cadenaDelete As String) As Boolean

        Try
            Dim micomando As OleDbCommand

            ' A connection that is not open is handed to clsConexBD.refrescaConexion, with an
            ' empty argument, before any command runs.
            If Not (esaConexion.Conexion.State = ConnectionState.Open) Then
                esaConexion.refrescaConexion("")
            End If

            'Escribir una nueva linea
            micomando = New OleDbCommand(cadenaInsert, esaConexion.Conexion)
            micomando.ExecuteNonQuery()
            micomando = Nothing

            'Borrar la nueva linea escrita
            micomando = New OleDbCommand(cadenaDelete, esaConexion.Conexion)
            micomando.ExecuteNonQuery()
            micomando = Nothing

            Return True
        Catch ex As Exception
            Return False
        End Try

    End Function

    ''' <summary>
    ''' Single-table entry point. It builds a Jet connection string straight to the destination file
    ''' without checking that the file exists, unlike ConectaAccessDB. It then delegates to the
    ''' overload that takes a connection, and its result becomes this function's return value.
    ''' </summary>
    Public Function copiaTablaCompletaAccess(ByVal miConexOri As clsConexBD, ByVal oArchiDes As clsArchivo, ByVal sNombreTabla As String, ByVal bConDatos As Boolean) As Boolean
        Dim sCadenaConex As String
        Dim cnn As System.Data.OleDb.OleDbConnection

        Try
            ' Genero la cadena de conexion
            sCadenaConex = ""
            sCadenaConex &= "Provider=Microsoft.Jet.OLEDB.4.0;"
            sCadenaConex &= "Data Source=" & oArchiDes.NombreCompleto & ";"

            ' Genero la coxexion
            cnn = New System.Data.OleDb.OleDbConnection(sCadenaConex)

            ' Llamo a la funcion de copiar
            copiaTablaCompletaAccess = copiaTablaCompletaAccess(miConexOri, oArchiDes, cnn, sNombreTabla, bConDatos)

        Catch ex As Exception
            Return False
        End Try

    End Function

    ''' <summary>
    ''' Copies several tables in array order and stops at the first one that fails. Tables copied
    ''' before the failure remain in the destination. An empty array copies nothing and returns
    ''' True.
    ''' </summary>
    Public Function copiaTablaCompletaAccess(ByVal miConexOri As clsConexBD, ByVal oArchiDes As clsArchivo, ByVal NombresTablas As String(), ByVal bConDatos As Boolean) As Boolean
        Dim cnn As System.Data.OleDb.OleDbConnection

        Try
            'transformo la conexion

            cnn = ConectaAccessDB(oArchiDes)

            ' Recorro todas las tablas para copiarlas
            For Each sTabla As String In NombresTablas
                ' The same destination connection is reused for every table. Each per-table call
                ' closes it through existeTabla and borraTabla, and the next call opens it again.
                If copiaTablaCompletaAccess(miConexOri, oArchiDes, cnn, sTabla, bConDatos) = False Then Return False
            Next

        Catch ex As Exception
            Return False
        End Try

        Return True
    End Function

    ''' <summary>
    ''' cnn must point at the destination file and is used only to drop an existing table of the
    ''' same name. The copy itself runs on the source connection with Jet's SELECT INTO ... IN
    ''' 'file' form, which creates the table inside the external file. ejecutaComando then closes
    ''' the source connection.
    ''' </summary>
    Public Function copiaTablaCompletaAccess(ByVal miConexOri As clsConexBD, ByVal oArchiDes As clsArchivo, ByVal cnn As System.Data.OleDb.OleDbConnection, ByVal sNombreTabla As String, ByVal bConDatos As Boolean) As Boolean
        Dim sSQL As String

        Try

            ' The existing table is dropped first because SELECT INTO creates the table and cannot
            ' add to one that already exists.
            If funADO.existeTabla(cnn, sNombreTabla) = True Then
                funADO.borraTabla(cnn, sNombreTabla)
            End If


            ' Genero la sentencia sql
            sSQL = "SELECT * INTO [" & sNombreTabla & "] IN '" & oArchiDes.NombreCompleto & "' FROM [" & sNombreTabla & "]"
            If bConDatos = True Then
                sSQL &= ";"
            Else
                ' WHERE 1=0 matches no rows, so only the column structure is created in the
                ' destination.
                sSQL &= " WHERE 1=0;"
            End If

            ' Ejecuto la sentencia 
            If funADO.ejecutaComando(miConexOri, sSQL) = False Then
                Return False
            End If

        Catch ex As Exception
            Return False
        End Try

        Return True
    End Function

    ''' <summary>
    ''' Builds a SQL Server OLE DB connection string with SQL authentication. The defaults are user
    ''' sa and an empty password. The connection is returned unopened. Nothing is returned only if
    ''' the constructor rejects the assembled string.
    ''' </summary>
    Public Function creaConexion(ByVal servidor As String, ByVal baseDatos As String, Optional ByVal usuario As String = "sa", Optional ByVal password As String = "") As System.Data.OleDb.OleDbConnection
        'Sub que crea la conexión al SQL Server a través de códigos (sin objetos)

        Dim micadena As String
        micadena = "Provider=SQLOLEDB;"
        micadena = micadena & "Data Source=" & servidor & ";"
        micadena = micadena & "Initial Catalog=" & baseDatos & ";"
        micadena = micadena & "User ID=" & usuario & ";"
        micadena = micadena & "Password=" & password & ";"

        Try
            Return New System.Data.OleDb.OleDbConnection(micadena)

        Catch ex As Exception
            Return Nothing

        End Try

    End Function

    ''' <summary>
    ''' Builds an unopened Jet connection. With nNum 2 the dBASE IV extended properties are added,
    ''' and any other value gives a plain Jet database. A non-empty sPalPaso is appended as the
    ''' database password, which needs no trailing semicolon because it is the last entry.
    ''' </summary>
    Public Function creaConexion(ByVal sBase As String, Optional ByVal nNum As Integer = 0, Optional ByVal sPalPaso As String = "") As System.Data.OleDb.OleDbConnection
        Dim sCadenaConex As String
        Dim cnn As System.Data.OleDb.OleDbConnection

        ' Genero la cadena de conexion
        sCadenaConex = ""
        sCadenaConex &= "Provider=Microsoft.Jet.OLEDB.4.0;"
        sCadenaConex &= "Data Source=" & sBase & ";"

        Select Case nNum
            Case 2
                sCadenaConex &= "Extended Properties=dBASE IV;"

        End Select

        If sPalPaso <> "" Then
            sCadenaConex &= "Jet OLEDB:Database Password=" & sPalPaso
        End If

        Try
            cnn = New System.Data.OleDb.OleDbConnection(sCadenaConex)

            Return cnn

        Catch ex As Exception
            Return Nothing

        End Try

    End Function

    ''' <summary>
    ''' Runs the command on the connection held by clsConexBD. Through the overload below, that
    ''' shared connection is closed afterwards.
    ''' </summary>
    Public Function ejecutaComando(ByVal esaConexion As clsConexBD, ByVal criterio As String) As Boolean

        Return ejecutaComando(esaConexion.Conexion, criterio)

    End Function

    ''' <summary>
    ''' Opens the connection if needed and runs a command with no result set. The connection is
    ''' closed in Finally even if the caller had opened it. Any exception is swallowed, so the only
    ''' signal of failure is the False return.
    ''' </summary>
    Public Function ejecutaComando(ByVal cnn As OleDbConnection, ByVal criterio As String) As Boolean
        Dim ok As Boolean = False

        Try
            If cnn.State <> ConnectionState.Open Then
                cnn.Open()

            End If

            Dim migomando As New OleDbCommand(criterio, cnn)

            migomando.ExecuteNonQuery()
            migomando = Nothing

            ok = True

        Catch ex As Exception

        Finally
            If Not (cnn Is Nothing) AndAlso (cnn.State = ConnectionState.Open) Then
                cnn.Close()
            End If
        End Try

        Return ok
    End Function

    ''' <summary>
    ''' Builds a SQL Server OLE DB string, with a timeout in seconds that defaults to 30, and opens
    ''' it through the string overload. When bSeguWin is True, Windows integrated security is used
    ''' and usuario and password are ignored.
    ''' </summary>
    Public Function openConnection(ByVal servidor As String, ByVal baseDatos As String, Optional ByVal usuario As String = "sa", Optional ByVal password As String = "", Optional ByVal bSeguWin As Boolean = False, Optional ByVal nTiempoEspera As Integer = 30) As System.Data.OleDb.OleDbConnection
        'Sub que crea la conexión al SQL Server a través de códigos (sin objetos)

        Dim sCadenaConex As String
        'The specified database name. Specify the database name you want to open in SQL Server. 
        sCadenaConex = "Provider=SQLOLEDB;"
        sCadenaConex &= "Data Source=" & servidor & ";"
        sCadenaConex &= "Initial Catalog=" & baseDatos & ";"
        sCadenaConex &= "Connect Timeout=" & nTiempoEspera.ToString() & ";"

        If bSeguWin = True Then
            'The function used by SQL Server to check you're an authorized user. 
            'If Data Security = False, specifies a user ID. MS Access automatically uses the current SQL Server user ID. 
            sCadenaConex &= "Integrated Security=SSPI;"
        Else
            sCadenaConex &= "User ID=" & usuario & ";"
            sCadenaConex &= "Password=" & password & ";"
        End If


        Return openConnection(sCadenaConex)
    End Function

    ''' <summary>
    ''' Opens an Access file as the given Jet user, admin by default, with the given password.
    ''' </summary>
    Public Function openConnection(ByVal eseficheroMDB As clsArchivo, Optional ByVal usuario As String = "admin", Optional ByVal password As String = "") As System.Data.OleDb.OleDbConnection

        Dim sCadenaConex As String
        sCadenaConex = "Provider=Microsoft.Jet.OLEDB.4.0;"
        sCadenaConex &= "Data Source=" & eseficheroMDB.NombreCompleto & ";"
        sCadenaConex &= "User ID=" & usuario & ";"
        sCadenaConex &= "Password=" & password & ";"

        Return openConnection(sCadenaConex)

    End Function

    ''' <summary>
    ''' Returns a connection that is already open, or Nothing if opening failed. No error is
    ''' reported, so callers must test for Nothing.
    ''' </summary>
    Public Function openConnection(ByVal sCadenaConex As String) As System.Data.OleDb.OleDbConnection
        Dim ese_cnn As New OleDb.OleDbConnection

        Try
            ese_cnn.ConnectionString = sCadenaConex

            ese_cnn.Open()

        Catch ex As Exception
            ese_cnn = Nothing
        End Try

        Return ese_cnn
    End Function

    ''' <summary>
    ''' Picks the ADO.NET provider by connType: 1 gives ODBC, 2 gives OLE DB, and any other value
    ''' gives SqlClient. On success the connection is returned open. On failure the first provider
    ''' error message, or the exception message, is shown in a message box and Nothing is returned.
    ''' </summary>
    Public Function openConnection(ByVal connString As String, ByVal connType As Int16) As System.Data.IDbConnection

        Dim retConnection As System.Data.IDbConnection
        Dim myException As String = ""

        Try
            Select Case connType
                Case 1
                    retConnection = New System.Data.Odbc.OdbcConnection
                Case 2
                    retConnection = New System.Data.OleDb.OleDbConnection
                Case Else
                    retConnection = New System.Data.SqlClient.SqlConnection
            End Select

            retConnection.ConnectionString = connString
            retConnection.Open()

            Return retConnection

        Catch ex As System.Data.Odbc.OdbcException
            myException = ex.Errors(0).Message
        Catch ex As System.Data.OleDb.OleDbException
            myException = ex.Errors(0).Message
        Catch ex As System.Data.SqlClient.SqlException
            myException = ex.Errors(0).Message
        Catch ex As System.Exception
            myException = ex.Message
        Finally
            ' Finally also runs after a successful Return, so the box appears only when a Catch
            ' has filled myException.
            If myException.Length > 0 Then
                System.Windows.Forms.MessageBox.Show(myException, "Error de Conexión", Windows.Forms.MessageBoxButtons.OK, Windows.Forms.MessageBoxIcon.Information)
            End If
        End Try

        Return Nothing

    End Function

    ''' <summary>
    ''' Runs a query against SQL Server with SQL authentication. The connect timeout defaults to 8
    ''' seconds. The adapter's Fill opens and closes the connection itself. The result is the first
    ''' table of the DataSet, or Nothing if construction or filling failed, or if the query produced
    ''' no result set.
    ''' </summary>
    Public Function SacaTabla(ByVal criterio As String, ByVal servidor As String, ByVal baseDatos As String, Optional ByVal usuario As String = "sa", Optional ByVal password As String = "", Optional ByVal time As Integer = 8) As System.Data.DataTable
        'Crea la tabla a partir de una consulta sql
        Dim xconex As New SqlClient.SqlConnection
        Dim migrupodatos As SqlClient.SqlDataAdapter = Nothing
        Dim migrupocampos As DataSet = Nothing
        Dim nueva As DataTable = Nothing
        Dim micadena As String = ""
        Dim eFuncionaConx As Boolean = False
        Dim eFuncionaFill As Boolean = False

        micadena = micadena & "Server=" & servidor & ";"
        micadena = micadena & "DataBase=" & baseDatos & ";"
        micadena = micadena & "User Id=" & usuario & ";"
        micadena = micadena & "password=" & password & ";"
        micadena = micadena & "Connect Timeout=" & time ' aumentamos el tiempo de espera

        Try
            'crea la conexión
            xconex = New SqlClient.SqlConnection(micadena)
            'full the conex on the database
            migrupodatos = New SqlClient.SqlDataAdapter(criterio, xconex)
            eFuncionaConx = True
        Catch ex As System.Exception
            eFuncionaConx = False
        End Try

        Try
            ' rellena la estructura de la base de datos 
            migrupocampos = New DataSet
            ' If construction failed, the adapter is Nothing and this call throws into the Catch,
            ' so the two flags together decide the result.
            migrupodatos.Fill(migrupocampos)

            eFuncionaFill = True
        Catch ex As System.Exception
            eFuncionaFill = False
        End Try

        'la crea (creará la primera tabla)
        If eFuncionaConx And eFuncionaFill Then
            If (Not (migrupocampos.Tables.Count <= 0)) Then
                nueva = migrupocampos.Tables(0)
            End If
        End If
        Return nueva

    End Function

    ''' <summary>
    ''' Shortcut for Jet or dBASE sources: it builds the connection with creaConexion from the same
    ''' arguments and then runs the query. Any failure along the way gives Nothing.
    ''' </summary>
    Public Function SacaTabla(ByVal criterio As String, ByVal sBase As String, Optional ByVal nNum As Integer = 0, Optional ByVal sPalPaso As String = "") As System.Data.DataTable
        Dim cnn As System.Data.OleDb.OleDbConnection

        cnn = creaConexion(sBase, nNum, sPalPaso)

        Return SacaTabla(cnn, criterio)
    End Function

    ''' <summary>
    ''' Core OleDb reader. Fill opens a closed connection and closes it again, but leaves an already
    ''' open connection open. The first result table is returned, or Nothing on any failure. The
    ''' adapter and DataSet are disposed afterwards, and a failure while disposing is ignored.
    ''' </summary>
    Public Function SacaTabla(ByVal miConex As System.Data.OleDb.OleDbConnection, ByVal criterio As String) As System.Data.DataTable
        'Crea la tabla a partir de una consulta sql
        Dim migrupodatos As System.Data.OleDb.OleDbDataAdapter = Nothing
        Dim migrupocampos As System.Data.DataSet = Nothing
        Dim nueva As System.Data.DataTable = Nothing
        Dim eFuncionaConx As Boolean = False
        Dim eFuncionaFill As Boolean = False

        Try
            'llena la conex con la base de datos
            migrupodatos = New System.Data.OleDb.OleDbDataAdapter(criterio, miConex)

            eFuncionaConx = True
        Catch ex As System.Exception
            eFuncionaConx = False

        End Try

        Try
            ' rellena la estructura de la base de datos 
            migrupocampos = New DataSet
            migrupodatos.Fill(migrupocampos)

            eFuncionaFill = True
        Catch ex As System.Exception
            eFuncionaFill = False

        End Try

        'la crea (creará la primera tabla)
        If eFuncionaConx And eFuncionaFill Then
            If (Not (migrupocampos.Tables.Count <= 0)) Then
                nueva = migrupocampos.Tables(0)
            End If
        End If

        ' When the adapter could not be created, this cleanup throws at once, and the empty Catch
        ' absorbs it.
        Try
            migrupodatos.Dispose()
            migrupodatos = Nothing

            migrupocampos.Dispose()
            migrupocampos = Nothing

        Catch ex As System.Exception

        End Try

        Return nueva
    End Function

    ''' <summary>
    ''' Returns the provider's schema row for one column of sTabla, with COLUMN_NAME, DATA_TYPE and
    ''' the other schema fields, or Nothing when the column is absent. GetOleDbSchemaTable needs an
    ''' open connection, and this function does not open one.
    ''' </summary>
    Function sacaCampo(ByVal miConex As System.Data.OleDb.OleDbConnection, ByVal sTabla As String, ByVal sCampo As String) As DataRow

        Dim miTabla As DataTable = miConex.GetOleDbSchemaTable(System.Data.OleDb.OleDbSchemaGuid.Columns, New Object() {Nothing, Nothing, sTabla})
        Dim miSched As System.Data.DataView = miTabla.DefaultView
        ' The DataView is sorted on COLUMN_NAME so that Find can search by that key. Find returns
        ' -1 when nothing matches.
        miSched.Sort = "COLUMN_NAME"
        Dim nIndex As Integer = miSched.Find(sCampo)
        If nIndex < 0 Then Return Nothing

        Return miSched.Item(nIndex).Row

    End Function

    ''' <summary>
    ''' Returns every column schema row of sTabla, sorted by COLUMN_NAME. As with sacaCampo, the
    ''' connection must already be open.
    ''' </summary>
    Function sacaCampos(ByVal miConex As System.Data.OleDb.OleDbConnection, ByVal sTabla As String) As DataView

        Dim miTabla As DataTable = miConex.GetOleDbSchemaTable(System.Data.OleDb.OleDbSchemaGuid.Columns, New Object() {Nothing, Nothing, sTabla})
        Dim miSched As System.Data.DataView = miTabla.DefaultView
        miSched.Sort = "COLUMN_NAME"

        Return miSched

    End Function

    ' ATENCIÓN: esta función ya se encuentra en el manual. Si se quiere hacer una modificación hay que
    ' realizarla también allí.
    Public Function borraTabla(ByVal cnn As SqlClient.SqlConnection, ByVal nombreTabla As String) As Boolean
        ' The table name goes into DROP TABLE without brackets, so any quoting the name needs must
        ' come from the caller. Errors show a message box and return False, and the connection is
        ' closed either way.
        Dim ok As Boolean = False

        Dim miCadena As String
        miCadena = "DROP TABLE " & nombreTabla & ";"

        Try
            If cnn.State <> ConnectionState.Open Then
                cnn.Open()

            End If
            Dim migomando As New SqlClient.SqlCommand(miCadena, cnn)

            migomando.ExecuteNonQuery()
            ok = True

        Catch ex As Exception
            MsgBox("Error al borrar la tabla:" & vbNewLine & ex.Message, MsgBoxStyle.OkOnly, "Error SQL")
        Finally
            If Not (cnn Is Nothing) AndAlso (cnn.State = ConnectionState.Open) Then
                cnn.Close()
            End If
        End Try

        Return ok
    End Function

    ' ATENCIÓN: esta función ya se encuentra en el manual. Si se quiere hacer una modificación hay que
    ' realizarla también allí.
    Public Function borraTabla(ByVal cnn As OleDb.OleDbConnection, ByVal nombreTabla As String) As Boolean
        ' OleDb variant. The name is wrapped in brackets, so names with spaces work. The
        ' connection is opened if needed and always closed in Finally.
        Dim ok As Boolean = False

        Dim miCadena As String
        miCadena = "DROP TABLE [" & nombreTabla & "];"

        Try
            If cnn.State <> ConnectionState.Open Then
                cnn.Open()

            End If
            Dim migomando As New OleDb.OleDbCommand(miCadena, cnn)

            migomando.ExecuteNonQuery()
            ok = True

        Catch ex As Exception
            MsgBox("Error al borrar la tabla:" & vbNewLine & ex.Message, MsgBoxStyle.OkOnly, "Error OleDb")
        Finally
            If Not (cnn Is Nothing) AndAlso (cnn.State = ConnectionState.Open) Then
                cnn.Close()
            End If
        End Try

        Return ok
    End Function

    ''' <summary>
    ''' Copies every row of sNombreTabla from conexIni into the table of the same name in conexFin.
    ''' That table must already exist with matching column names. The result is True once the source
    ''' read succeeded, even with zero rows. It is False if the read failed or any insert threw, and
    ''' rows inserted before the failure stay. conexFin is closed at the end.
    ''' </summary>
    Public Function cargaTabla(ByVal sNombreTabla As String, ByVal conexIni As System.Data.OleDb.OleDbConnection, ByRef conexFin As System.Data.OleDb.OleDbConnection) As Boolean

        Dim cmd As OleDbCommand
        Dim sSQL As String

        Dim miTabla As DataTable
        Dim miCol As DataColumn
        Dim nCo As Integer
        Dim sCadena As String
        Dim sCadenaVal As String

        Dim miFila As DataRow
        Dim aNombCamp As String()

        cargaTabla = False
        Try
            If conexFin.State <> ConnectionState.Open Then
                conexFin.Open()
            End If

            ' Bucle para cada tabla
            ' -----------------------------
            ' Cojo todas las filas y columnas a meter
            miTabla = SacaTabla(conexIni, "SELECT * FROM [" & sNombreTabla & "];")
            ' SacaTabla returns Nothing when the source read fails, and the function then stays
            ' False.
            If Not miTabla Is Nothing Then

                If miTabla.Rows.Count > 0 Then
                    sCadena = ""
                    sCadenaVal = ""
                    ' Construyo la instruccion sql para insertar los datos
                    ReDim aNombCamp(miTabla.Columns.Count - 1)
                    'Recorro todas las columnas de la tabla insertada
                    nCo = 0
                    ' Column names and ? placeholders are built in the same order. OleDb binds
                    ' parameters by position, so the values added below must follow aNombCamp
                    ' exactly.
                    For Each miCol In miTabla.Columns
                        sCadena &= "[" & miCol.ColumnName & "],"
                        sCadenaVal &= "?,"
                        aNombCamp(nCo) = miCol.ColumnName
                        nCo += 1
                    Next

                    ' Removes the trailing comma. With columns Id and Nom this gives "INSERT INTO
                    ' [T] ([Id],[Nom]) VALUES (?,?);".
                    sCadena = sCadena.Substring(0, sCadena.Length - 1)
                    sCadenaVal = sCadenaVal.Substring(0, sCadenaVal.Length - 1)

                    sSQL = "INSERT INTO [" & sNombreTabla & "] (" & sCadena & ") VALUES (" & sCadenaVal & ");"
                    'Recorro todas las filas del origen y las inserto en el destino
                    For Each miFila In miTabla.Rows

                        ' A fresh command per row keeps each row's parameter list separate.
                        ' Reusing one command would add to the previous row's parameters.
                        cmd = conexFin.CreateCommand()
                        cmd.CommandText = sSQL
                        ' Recorro todos los campos
                        For nCo = 0 To aNombCamp.Length - 1
                            ' compruebaNulo turns each DBNull into either DBNull or a type
                            ' default, depending on the source column's AllowDBNull.
                            cmd.Parameters.Add(compruebaNulo(aNombCamp(nCo), miFila.Item(aNombCamp(nCo)), miTabla.Columns(aNombCamp(nCo))))
                        Next

                        cmd.ExecuteNonQuery()

                        cmd = Nothing

                    Next
                End If

                cargaTabla = True
            End If

        Catch ex As Exception
        Finally
            If (conexFin IsNot Nothing) AndAlso (conexFin.State = ConnectionState.Open) Then conexFin.Close()
        End Try

    End Function

    ''' <summary>
    ''' Comprueba nulos
    ''' </summary>
    ''' <param name="sCampo">Nombre del parametro</param>
    ''' <param name="laExpresion">Expresion a verificar</param>
    ''' <param name="laColumna">Columna</param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Function compruebaNulo(ByVal sCampo As String, ByVal laExpresion As Object, ByVal laColumna As DataColumn) As OleDbParameter
        ' Converts one value into an OleDbParameter. A non-null value passes through unchanged. A
        ' DBNull stays DBNull when the column allows nulls. Otherwise it becomes a default for the
        ' column type: a single space for text, 0, False or Date.MinValue. The parameter type is
        ' inferred from the value.
        Dim miTipo As OleDbType = funDataBase.TipoSystem2TipoOleDB(laColumna.DataType)
        Dim oValor As Object
        If IsDBNull(laExpresion) Then
            ' DataColumn.AllowDBNull defaults to True, so for columns built by a plain Fill the
            ' null stays null, and the defaults below apply only where the schema sets it to
            ' False.
            If laColumna.AllowDBNull = True Then
                oValor = DBNull.Value
            Else
                Select Case funDataBase.TipoOleDB2TipoDBF(miTipo)
                    Case "C" 'OleDbType.Char, OleDbType.VarChar, OleDbType.WChar, OleDbType.BSTR, OleDbType.BinaryVariant, OleDbType.LongVarChar, OleDbType.LongVarWChar, OleDbType.VarWChar
                        ' Text gets a single space here, not the empty string that
                        ' chequeaValorNulo uses.
                        oValor = " "
                    Case "N" 'OleDbType.BigInt, OleDbType.Decimal, OleDbType.Currency, OleDbType.Double, OleDbType.Numeric, OleDbType.Integer, OleDbType.UnsignedBigInt, OleDbType.UnsignedInt, OleDbType.VarNumeric
                        oValor = 0
                    Case "L" 'OleDbType.Boolean
                        oValor = False
                    Case "D" 'OleDbType.Date,OleDbType.DBDate, OleDbType.DBTimeStamp
                        oValor = Date.MinValue
                    Case Else
                        oValor = DBNull.Value
                End Select
            End If
        Else : oValor = laExpresion
        End If

        Return New OleDbParameter(sCampo, oValor)
    End Function

    ''' <summary>
    ''' Accepts only numeric values. A value IsNumeric accepts is passed through as is, so "12"
    ''' stays the string "12". DBNull, Nothing and non-numeric text such as "abc" all become a
    ''' DBNull parameter.
    ''' </summary>
    Public Function compruebaNulo_y_Num(ByVal sCampo As String, ByVal nExpresion As Object) As OleDbParameter
        If Not IsDBNull(nExpresion) Then
            If IsNumeric(nExpresion) Then
                Return New OleDbParameter(sCampo, nExpresion)
            End If
        End If
        Return New OleDbParameter(sCampo, DBNull.Value)
    End Function

    Public Function ConectaAccessDB(ByVal oArchivo As clsArchivo) As OleDbConnection

        '' La he cambiado porque la original de clase tenia un fallo y siempre devolvia fallo

        ' Primero compruebo que el archivo existe
        ConectaAccessDB = Nothing
        ' A connection is returned only when buscaDir gives a non-empty result for the full path.
        ' Otherwise the preset Nothing is returned. The connection is returned unopened.
        If buscaDir(oArchivo.NombreCompleto, FileAttribute.Normal) <> "" Then

            Try
                ' Genero la cadena de conexion
                Dim sCadenaConex As String
                sCadenaConex = ""
                sCadenaConex &= "Provider=Microsoft.Jet.OLEDB.4.0;"
                sCadenaConex &= "Data Source=" & oArchivo.NombreCompleto & ";"

                ' Se establece conexion
                Dim cnn As System.Data.OleDb.OleDbConnection
                cnn = New System.Data.OleDb.OleDbConnection(sCadenaConex)

                ' Retorno la conexion
                Return cnn

            Catch ex As Exception
                Return Nothing
            End Try

        End If

    End Function

    ''' <summary>
    ''' Creates an empty Access database file through ADOX. nVersion 97 selects Jet engine type 4,
    ''' and any other value selects engine type 5. Only COMException is turned into False. Other
    ''' exceptions propagate after Finally has released the COM catalog.
    ''' </summary>
    Public Function CreaAccessDB(ByVal sArchivoConPath As String, ByVal nVersion As Integer) As Boolean
        Dim cat As New ADOX.Catalog
        Dim sCadenaConex As String


        Dim sTipoEngine As String
        Select Case nVersion
            Case 97
                ' Acces 97
                sTipoEngine = "Jet OLEDB:Engine Type=4;"

            Case Else
                ' Acces 2000 y superior
                sTipoEngine = "Jet OLEDB:Engine Type=5;"

        End Select


        Try
            ' Intenta crear la Base de datos
            sCadenaConex = "Provider=Microsoft.Jet.OLEDB.4.0;" & _
                           "Data Source=" & sArchivoConPath & ";" & _
                           sTipoEngine

            cat.Create(sCadenaConex)

            ' Cierra la conexión activa del catálogo
            CObj(cat).ActiveConnection.Close()

            ' Retorna verdadero si todo sale bien
            Return True

        Catch ex As COMException
            Return False

        Finally
            'Libera la referencia
            If Marshal.IsComObject(cat) Then Marshal.ReleaseComObject(cat)
            cat = Nothing

        End Try

    End Function

    ''' <summary>
    ''' misCampos is placed verbatim as the column definition list, for example "Id INT, Nom
    ''' VARCHAR(50)". The table name is not bracketed. Errors show a message box and return False,
    ''' and the connection is always closed.
    ''' </summary>
    Function creaTabla(ByVal cnn As SqlClient.SqlConnection, ByVal nombreTabla As String, ByVal misCampos As String) As Boolean

        Dim Salida As Boolean = False

        Dim miCadena As String
        miCadena = "CREATE TABLE " & nombreTabla & " (" & misCampos & ");"

        Try
            If cnn.State <> ConnectionState.Open Then
                cnn.Open()

            End If
            Dim migomando As New SqlClient.SqlCommand(miCadena, cnn)

            migomando.ExecuteNonQuery()
            Salida = True

        Catch ex As Exception
            MsgBox("Error al crear la tabla:" & vbNewLine & ex.Message, MsgBoxStyle.OkOnly, "Error SQL")

        Finally
            If Not (cnn Is Nothing) AndAlso (cnn.State = ConnectionState.Open) Then
                cnn.Close()
            End If
        End Try

        Return Salida
    End Function


    ''' <summary>
    ''' Jet/OleDb variant with a bracketed table name. The column definitions must use Jet SQL
    ''' types.
    ''' </summary>
    Function creaTabla(ByVal cnn As OleDb.OleDbConnection, ByVal nombreTabla As String, ByVal misCampos As String) As Boolean
        Dim Salida As Boolean = False
        Dim miCadena As String

        miCadena = "CREATE TABLE [" & nombreTabla & "] (" & misCampos & ");"

        Try
            If cnn.State <> ConnectionState.Open Then
                cnn.Open()

            End If
            Dim migomando As New OleDb.OleDbCommand(miCadena, cnn)

            migomando.ExecuteNonQuery()
            Salida = True

        Catch ex As Exception
            MsgBox("Error al crear la tabla:" & vbNewLine & ex.Message, MsgBoxStyle.OkOnly, "Error OleDb")

        Finally
            If Not (cnn Is Nothing) AndAlso (cnn.State = ConnectionState.Open) Then
                cnn.Close()
            End If

        End Try

        Return Salida
    End Function

    ''' <summary>
    ''' Case-insensitive match of a column name within a DataColumnCollection, done by lower-casing
    ''' both sides, so "Nombre" matches "NOMBRE".
    ''' </summary>
    Function existeCampo(ByVal misColus As DataColumnCollection, ByVal sNombreCol As String) As Boolean


        For Each col As DataColumn In misColus
            If col.ColumnName.ToLower() = sNombreCol.ToLower Then Return True
        Next


        Return False

    End Function

    'comprueba si una tabla contiene un campo
    Function existeCampo(ByVal cnn As OleDb.OleDbConnection, ByVal nombreTabla As String, ByVal ParamArray sCampos() As String) As Boolean


        ' True only when nombreTabla appears in the Tables schema and every requested field
        ' appears in its column schema. The table name is compared with =, and the fields with
        ' Find on a view sorted by COLUMN_NAME. Any error gives False, and the connection is
        ' closed at the end.
        Dim _DataTableReadOnlySchema As New DataTable
        Dim nIndex As Integer
        Dim bTodos As Boolean = False
        Dim miSchedTable As DataView
        Dim sCampo As String

        Try
            If cnn.State <> ConnectionState.Open Then
                cnn.Open()
            End If

            'llena la conex con la base de datos
            _DataTableReadOnlySchema = cnn.GetOleDbSchemaTable(OleDbSchemaGuid.Tables, Nothing)

            For Each fila As DataRow In _DataTableReadOnlySchema.Rows
                If fila("TABLE_NAME").ToString() = nombreTabla Then
                    bTodos = True
                    Exit For ' si lo encuentra sale del bucle
                End If
            Next

            ' Calling without field names gives False even when the table exists.
            bTodos = bTodos AndAlso sCampos.Length > 0

            If bTodos = True Then
                _DataTableReadOnlySchema = cnn.GetOleDbSchemaTable(OleDbSchemaGuid.Columns, New Object() {Nothing, Nothing, nombreTabla})
                miSchedTable = _DataTableReadOnlySchema.DefaultView
                miSchedTable.Sort = "COLUMN_NAME"
                ' Recorremos todos los campos. Si alguno falta salimos.
                If miSchedTable.Count > 0 Then
                    For Each sCampo In sCampos
                        nIndex = miSchedTable.Find(sCampo)
                        If nIndex < 0 Then
                            bTodos = False
                            Exit For
                        End If
                    Next

                Else
                    bTodos = False
                End If
            End If

        Catch ex As Exception
            bTodos = False
        Finally
            If cnn IsNot Nothing AndAlso cnn.State = ConnectionState.Open Then
                cnn.Close()

            End If
        End Try

        Return bTodos

    End Function

    ''' <summary>
    ''' Looks through INFORMATION_SCHEMA.TABLES, restricted to base tables, for a row whose
    ''' TABLE_NAME equals nombreTabla. The schema owner is not compared, so a table with that name
    ''' in any schema counts. Fill opens and closes the connection. Errors show a message box and
    ''' return False.
    ''' </summary>
    Public Function existeTabla(ByVal cnn As SqlClient.SqlConnection, ByVal nombreTabla As String) As Boolean

        'Comprueba si existe una tabla en la base de datos
        Dim _DataTableReadOnlySchema As New DataTable
        Dim nameTables As String = ""
        Dim bExiste As Boolean = False

        Try
            ' devuelve los nombres de las tablas del sql server mediante esquemas para la conxion "cnn"
            'llena la conex con la base de datos

            Dim _DataAdapter As New SqlClient.SqlDataAdapter("SELECT * FROM INFORMATION_SCHEMA.TABLES WHERE TABLE_TYPE = 'BASE TABLE' ORDER BY TABLE_TYPE", cnn)

            _DataAdapter.Fill(_DataTableReadOnlySchema)

            For Each fila As DataRow In _DataTableReadOnlySchema.Rows
                If fila("TABLE_NAME").ToString() = nombreTabla Then
                    Return True
                End If
            Next

            Return bExiste
        Catch ex As Exception
            MsgBox("ERROR: " & ex.Message, MsgBoxStyle.OkOnly, "Comprobar tabla")
            Return False
        End Try

    End Function

    Public Function existeTabla(ByVal cnn As OleDb.OleDbConnection, ByVal nombreTabla As String) As Boolean

        'Comprueba si existe una tabla en la base de datos
        Dim _DataTableReadOnlySchema As New DataTable
        Dim nameTables As String = ""
        Dim bExiste As Boolean = False

        ' The provider's Tables rowset is read with no restrictions, so every object it lists is
        ' compared by name. A Return True inside Try still runs Finally, which closes the
        ' connection. When no row matches or an error occurs, the result is False.
        Try
            ' devuelve los nombres de las tablas mediante esquemas para la conxion "cnn"
            'llena la conex con la base de datos
            If cnn.State <> ConnectionState.Open Then cnn.Open()

            _DataTableReadOnlySchema = cnn.GetOleDbSchemaTable(OleDbSchemaGuid.Tables, Nothing)

            For Each fila As DataRow In _DataTableReadOnlySchema.Rows
                If fila("TABLE_NAME").ToString() = nombreTabla Then
                    Return True
                End If
            Next

        Catch ex As Exception
            MsgBox("ERROR: " & ex.Message, MsgBoxStyle.OkOnly, "Comprobar tabla")
        Finally
            If cnn IsNot Nothing AndAlso cnn.State = ConnectionState.Open Then
                cnn.Close()

            End If
        End Try

        Return bExiste
    End Function

    Public Function existeTabla(ByVal cnn As OleDb.OleDbConnection, ByVal ParamArray sTablas As String()) As Boolean

        'Comprueba si existe una tabla en la base de datos
        Dim _DataTableReadOnlySchema As New DataTable
        Dim nameTables As String = ""
        Dim bExiste As Boolean = False
        Dim sTabla As String
        Dim fila As DataRow

        ' No names gives False, and a single name goes to the one-table overload. Otherwise every
        ' name must appear in the schema.
        If sTablas.Length <= 0 Then
            Return False
        ElseIf sTablas.Length = 1 Then
            Return existeTabla(cnn, sTablas(0))
        End If

        Try
            ' devuelve los nombres de las tablas mediante esquemas para la conxion "cnn"
            'llena la conex con la base de datos
            If cnn.State <> ConnectionState.Open Then cnn.Open()

            _DataTableReadOnlySchema = cnn.GetOleDbSchemaTable(OleDbSchemaGuid.Tables, Nothing)

            ' bExiste is reset for each name and the loop stops at the first missing one. For
            ' {"A","B"} with only A present, the result is False.
            For Each sTabla In sTablas
                bExiste = False
                For Each fila In _DataTableReadOnlySchema.Rows
                    If fila("TABLE_NAME").ToString() = sTabla Then
                        bExiste = True
                        Exit For
                    End If
                Next

                If bExiste = False Then
                    Exit For
                End If

            Next

        Catch ex As Exception
            MsgBox("ERROR: " & ex.Message, MsgBoxStyle.OkOnly, "Comprobar tabla")
        Finally
            If cnn IsNot Nothing AndAlso cnn.State = ConnectionState.Open Then
                cnn.Close()

            End If
        End Try

        Return bExiste
    End Function

    'inserta lineas en la tabla
    Public Function insertaLinea(ByVal cnn As OleDb.OleDbConnection, ByVal nombreTabla As String, ByVal misCampos As String, ByVal misValores As String) As Boolean
        ' misCampos and misValores go verbatim into the statement, so text values must arrive
        ' already quoted. An example is misCampos "[Id],[Nom]" with misValores "1,'Ana'". Errors
        ' show a message box and return False, and the connection is closed either way.
        Dim Salida As Boolean = False
        Dim miCadena As String

        miCadena = "INSERT INTO [" & nombreTabla & "] (" & misCampos & ") VALUES (" & misValores & ");"

        Try
            If cnn.State <> ConnectionState.Open Then
                cnn.Open()
            End If
            Dim migomando As New OleDb.OleDbCommand(miCadena, cnn)

            migomando.ExecuteNonQuery()
            Salida = True

        Catch ex As Exception
            MsgBox("Error al insertar los datos:" & vbNewLine & ex.Message, MsgBoxStyle.OkOnly, "Error OleDb")

        Finally
            If Not (cnn Is Nothing) AndAlso (cnn.State = ConnectionState.Open) Then
                cnn.Close()
            End If

        End Try

        Return Salida
    End Function

    ''' <summary>
    ''' Inserts one row with positional ? parameters. Field names are placed without brackets, and
    ''' the values are bound in array order. Arrays of different lengths return False without
    ''' touching the connection. {"Id","Nom"} with {1,"Ana"} gives "INSERT INTO [T] (Id,Nom) VALUES
    ''' (?,?);".
    ''' </summary>
    Public Function insertaLinea(ByVal cnn As OleDb.OleDbConnection, ByVal nombreTabla As String, ByVal misCampos As String(), ByVal misValores As Object()) As Boolean
        Dim evFuncionaConx As Boolean = False
        Dim miCadena, misValoresEnte, misCamposEnte As String
        Dim i As Integer

        misValoresEnte = ""
        misCamposEnte = ""

        ' Que tengan los mismos elementos
        If (misCampos.GetUpperBound(0) <> misValores.GetUpperBound(0)) Then
        Else
            ' Recorro los campos e inserto cada uno de los datos
            Try

                ' Construyo la instruccion para insertar las lineas
                For i = 0 To misCampos.GetUpperBound(0)
                    misCamposEnte &= misCampos(i) & ","
                    misValoresEnte &= "?,"
                Next i

                misCamposEnte = misCamposEnte.Substring(0, misCamposEnte.Length - 1)
                misValoresEnte = misValoresEnte.Substring(0, misValoresEnte.Length - 1)

                miCadena = "INSERT INTO [" & nombreTabla & "] (" & misCamposEnte & ") VALUES (" & misValoresEnte & ");"


                ' Recorro cada uno de los valores
                If cnn.State <> ConnectionState.Open Then
                    cnn.Open()
                End If

                ' Ejecucion con parametros
                Dim micomando As OleDbCommand
                micomando = cnn.CreateCommand

                micomando.CommandText = miCadena

                For i = 0 To misCampos.GetUpperBound(0)
                    ' The parameter names are only labels, because OleDb binds by position. That
                    ' makes misValores(i) pair with misCampos(i).
                    micomando.Parameters.AddWithValue(misCampos(i), misValores(i))
                Next

                micomando.ExecuteNonQuery()

                micomando = Nothing

                evFuncionaConx = True

            Catch ex As Exception
                MsgBox("Error al insertar los datos:" & vbNewLine & ex.Message, MsgBoxStyle.OkOnly, "Error OleDb")
            Finally
                If cnn IsNot Nothing AndAlso cnn.State = ConnectionState.Open Then
                    cnn.Close()

                End If
            End Try

        End If

        Return evFuncionaConx

    End Function

    ' Funcion para insertar varias lineas con el mismo formato
    Public Function insertaLineas(ByVal cnn As OleDb.OleDbConnection, ByVal nombreTabla As String, ByVal misCampos As String, ByVal aValores As List(Of String)) As Boolean
        ' Each string in aValores is a complete VALUES list for the same misCampos, run one by one
        ' on a single reused command. An empty list returns True without opening the connection.
        ' The first failing row stops the loop, shows a message box and returns False, and earlier
        ' rows stay inserted.
        Dim cmd As OleDbCommand
        Dim miCadena As String
        Dim bFuncionaConx As Boolean = False

        cmd = New OleDbCommand
        Try
            ' Si no hay elementos no me analices
            If aValores.Count > 0 Then

                ' Recorro cada uno de los valores
                If cnn.State <> ConnectionState.Open Then
                    cnn.Open()
                End If

                cmd.Connection = cnn

                ' Bucle para cada linea
                For Each miLinea As String In aValores

                    ' Creo la linea para insertar
                    miCadena = "INSERT INTO [" & nombreTabla & "] (" & misCampos & ") VALUES (" & miLinea & ");"
                    cmd.CommandText = miCadena
                    cmd.ExecuteNonQuery()

                Next

            End If

            bFuncionaConx = True

        Catch ex As Exception
            MsgBox("Error al insertar los datos:" & vbNewLine & ex.Message, MsgBoxStyle.OkOnly, "Error OleDb")
        Finally
            If cnn IsNot Nothing AndAlso cnn.State = ConnectionState.Open Then
                cnn.Close()

            End If
        End Try

        Return bFuncionaConx

    End Function

End Module
