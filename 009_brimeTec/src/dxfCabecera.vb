''' <summary>
''' Holds the bounds of a DXF header section, reading its limit and extent variables from a stream
''' and writing them back as group-code pairs. Three sets of bounds share the class: working bounds
''' grown from entity coordinates, limits and extents, each starting at a ±9999999 sentinel that the
''' other methods treat as unset. leer fills limits and extents, actualizar folds them into the
''' working bounds, and escribir writes extents and limits, filling any still-unset set from the
''' working bounds.
''' </summary>
Friend Class dxfCabecera
    Public version As String
    Public nombre As String
    Public color As Integer

    Public maxX As Double
    Public maxY As Double
    Public maxZ As Double
    Public minX As Double
    Public minY As Double
    Public minZ As Double
    Private rMaxX As Double
    Private rMaxY As Double
    Private rMaxZ As Double
    Private rMinX As Double
    Private rMinY As Double
    Private rMinZ As Double
    Private eMaxX As Double
    Private eMaxY As Double
    Private eMaxZ As Double
    Private eMinX As Double
    Private eMinY As Double
    Private eMinZ As Double

    ''' <summary>
    ''' Maxima start at -9999999 and minima at 9999999 so that the first coordinate compared
    ''' replaces both; keep these values exact, because actualizar and escribir test equality with
    ''' them to detect unset bounds.
    ''' </summary>
    Protected Sub iniciaClase()
        Me.version = "ACAD14"
        Me.nombre = "CABECERA"
        Me.color = 0

        maxX = -9999999
        maxY = -9999999
        maxZ = -9999999
        minX = 9999999
        minY = 9999999
        minZ = 9999999
        rMaxX = -9999999
        rMaxY = -9999999
        rMaxZ = -9999999
        rMinX = 9999999
        rMinY = 9999999
        rMinZ = 9999999
        eMaxX = -9999999
        eMaxY = -9999999
        eMaxZ = -9999999
        eMinX = 9999999
        eMinY = 9999999
        eMinZ = 9999999
    End Sub

    Public Sub New()
        iniciaClase()
    End Sub

#Region "WRITE/READ"
    '----NOTA (lectura de datos para escritura posterior)
    'lee tanto datos del HEADER como del CLASSES 
    'ojo lee unicamente las variables más comúnes
    Public Sub leer(ByRef sr As System.IO.StreamReader)
        Dim var As String = Nothing
        Dim param As Integer
        Dim tipo As Integer = 1
        ' Values pass through a Double, so full coordinate precision is kept.
        Dim valor_num As Double
        ' Reads code/value line pairs until a code 0 line; the stream must sit on the first group
        ' code of the section, and a code 0 reached after a variable also consumes the following
        ' line into var.
        tipo = CInt(sr.ReadLine())
        Do Until (tipo = 0) Or (var = "ENDSEC")
            ' Code 9 starts a variable, so its name and first group code are read; -9 marks a
            ' further group code of the same variable, already read into param below, so var still
            ' holds the name.
            If tipo = 9 Or tipo = -9 Then   'DECIMAL
                If tipo = 9 Then
                    var = sr.ReadLine
                    param = CInt(sr.ReadLine())
                Else
                    tipo = -tipo
                End If
                Select Case var
                    ' $ACADVER and unlisted variables read their value into var, replacing the
                    ' name, so later group codes of that variable keep falling to Case Else unless
                    ' the value equals a listed name.
                    Case "$ACADVER"
                        var = sr.ReadLine
                        If param = 1 Then

                        End If
                    Case "$LIMMAX"
                        valor_num = funGene.funExtensiones.ToNumber(sr.ReadLine)
                        ' Group codes 10, 20 and 30 pick X, Y and Z; any other code leaves the
                        ' value unstored.
                        Select Case param
                            Case 10
                                rMaxX = valor_num
                            Case 20
                                rMaxY = valor_num
                            Case 30
                                rMaxZ = valor_num
                        End Select
                    Case "$LIMMIN"
                        valor_num = funGene.funExtensiones.ToNumber(sr.ReadLine)
                        Select Case param
                            Case 10
                                rMinX = valor_num
                            Case 20
                                rMinY = valor_num
                            Case 30
                                rMinZ = valor_num
                        End Select
                    Case "$EXTMAX"
                        valor_num = funGene.funExtensiones.ToNumber(sr.ReadLine)
                        Select Case param
                            Case 10
                                eMaxX = valor_num
                            Case 20
                                eMaxY = valor_num
                            Case 30
                                eMaxZ = valor_num
                        End Select
                    Case "$EXTMIN"
                        valor_num = funGene.funExtensiones.ToNumber(sr.ReadLine)
                        Select Case param
                            Case 10
                                eMinX = valor_num
                            Case 20
                                eMinY = valor_num
                            Case 30
                                eMinZ = valor_num
                        End Select
                    Case "$LTSCALE"
                        ' The value is read only to keep the line pairs aligned.
                        valor_num = funGene.funExtensiones.ToNumber(sr.ReadLine)
                        If param = 40 Then

                        End If
                    Case Else
                        var = sr.ReadLine
                End Select
                ' Example: after "9, $EXTMIN, 10, 1.5" stores eMinX = 1.5, a next code 20 sets
                ' tipo to -9 and the following value goes to eMinY; a code 9 instead reads a new
                ' name on the next pass.
                param = CInt(sr.ReadLine())
                tipo = -9
                If param = 9 Then      'es la variable de extensión
                    tipo = 9
                End If
                If param = 0 Then
                    tipo = 0
                    var = sr.ReadLine()
                End If
            Else
                ' When the first code is neither 9 nor 0, each later line is read into var until
                ' one reads ENDSEC.
                var = sr.ReadLine
            End If
        Loop
    End Sub
     ''' <summary>
     ''' Extents are written in 3D and limits only in X and Y, all with one decimal. Extents and
     ''' limits never set (a drawing read without them, or bounds grown with updateBounds) are
     ''' written from the working bounds, and an unset Z as 0.
     ''' </summary>
     Public Sub escribir(ByVal fd As Integer)
        ' These fallbacks are stored in the fields, so after escribir the extents and limits are
        ' no longer at the sentinel and a later actualizar would take them as read values.
        If eMinX = 9999999 Then eMinX = minX : eMinY = minY : eMaxX = maxX : eMaxY = maxY
        If eMinZ = 9999999 Then eMinZ = If(minZ = 9999999, 0, minZ) : eMaxZ = If(maxZ = -9999999, 0, maxZ)
        If rMinX = 9999999 Then rMinX = minX : rMinY = minY : rMaxX = maxX : rMaxY = maxY
        PrintLine(fd, "  9")
        PrintLine(fd, "$EXTMIN")
        PrintLine(fd, " 10")
        PrintLine(fd, Format(eMinX, "0.0"))
        PrintLine(fd, " 20")
        PrintLine(fd, Format(eMinY, "0.0"))
        PrintLine(fd, " 30")
        PrintLine(fd, Format(eMinZ, "0.0"))

        PrintLine(fd, "  9")
        PrintLine(fd, "$EXTMAX")
        PrintLine(fd, " 10")
        PrintLine(fd, Format(eMaxX, "0.0"))
        PrintLine(fd, " 20")
        PrintLine(fd, Format(eMaxY, "0.0"))
        PrintLine(fd, " 30")
        PrintLine(fd, Format(eMaxZ, "0.0"))

        PrintLine(fd, "  9")
        PrintLine(fd, "$LIMMIN")
        PrintLine(fd, " 10")
        PrintLine(fd, Format(rMinX, "0.0"))
        PrintLine(fd, " 20")
        PrintLine(fd, Format(rMinY, "0.0"))

        PrintLine(fd, "  9")
        PrintLine(fd, "$LIMMAX")
        PrintLine(fd, " 10")
        PrintLine(fd, Format(rMaxX, "0.0"))
        PrintLine(fd, " 20")
        PrintLine(fd, Format(rMaxY, "0.0"))

    End Sub
#End Region

#Region "UPDATERS"
    ''' <summary>
    ''' Grows only the X and Y working bounds; Z, limits and extents stay as they are, so escribir
    ''' later derives them from these bounds.
    ''' </summary>
    Public Sub updateBounds(ByRef x As Double, ByRef y As Double)
        If maxX < x Then
            maxX = x
        End If
        If minX > x Then
            minX = x
        End If
        If maxY < y Then
            maxY = y
        End If
        If minY > y Then
            minY = y
        End If
    End Sub
    Public Sub actualizar()
        ' Limits only narrow the working bounds, then any set extents override them. Example:
        ' entities give minX = -50, rMinX = 0 and eMinX = 5, so minX becomes 0 and then 5.
        If rMinX > minX And rMinX <> 9999999 Then minX = rMinX
        If rMinY > minY And rMinY <> 9999999 Then minY = rMinY
        If rMaxX < maxX And rMaxX <> -9999999 Then maxX = rMaxX
        If rMaxY < maxY And rMaxY <> -9999999 Then maxY = rMaxY
        If eMinX <> 9999999 Then minX = eMinX
        If eMinY <> 9999999 Then minY = eMinY
        If eMaxX <> -9999999 Then maxX = eMaxX
        If eMaxY <> -9999999 Then maxY = eMaxY
    End Sub
    ''' <summary>
    ''' Also copies the grown 3D bounds into both limits and extents, replacing any values leer
    ''' stored, so escribir writes exactly the computed box.
    ''' </summary>
    Public Sub computar(ByRef x As Double, ByRef y As Double, ByRef z As Double)
        If maxX < x Then
            maxX = x
        End If
        If minX > x Then
            minX = x
        End If
        If maxY < y Then
            maxY = y
        End If
        If minY > y Then
            minY = y
        End If
        If maxZ < z Then
            maxZ = z
        End If
        If minZ > z Then
            minZ = z
        End If
        rMaxX = maxX
        rMaxY = maxY
        rMaxZ = maxZ
        rMinX = minX
        rMinY = minY
        rMinZ = minZ
        eMaxX = maxX
        eMaxY = maxY
        eMaxZ = maxZ
        eMinX = minX
        eMinY = minY
        eMinZ = minZ
    End Sub
#End Region

End Class
