''' <summary>
''' Campo (columna) de una clsTabla: nombre, tipo OleDb, tamaño y decimales al modo DBF,
''' alias, y las marcas que usan las tablas, las rejillas y los gráficos.
''' Se guarda en XML como elemento de clsTabla.misCampos, por eso tiene constructor vacío y
''' propiedades públicas de lectura y escritura.
''' </summary>
<Serializable()>
Public Class clsCampo

    ''' <summary>
    ''' Qué da la fila total de una columna numérica (clsTabla.totalColu).
    ''' </summary>
    Public Enum enumTotaliza
        enuNinguna = 0
        enuSuma = 1
        enuMedia = 2
    End Enum

    Private sNombre As String
    Private sAlias As String
    Private eTipo As OleDb.OleDbType
    Private nTamaño As Integer
    Private nDecimales As Integer
    Private nOffset As Integer 'posición del campo dentro del registro DBF
    Private nID As Integer
    Private sFormato As String
    Private bPermiteNulo As Boolean
    Private bSistema As Boolean 'campos internos de la tabla (recno, area, longitud)
    Private bVisible As Boolean
    Private bSeSuma As Boolean
    Private eTotaliza As enumTotaliza
    Private bParaDatos As Boolean
    Private bParaEjeX As Boolean
    Private bParaEjeTemporal As Boolean
    ''' <summary>
    ''' Kept as DBNull.Value rather than Nothing: iniciaClase starts it that way, and the
    ''' ValorDefecto setter turns Nothing into DBNull.Value.
    ''' </summary>
    Private oValorDefecto As Object
    ''' <summary>
    ''' Unlike oValorDefecto, this starts as Nothing, and its setter stores Nothing as it comes.
    ''' </summary>
    Private oContenido As Object

#Region "Propiedades"
    Public Property Nombre() As String
        Get
            Return sNombre
        End Get
        Set(ByVal value As String)
            ' Mapping Nothing to "" keeps sNombre non-null, so CampoValido can call Trim and
            ' ToString can return it without a null check.
            sNombre = If(value, "")
        End Set
    End Property
    Public Property MiAlias() As String
        Get
            Return sAlias
        End Get
        Set(ByVal value As String)
            sAlias = If(value, "")
        End Set
    End Property
    Public Property TipoOleDB() As OleDb.OleDbType
        Get
            Return eTipo
        End Get
        Set(ByVal value As OleDb.OleDbType)
            eTipo = value
        End Set
    End Property
    ''' <summary>
    ''' Ancho del campo en caracteres (o bytes en el registro DBF).
    ''' </summary>
    Public Property Tamaño() As Integer
        Get
            Return nTamaño
        End Get
        Set(ByVal value As Integer)
            nTamaño = value
        End Set
    End Property
    Public Property Decimales() As Integer
        Get
            Return nDecimales
        End Get
        Set(ByVal value As Integer)
            nDecimales = value
        End Set
    End Property
    Public Property offset() As Integer
        Get
            Return nOffset
        End Get
        Set(ByVal value As Integer)
            nOffset = value
        End Set
    End Property
    Public Property ID() As Integer
        Get
            Return nID
        End Get
        Set(ByVal value As Integer)
            nID = value
        End Set
    End Property
    Public Property Formato() As String
        Get
            Return sFormato
        End Get
        Set(ByVal value As String)
            sFormato = If(value, "")
        End Set
    End Property
    Public Property PermiteNulo() As Boolean
        Get
            Return bPermiteNulo
        End Get
        Set(ByVal value As Boolean)
            bPermiteNulo = value
        End Set
    End Property
    Public Property Sistema() As Boolean
        Get
            Return bSistema
        End Get
        Set(ByVal value As Boolean)
            bSistema = value
        End Set
    End Property
    Public Property Visible() As Boolean
        Get
            Return bVisible
        End Get
        Set(ByVal value As Boolean)
            bVisible = value
        End Set
    End Property
    Public Property SeSuma() As Boolean
        Get
            Return bSeSuma
        End Get
        Set(ByVal value As Boolean)
            bSeSuma = value
        End Set
    End Property
    ''' <summary>
    ''' 0 ninguna, 1 suma, 2 media.
    ''' </summary>
    Public Property TipoTotalizacion() As enumTotaliza
        Get
            Return eTotaliza
        End Get
        Set(ByVal value As enumTotaliza)
            eTotaliza = value
        End Set
    End Property
    Public Property ParaDatos() As Boolean
        Get
            Return bParaDatos
        End Get
        Set(ByVal value As Boolean)
            bParaDatos = value
        End Set
    End Property
    Public Property ParaEjeX() As Boolean
        Get
            Return bParaEjeX
        End Get
        Set(ByVal value As Boolean)
            bParaEjeX = value
        End Set
    End Property
    Public Property ParaEjeTemporal() As Boolean
        Get
            Return bParaEjeTemporal
        End Get
        Set(ByVal value As Boolean)
            bParaEjeTemporal = value
        End Set
    End Property
    ''' <summary>
    ''' Left out of the XML, so a field read back keeps the DBNull.Value that the empty constructor
    ''' sets through iniciaClase.
    ''' </summary>
    <Xml.Serialization.XmlIgnore()>
    Public Property ValorDefecto() As Object
        Get
            Return oValorDefecto
        End Get
        Set(ByVal value As Object)
            oValorDefecto = If(value, DBNull.Value)
        End Set
    End Property
    ''' <summary>
    ''' Not serialized, so after an XML round trip the content is Nothing again.
    ''' </summary>
    <Xml.Serialization.XmlIgnore()>
    Public Property Contenido() As Object
        Get
            Return oContenido
        End Get
        Set(ByVal value As Object)
            oContenido = value
        End Set
    End Property

    ''' <summary>
    ''' Longitud máxima para la DataColumn: el tamaño en los campos de texto, -1 (sin límite) en
    ''' los demás, que no la admiten.
    ''' </summary>
    Public ReadOnly Property MaxLargo() As Integer
        Get
            ' Only text types with a positive size give a limit. A VarWChar of size 50 gives 50, a
            ' text of size 0 gives -1, and an Integer of size 11 also gives -1.
            If SoyTexto() AndAlso nTamaño > 0 Then Return nTamaño
            Return -1
        End Get
    End Property
    Public ReadOnly Property SoyNumerico() As Boolean
        Get
            ' Boolean, Date, Guid and binary types are not numeric. Neither is Empty, the type of
            ' a field without a type.
            Select Case eTipo
                Case OleDb.OleDbType.TinyInt, OleDb.OleDbType.SmallInt, OleDb.OleDbType.Integer, OleDb.OleDbType.BigInt,
                     OleDb.OleDbType.UnsignedTinyInt, OleDb.OleDbType.UnsignedSmallInt, OleDb.OleDbType.UnsignedInt,
                     OleDb.OleDbType.UnsignedBigInt, OleDb.OleDbType.Single, OleDb.OleDbType.Double,
                     OleDb.OleDbType.Decimal, OleDb.OleDbType.Numeric, OleDb.OleDbType.VarNumeric, OleDb.OleDbType.Currency
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property
    ''' <summary>
    ''' Campo sin tipo (separador): no lleva datos.
    ''' </summary>
    Public ReadOnly Property SoyNulo() As Boolean
        Get
            ' Empty is set by iniciaClase and is also the fallback of tipoSystem2OleDB, so an
            ' unknown type name gives a separator.
            Return eTipo = OleDb.OleDbType.Empty
        End Get
    End Property
    Public ReadOnly Property CampoValido() As Boolean
        Get
            ' A name made only of blanks counts as invalid. sNombre is never Nothing here, because
            ' iniciaClase and the Nombre setter both store "" instead.
            Return sNombre.Trim <> ""
        End Get
    End Property
#End Region

#Region "Constructores"
    Public Sub New()
        ' The parameterless constructor that XML deserialization needs. It leaves the defaults of
        ' iniciaClase, for example Visible True and the type Empty.
        iniciaClase()
    End Sub
    ''' <summary>
    ''' _Tipo es el nombre del tipo de sistema ("System.Int32", GetType(Single).ToString ...);
    ''' un nombre desconocido da un campo sin tipo. Sin alias, el alias es el nombre.
    ''' </summary>
    Public Sub New(ByVal _Nombre As String, ByVal _Tipo As String, ByVal _Tam As Integer,
                   Optional ByVal _Decimal As Integer = 0, Optional ByVal _Alias As String = "",
                   Optional ByVal _permiteNulo As Boolean = False,
                   Optional ByVal _sistema As Boolean = False,
                   Optional ByVal _formato As String = "")
        ' Every constructor calls iniciaClase first, so the assignments after it only override the
        ' defaults.
        iniciaClase()
        Nombre = _Nombre
        ' The name must match one of the full names in tipoSystem2OleDB, so "System.Int32" gives
        ' Integer, but a short name such as "Int32" gives Empty.
        eTipo = tipoSystem2OleDB(_Tipo)
        nTamaño = _Tam
        nDecimales = _Decimal
        ' In VB, Nothing compares equal to "", so an alias of Nothing also falls back to the
        ' already cleaned name.
        MiAlias = If(_Alias = "", sNombre, _Alias)
        bPermiteNulo = _permiteNulo
        bSistema = _sistema
        ' Assigned through the property, so a Nothing format is stored as "".
        Formato = _formato
    End Sub
    Public Sub New(ByVal miCol As DataColumn)
        iniciaClase()
        With miCol
            Nombre = .ColumnName
            MiAlias = If(.Caption = "", .ColumnName, .Caption)
            ' FullName gives, for example, "System.Byte[]" for a byte-array column, which maps to
            ' VarBinary.
            eTipo = tipoSystem2OleDB(.DataType.FullName)
            bPermiteNulo = .AllowDBNull
            ' Goes through the setter, so a Nothing default is stored as DBNull.Value.
            ValorDefecto = .DefaultValue
            ' A DataColumn reports -1 when no maximum length was set, so only a positive value is
            ' taken as the size.
            If .MaxLength > 0 Then
                nTamaño = .MaxLength
            Else 'anchos al modo DBF
                Select Case eTipo
                    Case OleDb.OleDbType.Boolean : nTamaño = 1
                    Case OleDb.OleDbType.Date : nTamaño = 8
                    Case OleDb.OleDbType.Single, OleDb.OleDbType.Double, OleDb.OleDbType.Decimal
                        ' Floating and decimal columns get a width of 19 with 5 decimals, whatever
                        ' their actual precision.
                        nTamaño = 19 : nDecimales = 5
                    Case Else
                        ' Only types not handled above reach this branch. An Int32 column gets 11,
                        ' a String or Char column without MaxLength gets 254, and Guid, binary,
                        ' time or Variant columns get 0.
                        nTamaño = If(SoyNumerico, 11, If(SoyTexto(), 254, 0))
                End Select
            End If
        End With
    End Sub
#End Region

#Region "Métodos"
    ''' <summary>
    ''' Built with the empty constructor and then overwritten by copiaClase, so none of the
    ''' iniciaClase defaults survive in the copy.
    ''' </summary>
    Public Function clonaClase() As clsCampo
        Dim nuevoCampo As New clsCampo
        nuevoCampo.copiaClase(Me)
        Return nuevoCampo
    End Function
    ''' <summary>
    ''' Copia todos los miembros; Contenido y ValorDefecto se comparten por referencia.
    ''' </summary>
    Public Sub copiaClase(ByVal oClaseOri As clsCampo)
        ' Fields are copied directly, bypassing the setters, so values pass exactly as they stand
        ' in the source. VB allows one instance to read another's private fields.
        sNombre = oClaseOri.sNombre
        sAlias = oClaseOri.sAlias
        eTipo = oClaseOri.eTipo
        nTamaño = oClaseOri.nTamaño
        nDecimales = oClaseOri.nDecimales
        nOffset = oClaseOri.nOffset
        nID = oClaseOri.nID
        sFormato = oClaseOri.sFormato
        bPermiteNulo = oClaseOri.bPermiteNulo
        bSistema = oClaseOri.bSistema
        bVisible = oClaseOri.bVisible
        bSeSuma = oClaseOri.bSeSuma
        eTotaliza = oClaseOri.eTotaliza
        bParaDatos = oClaseOri.bParaDatos
        bParaEjeX = oClaseOri.bParaEjeX
        bParaEjeTemporal = oClaseOri.bParaEjeTemporal
        oValorDefecto = oClaseOri.oValorDefecto
        oContenido = oClaseOri.oContenido
    End Sub
    ''' <summary>
    ''' Returns the name, not the alias, so a field with an empty name shows as a blank entry.
    ''' </summary>
    Public Overrides Function ToString() As String
        Return sNombre 'lo que muestran las listas de campos (ComboBox)
    End Function

    ''' <summary>
    ''' Of the flags, only bVisible starts True. Every other flag starts False, and the total starts
    ''' as none.
    ''' </summary>
    Private Sub iniciaClase()
        sNombre = ""
        sAlias = ""
        eTipo = OleDb.OleDbType.Empty
        nTamaño = 0
        nDecimales = 0
        nOffset = 0
        nID = 0
        sFormato = ""
        bPermiteNulo = False
        bSistema = False
        bVisible = True
        bSeSuma = False
        eTotaliza = enumTotaliza.enuNinguna
        bParaDatos = False
        bParaEjeX = False
        bParaEjeTemporal = False
        oValorDefecto = DBNull.Value
        oContenido = Nothing
    End Sub
    ''' <summary>
    ''' Shared by MaxLargo and the DataColumn constructor. WChar, which is the mapping of
    ''' System.Char, also counts as text.
    ''' </summary>
    Private Function SoyTexto() As Boolean
        Select Case eTipo
            Case OleDb.OleDbType.Char, OleDb.OleDbType.VarChar, OleDb.OleDbType.LongVarChar,
                 OleDb.OleDbType.WChar, OleDb.OleDbType.VarWChar, OleDb.OleDbType.LongVarWChar, OleDb.OleDbType.BSTR
                Return True
            Case Else
                Return False
        End Select
    End Function
    Private Shared Function tipoSystem2OleDB(ByVal sTipo As String) As OleDb.OleDbType
        ' Covers the types a DataColumn can hold. Any other name, including the nullable generic
        ' names, falls to Empty.
        Select Case sTipo
            Case "System.String" : Return OleDb.OleDbType.VarWChar
            Case "System.Char" : Return OleDb.OleDbType.WChar
            Case "System.Int32" : Return OleDb.OleDbType.Integer
            Case "System.Int16" : Return OleDb.OleDbType.SmallInt
            Case "System.Int64" : Return OleDb.OleDbType.BigInt
            Case "System.Byte" : Return OleDb.OleDbType.UnsignedTinyInt
            Case "System.SByte" : Return OleDb.OleDbType.TinyInt
            Case "System.UInt16" : Return OleDb.OleDbType.UnsignedSmallInt
            Case "System.UInt32" : Return OleDb.OleDbType.UnsignedInt
            Case "System.UInt64" : Return OleDb.OleDbType.UnsignedBigInt
            Case "System.Single" : Return OleDb.OleDbType.Single
            Case "System.Double" : Return OleDb.OleDbType.Double
            Case "System.Decimal" : Return OleDb.OleDbType.Decimal
            Case "System.Boolean" : Return OleDb.OleDbType.Boolean
            Case "System.DateTime" : Return OleDb.OleDbType.Date
            Case "System.TimeSpan" : Return OleDb.OleDbType.DBTime
            Case "System.Guid" : Return OleDb.OleDbType.Guid
            Case "System.Byte[]" : Return OleDb.OleDbType.VarBinary
            Case "System.Object" : Return OleDb.OleDbType.Variant
            ' Empty is what SoyNulo treats as a field that carries no data.
            Case Else : Return OleDb.OleDbType.Empty
        End Select
    End Function
#End Region

End Class
