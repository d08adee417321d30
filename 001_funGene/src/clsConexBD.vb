''' <summary>
''' Conexión a una base de datos: SQL Server (servidor y base), Access (fichero mdb) o una
''' cadena de conexión dada. Guarda los datos con que se abrió, para reabrirla
''' (openConex, refrescaConexion) y para mostrarlos en frmProConexBD.
''' HayConexion es cierto desde que se abre con éxito hasta closeConex, aunque las funciones de
''' funADO cierren el objeto OleDbConnection tras cada orden.
''' </summary>
Public Class clsConexBD

    Private oConexion As OleDb.OleDbConnection
    Private sCadena As String
    Private bSoySQL As Boolean
    Private bConCadena As Boolean
    Private bAuto As Boolean
    'SQL Server
    Private sServidor As String
    Private sNombreBD As String
    Private sUsuarioSQL As String
    Private sContraseñaSQL As String
    Private bSeguWin As Boolean
    'Access
    Private oFicheroMDB As clsArchivo
    Private sUsuarioAccess As String
    Private sContraseñaAccess As String

#Region "Propiedades"
    Public ReadOnly Property Conexion() As OleDb.OleDbConnection
        Get
            Return oConexion
        End Get
    End Property
    Public ReadOnly Property HayConexion() As Boolean
        Get
            Return oConexion IsNot Nothing
        End Get
    End Property
    Public Property CadenaConexion() As String
        Get
            Return sCadena
        End Get
        Set(ByVal value As String)
            sCadena = If(value, "")
        End Set
    End Property
    ''' <summary>
    ''' Conectar sin preguntar al arrancar.
    ''' </summary>
    Public Property ConexionAuto() As Boolean
        Get
            Return bAuto
        End Get
        Set(ByVal value As Boolean)
            bAuto = value
        End Set
    End Property
    Public ReadOnly Property ConexionConCadena() As Boolean
        Get
            Return bConCadena
        End Get
    End Property
    Public Property SoySQL() As Boolean
        Get
            Return bSoySQL
        End Get
        Set(ByVal value As Boolean)
            bSoySQL = value
        End Set
    End Property
    ''' <summary>
    ''' Delimitador de fechas en las órdenes SQL: # en Access, ' en SQL Server.
    ''' </summary>
    Public ReadOnly Property C_COMILLAS() As String
        Get
            Return If(bSoySQL, "'", "#")
        End Get
    End Property
    Public Property ServidorBD() As String
        Get
            Return sServidor
        End Get
        Set(ByVal value As String)
            sServidor = value
        End Set
    End Property
    Public Property NombreBD() As String
        Get
            Return sNombreBD
        End Get
        Set(ByVal value As String)
            sNombreBD = value
        End Set
    End Property
    Public Property UsuarioSQL() As String
        Get
            Return sUsuarioSQL
        End Get
        Set(ByVal value As String)
            sUsuarioSQL = value
        End Set
    End Property
    Public Property ContraseñaSQL() As String
        Get
            Return sContraseñaSQL
        End Get
        Set(ByVal value As String)
            sContraseñaSQL = value
        End Set
    End Property
    Public Property SeguridadWindows() As Boolean
        Get
            Return bSeguWin
        End Get
        Set(ByVal value As Boolean)
            bSeguWin = value
        End Set
    End Property
    Public Property FicheroMDB() As clsArchivo
        Get
            Return oFicheroMDB
        End Get
        Set(ByVal value As clsArchivo)
            oFicheroMDB = value
        End Set
    End Property
    Public Property UsuarioAccess() As String
        Get
            Return sUsuarioAccess
        End Get
        Set(ByVal value As String)
            sUsuarioAccess = value
        End Set
    End Property
    Public Property ContraseñaAccess() As String
        Get
            Return sContraseñaAccess
        End Get
        Set(ByVal value As String)
            sContraseñaAccess = value
        End Set
    End Property
#End Region

#Region "Constructores"
    Public Sub New()
        sCadena = ""
        sServidor = ""
        sNombreBD = ""
        sUsuarioSQL = ""
        sContraseñaSQL = ""
        oFicheroMDB = New clsArchivo
        sUsuarioAccess = ""
        sContraseñaAccess = ""
    End Sub
    ''' <summary>
    ''' Conexión a un fichero Access, que queda abierta si se puede (ver HayConexion).
    ''' </summary>
    Public Sub New(ByVal eseFicheroMDB As clsArchivo, ByVal usuario As String, ByVal contraseña As String)
        MyClass.New()
        abrirConexion(eseFicheroMDB, usuario, contraseña)
    End Sub
#End Region

#Region "Métodos"
    ''' <summary>SQL Server.</summary>
    Public Function abrirConexion(ByVal servidor As String, ByVal baseDatos As String, ByVal usuario As String,
                                  ByVal contraseña As String, ByVal seguridadWindows As Boolean) As Boolean
        sServidor = servidor
        sNombreBD = baseDatos
        sUsuarioSQL = usuario
        sContraseñaSQL = contraseña
        bSeguWin = seguridadWindows
        Dim s As String = "Provider=SQLOLEDB;Data Source=" & servidor & ";Initial Catalog=" & baseDatos & ";"
        If seguridadWindows Then
            s &= "Integrated Security=SSPI;"
        Else
            s &= "User ID=" & usuario & ";Password=" & contraseña & ";"
        End If
        Return abreCadena(s, True, False)
    End Function
    ''' <summary>Access (Jet).</summary>
    Public Function abrirConexion(ByVal eseFicheroMDB As clsArchivo, ByVal usuario As String, ByVal contraseña As String) As Boolean
        oFicheroMDB = If(eseFicheroMDB Is Nothing, New clsArchivo, eseFicheroMDB.clonaClase)
        sUsuarioAccess = usuario
        sContraseñaAccess = contraseña
        Dim s As String = "Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" & oFicheroMDB.NombreCompleto & ";" &
                          "User ID=" & usuario & ";Password=" & contraseña & ";"
        Return abreCadena(s, False, False)
    End Function
    ''' <summary>
    ''' Cadena de conexión dada; es de SQL Server si su proveedor lo dice.
    ''' </summary>
    Public Function abrirConexion(ByVal cadena As String) As Boolean
        cadena = If(cadena, "")
        Dim bSQL As Boolean = cadena.ToUpper.Contains("SQL")
        If Not bSQL Then 'el fichero, para quien lo pida (FicheroMDB)
            Try
                Dim b As New Common.DbConnectionStringBuilder
                b.ConnectionString = cadena
                If b.ContainsKey("Data Source") Then oFicheroMDB = New clsArchivo(b("Data Source").ToString, "", "", "")
            Catch ex As Exception
            End Try
        End If
        Return abreCadena(cadena, bSQL, True)
    End Function
    ''' <summary>
    ''' Abre la conexión con los datos guardados, si no lo está ya.
    ''' </summary>
    Public Function openConex() As Boolean
        Try
            If oConexion Is Nothing Then
                If sCadena <> "" Then oConexion = funADO.openConnection(sCadena)
            ElseIf oConexion.State <> ConnectionState.Open Then
                oConexion.Open()
            End If
        Catch ex As Exception
            oConexion = Nothing
        End Try
        Return HayConexion
    End Function
    ''' <summary>
    ''' Cierra y suelta la conexión; HayConexion pasa a False, los datos se guardan.
    ''' </summary>
    Public Sub closeConex()
        If oConexion IsNot Nothing Then
            Try
                oConexion.Close()
                oConexion.Dispose()
            Catch ex As Exception
            End Try
            oConexion = Nothing
        End If
    End Sub
    ''' <summary>
    ''' Vuelve a abrir la conexión: con la cadena dada, o con la de siempre si es "".
    ''' </summary>
    Public Function refrescaConexion(ByVal cadena As String) As Boolean
        If cadena <> "" Then Return abrirConexion(cadena)
        closeConex()
        Return openConex()
    End Function
    Public Function ejecutaComando(ByVal sSQL As String) As Boolean
        If oConexion Is Nothing Then openConex()
        Return funADO.ejecutaComando(oConexion, sSQL)
    End Function
    ''' <summary>
    ''' Copia con su propia conexión, abierta si lo está la original.
    ''' </summary>
    Public Function clonaClase() As clsConexBD
        Dim nueva As New clsConexBD
        With nueva
            .sCadena = sCadena
            .bSoySQL = bSoySQL
            .bConCadena = bConCadena
            .bAuto = bAuto
            .sServidor = sServidor
            .sNombreBD = sNombreBD
            .sUsuarioSQL = sUsuarioSQL
            .sContraseñaSQL = sContraseñaSQL
            .bSeguWin = bSeguWin
            .oFicheroMDB = oFicheroMDB.clonaClase
            .sUsuarioAccess = sUsuarioAccess
            .sContraseñaAccess = sContraseñaAccess
            If HayConexion Then .openConex()
        End With
        Return nueva
    End Function

    Private Function abreCadena(ByVal cadena As String, ByVal bSQL As Boolean, ByVal bDeCadena As Boolean) As Boolean
        closeConex()
        sCadena = cadena
        bSoySQL = bSQL
        bConCadena = bDeCadena
        Return openConex()
    End Function
#End Region

End Class
