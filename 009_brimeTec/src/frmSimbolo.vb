' Edits a symbol's visibility, outline, colours, size and style in a modal dialog, keeping the
' changes in the object held in _miSimbolo and redrawing a preview in PictureBox1 after each
' change. Load fills the controls from the symbol and picks the style list and image list by
' symbol type. Each control handler writes one property back and then calls dibuja. The form can
' only close through the two buttons; after an OK result the caller reads MiSimbolo.
Imports funGDI
Imports funGene
Imports funCapas
Imports funSuiteCH
Imports funGDI.funRelleno
Imports funGDI.funRelleno.tipoGradiente

Public Class frmSimbolo
    Private _miSimbolo As clsSimbolo
    ''' <summary>
    ''' Stays False until a button is pressed, so FormClosing cancels any other attempt to close the
    ''' form.
    ''' </summary>
    Private bCerrarForm As Boolean = False
    Private bTodoOK As Boolean = False
    ''' <summary>
    ''' Points to whichever of miListaPuntos, miListaLineas or miListaPoligonos matches the symbol
    ''' type; both combo owner-draw handlers read it.
    ''' </summary>
    Private miLista As ImageList
    Public ReadOnly Property MiSimbolo() As clsSimbolo
        Get
            Return _miSimbolo
        End Get
    End Property

    Public Sub New(ByVal eseSimbolo As clsSimbolo)
        MyBase.New()
        InitializeComponent()

        ' Edits go to the object returned by clonaClase, and MiSimbolo exposes that object.
        _miSimbolo = eseSimbolo.clonaClase
    End Sub

    ''' <summary>
    ''' Clears the box and draws one sample of the symbol inside a 6-pixel margin. For a 100x60 box,
    ''' a polygon fills and outlines (6,6) with size 88x48, a line is a Bezier from (6,48) to
    ''' (88,6), and a point is centred at (50,30) by integer division.
    ''' </summary>
    Private Sub dibuja(ByVal oPictureBox As PictureBox, ByVal oSimbolo As clsSimbolo)
        Dim alto, ancho As Integer
        Dim miGrafico As Graphics
        Dim miBrocha As Brush
        Dim miLapiz As Pen

        alto = oPictureBox.Height
        ancho = oPictureBox.Width

        Dim eseTipo As TipoFormas = tipoSimbolo2tipoForma(oSimbolo.Tipo)
        miLapiz = defineLapiz(oSimbolo, eseTipo, False, 0)
        miBrocha = defineBrocha(oSimbolo, eseTipo, False, 0)

        ' A new Graphics is taken and disposed on every call, so nothing drawn here is kept
        ' between redraws.
        miGrafico = getGraphicsObject(oPictureBox)
        miGrafico.Clear(oPictureBox.BackColor)

        ' Pen and brush are still created for a hidden symbol, so the disposal below runs in both
        ' cases.
        If oSimbolo.Visible = True Then
            Select Case eseTipo
                Case TipoFormas.Puntos
                    funGDI.funGDI.pintaPunto(miGrafico, CDbl(ancho \ 2), CDbl(alto \ 2), miLapiz, miBrocha, oSimbolo, 0)
                Case TipoFormas.Lineas
                    miGrafico.DrawBezier(miLapiz, 6, alto - 12, 6, 6, ancho - 12, alto - 12, ancho - 12, 6)
                Case TipoFormas.Poligonos
                    ' Brush or pen can be Nothing, for example a polygon without fill or outline;
                    ' each part is drawn only when present.
                    If miBrocha Is Nothing = False Then
                        miGrafico.FillRectangle(miBrocha, 6, 6, ancho - 12, alto - 12)
                    End If
                    If miLapiz Is Nothing = False Then
                        miGrafico.DrawRectangle(miLapiz, 6, 6, ancho - 12, alto - 12)
                    End If
            End Select
        End If

        miGrafico.Dispose()
        If miLapiz Is Nothing = False Then miLapiz.Dispose()
        If miBrocha Is Nothing = False Then miBrocha.Dispose()
    End Sub


    Private Sub BAceptar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) _
                                Handles BAceptar_0.Click, BAceptar_1.Click
        Dim nIndex As Integer
        Dim CommandButton As System.Windows.Forms.Button = CType(sender, System.Windows.Forms.Button)
        ' The index comes from the button's name; only index 1 counts as accept, and any other
        ' value gives Cancel.
        nIndex = getIndex(CommandButton.Name)

        ' Set before DialogResult and Hide, so FormClosing lets this close through.
        bCerrarForm = True
        If nIndex = 1 Then    'ACEPTAR
            Me.DialogResult = System.Windows.Forms.DialogResult.OK
        Else    'NO SE PULSO EN ACEPTAR
            Me.DialogResult = System.Windows.Forms.DialogResult.Cancel
        End If
        Me.Hide()
    End Sub

    Private Sub chkDatos_0_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles chkDatos_0.CheckedChanged
        _miSimbolo.Visible = chkDatos_0.Checked
        dibuja(Me.PictureBox1, _miSimbolo)
    End Sub
    Private Sub chkDatos_1_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles chkDatos_1.CheckedChanged
        _miSimbolo.bOutLine = chkDatos_1.Checked
        dibuja(Me.PictureBox1, _miSimbolo)
    End Sub

    Private Sub ComboBox1_DrawItem(ByVal sender As Object, ByVal e As System.Windows.Forms.DrawItemEventArgs) Handles ComboBox1.DrawItem
        'dibuja cada uno de los items del ComboBox.
        'Y se dibuja el fondo, el icono y el foco
        If e.Index <> -1 Then
            e.DrawBackground()
            ' Combo item i is drawn with image i, so the image list must follow the same order as
            ' the items added in Load, after entries with an empty sCadena are skipped.
            e.Graphics.DrawImage(miLista.Images(e.Index), e.Bounds.Left, e.Bounds.Top)
            e.DrawFocusRectangle()
        End If
    End Sub

    Private Sub ComboBox1_MeasureItem(ByVal sender As Object, ByVal e As System.Windows.Forms.MeasureItemEventArgs) Handles ComboBox1.MeasureItem
        'calcula el tamaño de cada uno de los items del combo
        e.ItemHeight = miLista.ImageSize.Height
        e.ItemWidth = miLista.ImageSize.Width
    End Sub

    Private Sub ComboBox1_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles ComboBox1.SelectedIndexChanged
        Dim eseItem As vTipoDuplo = CType(ComboBox1.SelectedItem, vTipoDuplo)
        ' The style is taken from the selected item's nIDE. Setting SelectedItem at the end of
        ' Load also comes through here.
        _miSimbolo.nStyle = CByte(eseItem.nIDE)
        dibuja(Me.PictureBox1, _miSimbolo)
    End Sub


    Private Sub frmSimbolo_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        e.Cancel = Not bCerrarForm
    End Sub

    Private Sub frmSimbolo_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        dibuja(Me.PictureBox1, _miSimbolo)

        ' Setting Checked and SelectedItem raises their change handlers, which write the values
        ' back and redraw.
        chkDatos_0.Checked = _miSimbolo.Visible
        panDatos_0.BackColor = CType(_miSimbolo.ColorSimbolo, Color)
        TextBox1.Text = CStr(_miSimbolo.nSize)

        ComboBox1.Items.Clear()
        Dim lVentry As DictionaryEntry
        Dim lVtipo As vTipoDuplo
        Select Case _miSimbolo.Tipo
            Case TipoSimbolo.Punto
                ' For points, panDatos_2 (background colour) is disabled, and only the symbol and
                ' outline colours are loaded.
                panPoli.Enabled = True
                panDatos_2.Enabled = False
                panPunto.Enabled = False
                For Each lVentry In estiloPuntos
                    lVtipo = CType(lVentry.Value, vTipoDuplo)
                    If lVtipo.sCadena = "" Then Continue For
                    ComboBox1.Items.Add(lVtipo)
                Next

                miLista = miListaPuntos
                chkDatos_1.Checked = _miSimbolo.bOutLine
                panDatos_1.BackColor = CType(_miSimbolo.ColorContorno, Color)

            ' Lines load no outline or background settings, and panPoli is disabled.
            Case TipoSimbolo.Linea
                panPoli.Enabled = False
                panPunto.Enabled = False

                For Each lVentry In estiloLineas
                    lVtipo = CType(lVentry.Value, vTipoDuplo)
                    If lVtipo.sCadena = "" Then Continue For
                    ComboBox1.Items.Add(lVtipo)
                Next

                miLista = miListaLineas

            Case TipoSimbolo.Poligono
                panPoli.Enabled = True
                panPunto.Enabled = False

                For Each lVentry In estiloPoligonos
                    lVtipo = CType(lVentry.Value, vTipoDuplo)
                    If lVtipo.sCadena = "" Then Continue For
                    ComboBox1.Items.Add(lVtipo)
                Next

                miLista = miListaPoligonos

                chkDatos_1.Checked = _miSimbolo.bOutLine
                panDatos_1.BackColor = CType(_miSimbolo.ColorContorno, Color)
                panDatos_2.BackColor = CType(_miSimbolo.ColorFondo, Color)
        End Select

        ' Owner drawing is turned on only when the image list has images; otherwise the combo
        ' falls back to a plain editable DropDown.
        If miLista Is Nothing = False AndAlso miLista.Images.Count > 0 Then
            ComboBox1.DropDownStyle = ComboBoxStyle.DropDownList
            ComboBox1.DrawMode = DrawMode.OwnerDrawVariable
            ComboBox1.ItemHeight = miLista.ImageSize.Height
            ' Widened 18 pixels beyond the image, and MaxDropDownItems equals the image count so
            ' the whole list can open at once.
            ComboBox1.Width = miLista.ImageSize.Width + 18
            ComboBox1.MaxDropDownItems = miLista.Images.Count
        Else
            ComboBox1.DropDownStyle = ComboBoxStyle.DropDown
        End If

        ComboBox1.SelectedItem = estiloSimbolo(_miSimbolo)
    End Sub

    'elige el color
    Private Sub panDatos_DoubleClick(ByVal sender As Object, ByVal e As System.EventArgs) _
                                            Handles panDatos_0.DoubleClick, panDatos_2.DoubleClick, panDatos_1.DoubleClick
        Dim panDatos As Panel = CType(sender, Panel)

        ' The panel's name index chooses the colour to set: 0 symbol, 1 outline, 2 background.
        Dim nIndex As Integer = getIndex(panDatos.Name)

        Dim frmColor As New braraZo.frmColorPicker(aMisColores)
        frmColor.elColor = panDatos.BackColor
        If frmColor.ShowDialog(Me) = Windows.Forms.DialogResult.OK Then
            panDatos.BackColor = frmColor.elColor
            ' guarda la paleta personalizada.
            Dim palette As Color() = frmColor.misColores
            ' Copies only as many entries as both arrays hold; with 16 picker colours and 20
            ' stored, entries 0 to 15 are replaced and 16 to 19 stay.
            Dim vMax As Integer = funMates.fMin(palette.Length, aMisColores.Length)
            Dim vInd As Integer
            For vInd = 0 To vMax - 1
                aMisColores(vInd) = palette(vInd)
            Next

            Select Case nIndex
                Case 0 : _miSimbolo.ColorSimbolo = CType(panDatos.BackColor, clsColorSerializable)
                Case 1 : _miSimbolo.ColorContorno = CType(panDatos.BackColor, clsColorSerializable)
                Case 2 : _miSimbolo.ColorFondo = CType(panDatos.BackColor, clsColorSerializable)
            End Select
            dibuja(Me.PictureBox1, _miSimbolo)
        End If

        frmColor.Close()
        frmColor.Dispose()
    End Sub

    Private Sub PictureBox1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles PictureBox1.Click
    End Sub

    Private Sub TextBox1_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox1.KeyPress
        ' The helper filters keystrokes to digits only.
        e = limitaTeclas(sender, e, funValidaTeclas.RestriccionTeclas.Solo_numeros, "")
    End Sub

    Private Sub TextBox1_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox1.LostFocus
        ' Clamps the size to 1 to 50 before storing it: "0" becomes 1 and "120" becomes 50.
        If Val(TextBox1.Text) < 1 Then TextBox1.Text = "1"
        If Val(TextBox1.Text) > 50 Then TextBox1.Text = "50"
        _miSimbolo.nSize = CInt(TextBox1.Text)
        dibuja(Me.PictureBox1, _miSimbolo)
    End Sub
End Class
