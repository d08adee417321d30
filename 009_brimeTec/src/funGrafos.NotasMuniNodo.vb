' Builds a Rich Text (RTF) summary of one node of a water network graph, used as a read-only
' properties listing. The text starts with a font table and a colour table. A general block
' follows for every node, and then a block whose fields depend on the node's type. Values are read
' from the node itself. Names of related nodes, solutes and curves are looked up in the graph
' layer that owns the node. The whole report is built by appending to the function's own return
' value, so the order of the appends is the order of the rows.
Imports funGene
Imports funTrasero
Imports System.Math
Partial Public Module funGrafos

#Region "Textos auxiliares"

    ''' <summary>
    ''' Returns the RTF text for eseNodo. Every data row has the same shape: a bold left-aligned
    ''' paragraph holding the label, padded with dots to iFilas characters, then five spaces, then
    ''' the value passed through PadFillRight(iCols). Font f0 is Courier New, a fixed-width font, so
    ''' this padding lines the values up in a column. For example, "Texto " is padded to 30
    ''' characters with 24 dots, so every value starts at character 36.
    ''' </summary>
    Private Function muestraNotasAuxMuniNodo(ByVal eseNodo As clsGrafoEleNodo) As String
        Dim iCols, iFilas, i, e As Integer
        Dim sFuente, sColores As String
        Dim nodoRelacionado As clsGrafoEleNodo
        ' The owning graph layer supplies related nodes, the two solute names, and the pump and
        ' efficiency curve lists used below.
        Dim capaG As clsCapaGrafo = eseNodo.TuDeQuienEres

        ' Despite its name, iFilas is the label width in characters and iCols is the value width.
        ' Both are also passed on to muestraNotasCondicionesAux for the start-stop section.
        iFilas = 30
        iCols = 25
        sFuente = "{\rtf1\ansi\ansicpg1252\deff0\deflang3082{\fonttbl{\f0\fnil\fcharset0 Courier New;}{\f1\froman\fcharset2 Symbol;}{\f2\fswiss MS Sans Serif;}}"
        ' The colour table starts with an empty entry, so \cf4 in the section headings selects the
        ' fourth listed colour, pure blue (0,0,255).
        sColores = "{\colortbl ;\red192\green0\blue0;\red0\green128\blue0;\red255\green0\blue0;\red0\green0\blue255;\red0\green0\blue0;\red64\green64\blue64;}"
        ' Section headings use \fs18 (9 pt, since RTF font sizes are in half-points) and bold. The
        ' \fs16 that follows drops the data rows to 8 pt.
        muestraNotasAuxMuniNodo = sFuente & sColores & "\uc1\pard\f0\fs18\cf4\b - GENERALES - \par"
        muestraNotasAuxMuniNodo = muestraNotasAuxMuniNodo & "\fs16 "
        muestraNotasAuxMuniNodo = muestraNotasAuxMuniNodo & "{\pard\ql\b " & "Texto ".PadRight(iFilas, "."c) & Space(5) & eseNodo.Texto.PadFillRight(iCols) & "}\par "
        muestraNotasAuxMuniNodo = muestraNotasAuxMuniNodo & "{\pard\ql\b " & "Nombre interno ".PadRight(iFilas, "."c) & Space(5) & eseNodo.Nombre.PadFillRight(iCols) & "}\par "
        muestraNotasAuxMuniNodo = muestraNotasAuxMuniNodo & "{\pard\ql\b " & "Tipo Nodo ".PadRight(iFilas, "."c) & Space(5) & CType(eseNodo, clsGrafoEle).ToString.PadFillRight(iCols) & "}\par "
        muestraNotasAuxMuniNodo = muestraNotasAuxMuniNodo & "{\pard\ql\b " & "X (UTM) ".PadRight(iFilas, "."c) & Space(5) & eseNodo.xMed.ToString.PadFillRight(iCols) & "}\par "
        muestraNotasAuxMuniNodo = muestraNotasAuxMuniNodo & "{\pard\ql\b " & "Y (UTM) ".PadRight(iFilas, "."c) & Space(5) & eseNodo.yMed.ToString.PadFillRight(iCols) & "}\par "
        muestraNotasAuxMuniNodo = muestraNotasAuxMuniNodo & "{\pard\ql\b " & "Cota (m.s.n.m.) ".PadRight(iFilas, "."c) & Space(5) & eseNodo.Cota.ToString.PadFillRight(iCols) & "}\par "

        ' For these four types, NodoRelacionado is a 1-based position in the layer, hence the -1.
        ' A value of 3 reads capaG.Item(2).
        If (eseNodo.TipoNodo = TipoNodos.Aportacion) Or (eseNodo.TipoNodo = TipoNodos.Deposito) Or (eseNodo.TipoNodo = TipoNodos.Presa) Or (eseNodo.TipoNodo = TipoNodos.Arqueta) Then
            nodoRelacionado = capaG.Item(eseNodo.NodoRelacionado - 1)
            muestraNotasAuxMuniNodo = muestraNotasAuxMuniNodo & "{\pard\ql\b " & "Nodo receptor ".PadRight(iFilas, "."c) & Space(5) & nodoRelacionado.Texto.PadFillRight(iCols) & "}\par "
        ElseIf eseNodo.TipoNodo = TipoNodos.Sondeo Then
            nodoRelacionado = capaG.Item(eseNodo.NodoRelacionado - 1)
            muestraNotasAuxMuniNodo = muestraNotasAuxMuniNodo & "{\pard\ql\b " & "Acuífero ".PadRight(iFilas, "."c) & Space(5) & nodoRelacionado.Texto.PadFillRight(iCols) & "}\par "
        End If

        ' Each node type reuses the generic Variable slots for different quantities, so the label
        ' beside each index is the only record of what that slot means for that type. Across these
        ' branches, slots 8 and 14 always hold the concentrations of solutes 0 and 1 in
        ' capaG.Solutos. A final node (Nodo_final) adds no rows.
        Select Case eseNodo.TipoNodo
            Case TipoNodos.Nodo_final
            Case TipoNodos.Aportacion
                muestraNotasAuxMuniNodo = muestraNotasAuxMuniNodo & "{\pard\ql\b " & "Coste aportaciones (€/m³) ".PadRight(iFilas, "."c) & Space(5) & eseNodo.Variable(7).ToString.PadFillRight(iCols) & "}\par "
                muestraNotasAuxMuniNodo = muestraNotasAuxMuniNodo & "{\pard\ql\b " & ("Calidad " & capaG.Solutos(0) & " (mg/l) ").PadRight(iFilas, "."c) & Space(5) & eseNodo.Variable(8).ToString.PadFillRight(iCols) & "}\par "
                muestraNotasAuxMuniNodo = muestraNotasAuxMuniNodo & "{\pard\ql\b " & ("Calidad " & capaG.Solutos(1) & " (mg/l) ").PadRight(iFilas, "."c) & Space(5) & eseNodo.Variable(14).ToString.PadFillRight(iCols) & "}\par "
            Case TipoNodos.Nodo
                muestraNotasAuxMuniNodo = muestraNotasAuxMuniNodo & "{\pard\ql\b " & "Prioridad ".PadRight(iFilas, "."c) & Space(5) & eseNodo.Prioridad.ToString.PadFillRight(iCols) & "}\par "
                muestraNotasAuxMuniNodo = muestraNotasAuxMuniNodo & "{\pard\ql\b " & ("Calidad inicial " & capaG.Solutos(0) & " (mg/l) ").PadRight(iFilas, "."c) & Space(5) & eseNodo.Variable(8).ToString.PadFillRight(iCols) & "}\par "
                muestraNotasAuxMuniNodo = muestraNotasAuxMuniNodo & "{\pard\ql\b " & ("Calidad inicial " & capaG.Solutos(1) & " (mg/l) ").PadRight(iFilas, "."c) & Space(5) & eseNodo.Variable(14).ToString.PadFillRight(iCols) & "}\par "
            Case TipoNodos.Acuifero
                muestraNotasAuxMuniNodo = muestraNotasAuxMuniNodo & "{\pard\ql\b " & "Prioridad ".PadRight(iFilas, "."c) & Space(5) & eseNodo.Prioridad.ToString.PadFillRight(iCols) & "}\par "
                muestraNotasAuxMuniNodo = muestraNotasAuxMuniNodo & "{\pard\ql\b " & "Superficie (km²) ".PadRight(iFilas, "."c) & Space(5) & eseNodo.Variable(5).ToString.PadFillRight(iCols) & "}\par "
                muestraNotasAuxMuniNodo = muestraNotasAuxMuniNodo & "{\pard\ql\b " & "Coeficiente de almacenamiento ".PadRight(iFilas, "."c) & Space(5) & eseNodo.Variable(1).ToString.PadFillRight(iCols) & "}\par "
                muestraNotasAuxMuniNodo = muestraNotasAuxMuniNodo & "{\pard\ql\b " & "Cota inicial (m.s.n.m.) ".PadRight(iFilas, "."c) & Space(5) & eseNodo.Variable(2).ToString.PadFillRight(iCols) & "}\par "
                muestraNotasAuxMuniNodo = muestraNotasAuxMuniNodo & "{\pard\ql\b " & "Cota del muro (m.s.n.m.) ".PadRight(iFilas, "."c) & Space(5) & eseNodo.Variable(4).ToString.PadFillRight(iCols) & "}\par "
                muestraNotasAuxMuniNodo = muestraNotasAuxMuniNodo & "{\pard\ql\b " & "Cota máxima (m.s.n.m.) ".PadRight(iFilas, "."c) & Space(5) & eseNodo.Variable(3).ToString.PadFillRight(iCols) & "}\par "
                muestraNotasAuxMuniNodo = muestraNotasAuxMuniNodo & "{\pard\ql\b " & "Coste del agua (€/m³) ".PadRight(iFilas, "."c) & Space(5) & eseNodo.Variable(7).ToString.PadFillRight(iCols) & "}\par "
                muestraNotasAuxMuniNodo = muestraNotasAuxMuniNodo & "{\pard\ql\b " & ("Calidad " & capaG.Solutos(0) & " (mg/l) ").PadRight(iFilas, "."c) & Space(5) & eseNodo.Variable(8).ToString.PadFillRight(iCols) & "}\par "
                muestraNotasAuxMuniNodo = muestraNotasAuxMuniNodo & "{\pard\ql\b " & ("Calidad " & capaG.Solutos(1) & " (mg/l) ").PadRight(iFilas, "."c) & Space(5) & eseNodo.Variable(14).ToString.PadFillRight(iCols) & "}\par "
            Case TipoNodos.Arqueta
                muestraNotasAuxMuniNodo = muestraNotasAuxMuniNodo & "{\pard\ql\b " & "Prioridad ".PadRight(iFilas, "."c) & Space(5) & eseNodo.Prioridad.ToString.PadFillRight(iCols) & "}\par "
                muestraNotasAuxMuniNodo = muestraNotasAuxMuniNodo & "{\pard\ql\b " & "Volumen inicial (m³) ".PadRight(iFilas, "."c) & Space(5) & eseNodo.Variable(2).ToString.PadFillRight(iCols) & "}\par "
                muestraNotasAuxMuniNodo = muestraNotasAuxMuniNodo & "{\pard\ql\b " & "Volumen máximo (m³) ".PadRight(iFilas, "."c) & Space(5) & eseNodo.Variable(4).ToString.PadFillRight(iCols) & "}\par "
                muestraNotasAuxMuniNodo = muestraNotasAuxMuniNodo & "{\pard\ql\b " & ("Calidad inicial " & capaG.Solutos(0) & " (mg/l) ").PadRight(iFilas, "."c) & Space(5) & eseNodo.Variable(8).ToString.PadFillRight(iCols) & "}\par "
                muestraNotasAuxMuniNodo = muestraNotasAuxMuniNodo & "{\pard\ql\b " & ("Calidad inicial " & capaG.Solutos(1) & " (mg/l) ").PadRight(iFilas, "."c) & Space(5) & eseNodo.Variable(14).ToString.PadFillRight(iCols) & "}\par "
            ' Urban and general demands share one layout: twelve monthly factors and then
            ' twenty-four hourly factors. All three arrays are read from index 1, so aMeses,
            ' aDemanMes and aDemanDia must hold entries up to 12, 12 and 24.
            Case TipoNodos.Demanda_urbana, TipoNodos.Demanda
                muestraNotasAuxMuniNodo = muestraNotasAuxMuniNodo & "{\pard\ql\b Patrón de demanda mensual}\par "
                For e = 1 To 12
                    muestraNotasAuxMuniNodo = muestraNotasAuxMuniNodo & "{\pard\ql\b " & aMeses(e).ToUpper.PadRight(iFilas, "."c) & Space(5) & CambiaComita2(eseNodo.aDemanMes(e)).PadFillRight(iCols) & "}\par "
                Next
                muestraNotasAuxMuniNodo = muestraNotasAuxMuniNodo & "{\pard\ql\b Patrón de demanda diaria}\par "
                For e = 1 To 24
                    muestraNotasAuxMuniNodo = muestraNotasAuxMuniNodo & "{\pard\ql\b " & ("Hora " & e.ToString & " ").PadRight(iFilas, "."c) & Space(5) & CambiaComita2(eseNodo.aDemanDia(e)).PadFillRight(iCols) & "}\par "
                Next
            Case TipoNodos.Deposito
                muestraNotasAuxMuniNodo = muestraNotasAuxMuniNodo & "{\pard\ql\b " & "Prioridad ".PadRight(iFilas, "."c) & Space(5) & eseNodo.Prioridad.ToString.PadFillRight(iCols) & "}\par "
                muestraNotasAuxMuniNodo = muestraNotasAuxMuniNodo & "{\pard\ql\b " & "Volumen inicial (m³) ".PadRight(iFilas, "."c) & Space(5) & eseNodo.Variable(2).ToString.PadFillRight(iCols) & "}\par "
                muestraNotasAuxMuniNodo = muestraNotasAuxMuniNodo & "{\pard\ql\b " & "Volumen máximo (m³) ".PadRight(iFilas, "."c) & Space(5) & eseNodo.Variable(4).ToString.PadFillRight(iCols) & "}\par "
                muestraNotasAuxMuniNodo = muestraNotasAuxMuniNodo & "{\pard\ql\b " & ("Calidad inicial " & capaG.Solutos(0) & " (mg/l) ").PadRight(iFilas, "."c) & Space(5) & eseNodo.Variable(8).ToString.PadFillRight(iCols) & "}\par "
                muestraNotasAuxMuniNodo = muestraNotasAuxMuniNodo & "{\pard\ql\b " & ("Calidad inicial " & capaG.Solutos(1) & " (mg/l) ").PadRight(iFilas, "."c) & Space(5) & eseNodo.Variable(14).ToString.PadFillRight(iCols) & "}\par "
            ' A treatment plant (Depuradora) and a water treatment plant (Planta_tratamiento) show
            ' the same fields. Both coefficients are labelled as ranging from 0 to 1.
            Case TipoNodos.Depuradora, TipoNodos.Planta_tratamiento
                muestraNotasAuxMuniNodo = muestraNotasAuxMuniNodo & "{\pard\ql\b " & "Prioridad ".PadRight(iFilas, "."c) & Space(5) & eseNodo.Prioridad.ToString.PadFillRight(iCols) & "}\par "
                muestraNotasAuxMuniNodo = muestraNotasAuxMuniNodo & "{\pard\ql\b " & "Coef. depuración [0 a 1] ".PadRight(iFilas, "."c) & Space(5) & eseNodo.Variable(5).ToString.PadFillRight(iCols) & "}\par "
                muestraNotasAuxMuniNodo = muestraNotasAuxMuniNodo & "{\pard\ql\b " & "Coef. retorno sistema [0 a 1] ".PadRight(iFilas, "."c) & Space(5) & eseNodo.Variable(1).ToString.PadFillRight(iCols) & "}\par "
                muestraNotasAuxMuniNodo = muestraNotasAuxMuniNodo & "{\pard\ql\b " & ("Calidad inicial " & capaG.Solutos(0) & " (mg/l) ").PadRight(iFilas, "."c) & Space(5) & eseNodo.Variable(8).ToString.PadFillRight(iCols) & "}\par "
                muestraNotasAuxMuniNodo = muestraNotasAuxMuniNodo & "{\pard\ql\b " & ("Calidad inicial " & capaG.Solutos(1) & " (mg/l) ").PadRight(iFilas, "."c) & Space(5) & eseNodo.Variable(14).ToString.PadFillRight(iCols) & "}\par "
            Case TipoNodos.Presa
                muestraNotasAuxMuniNodo = muestraNotasAuxMuniNodo & "{\pard\ql\b " & "Prioridad ".PadRight(iFilas, "."c) & Space(5) & eseNodo.Prioridad.ToString.PadFillRight(iCols) & "}\par "
                muestraNotasAuxMuniNodo = muestraNotasAuxMuniNodo & "{\pard\ql\b " & "Volumen inicial (m³) ".PadRight(iFilas, "."c) & Space(5) & eseNodo.Variable(2).ToString.PadFillRight(iCols) & "}\par "
                muestraNotasAuxMuniNodo = muestraNotasAuxMuniNodo & "{\pard\ql\b " & "Volumen máximo (m³) ".PadRight(iFilas, "."c) & Space(5) & eseNodo.Variable(4).ToString.PadFillRight(iCols) & "}\par "
                muestraNotasAuxMuniNodo = muestraNotasAuxMuniNodo & "{\pard\ql\b " & ("Calidad inicial " & capaG.Solutos(0) & " (mg/l) ").PadRight(iFilas, "."c) & Space(5) & eseNodo.Variable(8).ToString.PadFillRight(iCols) & "}\par "
                muestraNotasAuxMuniNodo = muestraNotasAuxMuniNodo & "{\pard\ql\b " & ("Calidad inicial " & capaG.Solutos(1) & " (mg/l) ").PadRight(iFilas, "."c) & Space(5) & eseNodo.Variable(14).ToString.PadFillRight(iCols) & "}\par "
            ' A well is written as four sub-sections: pump, pipe, electrical and start-stop. Each
            ' opens with a blank paragraph and a blue heading, then returns to the 8 pt size.
            Case TipoNodos.Sondeo
                muestraNotasAuxMuniNodo = muestraNotasAuxMuniNodo & " \par"
                muestraNotasAuxMuniNodo = muestraNotasAuxMuniNodo & "\uc1\pard\f0\fs18\cf4\b - BOMBA - \par"
                muestraNotasAuxMuniNodo = muestraNotasAuxMuniNodo & "\fs16 "
                muestraNotasAuxMuniNodo = muestraNotasAuxMuniNodo & "{\pard\ql\b " & "Activa ".PadRight(iFilas, "."c) & Space(5) & If(eseNodo.bActivo, "SI", "NO").PadFillRight(iCols) & "}\par "
                ' A flow of -9999 in slot 12 is shown as an empty value rather than as the number.
                muestraNotasAuxMuniNodo = muestraNotasAuxMuniNodo & "{\pard\ql\b " & "Caudal (m³/hora) ".PadRight(iFilas, "."c) & Space(5) & If(eseNodo.Variable(12) = -9999, "", eseNodo.Variable(12).ToString).PadFillRight(iCols) & "}\par "
                Dim sFinListado As String
                ' Curve references are 1-based positions in the layer's curve lists, and zero or
                ' less means none is chosen. With no characteristic curve the row reads "Ninguna".
                ' With no efficiency curve it reads "Por defecto".
                If eseNodo.CurvaCaracteristica > 0 Then
                    sFinListado = capaG.CurvasBomba.LasCurvas.Item(eseNodo.CurvaCaracteristica - 1).Nombre
                Else
                    sFinListado = "Ninguna"
                End If
                muestraNotasAuxMuniNodo = muestraNotasAuxMuniNodo & "{\pard\ql\b " & "Curva característica ".PadRight(iFilas, "."c) & Space(5) & sFinListado.PadFillRight(iCols) & "}\par "
                If eseNodo.CurvaRendimiento > 0 Then
                    sFinListado = capaG.CurvasRendimiento.LasCurvas.Item(eseNodo.CurvaRendimiento - 1).Nombre
                Else
                    sFinListado = "Por defecto"
                End If
                muestraNotasAuxMuniNodo = muestraNotasAuxMuniNodo & "{\pard\ql\b " & "Curva rendimiento ".PadRight(iFilas, "."c) & Space(5) & sFinListado.PadFillRight(iCols) & "}\par "
                muestraNotasAuxMuniNodo = muestraNotasAuxMuniNodo & " \par"
                muestraNotasAuxMuniNodo = muestraNotasAuxMuniNodo & "\uc1\pard\f0\fs18\cf4\b - TUBERÍA - \par"
                muestraNotasAuxMuniNodo = muestraNotasAuxMuniNodo & "\fs16 "
                muestraNotasAuxMuniNodo = muestraNotasAuxMuniNodo & "{\pard\ql\b " & "Longitud (m) ".PadRight(iFilas, "."c) & Space(5) & eseNodo.Variable(13).ToString.PadFillRight(iCols) & "}\par "
                muestraNotasAuxMuniNodo = muestraNotasAuxMuniNodo & "{\pard\ql\b " & "Diámetro (mm) ".PadRight(iFilas, "."c) & Space(5) & eseNodo.Variable(6).ToString.PadFillRight(iCols) & "}\par "
                muestraNotasAuxMuniNodo = muestraNotasAuxMuniNodo & "{\pard\ql\b " & "Espesor (mm) ".PadRight(iFilas, "."c) & Space(5) & eseNodo.Variable(9).ToString.PadFillRight(iCols) & "}\par "
                muestraNotasAuxMuniNodo = muestraNotasAuxMuniNodo & "{\pard\ql\b " & "Material (mm) ".PadRight(iFilas, "."c) & Space(5) & eseNodo.sMaterial.PadFillRight(iCols) & "}\par "
                muestraNotasAuxMuniNodo = muestraNotasAuxMuniNodo & "{\pard\ql\b " & "Presión de trabajo (kg/cm²) ".PadRight(iFilas, "."c) & Space(5) & eseNodo.sPresion.PadFillRight(iCols) & "}\par "
                muestraNotasAuxMuniNodo = muestraNotasAuxMuniNodo & " \par"
                muestraNotasAuxMuniNodo = muestraNotasAuxMuniNodo & "\uc1\pard\f0\fs18\cf4\b - ELÉCTRICAS - \par"
                muestraNotasAuxMuniNodo = muestraNotasAuxMuniNodo & "\fs16 "
                ' Slot 5 holds the tariff code. Zero means a flat cost per m³ taken from slot 10.
                ' Any other value lists the tariff, the contracted and active power, the tax, and
                ' the per-period prices.
                If eseNodo.Variable(5) = 0 Then
                    muestraNotasAuxMuniNodo = muestraNotasAuxMuniNodo & "{\pard\ql\b " & "Coste fijo (€/m³) ".PadRight(iFilas, "."c) & Space(5) & eseNodo.Variable(10).ToString.PadFillRight(iCols) & "}\par "
                Else
                    Dim sCual As String
                    If eseNodo.Variable(5) = 0 Then
                        sCual = "---"
                    Else
                        ' Choose is 1-based: code 1 gives "1", 2 gives "2", 3 gives "3.0A", 4
                        ' gives "3.1A", 5 gives an empty label and 6 gives "6".
                        sCual = CStr(Choose(CDbl(eseNodo.Variable(5)), "1", "2", "3.0A", "3.1A", "", "6"))
                    End If
                    muestraNotasAuxMuniNodo = muestraNotasAuxMuniNodo & "{\pard\ql\b " & "Tarifa ".PadRight(iFilas, "."c) & Space(5) & sCual.PadFillRight(iCols) & "}\par "
                    muestraNotasAuxMuniNodo = muestraNotasAuxMuniNodo & "{\pard\ql\b " & "Potencia contratada (kW) ".PadRight(iFilas, "."c) & Space(5) & eseNodo.Variable(4).ToString.PadFillRight(iCols) & "}\par "
                    muestraNotasAuxMuniNodo = muestraNotasAuxMuniNodo & "{\pard\ql\b " & "Potencia activa (kW) ".PadRight(iFilas, "."c) & Space(5) & eseNodo.Variable(3).ToString.PadFillRight(iCols) & "}\par "
                    muestraNotasAuxMuniNodo = muestraNotasAuxMuniNodo & "{\pard\ql\b " & "Impuesto electricidad (%) ".PadRight(iFilas, "."c) & Space(5) & eseNodo.Variable(11).ToString.PadFillRight(iCols) & "}\par "
                    ' Six power-price rows are always written. Only the first e periods show a
                    ' value from VolMax (index i-1, rounded to six decimals); the rest show "---".
                    ' Code 4 is treated like code 3. With code 4, e becomes 3, so periods 1 to 3
                    ' show VolMax(0) to VolMax(2) and periods 4 to 6 show "---".
                    For i = 1 To 6
                        sCual = "---"
                        e = CInt(eseNodo.Variable(5))
                        If e = 4 Then e = 3
                        If e >= i Then
                            sCual = Round(eseNodo.VolMax(i - 1), 6).ToString
                        End If
                        muestraNotasAuxMuniNodo = muestraNotasAuxMuniNodo & "{\pard\ql\b " & ("Potencia Per. " & i.ToString & " (€/kW año) ").PadRight(iFilas, "."c) & Space(5) & sCual.PadFillRight(iCols) & "}\par "
                    Next
                    ' The energy prices follow the same period rule as the power prices, but are
                    ' read from VolMin.
                    For i = 1 To 6
                        sCual = "---"
                        e = CInt(eseNodo.Variable(5))
                        If e = 4 Then e = 3
                        If e >= i Then
                            sCual = Round(eseNodo.VolMin(i - 1), 6).ToString
                        End If
                        muestraNotasAuxMuniNodo = muestraNotasAuxMuniNodo & "{\pard\ql\b " & ("Energía Per. " & i.ToString & " (€/kWh) ").PadRight(iFilas, "."c) & Space(5) & sCual.PadFillRight(iCols) & "}\par "
                    Next
                End If
                muestraNotasAuxMuniNodo = muestraNotasAuxMuniNodo & " \par"
                muestraNotasAuxMuniNodo = muestraNotasAuxMuniNodo & "\uc1\pard\f0\fs18\cf4\b - ARRANQUE-PARADA - \par"
                muestraNotasAuxMuniNodo = muestraNotasAuxMuniNodo & "\fs16 "
                ' The start-stop rows are produced by muestraNotasCondicionesAux. It receives the
                ' node, the same label and value widths, and the text built so far.
                muestraNotasCondicionesAux(eseNodo, iFilas, iCols, muestraNotasAuxMuniNodo)
            Case TipoNodos.Valvula
                Dim sCual As String
                ' Slot 0 holds the valve kind. Unknown codes are shown as "Ninguno", the same as
                ' code 0.
                Select Case eseNodo.Variable(0)
                    Case 0
                        sCual = "Ninguno"
                    Case 1
                        sCual = "Válvula reductora de presión"
                    Case 2
                        sCual = "Válvula de control de caudal"
                    Case 3
                        sCual = "Válvula de retención"
                    Case Else
                        sCual = "Ninguno"
                End Select
                muestraNotasAuxMuniNodo = muestraNotasAuxMuniNodo & "{\pard\ql\b " & "Tipo ".PadRight(iFilas, "."c) & Space(5) & sCual.PadFillRight(iCols) & "}\par "
                ' Slot 11 is shared. It holds the set pressure for a pressure-reducing valve (code
                ' 1) and the set flow for a flow-control valve (code 2). Check valves and valves
                ' with no kind show no set-point row.
                If eseNodo.Variable(0) = 1 Then
                    muestraNotasAuxMuniNodo = muestraNotasAuxMuniNodo & "{\pard\ql\b " & "Presión de tarado (m) ".PadRight(iFilas, "."c) & Space(5) & eseNodo.Variable(11).ToString.PadFillRight(iCols) & "}\par "
                ElseIf eseNodo.Variable(0) = 2 Then
                    muestraNotasAuxMuniNodo = muestraNotasAuxMuniNodo & "{\pard\ql\b " & "Caudal de tarado (m³/h) ".PadRight(iFilas, "."c) & Space(5) & eseNodo.Variable(11).ToString.PadFillRight(iCols) & "}\par "
                End If
                muestraNotasAuxMuniNodo = muestraNotasAuxMuniNodo & "{\pard\ql\b " & "Diametro (mm) ".PadRight(iFilas, "."c) & Space(5) & eseNodo.Variable(6).ToString.PadFillRight(iCols) & "}\par "
                muestraNotasAuxMuniNodo = muestraNotasAuxMuniNodo & "{\pard\ql\b " & "Material ".PadRight(iFilas, "."c) & Space(5) & eseNodo.sMaterial.PadFillRight(iCols) & "}\par "
        End Select
        ' Every node type ends with one blank paragraph after its last row.
        muestraNotasAuxMuniNodo = muestraNotasAuxMuniNodo & " \par"
    End Function

#End Region

End Module
