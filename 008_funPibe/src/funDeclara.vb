''' <summary>
''' Holds the declarations the rest of the library shares: two enumerations, a measurement structure
''' with a comparer that orders readings by time, a version constant and a set of public text
''' labels. The labels are public mutable fields that start out in Spanish. Assigning
''' IdiomaDeLaLibreria runs cambiaIdioma, which picks the English or Spanish routine to rewrite the
''' labels and then hands the language on to brimeTec and funCroquis. Any language code other than
''' the two handled falls back to Spanish. EnumToString turns a metodo_interpreta value into a
''' display name by indexing a private array whose order must follow the enum's numeric values.
''' </summary>
Public Module funDeclara

#Region " Enumerados "
	' ============================================================================
	' ENUNERADOS:
	' formas de devolver datos al interior de los objetos
	' funciones de estado de los objetos
	' opciones de la barra de herramientas
	' ============================================================================
	' enumerado para saber el tipo de registro que se esta colocando
	' en los controles de la web en la que esta situado el visor
	Public Enum registroDesdeBD
		''' <summary>
		''' Members carry explicit numbers, so each keeps its value if members are added or
		''' reordered; the gap between 2 and 11 means the values are not a contiguous range and
		''' cannot serve as array indexes.
		''' </summary>
		R_ENSAYO_ABRIR = 1
		R_ENSAYO_IMPORTAR = 2
		R_TOMA_SELEC = 11
	End Enum
	' enumerado para los tipos de métodos de interpretación
	Public Enum metodo_interpreta
		''' <summary>
		''' The numeric values 0 to 3 are the indexes EnumToString uses into aTipo_Metodo, so a new
		''' member needs a matching array entry and Case branch or it will be shown as Theis.
		''' </summary>
		Theis = 0
		Hantush = 1
		Neuman = 2
		Thiem = 3
    End Enum
    ''' <summary>
    ''' IComparer for boxed oMedida values that orders them by ascending Minu, usable with the
    ''' non-generic sorts such as Array.Sort or ArrayList.Sort.
    ''' </summary>
    Public Class comparaMedidas
        Implements IComparer
        ''' <summary>
        ''' Returns 1, -1 or 0 from the two Minu times; for example Minu 5 against Minu 2 gives 1,
        ''' so the first item sorts after the second.
        ''' </summary>
        Public Function Compare(x As Object, y As Object) As Integer Implements System.Collections.IComparer.Compare
            ' Starting at 0 means that equal times, and any pair where either argument is not an
            ' oMedida, compare as equal instead of throwing.
            Dim fResul As Integer = 0
            ' And evaluates both TypeOf tests; Nothing fails TypeOf, so a null argument also
            ' yields 0.
            If TypeOf x Is oMedida And TypeOf y Is oMedida Then
                ' CType unboxes the structure, and Single widens to Double without loss, so the
                ' result is the same as comparing the Single values directly.
                Dim fX As Double = CType(x, oMedida).Minu
                Dim fY As Double = CType(y, oMedida).Minu
                ' If either time is NaN both comparisons are false and the pair is reported as
                ' equal.
                If fX > fY Then
                    fResul = 1
                ElseIf fX < fY Then
                    fResul = -1
                End If
            End If
            ' The result is only ever -1, 0 or 1, never a difference of the times, so no
            ' subtraction can overflow.
            Return fResul
        End Function
    End Class
#End Region
	Public Const N_VERSION As Integer = 320 ' Pibe 3.2
	''' <summary>
	''' Value type holding one reading; it is copied on assignment and on boxing, so an item read
	''' from an ArrayList or a List(Of oMedida) is a copy and changing its fields does not change
	''' the stored item.
	''' </summary>
	Public Structure oMedida
        ''' <summary>
        ''' Sort key used by comparaMedidas.
        ''' </summary>
        Public Minu As Single ' tiempo en minutos
        ''' <summary>
        ''' Nullable so a reading can have a time with no drawdown value; HasValue must be checked
        ''' before reading Value.
        ''' </summary>
        Public Nivel As Nullable(Of Single) ' descenso en metros
        ''' <summary>
        ''' Nothing in a new structure until assigned.
        ''' </summary>
        Public Observa As String ' posibles indicaciones sobre esa medida
        ''' <summary>
        ''' False in a new structure until assigned.
        ''' </summary>
        Public Util As Boolean
    End Structure

#Region " Variables para las etiquetas "
	' textos para barra de herramientas, contextuales y menús
	Public APLI_PIBE_NUEVOENSAYO As String = "Nuevo ensayo de bombeo"
	''' <summary>
	''' These fields start with Spanish text, matching the initial sIdioma of es-ES, and are
	''' rewritten in place by the language routines below; code that copied a label earlier keeps
	''' the old text.
	''' </summary>
	Public APLI_PIBE_ABRIRENSAYO As String = "Abrir ensayo de bombeo"
	Public APLI_PIBE_GUARDARENSAYO As String = "Guardar ensayo de bombeo"
	Public APLI_PIBE_GUARDARENSAYOCOMO As String = "Guardar ensayo de bombeo como"
	Public APLI_PIBE_IMPORTAENSAYO As String = "Importar ensayo"
    Public APLI_PIBE_OPTIMIZAR As String = "Interpretación automática"
    ''' <summary>
    ''' Has no spaces in either language, unlike the other labels.
    ''' </summary>
    Public APLI_PIBE_NOMBRE_ENSAYO As String = "EnsayoBombeo"

	Public APLI_PIBE_ITEM_PUNTO As String = "punto"
	Public APLI_PIBE_ITEM_DISTANCIA As String = "distancia"
	Public APLI_PIBE_ITEM_POZODEBOMBEO As String = "pozo de bombeo"
	''' <summary>
	''' Differs from the label above only by the missing "de"; the English routine gives both the
	''' same text.
	''' </summary>
	Public APLI_PIBE_ITEM_POZOBOMBEO As String = "pozo bombeo"
	Public APLI_PIBE_ITEM_PIEZOMETRO As String = "piezómetro"
	Public APLI_PIBE_ITEM_INICIO As String = "inicio bombeo"
	Public APLI_PIBE_ITEM_HORAS As String = "horas"
	Public APLI_PIBE_ITEM_MINUTOS As String = "minutos"
	Public APLI_PIBE_ITEM_SEGUNDOS As String = "segundos"
	Public APLI_PIBE_ITEM_TRASMISI As String = "transmisividad"
	Public APLI_PIBE_ITEM_ALMACENA As String = "coeficiente de almacenamiento"
	Public APLI_PIBE_ITEM_ENSAYO As String = "Ensayo de bombeo"
	Public APLI_PIBE_ITEM_ENSAYOS As String = "ensayos"
	Public APLI_PIBE_ITEM_INTERPRETA As String = "interpretación"
    Public APLI_PIBE_ITEM_BOMBEO As String = "Bombeo"
    Public APLI_PIBE_ITEM_ESCALON As String = "escalón"
    Public APLI_PIBE_ITEM_DEPRESION As String = "depresión"
    Public APLI_PIBE_ITEM_ITERA As String = "Iteración"
    Public APLI_PIBE_ITEM_ITERAS As String = "Iteraciones"
    ''' <summary>
    ''' The acronym itself changes with the language, becoming SAE in English.
    ''' </summary>
    Public APLI_PIBE_ITEM_ECM As String = "ECM"
    Public APLI_PIBE_ITEM_INCREMENTO As String = "Incremento"
    Public APLI_PIBE_ITEM_RE As String = "Radio eficaz"
    Public APLI_PIBE_ITEM_FC As String = "Factor de capacidad"
    Public APLI_PIBE_ITEM_NOCICLICO As String = "No cíclico"
    Public APLI_PIBE_ITEM_CICLICO As String = "Cíclico"

	Public APLI_PIBE_UNIS_METROS As String = "metros"

	Public APLI_PIBE_ROTU_ACERCA As String = "Acerca de Pibe"
	Public APLI_PIBE_ROTU_PROMURO As String = "Profundidad del muro"
    Public APLI_PIBE_ROTU_OBSERVA As String = "Observaciones"

    Public APLI_PIBE_ROTU_VISTA As String = "Vista PIBE"

    Public APLI_PIBE_ROTU_CAUDALBOMBEO As String = "Caudal de bombeo"
    Public APLI_PIBE_ROTU_CAUDALSIN As String = "Caudal de surgencia sin bombeo"
    Public APLI_PIBE_ROTU_CAUDALCON As String = "Caudal de surgencia con bombeo"

    Public APLI_PIBE_ROTU_MANANTIAL As String = "Medidas en el manantial"
    Public APLI_PIBE_ROTU_VOLALMA As String = "Volumen por encima de la cota del manantial"

	Public APLI_PIBE_TOOLTIP1 As String = "Fijar parámetro"
	Public APLI_PIBE_TOOLTIP2 As String = "Fijar escala"
    Public APLI_PIBE_TOOLTIP3 As String = "Utilizado/s en interpretación"

	Public APLI_PIBE_AVISO001 As String = "Selección de ensayo de bombeo"
	Public APLI_PIBE_AVISO002 As String = "Selección del pozo de bombeo"
	Public APLI_PIBE_AVISO003 As String = "Selección de piezómetro"

    Public APLI_PIBE_AVISO80 As String = "El Ensayo ha cambiado"
    Public APLI_PIBE_AVISO81 As String = "La interpretación del ensayo ha cambiado"
    Public APLI_PIBE_AVISO82 As String = "No se ha grabado el Ensayo actual en la BD"
    Public APLI_PIBE_AVISO83 As String = "Cargando ensayo"

	Public APLI_PIBE_AVISO84 As String = "Creando tablas de la nueva BD"
	Public APLI_PIBE_AVISO85 As String = "Cargando tablas en la nueva BD"

	Public APLI_PIBE_AVISO86 As String = "El punto ya está incluido en la lista"

	''' <summary>
	''' The two fragments read as the opening and closing of one sentence with a count between them.
	''' </summary>
	Public APLI_PIBE_AVISO104_1 As String = "Debe haber un mínimo de"
	Public APLI_PIBE_AVISO104_2 As String = "medidas de descenso"
	Public APLI_PIBE_AVISO105 As String = "Los parametros A, B y n no pueden ser negativos"

	''' <summary>
	''' Three fragments of one message, read with a place after the first and a date after the
	''' second.
	''' </summary>
	Public APLI_PIBE_AVISO110_1 As String = "El aforo en"
	Public APLI_PIBE_AVISO110_2 As String = "y fecha"
	Public APLI_PIBE_AVISO110_3 As String = "ya existe en la BD"
	Public APLI_PIBE_AVISO111 As String = "No puede continuar el proceso de grabación del ensayo"
	Public APLI_PIBE_AVISO112 As String = "Error de duplicidad en la BD"
	Public APLI_PIBE_AVISO113 As String = "Errores en la grabación"
	Public APLI_PIBE_AVISO114 As String = "Puede que alguna tabla no se haya grabado correctamente"

	''' <summary>
	''' The two halves of one notice, each kept as its own field.
	''' </summary>
	Public APLI_PIBE_AVISO115_1 As String = "Se va a grabar con el mismo nombre que el original"
	Public APLI_PIBE_AVISO115_2 As String = "en el cuadro de texto inferior este se puede cambiar"
    Public APLI_PIBE_AVISO116 As String = "¿Continuar con la réplica del ensayo?"
    Public APLI_PIBE_AVISO117 As String = "Guardar réplica del ensayo"

    Public APLI_PIBE_AVISO118_1 As String = "Rellenar primero el régimen de bombeo"
    Public APLI_PIBE_AVISO118_2 As String = "incluido el tiempo de recuperación"

	Public APLI_PIBE_AVISO135_1 As String = "Los datos introducidos para la simulación"
	Public APLI_PIBE_AVISO135_2 As String = "no son correctos"

	Public APLI_PIBE_AVISO147 As String = "Interpretando datos..."
    Public APLI_PIBE_AVISO148 As String = "Iniciando la interpretación"
    Public APLI_PIBE_AVISO149 As String = "No son correctos los tiempos de bombeo"
    Public APLI_PIBE_AVISO150 As String = "Los parámetros introducidos para el cálculo no son correctos"
    Public APLI_PIBE_AVISO151 As String = "La interpretación no converge"
    Public APLI_PIBE_AVISO152 As String = "Simulando..."
    Public APLI_PIBE_AVISO155 As String = "Cálculo del error"

	Public APLI_PIBE_AVISO159 As String = "Descensos medidos"
	Public APLI_PIBE_AVISO160 As String = "Descensos teóricos"
    Public APLI_PIBE_AVISO161 As String = "Curva de simulación"
    Public APLI_PIBE_AVISO162 As String = "puntos seleccionados"
    Public APLI_PIBE_AVISO163 As String = "La simulación temporal no es compatible con el régimen permanente"

    Public APLI_PIBE_AVISO211 As String = "Interpretación por"
    Public APLI_PIBE_AVISO212 As String = "Medidas en Pozo de Bombeo"
    Public APLI_PIBE_AVISO213 As String = "Medidas en Piezómetro"
    Public APLI_PIBE_AVISO214 As String = "Afección a manantial"

    Public APLI_PIBE_AVISO215 As String = "Volumen al inicio de la simulación"
    Public APLI_PIBE_AVISO216 As String = "Volumen al final por encima del manantial"
    Public APLI_PIBE_AVISO217 As String = "Diferencia (Salidas del acuífero)"
    Public APLI_PIBE_AVISO218 As String = "Volumen drenado por el manantial"
    Public APLI_PIBE_AVISO219 As String = "Volumen extraido por bombeo"
    Public APLI_PIBE_AVISO220 As String = "Total salidas"

    Public APLI_PIBE_AVISO224 As String = "Datos simulados"

#End Region

#Region " Función para pasar el enumerado del método de interpretación a una cadena comprensible "
    ''' <summary>
    ''' Private; its order must match metodo_interpreta values 0 to 3. Both language routines write
    ''' the same four names back, so method names do not change with language.
    ''' </summary>
    Private aTipo_Metodo() As String = {"Theis", "Hantush", "Neuman", "Thiem"}

    ''' <summary>
    ''' Maps values 0 to 3 to their array entry. An enum variable can hold any Integer, so other
    ''' values, such as CType(7, metodo_interpreta), fall to Case Else and return Theis rather than
    ''' raising an index error.
    ''' </summary>
    Public Function EnumToString(ByVal eseItem As metodo_interpreta) As String
        ' Select Case on the enum compares its underlying Integer with the literals 0 to 3.
        Select Case eseItem
            Case 0
                Return aTipo_Metodo(0)
            Case 1
                Return aTipo_Metodo(1)
            Case 2
                Return aTipo_Metodo(2)
            Case 3
                Return aTipo_Metodo(3)
            Case Else
                Return aTipo_Metodo(0)
        End Select
    End Function
#End Region

#Region "Propiedades de la libería"
	' para la internacionalización
    Private sIdioma As String = "es-ES"
    ''' <summary>
    ''' Setting a different value triggers cambiaIdioma; setting the current value does nothing, so
    ''' the labels are not rewritten.
    ''' </summary>
    Public Property IdiomaDeLaLibreria() As String
        Get
            Return sIdioma
        End Get
        Set(ByVal value As String)
            ' Since sIdioma starts as es-ES and the labels start in Spanish, assigning es-ES at
            ' start is a no-op. Assigning Nothing passes this test, because Nothing compares as an
            ' empty string, and ends up as es-ES through the fallback in cambiaIdioma.
            If sIdioma <> value Then
                ' The field must be set before cambiaIdioma runs, because that routine reads
                ' sIdioma rather than taking the value as a parameter.
                sIdioma = value
                ' Runs inside the setter, so the labels and the two other libraries are updated
                ' before the assignment returns.
                cambiaIdioma()
            End If
        End Set
    End Property
    ''' <summary>
    ''' Rewrites every public label for sIdioma and then passes the language on to brimeTec and
    ''' funCroquis. Labels already copied into controls keep their old text; only reads made after
    ''' the change see the new language.
    ''' </summary>
    Private Sub cambiaIdioma()
        ' Stays True only for a supported code; it stops the outer call from passing the language
        ' on a second time after the fallback.
        Dim bIdiomaCorrecto As Boolean = True
        ' Codes are matched as whole strings, so values such as en-GB or es go to Case Else.
        Select Case sIdioma
            Case "en-US"            ' Inglés de estados unidos - idioma base
                meLoPongaEnIngles()
            Case "es-ES"            ' Español de España
                meLoPongaEnEspañol()
            ' Fallback trace: for fr-FR, sIdioma becomes es-ES and the recursive call applies the
            ' Spanish labels and passes es-ES to brimeTec and funCroquis. Back here the flag turns
            ' False, so the lines below do not repeat that. Afterwards IdiomaDeLaLibreria reads
            ' es-ES, not the value that was assigned.
            Case Else
                ' Must be set before the recursive call, or that call would reach Case Else again
                ' and recurse without end.
                sIdioma = "es-ES"
                cambiaIdioma()
                bIdiomaCorrecto = False
        End Select
        ' brimeTec and funCroquis only receive a code this routine accepted.
        If bIdiomaCorrecto Then
            ' Runs after this module's labels have been rewritten.
            brimeTec.IdiomaDeLaLibreria = sIdioma
            funCroquis.IdiomaDeLaLibreria = sIdioma
        End If
    End Sub
    ''' <summary>
    ''' Assigns the English text to each label. A label added to the region above needs a line here
    ''' and in meLoPongaEnEspañol, or it keeps whatever text the last language left.
    ''' </summary>
    Private Sub meLoPongaEnIngles()
        APLI_PIBE_NUEVOENSAYO = "New pumping test"
        APLI_PIBE_ABRIRENSAYO = "Open pumping test"
        APLI_PIBE_GUARDARENSAYO = "Save pumping test"
        APLI_PIBE_GUARDARENSAYOCOMO = "Save pumping test as"
        APLI_PIBE_IMPORTAENSAYO = "Import test"
        APLI_PIBE_OPTIMIZAR = "Automatic interpretation"
        APLI_PIBE_NOMBRE_ENSAYO = "PumpingTest"

        APLI_PIBE_ITEM_PUNTO = "point"
        APLI_PIBE_ITEM_DISTANCIA = "distance"
        APLI_PIBE_ITEM_POZODEBOMBEO = "pumping well"
        ' Both Spanish forms map to the same English text.
        APLI_PIBE_ITEM_POZOBOMBEO = "pumping well"
        APLI_PIBE_ITEM_PIEZOMETRO = "piezometer"
        APLI_PIBE_ITEM_INICIO = "start pumping"
        APLI_PIBE_ITEM_HORAS = "hours"
        APLI_PIBE_ITEM_MINUTOS = "minutes"
        APLI_PIBE_ITEM_SEGUNDOS = "seconds"
        APLI_PIBE_ITEM_TRASMISI = "transmissivity"
        APLI_PIBE_ITEM_ALMACENA = "storativity"
        APLI_PIBE_ITEM_ENSAYO = "Pumping test"
        APLI_PIBE_ITEM_ENSAYOS = "tests"
        APLI_PIBE_ITEM_INTERPRETA = "interpretation"
        APLI_PIBE_ITEM_BOMBEO = "Pumping"
        APLI_PIBE_ITEM_ESCALON = "step"
        APLI_PIBE_ITEM_DEPRESION = "depression"
        APLI_PIBE_ITEM_ITERA = "Iteration"
        APLI_PIBE_ITEM_ITERAS = "Iterations"
        APLI_PIBE_ITEM_ECM = "SAE"
        APLI_PIBE_ITEM_INCREMENTO = "Threshold"
        APLI_PIBE_ITEM_RE = "Efficient radius"
        APLI_PIBE_ITEM_FC = "Capacity factor"
        APLI_PIBE_ITEM_NOCICLICO = "Not cyclic"
        APLI_PIBE_ITEM_CICLICO = "Cyclic"

        APLI_PIBE_UNIS_METROS = "meters"

        APLI_PIBE_ROTU_ACERCA = "About Pibe"
        APLI_PIBE_ROTU_PROMURO = "Depth of the bottom"
        APLI_PIBE_ROTU_OBSERVA = "Comments"

        APLI_PIBE_ROTU_VISTA = "PIBE View"

        APLI_PIBE_ROTU_CAUDALBOMBEO = "Pumping Flow rate"
        APLI_PIBE_ROTU_CAUDALSIN = "Spring flow rate without pumping"
        APLI_PIBE_ROTU_CAUDALCON = "Spring flow rate with pumping"

        APLI_PIBE_ROTU_MANANTIAL = "Measures at the spring"
        APLI_PIBE_ROTU_VOLALMA = "Volume above the level of the spring"

        APLI_PIBE_TOOLTIP1 = "Block parameter"
        APLI_PIBE_TOOLTIP2 = "Block scale"
        APLI_PIBE_TOOLTIP3 = "Used in interpretation"

        APLI_PIBE_AVISO001 = "Selection of pumping test"
        APLI_PIBE_AVISO002 = "Selection of pumping well"
        APLI_PIBE_AVISO003 = "Selection of piezometer"

        APLI_PIBE_AVISO80 = "The Test has changed"
        APLI_PIBE_AVISO81 = "The interpretation of the test has changed"
        APLI_PIBE_AVISO82 = "Not recorded the current Test in database"
        APLI_PIBE_AVISO83 = "Loading Test"

        APLI_PIBE_AVISO84 = "Creating tables of the new DB"
        APLI_PIBE_AVISO85 = "Loading tables of the new DB"

        APLI_PIBE_AVISO86 = "The well is already included in the list"

        APLI_PIBE_AVISO104_1 = "There must be a minimun of"
        APLI_PIBE_AVISO104_2 = "drawdown measures"
        APLI_PIBE_AVISO105 = "A, B y n parameters can not be negative"

        APLI_PIBE_AVISO110_1 = "The gauge at"
        APLI_PIBE_AVISO110_2 = "and date"
        APLI_PIBE_AVISO110_3 = "already exists in the BD"
        APLI_PIBE_AVISO111 = "Unable to continue the recording process of the test"
        APLI_PIBE_AVISO112 = "Duplicity error in the BD"
        APLI_PIBE_AVISO113 = "Errors recording"
        APLI_PIBE_AVISO114 = "Some tables may have recording errors"

        APLI_PIBE_AVISO115_1 = "The test will be saved with the same name as the original"
        APLI_PIBE_AVISO115_2 = "the name can be changed in the text box at the bottom"
        APLI_PIBE_AVISO116 = "Continuing with the replica of the test?"
        APLI_PIBE_AVISO117 = "Save replica of the test"

        APLI_PIBE_AVISO118_1 = "The pumping regime must be filled in first place"
        APLI_PIBE_AVISO118_2 = "including the recovery time"

        APLI_PIBE_AVISO135_1 = "The data entered for the simulation"
        APLI_PIBE_AVISO135_2 = "are not correct"

        APLI_PIBE_AVISO147 = "Interpreting data..."
        APLI_PIBE_AVISO148 = "Starting interpretation"
        APLI_PIBE_AVISO149 = "The pumping times are not correct"
        APLI_PIBE_AVISO150 = "The parameters introduced for calculation are not correct"
        APLI_PIBE_AVISO151 = "Interpretation does not converge"
        APLI_PIBE_AVISO152 = "Simulation..."
        APLI_PIBE_AVISO155 = "Error calculation"

        APLI_PIBE_AVISO159 = "Real drawdown"
        APLI_PIBE_AVISO160 = "Theoretical drawdown"
        APLI_PIBE_AVISO161 = "Simulation curve"
        APLI_PIBE_AVISO162 = "points selected"
        APLI_PIBE_AVISO163 = "Time simulation does not support steady state"

        APLI_PIBE_AVISO211 = "Interpretation using"
        APLI_PIBE_AVISO212 = "Measures in Pumping Well"
        APLI_PIBE_AVISO213 = "Measures in Piezometer"
        APLI_PIBE_AVISO214 = "Affection by pumping to springs"

        APLI_PIBE_AVISO215 = "Volume at the start of simulation"
        APLI_PIBE_AVISO216 = "Final volume over the spring"
        APLI_PIBE_AVISO217 = "Gap (Output aquifer)"
        APLI_PIBE_AVISO218 = "Volume drained by the spring"
        APLI_PIBE_AVISO219 = "Pumped out volume"
        APLI_PIBE_AVISO220 = "Total output"

        APLI_PIBE_AVISO224 = "Simulated data"

        ' Method names stay the same in English; these lines write the array with the values it
        ' already holds.
        aTipo_Metodo(0) = "Theis"
        aTipo_Metodo(1) = "Hantush"
        aTipo_Metodo(2) = "Neuman"
        aTipo_Metodo(3) = "Thiem"
    End Sub
    ''' <summary>
    ''' Writes the Spanish text. It runs both when es-ES is chosen and, through the recursive call,
    ''' as the fallback for an unsupported code.
    ''' </summary>
    Private Sub meLoPongaEnEspañol()
        APLI_PIBE_NUEVOENSAYO = "Nuevo ensayo de bombeo"
        APLI_PIBE_ABRIRENSAYO = "Abrir ensayo de bombeo"
        APLI_PIBE_GUARDARENSAYO = "Guardar ensayo de bombeo"
        APLI_PIBE_GUARDARENSAYOCOMO = "Guardar ensayo de bombeo como"
        APLI_PIBE_IMPORTAENSAYO = "Importar ensayo"
        APLI_PIBE_OPTIMIZAR = "Interpretación automática"
        APLI_PIBE_NOMBRE_ENSAYO = "EnsayoBombeo"

        APLI_PIBE_ITEM_PUNTO = "punto"
        APLI_PIBE_ITEM_DISTANCIA = "distancia"
        APLI_PIBE_ITEM_POZODEBOMBEO = "pozo de bombeo"
        APLI_PIBE_ITEM_POZOBOMBEO = "pozo bombeo"
        APLI_PIBE_ITEM_PIEZOMETRO = "piezómetro"
        APLI_PIBE_ITEM_INICIO = "inicio bombeo"
        APLI_PIBE_ITEM_HORAS = "horas"
        APLI_PIBE_ITEM_MINUTOS = "minutos"
        APLI_PIBE_ITEM_SEGUNDOS = "segundos"
        APLI_PIBE_ITEM_TRASMISI = "transmisividad"
        APLI_PIBE_ITEM_ALMACENA = "coeficiente de almacenamiento"
        APLI_PIBE_ITEM_ENSAYO = "Ensayo de bombeo"
        APLI_PIBE_ITEM_ENSAYOS = "ensayos"
        APLI_PIBE_ITEM_INTERPRETA = "interpretación"
        APLI_PIBE_ITEM_BOMBEO = "Bombeo"
        APLI_PIBE_ITEM_ESCALON = "escalón"
        APLI_PIBE_ITEM_DEPRESION = "depresión"
        APLI_PIBE_ITEM_ITERA = "Iteración"
        APLI_PIBE_ITEM_ITERAS = "Iteraciones"
        APLI_PIBE_ITEM_ECM = "ECM"
        APLI_PIBE_ITEM_INCREMENTO = "Incremento"
        APLI_PIBE_ITEM_RE = "Radio eficaz"
        APLI_PIBE_ITEM_FC = "Factor de capacidad"
        APLI_PIBE_ITEM_NOCICLICO = "No cíclico"
        APLI_PIBE_ITEM_CICLICO = "Cíclico"

        APLI_PIBE_UNIS_METROS = "metros"

        APLI_PIBE_ROTU_ACERCA = "Acerca de Pibe"
        APLI_PIBE_ROTU_PROMURO = "Profundidad del muro"
        APLI_PIBE_ROTU_OBSERVA = "Observaciones"

        APLI_PIBE_ROTU_VISTA = "Vista PIBE"

        APLI_PIBE_ROTU_CAUDALBOMBEO = "Caudal de bombeo"
        APLI_PIBE_ROTU_CAUDALSIN = "Caudal de surgencia sin bombeo"
        APLI_PIBE_ROTU_CAUDALCON = "Caudal de surgencia con bombeo"

        APLI_PIBE_ROTU_MANANTIAL = "Medidas en el manantial"
        APLI_PIBE_ROTU_VOLALMA = "Volumen sobre el nivel del manantial"

        APLI_PIBE_TOOLTIP1 = "Fijar parámetro"
        APLI_PIBE_TOOLTIP2 = "Fijar escala"
        APLI_PIBE_TOOLTIP3 = "Utilizado/s en interpretación"

        APLI_PIBE_AVISO001 = "Selección de ensayo de bombeo"
        APLI_PIBE_AVISO002 = "Selección del pozo de bombeo"
        APLI_PIBE_AVISO003 = "Selección de piezómetro"

        APLI_PIBE_AVISO80 = "El Ensayo ha cambiado"
        APLI_PIBE_AVISO81 = "La interpretación del ensayo ha cambiado"
        APLI_PIBE_AVISO82 = "No se ha grabado el Ensayo actual en la BD"
        APLI_PIBE_AVISO83 = "Cargando ensayo"

        APLI_PIBE_AVISO84 = "Creando tablas de la nueva BD"
        APLI_PIBE_AVISO85 = "Cargando tablas en la nueva BD"

        APLI_PIBE_AVISO86 = "El punto ya está incluido en la lista"

        APLI_PIBE_AVISO104_1 = "Debe haber un mínimo de"
        APLI_PIBE_AVISO104_2 = "medidas de descenso"
        APLI_PIBE_AVISO105 = "Los parametros A, B y n no pueden ser negativos"

        APLI_PIBE_AVISO110_1 = "El aforo en"
        APLI_PIBE_AVISO110_2 = "y fecha"
        APLI_PIBE_AVISO110_3 = "ya existe en la BD"
        APLI_PIBE_AVISO111 = "No puede continuar el proceso de grabación del ensayo"
        APLI_PIBE_AVISO112 = "Error de duplicidad en la BD"
        APLI_PIBE_AVISO113 = "Errores en la grabación"
        APLI_PIBE_AVISO114 = "Puede que alguna tabla no se haya grabado correctamente"

        APLI_PIBE_AVISO115_1 = "Se va a grabar con el mismo nombre que el original"
        APLI_PIBE_AVISO115_2 = "en el cuadro de texto inferior este se puede cambiar"
        APLI_PIBE_AVISO116 = "¿Continuar con la réplica del ensayo?"
        APLI_PIBE_AVISO117 = "Guardar réplica del ensayo"

        APLI_PIBE_AVISO118_1 = "Rellenar primero el régimen de bombeo"
        APLI_PIBE_AVISO118_2 = "incluido el tiempo de recuperación"

        APLI_PIBE_AVISO135_1 = "Los datos introducidos para la simulación"
        APLI_PIBE_AVISO135_2 = "no son correctos"

        APLI_PIBE_AVISO147 = "Interpretando datos..."
        APLI_PIBE_AVISO148 = "Iniciando la interpretación"
        APLI_PIBE_AVISO149 = "No son correctos los tiempos de bombeo"
        APLI_PIBE_AVISO150 = "Los parámetros introducidos para el cálculo no son correctos"
        APLI_PIBE_AVISO151 = "La interpretación no converge"
        APLI_PIBE_AVISO152 = "Simulando..."
        APLI_PIBE_AVISO155 = "Cálculo del error"

        APLI_PIBE_AVISO159 = "Descensos medidos"
        APLI_PIBE_AVISO160 = "Descensos teóricos"
        APLI_PIBE_AVISO161 = "Curva de simulación"
        APLI_PIBE_AVISO162 = "puntos seleccionados"
        APLI_PIBE_AVISO163 = "La simulación temporal no es compatible con el régimen permanente"

        APLI_PIBE_AVISO211 = "Interpretación por"
        APLI_PIBE_AVISO212 = "Medidas en Pozo de Bombeo"
        APLI_PIBE_AVISO213 = "Medidas en Piezómetro"
        APLI_PIBE_AVISO214 = "Afección a manantial"

        APLI_PIBE_AVISO215 = "Volumen al inicio de la simulación"
        APLI_PIBE_AVISO216 = "Volumen al final por encima del manantial"
        APLI_PIBE_AVISO217 = "Diferencia (Salidas del acuífero)"
        APLI_PIBE_AVISO218 = "Volumen drenado por el manantial"
        APLI_PIBE_AVISO219 = "Volumen extraido por bombeo"
        APLI_PIBE_AVISO220 = "Total salidas"

        APLI_PIBE_AVISO224 = "Datos simulados"


        ' The same names as in meLoPongaEnIngles, so EnumToString returns the same result
        ' whichever language is active.
        aTipo_Metodo(0) = "Theis"
        aTipo_Metodo(1) = "Hantush"
        aTipo_Metodo(2) = "Neuman"
        aTipo_Metodo(3) = "Thiem"
    End Sub
#End Region
End Module
