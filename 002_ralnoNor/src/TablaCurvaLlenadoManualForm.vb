' Shows one aquifer's filling-curve table in an editable grid and lets the user browse, search,
' filter, extend and chart it. The table passed to the constructor is kept as the only table of
' midataset and is bound to the grid through its DefaultView, held in dv. Rellena_Datagridview
' rebinds the grid and rebuilds the column formats, the column menu and the search-field list, so
' it runs again after each change to the table's columns. The code reads columns by position:
' column 3 is the reserve, and piezometer level columns sit at even indices from 4, each followed
' by a companion whose name ends in "B". The navigation buttons, search boxes and row deletion all
' move the same CurrencyManager position and rewrite the "N de M" counter.
Imports funDeclara
Public Class TablaCurvaLlenadoManualForm
    ''' <summary>
    ''' Aquifer whose code and name appear in the window title and the picker caption, and whose
    ''' code filters the piezometer query.
    ''' </summary>
    Private C_acu As codigoConNombre
    ''' <summary>
    ''' ContentAlignment values are single bit flags, so OR-ing the three right-hand values gives a
    ''' mask; a non-zero And with it means "some right alignment". The next four masks group the top
    ''' row, bottom row, centre column and middle row in the same way.
    ''' </summary>
    Public Shared anyRight As Drawing.ContentAlignment = ContentAlignment.TopRight Or _
                                                        ContentAlignment.MiddleRight Or _
                                                        ContentAlignment.BottomRight
    Public Shared anyTop As Drawing.ContentAlignment = ContentAlignment.TopLeft Or _
                                                       ContentAlignment.TopCenter Or _
                                                       ContentAlignment.TopRight
    Public Shared anyBottom As Drawing.ContentAlignment = ContentAlignment.BottomLeft Or _
                                                          ContentAlignment.BottomCenter Or _
                                                          ContentAlignment.BottomRight
    Public Shared anyCenter As Drawing.ContentAlignment = ContentAlignment.TopCenter Or _
                                                          ContentAlignment.MiddleCenter Or _
                                                          ContentAlignment.BottomCenter
    Public Shared anyMiddle As Drawing.ContentAlignment = ContentAlignment.MiddleLeft Or _
                          ContentAlignment.MiddleCenter Or _
                          ContentAlignment.MiddleRight
    ''' <summary>
    ''' Date range and step in years that ToolStripButton3_Click walks when it averages piezometer
    ''' levels; each window starts at fecha_ini plus a multiple of temp_inc.
    ''' </summary>
    Private fecha_ini, fecha_fin As Date
    Private temp_inc As Integer
    Private dv As DataView
    ''' <summary>
    ''' Selects the column formats in Rellena_Datagridview and, when 1, the column-count checks
    ''' before the add-curve form opens; the table constructor sets 2.
    ''' </summary>
    Public tipocurva As Integer = 0
    ''' <summary>
    ''' Sheet, octant and point codes of the piezometer last picked in ToolStripButton3_Click; they
    ''' make up the name of the new column.
    ''' </summary>
    Public auxhoja, auxoct, auxtoma As String
    ''' <summary>
    ''' Column names last returned by the chart or delete dialogs.
    ''' </summary>
    Public nombrescol As New ArrayList
    Public midataset As New DataSet

    'funtcion para habilitar y deshabilitar columnas desde el menu contextual
    Public Sub cms_campo(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs)
        ' Handles MouseDown on each column item of the context menu, so any mouse button toggles
        ' it. The item's Tag holds the DataColumn ordinal set in Rellena_Datagridview, which only
        ' matches the grid column index while users cannot reorder columns, as the Load handler
        ' ensures.
        Dim menuitem As New ToolStripMenuItem
        menuitem = sender
        Dim columna As Integer = menuitem.Tag
        If menuitem.Checked Then
            DataGridView1.Columns(columna).Visible = False
            menuitem.Checked = False
        ElseIf Not menuitem.Checked Then
            DataGridView1.Columns(columna).Visible = True
            menuitem.Checked = True
        End If
    End Sub

    ''' <summary>
    ''' Sets neither C_acu nor any table, while the Load handler reads C_acu.codigo and
    ''' Rellena_Datagridview reads table 0.
    ''' </summary>
    Public Sub New()

        InitializeComponent()
    End Sub
    ' constructor
    ' lee campos de la tabla y los presenta en un formulario
    Public Sub New(ByVal mi_acu As codigoConNombre, ByVal tabla As DataTable)

        InitializeComponent()
        ' ToolStripButton3 is disposed so this mode shows no button for adding a piezometer
        ' column; the table becomes table 0 of midataset, which every other method reads.
        Me.C_acu = mi_acu
        tipocurva = 2
        ToolStripButton3.Dispose()
        midataset.Tables.Add(tabla)


    End Sub
    ''' <summary>
    ''' Binds the grid to the table's DefaultView with add, edit and delete allowed, then applies
    ''' the formats for tipocurva: in mode 1 the first two columns as day/month/year dates and
    ''' column 3 with three decimals, in mode 2 the first two with three decimals. The menus are
    ''' cleared before they are filled, so calling this again after columns change leaves no stale
    ''' entries.
    ''' </summary>
    Private Sub Rellena_Datagridview()

        dv = midataset.Tables(0).DefaultView
        dv.AllowDelete = True
        dv.AllowEdit = True
        dv.AllowNew = True
        DataGridView1.DataSource = dv

        Select Case tipocurva
            Case 1
                With DataGridView1
                    .Columns.Item(0).DefaultCellStyle.Format = "dd/MM/yyyy"
                    .Columns.Item(1).DefaultCellStyle.Format = "dd/MM/yyyy"
                    .Columns.Item(3).DefaultCellStyle.Format = "N3"
                End With
            Case 2
                With DataGridView1
                    .Columns.Item(0).DefaultCellStyle.Format = "N3"
                    .Columns.Item(1).DefaultCellStyle.Format = "N3"
                End With
            Case 3

        End Select

        ' rellena navegador de registro actual sobre total de registros
        Dim aux As CurrencyManager = DataGridView1.BindingContext(dv)
        ' The counter is one-based: position 0 of 12 rows reads "1 de 12".
        ToolStripTextBox1.Text = (aux.Position + 1).ToString & " de " & aux.Count.ToString

        ToolStripComboBox1.Items.Clear()
        ' para añadir los campos al control que filtra que campos buscar
        ContextMenuStrip1.Items.Clear()

        ' para ocultar y mostrar datsgrid
        For Each camp As DataColumn In midataset.Tables("latabla").Columns
            Dim temp As New ToolStripMenuItem(camp.ColumnName)
            temp.Checked = True
            ' The ordinal goes in Tag so cms_campo can find the grid column to hide or show.
            temp.Tag = camp.Ordinal
            ContextMenuStrip1.Items.Add(temp)
            AddHandler temp.MouseDown, AddressOf cms_campo
            ToolStripComboBox1.Items.Add(camp.ColumnName)
        Next
        ' para añadir linea de eliminar linea seleccionada
        ContextMenuStrip1.Items.Add(New ToolStripSeparator)
        ' The delete item follows a separator after the column items and calls eliminaLinea.
        Dim temp1 As New ToolStripMenuItem("Eliminar fila seleccionada")
        ContextMenuStrip1.Items.Add(temp1)
        AddHandler temp1.Click, AddressOf eliminaLinea
        ' Picks the first column as the search field; this raises TextChanged on the combo box,
        ' which clears the filter box.
        ToolStripComboBox1.SelectedIndex = 0
    End Sub


    ''' <summary>
    ''' Draws the frame of obj chosen by index, with frames laid side by side each obj.Width wide,
    ''' into r as a nine-slice: corners copied at their size, edges and middle stretched. gradient
    ''' holds the four edge margins; with all of them 0 the edge slices are empty and the middle
    ''' slice covers the frame. The branch depends on whether r is taller and/or wider than the
    ''' image.
    ''' </summary>
    Private Sub TekenAchtergrond(ByVal g As Graphics, ByVal obj As Image, ByVal r As Rectangle, ByVal index As Integer)
        If (obj Is Nothing) Then
            Return
        End If

        Dim width As Integer = obj.Width
        Dim gradient As Rectangle = Rectangle.FromLTRB(0, 0, 0, 0)
        Dim recsource As Rectangle
        Dim recdest As Rectangle

        ' Left edge of the chosen frame in the source image; index 1 starts at x = 0.
        Dim x1 As Integer = (index - 1) * width
        Dim x2 As Integer
        Dim y1 As Integer = 0
        Dim y2 As Integer
        x2 = r.Left
        y2 = r.Top

        If r.Height > obj.Height AndAlso r.Width <= width Then
            ' zet croppend bovenkant
            recsource = New Rectangle(x1, y1, width, gradient.Top)
            recdest = New Rectangle(x2, y2, r.Width, gradient.Top)
            g.DrawImage(obj, recdest, recsource, GraphicsUnit.Pixel)
            ' zet croppend midden
            recsource = New Rectangle(x1, y1 + gradient.Top, width, obj.Height - (gradient.Top - gradient.Bottom))
            recdest = New Rectangle(x2, y2 + gradient.Top, r.Width, r.Height - (gradient.Top - gradient.Bottom))

            ' With no top or bottom margin the middle source slice is one row shorter, the same
            ' trimming the third branch applies.
            If gradient.Top + gradient.Bottom = 0 Then
                recsource.Height -= 1
            End If
            g.DrawImage(obj, recdest, recsource, GraphicsUnit.Pixel)
            ' zet croppend onderkant
            recsource = New Rectangle(x1, y1 + (obj.Height - gradient.Bottom), width, gradient.Bottom)
            recdest = New Rectangle(x2, y2 + (r.Height - gradient.Bottom), r.Width, gradient.Bottom)
            g.DrawImage(obj, recdest, recsource, GraphicsUnit.Pixel)
        ElseIf r.Height <= obj.Height AndAlso r.Width > width Then
            ' zet croppend linkerdeel
            recsource = New Rectangle(x1, y1, gradient.Left, obj.Height)
            recdest = New Rectangle(x2, y2, gradient.Left, r.Height)
            g.DrawImage(obj, recdest, recsource, GraphicsUnit.Pixel)
            ' zet croppend midden
            recsource = New Rectangle(x1 + gradient.Left, y1, width - (gradient.Left - gradient.Right), obj.Height)
            recdest = New Rectangle(x2 + gradient.Left, y2, r.Width - (gradient.Left - gradient.Right), r.Height)
            g.DrawImage(obj, recdest, recsource, GraphicsUnit.Pixel)
            ' zet croppend rechterdeel
            recsource = New Rectangle(x1 + (width - gradient.Right), y1, gradient.Right, obj.Height)
            recdest = New Rectangle(x2 + (r.Width - gradient.Right), y2, gradient.Right, r.Height)
            g.DrawImage(obj, recdest, recsource, GraphicsUnit.Pixel)
        ElseIf r.Height <= obj.Height AndAlso r.Width <= width Then
            recsource = New Rectangle(((index - 1) * width), 0, width, obj.Height - 1)
            g.DrawImage(obj, New Rectangle(x2, y2, r.Width, r.Height), recsource, GraphicsUnit.Pixel)
        ElseIf r.Height > obj.Height AndAlso r.Width > width Then
            ' img 1 : linksboven
            recsource = New Rectangle(x1, y1, gradient.Left, gradient.Top)
            recdest = New Rectangle(x2, y2, gradient.Left, gradient.Top)
            g.DrawImage(obj, recdest, recsource, GraphicsUnit.Pixel)
            ' img 2 : linksonder
            recsource = New Rectangle(x1, y1 + (obj.Height - gradient.Bottom), gradient.Left, gradient.Bottom)
            recdest = New Rectangle(x2, y2 + (r.Height - gradient.Bottom), gradient.Left, gradient.Bottom)
            g.DrawImage(obj, recdest, recsource, GraphicsUnit.Pixel)
            ' img 3 : linksmidden
            recsource = New Rectangle(x1, y1 + gradient.Top, gradient.Left, obj.Height - (gradient.Top - gradient.Bottom))
            recdest = New Rectangle(x2, y2 + gradient.Top, gradient.Left, r.Height - (gradient.Top - gradient.Bottom))
            g.DrawImage(obj, recdest, recsource, GraphicsUnit.Pixel)
            ' img 4 : bovenmidden
            recsource = New Rectangle(x1 + gradient.Left, y1, width - (gradient.Left - gradient.Right), gradient.Top)
            recdest = New Rectangle(x2 + gradient.Left, y2, r.Width - (gradient.Left - gradient.Right), gradient.Top)
            g.DrawImage(obj, recdest, recsource, GraphicsUnit.Pixel)
            ' img 5 : rechtsboven
            recsource = New Rectangle(x1 + (width - gradient.Right), y1, gradient.Right, gradient.Top)
            recdest = New Rectangle(x2 + (r.Width - gradient.Right), y2, gradient.Right, gradient.Top)
            g.DrawImage(obj, recdest, recsource, GraphicsUnit.Pixel)
            ' img 6 : rechtsmidden
            recsource = New Rectangle(x1 + (width - gradient.Right), y1 + gradient.Top, gradient.Right, obj.Height - (gradient.Top - gradient.Bottom))
            recdest = New Rectangle(x2 + (r.Width - gradient.Right), y2 + gradient.Top, gradient.Right, r.Height - (gradient.Top - gradient.Bottom))
            g.DrawImage(obj, recdest, recsource, GraphicsUnit.Pixel)
            ' img 7 : rechtsonder
            recsource = New Rectangle(x1 + (width - gradient.Right), y1 + (obj.Height - gradient.Bottom), gradient.Right, gradient.Bottom)
            recdest = New Rectangle(x2 + (r.Width - gradient.Right), y2 + (r.Height - gradient.Bottom), gradient.Right, gradient.Bottom)
            g.DrawImage(obj, recdest, recsource, GraphicsUnit.Pixel)
            ' img 8 : onderkant
            recsource = New Rectangle(x1 + gradient.Left, y1 + (obj.Height - gradient.Bottom), width - (gradient.Left - gradient.Right), gradient.Bottom)
            recdest = New Rectangle(x2 + gradient.Left, y2 + (r.Height - gradient.Bottom), r.Width - (gradient.Left - gradient.Right), gradient.Bottom)
            g.DrawImage(obj, recdest, recsource, GraphicsUnit.Pixel)
            ' img 9 : middenmidden
            recsource = New Rectangle(x1 + gradient.Left, y1 + gradient.Top, width - (gradient.Left - gradient.Right), obj.Height - (gradient.Top - gradient.Bottom))
            recdest = New Rectangle(x2 + gradient.Left, y2 + gradient.Top, r.Width - (gradient.Left - gradient.Right), r.Height - (gradient.Top - gradient.Bottom))
            g.DrawImage(obj, recdest, recsource, GraphicsUnit.Pixel)
        End If
    End Sub

    ''' <summary>
    ''' Moves withinThis horizontally so a box of alignThis.Width sits left, centred or right, then
    ''' narrows it to that width. Centring: inside 100 pixels a 30-pixel text gives (70 + 1) / 2 =
    ''' 35.5, a Double that rounds to 36 when stored in the Integer X.
    ''' </summary>
    Private Function HAlignWithin(ByVal alignThis As Size, ByVal withinThis As Rectangle, ByVal align As ContentAlignment) As Rectangle
        If (((align And anyRight)) <> 0) Then
            withinThis.X += (withinThis.Width - alignThis.Width)
        ElseIf (((align And anyCenter)) <> 0) Then
            withinThis.X += (((withinThis.Width - alignThis.Width) + 1) / 2)
        End If
        withinThis.Width = alignThis.Width
        Return withinThis
    End Function

    ''' <summary>
    ''' Same as HAlignWithin on the vertical axis, using the bottom and middle masks.
    ''' </summary>
    Private Function VAlignWithin(ByVal alignThis As Size, ByVal withinThis As Rectangle, ByVal align As ContentAlignment) As Rectangle
        If (((align And anyBottom)) <> 0) Then
            withinThis.Y += (withinThis.Height - alignThis.Height)
        ElseIf (((align And anyMiddle)) <> 0) Then
            withinThis.Y += (((withinThis.Height - alignThis.Height) + 1) / 2)
        End If
        withinThis.Height = alignThis.Height
        Return withinThis
    End Function


    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click

    End Sub

    Private Sub DataGridView1_CellContentClick(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles DataGridView1.CellContentClick

        Dim posicion As Integer = 0
        Dim aux As CurrencyManager = DataGridView1.BindingContext.Item(dv)

    End Sub







    Private Sub DataGridView1_CellDoubleClick(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles DataGridView1.CellDoubleClick
        Dim hola As Integer = 0
    End Sub

    ''' <summary>
    ''' Paints column header cells (row index -1) itself: background image, centred text, then
    ''' border. Cells with no value, such as the top-left corner, are left to default painting by
    ''' the early exit.
    ''' </summary>
    Private Sub DataGridView1_CellPainting(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellPaintingEventArgs) Handles DataGridView1.CellPainting
        If e.Value Is Nothing Then Exit Sub

        If e.RowIndex = -1 Then
            Dim obj As Image = My.Resources.Header
            Me.TekenAchtergrond(e.Graphics, obj, e.CellBounds, 1)
            obj.Dispose()

            Dim SF As New StringFormat

            SF.HotkeyPrefix = Drawing.Text.HotkeyPrefix.Show


            ' The size is measured within the cell's bounds so wrapped text is measured at the
            ' height it will take.
            Dim stringSize As SizeF = e.Graphics.MeasureString( _
           e.Value.ToString, _
           Me.Font, _
           New SizeF(CType(e.CellBounds.Width, Single), CType(e.CellBounds.Height, Single)), _
           SF _
          )
            Dim textSize As Size = Size.Empty

            textSize = Size.Ceiling(stringSize)


            Dim workBounds As Rectangle = e.CellBounds
            workBounds.Inflate(-4, -4)
            Dim textBounds As Rectangle = e.CellBounds

            ' Both calls centre the text box within the full cell bounds, not within workBounds.
            textBounds = Me.HAlignWithin(textSize, textBounds, ContentAlignment.MiddleCenter)
            textBounds = Me.VAlignWithin(textSize, textBounds, ContentAlignment.MiddleCenter)


            SF.Dispose()
            SF = New StringFormat
            SF.HotkeyPrefix = Drawing.Text.HotkeyPrefix.Show


            Dim Br2 As Brush
            Br2 = New System.Drawing.SolidBrush(Color.FromArgb(21, 66, 139))
            e.Graphics.DrawString(e.Value.ToString, Me.Font, Br2, textBounds, SF)

            Br2.Dispose()
            SF.Dispose()


            ' Moved one pixel left and made one pixel shorter: DrawRectangle with a one-pixel pen
            ' covers Width + 1 by Height + 1 pixels, so this keeps the right and bottom lines
            ' inside this cell while the left line falls on the previous cell's right edge.
            Dim clip As New Rectangle(e.CellBounds.X - 1, e.CellBounds.Y, _
                e.CellBounds.Width, e.CellBounds.Height - 1)

            e.Graphics.DrawRectangle(Pens.LightSlateGray, clip)

            If e.Value Is Nothing AndAlso e.State = DataGridViewElementStates.None Then

            End If
            ' Marks the header cell as painted so the grid does not draw its default header over
            ' this one.
            e.Handled = True
        End If

    End Sub

    Private Sub DataGridView1_CellValidating(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellValidatingEventArgs) Handles DataGridView1.CellValidating


    End Sub

    ''' <summary>
    ''' Keeps the counter right when the current cell moves by mouse or keyboard.
    ''' </summary>
    Private Sub DataGridView1_CurrentCellChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles DataGridView1.CurrentCellChanged
        ' mira en que registro esta
        Dim aux As CurrencyManager = DataGridView1.BindingContext.Item(dv)
        ToolStripTextBox1.Text = (aux.Position + 1).ToString & " de " & aux.Count.ToString
    End Sub

    Private Sub DataGridView1_MouseClick(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles DataGridView1.MouseClick
        If e.Button = Windows.Forms.MouseButtons.Right Then
            ' The menu opens at the click point in grid coordinates, offering the column toggles
            ' and row deletion.
            ContextMenuStrip1.Show(DataGridView1, e.Location)

        End If
    End Sub


    'funcion para eliminar linea seleccionada
    Private Sub eliminaLinea(ByVal sender As Object, ByVal e As System.EventArgs)
        Dim aux As CurrencyManager = DataGridView1.BindingContext.Item(dv)
        If aux.Position < DataGridView1.Rows.Count - 1 Then
            DataGridView1.Rows.RemoveAt(aux.Position)
            If aux.Position > 0 Then
                aux.Position -= 1
                ToolStripTextBox1.Text = (aux.Position + 1).ToString & " de " & aux.Count.ToString
            End If
        End If

    End Sub

    ''' <summary>
    ''' Column reordering is turned off because the code reads columns by index: 3 as reserve and
    ''' the even indices from 4 as piezometers.
    ''' </summary>
    Private Sub TablaCurvaLlenadoManualForm_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Me.Text = Me.Text & " Cod. Acuífero " & C_acu.codigo
        DataGridView1.AlternatingRowsDefaultCellStyle.BackColor = Color.WhiteSmoke
        DataGridView1.AllowUserToOrderColumns = False
        Rellena_Datagridview()

    End Sub

    ' --------  pestaña tabla


    ' cargamos tabla con datos nuevos


    Private Sub ToolStripButton1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripButton1.Click


        ' In mode 1 a table with one piezometer has its level column and its "B" companion after
        ' the base columns, which gives 5 or 6 columns; fewer means none was added, more means
        ' several.
        If tipocurva = 1 And DataGridView1.Columns.Count < 5 Then
            MessageBox.Show("Antes de guardar la tabla ha de agregar un piezómetro asociado", "Atención", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            Exit Sub
        ElseIf tipocurva = 1 And DataGridView1.Columns.Count > 6 Then
            MessageBox.Show("Solo puede especificar un solo piezómetro, asegúrese de eliminar los no deseados.", "Atención", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            Exit Sub
        End If
        ' Opens the add-curve form with this window as owner and mode 2, without blocking this
        ' window.
        Dim formagreg As New AgregarCurvaLlenadoForm(Me.C_acu, Me, 2)
        Me.AddOwnedForm(formagreg)
        formagreg.Show()

    End Sub

    ''' <summary>
    ''' Charts the level of each piezometer the user picks against the reserve in column 3.
    ''' </summary>
    Private Sub ToolStripButton2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripButton2.Click
        '' genera vector para generar grafico
        DataGridView1.EndEdit()
        Dim resultado As Integer
        ' With only two columns there is no piezometer to chart, so nothing opens.
        If DataGridView1.Columns.Count = 2 Then
            resultado = 0
            Exit Sub

        End If

        Dim ventana As New AgregarGraficasForm
        Dim col As DataGridViewColumn
        For Each col In DataGridView1.Columns
            ' Offers only the level columns (even indices from 4), not their "B" companions.
            If col.Index >= 4 And col.Index Mod 2 = 0 Then
                ventana.ComboBox1.Items.Add(col.Name)
            End If
        Next

        ventana.ShowDialog()
        ' A dialog that returns no list means it was cancelled.
        If ventana.nombrescol Is Nothing Then ventana.Dispose() : Exit Sub

        nombrescol = ventana.nombrescol
        ventana.Dispose()

        ' Each chosen piezometer's level against the reserve (column 3), as the filling curves are
        ' drawn: reserve across, level up. Arrays are 1-based.
        Dim miGrafi As New funTrasero.clsGrafico With {.TipoDeSeries = funTrasero.funDeclara.Tipo_Serie.XY, .Nombre = "Curva de llenado"}
        miGrafi.TituloGrafico.Texto = Me.Text
        miGrafi.RotuloHorizontal = funGene.funExtensiones.ToUpperFirst(funHidro.funDeclara.APLI_HIDRO_ITEM_RESERVA) & " hm³"
        miGrafi.RotuloVertical = funGene.funExtensiones.ToUpperFirst(funHidro.funDeclara.APLI_HIDRO_ITEM_NIVEL) & " " & funHidro.funDeclara.APLI_HIDRO_UNIS_MSNM
        For Each sCol As String In nombrescol
            ' Each series starts with a point at (0, 0). Rows whose reserve or level is not
            ' numeric are skipped: rows with reserve 1.5 and level 320.2 followed by one with an
            ' empty level give the points (0, 0) and (1.5, 320.2).
            Dim aX As New List(Of Single)({0}), aY As New List(Of Single)({0})
            For Each fila As DataRow In midataset.Tables(0).Rows
                If IsNumeric(fila(3)) And IsNumeric(fila(sCol)) Then aX.Add(CSng(fila(3))) : aY.Add(CSng(fila(sCol)))
            Next
            Dim miSerie As New funTrasero.clsSerieDatosXY With {.Nombre = sCol}
            miSerie.insertarDatosVector(aX.ToArray, aY.ToArray, -1, -1)
            ' Each series is drawn as lines in a random colour.
            miGrafi.AddSerie(miSerie, funTrasero.funDeclara.Tipo_Representacion.Lineas, funGDI.colorAleatorio(False), 1, True, 1)
        Next
        Dim fGrafi As funTrasero.frmGrafico = funTrasero.frmGrafico.Instance(New funTrasero.clsProyectoTrasero(System.Reflection.Assembly.GetExecutingAssembly), miGrafi)
        ' Owned by this window: the chart's Cerrar activates its owner.
        Me.AddOwnedForm(fGrafi)
        fGrafi.Show()

    End Sub

    ''' <summary>
    ''' Adds a level column for a piezometer the user picks, filled with mean levels from the
    ''' database over windows of temp_inc years between fecha_ini and fecha_fin.
    ''' </summary>
    Private Sub ToolStripButton3_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripButton3.Click

        ' The picker fills piezoWork, which is then read for the sheet, octant and point codes
        ' once the modal dialog closes.
        Dim piezoWork As New funHidro.clsPuntoDalronia()
        Dim picopoza As New FormPiezometros(Me.C_acu.codigo, piezoWork)

        picopoza.Text = "Piezómetros disponibles del Acuífero " & Me.C_acu.codigo & " - " & C_acu.nombre
        picopoza.isVisor = True
        picopoza.ShowDialog()


        auxhoja = piezoWork.Hoja
        auxoct = piezoWork.Octante
        auxtoma = piezoWork.Punto

        ' Leaves without changes if nothing was picked, if any code is not numeric, or if the
        ' database connection check fails. The numeric checks are what let the three codes go into
        ' the query unquoted.
        If auxhoja = Nothing Or auxhoja = "" Then Exit Sub
        If Not IsNumeric(auxhoja) OrElse Not IsNumeric(auxoct) OrElse Not IsNumeric(auxtoma) Then Exit Sub
        If Not funDeclara.controlConexionBD() Then Exit Sub
        Dim fecha_actual As Date
        Dim curvaPozo As New CurvaLlenado(midataset.Tables(0))

        ' The column is named from the three codes, for sheet 12, octant 3 and point 45
        ' "12_3_45_msnm". The next two lines show that a "..._msnmB" column also exists by then;
        ' both are sized to their header text.
        curvaPozo.nueva_columna(auxhoja & "_" & auxoct & "_" & auxtoma & "_msnm")

        DataGridView1.Columns(auxhoja & "_" & auxoct & "_" & auxtoma & "_msnm").AutoSizeMode = DataGridViewAutoSizeColumnMode.ColumnHeader
        DataGridView1.Columns(auxhoja & "_" & auxoct & "_" & auxtoma & "_msnmB").AutoSizeMode = DataGridViewAutoSizeColumnMode.ColumnHeader

        fecha_actual = fecha_ini
        Dim fecha_ini_gris As Date = fecha_actual.AddYears(temp_inc)
        Dim SQL As String
        ' Windows run from fecha_actual to fecha_ini_gris, both inclusive, and the last end is
        ' clipped to fecha_fin. With a start of 1 Jan 2000, an end of 1 Jun 2005 and a step of 2
        ' years the windows are 2000–2002, 2002–2004 and 2004 to 1 Jun 2005; the loop then stops
        ' at 2006. A measurement dated on a shared boundary falls in two windows.
        Do While fecha_actual <= fecha_fin
            If fecha_ini_gris > fecha_fin Then
                fecha_ini_gris = fecha_fin
            End If
            ' Each row is one measurement's level, ground height Z less the depth PNP, for this
            ' aquifer and point within the window, in date order.
            SQL = "SELECT (TOMA.Z-IPA2.PNP) AS COTA, IPA1.C_HOJA, IPA1.C_OCT, IPA1.C_TOMA " & _
                   "FROM (IPA1 INNER JOIN IPA2 ON (IPA1.C_HOJA = IPA2.C_HOJA) AND (IPA1.C_OCT = IPA2.C_OCT) AND (IPA1.C_TOMA = IPA2.C_TOMA)) INNER JOIN TOMA ON (IPA1.C_HOJA = TOMA.C_HOJA) AND (IPA1.C_OCT = TOMA.C_OCT) AND (IPA1.C_TOMA = TOMA.C_TOMA) AND (IPA1.TIPO = TOMA.TIPO) " & _
                   "GROUP BY IPA2.FECHA, IPA1.C_ACU, TOMA.Z, IPA2.PNP, IPA1.C_HOJA, IPA1.C_OCT, IPA1.C_TOMA " & _
                   "HAVING (((IPA2.FECHA)>='" & fecha_actual.ToString & "' And (IPA2.FECHA)<='" & fecha_ini_gris.ToString & "') AND ((IPA1.C_ACU)='" & Replace(C_acu.codigo, "'", "''") & "') AND ((IPA1.C_HOJA)=" & auxhoja & ")   AND ((IPA1.C_OCT)=" & auxoct & ")  AND ((IPA1.C_TOMA)=" & auxtoma & ")) " & _
                   "ORDER BY IPA2.FECHA"
            Dim dataswork As DataSet = funAcaro.ejecutaSQL(SQL)
            If Not dataswork Is Nothing Then
                Dim cota_med, cota As Single
                cota = 0
                Dim conta As Integer
                conta = 0
                Dim filawork As DataRow
                For Each filawork In dataswork.Tables(0).Rows
                    cota = cota + CType(filawork.Item(0), Single)
                    conta = conta + 1
                Next
                ' An empty window gives 0 / 0, which is NaN for Single, so the check below skips
                ' it and the window adds no value.
                cota_med = cota / conta
                If Not Single.IsInfinity(cota_med) And _
                 Not Single.IsNaN(cota_med) And _
                 Not Single.IsNegativeInfinity(cota_med) And _
                 Not Single.IsPositiveInfinity(cota_med) _
                Then
                    ' Stores the window mean in the last column with the window's start and end
                    ' years.
                    curvaPozo.inserta_elemento_piezometria(cota_med, curvaPozo.Last_column_index(), fecha_actual.Year, fecha_ini_gris.Year)
                End If
            End If
            fecha_actual = fecha_actual.AddYears(temp_inc)
            fecha_ini_gris = fecha_ini_gris.AddYears(temp_inc)
        Loop

        ' Rebuilds formats and menus so the new columns appear in the column menu and the search
        ' list.
        Rellena_Datagridview()

    End Sub


    ''' <summary>
    ''' The four navigation buttons below move the binding position only when it is not already at
    ''' the limit they move toward, and refresh the counter only when it moved.
    ''' </summary>
    Private Sub ToolStripButton4_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripButton4.Click
        ' va a inicio
        Dim aux As CurrencyManager = DataGridView1.BindingContext.Item(dv)
        If aux.Position > 0 Then
            aux.Position = 0
            ToolStripTextBox1.Text = (aux.Position + 1).ToString & " de " & aux.Count.ToString

        End If
    End Sub

    Private Sub ToolStripButton5_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripButton5.Click
        ' registro anterior
        Dim aux As CurrencyManager = DataGridView1.BindingContext.Item(dv)
        If aux.Position > 0 Then
            aux.Position -= 1
            ToolStripTextBox1.Text = (aux.Position + 1).ToString & " de " & aux.Count.ToString

        End If
    End Sub

    Private Sub ToolStripButton6_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripButton6.Click
        ' registro siguiente
        Dim aux As CurrencyManager = DataGridView1.BindingContext.Item(dv)
        If aux.Position < aux.Count - 1 Then
            aux.Position += 1
            ToolStripTextBox1.Text = (aux.Position + 1).ToString & " de " & aux.Count.ToString
        End If
    End Sub

    Private Sub ToolStripButton7_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripButton7.Click
        ' registro final
        Dim aux As CurrencyManager = DataGridView1.BindingContext.Item(dv)
        If aux.Position < aux.Count - 1 Then
            aux.Position = aux.Count - 1
            ToolStripTextBox1.Text = (aux.Position + 1).ToString & " de " & aux.Count.ToString

        End If
    End Sub

    ''' <summary>
    ''' Searches forward from the row after the current one for the first value in the chosen field
    ''' that starts with the typed text, ignoring case. When the current row is the last grid row
    ''' nothing is skipped, so the search starts again from the top. With 10 rows and row 5 current,
    ''' rows 0 to 5 are skipped and the search starts at row 6.
    ''' </summary>
    Private Sub ToolStripButton8_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripButton8.Click
        ' buscar
        Dim fila As DataGridViewRow
        Dim campo As String
        For Each fila In DataGridView1.Rows()
            If fila.Index <= DataGridView1.CurrentRow.Index And DataGridView1.CurrentRow.Index <> DataGridView1.RowCount - 1 Then Continue For

            campo = ToolStripComboBox1.Text
            If campo = "" Or campo Is Nothing Then Exit Sub
            ' The typed text is a Like pattern, so ?, #, * and [ ] in it act as wildcards, not
            ' literal characters.
            If Convert.ToString(fila.Cells(campo).Value).ToUpper Like (ToolStripTextBox2.Text & "*").ToUpper Then
                ' posiciona
                DataGridView1.ClearSelection()
                fila.Selected = True
                DataGridView1.FirstDisplayedScrollingRowIndex = fila.Index
                Dim aux As CurrencyManager = DataGridView1.BindingContext.Item(dv)
                aux.Position = fila.Index
                ToolStripTextBox1.Text = (aux.Position + 1).ToString & " de " & aux.Count.ToString
                Exit For
            End If
        Next
    End Sub

    Private Sub ToolStripButton10_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripButton10.Click
        ' sale del formulario
        Owner.Show()
        Me.Dispose()
    End Sub

    ''' <summary>
    ''' Removes the piezometer level columns the user picks, each with its "B" companion, and then
    ''' rebuilds the grid.
    ''' </summary>
    Private Sub ToolStripButton11_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripButton11.Click
        Dim formulario_eliminar As New EliminarColumnaTablaLlenado
        Dim columna As DataGridViewColumn
        For Each columna In DataGridView1.Columns
            If columna.Index >= 4 And columna.Index Mod 2 = 0 Then
                formulario_eliminar.ComboBox1.Items.Add(columna.Name)
            End If
        Next

        formulario_eliminar.ShowDialog()
        If formulario_eliminar.nombrescol Is Nothing Then formulario_eliminar.Dispose() : Exit Sub
        nombrescol = formulario_eliminar.nombrescol
        formulario_eliminar.Dispose()
        For Each cadena_columnas As String In nombrescol
            ' A failed removal is ignored. If the level column itself cannot be removed, the
            ' exception skips the removal of its companion.
            Try
                midataset.Tables(0).Columns.Remove(cadena_columnas)
                midataset.Tables(0).Columns.Remove(cadena_columnas & "B")
            Catch Ex As Exception

            End Try

        Next

        Rellena_Datagridview()

    End Sub

    ''' <summary>
    ''' Clearing the filter box raises its TextChanged, which drops the filter for non-text columns
    ''' or sets a match-all prefix filter for text columns, so a filter is never applied to the
    ''' wrong field.
    ''' </summary>
    Private Sub ToolStripComboBox1_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripComboBox1.TextChanged
        ToolStripTextBox3.Clear()
    End Sub


    ''' <summary>
    ''' Unlike ToolStripButton8, each keystroke scans from the first row and stops at the first
    ''' prefix match.
    ''' </summary>
    Private Sub ToolStripTextBox2_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripTextBox2.TextChanged
        '  busca mientras va escribiendo
        Try
            Dim fila As DataGridViewRow
            Dim campo As String
            For Each fila In DataGridView1.Rows()
                campo = ToolStripComboBox1.Text
                If campo = "" Or campo Is Nothing Then Exit Sub
                ' Any exception, such as a field name that is not a column, ends the search for
                ' this keystroke without a message.
                If Convert.ToString(fila.Cells(campo).Value).ToUpper Like (ToolStripTextBox2.Text & "*").ToUpper Then

                    DataGridView1.ClearSelection()
                    fila.Selected = True
                    DataGridView1.FirstDisplayedScrollingRowIndex = fila.Index
                    Dim aux As CurrencyManager = DataGridView1.BindingContext.Item(dv)
                    aux.Position = fila.Index
                    ToolStripTextBox1.Text = (aux.Position + 1).ToString & " de " & aux.Count.ToString
                    Exit For
                End If
            Next
        Catch
        End Try
    End Sub

    ''' <summary>
    ''' Builds the DataView row filter for the chosen field. Text columns get a prefix LIKE; other
    ''' types get equality with the typed text, so for a numeric column nivel, typing 12 gives
    ''' "[nivel] = 12". Empty text on a non-text column leaves the filter empty, which shows every
    ''' row.
    ''' </summary>
    Private Sub ToolStripTextBox3_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripTextBox3.TextChanged
        ' filtrado de datos
        Dim filtro As String = ""
        ' Leaves without changes when the combo text is not a column of the table.
        If dv.Table.Columns(ToolStripComboBox1.Text) Is Nothing Then Exit Sub
        If dv.Table.Columns(ToolStripComboBox1.Text).DataType.Name.ToLower = "string" Then
            filtro = "[" + ToolStripComboBox1.Text + "] like '" + ToolStripTextBox3.Text + "%'"
        ElseIf ToolStripTextBox3.Text.Trim().Length > 0 Then
            filtro = "[" + ToolStripComboBox1.Text + "] = " + ToolStripTextBox3.Text
        End If
        ' An expression DataView cannot parse, such as letters typed for a numeric field, raises
        ' an exception that is ignored, so the previous filter stays.
        Try
            dv.RowFilter = filtro
        Catch ex As Exception

        End Try


    End Sub
End Class
