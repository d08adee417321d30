''' <summary>
''' Keeps 3D points in an ArrayList whose slot 0 holds a placeholder, so added points sit at indices
''' 1 through numelementos, and getpoint expects those 1-based indices.
''' </summary>
Public Class Points3D
    Private Puntos As ArrayList
    Sub New()
        Puntos = New ArrayList
        ' The placeholder keeps index 0 taken; without it every point would shift down one.
        Puntos.Add(vbNullString)
    End Sub
    'Métodos
    Public Sub addpoint(ByVal x As Single, ByVal y As Single, ByVal z As Single)
        Dim p As Point3D = New Point3D(x, y, z)
        Puntos.Add(p)
    End Sub
    Public Sub addpoint(ByVal punto3d As Point3D)
        Puntos.Add(punto3d)
    End Sub
    Public Function getpoint(ByVal index As Integer) As Point3D
        Return Puntos(index)
    End Function
    Public Function numelementos() As Integer
        ' Subtracts the placeholder: after two addpoint calls Count is 3, so this returns 2.
        Return Puntos.Count - 1
    End Function
End Class
Public Class Point3D
    Public x As Single
    Public y As Single
    Public z As Single
    Sub New(ByVal mix As Single, ByVal miy As Single, ByVal miz As Single)
        x = mix
        y = miy
        z = miz
    End Sub
End Class
