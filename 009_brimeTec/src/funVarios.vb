' Builds the GDI+ pens and brushes used to draw a symbol by geometry type, and uses them to render
' a small preview image of that symbol. creaImagen gets a pen from defineLapiz and a brush from
' defineBrocha. It draws one centred point, one curve or one inset rectangle, then disposes the
' graphics, pen and brush before returning. Both define functions can replace the symbol's colour
' with a selection colour passed as an ARGB integer.
Imports funGene

Public Module funVarios
    ''' <summary>
    ''' Shapes are drawn only when the symbol is visible; otherwise the surface is just cleared to
    ''' the background colour. The returned value is the picture box's Image property, read after
    ''' drawing and before the box is disposed.
    ''' </summary>
    Public Function creaImagen(ByVal elSimbolo As funGDI.clsSimbolo, ByVal elTipoDeElemento As funCapas.TipoFormas, ByVal imagenAncho As Integer, ByVal imagenAlto As Integer, ByVal imagenColorDeFondo As Color) As Image
        Dim miPictureBox As New PictureBox
        miPictureBox.Width = imagenAncho : miPictureBox.Height = imagenAlto : miPictureBox.BackColor = imagenColorDeFondo
        Dim miLapiz As Pen = defineLapiz(elSimbolo, elTipoDeElemento)
        Dim miBrocha As Brush = defineBrocha(elSimbolo, elTipoDeElemento)
        Dim luGra As Graphics = getGraphicsObject(miPictureBox)
        luGra.Clear(miPictureBox.BackColor)
        If elSimbolo.Visible Then
            Select Case elTipoDeElemento
                Case funCapas.TipoFormas.Puntos
                    ' Integer division centres the point: a 32 by 32 image draws it at (16, 16).
                    funGDI.funGDI.pintaPunto(luGra, imagenAncho \ 2, imagenAlto \ 2, miLapiz, miBrocha, elSimbolo, 0)
                Case funCapas.TipoFormas.Lineas
                    ' An S-shaped curve inside a 6 pixel margin: for 32 by 32 it runs from (6, 20)
                    ' to (20, 6), with control points (6, 6) and (20, 20).
                    luGra.DrawBezier(miLapiz, 6, imagenAlto - 12, 6, 6, imagenAncho - 12, imagenAlto - 12, imagenAncho - 12, 6)
                Case funCapas.TipoFormas.Poligonos
                    ' Fill style 1 produces no brush, so in that case only the outline is drawn.
                    If Not miBrocha Is Nothing Then luGra.FillRectangle(miBrocha, 6, 6, imagenAncho - 12, imagenAlto - 12)
                    If Not miLapiz Is Nothing Then luGra.DrawRectangle(miLapiz, 6, 6, imagenAncho - 12, imagenAlto - 12)
            End Select
        End If
        luGra.Dispose()
        If Not miLapiz Is Nothing Then miLapiz.Dispose()
        ' The brush is Nothing for polygon style 1, hence the check before disposing it.
        If Not miBrocha Is Nothing Then miBrocha.Dispose()
        Dim miImagen As Image = miPictureBox.Image
        miPictureBox.Dispose()
        Return miImagen
    End Function
    ''' <summary>
    ''' Points and lines always get a solid brush; nStyle decides polygon fills. Case clauses are
    ''' tested in order, so 0 and 1 are taken before the Is &lt; 50 range, and 101 and 110 before Is
    ''' &lt; 160. Hatches use nStyle - 2 as the HatchStyle value, so style 2 gives 0 (Horizontal).
    ''' Styles 50 to 159 without their own code use 600 for devuelveBrocha; 160 and above fill
    ''' solid.
    ''' </summary>
    Public Function defineBrocha(ByVal miSimbolo As funGDI.clsSimbolo, ByVal nTipoCapa As funCapas.TipoFormas, Optional ByVal bSel As Boolean = False, Optional ByVal nCol As Integer = 0) As Brush
        Dim miBrocha As Brush
        Dim nCodigo As Integer
        Dim nEscala As Single = 30
        Dim nColor As Color
        If bSel Then nColor = Color.FromArgb(nCol) Else nColor = miSimbolo.ColorSimbolo
        Select Case nTipoCapa
            Case funCapas.TipoFormas.Puntos
                miBrocha = New SolidBrush(nColor)
            Case funCapas.TipoFormas.Lineas
                miBrocha = New SolidBrush(nColor)
            Case funCapas.TipoFormas.Poligonos
                Select Case miSimbolo.nStyle
                    Case 0 : miBrocha = New SolidBrush(nColor)
                    Case 1 : miBrocha = Nothing
                    Case Is < 50 : miBrocha = New Drawing2D.HatchBrush(miSimbolo.nStyle - 2, nColor, miSimbolo.ColorFondo)
                    Case 101 : miBrocha = funGDI.funRelleno.devuelveBrocha(funGDI.funRelleno.tipoGradiente.Vertical, nColor, miSimbolo.ColorFondo, nEscala)
                    Case 110 : miBrocha = funGDI.funRelleno.devuelveBrocha(funGDI.funRelleno.tipoGradiente.Vertical, nColor, miSimbolo.ColorFondo, nEscala)
                    Case Is < 160
                        Select Case miSimbolo.nStyle
                            Case 120 : nCodigo = 502
                            Case 121 : nCodigo = 553
                            Case 122 : nCodigo = 503
                            Case 123 : nCodigo = 505
                            Case 124 : nCodigo = 504
                            Case 125 : nCodigo = 501
                            Case 126 : nCodigo = 510
                            Case 127 : nCodigo = 533
                            Case 128 : nCodigo = 532
                            Case 129 : nCodigo = 508
                            Case 130 : nCodigo = 507
                            Case 131 : nCodigo = 506
                            Case 150 : nCodigo = 551
                            Case 151 : nCodigo = 521
                            Case Else
                                nCodigo = 600
                        End Select
                        miBrocha = funGDI.funRelleno.devuelveBrocha(nCodigo, nColor, miSimbolo.ColorFondo, nEscala)
                    Case Else : miBrocha = New SolidBrush(nColor)
                End Select
            Case Else : miBrocha = New SolidBrush(nColor)
        End Select
        Return miBrocha
    End Function
    ''' <summary>
    ''' For lines, nStyle packs two values: the last decimal digit is the DashStyle and the tens
    ''' digit is an arrow flag. Example: nStyle 12 gives DashStyle 2 (Dot) with an arrow-anchor end
    ''' cap; nStyle 3 gives DashDot with no arrow.
    ''' </summary>
    Public Function defineLapiz(ByVal miSimbolo As funGDI.clsSimbolo, ByVal nTipoCapa As funCapas.TipoFormas, Optional ByVal bSel As Boolean = False, Optional ByVal nCol As Integer = 0) As Pen
        Dim nEstilo As Byte = miSimbolo.nStyle Mod 10
        Dim nFlecha As Byte = miSimbolo.nStyle \ 10
        Dim nColor As Color
        If bSel Then nColor = Color.FromArgb(nCol) Else nColor = miSimbolo.ColorSimbolo
        Dim miLapiz As Pen
        Select Case nTipoCapa
            Case funCapas.TipoFormas.Puntos
                If miSimbolo.bOutLine Then miLapiz = New Pen(miSimbolo.ColorContorno, 1) Else miLapiz = New Pen(nColor, 1)
            Case funCapas.TipoFormas.Lineas
                miLapiz = New Pen(nColor, miSimbolo.nSize)
                miLapiz.DashStyle = CType(nEstilo, Drawing2D.DashStyle)
                If nFlecha > 0 Then miLapiz.EndCap = Drawing2D.LineCap.ArrowAnchor
            Case funCapas.TipoFormas.Poligonos
                ' A polygon with style 1 has no fill, so when it is selected the selection colour
                ' appears only through this pen, drawn at the symbol's width.
                If bSel And miSimbolo.nStyle = 1 Then
                    miLapiz = New Pen(nColor, miSimbolo.nSize)
                Else
                    If miSimbolo.bOutLine Then miLapiz = New Pen(miSimbolo.ColorContorno, miSimbolo.nSize) Else miLapiz = New Pen(nColor, 1)
                End If
            Case Else : miLapiz = New Pen(nColor, 1)
        End Select
        Return miLapiz
    End Function
End Module
