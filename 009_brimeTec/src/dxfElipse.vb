Friend Class dxfElipse
    Public X As Double
    Public Y As Double
    Public Z As Double
    Public rad1 As Double
    Public rad2 As Double
    Public color As Integer
    Public grosor As Single
    Public capa As String

#Region "WRITE/READ"
    Public Sub crear()
        Me.X = 0.0
        Me.Y = 0.0
        Me.Z = 0.0
        Me.rad1 = 0.0
        Me.grosor = 0.2
        ' A color of -1 means none was read, and dibujar draws it black.
        Me.color = -1
        Me.capa = ""
    End Sub
    Public Sub leer(ByRef sr As System.IO.StreamReader)
        Dim var As String = Nothing
        Dim tipo As Integer
        tipo = CInt(sr.ReadLine())
        Do Until tipo = 0
            Select Case tipo
                Case 8 'nombre capa
                    Me.capa = sr.ReadLine()
                Case 10   'X   origen
                    Me.X = funGene.funExtensiones.ToNumber(sr.ReadLine())
                Case 20   'Y   origen
                    Me.Y = funGene.funExtensiones.ToNumber(sr.ReadLine())
                Case 30   'Z   origen
                    Me.Z = funGene.funExtensiones.ToNumber(sr.ReadLine())
                Case 40   'radio
                    Me.rad1 = funGene.funExtensiones.ToNumber(sr.ReadLine())
                Case 62  'color
                    Dim valor As Double
                    valor = funGene.funExtensiones.ToNumber(sr.ReadLine)
                    Me.color = funDXF.autoCad2RGB(CInt(valor))
                Case Else
                    var = sr.ReadLine()
            End Select
            tipo = CInt(sr.ReadLine())
        Loop
    End Sub

    ''' <summary>
    ''' Adds one to the caller's counter for each entity. The handle is id in hexadecimal, so 255 is
    ''' written as FF.
    ''' </summary>
    Public Sub escribir(ByVal fd As Integer, ByRef id As Integer)
        PrintLine(fd, "  0")
        PrintLine(fd, "CIRCLE")
        PrintLine(fd, "  5")                   ' manija de tres dígitos en base 16
        PrintLine(fd, Hex(id))            ' correspondiente a un número consecutivo
        PrintLine(fd, "100")                  ' subclase Create Marker
        PrintLine(fd, "AcDbEntity")
        PrintLine(fd, "  8")                   ' manija del Layer en la cual se dibuja el objeto
        PrintLine(fd, capa)
        PrintLine(fd, "100")                  ' identificación de la siguente subclase
        PrintLine(fd, "AcDbCircle")
        PrintLine(fd, " 10")                  ' X centro
        PrintLine(fd, X)
        PrintLine(fd, " 20")                  ' Y centro
        PrintLine(fd, Y)
        PrintLine(fd, " 30")                  ' Z centro
        PrintLine(fd, Z)
        PrintLine(fd, " 40")                  ' radio
        PrintLine(fd, rad1)
        id += 1
    End Sub
#End Region

#Region "GDI"
    Public Sub dibujar(ByRef draw As Graphics, _
                   ByRef factor As Double, _
                   ByRef max As Double, ByRef min As Double, _
                   ByRef offsetX As Double, ByRef offsetY As Double)
        ' This overwrites the field itself, so the -1 marker is gone after the first draw.
        If color = -1 Then color = 0
        Dim rectang As Rectangle
        ' The color is packed as 0xRRGGBB. For example, 16744448 (0xFF8000) gives red 255, green
        ' 128 and blue 0.
        Dim pen As New Pen(System.Drawing.Color.FromArgb(255, _
                                          (color \ 65536) Mod 256, _
                                          (color \ 256) Mod 256, _
                                          CInt(color Mod 256)), grosor)
        ' Only rad1 is used for both axes, so the shape drawn is always a circle.
        Dim ex As Integer = rad1 * factor   ' radio en X
        Dim ey As Integer = rad1 * factor   ' radio en Y
        Dim gx As Integer = X * factor   ' posición en X de la elipse
        ' Screen Y grows downward, so model Y is flipped against max.
        Dim gy As Integer = max - (Y * factor)  ' posición en Y de la elipse
        ' This point is the top-left corner of the bounding square, the center minus the radius on
        ' each axis. The value min shifts only X.
        Dim pto As Point = New Point(offsetX + gx - ex - min, offsetY + gy - ey) ' centro de la elipse
        rectang.Location = pto
        rectang.Width = ex * 2
        rectang.Height = ey * 2
        draw.DrawEllipse(pen, rectang)             ' pintamos el circulo
        pen.Dispose()
    End Sub
#End Region

End Class
