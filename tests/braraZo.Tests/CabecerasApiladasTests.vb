Imports braraZo

Public Class CabecerasApiladasTests
    ''' <summary>
    ''' Titles split at "|" stack under a shared parent: Potencia groups P1 and P2, while Cos, which
    ''' has no bar, stands alone, so the root gets two children.
    ''' </summary>
    <Fact>
    Public Sub TitulosConBarraSeAgrupanBajoElPadre()
        Using g As New DataGridView
            g.Columns.Add("a", "Potencia|P1")
            g.Columns.Add("b", "Potencia|P2")
            g.Columns.Add("c", "Cos")
            For Each c As DataGridViewColumn In g.Columns
                c.Width = 50
            Next
            g.ColumnHeadersHeight = 40
            Dim raiz As clsHeader = clsHeaderGenerator.Instance.GenerateStackedHeader(g)
            raiz.Measure(g, 0, 20)
            Assert.Equal(2, raiz.Children.Count)
            Dim pot As clsHeader = raiz.Children(0)
            Assert.Equal({"P1", "P2"}, pot.Children.Select(Function(h) h.Nombre).ToArray)
            ' The parent spans its children, two columns of 50 giving 100; the child row starts at
            ' 20, the value passed to Measure, and lone Cos fills the whole 40.
            Assert.Equal(100, pot.Width)
            Assert.Equal(20, pot.Children(1).Y)
            Assert.Equal(40, raiz.Children(1).Height)
        End Using
    End Sub
End Class
