Imports System.IO
Imports brimeTec
Imports brimeTec.funCapas
Imports funGene

Public Class clsVistaTests
    ' A layer handed in with its table filter unset does not join the view: AddCapa says so and
    ' the view keeps the extent of the wells layer it holds.
    <Fact>
    Public Sub LayerThatFailsToJoinLeavesTheViewAsItWas()
        Dim sDir = ProyectoTests.DirNuevo()
        Dim vista As New clsVista(New clsProyectoMisSapos(GetType(clsVistaTests).Assembly))
        Assert.True(vista.AddCapa(TipoCapa.tipoShape, ProyectoTests.CapaPozos(sDir)))
        Dim lejos As New clsCapaShape("Lejos", TipoFormas.Puntos, New ArrayList From {New clsCampo("ID", "System.Int32", 11)})
        lejos.ModoEdicion = True
        lejos.Add(New clsShapePunto(5000, 6000), New Object() {1})
        Dim fLejos As New clsArchivo(Path.Combine(sDir, "lejos.shp"), "", "", "")
        Assert.True(lejos.ficheroCapaEscribe(fLejos))
        Dim capa As New clsCapaShape() With {.FiltroTabla = Nothing}

        Assert.False(vista.AddCapa(TipoCapa.tipoShape, fLejos, capa))
        Dim r = vista.RecuadroMaximo
        Assert.Equal(New Single() {100, 200, 300, 500}, {r.xMin, r.yMin, r.xMax, r.yMax})
    End Sub
End Class
