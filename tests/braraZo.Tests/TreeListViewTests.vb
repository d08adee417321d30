Imports braraZo

Public Class TreeListViewTests
    <Fact>
    Public Sub NodosSeOrdenanPorTextoYSoloSeDesplieganConHijos()
        Using v As New TreeListView
            v.Nodes.Add("b") : v.Nodes.Add("c") : v.Nodes.Add("a")
            ' Setting SortType reorders the nodes already added: b, c, a become c, b, a.
            v.SortType = SortType.TextDescending
            Assert.Equal({"c", "b", "a"}, Enumerable.Range(0, 3).Select(Function(i) v.Nodes(i).Text).ToArray)
            Dim n As Node = v.Nodes(0)
            n.Expand()
            ' Expand on a node with no children leaves it Collapsed.
            Assert.Equal(NodeState.Collapsed, n.State)
            n.Nodes.Add("hijo")
            ' Yet once its first child is added, the node reads Expanded.
            Assert.Equal(NodeState.Expanded, n.State)
        End Using
    End Sub

    ' A node inserted, selected again or cleared passes its changes on once, and only while it is
    ' in the collection.
    <Fact>
    Public Sub NodosAvisanUnaVezYSalenDeLaSeleccionAlLimpiar()
        Using v As New TreeListView
            ' The node is built apart from the collection and only then inserted.
            Dim n As New Node(v, v.Nodes)
            v.Nodes.Insert(0, n)
            ' The selection is toggled before any handler is attached. Selecting the node again
            ' must leave only one subscription in place, as the counts below show.
            n.Selected = True : n.Selected = False : n.Selected = True
            Dim nCambios, nSeleccion As Integer
            AddHandler v.NodesChanged, Sub() nCambios += 1
            AddHandler v.SelectedNodesChanged, Sub() nSeleccion += 1
            n.Nodes.Add("hijo")
            Assert.Equal({1, 1}, {nCambios, nSeleccion})
            ' Clearing the node collection and clearing the whole view must each empty
            ' SelectedNodes.
            v.Nodes.Clear()
            Assert.Equal(0, v.SelectedNodes.Count)
            v.Nodes.Add("b").Selected = True
            v.Clear()
            Assert.Equal(0, v.SelectedNodes.Count)
        End Using
    End Sub

    <Fact>
    Public Sub ColumnaQuitadaYaNoAvisa()
        Using v As New TreeListView
            Dim c As Column = v.Columns.Add("Pozo")
            v.Columns.Remove(c)
            Dim nCambios As Integer
            ' The handler is attached only after the column has been removed.
            AddHandler v.Columns.Changed, Sub() nCambios += 1
            c.Text = "Sondeo"
            Assert.Equal(0, nCambios)
        End Using
    End Sub
End Class
