Imports braraZo

Public Class AvisoTests
    ' The notice funTrasero's frmEstadillo shows while it fills its table stays one window from Show to
    ' cerrarMe: its handle is made once.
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
