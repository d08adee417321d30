' Filters keystrokes in Windows Forms KeyPress handlers by a RestriccionTeclas mode, setting
' Handled on rejected keys. limitaTeclas sends context-free modes straight to limitaTeclasSolo.
' For numeric modes it first works out the caret position and the text that would remain, then
' enforces one decimal separator, one leading minus and no redundant leading zero. compruebaTecla
' finally matches the key code against the pipe-delimited lists in aCadena, indexed by mode value.
Imports System.Globalization
Imports System.Windows.Forms
Public Module funValidaTeclas
    ''' <summary>
    ''' Code of the first character of the culture's decimal separator, read once at module
    ''' start-up; the tables below are built from it.
    ''' </summary>
    Private nSepa As Integer = Asc(CultureInfo.CurrentCulture.NumberFormat.NumberDecimalSeparator)

    'OJO: Aqui si marcan cosas de type i, es por el value de la tecla
    Private aCadena_0 As String = Space(10)
    'SOLO_FLECHAS = 1
    Private aCadena_1 As String = "|" & nSepa.ToString & "|8|"
    'SOLO_DECIMALES]
    Private aCadena_3 As String = "|48|49|50|51|52|53|54|55|56|57|"
    ''' <summary>
    ''' Tables use "|code|" tokens so that a lookup such as "|53|" cannot match inside a longer
    ''' code; digits 48 to 57 plus the separator give the decimal mode.
    ''' </summary>
    Private aCadena_2 As String = aCadena_3 & nSepa.ToString & "|"
    'SOLO_NUMEROS_DECIMAL_MENOS = 4
    Private aCadena_4 As String = aCadena_2 & "45|"
    'SOLO_NUMEROS_DECIMAL_MENOS_E
    Private aCadena_5 As String = aCadena_4 & "101|69|"
    'SOLO_NUMEROS_2PUNTOS = 6
    Private aCadena_6 As String = aCadena_3 & "58|"
    'SOLO_NUMEROS_MENOS = 7
    Private aCadena_7 As String = aCadena_3 & "45|"
    ''' <summary>
    ''' The index equals the RestriccionTeclas value. Entries 8 and 9 are empty because
    ''' compruebaTecla checks those modes with letter tests, and Personalizado never reaches the
    ''' array.
    ''' </summary>
    Private aCadena() As String = {aCadena_0, aCadena_1, aCadena_2, aCadena_3, aCadena_4, aCadena_5, aCadena_6, aCadena_7, "", ""}
    Public Enum RestriccionTeclas
        Ninguna = 0
        Solo_flechas = 1
        Solo_numeros_decimal = 2
        Solo_numeros = 3
        Solo_numeros_decimal_menos = 4
        Solo_numeros_decimal_menos_E = 5
        Solo_numeros_2puntos = 6
        Solo_numeros_menos = 7
        Solo_numeros_y_letras = 8
        Solo_numeros_y_letras_mas_lista = 9
        Personalizado = 10
    End Enum
    ''' <summary>
    ''' Only the mode is checked here, not the existing text; backspace always passes.
    ''' </summary>
    Public Function limitaTeclasSolo(sender As Object, e As System.Windows.Forms.KeyPressEventArgs, ByVal nTipo As RestriccionTeclas, sLista As String) As System.Windows.Forms.KeyPressEventArgs
        If e.KeyChar = ControlChars.Back Then Return e
        If compruebaTecla(e.KeyChar, nTipo, sLista) = False Then
            e.Handled = True
        End If
        Return e
    End Function
    Public Function limitaTeclas(sender As Object, e As System.Windows.Forms.KeyPressEventArgs, ByVal nTipo As RestriccionTeclas, Optional sLista As String = "") As System.Windows.Forms.KeyPressEventArgs
        Dim Expresion As Boolean, sResult As String, iKey As Integer, nCursor As Integer, nLong As Integer, nSelec As Integer
        Dim nEntera As Double
        Dim cAlgo As Control = CType(sender, Control)
        iKey = AscW(e.KeyChar)
        nLong = cAlgo.Text.Length
        ' Expresion starts as "key is zero" and, while true, marks a zero that may be a redundant
        ' leading zero.
        Expresion = (iKey = 48)
        Try
            If nTipo = RestriccionTeclas.Ninguna Or nTipo = RestriccionTeclas.Solo_flechas Or nTipo = RestriccionTeclas.Solo_numeros_y_letras Or nTipo = RestriccionTeclas.Solo_numeros_y_letras_mas_lista Or nTipo = RestriccionTeclas.Personalizado Then
                Return limitaTeclasSolo(sender, e, nTipo, sLista)
            End If
            If TypeOf (cAlgo) Is TextBoxBase Then
                nCursor = CType(cAlgo, TextBoxBase).SelectionStart
                ' This is the whole-number value of the text left of the caret; zero means the
                ' caret is still inside a zero integer part.
                nEntera = Int(Val(cAlgo.Text.Substring(0, nCursor)))
                nSelec = CType(cAlgo, TextBoxBase).SelectionLength
                If nSelec >= nLong Then
                    sResult = ""
                Else
                    If nSelec = 0 Then
                        sResult = cAlgo.Text
                    Else
                        sResult = cAlgo.Text.Substring(0, nCursor) & cAlgo.Text.Substring(nCursor + nSelec)
                    End If
                End If
                ' When an E is present, only the part on the caret's side of it is validated. For
                ' "1.5E3" with the caret at 4, the E is found at 4, so sResult is "3", the caret
                ' becomes 0 and the mode becomes a signed integer.
                nSelec = InStr(sResult.ToUpper, "E")
                If nSelec > 0 Then
                    nSelec = InStr(cAlgo.Text.ToUpper, "E")
                    If nCursor >= nSelec Then
                        sResult = cAlgo.Text.Substring(nSelec)
                        nCursor -= nSelec
                        nTipo = RestriccionTeclas.Solo_numeros_menos
                    Else
                        sResult = cAlgo.Text.Substring(0, nSelec)
                    End If
                    nEntera = Int(Val(sResult))
                End If

            Else
                ' Without a caret, -1 keeps the caret-position tests from matching.
                nCursor = -1
                nEntera = Int(Val(cAlgo.Text))
                sResult = cAlgo.Text
            End If

            nLong = sResult.Length
            If iKey = 8 Then Return e
            If soyDecimal(nTipo) = True Then
                nSelec = funMates.fMax(Of Integer)(InStr(sResult, "."), InStr(sResult, ","))
                ' A period or comma is refused if either separator is already present; otherwise
                ' it is rewritten as the culture's separator.
                If (iKey = 46 Or iKey = 44) Then
                    If nSelec > 0 Then
                        e.Handled = True
                    Else
                        e.KeyChar = Chr(SeparadorDecimal())
                    End If
                    Return e
                Else
                    ' Decides whether the zero would be leading. For text "0.5" with the caret at
                    ' 1, the separator is at 2, the caret is before it and the integer part is 0,
                    ' so the zero is blocked below and "00.5" cannot occur.
                    If Expresion And nSelec > 0 Then
                        Expresion = ((nCursor > 0 And nCursor < nSelec And nEntera = 0 AndAlso Not (nCursor = 1 AndAlso sResult.Substring(0, 1) = "-")) OrElse (nCursor = 0 And nLong > 0 AndAlso sResult.Substring(0, 1) <> "." AndAlso sResult.Substring(0, 1) <> ",") OrElse (nCursor = 1 And nLong > 1 AndAlso sResult.Substring(0, 2) <> "-." AndAlso sResult.Substring(0, 2) <> "-,"))
                    End If
                End If

            End If

            If soyMenos(nTipo) = True Then
                If iKey = 45 Then
                    ' A minus is accepted only at the start and only once; an accepted minus skips
                    ' the table check.
                    If nCursor > 0 OrElse InStr(sResult, "-") > 0 Then
                        e.Handled = True
                        Expresion = False
                    End If
                    Return e
                End If
            End If
            If Expresion Then 'Es el cero
                ' In integer modes this blocks a zero typed at the front. For text "5" with the
                ' caret at 0, nEntera is Int(Val("")) = 0, so "05" is refused; for "10" with the
                ' caret at 2, nEntera is 10 and the zero passes.
                If (nEntera = 0 And nLong > 0 AndAlso Not (soyDecimal(nTipo) AndAlso nCursor = 1 AndAlso sResult.Substring(0, 1) = "-")) OrElse ((nCursor = 0 And nLong > 0) OrElse (nCursor = 1 And nLong > 1 AndAlso sResult.Substring(0, 1) = "-")) Then e.Handled = True
            End If
            If compruebaTecla(e.KeyChar, nTipo, sLista) = False Then e.Handled = True
        Catch ex As Exception
            ' Any exception during the analysis rejects the key.
            e.Handled = True
        End Try

        Return e
    End Function
    ''' <summary>
    ''' Returns the code captured at start-up, whereas separadorDecimalString reads the current
    ''' culture on each call.
    ''' </summary>
    Public Function SeparadorDecimal() As Integer
        Return nSepa
    End Function
    Public Function separadorDecimalString() As String
        Return CultureInfo.CurrentCulture.NumberFormat.NumberDecimalSeparator
    End Function
    Private Function soyDecimal(ByVal nTipo As RestriccionTeclas) As Boolean
        Return (nTipo = RestriccionTeclas.Solo_numeros_decimal Or nTipo = RestriccionTeclas.Solo_numeros_decimal_menos Or nTipo = RestriccionTeclas.Solo_numeros_decimal_menos_E)
    End Function
    Private Function soyMenos(ByVal nTipo As RestriccionTeclas) As Boolean
        Return (nTipo = RestriccionTeclas.Solo_numeros_decimal_menos Or nTipo = RestriccionTeclas.Solo_numeros_menos Or nTipo = RestriccionTeclas.Solo_numeros_decimal_menos_E)
    End Function
    Private Function compruebaTecla(ByVal laTecla As Char, ByVal nIndex As RestriccionTeclas, ByVal sLista As String) As Boolean
        Dim a As Char
        ' Here the list is a blacklist: listed characters are refused and all others are accepted.
        If nIndex = RestriccionTeclas.Personalizado Then
            If sLista.Trim.Length > 0 Then
                For Each a In sLista
                    If laTecla = a Then Return False
                Next a
            End If
            Return True
        End If
        ' Mode values that funMates.InterCerrado does not place within the bounds of aCadena are
        ' treated as Ninguna.
        If funMates.InterCerrado(Of Integer)(0, nIndex, UBound(aCadena)) = False Then nIndex = RestriccionTeclas.Ninguna

        Select Case nIndex
            Case RestriccionTeclas.Ninguna
                Return True
            Case RestriccionTeclas.Solo_numeros_y_letras
                Return Char.IsLetterOrDigit(laTecla)
            Case RestriccionTeclas.Solo_numeros_y_letras_mas_lista
                If sLista.Trim.Length > 0 Then
                    For Each a In sLista
                        If laTecla = a Then Return True
                    Next a
                End If
                Return Char.IsLetterOrDigit(laTecla)
            Case Else
                ' The key code is wrapped in pipes, so '5' becomes "|53|", and the key is accepted
                ' only if that token is in the mode's table.
                Return InStr(aCadena(nIndex), "|" & AscW(laTecla).ToString.Trim & "|") > 0
        End Select
    End Function

End Module
