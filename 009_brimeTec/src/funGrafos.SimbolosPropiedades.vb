' Holds the property, symbol and condition helpers for water-network graph elements, which are
' point nodes and line arcs in an Ecologico or Municipal graph. The graph kind drives most
' choices: misTiposDeNodos and misTiposDeArcos list the types offered for each kind, and
' propiedadesElemento picks the matching dialog family. propiedadesElemento runs a fixed sequence:
' propiedadesPorDefecto fills defaults for a new editable element, the dialog opens, and an
' accepted edit is passed on to añadeConduccionAux. queSimboloNodo and queSimboloArco build
' drawing symbols; the node symbol takes its image and size from the node overload of queImagen.
' restriccionVistaEnDown checks whether an element can act as a node for a given source or arc
' type, and muestraNotasCondicionesAux renders start/stop conditions as RTF text.
Partial Public Module funGrafos


    '''<summary>
    ''' A partir de la cadena pasada, busca Arcos aísladores en las condiciones de arranque-parada
    ''' </summary>
    ''' <param name="eseEleAux"></param>
    ''' <param name="eseEle"></param>
    ''' <param name="miNodoAux"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Function restriccionVistaEnDown(ByVal eseEleAux As clsGrafoEle, eseEle As funGene.clsGeoRectangulo, ByRef miNodoAux As clsGrafoEleNodo) As Boolean

        ' Tests whether eseEle can act as the node for an element of eseEleAux's type. Only the
        ' three source node kinds and five arc kinds listed below are checked. Any other type
        ' returns True at once. For listed kinds, the result stays False when eseEle is Nothing or
        ' is not a point element, and in that case miNodoAux keeps whatever value the caller
        ' passed in.
        restriccionVistaEnDown = False
        'distinto de nodo o valvula
        If eseEleAux.TipoNodo = TipoNodos.Aportacion Or eseEleAux.TipoNodo = TipoNodos.Evaporacion Or eseEleAux.TipoNodo = TipoNodos.Sondeo _
             Or eseEleAux.TipoArco = TipoArcos.Conduccion Or eseEleAux.TipoArco = TipoArcos.Conduccion_rio _
             Or eseEleAux.TipoArco = TipoArcos.Toma Or eseEleAux.TipoArco = TipoArcos.Toma_ecologica _
             Or eseEleAux.TipoArco = TipoArcos.Descarga_natural Then

            'es un nodo
            If eseEle IsNot Nothing Then
                ' eseEle is declared as a rectangle, and this assignment converts it to a graph
                ' element. The conversion succeeds only when the object really is a clsGrafoEle.
                Dim miEile As clsGrafoEle = eseEle
                If miEile.TipoBase = funCapas.TipoFormas.Puntos Then
                    miNodoAux = miEile
                    ' Branches are tried in order. Sources and takes have fixed target rules. Only
                    ' Conduccion and Conduccion_rio reach the valve branch, which accepts a
                    ' Valvula only when soyElementoIniArco is False, and then the generic branch.
                    If eseEleAux.TipoNodo = TipoNodos.Aportacion Then
                        restriccionVistaEnDown = miNodoAux.soyAlmacen
                    ElseIf eseEleAux.TipoNodo = TipoNodos.Evaporacion Then
                        ' Evaporacion accepts only wetland or dam nodes, Sondeo only aquifers, and
                        ' a take of either kind only nodes flagged as production.
                        restriccionVistaEnDown = miNodoAux.TipoNodo = TipoNodos.Humedal Or miNodoAux.TipoNodo = TipoNodos.Presa
                    ElseIf eseEleAux.TipoNodo = TipoNodos.Sondeo Then
                        restriccionVistaEnDown = miNodoAux.TipoNodo = TipoNodos.Acuifero

                    ElseIf eseEleAux.TipoArco = TipoArcos.Toma Or eseEleAux.TipoArco = TipoArcos.Toma_ecologica Then
                        restriccionVistaEnDown = miNodoAux.soyProduccion

                    ElseIf eseEleAux.TipoArco = TipoArcos.Descarga_natural Then
                        ' A natural discharge, like a Sondeo, must end on an Acuifero node.
                        restriccionVistaEnDown = miNodoAux.TipoNodo = TipoNodos.Acuifero

                    ElseIf miNodoAux.TipoNodo = TipoNodos.Valvula Then
                        '------------------------------------------------
                        'las válvulas, cambiamos la posición que ocupan
                        '------------------------------------------------
                        restriccionVistaEnDown = Not miNodoAux.soyElementoIniArco

                    Else
                        ' A conduction reaching any other node is accepted if the node is
                        ' production, singular or a hydroelectric plant. For example, a plain Nodo
                        ' with none of these flags returns False.
                        restriccionVistaEnDown = miNodoAux.soyProduccion Or miNodoAux.soySingular _
                            Or miNodoAux.TipoNodo = TipoNodos.Central_hidroelectrica
                    End If

                    ' Because of this reset, callers can check miNodoAux for Nothing as well as
                    ' the return value.
                    If restriccionVistaEnDown = False Then miNodoAux = Nothing

                End If
            End If
        Else
            ' Unlisted kinds, such as Conduccion_obligatoria, pass without any check, and
            ' miNodoAux is left untouched.
            restriccionVistaEnDown = True
        End If
    End Function


    ''' <summary>
    ''' A partir del elemento vamos mostrando información de las condiciones de Arranque y Parada del elemento y acumulando cadena de salida 
    ''' </summary>
    ''' <param name="eseEle"></param>
    ''' <param name="nSepa1"></param>
    ''' <param name="nSepa2"></param>
    ''' <param name="sTexto_RTF"></param>
    ''' <remarks></remarks>
    Private Sub muestraNotasCondicionesAux(ByVal eseEle As clsGrafoEle, ByVal nSepa1 As Integer, nSepa2 As Integer, ByRef sTexto_RTF As String)

        ' Appends to sTexto_RTF the start and stop conditions of eseEle, grouped by period. Period
        ' 0 holds the general conditions and periods 1 to 6 the specific ones. A first pass turns
        ' each condition into text and files it by period and kind. A second pass writes each
        ' period's header, its boolean expression and then its numbered conditions.
        Dim esNumero As Boolean
        ' The owning layer is used to resolve nDepo, the 1-based position of the element a
        ' condition refers to.
        Dim miCapa As clsCapaGrafo = eseEle.TuDeQuienEres
        Dim nPerio As Integer, nNume As Integer, nTipo As Integer
        ' Each array has one slot per period, 0 to 6. misNume1 counts all conditions of a period,
        ' misNume2 counts start conditions and misNume3 counts stop conditions. A nPeri outside
        ' 0..6 would fall outside these arrays.
        Dim misNume1(6) As Integer, misNume2(6) As Integer, misNume3(6) As Integer
        Dim nI As Integer, nJ As Integer, nK As Integer
        ' With nJ = 5, the second dimension runs 0 to 5. Counters are incremented before storing,
        ' so slot 0 stays empty and slots 1 to 5 hold the conditions of one kind in one period.
        nJ = 5
        'dejamos 5 condiciones de arranque y 5 de parada, por periodo
        Dim sCondisArran(6, nJ) As String
        Dim sCondisParad(6, nJ) As String

        Dim sTexto As String
        'mostramos las condiciones
        For Each laCondi As funGrafoMuni.laCondicion In eseEle.misCondiciones
            ' The tens digit of nTipo picks the form: below 10 is a numeric comparison, 10 and
            ' above is an open/closed state. The units digit picks the kind: 1 means start,
            ' anything else means stop. For example, nTipo 11 is a state start condition and nTipo
            ' 2 is a numeric stop condition.
            esNumero = laCondi.nTipo < 10
            sTexto = CType(miCapa.Item(laCondi.nDepo - 1), clsGrafoEle).Texto

            If esNumero Then
                ' The numeric form is the referenced element's text, then the operator text that
                ' sCondi gives for nCondi, then the value nCapa.
                sTexto = sTexto & " " & funGrafoMuni.laCondicion.sCondi(laCondi.nCondi) & " " & laCondi.nCapa.ToString
            Else
                ' nCondi 11 prints Abierta; every other value prints Cerrada.
                sTexto = sTexto & " " & If(laCondi.nCondi = 11, "Abierta", "Cerrada")
            End If

            nPerio = laCondi.nPeri
            nTipo = laCondi.nTipo Mod 10

            ' Counting before the start/stop split lets the second loop skip a period with no
            ' conditions of either kind.
            misNume1(nPerio) += 1
            If nTipo = 1 Then
                'luego son mis condiciones de arranque
                misNume2(nPerio) += 1
                sCondisArran(nPerio, misNume2(nPerio)) = sTexto

            Else
                'luego son mis condiciones de parada
                misNume3(nPerio) += 1
                sCondisParad(nPerio, misNume3(nPerio)) = sTexto
            End If
        Next

        'para cada periodo, mostramos sus condiciones
        For nPerio = 0 To misNume1.GetUpperBound(0)

            ' A period without conditions writes nothing, not even its header.
            If misNume1(nPerio) > 0 Then
                If nPerio = 0 Then
                    sTexto_RTF &= "{\pard\ql\b Condiciones generales}\par "
                Else
                    sTexto_RTF &= "{\pard\ql\b Condiciones específicas. Periodo " & nPerio.ToString & "}\par "
                End If

                If misNume2(nPerio) > 0 Then
                    ' sExpreBool holds two expressions per period, the start one at the even index
                    ' and the stop one right after it. For example, period 3 uses entries 6 and 7,
                    ' and period 0 uses entries 0 and 1.
                    nNume = nPerio * 2
                    ' An empty or blank expression is shown as NINGUNA.
                    sTexto = If(eseEle.sExpreBool(nNume).Trim = "", "NINGUNA", eseEle.sExpreBool(nNume).Trim)
                    ' Each line is a bold, left-aligned RTF paragraph: the label padded with dots
                    ' to nSepa1, five spaces, then the value padded by PadFillRight to nSepa2.
                    ' With nSepa1 = 20, the 15-character label "Bool. Arranque " gets five dots.
                    sTexto_RTF &= "{\pard\ql\b " & ("Bool. Arranque ").PadRight(nSepa1, "."c) & Space(5) & funGene.funExtensiones.PadFillRight(sTexto, nSepa2) & "}\par "

                    ' The loop starts at 1 to match the slots filled in the first pass.
                    For nI = 1 To misNume2(nPerio)
                        sTexto_RTF &= "{\pard\ql\b " & ("Cond. Arranque  " & nI.ToString & " ").PadRight(nSepa1, "."c) & Space(5) & funGene.funExtensiones.PadFillRight(sCondisArran(nPerio, nI), nSepa2) & "}\par "
                    Next
                End If

                If misNume3(nPerio) > 0 Then
                    ' Stop conditions use the odd entry of the period's pair.
                    nNume = nPerio * 2 + 1
                    sTexto = If(eseEle.sExpreBool(nNume).Trim = "", "NINGUNA", eseEle.sExpreBool(nNume).Trim)
                    sTexto_RTF &= "{\pard\ql\b " & ("Bool. Parada ").PadRight(nSepa1, "."c) & Space(5) & funGene.funExtensiones.PadFillRight(sTexto, nSepa2) & "}\par "

                    For nI = 1 To misNume3(nPerio)
                        sTexto_RTF &= "{\pard\ql\b " & ("Cond. Parada  " & nI.ToString & " ").PadRight(nSepa1, "."c) & Space(5) & funGene.funExtensiones.PadFillRight(sCondisParad(nPerio, nI), nSepa2) & "}\par "
                    Next
                End If
            End If
        Next

    End Sub





    ''' <summary>
    ''' Buscamos el siguiente identificador libre
    ''' </summary>
    ''' <param name="misSeries"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Function nuevoIDE(ByVal misSeries As List(Of funTrasero.clsSerieDatosTempo)) As Integer
        ' Returns the IDE of the last series plus one. It returns 1 when the list is Nothing, is
        ' empty, or ends in a Nothing entry. Only the last entry is read, so the result relies on
        ' that entry carrying the highest IDE; for example, a last IDE of 7 gives 8.
        nuevoIDE = 0
        If misSeries IsNot Nothing AndAlso misSeries.Count > 0 Then
            Dim ultima As funTrasero.clsSerieDatosTempo = misSeries(misSeries.Count - 1)
            If ultima IsNot Nothing Then
                nuevoIDE = ultima.IDE
            End If
        End If

        Return nuevoIDE + 1
    End Function


    ''' <summary>
    ''' Devolvemos un símbolo para cada capa de arcos
    ''' </summary>
    ''' <param name="elGrafo"></param>
    ''' <param name="miTipo"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Function queSimboloArco(ByVal elGrafo As clsCapaGrafo, ByVal miTipo As TipoArcos, miTipoNodo As TipoNodos) As funGDI.clsSimbolo

        ' Builds the line symbol for an arc type. The font is taken from FuentesDefecto at the arc
        ' type's enum value, so that collection needs an entry at that index. An arc type absent
        ' from the Select keeps the size, style and colour set by the constructor.
        Dim ESI As New funGDI.clsSimbolo(1)
        Dim nI As Integer = miTipo
        ESI.Tipo = funGDI.TipoSimbolo.Linea
        ESI.miTexto.Font = elGrafo.FuentesDefecto(nI)

        Select Case miTipo
            Case TipoArcos.Toma
                ESI.nSize = 3
                ESI.nStyle = 0    'linea continua
                'de acuerdo con el tipo de nodo, mostramos un color de la toma
                Select Case miTipoNodo
                    Case TipoNodos.Caudal_ecologico
                        ESI.ColorSimbolo = System.Drawing.Color.FromArgb(224, 0, 0, 255)
                    Case TipoNodos.Central_hidroelectrica
                        ESI.ColorSimbolo = System.Drawing.Color.FromArgb(224, 255, 0, 0)
                    Case TipoNodos.Demanda_agricola
                        ESI.ColorSimbolo = System.Drawing.Color.FromArgb(224, 0, 255, 0)
                    Case TipoNodos.Demanda_industrial
                        ESI.ColorSimbolo = System.Drawing.Color.FromArgb(224, 192, 64, 0)
                    Case TipoNodos.Demanda_urbana
                        ESI.ColorSimbolo = System.Drawing.Color.FromArgb(224, 255, 255, 128)
                    Case Else
                        ESI.ColorSimbolo = System.Drawing.Color.FromArgb(224, 0, 0, 128)

                End Select

            Case TipoArcos.Conduccion
                ESI.nSize = 2
                ESI.nStyle = 0    'linea continua
                ESI.ColorSimbolo = System.Drawing.Color.FromArgb(224, 255, 0, 255)

            Case TipoArcos.Conduccion_obligatoria
                ' Conduccion_obligatoria is the only case with width 1, nStyle 2 and fully opaque
                ' black. Every other listed arc uses style 0.
                ESI.nSize = 1
                ESI.nStyle = 2
                ESI.ColorSimbolo = System.Drawing.Color.FromArgb(255, 0, 0, 0)

            Case TipoArcos.Descarga_natural
                ESI.nSize = 2
                ESI.nStyle = 0    'linea continua
                ESI.ColorSimbolo = System.Drawing.Color.FromArgb(224, 0, 0, 255)

            Case TipoArcos.Conduccion_rio
                ESI.nSize = 2
                ESI.nStyle = 0    'linea continua
                ESI.ColorSimbolo = System.Drawing.Color.FromArgb(224, 0, 0, 192)

            Case TipoArcos.Toma_ecologica
                ESI.nSize = 3
                ESI.nStyle = 0    'linea continua
                ESI.ColorSimbolo = System.Drawing.Color.FromArgb(224, 0, 192, 0)

        End Select

        Return ESI

    End Function


    ''' <summary>
    ''' Devolvemos un símbolo para cada capa de nodos
    ''' </summary>
    ''' <param name="elGrafo"></param>
    ''' <param name="miTipo"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Function queSimboloNodo(ByVal elGrafo As clsCapaGrafo, miTipo As TipoNodos) As funGDI.clsSimbolo

        ' Builds the point symbol for a node type. The image comes from the TipoNodos overload of
        ' queImagen, and the symbol size is derived from the image height.
        Dim ESI As New funGDI.clsSimbolo(1)
        Dim miImage As System.Drawing.Image = queImagen(miTipo)

        Dim nI As Integer = miTipo
        ESI.Tipo = funGDI.TipoSimbolo.Punto
        ESI.miTexto.Font = elGrafo.FuentesDefecto(nI)
        ESI.MiImagen = miImage

        Select Case miTipo
            Case TipoNodos.Sondeo
                ' Sondeo, Manantial and Valvula are drawn at half the image height, and other
                ' nodes at full height. Math.Round rounds halves to even, so a 25-pixel image
                ' gives 12 and a 24-pixel image also gives 12.
                ESI.nSize = Math.Round(miImage.Height / 2, 0)
            Case TipoNodos.Manantial
                ESI.nSize = Math.Round(miImage.Height / 2, 0)
            Case TipoNodos.Valvula
                ESI.nSize = Math.Round(miImage.Height / 2, 0)
            Case Else
                ESI.nSize = miImage.Height
        End Select

        ' Every node gets the same nStyle, whatever its type.
        ESI.nStyle = 250

        Return ESI

    End Function


    ''' <summary>
    ''' Le pasamos el tipo de elemento y el grafo y parametrizamos el elemento de acuerdo con la capa de trabajo
    ''' </summary>
    ''' <param name="eseGrafo"></param>
    ''' <param name="miEle"></param>
    ''' <param name="bEsNuevo">true si es nuevo</param>
    ''' <param name="bSoloLectura">true si el dialogo es solo lectura</param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Function propiedadesElemento(ByVal eseForm As Form, ByVal eseGrafo As clsCapaGrafo, ByVal miEle As clsGrafoEle, bEsNuevo As Boolean, bSoloLectura As Boolean) As Boolean
        ' Opens the property dialog that matches the element kind and graph kind. It returns True
        ' only when an editable dialog closes with OK; it returns False for a Nothing element, for
        ' read-only viewing and for graph kinds other than the two handled.
        propiedadesElemento = False

        If miEle Is Nothing Then Return False

        ' Defaults are written before the form is built so the form shows them. A new element
        ' opened read-only is left unchanged.
        If bEsNuevo And Not bSoloLectura Then
            'miraremos el tipo del elemento y buscamos valores por defecto para los campos
            propiedadesPorDefecto(eseGrafo, miEle)
        End If


        '1) preguntamos si es o nodo o arco
        If miEle.TipoBase = funCapas.TipoFormas.Puntos Then
            Dim miNodoAux As clsGrafoEleNodo = miEle
            '1.1) de acuerdo con el tipo de mi elemento (PROYECTO o MUNICIPAL) pude mostrar su ventana de parámetros (en distintas páginas)
            Select Case eseGrafo.Tipo_Grafo
                Case funCapas.TipoGrafo.Ecologico
                    ' The read-only form is opened modeless and is not disposed here. The result
                    ' stays False because nothing is accepted.
                    If bSoloLectura Then
                        Dim frmAux As New frmProEleNodo_1(eseGrafo, miNodoAux, bEsNuevo, True)
                        frmAux.Show()

                    Else
                        Dim frmProEleNodo As New frmProEleNodo_1(eseGrafo, miNodoAux, bEsNuevo, False)
                        ' The modal dialog is owned by eseForm. Close and Dispose follow because a
                        ' form shown with ShowDialog is not disposed automatically when it closes.
                        If frmProEleNodo.ShowDialog(eseForm) = DialogResult.OK Then
                            propiedadesElemento = True
                        End If
                        frmProEleNodo.Close()
                        frmProEleNodo.Dispose()
                    End If

                Case funCapas.TipoGrafo.Municipal
                    If bSoloLectura Then
                        Dim frmAux As New frmProEleNodo_2(eseGrafo, miNodoAux, bEsNuevo, True)
                        frmAux.Show()
                    Else
                        Dim frmProEleNodo As New frmProEleNodo_2(eseGrafo, miNodoAux, bEsNuevo, False)
                        If frmProEleNodo.ShowDialog(eseForm) = DialogResult.OK Then
                            propiedadesElemento = True
                        End If
                        frmProEleNodo.Close()
                        frmProEleNodo.Dispose()
                    End If
            End Select

        Else
            '2) Si es un arco.
            Dim miArco As clsGrafoEleArco = miEle
            ' Arcs follow the same scheme as nodes, using the arc property forms.
            Select Case eseGrafo.Tipo_Grafo

                Case funCapas.TipoGrafo.Ecologico
                    If bSoloLectura Then
                        Dim frmAux As New frmProEleArco_1(eseGrafo, miArco, bEsNuevo, True)
                        frmAux.Show()

                    Else
                        Dim frmProEleArco As New frmProEleArco_1(eseGrafo, miArco, bEsNuevo, False)
                        If frmProEleArco.ShowDialog(eseForm) = DialogResult.OK Then
                            propiedadesElemento = True
                        End If
                        frmProEleArco.Close()
                        frmProEleArco.Dispose()
                    End If

                Case funCapas.TipoGrafo.Municipal
                    If bSoloLectura Then
                        Dim frmAux As New frmProEleArco_2(eseGrafo, miArco, bEsNuevo, True)
                        frmAux.Show()

                    Else
                        Dim frmProEleArco As New frmProEleArco_2(eseGrafo, miArco, bEsNuevo, False)
                        If frmProEleArco.ShowDialog(eseForm) = DialogResult.OK Then
                            propiedadesElemento = True
                        End If
                        frmProEleArco.Close()
                        frmProEleArco.Dispose()
                    End If

            End Select
        End If

        ' Only accepted edits of elements with a positive IDE go on to añadeConduccionAux. An IDE
        ' of zero or less is skipped.
        If propiedadesElemento And miEle.IDE > 0 Then
            '2.2.1) es de conducciones, iniciamos su IDE para que salga en la BBDD
            añadeConduccionAux(eseGrafo, miEle)
        End If

    End Function

    ''' <summary>
    ''' Básicamente consiste en poner variables con información de decisión por defecto
    ''' </summary>
    ''' <param name="eseGrafo"></param>
    ''' <param name="miEle"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Private Function propiedadesPorDefecto(ByVal eseGrafo As clsCapaGrafo, ByVal miEle As clsGrafoEle) As Boolean

        ' Writes default Variable values by element type. It returns False only when the graph or
        ' element is Nothing, and returns True even when the type has no defaults. Most node and
        ' arc cases leave the element unchanged.
        If eseGrafo Is Nothing Then Return False
        If miEle Is Nothing Then Return False

        Dim miNodoAna As clsGrafoEle
        Dim miNodoAgua As clsGrafoEle

        If miEle.TipoBase = funCapas.TipoFormas.Puntos Then
            Dim miNodo As clsGrafoEleNodo = miEle

            With miNodo
                Select Case .TipoNodo
                    Case TipoNodos.Aportacion, TipoNodos.Evaporacion

                    Case TipoNodos.Presa

                    Case TipoNodos.Acuifero

                    Case TipoNodos.Arqueta
                        ' Arqueta is the only node type given defaults: Variable(2) and
                        ' Variable(4) are both set to 5.
                        miNodo.Variable(2) = 5
                        miNodo.Variable(4) = 5

                    Case TipoNodos.Humedal

                    Case TipoNodos.Demanda_agricola

                    Case TipoNodos.Caudal_ecologico, TipoNodos.Demanda_urbana, TipoNodos.Central_hidroelectrica


                    Case TipoNodos.Valvula

                    Case Else

                End Select
            End With

        Else
            Dim miArco As clsGrafoEleArco = miEle

            With miArco

                Select Case .TipoArco
                    Case TipoArcos.Conduccion
                        ' Applies to conductions in Municipal graphs only. Variable(2) gets the
                        ' literal -9999, and Variable(6) gets the distance that distPuntoPunto
                        ' reports between the arc's end points, rounded to a whole number.
                        If eseGrafo.Tipo_Grafo = funCapas.TipoGrafo.Municipal Then
                            miArco.Variable(2) = -9999
                            miArco.Variable(6) = Math.Round(funGene.funTopo.distPuntoPunto(miArco.PuntoIni, miArco.PuntoFin))

                        End If


                    Case TipoArcos.Conduccion_obligatoria

                        '3) los establecidos
                    Case TipoArcos.Toma

                        '2) naturales
                    Case TipoArcos.Descarga_natural
                        ' ElementoInicial and ElementoFinal are 1-based positions in the graph,
                        ' hence the -1. Both lookups must succeed before any value is copied.
                        miNodoAna = eseGrafo.Item(miArco.ElementoInicial - 1)
                        miNodoAgua = eseGrafo.Item(miArco.ElementoFinal - 1)


                        '2.1) descarga_natural: la entrada será lo que sale del nodo_agua
                        '2.2) la salida dependerá si es natural o artificial

                        If miNodoAna IsNot Nothing AndAlso miNodoAgua IsNot Nothing Then
                            ' The arc's Variable(2) and Variable(3) both copy the start node's
                            ' Variable(4).
                            miArco.Variable(2) = miNodoAna.Variable(4)
                            miArco.Variable(3) = miNodoAna.Variable(4)

                            ' An aquifer discharging into a plain Nodo or a Valvula gets
                            ' Variable(4) = 1. Otherwise the value is copied from the end node;
                            ' for example, an Acuifero discharging into a Presa takes the Presa's
                            ' Variable(4).
                            If miNodoAna.TipoNodo = TipoNodos.Acuifero And (miNodoAgua.TipoNodo = TipoNodos.Nodo _
                                                                                Or miNodoAgua.TipoNodo = TipoNodos.Valvula) Then
                                miArco.Variable(4) = 1
                            Else
                                miArco.Variable(4) = miNodoAgua.Variable(4)
                            End If
                        End If

                    Case Else

                End Select
            End With

        End If

        Return True

    End Function

    ''' <summary>
    ''' Devolvemos una imagen para cada elemento a la que apunta algún tipo de arco
    ''' </summary>
    ''' <param name="miTipo"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Function queImagen(ByVal miTipo As TipoArcos) As System.Drawing.Image

        ' Picks the image for an arc type. Arc types not listed, such as Conduccion_obligatoria,
        ' get the delete image.
        Select Case miTipo
            Case TipoArcos.Toma
                Return My.Resources._24_pin_blue

            Case TipoArcos.Conduccion
                Return My.Resources._24_Conducciones

            Case TipoArcos.Descarga_natural
                Return My.Resources._24_funnel

            Case TipoArcos.Conduccion_rio
                Return My.Resources._24_rio

            Case TipoArcos.Toma_ecologica
                Return My.Resources._24_toma_ecológica

            Case Else
                Return My.Resources.t32_delete
        End Select

    End Function


    ''' <summary>
    ''' Devolvemos una imagen para cada elemento a la que apunta algún tipo de nodo
    ''' </summary>
    ''' <param name="miTipo"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Function queImagen(ByVal miTipo As TipoNodos) As System.Drawing.Image

        ' Node overload, chosen when the argument is typed TipoNodos, as in queSimboloNodo. Nulo
        ' and any unlisted node type both return the delete image.
        Select Case miTipo
            Case TipoNodos.Acuifero
                Return My.Resources._24_círculo_azul

            Case TipoNodos.Aportacion
                Return My.Resources._24_flecha_down_azul

            Case TipoNodos.Arqueta
                Return My.Resources._24_inbox

            Case TipoNodos.Caudal_ecologico
                Return My.Resources._24_ecológico_1

            Case TipoNodos.Central_hidroelectrica
                Return My.Resources._24_flash

            Case TipoNodos.Demanda
                Return My.Resources._24_grifo2

            Case TipoNodos.Demanda_agricola
                Return My.Resources._24_tractor_green

            Case TipoNodos.Demanda_industrial
                Return My.Resources._24_factory

            Case TipoNodos.Demanda_urbana
                Return My.Resources._24_home

            Case TipoNodos.Deposito
                Return My.Resources._24_deposito_2

            Case TipoNodos.Depuradora
                Return My.Resources._24_potion_green

            Case TipoNodos.Desaladora
                Return My.Resources.t32_pocionAmarilla

            Case TipoNodos.Evaporacion
                Return My.Resources._24_flecha_up_roja

            Case TipoNodos.Humedal
                Return My.Resources._24_laguna_azul

            Case TipoNodos.Nodo
                Return My.Resources._24_nodo

            Case TipoNodos.Nodo_final
                Return My.Resources._24_nodo_final

            Case TipoNodos.Nulo
                Return My.Resources.t32_delete

            Case TipoNodos.Potabilizadora
                Return My.Resources.t32_pocionRoja

            Case TipoNodos.Planta_tratamiento
                Return My.Resources._24_decantador

            Case TipoNodos.Presa
                Return My.Resources._24_presa_azul

            Case TipoNodos.Valvula
                Return My.Resources._24_valvula2

            Case TipoNodos.Sondeo
                Return My.Resources._24_sondeo

            Case TipoNodos.Manantial
                Return My.Resources._24_manantial


            Case Else
                Return My.Resources.t32_delete
        End Select

    End Function


    ''' <summary>
    ''' Devolvemos la lista de tipos de arcos  de acuerdo con él tipo de grafo requerido
    ''' </summary>
    ''' <param name="elGrafo"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Function misTiposDeArcos(ByVal elGrafo As clsCapaGrafo) As List(Of TipoArcos)
        ' Ecologico graphs offer five arc types and Municipal graphs two, in the order added. Any
        ' other graph kind gets an empty list, and Conduccion_obligatoria is offered in neither.
        Dim misTipos As New List(Of TipoArcos)

        Select Case elGrafo.Tipo_Grafo
            Case funCapas.TipoGrafo.Ecologico
                misTipos.Add(TipoArcos.Toma)
                misTipos.Add(TipoArcos.Toma_ecologica)
                misTipos.Add(TipoArcos.Conduccion)
                misTipos.Add(TipoArcos.Descarga_natural)
                misTipos.Add(TipoArcos.Conduccion_rio)

            Case funCapas.TipoGrafo.Municipal
                misTipos.Add(TipoArcos.Toma)
                misTipos.Add(TipoArcos.Conduccion)
        End Select


        Return misTipos

    End Function


    ''' <summary>
    ''' Devolvemos la lista de tipos de nodos de acuerdo con él tipo de grafo requerido
    ''' </summary>
    ''' <param name="elGrafo"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Function misTiposDeNodos(ByVal elGrafo As clsCapaGrafo) As List(Of TipoNodos)
        ' Ecologico graphs offer fourteen node types and Municipal graphs ten, and any other kind
        ' gets an empty list. Deposito, Arqueta, Planta_tratamiento, Valvula, Sondeo and Demanda
        ' appear only in the Municipal list.
        Dim misTipos As New List(Of TipoNodos)

        Select Case elGrafo.Tipo_Grafo
            Case funCapas.TipoGrafo.Ecologico
                misTipos.Add(TipoNodos.Aportacion)
                misTipos.Add(TipoNodos.Evaporacion)
                misTipos.Add(TipoNodos.Nodo)
                misTipos.Add(TipoNodos.Presa)
                misTipos.Add(TipoNodos.Acuifero)
                misTipos.Add(TipoNodos.Humedal)
                misTipos.Add(TipoNodos.Depuradora)
                misTipos.Add(TipoNodos.Desaladora)
                misTipos.Add(TipoNodos.Potabilizadora)
                misTipos.Add(TipoNodos.Demanda_agricola)
                misTipos.Add(TipoNodos.Demanda_urbana)
                misTipos.Add(TipoNodos.Demanda_industrial)
                misTipos.Add(TipoNodos.Central_hidroelectrica)
                misTipos.Add(TipoNodos.Caudal_ecologico)

            Case funCapas.TipoGrafo.Municipal
                misTipos.Add(funGrafos.TipoNodos.Aportacion)
                misTipos.Add(TipoNodos.Acuifero)
                misTipos.Add(TipoNodos.Nodo)
                misTipos.Add(TipoNodos.Presa)
                misTipos.Add(TipoNodos.Deposito)  'depósitos de agua (municipal)

                misTipos.Add(TipoNodos.Arqueta)
                misTipos.Add(TipoNodos.Planta_tratamiento)

                misTipos.Add(TipoNodos.Valvula)   'capta aguas (municipal)

                misTipos.Add(TipoNodos.Sondeo)
                misTipos.Add(TipoNodos.Demanda)
        End Select

        Return misTipos

    End Function


End Module
