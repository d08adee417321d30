Imports System.Data
Imports braraZo
Imports funGene

''' <summary>
''' Each test gives its ctlDataGridTableStyle the same name as the DataTable it styles: "Tramos"
''' here and "t" in the tests below.
''' </summary>
Public Class DataGridTests
    ' With the caption shown, the painted column headers fill the header band below it and leave the
    ' caption clear.
    <Fact>
    Public Sub LasCabecerasQuedanBajoElTitulo()
        Dim dt As New DataTable("Tramos")
        dt.Columns.Add("Desde", GetType(Double)) : dt.Columns.Add("Hasta", GetType(Double))
        dt.Rows.Add(10, 20)
        Using f As New Form With {.ShowInTaskbar = False, .Size = New Size(500, 300)},
              g As New ctlDataGrid With {.Size = New Size(400, 200), .CaptionText = "Tramos"}
            f.Controls.Add(g)
            ' An empty data member binds the grid to the table itself.
            g.SetDataBinding(dt, "")
            g.CaptionVisible = True
            g.NumFilasTitulo = 2
            ' Both header colours are red, so the header band is solid red whatever the blend
            ' between them, and the pixel check below needs no tolerance.
            g.Titulo_Color1 = Color.Red : g.Titulo_Color2 = Color.Red
            Dim ts As New ctlDataGridTableStyle(g, "Tramos")
            ts.GridColumnStyles.Add(New ctlDataGridTextBoxColumn(ts, "Desde") With {.HeaderText = "Desde|(m)", .Width = 110})
            ts.GridColumnStyles.Add(New ctlDataGridTextBoxColumn(ts, "Hasta") With {.HeaderText = "Hasta|(m)", .Width = 110})
            g.TableStyles.Add(ts)
            ' Showing the form and pumping messages creates the handle and lays out caption and
            ' headers before HitTest and DrawToBitmap use them.
            f.Show() : Application.DoEvents()
            Using bmp As New Bitmap(g.Width, g.Height)
                g.DrawToBitmap(bmp, New Rectangle(0, 0, g.Width, g.Height))
                ' Near the left of the first column, clear of its text: the caption's middle line and the header band's.
                Dim x As Integer = g.RowHeaderWidth + 10
                ' Scans from the top and takes the first y that HitTest places in the column
                ' headers, the top edge of the header band; First throws if none is found, which
                ' fails the test.
                Dim yCabecera = Enumerable.Range(0, g.Height).First(Function(y) g.HitTest(x, y).Type = DataGrid.HitTestType.ColumnHeader)
                ' Half that height falls inside the caption, which must not be red; this fails if
                ' the headers are painted over the caption.
                Assert.NotEqual(Color.Red.ToArgb, bmp.GetPixel(x, yCabecera \ 2).ToArgb)
                ' Half a header-font line below the edge falls inside the header band, which must
                ' be red.
                Assert.Equal(Color.Red.ToArgb, bmp.GetPixel(x, yCabecera + g.HeaderFont.Height \ 2).ToArgb)
            End Using
        End Using
    End Sub

    ' A printed cell's value lies inside its own cell, left- or right-aligned, within the row's height.
    <Fact>
    Public Sub ValoresDentroDeSuCelda()
        Dim dt As New DataTable("t")
        dt.Columns.Add("a") : dt.Columns.Add("b")
        dt.Rows.Add("MMMM", "MMMM")
        Using g As New ctlDataGrid With {.HeaderForeColor = Color.Black}
            ' The grid has no parent form, so it gets its own BindingContext before DataSource is
            ' set.
            g.BindingContext = New BindingContext
            g.DataSource = dt
            Dim ts As New ctlDataGridTableStyle(g, "t")
            ts.GridColumnStyles.Add(New ctlDataGridTextBoxColumn(ts, "a") With {.Alignment = HorizontalAlignment.Left})
            ts.GridColumnStyles.Add(New ctlDataGridTextBoxColumn(ts, "b") With {.Alignment = HorizontalAlignment.Right})
            g.TableStyles.Add(ts)
            Using bmp As New Bitmap(400, 100), Gr As Graphics = Graphics.FromImage(bmp)
                Gr.Clear(Color.White)
                ' Two adjacent cells, each 100 by 20 at y = 30, together spanning x from 100 to
                ' 300.
                Dim celdas = {New RectangleF(100, 30, 100, 20), New RectangleF(200, 30, 100, 20)}
                ' The value is drawn straight onto the bitmap's Graphics, without showing the
                ' grid.
                g.pintaTextoDatos(Gr, celdas(0), 0, 0)
                g.pintaTextoDatos(Gr, celdas(1), 1, 0)
                ' Ink is each pixel whose red component is below 128 on the white background. The
                ' query is deferred, so each use below scans the bitmap again.
                Dim tinta = From x In Enumerable.Range(0, 400), y In Enumerable.Range(0, 100)
                            Where bmp.GetPixel(x, y).R < 128 Select New Point(x, y)
                For i As Integer = 0 To 1
                    Dim c As RectangleF = celdas(i)
                    ' Keeps only the ink that falls within this cell's horizontal span.
                    Dim enCelda = tinta.Where(Function(p) p.X >= c.Left AndAlso p.X < c.Right).ToList
                    Assert.NotEmpty(enCelda)
                    ' The text's top and bottom rows must lie within the cell's height, from Top
                    ' up to but not including Bottom.
                    Assert.True(enCelda.Min(Function(p) p.Y) >= c.Top AndAlso enCelda.Max(Function(p) p.Y) < c.Bottom)
                Next
                ' "MMMM" is wide, so this also checks that neither value spills left of the first
                ' cell or right of the second.
                Assert.DoesNotContain(tinta, Function(p) p.X < 100 OrElse p.X >= 300)
            End Using
        End Using
    End Sub

    ' With AllowNew off from before the table is bound, moving to a data row keeps that row.
    <Fact>
    Public Sub SinAltasNoBorraFilasDeDatos()
        Dim dt As New DataTable("t")
        dt.Columns.Add("a")
        For Each v In {"1", "2", "3"} : dt.Rows.Add(v) : Next
        ' AllowNew is set in the initializer, before SetDataBinding on the next lines.
        Using f As New Form With {.ShowInTaskbar = False}, g As New ctlDataGrid With {.AllowNew = False}
            f.Controls.Add(g)
            g.SetDataBinding(dt, "")
            Dim ts As New ctlDataGridTableStyle(g, "t")
            ts.GridColumnStyles.Add(New ctlDataGridTextBoxColumn(ts, "a"))
            g.TableStyles.Add(ts)
            f.Show() : Application.DoEvents()
            ' DataGridCell(1, 0) is row 1, column 0, so this moves from the first data row to the
            ' second.
            g.CurrentCell = New DataGridCell(1, 0)
            Assert.Equal(3, dt.DefaultView.Count)
        End Using
    End Sub

    ' A row header click passes the row shown there: in sorted order, and on the last line the row being added.
    <Fact>
    Public Sub ClickEnFilaDaLaFilaPulsada()
        Dim dt As New DataTable("t")
        dt.Columns.Add("a")
        For Each v In {"c", "a", "b"} : dt.Rows.Add(v) : Next
        ' The view orders the rows a, b, c while the table holds c, a, b, so a click on display
        ' row 0 must give "a", not table row 0.
        dt.DefaultView.Sort = "a"
        Dim filas As New List(Of DataRow)
        Using f As New Form With {.ShowInTaskbar = False}, g As New GridPulsado With {.Size = New Size(300, 200)}
            f.Controls.Add(g)
            g.SetDataBinding(dt, "")
            Dim ts As New ctlDataGridTableStyle(g, "t")
            ts.GridColumnStyles.Add(New ctlDataGridTextBoxColumn(ts, "a"))
            g.TableStyles.Add(ts)
            AddHandler g.ClickEnFila, Sub(s, fila, e) filas.Add(fila)
            f.Show() : Application.DoEvents()
            g.PulsaCabeceraDeFila(0)
            ' With three data rows, display row 3 is the line for adding a new row.
            g.PulsaCabeceraDeFila(3)
        End Using
        Assert.Equal("a", filas(0)("a"))
        ' The row for that line has not been added to the table yet, hence Detached.
        Assert.Equal(DataRowState.Detached, filas(1).RowState)
    End Sub

    ' Presses a row header as the mouse does: the pointer over it, then down, click and up.
    Private Class GridPulsado
        Inherits ctlDataGrid
        Sub PulsaCabeceraDeFila(nFil As Integer)
            ' Row 0's cell bounds give the top of the first row and the row height, and rows are
            ' taken to be equally tall.
            Dim r As Rectangle = GetCellBounds(0, 0)
            ' For example, with the first row at Y = 40 and a height of 20, nFil = 3 gives 40 + 60
            ' + 10 = 110, the middle of the fourth row's header.
            Dim p As New Point(RowHeaderWidth \ 2, r.Y + r.Height * nFil + r.Height \ 2)
            ' The screen pointer is moved to the same point, so the pointer is over the header as
            ' it is during a real click.
            Cursor.Position = PointToScreen(p)
            Dim e As New MouseEventArgs(MouseButtons.Left, 1, p.X, p.Y, 0)
            ' The protected handlers are called in the order a real click raises them.
            OnMouseDown(e) : OnMouseClick(e) : OnMouseUp(e)
        End Sub
    End Class
End Class
