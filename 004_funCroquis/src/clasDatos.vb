' Two classes keep the data of well sketches. clsPozoCroquis holds one sketch: its depth,
' piezometric level, name, date and notes, plus the ordered lists of lithology, drilling, pipe,
' annular, age, observation and auxiliary casing and filter entries. clsProyectoCroquis owns the
' list of sketches, the sketch database file, a view and the drawing settings. It adds, replaces
' and removes sketches, keeping names unique and IDs rising, and mirrors each change to the
' database through meteCroquisBD and borraCroquisBD. Each class's iniciaClase must run before
' copiaClase, because the copy clears and refills the lists that iniciaClase creates.
Imports System.Xml
Imports funGene
Imports funGene.funDeclara
Imports funGene.funXML
Imports funHidro
Imports brimeTec
Imports System.Drawing

''' <summary>
''' Clase que define un sondeo.
''' Unicos datos a considerar, profundidaf, y nivel pz.
''' El resto de datos se toman de la clase base del proyecto sobre inventario.
''' </summary>
<Serializable()> _
Public Class clsPozoCroquis
    Inherits clsPuntoDalronia
    Implements funGene.funDeclara.IConNombre_Guarda

#Region "Datos"
    ''' <summary>
    ''' Owning project, passed to meteCroquisBD by guardar. It is set only by the project
    ''' constructor and by copiaClase. iniciaClase leaves it untouched, so it survives
    ''' DeSerializaXML.
    ''' </summary>
    Private _miProyecto As clsProyectoCroquis
    Private _nombreCroquis As String

    ''' <summary>
    ''' Only the ProfundidadPozo setter bounds this value; copiaClase and DeSerializaXML write the
    ''' field directly.
    ''' </summary>
    Private nProfundidad As Single
    Private nNivelPiezo As Single

    Private _observacionesCroquis As String
    Private _fechaCroquis As Date

    ''' <summary>
    ''' These lists are created empty in iniciaClase and replaced only through the property setters.
    ''' copiaClase calls Clear on every one of them, so none may be Nothing when a copy is made.
    ''' SerializaXML writes none of them.
    ''' </summary>
    Private _ColumnaLito As List(Of vDatosCroquis)
    Private _Perforacion As List(Of vDatosCroquis)
    Private _Tuberias As List(Of vTubo)
    Private _Acondiciona As List(Of vAnulares)
    Private _EdadesGeol As List(Of vDatosCroquis)
    Private _Observaciones As List(Of vDatosCroquis)

    'ususarios internos de la clase de dibujo
    Private _EntubadoSondeo As List(Of vEntubo)
    Private _FiltrosSondeo As List(Of vEntubo)

    ''' <summary>
    ''' Change flag read by sePuedeCerrar. No setter in this class raises it, so callers must set it
    ''' after editing the sketch.
    ''' </summary>
    Private bHayCambios As Boolean

#End Region

#Region "Rutinas publicas"

    Public Property FechaCroquis() As Date
        Get
            Return _fechaCroquis
        End Get
        Set(value As Date)
            _fechaCroquis = value
        End Set
    End Property

    Public Property HayCambios() As Boolean Implements funGene.funDeclara.IConNombre_Guarda.HayCambios
        Get
            Return bHayCambios
        End Get
        Set(ByVal value As Boolean)
            bHayCambios = value
        End Set
    End Property

    Public Property ListaColumnaLitologica() As List(Of vDatosCroquis)
        Get
            Return _ColumnaLito
        End Get
        Set(ByVal value As List(Of vDatosCroquis))
            _ColumnaLito = value
        End Set
    End Property

    Public Property ListaDiametrosPerforacion() As List(Of vDatosCroquis)
        Get
            Return _Perforacion
        End Get
        Set(ByVal value As List(Of vDatosCroquis))
            _Perforacion = value
        End Set
    End Property

    Public Property ListaDiametrosEntubacion() As List(Of vTubo)
        Get
            Return _Tuberias
        End Get
        Set(ByVal value As List(Of vTubo))
            _Tuberias = value
        End Set
    End Property
    Public Property ListaAcondicionamiento() As List(Of vAnulares)
        Get
            Return _Acondiciona
        End Get
        Set(ByVal value As List(Of vAnulares))
            _Acondiciona = value
        End Set
    End Property
    Public Property ListaEdadesGeologicas() As List(Of vDatosCroquis)
        Get
            Return _EdadesGeol
        End Get
        Set(ByVal value As List(Of vDatosCroquis))
            _EdadesGeol = value
        End Set
    End Property
    Public Property ListaObservaciones() As List(Of vDatosCroquis)
        Get
            Return _Observaciones
        End Get
        Set(ByVal value As List(Of vDatosCroquis))
            _Observaciones = value
        End Set
    End Property
    Public Property ListaAuxiliarEntubado() As List(Of vEntubo)
        Get
            Return _EntubadoSondeo
        End Get
        Set(ByVal value As List(Of vEntubo))
            _EntubadoSondeo = value
        End Set
    End Property
    Public Property ListaAuxiliarFiltros() As List(Of vEntubo)
        Get
            Return _FiltrosSondeo
        End Get
        Set(ByVal value As List(Of vEntubo))
            _FiltrosSondeo = value
        End Set
    End Property

    ''' <summary>
    ''' Has no setter. It is filled only by the constructor that takes a project, and by copiaClase.
    ''' </summary>
    Public ReadOnly Property MiProyecto() As clsProyectoCroquis
        Get
            Return _miProyecto
        End Get
    End Property

    Public Property NombreCroquis() As String
        Get
            Return _nombreCroquis
        End Get
        Set(ByVal value As String)
            _nombreCroquis = value
        End Set
    End Property

    Public Property NivelPiezometrico() As Single
        Get
            Return nNivelPiezo
        End Get
        Set(ByVal value As Single)
            nNivelPiezo = value
        End Set
    End Property

    Public Property ObservacionesCroquis As String
        Get
            Return _observacionesCroquis
        End Get
        Set(ByVal value As String)
            _observacionesCroquis = value
        End Set
    End Property

    ''' <summary>
    ''' Setting a value bounds it to the range 0 to 10000. For example, 12000 becomes 10000 through
    ''' fMin, and -5 stays -5 through fMin and then becomes 0 through fMax.
    ''' </summary>
    Public Property ProfundidadPozo() As Single
        Get
            Return nProfundidad
        End Get
        Set(ByVal value As Single)
            nProfundidad = fMax(0.0F, fMin(value, 10000.0F))
        End Set
    End Property

#End Region


#Region "Constructores clase"

    ''' <summary>
    ''' The project-less form leaves _miProyecto as Nothing. guardar then hands Nothing to
    ''' meteCroquisBD unless copiaClase later sets a project.
    ''' </summary>
    Public Sub New()
        Call iniciaClase()
    End Sub

    Public Sub New(ByVal ElProyecto As clsProyectoCroquis)
        ' The lists are created by Me.New before the project is stored, so the object is complete
        ' before any caller sees it.
        Me.New()
        _miProyecto = ElProyecto
    End Sub

    ''' <summary>
    ''' The copy starts from a fresh instance whose lists already exist, then copiaClase fills them.
    ''' Clone and original end up with separate List objects that hold the same entries in the same
    ''' order, so adding or removing in one list leaves the other unchanged.
    ''' </summary>
    Public Function clonaClase() As clsPozoCroquis
        Dim oPozo As clsPozoCroquis
        oPozo = New clsPozoCroquis(_miProyecto)

        oPozo.copiaClase(Me, True)

        Return oPozo
    End Function

    ''' <summary>
    ''' The point data go through the base class first, then the sketch's own fields and the eight
    ''' lists. Each list is cleared and refilled rather than replaced, so anyone holding a reference
    ''' from one of the Lista properties still sees the current contents.
    ''' </summary>
    Public Overloads Sub copiaClase(ByVal oClaseOri As clsPozoCroquis, ByVal bClonaDatos As Boolean)
        Dim oDatosCroquisOri As vDatosCroquis
        Dim oTuboOri As vTubo
        Dim oAnularOri As vAnulares
        Dim oDatoCroquisOri As vDatosCroquis
        Dim oEntuboOri As vEntubo

        MyBase.copiaClase(DirectCast(oClaseOri, clsPuntoDalronia))

        _miProyecto = oClaseOri._miProyecto
        _nombreCroquis = oClaseOri._nombreCroquis

        nProfundidad = oClaseOri.nProfundidad
        nNivelPiezo = oClaseOri.nNivelPiezo

        _observacionesCroquis = oClaseOri._observacionesCroquis
        _fechaCroquis = oClaseOri._fechaCroquis

        ' Clearing first stops repeated copies into the same object from piling up entries.
        _ColumnaLito.Clear()
        For Each oDatosCroquisOri In oClaseOri._ColumnaLito
            _ColumnaLito.Add(oDatosCroquisOri)
        Next

        _Perforacion.Clear()
        For Each oDatosCroquisOri In oClaseOri._Perforacion
            _Perforacion.Add(oDatosCroquisOri)
        Next

        _Tuberias.Clear()
        For Each oTuboOri In oClaseOri._Tuberias
            _Tuberias.Add(oTuboOri)
        Next

        _Acondiciona.Clear()
        For Each oAnularOri In oClaseOri._Acondiciona
            _Acondiciona.Add(oAnularOri)
        Next

        _EdadesGeol.Clear()
        For Each oDatoCroquisOri In oClaseOri._EdadesGeol
            _EdadesGeol.Add(oDatoCroquisOri)
        Next

        _Observaciones.Clear()
        For Each oDatoCroquisOri In oClaseOri._Observaciones
            _Observaciones.Add(oDatoCroquisOri)
        Next

        _EntubadoSondeo.Clear()
        For Each oEntuboOri In oClaseOri._EntubadoSondeo
            _EntubadoSondeo.Add(oEntuboOri)
        Next

        _FiltrosSondeo.Clear()
        For Each oEntuboOri In oClaseOri._FiltrosSondeo
            _FiltrosSondeo.Add(oEntuboOri)
        Next
    End Sub

    ''' <summary>
    ''' Used both by the constructor and by DeSerializaXML to return the object to a blank sketch:
    ''' default name, zero depth and level, empty notes, the current time and eight new empty lists.
    ''' </summary>
    Protected Overrides Sub iniciaClase()
        MyBase.iniciaClase()

        _nombreCroquis = APLI_CROQUIS_NUEVOCROQUIS
        nProfundidad = 0
        nNivelPiezo = 0

        _observacionesCroquis = ""
        ' DeSerializaXML does not read a date, so a sketch rebuilt from XML carries the time it
        ' was loaded.
        _fechaCroquis = Now

        _ColumnaLito = New List(Of vDatosCroquis)
        _Perforacion = New List(Of vDatosCroquis)
        _Tuberias = New List(Of vTubo)
        _Acondiciona = New List(Of vAnulares)
        _EdadesGeol = New List(Of vDatosCroquis)
        _Observaciones = New List(Of vDatosCroquis)

        _EntubadoSondeo = New List(Of vEntubo)
        _FiltrosSondeo = New List(Of vEntubo)
    End Sub
#End Region

#Region "Instancias rutinas pubicas sobre XML"
    ''' <summary>
    ''' The object is reset first, so any value not found in the XML keeps its iniciaClase default,
    ''' such as 0 for depth or level. The base class then reads its part, and this method reads the
    ''' two values it writes in SerializaXML. Any exception returns False and can leave the object
    ''' only partly filled. nVersion is used only by the base class.
    ''' </summary>
    Public Overrides Function DeSerializaXML(ByVal nVersion As Integer,
                                             ByVal cabecera As String,
                                             ByVal doc As System.Xml.XmlDocument) As Boolean
        Dim Nodo As XmlNode

        Try
            iniciaClase()
            MyBase.DeSerializaXML(nVersion, cabecera, doc)

            ' cabecera is joined directly to the element name, so it must already end in a path
            ' separator. For example, "/Pozo/" gives "/Pozo/profundidad".
            Nodo = doc.SelectSingleNode(cabecera & "profundidad")
            If Not Nodo Is Nothing Then
                ' The read value goes straight to the field and skips the 0 to 10000 bound in
                ' ProfundidadPozo.
                nProfundidad = CSng(Nodo.InnerXml.ToString.ToNumber)
            End If

            Nodo = doc.SelectSingleNode(cabecera & "nivelPiezometrico")
            If Not Nodo Is Nothing Then
                nNivelPiezo = CSng(Nodo.InnerXml.ToString.ToNumber)
            End If

            DeSerializaXML = True
        Catch ex As Exception
            DeSerializaXML = False
        End Try
    End Function

    Public Function guardar() As Boolean Implements funGene.funDeclara.IConNombre_Guarda.guardar
        ' The last argument is True while IDE is still 0, which is the same test AddCroquis uses
        ' to decide that a sketch is new to the database.
        guardar = meteCroquisBD(_miProyecto, Me, (MyBase.IDE = 0))
    End Function

    ''' <summary>
    ''' Passes the change flag and a warning naming the sketch to confirCerrar, and returns whatever
    ''' confirCerrar decides.
    ''' </summary>
    Public Function sePuedeCerrar() As Boolean Implements funGene.funDeclara.IConNombre_Guarda.sePuedeCerrar
        Dim VarAux As Boolean

        VarAux = False
        VarAux = bHayCambios

        Return confirCerrar(Me, VarAux, APLI_CROQUIS_AVISO001 & " (" & NombreCroquis & ")." & vbNewLine & APLI_GENE_AVISO80_1)
    End Function

    ''' <summary>
    ''' The base class writes first and this method then appends depth and level, the same order
    ''' DeSerializaXML reads them in. Single.ToString follows the current culture, so 12.5 may be
    ''' written as "12,5".
    ''' </summary>
    Public Overrides Function SerializaXML(ByRef writer As XmlTextWriter) As Boolean
        Try
            MyBase.SerializaXML(writer)

            writer.WriteElementString("profundidad", nProfundidad.ToString)
            writer.WriteElementString("nivelPiezometrico", nNivelPiezo.ToString)

            Return True
        Catch ex As Exception
            Return False
        End Try
    End Function
#End Region

End Class

''' <summary>
''' Clase proyecto que gestiona los croquis de pozo
''' </summary>
Public Class clsProyectoCroquis
    Inherits clsProyectoHidro

#Region "Datos"
    ''' <summary>
    ''' In-memory sketches. AddCroquis checks names and new IDs against this list only.
    ''' </summary>
    Private _misCroquis As List(Of clsPozoCroquis)
    ''' <summary>
    ''' Sketch database file. It is written to and read from the project file by path, and cloned in
    ''' copiaClase.
    ''' </summary>
    Private oArchivoCroquis As clsArchivo
    Private miVista As clsVista

#End Region

#Region "Rutinas públicas: general"
    Property ArchiBDCroquis() As clsArchivo
        Get
            Return oArchivoCroquis
        End Get
        Set(ByVal value As clsArchivo)
            oArchivoCroquis = value
        End Set
    End Property

    ''' <summary>
    ''' These are drawing settings with their defaults. ficheroEscribe and ficheroLee carry all of
    ''' them except NumeroVersionBDCroquis, SePuedeEscribirBDCroquis and CroquisActual, which only
    ''' copiaClase carries.
    ''' </summary>
    Public Property CabeceraCroquis() As String = "CROQUIS DE POZO"
    ''' <summary>
    ''' Opaque colour. In the project file it is stored as the signed integer from ToArgb.
    ''' </summary>
    Public Property ColorNivelPiezometrico() As Color = Color.FromArgb(255, 89, 198, 238)
    Public Property ConoAutomatico() As Boolean = False
    ''' <summary>
    ''' Lleva asociado el ultimo croquis seleccionado
    ''' </summary>
    Public Property CroquisActual() As clsPozoCroquis = Nothing
    Public Property DiametroMinimo As Single = 50
    Public Property EscribirCabeceraCroquis() As Boolean = True
    Public Property EscribirCabeceraInventario() As Boolean = True
    Public Property EscribirPie() As Boolean = True
    Public Property EscribirNivel() As Boolean = True
    Public Property EscribirFecha() As Boolean = True
    Public Property ItemTitulo1() As Byte = 2
    Public Property ItemTitulo2() As Byte = 6
    Public Property LongitudCono() As Single = 2
    'cambia este numero cuando se cambie la estructura
    Public Property NumeroVersionBDCroquis() As Integer = 0
    Public Property RepresentaNivelPiezo() As Byte = 1
    Public Property SeparacionMinima() As Single = 49
    Public Property SePuedeEscribirBDCroquis() As Boolean = False
    Public Property TramoMinimo() As Single = 1
    Public Property Vista() As clsVista
        Get
            Return miVista
        End Get
        Set(ByVal value As clsVista)
            miVista = value
        End Set
    End Property

#End Region

#Region "Constructores clase"
    ''' <summary>
    ''' The base is built and reset before the assembly and the two database files are stored, so
    ''' the values passed here override whatever iniciaClase left.
    ''' </summary>
    Public Sub New(ByVal _eseExe As System.Reflection.Assembly, _
                   ByVal ArchiBDCroquis As clsArchivo, _
                   ByVal ArchiBDAux As clsArchivo)
        MyBase.New()
        Call iniciaClase()

        eseExe = _eseExe
        ArchiBDInventario = ArchiBDAux
        Me.ArchiBDCroquis = ArchiBDCroquis
    End Sub

    ''' <summary>
    ''' If the file name is empty or reading fails, the project keeps its defaults. A failed read
    ''' also shows ficheroLee's warning message.
    ''' </summary>
    Public Sub New(ByVal eseArchivo As clsArchivo, _
                   ByVal _eseExe As System.Reflection.Assembly, _
                   ByVal ArchiBDCroquis As clsArchivo, _
                   ByVal ArchiBDAux As clsArchivo)
        Call Me.New(_eseExe, ArchiBDCroquis, ArchiBDAux)
        ' A given project file is opened, as the other parts' projects open theirs.
        If eseArchivo IsNot Nothing AndAlso eseArchivo.NombreCompleto <> "" Then ficheroLee(eseArchivo)
    End Sub
    ''' <summary>
    ''' The new project gets the same assembly and database files, then a full copy with bClonaDatos
    ''' True, so its sketches and view are separate objects.
    ''' </summary>
    Public Overrides Function clonaClase() As clsProyecto
        Dim clase As clsProyectoCroquis

        clase = New clsProyectoCroquis(eseExe, oArchivoCroquis, MyBase.ArchiBDInventario)
        clase.copiaClase(Me, True)

        Return clase
    End Function

    ''' <summary>
    ''' The sketch file is always cloned and the settings are always copied by value. Only the
    ''' sketches, the current sketch and the view depend on bClonaDatos.
    ''' </summary>
    Public Overloads Sub copiaClase(ByVal oClaseOri As clsProyectoCroquis, ByVal bClonaDatos As Boolean)
        Dim oPozo As clsPozoCroquis
        Dim oPozoOri As clsPozoCroquis

        MyBase.copiaClase(oClaseOri, bClonaDatos)

        ' Calls clonaClase on the source's sketch file, so the source must have one; the same
        ' applies to its view when bClonaDatos is True.
        oArchivoCroquis = oClaseOri.oArchivoCroquis.clonaClase()
        CabeceraCroquis = oClaseOri.CabeceraCroquis
        ColorNivelPiezometrico = oClaseOri.ColorNivelPiezometrico
        ConoAutomatico = oClaseOri.ConoAutomatico
        DiametroMinimo = oClaseOri.DiametroMinimo
        EscribirCabeceraCroquis = oClaseOri.EscribirCabeceraCroquis
        EscribirCabeceraInventario = oClaseOri.EscribirCabeceraInventario
        EscribirPie = oClaseOri.EscribirPie
        EscribirNivel = oClaseOri.EscribirNivel
        EscribirFecha = oClaseOri.EscribirFecha
        ItemTitulo1 = oClaseOri.ItemTitulo1
        ItemTitulo2 = oClaseOri.ItemTitulo2
        LongitudCono = oClaseOri.LongitudCono
        RepresentaNivelPiezo = oClaseOri.RepresentaNivelPiezo
        SeparacionMinima = oClaseOri.SeparacionMinima
        TramoMinimo = oClaseOri.TramoMinimo
        SePuedeEscribirBDCroquis = oClaseOri.SePuedeEscribirBDCroquis
        NumeroVersionBDCroquis = oClaseOri.NumeroVersionBDCroquis

        If bClonaDatos Then
            ' Clones are appended without clearing first, so any sketches already in this project
            ' stay ahead of the copied ones.
            For Each oPozoOri In oClaseOri._misCroquis
                oPozo = oPozoOri.clonaClase()
                _misCroquis.Add(oPozo)
                oPozo = Nothing
            Next
            ' The current sketch is cloned on its own, so after a deep copy it is a different
            ' object from the matching entry in _misCroquis.
            CroquisActual = If(oClaseOri.CroquisActual Is Nothing, Nothing, oClaseOri.CroquisActual.clonaClase())
            Vista = oClaseOri.Vista.clonaClase()
        Else
            ' The shallow branch shares the list, current sketch and view with the source, so
            ' changes through either project show in both.
            _misCroquis = oClaseOri._misCroquis
            CroquisActual = oClaseOri.CroquisActual
            Vista = oClaseOri.Vista
        End If
    End Sub

    ''' <summary>
    ''' reinicia la clase. Pensada para hacer un new sobre la instancia actual
    ''' evitando destruir variables que esten situadas en procedimientos por ejemplo
    ''' tambien podria ser un metodo de inicio de la clase
    ''' </summary>
    Protected Sub iniciaClase()
        ' After the base reset, this sets the file name, description and filter to the sketch
        ' constants. It also creates an empty sketch file and sketch list, and a view tied to a
        ' fresh clsProyectoMisSapos. An exception here is swallowed, so later fields keep their
        ' old values, but bCambiaProyecto is still cleared.
        MyBase.iniciaClase()
        Try
            _miArchivo.Nombre = APLI_CROQUIS_NUEVOPROYECTO
            _miArchivo.Descripcion = APLI_CROQUIS_PROYECTO
            _miArchivo.Filtro = APLI_CROQUIS_FILTROPROYECTO
            oArchivoCroquis = New clsArchivo

            _misCroquis = New List(Of clsPozoCroquis)

            Dim oProyecto As New clsProyectoMisSapos(eseExe)
            oProyecto.Nombre = brimeTec.funDeclara.APLI_SAPOS_ITEM_VISTA

            miVista = New clsVista(oProyecto)
            miVista.Nombre = APLI_CROQUIS_ITEM_VISTA
        Catch er As Exception

        End Try
        bCambiaProyecto = False

    End Sub
#End Region

#Region "Rutinas públicas: trabajo con croquis"
    ''' <summary>
    ''' A unique name comes first. For example, "Pozo" becomes "Pozo_1" if "Pozo" is taken. An
    ''' unsaved sketch then gets the next ID: with IDs 3 and 7 in the list it gets 8. The sketch is
    ''' added to the list before any database insert, so if the insert fails it stays listed and
    ''' False is returned. A sketch that already had an ID is only listed, and True is returned.
    ''' </summary>
    Public Function AddCroquis(ByVal elCroquis As clsPozoCroquis) As Boolean
        Dim bEsNuevoObjeto As Boolean
        Dim bHizoIt As Boolean
        Dim sNuevoNombre As String

        sNuevoNombre = compruebaNombre(elCroquis.NombreCroquis)
        ' This must be read before the ID is assigned below, since that assignment makes IDE
        ' non-zero.
        bEsNuevoObjeto = (elCroquis.IDE = 0)
        bHizoIt = False

        ' With the compruebaNombre in this class, an empty result comes only from an empty name
        ' that no listed sketch uses. Nothing is added in that case.
        If sNuevoNombre <> "" Then
            If elCroquis.IDE = 0 Then
                elCroquis.IDE = buscaUltimoId() + 1
            End If
            elCroquis.NombreCroquis = sNuevoNombre

            _misCroquis.Add(elCroquis)

            If bEsNuevoObjeto Then
                bHizoIt = meteCroquisBD(Me, elCroquis, True)
            Else
                bHizoIt = True
            End If
        End If

        Return bHizoIt
    End Function


    ''' <summary>
    ''' Linear search that returns the first sketch with that ID, or Nothing.
    ''' </summary>
    Public Function buscaCroquisPorID(ByVal nId As Integer) As clsPozoCroquis
        For Each oElemento As clsPozoCroquis In _misCroquis
            If oElemento.IDE = nId Then
                Return oElemento
            End If
        Next
        Return Nothing
    End Function

    ''' <summary>
    ''' Busca el ultimo ID usado por los croquis, esto facillitará meter nuevos datos
    ''' en la base de datos de muestras
    ''' </summary>
    Public Function buscaUltimoId() As Integer
        ' Starts at 0, so an empty list gives 0 and the first new sketch gets ID 1.
        Dim nId As Integer
        nId = 0
        For Each oElemento As clsPozoCroquis In _misCroquis
            nId = fMax(nId, oElemento.IDE)
        Next

        Return nId
    End Function

    ''' <summary>
    ''' Busca nombres que coincidan con el indicado como parametro
    ''' Si los encuentra inventa un nombre nuevo hasta que encuentre uno que no
    ''' coincida con ningun nombre de equipos
    ''' </summary>
    Public Overrides Function compruebaNombre(eseNombre As String) As String
        Dim bSigobuscando As Boolean
        Dim sSufijo As String
        Dim nIndice As Integer

        bSigobuscando = True
        nIndice = 0
        sSufijo = eseNombre

        Do While bSigobuscando
            If existeNombre(sSufijo) Then
                nIndice = nIndice + 1
                sSufijo = eseNombre & "_" & nIndice.ToString
            Else
                bSigobuscando = False
            End If
        Loop
        eseNombre = sSufijo

        Return eseNombre
    End Function

    ''' <summary>
    ''' Busca un nombre de croquis en particular y devuelve TRUE si lo encuentra
    ''' FALSO si no lo encuentra.
    ''' </summary>
    Public Overrides Function existeNombre(ByVal eseNombre As String) As Boolean
        ' Compares only NombreCroquis, so every sketch in the list, including one being checked,
        ' can match.
        For Each oElemento As clsPozoCroquis In _misCroquis
            If oElemento.NombreCroquis = eseNombre Then
                Return True
            End If
        Next

        Return False
    End Function

    ''' <summary>
    ''' Skips the given sketch by reference, so a sketch already in the list does not match its own
    ''' name. Only another sketch with the same name counts.
    ''' </summary>
    Public Overloads Function existeNombre(ByVal elCroquis As clsPozoCroquis) As Boolean
        Dim sNombre As String

        sNombre = elCroquis.NombreCroquis
        For Each oElemento As clsPozoCroquis In _misCroquis
            If Not oElemento Is elCroquis Then
                If oElemento.NombreCroquis = sNombre Then
                    Return True
                End If
            End If
        Next

        Return False
    End Function

    ''' <summary>
    ''' Elimina de la colección el croquis y de la base de datos
    ''' </summary>
    Public Function removeCroquis(ByVal elCroquis As clsPozoCroquis) As Boolean
        ' The list removal happens first and regardless of whether the sketch was listed. The
        ' result reports only the database delete, so a False still leaves the sketch out of
        ' memory.
        Dim bHizoIt As Boolean

        bHizoIt = False
        _misCroquis.Remove(elCroquis)
        bHizoIt = borraCroquisBD(Me, elCroquis)

        Return bHizoIt
    End Function

    ''' <summary>
    ''' Toma el croquis que se le pasa y sustituye el que ocupaba ese lugar al que pasa 
    ''' </summary>
    Public Function sustituyeCroquis(nIndex As Integer, _
                                     elCroquis As clsPozoCroquis, _
                                     ByVal bCierro As Boolean) As Boolean
        ' Overwrites the entry at nIndex, which must lie within the list. The database write uses
        ' False, so it treats the sketch as an existing record; name uniqueness is not checked
        ' here.
        Dim bHizoit As Boolean = True

        _misCroquis(nIndex) = elCroquis

        If meteCroquisBD(Me, elCroquis, False) Then
        Else
            bHizoit = False
        End If

        Return bHizoit
    End Function

    ''' <summary>
    ''' Replacing the list swaps out the whole collection. HayCroquis, the ID search and the name
    ''' checks all read it, so it should not be Nothing.
    ''' </summary>
    Public Property LosCroquis() As List(Of clsPozoCroquis)
        Get
            Return _misCroquis
        End Get
        Set(ByVal value As List(Of clsPozoCroquis))
            _misCroquis = value
        End Set
    End Property

    Public ReadOnly Property HayCroquis() As Boolean
        Get
            Return _misCroquis.Count > 0
        End Get
    End Property


#End Region

#Region "Rutinas publicas: general"
    Public Function cargaMe() As Boolean
        ' Fills the project from its databases through sacaDatosBD and returns that call's result.
        Return sacaDatosBD(Me)
    End Function

    ''' <summary>
    ''' Reports a change if either the project or its view is flagged. The view is consulted only
    ''' when the project itself shows none.
    ''' </summary>
    Public Overridable Function compruebaCambios() As Boolean 'coger con pinzas
        Dim bHayCambios As Boolean

        bHayCambios = Me.HayCambios
        If bHayCambios = False Then
            If Vista.HayCambios Then bHayCambios = True
        End If

        Return bHayCambios
    End Function

    ''' <summary>
    ''' Gate checked by guardar. It always allows saving here, and subclasses can override it to
    ''' block saving.
    ''' </summary>
    Public Overridable Function compruebaTodoGrabado() As Boolean
        Return True
    End Function


    ''' <summary>
    ''' Writes the project as XML: the base data (SerializaXML_Datos), the sketch and inventory
    ''' databases it opens, its name, description and sketch settings. The sketches themselves
    ''' stay in the sketch database.
    ''' </summary>
    Public Overrides Function ficheroEscribe(ByVal eseArchivo As clsArchivo) As Boolean
        ' Success depends on SerializaXML_Datos, and any exception while writing turns it to
        ' False. A False from SerializaXML_Datos without an exception still writes the rest of the
        ' file. Only on success are the file's name, description, filter and time updated and the
        ' change flag cleared.
        Dim bGrabado As Boolean = False
        Dim grabaXML As XmlTextWriter

        Try
            If buscaDir(eseArchivo.NombreCompleto, FileAttribute.Normal) <> "" Then Kill(eseArchivo.NombreCompleto)
            ' Passing Nothing as the encoding makes XmlTextWriter write UTF-8 without an encoding
            ' attribute.
            grabaXML = New XmlTextWriter(eseArchivo.NombreCompleto, Nothing)
            With grabaXML
                .Formatting = Formatting.Indented
                .Indentation = 4
                .WriteStartDocument()
                .WriteStartElement("ProyectoCroquis")
                bGrabado = SerializaXML_Datos(grabaXML)
                .WriteElementString("BDCroquis", oArchivoCroquis.NombreCompleto)
                .WriteElementString("BDInventario", ArchiBDInventario.NombreCompleto)
                .WriteElementString("Nombre", Nombre)
                .WriteElementString("Descripcion", Descripcion)
                .WriteStartElement("Croquis")
                .WriteElementString("CabeceraCroquis", CabeceraCroquis)
                ' XmlConvert writes culture-invariant text, for example "true" or "2". An opaque
                ' colour has alpha 255 in its top byte, so ToArgb gives a negative number here,
                ' which ficheroLee reads back with ToInt32.
                .WriteElementString("ColorNivelPiezometrico", XmlConvert.ToString(ColorNivelPiezometrico.ToArgb))
                .WriteElementString("ConoAutomatico", XmlConvert.ToString(ConoAutomatico))
                .WriteElementString("DiametroMinimo", XmlConvert.ToString(DiametroMinimo))
                .WriteElementString("EscribirCabeceraCroquis", XmlConvert.ToString(EscribirCabeceraCroquis))
                .WriteElementString("EscribirCabeceraInventario", XmlConvert.ToString(EscribirCabeceraInventario))
                .WriteElementString("EscribirPie", XmlConvert.ToString(EscribirPie))
                .WriteElementString("EscribirNivel", XmlConvert.ToString(EscribirNivel))
                .WriteElementString("EscribirFecha", XmlConvert.ToString(EscribirFecha))
                .WriteElementString("ItemTitulo1", XmlConvert.ToString(ItemTitulo1))
                .WriteElementString("ItemTitulo2", XmlConvert.ToString(ItemTitulo2))
                .WriteElementString("LongitudCono", XmlConvert.ToString(LongitudCono))
                .WriteElementString("RepresentaNivelPiezo", XmlConvert.ToString(RepresentaNivelPiezo))
                .WriteElementString("SeparacionMinima", XmlConvert.ToString(SeparacionMinima))
                .WriteElementString("TramoMinimo", XmlConvert.ToString(TramoMinimo))
                .WriteEndElement()
                ' Closes the ProyectoCroquis root element; the element before it closes Croquis.
                .WriteEndElement()
                .WriteEndDocument()
                .Close()
            End With
        Catch ex As Exception
            bGrabado = False
        End Try

        If bGrabado Then
            eseArchivo.Nombre = Me.Nombre
            eseArchivo.Descripcion = Me.Descripcion
            eseArchivo.Filtro = Me.Filtro
            eseArchivo.Fecha = Now
            Me.Archivo = eseArchivo.clonaClase
            Me.HayCambios = False
        Else
            MessageBox.Show(APLI_GENE_AVISO32 & " " & eseArchivo.NombreArchivo & ".", APLI_GENE_AVISO33, MessageBoxButtons.OK, MessageBoxIcon.Warning)
        End If

        Return bGrabado
    End Function

    ''' <summary>
    ''' Reads a file written by ficheroEscribe: the base data, the names of the sketch and
    ''' inventory databases, the project's name, description and sketch settings. Opening the
    ''' databases is left to conexionesBDProyecto.
    ''' </summary>
    Public Overrides Function ficheroLee(ByVal eseArchivo As clsArchivo) As Boolean
        ' Reading stops at the base data. If DeSerializaXML_Datos returns False, nothing else is
        ' read and the result is False.
        Dim bLeido As Boolean = False
        Dim miXML As New XmlDocument
        Dim nodo As XmlNode

        Try
            ' With no resolver, no external DTD or entity referenced by the file is fetched while
            ' loading.
            miXML.XmlResolver = Nothing
            miXML.Load(eseArchivo.NombreCompleto)
            If DeSerializaXML_Datos("/ProyectoCroquis", miXML) Then
                nodo = miXML.SelectSingleNode("/ProyectoCroquis/BDCroquis")
                ' The database paths only become new clsArchivo objects here, and a missing
                ' element keeps the file set by the constructor.
                If nodo IsNot Nothing Then oArchivoCroquis = New clsArchivo(nodo.InnerText)
                nodo = miXML.SelectSingleNode("/ProyectoCroquis/BDInventario")
                If nodo IsNot Nothing Then ArchiBDInventario = New clsArchivo(nodo.InnerText)
                nodo = miXML.SelectSingleNode("/ProyectoCroquis/Nombre")
                If nodo IsNot Nothing Then Nombre = nodo.InnerText
                nodo = miXML.SelectSingleNode("/ProyectoCroquis/Descripcion")
                If nodo IsNot Nothing Then Descripcion = nodo.InnerText
                ' The sketch settings, written by ficheroEscribe in one element.
                nodo = miXML.SelectSingleNode("/ProyectoCroquis/Croquis")
                ' Once the Croquis element exists, every child must exist too. A missing child
                ' makes nodo(...) return Nothing and InnerText throw, so the read returns False
                ' with the settings before it already assigned.
                If nodo IsNot Nothing Then
                    CabeceraCroquis = nodo("CabeceraCroquis").InnerText
                    ColorNivelPiezometrico = Color.FromArgb(XmlConvert.ToInt32(nodo("ColorNivelPiezometrico").InnerText))
                    ConoAutomatico = XmlConvert.ToBoolean(nodo("ConoAutomatico").InnerText)
                    DiametroMinimo = XmlConvert.ToSingle(nodo("DiametroMinimo").InnerText)
                    EscribirCabeceraCroquis = XmlConvert.ToBoolean(nodo("EscribirCabeceraCroquis").InnerText)
                    EscribirCabeceraInventario = XmlConvert.ToBoolean(nodo("EscribirCabeceraInventario").InnerText)
                    EscribirPie = XmlConvert.ToBoolean(nodo("EscribirPie").InnerText)
                    EscribirNivel = XmlConvert.ToBoolean(nodo("EscribirNivel").InnerText)
                    EscribirFecha = XmlConvert.ToBoolean(nodo("EscribirFecha").InnerText)
                    ItemTitulo1 = XmlConvert.ToByte(nodo("ItemTitulo1").InnerText)
                    ItemTitulo2 = XmlConvert.ToByte(nodo("ItemTitulo2").InnerText)
                    LongitudCono = XmlConvert.ToSingle(nodo("LongitudCono").InnerText)
                    RepresentaNivelPiezo = XmlConvert.ToByte(nodo("RepresentaNivelPiezo").InnerText)
                    SeparacionMinima = XmlConvert.ToSingle(nodo("SeparacionMinima").InnerText)
                    TramoMinimo = XmlConvert.ToSingle(nodo("TramoMinimo").InnerText)
                End If
                bLeido = True
            End If
        Catch ex As Exception
            bLeido = False
        End Try

        If bLeido Then
            ' The project keeps the name and description it was saved with, as ficheroEscribe
            ' gives them to the file it writes.
            eseArchivo.Nombre = Me.Nombre
            eseArchivo.Descripcion = Me.Descripcion
            eseArchivo.Filtro = Me.Filtro
            Me.Archivo = eseArchivo.clonaClase
            Me.HayCambios = False
        Else
            MessageBox.Show(APLI_GENE_AVISO31 & " " & eseArchivo.NombreCompleto & ".", APLI_GENE_AVISO34, MessageBoxButtons.OK, MessageBoxIcon.Warning)
        End If

        Return bLeido
    End Function

    Public Overrides Function guardar() As Boolean
        ' Saving is refused outright when compruebaTodoGrabado reports unsaved parts. Otherwise
        ' guardaProyecto decides.
        If compruebaTodoGrabado() = False Then Return False
        Return guardaProyecto(Me)
    End Function

    Public Overrides Function sePuedeCerrar() As Boolean

        Dim VarAux As Boolean

        ' Counts changes in the view as well as in the project, through compruebaCambios.
        VarAux = compruebaCambios()

        Return confirCerrar(Me, VarAux, APLI_GENE_AVISO80 & "." & vbNewLine & APLI_GENE_AVISO80_1)
    End Function

#End Region

End Class
