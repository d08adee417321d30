' Builds an RTF text block that describes one arc of a graph layer, for display as notes. The
' general block is always written. Arcs of type Conduccion also get pump, conduction, electrical
' and start-stop blocks. Each row is a bold label padded with dots to a fixed width, then five
' spaces, then the value passed through PadFillRight. Node and curve references on the arc are
' 1-based and are turned into zero-based indexes into collections of the arc's owning layer. The
' start-stop rows are produced by muestraNotasCondicionesAux, which receives the text built so far
' and the same two widths.
Imports VB = Microsoft.VisualBasic
Imports Microsoft.VisualBasic.DateAndTime
Imports funGene.funWindows
Imports funGene.funExtensiones
Imports funTrasero.funServidor
Imports funGene.funArrancaCarpetas

Partial Public Module funGrafos

    ''' <summary>
    ''' Reads the arc's fields and its owning layer, and returns the whole RTF text. Blocks are
    ''' appended in a fixed order: general, pump, conduction, electrical, start-stop.
    ''' </summary>
    Private Function muestraNotasAuxMuniArco(ByVal eseArco As clsGrafoEleArco) As String
        Dim cadena As String

        ' The owning layer supplies the node list and the pump and efficiency curve collections
        ' that the arc's numeric references point into.
        Dim laMunicipalidad As clsCapaGrafo = eseArco.TuDeQuienEres
        Dim elNudoInicio As clsGrafoEleNodo
        Dim elNudoFinal As clsGrafoEleNodo
        Dim laCurva As Integer
        Dim iPoten As Integer
        Dim longVariable As Integer
        Dim columnVariable As Integer
        Dim cPosiIni As Integer
        Dim cad As String

        ' RTF header. Courier New is font f0 and is monospaced, so the dot-padded labels line up
        ' in columns. In the colour table, entry 0 is the default and the entries after it are
        ' numbered from 1, so cf4 selects pure blue (0,0,255).
        cadena = "{\rtf1\ansi\ansicpg1252\deff0\deflang3082{\fonttbl{\f0\fnil\fcharset0 Courier New;}" & _
                        "{\f1\froman\fcharset2 Symbol;}{\f2\fswiss MS Sans Serif;}}" & _
                        "{\colortbl ;\red192\green0\blue0;\red0\green128\blue0;\red255\green0\blue0;" & _
                        "\red0\green0\blue255;\red0\green0\blue0;\red64\green64\blue64;}"


        ' Labels are padded with dots to 30 characters and values are filled to 25. For example,
        ' "Texto " has 6 characters and gets 24 dots.
        longVariable = 30
        columnVariable = 25

        ' Section heading in 9 pt (fs18), bold and blue. The rows that follow switch to 8 pt
        ' (fs16).
        cadena = cadena & "\uc1\pard\f0\fs18\cf4\b" & " - GENERALES - " & "\par"
        cadena = cadena & "\fs16" & " "

        '                                o*-*   G E N E R A L E S   *-*o

        cadena = cadena & "{" & "\pard\ql\b " & "Texto ".PadRight(longVariable, "."c) & _
                        Space(5) & PadFillRight(eseArco.Texto, columnVariable) & "}" & "\par "

        cadena = cadena & "{" & "\pard\ql\b " & "Nombre interno ".PadRight(longVariable, "."c) & _
                        Space(5) & PadFillRight(eseArco.Nombre, columnVariable) & "}" & "\par "


        ' The arc's ToString result is shown as its arc type.
        cadena = cadena & "{" & "\pard\ql\b " & "Tipo Arco ".PadRight(longVariable, "."c) & _
                        Space(5) & PadFillRight(eseArco.ToString, columnVariable) & "}" & "\par "

        cadena = cadena & "{" & "\pard\ql\b " & "Prioridad ".PadRight(longVariable, "."c) & _
                        Space(5) & PadFillRight(eseArco.Prioridad.ToString, columnVariable) & "}" & "\par "

        ' The Variable array is indexed by position. Slot 1 is shown as the filtration
        ' coefficient.
        cadena = cadena & "{" & "\pard\ql\b " & "Coef. Filtración (%) ".PadRight(longVariable, "."c) & _
                        Space(5) & PadFillRight(eseArco.Variable(1).ToString, columnVariable) & "}" & "\par "

        ' ElementoInicial is 1-based, so 1 is subtracted. A value of 3 reads Item(2). A value of 0
        ' would give index -1.
        elNudoInicio = laMunicipalidad.Item(eseArco.ElementoInicial - 1)

        cadena = cadena & "{" & "\pard\ql\b " & "Nudo salida ".PadRight(longVariable, "."c) & _
                        Space(5) & PadFillRight(elNudoInicio.Texto, columnVariable) & "}" & "\par "

        ' The same 1-based to zero-based conversion, applied to the end node.
        elNudoFinal = laMunicipalidad.Item(eseArco.ElementoFinal - 1)

        cadena = cadena & "{" & "\pard\ql\b " & "Nudo entrada ".PadRight(longVariable, "."c) & _
                        Space(5) & PadFillRight(elNudoFinal.Texto, columnVariable) & "}" & "\par "

        '                                o*-*   B O M B A   *-*o

        If eseArco.TipoArco = TipoArcos.Conduccion Then
            ' A value of 1 in Variable(0) marks a pumped arc. Only then is the pump block written,
            ' and the same test later labels the arc IMPULSION rather than GRAVEDAD.
            If eseArco.Variable(0) = 1 Then
                cadena = cadena & " \par"
                cadena = cadena & "\uc1\pard\f0\fs18\cf4\b" & " - BOMBA - " & "\par"
                cadena = cadena & "\fs16" & " "

                ' A curve reference of 0 or less means no curve is assigned and is shown as
                ' "Ninguna". A positive value is a 1-based index, so 2 reads LasCurvas(1).
                If eseArco.CurvaCaracteristica > 0 Then
                    laCurva = eseArco.CurvaCaracteristica - 1
                    cad = laMunicipalidad.CurvasBomba.LasCurvas(laCurva).Nombre
                Else
                    cad = "Ninguna"
                End If

                cadena = cadena & "{" & "\pard\ql\b " & "Curva característica ".PadRight(longVariable, "."c) & _
                                Space(5) & PadFillRight(cad, columnVariable) & "}" & "\par "

                ' The efficiency curve follows the same rule, but an unassigned curve is shown as
                ' "Por defecto".
                If eseArco.CurvaRendimiento > 0 Then
                    laCurva = eseArco.CurvaRendimiento - 1
                    cad = laMunicipalidad.CurvasRendimiento.LasCurvas(laCurva).Nombre
                Else
                    cad = "Por defecto"
                End If

                cadena = cadena & "{" & "\pard\ql\b " & "Curva rendimiento ".PadRight(longVariable, "."c) & _
                                Space(5) & PadFillRight(cad, columnVariable) & "}" & "\par "
            End If


            '                                o*-*   C O N D U C C I O N   *-*o

            cadena = cadena & " \par"
            cadena = cadena & "\uc1\pard\f0\fs18\cf4\b" & " - CONDUCCIÓN - " & "\par"
            cadena = cadena & "\fs16" & " "

            cadena = cadena & "{" & "\pard\ql\b " & "Activa ".PadRight(longVariable, "."c) & _
                            Space(5) & PadFillRight(If(eseArco.bActivo, "SI", "NO"), columnVariable) & "}" & "\par "

            cadena = cadena & "{" & "\pard\ql\b " & "Tipo ".PadRight(longVariable, "."c) & _
                            Space(5) & PadFillRight(If(eseArco.Variable(0) = 1, "IMPULSION", "GRAVEDAD"), columnVariable) & "}" & "\par "

            ' The value -9999 in the flow slot is shown as an empty field instead of the number.
            cadena = cadena & "{" & "\pard\ql\b " & "Caudal (m³/hora) ".PadRight(longVariable, "."c) & _
                            Space(5) & PadFillRight(If(eseArco.Variable(2) = -9999, "", eseArco.Variable(2).ToString), columnVariable) & "}" & "\par "

            cadena = cadena & "{" & "\pard\ql\b " & "Longitud (m) ".PadRight(longVariable, "."c) & _
                            Space(5) & PadFillRight(eseArco.Variable(6).ToString, columnVariable) & "}" & "\par "
            cadena = cadena & "{" & "\pard\ql\b " & "Longitud equivalente (m) ".PadRight(longVariable, "."c) & _
                            Space(5) & PadFillRight(eseArco.Variable(7).ToString, columnVariable) & "}" & "\par "
            cadena = cadena & "{" & "\pard\ql\b " & "Diámetro (mm) ".PadRight(longVariable, "."c) & _
                            Space(5) & PadFillRight(eseArco.Variable(8).ToString, columnVariable) & "}" & "\par "
            cadena = cadena & "{" & "\pard\ql\b " & "Espesor (mm) ".PadRight(longVariable, "."c) & _
                            Space(5) & PadFillRight(eseArco.Variable(9).ToString, columnVariable) & "}" & "\par "
            cadena = cadena & "{" & "\pard\ql\b " & "Material (mm) ".PadRight(longVariable, "."c) & _
                            Space(5) & PadFillRight(eseArco.sMaterial, columnVariable) & "}" & "\par "
            cadena = cadena & "{" & "\pard\ql\b " & "Presión de trabajo (kg/cm²) ".PadRight(longVariable, "."c) & _
                            Space(5) & PadFillRight(eseArco.sPresion, columnVariable) & "}" & "\par "
        End If

        '                                o*-*   E L E C T R I C A S   *-*o

        If eseArco.TipoArco = TipoArcos.Conduccion Then
            cadena = cadena & " \par"
            cadena = cadena & "\uc1\pard\f0\fs18\cf4\b" & " - ELÉCTRICAS - " & "\par"
            cadena = cadena & "\fs16" & " "

            ' A tariff code of 0 in Variable(5) writes only the fixed cost per m³. Any other code
            ' writes the tariff, contracted and active power, tax and the per-period prices.
            If eseArco.Variable(5) = 0 Then
                cadena = cadena & "{" & "\pard\ql\b " & "Coste fijo (€/m³) ".PadRight(longVariable, "."c) & _
                                Space(5) & PadFillRight(eseArco.Variable(10).ToString, columnVariable) & "}" & "\par "
            Else
                If eseArco.Variable(5) = 0 Then
                    cad = "---"
                Else
                    ' Choose picks by 1-based position. Code 1 gives "1", 3 gives "3.0A", 4 gives
                    ' "3.1A", 5 gives an empty string and 6 gives "6".
                    cad = CStr(Choose(eseArco.Variable(5), "1", "2", "3.0A", "3.1A", "", "6"))
                End If
                cadena = cadena & "{" & "\pard\ql\b " & "Tarifa ".PadRight(longVariable, "."c) & _
                                Space(5) & PadFillRight(cad, columnVariable) & "}" & "\par "
                cadena = cadena & "{" & "\pard\ql\b " & "Potencia contratada (kW) ".PadRight(longVariable, "."c) & _
                                Space(5) & PadFillRight(eseArco.Variable(4).ToString, columnVariable) & "}" & "\par "
                cadena = cadena & "{" & "\pard\ql\b " & "Potencia activa (kW) ".PadRight(longVariable, "."c) & _
                                Space(5) & PadFillRight(eseArco.Variable(3).ToString, columnVariable) & "}" & "\par "

                cadena = cadena & "{" & "\pard\ql\b " & "Impuesto electricidad (%) ".PadRight(longVariable, "."c) & _
                                Space(5) & PadFillRight(eseArco.Variable(11).ToString, columnVariable) & "}" & "\par "

                ' Six power-price rows are always written. Period n shows a value only when n is
                ' not greater than the tariff code; otherwise it shows "---". Code 4 is capped at
                ' 3, so code 4 fills periods 1–3. Code 6 fills all six periods. Code 1 fills only
                ' period 1.
                For iPoten = 1 To 6
                    cad = "---"
                    cPosiIni = CInt(eseArco.Variable(5))
                    If cPosiIni = 4 Then
                        cPosiIni = 3
                    End If
                    If cPosiIni >= iPoten Then
                        ' VolMax is zero-based, so period n reads VolMax(n-1). The value is
                        ' rounded to six decimals before it is converted to text.
                        cad = Math.Round(eseArco.VolMax(iPoten - 1), 6).ToString
                    End If

                    cadena = cadena & "{" & "\pard\ql\b " & ("Potencia Per. " & _
                                    iPoten.ToString & " (€/kW año) ").PadRight(longVariable, "."c) & _
                                    Space(5) & PadFillRight(cad, columnVariable) & "}" & "\par "
                Next

                ' Energy prices follow the same period rule as the power prices above, but read
                ' from VolMin.
                For iPoten = 1 To 6
                    cad = "---"
                    cPosiIni = CInt(eseArco.Variable(5))
                    If cPosiIni = 4 Then
                        cPosiIni = 3
                    End If
                    If cPosiIni >= iPoten Then
                        cad = Math.Round(eseArco.VolMin(iPoten - 1), 6).ToString
                    End If

                    cadena = cadena & "{" & "\pard\ql\b " & ("Energía Per. " & _
                                    iPoten.ToString & " (€/kWh) ").PadRight(longVariable, "."c) & _
                                    Space(5) & PadFillRight(cad, columnVariable) & "}" & "\par "
                Next

            End If

            '                                o*-*   A R R A N Q U E   *-*o

            cadena = cadena & " \par"
            cadena = cadena & "\uc1\pard\f0\fs18\cf4\b" & " - ARRANQUE-PARADA - " & "\par"
            cadena = cadena & "\fs16" & " "

            ' The start-stop rows come from the helper, which receives the arc, both widths and
            ' the text built so far. They are therefore laid out in the same columns.
            muestraNotasCondicionesAux(eseArco, longVariable, columnVariable, cadena)

        End If

        '                                o*-*   S A L I D A   *-*o
        cadena = cadena & " \par"

        ' Arcs that are not of type Conduccion return only the RTF header, the general block and a
        ' final paragraph break.
        Return cadena

    End Function

End Module
