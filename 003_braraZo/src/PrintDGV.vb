Imports System.Drawing
Imports System.Drawing.Printing
Imports System.Windows.Forms

''' <summary>
''' Prints a DataGridView as a plain table: the column headers, then the visible rows, as many
''' pages as they need, shown first in a print preview.
''' </summary>
Public Class PrintDGV
    ''' <summary>
    ''' Both fields are shared by Print_DataGridView and imprimePagina across PrintPage calls. nFila
    ''' is the index of the next grid row to print, so each page resumes where the previous one
    ''' stopped.
    ''' </summary>
    Private Shared dgv As DataGridView
    Private Shared nFila As Integer

    Public Shared Sub Print_DataGridView(ByVal laRejilla As DataGridView)
        dgv = laRejilla
        Using doc As New PrintDocument, vista As New PrintPreviewDialog
            ' Resetting on BeginPrint makes each print run start again at row 0. This includes
            ' printing again from the preview window.
            AddHandler doc.BeginPrint, Sub() nFila = 0
            AddHandler doc.PrintPage, AddressOf imprimePagina
            vista.Document = doc
            vista.ShowDialog()
        End Using
    End Sub

    Private Shared Sub imprimePagina(ByVal sender As Object, ByVal e As PrintPageEventArgs)
        Dim cols As New List(Of DataGridViewColumn)
        For Each c As DataGridViewColumn In dgv.Columns
            If c.Visible Then cols.Add(c)
        Next
        ' Sorting by DisplayIndex prints the columns in their on-screen order, which can differ
        ' from their order in the Columns collection.
        cols.Sort(Function(a, b) a.DisplayIndex.CompareTo(b.DisplayIndex))
        ' Max(1, …) keeps the division below from being by zero when no column is visible.
        Dim anchoTotal As Integer = Math.Max(1, cols.Sum(Function(c) c.Width))
        ' The scale only shrinks, never enlarges. Widths totalling 1000 on a 650-wide margin give
        ' 0.65, and a total of 400 gives 1.
        Dim escala As Single = Math.Min(1.0F, CSng(e.MarginBounds.Width / anchoTotal))
        Dim fuente As Font = dgv.Font
        Dim alto As Single = fuente.GetHeight(e.Graphics) + 4
        Dim y As Single = e.MarginBounds.Top
        Dim x As Single = e.MarginBounds.Left
        Using fuenteCab As New Font(fuente, FontStyle.Bold)
            For Each c As DataGridViewColumn In cols
                Dim r As New RectangleF(x, y, c.Width * escala, alto)
                e.Graphics.FillRectangle(Brushes.LightGray, r)
                e.Graphics.DrawRectangle(Pens.Black, r.X, r.Y, r.Width, r.Height)
                e.Graphics.DrawString(c.HeaderText, fuenteCab, Brushes.Black, r)
                x += r.Width
            Next
        End Using
        y += alto
        ' A row is drawn only if it fits wholly above the bottom margin. The header band is drawn
        ' again at the top of every page.
        Do While nFila < dgv.Rows.Count AndAlso y + alto <= e.MarginBounds.Bottom
            Dim fila As DataGridViewRow = dgv.Rows(nFila)
            ' The index advances before the skip test, so the new-row placeholder and hidden rows
            ' are consumed without using any height.
            nFila += 1
            If fila.IsNewRow OrElse Not fila.Visible Then Continue Do
            x = e.MarginBounds.Left
            For Each c As DataGridViewColumn In cols
                Dim r As New RectangleF(x, y, c.Width * escala, alto)
                e.Graphics.DrawRectangle(Pens.Black, r.X, r.Y, r.Width, r.Height)
                e.Graphics.DrawString(Convert.ToString(fila.Cells(c.Index).FormattedValue), fuente, Brushes.Black, r)
                x += r.Width
            Next
            y += alto
        Loop
        e.HasMorePages = nFila < dgv.Rows.Count
    End Sub
End Class
