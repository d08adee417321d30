' Shows and edits one clsPuntoDalronia water point as a panel hosted inside a parent form.
' meteDatos copies the point's values into text boxes, combos and check boxes, and sacaDatos
' writes them back into the same object. The bMeMeto flag decides whether control events count as
' user edits. A user edit sets bHayCambios, and DaButi then raises HeCambiado. Load applies the
' language, then iniFormu fills the combos (from the inventory database only when connected) and
' loads the current point. Choosing a province or a basin reloads the dependent municipality or
' sub-basin list.
Imports funGene
Imports funGene.funDeclara
Imports funGene.funMates
Imports funGene.funValidaTeclas
Imports funGene.funMisce

Friend Class frmDatosPunto_1
    Implements funDeclara.IFormuChildHidro
    ''' <summary>
    ''' Project whose inventory database connection decides whether the location combos are filled
    ''' and whether their cascades run.
    ''' </summary>
    Dim elProyecto As clsProyectoHidro
    ''' <summary>
    ''' Point being edited. meteDatos replaces it, and sacaDatos writes into it, so it must not be
    ''' Nothing when sacaDatos is called.
    ''' </summary>
    Dim esePunto As clsPuntoDalronia

    ''' <summary>
    ''' bSoloLectura is applied once in iniFormu: text boxes become read-only and the other inputs
    ''' are disabled.
    ''' </summary>
    Private bSoyAlta, bSoloLectura As Boolean
    Private nIndice, nOrden As Integer
    ''' <summary>
    ''' bMeMeto True means control events are user edits. While meteDatos fills the controls it is
    ''' mostly False, so the change handlers stay quiet. bCerrarForm and bOtraVezNo control whether
    ''' FormClosing lets the form close.
    ''' </summary>
    Private bMeMeto, bCerrarForm, bOtraVezNo, bHayCambios As Boolean
    Private pAquiEstoy As Point
    Private elToolTip As ToolTip
    Private miCambioCoor As funGene.clsCoordena
    ''' <summary>
    ''' Background colours for a text box that has focus and one that does not; they are swapped in
    ''' the GotFocus and LostFocus handlers.
    ''' </summary>
    Private oColorSelSi, oColorSelNo As Color
    ''' <summary>
    ''' Text a box held when it gained focus; LostFocus compares against it to decide whether the
    ''' user actually changed anything.
    ''' </summary>
    Private sTexto As String
    Event HeCambiado(ByVal miForm As funGene.funDeclara.IFormuChild) Implements funGene.funDeclara.IFormuChild.HeCambiado
    Event MeteMasDatos As funDeclara.IFormuChildHidro.MeteMasDatosEventHandler Implements funDeclara.IFormuChildHidro.MeteMasDatos

    Private bEstoyEnEdicion As Boolean
    Private sIdioma As String

    ''' <summary>
    ''' Single shared panel that Instance reuses until it is disposed.
    ''' </summary>
    Private Shared ChildInstance As frmDatosPunto_1 = Nothing

#Region "Propiedades"
    Public Property EstoyEnEdicion() As Boolean Implements funDeclara.IFormuChildHidro.EstoyEnEdicion
        Get
            Return bEstoyEnEdicion
        End Get
        Set(ByVal value As Boolean)
            bEstoyEnEdicion = value
        End Set
    End Property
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
        Set(ByVal value As System.Drawing.Point)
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
    ''' <summary>
    ''' Always returns Nothing; the point is exposed through Punto instead.
    ''' </summary>
    Public ReadOnly Property Proyecto() As funGene.clsProyecto Implements funGene.funDeclara.IFormuChild.Proyecto
        Get
            Return Nothing
        End Get
    End Property
    ''' <summary>
    ''' The setter goes through meteDatos, so assigning a point repopulates every control and clears
    ''' the change flag.
    ''' </summary>
    Public Overloads Property Punto() As clsPuntoDalronia
        Get
            Return esePunto
        End Get
        Set(ByVal Value As clsPuntoDalronia)
            meteDatos(Value)
        End Set
    End Property
    Public Property Nombre() As String Implements funGene.funDeclara.IFormuChild.Nombre
    Public Shadows Property Texto() As String Implements funGene.funDeclara.IFormuChild.Texto
#End Region
    ''' <summary>
    ''' Builds the panel as a child hosted inside miPapa's panels (not a top-level window).
    ''' </summary>
    Public Sub New(ByVal miPapa As Form, ByVal miOrden As Integer, ByVal andeAndo As System.Drawing.Point, ByVal ProyectoInventario As clsProyectoHidro, ByVal SoyAlta As Boolean, ByVal SoloLectura As Boolean)
        InitializeComponent()
        TopLevel = False
        nIndice = miOrden
        nOrden = miOrden
        pAquiEstoy = andeAndo
        Location = andeAndo
        elProyecto = ProyectoInventario
        bSoyAlta = SoyAlta
        bSoloLectura = SoloLectura
        oColorSelSi = Color.FromArgb(221, 236, 254)
        oColorSelNo = SystemColors.Window
    End Sub
    ''' <summary>
    ''' Builds a new panel only when there is none or the previous one was disposed. Otherwise the
    ''' arguments are not applied, and the existing panel is just brought to the front.
    ''' </summary>
    Public Shared Function Instance(ByVal miPapa As Form, ByVal miOrden As Integer, ByVal andeAndo As System.Drawing.Point, ByVal ProyectoInventario As clsProyectoHidro, ByVal nVersionBD As Integer, ByVal SoyAlta As Boolean, ByVal SoloLectura As Boolean) As frmDatosPunto_1
        If ChildInstance Is Nothing OrElse ChildInstance.IsDisposed Then
            ChildInstance = New frmDatosPunto_1(miPapa, miOrden, andeAndo, ProyectoInventario, SoyAlta, SoloLectura)
        End If
        ChildInstance.BringToFront()
        Return ChildInstance
    End Function

    ''' <summary>
    ''' Sets the current thread's UI culture from sIdioma, which affects the whole thread and not
    ''' only this form. It then relabels the controls from shared text constants or from this form's
    ''' resources. Any exception, such as an unknown culture name, is passed to idiomaError.
    ''' </summary>
    Private Sub cambiaIdioma() Implements funGene.funDeclara.IFormuChild.cambiaIdioma
        Try
            Dim resources As System.Resources.ResourceManager = New System.Resources.ResourceManager(GetType(frmDatosPunto_1))
            Dim cultura = New System.Globalization.CultureInfo(sIdioma)
            Threading.Thread.CurrentThread.CurrentUICulture = cultura
            lblRotulo_1.Text = APLI_HIDRO_ITEM_INVENTARIO.ToUpperFirst
            lblRotulo_2.Text = APLI_GENE_ITEM_NOMBRE.ToUpperFirst
            lblCombo_1.Text = APLI_GENE_ITEM_TIPO.ToUpperFirst

            grp_1.Text = APLI_HIDRO_ITEM_LOCALIZA.ToUpperFirst
            grpCoordena.Text = resources.GetString("grpCoordena")
            lblDatos_14.Text = APLI_HIDRO_ITEM_COTA.ToUpperFirst
            lblUnits_14.Text = APLI_HIDRO_UNIS_MSNM
            lblDatos_20.Text = APLI_HIDRO_ITEM_TOPONIMIA.ToUpperFirst
            lblDatos_21.Text = APLI_HIDRO_ITEM_PARAJE.ToUpperFirst
            lblCombo_2.Text = APLI_HIDRO_PROVINCIA
            lblCombo_3.Text = APLI_HIDRO_MUNICIPIO
            lblCombo_4.Text = APLI_HIDRO_ITEM_CUENCA.ToUpperFirst
            lblCombo_5.Text = APLI_HIDRO_ITEM_SUBCUENCA.ToUpperFirst
            lblCombo_6.Text = APLI_HIDRO_ITEM_ACUIFERO.ToUpperFirst
            grp_2.Text = resources.GetString("grp_2")
            lblCombo_7.Text = resources.GetString("lblCombo_7")
            lblDatos_22.Text = resources.GetString("lblDatos_22")
            lblDatos_23.Text = resources.GetString("lblDatos_23")
            lblDatos_24.Text = resources.GetString("lblDatos_24")
            chkDatos_1.Text = resources.GetString("chkDatos_1")

            lblDatos_25.Text = resources.GetString("lblDatos_25")
            lblDatos_26.Text = resources.GetString("lblDatos_26")
            lblDatos_27.Text = resources.GetString("lblDatos_27")
            lblDatos_28.Text = resources.GetString("lblDatos_28")
            lblDatos_29.Text = resources.GetString("lblDatos_29")
            lblDatos_30.Text = resources.GetString("lblDatos_30")
            grp_3.Text = resources.GetString("grp_3")
            chkUsos_1.Text = resources.GetString("chkUsos_1")
            chkUsos_2.Text = resources.GetString("chkUsos_2")
            chkUsos_3.Text = resources.GetString("chkUsos_3")
            chkUsos_4.Text = resources.GetString("chkUsos_4")
            chkUsos_5.Text = resources.GetString("chkUsos_5")
            lblDatos_31.Text = APLI_GENE_ITEM_OBSERVA
            lblDatos_32.Text = resources.GetString("lblDatos_32")
            lblTime_2.Text = APLI_GENE_ITEM_FECHA.ToUpperFirst
        Catch ex As Exception
            idiomaError(sIdioma)
        End Try
    End Sub
    ''' <summary>
    ''' bCerrarForm must be set before Close, otherwise the FormClosing handler cancels the close.
    ''' </summary>
    Public Sub cerrarMe() Implements funGene.funDeclara.IFormuChild.cerrarMe
        Try
            bCerrarForm = True
            Me.Close()
        Catch ex As Exception
        End Try
    End Sub
    Public Function comprobar() As Boolean Implements funGene.funDeclara.IFormuChild.comprobar
        Return True
    End Function

    ''' <summary>
    ''' Returns the pending-change flag and notifies listeners through HeCambiado only when there is
    ''' something pending.
    ''' </summary>
    Function DaButi() As Boolean
        DaButi = bHayCambios
        If bHayCambios Then RaiseEvent HeCambiado(Me)
    End Function
    Public Sub habilitaMe(ByVal bSiNo As Boolean) Implements funGene.funDeclara.IFormuChild.habilitaMe
        Me.Enabled = bSiNo
    End Sub
    ''' <summary>
    ''' The length limits of 4, 1 and 4 match the zero-padding that the LostFocus handler applies to
    ''' the first three boxes.
    ''' </summary>
    Private Sub iniFormu() Implements funGene.funDeclara.IFormuChild.iniFormu
        txtDatos_1.MaxLength = 4
        txtDatos_2.MaxLength = 1
        txtDatos_3.MaxLength = 4
        cmbDatos_1.Items.Clear()
        cmbDatos_2.Items.Clear()
        cmbDatos_3.Items.Clear()
        cmbDatos_4.Items.Clear()
        cmbDatos_5.Items.Clear()
        cmbDatos_6.Items.Clear()
        cmbDatos_7.Items.Clear()

        ' The type and drilling-method combos list enum values, so meteDatos can select them
        ' directly with the point's enum properties.
        cmbDatos_1.DataSource = System.Enum.GetValues(GetType(tipo_captacion))
        ' Without a database connection the five location combos stay empty. meteDatos then skips
        ' their lookups, and sacaDatos stores "0" for each of them.
        If elProyecto.ConexionBDInventario.HayConexion Then
            funInventario.cargaComboProvincias(cmbDatos_2)
            cmbDatos_2.SelectedIndex = 0
            ' Municipalities and sub-basins are first loaded with a vTipoDuplo built from -1,
            ' before any province or basin is chosen. The cascade handlers reload them later.
            funInventario.cargaComboMunicipios(cmbDatos_3, New funGene.funDeclara.vTipoDuplo(-1))
            cmbDatos_3.SelectedIndex = 0
            funInventario.cargaComboCuencas(cmbDatos_4)
            cmbDatos_4.SelectedIndex = 0
            funInventario.cargaComboSubcuencas(cmbDatos_5, New funGene.funDeclara.vTipoDuplo(-1))
            cmbDatos_5.SelectedIndex = 0
            funInventario.cargaComboAcuiferos(cmbDatos_6)
            cmbDatos_6.SelectedIndex = 0
        End If
        cmbDatos_7.DataSource = System.Enum.GetValues(GetType(metodo_perforacion))

        ' Read-only mode keeps text selectable but not editable, while the combos, check boxes,
        ' date picker and the uses group are disabled instead.
        txtDatos_1.ReadOnly = bSoloLectura
        txtDatos_2.ReadOnly = bSoloLectura
        txtDatos_3.ReadOnly = bSoloLectura
        txtDatos_10.ReadOnly = bSoloLectura
        txtDatos_11.ReadOnly = bSoloLectura
        txtDatos_12.ReadOnly = bSoloLectura
        txtDatos_13.ReadOnly = bSoloLectura
        txtDatos_14.ReadOnly = bSoloLectura
        txtDatos_20.ReadOnly = bSoloLectura
        txtDatos_21.ReadOnly = bSoloLectura
        txtDatos_22.ReadOnly = bSoloLectura
        txtDatos_23.ReadOnly = bSoloLectura
        txtDatos_24.ReadOnly = bSoloLectura
        txtDatos_25.ReadOnly = bSoloLectura
        txtDatos_26.ReadOnly = bSoloLectura
        txtDatos_27.ReadOnly = bSoloLectura
        txtDatos_28.ReadOnly = bSoloLectura
        txtDatos_29.ReadOnly = bSoloLectura
        txtDatos_30.ReadOnly = bSoloLectura
        txtDatos_31.ReadOnly = bSoloLectura
        txtDatos_32.ReadOnly = bSoloLectura
        grp_3.Enabled = Not bSoloLectura
        dTime_2.Enabled = Not bSoloLectura
        chkDatos_1.Enabled = Not bSoloLectura
        cmbDatos_1.Enabled = Not bSoloLectura
        cmbDatos_2.Enabled = Not bSoloLectura
        cmbDatos_3.Enabled = Not bSoloLectura
        cmbDatos_4.Enabled = Not bSoloLectura
        cmbDatos_5.Enabled = Not bSoloLectura
        cmbDatos_6.Enabled = Not bSoloLectura
        cmbDatos_7.Enabled = Not bSoloLectura

        ' Loads whatever point was assigned before the form loaded. The flag is cleared afterwards
        ' so the initial fill is not reported as an edit.
        meteDatos(esePunto)
        bHayCambios = False
    End Sub
    ''' <summary>
    ''' The project overload stores nothing; it only clears the change flag.
    ''' </summary>
    Function meteDatos(ByVal miProyecto As funGene.clsProyecto) As Boolean Implements funGene.funDeclara.IFormuChild.meteDatos
        bHayCambios = False
        Return True
    End Function
    ''' <summary>
    ''' Copies every property of elPunto into the controls, or hides the data panel when elPunto is
    ''' Nothing. bMeMeto is toggled in stages: False for the plain fields, True during the province
    ''' and basin selection so their handlers reload the dependent lists, then False again. It ends
    ''' True, with bHayCambios cleared, so later events count as user edits.
    ''' </summary>
    Private Function meteDatos(ByVal elPunto As clsPuntoDalronia) As Boolean Implements funDeclara.IFormuChildHidro.meteDatos

        esePunto = elPunto
        bMeMeto = False
        If esePunto IsNot Nothing Then

            txtDatos_1.Text = esePunto.Hoja
            txtDatos_2.Text = esePunto.Octante
            txtDatos_3.Text = esePunto.Punto
            txtDatos_10.Text = esePunto.Nombre

            txtDatos_11.Text = esePunto.X_UTM.ToString
            txtDatos_12.Text = esePunto.Y_UTM.ToString
            txtDatos_13.Text = esePunto.Huso.ToString
            txtDatos_14.Text = esePunto.Cota.ToString
            ' Recomputes the geographic label from the UTM boxes just filled, before any location
            ' combo is touched.
            pasaUTMaGEO()

            esePunto.Provincia = esePunto.Provincia
            esePunto.Municipio = esePunto.Municipio
            esePunto.Cuenca = esePunto.Cuenca
            esePunto.Subcuenca = esePunto.Subcuenca
            esePunto.Acuifero = esePunto.Acuifero
            cmbDatos_1.SelectedItem = esePunto.Tipo
            ' Turned on so that selecting the province and basin below fires their handlers. Those
            ' handlers reload the municipality and sub-basin lists before those lists are
            ' searched.
            bMeMeto = True

            If cmbDatos_2.Items.Count > 0 Then
                ' Matches the stored province string, converted with ToNumber, against each item's
                ' nIDE. When nothing matches, the first item is selected instead.
                Dim ListaProv = From it In cmbDatos_2.Items.Cast(Of Object) Where DirectCast(it, funGene.funDeclara.vTipoDuplo).nIDE = CInt(ToNumber(esePunto.Provincia)) Select it
                If ListaProv.Count > 0 Then
                    cmbDatos_2.SelectedItem = ListaProv(0)
                Else
                    cmbDatos_2.SelectedIndex = 0
                End If
                ' The municipality search runs against the list the province handler just loaded.
                ' The handler fires only if the province selection actually changed.
                If cmbDatos_3.Items.Count > 0 And cmbDatos_2.SelectedIndex >= 0 Then
                    Dim ListaMun = From it In cmbDatos_3.Items.Cast(Of Object) Where DirectCast(it, funGene.funDeclara.vTipoDuplo).nIDE = CInt(ToNumber(esePunto.Municipio)) Select it
                    If ListaMun.Count > 0 Then
                        cmbDatos_3.SelectedItem = ListaMun(0)
                    Else
                        cmbDatos_3.SelectedIndex = 0
                    End If
                End If
            End If

            If cmbDatos_4.Items.Count > 0 Then
                Dim ListaCue = From it In cmbDatos_4.Items.Cast(Of Object) Where DirectCast(it, funGene.funDeclara.vTipoDuplo).nIDE = CInt(ToNumber(esePunto.Cuenca)) Select it
                If ListaCue.Count > 0 Then
                    cmbDatos_4.SelectedItem = ListaCue(0)
                Else
                    cmbDatos_4.SelectedIndex = 0
                End If
                If cmbDatos_5.Items.Count > 0 And cmbDatos_4.SelectedIndex >= 0 Then
                    Dim ListaSub = From it In cmbDatos_5.Items.Cast(Of Object) Where DirectCast(it, funGene.funDeclara.vTipoDuplo).nIDE = CInt(ToNumber(esePunto.Subcuenca)) Select it
                    If ListaSub.Count > 0 Then
                        cmbDatos_5.SelectedItem = ListaSub(0)
                    Else
                        cmbDatos_5.SelectedIndex = 0
                    End If
                End If
            End If
            ' Switched off again so the remaining selections and check boxes do not go through the
            ' change-marking handlers.
            bMeMeto = False
            If cmbDatos_6.Items.Count > 0 Then
                Dim ListaAcu = From it In cmbDatos_6.Items.Cast(Of Object) Where DirectCast(it, funGene.funDeclara.vTipoDuplo).nIDE = CInt(ToNumber(esePunto.Acuifero)) Select it
                If ListaAcu.Count > 0 Then
                    cmbDatos_6.SelectedItem = ListaAcu(0)
                Else
                    cmbDatos_6.SelectedIndex = 0
                End If
            End If


            cmbDatos_7.SelectedItem = esePunto.MetodoPerforacion
            txtDatos_20.Text = esePunto.Localidad
            txtDatos_21.Text = esePunto.Paraje

            txtDatos_22.Text = esePunto.Profundidad.ToString
            txtDatos_23.Text = esePunto.Diametro
            txtDatos_24.Text = esePunto.Nivel
            chkDatos_1.Checked = esePunto.EstaInstalado
            txtDatos_25.Text = esePunto.ProfundidadBomba
            txtDatos_26.Text = esePunto.PotenciaBomba
            txtDatos_27.Text = esePunto.CaudalBomba
            txtDatos_28.Text = esePunto.MarcaBomba
            txtDatos_29.Text = esePunto.Propietario
            txtDatos_30.Text = esePunto.Contratista
            chkUsos_1.Checked = esePunto.UsoUrbano
            chkUsos_2.Checked = esePunto.UsoDomestico
            chkUsos_3.Checked = esePunto.UsoAgricola
            chkUsos_4.Checked = esePunto.UsoIndustrial
            chkUsos_5.Checked = esePunto.UsoAmbiental
            txtDatos_31.Text = esePunto.Observaciones
            txtDatos_32.Text = esePunto.Autor
            dTime_2.Value = esePunto.FechaDatos
            ' The data panel is visible only while a point is loaded.
            pan_2.Visible = True
        Else
            pan_2.Visible = False
        End If

        ' Leaves event tracking on for the user. Any bHayCambios the cascade handlers set during
        ' the fill is discarded here.
        bMeMeto = True
        bHayCambios = False
        Return True
    End Function

    ''' <summary>
    ''' Converts the three UTM boxes to a geographic text, always with hemisphere "N". The
    ''' conversion runs only when all three boxes have text. Val then CInt rounds each value: for
    ''' example, "450123.7" becomes 450124. Any failure leaves the label empty. DaButi then reports
    ''' a change only if one is already pending.
    ''' </summary>
    Private Sub pasaUTMaGEO()
        Dim sX As String = ""
        Try
            If txtDatos_11.Text <> "" And txtDatos_12.Text <> "" And txtDatos_13.Text <> "" Then
                sX = funHidro.pasaUTMaGEO(CInt(Val(txtDatos_11.Text)), CInt(Val(txtDatos_12.Text)), CInt(Val(txtDatos_13.Text)), "N")
            End If
        Catch ex As Exception
            sX = ""
        End Try
        lblGeogra.Text = sX
        DaButi()
    End Sub

    ''' <summary>
    ''' Writes every control back into esePunto and clears the change flag. It always returns
    ''' Nothing.
    ''' </summary>
    Public Function sacaDatos() As funGene.clsProyecto Implements funGene.funDeclara.IFormuChild.sacaDatos

        esePunto.Hoja = txtDatos_1.Text
        esePunto.Octante = txtDatos_2.Text
        esePunto.Punto = txtDatos_3.Text
        esePunto.Nombre = txtDatos_10.Text
        ' X, Y and zone are read with Val, which takes the leading numeric part of the text.
        ' Elevation and depth use ToNumber.
        esePunto.X_UTM = Val(txtDatos_11.Text)
        esePunto.Y_UTM = Val(txtDatos_12.Text)
        esePunto.Huso = Val(txtDatos_13.Text)
        esePunto.Cota = ToNumber(txtDatos_14.Text)
        ' With no selection, the enum's Desconocido value is stored instead.
        If cmbDatos_1.SelectedIndex >= 0 Then
            esePunto.Tipo = cmbDatos_1.SelectedItem
        Else
            esePunto.Tipo = tipo_captacion.Desconocido
        End If
        Dim uCampo1 As funGene.funDeclara.vTipoDuplo
        ' Reused for all five location combos. It is reset to "0" before each one, so any combo
        ' with no selection stores "0".
        Dim sProv As String = "0"

        If cmbDatos_2.SelectedIndex >= 0 Then
            uCampo1 = cmbDatos_2.SelectedItem
            sProv = uCampo1.nIDE.ToString
        End If
        esePunto.Provincia = sProv
        sProv = "0"
        If cmbDatos_3.SelectedIndex >= 0 Then
            uCampo1 = cmbDatos_3.SelectedItem
            sProv = uCampo1.nIDE.ToString
        End If
        esePunto.Municipio = sProv
        sProv = "0"
        If cmbDatos_4.SelectedIndex >= 0 Then
            uCampo1 = cmbDatos_4.SelectedItem
            sProv = uCampo1.nIDE.ToString
        End If
        esePunto.Cuenca = sProv
        sProv = "0"
        If cmbDatos_5.SelectedIndex >= 0 Then
            uCampo1 = cmbDatos_5.SelectedItem
            sProv = uCampo1.nIDE.ToString
        End If
        esePunto.Subcuenca = sProv
        sProv = "0"
        If cmbDatos_6.SelectedIndex >= 0 Then
            uCampo1 = cmbDatos_6.SelectedItem
            sProv = uCampo1.nIDE.ToString
        End If
        esePunto.Acuifero = sProv
        If cmbDatos_7.SelectedIndex >= 0 Then
            esePunto.MetodoPerforacion = cmbDatos_7.SelectedItem
        Else
            esePunto.MetodoPerforacion = metodo_perforacion.Desconocido
        End If
        esePunto.Localidad = txtDatos_20.Text
        esePunto.Paraje = txtDatos_21.Text


        esePunto.Profundidad = ToNumber(txtDatos_22.Text)
        esePunto.Diametro = txtDatos_23.Text
        esePunto.Nivel = txtDatos_24.Text
        esePunto.EstaInstalado = chkDatos_1.Checked
        esePunto.ProfundidadBomba = txtDatos_25.Text
        esePunto.PotenciaBomba = txtDatos_26.Text
        esePunto.CaudalBomba = txtDatos_27.Text
        esePunto.MarcaBomba = txtDatos_28.Text
        esePunto.Propietario = txtDatos_29.Text
        esePunto.Contratista = txtDatos_30.Text
        esePunto.UsoUrbano = chkUsos_1.Checked
        esePunto.UsoDomestico = chkUsos_2.Checked
        esePunto.UsoAgricola = chkUsos_3.Checked
        esePunto.UsoIndustrial = chkUsos_4.Checked
        esePunto.UsoAmbiental = chkUsos_5.Checked
        esePunto.Observaciones = txtDatos_31.Text
        esePunto.Autor = txtDatos_32.Text
        esePunto.FechaDatos = dTime_2.Value

        bHayCambios = False
        Return Nothing
    End Function

    ''' <summary>
    ''' Enables or disables the whole data panel at once, separately from the per-control settings
    ''' made in iniFormu.
    ''' </summary>
    Public Sub soloLectura(ByVal bSiNo As Boolean) Implements funDeclara.IFormuChildHidro.soloLectura
        pan_2.Enabled = Not bSiNo
    End Sub

    Public Function validar() As Boolean Implements funGene.funDeclara.IFormuChild.validar
        Return True
    End Function
    Private Sub chkDatos_1_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkDatos_1.CheckedChanged
        If bMeMeto Then
            bHayCambios = True
            DaButi()
        End If
    End Sub

    Private Sub chkUsos_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkUsos_1.CheckedChanged, chkUsos_2.CheckedChanged, chkUsos_3.CheckedChanged, chkUsos_4.CheckedChanged, chkUsos_5.CheckedChanged
        If bMeMeto Then
            bHayCambios = True
            DaButi()
        End If
    End Sub

    Private Sub cmbDatos_1_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmbDatos_1.SelectedIndexChanged
        If bMeMeto Then
            bHayCambios = True
            DaButi()
        End If
    End Sub
    ''' <summary>
    ''' Runs only for user edits with a database connection. It reloads the municipalities for the
    ''' chosen province, selects the first one, and marks a change.
    ''' </summary>
    Private Sub cmbDatos_2_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmbDatos_2.SelectedIndexChanged
        If bMeMeto = False Or elProyecto.ConexionBDInventario.HayConexion = False Then Exit Sub
        Dim vProv As funGene.funDeclara.vTipoDuplo = cmbDatos_2.SelectedItem
        cmbDatos_3.Items.Clear()
        funInventario.cargaComboMunicipios(cmbDatos_3, vProv)
        cmbDatos_3.SelectedIndex = 0
        bHayCambios = True
        DaButi()
    End Sub
    ''' <summary>
    ''' Municipality, sub-basin, aquifer and the other plain handlers only mark a change, and only
    ''' when bMeMeto is on.
    ''' </summary>
    Private Sub cmbDatos_3_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmbDatos_3.SelectedIndexChanged
        If bMeMeto Then
            bHayCambios = True
            DaButi()
        End If
    End Sub

    ''' <summary>
    ''' The same cascade as for provinces: the sub-basin list is rebuilt for the chosen basin, with
    ''' its first entry selected.
    ''' </summary>
    Private Sub cmbDatos_4_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmbDatos_4.SelectedIndexChanged
        If bMeMeto = False Or elProyecto.ConexionBDInventario.HayConexion = False Then Exit Sub
        Dim vCuenca As funGene.funDeclara.vTipoDuplo = cmbDatos_4.SelectedItem
        cmbDatos_5.Items.Clear()
        funInventario.cargaComboSubcuencas(cmbDatos_5, vCuenca)
        cmbDatos_5.SelectedIndex = 0
        bHayCambios = True
        DaButi()
    End Sub
    Private Sub cmbDatos_5_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmbDatos_5.SelectedIndexChanged
        If bMeMeto Then
            bHayCambios = True
            DaButi()
        End If
    End Sub
    Private Sub cmbDatos_6_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmbDatos_6.SelectedIndexChanged
        If bMeMeto Then
            bHayCambios = True
            DaButi()
        End If
    End Sub
    Private Sub cmbDatos_7_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmbDatos_7.SelectedIndexChanged
        If bMeMeto Then
            bHayCambios = True
            DaButi()
        End If

    End Sub
    Private Sub dTime_2_ValueChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles dTime_2.ValueChanged
        If bMeMeto Then
            bHayCambios = True
            DaButi()
        End If

    End Sub
    ''' <summary>
    ''' While in edit mode, losing activation reports pending changes to listeners before calling
    ''' validar.
    ''' </summary>
    Private Sub frmDatosPunto_1_Deactivate(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.Deactivate
        If bEstoyEnEdicion Then
            If bHayCambios Then
                RaiseEvent HeCambiado(Me)
            End If
            validar()
        End If

    End Sub
    ''' <summary>
    ''' Closing is cancelled whenever bOtraVezNo is set, or when the close did not come through
    ''' cerrarMe. So the window's own close request leaves the panel open.
    ''' </summary>
    Private Sub frmHerramientas_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing

        If bOtraVezNo Then
            e.Cancel = True
        ElseIf bCerrarForm = False Then
            e.Cancel = True
        End If

    End Sub
    ''' <summary>
    ''' The order matters. The language is applied first, then iniFormu fills the combos and loads
    ''' the point, and only then is tracking turned on. DaButi raises nothing here because iniFormu
    ''' left bHayCambios False.
    ''' </summary>
    Private Sub frmHerramientas_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        elToolTip = New ToolTip()
        sIdioma = funGene.funDeclara.IdiomaDeLaLibreria
        cambiaIdioma()


        iniFormu()
        bMeMeto = True
        DaButi()
    End Sub

    Private Sub txtDatos_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles _
    txtDatos_1.GotFocus, txtDatos_2.GotFocus, txtDatos_3.GotFocus, txtDatos_10.GotFocus, txtDatos_11.GotFocus, txtDatos_12.GotFocus, txtDatos_13.GotFocus, txtDatos_14.GotFocus, _
    txtDatos_20.GotFocus, txtDatos_21.GotFocus, txtDatos_22.GotFocus, txtDatos_23.GotFocus, txtDatos_24.GotFocus, txtDatos_25.GotFocus, txtDatos_26.GotFocus, txtDatos_27.GotFocus, txtDatos_28.GotFocus, txtDatos_29.GotFocus, txtDatos_30.GotFocus, txtDatos_31.GotFocus, txtDatos_32.GotFocus

        ' Highlights the focused box. It records the starting text only when tracking, so
        ' LostFocus can tell a real edit from a simple visit.
        With DirectCast(sender, TextBox)
            .BackColor = oColorSelSi
            If bMeMeto Then sTexto = .Text
        End With
    End Sub
    ''' <summary>
    ''' The number getIndex returns for the box's name selects the key filter. Keys below 32 other
    ''' than Enter (for example backspace) pass untouched. Enter is swallowed and turned into a TAB
    ''' so it moves to the next control.
    ''' </summary>
    Private Sub txtDatos_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtDatos_1.KeyPress, txtDatos_2.KeyPress, txtDatos_3.KeyPress, txtDatos_10.KeyPress, txtDatos_11.KeyPress, txtDatos_12.KeyPress, txtDatos_13.KeyPress, txtDatos_14.KeyPress
        Dim numberKey As Integer, nIndex As Integer
        Dim elControl As TextBox
        elControl = DirectCast(sender, TextBox)
        nIndex = getIndex(elControl.Name)
        numberKey = AscW(e.KeyChar)

        If numberKey >= 32 Then
            Select Case nIndex
                ' Cases 1 to 3 use limitaTeclasSolo with digits only. Cases 11 to 13 use
                ' limitaTeclas with digits only, and case 14 also allows a decimal point and a
                ' minus sign. Cases 4 to 10 have no filter.
                Case 1, 2, 3
                    e = limitaTeclasSolo(sender, e, funValidaTeclas.RestriccionTeclas.Solo_numeros, "")
                Case 11, 12, 13
                    e = limitaTeclas(sender, e, funValidaTeclas.RestriccionTeclas.Solo_numeros, "")
                Case 14
                    e = limitaTeclas(sender, e, funValidaTeclas.RestriccionTeclas.Solo_numeros_decimal_menos, "")
                Case 4, 5, 6, 7, 8, 9, 10
            End Select
        ElseIf numberKey = 13 Then
            e.Handled = True
            SendKeys.Send("{TAB}")
        End If
    End Sub
    ''' <summary>
    ''' When tracking is on and the text differs from the text at focus time, the numeric boxes are
    ''' clamped and reformatted, then a change is marked. Boxes with no numeric case keep their text
    ''' as typed but still mark the change.
    ''' </summary>
    Private Sub txtDatos_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles _
      txtDatos_1.LostFocus, txtDatos_2.LostFocus, txtDatos_3.LostFocus, txtDatos_10.LostFocus, txtDatos_11.LostFocus, txtDatos_12.LostFocus, txtDatos_13.LostFocus, txtDatos_14.LostFocus, _
      txtDatos_20.LostFocus, txtDatos_21.LostFocus, txtDatos_22.LostFocus, txtDatos_23.LostFocus, txtDatos_24.LostFocus, txtDatos_25.LostFocus, txtDatos_26.LostFocus, txtDatos_27.LostFocus, txtDatos_28.LostFocus, txtDatos_29.LostFocus, txtDatos_30.LostFocus, txtDatos_31.LostFocus, txtDatos_32.LostFocus
        Dim nIndex As Integer, nValor As Integer, nValorF As Single, sCad As String
        With DirectCast(sender, TextBox)
            nIndex = getIndex(.Name)
            sCad = .Text
            .BackColor = oColorSelNo
            If bMeMeto And sTexto <> .Text Then

                If nIndex = 1 Or nIndex = 2 Or nIndex = 3 Or nIndex = 11 Or nIndex = 12 Or nIndex = 13 Or nIndex = 14 Then
                    nValor = ToNumber(.Text)
                    nValorF = ToNumber(.Text)
                    Select Case nIndex
                        Case 1
                            ' Clamped to 0–9999 and left-padded to four digits. For example, "37"
                            ' becomes "000037", and its last four characters give "0037". Typing
                            ' "12345" gives "9999".
                            nValor = fMax(0, fMin(nValor, 9999))
                            sCad = "0000" & nValor.ToString
                            sCad = sCad.Substring(sCad.Length - 4, 4)
                        Case 2
                            ' Clamped to 0–9 and kept to one character, so "7" stays "7".
                            nValor = fMax(0, fMin(nValor, 9))
                            sCad = "0" & nValor.ToString
                            sCad = sCad.Substring(sCad.Length - 1, 1)
                        Case 3
                            nValor = fMax(0, fMin(nValor, 9999))
                            sCad = "0000" & nValor.ToString
                            sCad = sCad.Substring(sCad.Length - 4, 4)
                        Case 11, 12, 13
                            ' A zero is left as "0". Other X and Y values pass through the
                            ' clsCoordena restriction functions, and the zone is clamped to 1–60,
                            ' so 75 becomes 60.
                            If nValor <> 0 Then
                                Select Case nIndex
                                    Case 11
                                        nValor = clsCoordena.restriccionX_UTM(nValor)
                                    Case 12
                                        nValor = clsCoordena.restriccionY_UTM(nValor)
                                    Case 13
                                        nValor = fMax(1, fMin(nValor, 60))
                                End Select
                            End If
                            sCad = nValor.ToString
                        Case 14
                            ' Elevation is kept as Single and clamped to -2000–10000, so "12000"
                            ' becomes "10000".
                            nValorF = fMax(-2000, fMin(nValorF, 10000))
                            sCad = nValorF.ToString
                    End Select
                    .Text = sCad
                    ' After a UTM box is cleaned, the geographic label is recomputed from the
                    ' corrected values.
                    If InterCerrado(11, nIndex, 13) Then pasaUTMaGEO()
                End If
                bHayCambios = True
                DaButi()
            End If
        End With
    End Sub

End Class
