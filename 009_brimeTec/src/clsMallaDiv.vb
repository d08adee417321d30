Imports System.Drawing.Imaging

''' <summary>
''' Integer grid; its colour count comes from the ValorMin..ValorMax range.
''' </summary>
Public Class clsMallaDiv
    Inherits clsMalla(Of Integer)

    ''' <summary>
    ''' Unlike the base iniMatriz, this fills the border too, and it leaves ValorMin and ValorMax
    ''' untouched.
    ''' </summary>
    Public Function iniMatriz(ByVal nValor As Integer) As Boolean
        ReDim aMatriz(Filas + 1, Colus + 1)
        For i As Integer = 0 To Filas + 1
            For j As Integer = 0 To Colus + 1
                aMatriz(i, j) = nValor
            Next
        Next
        Return True
    End Function

    '    siVecinoMasCercano: Dada una pareja de puntos de coordenadas (nXX,nYY),
    '              convierte esas coordenadas en una pareja de enteros y se asegura
    '                  devuelve el valor de la matriz el la posicion correspondiente
    Public Function valorVecinoMasCercano(ByVal nXX As Double, ByVal nYY As Double) As Integer
        Dim unPunto As Point = vecinoMasCercano(nXX, nYY)
        valorVecinoMasCercano = aMatriz(unPunto.Y, unPunto.X)
    End Function

    ''' <summary>
    ''' Returns False if any interior cell equals ValorNulo; border cells are not checked.
    ''' </summary>
    Public Function compruebaCalidadDatos() As Boolean
        Dim nI As Int32
        Dim nJ As Int32

        compruebaCalidadDatos = True

        For nI = 1 To Filas
            For nJ = 1 To Colus
                If aMatriz(nI, nJ) = ValorNulo Then
                    compruebaCalidadDatos = False
                End If
            Next
        Next

    End Function

    '    explicaCalidadDatos: Informa sobre que celdas faltan o son erroneas
    Public Function explicaCalidadDatos() As String
        Return ""
    End Function

    Public Overrides Function numerosColores(ByVal lAlgo As Boolean) As Integer
        ' Unset limits are written back into the grid as defaults. With 1 and 2000 this gives 2000
        ' colours, or 2001 with lAlgo.
        If ValorMax = ValorNulo Then
            ValorMax = 2000
        End If
        If ValorMin = ValorNulo Then
            ValorMin = 1
        End If

        numerosColores = ValorMax - ValorMin + 1
        If lAlgo Then numerosColores = numerosColores + 1
    End Function

    Public Overrides Function ImagenColores(Optional ByVal lValNul As Boolean = False) As ColorPalette
        '    asignaColoresDiv: asigna los colores para las divisorias
        '    --------------------------------------------------------

        Dim elBitMapa As Bitmap
        Dim paleta As ColorPalette
        Dim codColor As Integer = Color.LightGray.ToArgb

        ImagenColores = Nothing

        ' A 1x1 8bpp indexed bitmap is used only to obtain a 256-entry palette. Entry 0 is
        ' transparent and entry 1 light grey; the rest are left as the bitmap gives them.
        elBitMapa = New Bitmap(1, 1, PixelFormat.Format8bppIndexed)
        paleta = elBitMapa.Palette
        elBitMapa.Dispose()

        paleta.Entries(0) = Color.FromArgb(Color.Transparent.ToArgb)
        paleta.Entries(1) = Color.FromArgb(codColor)

        ImagenColores = paleta

    End Function


End Class
