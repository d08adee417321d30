' Shows and edits the storage settings of one sector of an aquifer, kept in the INFO table of the
' file database at funAcaro.oArchiLlena. Picking an aquifer in cmbDatos_1 sets sCodiAcu and fills
' cmbDatos_2 with its sectors. Selecting a sector sets nSector and loads that INFO row into the
' labels and text boxes. The piezometer details come from the main database connection. In edit
' mode the user can pick a piezometer from frmSerieDesdeBDA (its tomaPunto event fills the
' labels), pick a series file, change NPL and the maximum reserve, and edit the filling curve in
' frmCurvaLlenado, which is held in laTablaAux. Save writes the curve table first and then the
' INFO row. Load must finish before bMeMeto turns True, and the combo and focus handlers ignore
' events until then.
Imports funGene.funMisce
Imports funGene.funExtensiones
Imports funGene.funDeclara
Imports funGene.funGene
Imports funGene.funADO
Imports funGene.funCadenas
Imports funGene.funMates
Imports funGene.funValidaTeclas

Public Class frmTablasLlenado
    Inherits braraZo.ctlFormRelleno

    ''' <summary>
    ''' Rows of ALI_ACUI with ACUIFERO from the left join; each cmbDatos_1 item wraps one of these
    ''' rows.
    ''' </summary>
    Dim tablaAcui As DataTable
    Dim tablaSector As DataTable
    ''' <summary>
    ''' sCodiAcu and nSector are the key of the INFO row on screen. The combo handlers set them;
    ''' actualizaCampos uses them in its WHERE clause and cmdTabla_Click uses them in the curve form
    ''' title.
    ''' </summary>
    Dim sCodiAcu As String
    Dim nSector As Integer

    ''' <summary>
    ''' Edited curve returned by frmCurvaLlenado, kept only when that form reports changes.
    ''' cmdTabla_Click resets it to Nothing each time, and a save rewrites the table only when it
    ''' holds more than three rows.
    ''' </summary>
    Dim laTablaAux As DataTable = Nothing
    ''' <summary>
    ''' WithEvents so that fTablaBDA_tomaPunto receives its picks. One instance is reused while it
    ''' is not disposed, and FormClosing closes it.
    ''' </summary>
    Private WithEvents fTablaBDA As funTrasero.frmSerieDesdeBDA
    ''' <summary>
    ''' False until Load finishes, so events raised while iniFormu fills the controls do not run the
    ''' selection or change-tracking logic.
    ''' </summary>
    Dim bMeMeto As Boolean
    ''' <summary>
    ''' Set by BAceptar_Click; FormClosing checks it so that closing from the title bar still goes
    ''' through the Cancel path.
    ''' </summary>
    Dim bCerrarForm As Boolean = False
    ''' <summary>
    ''' Set by a file pick, by a changed NPL or reserve, or by a changed curve; iniFormu resets it.
    ''' </summary>
    Dim bHayCambios As Boolean
    ''' <summary>
    ''' True outside edit mode; passed to frmCurvaLlenado to make the curve read-only.
    ''' </summary>
    Dim bSoloLeer As Boolean
    ''' <summary>
    ''' Text of txtDatos_3 or txtDatos_4 captured on GotFocus and compared on LostFocus.
    ''' </summary>
    Dim sTexto As String

    Private elToolTip As ToolTip

    ''' <summary>
    ''' Default culture; Load replaces it with the library language before calling
    ''' Establecer_Idioma.
    ''' </summary>
    Dim sIdioma As String = "es-ES"

    ''' <summary>
    ''' The '&amp;' prefix makes the first letter of each caption its access key. The title comes
    ''' from this form's resources in the chosen culture. Any exception, such as an unknown culture
    ''' name, is reported through idiomaError with that name.
    ''' </summary>
    Private Sub Establecer_Idioma()
        Dim rm As Resources.ResourceManager

        Try
            BAceptar_1.Text = "&" & funGene.funDeclara.APLI_GENE_ITEM_ACEPTAR
            BAceptar_0.Text = "&" & funGene.funDeclara.APLI_GENE_ITEM_CANCELAR

            elToolTip.SetToolTip(BAceptar_1, funGene.funDeclara.APLI_GENE_ITEM_ACEPTAR)
            elToolTip.SetToolTip(BAceptar_0, funGene.funDeclara.APLI_GENE_ITEM_CANCELAR)

            rm = New Resources.ResourceManager(GetType(frmTablasLlenado))
            ' GetString without a culture argument uses CurrentUICulture, so the culture must be
            ' set before it. The setting then applies to the whole UI thread.
            Threading.Thread.CurrentThread.CurrentUICulture = New Globalization.CultureInfo(sIdioma)
            Me.Text = rm.GetString("titulo")
        Catch ex As Exception
            funGene.funDeclara.idiomaError(sIdioma)
        End Try
    End Sub

    Public Sub New()

        ' Llamada necesaria para el diseñador.
        InitializeComponent()

        ' Agregue cualquier inicialización después de la llamada a InitializeComponent().

    End Sub

    ''' <summary>
    ''' Writes the values on screen back into the INFO row for sCodiAcu and nSector. Returns what
    ''' ejecutaComando returns, or False when no connection could be created. The caller ignores the
    ''' result.
    ''' </summary>
    Private Function actualizaCampos() As Boolean
        Dim sSql As String

        Dim miConexion As OleDb.OleDbConnection = funGene.funADO.creaConexion(funAcaro.oArchiLlena.NombreCompleto, 0, "")

        If miConexion IsNot Nothing Then

            ' NPL and RESERVA_MAX go in as unquoted literals written with the invariant culture.
            ' The text columns double single quotes.
            sSql = "UPDATE [INFO] SET " & _
            "  [PIEZOMETRO_HOJA] = '" & Replace(lblDatos_1.Text, "'", "''") & "'," & _
            "[PIEZOMETRO_OCT]  = '" & Replace(lblDatos_2.Text, "'", "''") & "'," & _
            "[PIEZOMETRO_TOMA] = '" & Replace(lblDatos_3.Text, "'", "''") & "'," & _
            "[NPL]             = " & CSng(txtDatos_3.Text.ToNumber).ToString(Globalization.CultureInfo.InvariantCulture) & "," & _
            "[RESERVA_MAX]     = " & CSng(txtDatos_4.Text.ToNumber).ToString(Globalization.CultureInfo.InvariantCulture) & "," & _
            "[TABLA_LLENADO]   = '" & Replace(lblDatos_7.Text, "'", "''") & "'," & _
            "[ARCHIVO_PIEZO]   = '" & Replace(txtBuscar_0.Text, "'", "''") & "'" & _
            " WHERE [C_ACU]  = '" & Replace(sCodiAcu, "'", "''") & "'" & _
            " AND [SECTOR] = " & nSector.ToString & ";"

            Return funGene.funADO.ejecutaComando(miConexion, sSql)

        End If

        Return False

    End Function

    ''' <summary>
    ''' Rebuilds the table named in lblDatos_7 from laTablaAux: drop it if present, create it with
    ''' two nullable real columns, then insert the rows. Returns True only after Update finishes; a
    ''' missing connection, a failed drop or create, or fewer than four rows gives False.
    ''' </summary>
    Private Function creaCargaTablaLlenado() As Boolean
        Dim sNombre As String
        Dim sCampos As String
        Dim sSql As String

        Dim comd As OleDb.OleDbDataAdapter
        Dim icb As OleDb.OleDbCommandBuilder
        Dim bHayTabla As Boolean = True

        Dim miConexion As OleDb.OleDbConnection
        sNombre = lblDatos_7.Text

        If laTablaAux IsNot Nothing AndAlso laTablaAux.Rows.Count > 3 Then
            miConexion = funGene.funADO.creaConexion(funAcaro.oArchiLlena.NombreCompleto, 0, "")
            If miConexion IsNot Nothing Then
                If funGene.funADO.existeTabla(miConexion, sNombre) Then

                    ' A table already under this name is dropped first; if it cannot be, nothing
                    ' is written.
                    bHayTabla = funGene.funADO.borraTabla(miConexion, sNombre)

                End If
                If bHayTabla Then

                    ' These column names must match the ones cmdTabla_Click selects, so the next
                    ' read of the curve finds them.
                    sCampos = "[RESERVA_hm³] real NULL," & _
                    "[NPIEZOMETRO_msnm] real NULL"

                    If funGene.funADO.creaTabla(miConexion, sNombre, sCampos) Then
                        Try
                            sSql = "SELECT * FROM " & sNombre & ";"
                            comd = New OleDb.OleDbDataAdapter(sSql, miConexion)
                            icb = New OleDb.OleDbCommandBuilder(comd)
                            comd.InsertCommand = icb.GetInsertCommand()
                            ' The table was just created empty, so Fill adds no rows. Update then
                            ' inserts the rows of laTablaAux whose RowState is Added, using the
                            ' builder's insert command. Any exception is shown and ends in a False
                            ' return.
                            comd.Fill(laTablaAux)

                            comd.Update(laTablaAux)

                            Return True

                        Catch ex As Exception
                            MsgBox(ex.Message, MsgBoxStyle.Exclamation)
                        End Try
                    End If

                End If


            End If
        End If

        Return False

    End Function

    ''' <summary>
    ''' Enables or disables OK and returns its argument unchanged, so the check in BAceptar_Click
    ''' passes whenever this is called with True.
    ''' </summary>
    Public Function DaButi(ByVal bTodoOK As Boolean) As Boolean

        BAceptar_1.Enabled = bTodoOK
        Return bTodoOK

    End Function

    ''' <summary>
    ''' Hides and disables every editing control and fills the aquifer list. If controlConexionBD is
    ''' False it exits at once, which leaves the list empty, OK disabled and the resets at the end
    ''' skipped.
    ''' </summary>
    Private Sub iniFormu()
        Dim miConexion As OleDb.OleDbConnection
        Dim sSql As String
        Dim rPozo As DataRow

        btnEdit.Visible = False

        ' panNombre sits over cmbDatos_2 but stays hidden.
        panNombre.Location = cmbDatos_2.Location
        panNombre.Visible = False

        cmdAccion.Enabled = False
        cmdBuscar_0.Enabled = False
        txtBuscar_0.Enabled = False

        txtDatos_1.Enabled = False
        txtDatos_2.Enabled = False

        txtDatos_3.Enabled = False
        txtDatos_4.Enabled = False

        If Not funDeclara.controlConexionBD Then Exit Sub

        miConexion = funGene.funADO.creaConexion(funAcaro.oArchiLlena.NombreCompleto, 0, "")
        If miConexion IsNot Nothing Then
            cmbDatos_1.Items.Clear()

            ' The left join keeps aquifers that have no ACUIFEROS row. Their ACUIFERO is empty, so
            ' they are drawn red and get no sectors.
            sSql = "SELECT ALI_ACUI.C_ACU, ALI_ACUI.NOMBRE, ACUIFEROS.ACUIFERO" & _
                   " FROM ALI_ACUI LEFT JOIN ACUIFEROS ON ALI_ACUI.C_ACU = ACUIFEROS.C_ACU" & _
                   " ORDER BY ALI_ACUI.NOMBRE;"

            tablaAcui = funGene.funADO.SacaTabla(miConexion, sSql)
            If tablaAcui IsNot Nothing Then

                For Each rPozo In tablaAcui.Rows

                    ' Each item keeps the whole row and shows NOMBRE, so the handlers can read
                    ' C_ACU and ACUIFERO through oDato.
                    cmbDatos_1.Items.Add(New vTipoDuploObjeto(rPozo, rPozo("NOMBRE").ToString))

                Next

            End If

            ' OK is enabled only once the connection exists; Load disabled it beforehand.
            Call DaButi(True)
        End If

        bSoloLeer = True
        bHayCambios = False

    End Sub


    ''' <summary>
    ''' The index comes from the button name's suffix: 1 means OK, any other value means Cancel.
    ''' bCerrarForm is set before Hide so that FormClosing does not run the Cancel path a second
    ''' time.
    ''' </summary>
    Private Sub BAceptar_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles _
        BAceptar_0.Click, BAceptar_1.Click

        Dim bTodoOK As Boolean
        Dim nIndex As Integer
        Dim oBoton As Button

        oBoton = sender
        nIndex = funGene.funMisce.getIndex(oBoton.Name)

        bTodoOK = True
        If nIndex = 1 Then
            bTodoOK = Me.DaButi(True)
            If Not bTodoOK Then Exit Sub
            bCerrarForm = True
            Me.DialogResult = Windows.Forms.DialogResult.OK
        Else
            bCerrarForm = True
            Me.DialogResult = Windows.Forms.DialogResult.Cancel
        End If


        Me.Hide()

    End Sub

    Private Sub btnEdit_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnEdit.Click
    End Sub

    Private Sub btnSiNo_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnSiNo_0.Click, btnSiNo_1.Click
    End Sub

    ''' <summary>
    ''' Owner-drawn list: names of aquifers with an ACUIFEROS entry are blue and the rest red. Index
    ''' -1 (no item) draws only the background and focus rectangle.
    ''' </summary>
    Private Sub cmbDatos_1_DrawItem(ByVal sender As Object, ByVal e As System.Windows.Forms.DrawItemEventArgs) Handles cmbDatos_1.DrawItem

        Dim rInfo As DataRow
        Dim vTipo As vTipoDuploObjeto
        Dim rect As System.Drawing.Rectangle
        Dim AColor As System.Drawing.Brush
        Dim nAlto As Integer

        If e.Index < 0 Then
            e.DrawBackground()
            e.DrawFocusRectangle()
        Else

            vTipo = DirectCast(cmbDatos_1.Items(e.Index), vTipoDuploObjeto)

            rInfo = vTipo.oDato
            ' el rectángulo dentro del que se va a pintar el item en el combo
            ' tomo el rectángulo básico y le quito 2 píxeles por arriba y por abajo para separar los items

            'http://www.codeproject.com/KB/combobox/componentowidecombobox.aspx?msg=2767484

            rect = New System.Drawing.Rectangle(2, e.Bounds.Top + 2, e.Bounds.Width, e.Bounds.Height - 2)

            ' se pinta el fondo
            e.DrawBackground()

            ' se pinta el rectángulo que lo delimita cuando se navega por él 
            e.DrawFocusRectangle()

            If rInfo("ACUIFERO").ToString <> "" Then
                AColor = Brushes.Blue
            Else
                AColor = Brushes.Red
            End If

            ' Centres the text vertically with integer division: bounds top 40, height 20, font
            ' height 13 gives (20-13)\2+40 = 43.
            nAlto = (e.Bounds.Height - cmbDatos_1.Font.Height) \ 2 + e.Bounds.Top

            e.Graphics.DrawString(rInfo("NOMBRE").ToString, cmbDatos_1.Font, AColor, 5, nAlto)
        End If

    End Sub


    Private Sub cmbDatos_1_MeasureItem(ByVal sender As Object, ByVal e As System.Windows.Forms.MeasureItemEventArgs) Handles cmbDatos_1.MeasureItem

    End Sub

    ''' <summary>
    ''' Clears every field, then sets sCodiAcu from the chosen row. Setting cmbDatos_2.SelectedIndex
    ''' to 0 raises that combo's handler, which loads the first sector's INFO row. When the aquifer
    ''' has no sectors, nSector is not changed here.
    ''' </summary>
    Private Sub cmbDatos_1_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmbDatos_1.SelectedIndexChanged

        Dim vTipo As vTipoDuploObjeto
        Dim sSql As String
        Dim tabla As DataTable
        Dim rInfo As DataRow

        If bMeMeto Then

            vTipo = DirectCast(cmbDatos_1.SelectedItem, vTipoDuploObjeto)

            txtDatos_3.Text = ""
            txtDatos_4.Text = ""
            txtBuscar_0.Text = ""

            lblDatos_1.Text = ""
            lblDatos_2.Text = ""
            lblDatos_3.Text = ""
            lblDatos_4.Text = ""
            lblDatos_5.Text = ""
            lblDatos_6.Text = ""
            lblDatos_7.Text = ""

            txtDatos_1.Text = ""
            chkDatos_1.Checked = False

            sCodiAcu = vTipo.oDato("C_ACU").ToString
            txtDatos_2.Text = sCodiAcu

            cmbDatos_2.Items.Clear()
            ' Sectors and the SECTORES/SUMA summary are loaded only for aquifers that have an
            ' ACUIFEROS entry.
            If vTipo.oDato("ACUIFERO").ToString <> "" Then

                sSql = "SELECT SECTOR, REGION FROM SECTORES WHERE C_ACU = '" & Replace(sCodiAcu, "'", "''") & "' ORDER BY SECTOR;"
                tablaSector = funGene.funADO.SacaTabla(sSql, funAcaro.oArchiLlena.NombreCompleto, 0, "")

                If tablaSector IsNot Nothing Then

                    For Each rInfo In tablaSector.Rows

                        cmbDatos_2.Items.Add(New vTipoDuploObjeto(rInfo, rInfo("REGION").ToString))

                    Next

                    If cmbDatos_2.Items.Count > 0 Then

                        cmbDatos_2.SelectedIndex = 0

                    End If

                End If

                sSql = "SELECT SECTORES, SUMA FROM ACUIFEROS WHERE C_ACU = '" & Replace(sCodiAcu, "'", "''") & "' ;"
                tabla = funGene.funADO.SacaTabla(sSql, funAcaro.oArchiLlena.NombreCompleto, 0, "")
                If tabla IsNot Nothing Then
                    If tabla.Rows.Count > 0 Then
                        txtDatos_1.Text = tabla.Rows(0)("SECTORES").ToString
                        chkDatos_1.Checked = CBool(tabla.Rows(0)("SUMA"))
                    End If
                End If

            End If


        End If

    End Sub


    ''' <summary>
    ''' Loads the INFO row for the chosen sector. The piezometer sheet, octant and point stored in
    ''' that row are then used to look up its name, province and municipality among TOMA rows of
    ''' type B. A missing INFO row or a failed query clears all the fields.
    ''' </summary>
    Private Sub cmbDatos_2_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmbDatos_2.SelectedIndexChanged

        Dim sSql As String
        Dim vTipo As vTipoDuploObjeto
        Dim rInfo As DataRow
        Dim tablaA As DataTable

        Dim tablaB As DataTable
        Dim rInfB As DataRow

        If bMeMeto Then
            vTipo = DirectCast(cmbDatos_2.SelectedItem, vTipoDuploObjeto)
            nSector = CInt(vTipo.oDato("SECTOR"))

            sSql = "SELECT * FROM INFO WHERE C_ACU = '" & Replace(sCodiAcu, "'", "''") & "' AND SECTOR = " & nSector.ToString & ";"
            tablaA = funGene.funADO.SacaTabla(sSql, funAcaro.oArchiLlena.NombreCompleto, 0, "")
            If tablaA IsNot Nothing Then
                If tablaA.Rows.Count > 0 Then
                    rInfo = tablaA.Rows(0)

                    lblDatos_1.Text = rInfo("PIEZOMETRO_HOJA").ToString
                    lblDatos_2.Text = rInfo("PIEZOMETRO_OCT").ToString
                    lblDatos_3.Text = rInfo("PIEZOMETRO_TOMA").ToString

                    sSql = "SELECT TOMA.NOMBRE, PROV.DESCRI AS PROVINCIA, TM.DESCRI AS MUNICIPIO" & _
                           " FROM (TOMA INNER JOIN PROV ON TOMA.C_PROV = PROV.C_PROV)" & _
                           " INNER JOIN TM ON (TOMA.C_TM = TM.C_TM) AND (TOMA.C_PROV = TM.C_PROV)" & _
                           " WHERE " & _
                           " C_HOJA = '" & Replace(lblDatos_1.Text, "'", "''") & "'" & _
                           "   AND  C_OCT  = '" & Replace(lblDatos_2.Text, "'", "''") & "'" & _
                           "   AND  C_TOMA = '" & Replace(lblDatos_3.Text, "'", "''") & "'" & _
                           "   AND (TIPO   = 'B'    OR  TIPO   = 'b') "

                    ' This lookup uses the main database connection, not the file at oArchiLlena
                    ' that holds INFO.
                    tablaB = funGene.funADO.SacaTabla(funDeclara.miConexionBD.Conexion, sSql)
                    If tablaB IsNot Nothing Then
                        If tablaB.Rows.Count > 0 Then
                            rInfB = tablaB.Rows(0)
                            lblDatos_4.Text = rInfB("NOMBRE").ToString
                            lblDatos_5.Text = rInfB("PROVINCIA").ToString
                            lblDatos_6.Text = rInfB("MUNICIPIO").ToString
                        Else
                            lblDatos_4.Text = ""
                            lblDatos_5.Text = ""
                            lblDatos_6.Text = ""
                        End If
                    Else
                        lblDatos_4.Text = ""
                        lblDatos_5.Text = ""
                        lblDatos_6.Text = ""
                    End If

                    txtDatos_3.Text = rInfo("NPL").ToString
                    txtDatos_4.Text = rInfo("RESERVA_MAX").ToString

                    lblDatos_7.Text = rInfo("TABLA_LLENADO").ToString

                    txtBuscar_0.Text = rInfo("ARCHIVO_PIEZO").ToString

                Else

                    lblDatos_1.Text = ""
                    lblDatos_2.Text = ""
                    lblDatos_3.Text = ""
                    lblDatos_4.Text = ""
                    lblDatos_5.Text = ""
                    lblDatos_6.Text = ""

                    txtDatos_3.Text = ""
                    txtDatos_4.Text = ""

                    lblDatos_7.Text = ""

                    txtBuscar_0.Text = ""

                End If
            Else

                lblDatos_1.Text = ""
                lblDatos_2.Text = ""
                lblDatos_3.Text = ""
                lblDatos_4.Text = ""
                lblDatos_5.Text = ""
                lblDatos_6.Text = ""

                txtDatos_3.Text = ""
                txtDatos_4.Text = ""

                lblDatos_7.Text = ""

                txtBuscar_0.Text = ""

            End If

        End If

    End Sub

    ''' <summary>
    ''' Opens the piezometer browser as an owned window. Choosing a row there raises tomaPunto,
    ''' which fills the piezometer labels.
    ''' </summary>
    Private Sub cmdAccion_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdAccion.Click

        If fTablaBDA Is Nothing OrElse fTablaBDA.IsDisposed Then
            fTablaBDA = funTrasero.frmSerieDesdeBDA.Instance(funDeclara.miConexionBD, 15)
            Me.AddOwnedForm(fTablaBDA)
        End If

        Me.AddOwnedForm(fTablaBDA)

        fTablaBDA.Show()

    End Sub

    ''' <summary>
    ''' Accepts only a .txt file whose folder equals funAcaro.dirSeries, and stores only its name
    ''' with extension. A file picked from any other folder leaves txtBuscar_0 unchanged.
    ''' </summary>
    Private Sub cmdBuscar_0_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdBuscar_0.Click

        Dim arrArchivos As ArrayList
        Dim sDirectorio As String
        Dim oArchi As funGene.clsArchivo

        sDirectorio = funAcaro.dirSeries

        oArchi = New funGene.clsArchivo
        arrArchivos = funGene.funGene.buscaArchivo(True, funGene.funDeclara.APLI_GENE_AVISO10 & " Trasero...", sDirectorio, _
                                         "*.txt", "txt", funTrasero.funDeclara.APLI_TRASERO_FILTROARCHI, 1, False)
        If arrArchivos.Count > 0 Then
            oArchi = DirectCast(arrArchivos(0), funGene.clsArchivo)
            If oArchi.NombreCompleto <> "" Then
                If oArchi.ExtensionArchivo.ToLower = "txt" Then
                    If oArchi.PathBarra = sDirectorio Then

                        txtBuscar_0.Text = oArchi.NombreArchivoExtension

                        bHayCambios = True

                    End If
                End If
            End If

        End If

    End Sub

    ''' <summary>
    ''' Button 1 enters edit mode; 2 saves and 3 cancels, and both return to read-only mode. Both
    ''' combos stay locked while editing, so sCodiAcu and nSector cannot change under the edit.
    ''' </summary>
    Private Sub cmdOpera_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdOpera_1.Click, _
        cmdOpera_2.Click, cmdOpera_3.Click

        Dim nIndex As Integer
        Dim oBoton As Button

        oBoton = sender

        If oBoton.Name = "" Then Exit Sub
        nIndex = funGene.funMisce.getIndex(oBoton.Name)

        Select Case nIndex
            Case 1  'editar
                bSoloLeer = False
                cmdOpera_1.Enabled = False
                cmdOpera_2.Visible = True
                cmdOpera_3.Visible = True

                cmbDatos_1.Enabled = False
                cmbDatos_2.Enabled = False
                btnEdit.Visible = True

                cmdAccion.Enabled = True
                cmdBuscar_0.Enabled = True

                txtDatos_3.Enabled = True
                txtDatos_4.Enabled = True

            Case 2, 3  'guardar/cancelar
                bSoloLeer = True
                cmdOpera_1.Enabled = True
                cmdOpera_2.Visible = False
                cmdOpera_3.Visible = False

                ' Save writes the curve table, when one was edited, before the INFO row; both use
                ' lblDatos_7 as the table name. Their results are not checked.
                If nIndex = 2 Then
                    If laTablaAux IsNot Nothing AndAlso laTablaAux.Rows.Count > 3 Then
                        Call creaCargaTablaLlenado()
                    End If
                    Call actualizaCampos()
                Else
                    ' Cancel re-reads the INFO row through the sector handler, which throws away
                    ' unsaved field edits.
                    Call cmbDatos_2_SelectedIndexChanged(cmbDatos_2, New System.EventArgs)
                End If

                cmbDatos_1.Enabled = True
                cmbDatos_2.Enabled = True
                btnEdit.Visible = False

                cmdAccion.Enabled = False
                cmdBuscar_0.Enabled = False

                txtDatos_3.Enabled = False
                txtDatos_4.Enabled = False

        End Select

    End Sub

    ''' <summary>
    ''' Reads the curve named in lblDatos_7, sorted by reserve, and opens it in frmCurvaLlenado,
    ''' read-only unless in edit mode. The edited table is kept only on OK with changes. With an
    ''' empty name or no rows, no form opens and laTablaAux stays Nothing.
    ''' </summary>
    Private Sub cmdTabla_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdTabla.Click

        Dim tablaC As DataTable
        Const sTitulo As String = "[RESERVA_hm³],[NPIEZOMETRO_msnm]"
        Dim sSql As String
        Dim miForm As frmCurvaLlenado

        laTablaAux = Nothing

        If lblDatos_7.Text <> "" Then
            sSql = "SELECT " & sTitulo & " FROM " & lblDatos_7.Text & " ORDER BY [RESERVA_hm³];"
            tablaC = funGene.funADO.SacaTabla(sSql, funAcaro.oArchiLlena.NombreCompleto, 0, "")
            If tablaC IsNot Nothing Then
                If tablaC.Rows.Count > 0 Then
                    miForm = New frmCurvaLlenado(sCodiAcu & " - " & nSector.ToString, tablaC, bSoloLeer)
                    If miForm.ShowDialog(Me) = Windows.Forms.DialogResult.OK Then
                        bHayCambios = bHayCambios Or miForm.HayCambios
                        If miForm.HayCambios Then
                            laTablaAux = miForm.Tabla
                        End If
                    End If
                    miForm.Close()
                    miForm.Dispose()
                End If

            End If
        End If


    End Sub

    ''' <summary>
    ''' A close that is not started by OK or Cancel is routed through Cancel, so DialogResult
    ''' becomes Cancel. The piezometer browser is closed with this form.
    ''' </summary>
    Private Sub frmTablasLlenado_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing

        If Not bCerrarForm Then
            Call BAceptar_Click(BAceptar_0, New System.EventArgs)
        End If

        If fTablaBDA IsNot Nothing AndAlso Not fTablaBDA.IsDisposed Then
            fTablaBDA.Close()
            fTablaBDA = Nothing
        End If

    End Sub

    ''' <summary>
    ''' The tooltip must exist before Establecer_Idioma uses it. OK is disabled before iniFormu,
    ''' which enables it only if a connection opens. bMeMeto is set last so the setup events are
    ''' ignored.
    ''' </summary>
    Private Sub frmTablasLlenado_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load

        elToolTip = New ToolTip


        cmdOpera_1.Visible = True
        cmdOpera_2.Visible = False
        cmdOpera_3.Visible = False

        sIdioma = funGene.funDeclara.IdiomaDeLaLibreria
        Call Establecer_Idioma()

        ' Centres only the location on the primary screen: screen width 1920 and form width 800
        ' give x = 560.
        Me.SetBounds((Screen.PrimaryScreen.Bounds.Width - Me.Width) \ 2, _
                     (Screen.PrimaryScreen.Bounds.Height - Me.Height) \ 2, _
                     0, 0, BoundsSpecified.Location)

        Call DaButi(False)

        Call iniFormu()

        bMeMeto = True

    End Sub

    ''' <summary>
    ''' Copies cells 0-2 of the first selected row (piezometer key), cell 3 (name) and cells 8 and 9
    ''' (shown as province and municipality) into the labels. An exception stops the copy, and the
    ''' labels already set keep their new values.
    ''' </summary>
    Private Sub fTablaBDA_tomaPunto(oFilas As System.Windows.Forms.DataGridViewSelectedRowCollection) Handles fTablaBDA.tomaPunto

        Dim oFila As DataGridViewRow

        Try

            oFila = oFilas.Item(0)

            lblDatos_1.Text = oFila.Cells(0).Value.ToString
            lblDatos_2.Text = oFila.Cells(1).Value.ToString
            lblDatos_3.Text = oFila.Cells(2).Value.ToString

            lblDatos_4.Text = oFila.Cells(3).Value.ToString
            lblDatos_5.Text = oFila.Cells(8).Value.ToString
            lblDatos_6.Text = oFila.Cells(9).Value.ToString

        Catch ex As Exception
        End Try

    End Sub

    ''' <summary>
    ''' Records the text before editing, only after Load, for the change test in LostFocus.
    ''' </summary>
    Private Sub txtDatos_3_GotFocus(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtDatos_3.GotFocus, txtDatos_4.GotFocus

        Dim oTexto As TextBox

        oTexto = CType(sender, TextBox)

        If bMeMeto Then
            sTexto = oTexto.Text
        End If

    End Sub

    ''' <summary>
    ''' Index 3 (NPL) accepts decimal numbers and index 4 (reserve) accepts whole numbers. Control
    ''' characters below 32 pass unfiltered. Enter is consumed and turned into Tab so that focus
    ''' moves on.
    ''' </summary>
    Private Sub txtDatos_3_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtDatos_3.KeyPress, txtDatos_4.KeyPress

        Dim nIndex As Integer
        Dim nKeyAsci As Integer
        Dim oTexto As TextBox

        oTexto = CType(sender, TextBox)
        nIndex = funGene.funMisce.getIndex(oTexto.Name)

        nKeyAsci = AscW(e.KeyChar)
        If nKeyAsci >= 32 Then

            Select Case nIndex
                Case 3
                    e = funGene.funValidaTeclas.limitaTeclas(sender, e, funGene.funValidaTeclas.RestriccionTeclas.Solo_numeros_decimal, "")

                Case 4
                    e = funGene.funValidaTeclas.limitaTeclas(sender, e, funGene.funValidaTeclas.RestriccionTeclas.Solo_numeros, "")

            End Select

        End If

        If nKeyAsci = 13 Then
            e.Handled = True
            SendKeys.Send("{TAB}")
        End If
    End Sub

    ''' <summary>
    ''' Clamps and reformats the value: NPL to -1000..1000, reserve to 1..1000000. For example, a
    ''' reserve of 0 becomes 1 and an NPL of 2500 becomes 1000. Any difference from the text
    ''' captured on focus, including one caused only by reformatting, flags a change.
    ''' </summary>
    Private Sub txtDatos_3_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtDatos_3.LostFocus, txtDatos_4.LostFocus

        Dim nIndex As Integer
        Dim oTexto As TextBox
        Dim nValor As Single

        oTexto = CType(sender, TextBox)
        nIndex = funGene.funMisce.getIndex(oTexto.Name)

        nValor = CSng(oTexto.Text.ToNumber)

        If nIndex = 3 Then
            oTexto.Text = funGene.funCadenas.fFormatoLimitado(funGene.funMates.fMax(-1000.0F, funGene.funMates.fMin(nValor, 1000.0F)), 5, True)
        Else
            oTexto.Text = funGene.funCadenas.fFormatoLimitado(funGene.funMates.fMax(1.0F, funGene.funMates.fMin(nValor, 1000000.0F)), 5, True)
        End If

        If bMeMeto Then
            If sTexto <> oTexto.Text Then
                bHayCambios = True
            End If
        End If


    End Sub

    Private Sub txtDatos_3_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtDatos_3.TextChanged

    End Sub
End Class
