Imports funGene

Public Module funGraficos

    Public Structure vMapExtent
        ''' <summary>
        ''' Zoom minimo para el eje X del Plano
        ''' </summary>
        Public tZoomMin As Single
        ''' <summary>
        ''' Zoom maximo para el eje X del Plano
        ''' </summary>
        Public tZoomMax As Single
        ''' <summary>
        ''' Zoom minimo para el eje Y del Plano
        ''' </summary>
        Public dZoomMin As Single
        ''' <summary>
        ''' Zoom maximo para el eje Y del Plano
        ''' </summary>
        Public dZoomMax As Single
        ''' <summary>
        ''' Si el plano es de escala logaritmica en V
        ''' </summary>
        Public bEscaLogV As Boolean
        ''' <summary>
        ''' Si el plano es de escala logaritmica en H
        ''' </summary>
        Public bEscaLogH As Boolean
        ''' <summary>
        ''' Si el plano esta fijadoCala en V
        ''' </summary>
        Public bFijaEscV As Boolean
        ''' <summary>
        ''' Si el plano esta fijadoCala en H
        ''' </summary>
        Public bFijaEscH As Boolean
        ''' <summary>
        ''' Si el plano tiene tope del zoom en H
        ''' </summary>
        Public bTopeZoomX As Boolean
        ''' <summary>
        ''' Si el plano tiene tope del zoom en V
        ''' </summary>
        Public bTopeZoomY As Boolean
    End Structure

    Public Function buscaSerieEditada(ByVal elGrafico As clsGrafico) As clsRepresentaSerie
        ' Returns the first series marked EnEdicion, or Nothing for no chart, no series or no
        ' match.
        If elGrafico IsNot Nothing AndAlso elGrafico.Enumera.Count > 0 Then
            For Each laSerie As clsRepresentaSerie In elGrafico.Enumera
                If laSerie.EnEdicion Then
                    Return laSerie
                End If
            Next
        End If
        Return Nothing
    End Function

    Public Function buscaSeriePorTag(ByVal elGrafico As clsGrafico, ByVal sTexto As String) As clsRepresentaSerie
        If elGrafico IsNot Nothing AndAlso elGrafico.Enumera.Count > 0 Then
            For Each laSerie As clsRepresentaSerie In elGrafico.Enumera
                ' The comparison is exact and case-sensitive on Tag.ToString, and the first match
                ' wins.
                If laSerie.Tag.ToString = sTexto Then
                    Return laSerie
                End If
            Next
        End If
        Return Nothing
    End Function

    Public Function DoAccion(ByVal numOpcion As Integer, ByVal pPunto1 As Point, ByVal pPunto2 As Point, ByVal formuGrafico As funDeclara.IConGrafico) As Boolean
        Dim bHecho As Boolean = False
        Dim elGrafico As clsGrafico = formuGrafico.ElGrafico
        Dim anchoX, anchoY As Single
        Dim difX As Double = Math.Abs(pPunto1.X - pPunto2.X)
        Dim difY As Double = Math.Abs(pPunto1.Y - pPunto2.Y)
        Dim valX1 As Single = elGrafico.EjeX.Valor(pPunto1.X)
        Dim valX2 As Single
        Dim valY1 As Single = elGrafico.EjeY.Valor(pPunto1.Y)
        valX2 = elGrafico.EjeX.Valor(pPunto2.X)
        Dim valY2 As Single = elGrafico.EjeY.Valor(pPunto2.Y)
        Dim minX As Single = fMin(Of Single)(valX1, valX2)
        Dim maxX As Single = fMax(Of Single)(valX1, valX2)
        Dim minY As Single = fMin(Of Single)(valY1, valY2)
        Dim maxY As Single = fMax(Of Single)(valY1, valY2)
        Select Case numOpcion
            Case 0
            Case 1
                ' Rectangle zoom is applied only when the selection covers more than 100 square
                ' pixels, so a 10x10 drag is ignored and returns False. Each limit is clamped to
                ' the axis ValorMin/ValorMax, and axes with a fixed scale keep their zoom.
                If difX * difY > 100 Then
                    elGrafico.EjeX.TopeZoom = False
                    elGrafico.EjeY.TopeZoom = False
                    If Not elGrafico.EjeX.EscalaFija Then
                        elGrafico.EjeX.ZoomMin = fMax(Of Single)(elGrafico.EjeX.ValorMin, minX)
                        elGrafico.EjeX.ZoomMax = fMin(Of Single)(maxX, elGrafico.EjeX.ValorMax)
                    End If
                    If Not elGrafico.EjeY.EscalaFija Then
                        elGrafico.EjeY.ZoomMin = fMax(Of Single)(elGrafico.EjeY.ValorMin, minY)
                        elGrafico.EjeY.ZoomMax = fMin(Of Single)(maxY, elGrafico.EjeY.ValorMax)
                    End If
                    bHecho = True
                End If
            Case 2
                ' Option 2 clears the zoom stop on both axes even when an axis has a fixed scale
                ' and is left unchanged.
                elGrafico.EjeX.TopeZoom = False
                elGrafico.EjeY.TopeZoom = False
                If Not elGrafico.EjeX.EscalaFija Then
                    If elGrafico.EjeX.EscalaLogaritmica Then
                        If Math.Log10(minX - elGrafico.EjeX.ValorMin) < elGrafico.EjeX.ValorMax - maxX Then
                            ' This value is the exponent and is turned back into a value on the
                            ' next line. The lower exponent is floored at 0, so ZoomMin on X is
                            ' never below 1 here.
                            elGrafico.EjeX.ZoomMin = fMax(Of Double)(Math.Log10(elGrafico.EjeX.ValorMinAux) - 1, Math.Log10(1))
                            elGrafico.EjeX.ZoomMin = Math.Pow(10, elGrafico.EjeX.ZoomMin)
                        End If
                        elGrafico.EjeX.ZoomMax = fMin(Of Double)(Math.Log10(elGrafico.EjeX.ZoomMin) + Math.Log10(elGrafico.EjeX.ValorMaxAux) - Math.Log10(elGrafico.EjeX.ValorMinAux) + 1, Math.Log10(elGrafico.EjeX.ValorMax))
                        elGrafico.EjeX.ZoomMax = Math.Pow(10, elGrafico.EjeX.ZoomMax)
                    Else
                        ' The linear zoom-out centres on the midpoint of the two points and shows
                        ' 1.1 times the ValorMinAux to ValorMaxAux span. Example: span 0 to 10 and
                        ' midpoint 50 inside 0 to 100 gives 44.5 to 55.5.
                        minX = (minX + maxX) / 2
                        anchoX = (elGrafico.EjeX.ValorMaxAux - elGrafico.EjeX.ValorMinAux) * 1.1
                        elGrafico.EjeX.ZoomMin = fMax(Of Single)(elGrafico.EjeX.ValorMin, minX - anchoX / 2)
                        elGrafico.EjeX.ZoomMax = fMin(Of Single)(elGrafico.EjeX.ZoomMin + anchoX, elGrafico.EjeX.ValorMax)
                        ' If the window was cut off at ValorMax, ZoomMin is moved back to keep the
                        ' full width where ValorMin allows it.
                        If elGrafico.EjeX.ZoomMax = elGrafico.EjeX.ValorMax Then
                            elGrafico.EjeX.ZoomMin = fMax(Of Single)(elGrafico.EjeX.ValorMin, elGrafico.EjeX.ZoomMax - anchoX)
                        End If
                    End If
                End If
                If Not elGrafico.EjeY.EscalaFija Then
                    If elGrafico.EjeY.EscalaLogaritmica Then
                        If Math.Log10(minY - elGrafico.EjeY.ValorMin) < elGrafico.EjeY.ValorMax - maxY Then
                            ' Same as for X, but the floor is 0.001 for Y.
                            elGrafico.EjeY.ZoomMin = fMax(Of Double)(Math.Log10(elGrafico.EjeY.ValorMinAux) - 1, Math.Log10(0.001F))
                            elGrafico.EjeY.ZoomMin = Math.Pow(10, elGrafico.EjeY.ZoomMin)
                        End If
                        elGrafico.EjeY.ZoomMax = fMin(Of Double)(Math.Log10(elGrafico.EjeY.ZoomMin) + Math.Log10(elGrafico.EjeY.ValorMaxAux) - Math.Log10(elGrafico.EjeY.ValorMinAux) + 1, Math.Log10(elGrafico.EjeY.ValorMax))
                        elGrafico.EjeY.ZoomMax = Math.Pow(10, elGrafico.EjeY.ZoomMax)
                    Else
                        minY = (minY + maxY) / 2
                        anchoY = (elGrafico.EjeY.ValorMaxAux - elGrafico.EjeY.ValorMinAux) * 1.1
                        elGrafico.EjeY.ZoomMin = fMax(Of Single)(elGrafico.EjeY.ValorMin, minY - anchoY / 2)
                        elGrafico.EjeY.ZoomMax = fMin(Of Single)(elGrafico.EjeY.ZoomMin + anchoY, elGrafico.EjeY.ValorMax)
                        If elGrafico.EjeY.ZoomMax = elGrafico.EjeY.ValorMax Then
                            elGrafico.EjeY.ZoomMin = fMax(Of Single)(elGrafico.EjeY.ValorMin, elGrafico.EjeY.ZoomMax - anchoY)
                        End If
                    End If
                End If
                bHecho = True
            Case 3
            Case 4
        End Select
        Return bHecho
    End Function

    Public Sub propiedadesEje(ByVal frmFormuGraf As funDeclara.IConGrafico, ByVal miEje As clsEje)
        Dim frmProEje As New frmProEje(miEje)
        ' The form is closed and disposed whatever the result, because ShowDialog does not dispose
        ' it. The chart is only refreshed on OK.
        If frmProEje.ShowDialog(frmFormuGraf) = DialogResult.OK Then
            miEje = frmProEje.MiEje
            frmFormuGraf.refrescar(True, True)
        End If
        frmProEje.Close()
        frmProEje.Dispose()
    End Sub

    ''' <summary>
    ''' Trata de escalar un rango de datos minimo y maximo
    ''' devolviendo un termino independiente(offset), el paso
    ''' de valores, y cuantos pasos hay
    ''' </summary>
    ''' <param name="nMin">valor minimo del rango</param>
    ''' <param name="nMax">valor maximo del rango</param>
    ''' <param name="Offset">offset del rango</param>
    ''' <param name="paso">paso del rango</param>
    ''' <param name="nPasos">numero de pasos sugerido</param>
    Public Sub escalar(ByVal nMin As Single, ByVal nMax As Single, ByRef Offset As Single, ByRef paso As Single, ByRef nPasos As Integer)
        Dim nAncho As Single = nMax - nMin
        ' Miramos que no tenga problemas
        If nAncho <= 0 Or isNaN(nAncho) Then
            paso = -9999
            Exit Sub
        End If
        paso = escalarAux(nAncho)
        ' Miramos que no tenga problemas
        If paso <= 0 Or isNaN(paso) Then
            paso = -999999
            Exit Sub
        End If
        Dim nMaxTemp As Single = Math.Ceiling(nAncho / paso) * paso
        Dim dif As Single = nMaxTemp - nAncho
        ' Miramos que no tenga problemas
        If dif < 0 Or isNaN(dif) Then
            paso = -999999
            Exit Sub
        End If
        ' Ahora calculamos el offset
        Offset = Math.Floor(nMin / paso) * paso
        If Offset + 10 * paso < nMax Then
            nPasos = 11     ' Hacemos que se produzcan 10 divisiones
        Else
            nPasos = Math.Ceiling((nMax - Offset) / paso)
        End If

        ' On success nPasos is always even, so the 11 set above always becomes 12. Example: nMin
        ' 0, nMax 100 gives paso 20 and Offset 0. Ten steps reach 200, which is not below 100, so
        ' nPasos = Ceiling(100/20) = 5, which is raised to 6.
        If nPasos Mod 2 = 1 Then
            nPasos += 1
        End If
    End Sub

    ''' <summary>
    ''' Devuelve el paso logico de un valor dado
    ''' </summary>
    ''' <param name="nAncho">valor del que se toma el paso</param>
    ''' <returns>el paso calculado</returns>
    Private Function escalarAux(ByVal nAncho As Single) As Single
        Dim nTemp As Single = nAncho
        Dim nEsc As Single = 1

        ' These loops scale nTemp into [1, 10) and keep the power of ten in nEsc. That is why the
        ' Select below needs no case for 10 or more. Example: 37 gives nTemp 3.7 and nEsc 10, so
        ' paso is 5. 0.37 gives nTemp 3.7 and nEsc 0.1, so paso is 0.05.
        If nAncho >= 10 Then
            While (nTemp >= 10)
                nTemp /= 10
                nEsc *= 10
            End While
        End If
        If nAncho < 1 Then
            While (nTemp < 1)
                nTemp *= 10
                nEsc /= 10
            End While
        End If

        Dim paso As Single
        Select Case nTemp
            Case Is < 2
                paso = 0.2 * nEsc
            Case Is < 5
                paso = 0.5 * nEsc
            Case Is < 10
                paso = 1 * nEsc
        End Select
        Return paso
    End Function

    ''' <summary>
    ''' Compone el formato a partir de un paso
    ''' </summary>
    ''' <param name="numPaso">numero del que se quiere conocer el formato</param>
    ''' <returns>Devuelve un string con el formato</returns>
    Public Function fFormato(ByVal numPaso As Single, Optional ByVal sFormatoUsu As String = "") As String
        Dim sFormato As String
        ' A non-empty sFormatoUsu always wins over the step-based format.
        If sFormatoUsu = "" Then
            ' Cases are tested in order, so zero and negative steps fall into the first case and
            ' get scientific format. The "> 100000" case is only reached for steps of 1 or more.
            ' Example: 0.05 gives "##0.00", 250000 gives "0.0## E+0", and 50 gives "##0".
            Select Case numPaso
                Case Is < 0.0001
                    sFormato = "0.0## E-0"
                Case Is < 0.001
                    sFormato = "##0.0000"
                Case Is < 0.01
                    sFormato = "##0.000"
                Case Is < 0.1
                    sFormato = "##0.00"
                Case Is < 1
                    sFormato = "##0.0"
                Case Is > 100000
                    sFormato = "0.0## E+0"
                Case Else
                    sFormato = "##0"
            End Select
        Else
            sFormato = sFormatoUsu
        End If
        Return sFormato
    End Function

End Module
