Imports braraZo

' WinForms and System.Drawing under Mono are not safe across threads: test classes run one at a time.
<Assembly: CollectionBehavior(DisableTestParallelization:=True)>

Public Class RellenoTests
    ' Forms and panels fill their background with the colours their designers set.
    <Fact>
    Public Sub FormularioSePintaConSuColor()
        Using f As New ctlFormRelleno With {.Gradiente = funGDI.funRelleno.tipoGradiente.Ninguno, .BackColor1 = Color.Red,
                                            .ClientSize = New Size(40, 30), .ShowInTaskbar = False}
            Using bmp As New Bitmap(f.Width, f.Height)
                f.DrawToBitmap(bmp, New Rectangle(0, 0, f.Width, f.Height))
                Dim c As Color = bmp.GetPixel(f.Width \ 2, f.Height \ 2)
                Assert.Equal(Color.Red.ToArgb, c.ToArgb)
            End Using
        End Using
    End Sub

    <Fact>
    Public Sub PanelDegradadoVaDeUnColorAlOtro()
        Using p As New ctlPanelRelleno With {.Gradiente = funGDI.funRelleno.tipoGradiente.Vertical,
                                             .BackColor1 = Color.White, .BackColor2 = Color.Black, .Size = New Size(20, 100)}
            Using bmp As New Bitmap(20, 100)
                p.DrawToBitmap(bmp, New Rectangle(0, 0, 20, 100))
                Assert.True(bmp.GetPixel(10, 2).R > 200)
                Assert.True(bmp.GetPixel(10, 97).R < 55)
            End Using
        End Using
    End Sub
End Class

Public Class CabecerasApiladasTests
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
            Assert.Equal(100, pot.Width)
            Assert.Equal(20, pot.Children(1).Y)
            Assert.Equal(40, raiz.Children(1).Height)
        End Using
    End Sub
End Class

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

Public Class ControlesTests
    <Fact>
    Public Sub MapaPasaCoordenadasAPixeles()
        Using m As New MapControl With {.Size = New Size(100, 200)}
            m.setPicture(Nothing, 0, 1000, 0, 2000, 100)
            m.repinta_box(100, 300, 1500, 1900)
            Assert.Equal(Rectangle.FromLTRB(10, 10, 30, 50), m.Recuadro)
        End Using
    End Sub

    <Fact>
    Public Sub ListaConUnaSolaMarcaYColores()
        Using l As New ctlCheckedListBox With {.CheckOnlyOne = True}
            l.Add("uno", Color.DarkBlue) : l.Add("dos", Color.DarkRed)
            l.SetItemChecked(0, True)
            l.SetItemChecked(1, True)
            Assert.False(l.GetItemChecked(0))
            Assert.True(l.GetItemChecked(1))
            l.ColorItem(0) = Color.Green
            Assert.Equal(Color.Green, l.ColorItem(0))
            Assert.Equal(Color.DarkRed, l.ColorItem(1))
        End Using
    End Sub

    <Fact>
    Public Sub BarraRecortaLaPosicion()
        Using b As New ctlXpProgressBar With {.PositionMin = 0, .PositionMax = 10}
            b.Position = 25
            Assert.Equal(10, b.Position)
        End Using
    End Sub
End Class

Public Class FormulariosConRecursosTests
    ' Forms open from their own resources (layout, texts, images, icon).
    <Fact>
    Public Sub AbrenConSusRecursos()
        Using f As New frmProConexBD(Nothing) With {.ShowInTaskbar = False}
            f.Show() : Application.DoEvents()
        End Using
        Using f As New frmNotas
            f.Show() : Application.DoEvents()
        End Using
    End Sub
End Class
