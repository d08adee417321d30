' Builds a results report for the NCON conductions in aCONDUC and shows it in a modal frmNotasPlus
' window. The report draws on each conduction's stored inputs, the graph nodes at its two ends,
' and the calculation arrays passed in. Each report row is built twice, side by side: once as a
' padded fixed-width line added to an RTF string, and once as a tab-separated entry in a list of
' strings. Because both are appended together, the two outputs hold the same rows in the same
' order. Rows are grouped under headed sections for initial data, electrical data, start-stop
' conditions, pipe data and calculations.
Imports funGDI
Imports funHidro
Imports funGene
Imports funGeneGrafo
Imports belroNor
Imports funToolBar
Imports funConstMuni
Imports System.Drawing.Drawing2D
Imports braraZo
Partial Public Module funGrafoMuni

    ''' <summary>
    ''' Most passed-in Single arrays are read by the conduction position i, from 1 to NCON, in the
    ''' same order as aCONDUC. COTA is the exception: it is read by the node index that CONARCO
    ''' gives for each end of the conduction. In QEXTCON the first index picks the kind of reference
    ''' flow (a QREFCONDU value) and the second picks the conduction. Nothing is returned; the only
    ''' effect is the dialog.
    ''' </summary>
    Private Sub IMPRESUL(ByVal NCON As Integer, ByVal ALTGEO() As Single, ByVal QEXTCON(,) As Single, ByVal QGRAV() As Single, ByVal VELE() As Single, ByVal ALMENCON() As Single, ByVal ALMSACON() As Single, ByVal COTA() As Single, ByVal PCE() As Single, ByVal ALTMAN() As Single)

        ' Reassigned at the top of each per-conduction loop. Rows that only read the passed-in
        ' arrays do not touch it.
        Dim miConduccion As clsGrafoEleArco
        Dim miNodo As clsGrafoEleNodo

        'frmNotasPlus crea la ventana que contendra los resultados de las conducciones
        Dim unaNota As frmNotasPlus

        'Campos del texto usado por frmNotasPlus en formato RICH TEXT FORMAT Incluyendo las fuentes y los colores
        Dim sTexto As String = "{\rtf1\ansi\ansicpg1252\deff0\deflang3082{\fonttbl{\f0\fnil\fcharset0 Courier New;}{\f1\froman\fcharset2 Symbol;}{\f2\fswiss MS Sans Serif;}}{\colortbl ;\red192\green0\blue0;\red0\green128\blue0;\red255\green0\blue0;\red0\green0\blue255;\red0\green0\blue0;\red64\green64\blue64;}"

        ' Every row label is padded with dots to 30 characters, so the first value cell starts at
        ' the same column on every line. For example, "Nombre " has 7 characters and gets 23 dots.
        Dim anchoTitulo As Integer = 30
        ' Each value cell is 5 spaces plus the value passed through PadFillRight with this width.
        ' In the Courier New font declared as f0 in the RTF header, this keeps cells aligned under
        ' each other from row to row.
        Dim anchoColumna As Integer = 25

        ' Number of condition rows printed for each kind of start, stop and valley-stop condition.
        ' It also sets the upper bound of the six condition arrays declared below.
        Dim numTramos As Integer = 3


        ' Tab-separated twin of the RTF text, with one entry per printed line. Section titles are
        ' added by name and blank separator lines as a single space. The list is handed to the
        ' dialog as LaLista.
        Dim listaCampos As New List(Of String)

        ' Section headings use font size 20, colour 1 of the colour table and bold, which \b0
        ' switches off. Data rows later use \fs17.
        sTexto += "\uc1\pard\f0\fs20\cf1\b - INICIALES - \b0\par"
        listaCampos.Add("INICIALES")

        ' texto holds the padded RTF row and Stextoarray the tab-separated row. Both restart from
        ' the label on every row and gain one cell per conduction.
        Dim texto As String = "Nombre ".PadRight(anchoTitulo, "."c)
        Dim Stextoarray As String = "Nombre"

        ' aCONDUC is read from 1 to NCON. If NCON is 0, every row holds only its label.
        For i As Integer = 1 To NCON

            miConduccion = aCONDUC(i)

            'texto
            texto += Space(5) & miConduccion.Texto.PadFillRight(anchoColumna)

            'array
            Stextoarray += ControlChars.Tab & miConduccion.Texto

        Next

        ' \pard resets paragraph formatting and \par ends the line. The same row goes into
        ' listaCampos at the same point, which keeps the list entries matched to the printed
        ' lines.
        sTexto += "\uc1\pard\f0\fs17 " & texto & " \par"
        listaCampos.Add(Stextoarray)

        ' Prints SI or NO from bActivo.
        texto = "Activa ".PadRight(anchoTitulo, "."c)
        Stextoarray = "Activa"

        For i As Integer = 1 To NCON

            miConduccion = aCONDUC(i)

            'texto
            Dim loquesea As String = If(miConduccion.bActivo, "SI", "NO")
            texto += Space(5) & loquesea.PadFillRight(anchoColumna)

            'array
            Stextoarray += ControlChars.Tab & loquesea

        Next

        sTexto += "\uc1\pard\f0\fs17 " & texto & " \par"
        listaCampos.Add(Stextoarray)

        texto = "Tipo ".PadRight(anchoTitulo, "."c)
        Stextoarray = "Tipo"

        For i As Integer = 1 To NCON

            ' Only the IMPULSION type is named; any other value of Tipo_Gravedad_Impul is printed
            ' as GRAVEDAD.
            miConduccion = aCONDUC(i)

            'texto
            Dim loquesea As String = If(miConduccion.Variable(CONDPOS.Tipo_Gravedad_Impul) = TIPOCONDU.IMPULSION, "IMPULSION", "GRAVEDAD")
            texto += Space(5) & loquesea.PadFillRight(anchoColumna)

            'array
            Stextoarray += ControlChars.Tab & loquesea

        Next

        sTexto += "\uc1\pard\f0\fs17 " & texto & " \par"
        listaCampos.Add(Stextoarray)

        texto = "Prioridad ".PadRight(anchoTitulo, "."c)
        Stextoarray = "Prioridad"

        For i As Integer = 1 To NCON

            miConduccion = aCONDUC(i)

            'texto
            Dim loquesea As String = miConduccion.Prioridad.ToString
            texto += Space(5) & loquesea.PadFillRight(anchoColumna)

            'array
            Stextoarray += ControlChars.Tab & loquesea

        Next

        sTexto += "\uc1\pard\f0\fs17 " & texto & " \par"
        listaCampos.Add(Stextoarray)

        ' The filtration coefficient is printed exactly as stored, with no rounding.
        texto = "Coef. Filtración (%) ".PadRight(anchoTitulo, "."c)
        Stextoarray = "Coef. Filtración (%)"

        For i As Integer = 1 To NCON

            miConduccion = aCONDUC(i)

            'texto
            Dim loquesea As String = miConduccion.Variable(CONDPOS.COEFILT).ToString
            texto += Space(5) & loquesea.PadFillRight(anchoColumna)

            'array
            Stextoarray += ControlChars.Tab & loquesea

        Next

        sTexto += "\uc1\pard\f0\fs17 " & texto & " \par"
        listaCampos.Add(Stextoarray)

        texto = "Nudo salida ".PadRight(anchoTitulo, "."c)
        Stextoarray = "Nudo salida"

        For i As Integer = 1 To NCON

            miConduccion = aCONDUC(i)
            ' CONARCO(Orden, Salida) gives the node index of the conduction's outgoing end, and
            ' OrdenNodo turns that index into the node whose Texto is printed.
            miNodo = _miGrafo.OrdenNodo(CONARCO(miConduccion.Orden, SAENT.Salida))

            'texto
            Dim loquesea As String = miNodo.Texto
            texto += Space(5) & loquesea.PadFillRight(anchoColumna)

            'array
            Stextoarray += ControlChars.Tab & loquesea

        Next

        sTexto += "\uc1\pard\f0\fs17 " & texto & " \par"
        listaCampos.Add(Stextoarray)

        texto = "Nudo entrada ".PadRight(anchoTitulo, "."c)
        Stextoarray = "Nudo entrada"

        For i As Integer = 1 To NCON

            miConduccion = aCONDUC(i)
            ' Same lookup as the row above, but for the incoming end through SAENT.Entrada.
            miNodo = _miGrafo.OrdenNodo(CONARCO(miConduccion.Orden, SAENT.Entrada))

            'texto
            Dim loquesea As String = miNodo.Texto
            texto += Space(5) & loquesea.PadFillRight(anchoColumna)

            'array
            Stextoarray += ControlChars.Tab & loquesea

        Next

        sTexto += "\uc1\pard\f0\fs17 " & texto & " \par"
        listaCampos.Add(Stextoarray)

        '--------------------------------------------------------------------------------------------------
        'Seccion electrica
        sTexto += " \par"
        ' Blank separator: " \par" in the RTF and " " in the list, so both outputs gain one line.
        listaCampos.Add(" ")
        sTexto += "\uc1\pard\f0\fs20\cf1\b - ELÉCTRICAS - \b0\par"
        listaCampos.Add("ELÉCTRICAS")

        texto = "Tarifa ".PadRight(anchoTitulo, "."c)
        Stextoarray = "Tarifa"

        For i As Integer = 1 To NCON

            ' If Tipo_Electrico equals SinElectr the cell shows ---. Otherwise Choose picks a
            ' label by its 1-based position, so a value of 3 gives "3.0A" and a value of 5 gives
            ' an empty label.
            miConduccion = aCONDUC(i)

            'texto
            Dim loquesea As String = If(miConduccion.Variable(CONDPOS.Tipo_Electrico) = TIPOCONDU_ELE.SinElectr, "---", CStr(Choose(miConduccion.Variable(CONDPOS.Tipo_Electrico), "1", "2", "3.0A", "3.1A", "", "6")))
            texto += Space(5) & loquesea.PadFillRight(anchoColumna)

            'array
            Stextoarray += ControlChars.Tab & loquesea

        Next

        sTexto += "\uc1\pard\f0\fs17 " & texto & " \par"
        listaCampos.Add(Stextoarray)

        texto = "Potencia contratada (kW) ".PadRight(anchoTitulo, "."c)
        Stextoarray = "Potencia contratada (kW)"

        For i As Integer = 1 To NCON

            ' The contracted power Pot_Leida is shown only when Tipo_Electrico is greater than
            ' SinElectr; otherwise the cell shows ---. The next row applies the same rule to
            ' Pot_Activa.
            miConduccion = aCONDUC(i)

            'texto
            Dim loquesea As String = If(miConduccion.Variable(CONDPOS.Tipo_Electrico) > TIPOCONDU_ELE.SinElectr, miConduccion.Variable(CONDPOS.Pot_Leida).ToString, "---")
            texto += Space(5) & loquesea.PadFillRight(anchoColumna)

            'array
            Stextoarray += ControlChars.Tab & loquesea

        Next

        sTexto += "\uc1\pard\f0\fs17 " & texto & " \par"
        listaCampos.Add(Stextoarray)

        texto = "Potencia activa (kW) ".PadRight(anchoTitulo, "."c)
        Stextoarray = "Potencia activa (kW)"

        For i As Integer = 1 To NCON

            miConduccion = aCONDUC(i)

            'texto
            Dim loquesea As String = If(miConduccion.Variable(CONDPOS.Tipo_Electrico) > TIPOCONDU_ELE.SinElectr, miConduccion.Variable(CONDPOS.Pot_Activa).ToString, "---")
            texto += Space(5) & loquesea.PadFillRight(anchoColumna)

            'array
            Stextoarray += ControlChars.Tab & loquesea

        Next

        sTexto += "\uc1\pard\f0\fs17 " & texto & " \par"
        listaCampos.Add(Stextoarray)

        ' Periodos tarifarios
        sTexto += " \par"
        listaCampos.Add(" ")
        ' One row per tariff period, t = 1 to 6. Each row holds one cell per conduction.
        For t As Integer = 1 To 6

            texto = ("Potencia Per. " & t.ToString & " (E/kW) ").PadRight(anchoTitulo, "."c)
            Stextoarray = "Potencia Per. " & t.ToString & " (E/kW)"

            For i As Integer = 1 To NCON

                miConduccion = aCONDUC(i)

                'texto
                Dim loquesea As String = "---"
                ' Conductions with no electrical tariff keep --- in every period row.
                If miConduccion.Variable(CONDPOS.Tipo_Electrico) > TIPOCONDU_ELE.SinElectr Then
                    Dim ITARI As Integer = CInt(miConduccion.Variable(CONDPOS.Tipo_Electrico))
                    ' Peria_3_65 is treated as Peria_3_1, so both print the same number of
                    ' periods.
                    If ITARI = TIPOCONDU_ELE.Peria_3_65 Then
                        ITARI = TIPOCONDU_ELE.Peria_3_1
                    End If
                    ' The empty Then branch leaves period 2 of a Peria_2 conduction as --- and
                    ' skips the ElseIf below.
                    If (miConduccion.Variable(CONDPOS.Tipo_Electrico) = TIPOCONDU_ELE.Peria_2 And t = 2) Then
                    ElseIf ITARI >= t Then
                        ' A period is printed only while t is no more than the numeric tariff
                        ' value. For example, with ITARI equal to 3, periods 1 to 3 get values and
                        ' periods 4 to 6 show ---. VolMax is indexed from 0, so period t reads
                        ' VolMax(t - 1), rounded to 6 decimals.
                        loquesea = Math.Round(miConduccion.VolMax(t - 1), 6).ToString
                    End If

                End If
                texto += Space(5) & loquesea.PadFillRight(anchoColumna)

                'array
                Stextoarray += ControlChars.Tab & loquesea

            Next

            sTexto += "\uc1\pard\f0\fs17 " & texto & " \par"
            listaCampos.Add(Stextoarray)

        Next

        sTexto += " \par"
        listaCampos.Add(" ")
        For t As Integer = 1 To 6

            texto = ("Energía Per. " & t.ToString & " (E/kW) ").PadRight(anchoTitulo, "."c)
            Stextoarray = "Energía Per. " & t.ToString & " (E/kW)"

            For i As Integer = 1 To NCON

                miConduccion = aCONDUC(i)

                'texto
                Dim loquesea As String = "---"
                ' Same period limit as the power rows, including the Peria_3_65 remapping, but
                ' there is no Peria_2 exception here. Values come from VolMin.
                If miConduccion.Variable(CONDPOS.Tipo_Electrico) > TIPOCONDU_ELE.SinElectr Then
                    Dim ITARI As Integer = CInt(miConduccion.Variable(CONDPOS.Tipo_Electrico))
                    If ITARI = TIPOCONDU_ELE.Peria_3_65 Then
                        ITARI = TIPOCONDU_ELE.Peria_3_1
                    End If
                    If ITARI >= t Then
                        loquesea = Math.Round(miConduccion.VolMin(t - 1), 6).ToString
                    End If

                End If
                texto += Space(5) & loquesea.PadFillRight(anchoColumna)

                'array
                Stextoarray += ControlChars.Tab & loquesea

            Next

            sTexto += "\uc1\pard\f0\fs17 " & texto & " \par"
            listaCampos.Add(Stextoarray)

        Next

        sTexto += " \par"
        listaCampos.Add(" ")

        texto = "Coste fijo (€/m3) ".PadRight(anchoTitulo, "."c)
        Stextoarray = "Coste fijo (€/m3)"

        For i As Integer = 1 To NCON

            ' This rule is the reverse of the other electrical rows: the fixed cost is shown only
            ' when Tipo_Electrico equals SinElectr, and every conduction with a tariff shows ---.
            miConduccion = aCONDUC(i)

            'texto
            Dim loquesea As String = If(miConduccion.Variable(CONDPOS.Tipo_Electrico) = TIPOCONDU_ELE.SinElectr, miConduccion.Variable(CONDPOS.CosteFijo).ToString, "---")
            texto += Space(5) & loquesea.PadFillRight(anchoColumna)

            'array
            Stextoarray += ControlChars.Tab & loquesea

        Next

        sTexto += "\uc1\pard\f0\fs17 " & texto & " \par"
        listaCampos.Add(Stextoarray)

        '--------------------------------------------------------------------------------------------------
        'Arranque parada
        sTexto += " \par"
        listaCampos.Add(" ")
        sTexto += "\uc1\pard\f0\fs20\cf1\b - ARRANQUE-PARADA - \b0\par"
        listaCampos.Add("ARRANQUE-PARADA")
        ' Declared with upper bound numTramos, so indices run 0 to 3 and index 0 is unused. The
        ' Cancela arrays hold padded RTF cells and the Cencilla arrays hold tab-separated cells.
        ' Elements start as Nothing, which the & operator treats as an empty string.
        Dim CancelaArran(numTramos) As String
        Dim CencillaArran(numTramos) As String
        Dim CancelaPara(numTramos) As String
        Dim CencillaPara(numTramos) As String
        Dim CancelaPaVa(numTramos) As String
        Dim CencillaPaVa(numTramos) As String

        Dim nCanArr As Integer
        Dim nCenArr As Integer
        Dim nCanPa As Integer


        Dim esCenca As Boolean

        For i As Integer = 1 To NCON

            miConduccion = aCONDUC(i)

            'Coge las condiciones del arranque y la parada
            nCanArr = 0
            nCenArr = 0
            nCanPa = 0

            For Each laCondi As laCondicion In miConduccion.misCondiciones
                ' Types below 10 are printed as a comparison: depot name, the operator text and
                ' nCapa. Other types print the depot name followed by Abierta or Cerrada.
                esCenca = laCondi.nTipo < 10
                ' texto is reused here as scratch and is overwritten again before the Bool.
                ' Arranque row. nDepo counts from 1, while _miGrafo.Item counts from 0.
                texto = CType(_miGrafo.Item(laCondi.nDepo - 1), clsGrafoEle).Texto
                If esCenca Then
                    ' The operator text comes from the shared sCondi list on laCondicion, indexed
                    ' by nCondi.
                    texto += " " & laCondicion.sCondi(laCondi.nCondi) & " " & laCondi.nCapa.ToString
                Else
                    texto += " " & If(laCondi.nCondi = CONDILLAV.Abierta, "Abierta", "Cerrada")
                End If

                ' Only these six nTipo values add a cell. A condition of any other type builds
                ' texto but is not printed.
                Select Case laCondi.nTipo
                    Case ACTFINAL.ArranqBomba, ACTFINAL.ArranqBombaOrden
                        nCanArr += 1
                        CancelaArran(nCanArr) &= Space(5) & texto.PadFillRight(anchoColumna)
                        CencillaArran(nCanArr) &= ControlChars.Tab & texto
                    Case ACTFINAL.ParadBomba, ACTFINAL.ParadBombaOrden
                        ' Despite its name, nCenArr counts stop conditions, and nCanPa counts
                        ' valley-stop conditions.
                        nCenArr += 1
                        CancelaPara(nCenArr) &= Space(5) & texto.PadFillRight(anchoColumna)
                        CencillaPara(nCenArr) &= ControlChars.Tab & texto
                    Case ACTFINAL.ParadBombaPV, ACTFINAL.ParadBombaPVorden
                        nCanPa += 1
                        CancelaPaVa(nCanPa) &= Space(5) & texto.PadFillRight(anchoColumna)
                        CencillaPaVa(nCanPa) &= ControlChars.Tab & texto
                End Select

            Next

            ' Rows after the last filled one get ---, so each of rows 1 to numTramos gains exactly
            ' one cell for this conduction and the columns stay aligned. This relies on a
            ' conduction having at most numTramos conditions of one kind; a fourth would index
            ' beyond the arrays' upper bound.
            If nCanArr < numTramos Then
                For j As Integer = nCanArr + 1 To numTramos
                    CancelaArran(j) &= Space(5) & "---".PadFillRight(anchoColumna)
                    CencillaArran(j) &= ControlChars.Tab & "---"
                Next
            End If

            If nCenArr < numTramos Then
                For j As Integer = nCenArr + 1 To numTramos
                    CancelaPara(j) &= Space(5) & "---".PadFillRight(anchoColumna)
                    CencillaPara(j) &= ControlChars.Tab & "---"
                Next
            End If

            If nCanPa < numTramos Then
                For j As Integer = nCanPa + 1 To numTramos
                    CancelaPaVa(j) &= Space(5) & "---".PadFillRight(anchoColumna)
                    CencillaPaVa(j) &= ControlChars.Tab & "---"
                Next
            End If


        Next

        ' Each conduction's first boolean expression is printed trimmed, and a blank or space-only
        ' expression prints NINGUNA.
        texto = "Bool. Arranque ".PadRight(anchoTitulo, "."c)
        Stextoarray = "Bool. Arranque"

        For i As Integer = 1 To NCON

            miConduccion = aCONDUC(i)

            'array
            Stextoarray += ControlChars.Tab & If(miConduccion.sExpreBool(1).Trim = "", "NINGUNA", miConduccion.sExpreBool(1).Trim)
            'texto
            texto += Space(5) & If(miConduccion.sExpreBool(1).Trim = "", "NINGUNA", miConduccion.sExpreBool(1).Trim).PadFillRight(anchoColumna)

        Next
        sTexto += "\uc1\pard\f0\fs17 " & texto & " \par"
        listaCampos.Add(Stextoarray)


        ' These rows join a label to the cells gathered above. Row i therefore lists the i-th
        ' start condition of every conduction, in aCONDUC order.
        For i As Integer = 1 To numTramos
            texto = ("Cond. Arranque  " & i.ToString & " ").PadRight(anchoTitulo, "."c)
            Stextoarray = "Cond. Arranque  " & i.ToString
            texto += CancelaArran(i)
            Stextoarray += CencillaArran(i)
            sTexto += "\uc1\pard\f0\fs17 " & texto & " \par"
            listaCampos.Add(Stextoarray)
        Next

        sTexto += " \par"
        listaCampos.Add(" ")

        ' Same pattern as Bool. Arranque, but uses expression 2.
        texto = "Bool. Parada ".PadRight(anchoTitulo, "."c)
        Stextoarray = "Bool. Parada"

        For i As Integer = 1 To NCON

            miConduccion = aCONDUC(i)

            'array
            Stextoarray += ControlChars.Tab & If(miConduccion.sExpreBool(2).Trim = "", "NINGUNA", miConduccion.sExpreBool(2).Trim)
            'texto
            texto += Space(5) & If(miConduccion.sExpreBool(2).Trim = "", "NINGUNA", miConduccion.sExpreBool(2).Trim).PadFillRight(anchoColumna)

        Next
        sTexto += "\uc1\pard\f0\fs17 " & texto & " \par"
        listaCampos.Add(Stextoarray)

        ' Rows built from CancelaPara and CencillaPara, filled by the stop-condition counter.
        For i As Integer = 1 To numTramos
            texto = ("Cond. Parada  " & i.ToString & " ").PadRight(anchoTitulo, "."c)
            Stextoarray = "Cond. Parada  " & i.ToString
            texto += CancelaPara(i)
            Stextoarray += CencillaPara(i)
            sTexto += "\uc1\pard\f0\fs17 " & texto & " \par"
            listaCampos.Add(Stextoarray)
        Next

        sTexto += " \par"
        listaCampos.Add(" ")

        ' Uses expression 3, followed by the rows filled by the valley-stop counter.
        texto = "Bool. Par. Valle ".PadRight(anchoTitulo, "."c)
        Stextoarray = "Bool. Par. Valle"

        For i As Integer = 1 To NCON

            miConduccion = aCONDUC(i)

            'array
            Stextoarray += ControlChars.Tab & If(miConduccion.sExpreBool(3).Trim = "", "NINGUNA", miConduccion.sExpreBool(3).Trim)
            'texto
            texto += Space(5) & If(miConduccion.sExpreBool(3).Trim = "", "NINGUNA", miConduccion.sExpreBool(3).Trim).PadFillRight(anchoColumna)

        Next
        sTexto += "\uc1\pard\f0\fs17 " & texto & " \par"
        listaCampos.Add(Stextoarray)

        For i As Integer = 1 To numTramos
            texto = ("Cond. Par. Valle  " & i.ToString & " ").PadRight(anchoTitulo, "."c)
            Stextoarray = "Cond. Par. Valle  " & i.ToString
            texto += CancelaPaVa(i)
            Stextoarray += CencillaPaVa(i)
            sTexto += "\uc1\pard\f0\fs17 " & texto & " \par"
            listaCampos.Add(Stextoarray)
        Next

        '---------------------------------------------------------------------------------------
        'Tuberia
        sTexto += " \par"
        listaCampos.Add(" ")
        sTexto += "\uc1\pard\f0\fs20\cf1\b - TUBERÍA - \b0\par"
        listaCampos.Add("TUBERÍA")

        ' Pipe rows print the stored values as they are, with no rounding or unit conversion.
        texto = "Longitud (m) ".PadRight(anchoTitulo, "."c)
        Stextoarray = "Longitud (m)"

        For i As Integer = 1 To NCON

            miConduccion = aCONDUC(i)

            'texto
            Dim loquesea As String = miConduccion.Variable(CONDPOS.Longitud).ToString
            texto += Space(5) & loquesea.PadFillRight(anchoColumna)

            'array
            Stextoarray += ControlChars.Tab & loquesea

        Next

        sTexto += "\uc1\pard\f0\fs17 " & texto & " \par"
        listaCampos.Add(Stextoarray)

        texto = "Longitud equivalente (m) ".PadRight(anchoTitulo, "."c)
        Stextoarray = "Longitud equivalente (m)"

        For i As Integer = 1 To NCON

            miConduccion = aCONDUC(i)

            'texto
            Dim loquesea As String = miConduccion.Variable(CONDPOS.Long_Equival).ToString
            texto += Space(5) & loquesea.PadFillRight(anchoColumna)

            'array
            Stextoarray += ControlChars.Tab & loquesea

        Next

        sTexto += "\uc1\pard\f0\fs17 " & texto & " \par"
        listaCampos.Add(Stextoarray)

        ' sMaterial and, further down, sPresion are strings and are printed exactly as stored.
        texto = "Material ".PadRight(anchoTitulo, "."c)
        Stextoarray = "Material"

        For i As Integer = 1 To NCON

            miConduccion = aCONDUC(i)

            'texto
            Dim loquesea As String = miConduccion.sMaterial
            texto += Space(5) & loquesea.PadFillRight(anchoColumna)

            'array
            Stextoarray += ControlChars.Tab & loquesea

        Next

        sTexto += "\uc1\pard\f0\fs17 " & texto & " \par"
        listaCampos.Add(Stextoarray)

        texto = "Diámetro (mm) ".PadRight(anchoTitulo, "."c)
        Stextoarray = "Diámetro (mm)"

        For i As Integer = 1 To NCON

            miConduccion = aCONDUC(i)

            'texto
            Dim loquesea As String = miConduccion.Variable(CONDPOS.Diametro).ToString
            texto += Space(5) & loquesea.PadFillRight(anchoColumna)

            'array
            Stextoarray += ControlChars.Tab & loquesea

        Next

        sTexto += "\uc1\pard\f0\fs17 " & texto & " \par"
        listaCampos.Add(Stextoarray)

        texto = "Presión de trabajo (kg/cm2) ".PadRight(anchoTitulo, "."c)
        Stextoarray = "Presión de trabajo (kg/cm2)"

        For i As Integer = 1 To NCON

            miConduccion = aCONDUC(i)

            'texto
            Dim loquesea As String = miConduccion.sPresion
            texto += Space(5) & loquesea.PadFillRight(anchoColumna)

            'array
            Stextoarray += ControlChars.Tab & loquesea

        Next

        sTexto += "\uc1\pard\f0\fs17 " & texto & " \par"
        listaCampos.Add(Stextoarray)

        '---------------------------------------------------------------------------------------
        'CALCULOS
        sTexto += " \par"
        listaCampos.Add(" ")
        sTexto += "\uc1\pard\f0\fs20\cf1\b - CÁLCULOS - \b0\par"
        listaCampos.Add("CÁLCULOS")

        ' COTA is indexed by the node index from CONARCO, not by i. The start and end elevations
        ' therefore come from the nodes at each end of the conduction.
        texto = "Cota inicial (m s.n.m.) ".PadRight(anchoTitulo, "."c)
        Stextoarray = "Cota inicial (m s.n.m.)"

        For i As Integer = 1 To NCON

            miConduccion = aCONDUC(i)

            'texto
            Dim loquesea As String = COTA(CONARCO(miConduccion.Orden, SAENT.Salida)).ToString
            texto += Space(5) & loquesea.PadFillRight(anchoColumna)

            'array
            Stextoarray += ControlChars.Tab & loquesea

        Next

        sTexto += "\uc1\pard\f0\fs17 " & texto & " \par"
        listaCampos.Add(Stextoarray)

        texto = "Cota final (m s.n.m.) ".PadRight(anchoTitulo, "."c)
        Stextoarray = "Cota final (m s.n.m.)"

        For i As Integer = 1 To NCON

            miConduccion = aCONDUC(i)

            'texto
            Dim loquesea As String = COTA(CONARCO(miConduccion.Orden, SAENT.Entrada)).ToString
            texto += Space(5) & loquesea.PadFillRight(anchoColumna)

            'array
            Stextoarray += ControlChars.Tab & loquesea

        Next

        sTexto += "\uc1\pard\f0\fs17 " & texto & " \par"
        listaCampos.Add(Stextoarray)

        ' ALTGEO, like the other calculation arrays below, is read by the conduction position i.
        texto = "Diferencia de cota (m s.n.m.) ".PadRight(anchoTitulo, "."c)
        Stextoarray = "Diferencia de cota (m s.n.m.)"

        For i As Integer = 1 To NCON

            'texto
            Dim loquesea As String = ALTGEO(i).ToString
            texto += Space(5) & loquesea.PadFillRight(anchoColumna)

            'array
            Stextoarray += ControlChars.Tab & loquesea

        Next

        sTexto += "\uc1\pard\f0\fs17 " & texto & " \par"
        listaCampos.Add(Stextoarray)

        texto = "Caudal impuesto (m3/h) ".PadRight(anchoTitulo, "."c)
        Stextoarray = "Caudal impuesto (m3/h)"

        For i As Integer = 1 To NCON

            miConduccion = aCONDUC(i)

            'texto
            Dim loquesea As String
            ' A stored Qimpo of exactly -9999 prints ---; any other value is printed as is.
            If miConduccion.Variable(CONDPOS.Qimpo) <> -9999 Then
                loquesea = miConduccion.Variable(CONDPOS.Qimpo).ToString
            Else
                loquesea = "---"
            End If
            texto += Space(5) & loquesea.PadFillRight(anchoColumna)

            'array
            Stextoarray += ControlChars.Tab & loquesea

        Next

        sTexto += "\uc1\pard\f0\fs17 " & texto & " \par"
        listaCampos.Add(Stextoarray)

        ' The first index of QEXTCON selects the minimum-velocity reference flow; the next row
        ' selects the maximum with MaximoVelo.
        texto = "Caudal Mín. V=0.3 m/s (m3/h) ".PadRight(anchoTitulo, "."c)
        Stextoarray = "Caudal Mín. V=0.3 m/s (m3/h)"

        For i As Integer = 1 To NCON

            'texto
            Dim loquesea As String = QEXTCON(QREFCONDU.MinimoVelo, i).ToString
            texto += Space(5) & loquesea.PadFillRight(anchoColumna)

            'array
            Stextoarray += ControlChars.Tab & loquesea

        Next

        sTexto += "\uc1\pard\f0\fs17 " & texto & " \par"
        listaCampos.Add(Stextoarray)

        texto = "Caudal Max. V=2.5 m/s (m3/h) ".PadRight(anchoTitulo, "."c)
        Stextoarray = "Caudal Max. V=2.5 m/s (m3/h)"

        For i As Integer = 1 To NCON

            'texto
            Dim loquesea As String = QEXTCON(QREFCONDU.MaximoVelo, i).ToString
            texto += Space(5) & loquesea.PadFillRight(anchoColumna)

            'array
            Stextoarray += ControlChars.Tab & loquesea

        Next

        sTexto += "\uc1\pard\f0\fs17 " & texto & " \par"
        listaCampos.Add(Stextoarray)

        texto = "Caudal Max. gravedad (m3/h) ".PadRight(anchoTitulo, "."c)
        Stextoarray = "Caudal Max. gravedad (m3/h)"

        For i As Integer = 1 To NCON

            miConduccion = aCONDUC(i)

            'texto
            Dim loquesea As String
            ' QGRAV, ALMENCON and ALMSACON are printed only for conductions that are not
            ' IMPULSION, and IMPULSION conductions show ---. VELE, PCE and ALTMAN are printed for
            ' every conduction.
            If miConduccion.Variable(CONDPOS.Tipo_Gravedad_Impul) = TIPOCONDU.IMPULSION Then
                loquesea = "---"
            Else

                loquesea = QGRAV(i).ToString
            End If
            texto += Space(5) & loquesea.PadFillRight(anchoColumna)

            'array
            Stextoarray += ControlChars.Tab & loquesea

        Next

        sTexto += "\uc1\pard\f0\fs17 " & texto & " \par"
        listaCampos.Add(Stextoarray)

        texto = "Velocidad (m/s) ".PadRight(anchoTitulo, "."c)
        Stextoarray = "Velocidad (m/s)"

        For i As Integer = 1 To NCON

            'texto
            Dim loquesea As String = VELE(i).ToString
            texto += Space(5) & loquesea.PadFillRight(anchoColumna)

            'array
            Stextoarray += ControlChars.Tab & loquesea

        Next

        sTexto += "\uc1\pard\f0\fs17 " & texto & " \par"
        listaCampos.Add(Stextoarray)

        texto = "Pres. Ent. C. Grav. (m) ".PadRight(anchoTitulo, "."c)
        Stextoarray = "Pres. Ent. C. Grav. (m)"

        For i As Integer = 1 To NCON

            miConduccion = aCONDUC(i)

            'texto
            Dim loquesea As String
            If miConduccion.Variable(CONDPOS.Tipo_Gravedad_Impul) = TIPOCONDU.IMPULSION Then
                loquesea = "---"
            Else

                loquesea = ALMENCON(i).ToString
            End If
            texto += Space(5) & loquesea.PadFillRight(anchoColumna)

            'array
            Stextoarray += ControlChars.Tab & loquesea

        Next

        sTexto += "\uc1\pard\f0\fs17 " & texto & " \par"
        listaCampos.Add(Stextoarray)

        texto = "Pres. Sal. C. Grav. (m) ".PadRight(anchoTitulo, "."c)
        Stextoarray = "Pres. Sal. C. Grav. (m)"

        For i As Integer = 1 To NCON

            miConduccion = aCONDUC(i)

            'texto
            Dim loquesea As String
            If miConduccion.Variable(CONDPOS.Tipo_Gravedad_Impul) = TIPOCONDU.IMPULSION Then
                loquesea = "---"
            Else

                loquesea = ALMSACON(i).ToString
            End If
            texto += Space(5) & loquesea.PadFillRight(anchoColumna)

            'array
            Stextoarray += ControlChars.Tab & loquesea

        Next

        sTexto += "\uc1\pard\f0\fs17 " & texto & " \par"
        listaCampos.Add(Stextoarray)

        texto = "Pérdidas de carga (m) ".PadRight(anchoTitulo, "."c)
        Stextoarray = "Pérdidas de carga (m)"

        For i As Integer = 1 To NCON

            'texto
            Dim loquesea As String = PCE(i).ToString
            texto += Space(5) & loquesea.PadFillRight(anchoColumna)

            'array
            Stextoarray += ControlChars.Tab & loquesea

        Next

        sTexto += "\uc1\pard\f0\fs17 " & texto & " \par"
        listaCampos.Add(Stextoarray)

        texto = "Carga (m) ".PadRight(anchoTitulo, "."c)
        Stextoarray = "Carga (m)"

        For i As Integer = 1 To NCON

            'texto
            Dim loquesea As String = ALTMAN(i).ToString
            texto += Space(5) & loquesea.PadFillRight(anchoColumna)

            'array
            Stextoarray += ControlChars.Tab & loquesea

        Next

        sTexto += "\uc1\pard\f0\fs17 " & texto & " \par"
        listaCampos.Add(Stextoarray)

        'El texto correcto del rich text format queda así
        sTexto += "}"

        ' The closing brace appended just above ends the group opened by {\rtf1, so it has to come
        ' after the last row.
        unaNota = New frmNotasPlus
        ' The text area widens with the number of columns: a fixed 235 plus 210 per conduction.
        ' For example, NCON = 3 gives 235 + 630 = 865.
        Dim anchoTodo As Integer = 235 + NCON * 210

        unaNota.Titulo = "RESULTADOS DE LAS CONDUCCIONES"

        unaNota.Texto = sTexto
        unaNota.LaLista = listaCampos


        With unaNota
            ' The outer window is fixed at 550 by 550, while the text area gets the computed width
            ' and a height of 950.
            .Ventana = New Rectangle(10, 10, 550, 550)
            .VentanaTexto = New Rectangle(10, 10, anchoTodo, 950)

        End With

        ' The dialog result is not used. Whether the user closes with OK or not, the form is then
        ' closed and disposed.
        If unaNota.ShowDialog = DialogResult.OK Then
        End If

        unaNota.Close()
        unaNota.Dispose()

    End Sub

End Module
