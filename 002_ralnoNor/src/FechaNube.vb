' Holds a start date, an end date and a Points3D cloud, all fixed by the constructor and read back
' through the dame functions; damenubecount passes the count query through to the cloud.
Imports funTrasero

Public Class FechaNube
    Private fechainicial As Date
    Private fechafinal As Date
    Private mnube As Points3D
    Public Sub New(ByVal unafechaini As Date, ByVal unafechafin As Date, ByVal unanube As Points3D)
        fechainicial = unafechaini
        fechafinal = unafechafin
        mnube = unanube
    End Sub
    Public Function damefechainicial() As Date
        Return fechainicial
    End Function
    Public Function damefechafinal() As Date
        Return fechafinal
    End Function
    Public Function damenubecount() As Integer
        Return mnube.numelementos()
    End Function
    Public Function damenube() As Points3D
        Return mnube
    End Function
End Class
