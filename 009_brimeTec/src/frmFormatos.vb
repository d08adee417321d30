' Shows a dialog for choosing the default font and color of each node type and arc type of a
' graph. The constructor keeps the copy returned by clonaClase, and every edit goes to that copy's
' FuentesDefecto. On load, iniFormu builds one button and one preview label per type. Clicking a
' button opens a FontDialog and writes the result to both the label and the copy. Accept is
' enabled only after a change, and the form hides instead of closing, so the caller can read
' LasFuentes afterwards.
Imports System.Resources
Imports System.Threading
Imports System.Globalization
Imports funGene.funDeclara
Imports braraZo
Imports funGDI
Imports funGrafos

Public Class frmFormatos
    ''' <summary>
    ''' Working copy that receives the font edits, so the caller's graph is not changed here.
    ''' </summary>
    Private _Grafo As clsCapaGrafo
    ''' <summary>
    ''' Preview labels, nodes first and then arcs; each Tag holds the integer type used to index
    ''' FuentesDefecto.
    ''' </summary>
    Private aLab() As Label
    Private bMeMeto As Boolean
    Private bCerrarForm As Boolean = False
    Private bHayCambios As Boolean = False
    Private elToolTip As ToolTip
    Private sIdioma As String = "es-ES"

    Private Sub Establecer_Idioma()
        Try
            Me.BAceptar_1.Text = "&" & APLI_GENE_ITEM_ACEPTAR
            Me.BAceptar_0.Text = "&" & APLI_GENE_ITEM_CANCELAR
            Me.elToolTip.SetToolTip(Me.BAceptar_1, APLI_GENE_ITEM_ACEPTAR)
            Me.elToolTip.SetToolTip(Me.BAceptar_0, APLI_GENE_ITEM_CANCELAR)

            Dim aRes As ResourceManager = New ResourceManager(GetType(frmFormatos))
            ' The UI culture must be set before GetString so the title is looked up in sIdioma;
            ' any failure falls through to idiomaError.
            Thread.CurrentThread.CurrentUICulture = New CultureInfo(sIdioma)

            Me.Text = aRes.GetString("titulo")
        Catch
            funGene.funDeclara.idiomaError(sIdioma)
        End Try
    End Sub

    ''' <summary>
    ''' Reads the array from the working copy, so it reflects the edits accepted in this dialog.
    ''' </summary>
    Public ReadOnly Property LasFuentes As clsFontSerializable()
        Get
            Return _Grafo.FuentesDefecto
        End Get
    End Property

    Public Sub New(ByVal elGrafo As clsCapaGrafo)

        ' Llamada necesaria para el Diseñador.
        InitializeComponent()
        _Grafo = DirectCast(elGrafo.clonaClase(True), clsCapaGrafo)
        ' Agregue cualquier inicialización después de la llamada a InitializeComponent().

    End Sub

    ''' <summary>
    ''' Also enables or disables Accept, so every call keeps that button in step with bHayCambios.
    ''' </summary>
    Public Function DaButi() As Boolean
        DaButi = Me.bHayCambios
        Me.BAceptar_1.Enabled = DaButi
    End Function
#Region "Monto Botones"
    Private Sub iniFormu()
        Dim aBot As ctlBotonPer
        Dim elTipoN As funGrafos.TipoNodos
        Dim elTipoA As funGrafos.TipoArcos
        Dim losTiposN As List(Of TipoNodos) = funGrafos.misTiposDeNodos(Me._Grafo)
        Dim losTiposA As List(Of TipoArcos) = funGrafos.misTiposDeArcos(Me._Grafo)
        Dim sep As Int32 = 32
        Dim cont As Integer = 0
        ' Sized to hold every type; cont runs across both loops, so arc labels follow the node
        ' labels.
        ReDim aLab(0 To losTiposN.Count + losTiposA.Count - 1)
        Dim iTipo As Integer
        Dim laFuente As clsFontSerializable
        For Each elTipoN In losTiposN
            iTipo = elTipoN
            laFuente = Me._Grafo.FuentesDefecto(iTipo)
            aBot = funGrafos.creaBotonNodo(cont, elTipoN, Me.elToolTip)
            ' Rows are 32 pixels apart; for example the third node (cont 2) gets Top 65 and its
            ' label Top 71, Left 32.
            aBot.Top = 1 + (sep * cont)
            Me.panNodos.Controls.Add(aBot)
            AddHandler aBot.Click, AddressOf Me.elBoton_Click
            aLab(cont) = New Label
            aLab(cont).Left = sep
            aLab(cont).Top = aBot.Top + 6
            aLab(cont).AutoSize = True
            aLab(cont).Text = Me.elToolTip.GetToolTip(aBot)
            aLab(cont).Font = laFuente.Font
            aLab(cont).ForeColor = laFuente.Color
            aLab(cont).Tag = iTipo
            Me.panNodos.Controls.Add(aLab(cont))
            cont += 1
        Next
        For Each elTipoA In losTiposA
            iTipo = elTipoA
            laFuente = Me._Grafo.FuentesDefecto(iTipo)
            aBot = funGrafos.creaBotonArco(cont, elTipoA, Me.elToolTip)
            ' Subtracting the node count restarts arcs at the top of panArcos; with 3 node types
            ' the first arc (cont 3) gets Top 1.
            aBot.Top = 1 + (sep * (cont - losTiposN.Count))
            Me.panArcos.Controls.Add(aBot)
            AddHandler aBot.Click, AddressOf Me.elBoton_Click
            aLab(cont) = New Label
            aLab(cont).Left = sep
            aLab(cont).Top = aBot.Top + 6
            aLab(cont).AutoSize = True
            aLab(cont).Text = Me.elToolTip.GetToolTip(aBot)
            aLab(cont).Font = laFuente.Font
            aLab(cont).ForeColor = laFuente.Color
            aLab(cont).Tag = iTipo
            Me.panArcos.Controls.Add(aLab(cont))
            cont += 1
        Next
    End Sub
    Private Sub creaElBoton()
        Dim b As New braraZo.GlassButton
    End Sub
#End Region

    Private Sub BAceptar_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles BAceptar_1.Click, BAceptar_0.Click
        Dim quien As System.Windows.Forms.Button = CType(sender, System.Windows.Forms.Button)
        Dim q As Integer = funGene.funMisce.getIndex(quien.Name)
        Dim siSeguir As Boolean = True
        If q = 1 Then
            ' Accept goes ahead only when something changed; otherwise the form stays open.
            siSeguir = DaButi()
            If Not (siSeguir) Then Return
            ' Set before DialogResult so FormClosing does not route this through Cancel.
            bCerrarForm = True
            Me.DialogResult = Windows.Forms.DialogResult.OK
        Else
            bCerrarForm = True
            Me.DialogResult = Windows.Forms.DialogResult.Cancel
        End If
        ' Hidden rather than disposed, so the working copy and LasFuentes stay readable.
        Me.Hide()
    End Sub

    Private Sub elBoton_Click(ByVal sender As Object, ByVal e As System.EventArgs)
        Dim elBoton As braraZo.ctlBotonPer = CType(sender, braraZo.ctlBotonPer)
        ' A button already marked selected returns at once.
        If elBoton.Name = "" Or elBoton.Seleccionado Then Return
        ' Used as the slot in aLab, which assumes the button's Index equals the cont value passed
        ' when it was created.
        Dim q As Integer = elBoton.Index
        For Each elcontrolito As Control In Me.panNodos.Controls
            If TypeOf elcontrolito Is braraZo.ctlBotonPer Then
                CType(elcontrolito, braraZo.ctlBotonPer).Seleccionado = False
            End If
        Next
        For Each elcontrolito As Control In Me.panArcos.Controls
            If TypeOf elcontrolito Is braraZo.ctlBotonPer Then
                CType(elcontrolito, braraZo.ctlBotonPer).Seleccionado = False
            End If
        Next
        elBoton.Seleccionado = True
        Dim elFont As New FontDialog
        elFont.Font = Me.aLab(q).Font
        elFont.Color = Me.aLab(q).ForeColor
        elFont.ShowColor = True
        elFont.AllowSimulations = True
        Dim resp As Windows.Forms.DialogResult = elFont.ShowDialog()
        If resp = Windows.Forms.DialogResult.OK Then
            Me.aLab(q).Font = elFont.Font
            Me.aLab(q).ForeColor = elFont.Color
            Dim iTipo As Integer = CInt(aLab(q).Tag)
            ' Writing into the entry for the label's Tag type is what later reaches the caller
            ' through LasFuentes.
            Me._Grafo.FuentesDefecto(iTipo).Font = elFont.Font
            Me._Grafo.FuentesDefecto(iTipo).Color = elFont.Color
            Me.bHayCambios = True
            Me.DaButi()
        End If
        ' The selection mark lasts only while the dialog is open.
        elBoton.Seleccionado = False
    End Sub

#Region "Forms Routine"
    Private Sub frmHerramientas_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles MyBase.FormClosing
        If Not (bCerrarForm) Then
            ' A close not started by the buttons, such as the title-bar close, is handled as
            ' Cancel.
            Me.BAceptar_Click(Me.BAceptar_0, New EventArgs)
        End If
    End Sub

    Private Sub frmHerramientas_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' Created first because Establecer_Idioma and iniFormu both use it.
        Me.elToolTip = New ToolTip
        Me.sIdioma = IdiomaDeLaLibreria
        Me.Establecer_Idioma()
        ' Tamaño y Posicion
        With Me
            ' Centers on the primary screen; a 400-pixel-wide form on a 1920-pixel screen gets X
            ' 760.
            .SetBounds((Screen.PrimaryScreen.Bounds.Width - Me.Width) \ 2, (Screen.PrimaryScreen.Bounds.Height - Me.Height) \ 2, 0, 0, BoundsSpecified.X Or BoundsSpecified.Y)
        End With
        iniFormu()
        Me.bMeMeto = True
        ' No change has been made yet, so this leaves Accept disabled.
        Me.DaButi()
    End Sub
#End Region
End Class
