' Lets the user edit a three-part hatch pattern held in a clsTrama, and writes the result back
' only when the user accepts. Each part is a 12-character code kept in sTrama(1..3), and the full
' pattern is a one-letter prefix followed by the three parts. Picking a part moves one shared set
' of scrollbars, colour combo and catalog button into that part's panels. Each edit rewrites fixed
' character positions of the active part, and then actualizaTramaModificada rebuilds the full
' string, repaints the previews and re-checks the accept button through daButi. Control events
' write back only while bMeMeto is True, and closing is routed through cerrarFormu, which raises
' QueMeCierro after hiding the form.
Imports funGene
Imports funGene.funDeclara
Imports funGDI
Imports funHidro.funDeclara
Imports System.Globalization
Imports System.Threading
Imports System.ComponentModel

Public Class frmDibujoTrama

    Inherits braraZo.ctlFormRelleno
    ''' <summary>
    ''' The single shared instance handed out by Instance; it is replaced once it has been disposed.
    ''' </summary>
    Private Shared ChildInstance As frmDibujoTrama = Nothing

    ''' <summary>
    ''' The pattern being edited; it receives the new string only on a successful accept in
    ''' cerrarFormu.
    ''' </summary>
    Private laTramaOriginal As clsTrama
    ''' <summary>
    ''' Index 0 is a placeholder, so indexes 1 to 3 match part numbers and control name suffixes;
    ''' iniFormu fills parts 1 to 3 before any edit.
    ''' </summary>
    Private sTrama() As String = {"", TRAMA_NULA, TRAMA_NULA, TRAMA_NULA}
    ''' <summary>
    ''' Index of the active part, set by clickEnTrama; every scrollbar, combo, catalog and menu edit
    ''' writes to sTrama(nFlag).
    ''' </summary>
    Private nFlag As Integer
    ''' <summary>
    ''' Clipboard for the context menu's cut, copy and paste; pasting empties it again.
    ''' </summary>
    Private sTramaCortaPega As String = TRAMA_NULA
    ''' <summary>
    ''' Prefix letter chosen by controlTramaAlternante, either "a" or "b".
    ''' </summary>
    Private sTramaAlt As String
    ''' <summary>
    ''' Full string rebuilt on each edit; iniFormu starts it as the all-null "b" pattern, which
    ''' daButi treats as nothing to save.
    ''' </summary>
    Private sTramaNueva As String = TRAMA_NULA
    Private sTramaOriginal As String
    Private miListaTramas As List(Of Image)
    Private miListaColores As List(Of Image)
    ''' <summary>
    ''' While False, control events do not write back into sTrama; it stays False during iniFormu
    ''' and is saved, cleared and restored around programmatic control updates.
    ''' </summary>
    Private bMeMeto As Boolean  'flag
    ''' <summary>
    ''' Set by cerrarFormu once the form may really close, so that FormClosing lets the close go
    ''' through.
    ''' </summary>
    Private bCerrarForm As Boolean = False
    ''' <summary>
    ''' Set when a close attempt is refused, either by an invalid accept or by Cancel in the prompt;
    ''' FormClosing cancels closes while it is set, and only cerrarFormu clears it.
    ''' </summary>
    Private bOtraVezNo As Boolean = False
    ''' <summary>
    ''' Set by every edit; when it is True, cerrarFormu asks before discarding.
    ''' </summary>
    Private bHayCambios As Boolean
    Private sTexto As String
    Private elToolTip As ToolTip


    ''' <summary>
    ''' Part code treated as empty throughout; cut, reset and the empty checks all compare against
    ''' it.
    ''' </summary>
    Private TRAMA_NULA As String = "000000000000"
    Private LARGO_TRAMA As Integer = TRAMA_NULA.Length
    Private sIdioma As String = "es-ES"


    ''' <summary>
    ''' Applies the shared accept and cancel captions and tooltips, then reads the title and labels
    ''' from this form's resources in the sIdioma culture; any exception passes sIdioma to
    ''' idiomaError.
    ''' </summary>
    Private Sub Establecer_Idioma()
        Try
            Me.btnAceptar_1.Text = "&" & funGene.funDeclara.APLI_GENE_ITEM_ACEPTAR
            Me.btnAceptar_0.Text = "&" & funGene.funDeclara.APLI_GENE_ITEM_CANCELAR
            elToolTip.SetToolTip(Me.btnAceptar_1, funGene.funDeclara.APLI_GENE_ITEM_ACEPTAR)
            elToolTip.SetToolTip(Me.btnAceptar_0, funGene.funDeclara.APLI_GENE_ITEM_CANCELAR)

            Dim RecursoCadena As Resources.ResourceManager = New Resources.ResourceManager(GetType(frmDibujoTrama))
            ' This changes the UI culture of the whole current thread, not just this form, and it
            ' must come before the GetString calls.
            Thread.CurrentThread.CurrentUICulture = New CultureInfo(sIdioma)
            Me.Text = RecursoCadena.GetString("titulo")
            Me.btnCatalogoTramas.Text = RecursoCadena.GetString("btnCatalogoTramas")
            Me.lblTitulo_1.Text = RecursoCadena.GetString("lblTitulo_1")
            Me.lblTitulo_2.Text = RecursoCadena.GetString("lblTitulo_2")
        Catch
            Call funGene.funDeclara.idiomaError(sIdioma)
        End Try
    End Sub

#Region "FORMULARIO"

    ''' <summary>
    ''' Only keeps the pattern; the controls are filled later in Load through iniFormu.
    ''' </summary>
    Public Sub New(tramaOriginal As clsTrama)

        InitializeComponent()

        laTramaOriginal = tramaOriginal

    End Sub


    ''' <summary>
    ''' Returns the live instance when there is one, so the argument is used only when a new form
    ''' has to be created.
    ''' </summary>
    Public Shared Function Instance(tramaOriginal As clsTrama) As frmDibujoTrama
        'retorna una instancia de "frmForm", sin propiedades asignadas explicitamente
        If ChildInstance Is Nothing OrElse ChildInstance.IsDisposed Then
            ChildInstance = New frmDibujoTrama(tramaOriginal)
        End If
        ChildInstance.BringToFront()
        Instance = ChildInstance
    End Function


    ''' <summary>
    ''' Loads the active part's parsed fields into the shared controls. A part whose number or
    ''' HScrollBar_2 field is non-zero shows the scrollbars; otherwise they are hidden and reset,
    ''' the part is set to TRAMA_NULA and the colour combo is cleared.
    ''' </summary>
    Private Sub actualizaControles()
        Dim tramaInfo As vTrama = cortaCadenaParteTrama(sTrama(nFlag))
        'La cadena de trama es sTrama(n), que se "corta" para asignar los valores del código a los diferentes controles

        If tramaInfo.numTrama > 0 Or tramaInfo.cadTrama > 0 Then
            VScrollBar_1.Visible = True
            HScrollBar_1.Visible = True
            HScrollBar_2.Visible = True

            VScrollBar_1.Value = fMax(VScrollBar_1.Minimum, tramaInfo.tamTrama)
            ' A number below 800 marks a hand-drawn pattern, so the horizontal bar edits a
            ' displacement on a 0 to 50 scale; from 800 up it edits an angle from 0 to 360.
            ' HScrollBar_1_Scroll uses the same split when writing back.
            If tramaInfo.numTrama < 800 Then
                HScrollBar_1.Minimum = 0
                HScrollBar_1.Maximum = 50
                HScrollBar_1.SmallChange = 2
                HScrollBar_1.LargeChange = 5
                HScrollBar_1.Value = tramaInfo.desplazamiento
            Else
                HScrollBar_1.Minimum = 0
                HScrollBar_1.Maximum = 360
                HScrollBar_1.SmallChange = 5
                HScrollBar_1.LargeChange = 20
                HScrollBar_1.Value = tramaInfo.angulo
            End If

            HScrollBar_2.Value = tramaInfo.cadTrama

            ' The combo index equals the colour number, because cargaCombos adds the 16 colours in
            ' order.
            cmbDatos_2.SelectedIndex = colorToQGColor(tramaInfo.colorTrama)

            elToolTip.SetToolTip(Me.VScrollBar_1, CStr(VScrollBar_1.Value))
            elToolTip.SetToolTip(Me.HScrollBar_1, CStr(HScrollBar_1.Value))
            elToolTip.SetToolTip(Me.HScrollBar_2, CStr(HScrollBar_2.Value))

        Else
            VScrollBar_1.Visible = False
            HScrollBar_1.Visible = False
            HScrollBar_2.Visible = False

            VScrollBar_1.Value = VScrollBar_1.Minimum
            HScrollBar_1.Value = HScrollBar_1.Minimum
            HScrollBar_2.Value = HScrollBar_2.Minimum

            ' Stores the empty part as TRAMA_NULA so that later comparisons, such as the one in
            ' mnuPop_Opening, see it as empty.
            sTrama(nFlag) = TRAMA_NULA
            cmbDatos_2.SelectedIndex = -1

            elToolTip.SetToolTip(Me.VScrollBar_1, "")
            elToolTip.SetToolTip(Me.HScrollBar_1, "")
            elToolTip.SetToolTip(Me.HScrollBar_2, "")

        End If

    End Sub

    ''' <summary>
    ''' The common tail of every edit: it repaints the active part alone, recomputes the prefix, and
    ''' joins the prefix and the three parts into sTramaNueva. For example, "a" plus three
    ''' 12-character parts gives 37 characters. It then draws the result in picTrama_5 and refreshes
    ''' the accept button, while picTrama_4 keeps showing the original.
    ''' </summary>
    Private Sub actualizaTramaModificada()
        'Actualizar la trama en curso
        bHayCambios = True
        pintaTrama(nFlag)
        ' Must run before the join, because the prefix depends on the first digits of all three
        ' parts.
        controlTramaAlternante()

        sTramaNueva = sTramaAlt & sTrama(1) & sTrama(2) & sTrama(3)

        funTramas.pintaTrama(picTrama_5, sTramaNueva)
        Call daButi()

    End Sub

    ''' <summary>
    ''' Builds one 40x20 swatch for each colour number from 0 to 15 and adds the matching name from
    ''' aColoresBasicos, so an item's index equals its colour number. The numbers combo and its
    ''' image list are left empty.
    ''' </summary>
    Private Sub cargaCombos()
        'Llena los combos de tramas para esta escala
        Dim miSimbolo As clsSimbolo
        Dim mibmp As Image
        Dim iColor As Integer

        'NÚMEROS
        miSimbolo = New clsSimbolo
        With miSimbolo
            .Tipo = funGDI.TipoSimbolo.Trama
            .nStyle = 0
            .nSize = 1
            .bOutLine = True
            .ColorContorno = New clsColorSerializable(Color.Black)
        End With

        'NÚMEROS
        miListaTramas = New List(Of Image)
        cmbDatos_1.Items.Clear()

        'COLORES
        miListaColores = New List(Of Image)
        cmbDatos_2.Items.Clear()
        With miSimbolo
            .nStyle = 0
            For iColor = 0 To 15
                .ColorSimbolo = colorFromQGColor(iColor)

                mibmp = creaImagen(miSimbolo, 40, 20, Color.White, 5)
                miListaColores.Add(mibmp)
                cmbDatos_2.Items.Add(aColoresBasicos(iColor))
            Next iColor
        End With
        cmbDatos_2.ItemHeight = 18
        ' Lets all 16 colours show without scrolling.
        cmbDatos_2.MaxDropDownItems = miListaColores.Count

    End Sub


    ''' <summary>
    ''' On accept, writes back only if daButi passes; otherwise it keeps the form open. On cancel
    ''' with changes, Yes re-enters as an accept (an invalid pattern still keeps the form open), No
    ''' falls through to a Cancel result, and Cancel keeps the form open.
    ''' </summary>
    Private Sub cerrarFormu(bAceptar As Boolean)
        Dim Ok As Boolean = True
        Dim resp As DialogResult

        bOtraVezNo = False
        If bAceptar Then
            Ok = daButi()
            If Ok Then
                laTramaOriginal.CadenaTrama = sTramaNueva
                bCerrarForm = True
                Me.DialogResult = DialogResult.OK
            Else
                bOtraVezNo = True
                Exit Sub
            End If
        Else
            If bHayCambios Then
                resp = MessageBox.Show(APLI_GENE_AVISO93 & "." & vbCrLf & APLI_GENE_AVISO80_1, APLI_GENE_ITEM_CONFIRMAR, MessageBoxButtons.YesNoCancel, MessageBoxIcon.Asterisk, MessageBoxDefaultButton.Button1)
                If resp = DialogResult.Yes Then
                    Call cerrarFormu(True)
                    Exit Sub
                ElseIf resp = DialogResult.Cancel Then
                    bOtraVezNo = True
                    Exit Sub
                End If
            End If
            bCerrarForm = True
            Me.DialogResult = DialogResult.Cancel
        End If
        ' Reached for both the OK and Cancel results, so QueMeCierro fires either way.
        Me.Hide()
        RaiseEvent QueMeCierro()
    End Sub

    ''' <summary>
    ''' Makes part nIndex active: it highlights its container, moves the shared editing controls
    ''' into that part's panels at fixed positions, and loads the part's values into them.
    ''' </summary>
    Private Sub clickEnTrama(nIndex As Integer)
        'Marca la trama nueva y actualiza los datos
        Dim elPic As PictureBox = Nothing
        Dim bElQueMeMetio As Boolean

        ' Saved and cleared so that setting scroll values and SelectedIndex in actualizaControles
        ' does not fire the edit handlers; it is restored at the end.
        bElQueMeMetio = bMeMeto

        bMeMeto = False

        'Quitar el marcador. Colorear el panContenedoro con gris claro y los Panel en blanco (Transparent)
        panContenedor_1.BackColor = Color.Transparent
        panContenedor_2.BackColor = Color.Transparent
        panContenedor_3.BackColor = Color.Transparent

        nFlag = nIndex

        Select Case nIndex
            Case 1
                panContenedor_1.BackColor = Color.Gainsboro
                ' One set of editing controls is reparented between the three parts instead of
                ' being duplicated, so the locations set below are relative to the new panels.
                btnCatalogoTramas.Parent = panCombos_1
                cmbDatos_2.Parent = panCombos_1

                VScrollBar_1.Parent = panScrollV_1
                HScrollBar_1.Parent = panScrollH_1
                HScrollBar_2.Parent = panScrollH_1

                elPic = picTrama_1

            Case 2
                panContenedor_2.BackColor = Color.Gainsboro
                btnCatalogoTramas.Parent = panCombos_2
                cmbDatos_2.Parent = panCombos_2

                VScrollBar_1.Parent = panScrollV_2
                HScrollBar_1.Parent = panScrollH_2
                HScrollBar_2.Parent = panScrollH_2

                elPic = picTrama_2

            Case 3
                panContenedor_3.BackColor = Color.Gainsboro
                btnCatalogoTramas.Parent = panCombos_3
                cmbDatos_2.Parent = panCombos_3

                VScrollBar_1.Parent = panScrollV_3
                HScrollBar_1.Parent = panScrollH_3
                HScrollBar_2.Parent = panScrollH_3

                elPic = picTrama_3
        End Select

        cmbDatos_1.Visible = False

        btnCatalogoTramas.Location = New Point() With {.X = 0, .Y = 3}

        cmbDatos_2.Location = New Point() With {.X = 200, .Y = 2}
        cmbDatos_2.Visible = True

        VScrollBar_1.Location = New Point() With {.X = 5, .Y = 15}
        HScrollBar_1.Location = New Point() With {.X = 40, .Y = 4}
        HScrollBar_2.Location = New Point() With {.X = 180, .Y = 4}

        actualizaControles()

        Call daButi()
        bMeMeto = bElQueMeMetio
    End Sub

    ''' <summary>
    ''' Forces option 1, and so prefix "a", when any part's first digit is above 7, or when part 1
    ''' or part 2 starts with 0, which makes the product 0. For example, parts starting 3, 5 and 0
    ''' keep option 2 and get "b", while parts starting 3 and 0 get "a".
    ''' </summary>
    Private Sub controlTramaAlternante()
        Dim bElQueMeMetio As Boolean

        bElQueMeMetio = bMeMeto
        ' Cleared so that checking the radio button here does not fire CheckedChanged and re-enter
        ' actualizaTramaModificada.
        bMeMeto = False

        If funExtensiones.ToNumber(sTrama(1).Substring(0, 1)) > 7 Or funExtensiones.ToNumber(sTrama(2).Substring(0, 1)) > 7 Or funExtensiones.ToNumber(sTrama(3).Substring(0, 1)) > 7 Then
            optTipoTrama_1.Checked = True
        End If

        If funExtensiones.ToNumber(sTrama(1).Substring(0, 1)) * funExtensiones.ToNumber(sTrama(2).Substring(0, 1)) = 0 Then
            optTipoTrama_1.Checked = True
        End If

        If optTipoTrama_1.Checked Then
            sTramaAlt = "a"
        Else
            sTramaAlt = "b"
        End If

        bMeMeto = bElQueMeMetio
    End Sub


    ''' <summary>
    ''' Returns True, and enables accept, only when sTramaNueva differs from the all-null "b" string
    ''' and from the original, and cortaCadenaTrama yields at least one part with a number above
    ''' zero. It runs after every edit and also validates the accept in cerrarFormu.
    ''' </summary>
    Public Function daButi() As Boolean
        'Habilita también el botón de grabar
        Dim lstTramas As List(Of vTrama)
        Dim bHayQueGuardarla As Boolean

        bHayQueGuardarla = Not sTramaNueva.Equals("b" & TRAMA_NULA & TRAMA_NULA & TRAMA_NULA) And Not sTramaNueva.Equals(sTramaOriginal)
        If bHayQueGuardarla Then
            lstTramas = funTramas.cortaCadenaTrama(sTramaNueva)
            'Comprobar que en cada ángulo, corta y larga hay datos
            bHayQueGuardarla = False
            For Each unoTrama As vTrama In lstTramas
                If unoTrama.numTrama > 0 Then
                    bHayQueGuardarla = True
                    Exit For
                End If
            Next unoTrama
        End If

        btnAceptar_1.Enabled = bHayQueGuardarla

        Return bHayQueGuardarla
    End Function


    ''' <summary>
    ''' Runs from Load while bMeMeto is still False, so nothing done here counts as an edit.
    ''' </summary>
    Private Sub iniFormu()

        'Iniciar los controles
        VScrollBar_1.Minimum = 4
        VScrollBar_1.Maximum = 90 - 14
        VScrollBar_1.SmallChange = 2
        VScrollBar_1.LargeChange = 8

        VScrollBar_1.Value = VScrollBar_1.Minimum

        HScrollBar_1.Minimum = 0
        HScrollBar_1.Maximum = 360
        HScrollBar_1.SmallChange = 5
        HScrollBar_1.LargeChange = 20
        HScrollBar_1.Value = HScrollBar_1.Minimum

        HScrollBar_2.Minimum = 0
        HScrollBar_2.Maximum = 15
        HScrollBar_2.SmallChange = 1
        HScrollBar_2.LargeChange = 1
        HScrollBar_2.Value = HScrollBar_2.Minimum

        Me.picTrama_1.ContextMenuStrip = Me.mnuPop
        Me.picTrama_2.ContextMenuStrip = Me.mnuPop
        Me.picTrama_3.ContextMenuStrip = Me.mnuPop


        Call cargaCombos()


        Dim i As Integer

        ' The first letter of the original string sets the option buttons, and its three parts
        ' fill sTrama(1..3).
        sTramaOriginal = laTramaOriginal.devuelveCadenaTrama()
        ' Starts as the empty pattern, so accept stays disabled until an edit.
        sTramaNueva = "b" & TRAMA_NULA & TRAMA_NULA & TRAMA_NULA

        sTramaCortaPega = TRAMA_NULA

        'Para cada sTrama
        '   pintarla
        For i = 1 To 3
            sTrama(i) = laTramaOriginal.devuelveCadenaParteTrama(i - 1)
            Call pintaTrama(i)
        Next i

        ' If the first letter is neither "a" nor "b", both options stay unchecked, and
        ' controlTramaAlternante then yields "b" unless it forces "a".
        optTipoTrama_1.Checked = sTramaOriginal.Substring(0, 1) = "a"
        optTipoTrama_2.Checked = sTramaOriginal.Substring(0, 1) = "b"

        Call controlTramaAlternante()

        funTramas.pintaTrama(picTrama_4, sTramaOriginal)
        funTramas.pintaTrama(picTrama_5, sTramaOriginal)

        ' Selects part 1, so that nFlag is valid before Load enables bMeMeto.
        Call clickEnTrama(1)

        bHayCambios = False

    End Sub

    ''' <summary>
    ''' Draws one part alone by putting it in the first slot of a "b" string with two empty parts;
    ''' for example, part 2 is drawn as "b" &amp; sTrama(2) &amp; two TRAMA_NULA into picTrama_2.
    ''' </summary>
    Private Sub pintaTrama(nIndex As Integer)
        'Hay que construir la sTrama y pintarla
        Dim elPic As PictureBox = Nothing
        Dim stram As String

        stram = "b" & sTrama(nIndex) & TRAMA_NULA & TRAMA_NULA
        Select Case nIndex
            Case 1
                elPic = picTrama_1

            Case 2
                elPic = picTrama_2

            Case 3
                elPic = picTrama_3

        End Select

        funTramas.pintaTrama(elPic, stram)

    End Sub

#End Region

#Region "OBJETOS"

    ''' <summary>
    ''' The index parsed from the button name decides the action: 1 (btnAceptar_1) accepts, and
    ''' anything else cancels.
    ''' </summary>
    Private Sub btnAceptar_Click(sender As Object, e As EventArgs) Handles btnAceptar_0.Click, btnAceptar_1.Click
        Dim elBoton As Button
        Dim nIndex As Integer

        elBoton = CType(sender, Button)
        nIndex = getIndex(elBoton.Name)

        Call cerrarFormu(nIndex = 1)
    End Sub

    ''' <summary>
    ''' On OK, drops the first character (the prefix letter) of the chosen pattern and stores the
    ''' rest as the active part, then rebuilds and reloads the controls.
    ''' </summary>
    Private Sub btnCatalogoTramas_Click(sender As Object, e As EventArgs) Handles btnCatalogoTramas.Click
        Dim lista As List(Of clsSimbolo)
        Dim sTram As String
        Dim miFrm As frmCatalogoTramas


        lista = listaTramasBasicas()
        miFrm = New frmCatalogoTramas(lista, 1)

        If miFrm.ShowDialog(Me) = DialogResult.OK Then
            sTram = miFrm.TramaSeleccionada

            sTrama(nFlag) = sTram.Substring(1)

            Call actualizaTramaModificada()
            Call actualizaControles()
        End If

        miFrm.Close()
        miFrm.Dispose()

        Me.BringToFront()
    End Sub

    Private Sub cmbDatos_1_DrawItem(sender As Object, e As DrawItemEventArgs) Handles cmbDatos_1.DrawItem
        Dim miBmp As Image
        Dim tamImage As Size

        e.DrawBackground()
        e.DrawFocusRectangle()
        If e.Index >= 0 Then
            If e.Index < miListaTramas.Count Then
                tamImage = New Size(80, 40)
                ' A new scaled bitmap is created on every draw and released once drawn.
                miBmp = New Bitmap(miListaTramas.Item(e.Index), tamImage)
                e.Graphics.DrawImage(miBmp, New PointF(e.Bounds.Left, e.Bounds.Top))
                miBmp.Dispose()
            End If
            Using elPincel As New SolidBrush(e.ForeColor)
                e.Graphics.DrawString(cmbDatos_1.Items(e.Index).ToString(),
                                       e.Font, elPincel,
                                       e.Bounds.Left + 80, e.Bounds.Top + 10)
            End Using
        End If
    End Sub

    Private Sub cmbDatos_1_MeasureItem(sender As Object, e As MeasureItemEventArgs) Handles cmbDatos_1.MeasureItem
    End Sub

    Private Sub cmbDatos_1_SelectedIndexChanged(sender As Object, e As EventArgs) Handles cmbDatos_1.SelectedIndexChanged
    End Sub


    ''' <summary>
    ''' Draws the swatch in the left 40 pixels and the colour name to its right; an item with no
    ''' image gets only the text.
    ''' </summary>
    Private Sub cmbDatos_2_DrawItem(sender As Object, e As DrawItemEventArgs) Handles cmbDatos_2.DrawItem
        Dim miBmp As Image
        Dim tamImage As Size

        e.DrawBackground()
        e.DrawFocusRectangle()
        If e.Index >= 0 Then
            If e.Index < miListaColores.Count Then
                tamImage = New Size(40, 20)
                miBmp = New Bitmap(miListaColores.Item(e.Index), tamImage)
                e.Graphics.DrawImage(miBmp, New PointF(e.Bounds.Left, e.Bounds.Top))
                miBmp.Dispose()
            End If
            Using elPincel As New SolidBrush(e.ForeColor)
                e.Graphics.DrawString(cmbDatos_2.Items(e.Index).ToString(),
                                       e.Font, elPincel,
                                       e.Bounds.Left + 40, e.Bounds.Top + 3)
            End Using
        End If

    End Sub

    Private Sub cmbDatos_2_MeasureItem(sender As Object, e As MeasureItemEventArgs) Handles cmbDatos_2.MeasureItem
    End Sub

    ''' <summary>
    ''' Writes the colour number as two digits into characters 3 to 4 of the active part; for
    ''' example, index 7 becomes "07". A cleared selection (-1) is ignored.
    ''' </summary>
    Private Sub cmbDatos_2_SelectedIndexChanged(sender As Object, e As EventArgs) Handles cmbDatos_2.SelectedIndexChanged
        Dim sTram As String
        Dim nColor As Integer

        If bMeMeto And cmbDatos_2.SelectedIndex >= 0 Then
            nColor = cmbDatos_2.SelectedIndex
            sTram = sTrama(nFlag)
            sTrama(nFlag) = sTram.Substring(0, 3) & nColor.ToString.PadLeft(2, "0"c) & sTram.Substring(5)
            Call actualizaTramaModificada()
        End If

    End Sub

#End Region

#Region "SCROLLS"


    ''' <summary>
    ''' Rewrites characters 9 to 11. When the first three characters are below 800, the value is
    ''' multiplied by 15 and capped at 990, so 4 becomes "060"; otherwise the value is an angle
    ''' capped at 360, so 45 becomes "045".
    ''' </summary>
    Private Sub HScrollBar_1_Scroll(sender As Object, e As ScrollEventArgs) Handles HScrollBar_1.Scroll
        'desplazamiento
        Dim sTram As String
        Dim nAngulo As Integer

        If bMeMeto Then
            sTram = sTrama(nFlag)
            nAngulo = CInt(funExtensiones.ToNumber(sTram.Substring(0, 3)))

            If nAngulo < 800 Then    'Trama de mano
                nAngulo = fMin(990, HScrollBar_1.Value * 15)
            Else
                nAngulo = fMin(360, HScrollBar_1.Value)
            End If
            sTrama(nFlag) = sTram.Substring(0, 9) & nAngulo.ToString.PadLeft(3, "0"c)
            Call actualizaTramaModificada()
            elToolTip.SetToolTip(Me.HScrollBar_1, CStr(HScrollBar_1.Value))
        End If
    End Sub

    ''' <summary>
    ''' Writes the value as one uppercase hex digit at character 8; for example, 12 becomes "C", and
    ''' the cap at 15 keeps it to one digit.
    ''' </summary>
    Private Sub HScrollBar_2_Scroll(sender As Object, e As ScrollEventArgs) Handles HScrollBar_2.Scroll
        Dim sTram As String
        Dim nColor As Integer

        If bMeMeto Then
            sTram = sTrama(nFlag)
            nColor = fMin(15, HScrollBar_2.Value)
            sTrama(nFlag) = sTram.Substring(0, 8) & Hex(nColor) & sTram.Substring(9)
            Call actualizaTramaModificada()
            elToolTip.SetToolTip(Me.HScrollBar_2, CStr(HScrollBar_2.Value))
        End If
    End Sub

    ''' <summary>
    ''' Writes the size at characters 5 to 7 as the value times 15, capped at 990; for example, 10
    ''' becomes "150", and any value of 66 or more gives 990.
    ''' </summary>
    Private Sub VScrollBar_1_Scroll(sender As Object, e As ScrollEventArgs) Handles VScrollBar_1.Scroll
        Dim sTram As String
        Dim nTam As Integer

        If bMeMeto Then
            sTram = sTrama(nFlag)
            nTam = fMin(990, VScrollBar_1.Value * 15)
            sTrama(nFlag) = sTram.Substring(0, 5) & nTam.ToString.PadLeft(3, "0"c) & sTram.Substring(8)
            Call actualizaTramaModificada()
            elToolTip.SetToolTip(Me.VScrollBar_1, CStr(VScrollBar_1.Value))
        End If
    End Sub


#End Region

#Region "TRAMAS"

    'PicTrama: clic para seleccionarla
    'once click en la numerada: introducir nuevos valores (los controles relativos), ocultando el resto
    'Forzar a que el combo de color sólo se active en las cabeceras.
    '      Si es la segunda o la tercera, no activarlo
    Private Sub picTrama_Click(sender As Object, e As EventArgs) Handles picTrama_2.Click, picTrama_1.Click, picTrama_3.Click
        Dim elPic As PictureBox
        Dim nIndex As Integer

        elPic = CType(sender, PictureBox)
        nIndex = getIndex(elPic.Name)
        Call clickEnTrama(nIndex)
    End Sub

    ''' <summary>
    ''' A single mouse click raises both Click and MouseClick, so clickEnTrama runs for each; the
    ''' second run re-applies the same selection.
    ''' </summary>
    Private Sub picTrama_MouseClick(sender As Object, e As MouseEventArgs) Handles picTrama_1.MouseClick, picTrama_2.MouseClick, picTrama_3.MouseClick
        Dim elPic As PictureBox
        Dim nIndex As Integer

        elPic = CType(sender, PictureBox)
        nIndex = getIndex(elPic.Name)
        Call clickEnTrama(nIndex)
    End Sub


    ''' <summary>
    ''' Only picTrama_1 has this handler, and the click before it has already made part 1 active. It
    ''' opens a modal sketch of that part and ignores the result.
    ''' </summary>
    Private Sub picTrama_1_MouseDoubleClick(sender As Object, e As MouseEventArgs) Handles picTrama_1.MouseDoubleClick
        Dim sTram As String

        sTram = "b" & sTrama(nFlag) & TRAMA_NULA & TRAMA_NULA
        Dim miTrama1 As New clsTrama(1, sTram)

        Dim miFrm As frmBocetoTrama

        miFrm = New frmBocetoTrama(miTrama1)

        If miFrm.ShowDialog(Me) = DialogResult.OK Then
        End If

        miFrm.Close()
        miFrm.Dispose()

        Me.BringToFront()

    End Sub


#End Region

#Region "MENÚ CONTEXTUAL"


    ''' <summary>
    ''' Item 1 cuts, item 2 copies and item 3 pastes. If the menu was opened over a part other than
    ''' the active one, that part is made active first, so the action applies to it.
    ''' </summary>
    Private Sub mnuPop_Click(sender As Object, e As EventArgs) Handles mnuPop_1.Click, mnuPop_2.Click, mnuPop_3.Click
        Dim mnuElegido As ToolStripMenuItem
        Dim nIndex As Integer
        Dim ObjName As String
        Dim nFlgPic As Integer

        mnuElegido = CType(sender, ToolStripMenuItem)
        nIndex = getIndex(mnuElegido.Name)

        If TypeOf mnuPop.SourceControl Is PictureBox Then
            ObjName = mnuPop.SourceControl.Name
            If ObjName.Contains("picTrama_") Then
                nFlgPic = getIndex(ObjName)
                'Hay que marcar la nueva trama ACTIVA
                If nFlgPic <> nFlag Then
                    Call clickEnTrama(nFlgPic)
                End If
                'entonces voy a ver qué es lo que me han dicho hacer
                Select Case nIndex
                    Case 1  'corte
                        sTramaCortaPega = sTrama(nFlag)
                        sTrama(nFlag) = TRAMA_NULA
                        Call actualizaTramaModificada()
                        Call actualizaControles()
                    Case 2  'copiar
                        sTramaCortaPega = sTrama(nFlag)
                    Case 3  'pegar
                        sTrama(nFlag) = sTramaCortaPega
                        ' Each copy or cut can be pasted once; pasting an emptied clipboard stores
                        ' TRAMA_NULA.
                        sTramaCortaPega = TRAMA_NULA
                        Call actualizaTramaModificada()
                        Call actualizaControles()
                End Select
            End If
        End If

    End Sub

    Private Sub mnuPop_Opening(sender As Object, e As CancelEventArgs) Handles mnuPop.Opening
        ' Checks the active part, not the part under the menu. Cut and copy are disabled while
        ' the active part is empty; paste is also enabled while the clipboard holds a part.
        Dim bHab As Boolean = Not sTrama(nFlag).Equals(TRAMA_NULA)


        mnuPop_1.Enabled = bHab
        mnuPop_2.Enabled = bHab
        mnuPop_3.Enabled = bHab Or Not sTramaCortaPega.Equals(TRAMA_NULA)
    End Sub

#End Region

#Region "CONTROLES GENERALES DEL FORMULARIO"

    ''' <summary>
    ''' While bOtraVezNo is set, the close is cancelled. Any other close not yet approved by
    ''' cerrarFormu is cancelled and passed to cerrarFormu(False), which prompts about changes and
    ''' sets the dialog result.
    ''' </summary>
    Private Sub frmHerramientas_FormClosing(sender As Object, e As FormClosingEventArgs) Handles Me.FormClosing
        If bOtraVezNo Then
            e.Cancel = True
            Exit Sub
        End If

        If bCerrarForm Then
        Else
            Call cerrarFormu(False)
            e.Cancel = True
            Exit Sub
        End If
    End Sub


    Private Sub frmHerramientas_Load(sender As Object, e As EventArgs) Handles Me.Load
        ' Must exist before Establecer_Idioma and iniFormu, which both set tooltips on it.
        elToolTip = New ToolTip()
        sIdioma = funGene.funDeclara.IdiomaDeLaLibreria
        Call Establecer_Idioma()

        With Me
            ' Centres the form on the primary screen; only the location is applied.
            .SetBounds((Screen.PrimaryScreen.Bounds.Width - .Width) \ 2, (Screen.PrimaryScreen.Bounds.Height - .Height) \ 2, 0, 0, BoundsSpecified.Location)
        End With

        ' Owner-draw fixed mode is what makes the DrawItem handlers paint the swatches.
        cmbDatos_1.DropDownStyle = ComboBoxStyle.DropDownList
        cmbDatos_1.DrawMode = DrawMode.OwnerDrawFixed

        cmbDatos_2.DropDownStyle = ComboBoxStyle.DropDownList
        cmbDatos_2.DrawMode = DrawMode.OwnerDrawFixed

        Call iniFormu()

        ' Enabled only after iniFormu, so the initial setup is not treated as edits.
        bMeMeto = True

        Call daButi()
    End Sub
#End Region

#Region "CONTROLES VARIOS"
    Private Sub optTipoTrama_Click(sender As Object, e As EventArgs) Handles optTipoTrama_1.Click, optTipoTrama_2.Click
        If bMeMeto Then
        End If
    End Sub

    ''' <summary>
    ''' Both radio buttons share this handler; only the one that becomes checked triggers a rebuild,
    ''' so one switch rebuilds once. The rebuild runs controlTramaAlternante, which may force option
    ''' 1 back on.
    ''' </summary>
    Private Sub optTipoTrama_1_CheckedChanged(sender As Object, e As EventArgs) Handles optTipoTrama_1.CheckedChanged, optTipoTrama_2.CheckedChanged
        Dim miElem As RadioButton
        Dim nIndex As Integer

        If bMeMeto Then
            miElem = CType(sender, RadioButton)
            nIndex = getIndex(miElem.Name)
            If miElem.Checked Then
                Call actualizaTramaModificada()
            End If
        End If
    End Sub

#End Region

    ''' <summary>
    ''' Raised by cerrarFormu after hiding the form, for both OK and Cancel.
    ''' </summary>
    Public Event QueMeCierro()

End Class
