' Evaluates and validates condition expressions made of digits joined by "y" and "o", and finds
' arc paths between two nodes of the module graph _miGrafo, turning a chosen path into profile
' points. compruebaExpresBool and chequeaExpresBool check an expression against a count of
' conditions or replace it with a default chain, and BoolAnal evaluates it by rewriting it as a
' string of T and F. buscaPerfiles runs the private depth-first buscaPerfil, then buscaPerfilesAux
' repeatedly excludes arcs of each found path to collect further paths. The public buscaPerfil
' converts one such path into (distance, value) points. Searches share the module array
' aControlNodosEnLaSaca, which must be re-dimensioned before each search.
Imports funGene
Imports funGDI
Imports funGene.funMates
Imports funGrafos
Imports System.Windows.Forms
Imports System.Collections.Generic
Imports System.Math
Imports funTrasero


Partial Public Module funGrafoMuni

#Region "Analizador Expre Boolenas"
    ''' <summary>
    ''' Digits 1 to 9 in the expression index aCondis, with index 0 unused; "y" means And and "o"
    ''' means Or. For upper bounds 0, 1 and 2 the text is ignored except, with two conditions,
    ''' whether it contains "o".
    ''' </summary>
    Friend Function BoolAnal(ByVal sExpreBool As String, ByVal aCondis() As Boolean) As Boolean
        Dim nMaxi As Integer = aCondis.GetUpperBound(0)
        If nMaxi = 0 Then
            '0 solo
            Return False
        End If
        If nMaxi = 1 Then
            '1 o (1)
            Return aCondis(1)
        End If
        If nMaxi = 2 Then
            '1 letra entre 2 numeros
            If sExpreBool.Contains("o") Then
                Return (aCondis(1) Or aCondis(2))
            Else
                Return (aCondis(1) And aCondis(2))
            End If
        End If

        'Vamos a sustituir
        Dim sTexto As String = ""
        ' Each digit becomes T or F from aCondis and other characters are copied, so "1y(2o3)"
        ' with conditions True, False, True becomes "Ty(FoT)".
        For i As Integer = 0 To sExpreBool.Length - 1
            Dim cCarac As String = sExpreBool(i)
            Dim sB As String
            If "123456789".Contains(cCarac) Then
                ' The one-character digit converts to its integer value; a digit above the upper
                ' bound of aCondis throws.
                sB = If(aCondis(CType(cCarac, Integer)), "T", "F")
            Else
                sB = cCarac
            End If
            sTexto &= sB
        Next
        ' chequeaExpresBool's defaults hold spaces ("1 y 2 y 3") that no pattern matches.
        sTexto = sTexto.Replace(" ", "")
        'Vamos a evaluar
        While sTexto.Length > 1
            ' Each pass rewrites the string until one character remains. With no "y" left, only Or
            ' and brackets remain, so the result is T exactly when some T is still present.
            If Not sTexto.Contains("y") Then
                sTexto = If(sTexto.Contains("T"), "T", "F")
            Else
                ' And-pairs are folded before bracketed Or-pairs, so an unbracketed "y" binds
                ' tighter than "o": "ToFyT" becomes "ToF" here, and then "T" on the next pass,
                ' which has no "y".
                sTexto = sTexto.Replace("TyT", "T")
                sTexto = sTexto.Replace("TyF", "F")
                sTexto = sTexto.Replace("FyT", "F")
                sTexto = sTexto.Replace("FyF", "F")
                ' Two-value brackets fold here: "Ty(FoT)" becomes "TyT" in this pass, and the next
                ' pass folds it to "T".
                sTexto = sTexto.Replace("(ToF)", "T")
                sTexto = sTexto.Replace("(FoT)", "T")
                sTexto = sTexto.Replace("(ToT)", "T")
                sTexto = sTexto.Replace("(FoF)", "F")
                sTexto = sTexto.Replace("(T)", "T")
                sTexto = sTexto.Replace("(F)", "F")
                sTexto = sTexto.Replace("()", "")
                ' An innermost bracketed group joined only by "o" is true when any value is true.
                Dim nCierra As Integer = sTexto.IndexOf(")")
                If nCierra > 0 Then
                    ' Searching backwards from the first ")" finds its matching "(", so the group
                    ' between them holds no brackets.
                    Dim nAbre As Integer = sTexto.LastIndexOf("(", nCierra)
                    If nAbre >= 0 Then
                        Dim sGrupo As String = sTexto.Substring(nAbre + 1, nCierra - nAbre - 1)
                        If Not sGrupo.Contains("y") Then
                            sTexto = sTexto.Substring(0, nAbre) & If(sGrupo.Contains("T"), "T", "F") & sTexto.Substring(nCierra + 1)
                        End If
                    End If
                End If
            End If
        End While
        Return (sTexto = "T")
    End Function
#End Region

#Region "buscaPerfiles"

    ''' <summary>
    ''' Returns an ArrayList of arc stacks, each a path from start to end whose top arc leaves the
    ''' start. The given nodes are matched to graph nodes through the IDE of the node held in each
    ''' graph node's Tag. The list is empty when either node is Nothing, has no match, or no path
    ''' exists.
    ''' </summary>
    Friend Function buscaPerfiles(ByVal nodoIni As clsGrafoEleNodo, ByVal nodoFin As clsGrafoEleNodo) As ArrayList
        Dim pilas As New ArrayList
        Dim unArco As clsGrafoEleArco
        Dim queEsta As ArrayList = New ArrayList
        Dim nodoIniReal As clsGrafoEleNodo = Nothing
        Dim nodoFinReal As clsGrafoEleNodo = Nothing
        Dim itPila As New Stack(Of clsGrafoEleArco)
        'Primer recorrido
        If Not nodoIni Is Nothing And Not nodoFin Is Nothing Then
            For Each unNodo As clsGrafoEleNodo In _miGrafo.ListaNodos
                If TypeOf (unNodo.Tag) Is clsGrafoEleNodo Then
                    If DirectCast(unNodo.Tag, clsGrafoEleNodo).IDE _
                        = nodoIni.IDE Then
                        nodoIniReal = unNodo
                        Exit For
                    End If
                End If
            Next
            For Each unNodo As clsGrafoEleNodo In _miGrafo.ListaNodos
                If TypeOf (unNodo.Tag) Is clsGrafoEleNodo Then
                    If DirectCast(unNodo.Tag, clsGrafoEleNodo).IDE _
                        = nodoFin.IDE Then
                        nodoFinReal = unNodo
                        Exit For
                    End If
                End If
            Next

            If Not nodoIniReal Is Nothing And Not nodoFinReal Is Nothing Then
                ' queEsta is a working copy of the arc list. buscaPerfilesAux removes and re-adds
                ' arcs in it, so ListaArcos itself is not altered.
                For Each unArco In _miGrafo.ListaArcos
                    queEsta.Add(unArco)
                Next
                itPila = New Stack(Of clsGrafoEleArco)
                ' Visited flags are indexed by node Orden and must be reset before every search,
                ' because the depth-first buscaPerfil never clears them.
                ReDim aControlNodosEnLaSaca(_miGrafo.ListaNodos.Count - 1)
                If buscaPerfil(nodoIniReal, nodoFinReal, queEsta, itPila) Then
                    pilas.Add(itPila)
                    buscaPerfilesAux(nodoIniReal, nodoFinReal, queEsta, itPila, pilas)
                End If
                itPila = Nothing
            End If
        End If

        Return pilas
    End Function

    ''' <summary>
    ''' Takes each arc of a found path in turn, removes it from the shared arc list and searches
    ''' again. Each new path not already recorded is added, and the search recurses on that path
    ''' while the arc is still removed, so deeper levels run with several arcs excluded. The arc is
    ''' re-added at the end of the list, which changes the order later searches try arcs.
    ''' </summary>
    Private Function buscaPerfilesAux(ByVal nodoIni As clsGrafoEleNodo, ByVal nodoFin As clsGrafoEleNodo, _
            ByVal laListaArcos As ArrayList, ByVal stack As Stack(Of clsGrafoEleArco), _
            ByRef laListaRecorridos As ArrayList) As Boolean
        Dim unArco As clsGrafoEleArco, Uarcos As Array
        Dim itPila As New Stack(Of clsGrafoEleArco)

        Uarcos = stack.ToArray
        For Each unArco In Uarcos
            laListaArcos.Remove(unArco)
            itPila = New Stack(Of clsGrafoEleArco)
            ReDim aControlNodosEnLaSaca(_miGrafo.ListaNodos.Count - 1)
            If buscaPerfil(nodoIni, nodoFin, laListaArcos, itPila) Then
                ' The recursion below runs even when the path is a duplicate.
                If Not buscaSiEsta(itPila, laListaRecorridos) Then
                    laListaRecorridos.Add(itPila)
                End If
                buscaPerfilesAux(nodoIni, nodoFin, laListaArcos, itPila, laListaRecorridos)
            End If
            laListaArcos.Add(unArco)
        Next
    End Function

    ''' <summary>
    ''' Builds a profile from a path. X is the running sum of each arc's Variable(6), and Y is
    ''' MatrizSingle at the node's Orden. The first point is the start node at X 0. Later points are
    ''' added only for nodes marked bSeRepresenta or whose Tag is a valve, but every arc still adds
    ''' to X. laListaNodos receives the Tag node of each plotted point, in the same order.
    ''' </summary>
    Friend Function buscaPerfil(ByVal eseGrafo As clsCapaGrafo, ByVal stackOri As Stack(Of clsGrafoEleArco), _
      ByVal MatrizSingle() As Single, ByVal bConCaudal As Boolean, ByRef laListaNodos As List(Of clsGrafoEleNodo)) As List(Of PointF)
        Dim unArco As clsGrafoEleArco, unNodo As clsGrafoEleNodo, resultado As New List(Of PointF)
        ' Popping a copy leaves the caller's stack, as kept in the buscaPerfiles list, intact.
        Dim itStack As Stack(Of clsGrafoEleArco) = copiaStack(stackOri)
        Dim nVar As Single = 0, nSalto As Single, bSePinta As Boolean

        If itStack.Count > 0 Then
            unArco = itStack.Peek
            ' Nodes are looked up by position IDE − 1, so the graph must hold each node at that
            ' index.
            unNodo = _miGrafo.Item(unArco.ElementoInicial - 1)
            ' With bConCaudal set, a plain Nodo whose arc has Variable(2) equal to 0 is plotted at
            ' 0 instead of its matrix value.
            bSePinta = bConCaudal AndAlso unNodo.TipoNodo = TipoNodos.Nodo AndAlso unArco.Variable(2) = 0
            nSalto = If(bSePinta, 0, MatrizSingle(unNodo.Orden))
            ' -9999 and NaN are treated as no value and plotted at 0.
            If nSalto = -9999 Or isNaN(nSalto) Then
                nSalto = 0
            End If
            resultado.Add(New PointF(nVar, nSalto))
            If TypeOf (unNodo.Tag) Is clsGrafoEleNodo Then
                laListaNodos.Add(unNodo.Tag)
            End If
            While itStack.Count > 0
                unArco = itStack.Pop
                unNodo = _miGrafo.Item(unArco.ElementoFinal - 1)
                nVar += unArco.Variable(6)

                'hay que aniadir un nodo???
                bSePinta = False
                If unNodo.bSeRepresenta Then
                    bSePinta = True
                Else
                    If TypeOf (unNodo.Tag) Is clsGrafoEleNodo Then
                        If (CType(unNodo.Tag, clsGrafoEleNodo)).TipoNodo = funGrafos.TipoNodos.Valvula Then
                            bSePinta = True
                        End If
                    End If
                End If
                If bSePinta Then
                    bSePinta = bConCaudal AndAlso unNodo.TipoNodo = TipoNodos.Nodo AndAlso unArco.Variable(2) = 0
                    nSalto = If(bSePinta, 0, MatrizSingle(unNodo.Orden))
                    If nSalto = -9999 Or isNaN(nSalto) Then
                        nSalto = 0
                    End If
                    resultado.Add(New PointF(nVar, nSalto))
                    If TypeOf (unNodo.Tag) Is clsGrafoEleNodo Then
                        laListaNodos.Add(unNodo.Tag)
                    End If
                End If
            End While
        End If

        Return resultado
    End Function
#Region "funciones privadas"
    ''' <summary>
    ''' Stack enumeration and ElementAtOrDefault run from top to bottom, so walking i from Count − 1
    ''' down pushes the bottom first. A stack that pops A, B, C therefore yields a copy that also
    ''' pops A, B, C.
    ''' </summary>
    Private Function copiaStack(ByVal stackOri As Stack(Of clsGrafoEleArco)) As Stack(Of clsGrafoEleArco)
        Dim resultado As New Stack(Of clsGrafoEleArco)
        For i As Integer = stackOri.Count - 1 To 0 Step -1
            resultado.Push(stackOri.ElementAtOrDefault(i))
        Next
        Return resultado
    End Function

    ''' <summary>
    ''' Depth-first search over laListaArcos only. Arcs are pushed as the recursion unwinds, so the
    ''' top of the stack is the arc leaving nodoIni and popping yields arcs in travel order. Visited
    ''' flags stay set on backtracking, so the result is the first path reached, not the shortest.
    ''' Returns False when no usable arc leaves the node.
    ''' </summary>
    Private Function buscaPerfil(ByVal nodoIni As clsGrafoEleNodo, ByVal nodoFin As clsGrafoEleNodo, _
            ByVal laListaArcos As ArrayList, ByRef stack As Stack(Of clsGrafoEleArco)) As Boolean
        Dim unArco As clsGrafoEleArco
        Dim nodoActual As clsGrafoEleNodo = nodoIni
        Dim listaSiguArcos As List(Of clsGrafoEleArco) 'buscar los arcos que salen
        listaSiguArcos = buscaSiguienteArco(nodoActual, laListaArcos)
        Dim nCantiSigui As Integer = listaSiguArcos.Count

        aControlNodosEnLaSaca(nodoActual.Orden) = True
        If nCantiSigui > 0 Then
            For Each unArco In listaSiguArcos
                ' Arcs are checked in list order, and an arc reaching the target directly is taken
                ' before any deeper branch of a later arc.
                If unArco.ElementoFinal = nodoFin.IDE Then
                    stack.Push(unArco)
                    Return True
                End If
                nodoActual = _miGrafo.Item(unArco.ElementoFinal - 1)
                If Not aControlNodosEnLaSaca(nodoActual.Orden) Then
                    If buscaPerfil(nodoActual, nodoFin, laListaArcos, stack) Then
                        stack.Push(unArco)
                        Return True
                    End If
                End If
            Next
            Return False
        End If
        Return False
    End Function

    ''' <summary>
    ''' A path counts as recorded when some stored stack has the same sequence of arc IDEs.
    ''' </summary>
    Private Function buscaSiEsta(ByVal stack As Stack(Of clsGrafoEleArco), ByVal laListaRecorridos As ArrayList) As Boolean
        For Each pila As Stack(Of clsGrafoEleArco) In laListaRecorridos
            If buscaSiEsta(pila, stack) Then
                Return True
            End If
        Next
        Return False
    End Function

    ''' <summary>
    ''' Compares the stacks arc by arc on IDE, popping both and pushing back on every return, so
    ''' both are left as they were. Different counts give False at once, and two empty stacks are
    ''' equal.
    ''' </summary>
    Private Function buscaSiEsta(ByVal stack1 As Stack(Of clsGrafoEleArco), ByVal stack2 As Stack(Of clsGrafoEleArco)) As Boolean
        If stack1.Count <> stack2.Count Then
            Return False
        End If
        If stack1.Count = 0 And stack2.Count = 0 Then
            Return True
        End If

        Dim iArco1 As clsGrafoEleArco = stack1.Pop
        Dim iArco2 As clsGrafoEleArco = stack2.Pop
        If iArco1.IDE <> iArco2.IDE Then
            stack1.Push(iArco1)
            stack2.Push(iArco2)
            Return False
        End If
        Dim bResul As Boolean = buscaSiEsta(stack1, stack2)
        stack1.Push(iArco1)
        stack2.Push(iArco2)
        Return bResul
    End Function

    ''' <summary>
    ''' The list order of the returned arcs decides which branch the depth-first search tries first.
    ''' </summary>
    Private Function buscaSiguienteArco(ByVal unNodo As clsGrafoEleNodo, ByVal laListaArcos As ArrayList) _
                As List(Of clsGrafoEleArco)
        Dim resultado As New List(Of clsGrafoEleArco), unArco As clsGrafoEleArco

        For Each unArco In laListaArcos
            If unArco.ElementoInicial = unNodo.IDE Then
                resultado.Add(unArco)
            End If
        Next

        Return resultado
    End Function
#End Region
#End Region

    ' Expre = expresion
    Friend Function chequeaExpresBool(ByVal sExpreBool As String, ByVal numMax As Integer, ByVal sConju As String) As String
        ' Nothing or empty becomes "", and lower-casing lets "Y" and "O" pass validation.
        Dim resul As String = If(sExpreBool Is Nothing OrElse sExpreBool = String.Empty, "", sExpreBool)
        resul = resul.ToLower
        resul = resul.Replace(" ", "")
        ' An invalid expression is replaced by a default chain: numMax 3 with sConju "y" gives "1
        ' y 2 y 3", whose spaces BoolAnal removes. When numMax is below 1, the normalized text is
        ' returned unchanged.
        If Not compruebaExpresBool(resul, numMax) Then
            For i As Integer = 1 To numMax
                If i = 1 Then
                    resul = "1"
                Else
                    resul &= " " & sConju & " " & i.ToString
                End If
            Next
        End If
        Return resul
    End Function

    '# Expresiones Boleanas #
    ' Función que verifica que el string enviado contiene
    ' cierto numero de punto representados por numeros y
    ' separado por letras 'y' o 'o'. Tales 1y2o(3y4o5) son
    ' válidos, mientras que 1y2o3y no es válido
    '########################################################
    Public Function compruebaExpresBool(ByVal sExpreBool As String, ByVal numMax As Integer) As Boolean
        ' Checks run in order, each only if the previous one passed: allowed characters, equal
        ' counts of "(" and ")", each digit 1..numMax exactly once, and then digit-operator
        ' alternation ending in a digit once brackets are dropped. Only bracket counts are
        ' compared, not their order.
        Dim myNum As Integer
        Dim myCharA As Char, myCharB As Char
        Dim lError As String
        Dim sWhere As String = sExpreBool.Trim()
        Dim bOK As Boolean = False
        Dim numAbris As Integer
        Dim numAbreC As Integer
        Dim tmpChar As Char
        ' lError is the set of allowed characters; with numMax 3 it becomes "yo( )123".
        lError = "yo( )"
        '	el string no es vacío ?
        sWhere = sWhere.Replace(" ", "")
        bOK = sWhere.Length > 0
        If bOK Then
            '	verificamos que los charactéres son numeros
            For myNum = 1 To numMax
                lError &= myNum.ToString
            Next
            For Each myCharA In sWhere
                bOK = False
                For Each myCharB In lError
                    If myCharA = myCharB Then
                        bOK = True
                        Exit For
                    End If
                Next
                If Not bOK Then Exit For
            Next

            '	el numero de parentesis izquierdos = derechos ?
            If bOK Then
                numAbris = (From c As Char In sWhere Where c = "(").Count
                numAbreC = (From c As Char In sWhere Where c = ")").Count
                If numAbris <> numAbreC Then bOK = False
            End If
            '	el numero de numeros = el numero de separadores + 1 ?
            If bOK Then
                For myNum = 1 To numMax
                    ' Each single character is tested for the digit's text, so only numMax values
                    ' up to 9 can pass this check.
                    numAbris = (From c As Char In sWhere Where c.ToString.IndexOf(myNum.ToString) > -1).Count
                    If numAbris <> 1 Then
                        bOK = False
                        Exit For
                    End If
                Next
            End If

            '	la expresión sin los parentesis....
            If bOK Then
                ' For example, "(1o2)y3" becomes "1o2y3": positions 0, 2 and 4 hold digits and
                ' positions 1 and 3 hold "o" and "y", so it is accepted.
                sWhere = sWhere.Replace("(", "")
                sWhere = sWhere.Replace(")", "")
                bOK = sWhere.Length > 0
                myNum = 0
                While bOK And myNum < sWhere.Length
                    tmpChar = sWhere.Chars(myNum)
                    If myNum Mod 2 = 0 Then
                        '		solo puede haber numeros
                        bOK = IsNumeric(tmpChar)
                    Else
                        '		solo puede haber separadores y/o.
                        bOK = (CType(tmpChar, String) = "y") Or (CType(tmpChar, String) = "o")
                    End If
                    myNum += 1
                End While
                '		el charcatér delante del último parentesis tiene que ser un número
                tmpChar = sWhere.Chars(sWhere.Length - 1)
                bOK = bOK And IsNumeric(tmpChar)
            End If
        End If
        Return bOK
    End Function

    ''' <summary>
    ''' Scans left to right with no precedence. "o" makes the next digit combine by Or and any other
    ''' non-digit makes it combine by And, with digits indexing aCondis.
    ''' </summary>
    Private Function evaluaExpres(ByVal sTrozo As String, ByVal aCondis() As Boolean) As Boolean
        Dim bOpe As Boolean = True
        Dim bResul As Boolean = True
        Dim sVar As String
        For i As Integer = 0 To sTrozo.Length - 1
            sVar = sTrozo.Chars(i)
            If IsNumeric(sVar) Then
                If bOpe Then
                    bResul = bResul Or aCondis(CInt(sVar))
                Else
                    bResul = bResul And aCondis(CInt(sVar))
                End If
            Else
                bOpe = (sVar = "o")
            End If
        Next
        Return bResul
    End Function

    ''' <summary>
    ''' True for Deposito, Nodo, Arqueta and Planta_tratamiento node types, and False for any other
    ''' type.
    ''' </summary>
    Private Function soyBi(ByVal elNodo As clsGrafoEleNodo) As Boolean
        Return elNodo.TipoNodo = TipoNodos.Deposito _
            Or elNodo.TipoNodo = TipoNodos.Nodo _
            Or elNodo.TipoNodo = TipoNodos.Arqueta _
            Or elNodo.TipoNodo = TipoNodos.Planta_tratamiento
    End Function

End Module
