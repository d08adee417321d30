Imports braraZo

Public Class TreeListViewTests
    <Fact>
    Public Sub NodosSeOrdenanPorTextoYSoloSeDesplieganConHijos()
        Using v As New TreeListView
            v.Nodes.Add("b") : v.Nodes.Add("c") : v.Nodes.Add("a")
            v.SortType = SortType.TextDescending
            Assert.Equal({"c", "b", "a"}, Enumerable.Range(0, 3).Select(Function(i) v.Nodes(i).Text).ToArray)
            Dim n As Node = v.Nodes(0)
            n.Expand()
            Assert.Equal(NodeState.Collapsed, n.State)
            n.Nodes.Add("hijo")
            Assert.Equal(NodeState.Expanded, n.State)
        End Using
    End Sub
End Class
