Imports System.IO
Imports System.Text

' Lectura de la cabecera de un dBASE y de valores sueltos de sus registros (la usa brimeTec.clsTablaDBF).
Partial Public Module funDataBase

    ''' <summary>
    ''' Cabecera de un archivo dBASE: tipo (primer byte; 0 si no se leyó), número de registros,
    ''' bytes hasta el primer registro, bytes por registro y los campos, cada uno con su offset
    ''' dentro del registro contado tras el byte de borrado.
    ''' </summary>
    Public Structure DBFHeader
        Public tipo As Byte
        Public numrecords As Integer
        Public bytestoheader As Integer
        Public bytesperrecord As Integer
        Public subrecords() As clsCampo
    End Structure

    ''' <summary>
    ''' Lee la cabecera del dBASE sRuta (como leeTabla: C texto, N entero sin decimales y menos de
    ''' 10 cifras o Double, F Double, L Boolean, D fecha). Un archivo que no se puede leer da una
    ''' cabecera de tipo 0 sin campos.
    ''' </summary>
    Public Function leeCabeceraDBF(ByVal sRuta As String) As DBFHeader
        Dim cab As New DBFHeader
        Dim aCampos As New List(Of clsCampo)
        Try
            Using fs As New FileStream(sRuta, FileMode.Open, FileAccess.Read, FileShare.Read),
                  br As New BinaryReader(fs)
                Dim nTipo As Byte = br.ReadByte
                br.ReadBytes(3)
                cab.numrecords = br.ReadInt32
                cab.bytestoheader = br.ReadInt16
                cab.bytesperrecord = br.ReadInt16
                br.ReadBytes(20)
                Dim nOffset As Integer = 0
                Do While fs.Position < cab.bytestoheader - 1
                    Dim aDesc() As Byte = br.ReadBytes(32)
                    If aDesc.Length < 32 OrElse aDesc(0) = &HD Then Exit Do
                    Dim nFin As Integer = Array.IndexOf(aDesc, CByte(0))
                    If nFin < 0 OrElse nFin > 11 Then nFin = 11
                    Dim sNombre As String = Encoding.ASCII.GetString(aDesc, 0, nFin).Trim
                    Dim cTipo As Char = Char.ToUpperInvariant(ChrW(aDesc(11)))
                    Dim nLargo As Integer = aDesc(16)
                    Dim nDeci As Integer = aDesc(17)
                    If cTipo = "C"c Then nLargo += 256 * nDeci : nDeci = 0
                    Dim tTipo As Type
                    Select Case cTipo
                        Case "N"c : tTipo = If(nDeci = 0 AndAlso nLargo < 10, GetType(Integer), GetType(Double))
                        Case "F"c : tTipo = GetType(Double)
                        Case "L"c : tTipo = GetType(Boolean)
                        Case "D"c : tTipo = GetType(Date)
                        Case Else : tTipo = GetType(String)
                    End Select
                    Dim oCampo As New clsCampo(sNombre, tTipo.FullName, nLargo, nDeci)
                    oCampo.offset = nOffset
                    nOffset += nLargo
                    aCampos.Add(oCampo)
                Loop
                cab.tipo = nTipo
            End Using
        Catch ex As Exception
            cab.tipo = 0
        End Try
        cab.subrecords = aCampos.ToArray
        Return cab
    End Function

    ''' <summary>
    ''' Pasa los bytes de un campo de un registro dBASE al tipo del campo: números y fechas
    ''' vacíos o ilegibles dan DBNull; los textos, sin blancos ni ceros al final (código 1252).
    ''' </summary>
    Public Function devuelveValor(ByVal arrBytes() As Byte, ByVal oCampo As clsCampo) As Object
        Dim inv As Globalization.CultureInfo = Globalization.CultureInfo.InvariantCulture
        Dim s As String = Encoding.GetEncoding(1252).GetString(arrBytes)
        Dim st As String = s.Trim
        Select Case TipoOleDB2TipoDBF(oCampo.TipoOleDB)
            Case "N", "F"
                Dim d As Double
                If Double.TryParse(st.Replace(","c, "."c), Globalization.NumberStyles.Float, inv, d) Then
                    If oCampo.TipoOleDB = OleDb.OleDbType.Integer Then Return CInt(d)
                    Return d
                End If
                Return DBNull.Value
            Case "L"
                If st = "" OrElse st = "?" Then Return DBNull.Value
                Return "TtYySs".Contains(st.Substring(0, 1))
            Case "D"
                Dim f As Date
                If Date.TryParseExact(st, "yyyyMMdd", inv, Globalization.DateTimeStyles.None, f) Then Return f
                Return DBNull.Value
            Case Else
                Return s.TrimEnd(" "c, ChrW(0))
        End Select
    End Function

End Module
