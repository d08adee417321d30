' Code-behind for the arc properties dialog. It lets the user review and edit an arc's name, label
' placement, font, numeric parameters and monthly volume limits. Load wires the numbered control
' arrays, applies read-only mode and calls iniciaVariables only when both _miGrafo and _miArco are
' set. Each edit handler clamps its value into a form-level field (aVar, aVolMax, aVolMin, nPrior
' and others). Those fields are committed through meteVaris when the user accepts. Every way of
' closing goes through the accept/cancel toolbar handlers, which set bCerrarForm before Close so
' that FormClosing lets the dialog go.
Imports funGene
Imports braraZo
Imports funTrasero

Partial Public Class frmProEleArco_1
    Inherits Form

#Region "Declaraciones"

#End Region

#Region "Eventos del Formulario"
    ''' <summary>
    ''' Opens a font dialog seeded with the arc symbol's current font and colour, with colour choice
    ''' enabled. On OK it keeps the choice in miFuente and miColorF, previews it on lblFuente and
    ''' flags the element as changed. Cancelling the dialog leaves everything untouched.
    ''' </summary>
    Private Sub cmdBuscar_0_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdBuscar_0.Click
        Dim ofdFonts As New FontDialog
        Dim dr As DialogResult

        ofdFonts.Font = Me._miArco.Simbolo.miTexto.Font
        ofdFonts.Color = Me._miArco.Simbolo.miTexto.ColorFont
        ofdFonts.ShowColor = True
        ofdFonts.AllowSimulations = True
        dr = ofdFonts.ShowDialog()

        If dr = DialogResult.OK Then
            miFuente = ofdFonts.Font
            miColorF = ofdFonts.Color
            lblFuente.Font = miFuente
            lblFuente.ForeColor = miColorF
            lblFuente.Text = miFuente.Name
            Me.bHayCambiosEnEle = True
        End If
    End Sub

    ''' <summary>
    ''' Closing by any route other than the toolbar runs the cancel path first, which may ask
    ''' whether to save. If that path did not set bCerrarForm (the user chose Cancel, or saving
    ''' failed), the close is vetoed.
    ''' </summary>
    Private Sub frmProEleArco_1_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        If Not bCerrarForm Then Call ToolStripButton4_Click(ToolStripButton4, New System.EventArgs)
        If Not bCerrarForm Then e.Cancel = True
    End Sub

    Private Sub frmProEleArco_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Dim i As Integer
        Dim ctl As Control, ctl2 As Control

        ' Scales the starting size by the current auto-scale dimensions relative to a 6x13 base.
        ' For example, 7x15 gives 550*7/6 ≈ 642 by 400*15/13 ≈ 462, while the minimum size stays
        ' at the unscaled 550x400.
        Me.Size = New Size(CInt(550 * CurrentAutoScaleDimensions.Width / 6), CInt(400 * CurrentAutoScaleDimensions.Height / 13))
        Me.MinimumSize = New Size(550, 400)

        MaximizeBox = False

        Me.Text = "Propiedades del arco (" & _miArco.Nombre & "): " & _miArco.Texto

        ' These toolbar items start hidden; TabControl1_SelectedIndexChanged shows them again
        ' depending on the selected tab.
        ToolStripSeparator1.Visible = False
        ToolStripDropDownButton1.Visible = False
        ToolStripButton3.Visible = False
        ToolStripSeparator2.Visible = False
        ToolStripButton2.Visible = False
        ToolStripButton5.Visible = False
        ToolStripButton6.Visible = False

        ' Puts the nine alignment buttons into an array indexed 0 to 8, so that one set of shared
        ' handlers can serve them all through their Index property.
        btnAlin(0) = btnAlin_0
        btnAlin(1) = btnAlin_1
        btnAlin(2) = btnAlin_2
        btnAlin(3) = btnAlin_3
        btnAlin(4) = btnAlin_4
        btnAlin(5) = btnAlin_5
        btnAlin(6) = btnAlin_6
        btnAlin(7) = btnAlin_7
        btnAlin(8) = btnAlin_8
        For i = 0 To 8
            btnAlin(i).Index = i
            AddHandler btnAlin(i).Click, AddressOf btnAlin_Click
            AddHandler btnAlin(i).MouseEnter, AddressOf btnAlin_MouseEnter
            AddHandler btnAlin(i).MouseLeave, AddressOf btnAlin_MouseLeave
        Next i
        'OJO CON EL ÍNDICE!!!!
        txtVol(1) = txtVol_1
        txtVol(2) = txtVol_2
        txtVol(3) = txtVol_3
        txtVol(4) = txtVol_4
        txtVol(5) = txtVol_5
        txtVol(6) = txtVol_6
        txtVol(7) = txtVol_7
        txtVol(8) = txtVol_8
        txtVol(9) = txtVol_9
        txtVol(10) = txtVol_10
        txtVol(11) = txtVol_11
        txtVol(12) = txtVol_12
        txtVol(13) = txtVol_13
        txtVol(14) = txtVol_14
        txtVol(15) = txtVol_15
        txtVol(16) = txtVol_16
        txtVol(17) = txtVol_17
        txtVol(18) = txtVol_18
        txtVol(19) = txtVol_19
        txtVol(20) = txtVol_20
        txtVol(21) = txtVol_21
        txtVol(22) = txtVol_22
        txtVol(23) = txtVol_23
        txtVol(24) = txtVol_24
        ' The volume boxes are indexed 1 to 24 and share handlers that work out their slot from
        ' the control name. Boxes 1 to 12 hold maximum volumes and 13 to 24 hold minimum volumes.
        For i = 1 To 24
            AddHandler txtVol(i).GotFocus, AddressOf txtVol_GotFocus
            AddHandler txtVol(i).KeyDown, AddressOf txtVol_KeyDown
            AddHandler txtVol(i).KeyPress, AddressOf txtVol_KeyPress
            AddHandler txtVol(i).LostFocus, AddressOf txtVol_LostFocus
        Next i

        ' In read-only mode the accept button is hidden and every control on both tab pages is
        ' disabled, so the only way out is the cancel path.
        If bSoloLectura Then
            ToolStripButton1.Visible = False
            For Each ctl In TabPage1.Controls
                ctl.Enabled = False
            Next
            For Each ctl2 In TabPage2.Controls
                ctl2.Enabled = False
            Next
        End If

        ' GroupBox7 is parked hidden, 40 pixels above Panel1, and Panel2 is given a fixed top.
        Me.GroupBox7.Visible = False
        Me.GroupBox7.Location = New Point(Me.Panel1.Left, Me.Panel1.Top - 40)
        Me.Panel2.Top = 155

        ' Without both the graph and the arc there is nothing to edit, so the dialog closes
        ' straight away through the cancel path.
        If Me._miGrafo IsNot Nothing And Me._miArco IsNot Nothing Then
            Call Me.iniciaVariables()
        Else
            Call Me.ToolStripButton4_Click(sender, New System.EventArgs)
        End If

        ' Set last, so handlers that combine it into bHayCambiosEnEle can tell load-time events
        ' from later user edits.
        Me.bMeMeto = True
    End Sub

    ''' <summary>
    ''' Shared by the five unit-type radio buttons. Type 1 shows only field 23, type 2 shows fields
    ''' 23 and 24 (the river level) and type 5 shows field 23 plus Panel5. Types 3 and 4 hide field
    ''' 23 and show fields 24 and 25 with different captions; type 4 also makes field 25 read-only.
    ''' </summary>
    Private Sub optTipoDat_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles optTipoDat_1.CheckedChanged, optTipoDat_2.CheckedChanged, optTipoDat_3.CheckedChanged, optTipoDat_4.CheckedChanged, optTipoDat_5.CheckedChanged
        Dim opt As RadioButton
        Dim nTipoUnidad As Integer

        opt = DirectCast(sender, RadioButton)
        ' CheckedChanged fires for both the button being cleared and the one being checked, so
        ' only the newly checked button goes on.
        If opt.Name = "" Or Not opt.Checked Then Exit Sub

        nTipoUnidad = funGene.getIndex(opt.Name)

        ' The chosen type is kept in aVar(0); txtDatos_LostFocus later reads it to choose the
        ' range for field 22.
        aVar(0) = nTipoUnidad
        Select Case nTipoUnidad
            Case 1
                Me.lblRotulo_22.Text = "Coeficiente de agotamiento"
                Me.lblUnis_22.Text = "dias-1"

                Me.lblRotulo_23.Text = "Salida acuífero"
                Me.txtDatos_23.Visible = True
                Me.lblUnis_23.Visible = True

                Me.lblRotulo_24.Visible = False
                Me.txtDatos_24.Visible = False
                Me.lblUnis_24.Visible = False

                Me.lblRotulo_25.Visible = False
                Me.txtDatos_25.Visible = False
                Me.lblUnis_25.Visible = False

                Me.Panel5.Visible = False
            Case 2
                Me.lblRotulo_22.Text = "Conductancia"
                Me.lblUnis_22.Text = "m2/día"

                Me.lblRotulo_23.Text = "Lecho del río"
                Me.txtDatos_23.Visible = True
                Me.lblUnis_23.Visible = True
                Me.lblRotulo_24.Text = "Nivel del río"
                Me.lblRotulo_24.Visible = True
                Me.txtDatos_24.ReadOnly = False
                Me.txtDatos_24.Visible = True
                Me.lblUnis_24.Visible = True

                Me.lblRotulo_25.Visible = False
                Me.txtDatos_25.Visible = False
                Me.lblUnis_25.Visible = False

                Me.Panel5.Visible = False
            Case 5
                Me.lblRotulo_22.Text = "Conductancia"
                Me.lblUnis_22.Text = "m2/día"

                Me.lblRotulo_23.Text = "Lecho del río(Ho)"
                Me.txtDatos_23.Visible = True
                Me.lblUnis_23.Visible = True

                Me.lblRotulo_24.Visible = False
                Me.txtDatos_24.Visible = False
                Me.lblUnis_24.Visible = False

                Me.lblRotulo_25.Visible = False
                Me.txtDatos_25.Visible = False
                Me.lblUnis_25.Visible = False

                Me.Panel5.Visible = True

            Case 3, 4
                Me.lblRotulo_22.Text = "Coeficiente de agotamiento"
                Me.lblUnis_22.Text = "dias-1"

                Me.lblRotulo_23.Text = " -> Conexión <- "
                Me.txtDatos_23.Visible = False
                Me.lblUnis_23.Visible = False

                Me.lblRotulo_24.Text = If(nTipoUnidad = 3, "Muro acuífero 1", "Muro acuífero")
                Me.lblRotulo_24.Visible = True
                Me.txtDatos_24.ReadOnly = False
                Me.txtDatos_24.Visible = True
                Me.lblUnis_24.Visible = True

                Me.lblRotulo_25.Text = If(nTipoUnidad = 3, "Muro acuífero 2", "Muro humedal")
                Me.lblRotulo_25.Visible = True
                Me.txtDatos_25.Text = aVar(4)
                Me.txtDatos_25.ReadOnly = If(nTipoUnidad = 4, True, False)
                Me.txtDatos_25.Visible = True
                Me.lblUnis_25.Visible = True

                Me.Panel5.Visible = False
        End Select
        ' This can only keep or clear the flag, never set it: before bMeMeto is set at the end of
        ' Load the result is always False.
        Me.bHayCambiosEnEle = Me.bMeMeto And bHayCambiosEnEle
    End Sub

    ''' <summary>
    ''' Toolbar visibility follows the caption of the selected tab. The data tabs (Aportación,
    ''' Demanda, Calibración, Balance) show print and the drop-down, and the separator also shows
    ''' for the first three tabs. For example, on Demanda bTempo stays True, so the graph and Excel
    ''' buttons show and the notes button is hidden.
    ''' </summary>
    Private Sub TabControl1_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles TabControl1.SelectedIndexChanged
        Dim nIndex As Integer
        Dim bTempo As Boolean
        Dim sTexto As String
        Dim TablaEx As clsTabla
        nIndex = TabControl1.SelectedIndex
        sTexto = TabControl1.TabPages(nIndex).Text
        If sTexto = "Aportación" Or sTexto = "Demanda" Or sTexto = "Calibración" Or sTexto = "Balance" Then
            bTempo = True
        Else
            bTempo = False
        End If
        Me.ToolStripSeparator1.Visible = bTempo Or nIndex < 3
        Me.ToolStripDropDownButton1.Visible = bTempo
        Me.ToolStripButton3.Visible = bTempo

        ' On Calibración the graph and Excel buttons depend on whether the grid currently has a
        ' time-series table. With no table at all they are hidden and the notes button shows
        ' instead.
        If sTexto = "Calibración" Then
            TablaEx = Me.DataGrid1.TablaEx
            bTempo = If(TablaEx Is Nothing, False, TablaEx.Temporal)
        End If
        Me.ToolStripSeparator2.Visible = bTempo
        Me.ToolStripButton2.Visible = bTempo
        Me.ToolStripButton5.Visible = bTempo
        Me.ToolStripButton6.Visible = Not bTempo
    End Sub

    ''' <summary>
    ''' Accept. The dialog closes with OK only if meteVaris reports success; otherwise it stays open
    ''' with the values as edited.
    ''' </summary>
    Private Sub ToolStripButton1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripButton1.Click
        ' Focus goes to the form before meteVaris reads the values, so that the box being edited
        ' can get its LostFocus handling, which clamps and stores its value.
        Me.Focus()
        If meteVaris() Then
            bCerrarForm = True
            Me.DialogResult = Windows.Forms.DialogResult.OK
            Me.Close()
        End If
    End Sub

    ''' <summary>
    ''' Cancel. With no pending changes it closes straight away. Otherwise Yes goes through the
    ''' accept handler and keeps its outcome, Cancel keeps the dialog open, and No discards the
    ''' changes and closes with DialogResult.Cancel.
    ''' </summary>
    Private Sub ToolStripButton4_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripButton4.Click
        Dim dr As DialogResult
        If Me.bHayCambiosEnEle Then
            dr = MessageBox.Show(funGene.funDeclara.APLI_GENE_AVISO93 & "." & vbCrLf & funGene.funDeclara.APLI_GENE_AVISO80_1, funGene.funDeclara.APLI_GENE_ITEM_CONFIRMAR, MessageBoxButtons.YesNoCancel, MessageBoxIcon.Information, MessageBoxDefaultButton.Button1)
            If dr = DialogResult.Yes Then
                Call ToolStripButton1_Click(ToolStripButton1, e)
                Exit Sub
            ElseIf dr = DialogResult.Cancel Then
                Exit Sub
            End If
        End If
        bCerrarForm = True
        Me.DialogResult = Windows.Forms.DialogResult.Cancel
        Me.Close()
    End Sub

    Private Sub ToolStripDropDownButton1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripDropDownButton1.Click

    End Sub

    Private Sub ToolStripMenuItem1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripMenuItem1.Click

    End Sub

    ''' <summary>
    ''' Opens the printer setup, starting from empty printer settings.
    ''' </summary>
    Private Sub ToolStripMenuItem2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripMenuItem2.Click
        Dim oPrinterSetting As System.Drawing.Printing.PrinterSettings = Nothing

        Call clsSetupImpresion.PrinterSetup(oPrinterSetting)
    End Sub

    Private Sub ToolStripButton3_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripButton3.Click
        Call imprimeTabla(Me.DataGrid1)
    End Sub

    ''' <summary>
    ''' Opens a modal time-series chart of the grid's current table, with "Fecha" and "hm3" as axis
    ''' captions, and disposes it afterwards whatever it returns. Nothing happens when the grid has
    ''' no table.
    ''' </summary>
    Private Sub ToolStripButton2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripButton2.Click
        Dim oTablaEx As clsTabla
        With DataGrid1
            oTablaEx = .TablaEx
            If Not oTablaEx Is Nothing Then
                With New frmGraficoTempo(oTablaEx.Titulo, 1, "Fecha", "hm3", oTablaEx, Me._miGrafo)
                    If .ShowDialog(Me) = DialogResult.OK Then

                    End If
                    .Dispose()
                End With
            End If
        End With
    End Sub

    ''' <summary>
    ''' Exports the grid's current table to Excel under its own title, with both optional flags off.
    ''' Nothing happens when the grid has no table.
    ''' </summary>
    Private Sub ToolStripButton5_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripButton5.Click
        Dim oTablaEx As clsTabla
        With DataGrid1
            oTablaEx = .TablaEx
            If Not oTablaEx Is Nothing Then
                Call tabla2Excel(oTablaEx, oTablaEx.Titulo, False, False)
            End If
        End With
    End Sub

    Private Sub ToolStripButton6_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripButton6.Click
        Call muestraNotas(Me._miArco)
    End Sub

#End Region

#Region "Eventos de los objetos del Formulario"
    ''' <summary>
    ''' Enter moves focus to the next tab stop in order without wrapping, so the last control keeps
    ''' focus.
    ''' </summary>
    Private Sub txtDatos_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txtDatos_0.KeyDown, txtDatos_1.KeyDown, txtDatos_2.KeyDown, txtDatos_3.KeyDown, txtDatos_4.KeyDown, txtDatos_5.KeyDown, txtDatos_6.KeyDown, txtDatos_7.KeyDown, txtDatos_8.KeyDown, txtDatos_9.KeyDown, txtDatos_15.KeyDown, txtDatos_16.KeyDown, txtDatos_17.KeyDown, txtDatos_18.KeyDown, txtDatos_19.KeyDown, txtDatos_20.KeyDown, txtDatos_21.KeyDown, txtDatos_22.KeyDown, txtDatos_23.KeyDown, txtDatos_24.KeyDown, txtDatos_25.KeyDown, txtDatos_26.KeyDown, txtDatos_27.KeyDown
        Dim txt As TextBox
        txt = DirectCast(sender, System.Windows.Forms.TextBox)
        Select Case e.KeyCode
            Case Keys.Enter
                Me.SelectNextControl(txt, True, True, False, False)
        End Select
    End Sub

    ''' <summary>
    ''' Key filtering by field number: 1 and 2 accept a minus sign, 7, 17, 18, 21, 23 and 24 accept
    ''' whole numbers, and 8, 9, 19, 20, 22, 26 and 27 accept decimals.
    ''' </summary>
    Private Sub txtDatos_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtDatos_1.KeyPress, txtDatos_2.KeyPress, txtDatos_7.KeyPress, txtDatos_8.KeyPress, txtDatos_9.KeyPress, txtDatos_17.KeyPress, txtDatos_18.KeyPress, txtDatos_19.KeyPress, txtDatos_20.KeyPress, txtDatos_21.KeyPress, txtDatos_22.KeyPress, txtDatos_23.KeyPress, txtDatos_24.KeyPress, txtDatos_26.KeyPress, txtDatos_27.KeyPress
        Dim txt As TextBox
        Dim nIndice As Integer
        txt = DirectCast(sender, System.Windows.Forms.TextBox)
        nIndice = getIndex(txt.Name)
        Select Case nIndice
            Case 1, 2
                e = limitaTeclas(sender, e, RestriccionTeclas.Solo_numeros_menos, "")
            Case 7, 17, 18, 21, 23, 24
                e = limitaTeclas(sender, e, RestriccionTeclas.Solo_numeros, "")
            Case 8, 9, 19, 20, 22, 26, 27
                e = limitaTeclas(sender, e, RestriccionTeclas.Solo_numeros_decimal, "")
        End Select
    End Sub

    ''' <summary>
    ''' Parses the box, clamps it to a per-field range and stores it in the form field for that
    ''' number. Fields 23, 24 and 25 have no case of their own and keep the default range of -1000
    ''' to 5000. For example, 400 typed in field 21 becomes 359, and 1.5 in field 8 becomes 0.9.
    ''' </summary>
    Private Sub txtDatos_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtDatos_1.LostFocus, txtDatos_2.LostFocus, txtDatos_7.LostFocus, txtDatos_8.LostFocus, txtDatos_9.LostFocus, txtDatos_17.LostFocus, txtDatos_18.LostFocus, txtDatos_19.LostFocus, txtDatos_20.LostFocus, txtDatos_21.LostFocus, txtDatos_22.LostFocus, txtDatos_23.LostFocus, txtDatos_24.LostFocus, txtDatos_25.LostFocus, txtDatos_26.LostFocus, txtDatos_27.LostFocus
        Dim txt As TextBox, nIndice As Integer
        Dim sMaximo As Single
        Dim sMinimo As Single
        Dim sValor As Single

        txt = DirectCast(sender, System.Windows.Forms.TextBox)
        nIndice = getIndex(txt.Name)
        sValor = CSng(txt.Text.ToNumber)
        sMaximo = 5000
        sMinimo = -1000
        Select Case nIndice
            Case 1, 2
                sMinimo = -1000
                sMaximo = 1000
            Case 7 'Prioridad: int
                sMinimo = 1
                sMaximo = 90
            Case 8 'Capacidad:float
                sMinimo = 0
                sMaximo = 0.9
            Case 9, 19, 20 'Indisponibilidad, Coste variable y Cota del mínimo donde aparece el humedal: float
                sMinimo = 0
                sMaximo = 1
            Case 17, 18 'Prioridad mínimo y máximo: int
                sMinimo = 0
                sMaximo = 90
            Case 21 'Rotación del rótulo: int
                sMinimo = 0
                sMaximo = 359
            Case 22 'Coefic.de agotamiento, conductancia o superficie del humedal: float
                ' Types 2 and 5 use conductance, which allows 0 to 1e8. The other types use a
                ' depletion coefficient, which must be at least 0.00001 and at most 1000.
                If aVar(0) = 2 Or aVar(0) = 5 Then
                    sMinimo = 0
                    sMaximo = 100000000.0
                Else
                    sMinimo = 0.00001
                    sMaximo = 1000
                End If
            Case 26
                sMinimo = 0
                sMaximo = 1000
            Case 27 'Rendimiento de los motores
                sMinimo = 0
                sMaximo = 10
        End Select
        ' Clamps the value into the range: an input of -3 against 0..1 gives 0, and an input of 7
        ' gives 1.
        sValor = fMax(sMinimo, fMin(sValor, sMaximo))
        ' The clamped value is written back, so the user sees the value that was actually stored.
        txt.Text = sValor
        Select Case nIndice
            Case 1 'Coordenada X del rótulo
                nTXx = sValor
            Case 2 'Coordenada Y del rótulo
                nTYy = sValor
            Case 7 'Prioridad de la demanda
                nPrior = CInt(sValor)
            Case 8 'Capacidad límite
                aVar(1) = sValor
            Case 9 'Componente de la indisponibilidad
                aVar(2) = sValor
            ' Field 17 stores its value in aVar(4), and field 18 stores its value in nPrior, the
            ' same field used by field 7.
            Case 17
                aVar(4) = sValor
            Case 18
                nPrior = CInt(sValor)
            Case 19 'Coeficiente del coste variable
                aVar(3) = sValor
            Case 20 'Cota de la lámina de agua
                aVar(2) = sValor
            Case 21 'Rotacion rótulo
                nRotacion = CInt(sValor)
            Case 22
                aVar(1) = sValor 'Coef. de agotamiento o conductancia
            Case 23
                aVar(2) = sValor 'Cota del lecho del río, Cota del humedal o Lámina de agua
            Case 24
                aVar(3) = sValor
            Case 25
                aVar(4) = sValor 'Cota del mur2
            Case 26
                nVar4b = sValor
            Case 27 'Rendimiento de los motores
                aVar(5) = sValor 'Rendimiento de los motores
        End Select
        Me.bHayCambiosEnEle = Me.bMeMeto And bHayCambiosEnEle
    End Sub

    ''' <summary>
    ''' A blank or all-space name is replaced by the last accepted name in sNombre. Any other text
    ''' becomes the new sNombre.
    ''' </summary>
    Private Sub txtDatos_0_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtDatos_0.LostFocus
        If Trim(Me.txtDatos_0.Text).Length <= 0 Then
            Me.txtDatos_0.Text = Me.sNombre
        Else
            Me.sNombre = Me.txtDatos_0.Text
        End If
        Me.bHayCambiosEnEle = Me.bMeMeto And bHayCambiosEnEle
    End Sub

    ''' <summary>
    ''' Selects the whole contents on entry, so typing replaces the old value.
    ''' </summary>
    Private Sub txtVol_GotFocus(ByVal sender As Object, ByVal e As EventArgs)
        Dim txt As TextBox
        txt = DirectCast(sender, System.Windows.Forms.TextBox)
        txt.SelectionStart = 0
        txt.SelectionLength = txt.TextLength
    End Sub

    ''' <summary>
    ''' Keyboard navigation over the 24 volume boxes. Down and Up wrap between 1 and 24, and Enter
    ''' stops at 24. PageDown and PageUp jump 12 places between the maximum and minimum halves. For
    ''' example, from box 5 PageDown goes to 17, and from box 17 PageUp goes back to 5.
    ''' </summary>
    Private Sub txtVol_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs)
        Dim txt As TextBox
        Dim nIndice As Integer
        Dim nIndiceFuturo As Integer
        Dim bCambiaFoco As Boolean
        txt = DirectCast(sender, System.Windows.Forms.TextBox)
        nIndice = getIndex(txt.Name)
        bCambiaFoco = False
        nIndiceFuturo = nIndice
        Select Case e.KeyCode
            Case Keys.Enter
                bCambiaFoco = True
                If nIndiceFuturo < 24 Then nIndiceFuturo += 1
            Case Keys.Down
                bCambiaFoco = True
                nIndiceFuturo += 1
                If nIndiceFuturo = 25 Then nIndiceFuturo = 1
            Case Keys.Up
                bCambiaFoco = True
                nIndiceFuturo -= 1
                If nIndiceFuturo = 0 Then nIndiceFuturo = 24
            Case Keys.PageDown
                bCambiaFoco = True
                If nIndice <= 12 Then nIndiceFuturo += 12
            Case Keys.PageUp
                bCambiaFoco = True
                If nIndice > 12 Then nIndiceFuturo -= 12
            ' Ctrl+V pastes the clipboard text into the current box, because nIndiceFuturo still
            ' equals nIndice here. The focus call below then lands on that same box.
            Case Keys.V
                If e.Control Then
                    bCambiaFoco = True
                    txtVol(nIndiceFuturo).Text = Clipboard.GetText()
                    txt.SelectionStart = txt.TextLength
                End If
            ' Ctrl+C copies the current box's text to the clipboard without moving focus.
            Case Keys.C
                If e.Control Then
                    Clipboard.SetText(txtVol(nIndiceFuturo).Text)
                End If
        End Select
        If bCambiaFoco Then
            ' The target index is clamped before use; for the keys handled above it is already
            ' between 1 and 24.
            nIndiceFuturo = fMax(0, fMin(nIndiceFuturo, 24))
            txtVol(nIndiceFuturo).Focus()
        End If
    End Sub

    Private Sub txtVol_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs)
        e = limitaTeclas(sender, e, RestriccionTeclas.Solo_numeros_decimal, "")
    End Sub

    ''' <summary>
    ''' Clamps a volume to 0..1e8 and stores it by position. Boxes 1 to 12 go to aVolMax(0..11) and
    ''' boxes 13 to 24 go to aVolMin(0..11), so box 15 lands in aVolMin(2).
    ''' </summary>
    Private Sub txtVol_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs)
        Dim txt As TextBox
        Dim nIndice As Integer
        Dim sMaximo As Single
        Dim sMinimo As Single
        Dim sValor As Single

        txt = DirectCast(sender, System.Windows.Forms.TextBox)
        nIndice = getIndex(txt.Name)
        sValor = CSng(txt.Text.ToNumber)
        sMaximo = 100000000.0
        sMinimo = 0
        sValor = fMax(sMinimo, fMin(sValor, sMaximo))
        txt.Text = sValor
        If nIndice < 13 Then
            aVolMax(nIndice - 1) = sValor
        Else
            aVolMin(nIndice - 13) = sValor
        End If
        Me.bHayCambiosEnEle = Me.bMeMeto And bHayCambiosEnEle
    End Sub
#End Region

End Class
