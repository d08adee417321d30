' Tool palette window for a graph editor: it builds a grid of selectable node and arc buttons plus
' an arrow button, and reports user actions to its host through events. Instance keeps a single
' open copy, and the constructor only stores its inputs; the buttons are created and laid out in
' Load. Grid clicks keep exactly one button selected and raise BotonPulsado with its index. Tool
' buttons raise EjecutaCalculo and then reselect the arrow button. ToolStrip buttons raise edit,
' undo and redo events, and the host enables buttons 2 to 6 through habilitaBoton.
Option Strict On
Option Explicit On
Imports braraZo
Imports funGDI

Public Class frmHerraGrafo
    Private Shared ChildInstance As frmHerraGrafo = Nothing

    Private laVista As Form '  Referecnia a la vista que la invoca
    ''' <summary>
    ''' Holds the arrow button at index 0, then one button per node type, then one per arc type, in
    ''' that order; each button's Index matches its slot.
    ''' </summary>
    Private oBotonPer As braraZo.ctlBotonPer()
    Private oMalla As braraZo.Grid
    Private aArcos As funGrafos.TipoArcos()
    Private aNodos As funGrafos.TipoNodos()
    Private nFilas, nColus As Integer
    Private sTooltip_1, sTooltip_2, sTooltip_3 As String


    '  La herramienta puede producir estos eventos
    '
    Public Event BotonPulsado(ByVal numBoton As Integer)
    Public Event Deshacer()
    Public Event Edicion(ByVal nOpcion As Byte)
    Public Event EjecutaCalculo(ByVal numBoton As Integer)
    Public Event OrigenDesHabilita()
    Public Event OrigenHabilita()
    Public Event Rehacer()

    Public ReadOnly Property Vista() As Form
        Get
            Return laVista
        End Get
    End Property


    Public Sub New(ByVal oVista As Form, _
                   ByVal aArcos As funGrafos.TipoArcos(), _
                   ByVal aNodos As funGrafos.TipoNodos(), _
                   ByVal nFilas As Integer, ByVal nColus As Integer, _
                   ByVal ToolTip_2 As String)
        InitializeComponent()
        laVista = oVista
        Me.aArcos = aArcos
        Me.aNodos = aNodos
        Me.nFilas = nFilas
        Me.nColus = nColus
        sTooltip_1 = "Ejecutar"
        sTooltip_2 = ToolTip_2
        sTooltip_3 = "Ver Resultados"
    End Sub
    ''' <summary>
    ''' The arguments are used only when a new form is created; if an undisposed instance exists, it
    ''' is brought to front unchanged and the new arrays, sizes and tooltip are ignored.
    ''' </summary>
    Public Shared Function Instance(ByVal oVista As Form, _
                                    ByVal aArcos As funGrafos.TipoArcos(), _
                                    ByVal aNodos As funGrafos.TipoNodos(), _
                                    ByVal nFilas As Integer, ByVal nColus As Integer, _
                                    ByVal ToolTip_2 As String) As frmHerraGrafo
        If ChildInstance Is Nothing OrElse ChildInstance.IsDisposed Then
            ChildInstance = New frmHerraGrafo(oVista, aArcos, aNodos, nFilas, nColus, ToolTip_2)
        End If
        ChildInstance.BringToFront()
        Return ChildInstance
    End Function


    '  Cambia el botón pulsado a uno determinado
    '
    Public Sub cambiaBoton(ByVal nOpc As Integer)
        ' Goes through the same path as a user click, so nothing happens if that button is already
        ' selected.
        ctlBoton_Click(oBotonPer(nOpc), New System.EventArgs())
    End Sub


    '  Habilita o deshabilita el botón
    '
    Public Sub habilitaBoton(ByVal nOpc As Integer, ByVal bHabil As Boolean)
        ' Only values 2 to 6 do anything; the exit button tsBot_1 cannot be toggled here and other
        ' values are ignored.
        Select Case nOpc
            Case 2
                Me.tsBot_2.Enabled = bHabil
            Case 3
                Me.tsBot_3.Enabled = bHabil
            Case 4
                Me.tsBot_4.Enabled = bHabil
            Case 5
                Me.tsBot_5.Enabled = bHabil
            Case 6
                Me.tsBot_6.Enabled = bHabil
        End Select
    End Sub


    Public Sub hemosEmpezao()
        RaiseEvent OrigenDesHabilita()
    End Sub
    Public Sub hemosTerminao()
        RaiseEvent OrigenHabilita()
    End Sub


    '  Retorna el elemento seleccionado
    '
    Public Function queElemento(ByVal nOpc As Integer) As clsGrafoEle
        ' Reads the element object that the button creators stored in the button's Tag.
        Return CType(oBotonPer(nOpc).Tag, clsGrafoEle)
    End Function

    Public Sub vistaAlFrente()
        laVista.BringToFront()
    End Sub

#Region "Eventos_de_la_Malla"

    '  Boton pulsado
    '
    Private Sub ctlBoton_Click(ByVal sender As Object, ByVal e As System.EventArgs)
        Dim oBoton As ctlBotonPer
        Dim nIndex As Integer
        Dim oControl As System.Windows.Forms.Control

        oBoton = CType(sender, ctlBotonPer)
        ' Clicking the button that is already selected raises nothing, so BotonPulsado fires only
        ' on a real change of selection.
        If oBoton.Name = "" Or oBoton.Seleccionado = True Then Exit Sub
        '  Deseleccionamos todos los botones de la malla
        '
        For Each oControl In oMalla.Controls
            If TypeOf oControl Is ctlBotonPer Then
                DirectCast(oControl, ctlBotonPer).Seleccionado = False
            End If
        Next oControl
        '  Selecciona el botón pulsado
        oBoton.Seleccionado = True
        nIndex = oBoton.Index
        ' The window title shows the chosen button's tooltip text.
        Me.Text = ToolTip1.GetToolTip(oBoton)
        Me.Refresh()
        RaiseEvent BotonPulsado(nIndex)
    End Sub


    '  Para resaltar al pasar por encima
    '
    Private Sub ctlBoton_MouseEnter(ByVal sender As Object, ByVal e As System.EventArgs)
        Dim oBoton As ctlBotonPer
        Dim nIndex As Integer

        oBoton = CType(sender, ctlBotonPer)
        If oBoton.Name = "" Then Exit Sub
        nIndex = oBoton.Index
        oMalla.GlowColor = Color.YellowGreen
        ' Starts the grid's highlight at the top-left corner of the hovered button.
        oMalla.GlowStartPoint = New Point(oBoton.Location.X, oBoton.Location.Y)
        oMalla.GlowStyle = braraZo.Grid.GlowStyles.DesdePunto
    End Sub

    Private Sub ctlBoton_MouseLeave(ByVal sender As Object, ByVal e As System.EventArgs)
        Dim oBoton As ctlBotonPer
        Dim nIndex As Integer

        oBoton = CType(sender, ctlBotonPer)
        If oBoton.Name = "" Then Exit Sub
        nIndex = oBoton.Index
        oMalla.GlowStyle = braraZo.Grid.GlowStyles.Ninguno
    End Sub

#End Region


    '  Boton de las herramientas pulsado
    '
    Private Sub ctlBotonHer_Click(ByVal sender As Object, ByVal e As System.EventArgs) _
                                                Handles ctlBotonHer_1.Click, _
                                                        ctlBotonHer_2.Click, _
                                                        ctlBotonHer_3.Click
        Dim oBoton As ctlBotonPer
        Dim numBoton As Integer

        oBoton = CType(sender, ctlBotonPer)
        ' The event number comes from the digits that funGene.funMisce.getIndex extracts from the
        ' button's name.
        numBoton = funGene.funMisce.getIndex(oBoton.Name)
        RaiseEvent EjecutaCalculo(numBoton)
        ' After the calculation request, the tool button is deselected and the palette returns to
        ' the arrow button.
        oBoton.Seleccionado = False
        ctlBoton_Click(oBotonPer(0), e)
    End Sub


    Private Sub frmHerraGrafo_Activated(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Activated
        oMalla.Invalidate()
    End Sub

    Private Sub frmHerraGrafo_FormClosing(ByVal sender As Object, ByVal e As FormClosingEventArgs) Handles Me.FormClosing
        ' Returns the selection to the arrow before closing, so the host receives BotonPulsado(0)
        ' unless the arrow was already selected.
        Call cambiaBoton(0)
    End Sub

    '  Cada vez que pasa algo que produce una invalidación
    ' corregimos el estado de los botones
    '
    Private Sub frmHerraGrafo_Invalidated(ByVal sender As Object, ByVal e As System.Windows.Forms.InvalidateEventArgs) Handles Me.Invalidated
        ' An invalidation can arrive before Load assigns oMalla, so this guard avoids using it
        ' while it is still unset.
        If oMalla Is Nothing Then Exit Sub
        oMalla.Invalidate()
    End Sub

    Private Sub frmHerraGrafo_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load
        Dim nW As Integer  '  Tamaño de la ventana
        Dim oBoton As braraZo.ctlBotonPer
        Dim nTam, i As Integer

        nTam = ctlBoton_0.Height
        Grid0.Visible = True
        Grid0.numFilas = nFilas
        Grid0.numColus = nColus

        '  Creamos los botones de la malla
        i = 0
        ' ReDim takes an upper bound, so the array has one slot more than the number of nodes and
        ' arcs; that extra slot is index 0, used for the arrow button. With 3 nodes and 2 arcs,
        ' the indexes run from 0 to 5.
        ReDim oBotonPer(aArcos.Length + aNodos.Length)
        ToolTip1.SetToolTip(ctlBoton_0, "Activar/desactivar herramientas")
        ctlBoton_0.Tag = funGrafos.TipoNodos.Nulo
        ctlBoton_0.BackgroundImage = My.Resources._24_flecha
        oBotonPer(i) = Me.ctlBoton_0
        For i1 As Integer = 0 To aNodos.Length - 1
            i = i + 1
            oBoton = funGrafos.creaBotonNodo(i, aNodos(i1), ToolTip1)
            ' Lays buttons out row by row, nColus to a row, with a 2-pixel gap. With nTam 24 and
            ' nColus 4, i = 5 falls in column 1 and row 1, so Left = Top = 5 + 26 = 31. nColus
            ' must not be zero.
            oBoton.Left = 5 + (nTam + 2) * (i Mod Me.nColus)
            oBoton.Top = 5 + (nTam + 2) * (i \ Me.nColus)
            ' These three node types are shown but cannot be clicked.
            If aNodos(i1) = funGrafos.TipoNodos.Desaladora Or _
               aNodos(i1) = funGrafos.TipoNodos.Potabilizadora Or _
               aNodos(i1) = funGrafos.TipoNodos.Demanda_industrial Then
                oBoton.Enabled = False
            End If
            oBotonPer(i) = oBoton
            Grid0.Controls.Add(oBoton)
        Next
        For i1 As Integer = 0 To aArcos.Length - 1
            i = i + 1
            oBoton = funGrafos.creaBotonArco(i, aArcos(i1), ToolTip1)
            oBoton.Left = 5 + (nTam + 2) * (i Mod Me.nColus)
            oBoton.Top = 5 + (nTam + 2) * (i \ Me.nColus)
            oBotonPer(i) = oBoton
            Grid0.Controls.Add(oBoton)
        Next
        '  Asignamos los eventos Click
        For i1 As Integer = 0 To i
            AddHandler oBotonPer(i1).Click, AddressOf ctlBoton_Click
            AddHandler oBotonPer(i1).MouseEnter, AddressOf ctlBoton_MouseEnter
            AddHandler oBotonPer(i1).MouseLeave, AddressOf ctlBoton_MouseLeave
        Next i1
        oMalla = Me.Grid0
        oMalla.Location = New Point(0, 0)
        '  Los botones de las herramientas
        Me.ctlBotonHer_1.BackgroundImage = My.Resources._24_media_play_green
        ToolTip1.SetToolTip(ctlBotonHer_1, sTooltip_1)
        ' An empty second tooltip hides the panel holding the second tool button.
        If sTooltip_2 <> "" Then
            Me.panBoton_I.Visible = True
            Me.ctlBotonHer_2.BackgroundImage = My.Resources.t32_notebook
            ToolTip1.SetToolTip(ctlBotonHer_2, sTooltip_2)
        Else
            Me.panBoton_I.Visible = False
        End If
        Me.ctlBotonHer_3.BackgroundImage = My.Resources.t32_windows
        ToolTip1.SetToolTip(ctlBotonHer_3, sTooltip_3)

        ' Height is the grid plus the button panel plus the window's non-client height (title bar
        ' and borders), so the client area fits both.
        nW = oMalla.ClientSize.Height + panBotones.ClientSize.Height + (Me.Height - Me.ClientSize.Height)
        ' Width is at least 140 and otherwise fits the ToolStrip and the grid with a 20-pixel
        ' margin; the grid is then centred in the space the ToolStrip leaves.
        Me.Width = funGene.funMates.fMax(140, ToolStrip1.Width + oMalla.Width + 20)
        Me.Height = nW + 5
        oMalla.Left = (Me.ClientSize.Width - Me.ToolStrip1.Width - Me.oMalla.Width) \ 2
        ' Places the palette a quarter of the way into the invoking view, in both directions.
        Me.Location = New Point(laVista.Location.X + laVista.Width \ 4, laVista.Location.Y + laVista.Height \ 4)
        ' Starts with the arrow button selected, which also sets the title and raises
        ' BotonPulsado(0).
        Call ctlBoton_Click(oBotonPer(0), e)

        ' The edit buttons start disabled until the host enables them through habilitaBoton.
        Me.tsBot_2.Enabled = False
        Me.tsBot_3.Enabled = False
        Me.tsBot_4.Enabled = False
        Me.tsBot_5.Enabled = False
        Me.tsBot_6.Enabled = False
        oMalla.Invalidate()

    End Sub

    '  Eventos del ToolStrip
    '
    Private Sub tsBot_Click(ByVal sender As Object, ByVal e As System.EventArgs) _
                                                Handles tsBot_1.Click, _
                                                        tsBot_2.Click, _
                                                        tsBot_3.Click, _
                                                        tsBot_4.Click, _
                                                        tsBot_5.Click, _
                                                        tsBot_6.Click
        Dim oBoton As System.Windows.Forms.ToolStripButton
        Dim numBoton As Integer

        oBoton = CType(sender, System.Windows.Forms.ToolStripButton)
        If oBoton.Name = "" Then Exit Sub
        ' The number comes from the button's name, so tsBot_1 to tsBot_6 map to cases 1 to 6;
        ' Edicion passes 1 for copy, 2 for paste and 3 for delete.
        numBoton = funGene.funMisce.getIndex(oBoton.Name)

        Select Case numBoton
            Case 1  ' Salir
                Me.Close()
            Case 2  '  Copiar
                RaiseEvent Edicion(1)
            Case 3  ' Pegar
                RaiseEvent Edicion(2)
            Case 4  '  Borrar elemento
                RaiseEvent Edicion(3)
            Case 5  ' Deshacer
                RaiseEvent Deshacer()
            Case 6  ' Rehacer
                RaiseEvent Rehacer()
        End Select
    End Sub

End Class
