' Property form for one network node: it copies the node's text, position, variables, filling
' curve and linked series into form-level state and controls, then shapes the form by node type.
' iniciaVariables drives the load. It first hides every type-specific control, fills aVar,
' nColumna and misValores, then calls exactly one Ini_ routine for the node type, which reveals
' only its own controls, tabs and grids. The Ini_ routines read aVar and nColumna, so those must
' be filled before the type dispatch. Series grids are filled by building a clsTabla, wrapping its
' DataTable in a new DataSet and binding the grid to it.
Imports funGrafos
Imports braraZo
Imports funGene
Imports funTrasero

Partial Public Class frmProEleNodo_1
    Inherits System.Windows.Forms.Form

    Public WithEvents txtDatos_2 As System.Windows.Forms.TextBox
    Public WithEvents Label3 As System.Windows.Forms.Label
    Public WithEvents txtDatos_19 As System.Windows.Forms.TextBox
    Public WithEvents btnAcc_11 As System.Windows.Forms.Button

    ''' <summary>
    ''' btnAlin is indexed directly by the text alignment value in iniciaVariables. In txtVol,
    ''' positions 1–12 receive aVolMax and 13–24 receive aVolMin.
    ''' </summary>
    Dim btnAlin(8) As ctlBotonPer
    Dim txtVol(36) As TextBox
    ''' <summary>
    ''' The volume arrays have twelve slots each (0 to 11), loaded one-to-one from the node's VolMax
    ''' and VolMin.
    ''' </summary>
    Dim aVolMax(11) As Single
    Dim aVolMin(11) As Single
    Dim aVolOtro(11) As Single
    Dim bCambiaCoor As Boolean = False
    ''' <summary>
    ''' Working copy of the node's filling-curve points, refilled on every iniciaVariables call.
    ''' </summary>
    Friend misValores As New List(Of PointF)
    Dim bMeMeto As Boolean = False
    Dim bCerrarForm As Boolean = False

    Public ReadOnly Property MiNodo() As clsGrafoEleNodo
        Get
            Return _miNodo
        End Get
    End Property

    ''' <summary>
    ''' A new element starts with bHayCambiosEnEle set, so it counts as changed before the user
    ''' edits anything. bSoloLectura is stored on the form as given.
    ''' </summary>
    Public Sub New(ByVal eseGrafo As clsCapaGrafo, ByVal eseNodo As clsGrafoEleNodo, ByVal bEsNuevo As Boolean, ByVal bSoloLectura As Boolean)
        InitializeComponent()
        _miGrafo = eseGrafo
        _miNodo = eseNodo
        bHayCambiosEnEle = bEsNuevo
        Me.bSoloLectura = bSoloLectura
    End Sub

    ''' <summary>
    ''' Gathers the series that belong to this node for the requested kind, builds a table from them
    ''' and binds it to oGrid. Returns True only when a DataTable was produced and bound. On False,
    ''' callers clear cmbDatos_1. An empty Coleccion is still passed to creaTablaConSeriesTempo, so
    ''' the result then depends on that routine.
    ''' </summary>
    Private Function cargaTablaEnGrid(ByVal oGrid As ctlDataGrid, ByVal sNombreTabla As String) As Boolean
        Dim TablaEntrada1 As System.Data.DataTable = Nothing
        Dim Conjunto_De_Datos As New System.Data.DataSet("MiDataSet")
        Dim Coleccion As New ArrayList

        '-ahora defino las tablas:
        Select Case sNombreTabla
            ' Inflow series are matched to the node through nColumna, which iniciaVariables sets
            ' from ColumnaAportDeman before any caller gets here.
            Case sTxt_1
                For Each eSerieTempoTemp As clsSerieDatosTempo In _miGrafo.SeriesTemporales
                    If eSerieTempoTemp.TipoSerieTemporal = Tipo_Serie_Temporal.Aportaciones Then
                        If CType(eSerieTempoTemp, clsGeoPunto).IDE = nColumna Then
                            Coleccion.Add(eSerieTempoTemp)
                        End If
                    End If
                Next
            Case sTxt_2
                For Each eSerieTempoTemp As clsSerieDatosTempo In _miGrafo.SeriesTemporales
                    If eSerieTempoTemp.TipoSerieTemporal = Tipo_Serie_Temporal.Demandas Then
                        If CType(eSerieTempoTemp, clsGeoPunto).IDE = nColumna Then Coleccion.Add(eSerieTempoTemp)
                    End If
                Next
            Case sTxt_3
                ' A calibration series is taken if its IDE equals nColumna, or else if its Tag
                ' equals the node name. A series meeting both tests is added only once, because of
                ' the ElseIf.
                For Each eSerieTempoTemp As clsSerieDatosTempo In _miGrafo.SeriesCalibracion
                    If eSerieTempoTemp.IDE = nColumna Then
                        Coleccion.Add(eSerieTempoTemp)
                    ElseIf Object.Equals(CType(eSerieTempoTemp, clsSerieDatos).Tag, _miNodo.Nombre) Then
                        Coleccion.Add(eSerieTempoTemp)
                    End If
                Next
            Case sTxt_4
                For Each eSerieTempoTemp As clsSerieDatosTempo In _miGrafo.SeriesTemporales
                    If eSerieTempoTemp.TipoSerieTemporal = Tipo_Serie_Temporal.Evapotranspiración Then
                        If CType(eSerieTempoTemp, clsGeoPunto).IDE = nColumna Then
                            Coleccion.Add(eSerieTempoTemp)
                        End If
                    End If
                Next
        End Select

        Dim laTabla As clsTabla = creaTablaConSeriesTempo(sNombreTabla, _miGrafo, Coleccion, True, "")
        If Not laTabla Is Nothing Then
            oGrid.TablaEx = Nothing
            oGrid.TablaEx = laTabla
            TablaEntrada1 = oGrid.TablaEx.todaLaTabla(False, False)
        End If
        ' A fresh DataSet is built on each call, so the grid is bound to a new data source every
        ' time rather than added to an earlier one.
        If Not TablaEntrada1 Is Nothing Then
            Conjunto_De_Datos.Tables.Add(TablaEntrada1)
            Dim NombreTabla1 As String = TablaEntrada1.TableName
            oGrid.SetDataBinding(Conjunto_De_Datos, NombreTabla1)
            agregarEstiloGrid(oGrid)
            Return True
        Else
            Return False
        End If

    End Function

    ''' <summary>
    ''' Same binding steps as cargaTablaEnGrid, but it reuses a clsTabla already set in
    ''' oGrid.TablaEx instead of building one from series. With no TablaEx it returns False and
    ''' leaves the grid unbound.
    ''' </summary>
    Private Function cargaTablaEnDataSet(ByVal oGrid As ctlDataGrid) As Boolean
        Dim TablaEntrada1 As System.Data.DataTable = Nothing
        Dim Conjunto_De_Datos As New System.Data.DataSet("MiDataSet")
        '-ahora defino las tablas:
        If Not oGrid.TablaEx Is Nothing Then
            TablaEntrada1 = oGrid.TablaEx.todaLaTabla(False, False)
        End If
        If Not TablaEntrada1 Is Nothing Then
            Conjunto_De_Datos.Tables.Add(TablaEntrada1)
            Dim NombreTabla1 As String = TablaEntrada1.TableName
            oGrid.SetDataBinding(Conjunto_De_Datos, NombreTabla1)
            agregarEstiloGrid(oGrid)
            Return True
        Else
            Return False
        End If
    End Function

    ''' <summary>
    ''' Shows the filling-curve panel. Coefficients aVar(11)–aVar(13) are passed through
    ''' controlValorCampo and ToNumber, stored back, and then shown. The three coefficient boxes and
    ''' their labels appear only for the exponential curve. The two option buttons mirror the curve
    ''' type, so a value that is neither type leaves both unchecked.
    ''' </summary>
    Private Sub infoCurvaLlenado()
        Panel3.Visible = True
        aVar(11) = CSng(controlValorCampo(0, 17, aVar(11).ToString).ToNumber)
        aVar(12) = CSng(controlValorCampo(0, 18, aVar(12).ToString).ToNumber)
        aVar(13) = CSng(controlValorCampo(0, 19, aVar(13).ToString).ToNumber)
        txtDatos_17.Text = aVar(11)
        txtDatos_18.Text = aVar(12)
        txtDatos_19.Text = aVar(13)
        Label5.Visible = aVar(IE_TIPO_CURVA) = CurvaExponencial
        Label6.Visible = aVar(IE_TIPO_CURVA) = CurvaExponencial
        Label43.Visible = aVar(IE_TIPO_CURVA) = CurvaExponencial
        txtDatos_17.Visible = aVar(IE_TIPO_CURVA) = CurvaExponencial
        txtDatos_18.Visible = aVar(IE_TIPO_CURVA) = CurvaExponencial
        txtDatos_19.Visible = aVar(IE_TIPO_CURVA) = CurvaExponencial
        optCurva_1.Checked = aVar(IE_TIPO_CURVA) = CurvaExponencial
        optCurva_2.Checked = aVar(IE_TIPO_CURVA) = CurvaLineal
    End Sub

    ''' <summary>
    ''' Loads the node into the form. The order matters: the type-specific controls are hidden
    ''' first, then aVar, nColumna and misValores are filled, and only then does the per-type
    ''' routine run. That routine reads these values and makes visible only what it needs.
    ''' </summary>
    Private Sub iniciaVariables()
        Dim aTabla As New ArrayList
        'texto del nodo
        sNombre = _miNodo.Texto
        txtDatos_0.Text = sNombre
        bVerTexto = _miNodo.VerTexto
        chkDatos_0.Checked = bVerTexto

        nTXx = _miNodo.Simbolo.miTexto.X
        txtDatos_1.Text = nTXx
        nTYy = _miNodo.Simbolo.miTexto.Y
        txtDatos_2.Text = nTYy
        oAlinea = _miNodo.Simbolo.miTexto.Alineacion
        btnAlin(oAlinea).Seleccionado = True
        Label3.Text = "Alineación " & oAlinea.ToString
        nRotacion = _miNodo.Simbolo.miTexto.Rotacion
        ' Rotation is clamped to 0–359: a stored 400 shows as 359 and −10 as 0.
        nRotacion = Math.Max(0, Math.Min(nRotacion, 359))
        txtDatos_21.Text = nRotacion
        miFuente = _miNodo.Simbolo.miTexto.Font
        lblFuente.Font = miFuente
        miColorF = _miNodo.Simbolo.miTexto.ColorFont
        lblFuente.ForeColor = miColorF
        lblFuente.Text = miFuente.Name
        GroupBox5.Enabled = False

        '=========================================================
        '-info extra del nodo
        txtDatos_3.Text = _miNodo.ToString
        txtDatos_4.Text = _miNodo.Index
        txtDatos_5.Text = _miNodo.xMed
        txtDatos_6.Text = _miNodo.yMed
        nCota = _miNodo.Cota
        nColumna = _miNodo.ColumnaAportDeman
        ' Every optional control is hidden here so that each Ini_ routine only has to switch on
        ' its own fields. A control no routine re-enables stays hidden.
        chkDatos_1.Visible = False
        cmbDatos_0.Enabled = False
        lblRotulo_7.Visible = False
        txtDatos_7.Visible = False
        lblRotulo_8.Visible = False
        txtDatos_8.Visible = False
        lblUnis_8.Visible = False
        lblCombo_1.Visible = False
        cmbDatos_1.Visible = False
        lblRotulo_9.Visible = False
        txtDatos_9.Visible = False
        lblUnis_9.Visible = False
        lblRotulo_10.Visible = False
        txtDatos_10.Visible = False
        lblUnis_10.Visible = False
        lblRotulo_11.Visible = False
        txtDatos_11.Visible = False
        lblUnis_11.Visible = False
        lblRotulo_13.Visible = False
        txtDatos_13.Visible = False
        lblUnis_13.Visible = False
        lblRotulo_14.Visible = False
        txtDatos_14.Visible = False
        Panel3.Visible = False


        '=========================================================
        '-el combo del nodo receptor
        cargaCombo(cmbDatos_0, _miGrafo, _miNodo, 11, True, True, True)
        ' aVar gets 30 slots (0 to 29), one per node variable copied below.
        ReDim aVar(29)

        Dim i As Integer
        For i = 0 To 29
            aVar(i) = _miNodo.Variable(i)
        Next
        ' With fewer than two stored points, the curve type is forced to exponential.
        ' infoCurvaLlenado then shows the coefficient fields instead of the linear option.
        If _miNodo.EstosSonMisValores.Count < 2 Then aVar(IE_TIPO_CURVA) = CurvaExponencial

        '-control de la curva de llenado -----------------------
        misValores.Clear()
        ' PointF is a structure, so misValores holds its own copies. Editing it leaves the node's
        ' list unchanged.
        For Each p As PointF In _miNodo.EstosSonMisValores
            misValores.Add(p)
        Next

        '=========================================================
        '-controles extra en funcion del tipo de nodo
        '------------------------------------------------------------
        Select Case _miNodo.TipoNodo
            Case TipoNodos.Nodo_final
                Ini_NodoFinal()
            Case TipoNodos.Aportacion, TipoNodos.Evaporacion
                Ini_NodoAporta()
            Case TipoNodos.Nodo, TipoNodos.Depuradora
                Ini_Nodo_y_NodoDepura()
            Case TipoNodos.Presa
                Ini_NodoPresa()
            Case TipoNodos.Acuifero
                Ini_NodoAcuifero()
            Case TipoNodos.Humedal
                Ini_NodoHumedal()
            Case TipoNodos.Demanda_agricola, TipoNodos.Demanda_urbana
                Ini_NodoDemanda()
            Case TipoNodos.Caudal_ecologico
                Ini_NodoEco()
            Case TipoNodos.Central_hidroelectrica
                Ini_NodoCentral()
        End Select
        ' Ini_NodoFinal and Ini_NodoAcuifero empty cmbDatos_0, so for those types the receptor
        ' selection below is skipped.
        aTabla = _miGrafo.Enumera
        If cmbDatos_0.Items.Count > 0 Then
            nNodoRel = _miNodo.NodoRelacionado
            cmbDatos_0.SelectedItem = itemLista(nNodoRel, aTabla)
        End If
        ' cmbDatos_1 is filled only by the inflow, reservoir and aquifer routines. The series
        ' searched depends on the node type: demand, inflow or evapotranspiration for those types,
        ' otherwise calibration. If no match is found, the first entry is selected.
        If cmbDatos_1.Items.Count > 0 Then
            Dim eSerieDatos As clsSerieDatosTempo
            If _miNodo.soyDemanda Then
                eSerieDatos = buscaSeriePorIDE(nColumna, Tipo_Serie_Temporal.Demandas, _miGrafo.SeriesTemporales)
            ElseIf _miNodo.TipoNodo = TipoNodos.Aportacion Then
                eSerieDatos = buscaSeriePorIDE(nColumna, Tipo_Serie_Temporal.Aportaciones, _miGrafo.SeriesTemporales)
            ElseIf _miNodo.TipoNodo = TipoNodos.Evaporacion Then
                eSerieDatos = buscaSeriePorIDE(nColumna, Tipo_Serie_Temporal.Evapotranspiración, _miGrafo.SeriesTemporales)
            Else
                eSerieDatos = buscaSeriePorIDE(nColumna, _miGrafo.SeriesCalibracion)
            End If
            If Not eSerieDatos Is Nothing Then
                cmbDatos_1.SelectedItem = New vTipoDuploObjeto(eSerieDatos, eSerieDatos.Nombre)
            Else
                cmbDatos_1.SelectedIndex = 0
            End If
        End If

        ' The tables tab is shown only when misTablasGrafo exists and all three table ids are
        ' non-zero. For example, aTablas = (3, 0, 5) gives a product of 0, so TabPage4 is removed.
        If misTablasGrafo Is Nothing OrElse (misTablasGrafo IsNot Nothing AndAlso _miNodo.aTablas(0) * _miNodo.aTablas(1) * _miNodo.aTablas(2) = 0) Then
            TabControl1.TabPages.Remove(TabPage4)
        Else
            ' The IndexOf test keeps the page from being added twice when the form is reloaded.
            If TabControl1.TabPages.IndexOf(TabPage4) < 0 Then TabControl1.TabPages.Add(TabPage4)

            Dim laTabla = misTablasGrafo.Item(_miNodo.aTablas(0))
            CtlDataGrid1.TablaEx = laTabla
            cargaTablaEnDataSet(CtlDataGrid1)

            laTabla = misTablasGrafo.Item(_miNodo.aTablas(1))
            CtlDataGrid2.TablaEx = laTabla
            cargaTablaEnDataSet(CtlDataGrid2)

            laTabla = misTablasGrafo.Item(_miNodo.aTablas(2))
            CtlDataGrid3.TablaEx = laTabla
            cargaTablaEnDataSet(CtlDataGrid3)
        End If
    End Sub

    ''' <summary>
    ''' A final node has no receptor, volume or series tabs. Only the general data remains.
    ''' </summary>
    Private Sub Ini_NodoFinal()

        cmbDatos_0.Items.Clear()
        lblCombo_0.Visible = False
        cmbDatos_0.Visible = False

        TabControl1.TabPages.Remove(TabPage2)
        TabControl1.TabPages.Remove(TabPage3)

    End Sub

    ''' <summary>
    ''' Inflow and evaporation nodes: the receptor is shown read-only, and a series combo plus the
    ''' series grid on TabPage3 are set up.
    ''' </summary>
    Private Sub Ini_NodoAporta()
        Dim oNodo As clsGrafoEle
        Dim nTipoSerie As Integer
        lblCombo_0.Text = "Nodo receptor"
        cmbDatos_0.Enabled = False
        ' NodoRelacionado is 1-based here, so node 1 is _miGrafo.Item(0).
        oNodo = _miGrafo.Item(_miNodo.NodoRelacionado - 1)
        lblCombo_1.Text = "Serie de aportaciones"
        lblCombo_1.Visible = True

        ' The code passed to cargaCombo is 2 for evaporation nodes, 1 when the receptor is a
        ' wetland, aquifer or reservoir, and 0 otherwise. Evaporation wins even if the receptor is
        ' one of those types.
        If _miNodo.TipoNodo = TipoNodos.Evaporacion Then
            nTipoSerie = 2
        ElseIf oNodo.TipoNodo = TipoNodos.Humedal Or oNodo.TipoNodo = TipoNodos.Acuifero Or oNodo.TipoNodo = TipoNodos.Presa Then
            nTipoSerie = 1
        Else
            nTipoSerie = 0
        End If

        cargaCombo(cmbDatos_1, _miGrafo, nTipoSerie)
        cmbDatos_1.Visible = True

        lblRotulo_14.Visible = True
        txtDatos_14.Visible = True
        ' For these node types, aVar(1) is shown in txtDatos_14. Aquifers show the same slot as
        ' the storage coefficient.
        txtDatos_14.Text = aVar(1)

        ' The grid is built only when the graph has series of the matching kind. If building
        ' fails, the combo is emptied so no series can be chosen.
        If _miNodo.TipoNodo = TipoNodos.Aportacion AndAlso _miGrafo.numeroSeriesPorTipo(Tipo_Serie_Temporal.Aportaciones) > 0 Then
            If Not cargaTablaEnGrid(DataGrid1, sTxt_1) Then
                cmbDatos_1.Items.Clear()
            End If
        End If
        If _miNodo.TipoNodo = TipoNodos.Evaporacion AndAlso _miGrafo.numeroSeriesPorTipo(Tipo_Serie_Temporal.Evapotranspiración) > 0 Then
            If Not cargaTablaEnGrid(DataGrid1, sTxt_4) Then
                cmbDatos_1.Items.Clear()
            End If
        End If

        TabControl1.TabPages.Remove(TabPage2)
        If TabControl1.TabPages.IndexOf(TabPage3) < 0 Then TabControl1.TabPages.Add(TabPage3)
        ' The tab caption follows the node type: sTab1 for inflow, sTab2 for evaporation.
        TabPage3.Text = If(_miNodo.TipoNodo = TipoNodos.Aportacion, sTab1, sTab2)

    End Sub

    Private Sub Ini_Nodo_y_NodoDepura()
        ' The end-of-network checkbox appears only for a plain node, and only while the graph has
        ' no final node.
        If Not _miGrafo.hayNodoFinal And _miNodo.TipoNodo = TipoNodos.Nodo Then chkDatos_1.Visible = True
        lblCombo_0.Text = "Nodo receptor desagüe"
        cmbDatos_0.Enabled = True
        lblRotulo_7.Visible = True
        txtDatos_7.Visible = True
        nPrior = _miNodo.Prioridad
        txtDatos_7.Text = nPrior
        If TabControl1.TabPages.IndexOf(TabPage2) < 0 Then TabControl1.TabPages.Add(TabPage2)
        TabPage2.Text = "Volúmenes"
        GroupBox3.Visible = False
        GroupBox3.Text = ""
        GroupBox4.Visible = True
        GroupBox4.Text = "Volumen crítico (hm3)"
        GroupBox6.Visible = False
        GroupBox6.Text = ""

        Dim i As Integer
        ' Only the twelve critical volumes are loaded, into txtVol(13) to txtVol(24); the maximum
        ' group stays hidden.
        For i = 0 To 11
            aVolMin(i) = _miNodo.VolMin(i)
            txtVol(i + 13).Text = aVolMin(i)
        Next

        TabControl1.TabPages.Remove(TabPage3)

    End Sub

    ''' <summary>
    ''' Reservoir nodes: priority, initial, bottom and spillway levels from aVar, the filling curve,
    ''' a calibration series, and twelve maximum and twelve minimum values. These values are shown
    ''' under level headings on the "Cotas" tab.
    ''' </summary>
    Private Sub Ini_NodoPresa()
        Dim i As Integer
        lblCombo_0.Text = "Nodo receptor desagüe"
        cmbDatos_0.Enabled = True
        lblRotulo_7.Visible = True
        txtDatos_7.Visible = True
        nPrior = _miNodo.Prioridad
        txtDatos_7.Text = nPrior

        lblRotulo_9.Visible = True
        lblRotulo_9.Text = "Cota inicial"
        txtDatos_9.Visible = True
        txtDatos_9.Text = aVar(IE_COTA_INICIAL)
        lblUnis_9.Text = "m.s.n.m."
        lblUnis_9.Visible = True

        lblRotulo_10.Visible = True
        lblRotulo_10.Text = "Cota fondo vaso (Ho)"
        txtDatos_10.Visible = True
        txtDatos_10.Text = aVar(IE_COTA_BASE)
        lblUnis_10.Text = "m.s.n.m."
        lblUnis_10.Visible = True


        lblRotulo_11.Visible = True
        lblRotulo_11.Text = "Cota aliviadero embalse"
        txtDatos_11.Visible = True
        txtDatos_11.Text = aVar(IE_COTA_VERTEDERO)
        lblUnis_11.Text = "m.s.n.m."
        lblUnis_11.Visible = True

        infoCurvaLlenado()

        lblCombo_1.Text = "Serie de calibración"
        lblCombo_1.Visible = True
        ' Calibration series are offered in cmbDatos_1. If they exist but no table can be built,
        ' the combo is emptied.
        cargaCombo(cmbDatos_1, _miGrafo, eTipoSerieHidrica.calibracion)
        cmbDatos_1.Visible = True
        If Not _miGrafo.SeriesCalibracion Is Nothing AndAlso _miGrafo.SeriesCalibracion.Count > 0 Then
            If Not cargaTablaEnGrid(DataGrid1, sTxt_3) Then
                cmbDatos_1.Items.Clear()
            End If
        End If

        If TabControl1.TabPages.IndexOf(TabPage2) < 0 Then TabControl1.TabPages.Add(TabPage2)
        TabPage2.Text = "Cotas"
        GroupBox3.Visible = True
        GroupBox3.Text = "Cota máx. permitida (m.s.n.m.)"
        GroupBox4.Visible = True
        GroupBox4.Text = "Cota crítica (m.s.n.m.)"
        GroupBox6.Visible = False
        GroupBox6.Text = ""

        ' For each slot i, aVolMax(i) goes to txtVol(i + 1) and aVolMin(i) to txtVol(i + 13). For
        ' example, i = 0 fills txtVol(1) and txtVol(13).
        For i = 0 To 11
            aVolMax(i) = _miNodo.VolMax(i)
            txtVol(i + 1).Text = aVolMax(i)
            aVolMin(i) = _miNodo.VolMin(i)
            txtVol(i + 13).Text = aVolMin(i)
        Next
        If TabControl1.TabPages.IndexOf(TabPage3) < 0 Then TabControl1.TabPages.Add(TabPage3)
        TabPage3.Text = sTab4
    End Sub

    ''' <summary>
    ''' Aquifer nodes have no receptor. Their fields map to aVar slots as follows: 5 surface, 1
    ''' storage coefficient, 2 initial level, 4 wall level, 3 critical level. They also use the
    ''' filling curve and calibration series like reservoirs, but have no volume tab.
    ''' </summary>
    Private Sub Ini_NodoAcuifero()

        cmbDatos_0.Items.Clear()
        lblCombo_0.Visible = False
        cmbDatos_0.Visible = False
        lblRotulo_7.Visible = True
        txtDatos_7.Visible = True
        nPrior = _miNodo.Prioridad
        txtDatos_7.Text = nPrior


        lblRotulo_13.Visible = True
        lblRotulo_13.Text = "Superficie aflorante permeable"
        txtDatos_13.Visible = True
        txtDatos_13.Text = aVar(5)
        lblUnis_13.Visible = True

        lblRotulo_8.Visible = True
        lblRotulo_8.Text = "Coeficiente de almacenamiento"
        txtDatos_8.Visible = True
        txtDatos_8.Text = aVar(1)
        lblUnis_8.Visible = False

        lblRotulo_9.Visible = True
        lblRotulo_9.Text = "Cota inicial"
        txtDatos_9.Visible = True
        txtDatos_9.Text = aVar(2)
        lblUnis_9.Text = "m.s.n.m."
        lblUnis_9.Visible = True

        lblRotulo_10.Visible = True
        lblRotulo_10.Text = "Cota del muro"
        txtDatos_10.Visible = True
        txtDatos_10.Text = aVar(4)
        lblUnis_10.Text = "m.s.n.m."
        lblUnis_10.Visible = True

        lblRotulo_11.Visible = True
        lblRotulo_11.Text = "Cota crítica"
        txtDatos_11.Visible = True
        txtDatos_11.Text = aVar(3)
        lblUnis_11.Text = "m.s.n.m."
        lblUnis_11.Visible = True

        infoCurvaLlenado()

        lblCombo_1.Text = "Serie de calibración"
        lblCombo_1.Visible = True
        cargaCombo(cmbDatos_1, _miGrafo, eTipoSerieHidrica.calibracion)
        cmbDatos_1.Visible = True
        If Not _miGrafo.SeriesCalibracion Is Nothing AndAlso _miGrafo.SeriesCalibracion.Count > 0 Then
            If Not cargaTablaEnGrid(DataGrid1, sTxt_3) Then
                cmbDatos_1.Items.Clear()
            End If
        End If

        ' TabPage2 is removed because aquifers have no monthly volumes. TabPage3 is kept for the
        ' calibration grid, captioned sTab4 as for reservoirs.
        TabControl1.TabPages.Remove(TabPage2)
        If TabControl1.TabPages.IndexOf(TabPage3) < 0 Then TabControl1.TabPages.Add(TabPage3)
        TabPage3.Text = sTab4

    End Sub

End Class
