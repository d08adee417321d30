' Dialog for editing a graph's name, its title and three axis captions (text, font, colour,
' visibility) and the four margins around its plot area; the period and data type are only shown.
' Load fills the controls from the graph, takes working caption objects from clonaClase, clamps
' the margins and draws the margin preview. The handlers then change only those working objects,
' the name field and the preview. Accept needs a non-blank name and writes name, captions and
' margins back to the graph; Cancel and the window's X write nothing. bCerrarForm and bMeMeto must
' change at the points shown, or closing re-enters and loading redraws the preview on every value.
Imports funTrasero.funDeclara
Imports funGDI.clsGridGDI
Imports System.Drawing.drawing2d
Imports funGDI.clsInstrumentacion

Imports funGDI.funDeclara
Imports funGene.funDeclara
Imports funGDI.funRelleno
Imports System.Threading
Imports System.Globalization
Imports braraZo
Imports funGene

Partial Public Class frmProGrafico
    Inherits braraZo.ctlFormRelleno
    Private _miGrafico As clsGrafico
    ''' <summary>
    ''' Stays False until the end of Load, so the ValueChanged events raised while Load assigns the
    ''' four margins do not each redraw the preview.
    ''' </summary>
    Dim bMeMeto As Boolean = False '<<<<<< para controlar el doble evento del numericKKind
    ''' <summary>
    ''' hay que poner el if bCerrarForm=true...porque en caso de que se
    ''' haya pulsado aceptar y el usuario intente pulsar de nuevo la equis del
    ''' formulario en otro intento de cerrarlo se mete de nuevo en el formClosing y
    ''' ya se ha descargado de las colecciones y los arrays dan mucho cante
    ''' </summary>
    ''' <remarks></remarks>
    Dim bCerrarForm As Boolean = False

    Dim bTodoOK As Boolean = False
    ''' <summary>
    ''' One tooltip per caption box; each shows that caption's font name and size.
    ''' </summary>
    Dim elToolTip1 As clsToolTipEx
    Dim elToolTip2 As clsToolTipEx
    Dim elToolTip3 As clsToolTipEx
    Dim elToolTip4 As clsToolTipEx
    Dim sNombre As String
    Dim oTitulo As funGDI.clsTexto
    Dim oVentana As Ventana
    Dim oEjeX As funGDI.clsTexto
    Dim oEjeY As funGDI.clsTexto
    Dim oEjeY2 As funGDI.clsTexto
    ''' <summary>
    ''' Fallback only: Load replaces it with IdiomaDeLaLibreria before Establecer_Idioma runs.
    ''' </summary>
    Dim sIdioma As String = "es-ES"

    ''' <summary>
    ''' Button, label and option texts come from shared constants; the form title and group captions
    ''' come from this form's resources in the language held in sIdioma.
    ''' </summary>
    Private Sub Establecer_Idioma()
        Try
            BAceptar_1.Text = "&" & APLI_GENE_ITEM_ACEPTAR
            BAceptar_0.Text = "&" & APLI_GENE_ITEM_CANCELAR
            lblFecha_1.Text = ToUpperFirst(APLI_GENE_ITEM_PREPOSI_DESDE)
            lblFecha_2.Text = ToUpperFirst(APLI_GENE_ITEM_PREPOSI_HASTA)
            GroupBox1.Text = ToUpperFirst(APLI_TRASERO_ITEM_PERIODO)
            GroupBox2.Text = APLI_TRASERO_ROTU_TIPODATO

            optTipoDat_1.Text = EnumToString(Tratamiento_Temporal.diario)
            optTipoDat_2.Text = EnumToString(Tratamiento_Temporal.mensual)
            optTipoDat_3.Text = EnumToString(Tratamiento_Temporal.anual)
            optTipoDat_4.Text = EnumToString(Tratamiento_Temporal.año_hidro)


            Dim rm As New Resources.ResourceManager(GetType(frmProGrafico))
            ' GetString without a culture argument looks up CurrentUICulture, so the culture must
            ' be set before the lookups; this changes the whole thread's UI culture, not just this
            ' form's. A bad culture name makes the constructor throw, which goes to idiomaError.
            Thread.CurrentThread.CurrentUICulture = New CultureInfo(sIdioma)
            Me.Text = rm.GetString("tituloFormu")
            lblRotulo_0.Text = rm.GetString("nombre")
            lblRotulo_1.Text = rm.GetString("titulo")
            GroupBox3.Text = rm.GetString("bordes")
            GroupBox4.Text = rm.GetString("grupo4")
        Catch ex As Exception
            idiomaError(sIdioma)
        End Try
    End Sub

    ''' <summary>
    ''' Load reads the graph only once, so assigning a new graph after Load leaves the controls
    ''' showing the old one.
    ''' </summary>
    Public Property MiGrafico() As clsGrafico
        Get
            Return _miGrafico
        End Get
        Set(ByVal value As clsGrafico)
            _miGrafico = value
        End Set
    End Property

    ''' <summary>
    ''' The graph must be given here, because Load reads it straight away.
    ''' </summary>
    Public Sub New(ByVal miGrafi As clsGrafico)
        InitializeComponent()
        _miGrafico = miGrafi
    End Sub




    ''' <summary>
    ''' Shows the caption in its own font and colour so the box works as a preview. The tooltip size
    ''' goes through CInt, which rounds half to even: 8.25 shows as 8 and 10.5 as 10.
    ''' </summary>
    Private Sub cambiaFuente1()
        txtDatos_1.Font = oTitulo.Font
        txtDatos_1.ForeColor = oTitulo.ColorFont
        elToolTip1.Fuente = oTitulo.Font
        elToolTip1.SetToolTip(txtDatos_1, oTitulo.Font.Name & " " & CInt(oTitulo.Font.Size).ToString)
    End Sub
    Private Sub cambiaFuente2()
        txtDatos_2.Font = oEjeX.Font
        txtDatos_2.ForeColor = oEjeX.ColorFont
        elToolTip2.Fuente = oEjeX.Font
        elToolTip2.SetToolTip(txtDatos_2, oEjeX.Font.Name & " " & CInt(oEjeX.Font.Size).ToString)
    End Sub
    Private Sub cambiaFuente3()
        txtDatos_3.Font = oEjeY.Font
        txtDatos_3.ForeColor = oEjeY.ColorFont
        elToolTip3.Fuente = oEjeY.Font
        elToolTip3.SetToolTip(txtDatos_3, oEjeY.Font.Name & " " & CInt(oEjeY.Font.Size).ToString)
    End Sub
    Private Sub cambiaFuente4()
        txtDatos_4.Font = oEjeY2.Font
        txtDatos_4.ForeColor = oEjeY2.ColorFont
        elToolTip4.Fuente = oEjeY2.Font
        elToolTip4.SetToolTip(txtDatos_4, oEjeY2.Font.Name & " " & CInt(oEjeY2.Font.Size).ToString)
    End Sub

    ''' <summary>
    ''' Returns whether the name box holds more than blanks, and enables Accept to match. sNombre is
    ''' only updated when the name is not blank, and it keeps any leading or trailing spaces, which
    ''' Trim removes only for the test.
    ''' </summary>
    Public Function DaButi() As Boolean
        Dim sale As Boolean = True
        If Trim(txtDatos_0.Text) = "" Then
            sale = False
        Else
            sNombre = txtDatos_0.Text
        End If
        BAceptar_1.Enabled = sale
        Return sale
    End Function

    Private Sub BAceptar_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles BAceptar_1.Click, BAceptar_0.Click
        Dim Index As Integer
        Dim cmdBoton As Button
        Dim sale As Boolean
        cmdBoton = DirectCast(sender, Button)
        ' getIndex on the button name chooses the branch: 1 is Accept, and any other value is
        ' taken as Cancel.
        Index = getIndex(cmdBoton.Name)
        sale = True
        If Index = 1 Then
            If Trim(txtDatos_0.Text) = "" Then
                ' Marks the empty name in red and leaves the form open; MouseDown on the box
                ' restores the normal colour.
                txtDatos_0.BackColor = Color.Red
                sale = False
            End If
            If sale Then
                ' sNombre is refreshed by DaButi, which runs on load, when the name box loses
                ' focus and here.
                DaButi()
                _miGrafico.Nombre = sNombre
                _miGrafico.TituloGrafico = oTitulo
                ' The top and left margins are taken straight from the preview rectangle, and the
                ' right and bottom ones are its distance to the canvas edges: on a canvas 600 wide
                ' with R.Right at 560, bordeDerecho becomes 40.
                _miGrafico.bordeSuperior = oVentana.R.Top
                _miGrafico.bordeDerecho = _miGrafico.Lienzo.Width - oVentana.R.Right
                _miGrafico.bordeInferior = _miGrafico.Lienzo.Height - oVentana.R.Bottom
                _miGrafico.bordeIzquierdo = oVentana.R.Left
                _miGrafico.EjeX.TituloEje = oEjeX
                _miGrafico.EjeY.TituloEje = oEjeY
                _miGrafico.SegundoEjeVertical.TituloEje = oEjeY2
                ' Must be set before DialogResult, because setting DialogResult closes a modal
                ' form and raises FormClosing, which would otherwise run this handler again as a
                ' Cancel.
                bCerrarForm = True
                DialogResult = System.Windows.Forms.DialogResult.OK
            Else
                Exit Sub
            End If
        Else
            bCerrarForm = True
            DialogResult = System.Windows.Forms.DialogResult.Cancel
        End If
        Me.Hide()
    End Sub

    Private Sub chkDatos_1_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkDatos_1.CheckedChanged
        ' Only the working copy changes; the graph sees it when Accept assigns oTitulo back.
        oTitulo.Visible = chkDatos_1.Checked
    End Sub

    Private Sub chkDatos_2_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkDatos_2.CheckedChanged
        oEjeX.Visible = chkDatos_2.Checked
    End Sub
    Private Sub chkDatos_3_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkDatos_3.CheckedChanged
        oEjeY.Visible = chkDatos_3.Checked
    End Sub

    Private Sub chkDatos_4_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkDatos_4.CheckedChanged
        oEjeY2.Visible = chkDatos_4.Checked
    End Sub

    Private Sub cmdBuscar_1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdBuscar_1.Click
        ' The dialog opens with the caption's current font and colour. ShowColor adds the colour
        ' picker, and cancelling the dialog leaves the caption unchanged.
        Dim miFuente As New FontDialog
        miFuente.Font = oTitulo.Font
        miFuente.Color = oTitulo.ColorFont
        miFuente.ShowColor = True
        Dim rs As DialogResult = miFuente.ShowDialog
        If rs = System.Windows.Forms.DialogResult.OK Then
            oTitulo.Font = miFuente.Font
            oTitulo.ColorFont = miFuente.Color
            cambiaFuente1()
        End If

    End Sub

    Private Sub cmdBuscar_2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdBuscar_2.Click
        Dim miFuente As New FontDialog
        miFuente.Font = oEjeX.Font
        miFuente.Color = oEjeX.ColorFont
        miFuente.ShowColor = True
        Dim rs As DialogResult = miFuente.ShowDialog
        If rs = System.Windows.Forms.DialogResult.OK Then
            oEjeX.Font = miFuente.Font
            oEjeX.ColorFont = miFuente.Color
            cambiaFuente2()
        End If
    End Sub
    Private Sub cmdBuscar_3_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdBuscar_3.Click
        Dim miFuente As New FontDialog
        miFuente.Font = oEjeY.Font
        miFuente.Color = oEjeY.ColorFont
        miFuente.ShowColor = True
        Dim rs As DialogResult = miFuente.ShowDialog
        If rs = System.Windows.Forms.DialogResult.OK Then
            oEjeY.Font = miFuente.Font
            oEjeY.ColorFont = miFuente.Color
            cambiaFuente3()
        End If
    End Sub
    Private Sub cmdBuscar_4_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdBuscar_4.Click
        Dim miFuente As New FontDialog
        miFuente.Font = oEjeY2.Font
        miFuente.Color = oEjeY2.ColorFont
        miFuente.ShowColor = True
        Dim rs As DialogResult = miFuente.ShowDialog
        If rs = System.Windows.Forms.DialogResult.OK Then
            oEjeY2.Font = miFuente.Font
            oEjeY2.ColorFont = miFuente.Color
            cambiaFuente4()
        End If
    End Sub


    Private Sub frmProGrafico_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        ' Closing with the window's X while bCerrarForm is False goes through the cancel button's
        ' path, so the result is Cancel and nothing is written back.
        If Not bCerrarForm Then BAceptar_Click(BAceptar_0, New System.EventArgs)
    End Sub

    Private Sub frmProGrafico_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.Load
        elToolTip1 = New clsToolTipEx
        ' Alpha 192 with a blue-tinted light grey, the same for all four tooltips.
        elToolTip1.BackColor = Color.FromArgb(192, 192, 192, 255)

        elToolTip2 = New clsToolTipEx
        elToolTip2.BackColor = Color.FromArgb(192, 192, 192, 255)

        elToolTip3 = New clsToolTipEx
        elToolTip3.BackColor = Color.FromArgb(192, 192, 192, 255)
        elToolTip4 = New clsToolTipEx
        elToolTip4.BackColor = Color.FromArgb(192, 192, 192, 255)


        sIdioma = IdiomaDeLaLibreria

        Establecer_Idioma()

        ' Period and data type are shown but cannot be edited here.
        GroupBox1.Enabled = False
        GroupBox2.Enabled = False
        DateTimePicker1.Format = DateTimePickerFormat.Custom
        ' Both pickers use a date format chosen by the graph's time treatment.
        DateTimePicker1.CustomFormat = formatoFecha(_miGrafico.TratamientoTemporal)
        DateTimePicker2.Format = DateTimePickerFormat.Custom
        DateTimePicker2.CustomFormat = formatoFecha(_miGrafico.TratamientoTemporal)

        'poner los actuales
        Dim maxiAlto As Integer = _miGrafico.Lienzo.Height \ 3
        ' Margins are limited to a third of the canvas: on a canvas 450 high the top and bottom
        ' boxes allow at most 150.
        Dim maxiAncho As Integer = _miGrafico.Lienzo.Width \ 3
        Dim bordeTop, bordeBottom, bordeLeft, bordeRight As Integer
        NumericUpDown_1.Maximum = maxiAlto
        NumericUpDown_2.Maximum = maxiAncho
        NumericUpDown_3.Maximum = maxiAlto
        NumericUpDown_4.Maximum = maxiAncho

        'cargarlos
        sNombre = _miGrafico.Nombre
        txtDatos_0.Text = sNombre
        oTitulo = _miGrafico.TituloGrafico.clonaClase
        cambiaFuente1()
        txtDatos_1.Text = oTitulo.Texto
        chkDatos_1.Checked = oTitulo.Visible
        ' A graph without dates (XY, as the slug and pumping-test graphs) keeps its start at Date.MaxValue,
        ' which the pickers refuse; they are only shown.
        If _miGrafico.FechaInicio <= _miGrafico.FechaFinal Then
            DateTimePicker1.Value = _miGrafico.FechaInicio
            DateTimePicker2.Value = _miGrafico.FechaFinal
        End If

        ' With no Case Else, any other treatment leaves all four options unchecked.
        Select Case _miGrafico.TratamientoTemporal
            Case funDeclara.Tratamiento_Temporal.diario : optTipoDat_1.Checked = True
            Case funDeclara.Tratamiento_Temporal.mensual : optTipoDat_2.Checked = True
            Case funDeclara.Tratamiento_Temporal.anual : optTipoDat_3.Checked = True
            Case funDeclara.Tratamiento_Temporal.año_hidro : optTipoDat_4.Checked = True
        End Select

        ' Clamped into 0..maximum before assigning, because NumericUpDown.Value throws
        ' ArgumentOutOfRangeException outside Minimum..Maximum: a stored 200 shows as 150 on a
        ' 450-high canvas, and a stored -5 as 0.
        bordeTop = funGene.fMax(0, fMin(maxiAlto, _miGrafico.bordeSuperior))
        NumericUpDown_1.Value = bordeTop
        bordeRight = funGene.fMax(0, fMin(maxiAncho, _miGrafico.bordeDerecho))
        NumericUpDown_2.Value = bordeRight
        bordeBottom = funGene.fMax(0, fMin(maxiAlto, _miGrafico.bordeInferior))
        NumericUpDown_3.Value = bordeBottom
        bordeLeft = funGene.fMax(0, fMin(maxiAncho, _miGrafico.bordeIzquierdo))
        NumericUpDown_4.Value = bordeLeft

        ' The only preview drawing during Load; the ValueChanged events above were ignored while
        ' bMeMeto was still False.
        dibujaPic(bordeTop, bordeRight, bordeBottom, bordeLeft)

        oEjeX = _miGrafico.EjeX.TituloEje.clonaClase
        cambiaFuente2()
        txtDatos_2.Text = oEjeX.Texto
        chkDatos_2.Checked = oEjeX.Visible

        oEjeY = _miGrafico.EjeY.TituloEje.clonaClase
        cambiaFuente3()
        txtDatos_3.Text = oEjeY.Texto
        chkDatos_3.Checked = oEjeY.Visible

        oEjeY2 = _miGrafico.SegundoEjeVertical.TituloEje.clonaClase
        cambiaFuente4()
        txtDatos_4.Text = oEjeY2.Texto
        chkDatos_4.Checked = oEjeY2.Visible


        ' From here on, margin changes redraw the preview. DaButi then sets Accept's enabled state
        ' from the loaded name.
        bMeMeto = True
        DaButi()

    End Sub

    ''' <summary>
    ''' Redraws from all four boxes rather than only the sender, so the preview always reflects one
    ''' consistent set of margins.
    ''' </summary>
    Private Sub NumericUpDown_ValueChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles NumericUpDown_1.ValueChanged, _
    NumericUpDown_2.ValueChanged, NumericUpDown_3.ValueChanged, _
    NumericUpDown_4.ValueChanged

        Dim bordeTop, bordeBottom, bordeLeft, bordeRight As Integer
        Dim Index As Integer
        Dim cmdBoton As NumericUpDown
        cmdBoton = DirectCast(sender, NumericUpDown)

        Index = getIndex(cmdBoton.Name)
        If Not bMeMeto Then Exit Sub
        ' NumericUpDown.Value is Decimal, and assigning it to Integer rounds half to even.
        bordeTop = NumericUpDown_1.Value
        bordeRight = NumericUpDown_2.Value
        bordeBottom = NumericUpDown_3.Value
        bordeLeft = NumericUpDown_4.Value

        dibujaPic(bordeTop, bordeRight, bordeBottom, bordeLeft)

    End Sub

    ''' <summary>
    ''' Keeps Accept's enabled state and sNombre in step with the name box once the user leaves it.
    ''' </summary>
    Private Sub txtDatos_0_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtDatos_0.LostFocus
        DaButi()
    End Sub
    Private Sub txtDatos_0_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles txtDatos_0.MouseDown
        txtDatos_0.BackColor = Color.FromKnownColor(KnownColor.Window)
    End Sub
    Private Sub txtDatos_1_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtDatos_1.LostFocus
        ' Caption texts reach the working objects only when their box loses focus; Accept assigns
        ' those objects to the graph.
        oTitulo.Texto = txtDatos_1.Text
    End Sub

    Private Sub txtDatos_2_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtDatos_2.LostFocus
        oEjeX.Texto = txtDatos_2.Text
    End Sub
  
    Private Sub txtDatos_3_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtDatos_3.LostFocus
        oEjeY.Texto = txtDatos_3.Text
    End Sub

    Private Sub txtDatos_4_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtDatos_4.LostFocus
        oEjeY2.Texto = txtDatos_4.Text
    End Sub
End Class
