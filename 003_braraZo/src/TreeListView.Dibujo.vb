Partial Public Class TreeListView

    ''' <summary>
    ''' Pinta los nodos de la colección, uno por fila, y los hijos de los desplegados debajo de
    ''' su padre. Guarda en cada nodo y en cada celda su rectángulo, que usa HitTest.
    ''' </summary>
    Private Sub DrawNodes(ByVal g As Graphics, ByVal r As Rectangle, ByVal nodos As NodeCollection)
        For i As Integer = 0 To nodos.Count - 1
            Dim n As Node = nodos(i)
            n.mBounds = GetNodeBounds(n, ViewableRows)

            If n.Selected Then g.FillRectangle(SystemBrushes.Highlight, n.mBounds)
            If n.BoxShown Then
                If n.State = NodeState.Expanded Then DrawMinus(n, g) Else DrawPlus(n, g)
            End If
            Call DrawLines(n, g)
            TextRenderer.DrawText(g, n.Text, Me.Font, n.mBounds, If(n.Selected, SystemColors.HighlightText, Me.ForeColor),
                                  TextFormatFlags.Left Or TextFormatFlags.VerticalCenter Or TextFormatFlags.EndEllipsis)

            ' Celdas: el elemento k va en la columna k + 1
            Dim x As Integer = -Me.HScroll.Value
            For k As Integer = 0 To n.Items.Count - 1
                If k + 1 >= Me.Columns.Count Then Exit For
                x += Me.Columns(k).Width
                Dim it As Item = n.Items(k)
                it.mBounds = New Rectangle(x, n.mBounds.Y, Me.Columns(k + 1).Width, n.mBounds.Height)
                If it.Selected Then g.FillRectangle(SystemBrushes.Highlight, it.mBounds)
                TextRenderer.DrawText(g, it.Text, Me.Font, it.mBounds, If(it.Selected, SystemColors.HighlightText, Me.ForeColor),
                                      TextFormatFlags.Left Or TextFormatFlags.VerticalCenter Or TextFormatFlags.EndEllipsis)
            Next

            ViewableRows += 1
            If n.State = NodeState.Expanded Then DrawNodes(g, r, n.Nodes)
        Next
        If nodos Is mNodes Then SetRowCount(ViewableRows)
    End Sub

End Class
