Imports ralnoNor

Public Class ProyectoGenera3DTests

    ' A project that has no study frame yet (as every new one) is cloned, frame left empty.
    <Fact>
    Public Sub ProyectoSinRecuadroSeClona()
        Dim p As New clsProyectoGenera3D
        p.PasoMalla = 50
        Dim copia = CType(p.clonaClase(), clsProyectoGenera3D)
        Assert.Null(copia.miRect)
        Assert.Equal(50, copia.PasoMalla)
    End Sub
End Class
