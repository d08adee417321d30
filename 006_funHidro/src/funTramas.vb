' Turns compact pattern codes into hatch and symbol fills drawn with GDI+. A code is one letter
' followed by 12-character blocks; cortaCadenaTrama splits it into blocks and
' cortaCadenaParteTrama reads each block into a vTrama layer. dibuTrama draws a clsTrama's layers
' into an offscreen bitmap through the private pintaTrama, which draws lines itself or places
' symbols through llamaPintaSimbolo and pintaSimbolo, and those call funGDI.pintaPunto. The bitmap
' is then made transparent if asked and copied onto the target Graphics. The two public pintaTrama
' overloads do the same for a PictureBox background, and listaTramasBasicas supplies a ready-made
' catalogue of codes.
Imports System.Drawing
Imports funGDI
Imports funGene

Public Module funTramas
    ''' <summary>
    ''' Character codes handed to Chr by patterns 301 to 316, indexed by numTrama - 301, so the 16
    ''' entries cover exactly that range. The array is only read.
    ''' </summary>
    Dim aLetras() As Integer = {43, 120, 118, 111, 48, 79, 167, 126, 127, 176, 34, 39, 124, 187, 164, 165}

    ''' <summary>
    ''' Builds the catalogue of predefined patterns. Each clsSimbolo gets the next group number, 1
    ''' to 41 in list order, so reordering or inserting entries renumbers everything after them.
    ''' Every code is "a" plus one 12-character block, so each entry is a single-layer pattern.
    ''' </summary>
    Friend Function listaTramasBasicas() As List(Of clsSimbolo)
        Dim miLista As New List(Of clsSimbolo)
        Dim nKGrupo As Integer = 0

        nKGrupo += 1
        miLista.Add(New clsSimbolo(nKGrupo) With {.Trama = "a000000000000", .sDescri = "Sin definir"})

        nKGrupo += 1
        miLista.Add(New clsSimbolo(nKGrupo) With {.Trama = "a101012000200", .sDescri = "Calizas"})

        nKGrupo += 1
        miLista.Add(New clsSimbolo(nKGrupo) With {.Trama = "a102012000200", .sDescri = "Calizas recristalizadas"})

        nKGrupo += 1
        miLista.Add(New clsSimbolo(nKGrupo) With {.Trama = "a111012000200", .sDescri = "Dolomías"})

        nKGrupo += 1
        miLista.Add(New clsSimbolo(nKGrupo) With {.Trama = "a112012000200", .sDescri = "Dolomías recristalizadas"})

        nKGrupo += 1
        miLista.Add(New clsSimbolo(nKGrupo) With {.Trama = "a121012000200", .sDescri = "Pizarras"})

        nKGrupo += 1
        miLista.Add(New clsSimbolo(nKGrupo) With {.Trama = "a122011500000", .sDescri = "Arenas"})

        nKGrupo += 1
        miLista.Add(New clsSimbolo(nKGrupo) With {.Trama = "a123011500000", .sDescri = "Arcilla"})

        nKGrupo += 1
        miLista.Add(New clsSimbolo(nKGrupo) With {.Trama = "a12001250A000", .sDescri = "Margas"})

        nKGrupo += 1
        miLista.Add(New clsSimbolo(nKGrupo) With {.Trama = "a124011500000", .sDescri = ""})

        nKGrupo += 1
        miLista.Add(New clsSimbolo(nKGrupo) With {.Trama = "a125011500000", .sDescri = ""})

        nKGrupo += 1
        miLista.Add(New clsSimbolo(nKGrupo) With {.Trama = "a126011500000", .sDescri = ""})

        nKGrupo += 1
        miLista.Add(New clsSimbolo(nKGrupo) With {.Trama = "a501011505120", .sDescri = "Grava 1"})

        nKGrupo += 1
        miLista.Add(New clsSimbolo(nKGrupo) With {.Trama = "a502011505120", .sDescri = "Grava 2"})

        nKGrupo += 1
        miLista.Add(New clsSimbolo(nKGrupo) With {.Trama = "a503011505120", .sDescri = "Grava 3"})

        nKGrupo += 1
        miLista.Add(New clsSimbolo(nKGrupo) With {.Trama = "a50401250B150", .sDescri = "Hexágono"})

        nKGrupo += 1
        miLista.Add(New clsSimbolo(nKGrupo) With {.Trama = "a50501200A150", .sDescri = "Araña"})

        nKGrupo += 1
        miLista.Add(New clsSimbolo(nKGrupo) With {.Trama = "a506012007150", .sDescri = "Fósiles"})

        nKGrupo += 1
        miLista.Add(New clsSimbolo(nKGrupo) With {.Trama = "a20101300A000", .sDescri = "Círculos"})

        nKGrupo += 1
        miLista.Add(New clsSimbolo(nKGrupo) With {.Trama = "a202013006000", .sDescri = "Círculos rellenos"})

        nKGrupo += 1
        miLista.Add(New clsSimbolo(nKGrupo) With {.Trama = "a20501300B000", .sDescri = "Elipse horizontal"})

        nKGrupo += 1
        miLista.Add(New clsSimbolo(nKGrupo) With {.Trama = "a20601300B000", .sDescri = "Elipse horizontal rellena"})

        nKGrupo += 1
        miLista.Add(New clsSimbolo(nKGrupo) With {.Trama = "a20401300B000", .sDescri = "Elipse vertical rellena"})

        nKGrupo += 1
        miLista.Add(New clsSimbolo(nKGrupo) With {.Trama = "a20701300A000", .sDescri = "Uña"})

        nKGrupo += 1
        miLista.Add(New clsSimbolo(nKGrupo) With {.Trama = "a305012003000", .sDescri = "0"})

        nKGrupo += 1
        miLista.Add(New clsSimbolo(nKGrupo) With {.Trama = "a301012003000", .sDescri = "+"})

        nKGrupo += 1
        miLista.Add(New clsSimbolo(nKGrupo) With {.Trama = "a302012003000", .sDescri = "x"})

        nKGrupo += 1
        miLista.Add(New clsSimbolo(nKGrupo) With {.Trama = "a303012003000", .sDescri = "v"})

        nKGrupo += 1
        miLista.Add(New clsSimbolo(nKGrupo) With {.Trama = "a307012003000", .sDescri = ""})

        nKGrupo += 1
        miLista.Add(New clsSimbolo(nKGrupo) With {.Trama = "a308012003000", .sDescri = "~"})

        nKGrupo += 1
        miLista.Add(New clsSimbolo(nKGrupo) With {.Trama = "a310012003000", .sDescri = ""})

        nKGrupo += 1
        miLista.Add(New clsSimbolo(nKGrupo) With {.Trama = "a311012003000", .sDescri = ""})

        nKGrupo += 1
        miLista.Add(New clsSimbolo(nKGrupo) With {.Trama = "a313012003000", .sDescri = ""})

        nKGrupo += 1
        miLista.Add(New clsSimbolo(nKGrupo) With {.Trama = "a314012003000", .sDescri = ""})

        nKGrupo += 1
        miLista.Add(New clsSimbolo(nKGrupo) With {.Trama = "a315012003000", .sDescri = ""})

        nKGrupo += 1
        miLista.Add(New clsSimbolo(nKGrupo) With {.Trama = "a316012003000", .sDescri = ""})

        nKGrupo += 1
        miLista.Add(New clsSimbolo(nKGrupo) With {.Trama = "a401012003000", .sDescri = "Yesos"})

        nKGrupo += 1
        miLista.Add(New clsSimbolo(nKGrupo) With {.Trama = "a403011503000", .sDescri = "Sílice"})

        nKGrupo += 1
        miLista.Add(New clsSimbolo(nKGrupo) With {.Trama = "a208011001000", .sDescri = "Puntos"})

        nKGrupo += 1
        miLista.Add(New clsSimbolo(nKGrupo) With {.Trama = "a402012003000", .sDescri = "Uves"})

        nKGrupo += 1
        miLista.Add(New clsSimbolo(nKGrupo) With {.Trama = "a406011503000", .sDescri = "Cuadraditos"})

        nKGrupo += 1
        miLista.Add(New clsSimbolo(nKGrupo) With {.Trama = "a801011000000", .sDescri = "Líneas con ángulo"})

        Return miLista
    End Function


    ''' <summary>
    ''' Returns the layers of a pattern code, or an empty list if the code is too short, does not
    ''' start with "a" or "b" (either case), or has a body whose length is not a multiple of 12. The
    ''' two prefixes are handled identically. For example, "a101012000200" yields one layer, and a
    ''' 25-character code yields two layers.
    ''' </summary>
    Friend Function cortaCadenaTrama(ByVal sCadenaTrama As String) As List(Of vTrama)
        Dim miLista As New List(Of vTrama)
        If sCadenaTrama.Trim.Length > 12 Then
            Dim c As Char = sCadenaTrama.Substring(0, 1).ToLower
            Dim sBloques As String
            Dim nPos As Integer = 0

            Select Case c
                Case "a", "b"
                    Dim nNumBloq As Integer
                    sBloques = sCadenaTrama.Substring(1)
                    If sBloques.Length Mod 12 = 0 Then
                        nNumBloq = sBloques.Length \ 12

                        Dim sBloque As String
                        Dim vParte As vTrama
                        For n As Integer = 1 To nNumBloq
                            sBloque = sBloques.Substring(nPos, 12)
                            vParte = cortaCadenaParteTrama(sBloque)
                            ' A block that parses to numTrama 0, whether from a bad digit or an
                            ' all-zero number, ends the list, so layers after it are dropped but
                            ' earlier ones are kept.
                            If vParte.numTrama > 0 Then
                                miLista.Add(vParte)
                                nPos += 12
                                Continue For
                            End If
                            Exit For
                        Next
                    End If

                Case Else
            End Select
        End If

        Return miLista
    End Function


    ''' <summary>
    ''' Reads one 12-character block: characters 0-2 give the pattern number, 3-4 the colour code,
    ''' 5-7 the size, 8 a hex digit, and 9-11 the offset or angle. For example, "501011505120" gives
    ''' pattern 501, colour code 01, size 150/15 = 10, digit 5, and offset 120/15 = 8. Any other
    ''' length returns numTrama 0 with the other fields left at their defaults.
    ''' </summary>
    Friend Function cortaCadenaParteTrama(ByVal sParteTrama As String) As vTrama
        Dim u As New vTrama
        u.numTrama = 0
        Try
            If sParteTrama.Length = 12 Then
                u.numTrama = sParteTrama.Substring(0, 3).ToNumber
                u.colorTrama = colorFromQGColor(sParteTrama.Substring(3, 2).ToNumber)
                Dim nn As Single
                nn = sParteTrama.Substring(5, 3).ToNumber
                ' Sizes are stored in fifteenths: "200" becomes Math.Round(13.33) = 13, and "250"
                ' becomes 17.
                u.tamTrama = Math.Round(nn / 15, 0)
                ' The single digit is hexadecimal, so "A" is 10 and "B" is 11. A non-hex character
                ' makes Convert throw, and the Catch then zeroes numTrama.
                Dim n2 As Integer = Convert.ToInt32(sParteTrama.Substring(8, 1), 16)
                u.cadTrama = n2

                nn = sParteTrama.Substring(9, 3).ToNumber
                ' Patterns 800 and above reuse the last three digits as an angle in degrees, not
                ' divided by 15; all others use them as an offset in fifteenths.
                If u.numTrama < 800 Then
                    u.desplazamiento = Math.Round(nn / 15, 0)
                    u.angulo = 0
                Else
                    u.desplazamiento = 0
                    u.angulo = (nn)
                End If
            End If
        Catch ex As Exception
            ' Any parse failure reports numTrama 0, which cortaCadenaTrama treats as the end of
            ' the layers.
            u.numTrama = 0
        End Try

        Return u
    End Function


    ''' <summary>
    ''' Renders a whole pattern into a temporary bitmap the size of the area, then copies it to G at
    ''' the given position. Drawing offscreen lets the background colour be keyed out afterwards
    ''' without touching what is already on G.
    ''' </summary>
    Public Sub dibuTrama(ByVal G As Graphics, ByVal nnLeft As Single, ByVal nnTop As Single, ByVal nnWidth As Single, ByVal nnHeight As Single, ByVal laTrama As clsTrama)
        Dim laParteTrama As vTrama
        Dim nLin As Integer = 0, nDesp As Single = 0
        ' The Single sizes are converted to Integer by rounding (10.4 becomes 10). Bitmap rejects
        ' a zero width or height, so the area must be at least one pixel each way after rounding.
        Dim nAnc As Integer = nnWidth
        Dim nAlt As Integer = nnHeight
        Using mapTrama As New Bitmap(nAnc, nAlt), draw As Graphics = Graphics.FromImage(mapTrama)
            draw.Clear(laTrama.ColorFondoTrama)

            Select Case laTrama.TipoTrama
                Case tipo_trama.Normal
                    ' Normal draws only the first layer and needs at least one layer to exist; any
                    ' further layers are ignored.
                    pintaTrama(draw, nnWidth, nnHeight, laTrama.PartesDeLaTrama(0), laTrama.TipoTrama, 1)

                Case tipo_trama.Superpuesta
                    ' Layers are drawn over one another in list order, so later layers cover
                    ' earlier ones where they overlap.
                    For Each laParteTrama In laTrama.PartesDeLaTrama
                        pintaTrama(draw, nnWidth, nnHeight, laParteTrama, laTrama.TipoTrama, 1)
                    Next

                ' Alternante stacks one row of each layer in turn down the area, cycling through the
                ' layers. The running top is passed in place of the height, and each pattern, seeing
                ' Alternante, starts its rows there, so each call draws one band. Each layer's offset
                ' is its band height; a layer with no offset takes one row of its own cell size.
                Case tipo_trama.Alternante
                    Dim nk As Integer = 0
                    Dim nfAlto As Single = 0
                    Dim nj As Integer = 0
                    Do While nfAlto <= nnHeight
                        laParteTrama = laTrama.PartesDeLaTrama(nj)
                        ' nk counts bands from 1 and is passed as nLin, so its parity flips the
                        ' stagger of each pattern from one band to the next.
                        nk += 1
                        pintaTrama(draw, nnWidth, nfAlto, laParteTrama, laTrama.TipoTrama, nk)
                        nfAlto += If(laParteTrama.desplazamiento > 0, laParteTrama.desplazamiento, laParteTrama.tamTrama)
                        nj += 1
                        If nj >= laTrama.PartesDeLaTrama.Count Then nj = 0
                    Loop

            End Select
            ' Done after drawing, so any stroke drawn in exactly the background colour also
            ' becomes transparent.
            If laTrama.FondoTransparente Then
                mapTrama.MakeTransparent(laTrama.ColorFondoTrama)
            End If

            funGDI.pintaImagen(G, mapTrama, nnLeft, nnTop, nnWidth, nnHeight)
        End Using
    End Sub


    ''' <summary>
    ''' Draws one symbol centred on (nXxx, nYyy) by mapping the symbol number to a funGDI.pintaPunto
    ''' shape code, a width and a height, and by choosing whether the brush is passed. Numbers not
    ''' listed draw nothing.
    ''' </summary>
    Private Sub pintaSimbolo(ByRef draw As Graphics, ByVal nXxx As Double, ByVal nYyy As Double, ByVal miLapiz As Pen, ByVal miBrocha As Brush, ByVal nSimbolo As Integer, ByVal nTamTrama As Single, ByVal nTamSimbol As Single, bTamExacto As Boolean)
        Dim nX As Single
        ' With bTamExacto the size is nTamSimbol as given; otherwise it is derived from the cell
        ' size. For example, case 3 with a 13-pixel cell gives 13 / 2.5 = 5.2.
        Select Case nSimbolo
            Case 1
                Dim nTam As Single = nTamSimbol * 1.0F
                funGDI.pintaPunto(draw, nXxx, nYyy, miLapiz, miBrocha, 101, nTam, nTam)
            Case 2
                ' Width is half the cell, and height is nTamSimbol even when bTamExacto is False.
                Dim nXx As Single = nTamTrama / 2.0F
                Dim nYy As Single = nTamSimbol * 1.0F
                funGDI.pintaPunto(draw, nXxx, nYyy, miLapiz, miBrocha, 102, nXx, nYy)
            Case 3
                If bTamExacto Then
                    nX = nTamSimbol
                Else
                    nX = nTamTrama / 2.5F
                End If
                funGDI.pintaPunto(draw, nXxx, nYyy, miLapiz, Nothing, 101, nX, nX)
            Case 4
                If bTamExacto Then
                    nX = nTamSimbol
                Else
                    nX = nTamTrama / 2.5F
                End If
                funGDI.pintaPunto(draw, nXxx, nYyy, miLapiz, miBrocha, 101, nX, nX)
            Case 5
                If bTamExacto Then
                    nX = nTamSimbol
                Else
                    nX = nTamTrama / 2.1F
                End If
                ' Width-dominant ellipse proportions: a size of 7 gives 7 × 4. Cases 52 and 53
                ' swap the axes to make the height the larger one.
                funGDI.pintaPunto(draw, nXxx, nYyy, miLapiz, miBrocha, 101, nX, nX / 1.75F)
            Case 51
                If bTamExacto Then
                    nX = nTamSimbol
                Else
                    nX = nTamTrama / 2.1F
                End If
                funGDI.pintaPunto(draw, nXxx, nYyy, miLapiz, Nothing, 101, nX, nX / 1.75F)
            Case 52
                Dim nY As Single
                If bTamExacto Then
                    nY = nTamSimbol
                Else
                    nY = nTamTrama / 2.1F
                End If
                funGDI.pintaPunto(draw, nXxx, nYyy, miLapiz, miBrocha, 101, nY / 1.75F, nY)
            Case 53
                Dim nY As Single
                If bTamExacto Then
                    nY = nTamSimbol
                Else
                    nY = nTamTrama / 2.1F
                End If
                funGDI.pintaPunto(draw, nXxx, nYyy, miLapiz, Nothing, 101, nY / 1.5F, nY)
            Case 6
                If bTamExacto Then
                    nX = nTamSimbol
                Else
                    nX = nTamTrama / 2.5F
                End If
                funGDI.pintaPunto(draw, nXxx, nYyy, miLapiz, Nothing, 106, nX, nX)
            Case 7
                If bTamExacto Then
                    nX = nTamSimbol
                Else
                    nX = nTamTrama / 1.75F
                End If
                funGDI.pintaPunto(draw, nXxx, nYyy, miLapiz, Nothing, 107, nX, nX)
            Case 8
                If bTamExacto Then
                    nX = nTamSimbol
                Else
                    nX = nTamTrama / 2.5F
                End If
                funGDI.pintaPunto(draw, nXxx, nYyy, miLapiz, miBrocha, 108, nX, nX)
            Case 9
                If bTamExacto Then
                    nX = nTamSimbol
                Else
                    nX = nTamTrama / 1.1F
                End If
                funGDI.pintaPunto(draw, nXxx, nYyy, miLapiz, miBrocha, 108, nX, nX)
            Case 10
                If bTamExacto Then
                    nX = nTamSimbol
                Else
                    nX = nTamTrama / 1.5F
                End If
                funGDI.pintaPunto(draw, nXxx, nYyy, miLapiz, miBrocha, 110, nX, nX)

            Case 11
                If bTamExacto Then
                    nX = nTamSimbol
                Else
                    nX = nTamTrama / 2.5F
                End If
                funGDI.pintaPunto(draw, nXxx, nYyy, miLapiz, miBrocha, 111, nX, nX)
            Case 111
                Dim nY As Single
                If bTamExacto Then
                    nY = nTamSimbol
                Else
                    nY = nTamTrama / 2.5F
                End If
                ' Shape 111 with its width cut to a third of its height, which is how pattern 403
                ' draws its marks.
                funGDI.pintaPunto(draw, nXxx, nYyy, miLapiz, miBrocha, 111, nY / 3, nY)
            Case 12
                If bTamExacto Then
                    nX = nTamSimbol
                Else
                    nX = nTamTrama / 2.5F
                End If
                funGDI.pintaPunto(draw, nXxx, nYyy, miLapiz, Nothing, 112, nX, nX)
            Case 13
                If bTamExacto Then
                    nX = nTamSimbol
                Else
                    nX = nTamTrama / 2.1F
                End If
                funGDI.pintaPunto(draw, nXxx, nYyy, miLapiz, Nothing, 113, nX, nX / 2)
            Case 131
                If bTamExacto Then
                    nX = nTamSimbol
                Else
                    nX = nTamTrama / 2.1F
                End If
                funGDI.pintaPunto(draw, nXxx, nYyy, miLapiz, miBrocha, 113, nX, nX / 2)
            Case 14, 18, 19, 20
                ' These symbol numbers map directly to shape 100 + n, so 14 becomes 114 and 20
                ' becomes 120.
                Dim nAux As Integer = 100 + nSimbolo
                If bTamExacto Then
                    nX = nTamSimbol
                Else
                    nX = nTamTrama / 1.75F
                End If
                funGDI.pintaPunto(draw, nXxx, nYyy, miLapiz, Nothing, nAux, nX, nX)
            Case 15
                If bTamExacto Then
                    nX = nTamSimbol
                Else
                    nX = nTamTrama / 1.5F
                End If
                funGDI.pintaPunto(draw, nXxx, nYyy, miLapiz, Nothing, 115, nX, nX)
            Case 16
                If bTamExacto Then
                    nX = nTamSimbol
                Else
                    nX = nTamTrama / 2.5F
                End If
                funGDI.pintaPunto(draw, nXxx, nYyy, miLapiz, Nothing, 116, nX, nX)
            Case 17
                If bTamExacto Then
                    nX = nTamSimbol
                Else
                    nX = nTamTrama / 2.5F
                End If
                Dim nY As Single = nX * 1.5F
                funGDI.pintaPunto(draw, nXxx, nYyy, miLapiz, Nothing, 117, nX, nX)
        End Select
    End Sub


    ''' <summary>
    ''' Draws one layer into G over the area nnWidth × nnHeight. In Alternante mode nnHeight is the
    ''' band's top edge, not the area height, and nDesp is set from it so each case draws only one
    ''' band. nLin's parity chooses which rows are shifted, and a stagger variable toggled per row
    ''' gives the brick or checker offset.
    ''' </summary>
    Private Sub pintaTrama(ByVal G As Graphics, ByVal nnWidth As Single, ByVal nnHeight As Single, ByVal laParteTrama As vTrama, ByVal elTipoTrama As tipo_trama, ByVal nLin As Integer)
        Dim nAlto As Integer
        Dim nAnc As Integer

        Dim nKK As Integer = laParteTrama.cadTrama
        Dim miLapiz As New Pen(laParteTrama.colorTrama, 1)
        Dim miBrocha As New SolidBrush(laParteTrama.colorTrama)
        Dim nFinX As Integer
        Dim nFinY As Integer
        Dim nIniX1 As Integer
        Dim nIniY1 As Integer
        Dim nIniX2 As Integer
        Dim nIniY2 As Integer
        Dim nGrosHori As Integer
        Dim nKGrupo As Integer
        Dim nnn As Integer
        Dim nKNnn As Integer 'declaro una variable de tipo integers
        Dim nTamTrama As Integer
        Dim nGroV As Integer
        Dim nDesp As Integer
        Dim nDesY2 As Integer
        Dim nTopeY As Integer
        Dim nTamSimbol As Single
        Dim nSeno, sPhi, cPhi As Single
        Dim mSimbolo As clsTexto
        ' clsTexto keeps only the font's name, size and style, so the font goes at once.
        Using laFuente As New Font("Arial", 11, FontStyle.Bold)
            ' mSimbolo is only drawn by patterns 301 to 316; the other patterns use the pen and
            ' brush instead.
            mSimbolo = New clsTexto(0, 0, "", laFuente, laParteTrama.colorTrama, funGDI.AlineacionesTexto.CC, 0.0F)
        End Using

        nAnc = nnWidth
        nAlto = nnHeight

        ' nKK holds the block's hex digit. Line patterns treat it as an extra symbol (0 means
        ' none), symbol patterns treat it as the symbol size, and 801 treats it as the dash style.
        Select Case laParteTrama.numTrama
            Case 101, 102
                nTamTrama = laParteTrama.tamTrama
                nGroV = nTamTrama
                nGrosHori = nTamTrama
                nDesp = If(elTipoTrama = tipo_trama.Alternante, nAlto, laParteTrama.desplazamiento)
                ' Horizontal rule lines every cell from the offset, run one cell past the bottom
                ' edge. In Alternante this draws just the band's top and bottom lines.
                For nFinY = nDesp To nAlto + nGroV Step nGroV
                    G.DrawLine(miLapiz, 0, nFinY, nAnc, nFinY)
                Next
                ' Stagger phase, toggled before each row: an odd nLin leaves the first row
                ' unshifted, and an even nLin shifts it by one cell.
                nIniY2 = (nLin Mod 2) * nTamTrama
                nDesY2 = If(elTipoTrama = tipo_trama.Alternante, 0, nGroV)
                ' Outside Alternante the rows start one cell above the offset so the strip above
                ' the first rule is filled. With a cell of 13 and an offset of 13, rows start at
                ' 0.
                nTopeY = nDesp - nDesY2
                For nFinY = nTopeY To nAlto Step nGroV
                    nIniY2 = If(nIniY2 = 0, nTamTrama, 0)
                    ' Vertical joints every two cells, alternately shifted one cell, form a brick
                    ' bond. With a 13-pixel cell, the first row has joints at 13, 39, 65 and so
                    ' on, and the next row at 26, 52 and so on.
                    For nFinX = nGrosHori To nAnc + (nTamTrama * 2) Step nTamTrama * 2
                        G.DrawLine(miLapiz, nFinX + nIniY2, nFinY, nFinX + nIniY2, nFinY + nGroV)
                        If laParteTrama.numTrama = 102 Then
                            G.DrawLine(miLapiz, nFinX + nIniY2 + 2, nFinY, nFinX + nIniY2 + 2, nFinY + nGroV)
                        End If
                        If nKK > 0 Then
                            ' The optional symbol sits in the middle of the brick to the left of
                            ' each joint, half a row down.
                            pintaSimbolo(G, nFinX + nIniY2 - (nTamTrama), nFinY + nGroV / 2, miLapiz, miBrocha, nKK, nTamTrama, 1, False)
                        End If
                    Next
                Next

            Case 111, 112
                nTamTrama = laParteTrama.tamTrama
                nGroV = nTamTrama
                ' Columns start half a cell in because each slanted stroke moves half a cell left
                ' as it descends one row.
                nGrosHori = nTamTrama \ 2
                nDesp = If(elTipoTrama = tipo_trama.Alternante, nAlto, laParteTrama.desplazamiento)
                For nFinY = nDesp To nAlto + nGroV Step nGroV
                    G.DrawLine(miLapiz, 0, nFinY, nAnc, nFinY)
                Next
                nDesp -= If(elTipoTrama = tipo_trama.Alternante, 0, nGroV)
                nTopeY = nDesp
                ' Columns run past the right edge, up to the bound fMax gives for 1.1 × height and
                ' 1.75 × width (175 for a 100 × 50 area). Strokes further down lie further left,
                ' so the extra columns keep the right side covered.
                nnn = Math.Round(funMates.fMax(nAlto * 1.1, nAnc * 1.75))

                For nFinX = nGrosHori To nnn Step nTamTrama
                    ' Successive columns start on alternate rows, one cell apart, and nKNnn gives
                    ' the start a matching horizontal phase. An even nLin overrides that phase to
                    ' 2.
                    nTopeY = If(nTopeY = nDesp, nDesp + nGroV, nDesp)
                    nKNnn = If(nTopeY = nDesp, 0, 1)
                    If nLin Mod 2 = 0 Then nKNnn = 2
                    For nFinY = nTopeY To nAlto Step nGroV * 2
                        ' Each stroke runs down-left from (x - k·h, y) to (x - (k+1)·h, y + cell),
                        ' where h is half a cell and k is nKNnn.
                        G.DrawLine(miLapiz, nFinX - nKNnn * (nTamTrama \ 2), nFinY, nFinX - (nKNnn + 1) * (nTamTrama \ 2), nFinY + nGroV)
                        If laParteTrama.numTrama = 112 Then
                            G.DrawLine(miLapiz, nFinX + 2 - nKNnn * (nTamTrama \ 2), nFinY, nFinX + 2 - (nKNnn + 1) * (nTamTrama \ 2), nFinY + nGroV)
                        End If
                        If nKK > 0 Then
                            pintaSimbolo(G, nFinX - ((nKNnn + 0.5) * (nTamTrama \ 2)) - nTamTrama, nFinY + (nGroV / 2), miLapiz, miBrocha, nKK, nTamTrama, 1, False)
                        End If
                        ' Every two rows the stroke moves left by a full cell, so each column
                        ' forms a continuous diagonal.
                        nKNnn = nKNnn + 2
                    Next
                Next

            ' Pattern 120 draws no lines of its own, only the symbol from the hex digit; with a
            ' digit of 0 it draws nothing at all.
            Case 120
                Dim nAux As Integer = 1
                nTamTrama = laParteTrama.tamTrama
                nGroV = nTamTrama
                nGrosHori = nTamTrama
                nDesp = If(elTipoTrama = tipo_trama.Alternante, nAlto, laParteTrama.desplazamiento)
                llamaPintaSimbolo(G, nLin, nAnc, nAlto, nTamTrama,
                                  nGroV, nGrosHori, nDesp, nKK, miLapiz, miBrocha,
                                  elTipoTrama = tipo_trama.Alternante, nAux)

            ' Horizontal rules, plus the hex-digit symbol on the brick layout when the digit is
            ' nonzero.
            Case 121
                nTamTrama = laParteTrama.tamTrama
                nGroV = nTamTrama
                nGrosHori = nTamTrama
                nDesp = If(elTipoTrama = tipo_trama.Alternante, nAlto, laParteTrama.desplazamiento)
                For nFinY = nDesp To nAlto + nGroV Step nGroV
                    G.DrawLine(miLapiz, 0, nFinY, nAnc, nFinY)
                Next
                Dim nAux As Integer = 1
                llamaPintaSimbolo(G, nLin, nAnc, nAlto, nTamTrama,
                                  nGroV, nGrosHori, nDesp, nKK, miLapiz, miBrocha,
                                  elTipoTrama = tipo_trama.Alternante, nAux)

            ' Rows of 1.6-pixel ticks, one per cell, on each rule position. Alternate rows are
            ' shifted half a cell, and the shift is applied to the first row when nLin is odd.
            ' With a cell of 10, the first row's ticks fall at -5, 5, 15 and so on, and the next
            ' row's at -10, 0, 10.
            Case 122
                nTamTrama = laParteTrama.tamTrama
                nGroV = nTamTrama
                nGrosHori = nTamTrama
                nDesp = If(elTipoTrama = tipo_trama.Alternante, nAlto, laParteTrama.desplazamiento)
                Dim nAlargue As Single = 0.8
                nTopeY = (nLin Mod 2) * nTamTrama / 2
                For nFinY = nDesp To nAlto + nGroV Step nGroV
                    nnn = 0 - nGrosHori
                    For nFinX = nnn To nAnc + nTamTrama Step nTamTrama
                        nIniX2 = nFinX + nTopeY
                        G.DrawLine(miLapiz, nIniX2 - nAlargue, nFinY, nIniX2 + nAlargue, nFinY)
                    Next
                    nTopeY = If(nTopeY = 0, nTamTrama / 2, 0)
                Next
                Dim nAux As Integer = 1
                llamaPintaSimbolo(G, nLin, nAnc, nAlto, nTamTrama,
                                  nGroV, nGrosHori, nDesp, nKK, miLapiz, miBrocha,
                                  elTipoTrama = tipo_trama.Alternante, nAux)

            ' Dashes of about 13.4 pixels every two cells, with alternate rows shifted by one
            ' cell, starting from the same nLin-driven phase as 122.
            Case 123
                nTamTrama = laParteTrama.tamTrama
                nGroV = nTamTrama
                nGrosHori = nTamTrama
                nDesp = If(elTipoTrama = tipo_trama.Alternante, nAlto, laParteTrama.desplazamiento)
                Dim nAlargue As Single = 6.7

                nTopeY = (nLin Mod 2) * nTamTrama
                For nFinY = nDesp To nAlto + nGroV Step nGroV
                    nnn = nGrosHori - nTamTrama
                    For nFinX = nnn To nAnc + (nTamTrama * 2) Step nTamTrama * 2
                        nIniX2 = nFinX + nTopeY
                        G.DrawLine(miLapiz, nIniX2 - nAlargue, nFinY, nIniX2 + nAlargue, nFinY)
                    Next
                    nTopeY = If(nTopeY = 0, nTamTrama, 0)
                Next
                Dim nAux As Integer = 1
                llamaPintaSimbolo(G, nLin, nAnc, nAlto, nTamTrama,
                                  nGroV, nGrosHori, nDesp, nKK, miLapiz, miBrocha,
                                  elTipoTrama = tipo_trama.Alternante, nAux)

            ' Long dashes repeating about every 66.6 pixels: a long stroke from x - 8.3 to x +
            ' 41.6, then a 2-pixel dot near x + 50. Rows alternately shift by -33.3, and an even
            ' nLin puts the shift on the first row.
            Case 124
                nTamTrama = laParteTrama.tamTrama
                nGroV = nTamTrama
                nGrosHori = nTamTrama
                nDesp = If(elTipoTrama = tipo_trama.Alternante, nAlto, laParteTrama.desplazamiento)
                Dim nAlargue As Single = 33.3
                Dim nSever As Single = 1 / 4

                nTopeY = (nLin Mod 2) * nTamTrama
                For nFinY = nDesp To nAlto + nGroV Step nGroV
                    nTopeY = If(nTopeY = 0, -nAlargue, 0)
                    nnn = nAnc + (nAlargue * 2)
                    For nFinX = nGrosHori To nnn Step nAlargue * 2
                        nIniX2 = nFinX + nTopeY
                        G.DrawLine(miLapiz, nIniX2 - (nAlargue * nSever), nFinY, nIniX2 + (nAlargue * (1 + nSever)), nFinY)
                        G.DrawLine(miLapiz, nIniX2 - 1 + (nAlargue * 1.5F), nFinY, nIniX2 + 1 + (nAlargue * 1.5F), nFinY)
                    Next
                Next
                Dim nAux As Integer = 1
                llamaPintaSimbolo(G, nLin, nAnc, nAlto, nTamTrama,
                                  nGroV, nGrosHori, nDesp, nKK, miLapiz, miBrocha,
                                  elTipoTrama = tipo_trama.Alternante, nAux)

            Case 125
                nTamTrama = laParteTrama.tamTrama
                nGroV = nTamTrama
                nGrosHori = nTamTrama
                nDesp = If(elTipoTrama = tipo_trama.Alternante, nAlto, laParteTrama.desplazamiento)
                Dim nAlargue As Single = 33.3
                Dim nSever As Single = 1 / 5
                Dim i, n, nRep As Integer
                n = 4
                nRep = 2

                nTopeY = (nLin Mod 2) * nTamTrama
                For nFinY = nDesp To nAlto + nGroV Step nGroV
                    nTopeY = If(nTopeY = 0, -nAlargue, 0)
                    nnn = nAnc + (nAlargue * 2)
                    For nFinX = nGrosHori To nnn Step nAlargue * 2
                        nIniX2 = nFinX + nTopeY
                        G.DrawLine(miLapiz, nIniX2 - (nAlargue * nSever), nFinY, nIniX2 + (nAlargue * (1 + nSever)), nFinY)
                        ' Same layout as 124, but with three dots at x + 33.3 × (1 + i/6) for i =
                        ' 2 to 4, about 44, 50 and 55 pixels along.
                        For i = nRep To n Step 1
                            G.DrawLine(miLapiz, nIniX2 - 1 + (nAlargue * (1 + CSng(i / 6))), nFinY, nIniX2 + 1 + (nAlargue * (1 + CSng(i / 6))), nFinY)
                        Next
                    Next
                Next
                Dim nAux As Integer = 1
                llamaPintaSimbolo(G, nLin, nAnc, nAlto, nTamTrama,
                                  nGroV, nGrosHori, nDesp, nKK, miLapiz, miBrocha,
                                  elTipoTrama = tipo_trama.Alternante, nAux)

            ' Dash from x to x + 33.3 followed by one dot at about x + 55.5, in the same staggered
            ' rows as 124.
            Case 126
                nTamTrama = laParteTrama.tamTrama
                nGroV = nTamTrama
                nGrosHori = nTamTrama
                nDesp = If(elTipoTrama = tipo_trama.Alternante, nAlto, laParteTrama.desplazamiento)
                Dim nAlargue As Single = 33.3
                Dim nSever As Single = 0.0F

                nTopeY = (nLin Mod 2) * nTamTrama
                For nFinY = nDesp To nAlto + nGroV Step nGroV
                    nTopeY = If(nTopeY = 0, -nAlargue, 0)
                    nnn = nAnc + (nAlargue * 2)
                    For nFinX = nGrosHori To nnn Step nAlargue * 2
                        nIniX2 = nFinX + nTopeY
                        G.DrawLine(miLapiz, nIniX2 - (nAlargue * nSever), nFinY, nIniX2 + (nAlargue * (1 + nSever)), nFinY)
                        G.DrawLine(miLapiz, nIniX2 - 1 + (nAlargue * (1 + CSng(2 / 3))), nFinY, nIniX2 + 1 + (nAlargue * (1 + CSng(2 / 3))), nFinY)
                    Next
                Next
                Dim nAux As Integer = 1
                llamaPintaSimbolo(G, nLin, nAnc, nAlto, nTamTrama,
                                  nGroV, nGrosHori, nDesp, nKK, miLapiz, miBrocha,
                                  elTipoTrama = tipo_trama.Alternante, nAux)

            ' Rows of circles or ellipses at exact sizes. For example, "20101300A000" gives a cell
            ' of 20 and a digit of 10, so the size is 8, columns start at -4 and rows at y = 8, 28
            ' and so on. The first row falls at x = -4, 16 and so on, and the second at 6, 26,
            ' because the half-cell shift alternates.
            Case 201 To 207
                nTamSimbol = funMates.fMax(0.1F, nKK * 0.8F)
                nTamTrama = laParteTrama.tamTrama
                nGroV = nTamTrama
                nDesY2 = -(nTamSimbol * 0.5)
                ' Outside Alternante the first row is pushed down by twice the offset plus one
                ' symbol size, so whole symbols clear the top edge. In Alternante it starts half
                ' an offset into the band.
                nDesp = If(elTipoTrama = tipo_trama.Alternante, nAlto + (laParteTrama.desplazamiento / 2), (((2 * laParteTrama.desplazamiento) + nTamSimbol)))
                Select Case laParteTrama.numTrama
                    Case 201
                        nKNnn = 3
                    Case 202
                        nKNnn = 4
                    Case 203
                        nKNnn = 53
                    Case 204
                        nKNnn = 52
                    Case 205
                        nKNnn = 51
                    Case 206
                        nKNnn = 5
                    Case 207
                        nKNnn = 6
                End Select
                nTopeY = (nLin Mod 2) * nTamTrama / 2
                For nFinY = nDesp To nAlto + nGroV Step nGroV
                    nTopeY = If(nTopeY = 0, nTamTrama / 2, 0)
                    nnn = nDesY2
                    For nFinX = nnn To nAnc + nTamTrama Step nTamTrama
                        pintaSimbolo(G, nFinX + nTopeY, nFinY, miLapiz, miBrocha, nKNnn,
                                  nTamSimbol, nTamSimbol, True)
                    Next
                Next
            ' Dots of size 5·digit/15. A digit of 1 gives a size of 0.33, which is why the start
            ' values round to 0.
            Case 208
                nTamSimbol = funMates.fMax(0.1F, 5 * nKK / 15.0F)
                nTamTrama = laParteTrama.tamTrama
                nGroV = nTamTrama
                nDesY2 = nTamSimbol * 0.53
                nDesp = If(elTipoTrama = tipo_trama.Alternante, nAlto + (laParteTrama.desplazamiento / 2), (((2 * laParteTrama.desplazamiento) + nTamSimbol)))
                nTopeY = (nLin Mod 2) * nTamTrama / 2
                For nFinY = nDesp To nAlto + nGroV Step nGroV
                    nTopeY = If(nTopeY = 0, nTamTrama / 2, 0)
                    nnn = nDesY2
                    For nFinX = nnn To nAnc + nTamTrama Step nTamTrama
                        pintaSimbolo(G, nFinX + nTopeY, nFinY, miLapiz, miBrocha, 1,
                                  nTamSimbol, nTamSimbol, True)
                    Next
                Next
                'LETRAS TODAS
            Case 301 To 316
                ' Text size is 3 per digit unit with a floor of 3, so a digit of 3 gives 9. The
                ' character comes from aLetras by pattern number.
                nTamSimbol = funMates.fMax(3, 3 * nKK)
                mSimbolo.Font.Size = nTamSimbol
                mSimbolo.Texto = Chr(aLetras(laParteTrama.numTrama - 301))
                nTamTrama = laParteTrama.tamTrama
                nGroV = nTamTrama
                nnn = 0
                ' Outside Alternante the rows start at 2 × (offset - 7). An offset of 0 gives -14,
                ' so with a 13-pixel cell the rows fall at -14, -1, 12 and so on.
                nDesp = If(elTipoTrama = tipo_trama.Alternante, nAlto, 2 * (laParteTrama.desplazamiento - 7))
                nTopeY = (nLin Mod 2) * nTamTrama / 2
                For nFinY = nDesp To nAlto Step nGroV
                    For nFinX = nnn To nAnc + nTamTrama Step nTamTrama
                        nIniX2 = nFinX + nTopeY
                        mSimbolo.escribeMe(G, nIniX2, nFinY)
                    Next
                    ' After the first row, rows alternate between no shift and a shift of half a
                    ' cell to the left; the first row's shift is set by nLin.
                    nTopeY = If(nTopeY = 0, -nTamTrama \ 2, 0)
                Next

            ' Staggered marks at 1.75 × digit. For example, "401012003000" gives a size of 5.25 on
            ' a 13-pixel cell, and rows shift half a cell alternately, starting shifted when nLin
            ' is odd.
            Case 401, 402
                nTamSimbol = funMates.fMax(0.1F, 1.75F * nKK)
                nTamTrama = laParteTrama.tamTrama
                nGroV = nTamTrama
                nDesY2 = -nTamSimbol
                nDesp = If(elTipoTrama = tipo_trama.Alternante, nAlto + (laParteTrama.desplazamiento / 2), (((2 * laParteTrama.desplazamiento) + nTamSimbol)))

                Select Case laParteTrama.numTrama
                    Case 401
                        nKNnn = 12
                    Case 402
                        nKNnn = 16
                End Select
                nTopeY = ((nLin Mod 2) * nTamTrama) \ 2
                For nFinY = nDesp To nAlto + nGroV Step nGroV
                    nnn = nDesY2
                    For nFinX = nnn To nAnc + nTamTrama Step nTamTrama
                        pintaSimbolo(G, nFinX + nTopeY, nFinY, miLapiz, miBrocha, nKNnn,
                                  nTamSimbol, nTamSimbol, True)
                    Next
                    nTopeY = If(nTopeY = 0, nTamTrama \ 2, 0)
                Next
            ' Thin vertical marks (symbol 111) placed every two cells both across and down.
            ' Alternate rows shift by a full cell, which gives a diagonal checker layout.
            Case 403
                nTamSimbol = funMates.fMax(0.1F, 4 * nKK)
                nTamTrama = laParteTrama.tamTrama
                nGroV = nTamTrama
                nDesY2 = nTamSimbol * 0.75
                nDesp = If(elTipoTrama = tipo_trama.Alternante, nAlto + (laParteTrama.desplazamiento / 2), (((2 * laParteTrama.desplazamiento) + nTamSimbol)))
                nKGrupo = 111
                nTopeY = (nLin Mod 2) * nTamTrama
                For nFinY = nDesp To nAlto + nGroV Step nGroV * 2
                    nnn = nDesY2
                    For nFinX = nnn To nAnc + nTamTrama Step nTamTrama * 2
                        pintaSimbolo(G, nFinX + nTopeY, nFinY, miLapiz, miBrocha, nKGrupo,
                              nTamSimbol, nTamSimbol, True)
                    Next
                    nTopeY = If(nTopeY = 0, nTamTrama, 0)
                Next
            ' Symbol 8 on every second cell across, with rows alternately shifted by one cell.
            ' Unlike the other symbol patterns, the first row is not pushed down by the symbol
            ' size.
            Case 404
                nTamSimbol = funMates.fMax(0.1F, 1.3F * nKK)
                nTamTrama = laParteTrama.tamTrama
                nGroV = nTamTrama
                nnn = 0
                nDesp = If(elTipoTrama = tipo_trama.Alternante, nAlto + (laParteTrama.desplazamiento / 2), ((2 * laParteTrama.desplazamiento)))
                nKGrupo = 8
                nTopeY = (nLin Mod 2) * nTamTrama
                For nFinY = nDesp To nAlto + nGroV Step nGroV
                    For nFinX = nnn To nAnc + (nTamTrama * 2) Step nTamTrama * 2
                        pintaSimbolo(G, nFinX + nTopeY, nFinY, miLapiz, miBrocha, nKGrupo,
                              nTamSimbol, nTamSimbol, True)
                    Next
                    nTopeY = If(nTopeY = 0, nTamTrama, 0)
                Next
            Case 405
                nTamSimbol = funMates.fMax(0.1F, nKK)
                nTamTrama = laParteTrama.tamTrama
                nGroV = nTamTrama
                nnn = 0
                nDesp = If(elTipoTrama = tipo_trama.Alternante, nAlto + (laParteTrama.desplazamiento / 2), (((2 * laParteTrama.desplazamiento) + nTamSimbol)))
                ' The 1.5 enlargement comes after nDesp is computed, so the start offset uses the
                ' unenlarged size.
                nTamSimbol = nTamSimbol * 1.5F
                nKGrupo = 10
                nTopeY = ((nLin Mod 2) * nTamTrama) \ 2
                For nFinY = nDesp To nAlto + nGroV Step nGroV
                    For nFinX = nnn To nAnc + nTamTrama Step nTamTrama
                        pintaSimbolo(G, nFinX + nTopeY, nFinY, miLapiz, miBrocha, nKGrupo,
                              nTamSimbol, nTamSimbol, True)
                    Next
                    nTopeY = If(nTopeY = 0, nTamTrama \ 2, 0)
                Next
            ' Same layout as 405, using filled symbol 131 in place of symbol 10.
            Case 406
                nTamSimbol = funMates.fMax(0.1F, nKK)
                nTamTrama = laParteTrama.tamTrama
                nGroV = nTamTrama
                nnn = 0
                nDesp = If(elTipoTrama = tipo_trama.Alternante, nAlto + (laParteTrama.desplazamiento / 2), (((2 * laParteTrama.desplazamiento) + nTamSimbol)))
                nTamSimbol = nTamSimbol * 1.5F
                nKGrupo = 131
                nTopeY = ((nLin Mod 2) * nTamTrama) \ 2
                For nFinY = nDesp To nAlto + nGroV Step nGroV
                    For nFinX = nnn To nAnc + nTamTrama Step nTamTrama
                        pintaSimbolo(G, nFinX + nTopeY, nFinY, miLapiz, miBrocha, nKGrupo,
                              nTamSimbol, nTamSimbol, True)
                    Next
                    nTopeY = If(nTopeY = 0, nTamTrama \ 2, 0)
                Next
            Case 407
                nTamSimbol = funMates.fMax(0.1F, 1.3F * nKK)
                nTamTrama = laParteTrama.tamTrama
                nGroV = nTamTrama
                nnn = 0
                nDesp = If(elTipoTrama = tipo_trama.Alternante, nAlto + (laParteTrama.desplazamiento / 2), (((2 * laParteTrama.desplazamiento))))
                ' Horizontal dash half-length, 0.67 + 1.67 × (1.3 × digit); a digit of 3 gives
                ' about 7.2, so each dash is about 14 pixels long.
                nTamSimbol = 0.67F + (nTamSimbol * 1.67F)
                nTopeY = ((nLin Mod 2) * nTamTrama) \ 2
                For nFinY = nDesp To nAlto + nGroV Step nGroV
                    For nFinX = nnn To nAnc + nTamTrama Step nTamTrama
                        nIniX2 = nFinX + nTopeY
                        G.DrawLine(miLapiz, nIniX2 - nTamSimbol, nFinY, nIniX2 + nTamSimbol, nFinY)
                    Next
                    nTopeY = If(nTopeY = 0, nTamTrama \ 2, 0)
                Next
            ' Symbol 17 at 1.5 × digit with a minimum of 1, on the half-cell stagger.
            Case 410
                nTamSimbol = funMates.fMax(1.0F, 1.5F * nKK)
                nTamTrama = laParteTrama.tamTrama
                nGroV = nTamTrama
                nnn = 0
                nDesp = If(elTipoTrama = tipo_trama.Alternante, nAlto + (laParteTrama.desplazamiento / 2), (((2 * laParteTrama.desplazamiento) + nTamSimbol)))
                nKGrupo = 17
                nTopeY = ((nLin Mod 2) * nTamTrama) \ 2
                For nFinY = nDesp To nAlto + nGroV Step nGroV
                    For nFinX = nnn To nAnc + nTamTrama Step nTamTrama
                        pintaSimbolo(G, nFinX + nTopeY, nFinY, miLapiz, miBrocha, nKGrupo,
                              nTamSimbol, nTamSimbol, True)
                    Next
                    nTopeY = If(nTopeY = 0, nTamTrama \ 2, 0)
                Next
            ' Large symbols sized 1 + 2 × digit. For example, "501011505120" gives a size of 11, a
            ' cell of 10 and an offset of 8: rows every 20 pixels from y = 8 and columns every 20
            ' from about -6.
            Case 501 To 506
                nTamSimbol = 1 + (nKK * 2)
                nTamTrama = laParteTrama.tamTrama
                nGroV = nTamTrama
                nnn = -nTamSimbol / 2
                nDesp = If(elTipoTrama = tipo_trama.Alternante, nAlto + ((laParteTrama.desplazamiento - nTamSimbol) / 2), (laParteTrama.desplazamiento))
                Select Case laParteTrama.numTrama
                    Case 501
                        nKNnn = 14
                    Case 502
                        nKNnn = 18
                    Case 503
                        nKNnn = 19
                    Case 504
                        nKNnn = 20
                    Case 505
                        nKNnn = 15
                    Case 506
                        nKNnn = 7
                End Select
                ' With an odd nLin the first row is shifted one cell right; after that the rows
                ' alternate between no shift and one cell left.
                nTopeY = (nLin Mod 2) * nTamTrama
                For nFinY = nDesp To nAlto + (nGroV * 2) Step nGroV * 2
                    For nFinX = nnn To nAnc + (nTamTrama * 2) Step nTamTrama * 2
                        pintaSimbolo(G, nFinX + nTopeY, nFinY, miLapiz, miBrocha, nKNnn,
                              nTamSimbol, nTamSimbol, True)
                    Next
                    nTopeY = If(nTopeY = 0, -nTamTrama, 0)
                Next

            ' Parallel lines at the block's angle. Each line runs along (cos φ, sin φ) through the
            ' area centre, offset by t along (-sin φ, cos φ), with t stepping by the cell size.
            Case 801
                nSeno = laParteTrama.angulo * Math.PI / 180
                sPhi = Math.Sin(nSeno)
                cPhi = Math.Cos(nSeno)
                ' The digit Mod 5 maps onto the DashStyle values Solid, Dash, Dot, DashDot and
                ' DashDotDot. This must come before nKK is reused as the radius.
                miLapiz.DashStyle = nKK Mod 5
                nIniX1 = nAnc \ 2
                nIniY1 = nAlto \ 2
                ' The half-diagonal makes every line long enough to cross the whole area at any
                ' angle. A 100 × 60 area gives Round(58.3) = 58, so a cell of 7 draws 17 lines
                ' from t = -58 to 54.
                nKK = Math.Round(Math.Sqrt((nAnc ^ 2) + (nAlto ^ 2)) / 2)
                For nFinX = -nKK To nKK Step laParteTrama.tamTrama
                    G.DrawLine(miLapiz,
                    CInt((nIniX1) - ((nFinX) * sPhi) - (nKK * cPhi)),
                    CInt((nIniY1) + ((nFinX) * cPhi) - (nKK * sPhi)),
                    CInt((nIniX1) - ((nFinX) * sPhi) + (nKK * cPhi)),
                    CInt((nIniY1) + ((nFinX) * cPhi) + (nKK * sPhi)))
                Next
        End Select
        ' The pen and brush are created per call, so they are released here once every case has
        ' finished with them.
        miLapiz.Dispose()
        miBrocha.Dispose()
    End Sub

    ''' <summary>
    ''' Places symbol nKK over the same brick layout as pattern 101, one symbol per two cells, with
    ''' alternate rows shifted one cell. It does nothing when nKK is 0. Sizes are derived from incX
    ''' because exact sizing is off.
    ''' </summary>
    Private Sub llamaPintaSimbolo(ByVal G As Graphics, ByVal nLin As Integer, ByVal ancho As Integer, ByVal alto As Integer, ByVal incX As Integer, ByVal incY As Integer, ByVal iniX1 As Integer, ByVal iniY1 As Integer, ByVal nKK As Integer, ByVal miLapiz As Pen, ByVal miBrocha As SolidBrush, ByVal bAlternante As Boolean, ByVal nTamSimbol As Integer)
        If nKK > 0 Then
            Dim nFinX, nFinY As Integer
            ' Toggled before the first row, as in pattern 101. For example, with a 17-pixel cell
            ' and nLin 1, the first row's symbols sit at x = 0, 34 and so on, and the next row's
            ' at 17, 51.
            Dim nIniY2 As Integer = (nLin Mod 2) * incX
            Dim nDesY2 As Integer = If(bAlternante, 0, incY)
            ' Outside Alternante the rows start one row above iniY1 so the top strip also gets
            ' symbols.
            Dim nTopeY As Integer = iniY1 - nDesY2
            For nFinY = nTopeY To alto Step incY
                nIniY2 = If(nIniY2 = 0, incX, 0)
                For nFinX = iniX1 To ancho + (incX * 2) Step incX * 2
                    ' Centred half a row below each row line and one cell left of the joint
                    ' position.
                    pintaSimbolo(G, nFinX + nIniY2 - incX, nFinY + (incY / 2), miLapiz, miBrocha, nKK, incX, nTamSimbol, False)
                Next
            Next
        End If
    End Sub


    ''' <summary>
    ''' Draws a code string as the PictureBox background, with the pattern's background colour keyed
    ''' out. The control must have a nonzero size, since Bitmap rejects zero dimensions; a Nothing
    ''' control is ignored.
    ''' </summary>
    Public Sub pintaTrama(ByVal oControl As System.Windows.Forms.PictureBox, ByVal sCadena As String)
        If Not oControl Is Nothing Then
            Dim thisBitmap As New Bitmap(oControl.Width, oControl.Height)
            Dim thisGraphic As Graphics
            ' The new image is installed before the old one is disposed, so the control never
            ' holds a disposed image.
            Dim oldImage As Image = oControl.BackgroundImage
            oControl.BackgroundImage = thisBitmap
            If oldImage IsNot Nothing Then oldImage.Dispose()
            thisGraphic = Graphics.FromImage(oControl.BackgroundImage)

            Dim laTrama As New clsTrama(1, sCadena) With {.FondoTransparente = True}
            ' Changes only the recorded DPI; the pixel size stays that of the control.
            thisBitmap.SetResolution(300, 300)
            dibuTrama(thisGraphic, 0, 0, oControl.Width, oControl.Height, laTrama)
            thisGraphic.Dispose()
        End If
    End Sub

    ''' <summary>
    ''' Same as the string overload, but it uses the caller's clsTrama as given, including its
    ''' FondoTransparente setting. The bitmap stays owned by the control and only the Graphics is
    ''' disposed here.
    ''' </summary>
    Public Sub pintaTrama(ByVal oControl As System.Windows.Forms.PictureBox, ByVal laTrama As clsTrama)
        If Not oControl Is Nothing Then
            Dim thisBitmap As New Bitmap(oControl.Width, oControl.Height)
            Dim thisGraphic As Graphics
            Dim oldImage As Image = oControl.BackgroundImage
            oControl.BackgroundImage = thisBitmap
            If oldImage IsNot Nothing Then oldImage.Dispose()
            thisGraphic = Graphics.FromImage(oControl.BackgroundImage)
            thisBitmap.SetResolution(300, 300)
            dibuTrama(thisGraphic, 0, 0, oControl.Width, oControl.Height, laTrama)
            thisGraphic.Dispose()
        End If
    End Sub
End Module
