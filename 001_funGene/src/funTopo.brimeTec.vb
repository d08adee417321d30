' Punto con marcador que devuelven las funciones de topología de brimeTec (funVistas.fPunto2UTM).
Partial Public Module funTopo

    ''' <summary>
    ''' Punto en coordenadas reales; Marcador_0 lo usa quien lo calcula para decir si es válido.
    ''' </summary>
    Public Class clsPunto
        Public X As Double
        Public Y As Double
        Public Marcador_0 As Integer

        Public Sub New(ByVal nX As Double, ByVal nY As Double)
            X = nX
            Y = nY
        End Sub
    End Class

End Module
