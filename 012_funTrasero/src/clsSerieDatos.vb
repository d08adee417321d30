' Abstract base for a named, georeferenced data series that is also bound to a file descriptor. It
' adds a latitude, a series type, a list of extra properties, a tag, a change flag and total and
' good data counts to the inherited point data. Both constructors run iniciaClase first, and
' cloning picks the concrete subclass from TipoSerie. SerializaXML writes a DatosPunto element and
' an optional PropiedadesExtra block, which DeSerializaXML reads back under the same header path.
' The parameterless ficheroEscribe settles on a .txt target, asking the user if needed, then hands
' off to the subclass overload that does the writing.
Imports funGene

<Serializable()> _
Public MustInherit Class clsSerieDatos
    Inherits clsGeoPunto
    Implements funGene.funDeclara.IConArchivo

    ''' <summary>
    ''' File descriptor behind Descripcion, Fecha and Filtro, which read and write it directly and
    ''' need it non-null; iniciaClase always creates one.
    ''' </summary>
    Private _miArchivo As funGene.clsArchivo
    Private nTipoSerie As funDeclara.Tipo_Serie
    Private _latitud As Single
    Private _propiedades As ArrayList
    Private _tag As Object
    Private bHayCambios As Boolean
    ''' <summary>
    ''' numDatos and numDatosOK start at zero here and only subclasses can change them; operator =
    ''' compares both.
    ''' </summary>
    Protected numDatos As Integer
    Protected numDatosOK As Integer

#Region "Getters&Setters"
    Public Property Archivo() As funGene.clsArchivo Implements funGene.funDeclara.IConArchivo.Archivo
        Get
            Return _miArchivo
        End Get
        Set(ByVal value As funGene.clsArchivo)
            ' Stores value.clonaClase, not value itself, so assigning Nothing fails on the call.
            _miArchivo = value.clonaClase
        End Set
    End Property
    Public Property Descripcion() As String Implements funGene.funDeclara.IConArchivo.Descripcion
        Get
            Return _miArchivo.Descripcion
        End Get
        Set(ByVal value As String)
            _miArchivo.Descripcion = value
        End Set
    End Property
    Public Property Fecha() As Date Implements funGene.funDeclara.IConArchivo.Fecha
        Get
            Return _miArchivo.Fecha
        End Get
        Set(ByVal value As Date)
            _miArchivo.Fecha = value
        End Set
    End Property
    Public Property Filtro() As String Implements funGene.funDeclara.IConArchivo.Filtro
        Get
            Return _miArchivo.Filtro
        End Get
        Set(ByVal value As String)
            _miArchivo.Filtro = value
        End Set
    End Property

    Public Property HayCambios() As Boolean Implements funGene.funDeclara.IConArchivo.HayCambios
        Get
            Return bHayCambios
        End Get
        Set(ByVal value As Boolean)
            bHayCambios = value
        End Set
    End Property
    Public Property Latitud() As Single
        Get
            Return _latitud
        End Get
        Set(ByVal value As Single)
            _latitud = value
        End Set
    End Property
    Public ReadOnly Property NumeroDatos() As Integer
        Get
            Return numDatos
        End Get
    End Property
    Public ReadOnly Property NumeroDatosBuenos() As Integer
        Get
            Return numDatosOK
        End Get
    End Property
    Public Property TipoSerie() As funDeclara.Tipo_Serie
        Get
            Return nTipoSerie
        End Get
        Set(ByVal value As funDeclara.Tipo_Serie)
            nTipoSerie = value
        End Set
    End Property
    Public Property Tag() As Object
        Get
            Return _tag
        End Get
        Set(ByVal value As Object)
            _tag = value
        End Set
    End Property

#End Region

    Public Sub New()
        MyBase.New()
        iniciaClase()
    End Sub
    ''' <summary>
    ''' Me.New runs iniciaClase before the name and type are set, so the reset cannot overwrite
    ''' them.
    ''' </summary>
    Public Sub New(ByVal _nombre As String, ByVal eseTipo As funDeclara.Tipo_Serie)
        Me.New()
        Me.Nombre = _nombre
        Me.TipoSerie = eseTipo
    End Sub

    ''' <summary>
    ''' Only Temporal and XY have a concrete class; a series left at Ninguna, as after the
    ''' parameterless constructor, clones to Nothing.
    ''' </summary>
    Public Overrides Function clonaClase() As funGene.clsGeoPunto
        Select Case TipoSerie
            Case funDeclara.Tipo_Serie.Temporal
                Dim nuevaSerie As New clsSerieDatosTempo
                nuevaSerie.copiaClase(Me, True)
                Return nuevaSerie
            Case funDeclara.Tipo_Serie.XY
                Dim nuevaSerie As New clsSerieDatosXY
                nuevaSerie.copiaClase(Me, True)
                Return nuevaSerie
            Case Else
                Return Nothing
        End Select
    End Function

    ''' <summary>
    ''' Shadows the base copy for this type; the data counts are not copied here.
    ''' </summary>
    Public Shadows Sub copiaClase(ByVal oClaseOri As clsSerieDatos)
        MyBase.copiaClase(oClaseOri)
        _miArchivo = oClaseOri._miArchivo.clonaClase
        nTipoSerie = oClaseOri.nTipoSerie
        _latitud = oClaseOri._latitud
        ' Cleared first so that copying into an existing series replaces its properties instead of
        ' appending to them.
        _propiedades.Clear()
        For Each item As funDeclara.MiPropiedad In oClaseOri._propiedades
            _propiedades.Add(item)
        Next
        _tag = oClaseOri._tag
        bHayCambios = oClaseOri.bHayCambios
    End Sub

    Protected Overrides Sub iniciaClase()
        MyBase.iniciaClase()
        ' Fresh default descriptor stamped with the current time, so a new series never shares one
        ' with another object.
        _miArchivo = New funGene.clsArchivo("", funDeclara.APLI_TRASERO_NUEVASERIE, "", funDeclara.APLI_TRASERO_FILTROARCHI)
        _miArchivo.Fecha = Now
        nTipoSerie = funDeclara.Tipo_Serie.Ninguna
        _latitud = 0
        _propiedades = New ArrayList
        _tag = Nothing
        numDatos = 0
        numDatosOK = 0
        bHayCambios = False
    End Sub

    ''' <summary>
    ''' Equality covers file name with extension, name, type, both counts and position (UTM X and Y,
    ''' zone, latitude, elevation); properties, tag, change flag and description do not affect it.
    ''' </summary>
    Public Overloads Shared Operator =(ByVal serie1 As clsSerieDatos, ByVal serie2 As clsSerieDatos) As Boolean
        Return (serie1.Archivo.NombreArchivoExtension = serie2.Archivo.NombreArchivoExtension And _
           serie1.Nombre = serie2.Nombre And _
            serie1.TipoSerie = serie2.TipoSerie And
            serie1.numDatos = serie2.numDatos And serie1.numDatosOK = serie2.numDatosOK And _
            serie1.X_UTM = serie2.X_UTM And serie1.Y_UTM = serie2.Y_UTM And serie1.Huso = serie2.Huso And serie1.Latitud = serie2.Latitud And serie1.Cota = serie2.Cota)
    End Operator
    Public Overloads Shared Operator <>(ByVal serie1 As clsSerieDatos, ByVal serie2 As clsSerieDatos) As Boolean
        Return (Not serie1 = serie2)
    End Operator

    ''' <summary>
    ''' Returns the internal list itself, so a caller's changes alter the series.
    ''' </summary>
    Public Function Propiedades() As ArrayList
        Return _propiedades
    End Function
    Public Function Propiedades_Add(ByVal esaPropiedad As funDeclara.MiPropiedad) As Boolean
        _propiedades.Add(esaPropiedad)
        Return True
    End Function
    Public Function Propiedades_Count() As Integer
        Return _propiedades.Count
    End Function
    ''' <summary>
    ''' Removing an item that is not in the list changes nothing and still returns True, like
    ''' Propiedades_Add.
    ''' </summary>
    Public Function Propiedades_Remove(ByVal esaPropiedad As funDeclara.MiPropiedad) As Boolean
        _propiedades.Remove(esaPropiedad)
        Return True
    End Function
    Public Overrides Function DeSerializaXML(ByVal nVersion As Integer, ByVal cabecera As String, ByVal doc As System.Xml.XmlDocument) As Boolean
        ' The base reads from inside DatosPunto, matching SerializaXML, where the base writes
        ' within that element.
        MyBase.DeSerializaXML(nVersion, cabecera & "DatosPunto/", doc)
        Dim elNodo As Xml.XmlNode
        elNodo = doc.SelectSingleNode(cabecera & "DatosPunto/latitud")
        If Not elNodo Is Nothing Then
            Latitud = elNodo.InnerXml.ToString.ToNumber
        End If

        ' Propiedades extra
        elNodo = doc.SelectSingleNode(cabecera & "PropiedadesExtra/numero")
        ' A missing count node means no extras, so the loop does not run.
        Dim elNumExtras = If(elNodo IsNot Nothing, CInt(elNodo.InnerXml), 0)
        For i = 1 To elNumExtras
            elNodo = doc.SelectSingleNode(cabecera & "PropiedadesExtra/Extra_" & i.ToString)
            If elNodo IsNot Nothing Then
                If elNodo.InnerXml <> String.Empty Then
                    ' Only entries whose split has upper bound 3 are read, taking name, type and
                    ' value from pieces 1 to 3; others are skipped silently.
                    Dim trozos() As String = elNodo.InnerXml.TrozosEnMatriz("|")
                    If trozos.GetUpperBound(0) = 3 Then
                        Dim miPropi As New funDeclara.MiPropiedad
                        miPropi.Nombre = trozos(1).leeCadenaXML.Trim
                        miPropi.Tipo = CInt(trozos(2).leeCadenaXML.Trim)
                        miPropi.Valor = trozos(3).leeCadenaXML.Trim
                        Propiedades_Add(miPropi)
                        ' Appended properties accumulate on top of any already present, since the
                        ' list is not cleared here.
                        miPropi = Nothing
                    End If
                End If
            End If
        Next
        Return True
    End Function

    ''' <summary>
    ''' Resolves a target file and delegates; returns False when the user cancels the file dialog.
    ''' </summary>
    Public Function ficheroEscribe() As Boolean
        Dim nuevoArchi As funGene.clsArchivo
        If _miArchivo Is Nothing Then
            nuevoArchi = New funGene.clsArchivo
        Else
            ' Works on a clone so choosing a file here never changes the series' own descriptor.
            nuevoArchi = _miArchivo.clonaClase
        End If
        ' miramos si nos han facilitado un archivo con extension TXT y si existe
        If nuevoArchi.NombreCompleto <> "" Then
            If nuevoArchi.NombreArchivo <> "" Then
                If nuevoArchi.ExtensionArchivo.ToLower = "txt" Then
                    ' A named .txt file that buscaDir finds skips the dialog entirely.
                    If buscaDir(nuevoArchi.NombreCompleto, FileAttribute.Normal) <> "" Then
                        GoTo teEscribo
                    End If
                End If
            End If
        End If
        ' Generamos un nombre de archivo
        Dim miArchi As String = Me.Nombre & ".txt"
        If (nuevoArchi.PathArchivo.Trim <> "") Then
            ' The proposed name keeps the current folder when there is one, e.g. folder plus
            ' "Pozo1.txt" for a series named Pozo1.
            miArchi = nuevoArchi.PathBarra & miArchi
        End If
        ' ahora hay que modificarlo a traves de la funcion generica que pregunta al usuario
        nuevoArchi = New funGene.clsArchivo(miArchi, Me.Nombre, "", funDeclara.APLI_TRASERO_FILTROARCHI)
        ' Only the first file returned by the dialog is used; an empty full name is treated as
        ' cancellation.
        nuevoArchi = buscaArchivo(False, nuevoArchi, "", Filtro, 0, False)(0)
        If nuevoArchi.NombreCompleto = "" Then
            Return False
        End If
teEscribo:
        ' The overload supplied by the concrete series does the actual writing.
        Return ficheroEscribe(nuevoArchi)
    End Function

#Region "ficheroEscribe/Lee"
    Public MustOverride Function ficheroEscribe(ByVal eseArchivo As funGene.clsArchivo) As Boolean
    ''' <summary>
    ''' Returns a Byte status rather than a Boolean.
    ''' </summary>
    Public MustOverride Function ficheroLee(ByVal eseArchivo As funGene.clsArchivo) As Byte
    ' Closes a writer or reader left open by a failed write or read. A second failure while
    ' closing is ignored, so the caller still returns its own result.
    Protected Shared Sub cierraSinError(ByVal oRecurso As IDisposable)
        ' Nothing is accepted so callers can pass a writer that was never opened.
        If oRecurso Is Nothing Then Exit Sub
        Try
            oRecurso.Dispose()
        Catch
        End Try
    End Sub
#End Region

    ''' <summary>
    ''' Extras are numbered from 1 to match the read loop: two properties give numero 2, then
    ''' Extra_1 and Extra_2, each as name|type|value.
    ''' </summary>
    Public Overrides Function SerializaXML(ByRef writer As System.Xml.XmlTextWriter) As Boolean
        writer.WriteStartElement("DatosPunto")
        MyBase.SerializaXML(writer)
        writer.WriteElementString("latitud", _latitud)
        writer.WriteEndElement()
        ' Propiedades extra
        If _propiedades.Count > 0 Then
            writer.WriteStartElement("PropiedadesExtra")
            writer.WriteElementString("numero", _propiedades.Count)
            Dim miPropi As funDeclara.MiPropiedad
            Dim txtPropis As String
            For i = 0 To _propiedades.Count - 1
                miPropi = _propiedades(i)
                txtPropis = miPropi.Nombre & "|" & CInt(miPropi.Tipo) & "|" & miPropi.Valor.ToString
                writer.WriteElementString("Extra_" & (i + 1).ToString, txtPropis)
            Next
            writer.WriteEndElement()
        End If

        Return True
    End Function

#Region "abstract"
    ''' <summary>
    ''' Operations each concrete series must supply; guardar and sePuedeCerrar satisfy the
    ''' IConNombre_Guarda contract.
    ''' </summary>
    Public MustOverride Function limpiarDatos() As Boolean
    Public MustOverride Function obtenerDatosVector(ByRef serX As Single(), ByRef serY As Single()) As Integer
    Public MustOverride Function guardar() As Boolean Implements funGene.funDeclara.IConNombre_Guarda.guardar
    Public MustOverride Function sePuedeCerrar() As Boolean Implements funGene.funDeclara.IConNombre_Guarda.sePuedeCerrar
#End Region

End Class
