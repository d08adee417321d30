' Edits a map's name and paper size in a dialog. The map's width and height are copied in, the
' user picks A3 or A4 and portrait or landscape, and the accept branch writes the name and
' resulting millimetre size back to the map. Load translates the captions, centres the form and
' fills the controls from the stored size. Only after that does it set bMeMeto, so the combo and
' radio handlers ignore the changes made while filling. asignaAltoAncho alone turns the chosen
' sheet and orientation into _Ancho and _Alto.
Imports belroNor.funCartoIxsavel
Imports funGene.funDeclara
Imports funGene.funMisce

Public Class frmProMapa
    Private _miMapa As clsMapa
    Private _Ancho As Integer
    Private _Alto As Integer
    Private sTam As String = "A4"
    ''' <summary>
    ''' Stays False until Load has filled the controls; the change handlers return early while it is
    ''' False.
    ''' </summary>
    Private bMeMeto As Boolean
    ''' <summary>
    ''' Set by the button handler so FormClosing knows a choice was already made.
    ''' </summary>
    Private bCerrarForm As Boolean = False
    Private elToolTip As System.Windows.Forms.ToolTip
    Private sIdioma As String = "es-ES"

    Private Sub Establecer_Idioma()
        Try
            BAceptar_1.Text = "&" & APLI_GENE_ITEM_ACEPTAR
            BAceptar_0.Text = "&" & APLI_GENE_ITEM_CANCELAR
            elToolTip.SetToolTip(BAceptar_1, APLI_GENE_ITEM_ACEPTAR)
            elToolTip.SetToolTip(BAceptar_0, APLI_GENE_ITEM_CANCELAR)

            Dim miRM As New System.Resources.ResourceManager(GetType(frmProMapa))
            ' The UI culture is set before the GetString calls, so those lookups use the library's
            ' language; any failure here goes to idiomaError.
            System.Threading.Thread.CurrentThread.CurrentUICulture = New Globalization.CultureInfo(sIdioma)

            Me.Text = APLI_GENE_AVISO12 & " " & _miMapa.Nombre
            lblRotulo_0.Text = miRM.GetString("rotu_0")
            lblRotulo_1.Text = miRM.GetString("rotu_1")

            grpOrienta.Text = miRM.GetString("grp_1")
            optOrientacion_0.Text = miRM.GetString("opt_1")
            optOrientacion_1.Text = miRM.GetString("opt_2")

        Catch
            idiomaError(sIdioma)
        End Try
    End Sub
    Sub New(ByVal eseMapa As clsMapa)
        ' Llamada necesaria para el diseñador.
        InitializeComponent()
        ' Agregue cualquier inicialización después de la llamada a InitializeComponent().
        _miMapa = eseMapa
        _Ancho = eseMapa.Ancho
        _Alto = eseMapa.Alto
    End Sub
    ''' <summary>
    ''' Sizes are in millimetres, and any sTam other than "A4" is treated as A3. For example, A3
    ''' with the second option checked gives 420 by 297.
    ''' </summary>
    Private Sub asignaAltoAncho()
        If optOrientacion_0.Checked Then
            If sTam = "A4" Then ' vertical
                _Ancho = 210
                _Alto = 297
            Else
                _Ancho = 297
                _Alto = 420
            End If
        Else
            If sTam = "A4" Then ' horizontal
                _Ancho = 297
                _Alto = 210
            Else
                _Ancho = 420
                _Alto = 297
            End If
        End If
    End Sub

    Function DaButi() As Boolean
        Dim bb As Boolean
        ' An empty name disables accept and makes the accept branch exit without saving.
        bb = txtDatos_0.Text <> ""
        BAceptar_1.Enabled = bb
        DaButi = bb
    End Function
    Private Sub iniFormu()
        txtDatos_0.Text = _miMapa.Nombre
        cmbDatos_1.Items.Clear()
        cmbDatos_1.Items.Add("A3")
        cmbDatos_1.Items.Add("A4")
        ' A stored 420x297 map starts as A3, but 297x210 stays A4 because neither side exceeds
        ' 297.
        If _Ancho > 297 Or _Alto > 297 Then sTam = "A3"
        cmbDatos_1.SelectedItem = sTam

        If _Alto > _Ancho Then optOrientacion_0.Checked = True
        ' A square map (equal sides) starts with the second (landscape) option.
        optOrientacion_0.Checked = _Alto > _Ancho
        optOrientacion_1.Checked = Not optOrientacion_0.Checked
        If optOrientacion_0.Checked Then Panel1.BackgroundImage = My.Resources.Papel_vertical Else Panel1.BackgroundImage = My.Resources.Papel_horizontal

        ' Recomputing from the controls snaps a non-standard stored size to the standard size of
        ' the chosen sheet.
        Call asignaAltoAncho()
    End Sub

    Private Sub BAceptar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BAceptar_0.Click, BAceptar_1.Click
        Dim mibot As System.Windows.Forms.Button = sender
        Dim LaOreja As Integer = getIndex(mibot.Name)
        Dim bHaTodoOK As Boolean = True

        ' Any other index takes the cancel branch and leaves the map untouched.
        If LaOreja = 1 Then
            bHaTodoOK = DaButi()
            If Not bHaTodoOK Then
                Exit Sub
            End If
            _miMapa.Nombre = txtDatos_0.Text
            _miMapa.Ancho = _Ancho
            _miMapa.Alto = _Alto
            bCerrarForm = True
            Me.DialogResult = System.Windows.Forms.DialogResult.OK
        Else
            bCerrarForm = True
            Me.DialogResult = System.Windows.Forms.DialogResult.Cancel
        End If
        Me.Hide()
    End Sub


    Private Sub cmbDatos_1_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmbDatos_1.SelectedIndexChanged
        If Not bMeMeto Then Exit Sub
        sTam = cmbDatos_1.SelectedItem
        Call asignaAltoAncho()
    End Sub

    Private Sub frmHerramientas_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        If bCerrarForm = False Then
            ' Closing from the window frame is routed through the cancel branch, so the result is
            ' Cancel.
            BAceptar_Click(Me.BAceptar_0, New System.EventArgs)
        End If
    End Sub

    Private Sub frmHerramientas_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load
        elToolTip = New ToolTip
        sIdioma = IdiomaDeLaLibreria
        Call Establecer_Idioma()
        Dim mipan As frmProMapa = Me
        mipan.SetBounds((System.Windows.Forms.Screen.PrimaryScreen.Bounds.Width - Me.Width) \ 2, _
            (System.Windows.Forms.Screen.PrimaryScreen.Bounds.Height - Me.Height) \ 2, _
            0, 0, System.Windows.Forms.BoundsSpecified.Location)
        Call iniFormu()
        ' Set only after iniFormu, so its programmatic selections do not trigger the handlers.
        bMeMeto = True
        Call DaButi()
    End Sub


    Private Sub optOrientacion_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles optOrientacion_0.CheckedChanged, optOrientacion_1.CheckedChanged
        If Not bMeMeto Then Exit Sub
        Dim mibot As System.Windows.Forms.RadioButton = sender
        ' CheckedChanged fires for both the option being cleared and the one being set; only the
        ' checked one goes on, so the work runs once per switch.
        If mibot.Name = "" Or Not mibot.Checked Then Exit Sub
        Dim LaOreja As Integer = getIndex(mibot.Name)

        If LaOreja = 0 Then
            Panel1.BackgroundImage = My.Resources.Papel_vertical
        Else
            Panel1.BackgroundImage = My.Resources.Papel_horizontal
        End If
        Call asignaAltoAncho()

    End Sub
End Class
