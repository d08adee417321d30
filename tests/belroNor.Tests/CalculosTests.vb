Imports belroNor

Public Class CalculosTests
    ' The Darcy friction factor of a pipe (roughness 0.1 mm, 100 mm across) runs on from the
    ' transition band (Moody, Reynolds 2000 to 4000) into the turbulent one without a jump.
    <Fact>
    Public Sub FriccionContinuaEnTransicion()
        Dim fric = GetType(funCalculos).GetMethod("FnFric", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Static)
        Dim f = Function(re As Single) CSng(fric.Invoke(Nothing, New Object() {re, 0.0001F, 100.0F}))
        Assert.InRange(f(3999) / f(4000), 0.95, 1.05)
        Assert.InRange(f(3000), 0.043, 0.046)
    End Sub
End Class
