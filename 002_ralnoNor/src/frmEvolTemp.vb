' Presents the rows of a caller-supplied query against the Jet database file named by
' funAcaro.oArchiLlena in a grid, and lets the user navigate, search, filter, hide columns, delete
' records, hand a row back to the caller, or build a monthly time series from the selected rows.
' The constructor stores the query and table name, and Load then calls Rellena_Datagridview, which
' fills the shared DataView dv; every navigation and search handler moves the CurrencyManager for
' dv and rewrites the "n de m" counter in ToolStripTextBox1. ToolStripButton2 chains several
' steps: it recreates a TE_ table, reads a date range, averages readings per month, maps each
' average through the row's fill table by linear interpolation, and inserts the results. Header
' cells are painted by hand through TekenAchtergrond and the two alignment helpers.
Imports funGene
Imports System.Drawing.Text.TextRenderingHint
Imports System.Drawing.Drawing2D


Public Class frmEvolTemp

    'Variable para recoger la tabla deseada de llenado
    Public tablaLlenado As DataGridViewRow

    ''' <summary>
    ''' Default view of the filled table; the grid binds to it, and every CurrencyManager lookup and
    ''' the RowFilter in ToolStripTextBox3_TextChanged go through this same instance, so it must be
    ''' set by Rellena_Datagridview before any of those handlers run.
    ''' </summary>
    Private dv As DataView
    ''' <summary>
    ''' SELECT text passed straight to the data adapter in Rellena_Datagridview.
    ''' </summary>
    Private consultaSQL As String
    ''' <summary>
    ''' Name given to the filled DataTable; it also picks the delete branch in ToolStripButton1
    ''' ("INFO" or "AJUSTE"), and any other name makes that button delete nothing.
    ''' </summary>
    Private nombreTabla As String

    ''' <summary>
    ''' Only stores the arguments; the database is not touched until the Load event calls
    ''' Rellena_Datagridview.
    ''' </summary>
    Sub New(ByVal miConsultaSQL As String, ByVal miNombreTabla As String)

        InitializeComponent()
        consultaSQL = miConsultaSQL
        nombreTabla = miNombreTabla
    End Sub


#Region "Redefinicion del Texto para las Cabeceras"
    ''' <summary>
    ''' Draws the index-th slice (one image width wide) of a horizontal strip image into r, choosing
    ''' one of four cases by whether r is taller and/or wider than the image. Each case splits
    ''' source and destination into edge and middle pieces from the margin rectangle b and stretches
    ''' the middle piece. Example: a 100x22 header with a 16x30 image falls in the second case (not
    ''' taller, wider), so the 16-pixel slice is stretched to 100 pixels across.
    ''' </summary>
    Private Sub TekenAchtergrond(ByVal g As Graphics, ByVal obj As Image, _
                                 ByVal r As Rectangle, ByVal index As Integer)
        ' No image means nothing is drawn, and the caller then goes on to draw only text and
        ' border.
        If obj Is Nothing Then Exit Sub

        Dim d As Integer = obj.Width
        ' Border margins of the slice; all four are zero here, so the edge pieces in every case
        ' have zero width or height and only the middle piece shows.
        Dim b As Rectangle = Rectangle.FromLTRB(0, 0, 0, 0)
        Dim sR As Rectangle
        Dim dR As Rectangle
        ' Left edge of the chosen slice in the strip: index 1 gives 0, index 2 gives one image
        ' width.
        Dim xS As Integer = (index - 1) * d
        Dim yS As Integer = 0
        Dim xD As Integer = r.Left
        Dim yD As Integer = r.Top

        ' Taller than the image but no wider: top, middle and bottom pieces, with the middle
        ' stretched vertically.
        If r.Height > obj.Height AndAlso r.Width <= d Then
            sR = New Rectangle(xS, yS, d, b.Top)
            dR = New Rectangle(xD, yD, r.Width, b.Top)
            g.DrawImage(obj, dR, sR, GraphicsUnit.Pixel)
            sR = New Rectangle(xS, yS + b.Top, d, obj.Height - _
                               (b.Top - b.Bottom))
            dR = New Rectangle(xD, yD + b.Top, r.Width, r.Height - _
                               (b.Top - b.Bottom))
            ' With no top or bottom margin the source middle is cut one pixel short, so the
            ' image's last row is not sampled into the stretch.
            If b.Top + b.Bottom = 0 Then sR.Height -= 1
            g.DrawImage(obj, dR, sR, GraphicsUnit.Pixel)
            sR = New Rectangle(xS, yS + (obj.Height - b.Bottom), d, _
                               b.Bottom)
            dR = New Rectangle(xD, yD + (r.Height - b.Bottom), r.Width, _
                               b.Bottom)
            g.DrawImage(obj, dR, sR, GraphicsUnit.Pixel)
        ElseIf r.Height <= obj.Height AndAlso r.Width > d Then
            sR = New Rectangle(xS, yS, b.Left, obj.Height)
            dR = New Rectangle(xD, yD, b.Left, r.Height)
            g.DrawImage(obj, dR, sR, GraphicsUnit.Pixel)
            sR = New Rectangle(xS + b.Left, yS, d - (b.Left - b.Right), _
                               obj.Height)
            dR = New Rectangle(xD + b.Left, yD, r.Width - (b.Left - b.Right), _
                               r.Height)
            g.DrawImage(obj, dR, sR, GraphicsUnit.Pixel)
            sR = New Rectangle(xS + (d - b.Right), yS, b.Right, obj.Height)
            dR = New Rectangle(xD + (r.Width - b.Right), yD, b.Right, _
                               r.Height)
            g.DrawImage(obj, dR, sR, GraphicsUnit.Pixel)
        ElseIf r.Height <= obj.Height AndAlso r.Width <= d Then
            sR = New Rectangle((index - 1) * d, 0, d, obj.Height - 1)
            g.DrawImage(obj, New Rectangle(xD, yD, r.Width, r.Height), sR, _
                        GraphicsUnit.Pixel)
        ElseIf r.Height > obj.Height AndAlso r.Width > d Then
            sR = New Rectangle(xS, yS, b.Left, b.Top)
            dR = New Rectangle(xD, yD, b.Left, b.Top)
            g.DrawImage(obj, dR, sR, GraphicsUnit.Pixel)
            sR = New Rectangle(xS, yS + (obj.Height - b.Bottom), b.Left, _
                               b.Bottom)
            dR = New Rectangle(xD, yD + (r.Height - b.Bottom), b.Left, _
                               b.Bottom)
            g.DrawImage(obj, dR, sR, GraphicsUnit.Pixel)
            sR = New Rectangle(xS, yS + b.Top, b.Left, obj.Height - _
                               (b.Top - b.Bottom))
            dR = New Rectangle(xD, yD + b.Top, b.Left, r.Height - _
                               (b.Top - b.Bottom))
            g.DrawImage(obj, dR, sR, GraphicsUnit.Pixel)
            sR = New Rectangle(xS + b.Left, yS, d - (b.Left - b.Right), _
                               b.Top)
            dR = New Rectangle(xD + b.Left, yD, r.Width - (b.Left - b.Right), _
                               b.Top)
            g.DrawImage(obj, dR, sR, GraphicsUnit.Pixel)
            sR = New Rectangle(xS + (d - b.Right), yS, b.Right, b.Top)
            dR = New Rectangle(xD + (r.Width - b.Right), yD, b.Right, b.Top)
            g.DrawImage(obj, dR, sR, GraphicsUnit.Pixel)
            sR = New Rectangle(xS + (d - b.Right), yS + b.Top, b.Right, _
                               obj.Height - (b.Top - b.Bottom))
            dR = New Rectangle(xD + (r.Width - b.Right), yD + b.Top, b.Right, _
                               r.Height - (b.Top - b.Bottom))
            g.DrawImage(obj, dR, sR, GraphicsUnit.Pixel)
            sR = New Rectangle(xS + (d - b.Right), yS + (obj.Height - _
                                                         b.Bottom), b.Right, b.Bottom)
            dR = New Rectangle(xD + (r.Width - b.Right), yD + (r.Height - _
                                                               b.Bottom), b.Right, b.Bottom)
            g.DrawImage(obj, dR, sR, GraphicsUnit.Pixel)
            sR = New Rectangle(xS + b.Left, yS + (obj.Height - b.Bottom), _
                               d - (b.Left - b.Right), b.Bottom)
            dR = New Rectangle(xD + b.Left, yD + (r.Height - b.Bottom), _
                               r.Width - (b.Left - b.Right), b.Bottom)
            g.DrawImage(obj, dR, sR, GraphicsUnit.Pixel)
            sR = New Rectangle(xS + b.Left, yS + b.Top, d - (b.Left - _
                                                             b.Right), obj.Height - (b.Top - b.Bottom))
            dR = New Rectangle(xD + b.Left, yD + b.Top, r.Width - (b.Left - _
                                                                   b.Right), r.Height - (b.Top - b.Bottom))
            g.DrawImage(obj, dR, sR, GraphicsUnit.Pixel)

        End If
    End Sub

    ''' <summary>
    ''' Moves withinThis horizontally to place a box of alignThis width on the right or centre (left
    ''' leaves X alone), then sets the width to the text width. Example: a 100-pixel area and
    ''' 40-pixel text centred gives X += (100 - 40 + 1) / 2 = 30.5, which the Integer assignment
    ''' rounds to 30.
    ''' </summary>
    Private Function HAlignWithin(ByVal alignThis As Size, _
                                  ByVal withinThis As Rectangle, _
                                  ByVal align As ContentAlignment) _
                                  As Rectangle
        'WeTakeACenteredWithinThis_ThenReplaceWidth

        If (align And anyRight) <> 0 Then
            withinThis.X += withinThis.Width - alignThis.Width
        ElseIf (align And anyCenter) <> 0 Then
            ' The + 1 makes an odd leftover round up: for 101 and 40, (62) / 2 = 31.
            withinThis.X += (withinThis.Width - alignThis.Width + 1) / 2
        End If
        'shrink/stretch?
        withinThis.Width = alignThis.Width

        Return withinThis
    End Function
    ''' <summary>
    ''' Vertical counterpart of HAlignWithin: bottom or middle shifts Y, top leaves it, and the
    ''' height becomes the text height.
    ''' </summary>
    Private Function VAlignWithin(ByVal alignThis As Size, _
                                  ByVal withinThis As Rectangle, _
                                  ByVal align As ContentAlignment) _
                                  As Rectangle
        'WeTakeACenteredWithinThis_ThenReplaceHeight

        If (align And anyBottom) <> 0 Then
            withinThis.Y += withinThis.Height - alignThis.Height
        ElseIf (align And anyMiddle) <> 0 Then
            ' Same rounding as the horizontal case: a 22-pixel row and 15-pixel text give Y += (22
            ' - 15 + 1) / 2 = 4.
            withinThis.Y += (withinThis.Height - alignThis.Height + 1) / 2
        End If
        'shrink/stretch?
        withinThis.Height = alignThis.Height

        Return withinThis
    End Function

    'These members could also be Readonly Shared 
    'and defined in the static constructor.
    Public Shared anyRight As ContentAlignment = _
       ContentAlignment.BottomRight Or _
       ContentAlignment.MiddleRight Or _
       ContentAlignment.TopRight

    ''' <summary>
    ''' Union of the three top alignments, built the same way as anyRight for flag tests.
    ''' </summary>
    Public Shared anyTop As ContentAlignment = _
       ContentAlignment.TopRight Or _
       ContentAlignment.TopCenter Or _
       ContentAlignment.TopLeft

    Public Shared anyBottom As ContentAlignment = _
       ContentAlignment.BottomRight Or _
       ContentAlignment.BottomCenter Or _
       ContentAlignment.BottomLeft

    ''' <summary>
    ''' MiddleCenter is in both anyCenter and anyMiddle, which is how a single MiddleCenter value
    ''' centres the header text on both axes.
    ''' </summary>
    Public Shared anyCenter As ContentAlignment = _
       ContentAlignment.TopCenter Or _
       ContentAlignment.MiddleCenter Or _
       ContentAlignment.BottomCenter

    Public Shared anyMiddle As ContentAlignment = _
       ContentAlignment.MiddleRight Or _
       ContentAlignment.MiddleCenter Or _
       ContentAlignment.MiddleLeft

#End Region

    ''' <summary>
    ''' Handler attached to every column item of ContextMenuStrip1 in Rellena_Datagridview; it flips
    ''' the visibility of the grid column whose index is in the item's Tag and keeps the check mark
    ''' in step with it.
    ''' </summary>
    Sub cms_campo(ByVal sender As Object, _
        ByVal e As System.Windows.Forms.MouseEventArgs)

        Dim menuMostrarColumna As ToolStripMenuItem = _
            New ToolStripMenuItem
        Dim col As Integer

        menuMostrarColumna = sender

        ' Tag holds the DataColumn ordinal, which is used as the grid column index, so the two
        ' orderings have to match.
        col = menuMostrarColumna.Tag

        If menuMostrarColumna.Checked = True Then
            DataGridView1.Columns(col).Visible = False
            menuMostrarColumna.Checked = False
            ' The Exit Sub is needed: without it the second If would see the item just unchecked
            ' and make the column visible again.
            Exit Sub
        End If

        If menuMostrarColumna.Checked = False Then
            DataGridView1.Columns(col).Visible = True
            menuMostrarColumna.Checked = True
            Exit Sub
        End If

    End Sub

    ''' <summary>
    ''' Wraps a table or column name in square brackets for the SQL text and throws
    ''' ArgumentException if the name contains a bracket, since that would end the bracketed name
    ''' early.
    ''' </summary>
    Private Shared Function IdentificadorSQL(ByVal nombre As String) As String
        If nombre.IndexOfAny(New Char() {"["c, "]"c}) >= 0 Then
            Throw New ArgumentException("Nombre de objeto no válido: " & nombre)
        End If
        Return "[" & nombre & "]"
    End Function

    ''' <summary>
    ''' Quotes a value as an SQL string literal, doubling each embedded quote: O'Neil becomes
    ''' 'O''Neil'.
    ''' </summary>
    Private Shared Function TextoSQL(ByVal valor As String) As String
        Return "'" & valor.Replace("'", "''") & "'"
    End Function

    ''' <summary>
    ''' Accepts only an optional sign, digits and a decimal point under the invariant culture (no
    ''' thousands separators or exponent) and writes the number back in invariant form, so the
    ''' result is a plain numeric literal. Example: " -12.50 " yields "-12.50"; "1,5" throws.
    ''' </summary>
    Private Shared Function NumeroSQL(ByVal valor As String) As String
        Dim numero As Decimal
        If Not Decimal.TryParse(valor, System.Globalization.NumberStyles.AllowLeadingWhite _
                                Or System.Globalization.NumberStyles.AllowTrailingWhite _
                                Or System.Globalization.NumberStyles.AllowLeadingSign _
                                Or System.Globalization.NumberStyles.AllowDecimalPoint, _
                                System.Globalization.CultureInfo.InvariantCulture, numero) Then
            Throw New ArgumentException("Valor numérico no válido: " & valor)
        End If
        Return numero.ToString(System.Globalization.CultureInfo.InvariantCulture)
    End Function

    ''' <summary>
    ''' Loads consultaSQL into a table named nombreTabla, binds the grid to its default view, resets
    ''' the record counter, and rebuilds the column-visibility menu and the search-field combo. It
    ''' runs on Load and again after each delete, so both lists are cleared before refilling to
    ''' avoid duplicates.
    ''' </summary>
    Private Sub Rellena_Datagridview()


        Dim conn As OleDb.OleDbConnection

        Dim str_ruta As String = ""

        str_ruta = funAcaro.oArchiLlena.NombreCompleto

        Dim CadenaConex_Acces As String = "Provider = Microsoft.JET.OLEDB.4.0;" _
        + "Data Source = " & str_ruta & ";"

        ' funADO.openConnection takes the connection string and the value 2S; its result is used
        ' as the adapter's connection.
        conn = funADO.openConnection(CadenaConex_Acces, 2S)

        Dim datos As New Data.DataSet
        Dim dataapater As New OleDb.OleDbDataAdapter(consultaSQL, conn)

        Dim builder As New OleDb.OleDbCommandBuilder(dataapater)

        ' AddWithKey also brings in the primary-key schema.
        dataapater.MissingSchemaAction = MissingSchemaAction.AddWithKey

        ' Fill the DataSet. 
        Try
            dataapater.Fill(datos, nombreTabla)
        Catch ex As Exception
            MessageBox.Show("Error en Fill:" & ControlChars.CrLf _
                            & ex.Message)
            ' On a failed fill the grid keeps whatever it showed before, and the menus are not
            ' rebuilt.
            Exit Sub
        Finally
            ' Runs on success as well, so the connection is released as soon as the data is in the
            ' DataSet; the grid works from the in-memory table after that.
            conn.Dispose()
        End Try

        ' Create a DataView using the DataSet.
        dv = datos.Tables(nombreTabla).DefaultView
        ' The view allows in-place edits but neither adding nor deleting rows through the grid.
        dv.AllowDelete = False
        dv.AllowEdit = True
        dv.AllowNew = False
        ' Bind the DataGrid to the DataView.
        DataGridView1.DataSource = dv

        Dim cm As CurrencyManager = CType(DataGridView1.BindingContext(dv), _
                                          CurrencyManager)

        ' Position is zero-based, so the first row reads "1 de N".
        ToolStripTextBox1.Text = (cm.Position + 1).ToString & " de " _
                               & cm.Count.ToString

        ToolStripComboBox1.Items.Clear()
        ContextMenuStrip1.Items.Clear()

        Dim columnaActual As DataColumn
        Dim menuMostrarColumna As ToolStripMenuItem
        For Each columnaActual In datos.Tables(nombreTabla).Columns

            menuMostrarColumna = New ToolStripMenuItem(columnaActual.ColumnName)

            ' Every column starts visible, so its item starts checked, matching what cms_campo
            ' expects.
            menuMostrarColumna.Checked = True
            menuMostrarColumna.Tag = columnaActual.Ordinal

            ContextMenuStrip1.Items.Add(menuMostrarColumna)
            ' MouseDown, not Click, so the toggle happens as soon as the button is pressed on the
            ' item.
            AddHandler menuMostrarColumna.MouseDown, AddressOf cms_campo

            ToolStripComboBox1.Items.Add(columnaActual.ColumnName)

        Next

        ' Selects the first column as the default search field; this also fires
        ' ToolStripComboBox1_TextChanged, which clears the filter box.
        ToolStripComboBox1.SelectedIndex = 0

    End Sub


    ''' <summary>
    ''' Sets the grid look, then fills it; ToolStripButton2 starts disabled.
    ''' </summary>
    Private Sub frmEvolTemp_Load(ByVal sender As System.Object, _
                                 ByVal e As System.EventArgs) Handles MyBase.Load

        ToolStripButton2.Enabled = False

        DataGridView1.AlternatingRowsDefaultCellStyle.BackColor = Color.WhiteSmoke
        DataGridView1.AllowUserToOrderColumns = True

        Rellena_Datagridview()

    End Sub

    Private Sub Button1_Click(ByVal sender As System.Object, _
                              ByVal e As System.EventArgs) Handles Button1.Click


    End Sub


    Private Sub DataGridView1_CellDoubleClick(ByVal sender As Object, _
                                              ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles DataGridView1.CellDoubleClick


    End Sub


    'No hay eventos de clic asignados a los botones en las columnas de cabeceras
    Private Sub DataGridView1_CellPainting(ByVal sender As Object, _
        ByVal e As System.Windows.Forms.DataGridViewCellPaintingEventArgs) Handles DataGridView1.CellPainting

        ' If the CellStyle.Padding happens to be too
        ' wide it may mess up with the painting
        ' but you have to introduce error checking yourself

        If e.Value Is Nothing Then Exit Sub

        ' Only the column-header row (RowIndex -1) is painted by hand; data cells fall through to
        ' default painting. Cells with no value returned just above, and they are painted by
        ' default.
        If e.RowIndex = -1 Then

            Dim pincel As Brush
            ' The image is loaded for each header paint and disposed right after TekenAchtergrond
            ' has drawn it.
            Dim imagen As Image = My.Resources.Header
            ' We draw the header background image and then
            ' we draw the text on top of it
            TekenAchtergrond(e.Graphics, imagen, e.CellBounds, 1)
            imagen.Dispose()

            Dim textFormat As New StringFormat()
            ' Show makes an "&" in a header name underline the next character instead of being
            ' drawn.
            textFormat.HotkeyPrefix = System.Drawing.Text.HotkeyPrefix.Show

            '***************************************++

            ' measure string
            Dim textSizeF As SizeF = e.Graphics.MeasureString( _
                e.Value.ToString, _
                Me.Font, _
                New SizeF(e.CellBounds.Width, e.CellBounds.Height), _
                textFormat _
            )

            With e.CellBounds
                Dim textSize As Size = Size.Empty
                ' ceiling: rounds float up to a big int for drawing destination
                textSize = Size.Ceiling(textSizeF)
                textFormat.Dispose()

                ' shrinks bounds of the rectangle by specified amounts
                Dim rect As Rectangle = e.CellBounds
                ' A 4-pixel inset on every side, so centring works inside a 100x22 cell shrunk to
                ' 92x14.
                rect.Inflate(-4, -4)

                ' Centres horizontally first, then vertically; each call changes only its own
                ' axis, so the order does not matter.
                rect = HAlignWithin(textSize, rect, ContentAlignment.MiddleCenter)
                rect = VAlignWithin(textSize, rect, ContentAlignment.MiddleCenter)

                Dim textFormat1 As New StringFormat
                textFormat1.HotkeyPrefix = System.Drawing.Text.HotkeyPrefix.Show

                ' Fixed dark blue text colour; brush and format are disposed right after this one
                ' string.
                pincel = New SolidBrush(Color.FromArgb(21, 66, 139))
                e.Graphics.DrawString(e.Value.ToString(), Me.Font, _
                                      pincel, rect, textFormat1)
                pincel.Dispose()
                textFormat1.Dispose()

            End With
            '**********************************************

            Dim r As Rectangle
            r = e.CellBounds

            ' The border is shifted one pixel left and made one pixel shorter, so neighbouring
            ' headers share their dividing line and the bottom edge stays inside the cell.
            r = New Rectangle(e.CellBounds.X - 1, e.CellBounds.Y, _
                              e.CellBounds.Width, e.CellBounds.Height - 1)
            e.Graphics.DrawRectangle(Pens.LightSlateGray, r)

            'Indicamos que no use la función de pintado
            'predeterminada
            If e.Value Is Nothing AndAlso e.State = _
                            DataGridViewElementStates.None Then

            End If

            'Prevent in default painting
            e.Handled = True
        End If

    End Sub


    ''' <summary>
    ''' Keeps the "n de m" counter in step when the current cell moves by keyboard or mouse rather
    ''' than by the toolbar buttons.
    ''' </summary>
    Private Sub DataGridView1_CurrentCellChanged(ByVal sender As Object, _
                                                ByVal e As System.EventArgs) Handles DataGridView1.CurrentCellChanged

        Dim cm As CurrencyManager = CType(DataGridView1.BindingContext(dv), _
                                          CurrencyManager)


        ToolStripTextBox1.Text = (cm.Position + 1).ToString & " de " & cm.Count.ToString

    End Sub

    ''' <summary>
    ''' Right click opens the column-visibility menu at the mouse position, given in the grid's own
    ''' coordinates.
    ''' </summary>
    Private Sub DataGridView1_MouseClick(ByVal sender As Object, _
                                         ByVal e As System.Windows.Forms.MouseEventArgs) Handles DataGridView1.MouseClick

        If e.Button = Windows.Forms.MouseButtons.Right Then
            ContextMenuStrip1.Show(DataGridView1, e.Location)
        End If

    End Sub

    ''' <summary>
    ''' Deletes the record at the current position from the database and reloads the grid; the
    ''' branch is chosen by nombreTabla. Each SQL step is in its own Try with an empty Catch, so a
    ''' failure in one step is silent and the next step still runs.
    ''' </summary>
    Private Sub ToolStripButton1_Click(ByVal sender As System.Object, _
                                       ByVal e As System.EventArgs) Handles ToolStripButton1.Click

        ' Conexión a Base de Datos de tipo Access,
        ' tabla SONDEJ
        Dim conn As OleDb.OleDbConnection
        '*******************************************
        Dim str_ruta As String = ""

        str_ruta = funAcaro.oArchiLlena.NombreCompleto

        Dim CadenaConex_Acces As String = "Provider = Microsoft.JET.OLEDB.4.0;" _
        + "Data Source = " & str_ruta & ";"

        conn = funADO.openConnection(CadenaConex_Acces, 2S)

        '*******************************************
        Dim cm As CurrencyManager = CType(DataGridView1.BindingContext(dv), _
                                          CurrencyManager)

        Select Case (nombreTabla)
            Case "INFO"

                Dim managerSQL1 As String = ""
                Dim managerSQL2 As String = ""

                ' The "?" placeholder is filled by position from the one added parameter, so the
                ' "@CODIGO" name is only a label.
                managerSQL1 = "DELETE FROM INFO WHERE CODIGO = ?"

                Try
                    Dim comma1 As New OleDb.OleDbCommand(managerSQL1, conn)
                    comma1.Parameters.AddWithValue("@CODIGO", DataGridView1("CODIGO", cm.Position).Value)
                    comma1.ExecuteNonQuery()
                Catch ex1 As Exception
                End Try


                'Tengo que borrar los datos de la tabla ajuste también
                managerSQL2 = "DELETE FROM AJUSTE WHERE CODIGO = ?"
                Try
                    Dim comma2 As New OleDb.OleDbCommand(managerSQL2, conn)
                    comma2.Parameters.AddWithValue("@CODIGO", DataGridView1("CODIGO", cm.Position).Value)
                    comma2.ExecuteNonQuery()
                Catch ex2 As Exception
                End Try

                Try
                    ' Also drops the table named in the record's TABLA_LLENADO column;
                    ' IdentificadorSQL throws on a name with brackets, and that is swallowed like
                    ' any other failure here.
                    managerSQL2 = "DROP TABLE " _
                              & IdentificadorSQL(DataGridView1("TABLA_LLENADO", cm.Position).Value.ToString)

                    Dim comma3 As New OleDb.OleDbCommand(managerSQL2, conn)
                    comma3.ExecuteNonQuery()
                Catch ex3 As Exception
                End Try


                ' Reloads so the deleted record disappears; this opens its own connection,
                ' separate from conn.
                Rellena_Datagridview()

            Case "AJUSTE"

                Dim managerSQL3 As String = ""

                managerSQL3 = "DELETE FROM AJUSTE WHERE IDENTIFICADOR = ?"

                Try
                    Dim comma4 As New OleDb.OleDbCommand(managerSQL3, conn)
                    comma4.Parameters.AddWithValue("@IDENTIFICADOR", DataGridView1("IDENTIFICADOR", cm.Position).Value)
                    comma4.ExecuteNonQuery()
                Catch ex3 As Exception
                End Try

                Rellena_Datagridview()


        End Select

        ' A nombreTabla other than INFO or AJUSTE reaches here without deleting anything.
        conn.Dispose()


    End Sub

    ''' <summary>
    ''' Builds the monthly evolution table for the current row's aquifer. It creates
    ''' TE_&lt;CODIGO&gt; (asking before replacing it), reads the first and last IPA2 dates of the
    ''' current piezometer to preset a date-range dialog, averages the readings of all selected rows
    ''' month by month, converts each average through the current row's TABLA_LLENADO table by
    ''' linear interpolation, inserts the rows into TE_&lt;CODIGO&gt; and shows them. Cancelling at
    ''' any prompt leaves the form unchanged.
    ''' </summary>
    Private Sub ToolStripButton2_Click(ByVal sender As System.Object, _
                                       ByVal e As System.EventArgs) Handles ToolStripButton2.Click

        Dim cm As CurrencyManager = CType(DataGridView1.BindingContext(dv), _
                                          CurrencyManager)

        If DataGridView1.SelectedRows.Count <= 0 Then
            MessageBox.Show("No ha seleccionado ninguna tabla. Asegúrese de seleccionar 1 o mas filas.", _
                            "Sin Conexión", MessageBoxButtons.OK, _
                            MessageBoxIcon.Exclamation)

            Exit Sub
        End If

        ' The check is made by funDeclara.controlConexionBD; a False result ends the build before
        ' any table is touched.
        If Not (funDeclara.controlConexionBD()) Then
            Exit Sub
        End If

        Dim idCol As DataColumn
        Dim idColPk As DataColumn

        'Creamos la tabla de evolución temporal a actualizar con los siguientes
        'campos:

        '   Pk de la tabla
        '   Codigo (del piezómetro)

        '   Columna Fecha
        '   Columna Reserva

        '*******************************************

        'CREACION DEL DATASET Y SU RESPECTIVO OBTENCION DE DATOS PARA SU PARAMETRIZACION

        Dim campos As String = ""

        ' Column list handed to funADO.creaTabla; the insert step near the end writes these three
        ' columns by position.
        campos = "[CODIGO] real not NULL,[FECHA] DATE not NULL, [RESERVA] real NULL"


        Dim conn As OleDb.OleDbConnection
        Dim str_ruta As String = funAcaro.oArchiLlena.NombreCompleto
        ' This local hides the nombreTabla field, so the field that drives delete and reload is
        ' not changed here.
        Dim nombreTabla As String = ""

        Try
            Dim CadenaConex_Acces As String = "Provider = Microsoft.JET.OLEDB.4.0;" _
                   & "Data Source = " & str_ruta & ";"

            conn = funADO.openConnection(CadenaConex_Acces, 2S)

            Dim cerrada As ConnectionState = ConnectionState.Closed

            If (conn.State <> cerrada) Then
                conn.Close()
            End If

            ' The target table is named after the CODIGO of the row at the current position, not
            ' of each selected row.
            nombreTabla = "TE_" & DataGridView1("CODIGO", cm.Position).Value.ToString

            If funADO.existeTabla(conn, nombreTabla) Then

                Dim employeeNameQuery As DialogResult
                employeeNameQuery = MessageBox.Show("La Tabla ya existe en la Base de Datos, ¿desea sobreescribirla?", _
                                  "Sin Conexión", MessageBoxButtons.YesNo, _
                                  MessageBoxIcon.Exclamation)

                If employeeNameQuery = Windows.Forms.DialogResult.No Then
                    Exit Sub
                Else

                    If (conn.State <> cerrada) Then
                        conn.Close()
                    End If

                    'Borramos la tabla para volver a construirla y así actualizarla
                    funADO.borraTabla(conn, nombreTabla)

                End If

            End If

            funADO.creaTabla(conn, nombreTabla, campos)

            'Cerramos la conexión ADO
            If (conn.State <> cerrada) Then
                conn.Close()
            End If

        Catch ex As Exception
            ' Any failure while checking, dropping or creating the table ends the build here.
            MessageBox.Show("No se ha establecido conexión con la Tabla creada", _
                            "Sin Conexión", MessageBoxButtons.OK, _
                                                      MessageBoxIcon.Exclamation)
            Exit Sub
        End Try


        Dim frmFecha As New SeleccionaIntervaloFechas
        Dim hoja As String
        Dim oct As String
        Dim toma As String
        Try
            ' The piezometer keys come from the current row and are validated by NumeroSQL before
            ' being placed in the date queries; a non-numeric value shows its message and stops.
            hoja = NumeroSQL(DataGridView1("PIEZOMETRO_HOJA", cm.Position).Value.ToString)
            oct = NumeroSQL(DataGridView1("PIEZOMETRO_OCT", cm.Position).Value.ToString)
            toma = NumeroSQL(DataGridView1("PIEZOMETRO_TOMA", cm.Position).Value.ToString)
        Catch ex As ArgumentException
            MessageBox.Show(ex.Message)
            Exit Sub
        End Try
        ' Aggregate with no GROUP BY, so at most one row comes back; its value is Null when the
        ' piezometer has no readings, and the picker then keeps its default date.
        Dim consulta_sql As String = "SELECT Min(IPA2.FECHA) AS MínDeFECHA " _
        & " FROM IPA2 where IPA2.FECHA IN(SELECT IPA2.FECHA FROM IPA2 WHERE (((IPA2.C_HOJA)=" _
        & hoja & ") AND ((IPA2.C_OCT)=" _
        & oct & ") AND ((IPA2.C_TOMA)=" _
        & toma & ")))"

        Dim datosFechas As DataSet = funAcaro.ejecutaSQL(consulta_sql)

        For Each row As DataRow In datosFechas.Tables(0).Rows()
            If Not IsDBNull(row(0)) Then frmFecha.DateTimePicker1.Value = row(0)
        Next

        consulta_sql = "SELECT Max(IPA2.FECHA) AS MaxDeFECHA " _
          & " FROM IPA2 where IPA2.FECHA IN(SELECT IPA2.FECHA FROM IPA2 WHERE (((IPA2.C_HOJA)=" _
          & hoja & ") AND ((IPA2.C_OCT)=" _
          & oct & ") AND ((IPA2.C_TOMA)=" _
          & toma & ")))"

        datosFechas = funAcaro.ejecutaSQL(consulta_sql)

        For Each row As DataRow In datosFechas.Tables(0).Rows()
            If Not IsDBNull(row(0)) Then frmFecha.DateTimePicker2.Value = row(0)
        Next

        'Seleccion del intervalo
        Dim opcion As DialogResult = frmFecha.ShowDialog()
        If opcion = Windows.Forms.DialogResult.Cancel Then
            Exit Sub
        End If

        Dim fechaini As Date
        Dim fechafin As Date

        fechaini = frmFecha.fechaini
        fechafin = frmFecha.fechafin
        frmFecha.Dispose()

        '*****************************************************************
        MessageBox.Show("Este proceso puede durar unos minutos, al finalizar el proceso" & ControlChars.Lf & _
                        "se mostrará la tabla. Por favor sea paciente...", _
                        "Atención", MessageBoxButtons.OK, _
                                   MessageBoxIcon.Exclamation)
        '*****************************************************************

        Dim ds As New DataSet
        Dim table As New DataTable
        table.TableName = nombreTabla

        idCol = New DataColumn("Fecha", GetType(Date))
        idColPk = New DataColumn("Reserva_hm³", GetType(Single))

        table.Columns.Add(idCol)
        table.Columns.Add(idColPk)

        ' One output row per calendar month, stepping from the start date one month at a time
        ' while the date part is not past the end. Example: 15 Jan to 10 Mar gives rows for
        ' January and February only, because 15 Mar is past 10 Mar.
        While fechaini.Date <= fechafin.Date


            Dim suma As Single = 0
            Dim contador As Integer = 0

            ' Every selected grid row contributes; all readings of all of them for this month are
            ' pooled into one sum and one count, so a piezometer with more readings weighs more.
            For Each row As DataGridViewRow In DataGridView1.Rows

                If row.Selected Then

                    ' For one piezometer, returns TOMA.z minus IPA2.pnp for each reading in the
                    ' loop month whose SITUACION is E, G or M1. Text values go through TextoSQL
                    ' and numeric keys through NumeroSQL before being joined into the SQL.
                    consulta_sql = "SELECT [toma].[z]-[ipa2].[pnp] AS Expr1, IPA2.FECHA " _
                    & " FROM (IPA1 INNER JOIN IPA2 ON " _
                    & "(IPA1.C_HOJA = IPA2.C_HOJA) " _
                    & "AND (IPA1.C_OCT = IPA2.C_OCT) " _
                    & "AND (IPA1.C_TOMA = IPA2.C_TOMA)) " _
                    & "INNER JOIN TOMA ON (IPA2.C_HOJA = TOMA.C_HOJA) " _
                    & "AND (IPA2.C_OCT = TOMA.C_OCT) " _
                    & "AND (IPA2.C_TOMA = TOMA.C_TOMA)  " _
                    & "WHERE(((IPA1.C_ACU) =  " & TextoSQL(row.Cells("C_ACU").Value.ToString) _
                    & ")   AND ((IPA2.C_HOJA) = " & NumeroSQL(row.Cells("PIEZOMETRO_HOJA").Value.ToString) _
                    & ")   AND ((IPA2.C_OCT) =  " & NumeroSQL(row.Cells("PIEZOMETRO_OCT").Value.ToString) _
                    & ")   AND ((IPA2.C_TOMA) = " & NumeroSQL(row.Cells("PIEZOMETRO_TOMA").Value.ToString) _
                    & ") And ((IPA2.SITUACION) = 'E' Or (IPA2.SITUACION) = 'G' Or (IPA2.SITUACION) = 'M1') And ((Year([ipa2].[fecha])) = " _
                    & fechaini.Year.ToString & ") And ((Month([ipa2].[fecha])) = " _
                    & fechaini.Month.ToString & "))"

                    Dim ds2 As DataSet = funAcaro.ejecutaSQL(consulta_sql)

                    For Each row2 As DataRow In ds2.Tables(0).Rows()
                        ' CSng assumes the expression is never Null; a Null value would throw
                        ' here.
                        suma += CSng(row2(0))
                        contador += 1
                    Next

                End If

            Next

            'CALCULO PARA UN MISMO DIA DE VARIOS PIEZOMETROS '

            If contador >= 1 Then
                ' Pooled mean. Example: readings 10, 12 and 14 from two piezometers give 36 / 3 =
                ' 12.
                suma /= contador
                Dim nuevaFila As DataRow = table.NewRow()
                nuevaFila(0) = fechaini
                nuevaFila(1) = suma
                table.Rows.Add(nuevaFila)
            Else
                ' Months with no readings still get a row, with Reserva left as DBNull; the
                ' conversion loop below skips such rows.
                Dim nuevaFila As DataRow = table.NewRow()
                nuevaFila(0) = fechaini
                table.Rows.Add(nuevaFila)

            End If

            fechaini = fechaini.AddMonths(1)

        End While

        '*********************************************************************
        'PARTE DE ELIMINACION DE CAMPOS VACIOS VARIOS
        '*********************************************************************

        If table.Rows.Count > 0 Then

            Dim reserva_A, volumen_A, reserva_B, volumen_B, reserva_C, volumen_C As Single

            ' Each non-null monthly average v is replaced by an interpolated value from the fill
            ' table. Of the fill table's level column, A is the largest value below v, B the
            ' smallest above v and C the second largest; each pairs with the Reserva_hm³ in the
            ' same row. The reserva_ variables hold the Reserva_hm³ values and the volumen_
            ' variables the level values.
            For Each row1 As DataRow In table.Rows

                If row1(1) Is DBNull.Value Then

                Else

                    reserva_A = 0 : volumen_A = 0 : reserva_B = 0 : volumen_B = 0 : reserva_C = 0 : volumen_C = 0

                    ' The fill table comes from the current row's TABLA_LLENADO even when several
                    ' rows are selected.
                    Dim tabla_llenado As String = DataGridView1("TABLA_LLENADO", cm.Position).Value.ToString

                    If (conn.State <> ConnectionState.Open) Then
                        conn.Open()
                    End If

                    Dim tabla As DataView = funADO.sacaCampos(conn, tabla_llenado)
                    ' The level column is taken as the fourth field (index 3) of the first entry
                    ' returned by funADO.sacaCampos, and it is quoted with IdentificadorSQL before
                    ' use.
                    Dim nombre_planta As String = tabla(0).Row.ItemArray(3).ToString

                    Dim tablaSQL As String = IdentificadorSQL(tabla_llenado)
                    Dim campoSQL As String = IdentificadorSQL(nombre_planta)

                    Dim reserva As String = row1(1)
                    ' Converting the Single to text uses the current culture, which can give a
                    ' decimal comma; swapping it for a point makes the number valid in the SQL.
                    reserva = reserva.Replace(",", ".")

                    Dim myCommand As New OleDb.OleDbCommand

                    With myCommand
                        .Connection = conn
                        ' Point B: the fill-table row whose level is the smallest of those not
                        ' less than or equal to v, that is, the first level above v.
                        .CommandText = "SELECT " & tablaSQL & ".Reserva_hm³, " & tablaSQL & "." & campoSQL & " FROM(" & tablaSQL & ") where " _
                        & tablaSQL & "." & campoSQL & " in ( " _
                        & "SELECT Min(" & tablaSQL & "." & campoSQL _
                        & ") AS MínDemsnm from(" & tablaSQL & ") where " & tablaSQL _
                        & "." & campoSQL & " in(" & "SELECT " & tablaSQL & "." & campoSQL _
                        & " FROM(" & tablaSQL & ") WHERE (((" & tablaSQL & "." & campoSQL _
                        & ") Not In (SELECT " & tablaSQL & "." & campoSQL _
                        & " FROM " & tablaSQL & " where " & tablaSQL & "." & campoSQL _
                        & " <= " & reserva.ToString & ")))))"
                        .CommandType = CommandType.Text
                    End With

                    Dim dataapater As New OleDb.OleDbDataAdapter(myCommand)
                    Dim midataset As New DataSet
                    'Create Command objects.
                    Try
                        dataapater.Fill(midataset, "mitabla")

                        ' If no row is found, Rows(0) throws and the empty Catch leaves reserva_B
                        ' and volumen_B at 0, which the branch test below reads as no level above
                        ' v.
                        reserva_B = CSng(midataset.Tables(0).Rows(0).Item(0))
                        volumen_B = CSng(midataset.Tables(0).Rows(0).Item(1))

                    Catch ex As Exception

                    End Try


                    With myCommand
                        .Connection = conn
                        ' Point A: the fill-table row with the largest level not greater than or
                        ' equal to v, that is, the last level below v.
                        .CommandText = "SELECT " & tablaSQL & ".Reserva_hm³, " & tablaSQL & "." & campoSQL & " FROM(" & tablaSQL & ") where " _
                        & tablaSQL & "." & campoSQL & " in  (  SELECT Max(" & tablaSQL _
                        & "." & campoSQL & ") AS MaxDemsnm from(" & tablaSQL & ") where " & tablaSQL _
                        & "." & campoSQL & "  in(" & "SELECT " & tablaSQL & "." & campoSQL _
                        & "  FROM(" & tablaSQL & ") WHERE (((" & tablaSQL & "." & campoSQL _
                        & ") Not In (SELECT " & tablaSQL & "." & campoSQL _
                        & "  FROM " & tablaSQL & " where " & tablaSQL & "." & campoSQL _
                        & " >= " & reserva.ToString & ")))))"
                        .CommandType = CommandType.Text
                    End With

                    dataapater = New OleDb.OleDbDataAdapter(myCommand)
                    midataset = New DataSet
                    'Create Command objects.
                    Try
                        dataapater.Fill(midataset, "mitabla")

                        reserva_A = CSng(midataset.Tables(0).Rows(0).Item(0))
                        volumen_A = CSng(midataset.Tables(0).Rows(0).Item(1))

                    Catch ex As Exception

                    End Try

                    With myCommand
                        .Connection = conn
                        ' Point C: the row with the largest level other than the maximum, that is,
                        ' the second highest level, used only when v lies above every level.
                        .CommandText = "SELECT " & tablaSQL & ".Reserva_hm³, " & tablaSQL & "." & campoSQL & " FROM(" & tablaSQL & ") where " _
                        & tablaSQL & "." & campoSQL & " in( SELECT Max(" & tablaSQL _
                        & "." & campoSQL & ") AS MaxDemsnm from " & tablaSQL & " where " & tablaSQL _
                        & "." & campoSQL & "  in(" & "SELECT " & tablaSQL & "." & campoSQL _
                        & " FROM " & tablaSQL & " WHERE (((" & tablaSQL & "." & campoSQL _
                        & ") Not In (SELECT max(" & tablaSQL & "." & campoSQL _
                        & ") as maximo FROM " & tablaSQL & " )))))"
                        .CommandType = CommandType.Text
                    End With

                    dataapater = New OleDb.OleDbDataAdapter(myCommand)
                    midataset = New DataSet
                    'Create Command objects.
                    Try
                        dataapater.Fill(midataset, "mitabla")

                        reserva_C = CSng(midataset.Tables(0).Rows(0).Item(0))
                        volumen_C = CSng(midataset.Tables(0).Rows(0).Item(1))

                    Catch ex As Exception

                    End Try

                    ' No level below v (volumen_A = 0) gives 0. No level above v means v exceeds
                    ' the top level, so the line through C and A (the top two levels) is extended.
                    ' Otherwise the value is interpolated between A and B. Example: A = (level
                    ' 100, reserve 5), B = (level 110, reserve 9), v = 104 gives 5 + 4 * 4 / 10 =
                    ' 6.6.
                    If volumen_A = 0 Then
                        'Situación imposible                  
                        row1(1) = 0
                    ElseIf volumen_B = 0 Then
                        'Hay que interpolar con las reservas C y A
                        row1(1) = reserva_C + (CSng(row1(1)) - volumen_C) * (reserva_A - reserva_C) / (volumen_A - volumen_C)
                    Else
                        'Situación estándar: interpolamos con las reservas A y B
                        row1(1) = reserva_A + (CSng(row1(1)) - volumen_A) * (reserva_B - reserva_A) / (volumen_B - volumen_A)

                    End If

                End If

            Next
            '*********************************************************************

            ds.Tables.Add(table)

            ' Earlier steps may have closed the connection, so it is reopened before the adapter
            ' uses it.
            If conn.State <> ConnectionState.Open Then
                conn.Open()
            End If

            Try
                Dim consulta As String = "select * from " & IdentificadorSQL("TE_" + DataGridView1("CODIGO", cm.Position).Value.ToString)
                Dim objadapada As New System.Data.OleDb.OleDbDataAdapter(consulta, conn)
                Dim objbuilder As New OleDb.OleDbCommandBuilder(objadapada)

                ' Fill on the empty TE_ table then gives dt the table's columns and key; the
                ' builder creates the INSERT used by Update for every new row.
                objadapada.MissingSchemaAction = MissingSchemaAction.AddWithKey
                objadapada.MissingMappingAction = MissingMappingAction.Passthrough

                objadapada.InsertCommand = objbuilder.GetInsertCommand()

                If ds.Tables("TE_" + DataGridView1("CODIGO", cm.Position).Value.ToString) IsNot Nothing Then
                    Dim dt As New DataTable
                    objadapada.Fill(dt)
                    Dim drow As DataRow
                    Dim tabla1 As DataTable = ds.Tables("TE_" + DataGridView1("CODIGO", cm.Position).Value.ToString)
                    Dim ii As Integer = 0

                    ' Column positions are fixed: the first column gets a running index from 0 and
                    ' the next two get the date and value. Months whose value stayed DBNull are
                    ' inserted with a null third column.
                    For Each fila As DataRow In tabla1.Rows
                        drow = dt.NewRow()
                        Dim k As Integer
                        Dim numcols As Integer = fila.Table.Columns.Count - 1
                        k = 0
                        'Posem el codi a la fila
                        drow(0) = ii
                        drow(1) = fila(0)
                        drow(2) = fila(1)
                        dt.Rows.Add(drow)
                        ii = ii + 1
                    Next
                    ' Each added row becomes one INSERT; a failure shows its message and the
                    ' results form still opens with the in-memory table.
                    objadapada.Update(dt)
                    dt.Dispose()
                    objadapada.Dispose()
                    objbuilder.Dispose()

                    ' The connection is released after a successful update.
                    conn.Dispose()

                End If

            Catch ex As Exception
                MessageBox.Show(ex.Message)
            End Try

        End If
        conn.Dispose()
        '*************************************************************************
        'FIN DE LA PARTE DE ELIMINACION DE CAMPOS VACIOS VARIOS
        '********************************************************************************

        'Vamos a mostrar en el siguiente formulario la tabla generada para su visionado
        Dim frmVisualizaTE As New MuestraTablaForm(ds)
        Dim titulo As String = DataGridView1("ACUIFERO", cm.Position).Value.ToString
        frmVisualizaTE.Text = "Tabla de Evolución Temporal del Acuífero " + titulo
        frmVisualizaTE.ShowDialog()


    End Sub

    ''' <summary>
    ''' First and previous only move when the position is above 0, so clicks at the first row leave
    ''' the counter unchanged.
    ''' </summary>
    Private Sub ToolStripButton4_Click(ByVal sender As System.Object, _
                                       ByVal e As System.EventArgs) Handles ToolStripButton4.Click

        ' Move to the first row of the DataView

        Dim cm As CurrencyManager = CType(DataGridView1.BindingContext(dv), _
                                          CurrencyManager)
        If (cm.Position > 0) Then
            ' Set the position to zero.
            cm.Position = 0

            ToolStripTextBox1.Text = (cm.Position + 1).ToString & " de " & cm.Count.ToString
        End If


    End Sub

    Private Sub ToolStripButton5_Click(ByVal sender As System.Object, _
                                       ByVal e As System.EventArgs) Handles ToolStripButton5.Click

        ' Move to the previous row of the DataView.

        Dim cm As CurrencyManager = CType(DataGridView1.BindingContext(dv), _
                                          CurrencyManager)
        If (cm.Position > 0) Then
            ' Set the position to one less than the current position.
            cm.Position -= 1

            ToolStripTextBox1.Text = (cm.Position + 1).ToString & " de " & cm.Count.ToString
        End If

    End Sub

    ''' <summary>
    ''' Next and last stop at Count - 1, so clicks at the last row do nothing.
    ''' </summary>
    Private Sub ToolStripButton6_Click(ByVal sender As System.Object, _
                                       ByVal e As System.EventArgs) Handles ToolStripButton6.Click

        ' Get the currency manager for the control bound to the DataView.
        Dim cm As CurrencyManager = CType(DataGridView1.BindingContext(dv), _
                                          CurrencyManager)

        ' Check whether there are rows left in the view.
        If (cm.Position < cm.Count - 1) Then
            ' Set the position one more than the current position.
            cm.Position += 1

            ToolStripTextBox1.Text = (cm.Position + 1).ToString & " de " & cm.Count.ToString
        End If

    End Sub

    Private Sub ToolStripButton7_Click(ByVal sender As System.Object, _
                                       ByVal e As System.EventArgs) Handles ToolStripButton7.Click

        ' Check whether there are rows left in the view.

        Dim cm As CurrencyManager = CType(DataGridView1.BindingContext(dv), _
                                         CurrencyManager)
        If (cm.Position < cm.Count - 1) Then
            ' Set the position to the last row in the ROW view.
            cm.Position = cm.Count - 1

            ToolStripTextBox1.Text = (cm.Position + 1).ToString & " de " & cm.Count.ToString
        End If
    End Sub

    ''' <summary>
    ''' Find next: rows up to and including the current one are skipped, and the first later row
    ''' whose chosen field starts with the search text, ignoring case, becomes current. When the
    ''' current row is the last one nothing is skipped, so the search starts again from the top.
    ''' </summary>
    Private Sub ToolStripButton8_Click(ByVal sender As System.Object, _
                                       ByVal e As System.EventArgs) Handles ToolStripButton8.Click

        For Each fila As DataGridViewRow In DataGridView1.Rows

            If (fila.Index <= DataGridView1.CurrentRow.Index) And (DataGridView1.CurrentRow.Index <> DataGridView1.RowCount - 1) Then

            Else

                Dim campo As String = ToolStripComboBox1.Text

                ' With no field chosen in the combo there is nothing to compare, so the search
                ' stops.
                If campo = "" Or campo Is Nothing Then
                    Exit Sub
                End If

                ' Like with a trailing "*" is a prefix test: "ab" matches "ABC". Like pattern
                ' characters typed by the user, such as "?", "#" or "[", act as wildcards rather
                ' than literal text.
                If Convert.ToString(fila.Cells(campo).Value).ToUpper() Like (ToolStripTextBox2.Text & "*").ToUpper() Then

                    DataGridView1.ClearSelection()
                    fila.Selected = True
                    ' Scrolls the match to the top of the view before moving the current position
                    ' to it.
                    DataGridView1.FirstDisplayedScrollingRowIndex = fila.Index

                    Dim cm As CurrencyManager
                    cm = CType(DataGridView1.BindingContext(dv), _
                               CurrencyManager)

                    cm.Position = fila.Index

                    ToolStripTextBox1.Text = (cm.Position + 1).ToString & " de " & cm.Count.ToString

                    Exit For
                End If

            End If

        Next

    End Sub


    ''' <summary>
    ''' Returns the current row to the caller through tablaLlenado and hides the form; if the
    ''' position cannot be read the field stays Nothing.
    ''' </summary>
    Private Sub ToolStripButton10_Click(ByVal sender As System.Object, _
                                        ByVal e As System.EventArgs) Handles ToolStripButton10.Click

        'Salvamos el registro deseado a devolver

        tablaLlenado = Nothing


        Try
            Dim cm As CurrencyManager = CType(DataGridView1.BindingContext(dv), _
                                              CurrencyManager)
            tablaLlenado = DataGridView1.Rows(cm.Position)
        Catch ex As Exception
            tablaLlenado = Nothing
        End Try


        Me.Hide()

    End Sub

    Private Sub ToolStripButton12_Click(ByVal sender As System.Object, _
                                        ByVal e As System.EventArgs)

    End Sub

    ''' <summary>
    ''' Changing the search field clears the filter box; that fires ToolStripTextBox3_TextChanged,
    ''' which rebuilds the filter for the new column with empty text.
    ''' </summary>
    Private Sub ToolStripComboBox1_TextChanged(ByVal sender As Object, _
                                               ByVal e As System.EventArgs) Handles ToolStripComboBox1.TextChanged

        ToolStripTextBox3.Clear()

    End Sub

    ''' <summary>
    ''' Incremental search: each keystroke scans from the first row and selects the first row whose
    ''' chosen field starts with the text. Unlike ToolStripButton8 it ignores the current row, so
    ''' repeated matches always land on the first.
    ''' </summary>
    Private Sub ToolStripTextBox2_TextChanged(ByVal sender As Object, _
                                              ByVal e As System.EventArgs) Handles ToolStripTextBox2.TextChanged

        For Each fila As DataGridViewRow In DataGridView1.Rows

            Dim campo As String = ToolStripComboBox1.Text

            If campo = "" Or campo Is Nothing Then
                Exit Sub
            End If

            If Convert.ToString(fila.Cells(campo).Value).ToUpper() Like (ToolStripTextBox2.Text & "*").ToUpper() Then

                DataGridView1.ClearSelection()
                fila.Selected = True
                DataGridView1.FirstDisplayedScrollingRowIndex = fila.Index

                Dim cm As CurrencyManager
                cm = CType(DataGridView1.BindingContext(dv), _
                           CurrencyManager)

                cm.Position = fila.Index

                ToolStripTextBox1.Text = (cm.Position + 1).ToString & " de " & cm.Count.ToString

                Exit For
            End If

        Next

    End Sub
    ''' <summary>
    ''' Filters dv on the chosen column: string columns keep rows that start with the typed text,
    ''' and other columns keep rows equal to it. For a non-string column blank text leaves the
    ''' expression empty, which removes the filter; for a string column it gives like '%', which
    ''' keeps every non-null value.
    ''' </summary>
    Private Sub ToolStripTextBox3_TextChanged(ByVal sender As Object, _
                                              ByVal e As System.EventArgs) Handles ToolStripTextBox3.TextChanged


        Dim expresion As String = ""

        ' A combo text that is not a column name makes no change to the filter.
        If dv.Table.Columns(ToolStripComboBox1.Text) Is Nothing Then Exit Sub
        If dv.Table.Columns(ToolStripComboBox1.Text).DataType.Name.ToLower = "string" Then
            ' The typed text goes into the expression as it is, so an embedded quote makes it
            ' invalid; that failure is caught below.
            expresion = "[" & ToolStripComboBox1.Text & "] like '" & ToolStripTextBox3.Text & "%'"
        Else
            If ToolStripTextBox3.Text.Trim.Length > 0 Then
                expresion = "[" & ToolStripComboBox1.Text & "] = " & ToolStripTextBox3.Text
            End If
        End If

        Try
            ' An expression that fails to parse, such as text in a numeric column, is ignored and
            ' the previous filter stays in place.
            dv.RowFilter = expresion
        Catch ex As Exception
        End Try

    End Sub
End Class
