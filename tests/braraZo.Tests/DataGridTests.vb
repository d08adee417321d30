Imports System.Data
Imports braraZo

Public Class DataGridTests
    ' With the caption shown, the painted column headers sit in the header band below it: they were
    ' painted from the top of the control, over the caption, and left the grid's own headers bare.
    <Fact>
    Public Sub LasCabecerasQuedanBajoElTitulo()
        Dim dt As New DataTable("Tramos")
        dt.Columns.Add("Desde", GetType(Double)) : dt.Columns.Add("Hasta", GetType(Double))
        dt.Rows.Add(10, 20)
        Using f As New Form With {.ShowInTaskbar = False, .Size = New Size(500, 300)},
              g As New ctlDataGrid With {.Size = New Size(400, 200), .CaptionText = "Tramos"}
            f.Controls.Add(g)
            g.SetDataBinding(dt, "")
            g.CaptionVisible = True
            g.NumFilasTitulo = 2
            g.Titulo_Color1 = Color.Red : g.Titulo_Color2 = Color.Red
            Dim ts As New ctlDataGridTableStyle(g, "Tramos")
            ts.GridColumnStyles.Add(New ctlDataGridTextBoxColumn(ts, "Desde") With {.HeaderText = "Desde|(m)", .Width = 110})
            ts.GridColumnStyles.Add(New ctlDataGridTextBoxColumn(ts, "Hasta") With {.HeaderText = "Hasta|(m)", .Width = 110})
            g.TableStyles.Add(ts)
            f.Show() : Application.DoEvents()
            Using bmp As New Bitmap(g.Width, g.Height)
                g.DrawToBitmap(bmp, New Rectangle(0, 0, g.Width, g.Height))
                ' Near the left of the first column, clear of its text: the caption's middle line and the header band's.
                Dim x As Integer = g.RowHeaderWidth + 10
                Dim yCabecera = Enumerable.Range(0, g.Height).First(Function(y) g.HitTest(x, y).Type = DataGrid.HitTestType.ColumnHeader)
                Assert.NotEqual(Color.Red.ToArgb, bmp.GetPixel(x, yCabecera \ 2).ToArgb)
                Assert.Equal(Color.Red.ToArgb, bmp.GetPixel(x, yCabecera + g.HeaderFont.Height \ 2).ToArgb)
            End Using
        End Using
    End Sub
End Class
