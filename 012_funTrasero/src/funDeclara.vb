''' <summary>
''' Keeps the library's user-facing texts as public String fields, alongside four enums, their
''' private label arrays and the EnumToString overloads that read those arrays. The texts start in
''' Spanish. Assigning a different culture to IdiomaDeLaLibreria runs cambiaIdioma, which overwrites
''' the text fields and array slots through meLoPongaEnIngles or meLoPongaEnEspañol and then passes
''' the culture on to two other libraries. Because EnumToString reads those same arrays, its labels
''' follow the active language on the next call. CabeceraSerieTempo derives its end date, while
''' ListadoSeriesTempo stores one and holds a list of series, both behind ITratamientoTempo.
''' </summary>
Public Module funDeclara

    ''' <summary>
    ''' The extension is stored without the dot. APLI_TRASERO_FILTROPROYECTO spells the same
    ''' extension as *.ptr in both languages, so a change must be made in all three places.
    ''' </summary>
    Public EXTENSION_PROYECTO As String = "ptr"

    ''' <summary>
    ''' All texts are Public, mutable fields rather than constants, so that the language routines
    ''' can overwrite them at runtime. Code outside this module can also overwrite them, and a later
    ''' language switch would then replace that change.
    ''' </summary>
    Public APLI_TRASERO_ITEM_CURVA As String = "Curva"
    ''' <summary>
    ''' Each ITEM_ field is written again by both language routines, so the value declared here is
    ''' only the startup text, in force until the first real language change. A field added to this
    ''' block keeps whichever language last wrote it if only one routine assigns it. The two routine
    ''' blocks are long and parallel, so such a gap is easy to overlook when adding a text.
    ''' </summary>
    Public APLI_TRASERO_ITEM_SERIE As String = "serie"
    ''' <summary>
    ''' In English the singular and plural fields both become "series". Choosing between
    ''' APLI_TRASERO_ITEM_SERIE and APLI_TRASERO_ITEM_SERIES by count therefore changes the visible
    ''' word only while Spanish is active.
    ''' </summary>
    Public APLI_TRASERO_ITEM_SERIES As String = "series"
    ''' <summary>
    ''' Texts such as this one carry accented letters, and the identifiers APLI_TRASERO_ROTU_TAMAÑO
    ''' and meLoPongaEnEspañol contain ñ. The source file has to be saved in an encoding that keeps
    ''' these characters, or both the displayed texts and those identifiers are damaged.
    ''' </summary>
    Public APLI_TRASERO_ITEM_GRAFICO As String = "gráfico"
    Public APLI_TRASERO_ITEM_GRAFICOS As String = "gráficos"
    Public APLI_TRASERO_ITEM_PERIODO As String = "periodo"
    Public APLI_TRASERO_ITEM_TRATAMIENTO As String = "tratamiento"
    Public APLI_TRASERO_ITEM_SIMULACION As String = "simulación"
    Public APLI_TRASERO_ITEM_GENERACION As String = "generación"
    Public APLI_TRASERO_ITEM_PARAMETROS As String = "Parámetros"
    ''' <summary>
    ''' The statistics labels from Media to Curtosis are assigned in this same order in
    ''' meLoPongaEnIngles and meLoPongaEnEspañol, so the three blocks can be compared line by line
    ''' to check that none was skipped. Media and Media anual are separate fields, and renaming one
    ''' does not touch the other.
    ''' </summary>
    Public APLI_TRASERO_ITEM_MEDIA As String = "Media"
    Public APLI_TRASERO_ITEM_MEDIA_ANU As String = "Media anual"
    Public APLI_TRASERO_ITEM_MINIMO As String = "Mínimo"
    Public APLI_TRASERO_ITEM_MAXIMO As String = "Máximo"
    Public APLI_TRASERO_ITEM_RANGO As String = "Rango"
    Public APLI_TRASERO_ITEM_VARIANZA As String = "Varianza"
    Public APLI_TRASERO_ITEM_FRECUENCIA As String = "Frecuencia"
    Public APLI_TRASERO_ITEM_DESV_TIPICA As String = "Desviación típica"
    Public APLI_TRASERO_ITEM_DESV_ACUMULA As String = "Desviación acumulada"
    Public APLI_TRASERO_ITEM_COEF_VARI As String = "Coeficiente de variación"
    Public APLI_TRASERO_ITEM_COEF_ASIM As String = "Coeficiente de asimetría"
    Public APLI_TRASERO_ITEM_CURTOSIS As String = "Curtosis"
    Public APLI_TRASERO_ITEM_ARMONICOS As String = "Armónicos"
    Public APLI_TRASERO_ITEM_PRECIPITACION As String = "Precipitación"
    Public APLI_TRASERO_ITEM_TEMPERATURA As String = "Temperatura"
    Public APLI_TRASERO_ITEM_INFILTRACION As String = "Infiltración"
    Public APLI_TRASERO_ITEM_FECHA As String = "Fecha"
    Public APLI_TRASERO_ITEM_HORA As String = "Hora"
    Public APLI_TRASERO_ITEM_DATO As String = "Dato"
    Public APLI_TRASERO_ITEM_DEPURADA As String = "depurada"
    ''' <summary>
    ''' ITEM_TIEMPO and ITEM_HORA become "time" and "Time" in English, differing only in case,
    ''' whereas in Spanish they are two different words. Any comparison of their texts that ignores
    ''' case sees them as equal once English is active.
    ''' </summary>
    Public APLI_TRASERO_ITEM_TIEMPO As String = "tiempo"
    Public APLI_TRASERO_ITEM_EJE As String = "Eje"
    Public APLI_TRASERO_ITEM_EJEX As String = "Eje X"
    Public APLI_TRASERO_ITEM_EJEY As String = "Eje Y"
    ''' <summary>
    ''' The ordinal sign in "2º" is a single character of its own, and the English routine writes
    ''' "2nd" instead. EJEY2 is a separate field from EJEY, so a change to the second axis label
    ''' does not follow from a change to the first.
    ''' </summary>
    Public APLI_TRASERO_ITEM_EJEY2 As String = "2º eje Y"
    Public APLI_TRASERO_ITEM_VACIO As String = "vacio"
    Public APLI_TRASERO_ITEM_UMBRAL As String = "Umbral de escorrentía"

    ''' <summary>
    ''' The unit words come in singular and plural pairs whose wording lines up with the four
    ''' non-nulo values of Tratamiento_Temporal: día with diario, mes with mensual, año with anual
    ''' and año hidrológico with año_hidro. Nothing in this module picks the singular or the plural.
    ''' Whoever reads these fields makes that choice.
    ''' </summary>
    Public APLI_TRASERO_UNIS_DIA As String = "día"
    Public APLI_TRASERO_UNIS_DIAS As String = "días"
    Public APLI_TRASERO_UNIS_MES As String = "mes"
    Public APLI_TRASERO_UNIS_MESES As String = "meses"
    Public APLI_TRASERO_UNIS_AGNO As String = "año"
    Public APLI_TRASERO_UNIS_AGNUS As String = "años"
    Public APLI_TRASERO_UNIS_AGNOHIDRO As String = "año hidrológico"
    Public APLI_TRASERO_UNIS_AGNUSHIDRO As String = "años hidrológicos"

    ''' <summary>
    ''' Dialog filters are "description|pattern". Only the description before the pipe is
    ''' translated, and the pattern after it is identical in both language routines.
    ''' </summary>
    Public APLI_TRASERO_FILTROARCHI As String = "Archivos tipo Trasero (*.txt)|*.txt"
    ''' <summary>
    ''' Each filter field holds exactly one description|pattern pair. A file dialog's Filter
    ''' alternates description and pattern at every pipe, so joining two of these fields for one
    ''' dialog needs another pipe between them, for example APLI_TRASERO_FILTROARCHI &amp; "|" &amp;
    ''' APLI_TRASERO_FILTROARCHI_XML.
    ''' </summary>
    Public APLI_TRASERO_FILTROARCHI_XML As String = "Archivos tipo Trasero en xml (*.s_xml)|*.s_xml"
    Public APLI_TRASERO_FILTROPROYECTO As String = "Proyectos Trasero (*.ptr)|*.ptr"
    Public APLI_TRASERO_PROYECTO As String = "Proyecto Trasero"
    Public APLI_TRASERO_NUEVOPROYECTO As String = "Nuevo proyecto Trasero"
    ''' <summary>
    ''' NUEVASERIE, NUEVASERIETEMP and NUEVASERIEXY are independent texts. The last two end in the
    ''' same words as SERIETEMP and SERIEXY below, but none of them is built from another, so a
    ''' wording change has to be repeated in each field and in both language routines.
    ''' </summary>
    Public APLI_TRASERO_NUEVASERIE As String = "Nueva serie"
    Public APLI_TRASERO_NUEVASERIETEMP As String = "Nueva serie temporal"
    Public APLI_TRASERO_NUEVASERIEXY As String = "Nueva serie XY"
    Public APLI_TRASERO_NUEVOGRAFICO As String = "Nuevo gráfico"
    ''' <summary>
    ''' SERIETEMP and SERIEXY share their wording with the Temporal and XY values of Tipo_Serie.
    ''' They are still separate from the aTipo_Serie labels, which are lowercase, Private and read
    ''' only through EnumToString, so changing one kind of text leaves the other as it was.
    ''' </summary>
    Public APLI_TRASERO_SERIETEMP As String = "Serie temporal"
    Public APLI_TRASERO_SERIEXY As String = "Serie XY"
    Public APLI_TRASERO_SERIE_BDA As String = "Serie desde BD"
    Public APLI_TRASERO_SERIE_ARCHIVO As String = "Serie desde archivo"
    Public APLI_TRASERO_SERIE_EDITAR As String = "Editar serie"
    Public APLI_TRASERO_SERIE_GUARDAR As String = "Guardar serie"
    Public APLI_TRASERO_SERIE_PROPIS As String = "Propiedades de la serie"
    Public APLI_TRASERO_SERIE_QUITAR As String = "Quitar serie"
    Public APLI_TRASERO_VER_GRAFICO As String = "Ver gráfico"
    Public APLI_TRASERO_DIFERENCIA As String = "Diferencia"
    Public APLI_TRASERO_LATITUD As String = "Latitud"

    Public APLI_TRASERO_UNIDADES As String = "Unidades"
    ''' <summary>
    ''' The codes 1 and 2 in this prompt are not tied to any enum in this module. The header has a
    ''' plain Integer field, miTipoValor, with no setter, so nothing here holds a stored value to
    ''' the 1 or 2 that this prompt lists.
    ''' </summary>
    Public APLI_TRASERO_TIPODATO As String = "Tipo de datos: 1= Valor Absoluto, 2= Valor Relativo"
    ''' <summary>
    ''' The numbers in this text match the values of Tratamiento_Temporal, 1 to 4. Renumbering the
    ''' enum would make this prompt list the wrong codes.
    ''' </summary>
    Public APLI_TRASERO_TIPOTRATA As String = "Tipo de tratamiento: 1= diario, 2= mensual, 3= anual, 4= año hidrológico"
    Public APLI_TRASERO_AGRUPA As String = "Agrupamiento de datos"
    Public APLI_TRASERO_FECHAINI As String = "Fecha de inicio"
    Public APLI_TRASERO_NUMDATOS As String = "Número total de datos"
    ''' <summary>
    ''' These names mirror the header fields numDatos and numDatosOK. Those fields are public
    ''' Integers with no check, so nothing in this module keeps numDatosOK at or below numDatos.
    ''' Only numDatos takes part in the derived FechaFinal.
    ''' </summary>
    Public APLI_TRASERO_NUMDATOSOK As String = "Número de datos no nulos"

    Public APLI_TRASERO_ROTU_DENOMINA As String = "Denominación"
    Public APLI_TRASERO_ROTU_FECHA_DESDE As String = "Fecha Desde"
    Public APLI_TRASERO_ROTU_FECHA_HASTA As String = "Fecha Hasta"
    Public APLI_TRASERO_ROTU_TIPODATO As String = "Tipo de datos"
    Public APLI_TRASERO_ROTU_NUM_DATOS As String = "Nº de datos"
    Public APLI_TRASERO_ROTU_NUM_DATOS_P As String = "Nº de datos posibles"
    Public APLI_TRASERO_ROTU_NUM_DATOS_E As String = "Nº de datos existentes"
    ''' <summary>
    ''' DATOS_SELEC, POSIBLES and EXISTENTES start in lowercase, unlike the capitalised labels
    ''' around them. The English routine keeps that casing with "selected data", "possible" and
    ''' "existing".
    ''' </summary>
    Public APLI_TRASERO_ROTU_DATOS_SELEC As String = "datos seleccionados"
    Public APLI_TRASERO_ROTU_POSIBLES As String = "posibles"
    Public APLI_TRASERO_ROTU_EXISTENTES As String = "existentes"

    Public APLI_TRASERO_ROTU_PERIODICIDAD As String = "Periodicidad"
    Public APLI_TRASERO_ROTU_TIPO As String = "Tipo"
    Public APLI_TRASERO_ROTU_TIPOSERIE As String = "Tipo de serie"
    Public APLI_TRASERO_ROTU_MANUAL As String = "Manual de usuario"
    Public APLI_TRASERO_ROTU_ACERCA As String = "Acerca de Trasero"
    Public APLI_TRASERO_ROTU_TIPOREPRE As String = "Tipo de representación"
    Public APLI_TRASERO_ROTU_ESCALA_LOG As String = "Escala logarítmica"
    Public APLI_TRASERO_ROTU_ESCALA_ARI As String = "Escala aritmética"
    ''' <summary>
    ''' The Spanish question keeps its opening ¿ both here and in meLoPongaEnEspañol, while the
    ''' English routine writes "Visible?" without it. The same holds for AVISO30, AVISO35 and
    ''' AVISO79, so code that trims or tests the first character of these texts finds a different
    ''' character in each language.
    ''' </summary>
    Public APLI_TRASERO_ROTU_VISIBLE As String = "¿Visible?"
    Public APLI_TRASERO_ROTU_COLOR_SIMB As String = "Color del símbolo"
    Public APLI_TRASERO_ROTU_TAMAÑO As String = "Tamaño"
    Public APLI_TRASERO_ROTU_FIJAR_EXT As String = "Fijar extremos"
    Public APLI_TRASERO_ROTU_DELEJE As String = "Rótulo del eje"
    Public APLI_TRASERO_ROTU_VENTANA As String = "Ventana de observación"

    ''' <summary>
    ''' The seven BDA_LISTA texts are separate numbered fields rather than an array, so code cannot
    ''' step through them by index. Adding an eighth entry means a new field here plus an assignment
    ''' in each language routine.
    ''' </summary>
    Public APLI_TRASERO_BDA_LISTA_1 As String = "Estaciones Meteorológicas (Precipitación)"
    Public APLI_TRASERO_BDA_LISTA_2 As String = "Estaciones Meteorológicas (Temperatura)"
    Public APLI_TRASERO_BDA_LISTA_3 As String = "Estaciones Meteorológicas Completas"
    Public APLI_TRASERO_BDA_LISTA_4 As String = "Puntos de Agua (Caudal)"
    Public APLI_TRASERO_BDA_LISTA_5 As String = "Puntos de Agua (Piezometría)"
    Public APLI_TRASERO_BDA_LISTA_6 As String = "Puntos de Agua (Explotaciones)"
    Public APLI_TRASERO_BDA_LISTA_7 As String = "Puntos de Agua (Calidad)"

    ''' <summary>
    ''' AVISO numbers are not contiguous. AVISO11 is followed by AVISO13, and AVISO36 by AVISO50, so
    ''' the number is a name and not a position. Suffixes such as _1, _2 and _1b mark pieces of one
    ''' message. Several pieces carry no leading or trailing space, so code that joins them has to
    ''' supply its own spacing.
    ''' </summary>
    Public APLI_TRASERO_AVISO1 As String = "Esta operación puede tardar unos minutos..."
    Public APLI_TRASERO_AVISO2 As String = "Fecha Hasta debe ser mayor que Fecha Desde"
    ''' <summary>
    ''' The 365-day figure is only part of the text, and no check in this module enforces it. The
    ''' English text repeats the same number, so a change to the rule elsewhere also means editing
    ''' this message in all three places.
    ''' </summary>
    Public APLI_TRASERO_AVISO3 As String = "El intervalo de tiempo debe abarcar al menos 365 días"
    Public APLI_TRASERO_AVISO4 As String = "Es conveniente hacer el estudio climático por años completos"
    Public APLI_TRASERO_AVISO5 As String = "La serie contiene valores nulos en el intervalo de fechas escogido"
    Public APLI_TRASERO_AVISO5_1 As String = "La serie de precipitación contiene valores nulos en el intervalo de fechas escogido"
    Public APLI_TRASERO_AVISO5_2 As String = "La serie de temperatura contiene valores nulos en el intervalo de fechas escogido"
    Public APLI_TRASERO_AVISO5_3 As String = "La serie independiente contiene valores nulos en el intervalo de fechas escogido"
    ''' <summary>
    ''' ETP keeps the same abbreviation in both languages, as do ETR, LLU, INF and ESC in AVISO202
    ''' and AVISO203. Only the words around them are translated.
    ''' </summary>
    Public APLI_TRASERO_AVISO5_4 As String = "La serie de ETP contiene valores nulos en el intervalo de fechas escogido"
    Public APLI_TRASERO_AVISO6 As String = "No es posible realizar el cálculo climático"
    ''' <summary>
    ''' AVISO6_1 repeats the opening words of AVISO6 without its object, and AVISO19 is likewise
    ''' only a subject. Both end where further text has to follow before they form a sentence.
    ''' </summary>
    Public APLI_TRASERO_AVISO6_1 As String = "No es posible realizar"
    Public APLI_TRASERO_AVISO7 As String = "Probar utilizando la temperatura media mensual en los cálculos"
    Public APLI_TRASERO_AVISO8 As String = "El límite inferior debe ser menor que el superior"
    Public APLI_TRASERO_AVISO9 As String = "Debén ser series distintas"
    Public APLI_TRASERO_AVISO10 As String = "No es posible realizar el completado"
    Public APLI_TRASERO_AVISO10_1 As String = "No es posible realizar el completado de todos los datos"
    Public APLI_TRASERO_AVISO11 As String = "Las series no son comparables"
    Public APLI_TRASERO_AVISO13 As String = "La serie independiente no abarca el intervalo de fechas escogido"
    Public APLI_TRASERO_AVISO13_1 As String = "La serie no abarca el intervalo de fechas escogido"
    Public APLI_TRASERO_AVISO14 As String = "La ventana de observación está fuera del rango permitido"
    Public APLI_TRASERO_AVISO15 As String = "La serie dependiente no abarca el intervalo de fechas escogido"
    Public APLI_TRASERO_AVISO16 As String = "La fracción de recarga está fuera del rango permitido"
    Public APLI_TRASERO_AVISO17 As String = "La superficie está fuera del rango permitido"
    Public APLI_TRASERO_AVISO18 As String = "El coeficiente de agotamiento está fuera del rango permitido"
    Public APLI_TRASERO_AVISO19 As String = "El valor inicial"
    Public APLI_TRASERO_AVISO20 As String = "Cargando tablas desde la BDA..."
    Public APLI_TRASERO_AVISO21 As String = "Cargando Estaciones Pluviométricas..."
    Public APLI_TRASERO_AVISO22 As String = "Cargando Estaciones Térmicas..."
    Public APLI_TRASERO_AVISO23 As String = "Cargando Estaciones Termopluviométricas..."
    Public APLI_TRASERO_AVISO24 As String = "Cargando Datos de caudal..."
    Public APLI_TRASERO_AVISO25 As String = "Cargando Datos de piezometría..."
    Public APLI_TRASERO_AVISO26 As String = "Cargando Datos de explotaciones..."
    ''' <summary>
    ''' AVISO27_1, _2 and _3 read in order as one sentence, but none carries an edge space. Joined
    ''' with single spaces they give "La serie no tiene datos en el periodo" in Spanish and "The
    ''' series has no data in the period" in English.
    ''' </summary>
    Public APLI_TRASERO_AVISO27_1 As String = "La serie"
    Public APLI_TRASERO_AVISO27_2 As String = "no tiene datos"
    Public APLI_TRASERO_AVISO27_3 As String = "en el periodo"
    ''' <summary>
    ''' AVISO28 begins in lowercase and has no subject, so on its own it is only the end of a
    ''' sentence in either language.
    ''' </summary>
    Public APLI_TRASERO_AVISO28 As String = "no se ha guardado como fichero de texto"
    Public APLI_TRASERO_AVISO29 As String = "Es imprescindible que todas las series esten previamente grabadas"
    Public APLI_TRASERO_AVISO30 As String = "¿Desea Guardar la Serie y continuar con la grabación del Proyecto?"
    Public APLI_TRASERO_AVISO31 As String = "Aviso para grabar serie de datos"
    Public APLI_TRASERO_AVISO32 As String = "No hay datos"
    Public APLI_TRASERO_AVISO33 As String = "Leyendo series"
    Public APLI_TRASERO_AVISO34 As String = "Selección de series por"
    Public APLI_TRASERO_AVISO35 As String = "¿Aplicar estos parámetros (excepto el color) a todas las series insertadas?"
    ''' <summary>
    ''' AVISO36 matches the loading messages AVISO24 to AVISO26 in wording but sits later in the
    ''' numbering, so a search for those messages by number range does not reach it.
    ''' </summary>
    Public APLI_TRASERO_AVISO36 As String = "Cargando Datos de calidad..."
    Public APLI_TRASERO_AVISO50 As String = "No hay suficientes datos correctos para realizar el correlograma"
    Public APLI_TRASERO_AVISO51 As String = "No hay suficientes datos correctos para realizar la estadística"
    Public APLI_TRASERO_AVISO52 As String = "No se ha podido realizar la deconvolución"
    Public APLI_TRASERO_AVISO53 As String = "La estadística continuará completando estos valores con la media"
    Public APLI_TRASERO_AVISO54 As String = "No se ha podido calcular la autocorrelación"
    Public APLI_TRASERO_AVISO55 As String = "No se ha podido realizar el análisis de Fourier"
    Public APLI_TRASERO_AVISO56 As String = "No se ha podido realizar el ajuste de modelos autorregresivos"
    Public APLI_TRASERO_AVISO57 As String = "No se ha podido realizar el modelo de transferencia"
    Public APLI_TRASERO_AVISO58 As String = "No hay datos en la serie en el periodo"
    Public APLI_TRASERO_AVISO59 As String = "Importar serie desde fichero de texto"
    Public APLI_TRASERO_AVISO60_1 As String = "No se puede eliminar la serie"
    Public APLI_TRASERO_AVISO60_2 As String = "se utiliza al menos en un gráfico"
    Public APLI_TRASERO_AVISO61 As String = "Operación no permitida"
    Public APLI_TRASERO_AVISO62 As String = "Serie incompleta"
    Public APLI_TRASERO_AVISO63_1 As String = "El campo"
    Public APLI_TRASERO_AVISO63_2 As String = "no puede ir vacio"
    Public APLI_TRASERO_AVISO64 As String = "No se ha podido realizar la regresión"
    Public APLI_TRASERO_AVISO65 As String = "Debe seleccionarse al menos una serie independiente"
    ''' <summary>
    ''' AVISO64 and AVISO66 differ in Spanish, one saying the regression could not be done and the
    ''' other that it is not possible. The English routine gives both "Unable to make regression",
    ''' so in English the text alone does not show which field was displayed.
    ''' </summary>
    Public APLI_TRASERO_AVISO66 As String = "No es posible realizar la regresión"
    ''' <summary>
    ''' AVISO67_2 is a lowercase predicate with no subject of its own. In Spanish it has the same
    ''' ending as AVISO13_1, but the two are separate fields and are edited separately.
    ''' </summary>
    Public APLI_TRASERO_AVISO67_2 As String = "no abarca el intervalo de fechas escogido"
    Public APLI_TRASERO_AVISO68 As String = "Selección de Base de Datos"
    Public APLI_TRASERO_AVISO69 As String = "Selección del directorio"
    Public APLI_TRASERO_AVISO70 As String = "Cálculo de la autocorrelación..."
    Public APLI_TRASERO_AVISO71_1 As String = "Iniciando el tratamiento de"
    Public APLI_TRASERO_AVISO71_2 As String = "datos"
    Public APLI_TRASERO_AVISO72 As String = "Realizando análisis de Fourier..."
    Public APLI_TRASERO_AVISO73 As String = "No existe el servidor SQL Server o se ha denegado el acceso al mismo"
    Public APLI_TRASERO_AVISO74_1 As String = "El archivo de base de datos no se encuentra, no es correcto"
    ''' <summary>
    ''' AVISO74_1 and AVISO74_2 read together as one sentence. _1 ends without punctuation or space
    ''' and _2 begins in lowercase, so whatever joins them has to put a separator such as a space or
    ''' a line break between them.
    ''' </summary>
    Public APLI_TRASERO_AVISO74_2 As String = "o se ha denegado el acceso al mismo"
    Public APLI_TRASERO_AVISO75 As String = "No se ha establecido la conexión"
    Public APLI_TRASERO_AVISO76 As String = "Error de conexión a la BD"
    Public APLI_TRASERO_AVISO77 As String = "No se ha podido abrir la Base de Datos"
    Public APLI_TRASERO_AVISO78 As String = "Problemas de conexión con la Base de Datos"
    Public APLI_TRASERO_AVISO79 As String = "¿Intentar de nuevo?"
    Public APLI_TRASERO_AVISO80 As String = "La sucesión de tiempos no es creciente"
    Public APLI_TRASERO_AVISO81 As String = "Si se continua se perderá información"
    Public APLI_TRASERO_AVISO82 As String = "¿Continuar con la grabación desde Excel?"
    Public APLI_TRASERO_AVISO83 As String = "Error en los datos de entrada"
    Public APLI_TRASERO_AVISO84 As String = "Llevando datos a Excel..."
    Public APLI_TRASERO_AVISO85_1 As String = "Iniciando la carga de"
    Public APLI_TRASERO_AVISO85_2 As String = "filas"
    Public APLI_TRASERO_AVISO87 As String = "Realizando deconvolución..."
    Public APLI_TRASERO_AVISO88 As String = "Iniciando el tratamiento de datos"
    Public APLI_TRASERO_AVISO89 As String = "Realizando ajuste distribución normal..."
    Public APLI_TRASERO_AVISO90 As String = "Realizando Modelo de Transferencia..."
    Public APLI_TRASERO_AVISO94 As String = "Existen valores nulos en la Base de Datos"
    Public APLI_TRASERO_AVISO95 As String = "La serie no se puede leer o no tiene datos"
    ''' <summary>
    ''' AVISO101 and AVISO27_1 hold the same Spanish text, "La serie". English gives "Series" for
    ''' AVISO101 and "The series" for AVISO27_1, so once English is active they are not
    ''' interchangeable.
    ''' </summary>
    Public APLI_TRASERO_AVISO101 As String = "La serie"
    Public APLI_TRASERO_AVISO102 As String = "La fecha inicial debe ser menor que la fecha final"
    Public APLI_TRASERO_AVISO103 As String = "El nombre de la serie ya existe"
    Public APLI_TRASERO_AVISO103_1 As String = "Elija otro"
    Public APLI_TRASERO_AVISO105_1 As String = "¿Se elimina la serie " 'Sangrar a la izquierda al final de _2
    Public APLI_TRASERO_AVISO105_1b As String = "¿Se elimina " 'Sangrar a la izquierda al final de _3
    ''' <summary>
    ''' AVISO105_1, _1b and _3 end with a space and AVISO105_2 begins with one, so a name goes
    ''' between them with no padding. For example "¿Se elimina la serie " &amp; "S1" &amp; " de la
    ''' lista?" gives "¿Se elimina la serie S1 de la lista?".
    ''' </summary>
    Public APLI_TRASERO_AVISO105_2 As String = " de la lista?"
    Public APLI_TRASERO_AVISO105_3 As String = "¿Se elimina el gráfico "
    ''' <summary>
    ''' AVISO106 ends with "nombre" and has no space or punctuation after it, so any name placed
    ''' after it needs its own separator. The English text ends the same way, with "name".
    ''' </summary>
    Public APLI_TRASERO_AVISO106 As String = "Ya existe en el Proyecto una serie de nombre"
    Public APLI_TRASERO_AVISO107 As String = "Fecha incorrecta"
    Public APLI_TRASERO_AVISO108 As String = "Precipitación incorrecta"
    Public APLI_TRASERO_AVISO109 As String = "Se perderán los datos a partir del valor erróneo"
    Public APLI_TRASERO_AVISO110 As String = "Las coordenadas UTM no son válidas"
    Public APLI_TRASERO_AVISO111 As String = "Añadir series al gráfico"
    Public APLI_TRASERO_AVISO112 As String = "¿Se borran la serie y los gráficos relacionados?"
    Public APLI_TRASERO_AVISO113 As String = "La serie no es del tipo de datos requerido"
    Public APLI_TRASERO_AVISO114 As String = "La serie no está dentro de los límites del modelo o no tiene datos"
    Public APLI_TRASERO_AVISO115 As String = "Al menos una de las series debe ser completa"
    Public APLI_TRASERO_AVISO116 As String = "No son correctas las coordenadas de la serie"
    Public APLI_TRASERO_AVISO117 As String = "La serie no es completa"
    ''' <summary>
    ''' AVISO150 to AVISO158 repeat the texts of AVISO50 to AVISO58 in both languages. They are
    ''' separate fields, so editing one set does not change the other.
    ''' </summary>
    Public APLI_TRASERO_AVISO150 As String = "No hay suficientes datos correctos para realizar el correlograma"
    Public APLI_TRASERO_AVISO151 As String = "No hay suficientes datos correctos para realizar la estadística"
    Public APLI_TRASERO_AVISO152 As String = "No se ha podido realizar la deconvolución"
    Public APLI_TRASERO_AVISO153 As String = "La estadística continuará completando estos valores con la media"
    Public APLI_TRASERO_AVISO154 As String = "No se ha podido calcular la autocorrelación"
    Public APLI_TRASERO_AVISO155 As String = "No se ha podido realizar el análisis de Fourier"
    Public APLI_TRASERO_AVISO156 As String = "No se ha podido realizar el ajuste de modelos autorregresivos"
    Public APLI_TRASERO_AVISO157 As String = "No se ha podido realizar el modelo de transferencia"
    Public APLI_TRASERO_AVISO158 As String = "No hay datos en la serie en el periodo"
    ''' <summary>
    ''' AVISO159 and AVISO160 follow straight after the repeated block and hold texts of their own.
    ''' They are not copies of AVISO59 or AVISO60_1.
    ''' </summary>
    Public APLI_TRASERO_AVISO159 As String = "La optimización no converge"
    Public APLI_TRASERO_AVISO160 As String = "No se ha podido ajustar el modelo"
    Public APLI_TRASERO_AVISO200 As String = "No hay ninguna tabla que mostrar"
    Public APLI_TRASERO_AVISO201 As String = "Error en el cálculo de la ETP"
    Public APLI_TRASERO_AVISO202 As String = "Error en el cálculo de la ETR y LLU"
    Public APLI_TRASERO_AVISO203 As String = "Error en el cálculo de la INF y ESC"
    ''' <summary>
    ''' AVISO204 states a rule about maximum and minimum temperatures that this module does not
    ''' check. Only the message is kept here.
    ''' </summary>
    Public APLI_TRASERO_AVISO204 As String = "Los valores de temperatura máxima no pueden ser inferiores a los de mínima"

    ''' <summary>
    ''' GRAFI has only the numbers 1 to 3 besides its tooltips. HERRA_27 is followed by HERRA_29,
    ''' HERRA_32 by HERRA_34, HERRA_77 by HERRA_79 and HERRA_89 by HERRA_101, so the suffix
    ''' identifies a text and is neither a count nor an index into anything.
    ''' </summary>
    Public APLI_TRASERO_GRAFI_1 As String = "Nueva gráfica Línea"
    Public APLI_TRASERO_GRAFI_2 As String = "Tiempo"
    Public APLI_TRASERO_GRAFI_3 As String = "Conexión con"
    Public APLI_TRASERO_HERRA_1 As String = "Barras"
    Public APLI_TRASERO_HERRA_2 As String = "Correlograma cruzado de"
    Public APLI_TRASERO_HERRA_3 As String = "Correlograma cruzado"
    Public APLI_TRASERO_HERRA_4 As String = "Datos del gráfico"
    Public APLI_TRASERO_HERRA_5 As String = "Error de estimación"
    Public APLI_TRASERO_HERRA_6 As String = "Deconvolución (Error de estimación) de"
    Public APLI_TRASERO_HERRA_7 As String = "Deconvolución (Error de estimación)"
    ''' <summary>
    ''' HERRA_8 holds the error abbreviation alone and HERRA_62 repeats it in parentheses. English
    ''' uses a different abbreviation in both, so changing it means editing two fields in each of
    ''' the three blocks.
    ''' </summary>
    Public APLI_TRASERO_HERRA_8 As String = "ECM"
    Public APLI_TRASERO_HERRA_9 As String = "Número de parámetros"
    Public APLI_TRASERO_HERRA_10 As String = "Función de error"
    Public APLI_TRASERO_HERRA_11 As String = "Núcleo de deconvolución"
    Public APLI_TRASERO_HERRA_12 As String = "Núcleo de deconvolución entre"
    Public APLI_TRASERO_HERRA_13 As String = "Valor"
    Public APLI_TRASERO_HERRA_14 As String = "Retraso"
    Public APLI_TRASERO_HERRA_15 As String = "Error cuadrático medio"
    Public APLI_TRASERO_HERRA_16 As String = "Simulado por deconvolución"
    Public APLI_TRASERO_HERRA_17 As String = "Simulación por deconvolución entre"
    Public APLI_TRASERO_HERRA_18 As String = "Simulación por deconvolución"
    Public APLI_TRASERO_HERRA_19 As String = "Simulado por regresión múltiple"
    Public APLI_TRASERO_HERRA_20 As String = "Simulación por regresión múltiple"
    Public APLI_TRASERO_HERRA_21 As String = "Regresión múltiple"
    Public APLI_TRASERO_HERRA_22 As String = "Coeficiente de correlación"
    Public APLI_TRASERO_HERRA_23 As String = "Coeficiente"
    Public APLI_TRASERO_HERRA_24 As String = "dependiente"
    ''' <summary>
    ''' HERRA_24 and HERRA_25 are single lowercase words, and HERRA_27 is abbreviated with dots. In
    ''' English HERRA_27 becomes the full words "independent term", so its length differs noticeably
    ''' between the languages.
    ''' </summary>
    Public APLI_TRASERO_HERRA_25 As String = "constante"
    Public APLI_TRASERO_HERRA_26 As String = "Términos de la regresión"
    Public APLI_TRASERO_HERRA_27 As String = "term. indepen."
    Public APLI_TRASERO_HERRA_29 As String = "Estadísticos de"
    Public APLI_TRASERO_HERRA_30 As String = "Estadísticos representativos"
    Public APLI_TRASERO_HERRA_31 As String = "RESULTADOS"
    ''' <summary>
    ''' HERRA_31 and HERRA_32 differ only in letter case in both languages. They are still two
    ''' fields, and each is assigned separately by both routines.
    ''' </summary>
    Public APLI_TRASERO_HERRA_32 As String = "Resultados"
    Public APLI_TRASERO_HERRA_34 As String = "Curva normal"
    Public APLI_TRASERO_HERRA_35 As String = "Puntos singulares"
    Public APLI_TRASERO_HERRA_36 As String = "Ajuste Normal de"
    Public APLI_TRASERO_HERRA_37 As String = "Distribución normal"
    Public APLI_TRASERO_HERRA_38 As String = "Probabilidad"
    ''' <summary>
    ''' HERRA_39 to HERRA_43 run from the driest year to the wettest, with HERRA_44 as the heading
    ''' for the group. The English block keeps the same order.
    ''' </summary>
    Public APLI_TRASERO_HERRA_39 As String = "Año más seco"
    Public APLI_TRASERO_HERRA_40 As String = "Año tipo seco"
    Public APLI_TRASERO_HERRA_41 As String = "Año tipo medio"
    Public APLI_TRASERO_HERRA_42 As String = "Año tipo húmedo"
    Public APLI_TRASERO_HERRA_43 As String = "Año más húmedo"
    Public APLI_TRASERO_HERRA_44 As String = "Años característicos"
    Public APLI_TRASERO_HERRA_45 As String = "Desviación acumulada de"
    Public APLI_TRASERO_HERRA_46 As String = "Desviación acumulada repecto a la media"
    Public APLI_TRASERO_HERRA_47 As String = "Medias móviles"
    Public APLI_TRASERO_HERRA_48 As String = "Medias móviles de"
    Public APLI_TRASERO_HERRA_49 As String = "Diferenciación de orden"
    Public APLI_TRASERO_HERRA_50 As String = "Autocorrelograma de"
    Public APLI_TRASERO_HERRA_51 As String = "Autocorrelograma"
    Public APLI_TRASERO_HERRA_52 As String = "Ventana"
    Public APLI_TRASERO_HERRA_53 As String = "Espectro de densidad"
    Public APLI_TRASERO_HERRA_54 As String = "Espectro de densidad (suavizado)"
    Public APLI_TRASERO_HERRA_55 As String = "Periodograma acumulado"
    Public APLI_TRASERO_HERRA_56 As String = "Periodograma acumulado de"
    Public APLI_TRASERO_HERRA_57 As String = "Periodograma"
    Public APLI_TRASERO_HERRA_58 As String = "Generación sintética"
    Public APLI_TRASERO_HERRA_59 As String = "armónicos"
    Public APLI_TRASERO_HERRA_60 As String = "Modelo"
    Public APLI_TRASERO_HERRA_61 As String = "Modelo de transferencia"
    Public APLI_TRASERO_HERRA_62 As String = "Error de estimación (ECM)"
    Public APLI_TRASERO_HERRA_63 As String = "Coeficiente de agotamiento"
    ''' <summary>
    ''' HERRA_63_2 takes a _2 suffix beside HERRA_63, although the two texts name different
    ''' coefficients. Here the suffix does not mean a second piece of one message.
    ''' </summary>
    Public APLI_TRASERO_HERRA_63_2 As String = "Coeficiente de almacenamiento"
    Public APLI_TRASERO_HERRA_64 As String = "Deconvolución"
    Public APLI_TRASERO_HERRA_65 As String = "Superficie"
    Public APLI_TRASERO_HERRA_66 As String = "Fracción de recarga"
    Public APLI_TRASERO_HERRA_67 As String = "Infiltración media"
    Public APLI_TRASERO_HERRA_68 As String = "Salidas medias reales (Manantial)"
    Public APLI_TRASERO_HERRA_69 As String = "Salidas medias calculadas (Manan.)"
    Public APLI_TRASERO_HERRA_70 As String = "Completando serie..."
    Public APLI_TRASERO_HERRA_71 As String = "Iniciando el completado"
    Public APLI_TRASERO_HERRA_72 As String = "completada con"
    Public APLI_TRASERO_HERRA_73 As String = "datos completados"
    Public APLI_TRASERO_HERRA_74 As String = "Se han completado"
    Public APLI_TRASERO_HERRA_75 As String = "No se ha completado ningún dato"
    Public APLI_TRASERO_HERRA_76 As String = "Agrupando la serie..."
    Public APLI_TRASERO_HERRA_77 As String = "No hay datos en la serie..."
    Public APLI_TRASERO_HERRA_79 As String = "El archivo no es correcto"
    Public APLI_TRASERO_HERRA_80 As String = "Comp. media total"
    Public APLI_TRASERO_HERRA_81 As String = "Comp. medias periódicas"
    Public APLI_TRASERO_HERRA_82 As String = "Comp. inversa de distancia al cuadrado"
    Public APLI_TRASERO_HERRA_83 As String = "Comp. interpolación lineal"
    Public APLI_TRASERO_HERRA_84 As String = "Comp. regresión simple"
    Public APLI_TRASERO_HERRA_85 As String = "Comp. regresión multiple"
    ''' <summary>
    ''' HERRA_80 to HERRA_85 share the "Comp. " prefix. HERRA_86 is that prefix plus "con " with a
    ''' trailing space, so text appended to it needs no leading space: "Comp. con " &amp; "media"
    ''' reads "Comp. con media". English keeps the trailing space in "Comp. with ".
    ''' </summary>
    Public APLI_TRASERO_HERRA_86 As String = "Comp. con "
    Public APLI_TRASERO_HERRA_87 As String = "Modelo ARMAX"
    Public APLI_TRASERO_HERRA_88 As String = "Autorregresivos"
    Public APLI_TRASERO_HERRA_89 As String = "Externos"
    Public APLI_TRASERO_HERRA_101 As String = "Aportaciones totales"
    Public APLI_TRASERO_HERRA_102 As String = "Explotaciones medias"
    Public APLI_TRASERO_HERRA_103 As String = "Incorporación al acuífero"

    ''' <summary>
    ''' The tooltip texts are numbered 1 to 7 without a gap. TOOLTIP2 and TOOLTIP4 end in an
    ''' ellipsis in both languages.
    ''' </summary>
    Public APLI_TRASERO_GRAFI_TOOLTIP1 As String = "Vista gráfico completo"
    Public APLI_TRASERO_GRAFI_TOOLTIP2 As String = "Exportar imagen..."
    Public APLI_TRASERO_GRAFI_TOOLTIP3 As String = "Volver a dibujar"
    Public APLI_TRASERO_GRAFI_TOOLTIP4 As String = "Cambiar parámetros de visualización..."
    Public APLI_TRASERO_GRAFI_TOOLTIP5 As String = "Vista anterior"
    Public APLI_TRASERO_GRAFI_TOOLTIP6 As String = "Vista siguiente"
    Public APLI_TRASERO_GRAFI_TOOLTIP7 As String = "Ver número de datos disponibles"

    ''' <summary>
    ''' Index 0 is an empty placeholder, so a month number from 1 to 12 indexes its name directly.
    ''' For example, aMeses(3) is the third month's short name. Indexing with 0 gives an empty
    ''' string, and 13 is out of range.
    ''' </summary>
    Public aMeses() As String = {"", "Ene", "Feb", "Mar", "Abr", "May", "Jun", "Jul", "Ago", "Sep", "Oct", "Nov", "Dic"}
    ''' <summary>
    ''' aMesesLargo has the same thirteen-slot layout as aMeses, with slot 0 empty, so one month
    ''' number indexes both arrays. For example aMesesLargo(12) is "Diciembre" at startup and
    ''' "December" after a switch to English.
    ''' </summary>
    Public aMesesLargo() As String = {"", "Enero", "Febrero", "Marzo", "Abril", "Mayo", "Junio", "Julio", "Agosto", _
                         "Septiembre", "Octubre", "Noviembre", "Diciembre"}


#Region "Definiciones de tipo"
    ''' <summary>
    ''' Personalizada = 100 is declared, but aTipo_Repre has only five entries, 0 to 4. It therefore
    ''' has no display text of its own.
    ''' </summary>
    Public Enum Tipo_Representacion
        Ninguna = 0
        Lineas = 1
        Barras = 2
        Puntos = 3
        Circunferencias = 4
        Personalizada = 100
    End Enum
    ''' <summary>
    ''' aTipo_Repre is Private, so outside code reaches these labels only through EnumToString. Its
    ''' five slots line up with the values 0 to 4 of Tipo_Representacion, but the overload maps each
    ''' case explicitly instead of indexing by the value.
    ''' </summary>
    Private aTipo_Repre() As String = {"ninguna", "lineas", "barras", "puntos", "circunferencias"}
    ''' <summary>
    ''' The four EnumToString overloads differ only in the enum type of their parameter, so the
    ''' declared type of the argument picks the label array that is read. Converting a plain Integer
    ''' with CType to the intended enum makes that choice explicit. The String is read from the
    ''' array on every call, so a caller that stores the result keeps the language that was active
    ''' at that moment.
    ''' </summary>
    Public Function EnumToString(ByVal eseItem As Tipo_Representacion) As String
        Select Case eseItem
            Case Tipo_Representacion.Ninguna : Return aTipo_Repre(0)
            Case Tipo_Representacion.Lineas : Return aTipo_Repre(1)
            Case Tipo_Representacion.Barras : Return aTipo_Repre(2)
            Case Tipo_Representacion.Puntos : Return aTipo_Repre(3)
            Case Tipo_Representacion.Circunferencias : Return aTipo_Repre(4)
            ' Personalizada (100) has no case of its own, so it falls here and reads as the
            ' index-0 text, "ninguna" or "none". The same applies to any integer cast into this
            ' enum outside the listed values.
            Case Else : Return aTipo_Repre(0)
        End Select
    End Function

    '----------------------------------------------------------------------------------------
    Public Enum Tipo_Serie
        Ninguna = 0
        Temporal = 1
        XY = 2
    End Enum
    ''' <summary>
    ''' aTipo_Serie has three slots for the values 0 to 2, and EnumToString maps them one case at a
    ''' time. A value outside that range, such as a cast 3, falls to Case Else and reads slot 0.
    ''' </summary>
    Private aTipo_Serie() As String = {"ninguna", "temporal", "XY"}
    Public Function EnumToString(ByVal eseItem As Tipo_Serie) As String
        Select Case eseItem
            Case Tipo_Serie.Ninguna : Return aTipo_Serie(0)
            Case Tipo_Serie.Temporal : Return aTipo_Serie(1)
            Case Tipo_Serie.XY : Return aTipo_Serie(2)
            Case Else : Return aTipo_Serie(0)
        End Select
    End Function

    '----------------------------------------------------------------------------------------
    Public Enum Tipo_Serie_Temporal
        ''' <summary>
        ''' The values are not contiguous and are grouped by tens. They must not be used as array
        ''' indexes, and EnumToString does the mapping to display text.
        ''' </summary>
        Ninguna = 0
        Precipitación = 21
        Temperatura = 22
        Evapotranspiración = 23
        Escorrentía = 24
        Humedad = 25
        Piezometría = 31
        Caudal = 32
        Extracciones = 33
        Nivel = 34
        Aportaciones = 41
        Demandas = 42
        Dotaciones = 43
        Calidad = 51
        Velocidad = 52
        Otra = 100
    End Enum
    ''' <summary>
    ''' The order of this array is its own and does not follow the enum's declaration or values.
    ''' Humedad (25) sits at index 13, and Nivel (34) comes before Caudal (32). Each language
    ''' routine writes these same indexes, so an entry added here needs the same slot in
    ''' EnumToString, meLoPongaEnIngles and meLoPongaEnEspañol.
    ''' </summary>
    Private aTipo_Serie_Temporal() As String = {"ninguna", "precipitación", "temperatura", "evapotranspiración", "escorrentía", "piezometría", _
                                                "nivel", "caudal", "extracciones", "aportaciones", "demandas", "dotaciones", "calidad", _
                                                "humedad", "velocidad", "otro tipo"}
    Public Function EnumToString(ByVal eseItem As Tipo_Serie_Temporal) As String
        ' Mapping goes through explicit array indexes, never through the enum's numeric value. For
        ' example, Precipitación = 21 reads index 1, and Otra = 100 reads index 15. Using the
        ' value as an index would run past the 16-element array.
        Select Case eseItem
            Case Tipo_Serie_Temporal.Ninguna : Return aTipo_Serie_Temporal(0)
            Case Tipo_Serie_Temporal.Precipitación : Return aTipo_Serie_Temporal(1)
            Case Tipo_Serie_Temporal.Temperatura : Return aTipo_Serie_Temporal(2)
            Case Tipo_Serie_Temporal.Evapotranspiración : Return aTipo_Serie_Temporal(3)
            Case Tipo_Serie_Temporal.Escorrentía : Return aTipo_Serie_Temporal(4)
            Case Tipo_Serie_Temporal.Piezometría : Return aTipo_Serie_Temporal(5)
            Case Tipo_Serie_Temporal.Nivel : Return aTipo_Serie_Temporal(6)
            ' Worked case: Caudal has the value 32 but reads slot 7, giving "caudal" at startup
            ' and "flow rate" after meLoPongaEnIngles. Nivel, with the value 34, reads the earlier
            ' slot 6.
            Case Tipo_Serie_Temporal.Caudal : Return aTipo_Serie_Temporal(7)
            Case Tipo_Serie_Temporal.Extracciones : Return aTipo_Serie_Temporal(8)
            Case Tipo_Serie_Temporal.Aportaciones : Return aTipo_Serie_Temporal(9)
            Case Tipo_Serie_Temporal.Demandas : Return aTipo_Serie_Temporal(10)
            Case Tipo_Serie_Temporal.Dotaciones : Return aTipo_Serie_Temporal(11)
            Case Tipo_Serie_Temporal.Calidad : Return aTipo_Serie_Temporal(12)
            Case Tipo_Serie_Temporal.Humedad : Return aTipo_Serie_Temporal(13)
            Case Tipo_Serie_Temporal.Velocidad : Return aTipo_Serie_Temporal(14)
            Case Tipo_Serie_Temporal.Otra : Return aTipo_Serie_Temporal(15)
            ' Any value without a case of its own, for example CType(26, Tipo_Serie_Temporal),
            ' returns slot 0, "ninguna" or "none", instead of throwing.
            Case Else : Return aTipo_Serie_Temporal(0)
        End Select
    End Function

    '----------------------------------------------------------------------------------------
    Public Enum Tratamiento_Temporal
        ''' <summary>
        ''' nulo = 0 is the default of an unset Tratamiento_Temporal field. A new CabeceraSerieTempo
        ''' therefore starts with this treatment.
        ''' </summary>
        nulo = 0
        diario = 1
        mensual = 2
        anual = 3
        año_hidro = 4
    End Enum
    ''' <summary>
    ''' Here the enum values 0 to 4 equal the array slots, unlike Tipo_Serie_Temporal. EnumToString
    ''' still maps each case explicitly, so the label lookup does not depend on that equality.
    ''' </summary>
    Private aTratamiento_Temporal() As String = {"nulo", "diario", "mensual", "anual", "año hidrológico"}
    Public Function EnumToString(ByVal eseItem As Tratamiento_Temporal) As String
        Select Case eseItem
            Case Tratamiento_Temporal.nulo : Return aTratamiento_Temporal(0)
            Case Tratamiento_Temporal.diario : Return aTratamiento_Temporal(1)
            Case Tratamiento_Temporal.mensual : Return aTratamiento_Temporal(2)
            Case Tratamiento_Temporal.anual : Return aTratamiento_Temporal(3)
            Case Tratamiento_Temporal.año_hidro : Return aTratamiento_Temporal(4)
            ' A value above 4, for example a cast 5, returns slot 0. It therefore displays as
            ' "nulo" or "null", the same as the unset treatment.
            Case Else : Return aTratamiento_Temporal(0)
        End Select
    End Function

    '----------------------------------------------------------------------------------------
#End Region

    ''' <summary>
    ''' This holds a property name together with an OleDb column type and an untyped value. Valor is
    ''' an Object, so any value type stored in it is boxed, and it is Nothing until assigned.
    ''' </summary>
    Public Structure MiPropiedad
        ''' <summary>
        ''' Nombre is a plain String with no uniqueness rule here, so two MiPropiedad values may
        ''' share a name. Telling them apart is left to whatever collection holds them.
        ''' </summary>
        Public Nombre As String
        ''' <summary>
        ''' A new MiPropiedad has Tipo = 0, which is OleDbType.Empty, and Nombre equal to Nothing.
        ''' Nothing in the structure ties Tipo to the runtime type of Valor, so a mismatch between
        ''' them is not detected here.
        ''' </summary>
        Public Tipo As OleDb.OleDbType
        Public Valor As Object
    End Structure

    ''' <summary>
    ''' The header is a Structure, so assignment and passing by value copy every field. A property
    ''' set on a copy does not reach the original. The property setters give only their own checked
    ''' fields their rules. Public fields such as numDatos take any value.
    ''' </summary>
    Public Structure CabeceraSerieTempo
        Implements ITratamientoTempo
        Public miNombre As String
        Public miArchivo As funGene.clsArchivo
        ''' <summary>
        ''' These four Integers, like latitud below, are public fields without checks. A new header
        ''' holds 0 in each, and copying the header copies their values along with it.
        ''' </summary>
        Public nXxx, nYyy, nZzz, nHuso As Integer
        Public latitud As Single
        Private miFechaIni As Date
        Public Property FechaFinal() As Date Implements ITratamientoTempo.FechaFinal
            Get
                ' FechaFinal is never stored. It is rebuilt on every read from FechaInicio,
                ' numDatos and Intervalo, and the setter below keeps nothing. The offset is
                ' (numDatos - 1) * Intervalo units of whatever intervaloFecha returns for the
                ' treatment. For example, numDatos = 12 and Intervalo = 1 give 11 units after the
                ' start. With Intervalo = 3 the same count gives 33 units. One datum gives an
                ' offset of 0, so the result is the start date itself. With numDatos = 0 the
                ' offset is -Intervalo, which lands before the start. The raw date then passes
                ' through redondeaFecha with the current treatment before it is returned.
                Dim res As Date = DateAdd(intervaloFecha(miTratamiento), (numDatos - 1) * miIntervalo, miFechaIni)
                ' miTratamiento sets both the step unit passed to DateAdd and the rounding applied
                ' here. Changing TratamientoTemporal alone therefore moves FechaFinal, even when
                ' numDatos and Intervalo stay the same.
                Return funTrasero.redondeaFecha(res, TratamientoTemporal, False)
            End Get
            Set(ByVal AutoPropertyValue As Date)
            End Set
        End Property
        Public Property FechaInicio() As Date Implements ITratamientoTempo.FechaInicio
            Get
                Return miFechaIni
            End Get
            Set(ByVal value As Date)
                ' If InterCerrado rejects the value against 1900-01-01 and 2100-01-01, it is
                ' dropped without error and the previous start date stays. A new header has no
                ' valid assignment yet, so it keeps the Date default of 0001-01-01. FechaFinal is
                ' computed from that default too.
                If funGene.funMates.InterCerrado(New Date(1900, 1, 1), value, New Date(2100, 1, 1)) Then miFechaIni = value
            End Set
        End Property
        ''' <summary>
        ''' _formatoFecha starts as Nothing in a new header and changes only through the
        ''' FormatoFecha setter. That setter's conversion test decides whether a new value is kept.
        ''' </summary>
        Private _formatoFecha As String
        Public Property FormatoFecha() As String Implements ITratamientoTempo.FormatoFecha
            Get
                Return _formatoFecha
            End Get
            Set(ByVal value As String)
                ' A format is accepted only if formatting the current date with it gives text that
                ' converts back to a Date in the running culture. The assignment to fch exists
                ' only for that check. If the conversion throws, the exception is swallowed and
                ' the previous format stays. Until a format passes, the field is Nothing.
                Try
                    Dim fch As Date = Format(Now, value)
                    _formatoFecha = value
                Catch ex As Exception

                End Try
            End Set
        End Property
        Private miIntervalo As Integer
        Public Property Intervalo() As Integer Implements ITratamientoTempo.Intervalo
            Get
                Return miIntervalo
            End Get
            Set(ByVal value As Integer)
                ' The value goes through fMin with 30 and then fMax with 1, so callers cannot
                ' store anything past those two bounds. Until this setter runs, the structure
                ' field holds 0. In that state FechaFinal's offset is 0 whatever numDatos is.
                miIntervalo = funGene.funMates.fMax(1, funGene.funMates.fMin(value, 30))
            End Set
        End Property
        Private miTratamiento As Tratamiento_Temporal
        Public Property TratamientoTemporal() As Tratamiento_Temporal Implements ITratamientoTempo.TratamientoTemporal
            Get
                Return miTratamiento
            End Get
            Set(ByVal value As Tratamiento_Temporal)
                ' Unlike the other setters in this structure, the treatment setter stores any
                ' value, including a cast Integer outside 0 to 4. It does not update FormatoFecha,
                ' so a header whose treatment changes keeps its earlier format until FormatoFecha
                ' is assigned again.
                miTratamiento = value
            End Set
        End Property
        Public miTipoSerie As Tipo_Serie_Temporal
        Public misUnidades As String
        Public miTipoValor As Integer
        ''' <summary>
        ''' numDatos feeds FechaFinal directly, and nothing in the structure recounts values. If
        ''' this field drifts from the number of values the series really has, the derived end date
        ''' drifts with it.
        ''' </summary>
        Public numDatos As Integer
        Public numDatosOK As Integer

        ''' <summary>
        ''' This hands the whole header to the module-level routine of the same name.
        ''' </summary>
        Public Function fechaUltimoDato() As Date Implements ITratamientoTempo.fechaUltimoDato
            Return funTrasero.fechaUltimoDato(Me)
        End Function

    End Structure
    ''' <summary>
    ''' Both CabeceraSerieTempo and ListadoSeriesTempo implement this contract. FechaFinal is
    ''' declared settable, but in the structure a set has no effect, while in the list it is stored.
    ''' </summary>
    Public Interface ITratamientoTempo
        Property FechaFinal() As Date
        Property FechaInicio() As Date
        Property FormatoFecha() As String
        Property Intervalo() As Integer
        Property TratamientoTemporal() As Tratamiento_Temporal
        ''' <summary>
        ''' fechaUltimoDato is the only method in the contract. Both implementations answer it by
        ''' passing themselves to funTrasero.fechaUltimoDato, so the result comes from that routine
        ''' reading the implementation's own values.
        ''' </summary>
        Function fechaUltimoDato() As Date
    End Interface
    ''' <summary>
    ''' This is a time range and treatment shared by a list of time series. The series are kept in
    ''' an untyped ArrayList, so nothing stops items that are not clsSerieDatosTempo from being
    ''' added through EnumeraSeries.
    ''' </summary>
    Public Class ListadoSeriesTempo
        Implements ITratamientoTempo, ITratamientoTempoConSeries
        ''' <summary>
        ''' Both constructors create this list and nothing else assigns it, so the same ArrayList
        ''' lives for the object's lifetime. CuentaSeries, EnumeraSeries and the meteSerie methods
        ''' therefore never find Nothing here.
        ''' </summary>
        Private misSeries As ArrayList


        ''' <summary>
        ''' The defaults are a start of 1950-01-01, daily treatment, an interval of 1 and an end of
        ''' Now. Now carries the current time of day, so FechaFinal is not at midnight.
        ''' </summary>
        Public Sub New()
            FechaInicio = New Date(1950, 1, 1)
            FechaFinal = Now
            TratamientoTemporal = Tratamiento_Temporal.diario
            Intervalo = 1
            ' This line has to come after the treatment is set, because funTrasero.formatoFecha is
            ' called with TratamientoTemporal, which is diario at this point. Placed above the
            ' treatment assignment, it would be called with nulo, the default of an unassigned
            ' enum property.
            FormatoFecha = funTrasero.formatoFecha(TratamientoTemporal)
            misSeries = New ArrayList
        End Sub
        ''' <summary>
        ''' Only the five time settings are taken from the source, and the series list always starts
        ''' empty. When the source is a CabeceraSerieTempo, FechaFinal is read through its derived
        ''' getter. The value copied here is a fixed snapshot and does not track later changes to
        ''' the source. A Nothing source throws on the first line.
        ''' </summary>
        Public Sub New(ByVal elTratamiento As ITratamientoTempo)
            ' A CabeceraSerieTempo passed here is boxed to match the interface parameter. The
            ' values are then read from the copy made at the call.
            FechaInicio = elTratamiento.FechaInicio
            FechaFinal = elTratamiento.FechaFinal
            TratamientoTemporal = elTratamiento.TratamientoTemporal
            ' Intervalo is copied without bounds. A header's value has already passed its own
            ' setter, but a ListadoSeriesTempo source can hand over any Integer, 0 included, and
            ' this class stores it unchanged.
            Intervalo = elTratamiento.Intervalo
            ' The format is copied as it is instead of being rebuilt through
            ' funTrasero.formatoFecha as the parameterless constructor does. A header whose format
            ' never passed its check therefore passes on Nothing.
            FormatoFecha = elTratamiento.FormatoFecha
            misSeries = New ArrayList
        End Sub


        ''' <summary>
        ''' The count includes every stored entry, Nothing and repeated references among them,
        ''' because meteSerie and meteSeries add without filtering.
        ''' </summary>
        ReadOnly Property CuentaSeries() As Integer Implements ITratamientoTempoConSeries.CuentaSeries
            Get
                Return misSeries.Count
            End Get
        End Property

        ''' <summary>
        ''' Items come back typed as Object, so callers have to cast them to clsSerieDatosTempo. An
        ''' entry stored as Nothing comes back as Nothing.
        ''' </summary>
        Public ReadOnly Property EnumeraSeries() As ArrayList Implements ITratamientoTempoConSeries.EnumeraSeries
            Get
                ' This returns the live internal ArrayList, not a copy. Adding, removing or
                ' clearing through it changes this object's series directly, and CuentaSeries
                ' reflects the change at once.
                Return misSeries
            End Get
        End Property

        Public Sub iniciaSeries() Implements ITratamientoTempoConSeries.iniciaSeries
            ' This empties the list but keeps the same ArrayList instance. A reference obtained
            ' earlier from EnumeraSeries sees the list become empty.
            misSeries.Clear()
        End Sub

        Public Function meteSerie(ByVal laSerie As clsSerieDatosTempo) As Boolean Implements ITratamientoTempoConSeries.meteSerie
            ' Nothing and duplicates are accepted as they come, because no check is made before
            ' the Add. The result is always True, so callers cannot learn about a rejection from
            ' it.
            misSeries.Add(laSerie)
            Return True
        End Function

        Public Function meteSeries(ByVal laLista As Generic.List(Of clsSerieDatosTempo)) As Boolean Implements ITratamientoTempoConSeries.meteSeries
            Dim cSerieTempe As clsSerieDatosTempo
            ' Series are appended in list order after any already held, and the existing ones are
            ' not cleared first. A Nothing list throws at the For Each before anything is added.
            ' The result is always True.
            For Each cSerieTempe In laLista
                ' An empty list adds nothing and still returns True. Nothing entries inside the
                ' list are appended as they are, the same as single ones passed to meteSerie.
                misSeries.Add(cSerieTempe)
            Next
            Return True
        End Function

        ''' <summary>
        ''' These are plain auto-properties, unlike those in CabeceraSerieTempo. There is no range
        ''' check on FechaInicio and no bound on Intervalo, and no format test is made. FechaFinal
        ''' is stored as assigned instead of being derived from a data count.
        ''' </summary>
        Public Property FechaFinal() As Date Implements ITratamientoTempo.FechaFinal
        ''' <summary>
        ''' These properties hold whatever is assigned through either constructor or later through
        ''' the interface. For example, FechaInicio may be set after FechaFinal, and nothing here
        ''' reorders or rejects the pair.
        ''' </summary>
        Public Property FechaInicio() As Date Implements ITratamientoTempo.FechaInicio
        Public Function fechaUltimoDato() As Date Implements ITratamientoTempo.fechaUltimoDato
            ' Me is this list object, passed as a reference, so the routine sees its current
            ' properties.
            Return funTrasero.fechaUltimoDato(Me)
        End Function
        Public Property FormatoFecha() As String Implements ITratamientoTempo.FormatoFecha
        ''' <summary>
        ''' Intervalo is 1 after the parameterless constructor, and the other constructor takes the
        ''' source's value.
        ''' </summary>
        Public Property Intervalo() As Integer Implements ITratamientoTempo.Intervalo
        Public Property TratamientoTemporal() As Tratamiento_Temporal Implements ITratamientoTempo.TratamientoTemporal
    End Class

    ''' <summary>A time treatment that also holds a list of time series.</summary>
    Public Interface ITratamientoTempoConSeries
        Inherits ITratamientoTempo, IConSeries
        Sub iniciaSeries()
        Function meteSerie(ByVal laSerie As clsSerieDatosTempo) As Boolean
        Function meteSeries(ByVal laLista As Generic.List(Of clsSerieDatosTempo)) As Boolean
    End Interface
    ''' <summary>
    ''' ITratamientoTempoConSeries inherits IConSeries, and through it ListadoSeriesTempo implements
    ''' CuentaSeries and EnumeraSeries. Because EnumeraSeries is declared as ArrayList, any
    ''' implementation exposes an untyped list.
    ''' </summary>
    Public Interface IConSeries

        ReadOnly Property CuentaSeries() As Integer
        ReadOnly Property EnumeraSeries() As ArrayList

    End Interface
    ''' <summary>
    ''' The Optional Boolean parameters of refrescar and Vista2Mapex default to True when a caller
    ''' omits them. generaImagen takes a Byte, so nPintaEscala can only be 0 to 255.
    ''' </summary>
    Public Interface IConGrafico

        Sub Mapex2Vista(ByVal nnn As Integer)
        Function refrescar(Optional ByVal bRedibujaVista As Boolean = True, Optional ByVal bRedibujaEleGr As Boolean = True) As Boolean
        Sub Vista2Mapex(Optional ByVal bCompruebo As Boolean = True)
        Property ElGrafico() As clsGrafico
        Function generaImagen(ByVal nPintaEscala As Byte) As System.Drawing.Image
        Function propiedadesSerie() As Boolean

    End Interface


#Region "Idioma"
    ''' <summary>
    ''' This initial value matches the Spanish texts the fields are declared with. That is why no
    ''' language routine has to run before the first switch.
    ''' </summary>
    Private sIdioma As String = "es-ES"
    ''' <summary>
    ''' The property lives in a Module, so there is one culture setting for the whole library. Any
    ''' caller that assigns it changes the texts seen by all other code in the process.
    ''' </summary>
    Public Property IdiomaDeLaLibreria As String
        Get
            Return sIdioma
        End Get
        Set(ByVal value As String)
            ' Assigning the current value again does nothing, so texts are reapplied only on a
            ' real change. Assigning an unknown culture while Spanish is active still counts as a
            ' change. It runs cambiaIdioma, which puts back Spanish and leaves the stored value
            ' unchanged.
            If sIdioma <> value Then
                ' cambiaIdioma reads only sIdioma, so the new value has to be stored before the
                ' call. In the opposite order the previous language would be applied again.
                sIdioma = value
                ' Trace: from startup, assigning "en-US" stores it, runs meLoPongaEnIngles and
                ' pushes "en-US" to both libraries, and assigning "en-US" again does nothing.
                ' Assigning "fr-FR" while English is active stores it, then cambiaIdioma turns it
                ' into "es-ES", applies Spanish and pushes "es-ES". An unknown culture thus acts
                ' as a reset to Spanish.
                cambiaIdioma()
            End If
        End Set
    End Property

    Private Sub cambiaIdioma()
        Dim bBien As Boolean = True
        ' The match is exact and case-sensitive, so only "en-US" and "es-ES" are recognised. A
        ' value such as "en-us" or "fr-FR" falls into Case Else.
        Select Case sIdioma
            Case "en-US"
                meLoPongaEnIngles()
            Case "es-ES"
                meLoPongaEnEspañol()
            ' An unknown culture is overwritten with "es-ES" and this routine calls itself once.
            ' That inner call matches the Spanish case, so the recursion always stops at depth
            ' one. Afterwards the property reads back "es-ES", not the value that was assigned.
            Case Else
                sIdioma = "es-ES"
                cambiaIdioma()
                bBien = False
        End Select

        ' bBien is False only in the outer call that fell into Case Else. The inner call has
        ' already applied Spanish and pushed "es-ES" to the other libraries. Skipping here keeps
        ' that push to exactly once per change. The local texts are always replaced before the
        ' other libraries are told the culture.
        If bBien Then
            funSuiteCH.funDeclara.idiomaSuite = sIdioma
            ' Both libraries receive the same string that this module now holds, so after any
            ' change here all three agree on the culture name. The push happens only on a change
            ' made here. A library whose culture is set directly is not brought back in line until
            ' the next change through this property.
            funGene.funDeclara.IdiomaDeLaLibreria = sIdioma
        End If
    End Sub

    ''' <summary>
    ''' Every text field, month name and enum label is reassigned here. Any field added to the
    ''' declarations must also be set here and in meLoPongaEnEspañol. Otherwise it keeps whichever
    ''' language last wrote it. Only later reads of these fields see the new text, and text already
    ''' placed elsewhere is left as it was. The filter strings must keep the "description|pattern"
    ''' layout that Windows Forms file dialogs expect.
    ''' </summary>
    Private Sub meLoPongaEnIngles()
        APLI_TRASERO_ITEM_CURVA = "Curve"
        APLI_TRASERO_ITEM_SERIE = "series"
        APLI_TRASERO_ITEM_SERIES = "series"
        APLI_TRASERO_ITEM_GRAFICO = "graphic"
        APLI_TRASERO_ITEM_GRAFICOS = "graphics"
        APLI_TRASERO_ITEM_PERIODO = "period"
        APLI_TRASERO_ITEM_TRATAMIENTO = "Processing"
        APLI_TRASERO_ITEM_SIMULACION = "simulation"
        APLI_TRASERO_ITEM_GENERACION = "generation"
        APLI_TRASERO_ITEM_PARAMETROS = "Parameters"
        APLI_TRASERO_ITEM_MEDIA = "Average"
        APLI_TRASERO_ITEM_MEDIA_ANU = "Annual average"
        APLI_TRASERO_ITEM_MINIMO = "Minimum"
        APLI_TRASERO_ITEM_MAXIMO = "Maximum"
        APLI_TRASERO_ITEM_RANGO = "Range"
        APLI_TRASERO_ITEM_VARIANZA = "Variance"
        APLI_TRASERO_ITEM_FRECUENCIA = "Frequency"
        APLI_TRASERO_ITEM_DESV_TIPICA = "Standard deviation"
        APLI_TRASERO_ITEM_DESV_ACUMULA = "Accumulated deviation"
        APLI_TRASERO_ITEM_COEF_VARI = "Variation coefficient"
        APLI_TRASERO_ITEM_COEF_ASIM = "Skew coefficient"
        APLI_TRASERO_ITEM_CURTOSIS = "Kurtosis"
        APLI_TRASERO_ITEM_ARMONICOS = "Harmonics"
        APLI_TRASERO_ITEM_PRECIPITACION = "Rainfall"
        APLI_TRASERO_ITEM_TEMPERATURA = "Temperature"
        APLI_TRASERO_ITEM_INFILTRACION = "Infiltration"
        APLI_TRASERO_ITEM_FECHA = "Date"
        APLI_TRASERO_ITEM_HORA = "Time"
        APLI_TRASERO_ITEM_DATO = "Data"
        APLI_TRASERO_ITEM_DEPURADA = "debugged"
        APLI_TRASERO_ITEM_TIEMPO = "time"
        APLI_TRASERO_ITEM_EJE = "Axis"
        APLI_TRASERO_ITEM_EJEX = "X-axis"
        APLI_TRASERO_ITEM_EJEY = "Y-axis"
        APLI_TRASERO_ITEM_EJEY2 = "2nd Y-axis"
        APLI_TRASERO_ITEM_VACIO = "empty"
        APLI_TRASERO_ITEM_UMBRAL = "Runoff threshold"

        APLI_TRASERO_UNIS_DIA = "day"
        APLI_TRASERO_UNIS_DIAS = "days"
        APLI_TRASERO_UNIS_MES = "month"
        APLI_TRASERO_UNIS_MESES = "months"
        APLI_TRASERO_UNIS_AGNO = "year"
        APLI_TRASERO_UNIS_AGNUS = "years"
        APLI_TRASERO_UNIS_AGNOHIDRO = "hydrological year"
        APLI_TRASERO_UNIS_AGNUSHIDRO = "hydrological years"

        APLI_TRASERO_FILTROARCHI = "Trasero files (*.txt)|*.txt"
        APLI_TRASERO_FILTROARCHI_XML = "Trasero xml files (*.s_xml)|*.s_xml"
        ' The English filter keeps the same *.ptr pattern. EXTENSION_PROYECTO is not assigned in
        ' either language routine, so the extension stays constant across switches.
        APLI_TRASERO_FILTROPROYECTO = "Trasero project (*.ptr)|*.ptr"
        APLI_TRASERO_PROYECTO = "Trasero project"
        APLI_TRASERO_NUEVOPROYECTO = "New Trasero project"
        APLI_TRASERO_NUEVASERIE = "New series"
        APLI_TRASERO_NUEVASERIETEMP = "New time series"
        APLI_TRASERO_NUEVASERIEXY = "New XY series"
        APLI_TRASERO_NUEVOGRAFICO = "New graphic"
        APLI_TRASERO_SERIETEMP = "Temporal series"
        APLI_TRASERO_SERIEXY = "XY series"
        APLI_TRASERO_SERIE_BDA = "Series from DB"
        APLI_TRASERO_SERIE_ARCHIVO = "Series from file"
        APLI_TRASERO_SERIE_EDITAR = "Edit series"
        APLI_TRASERO_SERIE_GUARDAR = "Save series"
        APLI_TRASERO_SERIE_PROPIS = "Series Properties"
        APLI_TRASERO_SERIE_QUITAR = "Remove series"
        APLI_TRASERO_VER_GRAFICO = "View graphic"
        APLI_TRASERO_DIFERENCIA = "Difference"
        APLI_TRASERO_LATITUD = "Latitude"

        APLI_TRASERO_UNIDADES = "Units"
        APLI_TRASERO_TIPODATO = "Type of data: 1= Absolute value, 2= Relative value"
        ' The English prompt keeps the codes 1 to 4 in the same order as the Spanish one, so both
        ' still match the values of Tratamiento_Temporal.
        APLI_TRASERO_TIPOTRATA = "Type of processing: 1= daily, 2= monthly, 3= yearly, 4= hydrologic year"
        APLI_TRASERO_AGRUPA = "Grouping data"
        APLI_TRASERO_FECHAINI = "Start Date"
        APLI_TRASERO_NUMDATOS = "Total number of data"
        APLI_TRASERO_NUMDATOSOK = "Number of non-null data"
        APLI_TRASERO_ROTU_DENOMINA = "Name"
        APLI_TRASERO_ROTU_FECHA_DESDE = "From Date"
        APLI_TRASERO_ROTU_FECHA_HASTA = "To Date"
        APLI_TRASERO_ROTU_TIPODATO = "Type of data"
        APLI_TRASERO_ROTU_NUM_DATOS = "No. of data"
        APLI_TRASERO_ROTU_POSIBLES = "possible"
        APLI_TRASERO_ROTU_EXISTENTES = "existing"
        APLI_TRASERO_ROTU_NUM_DATOS_P = "Number of possible data"
        APLI_TRASERO_ROTU_NUM_DATOS_E = "Number of existing data"
        APLI_TRASERO_ROTU_DATOS_SELEC = "selected data"
        APLI_TRASERO_ROTU_PERIODICIDAD = "Periodicity"
        APLI_TRASERO_ROTU_TIPO = "Type"
        APLI_TRASERO_ROTU_TIPOSERIE = "Type series"
        APLI_TRASERO_ROTU_MANUAL = "User's Manual"
        APLI_TRASERO_ROTU_ACERCA = "About Trasero"
        APLI_TRASERO_ROTU_TIPOREPRE = "Kind of representation"
        APLI_TRASERO_ROTU_ESCALA_LOG = "Logarithmic scale"
        APLI_TRASERO_ROTU_ESCALA_ARI = "Arithmetic scale"
        APLI_TRASERO_ROTU_VISIBLE = "Visible?"
        APLI_TRASERO_ROTU_COLOR_SIMB = "Symbol color"
        APLI_TRASERO_ROTU_TAMAÑO = "Size"
        APLI_TRASERO_ROTU_FIJAR_EXT = "Set range"
        APLI_TRASERO_ROTU_DELEJE = "Text of the axis"
        APLI_TRASERO_ROTU_VENTANA = "Observation window"

        APLI_TRASERO_BDA_LISTA_1 = "Meteorological stations (rainfall)"
        APLI_TRASERO_BDA_LISTA_2 = "Meteorological stations (temperature)"
        APLI_TRASERO_BDA_LISTA_3 = "Complete meteorological stations"
        APLI_TRASERO_BDA_LISTA_4 = "Groundwater point (flow rate)"
        APLI_TRASERO_BDA_LISTA_5 = "Groundwater point (water table level)"
        APLI_TRASERO_BDA_LISTA_6 = "Groundwater point (exploitation)"
        APLI_TRASERO_BDA_LISTA_7 = "Groundwater point (quality)"

        APLI_TRASERO_AVISO1 = "This operation can take some minutes..."
        APLI_TRASERO_AVISO2 = "To Date must be greater than From Date"
        APLI_TRASERO_AVISO3 = "Time interval must be at least of 365 days"
        APLI_TRASERO_AVISO4 = "It is recommended to make the climatic study for complete climatic"
        APLI_TRASERO_AVISO5 = "The series has null values in the selected interval"
        APLI_TRASERO_AVISO5_1 = "The rainfall series has null values in the selected interval"
        APLI_TRASERO_AVISO5_2 = "The temperature series has null values in the selected interval"
        APLI_TRASERO_AVISO5_3 = "The independent series has null values in the selected interval"
        APLI_TRASERO_AVISO5_4 = "The ETP series has null values in the selected interval"
        APLI_TRASERO_AVISO6 = "Unable to make the climatic calculation"
        APLI_TRASERO_AVISO6_1 = "Unable to make"
        APLI_TRASERO_AVISO7 = "Try using monthly average temperature"
        APLI_TRASERO_AVISO8 = "The lower limit must be smaller than the upper limit"
        APLI_TRASERO_AVISO9 = "Series must be different"
        APLI_TRASERO_AVISO10 = "Unable to make the data completion"
        APLI_TRASERO_AVISO10_1 = "Unable to complete all the data"
        APLI_TRASERO_AVISO11 = "Series are not comparable"
        APLI_TRASERO_AVISO13 = "The independent series does not fulfill the selected time interval"
        APLI_TRASERO_AVISO13_1 = "The series does not fulfill the selected time interval"
        APLI_TRASERO_AVISO14 = "The observation window is out of range"
        APLI_TRASERO_AVISO15 = "The dependent series does not fulfill the selected time interval"
        APLI_TRASERO_AVISO16 = "Recharge fraction is out of range"
        APLI_TRASERO_AVISO17 = "Surface is out of range"
        APLI_TRASERO_AVISO18 = "Depletion coefficient is out of range"
        APLI_TRASERO_AVISO19 = "Initial value"
        APLI_TRASERO_AVISO20 = "Loading tables from BDA..."
        APLI_TRASERO_AVISO21 = "Loading rainfall stations..."
        APLI_TRASERO_AVISO22 = "Loading thermometric stations..."
        APLI_TRASERO_AVISO23 = "Loading thermopluviometric stations..."
        APLI_TRASERO_AVISO24 = "Loading flow data..."
        APLI_TRASERO_AVISO25 = "Loading level data..."
        APLI_TRASERO_AVISO26 = "Loading exploitation data..."
        ' The English fragments "The series", "has no data" and "in the period" keep the order of
        ' the Spanish ones, so code that joins them for one language gives a sentence in the other
        ' too.
        APLI_TRASERO_AVISO27_1 = "The series"
        APLI_TRASERO_AVISO27_2 = "has no data"
        APLI_TRASERO_AVISO27_3 = "in the period"
        APLI_TRASERO_AVISO28 = "not saved as text file"
        APLI_TRASERO_AVISO29 = "All the series must be previously saved"
        APLI_TRASERO_AVISO30 = "Do you want to store the series and continue saving the Project?"
        APLI_TRASERO_AVISO31 = "Warning: save data series"
        APLI_TRASERO_AVISO32 = "No data"
        APLI_TRASERO_AVISO33 = "Reading series"
        APLI_TRASERO_AVISO34 = "Series selection by"
        APLI_TRASERO_AVISO35 = "Apply these settings (except color) to all inserted series?"
        APLI_TRASERO_AVISO36 = "Loading quality data..."
        APLI_TRASERO_AVISO50 = "Insufficient data to make the correlogram"
        APLI_TRASERO_AVISO51 = "Insufficient data to make the statistics"
        APLI_TRASERO_AVISO52 = "Unable to make deconvolution"
        APLI_TRASERO_AVISO53 = "The program will continue completing these values with the average"
        APLI_TRASERO_AVISO54 = "Unable to calculate autocorrelation"
        APLI_TRASERO_AVISO55 = "Unable to make Fourier analysis"
        APLI_TRASERO_AVISO56 = "Unable to make the autoregressive model adjustment"
        APLI_TRASERO_AVISO57 = "Unable to make the transference model"
        APLI_TRASERO_AVISO58 = "No data in the series for the period"
        APLI_TRASERO_AVISO59 = "Import series from text file"
        APLI_TRASERO_AVISO60_1 = "Unable to delete series"
        APLI_TRASERO_AVISO60_2 = "used at least in one graphic"
        APLI_TRASERO_AVISO61 = "Operation not allowed"
        APLI_TRASERO_AVISO62 = "Incomplete series"
        APLI_TRASERO_AVISO63_1 = "The field"
        APLI_TRASERO_AVISO63_2 = "must be filled in"
        APLI_TRASERO_AVISO64 = "Unable to make regression"
        APLI_TRASERO_AVISO65 = "At least one independent series must be selected"
        APLI_TRASERO_AVISO66 = "Unable to make regression"
        APLI_TRASERO_AVISO67_2 = "out of the selected time interval"
        APLI_TRASERO_AVISO68 = "Data Base selection"
        APLI_TRASERO_AVISO69 = "Folder selection"
        APLI_TRASERO_AVISO70 = "Calculation of the autocorrelation..."
        APLI_TRASERO_AVISO71_1 = "Starting the processing of"
        APLI_TRASERO_AVISO71_2 = "data"
        APLI_TRASERO_AVISO72 = "Making Fourier analysis..."
        APLI_TRASERO_AVISO73 = "Access denied or the SQL Server does not exist"
        APLI_TRASERO_AVISO74_1 = "Data Base file not found, not correct"
        APLI_TRASERO_AVISO74_2 = "or access to data base file denied"
        APLI_TRASERO_AVISO75 = "Connection failed"
        APLI_TRASERO_AVISO76 = "Error connecting BD"
        APLI_TRASERO_AVISO77 = "Unable to open Data Base"
        APLI_TRASERO_AVISO78 = "Problems connecting to Data Base"
        APLI_TRASERO_AVISO79 = "Try again?"
        APLI_TRASERO_AVISO80 = "Time succession is not increasing"
        APLI_TRASERO_AVISO81 = "If continue, information will be lost"
        APLI_TRASERO_AVISO82 = "Continue loading from Excel?"
        APLI_TRASERO_AVISO83 = "Error in input data"
        APLI_TRASERO_AVISO84 = "Sending data to Excel..."
        APLI_TRASERO_AVISO85_1 = "Starting load of"
        APLI_TRASERO_AVISO85_2 = "rows"
        APLI_TRASERO_AVISO87 = "Calculating deconvolution..."
        APLI_TRASERO_AVISO88 = "Starting data processing"
        APLI_TRASERO_AVISO89 = "Making adjustment to normal distribution..."
        APLI_TRASERO_AVISO90 = "Making the transference model..."
        APLI_TRASERO_AVISO94 = "Null values exist in the Database"
        APLI_TRASERO_AVISO95 = "The series can not be read or no data"
        APLI_TRASERO_AVISO101 = "Series"
        APLI_TRASERO_AVISO102 = "Starting date must be smaller than the end date"
        APLI_TRASERO_AVISO103 = "The series name already exists"
        APLI_TRASERO_AVISO103_1 = "Enter another"
        APLI_TRASERO_AVISO105_1 = "Is it eliminates the series "
        APLI_TRASERO_AVISO105_1b = "Is it eliminates "
        ' As in Spanish, " of the list?" keeps its leading space, and the three question openings
        ' above keep their trailing one.
        APLI_TRASERO_AVISO105_2 = " of the list?"
        APLI_TRASERO_AVISO105_3 = "Is it eliminates the graphic "
        APLI_TRASERO_AVISO106 = "Already exists in the Project a series of name"
        APLI_TRASERO_AVISO107 = "Incorrect date"
        APLI_TRASERO_AVISO108 = "Incorrect rainfall"
        APLI_TRASERO_AVISO109 = "You will lose data from the erroneous value"
        APLI_TRASERO_AVISO110 = "UTM coordinates are invalid"
        APLI_TRASERO_AVISO111 = "Add series to graphic"
        APLI_TRASERO_AVISO112 = "Do you delete the series and related graphics?"
        APLI_TRASERO_AVISO113 = "Series is not the type of data required"
        APLI_TRASERO_AVISO114 = "Series is not within the limits of the model or has no data"
        APLI_TRASERO_AVISO115 = "At least one of the series must be complete"
        APLI_TRASERO_AVISO116 = "Incorrect coordinates of the series"
        APLI_TRASERO_AVISO117 = "Series is not complete"
        APLI_TRASERO_AVISO150 = "Insufficient data to make the correlogram"
        APLI_TRASERO_AVISO151 = "Insufficient data to make the statistics"
        APLI_TRASERO_AVISO152 = "Unable to make deconvolution"
        APLI_TRASERO_AVISO153 = "The program will continue completing these values with the average"
        APLI_TRASERO_AVISO154 = "Unable to calculate autocorrelation"
        APLI_TRASERO_AVISO155 = "Unable to make Fourier analysis"
        APLI_TRASERO_AVISO156 = "Unable to make the autoregressive model adjustment"
        APLI_TRASERO_AVISO157 = "Unable to make the transference model"
        APLI_TRASERO_AVISO158 = "No data in the series for the period"
        APLI_TRASERO_AVISO159 = "The optimization does not converge"
        APLI_TRASERO_AVISO160 = "Unable to adjust the model"
        APLI_TRASERO_AVISO200 = "There is no table to show"
        APLI_TRASERO_AVISO201 = "Error in ETP calculation"
        APLI_TRASERO_AVISO202 = "Error in ETR and LLU calculation"
        APLI_TRASERO_AVISO203 = "Error in INF and ESC calculation"
        APLI_TRASERO_AVISO204 = "The values of maximum temperature can not be less than the minimum"

        APLI_TRASERO_GRAFI_1 = "New graphic Line"
        APLI_TRASERO_GRAFI_2 = "Time"
        APLI_TRASERO_GRAFI_3 = "Connection to"
        APLI_TRASERO_HERRA_1 = "Bars"
        APLI_TRASERO_HERRA_2 = "Crossed correlogram of"
        APLI_TRASERO_HERRA_3 = "Crossed correlogram"
        APLI_TRASERO_HERRA_4 = "Graphic data"
        APLI_TRASERO_HERRA_5 = "Estimation error"
        APLI_TRASERO_HERRA_6 = "Deconvolution (estimation error) of"
        APLI_TRASERO_HERRA_7 = "Deconvolution (estimation error)"
        APLI_TRASERO_HERRA_8 = "ASE"
        APLI_TRASERO_HERRA_9 = "Number of parameters"
        APLI_TRASERO_HERRA_10 = "Error function"
        APLI_TRASERO_HERRA_11 = "Deconvolution core"
        APLI_TRASERO_HERRA_12 = "Deconvolution core between"
        APLI_TRASERO_HERRA_13 = "Value"
        APLI_TRASERO_HERRA_14 = "Retard"
        APLI_TRASERO_HERRA_15 = "Average square error"
        APLI_TRASERO_HERRA_16 = "Simulated using deconvolution"
        APLI_TRASERO_HERRA_17 = "Simulation using deconvolution between"
        APLI_TRASERO_HERRA_18 = "Simulation using deconvolution"
        APLI_TRASERO_HERRA_19 = "Simulated using multiple regression"
        APLI_TRASERO_HERRA_20 = "Simulation using multiple regression"
        APLI_TRASERO_HERRA_21 = "Multiple regression"
        APLI_TRASERO_HERRA_22 = "Correlation coefficient"
        APLI_TRASERO_HERRA_23 = "Coefficient"
        APLI_TRASERO_HERRA_24 = "dependent"
        APLI_TRASERO_HERRA_25 = "constant"
        APLI_TRASERO_HERRA_26 = "Regression terms"
        APLI_TRASERO_HERRA_27 = "independent term"
        APLI_TRASERO_HERRA_29 = "Statistics of"
        APLI_TRASERO_HERRA_30 = "Representative statistics"
        APLI_TRASERO_HERRA_31 = "RESULTS"
        APLI_TRASERO_HERRA_32 = "Results"
        APLI_TRASERO_HERRA_34 = "Normal curve"
        APLI_TRASERO_HERRA_35 = "Singular points"
        APLI_TRASERO_HERRA_36 = "Normal adjustment of"
        APLI_TRASERO_HERRA_37 = "Normal distribution"
        APLI_TRASERO_HERRA_38 = "Probability"
        APLI_TRASERO_HERRA_39 = "Driest year"
        APLI_TRASERO_HERRA_40 = "Dry-type year"
        APLI_TRASERO_HERRA_41 = "Average-type year"
        APLI_TRASERO_HERRA_42 = "Rainy-type year"
        APLI_TRASERO_HERRA_43 = "Rainiest year"
        APLI_TRASERO_HERRA_44 = "Characteristic years"
        APLI_TRASERO_HERRA_45 = "Accumulated deviation of"
        APLI_TRASERO_HERRA_46 = "Accumulated deviation referred to the average"
        APLI_TRASERO_HERRA_47 = "Moving averages"
        APLI_TRASERO_HERRA_48 = "Moving averages of"
        APLI_TRASERO_HERRA_49 = "Order differentiation"
        APLI_TRASERO_HERRA_50 = "Autocorrelogram of"
        APLI_TRASERO_HERRA_51 = "Autocorrelogram"
        APLI_TRASERO_HERRA_52 = "Window"
        APLI_TRASERO_HERRA_53 = "Density spectrum"
        APLI_TRASERO_HERRA_54 = "Density spectrum (smoothed)"
        APLI_TRASERO_HERRA_55 = "Accumulated periodogram"
        APLI_TRASERO_HERRA_56 = "Accumulated periodogram of"
        APLI_TRASERO_HERRA_57 = "Periodogram"
        APLI_TRASERO_HERRA_58 = "Synthetic generation"
        APLI_TRASERO_HERRA_59 = "harmonics"
        APLI_TRASERO_HERRA_60 = "Model"
        APLI_TRASERO_HERRA_61 = "Transference model"
        APLI_TRASERO_HERRA_62 = "Estimation error (ASE)"
        APLI_TRASERO_HERRA_63 = "Depletion coefficient"
        APLI_TRASERO_HERRA_63_2 = "Storativity"
        APLI_TRASERO_HERRA_64 = "Deconvolution"
        APLI_TRASERO_HERRA_65 = "Surface"
        APLI_TRASERO_HERRA_66 = "Recharge fraction"
        APLI_TRASERO_HERRA_67 = "Average infiltration"
        APLI_TRASERO_HERRA_68 = "Actual average outflow (springs)"
        APLI_TRASERO_HERRA_69 = "Calculated average outflow (springs)"
        APLI_TRASERO_HERRA_70 = "Completing series..."
        APLI_TRASERO_HERRA_71 = "Starting completion"
        APLI_TRASERO_HERRA_72 = "completed with"
        APLI_TRASERO_HERRA_73 = "data completed"
        APLI_TRASERO_HERRA_74 = "Completed"
        APLI_TRASERO_HERRA_75 = "No data has been completed"
        APLI_TRASERO_HERRA_76 = "Grouping series..."
        APLI_TRASERO_HERRA_77 = "No data in the series..."
        APLI_TRASERO_HERRA_79 = "File is not correct"
        APLI_TRASERO_HERRA_80 = "Comp. Total Average"
        APLI_TRASERO_HERRA_81 = "Comp. Average Each Period"
        APLI_TRASERO_HERRA_82 = "Comp. Inverse Distance Squared"
        APLI_TRASERO_HERRA_83 = "Comp. Linear Interpolation"
        APLI_TRASERO_HERRA_84 = "Comp. Simple Regression"
        APLI_TRASERO_HERRA_85 = "Comp. Multiple Regression"
        APLI_TRASERO_HERRA_86 = "Comp. with "
        APLI_TRASERO_HERRA_87 = "ARMAX model"
        APLI_TRASERO_HERRA_88 = "Autoregressive"
        APLI_TRASERO_HERRA_89 = "External"
        APLI_TRASERO_HERRA_101 = "Total provision"
        APLI_TRASERO_HERRA_102 = "Average water extraction"
        APLI_TRASERO_HERRA_103 = "Adds into the aquifer"

        APLI_TRASERO_GRAFI_TOOLTIP1 = "Full visual"
        APLI_TRASERO_GRAFI_TOOLTIP2 = "Export image..."
        APLI_TRASERO_GRAFI_TOOLTIP3 = "Redraw"
        APLI_TRASERO_GRAFI_TOOLTIP4 = "Change display settings..."
        APLI_TRASERO_GRAFI_TOOLTIP5 = "Previous view"
        APLI_TRASERO_GRAFI_TOOLTIP6 = "Next view"
        APLI_TRASERO_GRAFI_TOOLTIP7 = "View number of available data"

        ' Elements are overwritten in place and the arrays themselves are not replaced. Code
        ' holding a reference to aMeses or aMesesLargo therefore sees the new names. Index 0 is
        ' never written and stays empty.
        aMeses(1) = "Jan"
        aMeses(2) = "Feb"
        aMeses(3) = "Mar"
        aMeses(4) = "Apr"
        aMeses(5) = "May"
        aMeses(6) = "Jun"
        aMeses(7) = "Jul"
        aMeses(8) = "Aug"
        aMeses(9) = "Sep"
        aMeses(10) = "Oct"
        aMeses(11) = "Nov"
        aMeses(12) = "Dec"
        aMesesLargo(1) = "January"
        aMesesLargo(2) = "February"
        aMesesLargo(3) = "March"
        aMesesLargo(4) = "April"
        aMesesLargo(5) = "May"
        aMesesLargo(6) = "June"
        aMesesLargo(7) = "July"
        aMesesLargo(8) = "August"
        aMesesLargo(9) = "September"
        aMesesLargo(10) = "October"
        aMesesLargo(11) = "November"
        aMesesLargo(12) = "December"

        ' The indexes here must stay aligned with the Select cases in the EnumToString overloads.
        ' For example, index 2 is always the text for Barras in both languages.
        aTipo_Repre(0) = "none"
        aTipo_Repre(1) = "lines"
        aTipo_Repre(2) = "bar"
        aTipo_Repre(3) = "points"
        aTipo_Repre(4) = "circumferences"

        aTipo_Serie(0) = "none"
        ' In English, aTipo_Serie slot 1 reads "time" while the field APLI_TRASERO_SERIETEMP reads
        ' "Temporal series". The two texts for the same series kind differ in wording.
        aTipo_Serie(1) = "time"
        aTipo_Serie(2) = "XY"

        aTipo_Serie_Temporal(0) = "none"
        aTipo_Serie_Temporal(1) = "rainfall"
        aTipo_Serie_Temporal(2) = "temperature"
        aTipo_Serie_Temporal(3) = "evapotranspiration"
        aTipo_Serie_Temporal(4) = "runoff"
        ' Slot 5, piezometría, becomes "water table level", and slot 6, nivel, becomes "level".
        ' BDA_LISTA_5 uses the same English wording, so the series label and the database list
        ' read alike.
        aTipo_Serie_Temporal(5) = "water table level"
        aTipo_Serie_Temporal(6) = "level"
        aTipo_Serie_Temporal(7) = "flow rate"
        aTipo_Serie_Temporal(8) = "water extraction"
        aTipo_Serie_Temporal(9) = "provision"
        aTipo_Serie_Temporal(10) = "demand"
        aTipo_Serie_Temporal(11) = "supply"
        aTipo_Serie_Temporal(12) = "quality"
        aTipo_Serie_Temporal(13) = "humidity"
        aTipo_Serie_Temporal(14) = "speed"
        aTipo_Serie_Temporal(15) = "other"

        ' With English active, EnumToString(Tratamiento_Temporal.nulo) returns "null", and so does
        ' any value above 4 through Case Else.
        aTratamiento_Temporal(0) = "null"
        aTratamiento_Temporal(1) = "daily"
        aTratamiento_Temporal(2) = "monthly"
        aTratamiento_Temporal(3) = "yearly"
        aTratamiento_Temporal(4) = "hydrologic year"
    End Sub

    ''' <summary>
    ''' This undoes meLoPongaEnIngles field by field and must cover the same set of fields and array
    ''' slots. At startup it is not called, because sIdioma already starts at "es-ES". Until a
    ''' switch happens, the texts in force are the ones in the declarations above.
    ''' </summary>
    Private Sub meLoPongaEnEspañol()
        ' cambiaIdioma is its only caller in this module. It runs only after sIdioma changes to
        ' "es-ES" or to an unknown culture.
        APLI_TRASERO_ITEM_CURVA = "Curva"
        APLI_TRASERO_ITEM_SERIE = "serie"
        APLI_TRASERO_ITEM_SERIES = "series"
        APLI_TRASERO_ITEM_GRAFICO = "gráfico"
        APLI_TRASERO_ITEM_GRAFICOS = "gráficos"
        APLI_TRASERO_ITEM_PERIODO = "periodo"
        APLI_TRASERO_ITEM_TRATAMIENTO = "Tratamiento"
        APLI_TRASERO_ITEM_SIMULACION = "simulación"
        APLI_TRASERO_ITEM_GENERACION = "generación"
        APLI_TRASERO_ITEM_PARAMETROS = "Parámetros"
        APLI_TRASERO_ITEM_MEDIA = "Media"
        APLI_TRASERO_ITEM_MEDIA_ANU = "Media anual"
        APLI_TRASERO_ITEM_MINIMO = "Mínimo"
        APLI_TRASERO_ITEM_MAXIMO = "Máximo"
        APLI_TRASERO_ITEM_RANGO = "Rango"
        APLI_TRASERO_ITEM_VARIANZA = "Varianza"
        APLI_TRASERO_ITEM_FRECUENCIA = "Frecuencia"
        APLI_TRASERO_ITEM_DESV_TIPICA = "Desviación típica"
        APLI_TRASERO_ITEM_DESV_ACUMULA = "Desviación acumulada"
        APLI_TRASERO_ITEM_COEF_VARI = "Coeficiente de variación"
        APLI_TRASERO_ITEM_COEF_ASIM = "Coeficiente de asimetría"
        APLI_TRASERO_ITEM_CURTOSIS = "Curtosis"
        APLI_TRASERO_ITEM_ARMONICOS = "Armónicos"
        APLI_TRASERO_ITEM_PRECIPITACION = "Precipitación"
        APLI_TRASERO_ITEM_TEMPERATURA = "Temperatura"
        APLI_TRASERO_ITEM_INFILTRACION = "Infiltración"
        APLI_TRASERO_ITEM_FECHA = "Fecha"
        APLI_TRASERO_ITEM_HORA = "Hora"
        APLI_TRASERO_ITEM_DATO = "Dato"
        APLI_TRASERO_ITEM_DEPURADA = "depurada"
        APLI_TRASERO_ITEM_TIEMPO = "tiempo"
        APLI_TRASERO_ITEM_EJE = "Eje"
        APLI_TRASERO_ITEM_EJEX = "Eje X"
        APLI_TRASERO_ITEM_EJEY = "Eje Y"
        APLI_TRASERO_ITEM_EJEY2 = "2º eje Y"
        APLI_TRASERO_ITEM_VACIO = "vacio"
        APLI_TRASERO_ITEM_UMBRAL = "Umbral de escorrentía"

        APLI_TRASERO_UNIS_DIA = "día"
        APLI_TRASERO_UNIS_DIAS = "días"
        APLI_TRASERO_UNIS_MES = "mes"
        APLI_TRASERO_UNIS_MESES = "meses"
        APLI_TRASERO_UNIS_AGNO = "año"
        APLI_TRASERO_UNIS_AGNUS = "años"
        APLI_TRASERO_UNIS_AGNOHIDRO = "año hidrológico"
        APLI_TRASERO_UNIS_AGNUSHIDRO = "años hidrológicos"

        ' The Spanish filters are assigned exactly the texts they are declared with. A change to a
        ' filter's description has to be made in both places to stay the same before and after a
        ' switch.
        APLI_TRASERO_FILTROARCHI = "Archivos tipo Trasero (*.txt)|*.txt"
        APLI_TRASERO_FILTROARCHI_XML = "Archivos tipo Trasero en xml (*.s_xml)|*.s_xml"
        APLI_TRASERO_FILTROPROYECTO = "Proyectos Trasero (*.ptr)|*.ptr"
        APLI_TRASERO_PROYECTO = "Proyecto Trasero"
        APLI_TRASERO_NUEVOPROYECTO = "Nuevo proyecto Trasero"
        APLI_TRASERO_NUEVASERIE = "Nueva serie"
        APLI_TRASERO_NUEVASERIETEMP = "Nueva serie temporal"
        APLI_TRASERO_NUEVASERIEXY = "Nueva serie XY"
        APLI_TRASERO_NUEVOGRAFICO = "Nuevo gráfico"
        APLI_TRASERO_SERIETEMP = "Serie temporal"
        APLI_TRASERO_SERIEXY = "Serie XY"
        APLI_TRASERO_SERIE_BDA = "Serie desde BD"
        APLI_TRASERO_SERIE_ARCHIVO = "Serie desde archivo"
        APLI_TRASERO_SERIE_EDITAR = "Editar serie"
        APLI_TRASERO_SERIE_GUARDAR = "Guardar serie"
        APLI_TRASERO_SERIE_PROPIS = "Propiedades de la serie"
        APLI_TRASERO_SERIE_QUITAR = "Quitar serie"
        APLI_TRASERO_VER_GRAFICO = "Ver gráfico"
        APLI_TRASERO_DIFERENCIA = "Diferencia"
        APLI_TRASERO_LATITUD = "Latitud"

        APLI_TRASERO_UNIDADES = "Unidades"
        APLI_TRASERO_TIPODATO = "Tipo de datos: 1= Valor Absoluto, 2= Valor Relativo"
        APLI_TRASERO_TIPOTRATA = "Tipo de tratamiento: 1= diario, 2= mensual, 3= anual, 4= año hidrológico"
        APLI_TRASERO_AGRUPA = "Agrupamiento de datos"
        APLI_TRASERO_FECHAINI = "Fecha de inicio"
        APLI_TRASERO_NUMDATOS = "Número total de datos"
        APLI_TRASERO_NUMDATOSOK = "Número de datos no nulos"
        APLI_TRASERO_ROTU_DENOMINA = "Denominación"
        APLI_TRASERO_ROTU_FECHA_DESDE = "Fecha Desde"
        APLI_TRASERO_ROTU_FECHA_HASTA = "Fecha Hasta"
        APLI_TRASERO_ROTU_TIPODATO = "Tipo de datos"
        APLI_TRASERO_ROTU_NUM_DATOS = "Nº de datos"
        APLI_TRASERO_ROTU_NUM_DATOS_P = "Nº de datos posibles"
        APLI_TRASERO_ROTU_NUM_DATOS_E = "Nº de datos existentes"
        APLI_TRASERO_ROTU_DATOS_SELEC = "datos seleccionados"
        APLI_TRASERO_ROTU_POSIBLES = "posibles"
        APLI_TRASERO_ROTU_EXISTENTES = "existentes"
        APLI_TRASERO_ROTU_PERIODICIDAD = "Periodicidad"
        APLI_TRASERO_ROTU_TIPO = "Tipo"
        APLI_TRASERO_ROTU_TIPOSERIE = "Tipo de serie"
        APLI_TRASERO_ROTU_MANUAL = "Manual de usuario"
        APLI_TRASERO_ROTU_ACERCA = "Acerca de Trasero"
        APLI_TRASERO_ROTU_TIPOREPRE = "Tipo de representación"
        APLI_TRASERO_ROTU_ESCALA_LOG = "Escala logarítmica"
        APLI_TRASERO_ROTU_ESCALA_ARI = "Escala aritmética"
        APLI_TRASERO_ROTU_VISIBLE = "¿Visible?"
        APLI_TRASERO_ROTU_COLOR_SIMB = "Color del símbolo"
        APLI_TRASERO_ROTU_TAMAÑO = "Tamaño"
        APLI_TRASERO_ROTU_FIJAR_EXT = "Fijar extremos"
        APLI_TRASERO_ROTU_DELEJE = "Rótulo del eje"
        APLI_TRASERO_ROTU_VENTANA = "Ventana de observación"

        APLI_TRASERO_BDA_LISTA_1 = "Estaciones Meteorológicas (Precipitación)"
        APLI_TRASERO_BDA_LISTA_2 = "Estaciones Meteorológicas (Temperatura)"
        APLI_TRASERO_BDA_LISTA_3 = "Estaciones Meteorológicas Completas"
        APLI_TRASERO_BDA_LISTA_4 = "Punto de Agua (Caudal)"
        APLI_TRASERO_BDA_LISTA_5 = "Punto de Agua (Piezometría)"
        APLI_TRASERO_BDA_LISTA_6 = "Punto de Agua (Explotaciones)"
        APLI_TRASERO_BDA_LISTA_7 = "Puntos de Agua (Calidad)"

        ' The AVISO texts come back in the same order as in meLoPongaEnIngles, one assignment per
        ' field. The block includes the repeated AVISO150 to AVISO158 set, which is restored
        ' separately from AVISO50 to AVISO58.
        APLI_TRASERO_AVISO1 = "Esta operación puede tardar unos minutos..."
        APLI_TRASERO_AVISO2 = "Fecha Hasta debe ser mayor que Fecha Desde"
        APLI_TRASERO_AVISO3 = "El intervalo de tiempo debe abarcar al menos 365 días"
        APLI_TRASERO_AVISO4 = "Es conveniente hacer el estudio climático por años completos"
        APLI_TRASERO_AVISO5 = "La serie contiene valores nulos en el intervalo de fechas escogido"
        APLI_TRASERO_AVISO5_1 = "La serie de precipitación contiene valores nulos en el intervalo de fechas escogido"
        APLI_TRASERO_AVISO5_2 = "La serie de temperatura contiene valores nulos en el intervalo de fechas escogido"
        APLI_TRASERO_AVISO5_3 = "La serie independiente contiene valores nulos en el intervalo de fechas escogido"
        APLI_TRASERO_AVISO5_4 = "La serie de ETP contiene valores nulos en el intervalo de fechas escogido"
        APLI_TRASERO_AVISO6 = "No es posible realizar el cálculo climático"
        APLI_TRASERO_AVISO6_1 = "No es posible realizar"
        APLI_TRASERO_AVISO7 = "Probar utilizando la temperatura media mensual en los cálculos"
        APLI_TRASERO_AVISO8 = "El límite inferior debe ser menor que el superior"
        APLI_TRASERO_AVISO9 = "Debén ser series distintas"
        APLI_TRASERO_AVISO10 = "No es posible realizar el completado"
        APLI_TRASERO_AVISO10_1 = "No es posible realizar el completado de todos los datos"
        APLI_TRASERO_AVISO11 = "Las series no son comparables"
        APLI_TRASERO_AVISO13 = "La serie independiente no abarca el intervalo de fechas escogido"
        APLI_TRASERO_AVISO13_1 = "La serie no abarca el intervalo de fechas escogido"
        APLI_TRASERO_AVISO14 = "La ventana de observación está fuera del rango permitido"
        APLI_TRASERO_AVISO15 = "La serie dependiente no abarca el intervalo de fechas escogido"
        APLI_TRASERO_AVISO16 = "La fracción de recarga está fuera del rango permitido"
        APLI_TRASERO_AVISO17 = "La superficie está fuera del rango permitido"
        APLI_TRASERO_AVISO18 = "El coeficiente de agotamiento está fuera del rango permitido"
        APLI_TRASERO_AVISO19 = "El valor inicial"
        APLI_TRASERO_AVISO20 = "Cargando tablas desde la BDA..."
        APLI_TRASERO_AVISO21 = "Cargando Estaciones Pluviométricas..."
        APLI_TRASERO_AVISO22 = "Cargando Estaciones Térmicas..."
        APLI_TRASERO_AVISO23 = "Cargando Estaciones Termopluviométricas..."
        APLI_TRASERO_AVISO24 = "Cargando Datos de caudal..."
        APLI_TRASERO_AVISO25 = "Cargando Datos de piezometría..."
        APLI_TRASERO_AVISO26 = "Cargando Datos de explotaciones..."
        APLI_TRASERO_AVISO27_1 = "La serie"
        APLI_TRASERO_AVISO27_2 = "no tiene datos"
        APLI_TRASERO_AVISO27_3 = "en el periodo"
        APLI_TRASERO_AVISO28 = "no se ha guardado como fichero de texto"
        APLI_TRASERO_AVISO29 = "Es imprescindible que todas las series esten previamente grabadas"
        APLI_TRASERO_AVISO30 = "¿Desea Guardar la Serie y continuar con la grabación del Proyecto?"
        APLI_TRASERO_AVISO31 = "Aviso para grabar serie de datos"
        APLI_TRASERO_AVISO32 = "No hay datos"
        APLI_TRASERO_AVISO33 = "Leyendo series"
        APLI_TRASERO_AVISO34 = "Selección de series por"
        APLI_TRASERO_AVISO35 = "¿Aplicar estos parámetros (excepto el color) a todas las series insertadas?"
        APLI_TRASERO_AVISO36 = "Cargando Datos de calidad..."
        APLI_TRASERO_AVISO50 = "No hay suficientes datos correctos para realizar el correlograma"
        APLI_TRASERO_AVISO51 = "No hay suficientes datos correctos para realizar la estadística"
        APLI_TRASERO_AVISO52 = "No se ha podido realizar la deconvolución"
        APLI_TRASERO_AVISO53 = "La estadística continuará completando estos valores con la media"
        APLI_TRASERO_AVISO54 = "No se ha podido calcular la autocorrelación"
        APLI_TRASERO_AVISO55 = "No se ha podido realizar el análisis de Fourier"
        APLI_TRASERO_AVISO56 = "No se ha podido realizar el ajuste de modelos autorregresivos"
        APLI_TRASERO_AVISO57 = "No se ha podido realizar el modelo de transferencia"
        APLI_TRASERO_AVISO58 = "No hay datos en la serie en el periodo"
        APLI_TRASERO_AVISO59 = "Importar serie desde fichero de texto"
        APLI_TRASERO_AVISO60_1 = "No se puede eliminar la serie"
        APLI_TRASERO_AVISO60_2 = "se utiliza al menos en un gráfico"
        APLI_TRASERO_AVISO61 = "Operación no permitida"
        APLI_TRASERO_AVISO62 = "Serie incompleta"
        APLI_TRASERO_AVISO63_1 = "El campo"
        APLI_TRASERO_AVISO63_2 = "no puede ir vacio"
        APLI_TRASERO_AVISO64 = "No se ha podido realizar la regresión"
        APLI_TRASERO_AVISO65 = "Debe seleccionarse al menos una serie independiente"
        APLI_TRASERO_AVISO66 = "No es posible realizar la regresión"
        APLI_TRASERO_AVISO67_2 = "no abarca el intervalo de fechas escogido"
        APLI_TRASERO_AVISO68 = "Selección de Base de Datos"
        APLI_TRASERO_AVISO69 = "Selección del directorio"
        APLI_TRASERO_AVISO70 = "Cálculo de la autocorrelación..."
        APLI_TRASERO_AVISO71_1 = "Iniciando el tratamiento de"
        APLI_TRASERO_AVISO71_2 = "datos"
        APLI_TRASERO_AVISO72 = "Realizando análisis de Fourier..."
        APLI_TRASERO_AVISO73 = "No existe el servidor SQL Server o se ha denegado el acceso al mismo"
        APLI_TRASERO_AVISO74_1 = "El archivo de base de datos no se encuentra, no es correcto"
        APLI_TRASERO_AVISO74_2 = "o se ha denegado el acceso al mismo"
        APLI_TRASERO_AVISO75 = "No se ha establecido la conexión"
        APLI_TRASERO_AVISO76 = "Error de conexión a la BD"
        APLI_TRASERO_AVISO77 = "No se ha podido abrir la Base de Datos"
        APLI_TRASERO_AVISO78 = "Problemas de conexión con la Base de Datos"
        APLI_TRASERO_AVISO79 = "¿Intentar de nuevo?"
        APLI_TRASERO_AVISO80 = "La sucesión de tiempos no es creciente"
        APLI_TRASERO_AVISO81 = "Si se continua se perderá información"
        APLI_TRASERO_AVISO82 = "¿Continuar con la grabación desde Excel?"
        APLI_TRASERO_AVISO83 = "Error en los datos de entrada"
        APLI_TRASERO_AVISO84 = "Llevando datos a Excel..."
        APLI_TRASERO_AVISO85_1 = "Iniciando la carga de"
        APLI_TRASERO_AVISO85_2 = "filas"
        APLI_TRASERO_AVISO87 = "Realizando deconvolución..."
        APLI_TRASERO_AVISO88 = "Iniciando el tratamiento de datos"
        APLI_TRASERO_AVISO89 = "Realizando ajuste distribución normal..."
        APLI_TRASERO_AVISO90 = "Realizando Modelo de Transferencia..."
        APLI_TRASERO_AVISO94 = "Existen valores nulos en la Base de Datos"
        APLI_TRASERO_AVISO95 = "La serie no se puede leer o no tiene datos"
        APLI_TRASERO_AVISO101 = "La serie"
        APLI_TRASERO_AVISO102 = "La fecha inicial debe ser menor que la fecha final"
        APLI_TRASERO_AVISO103 = "El nombre de la serie ya existe"
        APLI_TRASERO_AVISO103_1 = "Elija otro"
        ' The Spanish question fragments get their edge spaces back exactly as declared. Changing
        ' a space in this routine alone would alter the joined question only after a switch back
        ' from English.
        APLI_TRASERO_AVISO105_1 = "¿Se elimina la serie "
        APLI_TRASERO_AVISO105_1b = "¿Se elimina "
        APLI_TRASERO_AVISO105_2 = " de la lista?"
        APLI_TRASERO_AVISO105_3 = "¿Se elimina el gráfico "
        APLI_TRASERO_AVISO106 = "Ya existe en el Proyecto una serie de nombre"
        APLI_TRASERO_AVISO107 = "Fecha incorrecta"
        APLI_TRASERO_AVISO108 = "Precipitación incorrecta"
        APLI_TRASERO_AVISO109 = "Se perderán los datos a partir del valor erróneo"
        APLI_TRASERO_AVISO110 = "Las coordenadas UTM no son válidas"
        APLI_TRASERO_AVISO111 = "Añadir series al gráfico"
        APLI_TRASERO_AVISO112 = "¿Se borran la serie y los gráficos relacionados?"
        APLI_TRASERO_AVISO113 = "La serie no es del tipo de datos requerido"
        APLI_TRASERO_AVISO114 = "La serie no está dentro de los límites del modelo o no tiene datos"
        APLI_TRASERO_AVISO115 = "Al menos una de las series debe ser completa"
        APLI_TRASERO_AVISO116 = "No son correctas las coordenadas de la serie"
        APLI_TRASERO_AVISO117 = "La serie no es completa"
        APLI_TRASERO_AVISO150 = "No hay suficientes datos correctos para realizar el correlograma"
        APLI_TRASERO_AVISO151 = "No hay suficientes datos correctos para realizar la estadística"
        APLI_TRASERO_AVISO152 = "No se ha podido realizar la deconvolución"
        APLI_TRASERO_AVISO153 = "La estadística continuará completando estos valores con la media"
        APLI_TRASERO_AVISO154 = "No se ha podido calcular la autocorrelación"
        APLI_TRASERO_AVISO155 = "No se ha podido realizar el análisis de Fourier"
        APLI_TRASERO_AVISO156 = "No se ha podido realizar el ajuste de modelos autorregresivos"
        APLI_TRASERO_AVISO157 = "No se ha podido realizar el modelo de transferencia"
        APLI_TRASERO_AVISO158 = "No hay datos en la serie en el periodo"
        APLI_TRASERO_AVISO159 = "La optimización no converge"
        APLI_TRASERO_AVISO160 = "No se ha podido ajustar el modelo"
        APLI_TRASERO_AVISO200 = "No hay ninguna tabla que mostrar"
        APLI_TRASERO_AVISO201 = "Error en el cálculo de la ETP"
        APLI_TRASERO_AVISO202 = "Error en el cálculo de la ETR y LLU"
        APLI_TRASERO_AVISO203 = "Error en el cálculo de la INF y ESC"
        APLI_TRASERO_AVISO204 = "Los valores de temperatura máxima no pueden ser inferiores a los de mínima"

        ' The GRAFI and HERRA texts are restored in the same field order as in meLoPongaEnIngles,
        ' so the two routines can be checked against each other line by line.
        APLI_TRASERO_GRAFI_1 = "Nueva gráfica Línea"
        APLI_TRASERO_GRAFI_2 = "Tiempo"
        APLI_TRASERO_GRAFI_3 = "Conexión con"
        APLI_TRASERO_HERRA_1 = "Barras"
        APLI_TRASERO_HERRA_2 = "Correlograma cruzado de"
        APLI_TRASERO_HERRA_3 = "Correlograma cruzado"
        APLI_TRASERO_HERRA_4 = "Datos del gráfico"
        APLI_TRASERO_HERRA_5 = "Error de estimación"
        APLI_TRASERO_HERRA_6 = "Deconvolución (Error de estimación) de"
        APLI_TRASERO_HERRA_7 = "Deconvolución (Error de estimación)"
        APLI_TRASERO_HERRA_8 = "ECM"
        APLI_TRASERO_HERRA_9 = "Número de parámetros"
        APLI_TRASERO_HERRA_10 = "Función de error"
        APLI_TRASERO_HERRA_11 = "Núcleo de deconvolución"
        APLI_TRASERO_HERRA_12 = "Núcleo de deconvolución entre"
        APLI_TRASERO_HERRA_13 = "Valor"
        APLI_TRASERO_HERRA_14 = "Retraso"
        APLI_TRASERO_HERRA_15 = "Error cuadrático medio"
        APLI_TRASERO_HERRA_16 = "Simulado por deconvolución"
        APLI_TRASERO_HERRA_17 = "Simulación por deconvolución entre"
        APLI_TRASERO_HERRA_18 = "Simulación por deconvolución"
        APLI_TRASERO_HERRA_19 = "Simulado por regresión múltiple"
        APLI_TRASERO_HERRA_20 = "Simulación por regresión múltiple"
        APLI_TRASERO_HERRA_21 = "Regresión múltiple"
        APLI_TRASERO_HERRA_22 = "Coeficiente de correlación"
        APLI_TRASERO_HERRA_23 = "Coeficiente"
        APLI_TRASERO_HERRA_24 = "dependiente"
        APLI_TRASERO_HERRA_25 = "constante"
        APLI_TRASERO_HERRA_26 = "Términos de la regresión"
        APLI_TRASERO_HERRA_27 = "term. indepen."
        APLI_TRASERO_HERRA_29 = "Estadísticos de"
        APLI_TRASERO_HERRA_30 = "Estadísticos representativos"
        APLI_TRASERO_HERRA_31 = "RESULTADOS"
        APLI_TRASERO_HERRA_32 = "Resultados"
        APLI_TRASERO_HERRA_34 = "Curva normal"
        APLI_TRASERO_HERRA_35 = "Puntos singulares"
        APLI_TRASERO_HERRA_36 = "Ajuste Normal de"
        APLI_TRASERO_HERRA_37 = "Distribución normal"
        APLI_TRASERO_HERRA_38 = "Probabilidad"
        APLI_TRASERO_HERRA_39 = "Año más seco"
        APLI_TRASERO_HERRA_40 = "Año tipo seco"
        APLI_TRASERO_HERRA_41 = "Año tipo medio"
        APLI_TRASERO_HERRA_42 = "Año tipo húmedo"
        APLI_TRASERO_HERRA_43 = "Año más húmedo"
        APLI_TRASERO_HERRA_44 = "Años característicos"
        APLI_TRASERO_HERRA_45 = "Desviación acumulada de"
        APLI_TRASERO_HERRA_46 = "Desviación acumulada repecto a la media"
        APLI_TRASERO_HERRA_47 = "Medias móviles"
        APLI_TRASERO_HERRA_48 = "Medias móviles de"
        APLI_TRASERO_HERRA_49 = "Diferenciación de orden"
        APLI_TRASERO_HERRA_50 = "Autocorrelograma de"
        APLI_TRASERO_HERRA_51 = "Autocorrelograma"
        APLI_TRASERO_HERRA_52 = "Ventana"
        APLI_TRASERO_HERRA_53 = "Espectro de densidad"
        APLI_TRASERO_HERRA_54 = "Espectro de densidad (suavizado)"
        APLI_TRASERO_HERRA_55 = "Periodograma acumulado"
        APLI_TRASERO_HERRA_56 = "Periodograma acumulado de"
        APLI_TRASERO_HERRA_57 = "Periodograma"
        APLI_TRASERO_HERRA_58 = "Generación sintética"
        APLI_TRASERO_HERRA_59 = "armónicos"
        APLI_TRASERO_HERRA_60 = "Modelo"
        APLI_TRASERO_HERRA_61 = "Modelo de transferencia"
        APLI_TRASERO_HERRA_62 = "Error de estimación (ECM)"
        APLI_TRASERO_HERRA_63 = "Coeficiente de agotamiento"
        APLI_TRASERO_HERRA_63_2 = "Coeficiente de almacenamiento"
        APLI_TRASERO_HERRA_64 = "Deconvolución"
        APLI_TRASERO_HERRA_65 = "Superficie"
        APLI_TRASERO_HERRA_66 = "Fracción de recarga"
        APLI_TRASERO_HERRA_67 = "Infiltración media"
        APLI_TRASERO_HERRA_68 = "Salidas medias reales (Manantial)"
        APLI_TRASERO_HERRA_69 = "Salidas medias calculadas (Manan.)"
        APLI_TRASERO_HERRA_70 = "Completando serie..."
        APLI_TRASERO_HERRA_71 = "Iniciando el completado"
        APLI_TRASERO_HERRA_72 = "completada con"
        APLI_TRASERO_HERRA_73 = "datos completados"
        APLI_TRASERO_HERRA_74 = "Se han completado"
        APLI_TRASERO_HERRA_75 = "No se ha completado ningún dato"
        APLI_TRASERO_HERRA_76 = "Agrupando la serie..."
        APLI_TRASERO_HERRA_77 = "No hay datos en la serie..."
        APLI_TRASERO_HERRA_79 = "El archivo no es correcto"
        APLI_TRASERO_HERRA_80 = "Comp. media total"
        APLI_TRASERO_HERRA_81 = "Comp. medias periódicas"
        APLI_TRASERO_HERRA_82 = "Comp. inversa de distancia al cuadrado"
        APLI_TRASERO_HERRA_83 = "Comp. interpolación lineal"
        APLI_TRASERO_HERRA_84 = "Comp. regresión simple"
        APLI_TRASERO_HERRA_85 = "Comp. regresión multiple"
        APLI_TRASERO_HERRA_86 = "Comp. con "
        APLI_TRASERO_HERRA_87 = "Modelo ARMAX"
        APLI_TRASERO_HERRA_88 = "Autorregresivos"
        APLI_TRASERO_HERRA_89 = "Externos"
        APLI_TRASERO_HERRA_101 = "Aportaciones totales"
        APLI_TRASERO_HERRA_102 = "Explotaciones medias"
        APLI_TRASERO_HERRA_103 = "Incorporación al acuífero"

        APLI_TRASERO_GRAFI_TOOLTIP1 = "Vista gráfico completo"
        APLI_TRASERO_GRAFI_TOOLTIP2 = "Exportar imagen..."
        APLI_TRASERO_GRAFI_TOOLTIP3 = "Volver a dibujar"
        APLI_TRASERO_GRAFI_TOOLTIP4 = "Cambiar parámetros de visualización..."
        APLI_TRASERO_GRAFI_TOOLTIP5 = "Vista anterior"
        APLI_TRASERO_GRAFI_TOOLTIP6 = "Vista siguiente"
        APLI_TRASERO_GRAFI_TOOLTIP7 = "Ver número de datos disponibles"

        ' These assignments restore exactly the names the arrays were declared with. After a round
        ' trip through English, aMeses and aMesesLargo are back to their startup content.
        aMeses(1) = "Ene"
        aMeses(2) = "Feb"
        aMeses(3) = "Mar"
        aMeses(4) = "Abr"
        aMeses(5) = "May"
        aMeses(6) = "Jun"
        aMeses(7) = "Jul"
        aMeses(8) = "Ago"
        aMeses(9) = "Sep"
        aMeses(10) = "Oct"
        aMeses(11) = "Nov"
        aMeses(12) = "Dic"
        aMesesLargo(1) = "Enero"
        aMesesLargo(2) = "Febrero"
        aMesesLargo(3) = "Marzo"
        aMesesLargo(4) = "Abril"
        aMesesLargo(5) = "Mayo"
        aMesesLargo(6) = "Junio"
        aMesesLargo(7) = "Julio"
        aMesesLargo(8) = "Agosto"
        aMesesLargo(9) = "Septiembre"
        aMesesLargo(10) = "Octubre"
        aMesesLargo(11) = "Noviembre"
        aMesesLargo(12) = "Diciembre"

        aTipo_Repre(0) = "ninguna"
        aTipo_Repre(1) = "líneas"
        aTipo_Repre(2) = "barras"
        aTipo_Repre(3) = "puntos"
        aTipo_Repre(4) = "circunferencias"

        aTipo_Serie(0) = "ninguna"
        aTipo_Serie(1) = "temporal"
        aTipo_Serie(2) = "XY"

        ' This sequence repeats the declared array element by element. After a round trip through
        ' English, aTipo_Serie_Temporal holds its startup labels again and EnumToString(Caudal)
        ' returns "caudal" once more.
        aTipo_Serie_Temporal(0) = "ninguna"
        aTipo_Serie_Temporal(1) = "precipitación"
        aTipo_Serie_Temporal(2) = "temperatura"
        aTipo_Serie_Temporal(3) = "evapotranspiración"
        aTipo_Serie_Temporal(4) = "escorrentía"
        aTipo_Serie_Temporal(5) = "piezometría"
        aTipo_Serie_Temporal(6) = "nivel"
        aTipo_Serie_Temporal(7) = "caudal"
        aTipo_Serie_Temporal(8) = "extracciones"
        aTipo_Serie_Temporal(9) = "aportaciones"
        aTipo_Serie_Temporal(10) = "demandas"
        aTipo_Serie_Temporal(11) = "dotaciones"
        aTipo_Serie_Temporal(12) = "calidad"
        aTipo_Serie_Temporal(13) = "humedad"
        aTipo_Serie_Temporal(14) = "velocidad"
        aTipo_Serie_Temporal(15) = "otro tipo"

        ' The hydrological-year label keeps its accent and space here, and
        ' EnumToString(Tratamiento_Temporal.año_hidro) returns it from slot 4.
        aTratamiento_Temporal(0) = "nulo"
        aTratamiento_Temporal(1) = "diario"
        aTratamiento_Temporal(2) = "mensual"
        aTratamiento_Temporal(3) = "anual"
        aTratamiento_Temporal(4) = "año hidrológico"
    End Sub

#End Region

End Module
