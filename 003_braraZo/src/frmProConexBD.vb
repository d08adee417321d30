' Dialog for editing and testing a database connection through one of three tabs: SQL server
' fields, an Access .mdb file with its credentials, or a raw connection string. Load copies the
' settings of the working connection into the fields, selects the matching tab and may try to
' connect at once. Any later edit to a field, the tab or the security option closes that
' connection and re-enables the connect button. Accept stays disabled until a connection succeeds,
' and the form closes only through its two buttons, which set bCerrarForm before FormClosing
' checks it. Callers read the result through Conexion.
Imports funGene.clsArchivo
Imports funGene.funGene
Imports funGene.funDeclara
Imports funGene.funMisce

Public Class frmProConexBD
    ''' <summary>
    ''' Working connection the form edits and tests; callers read it through Conexion after the
    ''' dialog returns.
    ''' </summary>
    Dim miConexion As clsConexBD
    Private sIdioma As String = "es-ES"
    Private _VerAuto As Boolean = False
    Private _IntentoConectar As Boolean = True
    ''' <summary>
    ''' Guard read by FormClosing; only the Accept and Cancel handlers set it, so a close from the
    ''' title bar is cancelled.
    ''' </summary>
    Private bCerrarForm As Boolean = False


    Public ReadOnly Property Conexion() As clsConexBD
        Get
            Return miConexion
        End Get
    End Property
    Public ReadOnly Property VerAuto() As Boolean
        Get
            Return (_VerAuto)
        End Get
    End Property
    ''' <summary>
    ''' A Nothing argument starts from a new clsConexBD; otherwise the form works on the object
    ''' returned by clonaClase. IntentoConectar defaults to False, so the caller must ask for the
    ''' automatic attempt on load.
    ''' </summary>
    Public Sub New(_Conexion As funGene.clsConexBD, Optional VerAuto As Boolean = False, Optional Idioma As String = "es-ES", Optional IntentoConectar As Boolean = False)

        ' Llamada necesaria para el diseñador.
        InitializeComponent()

        If _Conexion Is Nothing Then
            miConexion = New clsConexBD
        Else
            miConexion = _Conexion.clonaClase
        End If
        _VerAuto = VerAuto
        sIdioma = Idioma
        _IntentoConectar = IntentoConectar
    End Sub

    ''' <summary>
    ''' Switches the connect button between ready-to-connect and connected. When Enabled already
    ''' equals bConectar it does nothing, so a run of keystrokes closes the connection and refreshes
    ''' the labels only on the first change. Passing True closes the connection, which makes
    ''' cambiaRotulo disable Accept.
    ''' </summary>
    Private Sub cambiaBoton(bConectar As Boolean)
        If cmdAccion.Enabled = bConectar Then
        Else
            If bConectar Then
                cmdAccion.BackgroundImage = My.Resources.data_connection
                ToolTip1.SetToolTip(cmdAccion, APLI_GENE_AVISO77)
                cmdAccion.Enabled = True
                miConexion.closeConex()
            Else
                cmdAccion.BackgroundImage = My.Resources.data_table
                ToolTip1.SetToolTip(cmdAccion, APLI_GENE_AVISO_CONEX_SI)
                cmdAccion.Enabled = False
            End If
            cambiaRotulo()
        End If

    End Sub
    ''' <summary>
    ''' Shows the connected or disconnected state from HayConexion. The connection string is added
    ''' to the label, and Accept is enabled, only while connected.
    ''' </summary>
    Private Sub cambiaRotulo()
        Dim CadenaRotulo As String = APLI_GENE_ITEM_CONEXION & ": "

        If miConexion.HayConexion Then
            PictureBox1.Image = My.Resources.handshake
            lblAviso.ForeColor = Color.DarkGreen
            lblAviso.Text = APLI_GENE_AVISO_CONEX_SI
            CadenaRotulo += miConexion.CadenaConexion
            BAceptar_1.Enabled = True
        Else
            PictureBox1.Image = My.Resources.hand_stop
            lblAviso.ForeColor = Color.DarkRed
            lblAviso.Text = APLI_GENE_AVISO_CONEX_NO
            BAceptar_1.Enabled = False
        End If
        lblConex.Text = CadenaRotulo
    End Sub
    Private Sub Establecer_Idioma()
        Dim mRecurso As New Resources.ResourceManager(GetType(frmProConexBD))
        Try
            ' Setting the thread UI culture makes the ResourceManager lookups below return strings
            ' for sIdioma. Any failure, such as an unknown culture name, is passed to idiomaError.
            System.Threading.Thread.CurrentThread.CurrentUICulture = _
                    New System.Globalization.CultureInfo(sIdioma)

            Me.Text = mRecurso.GetString("titulo")

            BAceptar_1.Text = "&" & APLI_GENE_ITEM_ACEPTAR
            BAceptar_0.Text = "&" & APLI_GENE_ITEM_CANCELAR
            Label1.Text = mRecurso.GetString("clave")
            Label2.Text = mRecurso.GetString("usuario")
            Label5.Text = mRecurso.GetString("servidor")
            Label6.Text = mRecurso.GetString("baseDatos")
            Label7.Text = mRecurso.GetString("usuario")
            Label8.Text = mRecurso.GetString("clave")
            Label10.Text = mRecurso.GetString("mdb")
            Me.optSegu_1.Text = mRecurso.GetString("segu_1")
            Me.optSegu_2.Text = mRecurso.GetString("segu_2")
            Me.chkDatos_0.Text = mRecurso.GetString("auto")
            Me.lblAviso.Text = APLI_GENE_AVISO_CONEX_NO
            Me.Label3.Text = mRecurso.GetString("cadena")
            Me.lblConex.Text = APLI_GENE_ITEM_CONEXION & ": "
            Me.ToolTip1.SetToolTip(Me.cmdAccion, APLI_GENE_ITEM_CONEXION)
        Catch ex As Exception
            idiomaError(sIdioma)
        End Try
    End Sub
    Private Sub intentaConexion()
        Dim MiCurso As Cursor = Cursor.Current

        Cursor.Current = Cursors.WaitCursor

        ' The tab index picks the abrirConexion overload: 0 uses the server fields with the
        ' Windows-security option, 1 uses the .mdb file with its credentials, and any other index
        ' uses the raw string.
        If TabControl1.SelectedIndex = 0 Then
            miConexion.abrirConexion(TBservidor.Text, TBbasedatos.Text, TBusuario_1.Text, TBpassword_1.Text, optSegu_1.Checked)
        ElseIf TabControl1.SelectedIndex = 1 Then
            miConexion.abrirConexion(New clsArchivo(TBficheroMDB.Text, "", "", ""), TBusuario_2.Text, TBpassword_2.Text)
        Else
            miConexion.abrirConexion(TBConexion.Text)
        End If
        Cursor.Current = MiCurso
        ' After a success this disables the connect button and refreshes the labels. After a
        ' failure the button is normally already enabled, so only the message below appears.
        cambiaBoton(Not miConexion.HayConexion)
        If miConexion.HayConexion = False Then
            MessageBox.Show(APLI_GENE_AVISO75)
        End If

    End Sub
    Private Sub BAceptar_Click(sender As Object, e As EventArgs) Handles BAceptar_1.Click, BAceptar_0.Click
        Dim lRespuesta As Boolean
        Dim Boton As Button = DirectCast(sender, Button)
        Dim indice As Integer

        ' The number taken from the button name tells Accept (1) from Cancel.
        indice = getIndex(Boton.Name)

        lRespuesta = True
        ' Accept connects first if needed. If that fails it returns without closing, so the dialog
        ' stays open.
        If indice = 1 Then
            If miConexion.HayConexion = False Then
                intentaConexion()
            End If
            lRespuesta = miConexion.HayConexion
            If lRespuesta = False Then
                Exit Sub
            End If
            miConexion.ConexionAuto = Me.chkDatos_0.Checked
            ' Set before DialogResult: under Mono that raises FormClosing at once, which would then
            ' cancel the close.
            bCerrarForm = True
            Me.DialogResult = Windows.Forms.DialogResult.OK
        Else
            bCerrarForm = True
            Me.DialogResult = Windows.Forms.DialogResult.Cancel
        End If
        ' Hides rather than disposing, so the caller can still read Conexion and VerAuto.
        Me.Hide()
    End Sub
    Private Sub cmdAccion_Click(sender As Object, e As EventArgs) Handles cmdAccion.Click
        intentaConexion()
    End Sub
    Private Sub cmdBuscar_0_Click(sender As Object, e As EventArgs) Handles cmdBuscar_0.Click
        ' The current text sets the folder and file name shown by the file dialog. Only a
        ' non-empty result from buscaArchivo replaces the field.
        Dim mArchio As New clsArchivo(TBficheroMDB.Text, "", "", "")

        mArchio = buscaArchivo(True, APLI_GENE_AVISO70, mArchio.PathArchivo, mArchio.NombreArchivoExtension, "mdb", "Access (*.mdb)|*.mdb", 1, False)(0)
        If mArchio.NombreCompleto <> "" Then
            TBficheroMDB.Text = mArchio.NombreCompleto
        End If
    End Sub

    Private Sub frmProConexBD_FormClosing(sender As Object, e As FormClosingEventArgs) Handles MyBase.FormClosing

        ' Cancels every close request that a button has not first allowed by setting bCerrarForm.
        e.Cancel = Not bCerrarForm
    End Sub

    Private Sub frmProConexBD_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        Dim bConectar As Boolean = False
        ' The language comes from IdiomaDeLaLibreria here and replaces the value given to the
        ' constructor before Establecer_Idioma uses it.
        sIdioma = IdiomaDeLaLibreria
        Establecer_Idioma()
        chkDatos_0.Visible = _VerAuto
        TBservidor.Text = miConexion.ServidorBD
        TBbasedatos.Text = miConexion.NombreBD
        TBusuario_1.Text = miConexion.UsuarioSQL
        TBpassword_1.Text = miConexion.ContraseñaSQL
        TBficheroMDB.Text = miConexion.FicheroMDB.NombreCompleto
        TBusuario_2.Text = miConexion.UsuarioAccess
        TBpassword_2.Text = miConexion.ContraseñaAccess
        TBConexion.Text = miConexion.CadenaConexion
        chkDatos_0.Checked = miConexion.ConexionAuto
        optSegu_1.Checked = miConexion.SeguridadWindows
        TBusuario_1.Enabled = optSegu_2.Checked
        TBpassword_1.Enabled = optSegu_2.Checked

        ' The tab follows the stored connection type, and bConectar says whether it holds enough
        ' to try. For example, a server "srv" with an empty database name gives False, so no
        ' automatic attempt is made.
        If miConexion.ConexionConCadena Then
            TabControl1.SelectedIndex = 2
            bConectar = (miConexion.CadenaConexion <> "")
        ElseIf miConexion.SoySQL Then
            TabControl1.SelectedIndex = 0
            bConectar = (TBservidor.Text <> "") And (TBbasedatos.Text <> "")
        Else
            TabControl1.SelectedIndex = 1
            bConectar = (TBficheroMDB.Text <> "")
        End If

        ' Forcing the connect button on and Accept off sets a known disconnected state. A
        ' successful attempt below then flips the button through cambiaBoton and refreshes the
        ' labels.
        cmdAccion.Enabled = True
        BAceptar_1.Enabled = False

        If bConectar And _IntentoConectar Then
            intentaConexion()
        End If
    End Sub

    Private Sub optSegu_CheckedChanged(sender As Object, e As EventArgs) Handles optSegu_1.CheckedChanged, optSegu_2.CheckedChanged
        TBusuario_1.Enabled = optSegu_2.Checked
        TBpassword_1.Enabled = optSegu_2.Checked

        ' Changing the security mode invalidates a live connection, so the user must connect again
        ' before Accept is enabled.
        cambiaBoton(True)
    End Sub

    Private Sub TabControl1_SelectedIndexChanged(sender As Object, e As EventArgs) Handles TabControl1.SelectedIndexChanged
        cambiaBoton(True)
    End Sub

    ''' <summary>
    ''' Every connection field shares this handler, so editing any of them has the same effect as
    ''' changing the tab or the security option.
    ''' </summary>
    Private Sub TB_TextChanged(sender As Object, e As EventArgs) Handles TBbasedatos.TextChanged, TBficheroMDB.TextChanged, _
            TBpassword_1.TextChanged, TBpassword_2.TextChanged, TBservidor.TextChanged, TBusuario_1.TextChanged, TBusuario_2.TextChanged, _
            TBConexion.TextChanged
        cambiaBoton(True)
    End Sub
End Class
