Imports funPibe

Public Class DeclaraTests
    <Fact>
    Public Sub MedidasSeOrdenanPorTiempo()
        Dim lista As New ArrayList From {medida(30, 1), medida(5, 2), medida(10, 3)}
        lista.Sort(New comparaMedidas)
        ' comparaMedidas orders readings by minute, so 30, 5, 10 becomes 5, 10, 30.
        Assert.Equal(New Single() {5, 10, 30}, lista.Cast(Of oMedida).Select(Function(m) m.Minu).ToArray())
    End Sub

    <Fact>
    Public Sub MetodoFueraDeRangoEsTheis()
        Assert.Equal("Hantush", EnumToString(metodo_interpreta.Hantush))
        ' The out-of-range value 9 reads as Theis.
        Assert.Equal("Theis", EnumToString(CType(9, metodo_interpreta)))
    End Sub

    <Fact>
    Public Sub IdiomaDesconocidoVuelveAEspañol()
        ' The language is shared state. Ending on fr-FR, which falls back to es-ES, also leaves
        ' Spanish in place for the tests that follow.
        funDeclara.IdiomaDeLaLibreria = "en-US"
        Assert.NotEqual("segundos", APLI_PIBE_ITEM_SEGUNDOS)
        funDeclara.IdiomaDeLaLibreria = "fr-FR"
        Assert.Equal("es-ES", funDeclara.IdiomaDeLaLibreria)
        Assert.Equal("segundos", APLI_PIBE_ITEM_SEGUNDOS)
    End Sub
End Class
