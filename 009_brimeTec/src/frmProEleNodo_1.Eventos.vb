' Event handlers and per-node-type setup for a modal dialog that edits one node (_miNodo) of a
' graph (_miGrafo). The Ini_Nodo* routines adapt labels, combos, tabs and the monthly volume boxes
' to the node type. User edits are held in form fields such as aVar, aVolMax/aVolMin/aVolOtro,
' misValores, nNodoRel, nColumna and the font settings. The node itself is changed only when
' meteVaris copies those fields back on accept. Closing always goes through the confirm logic,
' guarded by bCerrarForm and bHayCambiosEnEle. bMeMeto keeps handlers fired during load from
' counting as user changes.
Imports funGene
Imports funGene.clsGeoPunto2D
Imports funGene.clsGeoPunto
Imports funGene.funDeclara

Imports funGDI
Imports funGDI.funGDI

Imports braraZo

Imports funTrasero.funDeclara
Imports funTrasero.funVariTras
Imports funTrasero.funMisce
Imports funTrasero

Partial Public Class frmProEleNodo_1
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Sets up the form for a wetland-type node: priority, the three elevations from aVar, the
    ''' filling curve summary and calibration series. Its volume tab shows only the critical
    ''' (minimum) volume group.
    ''' </summary>
    Private Sub Ini_NodoHumedal()

        lblCombo_0.Text = "Nodo receptor desagüe"
        cmbDatos_0.Enabled = True

        lblRotulo_7.Visible = True
        txtDatos_7.Visible = True
        nPrior = _miNodo.Prioridad
        txtDatos_7.Text = nPrior

        '#### cota inicial
        lblRotulo_9.Visible = True
        lblRotulo_9.Text = "Cota inicial"
        txtDatos_9.Visible = True
        txtDatos_9.Text = aVar(IE_COTA_INICIAL)
        lblUnis_9.Text = UNI_MSNM
        lblUnis_9.Visible = True

        '#### cota de la base Ho
        lblRotulo_10.Visible = True
        lblRotulo_10.Text = "Cota de la base (Ho)"
        txtDatos_10.Visible = True
        txtDatos_10.Text = aVar(IE_COTA_BASE)  'Ho
        lblUnis_10.Text = UNI_MSNM
        lblUnis_10.Visible = True

        '#### cota del vertedero
        lblRotulo_11.Visible = True
        lblRotulo_11.Text = "Cota del aliviadero"
        txtDatos_11.Visible = True
        txtDatos_11.Text = aVar(IE_COTA_VERTEDERO)    'Hsf
        lblUnis_11.Text = UNI_MSNM
        lblUnis_11.Visible = True

        '#### la curva de llenado
        infoCurvaLlenado()

        '-------------------------------------------------
        lblCombo_1.Text = "Serie de calibración"
        lblCombo_1.Visible = True
        cargaCombo(cmbDatos_1, _miGrafo, eTipoSerieHidrica.calibracion)
        cmbDatos_1.Visible = True
        ' The calibration grid is loaded only when the graph has at least one calibration series.
        ' If loading fails, the series combo is emptied so that no stale choice stays selectable.
        If Not _miGrafo.SeriesCalibracion Is Nothing Then
            If _miGrafo.SeriesCalibracion.Count > 0 Then
                If cargaTablaEnGrid(DataGrid1, sTxt_3) = False Then
                    cmbDatos_1.Items.Clear()
                End If
            End If
        End If

        '#### volumenes del nodo
        If Not TabControl1.TabPages.IndexOf(TabPage2) >= 0 Then
            TabControl1.TabPages.Add(TabPage2)
        End If
        TabPage2.Text = sTab2
        GroupBox3.Visible = False
        GroupBox3.Text = ""
        GroupBox4.Visible = True
        GroupBox4.Text = DescVolumenCritico
        GroupBox6.Visible = False
        GroupBox6.Text = ""

        ' txtVol is laid out in blocks: boxes 1.. hold VolMax, 13.. hold VolMin and 25.. hold
        ' VolOtro. Month index nn maps to txtVol(13 + nn), so month 0 lands in box 13.
        For nn = 0 To MAXIMOS_MESES - 1
            aVolMin(nn) = _miNodo.VolMin(nn)
            txtVol(13 + nn).Text = aVolMin(nn)
        Next

        If Not TabControl1.TabPages.IndexOf(TabPage3) >= 0 Then
            TabControl1.TabPages.Add(TabPage3)
        End If
        TabPage3.Text = sTab4

    End Sub
    ''' <summary>
    ''' Sets up demand nodes. Agricultural and urban types get different wording for the receptor
    ''' and coefficient labels; any other type leaves both strings empty. The coefficient is shown
    ''' from aVar(1). TabPage2 is dropped and TabPage3 is shown under the sTab3 title.
    ''' </summary>
    Private Sub Ini_NodoDemanda()

        Dim sTDem As String = ""
        Dim sTRet As String = ""

        Select Case _miNodo.TipoNodo
            Case TipoNodos.Demanda_agricola
                sTDem = "retorno de riego"
                sTRet = "retorno"
            Case TipoNodos.Demanda_urbana
                sTDem = "de los vertidos"
                sTRet = "consumo"
        End Select

        lblCombo_0.Text = "Nodo receptor " & sTDem
        cmbDatos_0.Enabled = True

        lblRotulo_8.Visible = True
        lblRotulo_8.Text = "Coeficiente de " & sTRet
        txtDatos_8.Visible = True
        txtDatos_8.Text = aVar(1)
        lblUnis_8.Visible = True

        lblCombo_1.Text = "Serie con los datos de demanda"
        lblCombo_1.Visible = True
        cargaCombo(cmbDatos_1, _miGrafo, eTipoSerieHidrica.demanda_consumos)
        cmbDatos_1.Visible = True

        If _miGrafo.numeroSeriesPorTipo(Tipo_Serie_Temporal.Demandas) > 0 Then
            If cargaTablaEnGrid(DataGrid1, sTxt_2) = False Then
                cmbDatos_1.Items.Clear()
            End If
        End If

        With TabControl1.TabPages
            .Remove(TabPage2)
            If Not .IndexOf(TabPage3) >= 0 Then
                .Add(TabPage3)
            End If
        End With
        TabPage3.Text = sTab3

    End Sub
    ''' <summary>
    ''' Sets up the node type that uses all three monthly volume groups (optimum, critical and
    ''' monthly critical). It fills each block of txtVol from the node and removes the table tab.
    ''' </summary>
    Private Sub Ini_NodoEco()

        lblCombo_0.Text = "Nodo receptor desagüe"
        cmbDatos_0.Enabled = True

        lblRotulo_7.Visible = True
        txtDatos_7.Visible = True
        nPrior = _miNodo.Prioridad
        txtDatos_7.Text = nPrior

        If Not TabControl1.TabPages.IndexOf(TabPage2) >= 0 Then
            TabControl1.TabPages.Add(TabPage2)
        End If
        TabPage2.Text = "Volúmenes"
        GroupBox3.Visible = True
        GroupBox3.Text = "Vol. óptimo de demanda (hm3)"
        GroupBox4.Visible = True
        GroupBox4.Text = "Vol. crítico de demanda (hm3)"
        GroupBox6.Visible = True
        GroupBox6.Text = "Vol. crítico mensual (hm3)"

        ' For month index 0 the three values go to txtVol(1), txtVol(13) and txtVol(25), which are
        ' the first box of each block.
        For nn = 0 To MAXIMOS_MESES - 1
            aVolMax(nn) = _miNodo.VolMax(nn)
            txtVol(nn + 1).Text = aVolMax(nn)
            aVolMin(nn) = _miNodo.VolMin(nn)
            txtVol(nn + 13).Text = aVolMin(nn)
            aVolOtro(nn) = _miNodo.VolOtro(nn)
            txtVol(nn + 25).Text = aVolOtro(nn)
        Next

        TabControl1.TabPages.Remove(TabPage3)

    End Sub
    ''' <summary>
    ''' Power-plant-style setup: only the target turbined volume group (VolMax, boxes 1..) is shown,
    ''' and the table tab is removed.
    ''' </summary>
    Private Sub Ini_NodoCentral()

        lblCombo_0.Text = "Nodo receptor vaciado"
        cmbDatos_0.Enabled = True

        If Not TabControl1.TabPages.IndexOf(TabPage2) >= 0 Then
            TabControl1.TabPages.Add(TabPage2)
        End If
        TabPage2.Text = "Volúmenes"
        GroupBox3.Visible = True
        GroupBox3.Text = "Vol. objetivo a turbinar (hm3)"
        GroupBox4.Visible = False
        GroupBox4.Text = ""
        GroupBox6.Visible = False
        GroupBox6.Text = ""

        For nn = 0 To MAXIMOS_MESES - 1
            aVolMax(nn) = _miNodo.VolMax(nn)
            txtVol(nn + 1).Text = aVolMax(nn)
        Next

        TabControl1.TabPages.Remove(TabPage3)

    End Sub
    ''' <summary>
    ''' Finds the data grid on the visible tab by matching the page title. Table tabs are assumed to
    ''' hold the grid as their first control. For sTab5 the grid is taken from the selected page of
    ''' the nested TabControl2. Data and volume tabs, or any unmatched title, give Nothing, so
    ''' callers must test for it.
    ''' </summary>
    Private Function gridActiva() As ctlDataGrid
        Dim oGrid As ctlDataGrid
        Dim n1 As Integer = TabControl1.SelectedIndex()
        Dim n2 As Integer
        Dim sTitulo As String = TabControl1.TabPages(n1).Text

        Select Case sTitulo

            Case "Datos del nodo"
                Return Nothing

            Case "Volúmenes"
                Return Nothing

            Case sTab1
                oGrid = TabControl1.TabPages(n1).Controls(0)

            Case sTab2, sTab3, sTab4
                oGrid = TabControl1.TabPages(n1).Controls(0)

            Case sTab5
                n2 = TabControl2.SelectedIndex()
                oGrid = TabControl2.TabPages(n2).Controls(0)

            Case Else
                Return Nothing

        End Select

        Return oGrid

    End Function
    ''' <summary>
    ''' Copies all edited form state into _miNodo and returns True when it did so. When the build
    ''' constant Status is "Prueba1" the body is compiled out and the function returns False, so
    ''' accepting never closes the form.
    ''' </summary>
    Private Function meteVaris() As Boolean

#If Not Status = "Prueba1" Then

        If todoOK() Then

            Dim oArco As clsGrafoEleArco, nt As Integer

            ' Marking the node as final clears nNodoRel before the comparison below. As a result,
            ' any existing relation arc is removed on accept.
            If chkDatos_1.Checked Then
                _miGrafo.NodoFinal(_miNodo)
                nNodoRel = 0
            End If

            _miNodo.Cota = nCota
            _miNodo.Texto = sNombre
            _miNodo.VerTexto = bVerTexto
            _miNodo.Simbolo.miTexto.X = nTXx
            _miNodo.Simbolo.miTexto.Y = nTYy
            _miNodo.Simbolo.miTexto.Alineacion = oAlinea
            _miNodo.Simbolo.miTexto.Rotacion = nRotacion
            _miNodo.Simbolo.miTexto.Font = miFuente
            _miNodo.Simbolo.miTexto.ColorFont = miColorF
            _miNodo.Prioridad = nPrior

            ' The curve type is taken from the option buttons at save time. This overrides
            ' whatever the curve dialog or option handler last wrote into aVar.
            If optCurva_2.Checked Then
                aVar(IE_TIPO_CURVA) = CurvaLineal
            Else
                aVar(IE_TIPO_CURVA) = CurvaExponencial
            End If
            For nn = 0 To MAXIMAS_VARIABLES - 1
                _miNodo.Variable(nn) = aVar(nn)
            Next

            ' The point list is cleared and refilled, so the node ends up with exactly the points
            ' held in misValores, in the same order.
            _miNodo.EstosSonMisValores.Clear()
            For Each p As PointF In misValores
                _miNodo.EstosSonMisValores.Add(p)
            Next

            For nn = 0 To MAXIMOS_MESES - 1
                _miNodo.VolMax(nn) = aVolMax(nn)
                _miNodo.VolMin(nn) = aVolMin(nn)
                _miNodo.VolOtro(nn) = aVolOtro(nn)
            Next

            ' Example: if the node was related to 5 and the combo now gives 8, the auxiliary arc
            ' found by buscaArcoAux is removed from the graph and 8 is stored. No new arc is
            ' created here. If the old value was 0, there is no arc to remove.
            If Not _miNodo.NodoRelacionado = nNodoRel Then
                If _miNodo.NodoRelacionado > 0 Then
                    'Antes había una relación
                    oArco = _miGrafo.buscaArcoAux(_miNodo)
                    If Not oArco Is Nothing Then _miGrafo.Remove(oArco)
                End If
                'Ahora hay otra
                _miNodo.NodoRelacionado = nNodoRel
            End If
            _miNodo.ColumnaAportDeman = nColumna

            meteVaris = True

        End If

#End If

    End Function
    ''' <summary>
    ''' Validation hook; it returns True unconditionally, so meteVaris always proceeds.
    ''' </summary>
    Private Function todoOK() As Boolean

        todoOK = True

    End Function
    ''' <summary>
    ''' Opens the filling-curve editor for this node. On OK it stores the curve type, the base flag
    ''' (1 when SobreLaBase, otherwise 2), coefficients A, B and C in aVar(11..13), and replaces
    ''' misValores with the dialog's points. The dialog is closed and disposed whatever the result.
    ''' </summary>
    Private Sub btnAcc_11_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnAcc_11.Click

        Dim frm As New frmCurvaLlenadoGrafo(_miGrafo, _miNodo, False)

        If frm.ShowDialog(Me) = Windows.Forms.DialogResult.OK Then
            aVar(IE_TIPO_CURVA) = If(frm.ConEcuacion, CurvaExponencial, CurvaLineal)
            aVar(10) = If(frm.SobreLaBase, 1, 2)
            aVar(11) = frm.A
            aVar(12) = frm.B
            aVar(13) = frm.C
            misValores.Clear()
            For Each pp In frm.LosValores
                misValores.Add(pp)
            Next
            infoCurvaLlenado()
        End If

        frm.Close()
        frm.Dispose()

    End Sub
    ''' <summary>
    ''' Makes the nine alignment buttons act as a radio group. Unnamed or already selected buttons
    ''' are ignored. Otherwise every ctlBotonPer in Grid0 is cleared and the clicked one selected.
    ''' Its Index (0–8, set in Load) becomes the text alignment.
    ''' </summary>
    Private Sub btnAlin_Click(ByVal sender As Object, ByVal e As System.EventArgs)

        Dim oControl As Control
        Dim nIndex As Integer
        Dim oBoton As ctlBotonPer = sender

        If oBoton.Name = "" Or oBoton.Seleccionado Then Exit Sub

        For Each oControl In Grid0.Controls
            If TypeOf oControl Is ctlBotonPer Then DirectCast(oControl, ctlBotonPer).Seleccionado = False
        Next
        oBoton.Seleccionado = True

        nIndex = oBoton.Index
        oAlinea = nIndex
        Label3.Text = "Alineación " & oAlinea.ToString
        bHayCambiosEnEle = True

    End Sub
    ''' <summary>
    ''' Shows a hover glow on Grid0 starting at the button's position; MouseLeave turns it off with
    ''' GlowStyle 0.
    ''' </summary>
    Private Sub btnAlin_MouseEnter(ByVal sender As Object, ByVal e As System.EventArgs)

        Dim nIndex As Integer
        Dim oBoton As ctlBotonPer = sender

        If oBoton.Name = "" Then Exit Sub
        nIndex = oBoton.Index
        Grid0.GlowColor = Color.YellowGreen
        Grid0.GlowStartPoint = New Point(oBoton.Location.X, oBoton.Location.Y)
        Grid0.GlowStyle = 9

    End Sub
    Private Sub btnAlin_MouseLeave(ByVal sender As Object, ByVal e As System.EventArgs)

        Dim nIndex As Integer
        Dim oBoton As ctlBotonPer = sender

        If oBoton.Name = "" Then Exit Sub
        nIndex = oBoton.Index
        Grid0.GlowStyle = 0

    End Sub
    ''' <summary>
    ''' Reuses the expand/collapse toggle, so it hides GroupBox7 when that panel is open.
    ''' </summary>
    Private Sub btnCerrar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCerrar.Click

        btnVerMas_Click(btnVerMas, e)

    End Sub
    ''' <summary>
    ''' Toggles the extra panel and flips the arrow image to match its new state.
    ''' </summary>
    Private Sub btnVerMas_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnVerMas.Click

        If GroupBox7.Visible = True Then
            GroupBox7.Visible = False
            btnVerMas.BackgroundImage = My.Resources.Botón_15x15_abajo
        Else
            GroupBox7.Visible = True
            btnVerMas.BackgroundImage = My.Resources.Botón_15x15_arriba
        End If

    End Sub
    Private Sub chkDatos_0_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkDatos_0.CheckedChanged

        bVerTexto = chkDatos_0.Checked
        ' The OR with bMeMeto means that before Load finishes (bMeMeto False) the flag keeps its
        ' current value. Afterwards, any change sets it to True.
        bHayCambiosEnEle = bMeMeto Or bHayCambiosEnEle

    End Sub
    ''' <summary>
    ''' Marking the node as final is one-way in this dialog. The checkbox disables itself and the
    ''' receptor combo, priority and volume tab are hidden or removed. Unchecking it cannot undo
    ''' this, and it takes effect on the node only in meteVaris.
    ''' </summary>
    Private Sub chkDatos_1_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkDatos_1.CheckedChanged

        If chkDatos_1.Checked Then

            With cmbDatos_0
                .Items.Clear()
                lblCombo_0.Visible = False
                .Visible = False
            End With

            lblRotulo_7.Visible = False : txtDatos_7.Visible = False

            chkDatos_1.Enabled = False
            TabControl1.TabPages.Remove(TabPage2)
            bHayCambiosEnEle = bMeMeto Or bHayCambiosEnEle

        End If

    End Sub
    Private Sub cmbDatos_0_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmbDatos_0.SelectedIndexChanged

        ' Each receptor combo item is a vTipoDuplo whose nIDE becomes the pending related node. It
        ' is applied to the node only on accept.
        Dim oDup As vTipoDuplo = cmbDatos_0.SelectedItem
        nNodoRel = oDup.nIDE
        bHayCambiosEnEle = bMeMeto Or bHayCambiosEnEle

    End Sub
    ''' <summary>
    ''' Items that wrap a clsSerieDatosTempo give that series' IDE; any other item gives 0. The grid
    ''' is reloaded, under its current table name, only when the chosen column actually changes.
    ''' </summary>
    Private Sub cmbDatos_1_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmbDatos_1.SelectedIndexChanged

        Dim cmb As ComboBox = sender
        Dim oDup As vTipoDuploObjeto = cmb.SelectedItem
        Dim n As Integer

        If TypeOf oDup.oDato Is clsSerieDatosTempo Then
            n = DirectCast(oDup.oDato, clsSerieDatosTempo).IDE
        Else
            n = 0
        End If

        If Not n = nColumna Then

            nColumna = n
            cargaTablaEnGrid(DataGrid1, DataGrid1.TablaEx.Nombre)

        End If

        bHayCambiosEnEle = bMeMeto Or bHayCambiosEnEle

    End Sub
    Private Sub cmdBuscar_0_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdBuscar_0.Click

        ' The font dialog starts from the node's current label font and color. The choice is kept
        ' in miFuente/miColorF and previewed on lblFuente; the node is updated only in meteVaris.
        Dim oFF As New FontDialog()
        oFF.Font = _miNodo.Simbolo.miTexto.Font
        oFF.Color = _miNodo.Simbolo.miTexto.ColorFont
        oFF.ShowColor = True
        oFF.AllowSimulations = True
        Dim vbRtn As DialogResult = oFF.ShowDialog

        If vbRtn = Windows.Forms.DialogResult.OK Then

            miFuente = oFF.Font
            miColorF = oFF.Color
            lblFuente.Font = miFuente
            lblFuente.ForeColor = miColorF
            lblFuente.Text = miFuente.Name

            bHayCambiosEnEle = True

        End If

    End Sub
    ''' <summary>
    ''' Any close not started by the form's own buttons (for example the title bar) is sent through
    ''' the cancel routine. If the user picks Cancel there, bCerrarForm stays False and the close is
    ''' vetoed. The accept and cancel paths set bCerrarForm before calling Close, so this handler
    ''' lets them through.
    ''' </summary>
    Private Sub frmProEleNodo_1_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing

        If bCerrarForm = False Then
            ToolStripButton4_Click(ToolStripButton4, New System.EventArgs)
            If bCerrarForm = False Then e.Cancel = True
        End If

    End Sub
    Private Sub frmProEleNodo_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load

        Dim n As Integer, oControl As Windows.Forms.Control

        ' The design size of 550×430 is scaled by the current autoscale font dimensions against a
        ' 6×13 base. For example, dimensions of 7×15 give CInt(641.67)=642 by CInt(496.15)=496.
        ' The minimum size stays at the unscaled design size.
        Me.Size = New Size(CInt(550 * CurrentAutoScaleDimensions.Width / 6), CInt(430 * CurrentAutoScaleDimensions.Height / 13))
        Me.MinimumSize = New Size(550, 430)

        If Not _miNodo Is Nothing Then Me.Text = "Propiedades del nodo (" & _miNodo.Nombre & "): " & _miNodo.Texto

        '#### quitar el combo con árboles
        ToolStripSeparator1.Visible = False
        ToolStripDropDownButton1.Visible = False
        ToolStripButton3.Visible = False

        ToolStripSeparator2.Visible = False
        ToolStripButton2.Visible = False
        ToolStripButton5.Visible = False
        ToolStripButton6.Visible = False

        '#### cargamos los botones de alineación 
        btnAlin(0) = btnAlin_0
        btnAlin(1) = btnAlin_1
        btnAlin(2) = btnAlin_2

        btnAlin(3) = btnAlin_3
        btnAlin(4) = btnAlin_4
        btnAlin(5) = btnAlin_5

        btnAlin(6) = btnAlin_6
        btnAlin(7) = btnAlin_7
        btnAlin(8) = btnAlin_8

        ' Each button's Index is its array position. btnAlin_Click later uses that Index as the
        ' alignment value.
        For n = 0 To 8
            btnAlin(n).Index = n
            AddHandler btnAlin(n).Click, AddressOf btnAlin_Click
            AddHandler btnAlin(n).MouseEnter, AddressOf btnAlin_MouseEnter
            AddHandler btnAlin(n).MouseLeave, AddressOf btnAlin_MouseLeave
        Next

        '#### cargamos los textbox de los volúmenes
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
        txtVol(25) = txtVol_25

        txtVol(26) = txtVol_26
        txtVol(27) = txtVol_27
        txtVol(28) = txtVol_28
        txtVol(29) = txtVol_29
        txtVol(30) = txtVol_30
        txtVol(31) = txtVol_31

        txtVol(32) = txtVol_32
        txtVol(33) = txtVol_33
        txtVol(34) = txtVol_34
        txtVol(35) = txtVol_35
        txtVol(36) = txtVol_36

        ' txtVol is filled from index 1 to 36, so element 0 is never assigned and loops must start
        ' at 1.
        For n = 1 To 36
            AddHandler txtVol(n).GotFocus, AddressOf txtVol_GotFocus
            AddHandler txtVol(n).KeyDown, AddressOf txtVol_KeyDown
            AddHandler txtVol(n).KeyPress, AddressOf txtVol_KeyPress
            AddHandler txtVol(n).LostFocus, AddressOf txtVol_LostFocus
        Next

        ' In read-only mode the accept button is hidden and every control on the data and volume
        ' tabs is disabled. Only cancel remains available for leaving the form.
        If bSoloLectura Then
            ToolStripButton1.Visible = False
            For Each oControl In TabPage1.Controls
                oControl.Enabled = False
            Next
            For Each oControl In TabPage2.Controls
                oControl.Enabled = False
            Next
        End If

        GroupBox7.Visible = False
        GroupBox7.Location = New Point(Panel2.Left, Panel2.Top - 40)

        ' Without both a graph and a node there is nothing to edit, so the form immediately runs
        ' the cancel routine.
        If Not _miGrafo Is Nothing And Not _miNodo Is Nothing Then
            Call iniciaVariables()
        Else
            Call ToolStripButton4_Click(sender, New System.EventArgs)
        End If
        ' Set last, so that change handlers fired by iniciaVariables do not mark the node as
        ' modified.
        bMeMeto = True

    End Sub
    Private Sub optCurva_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) _
        Handles optCurva_1.CheckedChanged, optCurva_2.CheckedChanged

        Dim n As Integer, rdOpt As RadioButton = CType(sender, RadioButton)

        ' Both options raise this event on every switch. Acting only on the newly checked one
        ' avoids handling the same change twice.
        If rdOpt.Name = "" Or rdOpt.Checked = False Then
            Exit Sub
        End If

        ' The number getIndex takes from the option's name is stored in element 0 of aVar. The
        ' coefficient fields and labels are shown only when aVar(IE_TIPO_CURVA) equals
        ' CurvaExponencial.
        n = getIndex(rdOpt.Name)

        Call aVar.SetValue(CSng(n), 0)

        Me.Label5.Visible = (aVar(IE_TIPO_CURVA) = CurvaExponencial)
        Me.Label6.Visible = (aVar(IE_TIPO_CURVA) = CurvaExponencial)
        Me.Label43.Visible = (aVar(IE_TIPO_CURVA) = CurvaExponencial)
        Me.txtDatos_17.Visible = (aVar(IE_TIPO_CURVA) = CurvaExponencial)
        Me.txtDatos_18.Visible = (aVar(IE_TIPO_CURVA) = CurvaExponencial)
        Me.txtDatos_19.Visible = (aVar(IE_TIPO_CURVA) = CurvaExponencial)


    End Sub
    ''' <summary>
    ''' Table tabs show the first separator, dropdown and print button; the first three tabs always
    ''' keep the separator. Example: on tab 0, "Datos del nodo", b is False and gridActiva gives
    ''' Nothing. The chart and Excel buttons stay hidden and the notes button is shown.
    ''' </summary>
    Private Sub TabControl1_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TabControl1.SelectedIndexChanged

        Dim n1 As Integer = TabControl1.SelectedIndex()
        Dim sTitulo As String = TabControl1.TabPages(n1).Text
        Dim b As Boolean

        Select Case sTitulo
            Case sTab1, sTab2, sTab3, sTab4, sTab5
                b = True
            Case Else
                b = False
        End Select

        ToolStripSeparator1.Visible = (b Or n1 < 3)
        ToolStripDropDownButton1.Visible = b
        ToolStripButton3.Visible = b

        ' When a grid is active, b is recomputed as "its table is temporal". This controls the
        ' chart and Excel buttons and hides the notes button.
        Dim ocGrid As ctlDataGrid = gridActiva()
        If Not ocGrid Is Nothing Then
            Dim oTabla As clsTabla = ocGrid.TablaEx
            b = oTabla IsNot Nothing AndAlso oTabla.Temporal
        End If

        ToolStripSeparator2.Visible = b
        ToolStripButton2.Visible = b
        ToolStripButton5.Visible = b

        ToolStripButton6.Visible = Not b

    End Sub
    ''' <summary>
    ''' Same temporal-table rule for the nested tab control, except that the notes button is always
    ''' hidden here.
    ''' </summary>
    Private Sub TabControl2_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TabControl2.SelectedIndexChanged

        Dim ocGrid As ctlDataGrid = gridActiva()
        Dim b As Boolean

        If Not ocGrid Is Nothing Then
            Dim oTabla As clsTabla = ocGrid.TablaEx
            b = oTabla IsNot Nothing AndAlso oTabla.Temporal
        End If

        ToolStripSeparator2.Visible = b
        ToolStripButton2.Visible = b

        ToolStripButton5.Visible = b
        ToolStripButton6.Visible = False

    End Sub
    Private Sub ToolStripButton1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripButton1.Click

        ' Moving focus first fires LostFocus on the text box being edited, so its value reaches
        ' the form fields before meteVaris reads them.
        Me.Focus()
        If meteVaris() Then
            ' This is set before DialogResult so FormClosing does not run the Cancel prompt.
            bCerrarForm = True
            Me.DialogResult = Windows.Forms.DialogResult.OK
            Me.Close()
        End If

    End Sub
    ''' <summary>
    ''' Asks for confirmation only when something changed. Yes sends the user to accept and returns;
    ''' if meteVaris fails the form stays open. Cancel keeps the form open. No falls through and
    ''' discards the edits.
    ''' </summary>
    Private Sub ToolStripButton4_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripButton4.Click

        Dim resp As DialogResult

        If bHayCambiosEnEle Then
            resp = MessageBox.Show(APLI_GENE_AVISO93 & "." & vbCrLf & APLI_GENE_AVISO80_1, APLI_GENE_ITEM_CONFIRMAR, _
                                   MessageBoxButtons.YesNoCancel, MessageBoxIcon.Information, MessageBoxDefaultButton.Button1)
            If resp = Windows.Forms.DialogResult.Yes Then
                ToolStripButton1_Click(ToolStripButton1, e)
                Exit Sub
            ElseIf resp = Windows.Forms.DialogResult.Cancel Then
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
    Private Sub ToolStripMenuItem2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripMenuItem2.Click

        clsSetupImpresion.PrinterSetup(Nothing)

    End Sub
    Private Sub ToolStripButton3_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripButton3.Click

        imprimeTabla(gridActiva())

    End Sub
    Private Sub ToolStripButton2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripButton2.Click

        Dim ocGrid As ctlDataGrid

        ocGrid = gridActiva()
        If Not ocGrid Is Nothing Then

            Dim oTabla As clsTabla = ocGrid.TablaEx
            ' The chart dialog is only shown; its result is not used.
            Dim frm As New frmGraficoTempo(oTabla.Titulo, 1, "Fecha", "hm3", oTabla, _miGrafo)
            If frm.ShowDialog(Me) = Windows.Forms.DialogResult.OK Then
            End If
            frm.Dispose()

        End If

    End Sub
    Private Sub ToolStripButton5_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripButton5.Click

        Dim ocGrid As ctlDataGrid = gridActiva()
        If Not ocGrid Is Nothing Then
            ' Exports to Excel only when the table has rows.
            With ocGrid.TablaEx
                If .Filas > 0 Then tabla2Excel(ocGrid.TablaEx, .Titulo, False, False)
            End With

        End If

    End Sub
    Private Sub ToolStripButton6_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripButton6.Click

        muestraNotas(_miNodo)

    End Sub
    Private Sub txtDatos_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txtDatos_0.KeyDown, txtDatos_1.KeyDown, txtDatos_2.KeyDown, txtDatos_3.KeyDown, txtDatos_4.KeyDown, txtDatos_5.KeyDown, txtDatos_6.KeyDown, txtDatos_7.KeyDown, txtDatos_8.KeyDown, txtDatos_9.KeyDown, txtDatos_10.KeyDown, txtDatos_11.KeyDown, txtDatos_13.KeyDown, txtDatos_21.KeyDown

        Dim objeto As TextBox = CType(sender, TextBox)

        Select Case e.KeyCode

            ' Enter moves to the next tab stop inside nested containers. It does not wrap past the
            ' last control.
            Case Windows.Forms.Keys.Enter
                Call Me.SelectNextControl(objeto, True, True, False, False)

            Case Else
        End Select

    End Sub
    Private Sub txtDatos_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtDatos_1.KeyPress, txtDatos_2.KeyPress, txtDatos_7.KeyPress, txtDatos_8.KeyPress, txtDatos_9.KeyPress, txtDatos_10.KeyPress, txtDatos_11.KeyPress, txtDatos_13.KeyPress, txtDatos_14.KeyPress, txtDatos_17.KeyPress, txtDatos_18.KeyPress, txtDatos_19.KeyPress, txtDatos_21.KeyPress

        Dim n As Integer, opcion As String
        Dim Rest As funValidaTeclas.RestriccionTeclas

        opcion = CType(sender, TextBox).Name
        n = getIndex(opcion)

        ' The key filter is chosen by the box's name index. Boxes 1, 2, 9, 10, 11 and 14 take
        ' signed decimals, 7 and 21 whole numbers only, and 8, 13, 17, 18 and 19 unsigned
        ' decimals. Any other box is left unfiltered.
        Select Case n

            Case 1, 2, 9, 10, 11, 14
                Rest = funValidaTeclas.RestriccionTeclas.Solo_numeros_decimal_menos

            Case 7, 21
                Rest = funValidaTeclas.RestriccionTeclas.Solo_numeros

            Case 8, 13, 17, 18, 19
                Rest = funValidaTeclas.RestriccionTeclas.Solo_numeros_decimal

            Case Else
                Exit Sub
        End Select

        e = limitaTeclas(sender, e, Rest, "")

    End Sub

End Class
