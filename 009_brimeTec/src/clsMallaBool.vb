Imports funGene.funMates
Imports funMDT

''' <summary>
''' Boolean grid; the searches look for True cells bordering False ones.
''' </summary>
Public Class clsMallaBool
  Inherits clsMalla(Of Boolean)


  Sub New(ByVal mallaX1 As Single, ByVal mallaY1 As Single, ByVal mallaX3 As Single, ByVal mallaY3 As Single, ByVal nPasoX As Integer, ByVal nPasoY As Integer, Optional ByVal SeInicia As Boolean = True)

    MyBase.New(mallaX1, mallaY1, mallaX3, mallaY3, nPasoX, nPasoY)

    If SeInicia Then iniMatriz()

  End Sub

  ''' <summary>
  ''' Only a True fill touches the cells, border included. False relies on the base
  ''' initialisation.
  ''' </summary>
  Public Overloads Function iniMatriz(Optional ByVal nValor As Boolean = False) As Boolean
    Dim i As Integer
    Dim j As Integer
    Try
      MyBase.iniMatriz()

      If nValor Then
        For i = 0 To Filas + 1
          For j = 0 To Colus + 1
            Matriz(i, j) = nValor
          Next j
        Next i
      End If

      Return True ' terminó bien
    Catch ex As Exception
      Return False
    End Try
  End Function

  ''' <summary>
  ''' E starts at 0, so the start cell is tested first, twice if rejected. nNn gives the side of a
  ''' False edge neighbour: 2 for i-1, 4 for j+1, 6 for i+1, 8 for j-1. If no cell is found, iOpti
  ''' and jOpti keep leftover loop values, so only bbb tells whether the result is valid.
  ''' </summary>
  Public Function buscaVecinoOptimo(ByVal i As Integer, ByVal j As Integer) As vPuntoInt
    ' Dado el punto i,j busca la posición del punto con un valor menor y es el más próximo
    ' se buscan los puntos vecinos
    ' Fichero: Digitaliza.vb
    '
    Dim nn As Integer = 0
    Dim iOpti As Integer = 0
    Dim jOpti As Integer = 0
    Dim E As Integer = 0

    Do
      If 1 <= (i - E) And (i + E) <= Me.Filas And 1 <= (j - E) And (j + E) <= Me.Colus Then
        '  Izquierda Arriba-abajo
        iOpti = i - E    ' Línea izquierda
        For jOpti = j - E To j + E
          nn = buscaVecinoOptimoAux(iOpti, jOpti)
          If nn > 0 Then
            GoTo Final
          End If
        Next jOpti
        jOpti = j + E   ' Líner de arriba y abajo
        For iOpti = i - E + 1 To i + E - 1
          nn = buscaVecinoOptimoAux(iOpti, jOpti)
          If nn > 0 Then
            GoTo Final
          End If
        Next iOpti
        iOpti = i + E   ' Derecha
        For jOpti = j + E To j - E Step -1
          nn = buscaVecinoOptimoAux(iOpti, jOpti)
          If nn > 0 Then
            GoTo Final
          End If
        Next jOpti
        jOpti = j - E   ' Abajo
        For iOpti = i + E - 1 To i - E + 1 Step -1
          nn = buscaVecinoOptimoAux(iOpti, jOpti)
          If nn > 0 Then
            GoTo Final
          End If
        Next iOpti
      Else
        Exit Do ' Ha llegado al límite de la matriz
      End If
      E += 1
    Loop While E <= 20

Final:
    buscaVecinoOptimo.nIi = iOpti
    buscaVecinoOptimo.nJj = jOpti
    buscaVecinoOptimo.nNn = nn
    buscaVecinoOptimo.bbb = nn > 0

  End Function

  ''' <summary>
  ''' A True cell whose only False neighbours are diagonal returns 0 even when the count passes.
  ''' </summary>
  Private Function buscaVecinoOptimoAux(ByVal i As Integer, ByVal j As Integer) As Integer

    ' AndAlso skips the count for False cells.
    If Matriz(i, j) AndAlso cuentaVecinosFalse(i, j, 2) >= 6 Then
      If Not Matriz(i - 1, j) Then
        Return 2
      ElseIf Not Matriz(i, j + 1) Then
        Return 4
      ElseIf Not Matriz(i + 1, j) Then
        Return 6
      ElseIf Not Matriz(i, j - 1) Then
        Return 8
      End If
    End If

    Return 0

  End Function

  ''' <summary>
  ''' The count adds up over rings 1..nOrdenMax. After ring E it must be at least 2E or the result
  ''' is 0. A ring that leaves the grid stops the count and keeps the total so far. Example with
  ''' nOrdenMax 2: 3 then 4 False cells give 7, while 1 on the first ring gives 0.
  ''' </summary>
  Public Function cuentaVecinosFalse(ByVal i As Integer, ByVal j As Integer, ByVal nOrdenMax As Integer) As Integer
    '  Dado el punto (i,j) cuenta el orden de las escaleras cuando hay un punto con una
    '  cota menor y el orden de la escalera ha alcanzado el valor de nCotaEscale.
    '  Devuelve 0 si no ha alcanzado el valor nCotaEscale.
    Dim p, q As Integer     ' punteros
    Dim n As Integer = 0
    Dim E As Integer = 1

    For E = 1 To nOrdenMax   ' Órden de la escalera
      If 1 <= (i - E) And (i + E) <= Me.Filas And 1 <= (j - E) And (j + E) <= Me.Colus Then
        '  Izquierda Arriba-abajo
        q = i - E    ' Línea izquierda
        For p = j - E To j + E
          If Not Matriz(q, p) Then n += 1
        Next p
        p = j + E   ' Línea de arriba y abajo
        For q = i - E + 1 To i + E - 1
          If Not Matriz(q, p) Then n += 1
        Next q
        q = i + E   ' Lína derecha
        For p = j + E To j - E Step -1
          If Not Matriz(q, p) Then n += 1
        Next p
        p = j - E   ' Líner de arriba y abajo
        For q = i + E - 1 To i - E + 1 Step -1
          If Not Matriz(q, p) Then n += 1
        Next q

        If (n < E * 2) Then   ' No ha alcanzado la cota entoces
          n = 0
          Exit For
        End If
      Else
        Exit For ' Ha llegado al límite de la matriz
      End If
    Next
    Return n

  End Function

    Public Overrides Function numerosColores(ByVal lAlgo As Boolean) As Integer
        ' lAlgo adds one extra entry, as in clsMallaNumerica.
        numerosColores = 2
        If lAlgo Then numerosColores = numerosColores + 1
    End Function

    Public Overrides Function ImagenColores(Optional ByVal lValNul As Boolean = False) As System.Drawing.Imaging.ColorPalette
        ' No palette of its own; callers must handle a missing palette, as with clsMallaNumerica.
        Return Nothing
    End Function

End Class
