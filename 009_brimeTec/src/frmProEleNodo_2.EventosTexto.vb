' Validates the numeric text boxes of the node-editing form. Key presses are filtered to whole or
' decimal numbers according to each box's index. When a box loses focus, its value is clamped to a
' range for that index and copied into the form's fields or the aVar array. Both handlers get the
' index from the control's name with getIndex, so the Handles lists and the Select Case arms must
' agree. Several rules depend on _miNodo.TipoNodo, which must be set before the boxes receive
' input.
Imports funGene.funExtensiones
Imports funGene.funMisce
Imports funGene.funValidaTeclas
Imports funGene.funMates
Imports funGrafos
Partial Public Class frmProEleNodo_2
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Boxes whose index has no arm here, such as 0, 3 and 4, accept any key. Box 19 takes only
    ''' whole numbers for a Deposito node and decimals for any other node type.
    ''' </summary>
    Private Sub txtDatos_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtDatos_0.KeyPress, txtDatos_1.KeyPress, txtDatos_2.KeyPress, txtDatos_3.KeyPress, txtDatos_4.KeyPress, txtDatos_5.KeyPress, txtDatos_6.KeyPress, txtDatos_7.KeyPress, txtDatos_9.KeyPress, txtDatos_10.KeyPress, txtDatos_11.KeyPress, txtDatos_12.KeyPress, txtDatos_13.KeyPress, txtDatos_14.KeyPress, txtDatos_15.KeyPress, txtDatos_17.KeyPress, txtDatos_18.KeyPress, txtDatos_19.KeyPress, txtDatos_20.KeyPress, txtDatos_21.KeyPress, txtDatos_22.KeyPress, txtDatos_23.KeyPress, txtDatos_24.KeyPress, txtDatos_25.KeyPress, txtDatos_28.KeyPress, txtDatos_29.KeyPress, txtDatos_30.KeyPress, txtDatos_31.KeyPress, txtDatos_32.KeyPress, txtDatos_33.KeyPress, txtDatos_34.KeyPress
        Dim txt As TextBox = sender
        Dim nIndice As Integer = getIndex(txt.Name)
        Select Case nIndice
            Case 9, 10, 11, 1, 2, 14, 15
                e = limitaTeclas(sender, e, RestriccionTeclas.Solo_numeros_decimal, "")
            Case 7, 21, 33, 34, 6, 5
                e = limitaTeclas(sender, e, RestriccionTeclas.Solo_numeros, "")
            Case 12, 13, 17, 18, 20, 22, 23, 24, 25, 28, 29, 30, 31, 32
                e = limitaTeclas(sender, e, RestriccionTeclas.Solo_numeros_decimal, "")
            Case 19
                If _miNodo.TipoNodo = TipoNodos.Deposito Then
                    e = limitaTeclas(sender, e, RestriccionTeclas.Solo_numeros, "")
                Else
                    e = limitaTeclas(sender, e, RestriccionTeclas.Solo_numeros_decimal, "")
                End If
            Case Else
        End Select
    End Sub

    ''' <summary>
    ''' Works in three passes. First, a blank entry in box 19 or in boxes 29 and above is recorded
    ''' as -9999. Second, a range is picked for the box index. Third, the clamped value is stored in
    ''' the field or aVar slot for that box.
    ''' </summary>
    Private Sub txtDatos_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtDatos_0.LostFocus, txtDatos_1.LostFocus, txtDatos_2.LostFocus, txtDatos_5.LostFocus, txtDatos_6.LostFocus, txtDatos_7.LostFocus, txtDatos_9.LostFocus, txtDatos_10.LostFocus, txtDatos_11.LostFocus, txtDatos_12.LostFocus, txtDatos_13.LostFocus, txtDatos_14.LostFocus, txtDatos_15.LostFocus, txtDatos_17.LostFocus, txtDatos_18.LostFocus, txtDatos_19.LostFocus, txtDatos_20.LostFocus, txtDatos_21.LostFocus, txtDatos_22.LostFocus, txtDatos_23.LostFocus, txtDatos_24.LostFocus, txtDatos_25.LostFocus, txtDatos_28.LostFocus, txtDatos_29.LostFocus, txtDatos_30.LostFocus, txtDatos_31.LostFocus, txtDatos_32.LostFocus, txtDatos_33.LostFocus, txtDatos_34.LostFocus, txtDatos_3.LostFocus, txtDatos_4.LostFocus
        Dim t As TextBox = sender
        Dim nIndice As Integer = getIndex(t.Name)
        Dim nMinimo, nMaximo, nValor As Single
        nValor = t.Text.ToNumber
        Dim bTest As Boolean = True
        ' Only these boxes may be left blank. Setting nIndice to -1 sends both later Select Case
        ' blocks to Case Else, so the -9999 just written is neither clamped nor overwritten.
        If t.Text = "" AndAlso (nIndice = 19 Or nIndice >= 29) Then
            Select Case nIndice
                Case 19
                    aVar(12) = -9999
                Case 29
                    aVar(15) = -9999
                Case 30
                    aVar(16) = -9999
                Case 31
                    aVar(17) = -9999
                Case 32
                    aVar(18) = -9999
                Case 33
                    aVar(20) = -9999
                Case 34
                    aVar(21) = -9999
            End Select
            nIndice = -1
            bTest = False
        End If
        Select Case nIndice
            Case 0
                ' The name is not numeric, so clamping is turned off for it. A blank or
                ' whitespace-only name is rejected by putting back the last accepted name held in
                ' sNombre.
                If Trim(txtDatos_0.Text).Length <= 0 Then
                    txtDatos_0.Text = sNombre
                Else
                    sNombre = txtDatos_0.Text
                End If
                bTest = False
            Case 1, 2
                nMinimo = -1000
                nMaximo = 1000
            Case 5
                'eje x
                nMinimo = _miGrafo.xMin
                nMaximo = _miGrafo.xMax
            Case 6
                'eje y
                nMinimo = _miGrafo.yMin
                nMaximo = _miGrafo.yMax
            Case 7
                nMinimo = 1
                nMaximo = 50
            Case 9, 10
                ' The range depends on the node type: Deposito and Presa allow 0 to 1000000,
                ' Arqueta allows 0 to 1000, and every other type allows -1000 to 5000.
                Select Case _miNodo.TipoNodo
                    Case TipoNodos.Deposito, TipoNodos.Presa
                        nMinimo = 0
                        nMaximo = 1000000
                    Case TipoNodos.Arqueta
                        nMinimo = 0
                        nMaximo = 1000
                    Case Else
                        nMinimo = -1000
                        nMaximo = 5000
                End Select
            Case 11
                If _miNodo.TipoNodo = TipoNodos.Deposito Then
                    nMinimo = 0
                    nMaximo = 20
                Else
                    nMinimo = -1000
                    nMaximo = 5000
                End If
            Case 14, 15
                nMinimo = -1000
                nMaximo = 5000
            Case 12
                If _miNodo.TipoNodo = TipoNodos.Acuifero Then
                    nMinimo = 0.1
                    nMaximo = 100000
                Else
                    nMinimo = 0
                    nMaximo = 1
                End If
            Case 13
                nMinimo = 0
                nMaximo = 1
            Case 17
                nMinimo = 0
                nMaximo = 100
            Case 18, 20, 29, 30, 31, 32
                nMinimo = 0
                nMaximo = 10000
            Case 19
                If _miNodo.TipoNodo = TipoNodos.Deposito Then
                    nMinimo = 0
                    nMaximo = 48
                Else
                    nMinimo = 0.1
                    nMaximo = 100000
                End If
            Case 21
                nMinimo = 0
                nMaximo = 359
            Case 22, 23
                nMinimo = 1
                nMaximo = 10000
            Case 24
                nMinimo = 0
                nMaximo = 1000
            Case 25
                nMinimo = 0.1
                nMaximo = 100
            Case 28
                If _miNodo.TipoNodo = TipoNodos.Sondeo Then
                    nMinimo = 1
                    nMaximo = 1000
                Else
                    nMinimo = 0
                    nMaximo = 1000
                End If
            Case 33
                nMinimo = 0
                nMaximo = 1000
            Case 34
                nMinimo = 0
                nMaximo = 1500
            ' Indices 3 and 4 also land here, so their text stays as typed and nothing is stored
            ' for them.
            Case Else
                bTest = False
        End Select
        If bTest Then
            ' The nested fMin/fMax call bounds nValor by nMaximo, then by nMinimo. For example, 75
            ' typed in box 7 becomes 50, and 0 becomes 1. The text is then rewritten so the box
            ' shows the clamped number.
            nValor = fMax(nMinimo, fMin(nValor, nMaximo))
            t.Text = nValor
        End If
        ' Some slots are written by more than one box. aVar(1) is written by boxes 13 and 14,
        ' aVar(3) by 11 and 22, and aVar(4) by 10 and 23. aVar(11) is written by box 25 and by box
        ' 28 for non-Sondeo nodes. In each case, the last of these boxes to lose focus decides the
        ' stored value.
        Select Case nIndice
            Case 1
                nTXx = nValor
            Case 2
                nTYy = nValor
            Case 5, 6
                ' Coordinates are only range-checked. The typed value itself is not stored here;
                ' only bCambiaCoor is set, taking the value of bMeMeto.
                bCambiaCoor = bMeMeto
            Case 7
                nPrior = nValor
            Case 9
                aVar(2) = nValor
            Case 10
                aVar(4) = nValor
            Case 11
                aVar(3) = nValor
            Case 12
                aVar(5) = nValor
            Case 13
                aVar(1) = nValor
            Case 14
                aVar(1) = nValor
            Case 15
                nCota = nValor
            Case 17
                aVar(7) = nValor
            Case 18
                aVar(8) = nValor
            Case 19
                aVar(12) = nValor
            Case 20
                aVar(14) = nValor
            Case 21
                nRotacion = nValor
            Case 22
                aVar(3) = nValor
            Case 23
                aVar(4) = nValor
            Case 24
                aVar(10) = nValor
            Case 25
                aVar(11) = nValor
            Case 28
                ' This matches the Sondeo test used when choosing the range. A Sondeo node's value
                ' goes to aVar(13), and any other node's value goes to aVar(11).
                If _miNodo.TipoNodo = TipoNodos.Sondeo Then
                    aVar(13) = nValor
                Else
                    aVar(11) = nValor
                End If
            Case 29
                aVar(15) = nValor
            Case 30
                aVar(16) = nValor
            Case 31
                aVar(17) = nValor
            Case 32
                aVar(18) = nValor
            Case 33
                aVar(20) = nValor
            Case 34
                aVar(21) = nValor
            Case Else
        End Select

        ' The change flag can only be cleared at this point. It becomes False when bMeMeto is
        ' False, and otherwise keeps its previous value.
        bHayCambiosEnEle = (bMeMeto) And (bHayCambiosEnEle)
    End Sub

End Class
