Option Explicit On



''' <summary>
''' Información de un archivo de datos
''' </summary>
<Serializable()>
Public Class clsArchivo
    ''' <summary>
    ''' Nombre, Descripcion, Filtro and Fecha are set by the caller. The fields from sCompleto
    ''' on are derived from the path and change only through TroceaPath.
    ''' </summary>
    Private sNombre As String
    Private sDescri As String
    Private sFiltro As String
    Private dFecha As Date

    Private sCompleto As String
    Private sDisco As String
    Private sPath As String
    Private sPathBar As String
    Private sArchi As String
    Private sExten As String
    ''' <summary>
    ''' Nombre representativo del archivo.
    ''' </summary>
    <System.ComponentModel.Description("Nombre representativo del archivo.")> _
    <System.ComponentModel.Category("Behavior")> _
    <System.ComponentModel.DefaultValue(GetType(String), "")> _
    Public Property Nombre() As String
        Get
            Return sNombre
        End Get
        Set(ByVal value As String)
            sNombre = value
        End Set
    End Property

    ''' <summary>
    ''' Descripción del archivo o del tipo de archivo.
    ''' </summary>
    <System.ComponentModel.Category("Behavior")> _
    <System.ComponentModel.Description("Descripción del archivo o del tipo de archivo.")> _
    <System.ComponentModel.DefaultValue(GetType(String), "")> _
    Public Property Descripcion() As String
        Get
            Return sDescri
        End Get
        Set(ByVal value As String)
            sDescri = value
        End Set
    End Property

    Public Property Filtro() As String
        Get
            Return sFiltro
        End Get
        Set(ByVal value As String)
            sFiltro = value
        End Set
    End Property

    Public Property Fecha() As Date
        Get
            Return dFecha
        End Get
        Set(ByVal value As Date)
            dFecha = value
        End Set
    End Property

    ''' <summary>
    ''' Archivo completo con Path y extensión.
    ''' </summary>
    <System.ComponentModel.Description("Archivo completo con Path y extensión.")> _
    <System.ComponentModel.DefaultValue(GetType(String), "")> _
    <System.ComponentModel.Category("Behavior")> _
    Public Property NombreCompleto() As String
        Get
            Return sCompleto
        End Get
        Set(ByVal value As String)
            ' TroceaPath resets every field, so the three labels are saved here and restored
            ' afterwards. Fecha is not restored and goes back to its empty value.
            Dim sNom As String = sNombre
            Dim sDes As String = sDescri
            Dim sFil As String = sFiltro
            TroceaPath(value)
            sNombre = sNom
            sDescri = sDes
            sFiltro = sFil
        End Set
    End Property

    ''' <summary>
    ''' Unidad de disco en la que se encuentra el archivo.
    ''' </summary>
    <System.ComponentModel.DefaultValue(GetType(String), "")> _
    <System.ComponentModel.Category("Behavior")> _
    <System.ComponentModel.Description("Unidad de disco en la que se encuentra el archivo.")> _
    Public Function DiscoArchivo() As String
        Return sDisco
    End Function

    ''' <summary>
    ''' Solo el Path del archivo.
    ''' </summary>
    <System.ComponentModel.Description("Solo el Path del archivo.")> _
    <System.ComponentModel.Category("Behavior")> _
    <System.ComponentModel.DefaultValue(GetType(String), "")> _
    Public Function PathArchivo() As String
        Return sPath
    End Function

    ''' <summary>
    ''' Solo el Path del archivo con barra.
    ''' </summary>
    <System.ComponentModel.Category("Behavior")> _
    <System.ComponentModel.DefaultValue(GetType(String), "")> _
    <System.ComponentModel.Description("Solo el Path del archivo con barra.")> _
    Public Function PathBarra() As String
        Return sPathBar
    End Function

    ''' <summary>
    ''' Solo el nombre del archivo sin la extensión.
    ''' </summary>
    <System.ComponentModel.Description("Solo el nombre del archivo sin la extensión.")> _
    <System.ComponentModel.Category("Behavior")> _
    <System.ComponentModel.DefaultValue(GetType(String), "")> _
    Public Function NombreArchivo() As String
        Return sArchi
    End Function

    ''' <summary>
    ''' Solo el nombre del archivo con la extensión.
    ''' </summary>
    <System.ComponentModel.Category("Behavior")> _
    <System.ComponentModel.DefaultValue(GetType(String), "")> _
    <System.ComponentModel.Description("Solo el nombre del archivo con la extensión.")> _
    Public Function NombreArchivoExtension() As String
        ' With no extension, no trailing dot is added: "pozo" stays "pozo", while "pozo" with
        ' "txt" gives "pozo.txt".
        If sExten = "" Then
            Return sArchi
        Else
            Return sArchi & "." & sExten
        End If
    End Function

    ''' <summary>
    ''' El nombre completo del archivo sin extensión.
    ''' </summary>
    <System.ComponentModel.Category("Behavior")> _
    <System.ComponentModel.Description("El nombre completo del archivo sin extensión.")> _
    <System.ComponentModel.DefaultValue(GetType(String), "")> _
    Public Function NombreSinExtension() As String
        ' PathBarra already ends in a backslash unless it is empty, e.g. C:\datos\ followed by
        ' pozo.
        Return PathBarra() & sArchi
    End Function

    ''' <summary>
    ''' Solo la extensión del archivo.
    ''' </summary>
    <System.ComponentModel.DefaultValue(GetType(String), "")> _
    <System.ComponentModel.Category("Behavior")> _
    <System.ComponentModel.Description("Solo la extensión del archivo.")> _
    Public Function ExtensionArchivo() As String
        Return sExten
    End Function

    Public Sub New()
        iniciaClase()
    End Sub

    Public Sub New(ByVal sArchi As String, Optional ByVal _nombre As String = "", Optional ByVal _descri As String = "", Optional ByVal _filtro As String = "")
        Me.New
        ' The labels are assigned after TroceaPath because TroceaPath clears them.
        TroceaPath(sArchi)
        sNombre = _nombre
        sDescri = _descri
        sFiltro = _filtro
    End Sub

    Public Function clonaClase() As clsArchivo
        Dim miArchivo As New clsArchivo
        miArchivo.copiaClase(Me)
        Return miArchivo
    End Function

    Public Sub copiaClase(ByVal oClaseOri As clsArchivo)
        ' Fecha must be copied after NombreCompleto, since the NombreCompleto setter clears
        ' the date.
        NombreCompleto = oClaseOri.NombreCompleto
        Nombre = oClaseOri.Nombre
        Descripcion = oClaseOri.Descripcion
        Filtro = oClaseOri.Filtro
        Fecha = oClaseOri.Fecha
    End Sub

    Private Sub iniciaClase()
        sNombre = ""
        sDescri = ""
        sFiltro = ""
        dFecha = Nothing

        sCompleto = ""
        sDisco = ""
        sPath = ""
        sPathBar = ""
        sArchi = ""
        sExten = ""
    End Sub

    Public Overrides Function ToString() As String
        Return NombreCompleto
    End Function

    ''' <summary>
    ''' Auxiliar de la propiedad NombreCompleto
    ''' </summary>
    ''' <param name="sCadena">Nombre del archivo con path</param>
    Private Sub TroceaPath(ByVal sCadena As String)
        ' sCadena must not be Nothing. Characters that are invalid in a path make the
        ' System.IO.Path calls throw.
        Dim p1%, sPathExplora$, sPathCompleto$

        ' A path over 255 characters is read as two views. The first 255 characters give the
        ' drive, and the last 255 give the file name and extension; the folder is taken from
        ' the full path. For a 300-character path these are characters 0-254 and 45-299.
        If sCadena.Length > 255 Then
            p1 = sCadena.Length
            sPathExplora = sCadena.Substring(0, 255)
            sPathCompleto = sCadena.Substring(p1 - 255, 255)
        Else
            sPathExplora = sCadena
            sPathCompleto = sCadena
        End If

        iniciaClase()
        ' Empty or blank input leaves every part as an empty string.
        If sCadena.Trim.Length > 0 Then
            sCompleto = sCadena
            sDisco = System.IO.Path.GetPathRoot(sPathExplora)

            ' Only the text before the colon is kept, so C:\ gives "C". A root with no colon
            ' after the first character, such as a network share, leaves the drive empty.
            p1 = sDisco.IndexOf(":", 0)
            If p1 > 0 Then
                sDisco = sDisco.Substring(0, p1)
            Else
                sDisco = ""
            End If

            If sCadena.Length > 255 Then
                sPath = sCadena.Substring(0, Math.Max(0, sCadena.LastIndexOfAny(New Char() {"\"c, "/"c})))
            Else
                sPath = System.IO.Path.GetDirectoryName(sPathExplora)
            End If
            If sPath = "" OrElse sPath.Substring(sPath.Length - 1, 1) = "\" Then
                sPathBar = sPath
            Else
                sPathBar = sPath & "\"
            End If

            sArchi = System.IO.Path.GetFileNameWithoutExtension(sPathCompleto)
            ' GetExtension includes the dot, e.g. ".txt", and only the text after the dot is
            ' stored.
            sExten = System.IO.Path.GetExtension(sPathCompleto)
            p1 = sExten.IndexOf(".")
            If p1 >= 0 Then
                sExten = sExten.Substring(p1 + 1)
            End If
        End If
    End Sub


End Class
