Imports System.Data.OleDb
Imports System.IO
Imports System.Text

''' <summary>
''' Data types between OLE DB, .NET and dBASE, and reading and writing of clsTabla as a dBASE
''' (.dbf) file.
''' </summary>
Partial Public Module funDataBase

#Region "Tipos"
    ''' <summary>
    ''' The dBASE field type of an OLE DB type: "C" text, "N" number, "L" logical, "D" date;
    ''' "" for anything else (binary, GUID, variants...).
    ''' </summary>
    Public Function TipoOleDB2TipoDBF(ByVal eTipo As OleDbType) As String
        Select Case eTipo
            Case OleDbType.Char, OleDbType.VarChar, OleDbType.WChar, OleDbType.BSTR,
                 OleDbType.LongVarChar, OleDbType.LongVarWChar, OleDbType.VarWChar
                Return "C"
            Case OleDbType.BigInt, OleDbType.Decimal, OleDbType.Currency, OleDbType.Double, OleDbType.Numeric,
                 OleDbType.Integer, OleDbType.UnsignedBigInt, OleDbType.UnsignedInt, OleDbType.VarNumeric,
                 OleDbType.Single, OleDbType.SmallInt, OleDbType.TinyInt, OleDbType.UnsignedSmallInt,
                 OleDbType.UnsignedTinyInt
                Return "N"
            Case OleDbType.Boolean
                Return "L"
            Case OleDbType.Date, OleDbType.DBDate, OleDbType.DBTimeStamp, OleDbType.DBTime, OleDbType.Filetime
                Return "D"
            Case Else
                Return ""
        End Select
    End Function

    ''' <summary>
    ''' The OLE DB type that holds a .NET type. Unknown types (and Nothing) give VarWChar.
    ''' </summary>
    Public Function TipoSystem2TipoOleDB(ByVal eTipo As Type) As OleDbType
        If eTipo Is Nothing Then Return OleDbType.VarWChar
        Select Case Type.GetTypeCode(eTipo)
            Case TypeCode.String, TypeCode.Char : Return OleDbType.VarWChar
            Case TypeCode.Boolean : Return OleDbType.Boolean
            Case TypeCode.Byte : Return OleDbType.UnsignedTinyInt
            Case TypeCode.SByte : Return OleDbType.TinyInt
            Case TypeCode.Int16 : Return OleDbType.SmallInt
            Case TypeCode.UInt16 : Return OleDbType.UnsignedSmallInt
            Case TypeCode.Int32 : Return OleDbType.Integer
            Case TypeCode.UInt32 : Return OleDbType.UnsignedInt
            Case TypeCode.Int64 : Return OleDbType.BigInt
            Case TypeCode.UInt64 : Return OleDbType.UnsignedBigInt
            Case TypeCode.Single : Return OleDbType.Single
            Case TypeCode.Double : Return OleDbType.Double
            Case TypeCode.Decimal : Return OleDbType.Decimal
            Case TypeCode.DateTime : Return OleDbType.Date
        End Select
        If eTipo Is GetType(Guid) Then Return OleDbType.Guid
        If eTipo Is GetType(Byte()) Then Return OleDbType.VarBinary
        If eTipo Is GetType(TimeSpan) Then Return OleDbType.DBTime
        Return OleDbType.VarWChar
    End Function

    ''' <summary>
    ''' The .NET type of an OLE DB type. Unknown types give System.String.
    ''' </summary>
    Public Function TipoOleDB2TipoSystem(ByVal eTipo As OleDbType) As Type
        Select Case eTipo
            Case OleDbType.Boolean : Return GetType(Boolean)
            Case OleDbType.UnsignedTinyInt : Return GetType(Byte)
            Case OleDbType.TinyInt : Return GetType(SByte)
            Case OleDbType.SmallInt : Return GetType(Short)
            Case OleDbType.UnsignedSmallInt : Return GetType(UShort)
            Case OleDbType.Integer : Return GetType(Integer)
            Case OleDbType.UnsignedInt : Return GetType(UInteger)
            Case OleDbType.BigInt : Return GetType(Long)
            Case OleDbType.UnsignedBigInt : Return GetType(ULong)
            Case OleDbType.Single : Return GetType(Single)
            Case OleDbType.Double : Return GetType(Double)
            Case OleDbType.Decimal, OleDbType.Numeric, OleDbType.Currency, OleDbType.VarNumeric : Return GetType(Decimal)
            Case OleDbType.Date, OleDbType.DBDate, OleDbType.DBTimeStamp, OleDbType.Filetime : Return GetType(DateTime)
            Case OleDbType.DBTime : Return GetType(TimeSpan)
            Case OleDbType.Guid : Return GetType(Guid)
            Case OleDbType.Binary, OleDbType.VarBinary, OleDbType.LongVarBinary : Return GetType(Byte())
            Case Else : Return GetType(String)
        End Select
    End Function
#End Region

#Region "clsTabla en dBASE"
    ''' <summary>
    ''' True when sNombre can name a new field of esaTabla: not blank, without the characters
    ''' that break a column expression ([ ] . ' " `), and not already a field of the table
    ''' (case ignored).
    ''' </summary>
    Public Function nombreOK(ByVal sNombre As String, ByVal esaTabla As clsTabla) As Boolean
        If sNombre Is Nothing OrElse sNombre.Trim = "" Then Return False
        If sNombre.IndexOfAny(New Char() {"["c, "]"c, "."c, "'"c, """"c, "`"c}) >= 0 Then Return False
        If esaTabla IsNot Nothing AndAlso esaTabla.existeCampo(sNombre) Then Return False
        Return True
    End Function

    ''' <summary>
    ''' Writes the user fields of esaTabla (not the internal ones) and all its rows to
    ''' oArchivo as a dBASE III file, adding the extension "dbf" when the name has none. Field
    ''' names are cut to 10 characters; texts are written in code page 1252, up to 254
    ''' characters. Numbers and texts take the size (and numbers the decimals) of their field in
    ''' esaTabla; a column with no field takes 19 digits (5 decimals unless integer) or its longest
    ''' text. Dates yyyyMMdd, logicals T/F; nulls are written blank. False when the table has no user fields or writing fails.
    ''' </summary>
    Public Function grabaTabla(ByVal esaTabla As clsTabla, ByVal oArchivo As clsArchivo) As Boolean
        Try
            Dim dt As DataTable = esaTabla.todaLaTabla(False)
            If dt Is Nothing OrElse dt.Columns.Count = 0 Then Return False
            Dim enc As Encoding = Encoding.GetEncoding(1252)

            Dim nCol As Integer = dt.Columns.Count
            Dim aTipo(nCol - 1) As Char, aLargo(nCol - 1) As Integer, aDeci(nCol - 1) As Integer
            Dim aNombre(nCol - 1) As String
            For i As Integer = 0 To nCol - 1
                Dim dc As DataColumn = dt.Columns(i)
                Dim sTipo As String = TipoOleDB2TipoDBF(TipoSystem2TipoOleDB(dc.DataType))
                aNombre(i) = dc.ColumnName
                If aNombre(i).Length > 10 Then aNombre(i) = aNombre(i).Substring(0, 10)
                Select Case sTipo
                    Case "N"
                        aTipo(i) = "N"c : aLargo(i) = 19
                        Select Case Type.GetTypeCode(dc.DataType)
                            Case TypeCode.Single, TypeCode.Double, TypeCode.Decimal : aDeci(i) = 5
                            Case Else : aDeci(i) = 0
                        End Select
                    Case "L" : aTipo(i) = "L"c : aLargo(i) = 1
                    Case "D" : aTipo(i) = "D"c : aLargo(i) = 8
                    Case Else
                        aTipo(i) = "C"c
                        Dim nMax As Integer = 1
                        For Each dr As DataRow In dt.Rows
                            If Not IsDBNull(dr(i)) Then nMax = Math.Max(nMax, dr(i).ToString.Length)
                        Next
                        aLargo(i) = Math.Min(254, nMax)
                End Select
                ' A field of the table keeps its own size and decimals, which the readers of the
                ' file (clsTablaDBF) take from the field and not from the header.
                Dim oCampo As clsCampo = esaTabla.buscaCampo(dc.ColumnName)
                If oCampo IsNot Nothing AndAlso oCampo.Tamaño > 0 AndAlso (aTipo(i) = "N"c OrElse aTipo(i) = "C"c) Then
                    aLargo(i) = Math.Min(254, oCampo.Tamaño)
                    If aTipo(i) = "N"c Then aDeci(i) = oCampo.Decimales
                End If
            Next

            Dim nLargoFila As Integer = 1
            For i As Integer = 0 To nCol - 1 : nLargoFila += aLargo(i) : Next
            Dim nLargoCabe As Integer = 32 + 32 * nCol + 1

            Dim sRuta As String = oArchivo.NombreCompleto
            If Path.GetExtension(sRuta) = "" Then sRuta &= ".dbf"

            Using fs As New FileStream(sRuta, FileMode.Create, FileAccess.Write),
                  bw As New BinaryWriter(fs)
                Dim hoy As Date = Date.Today
                bw.Write(CByte(3))
                bw.Write(CByte(hoy.Year Mod 100)) : bw.Write(CByte(hoy.Month)) : bw.Write(CByte(hoy.Day))
                bw.Write(dt.Rows.Count)
                bw.Write(CShort(nLargoCabe))
                bw.Write(CShort(nLargoFila))
                bw.Write(New Byte(19) {})
                For i As Integer = 0 To nCol - 1
                    Dim aNom(10) As Byte
                    Dim bNom() As Byte = Encoding.ASCII.GetBytes(aNombre(i))
                    Array.Copy(bNom, aNom, Math.Min(10, bNom.Length))
                    bw.Write(aNom)
                    bw.Write(CByte(AscW(aTipo(i))))
                    bw.Write(New Byte(3) {})
                    bw.Write(CByte(aLargo(i)))
                    bw.Write(CByte(aDeci(i)))
                    bw.Write(New Byte(13) {})
                Next
                bw.Write(CByte(&HD))

                Dim inv As Globalization.CultureInfo = Globalization.CultureInfo.InvariantCulture
                For Each dr As DataRow In dt.Rows
                    bw.Write(CByte(&H20))
                    For i As Integer = 0 To nCol - 1
                        Dim o As Object = dr(i)
                        Dim s As String = ""
                        If Not IsDBNull(o) AndAlso o IsNot Nothing Then
                            Select Case aTipo(i)
                                Case "N"c
                                    s = CDbl(o).ToString("F" & aDeci(i).ToString, inv)
                                    If s.Length > aLargo(i) Then s = CDbl(o).ToString("E" & Math.Max(0, aLargo(i) - 8).ToString, inv)
                                    s = s.PadLeft(aLargo(i))
                                Case "L"c : s = If(CBool(o), "T", "F")
                                Case "D"c : s = CDate(o).ToString("yyyyMMdd", inv)
                                Case Else : s = o.ToString
                            End Select
                        End If
                        Dim b() As Byte = enc.GetBytes(s.PadRight(aLargo(i)))
                        bw.Write(b, 0, aLargo(i))
                    Next
                Next
                bw.Write(CByte(&H1A))
            End Using
            Return True
        Catch ex As Exception
            Return False
        End Try
    End Function

    ''' <summary>
    ''' Reads a dBASE file (oArchivo, extension "dbf" added when the name has none) into
    ''' esaTabla: each field becomes a column (C as
    ''' String, N as Double or Integer when it has no decimals, F as Double, L as Boolean, D as
    ''' Date, anything else as String) and each record not marked deleted becomes a row. Fields
    ''' named like the internal ones fill those. Texts are read in code page 1252. False when the
    ''' file cannot be read or a field is rejected.
    ''' </summary>
    Public Function leeTabla(ByVal oArchivo As clsArchivo, ByVal esaTabla As clsTabla) As Boolean
        Try
            Dim sRuta As String = oArchivo.NombreCompleto
            If Not File.Exists(sRuta) AndAlso Path.GetExtension(sRuta) = "" Then sRuta &= ".dbf"
            ' The fields come from the header reader and each value from devuelveValor, as
            ' brimeTec's clsTablaDBF reads them.
            Dim cab As DBFHeader = leeCabeceraDBF(sRuta)
            If cab.tipo = 0 Then Return False
            Dim dt As New DataTable(Path.GetFileNameWithoutExtension(sRuta))
            For Each oCampo As clsCampo In cab.subrecords
                Dim dc As New DataColumn(oCampo.Nombre, TipoOleDB2TipoSystem(oCampo.TipoOleDB))
                If dc.DataType Is GetType(String) Then dc.MaxLength = oCampo.Tamaño
                dt.Columns.Add(dc)
            Next

            Using fs As New FileStream(sRuta, FileMode.Open, FileAccess.Read, FileShare.Read),
                  br As New BinaryReader(fs)
                fs.Position = cab.bytestoheader
                For n As Integer = 1 To cab.numrecords
                    Dim aFila() As Byte = br.ReadBytes(cab.bytesperrecord)
                    If aFila.Length < cab.bytesperrecord Then Exit For
                    If aFila(0) = &H2A Then Continue For
                    Dim dr As DataRow = dt.NewRow
                    For i As Integer = 0 To cab.subrecords.Length - 1
                        Dim oCampo As clsCampo = cab.subrecords(i)
                        Dim aValor(oCampo.Tamaño - 1) As Byte
                        Array.Copy(aFila, 1 + oCampo.offset, aValor, 0, oCampo.Tamaño)
                        dr(i) = devuelveValor(aValor, oCampo)
                    Next
                    dt.Rows.Add(dr)
                Next
            End Using

            ' The structure and the rows are built by clsTabla itself, then copied into esaTabla.
            Dim oLeida As New clsTabla(dt, esaTabla.CamposFijos)
            If Not oLeida.Abierta OrElse oLeida.Filas <> dt.Rows.Count Then Return False
            ' Each field keeps the size and decimals of the file, which clsTablaDBF reads by.
            For Each oCampo As clsCampo In cab.subrecords
                Dim oLeido As clsCampo = oLeida.buscaCampo(oCampo.Nombre)
                If oLeido IsNot Nothing Then oLeido.Tamaño = oCampo.Tamaño : oLeido.Decimales = oCampo.Decimales
            Next
            esaTabla.copiaClase(oLeida)
            esaTabla.Nombre = dt.TableName
            Return True
        Catch ex As Exception
            Return False
        End Try
    End Function
#End Region

End Module
