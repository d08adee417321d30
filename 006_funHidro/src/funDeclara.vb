''' <summary>
''' Holds the library's shared declarations: code enumerations for catchment type, drilling method
''' and fill pattern, their display labels, the public literal strings used in messages and
''' captions, and the child-form interface. EnumToString turns an enumeration value into its label
''' by mapping each member to a dense position in a private string array, because the enumeration
''' codes themselves are sparse. Setting IdiomaDeLaLibreria rewrites the literals and the catchment
''' and drilling label arrays in place for English or Spanish, then passes the same language code on
''' to funGene. Callers therefore see the new text only when they read a literal or call
''' EnumToString after the language is set.
''' </summary>
Public Module funDeclara

    '---------------------------------------------------------------------------------------
    ' Declaraciones
    '---------------------------------------------------------------------------------------
#Region "Enumeraciones"

    ''' <summary>
    ''' Member codes are sparse (0, 1, 3, 4, 7, 8, 21 to 23, 99), so they cannot index
    ''' aTipo_Captacion directly.
    ''' </summary>
    Public Enum tipo_captacion
        Desconocido = 0
        Sondeo = 1
        Manantial = 3
        Pozo = 4
        Galería = 7
        PozoConGaleria = 8
        Dren = 21
        PozoDrenesRadiales = 22
        ZanjaDrenante = 23
        Otro = 99
    End Enum

    ' Modelo de sondeos: Método de perforación.
    Public Enum metodo_perforacion
        Desconocido = 0
        Rotacion = 1
        Percusion = 2
        Excavacion = 3
        ''' <summary>
        ''' Rotopercusion jumps to code 9 but its label sits at position 4 of aTipo_MetoPerfo, and
        ''' Otro (99) sits at position 5.
        ''' </summary>
        Rotopercusion = 9
        Otro = 99
    End Enum

    Public Enum tipo_trama
        Ninguna = 0
        Normal = 1
        Superpuesta = 2
        Alternante = 3
    End Enum

    ''' <summary>
    ''' Declaration order is not numeric order: ArcillaLimosa (124) and LimoArcilloso (125) follow
    ''' Limos (126), and Pizarras (121) comes late. aTipo_TramaBase and EnumToString follow
    ''' declaration order, so a new member needs its label inserted at the matching array position
    ''' and its own Case.
    ''' </summary>
    Public Enum tipo_tramaBase
        Ninguna = 0
        Calizas = 101
        CalizasRecristalizadas = 102
        Dolomias = 111
        DolomiasRecristalizadas = 112
        Margas = 120
        Arenas = 122
        Arcilla = 123
        Limos = 126
        ArcillaLimosa = 124
        LimoArcilloso = 125
        Pizarras = 121
        Esquistos = 308
        LineasAngulo = 801
    End Enum

#End Region

#Region "Variables privadas"

    ''' <summary>
    ''' Groups the settings of one fill pattern; every field is a value type, so assigning a vTrama
    ''' copies all of its settings.
    ''' </summary>
    Friend Structure vTrama
        Dim numTrama As Integer
        Dim colorTrama As Color
        Dim tamTrama As Integer
        Dim cadTrama As Integer
        Dim angulo As Integer
        Dim desplazamiento As Integer
    End Structure

    ''' <summary>
    ''' Six labels in metodo_perforacion declaration order. Both language routines overwrite all six
    ''' positions in place, so the array length must stay in step with them and with EnumToString.
    ''' </summary>
    Private aTipo_MetoPerfo() As String = {"Desconocido",
                                           "Rotación",
                                           "Percusión",
                                           "Excavación",
                                           "Rotopercusión",
                                           "Otro"}

    ''' <summary>
    ''' Ten labels, one for each tipo_captacion member in declaration order; both language routines
    ''' rewrite all ten positions.
    ''' </summary>
    Private aTipo_Captacion() As String = {"Desconocido",
                                           "Sondeo",
                                           "Manantial",
                                           "Pozo",
                                           "Galería",
                                           "Pozo con galería",
                                           "Dren",
                                           "Pozo con drenes radiales",
                                           "Zanja drenante",
                                           "Otro"}

    ''' <summary>
    ''' Fourteen labels for tipo_tramaBase. Neither language routine writes to this array, so these
    ''' labels keep their Spanish text whichever language is set.
    ''' </summary>
    Private aTipo_TramaBase() As String = {"Ninguna",
                                           "Calizas",
                                           "Calizas recristalizadas",
                                           "Dolomias",
                                           "Dolomias recristalizadas",
                                           "Margas",
                                           "Arenas",
                                           "Arcilla",
                                           "Limos",
                                           "Arcilla limosa",
                                           "Limo arcilloso",
                                           "Pizarras",
                                           "Esquistos",
                                           "Lineas paralelas con ángulo"
    }

#End Region


#Region "Todos los idiomas para esta libreria"

    ''' <summary>
    ''' Select Case maps each member to its label position. An undeclared value such as CType(5,
    ''' metodo_perforacion) falls to Case Else and returns the label at position 0. The text
    ''' returned is whatever the array holds for the current language.
    ''' </summary>
    Public Function EnumToString(eseItem As metodo_perforacion) As String
        Select Case eseItem
            Case metodo_perforacion.Desconocido : Return aTipo_MetoPerfo(0)
            Case metodo_perforacion.Rotacion : Return aTipo_MetoPerfo(1)
            Case metodo_perforacion.Percusion : Return aTipo_MetoPerfo(2)
            Case metodo_perforacion.Excavacion : Return aTipo_MetoPerfo(3)
            ' Code 9 maps to position 4: it gives "Rotopercusión" in Spanish and "Hollow Rod"
            ' after switching to en-US.
            Case metodo_perforacion.Rotopercusion : Return aTipo_MetoPerfo(4)
            Case metodo_perforacion.Otro : Return aTipo_MetoPerfo(5)
            Case Else : Return aTipo_MetoPerfo(0)
        End Select
    End Function

    ''' <summary>
    ''' Same scheme for catchment types: Dren (21) returns position 6, and an undeclared code such
    ''' as 2 returns position 0.
    ''' </summary>
    Public Function EnumToString(eseItem As tipo_captacion) As String
        Select Case eseItem
            Case tipo_captacion.Desconocido : Return aTipo_Captacion(0)
            Case tipo_captacion.Sondeo : Return aTipo_Captacion(1)
            Case tipo_captacion.Manantial : Return aTipo_Captacion(2)
            Case tipo_captacion.Pozo : Return aTipo_Captacion(3)
            Case tipo_captacion.Galería : Return aTipo_Captacion(4)
            Case tipo_captacion.PozoConGaleria : Return aTipo_Captacion(5)
            Case tipo_captacion.Dren : Return aTipo_Captacion(6)
            Case tipo_captacion.PozoDrenesRadiales : Return aTipo_Captacion(7)
            Case tipo_captacion.ZanjaDrenante : Return aTipo_Captacion(8)
            Case tipo_captacion.Otro : Return aTipo_Captacion(9)
            Case Else : Return aTipo_Captacion(0)
        End Select
    End Function

    ''' <summary>
    ''' Same scheme for fill patterns; the result does not change with the library language.
    ''' </summary>
    Public Function EnumToString(eseItem As tipo_tramaBase) As String
        Select Case eseItem
            Case tipo_tramaBase.Ninguna : Return aTipo_TramaBase(0)
            Case tipo_tramaBase.Calizas : Return aTipo_TramaBase(1)
            Case tipo_tramaBase.CalizasRecristalizadas : Return aTipo_TramaBase(2)
            Case tipo_tramaBase.Dolomias : Return aTipo_TramaBase(3)
            Case tipo_tramaBase.DolomiasRecristalizadas : Return aTipo_TramaBase(4)
            Case tipo_tramaBase.Margas : Return aTipo_TramaBase(5)
            Case tipo_tramaBase.Arenas : Return aTipo_TramaBase(6)
            Case tipo_tramaBase.Arcilla : Return aTipo_TramaBase(7)
            Case tipo_tramaBase.Limos : Return aTipo_TramaBase(8)
            Case tipo_tramaBase.ArcillaLimosa : Return aTipo_TramaBase(9)
            Case tipo_tramaBase.LimoArcilloso : Return aTipo_TramaBase(10)
            Case tipo_tramaBase.Pizarras : Return aTipo_TramaBase(11)
            Case tipo_tramaBase.Esquistos : Return aTipo_TramaBase(12)
            Case tipo_tramaBase.LineasAngulo : Return aTipo_TramaBase(13)
            Case Else : Return aTipo_TramaBase(0)
        End Select
    End Function

    ''' <summary>
    ''' Current language code. It starts as "es-ES", which matches the Spanish initial values of the
    ''' literals and arrays, so no language routine runs until a different code is assigned.
    ''' </summary>
    Private sIdioma As String = "es-ES"

    Public Property IdiomaDeLaLibreria As String
        Get
            Return sIdioma
        End Get
        Set(value As String)
            ' Assigning the language already in use does nothing: the literals are not rewritten
            ' and funGene is not told again.
            If sIdioma <> value Then
                sIdioma = value
                cambiaIdioma()
            End If
        End Set
    End Property

    ''' <summary>
    ''' Applies sIdioma. "en-US" and "es-ES" load their literals and then forward the code to
    ''' funGene; any other code is replaced by "es-ES" and handled through a recursive call.
    ''' </summary>
    Private Sub cambiaIdioma()
        Dim debeCambiarIdiomaOpcion As Boolean = True

        Select Case sIdioma
            Case "en-US" : meLoPongaEnIngles()
            Case "es-ES" : meLoPongaEnEspañol()
            ' For example, setting "fr-FR" stores it, lands here, resets sIdioma to "es-ES", and
            ' the recursive call loads Spanish and forwards "es-ES". The property then reads
            ' "es-ES". Because sIdioma is written directly, the setter's change check is bypassed.
            Case Else
                sIdioma = "es-ES"
                cambiaIdioma()
                ' The recursive call has already forwarded the language, so the outer call must
                ' not forward it a second time.
                debeCambiarIdiomaOpcion = False
        End Select

        If debeCambiarIdiomaOpcion Then
            ' Keeps funGene on the same language as this library; this runs only after the
            ' literals have been loaded.
            funGene.funDeclara.IdiomaDeLaLibreria = sIdioma
        End If
    End Sub

    ''' <summary>
    ''' Overwrites the public literals and the drilling and catchment label arrays with English
    ''' text. Text that a caller read before the switch keeps the old wording.
    ''' </summary>
    Private Sub meLoPongaEnIngles()
        APLI_HIDRO_NOINVENTARIADO = "Not inventoried"
        APLI_HIDRO_PROVINCIA = "Province"
        APLI_HIDRO_MUNICIPIO = "Municipality"
        APLI_HIDRO_AVISO001 = "Select an image"
        APLI_HIDRO_AVISO002 = "This photo is going to be deleted"
        APLI_HIDRO_AVISO113 = "Errors in recording"
        APLI_HIDRO_AVISO114 = "Some table may not have been recorded correctly"
        APLI_HIDRO_AVISO127 = "Inventory number is not correct"
        APLI_HIDRO_AVISO128 = "A well already exists with the same inventory number"
        APLI_HIDRO_ITEM_ABREV_PROFUN = "Dep."
        APLI_HIDRO_ITEM_ACUIFERO = "aquifer"
        APLI_HIDRO_ITEM_ALTURA = "height"
        APLI_HIDRO_ITEM_ALTURA_ESCALA = "scale height"
        APLI_HIDRO_ITEM_CAUDAL = "flow rate"
        APLI_HIDRO_ITEM_COTA = "elevation"
        APLI_HIDRO_ITEM_CUENCA = "basin"
        APLI_HIDRO_ITEM_DESCENSO = "decrease"
        APLI_HIDRO_ITEM_DIAMETRO = "diameter"
        APLI_HIDRO_ITEM_EDADGEO = "Geologic Age"
        APLI_HIDRO_ITEM_ESPESOR = "thickness"
        APLI_HIDRO_ITEM_HIDROGRAMA = "hidrograph"
        APLI_HIDRO_ITEM_INSTALACION = "installation"
        APLI_HIDRO_ITEM_INVENTARIO = "Inventory number"
        APLI_HIDRO_ITEM_LOCALIZA = "location"
        APLI_HIDRO_ITEM_MANANTIAL = "spring"
        APLI_HIDRO_ITEM_NATURALEZA = "nature"
        APLI_HIDRO_ITEM_NIVEL = "level"
        APLI_HIDRO_ITEM_PARAJE = "place"
        APLI_HIDRO_ITEM_PIEZOMETRIA = "piezometry"
        APLI_HIDRO_ITEM_POZO = "well"
        APLI_HIDRO_ITEM_PROFUN = "depth"
        APLI_HIDRO_ITEM_PUNTOS = "water points"
        APLI_HIDRO_ITEM_RESERVA = "reserve"
        APLI_HIDRO_ITEM_SUBCUENCA = "subbasin"
        APLI_HIDRO_ITEM_TOPONIMIA = "place names"
        APLI_HIDRO_ITEM_TRAMA = "fill"
        APLI_HIDRO_ITEM_VOLUMEN = "volume"
        APLI_HIDRO_ROTULO1 = "Uses of water"

        APLI_HIDRO_UNIS_MSNM = "m.a.s.l."

        ' Formularios -------------------------------------
        ' Modelo de sondeos
        aTipo_MetoPerfo(0) = "Unknown"
        ' Positions follow metodo_perforacion declaration order, as EnumToString expects.
        aTipo_MetoPerfo(1) = "Rotary"
        aTipo_MetoPerfo(2) = "Cable Tool"
        aTipo_MetoPerfo(3) = "Excavation"
        aTipo_MetoPerfo(4) = "Hollow Rod"
        aTipo_MetoPerfo(5) = "Other"

        ' Positions match the tipo_captacion mapping in EnumToString; for example, position 1
        ' (Sondeo) becomes "Drilled well" and position 3 (Pozo) becomes "Dug well".
        aTipo_Captacion(0) = "Unknown"
        aTipo_Captacion(1) = "Drilled well"
        aTipo_Captacion(2) = "Spring"
        aTipo_Captacion(3) = "Dug well"
        aTipo_Captacion(4) = "Gallery"
        aTipo_Captacion(5) = "Well with gallery"
        aTipo_Captacion(6) = "Drain"
        aTipo_Captacion(7) = "Well with radial drains"
        aTipo_Captacion(8) = "Land drain"
        aTipo_Captacion(9) = "Other"

    End Sub

    ''' <summary>
    ''' Writes back the Spanish text, which is the same as the initial field values, so switching to
    ''' en-US and back to es-ES restores the starting state.
    ''' </summary>
    Private Sub meLoPongaEnEspañol()
        APLI_HIDRO_NOINVENTARIADO = "No inventariado"
        APLI_HIDRO_PROVINCIA = "Provincia"
        APLI_HIDRO_MUNICIPIO = "Municipio"
        APLI_HIDRO_AVISO001 = "Hay que seleccionar una imagen"
        APLI_HIDRO_AVISO002 = "Se va a borrar la foto"
        APLI_HIDRO_AVISO113 = "Errores en la grabación"
        APLI_HIDRO_AVISO114 = "Puede que alguna tabla no se haya grabado correctamente"
        APLI_HIDRO_AVISO127 = "El nº de inventario no está bien relleno"
        APLI_HIDRO_AVISO128 = "Existe ya una captación con el mismo nº de inventario"
        APLI_HIDRO_ITEM_ABREV_PROFUN = "Prof."
        APLI_HIDRO_ITEM_ACUIFERO = "acuífero"
        APLI_HIDRO_ITEM_ALTURA = "altura"
        APLI_HIDRO_ITEM_ALTURA_ESCALA = "altura de escala"
        APLI_HIDRO_ITEM_CAUDAL = "caudal"
        APLI_HIDRO_ITEM_COTA = "cota"
        APLI_HIDRO_ITEM_CUENCA = "cuenca"
        APLI_HIDRO_ITEM_DESCENSO = "descenso"
        APLI_HIDRO_ITEM_DIAMETRO = "diámetro"
        APLI_HIDRO_ITEM_EDADGEO = "Edad Geológica"
        APLI_HIDRO_ITEM_ESPESOR = "espesor"
        APLI_HIDRO_ITEM_HIDROGRAMA = "hidrograma"
        APLI_HIDRO_ITEM_INSTALACION = "instalación"
        APLI_HIDRO_ITEM_INVENTARIO = "Num. inventario"
        APLI_HIDRO_ITEM_LOCALIZA = "localización"
        APLI_HIDRO_ITEM_MANANTIAL = "manantial"
        APLI_HIDRO_ITEM_NATURALEZA = "naturaleza"
        APLI_HIDRO_ITEM_NIVEL = "nivel"
        APLI_HIDRO_ITEM_PARAJE = "paraje"
        APLI_HIDRO_ITEM_PIEZOMETRIA = "piezometría"
        APLI_HIDRO_ITEM_POZO = "pozo"
        APLI_HIDRO_ITEM_PROFUN = "profundidad"
        APLI_HIDRO_ITEM_PUNTOS = "puntos de agua"
        APLI_HIDRO_ITEM_RESERVA = "reserva"
        APLI_HIDRO_ITEM_SUBCUENCA = "subcuenca"
        APLI_HIDRO_ITEM_TOPONIMIA = "toponimia"
        APLI_HIDRO_ITEM_TRAMA = "trama"
        APLI_HIDRO_ITEM_VOLUMEN = "volumen"
        APLI_HIDRO_ROTULO1 = "Usos del agua"

        APLI_HIDRO_UNIS_MSNM = "m.s.n.m."

        ' Formularios -------------------------------------
        ' Modelo de sondeos
        aTipo_MetoPerfo(0) = "Desconocido"
        aTipo_MetoPerfo(1) = "Rotación"
        aTipo_MetoPerfo(2) = "Percusión"
        aTipo_MetoPerfo(3) = "Excavación"
        aTipo_MetoPerfo(4) = "Rotopercusión"
        aTipo_MetoPerfo(5) = "Otro"

        ' Writes the same positions as the English routine. Both routines must cover the same set
        ' of positions, or labels from the other language remain.
        aTipo_Captacion(0) = "Desconocido"
        aTipo_Captacion(1) = "Sondeo"
        aTipo_Captacion(2) = "Manantial"
        aTipo_Captacion(3) = "Pozo"
        aTipo_Captacion(4) = "Galería"
        aTipo_Captacion(5) = "Pozo con galería"
        aTipo_Captacion(6) = "Dren"
        aTipo_Captacion(7) = "Pozo con drenes radiales"
        aTipo_Captacion(8) = "Zanja drenante"
        aTipo_Captacion(9) = "Otro"

    End Sub

#End Region

#Region "Generales"

    ' Algunos literales
    ' Generales
    Public APLI_HIDRO_NOINVENTARIADO As String = "No inventariado"
    ''' <summary>
    ''' These literals are plain Public fields rather than constants because both language routines
    ''' reassign them; a new literal needs an entry in each routine.
    ''' </summary>
    Public APLI_HIDRO_PROVINCIA As String = "Provincia"
    Public APLI_HIDRO_MUNICIPIO As String = "Municipio"


    ' Para usar en mensajes.
    Public APLI_HIDRO_AVISO001 As String = "Hay que seleccionar una imagen"
    Public APLI_HIDRO_AVISO002 As String = "Se va a borrar la foto"

    ''' <summary>
    ''' The numbers in the message names are identifiers with gaps (001, 002, 113, 114, 127, 128);
    ''' each language routine sets the text for each of them.
    ''' </summary>
    Public APLI_HIDRO_AVISO113 As String = "Errores en la grabación"
    Public APLI_HIDRO_AVISO114 As String = "Puede que alguna tabla no se haya grabado correctamente"

    Public APLI_HIDRO_AVISO127 As String = "El nº de inventario no está bien relleno"
    Public APLI_HIDRO_AVISO128 As String = "Existe ya una captación con el mismo nº de inventario"

    ''' <summary>
    ''' Unit suffix: "m.s.n.m." in Spanish and "m.a.s.l." in English.
    ''' </summary>
    Public APLI_HIDRO_UNIS_MSNM As String = "m.s.n.m."

    ' Las iniciales
    Public APLI_HIDRO_ITEM_ABREV_PROFUN As String = "Prof."

    ' Algunos literales
    Public APLI_HIDRO_ITEM_ACUIFERO As String = "acuífero"
    Public APLI_HIDRO_ITEM_ALTURA As String = "altura"
    Public APLI_HIDRO_ITEM_ALTURA_ESCALA As String = "altura de escala"
    Public APLI_HIDRO_ITEM_CAUDAL As String = "caudal"
    Public APLI_HIDRO_ITEM_COTA As String = "cota"
    Public APLI_HIDRO_ITEM_CUENCA As String = "cuenca"
    Public APLI_HIDRO_ITEM_DESCENSO As String = "descenso"
    Public APLI_HIDRO_ITEM_DIAMETRO As String = "diámetro"
    Public APLI_HIDRO_ITEM_EDADGEO As String = "Edad Geológica"
    Public APLI_HIDRO_ITEM_ESPESOR As String = "espesor"
    Public APLI_HIDRO_ITEM_HIDROGRAMA As String = "hidrograma"
    Public APLI_HIDRO_ITEM_INSTALACION As String = "instalación"
    Public APLI_HIDRO_ITEM_INVENTARIO As String = "Num. inventario"
    Public APLI_HIDRO_ITEM_LOCALIZA As String = "localización"
    Public APLI_HIDRO_ITEM_MANANTIAL As String = "manantial"
    Public APLI_HIDRO_ITEM_NATURALEZA As String = "naturaleza"
    Public APLI_HIDRO_ITEM_NIVEL As String = "nivel"
    Public APLI_HIDRO_ITEM_PARAJE As String = "paraje"
    Public APLI_HIDRO_ITEM_PIEZOMETRIA As String = "piezometría"

    Public APLI_HIDRO_ITEM_POZO As String = "pozo"
    Public APLI_HIDRO_ITEM_PROFUN As String = "profundidad"

    Public APLI_HIDRO_ITEM_PUNTOS As String = "puntos de agua"
    Public APLI_HIDRO_ITEM_RESERVA As String = "reserva"
    Public APLI_HIDRO_ITEM_SUBCUENCA As String = "subcuenca"
    Public APLI_HIDRO_ITEM_TOPONIMIA As String = "toponimia"
    Public APLI_HIDRO_ITEM_TRAMA As String = "trama"
    Public APLI_HIDRO_ITEM_VOLUMEN As String = "volumen"
    Public APLI_HIDRO_ROTULO1 As String = "Usos del agua"

#End Region

#Region "Capas"

    ''' <summary>
    ''' Extends the funGene child-form interface with loading a clsPuntoDalronia through meteDatos and
    ''' switching to read-only through soloLectura.
    ''' </summary>
    Public Interface IFormuChildHidro
        Inherits funGene.funDeclara.IFormuChild

        Function meteDatos(esePunto As clsPuntoDalronia) As Boolean
        Sub soloLectura(bSiNo As Boolean)

        Property EstoyEnEdicion As Boolean

        ''' <summary>
        ''' Implementers raise MeteMasDatos, and handlers subscribe to it through the interface
        ''' without knowing the concrete form class.
        ''' </summary>
        Event MeteMasDatos()

    End Interface

#End Region

End Module
