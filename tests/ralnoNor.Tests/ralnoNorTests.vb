Imports ralnoNor

Public Class ReservaYCurvaTests

    ' Frustum between end areas sm (at hm) and st (at ht), scaled by the storage coefficient S.
    <Fact>
    Public Sub ReservaAnaliticaEsTroncoDeConoEscalado()
        ' Top of the range: VAL = st, so the volume is S/3*(sm+st+sqrt(sm*st))*(ht-hm).
        Dim r As Single = matematica.reservanalitica(110, 400, 100, 0.5, 100, 110, 0.1)
        Assert.Equal(CSng(0.1 / 3 * (100 + 400 + 200) * 10), r, 2)
        ' Bottom of the range holds nothing.
        Assert.Equal(0.0F, matematica.reservanalitica(100, 400, 100, 0.5, 100, 110, 0.1), 4)
    End Sub

    <Fact>
    Public Sub CurvaCaracteristicaAjustaExponente()
        ' Y = 2 + 3*X^2 sampled at X = 1..6 (arrays read from index 1).
        Dim x() As Single = {0, 1, 2, 3, 4, 5, 6}
        Dim y(6) As Single
        For i = 1 To 6 : y(i) = 2 + 3 * x(i) ^ 2 : Next
        Dim a, b, n As Single
        matematica.CurvaCaracteristica(x, y, 6, a, b, n, False)
        Assert.Equal(2.0F, n, 2)
        Assert.Equal(3.0F, b, 1)
        Assert.Equal(2.0F, a, 0)
        ' With the exponent locked only A and B are fitted.
        n = 1
        matematica.CurvaCaracteristica(x, y, 6, a, b, n, True)
        Assert.Equal(1.0F, n)
        Assert.Equal(21.0F, b, 1)
    End Sub

    <Fact>
    Public Sub CurvaLlenadoGuardaIntervalosYPiezometria()
        Dim c As New CurvaLlenado()
        c.añadir_intervalo_reserva(#1/1/2001#, #12/31/2001#, 3, 12.5F)
        c.añadir_intervalo_reserva(#1/1/2002#, #12/31/2002#, 4, 13.5F)
        c.nueva_columna("P1")
        Assert.Equal(5, c.Last_column_index())
        ' The value lands left of the flag column, only in the row of matching years.
        c.inserta_elemento_piezometria(431.2F, 5, 2002, 2002)
        Assert.Equal(431.2F, CSng(c.tablacurvallenado.Rows(1)(4)))
        Assert.True(CBool(c.tablacurvallenado.Rows(1)(5)))
        Assert.True(IsDBNull(c.tablacurvallenado.Rows(0)(4)))
        Assert.Equal(12.5F, CSng(c.tablacurvallenado.Rows(0)(3)))
    End Sub
End Class
