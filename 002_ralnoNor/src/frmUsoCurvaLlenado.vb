' Shows a DataTable in DataGridView1 and lets the user page through it, search it, filter it and
' hide its columns. The table is either handed to a constructor or loaded by name from a database
' file after the user picks a row of INFO. Rellena_Datagridview is the hub: it binds dv, the
' table's DefaultView, to the grid and rebuilds the column menu and the column combo. Every
' navigation, search and filter handler then works through dv's CurrencyManager or dv.RowFilter.
' The INFO choice also fills the metadata text boxes and sets codigoTablaLlenado, which the AJUSTE
' lookup and insert buttons need first. Header cells are painted by hand with TekenAchtergrond and
' the HAlignWithin/VAlignWithin helpers.
Imports System
Imports System.Data
Imports System.Data.OleDb
Imports VB = Microsoft.VisualBasic

Public Class frmUsoCurvaLlenado


    'Mis variables
    Private C_acu As String
    ''' <summary>
    ''' The start date, end date and time increment are stored by the five-argument constructor, and
    ''' no other code in this file reads them.
    ''' </summary>
    Private fecha_ini As Date
    Private fecha_fin As Date
    Private temp_inc As Integer
    ''' <summary>
    ''' View over the shown table that the grid is bound to; every CurrencyManager lookup and the
    ''' row filter go through it, so Rellena_Datagridview must have set it before the navigation,
    ''' search or filter handlers run.
    ''' </summary>
    Dim dv As DataView
    ''' <summary>
    ''' 1 when built with the five-argument constructor, which makes Rellena_Datagridview format
    ''' columns 0 and 1 as dates and column 3 with three decimals; 0 otherwise.
    ''' </summary>
    Dim tipocurva As Integer
    ''' <summary>
    ''' Row picked in a frmEvolTemp dialog: ToolStripButton1_Click stores an INFO row here and
    ''' ToolStripButton13_Click later overwrites it with an AJUSTE row, so its columns depend on
    ''' which button ran last.
    ''' </summary>
    Dim tablaLlenadoRow As DataGridViewRow
    ''' <summary>
    ''' Name of the table in midataset to show; Rellena_Datagridview looks the table up by this
    ''' name, so it must match the name the table was filled or added under.
    ''' </summary>
    Dim tablaLlenadoNombre As String
    ''' <summary>
    ''' Columns of INFO offered in the chooser dialog; every column name that ToolStripButton1_Click
    ''' reads from the chosen row must appear in this list. The trailing space keeps it apart from
    ''' the FROM that follows.
    ''' </summary>
    Dim listaCampos As String = "ACUIFERO, C_ACU, REGION, PIEZOMETRO_HOJA, PIEZOMETRO_OCT, PIEZOMETRO_TOMA, NPL, RESERVA_MAX, TABLA_LLENADO, TIPO_TABLA, CODIGO "
    Public auxhoja As String
    Public auxoct As String
    Public auxtoma As String
    Public colpiezo As String
    Public nombrescol As ArrayList
    ''' <summary>
    ''' Key of the chosen table, taken from CODIGO of the INFO row; the AJUSTE lookup exits until it
    ''' is set, and the AJUSTE insert writes it as the new row's first field.
    ''' </summary>
    Public codigoTablaLlenado As String

    ''' <summary>
    ''' Holds the shown table; the constructors add the caller's table to it, and each database load
    ''' replaces it with a new DataSet.
    ''' </summary>
    Public midataset As New DataSet

    Public Sub New()

        ' Llamada necesaria para el diseñador.
        Me.InitializeComponent()

        ' Agregue cualquier inicialización después de la llamada a InitializeComponent().

    End Sub
    ''' <summary>
    ''' Shows a ready-made table with no date formatting; ToolStripButton3 is disposed, so the
    ''' EstimacionIndirectaForm button is not offered on this form.
    ''' </summary>
    Public Sub New(ByVal tabla As DataTable)

        ' Llamada necesaria para el diseñador.
        Me.InitializeComponent()

        ' Agregue cualquier inicialización después de la llamada a InitializeComponent().
        Me.tipocurva = 0
        Me.ToolStripButton3.Dispose()
        ' A DataTable can belong to one DataSet only, so Tables.Add throws ArgumentException when
        ' the caller's table already sits in another DataSet.
        Me.midataset.Tables.Add(tabla)


    End Sub

    ''' <summary>
    ''' Sets tipocurva 1, so Rellena_Datagridview will treat columns 0 and 1 as dates and column 3
    ''' as a number; the passed table needs at least four columns in that layout.
    ''' </summary>
    Public Sub New(ByVal mi_acu As String, ByVal tabla As DataTable, ByVal mifechaini As Date, ByVal mifechafin As Date, ByVal inctiempo As Integer)

        ' Llamada necesaria para el diseñador.
        Me.InitializeComponent()

        ' Agregue cualquier inicialización después de la llamada a InitializeComponent().
        Me.tipocurva = 1
        Me.C_acu = mi_acu
        Me.midataset.Tables.Add(tabla)
        Me.fecha_ini = mifechaini
        Me.fecha_fin = mifechafin
        Me.temp_inc = inctiempo

    End Sub

    Public Sub cms_campo(ByVal sender As Object, ByVal e As MouseEventArgs)
        Dim miitemcms As ToolStripMenuItem = New ToolStripMenuItem

        miitemcms = sender
        Dim mitag As Integer = miitemcms.Tag
        If miitemcms.Checked = True Then
            Me.DataGridView1.Columns(mitag).Visible = False
            miitemcms.Checked = False
        ElseIf miitemcms.Checked = False Then
            Me.DataGridView1.Columns(mitag).Visible = True
            miitemcms.Checked = True
        End If
    End Sub

    ''' <summary>
    ''' Binds the grid to the DefaultView of the table named by tablaLlenadoNombre, then rebuilds
    ''' the column menu and the search combo from that table's columns. Both lists are cleared
    ''' first, so a reload neither duplicates items nor keeps those of an earlier table.
    ''' </summary>
    Private Sub Rellena_Datagridview()

        dv = Me.midataset.Tables.Item(Me.tablaLlenadoNombre).DefaultView
        ' Rows can be edited in the grid, but not added or deleted through this view.
        dv.AllowDelete = False
        dv.AllowEdit = True
        dv.AllowNew = False
        '
        DataGridView1.DataSource = dv
        'dataset hereda de la clase MarshalByValueComponent
        'es un objeto serializable en una ubicación de memoria
        'si se efectúan cambios en el origen, estos se reflejan también en el destino
        'y también en las conexiones enlazadas

        'formatos fecha
        If tipocurva = 1 Then
            ' These formats assume the tipocurva 1 layout; Columns(3) throws if the table has
            ' fewer than four columns.
            Me.DataGridView1.Columns(0).DefaultCellStyle.Format = "dd/MM/yyyy"
            Me.DataGridView1.Columns(1).DefaultCellStyle.Format = "dd/MM/yyyy"
            Me.DataGridView1.Columns(3).DefaultCellStyle.Format = "N3"
        End If

        Dim CurrencyManager1 As CurrencyManager
        CurrencyManager1 = DataGridView1.BindingContext(dv)
        ' Position is zero-based, so the first of 25 rows reads "1 de 25".
        ToolStripTextBox1.Text = (CurrencyManager1.Position + 1).ToString & " de " & CurrencyManager1.Count.ToString

        'Recurro al enumerador del datacolumn para que me interesa
        ' y asigno su caption al nuevo elemento
        Dim micolumndatagrid As DataColumn
        ToolStripComboBox1.Items.Clear()
        ContextMenuStrip1.Items.Clear()
        For Each micolumndatagrid In Me.midataset.Tables.Item(Me.tablaLlenadoNombre).Columns
            Dim micms_combobox As ToolStripMenuItem
            micms_combobox = New ToolStripMenuItem(micolumndatagrid.ColumnName)
            micms_combobox.Checked = True
            ' cms_campo later uses this ordinal as the grid column index to hide or show.
            micms_combobox.Tag = micolumndatagrid.Ordinal
            ContextMenuStrip1.Items.Add(micms_combobox)

            ' The handler goes on each new item; the earlier items went away with the Clear above.
            AddHandler micms_combobox.MouseDown, AddressOf cms_campo
            ToolStripComboBox1.Items.Add(micolumndatagrid.ColumnName)
        Next
        ' Picking the first column gives the search and filter handlers a column name to use; with
        ' a table of no columns this index is out of range.
        ToolStripComboBox1.SelectedIndex = 0

    End Sub

    ''' <summary>
    ''' Stretches an image over a rectangle and picks one of four slicing cases by comparing the
    ''' target size with the image size. The inset rectangle is all zeros, so the edge and corner
    ''' slices have zero size and only the center slices carry pixels.
    ''' </summary>
    Private Sub TekenAchtergrond(ByVal g As Graphics, ByVal obj As Image, ByVal r As Rectangle, ByVal index As Integer)
        If obj Is Nothing Then Return

        Dim w As Integer = obj.Width
        ' Obtenemos la parte mas interior/negra de la imagen. (al estar situado en la
        ' esquina izda/sup. se le puede obtener rapidamente)
        Dim notNinepatch As Rectangle = Rectangle.FromLTRB(0, 0, 0, 0)

        ' Dibujamos para que se vea como una cabecera
        Dim ss As Rectangle
        Dim ds As Rectangle

        ' Source frames start at (index - 1) times the image width, so index 1 reads from x = 0.
        Dim srcX As Integer = (index - 1) * w
        Dim srcY As Integer = 0

        Dim destX As Integer = r.Left
        Dim destY As Integer = r.Top

        ' Esta parte permite dibujar una imagen nine-patch de forma horizontal

        If r.Height > obj.Height AndAlso r.Width <= w Then
            ' top
            ss = New Rectangle(srcX, srcY, w, notNinepatch.Top)
            ds = New Rectangle(destX, destY, r.Width, notNinepatch.Top)
            g.DrawImage(obj, ds, ss, GraphicsUnit.Pixel)

            ' center
            ss = New Rectangle(srcX, srcY + notNinepatch.Top, w, obj.Height - (notNinepatch.Top - notNinepatch.Bottom))
            ' With zero insets the source height is obj.Height, and the correction below lowers it
            ' by one; for a 20 pixel high image, rows 0 to 18 are stretched over the whole target
            ' height.
            ds = New Rectangle(destX, destY + notNinepatch.Top, r.Width, r.Height - (notNinepatch.Top - notNinepatch.Bottom))
            If (notNinepatch.Top + notNinepatch.Bottom) = 0 Then
                ' Esta correccion es necesaria para rellenar las lineas de 9pixeles impares
                ss.Height -= 1
            End If
            g.DrawImage(obj, ds, ss, GraphicsUnit.Pixel)

            ' bottom
            ss = New Rectangle(srcX, srcY + (obj.Height - notNinepatch.Bottom), w, notNinepatch.Bottom)
            ds = New Rectangle(destX, destY + (r.Height - notNinepatch.Bottom), r.Width, notNinepatch.Bottom)
            g.DrawImage(obj, ds, ss, GraphicsUnit.Pixel)

        ElseIf r.Height <= obj.Height AndAlso r.Width > w Then
            ' left
            ss = New Rectangle(srcX, srcY, notNinepatch.Left, obj.Height)
            ds = New Rectangle(destX, destY, notNinepatch.Left, r.Height)
            g.DrawImage(obj, ds, ss, GraphicsUnit.Pixel)

            ' center
            ss = New Rectangle(srcX + notNinepatch.Left, srcY, w - (notNinepatch.Left - notNinepatch.Right), obj.Height)
            ' With zero insets the center slice spans the full image width w and the full target
            ' width.
            ds = New Rectangle(destX + notNinepatch.Left, destY, r.Width - (notNinepatch.Left - notNinepatch.Right), r.Height)
            g.DrawImage(obj, ds, ss, GraphicsUnit.Pixel)

            ' right
            ss = New Rectangle(srcX + (w - notNinepatch.Right), srcY, notNinepatch.Right, obj.Height)
            ds = New Rectangle(destX + (r.Width - notNinepatch.Right), destY, notNinepatch.Right, r.Height)
            g.DrawImage(obj, ds, ss, GraphicsUnit.Pixel)
        ElseIf r.Height <= obj.Height AndAlso r.Width <= w Then
            ' When the target is no larger than the image in either direction, the frame minus its
            ' last pixel row is scaled into the rectangle.
            ss = New Rectangle((index - 1) * w, 0, w, obj.Height - 1)
            g.DrawImage(obj, New Rectangle(destX, destY, r.Width, r.Height), ss, GraphicsUnit.Pixel)
        Else
            ' esta es la parte normal de 9pixeles.

            ' top-left
            ss = New Rectangle(srcX, srcY, notNinepatch.Left, notNinepatch.Top)
            ds = New Rectangle(destX, destY, notNinepatch.Left, notNinepatch.Top)
            g.DrawImage(obj, ds, ss, GraphicsUnit.Pixel)

            ' bottom-left
            ss = New Rectangle(srcX, srcY + (obj.Height - notNinepatch.Bottom), notNinepatch.Left, notNinepatch.Bottom)
            ds = New Rectangle(destX, destY + (r.Height - notNinepatch.Bottom), notNinepatch.Left, notNinepatch.Bottom)
            g.DrawImage(obj, ds, ss, GraphicsUnit.Pixel)

            ' left center
            ss = New Rectangle(srcX, srcY + notNinepatch.Top, notNinepatch.Left, obj.Height - (notNinepatch.Top - notNinepatch.Bottom))
            ds = New Rectangle(destX, destY + notNinepatch.Top, notNinepatch.Left, r.Height - (notNinepatch.Top - notNinepatch.Bottom))
            g.DrawImage(obj, ds, ss, GraphicsUnit.Pixel)

            ' top center
            ss = New Rectangle(srcX + notNinepatch.Left, srcY, w - (notNinepatch.Left - notNinepatch.Right), notNinepatch.Top)
            ds = New Rectangle(destX + notNinepatch.Left, destY, r.Width - (notNinepatch.Left - notNinepatch.Right), notNinepatch.Top)
            g.DrawImage(obj, ds, ss, GraphicsUnit.Pixel)

            ' top-right
            ss = New Rectangle(srcX + (w - notNinepatch.Right), srcY, notNinepatch.Right, notNinepatch.Top)
            ds = New Rectangle(destX + (r.Width - notNinepatch.Right), destY, notNinepatch.Right, notNinepatch.Top)
            g.DrawImage(obj, ds, ss, GraphicsUnit.Pixel)

            ' right center
            ss = New Rectangle(srcX + (w - notNinepatch.Right), srcY + notNinepatch.Top, notNinepatch.Right, obj.Height - (notNinepatch.Top - notNinepatch.Bottom))
            ds = New Rectangle(destX + (r.Width - notNinepatch.Right), destY + notNinepatch.Top, notNinepatch.Right, r.Height - (notNinepatch.Top - notNinepatch.Bottom))
            g.DrawImage(obj, ds, ss, GraphicsUnit.Pixel)

            ' bottom-right
            ss = New Rectangle(srcX + (w - notNinepatch.Right), srcY + (obj.Height - notNinepatch.Bottom), notNinepatch.Right, notNinepatch.Bottom)
            ds = New Rectangle(destX + (r.Width - notNinepatch.Right), destY + (r.Height - notNinepatch.Bottom), notNinepatch.Right, notNinepatch.Bottom)
            g.DrawImage(obj, ds, ss, GraphicsUnit.Pixel)

            ' bottom center
            ss = New Rectangle(srcX + notNinepatch.Left, srcY + (obj.Height - notNinepatch.Bottom), w - (notNinepatch.Left - notNinepatch.Right), notNinepatch.Bottom)
            ds = New Rectangle(destX + notNinepatch.Left, destY + (r.Height - notNinepatch.Bottom), r.Width - (notNinepatch.Left - notNinepatch.Right), notNinepatch.Bottom)
            g.DrawImage(obj, ds, ss, GraphicsUnit.Pixel)

            ' center center
            ss = New Rectangle(srcX + notNinepatch.Left, srcY + notNinepatch.Top, w - (notNinepatch.Left - notNinepatch.Right), obj.Height - (notNinepatch.Top - notNinepatch.Bottom))
            ds = New Rectangle(destX + notNinepatch.Left, destY + notNinepatch.Top, r.Width - (notNinepatch.Left - notNinepatch.Right), r.Height - (notNinepatch.Top - notNinepatch.Bottom))
            g.DrawImage(obj, ds, ss, GraphicsUnit.Pixel)
        End If
    End Sub

    ''' <summary>
    ''' ContentAlignment values are single bit flags, so each mask ORs the three alignments of one
    ''' column or row. And-ing an alignment with a mask is non-zero only when the alignment belongs
    ''' to that group.
    ''' </summary>
    Public Shared anyRight As ContentAlignment = ContentAlignment.BottomRight Or ContentAlignment.MiddleRight Or ContentAlignment.TopRight
    Public Shared anyTop As ContentAlignment = ContentAlignment.TopLeft Or ContentAlignment.TopCenter Or ContentAlignment.TopRight
    Public Shared anyBottom As ContentAlignment = ContentAlignment.BottomLeft Or ContentAlignment.BottomCenter Or ContentAlignment.BottomRight
    Public Shared anyCenter As ContentAlignment = ContentAlignment.TopCenter Or ContentAlignment.MiddleCenter Or ContentAlignment.BottomCenter
    Public Shared anyMiddle As ContentAlignment = ContentAlignment.MiddleLeft Or ContentAlignment.MiddleCenter Or ContentAlignment.MiddleRight


    ''' <summary>
    ''' Shifts the rectangle to place a box alignThis wide, then narrows it to that width. Centering
    ''' 37 pixel text in 100 pixels gives (100 - 37 + 1) / 2 = 32. Since '/' is floating division,
    ''' 36 pixel text gives 32.5, which is rounded when stored in the Integer X, to 32 under
    ''' banker's rounding.
    ''' </summary>
    Private Function HAlignWithin(ByVal alignThis As Size, ByVal withinThis As Rectangle, ByVal align As ContentAlignment) As Rectangle
        If (align And anyRight) <> 0 Then
            withinThis.X += (withinThis.Width - alignThis.Width)
        ElseIf (align And anyCenter) <> 0 Then
            withinThis.X += (withinThis.Width - alignThis.Width + 1) / 2
        End If
        withinThis.Width = alignThis.Width
        Return withinThis
    End Function

    ''' <summary>
    ''' Vertical counterpart of HAlignWithin. MiddleCenter lies in both anyMiddle and anyCenter, so
    ''' the two helpers together centre the text both ways.
    ''' </summary>
    Private Function VAlignWithin(ByVal alignThis As Size, ByVal withinThis As Rectangle, ByVal align As ContentAlignment) As Rectangle
        If (align And anyBottom) <> 0 Then
            withinThis.Y += (withinThis.Height - alignThis.Height)
        ElseIf (align And anyMiddle) <> 0 Then
            withinThis.Y += (withinThis.Height - alignThis.Height + 1) / 2
        End If
        withinThis.Height = alignThis.Height
        Return withinThis
    End Function

    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)

    End Sub


    Private Sub DataGridView1_CellContentClick(ByVal sender As System.Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles DataGridView1.CellContentClick
        Dim i As Integer = 0
        Dim CurrencyManager1 As CurrencyManager
        CurrencyManager1 = DataGridView1.BindingContext(dv)
    End Sub

    Private Sub DataGridView1_CellDoubleClick(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles DataGridView1.CellDoubleClick
        Dim i As Integer = 0

    End Sub


    ''' <summary>
    ''' Only header cells (RowIndex -1) that have a value are drawn here; data cells and the
    ''' valueless corner header fall through to the grid's own painting. Headers get the resource
    ''' image, the centred caption and a border, and Handled is set so the grid does not paint over
    ''' them.
    ''' </summary>
    Private Sub DataGridView1_CellPainting(ByVal sender As System.Object, ByVal e As System.Windows.Forms.DataGridViewCellPaintingEventArgs) Handles DataGridView1.CellPainting
        If e.Value Is Nothing Then
            Return
        End If
        If e.RowIndex <> -1 Then

        Else
            Dim mityped_brush As Brush

            Dim img As System.Drawing.Image = My.Resources.Resources.Header
            ' Index 1 draws from the left edge of the header image.
            Me.TekenAchtergrond(e.Graphics, img, e.CellBounds, 1)
            img.Dispose()


            Dim strFormat As StringFormat = New StringFormat()
            strFormat.HotkeyPrefix = System.Drawing.Text.HotkeyPrefix.Show

            ' Measured with the same hotkey setting used for drawing, so an '&' in a caption is
            ' treated the same way in both steps.
            Dim textSize As SizeF = e.Graphics.MeasureString(e.Value.ToString(), Me.Font, New SizeF(e.CellBounds.Width, e.CellBounds.Height), strFormat)

            'We use a size empty it to will be altered by the method MeasureString
            Dim alignThis As Size = New Size()

            ' Ceiling rounds the measured size up to whole pixels, so 36.2 x 13.1 becomes 37 x 14
            ' and the text is not clipped.
            alignThis = Size.Ceiling(textSize)

            Dim mematchwithinThis As Rectangle = e.CellBounds
            mematchwithinThis.Inflate(-4, -4)

            Dim rect As Rectangle = e.CellBounds

            'be able to center
            rect = Me.HAlignWithin(alignThis, rect, ContentAlignment.MiddleCenter)
            ' For a 100 x 22 cell and 37 x 14 text, X moves by 32 and Y by (22 - 14 + 1) / 2 =
            ' 4.5, rounded to 4.
            rect = Me.VAlignWithin(alignThis, rect, ContentAlignment.MiddleCenter)

            strFormat.Dispose()
            strFormat = New StringFormat()
            strFormat.HotkeyPrefix = System.Drawing.Text.HotkeyPrefix.Show

            mityped_brush = New SolidBrush(Color.FromArgb(21, 66, 139))

            e.Graphics.DrawString(e.Value.ToString, Me.Font, mityped_brush, rect, strFormat)
            mityped_brush.Dispose()
            strFormat.Dispose()

            'I draw the rectangle around the cell and showing on the grid.
            Dim myRectangle As Rectangle = New Rectangle(e.CellBounds.X - 1, e.CellBounds.Y, e.CellBounds.Width, e.CellBounds.Height - 1)
            e.Graphics.DrawRectangle(Pens.LightSlateGray, myRectangle)

            ' I purge the cell because you might be overlapping the elements when you use the mouse
            If e.Value Is Nothing AndAlso e.State = DataGridViewElementStates.None Then

            End If
            e.Handled = True
        End If

    End Sub
    ''' <summary>
    ''' Keeps the "n de m" counter in step when the user moves through the grid with the keyboard or
    ''' mouse.
    ''' </summary>
    Private Sub DataGridView1_CurrentCellChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles DataGridView1.CurrentCellChanged
        Dim CurrencyManager1 As CurrencyManager
        CurrencyManager1 = DataGridView1.BindingContext(dv)
        ToolStripTextBox1.Text = (CurrencyManager1.Position + 1).ToString & " de " & CurrencyManager1.Count.ToString

    End Sub

    ''' <summary>
    ''' A right click opens the column menu at the click point, given in grid coordinates.
    ''' </summary>
    Private Sub DataGridView1_MouseClick(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles DataGridView1.MouseClick
        If e.Button = Windows.Forms.MouseButtons.Right Then
            ContextMenuStrip1.Show(DataGridView1, e.Location)

        End If
    End Sub

    Private Sub frmUsoCurvaLlenado_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load

        'propiedades del datagridview
        DataGridView1.AlternatingRowsDefaultCellStyle.BackColor = Color.WhiteSmoke
        ' Users cannot reorder columns, so the grid stays in table order, as cms_campo's index
        ' lookup expects.
        DataGridView1.AllowUserToOrderColumns = False
        ' A table given to the constructor is shown at once; otherwise the database button fills the grid.
        If Me.midataset.Tables.Count > 0 Then tablaLlenadoNombre = Me.midataset.Tables(0).TableName : Rellena_Datagridview()

    End Sub


    ''' <summary>
    ''' Lets the user pick an INFO row, shows its metadata and loads the table named in its
    ''' TABLA_LLENADO cell from the database file. The outcome depends on the dialog's tablaLlenado
    ''' row, not on its DialogResult; while that row is Nothing, the form is left unchanged.
    ''' </summary>
    Private Sub ToolStripButton1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripButton1.Click
        Dim Elegir_tabla As New frmEvolTemp("SELECT " & listaCampos & " FROM INFO", "INFO")
        'Establecemos que el campo C_acu de la consulta es oculto
        Elegir_tabla.Button2.Visible = False

        'no debe visualizarse ningún texto por lo que no pondremos consulta

        Dim result As DialogResult = Elegir_tabla.ShowDialog(Me)
        If result = DialogResult.OK Then

        End If
        ' PRIMERO extraemos los datos de la consulta SQL Y vemos que tabla nos han pasado,
        'segundo vemos si nos han pasado el acuífero (si es que existe)
        'en tercer lugar vemos si nos han pasado el piezometro que hay que representar
        'en la consulta except solo deben aparecer los piezometros que se tengan que usar
        If Elegir_tabla.tablaLlenado Is Nothing Then
            Exit Sub
        End If
        Me.tablaLlenadoRow = Elegir_tabla.tablaLlenado
        ' Every column read here must be among those in listaCampos, the chooser query's column
        ' list.
        tablaLlenadoNombre = Me.tablaLlenadoRow.Cells("TABLA_LLENADO").Value.ToString
        codigoTablaLlenado = Me.tablaLlenadoRow.Cells("CODIGO").Value.ToString
        TextBoxacuifero.Text = Me.tablaLlenadoRow.Cells("ACUIFERO").Value.ToString
        TextBoxorigendatos.Text = Me.tablaLlenadoRow.Cells("TIPO_TABLA").Value.ToString
        TextBoxregion.Text = Me.tablaLlenadoRow.Cells("REGION").Value.ToString
        TextBoxpiezohoja.Text = Me.tablaLlenadoRow.Cells("PIEZOMETRO_HOJA").Value.ToString
        TextBoxpiezooct.Text = Me.tablaLlenadoRow.Cells("PIEZOMETRO_OCT").Value.ToString
        TextBoxpiezotoma.Text = Me.tablaLlenadoRow.Cells("PIEZOMETRO_TOMA").Value.ToString
        TextBoxnpl.Text = Me.tablaLlenadoRow.Cells("NPL").Value.ToString


        ' The needed values were copied out above, so the dialog can be released before the
        ' database work.
        Elegir_tabla.Dispose()


        'APERTURA DE CONEXIÓN Y QUERY
        Dim result_string As String = funAcaro.oArchiLlena.NombreCompleto 'ruta fichero
        Dim conexion As String = "Provider = Microsoft.JET.OLEDB.4.0;Data Source = " & result_string & ";"
        Dim connection As OleDbConnection = CType(funGene.funADO.openConnection(conexion, 2S), OleDbConnection)

        'rellena dataset
        Me.midataset = New DataSet
        ' Replacing midataset drops any table passed to a constructor. The table is filled under
        ' tablaLlenadoNombre so that Rellena_Datagridview finds it by that name.
        Dim dataadapter As New OleDbDataAdapter("Select * from " & Me.tablaLlenadoNombre, connection)
        Dim command As New OleDbCommandBuilder(dataadapter)
        ' AddWithKey also loads the primary key, so the filled table rejects duplicate keys.
        dataadapter.MissingSchemaAction = MissingSchemaAction.AddWithKey
        '

        Try
            ' If Fill or binding fails, the message is shown and the grid keeps its earlier
            ' binding, though the text boxes already show the new row's data.
            dataadapter.Fill(Me.midataset, Me.tablaLlenadoNombre)
            Rellena_Datagridview()

        Catch ex As Exception
            MessageBox.Show("Error en la importación de la tabla:" & vbCrLf & ex.Message)

        Finally
            ' openConnection gives Nothing when the file cannot be opened.
            If connection IsNot Nothing Then connection.Close()
        End Try
    End Sub


    ''' <summary>
    ''' Opens EstimacionDirectaForm with this form as its argument and lists the odd-indexed grid
    ''' columns in its ComboBox1: with columns 0 to 5, columns 1, 3 and 5 are added.
    ''' </summary>
    Private Sub ToolStripButton2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripButton2.Click
        Dim MisEstimaciones As New EstimacionDirectaForm(Me)
        Dim mycolumn As DataGridViewColumn
        For Each mycolumn In DataGridView1.Columns
            If mycolumn.Index >= 1 And (mycolumn.Index Mod 2 = 1) Then
                MisEstimaciones.ComboBox1.Items.Add(mycolumn.Name)
            End If

        Next

        MisEstimaciones.ShowDialog()
    End Sub

    ''' <summary>
    ''' Same column list as ToolStripButton2_Click, but for EstimacionIndirectaForm; forms built by
    ''' the table-only constructor have this button disposed.
    ''' </summary>
    Private Sub ToolStripButton3_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripButton3.Click
        Dim MisEstimaciones As New EstimacionIndirectaForm(Me)
        Dim mycolumn As DataGridViewColumn
        For Each mycolumn In DataGridView1.Columns
            If mycolumn.Index >= 1 And (mycolumn.Index Mod 2 = 1) Then
                MisEstimaciones.ComboBox1.Items.Add(mycolumn.Name)
            End If

        Next


        MisEstimaciones.ShowDialog()

    End Sub

    ''' <summary>
    ''' The four navigation buttons move the shared CurrencyManager of dv and refresh the counter
    ''' only when the position changes. Count - 1 is the last valid position, so with 10 rows Next
    ''' stops at position 9.
    ''' </summary>
    Private Sub ToolStripButton4_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripButton4.Click
        Dim CurrencyManager1 As CurrencyManager
        CurrencyManager1 = DataGridView1.BindingContext(dv)
        If CurrencyManager1.Position > 0 Then
            CurrencyManager1.Position = 0
            ToolStripTextBox1.Text = (CurrencyManager1.Position + 1).ToString & " de " & CurrencyManager1.Count.ToString

        End If
    End Sub

    ''' <summary>
    ''' Previous row; nothing happens at position 0.
    ''' </summary>
    Private Sub ToolStripButton5_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripButton5.Click
        Dim CurrencyManager1 As CurrencyManager
        CurrencyManager1 = DataGridView1.BindingContext(dv)
        If CurrencyManager1.Position > 0 Then
            CurrencyManager1.Position -= 1
            ToolStripTextBox1.Text = (CurrencyManager1.Position + 1).ToString & " de " & CurrencyManager1.Count.ToString
        End If

    End Sub

    Private Sub ToolStripButton6_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripButton6.Click
        Dim CurrencyManager1 As CurrencyManager
        CurrencyManager1 = DataGridView1.BindingContext(dv)
        If CurrencyManager1.Position < (CurrencyManager1.Count - 1) Then
            CurrencyManager1.Position += 1
            ToolStripTextBox1.Text = (CurrencyManager1.Position + 1).ToString & " de " & CurrencyManager1.Count.ToString
        End If


    End Sub

    Private Sub ToolStripButton7_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripButton7.Click
        Dim CurrencyManager1 As CurrencyManager
        CurrencyManager1 = DataGridView1.BindingContext(dv)
        If CurrencyManager1.Position < (CurrencyManager1.Count - 1) Then
            CurrencyManager1.Position = (CurrencyManager1.Count - 1)
            ToolStripTextBox1.Text = (CurrencyManager1.Position + 1).ToString & " de " & CurrencyManager1.Count.ToString
        End If

    End Sub

    ''' <summary>
    ''' Finds the next case-insensitive prefix match in the chosen column. Rows up to the current
    ''' one are skipped unless the current row is the last: with 10 rows and row 4 current it checks
    ''' rows 5 to 9, and with row 9 current it starts again at row 0. Without a match nothing
    ''' changes.
    ''' </summary>
    Private Sub ToolStripButton8_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripButton8.Click
        Dim mirow As DataGridViewRow
        For Each mirow In DataGridView1.Rows
            If mirow.Index <= DataGridView1.CurrentRow.Index And DataGridView1.CurrentRow.Index <> (DataGridView1.RowCount - 1) Then
                Continue For
            Else
                Dim mystring As String = ToolStripComboBox1.Text
                If mystring = "" Or mystring Is Nothing Then
                    Return
                End If
                ' Like with a trailing '*' makes this a prefix test; typed characters such as '?',
                ' '#', '[' and '*' act as Like patterns, not literals.
                If Convert.ToString(mirow.Cells(mystring).Value).ToUpper Like (ToolStripTextBox2.Text & "*").ToUpper Then
                    'Clear selected items
                    DataGridView1.ClearSelection()
                    'I change the selection of a line from datagridview
                    mirow.Selected = True
                    'I change the position of the slider to the line selected
                    DataGridView1.FirstDisplayedScrollingRowIndex = mirow.Index
                    'Movemos el cursor
                    Dim mycurrencymanager As CurrencyManager = CType(DataGridView1.BindingContext(dv), CurrencyManager)
                    ' The grid row index serves as the binding position because the grid rows come
                    ' from dv in its order.
                    mycurrencymanager.Position = mirow.Index
                    ToolStripTextBox1.Text = (mycurrencymanager.Position + 1).ToString & " de " & mycurrencymanager.Count.ToString
                    Return
                Else
                    Continue For
                End If
            End If
        Next

    End Sub

    Private Sub ToolStripButton10_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripButton10.Click
        ' Disposing closes the form with no confirmation.
        Me.Dispose()
    End Sub

    Private Sub ToolStripButton11_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripButton11.Click

    End Sub


    Private Sub ToolStripButton12_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripButton12.Click
        ' All three piezometer values, filled from the INFO row, must be present before the
        ' date-interval dialog receives them.
        If Me.TextBoxpiezohoja.Text = "" Or Me.TextBoxpiezooct.Text = "" Or Me.TextBoxpiezotoma.Text = "" Then
            Exit Sub
        End If

        Dim fechas As EligeFechasIntervalo = New EligeFechasIntervalo(Me.TextBoxpiezohoja.Text, Me.TextBoxpiezooct.Text, Me.TextBoxpiezotoma.Text)
        fechas.ShowDialog()
        If fechas.datatableresultado Is Nothing Then Exit Sub


    End Sub



    Private Sub ToolStripButton13_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripButton13.Click
        ' Needs the code set by ToolStripButton1_Click; the AJUSTE rows offered are filtered by
        ' that code in SQL.
        If Me.codigoTablaLlenado = "" Then Exit Sub
        Dim Elegir_tabla As New frmEvolTemp("SELECT * FROM AJUSTE WHERE CODIGO =" & Me.codigoTablaLlenado, "AJUSTE")

        Elegir_tabla.Text = "Seleccione el piezómetro y su ajuste deseado"
        Elegir_tabla.Button2.Visible = False

        'no debe visualizarse ningún texto por lo que no pondremos consulta

        Elegir_tabla.ShowDialog()

        ' This replaces the INFO row held in tablaLlenadoRow with the chosen AJUSTE row.
        Me.tablaLlenadoRow = Elegir_tabla.tablaLlenado


        If Me.tablaLlenadoRow Is Nothing Then Exit Sub
        ' Cells are taken by position, matching ToolStripButton14_Click, which writes the code to
        ' column 0 and these six boxes to columns 1 to 6, so the chooser grid must keep AJUSTE's
        ' column order.
        Me.TextBoxpiezo2hoja.Text = Me.tablaLlenadoRow.Cells.Item(1).Value
        Me.TextBoxpiezo2oct.Text = Me.tablaLlenadoRow.Cells.Item(2).Value
        Me.TextBoxpiezo2toma.Text = Me.tablaLlenadoRow.Cells.Item(3).Value
        Me.TextBoxa.Text = Me.tablaLlenadoRow.Cells.Item(4).Value
        Me.TextBoxb.Text = Me.tablaLlenadoRow.Cells.Item(5).Value
        Me.TextBoxn.Text = Me.tablaLlenadoRow.Cells.Item(6).Value

    End Sub


    ''' <summary>
    ''' Appends one AJUSTE row built from codigoTablaLlenado and the six text boxes. Filling first
    ''' gives the DataTable AJUSTE's columns and key. Update then runs the builder's INSERT for the
    ''' one row in Added state.
    ''' </summary>
    Private Sub ToolStripButton14_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripButton14.Click
        If MessageBox.Show("¿Esta seguro que desea agregar los datos de ajuste del piezómetro secundario?", "Atención", MessageBoxButtons.OKCancel, MessageBoxIcon.Question, MessageBoxDefaultButton.Button1) = DialogResult.Cancel Then Exit Sub


        Dim result_string As String = funAcaro.oArchiLlena.NombreCompleto 'ruta fichero
        Dim conexion As String = "Provider = Microsoft.JET.OLEDB.4.0;Data Source = " & result_string & ";"
        Dim connection As OleDbConnection = CType(funGene.funADO.openConnection(conexion, 2S), OleDbConnection)

        Dim consult_string As String = "select * from AJUSTE "
        Dim dataadapter As New OleDbDataAdapter(consult_string, connection)
        Dim command As New OleDbCommandBuilder(dataadapter)
        dataadapter.MissingSchemaAction = MissingSchemaAction.AddWithKey
        dataadapter.MissingMappingAction = MissingMappingAction.Passthrough
        'para que coja las insertCommand del dataadapter hay que asignarle el command del OleDbCommandBuilder
        dataadapter.InsertCommand = command.GetInsertCommand()

        Dim mydataTable As New DataTable
        'hay que rellenarlo con la tabla de la fuente de origen de datos para tener la estructura de la tabla 
        '(nombre y tipo de las columnas)
        'pero si no se pasan datos, en el datatable no hay nada y luego no se pueden añadir filas a la BBDD
        Try
            dataadapter.Fill(mydataTable)
        Catch
            ' A failed Fill closes the connection and passes the exception on to the caller.
            connection.Close()
            Throw
        End Try
        'una vez rellenada la estructura, podemos añadir filas

        Dim myNewRow As DataRow = mydataTable.NewRow()
        Dim i As Integer = 0

        Try
            ' Text assigned to typed columns is converted; a value a column cannot take throws,
            ' and the row is dropped after the message.
            myNewRow.Item(0) = Me.codigoTablaLlenado
            myNewRow.Item(1) = Me.TextBoxpiezo2hoja.Text
            myNewRow.Item(2) = Me.TextBoxpiezo2oct.Text
            myNewRow.Item(3) = Me.TextBoxpiezo2toma.Text
            myNewRow.Item(4) = Me.TextBoxa.Text
            myNewRow.Item(5) = Me.TextBoxb.Text
            myNewRow.Item(6) = Me.TextBoxn.Text

        Catch ex As Exception
            MessageBox.Show("Por favor especifique correctamente el parametro NPL", "Atención", MessageBoxButtons.OK, MessageBoxIcon.Error)
            connection.Close()
            Exit Sub

        End Try

        Try
            ' If AJUSTE has a primary key, AddWithKey has loaded it, so a key already present in
            ' the table throws ConstraintException here before Update reaches the database.
            mydataTable.Rows.Add(myNewRow)
            dataadapter.Update(mydataTable)

        Catch ex As Exception
            ' Errors from the add or from Update show the full exception text; the Finally closes
            ' the connection in every case.
            MessageBox.Show(ex.ToString)

        Finally
            connection.Close()
        End Try
    End Sub


    ''' <summary>
    ''' Choosing another column clears the filter text, which re-runs ToolStripTextBox3_TextChanged
    ''' when the box held text.
    ''' </summary>
    Private Sub ToolStripComboBox1_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripComboBox1.TextChanged
        ToolStripTextBox3.Clear()
    End Sub

    ''' <summary>
    ''' Search as you type: from the top, it selects and scrolls to the first row whose chosen
    ''' column starts with the typed text, ignoring case. Without a match the selection stays as it
    ''' was.
    ''' </summary>
    Private Sub ToolStripTextBox2_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripTextBox2.TextChanged
        Dim mirow As DataGridViewRow
        For Each mirow In Me.DataGridView1.Rows

            Dim mystring As String = ToolStripComboBox1.Text
            If mystring = "" Or mystring Is Nothing Then
                Return
            End If

            If Convert.ToString(mirow.Cells(mystring).Value).ToUpper Like (ToolStripTextBox2.Text & "*").ToUpper Then
                'Clear selected items
                DataGridView1.ClearSelection()
                'I change the selection of a line from datagridview
                mirow.Selected = True
                'I change the position of the slider to the line selected
                DataGridView1.FirstDisplayedScrollingRowIndex = mirow.Index
                'Movemos el cursor
                Dim mycurrencymanager As CurrencyManager = CType(DataGridView1.BindingContext(dv), CurrencyManager)
                mycurrencymanager.Position = mirow.Index
                ToolStripTextBox1.Text = (mycurrencymanager.Position + 1).ToString & " de " & mycurrencymanager.Count.ToString
                Exit For

            Else
                Continue For
            End If

        Next

    End Sub



    ''' <summary>
    ''' Filters the view by the chosen column. Text columns get a prefix LIKE with single quotes
    ''' doubled, so l'A becomes [COL] like 'l''A%'. Other types get an equality test, and blank text
    ''' there gives an empty filter that shows every row.
    ''' </summary>
    Private Sub ToolStripTextBox3_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripTextBox3.TextChanged
        Dim myfilter As String = ""

        ' Columns(name) gives Nothing for a name not in the table, so an unmatched combo text
        ' leaves the filter alone.
        If dv.Table.Columns(ToolStripComboBox1.Text) Is Nothing Then Exit Sub
        If dv.Table.Columns(ToolStripComboBox1.Text).DataType.Name.ToLower = "string" Then
            myfilter = "[" & ToolStripComboBox1.Text & "]" & " like '" & ToolStripTextBox3.Text.Replace("'", "''") & "%'"
        ElseIf ToolStripTextBox3.Text.Trim.Length > 0 Then
            ' The text goes in unquoted, so it must read as a literal of the column type, such as
            ' 12.5 for a Double column.
            myfilter = "[" & ToolStripComboBox1.Text & "]" & " = " & ToolStripTextBox3.Text
        End If

        Try
            ' Setting an invalid expression throws; the exception is swallowed and the view keeps
            ' its previous filter.
            Me.dv.RowFilter = myfilter
        Catch ex As Exception

        End Try
    End Sub

End Class
