''' <summary>
''' Module members are shared, so the chosen language and every text below apply to the whole
''' process at once.
''' </summary>
Public Module funDeclara

#Region "Idioma"

    ''' <summary>
    ''' The extension stays the same in both languages. The "*.p_cro" pattern in the filter texts
    ''' must keep matching it.
    ''' </summary>
    Public EXTENSION_PROYECTO As String = "p_cro"
    ''' <summary>
    ''' These initial values must equal what meLoPongaEnEspañol assigns. The texts are only
    ''' reassigned when the language changes, so they are the Spanish state at start-up.
    ''' </summary>
    Public APLI_CROQUIS_PROYECTO As String = "Proyecto de Croquis de Pozos"
    Public APLI_CROQUIS_NUEVOPROYECTO As String = "Nuevo proyecto de Croquis de Pozos"
    ''' <summary>
    ''' Uses the file dialog filter format "description|pattern". Only the part before the bar may
    ''' be translated.
    ''' </summary>
    Public APLI_CROQUIS_FILTROPROYECTO As String = "Proyectos de Croquis (*.p_cro)|*.p_cro"
    Public APLI_CROQUIS_NOMBRE As String = "Croquis de Pozo"
    Public APLI_CROQUIS_NUEVOCROQUIS As String = "Nuevo croquis"
    Public APLI_CROQUIS_ABRIRCROQUIS As String = "Abrir croquis"
    Public APLI_CROQUIS_GUARDARCROQUIS As String = "Guardar croquis"
    Public APLI_CROQUIS_GUARDARCROQUISCOMO As String = "Guardar croquis como"
    Public APLI_CROQUIS_IMPORTACROQUIS As String = "Importar croquis"
    Public APLI_CROQUIS_ITEM_VISTA As String = "Vista con la situación de los Pozos"
    Public APLI_CROQUIS_ITEM_PUNTO As String = "Pozo"
    Public APLI_CROQUIS_ROTU_ACERCA As String = "Acerca de Croquis"
    'avisos
    Public APLI_CROQUIS_AVISO001 As String = "El croquis ha cambiado"
    Public APLI_CROQUIS_AVISO002 As String = "La capa con la situación de los pozos ha cambiado"
    Public APLI_CROQUIS_AVISO003 As String = "Búsqueda de la Base de Datos con los croquis..."
    Public APLI_CROQUIS_AVISO004 As String = "Selección de pozo para croquis"
    Public APLI_CROQUIS_AVISO005 As String = "¿Descartar las modificaciones realizadas en el croquis actual?"
    'errores
    Public APLI_CROQUIS_AVISO011 As String = "Error en los datos del formulario de Datos del Pozo"
    Public APLI_CROQUIS_AVISO012 As String = "La/s tubería/s no entra/n en la perforación"

    ''' <summary>
    ''' This default must stay in step with the Spanish initial values of the texts above.
    ''' </summary>
    Private sIdioma As String = "es-ES"
    Public Property IdiomaDeLaLibreria() As String
        Get
            Return sIdioma
        End Get
        Set(value As String)
            ' Assigning the current value does nothing. The texts are not reloaded and funHidro is
            ' not notified.
            If sIdioma <> value Then
                ' The value is stored before it is checked. An unsupported code is replaced by
                ' "es-ES" inside cambiaIdioma, so the getter then returns "es-ES".
                sIdioma = value
                cambiaIdioma()
            End If
        End Set
    End Property

    Private Sub cambiaIdioma()
        ' This stays False only on the fallback path, where the recursive call has already
        ' propagated "es-ES". That avoids setting funHidro twice.
        Dim bSeCambia As Boolean = True
        Select Case sIdioma
            Case "en-US"
                meLoPongaEnIngles()
            Case "es-ES"
                meLoPongaEnEspañol()
            ' Any code other than "en-US" or "es-ES", including Nothing or an empty string, falls
            ' back to Spanish. The recursion ends because "es-ES" matches its own case.
            Case Else
                sIdioma = "es-ES"
                cambiaIdioma()
                bSeCambia = False
        End Select
        If bSeCambia = True Then
            ' Keeps the language of funHidro the same as this module's.
            funHidro.funDeclara.IdiomaDeLaLibreria = sIdioma
        End If
    End Sub
    ''' <summary>
    ''' Every text field must be assigned here and in meLoPongaEnEspañol. A field left out of either
    ''' method keeps the text of the previous language after a switch.
    ''' </summary>
    Private Sub meLoPongaEnIngles()

        APLI_CROQUIS_PROYECTO = "Project of Wells Sketches"
        APLI_CROQUIS_NUEVOPROYECTO = "New project of Sketches"
        APLI_CROQUIS_FILTROPROYECTO = "Projects of Sketches (*.p_cro)|*.p_cro"
        APLI_CROQUIS_NOMBRE = "Well Sketch"
        APLI_CROQUIS_NUEVOCROQUIS = "New sketch"
        APLI_CROQUIS_ABRIRCROQUIS = "Open sketch"
        APLI_CROQUIS_GUARDARCROQUIS = "Save sketch"
        APLI_CROQUIS_GUARDARCROQUISCOMO = "Save sketch as"
        APLI_CROQUIS_IMPORTACROQUIS = "Import sketch"
        APLI_CROQUIS_ITEM_VISTA = "View with the location of Wells"
        APLI_CROQUIS_ITEM_PUNTO = "Well"
        APLI_CROQUIS_ROTU_ACERCA = "About Croquis"
        'avisos
        APLI_CROQUIS_AVISO001 = "The sketch has changed"
        APLI_CROQUIS_AVISO002 = "The layer with the situation of wells has changed"
        APLI_CROQUIS_AVISO003 = "Search sketches Database..."
        APLI_CROQUIS_AVISO004 = "Well selection for sketch"
        APLI_CROQUIS_AVISO005 = "Discard the modifications made in the current sketch?"
        'errores
        APLI_CROQUIS_AVISO011 = "Data error in the Well Data Form"
        APLI_CROQUIS_AVISO012 = "The pipe/s does not enter drilling"
    End Sub

    ''' <summary>
    ''' This must list the same fields as meLoPongaEnIngles so that switching back from English
    ''' restores every text.
    ''' </summary>
    Private Sub meLoPongaEnEspañol()
        APLI_CROQUIS_PROYECTO = "Proyecto de Croquis de Pozos"
        APLI_CROQUIS_NUEVOPROYECTO = "Nuevo proyecto de Croquis de Pozos"
        APLI_CROQUIS_FILTROPROYECTO = "Proyectos de Croquis (*.p_cro)|*.p_cro"
        APLI_CROQUIS_NOMBRE = "Croquis de Pozo"
        APLI_CROQUIS_NUEVOCROQUIS = "Nuevo croquis"
        APLI_CROQUIS_ABRIRCROQUIS = "Abrir croquis"
        APLI_CROQUIS_GUARDARCROQUIS = "Guardar croquis"
        APLI_CROQUIS_GUARDARCROQUISCOMO = "Guardar croquis como"
        APLI_CROQUIS_IMPORTACROQUIS = "Importar croquis"
        APLI_CROQUIS_ITEM_VISTA = "Vista con la situación de los Pozos"
        APLI_CROQUIS_ITEM_PUNTO = "Pozo"
        APLI_CROQUIS_ROTU_ACERCA = "Acerca de Croquis"
        'avisos
        APLI_CROQUIS_AVISO001 = "El croquis ha cambiado"
        APLI_CROQUIS_AVISO002 = "La capa con la situación de los pozos ha cambiado"
        APLI_CROQUIS_AVISO003 = "Búsqueda de la Base de Datos con los croquis..."
        APLI_CROQUIS_AVISO004 = "Selección de pozo para croquis"
        APLI_CROQUIS_AVISO005 = "¿Descartar las modificaciones realizadas en el croquis actual?"
        'errores
        APLI_CROQUIS_AVISO011 = "Error en los datos del formulario de Datos del Pozo"
        APLI_CROQUIS_AVISO012 = "La/s tubería/s no entra/n en la perforación"
    End Sub

#End Region

    ''' <summary>
    ''' Tipo de dato para almacenar los datos de cada una de las tuberias que tiene un pozo
    ''' </summary>
    Public Structure vDatosCroquis

        ''' <summary>Identificador único</summary>
        Public Id As Int32

        ''' <summary> Indicador de la profundidad menor </summary>
        Public nDesde As Single

        ''' <summary> Indicador de la profundidad mayor </summary>
        Public nHasta As Single

        ''' <summary> Indicador de la longitud del ranga </summary>
        Public nDato As Single

        ''' <summary>Color con el que se ha de presentar</summary>
        Public nTrama As Int32

        ''' <summary>Texto descritivo con el que se presenta</summary>
        Public sDescri As String

    End Structure

    ''' <summary>
    ''' Tipo de dato para almacenar los anulares de cada tramo de una perforación
    ''' </summary>
    Public Structure vAnulares

        ''' <summary>Identificador único</summary>
        Public Id As Int32

        ''' <summary> Indicador de la profundidad menor </summary>
        Public nDesde As Single

        ''' <summary> Indicador de la profundidad mayor </summary>
        Public nHasta As Single

        ''' <summary> Número de anulares </summary>
        Public nNumAnu As Byte

        ''' <summary> Indica si es una perforación pozo isotrano </summary>
        Public bIsoTra As Boolean

        ''' <summary> Anillo exterior e interior </summary>
        Public aAnu As List(Of vAnular)

    End Structure

    ''' <summary>
    ''' Datos de los anulares de cada tramo de una perforación
    ''' </summary>
    Public Structure vAnular

        ''' <summary>Identificador único</summary>
        Public Id As Int32

        ''' <summary> Orden del anillo </summary>
        Public nOrden As Byte

        ''' <summary> Diámetro exterior </summary>
        Public nDimExt As Single

        ''' <summary> Diámetro interior </summary>
        Public nDimInt As Single

        ''' <summary>Color con el que se ha de presentar</summary>
        Public nTrama As Int32

        ''' <summary>Si está correcto</summary>
        Public bFlag As Boolean

    End Structure

    ''' <summary>
    ''' Tipo  para almacenar los datos de una tuberia
    ''' </summary>
    Public Structure vTubo

        ''' <summary>Identificador único</summary>
        Public Id As Int32

        ''' <summary> Indicador de la profundidad menor </summary>
        Public nDesde As Single

        ''' <summary> Indicador de la profundidad mayor </summary>
        Public nHasta As Single

        ''' <summary>Tipo de vertical: 1,03 liso, 1,11 punteado, 1,12 tramado, 1,13 tubo, 1,04 filtro, 1,05 escamado, 1,06 sinTch, 1,07 serie 1, 1,08 serie 2, 1,09 serie 3, 1,1 serie 4 </summary> 
        Public nTipo As Byte

        ''' <summary> Diámetro del tubo </summary>
        Public nDiam As Single

        ''' <summary> Material del tubo </summary>
        Public nNatu As Byte

        ''' <summary> Espesor del tubo </summary>
        Public nEspe As Single

        ''' <summary> Sección del tubo: 0 nulo, 1 simple, 2 doble </summary>
        Public nEntubo As Byte

        ''' <summary> Orden del tubo </summary>
        Public nOrdenTubo As Byte

        ''' <summary> Flag de si es interior </summary>
        Public nInterior As Byte

    End Structure

    ''' <summary>
    ''' Tipo de dato para alamacenar los datos de un tramo de una entubación
    ''' </summary>
    Public Structure vEntubo

        ''' <summary>Identificador único</summary>
        Public Id As Int32

        ''' <summary> Indicador de la profundidad menor </summary>
        Public nDesde As Single

        ''' <summary> Indicador de la profundidad mayor </summary>
        Public nHasta As Single

        ''' <summary> Número de tubos </summary>
        Public nNumTubos As Int32

        ''' <summary> Máximo diámetro </summary>
        Public nDiamMax As Single

        ''' <summary> Mínimo diámetro </summary>
        Public nDiamMin As Single

        ''' <summary> Flag de si es interior </summary>
        Public nInterior As Byte

    End Structure

    ''' <summary>
    ''' Grosor, color de lo dibujado
    ''' </summary>
    Public Structure vRotus
        Public nDesde As Single
        Public nHasta As Single
        Public nDiame As Single
        Public nEspe As Single

        ''' <summary>Parte baja del recuadro </summary>
        Public nTop As Single

        ''' <summary>Rectángulo en el que se dibuja </summary>
        Public oRecDibu As RectangleF

        ''' <summary>Color en el que se dibuja </summary>
        Public nColor As Int32

        ''' <summary>Texto con el que se ha de rotular </summary>
        Public sTexto As String

        ''' <summary> Si ha de ser prioritario </summary>
        Public bPrior As Boolean
    End Structure
End Module
