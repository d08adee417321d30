Partial Public Class frmProGrafico

    ''' <summary>
    ''' Keeps the drawing area left inside the chart's canvas by the four margins in oVentana,
    ''' and shows it in picPan: the canvas scaled to the panel, the area framed inside it.
    ''' </summary>
    Private Sub dibujaPic(ByVal bordeTop As Integer, ByVal bordeRight As Integer, ByVal bordeBottom As Integer, ByVal bordeLeft As Integer)
        Dim nAncho As Integer = _miGrafico.Lienzo.Width, nAlto As Integer = _miGrafico.Lienzo.Height
        oVentana = New funGDI.funDeclara.Ventana(New Rectangle(bordeLeft, bordeTop, nAncho - bordeLeft - bordeRight, nAlto - bordeTop - bordeBottom))
        If picPan.ClientSize.Width < 1 OrElse picPan.ClientSize.Height < 1 OrElse nAncho < 1 OrElse nAlto < 1 Then Exit Sub
        Dim bmp As New Bitmap(picPan.ClientSize.Width, picPan.ClientSize.Height)
        Dim escala As Single = Math.Min(CSng((bmp.Width - 1) / nAncho), CSng((bmp.Height - 1) / nAlto))
        Using G As Graphics = Graphics.FromImage(bmp)
            G.Clear(picPan.BackColor)
            G.FillRectangle(Brushes.White, 0, 0, nAncho * escala, nAlto * escala)
            G.DrawRectangle(Pens.Gray, 0, 0, nAncho * escala, nAlto * escala)
            With oVentana.R
                G.FillRectangle(Brushes.LightSteelBlue, .Left * escala, .Top * escala, .Width * escala, .Height * escala)
                G.DrawRectangle(Pens.Navy, .Left * escala, .Top * escala, .Width * escala, .Height * escala)
            End With
        End Using
        Dim anterior As Image = picPan.BackgroundImage
        picPan.BackgroundImage = bmp
        If anterior IsNot Nothing Then anterior.Dispose()
    End Sub
End Class
