Imports funGene.funGene
Imports funGene.funCadenas
Imports funGene.funDeclara
Imports funGene.funMisce
Imports braraZo.funVarios
Imports funPibe.funVistas
Imports funPibe.funDeclara
Imports funGene.clsProyecto
Imports System.Math
Imports System.Xml
Imports System.IO

<Serializable()> Public Class clsProyectoSlugTest
    Inherits funGene.clsProyecto

#Region "lias variables generales"
    Public sClave As String
    Public sLocalizacion As String
    Public sResumen As String
    Public sContrata As String
    Public sDirector As String
    Public sEmpresa As String
#End Region

#Region "Variables Privadas"
    Private miVista As brimeTec.clsVista  'La vista geográfica del proyecto
    Private _misPuntos As List(Of clsPozoEnsayo) 'Los puntos (pozos) del proyecto
    Private sVersion As String
    Protected Const VERSION_ACTUAL As String = "1.0.0"
#End Region

#Region "Asociados a los puntos (pozos)"
    Public Function AddPozo(ByVal elPozo As clsPozoEnsayo) As Boolean
        'Chequea similitud de nombre
        '--> Si existe ajusta también el código de punto.
        Dim sNuevoNombre As String = compruebaNombre(elPozo.Nombre)

        ' compruebaNombre returns "" only for an empty name when no pozo already has an empty
        ' name. Such a pozo is rejected. A second empty name becomes "_1".
        If sNuevoNombre <> "" Then
            'No puede haber dos puntos con el mismo código
            elPozo.IDE = _misPuntos.Count + 1
            elPozo.Nombre = sNuevoNombre
            _misPuntos.Add(elPozo)
            Return True
        End If

        Return False

    End Function

    'Añadido para corregir repetido de nombres
    Public Function compruebaNombre(ByVal eseNombre As String) As String

        Dim nIndex As Integer
        Dim sNuevoNombre As String

        'chequea el nombre de todos los pozos
        sNuevoNombre = eseNombre

        ' The suffix is always added to the original name, not stacked. If "P1" and "P1_1" exist,
        ' the result is "P1_2".
        While existeNombre(sNuevoNombre)
            nIndex += 1
            sNuevoNombre = eseNombre & "_" & nIndex.ToString
        End While

        eseNombre = sNuevoNombre

        Return eseNombre

    End Function

    Public Function existeNombre(ByVal eseNombre As String) As Boolean

        Dim elPozo As clsPozoEnsayo

        For Each elPozo In _misPuntos
            If elPozo.Nombre = eseNombre Then
                Return True
            End If
        Next

        Return False

    End Function

    Public Function existeNombre(ByVal elPozo As clsPozoEnsayo) As Boolean

        'Recorre la lista de PUNTOS cargados
        'comprobando si existe
        '-----------------------------------
        Dim oPuntero As clsPozoEnsayo
        Dim eseNombre As String = elPozo.Nombre

        For Each oPuntero In _misPuntos

            ' Skips the pozo itself, so a pozo already in the list does not clash with its own
            ' name when checked again.
            If oPuntero IsNot elPozo Then
                If oPuntero.Nombre = eseNombre Then
                    Return True
                End If
            End If
        Next

        Return False
    End Function

    'Habilita la posibilidad de que un punto se elimine
    'sin tener que abrir la lista de propiedades del proyecto
    Public Function RemovePozo(ByVal elPozo As clsPozoEnsayo) As Boolean
        ' Renumbers even when the pozo was not in the list, and always returns True.
        _misPuntos.Remove(elPozo)
        Return renumeraPozos()
    End Function

    'Reajusta los códigos para mantener la correspondencia con la lista de puntos
    Public Function renumeraPozos() As Boolean

        Dim lIndex As Integer = 0
        Dim elPozo As clsPozoEnsayo

        For Each elPozo In _misPuntos
            lIndex += 1
            elPozo.IDE = lIndex
        Next

        Return True


    End Function

    Public Function SustituyePozo(ByVal nIndex As Integer, _
                                  ByVal elPozo As clsPozoEnsayo) As Boolean
        ' Does not renumber or check names. The new pozo keeps its own IDE and name. An index
        ' outside the list throws from RemoveAt.
        _misPuntos.RemoveAt(nIndex)
        _misPuntos.Insert(nIndex, elPozo)

        Return True
    End Function
#End Region

    Public Property LosPozos() As List(Of clsPozoEnsayo)
        'Listado de puntos existentes
        '----------------------------
        Get
            LosPozos = _misPuntos
        End Get
        Set(ByVal _losPuntos As List(Of clsPozoEnsayo))
            ' Takes the list by reference, without renumbering or checking names.
            _misPuntos = _losPuntos
        End Set
    End Property

    Public ReadOnly Property HayPozos() As Boolean
        'Indica si hay algún punto en el proyecto 
        '----------------------------------------
        Get
            If _misPuntos.Count > 0 Then
                Return True
            Else
                Return False
            End If
        End Get
    End Property

    Public Overrides ReadOnly Property Version As String
        Get
            Return sVersion
        End Get
    End Property

    Public Property Vista As brimeTec.clsVista
        Get
            Return miVista
        End Get
        Set(ByVal _laVista As brimeTec.clsVista)
            miVista = _laVista
        End Set
    End Property

    Public Sub New()
        'Constructor de la clase
        '-----------------------
        MyBase.New()
        iniciaClase()
    End Sub

    Public Sub New(ByVal _eseExe As Reflection.Assembly)
        'Sobrecarga para pasar por parámetro el assembly que se va a utilizar en la clase.
        '---------------------------------------------------------------------------------
        MyBase.New()
        iniciaClase()
        eseExe = _eseExe
    End Sub

    Public Sub New(ByVal eseArchivo As clsArchivo, ByVal _eseExe As Reflection.Assembly)
        'Sobrecarga para pasar un archivo al constructor
        'COn esta función, se crea la clase a partir de un archivo cuyo nombre
        'se pasa por parámetro.
        '------------------------------------------------------------------------

        'Llamada al constructor que recibe el assembly
        Me.New(_eseExe)

        'Si no se ha pasado archivo inicializo la clase
        'En caso contrario intento abrirlo
        '--------------------------------------------
        If (eseArchivo Is Nothing) OrElse (eseArchivo.NombreCompleto = "") Then
            ' Me.New already initialised the class. This runs again only to reset the defaults
            ' after a failed read.
            iniciaClase()
        Else
            If Not ficheroLee(eseArchivo) Then
                iniciaClase()
            End If
        End If

        eseExe = _eseExe

    End Sub

    Public Overrides Function clonaClase() As funGene.clsProyecto
        'Crea una copia de la clase
        '--------------------------

        Dim oClase As New clsProyectoSlugTest
        ' The new instance has already run iniciaClase. Its default pozo and view are replaced by
        ' the copies.
        oClase.copiaClase(Me, True)
        Return oClase

    End Function

    Public Sub copiaClase(ByVal oClaseOri As clsProyectoSlugTest, ByVal bClonaDatos As Boolean)
        'Copia clases
        '------------

        ' Llamada a la copia del framework
        MyBase.copiaClase(oClaseOri, bClonaDatos)

        ' Copiado de variables generales
        sClave = oClaseOri.sClave
        sLocalizacion = oClaseOri.sLocalizacion
        sResumen = oClaseOri.sResumen
        sContrata = oClaseOri.sContrata
        sDirector = oClaseOri.sDirector
        sEmpresa = oClaseOri.sEmpresa
        sVersion = oClaseOri.sVersion

        ' Cloning gives each pozo and the view its own copy through their clonaClase.
        If bClonaDatos Then
            _misPuntos = New List(Of clsPozoEnsayo)
            Dim elPozo As clsPozoEnsayo
            For Each elPozo In oClaseOri._misPuntos
                _misPuntos.Add(elPozo.clonaClase)
            Next
        Else
            ' Without cloning, the list and the view are shared with the source, and changes
            ' through either object show in both.
            _misPuntos = oClaseOri._misPuntos
        End If

        miVista = If(bClonaDatos, oClaseOri.miVista.clonaClase, oClaseOri.miVista)

    End Sub

    Protected Sub iniciaClase()
        'Forma de iniciar la clase por defecto
        '-------------------------------------


        ' Invocación al framework
        MyBase.iniciaClase()

        Try
            'Datos del archivo
            '-----------------
            _miArchivo.Nombre = APLI_SLUG_NUEVOPROYECTO
            _miArchivo.Descripcion = APLI_SLUG_PROYECTO
            _miArchivo.Filtro = APLI_SLUG_FILTROPROYECTO

            sClave = ""
            sLocalizacion = ""
            sResumen = ""
            sContrata = ""
            sDirector = ""
            sEmpresa = ""
            _misPuntos = New List(Of clsPozoEnsayo)
            ' A new project always starts with one pozo with IDE 1, so HayPozos is True until it
            ' is removed.
            _misPuntos.Add(New clsPozoEnsayo(Me) With {.IDE = 1})

            sVersion = VERSION_ACTUAL

            '----------------------------------------------------------------
            ' Inicialización creando la clase vista
            '----------------------------------------------------------------
            Dim oProyecto As New brimeTec.clsProyectoMisSapos(eseExe)

            With oProyecto
                .Nombre = APLI_PIBE_ROTU_VISTA
                miVista = New brimeTec.clsVista(oProyecto) With {.Nombre = APLI_PIBE_ROTU_VISTA}
            End With

            ' Indico que la situación de la clase ahora está sin cambiar
            bCambiaProyecto = False

        Catch ex As Exception

        End Try

        ' Also runs after a swallowed exception, so a partly initialised project is still reported
        ' as unchanged.
        bCambiaProyecto = False

    End Sub

    Public Overridable Function compruebaCambios() As Boolean
        'Indica si hay algún cambio en el proyecto pendiente de grabar
        '-------------------------------------------------------------
        Dim bHayCambios As Boolean = HayCambios

        If Not bHayCambios Then

            If miVista.HayCambios Then bHayCambios = True

            'Añadido para detectar cambios en los puntos
            Dim elPozo As clsPozoEnsayo
            For Each elPozo In _misPuntos
                ' Stops at the first changed pozo. The view and the project's own flag were
                ' already checked.
                If elPozo.compruebaCambios Then Return True
            Next
        End If

        Return bHayCambios

    End Function

    Public Overridable Function compruebaTodoGrabado() As Boolean

        ' Always True here. guardar calls it so that an override can stop the save.
        Return True

    End Function

    'Rutinas de grabación de archivos

    Private Function DeSerializaXML(ByVal ruta As String, _
                                    ByRef doc As XmlDocument) As Boolean
        'Lee la información del proyecto sobre un fichero
        '-------------------------------------------------

        Dim bAlgunError As Boolean = False

        Try
            ' Inicializo todas las variables
            '-------------------------------
            Call iniciaClase()

            'Inicializa el proyecto (carga la lista de elementos a grabar)
            '-------------------------------------------------------------
            Dim sRuta As String = "/" & ruta & "/proyecto/"
            Dim sRutaElemento As String
            Dim xnode As XmlNode
            Dim nVersion As Integer

            'Versión del formato del proyecto
            '--------------------------------
            xnode = doc.SelectSingleNode(sRuta & "version")

            If xnode IsNot Nothing Then
                sVersion = xnode.InnerXml
                ' Cálculo del número de la versión a abrir
                ' ----------------------------------------
                nVersion = numVersion(sVersion)

            Else
                'Si no hay versión no se ha trabajado con verde
                Return False
            End If

            ' Titulo del archivo
            ' ------------------
            xnode = doc.SelectSingleNode(sRuta & "titulo")

            If xnode IsNot Nothing Then
                Me.Nombre = xnode.InnerText
                'AADIDO PARA QUITAR LA RUTA EN TODOS LOS CASOS
                '----------------------------------------------
                If Me.Nombre.Contains("\") Then Me.Nombre = Path.GetFileName(Me.Nombre)
            Else
                bAlgunError = True
            End If

            'Fecha de la creación del proyecto
            '---------------------------------
            xnode = doc.SelectSingleNode(sRuta & "fechaCreacion")

            If xnode IsNot Nothing Then
                Me.FechaCreacion = funGene.funFechas.LeeFechaDiaMesAnyo(xnode.InnerXml)
            Else
                bAlgunError = True
            End If

            'Fecha de la última modificación del proyecto
            '--------------------------------------------
            xnode = doc.SelectSingleNode(sRuta & "fechaModificacion")

            If xnode IsNot Nothing Then
                MyBase.Fecha = funGene.funFechas.LeeFechaDiaMesAnyo(xnode.InnerXml)
            Else
                bAlgunError = True
            End If

            'Clave del proyecto SLUG
            xnode = doc.SelectSingleNode(sRuta & "clave")
            If Not xnode Is Nothing Then sClave = xnode.InnerText

            'Fecha del reportaje matemático del proyecto
            '-------------------------------------------
            xnode = doc.SelectSingleNode(sRuta & "fecha")

            If xnode IsNot Nothing Then
                Me.Fecha = funGene.funFechas.LeeFechaDiaMesAnyo(xnode.InnerXml)
            Else
                bAlgunError = True
            End If

            'Descripción de la localización
            '------------------------------
            xnode = doc.SelectSingleNode(sRuta & "localizacion")
            If Not xnode Is Nothing Then sLocalizacion = xnode.InnerText

            xnode = doc.SelectSingleNode(sRuta & "resumen")
            If Not xnode Is Nothing Then sResumen = xnode.InnerText

            xnode = doc.SelectSingleNode(sRuta & "organismo")
            If Not xnode Is Nothing Then sContrata = xnode.InnerText

            xnode = doc.SelectSingleNode(sRuta & "director")
            If Not xnode Is Nothing Then sDirector = xnode.InnerText

            xnode = doc.SelectSingleNode(sRuta & "empresa")
            If Not xnode Is Nothing Then sEmpresa = xnode.InnerText

            'Listado de los puntos existentes
            '--------------------------------
            Dim nPuntos As Integer
            ' iniciaClase left one default pozo. It is dropped so that only the stored pozos
            ' remain, and a file with no "Numero" gives an empty list.
            _misPuntos.Clear()
            xnode = doc.SelectSingleNode(sRuta & "pozos/Numero")
            If xnode IsNot Nothing Then nPuntos = CInt(xnode.InnerXml)

            For NI As Integer = 1 To nPuntos

                ' ******************************
                ' !Creamos los nuevos puntos¡¡¡¡¡
                ' *****************************
                Dim elPozo As New clsPozoEnsayo(Me) 'creamos el punto

                sRutaElemento = sRuta & "pozos/Pozo_" & NI.ToString & "/"

                ' A pozo that fails to read is skipped without failing the load. The following
                ' renumbering closes the gap in IDE, but names are not rechecked for duplicates.
                If elPozo.DeSerializaXML(nVersion, sRutaElemento, doc) Then
                    _misPuntos.Add(elPozo)
                End If
            Next

            'Reajusta la numeración de los puntos
            Call renumeraPozos()

            'Cargamos la vista del proyecto que originariamente
            'se encuentra en miMapa
            '----------------------------------------------------
            sRutaElemento = sRuta & "Vista/"

            ' Unlike the pozos, a view that cannot be read makes the whole load fail.
            If Not miVista.DeSerializaXML(nVersion, sRutaElemento, doc) Then
                Return False
            End If

        Catch ex As Exception
            Return False
        End Try

        Return True

    End Function

    Public Sub desmarcaCambios()
        'Indica que no hay cambios pendientes 
        '------------------------------------
        HayCambios = False

        miVista.desmarcaCambios()

        'Desmarca los puntos 
        '-------------------------------------------------------
        Dim elPozo As clsPozoEnsayo
        For Each elPozo In _misPuntos
            elPozo.desmarcaCambios()
        Next

    End Sub

    Public Overrides Function ficheroEscribe(ByVal eseArchivo As clsArchivo) As Boolean
        'Proceso de grabación de un proyecto 
        '-----------------------------------

        Dim ofCursor As Cursor = Cursor.Current
        Dim bGrabado As Boolean = False

        Cursor.Current = Cursors.WaitCursor

        'Antes de nada, proceso de limpieza de borrado de capas
        '-----------------------------------------------------
        On Error GoTo InstruccionError
        Dim oCapa As brimeTec.clsCapa
        Dim index As Integer

        ' Goes backwards so that removing a layer does not shift the indexes still to be visited.
        For index = miVista.Enumera.Count - 1 To 0 Step -1
            oCapa = miVista.Enumera.Item(index)
            If oCapa.bParaBorrar Then
                miVista.Remove(oCapa)
            End If
        Next

        'objeto de escritura sobre un fichero temporal
        '-------------------
        Dim sTemporal As String = eseArchivo.NombreCompleto & ".tmp"
        Dim writer As New XmlTextWriter(sTemporal, Nothing)
        Dim sNuevoNombre As String
        sNuevoNombre = QuitaCaracterParaXML(eseArchivo.NombreArchivo, "-"c)
        sNuevoNombre = sNuevoNombre.Replace(" ", "_")


        writer.Formatting = Formatting.Indented
        writer.Indentation = 4
        writer.WriteStartDocument()
        ' The root element is named after the file name, with spaces turned into underscores (for
        ' example "mi proyecto" gives <mi_proyecto>). ficheroLee rebuilds the same name from the
        ' file it opens, so a file renamed outside the program no longer matches its root and
        ' fails to load.
        writer.WriteStartElement(sNuevoNombre) 'Toda la estructura en sí 

        If Not SerializaXML(writer) Then
        Else

            writer.WriteEndElement()
            writer.WriteEndDocument()
            writer.Flush()
            writer.Close()

            'elimino el fichero físico y coloco el nuevo
            '-------------------------
            If buscaDir(eseArchivo.NombreCompleto, FileAttribute.Normal) <> "" Then
                Kill(eseArchivo.NombreCompleto)
            End If
            File.Move(sTemporal, eseArchivo.NombreCompleto)

            eseArchivo.Nombre = Me.Nombre
            eseArchivo.Descripcion = Me.Descripcion
            eseArchivo.Filtro = Me.Filtro

            eseArchivo.Fecha = Now
            Me.Archivo = eseArchivo.clonaClase

            ' Change marks are cleared only after the file has been written and closed, so a
            ' failed save leaves the project marked as changed.
            Me.desmarcaCambios()
            bGrabado = True

        End If

InstruccionError:
        If Not bGrabado AndAlso writer IsNot Nothing Then
            writer.Close()
            If buscaDir(sTemporal, FileAttribute.Normal) <> "" Then Kill(sTemporal)
        End If
        writer = Nothing

        If Not bGrabado Then
            MsgBox(APLI_GENE_AVISO32 & " " & eseArchivo.NombreArchivo & ".", MsgBoxStyle.Exclamation, APLI_GENE_AVISO33)
        End If

        Cursor.Current = ofCursor

        Return bGrabado

    End Function

    Public Overrides Function ficheroLee(ByVal eseArchivo As clsArchivo) As Boolean
        'Lectura del proyecto sobre un archivo 
        '-------------------------------------
        Dim bLectura As Boolean
        Dim docXML As New XmlDocument

        ' Variables usadas para la el correcto funcionamiento
        ' ---------------------------------------------------
        Dim oCursor As Cursor = Windows.Forms.Cursor.Current

        Dim ficheroXML As String
        Dim reader As XmlTextReader = Nothing

        Windows.Forms.Cursor.Current = Cursors.WaitCursor
        bLectura = False

        eseArchivo.Filtro = APLI_SLUG_FILTROPROYECTO

        ' The file is read only when fExisteArchi returns 2. Any other result ends with the
        ' failure message and False.
        If fExisteArchi(eseArchivo, "") = 2 Then
            Call iniciaClase()
            reader = New XmlTextReader(eseArchivo.NombreCompleto)
            ' With no resolver, loading never fetches external DTDs or entities named in the file.
            reader.XmlResolver = Nothing

            Try
                docXML.Load(reader)
                reader.Close()

            Catch ExError As Exception
                reader.Close()
                GoTo FinLectura
            End Try

            ' Cargamos el proyecto
            '----------------------
            Try
                ficheroXML = QuitaCaracterParaXML(eseArchivo.NombreArchivo, "-"c)
                ficheroXML = ficheroXML.Replace(" ", "_")
                If Not DeSerializaXML(ficheroXML, docXML) Then GoTo FinLectura

            Catch exError As Exception
                GoTo FinLectura
            End Try

            eseArchivo.Nombre = Me.Nombre
            eseArchivo.Descripcion = Me.Descripcion
            eseArchivo.Filtro = Me.Filtro
            eseArchivo.Fecha = Me.Fecha
            Me.Archivo = eseArchivo.clonaClase

            ' eseArchivo keeps the "fecha" value read from the XML. Only the project's own Fecha
            ' is replaced here by dameLaFecha on the file path.
            Me.Fecha = dameLaFecha(eseArchivo.NombreCompleto) 'PARA QUE ME ANOTE LA VERDADERA FECHA

            ' Clears the change marks left by loading, so a freshly opened project does not ask to
            ' be saved.
            Call desmarcaCambios()
            bLectura = True

        End If

FinLectura:
        reader = Nothing

        If Not bLectura Then MsgBox(APLI_GENE_AVISO31 & " " & eseArchivo.NombreCompleto & ".", MsgBoxStyle.Exclamation, APLI_GENE_AVISO34)

        Windows.Forms.Cursor.Current = oCursor
        Return bLectura

    End Function

    Public Overrides Function guardar() As Boolean
        'Indica si quiere guardarse un proyecto 
        '--------------------------------------

        'Si ha algún punto sin salvar avisa e impide 
        'que se grabe el mapa
        If Not compruebaTodoGrabado() Then Return False

        Return funSlug.guardaProyecto(Me)

    End Function

    Public Overrides Function sePuedeCerrar() As Boolean
        'Indica si el proyecto con sus particularidades puede cerrarse 
        '-------------------------------------------------------------

        Dim _hayCambios As Boolean = compruebaCambios()

        ' Passes whether the project, its view or any pozo has pending changes.
        Return funSlug.confirCerrar(Me, _
                            _hayCambios, _
                            APLI_GENE_AVISO80 & "." & vbCrLf & APLI_GENE_AVISO80_1)

    End Function

    Private Function SerializaXML(ByRef writer As XmlTextWriter) As Boolean

        Try

            writer.WriteStartElement("proyecto")

            ' Always writes VERSION_ACTUAL, whatever version was read. sVersion, and so Version,
            ' is not updated by saving.
            writer.WriteElementString("version", VERSION_ACTUAL)
            writer.WriteElementString("titulo", Me.Nombre)
            ' "/" in a format string becomes the current culture's date separator, and only the
            ' date is written. LeeFechaDiaMesAnyo reads these back day first, with a slash or the
            ' reading machine's separator.
            writer.WriteElementString("fechaCreacion", Format(Me.FechaCreacion, "dd/MM/yyyy"))
            writer.WriteElementString("fechaModificacion", Format(MyBase.Fecha, "dd/MM/yyyy"))
            writer.WriteElementString("clave", sClave)
            writer.WriteElementString("fecha", Format(Me.Fecha, "dd/MM/yyyy"))
            writer.WriteElementString("localizacion", sLocalizacion)
            writer.WriteElementString("resumen", sResumen)
            writer.WriteElementString("organismo", sContrata)
            writer.WriteElementString("director", sDirector)
            writer.WriteElementString("empresa", sEmpresa)

            writer.WriteStartElement("pozos")
            ' Numero is written before the pozos and each one is numbered Pozo_1..Pozo_n by list
            ' position. DeSerializaXML reads exactly Pozo_1..Pozo_Numero.
            writer.WriteElementString("Numero", _misPuntos.Count.ToString)
            Dim elPozo As clsPozoEnsayo

            Dim i As Integer = 0
            'Recorre la lista de PUNTOS cargados
            'serializando cada uno
            '---------------------------------
            For Each elPozo In _misPuntos
                i += 1
                writer.WriteStartElement("Pozo_" & i.ToString)
                If Not elPozo.SerializaXML(writer) Then Return False
                writer.WriteEndElement()
            Next
            writer.WriteEndElement()

            'CARGAMOS LA VISTA PRINCIPAL
            '------------------------------
            writer.WriteStartElement("Vista")

            If Not miVista.SerializaXML(writer) Then Return False
            writer.WriteEndElement()

            writer.WriteEndElement() 'proyecto

        Catch ex As Exception
            Return False
        End Try

        Return True

    End Function

End Class
