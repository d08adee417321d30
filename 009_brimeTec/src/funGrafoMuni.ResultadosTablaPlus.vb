' Builds a results report for the network's pipes in three parallel forms and shows them together
' in a modal grid window. The three forms are a DataTable with one row per variable and one column
' per displayed pipe, an RTF text laid out in fixed-width columns, and a list of tab-separated
' lines. Every data row follows the same pattern: loop k over aCONDUC(1..NCON), skip pipes whose
' bSeRepresenta is false, advance the column counter j, then write the same value to the table
' cell, the RTF line and the tab-separated line. Arrays passed in per pipe are indexed by k, while
' COTA is indexed by the node number taken from CONARCO. The module-level aCONDUC, CONARCO and
' _miGrafo are read but never changed. The table columns must exist before any row is filled, and
' the RTF group is closed only after the last row.
Option Strict Off
Option Explicit On

Imports VB = Microsoft.VisualBasic
Imports funHidro.funGrafos
Imports belroNor.funGeneralIxsavel
Imports funGDI.funGDI
Imports funGene.funExtensiones
Imports funHidro.funGrafos.funTopologia
Imports funHidro.modCOMUN

Partial Public Module funGrafoMuni
  ''' <summary>
  ''' Per-pipe arrays (ALTGEO, VELE, ALMENCON, ALMSACON, PCE and the second index of QEXTCON) are
  ''' read at the pipe index k, not at the column j. esasNotas_RTF is passed through to the form
  ''' untouched.
  ''' </summary>
  Friend Sub IMPRESUL_TABLAPlus(ByVal elGrafoOri As clsCapaGrafo, ByVal NCON As Integer, ByVal ALTGEO() As Single, ByVal QEXTCON(,) As Single, ByVal QGRAV() As Single, ByVal VELE() As Single, ByVal ALMENCON() As Single, ByVal ALMSACON() As Single, ByVal COTA() As Single, ByVal PCE() As Single, ByVal ALTMAN() As Single, ByVal esasNotas_RTF As String)
    '-----------------------------------------------------
    'muestra los resultados en un grid
    '-----------------------------------------------------
    Dim arrTexColsGrid(NCON + 1) As String
    Dim arrAnchosColsGrid() As Integer
    Dim fuente As Font
    Dim e As clsGrafoEleArco
    Dim n As clsGrafoEleNodo
    Dim miGrid As frmGridDesdeTabla
    Dim i As Integer, j As Integer, k As Integer
    Dim uFila As DataRow
    Dim uCols As List(Of String)
    Dim miTabla As DataTable
    Dim NCONACTIV As Integer
    Dim NBOMBAS As Integer
    Dim EXISTE_BOMBA As Boolean
    Dim EXISTE_VALVUL As Boolean
    Dim EXISTE_VALVULARCO As Boolean
    ' ANCONT is the dotted label width in the RTF, ANCOEDIT the padded width of each RTF value,
    ' and ANCOVAL the width handed to the grid text helpers.
    Dim ANCONT As Integer = 30
    Dim ANCOEDIT As Integer = 25
    Dim ANCOVAL As Integer = 15
    Dim desnivel As Single
    Dim valCad As String
    Dim txtCad As String
    Dim txtCadCsv As String
    Dim notasRTF As String
    Dim NEDATO As String
    '
    valCad = "---"
    ' Opens the RTF group that is closed at the end. Every data line selects f0, Courier New, so
    ' the padded columns line up. Section titles use cf5, which is the fifth colour entry counted
    ' after the empty default entry at the start of the colour table.
    notasRTF = "{\rtf1\ansi\ansicpg1252\deff0\deflang3082" _
             & "{\fonttbl" _
             & "{\f0\fnil\fcharset0 Courier New;}" _
             & "{\f1\froman\fcharset2 Symbol;}" _
             & "{\f2\fswiss MS Sans Serif;}" _
             & "}" _
             & "{\colortbl ;\red192\green0\blue0;\red0\green128\blue0;\red255\green0\blue0;\red0\green0\blue255;\red0\green0\blue0;\red64\green64\blue64;}"
    '
    fuente = New Font("Microsoft Sans Serif", 8.25!)
    ' Receives one tab-separated line per table row, in the same order as the table. Section
    ' titles are added as bare text and spacer rows as " ".
    uCols = New List(Of String)
    '
    NEDATO = ajustaCentroTexto(fuente, valCad, ANCOVAL)
    miTabla = New DataTable("Resultados")
    ' Column 0 holds the row labels; the pipe columns follow it.
    miTabla.Columns.Add("Variables", GetType(String))
    '
    'bucle sobre conducciones representadas
    j = 0
    For k = 1 To NCON
      e = aCONDUC(k)
      If e.bSeRepresenta = True Then
        j = j + 1
        miTabla.Columns.Add("Arco_" & j.ToString, GetType(String))
      End If
    Next k
    '
    'INICIALES
    uFila = miTabla.NewRow()
    uFila(0) = "INICIALES"
    miTabla.Rows.Add(uFila)
    notasRTF &= "\uc1\pard\f0\fs20\cf5\b - INICIALES - \b0\par"
    uCols.Add("INICIALES")
    '
    'nombres
    uFila = miTabla.NewRow()
    uFila(0) = "Nombre"
    ' Header text for the label column is empty; pipe names start at index 2.
    arrTexColsGrid(1) = ""
    ' PadRight fills with dots up to 30 characters and never shortens the text. "Nombre " (7
    ' characters) gets 23 dots, while a label of 30 or more characters gets none.
    txtCad = "Nombre ".PadRight(ANCONT, "."c)
    txtCadCsv = "Nombre"
    j = 0
    For k = 1 To NCON
      e = aCONDUC(k)
      If e.bSeRepresenta = True Then
        j = j + 1
        uFila(j) = e.Texto
        arrTexColsGrid(j + 1) = e.Texto
        ' Each RTF value is preceded by five spaces and padded to ANCOEDIT. With the fixed-width
        ' font this keeps the values of each pipe in one vertical column.
        txtCad &= Space(5) & PadFillRight(e.Texto, ANCOEDIT)
        txtCadCsv &= vbTab & e.Texto
      End If
    Next k
    miTabla.Rows.Add(uFila)
    notasRTF &= "\uc1\pard\f0\fs17 " & txtCad & " \par"
    uCols.Add(txtCadCsv)
    'activa
    uFila = miTabla.NewRow()
    uFila(0) = "Activa"
    txtCad = "Activa ".PadRight(ANCONT, "."c)
    txtCadCsv = "Activa"
    j = 0
    For k = 1 To NCON
      e = aCONDUC(k)
      If e.bSeRepresenta = True Then
        j = j + 1
        valCad = If(e.bActivo = True, "SI", "NO")
        uFila(j) = valCad
        txtCad &= Space(5) & PadFillRight(valCad, ANCOEDIT)
        txtCadCsv &= vbTab & valCad
      End If
    Next k
    miTabla.Rows.Add(uFila)
    notasRTF &= "\uc1\pard\f0\fs17 " & txtCad & " \par"
    uCols.Add(txtCadCsv)
    '
    'sin o con bomba
    uFila = miTabla.NewRow()
    uFila(0) = "Tipo"
    txtCad = "Tipo ".PadRight(ANCONT, "."c)
    txtCadCsv = "Tipo"
    j = 0
    For k = 1 To NCON
      e = aCONDUC(k)
      If e.bSeRepresenta = True Then
        j = j + 1
        valCad = "SIN BOMBA"
        ' The type is read only when Tag holds an arc, taken from that tagged arc's own variables.
        ' Any other Tag leaves the text as "SIN BOMBA".
        If TypeOf e.Tag Is clsGrafoEleArco Then
          If CType(e.Tag, clsGrafoEleArco).Variable(CONDPOS.Tipo_Gravedad_Impul) = TIPOCONDU.IMPULSION Then
            valCad = "CON BOMBA"
          End If
        End If
        uFila(j) = valCad
        txtCad &= Space(5) & PadFillRight(valCad, ANCOEDIT)
        txtCadCsv &= vbTab & valCad
      End If
    Next k
    miTabla.Rows.Add(uFila)
    notasRTF &= "\uc1\pard\f0\fs17 " & txtCad & " \par"
    uCols.Add(txtCadCsv)
    uFila = miTabla.NewRow()
    uFila(0) = "Coef. Filtración (%)"
    txtCad = "Coef. Filtración (%) ".PadRight(ANCONT, "."c)
    txtCadCsv = "Coef. Filtración (%)"
    j = 0
    For k = 1 To NCON
      e = aCONDUC(k)
      If e.bSeRepresenta = True Then
        j = j + 1
        ' Rounded to two decimals with grouping, using the current culture's separators. The grid
        ' gets the trimmed text fitted to ANCOVAL, while the RTF and tab list get valCad as is.
        valCad = Format(Math.Round(e.Variable(CONDPOS.COEFILT), 2), "#,##0.00")
        uFila(j) = funGDI.ajustaAnchoTexto(fuente, valCad.Trim, ANCOVAL)
        txtCad &= Space(5) & PadFillRight(valCad, ANCOEDIT)
        txtCadCsv &= vbTab & valCad
      End If
    Next k
    miTabla.Rows.Add(uFila)
    notasRTF &= "\uc1\pard\f0\fs17 " & txtCad & " \par"
    uCols.Add(txtCadCsv)
    '
    'arcos
    uFila = miTabla.NewRow()
    uFila(0) = "Nudo salida"
    txtCad = "Nudo salida ".PadRight(ANCONT, "."c)
    txtCadCsv = "Nudo salida"
    j = 0
    For k = 1 To NCON
      e = aCONDUC(k)
      If e.bSeRepresenta = True Then
        j = j + 1
        ' For a tagged arc, e is replaced by the tag, and its ElementoInicial minus one indexes
        ' elGrafoOri. Otherwise the node number comes from row e.Orden, Salida column, of CONARCO
        ' and is looked up in _miGrafo. Reassigning e does no harm because the next iteration
        ' reloads it from aCONDUC.
        If TypeOf e.Tag Is clsGrafoEleArco Then
          e = CType(e.Tag, clsGrafoEleArco)
          n = CType(elGrafoOri.Item(e.ElementoInicial - 1), clsGrafoEleNodo)
        Else
          n = _miGrafo.OrdenNodo(CONARCO(e.Orden, SAENT.Salida))
        End If
        uFila(j) = n.Texto
        txtCad &= Space(5) & PadFillRight(n.Texto, ANCOEDIT)
        txtCadCsv &= vbTab & n.Texto
      End If
    Next k
    miTabla.Rows.Add(uFila)
    notasRTF &= "\uc1\pard\f0\fs17 " & txtCad & " \par"
    uCols.Add(txtCadCsv)
    '
    uFila = miTabla.NewRow()
    uFila(0) = "Nudo entrada"
    txtCad = "Nudo entrada ".PadRight(ANCONT, "."c)
    txtCadCsv = "Nudo entrada"
    j = 0
    For k = 1 To NCON
      e = aCONDUC(k)
      If e.bSeRepresenta = True Then
        j = j + 1
        ' Same lookup as the previous row, using ElementoFinal and the Entrada column instead.
        If TypeOf e.Tag Is clsGrafoEleArco Then
          e = CType(e.Tag, clsGrafoEleArco)
          n = CType(elGrafoOri.Item(e.ElementoFinal - 1), clsGrafoEleNodo)
        Else
          n = _miGrafo.OrdenNodo(CONARCO(e.Orden, SAENT.Entrada))
        End If
        uFila(j) = n.Texto
        txtCad &= Space(5) & PadFillRight(n.Texto, ANCOEDIT)
        txtCadCsv &= vbTab & n.Texto
      End If
    Next k
    miTabla.Rows.Add(uFila)
    notasRTF &= "\uc1\pard\f0\fs17 " & txtCad & " \par"
    uCols.Add(txtCadCsv)
    ' An empty table row, an empty RTF paragraph and a " " line keep all three outputs aligned row
    ' for row.
    miTabla.Rows.Add(miTabla.NewRow())
    notasRTF &= " \par"
    uCols.Add(" ")
    '
    'ELECTRICAS
    uFila = miTabla.NewRow()
    uFila(0) = "ELÉCTRICAS"
    miTabla.Rows.Add(uFila)
    notasRTF &= "\uc1\pard\f0\fs20\cf5\b - ELÉCTRICAS - \b0\par"
    uCols.Add("ELÉCTRICAS")
    '
    uFila = miTabla.NewRow()
    uFila(0) = "Tarifa"
    txtCad = "Tarifa ".PadRight(ANCONT, "."c)
    txtCadCsv = "Tarifa"
    j = 0
    For k = 1 To NCON
      e = aCONDUC(k)
      If e.bSeRepresenta = True Then
        j = j + 1
        ' With no electric type the cell shows the placeholder. Otherwise Choose picks from the
        ' six strings by the type value counted from 1, so a value of 5 gives an empty string and
        ' a value outside 1 to 6 makes Choose return Nothing. This row's grid cell is not
        ' width-fitted.
        If e.Variable(CONDPOS.Tipo_Electrico) = TIPOCONDU_ELE.SinElectr Then
          valCad = NEDATO
        Else
          valCad = Choose(e.Variable(CONDPOS.Tipo_Electrico), "1", "2", "3.0A", "3.1A", "", "6")
        End If
        uFila(j) = valCad
        txtCad &= Space(5) & PadFillRight(valCad, ANCOEDIT)
        txtCadCsv &= vbTab & valCad
      End If
    Next k
    miTabla.Rows.Add(uFila)
    notasRTF &= "\uc1\pard\f0\fs17 " & txtCad & " \par"
    uCols.Add(txtCadCsv)
    uFila = miTabla.NewRow()
    uFila(0) = "Potencia contratada (kW)"
    txtCad = "Potencia contratada (kW) ".PadRight(ANCONT, "."c)
    txtCadCsv = "Potencia contratada (kW)"
    j = 0
    For k = 1 To NCON
      e = aCONDUC(k)
      If e.bSeRepresenta = True Then
        j = j + 1
        ' Power is shown only for pipes whose electric type is greater than SinElectr; every other
        ' pipe shows the placeholder.
        valCad = If(e.Variable(CONDPOS.Tipo_Electrico) > TIPOCONDU_ELE.SinElectr, e.Variable(CONDPOS.Pot_Leida).ToString, NEDATO)
        uFila(j) = If(valCad = NEDATO, valCad, funGDI.ajustaAnchoTexto(fuente, valCad.Trim, ANCOVAL))
        txtCad &= Space(5) & PadFillRight(valCad, ANCOEDIT)
        txtCadCsv &= vbTab & valCad
      End If
    Next k
    miTabla.Rows.Add(uFila)
    notasRTF &= "\uc1\pard\f0\fs17 " & txtCad & " \par"
    uCols.Add(txtCadCsv)
    uFila = miTabla.NewRow()
    uFila(0) = "Potencia activa (kW)"
    txtCad = "Potencia activa (kW) ".PadRight(ANCONT, "."c)
    txtCadCsv = "Potencia activa (kW)"
    j = 0
    For k = 1 To NCON
      e = aCONDUC(k)
      If e.bSeRepresenta = True Then
        j = j + 1
        valCad = If(e.Variable(CONDPOS.Tipo_Electrico) > TIPOCONDU_ELE.SinElectr, e.Variable(CONDPOS.Pot_Activa).ToString, NEDATO)
        uFila(j) = If(valCad = NEDATO, valCad, funGDI.ajustaAnchoTexto(fuente, valCad.Trim, ANCOVAL))
        txtCad &= Space(5) & PadFillRight(valCad, ANCOEDIT)
        txtCadCsv &= vbTab & valCad
      End If
    Next k
    miTabla.Rows.Add(uFila)
    notasRTF &= "\uc1\pard\f0\fs17 " & txtCad & " \par"
    uCols.Add(txtCadCsv)
    miTabla.Rows.Add(miTabla.NewRow())
    notasRTF &= " \par"
    uCols.Add(" ")
    ' Six rows, one per tariff period. The tariff value works as a period count: with a value of
    ' 3, periods 1 to 3 show VolMax(i - 1) and periods 4 to 6 show the placeholder. Peria_3_65 is
    ' first mapped to Peria_3_1 so it shows the same number of periods.
    For i = 1 To 6
      uFila = miTabla.NewRow()
      uFila(0) = "Potencia Per. " & i.ToString & " (E/kW)"
      txtCad = ("Potencia Per. " & i.ToString & " (E/kW) ").PadRight(ANCONT, "."c)
      txtCadCsv = "Potencia Per. " & i.ToString & " (E/kW)"
      j = 0
      For k = 1 To NCON
        e = aCONDUC(k)
        If e.bSeRepresenta = True Then
          j = j + 1
          valCad = NEDATO
          If e.Variable(CONDPOS.Tipo_Electrico) > TIPOCONDU_ELE.SinElectr Then
            Dim tarifa As Integer
            tarifa = CInt(e.Variable(CONDPOS.Tipo_Electrico))
            If tarifa = TIPOCONDU_ELE.Peria_3_65 Then tarifa = TIPOCONDU_ELE.Peria_3_1
            ' This test uses the unmapped type. For Peria_2, period 2 is left as the placeholder
            ' even though the count would allow it.
            If e.Variable(CONDPOS.Tipo_Electrico) = TIPOCONDU_ELE.Peria_2 And i = 2 Then
              'no representamos la segunda
            ElseIf tarifa >= i Then
              valCad = Math.Round(e.VolMax(i - 1), 6).ToString
            End If
          End If
          uFila(j) = If(valCad = NEDATO, valCad, funGDI.ajustaAnchoTexto(fuente, valCad.Trim, ANCOVAL))
          txtCad &= Space(5) & PadFillRight(valCad, ANCOEDIT)
          txtCadCsv &= vbTab & valCad
        End If
      Next k
      miTabla.Rows.Add(uFila)
      notasRTF &= "\uc1\pard\f0\fs17 " & txtCad & " \par"
      uCols.Add(txtCadCsv)
    Next
    miTabla.Rows.Add(miTabla.NewRow())
    notasRTF &= " \par"
    uCols.Add(" ")
    ' Same period rule as the power rows, but read from VolMin and without the Peria_2 exception.
    For i = 1 To 6
      uFila = miTabla.NewRow()
      uFila(0) = "Energía Per. " & i.ToString & " (E/kW)"
      txtCad = ("Energía Per. " & i.ToString & " (E/kW) ").PadRight(ANCONT, "."c)
      txtCadCsv = "Energía Per. " & i.ToString & " (E/kW)"
      j = 0
      For k = 1 To NCON
        e = aCONDUC(k)
        If e.bSeRepresenta = True Then
          j = j + 1
          valCad = NEDATO
          If e.Variable(CONDPOS.Tipo_Electrico) > TIPOCONDU_ELE.SinElectr Then
            Dim tarifa As Integer
            tarifa = CInt(e.Variable(CONDPOS.Tipo_Electrico))
            If tarifa = TIPOCONDU_ELE.Peria_3_65 Then tarifa = TIPOCONDU_ELE.Peria_3_1
            If tarifa >= i Then
              valCad = Math.Round(e.VolMin(i - 1), 6).ToString
            End If
          End If
          uFila(j) = If(valCad = NEDATO, valCad, funGDI.ajustaAnchoTexto(fuente, valCad.Trim, ANCOVAL))
          txtCad &= Space(5) & PadFillRight(valCad, ANCOEDIT)
          txtCadCsv &= vbTab & valCad
        End If
      Next k
      miTabla.Rows.Add(uFila)
      notasRTF &= "\uc1\pard\f0\fs17 " & txtCad & " \par"
      uCols.Add(txtCadCsv)
    Next
    miTabla.Rows.Add(miTabla.NewRow())
    notasRTF &= " \par"
    uCols.Add(" ")
    uFila = miTabla.NewRow()
    uFila(0) = "Coste fijo (€/m3)"
    txtCad = "Coste fijo (€/m3) ".PadRight(ANCONT, "."c)
    txtCadCsv = "Coste fijo (€/m3)"
    j = 0
    For k = 1 To NCON
      e = aCONDUC(k)
      If e.bSeRepresenta = True Then
        j = j + 1
        ' This test is the reverse of the power rows: only pipes without an electric type show
        ' CosteFijo, and electric ones get the placeholder.
        valCad = If(e.Variable(CONDPOS.Tipo_Electrico) = TIPOCONDU_ELE.SinElectr, e.Variable(CONDPOS.CosteFijo).ToString, NEDATO)
        uFila(j) = If(valCad = NEDATO, valCad, funGDI.ajustaAnchoTexto(fuente, valCad.Trim, ANCOVAL))
        txtCad &= Space(5) & PadFillRight(valCad, ANCOEDIT)
        txtCadCsv &= vbTab & valCad
      End If
    Next k
    miTabla.Rows.Add(uFila)
    notasRTF &= "\uc1\pard\f0\fs17 " & txtCad & " \par"
    uCols.Add(txtCadCsv)
    '
    miTabla.Rows.Add(miTabla.NewRow())
    notasRTF &= " \par"
    uCols.Add(" ")
    '
    'TUBERIAS
    'Longitud (m)
    'Longitud equivalente (m)
    'material
    'Diámetro (mm)
    uFila = miTabla.NewRow()
    uFila(0) = "TUBERÍA"
    miTabla.Rows.Add(uFila)
    notasRTF &= "\uc1\pard\f0\fs20\cf5\b - TUBERÍA - \b0\par"
    uCols.Add("TUBERÍA")
    uFila = miTabla.NewRow()
    uFila(0) = "Longitud (m)"
    txtCad = "Longitud (m) ".PadRight(ANCONT, "."c)
    txtCadCsv = "Longitud (m)"
    j = 0
    For k = 1 To NCON
      e = aCONDUC(k)
      If e.bSeRepresenta = True Then
        j = j + 1
        ' The raw value goes out without rounding; only the grid copy is trimmed and width-fitted.
        valCad = e.Variable(CONDPOS.Longitud).ToString
        uFila(j) = funGDI.ajustaAnchoTexto(fuente, valCad.Trim, ANCOVAL)
        txtCad &= Space(5) & PadFillRight(valCad, ANCOEDIT)
        txtCadCsv &= vbTab & valCad
      End If
    Next k
    miTabla.Rows.Add(uFila)
    notasRTF &= "\uc1\pard\f0\fs17 " & txtCad & " \par"
    uCols.Add(txtCadCsv)
    uFila = miTabla.NewRow()
    uFila(0) = "Longitud equivalente (m)"
    txtCad = "Longitud equivalente (m) ".PadRight(ANCONT, "."c)
    txtCadCsv = "Longitud equivalente (m)"
    j = 0
    For k = 1 To NCON
      e = aCONDUC(k)
      If e.bSeRepresenta = True Then
        j = j + 1
        valCad = e.Variable(CONDPOS.Long_Equival).ToString
        uFila(j) = funGDI.ajustaAnchoTexto(fuente, valCad.Trim, ANCOVAL)
        txtCad &= Space(5) & PadFillRight(valCad, ANCOEDIT)
        txtCadCsv &= vbTab & valCad
      End If
    Next k
    miTabla.Rows.Add(uFila)
    notasRTF &= "\uc1\pard\f0\fs17 " & txtCad & " \par"
    uCols.Add(txtCadCsv)
    '
    uFila = miTabla.NewRow()
    uFila(0) = "Material"
    txtCad = "Material ".PadRight(ANCONT, "."c)
    txtCadCsv = "Material"
    j = 0
    For k = 1 To NCON
      e = aCONDUC(k)
      If e.bSeRepresenta = True Then
        j = j + 1
        valCad = e.sMaterial
        ' Material is text, so the grid copy is centred to ANCOVAL instead of width-fitted.
        uFila(j) = funGDI.ajustaCentroTexto(fuente, valCad, ANCOVAL)
        txtCad &= Space(5) & PadFillRight(valCad, ANCOEDIT)
        txtCadCsv &= vbTab & valCad
      End If
    Next k
    miTabla.Rows.Add(uFila)
    notasRTF &= "\uc1\pard\f0\fs17 " & txtCad & " \par"
    uCols.Add(txtCadCsv)
    uFila = miTabla.NewRow()
    uFila(0) = "Diámetro (mm)"
    txtCad = "Diámetro (mm) ".PadRight(ANCONT, "."c)
    txtCadCsv = "Diámetro (mm)"
    j = 0
    For k = 1 To NCON
      e = aCONDUC(k)
      If e.bSeRepresenta = True Then
        j = j + 1
        valCad = e.Variable(CONDPOS.Diametro).ToString
        uFila(j) = funGDI.ajustaAnchoTexto(fuente, valCad.Trim, ANCOVAL)
        txtCad &= Space(5) & PadFillRight(valCad, ANCOEDIT)
        txtCadCsv &= vbTab & valCad
      End If
    Next k
    miTabla.Rows.Add(uFila)
    notasRTF &= "\uc1\pard\f0\fs17 " & txtCad & " \par"
    uCols.Add(txtCadCsv)
    '
    uFila = miTabla.NewRow()
    uFila(0) = "Presión de trabajo (kg/cm2)"
    txtCad = "Presión de trabajo (kg/cm2) ".PadRight(ANCONT, "."c)
    txtCadCsv = "Presión de trabajo (kg/cm2)"
    j = 0
    For k = 1 To NCON
      e = aCONDUC(k)
      If e.bSeRepresenta = True Then
        j = j + 1
        ' Working pressure is already stored as text and is copied as is.
        valCad = e.sPresion
        uFila(j) = funGDI.ajustaAnchoTexto(fuente, valCad.Trim, ANCOVAL)
        txtCad &= Space(5) & PadFillRight(valCad, ANCOEDIT)
        txtCadCsv &= vbTab & valCad
      End If
    Next k
    miTabla.Rows.Add(uFila)
    notasRTF &= "\uc1\pard\f0\fs17 " & txtCad & " \par"
    uCols.Add(txtCadCsv)
    '
    miTabla.Rows.Add(miTabla.NewRow())
    notasRTF &= " \par"
    uCols.Add(" ")
    '
    'Cota inicial
    'Cota final
    'Caudal (m3/h)
    'Caudal Mínimo
    'Caudal Máximo
    'Velocidad
    'Pres. Entrada
    'Pres. Salida
    'P.C. Tubería = dH + dHLoc
    uFila = miTabla.NewRow()
    uFila(0) = "CÁLCULOS"
    miTabla.Rows.Add(uFila)
    notasRTF &= "\uc1\pard\f0\fs20\cf5\b - CÁLCULOS - \b0\par"
    uCols.Add("CÁLCULOS")
    uFila = miTabla.NewRow()
    valCad = "Cota inicial (m s.n.m.)"
    uFila(0) = valCad
    txtCad = (valCad & " ").PadRight(ANCONT, "."c)
    txtCadCsv = valCad
    j = 0
    For k = 1 To NCON
      e = aCONDUC(k)
      If e.bSeRepresenta = True Then
        j = j + 1
        ' The start node comes from the Salida column of CONARCO and indexes COTA. Only the grid
        ' shows the two-decimal value; the RTF and tab list show COTA unrounded.
        valCad = Format(Math.Round(COTA(CONARCO(e.Orden, SAENT.Salida)), 2), "#,##0.00")
        uFila(j) = funGDI.ajustaAnchoTexto(fuente, valCad.Trim, ANCOVAL)
        txtCad &= Space(5) & PadFillRight(COTA(CONARCO(e.Orden, SAENT.Salida)).ToString, ANCOEDIT)
        txtCadCsv &= vbTab & COTA(CONARCO(e.Orden, SAENT.Salida)).ToString
      End If
    Next k
    miTabla.Rows.Add(uFila)
    notasRTF &= "\uc1\pard\f0\fs17 " & txtCad & " \par"
    uCols.Add(txtCadCsv)
    uFila = miTabla.NewRow()
    valCad = "Cota final (m s.n.m.)"
    uFila(0) = valCad
    txtCad = (valCad & " ").PadRight(ANCONT, "."c)
    txtCadCsv = valCad
    j = 0
    For k = 1 To NCON
      e = aCONDUC(k)
      If e.bSeRepresenta = True Then
        j = j + 1
        n = _miGrafo.OrdenNodo(CONARCO(e.Orden, SAENT.Entrada))
        desnivel = COTA(CONARCO(e.Orden, SAENT.Entrada))
        ' When the end node is a Deposito and the pipe's variable 12 equals 1, the node's variable
        ' 3 is added. For example, COTA 100 plus 4.5 shows "104.50" in the grid. The RTF and tab
        ' list below still print the unadjusted COTA.
        If n.TipoNodo = TipoNodos.Deposito And e.Variable(12) = 1 Then
          desnivel += n.Variable(3)
        End If
        valCad = Format(Math.Round(desnivel, 2), "#,##0.00")
        uFila(j) = funGDI.ajustaAnchoTexto(fuente, valCad.Trim, ANCOVAL)
        txtCad &= Space(5) & PadFillRight(COTA(CONARCO(e.Orden, SAENT.Entrada)).ToString, ANCOEDIT)
        txtCadCsv &= vbTab & COTA(CONARCO(e.Orden, SAENT.Entrada)).ToString
      End If
    Next k
    miTabla.Rows.Add(uFila)
    notasRTF &= "\uc1\pard\f0\fs17 " & txtCad & " \par"
    uCols.Add(txtCadCsv)
    uFila = miTabla.NewRow()
    valCad = "Diferencia de cota (m s.n.m.)"
    uFila(0) = valCad
    txtCad = (valCad & " ").PadRight(ANCONT, "."c)
    txtCadCsv = valCad
    j = 0
    For k = 1 To NCON
      e = aCONDUC(k)
      If e.bSeRepresenta = True Then
        j = j + 1
        ' ALTGEO is read at k, and again only the grid value is rounded.
        valCad = Format(Math.Round(ALTGEO(k), 2), "#,##0.00")
        uFila(j) = funGDI.ajustaAnchoTexto(fuente, valCad.Trim, ANCOVAL)
        txtCad &= Space(5) & PadFillRight(ALTGEO(k).ToString, ANCOEDIT)
        txtCadCsv &= vbTab & ALTGEO(k).ToString
      End If
    Next k
    miTabla.Rows.Add(uFila)
    notasRTF &= "\uc1\pard\f0\fs17 " & txtCad & " \par"
    uCols.Add(txtCadCsv)
    uFila = miTabla.NewRow()
    valCad = "Caudal (m3/h)"
    uFila(0) = valCad
    txtCad = (valCad & " ").PadRight(ANCONT, "."c)
    txtCadCsv = valCad
    j = 0
    For k = 1 To NCON
      e = aCONDUC(k)
      If e.bSeRepresenta = True Then
        j = j + 1
        ' A value of -9999 marks an unset flow and is shown as the placeholder instead of a
        ' number.
        If e.Variable(CONDPOS.Qimpo) <> -9999 Then
          valCad = Format(Math.Round(CDbl(e.Variable(CONDPOS.Qimpo)), 2), "#,##0.00")
        Else
          valCad = NEDATO
        End If
        uFila(j) = If(valCad = NEDATO, valCad, funGDI.ajustaAnchoTexto(fuente, valCad.Trim, ANCOVAL))
        txtCad &= Space(5) & PadFillRight(valCad, ANCOEDIT)
        txtCadCsv &= vbTab & valCad
      End If
    Next k
    miTabla.Rows.Add(uFila)
    notasRTF &= "\uc1\pard\f0\fs17 " & txtCad & " \par"
    uCols.Add(txtCadCsv)
    uFila = miTabla.NewRow()
    valCad = "Caudal Mín. V=0.3 m/s (m3/h)"
    uFila(0) = valCad
    txtCad = (valCad & " ").PadRight(ANCONT, "."c)
    txtCadCsv = valCad
    j = 0
    For k = 1 To NCON
      e = aCONDUC(k)
      If e.bSeRepresenta = True Then
        j = j + 1
        If e.bActivo = False Then
          valCad = NEDATO
        Else
          ' The minimum flow is read from the MinimoVelo row of QEXTCON at column k. Inactive
          ' pipes show the placeholder.
          valCad = Format(Math.Round(CDbl(QEXTCON(QREFCONDU.MinimoVelo, k)), 2), "#,##0.00")
        End If
        uFila(j) = If(valCad = NEDATO, valCad, funGDI.ajustaAnchoTexto(fuente, valCad.Trim, ANCOVAL))
        txtCad &= Space(5) & PadFillRight(valCad, ANCOEDIT)
        txtCadCsv &= vbTab & valCad
      End If
    Next k
    miTabla.Rows.Add(uFila)
    notasRTF &= "\uc1\pard\f0\fs17 " & txtCad & " \par"
    uCols.Add(txtCadCsv)
    uFila = miTabla.NewRow()
    valCad = "Caudal Max. V=2.5 m/s (m3/h)"
    uFila(0) = valCad
    txtCad = (valCad & " ").PadRight(ANCONT, "."c)
    txtCadCsv = valCad
    j = 0
    For k = 1 To NCON
      e = aCONDUC(k)
      If e.bSeRepresenta = True Then
        j = j + 1
        If e.bActivo = False Then
          valCad = NEDATO
        Else
          ' Same pattern as the previous row, reading the MaximoVelo row of QEXTCON.
          valCad = Format(Math.Round(CDbl(QEXTCON(QREFCONDU.MaximoVelo, k)), 2), "#,##0.00")
        End If
        uFila(j) = If(valCad = NEDATO, valCad, funGDI.ajustaAnchoTexto(fuente, valCad.Trim, ANCOVAL))
        txtCad &= Space(5) & PadFillRight(valCad, ANCOEDIT)
        txtCadCsv &= vbTab & valCad
      End If
    Next k
    miTabla.Rows.Add(uFila)
    notasRTF &= "\uc1\pard\f0\fs17 " & txtCad & " \par"
    uCols.Add(txtCadCsv)
    uFila = miTabla.NewRow()
    valCad = "Velocidad (m/s)"
    uFila(0) = valCad
    txtCad = (valCad & " ").PadRight(ANCONT, "."c)
    txtCadCsv = valCad
    j = 0
    For k = 1 To NCON
      e = aCONDUC(k)
      If e.bSeRepresenta = True Then
        j = j + 1
        If e.bActivo = False Then
          valCad = NEDATO
        Else
          valCad = Format(Math.Round(CDbl(VELE(k)), 2), "#,##0.00")
        End If
        uFila(j) = If(valCad = NEDATO, valCad, funGDI.ajustaAnchoTexto(fuente, valCad.Trim, ANCOVAL))
        txtCad &= Space(5) & PadFillRight(valCad, ANCOEDIT)
        txtCadCsv &= vbTab & valCad
      End If
    Next k
    miTabla.Rows.Add(uFila)
    notasRTF &= "\uc1\pard\f0\fs17 " & txtCad & " \par"
    uCols.Add(txtCadCsv)
    uFila = miTabla.NewRow()
    valCad = "Pres. Ent. (m)"
    uFila(0) = valCad
    txtCad = (valCad & " ").PadRight(ANCONT, "."c)
    txtCadCsv = valCad
    j = 0
    For k = 1 To NCON
      e = aCONDUC(k)
      If e.bSeRepresenta = True Then
        j = j + 1
        ' Both pressure rows show the placeholder for pump pipes and for inactive pipes. This
        ' entrance row reads ALMSACON(k).
        If e.Variable(CONDPOS.Tipo_Gravedad_Impul) = TIPOCONDU.IMPULSION Or e.bActivo = False Then
          valCad = NEDATO
        Else
          valCad = Format(Math.Round(CDbl(ALMSACON(k)), 2), "#,##0.00")
        End If
        uFila(j) = If(valCad = NEDATO, valCad, funGDI.ajustaAnchoTexto(fuente, valCad.Trim, ANCOVAL))
        txtCad &= Space(5) & PadFillRight(valCad, ANCOEDIT)
        txtCadCsv &= vbTab & valCad
      End If
    Next k
    miTabla.Rows.Add(uFila)
    notasRTF &= "\uc1\pard\f0\fs17 " & txtCad & " \par"
    uCols.Add(txtCadCsv)
    uFila = miTabla.NewRow()
    valCad = "Pres. Sal. (m)"
    uFila(0) = valCad
    txtCad = (valCad & " ").PadRight(ANCONT, "."c)
    txtCadCsv = valCad
    j = 0
    For k = 1 To NCON
      e = aCONDUC(k)
      If e.bSeRepresenta = True Then
        j = j + 1
        If e.Variable(CONDPOS.Tipo_Gravedad_Impul) = TIPOCONDU.IMPULSION Or e.bActivo = False Then
          valCad = NEDATO
        Else
          ' The same deposit adjustment as the end-height row is applied here to ALMENCON(k).
          ' Unlike that row, the adjusted value reaches all three outputs.
          n = _miGrafo.OrdenNodo(CONARCO(e.Orden, SAENT.Entrada))
          desnivel = ALMENCON(k)
          If n.TipoNodo = TipoNodos.Deposito And e.Variable(12) = 1 Then
            desnivel += n.Variable(3)
          End If
          valCad = Format(Math.Round(CDbl(desnivel), 2), "#,##0.00")
        End If
        uFila(j) = If(valCad = NEDATO, valCad, funGDI.ajustaAnchoTexto(fuente, valCad.Trim, ANCOVAL))
        txtCad &= Space(5) & PadFillRight(valCad, ANCOEDIT)
        txtCadCsv &= vbTab & valCad
      End If
    Next k
    miTabla.Rows.Add(uFila)
    notasRTF &= "\uc1\pard\f0\fs17 " & txtCad & " \par"
    uCols.Add(txtCadCsv)
    uFila = miTabla.NewRow()
    valCad = "Pérdidas de carga (m)"
    uFila(0) = valCad
    txtCad = (valCad & " ").PadRight(ANCONT, "."c)
    txtCadCsv = valCad
    j = 0
    For k = 1 To NCON
      e = aCONDUC(k)
      If e.bSeRepresenta = True Then
        j = j + 1
        ' Inactive pipes get the placeholder. Here the grid cell passes through ajustaAnchoTexto
        ' in both cases, with no comparison against NEDATO.
        If e.bActivo = False Then
          valCad = NEDATO
        Else
          valCad = Format(Math.Round(CDbl(PCE(k)), 2), "#,##0.00")
        End If
        uFila(j) = funGDI.ajustaAnchoTexto(fuente, valCad.Trim, ANCOVAL)
        txtCad &= Space(5) & PadFillRight(valCad, ANCOEDIT)
        txtCadCsv &= vbTab & valCad
      End If
    Next k
    miTabla.Rows.Add(uFila)
    notasRTF &= "\uc1\pard\f0\fs17 " & txtCad & " \par"
    uCols.Add(txtCadCsv)
    '
    'notas finales
    notasRTF &= "}"
    '
    'columnas
    Dim CANCONGRID() As Integer = {0, 8, 29, 36}
    arrAnchosColsGrid = CANCONGRID
    '
    miGrid = New frmGridDesdeTabla("RESULTADOS DE LAS CONDUCCIONES", miTabla, arrAnchosColsGrid, arrTexColsGrid, notasRTF, uCols, esasNotas_RTF, fuente)
    ' The dialog result does not change what happens next. Close and Dispose always follow,
    ' because a form shown with ShowDialog is not disposed when it closes.
    If miGrid.ShowDialog() = Windows.Forms.DialogResult.OK Then
    End If
    Call miGrid.Close()
    Call miGrid.Dispose()
  End Sub

End Module
