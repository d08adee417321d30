Partial Public Class frmGraficoTempo

    ''' <summary>
    ''' Edits the active series in a dialog. On OK the changes go into the series, its colour into
    ''' the list, and the chart is redrawn. False when no series is active.
    ''' </summary>
    Public Function propiedadesSerie() As Boolean Implements funDeclara.IConGrafico.propiedadesSerie
        If miGrafico.NumeroSerieActiva <= 0 Then Return False
        Dim nItem As Integer = miGrafico.NumeroSerieActiva - 1
        Dim oSerie As clsRepresentaSerie = miGrafico.serieActiva
        Using fSerie As New frmProRepreSerie(miGrafico, oSerie)
            If fSerie.ShowDialog(Me) = DialogResult.OK Then
                oSerie.copiaClase(fSerie.MiSerie)
                aColores(nItem + 1) = oSerie.miColor
                Lista_0.ColorItem(nItem) = aColores(nItem + 1)
                Lista_0.Invalidate()
                refrescar(True, True)
            End If
        End Using
        Return True
    End Function
End Class
