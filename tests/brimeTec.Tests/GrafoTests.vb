Imports brimeTec
Imports brimeTec.funGrafos

Public Class GrafoTests
    ' Nodes are numbered within their own type, and each type keeps its own count.
    <Fact>
    Public Sub NodesAreNumberedWithinTheirType()
        Dim grafo As New clsCapaGrafo("Cuenca")
        Dim nodos = {New clsGrafoEleNodo(TipoNodos.Presa), New clsGrafoEleNodo(TipoNodos.Demanda), New clsGrafoEleNodo(TipoNodos.Presa)}
        For Each n In nodos
            grafo.Add(n, False)
        Next
        Assert.Equal({1, 1, 2}, nodos.Select(Function(n) n.Index))
        Assert.Equal({1, 2, 3}, nodos.Select(Function(n) n.Orden))
        Assert.Equal(2, grafo.TotalSegunTipo(TipoNodos.Presa))
    End Sub
End Class
