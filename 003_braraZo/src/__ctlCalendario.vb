' Extends MonthCalendar to show twelve months in a 4-by-3 grid and to turn any date into the pixel
' rectangle of its day cell, so pintaMe handlers can draw over chosen days. iniciaControl must run
' first: it probes the drawn control with HitTest to measure one day cell and to find, for each
' month, a reference date and the point of its cell, kept in aPrimerLunes and aPuntoPrimerLunes.
' posicionFecha then works out a rectangle from those arrays and the cell size by arithmetic
' alone. WndProc repaints through OnPaint after each native WM_PAINT, and OnPaint is what raises
' pintaMe.
Partial Public Class __ctlCalendario
  Inherits MonthCalendar

  Protected Shared WM_PAINT As Integer = &HF

  Public Event pintaMe(ByVal e As PaintEventArgs)

  ''' <summary>
  ''' Each is one pixel less than the step between neighbouring cells, since the scans stop at the
  ''' pixel before the next cell; posicionFecha steps by these plus one.
  ''' </summary>
  Private nAnchoCelda As Integer
  Private nAltoCelda As Integer
  ''' <summary>
  ''' Indexed by month 1 to 12, with slot 0 unused: the point of a reference cell for each month,
  ''' and the date posicionFecha places in that cell.
  ''' </summary>
  Private aPuntoPrimerLunes(12) As Point
  Private aPrimerLunes(12) As DateTime

  Public Sub New()
    InitializeComponent()
    ' The scans in iniciaControl assume this layout; OnSizeChanged reasserts it.
    Me.CalendarDimensions = New Size(4, 3)
  End Sub

  ''' <summary>
  ''' Call once the control has its final size; the first drawn month is taken as January of elYear.
  ''' A probe that throws is swallowed and counts as a miss.
  ''' </summary>
  Public Sub iniciaControl(ByVal elYear As Integer)
    Dim Inicio As Date = New Date(1900, 1, 1)
    Dim dCalen As Date
    Dim dPrimero As Date
    Dim nAncho As Integer
    Dim i As Integer = 0
    Dim j As Integer
    Dim k As Integer
    Dim ppY As Integer = 0

    '--ahora el tema de buscar el Año y el mes.
    i = 0
    ppY = 0
    j = 15
    Dim ppYUlt As Integer
    Dim ppYFin As Integer

    ' Columns from x 15, rows from y 30 down: the first date seen other than Inicio marks the
    ' top-left day cell (i, ppY), and the next change in that column ends row one, so ppYFin is
    ' its last pixel.
    While (j <= 100)
      k = 30
      While (k <= 100)
        Try
          Dim h As Windows.Forms.MonthCalendar.HitTestInfo
          h = Me.HitTest(j, k)
          If (h.HitArea = MonthCalendar.HitArea.Date) Then
            dCalen = h.Time
            If (Inicio <> dCalen) Then
              If (ppY = 0) Then
                'El primer día del Calendario
                i = j
                ppY = k
                dPrimero = dCalen
                aPrimerLunes(1) = buscaPrimerLunes(elYear, 1) '-- para aliniar las flechas
              Else
                ppYFin = k - 1
                Exit While
              End If
            End If
            ' Skipped on the exit path, so Inicio keeps row one's date for the horizontal scan
            ' below.
            Inicio = dCalen
          End If
        Catch ex As Exception
        End Try
        k += 1
      End While
      If ppY > 0 Then Exit While
      j += 1
    End While
    '--Ya tenemos el punto (0,0), ahora vemos el final del PrimerMes.
    k = (ppYFin + ppY) \ 2
    j = i
    ' Walk right along row one's middle until the date changes: a cell from x 20 with the next
    ' starting at 45 gives nAncho 44 and nAnchoCelda 24.
    While (j <= 150)
      Try
        Dim h As Windows.Forms.MonthCalendar.HitTestInfo
        h = Me.HitTest(j, k)
        If (h.HitArea = MonthCalendar.HitArea.Date) Then
          dCalen = h.Time
          If (Inicio <> dCalen) Then
            nAncho = j - 1
            Exit While
          End If
        End If
      Catch ex As Exception
      End Try
      j += 1
    End While
    Dim punto As Point
    Dim ppYUlt1 As Integer
    Dim dFec As Date
    nAltoCelda = ppYFin - ppY
    nAnchoCelda = nAncho - i

    aPuntoPrimerLunes(1).X = i
    aPuntoPrimerLunes(1).Y = ppY
    ' If the 1st is a Monday, ppYUlt is row one's top and ppYUlt1 the first pixel of row two;
    ' otherwise both are taken from row one, below. The later probes use one or the other for each
    ' month.
    If (aPrimerLunes(1).Day = 1) Then
      ppYUlt = ppY
      ppYUlt1 = ppYFin + 1
    Else
      '-- Guardamos un punto de referencia del primer día
      j = i + ((7 - aPrimerLunes(1).Day) + 1.5) * nAnchoCelda
      '-- Y = nAltoCelda+5; 
      k = ppY - (nAltoCelda + 5)
      ' j is the centre of the column holding the 1st, Monday being column 0: a first Monday on
      ' the 3rd gives 7 - 3 + 1.5 = 5.5 cells, the Saturday column. Probing down from a cell
      ' height above row one, the first date other than dPrimero sets ppYUlt.
      For ppYUlt1 = k To ppY
        Try
          Dim h As Windows.Forms.MonthCalendar.HitTestInfo
          h = Me.HitTest(j, ppYUlt1)
          If (h.HitArea = MonthCalendar.HitArea.Date) Then
            dFec = h.Time
            If (dFec <> dPrimero) Then
              ppYUlt = ppYUlt1
              Exit For
            End If
          End If
        Catch ex As Exception
        End Try
      Next
      ppYUlt1 = ppY
    End If
    ' Six days after the first cell ends row one; this date seeds the ByRef scan, which stops at
    ' the first cell of the next month holding another date and returns that date in dFec.
    dFec = New Date(dPrimero.Year, dPrimero.Month, dPrimero.Day + 6)
    k = i + (nAnchoCelda * 8)
    ' The next first Monday lies in row one when that month's 1st in elYear falls on a Monday, else
    ' in row two. k jumps eight cell widths, past this month's seven columns into the next month.
    If (New Date(elYear, 2, 1).DayOfWeek = DayOfWeek.Monday) Then
      punto = buscaPrimerLunes(ppYUlt, ppYUlt, k, k + 100, dFec)
    Else
      punto = buscaPrimerLunes(ppYUlt1, ppYUlt1, k, k + 100, dFec)
    End If
    ' For February to April the date is computed, while the point is the one scanned.
    aPrimerLunes(2) = buscaPrimerLunes(elYear, 2)
    aPuntoPrimerLunes(2).X = punto.X
    aPuntoPrimerLunes(2).Y = punto.Y
    '--El primer Mes
    dFec = New Date(dFec.Year, dFec.Month, dFec.Day + 6)
    ' Each later month starts eight cell widths right of the point just found, with dFec a week
    ' past the date read there.
    k = punto.X + (nAnchoCelda * 8)
    If (New Date(elYear, 3, 1).DayOfWeek = DayOfWeek.Monday) Then
      punto = buscaPrimerLunes(ppYUlt, ppYUlt, k, k + 100, dFec)
    Else
      punto = buscaPrimerLunes(ppYUlt1, ppYUlt1, k, k + 100, dFec)
    End If
    aPrimerLunes(3) = buscaPrimerLunes(elYear, 3)

    aPuntoPrimerLunes(3).X = punto.X
    aPuntoPrimerLunes(3).Y = punto.Y
    '--El Segundo Mes
    dFec = New Date(dFec.Year, dFec.Month, dFec.Day + 6)
    k = punto.X + (nAnchoCelda * 8)
    If (New Date(elYear, 4, 1).DayOfWeek = DayOfWeek.Monday) Then
      punto = buscaPrimerLunes(ppYUlt, ppYUlt, k, k + 100, dFec)
    Else
      punto = buscaPrimerLunes(ppYUlt1, ppYUlt1, k, k + 100, dFec)
    End If
    aPrimerLunes(4) = buscaPrimerLunes(elYear, 4)
    aPuntoPrimerLunes(4).X = punto.X
    aPuntoPrimerLunes(4).Y = punto.Y
    '--El Tercer Mes

    ppY = 0
    ' Next row of months: probe down the middle of the first column from seven cell heights below
    ' row one; the first date change gives that month's row one and its date.
    k = ppYUlt + nAltoCelda * 7
    j = (nAncho + i) \ 2
    For ppYUlt1 = k To Me.Height - 1
      Try
        Dim h As Windows.Forms.MonthCalendar.HitTestInfo
        h = Me.HitTest(j, ppYUlt1)
        If (h.HitArea = MonthCalendar.HitArea.Date) Then
          dCalen = h.Time
          If (Inicio <> dCalen) Then
            If (ppY = 0) Then
              ppY = ppYUlt1
              aPrimerLunes(5) = dCalen
            Else
              ppYFin = ppYUlt1 - 1
              Exit For
            End If
          End If
          Inicio = dCalen
        End If
      Catch ex As Exception
      End Try
    Next
    '--
    aPuntoPrimerLunes(5).X = i
    aPuntoPrimerLunes(5).Y = ppY
    If (aPrimerLunes(5).Day = 1) Then
      ppYUlt = ppY
      ppYUlt1 = ppYFin + 1
    Else
      '-- Guardamos un punto de referencia del primer dia
      k = ppY - (nAltoCelda + 5)
      j = i + ((7 - aPrimerLunes(5).Day) + 1.5) * nAnchoCelda
      For ppYUlt1 = k To ppY
        Try
          Dim h As Windows.Forms.MonthCalendar.HitTestInfo
          h = Me.HitTest(j, ppYUlt1)
          If (h.HitArea = MonthCalendar.HitArea.Date) Then
            dFec = h.Time
            If (dFec <> aPrimerLunes(5)) Then
              ppYUlt = ppYUlt1
              Exit For
            End If
          End If
        Catch ex As Exception
        End Try
      Next
      ppYUlt1 = ppY
    End If

    dFec = New Date(aPrimerLunes(5).Year, aPrimerLunes(5).Month, aPrimerLunes(5).Day + 6)
    k = i + (nAnchoCelda * 8)
    If (New Date(elYear, 6, 1).DayOfWeek = DayOfWeek.Monday) Then
      punto = buscaPrimerLunes(ppYUlt, ppYUlt, k, k + 100, dFec)
    Else
      punto = buscaPrimerLunes(ppYUlt1, ppYUlt1, k, k + 100, dFec)
    End If
    ' From here the stored date is the one read at the found point, handed back through the ByRef
    ' argument.
    aPrimerLunes(6) = dFec
    aPuntoPrimerLunes(6).X = punto.X
    aPuntoPrimerLunes(6).Y = punto.Y
    '--El Segundo Mes
    dFec = New Date(dFec.Year, dFec.Month, dFec.Day + 6)
    k = punto.X + (nAnchoCelda * 8)
    If (New Date(elYear, 7, 1).DayOfWeek = DayOfWeek.Monday) Then
      punto = buscaPrimerLunes(ppYUlt, ppYUlt, k, k + 100, dFec)
    Else
      punto = buscaPrimerLunes(ppYUlt1, ppYUlt1, k, k + 100, dFec)
    End If
    aPrimerLunes(7) = dFec
    aPuntoPrimerLunes(7).X = punto.X
    aPuntoPrimerLunes(7).Y = punto.Y
    '--El Tercer Mes
    dFec = New Date(dFec.Year, dFec.Month, dFec.Day + 6)
    k = punto.X + (nAnchoCelda * 8)
    If (New Date(elYear, 8, 1).DayOfWeek = DayOfWeek.Monday) Then
      punto = buscaPrimerLunes(ppYUlt, ppYUlt, k, k + 100, dFec)
    Else
      punto = buscaPrimerLunes(ppYUlt1, ppYUlt1, k, k + 100, dFec)
    End If
    aPrimerLunes(8) = dFec
    aPuntoPrimerLunes(8).X = punto.X
    aPuntoPrimerLunes(8).Y = punto.Y

    '--Los Últimos 3 meses
    ppY = 0
    k = ppYUlt + nAltoCelda * 7
    j = (nAncho + i) \ 2
    For ppYUlt1 = k To Me.Height - 1
      Try
        Dim h As Windows.Forms.MonthCalendar.HitTestInfo
        h = Me.HitTest(j, ppYUlt1)
        If (h.HitArea = MonthCalendar.HitArea.Date) Then
          dCalen = h.Time
          If (Inicio <> dCalen) Then
            If (ppY = 0) Then
              ppY = ppYUlt1
              aPrimerLunes(9) = dCalen
            Else
              ppYFin = ppYUlt1 - 1
              Exit For
            End If
          End If
          Inicio = dCalen
        End If
      Catch ex As Exception
      End Try
    Next

    '--
    aPuntoPrimerLunes(9).X = i
    aPuntoPrimerLunes(9).Y = ppY
    If (aPrimerLunes(9).Day = 1) Then
      ppYUlt = ppY
      ppYUlt1 = ppYFin + 1
    Else
      '-- Guardamos un punto de referencia del primer dia
      j = i + ((7 - aPrimerLunes(9).Day) + 1.5) * nAnchoCelda
      k = ppY - (nAltoCelda + 5)
      For ppYUlt1 = k To ppY
        Try
          Dim h As Windows.Forms.MonthCalendar.HitTestInfo
          h = Me.HitTest(j, ppYUlt1)
          If (h.HitArea = MonthCalendar.HitArea.Date) Then
            dFec = h.Time
            If (dFec <> aPrimerLunes(9)) Then
              ppYUlt = ppYUlt1
              Exit For
            End If
          End If
        Catch ex As Exception
        End Try
      Next
      ppYUlt1 = ppY
    End If

    dFec = New Date(aPrimerLunes(9).Year, aPrimerLunes(9).Month, aPrimerLunes(9).Day + 6)
    k = i + (nAnchoCelda * 8)
    If (New Date(elYear, 10, 1).DayOfWeek = DayOfWeek.Monday) Then
      punto = buscaPrimerLunes(ppYUlt, ppYUlt, k, k + 100, dFec)
    Else
      punto = buscaPrimerLunes(ppYUlt1, ppYUlt1, k, k + 100, dFec)
    End If
    aPrimerLunes(10) = dFec
    aPuntoPrimerLunes(10).X = punto.X
    aPuntoPrimerLunes(10).Y = punto.Y

    dFec = New Date(dFec.Year, dFec.Month, dFec.Day + 6)
    k = punto.X + (nAnchoCelda * 8)
    If (New Date(elYear, 11, 1).DayOfWeek = DayOfWeek.Monday) Then
      punto = buscaPrimerLunes(ppYUlt, ppYUlt, k, k + 100, dFec)
    Else
      punto = buscaPrimerLunes(ppYUlt1, ppYUlt1, k, k + 100, dFec)
    End If
    aPrimerLunes(11) = dFec
    aPuntoPrimerLunes(11).X = punto.X
    aPuntoPrimerLunes(11).Y = punto.Y


    dFec = New Date(dFec.Year, dFec.Month, dFec.Day + 6)
    k = punto.X + (nAnchoCelda * 8)
    If (New Date(elYear, 12, 1).DayOfWeek = DayOfWeek.Monday) Then
      punto = buscaPrimerLunes(ppYUlt, ppYUlt, k, k + 100, dFec)
    Else
      punto = buscaPrimerLunes(ppYUlt1, ppYUlt1, k, k + 100, dFec)
    End If
    aPrimerLunes(12) = dFec
    aPuntoPrimerLunes(12).X = punto.X
    aPuntoPrimerLunes(12).Y = punto.Y
  End Sub

  ''' <summary>
  ''' Probes columns nColuDesde to nColuHasta, each over rows nFilaDesde to nFilaHasta; callers pass
  ''' a single row, making this a horizontal scan. Returns the first day cell whose date differs
  ''' from Fecha1 and writes that date into Fecha1, or Point(0, 0) if there is none.
  ''' </summary>
  Private Function buscaPrimerLunes(ByVal nFilaDesde As Integer, ByVal nFilaHasta As Integer, _
                   ByVal nColuDesde As Integer, ByVal nColuHasta As Integer, _
                   ByRef Fecha1 As DateTime) As Point
    For j As Integer = nColuDesde To nColuHasta
      For i As Integer = nFilaDesde To nFilaHasta
        Try
          Dim h As Windows.Forms.MonthCalendar.HitTestInfo
          h = Me.HitTest(j, i)
          If (h.HitArea = MonthCalendar.HitArea.Date) Then
            Dim dFec As Date = h.Time
            If (Fecha1 <> dFec) Then
              Fecha1 = dFec
              Return New Point With {
                  .X = j, _
                  .Y = i
              }
            End If
          End If
        Catch ex As Exception
        End Try
      Next
    Next
  End Function

  ''' <summary>
  ''' Sunday is renumbered 7 so that 9 minus the weekday counts forward to Monday: a month starting
  ''' on Wednesday (3) gives the 6th, and one starting on Sunday gives the 2nd.
  ''' </summary>
  Private Function buscaPrimerLunes(ByVal elAgnus As Integer, _
                   ByVal elMes As Integer) As Date
    Dim dFecha = New Date(elAgnus, elMes, 1)
    Dim Dd As Integer = dFecha.DayOfWeek
    Dim Agregar As Integer
    If Dd = DayOfWeek.Sunday Then Dd = 7
    If Dd = DayOfWeek.Monday Then
      Agregar = 1
    Else
      Agregar = 9 - Dd
    End If
    dFecha = New Date(elAgnus, elMes, Agregar)
    Return dFecha
  End Function

  ''' <summary>
  ''' Searches from 2 pixels before to 10 after the given point for a cell showing the 1st, or, with
  ''' bElPrimero False, the last day of laFecha's month. It returns that cell's point, or Point(0,
  ''' 0) if none is found, and compares only the day number.
  ''' </summary>
  Private Function compruebaFecha(ByVal laFecha As Date, _
                  ByVal nFila As Integer, ByVal nColu As Integer, _
                  ByVal numMes As Integer, _
                  ByVal bElPrimero As Boolean) As Point
    Dim elDia As Integer
    If bElPrimero Then
      elDia = 1
    Else
      elDia = DateTime.DaysInMonth(laFecha.Year, laFecha.Month)
    End If
    For j As Integer = nColu - 2 To nColu + 10
      For i As Integer = nFila - 2 To nFila + 10
        Try
          Dim h As Windows.Forms.MonthCalendar.HitTestInfo
          h = Me.HitTest(j, i)
          If (h.HitArea = MonthCalendar.HitArea.Date) Then
            Dim dFec As Date = h.Time
            If (dFec.Day = elDia) Then
              Dim elPunto As Point
              elPunto.X = j
              elPunto.Y = i
              Return elPunto
            End If
          End If
        Catch ex As Exception
        End Try
      Next
    Next
    Return New Point(0, 0)

  End Function

  Protected Overrides Sub OnSizeChanged(ByVal e As System.EventArgs)

    Me.CalendarDimensions = New Size(4, 3)
    MyBase.OnSizeChanged(e)

  End Sub

  Protected Overrides Sub OnDateChanged(ByVal drevent As DateRangeEventArgs)
    ' DateChanged subscribers get the current time as both start and end, not the selected range.
    Dim MiDret As New DateRangeEventArgs(Now, Now)
    MyBase.OnDateChanged(MiDret)
  End Sub

  Protected Overrides Sub OnPaint(ByVal e As System.Windows.Forms.PaintEventArgs)
    MyBase.OnPaint(e)
    RaiseEvent pintaMe(e)
  End Sub

  Protected Overrides Sub OnPrint(ByVal e As System.Windows.Forms.PaintEventArgs)
    MyBase.OnPrint(e)
  End Sub

  ''' <summary>
  ''' Needs iniciaControl. A day before the reference date sits one row up: with the reference on
  ''' the 3rd, the 1st is 7 - 3 + 1 = 5 columns right. A later day counts from it: the 20th, with
  ''' the reference on the 3rd, is 17 days on, giving column 17 Mod 7 = 3 and row 2. The rectangle
  ''' is inset one pixel.
  ''' </summary>
  Public Function posicionFecha(ByVal laFecha As Date) As Rectangle
    Dim i As Integer
    Dim j As Integer
    If aPrimerLunes(laFecha.Month).Day = laFecha.Day Then
      i = aPuntoPrimerLunes(laFecha.Month).X
      j = aPuntoPrimerLunes(laFecha.Month).Y
    ElseIf laFecha.Day < aPrimerLunes(laFecha.Month).Day Then
      i = aPuntoPrimerLunes(laFecha.Month).X + ((7 - aPrimerLunes(laFecha.Month).Day) + laFecha.Day) * (nAnchoCelda + 1)
      j = aPuntoPrimerLunes(laFecha.Month).Y - (nAltoCelda + 1)
    Else
      i = aPuntoPrimerLunes(laFecha.Month).X + ((laFecha.Day - aPrimerLunes(laFecha.Month).Day) Mod 7) * (nAnchoCelda + 1)
      j = aPuntoPrimerLunes(laFecha.Month).Y + Math.Truncate((laFecha.Day - aPrimerLunes(laFecha.Month).Day) / 7) * (nAltoCelda + 1)
    End If
    Return New Rectangle(i + 1, j + 1, nAnchoCelda - 2, nAltoCelda - 2)
  End Function

  ''' <summary>
  ''' After the native WM_PAINT, OnPaint runs again with a Graphics over the whole client area, so
  ''' pintaMe handlers draw on top; the Graphics is disposed right after.
  ''' </summary>
  Protected Overrides Sub WndProc(ByRef m As System.Windows.Forms.Message)
    MyBase.WndProc(m)
    If m.Msg = WM_PAINT Then
      Using g As Graphics = Graphics.FromHwnd(Me.Handle)
        OnPaint(New PaintEventArgs(g, New Rectangle(0, 0, Me.Width, Me.Height)))
      End Using

    End If
  End Sub

End Class
