Imports braraZo

Public Class AvisoTests
    ' funTrasero's frmEstadillo shows this notice while it fills its table. Under Mono a window rebuilt after it was shown
    ' (ShowInTaskbar changed in Load) got paint messages after Close, and the application stopped.
    <Fact>
    Public Sub ElAvisoDeCargaSeMuestraEnUnaSolaVentana()
        Dim ventanas As Integer
        Dim oAviso As New frmAviso("Cargando datos")
        AddHandler oAviso.HandleCreated, Sub() ventanas += 1
        oAviso.Show() : Application.DoEvents()
        oAviso.cerrarMe()
        Assert.Equal(1, ventanas)
    End Sub
End Class
