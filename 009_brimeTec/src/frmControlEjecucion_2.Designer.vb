Partial Class frmControlEjecucion_2
    Inherits braraZo.ctlFormRelleno

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmControlEjecucion_2))
        Me.panTop = New System.Windows.Forms.Panel
        Me.panBot = New System.Windows.Forms.Panel
        Me.panLef = New System.Windows.Forms.Panel
        Me.panRig = New System.Windows.Forms.Panel
        Me.panCen = New System.Windows.Forms.Panel
        Me.picParametros = New System.Windows.Forms.Panel
        Me.panPar = New System.Windows.Forms.Panel
        Me.NumericUpDown_4 = New System.Windows.Forms.NumericUpDown
        Me.NumericUpDown_3 = New System.Windows.Forms.NumericUpDown
        Me.NumericUpDown_2 = New System.Windows.Forms.NumericUpDown
        Me.NumericUpDown_1 = New System.Windows.Forms.NumericUpDown
        Me.Label5 = New System.Windows.Forms.Label
        Me.Label4 = New System.Windows.Forms.Label
        Me.Label3 = New System.Windows.Forms.Label
        Me.Label2 = New System.Windows.Forms.Label
        Me.cmdOK_0 = New System.Windows.Forms.Button
        Me.cmdOK_1 = New System.Windows.Forms.Button
        Me.picTitulo_2 = New braraZo.ctlPanelRelleno
        Me.lblTitulo_1 = New System.Windows.Forms.Label
        Me.btnTitulo_11 = New System.Windows.Forms.Button
        Me.panMonitor = New System.Windows.Forms.Panel
        Me.Panel1 = New System.Windows.Forms.Panel
        Me.panMapa = New System.Windows.Forms.Panel
        Me.panMapaCen = New System.Windows.Forms.Panel
        Me.picMapa = New System.Windows.Forms.PictureBox
        Me.panBotonesMapa = New System.Windows.Forms.Panel
        Me.panLabels_2 = New System.Windows.Forms.Panel
        Me.lblMes_2 = New System.Windows.Forms.Label
        Me.lblDia_2 = New System.Windows.Forms.Label
        Me.lblHor_2 = New System.Windows.Forms.Label
        Me.lblMin_2 = New System.Windows.Forms.Label
        Me.Panel2 = New System.Windows.Forms.Panel
        Me.chkEnlace = New System.Windows.Forms.CheckBox
        Me.Panel3 = New System.Windows.Forms.Panel
        Me.btnMapa_2 = New System.Windows.Forms.Button
        Me.btnMapa_1 = New System.Windows.Forms.Button
        Me.panSepa_2 = New System.Windows.Forms.Panel
        Me.optMapa_2 = New System.Windows.Forms.RadioButton
        Me.optMapa_1 = New System.Windows.Forms.RadioButton
        Me.optMapa_4 = New System.Windows.Forms.RadioButton
        Me.optMapa_3 = New System.Windows.Forms.RadioButton
        Me.optMapa_0 = New System.Windows.Forms.RadioButton
        Me.panMapaRig = New System.Windows.Forms.Panel
        Me.cmbElementos = New System.Windows.Forms.ComboBox
        Me.Panel4 = New System.Windows.Forms.Panel
        Me.optTipoEle_2 = New System.Windows.Forms.RadioButton
        Me.optTipoEle_1 = New System.Windows.Forms.RadioButton
        Me.Panel5 = New System.Windows.Forms.Panel
        Me.panMapaLef = New System.Windows.Forms.Panel
        Me.cmdBuscar_2 = New System.Windows.Forms.Button
        Me.lblRotulo_2 = New System.Windows.Forms.Label
        Me.lblFuente_2 = New System.Windows.Forms.Label
        Me.cmdBuscar_1 = New System.Windows.Forms.Button
        Me.lblRotulo_1 = New System.Windows.Forms.Label
        Me.lblFuente_1 = New System.Windows.Forms.Label
        Me.cmbVaris_2 = New System.Windows.Forms.ComboBox
        Me.lblVaris_2 = New System.Windows.Forms.Label
        Me.cmbVaris_1 = New System.Windows.Forms.ComboBox
        Me.lblVaris_1 = New System.Windows.Forms.Label
        Me.Panel6 = New System.Windows.Forms.Panel
        Me.Label10 = New System.Windows.Forms.Label
        Me.panSepa_1 = New System.Windows.Forms.Panel
        Me.lblTitulo_2 = New System.Windows.Forms.Label
        Me.panPerfil = New System.Windows.Forms.Panel
        Me.panPerfilCen = New System.Windows.Forms.Panel
        Me.picPerfil = New System.Windows.Forms.PictureBox
        Me.panPerfilRig = New System.Windows.Forms.Panel
        Me.panPerfilLef = New System.Windows.Forms.Panel
        Me.chkSer_2 = New System.Windows.Forms.CheckBox
        Me.chkSer_1 = New System.Windows.Forms.CheckBox
        Me.cmbRecorridos = New System.Windows.Forms.ComboBox
        Me.Label11 = New System.Windows.Forms.Label
        Me.ListBox1 = New System.Windows.Forms.ListBox
        Me.cmbNodoFin = New System.Windows.Forms.ComboBox
        Me.lblNodoFin = New System.Windows.Forms.Label
        Me.cmbNodoIni = New System.Windows.Forms.ComboBox
        Me.lblNodoIni = New System.Windows.Forms.Label
        Me.panBotones = New System.Windows.Forms.Panel
        Me.panSeparador = New System.Windows.Forms.Panel
        Me.panControl = New System.Windows.Forms.Panel
        Me.panControl_2 = New System.Windows.Forms.Panel
        Me.panEscalas = New System.Windows.Forms.Panel
        Me.panEstacionTabla = New System.Windows.Forms.Panel
        Me.DataGridView_1 = New System.Windows.Forms.DataGridView
        Me.panBotones_1 = New System.Windows.Forms.Panel
        Me.lblRegistros = New System.Windows.Forms.Label
        Me.btnDatos_14 = New System.Windows.Forms.Button
        Me.btnDatos_13 = New System.Windows.Forms.Button
        Me.btnDatos_12 = New System.Windows.Forms.Button
        Me.btnDatos_11 = New System.Windows.Forms.Button
        Me.panEstacionBotones = New System.Windows.Forms.Panel
        Me.btnEstacion_4 = New System.Windows.Forms.Button
        Me.btnEstacion_3 = New System.Windows.Forms.Button
        Me.btnEstacion_2 = New System.Windows.Forms.Button
        Me.btnEstacion_1 = New System.Windows.Forms.Button
        Me.panTitulo_1 = New System.Windows.Forms.Panel
        Me.Label1 = New System.Windows.Forms.Label
        Me.panSepa_3 = New System.Windows.Forms.Panel
        Me.panControl_1 = New System.Windows.Forms.Panel
        Me.panCenBot = New System.Windows.Forms.Panel
        Me.panCenBotCen = New System.Windows.Forms.Panel
        Me.btnAccion_4 = New System.Windows.Forms.Button
        Me.btnAccion_5 = New System.Windows.Forms.Button
        Me.btnAccion_3 = New System.Windows.Forms.Button
        Me.btnAccion_2 = New System.Windows.Forms.Button
        Me.chkMapa = New System.Windows.Forms.CheckBox
        Me.btnAccion_1 = New System.Windows.Forms.Button
        Me.btnAccion_6 = New System.Windows.Forms.Button
        Me.panCenBotLef = New System.Windows.Forms.Panel
        Me.GroupBox3 = New System.Windows.Forms.GroupBox
        Me.optTipoSer_2 = New System.Windows.Forms.RadioButton
        Me.optTipoSer_1 = New System.Windows.Forms.RadioButton
        Me.optTipoSer_3 = New System.Windows.Forms.RadioButton
        Me.panSepa = New System.Windows.Forms.Panel
        Me.panCenCen = New System.Windows.Forms.Panel
        Me.CtlXpProgressBar1 = New braraZo.ctlXpProgressBar
        Me.panCenTop = New System.Windows.Forms.Panel
        Me.lblAviso = New System.Windows.Forms.Label
        Me.lblTitulo = New System.Windows.Forms.Label
        Me.panLabels = New System.Windows.Forms.Panel
        Me.lblMes = New System.Windows.Forms.Label
        Me.lblDia = New System.Windows.Forms.Label
        Me.lblHor = New System.Windows.Forms.Label
        Me.lblMin = New System.Windows.Forms.Label
        Me.panDatosEle = New System.Windows.Forms.Panel
        Me.lblDatos_5 = New System.Windows.Forms.Label
        Me.lblDatos_4 = New System.Windows.Forms.Label
        Me.lblDatos_3 = New System.Windows.Forms.Label
        Me.lblDatos_2 = New System.Windows.Forms.Label
        Me.lblDatos_1 = New System.Windows.Forms.Label
        Me.lblRotuDatos_5 = New System.Windows.Forms.Label
        Me.lblUnisDatos_5 = New System.Windows.Forms.Label
        Me.lblRotuDatos_4 = New System.Windows.Forms.Label
        Me.lblUnisDatos_4 = New System.Windows.Forms.Label
        Me.lblRotuDatos_3 = New System.Windows.Forms.Label
        Me.lblUnisDatos_3 = New System.Windows.Forms.Label
        Me.lblRotuDatos_2 = New System.Windows.Forms.Label
        Me.lblUnisDatos_2 = New System.Windows.Forms.Label
        Me.lblRotuDatos_1 = New System.Windows.Forms.Label
        Me.lblUnisDatos_1 = New System.Windows.Forms.Label
        Me.panCen.SuspendLayout()
        Me.picParametros.SuspendLayout()
        Me.panPar.SuspendLayout()
        CType(Me.NumericUpDown_4, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.NumericUpDown_3, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.NumericUpDown_2, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.NumericUpDown_1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.picTitulo_2.SuspendLayout()
        Me.panMonitor.SuspendLayout()
        Me.Panel1.SuspendLayout()
        Me.panMapa.SuspendLayout()
        Me.panMapaCen.SuspendLayout()
        CType(Me.picMapa, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.panBotonesMapa.SuspendLayout()
        Me.panLabels_2.SuspendLayout()
        Me.panMapaRig.SuspendLayout()
        Me.Panel4.SuspendLayout()
        Me.panMapaLef.SuspendLayout()
        Me.Panel6.SuspendLayout()
        Me.panSepa_1.SuspendLayout()
        Me.panPerfil.SuspendLayout()
        Me.panPerfilCen.SuspendLayout()
        CType(Me.picPerfil, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.panPerfilLef.SuspendLayout()
        Me.panControl.SuspendLayout()
        Me.panControl_2.SuspendLayout()
        Me.panEscalas.SuspendLayout()
        Me.panEstacionTabla.SuspendLayout()
        CType(Me.DataGridView_1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.panBotones_1.SuspendLayout()
        Me.panEstacionBotones.SuspendLayout()
        Me.panTitulo_1.SuspendLayout()
        Me.panControl_1.SuspendLayout()
        Me.panCenBot.SuspendLayout()
        Me.panCenBotCen.SuspendLayout()
        Me.panCenBotLef.SuspendLayout()
        Me.GroupBox3.SuspendLayout()
        Me.panCenCen.SuspendLayout()
        Me.panCenTop.SuspendLayout()
        Me.panLabels.SuspendLayout()
        Me.panDatosEle.SuspendLayout()
        Me.SuspendLayout()
        '
        'panTop
        '
        Me.panTop.BackColor = System.Drawing.Color.Transparent
        resources.ApplyResources(Me.panTop, "panTop")
        Me.panTop.Name = "panTop"
        '
        'panBot
        '
        Me.panBot.BackColor = System.Drawing.Color.Transparent
        resources.ApplyResources(Me.panBot, "panBot")
        Me.panBot.Name = "panBot"
        '
        'panLef
        '
        Me.panLef.BackColor = System.Drawing.Color.Transparent
        resources.ApplyResources(Me.panLef, "panLef")
        Me.panLef.Name = "panLef"
        '
        'panRig
        '
        Me.panRig.BackColor = System.Drawing.Color.Transparent
        resources.ApplyResources(Me.panRig, "panRig")
        Me.panRig.Name = "panRig"
        '
        'panCen
        '
        Me.panCen.BackColor = System.Drawing.Color.Transparent
        Me.panCen.Controls.Add(Me.picParametros)
        Me.panCen.Controls.Add(Me.panMonitor)
        Me.panCen.Controls.Add(Me.panSeparador)
        Me.panCen.Controls.Add(Me.panControl)
        resources.ApplyResources(Me.panCen, "panCen")
        Me.panCen.Name = "panCen"
        '
        'picParametros
        '
        Me.picParametros.BackColor = System.Drawing.SystemColors.Info
        Me.picParametros.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.picParametros.Controls.Add(Me.panPar)
        Me.picParametros.Controls.Add(Me.picTitulo_2)
        resources.ApplyResources(Me.picParametros, "picParametros")
        Me.picParametros.Name = "picParametros"
        '
        'panPar
        '
        Me.panPar.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.panPar.Controls.Add(Me.NumericUpDown_4)
        Me.panPar.Controls.Add(Me.NumericUpDown_3)
        Me.panPar.Controls.Add(Me.NumericUpDown_2)
        Me.panPar.Controls.Add(Me.NumericUpDown_1)
        Me.panPar.Controls.Add(Me.Label5)
        Me.panPar.Controls.Add(Me.Label4)
        Me.panPar.Controls.Add(Me.Label3)
        Me.panPar.Controls.Add(Me.Label2)
        Me.panPar.Controls.Add(Me.cmdOK_0)
        Me.panPar.Controls.Add(Me.cmdOK_1)
        resources.ApplyResources(Me.panPar, "panPar")
        Me.panPar.Name = "panPar"
        '
        'NumericUpDown_4
        '
        resources.ApplyResources(Me.NumericUpDown_4, "NumericUpDown_4")
        Me.NumericUpDown_4.Name = "NumericUpDown_4"
        '
        'NumericUpDown_3
        '
        resources.ApplyResources(Me.NumericUpDown_3, "NumericUpDown_3")
        Me.NumericUpDown_3.Name = "NumericUpDown_3"
        '
        'NumericUpDown_2
        '
        resources.ApplyResources(Me.NumericUpDown_2, "NumericUpDown_2")
        Me.NumericUpDown_2.Name = "NumericUpDown_2"
        '
        'NumericUpDown_1
        '
        resources.ApplyResources(Me.NumericUpDown_1, "NumericUpDown_1")
        Me.NumericUpDown_1.Name = "NumericUpDown_1"
        '
        'Label5
        '
        resources.ApplyResources(Me.Label5, "Label5")
        Me.Label5.ForeColor = System.Drawing.Color.Blue
        Me.Label5.Name = "Label5"
        '
        'Label4
        '
        resources.ApplyResources(Me.Label4, "Label4")
        Me.Label4.ForeColor = System.Drawing.Color.Blue
        Me.Label4.Name = "Label4"
        '
        'Label3
        '
        resources.ApplyResources(Me.Label3, "Label3")
        Me.Label3.ForeColor = System.Drawing.Color.Blue
        Me.Label3.Name = "Label3"
        '
        'Label2
        '
        resources.ApplyResources(Me.Label2, "Label2")
        Me.Label2.ForeColor = System.Drawing.Color.Blue
        Me.Label2.Name = "Label2"
        '
        'cmdOK_0
        '
        resources.ApplyResources(Me.cmdOK_0, "cmdOK_0")
        Me.cmdOK_0.BackColor = System.Drawing.SystemColors.Control
        Me.cmdOK_0.Name = "cmdOK_0"
        Me.cmdOK_0.UseVisualStyleBackColor = False
        '
        'cmdOK_1
        '
        resources.ApplyResources(Me.cmdOK_1, "cmdOK_1")
        Me.cmdOK_1.BackColor = System.Drawing.SystemColors.Control
        Me.cmdOK_1.Name = "cmdOK_1"
        Me.cmdOK_1.UseVisualStyleBackColor = False
        '
        'picTitulo_2
        '
        Me.picTitulo_2.BackColor1 = System.Drawing.Color.FromArgb(CType(CType(129, Byte), Integer), CType(CType(169, Byte), Integer), CType(CType(226, Byte), Integer))
        Me.picTitulo_2.BackColor2 = System.Drawing.Color.FromArgb(CType(CType(221, Byte), Integer), CType(CType(236, Byte), Integer), CType(CType(254, Byte), Integer))
        Me.picTitulo_2.Controls.Add(Me.lblTitulo_1)
        Me.picTitulo_2.Controls.Add(Me.btnTitulo_11)
        Me.picTitulo_2.DegradadoCentral = False
        resources.ApplyResources(Me.picTitulo_2, "picTitulo_2")
        Me.picTitulo_2.Gradiente = funGDI.funRelleno.tipoGradiente.Horizontal
        Me.picTitulo_2.Name = "picTitulo_2"
        '
        'lblTitulo_1
        '
        Me.lblTitulo_1.BackColor = System.Drawing.Color.Transparent
        resources.ApplyResources(Me.lblTitulo_1, "lblTitulo_1")
        Me.lblTitulo_1.ForeColor = System.Drawing.Color.DarkBlue
        Me.lblTitulo_1.Name = "lblTitulo_1"
        '
        'btnTitulo_11
        '
        Me.btnTitulo_11.BackColor = System.Drawing.SystemColors.Control
        resources.ApplyResources(Me.btnTitulo_11, "btnTitulo_11")
        Me.btnTitulo_11.Name = "btnTitulo_11"
        Me.btnTitulo_11.UseVisualStyleBackColor = False
        '
        'panMonitor
        '
        Me.panMonitor.Controls.Add(Me.Panel1)
        resources.ApplyResources(Me.panMonitor, "panMonitor")
        Me.panMonitor.Name = "panMonitor"
        '
        'Panel1
        '
        Me.Panel1.BackColor = System.Drawing.Color.Transparent
        Me.Panel1.Controls.Add(Me.panMapa)
        Me.Panel1.Controls.Add(Me.panSepa_1)
        Me.Panel1.Controls.Add(Me.panPerfil)
        Me.Panel1.Controls.Add(Me.panBotones)
        resources.ApplyResources(Me.Panel1, "Panel1")
        Me.Panel1.Name = "Panel1"
        '
        'panMapa
        '
        Me.panMapa.Controls.Add(Me.panMapaCen)
        Me.panMapa.Controls.Add(Me.panMapaRig)
        Me.panMapa.Controls.Add(Me.panMapaLef)
        resources.ApplyResources(Me.panMapa, "panMapa")
        Me.panMapa.Name = "panMapa"
        '
        'panMapaCen
        '
        Me.panMapaCen.Controls.Add(Me.picMapa)
        Me.panMapaCen.Controls.Add(Me.panBotonesMapa)
        resources.ApplyResources(Me.panMapaCen, "panMapaCen")
        Me.panMapaCen.Name = "panMapaCen"
        '
        'picMapa
        '
        Me.picMapa.BackColor = System.Drawing.Color.White
        resources.ApplyResources(Me.picMapa, "picMapa")
        Me.picMapa.Name = "picMapa"
        Me.picMapa.TabStop = False
        '
        'panBotonesMapa
        '
        Me.panBotonesMapa.Controls.Add(Me.panLabels_2)
        Me.panBotonesMapa.Controls.Add(Me.chkEnlace)
        Me.panBotonesMapa.Controls.Add(Me.Panel3)
        Me.panBotonesMapa.Controls.Add(Me.btnMapa_2)
        Me.panBotonesMapa.Controls.Add(Me.btnMapa_1)
        Me.panBotonesMapa.Controls.Add(Me.panSepa_2)
        Me.panBotonesMapa.Controls.Add(Me.optMapa_2)
        Me.panBotonesMapa.Controls.Add(Me.optMapa_1)
        Me.panBotonesMapa.Controls.Add(Me.optMapa_4)
        Me.panBotonesMapa.Controls.Add(Me.optMapa_3)
        Me.panBotonesMapa.Controls.Add(Me.optMapa_0)
        resources.ApplyResources(Me.panBotonesMapa, "panBotonesMapa")
        Me.panBotonesMapa.Name = "panBotonesMapa"
        '
        'panLabels_2
        '
        Me.panLabels_2.Controls.Add(Me.lblMes_2)
        Me.panLabels_2.Controls.Add(Me.lblDia_2)
        Me.panLabels_2.Controls.Add(Me.lblHor_2)
        Me.panLabels_2.Controls.Add(Me.lblMin_2)
        Me.panLabels_2.Controls.Add(Me.Panel2)
        resources.ApplyResources(Me.panLabels_2, "panLabels_2")
        Me.panLabels_2.Name = "panLabels_2"
        '
        'lblMes_2
        '
        resources.ApplyResources(Me.lblMes_2, "lblMes_2")
        Me.lblMes_2.ForeColor = System.Drawing.Color.Blue
        Me.lblMes_2.Name = "lblMes_2"
        '
        'lblDia_2
        '
        resources.ApplyResources(Me.lblDia_2, "lblDia_2")
        Me.lblDia_2.ForeColor = System.Drawing.Color.Blue
        Me.lblDia_2.Name = "lblDia_2"
        '
        'lblHor_2
        '
        resources.ApplyResources(Me.lblHor_2, "lblHor_2")
        Me.lblHor_2.ForeColor = System.Drawing.Color.Blue
        Me.lblHor_2.Name = "lblHor_2"
        '
        'lblMin_2
        '
        resources.ApplyResources(Me.lblMin_2, "lblMin_2")
        Me.lblMin_2.ForeColor = System.Drawing.Color.Blue
        Me.lblMin_2.Name = "lblMin_2"
        '
        'Panel2
        '
        Me.Panel2.BackColor = System.Drawing.Color.Transparent
        resources.ApplyResources(Me.Panel2, "Panel2")
        Me.Panel2.Name = "Panel2"
        '
        'chkEnlace
        '
        resources.ApplyResources(Me.chkEnlace, "chkEnlace")
        Me.chkEnlace.Name = "chkEnlace"
        Me.chkEnlace.UseVisualStyleBackColor = True
        '
        'Panel3
        '
        Me.Panel3.BackColor = System.Drawing.Color.Transparent
        resources.ApplyResources(Me.Panel3, "Panel3")
        Me.Panel3.Name = "Panel3"
        '
        'btnMapa_2
        '
        Me.btnMapa_2.BackColor = System.Drawing.Color.Transparent
        resources.ApplyResources(Me.btnMapa_2, "btnMapa_2")
        Me.btnMapa_2.Name = "btnMapa_2"
        Me.btnMapa_2.UseVisualStyleBackColor = False
        '
        'btnMapa_1
        '
        Me.btnMapa_1.BackColor = System.Drawing.Color.Transparent
        resources.ApplyResources(Me.btnMapa_1, "btnMapa_1")
        Me.btnMapa_1.Name = "btnMapa_1"
        Me.btnMapa_1.UseVisualStyleBackColor = False
        '
        'panSepa_2
        '
        Me.panSepa_2.BackColor = System.Drawing.Color.Transparent
        Me.panSepa_2.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        resources.ApplyResources(Me.panSepa_2, "panSepa_2")
        Me.panSepa_2.Name = "panSepa_2"
        '
        'optMapa_2
        '
        resources.ApplyResources(Me.optMapa_2, "optMapa_2")
        Me.optMapa_2.Name = "optMapa_2"
        Me.optMapa_2.TabStop = True
        Me.optMapa_2.UseVisualStyleBackColor = True
        '
        'optMapa_1
        '
        resources.ApplyResources(Me.optMapa_1, "optMapa_1")
        Me.optMapa_1.Name = "optMapa_1"
        Me.optMapa_1.TabStop = True
        Me.optMapa_1.UseVisualStyleBackColor = True
        '
        'optMapa_4
        '
        resources.ApplyResources(Me.optMapa_4, "optMapa_4")
        Me.optMapa_4.Name = "optMapa_4"
        Me.optMapa_4.TabStop = True
        Me.optMapa_4.UseVisualStyleBackColor = True
        '
        'optMapa_3
        '
        resources.ApplyResources(Me.optMapa_3, "optMapa_3")
        Me.optMapa_3.Name = "optMapa_3"
        Me.optMapa_3.TabStop = True
        Me.optMapa_3.UseVisualStyleBackColor = True
        '
        'optMapa_0
        '
        resources.ApplyResources(Me.optMapa_0, "optMapa_0")
        Me.optMapa_0.Name = "optMapa_0"
        Me.optMapa_0.TabStop = True
        Me.optMapa_0.UseVisualStyleBackColor = True
        '
        'panMapaRig
        '
        Me.panMapaRig.Controls.Add(Me.panDatosEle)
        Me.panMapaRig.Controls.Add(Me.cmbElementos)
        Me.panMapaRig.Controls.Add(Me.Panel4)
        Me.panMapaRig.Controls.Add(Me.Panel5)
        resources.ApplyResources(Me.panMapaRig, "panMapaRig")
        Me.panMapaRig.Name = "panMapaRig"
        '
        'cmbElementos
        '
        resources.ApplyResources(Me.cmbElementos, "cmbElementos")
        Me.cmbElementos.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbElementos.FormattingEnabled = True
        Me.cmbElementos.Name = "cmbElementos"
        '
        'Panel4
        '
        Me.Panel4.Controls.Add(Me.optTipoEle_2)
        Me.Panel4.Controls.Add(Me.optTipoEle_1)
        resources.ApplyResources(Me.Panel4, "Panel4")
        Me.Panel4.Name = "Panel4"
        '
        'optTipoEle_2
        '
        resources.ApplyResources(Me.optTipoEle_2, "optTipoEle_2")
        Me.optTipoEle_2.Name = "optTipoEle_2"
        Me.optTipoEle_2.TabStop = True
        Me.optTipoEle_2.UseVisualStyleBackColor = True
        '
        'optTipoEle_1
        '
        resources.ApplyResources(Me.optTipoEle_1, "optTipoEle_1")
        Me.optTipoEle_1.Name = "optTipoEle_1"
        Me.optTipoEle_1.TabStop = True
        Me.optTipoEle_1.UseVisualStyleBackColor = True
        '
        'Panel5
        '
        Me.Panel5.BackColor = System.Drawing.Color.Transparent
        resources.ApplyResources(Me.Panel5, "Panel5")
        Me.Panel5.Name = "Panel5"
        '
        'panMapaLef
        '
        Me.panMapaLef.Controls.Add(Me.cmdBuscar_2)
        Me.panMapaLef.Controls.Add(Me.lblRotulo_2)
        Me.panMapaLef.Controls.Add(Me.lblFuente_2)
        Me.panMapaLef.Controls.Add(Me.cmdBuscar_1)
        Me.panMapaLef.Controls.Add(Me.lblRotulo_1)
        Me.panMapaLef.Controls.Add(Me.lblFuente_1)
        Me.panMapaLef.Controls.Add(Me.cmbVaris_2)
        Me.panMapaLef.Controls.Add(Me.lblVaris_2)
        Me.panMapaLef.Controls.Add(Me.cmbVaris_1)
        Me.panMapaLef.Controls.Add(Me.lblVaris_1)
        Me.panMapaLef.Controls.Add(Me.Panel6)
        resources.ApplyResources(Me.panMapaLef, "panMapaLef")
        Me.panMapaLef.Name = "panMapaLef"
        '
        'cmdBuscar_2
        '
        Me.cmdBuscar_2.BackColor = System.Drawing.Color.Transparent
        Me.cmdBuscar_2.Cursor = System.Windows.Forms.Cursors.Default
        Me.cmdBuscar_2.ForeColor = System.Drawing.SystemColors.ControlText
        resources.ApplyResources(Me.cmdBuscar_2, "cmdBuscar_2")
        Me.cmdBuscar_2.Name = "cmdBuscar_2"
        Me.cmdBuscar_2.UseVisualStyleBackColor = False
        '
        'lblRotulo_2
        '
        resources.ApplyResources(Me.lblRotulo_2, "lblRotulo_2")
        Me.lblRotulo_2.BackColor = System.Drawing.Color.Transparent
        Me.lblRotulo_2.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblRotulo_2.ForeColor = System.Drawing.Color.MediumBlue
        Me.lblRotulo_2.Name = "lblRotulo_2"
        '
        'lblFuente_2
        '
        resources.ApplyResources(Me.lblFuente_2, "lblFuente_2")
        Me.lblFuente_2.Name = "lblFuente_2"
        '
        'cmdBuscar_1
        '
        Me.cmdBuscar_1.BackColor = System.Drawing.Color.Transparent
        Me.cmdBuscar_1.Cursor = System.Windows.Forms.Cursors.Default
        Me.cmdBuscar_1.ForeColor = System.Drawing.SystemColors.ControlText
        resources.ApplyResources(Me.cmdBuscar_1, "cmdBuscar_1")
        Me.cmdBuscar_1.Name = "cmdBuscar_1"
        Me.cmdBuscar_1.UseVisualStyleBackColor = False
        '
        'lblRotulo_1
        '
        resources.ApplyResources(Me.lblRotulo_1, "lblRotulo_1")
        Me.lblRotulo_1.BackColor = System.Drawing.Color.Transparent
        Me.lblRotulo_1.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblRotulo_1.ForeColor = System.Drawing.Color.MediumBlue
        Me.lblRotulo_1.Name = "lblRotulo_1"
        '
        'lblFuente_1
        '
        resources.ApplyResources(Me.lblFuente_1, "lblFuente_1")
        Me.lblFuente_1.Name = "lblFuente_1"
        '
        'cmbVaris_2
        '
        Me.cmbVaris_2.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbVaris_2.FormattingEnabled = True
        resources.ApplyResources(Me.cmbVaris_2, "cmbVaris_2")
        Me.cmbVaris_2.Name = "cmbVaris_2"
        '
        'lblVaris_2
        '
        resources.ApplyResources(Me.lblVaris_2, "lblVaris_2")
        Me.lblVaris_2.ForeColor = System.Drawing.Color.Blue
        Me.lblVaris_2.Name = "lblVaris_2"
        '
        'cmbVaris_1
        '
        Me.cmbVaris_1.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbVaris_1.FormattingEnabled = True
        resources.ApplyResources(Me.cmbVaris_1, "cmbVaris_1")
        Me.cmbVaris_1.Name = "cmbVaris_1"
        '
        'lblVaris_1
        '
        resources.ApplyResources(Me.lblVaris_1, "lblVaris_1")
        Me.lblVaris_1.ForeColor = System.Drawing.Color.Blue
        Me.lblVaris_1.Name = "lblVaris_1"
        '
        'Panel6
        '
        Me.Panel6.Controls.Add(Me.Label10)
        resources.ApplyResources(Me.Panel6, "Panel6")
        Me.Panel6.Name = "Panel6"
        '
        'Label10
        '
        Me.Label10.BackColor = System.Drawing.Color.Transparent
        resources.ApplyResources(Me.Label10, "Label10")
        Me.Label10.ForeColor = System.Drawing.Color.DarkBlue
        Me.Label10.Name = "Label10"
        '
        'panSepa_1
        '
        Me.panSepa_1.Controls.Add(Me.lblTitulo_2)
        resources.ApplyResources(Me.panSepa_1, "panSepa_1")
        Me.panSepa_1.Name = "panSepa_1"
        '
        'lblTitulo_2
        '
        Me.lblTitulo_2.BackColor = System.Drawing.Color.Transparent
        resources.ApplyResources(Me.lblTitulo_2, "lblTitulo_2")
        Me.lblTitulo_2.ForeColor = System.Drawing.Color.DarkBlue
        Me.lblTitulo_2.Name = "lblTitulo_2"
        '
        'panPerfil
        '
        Me.panPerfil.Controls.Add(Me.panPerfilCen)
        Me.panPerfil.Controls.Add(Me.panPerfilRig)
        Me.panPerfil.Controls.Add(Me.panPerfilLef)
        resources.ApplyResources(Me.panPerfil, "panPerfil")
        Me.panPerfil.Name = "panPerfil"
        '
        'panPerfilCen
        '
        Me.panPerfilCen.Controls.Add(Me.picPerfil)
        resources.ApplyResources(Me.panPerfilCen, "panPerfilCen")
        Me.panPerfilCen.Name = "panPerfilCen"
        '
        'picPerfil
        '
        Me.picPerfil.BackColor = System.Drawing.Color.White
        resources.ApplyResources(Me.picPerfil, "picPerfil")
        Me.picPerfil.Name = "picPerfil"
        Me.picPerfil.TabStop = False
        '
        'panPerfilRig
        '
        resources.ApplyResources(Me.panPerfilRig, "panPerfilRig")
        Me.panPerfilRig.Name = "panPerfilRig"
        '
        'panPerfilLef
        '
        Me.panPerfilLef.Controls.Add(Me.chkSer_2)
        Me.panPerfilLef.Controls.Add(Me.chkSer_1)
        Me.panPerfilLef.Controls.Add(Me.cmbRecorridos)
        Me.panPerfilLef.Controls.Add(Me.Label11)
        Me.panPerfilLef.Controls.Add(Me.ListBox1)
        Me.panPerfilLef.Controls.Add(Me.cmbNodoFin)
        Me.panPerfilLef.Controls.Add(Me.lblNodoFin)
        Me.panPerfilLef.Controls.Add(Me.cmbNodoIni)
        Me.panPerfilLef.Controls.Add(Me.lblNodoIni)
        resources.ApplyResources(Me.panPerfilLef, "panPerfilLef")
        Me.panPerfilLef.Name = "panPerfilLef"
        '
        'chkSer_2
        '
        resources.ApplyResources(Me.chkSer_2, "chkSer_2")
        Me.chkSer_2.ForeColor = System.Drawing.Color.Blue
        Me.chkSer_2.Name = "chkSer_2"
        Me.chkSer_2.UseVisualStyleBackColor = True
        '
        'chkSer_1
        '
        resources.ApplyResources(Me.chkSer_1, "chkSer_1")
        Me.chkSer_1.ForeColor = System.Drawing.Color.Maroon
        Me.chkSer_1.Name = "chkSer_1"
        Me.chkSer_1.UseVisualStyleBackColor = True
        '
        'cmbRecorridos
        '
        Me.cmbRecorridos.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbRecorridos.FormattingEnabled = True
        resources.ApplyResources(Me.cmbRecorridos, "cmbRecorridos")
        Me.cmbRecorridos.Name = "cmbRecorridos"
        '
        'Label11
        '
        resources.ApplyResources(Me.Label11, "Label11")
        Me.Label11.ForeColor = System.Drawing.Color.Blue
        Me.Label11.Name = "Label11"
        '
        'ListBox1
        '
        Me.ListBox1.FormattingEnabled = True
        resources.ApplyResources(Me.ListBox1, "ListBox1")
        Me.ListBox1.Name = "ListBox1"
        '
        'cmbNodoFin
        '
        Me.cmbNodoFin.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbNodoFin.FormattingEnabled = True
        resources.ApplyResources(Me.cmbNodoFin, "cmbNodoFin")
        Me.cmbNodoFin.Name = "cmbNodoFin"
        '
        'lblNodoFin
        '
        resources.ApplyResources(Me.lblNodoFin, "lblNodoFin")
        Me.lblNodoFin.ForeColor = System.Drawing.Color.Blue
        Me.lblNodoFin.Name = "lblNodoFin"
        '
        'cmbNodoIni
        '
        Me.cmbNodoIni.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbNodoIni.FormattingEnabled = True
        resources.ApplyResources(Me.cmbNodoIni, "cmbNodoIni")
        Me.cmbNodoIni.Name = "cmbNodoIni"
        '
        'lblNodoIni
        '
        resources.ApplyResources(Me.lblNodoIni, "lblNodoIni")
        Me.lblNodoIni.ForeColor = System.Drawing.Color.Blue
        Me.lblNodoIni.Name = "lblNodoIni"
        '
        'panBotones
        '
        resources.ApplyResources(Me.panBotones, "panBotones")
        Me.panBotones.Name = "panBotones"
        '
        'panSeparador
        '
        Me.panSeparador.BackColor = System.Drawing.Color.Transparent
        resources.ApplyResources(Me.panSeparador, "panSeparador")
        Me.panSeparador.Name = "panSeparador"
        '
        'panControl
        '
        Me.panControl.Controls.Add(Me.panControl_2)
        Me.panControl.Controls.Add(Me.panControl_1)
        resources.ApplyResources(Me.panControl, "panControl")
        Me.panControl.Name = "panControl"
        '
        'panControl_2
        '
        Me.panControl_2.Controls.Add(Me.panEscalas)
        Me.panControl_2.Controls.Add(Me.panSepa_3)
        resources.ApplyResources(Me.panControl_2, "panControl_2")
        Me.panControl_2.Name = "panControl_2"
        '
        'panEscalas
        '
        Me.panEscalas.BackColor = System.Drawing.Color.Transparent
        Me.panEscalas.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.panEscalas.Controls.Add(Me.panEstacionTabla)
        Me.panEscalas.Controls.Add(Me.panEstacionBotones)
        Me.panEscalas.Controls.Add(Me.panTitulo_1)
        resources.ApplyResources(Me.panEscalas, "panEscalas")
        Me.panEscalas.Name = "panEscalas"
        '
        'panEstacionTabla
        '
        Me.panEstacionTabla.Controls.Add(Me.DataGridView_1)
        Me.panEstacionTabla.Controls.Add(Me.panBotones_1)
        resources.ApplyResources(Me.panEstacionTabla, "panEstacionTabla")
        Me.panEstacionTabla.Name = "panEstacionTabla"
        '
        'DataGridView_1
        '
        Me.DataGridView_1.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        resources.ApplyResources(Me.DataGridView_1, "DataGridView_1")
        Me.DataGridView_1.Name = "DataGridView_1"
        '
        'panBotones_1
        '
        Me.panBotones_1.BackColor = System.Drawing.Color.Transparent
        Me.panBotones_1.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.panBotones_1.Controls.Add(Me.lblRegistros)
        Me.panBotones_1.Controls.Add(Me.btnDatos_14)
        Me.panBotones_1.Controls.Add(Me.btnDatos_13)
        Me.panBotones_1.Controls.Add(Me.btnDatos_12)
        Me.panBotones_1.Controls.Add(Me.btnDatos_11)
        resources.ApplyResources(Me.panBotones_1, "panBotones_1")
        Me.panBotones_1.Name = "panBotones_1"
        '
        'lblRegistros
        '
        resources.ApplyResources(Me.lblRegistros, "lblRegistros")
        Me.lblRegistros.BackColor = System.Drawing.Color.White
        Me.lblRegistros.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lblRegistros.Name = "lblRegistros"
        '
        'btnDatos_14
        '
        resources.ApplyResources(Me.btnDatos_14, "btnDatos_14")
        Me.btnDatos_14.BackColor = System.Drawing.Color.Transparent
        Me.btnDatos_14.Name = "btnDatos_14"
        Me.btnDatos_14.UseVisualStyleBackColor = False
        '
        'btnDatos_13
        '
        resources.ApplyResources(Me.btnDatos_13, "btnDatos_13")
        Me.btnDatos_13.BackColor = System.Drawing.Color.Transparent
        Me.btnDatos_13.Name = "btnDatos_13"
        Me.btnDatos_13.UseVisualStyleBackColor = False
        '
        'btnDatos_12
        '
        Me.btnDatos_12.BackColor = System.Drawing.Color.Transparent
        resources.ApplyResources(Me.btnDatos_12, "btnDatos_12")
        Me.btnDatos_12.Name = "btnDatos_12"
        Me.btnDatos_12.UseVisualStyleBackColor = False
        '
        'btnDatos_11
        '
        Me.btnDatos_11.BackColor = System.Drawing.Color.Transparent
        resources.ApplyResources(Me.btnDatos_11, "btnDatos_11")
        Me.btnDatos_11.Name = "btnDatos_11"
        Me.btnDatos_11.UseVisualStyleBackColor = False
        '
        'panEstacionBotones
        '
        Me.panEstacionBotones.BackColor = System.Drawing.Color.Transparent
        Me.panEstacionBotones.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.panEstacionBotones.Controls.Add(Me.btnEstacion_4)
        Me.panEstacionBotones.Controls.Add(Me.btnEstacion_3)
        Me.panEstacionBotones.Controls.Add(Me.btnEstacion_2)
        Me.panEstacionBotones.Controls.Add(Me.btnEstacion_1)
        Me.panEstacionBotones.Cursor = System.Windows.Forms.Cursors.Default
        resources.ApplyResources(Me.panEstacionBotones, "panEstacionBotones")
        Me.panEstacionBotones.ForeColor = System.Drawing.SystemColors.ControlText
        Me.panEstacionBotones.Name = "panEstacionBotones"
        Me.panEstacionBotones.TabStop = True
        '
        'btnEstacion_4
        '
        resources.ApplyResources(Me.btnEstacion_4, "btnEstacion_4")
        Me.btnEstacion_4.ForeColor = System.Drawing.Color.SteelBlue
        Me.btnEstacion_4.Name = "btnEstacion_4"
        Me.btnEstacion_4.UseVisualStyleBackColor = True
        '
        'btnEstacion_3
        '
        resources.ApplyResources(Me.btnEstacion_3, "btnEstacion_3")
        Me.btnEstacion_3.ForeColor = System.Drawing.Color.SteelBlue
        Me.btnEstacion_3.Name = "btnEstacion_3"
        Me.btnEstacion_3.UseVisualStyleBackColor = True
        '
        'btnEstacion_2
        '
        resources.ApplyResources(Me.btnEstacion_2, "btnEstacion_2")
        Me.btnEstacion_2.ForeColor = System.Drawing.Color.SteelBlue
        Me.btnEstacion_2.Name = "btnEstacion_2"
        Me.btnEstacion_2.UseVisualStyleBackColor = True
        '
        'btnEstacion_1
        '
        resources.ApplyResources(Me.btnEstacion_1, "btnEstacion_1")
        Me.btnEstacion_1.ForeColor = System.Drawing.Color.SteelBlue
        Me.btnEstacion_1.Name = "btnEstacion_1"
        Me.btnEstacion_1.UseVisualStyleBackColor = True
        '
        'panTitulo_1
        '
        Me.panTitulo_1.Controls.Add(Me.Label1)
        resources.ApplyResources(Me.panTitulo_1, "panTitulo_1")
        Me.panTitulo_1.Name = "panTitulo_1"
        '
        'Label1
        '
        Me.Label1.BackColor = System.Drawing.Color.Transparent
        resources.ApplyResources(Me.Label1, "Label1")
        Me.Label1.ForeColor = System.Drawing.Color.DarkBlue
        Me.Label1.Name = "Label1"
        '
        'panSepa_3
        '
        resources.ApplyResources(Me.panSepa_3, "panSepa_3")
        Me.panSepa_3.Name = "panSepa_3"
        '
        'panControl_1
        '
        Me.panControl_1.Controls.Add(Me.panCenBot)
        Me.panControl_1.Controls.Add(Me.panSepa)
        Me.panControl_1.Controls.Add(Me.panCenCen)
        Me.panControl_1.Controls.Add(Me.panCenTop)
        resources.ApplyResources(Me.panControl_1, "panControl_1")
        Me.panControl_1.Name = "panControl_1"
        '
        'panCenBot
        '
        Me.panCenBot.Controls.Add(Me.panCenBotCen)
        Me.panCenBot.Controls.Add(Me.panCenBotLef)
        resources.ApplyResources(Me.panCenBot, "panCenBot")
        Me.panCenBot.Name = "panCenBot"
        '
        'panCenBotCen
        '
        Me.panCenBotCen.Controls.Add(Me.btnAccion_4)
        Me.panCenBotCen.Controls.Add(Me.btnAccion_5)
        Me.panCenBotCen.Controls.Add(Me.btnAccion_3)
        Me.panCenBotCen.Controls.Add(Me.btnAccion_2)
        Me.panCenBotCen.Controls.Add(Me.chkMapa)
        Me.panCenBotCen.Controls.Add(Me.btnAccion_1)
        Me.panCenBotCen.Controls.Add(Me.btnAccion_6)
        resources.ApplyResources(Me.panCenBotCen, "panCenBotCen")
        Me.panCenBotCen.Name = "panCenBotCen"
        '
        'btnAccion_4
        '
        Me.btnAccion_4.BackColor = System.Drawing.Color.Transparent
        resources.ApplyResources(Me.btnAccion_4, "btnAccion_4")
        Me.btnAccion_4.Name = "btnAccion_4"
        Me.btnAccion_4.UseVisualStyleBackColor = False
        '
        'btnAccion_5
        '
        Me.btnAccion_5.BackColor = System.Drawing.Color.Transparent
        resources.ApplyResources(Me.btnAccion_5, "btnAccion_5")
        Me.btnAccion_5.Name = "btnAccion_5"
        Me.btnAccion_5.UseVisualStyleBackColor = False
        '
        'btnAccion_3
        '
        Me.btnAccion_3.BackColor = System.Drawing.Color.Transparent
        resources.ApplyResources(Me.btnAccion_3, "btnAccion_3")
        Me.btnAccion_3.Name = "btnAccion_3"
        Me.btnAccion_3.UseVisualStyleBackColor = False
        '
        'btnAccion_2
        '
        Me.btnAccion_2.BackColor = System.Drawing.Color.Transparent
        resources.ApplyResources(Me.btnAccion_2, "btnAccion_2")
        Me.btnAccion_2.Name = "btnAccion_2"
        Me.btnAccion_2.UseVisualStyleBackColor = False
        '
        'chkMapa
        '
        resources.ApplyResources(Me.chkMapa, "chkMapa")
        Me.chkMapa.Name = "chkMapa"
        Me.chkMapa.UseVisualStyleBackColor = True
        '
        'btnAccion_1
        '
        Me.btnAccion_1.BackColor = System.Drawing.Color.Transparent
        resources.ApplyResources(Me.btnAccion_1, "btnAccion_1")
        Me.btnAccion_1.Name = "btnAccion_1"
        Me.btnAccion_1.UseVisualStyleBackColor = False
        '
        'btnAccion_6
        '
        Me.btnAccion_6.BackColor = System.Drawing.Color.Transparent
        resources.ApplyResources(Me.btnAccion_6, "btnAccion_6")
        Me.btnAccion_6.Name = "btnAccion_6"
        Me.btnAccion_6.UseVisualStyleBackColor = False
        '
        'panCenBotLef
        '
        Me.panCenBotLef.Controls.Add(Me.GroupBox3)
        resources.ApplyResources(Me.panCenBotLef, "panCenBotLef")
        Me.panCenBotLef.Name = "panCenBotLef"
        '
        'GroupBox3
        '
        Me.GroupBox3.BackColor = System.Drawing.Color.Transparent
        Me.GroupBox3.Controls.Add(Me.optTipoSer_2)
        Me.GroupBox3.Controls.Add(Me.optTipoSer_1)
        Me.GroupBox3.Controls.Add(Me.optTipoSer_3)
        resources.ApplyResources(Me.GroupBox3, "GroupBox3")
        Me.GroupBox3.ForeColor = System.Drawing.Color.Blue
        Me.GroupBox3.Name = "GroupBox3"
        Me.GroupBox3.TabStop = False
        '
        'optTipoSer_2
        '
        resources.ApplyResources(Me.optTipoSer_2, "optTipoSer_2")
        Me.optTipoSer_2.Name = "optTipoSer_2"
        Me.optTipoSer_2.TabStop = True
        Me.optTipoSer_2.UseVisualStyleBackColor = True
        '
        'optTipoSer_1
        '
        resources.ApplyResources(Me.optTipoSer_1, "optTipoSer_1")
        Me.optTipoSer_1.Name = "optTipoSer_1"
        Me.optTipoSer_1.TabStop = True
        Me.optTipoSer_1.UseVisualStyleBackColor = True
        '
        'optTipoSer_3
        '
        resources.ApplyResources(Me.optTipoSer_3, "optTipoSer_3")
        Me.optTipoSer_3.Name = "optTipoSer_3"
        Me.optTipoSer_3.TabStop = True
        Me.optTipoSer_3.UseVisualStyleBackColor = True
        '
        'panSepa
        '
        Me.panSepa.BackColor = System.Drawing.Color.Transparent
        resources.ApplyResources(Me.panSepa, "panSepa")
        Me.panSepa.Name = "panSepa"
        '
        'panCenCen
        '
        Me.panCenCen.Controls.Add(Me.CtlXpProgressBar1)
        resources.ApplyResources(Me.panCenCen, "panCenCen")
        Me.panCenCen.Name = "panCenCen"
        '
        'CtlXpProgressBar1
        '
        Me.CtlXpProgressBar1.ColorBackGround = System.Drawing.Color.White
        Me.CtlXpProgressBar1.ColorBarBorder = System.Drawing.Color.FromArgb(CType(CType(170, Byte), Integer), CType(CType(240, Byte), Integer), CType(CType(170, Byte), Integer))
        Me.CtlXpProgressBar1.ColorBarCenter = System.Drawing.Color.FromArgb(CType(CType(10, Byte), Integer), CType(CType(150, Byte), Integer), CType(CType(10, Byte), Integer))
        Me.CtlXpProgressBar1.ColorText = System.Drawing.Color.Black
        Me.CtlXpProgressBar1.DegradadoCentral = False
        resources.ApplyResources(Me.CtlXpProgressBar1, "CtlXpProgressBar1")
        Me.CtlXpProgressBar1.Name = "CtlXpProgressBar1"
        Me.CtlXpProgressBar1.Position = 50
        Me.CtlXpProgressBar1.PositionMax = 100
        Me.CtlXpProgressBar1.PositionMin = 0
        Me.CtlXpProgressBar1.SteepDistance = CType(2, Byte)
        Me.CtlXpProgressBar1.SteepWidth = CType(6, Byte)
        Me.CtlXpProgressBar1.TextShadow = True
        Me.CtlXpProgressBar1.TextShadowAlpha = CType(150, Byte)
        '
        'panCenTop
        '
        Me.panCenTop.Controls.Add(Me.lblAviso)
        Me.panCenTop.Controls.Add(Me.lblTitulo)
        Me.panCenTop.Controls.Add(Me.panLabels)
        resources.ApplyResources(Me.panCenTop, "panCenTop")
        Me.panCenTop.Name = "panCenTop"
        '
        'lblAviso
        '
        resources.ApplyResources(Me.lblAviso, "lblAviso")
        Me.lblAviso.ForeColor = System.Drawing.Color.Maroon
        Me.lblAviso.Name = "lblAviso"
        '
        'lblTitulo
        '
        resources.ApplyResources(Me.lblTitulo, "lblTitulo")
        Me.lblTitulo.ForeColor = System.Drawing.Color.Blue
        Me.lblTitulo.Name = "lblTitulo"
        '
        'panLabels
        '
        Me.panLabels.Controls.Add(Me.lblMes)
        Me.panLabels.Controls.Add(Me.lblDia)
        Me.panLabels.Controls.Add(Me.lblHor)
        Me.panLabels.Controls.Add(Me.lblMin)
        resources.ApplyResources(Me.panLabels, "panLabels")
        Me.panLabels.Name = "panLabels"
        '
        'lblMes
        '
        resources.ApplyResources(Me.lblMes, "lblMes")
        Me.lblMes.ForeColor = System.Drawing.Color.Blue
        Me.lblMes.Name = "lblMes"
        '
        'lblDia
        '
        resources.ApplyResources(Me.lblDia, "lblDia")
        Me.lblDia.ForeColor = System.Drawing.Color.Blue
        Me.lblDia.Name = "lblDia"
        '
        'lblHor
        '
        resources.ApplyResources(Me.lblHor, "lblHor")
        Me.lblHor.ForeColor = System.Drawing.Color.Blue
        Me.lblHor.Name = "lblHor"
        '
        'lblMin
        '
        resources.ApplyResources(Me.lblMin, "lblMin")
        Me.lblMin.ForeColor = System.Drawing.Color.Blue
        Me.lblMin.Name = "lblMin"
        '
        'panDatosEle
        '
        Me.panDatosEle.Controls.Add(Me.lblDatos_5)
        Me.panDatosEle.Controls.Add(Me.lblDatos_4)
        Me.panDatosEle.Controls.Add(Me.lblDatos_3)
        Me.panDatosEle.Controls.Add(Me.lblDatos_2)
        Me.panDatosEle.Controls.Add(Me.lblDatos_1)
        Me.panDatosEle.Controls.Add(Me.lblRotuDatos_5)
        Me.panDatosEle.Controls.Add(Me.lblUnisDatos_5)
        Me.panDatosEle.Controls.Add(Me.lblRotuDatos_4)
        Me.panDatosEle.Controls.Add(Me.lblUnisDatos_4)
        Me.panDatosEle.Controls.Add(Me.lblRotuDatos_3)
        Me.panDatosEle.Controls.Add(Me.lblUnisDatos_3)
        Me.panDatosEle.Controls.Add(Me.lblRotuDatos_2)
        Me.panDatosEle.Controls.Add(Me.lblUnisDatos_2)
        Me.panDatosEle.Controls.Add(Me.lblRotuDatos_1)
        Me.panDatosEle.Controls.Add(Me.lblUnisDatos_1)
        resources.ApplyResources(Me.panDatosEle, "panDatosEle")
        Me.panDatosEle.Name = "panDatosEle"
        '
        'lblDatos_5
        '
        Me.lblDatos_5.BackColor = System.Drawing.SystemColors.Window
        Me.lblDatos_5.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        resources.ApplyResources(Me.lblDatos_5, "lblDatos_5")
        Me.lblDatos_5.Name = "lblDatos_5"
        '
        'lblDatos_4
        '
        Me.lblDatos_4.BackColor = System.Drawing.SystemColors.Window
        Me.lblDatos_4.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        resources.ApplyResources(Me.lblDatos_4, "lblDatos_4")
        Me.lblDatos_4.Name = "lblDatos_4"
        '
        'lblDatos_3
        '
        Me.lblDatos_3.BackColor = System.Drawing.SystemColors.Window
        Me.lblDatos_3.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        resources.ApplyResources(Me.lblDatos_3, "lblDatos_3")
        Me.lblDatos_3.Name = "lblDatos_3"
        '
        'lblDatos_2
        '
        Me.lblDatos_2.BackColor = System.Drawing.SystemColors.Window
        Me.lblDatos_2.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        resources.ApplyResources(Me.lblDatos_2, "lblDatos_2")
        Me.lblDatos_2.Name = "lblDatos_2"
        '
        'lblDatos_1
        '
        Me.lblDatos_1.BackColor = System.Drawing.SystemColors.Window
        Me.lblDatos_1.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        resources.ApplyResources(Me.lblDatos_1, "lblDatos_1")
        Me.lblDatos_1.Name = "lblDatos_1"
        '
        'lblRotuDatos_5
        '
        resources.ApplyResources(Me.lblRotuDatos_5, "lblRotuDatos_5")
        Me.lblRotuDatos_5.ForeColor = System.Drawing.Color.Blue
        Me.lblRotuDatos_5.Name = "lblRotuDatos_5"
        '
        'lblUnisDatos_5
        '
        resources.ApplyResources(Me.lblUnisDatos_5, "lblUnisDatos_5")
        Me.lblUnisDatos_5.ForeColor = System.Drawing.Color.Blue
        Me.lblUnisDatos_5.Name = "lblUnisDatos_5"
        '
        'lblRotuDatos_4
        '
        resources.ApplyResources(Me.lblRotuDatos_4, "lblRotuDatos_4")
        Me.lblRotuDatos_4.ForeColor = System.Drawing.Color.Blue
        Me.lblRotuDatos_4.Name = "lblRotuDatos_4"
        '
        'lblUnisDatos_4
        '
        resources.ApplyResources(Me.lblUnisDatos_4, "lblUnisDatos_4")
        Me.lblUnisDatos_4.ForeColor = System.Drawing.Color.Blue
        Me.lblUnisDatos_4.Name = "lblUnisDatos_4"
        '
        'lblRotuDatos_3
        '
        resources.ApplyResources(Me.lblRotuDatos_3, "lblRotuDatos_3")
        Me.lblRotuDatos_3.ForeColor = System.Drawing.Color.Blue
        Me.lblRotuDatos_3.Name = "lblRotuDatos_3"
        '
        'lblUnisDatos_3
        '
        resources.ApplyResources(Me.lblUnisDatos_3, "lblUnisDatos_3")
        Me.lblUnisDatos_3.ForeColor = System.Drawing.Color.Blue
        Me.lblUnisDatos_3.Name = "lblUnisDatos_3"
        '
        'lblRotuDatos_2
        '
        resources.ApplyResources(Me.lblRotuDatos_2, "lblRotuDatos_2")
        Me.lblRotuDatos_2.ForeColor = System.Drawing.Color.Blue
        Me.lblRotuDatos_2.Name = "lblRotuDatos_2"
        '
        'lblUnisDatos_2
        '
        resources.ApplyResources(Me.lblUnisDatos_2, "lblUnisDatos_2")
        Me.lblUnisDatos_2.ForeColor = System.Drawing.Color.Blue
        Me.lblUnisDatos_2.Name = "lblUnisDatos_2"
        '
        'lblRotuDatos_1
        '
        resources.ApplyResources(Me.lblRotuDatos_1, "lblRotuDatos_1")
        Me.lblRotuDatos_1.ForeColor = System.Drawing.Color.Blue
        Me.lblRotuDatos_1.Name = "lblRotuDatos_1"
        '
        'lblUnisDatos_1
        '
        resources.ApplyResources(Me.lblUnisDatos_1, "lblUnisDatos_1")
        Me.lblUnisDatos_1.ForeColor = System.Drawing.Color.Blue
        Me.lblUnisDatos_1.Name = "lblUnisDatos_1"
        '
        'frmControlEjecucion_2
        '
        resources.ApplyResources(Me, "$this")
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor1 = System.Drawing.Color.FromArgb(CType(CType(129, Byte), Integer), CType(CType(169, Byte), Integer), CType(CType(226, Byte), Integer))
        Me.BackColor2 = System.Drawing.Color.FromArgb(CType(CType(221, Byte), Integer), CType(CType(236, Byte), Integer), CType(CType(254, Byte), Integer))
        Me.Controls.Add(Me.panCen)
        Me.Controls.Add(Me.panRig)
        Me.Controls.Add(Me.panLef)
        Me.Controls.Add(Me.panBot)
        Me.Controls.Add(Me.panTop)
        Me.Gradiente = funGDI.funRelleno.tipoGradiente.Metal1
        Me.MinimizeBox = False
        Me.Name = "frmControlEjecucion_2"
        Me.panCen.ResumeLayout(False)
        Me.picParametros.ResumeLayout(False)
        Me.panPar.ResumeLayout(False)
        Me.panPar.PerformLayout()
        CType(Me.NumericUpDown_4, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.NumericUpDown_3, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.NumericUpDown_2, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.NumericUpDown_1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.picTitulo_2.ResumeLayout(False)
        Me.panMonitor.ResumeLayout(False)
        Me.Panel1.ResumeLayout(False)
        Me.panMapa.ResumeLayout(False)
        Me.panMapaCen.ResumeLayout(False)
        CType(Me.picMapa, System.ComponentModel.ISupportInitialize).EndInit()
        Me.panBotonesMapa.ResumeLayout(False)
        Me.panLabels_2.ResumeLayout(False)
        Me.panMapaRig.ResumeLayout(False)
        Me.Panel4.ResumeLayout(False)
        Me.Panel4.PerformLayout()
        Me.panMapaLef.ResumeLayout(False)
        Me.panMapaLef.PerformLayout()
        Me.Panel6.ResumeLayout(False)
        Me.panSepa_1.ResumeLayout(False)
        Me.panPerfil.ResumeLayout(False)
        Me.panPerfilCen.ResumeLayout(False)
        CType(Me.picPerfil, System.ComponentModel.ISupportInitialize).EndInit()
        Me.panPerfilLef.ResumeLayout(False)
        Me.panPerfilLef.PerformLayout()
        Me.panControl.ResumeLayout(False)
        Me.panControl_2.ResumeLayout(False)
        Me.panEscalas.ResumeLayout(False)
        Me.panEstacionTabla.ResumeLayout(False)
        CType(Me.DataGridView_1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.panBotones_1.ResumeLayout(False)
        Me.panEstacionBotones.ResumeLayout(False)
        Me.panTitulo_1.ResumeLayout(False)
        Me.panControl_1.ResumeLayout(False)
        Me.panCenBot.ResumeLayout(False)
        Me.panCenBotCen.ResumeLayout(False)
        Me.panCenBotLef.ResumeLayout(False)
        Me.GroupBox3.ResumeLayout(False)
        Me.GroupBox3.PerformLayout()
        Me.panCenCen.ResumeLayout(False)
        Me.panCenTop.ResumeLayout(False)
        Me.panLabels.ResumeLayout(False)
        Me.panDatosEle.ResumeLayout(False)
        Me.panDatosEle.PerformLayout()
        Me.ResumeLayout(False)

    End Sub

End Class
