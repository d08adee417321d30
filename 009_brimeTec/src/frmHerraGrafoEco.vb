''' <summary>
''' Builds a palette of tool buttons for graph node and arc types inside a grid, keeps only the
''' clicked button selected and reports its index through BotonPulsado. Instance reuses one shared
''' form until it is disposed. On load the buttons are created, laid out five per row, stored in
''' oBotonPer and wired to shared click and hover handlers. The run button passes the graph layer
''' set through ElGrafo to CALCULA, shows the tables in an output form owned by the view and returns
''' the selection to button 0, as closing does too.
''' </summary>
Public Class frmHerraGrafoEco
    ''' <summary>
    ''' Kept across calls so Instance hands back the same form while it is open; a disposed form is
    ''' replaced by a new one.
    ''' </summary>
    Private Shared ChildInstance As frmHerraGrafoEco = Nothing
    ''' <summary>
    ''' Filled on load: slot 0 is ctlBoton_0, slots 1 to 14 are the node buttons and slots 15 to 19
    ''' the arc buttons.
    ''' </summary>
    Private oBotonPer() As braraZo.ctlBotonPer
    Private oMalla As braraZo.Grid
    Private _miVista As Form
    Private _miCapaGrafo As clsCapaGrafo
#Region " Propiedades "
    Public Event BotonPulsado(ByVal numBoton As Integer)
    ''' <summary>
    ''' Must be set before the run button is pressed, since its value goes straight to CALCULA.
    ''' </summary>
    Public WriteOnly Property ElGrafo() As clsCapaGrafo
        Set(ByVal value As clsCapaGrafo)
            _miCapaGrafo = value
        End Set
    End Property
#End Region
    Public Sub New(ByVal oVista As Form)
        _miVista = oVista

        ' Llamada necesaria para el diseñador.
        InitializeComponent()
    End Sub
    Public Shared Function Instance(ByVal oVista As Form) As frmHerraGrafoEco


        If ChildInstance Is Nothing OrElse ChildInstance.IsDisposed Then
            ChildInstance = New frmHerraGrafoEco(oVista)
        End If
        ChildInstance.BringToFront()
        Return ChildInstance
    End Function
    ''' <summary>
    ''' Selects a tool by simulating its click, so the same rules and event apply; only valid after
    ''' load, with nOpc from 0 to 19.
    ''' </summary>
    Public Sub cambiaBoton(ByVal nOpc As Integer)
        ctlBoton_Click(oBotonPer(nOpc), New System.EventArgs)
    End Sub
    Public Function queElemento(ByVal nOpc As Integer) As clsGrafoEle
        Return oBotonPer(nOpc).Tag
    End Function
#Region " Manejadores de Eventos "
    Private Sub ctlBoton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Dim cBoton As braraZo.ctlBotonPer
        Dim dato As Control
        Dim num As Integer


        cBoton = CType(sender, braraZo.ctlBotonPer)

        ' Clicking the selected button again does nothing, so BotonPulsado is raised only when the
        ' selection changes.
        If cBoton.Name = "" Or cBoton.Seleccionado Then Exit Sub
        ' Clears every palette button in the grid before marking the clicked one.
        For Each dato In oMalla.Controls
            If TypeOf dato Is braraZo.ctlBotonPer Then
                CType(dato, braraZo.ctlBotonPer).Seleccionado = False
            End If
        Next dato
        cBoton.Seleccionado = True
        ' The event carries the button's own Index, not its slot in oBotonPer.
        num = cBoton.Index
        ' The window caption shows the selected tool's tooltip text.
        Me.Text = ToolTip1.GetToolTip(cBoton)
        Refresh()
        RaiseEvent BotonPulsado(num)
    End Sub

    Private Sub ctlBoton_MouseEnter(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Dim cBoton As braraZo.ctlBotonPer
        Dim num As Integer

        cBoton = CType(sender, braraZo.ctlBotonPer)

        If cBoton.Name = "" Then Exit Sub

        num = cBoton.Index
        oMalla.GlowColor = Color.YellowGreen
        ' The glow starts at the hovered button's top-left corner in grid coordinates.
        oMalla.GlowStartPoint() = New Point(cBoton.Location.X, cBoton.Location.Y)
        oMalla.GlowStyle = braraZo.Grid.GlowStyles.DesdePunto

    End Sub

    Private Sub ctlBoton_MouseLeave(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Dim cBoton As braraZo.ctlBotonPer
        Dim num As Integer


        cBoton = CType(sender, braraZo.ctlBotonPer)

        If cBoton.Name = "" Then Exit Sub
        num = cBoton.Index
        oMalla.GlowStyle = braraZo.Grid.GlowStyles.Ninguno

    End Sub
    Private Sub ctlBotonHer_1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ctlBotonHer_1.Click
        Dim old As Cursor = Cursor.Current
        Cursor.Current = Cursors.WaitCursor
        misTablasGrafo = Nothing
        misTablasGrafo = CALCULA(_miCapaGrafo, 0)
        Cursor.Current = old
        If Not misTablasGrafo Is Nothing Then
            ' The output form is created once and made owned by the view, so it follows that
            ' window.
            If fGrafoSalida Is Nothing OrElse fGrafoSalida.IsDisposed = True Then
                fGrafoSalida = frmGrafoSalida.Instance
                _miVista.AddOwnedForm(fGrafoSalida)
            End If
            fGrafoSalida.Tablas(misTablasGrafo)
            fGrafoSalida.Show()
        End If
        ' The run button is an action, not a tool, so its selection is cleared and the neutral
        ' tool is chosen again.
        ctlBotonHer_1.Seleccionado = False
        ctlBoton_Click(oBotonPer(0), e)
    End Sub
    Private Sub frmHerraGrafoEco_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        ' Returns to the neutral tool on close; no event is raised if it is already selected.
        cambiaBoton(0)
    End Sub
    
    Private Sub frmHerraGrafoEco_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
    
        Dim tipoArco() As TipoArcos
        Dim tipoNodos() As TipoNodos
        Dim Boton As braraZo.ctlBotonPer
        Dim j As Integer
        Dim i As Integer ' nodo/arco
        Dim tamBot As Integer
        Dim tam As Integer
        Dim numFil As Integer
        Dim numCol As Integer
        tamBot = ctlBoton_0.Height
        j = 0

        '---------------------------------- 
        numFil = 4
        numCol = 3


        ' This value replaces the 3 above, so the grid uses five columns.
        numCol = 5

        Grid0.Visible = True
        Grid0.numFilas = numFil
        Grid0.numColus = numCol

        ReDim tipoArco(4)
        i = 0
        tipoArco(i) = TipoArcos.Toma : i += 1
        tipoArco(i) = TipoArcos.Toma_ecologica : i += 1
        tipoArco(i) = TipoArcos.Conduccion : i += 1
        tipoArco(i) = TipoArcos.Descarga_natural : i += 1
        tipoArco(i) = TipoArcos.Conduccion_rio : i += 1


        ReDim tipoNodos(13)
        i = 0
        tipoNodos(i) = funGrafos.TipoNodos.Aportacion : i += 1
        tipoNodos(i) = funGrafos.TipoNodos.Evaporacion : i += 1
        tipoNodos(i) = funGrafos.TipoNodos.Nodo : i += 1
        tipoNodos(i) = funGrafos.TipoNodos.Presa : i += 1
        tipoNodos(i) = funGrafos.TipoNodos.Acuifero : i += 1
        tipoNodos(i) = funGrafos.TipoNodos.Humedal : i += 1
        tipoNodos(i) = funGrafos.TipoNodos.Depuradora : i += 1
        tipoNodos(i) = funGrafos.TipoNodos.Desaladora : i += 1
        tipoNodos(i) = funGrafos.TipoNodos.Potabilizadora : i += 1
        tipoNodos(i) = funGrafos.TipoNodos.Demanda_agricola : i += 1
        tipoNodos(i) = funGrafos.TipoNodos.Demanda_urbana : i += 1
        tipoNodos(i) = funGrafos.TipoNodos.Demanda_industrial : i += 1
        tipoNodos(i) = funGrafos.TipoNodos.Central_hidroelectrica : i += 1
        tipoNodos(i) = funGrafos.TipoNodos.Caudal_ecologico : i += 1

        j = 0
        ' 5 arcs plus 14 nodes gives an upper bound of 19, which is 20 slots, exactly enough for
        ' button 0 and every created button.
        ReDim oBotonPer(tipoArco.Length + tipoNodos.Length)
        ' Boton nada
        Me.ToolTip1.SetToolTip(Me.ctlBoton_0, "Activar/desactivar herramientas")
        Me.ctlBoton_0.Tag = funGrafos.TipoNodos.Nulo
        Me.ctlBoton_0.BackgroundImage = My.Resources._24_flecha

        oBotonPer(j) = ctlBoton_0

        For i = 0 To tipoNodos.Length - 1
            j += 1
            Boton = funGrafos.creaBotonNodo(j, tipoNodos(i), Me.ToolTip1)
            ' Position comes from the slot j. For example, j = 7 with 5 columns gives column 2 and
            ' row 1, so Left = 5 + 2·(tamBot+2) and Top = 5 + (tamBot+2).
            Boton.Left = 5 + (tamBot + 2) * (j Mod numCol)
            Boton.Top = 5 + (tamBot + 2) * (j \ numCol)
            ' These three node types are shown but cannot be chosen.
            If tipoNodos(i) = funGrafos.TipoNodos.Desaladora Or tipoNodos(i) = funGrafos.TipoNodos.Potabilizadora Or tipoNodos(i) = funGrafos.TipoNodos.Demanda_industrial Then Boton.Enabled = False
            oBotonPer(j) = Boton
            Grid0.Controls.Add(Boton)
        Next i


        For i = 0 To tipoArco.Length - 1
            j += 1
            Boton = funGrafos.creaBotonArco(j, tipoArco(i), Me.ToolTip1)
            Boton.Left = 5 + (tamBot + 2) * (j Mod numCol)
            Boton.Top = 5 + (tamBot + 2) * (j \ numCol)
            oBotonPer(j) = Boton
            Grid0.Controls.Add(Boton)
        Next i
        ' Also wires ctlBoton_0, which sits in slot 0.
        For i = 0 To j
            AddHandler oBotonPer(i).Click, AddressOf ctlBoton_Click
            AddHandler oBotonPer(i).MouseEnter, AddressOf ctlBoton_MouseEnter
            AddHandler oBotonPer(i).MouseLeave, AddressOf ctlBoton_MouseLeave

        Next i
        oMalla = Grid0
        oMalla.Location = New Point(0, 0)

        '--------------------------------------------------------
        ctlBotonHer_1.Width = oMalla.Width
        ' The run button sits under the grid, and the form is sized to the grid plus the button's
        ' height.
        ctlBotonHer_1.Location = New Point(0, oMalla.ClientSize.Height)

        ctlBotonHer_1.BackgroundImage = My.Resources.t32_playVerde
        tam = oMalla.ClientSize.Height + ctlBotonHer_1.ClientSize.Height
        Me.ClientSize = New Size(oMalla.ClientSize.Width, tam)
        ' Starts with the neutral tool selected and raises BotonPulsado(0) for listeners.
        ctlBoton_Click(oBotonPer(0), e)
    End Sub
#End Region
End Class
