Imports funHidro
Imports funDeclara
Imports funGDI
Partial Public Class FormPiezometros
    ''' <summary>
    ''' Holds the single form that Instance hands out; it is replaced only once it is Nothing or has
    ''' been disposed.
    ''' </summary>
    Private Shared ChildInstance As FormPiezometros = Nothing
    ''' <summary>
    ''' Receives the chosen row's key from ToolStripButton10_Click; the caller passes it in through
    ''' the two-argument constructor and reads it after the form closes.
    ''' </summary>
    Public objetodevuelto As clsPuntoDalronia
    ''' <summary>
    ''' Must be set before the form loads, because FormPiezometros_Load reads it once to remove the
    ''' editing buttons.
    ''' </summary>
    Public isVisor As Boolean = False
    ''' <summary>
    ''' The view bound to the grid; every CurrencyManager lookup in this class uses it as the
    ''' BindingContext key, so it must be assigned by Rellena_Datagridview before any navigation or
    ''' search runs.
    ''' </summary>
    Dim dv As DataView
    ''' <summary>
    ''' Aquifer code used as the single parameter of the main query; changed through
    ''' cambiar_codigoacu.
    ''' </summary>
    Dim codigoacu As String
#Region "opciones formulario"
    ''' <summary>
    ''' Each of these five masks ORs together three ContentAlignment flags that share a column or
    ''' row, so a single And tells whether an alignment falls in that group; HAlignWithin and
    ''' VAlignWithin rely on this.
    ''' </summary>
    Public Shared anyRight As ContentAlignment = ContentAlignment.TopRight Or ContentAlignment.MiddleRight Or ContentAlignment.BottomRight
    Public Shared anyTop As ContentAlignment = ContentAlignment.TopLeft Or ContentAlignment.TopCenter Or ContentAlignment.TopRight
    Public Shared anyBottom As ContentAlignment = ContentAlignment.BottomLeft Or ContentAlignment.BottomCenter Or ContentAlignment.BottomRight
    Public Shared anyCenter As ContentAlignment = ContentAlignment.TopCenter Or ContentAlignment.MiddleCenter Or ContentAlignment.BottomCenter
    Public Shared anyMiddle As ContentAlignment = ContentAlignment.MiddleCenter Or ContentAlignment.MiddleLeft Or ContentAlignment.MiddleRight
    ''' <summary>
    ''' Raised from DataGridView1_CurrentCellChanged1 with the current row's key columns and its UTM
    ''' X and Y values.
    ''' </summary>
    Public Event piezometro_click(ByVal hoja As String, ByVal octante As String, ByVal toma As String, ByVal nXx As Double, ByVal nYy As Double)
    Public Sub New(ByVal codacu As String)
        InitializeComponent()
        Me.codigoacu = codacu
    End Sub

    Public Sub New(ByVal codacu As String, ByRef datosdevueltos As clsPuntoDalronia)
        InitializeComponent()
        Me.codigoacu = codacu
        objetodevuelto = datosdevueltos
    End Sub
    ''' <summary>
    ''' Reuses the live form when there is one, so the code passed in is applied only when a new
    ''' form is built; to switch aquifers on an existing form, call cambiar_codigoacu.
    ''' </summary>
    Public Shared Function Instance(ByVal mcodAcuifero As String) As FormPiezometros
        If ChildInstance Is Nothing OrElse ChildInstance.IsDisposed = True Then
            ChildInstance = New FormPiezometros(mcodAcuifero)
        End If
        ChildInstance.BringToFront()
        Return ChildInstance
    End Function
    ''' <summary>
    ''' Stores the new code and reruns the full query, which also rebuilds the column menu and the
    ''' search combo.
    ''' </summary>
    Public Sub cambiar_codigoacu(ByVal nuevocodacu As String)
        codigoacu = nuevocodacu
        Rellena_Datagridview()
    End Sub
#End Region
    ''' <summary>
    ''' Bound to the context-menu item for column 0 by Rellena_Datagridview; each click flips the
    ''' item's check mark and the column's visibility together, so the two always agree.
    ''' </summary>
    Public Sub cms_hoja(ByVal sender As Object, ByVal e As MouseEventArgs)
        Dim item1 As New ToolStripMenuItem
        item1 = sender
        If item1.Checked = True Then
            Me.DataGridView1.Columns(0).Visible = False
            item1.Checked = False
        ElseIf item1.Checked = False Then
            Me.DataGridView1.Columns(0).Visible = True
            item1.Checked = True
        End If
    End Sub
    ''' <summary>
    ''' Same toggle as cms_hoja, for grid column 1.
    ''' </summary>
    Public Sub cms_octante(ByVal sender As Object, ByVal e As MouseEventArgs)
        Dim item2 As New ToolStripMenuItem
        item2 = sender
        If item2.Checked = True Then
            Me.DataGridView1.Columns(1).Visible = False
            item2.Checked = False
        ElseIf item2.Checked = False Then
            Me.DataGridView1.Columns(1).Visible = True
            item2.Checked = True
        End If
    End Sub
    ''' <summary>
    ''' Same toggle, for grid column 2.
    ''' </summary>
    Public Sub cms_toma(ByVal sender As Object, ByVal e As MouseEventArgs)
        Dim item3 As New ToolStripMenuItem
        item3 = sender
        If item3.Checked = True Then
            Me.DataGridView1.Columns(2).Visible = False
            item3.Checked = False
        ElseIf item3.Checked = False Then
            Me.DataGridView1.Columns(2).Visible = True
            item3.Checked = True
        End If
    End Sub
    ''' <summary>
    ''' Same toggle, for grid column 3.
    ''' </summary>
    Public Sub cms_descripcion(ByVal sender As Object, ByVal e As MouseEventArgs)
        Dim item4 As New ToolStripMenuItem
        item4 = sender
        If item4.Checked = True Then
            Me.DataGridView1.Columns(3).Visible = False
            item4.Checked = False
        ElseIf item4.Checked = False Then
            Me.DataGridView1.Columns(3).Visible = True
            item4.Checked = True
        End If
    End Sub
    ''' <summary>
    ''' Same toggle, for grid column 4, the UTM X value.
    ''' </summary>
    Public Sub cms_utmx(ByVal sender As Object, ByVal e As MouseEventArgs)
        Dim item5 As New ToolStripMenuItem
        item5 = sender
        If item5.Checked = True Then
            Me.DataGridView1.Columns(4).Visible = False
            item5.Checked = False
        ElseIf item5.Checked = False Then
            Me.DataGridView1.Columns(4).Visible = True
            item5.Checked = True
        End If
    End Sub
    ''' <summary>
    ''' Same toggle, for grid column 5, the UTM Y value.
    ''' </summary>
    Public Sub cms_utmy(ByVal sender As Object, ByVal e As MouseEventArgs)
        Dim item6 As New ToolStripMenuItem
        item6 = sender
        If item6.Checked = True Then
            Me.DataGridView1.Columns(5).Visible = False
            item6.Checked = False
        ElseIf item6.Checked = False Then
            Me.DataGridView1.Columns(5).Visible = True
            item6.Checked = True
        End If
    End Sub
    ''' <summary>
    ''' Same toggle, for grid column 6, the Z value.
    ''' </summary>
    Public Sub cms_cota(ByVal sender As Object, ByVal e As MouseEventArgs)
        Dim item7 As New ToolStripMenuItem
        item7 = sender
        If item7.Checked = True Then
            Me.DataGridView1.Columns(6).Visible = False
            item7.Checked = False
        ElseIf item7.Checked = False Then
            Me.DataGridView1.Columns(6).Visible = True
            item7.Checked = True
        End If
    End Sub
    ''' <summary>
    ''' Same toggle, for grid column 7.
    ''' </summary>
    Public Sub cms_nombre(ByVal sender As Object, ByVal e As MouseEventArgs)
        Dim item8 As New ToolStripMenuItem
        item8 = sender
        If item8.Checked = True Then
            Me.DataGridView1.Columns(7).Visible = False
            item8.Checked = False
        ElseIf item8.Checked = False Then
            Me.DataGridView1.Columns(7).Visible = True
            item8.Checked = True
        End If
    End Sub
    ''' <summary>
    ''' Same toggle, for grid column 8.
    ''' </summary>
    Public Sub cms_profundidad(ByVal sender As Object, ByVal e As MouseEventArgs)
        Dim item9 As New ToolStripMenuItem
        item9 = sender
        If item9.Checked = True Then
            Me.DataGridView1.Columns(8).Visible = False
            item9.Checked = False
        ElseIf item9.Checked = False Then
            Me.DataGridView1.Columns(8).Visible = True
            item9.Checked = True
        End If
    End Sub
    ''' <summary>
    ''' Same toggle, for grid column 9.
    ''' </summary>
    Public Sub cms_descripcion_p(ByVal sender As Object, ByVal e As MouseEventArgs)
        Dim item10 As New ToolStripMenuItem
        item10 = sender
        If item10.Checked = True Then
            Me.DataGridView1.Columns(9).Visible = False
            item10.Checked = False
        ElseIf item10.Checked = False Then
            Me.DataGridView1.Columns(9).Visible = True
            item10.Checked = True
        End If
    End Sub
    ''' <summary>
    ''' Same toggle, for grid column 10, the measurement count added after the fill.
    ''' </summary>
    Public Sub cms_Mediciones(ByVal sender As Object, ByVal e As MouseEventArgs)
        Dim item10 As New ToolStripMenuItem
        item10 = sender
        If item10.Checked = True Then
            Me.DataGridView1.Columns(10).Visible = False
            item10.Checked = False
        ElseIf item10.Checked = False Then
            Me.DataGridView1.Columns(10).Visible = True
            item10.Checked = True
        End If
    End Sub
    ''' <summary>
    ''' Loads every point of the current aquifer, adds a per-point measurement count, binds the
    ''' result read-only to the grid, and rebuilds the column menu and the search combo. Later code
    ''' reads grid columns by position (0–2 key, 4–5 coordinates, 9 type), so the SELECT order must
    ''' stay as it is.
    ''' </summary>
    Private Sub Rellena_Datagridview()
        ' When the connection check fails, nothing is loaded and the previous binding is left in
        ' place.
        If controlConexionBD() = False Then
            Exit Sub
        End If
        Dim cadenaconexion As String = miConexionBD.CadenaConexion
        Dim conexion As OleDb.OleDbConnection = miConexionBD.Conexion
        Dim comando As New OleDb.OleDbCommand
        With comando
            .Connection = conexion
            ' Joins each IPA1 point to its TOMA record on all four key fields and to the two
            ' lookup tables, keeping only rows of the requested aquifer. OleDb binds the ? marks
            ' by position, not by parameter name.
            .CommandText = "SELECT IPA1.C_HOJA, IPA1.C_OCT, IPA1.C_TOMA, IPA_TIPO.DESCRI, TOMA.X_UTM, TOMA.Y_UTM, TOMA.Z, TOMA.NOMBRE, IPA1.PROF, IPA_PIEZOMETRO.DESCRI" & _
                         " FROM (((IPA1 INNER JOIN TOMA ON (IPA1.TIPO = TOMA.TIPO) AND (IPA1.C_TOMA = TOMA.C_TOMA) AND (IPA1.C_OCT = TOMA.C_OCT) AND (IPA1.C_HOJA = TOMA.C_HOJA)) INNER JOIN IPA_TIPO ON IPA1.TIPO1 = IPA_TIPO.C) INNER JOIN IPA_PIEZOMETRO ON IPA1.P_TIPO = IPA_PIEZOMETRO.C) INNER JOIN ACU ON IPA1.C_ACU = ACU.C_ACU" & _
                         " WHERE (((ACU.C_ACU)=?));"
            ' A Nothing code is sent as an empty string rather than as a null parameter.
            .Parameters.AddWithValue("@C_ACU", If(codigoacu, String.Empty))
            .CommandType = CommandType.Text
        End With

        Dim da As New OleDb.OleDbDataAdapter(comando)
        Dim dset As New DataSet
        da.Fill(dset, "Piezometros")
        ' This column is appended after the ten query columns, so it takes ordinal 10, which the
        ' Select Case below and cms_Mediciones depend on.
        dset.Tables("Piezometros").Columns.Add("Mediciones", GetType(Integer))
        Dim filanueva As DataRow
        ' Runs one COUNT query per point. An aggregate without GROUP BY always returns exactly one
        ' row, so Rows(0) exists even for a point with no measurements and then holds 0.
        For Each filanueva In dset.Tables("Piezometros").Rows
            Dim hoja As String = filanueva.Item(0).ToString
            Dim oct As String = filanueva.Item(1).ToString
            Dim toma As String = filanueva.Item(2).ToString
            comando = New OleDb.OleDbCommand
            With comando
                .Connection = conexion
                ' Parameters are added in hoja, octante, toma order to match the three positional
                ' markers.
                .CommandText = "SELECT Count(IPA2.PNP) AS CuentaDePNP " & _
                                    " FROM IPA2 " & _
                                    " WHERE (((IPA2.C_HOJA)= ?) AND ((IPA2.C_OCT)=?) AND ((IPA2.C_TOMA)=?)) "
                .Parameters.AddWithValue("@C_HOJA", hoja)
                .Parameters.AddWithValue("@C_OCT", oct)
                .Parameters.AddWithValue("@C_TOMA", toma)
                .CommandType = CommandType.Text
            End With
            da = New OleDb.OleDbDataAdapter(comando)
            Dim cuenta As New DataSet
            da.Fill(cuenta, "Cuenta")
            filanueva.Item("Mediciones") = cuenta.Tables("Cuenta").Rows(0).Item(0)
        Next
        'Mejor trabajar con vistas
        dv = dset.Tables("Piezometros").DefaultView
        'Borrar, Modificar y añadir...
        dv.AllowDelete = False
        ' Edits through the view are blocked. Code elsewhere that writes to dv(i).Row directly
        ' still changes the underlying row.
        dv.AllowEdit = False
        dv.AllowNew = False
        'Enlaza datos
        DataGridView1.DataSource = dv
        'Obtenemos currencymanager que nos 
        'permite indicar posicion
        Dim cm As CurrencyManager
        ' The same view key returns the grid's own CurrencyManager, so its Position is the grid's
        ' current row.
        cm = DataGridView1.BindingContext(dv)
        'Indicamos posicion 
        'con respecto a numero de registros
        ToolStripTextBox1.Text = cm.Position + 1 & " de " & cm.Count.ToString
        'Reinicia opciones menu contextual
        Me.ContextMenuStrip1.Items.Clear()
        ' Both lists are cleared before rebuilding, so a reload does not stack duplicate menu
        ' entries or handlers on new items.
        Me.ToolStripComboBox1.Items.Clear()
        ' Renames each DataColumn by ordinal and creates a checked menu item wired to the matching
        ' cms_ toggle. The three key columns are tinted so they stand out.
        For Each columna As DataColumn In dset.Tables("Piezometros").Columns
            Select Case columna.Ordinal
                Case 0
                    columna.ColumnName = "Hoja"
                    Dim item1 As New ToolStripMenuItem("Hoja")
                    item1.Checked = True
                    Me.ContextMenuStrip1.Items.Add(item1)
                    AddHandler item1.MouseDown, AddressOf cms_hoja
                    Me.DataGridView1.Columns(0).DefaultCellStyle.BackColor = Color.PeachPuff
                Case 1
                    columna.ColumnName = "Octante"
                    Dim item2 As New ToolStripMenuItem("Octante")
                    item2.Checked = True
                    Me.ContextMenuStrip1.Items.Add(item2)
                    AddHandler item2.MouseDown, AddressOf cms_octante
                    Me.DataGridView1.Columns(1).DefaultCellStyle.BackColor = Color.PeachPuff
                Case 2
                    columna.ColumnName = "Toma"
                    Dim item3 As New ToolStripMenuItem("Toma")
                    item3.Checked = True
                    Me.ContextMenuStrip1.Items.Add(item3)
                    AddHandler item3.MouseDown, AddressOf cms_toma
                    Me.DataGridView1.Columns(2).DefaultCellStyle.BackColor = Color.PeachPuff
                Case 3
                    columna.ColumnName = "Descripción"
                    Dim item4 As New ToolStripMenuItem("Descripción")
                    item4.Checked = True
                    Me.ContextMenuStrip1.Items.Add(item4)
                    AddHandler item4.MouseDown, AddressOf cms_descripcion
                Case 4
                    columna.ColumnName = "UTM X"
                    Dim item5 As New ToolStripMenuItem("UTM X")
                    item5.Checked = True
                    Me.ContextMenuStrip1.Items.Add(item5)
                    AddHandler item5.MouseDown, AddressOf cms_utmx
                Case 5
                    columna.ColumnName = "UTM Y"
                    Dim item6 As New ToolStripMenuItem("UTM Y")
                    item6.Checked = True
                    Me.ContextMenuStrip1.Items.Add(item6)
                    AddHandler item6.MouseDown, AddressOf cms_utmy
                Case 6
                    columna.ColumnName = "Z"
                    Dim item7 As New ToolStripMenuItem("Z")
                    item7.Checked = True
                    Me.ContextMenuStrip1.Items.Add(item7)
                    AddHandler item7.MouseDown, AddressOf cms_cota
                Case 7
                    columna.ColumnName = "Nombre"
                    Dim item8 As New ToolStripMenuItem("Nombre")
                    item8.Checked = True
                    Me.ContextMenuStrip1.Items.Add(item8)
                    AddHandler item8.MouseDown, AddressOf cms_nombre
                Case 8
                    columna.ColumnName = "Profundidad"
                    Dim item9 As New ToolStripMenuItem("Profundidad")
                    item9.Checked = True
                    Me.ContextMenuStrip1.Items.Add(item9)
                    AddHandler item9.MouseDown, AddressOf cms_profundidad
                Case 9
                    columna.ColumnName = "Descripción P"
                    Dim item10 As New ToolStripMenuItem("Descripcion P")
                    item10.Checked = True
                    Me.ContextMenuStrip1.Items.Add(item10)
                    AddHandler item10.MouseDown, AddressOf cms_descripcion_p
                Case 10
                    columna.ColumnName = "Mediciones"
                    Dim item10 As New ToolStripMenuItem("Mediciones")
                    item10.Checked = True
                    Me.ContextMenuStrip1.Items.Add(item10)
                    AddHandler item10.MouseDown, AddressOf cms_Mediciones
            End Select
            'Rellena Combo de columnas
            Me.ToolStripComboBox1.Items.Add(columna.ColumnName)
        Next
        'Dejamos seleccionado el primer elemento del combo
        Me.ToolStripComboBox1.SelectedIndex = 0
        ' Closes the shared connection taken from miConexionBD once all counts have been read.
        conexion.Close()
    End Sub
    ''' <summary>
    ''' Selects the first row whose three key cells match the arguments with the Like operator,
    ''' compared in upper case, so the arguments may carry Like wildcards; for example, toma "1*"
    ''' matches "12". On a match, the grid scrolls to the row, the current position moves there, and
    ''' the "n de m" counter is refreshed.
    ''' </summary>
    Public Function resalta_piezometro(ByVal hoja As String, ByVal oct As String, ByVal toma As String) As Boolean
        For Each row As DataGridViewRow In Me.DataGridView1.Rows
            Dim s As String = Me.ToolStripComboBox1.Text
            ' When the search combo is empty, control jumps to the label at the end and the
            ' function returns its default, False, without checking any row.
            If s = "" Or s Is Nothing Then GoTo siguiente
            If CType(row.Cells(0).Value, String).ToUpper Like hoja.ToUpper And CType(row.Cells(1).Value, String).ToUpper Like oct.ToUpper And CType(row.Cells(2).Value, String).ToUpper Like toma.ToUpper Then
                Me.DataGridView1.ClearSelection()
                row.Selected = True
                Me.DataGridView1.FirstDisplayedScrollingRowIndex = row.Index
                Dim cm2 As CurrencyManager
                cm2 = DataGridView1.BindingContext(dv)
                cm2.Position = row.Index
                Me.ToolStripTextBox1.Text = cm2.Position + 1 & " de " & cm2.Count.ToString
                Return True
            End If
        Next
        Return False
siguiente:
    End Function
    ''' <summary>
    ''' Like resalta_piezometro, but the key cells must equal the arguments exactly, ignoring case,
    ''' and the combo text is not consulted.
    ''' </summary>
    Public Function selecciona_registro(ByVal mhoja As String, ByVal moctante As String, ByVal mtoma As String) As Boolean
        Dim row As DataGridViewRow
        For Each row In DataGridView1.Rows
            If CStr(row.Cells(0).Value).ToUpper = mhoja.ToUpper And CStr(row.Cells(1).Value).ToUpper = moctante.ToUpper And CStr(row.Cells(2).Value).ToUpper = mtoma.ToUpper Then
                Me.DataGridView1.ClearSelection()
                row.Selected = True
                Me.DataGridView1.FirstDisplayedScrollingRowIndex = row.Index
                Dim cm As CurrencyManager
                cm = DataGridView1.BindingContext(dv)
                cm.Position = row.Index
                Me.ToolStripTextBox1.Text = cm.Position + 1 & " de " & cm.Count.ToString
                Return True
            End If
        Next
        Return False
    End Function
    ''' <summary>
    ''' Stretches a horizontal strip of the image, starting at x = (index - 1) * image width, into
    ''' rectangle r; the branch taken depends on whether r is taller and/or wider than the image.
    ''' The border widths in brdr are all zero, so the edge and corner slices have zero size and
    ''' only the middle slice is painted. For example, a 100x20 image in a 150x24 cell takes the
    ''' last branch, and the center slice maps source (0,0,100,20) onto the whole cell.
    ''' </summary>
    Private Sub TekenAchtergrond(ByVal g As Graphics, ByVal obj As Image, ByVal r As Rectangle, ByVal index As Integer)
        If obj Is Nothing Then Return
        Dim brdr As New Rectangle
        Dim w As Integer = obj.Width : brdr = Rectangle.FromLTRB(0, 0, 0, 0)
        Dim xx As Integer = (index - 1) * w, yy As Integer = 0
        Dim xxr As Integer = r.Left, yyr As Integer = r.Top
        Dim trg As Rectangle, vrd As Rectangle
        '
        If r.Height > obj.Height AndAlso r.Width <= w Then
            vrd = New Rectangle(xx, yy, w, brdr.Top)
            trg = New Rectangle(xxr, yyr, r.Width, brdr.Top)
            g.DrawImage(obj, trg, vrd, GraphicsUnit.Pixel)
            vrd = New Rectangle(xx, yy + brdr.Top, w, obj.Height - (brdr.Top - brdr.Bottom))
            trg = New Rectangle(xxr, yyr + brdr.Top, r.Width, r.Height - (brdr.Top - brdr.Bottom))
            ' With no top or bottom border, one pixel row is trimmed from the bottom of the source
            ' before stretching.
            If brdr.Top + brdr.Bottom = 0 Then vrd.Height -= 1
            g.DrawImage(obj, trg, vrd, GraphicsUnit.Pixel)
            vrd = New Rectangle(xx, yy + (obj.Height - brdr.Bottom), w, brdr.Bottom)
            trg = New Rectangle(xxr, yyr + (r.Height - brdr.Bottom), r.Width, brdr.Bottom)
            g.DrawImage(obj, trg, vrd, GraphicsUnit.Pixel)
        ElseIf r.Height <= obj.Height AndAlso r.Width > w Then
            vrd = New Rectangle(xx, yy, brdr.Left, obj.Height)
            trg = New Rectangle(xxr, yyr, brdr.Left, r.Height)
            g.DrawImage(obj, trg, vrd, GraphicsUnit.Pixel)
            vrd = New Rectangle(xx + brdr.Left, yy, w - (brdr.Left - brdr.Right), obj.Height)
            trg = New Rectangle(xxr + brdr.Left, yyr, r.Width - (brdr.Left - brdr.Right), r.Height)
            g.DrawImage(obj, trg, vrd, GraphicsUnit.Pixel)
            vrd = New Rectangle(xx + (w - brdr.Right), yy, brdr.Right, obj.Height)
            trg = New Rectangle(xxr + (r.Width - brdr.Right), yyr, brdr.Right, r.Height)
            g.DrawImage(obj, trg, vrd, GraphicsUnit.Pixel)
        ElseIf r.Height <= obj.Height AndAlso r.Width <= w Then
            ' When the cell fits inside the image, the full strip minus its last pixel row is
            ' scaled into the cell.
            vrd = New Rectangle((index - 1) * w, 0, w, obj.Height - 1)
            g.DrawImage(obj, New Rectangle(xxr, yyr, r.Width, r.Height), vrd, GraphicsUnit.Pixel)
        ElseIf r.Height > obj.Height AndAlso r.Width > w Then
            vrd = New Rectangle(xx, yy, brdr.Left, brdr.Top)
            trg = New Rectangle(xxr, yyr, brdr.Left, brdr.Top)
            g.DrawImage(obj, trg, vrd, GraphicsUnit.Pixel)
            vrd = New Rectangle(xx, yy + (obj.Height - brdr.Bottom), brdr.Left, brdr.Bottom)
            trg = New Rectangle(xxr, yyr + (r.Height - brdr.Bottom), brdr.Left, brdr.Bottom)
            g.DrawImage(obj, trg, vrd, GraphicsUnit.Pixel)
            vrd = New Rectangle(xx, yy + brdr.Top, brdr.Left, obj.Height - (brdr.Top - brdr.Bottom))
            trg = New Rectangle(xxr, yyr + brdr.Top, brdr.Left, r.Height - (brdr.Top - brdr.Bottom))
            g.DrawImage(obj, trg, vrd, GraphicsUnit.Pixel)
            vrd = New Rectangle(xx + brdr.Left, yy, w - (brdr.Left - brdr.Right), brdr.Top)
            trg = New Rectangle(xxr + brdr.Left, yyr, r.Width - (brdr.Left - brdr.Right), brdr.Top)
            g.DrawImage(obj, trg, vrd, GraphicsUnit.Pixel)
            vrd = New Rectangle(xx + (w - brdr.Right), yy, brdr.Right, brdr.Top)
            trg = New Rectangle(xxr + (r.Width - brdr.Right), yyr, brdr.Right, brdr.Top)
            g.DrawImage(obj, trg, vrd, GraphicsUnit.Pixel)
            vrd = New Rectangle(xx + (w - brdr.Right), yy + brdr.Top, brdr.Right, obj.Height - (brdr.Top - brdr.Bottom))
            trg = New Rectangle(xxr + (r.Width - brdr.Right), yyr + brdr.Top, brdr.Right, r.Height - (brdr.Top - brdr.Bottom))
            g.DrawImage(obj, trg, vrd, GraphicsUnit.Pixel)
            vrd = New Rectangle(xx + (w - brdr.Right), yy + (obj.Height - brdr.Bottom), brdr.Right, brdr.Bottom)
            trg = New Rectangle(xxr + (r.Width - brdr.Right), yyr + (r.Height - brdr.Bottom), brdr.Right, brdr.Bottom)
            g.DrawImage(obj, trg, vrd, GraphicsUnit.Pixel)
            vrd = New Rectangle(xx + brdr.Left, yy + (obj.Height - brdr.Bottom), w - (brdr.Left - brdr.Right), brdr.Bottom)
            trg = New Rectangle(xxr + brdr.Left, yyr + (r.Height - brdr.Bottom), r.Width - (brdr.Left - brdr.Right), brdr.Bottom)
            g.DrawImage(obj, trg, vrd, GraphicsUnit.Pixel)
            vrd = New Rectangle(xx + brdr.Left, yy + brdr.Top, w - (brdr.Left - brdr.Right), obj.Height - (brdr.Top - brdr.Bottom))
            trg = New Rectangle(xxr + brdr.Left, yyr + brdr.Top, r.Width - (brdr.Left - brdr.Right), r.Height - (brdr.Top - brdr.Bottom))
            g.DrawImage(obj, trg, vrd, GraphicsUnit.Pixel)
        End If
    End Sub
    ''' <summary>
    ''' Returns withinThis resized to the width of alignThis and moved right or to the center
    ''' according to the alignment group. For example, width 100 and text width 41 centered give X
    ''' += (100 - 41 + 1) / 2 = 30. A left alignment leaves X unchanged.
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
    ''' Vertical counterpart of HAlignWithin, using the bottom and middle masks; for example, height
    ''' 24 and text height 15 at MiddleCenter give Y += (24 - 15 + 1) / 2 = 5.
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
    Private Sub Button1_Click(ByVal sender As Object, ByVal e As EventArgs) Handles Button1.Click

    End Sub

    ''' <summary>
    ''' Uses the currency position, not e.RowIndex, to read the key of the current row, then opens
    ''' the point's record modally. A non-empty tipificado returned from the dialog is written into
    ''' column 9 of the underlying DataRow, so only the in-memory row changes here.
    ''' </summary>
    Private Sub DataGridView1_CellDoubleClick(ByVal sender As System.Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles DataGridView1.CellDoubleClick
        'Muestra ficha de piezómetro
        Dim cm As CurrencyManager
        cm = DataGridView1.BindingContext(dv)
        Dim hoja As String = DataGridView1(0, cm.Position).Value.ToString
        Dim octante As String = DataGridView1(1, cm.Position).Value.ToString
        Dim toma As String = DataGridView1(2, cm.Position).Value.ToString
        Dim dlg1 As New FormFichaPiezometro(hoja, octante, toma)
        dlg1.ShowDialog()
        If dlg1.tipificado <> "" Then
            dv(cm.Position).Row.Item(9) = dlg1.tipificado
        End If
        dlg1.Dispose()
    End Sub

    ''' <summary>
    ''' Custom-paints column headers only (RowIndex -1): a stretched resource image as background,
    ''' the caption centered in dark blue, and a slate border; then it sets Handled so the default
    ''' header painting is skipped. Cells with no value, and all data cells, keep the default
    ''' painting.
    ''' </summary>
    Private Sub DataGridView1_CellPainting(ByVal sender As Object, ByVal e As DataGridViewCellPaintingEventArgs) Handles DataGridView1.CellPainting
        If e.Value Is Nothing Then
            Exit Sub
        End If
        If e.RowIndex = -1 Then
            ' draw your image here
            Dim img As Image = My.Resources.Header
            TekenAchtergrond(e.Graphics, img, e.CellBounds, 1)
            img.Dispose()

            Dim drawFormat As New StringFormat
            drawFormat.HotkeyPrefix = System.Drawing.Text.HotkeyPrefix.Show
            With e.CellBounds
                ' The caption is measured within the cell size and then centered on both axes with
                ' the MiddleCenter flag, which falls in the anyCenter and anyMiddle groups.
                Dim rtrg As Rectangle = HAlignWithin(Size.Ceiling(e.Graphics.MeasureString(e.Value.ToString, Me.Font, New SizeF(e.CellBounds.Width, e.CellBounds.Height), drawFormat)), e.CellBounds, System.Drawing.ContentAlignment.MiddleCenter)
                rtrg = VAlignWithin(Size.Ceiling(e.Graphics.MeasureString(e.Value.ToString, Me.Font, New SizeF(e.CellBounds.Width, e.CellBounds.Height), drawFormat)), rtrg, System.Drawing.ContentAlignment.MiddleCenter)
                'Taken over From DataGridViewTextBoxCell (and modified):
                drawFormat.Dispose()
                drawFormat = New StringFormat
                drawFormat.HotkeyPrefix = System.Drawing.Text.HotkeyPrefix.Show
                Dim hBrush As New SolidBrush(Color.FromArgb(21, 66, 139))
                e.Graphics.DrawString(e.Value.ToString, Me.Font, hBrush, rtrg, drawFormat)
                hBrush.Dispose()
                drawFormat.Dispose()

                'paint the bottom border
                Dim bordeRect As New Rectangle(.X - 1, e.CellBounds.Y, e.CellBounds.Width, e.CellBounds.Height - 1)
                e.Graphics.DrawRectangle(Pens.LightSlateGray, bordeRect)

                e.Handled = True
            End With
        End If

    End Sub

    ''' <summary>
    ''' Keeps the "n de m" counter in step and raises piezometro_click with the current point's key
    ''' and UTM coordinates. Any failure, such as an empty grid or a null coordinate that cannot
    ''' convert to Double, silently skips the event.
    ''' </summary>
    Private Sub DataGridView1_CurrentCellChanged1(ByVal sender As Object, ByVal e As System.EventArgs) Handles DataGridView1.CurrentCellChanged
        Try
            'Coloca estado de control desplazamiento
            Dim cm As CurrencyManager = DataGridView1.BindingContext(dv)
            ToolStripTextBox1.Text = cm.Position + 1 & " de " & cm.Count.ToString
            Dim hoja As String = DataGridView1.Item(0, cm.Position).Value.ToString
            Dim oct As String = DataGridView1.Item(1, cm.Position).Value.ToString
            Dim toma As String = DataGridView1.Item(2, cm.Position).Value.ToString
            Dim nx As Double = DataGridView1.Item(4, cm.Position).Value
            Dim ny As Double = DataGridView1.Item(5, cm.Position).Value
            'Hoja, octante, toma, coord x, coord y
            RaiseEvent piezometro_click(hoja, oct, toma, nx, ny)

        Catch ex As Exception

        End Try
    End Sub

    Private Sub DataGridView1_KeyUp(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles DataGridView1.KeyUp
        If e.KeyCode = Keys.I Then
            ToolStripButton14_Click(sender, e)
        End If

    End Sub

    ''' <summary>
    ''' Only a right click opens the column-visibility menu, placed at the click point within the
    ''' grid.
    ''' </summary>
    Private Sub DataGridView1_MouseClick(ByVal sender As System.Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles DataGridView1.MouseClick
        If e.Button = Windows.Forms.MouseButtons.Right Then
            Me.ContextMenuStrip1.Show(Me.DataGridView1, e.Location)
        End If
    End Sub


    ''' <summary>
    ''' In viewer mode, the five editing and admin buttons are disposed before the data loads, so
    ''' later code must not assume they exist.
    ''' </summary>
    Private Sub FormPiezometros_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load
        If isVisor = True Then
            Me.ToolStripButton1.Dispose()
            Me.ToolStripButton2.Dispose()
            Me.ToolStripButton3.Dispose()
            Me.ToolStripButton11.Dispose()
            Me.ToolStripButton12.Dispose()
        End If

        Me.DataGridView1.AlternatingRowsDefaultCellStyle.BackColor = Color.WhiteSmoke
        Me.DataGridView1.AllowUserToOrderColumns = True
        Rellena_Datagridview()
    End Sub

    Private Sub ToolStripButton1_Click(ByVal sender As Object, ByVal e As EventArgs) Handles ToolStripButton1.Click

    End Sub


    ''' <summary>
    ''' Re-evaluated on every repaint, so the button follows the shared Administrador flag without
    ''' any explicit refresh.
    ''' </summary>
    Private Sub ToolStripButton1_Paint(ByVal sender As Object, ByVal e As PaintEventArgs) Handles ToolStripButton1.Paint

        If miConexionBD.Administrador = False Then
            Me.ToolStripButton1.Enabled = False
        Else
            Me.ToolStripButton1.Enabled = True
        End If
    End Sub


    Private Sub ToolStripButton2_Click(ByVal sender As Object, ByVal e As EventArgs) Handles ToolStripButton2.Click
    End Sub


    Private Sub ToolStripButton2_Paint(ByVal sender As Object, ByVal e As PaintEventArgs) Handles ToolStripButton2.Paint
        If miConexionBD.Administrador = False Then
            Me.ToolStripButton2.Enabled = False
        Else
            Me.ToolStripButton2.Enabled = True
        End If
    End Sub


    ''' <summary>
    ''' Same flow as the double-click handler: opens the current point's record and copies a
    ''' returned type into column 9.
    ''' </summary>
    Private Sub ToolStripButton3_Click(ByVal sender As Object, ByVal e As EventArgs) Handles ToolStripButton3.Click
        Dim cm As CurrencyManager
        cm = DataGridView1.BindingContext(dv)
        Dim hoja As String = DataGridView1(0, cm.Position).Value.ToString
        Dim octante As String = DataGridView1(1, cm.Position).Value.ToString
        Dim toma As String = DataGridView1(2, cm.Position).Value.ToString
        Dim dlg1 As New FormFichaPiezometro(hoja, octante, toma)

        dlg1.ShowDialog()
        If dlg1.tipificado <> "" Then
            dv(cm.Position).Row.Item(9) = dlg1.tipificado
        End If
        dlg1.Dispose()
    End Sub


    ''' <summary>
    ''' Moves to the first row only when not already there; the counter shows Position + 1 because
    ''' Position is zero-based.
    ''' </summary>
    Private Sub ToolStripButton4_Click(ByVal sender As Object, ByVal e As EventArgs) Handles ToolStripButton4.Click
        Try
            Dim cm As CurrencyManager
            cm = DataGridView1.BindingContext(dv)
            If cm.Position > 0 Then
                'Muestra primer registro
                cm.Position = 0
                ToolStripTextBox1.Text = cm.Position + 1 & " de " & cm.Count.ToString
            End If
        Catch ex As Exception

        End Try
    End Sub


    ''' <summary>
    ''' Steps back one row unless already at row 0.
    ''' </summary>
    Private Sub ToolStripButton5_Click(ByVal sender As Object, ByVal e As EventArgs) Handles ToolStripButton5.Click
        Try
            Dim cm As CurrencyManager
            cm = DataGridView1.BindingContext(dv)
            If cm.Position > 0 Then
                'retrocede registro
                cm.Position -= 1
                ToolStripTextBox1.Text = cm.Position + 1 & " de " & cm.Count.ToString
            End If
        Catch ex As Exception

        End Try

    End Sub


    ''' <summary>
    ''' Steps forward unless already at the last row; for example, with Count 5, Position stays at
    ''' 4.
    ''' </summary>
    Private Sub ToolStripButton6_Click(ByVal sender As Object, ByVal e As EventArgs) Handles ToolStripButton6.Click
        Try
            Dim cm As CurrencyManager
            cm = DataGridView1.BindingContext(dv)
            If cm.Position < cm.Count - 1 Then
                'Muestra siguiente registro
                cm.Position += 1
                ToolStripTextBox1.Text = cm.Position + 1 & " de " & cm.Count.ToString
            End If
        Catch ex As Exception

        End Try

    End Sub


    ''' <summary>
    ''' Jumps to the last row, Count - 1, unless already there.
    ''' </summary>
    Private Sub ToolStripButton7_Click(ByVal sender As Object, ByVal e As EventArgs) Handles ToolStripButton7.Click
        Try
            Dim cm As CurrencyManager
            cm = DataGridView1.BindingContext(dv)
            If cm.Position < cm.Count - 1 Then
                'Muestra ultimo registro
                cm.Position = cm.Count - 1
                ToolStripTextBox1.Text = cm.Position + 1 & " de " & cm.Count.ToString
            End If
        Catch ex As Exception

        End Try

    End Sub


    ''' <summary>
    ''' Find-next: rows up to and including the current one are skipped, unless the current row is
    ''' the last, in which case the search starts again from the top. The first later row whose cell
    ''' in the combo's column starts with the search text, ignoring case and treating DBNull as "",
    ''' is selected; for example, current row 3 of 10 searches rows 4 to 9. If nothing matches, the
    ''' selection does not change.
    ''' </summary>
    Private Sub ToolStripButton8_Click(ByVal sender As Object, ByVal e As EventArgs) Handles ToolStripButton8.Click
        For Each row As DataGridViewRow In Me.DataGridView1.Rows
            If Not (row.Index <= Me.DataGridView1.CurrentRow.Index And Me.DataGridView1.CurrentRow.Index <> Me.DataGridView1.RowCount - 1) Then
                Dim s As String = Me.ToolStripComboBox1.Text
                If s = "" Or s Is Nothing Then Exit Sub
                If CType(If(IsDBNull(row.Cells(s).Value), "", row.Cells(s).Value), String).ToUpper Like (Me.ToolStripTextBox2.Text & "*").ToUpper Then
                    Me.DataGridView1.ClearSelection()
                    row.Selected = True
                    Me.DataGridView1.FirstDisplayedScrollingRowIndex = row.Index
                    Dim cm2 As CurrencyManager
                    cm2 = DataGridView1.BindingContext(dv)
                    cm2.Position = row.Index
                    Me.ToolStripTextBox1.Text = cm2.Position + 1 & " de " & cm2.Count.ToString
                    Exit For
                End If
            End If
        Next
    End Sub


    ''' <summary>
    ''' Copies the current row's three key columns into objetodevuelto and disposes the form, which
    ''' ends a ShowDialog call in the caller.
    ''' </summary>
    Private Sub ToolStripButton10_Click(ByVal sender As Object, ByVal e As EventArgs) Handles ToolStripButton10.Click
        Dim cm As CurrencyManager
        cm = DataGridView1.BindingContext(dv)
        objetodevuelto.Hoja = DataGridView1.Item(0, cm.Position).Value.ToString
        objetodevuelto.Octante = DataGridView1.Item(1, cm.Position).Value.ToString
        objetodevuelto.Punto = DataGridView1.Item(2, cm.Position).Value.ToString
        Dispose()
    End Sub


    Private Sub ToolStripButton11_Click(ByVal sender As Object, ByVal e As EventArgs) Handles ToolStripButton11.Click
        If miConexionBD.Administrador = False Then
            miConexionBD.Administrador = True
        End If

    End Sub


    ''' <summary>
    ''' Hides the button whenever the shared flag is off; errors from changing its visibility are
    ''' ignored.
    ''' </summary>
    Private Sub ToolStripButton11_Paint(ByVal sender As Object, ByVal e As PaintEventArgs) Handles ToolStripButton11.Paint
        If miConexionBD.Administrador = False Then
            Try
                ToolStripButton11.Visible = False

            Catch ex As Exception
            End Try
        End If

    End Sub

    ''' <summary>
    ''' Reloads with the same aquifer code, discarding any in-memory type changes and the current
    ''' row filter.
    ''' </summary>
    Private Sub ToolStripButton12_Click(ByVal sender As Object, ByVal e As EventArgs) Handles ToolStripButton12.Click
        Rellena_Datagridview()
    End Sub


    ''' <summary>
    ''' Opens the measurement form for the current point without blocking, so several can stay open;
    ''' errors while reading the key are swallowed.
    ''' </summary>
    Private Sub ToolStripButton13_Click(ByVal sender As Object, ByVal e As EventArgs) Handles ToolStripButton13.Click
        Try
            Dim cm As CurrencyManager
            cm = DataGridView1.BindingContext(dv)
            Dim hoja As String = DataGridView1(0, cm.Position).Value.ToString
            Dim octante As String = DataGridView1(1, cm.Position).Value.ToString
            Dim toma As String = DataGridView1(2, cm.Position).Value.ToString
            Dim dlg1 As New FormPiezometria(hoja, octante, toma)
            dlg1.Show()
        Catch ex As Exception

        End Try
    End Sub

    ''' <summary>
    ''' Shows summary statistics of the heads for the current point, where each head is the point's
    ''' Z minus one IPA2 PNP reading. For example, Z 120 with readings 15.25 and 17.75 gives heads
    ''' 104.75 and 102.25, so the average is 103.5, the max 104.75, the min 102.25 and the count 2.
    ''' </summary>
    Private Sub ToolStripButton14_Click(ByVal sender As Object, ByVal e As EventArgs) Handles ToolStripButton14.Click
        Dim hoja As String
        Dim octav As String
        Dim toma As String
        Try
            Dim cm As CurrencyManager
            cm = DataGridView1.BindingContext(dv)
            hoja = DataGridView1(0, cm.Position).Value.ToString
            octav = DataGridView1(1, cm.Position).Value.ToString
            toma = DataGridView1(2, cm.Position).Value.ToString
        Catch ex As Exception
            MessageBox.Show("No ha sido posible establecer el piezométro actual seleccionado.", "Atención", MessageBoxButtons.OK, MessageBoxIcon.Error)
            Exit Sub
        End Try

        If controlConexionBD() = False Then
            Exit Sub
        End If

        Dim conn As OleDb.OleDbConnection = miConexionBD.Conexion
        Dim comando As New OleDb.OleDbCommand
        With comando
            .Connection = conn
            ' With GROUP BY, a point that has no readings returns no rows at all, so Rows(0) below
            ' throws and the "no information" message is shown instead.
            .CommandText = "SELECT Avg([toma].[z]-[ipa2].[pnp]) AS Promedio, Max([toma].[z]-[ipa2].[pnp]) AS Max, Min([toma].[z]-[ipa2].[pnp]) AS Min, Count([toma].[z]-[ipa2].[pnp]) AS Cuenta " & _
                      " FROM IPA2 INNER JOIN TOMA ON (IPA2.C_TOMA = TOMA.C_TOMA) AND (IPA2.C_OCT = TOMA.C_OCT) AND (IPA2.C_HOJA = TOMA.C_HOJA) " & _
                      " WHERE(((IPA2.C_HOJA) = ?) And ((IPA2.C_OCT) = ?) And ((IPA2.C_TOMA) = ?)) " & _
                      " GROUP BY TOMA.C_HOJA, TOMA.C_OCT, TOMA.C_TOMA "
            .Parameters.AddWithValue("@C_HOJA", hoja)
            .Parameters.AddWithValue("@C_OCT", octav)
            .Parameters.AddWithValue("@C_TOMA", toma)
            .CommandType = CommandType.Text
        End With
        Dim da As New OleDb.OleDbDataAdapter(comando)
        Dim micoleccion1 As New DataSet
        da.Fill(micoleccion1, "infocotas")
        Dim promedio As String
        Dim min As String
        Dim max As String
        Dim cuenta2 As String
        Try
            ' Average, maximum and minimum are rounded to three decimals before display; the count
            ' is shown as returned.
            promedio = System.Math.Round(CDbl(micoleccion1.Tables(0).Rows(0).Item(0)), 3).ToString
            max = System.Math.Round(CDbl(micoleccion1.Tables(0).Rows(0).Item(1)), 3).ToString
            min = System.Math.Round(CDbl(micoleccion1.Tables(0).Rows(0).Item(2)), 3).ToString
            cuenta2 = micoleccion1.Tables(0).Rows(0).Item(3).ToString
            MessageBox.Show("Información Cota Piezométrica: " + vbLf + " Promedio de cota = " + promedio + vbLf + " Máxima cota = " + max + vbLf + " Mínima cota = " + min + vbLf + " Cotas totales = " + cuenta2, "Información adicional", MessageBoxButtons.OK, MessageBoxIcon.Information)
        Catch ex As Exception
            MessageBox.Show("No hay información adicional asociada", "Atención", MessageBoxButtons.OK, MessageBoxIcon.Information)
        End Try

    End Sub
    ''' <summary>
    ''' Changing the filter column empties the filter box; if it held text, this re-runs
    ''' ToolStripTextBox3_TextChanged against the newly chosen column.
    ''' </summary>
    Private Sub ToolStripComboBox1_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles ToolStripComboBox1.TextChanged
        Me.ToolStripTextBox3.Clear()
    End Sub

    ''' <summary>
    ''' Incremental search from the top: on each keystroke, the first row whose cell in the chosen
    ''' column starts with the typed text, ignoring case, becomes current. Unlike ToolStripButton8,
    ''' it ignores the current position.
    ''' </summary>
    Private Sub ToolStripTextBox2_TextChanged(ByVal sender As Object, ByVal e As EventArgs) Handles ToolStripTextBox2.TextChanged
        For Each row As DataGridViewRow In Me.DataGridView1.Rows
            Dim s As String = Me.ToolStripComboBox1.Text
            If s = "" Or s Is Nothing Then Exit Sub
            If CType(If(IsDBNull(row.Cells(s).Value), "", row.Cells(s).Value), String).ToUpper Like (Me.ToolStripTextBox2.Text & "*").ToUpper Then
                Me.DataGridView1.ClearSelection()
                row.Selected = True
                Me.DataGridView1.FirstDisplayedScrollingRowIndex = row.Index
                Dim cm2 As CurrencyManager
                cm2 = DataGridView1.BindingContext(dv)
                cm2.Position = row.Index
                Me.ToolStripTextBox1.Text = cm2.Position + 1 & " de " & cm2.Count.ToString
                Exit For
            End If
        Next
    End Sub


    ''' <summary>
    ''' Filters the view on the combo's column. Text columns get a prefix LIKE with %, other types
    ''' an equality test, and empty text on a non-text column yields an empty expression, which
    ''' removes the filter. An expression the view rejects is swallowed and the previous filter
    ''' stays.
    ''' </summary>
    Private Sub ToolStripTextBox3_TextChanged(ByVal sender As Object, ByVal e As EventArgs) Handles ToolStripTextBox3.TextChanged
        Dim expresion As String = ""
        If Not dv.Table.Columns.Contains(ToolStripComboBox1.Text) Then Exit Sub
        If dv.Table.Columns(ToolStripComboBox1.Text).DataType.Name.ToLower = "string" Then
            expresion = "[" & ToolStripComboBox1.Text & "] like '" & Me.ToolStripTextBox3.Text & "%'"
        ElseIf Me.ToolStripTextBox3.Text.Trim.Length > 0 Then
            expresion = "[" & ToolStripComboBox1.Text & "] = " & Me.ToolStripTextBox3.Text
        End If
        Try
            dv.RowFilter = expresion
        Catch ex As Exception

        End Try
    End Sub

End Class
