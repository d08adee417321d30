' Handles the chart form's mouse, text box and timer events. A left-button release on the map does
' one of three things, depending on the tool mode in nOpcion: it selects points in a rectangle,
' runs a zoom-style action and redraws, or picks a single point. A right-button release in cursor
' mode opens the properties of the axis whose margin was clicked. Four data text boxes and four
' step boxes are told apart by the index taken from their names. The bMeMeto flag decides whether
' a text change is applied to the interpretation straight away or held until Enter or loss of
' focus.
Imports System.Windows.Forms
Imports System.Drawing
Imports funGene.funMates
Imports funGene.funDeclara
Imports funGene.funExtensiones
Imports funGene.funCadenas
Imports funGene.funMisce
Imports funGene.funCtrs
Imports funGene.funTipos
Imports funGene.funValidaTeclas
Imports funGDI.funGDI
Imports funGDI.funRelleno
Imports funPibe.funDeclara
Imports funTrasero.funDeclara
Imports funTrasero.funGraficos
Imports funTrasero.funFrmGraf

Partial Public Class frmGraficoSlug
    Inherits System.Windows.Forms.Form

#Region "Eventos"
    ''' <summary>
    ''' Delegate signatures for notifications about chart and interpretation changes, running the
    ''' interpretation, closing, help and interpretation notes.
    ''' </summary>
    Public Delegate Sub CambioEnGraficoEventHandler(ByVal elGrafico As funTrasero.clsGrafico, ByVal laInterpreta As clsInterpretaSlug)
    Public Delegate Sub CambioEnInterpretaEventHandler(ByVal laInterpretacion As clsInterpretaSlug)
    Public Delegate Sub EjecutarInterpretacionEventHandler()
    Public Delegate Sub MeCierroEventHandler()
    Public Delegate Sub MuestraAyudaEventHandler(ByVal nLoQue As Integer)
    Public Delegate Sub MuestraNotasInterpretacionEventHandler(ByVal elTexto As String)
#End Region

    Private esaInterpreta As clsInterpretaSlug
    ''' <summary>
    ''' Index of the data text box that Timer1_Tick steps, which is also the index into aIncr.
    ''' </summary>
    Private numControl As Integer
    ''' <summary>
    ''' Multiplier on the percentage step in Timer1_Tick: with 1 the value grows, with -1 it
    ''' shrinks.
    ''' </summary>
    Private nFactor As Integer
    ''' <summary>
    ''' Filled by queHeCazado; the count shown is Length - 1, so a length of 1 means nothing was
    ''' picked.
    ''' </summary>
    Private aCampoR() As Integer
    ''' <summary>
    ''' True means a text change is applied at once through sacaDatosDesdeText; typing a printable
    ''' key sets it to False so half-typed values are not applied.
    ''' </summary>
    Private bMeMeto As Boolean 'Indica que me meto en el combo, txt, cmd
    ''' <summary>
    ''' Corners of the mouse rectangle handed to queHeCazado and DoAccion; pPunto2 is set on button
    ''' release.
    ''' </summary>
    Private pPunto1, pPunto2 As Point
    Private bTracking As Boolean
    Private bDobleClick As Boolean

    ''' <summary>
    ''' Current map tool, chosen by the Select Case blocks in picMapa_MouseUp.
    ''' </summary>
    Private nOpcion As Integer
    ''' <summary>
    ''' True only while the left button is held on the legend resize grip.
    ''' </summary>
    Private bRedim As Boolean
    ''' <summary>
    ''' Grip-relative mouse position at press, used as the origin of the resize deltas.
    ''' </summary>
    Private nRatonX, nRatonY As Integer
    ''' <summary>
    ''' Clamped form position for the picPuntos pop-up.
    ''' </summary>
    Private nFormuX, nFormuY As Integer

    Private Sub picMapa_MouseUp(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles picMapa.MouseUp
        'Me va la perola (otra vez) con las coordenadas del ratón. Dios me olvidé de
        'transformarlas a coordenadas del gráfico
        Dim bSeleccionado As Boolean
        Dim pPunto As Point
        pPunto2.X = e.X : pPunto2.Y = e.Y
        If e.Button = Windows.Forms.MouseButtons.Left Then
            Select Case nOpcion
                Case 0 'Puede seleccionar algunos puntos
                    ' Rectangle selection: the pop-up shows the count and an OK/cancel pair and a
                    ' checkbox so the user can act on the selection.
                    bSeleccionado = queHeCazado(pPunto1, pPunto2)
                    If aCampoR.Length > 1 Then
                        lblPuntos.Text = CStr(aCampoR.Length - 1) + " " + APLI_PIBE_AVISO162
                        chkPuntos.Checked = bSeleccionado
                        picPuntos.Height = 75
                        ' Keeps the pop-up inside the form. Example: picMapa.Left 10, e.X 500,
                        ' form width 600, panel width 150 gives min(510, 450) = 450, then max(10,
                        ' 450) = 450.
                        nFormuX = fMax(picMapa.Left, fMin(picMapa.Left + e.X, Me.Width - picPuntos.Width))
                        nFormuY = fMax(picMapa.Top, fMin(picMapa.Top + e.Y, Me.Height - (picPuntos.Height + picEstado.Height)))
                        picPuntos.Location = New Point(nFormuX, nFormuY)
                        imgPuntos.Visible = True
                        cmdOK_0.Visible = True
                        cmdOK_1.Visible = True
                        chkPuntos.Enabled = True
                        picPuntos.Visible = True
                    Else
                        picPuntos.Visible = False
                    End If

                Case 1, 2, 4 'Calcula por aquí debajo
                    'Capullo que estoy con las coordenadas malaje.
                    bSeleccionado = DoAccion(nOpcion, pPunto1, pPunto2, Me)
                    If bSeleccionado Then
                        refrescar(True, True)
                    End If

                Case 3 'Selección de puntos
                    ' Single-point pick: a shorter panel with the buttons hidden and the checkbox
                    ' disabled, offset 10 pixels from the cursor and clamped the same way as in
                    ' case 0.
                    bSeleccionado = queHeCazado(pPunto2)
                    If bSeleccionado Then
                        picPuntos.Height = 50
                        nFormuX = fMax(picMapa.Left, fMin(picMapa.Left + e.X + 10, Me.Width - picPuntos.Width))
                        nFormuY = fMax(picMapa.Top, fMin(picMapa.Top + e.Y + 10, Me.Height - (picPuntos.Height + picEstado.Height)))
                        picPuntos.Location = New Point(nFormuX, nFormuY)
                        imgPuntos.Visible = False
                        cmdOK_0.Visible = False
                        cmdOK_1.Visible = False
                        chkPuntos.Enabled = False
                        picPuntos.Visible = True
                    Else
                        picPuntos.Visible = False
                    End If

            End Select
            ' Any left-button release ends a pending double-click state.
            bDobleClick = False


        ElseIf e.Button = Windows.Forms.MouseButtons.Right Then
            Select Case nOpcion
                Case 1            'NZoom = 1 'zoom 
                Case 2            'NZoomX = 2 'zoom en aspa
                Case 3            'NZoomY = 3 'zoom en aspa
                Case 0            'NCursor = 0
                    'A ver si he clickado al EJEY y saco parametros cambiables
                    If e.X < miGrafico.bordeIzquierdo Then
                        propiedadesEje(Me, miGrafico.EjeY)
                        Exit Sub
                    End If

                    'A ver si he clickado al EJEX y saco parametros cambiables
                    If e.Y > miGrafico.Lienzo.Height - miGrafico.bordeInferior Then
                        propiedadesEje(Me, miGrafico.EjeX)
                        Exit Sub
                    End If
                    'A ver si he clickado al EJEY2 y saco parametros cambiables
                    If e.X > miGrafico.Lienzo.Width - miGrafico.bordeDerecho Then
                        ' The right margin counts as an axis only when a second vertical axis
                        ' carries series.
                        If miGrafico.b2EjeY_conSeries Then
                            propiedadesEje(Me, miGrafico.SegundoEjeVertical)
                            Exit Sub
                        End If
                    End If
            End Select
        End If
        bTracking = False
    End Sub

    Private Sub picEstado_Paint(ByVal sender As Object, ByVal e As System.Windows.Forms.PaintEventArgs) Handles picEstado.Paint
    End Sub

    Private Sub picEstado_Resize(ByVal sender As Object, ByVal e As System.EventArgs) Handles picEstado.Resize
        Dim i, nLeft As Integer
        Dim anAncho(4) As Integer
        Dim nAlto, nAncho As Single
        ' Layout runs only when bMeMeto is True.
        If Not bMeMeto Then Exit Sub
        nAlto = picEstado.ClientRectangle.Height - 2
        nAncho = picEstado.ClientRectangle.Width - 2

        'Hallamos los anchos
        anAncho(4) = 50
        ' Panel 4 is a fixed 50 pixels, panels 0 to 2 share the rest equally and panel 3 is
        ' hidden. Example: client width 302 gives nAncho 300, (300 - 50) \ 3 = 83, and lefts of 1,
        ' 84, 167, 250, 250.
        anAncho(0) = fMax(0, CInt(nAncho - anAncho(4)) \ 3)
        anAncho(1) = anAncho(0)
        anAncho(2) = anAncho(0)
        anAncho(3) = 0

        nLeft = 1
        For i = 0 To UBound(anAncho)
            apicPanel(i).miPanel.Width = anAncho(i)
            apicPanel(i).miPanel.SetBounds(nLeft, 1, anAncho(i), CInt(nAlto))
            nLeft = nLeft + anAncho(i)
        Next i

    End Sub

    Private Sub picResize_1_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles picResize_1.Click
    End Sub

    Private Sub picResize_1_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles picResize_1.MouseDown
        If e.Button = Windows.Forms.MouseButtons.Left Then
            bRedim = True
            nRatonX = e.X
            nRatonY = e.Y
        End If
    End Sub

    Private Sub picResize_1_MouseMove(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles picResize_1.MouseMove
        Dim nAncho As Integer
        Dim nAlto As Integer
        If bRedim Then
            ' The size follows the mouse movement since the press. Width is kept between 200 and
            ' half the map width, height between 75 and half the map height; the lower bound wins
            ' when half the map is smaller.
            nAncho = picLeyendaMapa.Width + (e.X - nRatonX)
            nAlto = picLeyendaMapa.Height + (e.Y - nRatonY)
            picLeyendaMapa.Width = fMax(200, fMin(nAncho, CInt(picMapa.Width \ 2)))
            picLeyendaMapa.Height = fMax(75, fMin(nAlto, CInt(picMapa.Height \ 2)))
        End If
    End Sub

    Private Sub picResize_1_MouseUp(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles picResize_1.MouseUp
        bRedim = False
        ' The legend is repainted only once, at the end of the drag, not on every move.
        pintaLeyendaMapa()
    End Sub

    Private Sub txtDatos_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles _
    txtDatos_0.GotFocus, txtDatos_1.GotFocus, txtDatos_2.GotFocus, txtDatos_3.GotFocus
    End Sub

    Private Sub txtDatos_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles _
    txtDatos_0.KeyDown, txtDatos_1.KeyDown, txtDatos_2.KeyDown, txtDatos_3.KeyDown
        ' Enter always applies the text, even if it did not change, and re-enables live updates.
        If e.KeyCode = Keys.Enter Then
            bMeMeto = True
            Dim nIndex As Integer
            Dim txt As TextBox = sender
            nIndex = getIndex(txt.Name)
            sacaDatosDesdeText(nIndex, txt.Text)
        End If
    End Sub

    Private Sub txtDatos_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles _
    txtDatos_0.KeyPress, txtDatos_1.KeyPress, txtDatos_2.KeyPress, txtDatos_3.KeyPress
        Dim nIndex, nKey As Integer
        Dim txt As TextBox = sender
        nIndex = getIndex(txt.Name)
        nKey = AscW(e.KeyChar)
        ' Control characters such as backspace and Enter skip the filter and leave bMeMeto
        ' unchanged.
        If nKey < 32 Then Exit Sub
        bMeMeto = False
        Select Case nIndex
            ' Boxes 0 and 1 accept a sign and decimals, box 2 only digits, box 3 decimals without
            ' a sign.
            Case 0, 1 : e = limitaTeclas(sender, e, RestriccionTeclas.Solo_numeros_decimal_menos, "")
            Case 2 : e = limitaTeclas(sender, e, RestriccionTeclas.Solo_numeros, "")
            Case 3 : e = limitaTeclas(sender, e, RestriccionTeclas.Solo_numeros_decimal, "")
        End Select
    End Sub

    Private Sub txtDatos_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles _
    txtDatos_0.LostFocus, txtDatos_1.LostFocus, txtDatos_2.LostFocus, txtDatos_3.LostFocus
        ' Set first so that the "0" written into an empty box fires TextChanged and is applied at
        ' once.
        bMeMeto = True
        Dim txt As TextBox = sender
        Dim nIndex As Integer = getIndex(txt.Name)
        Dim bCambio As Boolean = False
        If txt.Text = "" Then txt.Text = "0"
        Select Case nIndex
            Case 0
                ' The meaning of boxes 0 and 1 depends on the method: nTT and nSS in Cooper mode,
                ' otherwise nKK and LE. A change is pushed only when the number differs from the
                ' interpretation's current value.
                If esaInterpreta.MODO = metodo_interpreta.Cooper Then
                    bCambio = (esaInterpreta.nTT <> txt.Text.ToNumber)
                Else
                    bCambio = (esaInterpreta.nKK <> txt.Text.ToNumber)
                End If

            Case 1
                If esaInterpreta.MODO = metodo_interpreta.Cooper Then
                    bCambio = (esaInterpreta.nSS <> txt.Text.ToNumber)
                Else
                    bCambio = (esaInterpreta.LE <> txt.Text.ToNumber)
                End If

            Case 2 : bCambio = (esaInterpreta.BB <> txt.Text.ToNumber)
            Case 3 : bCambio = (esaInterpreta.nSigma <> txt.Text.ToNumber)
        End Select
        If bCambio Then
            sacaDatosDesdeText(nIndex, txt.Text)
        End If
    End Sub
    Private Sub txtDatos_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles _
    txtDatos_0.TextChanged, txtDatos_1.TextChanged, txtDatos_2.TextChanged, txtDatos_3.TextChanged
        ' Applies only when live updates are on and an interpretation exists; this is how
        ' Timer1_Tick's writes reach the interpretation.
        If Not (bMeMeto And esaInterpreta IsNot Nothing) Then Exit Sub
        Dim nIndex As Integer
        Dim txt As TextBox = sender
        nIndex = getIndex(txt.Name)
        sacaDatosDesdeText(nIndex, txt.Text)
    End Sub

    Private Sub txtInc_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles _
    txtInc_0.KeyPress, txtInc_1.KeyPress, txtInc_2.KeyPress, txtInc_3.KeyPress
        e = limitaTeclas(sender, e, RestriccionTeclas.Solo_numeros, "")
    End Sub

    Private Sub txtInc_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles _
    txtInc_0.LostFocus, txtInc_1.LostFocus, txtInc_2.LostFocus, txtInc_3.LostFocus
        Dim txt As TextBox = sender
        Dim nValor As Integer
        Dim nControl As Integer = getIndex(txt.Name)

        ' Non-numeric text becomes 0, and the clamp then raises it to 1, so each step lies between
        ' 1 and 100 percent. For example, "250" is stored as 100.
        nValor = If(IsNumeric(txt.Text), CInt(txt.Text), 0)
        nValor = fMax(1, fMin(nValor, 100))
        txt.Text = CStr(nValor)
        aIncr(nControl) = nValor
    End Sub

    Private Sub txtInc_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles _
    txtInc_0.TextChanged, txtInc_1.TextChanged, txtInc_2.TextChanged, txtInc_3.TextChanged
    End Sub

    Private Sub Timer1_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles _
    Timer1.Tick
        ' Each tick scales the chosen box by a percentage. Example: value 2, aIncr 10, nFactor 1
        ' gives 2.2; nFactor -1 gives 1.8. A value of 0 stays 0. The result is formatted by
        ' fFormatoLimitado with the arguments 5 and True.
        Dim txt As TextBox = oControlTexto(numControl)
        Dim nValor As Single
        nValor = If(IsNumeric(txt.Text), CSng(txt.Text), 0)
        txt.Text = fFormatoLimitado(CSng(nValor * (1 + nFactor * aIncr(numControl) / 100)), 5, True)
    End Sub

    Private Sub VScroll1_ValueChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles _
    VScroll1.ValueChanged
        ' Scrolls the legend by moving it up by the scroll value inside its container.
        picLeyenda.Top = -VScroll1.Value
    End Sub
End Class
