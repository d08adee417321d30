Imports System.Data.Common
Imports System.Data.OleDb
Imports funGene
Imports funGene.funADO
Imports funGene.funMisce
Imports funGene.funDeclara
Imports funGene.funErrores
Imports System.Windows.Forms
Imports funGDI

''' <summary>
''' Lookups and writes for the water-point inventory database. Methods taking a project close its
''' inventory connection before returning.
''' </summary>
Public Module funInventario

  Public Const NOMBRE_MDB_INVENTARIO As String = "TablasAux.mdb"
  ''' <summary>
  ''' Version a database must report in CONFIG to be accepted by validaBDInventario, and the floor
  ''' for the write test. It is also the offset added to filter IDs in listaTubosFiltros.
  ''' </summary>
  Public Const N_VERSION As Integer = 100

  'tablas con datos auxiliares (ver bibliografía).
  Friend aTablas() As String = {"CONFIG", "PUNTO_AGUA", "TS_IMAGENES",
                                "ALI_ACUI", "ALI_CUEN",
                                "ESP_MUNI", "ESP_PROV",
                                "TAC_FILT", "TAC_LITO", "TAC_NATU",
                                "TAC_RELL", "TAC_TRAM", "TAC_TUBO"}
  'campos enlazados con los datos auxiliares (ver bibliografía).
  Friend aCampos() As String = {"ID", "C_HOJA", "C_OCT", "C_TOMA", "NOMBRE",
                                "X_UTM", "Y_UTM", "HUSO", "COTA", "TIPO_CAPTA",
                                "C_PROV", "C_TM", "C_CH", "C_CUEN", "C_ACU",
                                "TOPONIMIA", "PARAJE",
                                "MPERFO", "PROF", "DIAM", "NIVEL", "INSTALADO",
                                "PROF_ASP", "HP", "CAUDAL", "MARCA", "PROPIETARIO", "CONTRATA",
                                "U_UR", "U_DOMES", "U_AGRI", "U_INDUS", "U_AMB",
                                "OBSERVACIO", "AUTOR", "FECHA"}

  ''' <summary>
  ''' Cached lookup tables, filled by cargaTablasDBInventario and cleared by descargaTablasDB. While
  ''' tablaPro is Nothing, name lookups query the database instead.
  ''' </summary>
  Friend tablaPro As DataTable = Nothing
  Friend tablaMun As DataTable = Nothing
  Friend tablaCue As DataTable = Nothing
  Friend tablaSub As DataTable = Nothing
  Friend tablaAcu As DataTable = Nothing
  Friend tablaTip As DataTable = Nothing
  Friend tablaMPf As DataTable = Nothing

  ''' <summary>Busca el nombre de la provincia para una entrada si código de provincia.
  ''' </summary>
  ''' <param name="esaConexion"></param>
  ''' <param name="sProv">Código de provincia.</param>
  ''' <remarks>ADO</remarks>
  Public Function buscaNombreProv(ByVal esaConexion As clsConexBD, ByVal sProv As String) _
  As String

    Dim cSql As String = ""
    Dim tabla As DataTable
    Dim miLongitud As Integer
    Dim campoProv As String = ""
    Dim proV As String = ""

    miLongitud = sProv.Length

    ' A code that is empty, non-numeric or zero returns "" without querying.
    If Val(sProv) > 0 Then
      'Relleno número de provincias, si es necesario...
      sProv = ("00" & sProv).Substring(miLongitud)
      Const sCampos As String = "[C_PROV],[DESCRI]"
      cSql = "SELECT " & sCampos & " FROM PROV WHERE [C_PROV] = '" & comillasSQL(sProv) & "' ORDER BY [C_PROV];"
      campoProv = "DESCRI"

      tabla = SacaTabla(esaConexion.Conexion, cSql)

      If Not tabla Is Nothing AndAlso tabla.Rows.Count > 0 Then
        proV = tabla.Rows(0).Item(campoProv)
      End If
    End If

    Return proV

  End Function

  ''' <summary>Busca el nombre de la provincia para una entrada si código de provincia.
  ''' </summary>
  ''' <param name="sNombreBD"></param>
  ''' <param name="sProv">Código de provincia.</param>
  ''' <remarks>DAO</remarks>
  Public Function buscaNombreProv(ByVal sNombreBD As String, ByVal sProv As String) _
  As String

    Dim cSql As String = ""
    Dim tabla As DataTable
    Dim miLongitud As Integer
    Dim campoProv As String = ""
    Dim proV As String = ""

    miLongitud = sProv.Length

    If Val(sProv) > 0 Then
      'Relleno número de provincias, si es necesario...
      sProv = ("00" & sProv).Substring(miLongitud)
      Const sCampos As String = "[C_PROV],[DESCRI]"
      cSql = "SELECT " & sCampos & " FROM PROV WHERE [C_PROV] = '" & comillasSQL(sProv) & "' ORDER BY [C_PROV];"
      campoProv = "DESCRI"

      tabla = SacaTabla(cSql, sNombreBD, 0, "")

      If Not tabla Is Nothing AndAlso tabla.Rows.Count > 0 Then
        proV = tabla.Rows(0).Item(campoProv)
      End If
    End If

    Return proV

  End Function

  ''' <summary>Busca el nombre del municipio para una entrada si código de provincia y código de municipio.
  ''' </summary>
  ''' <param name="esaConexion"></param>
  ''' <param name="sProv">Código de  provincia.</param>
  ''' <param name="sMuni">Código de  municipio.</param>
  ''' <remarks>ADO</remarks>
  Public Function buscaNombreMuni(ByVal esaConexion As clsConexBD, ByVal sProv As String, ByVal sMuni As String) _
  As String

    Dim cSql As String = ""
    Dim tabla As DataTable
    Dim miLongitudProv As Integer
    Dim miLongitudMuni As Integer
    Dim campoMuni As String = ""
    Dim miMuni As String = ""

    miLongitudProv = sProv.Length
    miLongitudMuni = sMuni.Length

    If Val(sProv) > 0 And Val(sMuni) > 0 Then
      'Relleno número de provincias, si es necesario...
      sProv = ("00" & sProv).Substring(miLongitudProv)
      ' Municipality codes are padded to three characters the same way. "45" becomes "045".
      sMuni = ("000" & sMuni).Substring(miLongitudMuni)

      Const sCampos As String = "[C_TM],[DESCRI]"
      cSql = "SELECT " & sCampos & " FROM TM WHERE [C_PROV] = '" & comillasSQL(sProv) & "' AND [C_TM]   = '" & comillasSQL(sMuni) & "' ORDER BY [C_TM];"
      campoMuni = "DESCRI"

      tabla = SacaTabla(esaConexion.Conexion, cSql)

      If Not tabla Is Nothing AndAlso tabla.Rows.Count > 0 Then
        miMuni = tabla.Rows(0).Item(campoMuni)
      End If

    End If

    Return miMuni

  End Function

  ''' <summary>Busca el nombre del municipio para una entrada si código de provincia y código de municipio.
  ''' </summary>
  ''' <param name="sNombreBD"></param>
  ''' <param name="sProv">Código de  provincia.</param>
  ''' <param name="sMuni">Código de  municipio.</param>
  ''' <remarks>DAO</remarks>
  Public Function buscaNombreMuni(ByVal sNombreBD As String, ByVal sProv As String, ByVal sMuni As String) _
  As String

    Dim cSql As String = ""
    Dim tabla As DataTable
    Dim miLongitudProv As Integer
    Dim miLongitudMuni As Integer
    Dim campoMuni As String = ""
    Dim miMuni As String = ""

    miLongitudProv = sProv.Length
    miLongitudMuni = sMuni.Length

    If Val(sProv) > 0 And Val(sMuni) > 0 Then
      'Relleno número de provincias, si es necesario...
      sProv = ("00" & sProv).Substring(miLongitudProv)
      sMuni = ("000" & sMuni).Substring(miLongitudMuni)

      Const sCampos As String = "[C_TM],[DESCRI]"
      cSql = "SELECT " & sCampos & " FROM TM WHERE [C_PROV] = '" & comillasSQL(sProv) & "' AND [C_TM]   = '" & comillasSQL(sMuni) & "' ORDER BY [C_TM];"
      campoMuni = "DESCRI"

      tabla = SacaTabla(cSql, sNombreBD, 0, "")

      If Not tabla Is Nothing AndAlso tabla.Rows.Count > 0 Then
        miMuni = tabla.Rows(0).Item(campoMuni)
      End If

    End If

    Return miMuni

  End Function

  ''' <summary>Busca un punto en la Tabla de Puntos a través de las clave primaria.
  ''' </summary>
  ''' <param name="esaConexion"></param>
  ''' <param name="elPunto">Objeto punto DALRONIA con los valores primarios a buscar.</param>
  ''' <returns>Objeto clsPunto correspondiente al punto buscado, si hay algún error saldrá nada -Nothing-.</returns>
  Public Function buscaToma(ByVal esaConexion As clsConexBD, ByVal elPunto As clsPuntoDalronia) As clsPuntoDalronia

    Return buscaToma(esaConexion, elPunto.Hoja, elPunto.Octante, elPunto.Punto)

  End Function
  ''' <summary>Busca un punto en la Tabla de Puntos a través de las clave primaria.
  ''' </summary>
  ''' <param name="esaConexion"></param>
  ''' <param name="sHoja">Número de hoja a buscar.</param>
  ''' <param name="sOcta">Número de octante a busacar.</param>
  ''' <param name="sToma">Código de toma a buscar.</param>
  ''' <returns>Objeto PuntoDalronia si se ha encontrado correctamente
  ''' (si más de uno _que no debe ocurrir en inventarios_ se devuelve el primero), y Nothing si no.</returns>
  Public Function buscaToma(ByVal esaConexion As clsConexBD, ByVal sHoja As String, ByVal sOcta As String, ByVal sToma As String) _
  As clsPuntoDalronia

    Dim cSql As String
    Dim elPunto As clsPuntoDalronia = Nothing

    Dim elPrimero As DataRow
    Dim resultado As DataTable

    cSql = ""
    'Construyo la Sentencia SQL
    cSql = "SELECT TOMA.C_HOJA,TOMA.C_OCT,TOMA.C_TOMA,TOMA.NOMBRE,TOMA.X_UTM,TOMA.Y_UTM,TOMA.Z,TOMA.HUSO,PROV.DESCRI AS DESCRI1,TM.DESCRI AS DESCRI2,TOMA.C_PROV,TOMA.C_TM,TOMA.C_HOJA + TOMA.C_OCT + TOMA.C_TOMA AS CODIGO FROM (TOMA LEFT JOIN TM ON (TOMA.C_TM = TM.C_TM) AND (TOMA.C_PROV = TM.C_PROV)) LEFT JOIN PROV ON TM.C_PROV = PROV.C_PROV " _
          & "WHERE [C_HOJA]   = '" & comillasSQL(sHoja) & "' AND " _
          & "[C_OCT]    = '" & comillasSQL(sOcta) & "' AND " _
          & "[C_TOMA]   = '" & comillasSQL(sToma) & "' AND " _
          & "[TIPO]     = 'B'" _
          & " ;"

    ' Only TIPO 'B' rows of TOMA are searched. Province and municipality names come from left
    ' joins, so a point with unknown codes is still found.
    resultado = SacaTabla(esaConexion.Conexion, cSql)

    If Not resultado Is Nothing AndAlso resultado.Rows.Count > 0 Then

      elPunto = New clsPuntoDalronia()
      elPrimero = resultado.Rows(0)

      elPunto.Hoja = sHoja
      elPunto.Octante = sOcta
      elPunto.Punto = sToma

      elPunto.Nombre = chequeaValorNulo(resultado, elPrimero, "NOMBRE")
      elPunto.Provincia = chequeaValorNulo(resultado, elPrimero, "C_PROV")
      elPunto.Municipio = chequeaValorNulo(resultado, elPrimero, "C_TM")
      elPunto.X_UTM = chequeaValorNulo(resultado, elPrimero, "X_UTM")
      elPunto.Y_UTM = chequeaValorNulo(resultado, elPrimero, "Y_UTM")
      ' Z is converted to Integer, so a fractional elevation is rounded.
      elPunto.Cota = CInt(chequeaValorNulo(resultado, elPrimero, "Z"))
      elPunto.Huso = chequeaValorNulo(resultado, elPrimero, "HUSO")

    End If 'tabla Nothing o sin filas.

    Return elPunto

  End Function

  ''' <summary>Busca el nombre de la provincia para una entrada si código de provincia.
  ''' </summary>
  ''' <param name="elProyecto">Objeto con los datos del proyecto.</param>
  ''' <param name="sProv">Código de provincia.</param>
  ''' <remarks>ADO</remarks>
  Public Function buscaNombreProv(ByVal elProyecto As clsProyectoHidro, ByVal sProv As String) _
  As String

    Dim cSql As String = ""
    Dim selInventario() As DataRow
    Dim tabla As DataTable
    Dim miLongitud As Integer
    Dim campoProv As String = ""
    Dim proV As String = ""

    miLongitud = sProv.Length

    ' With the cached table, no Val check is made, so a zero or empty code still pads and
    ' searches. "" becomes "00".
    If Not tablaPro Is Nothing AndAlso tablaPro.Rows.Count > 0 Then
      'Si está cargada la tabla de provincias, es más rápido buscar en ella que hacer un consulta SQL...
      miLongitud = sProv.Length
      sProv = ("00" & sProv).Substring(miLongitud)
      selInventario = tablaPro.Select("PR = '" & sProv & "'")
      If selInventario.Count > 0 Then proV = selInventario(0).Item("PROVINCIA").ToString
    Else
      If Val(sProv) > 0 Then
        'Relleno número de provincias, si es necesario...
        sProv = ("00" & sProv).Substring(miLongitud)
        Const sCampos As String = "[PR],[PROVINCIA]"
        cSql = "SELECT " & sCampos & " FROM [ESP_PROV] WHERE [PR] = '" & comillasSQL(sProv) & "' ORDER BY [PR];"
        campoProv = "PROVINCIA"

        tabla = SacaTabla(elProyecto.ConexionBDInventario.Conexion, cSql)

        If Not tabla Is Nothing AndAlso tabla.Rows.Count > 0 Then
          proV = tabla.Rows(0).Item(campoProv)
        End If

        ' The project's inventory connection is closed after each lookup that queries the
        ' database.
        elProyecto.ConexionBDInventario.closeConex()

      End If 'sProv>0
    End If 'tablaPro

    Return proV

  End Function

  ''' <summary>Busca el nombre del municipio para una entrada si código de provincia y código de municipio.
  ''' </summary>
  ''' <param name="elProyecto">Objeto con los datps del proyecto.</param>
  ''' <param name="sProv">Código de  provincia.</param>
  ''' <param name="sMuni">Código de  municipio.</param>
  ''' <remarks>ADO</remarks>
  Public Function buscaNombreMuni(ByVal elProyecto As clsProyectoHidro, ByVal sProv As String, ByVal sMuni As String) _
  As String

    Dim cSql As String = ""
    Dim selInventario() As DataRow
    Dim tabla As DataTable
    Dim miLongitudProv As Integer
    Dim miLongitudMuni As Integer
    Dim campoMuni As String = ""
    Dim miMuni As String = ""

    miLongitudProv = sProv.Length
    miLongitudMuni = sMuni.Length

    ' The cache path is taken when tablaPro is loaded but reads tablaMun. cargaTablasDBInventario
    ' fills both together.
    If Not tablaPro Is Nothing AndAlso tablaPro.Rows.Count > 0 Then
      'Si está cargada la tabla de provincias, es más rápido buscar en ella que hacer un consulta SQL...
      miLongitudMuni = sMuni.Length
      sMuni = ("000" & sMuni).Substring(miLongitudMuni)
      ' Here only the municipality is padded. sProv must already be the two-character code stored
      ' in PR to match.
      selInventario = tablaMun.Select("PR = '" & sProv & "' AND MU = '" & sMuni & "'")
      If selInventario.Count > 0 Then miMuni = selInventario(0).Item("MUNICIPIO").ToString
    Else

      If Val(sProv) > 0 And Val(sMuni) > 0 Then
        'Relleno número de provincias, si es necesario...
        sProv = ("00" & sProv).Substring(miLongitudProv)
        sMuni = ("000" & sMuni).Substring(miLongitudMuni)

        Const sCampos As String = "[MU],[MUNICIPIO]"
        cSql = "SELECT " & sCampos & " FROM [ESP_MUNI] WHERE [PR] = '" & comillasSQL(sProv) & "' AND [MU] = '" & comillasSQL(sMuni) & "' ORDER BY [MU];"
        campoMuni = "MUNICIPIO"

        tabla = SacaTabla(elProyecto.ConexionBDInventario.Conexion, cSql)

        If Not tabla Is Nothing AndAlso tabla.Rows.Count > 0 Then
          miMuni = tabla.Rows(0).Item(campoMuni)
        End If

        elProyecto.ConexionBDInventario.closeConex()

      End If 'sProv>0 And sMuni>0
    End If 'tablaPro

    Return miMuni

  End Function

  ''' <summary>Busca un punto en la Tabla de Puntos a través de las clave primaria.
  ''' </summary>
  ''' <param name="elProyecto">Objeto con los datos del proyecto.</param>
  ''' <param name="laFila">Fila de la rejilla correpondiente al punto a buscar.</param>
  ''' <returns>Objeto PuntoDalronia si se ha encontrado correctamente
  ''' (si más de uno _que no debe ocurrir en inventarios_ se devuelve el primero), y Nothing si no.</returns>
  ''' <remarks>ADO</remarks>
  Public Function buscaToma(ByRef elProyecto As clsProyectoHidro, ByVal laFila As DataGridViewRow) As clsPuntoDalronia

    Dim sHoja As String = ""
    Dim sOcta As String = ""
    Dim sToma As String = ""
    Dim sNombre As String

    sNombre = ""

    sHoja = laFila.Cells("C_HOJA").Value
    sOcta = laFila.Cells("C_OCT").Value
    sToma = laFila.Cells("C_TOMA").Value
    Try
      sNombre = laFila.Cells("NOMBRE").Value
    Catch ex As Exception
      sNombre = ""
    End Try

    ' NOMBRE is read inside Try so that a grid without that column still works. The search then
    ' runs on the three codes alone.
    Return buscaToma(elProyecto, sHoja, sOcta, sToma, sNombre)

  End Function
  ''' <summary>Busca un punto en la Tabla de Puntos a través de las clave primaria.
  ''' </summary>
  ''' <param name="elProyecto">Objeto con los datos del proyecto.</param>
  ''' <param name="elPunto">Punto a buscar.</param>
  ''' <returns>Objeto PuntoDalronia si se ha encontrado correctamente
  ''' (si más de uno _que no debe ocurrir en inventarios_ se devuelve el primero), y Nothing si no.</returns>
  ''' <remarks>ADO</remarks>
  Public Function buscaToma(ByRef elProyecto As clsProyectoHidro, ByVal elPunto As clsPuntoDalronia) As clsPuntoDalronia

    Return buscaToma(elProyecto, elPunto.Hoja, elPunto.Octante, elPunto.Punto, elPunto.Nombre)

  End Function
  ''' <summary>Busca un punto en la Tabla de Puntos a través de las clave primaria.
  ''' </summary>
  ''' <param name="elProyecto">Objeto con los datos del proyecto.</param>
  ''' <param name="sHoja">Número de hoja a buscar.</param>
  ''' <param name="sOcta">Número de octante a busacar.</param>
  ''' <param name="sToma">Código de toma a buscar.</param>
  ''' <returns>Objeto PuntoDalronia si se ha encontrado correctamente
  ''' (si más de uno _que no debe ocurrir en inventarios_ se devuelve el primero), y Nothing si no.</returns>
  ''' <remarks>ADO</remarks>
  Public Function buscaToma(ByRef elProyecto As clsProyectoHidro, ByVal sHoja As String, ByVal sOcta As String, ByVal sToma As String, ByVal sNombre As String) _
  As clsPuntoDalronia

    Dim cSql As String
    Dim elPunto As clsPuntoDalronia = Nothing

    Dim elPrimero As DataRow
    Dim resultado As DataTable

    cSql = ""

    'Construyo la Sentencia SQL para buscar el punto con la CLAVE PRIMARIA
    cSql = "SELECT * FROM [PUNTO_AGUA]" _
          & " WHERE [C_HOJA] = '" & comillasSQL(sHoja) & "' " _
                      & " AND [C_OCT]  = '" & comillasSQL(sOcta) & "' " _
                      & " AND [C_TOMA] = '" & comillasSQL(sToma) & "'"

    ' With an empty name, only the three code fields are compared, so the first of several points
    ' sharing them is used.
    If sNombre <> "" Then
      cSql &= "  AND [NOMBRE] = '" & comillasSQL(sNombre) & "' ;"
    Else
      cSql &= " ;"
    End If

    resultado = SacaTabla(elProyecto.ConexionBDInventario.Conexion, cSql)

    'Si sólo Existe UNA la cargo como punto, si no, siendo la clave primaria, los campos de la tabla de inventariosla revisión de existencia del punto ha fallado,
    'por lo que se debe devolver como SIN punto.
    If Not resultado Is Nothing AndAlso resultado.Rows.Count > 0 Then

      elPunto = New clsPuntoDalronia()
      elPrimero = resultado.Rows(0)

      ' The returned object is the one created above, filled by sacaDatosPunto through its ByRef
      ' argument.
      sacaDatosPunto(elProyecto, sHoja, sOcta, sToma, sNombre, elPunto)

    End If 'tabla Nothing o sin filas.

    elProyecto.ConexionBDInventario.closeConex()

    Return elPunto

  End Function

  ''' <summary>Carga las tablas auxilares de valores consultados varias veces, carga las tablas de datos auxiliares.
  ''' </summary>
  ''' <param name="elProyecto">Proyecto con el nombre de la BD.</param>
  ''' <remarks></remarks>
  Public Sub cargaTablasDBInventario(ByVal elProyecto As clsProyectoHidro)

    cargaTablasDBInventario(elProyecto.ConexionBDInventario)
    elProyecto.ConexionBDInventario.closeConex()

  End Sub

  ''' <summary>Carga las tablas auxilares de valores consultados varias veces, carga las tablas de datos auxiliares.
  ''' </summary>
  ''' <param name="esaConexion">Conexión donde se toman los datos de las tablas.</param>
  ''' <remarks></remarks>
  Public Sub cargaTablasDBInventario(ByVal esaConexion As clsConexBD)

    Dim cSql As String

    'PROVINCIAS
    cSql = "SELECT [PR],[PROVINCIA] FROM "
    cSql = cSql & "[ESP_PROV] ORDER BY [PR];"
    ' If a query returns Nothing, that table stays Nothing. The lookups and combos then fall back
    ' or show only their "none" entry.
    tablaPro = SacaTabla(esaConexion.Conexion, cSql)

    'MUNICIPIOS
    cSql = "SELECT [PR],[MU],[MUNICIPIO] FROM "
    cSql = cSql & "[ESP_MUNI] ORDER BY [PR],[MU];"
    tablaMun = SacaTabla(esaConexion.Conexion, cSql)

    'CUENCAS
    cSql = "SELECT [CH],[CUENCA] FROM "
    cSql = cSql & "[ESP_CUEN] ORDER BY [CH];"
    tablaCue = SacaTabla(esaConexion.Conexion, cSql)

    'SUBCUENCAS
    cSql = "SELECT [C_CH],[C_CUEN],[NOMBRE] FROM "
    cSql = cSql & "[ALI_CUEN] ORDER BY [C_CH],[C_CUEN];"
    tablaSub = SacaTabla(esaConexion.Conexion, cSql)

    'ACUÍFERAS
    cSql = "SELECT [C_ACU],[NOMBRE] FROM "
    cSql = cSql & "[ALI_ACUI] ORDER BY [C_ACU];"
    tablaAcu = SacaTabla(esaConexion.Conexion, cSql)

  End Sub

  ''' <summary>Comprueba si existe un punto con una cadena de caracteres para los valores de la clave primaria.
  ''' </summary>
  ''' <param name="esaConexion">conexión con al base de datos donde se busca.</param>
  ''' <param name="esePunto">Datos del punto a buscar.</param>
  ''' <returns>Verdadero si existe al menos una fila cuyos valores primarios coinciden con ellos.
  ''' Falso si no existe ninguna.</returns>
  Friend Function compruebaExistePunto(ByVal esaConexion As clsConexBD, ByVal esePunto As clsPuntoDalronia) As Boolean

    Return compruebaExistePunto(esaConexion, esePunto.Hoja, esePunto.Octante, esePunto.Punto, esePunto.Nombre)

  End Function
  ''' <summary>Comprueba si existe un punto con una cadena de caracteres para los valores de la clave primaria.
  ''' </summary>
  ''' <param name="esaConexion">conexión con al base de datos donde se busca.</param>
  ''' <param name="sHoja">Cadena con el número de hoja buscado.</param>
  ''' <param name="sOcta">Cadena con el número de octante buscado.</param>
  ''' <param name="sToma">Cadena con el código del punto buscado.</param>
  ''' <param name="sNombre">Cadena con el nombre del punto buscado ( opcional, si no, se pasa blanco ("") ).</param>
  ''' <returns>Verdadero si existe al menos una fila cuyos valores primarios coinciden con ellos.
  ''' Falso si no existe ninguna.</returns>
  Friend Function compruebaExistePunto(ByVal esaConexion As clsConexBD, ByVal sHoja As String, ByVal sOcta As String, ByVal sToma As String, ByVal sNombre As String) As Boolean

    Dim cSql As String
    Dim resultado As DataTable

    'Construyo la Sentencia SQL para buscar el punto con la CLAVE PRIMARIA
    cSql = "SELECT * FROM [PUNTO_AGUA]" _
          & " WHERE [C_HOJA] = '" & comillasSQL(sHoja) & "' " _
                      & " AND [C_OCT]  = '" & comillasSQL(sOcta) & "' " _
                      & " AND [C_TOMA] = '" & comillasSQL(sToma) & "'"

    If sNombre <> "" Then
      cSql &= "  AND [NOMBRE] = '" & comillasSQL(sNombre) & "' ;"
    Else
      cSql &= " ;"
    End If

    resultado = SacaTabla(esaConexion.Conexion, cSql)

    If resultado Is Nothing OrElse resultado.Rows.Count <= 0 Then Return False

    Return True

  End Function

  ''' <summary>Deshace los datos que se han cargado con el método "cargaTablasDBInventario()".
  ''' </summary>
  ''' <remarks></remarks>
  Friend Sub descargaTablasDB()

    ' After this, province and municipality name lookups go back to SQL queries, and the combos
    ' list only their "none" entry.
    tablaPro = Nothing
    tablaMun = Nothing
    tablaCue = Nothing
    tablaSub = Nothing
    tablaAcu = Nothing
    tablaTip = Nothing
    tablaMPf = Nothing

  End Sub
  ''' <summary>Comprueba si se puede escribir en la base de datos de inventario del proyecto.
  ''' </summary>
  ''' <param name="elProyecto">Proyecto con la base de datos que se comprueba.</param>
  ''' <returns>Falso si estado de solo lectura o fallo.</returns>
  Friend Function compruebaEscrituraBD_Inventario(ByVal elProyecto As clsProyectoHidro) As Boolean

    ' The result is taken before the connection is closed.
    compruebaEscrituraBD_Inventario = compruebaEscrituraBD_Inventario(elProyecto.ConexionBDInventario, elProyecto.NumeroVersionBDInventario)
    elProyecto.ConexionBDInventario.closeConex()

  End Function

  ''' <summary>Comprueba si se puede escribir en la base de datos de inventario.
  ''' </summary>
  ''' <param name="miConexion">Conexión a la base que se comprueba.</param>
  ''' <returns>Falso si estado de solo lectura o fallo.</returns>
  Friend Function compruebaEscrituraBD_Inventario(ByVal miConexion As clsConexBD, ByVal numVersion As Integer) As Boolean

    Dim cSql As String, cSqlD As String
    Dim sTabla As String = ""
    cSql = ""
    cSqlD = ""

    ' The write test inserts a marker row with ID 0 and then deletes it by the same ID and name.
    ' Below N_VERSION no statements are built and empty strings are passed on.
    If numVersion >= N_VERSION Then

      sTabla = "PUNTO_AGUA"
      cSql = "INSERT INTO [" & sTabla & "] (ID, NOMBRE, C_HOJA, C_OCT, C_TOMA) VALUES (0,'__BORRAR__','0000','0','0000');"
      cSqlD = "DELETE FROM [" & sTabla & "] WHERE [ID] = 0 AND [NOMBRE] = '__BORRAR__';"

    End If

    Return compruebaEscrituraBD(miConexion, cSql, cSqlD)

  End Function

  ''' <summary>Carga una lista  de objetos fun con la colección simbolos para Tramas de Acondicionamiento.
  ''' </summary>
  ''' <param name="elProyecto">Objeto proyecto con el nombre de la BD asociada.</param>
  ''' <returns>Lista de objetos clsSimbolo leídoas de la base de datos.</returns>
  Public Function listaTramasAcondicionamiento(ByVal elProyecto As clsProyectoHidro) As List(Of clsSimbolo)

    Dim cSql As String
    Dim unSimbolo As clsSimbolo
    Dim miListaTramasAcondicionamiento As List(Of clsSimbolo) = New List(Of clsSimbolo)

    Dim tabla As DataTable
    Dim miConexion As clsConexBD = elProyecto.ConexionBDInventario
    cSql = "SELECT IDE, TRAMA, DESCRIPCION FROM [TAC_RELL] ORDER BY ID;"
    tabla = SacaTabla(miConexion.Conexion, cSql)

    If Not tabla Is Nothing AndAlso tabla.Rows.Count > 0 Then

      Dim nIDE As Integer
      Dim sDescripcion As String
      Dim sTrama As String
      Dim fila As DataRow

      For Each fila In tabla.Rows

        nIDE = fila.Item("IDE") 'IDE
        sTrama = chequeaValorNulo(tabla, fila, "TRAMA")
        sDescripcion = chequeaValorNulo(tabla, fila, "DESCRIPCION")

        unSimbolo = New clsSimbolo(nIDE)
        With unSimbolo
          .Trama = sTrama
          .sDescri = sDescripcion
        End With
        miListaTramasAcondicionamiento.Add(unSimbolo)
        unSimbolo = Nothing

      Next

    End If

    elProyecto.ConexionBDInventario.closeConex()

    Return miListaTramasAcondicionamiento

  End Function
  ''' <summary>Carga una lista  de objetos fun con la colección simbolos para Tramas de Litologías.
  ''' </summary>
  ''' <param name="elProyecto">Objeto proyecto con el nombre de la BD asociada.</param>
  ''' <returns>Lista de objetos clsSimbolo leídoas de la base de datos.</returns>
  Public Function listaTramasLitologia(ByVal elProyecto As clsProyectoHidro) As List(Of clsSimbolo)

    Dim cSql As String
    Dim unSimbolo As clsSimbolo
    Dim miListaTramasLitologia As List(Of clsSimbolo) = New List(Of clsSimbolo)

    Dim tabla As DataTable
    Dim miConexion As clsConexBD = elProyecto.ConexionBDInventario
    cSql = "SELECT IDE, TRAMA, DESCRIPCION FROM [TAC_LITO] ORDER BY DESCRIPCION;"
    tabla = SacaTabla(miConexion.Conexion, cSql)

    If Not tabla Is Nothing AndAlso tabla.Rows.Count > 0 Then

      Dim nIDE As Integer
      Dim sDescripcion As String
      Dim sTrama As String
      Dim fila As DataRow

      For Each fila In tabla.Rows

        nIDE = fila.Item("IDE") 'IDE
        sTrama = chequeaValorNulo(tabla, fila, "TRAMA")
        sDescripcion = chequeaValorNulo(tabla, fila, "DESCRIPCION")

        unSimbolo = New clsSimbolo(nIDE)
        With unSimbolo
          .Trama = sTrama
          .sDescri = sDescripcion
        End With
        miListaTramasLitologia.Add(unSimbolo)
        unSimbolo = Nothing

      Next

    End If

    elProyecto.ConexionBDInventario.closeConex()

    Return miListaTramasLitologia

  End Function

  ''' <summary>Carga una lista  de objetos fun con la colección simbolos para el tipo de columnas.
  ''' </summary>
  ''' <param name="elProyecto">Objeto proyecto con el nombre de la BD asociada.</param>
  ''' <returns>Lista de objetos clsSimbolo leídoas de la base de datos.</returns>
  ''' <remarks>Para "Filtros" suma una constante de valor lineal de versión. Gestión correcta, no "ñapa".
  '''          El tipo 0 queda libre para ser asiganda a tubo sencillo.</remarks>
  Public Function listaTubosFiltros(ByVal elProyecto As clsProyectoHidro) As List(Of clsSimbolo)

    Dim cSql As String
    Dim unSimbolo As clsSimbolo
    Dim miListaTubosFiltros As List(Of clsSimbolo) = New List(Of clsSimbolo)

    Dim tabla As DataTable
    Dim miConexion As clsConexBD = elProyecto.ConexionBDInventario
    cSql = "SELECT IDE,DESCRIPCION FROM [TAC_TUBO] ORDER BY IDE;"
    tabla = SacaTabla(miConexion.Conexion, cSql)

    If Not tabla Is Nothing AndAlso tabla.Rows.Count > 0 Then

      Dim nIDE As Integer
      Dim sTrama As String
      Dim sDescripcion As String
      Dim fila As DataRow

      For Each fila In tabla.Rows

        nIDE = fila.Item("IDE") 'IDE
        sTrama = ""
        sDescripcion = chequeaValorNulo(tabla, fila, "DESCRIPCION")

        unSimbolo = New clsSimbolo(nIDE)
        With unSimbolo
          .Trama = sTrama
          .sDescri = sDescripcion
        End With
        miListaTubosFiltros.Add(unSimbolo)
        unSimbolo = Nothing

      Next

    End If

    cSql = "SELECT IDE, TRAMA, DESCRIPCION FROM [TAC_FILT] ORDER BY IDE;"
    tabla = SacaTabla(miConexion.Conexion, cSql)

    If Not tabla Is Nothing AndAlso tabla.Rows.Count > 0 Then

      Dim nIDE As Integer
      Dim sTrama As String
      Dim sDescripcion As String
      Dim fila As DataRow

      For Each fila In tabla.Rows

        nIDE = fila.Item("IDE") 'IDE
        ' Filter IDs are moved into their own range so they can share one list with tube IDs.
        ' Filter 3 becomes 103. A filter IDE of N_VERSION or more becomes 0.
        If nIDE < N_VERSION Then nIDE += N_VERSION Else nIDE = 0
        sTrama = chequeaValorNulo(tabla, fila, "TRAMA")
        sDescripcion = chequeaValorNulo(tabla, fila, "DESCRIPCION")

        unSimbolo = New clsSimbolo(nIDE)
        With unSimbolo
          .Trama = sTrama
          .sDescri = sDescripcion
        End With
        miListaTubosFiltros.Add(unSimbolo)
        unSimbolo = Nothing

      Next

    End If

    ' The tubes and the shifted filters are merged by IDE. The tubes come first as long as their
    ' IDs stay below N_VERSION.
    miListaTubosFiltros.Sort(Function(x, y) x.nIDE.CompareTo(y.nIDE))

    elProyecto.ConexionBDInventario.closeConex()

    Return miListaTubosFiltros

  End Function

  ''' <summary>Carga una lista  de objetos fun con la colección simbolos para el tipo de Naturaleza de revestimiento por columna.
  ''' </summary>
  ''' <param name="elProyecto">Objeto proyecto con el nombre de la BD asociada.</param>
  ''' <returns>Lista de objetos clsSimbolo leídoas de la base de datos.</returns>
  Public Function listaTubosNaturaleza(ByVal elProyecto As clsProyectoHidro) As List(Of clsSimbolo)

    Dim cSql As String
    Dim unSimbolo As clsSimbolo
    Dim miListaTubosNaturaleza As List(Of clsSimbolo) = New List(Of clsSimbolo)
    Dim sDefecto As Boolean

    Dim tabla As DataTable
    Dim miConexion As clsConexBD = elProyecto.ConexionBDInventario
    cSql = "SELECT IDE, DESCRIPCION, PORDEFECTO FROM [TAC_NATU] ORDER BY IDE;"
    tabla = SacaTabla(miConexion.Conexion, cSql)

    If Not tabla Is Nothing AndAlso tabla.Rows.Count > 0 Then

      Dim nIDE As Integer
      Dim sDescripcion As String
      Dim fila As DataRow

      For Each fila In tabla.Rows

        nIDE = fila.Item("IDE") 'IDE
        sDescripcion = chequeaValorNulo(tabla, fila, "DESCRIPCION")
        ' PORDEFECTO marks the default type and is carried in the symbol's Visible flag.
        sDefecto = chequeaValorNulo(tabla, fila, "PORDEFECTO")

        unSimbolo = New clsSimbolo(nIDE)
        With unSimbolo
          .sDescri = sDescripcion
          .Visible = sDefecto
        End With
        miListaTubosNaturaleza.Add(unSimbolo)
        unSimbolo = Nothing

      Next

    End If

    elProyecto.ConexionBDInventario.closeConex()

    Return miListaTubosNaturaleza

  End Function

  ''' <summary>Lee del campo de versión con un formato fecha-hora.
  ''' </summary>
  ''' <param name="cnn">Conexión activa OLEDB.</param>
  ''' <returns>Entero formato fecha-hora.</returns>
  Friend Function numVersion(ByVal cnn As OleDbConnection) As Integer

    Dim sSQL As String
    Dim tabla As DataTable
    Dim nVer As Integer = 0

    sSQL = "SELECT VERSION FROM CONFIG;"

    tabla = SacaTabla(cnn, sSQL)
    If Not tabla Is Nothing AndAlso tabla.Rows.Count > 0 Then
      ' The first column of the first CONFIG row is converted by funMisce.numVersion. An empty
      ' CONFIG gives 0.
      nVer = funGene.funMisce.numVersion(CStr(tabla.Rows(0).Item(0)))
    End If

    Return nVer

  End Function

  ''' <summary>Caraga los datos de un punto en la fila de una tabla.
  ''' </summary>
  ''' <param name="esePunto">Punto Agua con los datos a pasar.</param>
  ''' <param name="laFila">Fila a rellenar según la ultima versión de inventario.</param>
  ''' <returns>Valor lógico con el éxito o fracaso de la carga.</returns>
  Friend Function punto2Fila(ByVal esaConexion As clsConexBD, ByVal esePunto As clsPuntoDalronia, ByRef laFila As DataRow) As Boolean

    Try

      laFila.Item("C_HOJA") = esePunto.Hoja
      laFila.Item("C_OCT") = esePunto.Octante
      laFila.Item("C_TOMA") = esePunto.Punto
      laFila.Item("NOMBRE") = esePunto.Nombre

      laFila.Item("X_UTM") = esePunto.X_UTM
      laFila.Item("Y_UTM") = esePunto.Y_UTM
      laFila.Item("HUSO") = esePunto.Huso
      laFila.Item("COTA") = esePunto.Cota

      laFila.Item("C_PROV") = esePunto.Provincia
      ' The row must have columns named by APLI_HIDRO_PROVINCIA and APLI_HIDRO_MUNICIPIO, as the
      ' rows from sacaTablaInventario do. A missing column makes this return False.
      laFila.Item(funDeclara.APLI_HIDRO_PROVINCIA) = buscaNombreProv(esaConexion, esePunto.Provincia)

      laFila.Item("C_TM") = esePunto.Municipio
      laFila.Item(funDeclara.APLI_HIDRO_MUNICIPIO) = buscaNombreMuni(esaConexion, esePunto.Provincia, esePunto.Municipio)

      punto2Fila = True

    Catch ex As Exception

      punto2Fila = False

    End Try

  End Function

  ''' <summary>Retorna si es válida la base de datos en relación al inventario.
  ''' </summary>
  ''' <param name="elArchivoBD">Archivo de datos.</param>
  ''' <returns>Verdadero si es válido y se puede escribir en ella, o falso si no es reconocido como un archivo DALRONIA o es sólo de Lectura.</returns>
  Public Function validaBDInventario(ByVal elArchivoBD As clsArchivo) As Boolean

    Dim esValido As Boolean = False

    Try

      Dim miConexion As New clsConexBD(elArchivoBD, "admin", "")

      If Not miConexion.Conexion Is Nothing Then
        'Compruebo la Versión y que no sea un DALRONIA_GRA_G.
        Dim nVer As Integer = numVersion(miConexion.Conexion)
        ' Only an exact match with N_VERSION counts as valid. A read-only file just shows a
        ' notice, and the returned value depends on the version alone.
        esValido = (nVer = N_VERSION)

        'Compruebo si es de sólo Lectura...
        If Not compruebaEscrituraBD_Inventario(miConexion, nVer) Then
          MessageBox.Show(APLI_GENE_AVISO95.ToUpperFirst & ".", APLI_GENE_AVISO_SOLO_LECTURA.ToUpperFirst, MessageBoxButtons.OK, MessageBoxIcon.Information)
        End If
        miConexion.closeConex()
      End If
    Catch ex As Exception

    End Try

    Return esValido

  End Function

  ''' <summary>Caraga la información de los puntos del inventario en una tabla de datos.
  ''' </summary>
  ''' <param name="elProyecto">Proyecto con la base de datos de inventario.</param>
  ''' <returns>Tabla con los puntos del inventario.</returns>
  Friend Function sacaTablaInventario(ByVal elProyecto As clsProyectoHidro) As DataTable

    Dim cSql As String = ""
    Dim cTablaOri As String = "", cOrden As String = ""
    Dim tabla As DataTable = Nothing

    'Sentencia SQL
    ' a) Origen
    cTablaOri = "PUNTO_AGUA"
    cOrden = "[C_HOJA],[C_OCT],[C_TOMA],[NOMBRE]"
    ' The province is reached through the municipality row. A point whose C_PROV and C_TM pair has
    ' no ESP_MUNI match still appears, but with both names null.
    cSql = "SELECT C_HOJA,C_OCT,C_TOMA,NOMBRE,X_UTM,Y_UTM,HUSO,COTA," &
                   cTablaOri & ".C_PROV,ESP_PROV.PROVINCIA AS " & funDeclara.APLI_HIDRO_PROVINCIA & "," &
                   cTablaOri & ".C_TM,ESP_MUNI.MUNICIPIO   AS " & funDeclara.APLI_HIDRO_MUNICIPIO _
         & " FROM ([" & cTablaOri & "] LEFT JOIN ESP_MUNI ON (" & cTablaOri & ".C_TM = ESP_MUNI.MU) AND (" & cTablaOri & ".C_PROV = ESP_MUNI.PR)) LEFT JOIN ESP_PROV ON ESP_MUNI.PR = ESP_PROV.PR ORDER BY " & cOrden & ";"
    'NOTA: Se liga el puntoAgua con las provincias indirectamente porque el municipio ya lleva incorporada la provincia...

    tabla = SacaTabla(elProyecto.ConexionBDInventario.Conexion, cSql)

    elProyecto.ConexionBDInventario.closeConex()

    Return tabla

  End Function

  ''' <summary>Alta del punto en la base de datos del proyecto.
  ''' </summary>
  Public Function altaPunto(ByRef elProyecto As clsProyectoHidro, ByRef elPuntoAgua As clsPuntoDalronia) As Boolean

    Call elProyecto.comprobacionesAntesDeGrabarPunto(elPuntoAgua)
    altaPunto = altaPunto(elProyecto.ConexionBDInventario, elPuntoAgua)
    elProyecto.ConexionBDInventario.closeConex()

  End Function

  ''' <summary>Alta del punto en la base de datos.
  ''' </summary>
  ''' <param name="esaConexion">Nombre de la base de datos.</param>
  ''' <param name="esePunto">Punto que se va a insertar.</param>
  ''' <returns>Verdadero si ha podido realizar el alta completa del punto.</returns>
  Public Function altaPunto(ByVal esaConexion As clsConexBD, ByRef esePunto As clsPuntoDalronia) As Boolean

    Dim cSql As String = ""
    Dim tuCuenta As OleDbCommand
    Dim bd As OleDbConnection = esaConexion.Conexion
    Dim sCampo As String

    'Inicialización antes de realizar acciones.
    altaPunto = False

    'CONEXIÓN
    Try

      'Apertura de la conexión con la Base de Datos
      If bd.State <> ConnectionState.Open Then bd.Open()

      'Antes de insertar el nuevo punto obtengo el máximo número de identificador de la tabla.
      'y lo aumento en uno...
      esePunto.IDE = maxID(esaConexion, "PUNTO_AGUA") + 1
      Dim idp As Integer = esePunto.IDE

      Dim sCampos As String = ""
      Dim sDatos As String = ""

      ' Builds "ID,C_HOJA,...,FECHA" and an equal run of "?," from aCampos, then trims the
      ' trailing comma from each. With 36 fields this gives 36 placeholders.
      For Each sCampo In aCampos
        sCampos = sCampos & sCampo & ","
        sDatos = sDatos & "?,"
      Next

      sCampos = sCampos.Substring(0, sCampos.Length - 1)
      sDatos = sDatos.Substring(0, sDatos.Length - 1)

      cSql = "INSERT INTO [PUNTO_AGUA] (" & sCampos & ") VALUES " _
           & "(" & sDatos & ");"

      'Preparo la sentencia SQL
      tuCuenta = bd.CreateCommand
      tuCuenta.CommandText = cSql

      ' OleDb parameters bind by position, not by name, so these Add calls must follow the exact
      ' order of aCampos. That array builds the column list and the "?" placeholders above.
      ' Inserting or moving a field in one place without the other shifts every later value into
      ' the wrong column.
      tuCuenta.Parameters.Add(New OleDbParameter("ID", esePunto.IDE))
      tuCuenta.Parameters.Add(New OleDbParameter("C_HOJA", esePunto.Hoja))
      tuCuenta.Parameters.Add(New OleDbParameter("C_OCT", esePunto.Octante))
      tuCuenta.Parameters.Add(New OleDbParameter("C_TOMA", esePunto.Punto))
      tuCuenta.Parameters.Add(New OleDbParameter("NOMBRE", esePunto.Nombre))
      tuCuenta.Parameters.Add(New OleDbParameter("X_UTM", esePunto.X_UTM))
      tuCuenta.Parameters.Add(New OleDbParameter("Y_UTM", esePunto.Y_UTM))
      tuCuenta.Parameters.Add(New OleDbParameter("HUSO", esePunto.Huso))
      tuCuenta.Parameters.Add(New OleDbParameter("COTA", esePunto.Cota))
      tuCuenta.Parameters.Add(New OleDbParameter("TIPO_CAPTA", CInt(esePunto.Tipo)))
      tuCuenta.Parameters.Add(New OleDbParameter("C_PROV", esePunto.Provincia))
      tuCuenta.Parameters.Add(New OleDbParameter("C_TM", esePunto.Municipio))
      tuCuenta.Parameters.Add(New OleDbParameter("C_CH", esePunto.Cuenca))
      tuCuenta.Parameters.Add(New OleDbParameter("C_CUEN", esePunto.Subcuenca))
      tuCuenta.Parameters.Add(New OleDbParameter("C_ACU", esePunto.Acuifero))
      tuCuenta.Parameters.Add(New OleDbParameter("TOPONIMIA", esePunto.Localidad))
      tuCuenta.Parameters.Add(New OleDbParameter("PARAJE", esePunto.Paraje))
      tuCuenta.Parameters.Add(New OleDbParameter("MPERFO", CInt(esePunto.MetodoPerforacion)))
      tuCuenta.Parameters.Add(New OleDbParameter("PROF", esePunto.Profundidad.ToString))
      tuCuenta.Parameters.Add(New OleDbParameter("DIAM", esePunto.Diametro))
      tuCuenta.Parameters.Add(New OleDbParameter("NIVEL", esePunto.Nivel))
      tuCuenta.Parameters.Add(New OleDbParameter("INSTALADO", esePunto.EstaInstalado))
      tuCuenta.Parameters.Add(New OleDbParameter("PROF_ASP", esePunto.ProfundidadBomba))
      tuCuenta.Parameters.Add(New OleDbParameter("HP", esePunto.PotenciaBomba))
      tuCuenta.Parameters.Add(New OleDbParameter("CAUDAL", esePunto.CaudalBomba))
      tuCuenta.Parameters.Add(New OleDbParameter("MARCA", esePunto.MarcaBomba))
      tuCuenta.Parameters.Add(New OleDbParameter("PROPIETARIO", esePunto.Propietario))
      tuCuenta.Parameters.Add(New OleDbParameter("CONTRATA", esePunto.Contratista))
      tuCuenta.Parameters.Add(New OleDbParameter("U_UR", esePunto.UsoUrbano))
      tuCuenta.Parameters.Add(New OleDbParameter("U_DOMES", esePunto.UsoDomestico))
      tuCuenta.Parameters.Add(New OleDbParameter("U_AGRI", esePunto.UsoAgricola))
      tuCuenta.Parameters.Add(New OleDbParameter("U_INDUS", esePunto.UsoIndustrial))
      tuCuenta.Parameters.Add(New OleDbParameter("U_AMB", esePunto.UsoAmbiental))
      tuCuenta.Parameters.Add(New OleDbParameter("OBSERVACIO", esePunto.Observaciones))
      tuCuenta.Parameters.Add(New OleDbParameter("AUTOR", esePunto.Autor))
      tuCuenta.Parameters.Add(New OleDbParameter("FECHA", Format(esePunto.FechaDatos, "yyyyMMdd")))

      tuCuenta.ExecuteNonQuery()

      tuCuenta = Nothing

      If esePunto.Fotos.Count > 0 Then
        ' The highest photo ID is read once and then increased by hand for each photo. With a
        ' current maximum of 40 and three photos, the new rows get IDs 41, 42 and 43.
        Dim miIDE As Integer = maxID(esaConexion, "TS_IMAGENES")
        cSql = "INSERT INTO [TS_IMAGENES] (ID,IDP,ORDEN,ARCHIVO,TITULO,FECHA,OBSERVA) VALUES (?,?,?,?,?,?,?);"
        'El número máximo de identificadores se ha calculado una vez, iré aumentado manualmente...
        For Each ima As funGene.funDeclara.vFoto In esePunto.Fotos
          miIDE = miIDE + 1
          tuCuenta = bd.CreateCommand
          tuCuenta.CommandText = cSql

          tuCuenta.Parameters.Add(New OleDbParameter("ID", miIDE))
          tuCuenta.Parameters.Add(New OleDbParameter("IDP", idp))
          tuCuenta.Parameters.Add(New OleDbParameter("ORDEN", ima.nOrden))
          tuCuenta.Parameters.Add(New OleDbParameter("ARCHIVO", ima.oArchiOri.NombreArchivoExtension))
          tuCuenta.Parameters.Add(New OleDbParameter("TITULO", ima.sTitulo))
          tuCuenta.Parameters.Add(New OleDbParameter("FECHA", Format(ima.laFecha, "yyyyMMdd")))
          tuCuenta.Parameters.Add(New OleDbParameter("OBSERVA", ima.sObserva))

          tuCuenta.ExecuteNonQuery()
          tuCuenta = Nothing
        Next

      End If

      ' Set only after the point and every photo row have been inserted. Any exception on the way
      ' is swallowed and leaves the result False.
      altaPunto = True

    Catch ex As Exception

    Finally

      ' Runs whether the insert succeeded or failed, so the connection is never left open by this
      ' method.
      If Not bd Is Nothing AndAlso bd.State = ConnectionState.Open Then bd.Close()

    End Try

  End Function

  ''' <summary>Busca el identificador de un punto por los valores de la clave primaria y lo borra junto con sus fotos.
  ''' </summary>
  ''' <param name="sHoja">Cadena con el número de hoja buscado.</param>
  ''' <param name="sOcta">Cadena con el número de octante buscado.</param>
  ''' <param name="sToma">Cadena con el código del punto buscado.</param>
  ''' <param name="sNombre">Cadena con el nombre del punto buscado ( opcional, si no, se pasa blanco ("") ).</param>
  ''' <returns>Verdadero si se ha borrado el punto.</returns>
  Friend Function borraPunto(ByVal elProyecto As clsProyectoHidro, ByVal sHoja As String, ByVal sOcta As String, ByVal sToma As String, ByVal sNombre As String) As Boolean

    borraPunto = False

    Dim bd As OleDbConnection
    Dim cSql As String
    Dim tabla As DataTable
    Dim fila As DataRow
    Dim nIDP As Integer

    cSql = "SELECT [ID] FROM [PUNTO_AGUA] WHERE " _
    & "[C_HOJA] = '" & comillasSQL(sHoja) & "' " _
      & " AND " & "[C_OCT]  = '" & comillasSQL(sOcta) & "' " _
      & " AND " & "[C_TOMA] = '" & comillasSQL(sToma) & "'"

    If sNombre <> "" Then
      cSql &= "  AND [NOMBRE] = '" & comillasSQL(sNombre) & "' ;"
    Else
      cSql &= " ;"
    End If

    bd = elProyecto.ConexionBDInventario.Conexion

    tabla = SacaTabla(bd, cSql)

    If Not tabla Is Nothing AndAlso tabla.Rows.Count > 0 Then
      fila = tabla.Rows(0)
      nIDP = fila.Item("ID")
      ' Only the first matching row is used. Its ID selects the photos to delete.
      borraPunto = borraPunto(elProyecto, nIDP, sHoja, sOcta, sToma, sNombre)
    End If

    elProyecto.ConexionBDInventario.closeConex()

  End Function

  ''' <summary>Borra punto de la base de datos Access.
  ''' </summary>
  ''' <param name="elProyecto">Proyecto con la base de datos.</param>
  ''' <param name="nIDP">Identificadore.</param>
  ''' <param name="sHoja"></param>
  ''' <param name="sOcta"></param>
  ''' <param name="sToma"></param>
  ''' <param name="sNombre"></param>
  ''' <returns></returns>
  ''' <remarks></remarks>
  Friend Function borraPunto(ByVal elProyecto As clsProyectoHidro, ByVal nIDP As Integer, ByVal sHoja As String, ByVal sOcta As String, ByVal sToma As String, ByVal sNombre As String) As Boolean

    Dim cSql As String, cSqlB As String
    Dim sTabla As String = ""
    cSql = ""
    cSqlB = ""
    borraPunto = False

    sTabla = "PUNTO_AGUA"
    cSqlB = "DELETE FROM [" & sTabla & "] WHERE " _
      & "[C_HOJA] = '" & comillasSQL(sHoja) & "' " _
      & " AND " & "[C_OCT]  = '" & comillasSQL(sOcta) & "' " _
      & " AND " & "[C_TOMA] = '" & comillasSQL(sToma) & "'"

    If sNombre <> "" Then
      cSqlB &= "  AND [NOMBRE] = '" & comillasSQL(sNombre) & "' ;"
    Else
      cSqlB &= " ;"
    End If

    'Borro el punto en si
    borraPunto = ejecutaComando(elProyecto.ConexionBDInventario, cSqlB)

    'Ademas si ha ido bien... Borro sus FOTOS.
    If borraPunto Then
      'Se borran todas las fotos de TS_IMAGENES de este punto.
      cSqlB = "DELETE FROM TS_IMAGENES WHERE [IDP] = " & nIDP.ToString & ";"
      borraPunto = ejecutaComando(elProyecto.ConexionBDInventario, cSqlB)
    End If

    'Cerrando datos
    elProyecto.ConexionBDInventario.closeConex()

  End Function

  ''' <summary>Comprueba si existe un punto en la base de datos de inventario del proyecto.
  ''' </summary>
  ''' <param name="elProyecto">Proyecto con la base de datos.</param>
  ''' <param name="sHoja">Cadena con el número de hoja buscado.</param>
  ''' <param name="sOctante">Cadena con el número de octante buscado.</param>
  ''' <param name="sToma">Cadena con el código del punto buscado.</param>
  ''' <param name="sNombre">Cadena con el nombre del punto buscado ( opcional, si no, se pasa blanco ("") ).</param>
  ''' <returns>Verdadero si existe el punto.</returns>
  Public Function existePunto(ByVal elProyecto As clsProyectoHidro, ByVal sHoja As String, ByVal sOctante As String, ByVal sToma As String, ByVal sNombre As String) As Boolean

    existePunto = existePunto(elProyecto.ConexionBDInventario, sHoja, sOctante, sToma, sNombre)
    elProyecto.ConexionBDInventario.closeConex()

  End Function

  ''' <summary>Comprueba si existe un punto en la base de datos de inventario.
  ''' </summary>
  ''' <param name="esaConexion">Conexión con la base de datos donde se busca.</param>
  ''' <param name="sHoja">Cadena con el número de hoja buscado.</param>
  ''' <param name="sOctante">Cadena con el número de octante buscado.</param>
  ''' <param name="sToma">Cadena con el código del punto buscado.</param>
  ''' <param name="sNombre">Cadena con el nombre del punto buscado ( opcional, si no, se pasa blanco ("") ).</param>
  ''' <returns>Verdadero si existe el punto.</returns>
  Public Function existePunto(ByVal esaConexion As clsConexBD, ByVal sHoja As String, ByVal sOctante As String, ByVal sToma As String, ByVal sNombre As String) As Boolean

    existePunto = existePunto(esaConexion.Conexion, sHoja, sOctante, sToma, sNombre)

  End Function

  ''' <summary>Comprueba si existe un punto en la base de datos de inventario.
  ''' </summary>
  ''' <param name="cnnInventario">Conexión OLEDB con la base de datos donde se busca.</param>
  ''' <param name="sHoja">Cadena con el número de hoja buscado.</param>
  ''' <param name="sOctante">Cadena con el número de octante buscado.</param>
  ''' <param name="sToma">Cadena con el código del punto buscado.</param>
  ''' <param name="sNombre">Cadena con el nombre del punto buscado ( opcional, si no, se pasa blanco ("") ).</param>
  ''' <returns>Verdadero si existe al menos una fila, falso si no existe ninguna o hay algún error.</returns>
  Public Function existePunto(ByVal cnnInventario As OleDbConnection, ByVal sHoja As String, ByVal sOctante As String, ByVal sToma As String, ByVal sNombre As String) As Boolean

    Dim cSql As String
    Dim resultado As DataTable

    existePunto = False

    Try

      cSql = "SELECT * FROM [PUNTO_AGUA]" _
            & " WHERE [C_HOJA] = '" & comillasSQL(sHoja) & "' " _
                        & " AND [C_OCT]  = '" & comillasSQL(sOctante) & "' " _
                        & " AND [C_TOMA] = '" & comillasSQL(sToma) & "'"

      If sNombre <> "" Then
        cSql &= "  AND [NOMBRE] = '" & comillasSQL(sNombre) & "' ;"
      Else
        cSql &= " ;"
      End If

      resultado = SacaTabla(cnnInventario, cSql)

      ' A Nothing result, as from a failed query, counts as not found. Any exception also leaves
      ' False.
      existePunto = Not (resultado Is Nothing OrElse resultado.Rows.Count <= 0)

    Catch ex As Exception

    End Try

  End Function

  ''' <summary>Modifica el punto si ya existe en la base de datos.
  ''' </summary>
  ''' <param name="elProyecto">Nombre del proyecto que se va a usar.</param>
  ''' <param name="elPuntoAgua">Punto que se va a dar de modificar en la base de datos.</param>
  ''' <returns>Verdadero si ha podido realizar el alta completa del punto.</returns>
  Public Function modificaPunto(ByRef elProyecto As clsProyectoHidro, ByRef elPuntoAgua As clsPuntoDalronia) As Boolean

    Call elProyecto.comprobacionesAntesDeGrabarPunto(elPuntoAgua)
    modificaPunto = modificaPunto(elProyecto.ConexionBDInventario, elPuntoAgua)
    elProyecto.ConexionBDInventario.closeConex()

  End Function

  ''' <summary>Modifica el punto si ya existe en la base de datos.
  ''' </summary>
  ''' <param name="esePunto">Punto que se va a modificar datos en la base de datos.</param>
  ''' <returns>Verdadero si ha podido realizar el alta completa del punto.</returns>
  Private Function modificaPunto(ByVal esaConexion As clsConexBD, ByVal esePunto As clsPuntoDalronia) As Boolean

    Dim cSql As String = ""
    Dim tuCuenta As OleDbCommand
    Dim bd As OleDbConnection
    Dim idp As Integer = esePunto.IDE

    'Inicialización antes de realizar acciones.
    modificaPunto = False

    Dim sTabla As String = ""

    cSql = ""
    sTabla = "PUNTO_AGUA"
    ' The row is matched by Hoja, Octante, Punto and Nombre as they stand in esePunto. These four
    ' values must still equal the stored ones for the UPDATE to reach the row.
    cSql = "UPDATE [" & sTabla & "] SET " & _
                  "[ID]     =  " & esePunto.IDE.ToString &
                  ",[C_HOJA] = '" & comillasSQL(esePunto.Hoja) &
                  "',[C_OCT]  = '" & comillasSQL(esePunto.Octante) &
                  "',[C_TOMA] = '" & comillasSQL(esePunto.Punto) &
                  "',[NOMBRE] = '" & comillasSQL(esePunto.Nombre) &
                  "',[TIPO_CAPTA] = " & CType(esePunto.Tipo, Integer).ToString &
                  ",[X_UTM]  =  " & esePunto.X_UTM.ToString &
                  ",[Y_UTM]  =  " & esePunto.Y_UTM.ToString &
                  ",[HUSO]   =  " & esePunto.Huso.ToString &
                  ",[COTA]   =  " & esePunto.Cota.ToString &
                  ",[C_PROV] = '" & comillasSQL(esePunto.Provincia) &
                  "',[C_TM]   = '" & comillasSQL(esePunto.Municipio) &
                  "',[C_CH]   = '" & comillasSQL(esePunto.Cuenca) &
                  "',[C_CUEN] = '" & comillasSQL(esePunto.Subcuenca) &
                  "',[C_ACU]  = '" & comillasSQL(esePunto.Acuifero) &
                  "',[TOPONIMIA] = '" & comillasSQL(esePunto.Localidad) &
                  "',[PARAJE] = '" & comillasSQL(esePunto.Paraje) &
                  "',[MPERFO] = " & CType(esePunto.MetodoPerforacion, Integer).ToString &
                  ",[PROF] = '" & esePunto.Profundidad.ToString &
                  "',[DIAM] = '" & comillasSQL(esePunto.Diametro) &
                  "',[NIVEL] = '" & comillasSQL(esePunto.Nivel) &
                  "',[INSTALADO]   = " & esePunto.EstaInstalado.ToString &
                  ",[PROF_ASP] = '" & comillasSQL(esePunto.ProfundidadBomba) &
                  "',[HP] = '" & comillasSQL(esePunto.PotenciaBomba) &
                  "',[CAUDAL] = '" & comillasSQL(esePunto.CaudalBomba) &
                  "',[MARCA] = '" & comillasSQL(esePunto.MarcaBomba) &
                  "',[PROPIETARIO] = '" & comillasSQL(esePunto.Propietario) &
                  "',[CONTRATA] = '" & comillasSQL(esePunto.Contratista) &
                  "',[U_UR]   = " & esePunto.UsoUrbano.ToString &
                  ",[U_DOMES]   = " & esePunto.UsoDomestico.ToString &
                  ",[U_AGRI]   = " & esePunto.UsoAgricola.ToString &
                  ",[U_INDUS]   = " & esePunto.UsoIndustrial.ToString &
                  ",[U_AMB]   = " & esePunto.UsoAmbiental.ToString &
                  ",[OBSERVACIO] = '" & comillasSQL(esePunto.Observaciones) &
                  "',[AUTOR] = '" & comillasSQL(esePunto.Autor) &
                  "',[FECHA] = '" & Format(esePunto.FechaDatos, "yyyyMMdd") &
          "' WHERE [C_HOJA] = '" & comillasSQL(esePunto.Hoja) _
          & "' AND [C_OCT]  = '" & comillasSQL(esePunto.Octante) _
          & "' AND [C_TOMA] = '" & comillasSQL(esePunto.Punto) _
          & "' AND [NOMBRE] = '" & comillasSQL(esePunto.Nombre) & "' ;"

    'CONEXIÓN
    If cSql <> "" Then
      ' If the update fails, the method returns before the photos are touched.
      If Not ejecutaComando(esaConexion, cSql) Then Return False
    Else
      'No modificó nada, el punto no existía y es intrascenden
      Return False
    End If

    modificaPunto = True

    '''''''''''''''''''''
    'Servicio de elimación de todos las fotos relacionadas con el punto de clave primaria en TS_IMAGENES
    '''''''''''''''''''''

    'Se borran primero todas las fotos de TS_IMAGENES de este punto.
    cSql = "DELETE FROM TS_IMAGENES WHERE [IDP] = " & idp.ToString & ";"
    ' Photos are replaced, not merged. All rows with this point's IDP are deleted, then every
    ' photo in esePunto.Fotos is inserted again. The result of the delete is not checked.
    Call ejecutaComando(esaConexion, cSql)

    '''''''''''''''''''''
    'Servicio de alta en TS_IMAGENES
    '''''''''''''''''''''

    If esePunto.Fotos.Count > 0 Then
      ' The same ID scheme as in altaPunto applies: one maxID read, then one more per photo.
      Dim miIDE As Integer = maxID(esaConexion, "TS_IMAGENES")
      bd = esaConexion.Conexion
      Try
        'Apertura de la conexión con la Base de Datos
        If bd.State <> ConnectionState.Open Then bd.Open()

        ' Lowered during the photo inserts so that an exception inside the loop reports failure.
        ' It is raised again only after the last photo is written.
        modificaPunto = False

        cSql = "INSERT INTO [TS_IMAGENES] (ID,IDP,ORDEN,ARCHIVO,TITULO,FECHA,OBSERVA) VALUES (?,?,?,?,?,?,?);"

        For Each ima As funGene.funDeclara.vFoto In esePunto.Fotos
          miIDE = miIDE + 1

          tuCuenta = bd.CreateCommand
          tuCuenta.CommandText = cSql

          tuCuenta.Parameters.Add(New OleDbParameter("ID", miIDE))
          tuCuenta.Parameters.Add(New OleDbParameter("IDP", idp))
          tuCuenta.Parameters.Add(New OleDbParameter("ORDEN", ima.nOrden))
          tuCuenta.Parameters.Add(New OleDbParameter("ARCHIVO", ima.oArchiOri.NombreArchivoExtension))
          tuCuenta.Parameters.Add(New OleDbParameter("TITULO", ima.sTitulo))
          tuCuenta.Parameters.Add(New OleDbParameter("FECHA", Format(ima.laFecha, "yyyyMMdd")))
          tuCuenta.Parameters.Add(New OleDbParameter("OBSERVA", ima.sObserva))

          tuCuenta.ExecuteNonQuery()
          tuCuenta = Nothing
        Next

        modificaPunto = True

      Catch ex As Exception

      Finally

        If Not bd Is Nothing AndAlso bd.State = ConnectionState.Open Then bd.Close()

      End Try
    End If

  End Function

  Private Function maxID(ByVal esaConexion As clsConexBD, ByVal sNombreTabla As String) As Integer

    Dim resultado As DataTable
    Dim elPrimero As DataRow
    Dim miID As Integer = 0
    Dim cSql As String = ""

    'CONEXIÓN
    cSql = "SELECT ID FROM [" & sNombreTabla & "] WHERE ID = (SELECT MAX(ID) FROM [" & sNombreTabla & "]);"
    resultado = SacaTabla(esaConexion.Conexion, cSql)

    ' An empty table leaves miID at 0, so callers start numbering at 1.
    If Not resultado Is Nothing AndAlso resultado.Rows.Count > 0 Then
      elPrimero = resultado.Rows(0)
      miID = chequeaValorNulo(resultado, elPrimero, "ID")
    End If

    Return miID

  End Function

  ''' <summary>Duplica las comillas simples de un valor de texto para incluirlo en una sentencia SQL.
  ''' </summary>
  ''' <param name="sValor">Valor de texto.</param>
  ''' <returns>Valor con las comillas simples duplicadas.</returns>
  Private Function comillasSQL(ByVal sValor As String) As String

    ' "a'b" becomes "a''b", so the value cannot close the quoted literal it is placed in.
    Return Replace(sValor, "'", "''")

  End Function

  ''' <summary>Saca los datos de un punto desde la base de datos de inventario,
  ''' por la clave primaria (C_HOJA,C_OCT,C_TOMA,NOMBRE).
  ''' </summary>
  ''' <param name="elProyecto">Proyetco con los datos.</param>
  ''' <param name="sHoja">Hoja a buscar.</param>
  ''' <param name="sOctante">Octante a buscar.</param>
  ''' <param name="sToma">Código de punto buscado.</param>
  ''' <param name="sNombre">Nombre del punto buscado.</param>
  Public Function sacaDatosPunto(ByVal elProyecto As clsProyectoHidro, _
                                                    ByVal sHoja As String, ByVal sOctante As String, _
                                                    ByVal sToma As String, ByVal sNombre As String, _
                                                    ByRef elPuntoAgua As clsPuntoDalronia) As clsPuntoDalronia

    ' The photo directory is passed so the point's photos can be found. The connection is closed
    ' after loading.
    sacaDatosPunto = sacaDatosPunto(elProyecto.ConexionBDInventario.Conexion, elProyecto.DirectorioFotosInventario, _
                                                              sHoja, sOctante, sToma, sNombre, elPuntoAgua)
    elProyecto.ConexionBDInventario.closeConex()

  End Function

  ''' <summary>Fills elPuntoAgua from its PUNTO_AGUA row (sheet, octant, intake and, when given, name)
  ''' and its photos from TS_IMAGENES; each photo's file is looked for in sDirFotos.
  ''' </summary>
  ''' <returns>The same point, or Nothing when no row matches.</returns>
  Public Function sacaDatosPunto(ByVal cnn As OleDbConnection, ByVal sDirFotos As String, _
                                 ByVal sHoja As String, ByVal sOctante As String, _
                                 ByVal sToma As String, ByVal sNombre As String, _
                                 ByRef elPuntoAgua As clsPuntoDalronia) As clsPuntoDalronia
    Dim tabla As New DataTable
    Dim cSql As String = "SELECT * FROM [PUNTO_AGUA] WHERE [C_HOJA] = ? AND [C_OCT] = ? AND [C_TOMA] = ?"
    If sNombre <> "" Then cSql &= " AND [NOMBRE] = ?"
    If cnn.State <> ConnectionState.Open Then cnn.Open()
    Using cmd As New OleDbCommand(cSql, cnn)
      cmd.Parameters.AddWithValue("C_HOJA", sHoja)
      cmd.Parameters.AddWithValue("C_OCT", sOctante)
      cmd.Parameters.AddWithValue("C_TOMA", sToma)
      If sNombre <> "" Then cmd.Parameters.AddWithValue("NOMBRE", sNombre)
      Using da As New OleDbDataAdapter(cmd)
        da.Fill(tabla)
      End Using
    End Using
    If tabla.Rows.Count = 0 Then Return Nothing

    If elPuntoAgua Is Nothing Then elPuntoAgua = New clsPuntoDalronia()
    Dim f As DataRow = tabla.Rows(0)
    Dim leeTexto = Function(sCampo As String) CStr(If(tabla.Columns.Contains(sCampo) AndAlso Not IsDBNull(f(sCampo)), f(sCampo), ""))
    Dim leeNum = Function(sCampo As String) If(IsNumeric(leeTexto(sCampo)), CDbl(leeTexto(sCampo)), 0.0)
    Dim leeSiNo = Function(sCampo As String) leeTexto(sCampo) <> "" AndAlso CBool(f(sCampo))
    With elPuntoAgua
      .IDE = CInt(leeNum("ID"))
      .Hoja = sHoja
      .Octante = sOctante
      .Punto = sToma
      .Nombre = leeTexto("NOMBRE")
      .X_UTM = leeNum("X_UTM")
      .Y_UTM = leeNum("Y_UTM")
      .Huso = CInt(leeNum("HUSO"))
      .Cota = leeNum("COTA")
      .Tipo = CType(CInt(leeNum("TIPO_CAPTA")), tipo_captacion)
      .Provincia = leeTexto("C_PROV")
      .Municipio = leeTexto("C_TM")
      .Cuenca = leeTexto("C_CH")
      .Subcuenca = leeTexto("C_CUEN")
      .Acuifero = leeTexto("C_ACU")
      .Localidad = leeTexto("TOPONIMIA")
      .Paraje = leeTexto("PARAJE")
      .MetodoPerforacion = CType(CInt(leeNum("MPERFO")), metodo_perforacion)
      .Profundidad = CSng(leeNum("PROF"))
      .Diametro = leeTexto("DIAM")
      .Nivel = leeTexto("NIVEL")
      .EstaInstalado = leeSiNo("INSTALADO")
      .ProfundidadBomba = leeTexto("PROF_ASP")
      .PotenciaBomba = leeTexto("HP")
      .CaudalBomba = leeTexto("CAUDAL")
      .MarcaBomba = leeTexto("MARCA")
      .Propietario = leeTexto("PROPIETARIO")
      .Contratista = leeTexto("CONTRATA")
      .UsoUrbano = leeSiNo("U_UR")
      .UsoDomestico = leeSiNo("U_DOMES")
      .UsoAgricola = leeSiNo("U_AGRI")
      .UsoIndustrial = leeSiNo("U_INDUS")
      .UsoAmbiental = leeSiNo("U_AMB")
      .Observaciones = leeTexto("OBSERVACIO")
      .Autor = leeTexto("AUTOR")
      Dim dFecha As Date
      If Date.TryParseExact(leeTexto("FECHA"), "yyyyMMdd", Globalization.CultureInfo.InvariantCulture, Globalization.DateTimeStyles.None, dFecha) Then .FechaDatos = dFecha
    End With

    ' Photos of the point, in their stored order.
    Dim tFotos As New DataTable
    Using cmd As New OleDbCommand("SELECT * FROM [TS_IMAGENES] WHERE [IDP] = ? ORDER BY [ORDEN]", cnn)
      cmd.Parameters.AddWithValue("IDP", elPuntoAgua.IDE)
      Using da As New OleDbDataAdapter(cmd)
        da.Fill(tFotos)
      End Using
    End Using
    elPuntoAgua.Fotos.Clear()
    For Each r As DataRow In tFotos.Rows
      Dim laFoto As New vFoto(CInt(r("ID")))
      laFoto.nOrden = If(IsDBNull(r("ORDEN")), 0, CInt(r("ORDEN")))
      laFoto.sArchi = If(IsDBNull(r("ARCHIVO")), "", CStr(r("ARCHIVO")))
      laFoto.sTitulo = If(IsDBNull(r("TITULO")), "", CStr(r("TITULO")))
      laFoto.sObserva = If(IsDBNull(r("OBSERVA")), "", CStr(r("OBSERVA")))
      Dim dFoto As Date
      If Not IsDBNull(r("FECHA")) AndAlso Date.TryParseExact(CStr(r("FECHA")), "yyyyMMdd", Globalization.CultureInfo.InvariantCulture, Globalization.DateTimeStyles.None, dFoto) Then laFoto.laFecha = dFoto
      laFoto.oArchiOri = New clsArchivo(sDirFotos & laFoto.sArchi)
      elPuntoAgua.Fotos.Add(laFoto)
    Next

    Return elPuntoAgua
  End Function

  ''' <summary>Carga la lista de provincias en un ComboBox con los datos de ESP_PROV.
  ''' </summary>
  ''' <param name="elCombo">Comboox sobre el que se va a cargar la lista de provincias.</param>
  Public Sub cargaComboProvincias(ByRef elCombo As ComboBox)

    Dim filas() As DataRow
    Dim fila As DataRow
    With elCombo.Items()
      ' Entry 0 stands for no province. Items are appended, and the combo is not cleared here.
      .Add(New vTipoDuplo(0, "<Ninguna>"))
      If Not tablaPro Is Nothing AndAlso tablaPro.Rows.Count > 0 Then
        filas = tablaPro.Select("", "PROVINCIA")
        For Each fila In filas
          ' Sorted by name. The numeric value drops the padding, so "07" is stored as 7.
          .Add(New vTipoDuplo(fila.Item("PR").ToString.ToNumber, fila.Item("PROVINCIA").ToString))
        Next
      End If

    End With

  End Sub
  ''' <summary>Carga la lista de municipios de una provincia en un ComboBox con los datos de ESP_MUNI.
  ''' </summary>
  ''' <param name="elCombo">Comboox sobre el que se va a cargar la lista de municipios.</param>
  Public Sub cargaComboMunicipios(ByRef elCombo As ComboBox, ByVal acc As vTipoDuplo)

    Dim filas() As DataRow
    Dim fila As DataRow
    Dim miProv As String

    With elCombo.Items()
      .Add(New vTipoDuplo(0, "<Ninguno>"))
      If Not tablaMun Is Nothing AndAlso acc.nIDE >= 0 Then
        miProv = acc.nIDE
        ' The numeric province is turned back into the two-character PR text. 7 becomes "07".
        miProv = ("00" & miProv).Substring(miProv.Length)
        filas = tablaMun.Select("PR = '" & miProv & "'")
        If filas.Count > 0 Then
          For Each fila In filas
            .Add(New vTipoDuplo(fila.Item("MU").ToString.ToNumber, fila.Item("MUNICIPIO").ToString))
          Next
        End If

      End If

    End With

  End Sub

  ''' <summary>Carga la lista de cuencas en un ComboBox con los datos de ESP_CUEN.
  ''' </summary>
  ''' <param name="elCombo">Comboox sobre el que se va a cargar la lista de cuencas.</param>
  Friend Sub cargaComboCuencas(ByRef elCombo As ComboBox)

    With elCombo.Items()
      .Add(New vTipoDuplo(0, "<Ninguna>"))
      If Not tablaCue Is Nothing AndAlso tablaCue.Rows.Count > 0 Then
        For Each fila As DataRow In tablaCue.Rows
          ' The shown text is the code followed by the name, so the list reads in code order as
          ' loaded.
          .Add(New vTipoDuplo(fila.Item("CH").ToString.ToNumber, fila.Item("CH").ToString & " " & fila.Item("CUENCA").ToString))
        Next
      End If

    End With

  End Sub

  ''' <summary>Carga la lista de subcuencas de una cuenca en un ComboBox con los datos de ALI_CUEN.
  ''' </summary>
  ''' <param name="elCombo">Comboox sobre el que se va a cargar la lista de subcuencas.</param>
  Friend Sub cargaComboSubcuencas(ByRef elCombo As ComboBox, ByVal acc As vTipoDuplo)

    Dim filas() As DataRow
    Dim fila As DataRow

    Dim miProv As String

    With elCombo.Items()
      .Add(New vTipoDuplo(0, "<Ninguna>"))
      If Not tablaSub Is Nothing AndAlso acc.nIDE >= 0 Then
        miProv = acc.nIDE
        ' The basin number is padded to two characters to match C_CH text.
        miProv = ("00" & miProv).Substring(miProv.Length)
        filas = tablaSub.Select("C_CH = '" & miProv & "'")
        If filas.Count > 0 Then
          For Each fila In filas
            .Add(New vTipoDuplo(fila.Item("C_CUEN").ToString.ToNumber, fila.Item("C_CUEN").ToString & " " & fila.Item("NOMBRE").ToString))
          Next
        End If

      End If

    End With

  End Sub

  ''' <summary>Carga la lista de unidades acuíferas en un ComboBox con los datos de ALI_ACUI.
  ''' </summary>
  ''' <param name="elCombo">Comboox sobre el que se va a cargar la lista de unidades acuíferas.</param>
  Friend Sub cargaComboAcuiferos(ByRef elCombo As ComboBox)

    With elCombo.Items()
      .Add(New vTipoDuplo(0, "<Ninguno>"))
      If Not tablaAcu Is Nothing AndAlso tablaAcu.Rows.Count > 0 Then
        For Each fila As DataRow In tablaAcu.Rows
          .Add(New vTipoDuplo(fila.Item("C_ACU").ToString.ToNumber, fila.Item("C_ACU").ToString & " " & fila.Item("NOMBRE").ToString))
        Next
      End If

    End With

  End Sub

#Region "GestorTramas"

  ''' <summary>Gestiona las tramas ASOCIADAS cada punto-tipo con un conjunto de tramas.
  ''' </summary>
  ''' <param name="FormuPropietario">Formulario al que se pasan las tramas que debe usar.</param>
  ''' <param name="nQueTramas">Valor indicativo a qútipo de punto hemos elegido:: 1-->Tramas Acondi.; 2-->Tramas Litología; 3-->Filtros,; 4-->Revestimientos.</param>
  ''' <returns></returns>
  Public Function gestionDeTramas(ByVal FormuPropietario As Form, ByVal nQueTramas As Integer) As Boolean

    gestionDeTramas = False

    Select Case nQueTramas

      Case 1 'Tramas Acondicionamiento

      Case 2 'Tramas Litología

      Case 3 'Filtros

    End Select

    Dim miGT As braraZo.frmGestionTramas = New braraZo.frmGestionTramas()

    ' The same dialog opens whatever nQueTramas holds. True only when it closes with OK.
    If miGT.ShowDialog(FormuPropietario) = Windows.Forms.DialogResult.OK Then gestionDeTramas = True

  End Function

#End Region

End Module
