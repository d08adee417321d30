Imports System.Drawing
Imports funGene.funTopo

Partial Public Module funTopoOverlay

    ''' <summary>
    ''' Añade un nodo de cruce a la parte que se está recorriendo. El primer punto (bNueva True)
    ''' la empieza y quita bNueva. En un anillo (bCerrado) el recorrido acaba, con bNueva True,
    ''' al volver al primer punto; en una línea, al llegar a otro nodo (el de salida).
    ''' </summary>
    Private Sub paLaSaca(ByVal miParte As clsShapePart, ByVal miNodo As clsPunto, ByRef bNueva As Boolean, ByVal bCerrado As Boolean)
        Dim bEraNueva As Boolean = bNueva
        paLaSaca(miParte, New PointF(miNodo.X, miNodo.Y), bNueva, bCerrado)
        If Not bEraNueva AndAlso Not bCerrado Then bNueva = True
    End Sub

    ''' <summary>
    ''' Añade un vértice a la parte que se está recorriendo; en un anillo, volver al primer punto
    ''' lo cierra y pone bNueva a True.
    ''' </summary>
    Private Sub paLaSaca(ByVal miParte As clsShapePart, ByVal miPunto As PointF, ByRef bNueva As Boolean, ByVal bCerrado As Boolean)
        If bNueva Then
            miParte.Add(miPunto)
            bNueva = False
            Exit Sub
        End If
        miParte.Add(miPunto)
        If bCerrado AndAlso distPuntoPunto(CType(miParte.Item(0), PointF), miPunto) < 0.00001 Then bNueva = True
    End Sub

    ''' <summary>
    ''' El nodo de misNodos (clsPunto) sobre el segmento pIni-pFin más cercano a pIni, sin contar
    ''' el que está en el propio pIni. Sin ninguno, un punto (0, 0).
    ''' </summary>
    Private Function buscaNodoEntrePuntos(ByVal pIni As PointF, ByVal pFin As PointF, ByVal misNodos As ArrayList) As clsPunto
        Const nTol As Double = 0.001
        Dim miNodo As clsPunto = Nothing
        Dim nDistMin As Double = Double.MaxValue
        For Each eseNodo As clsPunto In misNodos
            Dim p As New PointF(eseNodo.X, eseNodo.Y)
            Dim nDist As Double = distPuntoPunto(pIni, p)
            If nDist > nTol AndAlso nDist < nDistMin AndAlso distPuntoSegmento(p, pIni, pFin) < nTol Then
                miNodo = eseNodo
                nDistMin = nDist
            End If
        Next
        If miNodo Is Nothing Then Return New clsPunto(0, 0)
        Return miNodo
    End Function

End Module
