' Builds a text-only results table for every conduit in the network and shows it in a modal grid
' form. Column 0 holds row labels and each conduit i gets its own column "Arco_i". Rows are
' grouped under header rows (INICIALES, ELÉCTRICAS, ARRANQUE-PARADA, TUBERÍA, CÁLCULOS) and
' separated by blank rows. Conduit settings come from the module-level aCONDUC array and the graph
' _miGrafo, while computed hydraulic results arrive as parameters indexed by conduit. Start and
' stop conditions are first gathered into three fixed-size string matrices, and only then written
' out as rows. The finished table, column widths, conduit names and RTF notes go to
' frmGridDesdeTabla, which is shown and then disposed.
Option Strict Off
Option Explicit On

Imports VB = Microsoft.VisualBasic
Imports System.Math
Imports System.Data
Imports funciones_Matematicas.NumOps
Imports funciones_Matematicas.MatOps
Imports VB6 = Microsoft.VisualBasic
Imports funGlobal.General
Imports funTrasero.clsEstation
Imports Microsoft.Win32
Imports funGDI.StringOps



Partial Public Module funGrafoMuni


#Region "Declaraciones COMUNES"

    'variables generales

    'variables privadas PARA ESTE MODULO



#End Region
#Region "Impresion"


    'resultados de las conducciones en tabla
    Private Sub IMPRESUL_TABLA( _
            ByVal NCON As Integer, _
            ByVal ALTGEO() As Single, _
            ByVal QEXTCON(,) As Single, _
            ByVal QGRAV() As Single, _
            ByVal VELE() As Single, _
            ByVal ALMENCON() As Single, _
            ByVal ALMSACON() As Single, _
            ByVal COTA() As Single, _
            ByVal PCE() As Single, _
            ByVal ALTMAN() As Single, _
            ByVal esasNotas_RTF As String)

        ' DEC is a scratch string that every row loop reuses for the current cell text.
        Dim DEC As String
        ' These are redimensioned below to (3, NCON): the first index is the condition slot 1..3
        ' and the second is the conduit 1..NCON, so index 0 of each dimension stays unused.
        Dim sCOND_C(,), sCOND_P(,), sCOND_I(,) As String
        ' Slot 1 stays blank for the "Variables" label column and slots 2..NCON+1 receive conduit
        ' names, so these labels line up with the table columns shifted by one; index 0 is not
        ' used.
        Dim aCONDUC_R(NCON + 1) As String

        Dim mitabla As System.Data.DataTable
        mitabla = New System.Data.DataTable("Resultados")

        ' Because column 0 holds labels, fila(i) addresses conduit i directly in every loop below,
        ' and aCONDUC is read from index 1.
        mitabla.Columns.Add("Variables", GetType(String))
        For i As Integer = 1 To NCON
            mitabla.Columns.Add("Arco_" & CStr(i), GetType(String))
        Next

        'iniciales
        Dim fila As System.Data.DataRow
        ' Header rows fill only column 0; their conduit cells stay DBNull.
        fila = mitabla.NewRow
        fila(0) = "INICIALES"
        mitabla.Rows.Add(fila)


        'nombre
        fila = mitabla.NewRow
        fila(0) = "Nombre"
        ' Blank entry for the label column, which has no conduit name.
        aCONDUC_R(1) = ""
        For i As Integer = 1 To NCON
            With aCONDUC(i)
                fila(i) = .Texto
                aCONDUC_R(i + 1) = .Texto
            End With
        Next
        mitabla.Rows.Add(fila)

        'Activa
        fila = mitabla.NewRow
        fila(0) = "Activa"
        For i As Integer = 1 To NCON
            With aCONDUC(i)
                fila(i) = IIf(.bActivo = True, "SI", "NO")
            End With
        Next
        mitabla.Rows.Add(fila)

        'Tipo
        fila = mitabla.NewRow
        fila(0) = "Tipo"

        For i As Integer = 1 To NCON
            With aCONDUC(i)
                ' Any type other than IMPULSION is reported as GRAVEDAD.
                fila(i) = IIf(.Variable(CONDPOS.Tipo_Gravedad_Impul) = TIPOCONDU.IMPULSION, "IMPULSION", "GRAVEDAD")
            End With
        Next
        mitabla.Rows.Add(fila)

        'Prioridad
        fila = mitabla.NewRow
        fila(0) = "Prioridad"

        For i As Integer = 1 To NCON
            With aCONDUC(i)
                fila(i) = .Prioridad.ToString
            End With
        Next
        mitabla.Rows.Add(fila)


        fila = mitabla.NewRow
        fila(0) = "Coef. Filtración (%)"

        For i As Integer = 1 To NCON
            With aCONDUC(i)
                fila(i) = .Variable(CONDPOS.COEFILT).ToString
            End With
        Next
        mitabla.Rows.Add(fila)

        ' Nudo Salida
        fila = mitabla.NewRow
        fila(0) = "Nudo salida"

        Dim aNODO_aux As clsGrafoEleNodo
        For i As Integer = 1 To NCON
            With aCONDUC(i)
                ' CONARCO maps the conduit's Orden and its Salida end to a node order number, and
                ' _miGrafo.OrdenNodo turns that number into the node whose Texto is shown.
                aNODO_aux = _miGrafo.OrdenNodo(CONARCO(.Orden, SAENT.Salida))
                fila(i) = aNODO_aux.Texto
            End With
        Next
        mitabla.Rows.Add(fila)

        ' Nudo Entrada
        fila = mitabla.NewRow
        fila(0) = "Nudo entrada"
        For i As Integer = 1 To NCON
            With aCONDUC(i)
                aNODO_aux = _miGrafo.OrdenNodo(CONARCO(.Orden, SAENT.Entrada))
                fila(i) = aNODO_aux.Texto
            End With
        Next
        mitabla.Rows.Add(fila)
        ' An empty row separates this group from the next.
        mitabla.Rows.Add(mitabla.NewRow)

        'cabecera eléctricas
        fila = mitabla.NewRow
        fila(0) = "ELÉCTRICAS"
        mitabla.Rows.Add(fila)

        'tarifa eléctrica
        fila = mitabla.NewRow
        fila(0) = "Tarifa"

        For i As Integer = 1 To NCON
            With aCONDUC(i)
                ' A conduit with no electricity shows "---" instead of a tariff.
                If .Variable(CONDPOS.Tipo_Electrico) = TIPOCONDU_ELE.SinElectr Then
                    DEC = "---"
                Else
                    ' Choose is 1-based, so the numeric value of Tipo_Electrico picks the label;
                    ' for example 3 gives "3.0A", 4 gives "3.1A", and 5 gives an empty label.
                    DEC = CStr(Choose(.Variable(CONDPOS.Tipo_Electrico), "1", "2", "3.0A", "3.1A", "", "6"))
                End If
                fila(i) = DEC
            End With
        Next
        mitabla.Rows.Add(fila)

        'potencia contratada kW
        fila = mitabla.NewRow
        fila(0) = "Potencia contratada (kW)"

        For i As Integer = 1 To NCON
            With aCONDUC(i)
                ' Power cells are filled only for electric types above SinElectr; the rest show
                ' "---".
                If .Variable(CONDPOS.Tipo_Electrico) > TIPOCONDU_ELE.SinElectr Then
                    DEC = .Variable(CONDPOS.Pot_Leida).ToString
                Else
                    DEC = "---"
                End If
            End With
            fila(i) = DEC
        Next
        mitabla.Rows.Add(fila)

        'potencia activa kW
        fila = mitabla.NewRow
        fila(0) = "Potencia activa (kW)"

        For i As Integer = 1 To NCON
            With aCONDUC(i)
                If .Variable(CONDPOS.Tipo_Electrico) > TIPOCONDU_ELE.SinElectr Then
                    DEC = .Variable(CONDPOS.Pot_Activa).ToString
                Else
                    DEC = "---"
                End If
            End With
            fila(i) = DEC
        Next
        mitabla.Rows.Add(fila)

        'potencia por energía
        Dim depoW As funGrafoMuni.laCondicion
        Dim QVA As Double
        Dim nperio As Integer


        ' There are always six period rows. For each conduit the number of periods is the numeric
        ' Tipo_Electrico value, with Peria_3_65 counted as Peria_3_1, and period pp is filled only
        ' when that count reaches pp. A type whose value is 3 therefore fills periods 1 to 3 and
        ' leaves 4 to 6 as "---".
        For pp As Integer = 1 To 6
            fila = mitabla.NewRow
            fila(0) = "Potencia Per. " & pp.ToString & " (E/kW)"

            For i As Integer = 1 To NCON
                With aCONDUC(i)
                    DEC = "---"
                    If .Variable(CONDPOS.Tipo_Electrico) > 0 Then
                        nperio = CInt(.Variable(CONDPOS.Tipo_Electrico))
                        If nperio = TIPOCONDU_ELE.Peria_3_65 Then nperio = TIPOCONDU_ELE.Peria_3_1
                        ' A Peria_2 conduit leaves period 2 of these power rows as "---" even when
                        ' its count reaches 2; the energy rows below make no such exception.
                        If Not (.Variable(CONDPOS.Tipo_Electrico) = TIPOCONDU_ELE.Peria_2 And pp = 2) Then
                            If nperio >= pp Then
                                ' VolMax is 0-based while pp runs from 1, hence pp - 1; the value
                                ' is rounded to 6 decimals before being shown.
                                QVA = System.Math.Round(.VolMax(pp - 1), 6)
                                DEC = QVA.ToString
                            End If
                        End If
                    End If
                End With
                fila(i) = DEC
            Next
            mitabla.Rows.Add(fila)
        Next pp

        'línea vacía al final de los periodos
        mitabla.Rows.Add(mitabla.NewRow)

        ' Energy rows use the same period rule as the power rows but read VolMin.
        For pp As Integer = 1 To 6
            fila = mitabla.NewRow
            fila(0) = "Energía Per. " & pp.ToString & " (E/kW)"

            For i As Integer = 1 To NCON
                With aCONDUC(i)
                    DEC = "---"
                    If .Variable(CONDPOS.Tipo_Electrico) > 0 Then 'electricidad      
                        nperio = CInt(.Variable(CONDPOS.Tipo_Electrico))
                        If nperio = TIPOCONDU_ELE.Peria_3_65 Then nperio = TIPOCONDU_ELE.Peria_3_1
                        If nperio >= pp Then
                            QVA = System.Math.Round(.VolMin(pp - 1), 6)
                            DEC = QVA.ToString
                        End If
                    End If
                End With
                fila(i) = DEC
            Next
            mitabla.Rows.Add(fila)
        Next pp

        mitabla.Rows.Add(mitabla.NewRow)

        'coste fijo 
        fila = mitabla.NewRow
        fila(0) = "Coste fijo (€/m3)"

        For i As Integer = 1 To NCON
            With aCONDUC(i)
                ' Fixed cost is shown only for conduits without electricity, which is the reverse
                ' of the electric rows above.
                If .Variable(CONDPOS.Tipo_Electrico) = TIPOCONDU_ELE.SinElectr Then
                    DEC = .Variable(CONDPOS.CosteFijo).ToString
                Else
                    DEC = "---"
                End If
            End With
            fila(i) = DEC
        Next
        mitabla.Rows.Add(fila)

        mitabla.Rows.Add(mitabla.NewRow)

        'cabecera arranque parada
        fila = mitabla.NewRow
        fila(0) = "ARRANQUE-PARADA"
        mitabla.Rows.Add(fila)


        'creamos el array de condiciones maximas posibles =3

        ReDim sCOND_C(3, NCON)
        ReDim sCOND_P(3, NCON)
        ReDim sCOND_I(3, NCON)
        Dim MAXCONDI As Integer
        MAXCONDI = 3

        ' The counters are declared inside the loop, so they restart at zero for each conduit.
        For i As Integer = 1 To NCON
            Dim nCARR As Integer = 0
            Dim nDESC As Integer = 0
            Dim nEAS As Integer = 0

            With aCONDUC(i)

                ' Each condition is formatted, then filed by nTipo into the start, stop or
                ' valley-stop matrix; other nTipo values are formatted but not stored. The code
                ' relies on at most three conditions of each kind per conduit, because a fourth
                ' would index past the ReDim bound.
                For Each depoW In .misCondiciones
                    Dim entrde As Boolean
                    ' An nTipo below 10 is written as element name, comparison text from
                    ' laCondicion.sCondi and nCapa; otherwise it is written as element name plus
                    ' Abierta or Cerrada.
                    entrde = depoW.nTipo < 10
                    ' nDepo is treated as 1-based, while _miGrafo.Item is indexed from 0.
                    DEC = CType(_miGrafo.Item(depoW.nDepo - 1), clsGrafoEle).Texto
                    If entrde Then
                        DEC = DEC & " " & laCondicion.sCondi(depoW.nCondi) & " " & depoW.nCapa.ToString
                    Else
                        'orden de apertura
                        DEC = DEC & " " & IIf(depoW.nCondi = CONDILLAV.Abierta, "Abierta", "Cerrada")
                    End If
                    Select Case depoW.nTipo
                        ' The plain and the order-driven variant of each action are counted
                        ' together.
                        Case ACTFINAL.ArranqBomba, ACTFINAL.ArranqBombaOrden
                            nCARR = nCARR + 1
                            sCOND_C(nCARR, i) = DEC
                        Case ACTFINAL.ParadBomba, ACTFINAL.ParadBombaOrden
                            nDESC = nDESC + 1
                            sCOND_P(nDESC, i) = DEC
                        Case ACTFINAL.ParadBombaPV, ACTFINAL.ParadBombaPVorden
                            nEAS = nEAS + 1
                            sCOND_I(nEAS, i) = DEC
                    End Select
                Next

                ' Unused slots are padded with "---" so every condition cell has text.
                For uu As Integer = nCARR + 1 To MAXCONDI
                    sCOND_C(uu, i) = "---"
                Next uu
                For uu As Integer = nDESC + 1 To MAXCONDI
                    sCOND_P(uu, i) = "---"
                Next uu
                For uu As Integer = nEAS + 1 To MAXCONDI
                    sCOND_I(uu, i) = "---"
                Next uu
            End With
        Next

        fila = mitabla.NewRow
        fila(0) = "Bool. Arranque"

        For i As Integer = 1 To NCON
            With aCONDUC(i)
                ' sExpreBool(1) holds the start expression, (2) the stop expression and (3) the
                ' valley-stop expression; a blank expression is shown as "NINGUNA".
                DEC = IIf(.sExpreBool(1).Trim = "", "NINGUNA", .sExpreBool(1).Trim)
            End With
            fila(i) = DEC
        Next
        mitabla.Rows.Add(fila)

        ' Condition rows follow slot order, which is the order the conditions appear in
        ' misCondiciones.
        For cc As Integer = 1 To MAXCONDI
            fila = mitabla.NewRow
            fila(0) = "Cond. Arranque  " & cc.ToString

            For i As Integer = 1 To NCON
                fila(i) = sCOND_C(cc, i)
            Next
            mitabla.Rows.Add(fila)
        Next

        mitabla.Rows.Add(mitabla.NewRow)

        'PARADA 2
        fila = mitabla.NewRow
        fila(0) = "Bool. Parada"

        For i As Integer = 1 To NCON
            With aCONDUC(i)
                DEC = IIf(.sExpreBool(2).Trim = "", "NINGUNA", .sExpreBool(2).Trim)
            End With
            fila(i) = DEC
        Next
        mitabla.Rows.Add(fila)

        For cc As Integer = 1 To MAXCONDI
            fila = mitabla.NewRow
            fila(0) = "Cond. Parada  " & cc.ToString

            For i As Integer = 1 To NCON
                fila(i) = sCOND_P(cc, i)
            Next
            mitabla.Rows.Add(fila)
        Next

        mitabla.Rows.Add(mitabla.NewRow)

        'PARADA 3
        fila = mitabla.NewRow
        fila(0) = "Bool. Par. Valle"

        For i As Integer = 1 To NCON
            With aCONDUC(i)
                DEC = IIf(.sExpreBool(3).Trim = "", "NINGUNA", .sExpreBool(3).Trim)
            End With
            fila(i) = DEC
        Next
        mitabla.Rows.Add(fila)

        For cc As Integer = 1 To MAXCONDI
            fila = mitabla.NewRow
            fila(0) = "Cond. Par. Valle  " & cc.ToString

            For i As Integer = 1 To NCON
                fila(i) = sCOND_I(cc, i)
            Next
            mitabla.Rows.Add(fila)
        Next

        mitabla.Rows.Add(mitabla.NewRow)

        'comienza la tubería
        fila = mitabla.NewRow
        ' This group lists the pipe data read from each conduit's settings.
        fila(0) = "TUBERÍA"
        mitabla.Rows.Add(fila)

        'longitud
        fila = mitabla.NewRow
        fila(0) = "Longitud (m)"

        For i As Integer = 1 To NCON
            With aCONDUC(i)
                fila(i) = .Variable(CONDPOS.Longitud).ToString
            End With
        Next
        mitabla.Rows.Add(fila)

        'longitud equivalente
        fila = mitabla.NewRow
        fila(0) = "Longitud equivalente (m)"

        For i As Integer = 1 To NCON
            With aCONDUC(i)
                fila(i) = .Variable(CONDPOS.Long_Equival).ToString
            End With
        Next
        mitabla.Rows.Add(fila)

        'material
        fila = mitabla.NewRow
        fila(0) = "Material"

        For i As Integer = 1 To NCON
            With aCONDUC(i)
                fila(i) = .sMaterial
            End With
        Next
        mitabla.Rows.Add(fila)

        'diametro
        fila = mitabla.NewRow
        fila(0) = "Diámetro (mm)"

        For i As Integer = 1 To NCON
            With aCONDUC(i)

                fila(i) = .Variable(CONDPOS.Diametro).ToString
            End With
        Next
        mitabla.Rows.Add(fila)

        'presión de trabajo
        fila = mitabla.NewRow
        fila(0) = "Presión de trabajo (kg/cm2)"

        For i As Integer = 1 To NCON
            With aCONDUC(i)
                fila(i) = .sPresion
            End With
        Next
        mitabla.Rows.Add(fila)

        mitabla.Rows.Add(mitabla.NewRow)
        'cabecera de cálculo
        fila = mitabla.NewRow
        fila(0) = "CÁLCULOS"
        mitabla.Rows.Add(fila)


        'cota inic
        fila = mitabla.NewRow
        fila(0) = "Cota inicial (m s.n.m.)"
        For i As Integer = 1 To NCON
            With aCONDUC(i)
                ' COTA is indexed by node order number through CONARCO, not by conduit; the end
                ' elevations come from the Salida and Entrada nodes.
                fila(i) = COTA(CONARCO(.Orden, SAENT.Salida)).ToString
            End With
        Next
        mitabla.Rows.Add(fila)

        'cota final
        fila = mitabla.NewRow
        fila(0) = "Cota final (m s.n.m.)"
        For i As Integer = 1 To NCON
            With aCONDUC(i)
                fila(i) = COTA(CONARCO(.Orden, SAENT.Entrada)).ToString
            End With
        Next
        mitabla.Rows.Add(fila)


        'diferencia de cota
        fila = mitabla.NewRow
        fila(0) = "Diferencia de cota (m s.n.m.)"
        For i As Integer = 1 To NCON
            ' ALTGEO, like VELE, PCE and ALTMAN below, is indexed by conduit 1..NCON in parallel
            ' with aCONDUC.
            fila(i) = ALTGEO(i).ToString
        Next
        mitabla.Rows.Add(fila)

        '****************************************
        'caudal impuesto
        fila = mitabla.NewRow
        fila(0) = "Caudal impuesto (m3/h)"

        For i As Integer = 1 To NCON
            With aCONDUC(i)
                ' The value -9999 marks a conduit with no imposed flow, which is shown as "---".
                If .Variable(CONDPOS.Qimpo) <> -9999.0F Then
                    DEC = .Variable(CONDPOS.Qimpo).ToString
                Else
                    DEC = "---"
                End If
            End With
            fila(i) = DEC
        Next
        mitabla.Rows.Add(fila)

        'caudal mínimo velocidad 0.3
        fila = mitabla.NewRow
        fila(0) = "Caudal Mín. V=0.3 m/s (m3/h)"

        For i As Integer = 1 To NCON

            ' The first index of QEXTCON selects the reference flow kind and the second selects
            ' the conduit.
            fila(i) = QEXTCON(QREFCONDU.MinimoVelo, i).ToString
        Next
        mitabla.Rows.Add(fila)

        'caudal máximo velocidad 2.5
        fila = mitabla.NewRow
        fila(0) = "Caudal Max. V=2.5 m/s (m3/h)"

        For i As Integer = 1 To NCON
            fila(i) = QEXTCON(QREFCONDU.MaximoVelo, i).ToString
        Next
        mitabla.Rows.Add(fila)

        'max gravedad
        fila = mitabla.NewRow
        fila(0) = "Caudal Max. gravedad (m3/h)"

        For i As Integer = 1 To NCON
            With aCONDUC(i)
                ' The gravity-only rows, meaning this one and the two entry and exit pressure
                ' rows, show "---" for impulsion conduits.
                If .Variable(CONDPOS.Tipo_Gravedad_Impul) = TIPOCONDU.IMPULSION Then
                    DEC = "---"
                Else
                    DEC = QGRAV(i).ToString
                End If
            End With
            fila(i) = DEC
        Next
        mitabla.Rows.Add(fila)

        'velocidad
        fila = mitabla.NewRow
        fila(0) = "Velocidad (m/s)"
        For i As Integer = 1 To NCON
            fila(i) = VELE(i).ToString
        Next
        mitabla.Rows.Add(fila)

        'presión de entrada en conducciones por gravedad
        fila = mitabla.NewRow
        fila(0) = "Pres. Ent. C. Grav. (m)"

        For i As Integer = 1 To NCON
            With aCONDUC(i)
                If .Variable(CONDPOS.Tipo_Gravedad_Impul) = TIPOCONDU.IMPULSION Then
                    DEC = "---"
                Else
                    DEC = ALMENCON(i).ToString
                End If
            End With
            fila(i) = DEC
        Next
        mitabla.Rows.Add(fila)


        fila = mitabla.NewRow
        fila(0) = "Pres. Sal. C. Grav. (m)"

        For i As Integer = 1 To NCON
            With aCONDUC(i)
                If .Variable(CONDPOS.Tipo_Gravedad_Impul) = TIPOCONDU.IMPULSION Then
                    DEC = "---"
                Else
                    DEC = ALMSACON(i).ToString
                End If
            End With
            fila(i) = DEC
        Next
        mitabla.Rows.Add(fila)


        fila = mitabla.NewRow
        fila(0) = "Pérdidas de carga (m)"
        For i As Integer = 1 To NCON
            fila(i) = PCE(i).ToString
        Next
        mitabla.Rows.Add(fila)


        fila = mitabla.NewRow
        fila(0) = "Carga (m)"
        For i As Integer = 1 To NCON
            fila(i) = ALTMAN(i).ToString
        Next
        mitabla.Rows.Add(fila)

        'tamaños de las columnas
        Dim anchoCol() As Integer = {0, 9, 30, 46, 53}
        Dim miForm As frmGridDesdeTabla
        ' The form receives the table together with the shifted conduit names, the notes and a
        ' fixed 8.25-point font.
        miForm = New frmGridDesdeTabla("RESULTADOS DE LAS CONDUCCIONES", mitabla, anchoCol, aCONDUC_R, "", New List(Of String), esasNotas_RTF, New System.Drawing.Font("Microsoft Sans Serif", 8.25!))
        ' The dialog result is ignored; the form is closed and disposed whichever way the user
        ' leaves it.
        If miForm.ShowDialog() = Windows.Forms.DialogResult.OK Then
        End If
        Call miForm.Close()
        miForm.Dispose()
    End Sub


#End Region


End Module
