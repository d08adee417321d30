''' <summary>
''' Whether the user connected as administrator: piezometer and piezometry forms enable their
''' editing buttons only then.
''' </summary>
Partial Public Class clsConexBD
    Public Property Administrador As Boolean
End Class
