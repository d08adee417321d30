' Shows the first table of a DataSet in a read-only DataGridView and lets the user move through,
' search and filter its rows. Loading binds the table's default view to the grid. It also builds
' one checked context-menu item per column for hiding or showing it, and fills the field combo box
' that both the search and the filter read. Record movement goes through the CurrencyManager that
' the grid's binding context keeps for that view, so the "n de m" counter and the grid's current
' row stay in step. Column headers are painted by hand with a stretched background image, centered
' caption and thin border.
Imports System.Drawing.Drawing2D
Imports System.Data.OleDb
Public Class MuestraTablaForm
    ''' <summary>
    ''' Masks of ContentAlignment flags sharing a side or axis; AND-ing an alignment with one of
    ''' them is nonzero when the alignment belongs to that group, e.g. MiddleRight And anyRight is
    ''' nonzero while MiddleCenter And anyRight is zero.
    ''' </summary>
    Public Shared anyRight As ContentAlignment = _
        ContentAlignment.TopRight Or _
        ContentAlignment.MiddleRight Or _
        ContentAlignment.BottomRight
    Public Shared anyTop As ContentAlignment = _
        ContentAlignment.TopLeft Or _
        ContentAlignment.TopCenter Or _
        ContentAlignment.TopRight
    Public Shared anyBottom As ContentAlignment = _
        ContentAlignment.BottomLeft Or _
        ContentAlignment.BottomCenter Or _
        ContentAlignment.BottomRight
    Public Shared anyCenter As ContentAlignment = _
        ContentAlignment.TopCenter Or _
        ContentAlignment.MiddleCenter Or _
        ContentAlignment.BottomCenter
    Public Shared anyMiddle As ContentAlignment = _
        ContentAlignment.MiddleLeft Or _
        ContentAlignment.MiddleCenter Or _
        ContentAlignment.MiddleRight
    ''' <summary>
    ''' Leaves midataset as the empty DataSet from its initializer, so a caller must give it a table
    ''' before the form loads; otherwise Tables(0) fails in Rellena_Datagridview.
    ''' </summary>
    Public Sub New()

        ' Llamada necesaria para el diseñador.
        InitializeComponent()

        ' Agregue cualquier inicialización después de la llamada a InitializeComponent().
    End Sub
    ''' <summary>
    ''' Only the first table of the given DataSet is ever shown.
    ''' </summary>
    Public Sub New(ByVal undataset As DataSet)

        ' Llamada necesaria para el diseñador.
        InitializeComponent()
        midataset = undataset
        ' Agregue cualquier inicialización después de la llamada a InitializeComponent().
    End Sub
    ''' <summary>
    ''' The grid's data source; also the key for every CurrencyManager lookup and the target of the
    ''' row filter.
    ''' </summary>
    Private dv As DataView
    Public midataset As New DataSet
    ''' <summary>
    ''' Attached to MouseDown of each column item built in Rellena_Datagridview, it flips the item's
    ''' check mark together with the visibility of the grid column whose index is in the item's Tag.
    ''' </summary>
    Public Sub cms_campo(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs)
        Dim ts As New ToolStripMenuItem
        ts = CType(sender, ToolStripMenuItem)
        ' Tag holds the table column ordinal, used directly as the grid column index.
        Dim indice As Integer = CInt(ts.Tag)
        If ts.Checked Then
            DataGridView1.Columns(indice).Visible = False
            ts.Checked = False
        ElseIf Not ts.Checked Then
            DataGridView1.Columns(indice).Visible = True
            ts.Checked = True
        End If
    End Sub
    ''' <summary>
    ''' Binds the first table's default view read-only, formats the first two columns, shows the
    ''' initial counter and builds the column menu and field list. It indexes Columns(1) and sets
    ''' SelectedIndex to 0, so the table needs at least two columns.
    ''' </summary>
    Private Sub Rellena_Datagridview()
        ' relleno
        dv = midataset.Tables(0).DefaultView
        ' With no delete, edit or new rows allowed the grid shows no extra new row, so grid row
        ' indexes line up with CurrencyManager positions; the search handlers rely on this.
        dv.AllowDelete = False
        dv.AllowEdit = False
        dv.AllowNew = False
        Me.DataGridView1.DataSource = dv
        ' "g" is the general short date/time pattern and "N2" a number with two decimals; they
        ' only take effect on values that support those formats, such as a date in column 0 and a
        ' number in column 1.
        Me.DataGridView1.Columns(0).DefaultCellStyle.Format = "g"
        Me.DataGridView1.Columns(1).DefaultCellStyle.Format = "N2"
        Dim midm As CurrencyManager
        midm = CType(Me.DataGridView1.BindingContext(dv), CurrencyManager)

        ' Position is zero-based, so the first row reads "1 de N"; on an empty table Position is
        ' -1 and the text is "0 de 0".
        Me.ToolStripTextBox1.Text = (midm.Position + 1).ToString & " de " & midm.Count.ToString
        Dim m As DataColumn
        Dim mits As ToolStripMenuItem
        Me.ToolStripComboBox1.Items.Clear()
        For Each m In midataset.Tables(0).Columns
            mits = New ToolStripMenuItem(m.ColumnName)
            mits.Checked = True
            ' The ordinal is what cms_campo reads back to pick the grid column.
            mits.Tag = m.Ordinal
            Me.ContextMenuStrip1.Items.Add(mits)
            AddHandler mits.MouseDown, AddressOf cms_campo
            Me.ToolStripComboBox1.Items.Add(m.ColumnName)
        Next
        ' Searching and filtering start on the first column.
        Me.ToolStripComboBox1.SelectedIndex = 0

    End Sub

    ''' <summary>
    ''' Draws frame number index (1-based) of a horizontal image strip into r, each frame srcW wide;
    ''' since srcW is the full image width, index 1 means the whole image. The four branches compare
    ''' r with the frame size, but every border width is zero here, so corner and edge draws have
    ''' zero size and only the stretched middle part shows. Example: a 10x20 image into a 100x22
    ''' header cell takes the last branch, whose fill draw stretches source (0,0,10,20) over the
    ''' full 100x22 cell.
    ''' </summary>
    Private Sub TekenAchtergrond(ByVal g As Graphics, _
        ByVal obj As Image, _
        ByVal r As Rectangle, _
        ByVal index As Integer)

        If obj Is Nothing Then Exit Sub

        Dim srcW As Integer = obj.Width

        Dim borders As Rectangle
        borders = Rectangle.FromLTRB(0, 0, 0, 0)

        Dim src, dst As Rectangle

        Dim srcX As Integer = (index - 1) * srcW
        Dim srcY As Integer = 0
        Dim dstX As Integer = r.Left
        Dim dstY As Integer = r.Top

        ' Example: a 100x30 cell with a 120x20 image is taller but not wider, so this branch runs;
        ' its top and bottom draws are empty and the middle draw maps 120x19 source pixels onto
        ' 100x30.
        If r.Height > obj.Height AndAlso r.Width <= srcW Then
            ' Zoom the background horizontally and
            ' maintain the vertical aspect
            src = New Rectangle(srcX, srcY, srcW, borders.Top)
            dst = New Rectangle(dstX, dstY, r.Width, borders.Top)
            g.DrawImage(obj, dst, src, GraphicsUnit.Pixel)

            src = New Rectangle(srcX, srcY + borders.Top, srcW, obj.Height - (borders.Top - borders.Bottom))
            dst = New Rectangle(dstX, dstY + borders.Top, r.Width, r.Height - (borders.Top - borders.Bottom))
            ' Only when both borders are zero, as here, the middle band drops its last source
            ' pixel row before being stretched.
            If borders.Top + borders.Bottom = 0 Then
                src.Height -= 1
            End If
            g.DrawImage(obj, dst, src, GraphicsUnit.Pixel)

            src = New Rectangle(srcX, srcY + (obj.Height - borders.Bottom), srcW, borders.Bottom)
            dst = New Rectangle(dstX, dstY + (r.Height - borders.Bottom), r.Width, borders.Bottom)
            g.DrawImage(obj, dst, src, GraphicsUnit.Pixel)
        ElseIf r.Height <= obj.Height AndAlso r.Width > srcW Then
            ' Zoom the background vertically and
            ' maintain the horizontal aspect
            src = New Rectangle(srcX, srcY, borders.Left, obj.Height)
            dst = New Rectangle(dstX, dstY, borders.Left, r.Height)
            g.DrawImage(obj, dst, src, GraphicsUnit.Pixel)

            src = New Rectangle(srcX + borders.Left, srcY, srcW - (borders.Left - borders.Right), obj.Height)
            dst = New Rectangle(dstX + borders.Left, dstY, r.Width - (borders.Left - borders.Right), r.Height)
            g.DrawImage(obj, dst, src, GraphicsUnit.Pixel)

            src = New Rectangle(srcX + (srcW - borders.Right), srcY, borders.Right, obj.Height)
            dst = New Rectangle(dstX + (r.Width - borders.Right), dstY, borders.Right, r.Height)
            g.DrawImage(obj, dst, src, GraphicsUnit.Pixel)
        ElseIf r.Height <= obj.Height AndAlso r.Width <= srcW Then
            ' Forget about maintaining the aspect ratio
            src = New Rectangle((index - 1) * srcW, 0, srcW, obj.Height - 1)
            ' Draws the whole frame, minus its last row, scaled to r in a single call.
            g.DrawImage(obj, New Rectangle(dstX, dstY, r.Width, r.Height), src, GraphicsUnit.Pixel)
        ElseIf r.Height > obj.Height AndAlso r.Width > srcW Then
            ' Draw the four corners of the image
            ' on the four corners of r

            ' upper-left corner
            src = New Rectangle(srcX, srcY, borders.Left, borders.Top)
            dst = New Rectangle(dstX, dstY, borders.Left, borders.Top)
            g.DrawImage(obj, dst, src, GraphicsUnit.Pixel)

            ' lower-left corner
            src = New Rectangle(srcX, srcY + (obj.Height - borders.Bottom), borders.Left, borders.Bottom)
            dst = New Rectangle(dstX, dstY + (r.Height - borders.Bottom), borders.Left, borders.Bottom)
            g.DrawImage(obj, dst, src, GraphicsUnit.Pixel)

            ' left edge
            src = New Rectangle(srcX, srcY + borders.Top, borders.Left, obj.Height - (borders.Top - borders.Bottom))
            dst = New Rectangle(dstX, dstY + borders.Top, borders.Left, r.Height - (borders.Top - borders.Bottom))
            g.DrawImage(obj, dst, src, GraphicsUnit.Pixel)

            ' top edge
            src = New Rectangle(srcX + borders.Left, srcY, srcW - (borders.Left - borders.Right), borders.Top)
            dst = New Rectangle(dstX + borders.Left, dstY, r.Width - (borders.Left - borders.Right), borders.Top)
            g.DrawImage(obj, dst, src, GraphicsUnit.Pixel)

            ' upper-right corner
            src = New Rectangle(srcX + (srcW - borders.Right), srcY, borders.Right, borders.Top)
            dst = New Rectangle(dstX + (r.Width - borders.Right), dstY, borders.Right, borders.Top)
            g.DrawImage(obj, dst, src, GraphicsUnit.Pixel)

            ' right edge
            src = New Rectangle(srcX + (srcW - borders.Right), srcY + borders.Top, _
                borders.Right, obj.Height - (borders.Top - borders.Bottom))
            dst = New Rectangle(dstX + (r.Width - borders.Right), dstY + borders.Top, _
                borders.Right, r.Height - (borders.Top - borders.Bottom))
            g.DrawImage(obj, dst, src, GraphicsUnit.Pixel)

            ' lower-right corner
            src = New Rectangle(srcX + (srcW - borders.Right), srcY + (obj.Height - borders.Bottom), _
                borders.Right, borders.Bottom)
            dst = New Rectangle(dstX + (r.Width - borders.Right), dstY + (r.Height - borders.Bottom), _
                borders.Right, borders.Bottom)
            g.DrawImage(obj, dst, src, GraphicsUnit.Pixel)

            ' bottom edge
            src = New Rectangle(srcX + borders.Left, srcY + (obj.Height - borders.Bottom), _
                srcW - (borders.Left - borders.Right), borders.Bottom)
            dst = New Rectangle(dstX + borders.Left, dstY + (r.Height - borders.Bottom), _
                r.Width - (borders.Left - borders.Right), borders.Bottom)
            g.DrawImage(obj, dst, src, GraphicsUnit.Pixel)

            ' fill
            src = New Rectangle(srcX + borders.Left, srcY + borders.Top, _
                srcW - (borders.Left - borders.Right), obj.Height - (borders.Top - borders.Bottom))
            dst = New Rectangle(dstX + borders.Left, dstY + borders.Top, _
                r.Width - (borders.Left - borders.Right), r.Height - (borders.Top - borders.Bottom))
            g.DrawImage(obj, dst, src, GraphicsUnit.Pixel)
        End If
    End Sub

    ''' <summary>
    ''' Returns a rectangle of alignThis's width placed inside withinThis: right alignments push it
    ''' to the right edge, center alignments center it, anything else keeps the left X. Example:
    ''' X=10, Width=100, a 35-wide text under MiddleCenter gives X = 10 + CInt(66/2) = 43, Width 35.
    ''' CInt rounds halves to even, so a 34-wide text gives 67/2 = 33.5, rounded to 34, X = 44.
    ''' </summary>
    Private Function HAlignWithin(ByVal alignThis As Size, _
    ByVal withinThis As Rectangle, _
    ByVal align As ContentAlignment) As Rectangle

        If (align And anyRight) <> 0 Then
            withinThis.X += withinThis.Width - alignThis.Width
        ElseIf (align And anyCenter) <> 0 Then
            withinThis.X = CInt(withinThis.X + (withinThis.Width - alignThis.Width + 1) / 2)
        End If

        withinThis.Width = alignThis.Width

        Return withinThis
    End Function

    ''' <summary>
    ''' Vertical counterpart: bottom alignments go to the lower edge, middle alignments are centered
    ''' with the same +1 and rounding, top alignments keep Y, and the height becomes the text
    ''' height.
    ''' </summary>
    Private Function VAlignWithin(ByVal alignThis As Size, _
    ByVal withinThis As Rectangle, _
    ByVal align As ContentAlignment) As Rectangle

        If (align And anyBottom) <> 0 Then
            withinThis.Y += withinThis.Height - alignThis.Height
        ElseIf (align And anyMiddle) <> 0 Then
            withinThis.Y = CInt(withinThis.Y + (withinThis.Height - alignThis.Height + 1) / 2)
        End If

        withinThis.Height = alignThis.Height

        Return withinThis
    End Function

    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click
    End Sub

    Private Sub DataGridView1_CellDoubleClick(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles DataGridView1.CellDoubleClick
    End Sub

    ''' <summary>
    ''' Paints only column header cells that have a value, since data cells and row headers have
    ''' RowIndex of 0 or more. Each gets the Header resource as background, its caption centered in
    ''' dark blue and a gray frame; e.Handled then stops the grid's own header painting.
    ''' </summary>
    Private Sub DataGridView1_CellPainting(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellPaintingEventArgs) Handles DataGridView1.CellPainting

        If e.Value Is Nothing Then
            Return
        End If
        If e.RowIndex <> -1 Then
            Return
        End If


        ' The image is disposed right after drawing, so each header paint reads the resource
        ' again.
        Dim imgBkgrnd As Image = My.Resources.Header
        TekenAchtergrond(e.Graphics, imgBkgrnd, e.CellBounds, 1)
        If imgBkgrnd IsNot Nothing Then imgBkgrnd.Dispose()


        Dim nFormato As New StringFormat()
        ' With HotkeyPrefix.Show an ampersand in a caption underlines the next character instead
        ' of being drawn; measuring and drawing use the same setting so the measured size matches
        ' the drawn text.
        nFormato.HotkeyPrefix = System.Drawing.Text.HotkeyPrefix.Show
        ' Measuring within the cell size lets long captions wrap; Size.Ceiling rounds the result
        ' up to whole pixels before alignment.
        Dim nTamaño As SizeF = e.Graphics.MeasureString(e.Value.ToString(), Me.Font, New SizeF(e.CellBounds.Width, e.CellBounds.Height), nFormato)
        nFormato.Dispose()
        Dim tamañoTexto As New Size()
        tamañoTexto = Size.Ceiling(nTamaño)

        Dim iAjusteRect As Rectangle = e.CellBounds
        iAjusteRect.Inflate(-4, -4)

        Dim rct As Rectangle
        rct = e.CellBounds
        ' Both calls center the text box within the full cell bounds.
        rct = HAlignWithin(tamañoTexto, rct, ContentAlignment.MiddleCenter)
        rct = VAlignWithin(tamañoTexto, rct, ContentAlignment.MiddleCenter)

        Dim sf As New StringFormat()
        sf.HotkeyPrefix = System.Drawing.Text.HotkeyPrefix.Show

        Dim brush As Brush = New SolidBrush(Color.FromArgb(21, 66, 139))
        e.Graphics.DrawString(e.Value.ToString, Me.Font, brush, rct, sf)

        brush.Dispose()
        sf.Dispose()
        Dim celBorde As Rectangle
        ' DrawRectangle covers Width+1 by Height+1 pixels, so starting one pixel left and one
        ' pixel shorter makes the frame run from the left neighbour's last pixel column to this
        ' cell's last column and end on the cell's last row.
        celBorde = New Rectangle(e.CellBounds.X - 1, e.CellBounds.Y, e.CellBounds.Width, e.CellBounds.Height - 1)
        e.Graphics.DrawRectangle(Pens.LightSlateGray, celBorde)




        If e.Value Is Nothing AndAlso e.State = DataGridViewElementStates.None Then
        End If

        ' Marks the cell as painted so the grid skips its default header drawing.
        e.Handled = True

    End Sub

    ''' <summary>
    ''' Keeps the counter in step when the current cell moves by mouse or keyboard as well as
    ''' through the manager's Position.
    ''' </summary>
    Private Sub DataGridView1_CurrentCellChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles DataGridView1.CurrentCellChanged

        Dim midm As CurrencyManager
        midm = CType(Me.DataGridView1.BindingContext(dv), CurrencyManager)

        Me.ToolStripTextBox1.Text = (midm.Position + 1).ToString & " de " & midm.Count.ToString

    End Sub

    Private Sub DataGridView1_MouseClick(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles DataGridView1.MouseClick
        If e.Button = Windows.Forms.MouseButtons.Right Then
            ' e.Location is relative to the grid, which is passed as the menu's owner, so the menu
            ' opens at the click point.
            Me.ContextMenuStrip1.Show(Me.DataGridView1, e.Location)
        End If
    End Sub

    ''' <summary>
    ''' Grid settings are applied before binding; AllowUserToOrderColumns changes only display
    ''' order, not column indexes, so cms_campo still finds columns by index.
    ''' </summary>
    Private Sub MuestraTablaForm_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Me.DataGridView1.AlternatingRowsDefaultCellStyle.BackColor = Color.WhiteSmoke
        Me.DataGridView1.AllowUserToOrderColumns = True

        Rellena_Datagridview()

    End Sub

    ''' <summary>
    ''' Each navigation handler moves the CurrencyManager shared with the grid and refreshes the
    ''' counter only when the position changes. The guards keep Position in 0..Count-1; on an empty
    ''' table Position is -1 and no guard passes.
    ''' </summary>
    Private Sub ToolStripButton4_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripButton4.Click
        ' primer registro
        Dim midm As CurrencyManager
        midm = CType(Me.DataGridView1.BindingContext(dv), CurrencyManager)
        If midm.Position > 0 Then
            midm.Position = 0
            Me.ToolStripTextBox1.Text = (midm.Position + 1).ToString & " de " & midm.Count.ToString
        End If
    End Sub

    Private Sub ToolStripButton5_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripButton5.Click
        ' registro anterior
        Dim midm As CurrencyManager
        midm = CType(Me.DataGridView1.BindingContext(dv), CurrencyManager)
        If midm.Position > 0 Then
            midm.Position -= 1
            Me.ToolStripTextBox1.Text = (midm.Position + 1).ToString & " de " & midm.Count.ToString
        End If


    End Sub

    Private Sub ToolStripButton6_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripButton6.Click
        ' silguiente registro
        Dim midm As CurrencyManager
        midm = CType(Me.DataGridView1.BindingContext(dv), CurrencyManager)
        ' Example: with 10 rows at position 9 the guard fails (9 < 9 is false), so nothing moves.
        If midm.Position < midm.Count - 1 Then
            midm.Position += 1
            Me.ToolStripTextBox1.Text = (midm.Position + 1).ToString & " de " & midm.Count.ToString
        End If
    End Sub

    Private Sub ToolStripButton7_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripButton7.Click
        ' último registro
        Dim midm As CurrencyManager
        midm = CType(Me.DataGridView1.BindingContext(dv), CurrencyManager)
        If midm.Position < midm.Count - 1 Then
            midm.Position = midm.Count - 1
            Me.ToolStripTextBox1.Text = (midm.Position + 1).ToString & " de " & midm.Count.ToString
        End If
    End Sub


    ''' <summary>
    ''' Finds the next row whose chosen field starts with the search text, ignoring case, and
    ''' selects it, scrolls to it and makes it current. Example: with 10 rows and current row 3,
    ''' rows 4 to 9 are checked; with current row 9, the last one, rows 0 to 9 are checked. A miss
    ''' changes nothing.
    ''' </summary>
    Private Sub ToolStripButton8_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripButton8.Click
        For Each rx As DataGridViewRow In Me.DataGridView1.Rows
            If rx.Index <= Me.DataGridView1.CurrentRow.Index And Me.DataGridView1.CurrentRow.Index <> Me.DataGridView1.RowCount - 1 Then
                Continue For
            End If
            Dim campobusca As String = Me.ToolStripComboBox1.Text
            If campobusca = "" Or campobusca Is Nothing Then
                Exit Sub
            End If
            ' DBNull counts as an empty string and other values are converted to String before
            ' upper-casing. The appended "*" makes Like a prefix test; characters such as ?, # or
            ' [ in the search text act as Like wildcards, and empty search text matches any row.
            If CType(If(IsDBNull(rx.Cells(campobusca).Value), "", rx.Cells(campobusca).Value), String).ToUpper Like (Me.ToolStripTextBox2.Text & "*").ToUpper Then
                ' eure! ese es el registro
                Me.DataGridView1.ClearSelection()
                rx.Selected = True
                Me.DataGridView1.FirstDisplayedScrollingRowIndex = rx.Index
                Dim midm As CurrencyManager
                midm = CType(Me.DataGridView1.BindingContext(dv), CurrencyManager)
                ' The row index equals the manager position because the view has no new row;
                ' setting it moves the grid's current row.
                midm.Position = rx.Index()
                Me.ToolStripTextBox1.Text = (midm.Position + 1).ToString & " de " & midm.Count.ToString
                Exit Sub
            End If
        Next

    End Sub

    Private Sub ToolStripButton10_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripButton10.Click
        ' Disposing the form closes it.
        Me.Dispose()
    End Sub

    Private Sub ToolStripComboBox1_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripComboBox1.TextChanged
        ' Clearing the filter text, when it held any, re-runs ToolStripTextBox3_TextChanged for
        ' the newly chosen field.
        Me.ToolStripTextBox3.Clear()
    End Sub

    ''' <summary>
    ''' Incremental search: each keystroke selects the first row from the top whose chosen field
    ''' starts with the typed text, using the same rule as ToolStripButton8_Click, which then steps
    ''' to later matches.
    ''' </summary>
    Private Sub ToolStripTextBox2_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripTextBox2.TextChanged
        For Each rx As DataGridViewRow In Me.DataGridView1.Rows
            Dim campobusca As String = Me.ToolStripComboBox1.Text
            If campobusca = "" Or campobusca Is Nothing Then
                Exit Sub
            End If
            If CType(If(IsDBNull(rx.Cells(campobusca).Value), "", rx.Cells(campobusca).Value), String).ToUpper Like (Me.ToolStripTextBox2.Text & "*").ToUpper Then
                ' eure! ese es el registro
                Me.DataGridView1.ClearSelection()
                rx.Selected = True
                Me.DataGridView1.FirstDisplayedScrollingRowIndex = rx.Index
                Dim midm As CurrencyManager
                midm = CType(Me.DataGridView1.BindingContext(dv), CurrencyManager)
                midm.Position = rx.Index()
                Me.ToolStripTextBox1.Text = (midm.Position + 1).ToString & " de " & midm.Count.ToString
                Exit Sub
            End If
        Next
    End Sub

    ''' <summary>
    ''' Builds a DataView row filter on the field named in the combo box. String columns get a
    ''' prefix match, e.g. field Nombre and text "ab" give "[Nombre] like 'ab%'"; other types get
    ''' equality with the raw text, e.g. "[Importe] = 5". Empty text on a non-string column leaves
    ''' the filter empty, which shows all rows.
    ''' </summary>
    Private Sub ToolStripTextBox3_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripTextBox3.TextChanged
        ' este textbox define el filtro
        Dim mifiltro As String = ""
        ' The column collection's string indexer returns Nothing for an unknown name, so a field
        ' name that is not a column stops here.
        If dv.Table.Columns(Me.ToolStripComboBox1.Text) Is Nothing Then Exit Sub
        If dv.Table.Columns(Me.ToolStripComboBox1.Text).DataType.Name.ToLower = "string" Then
            mifiltro = "[" & Me.ToolStripComboBox1.Text & "] like '" & Me.ToolStripTextBox3.Text & "%'"
        Else
            If Me.ToolStripTextBox3.Text.Trim.Length > 0 Then
                mifiltro = "[" & Me.ToolStripComboBox1.Text & "] = " & Me.ToolStripTextBox3.Text
            End If

        End If

        ' Text that does not form a valid expression, such as letters for a numeric column or an
        ' unmatched quote, makes the assignment throw; the exception is swallowed and the form
        ' carries on.
        Try
            dv.RowFilter = mifiltro
        Catch ex As Exception

        End Try

    End Sub
End Class
