' Shows one groundwater point from the TOMA and IPA1 tables and lets the user change its
' piezometer classification. The point is picked by hoja, octante and toma, and only rows with
' TIPO 'b' or 'B' are used. The constructor stores those three keys. The Load handler uses them to
' query the database, fills Dataset1 and calls rellena_formulario to copy the columns into the
' controls. Button1 writes the ComboBox1 choice back to IPA1.P_TIPO and records its text in
' tipificado, while Button2 discards the form. Both database handlers need controlConexionBD to
' return True before they use the shared miConexionBD connection, and they close it afterwards.
Imports System.Data.OleDb
Public Class FormFichaPiezometro
    ''' <summary>
    ''' Only the Load handler fills this, so rellena_formulario must not run before Load.
    ''' </summary>
    Dim Dataset1 As DataSet
    Public hoja As String
    Public octante As String
    Public toma As String
    Dim tipo As String = "B"
    ''' <summary>
    ''' Button1 sets this to the text of the selected ComboBox1 item. It keeps its previous value
    ''' when the user cancels or nothing is selected.
    ''' </summary>
    Public tipificado As String

    ''' <summary>
    ''' The three keys become the positional parameters of both the SELECT and the UPDATE.
    ''' </summary>
    Public Sub New(ByVal mhoja As String, ByVal moctante As String, ByVal mtoma As String)

        InitializeComponent()
        hoja = mhoja
        octante = moctante
        toma = mtoma
    End Sub

    ''' <summary>
    ''' Columns are read by position, so their order must match the SELECT list exactly. For
    ''' example, column 5 is IPA_PIEZOMETRO.DESCRI and column 36 is TOMA.FECHACT. If several rows
    ''' match, each one overwrites the controls and the last row stays on screen. If no row matches,
    ''' the controls keep their designer values.
    ''' </summary>
    Public Sub rellena_formulario()
        ' Muestra los datos del punto de agua subterránea a visualizar
        '   ****** Datos toma ******
        Dim dRow As DataRow
        For Each dRow In Dataset1.Tables("Subterraneas").Rows
            txtDatos_0.Text = dRow(0).ToString 'código 2 + cod.sistema 1 + numero 1
            txtDatos_1.Text = dRow(1).ToString
            txtDatos_2.Text = dRow(2).ToString
            txtDatos_3.Text = dRow(3).ToString
            txtDatos_4.Text = dRow(4).ToString 'nombre
            Dim tipificacion As String = dRow(5).ToString
            ' The first letter is left out of each match, so its case does not matter. For
            ' example, "Principal" lowercases to "principal", contains "rincipal" and selects
            ' index 2. If no text matches, the combo selection is left unchanged.
            If tipificacion.ToLower.Contains("efinido") Then
                ComboBox1.SelectedIndex = 0
            ElseIf tipificacion.ToLower.Contains("ontrol") Then
                ComboBox1.SelectedIndex = 1
            ElseIf tipificacion.ToLower.Contains("rincipal") Then
                ComboBox1.SelectedIndex = 2
            End If
            txtDatos_5.Text = dRow(6).ToString
            txtDatos_6.Text = dRow(7).ToString
            txtDatos_7.Text = dRow(8).ToString
            txtDatos_8.Text = dRow(9).ToString
            ' For each yes/no column, any "S" in the uppercased text selects the first button of
            ' the pair. Anything else, including an empty or null value, selects the second. For
            ' example, "s" becomes "S" and selects optDatos_0.
            Dim Val As String = dRow(10).ToString
            If Val.ToUpper.Contains("S") Then
                optDatos_0.Select()
            Else
                optDatos_1.Select()
            End If
            txtDatos_9.Text = dRow(11).ToString
            txtDatos_10.Text = dRow(12).ToString
            txtDatos_11.Text = dRow(13).ToString
            txtDatos_12.Text = dRow(14).ToString
            txtDatos_13.Text = dRow(15).ToString
            Val = dRow(16).ToString
            If Val.ToUpper.Contains("S") Then
                optDatos_2.Select()
            Else
                optDatos_3.Select()
            End If
            Val = dRow(17).ToString
            If Val.ToUpper.Contains("S") Then
                optDatos_4.Select()
            Else
                optDatos_5.Select()
            End If
            Val = dRow(18).ToString
            If Val.ToUpper.Contains("S") Then
                optDatos_6.Select()
            Else
                optDatos_7.Select()
            End If
            Val = dRow(19).ToString
            If Val.ToUpper.Contains("S") Then
                optDatos_8.Select()
            Else
                optDatos_9.Select()
            End If
            Val = dRow(20).ToString
            If Val.ToUpper.Contains("S") Then
                optDatos_10.Select()
            Else
                optDatos_11.Select()
            End If
            txtDatos_14.Text = dRow(21).ToString
            txtDatos_15.Text = dRow(22).ToString
            txtDatos_16.Text = dRow(23).ToString
            txtDatos_17.Text = dRow(24).ToString
            Val = dRow(25).ToString
            If Val.ToUpper.Contains("S") Then
                optDatos_12.Select()
            Else
                optDatos_13.Select()
            End If
            Val = dRow(26).ToString
            If Val.ToUpper.Contains("S") Then
                optDatos_14.Select()
            Else
                optDatos_15.Select()
            End If
            txtDatos_18.Text = dRow(27).ToString
            txtDatos_19.Text = dRow(28).ToString
            txtDatos_20.Text = dRow(29).ToString
            txtDatos_21.Text = dRow(30).ToString
            txtDatos_22.Text = dRow(31).ToString
            txtDatos_23.Text = dRow(32).ToString
            txtDatos_24.Text = dRow(33).ToString
            Val = dRow(34).ToString
            If Val.ToUpper.Contains("S") Then
                optDatos_16.Select()
            Else
                optDatos_17.Select()
            End If
            txtDatos_25.Text = dRow(35).ToString
            txtDatos_26.Text = dRow(36).ToString 'fechact
        Next

    End Sub

    ''' <summary>
    ''' The combo index itself is stored as P_TIPO, which the SELECT joins to IPA_PIEZOMETRO.C. The
    ''' combo item order must therefore follow those codes.
    ''' </summary>
    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click
        ' ACEPTAR cambiado el tipo de entidad de cambios
        Dim tip As Integer
        tip = ComboBox1.SelectedIndex
        ' SelectedIndex is -1 when nothing is chosen, so nothing is written and the form stays
        ' open.
        If tip < 0 Then
            Exit Sub
        End If
        Dim orden As String
        Dim Cadena As String
        Dim Conexion As OleDbConnection
        Dim Comando As OleDbCommand
        ' The integer index is concatenated into the SQL, but the keys go through "?"
        ' placeholders. OleDb binds these by position, so the parameters must be added in the
        ' order hoja, octante, toma.
        orden = "UPDATE IPA1 SET P_TIPO = " & tip.ToString & " WHERE     (IPA1.C_HOJA = ?" & _
       ") AND (IPA1.C_OCT = ?) AND (IPA1.C_TOMA = ?) AND (IPA1.TIPO = 'b' OR IPA1.TIPO = 'B')"
        ' Instanciar las variables de conexión
        If Not controlConexionBD() Then
            Exit Sub
        End If
        Cadena = miConexionBD.CadenaConexion
        Conexion = miConexionBD.Conexion
        '   ****** Preparar el comando ******
        Comando = New OleDbCommand
        With Comando
            .Connection = Conexion
            .CommandText = orden
            .CommandType = CommandType.Text
            ' Replaces a Nothing key with an empty string so each parameter always has a value.
            .Parameters.AddWithValue("?", If(hoja, String.Empty))
            .Parameters.AddWithValue("?", If(octante, String.Empty))
            .Parameters.AddWithValue("?", If(toma, String.Empty))
        End With
        '   ****** Ejecutar el Comando ******
        Comando.ExecuteNonQuery()

        ' This runs only after the UPDATE has executed.
        Me.tipificado = ComboBox1.SelectedItem.ToString

        Conexion.Close()

        ' Hiding instead of disposing keeps the instance alive, so tipificado can still be read
        ' from it.
        Me.Hide()
    End Sub

    ''' <summary>
    ''' Closes without writing to the database and without changing tipificado.
    ''' </summary>
    Private Sub Button2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button2.Click
        ' Cancelar
        Me.Dispose()
    End Sub

    ''' <summary>
    ''' Loading follows the same order as Button1: check the connection, build the parameterized
    ''' command, then close the connection at the end.
    ''' </summary>
    Private Sub FormFichaPiezometro_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' inicio la visualización del form rellenando datos
        Dim Cadena As String
        Dim Conexion As OleDbConnection
        Dim Comando As OleDbCommand
        Dim Adaptador As OleDbDataAdapter
        ' Instanciar las variables de conexión
        If Not controlConexionBD() Then
            Exit Sub
        End If
        Cadena = miConexionBD.CadenaConexion
        Conexion = miConexionBD.Conexion
        '   ****** Preparar el comando ******
        Comando = New OleDbCommand
        With Comando
            .Connection = Conexion
            ' The INNER JOIN requires an IPA1 row with the same keys and TIPO. The LEFT JOINs only
            ' add lookup descriptions, and when a lookup is missing its column is null and shows
            ' as empty text.
            .CommandText = "SELECT     TOMA.C_HOJA, TOMA.C_OCT, TOMA.C_TOMA, TOMA_TIPO.DESCRI, TOMA.NOMBRE, IPA_PIEZOMETRO.DESCRI AS Expr1, TOMA.X_UTM, " _
            & "TOMA.Y_UTM, TOMA.HUSO, TOMA.Z, TOMA.NIVELADO, TOMA.REFERENCIA, TOMA.TOPONIMIA, TOMA.PARAJE, PROV.DESCRI AS Expr2, TM.DESCRI AS Expr3, " _
            & "TOMA.U_UR, TOMA.U_DOMES, TOMA.U_AGRI, TOMA.U_INDUS, TOMA.U_AMB, ACU.NOM_ACU, CUENCA.NOMBRE AS Expr4, UH.NOMBRE AS Expr5, SIST_EXP.NOMBRE AS Expr6, " _
            & "TOMA.ACCESO, TOMA.MEDIDA, IPA_BOMBA.DESCRI AS Expr7, IPA_ENERGIA.DESCRI AS Expr8, IPA1.MARCA, IPA1.D_MM, IPA1.HP, IPA1.PROF, IPA1.PROF_FIL, " _
            & "TOMA.CONTADOR, PROYECTOS.DESCRI AS Expr9, TOMA.FECHACT FROM TOMA INNER JOIN IPA1 ON TOMA.C_HOJA = IPA1.C_HOJA AND TOMA.C_OCT = IPA1.C_OCT AND TOMA.C_TOMA = IPA1.C_TOMA AND TOMA.TIPO = IPA1.TIPO LEFT OUTER JOIN " _
            & "ACU ON IPA1.C_ACU = ACU.C_ACU LEFT OUTER JOIN TOMA_TIPO ON TOMA.TIPO = TOMA_TIPO.C_TIPO LEFT OUTER JOIN " _
            & "CUENCA ON TOMA.C_CH = CUENCA.C_CH LEFT OUTER JOIN IPA_BOMBA ON IPA1.BOMBA = IPA_BOMBA.C LEFT OUTER JOIN " _
            & "IPA_ENERGIA ON IPA1.ENERGIA = IPA_ENERGIA.C LEFT OUTER JOIN UH ON IPA1.C_UH = UH.C_UH LEFT OUTER JOIN SIST_EXP ON TOMA.C_SIST_EXP = SIST_EXP.C_SIST_EXP LEFT OUTER JOIN " _
            & "PROV ON TOMA.C_PROV = PROV.C_PROV LEFT OUTER JOIN PROYECTOS ON TOMA.PROYECTO = PROYECTOS.COD_PROYECTO LEFT OUTER JOIN TM ON TOMA.C_PROV = TM.C_PROV AND TOMA.C_TM = TM.C_TM LEFT OUTER JOIN " _
            & "IPA_PIEZOMETRO ON IPA1.P_TIPO = IPA_PIEZOMETRO.C WHERE     (TOMA.C_HOJA = ?) AND (TOMA.C_OCT = ?) AND (TOMA.C_TOMA = ?) AND (TOMA.TIPO = 'b' OR TOMA.TIPO = 'B')"
            .CommandType = CommandType.Text
            ' These are added in the same placeholder order as the WHERE clause: hoja, octante,
            ' toma.
            .Parameters.AddWithValue("?", If(hoja, String.Empty))
            .Parameters.AddWithValue("?", If(octante, String.Empty))
            .Parameters.AddWithValue("?", If(toma, String.Empty))
        End With
        Adaptador = New OleDbDataAdapter(Comando)
        Dataset1 = New System.Data.DataSet
        ' The table name "Subterraneas" is the one rellena_formulario reads from.
        Adaptador.Fill(Dataset1, "Subterraneas")
        '   ****** Asignar los datos al formulario ******
        rellena_formulario()
        Conexion.Close()
        Exit Sub
    End Sub
End Class
