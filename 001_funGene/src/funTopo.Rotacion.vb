Partial Public Module funTopo

    ''' <summary>
    ''' Turns p by nGrados degrees about pCentro, the same way Matrix.RotateAt turns a drawing
    ''' (clockwise on screen, where y grows downward).
    ''' </summary>
    Public Function RotacionPunto(ByVal p As PointF, ByVal nGrados As Single, ByVal pCentro As PointF) As PointF
        Dim nRad As Double = deg2rad(nGrados)
        Dim dx As Double = p.X - pCentro.X, dy As Double = p.Y - pCentro.Y
        Return New PointF(CSng(pCentro.X + dx * Math.Cos(nRad) - dy * Math.Sin(nRad)),
                          CSng(pCentro.Y + dx * Math.Sin(nRad) + dy * Math.Cos(nRad)))
    End Function

End Module
