' Turns a fill-style code and two colours into a GDI+ Brush for painting an area. The public
' devuelveBrocha overloads branch on the numeric band a tipoGradiente value falls in. Depending on
' the band, the result is a solid brush, a linear or path gradient shaped from the rectangle, a
' HatchBrush, a tiled TextureBrush over a small bitmap from devuelveTrama, or one of the effects
' in devuelveBrochaArte. Symbol patterns pass from devuelveTrama to devuelveTramaAuxSobrecarga,
' which picks a letter or a shape code and stamps it four times in a staggered grid. The module
' keeps no state between calls, and every call returns a newly created brush.
Imports System.Drawing
Imports System.Drawing.Drawing2D
Imports System.Windows.Forms

Public Module funRelleno
    ''' <summary>
    ''' Members are grouped in numeric bands that devuelveBrocha tests with ordered range
    ''' comparisons: -1 is plain colour, 0-3 are linear gradients, 10-12 are path shapes, 100-150
    ''' are hatches, 200-999 are drawn bitmap patterns and 1000-1999 are the artificial effects.
    ''' </summary>
    Public Enum tipoGradiente

        ''' <summary>
        ''' Ninguno is caught by the first Case Is &lt; 0 test, so it yields a solid brush of
        ''' colorFondo1.
        ''' </summary>
        Ninguno = -1

        ''' <summary>
        ''' These four take their values from LinearGradientMode, so devuelveBrocha can hand the
        ''' number straight to the LinearGradientBrush constructor without a lookup.
        ''' </summary>
        Horizontal = LinearGradientMode.Horizontal                          '= 0
        Vertical = LinearGradientMode.Vertical                              '= 1
        ForwardDiagonal = LinearGradientMode.ForwardDiagonal                '= 2
        BackwardDiagonal = LinearGradientMode.BackwardDiagonal              '= 3

        ''' <summary>
        ''' Diamante and Estrella take 11 and 12 by implicit increment, so all three stay below 100
        ''' and reach the path-gradient branch.
        ''' </summary>
        DesdeCentro = 10
        Diamante                                                            '= 11
        Estrella                                                            '= 12

        ' Tramas 100 -> 150

        Trama_Confeti = HatchStyle.LargeConfetti + 100                      '= 135
        ''' <summary>
        ''' Every hatch member is a HatchStyle plus 100, and devuelveBrocha subtracts 100 again; for
        ''' example, Trama_Tejido is 140, which becomes HatchStyle 40 (Weave).
        ''' </summary>
        Trama_Divot = HatchStyle.Divot + 100                                '= 142
        Trama_Esfera = HatchStyle.Sphere + 100                              '= 147
        Trama_Tejas = HatchStyle.Shingle + 100                              '= 145
        Trama_Tejido = HatchStyle.Weave + 100                               '= 140
        Trama_Ladrillos_Horizontal = HatchStyle.HorizontalBrick + 100       '= 139

        Trama_Horizontal = HatchStyle.Horizontal + 100                      '= 100
        Trama_Vertical = HatchStyle.Vertical + 100                          '= 101
        Trama_Cruzada = HatchStyle.Cross + 100                              '= 104
        Trama_ForwardDiagonal = HatchStyle.ForwardDiagonal + 100            '= 102
        Trama_BackwardDiagonal = HatchStyle.BackwardDiagonal + 100          '= 103
        Trama_DiagonalCross = HatchStyle.DiagonalCross + 100                '= 105

        ' Tramas con imagen 200 -> 1000
        'Naturales

        Calizas = 200
        ''' <summary>
        ''' In devuelveTrama, values below 250 draw straight brick joints, and value Mod 50 picks an
        ''' overlay symbol. For example, 201 gives 1 (small filled circles), 202 gives 2 (a dash)
        ''' and 203 gives 3 (the letter o).
        ''' </summary>
        Calizas_arenosas = 201
        Calizas_arcillosas = 202
        Calizas_oolíticas = 203


        ''' <summary>
        ''' 250 takes the slanted-joint branch of devuelveTrama, and 250 Mod 50 = 0 matches no
        ''' symbol case, so only lines are drawn.
        ''' </summary>
        Dolomías = 250

        ''' <summary>
        ''' 300 is past both joint branches, so the tile gets only its two horizontal lines and no
        ''' symbol.
        ''' </summary>
        Pizarras = 300

        ''' <summary>
        ''' 301 draws the two horizontal lines, and 301 Mod 50 = 1 adds small filled circles.
        ''' </summary>
        Granodioritas = 301
        ''' <summary>
        ''' 551 lands in the 500-599 band of devuelveTrama, which draws no lines; 551 - 500 = 51
        ''' selects the "+" character.
        ''' </summary>
        Granitos = 551

        'Artificiales 1000 -> 2000

        Metal1 = 1001
        ''' <summary>
        ''' All values from 1000 to 1999 reach devuelveBrochaArte only through the rectangle
        ''' overload of devuelveBrocha.
        ''' </summary>
        Metal2 = 1002
        Metal3 = 1003
        Metal4 = 1004
        Metal5 = 1005

        'Trasparentes
        Transparente_vertical = 1010
        ''' <summary>
        ''' The three Transparente values set bConAgua in devuelveBrochaArte, so a fading highlight
        ''' band is painted over the rounded shape; the pulsado variant uses a LemonChiffon veil and
        ''' a deeper inset of 10.
        ''' </summary>
        Transparente_horizontal = 1011
        Transparente_horizontal_pulsado = 1012

        'Opacos
        Velo_vertical = 1015
        ''' <summary>
        ''' Velo values build the same rounded gradient bitmap as Transparente but without the
        ''' highlight band.
        ''' </summary>
        Velo_horizontal = 1016

        ''' <summary>
        ''' Madera_1 builds a 400-pixel-wide bitmap of repeated horizontal gradients in
        ''' devuelveBrochaArte.
        ''' </summary>
        Madera_1 = 1025

        ''' <summary>
        ''' Both Agua values use a fixed 200x100 drop bitmap tiled with horizontal mirroring.
        ''' </summary>
        Agua_1 = 1030
        Agua_2 = 1031

    End Enum

    ''' <summary>Devuelve una brocha rellena con el gradiente solicitado y con los colores indicados. El antialiasing no está.</summary>
    ''' <param name="miRectangulo">Rectángulo que indica las dimensiones donde se inscribe el gradiente. </param>
    ''' <param name="mGradiente">Tipo de gradiente</param>
    ''' <param name="colorFondo1">Color principal</param>
    ''' <param name="colorFondo2">Color del fondo</param>
    ''' <param name="bDegradado">Si es falso el degradado se hace lineal. Si es verdadero se hace de forma no lineal</param>
    ''' <remarks>
    ''' Se usa en funGDI.pintaBoton <seealso cref="funGDI.pintaBoton"></seealso>
    '''  <SeeAlso cref="funGDI.pintaBoton"></SeeAlso>
    ''' </remarks>
    Public Function devuelveBrocha(ByVal miRectangulo As RectangleF, ByVal mGradiente As tipoGradiente, _
                                   ByVal colorFondo1 As Color, ByVal colorFondo2 As Color, _
                                     ByVal bDegradado As Boolean, Optional ByVal nTam As Single = 20) As Brush

        Dim g As Single
        Dim h As Single
        Dim miDegradadoLineal As LinearGradientBrush
        Dim modoDegradado As LinearGradientMode
        Dim miDegradadoNoLineal As PathGradientBrush
        Dim miPath As Drawing2D.GraphicsPath
        Dim miSurroundColors() As Color
        Dim misPuntos1() As PointF
        Dim misPuntos2() As PointF
        Dim misPuntos3() As PointF
        Dim miTrama As HatchBrush
        Dim estilo As Drawing2D.HatchStyle
        Dim miMapaBits As System.Drawing.Bitmap
        Dim miImagen As TextureBrush

        ' Width and height alone drive the path shapes below; the rectangle's position is applied
        ' afterwards by a translation.
        g = miRectangulo.Width
        h = miRectangulo.Height

        ' Cases are tested top to bottom, so each Is bound only covers the numbers the earlier
        ' cases left. For example, Diamante (11) fails < 0 and < 4, then matches < 100.
        Select Case mGradiente
            Case Is < 0 ' Color plano
                Return New SolidBrush(colorFondo1)

            ' Only 0-3 are defined below 4, and they map one to one onto LinearGradientMode.
            Case Is < 4 ' Degradado Lineal

                ' The numeric value carries over unchanged because members 0-3 were defined from
                ' LinearGradientMode.
                modoDegradado = mGradiente
                miDegradadoLineal = New LinearGradientBrush(miRectangulo, colorFondo1, colorFondo2, modoDegradado)

                If bDegradado Then
                    ' The colour climbs from colorFondo1 to 70% of colorFondo2 at the middle, then
                    ' returns to colorFondo1, so both edges match and colorFondo2 is never fully
                    ' reached.
                    miDegradadoLineal.SetBlendTriangularShape(0.5F, 0.7F)
                End If
                Return miDegradadoLineal

            ' Reached by 4-99; only 10, 11 and 12 have their own shapes here.
            Case Is < 100 ' Degradado no Lineal

                ' Asignamos al objeto miPath la forma del degradado con una serie de puntos que se toma:
                '   1- Como proporción del eje X: variables (g % * x) donde el porcentaje varía con el tipo de degadado no lineal
                '   2- Como proporción del eje Y: variables (h % * y) donde el porcentaje varía con el tipo de degadado no lineal
                miPath = New Drawing2D.GraphicsPath

                ' Each shape is built in a box from (0,0) to (g,h), so one translation afterwards
                ' positions all of them.
                Select Case mGradiente
                    Case tipoGradiente.DesdeCentro
                        ' Points are built from width and height alone; the path is moved to
                        ' miRectangulo's corner below. Tension 0 keeps the curve's edges
                        ' straight.
                        ReDim misPuntos1(3)
                        misPuntos1(0) = New PointF(g * 0, h * 0)
                        misPuntos1(1) = New PointF(g * 1, h * 0)
                        misPuntos1(2) = New PointF(g * 1, h * 1)
                        misPuntos1(3) = New PointF(g * 0, h * 1)
                        miPath.AddClosedCurve(misPuntos1, 0.0F)
                    ' The four points are the midpoints of the rectangle's sides, giving a diamond
                    ' inscribed in it.
                    Case tipoGradiente.Diamante
                        ReDim misPuntos2(3)
                        misPuntos2(0) = New PointF(g * 0.5F, h * 0)
                        misPuntos2(1) = New PointF(g * 1, h * 0.5F)
                        misPuntos2(2) = New PointF(g * 0.5F, h * 1)
                        misPuntos2(3) = New PointF(g * 0, h * 0.5F)
                        miPath.AddClosedCurve(misPuntos2, 0.0F)
                    ' Twelve points trace a plus-shaped cross whose arms span the middle 40% of
                    ' each axis; for a width of 100, the vertical arm runs from x 30 to 70.
                    ' Tension 0.5 rounds the corners.
                    Case tipoGradiente.Estrella
                        ReDim misPuntos3(11)
                        misPuntos3(0) = New PointF(g * 0, h * 0.3F)
                        misPuntos3(1) = New PointF(g * 0.3F, h * 0.3F)
                        misPuntos3(2) = New PointF(g * 0.3F, h * 0)
                        misPuntos3(3) = New PointF(g * 0.7F, h * 0)
                        misPuntos3(4) = New PointF(g * 0.7F, h * 0.3F)
                        misPuntos3(5) = New PointF(g * 1, h * 0.3F)
                        misPuntos3(6) = New PointF(g * 1, h * 0.7F)
                        misPuntos3(7) = New PointF(g * 0.7F, h * 0.7F)
                        misPuntos3(8) = New PointF(g * 0.7F, h * 1)
                        misPuntos3(9) = New PointF(g * 0.3F, h * 1)
                        misPuntos3(10) = New PointF(g * 0.3F, h * 0.7F)
                        misPuntos3(11) = New PointF(g * 0, h * 0.7F)
                        miPath.AddClosedCurve(misPuntos3, 0.5F)
                    ' Other numbers in 4-99 fill the whole rectangle, so the gradient runs from
                    ' its edges to its centre.
                    Case Else
                        miPath.AddRectangle(New RectangleF(0, 0, g, h))
                End Select
                ' The matrix (1,0,0,1,X,Y) is a pure translation. For a rectangle at (50,20) sized
                ' 100x40, the diamond's top point (50,0) moves to (100,20).
                miPath.Transform(New Matrix(1, 0, 0, 1, miRectangulo.X, miRectangulo.Y))

                ' The brush's centre point is computed from the path, so the centre colour sits in
                ' the middle of the shape.
                miDegradadoNoLineal = New PathGradientBrush(miPath)

                ' Los colores resultantes
                ' El color exterior será colorFondo2 y el interior será ColorFondo1
                ' donde colorFondo1 es el color seleccionado para el fondo de los objetos
                ReDim miSurroundColors(0)
                ' A one-element SurroundColors array applies that colour to every boundary point
                ' of the path.
                miSurroundColors(0) = colorFondo2
                miDegradadoNoLineal.SurroundColors = miSurroundColors

                ' El color central
                miDegradadoNoLineal.CenterColor = colorFondo1

                ' With focus 0.5 and scale 1, colorFondo1 peaks halfway between the boundary and
                ' the centre, then fades back toward colorFondo2, giving a ring rather than a
                ' bright centre.
                If bDegradado Then
                    miDegradadoNoLineal.SetBlendTriangularShape(0.5F, 1.0F)
                End If
                Return miDegradadoNoLineal

            ' Covers 100-150, the hatch band of the enum.
            Case Is <= 150 ' Tramas

                ' Subtracting the 100 offset restores the HatchStyle number; Trama_Cruzada (104)
                ' becomes 4, Cross.
                estilo = CType(mGradiente - 100, Drawing2D.HatchStyle)
                ' colorFondo1 draws the hatch lines and colorFondo2 fills the gaps.
                miTrama = New HatchBrush(estilo, colorFondo1, colorFondo2)
                Return miTrama

            ' Covers 151-999; the tile size comes from nTam, not from the rectangle.
            Case Is < 1000 ' Tramas de imágenes

                ' With the default nTam of 20, the bitmap is a 20x10 tile.
                miMapaBits = funRelleno.devuelveTrama(mGradiente, colorFondo1, colorFondo2, nTam)
                ' WrapMode.Tile repeats the small bitmap across whatever area the caller fills, so
                ' the pattern does not stretch with the rectangle.
                miImagen = New TextureBrush(miMapaBits, Drawing2D.WrapMode.Tile)
                Return miImagen

            ' The 1000-1999 effects need the rectangle, colours and bDegradado, so all of them are
            ' forwarded.
            Case Is < 2000 ' Tramas artificiales sin imágenes

                Return devuelveBrochaArte(miRectangulo, mGradiente, colorFondo1, colorFondo2, bDegradado, nTam)

            ' Values of 2000 and above have no pattern and fall back to plain colour.
            Case Else
                Return New SolidBrush(colorFondo1)

        End Select

    End Function
    ''' <summary>Devuelve una brocha rellena con la trama solicitada y con los colores indicados.</summary>
    ''' <param name="mGradiente">Tipo de gradiente</param>
    ''' <param name="colorFondo1">Color principal</param>
    ''' <param name="colorFondo2">Color del fondo</param>
    ''' <remarks>
    ''' Se usa en funGDI.pintaBoton <seealso cref="funGDI.pintaBoton"></seealso>
    '''  <SeeAlso cref="funGDI.pintaBoton"></SeeAlso>
    ''' </remarks>
    Public Function devuelveBrocha(ByVal mGradiente As tipoGradiente, _
                               ByVal colorFondo1 As Color, ByVal colorFondo2 As Color, ByVal nTam As Single) As Brush

        Dim estilo As Drawing2D.HatchStyle
        Dim miTrama As HatchBrush
        Dim miMapaBits As System.Drawing.Bitmap
        Dim miImagen As TextureBrush


        ' This overload has no rectangle, so no gradient can be built, and everything up to and
        ' including 100 becomes solid. Trama_Horizontal (100) is therefore solid here but a hatch
        ' in the rectangle overload.
        Select Case mGradiente
            Case Is <= 100 ' Color plano
                Return New SolidBrush(colorFondo1)

            ' Hatch and image bands behave exactly as in the rectangle overload.
            Case Is <= 150 ' Tramas

                estilo = CType(mGradiente - 100, Drawing2D.HatchStyle)
                miTrama = New HatchBrush(estilo, colorFondo1, colorFondo2)
                Return miTrama

            Case Is < 1000 ' Tramas de imágenes

                miMapaBits = funRelleno.devuelveTrama(mGradiente, colorFondo1, colorFondo2, nTam)
                miImagen = New TextureBrush(miMapaBits, Drawing2D.WrapMode.Tile)
                Return miImagen

            ' The 1000+ effects need a rectangle, so here they degrade to a solid brush.
            Case Else
                Return New SolidBrush(colorFondo1)

        End Select

    End Function

    ''' <summary>
    ''' Builds the Metal, transparent, veil, wood and water fills. It first mixes three intermediate
    ''' colours, and the Metal branches use them as stops in their colour blends.
    ''' </summary>
    Private Function devuelveBrochaArte(ByVal miRectangulo As RectangleF, ByVal mGradiente As tipoGradiente, _
                               ByVal colorFondo1 As Color, ByVal colorFondo2 As Color, _
                                 ByVal bDegradado As Boolean, Optional ByVal nTam As Single = 20) As Brush

        Dim bytA As Byte
        Dim bytR As Byte
        Dim bytG As Byte
        Dim bytB As Byte
        Dim unColorMirlo As Color
        Dim unColorMirloClaro As Color
        Dim unColorMirloOscuro As Color
        Dim miDegradadoLineal As LinearGradientBrush
        Dim modoDegradado As LinearGradientMode


        'Colores
        bytA = CByte(colorFondo1.A * 0.75 + colorFondo2.A * 0.25)
        bytR = CByte(colorFondo1.R * 0.75 + colorFondo2.R * 0.25)
        bytG = CByte(colorFondo1.G * 0.75 + colorFondo2.G * 0.25)
        bytB = CByte(colorFondo1.B * 0.75 + colorFondo2.B * 0.25)
        ' unColorMirlo is 75% colorFondo1 plus 25% colorFondo2 per channel; for red channels of
        ' 200 and 40, that is 150 + 10 = 160. Because the weights sum to 1, the result stays
        ' within 0-255 for CByte.
        unColorMirlo = Color.FromArgb(CInt(bytA), CInt(bytR), CInt(bytG), CInt(bytB))

        bytA = CByte(colorFondo1.A * 0.5 + colorFondo2.A * 0.5)
        bytR = CByte(colorFondo1.R * 0.5 + colorFondo2.R * 0.5)
        bytG = CByte(colorFondo1.G * 0.5 + colorFondo2.G * 0.5)
        bytB = CByte(colorFondo1.B * 0.5 + colorFondo2.B * 0.5)
        ' The half-and-half mix; the same reds of 200 and 40 give 120.
        unColorMirloClaro = Color.FromArgb(CInt(bytA), CInt(bytR), CInt(bytG), CInt(bytB))

        bytA = CByte(colorFondo1.A * 0.25 + colorFondo2.A * 0.75)
        bytR = CByte(colorFondo1.R * 0.25 + colorFondo2.R * 0.75)
        bytG = CByte(colorFondo1.G * 0.25 + colorFondo2.G * 0.75)
        bytB = CByte(colorFondo1.B * 0.25 + colorFondo2.B * 0.75)
        ' The 25/75 mix, leaning to colorFondo2; the same reds give 50 + 30 = 80.
        unColorMirloOscuro = Color.FromArgb(CInt(bytA), CInt(bytR), CInt(bytG), CInt(bytB))

        Select Case mGradiente
            ' A vertical sheen that starts and ends at colorFondo1 and reaches colorFondo2 at 30%
            ' of the height.
            Case tipoGradiente.Metal1
                modoDegradado = LinearGradientMode.Vertical
                ' The two end colours given here are replaced once InterpolationColors is assigned
                ' below.
                miDegradadoLineal = New LinearGradientBrush(miRectangulo, colorFondo1, colorFondo2, modoDegradado)

                Dim miColorBlend As Drawing2D.ColorBlend
                miColorBlend = New Drawing2D.ColorBlend
                With miColorBlend
                    .Colors = New Color() {colorFondo1, unColorMirlo, unColorMirloClaro, unColorMirloOscuro, colorFondo2, unColorMirloOscuro, unColorMirloClaro, unColorMirlo, colorFondo1}
                    ' GDI+ requires Positions to match Colors in length and to run from 0.0 to
                    ' 1.0; otherwise the InterpolationColors assignment is rejected.
                    .Positions = New Single() {0.0F, 0.1F, 0.15F, 0.2F, 0.3F, 0.5F, 0.6F, 0.8F, 1.0F}
                End With
                miDegradadoLineal.InterpolationColors = miColorBlend
                ' bDegradado switches gamma correction rather than the blend shape in the Metal
                ' branches.
                miDegradadoLineal.GammaCorrection = bDegradado
                Return miDegradadoLineal

            Case tipoGradiente.Metal2
                ' The 135-degree angle, with isAngleScalable False, keeps the stripes at a fixed
                ' diagonal whatever the rectangle's aspect ratio.
                miDegradadoLineal = New LinearGradientBrush(miRectangulo, colorFondo1, colorFondo2, 135.0F, False)

                Dim miColorBlend As Drawing2D.ColorBlend
                miColorBlend = New Drawing2D.ColorBlend

                ' Create an array of color and a corresponding array of
                ' positions.
                Dim miArrayColores(20) As Color
                Dim miArrayPosiciones(20) As Single

                ' Make the array of colors.
                miArrayColores(0) = colorFondo1
                ' The ramp colorFondo1 to colorFondo2 and back repeats, with colorFondo2 at
                ' indices 4, 10 and 16. Those indices sit at positions 0.2, 0.5 and 0.8, giving
                ' three dark bands.
                miArrayColores(1) = unColorMirlo
                miArrayColores(2) = unColorMirloClaro
                miArrayColores(3) = unColorMirloOscuro
                miArrayColores(4) = colorFondo2
                miArrayColores(5) = unColorMirloOscuro
                miArrayColores(6) = unColorMirloClaro
                miArrayColores(7) = unColorMirlo
                miArrayColores(8) = unColorMirloClaro
                miArrayColores(9) = unColorMirloOscuro
                miArrayColores(10) = colorFondo2
                miArrayColores(11) = unColorMirloOscuro
                miArrayColores(12) = unColorMirloClaro
                miArrayColores(13) = unColorMirlo
                miArrayColores(14) = unColorMirloClaro
                miArrayColores(15) = unColorMirloOscuro
                miArrayColores(16) = colorFondo2
                miArrayColores(17) = unColorMirloOscuro
                miArrayColores(18) = unColorMirloClaro
                miArrayColores(19) = unColorMirlo
                miArrayColores(20) = colorFondo1

                ' Stop i sits at i × 0.05, so the 21 stops are evenly spaced from 0 to 1.
                miArrayPosiciones(0) = 0.0F
                miArrayPosiciones(1) = 0.05F
                miArrayPosiciones(2) = 0.1F
                miArrayPosiciones(3) = 0.15F
                miArrayPosiciones(4) = 0.2F
                miArrayPosiciones(5) = 0.25F
                miArrayPosiciones(6) = 0.3F
                miArrayPosiciones(7) = 0.35F
                miArrayPosiciones(8) = 0.4F
                miArrayPosiciones(9) = 0.45F
                miArrayPosiciones(10) = 0.5F
                miArrayPosiciones(11) = 0.55F
                miArrayPosiciones(12) = 0.6F
                miArrayPosiciones(13) = 0.65F
                miArrayPosiciones(14) = 0.7F
                miArrayPosiciones(15) = 0.75F
                miArrayPosiciones(16) = 0.8F
                miArrayPosiciones(17) = 0.85F
                miArrayPosiciones(18) = 0.9F
                miArrayPosiciones(19) = 0.95F
                miArrayPosiciones(20) = 1.0F

                With miColorBlend
                    .Colors = miArrayColores
                    .Positions = miArrayPosiciones
                End With

                ' Use it as the brush's InterpolationColors array.
                miDegradadoLineal.InterpolationColors = miColorBlend
                miDegradadoLineal.GammaCorrection = bDegradado
                Return miDegradadoLineal

            Case tipoGradiente.Metal3
                ' Same diagonal setup as Metal2, but the stops alternate between the two input
                ' colours only.
                miDegradadoLineal = New LinearGradientBrush(miRectangulo, colorFondo1, colorFondo2, 135.0F, False)

                Dim miColorBlend As Drawing2D.ColorBlend
                miColorBlend = New Drawing2D.ColorBlend

                ' Create an array of color and a corresponding array of
                ' positions.
                Dim miArrayColores(20) As Color
                Dim miArrayPosiciones(20) As Single

                ' Make the array of colors.
                miArrayColores(0) = colorFondo1
                ' Alternating every 0.05 gives 20 segments, each blending fully from one colour to
                ' the other, which produces fine diagonal stripes.
                miArrayColores(1) = colorFondo2
                miArrayColores(2) = colorFondo1
                miArrayColores(3) = colorFondo2
                miArrayColores(4) = colorFondo1
                miArrayColores(5) = colorFondo2
                miArrayColores(6) = colorFondo1
                miArrayColores(7) = colorFondo2
                miArrayColores(8) = colorFondo1
                miArrayColores(9) = colorFondo2
                miArrayColores(10) = colorFondo1
                miArrayColores(11) = colorFondo2
                miArrayColores(12) = colorFondo1
                miArrayColores(13) = colorFondo2
                miArrayColores(14) = colorFondo1
                miArrayColores(15) = colorFondo2
                miArrayColores(16) = colorFondo1
                miArrayColores(17) = colorFondo2
                miArrayColores(18) = colorFondo1
                miArrayColores(19) = colorFondo2
                miArrayColores(20) = colorFondo1

                miArrayPosiciones(0) = 0.0F
                miArrayPosiciones(1) = 0.05F
                miArrayPosiciones(2) = 0.1F
                miArrayPosiciones(3) = 0.15F
                miArrayPosiciones(4) = 0.2F
                miArrayPosiciones(5) = 0.25F
                miArrayPosiciones(6) = 0.3F
                miArrayPosiciones(7) = 0.35F
                miArrayPosiciones(8) = 0.4F
                miArrayPosiciones(9) = 0.45F
                miArrayPosiciones(10) = 0.5F
                miArrayPosiciones(11) = 0.55F
                miArrayPosiciones(12) = 0.6F
                miArrayPosiciones(13) = 0.65F
                miArrayPosiciones(14) = 0.7F
                miArrayPosiciones(15) = 0.75F
                miArrayPosiciones(16) = 0.8F
                miArrayPosiciones(17) = 0.85F
                miArrayPosiciones(18) = 0.9F
                miArrayPosiciones(19) = 0.95F
                miArrayPosiciones(20) = 1.0F

                With miColorBlend
                    .Colors = miArrayColores
                    .Positions = miArrayPosiciones
                End With

                ' Use it as the brush's InterpolationColors array.
                miDegradadoLineal.InterpolationColors = miColorBlend
                miDegradadoLineal.GammaCorrection = bDegradado
                Return miDegradadoLineal


            ' Metal4 is a path gradient built separately in devuelveMetal4.
            Case tipoGradiente.Metal4

                Return devuelveMetal4(miRectangulo, mGradiente, colorFondo1, colorFondo2, bDegradado)

            ' A path gradient over the rectangle whose 11 stops run from the boundary (position 0)
            ' to the centre (position 1). colorFondo1 rims the edge and colorFondo2 fills the
            ' centre.
            Case tipoGradiente.Metal5

                Dim miPath As Drawing2D.GraphicsPath
                miPath = New Drawing2D.GraphicsPath
                ' The path uses miRectangulo's own coordinates, so no translation is needed here,
                ' unlike the shape branch of devuelveBrocha.
                miPath.AddRectangle(miRectangulo)
                Dim miDegradadoNoLineal As New PathGradientBrush(miPath)

                Dim miColorBlend As Drawing2D.ColorBlend
                miColorBlend = New Drawing2D.ColorBlend
                With miColorBlend
                    .Colors = New Color() {colorFondo1, unColorMirloOscuro, unColorMirloClaro, unColorMirlo, unColorMirloClaro, unColorMirloOscuro, unColorMirloClaro, unColorMirlo, unColorMirloClaro, unColorMirloOscuro, colorFondo2}
                    .Positions = New Single() {0.0F, 0.15F, 0.2F, 0.3F, 0.4F, 0.5F, 0.6F, 0.7F, 0.8F, 0.85F, 1.0F}
                End With
                miDegradadoNoLineal.InterpolationColors = miColorBlend
                Return miDegradadoNoLineal

            ' These five values all produce a rectangle-sized bitmap from devuelveTramaTrans,
            ' tiled as a texture.
            Case tipoGradiente.Transparente_vertical, tipoGradiente.Transparente_horizontal, tipoGradiente.Transparente_horizontal_pulsado,
                    tipoGradiente.Velo_vertical, tipoGradiente.Velo_horizontal

                Dim bConAgua As Boolean
                ' True only for the three Transparente values, which turns on the highlight band
                ' in devuelveTramaTrans.
                bConAgua = mGradiente = tipoGradiente.Transparente_horizontal Or mGradiente = tipoGradiente.Transparente_vertical _
                            Or mGradiente = tipoGradiente.Transparente_horizontal_pulsado

                ' A horizontal style gets a Vertical gradient mode, because its colour bands lie
                ' horizontally and the colour changes from top to bottom. Vertical styles take the
                ' opposite mode.
                Select Case mGradiente
                    Case tipoGradiente.Transparente_horizontal, tipoGradiente.Transparente_horizontal_pulsado,
                          tipoGradiente.Velo_horizontal

                        modoDegradado = LinearGradientMode.Vertical

                    Case tipoGradiente.Transparente_vertical, tipoGradiente.Velo_vertical

                        modoDegradado = LinearGradientMode.Horizontal

                    Case Else
                        modoDegradado = LinearGradientMode.Vertical
                End Select
                Dim miMapaBits As System.Drawing.Bitmap
                ' Every call uses a corner size of 10 and no shadow. The pulsado state changes the
                ' veil to LemonChiffon and shrinks the highlight rectangle by 10 instead of 5.
                If mGradiente = tipoGradiente.Transparente_horizontal_pulsado Then

                    miMapaBits = devuelveTramaTrans(miRectangulo, colorFondo1, colorFondo2, modoDegradado, 10, False, bConAgua, Color.LemonChiffon, -10)
                Else
                    miMapaBits = devuelveTramaTrans(miRectangulo, colorFondo1, colorFondo2, modoDegradado, 10, False, bConAgua, Color.White, -5)
                End If
                Dim miImagen As TextureBrush
                ' The bitmap is as large as the rectangle, so tiling only repeats it beyond the
                ' rectangle's size.
                miImagen = New TextureBrush(miMapaBits, Drawing2D.WrapMode.Tile)
                Return miImagen

            Case tipoGradiente.Madera_1

                ' The height comes from the rectangle, while the width is fixed at 400 pixels.
                Dim miMapaBits As System.Drawing.Bitmap = New Bitmap(400, CInt(miRectangulo.Height))
                Dim miGrafico As Graphics = Graphics.FromImage(miMapaBits)
                Dim miDegradadoMadera As Drawing2D.LinearGradientBrush
                With miGrafico
                    .Clear(colorFondo2)
                    Dim p1 As New Point(0, 0)
                    Dim s1 As New Size(100, 10)
                    Dim r As New Rectangle(p1, s1)
                    ' A gradient defined on a 100-pixel-wide rectangle repeats beyond it, so the
                    ' 400-pixel bitmap shows four colorFondo1-to-colorFondo2 grain bands.
                    miDegradadoMadera = New Drawing2D.LinearGradientBrush(r, _
                            colorFondo1, colorFondo2, Drawing2D.LinearGradientMode.Horizontal)
                    miDegradadoMadera.GammaCorrection = bDegradado
                    ' Only the part of the bitmap overlapping miRectangulo is painted; the rest
                    ' keeps the colorFondo2 from Clear.
                    .FillRectangle(miDegradadoMadera, miRectangulo)
                End With
                ' The texture is created before the gradient brush and the Graphics are disposed.
                Dim miImagen As New TextureBrush(miMapaBits, Drawing2D.WrapMode.Tile)
                miDegradadoMadera.Dispose()
                miGrafico.Dispose()
                Return miImagen

            ' Both water styles draw a fixed 200x100 bitmap, independent of the rectangle size.
            Case tipoGradiente.Agua_1, tipoGradiente.Agua_2

                Dim miMapaBits As System.Drawing.Bitmap
                If mGradiente = tipoGradiente.Agua_1 Then
                    miMapaBits = devuelveTramaGotas(New Rectangle(New Point(0, 0), New Size(200, 100)), colorFondo1, colorFondo2, bDegradado)
                Else
                    miMapaBits = devuelveTramaGotas2(New Rectangle(New Point(0, 0), New Size(200, 100)), colorFondo1, colorFondo2, bDegradado)
                End If
                ' TileFlipX mirrors every other tile horizontally, so drops cut at the right edge
                ' meet their mirror image rather than a hard seam.
                Dim miImagen As New TextureBrush(miMapaBits, Drawing2D.WrapMode.TileFlipX)
                miMapaBits.Dispose()
                Return miImagen

            Case Else
                Return New SolidBrush(colorFondo1)
        End Select
    End Function

    ''' <summary>
    ''' Draws one tile of a stone or letter pattern; the tile is tam wide and half as tall, and all
    ''' strokes use colorFondo1 on a colorFondo2 background.
    ''' </summary>
    Private Function devuelveTrama(ByVal mGradiente As tipoGradiente, ByVal colorFondo1 As Color, ByVal colorFondo2 As Color, ByVal nTam As Single) As Bitmap

        ' For nTam 20: tam 20, mitad 10, miniTamanyo 5 and miniMiniTamanyo 1.25, giving a 20x10
        ' bitmap.
        Dim tam As Integer = CInt(Math.Round(nTam))
        Dim mitad As Single = tam / 2
        Dim miniTamanyo As Single = tam / 4
        Dim miniMiniTamanyo As Single = tam / 16
        Dim miFuente As New Font("Courier", miniTamanyo)
        ' Every later coordinate is a multiple of tam/16, so the pattern keeps its proportions at
        ' any nTam.
        Dim miMapaBits As New System.Drawing.Bitmap(tam, CInt(Math.Round(mitad)))
        Dim miGrafico As Graphics = Graphics.FromImage(miMapaBits)

        'Para escribir letras y hacer figuras
        Dim miBrocha As Brush = New SolidBrush(colorFondo1)
        Dim miLapiz As Pen = New Pen(colorFondo1, 1)

        ' The background colour is laid first, and every stroke afterwards uses colorFondo1.
        miGrafico.Clear(colorFondo2)
        Dim mmGradiente As Integer = CInt(mGradiente)
        Dim nSobre As Integer

        ' Only codes of 200 and above draw anything; 151-199 return a plain colorFondo2 tile.
        Select Case mmGradiente
            Case Is >= 200 ' Tramas de imágenes

                If mmGradiente < 500 Then ' 200-499

                    ' Lines at y = 0 and y = tam/4 split the tile into two courses; for tam 20
                    ' they fall at 0 and 5 in a 10-high tile.
                    miGrafico.DrawLine(miLapiz, 0, 0, tam, 0)
                    miGrafico.DrawLine(miLapiz, 0, miniTamanyo, tam, miniTamanyo)

                    ' Brick joints sit at 6/16 and 14/16 of the width in the upper course and at
                    ' 2/16 and 10/16 in the lower one. For tam 20, that is 7.5 and 17.5 against
                    ' 2.5 and 12.5, a half-brick stagger of 5.
                    If mmGradiente < 250 Then
                        miGrafico.DrawLine(miLapiz, 6 * miniMiniTamanyo, 0, 6 * miniMiniTamanyo, miniTamanyo)
                        miGrafico.DrawLine(miLapiz, 14 * miniMiniTamanyo, 0, 14 * miniMiniTamanyo, miniTamanyo)
                        miGrafico.DrawLine(miLapiz, 2 * miniMiniTamanyo, miniTamanyo, 2 * miniMiniTamanyo, mitad)
                        miGrafico.DrawLine(miLapiz, 10 * miniMiniTamanyo, miniTamanyo, 10 * miniMiniTamanyo, mitad)
                    ElseIf mmGradiente < 300 Then
                        miGrafico.DrawLine(miLapiz, 7 * miniMiniTamanyo, 0, 5 * miniMiniTamanyo, miniTamanyo)
                        miGrafico.DrawLine(miLapiz, 15 * miniMiniTamanyo, 0, 13 * miniMiniTamanyo, miniTamanyo)
                        miGrafico.DrawLine(miLapiz, 3 * miniMiniTamanyo, miniTamanyo, 1 * miniMiniTamanyo, mitad)
                        miGrafico.DrawLine(miLapiz, 11 * miniMiniTamanyo, miniTamanyo, 9 * miniMiniTamanyo, mitad)
                    End If

                    ' The last two digits modulo 50 choose the overlay symbol, independent of the
                    ' joint style.
                    nSobre = mmGradiente Mod 50

                    ' The tile's sixteenth is passed as the spacing unit, so symbols land on the
                    ' same grid as the joints.
                    devuelveTramaAuxSobrecarga(miGrafico, nSobre, miniMiniTamanyo, miBrocha, miLapiz, miFuente)

                ElseIf mmGradiente < 600 Then ' Letras 500-599

                    ' In the 500-599 band, the offset from 500 selects the symbol directly, so 551
                    ' gives 51, the "+" character.
                    nSobre = mmGradiente - 500
                    devuelveTramaAuxSobrecarga(miGrafico, nSobre, miniMiniTamanyo, miBrocha, miLapiz, miFuente)

                Else
                    ' Trama de letras 600 en adelante
                    miGrafico.DrawLine(miLapiz, 0, 0, nTam, 0)
                    ' From 600 up, only two horizontal lines are drawn, at y 0 and at nTam/2.
                    miGrafico.DrawLine(miLapiz, 0, nTam / 2, nTam, nTam / 2)
                End If

        End Select

        ' The tile is returned for devuelveBrocha to wrap in a TextureBrush.
        Return miMapaBits

    End Function
    ''' <summary>
    ''' Maps a symbol number either to a character for devuelveTramaAuxLetra or to a shape code and
    ''' size for devuelveTramaAuxPath. Numbers not listed, such as 0, draw nothing.
    ''' </summary>
    Private Sub devuelveTramaAuxSobrecarga(ByRef g As Graphics, ByVal nSobre As Integer, ByVal nEspa As Single,
                                           ByVal miBrocha As Brush, ByVal miLapiz As Pen, ByVal miFuente As Font)

        Dim sLetra As String
        ' The default symbol size is two spacing units, 2.5 pixels when nEspa is 1.25; some cases
        ' reduce it to one unit.
        Dim nTamSimb As Single = 2 * nEspa
        Dim nSimb As Integer = 0
        sLetra = ""

        Select Case nSobre

            ' Case 1 is the only shape case that keeps the brush, so its circles come out filled.
            Case 1
                nSimb = 1
                nTamSimb = nEspa
            Case 2
                sLetra = "-"
            Case 3
                sLetra = "o"
            Case 4
                nSimb = 5
                ' Clearing the local brush makes the shape drawn in outline only, using the pen.
                miBrocha = Nothing
            Case 5
                nSimb = 1
                miBrocha = Nothing
                nTamSimb = nEspa
            Case 6
                nSimb = 10
                miBrocha = Nothing
            Case 7
                nSimb = 2
                miBrocha = Nothing
            Case 8
                nSimb = 9
                miBrocha = Nothing
            Case 9
                nSimb = 3
                miBrocha = Nothing
            Case 10
                nSimb = 11
                miBrocha = Nothing
            Case 20
                nSimb = 7
                miBrocha = Nothing
            Case 21
                sLetra = "v"
            Case 31
                nSimb = 4
                miBrocha = Nothing
            Case 32
                nSimb = 6
                miBrocha = Nothing
                ' Cases 32 and 33 both draw a horizontal dash, one spacing unit long or three
                ' units long.
                nTamSimb = nEspa * 1

            Case 33
                nSimb = 6
                miBrocha = Nothing
                nTamSimb = nEspa * 3
            Case 34
                nSimb = 8
                miBrocha = Nothing
            Case 51
                sLetra = "+"
            Case 52
                sLetra = "x"
            Case 53
                sLetra = "."

        End Select

        ' A character takes priority over a shape; when neither was set, the tile keeps only its
        ' lines.
        If sLetra <> "" Then
            devuelveTramaAuxLetra(g, nEspa, miBrocha, miFuente, sLetra)
        ElseIf nSimb > 0 Then
            devuelveTramaAuxPath(g, nEspa, miBrocha, miLapiz, nTamSimb, nSimb)
        End If

    End Sub

    Private Sub devuelveTramaAuxLetra(ByRef g As Graphics, ByVal nEspa As Single, ByVal miBrocha As Brush,
                                      ByVal miFuente As Font, ByVal sLetra As String)

        ' Salgo si se ha seleccionado lienzo como brocha
        If Not miBrocha Is Nothing Then

            Dim x, y As Single

            ' The text origin is pulled back by 65% of the glyph height and 45% of its width, so
            ' the character sits roughly centred on the grid point.
            y = 2 * nEspa - CSng(g.MeasureString(sLetra, miFuente).Height * 0.65)
            x = 2 * nEspa - CSng(g.MeasureString(sLetra, miFuente).Width * 0.45)
            g.DrawString(sLetra, miFuente, miBrocha, x, y)
            x = 10 * nEspa - CSng(g.MeasureString(sLetra, miFuente).Width * 0.45)
            g.DrawString(sLetra, miFuente, miBrocha, x, y)
            y = 6 * nEspa - CSng(g.MeasureString(sLetra, miFuente).Height * 0.65)
            x = 6 * nEspa - CSng(g.MeasureString(sLetra, miFuente).Width * 0.45)
            g.DrawString(sLetra, miFuente, miBrocha, x, y)
            x = 14 * nEspa - CSng(g.MeasureString(sLetra, miFuente).Width * 0.45)
            g.DrawString(sLetra, miFuente, miBrocha, x, y)
        End If

    End Sub
    ''' <summary>
    ''' Stamps the symbol at (2,2), (10,2), (6,6) and (14,6) in spacing units; the second row is
    ''' shifted half a period. With nEspa 1.25, the centres are (2.5,2.5), (12.5,2.5), (7.5,7.5) and
    ''' (17.5,7.5) inside a 20x10 tile.
    ''' </summary>
    Private Sub devuelveTramaAuxPath(ByRef g As Graphics, ByVal nEspa As Single, ByVal miBrocha As Brush,
                                      ByVal miLapiz As Pen, ByVal nTam As Single, ByVal nSimb As Integer)

        Dim x, y As Single
        y = 2 * nEspa
        x = 2 * nEspa
        simbolo2Path(g, nSimb, x, y, nTam, miBrocha, miLapiz)
        x = 10 * nEspa
        simbolo2Path(g, nSimb, x, y, nTam, miBrocha, miLapiz)
        y = 6 * nEspa
        x = 6 * nEspa
        simbolo2Path(g, nSimb, x, y, nTam, miBrocha, miLapiz)
        x = 14 * nEspa
        simbolo2Path(g, nSimb, x, y, nTam, miBrocha, miLapiz)

    End Sub

    ''' <summary>
    ''' Draws one symbol centred on (nXX,nYY) with nTam as its overall size. A missing brush skips
    ''' the fill and a missing pen skips the outline for the closed shapes.
    ''' </summary>
    Private Sub simbolo2Path(ByRef g As Graphics, ByVal nSimb As Integer, ByVal nXX As Single, ByVal nYY As Single,
                             ByVal nTam As Single, ByVal miBrocha As Brush, ByVal miLapiz As Pen)

        Dim i As Integer
        Dim nEscala As Single
        ' nMitad is the distance from the centre to each edge of the symbol.
        Dim nMitad As Single = nTam / 2
        Dim nPuntos As Integer
        ' The array starts with one element, and only shapes that rebuild it reach the path
        ' drawing at the end.
        Dim misPuntos(0) As PointF
        Dim miPath As Drawing2D.GraphicsPath

        Select Case nSimb
            Case 1 ' Círculo
                If Not miBrocha Is Nothing Then
                    g.FillEllipse(miBrocha, nXX - nMitad, nYY - nMitad, nTam, nTam)
                End If
                If Not miLapiz Is Nothing Then
                    g.DrawEllipse(miLapiz, nXX - nMitad, nYY - nMitad, nTam, nTam)
                End If

            Case 2 ' Triángulo
                nPuntos = 3
                ' Four points are used for a triangle because the last repeats the first to close
                ' the outline.
                ReDim misPuntos(nPuntos)
                misPuntos(0).X = nXX - nMitad
                misPuntos(0).Y = nYY + nMitad
                misPuntos(1).X = nXX + nMitad
                misPuntos(1).Y = nYY + nMitad
                misPuntos(2).X = nXX
                misPuntos(2).Y = nYY - nMitad
                misPuntos(3).X = nXX - nMitad
                misPuntos(3).Y = nYY + nMitad

            Case 3 ' Cuadrado
                If Not miBrocha Is Nothing Then
                    g.FillRectangle(miBrocha, nXX - nMitad, nYY - nMitad, nTam, nTam)
                End If
                If Not miLapiz Is Nothing Then
                    g.DrawRectangle(miLapiz, nXX - nMitad, nYY - nMitad, nTam, nTam)
                End If

            Case 4 ' Rectángulo
                If Not miBrocha Is Nothing Then
                    g.FillRectangle(miBrocha, nXX - nTam, nYY - nMitad, 2 * nTam, nTam)
                End If
                If Not miLapiz Is Nothing Then
                    g.DrawRectangle(miLapiz, nXX - nTam, nYY - nMitad, 2 * nTam, nTam)
                End If

            Case 5 ' Hexágono
                nPuntos = 6
                ' Seven points with the last repeating the first. The vertical half-extent is
                ' nMitad/1.1, so the hexagon is slightly flatter than it is wide.
                ReDim misPuntos(nPuntos)
                misPuntos(0).X = nXX - nMitad
                misPuntos(0).Y = nYY
                misPuntos(1).X = nXX - nMitad / 2
                misPuntos(1).Y = nYY - nMitad / 1.1
                misPuntos(2).X = nXX + nMitad / 2
                misPuntos(2).Y = nYY - nMitad / 1.1
                misPuntos(3).X = nXX + nMitad
                misPuntos(3).Y = nYY
                misPuntos(4).X = nXX + nMitad / 2
                misPuntos(4).Y = nYY + nMitad / 1.1
                misPuntos(5).X = nXX - nMitad / 2
                misPuntos(5).Y = nYY + nMitad / 1.1
                misPuntos(6).X = nXX - nMitad
                misPuntos(6).Y = nYY

            Case 6 ' Recta horizontal
                ' The open line shapes use only the pen, and every caller passes one.
                g.DrawLine(miLapiz, nXX + nMitad, nYY, nXX - nMitad, nYY)

            Case 7 ' Cruz
                g.DrawLine(miLapiz, nXX - nMitad, nYY, nXX + nMitad, nYY)
                g.DrawLine(miLapiz, nXX, nYY + nMitad, nXX, nYY - nMitad)

            Case 8 ' Aspa
                g.DrawLine(miLapiz, nXX - nMitad, nYY + nMitad, nXX + nMitad, nYY - nMitad)
                g.DrawLine(miLapiz, nXX - nMitad, nYY - nMitad, nXX + nMitad, nYY + nMitad)

            Case 9 ' Uve invertida
                g.DrawLine(miLapiz, nXX - nMitad, nYY + nMitad, nXX, nYY - nMitad)
                g.DrawLine(miLapiz, nXX + nMitad, nYY + nMitad, nXX, nYY - nMitad)

            Case 10 ' Espiral
                nPuntos = 16
                ' Seventeen hand-placed points in a grid of about 16 units trace the spiral, and
                ' they are scaled afterwards.
                ReDim misPuntos(nPuntos)
                i = 0
                misPuntos(0).X = 0
                misPuntos(0).Y = 0
                i = i + 1
                misPuntos(i).X = -1
                misPuntos(i).Y = -2
                i = i + 1
                misPuntos(i).X = -3
                misPuntos(i).Y = -2
                i = i + 1
                misPuntos(i).X = -4
                misPuntos(i).Y = 0
                i = i + 1
                misPuntos(i).X = -3
                misPuntos(i).Y = 3
                i = i + 1
                misPuntos(i).X = 0
                misPuntos(i).Y = 5
                i = i + 1
                misPuntos(i).X = 2
                misPuntos(i).Y = 4
                i = i + 1
                misPuntos(i).X = 3
                misPuntos(i).Y = 3
                i = i + 1
                misPuntos(i).X = 3
                misPuntos(i).Y = -2
                i = i + 1
                misPuntos(i).X = 2
                misPuntos(i).Y = -5
                i = i + 1
                misPuntos(i).X = -1
                misPuntos(i).Y = -7
                i = i + 1
                misPuntos(i).X = -4
                misPuntos(i).Y = -6
                i = i + 1
                misPuntos(i).X = -7
                misPuntos(i).Y = -4
                i = i + 1
                misPuntos(i).X = -8
                misPuntos(i).Y = -1
                i = i + 1
                misPuntos(i).X = -7
                misPuntos(i).Y = 3
                i = i + 1
                misPuntos(i).X = -5
                misPuntos(i).Y = 6
                i = i + 1
                misPuntos(i).X = 0
                misPuntos(i).Y = 8

                ' Escalo y traslado los puntos
                nEscala = nTam / 16
                For i = 0 To nPuntos
                    ' Adding 8 shifts the grid to start at zero, and the negated Y turns the
                    ' grid's upward axis into screen coordinates. With nTam 2.5, point (0,0) lands
                    ' at (nXX, nYY - 2.5).
                    misPuntos(i).X = nEscala * (misPuntos(i).X + 8) + (nXX - nMitad)
                    misPuntos(i).Y = -nEscala * (misPuntos(i).Y + 8) + (nYY - nMitad)
                Next

            Case 11 ' Te invertida
                g.DrawLine(miLapiz, nXX + nMitad, nYY, nXX - nMitad, nYY)
                g.DrawLine(miLapiz, nXX, nYY, nXX, nYY - nMitad)

        End Select

        ' Only the triangle, hexagon and spiral enlarge the array, so only they are drawn as a
        ' path here.
        If misPuntos.Length > 1 Then
            miPath = New Drawing2D.GraphicsPath
            ' AddLines joins the points in order, and FillPath fills the figure as if closed.
            miPath.AddLines(misPuntos)
            If Not miBrocha Is Nothing Then
                g.FillPath(miBrocha, miPath)
            End If
            If Not miLapiz Is Nothing Then
                g.DrawPath(miLapiz, miPath)
            End If
        End If

    End Sub


    ''' <summary>
    ''' Paints a rounded rectangle the size of the rectangle, with a linear gradient from
    ''' colorFondo1 to the veil colour on a colorFondo2 background. It can add an offset shadow
    ''' beneath and a fading highlight band on top.
    ''' </summary>
    Private Function devuelveTramaTrans(ByVal miRectangulo As RectangleF, ByVal colorFondo1 As Color, ByVal colorFondo2 As Color,
                              ByVal queGradiente As Drawing2D.LinearGradientMode, ByVal nTam As Integer, ByVal bConSombra As Boolean,
                              ByVal bConAgua As Boolean, ByVal colorVelo As Color, ByVal nInfla As Integer) As Bitmap

        Dim miDegradadoLineal As Drawing2D.LinearGradientBrush

        ' rd is the shadow's offset in pixels along both axes.
        Dim rd As Integer = 8

        ' With nMarc at 0, the button rectangle below covers the whole bitmap.
        Dim nMarc = 0
        ' Creo el trozo del botón con los colores de relleno
        Dim miMapaBits As New Bitmap(CInt(miRectangulo.Width), CInt(miRectangulo.Height))

        Dim miGrafico As Graphics

        miGrafico = Graphics.FromImage(miMapaBits)
        miGrafico.Clear(colorFondo2)

        ' activate anti-aliasing for this graphics instance
        ' - removes jagged edges and creates smoother image
        miGrafico.SmoothingMode = Drawing2D.SmoothingMode.AntiAlias

        ' Añado un grosor mínimo de borde para evitar puntos negros
        Dim miboton As Rectangle = New Rectangle(nMarc, nMarc, miRectangulo.Width - 0 * nMarc - nMarc, miRectangulo.Height - 0 * nMarc - nMarc)

        ' nTam is the size of each corner arc's bounding square; the callers in this module pass
        ' 10.
        Dim miPath As Drawing2D.GraphicsPath = GetPath(miboton, nTam)

        ' ----------------------------------------- Dibujo en el gráfico el mapa de bits

        ' Forma degradada

        If queGradiente = Drawing2D.LinearGradientMode.Vertical Then
            ' The gradient ends 6 pixels past the shape, so the far edge stops slightly short of
            ' the pure veil colour; for a height of 30, it spans 36 pixels.
            miDegradadoLineal = New Drawing2D.LinearGradientBrush( _
                    New Point(0, 0), New Point(0, miboton.Height + 6), colorFondo1, colorVelo)
        Else
            miDegradadoLineal = New Drawing2D.LinearGradientBrush( _
                New Point(0, 0), New Point(miboton.Width + 6, 0), colorFondo1, colorVelo)
        End If

        ' Con sombra
        If bConSombra Then

            ' The shadow is a copy of the shape shifted by rd, with a dark centre fading to white.
            ' It is filled before the main shape so the shape covers most of it. The calls in
            ' devuelveBrochaArte pass False.
            Dim miPath2 As Drawing2D.GraphicsPath
            Dim miboton2 As Rectangle

            ' ----------------------------------------- Dibujo la sombra
            miboton2 = miboton
            miboton2.Offset(rd, rd)
            miPath2 = GetPath(miboton2, 20)
            Dim myPathGB2 As PathGradientBrush = New PathGradientBrush(miPath2)

            ' Propiedades: color de fondo de los bordes
            myPathGB2.CenterColor = ControlPaint.DarkDark(Color.Silver)
            myPathGB2.SurroundColors = New Color() {Color.White}
            ' Dibujo la sombra utilizando ese degradado
            miGrafico.FillPath(myPathGB2, miPath2)
        End If
        ' The main shape is filled after any shadow, so it stays on top.
        miGrafico.FillPath(miDegradadoLineal, miPath)

        'Figuras
        If bConAgua Then
            ' The band starts from the shape inflated by nInfla; a negative value moves every side
            ' inward, for example by 5 pixels for -5.
            Dim miRectangulo2 As Rectangle
            Dim miPath2 As Drawing2D.GraphicsPath

            miRectangulo2 = miboton
            miRectangulo2.Inflate(nInfla, nInfla)

            If queGradiente = Drawing2D.LinearGradientMode.Vertical Then
                ' Only one dimension of the band is replaced, using fMax with 15 and a fifth of
                ' the rectangle's size, so the band hugs the top or the left edge.
                miRectangulo2.Height = CInt(funGene.funMates.fMax(15, miRectangulo.Height / 5))
            Else
                miRectangulo2.Width = CInt(funGene.funMates.fMax(15, miRectangulo.Width / 5))
            End If
            miPath2 = GetPath(miRectangulo2, nTam)
            ' The band runs from an opaque to a fully transparent veil colour along the same axis
            ' as the main gradient, so it fades out toward the shape's interior.
            Dim miDegradadoLineal2 As Drawing2D.LinearGradientBrush
            miDegradadoLineal2 = New Drawing2D.LinearGradientBrush( _
                    miRectangulo2, Color.FromArgb(255, colorVelo), Color.FromArgb(0, colorVelo), queGradiente)
            miGrafico.FillPath(miDegradadoLineal2, miPath2)

        End If

        Return miMapaBits

    End Function
    ''' <summary>Función que crea un bitmap para un fondo con gotas</summary>
    ''' <param name="miRectangulo">Rectángulo que indica las dimensiones donde se inscribe el gradiente.</param>
    ''' <param name="colorFondo1">Primer color de fondo</param>
    ''' <param name="colorFondo2">Segundo color de fondo</param>
    ''' <param name="bCalidad">Calidad de dibujo. Si no hay calidad el antialiasing no funciona</param>
    ''' <returns>Devuelve un Bitmap</returns>
    ''' <remarks>
    ''' <seealso>funGDI.CalidadDibujo</seealso>
    ''' </remarks>
    Private Function devuelveTramaGotas(ByVal miRectangulo As RectangleF, ByVal colorFondo1 As Color, ByVal colorFondo2 As Color, ByVal bCalidad As Boolean) As Bitmap
        ' Callers pass a 200x100 rectangle, so the coordinates in the worked examples below use
        ' those sizes.
        Dim miMapaBits As New System.Drawing.Bitmap(CInt(miRectangulo.Width), CInt(miRectangulo.Height))
        Dim miGráfico As Graphics = Graphics.FromImage(miMapaBits)

        ' ---------------- Calidad del dibujo ----------------

        miGráfico.Clear(colorFondo2)

        ' The quality level passed to funGDI.CalidadDibujo is 2 when bCalidad is set and 1
        ' otherwise.
        If bCalidad Then
            funGDI.CalidadDibujo(miGráfico, 2)
        Else
            funGDI.CalidadDibujo(miGráfico, 1)
        End If

        ' Dibujo los rebordes
        miGráfico.DrawRectangle(New Pen(colorFondo2), 1, 1, miRectangulo.Width - 2, miRectangulo.Height - 2)

        ' ----------------------------------------- Dibujo en el gráfico el mapa de bits

        Dim miGraphicsPath As Drawing2D.GraphicsPath
        ' Sizes are truncated into Integer variables; for 200x100, the first background drop is
        ' 100x40 at (3,5).
        Dim x As Integer = miRectangulo.Width * 0.5
        Dim y As Integer = miRectangulo.Height * 0.4

        ' BACKGROUND ELEMENTS
        devuelveTramaGotasAux(miGráfico, colorFondo1, colorFondo2, 3, 5, x, y)

        ' just a small one
        x = miRectangulo.Width * 0.35
        y = miRectangulo.Height * 0.25
        ' The small drop is 70x25 at x = 200 - 35 = 165, so part of it lies beyond the right edge
        ' of the bitmap.
        devuelveTramaGotasAux(miGráfico, colorFondo1, colorFondo2, CInt(miRectangulo.Width - x / 2), 5, x, y)

        Dim vertOffset As Integer

        ' ------------ GRADIENTE MAYOR

        x = miRectangulo.Width * 0.75
        ' The main drop is 150x60, placed at x1 = 200 - 150 - 3 = 47 and y1 = 100 - 60 - 5 = 35, 3
        ' and 5 pixels from the bottom-right corner.
        y = miRectangulo.Height * 0.6

        Dim x1 As Integer = miRectangulo.Width - x - 3
        Dim y1 As Integer = miRectangulo.Height - y - 5
        miGraphicsPath = New Drawing2D.GraphicsPath()

        miGraphicsPath.AddEllipse(x1, y1, x, y)

        Dim myPGB01 As PathGradientBrush = New PathGradientBrush(miGraphicsPath)
        myPGB01.CenterColor = colorFondo1
        myPGB01.SurroundColors = New Color() {colorFondo2}
        ' optional, but easy way to add some balance
        myPGB01.SetBlendTriangularShape(0.5F, 1.0F)

        ' With SetBlendTriangularShape(0.5, 1), the centre colour peaks halfway in from the edge.
        miGráfico.FillPath(myPGB01, miGraphicsPath)

        ' Four concentric outlines are inset by 5, 10, 15 and 20 pixels on each side of the main
        ' drop.
        For I As Integer = 5 To 20 Step 5
            miGráfico.DrawEllipse(New Pen(colorFondo1), _
                x1 + I, y1 + I, x - I * 2, y - I * 2)
        Next I

        ' MENORES

        x = miRectangulo.Width * 0.2
        ' The minor drops are 40x15, placed at (3,55) and (150,30).
        y = miRectangulo.Height * 0.15

        devuelveTramaGotasAux(miGráfico, colorFondo1, colorFondo2, 3, CInt(miRectangulo.Height - 3 * y), x, y)

        devuelveTramaGotasAux(miGráfico, colorFondo1, colorFondo2, CInt(miRectangulo.Width * 0.75), CInt(miRectangulo.Height * 0.3), x, y)
        x = miRectangulo.Width * 0.18
        y = miRectangulo.Height * 0.14

        ' The next drops are 36x14 at (130,10), then 30x12 at (90,1) and at the origin.
        devuelveTramaGotasAux(miGráfico, colorFondo1, colorFondo2, CInt(miRectangulo.Width * 0.65), CInt(miRectangulo.Height * 0.1), x, y)

        x = miRectangulo.Width * 0.15
        y = miRectangulo.Height * 0.12

        devuelveTramaGotasAux(miGráfico, colorFondo1, colorFondo2, CInt(miRectangulo.Width * 0.45), CInt(miRectangulo.Height * 0.01), x, y)
        devuelveTramaGotasAux(miGráfico, colorFondo1, colorFondo2, CInt(miRectangulo.Width * 0), CInt(miRectangulo.Height * 0), x, y)

        ' --------------------------------------------------
        ' non-Gaussian shadow
        ' --------------------------------------------------

        x = miRectangulo.Width * 0.75
        ' These values repeat the main drop's box; x1 then moves to its horizontal centre, 47 + 75
        ' = 122.
        y = miRectangulo.Height * 0.6

        x1 = miRectangulo.Width - x - 3
        y1 = miRectangulo.Height - y - 5
        x1 = x1 + x / 2
        ' For height 100, nEscala is 10, so the loop below spaces its ellipses 18 pixels apart: at
        ' 0, 18, 36 and 54.
        Dim nEscala As Single = miRectangulo.Height / 10
        ' The first trail ellipse is 8% of the drop's height: 60 × 0.08 = 4.8, stored as 5 in the
        ' Integer y.
        y = y * 0.08
        Dim wid As Integer = y

        ' Four passes draw a column of growing ellipses above the centre of the main drop.
        For vertOffset = 0 To 3

            y1 = (nEscala + 8) * vertOffset
            miGráfico.FillEllipse(New SolidBrush(colorFondo1), New RectangleF(x1 - wid / 2, y1, wid, y))

            ' --- remove overdrawn line top/bottom ----
            Dim rctTB As New RectangleF(x1 - y * 0.25, y1, y / 2, y / 2)

            ' A smaller ellipse in the background colour, half the current height, is drawn over
            ' the top of each one and outlined, leaving a hollow, ring-like top.
            miGráfico.FillEllipse(New SolidBrush(colorFondo2), rctTB)
            miGráfico.DrawEllipse(New Pen(colorFondo1), rctTB)

            ' adjust values for each pass
            y = y * 1.3
            ' Height grows by 1.3 and width by 1.4 per pass, both rounded to whole pixels because
            ' they are Integer.
            wid = wid * 1.4

        Next
        miGraphicsPath.Dispose()
        ' ------------------------------
        miGráfico.Dispose()
        Return miMapaBits

    End Function
    ''' <summary>
    ''' Paints one drop: an elliptic path gradient from colorFondo1 at the centre to colorFondo2 at
    ''' the rim, plus three outlines inset by 3, 6 and 9 pixels.
    ''' </summary>
    Private Sub devuelveTramaGotasAux(ByVal G As Graphics, ByVal colorFondo1 As Color, ByVal colorFondo2 As Color, ByVal x1 As Single, ByVal y1 As Single, ByVal wid As Single, ByVal hgt As Single)

        Dim pth As Drawing2D.GraphicsPath = New Drawing2D.GraphicsPath
        pth.AddEllipse(x1, y1, wid, hgt)

        Dim pth_grad As PathGradientBrush = New PathGradientBrush(pth)
        pth_grad.CenterColor = colorFondo1
        pth_grad.SurroundColors = New Color() {colorFondo2}
        ' Triangular blend with focus 0.5, so the centre colour is strongest halfway between the
        ' rim and the centre.
        pth_grad.SetBlendTriangularShape(0.5)
        G.FillPath(pth_grad, pth)

        ' draw the outline
        Dim cnt As Integer
        ' Each outline shrinks by twice its inset, so on a 40x15 drop the innermost ring is 22
        ' pixels wide and has no height left.
        For cnt = 3 To 9 Step 3
            G.DrawEllipse(New Pen(colorFondo1), x1 + cnt, y1 + cnt, wid - 2 * cnt, hgt - 2 * cnt)
        Next cnt

    End Sub
    ''' <summary>
    ''' Variant of devuelveTramaGotas that puts the three large ellipses into a single path and
    ''' fills them with one path-gradient brush, so one gradient spans all of them.
    ''' </summary>
    Private Function devuelveTramaGotas2(ByVal miRectangulo As RectangleF, ByVal colorFondo1 As Color, ByVal colorFondo2 As Color, ByVal bCalidad As Boolean) As Bitmap
        Dim miMapaBits As New System.Drawing.Bitmap(CInt(miRectangulo.Width), CInt(miRectangulo.Height))
        Dim miGráfico As Graphics = Graphics.FromImage(miMapaBits)

        ' ---------------- Calidad del dibujo ----------------

        miGráfico.Clear(colorFondo2)

        ' The path collects every ellipse before the brush is created, because the brush takes its
        ' shape and centre from the whole path.
        Dim miGraphicsPath As Drawing2D.GraphicsPath = New Drawing2D.GraphicsPath()
        If bCalidad Then
            funGDI.CalidadDibujo(miGráfico, 2)
        Else
            funGDI.CalidadDibujo(miGráfico, 1)
        End If

        ' Dibujo los rebordes
        miGráfico.DrawRectangle(New Pen(colorFondo2), 1, 1, miRectangulo.Width - 2, miRectangulo.Height - 2)

        ' ----------------------------------------- Dibujo en el gráfico el mapa de bits

        Dim x As Integer = miRectangulo.Width * 0.5
        ' For 200x100: a 100x40 ellipse at (3,5), a 70x25 one at (165,5) and a 150x60 one at
        ' (47,35).
        Dim y As Integer = miRectangulo.Height * 0.4

        ' BACKGROUND ELEMENTS
        miGraphicsPath.AddEllipse(3, 5, x, y)

        ' just a small one
        x = miRectangulo.Width * 0.35
        y = miRectangulo.Height * 0.25
        miGraphicsPath.AddEllipse(CInt(miRectangulo.Width - x / 2), 5, x, y)


        ' ------------ GRADIENTE MAYOR

        x = miRectangulo.Width * 0.75
        y = miRectangulo.Height * 0.6

        Dim x1 As Integer = miRectangulo.Width - x - 3
        Dim y1 As Integer = miRectangulo.Height - y - 5


        ' The path keeps its default alternate fill mode, so where two ellipses overlap the area
        ' is left unfilled and shows colorFondo2.
        miGraphicsPath.AddEllipse(x1, y1, x, y)

        ' The brush's centre is computed over the combined figures, so the ellipses share one
        ' centre rather than each having its own.
        Dim myPGB01 As PathGradientBrush = New PathGradientBrush(miGraphicsPath)
        myPGB01.CenterColor = colorFondo1
        myPGB01.SurroundColors = New Color() {colorFondo2}
        ' optional, but easy way to add some balance
        myPGB01.SetBlendTriangularShape(0.5F, 1.0F)

        ' A single fill paints all three ellipses with the shared gradient.
        miGráfico.FillPath(myPGB01, miGraphicsPath)

        miGraphicsPath.Dispose()
        miGráfico.Dispose()

        Return miMapaBits
    End Function

    ''' <summary>
    ''' Builds the Metal4 brush: a rectangle path gradient with colorFondo1 at the centre and
    ''' colorFondo2 at the edges.
    ''' </summary>
    Private Function devuelveMetal4(ByVal miRectangulo As RectangleF, ByVal mGradiente As tipoGradiente, ByVal colorFondo1 As Color, ByVal colorFondo2 As Color, ByVal bDegradado As Boolean, Optional ByVal nTam As Single = 20) As Brush

        Dim miPath As Drawing2D.GraphicsPath = New Drawing2D.GraphicsPath

        Dim dblEscape As Single
        ' With bDegradado set, the centre reaches full colorFondo1; otherwise it peaks at 70% of
        ' it.
        If bDegradado Then
            dblEscape = 1
        Else
            dblEscape = 0.7
        End If
        ' The rectangle is used at its own coordinates, so the centre falls at the middle of the
        ' area being filled.
        miPath.AddRectangle(miRectangulo)

        Dim miBrochaNoLineal As PathGradientBrush = New PathGradientBrush(miPath)

        ' Para centrar la luz y la sombra
        miBrochaNoLineal.CenterColor = colorFondo1
        miBrochaNoLineal.SurroundColors = New Color() {colorFondo2}

        ' Focus 0.5 places the peak halfway between the edge and the centre, which gives a framed
        ' glow rather than a bright dot.
        miBrochaNoLineal.SetBlendTriangularShape(0.5, dblEscape)
        miPath.Dispose()
        Return miBrochaNoLineal

    End Function

    ''' <summary>
    ''' Builds a rounded-rectangle outline. Each corner is a quarter ellipse in an r-by-r square, so
    ''' the visible corner radius is r/2. For rc (0,0,100,30) with r 10, the arcs sit in squares at
    ''' (0,0), (90,0), (90,20) and (0,20).
    ''' </summary>
    Private Function GetPath(ByVal rc As Rectangle, ByVal r As Integer) As Drawing2D.GraphicsPath
        ' get the x, y, right, and bottm values
        Dim x As Integer = rc.X
        Dim y As Integer = rc.Y
        Dim w As Integer = rc.Width
        Dim h As Integer = rc.Height

        Dim pth As Drawing2D.GraphicsPath
        pth = New Drawing2D.GraphicsPath

        ' manually do each corner
        pth.AddArc(x, y, r, r, 180, 90)
        ' Arcs go clockwise from the top-left corner at 180 degrees. GraphicsPath joins
        ' consecutive arcs with straight segments, which form the top, right and bottom edges.
        pth.AddArc(x + w - r, y, r, r, 270, 90)
        pth.AddArc(x + w - r, y + h - r, r, r, 0, 90)
        pth.AddArc(x, y + h - r, r, r, 90, 90)

        ' close the end points
        pth.CloseFigure()

        ' CloseFigure has already added the left edge back to the first arc, so the returned path
        ' is a closed outline.
        Return pth

    End Function


End Module
