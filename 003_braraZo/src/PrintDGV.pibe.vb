Imports System.Drawing
Imports System.Drawing.Printing
Imports System.Windows.Forms

''' <summary>
''' Prints a DataGridView as a table: the visible columns with their header texts, then the
''' visible rows, page after page, shown first in a print preview.
''' </summary>
Public Class PrintDGV
    Private Shared elGrid As DataGridView
    Private Shared nFila As Integer

    Public Shared Sub Print_DataGridView(ByVal dgv As DataGridView)
        elGrid = dgv
        Using pd As New PrintDocument()
            pd.DocumentName = If(dgv.FindForm() IsNot Nothing, dgv.FindForm().Text, dgv.Name)
            AddHandler pd.BeginPrint, Sub(s, e) nFila = 0
            AddHandler pd.PrintPage, AddressOf imprimePagina
            Using dlg As New PrintPreviewDialog()
                dlg.Document = pd
                dlg.ShowDialog()
            End Using
        End Using
    End Sub

    Private Shared Sub imprimePagina(ByVal sender As Object, ByVal e As PrintPageEventArgs)
        Dim cols = elGrid.Columns.Cast(Of DataGridViewColumn)().Where(Function(c) c.Visible).OrderBy(Function(c) c.DisplayIndex).ToList()
        Dim filas = elGrid.Rows.Cast(Of DataGridViewRow)().Where(Function(r) r.Visible AndAlso Not r.IsNewRow).ToList()
        Dim area As Rectangle = e.MarginBounds
        Dim nTotal As Integer = Math.Max(1, cols.Sum(Function(c) c.Width))
        Dim anchos = cols.Select(Function(c) CSng(area.Width * c.Width / nTotal)).ToList()
        Dim fuente As Font = elGrid.Font
        Dim nAlto As Single = fuente.GetHeight(e.Graphics) + 4
        Dim y As Single = area.Top
        Dim fmt As New StringFormat With {.Trimming = StringTrimming.EllipsisCharacter, .FormatFlags = StringFormatFlags.NoWrap}

        Dim x As Single = area.Left
        Using fNegrita As New Font(fuente, FontStyle.Bold)
            For i As Integer = 0 To cols.Count - 1
                Dim rc As New RectangleF(x, y, anchos(i), nAlto)
                e.Graphics.FillRectangle(Brushes.LightGray, rc)
                e.Graphics.DrawRectangle(Pens.Black, rc.X, rc.Y, rc.Width, rc.Height)
                e.Graphics.DrawString(cols(i).HeaderText, fNegrita, Brushes.Black, rc, fmt)
                x += anchos(i)
            Next
        End Using
        y += nAlto

        While nFila < filas.Count AndAlso y + nAlto <= area.Bottom
            x = area.Left
            For i As Integer = 0 To cols.Count - 1
                Dim rc As New RectangleF(x, y, anchos(i), nAlto)
                e.Graphics.DrawRectangle(Pens.Black, rc.X, rc.Y, rc.Width, rc.Height)
                Dim valor As Object = filas(nFila).Cells(cols(i).Index).FormattedValue
                e.Graphics.DrawString(If(valor Is Nothing, "", valor.ToString()), fuente, Brushes.Black, rc, fmt)
                x += anchos(i)
            Next
            y += nAlto
            nFila += 1
        End While
        e.HasMorePages = nFila < filas.Count
    End Sub
End Class
