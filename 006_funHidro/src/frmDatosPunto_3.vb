''' <summary>
''' Third tab of frmDatosPunto, kept hidden by the host (chkPesta_3.Visible = False). It holds
''' the point with the other panels and shows no fields of its own, so it never reports changes.
''' </summary>
Friend Class frmDatosPunto_3
    Inherits frmDatosPuntoHijo

    Public Sub New(ByVal miPapa As Form, ByVal miOrden As Integer, ByVal andeAndo As Point, ByVal ProyectoInventario As clsProyectoHidro, ByVal SoyAlta As Boolean, ByVal SoloLectura As Boolean)
        MyBase.New(miPapa, miOrden, andeAndo, ProyectoInventario, SoyAlta, SoloLectura)
    End Sub

    Protected Overrides Sub muestraPunto()
    End Sub

    Protected Overrides Sub guardaPunto()
    End Sub
End Class
