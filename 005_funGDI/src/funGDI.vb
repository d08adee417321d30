' Collects GDI+ helpers used by the drawing code. They convert between Color, Visual Basic RGB
' integers, HSL and CMYK. Whole-image filters push a picture through a ColorMatrix or rewrite it
' pixel by pixel. Other routines draw lines, arrows, point symbols, rectangles and aligned,
' rotated or curved text onto a Graphics. Canvas helpers fit one rectangle inside another while
' keeping its proportions, open a Graphics on an off-screen Bitmap at a chosen quality, and later
' copy that Bitmap onto a control, so a caller works in the order preparaLienzo, the pinta
' routines, then cierraLienzo. Panel messages are placed by devuelveXY from short alignment codes
' and wrapped by textoEnPicPic2; the module declares no fields, so every routine works only on the
' objects passed to it.
Imports System.Drawing.Imaging
Imports funGene
Imports funGene.funDeclara
Imports funGene.funMates
Imports funGene.funTopo

Public Module funGDI

#Region "COLOR CONVERSIONS"
    ''' <summary>
    ''' Devuelve el numero de color RGB del color dado.
    ''' </summary>
    Function color2RGB(ByVal oColor As System.Drawing.Color) As Integer
        ' RGB packs red in the low byte, green in the second byte and blue in the third, and alpha
        ' is dropped. For example, Color (10,20,30) gives 10 + 20*256 + 30*65536 = 1971210.
        color2RGB = RGB(oColor.R, oColor.G, oColor.B)
    End Function

    ''' <summary>
    ''' Devuelve en R,G,B el componente principal de las tres.
    ''' </summary>
    Sub color2RGB(ByVal nColor As Integer, ByRef nR As Integer, ByRef nG As Integer, ByRef nB As Integer)
        ' Unpacks an integer built by RGB: blue is the quotient by 65536, green is the quotient of
        ' the remainder by 256, and red is what is left. For example, 1971210 gives B=30, G=20,
        ' R=10. The Long literals make the intermediate products Long.
        nB = nColor \ 65536
        nG = (nColor - nB * 65536L) \ 256L
        nR = nColor - nB * 65536L - nG * 256L
    End Sub
    ''' <summary>
    ''' Devueve el color para un numero de color RGB de MS.
    ''' </summary>
    Function colorFromRGB(ByVal nColor As Integer) As System.Drawing.Color
        Dim nR As Integer, nG As Integer, nB As Integer
        ' color2RGB fills its second, third and fourth arguments with red, green and blue. Here
        ' the local named nG therefore receives red and nR receives green. FromArgb takes them
        ' back in the same order, so the result is the original colour with alpha 255.
        color2RGB(nColor, nG, nR, nB)
        colorFromRGB = System.Drawing.Color.FromArgb(255, nG, nR, nB)
    End Function

    Sub color2ARGB(ByVal miColor As Integer, ByRef nA As Integer, ByRef nR As Integer, ByRef nG As Integer, ByRef nB As Integer)
        ' Splits a packed ARGB integer, such as one made by Color.ToArgb, into its four byte
        ' components.
        With System.Drawing.Color.FromArgb(miColor)
            nA = .A : nR = .R : nG = .G : nB = .B
        End With
    End Sub

    Function colorComplementario(ByVal miColor As System.Drawing.Color) As System.Drawing.Color
        Dim nA As Byte = miColor.A, nR As Byte = miColor.R, nG As Byte = miColor.G, nB As Byte = miColor.B
        ' Each colour channel is inverted against 255 and alpha is kept, so (200,100,50) becomes
        ' (55,155,205).
        nR = 255 - nR : nG = 255 - nG : nB = 255 - nB
        colorComplementario = System.Drawing.Color.FromArgb(nA, nR, nG, nB)
    End Function

    Function colorMasOscuro(ByVal miColor As System.Drawing.Color, ByVal nPorCiento As Integer) As System.Drawing.Color
        Dim nA As Byte = miColor.A, nR As Byte = miColor.R, nG As Byte = miColor.G, nB As Byte = miColor.B
        ' nTmp is the share of the original intensity that survives, taken as the percentage over
        ' 100 after fMax and fMin. For example, 40 gives 0.4 and turns (200,100,50) into
        ' (80,40,20), 100 leaves the colour as it is, and 0 gives black. Alpha is untouched.
        Dim nTmp As Single = fMax(0, fMin(nPorCiento, 100)) / 100
        nR = nR * nTmp : nG = nG * nTmp : nB = nB * nTmp
        colorMasOscuro = System.Drawing.Color.FromArgb(nA, nR, nG, nB)
    End Function

    Function colorAleatorio(Optional ByVal bTambienLaA As Boolean = False) As System.Drawing.Color
        Dim nA As Integer = 255, nR As Integer, nG As Integer, nB As Integer
        ' Randomize reseeds Rnd from the system timer on every call.
        Randomize()
        If bTambienLaA Then
            nA = Int(255 * Rnd())
        End If
        ' Int(255 * Rnd()) lies between 0 and 254, so a channel never reaches 255. Alpha stays 255
        ' unless bTambienLaA is set.
        nR = Int(255 * Rnd()) : nG = Int(255 * Rnd()) : nB = Int(255 * Rnd())
        colorAleatorio = System.Drawing.Color.FromArgb(nA, nR, nG, nB)
    End Function

    Function intensidadColor(ByVal eseColor As System.Drawing.Color) As Integer
        ' Weighted luminance with weights 0.3, 0.59 and 0.11, rounded to Integer on return. White
        ' gives 255 and pure blue gives 28.
        Return 0.3 * eseColor.R + 0.59 * eseColor.G + 0.11 * eseColor.B
    End Function
#End Region

#Region "colores RGB a HSL  (HUE, SATURATION AND LUMINOSITY) a CMYK (CYAN, MAGENTA, YELLOW AND BLACK)"
    ' funciones extraidas de la web
    'https://code.google.com/p/rgb-hsl/
    'http://en.wikipedia.org/wiki/HSL_color_space

    ' ********************************************************************************
    ' Funcion Rgb_to_Hsl: recibe un color cuyos componentes van de 0-255, 
    '   devuelve una estructura HSL entre 0 y 1
    ' ********************************************************************************
    Function RGB_to_HSL(ByVal c As System.Drawing.Color) As HSL
        Dim nMax As Integer, nMin As Integer
        Dim nMaxMMin As Integer, nMaxPMin As Integer
        Dim dMult As Double
        Dim oHSL As New HSL

        ' The largest and smallest channels are found first, because L, S and the hue sector all
        ' depend on them.
        If c.R > c.G Then
            nMax = c.R
            nMin = c.G
        Else
            nMax = c.G
            nMin = c.R
        End If
        If c.B > nMax Then nMax = c.B
        If c.B < nMin Then nMin = c.B

        nMaxMMin = nMax - nMin
        nMaxPMin = nMax + nMin

        ' L is the largest channel over 255 and S is (max-min)/max, so both lie in 0..1. For
        ' example, (255,128,0) has max 255 and min 0, giving L=1 and S=1.
        oHSL.L = nMax / 255

        ' A black input (max 0) would divide by zero, so its saturation is set to 0.
        If nMax = 0 Then
            oHSL.S = 0
        Else
            oHSL.S = CDbl(nMaxMMin / nMax)
        End If

        ' A grey input has max equal to min, so the hue offset is 0. For example, (100,100,100)
        ' takes the red branch and gets H=0.
        If nMaxMMin = 0 Then
            dMult = 0
        Else
            dMult = 60 / nMaxMMin
        End If

        ' Hue starts from the sector of the largest channel (red 0, green 120, blue 240 degrees),
        ' moves up to 60 degrees toward the neighbour, and is divided by 360. When red is largest
        ' and G<B the angle would be negative, so 360 is added. For example, (255,128,0) gives
        ' (60*128/255)/360, about 0.0837.
        If nMax = c.R Then
            If c.G < c.B Then
                oHSL.H = (360 + dMult * (c.G - c.B)) / 360
            Else
                oHSL.H = (0 + dMult * (c.G - c.B)) / 360
            End If
        ElseIf nMax = c.G Then
            oHSL.H = (120 + dMult * (c.B - c.R)) / 360
        ElseIf nMax = c.B Then
            oHSL.H = (240 + dMult * (c.R - c.G)) / 360
        End If

        RGB_to_HSL = oHSL
    End Function

    ' ********************************************************************************
    ' Funcion Hsl_to_Rgb: recibe una estructura HSL entre 0 y 1 que representan los colores, 
    '   Devuelve un color
    ' ********************************************************************************
    Function HSL_to_RGB(ByVal _hsl As HSL) As System.Drawing.Color
        Dim nMax As Integer
        Dim nMin As Integer
        Dim nMed As Integer
        Dim nAguas As Double

        ' Reverses RGB_to_HSL's scheme. L*255 is the largest channel, (1-S)*L*255 is the smallest,
        ' and the hue decides which channel takes which role. Each sixth of the hue circle has a
        ' middle channel that climbs from the smallest or falls from the largest by (H - sector
        ' start) * (max-min) * 6, written as nAguas*1530 because 1530 = 6*255.
        nMax = Math.Round(_hsl.L * 255)
        nMin = Math.Round((1 - _hsl.S) * (_hsl.L / 1) * 255)
        nAguas = (nMax - nMin) / 255
        If _hsl.H >= 0 And _hsl.H <= 1 / 6 Then 'Red to Yellow
            ' For example, H=0.0837, S=1, L=1 gives max 255, min 0 and nAguas 1. The first sector
            ' then gives nMed = round(0.0837*1530) = 128, so the result is (255,128,0). Colours
            ' built with three FromArgb arguments are opaque.
            nMed = Math.Round(((_hsl.H - 0) * nAguas) * 1530 + nMin)
            Return System.Drawing.Color.FromArgb(nMax, nMed, nMin)
        ElseIf _hsl.H <= 1 / 3 Then 'Yellow to Green
            nMed = Math.Round((-((_hsl.H - 1 / 6) * nAguas)) * 1530 + nMax)
            Return System.Drawing.Color.FromArgb(nMed, nMax, nMin)
        ElseIf _hsl.H <= 1 / 2 Then 'Green to Teal
            nMed = Math.Round(((_hsl.H - 1 / 3) * nAguas) * 1530 + nMin)
            Return System.Drawing.Color.FromArgb(nMin, nMax, nMed)
        ElseIf _hsl.H <= 2 / 3 Then 'Teal to Blue
            nMed = Math.Round((-((_hsl.H - 1 / 2) * nAguas)) * 1530 + nMax)
            Return System.Drawing.Color.FromArgb(nMin, nMed, nMax)
        ElseIf _hsl.H <= 5 / 6 Then 'Blue to Purple
            nMed = Math.Round(((_hsl.H - 2 / 3) * nAguas) * 1530 + nMin)
            Return System.Drawing.Color.FromArgb(nMed, nMin, nMax)
        ElseIf _hsl.H <= 1 Then 'Purple to Red
            nMed = Math.Round((-((_hsl.H - 5 / 6) * nAguas)) * 1530 + nMax)
            Return System.Drawing.Color.FromArgb(nMax, nMin, nMed)
        Else
            ' A hue above 1 reaches this branch and yields black.
            Return System.Drawing.Color.FromArgb(0, 0, 0)
        End If
    End Function

    ' ********************************************************************************
    ' Funcion Rgb_to_Cmyk: recibe un color cuyos componentes van de 0-255, 
    '   devuelve una estructura CMYK entre 0 y 1 
    ' ********************************************************************************
    Function RGB_to_CMYK(ByVal c As System.Drawing.Color) As CMYK
        Dim dMin As Double = 1
        Dim oCMYK As New CMYK

        ' C, M and Y start as the inverted channels on a 0..1 scale, and dMin tracks the smallest
        ' of them.
        oCMYK.C = (255 - c.R) / 255
        If dMin > oCMYK.C Then dMin = oCMYK.C

        oCMYK.M = (255 - c.G) / 255
        If dMin > oCMYK.M Then dMin = oCMYK.M

        oCMYK.Y = (255 - c.B) / 255
        If dMin > oCMYK.Y Then dMin = oCMYK.Y

        ' K takes the smallest ink and the other inks are rescaled by 1-K. Pure black (dMin=1)
        ' sets K=1 and leaves C, M and Y at 1 to avoid dividing by zero. A colour with a full
        ' channel (dMin=0) skips this block, so K is not assigned here. For example, (100,50,0)
        ' gives C=0.608, M=0.804, Y=1, then K=0.608, C=0, M=0.5, Y=1.
        If dMin > 0 Then
            oCMYK.K = dMin
            If dMin < 1 Then
                oCMYK.C = (oCMYK.C - dMin) / (1 - dMin)
                oCMYK.M = (oCMYK.M - dMin) / (1 - dMin)
                oCMYK.Y = (oCMYK.Y - dMin) / (1 - dMin)
            End If
        End If

        RGB_to_CMYK = oCMYK
    End Function

    ' ********************************************************************************
    ' Funcion Cmyk_to_Rgb: recibe una estructura CMYK entre 0 y 1 que representan los colores, 
    '   Devuelve un color
    ' ********************************************************************************
    Function CMYK_to_RGB(ByVal _cmyk As CMYK) As System.Drawing.Color
        Dim nB As Integer, nG As Integer, nR As Integer
        Dim pC As Double
        Dim pM As Double
        Dim pY As Double

        ' Folds K back into each ink. For example, C=0, M=0.5, Y=1, K=0.608 gives 0.608, 0.804 and
        ' 1, and the channels come back as (100,50,0) with full alpha.
        pC = _cmyk.C * (1 - _cmyk.K) + _cmyk.K
        pM = _cmyk.M * (1 - _cmyk.K) + _cmyk.K
        pY = _cmyk.Y * (1 - _cmyk.K) + _cmyk.K

        nR = Math.Round((1 - pC) * 255)
        nG = Math.Round((1 - pM) * 255)
        nB = Math.Round((1 - pY) * 255)

        CMYK_to_RGB = System.Drawing.Color.FromArgb(nR, nG, nB)
    End Function
#End Region

#Region "FUNCIONES DE TRASFORMACION SOBRE IMAGENES"
    Sub ApplyTexture(ByRef bmp As System.Drawing.Bitmap, ByVal texture As System.Drawing.Bitmap, ByVal textureTransparency As Single)
        Dim G As Graphics, bTexture As TextureBrush
        Dim nX As Integer, nY As Integer, newColor As Color, nTrans As Integer

        If bmp Is Nothing OrElse texture Is Nothing Then
            Throw New ArgumentNullException()
        End If

        If (textureTransparency < 0) OrElse (textureTransparency > 1) Then
            Throw New ArgumentOutOfRangeException("El valor de transparencia debe estar entre 0 y 1.")
        End If

        ' The texture itself is turned grey and then has its alpha rewritten, so the caller's
        ' texture bitmap stays changed after the call.
        funGDI.grayscale(texture)

        For nX = 0 To texture.Width - 1
            For nY = 0 To texture.Height - 1
                newColor = texture.GetPixel(nX, nY)
                ' Alpha becomes the grey level times textureTransparency, so only the light parts
                ' of the texture show on bmp. For example, with 0.4 a white texel (255) gets alpha
                ' 102 and a black one gets 0.
                nTrans = newColor.R * textureTransparency
                newColor = Color.FromArgb(nTrans, newColor)
                texture.SetPixel(nX, nY, newColor)
            Next
        Next

        G = Graphics.FromImage(bmp)
        bTexture = New TextureBrush(texture)

        ' The TextureBrush tiles the texture from the origin over all of bmp and blends it over
        ' the pixels already there.
        G.FillRectangle(bTexture, bmp.GetBounds(GraphicsUnit.Pixel))

        bTexture.Dispose()
        G.Dispose()
    End Sub

    ''' <summary>
    ''' apply a 5×5 color matrix to the image
    ''' </summary>
    ''' <remarks>
    ''' grayscale = (0.299 * R + 0.587 * G + 0.114 * B)
    ''' R' = Gray
    ''' G' = Gray
    ''' B' = Gray
    '''             0.299   0.587   0.114   0   0
    ''' R  G  B  A  1 = 0.299   0.587   0.114   0   0       = ( 0.299 * R + 0.587 * G + 0.114 * B ) * 1                 = ( 0.299 * R + 0.587 * G + 0.114 * B ) * 1
    '''             0.299   0.587   0.114   0   0               ( 0.299 * R + 0.587 * G + 0.114 * B ) * 1                   ( 0.299 * R + 0.587 * G + 0.114 * B ) * 1
    '''             0       0       0       1   0               0                                                           0
    '''             0       0       0       0   1               0                                                           0
    ''' </remarks>
    Private Function draw_adjusted_image(ByVal img As Image, ByVal cm As ColorMatrix) As Boolean
        Try
            ' img is both source and target. It is copied to tempBmp first, and the copy is drawn
            ' back over img through the matrix, so the change happens in place. Any exception,
            ' such as Graphics.FromImage refusing an indexed pixel format, makes the function
            ' return False.
            Dim tempBmp As Bitmap = New Bitmap(img)
            Dim g As Graphics = Graphics.FromImage(img)
            Dim ia As ImageAttributes = New ImageAttributes()
            Dim rc As Rectangle = New Rectangle(0, 0, img.Width, img.Height)

            ' GDI+ multiplies each pixel, as the row (R, G, B, A, 1) on a 0..1 scale, by the 5x5
            ' matrix. The first four rows weight the inputs and the fifth row adds a constant.
            ia.SetColorMatrix(cm)
            ' A picture without alpha keeps blending: copying would premultiply its colours.
            If Image.IsAlphaPixelFormat(img.PixelFormat) Then g.CompositingMode = Drawing2D.CompositingMode.SourceCopy
            g.DrawImage(tempBmp, rc, 0, 0, img.Width, img.Height, GraphicsUnit.Pixel, ia)
            g.Dispose()

            Return True
        Catch
            Return False
        End Try
    End Function


    Public Function grayscale(ByVal img As Image) As Boolean
        'translate the image to grayscale by a 5×5 matrix.
        Dim ptsArray = New Single()() _
        { _
                New Single() {0.299, 0.299, 0.299, 0, 0}, _
                New Single() {0.587, 0.587, 0.587, 0, 0}, _
                New Single() {0.114, 0.114, 0.114, 0, 0}, _
                New Single() {0, 0, 0, 1, 0}, _
                New Single() {0, 0, 0, 0, 1} _
        }

        ' Every output channel takes 0.299 of red, 0.587 of green and 0.114 of blue, while alpha
        ' passes through. For example, (200,100,50) becomes about 124 in all three channels.
        Dim cm As ColorMatrix = New ColorMatrix(ptsArray)

        Return draw_adjusted_image(img, cm)
    End Function

    Public Function negative(ByVal img As Image) As Boolean
        'translate the image to negative by a 5×5 matrix.
        Dim ptsArray = New Single()() _
        { _
                New Single() {-1, 0, 0, 0, 0}, _
                New Single() {0, -1, 0, 0, 0}, _
                New Single() {0, 0, -1, 0, 0}, _
                New Single() {0, 0, 0, 1, 0}, _
                New Single() {1, 1, 1, 0, 1} _
        }

        ' The -1 diagonal plus the 1s in the last row map each channel c to 1-c, which is 255-c in
        ' bytes. For example, (200,100,50) becomes (55,155,205), and alpha is kept.
        Dim cm As ColorMatrix = New ColorMatrix(ptsArray)

        Return draw_adjusted_image(img, cm)
    End Function

    Public Function translate(ByVal img As Image, ByVal red As Byte, ByVal green As Byte, ByVal blue As Byte, Optional ByVal alpha As Byte = 0) As Boolean
        'translate the image to the color by a 5×5 matrix.
        Dim rf As Single = red / 255, gf As Single = green / 255, bf As Single = blue / 255, ff As Single = alpha / 255

        Dim ptsArray = New Single()() _
        { _
                New Single() {1, 0, 0, 0, 0}, _
                New Single() {0, 1, 0, 0, 0}, _
                New Single() {0, 0, 1, 0, 0}, _
                New Single() {0, 0, 0, 1, 0}, _
                New Single() {rf, gf, bf, ff, 1} _
        }

        ' The last row adds red/255, green/255, blue/255 and alpha/255 to every pixel, and results
        ' are held at full scale. For example, red 51 raises every red channel by 51. Alpha
        ' defaults to 0, which leaves opacity as it was.
        Dim cm As ColorMatrix = New ColorMatrix(ptsArray)

        Return draw_adjusted_image(img, cm)
    End Function

    Public Function transparencia(ByVal img As Image, ByVal nTrans As Single) As Boolean
        'translate the image to the a% transparency by a 5×5 matrix.
        Dim af As Single = nTrans / 100

        Dim ptsArray = New Single()() _
        { _
                New Single() {1, 0, 0, 0, 0}, _
                New Single() {0, 1, 0, 0, 0}, _
                New Single() {0, 0, 1, 0, 0}, _
                New Single() {0, 0, 0, af, 0}, _
                New Single() {0, 0, 0, 0, 1} _
        }

        ' Only alpha is scaled, by nTrans/100. At 100 the image is unchanged, at 50 every pixel's
        ' opacity is halved, and at 0 the image becomes fully transparent.
        Dim cm As ColorMatrix = New ColorMatrix(ptsArray)

        Return draw_adjusted_image(img, cm)
    End Function

    ''' <summary>
    ''' bajar la luminosidad (nBrillo=0...100)
    ''' </summary>
    Public Function brightness(ByVal img As Image, ByVal nBrillo As Single) As Boolean
        Dim nF As Single = nBrillo / 100
        'translate the image to the a% brightness by a 5×5 matrix.
        Dim ptsArray = New Single()() _
        { _
                New Single() {nF, 0, 0, 0, 0}, _
                New Single() {0, nF, 0, 0, 0}, _
                New Single() {0, 0, nF, 0, 0}, _
                New Single() {0, 0, 0, 1, 0}, _
                New Single() {0, 0, 0, 0, 1} _
        }

        ' Red, green and blue are multiplied by nBrillo/100 while alpha is kept. For example, 60
        ' turns (200,100,50) into (120,60,30), and values above 100 brighten up to 255.
        Dim cm As ColorMatrix = New ColorMatrix(ptsArray)

        Return draw_adjusted_image(img, cm)
    End Function
    Public Function KeepBrightness(ByVal img As Image, ByVal sColor As String) As Boolean
        Dim G As Graphics, nX As Integer, nY As Integer
        Dim nA As Integer, nR As Integer, nH As Integer
        Dim tempBmp As Bitmap, miC As Color, rc As Rectangle

        Try
            tempBmp = New Bitmap(img)
            rc = New Rectangle(0, 0, img.Width, img.Height)
            G = Graphics.FromImage(img)
            For nX = 0 To tempBmp.Width - 1
                For nY = 0 To tempBmp.Height - 1
                    miC = tempBmp.GetPixel(nX, nY)
                    nA = miC.A
                    ' CInt on the first operand makes the whole sum Integer, so three bytes
                    ' totalling up to 765 do not overflow Byte.
                    nR = CInt(miC.R) + miC.G + miC.B

                    ' The channel total goes into one channel. Up to 255 it sits there alone.
                    ' Beyond that the main channel saturates and the excess, capped at 255, goes
                    ' to the other two. For example, (200,100,50) sums to 350 and gives 255 plus
                    ' 95 and 95.
                    If nR > 255 Then
                        nH = fMin(nR - 255, 255)
                        nR = 255
                    Else
                        nH = 0
                    End If

                    ' Only the exact strings "Red" and "Green" choose those channels. Any other
                    ' value puts the total in blue.
                    Select Case sColor
                        Case "Red"
                            miC = Color.FromArgb(nA, nR, nH, nH)
                        Case "Green"
                            miC = Color.FromArgb(nA, nH, nR, nH)
                        Case Else
                            miC = Color.FromArgb(nA, nH, nH, nR)
                    End Select

                    tempBmp.SetPixel(nX, nY, miC)
                Next nY
            Next nX
            ' tempBmp replaces img's pixels, alpha included, instead of blending over them.
            G.CompositingMode = Drawing2D.CompositingMode.SourceCopy
            G.DrawImage(tempBmp, rc, 0, 0, img.Width, img.Height, GraphicsUnit.Pixel)
            G.Dispose()

            Return True
        Catch
            Return False
        End Try
    End Function

#End Region

#Region "LINEAS SOBRE CONTROLES"
    Sub lineaEnControl(ByVal oControl As System.Windows.Forms.PictureBox, ByVal oColor As System.Drawing.Color, ByVal nGrosor As Byte)
        'Trazar rayas en el control
        ' Create graphics object for panel.
        Dim G As Graphics = getGraphicsObject(oControl)
        ' Draw four line segments.
        Dim miL() As System.Drawing.PointF = {New System.Drawing.PointF(0, oControl.Height), _
                               New System.Drawing.PointF(CDbl(oControl.Width * 3 / 8), 0), _
                               New System.Drawing.PointF(CDbl(oControl.Width * 5 / 10), oControl.Height), _
                               New System.Drawing.PointF(oControl.Width, 0)}
        ' Four points make three joined segments: from bottom-left up to the top at 3/8 of the
        ' width, down to the bottom at half the width, and up to the top-right corner. The result
        ' is a zigzag across the whole control.
        G.DrawLines(New Pen(oColor, nGrosor), miL)
    End Sub

    Sub puntoEnControl(ByVal oControl As System.Windows.Forms.PictureBox, ByVal oColor As System.Drawing.Color, ByVal nGrosor As Integer, ByVal nTipo As Integer)
        'Con el grosor indicado pintar un punto en el centro del control
        ' nTipo: 0=circulo, 1=cuadrado, 2=triangulo, 3=cruz, otro=caracter Chr(nTipo)
        Dim G As Graphics = getGraphicsObject(oControl)
        Dim FillBrush As New SolidBrush(oColor)
        Dim DrawPen As New Pen(oColor, 1) ' calcula los valores de x1, y1, x2, y2 para que sea un punto
        ' The mark's side nL is the thickness capped at the control height. (X1, Y1) is one pixel
        ' up and left of the centre, and (nX2, nY2)-(X2, Y2) is the nL square around it, kept off
        ' negative coordinates. For example, width 100, height 40 and thickness 10 give (49,19)
        ' and the square (44,14)-(54,24).
        Dim nL As Integer = fMin(nGrosor, oControl.Height)
        Dim X1 As Integer = oControl.Width \ 2 - 1
        Dim Y1 As Integer = oControl.Height \ 2 - 1
        Dim nX2 As Integer = fMax(0, X1 - nL \ 2)
        Dim nY2 As Integer = fMax(0, Y1 - nL \ 2)
        Dim X2 As Integer = nX2 + nL
        Dim Y2 As Integer = nY2 + nL

        Dim miR As New Rectangle
        miR.X = nX2 : miR.Y = nY2 : miR.Width = nL : miR.Height = nL

        Select Case nTipo
            Case 0 ' circulo
                G.FillEllipse(FillBrush, miR)
            Case 1 ' Cuadrado
                G.FillRectangle(FillBrush, miR)
            Case 2 ' triangulo
                ' The base runs along the bottom of the square and the apex sits on its top edge
                ' at the centre column. The first point is repeated at the end.
                Dim miArr() As System.Drawing.PointF = {New System.Drawing.PointF(nX2, Y2), _
                                   New System.Drawing.PointF(X2, Y2), _
                                   New System.Drawing.PointF(X1, nY2), _
                                   New System.Drawing.PointF(nX2, Y2)}
                G.FillPolygon(FillBrush, miArr)
            Case 3 ' dos rayas
                ' Two 1-pixel lines of length nL cross at the centre to form a plus sign.
                G.DrawLine(DrawPen, nX2, Y1, X2, Y1)
                G.DrawLine(DrawPen, X1, nY2, X1, Y2)
            Case Else
                ' Any other nTipo draws the character with that code in a bold font of size nL,
                ' using the control's font face. It is centred on (X1, Y1) by its measured size.
                Dim sTexto As String = Chr(nTipo)
                Dim miFuente As New Font(oControl.Font.Name, nL, FontStyle.Bold)
                Dim miTam As SizeF = G.MeasureString(sTexto, miFuente)
                nX2 = X1 - CInt(miTam.Width) \ 2
                nY2 = Y1 - CInt(miTam.Height) \ 2
                G.DrawString(sTexto, miFuente, FillBrush, New PointF(nX2, nY2))
        End Select

        DrawPen.Dispose()
        FillBrush.Dispose()
    End Sub

    Sub recuadraControl(ByVal oControl As System.Windows.Forms.PictureBox, ByVal oColor As System.Drawing.Color, ByVal nGrosor As Byte)
        ' Recuadra el control con el color y grosor indicado
        Dim G As Graphics = getGraphicsObject(oControl)
        Dim miRect As New Rectangle
        ' A pen strokes centred on the outline, so the rectangle is inset by half the thickness
        ' and shrunk by the full thickness to keep the stroke inside. For example, thickness 4 on
        ' a 100x50 control draws at (2,2) with size 96x46.
        miRect.X = nGrosor \ 2
        miRect.Y = nGrosor \ 2
        miRect.Width = oControl.Width - nGrosor
        miRect.Height = oControl.Height - nGrosor
        G.DrawRectangle(New Pen(oColor, nGrosor), miRect)
    End Sub

    Function calculaAnchoTexto(ByVal draw As System.Drawing.Graphics, ByVal miFuente As System.Drawing.Font, ByVal sTexto As String) As Integer
        ' The measured width is rounded to Integer on return.
        calculaAnchoTexto = draw.MeasureString(sTexto, miFuente).Width
    End Function

    Function calculaAnchoTexto(ByVal draw As System.Drawing.Graphics, ByVal miFuente As System.Drawing.Font, ByVal aTrozos() As String) As Integer
        Dim nW As Integer = 0, nI As Integer
        ' Only elements from index 1 onward are measured, matching the multi-line pintaTexto.
        ' Element 0 is ignored, and an array of length 0 or 1 gives 0.
        For nI = 1 To aTrozos.Length - 1
            nW = fMax(nW, calculaAnchoTexto(draw, miFuente, aTrozos(nI)))
        Next
        calculaAnchoTexto = nW
    End Function

#End Region

#Region "PREPARAR LIENZO SOBRE UN CONTROL"
    ''' <summary>
    ''' Each code has two letters. The first is the vertical place (U, C, L) and the second the
    ''' horizontal place (L, C, R). pintaTexto reads these letters from the member name, so renaming
    ''' a member changes where text lands.
    ''' </summary>
    Enum AlineacionesTexto
        UL = 0
        UC = 1
        UR = 2
        CL = 3
        CC = 4
        CR = 5
        LL = 6
        LC = 7
        LR = 8
    End Enum

    Function Alineacion2Cadena(ByVal sAlin As String) As funGDI.AlineacionesTexto
        Dim nEle As Integer
        ' The code list must stay in the same order as AlineacionesTexto, because the position
        ' EnMatriz returns becomes the enum value directly. Any result outside 0..8 falls back to
        ' CL.
        nEle = EnMatriz({"UL", "UC", "UR", "CL", "CC", "CR", "LL", "LC", "LR"}, sAlin)
        If 0 <= nEle And nEle <= 8 Then
            Alineacion2Cadena = CType(nEle, AlineacionesTexto)
        Else
            Alineacion2Cadena = funGDI.AlineacionesTexto.CL
        End If
    End Function

    Function ajustaAreaLienzo(ByVal areaLienzo As RectangleF, ByVal areaReal As clsGeoRectangulo, Optional ByVal nMargen As Integer = 0) As Rectangle
        ' areaLienzo es el rectangulo dentro del picbox sobre el que queremos dibujar
        ' areaReal es el rectangulo Geoespacial sobre el que vamos a dibujar
        Dim nAlto As Integer, nAncho As Integer, nIzda As Integer, nArri As Integer
        Dim nW As Double, nH As Double, nRealW As Double, nRealH As Double, nR1 As Double, nR2 As Double
        Dim rcDibu As Rectangle     ' Lienzo sobre el que dibujaremos

        ' Only the width and height of areaLienzo are used. The returned rectangle is placed from
        ' 0,0 plus the margin, not from areaLienzo's position.
        nW = areaLienzo.Width - 2 * nMargen
        nH = areaLienzo.Height - 2 * nMargen
        nRealW = areaReal.Ancho
        nRealH = areaReal.Alto
        If nW * nH > 0 AndAlso nRealW * nRealH > 0 Then
            ' nR2 is canvas pixels per real unit across and nR1 is pixels per unit down. The
            ' smaller of the two is the scale that fits both ways.
            nR2 = nW / nRealW
            nR1 = nH / nRealH
        Else
            nR2 = 0 : nR1 = 0
        End If
        ' If either area has no size, both ratios are 0. The size then comes from fMaxAll over the
        ' canvas size, the real size and the margin, placed at the margin.
        If nR1 = 0 Or nR2 = 0 Then
            nAlto = fMaxAll(nH, nRealH, nMargen)
            nAncho = fMaxAll(nW, nRealW, nMargen)
            nIzda = nMargen
            nArri = nMargen
        Else
            ' nR1 > nR2 means width is the limit, so the width is filled and the result is centred
            ' vertically. For example, canvas 200x100 with real 40x10 gives nR2=5, nR1=10, so
            ' 200x50 at top 25. Otherwise height is the limit: real 20x40 gives nR2=10, nR1=2.5,
            ' so 50x100 at left 75.
            If nR1 > nR2 Then
                nAncho = nW
                nAlto = nRealH * nR2
                nIzda = nMargen
                nArri = (nH - nAlto) / 2
            Else
                nAncho = nRealW * nR1
                nAlto = nH
                nIzda = (nW - nAncho) / 2
                nArri = nMargen
            End If
        End If

        rcDibu = New Rectangle(nIzda, nArri, nAncho, nAlto)

        ajustaAreaLienzo = rcDibu
    End Function

    Function ajustaAreaLienzo(ByVal areaLienzo1 As RectangleF, ByVal areaLienzo2 As RectangleF, Optional ByVal nMargen As Integer = 0) As RectangleF
        ' encaja las proporciones de areaLienzo1 dentro de areaLienzo2
        Dim nAlto As Integer, nAncho As Integer, nIzda As Integer, nArri As Integer
        Dim nW1 As Double, nH1 As Double, nW2 As Double, nH2 As Double, nR1 As Double, nR2 As Double
        Dim rcDibu As Rectangle     ' Lienzo sobre el que dibujaremos

        nW1 = areaLienzo1.Width : nH1 = areaLienzo1.Height
        nW2 = areaLienzo2.Width : nH2 = areaLienzo2.Height
        ' nR2 and nR1 compare the widths and heights of the two areas. The larger ratio marks the
        ' side of areaLienzo1 that must shrink to fit inside areaLienzo2.
        If nW1 * nH1 > 0 AndAlso nW2 * nH2 > 0 Then
            nR2 = nW1 / nW2
            nR1 = nH1 / nH2
        Else
            nR2 = 0 : nR1 = 0
        End If
        If nR1 = 0 Or nR2 = 0 Then
            nAlto = fMaxAll(nH1, nH2, nMargen)
            nAncho = fMaxAll(nW1, nW2, nMargen)
            nIzda = nMargen
            nArri = nMargen
        Else
            ' For example, areaLienzo1 100x50 inside a 200x200 areaLienzo2 with no margin gives
            ' nR2=0.5 and nR1=0.25. The width then fills 200, the height is 200*50/100 = 100, and
            ' the top is (200-100)/2 = 50. Sizes pass through an integer Rectangle, so fractions
            ' are rounded.
            If nR1 > nR2 Then
                nAlto = nH2 - 2 * nMargen
                nAncho = nAlto * (nW1 / nH1)
                nIzda = (nW2 - nAncho) / 2
                nArri = nMargen
            Else
                nAncho = nW2 - 2 * nMargen
                nAlto = nAncho * (nH1 / nW1)
                nIzda = nMargen
                nArri = (nH2 - nAlto) / 2
            End If
        End If

        rcDibu = New Rectangle(nIzda, nArri, nAncho, nAlto)
        ajustaAreaLienzo = rcDibu
    End Function

    Function preparaLienzo(ByVal imgBuffer As System.Drawing.Bitmap, ByVal bCalidad As Boolean) As System.Drawing.Graphics
        ' definir el lienzo sobre el que se dibujaran todos los elementos del mapa---------------------
        Dim GBuffer As System.Drawing.Graphics = System.Drawing.Graphics.FromImage(imgBuffer)
        ' The returned Graphics draws into imgBuffer and belongs to the caller. The caller
        ' disposes it after copying the buffer with cierraLienzo. Quality is level 2 or 0 of
        ' CalidadDibujo.
        CalidadDibujo(GBuffer, IIf(bCalidad, 2, 0))

        preparaLienzo = GBuffer
    End Function

    Function cierraLienzo(ByRef picPic As System.Windows.Forms.PictureBox, ByVal imgBuffer As System.Drawing.Bitmap, ByVal bCalidad As Boolean) As Boolean
        ' Cada vez que cambien las dimensiones del control hay que redefinir los graficos
        Dim G As Graphics = getGraphicsObject(picPic)
        CalidadDibujo(G, IIf(bCalidad, 2, 0))
        G.DrawImage(imgBuffer, 0, 0)
        G.Dispose()
    End Function

    Function cierraLienzo(ByRef picPic As System.Windows.Forms.Panel, ByVal imgBuffer As System.Drawing.Bitmap, ByVal bCalidad As Boolean) As Boolean
        ' Cada vez que cambien las dimensiones del control hay que redefinir los graficos
        Dim G As Graphics = getGraphicsObject(picPic)
        CalidadDibujo(G, IIf(bCalidad, 2, 0))
        G.DrawImage(imgBuffer, 0, 0)
        G.Dispose()
    End Function

    Function cierraLienzo(ByRef picPic As System.Windows.Forms.Control, ByVal imgBuffer As System.Drawing.Bitmap, ByVal bCalidad As Boolean) As Boolean
        ' Cada vez que cambien las dimensiones del control hay que redefinir los graficos
        Dim G As Graphics = getGraphicsObject(picPic, picPic.BackgroundImage)
        CalidadDibujo(G, IIf(bCalidad, 2, 0))
        G.DrawImage(imgBuffer, 0, 0)
        G.Dispose()
    End Function

    Sub CalidadDibujo(ByRef G As System.Drawing.Graphics, ByVal nCalidad As Byte)
        Dim nComp As Drawing2D.CompositingQuality
        Dim nInter As Drawing2D.InterpolationMode
        Dim nSmooth As Drawing2D.SmoothingMode

        ' Level 0 favours speed, 1 uses the GDI+ defaults, and 2 favours quality with bicubic
        ' interpolation. Any other value behaves like 0. The callers in this module pass only 2 or
        ' 0.
        Select Case nCalidad
            Case 0  ' menor calidad grafica
                nComp = Drawing2D.CompositingQuality.HighSpeed
                nSmooth = Drawing2D.SmoothingMode.HighSpeed
                nInter = Drawing2D.InterpolationMode.Low
            Case 1  ' calidad normal
                nComp = Drawing2D.CompositingQuality.Default
                nSmooth = Drawing2D.SmoothingMode.Default
                nInter = Drawing2D.InterpolationMode.Default
            Case 2  ' mucha calidad, menor velocidad
                nComp = Drawing2D.CompositingQuality.HighQuality
                nSmooth = Drawing2D.SmoothingMode.HighQuality
                nInter = Drawing2D.InterpolationMode.HighQualityBicubic
            Case Else ' Minima calidad.
                nComp = Drawing2D.CompositingQuality.HighSpeed
                nSmooth = Drawing2D.SmoothingMode.HighSpeed
                nInter = Drawing2D.InterpolationMode.Low
        End Select

        G.CompositingQuality = nComp
        G.SmoothingMode = nSmooth
        G.InterpolationMode = nInter
    End Sub
#End Region

#Region "NUEVO SIMBOLO"
    Function nuevoSimboloDefecto(ByVal nIde As Integer, ByVal sIde As String, ByVal nTipo As Integer, ByVal nTam As Integer) As clsSimbolo
        Dim nR As Integer, nG As Integer, nB As Integer
        Randomize()
        ' One random opaque colour, with each channel from 0 to 254, is used for both colour
        ' arguments of clsSimbolo. The symbol gets a solid dash, the given size, its text set to
        ' sIde, and that text hidden.
        nR = Int(255 * Rnd())
        nG = Int(255 * Rnd())
        nB = Int(255 * Rnd())
        nuevoSimboloDefecto = New clsSimbolo(nIde, sIde, Drawing2D.DashStyle.Solid, System.Drawing.Color.FromArgb(255, nR, nG, nB).ToArgb, nTam, True, System.Drawing.Color.FromArgb(255, nR, nG, nB).ToArgb, -1)
        nuevoSimboloDefecto.sTexto = sIde
        nuevoSimboloDefecto.Tipo = nTipo
        nuevoSimboloDefecto.miTexto.Visible = False
    End Function

#End Region

#Region "PINTAR LINEAS"
    Sub pintaLinea(ByRef draw As System.Drawing.Graphics, ByVal nX1 As Double, ByVal nY1 As Double, ByVal nX2 As Double, ByVal nY2 As Double, ByVal miLapiz As System.Drawing.Pen, ByVal miBrocha As System.Drawing.Brush, ByVal miSimbolo As clsSimbolo, ByVal nModo As Integer)
        ' The pen's DashStyle is set from the symbol's nStyle and stays set after return, so the
        ' caller's pen is changed.
        miLapiz.DashStyle = miSimbolo.nStyle
        draw.DrawLine(miLapiz, CSng(nX1), CSng(nY1), CSng(nX2), CSng(nY2))
    End Sub

    Sub pintaLinea(ByRef g As System.Drawing.Graphics, ByVal scnPts() As System.Drawing.PointF, ByVal miLapiz As System.Drawing.Pen, Optional ByVal bPintaVertex As Boolean = False, Optional ByVal bPintaFlechas As Boolean = False)
        ' pintar linea segun array de puntos. Si bPintaFlechas=true, pinta una flecha apuntando al ultimo punto
        Dim i As Integer, nDeltaX As Single, nDeltaY As Single
        Dim miBrocha As New System.Drawing.SolidBrush(System.Drawing.Color.Black)
        Dim p1, p2, scnPtoFlecha As PointF

        ' DrawLines needs at least two points, so an empty or single-point array draws nothing.
        If scnPts.Length > 1 Then ' Pintamos la pista-----------------------
            g.DrawLines(miLapiz, scnPts)
            If bPintaVertex Then
                For i = 0 To scnPts.Length - 1
                    ' Each vertex dot is 6x6 with its top-left corner on the point, labelled with
                    ' its index in black Arial 8.
                    g.FillEllipse(Brushes.DarkGreen, scnPts(i).X, scnPts(i).Y, 6, 6)
                    g.DrawString(CStr(i), New Font("Arial", 8), miBrocha, scnPts(i).X, scnPts(i).Y)
                Next
            End If
            If bPintaFlechas AndAlso scnPts.Length > 1 Then
                ' The arrow sits on the last segment, with its tail 50 pixels back from the last
                ' point. For example, points (0,0) and (100,0) send (50,0) and (100,0) to
                ' pintaFlecha. A last segment of 50 pixels or less gets no arrow.
                i = scnPts.Length - 1
                p1 = scnPts(i - 1) : p2 = scnPts(i)
                nDeltaX = p2.X - p1.X : nDeltaY = p2.Y - p1.Y
                Dim nDist As Single = CSng(Math.Sqrt((p2.X - p1.X) ^ 2 + (p2.Y - p1.Y) ^ 2))
                Dim nDistFlecha As Single = 50
                If nDist > nDistFlecha Then
                    scnPtoFlecha.X = p2.X - nDeltaX * (nDistFlecha / nDist)
                    scnPtoFlecha.Y = p2.Y - nDeltaY * (nDistFlecha / nDist)
                    pintaFlecha(g, miLapiz, scnPtoFlecha, p2, 8)
                End If
            End If
        End If
        miBrocha.Dispose()
    End Sub

    Sub pintaLinea(ByRef g As System.Drawing.Graphics, ByVal scnPts() As System.Drawing.PointF, ByVal elTexto As clsTexto, ByVal miLapiz As System.Drawing.Pen, Optional ByVal bPintaVertex As Boolean = False, Optional ByVal bPintaFlechas As Boolean = False, Optional ByVal alineacionTexto As clsTextOnPath.PathAlign = clsTextOnPath.PathAlign.Center, Optional ByVal centradoSobrePath As clsTextOnPath.TextPosition = clsTextOnPath.TextPosition.CenterPath)
        ' pintar linea segun array de puntos. Si bPintaFlechas=true, pinta una flecha apuntando al ultimo punto
        Dim miPath As System.Drawing.Drawing2D.GraphicsPath
        Dim miTexto As clsTextOnPath

        ' The line is always drawn first; text follows only when elTexto.Texto has non-blank
        ' content.
        pintaLinea(g, scnPts, miLapiz, bPintaVertex, bPintaFlechas)
        If elTexto.Texto.Trim <> "" Then
            miPath = New System.Drawing.Drawing2D.GraphicsPath(Drawing2D.FillMode.Winding)
            ' AddCurve turns the points into a smooth cardinal spline. clsTextOnPath uses its
            ' PathData as the baseline, with the given alignment and position, 70% letter spacing,
            ' fill and border in the text colour, and the path itself hidden.
            miPath.AddCurve(scnPts)
            miTexto = New clsTextOnPath
            miTexto.Font = elTexto.Font
            miTexto.FillColor = elTexto.ColorFont
            miTexto.BorderColor = elTexto.ColorFont
            miTexto.Text = elTexto.Texto.Trim
            miTexto.ShowPath = False
            miTexto.PathAlineacion = alineacionTexto
            miTexto.LetterSpacePercentage = 70
            miTexto.TextPathPosition = centradoSobrePath
            miTexto.PathData = miPath.PathData
            miTexto.TextOnPathBitmap(g)
        End If
    End Sub

    Sub pintaFlecha(ByRef g As System.Drawing.Graphics, ByVal miLapiz As System.Drawing.Pen, ByVal p1 As System.Drawing.PointF, ByVal p2 As System.Drawing.PointF, ByVal nTam As Integer)
        ' Dibuja una flecha apuntando a p2
        Dim nL As Single = CSng(Math.Sqrt((p2.X - p1.X) ^ 2 + (p2.Y - p1.Y) ^ 2))
        Dim nStrX As Single, nStrY As Single
        Dim nAlto As Single, nBase As Single, nMedia As Single
        Dim nDeltaX As Single, nDeltaY As Single
        Dim p0 As System.Drawing.PointF
        Dim pum, pdm As New PointF

        ' The head is drawn only when nTam is positive and the segment is longer than five times
        ' nTam. It is placed at the midpoint p0, not at p2.
        If nTam > 0 AndAlso nL > 5 * nTam Then
            nMedia = CSng(nTam / 1.5)
            ' nStrX steps nTam pixels back from p0 along the segment. nStrY scales the vector from
            ' p1 to that base point, which is nL/2-nTam long, down to nMedia = nTam/1.5, the
            ' half-width of the head.
            nStrX = nTam / nL : nStrY = nMedia / (nL / 2 - nTam)

            p0 = New PointF((p1.X + p2.X) / 2, (p1.Y + p2.Y) / 2)
            nDeltaX = p2.X - p1.X : nDeltaY = p2.Y - p1.Y  ' Valores de incremento
            nAlto = p0.X - nDeltaX * nStrX - p1.X : nBase = p0.Y - nDeltaY * nStrX - p1.Y
            ' A quarter turn of (nAlto, nBase) gives the two wing ends. For example, p1=(50,0),
            ' p2=(100,0) and nTam 8 give p0=(75,0), base (67,0), nAlto 17, nBase 0 and nStrY about
            ' 0.314. The wings then run from (75,0) to about (67,-5.3) and (67,5.3).
            pum.X = p0.X - nDeltaX * nStrX + nBase * nStrY : pum.Y = p0.Y - nDeltaY * nStrX - nAlto * nStrY
            pdm.X = p0.X - nDeltaX * nStrX - nBase * nStrY : pdm.Y = p0.Y - nDeltaY * nStrX + nAlto * nStrY

            ' Solid DashStyle is forced, and it stays on the caller's pen.
            miLapiz.DashStyle = Drawing2D.DashStyle.Solid
            g.DrawLine(miLapiz, p0, pum)
            g.DrawLine(miLapiz, p0, pdm)
        End If
    End Sub

    Sub pintaPoligono(ByRef g As System.Drawing.Graphics, ByVal scnPts() As System.Drawing.PointF, ByVal miLapiz As System.Drawing.Pen, ByVal miBrocha As System.Drawing.Brush)
        ' pintar poligono segun array de puntos
        If Not miBrocha Is Nothing Then g.FillPolygon(miBrocha, scnPts)
        If Not miLapiz Is Nothing Then g.DrawPolygon(miLapiz, scnPts)
    End Sub

#End Region

#Region "PINTAR PUNTOS"
    Sub pintaPunto(ByRef draw As System.Drawing.Graphics, ByVal nX1 As Double, ByVal nY1 As Double, ByVal miLapiz As System.Drawing.Pen, ByVal miBrocha As System.Drawing.Brush, ByVal miSimbolo As clsSimbolo, ByVal nModo As Integer)
        Dim GP As New System.Drawing.Drawing2D.GraphicsPath
        Dim bPintado As Boolean = True
        Dim scnPts() As PointF
        ' nW is half the symbol size and nW2 is a quarter. For example, size 10 gives a 10x10 box
        ' centred on (nX1, nY1).
        Dim nW As Single = miSimbolo.nSize / 2, nW2 As Single = nW / 2
        Dim ra As RectangleF
        Dim miMI As Bitmap, elR As Rectangle
        ' The symbol's style number chooses the shape, and unknown numbers draw a circle.
        Select Case miSimbolo.nStyle
            Case 0 ' Circulo
                GP.AddEllipse(CSng(nX1 - nW), CSng(nY1 - nW), CSng(nW * 2), CSng(nW * 2))
            Case 1 ' Cuadrado
                GP.AddRectangle(New RectangleF(CSng(nX1 - nW), CSng(nY1 - nW), CSng(nW * 2), CSng(nW * 2)))
            Case 2 ' Triangulo
                scnPts = {New PointF(CSng(nX1 - nW), CSng(nY1 + nW)), _
                          New PointF(CSng(nX1 + nW), CSng(nY1 + nW)), _
                          New PointF(CSng(nX1), CSng(nY1 - nW))}
                ' Tension 0 makes the closed curve a straight-sided triangle with its apex up.
                GP.AddClosedCurve(scnPts, 0)
            Case 3 ' Aspa
                ' Four triangular blades point up, right, down and left. Each is a separate figure
                ' that starts and ends at the centre.
                GP.AddLine(CSng(nX1), CSng(nY1), CSng(nX1 - nW2), CSng(nY1 - nW))
                GP.AddLine(CSng(nX1 - nW2), CSng(nY1 - nW), CSng(nX1 + nW2), CSng(nY1 - nW))
                GP.AddLine(CSng(nX1 + nW2), CSng(nY1 - nW), CSng(nX1), CSng(nY1))

                GP.StartFigure()
                GP.AddLine(CSng(nX1), CSng(nY1), CSng(nX1 + nW), CSng(nY1 - nW2))
                GP.AddLine(CSng(nX1 + nW), CSng(nY1 - nW2), CSng(nX1 + nW), CSng(nY1 + nW2))
                GP.AddLine(CSng(nX1 + nW), CSng(nY1 + nW2), CSng(nX1), CSng(nY1))

                GP.StartFigure()
                GP.AddLine(CSng(nX1), CSng(nY1), CSng(nX1 + nW2), CSng(nY1 + nW))
                GP.AddLine(CSng(nX1 + nW2), CSng(nY1 + nW), CSng(nX1 - nW2), CSng(nY1 + nW))
                GP.AddLine(CSng(nX1 - nW2), CSng(nY1 + nW), CSng(nX1), CSng(nY1))

                GP.StartFigure()
                GP.AddLine(CSng(nX1), CSng(nY1), CSng(nX1 - nW), CSng(nY1 + nW2))
                GP.AddLine(CSng(nX1 - nW), CSng(nY1 + nW2), CSng(nX1 - nW), CSng(nY1 - nW2))
                GP.AddLine(CSng(nX1 - nW), CSng(nY1 - nW2), CSng(nX1), CSng(nY1))
            Case 11 ' +
                ' Four ticks on the axes run from radius nW inward to nW2, and a circle of
                ' diameter nW sits in the middle.
                GP.AddLine(CSng(nX1), CSng(nY1 + nW), CSng(nX1), CSng(nY1 + nW2))
                GP.StartFigure()
                GP.AddLine(CSng(nX1), CSng(nY1 - nW2), CSng(nX1), CSng(nY1 - nW))
                GP.StartFigure()
                GP.AddLine(CSng(nX1 - nW), CSng(nY1), CSng(nX1 - nW2), CSng(nY1))
                GP.StartFigure()
                GP.AddLine(CSng(nX1 + nW2), CSng(nY1), CSng(nX1 + nW), CSng(nY1))
                GP.StartFigure()
                GP.AddEllipse(CSng(nX1 - nW2), CSng(nY1 - nW2), nW, nW)
            Case 250 ' Imagen
                ' The image style draws MiImagen stretched into the size square and skips the path
                ' fill and outline.
                bPintado = False
                miMI = New Bitmap(miSimbolo.MiImagen)
                elR = New Rectangle(0, 0, miMI.Width, miMI.Height)
                ra = New RectangleF(CSng(nX1 - nW), CSng(nY1 - nW), miSimbolo.nSize, miSimbolo.nSize)
                draw.DrawImage(miMI, ra, elR, GraphicsUnit.Pixel)
            Case Else ' Circulo por defecto
                GP.AddEllipse(CSng(nX1 - nW), CSng(nY1 - nW), CSng(nW * 2), CSng(nW * 2))
        End Select

        ' Path shapes are filled first and outlined second. A Nothing brush or pen skips that
        ' step.
        If bPintado Then
            If Not miBrocha Is Nothing Then draw.FillPath(miBrocha, GP)
            If Not miLapiz Is Nothing Then draw.DrawPath(miLapiz, GP)
        End If
    End Sub

    Sub pintaPunto(ByRef g As System.Drawing.Graphics, ByVal nX1 As Double, ByVal nY1 As Double, ByVal miLapiz As System.Drawing.Pen, ByVal miBrocha As System.Drawing.Brush, ByVal sSimbolo As String, ByVal nTam As Integer)
        ' Pintar puntos de varios tipos: linea, elipse, cuadrado, rectangulo, Hexagono, 
        Dim bPintado As Boolean = False
        ' nR is half the size, never below 1. For example, size 7 gives 3 and size 1 gives 1.
        Dim nR As Integer = nTam \ 2 : If nR <= 0 Then nR = 1
        Dim nPuntos As Integer
        Dim miPto(0) As Point

        Select Case sSimbolo
            Case "TRI"
                ' Triangulo equilátero de base paralela a OX
                nPuntos = 3
                ' The triangle has a 2nR base on the line nY1+nR and its apex at nY1-nR. Index 0
                ' repeats the last vertex, so the list starts where it ends.
                ReDim miPto(nPuntos)
                miPto(1).X = CInt(nX1 - nR) : miPto(1).Y = CInt(nY1 + nR)
                miPto(2).X = CInt(nX1 + nR) : miPto(2).Y = CInt(nY1 + nR)
                miPto(3).X = CInt(nX1) : miPto(3).Y = CInt(nY1 - nR)
                miPto(0) = miPto(nPuntos)
            Case "HEX" ' Hexagono
                ' Two hexagon points lie nR left and right on the centre line, and four lie nR/2
                ' across and nR/1.1 above or below.
                nPuntos = 6
                ReDim miPto(nPuntos)
                miPto(1).X = CInt(nX1 - nR) : miPto(1).Y = CInt(nY1)
                miPto(2).X = CInt(nX1 - nR / 2) : miPto(2).Y = CInt(nY1 - nR / 1.1)
                miPto(3).X = CInt(nX1 + nR / 2) : miPto(3).Y = CInt(nY1 - nR / 1.1)
                miPto(4).X = CInt(nX1 + nR) : miPto(4).Y = CInt(nY1)
                miPto(5).X = CInt(nX1 + nR / 2) : miPto(5).Y = CInt(nY1 + nR / 1.1)
                miPto(6).X = CInt(nX1 - nR / 2) : miPto(6).Y = CInt(nY1 + nR / 1.1)
                miPto(0) = miPto(nPuntos)
            Case "LIN"
                ' pinta punto como una raya
                g.DrawLine(miLapiz, CSng(nX1 - nR), CSng(nY1 + nR), CSng(nX1 + nR), CSng(nY1 - nR))
                bPintado = True
            Case "CUA"
                ' Cuadrado
                If Not miBrocha Is Nothing Then g.FillRectangle(miBrocha, CSng(nX1 - nR), CSng(nY1 - nR), CSng(nR * 2), CSng(nR * 2))
                If Not miLapiz Is Nothing Then g.DrawRectangle(miLapiz, CSng(nX1 - nR), CSng(nY1 - nR), CSng(nR * 2), CSng(nR * 2))
                bPintado = True
            Case "REC"
                ' Rectangular
                nPuntos = 3
                ReDim miPto(nPuntos)
                miPto(0).X = nX1 - nR * 2 : miPto(0).Y = nY1 + nR
                miPto(1).X = nX1 - nR * 2 : miPto(1).Y = nY1 - nR
                miPto(2).X = nX1 + nR * 2 : miPto(2).Y = nY1 - nR
                miPto(3).X = nX1 + nR * 2 : miPto(3).Y = nY1 + nR
            Case Else ' Circulo
                If Not miBrocha Is Nothing Then g.FillEllipse(miBrocha, CSng(nX1 - nR), CSng(nY1 - nR), CSng(nR * 2), CSng(nR * 2))
                If Not miLapiz Is Nothing Then g.DrawEllipse(miLapiz, CInt(nX1 - nR), CInt(nY1 - nR), nR * 2, nR * 2)
                bPintado = True
        End Select

        ' TRI, HEX and REC reach this block. Their points become a path that is filled with the
        ' alternate rule and then outlined.
        If Not bPintado Then
            Dim GP As New System.Drawing.Drawing2D.GraphicsPath
            GP.AddPolygon(miPto)
            GP.FillMode = Drawing2D.FillMode.Alternate
            If Not miBrocha Is Nothing Then g.FillPath(miBrocha, GP)
            If Not miLapiz Is Nothing Then g.DrawPath(miLapiz, GP)
        End If
    End Sub

    Sub pintaPunto(ByRef g As System.Drawing.Graphics, ByVal nX1 As Double, ByVal nY1 As Double, ByVal miLapiz As System.Drawing.Pen, ByVal miBrocha As System.Drawing.Brush, ByVal tipoPunto As Tipo_Dibujo_Punto, ByVal nTam As Integer)
        ' Pintar puntos de varios tipos: linea, elipse, cuadrado, Hexagono, rectangulo
        Dim sSimbolo As String = ""
        Select Case tipoPunto
            Case Tipo_Dibujo_Punto.Linea
                sSimbolo = "LIN"
            Case Tipo_Dibujo_Punto.Circulo
                ' Circulo and any value not listed map to the empty code, which falls to the
                ' circle case. Ninguno draws nothing.
                sSimbolo = ""
            Case Tipo_Dibujo_Punto.Triangulo
                sSimbolo = "TRI"
            Case Tipo_Dibujo_Punto.Cuadrado
                sSimbolo = "CUA"
            Case Tipo_Dibujo_Punto.Rectangulo
                sSimbolo = "REC"
            Case Tipo_Dibujo_Punto.Hexagono
                sSimbolo = "HEX"
            Case Tipo_Dibujo_Punto.Ninguno
                Exit Sub
        End Select
        pintaPunto(g, nX1, nY1, miLapiz, miBrocha, sSimbolo, nTam)
    End Sub
#End Region

#Region "PINTAR RECTANGULOS"
    Sub pintaRectangulo(ByRef g As System.Drawing.Graphics, ByVal miRect As System.Drawing.RectangleF, ByVal miLapiz As System.Drawing.Pen, ByVal miBrocha As System.Drawing.Brush)
        ' pintar el rectangulo con la brocha y el lapiz dados
        If Not miBrocha Is Nothing Then g.FillRectangle(miBrocha, miRect)
        ' The outline takes the float coordinates one by one, so the rectangle is not rounded to
        ' whole pixels.
        If Not miLapiz Is Nothing Then g.DrawRectangle(miLapiz, miRect.X, miRect.Y, miRect.Width, miRect.Height)
    End Sub

#End Region

#Region "PINTAR TEXTOS"

    Function pintaTexto(ByVal draw As System.Drawing.Graphics, ByVal nXX As Single, ByVal nYY As Single, ByVal sTexto As String, ByVal miFuente As System.Drawing.Font, ByVal miColor As System.Drawing.Color, ByVal sAlineacion As funGDI.AlineacionesTexto, ByVal nRotacion As Single, ByVal bVisible As Boolean) As System.Drawing.RectangleF
        ' Wraps the colour in a SolidBrush and hands off to the brush overload.
        Dim miBrocha As New System.Drawing.SolidBrush(miColor)
        Return pintaTexto(draw, nXX, nYY, sTexto, miFuente, miBrocha, sAlineacion, nRotacion, bVisible)
    End Function

    Function pintaTexto(ByVal draw As System.Drawing.Graphics, ByVal nXX As Single, ByVal nYY As Single, ByVal sTexto As String, ByVal miFuente As System.Drawing.Font, ByVal miBrocha As System.Drawing.Brush, ByVal sAlineacion As funGDI.AlineacionesTexto, ByVal nRotacion As Single, ByVal bVisible As Boolean) As System.Drawing.RectangleF
        Dim nAncho As Single, nMedida As Single, nAlto As Single
        Dim G As New System.Drawing.Drawing2D.GraphicsPath(Drawing2D.FillMode.Winding)
        Dim nMatrix As New System.Drawing.Drawing2D.Matrix
        Dim sAliV As String

        ' The text is measured unrotated. Alignment then moves (nXX, nYY) from the anchor to the
        ' text's top-left corner.
        nAncho = draw.MeasureString(sTexto, miFuente).Width : nAlto = draw.MeasureString(sTexto, miFuente).Height

        ' First letter of the enum name: U places the text above the anchor, C centres it
        ' vertically, and L leaves it below. Second letter: L ends the text at the anchor, C
        ' centres it, and R starts it there. For example, CC with a 40x20 text at (100,100) starts
        ' at (80,90).
        sAliV = UCase(Left(sAlineacion.ToString, 1))
        Select Case sAliV
            Case "U"
                nYY = nYY - nAlto
            Case "C"
                nYY = nYY - nAlto / 2
            Case "L"
                ' no moverlo
        End Select
        sAliV = UCase(Right(sAlineacion.ToString, 1))
        Select Case sAliV
            Case "L"
                nXX = nXX - nAncho
            Case "C"
                nXX = nXX - nAncho / 2
            Case "R"
                ' no moverlo
        End Select

        ' Without rotation the text goes through DrawString. The measured box is returned even
        ' when bVisible is False, so callers can reserve space without drawing.
        If nRotacion = 0 Then
            If bVisible Then draw.DrawString(sTexto, miFuente, miBrocha, nXX, nYY)
            Return New System.Drawing.RectangleF(nXX, nYY, nAncho, nAlto)
        Else
            ' With rotation the text becomes a path at 1.25 times the font size and is turned by
            ' nRotacion degrees about the centre of the measured box. The bounds of the turned
            ' path are returned.
            nMedida = miFuente.Size * 1.25
            G.AddString(sTexto, New FontFamily(miFuente.Name), miFuente.Style, nMedida, New PointF(nXX, nYY), StringFormat.GenericDefault)
            nXX = nXX + nAncho / 2
            nYY = nYY + nAlto / 2
            nMatrix.RotateAt(nRotacion, New PointF(nXX, nYY))
            G.Transform(nMatrix)
            If bVisible Then draw.FillPath(miBrocha, G)
            Return G.GetBounds()
        End If

    End Function

    Function pintaTexto(ByVal draw As System.Drawing.Graphics, ByVal nXX As Single, ByVal nYY As Single, ByVal aTrozos() As String, ByVal miFuente As System.Drawing.Font, ByVal miColor As System.Drawing.Color, ByVal sAlineacion As funGDI.AlineacionesTexto, ByVal nRotacion As Single) As System.Drawing.RectangleF
        Dim nI As Integer, miR As System.Drawing.RectangleF, nYa As Single
        Dim nW As Single, nH As Single, X As Single = nXX, Y As Single = nYY, nX As Single = nXX

        ' Lines start at index 1 and are stacked one font height apart from nYY, all with the same
        ' anchor x and alignment. The result takes the lowest X and Y seen, plus the widest and
        ' tallest single line rather than the summed height.
        For nI = 1 To aTrozos.Length - 1
            nYa = nYY + (nI - 1) * miFuente.GetHeight(draw)
            miR = pintaTexto(draw, nX, nYa, aTrozos(nI), miFuente, miColor, sAlineacion, nRotacion, True)
            X = fMin(X, miR.X) : Y = fMin(Y, miR.Y)
            nW = fMax(nW, miR.Width) : nH = fMax(nH, miR.Height)
        Next
        pintaTexto = New RectangleF(X, Y, nW, nH)
    End Function

    Function pintaTextoQ(ByVal draw As System.Drawing.Graphics, ByVal nXX As Single, ByVal nYY As Single, ByVal sTexto As String, ByVal miFuente As System.Drawing.Font, ByVal miColor As System.Drawing.Color, ByVal sAlineacion As funGDI.AlineacionesTexto, ByVal nRotacion As Single, ByVal bVisible As Boolean) As System.Drawing.RectangleF
        Dim G As New System.Drawing.Drawing2D.GraphicsPath(Drawing2D.FillMode.Winding)
        Dim MieX As clsTextOnPath
        Dim nW As Single, nH As Single, p0, p1, p2, pP As System.Drawing.PointF
        Dim miP(2) As System.Drawing.PointF

        ' Builds a three-point arch under the text with the anchor at its top. Its ends sit 0.65
        ' of the text width to each side and 0.3 of its height lower. For example, width 100 and
        ' height 20 at (0,0) give (-65,6), (0,0) and (65,6).
        p0.X = nXX : p0.Y = nYY
        pP = p0
        nW = draw.MeasureString(sTexto, miFuente).Width
        nH = draw.MeasureString(sTexto, miFuente).Height
        p1.X = nXX - nW * 0.65 : p1.Y = nYY + nH * 0.3
        p2.X = nXX : p2.Y = nYY
        p0.X = nXX + nW * 0.65 : p0.Y = p1.Y

        If nRotacion = 0 Then
            miP(0) = p1 : miP(1) = p2 : miP(2) = p0
        Else
            ' With rotation, each point is turned by RotacionPunto about the original anchor pP.
            miP(0) = RotacionPunto(p1, nRotacion, pP)
            miP(1) = RotacionPunto(p2, nRotacion, pP)
            miP(2) = RotacionPunto(p0, nRotacion, pP)
        End If
        G.AddCurve(miP)
        ' clsTextOnPath writes the text centred along the curve with a black border. The curve's
        ' bounds are returned whether or not the text is drawn.
        If bVisible Then
            MieX = New clsTextOnPath
            MieX.Font = miFuente : MieX.FillColor = miColor : MieX.BorderColor = System.Drawing.Color.Black
            MieX.Text = sTexto
            MieX.ShowPath = False
            MieX.PathAlineacion = clsTextOnPath.PathAlign.Center
            MieX.LetterSpacePercentage = 100
            MieX.TextPathPosition = clsTextOnPath.TextPosition.CenterPath
            MieX.PathData = G.PathData
            MieX.TextOnPathBitmap(draw)
        End If
        pintaTextoQ = G.GetBounds()
    End Function

#End Region

#Region "PINTAR VERTEX DE CAMINO"
    Sub pintaVertex(ByRef g As System.Drawing.Graphics, ByVal miLapiz As System.Drawing.Pen, ByVal Trayecto As System.Drawing.Drawing2D.GraphicsPath, Optional ByVal bPintaVertex As Boolean = True, Optional ByVal bPintaFlechas As Boolean = False)
        ' pintar los vertices del camino, numerados
        Dim oIT As System.Drawing.Drawing2D.GraphicsPathIterator
        Dim i As Integer, j As Integer
        Dim nI As Integer, nF As Integer, sCerrado As Boolean
        Dim miBrocha As System.Drawing.SolidBrush
        Dim p As System.Drawing.PointF
        Dim nR As Integer = 2, nDiametro As Integer = nR * 2

        oIT = New System.Drawing.Drawing2D.GraphicsPathIterator(Trayecto)
        miBrocha = New System.Drawing.SolidBrush(System.Drawing.Color.Black)

        ' Walks each subpath from its start index to its end index. Labels are indexes into the
        ' whole path's point list, so numbering continues across subpaths. Dots are red with
        ' radius 2, centred on each point.
        oIT.Rewind()
        For i = 0 To oIT.SubpathCount - 1            'Vamos pintando cada elemento

            oIT.NextSubpath(nI, nF, sCerrado)
            For j = nI To nF
                p = Trayecto.PathPoints(j)
                g.FillEllipse(Brushes.Red, p.X - nR, p.Y - nR, nDiametro, nDiametro)
                g.DrawString(CStr(j), New Font("Arial", 8), miBrocha, p.X, p.Y)
            Next
        Next i

        miBrocha.Dispose()

    End Sub
#End Region

#Region "RECUADRAR"
    Sub recuadraEleLeye(ByVal picPic As System.Windows.Forms.Panel, ByVal oControl As funGene.funDeclara.vControlPlus, ByVal nComo As Byte)
        ' Donde nComo: 0=BORRAR EL ANTIGUO EN COLOR DE FONDO, 1=PINTAR EL ACTUAL EN VERDE
        Dim miC As System.Drawing.Color, mi As System.Drawing.Pen
        ' nComo 0 redraws the frame in the panel's back colour to erase it, and 1 draws it in
        ' YellowGreen. Any other value leaves miC at its default Color.
        Select Case nComo
            Case 0
                miC = picPic.BackColor
            Case 1
                miC = System.Drawing.Color.YellowGreen
        End Select
        mi = New System.Drawing.Pen(miC, 2)
        recuadraEleLeye(picPic, oControl, mi)
        mi.Dispose()
    End Sub

    Sub recuadraEleLeye(ByVal picPic As System.Windows.Forms.Panel, ByVal oControl As funGene.funDeclara.vControlPlus, ByVal eseColor As System.Drawing.Color)
        ' NOTA: No puedo utilizar <getGraphicsObject>, que se basa en los graphics del picpic para pintar posteriormente
        Dim mi As System.Drawing.Pen
        mi = New System.Drawing.Pen(eseColor, 2)
        recuadraEleLeye(picPic, oControl, mi)
    End Sub

    Sub recuadraEleLeye(ByVal picPic As System.Windows.Forms.Panel, ByVal oControl As funGene.funDeclara.vControlPlus, ByVal eseLapiz As System.Drawing.Pen)
        ' NOTA: No puedo utilizar <getGraphicsObject>, que se basa en los graphics del picpic para pintar posteriormente
        Dim G As System.Drawing.Graphics
        G = picPic.CreateGraphics()
        ' The 2-pixel pen is inset by 1 and shrunk by 2, so the frame stays inside the element's
        ' box given by nIzda, nArri, nAncho and nAlto.
        G.DrawRectangle(eseLapiz, oControl.nIzda + 1, oControl.nArri + 1, oControl.nAncho - 2, oControl.nAlto - 2)
        G.Dispose()
    End Sub
#End Region

#Region "CLASE O ESTRUCTURA PARA IMPRIMIR UN MENSAJE SOBRE UN CONTROL PICTUREBOX"
    ''' <summary>
    ''' Holds the arguments for a later textoEnPicPic call, so dibujaMe can redraw the message after
    ''' the panel repaints. Copies of the structure still refer to the same Panel.
    ''' </summary>
    Structure PanelEx
        Dim miPanel As System.Windows.Forms.Panel
        Dim miTexto As String
        Dim miAlineacion As String
        Dim bDoble As Boolean
        Dim bDameCalidad As Boolean
        Sub New(ByRef _Panel As Panel, ByVal _texto As String, Optional ByVal _alin As String = "CC", Optional ByVal DobleBuf As Boolean = True, Optional ByVal Calidad As Boolean = True)
            miPanel = _Panel : miTexto = _texto : miAlineacion = _alin : bDoble = DobleBuf : bDameCalidad = Calidad
        End Sub
        Sub dibujaMe()
            textoEnPicPic(miPanel, miTexto, miAlineacion, bDoble, bDameCalidad)
        End Sub
    End Structure

    Sub textoEnPicPic(ByRef picPic As System.Windows.Forms.Panel, ByRef sTexto As String, ByRef miAlign As String, ByVal bDobleBuf As Boolean, ByVal bCalidadDibu As Boolean)
        ' Para visualizar un mensaje sobre el picbox
        Dim nW As System.Drawing.SizeF
        Dim nXX As Single, nYY As Single, GBuffer As System.Drawing.Bitmap = Nothing, G As System.Drawing.Graphics = Nothing

        Dim BrocDibu As New System.Drawing.SolidBrush(picPic.ForeColor), sFontPic As String = ""
        ' Reading the font name is guarded on its own. Any failure leaves the name empty, and the
        ' drawing block below is then skipped.
        Try : sFontPic = picPic.Font.Name : Catch ex As Exception : sFontPic = "" : End Try

        Try
            If Not picPic Is Nothing AndAlso picPic.Width * picPic.Height > 0 AndAlso sFontPic <> "" Then
                ' With double buffering the text is drawn into a panel-sized Bitmap and copied in
                ' one step by the Panel cierraLienzo, always at high quality. Without it the text
                ' goes straight to the panel's Graphics.
                If bDobleBuf Then
                    GBuffer = New System.Drawing.Bitmap(picPic.Width, picPic.Height)
                    G = preparaLienzo(GBuffer, bCalidadDibu)
                Else
                    G = getGraphicsObject(picPic)
                    CalidadDibujo(G, IIf(bCalidadDibu, 2, 0))
                End If
                G.Clear(picPic.BackColor)
                ' miAlign is ByRef, so an empty alignment also becomes "CC" in the caller's
                ' variable.
                If miAlign = "" Then miAlign = "CC"
                nW = G.MeasureString(sTexto, picPic.Font)

                devuelveXY(picPic, nW, sTexto, miAlign, nXX, nYY)
                G.DrawString(sTexto, picPic.Font, BrocDibu, nXX, nYY)
                If bDobleBuf Then
                    Call cierraLienzo(picPic, GBuffer, True)
                    GBuffer.Dispose()
                End If
            End If
        Catch ex As Exception
        Finally
            ' Errors while drawing are ignored, but the Graphics is still disposed here.
            If Not G Is Nothing Then G.Dispose()
        End Try
        BrocDibu.Dispose()
    End Sub

    Sub textoEnPicPic(ByRef picPic As System.Windows.Forms.Panel, ByVal eseTam As System.Drawing.SizeF, ByRef sTexto As String, ByRef sAlign As String, ByVal nAncho As Single, Optional ByVal nTopeLin As Integer = 2)
        ' Para visualizar un mensaje sobre el picbox
        Dim nXX As Single, nYY As Single
        ' Places the given size with devuelveXY, then wraps the text from that point through the
        ' coordinate overload.
        If Not picPic Is Nothing AndAlso picPic.Width * picPic.Height > 0 Then
            devuelveXY(picPic, eseTam, sTexto, sAlign, nXX, nYY)
            textoEnPicPic(picPic, nXX, nYY, sTexto, nAncho, nTopeLin)
        End If
    End Sub

    Sub textoEnPicPic(ByVal picPic As System.Windows.Forms.Panel, ByVal nX As Single, ByVal nY As Single, ByVal cadena As String, ByVal nAncho As Single, Optional ByVal nTopeLin As Integer = 2)
        ' Para visualizar un mensaje sobre el picbox
        Dim G As Graphics, nH As Single = 0

        ' The whole panel is cleared before drawing, so anything already shown on it is lost.
        G = picPic.CreateGraphics()
        G.Clear(picPic.BackColor)
        textoEnPicPic2(G, picPic.Font, picPic.ForeColor, nX, nY, cadena, nAncho, nTopeLin, nH)
        G.Dispose()

    End Sub
    ''' <summary>
    ''' Si nAncho es menor de 10: No hace nada y Ok es False
    ''' Si no Pinta el texto sobre el graphics dado
    ''' </summary>
    ''' <param name="nYY">Si deseas saber cual es la nueva linea Y, sino pon 0</param>
    Sub textoEnPicPic(ByVal G As System.Drawing.Graphics, ByRef picFont As System.Drawing.Font, ByVal oColor As System.Drawing.Color,
                     ByVal nX As Single, ByVal nY As Single, ByVal cadena As String, ByVal nAncho As Single, Optional ByVal nTopeLin As Integer = 2,
                     Optional ByRef nYY As Single = Nothing)
        ' A width of exactly 10 or less draws nothing and leaves nYY as passed.
        If nAncho > 10 Then
            textoEnPicPic2(G, picFont, oColor, nX, nY, cadena, nAncho, nTopeLin, nYY)
        End If
    End Sub
    Sub textoEnPicPic2(ByVal G As System.Drawing.Graphics, ByRef picFont As System.Drawing.Font, ByVal oColor As System.Drawing.Color,
                     ByVal nX As Single, ByVal nY As Single, ByVal cadena As String, ByVal nAncho As Single, ByVal nTopeLin As Integer,
                     ByRef nYY As Single)
        Dim N As Integer, nLin As Integer
        Dim nXX As Single
        Dim sTr As String = "", sOT As String = ""
        Dim BrocDibu As New System.Drawing.SolidBrush(oColor)

        ' N is the 1-based position in cadena where the next line begins. nYY is ByRef and ends
        ' one line step below the last line drawn.
        N = 1 : nLin = 0 : nXX = nX : nYY = nY
        Do
            sTr = Mid(cadena, N)
            Do
                sOT = Trim(sTr)
                ' A candidate is drawn once it fits nAncho. The last allowed line is drawn whole,
                ' however wide it is.
                If G.MeasureString(sOT, picFont).Width <= nAncho Or nLin >= nTopeLin - 1 Then
                    G.DrawString(sOT, picFont, BrocDibu, nXX, nYY)
                    ' Every line advances by the same step, the height of "0" in the font.
                    nYY += G.MeasureString("0", picFont).Height
                    nLin += 1
                    ' N moves past the untrimmed candidate, including any trailing space it kept.
                    N = N + Len(sTr)
                    Exit Do
                Else
                    ' A candidate that is too wide is cut after its last space and retried,
                    ' dropping one word at a time. For example, "uno dos tres" becomes "uno dos ".
                    sTr = Mid(sOT, 1, InStrRev(sOT, " "))
                    ' When no space is left, the word loses its last four characters, gains "..."
                    ' and is tried again.
                    If sTr = "" And Len(sOT) > 0 And nLin < nTopeLin Then
                        sTr = Left(sOT, Len(sOT) - 4) + "..."
                        N = N + 1
                    End If
                End If
            Loop
            ' The loop stops after nTopeLin lines or when the remaining text is blank. A blank
            ' cadena still draws one empty line and advances nYY.
            If nLin >= nTopeLin Or sOT = "" Then Exit Do
        Loop

        BrocDibu.Dispose()
    End Sub

    Private Sub devuelveXY(ByVal picPic As System.Windows.Forms.Panel, ByVal eseTam As System.Drawing.SizeF,
                          ByVal sTexto As String, ByVal sAlign As String, ByRef nXX As Single, ByRef nYY As Single)
        ' A Nothing or zero-sized panel leaves nXX and nYY as they were.
        If Not picPic Is Nothing AndAlso picPic.Width * picPic.Height > 0 Then
            Dim nAlto As Single, nAncho As Single, sAli As String

            ' The first character sets the vertical place: U is the top, C the middle and L the
            ' bottom. A digit d puts the text at d/10 of the free height, and anything else
            ' centres it.
            sAli = UCase(Left(sAlign, 1))
            Select Case sAli
                Case "U" ' por arriba
                    nYY = 0
                Case "C" ' por el medio
                    nYY = (picPic.ClientRectangle.Height - eseTam.Height) / 2
                Case "L" ' por abajo
                    nYY = picPic.ClientRectangle.Height - eseTam.Height
                Case Else ' Relativo
                    If IsNumeric(sAli) Then
                        nAlto = Val(sAli) / 10
                    Else
                        nAlto = 0.5
                    End If
                    nYY = (picPic.ClientRectangle.Height - eseTam.Height) * nAlto
            End Select
            ' The last character sets the horizontal place the same way with L, C and R. A
            ' one-letter code uses that letter for both, so "C" centres both ways. For example,
            ' "37" places the text 30% down and 70% across the free space.
            sAli = UCase(Right(sAlign, 1))
            Select Case sAli
                Case "L"
                    nXX = 0
                Case "C"
                    nXX = (picPic.ClientRectangle.Width - eseTam.Width) / 2
                Case "R"
                    nXX = picPic.ClientRectangle.Width - eseTam.Width
                Case Else
                    If IsNumeric(sAli) Then
                        nAncho = Val(sAli) / 10
                    Else
                        nAncho = 0.5
                    End If
                    nXX = (picPic.ClientRectangle.Width - eseTam.Width) * nAncho
            End Select

        End If
    End Sub

#End Region

End Module
