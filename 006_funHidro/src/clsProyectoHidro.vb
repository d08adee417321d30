Imports funGene
Imports funGene.funDeclara
Imports funGene.funGene
Imports funGene.funADO
Imports funGene.funMisce

#Region "Clases"
''' <summary>
''' This is a groundwater project holding an ordered list of points with unique names and IDE
''' numbers 1 to n. It also holds the TablasAux.mdb inventory database connection and the photo
''' folder.
''' </summary>
<Serializable()> Public MustInherit Class clsProyectoHidro
    Inherits funGene.clsProyecto

#Region "DECLARACIONES"
    'archivo y conexión del inventario de puntos
    Private oArchiBDInventarioPuntos As funGene.clsArchivo
    Private laConexionBDInventario As funGene.clsConexBD

    'inventario de puntos
    Private _misPuntos As List(Of clsPuntoDalronia)
    Public sClave As String
    Public sLocalizacion As String
    Public sResumen As String
    Public sContrata As String
    Public sDirector As String
    Public sEmpresa As String
    Private _DirectorioFotosInventario As String = ""
    Private _NumeroVersionBDInventario As Integer = 0
    Private _SePuedeEscribirBDInventario As Boolean = False


#End Region

    Public Property ArchiBDInventario() As funGene.clsArchivo
        Get
            Return oArchiBDInventarioPuntos
        End Get
        Set(ByVal value As funGene.clsArchivo)
            oArchiBDInventarioPuntos = value
            ' Assigning the file always replaces the connection with a new one to that file, so
            ' restoring the old file also restores a connection to it.
            ConexionBDInventario = New funGene.clsConexBD(oArchiBDInventarioPuntos, "admin", "")
        End Set
    End Property

    Public Property ConexionBDInventario() As funGene.clsConexBD
        Get
            ' Reading this property opens the connection every time. Code that uses the field
            ' laConexionBDInventario directly does not open it.
            Call laConexionBDInventario.openConex()
            Return laConexionBDInventario
        End Get
        Set(ByVal value As funGene.clsConexBD)
            laConexionBDInventario = value
        End Set
    End Property

    Public Property DirectorioFotosInventario() As String
        Get
            Return _DirectorioFotosInventario
        End Get
        Set(ByVal value As String)
            _DirectorioFotosInventario = value
        End Set
    End Property

    Public Property NumeroVersionBDInventario() As Integer
        Get
            Return _NumeroVersionBDInventario
        End Get
        Set(ByVal value As Integer)
            _NumeroVersionBDInventario = value
        End Set
    End Property

    Public Property SePuedeEscribirBDInventario() As Boolean
        Get
            Return _SePuedeEscribirBDInventario
        End Get
        Set(ByVal value As Boolean)
            _SePuedeEscribirBDInventario = value
        End Set
    End Property


    'new: constructor
    Public Sub New()

        MyBase.New()

        Call iniciaClase()

    End Sub
#Region "CLONAR"
    Public Overloads Sub copiaClase(ByVal oClaseOri As clsProyectoHidro, ByVal bClonaDatos As Boolean)

        MyBase.copiaClase(DirectCast(oClaseOri, clsProyecto), bClonaDatos)

        'me clonan clases alojadas en una lista de clases
        _misPuntos.Clear()

        Dim oPunto As clsPuntoDalronia
        ' Points are cloned one by one, so the copy shares no point objects with the source. The
        ' list is cleared first so repeated copies do not pile up points.
        For Each oPuntoO As clsPuntoDalronia In oClaseOri._misPuntos
            oPunto = oPuntoO.clonaClase()
            _misPuntos.Add(oPunto)
            oPunto = Nothing
        Next

        Me.sClave = oClaseOri.sClave
        Me.sLocalizacion = oClaseOri.sLocalizacion
        Me.sResumen = oClaseOri.sResumen
        Me.sContrata = oClaseOri.sContrata
        Me.sDirector = oClaseOri.sDirector
        Me.sEmpresa = oClaseOri.sEmpresa


        Me.oArchiBDInventarioPuntos = oClaseOri.oArchiBDInventarioPuntos.clonaClase()
        Me.laConexionBDInventario = oClaseOri.laConexionBDInventario.clonaClase()
        Me.SePuedeEscribirBDInventario = oClaseOri.SePuedeEscribirBDInventario
        Me.DirectorioFotosInventario = oClaseOri.DirectorioFotosInventario
        Me.NumeroVersionBDInventario = oClaseOri.NumeroVersionBDInventario

    End Sub
#End Region 'clonar

#Region "FUNCIONES"

    Protected Sub iniciaClase()

        'hereda de la clase padre y añade datos específicos de este tipo de proyecto

        MyBase.iniciaClase()

        Try
            Me.sClave = ""
            Me.sLocalizacion = ""
            Me.sResumen = ""
            Me.sContrata = ""
            Me.sDirector = ""
            Me.sEmpresa = ""

            Me.oArchiBDInventarioPuntos = New clsArchivo
            Me.laConexionBDInventario = New clsConexBD
            Me._misPuntos = New List(Of clsPuntoDalronia)


            Me.bCambiaProyecto = False

        Catch ex As Exception
        End Try

        ' This is repeated after the Try so the project ends up marked unchanged even if an
        ' assignment above throws.
        Me.bCambiaProyecto = False

    End Sub


#Region "FUNCIONES PUNTOS"
    Public Function addPunto(ByVal elPunto As clsPuntoDalronia) As Boolean
        'codigo
        Dim sNuevoNombre As String = Me.compruebaNombre(elPunto.Nombre)

        'perfectisimo
        If sNuevoNombre <> "" Then
            ' IDE is set to Count + 1 before the point is added. This stays unique only while the
            ' list is numbered 1 to n, which renumeraPuntos restores after every removal.
            elPunto.IDE = _misPuntos.Count + 1
            elPunto.Nombre = sNuevoNombre
            _misPuntos.Add(elPunto)
            Return True
        Else
            Return False
        End If
    End Function
    Public Overridable Function compruebaNombre(ByVal eseNombre As String) As String
        'proposito
        Dim nNumVeces As Integer
        Dim sNombreTotal As String = eseNombre

        ' The suffix is always added to the original name, not to the last attempt. For example,
        ' with P1 and P1_1 taken, the result is P1_2.
        While existeNombre(sNombreTotal)
            nNumVeces += 1
            sNombreTotal = eseNombre & "_" & nNumVeces.ToString()
        End While

        eseNombre = sNombreTotal

        'perfectisimo
        Return eseNombre
    End Function

    Public Function compruebaNombre(ByVal eseNombre As String, ByVal elPunto As clsPuntoDalronia) As String
        'proposito
        Dim nNumVeces As Integer
        Dim sNombreTotal As String = eseNombre

        While existeNombre(sNombreTotal, elPunto)
            nNumVeces += 1
            sNombreTotal = eseNombre & "_" & nNumVeces.ToString()
        End While

        eseNombre = sNombreTotal

        'perfectisimo
        Return eseNombre
    End Function
    Public Overridable Function existeNombre(ByVal eseNombre As String) As Boolean

        For Each oElem As clsPuntoDalronia In _misPuntos
            If oElem.Nombre = eseNombre Then
                'a salir porque ya lo hemos encontrado
                Return True
            End If
        Next

        Return False

    End Function
    Public Function existeNombre(ByVal elPunto As clsPuntoDalronia) As Boolean
        'codigo
        Dim sNombre As String = elPunto.Nombre
        Dim bHayNombre As Boolean


        For Each oElem As clsPuntoDalronia In _misPuntos
            ' The point itself is skipped by reference, so a point already in the list does not
            ' clash with its own name.
            If oElem IsNot elPunto Then
                If oElem.Nombre = sNombre Then
                    'a salir porque ya lo hemos encontrado
                    bHayNombre = True
                    Exit For
                End If
            End If
        Next
        'perfectisimo
        Return bHayNombre
    End Function
    Public Function existeNombre(ByVal eseNombre As String, ByVal elPunto As clsPuntoDalronia) As Boolean
        'codigo
        Dim bHayNombre As Boolean

        For Each oElem As clsPuntoDalronia In _misPuntos
            If oElem IsNot elPunto Then
                If oElem.Nombre = eseNombre Then
                    'a salir porque ya lo hemos encontrado
                    bHayNombre = True
                    Exit For
                End If
            End If
        Next

        'perfectisimo
        Return bHayNombre
    End Function
    Public Function existePunto(ByVal elPunto As clsPuntoDalronia) As Boolean
        'codigo
        Dim bHayPunto As Boolean

        For Each oElem As clsPuntoDalronia In _misPuntos
            If elPunto = oElem Then
                'a salir porque ya lo hemos encontrado
                bHayPunto = True
                Exit For
            End If
        Next

        'perfectisimo
        Return bHayPunto
    End Function
    Public Function removePunto(ByVal elPunto As clsPuntoDalronia) As Boolean
        'codigo
        _misPuntos.Remove(elPunto)
        'renumerar
        Return renumeraPuntos()
    End Function
    Public Function renumeraPuntos() As Boolean
        'codigo
        Dim nItem As Integer = 0
        For Each oElem As clsPuntoDalronia In _misPuntos
            nItem += 1
            oElem.IDE = nItem
        Next
        'perfectisimo
        Return True
    End Function
    ''' <summary>
    ''' No renumbering or name check is done here. The new point keeps whatever IDE and Nombre it
    ''' carries, and an index outside the list throws ArgumentOutOfRangeException from RemoveAt.
    ''' </summary>
    Public Function sustituyePunto(ByVal nIndex As Integer, ByVal elPunto As clsPuntoDalronia) As Boolean
        'codigo
        _misPuntos.RemoveAt(nIndex)
        _misPuntos.Insert(nIndex, elPunto)
        'perfectisimo
        Return True
    End Function
    Public Property LosPuntos() As List(Of clsPuntoDalronia)
        Get
            Return _misPuntos
        End Get
        Set(ByVal value As List(Of clsPuntoDalronia))
            _misPuntos = value
        End Set
    End Property

    Public ReadOnly Property HayPuntos() As Boolean
        Get
            Return _misPuntos.Count > 0
        End Get
    End Property


#End Region


    Public Function activaInventarioPuntos() As Boolean
        'codigo
        Return activaInventarioPuntos(ArchiBDInventario, directorioFotos())
    End Function
    Public Function activaInventarioPuntos(ByVal elArchiBDInventario As clsArchivo, ByVal sDirNuevoFotos As String) As Boolean

        'explicacion
        'por si al intentar leer el archivo da error, guardamos en variables temporales

        Dim oArchiTemp As clsArchivo = Me.ArchiBDInventario
        Dim nVersionTemp As Integer = Me.NumeroVersionBDInventario

        Dim bPuedeEscribirTemp As Boolean = Me.SePuedeEscribirBDInventario
        Dim sDirFotosTemp As String = Me.DirectorioFotosInventario

        'codigo
        Dim bOk As Boolean = False


        Try

            '1º) principal
            'conecta con la base de datos principal
            bOk = conexionBDInventarioPuntos(elArchiBDInventario, False)
            If bOk Then
                'cargo tablas si no existen
                'comienzo Mayo2012
                Dim bEscribir As Boolean

                Dim sDirFotosNue As String = sDirNuevoFotos

                bEscribir = funMisce.sePuedeEscribirEnDir(sDirFotosNue)

                ' The folder dialog appears only when no folder was passed. A folder that was
                ' given but cannot be written is kept and leads to the read-only branch below.
                If sDirFotosNue = "" Then


                    While bEscribir = False


                        sDirFotosNue = braraZo.funVarios.seleccionDirectorio(sDirFotosNue)
                        bEscribir = funMisce.sePuedeEscribirEnDir(sDirFotosNue)

                        If bEscribir = False Then
                            Dim dSiOno As DialogResult = MessageBox.Show(APLI_GENE_AVISO119 & vbNewLine & APLI_GENE_AVISO82, APLI_GENE_ITEM_CONFIRMAR, _
                            MessageBoxButtons.YesNo, MessageBoxIcon.Asterisk)
                            If dSiOno = Windows.Forms.DialogResult.No Then Exit While
                        End If

                    End While
                End If

                'intenta poner el nuevo directorio de fotos si es que se puede
                If sDirFotosNue <> "" And (Me.SePuedeEscribirBDInventario And bEscribir) Then
                    bOk = cambiaDirectorioFotos(sDirFotosNue)
                Else
                    Me.DirectorioFotosInventario = sDirFotosNue
                    Me.SePuedeEscribirBDInventario = False
                End If



                cargaTablasDBInventario(laConexionBDInventario)
                'fin Mayo2012
            End If

        Catch ex As Exception
            'yo creo que no da error
        End Try

        ' conexionBDInventarioPuntos has already stored the new file, version and write flag on
        ' success. If a later step such as cambiaDirectorioFotos returns False, the whole state
        ' goes back to the saved values, including a rebuilt connection to the old file.
        If bOk = False Then
            'devolvemos todo como estaba
            Me.ArchiBDInventario = oArchiTemp
            Me.NumeroVersionBDInventario = nVersionTemp
            Me.SePuedeEscribirBDInventario = bPuedeEscribirTemp
            Me.DirectorioFotosInventario = sDirFotosTemp
        End If

        'perfectisimo
        Return bOk
    End Function
    Public Function cambiaDirectorioFotos(ByVal sDirFotos As String) As Boolean

        'codigo
        Dim bOk As Boolean
        Dim sDirFotoAnt As String = Me.DirectorioFotosInventario

        'si sDirFotos es igual a lo que hay, no hay nada que cambiar
        bOk = sDirFotoAnt.Equals(sDirFotos)

        Try

            'sDirFotos: si no es el mismo y si no está vacio
            If sDirFotos <> sDirFotoAnt AndAlso sDirFotos <> "" Then
                'que exista y que se pueda escribir en la base de datos y en el directorio
                If buscaDir(sDirFotos, FileAttribute.Normal) <> "" AndAlso Me.SePuedeEscribirBDInventario AndAlso funMisce.sePuedeEscribirEnDir(sDirFotos) Then

                    'vale                       pon en la tabla...

                    Dim sComando As String
                    ' Single quotes are doubled so a path containing an apostrophe stays a valid
                    ' SQL literal, e.g. C:\Fotos d'agua\ is written as 'C:\Fotos d''agua\'. Only
                    ' the CONFIG row with ID = 1 is updated.
                    sComando = "UPDATE CONFIG SET IMAGENES = '" & sDirFotos.Replace("'", "''") & "' WHERE ID = 1;"
                    If ejecutaComando(Me.laConexionBDInventario, sComando) Then
                        'paso de éxito


                        'apunte del directorio
                        Me.DirectorioFotosInventario = sDirFotos

                        'copiar fotos     en tabla TS_IMAGENES         : traeme los nombres simples y copialos
                        sComando = "SELECT [ARCHIVO] FROM [TS_IMAGENES];"
                        Dim Datatab As DataTable
                        Datatab = SacaTabla(Me.laConexionBDInventario.Conexion, sComando)
                        If Not Datatab Is Nothing Then
                            'hay tabla
                            If Datatab.Rows.Count > 0 Then

                                Dim nomReducido As String
                                For Each registro As DataRow In Datatab.Rows
                                    'traeme nombre reducido
                                    nomReducido = CStr(registro.Item("ARCHIVO"))
                                    'no existe en nueva carpeta y SI existe en antigua carpeta: hay que copiar
                                    If buscaDir(sDirFotos & nomReducido, FileAttribute.Normal) = "" AndAlso buscaDir(sDirFotoAnt & nomReducido, FileAttribute.Normal) <> "" Then
                                        Try
                                            'copia...
                                            My.Computer.FileSystem.CopyFile(sDirFotoAnt & nomReducido, sDirFotos & nomReducido)
                                        Catch ex As Exception
                                        End Try
                                    End If
                                Next

                            End If
                        End If

                        ' This is True once CONFIG is updated, even if some copies failed. Copy
                        ' errors are ignored one file at a time.
                        bOk = True

                    End If
                End If
            End If

        Catch ex As Exception
        End Try


        'perfectisimo
        Return bOk
    End Function

    Public Sub comprobacionesAntesDeGrabarPunto(ByVal elPuntoAgua As clsPuntoDalronia)

        Dim sDirDeFotos As String = Me.directorioFotos()
        'comprobamos si existe el archivo     si es distinto de vacio                                    vale lo quiero copiar pero existe

        'esta parte del código lo que hace es que copia los 
        'archivos que le faltan al directorio de fotos que está en la base de datos
        'de los archivos que he traido con ellos

        If sDirDeFotos <> "" Then
            Dim ArchiFotoDest As String
            Dim ArchiFotoOri As String

            ' Each photo is copied from its original full path into the photo folder under its
            ' short name sArchi. It is copied only when the destination is missing and the origin
            ' exists. Copy errors are ignored, and an empty folder copies nothing.
            For Each unaFotoAgua As vFoto In elPuntoAgua.Fotos
                'protegemos para que haya nombre disponible
                ArchiFotoDest = sDirDeFotos & unaFotoAgua.sArchi
                ArchiFotoOri = unaFotoAgua.oArchiOri.NombreCompleto
                If buscaDir(ArchiFotoDest, FileAttribute.Normal) = "" AndAlso buscaDir(ArchiFotoOri, FileAttribute.Normal) <> "" Then
                    Try
                        My.Computer.FileSystem.CopyFile(ArchiFotoOri, ArchiFotoDest)
                    Catch ex As Exception
                    End Try
                End If
            Next
        End If

    End Sub

    Private Function conexionBDInventarioPuntos(ByVal elArchiBDInventario As clsArchivo, ByVal bEntrarSioSi As Boolean) As Boolean

        'que quede claro:
        '-lo que importa es el archivo que está en la conexión, no el archivo que se ha respondido
        '-lo que importa es el número de versión a partir del cual hay que actuar, no la que se encuentre
        '-cuidado que el archivo que se está respondiendo no es el de la conexión 

        'eso si al responder quiero guardar como quede la de acceso como quede, sea nueva o la misma de siempre

        'variables
        Dim retornoArchiBDInventario As clsArchivo = elArchiBDInventario
        Dim laConexion As OleDb.OleDbConnection = Nothing
        Dim bOk As Boolean = False
        Dim dSiOno As DialogResult

        'quiere decir que es una nueva versión a cargar , lo importante es el
        'nombre que es el elegido
        Dim sDireTemp As String = retornoArchiBDInventario.PathArchivo
        Dim nVersionTemp As Integer = 0
        Dim bSePuedeEscribir As Boolean = False


        'ESTO TIENE MAÑA, tiene que ser exactamente      "TablasAux.mdb"
        If retornoArchiBDInventario.NombreArchivoExtension.ToLower = "TablasAux.mdb".ToLower Then
            'cuando se está respondiendo directamente se entra directamente aqui
            If buscaDir(retornoArchiBDInventario.NombreCompleto, FileAttribute.Normal) <> "" Then

                laConexion = ConectaAccessDB(retornoArchiBDInventario)
                If laConexion IsNot Nothing Then

                    'compruebo la versión
                    nVersionTemp = numVersion(laConexion)
                    ' A file is accepted only when numVersion returns exactly 100. Any other
                    ' version is rejected as if the file were wrong.
                    bOk = nVersionTemp = 100

                End If

            End If
        End If

        ' The picker loop runs only while the file fails the name, existence or version check. It
        ' ends when a file passes or the user answers No.
        If bOk = False Or bEntrarSioSi Then
            'si quiere no importa el resultado anterior explicado en el anterior if
            While bOk = False

                sDireTemp = retornoArchiBDInventario.PathArchivo

                '------------------------------------------------------------------------------------------------
                retornoArchiBDInventario = buscaArchivo(True, APLI_GENE_AVISO71 & " TablasAux.mdb...", sDireTemp, "TablasAux.mdb", "mdb", "Access (*.mdb)|*.mdb", 1, False)(0)
                '------------------------------------------------------------------------------------------------

                If retornoArchiBDInventario.NombreArchivoExtension.ToLower = "TablasAux.mdb".ToLower Then

                    laConexion = ConectaAccessDB(retornoArchiBDInventario)
                    If laConexion IsNot Nothing Then
                        'compruebo la versión
                        nVersionTemp = numVersion(laConexion)
                        bOk = nVersionTemp = 100
                    End If

                End If

                If bOk = False Then
                    dSiOno = MessageBox.Show(APLI_GENE_AVISO75_1 & " [" & retornoArchiBDInventario.NombreArchivoExtension & "] " & APLI_GENE_ITEM_CONJUN_O & " " & APLI_GENE_AVISO75_2 & "." & vbNewLine & APLI_GENE_AVISO78 & "." & vbNewLine & _
                                             APLI_GENE_AVISO79, APLI_GENE_AVISO74, MessageBoxButtons.YesNo, MessageBoxIcon.Warning, MessageBoxDefaultButton.Button1)
                    If dSiOno = Windows.Forms.DialogResult.No Then Exit While
                End If

            End While
        End If


        ' The database is accepted as read-only when the write check fails. bOk stays True and
        ' only SePuedeEscribirBDInventario is False.
        bOk = bOk And Not laConexion Is Nothing
        If bOk Then

            Dim laConexionEscritura As New clsConexBD(retornoArchiBDInventario, "admin", "")
            If compruebaEscrituraBD_Inventario(laConexionEscritura, nVersionTemp) = False Then
                MessageBox.Show(APLI_GENE_AVISO95.ToUpperFirst & ".", APLI_GENE_AVISO_SOLO_LECTURA.ToUpperFirst, MessageBoxButtons.OK, MessageBoxIcon.Information) 'unica
                'esta varible nos dice si se puede escribir 
                bSePuedeEscribir = False
            Else
                bSePuedeEscribir = True
            End If
            laConexionEscritura.closeConex()

            'ponemos
            Me.ArchiBDInventario = retornoArchiBDInventario
            Me.NumeroVersionBDInventario = nVersionTemp
            Me.SePuedeEscribirBDInventario = bSePuedeEscribir

        End If

        'perfectisimo
        Return bOk

    End Function
    Private Function directorioFotos() As String

        'codigo
        Dim sDirFotos As String = DirectorioFotosInventario



        ' Lookup order: the stored folder if it exists, then CONFIG.IMAGENES from the first row,
        ' then an Imagenes folder beside the database, and otherwise an empty string. The result
        ' is written back, so calling this also changes DirectorioFotosInventario.
        If sDirFotos = "" Or buscaDir(sDirFotos, FileAttribute.Normal) = "" Then
            'si no está grabado el dirFotos se lee de la tabla CONFIG
            Dim sCom As String
            sCom = "SELECT IMAGENES FROM CONFIG;"
            Dim Datatab As DataTable

            ' This goes through the property, which opens the connection before the query.
            Datatab = SacaTabla(Me.ConexionBDInventario.Conexion, sCom)
            If Not Datatab Is Nothing Then
                'hay tabla
                If Datatab.Rows.Count > 0 Then
                    sDirFotos = CStr(chequeaValorNulo(Datatab, 0, 0))
                    If buscaDir(sDirFotos, FileAttribute.Normal) = "" Then
                        'entonces me hago la ilusión de que es la carpeta Imagenes del directorio base
                        sDirFotos = Me.oArchiBDInventarioPuntos.PathBarra & "Imagenes\"
                        If buscaDir(sDirFotos, FileAttribute.Normal) = "" Then sDirFotos = ""
                    End If

                End If


            End If

        End If

        Me.DirectorioFotosInventario = sDirFotos

        'perfectisimo
        Return sDirFotos
    End Function

    Public Function DeSerializaXML_Datos(ByVal ruta As String, ByRef doc As System.Xml.XmlDocument) As Boolean
        'que quede claro:
        'lee todas las propiedades

        'es lo único que importa, y te deja en cada propiedad
        'el valor que le corresponde

        Try
            'proposito
            Dim nodo As System.Xml.XmlNode
            ' For example, ruta "/Proyecto" gives the query "/Proyecto/Datos/clave". A missing
            ' node leaves the current value as it is. On an exception, fields read before the
            ' failure keep their new values.
            Dim sRuta As String = ruta & "/Datos/"

            nodo = doc.SelectSingleNode(sRuta & "clave")
            If Not nodo Is Nothing Then Me.sClave = nodo.InnerText

            nodo = doc.SelectSingleNode(sRuta & "localizacion")
            If Not nodo Is Nothing Then Me.sLocalizacion = nodo.InnerText

            nodo = doc.SelectSingleNode(sRuta & "resumen")
            If Not nodo Is Nothing Then Me.sResumen = nodo.InnerText

            nodo = doc.SelectSingleNode(sRuta & "organismo")
            If Not nodo Is Nothing Then Me.sContrata = nodo.InnerText

            nodo = doc.SelectSingleNode(sRuta & "director")
            If Not nodo Is Nothing Then Me.sDirector = nodo.InnerText

            nodo = doc.SelectSingleNode(sRuta & "empresa")
            If Not nodo Is Nothing Then Me.sEmpresa = nodo.InnerText

        Catch ex As Exception
            Return False
        End Try

        'perfectisimo
        Return True
    End Function
    Public Function SerializaXML_Datos(ByRef writer As System.Xml.XmlTextWriter) As Boolean
        'que quede claro qué propiedades se van a escribir
        Try
            'proposito
            writer.WriteStartElement("Datos")
            writer.WriteElementString("clave", Me.sClave)
            writer.WriteElementString("localizacion", Me.sLocalizacion)
            writer.WriteElementString("resumen", Me.sResumen)
            ' sContrata is stored under "organismo". The element names here must match the ones
            ' read in DeSerializaXML_Datos.
            writer.WriteElementString("organismo", Me.sContrata)
            writer.WriteElementString("director", Me.sDirector)
            writer.WriteElementString("empresa", Me.sEmpresa)
            writer.WriteEndElement()
        Catch ex As Exception
            Return False
        End Try
        'perfectisimo
        Return True
    End Function
#End Region

End Class

#End Region
