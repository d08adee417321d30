Friend Class dxfLinea
    Public x1 As Double
    Public y1 As Double
    Public z1 As Double
    Public x2 As Double
    Public y2 As Double
    Public z2 As Double
    Public color As Integer
    Public grosor As Single
    Private pen As Pen
    Public capa As String

#Region "WRITE/READ"
    Public Sub crear()
        Me.x1 = 0.0
        Me.y1 = 0.0
        Me.z1 = 0.0
        Me.x2 = 0.0
        Me.y2 = 0.0
        Me.z2 = 0.0
        Me.grosor = 0.2
        Me.color = -1
        Me.capa = ""
    End Sub 'inicación
    ''' <summary>
    ''' Stops at a code 0 without reading the value after it. Unknown codes still use up their value
    ''' line.
    ''' </summary>
    Public Sub leer(ByRef sr As System.IO.StreamReader)
        Dim var As String = Nothing
        Dim tipo As Integer

        tipo = CInt(sr.ReadLine())
        Do Until tipo = 0

            Select Case tipo
                Case 8
                    Me.capa = sr.ReadLine()
                Case 10 ' x primer punto (recta)
                    Me.x1 = funGene.funExtensiones.ToNumber(sr.ReadLine())
                Case 20  'y primer punto
                    Me.y1 = funGene.funExtensiones.ToNumber(sr.ReadLine())
                Case 30  'z primer punto
                    Me.z1 = funGene.funExtensiones.ToNumber(sr.ReadLine())
                Case 11  'x segundo punto
                    Me.x2 = funGene.funExtensiones.ToNumber(sr.ReadLine())
                Case 21    'y segundo punto
                    Me.y2 = funGene.funExtensiones.ToNumber(sr.ReadLine())
                Case 31  'z segundo punto
                    Me.z2 = funGene.funExtensiones.ToNumber(sr.ReadLine())
                Case 39  'grosor
                    ' Code 39 is stored as grosor and later used as the pen width in dibujar.
                    Me.grosor = funGene.funExtensiones.ToNumber(sr.ReadLine())
                Case 62   'color
                    Dim valor As Single
                    valor = funGene.funExtensiones.ToNumber(sr.ReadLine)
                    Me.color = funDXF.autoCad2RGB(CInt(valor))
                Case Else
                    var = sr.ReadLine()
            End Select
            tipo = CInt(sr.ReadLine())
        Loop
    End Sub
    Public Sub escribir(ByVal fd As Integer, ByRef id As Integer)

        PrintLine(fd, "  0")             ' tipo de entidad 'LINE'
        PrintLine(fd, "LINE")
        PrintLine(fd, "  5")                   ' manija de tres dígitos en base 16
        PrintLine(fd, Hex(id))            ' correspondiente a un número consecutivo
        PrintLine(fd, "100")                  ' subclase Create Marker
        PrintLine(fd, "AcDbEntity")
        PrintLine(fd, "  8")                   ' manija del Layer en la cual se dibuja el objeto
        PrintLine(fd, capa)
        PrintLine(fd, "100")                  ' identificación de la siguente subclase
        PrintLine(fd, "AcDbLine")
        PrintLine(fd, " 10")                  ' X primer punto
        PrintLine(fd, Format(x1, "0.00"))
        PrintLine(fd, " 20")                  ' Y primer punto
        PrintLine(fd, Format(y1, "0.00"))
        PrintLine(fd, " 30")                  ' Z primer punto
        PrintLine(fd, Format(z1, "0.00"))
        PrintLine(fd, " 11")                  ' X segundo punto
        PrintLine(fd, Format(x2, "0.00"))
        PrintLine(fd, " 21")                  ' Y segundo punto
        PrintLine(fd, Format(y2, "0.00"))
        PrintLine(fd, " 31")                  ' Z segundo punto
        PrintLine(fd, Format(z2, "0.00"))
        PrintLine(fd, " 39")                  ' grosor
        ' Rounded to a whole number, so the default 0.2 is written as 0.
        PrintLine(fd, Format(grosor, "0"))

        ' Adds one for each entity, so every line gets the next hexadecimal handle.
        id += 1
    End Sub
#End Region

#Region "GDI"
    Public Sub dibujar(ByRef draw As Graphics, ByRef factor As Double, ByRef max_y As Double, ByRef min_y As Double, ByRef offset_X As Double, ByRef offset_Y As Double)
        Dim xx1 As Integer, xx2 As Integer
        Dim yy1 As Integer, yy2 As Integer
        ' This overwrites the field, so the -1 marker is lost after the first draw.
        If color = -1 Then color = 0
        ' Uses the same 0xRRGGBB packing as dxfElipse, and an unset color draws black.
        Dim pen As New Pen(System.Drawing.Color.FromArgb(255, (color \ 65536) Mod 256, (color \ 256) Mod 256, CInt(color Mod 256)), grosor)     ' la pluma con que se dibuja    
        ' min_y is subtracted from both X values, matching the min shift in dxfElipse, and the
        ' results round to whole pixels. With offset_X 10, min_y 4, factor 2 and x1 3, xx1 is 12.
        xx1 = offset_X - min_y + (x1 * factor)
        ' Screen Y grows downward, so model Y is flipped against max_y.
        yy1 = offset_Y + max_y - (y1 * factor)
        xx2 = offset_X - min_y + (x2 * factor)
        yy2 = offset_Y + max_y - (y2 * factor)
        draw.DrawLine(pen, xx1, yy1, xx2, yy2)
        pen.Dispose()
    End Sub
#End Region

End Class
