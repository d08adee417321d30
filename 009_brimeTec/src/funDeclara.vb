' Holds the library's shared declarations: project file extensions and dialog filters, style lists
' and image lists shared by all projects, screen and load settings, and user-visible texts that
' start in Spanish. The texts are ordinary public fields rewritten in place when
' IdiomaDeLaLibreria is set. That setter goes through cambiaIdioma to one of two routines that
' assign every text, then passes the same language code on to belroNor.funDeclara.
' _VersionMisSapos turns the version constant into an integer.
Imports funGene

Public Module funDeclara
#Region "Constantes"
    Public Const EXTENSION_PRO As String = "mpr_xml"
    ''' <summary>
    ''' Dialog filter in description|patterns form, with patterns joined by a semicolon; opening
    ''' accepts both .mpr and .mpr_xml, while EXTENSION_GUARDAR offers only .mpr_xml for saving.
    ''' </summary>
    Public Const EXTENSION_ABRIR As String = "(*.mpr,*.mpr_xml)|*.mpr;*.mpr_xml"
    Public Const EXTENSION_GUARDAR As String = "(*.mpr_xml)|*.mpr_xml"
    Friend Const convFactorM2P As Single = 39.37                '* Lo que vale un metro en pulgadas
    ''' <summary>
    ''' _VersionMisSapos strips the dots from this value, so the way it is written decides the
    ''' resulting integer.
    ''' </summary>
    Public Const VERSION_ACTUAL_MISSAPOS As String = "3.3.0"      '* Son 3 dígitos (XX.XX.XX)
    Public Const MISSAPOS_EXT_XML As String = "mpr_xml"         '* Extensión en formato xml
#End Region
#Region "Variables"

    ''' <summary>
    ''' These lists are shared by every project, so filling them once serves all of them; they are
    ''' Nothing until something assigns them.
    ''' </summary>
    Friend estiloPuntos As SortedList                           '* Para guardar los estilos de las puntos, ya que son iguales para todo proyecto
    Friend estiloLineas As SortedList                           '* Para guardar los estilos de las líneas, ya que son iguales para todo proyecto
    Friend estiloPoligonos As SortedList                        '* Para guardar los estilos de las polígonos, ya que son iguales para todo proyecto
    Friend miListaPuntos As ImageList                           '* Para guardar las imágenes predefinidas de los puntos
    Friend miListaLineas As ImageList                           '* Para guardar las imágenes predefinidas de los líneas
    Friend miListaPoligonos As ImageList                        '* Para guardar las imágenes predefinidas de los polígonos
    Friend bLibreriasCargadas As Boolean = False                '* Se han cargado ya las librerías y la realidad virtual
    Friend oDirDatos As New funGene.clsArchivo                  '* Para guardar las capas estándar que vienen y se cargan del cartucho
    ''' <summary>
    ''' The value 96 holds until some other code assigns the machine's real screen density.
    ''' </summary>
    Friend nDpi As Single = 96                                  '* Para guardar el número de puntos por pulgada del ordenador
    ''' <summary>
    ''' Evaluated only once, when the module's fields are initialised, by passing the
    ''' Excel.Application ProgID to ComprobarAplicacion; a later install or removal is not seen
    ''' while the program runs.
    ''' </summary>
    Friend bHayExcel As Boolean = ComprobarAplicacion("Excel.Application")
#End Region
#Region "Constantes que dependen del idioma"
    ''' <summary>
    ''' These are mutable fields rather than constants so the language routines below can overwrite
    ''' them; the Spanish values here apply before any language is set and match meLoPongaEnEspañol.
    ''' </summary>
    Public APLI_SAPOS_PROYECTO As String = "Proyecto de Cartografía"
    Public APLI_SAPOS_NUEVOPROYECTO As String = "Nuevo proyecto"

    ''' <summary>
    ''' The English versions keep the same pattern half after the bar, so switching language changes
    ''' only the description shown in the dialog.
    ''' </summary>
    Public APLI_SAPOS_FILTROIMA As String = "Formatos estándar de imagen (*.bmp,*.jpg,*.gif,*.tif,*.wmf,*.emf)|*.bmp;*.jpg;*.gif;*.tif;*.wmf;*.emf"
    Public APLI_SAPOS_FILTROECW As String = "Ortoimagenes en formato ECW (*.ecw)|*.ecw"
    Public APLI_SAPOS_FILTROMDT As String = "Archivos MDT en binario (*.bin)|*.bin"
    Public APLI_SAPOS_FILTROGRID As String = "Archivos Surfer en Ascii (*.grd)|*.grd"
    Public APLI_SAPOS_FILTRODIR As String = "Índice de Capa Directorio (*.xml)|*.xml"
    Public APLI_SAPOS_FILTROMDT3D As String = "Malla 3D (*.m3d)|*.m3d"
    Public APLI_SAPOS_FILTROSCH As String = "Capas CH (*.sch)|*.sch"
    Public APLI_SAPOS_FILTROTODO As String = "Todos los archivos (*.*)|*.*"

    Public APLI_SAPOS_DESCRI_IMA As String = "Imagen georreferenciada"

    Public APLI_SAPOS_ITEM_CAPA As String = "Capa"
    Public APLI_SAPOS_ITEM_ELEMENTOS As String = "Elementos"
    Public APLI_SAPOS_ITEM_MAPA As String = "Mapa"
    Public APLI_SAPOS_ITEM_VISTA As String = "Vista"

    Public APLI_SAPOS_AVISO1_1 As String = "La Capa"
    Public APLI_SAPOS_AVISO1_2 As String = "no se ha podido grabar"
    Public APLI_SAPOS_AVISO1_3 As String = "no se ha podido cargar"
    Public APLI_SAPOS_AVISO2 As String = "Guardar Rejilla como..."
    Public APLI_SAPOS_AVISO3 As String = "Selección de archivo como nueva capa"
    Public APLI_SAPOS_AVISO4 As String = "La capa ha cambiado"
    Public APLI_SAPOS_AVISO5 As String = "La capa debe estar incluida dentro del directorio"

    Public APLI_SAPOS_ERROR_01 As String = "La capa no tiene ningún elemento"
    Public APLI_SAPOS_ERROR_02 As String = "La capa y la tabla auxiliar no tienen el mismo número de registros"
    Public APLI_SAPOS_ERROR_03 As String = "Un tipo de elemento no coincide con el tipo de encabezado principal"
    Public APLI_SAPOS_ERROR_04 As String = "El número de elementos no coincide con el de registros de la tabla"
    Public APLI_SAPOS_ERROR_05 As String = "El desplazamiento leido del fichero de indexación es mayor que el encabezado principal"
    Public APLI_SAPOS_ERROR_06 As String = "El archivo shx tiene un código de elemento no válido en el encabezado principal"
    Public APLI_SAPOS_ERROR_07 As String = "El archivo shp tiene un código de elemento no válido en el encabezado principal"
    Public APLI_SAPOS_ERROR_08 As String = "La capa no existe o no es del tipo requerido"
#End Region

#Region "Idioma funDeclara.vb"
    '* Parche para que el lenguaje común de programación funcione
    Dim sIdioma As String = "es-ES"

    ''' <summary>
    ''' Setting the code that is already stored does nothing. A different code is stored first and
    ''' then applied, so cambiaIdioma sees the new value. After an unsupported code, reading this
    ''' property returns es-ES because cambiaIdioma rewrites it.
    ''' </summary>
    Public Property IdiomaDeLaLibreria As String
        Get
            Return sIdioma
        End Get
        Set(ByVal value As String)
            If sIdioma <> value Then sIdioma = value : cambiaIdioma()
        End Set
    End Property
    ''' <summary>
    ''' Unknown codes fall back to Spanish through a recursive call, and the outer call clears
    ''' bCambioElValor so the code is passed to belroNor only from inside the recursion. Example:
    ''' setting fr-FR stores fr-FR, Case Else changes it to es-ES, the nested call assigns the
    ''' Spanish texts and passes es-ES on exactly once.
    ''' </summary>
    Private Sub cambiaIdioma()
        Dim bCambioElValor As Boolean = True
        Select Case sIdioma
            Case "en-US" : meLoPongaEnIngles()
            Case "es-ES" : meLoPongaEnEspañol()
            Case Else
                sIdioma = "es-ES" : cambiaIdioma() : bCambioElValor = False
        End Select
        ' This keeps the language of belroNor.funDeclara in step with this one.
        If bCambioElValor Then belroNor.funDeclara.IdiomaDeLaLibreria = sIdioma
    End Sub

    ''' <summary>
    ''' Any field added to the language-dependent declarations must be set both here and in
    ''' meLoPongaEnEspañol, or it keeps the text of whichever language was applied before.
    ''' </summary>
    Private Sub meLoPongaEnIngles()
        APLI_SAPOS_PROYECTO = "Mapping Project"
        APLI_SAPOS_NUEVOPROYECTO = "New project"

        APLI_SAPOS_FILTROIMA = "Standard image formats (*.bmp,*.jpg,*.gif,*.tif,*.wmf,*.emf)|*.bmp;*.jpg;*.gif;*.tif;*.wmf;*.emf"
        APLI_SAPOS_FILTROECW = "Orthoimages ECW formats (*.ecw)|*.ecw"
        APLI_SAPOS_FILTROMDT = "MDT binary files (*.bin)|*.bin"
        APLI_SAPOS_FILTROGRID = "Surfer ASCII files (*.grd)|*.grd"
        APLI_SAPOS_FILTRODIR = "List Layer Index (*.xml)|*.xml"
        APLI_SAPOS_FILTROMDT3D = "3D Grid (*.m3d)|*.m3d"
        APLI_SAPOS_FILTROSCH = "CH Shapefile (*.sch)|*.sch"
        APLI_SAPOS_FILTROTODO = "All file types (*.*)|*.*"

        APLI_SAPOS_DESCRI_IMA = "Georeferenced image"

        APLI_SAPOS_ITEM_CAPA = "Layer"
        APLI_SAPOS_ITEM_MAPA = "Map"
        APLI_SAPOS_ITEM_VISTA = "View"
        APLI_SAPOS_ITEM_ELEMENTOS = "Elements"

        APLI_SAPOS_AVISO1_1 = "The Layer"
        APLI_SAPOS_AVISO1_2 = "failed to record"
        APLI_SAPOS_AVISO1_3 = "failed to load"
        APLI_SAPOS_AVISO2 = "Save Grid as..."
        APLI_SAPOS_AVISO3 = "File selection as new layer"
        APLI_SAPOS_AVISO4 = "The layer has changed"
        APLI_SAPOS_AVISO5 = "The layer must be inside the folder"

        APLI_SAPOS_ERROR_01 = "The layer has no element"
        APLI_SAPOS_ERROR_02 = "Layer and the auxiliary table do not have the same number of records"
        APLI_SAPOS_ERROR_03 = "A shape type does not match main header type"
        APLI_SAPOS_ERROR_04 = "Index Record does not match main file Record"
        APLI_SAPOS_ERROR_05 = "The offset read in the index file is larger than the main header"
        APLI_SAPOS_ERROR_06 = "The shx file has an invalid shape code in the main header"
        APLI_SAPOS_ERROR_07 = "The shp file has an invalid shape code in the main header"
        APLI_SAPOS_ERROR_08 = "he layer does not exist or does not have the type required"
    End Sub

    ''' <summary>
    ''' Repeats the initial Spanish values, so switching from English back to es-ES undoes every
    ''' assignment made by meLoPongaEnIngles.
    ''' </summary>
    Private Sub meLoPongaEnEspañol()
        APLI_SAPOS_PROYECTO = "Proyecto de Cartografía"
        APLI_SAPOS_NUEVOPROYECTO = "Nuevo proyecto"

        APLI_SAPOS_FILTROIMA = "Formatos estándar de imagen (*.bmp,*.jpg,*.gif,*.tif,*.wmf,*.emf)|*.bmp;*.jpg;*.gif;*.tif;*.wmf;*.emf"
        APLI_SAPOS_FILTROECW = "Ortoimagenes en formato ECW (*.ecw)|*.ecw"
        APLI_SAPOS_FILTROMDT = "Archivos MDT en binario (*.bin)|*.bin"
        APLI_SAPOS_FILTROGRID = "Archivos Surfer en Ascii (*.grd)|*.grd"
        APLI_SAPOS_FILTRODIR = "Índice de Capa Directorio (*.xml)|*.xml"
        APLI_SAPOS_FILTROMDT3D = "Malla 3D (*.m3d)|*.m3d"
        APLI_SAPOS_FILTROSCH = "Capas CH (*.sch)|*.sch"
        APLI_SAPOS_FILTROTODO = "Todos los archivos (*.*)|*.*"

        APLI_SAPOS_DESCRI_IMA = "Imagen georreferenciada"

        APLI_SAPOS_ITEM_CAPA = "Capa"
        APLI_SAPOS_ITEM_MAPA = "Mapa"
        APLI_SAPOS_ITEM_VISTA = "Vista"
        APLI_SAPOS_ITEM_ELEMENTOS = "Elementos"

        APLI_SAPOS_AVISO1_1 = "La Capa"
        APLI_SAPOS_AVISO1_2 = "no se ha podido grabar"
        APLI_SAPOS_AVISO1_3 = "no se ha podido cargar"
        APLI_SAPOS_AVISO2 = "Guardar Rejilla como..."
        APLI_SAPOS_AVISO3 = "Selección de archivo como nueva capa"
        APLI_SAPOS_AVISO4 = "La capa ha cambiado"
        APLI_SAPOS_AVISO5 = "La capa debe estar incluida dentro del directorio"

        APLI_SAPOS_ERROR_01 = "La capa no tiene ningún elemento"
        APLI_SAPOS_ERROR_02 = "La capa y la tabla auxiliar no tienen el mismo número de registros"
        APLI_SAPOS_ERROR_03 = "Un tipo de elemento no coincide con el tipo de encabezado principal"
        APLI_SAPOS_ERROR_04 = "El número de elementos no coincide con el de registros de la tabla"
        APLI_SAPOS_ERROR_05 = "El desplazamiento leido del fichero de indexación es mayor que el encabezado principal"
        APLI_SAPOS_ERROR_06 = "El archivo shx tiene un código de elemento no válido en el encabezado principal"
        APLI_SAPOS_ERROR_07 = "El archivo shp tiene un código de elemento no válido en el encabezado principal"
        APLI_SAPOS_ERROR_08 = "La capa no existe o no es del tipo requerido"
    End Sub
#End Region

#Region "Variables de sapos"
    ''' <summary>
    ''' A form that shows a clsVista exposes both objects, a position, a text for an X,Y integer
    ''' pair, and a way to update selection state for a georectangle.
    ''' </summary>
    Public Interface IFormuConVista
        ReadOnly Property Formu As Form
        ReadOnly Property Vista As clsVista
        Function posicion() As Point
        Function informacion(ByVal nX As Integer, ByVal nY As Integer) As String
        Sub actualizaSelec(ByVal eseEle As funGene.clsGeoRectangulo, ByVal bAsel As Boolean, ByVal bSel As Boolean)
    End Interface

    ''' <summary>
    ''' Seconds through month each fit in a Byte (0 to 255), while the year needs an Integer.
    ''' </summary>
    Public Structure vHitoTempo
        Dim nSegundo As Byte
        Dim nMinuto As Byte
        Dim nHora As Byte
        Dim nDia As Byte
        Dim nMes As Byte
        Dim nAgnus As Integer
    End Structure

#End Region

#Region "Public Functions"
    ''' <summary>
    ''' Removes the dots and converts the rest through ToNumber, so 3.3.0 yields 330. Parts are
    ''' joined without padding, so a two-digit part adds a digit: 3.10.0 would give 3100.
    ''' </summary>
    Public Function _VersionMisSapos() As Integer
        Dim sVerSapos As String = VERSION_ACTUAL_MISSAPOS.Replace(".", "")
        _VersionMisSapos = CInt(ToNumber(sVerSapos))
    End Function

#End Region



End Module
