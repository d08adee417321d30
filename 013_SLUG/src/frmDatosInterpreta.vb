''' <summary>
''' Edits one slug-test interpretation of a project in an MDI child form. meteDatos with a project
''' loads the first interpretation of the first test of the first well and fills the text boxes,
''' check boxes and combos from it. The change handlers then write user edits straight back into
''' that interpretation object. bMeMeto stops those handlers from reacting while the code fills
''' controls itself, and bHayCambios collects edits until sacaDatos folds them into the project's
''' own flag. Choosing a method in cmbDatos_1 decides which fields, formula panels and lock toggles
''' are visible, and comprobar checks the well geometry the chosen method needs.
''' </summary>
Friend Class frmDatosInterpreta
    Inherits braraZo.ctlFormRelleno
    Implements funGene.funDeclara.IFormuChild

    ''' <summary>
    ''' Raised when a numeric field (index below 10) leaves focus with a value that differs from the
    ''' one it had on entry.
    ''' </summary>
    Public Event CambiaDatosCalculo()
    ''' <summary>
    ''' Raised after the name field (index 10) is written back to the interpretation.
    ''' </summary>
    Public Event CambiaNombre()
    ''' <summary>
    ''' Carries the tab number worked out from the clicked header label, 1 to 3.
    ''' </summary>
    Public Event CambiaPesta(ByVal nIndex As Integer)
    ''' <summary>
    ''' Raised straight away when a lock toggle changes, and on deactivation whenever edits are
    ''' pending.
    ''' </summary>
    Public Event HeCambiado(ByVal obj As funGene.funDeclara.IFormuChild) Implements funGene.funDeclara.IFormuChild.HeCambiado

    ''' <summary>
    ''' Set only by the public meteDatos. The text handlers store nothing while it is Nothing.
    ''' </summary>
    Private eseProyecto As funSLUG.clsProyectoSlugTest
    ''' <summary>
    ''' The interpretation being edited. The handlers change it in place, so edits reach the project
    ''' without a separate save step.
    ''' </summary>
    Private esaInterpreta As funSLUG.clsInterpretaSlug
    ''' <summary>
    ''' Both this and nOrden come from the constructor's miOrden. nOrden is the value passed to
    ''' controlValorCampo for formatting.
    ''' </summary>
    Private nIndice As Integer
    Private nOrden As Integer
    ''' <summary>
    ''' Pending-edit flag. meteDatos, iniFormu and sacaDatos clear it; TextChanged and the check box
    ''' and combo handlers set it.
    ''' </summary>
    Private bHayCambios As Boolean
    ''' <summary>
    ''' True lets the change handlers treat events as user edits. It is held False while the code
    ''' fills controls, so those fills leave the interpretation and bHayCambios alone.
    ''' </summary>
    Private bMeMeto As Boolean
    Private nOpcion As Integer
    ''' <summary>
    ''' Applied as the form location on Load.
    ''' </summary>
    Private pAquiEstoy As Point
    ''' <summary>
    ''' Text of the focused box, captured on GotFocus. LostFocus and TextChanged compare against it
    ''' to detect a real edit.
    ''' </summary>
    Private sTexto As String
    ''' <summary>
    ''' Only cerrarMe sets this. FormClosing cancels every close while it is False.
    ''' </summary>
    Private bCerrarForm As Boolean

#Region "propiedades"
    Public Property HayCambios() As Boolean Implements funGene.funDeclara.IFormuChild.HayCambios
        Get
            Return bHayCambios
        End Get
        Set(ByVal value As Boolean)
            bHayCambios = value
        End Set
    End Property

    Public Property Index() As Integer Implements funGene.funDeclara.IFormuChild.Index
        Get
            Return nIndice
        End Get
        Set(ByVal Value As Integer)
            nIndice = Value
        End Set
    End Property

    Public Property LocaPorDefecto() As System.Drawing.Point Implements funGene.funDeclara.IFormuChild.LocaPorDefecto
        Get
            Return pAquiEstoy
        End Get
        Set(ByVal value As Point)
            pAquiEstoy = value
        End Set
    End Property

    Public Property MeMeto() As Boolean Implements funGene.funDeclara.IFormuChild.MeMeto
        Get
            Return bMeMeto
        End Get
        Set(ByVal value As Boolean)
            bMeMeto = value
        End Set
    End Property

    Public Property Orden() As Integer Implements funGene.funDeclara.IFormuChild.Orden
        Get
            Return nOrden
        End Get
        Set(ByVal Value As Integer)
            nOrden = Value
        End Set
    End Property

    Public Property Interpretacion() As funSLUG.clsInterpretaSlug
        Get
            Return esaInterpreta
        End Get
        Set(ByVal value As funSLUG.clsInterpretaSlug)
            ' The setter reloads every control through the private meteDatos rather than just
            ' storing the value. The getter returns the same object the handlers edit.
            meteDatos(value)
        End Set
    End Property

    Public ReadOnly Property Proyecto() As funGene.clsProyecto Implements funGene.funDeclara.IFormuChild.Proyecto
        Get
            ' Returns Nothing until the public meteDatos has been called.
            Return eseProyecto
        End Get
    End Property

    Public Property Nombre As String Implements funGene.funDeclara.IFormuChild.Nombre

    Public Property Texto As String Implements funGene.funDeclara.IFormuChild.Texto

#End Region

#Region "metodos"
    Public Sub cambiaIdioma() Implements funGene.funDeclara.IFormuChild.cambiaIdioma
        Try
            ' The resource manager is keyed to this form type, so GetString reads this form's
            ' localized strings in the current UI culture.
            Dim oRes As System.Resources.ResourceManager = New System.Resources.ResourceManager(GetType(frmDatosInterpreta))
            ' The culture is switched before any lookup, so every later GetString returns text in
            ' the application language.
            System.Threading.Thread.CurrentThread.CurrentUICulture = New System.Globalization.CultureInfo(funDeclara.idiomaAplicacion)

            Me.Text = oRes.GetString("titulo")
            lblIndice_1.Text = funGene.funExtensiones.ToUpperFirst(funGene.funDeclara.APLI_GENE_ITEM_PROYECTO)
            lblIndice_3.Text = funGene.funExtensiones.ToUpperFirst(funHidro.funDeclara.APLI_HIDRO_ITEM_POZO)
            lblIndice_5.Text = funGene.funExtensiones.ToUpperFirst(funSLUG.funDeclara.APLI_SLUG_ITEM_ENSAYO)
            lblIndice_7.Text = funGene.funExtensiones.ToUpperFirst(funSLUG.funDeclara.APLI_SLUG_ITEM_INTERPRETA)

            grpDatos.Text = oRes.GetString("grp_1")


            funDeclara.elToolTip.SetToolTip(txtDatos_1, oRes.GetString("tool_1"))
            funDeclara.elToolTip.SetToolTip(lblRotulo_1, oRes.GetString("tool_1"))
            funDeclara.elToolTip.SetToolTip(txtDatos_2, oRes.GetString("tool_2"))
            funDeclara.elToolTip.SetToolTip(lblRotulo_2, oRes.GetString("tool_2"))
            funDeclara.elToolTip.SetToolTip(txtDatos_3, oRes.GetString("tool_3"))
            funDeclara.elToolTip.SetToolTip(lblRotulo_3, oRes.GetString("tool_3"))

            funDeclara.elToolTip.SetToolTip(txtDatos_4, oRes.GetString("tool_4"))
            funDeclara.elToolTip.SetToolTip(lblRotulo_4, oRes.GetString("tool_4"))

            funDeclara.elToolTip.SetToolTip(txtDatos_6, oRes.GetString("tool_6"))
            funDeclara.elToolTip.SetToolTip(lblRotulo_6, oRes.GetString("tool_6"))
            funDeclara.elToolTip.SetToolTip(txtDatos_7, oRes.GetString("tool_7"))
            funDeclara.elToolTip.SetToolTip(lblRotulo_7, oRes.GetString("tool_7"))

            chkDatos_1.Text = oRes.GetString("chk_1")
            chkDatos_2.Text = oRes.GetString("chk_2")
            chkDatos_3.Text = oRes.GetString("chk_3")
            chkDatos_4.Text = oRes.GetString("chk_4")

            funDeclara.elToolTip.SetToolTip(txtDatos_8, oRes.GetString("tool_8"))
            funDeclara.elToolTip.SetToolTip(btn_1, oRes.GetString("btn_1"))

            lblRotulo_12.Text = funGene.funDeclara.APLI_GENE_ITEM_OBSERVA
            lblRotulo_10.Text = funGene.funExtensiones.ToUpperFirst(funGene.funDeclara.APLI_GENE_ITEM_NOMBRE)

            lblRotulo_13.Text = oRes.GetString("lbl_13")
            lblRotulo_4.Text = oRes.GetString("lbl_4")
            lblRotulo_5.Text = oRes.GetString("lbl_5")

            btn_2.Text = oRes.GetString("btn_2")
            funDeclara.elToolTip.SetToolTip(btn_2, oRes.GetString("tool_9"))

            lblInfo_7.Text = oRes.GetString("lblI_7")

            funDeclara.elToolTip.SetToolTip(chkCandado_1, funPibe.funDeclara.APLI_PIBE_TOOLTIP1)
            funDeclara.elToolTip.SetToolTip(chkCandado_2, funPibe.funDeclara.APLI_PIBE_TOOLTIP1)
            funDeclara.elToolTip.SetToolTip(chkCandado_3, funPibe.funDeclara.APLI_PIBE_TOOLTIP1)
            funDeclara.elToolTip.SetToolTip(chkCandado_4, funPibe.funDeclara.APLI_PIBE_TOOLTIP1)

            ' cambiaTipoEnsayo clears and refills the method list, which drops the selection. The
            ' index is saved first so, for example, a selected index 2 is put back as 2
            ' afterwards.
            Dim nIndex As Integer
            nIndex = If(cmbDatos_1.Items.Count > 0, cmbDatos_1.SelectedIndex, -1)

            cambiaTipoEnsayo()

            If cmbDatos_1.Items.Count > 0 And nIndex > -1 Then
                cmbDatos_1.SelectedIndex = nIndex
            End If

        Catch ex As Exception
            funGene.funDeclara.idiomaError(funDeclara.idiomaAplicacion)
        End Try
    End Sub

    ''' <summary>
    ''' The flag must be set before Close, or FormClosing would cancel the close and only hide the
    ''' form.
    ''' </summary>
    Public Sub cerrarMe() Implements funGene.funDeclara.IFormuChild.cerrarMe
        Try
            bCerrarForm = True
            Me.Close()
        Catch ex As System.Exception

        End Try
    End Sub

    ''' <summary>
    ''' Returns False as soon as one check shows its warning, and True only when all three groups
    ''' pass. Checks run in order: positive LI and RW, then the length ordering, then a positive LE.
    ''' </summary>
    Public Function comprobar() As Boolean Implements funGene.funDeclara.IFormuChild.comprobar
        Dim bResulta As Boolean
        bResulta = False
        ' A constant-head test, or any of the Hvorslev, Bouwer-Rice or high-conductivity methods,
        ' needs LI and RW above zero. For example, RW = 0 shows the warning and returns False.
        If esaInterpreta.MiEnsayo.TipoEnsayo = funSLUG.funDeclara.tipo_ensayo.NivelCte Or esaInterpreta.MODO = funSLUG.funDeclara.metodo_interpreta.Hvorslev Or esaInterpreta.MODO = funSLUG.funDeclara.metodo_interpreta.Bouwer Or esaInterpreta.MODO = funSLUG.funDeclara.metodo_interpreta.AltaConduc Then
            If esaInterpreta.MiEnsayo.LI <= 0 Or esaInterpreta.MiEnsayo.RW <= 0 Then
                MessageBox.Show(funSLUG.funDeclara.APLI_SLUG_AVISO102, funGene.funDeclara.APLI_GENE_AVISO37, MessageBoxButtons.OK, MessageBoxIcon.Warning)
                Exit Function
            End If
        End If
        ' Hvorslev and Bouwer-Rice need LI <= LW <= H. For example, LI = 2, LW = 3, H = 5 passes, and LI
        ' = 4, LW = 3 fails.
        If esaInterpreta.MODO = funSLUG.funDeclara.metodo_interpreta.Hvorslev Or esaInterpreta.MODO = funSLUG.funDeclara.metodo_interpreta.Bouwer Then
            Dim nLi, nLw As Single
            nLi = esaInterpreta.MiEnsayo.LI
            nLw = esaInterpreta.MiEnsayo.LW
            If nLi > nLw Then
                MessageBox.Show(funGene.funExtensiones.ToUpperFirst(funGene.funDeclara.APLI_GENE_ITEM_ERROR) + " Li > Lw", funGene.funDeclara.APLI_GENE_AVISO37, MessageBoxButtons.OK, MessageBoxIcon.Warning)
                Exit Function
            End If
            nLi = esaInterpreta.MiEnsayo.LW
            nLw = esaInterpreta.MiEnsayo.H
            If nLi > nLw Then
                MessageBox.Show(funGene.funExtensiones.ToUpperFirst(funGene.funDeclara.APLI_GENE_ITEM_ERROR) + " Lw > H", funGene.funDeclara.APLI_GENE_AVISO37, MessageBoxButtons.OK, MessageBoxIcon.Warning)
                Exit Function
            End If
        End If
        ' The high-conductivity method also needs a positive effective length LE. LE = 0 fails
        ' here.
        If esaInterpreta.MODO = funSLUG.funDeclara.metodo_interpreta.AltaConduc Then
            If esaInterpreta.LE <= 0 Then
                MessageBox.Show(funGene.funExtensiones.ToUpperFirst(funGene.funDeclara.APLI_GENE_ITEM_ERROR) + " Le <= 0", funGene.funDeclara.APLI_GENE_AVISO37, MessageBoxButtons.OK, MessageBoxIcon.Warning)
                Exit Function
            End If
        End If
        ' Reached only when no earlier check exited.
        bResulta = True

        Return bResulta
    End Function

    Public Sub habilitaMe(ByVal bSi As Boolean) Implements funGene.funDeclara.IFormuChild.habilitaMe
        Me.Enabled = bSi
    End Sub

    ''' <summary>
    ''' Fills the shape-factor list with 1 to 6, so list index i stands for FF value i + 1.
    ''' meteDatos and the cmbDatos_2 handler both rely on that mapping. Load calls this after
    ''' cambiaIdioma.
    ''' </summary>
    Public Sub iniFormu() Implements funGene.funDeclara.IFormuChild.iniFormu
        cmbDatos_2.Items.Clear()
        For i = 1 To 6
            cmbDatos_2.Items.Add(i)
        Next
        bHayCambios = False
    End Sub

    ''' <summary>
    ''' Always edits the interpretation at index 0 of the first test of the first well. The cast
    ''' requires that test to be a slug test.
    ''' </summary>
    Public Overloads Function meteDatos(ByVal miProyecto As funGene.clsProyecto) As Boolean Implements funGene.funDeclara.IFormuChild.meteDatos
        eseProyecto = miProyecto
        meteDatos(CType(eseProyecto.LosPozos(0).LosEnsayos(0), funSLUG.clsEnsayoSlug).LasInterpretaciones(0))
        bHayCambios = False
        Return True
    End Function

    Private Overloads Function meteDatos(ByVal miInterpreta As funSLUG.clsInterpretaSlug) As Boolean
        esaInterpreta = miInterpreta
        ' Cleared so that rebuilding the method list and filling fields below count as neither
        ' edits nor changes to the interpretation.
        bMeMeto = False

        ' Rebuilds the method list for this interpretation's test type before its method is
        ' selected.
        cambiaTipoEnsayo()

        txtDatos_10.Text = esaInterpreta.Nombre
        ' Set True on purpose, so that selecting the method fires the cmbDatos_1 handler, which
        ' stores MODO and sets the panel and control visibility. That handler also marks
        ' bHayCambios, which is cleared at the end of this method.
        bMeMeto = True
        If cmbDatos_1.Items.Count > 0 Then
            ' A pair of the stored MODO and its display name is built to select the matching entry
            ' in the list.
            Dim duploX As funGene.funDeclara.vTipoDuplo = New funGene.funDeclara.vTipoDuplo(esaInterpreta.MODO, funSLUG.funDeclara.EnumToString(esaInterpreta.MODO))
            cmbDatos_1.SelectedItem = duploX
        End If
        bMeMeto = False

        ' controlValorCampo formats each value by form order and field index. These are the same
        ' indices LostFocus uses when it normalizes typed text.
        txtDatos_1.Text = funSLUG.funSlug.controlValorCampo(Orden, 1, esaInterpreta.nTT.ToString)
        txtDatos_2.Text = funSLUG.funSlug.controlValorCampo(Orden, 2, esaInterpreta.nSS.ToString)
        txtDatos_3.Text = funSLUG.funSlug.controlValorCampo(Orden, 3, esaInterpreta.nKK.ToString)

        chkDatos_1.Checked = esaInterpreta.bBouwer
        chkDatos_2.Checked = esaInterpreta.bChapuis
        chkDatos_3.Checked = esaInterpreta.bPiel
        ' Always shown checked. No handler stores this box's state.
        chkDatos_4.Checked = True

        txtDatos_4.Text = esaInterpreta.KHKV.ToString

        If cmbDatos_2.Items.Count > 0 Then
            Dim nIndex As Integer
            ' FF is clamped to the 1..6 range before it becomes a list index. For example, FF = 9
            ' gives 6 and index 5, and FF = 0 gives 1 and index 0. bMeMeto is False here, so the
            ' combo handler does not write FF back.
            nIndex = funGene.funMates.fMax(1, funGene.funMates.fMin(esaInterpreta.FF, 6))
            cmbDatos_2.SelectedIndex = nIndex - 1
        End If

        txtDatos_6.Text = funSLUG.funSlug.controlValorCampo(Orden, 6, esaInterpreta.BB.ToString)
        txtDatos_7.Text = funSLUG.funSlug.controlValorCampo(Orden, 7, esaInterpreta.LE.ToString)
        txtDatos_8.Text = funSLUG.funSlug.controlValorCampo(Orden, 8, esaInterpreta.nSigma.ToString)
        txtDatos_12.Text = esaInterpreta.sObserva

        ' bFijo is indexed 1 to 4, matching the number at the end of each lock control's name that
        ' the lock handler reads.
        chkCandado_1.Checked = esaInterpreta.bFijo(1)
        chkCandado_2.Checked = esaInterpreta.bFijo(2)
        chkCandado_3.Checked = esaInterpreta.bFijo(3)
        chkCandado_4.Checked = esaInterpreta.bFijo(4)

        ' Locks 3 and 4 apply only to the high-conductivity method.
        chkCandado_3.Visible = (esaInterpreta.MODO = funSLUG.funDeclara.metodo_interpreta.AltaConduc)
        chkCandado_4.Visible = (esaInterpreta.MODO = funSLUG.funDeclara.metodo_interpreta.AltaConduc)

        ' Edits are enabled again, and the flag is cleared to discard the mark left by the method
        ' selection above.
        bMeMeto = True
        bHayCambios = False


        Return True

    End Function

    Public Function sacaDatos() As funGene.clsProyecto Implements funGene.funDeclara.IFormuChild.sacaDatos
        ' Pending edits are ORed into the project's flag, so an earlier change recorded on the
        ' project is never cleared here. The local flag is then reset, so a repeated call does not
        ' report the same edits again.
        eseProyecto.HayCambios = eseProyecto.HayCambios Or bHayCambios
        bHayCambios = False
        Return eseProyecto
    End Function

    ''' <summary>
    ''' Always returns True. Deactivate calls it.
    ''' </summary>
    Public Function validar() As Boolean Implements funGene.funDeclara.IFormuChild.validar
        Dim bResulta As Boolean
        bResulta = True

        Return bResulta
    End Function

    ''' <summary>
    ''' Shows the field groups for the current method and rebuilds the method list for the test
    ''' type. A variable-head test offers four methods and a constant-head test two. Any other type leaves the list
    ''' empty.
    ''' </summary>
    Private Sub cambiaTipoEnsayo()
        Dim iTipo As funSLUG.funDeclara.tipo_ensayo = 0

        If Not esaInterpreta Is Nothing Then
            grp_1.Visible = esaInterpreta.MODO = funSLUG.funDeclara.metodo_interpreta.Cooper
            grp_2.Visible = Not esaInterpreta.MODO = funSLUG.funDeclara.metodo_interpreta.Cooper
            chkDatos_4.Visible = esaInterpreta.MODO = funSLUG.funDeclara.metodo_interpreta.Cooper
            lblRotulo_6.Visible = (iTipo = funSLUG.funDeclara.tipo_ensayo.NivelVar) And (esaInterpreta.MODO <> funSLUG.funDeclara.metodo_interpreta.AltaConduc)
            txtDatos_6.Visible = (iTipo = funSLUG.funDeclara.tipo_ensayo.NivelVar) And (esaInterpreta.MODO <> funSLUG.funDeclara.metodo_interpreta.AltaConduc)
            lblRotulo_7.Visible = (esaInterpreta.MODO = funSLUG.funDeclara.metodo_interpreta.AltaConduc)
            txtDatos_7.Visible = (esaInterpreta.MODO = funSLUG.funDeclara.metodo_interpreta.AltaConduc)
            lblUnis_7.Visible = (esaInterpreta.MODO = funSLUG.funDeclara.metodo_interpreta.AltaConduc)
            lblInfo_7.Visible = (esaInterpreta.MODO = funSLUG.funDeclara.metodo_interpreta.AltaConduc)
            If (esaInterpreta.MODO = funSLUG.funDeclara.metodo_interpreta.AltaConduc) Then
                lblInfo_7.Text = funDeclara.elToolTip.GetToolTip(txtDatos_7)

            End If
            ' The test type is read only when there is an interpretation. Otherwise it stays 0,
            ' matches neither branch, and the list stays empty.
            iTipo = esaInterpreta.MiEnsayo.TipoEnsayo
        End If

        ' Clearing drops the current selection. cambiaIdioma saves and restores the index around
        ' this call.
        cmbDatos_1.Items.Clear()
        If iTipo = funSLUG.funDeclara.tipo_ensayo.NivelVar Then
            cmbDatos_1.Items.Add(New funGene.funDeclara.vTipoDuplo(funSLUG.funDeclara.metodo_interpreta.Hvorslev, funSLUG.funDeclara.EnumToString(funSLUG.funDeclara.metodo_interpreta.Hvorslev)))
            cmbDatos_1.Items.Add(New funGene.funDeclara.vTipoDuplo(funSLUG.funDeclara.metodo_interpreta.Bouwer, funSLUG.funDeclara.EnumToString(funSLUG.funDeclara.metodo_interpreta.Bouwer)))
            cmbDatos_1.Items.Add(New funGene.funDeclara.vTipoDuplo(funSLUG.funDeclara.metodo_interpreta.Cooper, funSLUG.funDeclara.EnumToString(funSLUG.funDeclara.metodo_interpreta.Cooper)))
            cmbDatos_1.Items.Add(New funGene.funDeclara.vTipoDuplo(funSLUG.funDeclara.metodo_interpreta.AltaConduc, funSLUG.funDeclara.EnumToString(funSLUG.funDeclara.metodo_interpreta.AltaConduc)))
        ElseIf iTipo = funSLUG.funDeclara.tipo_ensayo.NivelCte Then
            cmbDatos_1.Items.Add(New funGene.funDeclara.vTipoDuplo(funSLUG.funDeclara.metodo_interpreta.Lefranc, funSLUG.funDeclara.EnumToString(funSLUG.funDeclara.metodo_interpreta.Lefranc)))
            cmbDatos_1.Items.Add(New funGene.funDeclara.vTipoDuplo(funSLUG.funDeclara.metodo_interpreta.GilgGavard, funSLUG.funDeclara.EnumToString(funSLUG.funDeclara.metodo_interpreta.GilgGavard)))
        End If
    End Sub

    ''' <summary>
    ''' Refreshes the numeric fields and lock states from the given interpretation. It leaves the
    ''' method list, visibility, name, notes and bHayCambios untouched, and holds bMeMeto False
    ''' while filling so no handler writes back.
    ''' </summary>
    Public Sub meteVariablesOptimizacion(ByVal miInterpreta As funSLUG.clsInterpretaSlug)
        esaInterpreta = miInterpreta
        bMeMeto = False

        txtDatos_1.Text = funSLUG.funSlug.controlValorCampo(Orden, 1, esaInterpreta.nTT.ToString)
        txtDatos_2.Text = funSLUG.funSlug.controlValorCampo(Orden, 2, esaInterpreta.nSS.ToString)
        txtDatos_3.Text = funSLUG.funSlug.controlValorCampo(Orden, 3, esaInterpreta.nKK.ToString)

        txtDatos_4.Text = esaInterpreta.KHKV.ToString

        txtDatos_6.Text = funSLUG.funSlug.controlValorCampo(Orden, 6, esaInterpreta.BB.ToString)
        txtDatos_7.Text = funSLUG.funSlug.controlValorCampo(Orden, 7, esaInterpreta.LE.ToString)
        txtDatos_8.Text = funSLUG.funSlug.controlValorCampo(Orden, 8, esaInterpreta.nSigma.ToString)

        chkCandado_1.Checked = esaInterpreta.bFijo(1)
        chkCandado_2.Checked = esaInterpreta.bFijo(2)
        chkCandado_3.Checked = esaInterpreta.bFijo(3)
        chkCandado_4.Checked = esaInterpreta.bFijo(4)

        bMeMeto = True
    End Sub

#End Region

#Region "eventos"
    Private Sub btn_1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_1.Click
        Dim oFormu As funSLUG.frmInfo_1
        oFormu = New funSLUG.frmInfo_1
        ' Opens a modal information window. The form is closed and disposed whatever result it
        ' returns.
        If oFormu.ShowDialog(Me) = Windows.Forms.DialogResult.OK Then

        End If
        oFormu.Close()
        oFormu.Dispose()
    End Sub

    Private Sub btn_2_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btn_2.Click
        Dim sTexto As String
        Dim oForm As braraZo.frmNotasPlus

        ' MACEGD builds a text from the test and the interpretation. An empty result shows no
        ' window.
        sTexto = funSLUG.funCalculos.MACEGD(esaInterpreta.MiEnsayo, esaInterpreta)
        If sTexto <> "" Then
            oForm = New braraZo.frmNotasPlus
            oForm.Titulo = btn_2.Text
            oForm.Texto = sTexto
            ' The notes window opens at a fixed screen rectangle with its text box maximized.
            oForm.Ventana = New Rectangle(300, 250, 660, 150)
            With oForm
                .maximizarCuadroTexto()
                If .ShowDialog(Me) = Windows.Forms.DialogResult.OK Then

                End If
            End With
            oForm.Close()
            oForm.Dispose()
        End If

    End Sub

    Private Sub chkCandado_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkCandado_1.CheckedChanged, chkCandado_2.CheckedChanged, chkCandado_3.CheckedChanged, chkCandado_4.CheckedChanged
        ' Runs only for user clicks after an interpretation is loaded. Programmatic checks in
        ' meteDatos happen while bMeMeto is False.
        If bMeMeto And Not esaInterpreta Is Nothing Then
            Dim myCB As CheckBox
            Dim nIndex As Integer
            Dim buZZ As Boolean
            Dim myTB As TextBox
            myCB = CType(sender, CheckBox)
            ' The number at the end of the control name (1 to 4) picks the bFijo slot. For
            ' example, chkCandado_3 writes bFijo(3).
            nIndex = funGene.funMisce.getIndex(myCB.Name)
            buZZ = myCB.Checked
            myTB = Nothing

            If myCB.Checked Then
                ' The background image shows the lock state: closed when the value is fixed, open
                ' otherwise.
                myCB.BackgroundImage = My.Resources.lock
            Else
                myCB.BackgroundImage = My.Resources.lock_open
            End If
            esaInterpreta.bFijo(nIndex) = myCB.Checked

            ' Unlike text edits, a lock change is reported to the host at once rather than on
            ' deactivation.
            RaiseEvent HeCambiado(Me)
            bHayCambios = bHayCambios OrElse bMeMeto
        End If
    End Sub

    ''' <summary>
    ''' Boxes 1 to 3 map to the Bouwer, Chapuis and skin flags. chkDatos_4 has no handler.
    ''' </summary>
    Private Sub chkDatos_CheckedChanged(sender As Object, e As System.EventArgs) Handles chkDatos_1.CheckedChanged, chkDatos_2.CheckedChanged, chkDatos_3.CheckedChanged
        Dim chkX As CheckBox
        Dim nIndex As Integer

        If bMeMeto And Not esaInterpreta Is Nothing Then
            chkX = sender
            nIndex = funGene.funMisce.getIndex(chkX.Name)
            Select Case nIndex
                Case 1
                    esaInterpreta.bBouwer = chkX.Checked
                Case 2
                    esaInterpreta.bChapuis = chkX.Checked
                Case 3
                    esaInterpreta.bPiel = chkX.Checked
            End Select
            bHayCambios = bHayCambios OrElse bMeMeto
        End If
    End Sub

    Private Sub cmbDatos_1_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmbDatos_1.SelectedIndexChanged
        Dim duloX As funGene.funDeclara.vTipoDuplo

        ' Besides storing MODO, this is the only place that shows the formula panels and the
        ' Hvorslev-only controls. meteDatos relies on it by selecting the method while bMeMeto
        ' is True.
        If bMeMeto Then
            ' Each list item is a pair whose nIDE holds the method enum value. It is stored as
            ' MODO before any visibility depends on it.
            duloX = cmbDatos_1.SelectedItem
            esaInterpreta.MODO = CType(duloX.nIDE, funSLUG.funDeclara.metodo_interpreta)

            grp_1.Visible = esaInterpreta.MODO = funSLUG.funDeclara.metodo_interpreta.Cooper
            grp_2.Visible = Not esaInterpreta.MODO = funSLUG.funDeclara.metodo_interpreta.Cooper
            chkDatos_4.Visible = esaInterpreta.MODO = funSLUG.funDeclara.metodo_interpreta.Cooper
            ' Field 6 (B) shows only for a variable-head test with a method other than high
            ' conductivity.
            lblRotulo_6.Visible = (esaInterpreta.MiEnsayo.TipoEnsayo = funSLUG.funDeclara.tipo_ensayo.NivelVar) And (esaInterpreta.MODO <> funSLUG.funDeclara.metodo_interpreta.AltaConduc)
            txtDatos_6.Visible = (esaInterpreta.MiEnsayo.TipoEnsayo = funSLUG.funDeclara.tipo_ensayo.NivelVar) And (esaInterpreta.MODO <> funSLUG.funDeclara.metodo_interpreta.AltaConduc)
            lblRotulo_7.Visible = (esaInterpreta.MODO = funSLUG.funDeclara.metodo_interpreta.AltaConduc)
            txtDatos_7.Visible = (esaInterpreta.MODO = funSLUG.funDeclara.metodo_interpreta.AltaConduc)
            lblUnis_7.Visible = (esaInterpreta.MODO = funSLUG.funDeclara.metodo_interpreta.AltaConduc)
            lblInfo_7.Visible = (esaInterpreta.MODO = funSLUG.funDeclara.metodo_interpreta.AltaConduc)
            If (esaInterpreta.MODO = funSLUG.funDeclara.metodo_interpreta.AltaConduc) Then
                lblInfo_7.Text = funDeclara.elToolTip.GetToolTip(txtDatos_7)

            End If

            ' The Chapuis option is hidden for the Cooper and high-conductivity methods.
            chkDatos_2.Visible = (Not esaInterpreta.MODO = funSLUG.funDeclara.metodo_interpreta.Cooper) And (Not esaInterpreta.MODO = funSLUG.funDeclara.metodo_interpreta.AltaConduc)
            ' Exactly one formula panel is shown per method group. For example, Lefranc or
            ' Gilg-Gavard shows panFormu_3 and hides the other three.
            panFormu_1.Visible = esaInterpreta.MODO = funSLUG.funDeclara.metodo_interpreta.Cooper
            panFormu_2.Visible = esaInterpreta.MODO = funSLUG.funDeclara.metodo_interpreta.Hvorslev Or esaInterpreta.MODO = funSLUG.funDeclara.metodo_interpreta.Bouwer
            panFormu_3.Visible = esaInterpreta.MODO = funSLUG.funDeclara.metodo_interpreta.Lefranc Or esaInterpreta.MODO = funSLUG.funDeclara.metodo_interpreta.GilgGavard
            panFormu_4.Visible = esaInterpreta.MODO = funSLUG.funDeclara.metodo_interpreta.AltaConduc
            chkCandado_3.Visible = (esaInterpreta.MODO = funSLUG.funDeclara.metodo_interpreta.AltaConduc)
            chkCandado_4.Visible = (esaInterpreta.MODO = funSLUG.funDeclara.metodo_interpreta.AltaConduc)
            ' btn_1, lblRotulo_5, cmbDatos_2 and btn_2 apply to Hvorslev only, not Bouwer-Rice.
            ' Load hides them until a method is selected.
            btn_1.Visible = esaInterpreta.MODO = funSLUG.funDeclara.metodo_interpreta.Hvorslev
            lblRotulo_5.Visible = esaInterpreta.MODO = funSLUG.funDeclara.metodo_interpreta.Hvorslev
            cmbDatos_2.Visible = esaInterpreta.MODO = funSLUG.funDeclara.metodo_interpreta.Hvorslev
            btn_2.Visible = esaInterpreta.MODO = funSLUG.funDeclara.metodo_interpreta.Hvorslev

            bHayCambios = bHayCambios OrElse bMeMeto
        End If
    End Sub

    ''' <summary>
    ''' List index i sets FF to i + 1. For example, the third entry (index 2) stores FF = 3.
    ''' </summary>
    Private Sub cmbDatos_2_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmbDatos_2.SelectedIndexChanged
        Dim nIndex As Integer
        If bMeMeto Then
            nIndex = cmbDatos_2.SelectedIndex
            esaInterpreta.FF = nIndex + 1

            bHayCambios = bHayCambios OrElse bMeMeto
        End If
    End Sub

    Private Sub frmDatos_Deactivate(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Deactivate
        ' The flag is not cleared here, so every deactivation raises HeCambiado again until
        ' sacaDatos resets it.
        If bHayCambios Then
            RaiseEvent HeCambiado(Me)
        End If
        validar()
    End Sub

    Private Sub frmDatos_FormClosing(ByVal sender As System.Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        ' Every close is cancelled unless cerrarMe set the flag. A user close additionally hides
        ' the form, so it can be shown again with its state intact.
        e.Cancel = Not bCerrarForm
        If Not bCerrarForm AndAlso e.CloseReason = CloseReason.UserClosing Then
            Me.Hide()
        End If
    End Sub

    Private Sub frmDatos_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load
        ' Size is fixed on load, and the position comes from the constructor's location.
        Me.Size = New Size(450, 460)
        Me.Location = LocaPorDefecto

        ' Fields 6 and 7 share one row. Field 6 is only shown when MODO is not
        ' high conductivity, and field 7 only when it is, so they never overlap.
        txtDatos_7.Top = txtDatos_6.Top
        lblRotulo_7.Top = lblRotulo_6.Top

        ' Hidden before a method is selected, because only the cmbDatos_1 handler makes them
        ' visible again.
        btn_1.Visible = False
        lblRotulo_5.Visible = False
        cmbDatos_2.Visible = False
        btn_2.Visible = False

        ' Texts are applied first, and then iniFormu fills the shape-factor list and clears any
        ' pending-change mark.
        cambiaIdioma()
        iniFormu()
    End Sub

    Private Sub lblIndice_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles lblIndice_1.Click, lblIndice_3.Click, lblIndice_5.Click

    End Sub

    ''' <summary>
    ''' Header labels are numbered 1, 3 and 5. Integer division (n + 1) \ 2 turns them into tabs 1,
    ''' 2 and 3; for example, label 5 gives 6 \ 2 = 3. Only the left button switches tabs.
    ''' </summary>
    Private Sub lblIndice_MouseClick(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles lblIndice_1.MouseClick, lblIndice_3.MouseClick, lblIndice_5.MouseClick
        Dim nIndex As Integer
        Dim lblX As Label
        Dim nPesta As Integer
        lblX = sender
        nIndex = funGene.funMisce.getIndex(lblX.Name)

        If e.Button = Windows.Forms.MouseButtons.Left Then
            nPesta = (nIndex + 1) \ 2

            RaiseEvent CambiaPesta(nPesta)
        End If
    End Sub

    ''' <summary>
    ''' Hover highlight. MouseLeave restores dark blue.
    ''' </summary>
    Private Sub lblIndice_MouseEnter(ByVal sender As Object, ByVal e As System.EventArgs) Handles lblIndice_1.MouseEnter, lblIndice_3.MouseEnter, lblIndice_5.MouseEnter
        Dim lblX As Label
        lblX = sender
        lblX.ForeColor = Color.YellowGreen
    End Sub

    Private Sub lblIndice_MouseLeave(ByVal sender As Object, ByVal e As System.EventArgs) Handles lblIndice_1.MouseLeave, lblIndice_3.MouseLeave, lblIndice_5.MouseLeave
        Dim lblX As Label
        lblX = sender
        lblX.ForeColor = Color.DarkBlue
    End Sub

    ''' <summary>
    ''' Holding the mouse down enlarges a formula panel to 215×95. MouseUp returns it to 130×57.
    ''' </summary>
    Private Sub panFormu_MouseDown(sender As Object, e As System.Windows.Forms.MouseEventArgs) Handles panFormu_4.MouseDown, panFormu_3.MouseDown, panFormu_2.MouseDown, panFormu_1.MouseDown
        Dim panX As Panel
        panX = CType(sender, Panel)
        panX.Size = New Size(215, 95)
    End Sub

    Private Sub panFormu_MouseUp(sender As Object, e As System.Windows.Forms.MouseEventArgs) Handles panFormu_4.MouseUp, panFormu_3.MouseUp, panFormu_2.MouseUp, panFormu_1.MouseUp
        Dim panX As Panel
        panX = CType(sender, Panel)
        panX.Size = New Size(130, 57)
    End Sub

    Private Sub panFormu_Paint(ByVal sender As Object, ByVal e As System.Windows.Forms.PaintEventArgs) Handles panFormu_1.Paint, panFormu_2.Paint, panFormu_3.Paint, panFormu_4.Paint
        Dim panX As Panel
        panX = CType(sender, Panel)
    End Sub

    ''' <summary>
    ''' Highlights the box. While edits are enabled, it records the entry text as the baseline for
    ''' LostFocus and TextChanged.
    ''' </summary>
    Private Sub txtDatos_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtDatos_1.GotFocus, txtDatos_2.GotFocus, txtDatos_3.GotFocus, txtDatos_4.GotFocus, txtDatos_6.GotFocus, txtDatos_7.GotFocus, txtDatos_8.GotFocus, txtDatos_10.GotFocus, txtDatos_12.GotFocus
        Dim txtX As TextBox
        txtX = CType(sender, TextBox)
        txtX.BackColor = funDeclara.oColorSelSi
        If bMeMeto Then
            sTexto = txtX.Text
        End If

    End Sub

    Private Sub txtDatos_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtDatos_1.KeyPress, txtDatos_2.KeyPress, txtDatos_3.KeyPress, txtDatos_4.KeyPress, txtDatos_6.KeyPress, txtDatos_7.KeyPress, txtDatos_8.KeyPress, txtDatos_10.KeyPress, txtDatos_12.KeyPress
        Dim txtX As TextBox
        Dim nIndex As Integer

        txtX = CType(sender, TextBox)
        nIndex = funGene.funMisce.getIndex(txtX.Name)

        ' Control characters (below 32), such as Backspace and Enter, skip the filter. Fields 1..3
        ' take reals, 4 takes integers, B (6), Le (7) and the percentage (8) take positive decimals,
        ' and name (10) and notes (12) take any text.
        Select Case AscW(e.KeyChar)
            Case Is >= 32

                Select Case nIndex
                    Case 1, 2, 3
                        ' limitaTeclas receives the key and the restriction for this field. Only
                        ' printable keys reach it, because control keys skip the filter.
                        e = funGene.funValidaTeclas.limitaTeclas(sender, e, funGene.funValidaTeclas.RestriccionTeclas.Solo_numeros_decimal_menos, "")
                    Case 4
                        e = funGene.funValidaTeclas.limitaTeclas(sender, e, funGene.funValidaTeclas.RestriccionTeclas.Solo_numeros, "")
                    Case 6, 7, 8
                        e = funGene.funValidaTeclas.limitaTeclas(sender, e, funGene.funValidaTeclas.RestriccionTeclas.Solo_numeros_decimal, "")

                End Select

        End Select

        ' Enter is swallowed and replaced by a Tab, so pressing Enter moves to the next field,
        ' which fires LostFocus and commits the value.
        If e.KeyChar = ChrW(Keys.Enter) Then e.Handled = True : System.Windows.Forms.SendKeys.Send("{TAB}")


    End Sub

    ''' <summary>
    ''' Commits a field when it loses focus. The text is normalized, compared with the baseline
    ''' captured on focus, and only a changed value is parsed and stored in the interpretation.
    ''' </summary>
    Private Sub txtDatos_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtDatos_1.LostFocus, txtDatos_2.LostFocus, txtDatos_3.LostFocus, txtDatos_4.LostFocus, txtDatos_6.LostFocus, txtDatos_7.LostFocus, txtDatos_8.LostFocus, txtDatos_10.LostFocus, txtDatos_12.LostFocus
        Dim txtX As TextBox
        Dim nIndex As Integer

        txtX = CType(sender, TextBox)
        nIndex = funGene.funMisce.getIndex(txtX.Name)

        ' Normalization runs before the comparison, so text that changes only through reformatting
        ' still counts as a change.
        txtX.Text = funSLUG.funSlug.controlValorCampo(Orden, nIndex, txtX.Text)

        txtX.BackColor = funDeclara.oColorSelNo
        ' Nothing is stored until the public meteDatos has supplied a project.
        If bMeMeto And Not eseProyecto Is Nothing Then
            If Not sTexto = txtX.Text Then
                Select Case nIndex
                    Case 1
                        ' Numeric fields are parsed with ToNumber. Name and notes are stored as
                        ' typed.
                        esaInterpreta.nTT = funGene.funExtensiones.ToNumber(txtX.Text)
                    Case 2
                        esaInterpreta.nSS = funGene.funExtensiones.ToNumber(txtX.Text)
                    Case 3
                        esaInterpreta.nKK = funGene.funExtensiones.ToNumber(txtX.Text)
                    Case 4
                        esaInterpreta.KHKV = funGene.funExtensiones.ToNumber(txtX.Text)
                    Case 6
                        esaInterpreta.BB = funGene.funExtensiones.ToNumber(txtX.Text)
                    Case 7
                        esaInterpreta.LE = funGene.funExtensiones.ToNumber(txtX.Text)
                    Case 8
                        esaInterpreta.nSigma = funGene.funExtensiones.ToNumber(txtX.Text)
                    Case 10
                        esaInterpreta.Nombre = txtX.Text
                        RaiseEvent CambiaNombre()
                    Case 12
                        esaInterpreta.sObserva = txtX.Text
                End Select
                ' Numeric fields (indices 1 to 8) ask the host to recalculate. The name raises
                ' CambiaNombre instead, and the notes raise neither event.
                If nIndex < 10 Then
                    RaiseEvent CambiaDatosCalculo()
                End If
            End If
        End If
    End Sub

    Private Sub txtDatos_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtDatos_1.TextChanged, txtDatos_2.TextChanged, txtDatos_3.TextChanged, txtDatos_4.TextChanged, txtDatos_6.TextChanged, txtDatos_7.TextChanged, txtDatos_8.TextChanged, txtDatos_10.TextChanged, txtDatos_12.TextChanged
        Dim txtX As TextBox

        ' Marks a pending edit as soon as the text differs from the focus baseline. The value
        ' itself is written to the interpretation only on LostFocus.
        If bMeMeto And Not eseProyecto Is Nothing Then
            txtX = CType(sender, TextBox)
            If Not sTexto = txtX.Text Then
                bHayCambios = bHayCambios Or bMeMeto
            End If
        End If
    End Sub
#End Region

    ''' <summary>
    ''' Panel hijo de la ventana principal (miPapa), en la posición miOrden y situado en andeAndo.
    ''' </summary>
    Public Sub New(ByVal miPapa As Form, ByVal miOrden As Integer, ByVal andeAndo As System.Drawing.Point)
        InitializeComponent()
        ' The form becomes an MDI child of the given window. miOrden sets both the interface index
        ' and the order used for field formatting.
        MdiParent = miPapa
        nIndice = miOrden
        nOrden = miOrden
        pAquiEstoy = andeAndo
    End Sub

End Class
