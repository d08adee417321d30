' Models DXF drawing entities (polylines with their vertices, points and text) that are read from
' and written to DXF's alternating group-code and value lines, and painted onto a GDI+ Graphics
' surface. Each class is set up by crear and filled by leer, which consumes code/value pairs from
' a StreamReader until it reads group code 0. The line after that 0, the next entity's type name,
' is left unread for the caller. A filled object is then either written by escribir to a VB file
' number or drawn by dibujar. The handle counter id is passed ByRef through escribir so that
' consecutive entities get distinct hexadecimal handles. Colours are kept as one packed integer
' that dibujar splits into red, green and blue bytes, and each dibujar scales by factor, shifts by
' the offsets and flips Y.
Option Strict Off
Option Explicit On


Imports VB = Microsoft.VisualBasic
Imports funGene

''' <summary>
''' Polyline header data plus its point list, filled either from an old-style POLYLINE header (leer)
''' or from a lightweight polyline with inline vertices (leerLWPolilinea).
''' </summary>
Class dxfPolilinea
    '////////////////////////////////////////////////
    '// Datos Caracterizadores de la Polilinea //////
    '////////////////////////////////////////////////
    Public vertices As Collection
    Public color As Integer
    ''' <summary>
    ''' Widest width read so far; leer and leerLWPolilinea only raise it, so it never drops below
    ''' the 0.2 set by crear.
    ''' </summary>
    Public grosor As Single
    ''' <summary>
    ''' Holds 0 or 1 only, reduced from the odd/even value of group code 70.
    ''' </summary>
    Public closed As Integer
    Public capa As String
    ''' <summary>
    ''' Elevation taken from group 30 or 38, and written back as the polyline's 30 group by
    ''' escribir.
    ''' </summary>
    Public cota As Single
    '////////////////////////////////////////////////

    Public numVertices As Integer

    ''' <summary>
    ''' Must run before leerLWPolilinea or dibujar, because vertices stays Nothing until this
    ''' creates the collection.
    ''' </summary>
    Sub crear()

        vertices = New Collection
        grosor = 0.2
        ' -1 means no colour was read; dibujar turns it into 0 (black) before building the pen.
        color = -1
        closed = 0
        capa = ""
        cota = 0


    End Sub

    ''' <summary>
    ''' Reads only header groups; vertex coordinates are not collected here, so vertices stays as
    ''' crear left it.
    ''' </summary>
    Sub leer(ByRef sr As IO.StreamReader)
        Dim ss As String
        ss = ""

        Dim cd As Integer
        Dim valor As Single

        cd = CInt(sr.ReadLine())

        Do Until cd = 0
            Select Case cd
                Case 8
                    Me.capa = sr.ReadLine()
                Case 30
                    valor = CSng(sr.ReadLine.ToNumber)
                    Me.cota = valor
                Case 40, 41
                    valor = CSng(sr.ReadLine.ToNumber)
                    ' Codes 40 and 41 are start and end widths; keeping the larger one gives a
                    ' single pen width.
                    If Me.grosor < valor Then Me.grosor = valor
                Case 62
                    valor = CSng(sr.ReadLine.ToNumber)
                    Me.color = autoCad2RGB(CInt(valor))
                Case 70
                    valor = CSng(sr.ReadLine.ToNumber)
                    ' Only bit 0 is tested: a value of 1 or 129 marks the polyline closed, while 0
                    ' or 128 leaves it open.
                    Me.closed = If(valor Mod 2 = 0, 0, 1)
                Case Else
                    ss = sr.ReadLine()
            End Select
            cd = CInt(sr.ReadLine())
        Loop
    End Sub
    ''' <summary>
    ''' Vertices arrive inline as repeated 10/20/30 groups, so a vertex object is built across
    ''' several loop passes.
    ''' </summary>
    Sub leerLWPolilinea(ByRef sr As IO.StreamReader)


        Dim cd As Integer
        Dim ss As String
        ss = ""
        Dim valor As Single

        cd = CInt(sr.ReadLine())
        ' If a 20 group comes before any 10, this first object is the one added, with X left at
        ' its default.
        Dim vert As New dxfVertice

        Do Until cd = 0
            Select Case cd
                Case 8
                    Me.capa = sr.ReadLine()
                Case 10
                    ' Each 10 group starts a fresh vertex, so the X values of consecutive points
                    ' never overwrite one another.
                    vert = New dxfVertice
                    vert.crear()

                    vert.X = CDbl(sr.ReadLine.ToNumber)
                Case 20

                    vert.Y = CDbl(sr.ReadLine.ToNumber)
                    ' The vertex joins the collection once its Y is known.
                    Me.vertices.Add(vert)
                Case 30
                    ' A later 30 still reaches the stored point, because the collection holds the
                    ' same object that vert refers to.
                    vert.Z = CDbl(sr.ReadLine.ToNumber)
                Case 38
                    valor = CSng(sr.ReadLine.ToNumber)
                    Me.cota = valor
                Case 43
                    valor = CSng(sr.ReadLine.ToNumber)
                    If Me.grosor < valor Then Me.grosor = valor
                Case 70
                    valor = CSng(sr.ReadLine.ToNumber)
                    Me.closed = If(valor Mod 2 = 0, 0, 1)
                Case 90
                    valor = CSng(sr.ReadLine.ToNumber)
                    ' Stored as declared in the file; the loop does not use it to decide how many
                    ' vertices to read.
                    Me.numVertices = CInt(valor)
                Case Else
                    ss = sr.ReadLine()
            End Select
            cd = CInt(sr.ReadLine())
        Loop

    End Sub

    ''' <summary>
    ''' Writes a POLYLINE, one VERTEX per point and a SEQEND, each with its own handle. For example,
    ''' with id 16 and two points the handles are 10, 11, 12 and 13 in hex, and id returns as 20.
    ''' </summary>
    Sub escribir(ByVal fd As Integer, ByRef id As Integer)
        Dim vert As dxfVertice
        PrintLine(fd, "  0")
        PrintLine(fd, "POLYLINE")
        PrintLine(fd, "  5")
        PrintLine(fd, Hex(id))
        PrintLine(fd, "100")
        PrintLine(fd, "AcDbEntity")
        PrintLine(fd, "  8")
        PrintLine(fd, Me.capa)
        PrintLine(fd, "100")
        PrintLine(fd, "AcDb2dPolyline")
        ' The header's own X and Y are written as 0; the real coordinates go out with each VERTEX.
        PrintLine(fd, " 10")
        PrintLine(fd, "0")
        PrintLine(fd, " 20")
        PrintLine(fd, "0")
        PrintLine(fd, " 30")
        PrintLine(fd, Me.cota.ToString())
        PrintLine(fd, " 70")
        PrintLine(fd, Me.closed.ToString())
        PrintLine(fd, " 40")
        PrintLine(fd, Me.grosor.ToString())
        ' Group 66 set to 1 announces that VERTEX entities follow, ended by the SEQEND below.
        PrintLine(fd, " 66")
        PrintLine(fd, "1")
        For Each vert In vertices
            id = id + 1
            PrintLine(fd, "  0")
            PrintLine(fd, "VERTEX")
            PrintLine(fd, "  5")
            PrintLine(fd, Hex(id))
            PrintLine(fd, "  8")
            PrintLine(fd, Me.capa)
            PrintLine(fd, " 10")
            PrintLine(fd, vert.X.ToString())
            PrintLine(fd, " 20")
            PrintLine(fd, vert.Y.ToString())
            PrintLine(fd, " 30")
            PrintLine(fd, vert.Z.ToString())

        Next vert

        id = id + 1
        PrintLine(fd, "  0")
        PrintLine(fd, "SEQEND")
        PrintLine(fd, "  5")
        PrintLine(fd, Hex(id))
        PrintLine(fd, "  8")
        PrintLine(fd, Me.capa)

        ' Leaves id one past the last handle used, so the caller's next entity does not reuse
        ' SEQEND's handle.
        id = id + 1
    End Sub


    ''' <summary>
    ''' Draws one line per consecutive pair of vertices. A list with zero or one vertex draws
    ''' nothing, and the pen width is grosor in pixels, not scaled by factor.
    ''' </summary>
    Sub dibujar(ByRef draw As Graphics, ByRef factor As Double, ByRef maxy As Double, ByRef min As Double, ByRef offsetX As Double, ByRef offsetY As Double)

        If Me.color = -1 Then
            Me.color = 0
        End If


        ' Unpacks the colour as red*65536 + green*256 + blue; for example, 1193046 gives red 18,
        ' green 52 and blue 86.
        Dim myp As Pen = New Pen(System.Drawing.Color.FromArgb(255, CInt((Me.color / 65536)) Mod 256, CInt((Me.color / 256)) Mod 256, Me.color Mod 256), Me.grosor)
        Dim i As Integer

        Dim vert As dxfVertice


        Dim x1, y1, x2, y2 As Double

        For i = 2 To vertices.Count
            vert = vertices.Item(i - 1)
            ' Pixel x is offsetX - min + X*factor, and y is flipped as offsetY + maxy - Y*factor.
            ' With factor 2, min 10, offsetX 5 and X 20, x is 35; with maxy 100, offsetY 0 and Y
            ' 30, y is 40.
            x1 = CInt(offsetX - min + vert.X * factor)
            y1 = CInt(offsetY + maxy - vert.Y * factor)

            vert = vertices.Item(i)
            x2 = CInt(offsetX - min + vert.X * factor)
            y2 = CInt(offsetY + maxy - vert.Y * factor)

            draw.DrawLine(myp, CInt(x1), CInt(y1), CInt(x2), CInt(y2))
        Next


        ' The closing segment reuses x2 and y2 from the last loop pass; requiring more than one
        ' vertex guarantees the loop ran and set them.
        If Me.closed = 1 And Me.vertices.Count > 1 Then
            vert = vertices.Item(1)
            x1 = CInt(offsetX - min + vert.X * factor)
            y1 = CInt(offsetY + maxy - vert.Y * factor)

            draw.DrawLine(myp, CInt(x2), CInt(y2), CInt(x1), CInt(y1))
        End If

        myp.Dispose()

    End Sub

End Class

''' <summary>
''' Single point with a thickness; dibujar uses grosor as the diameter of the filled dot.
''' </summary>
Class dxfPunto
    '////////////////////////////////////////////////
    '// Datos Caracterizadores del Punto ////////////
    '////////////////////////////////////////////////
    Public X As Double
    Public Y As Double
    Public Z As Double
    Public color As Integer
    Public grosor As Single
    Public capa As String
    '////////////////////////////////////////////////
    Sub crear()
        Me.X = 0
        Me.Y = 0
        Me.Z = 0

        Me.grosor = 1
        color = -1
        Me.capa = ""
    End Sub

    ''' <summary>
    ''' Group 39 (thickness) goes into grosor, which dibujar later uses as the dot size.
    ''' </summary>
    Sub leer(ByRef sr As IO.StreamReader)

        Dim ss As String

        ss = Nothing

        Dim cd As Integer
        Dim valor As Single

        cd = CInt(sr.ReadLine())


        Do Until cd = 0
            Select Case cd
                Case 8
                    Me.capa = sr.ReadLine()
                Case 10
                    Me.X = sr.ReadLine.ToNumber()
                Case 20
                    Me.Y = sr.ReadLine.ToNumber()
                Case 30
                    Me.Z = sr.ReadLine.ToNumber()
                Case 39
                    Me.grosor = CSng(sr.ReadLine.ToNumber)
                Case 62
                    valor = CSng(sr.ReadLine.ToNumber)
                    Me.color = autoCad2RGB(CInt(valor))
                Case Else
                    ss = sr.ReadLine()
            End Select
            cd = CInt(sr.ReadLine())
        Loop
    End Sub
    ''' <summary>
    ''' Writes one entity record with handle id, the layer, the coordinates and group 39, then
    ''' advances id by one.
    ''' </summary>
    Sub escribir(ByVal fd As Integer, ByRef id As Integer)

        PrintLine(fd, "  0")
        PrintLine(fd, "LINE")
        PrintLine(fd, "  5")
        PrintLine(fd, Hex(id))
        PrintLine(fd, "100")
        PrintLine(fd, "AcDbEntity")
        PrintLine(fd, "  8")
        PrintLine(fd, Me.capa)
        PrintLine(fd, "100")
        PrintLine(fd, "AcDbPoint")
        PrintLine(fd, " 10")
        PrintLine(fd, Me.X)
        PrintLine(fd, " 20")
        PrintLine(fd, Me.Y)
        PrintLine(fd, " 30")
        PrintLine(fd, Me.Z)
        PrintLine(fd, " 39")
        PrintLine(fd, Me.grosor)
        id = id + 1
    End Sub

    ''' <summary>
    ''' Paints a filled circle of diameter grosor around the point's pixel position, using the same
    ''' packed-colour and coordinate mapping as the polyline.
    ''' </summary>
    Sub dibujar(ByRef draw As Graphics, ByRef factor As Double, ByRef max_y As Double, ByRef min_y As Double, ByRef offset_X As Double, ByRef offset_Y As Double)

        Dim myp As Pen
        Dim posX, posY As Single
        Dim halfw As Single
        Dim rectangle1 As System.Drawing.RectangleF
        Dim mybrush As SolidBrush
        Dim Concolor As System.Drawing.Color
        If Me.color = -1 Then
            Me.color = 0
        End If
        Concolor = System.Drawing.Color.FromArgb(255, CInt(Me.color / 65536) Mod 256, (CInt(Me.color / 256)) Mod 256, Me.color Mod 256)
        ' halfw, derived from grosor through funMates.fMax, sets how far the bounding rectangle's
        ' corner is moved back from the point.
        halfw = funMates.fMax(1, Me.grosor / 2)

        myp = New Pen(Concolor, 1)
        ' crear Brush
        mybrush = New SolidBrush(Concolor)

        ' Any drawing exception is swallowed, so a failure skips only this point and the caller's
        ' drawing loop continues.
        Try
            posX = CInt(offset_X - min_y + Me.X * factor)
            posY = CInt(offset_Y + max_y - Me.Y * factor)
            rectangle1 = New RectangleF(CSng(posX - halfw), CSng(posY - halfw), CSng(Me.grosor), CSng(Me.grosor))

            draw.DrawEllipse(myp, rectangle1)
            draw.FillEllipse(mybrush, rectangle1)
        Catch ex As Exception
        End Try

        myp.Dispose()
    End Sub

End Class

''' <summary>
''' Single-line text entity: insertion point, string, height, colour, and angle and alignment values
''' read from the file.
''' </summary>
Class dxfTexto
    Public X As Double
    Public Y As Double
    Public Z As Double
    Public color As Integer
    Public grosor As Integer
    Public text As String
    Public capa As String

    Public obliqueAngle As Double
    Public textRotation As Double


    '' 0-izq 1-cent 2-der ' 0-izq 1-abajo 2-cent 3-arriba
    Public vAlign As Double
    Public hAlign As Double
    Public textHeight As Double

    Sub crear()

        Me.color = -1
        Me.X = 0
        Me.Y = 0
        Me.Z = 0

        Me.grosor = 1
        Me.text = ""
        Me.vAlign = 0
        Me.hAlign = 0
        Me.textHeight = 8
        ' Overrides the -1 set above, so a new text defaults to black rather than the unset marker
        ' that the other classes use.
        color = 0
        Me.obliqueAngle = 0
        Me.textRotation = 0
        Me.capa = ""
    End Sub

    ''' <summary>
    ''' Group 1 carries the string, 40 the height, 50 the rotation, 51 the oblique angle, and 72/73
    ''' the horizontal and vertical alignment.
    ''' </summary>
    Sub leer(ByRef sr As IO.StreamReader)

        Dim ss As String

        ss = Nothing

        Dim cd As Integer
        Dim valor As Double

        cd = CInt(sr.ReadLine())


        Do Until cd = 0
            Select Case cd
                Case 1
                    ss = sr.ReadLine()
                    Me.text = ss
                Case 8
                    Me.capa = sr.ReadLine()
                Case 10
                    Me.X = sr.ReadLine.ToNumber()
                Case 20
                    Me.Y = sr.ReadLine.ToNumber()
                Case 30
                    Me.Z = sr.ReadLine.ToNumber()
                Case 62
                    valor = sr.ReadLine.ToNumber()
                    Me.color = autoCad2RGB(CInt(valor))
                Case 40
                    Me.textHeight = sr.ReadLine.ToNumber()
                Case 50
                    Me.textRotation = sr.ReadLine.ToNumber()
                Case 51
                    Me.obliqueAngle = sr.ReadLine.ToNumber()
                Case 72
                    Me.hAlign = sr.ReadLine.ToNumber()
                Case 73
                    Me.vAlign = sr.ReadLine.ToNumber()
                Case Else
                    ss = sr.ReadLine()
            End Select
            cd = CInt(sr.ReadLine())
        Loop
    End Sub
    ''' <summary>
    ''' Writes the string, the insertion point with two decimals, and the height, then advances id
    ''' by one handle.
    ''' </summary>
    Sub escribir(ByVal fd As Integer, ByRef id As Integer)
        PrintLine(fd, "  0")
        PrintLine(fd, "TEXT")
        PrintLine(fd, "  5")
        PrintLine(fd, Hex(id))
        PrintLine(fd, "100")
        PrintLine(fd, "AcDbEntity")
        PrintLine(fd, "  8")
        PrintLine(fd, Me.capa)
        PrintLine(fd, "100")
        PrintLine(fd, "AcDbText")

        PrintLine(fd, "  1")
        PrintLine(fd, Me.text)

        PrintLine(fd, " 10")
        PrintLine(fd, Format(Me.X, "0.00"))
        PrintLine(fd, " 20")
        PrintLine(fd, Format(Me.Y, "0.00"))
        PrintLine(fd, " 30")
        PrintLine(fd, Format(Me.Z, "0.00"))

        PrintLine(fd, " 40")
        ' Height is written rounded to a whole number, so 2.4 becomes 2.
        PrintLine(fd, Format(Me.textHeight, "0"))

        id = id + 1
    End Sub

    ''' <summary>
    ''' Draws the string in Arial at textHeight*factor points, with X mapped like the other
    ''' entities.
    ''' </summary>
    Sub dibujar(ByRef draw As Graphics, ByRef factor As Double, ByRef max As Double, ByRef min As Double, ByRef offsetX As Double, ByRef offsetY As Double)
        Dim posX, posY As Single
        Dim thefont As Font = New Font("Arial", CSng(textHeight * factor))
        Dim mybrush As SolidBrush
        mybrush = New SolidBrush(System.Drawing.Color.FromArgb(255, CInt((Me.color / 65536)) Mod 256, CInt((Me.color / 256)) Mod 256, color Mod 256))


        Try
            posX = CSng(Me.X * factor + offsetX - min)
            ' Subtracting one scaled height places the string's top-left corner above the
            ' insertion point. With max 100, Y 10, factor 2, height 8 and offsetY 0, posY is 100 -
            ' 20 - 16 = 64.
            posY = CSng(max - Me.Y * factor + offsetY - textHeight * factor)


            draw.DrawString(Me.text, thefont, mybrush, posX, posY)
        Catch ex As Exception
        End Try
    End Sub

End Class

''' <summary>
''' One polyline point; dxfPolilinea.leerLWPolilinea creates these directly, and leer here fills one
''' from a separate VERTEX entity.
''' </summary>
Class dxfVertice
    Public X As Double
    Public Y As Double
    Public Z As Double


    Sub crear()
        Me.X = 0
        Me.Y = 0
        Me.Z = 0
    End Sub

    ''' <summary>
    ''' Takes only coordinate groups 10, 20 and 30 and consumes every other pair until group code 0.
    ''' </summary>
    Sub leer(ByRef sr As IO.StreamReader)

        Dim ss As String

        ss = ""
        Dim cd As Integer
        cd = CInt(sr.ReadLine())
        Do Until cd = 0
            Select Case cd
                Case 10
                    Me.X = sr.ReadLine.ToNumber()
                Case 20
                    Me.Y = sr.ReadLine.ToNumber()
                Case 30
                    Me.Z = sr.ReadLine.ToNumber()
                Case Else
                    ss = sr.ReadLine()

            End Select
            cd = CInt(sr.ReadLine())
        Loop
    End Sub
    Sub escribir(ByVal fd As Integer, ByRef id As Integer)

    End Sub

End Class
