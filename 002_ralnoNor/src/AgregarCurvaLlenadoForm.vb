' Collects the details of a new filling curve for one aquifer and saves them to an Access file as
' one row in the INFO table plus a new table of curve points. The constructor takes the grid, its
' data set and the curve type from the parent form. Load pre-fills the aquifer code and name and
' three piezometer parts parsed from a grid column name, and Button3 lets the user pick those
' parts instead. Button1 checks the fields, writes the INFO row, builds the new table's column
' list for the curve type, then calls Rellena_tabla_access to copy the sorted source rows into it.
' The curve type set at construction decides the table layout, the TIPO_TABLA label and which
' source columns are copied.
Imports funDeclara
Imports funGene.funADO

Public Class AgregarCurvaLlenadoForm
    ''' <summary>
    ''' Supplies the code and name shown in the title and text boxes and passed to the piezometer
    ''' picker.
    ''' </summary>
    Private c_acu As codigoConNombre
    ''' <summary>
    ''' Expected to be 0, 1 or 2; only 1 uses the multi-column layout, while 0 and 2 share the
    ''' two-column one.
    ''' </summary>
    Private mitipocurva As Integer = 0
    ''' <summary>
    ''' Its column names are parsed in Load and, for type 1, become the new table's column names.
    ''' </summary>
    Private midatagridview As DataGridView
    ''' <summary>
    ''' Must hold a table named "latabla", or no curve points are written.
    ''' </summary>
    Private midataset As DataSet

    ''' <summary>
    ''' The parent must be a TablaCurvaLlenadoManualForm, otherwise CType throws
    ''' InvalidCastException before the form is shown.
    ''' </summary>
    Sub New(ByVal mi_acu As codigoConNombre, ByVal mipadre As Form, ByVal tipopadr As Short)

        ' Llamada necesaria para el Diseñador.
        InitializeComponent()

        ' Agregue cualquier inicialización después de la llamada a InitializeComponent().
        c_acu = mi_acu
        ' The parent is the filling-curve table whose grid and data set are saved.
        midatagridview = CType(mipadre, TablaCurvaLlenadoManualForm).DataGridView1
        midataset = CType(mipadre, TablaCurvaLlenadoManualForm).midataset
        mitipocurva = tipopadr

    End Sub

    ''' <summary>
    ''' Walks the control tree depth-first and returns False at the first TextBox or Label leaf with
    ''' empty text; containers only recurse, and other leaf controls always pass.
    ''' </summary>
    Private Shared Function DaButi(ByVal c As Control) As Boolean
        If c.Controls.Count > 0 Then
            For Each cs As Control In c.Controls
                If DaButi(cs) = False Then
                    Return False
                End If
            Next
        Else
            If TypeOf c Is TextBox Or TypeOf c Is Label Then
                If c.Text = "" Then
                    Return False
                End If
            End If
        End If

        Return True
    End Function

    ''' <summary>
    ''' Loads the target table into dtavg, adds a starting row, appends rows from the "latabla"
    ''' table in sorted order without consecutive duplicate keys, then saves only the added rows.
    ''' </summary>
    Private Shared Sub Rellena_tabla_access(ByVal cnn As OleDb.OleDbConnection, ByVal miquery As String, ByVal Ds As DataSet, ByVal npl As Single, ByVal tipocurva As Integer)
        With cnn
            If .State <> ConnectionState.Open Then
                .Open()
            End If
        End With

        Try
            Dim myquery As String
            myquery = miquery
            Dim da As New OleDb.OleDbDataAdapter(myquery, cnn)
            Dim cb As New OleDb.OleDbCommandBuilder(da)
            da.MissingSchemaAction = MissingSchemaAction.AddWithKey
            da.MissingMappingAction = MissingMappingAction.Passthrough
            ' The command builder derives the INSERT from the SELECT, so Update below inserts each
            ' row added to dtavg.
            da.InsertCommand = cb.GetInsertCommand()


            If Ds.Tables("latabla") Is Nothing = False Then
                Dim dtavg As New DataTable
                ' Filling first gives dtavg the target table's columns in order, so the rows built
                ' below are indexed by position.
                da.Fill(dtavg)
                Dim dt2 As DataTable
                dt2 = Ds.Tables("latabla")
                Dim dv1 As DataView
                dv1 = New DataView(dt2)
                ' The sort column is the one copied into the key column 0, so equal keys end up
                ' next to each other for the duplicate check.
                If tipocurva = 1 Then
                    dv1.Sort = dt2.Columns(3).ColumnName
                Else
                    dv1.Sort = dt2.Columns(0).ColumnName
                End If
                'anhadir fila nueva
                Dim rw1 As DataRow
                ' The starting row always has 0 in column 0 and the NPL value in column 1.
                rw1 = dtavg.NewRow()
                rw1(0) = 0
                rw1(1) = npl
                dtavg.Rows.Add(rw1)

                If tipocurva = 1 Then
                    For Each r As DataRow In dv1.ToTable().Rows
                        With r.Table
                            Dim i As Integer = .Columns.Count
                            Dim contin As Boolean = False
                            ' Every odd-numbered column from 5 on must be set for the row to be
                            ' kept. With 8 columns, columns 5 and 7 are read and both count. With
                            ' fewer than 6 columns the loop never runs and every row is skipped.
                            For j As Integer = 5 To i - 1 Step 2
                                ' An empty or False value stops the scan and drops the row; text
                                ' that CBool cannot convert throws into the catch below.
                                If Not r(j).ToString = "" Then
                                    If CBool(r(j)) Then
                                        contin = True
                                    Else
                                        contin = False
                                        Exit For
                                    End If
                                Else
                                    contin = False
                                    Exit For
                                End If
                            Next

                            If contin Then
                                Dim rw As DataRow
                                rw = dtavg.NewRow()
                                ' With 8 source columns the row is r(3), r(4), r(6): column 3
                                ' becomes the key and every second column from 4 fills columns 1,
                                ' 2 and so on, matching the columns created in Button1_Click.
                                rw(0) = r(3)
                                Dim x As Integer = 1
                                For q As Integer = 4 To i - 1 Step 2
                                    rw(x) = r(q)
                                    x += 1
                                Next
                                Dim lultimafila As DataRow
                                lultimafila = dtavg.Rows(dtavg.Rows.Count - 1)
                                ' Only the last added row is compared, which works because the
                                ' rows are sorted. Keys 0, 5, 5, 7 add rows with keys 5 and 7,
                                ' since the starting row already holds 0.
                                If Not Object.Equals(rw(0), lultimafila(0)) Then
                                    dtavg.Rows.Add(rw)
                                End If
                            End If
                        End With
                    Next
                Else
                    For Each r As DataRow In dv1.ToTable().Rows
                        Dim rw As DataRow
                        rw = dtavg.NewRow()
                        rw(0) = r(0)
                        rw(1) = r(1)

                        Dim lultimafila As DataRow
                        lultimafila = dtavg.Rows(dtavg.Rows.Count - 1)
                        If Not Object.Equals(rw(0), lultimafila(0)) Then
                            dtavg.Rows.Add(rw)
                        End If
                    Next
                End If

                ' Inserts every row added above, the starting row included, in one Update call.
                da.Update(dtavg)

                'cerrar
                dtavg.Dispose()
                da.Dispose()
                cb.Dispose()
                cnn.Dispose()
            End If

        Catch ex As Exception
            ' The message is shown, then the exception is rethrown, so Button1_Click reports it
            ' again.
            MessageBox.Show(ex.Message)
            Throw
        End Try

    End Sub

    Private Sub AgregarCurvaLlenadoForm_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load

        'el nombre del acuifero
        Me.Text = Me.Text & " para el acuífero " & c_acu.nombre
        TextBox8.Text = c_acu.codigo
        TextBox1.Text = c_acu.nombre

        ' For a column named "A_B_C_x", the boxes get "A", "B" and "C". With fewer than three
        ' underscores a Substring call throws, and the empty catch leaves the boxes filled so far.
        Try
            'Buscamos el punto_principal que le corresponde:
            Dim apunta As String
            apunta = midatagridview.Columns(4).Name
            Dim cadena As String
            Dim busk As Integer
            busk = apunta.IndexOf("_")
            cadena = apunta.Substring(0, busk)
            TextBox3.Text = cadena
            cadena = apunta.Substring(busk + 1, apunta.IndexOf("_", busk + 1) - (busk + 1))
            TextBox4.Text = cadena
            busk = apunta.IndexOf("_", busk + 1)
            cadena = apunta.Substring(busk + 1, apunta.IndexOf("_", busk + 1) - (busk + 1))
            TextBox5.Text = cadena

        Catch ex As Exception

        End Try
    End Sub

    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click

        Try

            'comprobar la integridad:

            If Not DaButi(Me) Then

                MessageBox.Show("Por favor esfecifique todos los parámetros para poder continuar", "Atención", MessageBoxButtons.OK, MessageBoxIcon.Error)
                Exit Sub
            End If

            ' Brackets are refused because the name is later wrapped in [ ] inside the CREATE and
            ' SELECT text.
            If TextBox7.Text.IndexOfAny(New Char() {"["c, "]"c}) >= 0 Then
                MessageBox.Show("El nombre de la tabla de llenado no puede contener corchetes.", "Atención", MessageBoxButtons.OK, MessageBoxIcon.Error)
                Exit Sub
            End If


            'abre el archivo
            Dim cadena_conex As String
            Dim archi As String
            archi = oArchiLlena.NombreCompleto
            ' Uses the Jet 4.0 OLE DB provider on the file named by oArchiLlena.NombreCompleto.
            cadena_conex = "Provider = Microsoft.JET.OLEDB.4.0;Data Source = " & archi & ";"
            Dim cnx As OleDb.OleDbConnection

            cnx = openConnection(cadena_conex, 2S)

            Dim myqueryalt As String
            myqueryalt = "select * from INFO "
            Dim cmd As OleDb.OleDbDataAdapter
            cmd = New OleDb.OleDbDataAdapter(myqueryalt, cnx)
            Dim cbalt As OleDb.OleDbCommandBuilder
            cbalt = New OleDb.OleDbCommandBuilder(cmd)
            cmd.MissingSchemaAction = MissingSchemaAction.AddWithKey
            cmd.MissingMappingAction = MissingMappingAction.Passthrough
            ' The INFO adapter is used only to append one row, so only an insert command is
            ' generated.
            cmd.InsertCommand = cbalt.GetInsertCommand()

            Dim milista As DataTable
            milista = New DataTable

            cmd.Fill(milista)

            Dim rw As DataRow
            rw = milista.NewRow()
            Dim n_camp As Integer = 0

            ' If a number fails to convert or a column is missing, everything is disposed and the
            ' method exits before any write.
            Try
                rw("ACUIFERO") = TextBox1.Text
                rw("C_ACU") = TextBox8.Text
                rw("REGION") = TextBox2.Text
                rw("PIEZOMETRO_HOJA") = TextBox3.Text
                rw("PIEZOMETRO_OCT") = TextBox4.Text
                rw("PIEZOMETRO_TOMA") = TextBox5.Text
                rw("NPL") = CSng(TextBox6.Text)
                rw("TABLA_LLENADO") = TextBox7.Text
                rw("RESERVA_MAX") = CSng(TextBox9.Text)
                ' Any other curve type leaves TIPO_TABLA unset in the new row.
                Select Case mitipocurva
                    Case 0
                        rw("TIPO_TABLA") = "Analítico"
                    Case 1
                        rw("TIPO_TABLA") = "Experimental"
                    Case 2
                        rw("TIPO_TABLA") = "Manual"
                End Select
            Catch ex As Exception
                MessageBox.Show("Por favor especifique correctamente todos los parámetros.", "Atención", MessageBoxButtons.OK, MessageBoxIcon.Error)
                milista.Dispose()
                cmd.Dispose()
                cbalt.Dispose()
                cnx.Dispose()
                Exit Sub
            End Try

            milista.Rows.Add(rw)

            ' The INFO row is saved here, before the curve table exists, so a failure in the steps
            ' below leaves it in place.
            cmd.Update(milista)
            cnx.Close()

            Dim strccampos As String
            strccampos = ""
            Dim mi_q As String
            Dim j As Integer
            Select Case mitipocurva
                Case 1
                    ' j is the index of the last grid column.
                    j = midatagridview.Columns.Count - 1

                    'j es la columna final...
                    ' vamos a generar la instrucción sql que permita crear la tabla donde se va a volcar todos los datos

                    n_camp = 0
                    With midatagridview
                        strccampos = "[" & .Columns(3).Name.ToString & "] real NULL"
                    End With
                    Dim nombre_orig As String
                    ' For an 8-column grid (j = 7) the table gets columns named after grid columns
                    ' 3, 4 and 6. Spaces become underscores in all but the first name.
                    For n_camp = 4 To j Step 2
                        nombre_orig = midatagridview.Columns(n_camp).Name.ToString
                        nombre_orig = nombre_orig.Replace(" ", "_")
                        strccampos = strccampos & ",[" & nombre_orig & "] real NULL"
                    Next

                    creaTabla(cnx, TextBox7.Text, strccampos)

                    mi_q = "SELECT * FROM [" & TextBox7.Text & "] ;"

                    ' NPL is read back from the row, where it was already converted with CSng
                    ' above.
                    Rellena_tabla_access(cnx, mi_q, midataset, CSng(rw("NPL")), mitipocurva)
                Case 0, 2

                    ' Types 0 and 2 always get these two fixed columns, filled from source columns
                    ' 0 and 1.
                    strccampos = "[RESERVA_hm³] real NULL" & "," & "[NPIEZOMETRO_msnm] real NULL"
                    creaTabla(cnx, TextBox7.Text, strccampos)

                    Dim mi_q2 As String
                    mi_q2 = "SELECT * FROM [" & TextBox7.Text & "] ;"

                    Rellena_tabla_access(cnx, mi_q2, midataset, CSng(rw("NPL")), mitipocurva)
            End Select


            milista.Dispose()
            cmd.Dispose()
            cbalt.Dispose()
            cnx.Dispose()
            ' The form is closed only after a successful save. On an exception it stays open with
            ' the error shown.
            Me.Dispose()

        Catch ex As Exception
            MessageBox.Show("ERROR:" & ControlChars.Lf & ex.ToString, "Error en el proceso de guardado", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try

    End Sub

    Private Sub Button2_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles Button2.Click
        ' Closes the form without writing anything.
        Me.Dispose()
    End Sub

    Private Sub Button3_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles Button3.Click
        ' The same object is passed to the dialog and read back after ShowDialog returns, so
        ' whatever it holds then fills the three boxes.
        Dim mipunto As New funHidro.clsPuntoDalronia
        Dim formulario As New FormPiezometros(c_acu.codigo, mipunto)
        formulario.Text = "Piezómetros disponibles del Acuífero " & c_acu.codigo & " - " & c_acu.nombre
        formulario.isVisor = True
        formulario.ShowDialog()

        TextBox3.Text = mipunto.Hoja
        TextBox4.Text = mipunto.Octante
        TextBox5.Text = mipunto.Punto

        If TextBox3.Text = Nothing Or TextBox3.Text = "" Then
            'el usuario no rellena y se sale
            Exit Sub
        End If
    End Sub
End Class
