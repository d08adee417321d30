''' <summary>
''' Holds a DXF drawing in memory as separate collections of points, lines, texts, circles,
''' polylines and layers, plus a header object that also accumulates the drawing's bounds. leer
''' walks the file section by section. It hands HEADER to the header, LAYER records from TABLES to
''' dxfCapa, and entities from ENTITIES and BLOCKS to per-type readers that store them and widen the
''' bounds. After reading, layer colours are filled into entities and the bounds are copied into the
''' inherited rectangle. escribir writes the header and entities back out, dibujar paints the
''' collections onto a Graphics, and the obtener and insertar methods give indexed access and
''' additions.
''' </summary>
Friend Class clsDxf
    Inherits funGene.clsGeoRectangulo

    ''' <summary>
    ''' Each collection here is a 1-based VB Collection, which is why every loop in the class runs
    ''' from 1 to Count.
    ''' </summary>
    Public puntos As Collection
    Public elipses As Collection
    Public lineas As Collection
    Public textos As Collection
    Public polilineas As Collection
    Public capas As Collection
    ''' <summary>
    ''' Holds the HEADER data and also the running minimum and maximum X and Y. Readers extend them
    ''' through updateBounds and the insertar methods through computar; only leer copies them into
    ''' the inherited xMin, xMax, yMin and yMax.
    ''' </summary>
    Public cabecera As dxfCabecera

    ''' <summary>
    ''' Replaces every collection and the header with new empty ones, so calling it again drops
    ''' anything already read or inserted.
    ''' </summary>
    Protected Sub iniciaClase()
        Me.puntos = New Collection
        Me.elipses = New Collection
        Me.lineas = New Collection
        Me.textos = New Collection
        Me.polilineas = New Collection
        Me.capas = New Collection
        Me.cabecera = New dxfCabecera
    End Sub

    Sub New()
        Me.iniciaClase()
    End Sub

    ''' <summary>
    ''' A colour of -1 on an entity means it takes the colour of the layer whose nombre equals its
    ''' capa. The inner loop does not stop at the first match, so if two layers share a name the
    ''' later one wins. An entity whose layer is absent keeps -1.
    ''' </summary>
    Sub actualizarPropiedadesCapas()
        Dim i As Integer
        Dim k As Integer
        Dim punto As dxfPunto
        Dim linea As dxfLinea
        Dim polilinea As dxfPolilinea
        Dim texto As dxfTexto
        Dim elipse As dxfElipse
        Dim capa As dxfCapa

        For i = 1 To Me.puntos.Count
            punto = Me.puntos(i)
            ' Example: a point on layer "A" with colour -1, and a layer "A" with colour 3, ends
            ' with colour 3; a point with colour 5 is left untouched.
            If punto.color = -1 Then
                For k = 1 To Me.capas.Count
                    capa = Me.capas(k)
                    If punto.capa = capa.nombre Then punto.color = capa.color
                Next k
            End If
        Next i

        For i = 1 To Me.lineas.Count
            linea = Me.lineas(i)
            If linea.color = -1 Then
                For k = 1 To Me.capas.Count
                    capa = Me.capas(k)
                    If linea.capa = capa.nombre Then linea.color = capa.color
                Next k
            End If
        Next i

        For i = 1 To Me.polilineas.Count
            polilinea = Me.polilineas(i)
            If polilinea.color = -1 Then
                For k = 1 To Me.capas.Count
                    capa = Me.capas(k)
                    If polilinea.capa = capa.nombre Then polilinea.color = capa.color
                Next k
            End If
        Next i

        For i = 1 To Me.textos.Count
            texto = Me.textos(i)
            If texto.color = -1 Then
                For k = 1 To Me.capas.Count
                    capa = Me.capas(k)
                    If texto.capa = capa.nombre Then texto.color = capa.color
                Next k
            End If
        Next i

        For i = 1 To Me.elipses.Count
            elipse = Me.elipses(i)
            If elipse.color = -1 Then
                For k = 1 To Me.capas.Count
                    capa = Me.capas(k)
                    If elipse.capa = capa.nombre Then elipse.color = capa.color
                Next k
            End If
        Next i

    End Sub

    Sub leer(ByRef FileName As String)
        ' Any error jumps to L0, which closes the file and passes the error on to the caller,
        ' so a malformed file is not taken for a drawing read. The normal path also falls
        ' through to L0, and a second Close on a StreamReader has no effect.
        On Error GoTo L0
        Dim archivo As New IO.StreamReader(FileName)

        ' An EOF pair only ends the current leerSeccionDXF call, so reading stops when the stream
        ' itself is exhausted.
        While archivo.EndOfStream = False
            Me.leerSeccionDXF(archivo)
        End While

        archivo.Close()

        ' Runs only after the whole file is read, so layers are known whatever order the TABLES
        ' and ENTITIES sections come in. The header's bounds are finished by actualizar before
        ' being copied into the rectangle.
        Me.actualizarPropiedadesCapas()
        Call Me.cabecera.actualizar()
        Me.xMax = Me.cabecera.maxX
        Me.xMin = Me.cabecera.minX
        Me.yMax = Me.cabecera.maxY
        Me.yMin = Me.cabecera.minY

L0:
        If archivo IsNot Nothing Then archivo.Close()
        If Err.Number <> 0 Then Throw Err.GetException()
    End Sub

    Private Sub leerSeccionDXF(ByVal sr As IO.StreamReader)
        Dim linea As String = Nothing
        Dim Code As Integer

        ' A DXF file is read as pairs of lines, a group code then its value; code 0 with SECTION
        ' opens a section, and an EOF value or the end of the file ends reading.
        Do Until Code = 0 And linea = "SECTION"
            Code = sr.ReadLine
            linea = sr.ReadLine
            If linea = "EOF" Or linea Is Nothing Then Exit Sub
        Loop

        ' Pairs between SECTION and the first code-2 pair are skipped; the value of that code-2
        ' pair names the section.
        Do Until Code = 2 'Leo el tipo de seccion
            Code = sr.ReadLine
            linea = sr.ReadLine
            If linea Is Nothing Then Exit Sub
        Loop

        Select Case linea
            Case "HEADER"
                Call Me.leerHeader(sr)
            Case "CLASSES"
                Call Me.leerSeccionNULL(sr)
            Case "TABLES"
                Call Me.leerTables(sr)
            Case "ENTITIES"
                Call Me.leerEntities(sr)
            Case "BLOCKS"
                Call Me.leerBlocks(sr)
            Case "OBJECTS"
                Call Me.leerSeccionNULL(sr)
            ' Any section not handled above is skipped up to its ENDSEC, the same way as CLASSES
            ' and OBJECTS.
            Case Else
                Call Me.leerSeccionNULL(sr)
        End Select

    End Sub

    Private Sub leerHeader(ByVal sr As IO.StreamReader)
        Call Me.cabecera.leer(sr)
    End Sub

    Private Sub leerTables(ByVal sr As IO.StreamReader)
        Dim linea As String = Nothing
        Dim Code As Integer = 1
        Dim capa As dxfCapa

        ' Only LAYER records inside a TABLE are kept; other tables and their records are read past
        ' pair by pair until ENDTAB, and the outer loop runs to ENDSEC.
        Do Until Code = 0 And linea = "ENDSEC"
            Code = sr.ReadLine
            linea = sr.ReadLine
            If linea Is Nothing Then Exit Sub
            If Code = 0 And linea = "TABLE" Then
                Do Until (Code = 0 And linea = "ENDTAB") Or linea Is Nothing
                    If Code = 0 And linea = "LAYER" Then
                        capa = New dxfCapa
                        Call capa.crear()
                        Call capa.leer(sr)
                        capas.Add(capa)
                        ' capa.leer is relied on to stop right after consuming the code line of
                        ' the next pair. The code is therefore set to 0 here and only the value is
                        ' read, e.g. LAYER for another layer or ENDTAB.
                        Code = 0
                        linea = sr.ReadLine
                    Else
                        Code = sr.ReadLine
                        linea = sr.ReadLine
                    End If
                Loop
            End If
        Loop
    End Sub

    Private Sub leerEntities(ByVal sr As IO.StreamReader)
        Dim entidad As String = Nothing
        Dim Code As Integer = 1

        Code = sr.ReadLine
        entidad = sr.ReadLine

        ' Code and entidad always hold the current pair. Entity names are recognised only under
        ' code 0; any other pair, or an unhandled entity type, is skipped by reading the next
        ' pair.
        Do Until (Code = 0 And entidad = "ENDSEC") Or entidad Is Nothing
            If Code = 0 Then
                Select Case entidad
                    Case "POINT"
                        Call Me.leerPoint(sr)
                        ' Code is left at 0 because the entity reader is relied on to stop after
                        ' consuming the next pair's code line, so only its value is read here.
                        entidad = sr.ReadLine
                    Case "LINE"
                        Call Me.leerLine(sr)
                        entidad = sr.ReadLine
                    Case "TEXT"
                        Call Me.leerText(sr)
                        entidad = sr.ReadLine
                    Case "CIRCLE"
                        Call Me.leerCircle(sr)
                        entidad = sr.ReadLine
                    Case "POLYLINE"
                        Call Me.leerPolyLine(sr)
                        entidad = sr.ReadLine
                    Case "LWPOLYLINE"
                        Call Me.leerLWPolyLine(sr)
                        entidad = sr.ReadLine
                    Case "VERTEX"
                        Call Me.leerVertex(sr)
                        entidad = sr.ReadLine
                    Case Else
                        Code = sr.ReadLine
                        entidad = sr.ReadLine
                End Select
            Else
                Code = sr.ReadLine
                entidad = sr.ReadLine
            End If
        Loop
    End Sub

    Private Sub leerBlocks(ByVal sr As IO.StreamReader)
        Dim entidad As String = Nothing
        Dim Code As Integer = 1

        Code = sr.ReadLine
        entidad = sr.ReadLine
        Do Until (Code = 0 And entidad = "ENDSEC") Or entidad Is Nothing
            ' Entities inside a BLOCK are added to the same collections, and extend the same
            ' bounds, as those in ENTITIES. Anything outside a BLOCK is skipped.
            If Code = 0 And entidad = "BLOCK" Then
                Do Until (Code = 0 And entidad = "ENDBLK") Or entidad Is Nothing
                    If Code = 0 Then
                        Select Case entidad
                            Case "POINT"
                                Call Me.leerPoint(sr)
                                entidad = sr.ReadLine
                            Case "LINE"
                                Call Me.leerLine(sr)
                                entidad = sr.ReadLine
                            Case "TEXT"
                                Call Me.leerText(sr)
                                entidad = sr.ReadLine
                            Case "CIRCLE"
                                Call Me.leerCircle(sr)
                                entidad = sr.ReadLine
                            Case "POLYLINE"
                                Call Me.leerPolyLine(sr)
                                entidad = sr.ReadLine
                            Case "LWPOLYLINE"
                                Call Me.leerLWPolyLine(sr)
                                entidad = sr.ReadLine
                            Case "VERTEX"
                                Call Me.leerVertex(sr)
                                entidad = sr.ReadLine
                            Case Else
                                Code = sr.ReadLine
                                entidad = sr.ReadLine
                        End Select
                    Else
                        Code = sr.ReadLine
                        entidad = sr.ReadLine
                    End If
                Loop
            End If
            ' Moves past ENDBLK or the skipped pair. At the end of the stream ReadLine keeps
            ' returning Nothing, which ends the outer loop.
            Code = sr.ReadLine
            entidad = sr.ReadLine
        Loop
    End Sub

    ''' <summary>
    ''' Skips every pair up to code 0 with ENDSEC, or to the end of the file.
    ''' </summary>
    Private Sub leerSeccionNULL(ByVal sr As IO.StreamReader)
        Dim linea As String = Nothing
        Dim continuar As Boolean = True
        Dim Code As Integer

        Do Until continuar = False
            ' Code is converted from the text line, so a non-numeric code line raises an error
            ' that leer passes on to its caller.
            Code = sr.ReadLine
            linea = sr.ReadLine
            If (Code = 0 And linea = "ENDSEC") Or linea Is Nothing Then continuar = False
        Loop
    End Sub

    Private Sub leerPoint(ByVal sr As IO.StreamReader)
        Dim punto As dxfPunto
        punto = New dxfPunto
        punto.crear()
        Call punto.leer(sr)
        Me.puntos.Add(punto)

        ' A point extends the bounds by its own position.
        Call Me.cabecera.updateBounds(punto.X, punto.Y)
    End Sub

    Private Sub leerLine(ByVal sr As IO.StreamReader)
        Dim linea As dxfLinea
        linea = New dxfLinea
        linea.crear()
        Call linea.leer(sr)
        Me.lineas.Add(linea)

        ' Both end points extend the bounds, so the whole segment lies inside them.
        Call Me.cabecera.updateBounds(linea.x1, linea.y1)
        Call Me.cabecera.updateBounds(linea.x2, linea.y2)
    End Sub

    Private Sub leerText(ByVal sr As IO.StreamReader)
        Dim texto As dxfTexto
        texto = New dxfTexto
        texto.crear()
        Call texto.leer(sr)
        Me.textos.Add(texto)

        Call Me.cabecera.updateBounds(texto.X, texto.Y)
    End Sub

    Private Sub leerCircle(ByVal sr As IO.StreamReader)
        Dim elipse As dxfElipse
        elipse = New dxfElipse
        elipse.crear()
        Call elipse.leer(sr)
        Me.elipses.Add(elipse)

        ' The circle extends the bounds by the corners of its enclosing box. Example: centre (10,
        ' 5) with rad1 = rad2 = 2 adds (12, 7) and (8, 3).
        Call Me.cabecera.updateBounds(elipse.X + elipse.rad1, elipse.Y + elipse.rad2)
        Call Me.cabecera.updateBounds(elipse.X - elipse.rad1, elipse.Y - elipse.rad2)
    End Sub

    Private Sub leerPolyLine(ByVal sr As IO.StreamReader)
        Dim Polilinea As dxfPolilinea
        Polilinea = New dxfPolilinea
        Call Polilinea.crear()
        Call Polilinea.leer(sr)
        ' This polyline's vertices arrive afterwards as separate VERTEX entities; leerVertex
        ' attaches them and extends the bounds.
        Me.polilineas.Add(Polilinea)
    End Sub

    ''' <summary>
    ''' This method extends the bounds with the vertices read.
    ''' </summary>
    Private Sub leerLWPolyLine(ByVal sr As IO.StreamReader)
        Dim Polilinea As dxfPolilinea
        Polilinea = New dxfPolilinea
        Call Polilinea.crear()
        ' The vertices of a lightweight polyline are read within its own record, so the bounds are
        ' extended after the whole record is read.
        Call Polilinea.leerLWPolilinea(sr)
        Me.polilineas.Add(Polilinea)

        Dim vertice As dxfVertice
        For Each vertice In Polilinea.vertices
            Call Me.cabecera.updateBounds(vertice.X, vertice.Y)
        Next
    End Sub

    Private Sub leerVertex(ByVal sr As IO.StreamReader)
        Dim vertice As dxfVertice
        vertice = New dxfVertice
        Call vertice.crear()
        Call vertice.leer(sr)
        ' A VERTEX is attached to the most recently added polyline. A VERTEX read before any
        ' polyline would index item 0 of an empty Collection, which raises an error.
        Dim polilinea As dxfPolilinea = Me.polilineas(Me.polilineas.Count)
        polilinea.vertices.Add(vertice)

        Call Me.cabecera.updateBounds(vertice.X, vertice.Y)
    End Sub

    Function escribir(ByRef FileName As String) As Boolean
        Dim fd As Integer
        ' Kept so that the Finally block can restore the caller's culture whether the write
        ' succeeds or fails.
        Dim miCultura As Globalization.CultureInfo = Threading.Thread.CurrentThread.CurrentCulture
        Try
            ' DXF numbers take a decimal point whatever culture the program runs in; Format and
            ' PrintLine follow the thread's culture.
            Threading.Thread.CurrentThread.CurrentCulture = Globalization.CultureInfo.InvariantCulture
            ' fd starts at 0 and FreeFile returns a number of 1 or more. In the Catch block, a
            ' non-zero fd shows that a file number was taken and must be closed.
            fd = FreeFile()
            FileOpen(fd, FileName, OpenMode.Output)
            Call Me.escribirHeader(fd)
            Call Me.escribirEntities(fd)
            ' Closes the drawing after the HEADER and ENTITIES sections.
            PrintLine(fd, "  0") : PrintLine(fd, "EOF")
            FileClose(fd)
            Return True
        Catch ex As Exception
            If fd <> 0 Then FileClose(fd)
            Return False
        Finally
            Threading.Thread.CurrentThread.CurrentCulture = miCultura
        End Try
    End Function

    Sub escribirHeader(ByVal fd As Integer)
        PrintLine(fd, " 0 ")
        PrintLine(fd, "SECTION")
        PrintLine(fd, " 2 ")
        PrintLine(fd, "HEADER")

        ' The header writes its own pairs between the SECTION/HEADER pairs and ENDSEC.
        Call Me.cabecera.escribir(fd)

        PrintLine(fd, " 0 ")
        PrintLine(fd, "ENDSEC")
    End Sub

    Sub escribirTables(ByVal fd As Integer)
        PrintLine(fd, " 0 ")
        PrintLine(fd, "SECTION")
        PrintLine(fd, " 2 ")
        PrintLine(fd, "TABLES")

        PrintLine(fd, " 0 ")
        PrintLine(fd, "ENDSEC")
    End Sub

    Sub escribirEntities(ByVal fd As Integer)
        Dim elipse As dxfElipse
        Dim i As Integer
        Dim Warning As Integer = 1
        Dim linea As dxfLinea
        Dim Polilinea As dxfPolilinea
        Dim punto As dxfPunto
        Dim texto As dxfTexto

        PrintLine(fd, " 0 ")
        PrintLine(fd, "SECTION")
        PrintLine(fd, " 2 ")
        PrintLine(fd, "ENTITIES")

        ' Entities are written grouped by type: lines, points, texts, ellipses, then polylines.
        ' The order in which they were read is not kept across types.
        For i = 1 To Me.lineas.Count
            linea = Me.lineas(i)
            Call linea.escribir(fd, Warning)
        Next i

        For i = 1 To Me.puntos.Count
            punto = Me.puntos(i)
            Call punto.escribir(fd, Warning)
        Next i

        For i = 1 To Me.textos.Count
            texto = Me.textos(i)
            Call texto.escribir(fd, Warning)
        Next i

        For i = 1 To Me.elipses.Count
            elipse = Me.elipses(i)
            Call elipse.escribir(fd, Warning)
        Next i

        For i = 1 To Me.polilineas.Count
            Polilinea = Me.polilineas(i)
            Call Polilinea.escribir(fd, Warning)
        Next i

        PrintLine(fd, " 0 ")
        PrintLine(fd, "ENDSEC")
    End Sub

    ''' <summary>
    ''' Index is 1-based; an index of 0 or above Count raises an error from the Collection.
    ''' </summary>
    Public Function obtenerLinea(ByRef Index As Integer) As dxfLinea
        Dim obj As dxfLinea
        obj = Me.lineas(Index)
        Return obj
    End Function

    Public Function obtenerElipse(ByRef Index As Integer) As dxfElipse
        Dim obj As dxfElipse
        obj = Me.elipses(Index)
        Return obj
    End Function

    Public Function obtenerTexto(ByRef Index As Integer) As dxfTexto
        Dim obj As dxfTexto
        obj = Me.textos(Index)
        Return obj
    End Function

    Public Function obtenerPunto(ByRef Index As Integer) As dxfPunto
        Dim obj As dxfPunto
        obj = Me.puntos(Index)
        Return obj
    End Function

    Public Function obtenerPolilinea(ByRef Index As Integer) As dxfPolilinea
        Dim obj As dxfPolilinea
        obj = Me.polilineas(Index)
        Return obj
    End Function

    ''' <summary>
    ''' Bounds here go through computar with the Z values as well. The inherited xMin, xMax, yMin
    ''' and yMax are not updated by insertion.
    ''' </summary>
    Sub insertarLinea(ByRef obj As dxfLinea)
        Me.lineas.Add(obj)
        Me.cabecera.computar(obj.x1, obj.y1, obj.z1)
        Me.cabecera.computar(obj.x2, obj.y2, obj.z2)
    End Sub

    Sub insertarTexto(ByRef obj As dxfTexto)
        Me.textos.Add(obj)
        Me.cabecera.computar(obj.X, obj.Y, obj.Z)
    End Sub

    Sub insertarElipse(ByRef obj As dxfElipse)
        Me.elipses.Add(obj)
        Me.cabecera.computar(obj.X, obj.Y, obj.Z)
    End Sub

    Sub insertarPolilinea(ByRef obj As dxfPolilinea)
        '... Sin implementar
    End Sub

    Sub insertarPunto(ByRef obj As dxfPunto)
        Me.puntos.Add(obj)
        Me.cabecera.computar(obj.X, obj.Y, obj.Z)
    End Sub

    ''' <summary>
    ''' Every entity gets the same factor, the header's maxY and minX already multiplied by factor,
    ''' and the offsets, so all of them share one placement. Ellipses are painted first and texts
    ''' last, so later kinds are drawn over earlier ones.
    ''' </summary>
    Sub dibujar(ByRef draw As Graphics, ByRef factor As Double, ByRef offsetX As Double, ByRef offsetY As Double)
        Dim i As Integer
        Dim elipse As dxfElipse
        For i = 1 To Me.elipses.Count
            elipse = Me.elipses(i)
            elipse.dibujar(draw, factor, Me.cabecera.maxY * factor, Me.cabecera.minX * factor, offsetX, offsetY)
        Next i

        Dim punto As dxfPunto
        For i = 1 To Me.puntos.Count
            punto = Me.puntos(i)
            punto.dibujar(draw, factor, Me.cabecera.maxY * factor, Me.cabecera.minX * factor, offsetX, offsetY)
        Next i

        Dim linea As dxfLinea
        For i = 1 To Me.lineas.Count
            linea = Me.lineas(i)
            linea.dibujar(draw, factor, Me.cabecera.maxY * factor, Me.cabecera.minX * factor, offsetX, offsetY)
        Next i

        Dim polilinea As dxfPolilinea
        For i = 1 To Me.polilineas.Count
            polilinea = Me.polilineas(i)
            polilinea.dibujar(draw, factor, Me.cabecera.maxY * factor, Me.cabecera.minX * factor, offsetX, offsetY)
        Next i

        Dim texto As dxfTexto
        For i = 1 To Me.textos.Count
            texto = Me.textos(i)
            texto.dibujar(draw, factor, Me.cabecera.maxY * factor, Me.cabecera.minX * factor, offsetX, offsetY)
        Next i
    End Sub
End Class
