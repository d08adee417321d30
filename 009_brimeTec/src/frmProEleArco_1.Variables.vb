' Partial form that loads one graph arc into editing controls, lets the user change them, and
' writes the values back into the arc. The constructor only stores the graph and the arc.
' iniciaVariables copies the arc's label, geometry, node links, 30 variables and monthly volumes
' into module fields and controls, then calls one Ini_ routine per arc type to show the controls
' that type uses. Event handlers keep the fields in step with the controls, and meteVaris copies
' the fields back into the arc. For Descarga_natural arcs, cargaTablaEnGrid binds the calibration
' series picked through nColumna to DataGrid1.
Imports funGene
Imports funTrasero
Imports funGDI.funGDI
Imports funGene.funGeneral
Imports funGene.funMates
Imports funGene.funMisce
Imports funGene.clsGeoArco
Imports funGene.clsGeoPunto
Imports funGene.funDeclara
Imports funGene.clsTabla
Imports funTrasero.funTablas
Imports funTrasero.clsSerieDatosTempo
Imports funHidro.funGrafos
Imports funTrasero.funDeclara
Imports funTrasero.clsSerieDatos
Imports funHidro.clsGrafoEle
Imports funHidro.clsGrafoEleArco
Imports braraZo
Imports braraZo.Grid

Partial Public Class frmProEleArco_1
    Inherits System.Windows.Forms.Form

    Public WithEvents txtDatos_21 As System.Windows.Forms.TextBox
    Public WithEvents lblRotulo_1 As System.Windows.Forms.Label
    Public WithEvents lblRotulo_21 As System.Windows.Forms.Label
    Public WithEvents txtDatos_1 As System.Windows.Forms.TextBox
    Public WithEvents lblRotulo_2 As System.Windows.Forms.Label
    Public WithEvents txtDatos_2 As System.Windows.Forms.TextBox
    Public WithEvents Label3 As System.Windows.Forms.Label

    ''' <summary>
    ''' Alignment buttons indexed 0 to 8; the arc's alignment value is used directly as an index
    ''' here, so it must fall in that range.
    ''' </summary>
    Private btnAlin(8) As ctlBotonPer
    ''' <summary>
    ''' Only entries 1 to 12 are filled in this code, one per month, so month nMes is shown in
    ''' txtVol(nMes + 1).
    ''' </summary>
    Private txtVol(24) As System.Windows.Forms.TextBox
    ''' <summary>
    ''' Twelve monthly values, indexed 0 to 11, copied to and from the arc's VolMax and VolMin.
    ''' </summary>
    Private aVolMax(11) As Single
    Private aVolMin(11) As Single
    Private bMeMeto As Boolean = False
    Private bCerrarForm As Boolean = False

    Public ReadOnly Property MiArco As clsGrafoEleArco
        Get
            MiArco = _miArco
        End Get
    End Property

    ''' <summary>
    ''' A new element starts with bHayCambiosEnEle set, so it counts as changed even if nothing is
    ''' edited.
    ''' </summary>
    Public Sub New(ByVal eseGrafo As clsCapaGrafo, ByVal eseArco As clsGrafoEleArco, ByVal bEsNuevo As Boolean, ByVal bSoloLectura As Boolean)
        InitializeComponent()

        _miGrafo = eseGrafo
        _miArco = eseArco

        bHayCambiosEnEle = bEsNuevo
        Me.bSoloLectura = bSoloLectura

    End Sub
    ''' <summary>
    ''' Builds a table from the matching calibration series, binds it to oGrid and returns True;
    ''' returns False and leaves the grid's binding alone when no table can be built. Called at load
    ''' time for Descarga_natural arcs and again whenever cmbDatos_3 picks a different series.
    ''' </summary>
    Private Function cargaTablaEnGrid(ByVal oGrid As braraZo.ctlDataGrid, _
                                      ByVal sNombreTabla As String) As Boolean

        Dim ds As New DataSet("MiDataSet")
        Dim tblNueva As DataTable

        Dim oSerie As clsSerieDatosTempo
        Dim Lista As New ArrayList
        Dim miTabla As clsTabla

        tblNueva = Nothing

        For Each oSerie In _miGrafo.SeriesCalibracion
            ' A series is taken when its IDE equals nColumna or its Tag holds a string equal to
            ' the link's name.
            If oSerie.IDE = nColumna OrElse Object.Equals(oSerie.Tag, _miArco.Nombre) Then
                Lista.Add(oSerie)
            End If
        Next

        ' Also runs with an empty list when no series matches; the grid is updated only if a
        ' non-null table comes back.
        miTabla = creaTablaConSeriesTempo(sNombreTabla, _miGrafo, Lista, True, "")

        If Not miTabla Is Nothing Then

            ' The grid's table is reset to Nothing before the new one is assigned, so it does not
            ' keep data from the previous series.
            oGrid.TablaEx = Nothing
            oGrid.TablaEx = miTabla
            tblNueva = oGrid.TablaEx.todaLaTabla(False, False)

        End If

        If Not tblNueva Is Nothing Then

            ds.Tables.Add(tblNueva)

            Dim sTabla As String

            sTabla = tblNueva.TableName

            ' The grid is bound through the dataset using the table's own name, so the name read
            ' back from tblNueva must match the one added to ds.
            oGrid.SetDataBinding(ds, sTabla)

            agregarEstiloGrid(oGrid)

            cargaTablaEnGrid = True

        Else

            cargaTablaEnGrid = False

        End If

    End Function
    ''' <summary>
    ''' Order matters here: default visibility is set first and each Ini_ routine then re-shows its
    ''' own controls. aVar, eseEleIni and eseEleFin are filled before the Select Case because the
    ''' Ini_ routines read them. The combo selections come last, after the Ini_ routines have filled
    ''' the combos.
    ''' </summary>
    Private Sub iniciaVariables()

        Dim Lista As New ArrayList
        Dim nVar As Integer

        Dim oSerie As clsSerieDatosTempo

        GroupBox2.Enabled = True

        sNombre = _miArco.Texto
        txtDatos_0.Text = sNombre

        bVerTexto = _miArco.VerTexto
        chkDatos_0.Checked = bVerTexto

        nTXx = _miArco.Simbolo.miTexto.X
        txtDatos_1.Text = nTXx

        nTYy = _miArco.Simbolo.miTexto.Y
        txtDatos_2.Text = nTYy

        oAlinea = _miArco.Simbolo.miTexto.Alineacion
        btnAlin(oAlinea).Seleccionado = True
        Label3.Text = "Alineación " & oAlinea.ToString

        nRotacion = _miArco.Simbolo.miTexto.Rotacion
        ' Rotation is held to 0..359: a stored 400 shows as 359 and a stored -10 as 0.
        nRotacion = fMax(0, fMin(nRotacion, 359))
        txtDatos_21.Text = nRotacion

        miFuente = _miArco.Simbolo.miTexto.Font
        lblFuente.Font = miFuente

        miColorF = _miArco.Simbolo.miTexto.ColorFont
        lblFuente.ForeColor = miColorF

        lblFuente.Text = miFuente.Name

        ' -------------------------------------------------------
        GroupBox5.Enabled = False

        txtDatos_3.Text = _miArco.ToString

        txtDatos_4.Text = _miArco.Index

        txtDatos_5.Text = _miArco.PuntoIni.X
        txtDatos_6.Text = _miArco.PuntoIni.Y

        txtDatos_15.Text = _miArco.PuntoFin.X
        txtDatos_16.Text = _miArco.PuntoFin.Y

        nColumna = _miArco.ColumnaAportDeman

        ' Element numbers on the arc start at 1 while Item is indexed from 0, so ElementoInicial 1
        ' reads Item(0).
        eseEleIni = _miGrafo.Item(_miArco.ElementoInicial - 1)
        eseEleFin = _miGrafo.Item(_miArco.ElementoFinal - 1)

        ' Defaults for all types: hide every type-specific control and remove TabPage3; the Ini_
        ' routine below shows the ones its type needs.
        Panel1.Visible = True
        Panel3.Visible = True

        lblCombo_0.Visible = False
        cmbDatos_0.Visible = False

        cmbDatos_1.Enabled = False
        cmbDatos_2.Enabled = False

        lblRotulo_7.Visible = False
        txtDatos_7.Visible = False

        lblRotulo_8.Visible = False
        txtDatos_8.Visible = False
        lblUnis_8.Visible = False

        lblRotulo_9.Visible = False
        txtDatos_9.Visible = False
        lblUnis_9.Visible = False

        pnl_1.Visible = False
        pnl_2.Visible = False

        Panel2.Visible = False
        Panel4.Visible = False
        Panel5.Visible = False

        TabControl1.TabPages.Remove(TabPage3)

        cargaCombo(cmbDatos_1, _miGrafo, _miArco, 1, True, True, True)
        cargaCombo(cmbDatos_2, _miGrafo, _miArco, 12, True, True, True)

        ' Sizes aVar to 30 entries (0 to 29) while keeping earlier contents, before copying every
        ' arc variable into it.
        ReDim Preserve aVar(29)
        For nVar = 0 To 29
            aVar(nVar) = _miArco.Variable(nVar)
        Next

        Select Case _miArco.TipoArco
            Case TipoArcos.Toma
                Ini_ArcoToma()
            Case TipoArcos.Conduccion
                Ini_ArcoConduc()
            Case TipoArcos.Conduccion_obligatoria
                Ini_ArcoObliga()
            Case TipoArcos.Descarga_natural
                Ini_ArcoDescar()
            Case TipoArcos.Conduccion_rio
                Ini_ArcoRio()
            Case TipoArcos.Toma_ecologica
                Ini_ArcoEco()
        End Select

        Lista = _miGrafo.Enumera
        ' cmbDatos_0 is only filled by some Ini_ routines and cmbDatos_3 only by Ini_ArcoDescar,
        ' so each selection is guarded by an item count. Setting SelectedItem only takes effect if
        ' the list holds an item equal to the one given.
        If cmbDatos_0.Items.Count > 0 Then
            nNodoRel = _miArco.NodoRelacionado
            cmbDatos_0.SelectedItem = itemLista(nNodoRel, Lista)
        End If

        If cmbDatos_1.Items.Count > 0 Then
            nNodoIni = _miArco.ElementoInicial
            cmbDatos_1.SelectedItem = itemLista(nNodoIni, Lista)
        End If

        If cmbDatos_2.Items.Count > 0 Then
            nNodoFin = _miArco.ElementoFinal
            cmbDatos_2.SelectedItem = itemLista(nNodoFin, Lista)
        End If

        If cmbDatos_3.Items.Count > 0 Then
            oSerie = buscaSeriePorIDE(nColumna, _miGrafo.SeriesCalibracion)
            If Not oSerie Is Nothing Then
                cmbDatos_3.SelectedItem = New vTipoDuploObjeto(oSerie, oSerie.Nombre)
            Else
                cmbDatos_3.SelectedIndex = 0
            End If
        End If
    End Sub
    ''' <summary>
    ''' Identical to Ini_ArcoConduc apart from the wording of the second coefficient label: shows
    ''' the related-node combo, priority, coefficients aVar(1) and aVar(2), the volume tab and the
    ''' twelve monthly maxima.
    ''' </summary>
    Private Sub Ini_ArcoToma()

        lblCombo_0.Visible = True
        cmbDatos_0.Visible = True
        lblCombo_0.Text = "Nodo receptor de filtraciones"
        cargaCombo(cmbDatos_0, _miGrafo, _miArco, 11, True, True, True)

        lblRotulo_7.Visible = True
        txtDatos_7.Visible = True
        nPrior = _miArco.Prioridad
        txtDatos_7.Text = nPrior

        lblRotulo_8.Visible = True
        lblRotulo_8.Text = "Coeficiente de filtraciones"
        txtDatos_8.Visible = True
        txtDatos_8.Text = aVar(1)
        lblUnis_8.Visible = True

        lblRotulo_9.Visible = True
        lblRotulo_9.Text = "Coeficiente de restricciones según el estado del elemento inicial"
        txtDatos_9.Visible = True
        txtDatos_9.Text = aVar(2)
        lblUnis_9.Visible = True

        ' Places the units label 4 pixels right of its text box, since the longer caption may
        ' change the layout.
        lblUnis_9.Left = txtDatos_9.Left + txtDatos_9.Width + 4

        ' The tab is added back only when missing, so repeated loads never add it twice.
        If TabControl1.TabPages.IndexOf(TabPage2) < 0 Then TabControl1.TabPages.Add(TabPage2)

        GroupBox3.Visible = True
        GroupBox3.Text = "Volumen máximo de circulación (hm3)"

        GroupBox4.Visible = False
        GroupBox4.Text = ""
        Dim nMes As Integer

        For nMes = 0 To 11
            aVolMax(nMes) = _miArco.VolMax(nMes)
            txtVol(nMes + 1).Text = aVolMax(nMes)
        Next

    End Sub
    Private Sub Ini_ArcoConduc()

        lblCombo_0.Visible = True
        cmbDatos_0.Visible = True
        lblCombo_0.Text = "Nodo receptor de filtraciones"
        cargaCombo(cmbDatos_0, _miGrafo, _miArco, 11, True, True, True)

        lblRotulo_7.Visible = True
        txtDatos_7.Visible = True
        nPrior = _miArco.Prioridad
        txtDatos_7.Text = nPrior

        lblRotulo_8.Visible = True
        lblRotulo_8.Text = "Coeficiente de filtraciones"
        txtDatos_8.Visible = True
        txtDatos_8.Text = aVar(1)
        lblUnis_8.Visible = True

        lblRotulo_9.Visible = True
        lblRotulo_9.Text = "Coeficiente de restricciones según el estado"
        txtDatos_9.Visible = True
        txtDatos_9.Text = aVar(2)
        lblUnis_9.Visible = True

        lblUnis_9.Left = txtDatos_9.Left + txtDatos_9.Width + 4

        If TabControl1.TabPages.IndexOf(TabPage2) < 0 Then TabControl1.TabPages.Add(TabPage2)

        GroupBox3.Visible = True
        GroupBox3.Text = "Volumen máximo de circulación (hm3)"

        GroupBox4.Visible = False
        GroupBox4.Text = ""
        Dim nMes As Integer

        For nMes = 0 To 11
            aVolMax(nMes) = _miArco.VolMax(nMes)
            txtVol(nMes + 1).Text = aVolMax(nMes)
        Next

    End Sub
    ''' <summary>
    ''' Same layout as Ini_ArcoConduc, except that priority and aVar(4) are shown inside pnl_1
    ''' (txtDatos_18 and txtDatos_17), and aVar(3) and aVar(2) inside pnl_2.
    ''' </summary>
    Private Sub Ini_ArcoEco()

        lblCombo_0.Visible = True
        cmbDatos_0.Visible = True
        lblCombo_0.Text = "Nodo receptor de filtraciones"
        cargaCombo(cmbDatos_0, _miGrafo, _miArco, 11, True, True, True)

        lblRotulo_7.Visible = True

        pnl_1.Visible = True
        txtDatos_17.Text = aVar(4)
        nPrior = _miArco.Prioridad
        txtDatos_18.Text = nPrior

        lblRotulo_8.Visible = True
        lblRotulo_8.Text = "Coeficiente de filtraciones"
        txtDatos_8.Visible = True
        txtDatos_8.Text = aVar(1)
        lblUnis_8.Visible = True

        lblRotulo_9.Visible = True
        lblRotulo_9.Text = "Coeficiente de restricciones según el estado"

        pnl_2.Visible = True
        txtDatos_19.Text = aVar(3)
        txtDatos_20.Text = aVar(2)
        lblUnis_9.Visible = True

        lblUnis_9.Left = pnl_2.Left + pnl_2.Width + 3

        If TabControl1.TabPages.IndexOf(TabPage2) < 0 Then TabControl1.TabPages.Add(TabPage2)

        GroupBox3.Visible = True
        GroupBox3.Text = "Volumen máximo de circulación (hm3)"

        GroupBox4.Visible = False
        GroupBox4.Text = ""
        Dim nMes As Integer

        For nMes = 0 To 11
            aVolMax(nMes) = _miArco.VolMax(nMes)
            txtVol(nMes + 1).Text = aVolMax(nMes)
        Next

    End Sub
    ''' <summary>
    ''' Disables the label group and removes the volume tab.
    ''' </summary>
    Private Sub Ini_ArcoObliga()

        GroupBox2.Enabled = False

        TabControl1.TabPages.Remove(TabPage2)

    End Sub
    ''' <summary>
    ''' Shows Panel2 and Panel4 in place of Panel1 and Panel3, picks the mode in aVar(0) from the
    ''' node types at both ends, and sets up the calibration tab and grid.
    ''' </summary>
    Private Sub Ini_ArcoDescar()

        Panel1.Visible = False
        Panel3.Visible = False
        Panel2.Height = Panel1.Height
        Panel5.Top = txtDatos_24.Top
        Panel2.Visible = True
        Panel4.Visible = True

        ' The stored mode is first held to 1..5.
        aVar(0) = fMax(1, fMin(_miArco.Variable(0), 5))

        ' Modes 1, 2 and 5 are enabled only for Acuifero to Nodo or Caudal_ecologico; mode 3 only
        ' for Acuifero to Acuifero; mode 4 only between Acuifero and Humedal or Presa, in either
        ' direction. These node pairs do not overlap, so at most one group is enabled.
        optTipoDat_1.Enabled = (eseEleIni.TipoNodo = TipoNodos.Acuifero And _
                               (eseEleFin.TipoNodo = TipoNodos.Nodo Or _
                                eseEleFin.TipoNodo = TipoNodos.Caudal_ecologico))

        optTipoDat_2.Enabled = optTipoDat_1.Enabled
        optTipoDat_5.Enabled = optTipoDat_2.Enabled

        optTipoDat_3.Enabled = (eseEleIni.TipoNodo = TipoNodos.Acuifero And _
                                eseEleFin.TipoNodo = TipoNodos.Acuifero)

        optTipoDat_4.Enabled = ((eseEleIni.TipoNodo = TipoNodos.Acuifero And _
                                eseEleFin.TipoNodo = TipoNodos.Humedal) Or _
                               (eseEleIni.TipoNodo = TipoNodos.Humedal And
                                eseEleFin.TipoNodo = TipoNodos.Acuifero) Or _
                               (eseEleIni.TipoNodo = TipoNodos.Acuifero And _
                                eseEleFin.TipoNodo = TipoNodos.Presa) Or _
                               (eseEleIni.TipoNodo = TipoNodos.Presa And
                                eseEleFin.TipoNodo = TipoNodos.Acuifero))

        If optTipoDat_4.Enabled Then
            aVar(0) = 4
        End If

        If optTipoDat_3.Enabled Then
            aVar(0) = 3
        End If

        ' In the 1/2/5 group, mode 5 is kept and any other value is held to 1..2: a stored 3 or 4
        ' becomes 2. When no group is enabled, the stored mode stays and its option is checked
        ' while disabled.
        If optTipoDat_2.Enabled Then aVar(0) = If(aVar(0) = 5, 5, fMax(1, fMin(aVar(0), 2)))

        txtDatos_22.Text = aVar(1)
        txtDatos_23.Text = aVar(2)
        txtDatos_24.Text = aVar(3)

        ' In mode 4, the value comes from the end element's Variable(4) instead of the arc's own.
        ' It is then held to -1000..5000.
        aVar(4) = If(aVar(0) = 4, eseEleFin.Variable(4), MiArco.Variable(4))

        aVar(4) = fMax(-1000, fMin(aVar(4), 5000))

        txtDatos_25.Text = aVar(4)

        ' nVar4b keeps the arc's own Variable(4), held to 0..1000, for mode 5. For a stored 1500,
        ' txtDatos_25 shows 1500 and txtDatos_26 shows 1000.
        nVar4b = fMax(0, fMin(MiArco.Variable(4), 1000))

        txtDatos_26.Text = nVar4b

        txtDatos_27.Text = aVar(5)

        Select Case aVar(0)
            Case 1
                optTipoDat_1.Checked = True
            Case 2
                optTipoDat_2.Checked = True
            Case 5
                optTipoDat_5.Checked = True
            Case 3
                optTipoDat_3.Checked = True
            Case 4
                optTipoDat_4.Checked = True
        End Select

        cargaCombo(cmbDatos_3, _miGrafo, eTipoSerieHidrica.calibracion)

        ' The grid is loaded only when calibration series exist. If loading fails, the combo is
        ' emptied, so iniciaVariables then skips selecting a series.
        If Not (_miGrafo.SeriesCalibracion Is Nothing) AndAlso _
                                           _miGrafo.SeriesCalibracion.Count > 0 Then

            If Not cargaTablaEnGrid(DataGrid1, sTxt_3) Then

                cmbDatos_3.Items.Clear()

            End If
        End If

        TabControl1.TabPages.Remove(TabPage2)

        If TabControl1.TabPages.IndexOf(TabPage3) < 0 Then TabControl1.TabPages.Add(TabPage3)

        TabPage3.Text = "Calibración"

    End Sub
    ''' <summary>
    ''' Shows only the related-node combo and the filtration coefficient; there is no priority
    ''' field, and the volume tab is removed.
    ''' </summary>
    Private Sub Ini_ArcoRio()


        lblCombo_0.Visible = True
        cmbDatos_0.Visible = True
        lblCombo_0.Text = "Nodo receptor de filtraciones"
        cargaCombo(cmbDatos_0, _miGrafo, _miArco, 11, True, True, True)

        lblRotulo_8.Visible = True
        lblRotulo_8.Text = "Coeficiente de filtraciones"
        txtDatos_8.Visible = True
        txtDatos_8.Text = aVar(1)
        lblUnis_8.Visible = True

        TabControl1.TabPages.Remove(TabPage2)

    End Sub
    Private Function meteVaris() As Boolean

        Dim nVar As Integer
        Dim nMes As Integer
        Dim eseArco As clsGrafoEleArco

        If todoOK() Then

            _miArco.Texto = sNombre

            _miArco.VerTexto = bVerTexto
            _miArco.Simbolo.miTexto.X = nTXx
            _miArco.Simbolo.miTexto.Y = nTYy
            _miArco.Simbolo.miTexto.Alineacion = oAlinea
            _miArco.Simbolo.miTexto.Rotacion = nRotacion
            _miArco.Simbolo.miTexto.Font = miFuente
            _miArco.Simbolo.miTexto.ColorFont = miColorF

            _miArco.Prioridad = nPrior
            'varis
            For nVar = 0 To 29
                _miArco.Variable(nVar) = aVar(nVar)
            Next

            ' Overrides the value written by the loop: mode 5 stores nVar4b (0..1000), and every
            ' other mode stores aVar(4).
            _miArco.Variable(4) = If(aVar(0) = 5, nVar4b, aVar(4))

            For nMes = 0 To 11
                _miArco.VolMax(nMes) = aVolMax(nMes)
                _miArco.VolMin(nMes) = aVolMin(nMes)
            Next

            ' When the related node changes, the auxiliary arc tied to the old one is looked up
            ' and removed first. This runs while _miArco still holds its old NodoRelacionado; a
            ' value of 0 means there is no old related node to look up.
            If _miArco.NodoRelacionado <> nNodoRel Then

                If _miArco.NodoRelacionado > 0 Then
                    eseArco = _miGrafo.buscaArcoAux(_miArco)
                    If Not eseArco Is Nothing Then
                        _miGrafo.Remove(eseArco)
                    End If
                End If
                _miArco.NodoRelacionado = nNodoRel
            End If

            _miArco.ElementoInicial = nNodoIni
            _miArco.ElementoFinal = nNodoFin

            _miArco.ColumnaAportDeman = nColumna

            meteVaris = True

        End If

    End Function
    Private Function todoOK() As Boolean

        todoOK = True

    End Function
    ''' <summary>
    ''' Clicks on an unnamed button or on the button already selected do nothing. Otherwise every
    ''' ctlBotonPer in Grid0 is cleared and the clicked one is selected, so exactly one stays
    ''' selected; its Index becomes the alignment.
    ''' </summary>
    Private Sub btnAlin_Click(ByVal sender As Object, ByVal e As System.EventArgs)

        Dim i As Integer
        Dim ctr As Control
        Dim bot As ctlBotonPer

        bot = sender

        If bot.Name = "" Or bot.Seleccionado Then
            Exit Sub
        End If

        For Each ctr In Grid0.Controls
            If TypeOf ctr Is ctlBotonPer Then
                CType(ctr, ctlBotonPer).Seleccionado = False
            End If
        Next

        bot.Seleccionado = True
        i = bot.Index
        oAlinea = i
        Label3.Text = "Alineación " & oAlinea.ToString

        bHayCambiosEnEle = bMeMeto And bHayCambiosEnEle

    End Sub
    ''' <summary>
    ''' Highlights the hovered button by starting Grid0's glow at that button's location; MouseLeave
    ''' turns the glow off again by setting GlowStyle to 0.
    ''' </summary>
    Private Sub btnAlin_MouseEnter(ByVal sender As Object, ByVal e As System.EventArgs)
        Dim i As Integer
        Dim bot As ctlBotonPer

        bot = sender

        If bot.Name = "" Then
            Exit Sub
        End If

        i = bot.Index
        Grid0.GlowColor = Color.YellowGreen
        Grid0.GlowStartPoint = New Point(bot.Location.X, bot.Location.Y)
        Grid0.GlowStyle = 9

    End Sub
    Private Sub btnAlin_MouseLeave(ByVal sender As Object, ByVal e As System.EventArgs)
        Dim i As Integer
        Dim bot As ctlBotonPer

        bot = sender

        If bot.Name = "" Then
            Exit Sub
        End If

        i = bot.Index
        Grid0.GlowStyle = 0
    End Sub
    ''' <summary>
    ''' Runs the same toggle as btnVerMas, which hides or shows GroupBox7 and swaps the arrow image.
    ''' </summary>
    Private Sub btnCerrar_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnCerrar.Click
        btnVerMas_Click(btnVerMas, e)
    End Sub
    Private Sub btnVerMas_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnVerMas.Click

        If GroupBox7.Visible Then
            GroupBox7.Visible = False
            btnVerMas.BackgroundImage = My.Resources.Botón_15x15_abajo
        Else
            GroupBox7.Visible = True
            btnVerMas.BackgroundImage = My.Resources.Botón_15x15_arriba
        End If

    End Sub
    Private Sub chkDatos_0_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkDatos_0.CheckedChanged

        bVerTexto = chkDatos_0.Checked
        bHayCambiosEnEle = bMeMeto And bHayCambiosEnEle

    End Sub
    ''' <summary>
    ''' The number taken from the combo's name decides which node field receives the selected item's
    ''' nIDE: 0 for the related node, 1 for the start node, 2 for the end node.
    ''' </summary>
    Private Sub cmbDatos_0_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmbDatos_0.SelectedIndexChanged

        Dim cmbCombo As ComboBox

        Dim itmSelec As vTipoDuplo
        Dim i As Integer

        cmbCombo = sender
        itmSelec = cmbCombo.SelectedItem

        i = getIndex(cmbCombo.Name)
        Select Case i
            Case 0
                nNodoRel = itmSelec.nIDE
            Case 1
                nNodoIni = itmSelec.nIDE
            Case 2
                nNodoFin = itmSelec.nIDE
        End Select

        bHayCambiosEnEle = bMeMeto And bHayCambiosEnEle

    End Sub
    Private Sub cmbDatos_3_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmbDatos_3.SelectedIndexChanged

        Dim cmbCombo As ComboBox
        Dim itmSelec As vTipoDuploObjeto
        Dim i As Integer

        cmbCombo = sender
        itmSelec = cmbCombo.SelectedItem

        ' Entries that hold no series give column 0.
        If TypeOf itmSelec.oDato Is clsSerieDatosTempo Then
            i = CType(itmSelec.oDato, clsSerieDatosTempo).IDE
        Else
            i = 0
        End If

        ' The grid is reloaded only when the column actually changes. For example, picking a
        ' series with IDE 7 while nColumna is 3 sets nColumna to 7 and rebinds DataGrid1 to series
        ' 7 and to any series tagged with the arc's name.
        If i <> nColumna Then

            nColumna = i

            cargaTablaEnGrid(DataGrid1, sTxt_3)

        End If

        bHayCambiosEnEle = bMeMeto And bHayCambiosEnEle

    End Sub

End Class
