''' <summary>
''' Genera el árbol de cabeceras apiladas de un DataGridView.
''' </summary>
Public Interface IStackedHeaderGenerator
    Function GenerateStackedHeader(ByVal objGridView As DataGridView) As clsHeader
End Interface

''' <summary>
''' Pinta sobre la cabecera de un DataGridView cabeceras apiladas: un título "A|B|C" se reparte
''' en tres niveles, y las columnas contiguas con el mismo nivel superior comparten su celda.
''' </summary>
Public Class clsHeaderDecorator

    Private WithEvents objGrid As DataGridView
    Private objGraphics As Graphics
    Private objGenerator As IStackedHeaderGenerator = clsHeaderGenerator.Instance()

    Public Sub New(ByVal objDataGrid As DataGridView)
        objGrid = objDataGrid
        objGrid.Invalidate()
    End Sub

    ''' <summary>Número de niveles bajo el nodo (las hojas cuentan 1).</summary>
    Private Function niveles(ByVal objHeader As clsHeader) As Integer
        Dim n As Integer = 0
        For Each h As clsHeader In objHeader.Children
            n = Math.Max(n, niveles(h))
        Next
        If objHeader.Children.Count = 0 Then Return 1
        If String.IsNullOrEmpty(objHeader.Nombre.Trim()) Then Return n
        Return n + 1
    End Function

    Private Sub objGrid_Paint(ByVal sender As Object, ByVal e As PaintEventArgs) Handles objGrid.Paint
        If Not objGrid.ColumnHeadersVisible OrElse objGrid.Columns.Count = 0 Then Return
        Dim objRaiz As clsHeader = objGenerator.GenerateStackedHeader(objGrid)
        Dim n As Integer = niveles(objRaiz)
        If n <= 0 Then Return

        objRaiz.Measure(objGrid, 0, objGrid.ColumnHeadersHeight \ n)
        objGraphics = e.Graphics
        Dim nIzq As Integer = If(objGrid.RowHeadersVisible, objGrid.RowHeadersWidth, 0)
        objGraphics.SetClip(New Rectangle(nIzq, 0, objGrid.DisplayRectangle.Width - nIzq, objGrid.ColumnHeadersHeight))
        objRaiz.AcceptRenderer(Me)
        objGraphics.ResetClip()
        objGraphics = Nothing
    End Sub

    Private Sub objGrid_Cambios(ByVal sender As Object, ByVal e As EventArgs) Handles objGrid.Scroll, objGrid.ColumnWidthChanged, objGrid.ColumnDisplayIndexChanged, objGrid.ColumnHeadersHeightChanged
        objGrid.Invalidate()
    End Sub

    ''' <summary>Posición en pantalla del borde izquierdo de la columna nColumna.</summary>
    Private Function izquierdaColumna(ByVal nColumna As Integer) As Integer
        Dim x As Integer = If(objGrid.RowHeadersVisible, objGrid.RowHeadersWidth, 0)
        Dim nOrden As Integer = objGrid.Columns(nColumna).DisplayIndex
        For Each c As DataGridViewColumn In objGrid.Columns
            If c.Visible AndAlso c.DisplayIndex < nOrden Then x += c.Width
        Next
        Return x - objGrid.HorizontalScrollingOffset
    End Function

    ''' <summary>Pinta la celda de cabecera de un nodo con su nombre centrado.</summary>
    Public Sub Render(ByVal objHeader As clsHeader)
        If objGraphics Is Nothing OrElse objHeader.Width <= 0 OrElse objHeader.Height <= 0 Then Return
        Dim r As New Rectangle(izquierdaColumna(objHeader.ColumnId), objHeader.Y, objHeader.Width, objHeader.Height)
        Dim estilo As DataGridViewCellStyle = objGrid.ColumnHeadersDefaultCellStyle
        Using b As New SolidBrush(estilo.BackColor)
            objGraphics.FillRectangle(b, r)
        End Using
        objGraphics.DrawRectangle(SystemPens.ControlDark, r.X, r.Y, r.Width - 1, r.Height - 1)
        TextRenderer.DrawText(objGraphics, objHeader.Nombre, If(estilo.Font, objGrid.Font), r, estilo.ForeColor,
                              TextFormatFlags.HorizontalCenter Or TextFormatFlags.VerticalCenter Or TextFormatFlags.WordBreak)
    End Sub

End Class
