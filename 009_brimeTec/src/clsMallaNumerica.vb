Imports System.Drawing.Imaging
Imports System.Drawing
''' <summary>
''' Single-valued grid with a fixed 256-colour count and no palette of its own.
''' </summary>
Public Class clsMallaNumerica
    Inherits clsMalla(Of Single)

    '    siVecinoMasCercano: Dada una pareja de puntos de coordenadas (nXX,nYY),
    '              convierte esas coordenadas en una pareja de enteros y se asegura
    '                  devuelve el valor de la matriz el la posicion correspondiente
    Public Function valorVecinoMasCercano(ByVal nXX As Double, ByVal nYY As Double) As Single
        Dim unPunto As Point = vecinoMasCercano(nXX, nYY)
        Return aMatriz(unPunto.Y, unPunto.X)
    End Function

    Public Function tiene(ByVal nNume As Integer) As Boolean
        Dim nI As Integer
        Dim nJ As Integer

        tiene = False
        For nI = 1 To Filas
            For nJ = 1 To Colus
                ' Exact comparison: a cell holding 3.0 matches 3, but 2.9999 does not. The border
                ' ring is not searched.
                If aMatriz(nI, nJ) = nNume Then
                    Return True
                End If
            Next
        Next
    End Function

    Public Overrides Function numerosColores(ByVal lAlgo As Boolean) As Integer
        ' The count does not depend on the data range; lAlgo adds one extra entry.
        numerosColores = 256
        If lAlgo Then numerosColores = numerosColores + 1
    End Function

    Public Overrides Function ImagenColores(Optional ByVal lValNul As Boolean = False) As ColorPalette
        ' Callers must handle a missing palette.
        Return Nothing
    End Function

End Class
