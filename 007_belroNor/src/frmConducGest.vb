' Adds a new row to the [Materiales] table or edits an existing one, through a dialog with seven
' text fields. The constructor picks the mode from whether a grid row is passed. Load then fills
' lists of existing names and codes before DaButi validates the fields and enables the buttons. In
' add mode the user must first create the material's own table through btnTabla, which sets
' heCreadoTabla; only then can Accept insert the row. Cancelling, including closing the window,
' drops that newly created table again, and bCerrarForm stops the cancel path from running twice.
Imports System.Data.OleDb
Imports funGene
Imports funGene.funADO
Imports funGene.funConver
Imports funGene.funErrores
Imports funGene.funAvisos
Imports funGene.funDeclara

Public Class frmConducGest

    ''' <summary>
    ''' Sets the accept and cancel captions from shared text constants and switches the UI thread's
    ''' culture to sIdioma, so Load must assign sIdioma before calling this. If CultureInfo rejects
    ''' the culture name, idiomaError reports it and the exception goes no further.
    ''' </summary>
    Private Sub Establecer_Idioma()
        Try
            Me.BAceptar_1.Text = "&" & APLI_GENE_ITEM_ACEPTAR
            Me.BAceptar_0.Text = "&" & APLI_GENE_ITEM_CANCELAR

            Dim rm As System.Resources.ResourceManager
            rm = New System.Resources.ResourceManager(GetType(frmConducGest))
            System.Threading.Thread.CurrentThread.CurrentUICulture = New System.Globalization.CultureInfo(sIdioma)
        Catch ex As System.Exception
            idiomaError(sIdioma)
        End Try
    End Sub

    ''' <summary>
    ''' Lower-cased codes and names of existing materials, filled by iniFormu. They start empty, so
    ''' the lookup loops run zero times when the table has no rows.
    ''' </summary>
    Dim codigos() As String = New String() {}
    Dim nombretablas() As String = New String() {}
    ''' <summary>
    ''' ID of the last row read by iniFormu. Because the query sorts by ID this is the highest one,
    ''' and a new material gets this plus one, or 1 when the table is empty.
    ''' </summary>
    Dim ultimoID As Integer
    Dim miConexionBD As funGene.clsConexBD
    Public ReadOnly Property ConexionBD() As funGene.clsConexBD
        Get
            Return miConexionBD
        End Get
    End Property

    ''' <summary>
    ''' True in add mode, when no row was passed to the constructor; False when editing an existing
    ''' row.
    ''' </summary>
    Dim bSoyAlta As Boolean
    ''' <summary>
    ''' Set by btnTabla_Click once the material's table exists in add mode. Accept requires it, and
    ''' Cancel uses it to decide whether to drop that table.
    ''' </summary>
    Public heCreadoTabla As Boolean = False
    Dim bMeMeto As Boolean

    ''' <summary>
    ''' Cells 1 to 7 of the row map in order onto txtDatos_0 to txtDatos_6, which the INSERT shows
    ''' are name, description, code, standard, K, K0 and remarks. Cell 0 is not read.
    ''' </summary>
    Public Sub New(ByRef laConexionBD As funGene.clsConexBD, ByVal rFila As DataGridViewRow)
        InitializeComponent()
        miConexionBD = laConexionBD

        If Not (rFila Is Nothing) Then
            bSoyAlta = False
            txtDatos_0.Text = rFila.Cells(1).Value.ToString
            txtDatos_1.Text = rFila.Cells(2).Value.ToString
            txtDatos_2.Text = rFila.Cells(3).Value.ToString
            txtDatos_3.Text = rFila.Cells(4).Value.ToString
            txtDatos_4.Text = rFila.Cells(5).Value.ToString
            txtDatos_5.Text = rFila.Cells(6).Value.ToString
            txtDatos_6.Text = rFila.Cells(7).Value.ToString
        Else
            bSoyAlta = True
            txtDatos_0.Text = ""
            txtDatos_1.Text = ""
            txtDatos_2.Text = ""
            txtDatos_3.Text = ""
            txtDatos_4.Text = ""
            txtDatos_5.Text = ""
            txtDatos_6.Text = ""

        End If
        ' Name and code can only be typed in add mode, because the UPDATE finds the row by its
        ' name and the name also identifies the material's table.
        txtDatos_0.Enabled = bSoyAlta       ' Para evitar conflictos.
        txtDatos_2.Enabled = bSoyAlta       ' Para evitar conflictos.

        If bSoyAlta Then
            Panel1.BackgroundImage = My.Resources._32_data_error
        Else
            Panel1.BackgroundImage = My.Resources._32_data_ok
        End If
    End Sub

    ''' <summary>
    ''' Validates the form and sets both button states. It runs after Load, after every focus loss
    ''' and after table creation, and its result decides whether Accept saves. btnTabla needs a live
    ''' connection, seven non-blank fields and, in add mode, a name and code not already used.
    ''' Accept additionally needs the table to have been created when adding.
    ''' </summary>
    Public Function DaButi() As Boolean
        ' Lo primero, comprobar que los datos estén informados de manera adecuada.
        Dim bSiguente As Boolean = conectaBD(miConexionBD)

        bSiguente = bSiguente And Not (txtDatos_0.Text.Trim = "" Or txtDatos_1.Text.Trim = "" Or txtDatos_2.Text.Trim = "" Or txtDatos_3.Text.Trim = "" Or txtDatos_4.Text.Trim = "" Or txtDatos_5.Text.Trim = "" Or txtDatos_6.Text.Trim = "")
        If bSiguente Then
            If bSoyAlta Then
                ' Si es un alta, también hemos de cerciorarnos de que no exista el nombre que nos han introducido:
                Dim i, j As Integer
                If Not txtDatos_0.Text.Trim = "" Then
                    ' The comparison ignores case because both the list and the typed text are
                    ' lower-cased.
                    For i = 0 To nombretablas.GetUpperBound(0)
                        If txtDatos_0.Text.Trim.ToLower() = nombretablas(i) Then
                            bSiguente = False
                            Exit For
                        End If
                    Next
                End If
                If Not txtDatos_2.Text.Trim = "" Then
                    For j = 0 To codigos.GetUpperBound(0)
                        If txtDatos_2.Text.Trim.ToLower() = codigos(j) Then
                            bSiguente = False
                            Exit For
                        End If
                    Next
                End If
            End If
        End If

        btnTabla.Enabled = bSiguente
        ' For example, adding with valid fields but no table yet leaves btnTabla enabled and
        ' Accept disabled, while editing with valid fields enables both.
        bSiguente = bSiguente And ((bSoyAlta And heCreadoTabla) Or (Not bSoyAlta))
        BAceptar_1.Enabled = bSiguente
        Return bSiguente
    End Function

    ''' <summary>
    ''' Reads every material ordered by ID to build the duplicate-check lists and find the highest
    ''' ID. Without a connection the lists stay empty and ultimoID stays 0.
    ''' </summary>
    Private Sub iniFormu()
        ' Nos interesa crear una lista con las tablas existentes, y otra con los códigos existentes.

        If Not conectaBD(miConexionBD) Then
            Exit Sub
        End If

        Dim strSelect As String
        strSelect = "SELECT * FROM [Materiales] ORDER BY [ID];"
        Dim dt As DataTable
        dt = funGene.funADO.SacaTabla(miConexionBD.Conexion, strSelect)
        If Not dt Is Nothing AndAlso dt.Rows.Count > 0 Then
            ' ReDim with Count allocates Count+1 slots, so each list ends with one unfilled slot
            ' left as Nothing.
            ReDim codigos(dt.Rows.Count)
            ReDim nombretablas(dt.Rows.Count)
            Dim i As Integer
            For i = 0 To dt.Rows.Count - 1
                codigos(i) = dt.Rows(i).Item("CODIGO").ToString.ToLower
                nombretablas(i) = dt.Rows(i).Item("NOMBRE").ToString.ToLower

                ultimoID = dt.Rows(i).Item("ID")
            Next
        End If
    End Sub

    ''' <summary>
    ''' Shared by both buttons: getIndex on the control name gives 1 for Accept, and anything else,
    ''' such as BAceptar_0, takes the cancel branch. FormClosing also calls it with BAceptar_0 to
    ''' run the cancellation.
    ''' </summary>
    Private Sub BAceptar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BAceptar_1.Click, BAceptar_0.Click
        Dim objeto As Button = CType(sender, Button)
        Dim Index As Integer = funMisce.getIndex(objeto.Name)
        Dim bGrabar As Boolean = True
        Select Case Index
            Case 1
                ' Grabar los datos.
                bGrabar = DaButi()
                ' Checked again after DaButi only to tell the user why nothing happened. Other
                ' DaButi failures, such as duplicates, a missing table or no connection, exit
                ' below without a message.
                If txtDatos_0.Text.Trim = "" Or txtDatos_1.Text.Trim = "" Or txtDatos_2.Text.Trim = "" Or txtDatos_3.Text.Trim = "" Or txtDatos_4.Text.Trim = "" Or txtDatos_5.Text.Trim = "" Or txtDatos_6.Text.Trim = "" Then
                    MessageBox.Show("Ha de asegurarse de completar todos los campos.", "Atención", MessageBoxButtons.OK, MessageBoxIcon.Warning)
                    Exit Sub
                End If
                If bGrabar = False Then
                    Exit Sub
                End If
                Dim miSQL As String
                Dim MiComm As OleDbCommand
                If bSoyAlta Then
                    If Not conectaBD(miConexionBD) Then
                        Exit Sub
                    End If
                    If Not heCreadoTabla Then
                        MessageBox.Show("Ha de asegurarse de crear la tabla de la tubería antes de continuar.", "Atención", MessageBoxButtons.OK, MessageBoxIcon.Warning)
                        Exit Sub
                    End If
                    ' OleDb binds ? placeholders by position, so the AddWithValue calls must stay
                    ' in the same order as the column list. The parameter names are only labels.
                    miSQL = "INSERT INTO [Materiales] (ID , NOMBRE , DESCRIPCION , CODIGO , NORMA , K , K0  , OBSERVACIONES) VALUES (?,?,?,?,?,?,?,?);"
                    Try
                        ' The connection is opened only when needed and is closed in Finally
                        ' whether the insert succeeds or throws.
                        If miConexionBD.Conexion.State <> ConnectionState.Open Then
                            miConexionBD.Conexion.Open()
                        End If
                        MiComm = miConexionBD.Conexion.CreateCommand
                        MiComm.CommandText = miSQL
                        ' ultimoID comes from Load, so if 5 is the highest ID the new row gets 6.
                        MiComm.Parameters.AddWithValue("ID", (ultimoID + 1))
                        MiComm.Parameters.AddWithValue("NOMBRE", txtDatos_0.Text)
                        MiComm.Parameters.AddWithValue("DESCRIPCION", txtDatos_1.Text)
                        MiComm.Parameters.AddWithValue("CODIGO", txtDatos_2.Text)
                        MiComm.Parameters.AddWithValue("NORMA", txtDatos_3.Text)
                        ' K and K0 are converted with ToNumber, so they are stored as numbers
                        ' rather than as the typed text.
                        MiComm.Parameters.AddWithValue("K", funExtensiones.ToNumber(txtDatos_4.Text))
                        MiComm.Parameters.AddWithValue("K0", funExtensiones.ToNumber(txtDatos_5.Text))
                        MiComm.Parameters.AddWithValue("OBSERVACIONES", txtDatos_6.Text)
                        MiComm.ExecuteNonQuery()
                        MiComm = Nothing
                    Catch ex As Exception
                        bGrabar = False
                        MessageBox.Show(ex.Message, "Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
                    Finally
                        If Not miConexionBD.Conexion Is Nothing AndAlso miConexionBD.Conexion.State = ConnectionState.Open Then
                            miConexionBD.Conexion.Close()
                        End If
                    End Try
                Else
                    ' OleDb also binds these @ names by order of appearance, which is why @NOMBRE
                    ' is added last to match the WHERE clause.
                    miSQL = "UPDATE [Materiales] SET " & _
                            "DESCRIPCION   = @DESCRI, " & _
                            "NORMA         = @NORMA, " & _
                            "K             = @K, " & _
                            "K0            = @K0 , " & _
                            "OBSERVACIONES = @OBSER " & _
                            "WHERE NOMBRE = @NOMBRE ;"

                    ' Estamos modificando una tubería existente.
                    Try
                        If miConexionBD.Conexion.State <> ConnectionState.Open Then
                            miConexionBD.Conexion.Open()
                        End If
                        Dim MiComm2 As OleDbCommand
                        MiComm2 = miConexionBD.Conexion.CreateCommand
                        MiComm2.CommandText = miSQL

                        MiComm2.Parameters.AddWithValue("@DESCRI", txtDatos_1.Text)
                        MiComm2.Parameters.AddWithValue("@NORMA", txtDatos_3.Text)
                        MiComm2.Parameters.AddWithValue("@K", funExtensiones.ToNumber(txtDatos_4.Text))
                        MiComm2.Parameters.AddWithValue("@K0", funExtensiones.ToNumber(txtDatos_5.Text))
                        MiComm2.Parameters.AddWithValue("@OBSER", txtDatos_6.Text)
                        MiComm2.Parameters.AddWithValue("@NOMBRE", txtDatos_0.Text)
                        MiComm2.ExecuteNonQuery()
                        MiComm2 = Nothing
                    Catch ex As Exception
                        bGrabar = False
                        MessageBox.Show(ex.Message, "Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
                    Finally
                        If Not miConexionBD.Conexion Is Nothing AndAlso miConexionBD.Conexion.State = ConnectionState.Open Then
                            miConexionBD.Conexion.Close()
                        End If
                    End Try
                End If
                If bGrabar Then
                    ' Set this before DialogResult so that FormClosing does not run the cancel path
                    ' a second time. Failed saves exit earlier and keep the form open.
                    bCerrarForm = True
                    Me.DialogResult = Windows.Forms.DialogResult.OK
                Else
                    Exit Sub
                End If

            ' Cancel path, also reached from FormClosing. Only a table created during this add
            ' session is removed, so editing never drops anything.
            Case Else
                ' Sólo si es un alta y se había creado la tabla, borramos la tabla.
                If bSoyAlta And heCreadoTabla Then
                    If Not conectaBD(miConexionBD) Then
                        Exit Sub
                    End If
                    ' The table is dropped only if existeTabla still finds it under the trimmed
                    ' name.
                    If existeTabla(miConexionBD.Conexion, txtDatos_0.Text.Trim) Then
                        Dim strSQL As String
                        strSQL = "DROP TABLE [" & txtDatos_0.Text.Trim & "]"
                        ejecutaComando(miConexionBD, strSQL)
                    End If
                End If
                ' Set before DialogResult for the same reason as in the save branch.
                bCerrarForm = True
                Me.DialogResult = Windows.Forms.DialogResult.Cancel
        End Select
        ' The form is hidden rather than disposed, so the caller can still read DialogResult and
        ' ConexionBD afterwards.
        Me.Hide()
    End Sub

    ''' <summary>
    ''' Opens frmTablaTuberias to create or edit the table named by txtDatos_0. In add mode a name
    ''' that already exists as a table is refused first.
    ''' </summary>
    Private Sub btnTabla_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnTabla.Click
        If txtDatos_0.Text = "" Then
            MessageBox.Show("Por favor introduzca un nombre de una tabla antes de continuar.", "Atención", MessageBoxButtons.OK, MessageBoxIcon.Information)
            Exit Sub
        End If
        If bSoyAlta Then
            If existeTabla(miConexionBD.Conexion, txtDatos_0.Text.Trim) Then
                MessageBox.Show("El nombre de tabla especificado ya existe.", "Atención", MessageBoxButtons.OK, MessageBoxIcon.Information)
                Exit Sub
            End If
        End If

        Dim miForm As New frmTablaTuberias(miConexionBD, txtDatos_0.Text)
        If miForm.ShowDialog(Me) = Windows.Forms.DialogResult.OK Then
            Panel1.BackgroundImage = My.Resources._32_data_ok
            txtDatos_0.Enabled = False
            txtDatos_2.Enabled = False
            ' The table dialog hands back its connection object, which replaces the one this form
            ' uses for later saves.
            miConexionBD = miForm.ConexionBD
            ' Only add mode marks the table as created, so Cancel never drops a table in edit
            ' mode.
            heCreadoTabla = bSoyAlta
        End If
        miForm.Close()
        miForm.Dispose()

        ' Refreshes button states, which in add mode can now enable Accept.
        DaButi()
    End Sub

    ''' <summary>
    ''' True once a button has chosen the outcome, so a later FormClosing does not run the cancel
    ''' path again.
    ''' </summary>
    Private bCerrarForm As Boolean = False
    ''' <summary>
    ''' A close that did not come through a button, such as the window's close box, is treated as
    ''' Cancel, including dropping a table created in add mode.
    ''' </summary>
    Private Sub frmConducGest_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        If Not bCerrarForm Then
            BAceptar_Click(BAceptar_0, New System.EventArgs)
        End If
        ' Debe ser llamado desde el aspa, cuando entonces todavía no hemos hecho ni caso.
    End Sub
    Dim sIdioma As String = "es-ES"
    ''' <summary>
    ''' The order matters: the culture comes first, then layout limits, then the lists are loaded,
    ''' and validation runs last.
    ''' </summary>
    Private Sub frmConducGest_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        sIdioma = IdiomaDeLaLibreria
        Establecer_Idioma()
        ' Centres the dialog on the primary screen. With BoundsSpecified.Location, the zero width
        ' and height are ignored.
        Me.SetBounds((Screen.PrimaryScreen.Bounds.Width - Me.Width) \ 2, (Screen.PrimaryScreen.Bounds.Height - Me.Height) \ 2, 0, 0, BoundsSpecified.Location)
        ' Configuramos el máximo número de caracteres para los distintos campos.
        txtDatos_0.MaxLength = 20
        txtDatos_1.MaxLength = 30
        ' The material code is at most four characters.
        txtDatos_2.MaxLength = 4
        txtDatos_3.MaxLength = 30
        txtDatos_6.MaxLength = 60

        bMeMeto = True

        ' The lists must be filled before DaButi so that the first validation sees existing names
        ' and codes.
        iniFormu()
        DaButi()
    End Sub

    ''' <summary>
    ''' Restricts typing by field: the name allows letters, digits and "_", the code allows letters
    ''' and digits, and K and K0 allow decimal numbers. The other fields are free text.
    ''' </summary>
    Private Sub txtDatos_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtDatos_0.KeyPress, txtDatos_1.KeyPress, txtDatos_2.KeyPress, txtDatos_3.KeyPress, txtDatos_4.KeyPress, txtDatos_5.KeyPress, txtDatos_6.KeyPress
        Dim objeto As TextBox = CType(sender, TextBox)
        Dim Index As Integer = funMisce.getIndex(objeto.Name)
        Select Case Index
            Case 0
                e = funValidaTeclas.limitaTeclas(sender, e, funValidaTeclas.RestriccionTeclas.Solo_numeros_y_letras_mas_lista, "_")
            Case 2
                e = funValidaTeclas.limitaTeclas(sender, e, funValidaTeclas.RestriccionTeclas.Solo_numeros_y_letras, "")
            Case 4, 5
                e = funValidaTeclas.limitaTeclas(sender, e, funValidaTeclas.RestriccionTeclas.Solo_numeros_decimal, "")
        End Select
        ' Enter is swallowed and turned into Tab, moving focus to the next field.
        If e.KeyChar = ChrW(Keys.Enter) Then
            e.Handled = True ' Eso hace que no suene.
            SendKeys.Send("{TAB}")
        End If
    End Sub

    ''' <summary>
    ''' Warns about duplicate names or codes, normalises the code's case and bounds K and K0 when a
    ''' non-empty field loses focus. It then revalidates the form.
    ''' </summary>
    Private Sub txtDatos_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtDatos_0.LostFocus, txtDatos_1.LostFocus, txtDatos_2.LostFocus, txtDatos_3.LostFocus, txtDatos_4.LostFocus, txtDatos_5.LostFocus, txtDatos_6.LostFocus
        Dim objeto As TextBox = CType(sender, TextBox)
        Dim Index As Integer = funMisce.getIndex(objeto.Name)
        If Not objeto.Text = "" Then
            Select Case Index
                Case 0
                    Dim i As Integer
                    For i = 0 To nombretablas.GetUpperBound(0)
                        If objeto.Text.Trim.ToLower() = nombretablas(i) Then
                            MessageBox.Show("Está intentando crear una tabla con un nombre que ya existe.", "Atención", MessageBoxButtons.OK, MessageBoxIcon.Warning)
                            txtDatos_0.Focus()
                            ' Exit Select leaves after the first warning. The code branch uses
                            ' Exit For instead, so it still upper-cases the code afterwards.
                            Exit Select
                        End If
                    Next
                Case 2
                    Dim j As Integer
                    For j = 0 To codigos.GetUpperBound(0)
                        If objeto.Text.Trim.ToLower() = codigos(j) Then
                            MessageBox.Show("Está intentando crear una tabla con un código que ya existe.", "Atención", MessageBoxButtons.OK, MessageBoxIcon.Warning)
                            txtDatos_2.Focus()
                            Exit For
                        End If
                    Next
                    ' The code is shown in upper case, while comparisons lower-case both sides, so
                    ' "ab1" and "AB1" count as the same code.
                    txtDatos_2.Text = txtDatos_2.Text.ToUpper
                Case 4
                    ' K is passed through fMin with 1 and then fMax with 1E-08. For example, "2.5"
                    ' becomes "1", and "0" becomes the tiny positive lower value.
                    Dim paux As Single : paux = funExtensiones.ToNumber(objeto.Text)
                    paux = funMates.fMax(0.00000001F, funMates.fMin(paux, 1.0F))
                    objeto.Text = paux.ToString

                Case 5
                    ' K0 is bounded the same way between 0.01 and 10000. For example, "0" becomes
                    ' "0.01" and "25000" becomes "10000".
                    Dim paux As Single : paux = funExtensiones.ToNumber(objeto.Text)
                    paux = funMates.fMax(0.01F, funMates.fMin(paux, 10000.0F))
                    objeto.Text = paux.ToString

            End Select
        End If
        DaButi()
    End Sub

    Private Sub txtDatos_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtDatos_0.TextChanged, txtDatos_1.TextChanged, txtDatos_2.TextChanged, txtDatos_3.TextChanged, txtDatos_4.TextChanged, txtDatos_5.TextChanged, txtDatos_6.TextChanged
    End Sub

End Class
