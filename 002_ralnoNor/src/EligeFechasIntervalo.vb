' Dialog that averages z minus pnp for the point keyed by hoja, octante and toma over consecutive
' date windows. The accept button splits the picked range into windows of the chosen day count and
' queries the database once per window. It adds one row to datatableresultado for each window that
' had readings, then hides itself so the caller can read that table. The cancel button disposes
' the form instead.
Imports ralnoNor.funAcaro

Public Class EligeFechasIntervalo
    Public hoja As String
    Public octante As String
    Public toma As String

    Public datatableresultado As Data.DataTable

    Public Sub New(ByVal mhoja As String, ByVal moctante As String, ByVal mtoma As String)

        ' Llamada necesaria para el diseñador.
        InitializeComponent()
        ' Agregue cualquier inicialización después de la llamada a InitializeComponent().
        hoja = mhoja
        octante = moctante
        toma = mtoma

    End Sub

    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click
        If DateTimePicker1.Value = DateTimePicker2.Value Then
            MessageBox.Show("Elija una fecha inicial y final válida", "Atención", MessageBoxButtons.OK, MessageBoxIcon.Information, MessageBoxDefaultButton.Button1)
            Exit Sub
        End If
        ' The table is created before the connection check, so a failed check leaves the caller an
        ' empty table with no columns.
        datatableresultado = New Data.DataTable

        If Not funDeclara.controlConexionBD() = True Then
            Exit Sub

        End If


        Dim Datafechainicial As Date = CType(DateTimePicker1.Value, Date)
        ' Each window spans the step plus one day, inclusive. For example, a start of 1 Jan with a
        ' step of 10 and an end of 25 Jan gives 1–11 Jan, then 12–22 Jan, then 23 Jan–2 Feb cut to
        ' 25 Jan.
        Dim datafechafinal As Date = Datafechainicial.AddDays(NumericUpDown1.Value)


        datatableresultado.Columns.Add("Fecha_inicio", GetType(Date))
        datatableresultado.Columns.Add("Fecha_fin", GetType(Date))
        datatableresultado.Columns.Add("Cota_principal", GetType(Single))
        datatableresultado.Columns.Add("Cota_secundaria", GetType(Single))
        './hacer consulta sql a la toma amarra las ipa del intervalo con las ipa en bloque y hace la media

        'CONSULTA DEFINITIVA
        'Recorrer Datafechainicial desde DateTimePicker1.Value hasta DateTimePicker2.Value
        While Datafechainicial <= DateTimePicker2.Value

            ' The last window is cut at the picked end date. If the start already lies past that
            ' date, the loop never runs and the table keeps only its columns.
            If datafechafinal > DateTimePicker2.Value Then

                datafechafinal = DateTimePicker2.Value
            End If

            ' Both date bounds are inclusive, so readings on a period's first or last day are
            ' counted. Single quotes in the keys are doubled.
            Dim consulta As String = "SELECT  [toma].[z]-[ipa2].[pnp] AS Expr1 " & " FROM TOMA INNER JOIN IPA2 ON (TOMA.C_TOMA = IPA2.C_TOMA) AND (TOMA.C_OCT = IPA2.C_OCT) AND (TOMA.C_HOJA = IPA2.C_HOJA)" & " WHERE (((TOMA.C_HOJA)='" & Replace(hoja, "'", "''") & "') AND ((TOMA.C_OCT)='" & Replace(octante, "'", "''") & "') AND ((TOMA.C_TOMA)='" & Replace(toma, "'", "''") & "') AND ((IPA2.FECHA)>='" & Datafechainicial.ToString & "' And (IPA2.FECHA)<='" & datafechafinal.ToString & "'));"


            Dim tablaresultado As DataSet = funAcaro.ejecutaSQL(consulta)

            Dim fila1 As Data.DataRow
            Dim contador As Integer = 0
            Dim mediapnp As Single = 0


            For Each fila1 In tablaresultado.Tables(0).Rows
                mediapnp = mediapnp + CSng(fila1(0))
                contador = contador + 1
            Next
            ' Windows with no readings add no row, so the dates in the table can have gaps.
            ' Cota_secundaria is never filled and stays null.
            If contador >= 1 Then
                mediapnp = mediapnp / contador
                Dim vainafinal As DataRow = datatableresultado.NewRow
                vainafinal(0) = Datafechainicial
                vainafinal(1) = datafechafinal
                vainafinal(2) = mediapnp
                datatableresultado.Rows.Add(vainafinal)
            Else
                mediapnp = Single.NaN
            End If

            Datafechainicial = datafechafinal.AddDays(1)
            datafechafinal = Datafechainicial.AddDays(NumericUpDown1.Value)

        End While

        Me.Hide()

    End Sub

    Private Sub Button2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button2.Click
        Me.Dispose()
    End Sub

End Class
