' Dialog for choosing a UTM rectangle with four spinners, while a picture box draws it against two
' reference rectangles: a polygon's extent and the current view. The constructor, or the shared
' Instance accessor, stores the three input rectangles. Load sets the language texts, then
' iniFormu rounds all three into integer bounds, sets the spinner limits and values and draws
' once; only after that does bMeMeto let spinner events through. Each spinner change or zoom
' button redraws through dibujaPic, which also copies the spinner values into xMin..yMax, the
' fields GeoRectangulo returns. Accept, Cancel and the window close box all go through
' btnAceptar_Click, which sets DialogResult and hides the form.
Option Strict On
Option Explicit On

Public Class frmSelMarcoUTM
    Inherits braraZo.ctlFormRelleno
    ''' <summary>
    ''' Inputs kept from construction: the view, the polygon extent and the starting selection;
    ''' iniFormu reads them once, at Load.
    ''' </summary>
    Private miVista As clsVista
    Private miPoligono, miSeleccion As funGene.clsGeoRectangulo
    ''' <summary>
    ''' 1 fits the drawing to the view bounds; any other value (2 from btnMapa_2) fits it to the
    ''' union of the polygon and the selection.
    ''' </summary>
    Private nZoomVista As Byte = 1
    Private sHuso As String
    ''' <summary>
    ''' Kept in step with the spinners by dibujaPic: xMin from NumericUpDown_4, yMin from _1, xMax
    ''' from _2, yMax from _3.
    ''' </summary>
    Private xMin, yMin, xMax, yMax As Integer '///marco UTM
    Private xMinVista, yMinVista, xMaxVista, yMaxVista As Integer '///Vista redondeada para arriba o abajo
    Private xMinPoli, yMinPoli, xMaxPoli, yMaxPoli As Integer '///Poligono redondeado para arriba o abajo
    ''' <summary>
    ''' bMeMeto stays False until setup has finished, so spinner events during iniFormu neither
    ''' redraw nor mark changes; bCerrarForm tells FormClosing that a button has already settled the
    ''' result.
    ''' </summary>
    Private bMeMeto, bCerrarForm As Boolean
    ''' <summary>
    ''' Set when a close must be refused, such as choosing Cancel in the unsaved-changes prompt;
    ''' FormClosing then cancels the close.
    ''' </summary>
    Private bOtraVezNo As Boolean = False
    ''' <summary>
    ''' True once the user edits a spinner after setup; only then does Cancel ask before discarding.
    ''' </summary>
    Private bHayCambios As Boolean
    Private elToolTip As ToolTip

    Private sIdioma As String = "es-ES"

    ''' <summary>
    ''' Selection as last read from the spinners by dibujaPic; it is all zeros until Load has run.
    ''' </summary>
    Public ReadOnly Property GeoRectangulo() As funGene.clsGeoRectangulo
        Get
            Return New funGene.clsGeoRectangulo(xMin, yMin, xMax, yMax)
        End Get
    End Property

    Public Sub New(ByVal Vista As clsVista, ByVal elPoligono As funGene.clsGeoRectangulo, ByVal laSeleccion As funGene.clsGeoRectangulo)

        ' Llamada necesaria para el diseñador.
        InitializeComponent()

        miVista = Vista
        miPoligono = elPoligono
        miSeleccion = laSeleccion
    End Sub

    Private Shared ChildInstance As frmSelMarcoUTM = Nothing

    ''' <summary>
    ''' Reuses the live instance if one exists and is not disposed; in that case the new arguments
    ''' are ignored and the form keeps the rectangles it was created with.
    ''' </summary>
    Public Shared Function Instance(ByVal Vista As clsVista, ByVal elPoligono As funGene.clsGeoRectangulo, ByVal laSeleccion As funGene.clsGeoRectangulo) As frmSelMarcoUTM
        If ChildInstance Is Nothing OrElse ChildInstance.IsDisposed Then
            ChildInstance = New frmSelMarcoUTM(Vista, elPoligono, laSeleccion)
        End If
        ChildInstance.BringToFront()
        Return ChildInstance
    End Function

    Private Sub Establecer_Idioma()
        Dim manRM As System.Resources.ResourceManager

        Try
            manRM = New System.Resources.ResourceManager(GetType(frmSelMarcoUTM))
            ' Changes the UI culture of the calling thread, not just of this form, so resource
            ' lookups resolve to sIdioma.
            System.Threading.Thread.CurrentThread.CurrentUICulture = New System.Globalization.CultureInfo(Me.sIdioma)

            With manRM
                Me.Text = .GetString("titulo")
                Me.btnAceptar_1.Text = "&" & funGene.funDeclara.APLI_GENE_ITEM_ACEPTAR
                Me.btnAceptar_0.Text = "&" & funGene.funDeclara.APLI_GENE_ITEM_CANCELAR

                Me.elToolTip.SetToolTip(Me.btnAceptar_1, funGene.funDeclara.APLI_GENE_ITEM_ACEPTAR)
                Me.elToolTip.SetToolTip(Me.btnAceptar_0, funGene.funDeclara.APLI_GENE_ITEM_CANCELAR)

                Me.lblInfo.Text = .GetString("l_1")
                Me.elToolTip.SetToolTip(Me.btnMapa_1, .GetString("tool_1"))
                Me.elToolTip.SetToolTip(Me.btnMapa_2, .GetString("tool_2"))
                Me.grp_1.Text = .GetString("g_1")
                Me.grp_2.Text = .GetString("g_2")
                Me.grp_3.Text = .GetString("g_3")

                Me.sHuso = .GetString("huso")
                Me.lblHuso_1.Text = "(" & Me.sHuso & " 30)"
                Me.lblHuso_2.Text = "(" & Me.sHuso & " 30)"
                Me.lblHuso_3.Text = "(" & Me.sHuso & " 30)"
            End With
        Catch ex As Exception
            ' A failure at any step, such as a missing resource set for the culture, is reported
            ' here and leaves the remaining texts unset.
            funGene.funDeclara.idiomaError(Me.sIdioma)
        End Try
    End Sub

    ''' <summary>
    ''' Enables Accept and reports whether accepting is allowed; btnAceptar_Click keeps the form
    ''' open on a False result. With the value fixed at True, Accept is always enabled.
    ''' </summary>
    Public Function DaButi() As Boolean
        Dim buti As Boolean = True
        Me.btnAceptar_1.Enabled = buti
        Return buti
    End Function

    ''' <summary>
    ''' Reads the spinners into the selection fields, picks the extent to show, fits it to the
    ''' picture frame, then draws the polygon, view and selection outlines in the colours of their
    ''' legend labels and updates the selection labels.
    ''' </summary>
    Private Sub dibujaPic()
        xMin = CInt(NumericUpDown_4.Value)
        yMin = CInt(NumericUpDown_1.Value)
        xMax = CInt(NumericUpDown_2.Value)
        yMax = CInt(NumericUpDown_3.Value)

        Dim rectFrom As RectangleF
        Dim aG As funGene.clsGeoRectangulo
        Dim gr1 As Graphics
        Dim cachito As Drawing.Bitmap
        Dim pp, ppVista, ppMark As Pen
        Dim marcoPic As RectangleF
        Dim anchoVista, altoVista, leftVista, topVista, ancho, alto, _
            left, top, a2, a1, x, z, y, zz, leftPoli, topPoli As Single

        ' Zoom 1 shows the whole view; otherwise the extent is the union of the rounded polygon
        ' and the selection, so both stay visible.
        If nZoomVista = 1 Then
            x = xMinVista
            zz = yMinVista

            y = xMaxVista
            a2 = yMaxVista
        Else
            x = funGene.funMates.fMin(xMinPoli, xMin)
            zz = funGene.funMates.fMin(yMinPoli, yMin)

            y = funGene.funMates.fMax(xMaxPoli, xMax)
            a2 = funGene.funMates.fMax(yMaxPoli, yMax)
        End If

        pp = New Pen(lblUTM_11.BackColor, 2)
        ppVista = New Pen(lblUTM_21.BackColor, 2)
        ppMark = New Pen(lblUTM_31.BackColor, 2)

        ' Frame with a one-pixel margin on each side; every rectangle is placed relative to it.
        marcoPic = New RectangleF(1, 1, Me.picPan.Width - 2, Me.picPan.Height - 2)
        ' aG is the extent returned by funVistas.ajustaAreaMapa for this frame; its width and
        ' height set the scale for the rest of the method.
        aG = funVistas.ajustaAreaMapa(marcoPic, New funGene.clsGeoRectangulo(x, zz, y, a2))

        anchoVista = aG.xMax - aG.xMin
        altoVista = aG.yMax - aG.yMin

        leftVista = marcoPic.Left
        topVista = marcoPic.Top

        cachito = New Bitmap(Me.picPan.Width, Me.picPan.Height)
        gr1 = funGDI.funGDI.preparaLienzo(cachito, False)
        gr1.Clear(Me.picPan.BackColor)

        ' The locals are reused as scratch from here: a1, z, a2, x hold xMin, yMin, xMax, yMax of
        ' the rectangle being drawn.
        a1 = xMinPoli
        z = yMinPoli
        a2 = xMaxPoli
        x = yMaxPoli

        ' Screen x grows with easting: frame left + (X - aG.xMin) * frame width / extent width.
        ' Example: left 1, width 200, aG.xMin 400000, extent width 1000 and X 400500 give 1 + 500
        ' * 200 / 1000 = 101.
        leftPoli = leftVista + CSng((a1 - aG.xMin) * marcoPic.Width / anchoVista)
        ' Screen y is flipped because northing grows upward, so the top edge comes from the
        ' maximum northing. Example: top 1, height 200, aG.yMin 4000000, extent height 1000 and Y
        ' 4000250 give 1 + 200 - 250 * 200 / 1000 = 151.
        topPoli = topVista + CSng((marcoPic.Height) - _
            (x - aG.yMin) * marcoPic.Height / altoVista)

        left = leftVista + CSng((a2 - aG.xMin) * marcoPic.Width / anchoVista)
        top = topVista + CSng((marcoPic.Height) - _
            (z - aG.yMin) * marcoPic.Height / altoVista)

        ' Width and height are positive only while the maximum exceeds the minimum.
        ancho = left - leftPoli
        alto = top - topPoli

        rectFrom = New RectangleF(leftPoli, topPoli, _
            ancho, alto)
        ' Polygon outline, in the colour of lblUTM_11.
        funGDI.funGDI.pintaRectangulo(gr1, rectFrom, pp, Nothing)

        a1 = xMinVista
        z = yMinVista
        a2 = xMaxVista
        x = yMaxVista

        leftPoli = leftVista + CSng((a1 - aG.xMin) * marcoPic.Width / anchoVista)
        topPoli = topVista + CSng((marcoPic.Height) - _
            (x - aG.yMin) * marcoPic.Height / altoVista)

        left = leftVista + CSng((a2 - aG.xMin) * marcoPic.Width / anchoVista)
        top = topVista + CSng((marcoPic.Height) - _
            (z - aG.yMin) * marcoPic.Height / altoVista)

        ancho = left - leftPoli
        alto = top - topPoli

        rectFrom = New RectangleF(leftPoli, topPoli, ancho, alto)
        ' View outline, in the colour of lblUTM_21.
        funGDI.funGDI.pintaRectangulo(gr1, rectFrom, ppVista, Nothing)

        a1 = xMin
        z = yMin
        a2 = xMax
        x = yMax

        leftPoli = leftVista + CSng((a1 - aG.xMin) * marcoPic.Width / anchoVista)
        topPoli = topVista + CSng((marcoPic.Height) - _
            (x - aG.yMin) * marcoPic.Height / altoVista)

        left = leftVista + CSng((a2 - aG.xMin) * marcoPic.Width / anchoVista)
        top = topVista + CSng((marcoPic.Height) - _
            (z - aG.yMin) * marcoPic.Height / altoVista)

        ancho = left - leftPoli
        alto = top - topPoli

        rectFrom = New RectangleF(leftPoli, topPoli, ancho, alto)
        ' Selection outline, in the colour of lblUTM_31.
        funGDI.funGDI.pintaRectangulo(gr1, rectFrom, ppMark, Nothing)

        ' Same label order as the polygon and view groups: maximum easting, maximum northing,
        ' minimum easting, minimum northing.
        Me.lblUTM_31.Text = a2.ToString
        Me.lblUTM_32.Text = x.ToString
        Me.lblUTM_33.Text = a1.ToString
        Me.lblUTM_34.Text = z.ToString
        Me.lblHuso_3.Text = Me.sHuso & " 30"

        ' The off-screen bitmap, rebuilt on every redraw, is handed to funGDI.funGDI.cierraLienzo
        ' to show in picPan.
        funGDI.funGDI.cierraLienzo(Me.picPan, cachito, True)

        pp.Dispose()
        ppVista.Dispose()
        ppMark.Dispose()
        Me.DaButi()
    End Sub

    ''' <summary>
    ''' Rounds the three input rectangles with funGene.funMates.ajusta (mode 2 for minimums, 1 for
    ''' maximums, matching the field notes on rounding down or up), fills the polygon and view
    ''' labels, configures the four spinners and draws the first preview.
    ''' </summary>
    Private Sub iniFormu()
        xMinPoli = funGene.funMates.ajusta(CByte(2), CInt(Me.miPoligono.xMin), 1)
        yMinPoli = funGene.funMates.ajusta(CByte(2), CInt(Me.miPoligono.yMin), 1)
        xMaxPoli = funGene.funMates.ajusta(CByte(1), CInt(Me.miPoligono.xMax), 1)
        yMaxPoli = funGene.funMates.ajusta(CByte(1), CInt(Me.miPoligono.yMax), 1)

        Me.lblUTM_11.Text = xMaxPoli.ToString
        Me.lblUTM_12.Text = yMaxPoli.ToString
        Me.lblUTM_13.Text = xMinPoli.ToString
        Me.lblUTM_14.Text = yMinPoli.ToString
        Me.lblHuso_1.Text = Me.sHuso & " 30"

        xMinVista = funGene.funMates.ajusta(CByte(2), CInt(Me.miVista.xMin), 1)
        yMinVista = funGene.funMates.ajusta(CByte(2), CInt(Me.miVista.yMin), 1)
        xMaxVista = funGene.funMates.ajusta(CByte(1), CInt(Me.miVista.xMax), 1)
        yMaxVista = funGene.funMates.ajusta(CByte(1), CInt(Me.miVista.yMax), 1)

        Me.lblUTM_21.Text = xMaxVista.ToString
        Me.lblUTM_22.Text = yMaxVista.ToString
        Me.lblUTM_23.Text = xMinVista.ToString
        Me.lblUTM_24.Text = yMinVista.ToString
        Me.lblHuso_2.Text = Me.sHuso & " 30"

        xMin = funGene.funMates.ajusta(CByte(2), CInt(Me.miSeleccion.xMin), 1)
        yMin = funGene.funMates.ajusta(CByte(2), CInt(Me.miSeleccion.yMin), 1)
        xMax = funGene.funMates.ajusta(CByte(1), CInt(Me.miSeleccion.xMax), 1)
        yMax = funGene.funMates.ajusta(CByte(1), CInt(Me.miSeleccion.yMax), 1)

        Me.lblHuso_3.Text = Me.sHuso & " 30"

        ' Step spinner: 1 to 1000, starting at 10, copied into the Increment of the four edge
        ' spinners.
        Me.NumericUpDown_5.Minimum = 1
        Me.NumericUpDown_5.Maximum = 1000
        Me.NumericUpDown_5.Value = 10

        ' Each minimum edge may move from the view bound up to 5 units short of the polygon's
        ' opposite edge; for example yMin spans yMinVista to yMaxPoli - 5. NumericUpDown rejects a
        ' Value outside Minimum..Maximum with an exception, so the rounded selection must already
        ' lie in these ranges.
        Me.NumericUpDown_1.Minimum = CDec(Me.yMinVista)
        Me.NumericUpDown_1.Maximum = Me.yMaxPoli - 5
        Me.NumericUpDown_1.Value = CDec(Me.yMin)
        Me.NumericUpDown_1.Increment = NumericUpDown_5.Value

        Me.NumericUpDown_4.Minimum = CDec(Me.xMinVista)
        Me.NumericUpDown_4.Maximum = Me.xMaxPoli - 5
        Me.NumericUpDown_4.Value = CDec(Me.xMin)
        Me.NumericUpDown_4.Increment = NumericUpDown_5.Value

        ' Maximum edges mirror this: from 5 units past the polygon's minimum up to the view's
        ' maximum.
        Me.NumericUpDown_3.Minimum = Me.yMinPoli + 5
        Me.NumericUpDown_3.Maximum = CDec(Me.yMaxVista)
        Me.NumericUpDown_3.Value = CDec(Me.yMax)
        Me.NumericUpDown_3.Increment = NumericUpDown_5.Value

        Me.NumericUpDown_2.Minimum = Me.xMinPoli + 5
        Me.NumericUpDown_2.Maximum = CDec(Me.xMaxVista)
        Me.NumericUpDown_2.Value = CDec(Me.xMax)
        Me.NumericUpDown_2.Increment = NumericUpDown_5.Value

        ' Explicit draw because bMeMeto is still False, so the Value assignments above did not
        ' trigger dibujaPic; bHayCambios is cleared afterwards so setup does not count as an edit.
        Me.dibujaPic()
        bHayCambios = False
    End Sub

    Private Sub btnAceptar_Click(ByVal sender As System.Object, _
            ByVal e As System.EventArgs) Handles btnAceptar_0.Click, btnAceptar_1.Click

        Dim miBoton As Button
        Dim cual As Integer
        Dim buti As Boolean

        miBoton = CType(sender, Button)
        ' The index derived from the button name selects the action: 1 is Accept, any other value
        ' Cancel.
        cual = funGene.funMisce.getIndex(miBoton.Name)
        buti = True
        ' Cleared first so a refusal left by an earlier click does not block this close.
        bOtraVezNo = False

        '///Aceptar
        If cual = 1 Then
            buti = Me.DaButi
            If buti Then
                bCerrarForm = True
                Me.DialogResult = Windows.Forms.DialogResult.OK
            Else
                bOtraVezNo = True
                Return
            End If
        Else
            ' Unsaved edits prompt Yes/No/Cancel: Yes accepts by re-entering this handler as
            ' btnAceptar_1, No falls through to discard, and Cancel sets bOtraVezNo so the form
            ' stays open.
            If bHayCambios Then
                Dim frm As Windows.Forms.DialogResult

                frm = MessageBox.Show(funGene.funDeclara.APLI_GENE_AVISO93 & "." & vbCrLf & _
                        funGene.funDeclara.APLI_GENE_AVISO80_1, _
                                            funGene.funDeclara.APLI_GENE_ITEM_CONFIRMAR, _
                                            MessageBoxButtons.YesNoCancel, _
                                            MessageBoxIcon.Information, _
                                            MessageBoxDefaultButton.Button1)

                If frm = Windows.Forms.DialogResult.Yes Then
                    btnAceptar_Click(btnAceptar_1, e)
                    Return
                Else
                    If frm = Windows.Forms.DialogResult.Cancel Then
                        bOtraVezNo = True
                        Return
                    End If
                End If
            End If

            bCerrarForm = True
            Me.DialogResult = Windows.Forms.DialogResult.Cancel
        End If

        ' Hiding rather than closing keeps the instance alive, so Instance can return it again and
        ' GeoRectangulo stays readable.
        Me.Hide()
    End Sub

    Private Sub btnMapa_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnMapa_1.Click, btnMapa_2.Click
        Dim miBoton As Button
        Dim cual As Integer

        miBoton = CType(sender, Button)
        cual = funGene.funMisce.getIndex(miBoton.Name)

        ' btnMapa_1 sets zoom 1 (view extent), btnMapa_2 zoom 2 (polygon plus selection), as read
        ' by dibujaPic.
        nZoomVista = CByte(cual)
        Me.dibujaPic()
    End Sub

    ''' <summary>
    ''' A refusal flagged in bOtraVezNo blocks the close. A close not started by the buttons, such
    ''' as the window's close box, is routed through the Cancel path and the close itself is
    ''' cancelled, so the form ends up hidden, not closed.
    ''' </summary>
    Private Sub frmHerramientas_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        If bOtraVezNo Then
            e.Cancel = True
            Return
        End If

        If bCerrarForm = False Then
            btnAceptar_Click(btnAceptar_0, New System.EventArgs)
            e.Cancel = True
        End If
    End Sub

    Private Sub frmHerramientas_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load
        ' The tooltip must exist before Establecer_Idioma, which assigns tooltip texts.
        Me.elToolTip = New ToolTip
        Me.sIdioma = funGene.funDeclara.IdiomaDeLaLibreria

        Establecer_Idioma()
        ' Centres the form on the primary screen; only X and Y are applied, so the size given as
        ' 0, 0 is ignored.
        Me.SetBounds((Screen.PrimaryScreen.Bounds.Width - Me.Width) \ 2, _
            (Screen.PrimaryScreen.Bounds.Height - Me.Height) \ 2, 0, 0, _
            BoundsSpecified.X Or BoundsSpecified.Y)

        Me.iniFormu()
        ' Spinner events are honoured only from here on, after iniFormu has set every spinner.
        bMeMeto = True

        Me.DaButi()
    End Sub

    Private Sub NumericUpDown_ValueChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles NumericUpDown_1.ValueChanged, NumericUpDown_2.ValueChanged, NumericUpDown_3.ValueChanged, NumericUpDown_4.ValueChanged

        Dim milbl As NumericUpDown
        Dim identif As Integer

        ' Ignored until Load finishes setup.
        If bMeMeto Then
            milbl = CType(sender, NumericUpDown)
            identif = funGene.funMisce.getIndex(milbl.Name)
            bHayCambios = True
            Me.dibujaPic()
        End If
    End Sub

    ''' <summary>
    ''' Keeps the step of the four edge spinners equal to the step spinner.
    ''' </summary>
    Private Sub NumericUpDown_5_ValueChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles NumericUpDown_5.ValueChanged
        Me.NumericUpDown_1.Increment = Me.NumericUpDown_5.Value
        Me.NumericUpDown_2.Increment = Me.NumericUpDown_5.Value
        Me.NumericUpDown_3.Increment = Me.NumericUpDown_5.Value
        Me.NumericUpDown_4.Increment = Me.NumericUpDown_5.Value
    End Sub
End Class
