' Models one element of a graph layer, either a node or an arc. Each element is a rectangle
' extended with a type, a named symbol, a fixed array of numeric variables, a list of points,
' three 12-slot volume arrays and a list of conditions. Setting TipoNodo or TipoArco seeds
' per-type defaults into the variables, so the type should be set before any loaded or edited
' values. Index then builds the element's name from the type prefix. Subclasses draw, hit-test,
' move and serialize the element, while escribeVariables and leeVariables handle the members every
' kind shares. Arc endpoints and the related node are 1-based numbers resolved through the owning
' graph (TuDeQuienEres).
#Region "Imports"

Imports funGene
Imports funGene.funMates


#End Region

Public MustInherit Class clsGrafoEle
    Inherits funGene.clsGeoRectangulo

    ''' <summary>
    ''' Owning graph layer. It resolves element numbers into elements in FichaTexto,
    ''' soyElementoFinArco and soyElementoIniArco, and the arc type setter uses it to look at an
    ''' arc's end elements.
    ''' </summary>
    Private _miGrafo As clsCapaGrafo = Nothing

#Region "Enumerados"

    ''' <summary>
    ''' Chooses between the node branch (Puntos) and the arc branch (any other value) in
    ''' NombreSegunTipo, ToString and FichaTexto.
    ''' </summary>
    Private _TipoBase As funCapas.TipoFormas

    ''' <summary>
    ''' Holds the integer value of whichever of TipoArco or TipoNodo was set last. For a
    ''' non-matching subclass it holds the Nulo value.
    ''' </summary>
    Private _TipoEle As Integer

    ''' <summary>
    ''' Meaningful only on arc subclasses; the setter forces Nulo on anything else.
    ''' </summary>
    Private _tipoArco As funGrafos.TipoArcos = funGrafos.TipoArcos.Nulo

    ''' <summary>
    ''' Meaningful only on node subclasses; the setter forces Nulo on anything else.
    ''' </summary>
    Private _tipoNodo As funGrafos.TipoNodos = funGrafos.TipoNodos.Nulo

#End Region

#Region "Propiedades generales de los elementos del grafo"

    ''' <summary>
    ''' Numeric part of the element name; the Index setter appends it to the NombreSegunTipo prefix.
    ''' </summary>
    Private _index As Integer
    Private _orden As Integer

    ''' <summary>
    ''' Set once by the full constructor and exposed read-only through Auxiliar; copiaPropiedades
    ''' also carries it over.
    ''' </summary>
    Protected bAuxiliar As Boolean

    Private bSeleccionable As Boolean

    ''' <summary>
    ''' Carries both the element name (sNombre) and the label text (miTexto), so Nombre, Texto and
    ''' IDE all depend on it being non-null.
    ''' </summary>
    Private miSimbolo As funGDI.clsSimbolo

    ''' <summary>
    ''' Label object separate from the symbol's text; it is created in the constructor and exposed
    ''' through TextoElemento.
    ''' </summary>
    Protected rotulo As funGDI.clsTexto

    Private bVerTexto As Boolean

    Private nPrior As Integer

    ''' <summary>Número de la columna de aportación o demanda correspondiente </summary>
    Private numColAportDeman As Integer
    ''' <summary>Número de Index de la Curva Característica a la que pertenece (Solo Turbinas - Elementos Agua Arriba) </summary>
    Private numCurvaCaracter As Integer
    ''' <summary>Número de Index de la Curva de Rendimiento a la que pertenece (Solo Turbinas - Elementos Agua Arriba) </summary>
    Private numCurvaRendimto As Integer

#End Region

#Region "Propiedades q se van anexo a los varios elementos y sus distintas propiedades"

    ''' <summary>Array de variables asociadas a cada elemento.</summary>
    Public Const numMaxVaris As Integer = 30
    ''' <summary>
    ''' Slot meanings depend on the element type: the TipoArco and TipoNodo setters give each slot
    ''' its default, and PuntoValor reads slots 4 and 10. Writes through Variable are
    ''' bounds-checked, reads are not.
    ''' </summary>
    Protected misVar(numMaxVaris - 1) As Single
    ''' <summary>
    ''' Only the Sondeo node default and leeVariables give these a value here; both are copied and
    ''' serialized with the variables.
    ''' </summary>
    Friend sMaterial As String = "", sPresion As String = ""

    ' Separo Condición de Expresión para qué: Con Condición voy teniendo la construcción de cada pedazo de 
    ' la función de Política de Explotación. Para el uf, voy añadiendo uni1, luego uni2....
    ' Para el ap, voy añadiendo ap1, ap2....
    ' Al final se construye la expresión, y ya no es necesario tenerla en cuenta.
    ' Me he dado cuenta de que esto es muy restrictivo. Por ejemplo, si fueran en Vol, no sería capaz de hacer lo indicado ahí arriba....

    Friend misCondiciones As New List(Of funGrafoMuni.laCondicion)

    ''' <summary>Array de expresiones booleanas que me van a dar las funciones de Explotación. Ahora mismo, son 14.</summary>
    Friend sExpreBool(13) As String
    ''' <summary>Lista de puntos para cada elemento</summary>
    Protected misValores As New List(Of PointF)

#End Region

    ''' <summary>
    ''' Eleven auxiliary slots, indices 0 to 10, reached only through VariableAux.
    ''' </summary>
    Private misVarAux(10) As Single

#Region "Propiedades para las asociaciones"

    ''' <summary>
    ''' Number of the related node, 1-based like the other element references; FichaTexto prints it
    ''' only when it is above zero, so -1 means none.
    ''' </summary>
    Private nNodoRel As Integer = -1 ' Esto es para elementos tipo Arco.

    ''' <summary>
    ''' List of associated element numbers; MisElementosAsociados hands out this same list object.
    ''' </summary>
    Private misAsociaciones As New List(Of Integer)  ' Para Elementos tipo Nodo.

#End Region

#Region "Propiedades relativas a las restricciones de los arcos"

    ''' <summary>
    ''' Twelve slots each, indices 0 to 11. Both type setters reset them to 100, 0 and 0, and
    ''' leeVariables reads at most 12 values per array.
    ''' </summary>
    Private aVolMax(11), aVolMin(11), aVolOtro(11) As Double

#End Region

#Region "Propiedades EXTERNAS"

    Public aTablas(2) As Integer

    ''' <summary>Indica si el grafo está activo.</summary>
    Public bActivo As Boolean = True

    ''' <summary>Indica si el elemento esta en edicion o no</summary>
    Public bEnEdicion As Boolean = False

    ''' <summary>Propiedad 'multi-proposito', para guardar lo que necesitemos en este objeto. Por ejemplo, para
    ''' guardar el texto del elemento del grafo, y así no tener que hacer comparaciones con un "Nombre" único</summary>
    Public Tag As Object = Nothing

    ''' <summary>
    ''' Esto es lo que me dice si PertenezcoAGrafoRestriccionesDeArcos, GrafoRestriccionesDeArcos tiene miembros asociados
    ''' </summary>
    ''' <remarks></remarks>
    Public bSeRepresenta As Boolean = True

#End Region

    Public MustOverride Sub copia(ByVal eseEleOri As clsGrafoEle)

    ''' <summary>
    ''' Copies state from another element into this one. Geometry, type fields, index, order, symbol
    ''' and label are copied only when both elements are arcs or both are nodes; everything else is
    ''' copied regardless of kind.
    ''' </summary>
    Public Sub copiaPropiedades(ByVal eseGrafoEle As clsGrafoEle)
        Dim bArcoNodo As Boolean

        ' VB's And binds tighter than Or, so this reads as (both arcs) Or (both nodes).
        bArcoNodo = TypeOf Me Is clsGrafoEleArco And TypeOf eseGrafoEle Is clsGrafoEleArco _
                    Or TypeOf Me Is clsGrafoEleNodo And TypeOf eseGrafoEle Is clsGrafoEleNodo

        ' IDE is assigned through the overriding setter, which also writes the value into this
        ' element's current symbol, before that symbol is replaced further down.
        Me.IDE = eseGrafoEle.IDE
        If bArcoNodo Then
            Me.xMin = eseGrafoEle.xMin
            Me.yMin = eseGrafoEle.yMin
            Me.xMax = eseGrafoEle.xMax
            Me.yMax = eseGrafoEle.yMax
        End If
        Me.Visible = eseGrafoEle.Visible
        Me.Seleccionado = eseGrafoEle.Seleccionado

        ' Both elements end up pointing at the same graph layer object.
        Me._miGrafo = eseGrafoEle._miGrafo

        ' The type fields are copied straight into the backing fields, not through TipoArco or
        ' TipoNodo, because those setters would overwrite the variables and volume arrays with
        ' type defaults.
        If bArcoNodo Then
            Me._TipoBase = eseGrafoEle._TipoBase
            Me._TipoEle = eseGrafoEle._TipoEle
            Me._tipoArco = eseGrafoEle._tipoArco
            Me._tipoNodo = eseGrafoEle._tipoNodo

            Me._index = eseGrafoEle._index
            Me._orden = eseGrafoEle._orden
        End If
        Me.bAuxiliar = eseGrafoEle.bAuxiliar

        Me.bSeleccionable = eseGrafoEle.bSeleccionable
        If bArcoNodo Then
            ' Symbol and label are taken through clonaClase rather than by assigning the source's
            ' references.
            Me.miSimbolo = eseGrafoEle.miSimbolo.clonaClase
            Me.rotulo = eseGrafoEle.rotulo.clonaClase
        End If
        Me.bVerTexto = eseGrafoEle.bVerTexto
        Me.nPrior = eseGrafoEle.nPrior

        Me.numColAportDeman = eseGrafoEle.numColAportDeman
        Me.numCurvaCaracter = eseGrafoEle.numCurvaCaracter
        Me.numCurvaRendimto = eseGrafoEle.numCurvaRendimto

        ' Array de variables.
        ReDim Me.misVar(eseGrafoEle.misVar.Length - 1)
        ' misVar was just resized to the source's length, so a source with more or fewer than
        ' numMaxVaris slots is mirrored exactly.
        For n As Integer = 0 To eseGrafoEle.misVar.Length - 1
            Me.misVar(n) = eseGrafoEle.misVar(n)
        Next
        Me.sMaterial = eseGrafoEle.sMaterial
        Me.sPresion = eseGrafoEle.sPresion
        ' Cleared first so that repeated copies do not pile up conditions. The new list holds the
        ' same items the source list holds.
        Me.misCondiciones.Clear()
        Dim oCondi As funGrafoMuni.laCondicion
        For Each oCondi In eseGrafoEle.misCondiciones
            Me.misCondiciones.Add(oCondi)
        Next
        ' Both arrays are declared with 14 slots (0 to 13), so the source's upper bound fits this
        ' array.
        For i As Integer = 0 To eseGrafoEle.sExpreBool.GetUpperBound(0)
            Me.sExpreBool(i) = eseGrafoEle.sExpreBool(i)
        Next
        Me.misValores.Clear()
        Dim ptVal As PointF
        For Each ptVal In eseGrafoEle.misValores
            Me.misValores.Add(ptVal)
        Next

        Me.nNodoRel = eseGrafoEle.nNodoRel
        Me.misAsociaciones.Clear()
        Dim esasoc As Integer
        For Each esasoc In eseGrafoEle.misAsociaciones
            Me.misAsociaciones.Add(esasoc)
        Next

        ' All six volume arrays are declared with 12 slots, so the source lengths match this
        ' element's arrays.
        For n As Integer = 0 To eseGrafoEle.aVolMax.Length - 1
            Me.aVolMax(n) = eseGrafoEle.aVolMax(n)
        Next
        For n As Integer = 0 To eseGrafoEle.aVolMin.Length - 1
            Me.aVolMin(n) = eseGrafoEle.aVolMin(n)
        Next
        For n As Integer = 0 To eseGrafoEle.aVolOtro.Length - 1
            Me.aVolOtro(n) = eseGrafoEle.aVolOtro(n)
        Next

        Me.bActivo = eseGrafoEle.bActivo
    End Sub

    Public MustOverride Sub dibujar(ByRef draw As System.Drawing.Graphics, _
                                    ByVal areaLienzo As RectangleF, _
                                    ByVal areaReal As clsGeoRectangulo, _
                                    ByVal miLapiz As System.Drawing.Pen, _
                                    ByVal miBrocha As System.Drawing.Brush, _
                                    ByVal bEscriboTexto As Boolean, _
                                    ByVal nFactorTam As Single, _
                                    ByVal nModo As Integer, _
                                    Optional ByVal nDist As Single = 0)

    ''' <summary>
    ''' Builds a multi-line description: name, kind and readable type, then for arcs the names of
    ''' the start and end elements, and the related node when there is one. Element numbers are
    ''' 1-based, so number 3 is read from the graph item at position 2.
    ''' </summary>
    Public Function FichaTexto() As String
        Dim sSalida As String = ""

        sSalida &= "Nombre : " & Me.Texto
        ' IIf returns Object, hence the cast. Every base type other than Puntos is labelled
        ' "Arco".
        sSalida &= vbCrLf & "Tipo : " & DirectCast(IIf(Me.TipoBase = funCapas.TipoFormas.Puntos, "Nodo", "Arco"), String) & " (" & Me.ToString & ") "
        Dim nElem As Integer, sInfElem As String

        If TipoBase = funCapas.TipoFormas.Lineas Then
            nElem = CType(Me, clsGrafoEleArco).ElementoInicial
            ' The If operator evaluates only the chosen branch, so an undefined endpoint (0) never
            ' touches the graph list and shows "(Sin definir)".
            sInfElem = If(nElem > 0, CType(Me.TuDeQuienEres.Item(nElem - 1), clsGrafoEle).Nombre, "(Sin definir)")
            sSalida &= vbCrLf & "Salida : " & sInfElem
            nElem = CType(Me, clsGrafoEleArco).ElementoFinal
            sInfElem = If(nElem > 0, CType(Me.TuDeQuienEres.Item(nElem - 1), clsGrafoEle).Nombre, "(Sin definir)")
            sSalida &= vbCrLf & "Entrada : " & sInfElem
        End If

        ' Final nodes and mandatory-conduction arcs never show a receiving node. An arc's node
        ' type is Nulo and a node's arc type is Nulo, so only the test for its own kind matters.
        If Me.TipoNodo <> funGrafos.TipoNodos.Nodo_final And Me.TipoArco <> funGrafos.TipoArcos.Conduccion_obligatoria Then
            nElem = Me.NodoRelacionado
            If nElem > 0 Then
                sInfElem = IIf(nElem > 0, CType(Me.TuDeQuienEres.Item(nElem - 1), clsGrafoEle).Nombre, "(Sin definir)")
                sSalida &= vbCrLf & "Nodo receptor : " & sInfElem
            End If
        End If

        Return sSalida
    End Function

    ''' <summary>
    ''' Turns a plain Nodo into a Nodo_final and reports True; any other type is left alone and
    ''' False is returned.
    ''' </summary>
    Public Function HazmeNodoFinal() As Boolean
        If Me.TipoNodo = funGrafos.TipoNodos.Nodo Then
            Dim wNodo = funGrafos.TipoNodos.Nodo_final
            Dim miSimbolo = funGrafos.queSimboloNodo(Me.TuDeQuienEres, wNodo)

            ' Going through the TipoNodo setter also resets the node's variable defaults, priority
            ' and volume arrays, so any values set earlier on this node are lost.
            Me.TipoNodo = wNodo
            Me.Simbolo = miSimbolo
            Return True
        End If
        Return False
    End Function

    ''' <summary>
    ''' Returns the upper-case prefix the Index setter uses to build the element name; for example,
    ''' a Presa with Index 4 is named "EMBALSE_4".
    ''' </summary>
    Public Function NombreSegunTipo() As String
        If Me.TipoBase = funCapas.TipoFormas.Puntos Then
            Select Case Me.TipoNodo
                Case funGrafos.TipoNodos.Acuifero
                    Return "ACUIFERO"

                Case funGrafos.TipoNodos.Aportacion
                    Return "APORTA"

                Case funGrafos.TipoNodos.Arqueta
                    Return "ARQUETA"

                Case funGrafos.TipoNodos.Caudal_ecologico
                    Return "ECOLOGICO"

                Case funGrafos.TipoNodos.Central_hidroelectrica
                    Return "HIDROELEC"

                Case funGrafos.TipoNodos.Demanda
                    Return "DEMANDA"

                Case funGrafos.TipoNodos.Demanda_agricola
                    Return "RIEGO"

                Case funGrafos.TipoNodos.Demanda_industrial
                    Return "INDUSTRIA"

                Case funGrafos.TipoNodos.Demanda_urbana
                    Return "URBANO"

                Case funGrafos.TipoNodos.Deposito
                    Return "DEPOSITO"

                Case funGrafos.TipoNodos.Depuradora
                    Return "DEPURA"

                Case funGrafos.TipoNodos.Desaladora
                    Return "DESALA"

                Case funGrafos.TipoNodos.Evaporacion
                    Return "EVAPORA"

                Case funGrafos.TipoNodos.Humedal
                    Return "HUMEDAL"

                Case funGrafos.TipoNodos.Nodo
                    Return "NODO"

                Case funGrafos.TipoNodos.Nodo_final
                    Return "NODO_FIN"

                Case funGrafos.TipoNodos.Nulo
                    Return "NULO"

                Case funGrafos.TipoNodos.Planta_tratamiento
                    Return "PLANTA"

                Case funGrafos.TipoNodos.Potabilizadora
                    Return "POTABILIZA"

                Case funGrafos.TipoNodos.Presa
                    Return "EMBALSE"

                Case funGrafos.TipoNodos.Valvula
                    Return "VALVULA"

                Case funGrafos.TipoNodos.Sondeo
                    Return "SONDEO"

                Case funGrafos.TipoNodos.Manantial
                    Return "MANANTIAL"

                ' Node type values not listed here, and arc type values below, give "NO_DEF",
                ' which then becomes part of the name.
                Case Else
                    Return "NO_DEF"

            End Select
        Else
            Select Case Me.TipoArco
                Case funGrafos.TipoArcos.Conduccion
                    Return "CONDUC"
                Case funGrafos.TipoArcos.Conduccion_obligatoria
                    Return "C_OBLIGA"
                Case funGrafos.TipoArcos.Normal
                    Return "NORMAL"
                Case funGrafos.TipoArcos.Nulo
                    Return "NULO"
                Case funGrafos.TipoArcos.Toma
                    Return "TOMA"
                Case funGrafos.TipoArcos.Descarga_natural
                    Return "DES_NATU"
                Case funGrafos.TipoArcos.Conduccion_rio
                    Return "C_RIO"
                Case funGrafos.TipoArcos.Toma_ecologica
                    Return "T_ECO"
                Case Else
                    Return "NO_DEF"
            End Select
        End If
    End Function

    ''' <summary> Siempre está en modo estacional </summary>
    Public Sub recalculaExpresion(ByVal Periodo As Byte, ByVal TipoExp As Byte)
        ' Rebuilds one slot of sExpreBool from the conditions matching both Periodo and TipoExp,
        ' joining their running numbers rather than their contents. With three matches and TipoExp
        ' 11, the units digit is 1 and the result is "1 y 2 y 3"; with TipoExp 12 it is "1 o 2 o
        ' 3".
        Dim nContador As Integer
        Dim sSalida As String = ""
        For Each oCondi As funGrafoMuni.laCondicion In misCondiciones
            If oCondi.nPeri = Periodo And oCondi.nTipo = TipoExp Then
                ' Ahora voy componiendo el sSalida...
                Select Case oCondi.nTipo Mod 10
                    Case 1 ' Con cotas
                        nContador += 1
                        If nContador = 1 Then
                            sSalida = nContador.ToString
                        Else
                            sSalida &= " y " & nContador.ToString
                        End If
                    Case 2 ' Con vols
                        nContador += 1
                        If nContador = 1 Then
                            sSalida = nContador.ToString
                        Else
                            sSalida &= " o " & nContador.ToString
                        End If
                End Select
            End If
        Next
        ' Each period owns two slots: units digit 1 goes to Periodo*2+1 and anything else to
        ' Periodo*2+2. Periodo 3 with TipoExp 12 writes slot 8. Slot 0 is never written here, and
        ' the result must stay at or below 13. With no match the slot is set to an empty string.
        nContador = Periodo * 2 + If(TipoExp Mod 10 = 1, 1, 2)
        sExpreBool(nContador) = sSalida
    End Sub

    ''' <summary>
    ''' Sorts the live point list in place by X and always returns True. List.Sort is not stable, so
    ''' points with equal X may swap places.
    ''' </summary>
    Public Function reordenaPuntosPorX() As Boolean

        ' Ordeno los puntos por su coordenada X.

        ' En el caso de acuíferos, no tendría un orden relacionado con su tamaño.
        ' Para embalses, en cambio, sí que tendría relación con el espacio disponible en Hm3.
        Me.misValores.Sort(AddressOf comparaPuntosPorX)

        Return True

    End Function

    ''' <summary>
    ''' Same as reordenaPuntosPorX but keyed on Y, and it also always returns True.
    ''' </summary>
    Public Function reordenaPuntosPorY() As Boolean

        ' Ordeno los puntos por su coordenada Y.

        Me.misValores.Sort(AddressOf comparaPuntosPorY)

        Return True
    End Function

    ''' <summary>
    ''' Looks for any arc in the owning graph whose end element number equals this element's IDE,
    ''' skipping mandatory conductions. TuDeQuienEres must be set first.
    ''' </summary>
    Public Function soyElementoFinArco() As Boolean
        For Each oeleArco As clsGrafoEleArco In TuDeQuienEres.ListaArcos
            ' Cambio 27/01/2009 para que no lo considere cuando es obligatorio.
            If oeleArco.TipoArco <> funGrafos.TipoArcos.Conduccion_obligatoria Then
                If oeleArco.ElementoFinal = Me.IDE Then
                    Return True
                End If
            End If
        Next
        Return False
    End Function

    ''' <summary>
    ''' Mirror of soyElementoFinArco, matching arc start elements instead of end elements.
    ''' </summary>
    Public Function soyElementoIniArco() As Boolean
        For Each oeleArco As clsGrafoEleArco In TuDeQuienEres.ListaArcos
            ' Cambio 27/01/2009 para que no lo considere cuando es obligatorio.
            If oeleArco.TipoArco <> funGrafos.TipoArcos.Conduccion_obligatoria Then
                If oeleArco.ElementoInicial = Me.IDE Then
                    Return True
                End If
            End If
        Next
        Return False
    End Function
    ''' <summary>
    ''' Readable type label shown in FichaTexto. Unlisted type values give "No definido".
    ''' </summary>
    Public Overrides Function ToString() As String
        If Me.TipoBase = funCapas.TipoFormas.Puntos Then
            Select Case Me.TipoNodo
                Case funGrafos.TipoNodos.Acuifero
                    Return "Acuífero"
                Case funGrafos.TipoNodos.Aportacion
                    Return "Entrada al sistema"
                Case funGrafos.TipoNodos.Arqueta
                    Return "Arqueta"
                Case funGrafos.TipoNodos.Caudal_ecologico
                    Return "Caudal ecológico"
                Case funGrafos.TipoNodos.Central_hidroelectrica
                    Return "Central hidroeléctrica"
                Case funGrafos.TipoNodos.Demanda
                    Return "Demanda"
                Case funGrafos.TipoNodos.Demanda_agricola
                    Return "Demanda de riego"
                Case funGrafos.TipoNodos.Demanda_industrial
                    Return "Demanda industrial"
                Case funGrafos.TipoNodos.Demanda_urbana
                    Return "Demanda urbana"
                Case funGrafos.TipoNodos.Deposito
                    Return "Depósito"
                Case funGrafos.TipoNodos.Depuradora
                    Return "Depuradora"
                Case funGrafos.TipoNodos.Desaladora
                    Return "Desaladora"
                Case funGrafos.TipoNodos.Evaporacion
                    Return "Evaporación"
                Case funGrafos.TipoNodos.Humedal
                    Return "Humedal"
                Case funGrafos.TipoNodos.Manantial
                    Return "Manantial"
                Case funGrafos.TipoNodos.Nodo
                    Return "Nodo simple"
                Case funGrafos.TipoNodos.Nodo_final
                    Return "Nodo final"
                Case funGrafos.TipoNodos.Nulo
                    Return "Nulo"
                Case funGrafos.TipoNodos.Planta_tratamiento
                    Return "Planta de tratamiento"
                Case funGrafos.TipoNodos.Potabilizadora
                    Return "Potabilizadora"
                Case funGrafos.TipoNodos.Presa
                    Return "Embalse"
                Case funGrafos.TipoNodos.Sondeo
                    Return "Sondeo"
                Case funGrafos.TipoNodos.Valvula
                    Return "Válvula"
                Case Else
                    Return "No definido"
            End Select
        Else
            Select Case Me.TipoArco
                Case funGrafos.TipoArcos.Conduccion
                    Return "Conducción"
                Case funGrafos.TipoArcos.Conduccion_obligatoria
                    Return "Conducción obligatoria"
                Case funGrafos.TipoArcos.Normal
                    Return "Normal"
                Case funGrafos.TipoArcos.Nulo
                    Return "Nulo"
                Case funGrafos.TipoArcos.Toma
                    Return "Toma"
                Case funGrafos.TipoArcos.Descarga_natural
                    Return "Descarga natural de acuífero"
                Case funGrafos.TipoArcos.Conduccion_rio
                    Return "Río"
                Case funGrafos.TipoArcos.Toma_ecologica
                    Return "Toma ecológica"
                Case Else
                    Return "No definido"
            End Select
        End If
    End Function

    Public ReadOnly Property Auxiliar() As Boolean
        Get
            Return Me.bAuxiliar
        End Get
    End Property

    ''' <summary>
    ''' Forwards to the base rectangle with no extra work.
    ''' </summary>
    Public Overrides Sub Make(ByVal miRectangulo As funGene.clsGeoRectangulo)
        MyBase.Make(miRectangulo)

    End Sub

    Public Property ColumnaAportDeman() As Integer
        Get
            Return numColAportDeman
        End Get
        Set(ByVal value As Integer)
            numColAportDeman = value
        End Set
    End Property

    Public Property CurvaCaracteristica() As Integer
        Get
            Return numCurvaCaracter
        End Get
        Set(ByVal value As Integer)
            numCurvaCaracter = value
        End Set
    End Property

    Public Property CurvaRendimiento() As Integer
        Get
            Return numCurvaRendimto
        End Get
        Set(ByVal value As Integer)
            numCurvaRendimto = value
        End Set
    End Property

    ''' <summary>
    ''' Hands out the live list, so callers that change it change this element's points. The setter
    ''' replaces the list object itself.
    ''' </summary>
    Public Property EstosSonMisValores() As List(Of PointF)
        Get
            Return misValores
        End Get
        Set(ByVal value As List(Of PointF))
            misValores = value
        End Set
    End Property

    ''' <summary>
    ''' Se utiliza para Demandas, curvas característica...
    ''' </summary>
    Public Function PuntoValor(ByVal nIndex As Integer) As PointF
        ' fMin and fMax bound the index to the list, so with 5 points a request for 7 reads
        ' position 4 and a negative request reads position 0.
        Dim nIndexReal As Integer = fMax(0, fMin(nIndex, misValores.Count - 1))
        Dim newVal As PointF
        If misValores.Count > 0 Then
            newVal = Me.misValores(nIndexReal)
            ' Only when TipoEle is 10 and slot 10 equals 1 is slot 4 added to X. PointF is a
            ' structure, so the stored point itself stays unchanged.
            If Me.misVar(10) = 1 And Me.TipoEle = 10 Then
                newVal.X = newVal.X + Me.misVar(4) ' sVolMinOperat
            End If
        Else
            newVal = New PointF(0.0F, 0.0F)
        End If
        Return newVal
    End Function

    ''' <summary>
    ''' Live list again: edits by the caller show up here, and the setter swaps the list object.
    ''' </summary>
    Public Property MisElementosAsociados() As List(Of Integer)
        Get
            Return misAsociaciones
        End Get
        Set(ByVal value As List(Of Integer))
            misAsociaciones = value
        End Set
    End Property

    ''' <summary>
    ''' The setter also stamps the value into the symbol's nIDE, so a symbol must exist before IDE
    ''' is assigned.
    ''' </summary>
    Public Overrides Property IDE() As Integer
        Get
            Return MyBase.IDE
        End Get
        Set(ByVal value As Integer)
            MyBase.IDE = value
            Me.Simbolo.nIDE = value
        End Set
    End Property

    ''' <summary>
    ''' The setter renames the symbol from the current type prefix plus this value, so the type
    ''' should be set before Index for the name to match. A blank label text is then filled with
    ''' that name.
    ''' </summary>
    Public Property Index() As Integer
        Get
            Return Me._index
        End Get
        Set(ByVal value As Integer)
            Me._index = value
            Me.miSimbolo.sNombre = Me.NombreSegunTipo & "_" & Me._index
            ' Si el texto está en blanco, creo que siempre es coherente hacerle el mismo texto que el Nombre.
            If Me.Texto = "" Then
                Me.Texto = Me.Nombre
            End If
        End Set
    End Property

    Public Property NodoRelacionado() As Integer
        Get
            Return Me.nNodoRel
        End Get
        Set(ByVal value As Integer)
            Me.nNodoRel = value
        End Set
    End Property

    ''' <summary>
    ''' The name lives in the symbol and changes only through the Index setter or by replacing the
    ''' symbol.
    ''' </summary>
    Public ReadOnly Property Nombre() As String
        Get
            Return Me.miSimbolo.sNombre
        End Get
    End Property

    Public Property Orden() As Integer
        Get
            Return Me._orden
        End Get
        Set(ByVal value As Integer)
            Me._orden = value
        End Set
    End Property

    Public Property Prioridad() As Integer
        Get
            Return Me.nPrior
        End Get
        Set(ByVal value As Integer)
            Me.nPrior = value
        End Set
    End Property

    Public Property Seleccionable() As Boolean
        Get
            Return Me.bSeleccionable
        End Get
        Set(ByVal value As Boolean)
            Me.bSeleccionable = value
        End Set
    End Property

    Public Property Simbolo() As funGDI.clsSimbolo
        Get
            Return Me.miSimbolo
        End Get
        Set(ByVal value As funGDI.clsSimbolo)
            Me.miSimbolo = value
        End Set
    End Property

    ''' <summary>El texto del rótulo. El objeto de rótulo está en el símbolo</summary>
    Public Property Texto() As String
        Get
            ' Reads and writes the symbol's own text object, not rotulo.
            Return Me.miSimbolo.miTexto.Texto
        End Get
        Set(ByVal value As String)
            Me.miSimbolo.miTexto.Texto = value
        End Set
    End Property

    ''' <summary>
    ''' Returns the separate label object built in the constructor, not the symbol's text.
    ''' </summary>
    Public Property TextoElemento() As funGDI.clsTexto
        Get
            Return Me.rotulo
        End Get
        Set(ByVal value As funGDI.clsTexto)
            Me.rotulo = value
        End Set
    End Property

    Public Property TipoBase() As funCapas.TipoFormas
        Get
            Return Me._TipoBase
        End Get
        Set(ByVal value As funCapas.TipoFormas)
            Me._TipoBase = value

        End Set
    End Property

    ''' <summary>
    ''' Read-only view of the last type value set through TipoArco or TipoNodo.
    ''' </summary>
    Public ReadOnly Property TipoEle() As Integer
        Get
            Return Me._TipoEle
        End Get
    End Property

    ''' <summary>
    ''' Setter available to subclasses only. On an arc it stores the type, resets the volume arrays
    ''' and priority, then seeds per-type variables; slots not named in the chosen case keep their
    ''' earlier values.
    ''' </summary>
    Public Property TipoArco() As funGrafos.TipoArcos
        Get
            Return Me._tipoArco
        End Get
        Protected Set(ByVal value As funGrafos.TipoArcos)
            ' Any non-arc element gets Nulo instead of the requested value.
            If TypeOf Me Is clsGrafoEleArco Then
                Me._tipoArco = value
                Dim miArco = DirectCast(Me, clsGrafoEleArco)

                'Grafo Restricciones de Arcos
                For i = 0 To 11
                    ' Every arc type restarts with 100 as maximum and 0 as minimum and other
                    ' volume in all 12 slots.
                    Me.aVolMax(i) = 100.0
                    Me.aVolMin(i) = 0.0
                    Me.aVolOtro(i) = 0.0
                Next
                Me.Prioridad = 1

                Select Case Me._tipoArco
                    Case funGrafos.TipoArcos.Conduccion

                        ' In a municipal graph the end element is looked up, so ElementoFinal must
                        ' already be set to a valid 1-based number before a Conduccion type is
                        ' assigned. With no graph, only slot 11 is set.
                        If Not Me._miGrafo Is Nothing Then
                            If Me._miGrafo.Tipo_Grafo = funCapas.TipoGrafo.Municipal Then
                                Me.misVar(2) = -9999 ' Rest.Max.
                                ' ElementoFinal is 1-based, hence the minus one when indexing the
                                ' graph.
                                Dim otrEle = DirectCast(Me._miGrafo.Item(miArco.ElementoFinal - 1), clsGrafoEle)
                                If otrEle.TipoNodo = funGrafos.TipoNodos.Deposito Then
                                    Me.misVar(12) = 1 ' SI está asociado ->  1 (Tomará agua de depósito)
                                Else
                                    Me.misVar(12) = 0
                                End If
                            End If
                        End If

                        Me.misVar(11) = 0 ' Tipo.

                    Case funGrafos.TipoArcos.Conduccion_obligatoria

                    Case funGrafos.TipoArcos.Toma

                        Me.misVar(1) = 0 ' Prioridad de uso
                        Me.misVar(2) = 1 ' Caudal de tabla

                    ' Natural discharge copies slot 4 of its end elements into slots 2 to 4 when a
                    ' graph is attached, and falls back to 100 for all three otherwise.
                    Case funGrafos.TipoArcos.Descarga_natural
                        Me.misVar(0) = 1 ' Prioridad de paso.
                        Me.misVar(1) = 0.01

                        If Me._miGrafo IsNot Nothing Then
                            Dim EleIni As clsGrafoEle = DirectCast(Me._miGrafo.Item(miArco.ElementoInicial - 1), clsGrafoEle)
                            Dim EleFin As clsGrafoEle = DirectCast(Me._miGrafo.Item(miArco.ElementoFinal - 1), clsGrafoEle)

                            ' Both slot 2 and slot 3 take the start element's slot 4.
                            Me.misVar(2) = EleIni.Variable(4)
                            Me.misVar(3) = EleIni.Variable(4)


                            ' An aquifer feeding a plain node or a valve gets 1 in slot 4; every
                            ' other pair copies the end element's slot 4.
                            If EleIni.TipoNodo = funGrafos.TipoNodos.Acuifero And (EleFin.TipoNodo = funGrafos.TipoNodos.Nodo Or EleFin.TipoNodo = funGrafos.TipoNodos.Valvula) Then
                                Me.misVar(4) = 1 ' Se usa cuando se rellena en el espacio libre.
                            Else
                                Me.misVar(4) = EleFin.Variable(4)
                            End If

                        Else
                            Me.misVar(2) = 100 ' Rest.Max.
                            Me.misVar(3) = 100 ' Rest.Min.
                            Me.misVar(4) = 100 ' Cota.
                        End If
                        Me.misVar(5) = 1 ' %Retoma

                    Case Else


                End Select
            Else
                Me._tipoArco = funGrafos.TipoArcos.Nulo ' El oculto
            End If
            ' Records the chosen or forced type as an integer; this overwrites whatever a node
            ' type left in _TipoEle.
            Me._TipoEle = Me._tipoArco

        End Set
    End Property

    ''' <summary>
    ''' Setter available to subclasses only. On a node it resets priority, slot 1, slots 15 to 18
    ''' and the volume arrays, then seeds per-type defaults on top; slots not touched keep their
    ''' earlier values.
    ''' </summary>
    Public Property TipoNodo() As funGrafos.TipoNodos
        Get
            Return Me._tipoNodo
        End Get
        Protected Set(ByVal value As funGrafos.TipoNodos)
            ' Any non-node element gets Nulo instead of the requested value.
            If TypeOf Me Is clsGrafoEleNodo Then
                Me._tipoNodo = value
                Me.Prioridad = 1
                Me.misVar(1) = 1 ' Prioridad de uso = 1

                ' -9999 is the same value the arc setter writes into slot 2 for municipal
                ' conductions.
                Me.misVar(15) = -9999.0 ' Restriccion Minima
                Me.misVar(16) = -9999.0 ' Restriccion Minima
                Me.misVar(17) = -9999.0 ' Restriccion Minima
                Me.misVar(18) = -9999.0 ' Restriccion Minima


                'Grafo Restricciones de Arcos
                For i = 0 To 11
                    Me.aVolMax(i) = 100.0
                    Me.aVolMin(i) = 0.0
                    Me.aVolOtro(i) = 0.0
                Next

                ' Cases without their own slot values, such as the Demanda and Demanda_urbana
                ' group, repeat or leave the common defaults set above.
                Select Case Me._tipoNodo

                    Case funGrafos.TipoNodos.Aportacion, funGrafos.TipoNodos.Evaporacion
                        Me.misVar(1) = 1
                    Case funGrafos.TipoNodos.Presa
                        Me.misVar(2) = 100 ' Rest.Max.
                        Me.misVar(3) = 100 ' Rest.Min.
                        Me.misVar(4) = 100 ' Cota.
                        Me.misVar(10) = 0 '% Vol. Operativo
                        Me.misVar(11) = 100 ' %Vol. Máximo
                        Me.misVar(12) = 1 ' Tipo Presa (1 - Superficie / 0 - Subterránea)
                        Me.misVar(13) = 0 ' Tipo riego embalse (1 - Cuenca inmediata / 0 - Cuenca regulada)

                    ' Aquifers get the same slots as dams plus slot 1 set to 0.001 and slot 5 set
                    ' to 10.
                    Case funGrafos.TipoNodos.Acuifero
                        Me.misVar(1) = 0.001 ' Drenaje (Km3 / km? * año)
                        Me.misVar(2) = 100 ' Rest.Max.
                        Me.misVar(3) = 100 ' Rest.Min.
                        Me.misVar(4) = 100 ' Cota.
                        Me.misVar(5) = 10 ' Area
                        Me.misVar(10) = 0 '% Vol. Operativo
                        Me.misVar(11) = 100 ' %Vol. Máximo
                        Me.misVar(12) = 1 ' Tipo Acuífero (1 - Austriaco / 0 - Real)
                        Me.misVar(13) = 0 ' Tipo riego embalse (1 - Cuenca inmediata / 0 - Cuenca regulada)

                    Case funGrafos.TipoNodos.Humedal
                        Me.misVar(2) = 100 ' Rest.Max.
                        Me.misVar(3) = 100 ' Rest.Min.
                        Me.misVar(4) = 100 ' Cota.
                        Me.misVar(10) = 0 '% Vol. Operativo
                        Me.misVar(11) = 100 ' %Vol. Máximo
                        Me.misVar(12) = 1 ' Tipo Presa (1 - Superficie / 0 - Subterránea)
                        Me.misVar(13) = 0 ' Valor evaporacion anual

                    Case funGrafos.TipoNodos.Demanda_agricola
                        Me.misVar(1) = 0 ' Prioridad de uso = 0

                    Case funGrafos.TipoNodos.Demanda_urbana,
                            funGrafos.TipoNodos.Caudal_ecologico,
                            funGrafos.TipoNodos.Central_hidroelectrica
                        Me.misVar(1) = 1 ' Prioridad de uso = 1

                    Case funGrafos.TipoNodos.Demanda
                        Me.misVar(1) = 1 ' Prioridad de uso = 1

                    Case funGrafos.TipoNodos.Deposito
                        Me.misVar(3) = 3 ' Auto-rellena
                        Me.misVar(12) = 0 ' Tipo de rellenado - Puede ser dif. de 0 si lo asocian a una toma en AutoRellenado...
                        Me.misVar(20) = 0 ' Partidor
                        Me.misVar(21) = 0 ' Código de partidor 

                    ' Sondeo is the only type that also sets the material and pressure strings.
                    Case funGrafos.TipoNodos.Sondeo
                        Me.sMaterial = "FU"
                        Me.sPresion = ">25"
                        Me.misVar(6) = 250.0 ' Longitud (m)
                        Me.misVar(9) = 6.8 ' pH (m)
                        Me.misVar(12) = -9999 ' Alimentación
                        Me.misVar(13) = 100 ' Pérdidas de carga

                    Case funGrafos.TipoNodos.Valvula
                        Me.misVar(0) = 1 ' Recarga
                        Me.misVar(10) = 1

                    Case Else

                End Select
            Else

                ' Si no es grafoNodo, me lo cargo
                Me._tipoNodo = funGrafos.TipoNodos.Nulo
            End If
            ' Records the chosen or forced node type as an integer, replacing any arc type value.
            Me._TipoEle = Me._tipoNodo
        End Set
    End Property

    Public Property TuDeQuienEres() As clsCapaGrafo
        Get
            Return Me._miGrafo
        End Get
        Set(ByVal value As clsCapaGrafo)
            Me._miGrafo = value
        End Set
    End Property

    ''' <summary>
    ''' The getter indexes misVar directly, so an out-of-range n throws. The setter ignores values
    ''' whose n InterCerrado rejects against 0 and the last index, which follows misVar's actual
    ''' length even after copiaPropiedades resizes it.
    ''' </summary>
    Public Property Variable(ByVal n As Integer) As Single
        Get
            Return misVar(n)
        End Get
        Set(ByVal value As Single)
            If InterCerrado(0, n, misVar.Length - 1) Then
                misVar(n) = value
            End If
        End Set
    End Property

    ''' <summary>
    ''' Same guarded write and unguarded read as Variable, over the 11 auxiliary slots.
    ''' </summary>
    Public Property VariableAux(ByVal n As Integer) As Single
        Get
            Return misVarAux(n)
        End Get
        Set(ByVal value As Single)
            If InterCerrado(0, n, misVarAux.Length - 1) Then
                misVarAux(n) = value
            End If
        End Set
    End Property

    Public Property VerTexto() As Boolean
        Get
            Return Me.bVerTexto
        End Get
        Set(ByVal value As Boolean)
            Me.bVerTexto = value
        End Set
    End Property

    ''' <summary>
    ''' Guarded write and unguarded read over the 12 maximum-volume slots; VolMin and VolOtro below
    ''' follow the same pattern.
    ''' </summary>
    Public Property VolMax(ByVal n As Integer) As Double
        Get
            Return Me.aVolMax(n)
        End Get
        Set(ByVal value As Double)
            If InterCerrado(0, n, Me.aVolMax.Length - 1) Then
                Me.aVolMax(n) = value
            End If
        End Set
    End Property

    Public Property VolMin(ByVal n As Integer) As Double
        Get
            Return Me.aVolMin(n)
        End Get
        Set(ByVal value As Double)
            If InterCerrado(0, n, Me.aVolMin.Length - 1) Then
                Me.aVolMin(n) = value
            End If
        End Set
    End Property

    Public Property VolOtro(ByVal n As Integer) As Double
        Get
            Return Me.aVolOtro(n)
        End Get
        Set(ByVal value As Double)
            If InterCerrado(0, n, Me.aVolOtro.Length - 1) Then
                Me.aVolOtro(n) = value
            End If
        End Set
    End Property

    Public MustOverride Overloads Function identifica(ByVal nXX As Double, ByVal nYY As Double, _
                                                      ByVal nMargenBusca As Single) As Single

    Public MustOverride Sub mueve(ByVal bbb As Boolean, ByVal nXX As Single, ByVal nYY As Single)

    Public MustOverride Sub resalta(ByVal draw As Graphics, ByVal areaLienzo As RectangleF, ByVal areaReal As clsGeoRectangulo, ByVal miColor As Color, ByVal bRecuadros As Boolean)

    Default Public MustOverride Shadows ReadOnly Property BNDPlus(ByVal nMargen As Single) As clsGeoRectangulo

    Public MustOverride Function DeSerializaXML(ByVal _miCapa As clsCapaGrafo, ByVal nVersion As Integer, ByVal ruta As String, ByVal doc As System.Xml.XmlDocument) As Boolean
    Public MustOverride Function SerializaXML(ByVal _miCapa As clsCapaGrafo, ByRef writer As System.Xml.XmlTextWriter) As Boolean

    ''' <summary>
    ''' Writes the members every element type shares, in the paths the readers take for format 520
    ''' and later: priority and the variables in groups of ten, material, pressure, series column,
    ''' related node and the three monthly volumes.
    ''' </summary>
    Protected Sub escribeVariables(ByRef writer As System.Xml.XmlTextWriter)
        ' Values are written with the invariant culture and separated by spaces, so the decimal
        ' separator does not depend on the machine's locale. leeVariables splits them back apart.
        Dim inv As Globalization.CultureInfo = Globalization.CultureInfo.InvariantCulture
        writer.WriteStartElement("variables")
        writer.WriteElementString("prioridad", Prioridad.ToString)
        writer.WriteElementString("numVariables", misVar.Length.ToString)
        ' Groups of ten: 30 variables give variables_1_10, variables_11_20 and variables_21_30. A
        ' length that is not a multiple of ten still names its last group up to nVar+10 but holds
        ' fewer values.
        For nVar As Integer = 0 To misVar.Length - 1 Step 10
            writer.WriteElementString("variables_" & (nVar + 1).ToString & "_" & (nVar + 10).ToString, String.Join(" ", misVar.Skip(nVar).Take(10).Select(Function(v) v.ToString(inv))))
        Next
        writer.WriteElementString("material", sMaterial)
        writer.WriteElementString("presion", sPresion)
        writer.WriteEndElement()
        ' These four entries sit outside the variables element, which is why the reader looks for
        ' them directly under ruta.
        writer.WriteElementString("columnaAportDeman", ColumnaAportDeman.ToString)
        writer.WriteElementString("nodoRelacionado", NodoRelacionado.ToString)
        writer.WriteElementString("volumenMax", String.Join(" ", aVolMax.Select(Function(v) v.ToString(inv))))
        writer.WriteElementString("volumenMin", String.Join(" ", aVolMin.Select(Function(v) v.ToString(inv))))
        writer.WriteElementString("volumenOtro", String.Join(" ", aVolOtro.Select(Function(v) v.ToString(inv))))
    End Sub

    ''' <summary>
    ''' Reads what escribeVariables writes. A missing node leaves its member as it is.
    ''' </summary>
    Protected Sub leeVariables(ByVal ruta As String, ByVal doc As System.Xml.XmlDocument)
        ' Should run after the element's type is set, because the TipoArco and TipoNodo setters
        ' would overwrite the variables and volume arrays read here.
        Dim xmlNode As System.Xml.XmlNode = doc.SelectSingleNode(ruta & "variables/prioridad")
        Dim listaElem As ArrayList
        Dim nElementos As Integer
        If xmlNode IsNot Nothing Then Prioridad = CInt(xmlNode.InnerXml)
        xmlNode = doc.SelectSingleNode(ruta & "variables/numVariables")
        ' The stored count is capped at numMaxVaris, so a file declaring 40 is read only as far as
        ' the variables_21_30 group. A missing count skips every group.
        nElementos = If(xmlNode Is Nothing, 0, fMin(CInt(xmlNode.InnerXml), numMaxVaris))
        For nVar As Integer = 0 To nElementos - 1 Step 10
            xmlNode = doc.SelectSingleNode(ruta & "variables/variables_" & (nVar + 1).ToString & "_" & (nVar + 10).ToString)
            If xmlNode IsNot Nothing Then
                listaElem = devuelveElementos(xmlNode.InnerXml)
                For n As Integer = 0 To listaElem.Count - 1
                    ' Values go through the Variable setter, so a group longer than the array
                    ' drops its out-of-range values instead of failing.
                    Variable(nVar + n) = CSng(listaElem(n).ToString.ToNumber)
                Next
            End If
        Next
        xmlNode = doc.SelectSingleNode(ruta & "variables/material")
        If xmlNode IsNot Nothing Then sMaterial = xmlNode.InnerXml.leeCadenaXML
        xmlNode = doc.SelectSingleNode(ruta & "variables/presion")
        If xmlNode IsNot Nothing Then sPresion = xmlNode.InnerXml.leeCadenaXML
        xmlNode = doc.SelectSingleNode(ruta & "columnaAportDeman")
        If xmlNode IsNot Nothing Then ColumnaAportDeman = CInt(xmlNode.InnerXml)
        xmlNode = doc.SelectSingleNode(ruta & "nodoRelacionado")
        If xmlNode IsNot Nothing Then NodoRelacionado = CInt(xmlNode.InnerXml)
        ' The three volume arrays are read with one loop that branches on the node name; each
        ' takes at most 12 values, and shorter lists leave the remaining slots as they were.
        For Each sVol As String In {"volumenMax", "volumenMin", "volumenOtro"}
            xmlNode = doc.SelectSingleNode(ruta & sVol)
            If xmlNode IsNot Nothing Then
                listaElem = devuelveElementos(xmlNode.InnerXml)
                For n As Integer = 0 To fMin(listaElem.Count, 12) - 1
                    If sVol = "volumenMax" Then aVolMax(n) = listaElem(n).ToString.ToNumber
                    If sVol = "volumenMin" Then aVolMin(n) = listaElem(n).ToString.ToNumber
                    If sVol = "volumenOtro" Then aVolOtro(n) = listaElem(n).ToString.ToNumber
                Next
            End If
        Next
    End Sub

#Region "Propiedades de Solo Lectura"

    Public MustOverride ReadOnly Property Shape() As clsShape

#End Region

    ''' <summary>
    ''' Builds the pieces other members assume exist: a bold Arial 9 label in opaque red, and a
    ''' default symbol. The element starts selectable and active.
    ''' </summary>
    Public Sub New()
        'Constructor sin argumentos

        Dim fuenteRotulo = New System.Drawing.Font("Arial", 9, FontStyle.Bold)

        Me.bSeleccionable = True  ' Es seleccionable por defecto.

        Me.rotulo = New funGDI.clsTexto(0, 0, "", fuenteRotulo, Color.FromArgb(255, 255, 0, 0), funGDI.funGDI.AlineacionesTexto.LL, 0)

        Me.bActivo = True

        Me.miSimbolo = New funGDI.clsSimbolo(1)

    End Sub

    ''' <summary>
    ''' Runs the parameterless constructor first, then replaces the default symbol, records the base
    ''' kind and auxiliary flag, and sets the rectangle from the two opposite corners (X1,Y1) and
    ''' (X3,Y3).
    ''' </summary>
    Public Sub New(ByVal tipoBase As funCapas.TipoFormas, ByVal eseSimbolo As funGDI.clsSimbolo, ByVal _X1 As Single, ByVal _Y1 As Single, ByVal _X3 As Single, ByVal _Y3 As Single, ByVal bEsAuxiliar As Boolean)
        Me.New()
        Me._TipoBase = tipoBase
        Me.Simbolo = eseSimbolo
        Me.bAuxiliar = bEsAuxiliar
        MyBase.Make(_X1, _Y1, _X3, _Y3)

    End Sub

    ''' <summary>
    ''' Comparer for reordenaPuntosPorX. Single.CompareTo sorts NaN before every number.
    ''' </summary>
    Private Shared Function comparaPuntosPorX(ByVal pPunto_1 As PointF, ByVal pPunto_2 As PointF) As Integer
        Return pPunto_1.X.CompareTo(pPunto_2.X)
    End Function

    ''' <summary>
    ''' Comparer for reordenaPuntosPorY, with the same NaN ordering as the X comparer.
    ''' </summary>
    Private Shared Function comparaPuntosPorY(ByVal pPunto_1 As PointF, ByVal pPunto_2 As PointF) As Integer
        Return pPunto_1.Y.CompareTo(pPunto_2.Y)
    End Function

End Class
