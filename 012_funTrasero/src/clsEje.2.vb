' Draws a chart axis (tick marks, long grid lines and value labels) onto a GDI+ Graphics surface,
' and converts between pixel positions and axis values. clsEje keeps the requested visible range
' (ZoomMin/ZoomMax) apart from the range actually mapped to pixels (ValorMinAux/ValorMaxAux).
' dibujaMe recomputes that mapped range on every call, together with the axis start and length in
' pixels. Valor and escalaEje read that stored geometry, so they only give meaningful results
' after at least one dibujaMe. Every line is handed to dibujaMeAux, which turns a position along
' the axis plus offsets into a horizontal or vertical line depending on Orientacion.
Imports System.Drawing
Imports System.Data.OleDb
Imports funDeclara.funDeclara
Imports funDeclara.funDeclara.Tratamiento_Temporal
Imports funGDI
Imports funGDI.funGDI
Imports funGene
Imports funGene.funMates
Imports funGene.funExtensiones
Imports funGraficos
Imports funTrasero.funTrasero

''' <summary>
''' Owns its two clsTexto objects, the axis title and the data labels; clonaClase and copiaClase
''' give the copy its own clones of them rather than shared references.
''' </summary>
Public Class clsEje
   Private sNombre As String
   Private bVisible As Boolean
   Private bSoyTemporal As Boolean
   Private bEsLoga As Boolean
   Private bEsFija As Boolean
   Private nOrienta As Integer
   Private oRotulo As clsTexto
   Private bVerDivisiones As Boolean
   Private oRotuloDatos As clsTexto
   Private bFijaInterEsc As Boolean
   Private nPasoIntervalo As Single
   Private oTipoOleDB As OleDbType
   Private _formatoDatos As String
   ''' <summary>
   ''' ValorMin/ValorMax start inverted (Single.MaxValue and Single.MinValue in iniciaClase), so the
   ''' first real value compared against them is smaller or larger respectively.
   ''' </summary>
   Private nValMin As Single
   Private nValMax As Single
   Private bTopeZoom As Boolean
   ''' <summary>
   ''' Requested visible range; for temporal axes the values are day counts, and dibujaMe rounds
   ''' them and writes them back.
   ''' </summary>
   Private nZoomMin As Single
   Private nZoomMax As Single
   ''' <summary>
   ''' Range actually mapped onto the pixels, rewritten by every dibujaMe call; Valor and escalaEje
   ''' depend on it.
   ''' </summary>
   Private nValMinAux As Single
   Private nValMaxAux As Single
   Private bObliga0 As Boolean
   ''' <summary>
   ''' Pixel geometry of the last dibujaMe call (start, end, signed length); a reversed axis gives a
   ''' negative length and flips the mapping.
   ''' </summary>
   Private nLargoEje As Integer
   Private nIniEje As Integer
   Private nFinEje As Integer

   ''' <summary>
   ''' nDesde and nHasta are the pixel ends along the axis, nPosiEje is the axis line's position
   ''' across it, and nPosiEje2 is the far edge that long lines reach and mirrored short ticks start
   ''' from. With orientation 90 or 270 the axis runs vertically; every other value draws it
   ''' horizontally.
   ''' </summary>
   Public Overloads Sub dibujaMe(ByVal G As Graphics, ByVal TratamientoTempo As Tratamiento_Temporal, _
                                 ByVal nDesde As Integer, ByVal nHasta As Integer, ByVal nPosiEje As Integer, ByVal nPosiEje2 As Integer, _
                                 ByVal bHayBarras As Boolean, ByVal nLargoRayasCortas As Integer, _
                                 ByVal bPintarRayasLargas As Boolean, ByVal bPintarRayasCortas As Boolean, _
                                 ByVal oLapizRayas As Pen, ByVal bFormatoRotuloDecimal As Boolean, Optional ByVal bPintaCuadrícula As Boolean = False)
      Dim v() As Single
      Dim i, m, i_intervalos, nLargoRaya As Integer
      Dim k, k0, nPtos, ValorIndep As Single
      Dim nPaso As Single
      Dim nTotalDias As Integer
      Dim Desde As Date, Hasta As Date
      Dim bPosiRayasLargas As Boolean
      Dim oFecha As DateInterval
      Dim oLapizGruesoNegro, oLapizFinGris As Pen
      Dim nLargoRaya0 As Integer
      Dim nPtoXCorreccion As Integer
      Dim m1 As Byte
      Dim sFormato1, sTexto As String
      Dim ppx, ppy As Single
      Dim lCorrePeyne As Boolean
      Dim nPtoY As Integer
      Dim rIntervaloFree As Single = 0.001

      ' These two pens are created on each call and disposed at the end; oLapizRayas belongs to
      ' the caller and is left alone.
      oLapizGruesoNegro = New Pen(Color.Gray, 1)
      oLapizFinGris = New Pen(Color.LightGray, 1)
      nIniEje = nDesde
      nFinEje = nHasta
      nLargoEje = nFinEje - nIniEje

      ' Axes of 100 pixels or less draw nothing, but nIniEje, nFinEje and nLargoEje are still
      ' updated above. Tick length is clamped to 2..20, so 35 becomes 20 and 1 becomes 2.
      If Math.Abs(nLargoEje) > 100 And Me.Visible And Me.VerDivisiones Then
         nLargoRayasCortas = fMax(2, fMin(nLargoRayasCortas, 20))

         ' ValorMinAux is snapped down to a power of ten from the digit count. ZoomMin 350 gives
         ' "350", three digits, so 100. ZoomMin 0.05 gives Int(20), two digits, so 0.01. Zero or
         ' negative values are lifted to 0.001 on the next line, because a logarithm needs a
         ' positive value.
         If Me.EscalaLogaritmica Then ' forzar escala decimal logaritmica si corresponde
            Select Case Me.ZoomMin
               Case Is >= 1
                  Me.ValorMinAux = 10 ^ (Int(Me.ZoomMin).ToString.Length() - 1)
               Case Is > 0
                  Me.ValorMinAux = 10 ^ (-Int(1 / Me.ZoomMin).ToString.Length())
               Case Else
                  Me.ValorMinAux = 0
            End Select
            Me.ValorMinAux = If(Me.ValorMinAux < rIntervaloFree, rIntervaloFree, Me.ValorMinAux)
            ' Rounded up to the next power of ten by digit count, e.g. ZoomMax 4200 gives 10^4 =
            ' 10000.
            Me.ValorMaxAux = 10 ^ (Int(Me.ZoomMax).ToString.Length())

            If Me.SoyTemporal Then
               sFormato1 = "M/yyyy"
            Else
               sFormato1 = "0 E-0"
            End If
            sFormato1 = If(Me.FormatoDatos = "", sFormato1, Me.FormatoDatos)

            ' Ticks run 100, 200, ... 900, 1000, 2000 and so on: each step equals the power of ten
            ' of the current decade.
            k0 = Me.ValorMinAux
            m = 1
            Do While (k0 <= Me.ValorMaxAux)
               ' Logarithmic position, e.g. range 1..1000 over 300 pixels starting at 50: k0 = 10
               ' lands at 300/3*1+50 = 150.
               nPtoXCorreccion = nLargoEje / (Math.Log10(Me.ValorMaxAux) - Math.Log10(Me.ValorMinAux)) * (Math.Log10(k0) - Math.Log10(ValorMinAux)) + nIniEje

               ' A decade holds nine ticks, so counting from a power-of-ten start, m = 1, 10, 19
               ' ... fall on 1, 10, 100 ...; only those get a label and a long line.
               If m Mod 9 = 1 Then
                  If Me.RotulosDatos.Visible Then
                     If Me.SoyTemporal() Then
                        sTexto = Format(CType(k0, Long).FromTotalDays(), sFormato1)
                     Else
                        sTexto = Format(k0, sFormato1)
                     End If
                     Me.RotulosDatos.Texto = sTexto

                     ' Vertical axes put the label beside the axis, offset by the short-tick
                     ' length to the left (270) or right (90). Horizontal axes offset it by one
                     ' text height from the axis line.
                     Select Case nOrienta
                         Case 270, 90
                             ppx = nPosiEje + nLargoRayasCortas * If(Me.nOrienta = 270, -1, 1)
                             ppy = nPtoXCorreccion
                         Case Else
                             ppx = nPtoXCorreccion
                             ppy = nPosiEje + RotulosDatos.TextHeight(G)
                     End Select
                     Me.RotulosDatos.escribeMe(G, ppx, ppy) ' pinta etiqueta
                  End If
                  ' pintar raya larga:
                  If bPintarRayasLargas Then
                     bPosiRayasLargas = Me.dibujaMeAux(G, oLapizRayas, nPtoXCorreccion, nPosiEje, nPosiEje2, False)
                  End If
               End If

               ' The short tick at the axis line is drawn for every value; the mirrored one at
               ' nPosiEje2 only when bPintarRayasCortas is set.
               bPosiRayasLargas = Me.dibujaMeAux(G, oLapizRayas, nPtoXCorreccion, nPosiEje, nLargoRayasCortas, True)

               If bPintarRayasCortas Then
                  bPosiRayasLargas = Me.dibujaMeAux(G, oLapizRayas, nPtoXCorreccion, nPosiEje2, -nLargoRayasCortas, True)
               End If
               ' The 0.001 keeps a value that lands just below an exact power of ten through
               ' rounding from being stepped with the previous decade's increment.
               k0 = k0 + 10 ^ Int(Math.Log10(k0) + rIntervaloFree)
               m = m + 1
            Loop

         Else  ' NO ES LOGARITMICA
            If Me.SoyTemporal Then
               ' Temporal zoom values are day counts; they are converted to dates, rounded by
               ' redondeaFecha according to TratamientoTempo, and converted back.
               Desde = CType(Me.ZoomMin, Long).FromTotalDays() ' el zoom a las fechas fin y principio
               Hasta = CType(Me.ZoomMax, Long).FromTotalDays()

               Desde = redondeaFecha(Desde, TratamientoTempo, True) ' rediondear fechas al (primer o último día) según el tipo de temporalidad
               Hasta = redondeaFecha(Hasta, TratamientoTempo, True)
               ' With a variable scale and bars present, the start moves back by one interval of
               ' the temporal treatment.
               If Me.EscalaFija = False Then
                  If bHayBarras Then
                     oFecha = intervaloFecha(TratamientoTempo)
                     Desde = DateAdd(oFecha, -1, Desde)
                  End If
               End If
               ' Writing the rounded range back into ZoomMin/ZoomMax means each draw of a temporal
               ' axis alters the stored zoom.
               Me.ZoomMin = Desde.ToTotalDays()
               Me.ZoomMax = Hasta.ToTotalDays()

               nTotalDias = Me.ZoomMax - Me.ZoomMin

               ' Tick unit: under 100 days counts days; under 1200 days counts whole months (+1 to
               ' include both ends); otherwise counts years.
               If nTotalDias < 100 Then ' días
                  oFecha = DateInterval.Day

               ElseIf nTotalDias < 1200 Then ' meses
                  nTotalDias = DateDiff(DateInterval.Month, Desde, Hasta) + 1
                  oFecha = DateInterval.Month

               Else ' años
                  nTotalDias = DateDiff(DateInterval.Year, Desde, Hasta) + 1
                  oFecha = DateInterval.Year
               End If

               ' More than 20 units are thinned. With 41 months and fDivisionMejor returning 20,
               ' the step is i = 41/20, rounded to 2. Since 20*2 < 41, the count becomes 21
               ' intervals so the last one still covers the end.
               If nTotalDias > 20 Then
                  i_intervalos = fDivisionMejor(nTotalDias, 15, 25)
                  i = nTotalDias / i_intervalos
                  nTotalDias = If(i_intervalos * i < nTotalDias, i_intervalos + 1, i_intervalos)
               Else
                  i = 1 'días
               End If
               ' At least two ticks are kept, so a zoom of one single day still has both ends.
               If nTotalDias < 1 Then nTotalDias = 1
               ' v holds nTotalDias+1 tick values as day counts, each the start date advanced by a
               ' whole multiple of the step in the chosen unit.
               ReDim v(nTotalDias)
               For i_intervalos = 0 To nTotalDias ' nº intervalos
                  Hasta = DateAdd(oFecha, i_intervalos * i, Desde)
                  v(i_intervalos) = Hasta.ToTotalDays()
               Next i_intervalos

               ' cortar rango temporal si se ha zoomeado #######################
               If Me.EscalaFija Then
                  ' A fixed scale keeps the zoom exactly. The first tick becomes ZoomMin. If
                  ' ZoomMax passes the second-to-last tick, it replaces the last one. Otherwise it
                  ' replaces that tick and the array is shortened by one, so no tick lies past the
                  ' end.
                  Me.ValorMinAux = Me.ZoomMin
                  Me.ValorMaxAux = Me.ZoomMax
                  v(0) = Me.ValorMinAux
                  If Me.ValorMaxAux > v(nTotalDias - 1) Then
                     v(nTotalDias) = Me.ValorMaxAux
                  Else
                     v(nTotalDias - 1) = Me.ValorMaxAux
                     ReDim Preserve v(nTotalDias - 1)
                  End If
               Else
                  ' A variable scale instead widens the mapped range to the first and last
                  ' generated ticks.
                  Me.ValorMinAux = v(0)
                  Me.ValorMaxAux = v(nTotalDias)
               End If
               sFormato1 = formatoFecha(TratamientoTempo)
            Else
               ' A variable scale adds a 5% outward margin whatever the sign: ZoomMin 200 becomes
               ' 190 and -200 becomes -210; ZoomMax 1000 becomes 1050 and -10 becomes -9.5. Zero
               ' stays zero.
               If EscalaFija = False Then
                  ' se puede separar el eje si la escala variable, en cuyo caso hay un % de margén en los extremos
                  Me.ValorMinAux = CSng(ZoomMin * (1 - 0.05 * Math.Sign(Me.ZoomMin)))
                  Me.ValorMaxAux = CSng(ZoomMax * (1 + 0.05 * Math.Sign(Me.ZoomMax)))
               Else
                  ' los valores no pueden variar ni salirse del intervalo
                  Me.ValorMinAux = Me.ZoomMin
                  Me.ValorMaxAux = Me.ZoomMax
               End If

               ' Fixed scale with a forced step: ticks start at ValorMinAux, and the count is
               ' range/step rounded to an Integer, e.g. 0..10 with step 3 gives 3.
               If Me.EscalaFija And Me.FijarIntervaloEntreDivisiones Then
                  ' forzar un números y escala concretos
                  nPaso = Me.PasoEntreDivisiones
                  nTotalDias = (Me.ValorMaxAux - Me.ValorMinAux) / nPaso
                  k = Me.ValorMinAux
               Else
                  ' escalar supplies the start value k, step nPaso and tick count from the range.
                  escalar(Me.ValorMinAux, Me.ValorMaxAux, k, nPaso, nTotalDias)
               End If

               ' Ticks are k, k+nPaso, ... for nTotalDias+1 values; the block after it trims or
               ' snaps them exactly as in the temporal case.
               ReDim v(nTotalDias)

               For m = 0 To nTotalDias
                  v(m) = k + m * nPaso
               Next m

               If Me.EscalaFija Then
                  v(0) = Me.ValorMinAux
                  If Me.ValorMaxAux > v(nTotalDias - 1) Then
                     v(nTotalDias) = Me.ValorMaxAux
                  Else
                     v(nTotalDias - 1) = Me.ValorMaxAux
                     ReDim Preserve v(nTotalDias - 1)
                  End If
               Else
                  Me.ValorMinAux = v(0)
                  Me.ValorMaxAux = v(nTotalDias)
               End If

               ' Decimals are added until ticks 1/2 and 3/4 format differently. For ticks 10.0,
               ' 10.1, 10.2 ..., "##0" shows "10" twice, while "##0.0" shows "10.1" and "10.2" and
               ' stops. At most five decimals are tried, and fewer than five ticks skip the
               ' search.
               If bFormatoRotuloDecimal Then
                  sFormato1 = "##0"
                  Do Until UBound(v) < 4 OrElse v(1) = v(2) OrElse v(3) = v(4)
                     If Format(v(1), sFormato1) <> Format(v(2), sFormato1) And Format(v(3), sFormato1) <> Format(v(4), sFormato1) Then
                        Exit Do
                     End If
                     If InStr(sFormato1, ".") = 0 Then
                        sFormato1 = "##0.0"
                     Else
                        sFormato1 = sFormato1 & "0"
                     End If
                     If Len(sFormato1) > 8 Then
                        Exit Do
                     End If
                  Loop
               Else
                  ' Otherwise fFormato picks the pattern from the step and the user format.
                  sFormato1 = fFormato(nPaso, Me.FormatoDatos)
               End If
            End If
            ' A non-empty FormatoDatos overrides every automatic pattern.
            sFormato1 = If(Me.FormatoDatos = "", sFormato1, Me.FormatoDatos)

            ' evitar aglomeraciones de rótulos de números:
            If Me.nOrienta = 0 Then
               ' Label thinning for horizontal axes: it counts how many padded sample labels fit
               ' and labels every m1-th tick. For example, 600 pixels with 60-pixel labels fit 10,
               ' so 25 ticks give m1 = Ceiling(2.5) = 3.
               k0 = Me.RotulosDatos.TextWidth(G, "->" & sFormato1 & "<-")
               k0 = CInt(Math.Abs(nLargoEje) / k0)
               m1 = fMax(1.0, Math.Ceiling(nTotalDias / k0))
            Else
               ' Vertical axes always label every second tick.
               m1 = 2
            End If

            ' empieza rayado y rotulación numérica
            k0 = 0
            ' nTotalDias is reused here as the tick index; k0 now holds the right edge of the last
            ' label written.
            For nTotalDias = 0 To UBound(v) ' vuelta General
               ValorIndep = v(nTotalDias)
               ' Linear position, e.g. range 0..100 over 400 pixels starting at 50: value 25 lands
               ' at 150.
               nPtoXCorreccion = nLargoEje / (Me.ValorMaxAux - Me.ValorMinAux) * (ValorIndep - Me.ValorMinAux) + nIniEje

               '''''''''''''''''EXTRA
               If bPintaCuadrícula Then
                  ' Grid mode: nine light lines split the gap since the previous tick (nPtoY) into
                  ' tenths, and ticks that InterAbierto accepts between the first and last index
                  ' get a darker line.
                  If nTotalDias > 0 Then
                     nPtos = (nPtoXCorreccion - nPtoY) / 10
                     For m = 1 To 9
                        bPosiRayasLargas = Me.dibujaMeAux(G, oLapizFinGris, nPtoY + nPtos * m, nPosiEje, nPosiEje2, False)
                     Next m
                  End If

                  If InterAbierto(0, nTotalDias, UBound(v)) Then
                     bPosiRayasLargas = Me.dibujaMeAux(G, oLapizGruesoNegro, nPtoXCorreccion, nPosiEje, nPosiEje2, False)
                  End If

                  nPtoY = nPtoXCorreccion
               End If
               '''''''''''''''''FIN EXTRA

               bPosiRayasLargas = nTotalDias Mod m1 = 0

               ' A tick is labelled when its index is a multiple of m1, or it is the range end, or
               ' its value is exactly zero.
               If bPosiRayasLargas Or ValorIndep = Me.ValorMaxAux Or ValorIndep = 0 Then
                  If Me.RotulosDatos.Visible Then
                     'ROTULACIÓN NUMÉRICA
                     If Me.SoyTemporal Then
                        sTexto = Format(CType(ValorIndep, Long).FromTotalDays(), sFormato1)
                     Else
                        sTexto = Format(ValorIndep, sFormato1)
                     End If
                     Me.RotulosDatos.Texto = sTexto
                     ' k is half the label width plus 10%, the space the label needs on each side
                     ' of its centre.
                     k = Me.RotulosDatos.TextWidth(G) / 2 * 1.1
                     lCorrePeyne = True

                     Select Case nOrienta
                         Case 270, 90
                             ppx = nPosiEje + nLargoRayasCortas * If(Me.nOrienta = 270, -1, 1)
                             ppy = nPtoXCorreccion
                         Case Else
                             ' Collision test for horizontal labels. If the previous label ended
                             ' at k0 = 122 and this one is centred at 140 with k = 22, then 118 <
                             ' 122, so it moves to two text heights. k is set so that k0 becomes
                             ' the previous label's x, and the next label is tested against that.
                             nLargoRaya0 = nPtoXCorreccion - ppx
                             ppx = nPtoXCorreccion
                             If ppx - k > k0 Then
                                 ppy = nPosiEje + RotulosDatos.TextHeight(G) ' córrelo 1 alto arriba
                             Else ' nopuede escribir aquí
                                 ppy = nPosiEje + 2 * RotulosDatos.TextHeight(G) ' córrelo 2 alto arriba
                                 k = -nLargoRaya0 ' malas artes
                                 lCorrePeyne = (nTotalDias > 1)
                             End If
                     End Select
                     ' A pushed-down label is still skipped for the first two ticks (index 0 or
                     ' 1).
                     If lCorrePeyne Then Me.RotulosDatos.escribeMe(G, ppx, ppy) ' pinta etiqueta
                     k0 = nPtoXCorreccion + k
                  End If
                  ' RAYAS LARGAS:
                  If bPintarRayasLargas Then
                     ' Long lines are drawn at every labelled tick on vertical axes, but only at
                     ' the range end on horizontal ones.
                     If nOrienta <> 0 OrElse ValorIndep = Me.ValorMaxAux Then
                        bPosiRayasLargas = Me.dibujaMeAux(G, oLapizRayas, nPtoXCorreccion, nPosiEje, nPosiEje2, False)
                     End If
                  End If
                  ' Labelled ticks get the full short length and unlabelled ones half of it
                  ' (integer division, 7 gives 3); vertical axes always use the full length.
                  nLargoRaya = nLargoRayasCortas
               Else
                  nLargoRaya = nLargoRayasCortas \ 2 ' raya pequeña porque no es INT
               End If
               If nOrienta <> 0 Then
                  nLargoRaya = nLargoRayasCortas
               End If
               ' RAYAS CORTAS:
               bPosiRayasLargas = Me.dibujaMeAux(G, oLapizRayas, nPtoXCorreccion, nPosiEje, nLargoRaya, True)
               If bPintarRayasCortas Then
                  ' The negative length makes the mirrored tick point back from nPosiEje2 toward
                  ' the axis.
                  bPosiRayasLargas = Me.dibujaMeAux(G, oLapizRayas, nPtoXCorreccion, nPosiEje2, -nLargoRaya, True)
               End If
            Next
            ' OBLIGAR DIBUJO DEL CERO SI CORRESPONDE:
            If bPintarRayasLargas Then
               ' With Obliga0, a long line is also drawn at value 0 when InterAbierto accepts it
               ' inside the mapped range, even if no tick falls there.
               If bObliga0 Then
                  If InterAbierto(Me.ValorMinAux, 0, Me.ValorMaxAux) Then
                     nPtoXCorreccion = nLargoEje / (Me.ValorMaxAux - Me.ValorMinAux) * (0 - Me.ValorMinAux) + nIniEje
                     bPosiRayasLargas = Me.dibujaMeAux(G, oLapizRayas, nPtoXCorreccion, nPosiEje, nPosiEje2, False)
                  End If
               End If
            End If

         End If
      End If

      ' Disposal sits outside the guard, so the pens are released even when nothing was drawn.
      oLapizGruesoNegro.Dispose()
      oLapizFinGris.Dispose()
   End Sub

   ''' <summary>
   ''' nnn is the position along the axis. For short ticks nPosiEje2_Largo is a length added to
   ''' nPosiEje (negated for the 270 orientation); for long lines it is an absolute coordinate to
   ''' draw up to. It always returns True.
   ''' </summary>
   Private Overloads Function dibujaMeAux(ByVal G As Graphics, ByVal oLapizRayas As Pen, ByVal nnn As Integer, ByVal nPosiEje As Integer, _
                                          ByVal nPosiEje2_Largo As Integer, ByVal bSonCortas As Boolean) As Boolean
      Dim x1, y1, x2, y2 As Single
      Dim bOk As Boolean = True

      Select Case nOrienta
         Case 270, 90
            x1 = nPosiEje
            If bSonCortas Then
               x2 = nPosiEje + nPosiEje2_Largo * If(nOrienta = 270, -1, 1)
            Else
               x2 = nPosiEje2_Largo
            End If
            y2 = nnn
            y1 = nnn
         Case Else
            x1 = nnn
            x2 = nnn
            y2 = nPosiEje
            If bSonCortas Then
               y1 = nPosiEje + nPosiEje2_Largo
            Else
               y1 = nPosiEje2_Largo
            End If
      End Select
      ' The swapped y arguments still join (x1, nPosiEje) to the far end on horizontal axes,
      ' because x1 = x2 there; on vertical ones y1 = y2, so the order has no effect.
      G.DrawLine(oLapizRayas, x1, y2, x2, y1)

      Return bOk
   End Function

   ''' <summary>
   ''' Value units per inch along the axis, assuming 96 pixels per inch and multiplying the range by
   ''' 39.37, never below 1. For example, range 0..10 over 480 pixels gives 393.7 / 5 = 78.74.
   ''' </summary>
   Public Function escalaEje() As Single
      Dim rDiv As Double
      Dim ptosImagenTotal As Single = 96
      Dim rPulgadas As Double
      Dim nEscala As Single

      ' qué valor va a param[etizar el tramo de eje más pequeño? = 1 valor por cada pixel
      rPulgadas = Math.Abs(Me.nLargoEje) / ptosImagenTotal
      If Me.EscalaLogaritmica Then
         ' The 39.37 factor cancels in the logarithmic case, leaving the number of decades, e.g.
         ' 1..1000 gives 3; over 480 pixels that yields 0.6, raised to 1.
         rDiv = (Math.Log10(Me.ValorMaxAux * 39.37F) - Math.Log10(Me.ValorMinAux * 39.37F))
      Else
         rDiv = (Me.ValorMaxAux - Me.ValorMinAux) * 39.37F
      End If

      nEscala = CType(rDiv / rPulgadas, Single)
      nEscala = fMax(1, nEscala)

      Return nEscala

   End Function

   ''' <summary>
   ''' Inverse of dibujaMe's mapping, using the geometry and mapped range from the last draw.
   ''' </summary>
   Public Function Valor(ByVal nXY As Single) As Single
      ' convierte el valor ptos coord pantalla en valor independiente del eje desde el valor en ptos
      Dim k As Single
      If Me.EscalaLogaritmica Then
         ' Range 1..1000, start 50, length 400: pixel 250 gives 200/400*3 = 1.5, and 10^1.5 is
         ' about 31.6.
         k = ((nXY - Me.nIniEje) / Me.nLargoEje * (Math.Log10(Me.ValorMaxAux) - Math.Log10(Me.ValorMinAux)) + Math.Log10(Me.ValorMinAux))
         k = 10 ^ k
      Else
         ' Range 0..100, start 50, length 400: pixel 150 gives 100/400*100 = 25.
         k = (nXY - Me.nIniEje) / Me.nLargoEje * (Me.ValorMaxAux - Me.ValorMinAux) + Me.ValorMinAux
      End If
      Return k

   End Function

   ''' <summary>
   ''' Returns "" for NaN. Otherwise the value is formatted as a month/year date on temporal axes,
   ''' as an exponent on logarithmic ones, or with decimals chosen from the zoom span.
   ''' </summary>
   Public Function Valor2String(ByVal nXY As Single) As String
      Dim v, sFormatoNumerico As String
      Dim nDifEscala As Single

      v = ""
      If Not isNaN(nXY) Then

         If Me.SoyTemporal Then
            ' ponerle la etiqueta superior sólo si este eje es temporal
            sFormatoNumerico = "M/yyyy"
         Else
            If Me.EscalaLogaritmica Then
               sFormatoNumerico = "0 E-0"
            Else
               ' ia ke sea numerico:
               nDifEscala = Me.nZoomMax - Me.nZoomMin
               ' Uses the requested zoom span, not the mapped range: a span of 30 falls in the >=
               ' 5 case and shows one decimal, e.g. "12.3".
               Select Case nDifEscala
                  Case Is >= 500000
                     sFormatoNumerico = "0.0## E+0"
                  Case Is >= 50
                     sFormatoNumerico = "##0"
                  Case Is >= 5
                     sFormatoNumerico = "##0.0"
                  Case Is >= 0.5
                     sFormatoNumerico = "##0.00"
                  Case Else
                     sFormatoNumerico = "##0.000"
               End Select
            End If
         End If
         ' A non-empty FormatoDatos overrides the automatic choice, as in dibujaMe.
         sFormatoNumerico = If(Me.FormatoDatos = "", sFormatoNumerico, Me.FormatoDatos)

         If Me.SoyTemporal Then
            v = Format(CType(nXY, Long).FromTotalDays(), sFormatoNumerico)
         Else
            v = Format(nXY, sFormatoNumerico)
         End If
      End If

      Return v
   End Function

   Public Property Nombre() As String
      Get
         Return sNombre
      End Get
      Set(ByVal value As String)
         ' Empty or whitespace-only names are ignored and the previous name stays.
         If value.Trim.Length > 0 Then
            sNombre = value
         End If
      End Set
   End Property

   Public Property Visible() As Boolean
      Get
         Return bVisible
      End Get
      Set(value As Boolean)
         bVisible = value
      End Set
   End Property

   Public Property SoyTemporal() As Boolean
      Get
         Return bSoyTemporal
      End Get
      Set(value As Boolean)
         bSoyTemporal = value
      End Set
   End Property

   Public Property EscalaLogaritmica() As Boolean
      Get
         Return bEsLoga
      End Get
      Set(value As Boolean)
         ' Logarithmic is refused only if the axis is already temporal when this runs; setting
         ' SoyTemporal afterwards does not clear it.
         bEsLoga = If(bSoyTemporal, False, value)
      End Set
   End Property

   Public Property EscalaFija() As Boolean
      Get
         Return bEsFija
      End Get
      Set(value As Boolean)
         bEsFija = value
      End Set
   End Property

   Public Property Orientacion() As Integer
      Get
         Return nOrienta
      End Get
      Set(value As Integer)
         ' Reduced modulo 360, so 450 becomes 90. VB keeps the sign, so -90 stays -90 and is drawn
         ' as a horizontal axis.
         nOrienta = value Mod 360
      End Set
   End Property

   Public Property TituloEje() As clsTexto
      Get
         Return oRotulo
      End Get
      Set(value As clsTexto)
         oRotulo = value
      End Set
   End Property

   ''' <summary>
   ''' Reads and writes the title object's own Visible, so TituloEje must be set.
   ''' </summary>
   Public Property VerTituloEje() As Boolean
      Get
         Return oRotulo.Visible
      End Get
      Set(value As Boolean)
         oRotulo.Visible = value
      End Set
   End Property

   Public Property VerDivisiones() As Boolean
      Get
         Return bVerDivisiones
      End Get
      Set(value As Boolean)
         bVerDivisiones = value
      End Set
   End Property

   Public Property RotulosDatos() As clsTexto
      Get
         Return oRotuloDatos
      End Get
      Set(value As clsTexto)
         oRotuloDatos = value
      End Set
   End Property

   ''' <summary>
   ''' Delegates to the data-label object in the same way.
   ''' </summary>
   Public Property VerRotulosDatos() As Boolean
      Get
         Return oRotuloDatos.Visible
      End Get
      Set(value As Boolean)
         oRotuloDatos.Visible = value
      End Set
   End Property


   Public Property FijarIntervaloEntreDivisiones() As Boolean
      Get
         Return bFijaInterEsc
      End Get
      Set(value As Boolean)
         bFijaInterEsc = value
      End Set
   End Property

   Public Property PasoEntreDivisiones() As Single
      Get
         Return nPasoIntervalo
      End Get
      Set(value As Single)
         nPasoIntervalo = value
      End Set
   End Property

   Public Property TipoDatos() As OleDbType
      Get
         Return oTipoOleDB
      End Get
      Set(value As OleDbType)
         oTipoOleDB = value
      End Set
   End Property

   Public Property FormatoDatos() As String
      Get
         Return _formatoDatos
      End Get
      Set(value As String)
         _formatoDatos = value
      End Set
   End Property

   Public Property Obliga0() As Boolean
      Get
         Return bObliga0
      End Get
      Set(value As Boolean)
         bObliga0 = value
      End Set
   End Property

   Public Property ValorMax() As Single
      Get
         Return nValMax
      End Get
      Set(value As Single)
         nValMax = value
      End Set
   End Property

   Public Property ValorMin() As Single
      Get
         Return nValMin
      End Get
      Set(value As Single)
         nValMin = value
      End Set
   End Property

   Public Property ValorMaxAux() As Single
      Get
         Return nValMaxAux
      End Get
      Set(value As Single)
         nValMaxAux = value
      End Set
   End Property

   Public Property ValorMinAux() As Single
      Get
         Return nValMinAux
      End Get
      Set(value As Single)
         nValMinAux = value
      End Set
   End Property

   Public Property TopeZoom() As Boolean
      Get
         Return bTopeZoom
      End Get
      Set(value As Boolean)
         bTopeZoom = value
      End Set
   End Property

   Public Property ZoomMin() As Single
      Get
         Return nZoomMin
      End Get
      Set(value As Single)
         nZoomMin = value
      End Set
   End Property

   Public Property ZoomMax() As Single
      Get
         Return nZoomMax
      End Get
      Set(value As Single)
         nZoomMax = value
      End Set
   End Property

   Public Sub New()
      iniciaClase()
   End Sub

   ''' <summary>
   ''' The clone starts from iniciaClase defaults, then copiaClase overwrites them.
   ''' </summary>
   Public Function clonaClase() As clsEje
      Dim NuevoClon As clsEje = New clsEje
      NuevoClon.copiaClase(Me)
      Return NuevoClon
   End Function

   ''' <summary>
   ''' The pixel geometry (nIniEje, nFinEje, nLargoEje) is not copied, so a copy must be drawn
   ''' before Valor or escalaEje use it.
   ''' </summary>
   Public Sub copiaClase(ByVal eseEjeOri As clsEje)
      Me.sNombre = eseEjeOri.sNombre
      Me.bVisible = eseEjeOri.bVisible
      Me.bSoyTemporal = eseEjeOri.bSoyTemporal
      Me.bEsLoga = eseEjeOri.bEsLoga
      Me.bEsFija = eseEjeOri.bEsFija
      Me.nOrienta = eseEjeOri.nOrienta
      Me.oRotulo = eseEjeOri.oRotulo.clonaClase()
      Me.bVerDivisiones = eseEjeOri.bVerDivisiones
      Me.oRotuloDatos = eseEjeOri.oRotuloDatos.clonaClase
      Me.bFijaInterEsc = eseEjeOri.bFijaInterEsc
      Me.nPasoIntervalo = eseEjeOri.nPasoIntervalo
      Me.oTipoOleDB = eseEjeOri.oTipoOleDB
      Me._formatoDatos = eseEjeOri._formatoDatos
      Me.nValMin = eseEjeOri.nValMin
      Me.nValMax = eseEjeOri.nValMax
      Me.bTopeZoom = eseEjeOri.bTopeZoom
      Me.nZoomMin = eseEjeOri.nZoomMin
      Me.nZoomMax = eseEjeOri.nZoomMax
      Me.nValMinAux = eseEjeOri.nValMinAux
      Me.nValMaxAux = eseEjeOri.nValMaxAux
      Me.bObliga0 = eseEjeOri.bObliga0
   End Sub

   ''' <summary>
   ''' Defaults: visible linear numeric axis, horizontal (0), divisions shown, no user format, zoom
   ''' and mapped ranges at 0.
   ''' </summary>
   Private Sub iniciaClase()
      Me.sNombre = APLI_TRASERO_ITEM_EJE
      Me.bVisible = True
      Me.bSoyTemporal = False
      Me.bEsLoga = False
      Me.bEsFija = False
      Me.nOrienta = 0
      Me.oRotulo = New clsTexto(0, 0, "", New Font("Microsoft Sans Serif", 9, FontStyle.Bold), Color.Black, AlineacionesTexto.InferiorDerecha, 0)
      Me.bVerDivisiones = True
      Me.oRotuloDatos = New clsTexto(0, 0, "", New Font("Small Fonts", 7, FontStyle.Regular), Color.Black, AlineacionesTexto.InferiorDerecha, 0)
      Me.bFijaInterEsc = False
      Me.nPasoIntervalo = 0
      Me.oTipoOleDB = OleDbType.Single
      Me._formatoDatos = ""
      Me.nValMin = Single.MaxValue
      Me.nValMax = Single.MinValue
      Me.bTopeZoom = True
      Me.nZoomMin = 0
      Me.nZoomMax = 0
      Me.nValMinAux = 0
      Me.nValMaxAux = 0
      Me.bObliga0 = False
   End Sub

End Class
