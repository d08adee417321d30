Imports System.Drawing
Imports funHidro
Imports funGDI

Partial Public Class clsPintaCroquis

    ''' <summary>
    ''' Rellena con la trama del símbolo el anillo entre los diámetros nDimExt y nDimInt, de la
    ''' profundidad nTop a nBot: una banda a cada lado del eje del pozo, con las mismas escalas que
    ''' el resto del croquis. Con bContorno se dibuja además el borde de las dos bandas.
    ''' </summary>
    Private Sub pintaRelleno(ByVal G As Graphics, ByVal nTop As Single, ByVal nBot As Single,
                             ByVal nDimExt As Single, ByVal nDimInt As Single, ByVal bContorno As Boolean,
                             ByVal oSimbolo As clsSimbolo)
        Dim yTop As Single = wY1 + (wY2 - wY1) / (yMax - yMin) * (nTop - yMin)
        Dim yBot As Single = wY1 + (wY2 - wY1) / (yMax - yMin) * (nBot - yMin)
        Dim xExt As Single = nLeftPf + nDimIni * (1 - (nDimExt / nnDiamMaxPerfo)) / 2
        Dim xInt As Single = nLeftPf + nDimIni * (1 - (nDimInt / nnDiamMaxPerfo)) / 2
        Dim nAncho As Single = xInt - xExt
        Dim nAlto As Single = yBot - yTop
        If nAncho < 1 OrElse nAlto < 1 Then Exit Sub

        Dim xDer As Single = nLeftPf + nDimIni * (1 + (nDimInt / nnDiamMaxPerfo)) / 2
        Dim oTrama As New clsTrama(oSimbolo.nIDE, oSimbolo.Trama)
        dibuTrama(G, xExt, yTop, nAncho, nAlto, oTrama)
        dibuTrama(G, xDer, yTop, nAncho, nAlto, oTrama)

        If bContorno Then
            Using miPen As New Pen(Color.Black, nTamLin)
                G.DrawRectangle(miPen, xExt, yTop, nAncho, nAlto)
                G.DrawRectangle(miPen, xDer, yTop, nAncho, nAlto)
            End Using
        End If
    End Sub

End Class
