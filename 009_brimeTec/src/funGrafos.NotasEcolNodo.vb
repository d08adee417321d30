' Builds a read-only RTF report of one graph node's parameters. The report opens with a fixed
' header that defines fonts and colours. It then lists general rows: the node's text, its type,
' its UTM coordinates and its receiving node. A block chosen by TipoNodo follows, made of scalar
' rows from variable() and monthly tables from VolMin, VolMax or VolOtro. Every row is a dotted
' label, five spaces and a padded value, so the Courier New columns line up.
Option Strict Off
Option Explicit On


Imports funGDI
Imports funTrasero
Imports funGene
Imports funContGene
Imports funHidro
Imports belroNor
Imports VB = Microsoft.VisualBasic
Imports funSuiteCH

Partial Public Module funGrafos
    ''' <summary>
    ''' Returns the whole RTF document as a String. The node's owner collection, reached through
    ''' TuDeQuienEres, is read only to resolve the receiving node by position.
    ''' </summary>
    Private Function muestraNotasAuxEcolNodo(ByVal eseNodo As clsGrafoEleNodo) As String
        Dim expRTF As String, nEle As Integer
        Dim eseOtroNodo As clsGrafoEleNodo
        Dim nChrs1 As Integer, nChrs2 As Integer
        Dim ele As Integer, cA As String

        With eseNodo.TuDeQuienEres
            ' The colour table starts with an empty entry, so \cf4 selects the fourth listed
            ' colour (0,0,255), which is blue. Font f0 is Courier New, and its fixed width is what
            ' makes the dot padding align.
            expRTF = "{\rtf1\ansi\ansicpg1252\deff0\deflang3082" _
              & "{\fonttbl{\f0\fnil\fcharset0 Courier New;}{\f1\froman\fcharset2 Symbol;}{\f2\fswiss MS Sans Serif;}}" _
              & "{\colortbl ;\red192\green0\blue0;\red0\green128\blue0;\red255\green0\blue0;\red0\green0\blue255;\red0\green0\blue0;\red64\green64\blue64;}"

            ' nChrs1 is the label width. String.PadRight never truncates, so a longer label gets
            ' no dots. For example, "Cota aliviadero embalse (m.s.n.m.) " is 35 characters and
            ' pushes its value five columns right. nChrs2 is the width handed to
            ' funExtensiones.PadFillRight for values.
            nChrs1 = 30
            nChrs2 = 25

            ' \fs18 is 9 pt, because RTF sizes are in half-points. Blue (\cf4) and bold set here
            ' carry on into every later row.
            expRTF = expRTF & "\uc1\pard\f0\fs18\cf4\b - GENERALES - \par"

            ' Rows use 8 pt (\fs16) from here on.
            expRTF = expRTF & "\fs16 "

            ' Each row is its own braced group, so the \pard\ql\b inside it stays local. The
            ' trailing \par ends the line.
            expRTF = expRTF & "{\pard\ql\b " & "Texto ".PadRight(nChrs1, ".") & Space(5) _
                   & funExtensiones.PadFillRight(eseNodo.Texto, nChrs2) & "}" & "\par "
            expRTF = expRTF & "{\pard\ql\b " & "Tipo Nodo ".PadRight(nChrs1, ".") & Space(5) _
                   & funExtensiones.PadFillRight(eseNodo.ToString(), nChrs2) & "}" & "\par "
            expRTF = expRTF & "{\pard\ql\b " & "X (UTM) ".PadRight(nChrs1, ".") & Space(5) _
                   & funExtensiones.PadFillRight(eseNodo.xMed.ToString, nChrs2) & "}" & "\par "
            expRTF = expRTF & "{\pard\ql\b " & "Y (UTM) ".PadRight(nChrs1, ".") & Space(5) _
                   & funExtensiones.PadFillRight(eseNodo.yMed.ToString, nChrs2) & "}" & "\par "
            ' Final and aquifer nodes print no receiver. For every other type, NodoRelacionado is
            ' a 1-based position in the owner collection: a value of 1 reads item 0. That makes a
            ' value of at least 1 a precondition for these types.
            If Not eseNodo.TipoNodo = TipoNodos.Nodo_final And Not eseNodo.TipoNodo = TipoNodos.Acuifero Then
                eseOtroNodo = .Item(eseNodo.NodoRelacionado - 1)
                expRTF = expRTF & "{\pard\ql\b " & "Nodo receptor ".PadRight(nChrs1, ".") & Space(5) _
                   & funExtensiones.PadFillRight(eseOtroNodo.Texto, nChrs2) & "}" & "\par "
            End If
            ' Nodo_final, Aportacion and Evaporacion share an empty Case, and any type not listed
            ' falls through. Either way they add nothing beyond the general rows.
            Select Case eseNodo.TipoNodo
                Case TipoNodos.Nodo_final, TipoNodos.Aportacion, TipoNodos.Evaporacion
                Case TipoNodos.Nodo, TipoNodos.Depuradora
                    ' Headings such as this one have no dots and no value. The twelve rows that
                    ' follow act as their table.
                    expRTF = expRTF & "{\pard\ql\b " & "Volumen crítico (hm3)" & "}" & "\par "
                    ' VolMin, VolMax and VolOtro hold twelve values, 0 to 11, so ele reads ele - 1.
                    For ele = 1 To 12
                        ' The data index ele runs 1 to 12 while the label is rotated. ele 1 to 3
                        ' take aMeses(10) to aMeses(12), and ele 4 takes aMeses(1). VolMin(0)
                        ' therefore prints under the tenth month name. The same mapping repeats in
                        ' every monthly loop below.
                        nEle = IIf(ele <= 3, ele + 9, ele - 3)
                        expRTF = expRTF & "{\pard\ql\b " & aMeses(nEle).ToUpper.PadRight(nChrs1, ".") & Space(5) _
                               & funExtensiones.PadFillRight(eseNodo.VolMin(ele - 1).ToString, nChrs2) & "}" & "\par "
                    Next
                ' Dam rows read variable() in display order rather than index order: 2 initial
                ' level, 4 bed level Ho, 3 spillway level, then 1 and 5 for the filling-curve
                ' coefficients a and b. With a = 1000, b = 2 and H − Ho = 3, the curve gives 9000
                ' m³.
                Case TipoNodos.Presa
                    expRTF = expRTF & "{\pard\ql\b " & "Cota inicial (m.s.n.m.) ".PadRight(nChrs1, ".") & Space(5) _
                       & funExtensiones.PadFillRight(eseNodo.variable(2).ToString, nChrs2) & "}" & "\par "
                    expRTF = expRTF & "{\pard\ql\b " & "Cota fondo vaso (Ho) (m.s.n.m.) ".PadRight(nChrs1, ".") & Space(5) _
                           & funExtensiones.PadFillRight(eseNodo.variable(4).ToString, nChrs2) & "}" & "\par "
                    expRTF = expRTF & "{\pard\ql\b " & "Cota aliviadero embalse (m.s.n.m.) ".PadRight(nChrs1, ".") & Space(5) _
                           & funExtensiones.PadFillRight(eseNodo.variable(3).ToString, nChrs2) & "}" & "\par "
                    expRTF = expRTF & "{\pard\ql\b " & "Curva de llenado (Vi[m³] = a ( Hi - Ho )^b)" & "}" & "\par "
                    expRTF = expRTF & "{\pard\ql\b " & "donde a = ".PadRight(nChrs1, ".") & Space(5) _
                           & funExtensiones.PadFillRight(eseNodo.variable(1).ToString, nChrs2) & "}" & "\par "
                    expRTF = expRTF & "{\pard\ql\b " & "donde b = ".PadRight(nChrs1, ".") & Space(5) _
                           & funExtensiones.PadFillRight(eseNodo.variable(5).ToString, nChrs2) & "}" & "\par "
                    ' The maximum-level table reads VolMax and the critical-level table below
                    ' reads VolMin. These are the same arrays that hold volumes for other node
                    ' types.
                    expRTF = expRTF & "{\pard\ql\b " & "Cota máx. permitida (m.s.n.m.)" & "}" & "\par "
                    For ele = 1 To 12
                        nEle = IIf(ele <= 3, ele + 9, ele - 3)
                        expRTF = expRTF & "{\pard\ql\b " & aMeses(nEle).ToUpper.PadRight(nChrs1, ".") & Space(5) _
                               & funExtensiones.PadFillRight(eseNodo.VolMax(ele - 1).ToString, nChrs2) & "}" & "\par "
                    Next
                    expRTF = expRTF & "{\pard\ql\b " & "Cota crítica (m.s.n.m.)" & "}" & "\par "
                    For ele = 1 To 12
                        nEle = IIf(ele <= 3, ele + 9, ele - 3)
                        expRTF = expRTF & "{\pard\ql\b " & aMeses(nEle).ToUpper.PadRight(nChrs1, ".") & Space(5) _
                               & funExtensiones.PadFillRight(eseNodo.VolMin(ele - 1).ToString, nChrs2) & "}" & "\par "
                    Next
                ' Aquifers reuse the variable() slots with other meanings: 5 is surface, 1 is the
                ' storage coefficient, 2 is initial level, 4 is the floor level and 3 is the
                ' critical level. There is no monthly table.
                Case TipoNodos.Acuifero
                    expRTF = expRTF & "{\pard\ql\b " & "Superficie (km2) ".PadRight(nChrs1, ".") & Space(5) _
                       & funExtensiones.PadFillRight(eseNodo.variable(5).ToString, nChrs2) & "}" & "\par "
                    expRTF = expRTF & "{\pard\ql\b " & "Coeficiente almacenamiento ".PadRight(nChrs1, ".") & Space(5) _
                           & funExtensiones.PadFillRight(eseNodo.variable(1).ToString, nChrs2) & "}" & "\par "
                    expRTF = expRTF & "{\pard\ql\b " & "Cota inicial (m.s.n.m.) ".PadRight(nChrs1, ".") & Space(5) _
                       & funExtensiones.PadFillRight(eseNodo.variable(2).ToString, nChrs2) & "}" & "\par "
                    expRTF = expRTF & "{\pard\ql\b " & "Cota del muro (m.s.n.m.) ".PadRight(nChrs1, ".") & Space(5) _
                           & funExtensiones.PadFillRight(eseNodo.variable(4).ToString, nChrs2) & "}" & "\par "
                    expRTF = expRTF & "{\pard\ql\b " & "Cota crítica (m.s.n.m.) ".PadRight(nChrs1, ".") & Space(5) _
                           & funExtensiones.PadFillRight(eseNodo.variable(3).ToString, nChrs2) & "}" & "\par "
                ' Wetlands follow the dam layout, with the same slots 2, 4, 3, 1 and 5, but show
                ' only the critical table from VolMin.
                Case TipoNodos.Humedal
                    expRTF = expRTF & "{\pard\ql\b " & "Cota inicial (m.s.n.m.) ".PadRight(nChrs1, ".") & Space(5) _
                       & funExtensiones.PadFillRight(eseNodo.variable(2).ToString, nChrs2) & "}" & "\par "
                    expRTF = expRTF & "{\pard\ql\b " & "Cota de la base (Ho) (m.s.n.m.) ".PadRight(nChrs1, ".") & Space(5) _
                           & funExtensiones.PadFillRight(eseNodo.variable(4).ToString, nChrs2) & "}" & "\par "
                    expRTF = expRTF & "{\pard\ql\b " & "Cota del aliviadero (m.s.n.m.) ".PadRight(nChrs1, ".") & Space(5) _
                           & funExtensiones.PadFillRight(eseNodo.variable(3).ToString, nChrs2) & "}" & "\par "
                    expRTF = expRTF & "{\pard\ql\b " & "Curva de llenado (Vi[m³] = a ( Hi - Ho )^b)" & "}" & "\par "
                    expRTF = expRTF & "{\pard\ql\b " & "donde a = ".PadRight(nChrs1, ".") & Space(5) _
                           & funExtensiones.PadFillRight(eseNodo.variable(1).ToString, nChrs2) & "}" & "\par "
                    expRTF = expRTF & "{\pard\ql\b " & "donde b = ".PadRight(nChrs1, ".") & Space(5) _
                           & funExtensiones.PadFillRight(eseNodo.variable(5).ToString, nChrs2) & "}" & "\par "
                    expRTF = expRTF & "{\pard\ql\b " & "Cota crítica (m.s.n.m.)" & "}" & "\par "
                    For ele = 1 To 12
                        nEle = IIf(ele <= 3, ele + 9, ele - 3)
                        expRTF = expRTF & "{\pard\ql\b " & aMeses(nEle).ToUpper.PadRight(nChrs1, ".") & Space(5) _
                               & funExtensiones.PadFillRight(eseNodo.VolMin(ele - 1).ToString, nChrs2) & "}" & "\par "
                    Next
                ' The two demand types share one row. Only the noun in its label differs, and it
                ' is chosen here.
                Case TipoNodos.Demanda_agricola, TipoNodos.Demanda_urbana
                    Select Case eseNodo.TipoNodo
                        Case TipoNodos.Demanda_agricola
                            cA = "retorno"
                        Case TipoNodos.Demanda_urbana
                            cA = "consumo"
                        Case Else : cA = ""
                    End Select
                    ' The phrase is built before PadRight, so the padding counts all of it.
                    ' "Coeficiente de retorno [de 0 a 1] " is 34 characters, which is over nChrs1,
                    ' so it gets no dots. "consumo" has the same length and gives the same result.
                    ' The value comes from variable(1).
                    expRTF = expRTF & "{\pard\ql\b " & ("Coeficiente de " & cA & " [de 0 a 1] ").PadRight(nChrs1, ".") & Space(5) _
                           & funExtensiones.PadFillRight(eseNodo.variable(1).ToString, nChrs2) & "}" & "\par "
                ' Ecological flow nodes print three monthly tables in this order: optimum from
                ' VolMax, critical demand from VolMin and monthly critical from VolOtro.
                Case TipoNodos.Caudal_ecologico
                    expRTF = expRTF & "{\pard\ql\b " & "Vol. óptimo de demanda (hm3)" & "}" & "\par "
                    For ele = 1 To 12
                        nEle = IIf(ele <= 3, ele + 9, ele - 3)
                        expRTF = expRTF & "{\pard\ql\b " & aMeses(nEle).ToUpper.PadRight(nChrs1, ".") & Space(5) _
                               & funExtensiones.PadFillRight(eseNodo.VolMax(ele - 1).ToString, nChrs2) & "}" & "\par "
                    Next
                    expRTF = expRTF & "{\pard\ql\b " & "Vol. crítico de demanda (hm3)" & "}" & "\par "
                    For ele = 1 To 12
                        nEle = IIf(ele <= 3, ele + 9, ele - 3)
                        expRTF = expRTF & "{\pard\ql\b " & aMeses(nEle).ToUpper.PadRight(nChrs1, ".") & Space(5) _
                               & funExtensiones.PadFillRight(eseNodo.VolMin(ele - 1).ToString, nChrs2) & "}" & "\par "
                    Next
                    expRTF = expRTF & "{\pard\ql\b " & "Vol. crítico mensual (hm3)" & "}" & "\par "
                    For ele = 1 To 12
                        nEle = IIf(ele <= 3, ele + 9, ele - 3)
                        expRTF = expRTF & "{\pard\ql\b " & aMeses(nEle).ToUpper.PadRight(nChrs1, ".") & Space(5) _
                               & funExtensiones.PadFillRight(eseNodo.VolOtro(ele - 1).ToString, nChrs2) & "}" & "\par "
                    Next
                ' Hydro plants print only the target turbine volume, which comes from VolMax.
                Case TipoNodos.Central_hidroelectrica
                    expRTF = expRTF & "{\pard\ql\b " & "Vol. objetivo a turbinar (hm3)" & "}" & "\par "
                    For ele = 1 To 12
                        nEle = IIf(ele <= 3, ele + 9, ele - 3)
                        expRTF = expRTF & "{\pard\ql\b " & aMeses(nEle).ToUpper.PadRight(nChrs1, ".") & Space(5) _
                               & funExtensiones.PadFillRight(eseNodo.VolMax(ele - 1).ToString, nChrs2) & "}" & "\par "
                    Next
            End Select

            ' Adds one empty paragraph after whichever block was written.
            expRTF = expRTF & " " & "\par"
        End With

        ' The result is a plain string. The caller decides where to show it.
        Return expRTF
    End Function


End Module
