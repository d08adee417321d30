' Defines the common base for a data series: its file descriptor, identifier, location fields,
' free-text notes, a list of extra properties and the point counters that derived series maintain.
' Name, description, date and filter are not stored here but read from and written to the wrapped
' file object, so that object must exist before they are used. The constructors always run
' iniciaClase first to set that object and the other defaults. Cloning, copying and equality work
' on these header fields only. Reading, writing, clearing and extracting the data points are left
' to the derived classes through the abstract members.
Imports funGene.funGene

<Serializable()> Public MustInherit Class clsSerieDatos
    Implements funGene.funDeclara.IConArchivo

    ''' <summary>
    ''' File descriptor behind Nombre, Descripcion, Fecha and Filtro; every assignment stores a
    ''' clone, never the caller's instance.
    ''' </summary>
    Private _miArchivo As funGene.clsArchivo
    Private nTipoSerie As funDeclara.Tipo_Serie : Private numID As Integer
    ''' <summary>
    ''' Integer coordinates, elevation and zone, plus latitude as Single; iniciaClase sets all to 0
    ''' except nHuso, which starts at 30.
    ''' </summary>
    Private nXxx As Integer, nYyy As Integer, nZzz As Integer, nHuso As Integer, _latitud As Single
    Private _observa As String
    ''' <summary>Lista de propiedades de esta serie de datos. Se usará para alojar las variables característias de este tipo de serie</summary>
    Private _propiedades As ArrayList
    Private _tag As Object

    ''' <summary>
    ''' Returned and set unchanged through HayCambios; copiaClase copies it and iniciaClase resets
    ''' it to False.
    ''' </summary>
    Private bHayCambios As Boolean
    'Numero de puntos que tiene la serie
    Protected numDatos As Integer
    ''' <summary>
    ''' Protected so derived series can update the totals; this class only resets both counters to 0
    ''' and exposes them read-only.
    ''' </summary>
    Protected numDatosOK As Integer


#Region " Properties "
    Property Archivo() As funGene.clsArchivo Implements funGene.funDeclara.IConArchivo.Archivo
        Get
            Return Me._miArchivo
        End Get
        Set(ByVal Value As funGene.clsArchivo)
            ' Value is cloned, so later edits to the caller's object do not reach this series;
            ' Value must not be Nothing.
            Me._miArchivo = Value.clonaClase
        End Set
    End Property


    Property Descripcion() As String Implements funGene.funDeclara.IConArchivo.Descripcion
        Get
            ' Delegates to the wrapped file, so it needs the _miArchivo that iniciaClase creates.
            Return Me._miArchivo.Descripcion
        End Get
        Set(ByVal Value As String)
            Me._miArchivo.Descripcion = Value
        End Set
    End Property


    Property Fecha() As Date Implements funGene.funDeclara.IConArchivo.Fecha
        Get
            Return Me._miArchivo.Fecha
        End Get
        Set(ByVal Value As Date)
            Me._miArchivo.Fecha = Value
        End Set
    End Property


    Property Filtro() As String Implements funGene.funDeclara.IConArchivo.Filtro
        Get
            Return Me._miArchivo.Filtro
        End Get
        Set(ByVal Value As String)
            Me._miArchivo.Filtro = Value
        End Set
    End Property

    Public Property HayCambios() As Boolean Implements funGene.funDeclara.IConArchivo.HayCambios
        Get
            Return Me.bHayCambios
        End Get
        Set(ByVal Value As Boolean)
            Me.bHayCambios = Value
        End Set
    End Property

    Public Property IDE() As Integer Implements funGene.funDeclara.IConArchivo.IDE
        Get
            Return Me.numID
        End Get
        Set(ByVal Value As Integer)
            Me.numID = Value
        End Set
    End Property

    Property Nombre() As String Implements funGene.funDeclara.IConArchivo.Nombre
        Get
            Return Me._miArchivo.Nombre
        End Get
        Set(ByVal Value As String)
            ' Blank or whitespace-only names are ignored and the previous name stays, so the name
            ' cannot be cleared through this property.
            If Value.Trim.Length > 0 Then Me._miArchivo.Nombre = Value
        End Set
    End Property


    Property Huso() As Integer
        Get
            Return Me.nHuso
        End Get
        Set(ByVal Value As Integer)
            Me.nHuso = Value
        End Set
    End Property

    Property Latitud() As Single
        Get
            Return Me._latitud
        End Get
        Set(ByVal Value As Single)
            Me._latitud = Value
        End Set
    End Property


    ReadOnly Property NumeroDatos() As Integer
        Get
            Return Me.numDatos
        End Get
    End Property

    ReadOnly Property NumeroDatosBuenos() As Integer
        Get
            Return Me.numDatosOK
        End Get
    End Property

    Property Observaciones() As String
        Get
            Return Me._observa
        End Get
        Set(ByVal Value As String)
            Me._observa = Value
        End Set
    End Property

    Public Property TipoSerie() As funDeclara.Tipo_Serie
        Get
            Return Me.nTipoSerie
        End Get
        Set(ByVal Value As funDeclara.Tipo_Serie)
            Me.nTipoSerie = Value
        End Set
    End Property

    Property X_UTM() As Integer
        Get
            Return Me.nXxx
        End Get
        Set(ByVal Value As Integer)
            Me.nXxx = Value
        End Set
    End Property
    Property Y_UTM() As Integer
        Get
            Return Me.nYyy
        End Get
        Set(ByVal Value As Integer)
            Me.nYyy = Value
        End Set
    End Property
    Property COTA() As Integer
        Get
            Return Me.nZzz
        End Get
        Set(ByVal Value As Integer)
            Me.nZzz = Value
        End Set
    End Property

    Property Tag() As Object
        Get
            Return Me._tag
        End Get
        Set(ByVal Value As Object)
            Me._tag = Value
        End Set
    End Property
#End Region

#Region " New"

    Sub New()
        Call iniciaClase()
    End Sub


    Sub New(ByVal _nombre As String, ByVal eseTipo As funDeclara.Tipo_Serie)
        ' Runs first so _miArchivo already exists when the Nombre setter below writes into it.
        Me.New()
        Me.Nombre() = _nombre
        Me.TipoSerie = eseTipo
    End Sub

    ''' <summary>Clona los datos de esta serie de datos</summary>
    '''<remarks>realmente no se clona la serie de datos. Ojo. Habria que hacerlo de alguna manera</remarks>
    Function clonaClase() As clsSerieDatos
        ' Creates the concrete subclass that matches TipoSerie; for a type with no Case here, such
        ' as Ninguna, the function returns Nothing.
        Select Case Me.TipoSerie
            Case funDeclara.Tipo_Serie.Temporal
                Dim ClonSerie As New clsSerieDatosTempo
                Call ClonSerie.copiaClase(Me, True)
                Return ClonSerie
            Case funDeclara.Tipo_Serie.XY
                Dim ClonSerie As New clsSerieDatosXY
                Call ClonSerie.copiaClase(Me, True)
                Return ClonSerie
        End Select
    End Function

    ''' <summary>
    ''' Copies the header of another series into this one; point data and counters are not copied,
    ''' and _propiedades must already exist because it is cleared, not recreated.
    ''' </summary>
    Public Sub copiaClase(ByVal oClaseOri As clsSerieDatos)
        ' The file descriptor is cloned, so the two series do not share file settings.
        Me._miArchivo = oClaseOri._miArchivo.clonaClase

        Me.nTipoSerie = oClaseOri.TipoSerie
        Me.numID = oClaseOri.numID
        Me.nXxx = oClaseOri.X_UTM : Me.nYyy = oClaseOri.Y_UTM : Me.nZzz = oClaseOri.COTA : Me.nHuso = oClaseOri.Huso : Me._latitud = oClaseOri._latitud
        Me._observa = oClaseOri._observa
        ' Properties are added one by one into this series' own list, so adding or removing items
        ' later on either list leaves the other list unchanged.
        Me._propiedades.Clear()
        Dim unaPropiedad As funDeclara.MiPropiedad
        
        For Each unaPropiedad In oClaseOri._propiedades
            Me._propiedades.Add(unaPropiedad)
        Next

        ' The tag object itself is assigned, so both series point to the same tag.
        Me._tag = oClaseOri._tag
        Me.bHayCambios = oClaseOri.HayCambios
    End Sub

    'Inicia las propiedades de esta clase
    Protected Sub iniciaClase()
        ' Sets every field to its default: a new file descriptor dated now, type Ninguna, ID 0,
        ' zone 30, empty notes, an empty property list and zero point counts.
        Me._miArchivo = New funGene.clsArchivo("", funDeclara.APLI_TRASERO_NUEVASERIE, "", funDeclara.APLI_TRASERO_FILTROARCHI)
        Me._miArchivo.Fecha = Now
        Me.nTipoSerie = funDeclara.Tipo_Serie.Ninguna : Me.numID = 0
        Me.nXxx = 0 : Me.nYyy = 0 : Me.nZzz = 0 : Me.nHuso = 30 : Me._latitud = 0
        Me._observa = ""
        Me._propiedades = New ArrayList
        Me._tag = Nothing
        Me.numDatos = 0 : Me.numDatosOK = 0
        Me.bHayCambios = False
    End Sub

    ''' <summary>
    ''' Two series are equal when file name with extension, name, type, both point counts, X, Y,
    ''' zone, latitude and elevation all match; ID, notes, properties, tag and the point values are
    ''' not compared.
    ''' </summary>
    Public Shared Operator =(ByVal serie1 As clsSerieDatos, ByVal serie2 As clsSerieDatos) As Boolean
        Return (serie1.Archivo.NombreArchivoExtension = serie2.Archivo.NombreArchivoExtension) _
                And (serie1.Nombre = serie2.Nombre) _
                And (serie1.TipoSerie = serie2.TipoSerie) _
                And (serie1.numDatos = serie2.numDatos) _
                And (serie1.numDatosOK = serie2.numDatosOK) _
                And (serie1.X_UTM = serie2.X_UTM) And (serie1.Y_UTM = serie2.Y_UTM) And (serie1.Huso = serie2.Huso) _
                And (serie1.Latitud = serie2.Latitud) And (serie1.COTA = serie2.COTA)
    End Operator

    Public Shared Operator <>(ByVal serie1 As clsSerieDatos, ByVal serie2 As clsSerieDatos) As Boolean
        ' Defined as the exact negation of the equality operator above.
        Return Not (serie1 = serie2)
    End Operator

    ''' <summary>Trae la lista de propiedades.</summary>
    Function Propiedades() As ArrayList
        ' Returns the live list, so changes made by the caller change this series' properties
        ' directly.
        Return Me._propiedades
    End Function

    ''' <summary>Añade una propiedad a la lista de propiedades a considerar para cada serie de datos.</summary>
    Function Propiedades_Add(ByVal esaPropiedad As funDeclara.MiPropiedad) As Boolean
        ' Duplicates are allowed; the function always returns True.
        Me._propiedades.Add(esaPropiedad)
        Return True
    End Function
    ''' <summary>Damos el número de propiedades de esta serie de datos</summary>
    Function Propiedades_Count() As Integer
        Return Me._propiedades.Count
    End Function
    ''' <summary>Eliminamos una propiedad</summary>
    Function Propiedades_Remove(ByVal esaPropiedad As funDeclara.MiPropiedad) As Boolean
        ' ArrayList.Remove removes only the first match and does nothing if the item is absent;
        ' the result is True in every case.
        Me._propiedades.Remove(esaPropiedad)
        Return True
    End Function


#End Region

    ''' <summary>
    ''' Overload supplied by each derived class that writes the points to the given file.
    ''' </summary>
    Public MustOverride Function ficheroEscribe(ByVal eseArchivo As funGene.clsArchivo) As Boolean

    ''' <summary>Escribe los datos a un fichero de texto, con cabecera y tal. En principio, será el mismo que el ASC pero habrá mas info en la cabecera</summary>
    Public Function ficheroEscribe() As Boolean
        Dim elArchivo As funGene.clsArchivo

        ' Works on a copy, so choosing a different file here never changes _miArchivo.
        If Me._miArchivo Is Nothing = True Then
            elArchivo = New funGene.clsArchivo
        Else
            elArchivo = Me._miArchivo.clonaClase
        End If
        ' The current file is reused directly only when it has a full name, a name and a "txt"
        ' extension (any case) and buscaDir returns a non-empty result for it.
        If elArchivo.NombreCompleto <> "" Then
            If elArchivo.NombreArchivo <> "" Then
                If elArchivo.ExtensionArchivo.ToLower = "txt" Then
                    If funGene.funGene.buscaDir(elArchivo.NombreCompleto, vbNormal) <> "" Then
                        GoTo EscribeAsc
                    End If
                End If
            End If
        End If
        ' Otherwise a default name is built from the series name, e.g. "Pozo1" gives "Pozo1.txt",
        ' prefixed by the current folder when one is set.
        Dim NomY As String = Me.Nombre & ".txt"
        If elArchivo.PathArchivo.Trim <> "" Then NomY = elArchivo.PathBarra & NomY

        '-----Intentamos escribir el fichero de datos en ese arhchivo
        elArchivo = New funGene.clsArchivo(NomY, Me.Nombre, "", funDeclara.APLI_TRASERO_FILTROARCHI)
        ' The first file returned by buscaArchivo with this series' filter is used; an empty full
        ' name makes the method return False without writing.
        elArchivo = funGene.funGene.buscaArchivo(False, elArchivo, "", Me.Filtro, 0, False)(0)
        If elArchivo.NombreCompleto = "" Then Return False

EscribeAsc:
        ' Both paths end here, handing the chosen file to the derived class's writer.
        Return Me.ficheroEscribe(elArchivo)
    End Function

    ''' <summary>Lee los datos de un fichero.</summary>
    Public MustOverride Function ficheroLee(ByVal eseArchivo As funGene.clsArchivo) As Byte

    Public MustOverride Function limpiarDatos() As Boolean


    ''' <summary>
    ''' Derived classes fill the two arrays passed by reference.
    ''' </summary>
    Public MustOverride Function obtenerDatosVector(ByRef serX As Single(), ByRef serY As Single()) As Integer

    ''' <summary>Guarda información del objeto</summary>
    ''' <remarks>Se usa tras borrar o cargar un chorizo de datos</remarks>
    Public MustOverride Function guardar() As Boolean
    ''' <summary>Determina las cosas que se deben de comprobar/hacer para cerrar formularios</summary>
    Public MustOverride Function sePuedeCerrar() As Boolean


End Class
