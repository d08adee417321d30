Imports funGene.funGene
Imports funGene.funMates
Imports funMDT

''' <summary>
''' Byte grid whose cells are compared against levels (cotas); ValorNulo marks cells that count as
''' empty.
''' </summary>
Public Class clsMallaByte
  Inherits clsMalla(Of Byte)

  Sub New(ByVal mallaX1 As Single, ByVal mallaY1 As Single, ByVal mallaX3 As Single, ByVal mallaY3 As Single, ByVal nPasoX As Integer, ByVal nPasoY As Integer, Optional ByVal _ValNulo As Byte = 0, Optional ByVal SeInicia As Boolean = True)

    MyBase.New(mallaX1, mallaY1, mallaX3, mallaY3, nPasoX, nPasoY)

    ' ValorNulo must be set before iniMatriz, which leaves it out of ValorMin/ValorMax.
    ValorNulo = _ValNulo

    If SeInicia Then iniMatriz(_ValNulo)

  End Sub

  ''' <summary>
  ''' Fills every cell, including the border rows 0 and Filas+1 and columns 0 and Colus+1.
  ''' ValorMin starts at 255 and ValorMax at 0, so any non-null fill replaces both. If the fill
  ''' equals ValorNulo they stay at 255 and 0. Returns False on any exception.
  ''' </summary>
  Public Overloads Function iniMatriz(Optional ByVal nValor As Byte = 0) As Boolean
    '
    ' Inicia el parámetro a nValor o cero por defecto
    '
    Dim i As Integer
    Dim j As Integer
    Try
      MyBase.iniMatriz()

      If nValor <> 0 OrElse nValor = ValorNulo Then
        ValorMin = 255
        ValorMax = 0
        For i = 0 To Filas + 1
          For j = 0 To Colus + 1
            Matriz(i, j) = nValor
            If nValor <> ValorNulo Then
              ValorMax = fMax(nValor, ValorMax)
              ValorMin = fMin(nValor, ValorMin)
            End If
          Next j
        Next i
      Else
        ValorMin = 0
        ValorMax = 0
      End If

      Return True 'terminó bien
    Catch ex As Exception
      Return False
    End Try
  End Function

  ''' <summary>
  ''' Walks square rings of radius 1 to 20 around (i,j). Each ring goes along row i-E, column j+E,
  ''' row i+E backwards, then column j-E backwards, and the first accepted cell ends the search.
  ''' The search also stops at the first ring that leaves rows 1..Filas or columns 1..Colus. nNn
  ''' is always 0.
  ''' </summary>
  Public Function buscaVecinoConValor(ByVal i As Integer, ByVal j As Integer, ByVal nCota As Byte) As vPuntoInt
    '
    '  Dado el punto (i,j) busca la posición del punto con un valor menor y es el más próximo
    '  Fichero: Digitaliza.vb
    '
    Dim E As Integer = 1      ' Orden de la escalera
    Dim iiOpti As Integer
    Dim jjOpti As Integer
    Dim lEntra As Boolean = False   ' Indica si ha encontrado un vecino
    Dim p, q As Integer     ' punteros
    Dim nCotaOpti As Byte

    Do
      If 1 <= (i - E) And (i + E) <= Me.Filas And 1 <= (j - E) And (j + E) <= Me.Colus Then
        '  Izquierda Arriba-abajo
        nCotaOpti = ValorMax
        q = i - E    ' Línea izquierda
        For p = j - E To j + E
          If buscaVecinoConValorAux(q, p, nCota, iiOpti, jjOpti, nCotaOpti) Then
            lEntra = True
            GoTo Final
          End If
        Next p
        p = j + E   ' Línea de arriba y abajo
        For q = i - E + 1 To i + E - 1
          If buscaVecinoConValorAux(q, p, nCota, iiOpti, jjOpti, nCotaOpti) Then
            lEntra = True
            GoTo Final
          End If
        Next q
        q = i + E   ' Lína derecha
        For p = j + E To j - E Step -1
          If buscaVecinoConValorAux(q, p, nCota, iiOpti, jjOpti, nCotaOpti) Then
            lEntra = True
            GoTo Final
          End If
        Next p
        p = j - E   ' Líner de arriba y abajo
        For q = i + E - 1 To i - E + 1 Step -1
          If buscaVecinoConValorAux(q, p, nCota, iiOpti, jjOpti, nCotaOpti) Then
            lEntra = True
            GoTo Final
          End If
        Next q
      Else
        Exit Do ' Ha llegado al límite de la matriz
      End If
      E += 1
    Loop While E <= 20

Final:
    buscaVecinoConValor.nIi = iiOpti
    buscaVecinoConValor.nJj = jjOpti
    buscaVecinoConValor.nNn = 0
    ' Accepted cells lie inside 1..Filas and 1..Colus, so the product only rejects the unset
    ' 0,0.
    buscaVecinoConValor.bbb = lEntra And (iiOpti * jjOpti) > 0

  End Function

  ''' <summary>
  ''' Accepts a cell that passes InterAbiertoMax, has more than 6 cells at or above nCota within
  ''' two rings, and has a non-null adjacent cell passing InterAbierto. Otherwise returns the
  ''' default False.
  ''' </summary>
  Private Function buscaVecinoConValorAux(ByVal ii As Integer, ByVal jj As Integer, ByVal nCota As Byte, _
                      ByRef ii2 As Integer, ByRef jj2 As Integer, ByRef nCota2 As Byte) As Boolean

    If InterAbiertoMax(nCota, Matriz(ii, jj), nCota2) Then

      If cuentaVecinosConMasValor(ii, jj, nCota) > 6 Then
        If VecinosConOtroValor(ii, jj, nCota) Then   ' Psrdió en lago
          ii2 = ii
          jj2 = jj
          nCota2 = Matriz(ii, jj)     ' Iría subiendo
          Return True
        End If
      End If
    End If

  End Function

  ''' <summary>
  ''' n adds up over rings 1 and 2 (8 and 16 cells). After ring E the total must be at least 2E,
  ''' or 0 is returned. If ring 1 leaves the grid the result is 0. If only ring 2 leaves it, ring
  ''' 1's count (at most 8) is returned. Example: 3 then 4 cells give 7, which passes the caller's
  ''' test of more than 6.
  ''' </summary>
  Private Function cuentaVecinosConMasValor(ByVal i As Integer, ByVal j As Integer, ByVal nCota As Single) As Integer
    '
    '  Dado el punto (i,j) cuenta el orden de las escaleras cuando hay un punto con una
    '  cota menor y el orden de la escalera ha alcanzado el valor de nCotaEscale.
    '  Devuelve 0 si no ha alcanzado el valor nCotaEscale.
    '  Fichero: Iterpola.vb
    '
    Dim p, q As Integer     ' punteros
    Dim n As Integer = 0
    Dim E As Integer = 1

    Do
      If 1 <= (i - E) And (i + E) <= Me.Filas And 1 <= (j - E) And (j + E) <= Me.Colus Then
        '  Izquierda Arriba-abajo
        q = i - E    ' Línea izquierda
        For p = j - E To j + E
          If nCota <= Matriz(q, p) Then n += 1
        Next p
        p = j + E   ' Línea de arriba y abajo
        For q = i - E + 1 To i + E - 1
          If nCota <= Matriz(q, p) Then n += 1
        Next q
        q = i + E   ' Lína derecha
        For p = j + E To j - E Step -1
          If nCota <= Matriz(q, p) Then n += 1
        Next p
        p = j - E   ' Líner de arriba y abajo
        For q = i + E - 1 To i - E + 1 Step -1
          If nCota <= Matriz(q, p) Then n += 1
        Next q

        If (n < E * 2) Then   ' No ha alcanzado la cota entoces
          Return 0
        End If
      Else
        Exit Do ' Ha llegado al límite de la matriz
      End If

      E += 1
    Loop While E <= 2

    Return n

  End Function

  ''' <summary>
  ''' Looks only at the 8 adjacent cells. The border rows and columns count, so a cell next to the
  ''' border is checked. Outside that range it returns False.
  ''' </summary>
  Private Function VecinosConOtroValor(ByVal i As Integer, ByVal j As Integer, ByVal nCota As Byte) As Boolean
    '
    '  Dado el punto (i,j) indica si hay algún vecino que no tenga valor nulo y tenga valor 
    '  estrictamente margoy que el valor nCota
    '
    Dim p, q As Integer     ' punteros
    Dim E As Integer = 1

    Do
      If 0 <= (i - E) And (i + E) <= Me.Filas + 1 And 0 <= (j - E) And (j + E) <= Me.Colus + 1 Then
        '  Izquierda Arriba-abajo
        q = i - E    ' Línea izquierda
        For p = j - E To j + E
          If InterAbierto(ValorNulo, Matriz(q, p), nCota) Then
            Return True
          End If
        Next p
        p = j + E   ' Línea de arriba y abajo
        For q = i - E + 1 To i + E - 1
          If InterAbierto(ValorNulo, Matriz(q, p), nCota) Then
            Return True
          End If
        Next q
        q = i + E   ' Lína derecha
        For p = j + E To j - E Step -1
          If InterAbierto(ValorNulo, Matriz(q, p), nCota) Then
            Return True
          End If
        Next p
        p = j - E   ' Líner de arriba y abajo
        For q = i + E - 1 To i - E + 1 Step -1
          If InterAbierto(ValorNulo, Matriz(q, p), nCota) Then
            Return True
          End If
        Next q
      Else
        Return False ' Ha llegado al límite de la matriz
      End If

      E += 1
    Loop While E <= 1

    Return False

  End Function

    Public Overrides Function numerosColores(ByVal lAlgo As Boolean) As Integer
        ' lAlgo adds one extra entry, as in clsMallaNumerica.
        numerosColores = 256
        If lAlgo Then numerosColores = numerosColores + 1
    End Function

    Public Overrides Function ImagenColores(Optional ByVal lValNul As Boolean = False) As System.Drawing.Imaging.ColorPalette
        ' No palette of its own; callers must handle a missing palette, as with clsMallaNumerica.
        Return Nothing
    End Function

End Class
