' Builds an analytic reserve-versus-elevation table for one aquifer and opens it in the manual
' filling-curve form. The constructor keeps the aquifer code, date range, boundary polygon and
' code/name pair. On load, these values set the title and area label. They are also passed back
' unchanged when Button3 returns to the first wizard step.
Imports brimeTec
Public Class ReservaAnaliticaForm

    Public C_acu As funDeclara.codigoConNombre

    Private limitepoli As brimeTec.clsShapePoligono
    Private codigoacu As String
    Private fechainicial, fechafinal As Date

    Public Sub New(codacu As String, fechaini As Date, fechafin As Date, limitepoli As clsShapePoligono, mi_acu As funDeclara.codigoConNombre)

        ' Llamada necesaria para el diseñador.
        InitializeComponent()

        ' Agregue cualquier inicialización después de la llamada a InitializeComponent().

        Me.C_acu = mi_acu
        Me.limitepoli = limitepoli
        Me.codigoacu = codacu
        Me.fechainicial = fechaini
        Me.fechafinal = fechafin

    End Sub

    Private Sub Button1_Click(sender As Object, e As EventArgs) Handles Button1.Click
        Try
            'Graficamos
            Dim tablita As New Data.DataTable
            tablita.TableName = "latabla"
            Dim columnareserva As New Data.DataColumn("Reserva(hm³)", GetType(Single))
            Dim columnacota As New Data.DataColumn("Cota(msnm)", GetType(Single))

            tablita.Columns.Add(columnareserva)
            tablita.Columns.Add(columnacota)

            'Declaramos mis variables en single(no se si int o singel por lo del calculo en las diferecnias d altura)
            Dim parametroAh As Single
            ' This ratio of two inputs goes to every reservanalitica call. A zero in
            ' LNumericUpDown4 makes the Decimal division throw, which lands in the Catch below.
            parametroAh = CType(Me.INumericUpDown5.Value / Me.LNumericUpDown4.Value, Single)


            ' Elevations step inclusively from hmNumericUpDown9 up to htNumericUpDown10. For
            ' example, hm=100, ht=110 and ih=5 give rows at 100, 105 and 110. CInt rounds
            ' fractional inputs first.
            For ia = CInt(Me.hmNumericUpDown9.Value) To CInt(Me.htNumericUpDown10.Value) Step CInt(Me.ihNumericUpDown8.Value)
                Dim bor As Single = matematica.reservanalitica(ia, Me.stNumericUpDown1.Value, Me.smNumericUpDown2.Value, parametroAh, Me.hmNumericUpDown9.Value, Me.htNumericUpDown10.Value, Me.sNumericUpDown3.Value)
                Dim fila As System.Data.DataRow
                fila = tablita.NewRow()
                ' The row is added empty and then filled through the last index. Column 0 holds
                ' the computed reserve and column 1 the elevation.
                tablita.Rows.Add(fila)
                tablita.Rows(tablita.Rows.Count - 1)(0) = bor
                tablita.Rows(tablita.Rows.Count - 1)(1) = ia
            Next
            ' The curve table opens as the wizard's manual branch opens its own.
            Call New TablaCurvaLlenadoManualForm(Me.C_acu, tablita).Show()
        Catch ex As Exception
            MessageBox.Show("Por favor revise los parámetros, es posible que haya alguno mal especificado.", "Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try

    End Sub

    Private Sub Button2_Click(sender As Object, e As EventArgs) Handles Button2.Click
        Me.Dispose()
    End Sub

    Private Sub Button3_Click(sender As Object, e As EventArgs) Handles Button3.Click
        ' The wizard gets back the same stored values, so it reopens for the same aquifer and
        ' dates before this form is disposed.
        Dim mi_asis1 As New AsistenteCurvaLlenado1(Me.codigoacu, Me.fechainicial, Me.fechafinal, Me.limitepoli, Me.C_acu)
        mi_asis1.Show()
        Me.Dispose()
    End Sub

    Private Sub ReservaAnaliticaForm_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        Me.Text += " para el acuífero " + Me.C_acu.codigo + " - " + Me.C_acu.nombre
        ' The area is read as m². Dividing by 10000, rounding, then dividing by 100 gives km² with
        ' two decimals, so 123456789 becomes 123.46.
        Me.LabelInfo.Text = "El area del acuífero es de " + ((Math.Round(Me.limitepoli.Area() / 10000)) / 100).ToString + " km²."

    End Sub

    Private Sub NumericUpDown_KeyPress(sender As Object, e As KeyPressEventArgs) Handles smNumericUpDown2.KeyPress, stNumericUpDown1.KeyPress, sNumericUpDown3.KeyPress, LNumericUpDown4.KeyPress, INumericUpDown5.KeyPress
        e = funGene.funValidaTeclas.limitaTeclas(sender, e, funGene.funValidaTeclas.RestriccionTeclas.Solo_numeros_decimal_menos, "")
    End Sub

End Class
