' Fits curves Y = A + B * X^N and computes a frustum-type volume between two levels.
' CurvaCaracteristica searches the exponent N, using REGRES for the straight-line fit of Y on X^N
' and ERRORES for its root-mean-square error; reservanalitica uses Kl for the linear change of the
' square root of the area with level.
Imports funGene

Module matematica
    ''' <summary>
    ''' Minus the change of sqrt(area)/sqrt(e) per unit of level from hm to ht; with st above sm and
    ''' ht above hm it is negative.
    ''' </summary>
    Private Function Kl(ByVal st As Single, ByVal sm As Single, ByVal e As Single,
                    ByVal hm As Single, ByVal ht As Single) As Single
        Dim VALOR As Single = System.Math.Sqrt(st) - System.Math.Sqrt(sm),
            DH As Single = hm - ht
        Kl = VALOR / (System.Math.Sqrt(e) * DH)
    End Function

    Private Sub ajuste_cuadratico()

    End Sub
    ''' <summary>
    ''' With bloqueadoN, the exponent passed in wNNCc is kept and only A and B are fitted; otherwise
    ''' it is ignored and searched starting from 1. Arrays are read from index 1, and Y counts as 0
    ''' wherever X is 0.
    ''' </summary>
    Public Sub CurvaCaracteristica(ByVal XXO() As Single, ByVal YYO() As Single, ByVal numelementos As Integer, ByRef wAACc As Single, ByRef wBBCc As Single, ByRef wNNCc As Single, ByVal bloqueadoN As Boolean)

        Dim XX(), YY(), YYT() As Single
        Dim AACc, A, B, BBCc, DES, DES1, DES0 As Single
        Dim T1 As Boolean
        Dim LOOP1 As Integer
        Dim SW As Single
        Dim TITULO As String
        TITULO = ""
        DES0 = 0.00000000001!
        Dim NN As Integer
        Dim NNCc, N As Single
        If (bloqueadoN) Then
            N = wNNCc
        Else
            N = 1.0!
        End If
        SW = 0.5!
        DES1 = Single.MaxValue
        NN = numelementos
        ReDim XX(NN), YY(NN), YYT(NN)
        For I = 1 To NN
            If (XXO(I) = 0) Then
                YY(I) = 0
            Else
                YY(I) = YYO(I)
            End If
        Next

        If (bloqueadoN) Then
            For I = 1 To NN
                XX(I) = XXO(I) ^ N
            Next
            REGRES(NN, XX, YY, B, A)
            For I = 1 To NN
                YYT(I) = A + B * XX(I)
            Next
            ERRORES(NN, YY, YYT, DES)
            DES1 = DES
            AACc = A : BBCc = B : NNCc = N
            wAACc = AACc
            wBBCc = BBCc
            wNNCc = NNCc
            Exit Sub
        End If

        ' Each pass tries 11 exponents, N to N + 10 SW, and keeps the one with the lowest error.
        ' It then restarts at best - SW with a fifth of the step, so the next pass spans best ±
        ' SW: from a first pass over 1 to 6, a best of 2.5 leads to 2.0 to 3.0 in steps of 0.1.
        ' The step drops below 0.00001 after eight passes unless the error falls under DES0 first.
        T1 = True
        While T1
            LOOP1 = 1
            Do
                For I = 1 To NN
                    XX(I) = XXO(I) ^ N
                Next
                REGRES(NN, XX, YY, B, A)
                For I = 1 To NN
                    YYT(I) = A + B * XX(I)
                Next
                ERRORES(NN, YY, YYT, DES)
                If DES < DES1 Then
                    DES1 = DES
                    AACc = A
                    BBCc = B
                    NNCc = N
                End If
                N = N + SW
                LOOP1 += 1
            Loop While LOOP1 <= 11
            If DES1 < DES0 Or SW < 0.00001 Then
                T1 = False
                Exit While
            End If
            TITULO = TITULO & CambiaComita2(Format(SW, "##0.0000")) & " - " & CambiaComita2(Format(N, "##0.00")) & vbCrLf
            N = NNCc - SW
            SW = SW * 0.2
        End While
        wAACc = AACc
        wBBCc = BBCc
        wNNCc = NNCc
    End Sub

    Private Sub ERRORES(ByVal NN As Integer, ByVal YY() As Single, ByVal YYT() As Single, ByRef DES As Single)
        'NN   NUMERO DE PUNTOS
        'YY() VECTOR DE DATOS YYT() HISTORICO
        'YYT() VECTOR DE DATOS YY() HISTORICO
        'DES ERROR

        Dim I, NC As Integer
        DES = 0
        NC = 0
        For I = 1 To NN
            DES = DES + (YY(I) - YYT(I)) ^ 2
            NC = NC + 1
        Next I
        DES = System.Math.Sqrt(DES / NC)
    End Sub

    ''' <summary>
    ''' Least-squares line YY = B0 + B1 * XX summed in Double; if all XX are equal, the slope is 0
    ''' and B0 is the mean of YY. For XX 1, 2, 3 and YY 2, 4, 6, B1 = 4/2 = 2 and B0 = 0.
    ''' </summary>
    Private Sub REGRES(ByVal NN As Integer, ByVal XX() As Single, ByVal YY() As Single, ByRef B1 As Single, ByRef B0 As Single)
        Dim XMED, YMED, SUMXY, SUMX2 As Double
        Dim I As Integer
        Dim TOT As Single
        XMED = 0 : YMED = 0
        For I = 1 To NN
            XMED = XMED + XX(I)
            YMED = YMED + YY(I)
        Next
        XMED = XMED / NN
        YMED = YMED / NN
        SUMXY = 0 : SUMX2 = 0
        For I = 1 To NN
            SUMXY = SUMXY + (XX(I) - XMED) * (YY(I) - YMED)
            SUMX2 = SUMX2 + (XX(I) - XMED) ^ 2
        Next
        If SUMX2 = 0 Then
            B1 = 0
        Else
            B1 = SUMXY / SUMX2
        End If
        B0 = YMED - B1 * XMED
        TOT = B0 + B1 * XX(1)
    End Sub

    Public Function reservanalitica(ByVal Hi As Single,
                                    ByVal st As Single, ByVal sm As Single,
                                    ByVal e As Single, ByVal hm As Single,
                                    ByVal ht As Single, ByVal S As Single) As Single
        Dim hp As Single
        Dim klt = Kl(st, sm, e, hm, ht)
        ' hp grows linearly from the bottom length at hm to the top length at ht, so VAL runs
        ' from sm at Hi = hm to st at Hi = ht.
        hp = System.Math.Sqrt(sm) / System.Math.Sqrt(e) - klt * (Hi - hm)
        Dim VAL = hp * hp * e
        ' Frustum volume h/3 * (A1 + A2 + sqrt(A1 * A2)) with end areas sm and VAL, scaled by S.
        ' With sm 4, st 16, e 1, hm 0, ht 10, Hi 10 and S 1: Kl = -0.2, hp = 4, VAL = 16, and the
        ' result is (4 + 16 + 8) * 10 / 3 ≈ 93.3.
        reservanalitica = (S / 3) * (sm + VAL + System.Math.Sqrt(sm * VAL)) * (Hi - hm)
    End Function
End Module
