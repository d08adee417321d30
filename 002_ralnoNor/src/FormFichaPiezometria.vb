''' <summary>
''' Shows and edits the situation code of one measurement row in table IPA2, identified by the
''' sheet, octant, intake and date given to the constructor. On load, a query joins IPA2 with the
''' IPA_SITUACI and IPA_MIDE lookup tables and fills Dataset1 with the result. rellena_formulario
''' then copies that result into the text boxes and turns the situation description into a ComboBox1
''' index. Button1 turns the chosen index back into a situation code, writes it with an UPDATE for
''' the same key, hides the form and leaves the chosen text in situacion. Button2 disposes the form
''' without saving. Both database steps borrow the shared connection from funDeclara.
''' </summary>
Public Class FormFichaPiezometria
    ''' <summary>
    ''' Holds the query result in table "medidas". It is created only in the Load handler, so
    ''' rellena_formulario needs Load to have passed the connection check first.
    ''' </summary>
    Dim Dataset1 As DataSet
    Public hoja As String
    Public octante As String
    Public toma As String
    Public fecha As DateTime
    ''' <summary>
    ''' Set only after a successful UPDATE, to the text of the chosen ComboBox1 item. It keeps its
    ''' previous value if the form is closed with Button2 or the save throws.
    ''' </summary>
    Public situacion As String

    ''' <summary>
    ''' Only stores the record key. No data is read until the Load event, which uses these four
    ''' values in its WHERE clause.
    ''' </summary>
    Public Sub New(ByVal mhoja As String, ByVal moctante As String, ByVal mtoma As String, ByVal mfecha As DateTime)

        ' Llamada necesaria para el diseñador.
        InitializeComponent()
        hoja = mhoja
        octante = moctante
        toma = mtoma
        fecha = mfecha
    End Sub

    ''' <summary>
    ''' Each row overwrites the same controls, so when the query returns several rows the last one
    ''' is what is shown. With no rows, the controls keep their designer values.
    ''' </summary>
    Public Sub rellena_formulario()
        Dim row As DataRow
        Dim j As String
        ' añadir datos al formulario
        For Each row In Dataset1.Tables("medidas").Rows
            ' datos de cada tramo
            txtDatos_0.Text = row.Item(0).ToString 'código
            txtDatos_1.Text = row.Item(1).ToString 'sub-código
            txtDatos_2.Text = row.Item(2).ToString 'código de la medida
            ' Column 4 is IPA_SITUACI.DESCRI, the situation description, because the item indexes
            ' follow the column order of the SELECT in the Load handler.
            j = row.Item(4).ToString
            ' The Contains tests run in a fixed order so that a longer description is matched
            ' before a shorter one inside it. "posiblemente afectada por bombeo próximo" also
            ' contains "afectada por bombeo próximo", so it is tested first and yields 13 rather
            ' than 1. The same holds for the "facil." levels before plain "nivel", for "ya
            ' finalizados" before the plain pump-affected spring, and for "registro minas" before
            ' plain "aforo en pozo".
            If (j.ToLower.Contains("desconocido")) Then
                ComboBox1.SelectedIndex = 0
            Else
                If (j.ToLower.Contains("posiblemente afectada por bombeo próximo")) Then
                    ComboBox1.SelectedIndex = 13
                Else
                    If (j.ToLower.Contains("afectada por bombeo próximo")) Then
                        ComboBox1.SelectedIndex = 1
                    Else
                        If (j.ToLower.Contains("obra cegada")) Then
                            ComboBox1.SelectedIndex = 2
                        Else
                            If (j.ToLower.Contains("facil. nivel estático")) Then
                                ComboBox1.SelectedIndex = 6
                            Else
                                If (j.ToLower.Contains("facil. nivel dinámico")) Then
                                    ComboBox1.SelectedIndex = 7
                                Else
                                    If (j.ToLower.Contains("nivel dinámico")) Then
                                        ComboBox1.SelectedIndex = 3
                                    Else
                                        If (j.ToLower.Contains("nivel estático")) Then
                                            ComboBox1.SelectedIndex = 4
                                        Else
                                            If (j.ToLower.Contains("obra seca (nivel piezométrico por debajo de la profundidad de captación)")) Then
                                                ComboBox1.SelectedIndex = 5
                                            Else
                                                If (j.ToLower.Contains("aforo en manantial no afectado")) Then
                                                    ComboBox1.SelectedIndex = 8
                                                Else
                                                    If (j.ToLower.Contains("aforo en manantial afectado por bombeos ya finalizados")) Then
                                                        ComboBox1.SelectedIndex = 10
                                                    Else
                                                        If (j.ToLower.Contains("aforo en manantial afectado por bombeos")) Then
                                                            ComboBox1.SelectedIndex = 9
                                                        Else
                                                            If (j.ToLower.Contains("así figura en los datos facilitados por telecom")) Then
                                                                ComboBox1.SelectedIndex = 11
                                                            Else
                                                                ' Tested after "aforo en manantial no afectado", so
                                                                ' that spring description keeps index 8 instead of
                                                                ' falling into 12.
                                                                If (j.ToLower.Contains("no afectado")) Then
                                                                    ComboBox1.SelectedIndex = 12
                                                                Else
                                                                    ' aforo en pozo Registro Minas
                                                                    If (j.ToLower.Contains("aforo en pozo registro minas")) Then
                                                                        ComboBox1.SelectedIndex = 14
                                                                    Else
                                                                        ' aforo en pozo 
                                                                        If (j.ToLower.Contains("aforo en pozo")) Then
                                                                            ComboBox1.SelectedIndex = 15
                                                                        Else
                                                                            ' caudal de funcionamiento de pozo en explotación
                                                                            If (j.ToLower.Contains("caudal de funcionamiento de pozo en explotación")) Then
                                                                                ComboBox1.SelectedIndex = 16
                                                                            Else
                                                                                'en recuperación
                                                                                If (j.ToLower.Contains("en recuperación")) Then
                                                                                    ComboBox1.SelectedIndex = 17
                                                                                Else
                                                                                    ' nivel surgente
                                                                                    If (j.ToLower.Contains("nivel surgente")) Then
                                                                                        ComboBox1.SelectedIndex = 18
                                                                                    Else
                                                                                        ' medida estimada
                                                                                        If (j.ToLower.Contains("medida estimada")) Then
                                                                                            ' If no phrase matches, SelectedIndex is left as it
                                                                                            ' was, and Button1 will save whatever the combo then
                                                                                            ' holds.
                                                                                            ComboBox1.SelectedIndex = 19
                                                                                        End If
                                                                                    End If
                                                                                End If
                                                                            End If
                                                                        End If
                                                                    End If
                                                                End If
                                                            End If
                                                        End If
                                                    End If
                                                End If
                                            End If
                                        End If
                                    End If
                                End If
                            End If
                        End If
                    End If
                End If
            End If
            ' Column 5 is IPA_MIDE.DESCRI and only fills a text box. Button1 never writes the
            ' measurement type back.
            txtDatos_3.Text = row.Item(3).ToString 'fecha
            txtDatos_4.Text = row.Item(5).ToString 'descripción de la medida
            txtDatos_5.Text = row.Item(6).ToString 'profundidad
            txtDatos_6.Text = row.Item(7).ToString 'tiempo desde el bombeo
            txtDatos_7.Text = row.Item(8).ToString 'codpro
        Next
    End Sub

    ''' <summary>
    ''' The index-to-code table below must stay the inverse of the mapping in rellena_formulario and
    ''' match the item order of ComboBox1. For example, a description containing "obra cegada" loads
    ''' as index 2 and saves back as "C".
    ''' </summary>
    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click
        Dim j, mensaje As String
        Dim conexionBD As OleDb.OleDbConnection
        Dim generaSentencia As OleDb.OleDbCommand

        ' obtener el código para la situación
        Select Case ComboBox1.SelectedIndex
            Case 0
                j = "99"
            Case 1
                j = "A"
            Case 2
                j = "C"
            Case 3
                j = "D"
            Case 4
                j = "E"
            Case 5
                j = "F"
            Case 6
                j = "G"
            Case 7
                j = "H"
            Case 8
                j = "M1"
            Case 9
                j = "M2"
            Case 10
                j = "M3"
            Case 11
                j = "N"
            Case 12
                j = "NA"
            Case 13
                j = "P"
            Case 14
                j = "P1"
            Case 15
                j = "P2"
            Case 16
                j = "P3"
            Case 17
                j = "R"
            Case 18
                j = "S"
            Case 19
                j = "X"
            ' Covers -1 (nothing selected) and any index past 19, so an unset combo saves the same
            ' "99" as index 0.
            Case Else
                j = "99"
        End Select
        ' mensaje
        mensaje = "UPDATE IPA2 SET SITUACION = ? WHERE     (IPA2.C_HOJA = ?) AND (IPA2.C_OCT = ?) AND (IPA2.C_TOMA = ?) AND (IPA2.FECHA = '" + fecha.ToString + "')"

        ' IR a acceso a base de datos 
        If Not (funDeclara.controlConexionBD()) Then
            ' Without a usable connection the form stays open and nothing is written.
            Exit Sub
        Else
            ' inicializar conexionBD
            With Me
                ' ficha
                Dim QUEBDD As String = funDeclara.miConexionBD.CadenaConexion
                conexionBD = funDeclara.miConexionBD.Conexion
            End With
            ' establecer command
            generaSentencia = New OleDb.OleDbCommand
            'Y definir el comando 

            With generaSentencia
                .Connection = conexionBD
                ' The date is not a parameter but the text of fecha.ToString inside quotes, built
                ' the same way as in the Load query. The update therefore targets the row the form
                ' loaded as long as both run under the same culture settings.
                .CommandText = mensaje
                .CommandType = CommandType.Text
                ' OleDb binds "?" markers by position, not by name, so these four Add calls must
                ' follow the order of the markers in mensaje: situation code first, then sheet,
                ' octant and intake.
                .Parameters.AddWithValue("?", j.ToString)
                ' A Nothing key part is sent as an empty string, which only matches rows whose
                ' stored value is empty.
                .Parameters.AddWithValue("?", If(hoja, String.Empty))
                .Parameters.AddWithValue("?", If(octante, String.Empty))
                .Parameters.AddWithValue("?", If(toma, String.Empty))
            End With
            Try
                ' Opens the connection object shared through funDeclara, and the Finally below
                ' closes it again, so it has to be closed on entry here.
                conexionBD.Open()
                ' ahora insertar el registro
                generaSentencia.ExecuteNonQuery()
                ' Reached only if ExecuteNonQuery did not throw. An exception skips this line and
                ' the Hide, after Finally has closed the connection.
                situacion = Convert.ToString(ComboBox1.SelectedItem)
            Finally
                conexionBD.Close()
            End Try
            ' Hiding rather than disposing keeps the instance and its situacion field available to
            ' whoever showed the form.
            Me.Hide()
        End If


    End Sub

    Private Sub Button2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button2.Click
        ' The form is disposed without any UPDATE, so situacion keeps its previous value.
        Me.Dispose()
    End Sub

    Private Sub FormFichaPiezometria_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' rellenar formulario con los datos suministrados
        Dim conexionBD As OleDb.OleDbConnection
        Dim generaSentencia As OleDb.OleDbCommand
        Dim sqlDataAdapter1 As OleDb.OleDbDataAdapter

        ' IR a acceso a base de datos 
        If Not (funDeclara.controlConexionBD()) Then
            ' Leaves Dataset1 unset and the controls at their designer values.
            Exit Sub
        Else
            ' inicializar conexionBD
            With Me
                ' ficha
                Dim QUEBDD As String = funDeclara.miConexionBD.CadenaConexion
                conexionBD = funDeclara.miConexionBD.Conexion
            End With
            ' establecer command
            generaSentencia = New OleDb.OleDbCommand

            'consultar el registro
            With generaSentencia
                .Connection = conexionBD
                ' The inner joins drop any IPA2 row whose SITUACION or MIDE has no entry in its
                ' lookup table, so such a record shows nothing. Only sheet, octant and intake are
                ' parameters, and the date is embedded as text the same way Button1 does it.
                .CommandText = "SELECT IPA2.C_HOJA, IPA2.C_OCT, IPA2.C_TOMA,IPA2.FECHA, IPA_SITUACI.DESCRI,IPA_MIDE.DESCRI , IPA2.PNP ,IPA2.TR, IPA2.COD_PROYECTO   FROM (IPA2 INNER JOIN IPA_SITUACI ON IPA2.SITUACION = IPA_SITUACI.C) INNER JOIN IPA_MIDE ON IPA2.MIDE = IPA_MIDE.C WHERE     (IPA2.C_HOJA = ?) AND (IPA2.C_OCT = ?) AND (IPA2.C_TOMA = ?) AND (IPA2.FECHA = '" & fecha.ToString & "')ORDER BY IPA2.FECHA"
                .CommandType = CommandType.Text
                .Parameters.AddWithValue("?", If(hoja, String.Empty))
                .Parameters.AddWithValue("?", If(octante, String.Empty))
                .Parameters.AddWithValue("?", If(toma, String.Empty))
            End With

            ' Fill opens the connection itself when it is closed and closes it again afterwards,
            ' so no explicit Open is needed here.
            sqlDataAdapter1 = New OleDb.OleDbDataAdapter(generaSentencia)
            Dataset1 = New DataSet 'el dataset donde se guardan los datos conseguidos con la consulta

            ' rellenar el dataset en la tabla "medidas"
            sqlDataAdapter1.Fill(Me.Dataset1, "medidas")
            ' rellena el formulario
            rellena_formulario()
            ' Closes the shared connection in case it was already open before Fill, since Fill
            ' leaves an already open connection open.
            conexionBD.Close()
        End If


    End Sub
End Class
