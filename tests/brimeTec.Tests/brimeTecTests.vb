Imports brimeTec
Imports brimeTec.funCapas
Imports funGene

Public Class brimeTecTests
    ' A new hydrogeological project's layer takes the 70 lithological units as its legend, the
    ' last one "Calizas margosas y margas".
    <Fact>
    Public Sub HydrogeologicalLayerGetsTheLegendOfItsUnits()
        Dim capa As clsCapa = New clsCapaShape("Litologia", TipoFormas.Poligonos, New ArrayList From {New clsCampo("ID", "System.Int32", 11)})
        brimeTec.nuevoProyectoPerso_Hidro(capa)
        Assert.Equal(70, capa.MiLeyenda.Count)
        Assert.Equal("Calizas margosas y margas", CType(capa.MiLeyenda(69), funGDI.clsSimbolo).sTexto)
    End Sub
End Class
