' Holds the library's shared declarations: codes for cancelling a process, an RTF header and
' footer, a large set of public interface texts that switch between Spanish and English at run
' time, and small value types, a comparer and the interfaces other classes implement. Setting
' IdiomaDeLaLibreria is the single switch. It calls cambiaIdioma, which rewrites the text fields
' through one of two private routines, so code that reads the fields afterwards gets the chosen
' language. The text fields are module-wide mutable state read by every caller, so a caption
' copied before a switch keeps its old language until it is read again. The geometry structures
' hand their points to calculaArea, calculaPerimetro and distPuntoPunto, and comparaIDE orders
' objects by their IConNombre.IDE.
Imports System.Drawing
Imports System.Windows.Forms

Public Module funDeclara
    'Valores devueltos por la función de cancelar proceso
    Public Const CANCELAR_TODO As Byte = 0
    Public Const CANCELAR_UNO As Byte = 1
    Public Const EXISTE_ARCHIVO As Byte = 2

    ''' <summary>
    ''' Language of the library texts, as a culture code such as "es-ES". Reading it returns the
    ''' stored code. Writing it rewrites the public text fields, but only when the value actually
    ''' changes.
    ''' </summary>
    Public Property IdiomaDeLaLibreria() As String
        Get
            Return sIdioma
        End Get
        Set(ByVal valor As String)
            ' Skipping an unchanged value avoids rewriting every text field for nothing. Because
            ' of this check, assigning "es-ES" while the library is already in Spanish does
            ' nothing at all.
            If sIdioma <> valor Then
                sIdioma = valor
                cambiaIdioma()
            End If
        End Set
    End Property
    ''' <summary>
    ''' The default matches the Spanish initial values of the text fields, so no switch is needed
    ''' before the texts are first read.
    ''' </summary>
    Private sIdioma As String = "es-ES"
    ''' <summary>
    ''' Maps the stored code to one of the two filling routines. Only "en-US" and "es-ES" are
    ''' recognised, and matching is exact, so a code such as "en-GB" or "en-us" is not English here.
    ''' </summary>
    Private Sub cambiaIdioma()
        Dim bI As Boolean = True

        Select Case sIdioma
            Case "en-US" : meLoPongaEnIngles()
            Case "es-ES" : meLoPongaEnEspañol()
            Case Else
                ' An unsupported code falls back to Spanish. The field is reset to "es-ES" first
                ' and the routine then calls itself, which now takes the "es-ES" branch. For
                ' example, setting "fr-FR" stores it, replaces it with "es-ES", reloads the
                ' Spanish texts, and the property then reads back "es-ES". The reset must come
                ' before the call, or the recursion would never end.
                sIdioma = "es-ES" : cambiaIdioma() : bI = False
        End Select
    End Sub


#Region "CADENAS CONSTANTES"
    'CADENAS CONSTANTES
    Public Const INI_RTF As String = "{\rtf1\ansi\ansicpg1252\deff0\deflang3082" & _
"{\fonttbl{\f0\fnil\fcharset0 Courier New;}" & _
"{\f1\froman\fcharset2 Symbol;}" & _
"{\f2\fswiss MS Sans Serif;}}" & _
"{\colortbl ;\red192\green0\blue0;\red0\green128\blue0;" & _
"\red255\green0\blue0;\red0\green0\blue255;\red0\green0\blue0;" & _
"\red64\green64\blue64;}"
    ''' <summary>
    ''' Closes the outer group opened by INI_RTF, so a document is built as INI_RTF &amp; body &amp;
    ''' FIN_RTF. In INI_RTF the font table defines \f0 to \f2 and the color table starts with an
    ''' empty default entry, so its six colors are selected in the body with \cf1 to \cf6.
    ''' </summary>
    Public Const FIN_RTF As String = "}"

#Region "AVISOS"
    'AVISOS
    Public APLI_GENE_AVISO0 As String = "Aviso"
    ''' <summary>
    ''' These texts are public variables, not constants, so the language routines can overwrite them
    ''' at run time. A new text needs this declaration and an assignment in both meLoPongaEnIngles
    ''' and meLoPongaEnEspañol. Otherwise it keeps whatever value it last had when the language
    ''' changes.
    ''' </summary>
    Public APLI_GENE_AVISO1 As String = "Error de la aplicación"
    Public APLI_GENE_AVISO1_1 As String = "no se ha instalado correctamente"
    Public APLI_GENE_AVISO2 As String = "Faltan ficheros"
    Public APLI_GENE_AVISO3 As String = "Búsqueda del manual de"
    Public APLI_GENE_AVISO4 As String = "No hay recursos o memoria suficiente para ejecutar"
    Public APLI_GENE_AVISO5 As String = "Cierre algunos programas e intente de nuevo"
    Public APLI_GENE_AVISO10 As String = "Abrir archivo"
    Public APLI_GENE_AVISO11 As String = "Guardar archivo"
    Public APLI_GENE_AVISO12 As String = "Propiedades de"
    Public APLI_GENE_AVISO13 As String = "Nombre duplicado"
    Public APLI_GENE_AVISO14 As String = "Fichero utilizado en otro proceso"
    Public APLI_GENE_AVISO15 As String = "Excede los 255 caracteres permitidos"
    Public APLI_GENE_AVISO30 As String = "Ya existe un fichero con ese nombre. ¿Desea sobreescribirlo?"
    Public APLI_GENE_AVISO31 As String = "No se ha podido leer el archivo"
    Public APLI_GENE_AVISO32 As String = "No se ha podido grabar el archivo"
    Public APLI_GENE_AVISO33 As String = "Error de escritura"
    Public APLI_GENE_AVISO34 As String = "Error de lectura"
    Public APLI_GENE_AVISO35 As String = "Error en la impresión"
    Public APLI_GENE_AVISO36 As String = "Error en el cálculo"
    Public APLI_GENE_AVISO37 As String = "Error en la entrada de datos"
    Public APLI_GENE_AVISO41 As String = "Ir al primer registro"
    Public APLI_GENE_AVISO42 As String = "Ir al registro anterior"
    Public APLI_GENE_AVISO43 As String = "Ir al siguiente registro"
    Public APLI_GENE_AVISO44 As String = "Ir al último registro"
    Public APLI_GENE_AVISO45 As String = "Registro actual sobre total"
    Public APLI_GENE_AVISO46 As String = "Restringir campo"
    Public APLI_GENE_AVISO47 As String = "Selección de tabla"
    Public APLI_GENE_AVISO48 As String = "Selección de campo"
    Public APLI_GENE_AVISO49 As String = "Buscar siguiente registro"
    Public APLI_GENE_AVISO50 As String = "Expresión de búsqueda"
    Public APLI_GENE_AVISO51 As String = "Filtro"
    Public APLI_GENE_AVISO52 As String = "Expresión de filtro"
    ''' <summary>
    ''' The leading space here and the trailing-side space in the next text let a field name be
    ''' placed between them. For example, "El campo " &amp; "Nombre" &amp; " no puede ir vacio."
    ''' gives "El campo Nombre no puede ir vacio.".
    ''' </summary>
    Public APLI_GENE_AVISO53_1 As String = "El campo "
    Public APLI_GENE_AVISO53_2 As String = " no puede ir vacio."
    Public APLI_GENE_AVISO54 As String = "Configurar página"
    Public APLI_GENE_AVISO55 As String = "Configurar impresora"
    Public APLI_GENE_AVISO60 As String = "Exportar como imagen..."
    Public APLI_GENE_AVISO61 As String = "Archivos de mapa de bits"
    Public APLI_GENE_AVISO62 As String = "Metaarchivos de Windows"
    Public APLI_GENE_AVISO63 As String = "Formatos estándar de imagen"
    Public APLI_GENE_AVISO70 As String = "Búsqueda del archivo en Access de la BD..."
    Public APLI_GENE_AVISO71 As String = "Búsqueda del archivo"
    Public APLI_GENE_AVISO74 As String = "Problemas de conexión con la Base de Datos"
    Public APLI_GENE_AVISO75 As String = "No se ha establecido la conexión"
    Public APLI_GENE_AVISO75_1 As String = "No se ha establecido la conexión con la BD"
    Public APLI_GENE_AVISO75_2 As String = "la BD no tiene la estructura correcta"
    Public APLI_GENE_AVISO76 As String = "Sin conexión"
    Public APLI_GENE_AVISO77 As String = "Conectar con BD"
    Public APLI_GENE_AVISO78 As String = "Es imprescindible para continuar con la aplicación"
    Public APLI_GENE_AVISO79 As String = "¿Intentar de nuevo?"
    Public APLI_GENE_AVISO80 As String = "El proyecto ha cambiado"
    Public APLI_GENE_AVISO80_1 As String = "¿Guardamos los cambios?"
    Public APLI_GENE_AVISO80_2 As String = "ha cambiado"
    Public APLI_GENE_AVISO82 As String = "¿Desea continuar?"
    Public APLI_GENE_AVISO83 As String = "Cargando proyecto"
    Public APLI_GENE_AVISO84 As String = "Cambiar propiedades"
    Public APLI_GENE_AVISO85 As String = "Proyecto no válido"
    Public APLI_GENE_AVISO86 As String = "Se va a eliminar el registro activo"
    Public APLI_GENE_AVISO87 As String = "Cargando registros"
    Public APLI_GENE_AVISO88 As String = "Sin Datos"
    Public APLI_GENE_AVISO89 As String = "¿Utilizar el archivo recien creado?"
    Public APLI_GENE_AVISO90 As String = "Registro repetido"
    Public APLI_GENE_AVISO91 As String = "Se van a borrar los datos de la tabla"
    Public APLI_GENE_AVISO92 As String = "Guardando datos en BD"
    Public APLI_GENE_AVISO93 As String = "Se han modificado los datos"
    Public APLI_GENE_AVISO94 As String = "¿Descartar los cambios?"
    Public APLI_GENE_AVISO95 As String = "La BD actual es de solo lectura, no se pueden modificar los datos"
    Public APLI_GENE_AVISO96 As String = "ya está en ejecución"
    Public APLI_GENE_AVISO97 As String = "Proceso en curso"
    Public APLI_GENE_AVISO98 As String = "¿Guardar los cambios?"
    Public APLI_GENE_AVISO101 As String = "Cargando los datos en el estadillo"
    Public APLI_GENE_AVISO102 As String = "El proceso terminó correctamente"
    Public APLI_GENE_AVISO103 As String = "Selección de archivos"
    Public APLI_GENE_AVISO104 As String = "Selección de carpeta"
    Public APLI_GENE_AVISO105 As String = "¿Donde está el archivo?"
    Public APLI_GENE_AVISO106 As String = "No se encuentra el archivo"
    Public APLI_GENE_AVISO107 As String = "No se encuentra la carpeta"
    Public APLI_GENE_AVISO108 As String = "debe estar entre"
    Public APLI_GENE_AVISO109 As String = "Selección del valor más cercano"
    Public APLI_GENE_AVISO110 As String = "Elegir Fichero"
    Public APLI_GENE_AVISO111 As String = "No es correcto el archivo"
    Public APLI_GENE_AVISO112 As String = "Hay que guardar el Proyecto para continuar"
    Public APLI_GENE_AVISO113 As String = "¿Crear nuevo directorio?"
    Public APLI_GENE_AVISO114 As String = "Proyecto no guardado"
    Public APLI_GENE_AVISO115 As String = "Este Proyecto es de solo lectura y solo se permite 'Guardar Como'"
    Public APLI_GENE_AVISO116 As String = "La consulta no es valida"
    Public APLI_GENE_AVISO117 As String = "La consulta no devuelve ningún dato"
    Public APLI_GENE_AVISO118 As String = "La consulta es correcta"
    Public APLI_GENE_AVISO119 As String = "La carpeta es de solo lectura"
    Public APLI_GENE_AVISO200 As String = "Enviar al portapapeles"
    Public APLI_GENE_AVISO201 As String = "No se ha podido copiar en el portapapeles"
    Public APLI_GENE_AVISO202 As String = "Importar datos desde"
    Public APLI_GENE_AVISO203 As String = "Leyendo datos de"
    Public APLI_GENE_AVISO204 As String = "El item se va a quitar de la lista"
    Public APLI_GENE_AVISO205 As String = "Ha fallado la importación"
    Public APLI_GENE_AVISO206 As String = "Error de diseño"

    ''' <summary>
    ''' Status texts for the connection indicator and the read-only mark. They follow the same
    ''' language switch as the other messages.
    ''' </summary>
    Public APLI_GENE_AVISO_CONEX_SI As String = "Conectado a la BD"
    Public APLI_GENE_AVISO_CONEX_NO As String = "No conectado a la BD"
    Public APLI_GENE_AVISO_SOLO_LECTURA As String = "solo lectura"
#End Region

#Region "ELEMENTOS"
    'ELEMENTOS
    Public APLI_GENE_NUEVOPROYECTO As String = "Nuevo Proyecto"
    ''' <summary>
    ''' Menu, item and label texts. Like the messages above, they are mutable and are rewritten by
    ''' the language routines.
    ''' </summary>
    Public APLI_GENE_ABRIRPROYECTO As String = "Abrir Proyecto"
    Public APLI_GENE_GUARDARPROYECTO As String = "Guardar Proyecto"

    Public APLI_GENE_SELECCION_AREA As String = "Selección por área"

    Public APLI_GENE_ITEM_SI As String = "Si"
    Public APLI_GENE_ITEM_NO As String = "No"

    Public APLI_GENE_ITEM_INI As String = "Inicio"
    Public APLI_GENE_ITEM_FIN As String = "Fin"

    Public APLI_GENE_ITEM_ABRIR As String = "Abrir"
    Public APLI_GENE_ITEM_CERRAR As String = "Cerrar"
    Public APLI_GENE_ITEM_ACEPTAR As String = "Aceptar"
    Public APLI_GENE_ITEM_APLICAR As String = "Aplicar"
    Public APLI_GENE_ITEM_CANCELAR As String = "Cancelar"
    Public APLI_GENE_ITEM_GUARDAR As String = "Guardar"
    Public APLI_GENE_ITEM_GUARDARCOMO As String = "Guardar como"
    Public APLI_GENE_ITEM_NUEVO As String = "Nuevo"
    Public APLI_GENE_ITEM_COPIA As String = "Copia"
    Public APLI_GENE_ITEM_EDITAR As String = "Editar"
    Public APLI_GENE_ITEM_EXPORTAR As String = "Exportar"
    Public APLI_GENE_ITEM_MODIFICAR As String = "Modificar"

    Public APLI_GENE_ITEM_TODO As String = "todo"
    Public APLI_GENE_ITEM_TOTAL As String = "Total"
    Public APLI_GENE_ITEM_NINGUNO As String = "ninguno"

    Public APLI_GENE_ITEM_SELEC_TODO As String = "Seleccionar Todo"
    Public APLI_GENE_ITEM_SELEC_NADA As String = "Anular Selección"

    Public APLI_GENE_ITEM_CONFIGURAR As String = "Configurar"
    Public APLI_GENE_ITEM_CONEXION As String = "Conexión"

    ''' <summary>
    ''' Single connecting words meant to be concatenated between other texts when building phrases.
    ''' They carry no surrounding spaces, so callers must add them.
    ''' </summary>
    Public APLI_GENE_ITEM_CONJUN_Y As String = "y"
    Public APLI_GENE_ITEM_CONJUN_O As String = "o"
    Public APLI_GENE_ITEM_PREPOSI_A As String = "a"
    Public APLI_GENE_ITEM_PREPOSI_COMO As String = "como"
    Public APLI_GENE_ITEM_PREPOSI_DE As String = "de"
    Public APLI_GENE_ITEM_PREPOSI_DESDE As String = "desde"
    Public APLI_GENE_ITEM_PREPOSI_ENTRE As String = "entre"
    Public APLI_GENE_ITEM_PREPOSI_HASTA As String = "hasta"

    Public APLI_GENE_ITEM_SALIR As String = "Salir"
    Public APLI_GENE_ITEM_VOLVER As String = "Volver"

    Public APLI_GENE_ITEM_CONFIRMAR As String = "Confirmar"
    Public APLI_GENE_ITEM_ANADIR As String = "Añadir"
    Public APLI_GENE_ITEM_BORRAR As String = "Borrar"

    Public APLI_GENE_ITEM_CARGANDO As String = "Cargando"

    Public APLI_GENE_ITEM_IMPORTACION As String = "Importación"
    Public APLI_GENE_ITEM_IMPORTAR As String = "Importar"

    Public APLI_GENE_ITEM_IMPRESION As String = "Impresión"
    Public APLI_GENE_ITEM_IMPRIMIR As String = "Imprimir"

    Public APLI_GENE_ITEM_SELECCIONAR As String = "Seleccionar"

    Public APLI_GENE_ITEM_INFO As String = "Información"
    Public APLI_GENE_ITEM_PAN As String = "Mover visualización"
    Public APLI_GENE_ITEM_ZOOMMAX As String = "Zoom ampliar"
    Public APLI_GENE_ITEM_ZOOMMIN As String = "Zoom reducir"

    Public APLI_GENE_ITEM_ARCHIVO As String = "Archivo"
    Public APLI_GENE_ITEM_CARPETA As String = "Carpeta"
    Public APLI_GENE_ITEM_PROPIEDADES As String = "Propiedades"
    Public APLI_GENE_ITEM_DESCRIPCION As String = "Descripción"

    Public APLI_GENE_ITEM_R As String = "Rojo"
    Public APLI_GENE_ITEM_G As String = "Verde"
    Public APLI_GENE_ITEM_B As String = "Azul"

    Public APLI_GENE_ITEM_TABLA As String = "tabla"

    Public APLI_GENE_ITEM_DATOS As String = "datos"
    Public APLI_GENE_ITEM_DATOS_FALTAN As String = "datos que faltan"
    Public APLI_GENE_ITEM_DATOS_VALIDOS As String = "datos válidos"

    Public APLI_GENE_ITEM_REGISTRO As String = "registro"
    Public APLI_GENE_ITEM_CODIGO As String = "código"
    Public APLI_GENE_ITEM_NOMBRE As String = "nombre"
    Public APLI_GENE_ITEM_VALOR As String = "valor"
    Public APLI_GENE_ITEM_SUPERFICIE As String = "superficie"
    Public APLI_GENE_ITEM_PASO As String = "paso"
    Public APLI_GENE_ITEM_ORDEN As String = "orden"

    Public APLI_GENE_ITEM_ENTRADA As String = "Entrada"
    Public APLI_GENE_ITEM_SALIDA As String = "Salida"
    Public APLI_GENE_ITEM_RESUMEN As String = "Resumen"

    Public APLI_GENE_ITEM_ERROR As String = "error"
    Public APLI_GENE_ITEM_OBSERVA As String = "Observaciones"
    Public APLI_GENE_ITEM_PRIORIDAD As String = "prioridad"
    Public APLI_GENE_ITEM_PROYECTO As String = "proyecto"
    Public APLI_GENE_ITEM_RECOMENDADO As String = "recomendado"

    Public APLI_GENE_ITEM_ALIAS As String = "alias"
    Public APLI_GENE_ITEM_APLICACION As String = "aplicación"
    Public APLI_GENE_ITEM_FECHA As String = "fecha"
    Public APLI_GENE_ITEM_FUENTE As String = "fuente"
    Public APLI_GENE_ITEM_ITEMSEL As String = "item seleccionado"
    Public APLI_GENE_ITEM_LEYENDA As String = "Leyenda"
    Public APLI_GENE_ITEM_LIMPIAR_TABLA As String = "Limpiar tabla"
    Public APLI_GENE_ITEM_METODO As String = "método"
    Public APLI_GENE_ITEM_OPTIMO As String = "optimo"
    Public APLI_GENE_ITEM_PUNTOGEO As String = "Punto georreferenciado"
    Public APLI_GENE_ITEM_RECALCUL As String = "Recalcular"
    Public APLI_GENE_ITEM_REDIBUJAR As String = "Redibujar"
    Public APLI_GENE_ITEM_TIPO As String = "tipo"
    Public APLI_GENE_ITEM_TITULO As String = "título"
    Public APLI_GENE_ITEM_VARIABLE As String = "variable"
    Public APLI_GENE_ITEM_VERSION As String = "versión"
#End Region
#Region "ROTULOS DE BOTON"
    'ROTULOS DE BOTON
    Public APLI_GENE_ROTU_ACERCA As String = "Acerca de"
    ''' <summary>
    ''' Button captions, switched with the rest of the texts.
    ''' </summary>
    Public APLI_GENE_ROTU_ENTORNO As String = "Condiciones de entorno"
    Public APLI_GENE_ROTU_FORMUACTI As String = "Formulario Activo"

    Public APLI_GENE_ROTU_LISTAAPLI As String = "Lista de aplicaciones"

    Public APLI_GENE_ROTU_MANUAL As String = "Manual de usuario"
    Public APLI_GENE_ROTU_NOTASVERSION As String = "Notas de la versión actual"
    Public APLI_GENE_ROTU_NUEVO_DESDE As String = "Nuevo Proyecto desde"

    Public APLI_GENE_ROTU_SiNo As String = "Si/No"
#End Region

#End Region

#Region "INI DATOS PARA EL IDIOMA"

    ''' <summary>
    ''' Loads the English texts into the public fields. It is only reached through cambiaIdioma, so
    ''' the stored language code and the field contents stay in step.
    ''' </summary>
    Private Sub meLoPongaEnIngles()
#Region "AVISOS"
        'AVISOS
        APLI_GENE_AVISO0 = "Warning"
        APLI_GENE_AVISO1 = "Application error"
        APLI_GENE_AVISO1_1 = "was not installed correctly"
        APLI_GENE_AVISO2 = "Missing files"
        APLI_GENE_AVISO3 = "Search manual"
        APLI_GENE_AVISO4 = "There are no resources or enough memory to run"
        APLI_GENE_AVISO5 = "Close some programs and try again"
        APLI_GENE_AVISO10 = "Open file"
        APLI_GENE_AVISO11 = "Save file"
        APLI_GENE_AVISO12 = "Properties"
        APLI_GENE_AVISO13 = "Duplicate name"
        APLI_GENE_AVISO14 = "File used by another process"
        APLI_GENE_AVISO15 = "Is over 255 characters allowed"
        APLI_GENE_AVISO30 = "There is already a file with that name. Do you want to overwrite it?"
        APLI_GENE_AVISO31 = "Unable to read the file"
        APLI_GENE_AVISO32 = "Unable to save the file"
        APLI_GENE_AVISO33 = "Write Failed"
        APLI_GENE_AVISO34 = "Read error"
        APLI_GENE_AVISO35 = "Error in printing"
        APLI_GENE_AVISO36 = "Error in the calculation"
        APLI_GENE_AVISO37 = "Error in data input"
        APLI_GENE_AVISO41 = "Go to first record"
        APLI_GENE_AVISO42 = "Go to the previous record"
        APLI_GENE_AVISO43 = "Go to the next record"
        APLI_GENE_AVISO44 = "Go to the last record"
        APLI_GENE_AVISO45 = "Current record on total"
        APLI_GENE_AVISO46 = "Field restriction"
        APLI_GENE_AVISO47 = "Table selection"
        APLI_GENE_AVISO48 = "Field selection"
        APLI_GENE_AVISO49 = "Find next record"
        APLI_GENE_AVISO50 = "Search expression"
        APLI_GENE_AVISO51 = "Filter"
        APLI_GENE_AVISO52 = "Filter expression"
        ' The same split as in Spanish: "The field " & name & " must be filled in." keeps the
        ' field name between the two parts.
        APLI_GENE_AVISO53_1 = "The field "
        APLI_GENE_AVISO53_2 = " must be filled in."
        APLI_GENE_AVISO54 = "Page configuration"
        APLI_GENE_AVISO55 = "Print configuration"
        APLI_GENE_AVISO60 = "Export as image..."
        APLI_GENE_AVISO61 = "Bitmap files"
        APLI_GENE_AVISO62 = "Windows metafiles"
        APLI_GENE_AVISO63 = "Standard image formats"
        APLI_GENE_AVISO70 = "Search the DB file access..."
        APLI_GENE_AVISO71 = "Searching"
        APLI_GENE_AVISO74 = "Connecting problems with Database"
        APLI_GENE_AVISO75 = "Connection failed"
        APLI_GENE_AVISO75_1 = "BD connection failed"
        APLI_GENE_AVISO75_2 = "BD does not have the correct structure"
        APLI_GENE_AVISO76 = "Offline"
        APLI_GENE_AVISO77 = "Connect with DB"
        APLI_GENE_AVISO78 = "It is necessary to continue the application"
        APLI_GENE_AVISO79 = "Try again?"
        APLI_GENE_AVISO80 = "The project has changed"
        APLI_GENE_AVISO80_1 = "Save the changes?"
        APLI_GENE_AVISO80_2 = "has changed"
        APLI_GENE_AVISO82 = "Continue?"
        APLI_GENE_AVISO83 = "Loading project"
        APLI_GENE_AVISO84 = "Change properties"
        APLI_GENE_AVISO85 = "Invalid Project"
        APLI_GENE_AVISO86 = "To delete the current record"
        APLI_GENE_AVISO87 = "Loading records"
        APLI_GENE_AVISO88 = "No data"
        APLI_GENE_AVISO89 = "Want to use the file created?"
        APLI_GENE_AVISO90 = "Repeat entry"
        APLI_GENE_AVISO91 = "The table data will be deleted"
        APLI_GENE_AVISO92 = "Saving data in DB"
        APLI_GENE_AVISO93 = "Data have been modified"
        ' The English texts keep the Spanish opening question mark at the start of these two
        ' strings.
        APLI_GENE_AVISO94 = "¿Reject changes?"
        APLI_GENE_AVISO95 = "Current BD is read-only, data can not be modified"
        APLI_GENE_AVISO96 = "already is in execution"
        APLI_GENE_AVISO97 = "Running process"
        APLI_GENE_AVISO98 = "¿Save changes?"
        APLI_GENE_AVISO101 = "Loading data in the form"
        APLI_GENE_AVISO102 = "The process completed successfully"
        APLI_GENE_AVISO103 = "Select files"
        APLI_GENE_AVISO104 = "Select Folder"
        APLI_GENE_AVISO105 = "Where is the file?"
        APLI_GENE_AVISO106 = "File Not Found"
        APLI_GENE_AVISO107 = "Folder Not Found"
        APLI_GENE_AVISO108 = "must be between"
        APLI_GENE_AVISO109 = "Selecting the nearest Value"
        APLI_GENE_AVISO110 = "Select File"
        APLI_GENE_AVISO111 = "It is not correct the file"
        APLI_GENE_AVISO112 = "You must save the Project to continue"
        APLI_GENE_AVISO113 = "Create new folder?"
        APLI_GENE_AVISO114 = "Unsaved project"
        APLI_GENE_AVISO115 = "This Project is Readonly, only 'Save As' option is allowed"
        APLI_GENE_AVISO116 = "The query is not valid"
        APLI_GENE_AVISO117 = "The query returns no data"
        APLI_GENE_AVISO118 = "The query is correct"
        APLI_GENE_AVISO119 = "The folder is read-only"
        APLI_GENE_AVISO200 = "Send to Clipboard"
        APLI_GENE_AVISO201 = "Unable to copy to the clipboard"
        APLI_GENE_AVISO202 = "Data Import From"
        APLI_GENE_AVISO203 = "Reading data from"
        APLI_GENE_AVISO204 = "The item will be removed from the list"
        APLI_GENE_AVISO205 = "Import failed"
        APLI_GENE_AVISO206 = "Design error"

        APLI_GENE_AVISO_CONEX_SI = "Connected to the DB"
        APLI_GENE_AVISO_CONEX_NO = "Not connected to the DB"
        APLI_GENE_AVISO_SOLO_LECTURA = "read only"
#End Region

#Region "ELEMENTOS"
        'ELEMENTOS
        APLI_GENE_NUEVOPROYECTO = "New Project"
        APLI_GENE_ABRIRPROYECTO = "Open Project"
        APLI_GENE_GUARDARPROYECTO = "Save Project"

        APLI_GENE_SELECCION_AREA = "Selection by area"

        APLI_GENE_ITEM_SI = "Yes"
        APLI_GENE_ITEM_NO = "No"

        APLI_GENE_ITEM_INI = "Start"
        APLI_GENE_ITEM_FIN = "End"

        APLI_GENE_ITEM_ABRIR = "Open"
        APLI_GENE_ITEM_CERRAR = "Close"
        ' Some English texts are not word-for-word translations: the accept button reads "OK" and
        ' the configure item reads "Set".
        APLI_GENE_ITEM_ACEPTAR = "OK"
        APLI_GENE_ITEM_APLICAR = "Apply"
        APLI_GENE_ITEM_CANCELAR = "Cancel"
        APLI_GENE_ITEM_GUARDAR = "Save"
        APLI_GENE_ITEM_GUARDARCOMO = "Save As"
        APLI_GENE_ITEM_NUEVO = "New"
        APLI_GENE_ITEM_COPIA = "Copy"
        APLI_GENE_ITEM_EDITAR = "Edit"
        APLI_GENE_ITEM_EXPORTAR = "Export"
        APLI_GENE_ITEM_MODIFICAR = "Change"

        APLI_GENE_ITEM_TODO = "all"
        APLI_GENE_ITEM_TOTAL = "Total"
        APLI_GENE_ITEM_NINGUNO = "none"

        APLI_GENE_ITEM_SELEC_TODO = "Select All"
        APLI_GENE_ITEM_SELEC_NADA = "Select None"

        APLI_GENE_ITEM_CONFIGURAR = "Set"
        APLI_GENE_ITEM_CONEXION = "Connection"

        ' The assignment order here differs from the declarations and from the Spanish routine; it
        ' has no effect because each line sets an independent field. Both PREPOSI_A and
        ' PREPOSI_HASTA become "to", so in English the two words cannot be told apart by their
        ' text.
        APLI_GENE_ITEM_PREPOSI_COMO = "as"
        APLI_GENE_ITEM_CONJUN_Y = "and"
        APLI_GENE_ITEM_CONJUN_O = "or"
        APLI_GENE_ITEM_PREPOSI_A = "to"
        APLI_GENE_ITEM_PREPOSI_DE = "of"
        APLI_GENE_ITEM_PREPOSI_DESDE = "from"
        APLI_GENE_ITEM_PREPOSI_ENTRE = "between"
        APLI_GENE_ITEM_PREPOSI_HASTA = "to"

        APLI_GENE_ITEM_SALIR = "Exit"
        APLI_GENE_ITEM_VOLVER = "Return"

        APLI_GENE_ITEM_CONFIRMAR = "Confirm"
        APLI_GENE_ITEM_ANADIR = "Add"
        APLI_GENE_ITEM_BORRAR = "Delete"

        APLI_GENE_ITEM_CARGANDO = "Loading"

        ' IMPORTACION and IMPORTAR both become "Import" in English, although their Spanish texts
        ' differ.
        APLI_GENE_ITEM_IMPORTACION = "Import"
        APLI_GENE_ITEM_IMPORTAR = "Import"
        APLI_GENE_ITEM_IMPRESION = "Printing"
        APLI_GENE_ITEM_IMPRIMIR = "Print"
        APLI_GENE_ITEM_SELECCIONAR = "Select"
        APLI_GENE_ITEM_INFO = "Info"
        APLI_GENE_ITEM_PAN = "Move Display"
        APLI_GENE_ITEM_ZOOMMAX = "Zoom max"
        APLI_GENE_ITEM_ZOOMMIN = "Zoom min"

        APLI_GENE_ITEM_ARCHIVO = "File"
        APLI_GENE_ITEM_CARPETA = "Folder"
        APLI_GENE_ITEM_PROPIEDADES = "Properties"
        APLI_GENE_ITEM_DESCRIPCION = "Description"

        APLI_GENE_ITEM_R = "Red"
        APLI_GENE_ITEM_G = "Green"
        APLI_GENE_ITEM_B = "Blue"

        APLI_GENE_ITEM_TABLA = "table"

        APLI_GENE_ITEM_DATOS = "data"
        APLI_GENE_ITEM_DATOS_FALTAN = "missing data"
        APLI_GENE_ITEM_DATOS_VALIDOS = "valid data"

        APLI_GENE_ITEM_REGISTRO = "record"
        APLI_GENE_ITEM_CODIGO = "code"
        APLI_GENE_ITEM_NOMBRE = "name"
        APLI_GENE_ITEM_VALOR = "value"
        APLI_GENE_ITEM_SUPERFICIE = "area"
        APLI_GENE_ITEM_PASO = "step"
        APLI_GENE_ITEM_ORDEN = "serial"

        APLI_GENE_ITEM_ENTRADA = "In"
        APLI_GENE_ITEM_SALIDA = "Out"
        APLI_GENE_ITEM_RESUMEN = "Summary"

        APLI_GENE_ITEM_ERROR = "error"
        APLI_GENE_ITEM_OBSERVA = "Comments"
        APLI_GENE_ITEM_PRIORIDAD = "priority"
        APLI_GENE_ITEM_PROYECTO = "Project"
        APLI_GENE_ITEM_RECOMENDADO = "recommended"

        APLI_GENE_ITEM_ALIAS = "alias"
        APLI_GENE_ITEM_APLICACION = "application"
        APLI_GENE_ITEM_FECHA = "date"
        APLI_GENE_ITEM_FUENTE = "font"
        APLI_GENE_ITEM_ITEMSEL = "selected item"
        APLI_GENE_ITEM_LEYENDA = "Leyend"
        APLI_GENE_ITEM_LIMPIAR_TABLA = "Reset Table"
        APLI_GENE_ITEM_METODO = "method"
        APLI_GENE_ITEM_OPTIMO = "optimum"
        APLI_GENE_ITEM_PUNTOGEO = "Georeferenced point"
        APLI_GENE_ITEM_RECALCUL = "Recalculate"
        APLI_GENE_ITEM_REDIBUJAR = "Redraw"
        APLI_GENE_ITEM_TIPO = "type"
        APLI_GENE_ITEM_TITULO = "title"
        APLI_GENE_ITEM_VARIABLE = "variable"
        APLI_GENE_ITEM_VERSION = "version"
#End Region

#Region "ROTULOS DE BOTON"
        'ROTULOS DE BOTON
        APLI_GENE_ROTU_ACERCA = "About"
        APLI_GENE_ROTU_ENTORNO = "Environment conditions"
        APLI_GENE_ROTU_FORMUACTI = "Active Form"

        APLI_GENE_ROTU_MANUAL = "User's Manual"
        APLI_GENE_ROTU_SiNo = "Yes/No"
        APLI_GENE_ROTU_LISTAAPLI = "Application list"
        APLI_GENE_ROTU_NOTASVERSION = "About current version"
        APLI_GENE_ROTU_NUEVO_DESDE = "New Project from"
#End Region
    End Sub

    ''' <summary>
    ''' Reloads the Spanish texts. It is needed even though the fields start in Spanish, because a
    ''' previous switch to English overwrote them, and the only way back is to assign every field
    ''' again.
    ''' </summary>
    Private Sub meLoPongaEnEspañol()
#Region "AVISOS"
        'AVISOS
        APLI_GENE_AVISO0 = "Aviso"
        APLI_GENE_AVISO1 = "Error de la aplicación"
        APLI_GENE_AVISO1_1 = "no se ha instalado correctamente"
        APLI_GENE_AVISO2 = "Faltan ficheros"
        APLI_GENE_AVISO3 = "Búsqueda del manual de"
        APLI_GENE_AVISO4 = "No hay recursos o memoria suficiente para ejecutar"
        APLI_GENE_AVISO5 = "Cierre algunos programas e intente de nuevo"
        APLI_GENE_AVISO10 = "Abrir archivo"
        APLI_GENE_AVISO11 = "Guardar archivo"
        APLI_GENE_AVISO12 = "Propiedades de"
        APLI_GENE_AVISO13 = "Nombre duplicado"
        APLI_GENE_AVISO14 = "Fichero utilizado en otro proceso"
        APLI_GENE_AVISO15 = "Excede los 255 caracteres permitidos"
        APLI_GENE_AVISO30 = "Ya existe un fichero con ese nombre. ¿Desea sobreescribirlo?"
        APLI_GENE_AVISO31 = "No se ha podido leer el archivo"
        APLI_GENE_AVISO32 = "No se ha podido grabar el archivo"
        APLI_GENE_AVISO33 = "Error de escritura"
        APLI_GENE_AVISO34 = "Error de lectura"
        APLI_GENE_AVISO35 = "Error en la impresión"
        APLI_GENE_AVISO36 = "Error en el cálculo"
        APLI_GENE_AVISO37 = "Error en la entrada de datos"
        APLI_GENE_AVISO41 = "Ir al primer registro"
        APLI_GENE_AVISO42 = "Ir al registro anterior"
        APLI_GENE_AVISO43 = "Ir al siguiente registro"
        APLI_GENE_AVISO44 = "Ir al último registro"
        APLI_GENE_AVISO45 = "Registro actual sobre total"
        APLI_GENE_AVISO46 = "Restringir campo"
        APLI_GENE_AVISO47 = "Selección de tabla"
        APLI_GENE_AVISO48 = "Selección de campo"
        APLI_GENE_AVISO49 = "Buscar siguiente registro"
        APLI_GENE_AVISO50 = "Expresión de búsqueda"
        APLI_GENE_AVISO51 = "Filtro"
        APLI_GENE_AVISO52 = "Expresión de filtro"
        ' The split around the field name matches the English pair, with a space at the end of the
        ' first part and at the start of the second.
        APLI_GENE_AVISO53_1 = "El campo "
        APLI_GENE_AVISO53_2 = " no puede ir vacio."
        APLI_GENE_AVISO54 = "Configurar página"
        APLI_GENE_AVISO55 = "Configurar impresora"
        APLI_GENE_AVISO60 = "Exportar como imagen..."
        APLI_GENE_AVISO61 = "Archivos de mapa de bits"
        APLI_GENE_AVISO62 = "Metaarchivos de Windows"
        APLI_GENE_AVISO63 = "Formatos estándar de imagen"
        APLI_GENE_AVISO70 = "Búsqueda del archivo en Access de la BD..."
        APLI_GENE_AVISO71 = "Búsqueda del archivo"
        APLI_GENE_AVISO74 = "Problemas de conexión con la Base de Datos"
        APLI_GENE_AVISO75 = "No se ha establecido la conexión"
        APLI_GENE_AVISO75_1 = "No se ha establecido la conexión con la BD"
        APLI_GENE_AVISO75_2 = "la BD no tiene la estructura correcta"
        APLI_GENE_AVISO76 = "Sin conexión"
        APLI_GENE_AVISO77 = "Conectar con BD"
        APLI_GENE_AVISO78 = "Es imprescindible para continuar con la aplicación"
        APLI_GENE_AVISO79 = "¿Intentar de nuevo?"
        APLI_GENE_AVISO80 = "El proyecto ha cambiado"
        APLI_GENE_AVISO80_1 = "¿Guardamos los cambios?"
        APLI_GENE_AVISO80_2 = "ha cambiado"
        APLI_GENE_AVISO82 = "¿Desea continuar?"
        APLI_GENE_AVISO83 = "Cargando proyecto"
        APLI_GENE_AVISO84 = "Cambiar propiedades"
        APLI_GENE_AVISO85 = "Proyecto no válido"
        APLI_GENE_AVISO86 = "Se va a eliminar el registro activo"
        APLI_GENE_AVISO87 = "Cargando registros"
        APLI_GENE_AVISO88 = "Sin Datos"
        APLI_GENE_AVISO89 = "¿Utilizar el archivo recien creado?"
        APLI_GENE_AVISO90 = "Registro repetido"
        APLI_GENE_AVISO91 = "Se van a borrar los datos de la tabla"
        APLI_GENE_AVISO92 = "Guardando datos en BD"
        APLI_GENE_AVISO93 = "Se han modificado los datos"
        APLI_GENE_AVISO94 = "¿Descartar los cambios?"
        APLI_GENE_AVISO95 = "La BD actual es de solo lectura, no se pueden modificar los datos"
        APLI_GENE_AVISO96 = "ya está en ejecución"
        APLI_GENE_AVISO97 = "Proceso en curso"
        APLI_GENE_AVISO98 = "¿Guardar los cambios?"
        APLI_GENE_AVISO101 = "Cargando los datos en el estadillo"
        APLI_GENE_AVISO102 = "El proceso terminó correctamente"
        APLI_GENE_AVISO103 = "Selección de archivos"
        APLI_GENE_AVISO104 = "Selección de carpeta"
        APLI_GENE_AVISO105 = "¿Donde está el archivo?"
        APLI_GENE_AVISO106 = "No se encuentra el archivo"
        APLI_GENE_AVISO107 = "No se encuentra la carpeta"
        APLI_GENE_AVISO108 = "debe estar entre"
        APLI_GENE_AVISO109 = "Selección del valor más cercano"
        APLI_GENE_AVISO110 = "Elegir Fichero"
        APLI_GENE_AVISO111 = "No es correcto el archivo"
        APLI_GENE_AVISO112 = "Hay que guardar el Proyecto para continuar"
        APLI_GENE_AVISO113 = "¿Crear nuevo directorio?"
        APLI_GENE_AVISO114 = "Proyecto no guardado"
        APLI_GENE_AVISO115 = "Este Proyecto es de solo lectura y solo se permite 'Guardar Como'"
        APLI_GENE_AVISO116 = "La consulta no es valida"
        APLI_GENE_AVISO117 = "La consulta no devuelve ningún dato"
        APLI_GENE_AVISO118 = "La consulta es correcta"
        APLI_GENE_AVISO119 = "La carpeta es de solo lectura"
        APLI_GENE_AVISO200 = "Enviar al portapapeles"
        APLI_GENE_AVISO201 = "No se ha podido copiar en el portapapeles"
        APLI_GENE_AVISO202 = "Importar datos desde"
        APLI_GENE_AVISO203 = "Leyendo datos de"
        APLI_GENE_AVISO204 = "El item se va a quitar de la lista"
        APLI_GENE_AVISO205 = "Ha fallado la importación"
        APLI_GENE_AVISO206 = "Error de diseño"
        APLI_GENE_AVISO_CONEX_SI = "Conectado a la BD"
        APLI_GENE_AVISO_CONEX_NO = "No conectado a la BD"
        APLI_GENE_AVISO_SOLO_LECTURA = "solo lectura"
#End Region

#Region "ELEMENTOS"
        'ELEMENTOS
        APLI_GENE_NUEVOPROYECTO = "Nuevo Proyecto"
        APLI_GENE_ABRIRPROYECTO = "Abrir Proyecto"
        APLI_GENE_GUARDARPROYECTO = "Guardar Proyecto"

        APLI_GENE_SELECCION_AREA = "Selección por área"

        APLI_GENE_ITEM_SI = "Si"
        APLI_GENE_ITEM_NO = "No"

        APLI_GENE_ITEM_INI = "Inicio"
        APLI_GENE_ITEM_FIN = "Fin"

        APLI_GENE_ITEM_ABRIR = "Abrir"
        APLI_GENE_ITEM_CERRAR = "Cerrar"
        APLI_GENE_ITEM_ACEPTAR = "Aceptar"
        APLI_GENE_ITEM_APLICAR = "Aplicar"
        APLI_GENE_ITEM_CANCELAR = "Cancelar"
        APLI_GENE_ITEM_GUARDAR = "Guardar"
        APLI_GENE_ITEM_GUARDARCOMO = "Guardar como"
        APLI_GENE_ITEM_NUEVO = "Nuevo"
        APLI_GENE_ITEM_COPIA = "Copia"
        APLI_GENE_ITEM_EDITAR = "Editar"
        APLI_GENE_ITEM_EXPORTAR = "Exportar"
        APLI_GENE_ITEM_MODIFICAR = "Modificar"

        APLI_GENE_ITEM_TODO = "todo"
        APLI_GENE_ITEM_TOTAL = "Total"
        APLI_GENE_ITEM_NINGUNO = "ninguno"

        APLI_GENE_ITEM_SELEC_TODO = "Seleccionar Todo"
        APLI_GENE_ITEM_SELEC_NADA = "Anular Selección"

        APLI_GENE_ITEM_CONFIGURAR = "Configurar"
        APLI_GENE_ITEM_CONEXION = "Conexión"

        ' The same assignment order as the English routine, so the two can be compared line by
        ' line when a text is added.
        APLI_GENE_ITEM_PREPOSI_COMO = "como"
        APLI_GENE_ITEM_CONJUN_Y = "y"
        APLI_GENE_ITEM_CONJUN_O = "o"
        APLI_GENE_ITEM_PREPOSI_A = "a"
        APLI_GENE_ITEM_PREPOSI_DE = "de"
        APLI_GENE_ITEM_PREPOSI_DESDE = "desde"
        APLI_GENE_ITEM_PREPOSI_ENTRE = "entre"
        APLI_GENE_ITEM_PREPOSI_HASTA = "hasta"

        APLI_GENE_ITEM_SALIR = "Salir"
        APLI_GENE_ITEM_VOLVER = "Volver"

        APLI_GENE_ITEM_CONFIRMAR = "Confirmar"
        APLI_GENE_ITEM_ANADIR = "Añadir"
        APLI_GENE_ITEM_BORRAR = "Borrar"

        APLI_GENE_ITEM_CARGANDO = "Cargando"

        APLI_GENE_ITEM_IMPORTACION = "Importación"
        APLI_GENE_ITEM_IMPORTAR = "Importar"
        APLI_GENE_ITEM_IMPRESION = "Impresión"
        APLI_GENE_ITEM_IMPRIMIR = "Imprimir"
        APLI_GENE_ITEM_SELECCIONAR = "Seleccionar"
        APLI_GENE_ITEM_INFO = "Información"
        APLI_GENE_ITEM_PAN = "Mover visualización"
        APLI_GENE_ITEM_ZOOMMAX = "Zoom ampliar"
        APLI_GENE_ITEM_ZOOMMIN = "Zoom reducir"

        APLI_GENE_ITEM_ARCHIVO = "Archivo"
        APLI_GENE_ITEM_CARPETA = "Carpeta"
        APLI_GENE_ITEM_PROPIEDADES = "Propiedades"
        APLI_GENE_ITEM_DESCRIPCION = "Descripción"

        APLI_GENE_ITEM_R = "Rojo"
        APLI_GENE_ITEM_G = "Verde"
        APLI_GENE_ITEM_B = "Azul"

        APLI_GENE_ITEM_TABLA = "tabla"

        APLI_GENE_ITEM_DATOS = "datos"
        APLI_GENE_ITEM_DATOS_FALTAN = "datos que faltan"
        APLI_GENE_ITEM_DATOS_VALIDOS = "datos válidos"

        APLI_GENE_ITEM_REGISTRO = "registro"
        APLI_GENE_ITEM_CODIGO = "código"
        APLI_GENE_ITEM_NOMBRE = "nombre"
        APLI_GENE_ITEM_VALOR = "valor"
        APLI_GENE_ITEM_SUPERFICIE = "superficie"
        APLI_GENE_ITEM_PASO = "paso"
        APLI_GENE_ITEM_ORDEN = "orden"

        APLI_GENE_ITEM_ENTRADA = "Entrada"
        APLI_GENE_ITEM_SALIDA = "Salida"
        APLI_GENE_ITEM_RESUMEN = "Resumen"

        APLI_GENE_ITEM_ERROR = "error"
        APLI_GENE_ITEM_OBSERVA = "Observaciones"
        APLI_GENE_ITEM_PRIORIDAD = "prioridad"
        APLI_GENE_ITEM_PROYECTO = "proyecto"
        APLI_GENE_ITEM_RECOMENDADO = "recomendado"

        APLI_GENE_ITEM_ALIAS = "alias"
        APLI_GENE_ITEM_APLICACION = "aplicación"
        APLI_GENE_ITEM_FECHA = "fecha"
        APLI_GENE_ITEM_FUENTE = "fuente"
        APLI_GENE_ITEM_ITEMSEL = "item seleccionado"
        APLI_GENE_ITEM_LEYENDA = "Leyenda"
        APLI_GENE_ITEM_LIMPIAR_TABLA = "Limpiar tabla"
        APLI_GENE_ITEM_METODO = "método"
        APLI_GENE_ITEM_OPTIMO = "optimo"
        APLI_GENE_ITEM_PUNTOGEO = "Punto georreferenciado"
        APLI_GENE_ITEM_RECALCUL = "Recalcular"
        APLI_GENE_ITEM_REDIBUJAR = "Redibujar"
        APLI_GENE_ITEM_TIPO = "tipo"
        APLI_GENE_ITEM_TITULO = "título"
        APLI_GENE_ITEM_VARIABLE = "variable"
        APLI_GENE_ITEM_VERSION = "versión"
#End Region

#Region "ROTULOS DE BOTON"
        'ROTULOS DE BOTON
        APLI_GENE_ROTU_ACERCA = "Acerca de"
        APLI_GENE_ROTU_ENTORNO = "Condiciones de entorno"
        APLI_GENE_ROTU_FORMUACTI = "Formulario Activo"

        APLI_GENE_ROTU_MANUAL = "Manual de usuario"
        APLI_GENE_ROTU_SiNo = "Si/No"
        APLI_GENE_ROTU_LISTAAPLI = "Lista de aplicaciones"
        APLI_GENE_ROTU_NOTASVERSION = "Notas de la versión actual"
        APLI_GENE_ROTU_NUEVO_DESDE = "Nuevo Proyecto desde"
#End Region
    End Sub

    ''' <summary>
    ''' Shows an "unsupported language" error box for the given code. The parameter hides the module
    ''' field of the same name, so the message text follows the code passed in, not the library's
    ''' current language.
    ''' </summary>
    Public Function idiomaError(ByVal sIdioma As String) As Boolean
        Dim sAvi As String = Nothing
        ' Only "en-US" gets the English wording. "es-ES" and any other code get the Spanish text,
        ' and each version ends with the code in parentheses, for example "Idioma no soportado
        ' (fr-FR)".
        Select Case sIdioma
            Case "es-ES" : sAvi = "Idioma no soportado" & " " & "(" & sIdioma & ")"
            Case "en-US" : sAvi = "Language nonsupported" & " " & "(" & sIdioma & ")"
            Case Else : sAvi = "Idioma no soportado" & " " & "(" & sIdioma & ")"
        End Select
        ' The error box is modal, so this call blocks until the user closes it.
        MessageBox.Show(sAvi, "Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
    End Function
#End Region

    'nID = El indice para el array
    'nOrden = El orden en el array
    'bActi = Si está activado o no
    'nArri = Coordenada relativa al punto de la pantalla Arriba
    'nIzda = Coordenada relativa al punto de la pantalla Izquierda
    'sTexto = Texto asociado a la visibilidad
    Public Structure vControlPlus
        ''' <summary>
        ''' Describes one check box shown on screen: its index, its display order, whether it is
        ''' active, its position and size, its text, and the control itself. The parameter notes
        ''' above describe the fields. Structure fields are public, so callers can read and write
        ''' them directly.
        ''' </summary>
        Public nID As Integer
        Public nOrden As Integer
        Public bActi As Boolean
        Public nArri As Integer
        Public nIzda As Integer
        Public nAlto As Integer
        Public nAncho As Integer
        Public sTexto As String
        ''' <summary>
        ''' Reference to the real control. Copies of this structure share the same CheckBox, so
        ''' changing Checked or Visible through any copy affects the one control on screen.
        ''' </summary>
        Public oCheque As System.Windows.Forms.CheckBox


        ''' <summary>
        ''' Forwards to the control's Checked state and stores nothing in the structure itself. It
        ''' throws NullReferenceException if oCheque was never set, for example on a
        ''' default-initialised value.
        ''' </summary>
        Public Property ToyChequeao As Boolean
            Get
                Return oCheque.Checked
            End Get
            Set(ByVal bQue As Boolean)
                oCheque.Checked = bQue
            End Set
        End Property
        ''' <summary>
        ''' Forwards to the control's Visible flag in the same way, with the same requirement that
        ''' oCheque is set.
        ''' </summary>
        Public Property ToyVisible As Boolean
            Get
                Return oCheque.Visible
            End Get
            Set(ByVal bQue As Boolean)
                oCheque.Visible = bQue
            End Set
        End Property
        ''' <summary>
        ''' Copies the rectangle's Left, Top, Height and Width into the position and size fields.
        ''' bActi is not set here and keeps its default False.
        ''' </summary>
        Public Sub New(ByVal nID As Integer, ByRef oRecuadro As Rectangle, ByRef elTexto As String, ByRef oControl As CheckBox)
            Me.nID = nID
            ' The display order starts equal to the ID, so before any reordering the items sort in
            ' ID order. For example, ID 3 starts with nOrden 3.
            Me.nOrden = nID
            Me.nIzda = oRecuadro.Left
            Me.nArri = oRecuadro.Top
            Me.nAlto = oRecuadro.Height
            Me.nAncho = oRecuadro.Width
            Me.sTexto = elTexto
            Me.oCheque = oControl
        End Sub
        Public Sub New(ByVal oControl As vControlPlus)
        End Sub
    End Structure

#Region "Tipo genéricos"
    ''' <summary>
    ''' Record for one picture: its identifier, order, file name, title, date, notes and a
    ''' clsArchivo object.
    ''' </summary>
    Public Structure vFoto
        Public Id As Integer
        Public nOrden As Integer
        Public sArchi As String
        Public sTitulo As String
        Public laFecha As Date
        Public sObserva As String
        Public oArchiOri As clsArchivo
        ''' <summary>
        ''' Sets the identifier and stamps the date with the current local time. nOrden stays 0 and
        ''' the strings stay Nothing until a caller fills them.
        ''' </summary>
        Public Sub New(ByVal IDE As Integer)
            Me.Id = IDE
            Me.laFecha = Now
            ' Creates its own clsArchivo so oArchiOri is not Nothing after this constructor.
            ' Copies of the structure still share that one object.
            Me.oArchiOri = New clsArchivo
        End Sub
    End Structure

    ''' <summary>
    ''' Pairs an integer identifier with display text. The Dim fields in a structure are public, so
    ''' both can be read and set directly.
    ''' </summary>
    Public Structure vTipoDuplo
        Dim nIDE As Integer
        Dim sCadena As String
        Sub New(ByVal _nIDE As Integer)
            nIDE = _nIDE
            ' The one-argument form sets the text to an empty string rather than leaving it
            ' Nothing, so ToString never returns Nothing for values built this way.
            sCadena = ""
        End Sub
        Sub New(ByVal _nIDE As Integer, ByVal _sCadena As String)
            nIDE = _nIDE
            sCadena = _sCadena
        End Sub
        ''' <summary>
        ''' List and combo box controls display an item by calling ToString, so returning the text
        ''' shows the label while the identifier travels with the item. For example, New
        ''' vTipoDuplo(7, "Norte") shows as "Norte".
        ''' </summary>
        Public Overrides Function ToString() As String
            Return sCadena
        End Function
    End Structure

    ''' <summary>
    ''' Like vTipoDuplo, but the payload is any object instead of an integer, so a list can hold
    ''' arbitrary data behind a readable label.
    ''' </summary>
    Public Structure vTipoDuploObjeto
        Dim oDato As Object
        Dim sCadena As String
        Sub New(ByVal _ooo As Object, ByVal _sCadena As String)
            oDato = _ooo
            sCadena = _sCadena
        End Sub
        ''' <summary>
        ''' Returns only the label. The object in oDato is never shown by list controls.
        ''' </summary>
        Public Overrides Function ToString() As String
            Return sCadena
        End Function
    End Structure

#End Region

    ''' <summary>
    ''' Kinds of project document, with fixed values 0 to 3. IProyectoDocu.Tipo returns one of them,
    ''' so the numbers may be stored and should not be renumbered.
    ''' </summary>
    Public Enum eTiposForm
        Proyecto = 0
        Vista = 1
        Composicion = 2
        Grafico = 3
    End Enum

#Region "Estructuras de datos para el dibujo"
    ''' <summary>
    ''' Point with single-precision x, y and z. Both conversions are declared Narrowing, so under
    ''' Option Strict On they need an explicit CType.
    ''' </summary>
    Public Structure punto3D
        Dim x As Single
        Dim y As Single
        Dim z As Single
        Sub New(ByVal _xx As Single, ByVal _yy As Single, ByVal _zz As Single)
            x = _xx
            y = _yy
            z = _zz
        End Sub
        ''' <summary>
        ''' Converts a flat point by setting z to 0. For example, PointF(2.5, 4) becomes (2.5, 4,
        ''' 0).
        ''' </summary>
        Public Shared Narrowing Operator CType(ByVal miPunto As System.Drawing.PointF) As punto3D
            Return New punto3D(miPunto.X, miPunto.Y, 0)
        End Operator

        ''' <summary>
        ''' Drops z when converting to a flat point. For example, (1, 2, 7) becomes PointF(1, 2),
        ''' and converting back gives (1, 2, 0), so the height is lost on the round trip.
        ''' </summary>
        Public Shared Narrowing Operator CType(ByVal miPunto As punto3D) As System.Drawing.PointF
            Return New System.Drawing.PointF(miPunto.x, miPunto.y)
        End Operator
    End Structure

    ''' <summary>
    ''' A punto3D tagged with an identifier of any type. The x, y and z properties reach into the
    ''' nested point so callers need not go through elPunto3D.
    ''' </summary>
    Public Structure punto3DconID
        Public ID As Object
        Public elPunto3D As punto3D
        ''' <summary>
        ''' These setters change the nested field of this instance in place, which works because
        ''' elPunto3D is a field and not a property returning a copy.
        ''' </summary>
        Public Property x As Single
            Get
                Return elPunto3D.x
            End Get
            Set(ByVal value As Single)
                elPunto3D.x = value
            End Set
        End Property
        Public Property y As Single
            Get
                Return elPunto3D.y
            End Get
            Set(ByVal value As Single)
                elPunto3D.y = value
            End Set
        End Property
        Public Property z As Single
            Get
                Return elPunto3D.z
            End Get
            Set(ByVal value As Single)
                elPunto3D.z = value
            End Set
        End Property

        Public Sub New(ByVal _id As Object, ByVal _xx As Single, ByVal _yy As Single, ByVal _zz As Single)
            ID = _id
            elPunto3D.x = _xx
            elPunto3D.y = _yy
            elPunto3D.z = _zz
        End Sub

        ''' <summary>
        ''' Passes only x and y of both points to distPuntoPunto, so differences in z do not affect
        ''' the result. For example, (0,0,0) and (0,0,5) compare as the same position.
        ''' </summary>
        Public Function distConPunto(ByVal otroPunto As punto3DconID) As Double
            distConPunto = distPuntoPunto(x, y, otroPunto.x, otroPunto.y)
        End Function
    End Structure

    ''' <summary>
    ''' Four corner points in the order given. area and perimetro treat them as the polygon punto1
    ''' to punto2 to punto3 to punto4, so passing the corners out of order changes both results.
    ''' </summary>
    Public Structure rectangulo3D
        Dim punto1 As funDeclara.punto3D
        Dim punto2 As funDeclara.punto3D
        Dim punto3 As funDeclara.punto3D
        Dim punto4 As funDeclara.punto3D

        Sub New(ByVal punto1 As punto3D, ByVal punto2 As punto3D, ByVal punto3 As punto3D, ByVal punto4 As punto3D)
            Me.punto1 = punto1
            Me.punto2 = punto2
            Me.punto3 = punto3
            Me.punto4 = punto4
        End Sub
        Public Function area() As Single
            ' Works in the plane: listaPuntos drops z before calculaArea sees the corners.
            Return calculaArea(listaPuntos)
        End Function
        ''' <summary>
        ''' Builds a new ArrayList of four PointF on each call, keeping the corner order. Each call
        ''' to area or perimetro builds its own list, so nothing is cached between calls.
        ''' </summary>
        Private Function listaPuntos() As ArrayList
            listaPuntos = New ArrayList
            listaPuntos.Add(New PointF(punto1.x, punto1.y))
            listaPuntos.Add(New PointF(punto2.x, punto2.y))
            listaPuntos.Add(New PointF(punto3.x, punto3.y))
            listaPuntos.Add(New PointF(punto4.x, punto4.y))
        End Function
        Public Function perimetro() As Single
            ' Adds the closing edge from punto4 back to punto1 on top of what calculaPerimetro
            ' returns for the ordered corner list.
            Return calculaPerimetro(listaPuntos) + distPuntoPunto(punto4.x, punto4.y, punto1.x, punto1.y)
        End Function
    End Structure

    ''' <summary>
    ''' Three-point counterpart of rectangulo3D, following the same rules: corner order matters and
    ''' z is ignored.
    ''' </summary>
    Public Structure triangulo3D
        Dim punto1 As funDeclara.punto3D
        Dim punto2 As funDeclara.punto3D
        Dim punto3 As funDeclara.punto3D

        Sub New(ByVal punto1 As punto3D, ByVal punto2 As punto3D, ByVal punto3 As punto3D)
            Me.punto1 = punto1
            Me.punto2 = punto2
            Me.punto3 = punto3
        End Sub
        Public Function area() As Single
            Return calculaArea(listaPuntos)
        End Function

        ''' <summary>
        ''' A new ArrayList of three PointF per call, in corner order.
        ''' </summary>
        Private Function listaPuntos() As ArrayList
            listaPuntos = New ArrayList
            listaPuntos.Add(New PointF(punto1.x, punto1.y))
            listaPuntos.Add(New PointF(punto2.x, punto2.y))
            listaPuntos.Add(New PointF(punto3.x, punto3.y))
        End Function
        Public Function perimetro() As Single
            ' Adds the closing edge from punto3 to punto1 to the value calculaPerimetro returns
            ' for the three-point list.
            Return calculaPerimetro(listaPuntos) + distPuntoPunto(punto3.x, punto3.y, punto1.x, punto1.y)
        End Function
    End Structure
#End Region

#Region "CLASES DE COMPARACIÓN"
    ''' <summary>
    ''' IComparer for ArrayList.Sort and similar calls that orders IConNombre objects by IDE,
    ''' smallest first. It is Friend, so it is only usable inside this assembly.
    ''' </summary>
    Friend Class comparaIDE
        Implements IComparer
        Public Function Compare(ByVal x As Object, ByVal y As Object) As Integer Implements IComparer.Compare
            Dim ccInt As Integer = 0
            ' Both arguments must implement IConNombre. The plain And evaluates both TypeOf tests,
            ' which is harmless here because neither has side effects.
            If TypeOf x Is IConNombre And TypeOf y Is IConNombre Then
                Dim nIda As Integer = CType(x, IConNombre).IDE
                Dim nIdb As Integer = CType(y, IConNombre).IDE
                ' Returns 1 when x has the larger IDE and -1 when it has the smaller one. For
                ' example, IDE 5 against IDE 3 gives 1, so 3 sorts before 5. Equal IDEs give 0.
                If nIda > nIdb Then
                    Return 1
                ElseIf nIda < nIdb Then
                    Return -1
                Else
                    Return ccInt
                End If
            Else
                ' Any object that is not an IConNombre compares as equal to everything, so a mixed
                ' list sorts only its IConNombre items against each other.
                Return ccInt
            End If
        End Function
    End Class
#End Region

#Region "INTERFACES"

#Region "interfaces de los elementos individuales"
    ''' <summary>
    ''' Base contract for an item with a numeric identifier and a name. comparaIDE sorts by the IDE
    ''' exposed here.
    ''' </summary>
    Public Interface IConNombre
        Property IDE() As Integer
        Property Nombre() As String
    End Interface
    ''' <summary>
    ''' Adds change tracking on top of IConNombre: a HayCambios flag, a check of whether the item
    ''' may be closed, and a save call that reports success as a Boolean.
    ''' </summary>
    Public Interface IConNombre_Guarda
        Inherits IConNombre
        Property HayCambios() As Boolean

        Function sePuedeCerrar() As Boolean
        Function guardar() As Boolean
    End Interface

    ''' <summary>
    ''' XML persistence for named items. Writing goes to an XmlTextWriter passed by reference.
    ''' Reading receives a version number, a header string and the loaded XmlDocument, so an
    ''' implementation can handle more than one version.
    ''' </summary>
    Public Interface IConNombreSerializable
        Inherits IConNombre
        Function SerializaXML(ByRef writer As System.Xml.XmlTextWriter) As Boolean
        Function DeSerializaXML(ByVal nVersion As Integer, ByVal cabecera As String, ByVal doc As System.Xml.XmlDocument) As Boolean
    End Interface

    ''' <summary>
    ''' An item backed by a clsArchivo, with a description, a date and a Filtro text. It inherits
    ''' the save and change-tracking members of IConNombre_Guarda.
    ''' </summary>
    Public Interface IConArchivo
        Inherits IConNombre_Guarda
        Property Archivo As clsArchivo
        Property Descripcion As String
        Property Fecha As DateTime
        Property Filtro() As String
    End Interface

    ''' <summary>
    ''' Adds the same two XML methods as IConNombreSerializable. It inherits from IConArchivo rather
    ''' than from that interface, so an object of this type is not an IConNombreSerializable unless
    ''' it also implements it.
    ''' </summary>
    Public Interface IConArchivoSerializable
        Inherits IConArchivo
        Function SerializaXML(ByRef writer As System.Xml.XmlTextWriter) As Boolean
        Function DeSerializaXML(ByVal nVersion As Integer, ByVal cabecera As String, ByVal doc As System.Xml.XmlDocument) As Boolean
    End Interface

    ''' <summary>
    ''' Contract for objects that hold a language code and re-apply their texts when
    ''' Establecer_Idioma is called.
    ''' </summary>
    Public Interface IConIdioma
        Property Idioma As String
        Sub Establecer_Idioma()
    End Interface
#End Region

#Region "Interfaces de elementos colectivos"
    ''' <summary>
    ''' A module-level interface that shares its name with System.Collections.IEnumerable but is a
    ''' separate type. It exposes a Count and an ArrayList rather than GetEnumerator, so For Each
    ''' cannot be used on a value typed as this interface; callers loop over Enumera instead.
    ''' </summary>
    Public Interface IEnumerable
        ReadOnly Property Count As Integer
        ReadOnly Property Enumera As ArrayList
    End Interface
#End Region

#Region "Interfaces de los elementos dibujables"
    ''' <summary>
    ''' A project document that can draw itself. It inherits position, visibility and change
    ''' tracking from IProyectoDocu and adds a target PictureBox, drawing into a given Graphics, and
    ''' rendering to an Image.
    ''' </summary>
    Public Interface IDibujable
        Inherits IProyectoDocu
        Property Lienzo As System.Windows.Forms.PictureBox
        Function dibuja(ByVal G As System.Drawing.Graphics, ByVal nAncho As Single, ByVal nAlto As Single) As System.Drawing.RectangleF
        ''' <summary>
        ''' Draws into the given area with a selection color passed as an Integer. The optional
        ''' nModo defaults to 0, so callers that omit it get mode 0.
        ''' </summary>
        Function dibujarClase(ByVal G As System.Drawing.Graphics, ByVal miAreaL As System.Drawing.RectangleF, ByVal bRedibuja As Boolean, ByVal miColorSeleccion As Integer, Optional nModo As Integer = 0) As Boolean
        Function generaImagen(ByVal bReDibuja As Boolean, ByVal nPintaEscala As Byte) As System.Drawing.Image

        ''' <summary>
        ''' Events through which a drawable tells its host to update, draw or refresh the canvas.
        ''' The two Boolean flags say separately whether the view and the graphic elements must be
        ''' redrawn.
        ''' </summary>
        Event actualizaLienzo(ByVal miRect As clsGeoRectangulo)
        Event dibujaLienzo(ByVal bRedibujaVista As Boolean, ByVal bRedibujaEleGr As Boolean)
        Event refrescaLienzo(ByVal bRedibujaVista As Boolean, ByVal bRedibujaEleGr As Boolean)
    End Interface
#End Region

#Region "interfaces de los formularios hijos"
    ''' <summary>
    ''' A form with a context menu. The host passes the chosen entry's index to mnuPop.
    ''' </summary>
    Public Interface IFormuPop
        Sub mnuPop(ByVal nIndex As Integer)
    End Interface
    ''' <summary>
    ''' Contract for child forms that edit a clsProyecto. meteDatos loads a project into the form
    ''' and sacaDatos returns one built from its controls, while comprobar and validar return False
    ''' to stop an operation. cambiaIdioma lets the host refresh a form's captions after a language
    ''' switch.
    ''' </summary>
    Public Interface IFormuChild
        Property Index As Integer
        Property Orden As Integer
        Property Nombre As String
        Property Texto As String
        Property HayCambios As Boolean
        Property MeMeto As Boolean
        Property LocaPorDefecto() As Point
        ReadOnly Property Proyecto As clsProyecto

        ''' <summary>
        ''' Raised with the form itself as argument, so one handler can tell which child changed.
        ''' </summary>
        Event HeCambiado(ByVal miFormu As IFormuChild)
        Sub cambiaIdioma()
        Sub cerrarMe()
        Sub habilitaMe(ByVal bSi As Boolean)
        Sub iniFormu()

        Function comprobar() As Boolean
        Function meteDatos(ByVal miProyecto As clsProyecto) As Boolean
        Function sacaDatos() As clsProyecto
        Function validar() As Boolean

    End Interface

    ''' <summary>
    ''' Common shape of every project document: a name, a kind from eTiposForm, deletion and change
    ''' flags, index and order, and a screen rectangle given as Left, Top, Width and Height.
    ''' </summary>
    Public Interface IProyectoDocu
        Property Nombre As String
        ReadOnly Property Tipo As eTiposForm
        Property Borra As Boolean

        Property HayCambios As Boolean

        Property Index As Integer
        Property Orden As Integer

        Property Visible As Boolean
        Property Left As Integer
        Property Top As Integer
        Property Width As Integer
        Property Height As Integer

    End Interface
#End Region

#End Region

#Region "TIPOS PARA SELECCIONAR CAMPOS PARA LA BD"
    ''' <summary>
    ''' A database column name together with the alias it is given when selected.
    ''' </summary>
    Public Structure vCampos
        Public sCampo As String
        Public sAlias As String
    End Structure
#End Region

#Region "TIPOS PARA CALCULOS"
    ''' <summary>
    ''' A range with a start and an optional end and an optional value, plus a usable flag. nHasta
    ''' and nDatoS are nullable, so HasValue tells an unset value apart from 0.
    ''' </summary>
    Public Structure vDatos
        Dim nDesde As Single
        ''' <summary>
        ''' Nullable, so an open-ended range can leave nHasta without a value instead of using a
        ''' sentinel number.
        ''' </summary>
        Dim nHasta As Single?
        Dim nDatoS As Single?
        Dim bUtil As Boolean
    End Structure
    ''' <summary>
    ''' Same range shape as vDatos but with two required values. Nothing here is nullable, so unset
    ''' fields simply read 0.
    ''' </summary>
    Public Structure vDatos2
        Dim nDesde As Single
        Dim nHasta As Single
        Dim nDato1 As Single
        Dim nDato2 As Single
        Dim bUtil As Boolean
    End Structure
#End Region

#Region "TIPOS PARA LA DEFINICIÓN DE INTERVALOS DE FECHAS"
    ''' <summary>
    ''' A value that holds between two dates. The structure does not check that FechaIni comes
    ''' before FechaFin, so callers must keep that order themselves.
    ''' </summary>
    Public Structure vFecIniFecFinValor
        Public FechaIni As Date
        Public FechaFin As Date
        Public Valor As Object
        ''' <summary>
        ''' DateTime and Date are the same type in Visual Basic, so the parameters are stored
        ''' unchanged. Me.Valor is needed because the parameter has the same name as the field.
        ''' </summary>
        Public Sub New(ByVal fechaInicial As DateTime, ByVal fechaFinal As DateTime, ByVal valor As Object)
            FechaIni = fechaInicial
            FechaFin = fechaFinal
            Me.Valor = valor
        End Sub
    End Structure
#End Region

End Module
