' Helper routines for the chart: finding a series by edit state or tag, applying the zoom action
' chosen by the user, choosing tick spacing and number formats, and opening the axis properties
' dialog. DoAccion turns two pixel points into axis values through each axis's Valor and writes
' new zoom bounds into both axes of the chart taken from the form. Zoom bounds are kept inside
' each axis's ValorMin and ValorMax. escalar and its helper pick a tick step of 2, 5 or 10 times a
' power of ten, and fFormato chooses a numeric format string from that step.
Imports funGene.funGene.braraZoF
Imports funGene.funmates
Imports funGene.funMsg
Imports funGene.funGene
Imports funGene.funDeclara

Public Module funGraficos

    ''' <summary>Trae la serie que está siendo editada</summary>
    Function buscaSerieEditada(ByVal elGrafico As clsGrafico) As clsRepresentaSerie
        ' A missing chart or an empty series list gives Nothing.
        If elGrafico Is Nothing = True Then Return Nothing
        If elGrafico.Enumera.Count <= 0 Then Return Nothing

        ' Returns the first series marked as being edited; if none is, the result is Nothing.
        For Each unaSerie As clsRepresentaSerie In elGrafico.Enumera
            If unaSerie.EnEdicion = True Then Return unaSerie
        Next
        Return Nothing
    End Function

    ''' <summary>Busca una serie por el tag que tiene</summary>
    Function buscaSeriePorTag(ByVal elGrafico As clsGrafico, ByVal sTexto As String) As clsRepresentaSerie
        If elGrafico Is Nothing = True Then Return Nothing
        If elGrafico.Enumera.Count <= 0 Then Return Nothing

        For Each unaSerie As clsRepresentaSerie In elGrafico.Enumera
            ' Compares the tag's text with sTexto; the first match wins.
            If unaSerie.Tag.ToString = sTexto Then Return unaSerie
        Next
        Return Nothing
    End Function

    ''' <summary>Realiza la acción activa, que hemos indicado al usuario.</summary>
    ''' <returns>True si se ha actualizado el gráfico con el zoom </returns>
    Public Function DoAccion(ByVal numOpcion As Integer, ByVal pPunto1 As Point, ByVal pPunto2 As Point, ByVal formuGrafico As funDeclara.IConGrafico) As Boolean
        Dim nIntX As Single
        Dim nIntY As Single

        ' Pixel size of the dragged rectangle; case 1 uses its area to tell a real rectangle from
        ' a click.
        Dim nAnchoPx As Double = Math.Abs(pPunto1.X - pPunto2.X)
        Dim nALtoPx As Double = Math.Abs(pPunto1.Y - pPunto2.Y)

        Dim nVrealX1 As Single
        Dim nVrealX2 As Single
        Dim nVrealY1 As Single
        Dim nVrealY2 As Single

        Dim escaMinX As Single
        Dim escaMaxX As Single
        Dim escaMinY As Single
        Dim escaMaxY As Single
        Dim elGrafico As clsGrafico = formuGrafico.ElGrafico

        ' Converts the two pixel points to axis values; the min and max below make the drag
        ' direction irrelevant.
        nVrealX1 = elGrafico.EjeX.Valor(pPunto1.X)

        nVrealY1 = elGrafico.EjeY.Valor(pPunto1.Y)

        nVrealX2 = elGrafico.EjeX.Valor(pPunto2.X)

        nVrealY2 = elGrafico.EjeY.Valor(pPunto2.Y)

        escaMinX = funGene.funMates.fMin(Of Single)(nVrealX1, nVrealX2)
        escaMaxX = funGene.funMates.fMax(Of Single)(nVrealX1, nVrealX2)

        escaMinY = funGene.funMates.fMin(nVrealY1, nVrealY2)
        escaMaxY = funGene.funMates.fMax(nVrealY1, nVrealY2)

        ' Cases 0, 3 and 4, and any value not listed, leave the axes untouched and return False.
        Select Case numOpcion
            Case 0
                Exit Function
            Case 1
                ' Only a rectangle larger than 100 square pixels zooms in, e.g. 20×6 = 120 zooms
                ' but 10×10 = 100 does not; smaller drags fall through and return False.
                If (nAnchoPx * nALtoPx > 100) Then
                    elGrafico.EjeX.TopeZoom = False
                    elGrafico.EjeY.TopeZoom = False
                    If Not elGrafico.EjeX.EscalaFija Then
                        ' The new bounds are the selection clipped to the axis data limits; axes
                        ' with a fixed scale keep their zoom.
                        elGrafico.EjeX.ZoomMin = funGene.funMates.fMax(Of Single)(elGrafico.EjeX.ValorMin, escaMinX)
                        elGrafico.EjeX.ZoomMax = funGene.funMates.fMin(escaMaxX, elGrafico.EjeX.ValorMax)
                    End If
                    If Not elGrafico.EjeY.EscalaFija Then
                        elGrafico.EjeY.ZoomMin = funGene.funMates.fMax(Of Single)(elGrafico.EjeY.ValorMin, escaMinY)
                        elGrafico.EjeY.ZoomMax = funGene.funMates.fMin(escaMaxY, elGrafico.EjeY.ValorMax)
                    End If
                    Return True
                End If
            Case 2
                elGrafico.EjeX.TopeZoom = False
                elGrafico.EjeY.TopeZoom = False
                If Not elGrafico.EjeX.EscalaFija Then
                    If elGrafico.EjeX.EscalaLogaritmica Then
                        ' On a log axis the lower bound is moved only when this test holds; it
                        ' becomes one decade below ValorMinAux, but never under 10^0 = 1.
                        If Math.Log10(escaMinX - elGrafico.EjeX.ValorMin) < (elGrafico.EjeX.ValorMax - escaMaxX) Then
                            elGrafico.EjeX.ZoomMin = funGene.funMates.fMax(Math.Log10(elGrafico.EjeX.ValorMinAux) - 1, Math.Log10(1))
                            elGrafico.EjeX.ZoomMin = 10 ^ (elGrafico.EjeX.ZoomMin)
                        End If
                        ' The upper bound is computed in decades: the lower bound plus the decades
                        ' spanned by ValorMinAux..ValorMaxAux plus one, capped at log10(ValorMax),
                        ' then turned back into a value.
                        elGrafico.EjeX.ZoomMax = funGene.funMates.fMin(Math.Log10(elGrafico.EjeX.ZoomMin) + _
                                                                                 Math.Log10(elGrafico.EjeX.ValorMaxAux) - _
                                                                                 Math.Log10(elGrafico.EjeX.ValorMinAux) + _
                                                                                 1, Math.Log10(elGrafico.EjeX.ValorMax))
                        elGrafico.EjeX.ZoomMax = 10 ^ (elGrafico.EjeX.ZoomMax)
                    Else
                        ' Linear axis: centers a window 10% wider than ValorMinAux..ValorMaxAux on
                        ' the middle of the selection.
                        escaMinX = (escaMinX + escaMaxX) / 2
                        nIntX = (elGrafico.EjeX.ValorMaxAux - elGrafico.EjeX.ValorMinAux) * 1.1
                        elGrafico.EjeX.ZoomMin = funGene.funMates.fMax(Of Single)(elGrafico.EjeX.ValorMin, escaMinX - (nIntX / 2))
                        elGrafico.EjeX.ZoomMax = funGene.funMates.fMin(Of Single)(elGrafico.EjeX.ZoomMin + nIntX, elGrafico.EjeX.ValorMax)
                        ' If the window hits ValorMax it is pushed back down. Example: limits
                        ' 0..100, aux 20..40 gives width 22; center 95 gives 84..100, which is
                        ' then shifted to 78..100.
                        If elGrafico.EjeX.ZoomMax = elGrafico.EjeX.ValorMax Then
                            elGrafico.EjeX.ZoomMin = funGene.funMates.fMax(elGrafico.EjeX.ValorMin, elGrafico.EjeX.ZoomMax - nIntX)
                        End If
                    End If
                End If
                If Not elGrafico.EjeY.EscalaFija Then
                    If elGrafico.EjeY.EscalaLogaritmica Then
                        If Math.Log10(escaMinY - elGrafico.EjeY.ValorMin) < (elGrafico.EjeY.ValorMax - escaMaxY) Then
                            ' Same rule as the X axis, except the lower bound on the Y log axis is
                            ' never below 10^-3 = 0.001.
                            elGrafico.EjeY.ZoomMin = funGene.funMates.fMax(Math.Log10(elGrafico.EjeY.ValorMinAux) - 1, Math.Log10(0.001F))
                            elGrafico.EjeY.ZoomMin = 10 ^ (elGrafico.EjeY.ZoomMin)
                        End If
                        elGrafico.EjeY.ZoomMax = funGene.funMates.fMin(Math.Log10(elGrafico.EjeY.ZoomMin) + _
                                                                                 Math.Log10(elGrafico.EjeY.ValorMaxAux) - _
                                                                                 Math.Log10(elGrafico.EjeY.ValorMinAux) + _
                                                                                 1, Math.Log10(elGrafico.EjeY.ValorMax))
                        elGrafico.EjeY.ZoomMax = 10 ^ (elGrafico.EjeY.ZoomMax)

                    Else
                        escaMinY = (escaMinY + escaMaxY) / 2
                        nIntY = (elGrafico.EjeY.ValorMaxAux - elGrafico.EjeY.ValorMinAux) * 1.1
                        elGrafico.EjeY.ZoomMin = funGene.funMates.fMax(Of Single)(elGrafico.EjeY.ValorMin, escaMinY - (nIntY / 2))
                        elGrafico.EjeY.ZoomMax = funGene.funMates.fMin(Of Single)(elGrafico.EjeY.ZoomMin + nIntY, elGrafico.EjeY.ValorMax)
                        If elGrafico.EjeY.ZoomMax = elGrafico.EjeY.ValorMax Then
                            elGrafico.EjeY.ZoomMin = funGene.funMates.fMax(elGrafico.EjeY.ValorMin, elGrafico.EjeY.ZoomMax - nIntY)
                        End If
                    End If
                End If
                ' Reached for every case 2 call, even when both axes have a fixed scale.
                Return True
            Case 3
                Exit Function
            Case 4
                Exit Function
        End Select
    End Function

    ''' <summary>
    ''' Chooses the tick step, starting value and tick count for the range nMin..nMax; on failure
    ''' paso is set to a negative marker and Offset and nPasos are left as they were.
    ''' </summary>
    Public Sub escalar(ByVal nMin As Single, ByVal nMax As Single, ByRef Offset As Single, ByRef paso As Single, ByRef nPasos As Integer)
        Dim nAncho As Single, nPasosNew As Single
        nAncho = nMax - nMin

        ' A zero, negative or NaN width returns paso = -9999.
        If nAncho <= 0 Or funGene.funMates.isNaN(nAncho) Then
            paso = -9999
            Exit Sub
        End If

        paso = escalarAux(nAncho)
        If paso <= 0 Or funGene.funMates.isNaN(paso) Then
            paso = -999999
            Exit Sub
        End If
        ' The width rounded up to a whole number of steps; errorMin is how far that exceeds the
        ' width and must not be negative.
        nPasosNew = Math.Ceiling(nAncho / paso) * paso  'Número de pasos existentes
        Dim errorMin As Single = nPasosNew - nAncho
        If errorMin < 0 Or funGene.funMates.isNaN(errorMin) Then
            paso = -999999  'error
            Exit Sub
        End If

        ' The start is nMin rounded down to a multiple of the step. Example: 3..47 gives step 5,
        ' start 0, and nPasos = Ceiling(47/5) = 10.
        Offset = Math.Floor(nMin / paso) * paso       'El Rango arranca ahí
        ' Eleven ticks are used when ten steps from the start still fall short of nMax; otherwise
        ' just enough steps to reach nMax.
        If Offset + 10 * paso < nMax Then
            nPasos = 11
        Else
            nPasos = Math.Ceiling((nMax - Offset) / paso)
        End If
        ' Odd counts are raised by one, e.g. 0..100 has step 20, 5 steps and ends with 6; an 11
        ' becomes 12.
        If nPasos Mod 2 = 1 Then nPasos += 1     'Para que el núm par


    End Sub

    ''' <summary>Funcion auxiliar que nos da la separacion de escala necesaria aproximada</summary>
    Private Function escalarAux(ByVal nAncho As Single) As Single
        Dim nAnchoB As Single
        Dim nPot As Single
        nAnchoB = nAncho

        nPot = 1
        ' Divides by ten until the mantissa is below 10 and keeps the power, e.g. 44 gives
        ' mantissa 4.4 and power 10.
        If nAncho >= 10 Then
            Do While nAnchoB >= 10
                nAnchoB /= 10
                nPot *= 10
            Loop
        End If
        ' Widths below 1 are scaled up the same way, e.g. 0.03 gives mantissa 3 and power 0.01.
        If nAncho < 1 Then
            Do While nAnchoB < 1
                nAnchoB *= 10
                nPot /= 10
            Loop
        End If

        ' Mantissa under 2 gives a step of 0.2 times the power, under 5 gives 0.5 times, under 10
        ' gives 1 times; so 44 gives 5 and 100 gives 20.
        Select Case nAnchoB
            Case Is < 2
                Return 0.2 * nPot
            Case Is < 5
                Return 0.5 * nPot
            Case Is < 10
                Return 1 * nPot
        End Select

    End Function

    ''' <summary>Funcion que me devuelve un formato apropiado según el paso que le pases</summary>
    ''' <param name="numPaso">Paso que se va a representar</param>
    ''' <param name="sFormatoUsu">El formato dado por el usuario. Si el formato que se ha asignado es de texto, esta función no hace nada</param>
    Function fFormato(ByVal numPaso As Single, Optional ByVal sFormatoUsu As String = "") As String

        Dim sFormato As String


        ' The checks run in order, so very small steps use scientific notation and each smaller
        ' decade adds a decimal, e.g. 0.05 gives "##0.00".
        If sFormatoUsu = "" Then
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
                ' Steps from 1 up to 100000 get no decimals; anything larger uses scientific
                ' notation.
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

    ''' <summary>
    ''' Groups a pair of zoom bounds with one per-axis flag pair each for logarithmic scale, fixed
    ''' scale and zoom limit.
    ''' </summary>
    Structure vMapExtent
        Dim tZoomMin As Single, tZoomMax As Single
        Dim dZoomMin As Single, dZoomMax As Single

        Dim bEscaLogV As Boolean, bEscaLogH As Boolean
        Dim bFijaEscV As Boolean, bFijaEscH As Boolean
        Dim bTopeZoomX As Boolean, bTopeZoomY As Boolean
    End Structure

    ''' <summary>Cambia las propiedades del eje del gráfico</summary>
    Sub propiedadesEje(ByVal frmFormuGraf As funDeclara.IConGrafico, ByVal miEje As clsEje)
        'Se supone que ya está cargada la clase 
        Dim frmProEje As New frmProEje(miEje)
        ' The chart form is cast to Form to own the modal dialog, so the object implementing
        ' IConGrafico must be a Form; the chart is redrawn only when the user confirms with OK.
        If frmProEje.ShowDialog(CType(frmFormuGraf, Form)) = DialogResult.OK Then
            miEje = frmProEje.MiEje : frmFormuGraf.refrescar(True, True)
        End If
        ' The dialog is closed and disposed whatever the user chose.
        frmProEje.Close() : frmProEje.Dispose()
    End Sub

End Module
