' Builds short text labels and RTF note panels for the arcs and nodes of a graph layer, and opens
' a notes window to show them. LETRERO joins a node code, an arc code in brackets and an element's
' text. The element-based muestraNotas picks a text builder from the layer's graph type and the
' element's runtime type, then passes any non-empty result to the other overload, which fills a
' frmNotas form and shows it. Element references stored in arcs (ElementoInicial, ElementoFinal,
' NodoRelacionado) are 1-based, so each one has one subtracted before it is used as a layer index.
Imports funTrasero.funEixos
Imports funGene.funExtensiones

Imports funTrasero.funDeclara

Imports funTrasero.modTrasero
Imports funGene.modGeneral

Imports funGene.eRutinasInet.SisInfo

Imports funGene.Cendat

Imports funGene.MdProcesos
Imports funGene.fecha
Imports planHH.funcionesHH_V2

Imports funGDI
Imports belroNor
Imports braraZo

Partial Public Module funGrafos


    ''' <summary>
    ''' Returns text in the form node code, arc code in parentheses, a pipe, then an element's text.
    ''' For example, a Presa node with a Conduccion arc gives "EMB(Con)|" followed by miNodo.Texto.
    ''' </summary>
    Public Function LETRERO(ByVal eseGrafo As clsCapaGrafo, ByVal miArco As clsGrafoEleArco, _
                            ByVal miNodo As clsGrafoEleNodo) As String
        Dim Tiponodo As String
        Dim tDEST As String
        Dim dest As String
        Dim sLETRERO As String
        Dim sNomArco As String
        Dim miEle As clsGrafoEle

        ' ElementoInicial is 1-based, so el - 1 is the layer index of the arc's start element.
        ' That element decides the Conduccion_obligatoria code and supplies the text when the code
        ' is "Fil".
        Dim el As Integer = miArco.ElementoInicial

        miEle = eseGrafo.Item(el - 1)

        ' The four demand kinds all map to "DEM", and any node type not listed here gets "NOR".
        Select Case miNodo.TipoNodo
            Case TipoNodos.Acuifero
                Tiponodo = "ACU"
            Case TipoNodos.Aportacion
                Tiponodo = "APO"
            Case TipoNodos.Arqueta
                Tiponodo = "ARQ"
            Case TipoNodos.Caudal_ecologico
                Tiponodo = "ECO"
            Case TipoNodos.Central_hidroelectrica
                Tiponodo = "HEL"
            Case TipoNodos.Demanda
                Tiponodo = "DEM"
            Case TipoNodos.Demanda_agricola
                Tiponodo = "DEM"
            Case TipoNodos.Demanda_industrial
                Tiponodo = "DEM"
            Case TipoNodos.Demanda_urbana
                Tiponodo = "DEM"
            Case TipoNodos.Deposito
                Tiponodo = "DPT"
            Case TipoNodos.Depuradora
                Tiponodo = "DEP"
            Case TipoNodos.Desaladora
                Tiponodo = "DES"
            Case TipoNodos.Evaporacion
                Tiponodo = "EVA"
            Case TipoNodos.Nodo
                Tiponodo = "NSI"
            Case TipoNodos.Nodo_final
                Tiponodo = "NFI"
            Case TipoNodos.Planta_tratamiento
                Tiponodo = "PTR"
            Case TipoNodos.Potabilizadora
                Tiponodo = "POT"
            Case TipoNodos.Presa
                Tiponodo = "EMB"
            Case TipoNodos.Humedal
                Tiponodo = "HUM"
            Case TipoNodos.Valvula
                Tiponodo = "VAL"
            Case TipoNodos.Sondeo
                Tiponodo = "SND"
            Case TipoNodos.Manantial
                Tiponodo = "MTL"
            Case Else
                Tiponodo = "NOR"
        End Select

        Select Case miArco.TipoArco
            Case TipoArcos.Toma
                ' VariableAux(0) picks the intake variant: 1 gives "Tcr", 2 gives "Top", and any
                ' other value gives "Tom". Toma_ecologica below has only two outcomes: 1 gives
                ' "Tcr" and anything else gives "Top".
                Dim a = miArco.VariableAux(0)
                If a = 1 Then
                    tDEST = "Tcr"
                ElseIf a = 2 Then
                    tDEST = "Top"
                Else
                    tDEST = "Tom"
                End If
            Case TipoArcos.Conduccion
                tDEST = "Con"
            Case TipoArcos.Descarga_natural
                tDEST = "Nat"
            Case TipoArcos.Conduccion_rio
                tDEST = "Rio"
            Case TipoArcos.Toma_ecologica
                If miArco.VariableAux(0) = 1 Then
                    tDEST = "Tcr"
                Else
                    tDEST = "Top"
                End If
            Case TipoArcos.Conduccion_obligatoria
                ' For Conduccion_obligatoria the code depends on the start element. A line-based
                ' element gives "Fil". Otherwise the node-type tests are applied in order, and the
                ' first match wins.
                If miEle.TipoBase = TipoFormas.Lineas Then
                    tDEST = "Fil"
                Else
                    If miEle.TipoNodo = TipoNodos.Aportacion Then
                        tDEST = "Apo"
                    ElseIf miEle.TipoNodo = TipoNodos.Evaporacion Then
                        tDEST = "Eva"
                    ElseIf miEle.TipoNodo = TipoNodos.Sondeo Then
                        tDEST = "Snd"
                    ElseIf CType(miEle, clsGrafoEleNodo).soyProduccion() Then
                        tDEST = "Vac"
                    Else
                        tDEST = "Ret"
                    End If
                End If

            Case Else
                tDEST = "Nor"
        End Select
        dest = "(" & tDEST & ")"

        sLETRERO = Tiponodo & dest
        ' Only the "Fil" case labels with the start element's text. Every other case uses the text
        ' of the node passed in.
        If tDEST = "Fil" Then
            sLETRERO = sLETRERO & "|" & miEle.Texto
        Else
            sLETRERO = sLETRERO & "|" & miNodo.Texto
        End If

        LETRERO = sLETRERO
    End Function
    ''' <summary>
    ''' Opens the notes window modelessly with the given RTF and bounds. The title is the
    ''' upper-cased APLI_GENE_ITEM_DATOS, a space, then sTitulo. With an owner form, Show(owner)
    ''' keeps the window tied to that form. Without one, it is a free top-level window.
    ''' </summary>
    Public Sub muestraNotas(ByVal sTexto_RTF As String, ByVal sTitulo As String, _
                            ByVal laVentana As Drawing.Rectangle, ByVal miFormu As Windows.Forms.Form)
        Dim miN As New frmNotas
        miN.Titulo = funGene.funDeclara.APLI_GENE_ITEM_DATOS.ToUpper & " " & sTitulo
        miN.Texto = sTexto_RTF
        miN.Ventana = laVentana
        If miFormu IsNot Nothing Then
            miN.Show(miFormu)
        Else
            miN.Show()
        End If
        miN.BringToFront()
        miN.Focus()
        miN.ShowInTaskbar = True

    End Sub
    ''' <summary>
    ''' Returns without showing anything when the layer is neither Ecologico nor Municipal, or when
    ''' the element is neither an arc nor a node, because sTexto_RTF then stays empty.
    ''' </summary>
    Public Sub muestraNotas(ByVal eseEle As clsGrafoEle)
        'CALCULO/TEXTO

        Dim sTexto_RTF As String = ""

        '''ambito ecologico
        If eseEle.TuDeQuienEres.Tipo_Grafo = TipoGrafo.Ecologico Then
            If TypeOf (eseEle) Is clsGrafoEleArco Then
                sTexto_RTF = muestraNotasAuxEcolArco(eseEle)

            ElseIf TypeOf (eseEle) Is clsGrafoEleNodo Then
                sTexto_RTF = muestraNotasAuxEcolNodo(eseEle)

            End If

        ElseIf eseEle.TuDeQuienEres.Tipo_Grafo = TipoGrafo.Municipal Then
            If TypeOf (eseEle) Is clsGrafoEleArco Then
                sTexto_RTF = muestraNotasAuxMuniArco(eseEle)

            ElseIf TypeOf (eseEle) Is clsGrafoEleNodo Then
                sTexto_RTF = muestraNotasAuxMuniNodo(eseEle)

            End If

        End If

        If sTexto_RTF <> "" Then
            ' Element-based notes always open at (10, 10), 475 by 550 pixels, with no owner form,
            ' titled with the element's Nombre.
            muestraNotas(sTexto_RTF, eseEle.Nombre, New Rectangle(10, 10, 475, 550), Nothing)
        End If
    End Sub
    ''' <summary>
    ''' Builds an RTF document describing one arc of an ecological layer. A header with a font and
    ''' colour table comes first. Then general rows are shared by most arc types, and a
    ''' type-specific block follows. Each row is a bold paragraph: the label is padded with dots to
    ''' campo1 characters, then five spaces, then the value passed through PadFillRight with width
    ''' campo2. Font f0 is Courier New, so the padded columns line up.
    ''' </summary>
    Private Function muestraNotasAuxEcolArco(ByVal eseArco As clsGrafoEleArco) As String
        Dim miCapa As clsCapaGrafo
        Dim eseNodo, eseNodo1 As clsGrafoEleNodo
        Dim sRTF As String
        Dim i As Integer
        Dim i2 As Integer
        ' campo1 is the label width and campo2 the value width used by every row below. Changing
        ' them changes the alignment of the whole panel.
        Dim campo1 As Integer = 40
        Dim campo2 As Integer = 25

        miCapa = eseArco.TuDeQuienEres
        '''    arco
        sRTF = "{\rtf1\ansi\ansicpg1252\deff0\deflang3082{\fonttbl{\f0\fnil\fcharset0 Courier New;}{\f1\froman\fcharset2 Symbol;}{\f2\fswiss MS Sans Serif;}}" & Chr(13)
        ' The colour table starts with ";", so index 0 is the default colour. Index 1 is 192/0/0,
        ' index 2 is 0/128/0, index 3 is 255/0/0 and index 4 is 0/0/255.
        sRTF = sRTF & "{\colortbl ;\red192\green0\blue0;\red0\green128\blue0;\red255\green0\blue0;\red0\green0\blue255;\red0\green0\blue0;\red64\green64\blue64;}" & Chr(13)

        ' \cf4 selects colour table entry 4 (pure blue). \fs18 is 9 point, because RTF font sizes
        ' are in half-points, and the following \fs16 drops the rows to 8 point.
        sRTF = sRTF & "\uc1\pard\f0\fs18\cf4\b - GENERALES - \par" & Chr(13)
        sRTF = sRTF & "\fs16 " & Chr(13)
        sRTF = sRTF & "{\pard\ql\b " & "Texto ".PadRight(campo1, ".") & Space(5) & _
            eseArco.Texto.PadFillRight(campo2) & "}\par " & Chr(13)

        ' The arc type is shown through clsGrafoEle.ToString, not through the TipoArco enum name.
        sRTF = sRTF & "{\pard\ql\b " & "Tipo Arco ".PadRight(campo1, ".") & Space(5) & _
            CType(eseArco, clsGrafoEle).ToString.PadFillRight(campo2) & "}\par " & Chr(13)

        ' The filtration receiver node and filtration coefficient appear for every arc type except
        ' Conduccion_obligatoria and Descarga_natural. For Descarga_natural, Variable(1) has a
        ' different meaning, set by the discharge subtype below.
        If eseArco.TipoArco <> TipoArcos.Conduccion_obligatoria And _
            eseArco.TipoArco <> TipoArcos.Descarga_natural Then
            eseNodo = CType(miCapa.Item(eseArco.NodoRelacionado - 1), clsGrafoEleNodo)
            sRTF = sRTF & "{\pard\ql\b " & "Nodo receptor filtraciones ".PadRight(campo1, ".") & Space(5) & _
                eseNodo.Texto.PadFillRight(campo2) & "}\par " & Chr(13)

            ' Prioridad is also left out for Conduccion_rio and Toma_ecologica. Toma_ecologica
            ' prints its own pair of priorities further down.
            If eseArco.TipoArco <> TipoArcos.Conduccion_rio And _
                eseArco.TipoArco <> TipoArcos.Toma_ecologica Then
                sRTF = sRTF & "{\pard\ql\b " & "Prioridad ".PadRight(campo1, ".") & Space(5) & _
                    eseArco.Prioridad.ToString.PadFillRight(campo2) & "}\par " & Chr(13)

            End If

            sRTF = sRTF & "{\pard\ql\b " & "Coef. Filtración [0 a 1] ".PadRight(campo1, ".") & Space(5) & _
                eseArco.Variable(1).ToString.PadFillRight(campo2) & "}\par " & Chr(13)

        End If
        ' The start and end nodes are looked up with the same 1-based offset. Both casts need
        ' those elements to be clsGrafoEleNodo.
        eseNodo = CType(miCapa.Item(eseArco.ElementoInicial - 1), clsGrafoEleNodo)

        sRTF = sRTF & "{\pard\ql\b " & "Nudo salida ".PadRight(campo1, ".") & Space(5) & _
            eseNodo.Texto.PadFillRight(campo2) & "}\par " & Chr(13)

        eseNodo = CType(miCapa.Item(eseArco.ElementoFinal - 1), clsGrafoEleNodo)

        sRTF = sRTF & "{\pard\ql\b " & "Nudo entrada ".PadRight(campo1, ".") & Space(5) & _
            eseNodo.Texto.PadFillRight(campo2) & "}\par " & Chr(13)

        Select Case eseArco.TipoArco
            ' Toma and Conduccion print Variable(2) as a restriction coefficient, followed by
            ' twelve monthly VolMax rows.
            Case TipoArcos.Toma
                ' campos para VOLÚMENES
                sRTF = sRTF & "{\pard\ql\b " & "Coef. rest. estado ele. ini. [0 a 1] ".PadRight(campo1, ".") & Space(5) & _
                           eseArco.Variable(2).ToString.PadFillRight(campo2) & "}\par " & Chr(13)

                sRTF = sRTF & "{\pard\ql\b " & "Volumen máximo de circulación (hm3)}\par " & Chr(13)
                ' Row i shows VolMax(i - 1) under month name aMeses(i2), where i2 = i + 9 for i <= 3
                ' and i - 3 after that. So i = 1 is labelled aMeses(10), i = 3 is labelled
                ' aMeses(12) and i = 4 is labelled aMeses(1). The other month loops below use the
                ' same mapping, and it must stay in step with how VolMax is filled.
                For i = 1 To 12
                    If i <= 3 Then
                        i2 = i + 9
                    Else
                        i2 = i - 3
                    End If
                    sRTF = sRTF & "{\pard\ql\b " & aMeses(i2).ToUpper.PadRight(campo1, ".") & Space(5) & _
                        eseArco.VolMax(i - 1).ToString.PadFillRight(campo2) & "}\par " & Chr(13)

                Next
            Case TipoArcos.Conduccion
                sRTF = sRTF & "{\pard\ql\b " & "Coef. rest. según estado [0 a 1] ".PadRight(campo1, ".") & Space(5) & _
                           eseArco.Variable(2).ToString.PadFillRight(campo2) & "}\par " & Chr(13)

                sRTF = sRTF & "{\pard\ql\b " & "Volumen máximo de circulación (hm3)}\par " & Chr(13)
                For i = 1 To 12
                    If i <= 3 Then
                        i2 = i + 9
                    Else
                        i2 = i - 3
                    End If
                    sRTF = sRTF & "{\pard\ql\b " & aMeses(i2).ToUpper.PadRight(campo1, ".") & Space(5) & _
                        eseArco.VolMax(i - 1).ToString.PadFillRight(campo2) & "}\par " & Chr(13)

                Next
            ' In VB a Select Case branch does not fall through. This empty Conduccion_obligatoria
            ' case, like Conduccion_rio below, adds nothing beyond the general rows.
            Case TipoArcos.Conduccion_obligatoria
            Case TipoArcos.Descarga_natural
                ' Variable(0) from 1 to 5 picks the discharge type name. For an index outside that
                ' range, Choose returns Nothing.
                Dim sTIPO_DESCARGA As String = _
                    Choose(eseArco.Variable(0), "manantial", "rio con nivel cte.", _
                            "oculta", "laguna", "río con curva de gastos")

                sRTF = sRTF & "{\pard\ql\b " & "Tipo de salida ".PadRight(campo1, ".") & Space(5) & _
    sTIPO_DESCARGA.PadFillRight(campo2) & "}\par " & Chr(13)

                ' Each subtype reads its own set of Variable slots. Case 1 uses 1 and 2. Case 2
                ' uses 1, 2 and 3. Cases 3 and 4 use 1, 3 and 4, skipping 2. Case 5 uses 1, 2, 4
                ' and 5, skipping 3. Any other value adds no rows.
                Select Case eseArco.Variable(0)
                    Case 1
                        sRTF = sRTF & "{\pard\ql\b " & "Coeficiente de agotamiento (dias-1) ".PadRight(campo1, ".") & Space(5) & _
                        eseArco.Variable(1).ToString.PadFillRight(campo2) & "}\par " & Chr(13)
                        sRTF = sRTF & "{\pard\ql\b " & "Salida del acuífero (m.s.n.m.) ".PadRight(campo1, ".") & Space(5) & _
                        eseArco.Variable(2).ToString.PadFillRight(campo2) & "}\par " & Chr(13)
                    Case 2
                        '''conductancia      
                        sRTF = sRTF & "{\pard\ql\b " & "Conductancia (m2/día) ".PadRight(campo1, ".") & Space(5) & _
                        eseArco.Variable(1).ToString.PadFillRight(campo2) & "}\par " & Chr(13)

                        '''muro acuifero      
                        sRTF = sRTF & "{\pard\ql\b " & "Lecho del río (m.s.n.m.) ".PadRight(campo1, ".") & Space(5) & _
                        eseArco.Variable(2).ToString.PadFillRight(campo2) & "}\par " & Chr(13)

                        '''nivel de agua base      
                        sRTF = sRTF & "{\pard\ql\b " & "Nivel del río (m.s.n.m.) ".PadRight(campo1, ".") & Space(5) & _
                        eseArco.Variable(3).ToString.PadFillRight(campo2) & "}\par " & Chr(13)
                    Case 3, 4
                        sRTF = sRTF & "{\pard\ql\b " & "Coeficiente de agotamiento (dias-1) ".PadRight(campo1, ".") & Space(5) & _
                        eseArco.Variable(1).ToString.PadFillRight(campo2) & "}\par " & Chr(13)

                        Dim ssss As String
                        ' Subtypes 3 and 4 share one layout and differ only in labels. Subtype 3
                        ' shows two aquifer floors, while subtype 4 shows an aquifer floor and a
                        ' wetland floor.
                        If eseArco.Variable(0) = 3 Then
                            ssss = "Muro acuífero 1"
                        Else
                            ssss = "Muro acuífero"
                        End If


                        '''muro acuifero      
                        sRTF = sRTF & "{\pard\ql\b " & (ssss & " (m.s.n.m.) ").PadRight(campo1, ".") & Space(5) & _
                        eseArco.Variable(3).ToString.PadFillRight(campo2) & "}\par " & Chr(13)

                        If eseArco.Variable(0) = 3 Then
                            ssss = "Muro acuífero 2"
                        Else
                            ssss = "Muro humedal"
                        End If


                        '''muro humedal     
                        sRTF = sRTF & "{\pard\ql\b " & (ssss & " (m.s.n.m.) ").PadRight(campo1, ".") & Space(5) & _
                        eseArco.Variable(4).ToString.PadFillRight(campo2) & "}\par " & Chr(13)

                    ' The rating curve row is a heading only. The a and b coefficients that follow
                    ' come from Variable(4) and Variable(5), and Ho from Variable(2).
                    Case 5
                        '''conductancia      
                        sRTF = sRTF & "{\pard\ql\b " & "Conductancia (m2/día) ".PadRight(campo1, ".") & Space(5) & _
                        eseArco.Variable(1).ToString.PadFillRight(campo2) & "}\par " & Chr(13)

                        '''lecho rio      
                        sRTF = sRTF & "{\pard\ql\b " & "Lecho del río (Ho) (m.s.n.m.) ".PadRight(campo1, ".") & Space(5) & _
                        eseArco.Variable(2).ToString.PadFillRight(campo2) & "}\par " & Chr(13)

                        '''salto      
                        sRTF = sRTF & "{\pard\ql\b " & "Curva de gastos (Q[m³/s] = a (Hm-Ho)^b)}\par " & Chr(13)

                        '''a      
                        sRTF = sRTF & "{\pard\ql\b " & "donde a = ".PadRight(campo1, ".") & Space(5) & _
                        eseArco.Variable(4).ToString.PadFillRight(campo2) & "}\par " & Chr(13)

                        '''b      
                        sRTF = sRTF & "{\pard\ql\b " & "donde b = ".PadRight(campo1, ".") & Space(5) & _
                        eseArco.Variable(5).ToString.PadFillRight(campo2) & "}\par " & Chr(13)

                End Select

            Case TipoArcos.Conduccion_rio
            ' Toma_ecologica keeps the optional and critical settings in different places. The
            ' optional priority is in Variable(4) and the critical priority in Prioridad. The
            ' optional coefficient is in Variable(3) and the critical coefficient in Variable(2).
            Case TipoArcos.Toma_ecologica
                ' campos para VOLÚMENES
                sRTF = sRTF & "{\pard\ql\b " & "Prioridad (opt) ".PadRight(campo1, ".") & Space(5) & _
                           eseArco.Variable(4).ToString.PadFillRight(campo2) & "}\par " & Chr(13)

                sRTF = sRTF & "{\pard\ql\b " & "Prioridad (cri)".PadRight(campo1, ".") & Space(5) & _
                           eseArco.Prioridad.ToString.PadFillRight(campo2) & "}\par " & Chr(13)

                sRTF = sRTF & "{\pard\ql\b " & "Coef. rest. según estado (opt) [0 a 1] ".PadRight(campo1, ".") & Space(5) & _
                           eseArco.Variable(3).ToString.PadFillRight(campo2) & "}\par " & Chr(13)

                sRTF = sRTF & "{\pard\ql\b " & "Coef. rest. según estado (cri)[0 a 1] ".PadRight(campo1, ".") & Space(5) & _
                           eseArco.Variable(2).ToString.PadFillRight(campo2) & "}\par " & Chr(13)

                sRTF = sRTF & "{\pard\ql\b " & "Volumen máximo de circulación (hm3)}\par " & Chr(13)
                For i = 1 To 12
                    If i <= 3 Then
                        i2 = i + 9
                    Else
                        i2 = i - 3
                    End If
                    sRTF = sRTF & "{\pard\ql\b " & aMeses(i2).ToUpper.PadRight(campo1, ".") & Space(5) & _
                        eseArco.VolMax(i - 1).ToString.PadFillRight(campo2) & "}\par " & Chr(13)

                Next
        End Select

        sRTF = sRTF & " \par"

        Return sRTF
    End Function
End Module
