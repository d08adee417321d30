Imports funTrasero
''' <summary>
''' Shows, in a read-only DataGridView, the readings stored for one hoja/octante/toma key, which the
''' constructor receives. On Load, Rellena_Datagridview runs a query joining IPA2 to TOMA and two
''' lookup tables and binds the result through the shared DataView dv. It then renames the columns
''' by position and builds from them both the column-visibility context menu and the list of search
''' fields. The toolbar handlers move the CurrencyManager of dv and keep the "n de m" counter in
''' step, search or filter dv, reload it, or show summary statistics. Double-clicking a cell opens
''' FormFichaPiezometria for the current row's date and writes back any situation it returns. Header
''' cells are drawn by hand with TekenAchtergrond and the two alignment helpers, and every handler
''' that reads dv relies on Rellena_Datagridview having filled it first.
''' </summary>
Public Class FormPiezometria
    ' Propiedades
    Public Shared anyRight As ContentAlignment = ContentAlignment.BottomRight Or ContentAlignment.MiddleRight Or ContentAlignment.TopRight
    Public Shared anyTop As ContentAlignment = ContentAlignment.TopLeft Or ContentAlignment.TopCenter Or ContentAlignment.TopRight
    Public Shared anyBottom As ContentAlignment = ContentAlignment.BottomLeft Or ContentAlignment.BottomCenter Or ContentAlignment.BottomRight
    Public Shared anyCenter As ContentAlignment = ContentAlignment.TopCenter Or ContentAlignment.MiddleCenter Or ContentAlignment.BottomCenter
    Public Shared anyMiddle As ContentAlignment = ContentAlignment.MiddleLeft Or ContentAlignment.MiddleCenter Or ContentAlignment.MiddleRight
    ''' <summary>
    ''' The view the grid is bound to. Navigation, search, filtering and write-back all go through
    ''' its CurrencyManager or RowFilter, and every call to Rellena_Datagridview replaces it with a
    ''' new view.
    ''' </summary>
    Dim dv As DataView
    ''' <summary>
    ''' The three key values are the positional query parameters of both SQL statements, are
    ''' appended to the window title, and are passed on to FormFichaPiezometria.
    ''' </summary>
    Public hoja As String
    Public octante As String
    Public toma As String
    Dim tipo As String = "B"
    'Constructores
    Public Sub New(ByVal mhoja As String, ByVal moctante As String, ByVal mtoma As String)

        ' Llamada necesaria para el Diseñador.
        InitializeComponent()
        ' The keys are only stored here; nothing is queried until the Load event calls
        ' Rellena_Datagridview.
        hoja = mhoja
        octante = moctante
        toma = mtoma
        ' Agregue cualquier inicialización después de la llamada a InitializeComponent().

    End Sub
    ' Métodos y funciones

    Sub cms_descripcion(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs)
        ' Aquí se accede al elemento del Menú Contextual  
        ' El valor de Sender será el objeto ToolStripMenuItem.
        Dim menuItem As New ToolStripMenuItem
        ' The handler is attached to the MouseDown event of the "Descripción" item, so sender is
        ' that item; it toggles grid column 3.
        menuItem = CType(sender, ToolStripMenuItem)
        ' Checked and Not Checked are complementary, so exactly one branch runs: the column's
        ' visibility and the tick mark flip together and stay in step.
        If menuItem.Checked Then
            Me.DataGridView1.Columns(3).Visible = False
            menuItem.Checked = False
        ElseIf Not menuItem.Checked Then
            Me.DataGridView1.Columns(3).Visible = True
            menuItem.Checked = True
        End If
    End Sub
    Sub cms_fecha(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs)
        ' Aquí se accede al elemento del Menú Contextual  
        ' El valor de Sender será el objeto ToolStripMenuItem.
        Dim menuItem As New ToolStripMenuItem
        ' This is attached to the "Fecha" item and toggles grid column 0. Hiding it still leaves
        ' the date readable by the double-click handler, which reads cell 0 by index.
        menuItem = CType(sender, ToolStripMenuItem)
        If menuItem.Checked Then
            Me.DataGridView1.Columns(0).Visible = False
            menuItem.Checked = False
        ElseIf Not menuItem.Checked Then
            Me.DataGridView1.Columns(0).Visible = True
            menuItem.Checked = True
        End If
    End Sub
    Sub cms_cota(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs)
        ' Aquí se accede al elemento del Menú Contextual  
        ' El valor de Sender será el objeto ToolStripMenuItem.
        Dim menuItem As New ToolStripMenuItem
        ' This is attached to the "Cota" item and toggles grid column 1, the computed Z minus PNP
        ' value.
        menuItem = CType(sender, ToolStripMenuItem)
        If menuItem.Checked Then
            Me.DataGridView1.Columns(1).Visible = False
            menuItem.Checked = False
        ElseIf Not menuItem.Checked Then
            Me.DataGridView1.Columns(1).Visible = True
            menuItem.Checked = True
        End If
    End Sub
    Sub cms_profundidad(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs)
        ' Aquí se accede al elemento del Menú Contextual  
        ' El valor de Sender será el objeto ToolStripMenuItem.
        Dim menuItem As New ToolStripMenuItem
        ' This is attached to the "Profundidad" item and toggles grid column 2, the raw PNP value.
        menuItem = CType(sender, ToolStripMenuItem)
        If menuItem.Checked Then
            Me.DataGridView1.Columns(2).Visible = False
            menuItem.Checked = False
        ElseIf Not menuItem.Checked Then
            Me.DataGridView1.Columns(2).Visible = True
            menuItem.Checked = True
        End If
    End Sub
    Sub cms_proyecto(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs)
        ' Aquí se accede al elemento del Menú Contextual  
        ' El valor de Sender será el objeto ToolStripMenuItem.
        Dim menuItem As New ToolStripMenuItem
        ' This is attached to the "Proyecto" item and toggles grid column 4; the index must follow
        ' the SELECT order used in Rellena_Datagridview.
        menuItem = CType(sender, ToolStripMenuItem)
        If menuItem.Checked Then
            Me.DataGridView1.Columns(4).Visible = False
            menuItem.Checked = False
        ElseIf Not menuItem.Checked Then
            Me.DataGridView1.Columns(4).Visible = True
            menuItem.Checked = True
        End If
    End Sub
    Sub cms_entidad(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs)
        ' Aquí se accede al elemento del Menú Contextual  
        ' El valor de Sender será el objeto ToolStripMenuItem.
        Dim menuItem As New ToolStripMenuItem
        ' This is attached to the "Entidad" item and toggles grid column 5, the second DESCRI
        ' column of the query.
        menuItem = CType(sender, ToolStripMenuItem)
        If menuItem.Checked Then
            Me.DataGridView1.Columns(5).Visible = False
            menuItem.Checked = False
        ElseIf Not menuItem.Checked Then
            Me.DataGridView1.Columns(5).Visible = True
            menuItem.Checked = True
        End If
    End Sub

    Sub cms_tr(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs)
        ' Aquí se accede al elemento del Menú Contextual  
        ' El valor de Sender será el objeto ToolStripMenuItem.
        Dim menuItem As New ToolStripMenuItem
        ' This is attached to the "Tiempo desde el cese" item and toggles grid column 6, the TR
        ' column.
        menuItem = CType(sender, ToolStripMenuItem)
        If menuItem.Checked Then
            Me.DataGridView1.Columns(6).Visible = False
            menuItem.Checked = False
        ElseIf Not menuItem.Checked Then
            Me.DataGridView1.Columns(6).Visible = True
            menuItem.Checked = True
        End If
    End Sub

    ''' <summary>
    ''' Runs the readings query for the stored key and binds the result read-only to the grid. It
    ''' then rebuilds, from the result's columns, the context menu of visibility toggles and the
    ''' combo of searchable fields. It runs on Load and again on every refresh, so it first clears
    ''' anything it re-adds.
    ''' </summary>
    Private Sub Rellena_Datagridview()
        'Rellena el datagridview con los datos de la heramienta de sondeos
        Dim cadenaconexionBBDD As String
        Dim conexionBD As OleDb.OleDbConnection
        Dim mydataAdapter As OleDb.OleDbDataAdapter
        Dim myCommand As OleDb.OleDbCommand
        Dim mydataset As DataSet
        Dim currencyManager1 As CurrencyManager
        Dim toolStripMenuItem1 As ToolStripMenuItem
        Dim toolStripMenuItem2 As ToolStripMenuItem
        Dim toolStripMenuItem3 As ToolStripMenuItem
        Dim toolStripMenuItem4 As ToolStripMenuItem
        Dim toolStripMenuItem5 As ToolStripMenuItem
        Dim toolStripMenuItem6 As ToolStripMenuItem
        Dim toolStripMenuItem100 As ToolStripMenuItem


        ' When controlConexionBD returns False, the method leaves without touching the grid, and
        ' dv keeps its previous value.
        If Not controlConexionBD() Then Exit Sub
        cadenaconexionBBDD = miConexionBD.CadenaConexion
        conexionBD = miConexionBD.Conexion
        myCommand = New OleDb.OleDbCommand
        With myCommand
            .Connection = conexionBD
            ' COTA is derived per row as TOMA.Z minus IPA2.PNP: for example, Z 120.50 and PNP
            ' 12.25 give 108.25. GROUP BY lists every selected expression, so identical rows
            ' collapse into one. ORDER BY FECHA gives the row order that navigation and search
            ' walk through.
            .CommandText = "SELECT IPA2.FECHA, [toma].[Z]-[ipa2].[pnp] AS COTA, IPA2.PNP , IPA_SITUACI.DESCRI, IPA2.COD_PROYECTO,IPA_MIDE.DESCRI , IPA2.TR  FROM ((IPA2 INNER JOIN IPA_SITUACI ON IPA2.SITUACION = IPA_SITUACI.C) " _
                & " INNER JOIN TOMA ON (IPA2.C_TOMA = TOMA.C_TOMA) AND (IPA2.C_OCT = TOMA.C_OCT) AND (IPA2.C_HOJA = TOMA.C_HOJA))INNER JOIN IPA_MIDE ON IPA2.MIDE = IPA_MIDE.C " _
                & "  WHERE(((IPA2.C_HOJA) = ?) And ((IPA2.C_OCT) = ?) And ((IPA2.C_TOMA) = ?))" _
                & "  GROUP BY IPA2.FECHA, [toma].[Z]-[ipa2].[pnp], IPA2.PNP, IPA_SITUACI.DESCRI, IPA2.COD_PROYECTO,IPA_MIDE.DESCRI, IPA2.TR " _
                & " ORDER BY IPA2.FECHA"
            ' OleDb binds ? placeholders by position and ignores the names, so these three calls
            ' must stay in the same order as the three ? marks in the WHERE clause. A Nothing key
            ' is sent as an empty string rather than as a null.
            .Parameters.AddWithValue("@hoja", If(hoja, ""))
            .Parameters.AddWithValue("@octante", If(octante, ""))
            .Parameters.AddWithValue("@toma", If(toma, ""))
            .CommandType = CommandType.Text
        End With
        mydataAdapter = New OleDb.OleDbDataAdapter(myCommand)
        mydataset = New DataSet
        ' Fill runs the command and loads the rows into a table named "Piezometria", which the
        ' following lines look up by that name.
        mydataAdapter.Fill(mydataset, "Piezometria")

        ' The grid edits rows through this view, so disallowing delete, edit and new rows makes
        ' the grid read-only. The write-back after FormFichaPiezometria lifts AllowEdit only for
        ' the moment of the assignment.
        dv = mydataset.Tables("Piezometria").DefaultView
        dv.AllowDelete = False
        dv.AllowEdit = False
        dv.AllowNew = False
        Me.DataGridView1.DataSource = dv
        ' Columns 1 and 2 are Cota and the raw PNP value; "N2" shows them with two decimals, for
        ' example 108.25.
        Me.DataGridView1.Columns(1).DefaultCellStyle.Format = "N2"
        Me.DataGridView1.Columns(2).DefaultCellStyle.Format = "N2"

        ' Position is zero-based and Count is the number of visible rows, so the first of 12 rows
        ' shows "1 de 12". An empty result gives position -1 and shows "0 de 0".
        currencyManager1 = CType(Me.DataGridView1.BindingContext(dv), CurrencyManager)
        'Register Position starts with Zero so increase 1 
        Me.ToolStripTextBox1.Text = (currencyManager1.Position + 1).ToString & " de " & currencyManager1.Count.ToString()
        'cargamos la cbox de busquedas
        Me.ToolStripComboBox1.Items.Clear()
        ' Both lists are cleared before being refilled, so a refresh does not add a second copy of
        ' each menu item or field name.
        Me.ContextMenuStrip1.Items.Clear()
        'Se rellena la lista de campos por los que se puede buscar desde el combo
        For Each columna As DataColumn In mydataset.Tables("Piezometria").Columns
            ' Columns are renamed by ordinal, so the names depend only on the order of the SELECT
            ' list. This also gives distinct names to the two DESCRI columns. Reordering the query
            ' means updating these cases, the fixed indexes in the cms_ handlers, and the format
            ' lines above.
            Select Case columna.Ordinal
                Case 0
                    columna.ColumnName = "Fecha"
                    toolStripMenuItem1 = New ToolStripMenuItem("Fecha")
                    ' Each item starts ticked because every grid column is visible after binding;
                    ' the cms_ handler then flips the tick and the visibility together.
                    toolStripMenuItem1.Checked = True
                    Me.ContextMenuStrip1.Items.Add(toolStripMenuItem1)
                    AddHandler toolStripMenuItem1.MouseDown, AddressOf cms_fecha
                Case 1
                    columna.ColumnName = "Cota"
                    toolStripMenuItem2 = New ToolStripMenuItem("Cota")
                    toolStripMenuItem2.Checked = True
                    Me.ContextMenuStrip1.Items.Add(toolStripMenuItem2)
                    AddHandler toolStripMenuItem2.MouseDown, AddressOf cms_cota
                Case 2
                    columna.ColumnName = "Profundidad"
                    toolStripMenuItem3 = New ToolStripMenuItem("Profundidad")
                    toolStripMenuItem3.Checked = True
                    Me.ContextMenuStrip1.Items.Add(toolStripMenuItem3)
                    AddHandler toolStripMenuItem3.MouseDown, AddressOf cms_profundidad
                Case 3
                    columna.ColumnName = "Descripción"
                    toolStripMenuItem4 = New ToolStripMenuItem("Descripción")
                    toolStripMenuItem4.Checked = True
                    Me.ContextMenuStrip1.Items.Add(toolStripMenuItem4)
                    AddHandler toolStripMenuItem4.MouseDown, AddressOf cms_descripcion
                Case 4
                    columna.ColumnName = "Proyecto"
                    toolStripMenuItem5 = New ToolStripMenuItem("Proyecto")
                    toolStripMenuItem5.Checked = True
                    Me.ContextMenuStrip1.Items.Add(toolStripMenuItem5)
                    AddHandler toolStripMenuItem5.MouseDown, AddressOf cms_proyecto
                Case 5
                    columna.ColumnName = "Entidad"
                    toolStripMenuItem6 = New ToolStripMenuItem("Entidad")
                    toolStripMenuItem6.Checked = True
                    Me.ContextMenuStrip1.Items.Add(toolStripMenuItem6)
                    AddHandler toolStripMenuItem6.MouseDown, AddressOf cms_entidad
                Case 6
                    columna.ColumnName = "Tiempo desde el cese"
                    toolStripMenuItem100 = New ToolStripMenuItem("Tiempo desde el cese")
                    toolStripMenuItem100.Checked = True
                    Me.ContextMenuStrip1.Items.Add(toolStripMenuItem100)
                    AddHandler toolStripMenuItem100.MouseDown, AddressOf cms_tr
            End Select
            ' The combo receives the renamed names. The search handlers look these names up with
            ' Cells(field), and the filter handler looks them up with dv.Table.Columns.
            Me.ToolStripComboBox1.Items.Add(columna.ColumnName)
        Next
        ' This preselects the first field, "Fecha", so a search or filter typed straight away has
        ' a column to work on.
        Me.ToolStripComboBox1.SelectedIndex = 0
        ' The connection comes from miConexionBD; it is closed once the data has been loaded into
        ' the DataSet, which keeps the rows without it.
        conexionBD.Close()
    End Sub
    ''' <summary>
    ''' Draws the header background by cutting a strip of width ByteOffset out of obj, starting at
    ''' (index - 1) * ByteOffset, and stretching it into r. The source and target are split into up
    ''' to nine slices, whose border widths come from sz. Which branch runs depends on whether r is
    ''' taller than the image, wider than the strip, or both.
    ''' </summary>
    Private Sub TekenAchtergrond(ByVal g As Graphics, ByVal obj As Image, ByVal r As Rectangle, ByVal index As Integer)
        Dim ByteOffset As Integer
        Dim dstRect As Rectangle
        Dim srcRect As Rectangle
        Dim srcX As Integer
        Dim srcY As Integer
        Dim DstX As Integer
        Dim DstY As Integer

        If obj Is Nothing Then Return

        ' The strip width equals the whole image width, so with index 1, as the header painter
        ' passes, srcX is 0 and the strip is the entire image.
        ByteOffset = obj.Width
        ' Hier worden de 9 onderdelen overgezet naar de grid 
        ' In totaal zijn dat er negen obv een 3-punt verdeling van de 
        ' Object Rect

        ' onderdeel 1 ;  Eerste stuk bovenaan hoek  op (0,0):

        srcX = (index - 1) * ByteOffset
        ' Each slice is cut from the top row of the strip; the vertical offsets below are added to
        ' this origin.
        srcY = 0

        DstX = r.Left
        DstY = r.Top
        ' All four border sizes are zero, so every corner and edge slice below has zero width or
        ' height. Only the middle slice of each branch has a nonzero area, and it receives the
        ' whole strip.
        Dim sz As Rectangle = Rectangle.FromLTRB(0, 0, 0, 0)


        ' In this branch only the height stretches: the strip is split into top, middle and bottom
        ' bands, and each band fills the full width of r.
        If r.Height > obj.Height And r.Width <= ByteOffset Then

            srcRect = New Rectangle(srcX, srcY, ByteOffset, sz.Top)
            dstRect = New Rectangle(DstX, DstY, r.Width, sz.Top)
            g.DrawImage(obj, dstRect, srcRect, GraphicsUnit.Pixel)

            srcRect = New Rectangle(srcX, srcY + sz.Top, _
                ByteOffset, obj.Height - (sz.Top - sz.Bottom))
            dstRect = New Rectangle(DstX, DstY + sz.Top, _
                r.Width, r.Height - (sz.Top - sz.Bottom))
            ' With no top or bottom border, the source height of the middle band is reduced by
            ' one, so it spans obj.Height - 1 rows.
            If sz.Top + sz.Bottom = 0 Then srcRect.Height -= 1
            g.DrawImage(obj, dstRect, srcRect, GraphicsUnit.Pixel)

            srcRect = New Rectangle(srcX, srcY + (obj.Height - sz.Bottom), _
                ByteOffset, sz.Bottom)
            dstRect = New Rectangle(DstX, DstY + (r.Height - sz.Bottom), _
                r.Width, sz.Bottom)
            g.DrawImage(obj, dstRect, srcRect, GraphicsUnit.Pixel)
        ElseIf r.Height <= obj.Height And r.Width > ByteOffset Then
            ' In this branch only the width stretches: left, middle and right columns, each
            ' spanning the whole image height.
            srcRect = New Rectangle(srcX, srcY, sz.Left, obj.Height)
            dstRect = New Rectangle(DstX, DstY, sz.Left, r.Height)
            g.DrawImage(obj, dstRect, srcRect, GraphicsUnit.Pixel)

            srcRect = New Rectangle(srcX + sz.Left, srcY, _
                ByteOffset - (sz.Left - sz.Right), obj.Height)
            dstRect = New Rectangle(DstX + sz.Left, DstY, _
                r.Width - (sz.Left - sz.Right), r.Height)
            g.DrawImage(obj, dstRect, srcRect, GraphicsUnit.Pixel)

            srcRect = New Rectangle(srcX + (ByteOffset - sz.Right), srcY, _
                sz.Right, obj.Height)
            dstRect = New Rectangle(DstX + (r.Width - sz.Right), DstY, _
                sz.Right, r.Height)
            g.DrawImage(obj, dstRect, srcRect, GraphicsUnit.Pixel)
        ElseIf r.Height <= obj.Height And r.Width <= ByteOffset Then
            ' When r fits inside the image in both directions, the strip, with its last pixel row
            ' left out, is drawn once, scaled to r.
            srcRect = New Rectangle((index - 1) * ByteOffset, 0, ByteOffset, obj.Height - 1)
            g.DrawImage(obj, New Rectangle(DstX, DstY, r.Width, r.Height), _
                srcRect, GraphicsUnit.Pixel)
        ElseIf r.Height > obj.Height And r.Width > ByteOffset Then
            ' Dit gaat om de gezamenlijk cell
            ' Rij 1 : kolom 1
            ' r rect doelgebied, de Src representeert het  pixelplaatje
            srcRect = New Rectangle(srcX, srcY, sz.Left, sz.Top)
            ' When r is larger in both directions, the nine slices are drawn: corners at their own
            ' size, edges stretched along one axis, and the middle stretched along both. With sz
            ' empty, only the middle slice, drawn last, covers r.
            dstRect = New Rectangle(DstX, DstY, sz.Left, sz.Top)
            g.DrawImage(obj, dstRect, srcRect, GraphicsUnit.Pixel)
            ' Rij 3 : kolom 1
            srcRect = New Rectangle(srcX, srcY + (obj.Height - sz.Bottom), _
                sz.Left, sz.Bottom)
            dstRect = New Rectangle(DstX, DstY + (r.Height - sz.Bottom), _
                sz.Left, sz.Bottom)
            g.DrawImage(obj, dstRect, srcRect, GraphicsUnit.Pixel)
            ' Rij 2 : kolom 1
            srcRect = New Rectangle(srcX, srcY + sz.Top, _
                sz.Left, obj.Height - (sz.Top - sz.Bottom))
            dstRect = New Rectangle(DstX, DstY + sz.Top, _
                sz.Left, r.Height - (sz.Top - sz.Bottom))
            g.DrawImage(obj, dstRect, srcRect, GraphicsUnit.Pixel)
            ' Rij 1 : kolom 2
            srcRect = New Rectangle(srcX + sz.Left, srcY, _
                ByteOffset - (sz.Left - sz.Right), sz.Top)
            dstRect = New Rectangle(DstX + sz.Left, DstY, _
                r.Width - (sz.Left - sz.Right), sz.Top)
            g.DrawImage(obj, dstRect, srcRect, GraphicsUnit.Pixel)
            ' Rij 1 : kolom 3
            srcRect = New Rectangle(srcX + (ByteOffset - sz.Right), srcY, _
                sz.Right, sz.Top)
            dstRect = New Rectangle(DstX + (r.Width - sz.Right), DstY, _
                sz.Right, sz.Top)
            g.DrawImage(obj, dstRect, srcRect, GraphicsUnit.Pixel)
            ' Rij 2 : kolom 3
            srcRect = New Rectangle(srcX + (ByteOffset - sz.Right), _
                srcY + sz.Top, sz.Right, obj.Height - (sz.Top - sz.Bottom))
            dstRect = New Rectangle(DstX + (r.Width - sz.Right), _
                DstY + sz.Top, sz.Right, r.Height - (sz.Top - sz.Bottom))
            g.DrawImage(obj, dstRect, srcRect, GraphicsUnit.Pixel)
            ' Rij 3 : kolom 3
            srcRect = New Rectangle(srcX + (ByteOffset - sz.Right), _
                srcY + (obj.Height - sz.Bottom), sz.Right, sz.Bottom)
            dstRect = New Rectangle(DstX + (r.Width - sz.Right), _
                DstY + (r.Height - sz.Bottom), sz.Right, sz.Bottom)
            g.DrawImage(obj, dstRect, srcRect, GraphicsUnit.Pixel)
            ' Rij 3 : kolom 2
            srcRect = New Rectangle(srcX + sz.Left, _
                srcY + (obj.Height - sz.Bottom), _
                ByteOffset - (sz.Left - sz.Right), sz.Bottom)
            dstRect = New Rectangle(DstX + sz.Left, _
                DstY + (r.Height - sz.Bottom), _
                r.Width - (sz.Left - sz.Right), sz.Bottom)
            g.DrawImage(obj, dstRect, srcRect, GraphicsUnit.Pixel)
            ' Rij 2 : kolom 2
            srcRect = New Rectangle(srcX + sz.Left, _
                srcY + sz.Top, _
                ByteOffset - (sz.Left - sz.Right), _
                obj.Height - (sz.Top - sz.Bottom))
            dstRect = New Rectangle(DstX + sz.Left, _
                DstY + sz.Top, _
                r.Width - (sz.Left - sz.Right), _
                r.Height - (sz.Top - sz.Bottom))
            g.DrawImage(obj, dstRect, srcRect, GraphicsUnit.Pixel)
        End If
    End Sub

    ''' <summary>
    ''' Returns a rectangle as wide as alignThis and placed horizontally inside withinThis: at the
    ''' right edge, centred, or left at its X. withinThis is passed ByVal, so the caller's rectangle
    ''' changes only through the returned value.
    ''' </summary>
    Private Function HAlignWithin(ByVal alignThis As Size, _
        ByVal withinThis As Rectangle, _
        ByVal align As ContentAlignment) As Rectangle
        ' Kan komen te vervallen in deze routine, alleen de breedte van de 
        '    waarde bepalen (=width)
        If (align And anyRight) <> 0 Then
            ' Right alignment moves X so that the right edges coincide: X 4, width 92 and a text
            ' width of 40 give X 56.
            withinThis.X += withinThis.Width - alignThis.Width
        ElseIf (align And anyCenter) <> 0 Then

            ' Adding one before halving biases odd leftovers to the right, and CInt rounds halves
            ' to even. For example, X 4, width 92 and text width 40 give CInt(4 + 26.5) = 30.
            withinThis.X = CInt(withinThis.X + _
                (withinThis.Width - alignThis.Width + 1) / 2)
        End If
        withinThis.Width = alignThis.Width
        Return withinThis
    End Function

    ''' <summary>
    ''' This is the vertical counterpart of HAlignWithin: it keeps withinThis.X and its width, moves
    ''' Y to the bottom or to the middle, and sets the height to that of alignThis.
    ''' </summary>
    Private Function VAlignWithin(ByVal alignThis As Size, _
        ByVal withinThis As Rectangle, _
        ByVal align As ContentAlignment) As Rectangle

        ' Bepalen van Y waarde
        If (align And anyBottom) <> 0 Then
            withinThis.Y += withinThis.Height - alignThis.Height
        ElseIf (align And anyMiddle) <> 0 Then

            ' With Y 4, height 14 and a text height of 15, the leftover is 0, so Y stays at 4.
            ' Text taller than the box ends up starting at the box's top.
            withinThis.Y = CInt(withinThis.Y + _
                (withinThis.Height - alignThis.Height + 1) / 2)
        End If
        withinThis.Height = alignThis.Height
        Return withinThis
    End Function

    ''' <summary>
    ''' Sets the grid's appearance and lets the user drag columns into a new order. It then loads
    ''' the data; this call must come before any handler that reads dv.
    ''' </summary>
    Private Sub FormPiezometria_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' Cargamos el objeto con Todas las opciones
        Me.DataGridView1.AlternatingRowsDefaultCellStyle.BackColor = Color.WhiteSmoke
        Me.DataGridView1.AllowUserToOrderColumns = True
        ' The three key values are appended after the designer title with no separator before
        ' hoja.
        Me.Text = Me.Text & hoja & " " & octante & " " & toma
        Rellena_Datagridview()
    End Sub

    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click
    End Sub

    Private Sub Button2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button2.Click
    End Sub


    ''' <summary>
    ''' Opens the detail form for the row under the CurrencyManager's position, which clicking a
    ''' cell moves to that row. The date in column 0 and the three stored keys identify the reading.
    ''' </summary>
    Private Sub DataGridView1_CellDoubleClick(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles DataGridView1.CellDoubleClick
        'Se sobrecarga para que al pulsar dentro de las filas rellene el formulario fichapiezometria
        Dim currencyManager1 As CurrencyManager
        currencyManager1 = CType(Me.DataGridView1.BindingContext(dv), CurrencyManager)
        Dim dfecha As Date
        Dim mhoja As String, moctante As String, mtoma As String
        Dim msituacion As String
        mhoja = Me.hoja : moctante = Me.octante : mtoma = Me.toma
        ' Cell 0 is read by grid index, not by name, so this works even after the Fecha column is
        ' hidden or dragged elsewhere.
        dfecha = CDate(Me.DataGridView1.Item(0, currencyManager1.Position).Value)
        msituacion = ""
        Dim fmedida As New FormFichaPiezometria(mhoja, moctante, mtoma, dfecha)
        fmedida.ShowDialog()
        ' A non-empty situacion coming back from the modal form replaces the Descripción cell,
        ' column 3, in the bound row; the table is not reloaded.
        If fmedida.situacion <> "" Then
            ' Edit permission is opened only around the assignment, so the grid returns to
            ' read-only straight afterwards.
            dv.AllowEdit = True
            Me.DataGridView1.Item(3, currencyManager1.Position).Value = fmedida.situacion
            dv.AllowEdit = False
        End If
        fmedida.Dispose()
    End Sub

    ''' <summary>
    ''' Paints only column header cells (RowIndex -1): the image background, text centred 4 pixels
    ''' in from each edge, and a thin border. It sets Handled so the grid skips its own header
    ''' drawing, while data cells keep the default painting.
    ''' </summary>
    Private Sub DataGridView1_CellPainting(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellPaintingEventArgs) Handles DataGridView1.CellPainting
        ' Cells without a value, such as the top-left corner header, return before anything is
        ' drawn and keep the default appearance.
        If e.Value Is Nothing Then Exit Sub
        Dim brush As Brush
        'Se crea un formato para la text box con el estandar de wingis ambiental
        If e.RowIndex = -1 Then

            ' sz holds the measured size of the header text, constrained to the cell size and
            ' counting any & prefix as a hotkey.
            Dim sz As SizeF
            Dim img As Image = My.Resources.Header
            ' Kolom koppen en breedtes bijstellen
            TekenAchtergrond(e.Graphics, img, e.CellBounds, 1)
            ' The resource image is disposed as soon as the background has been drawn.
            img.Dispose()
            Dim sf As New StringFormat()
            sf.HotkeyPrefix = System.Drawing.Text.HotkeyPrefix.Show

            sz = e.Graphics.MeasureString(e.Value.ToString, Me.Font, _
                New SizeF(e.CellBounds.Width, _
                e.CellBounds.Height), sf)
            ' Aangepaste ==> inclusief Image algoritme (16-9-09)
            Dim iSize As Size = Size.Empty

            ' The float measurement is rounded up, so the target rectangle is never narrower than
            ' the text: 37.2 by 14.6 becomes 38 by 15.
            iSize = Size.Ceiling(sz)
            'Verkleinen van rechthoek voor bounds en Padding
            Dim rectBounds As Rectangle
            rectBounds = e.CellBounds
            ' The 4-pixel inset on each side leaves padding: a cell 100 by 22 becomes 92 by 14,
            ' starting 4 pixels in.
            rectBounds.Inflate(-4, -4)

            ' Both helpers are passed MiddleCenter, so the text box ends up centred horizontally
            ' and vertically inside the inset area.
            rectBounds = HAlignWithin(iSize, rectBounds, ContentAlignment.MiddleCenter)
            rectBounds = VAlignWithin(iSize, rectBounds, ContentAlignment.MiddleCenter)

            Dim titleStrFormat1 As New StringFormat()
            titleStrFormat1.HotkeyPrefix = System.Drawing.Text.HotkeyPrefix.Show
            brush = New SolidBrush(System.Drawing.Color.FromArgb(21, 66, 139))
            e.Graphics.DrawString(e.Value.ToString, _
                Me.Font, brush, rectBounds, titleStrFormat1)
            brush.Dispose()
            sf.Dispose()
            titleStrFormat1.Dispose()

            Dim rectanguloTexto As Rectangle

            ' The border is shifted one pixel left and made one pixel shorter, so it is drawn
            ' around the header cell with its right and bottom lines inside the cell bounds.
            rectanguloTexto = New Rectangle(e.CellBounds.X - 1, _
                                            e.CellBounds.Y, _
                                            e.CellBounds.Width, _
                                            e.CellBounds.Height - 1)
            e.Graphics.DrawRectangle(Pens.LightSlateGray, rectanguloTexto)


            If e.Value Is Nothing AndAlso e.State = DataGridViewElementStates.None Then
            End If
            ' Handled stops the grid from painting over the custom header after this handler
            ' returns.
            e.Handled = True
        End If
    End Sub

    ''' <summary>
    ''' Whenever the current cell moves, whether by mouse, keyboard or a Position change, this
    ''' handler rewrites the "n de m" counter from the CurrencyManager.
    ''' </summary>
    Private Sub DataGridView1_CurrentCellChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles DataGridView1.CurrentCellChanged
        'Rellena el número de registro
        'Se accede al currentManager del datagridview
        Dim currencyManager1 As CurrencyManager
        currencyManager1 = CType(Me.DataGridView1.BindingContext(dv), CurrencyManager)
        'El registro comienza en cero por lo que se aumenta en uno 
        Me.ToolStripTextBox1.Text = (currencyManager1.Position + 1).ToString & " de " & currencyManager1.Count.ToString()
    End Sub

    Private Sub DataGridView1_KeyUp(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles DataGridView1.KeyUp
        If e.KeyCode = Keys.I Then
            ToolStripButton13_Click(sender, e)
        End If

    End Sub
    Private Sub DataGridView1_MouseClick(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles DataGridView1.MouseClick
        'Menú contestual
        If e.Button = MouseButtons.Right Then
            ' The context menu of column toggles opens at the click point, given in the grid's own
            ' coordinates.
            Me.ContextMenuStrip1.Show(Me.DataGridView1, e.Location)
        End If
    End Sub

    Private Sub ToolStripButton1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripButton1.Click


    End Sub

    Private Sub ToolStripButton1_Paint(ByVal sender As Object, ByVal e As System.Windows.Forms.PaintEventArgs) Handles ToolStripButton1.Paint

        ' Enabled follows the shared Administrador flag and is reapplied on every repaint, so a
        ' change to the flag shows the next time the button is painted.
        If miConexionBD.Administrador = False Then
            Me.ToolStripButton1.Enabled = False
        Else
            Me.ToolStripButton1.Enabled = True
        End If
    End Sub

    Private Sub ToolStripButton2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripButton2.Click

    End Sub

    Private Sub ToolStripButton2_Paint(ByVal sender As Object, ByVal e As System.Windows.Forms.PaintEventArgs) Handles ToolStripButton2.Paint
        ' This follows the same rule as button 1: it is enabled only while
        ' miConexionBD.Administrador is True.
        If miConexionBD.Administrador = False Then
            Me.ToolStripButton2.Enabled = False
        Else
            Me.ToolStripButton2.Enabled = True
        End If
    End Sub

    ''' <summary>
    ''' Does the same as a double-click on a row: it opens FormFichaPiezometria for the current
    ''' reading and writes back any situation it returns.
    ''' </summary>
    Private Sub ToolStripButton3_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripButton3.Click
        ' Lanza el formulario con los datos de la piezometria
        Dim currencyManager1 As CurrencyManager
        currencyManager1 = CType(Me.DataGridView1.BindingContext(dv), CurrencyManager)
        Dim dfecha As Date
        Dim mhoja As String, moctante As String, mtoma As String
        Dim msituacion As String
        mhoja = Me.hoja : moctante = Me.octante : mtoma = Me.toma
        ' The CurrencyManager reports position -1 when no row is current, for example when the
        ' query returned nothing; the method then returns before reading a cell.
        If currencyManager1.Position < 0 Then Exit Sub
        dfecha = CDate(Me.DataGridView1.Item(0, currencyManager1.Position).Value)
        msituacion = ""
        Dim fmedida As New FormFichaPiezometria(mhoja, moctante, mtoma, dfecha)
        fmedida.ShowDialog()
        If fmedida.situacion <> "" Then
            dv.AllowEdit = True
            Me.DataGridView1.Item(3, currencyManager1.Position).Value = fmedida.situacion
            dv.AllowEdit = False
        End If
        fmedida.Dispose()
    End Sub

    Private Sub ToolStripButton4_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripButton4.Click
        'Navegamos al primer registro
        Dim currencyManager1 As CurrencyManager
        currencyManager1 = CType(Me.DataGridView1.BindingContext(dv), CurrencyManager)
        ' It does nothing when already on the first row or when the list is empty, so the counter
        ' is rewritten only after a real move.
        If currencyManager1.Position > 0 Then
            currencyManager1.Position = 0
            Me.ToolStripTextBox1.Text = (currencyManager1.Position + 1).ToString & " de " & currencyManager1.Count.ToString()
        End If
    End Sub

    Private Sub ToolStripButton5_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripButton5.Click
        'Navegamos al registro anterior
        Dim currencyManager1 As CurrencyManager
        currencyManager1 = CType(Me.DataGridView1.BindingContext(dv), CurrencyManager)
        ' The Position > 0 guard stops the position going below the first row; with Count 10 and
        ' Position 0, nothing happens.
        If currencyManager1.Position > 0 Then
            currencyManager1.Position -= 1
            Me.ToolStripTextBox1.Text = (currencyManager1.Position + 1).ToString & " de " & currencyManager1.Count.ToString()
        End If
    End Sub

    Private Sub ToolStripButton6_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripButton6.Click
        'Navegamos al registro siguiente
        Dim currencyManager1 As CurrencyManager
        currencyManager1 = CType(Me.DataGridView1.BindingContext(dv), CurrencyManager)
        ' This guard caps the position at Count - 1: with Count 10 and Position 9, nothing
        ' happens. An empty list (Count 0, Position -1) also fails the test.
        If currencyManager1.Position < currencyManager1.Count - 1 Then
            currencyManager1.Position += 1
            Me.ToolStripTextBox1.Text = (currencyManager1.Position + 1).ToString & " de " & currencyManager1.Count.ToString()
        End If
    End Sub

    Private Sub ToolStripButton7_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripButton7.Click
        'Navegamos al último registro
        Dim currencyManager1 As CurrencyManager
        currencyManager1 = CType(Me.DataGridView1.BindingContext(dv), CurrencyManager)
        ' This jumps to Count - 1 unless the position is already there: 12 rows from position 3
        ' set Position to 11, and the counter shows "12 de 12".
        If currencyManager1.Position < currencyManager1.Count - 1 Then
            currencyManager1.Position = currencyManager1.Count - 1
            Me.ToolStripTextBox1.Text = (currencyManager1.Position + 1).ToString & " de " & currencyManager1.Count.ToString()
        End If
    End Sub

    ''' <summary>
    ''' Finds the next row after the current one whose value in the chosen field starts with the
    ''' text in ToolStripTextBox2, ignoring case. It then selects that row, scrolls to it and moves
    ''' the CurrencyManager there.
    ''' </summary>
    Private Sub ToolStripButton8_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripButton8.Click
        'Botón de búsqueda
        Dim dvx As DataGridViewRow
        For Each dvx In Me.DataGridView1.Rows
            ' Rows up to and including the current one are skipped, so repeated clicks step from
            ' match to match. When the current row is the last row, no row is skipped, and the
            ' search starts again from the top.
            If dvx.Index <= Me.DataGridView1.CurrentRow.Index And Me.DataGridView1.CurrentRow.Index <> Me.DataGridView1.RowCount - 1 Then
                Continue For
            End If
            Dim field As String = Me.ToolStripComboBox1.Text
            If field = "" Or field Is Nothing Then Exit Sub
            ' DBNull counts as an empty string. The pattern is the typed text followed by "*",
            ' both upper-cased, so "ab" matches "ABC1". Characters such as ?, # and [ typed by the
            ' user act as Like wildcards.
            If CStr(If(IsDBNull(dvx.Cells(field).Value), "", dvx.Cells(field).Value)).ToUpper Like _
                (Me.ToolStripTextBox2.Text & "*").ToUpper Then
                Me.DataGridView1.ClearSelection()
                dvx.Selected = True
                Me.DataGridView1.FirstDisplayedScrollingRowIndex = dvx.Index
                Dim currencyManager1 As CurrencyManager
                currencyManager1 = CType(Me.DataGridView1.BindingContext(dv), CurrencyManager)
                ' The CurrencyManager position is set to the grid row index; the two match because
                ' the grid rows follow the order of dv.
                currencyManager1.Position = dvx.Index
                Me.ToolStripTextBox1.Text = (currencyManager1.Position + 1).ToString & " de " & currencyManager1.Count.ToString()
                Exit Sub
            End If
        Next

    End Sub

    ''' <summary>
    ''' Disposing the form closes its window.
    ''' </summary>
    Private Sub ToolStripButton10_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripButton10.Click
        'Salir
        Me.Dispose()
    End Sub

    Private Sub ToolStripButton11_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripButton11.Click
        'Conex/descon a BBDD
        If miConexionBD.Administrador = False Then
            ' Sets the shared Administrador flag. The Paint handlers of buttons 1, 2 and 11 read
            ' it, so those buttons change state on their next repaint.
            miConexionBD.Administrador = True
        End If
    End Sub

    Private Sub ToolStripButton11_Paint(ByVal sender As Object, ByVal e As System.Windows.Forms.PaintEventArgs) Handles ToolStripButton11.Paint
        'Oculta el botón de conexión una vez conectado a la BBDD
        If miConexionBD.Administrador = True Then
            ' Once Administrador is True, the connect button hides itself the first time it is
            ' painted; any exception raised while hiding it is ignored.
            Try
                Me.ToolStripButton11.Visible = False
            Catch ex As Exception

            End Try
        End If
    End Sub

    ''' <summary>
    ''' Reloads the data and rebuilds the menu and combo, so any RowFilter and any column hidden
    ''' through the menu are lost along with the old view.
    ''' </summary>
    Private Sub ToolStripButton12_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripButton12.Click
        'Actualizar el DataGridView
        Rellena_Datagridview()
    End Sub

    Private Sub ToolStripButton13_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripButton13.Click
        'Muestra información obtenida del sondeo abierto
        Dim conexionBD As OleDb.OleDbConnection
        Dim myCommand As OleDb.OleDbCommand
        Dim mydataset As DataSet
        Dim dataadapter As OleDb.OleDbDataAdapter

        If Not controlConexionBD() Then Exit Sub
        conexionBD = miConexionBD.Conexion
        myCommand = New OleDb.OleDbCommand
        With myCommand
            .Connection = conexionBD

            ' The four aggregates cover the same Z minus PNP value as COTA in the grid, over the
            ' same key. Readings of 100, 102 and 107 give an average of 103, a maximum of 107, a
            ' minimum of 100 and a count of 3. Grouping by the key returns one row, or none.
            .CommandText = "SELECT Avg([toma].[z]-[ipa2].[pnp]) AS Promedio, Max([toma].[z]-[ipa2].[pnp]) AS Max, Min([toma].[z]-[ipa2].[pnp]) AS Min, Count([toma].[z]-[ipa2].[pnp]) AS Cuenta " _
                & " FROM IPA2 INNER JOIN TOMA ON (IPA2.C_TOMA = TOMA.C_TOMA) AND (IPA2.C_OCT = TOMA.C_OCT) AND (IPA2.C_HOJA = TOMA.C_HOJA) " _
                & " WHERE(((IPA2.C_HOJA) = ?) And ((IPA2.C_OCT) = ?) And ((IPA2.C_TOMA) = ?)) " _
                & " GROUP BY TOMA.C_HOJA, TOMA.C_OCT, TOMA.C_TOMA "
            ' As in Rellena_Datagridview, the parameters bind by position to the three ? marks.
            .Parameters.AddWithValue("@hoja", If(hoja, ""))
            .Parameters.AddWithValue("@octante", If(octante, ""))
            .Parameters.AddWithValue("@toma", If(toma, ""))
            .CommandType = CommandType.Text
        End With
        dataadapter = New OleDb.OleDbDataAdapter(myCommand)
        mydataset = New DataSet
        ' Fill loads the result into a table named "infocotas", but the lines that follow read it
        ' by index 0.
        dataadapter.Fill(mydataset, "infocotas")
        Try
            Dim cm, mx, mn, prom As String
            ' Values are rounded to three decimals. If the query returned no row, Rows(0) throws;
            ' a DBNull aggregate makes CDbl throw. Either way control goes to the Catch branch.
            prom = Math.Round(CDbl(mydataset.Tables(0).Rows(0).Item(0)), 3).ToString
            mx = Math.Round(CDbl(mydataset.Tables(0).Rows(0).Item(1)), 3).ToString
            mn = Math.Round(CDbl(mydataset.Tables(0).Rows(0).Item(2)), 3).ToString
            cm = mydataset.Tables(0).Rows(0).Item(3).ToString
            MessageBox.Show("Información Cota Piezométrica: " & ControlChars.Lf & " Promedio de cota = " & prom & ControlChars.Lf & " Máxima cota = " & mx & ControlChars.Lf & " Mínima cota = " & mn & ControlChars.Lf & " Cotas totales = " & cm, "Información adicional", MessageBoxButtons.OK, MessageBoxIcon.Information)
        Catch ex As Exception
            ' The same message covers every failure in the Try block, including an empty result.
            MessageBox.Show("No hay información adicional asociada", "Atención", MessageBoxButtons.OK, MessageBoxIcon.Information)
        End Try
    End Sub

    ''' <summary>
    ''' Changing the search field clears the filter box, which runs ToolStripTextBox3_TextChanged
    ''' with empty text. For a string column this filters on "like '%'"; for any other column it
    ''' sets an empty filter, which shows all rows.
    ''' </summary>
    Private Sub ToolStripComboBox1_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles ToolStripComboBox1.TextChanged
        'Limpia de búsqueda el textbox
        Me.ToolStripTextBox3.Clear()
    End Sub

    Private Sub ToolStripTextBox2_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles ToolStripTextBox2.TextChanged
        'Mientras se escribe se va buscando
        Dim dvx As DataGridViewRow
        ' Unlike button 8, every keystroke searches again from the first row, so the selection
        ' follows the first row whose value starts with the typed text.
        For Each dvx In Me.DataGridView1.Rows
            Dim field As String = Me.ToolStripComboBox1.Text
            ' With no field chosen, the search stops at once and the selection stays as it was.
            If field = "" Or field Is Nothing Then Exit Sub
            If CStr(If(IsDBNull(dvx.Cells(field).Value), "", dvx.Cells(field).Value)).ToUpper Like _
                (Me.ToolStripTextBox2.Text & "*").ToUpper Then
                Me.DataGridView1.ClearSelection()
                dvx.Selected = True
                Me.DataGridView1.FirstDisplayedScrollingRowIndex = dvx.Index
                Dim currencyManager1 As CurrencyManager
                currencyManager1 = CType(Me.DataGridView1.BindingContext(dv), CurrencyManager)
                currencyManager1.Position = dvx.Index
                Me.ToolStripTextBox1.Text = (currencyManager1.Position + 1).ToString & " de " & currencyManager1.Count.ToString()
                Exit Sub
            End If
        Next
    End Sub

    ''' <summary>
    ''' Rebuilds dv.RowFilter from the field chosen in the combo and the text typed in
    ''' ToolStripTextBox3, and the grid shows only the rows that match.
    ''' </summary>
    Private Sub ToolStripTextBox3_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles ToolStripTextBox3.TextChanged
        'Se usa el caja de filtro (le pasamos almenosuin % para mejorar el resultado)
        Dim filtro As String = ""
        ' A field name that is not a column of the table, for example text typed freely into the
        ' combo, leaves the current filter in place.
        If dv.Table.Columns(Me.ToolStripComboBox1.Text) Is Nothing Then Exit Sub
        ' For string columns the filter is a prefix match: "AB" becomes "[Proyecto] like 'AB%'".
        ' The Type.Name "String" becomes "string" after ToLower.
        If dv.Table.Columns(Me.ToolStripComboBox1.Text).DataType.Name.ToLower = "string" Then
            filtro = "[" & Me.ToolStripComboBox1.Text & "] like '" & Me.ToolStripTextBox3.Text & "%'"
        Else
            If Me.ToolStripTextBox3.Text.Trim.Length > 0 Then
                ' Other column types get an equality test with the raw text: "108.25" typed for
                ' Cota becomes "[Cota] = 108.25". Empty text leaves filtro as "", which removes
                ' the filter.
                filtro = "[" & Me.ToolStripComboBox1.Text & "] = " & Me.ToolStripTextBox3.Text
            End If
        End If
        Try
            ' An expression that cannot be parsed or compared, such as letters typed for a numeric
            ' column, throws here. The exception is ignored and the view keeps its previous
            ' filter.
            dv.RowFilter = filtro
        Catch ex As Exception

        End Try

    End Sub


End Class
