' Keeps the graph form's 16 data boxes, 16 increment boxes and legend scroller in step with the
' interpretation held in esaInterpreta. Leaving a data box validates its text and compares it with
' the model field the box edits. Only a differing value is passed to sacaDatosDesdeText. Once
' bMeMeto is set, every later text change is passed on at once without validation. Increment boxes
' hold a percentage stored in aIncr, which Timer1 applies repeatedly to the data box at
' numControl.
Imports funGene.funMisce
Imports funGene.funExtensiones
Imports funGene.funMates
Imports funGene.funCadenas
Imports funGene.funValidaTeclas

Partial Public Class frmGraficoPibe
    Inherits Form

    Public Delegate Sub CambioEnGraficoEventHandler(ByVal elGrafico As funTrasero.clsGrafico)
    Public Delegate Sub CambioEnInterpretaEventHandler(ByVal laInterpretacion As clsInterpreta)
    Public Delegate Sub EjecutarOptimizacionEventHandler()
    Public Delegate Sub MeCierroEventHandler()
    Public Delegate Sub MuestraAyudaEventHandler(ByVal nLoQue As Integer)
    Public Delegate Sub MuestraNotasInterpretacionEventHandler(ByVal elTexto As String)

    Private Sub txtDatos_LostFocus(ByVal sender As Object, ByVal e As EventArgs) Handles txtDatos_3.LostFocus, txtDatos_2.LostFocus, txtDatos_1.LostFocus, txtDatos_0.LostFocus, txtDatos_6.LostFocus, txtDatos_5.LostFocus, txtDatos_4.LostFocus, txtDatos_8.LostFocus, txtDatos_7.LostFocus, txtDatos_9.LostFocus, txtDatos_11.LostFocus, txtDatos_10.LostFocus, txtDatos_13.LostFocus, txtDatos_12.LostFocus, txtDatos_15.LostFocus, txtDatos_14.LostFocus
        ' Because the flag is raised before the text is rewritten below, that rewrite itself
        ' raises TextChanged and is passed through txtDatos_TextChanged as well.
        bMeMeto = True

        Dim oTexto As TextBox = CType(sender, TextBox)
        Dim nIn As Integer = getIndex(oTexto.Name)
        Dim nBien As Integer

        ' The validation rule depends on the mode: box 3 uses rule 93 under bAFECC, 83 in Thiem
        ' mode, otherwise its own index; for example box 5 uses rule 5.
        If nIn = 3 And esaInterpreta.bAFECC Then
            nBien = 93
        ElseIf nIn = 3 And esaInterpreta.MODO = metodo_interpreta.Thiem Then
            nBien = 83
        Else
            nBien = nIn
        End If

        ' Box 2 swaps to rule 92 under bAFECC; this runs after the box 3 choice, so the two
        ' overrides never meet.
        If nIn = 2 And esaInterpreta.bAFECC Then
            nBien = 92
        End If

        oTexto.Text = controlValorCampo(10, nBien, oTexto.Text)

        Dim bCambiado As Boolean = False
        ' An empty result becomes "0", so the comparisons below and the value written always have
        ' a number.
        If oTexto.Text = "" Then oTexto.Text = "0"

        ' Each index is compared with the model field it edits; boxes 2 and 3 map to different
        ' fields by mode, in the same way as the rule choice above.
        Select Case nIn
            Case 0
                bCambiado = (esaInterpreta.nTT <> oTexto.Text.ToNumber)
            Case 1
                bCambiado = (esaInterpreta.nSS <> oTexto.Text.ToNumber)
            Case 2
                If esaInterpreta.bAFECC Then
                    bCambiado = (esaInterpreta.nDIF <> oTexto.Text.ToNumber)
                Else
                    bCambiado = (esaInterpreta.nVCAP <> oTexto.Text.ToNumber)
                End If
            Case 3
                If esaInterpreta.bAFECC Then
                    bCambiado = (esaInterpreta.MiEnsayo.elManantial.Descenso <> oTexto.Text.ToNumber)
                ElseIf esaInterpreta.MODO = metodo_interpreta.Thiem Then
                    bCambiado = (esaInterpreta.nRINF <> oTexto.Text.ToNumber)
                Else
                    bCambiado = (esaInterpreta.nREF <> oTexto.Text.ToNumber)
                End If
            Case 4
                bCambiado = (esaInterpreta.nBH <> oTexto.Text.ToNumber)
            Case 5
                bCambiado = (esaInterpreta.nINSIG <> oTexto.Text.ToNumber)
            Case 6
                bCambiado = (esaInterpreta.nBETA <> oTexto.Text.ToNumber)
            Case 7
                bCambiado = (esaInterpreta.nR2 <> oTexto.Text.ToNumber)
            Case 8
                bCambiado = (esaInterpreta.nT2 <> oTexto.Text.ToNumber)
            Case 9
                bCambiado = (esaInterpreta.nH0 <> oTexto.Text.ToNumber)
            ' Boxes 10 and 11 edit the stratum selected in cmbDatos_10, reusing nBien as that
            ' index; with no strata or no selection (-1), bCambiado stays False and nothing is
            ' written.
            Case 10, 11
                nBien = cmbDatos_10.SelectedIndex
                If esaInterpreta.MiEnsayo.misEstratos.Count > 0 And nBien >= 0 Then
                    Dim est As clsAcuiEstra = esaInterpreta.MiEnsayo.misEstratos(nBien)
                    If nIn = 10 Then
                        bCambiado = (est.Transmisividad <> oTexto.Text.ToNumber)
                    Else
                        bCambiado = (est.CoefAlmacena <> oTexto.Text.ToNumber)
                    End If
                End If
            Case 12
                bCambiado = (esaInterpreta.nDFLU <> oTexto.Text.ToNumber)
            Case 13
                bCambiado = (esaInterpreta.nPEND <> oTexto.Text.ToNumber)
            Case 14
                bCambiado = (esaInterpreta.nNN <> oTexto.Text.ToNumber)
            Case 15
                bCambiado = (esaInterpreta.nBB <> oTexto.Text.ToNumber)
        End Select

        ' Leaving a box whose value equals the model writes nothing here.
        If bCambiado Then sacaDatosDesdeText(nIn, oTexto.Text)

    End Sub

    ''' <summary>
    ''' Edits are written on every keystroke only after bMeMeto is set and an interpretation exists;
    ''' unlike LostFocus, no validation rule is applied first.
    ''' </summary>
    Private Sub txtDatos_TextChanged(ByVal sender As Object, ByVal e As EventArgs) Handles txtDatos_3.TextChanged, txtDatos_2.TextChanged, txtDatos_1.TextChanged, txtDatos_0.TextChanged, txtDatos_6.TextChanged, txtDatos_5.TextChanged, txtDatos_4.TextChanged, txtDatos_8.TextChanged, txtDatos_7.TextChanged, txtDatos_9.TextChanged, txtDatos_11.TextChanged, txtDatos_10.TextChanged, txtDatos_13.TextChanged, txtDatos_12.TextChanged, txtDatos_15.TextChanged, txtDatos_14.TextChanged

        If bMeMeto And Not esaInterpreta Is Nothing Then

            Dim oControlTexto As TextBox = CType(sender, TextBox)
            Dim nIn As Integer = getIndex(oControlTexto.Name)

            sacaDatosDesdeText(nIn, oControlTexto.Text)

        End If
    End Sub

    Private Sub txtInc_KeyPress(ByVal sender As Object, ByVal e As KeyPressEventArgs) Handles txtInc_3.KeyPress, txtInc_2.KeyPress, txtInc_1.KeyPress, txtInc_0.KeyPress, txtInc_6.KeyPress, txtInc_5.KeyPress, txtInc_4.KeyPress, txtInc_8.KeyPress, txtInc_7.KeyPress, txtInc_9.KeyPress, txtInc_11.KeyPress, txtInc_10.KeyPress, txtInc_13.KeyPress, txtInc_12.KeyPress, txtInc_15.KeyPress, txtInc_14.KeyPress
        ' Typing is restricted to numeric keys by limitaTeclas; the returned event args replace
        ' the local e.
        e = limitaTeclas(sender, e, RestriccionTeclas.Solo_numeros, "")
    End Sub

    Private Sub txtInc_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtInc_3.LostFocus, txtInc_2.LostFocus, txtInc_1.LostFocus, txtInc_0.LostFocus, txtInc_6.LostFocus, txtInc_5.LostFocus, txtInc_4.LostFocus, txtInc_8.LostFocus, txtInc_7.LostFocus, txtInc_9.LostFocus, txtInc_11.LostFocus, txtInc_10.LostFocus, txtInc_13.LostFocus, txtInc_12.LostFocus, txtInc_15.LostFocus, txtInc_14.LostFocus
        Dim oTexto As TextBox = CType(sender, TextBox)
        Dim nIn As Integer = getIndex(oTexto.Name)
        Dim nValor As Integer

        'Controlo que lo escrito es correcto
        nValor = If(IsNumeric(oTexto.Text), CInt(Math.Max(0, Math.Min(CDbl(oTexto.Text), 100))), 0)
        ' The lower bound is then raised to 1, so "abc" or "0.4" both end as 1.
        nValor = fMax(1, fMin(nValor, 100))
        oTexto.Text = CStr(nValor)

        'lo guardo
        aIncr(nIn) = nValor

    End Sub

    Private Sub txtInc_TextChanged(ByVal sender As Object, ByVal e As EventArgs) Handles txtInc_3.TextChanged, txtInc_2.TextChanged, txtInc_1.TextChanged, txtInc_0.TextChanged, txtInc_6.TextChanged, txtInc_5.TextChanged, txtInc_4.TextChanged, txtInc_8.TextChanged, txtInc_7.TextChanged, txtInc_9.TextChanged, txtInc_11.TextChanged, txtInc_10.TextChanged, txtInc_13.TextChanged, txtInc_12.TextChanged, txtInc_15.TextChanged, txtInc_14.TextChanged

    End Sub

    ''' <summary>
    ''' Each tick scales the box at numControl by 1 + nFactor·aIncr/100; with value 10, aIncr 5 and
    ''' nFactor 1 the box becomes 10.5. Non-numeric text counts as 0 and stays 0.
    ''' </summary>
    Private Sub Timer1_Tick(ByVal sender As Object, ByVal e As EventArgs) Handles Timer1.Tick
        Dim oTexto As TextBox = oControlTexto(numControl)
        Dim nValor As Single = If(IsNumeric(oTexto.Text), CSng(oTexto.Text), 0)
        oTexto.Text = fFormatoLimitado(CSng(nValor * (1 + nFactor * aIncr(numControl) / 100)), 5, True)

    End Sub

    Private Sub VScroll1_ValueChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles VScroll1.ValueChanged
        ' The legend picture moves up by the scroll value, so scrolling down reveals its lower
        ' part.
        picLeyenda.Top = -VScroll1.Value
    End Sub

End Class
