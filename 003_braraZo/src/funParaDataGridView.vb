Imports System.Drawing.Drawing2D

''' <summary>
''' Utilidades comunes para los DataGridView de las aplicaciones.
''' </summary>
Public Module funParaDataGridView

    ''' <summary>
    ''' Hace actual la celda (nFila, nColu) del grid, la selecciona y le da el foco.
    ''' Fuera del grid no hace nada.
    ''' </summary>
    Public Sub activaCelda(ByVal elGrid As DataGridView, ByVal nFila As Integer, ByVal nColu As Integer)
        If nFila < 0 OrElse nFila >= elGrid.RowCount OrElse nColu < 0 OrElse nColu >= elGrid.ColumnCount Then Return
        elGrid.CurrentCell = elGrid.Rows(nFila).Cells(nColu)
        elGrid.CurrentCell.Selected = True
        elGrid.Focus()
    End Sub

    ''' <summary>
    ''' Pinta una celda de cabecera: fondo degradado del blanco al color de fondo de la cabecera,
    ''' borde y el texto centrado en negrita con la fuente dada. Marca la celda como pintada.
    ''' </summary>
    Public Function pintaCabecera(ByVal e As DataGridViewCellPaintingEventArgs, ByVal laFuente As Font) As DataGridViewCellPaintingEventArgs
        Dim r As Rectangle = e.CellBounds
        If r.Width <= 0 OrElse r.Height <= 0 Then Return e

        Using b As New LinearGradientBrush(r, Color.White, e.CellStyle.BackColor, LinearGradientMode.Vertical)
            e.Graphics.FillRectangle(b, r)
        End Using
        e.Graphics.DrawRectangle(SystemPens.ControlDark, r.X, r.Y, r.Width - 1, r.Height - 1)

        Dim sTexto As String = If(e.Value Is Nothing, "", e.Value.ToString)
        Using f As New Font(laFuente, FontStyle.Bold)
            TextRenderer.DrawText(e.Graphics, sTexto, f, r, e.CellStyle.ForeColor,
                                  TextFormatFlags.HorizontalCenter Or TextFormatFlags.VerticalCenter Or TextFormatFlags.WordBreak)
        End Using
        e.Handled = True
        Return e
    End Function

End Module
