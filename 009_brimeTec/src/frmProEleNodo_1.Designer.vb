Partial Class frmProEleNodo_1
	Inherits System.Windows.Forms.Form
  
  'NOTA: el Diseñador de Windows Forms requiere el siguiente procedimiento
  'Se puede modificar usando el Diseñador de Windows Forms.  
  'No lo modifique con el editor de código.
  <System.Diagnostics.DebuggerStepThrough()> _
  Private Sub InitializeComponent()
    Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmProEleNodo_1))
    Me.TabControl1 = New System.Windows.Forms.TabControl
    Me.TabPage1 = New System.Windows.Forms.TabPage
    Me.GroupBox1 = New System.Windows.Forms.GroupBox
    Me.GroupBox7 = New System.Windows.Forms.GroupBox
    Me.btnCerrar = New System.Windows.Forms.Button
    Me.Grid0 = New braraZo.Grid
    Me.btnAlin_4 = New braraZo.ctlBotonPer
    Me.btnAlin_8 = New braraZo.ctlBotonPer
    Me.btnAlin_7 = New braraZo.ctlBotonPer
    Me.btnAlin_6 = New braraZo.ctlBotonPer
    Me.btnAlin_5 = New braraZo.ctlBotonPer
    Me.btnAlin_3 = New braraZo.ctlBotonPer
    Me.btnAlin_2 = New braraZo.ctlBotonPer
    Me.btnAlin_1 = New braraZo.ctlBotonPer
    Me.btnAlin_0 = New braraZo.ctlBotonPer
    Me.Label2 = New System.Windows.Forms.Label
    Me.txtDatos_21 = New System.Windows.Forms.TextBox
    Me.lblRotulo_1 = New System.Windows.Forms.Label
    Me.lblRotulo_21 = New System.Windows.Forms.Label
    Me.txtDatos_1 = New System.Windows.Forms.TextBox
    Me.lblRotulo_2 = New System.Windows.Forms.Label
    Me.txtDatos_2 = New System.Windows.Forms.TextBox
    Me.Label3 = New System.Windows.Forms.Label
    Me.Panel2 = New System.Windows.Forms.Panel
    Me.txtDatos_14 = New System.Windows.Forms.TextBox
    Me.lblRotulo_14 = New System.Windows.Forms.Label
    Me.lblUnis_10 = New System.Windows.Forms.Label
    Me.txtDatos_10 = New System.Windows.Forms.TextBox
    Me.lblRotulo_10 = New System.Windows.Forms.Label
    Me.lblUnis_11 = New System.Windows.Forms.Label
    Me.txtDatos_11 = New System.Windows.Forms.TextBox
    Me.lblRotulo_11 = New System.Windows.Forms.Label
    Me.lblUnis_9 = New System.Windows.Forms.Label
    Me.txtDatos_9 = New System.Windows.Forms.TextBox
    Me.lblRotulo_9 = New System.Windows.Forms.Label
    Me.lblCombo_1 = New System.Windows.Forms.Label
    Me.cmbDatos_1 = New System.Windows.Forms.ComboBox
    Me.GroupBox2 = New System.Windows.Forms.GroupBox
    Me.btnVerMas = New System.Windows.Forms.Button
    Me.cmdBuscar_0 = New System.Windows.Forms.Button
    Me.lblRotulo_16 = New System.Windows.Forms.Label
    Me.chkDatos_0 = New System.Windows.Forms.CheckBox
    Me.txtDatos_0 = New System.Windows.Forms.TextBox
    Me.lblRotulo_0 = New System.Windows.Forms.Label
    Me.lblFuente = New System.Windows.Forms.Label
    Me.Panel3 = New System.Windows.Forms.Panel
    Me.btnAcc_11 = New System.Windows.Forms.Button
    Me.optCurva_2 = New System.Windows.Forms.RadioButton
    Me.Label1 = New System.Windows.Forms.Label
    Me.txtDatos_19 = New System.Windows.Forms.TextBox
    Me.Label43 = New System.Windows.Forms.Label
    Me.optCurva_1 = New System.Windows.Forms.RadioButton
    Me.txtDatos_18 = New System.Windows.Forms.TextBox
    Me.txtDatos_17 = New System.Windows.Forms.TextBox
    Me.Label6 = New System.Windows.Forms.Label
    Me.Label5 = New System.Windows.Forms.Label
    Me.Label4 = New System.Windows.Forms.Label
    Me.chkDatos_1 = New System.Windows.Forms.CheckBox
    Me.GroupBox5 = New System.Windows.Forms.GroupBox
    Me.txtDatos_4 = New System.Windows.Forms.TextBox
    Me.lblRotulo_4 = New System.Windows.Forms.Label
    Me.lblTitulo_0 = New System.Windows.Forms.Label
    Me.lblRotulo_6 = New System.Windows.Forms.Label
    Me.lblRotulo_5 = New System.Windows.Forms.Label
    Me.txtDatos_6 = New System.Windows.Forms.TextBox
    Me.txtDatos_5 = New System.Windows.Forms.TextBox
    Me.txtDatos_3 = New System.Windows.Forms.TextBox
    Me.lblRotulo_3 = New System.Windows.Forms.Label
    Me.cmbDatos_0 = New System.Windows.Forms.ComboBox
    Me.txtDatos_7 = New System.Windows.Forms.TextBox
    Me.lblRotulo_7 = New System.Windows.Forms.Label
    Me.lblCombo_0 = New System.Windows.Forms.Label
    Me.Panel1 = New System.Windows.Forms.Panel
    Me.txtDatos_13 = New System.Windows.Forms.TextBox
    Me.lblRotulo_8 = New System.Windows.Forms.Label
    Me.txtDatos_8 = New System.Windows.Forms.TextBox
    Me.lblUnis_8 = New System.Windows.Forms.Label
    Me.lblRotulo_13 = New System.Windows.Forms.Label
    Me.lblUnis_13 = New System.Windows.Forms.Label
    Me.TabPage2 = New System.Windows.Forms.TabPage
    Me.GroupBox6 = New System.Windows.Forms.GroupBox
    Me.txtVol_36 = New System.Windows.Forms.TextBox
    Me.Label7 = New System.Windows.Forms.Label
    Me.txtVol_30 = New System.Windows.Forms.TextBox
    Me.Label8 = New System.Windows.Forms.Label
    Me.txtVol_35 = New System.Windows.Forms.TextBox
    Me.Label9 = New System.Windows.Forms.Label
    Me.txtVol_29 = New System.Windows.Forms.TextBox
    Me.Label10 = New System.Windows.Forms.Label
    Me.txtVol_34 = New System.Windows.Forms.TextBox
    Me.Label11 = New System.Windows.Forms.Label
    Me.txtVol_28 = New System.Windows.Forms.TextBox
    Me.Label12 = New System.Windows.Forms.Label
    Me.txtVol_33 = New System.Windows.Forms.TextBox
    Me.Label13 = New System.Windows.Forms.Label
    Me.txtVol_27 = New System.Windows.Forms.TextBox
    Me.Label14 = New System.Windows.Forms.Label
    Me.txtVol_32 = New System.Windows.Forms.TextBox
    Me.Label15 = New System.Windows.Forms.Label
    Me.txtVol_26 = New System.Windows.Forms.TextBox
    Me.Label16 = New System.Windows.Forms.Label
    Me.txtVol_31 = New System.Windows.Forms.TextBox
    Me.Label17 = New System.Windows.Forms.Label
    Me.txtVol_25 = New System.Windows.Forms.TextBox
    Me.Label18 = New System.Windows.Forms.Label
    Me.GroupBox4 = New System.Windows.Forms.GroupBox
    Me.txtVol_24 = New System.Windows.Forms.TextBox
    Me.Label31 = New System.Windows.Forms.Label
    Me.txtVol_18 = New System.Windows.Forms.TextBox
    Me.Label32 = New System.Windows.Forms.Label
    Me.txtVol_23 = New System.Windows.Forms.TextBox
    Me.Label33 = New System.Windows.Forms.Label
    Me.txtVol_17 = New System.Windows.Forms.TextBox
    Me.Label34 = New System.Windows.Forms.Label
    Me.txtVol_22 = New System.Windows.Forms.TextBox
    Me.Label35 = New System.Windows.Forms.Label
    Me.txtVol_16 = New System.Windows.Forms.TextBox
    Me.Label36 = New System.Windows.Forms.Label
    Me.txtVol_21 = New System.Windows.Forms.TextBox
    Me.Label37 = New System.Windows.Forms.Label
    Me.txtVol_15 = New System.Windows.Forms.TextBox
    Me.Label38 = New System.Windows.Forms.Label
    Me.txtVol_20 = New System.Windows.Forms.TextBox
    Me.Label39 = New System.Windows.Forms.Label
    Me.txtVol_14 = New System.Windows.Forms.TextBox
    Me.Label40 = New System.Windows.Forms.Label
    Me.txtVol_19 = New System.Windows.Forms.TextBox
    Me.Label41 = New System.Windows.Forms.Label
    Me.txtVol_13 = New System.Windows.Forms.TextBox
    Me.Label42 = New System.Windows.Forms.Label
    Me.GroupBox3 = New System.Windows.Forms.GroupBox
    Me.txtVol_12 = New System.Windows.Forms.TextBox
    Me.Label19 = New System.Windows.Forms.Label
    Me.txtVol_6 = New System.Windows.Forms.TextBox
    Me.Label20 = New System.Windows.Forms.Label
    Me.txtVol_11 = New System.Windows.Forms.TextBox
    Me.Label21 = New System.Windows.Forms.Label
    Me.txtVol_5 = New System.Windows.Forms.TextBox
    Me.Label22 = New System.Windows.Forms.Label
    Me.txtVol_10 = New System.Windows.Forms.TextBox
    Me.Label23 = New System.Windows.Forms.Label
    Me.txtVol_4 = New System.Windows.Forms.TextBox
    Me.Label24 = New System.Windows.Forms.Label
    Me.txtVol_9 = New System.Windows.Forms.TextBox
    Me.Label25 = New System.Windows.Forms.Label
    Me.txtVol_3 = New System.Windows.Forms.TextBox
    Me.Label26 = New System.Windows.Forms.Label
    Me.txtVol_8 = New System.Windows.Forms.TextBox
    Me.Label27 = New System.Windows.Forms.Label
    Me.txtVol_2 = New System.Windows.Forms.TextBox
    Me.Label28 = New System.Windows.Forms.Label
    Me.txtVol_7 = New System.Windows.Forms.TextBox
    Me.Label29 = New System.Windows.Forms.Label
    Me.txtVol_1 = New System.Windows.Forms.TextBox
    Me.Label30 = New System.Windows.Forms.Label
    Me.TabPage3 = New System.Windows.Forms.TabPage
    Me.DataGrid1 = New braraZo.ctlDataGrid
    Me.TabPage4 = New System.Windows.Forms.TabPage
    Me.TabControl2 = New System.Windows.Forms.TabControl
    Me.tbPagina_11 = New System.Windows.Forms.TabPage
    Me.CtlDataGrid1 = New braraZo.ctlDataGrid
    Me.tbPagina_12 = New System.Windows.Forms.TabPage
    Me.CtlDataGrid2 = New braraZo.ctlDataGrid
    Me.tbPagina_13 = New System.Windows.Forms.TabPage
    Me.CtlDataGrid3 = New braraZo.ctlDataGrid
    Me.ToolStrip1 = New System.Windows.Forms.ToolStrip
    Me.ToolStripButton1 = New System.Windows.Forms.ToolStripButton
    Me.ToolStripButton4 = New System.Windows.Forms.ToolStripButton
    Me.ToolStripSeparator1 = New System.Windows.Forms.ToolStripSeparator
    Me.ToolStripDropDownButton1 = New System.Windows.Forms.ToolStripDropDownButton
    Me.ToolStripMenuItem1 = New System.Windows.Forms.ToolStripMenuItem
    Me.ToolStripMenuItem2 = New System.Windows.Forms.ToolStripMenuItem
    Me.ToolStripButton3 = New System.Windows.Forms.ToolStripButton
    Me.ToolStripButton6 = New System.Windows.Forms.ToolStripButton
    Me.ToolStripSeparator2 = New System.Windows.Forms.ToolStripSeparator
    Me.ToolStripButton2 = New System.Windows.Forms.ToolStripButton
    Me.ToolStripButton5 = New System.Windows.Forms.ToolStripButton
    Me.TabControl1.SuspendLayout()
    Me.TabPage1.SuspendLayout()
    Me.GroupBox1.SuspendLayout()
    Me.GroupBox7.SuspendLayout()
    Me.Grid0.SuspendLayout()
    Me.Panel2.SuspendLayout()
    Me.GroupBox2.SuspendLayout()
    Me.Panel3.SuspendLayout()
    Me.GroupBox5.SuspendLayout()
    Me.Panel1.SuspendLayout()
    Me.TabPage2.SuspendLayout()
    Me.GroupBox6.SuspendLayout()
    Me.GroupBox4.SuspendLayout()
    Me.GroupBox3.SuspendLayout()
    Me.TabPage3.SuspendLayout()
    CType(Me.DataGrid1, System.ComponentModel.ISupportInitialize).BeginInit()
    Me.TabPage4.SuspendLayout()
    Me.TabControl2.SuspendLayout()
    Me.tbPagina_11.SuspendLayout()
    CType(Me.CtlDataGrid1, System.ComponentModel.ISupportInitialize).BeginInit()
    Me.tbPagina_12.SuspendLayout()
    CType(Me.CtlDataGrid2, System.ComponentModel.ISupportInitialize).BeginInit()
    Me.tbPagina_13.SuspendLayout()
    CType(Me.CtlDataGrid3, System.ComponentModel.ISupportInitialize).BeginInit()
    Me.ToolStrip1.SuspendLayout()
    Me.SuspendLayout()
    '
    'TabControl1
    '
    Me.TabControl1.Controls.Add(Me.TabPage1)
    Me.TabControl1.Controls.Add(Me.TabPage2)
    Me.TabControl1.Controls.Add(Me.TabPage3)
    Me.TabControl1.Controls.Add(Me.TabPage4)
    Me.TabControl1.Dock = System.Windows.Forms.DockStyle.Fill
    Me.TabControl1.Location = New System.Drawing.Point(0, 27)
    Me.TabControl1.Name = "TabControl1"
    Me.TabControl1.SelectedIndex = 0
    Me.TabControl1.Size = New System.Drawing.Size(544, 364)
    Me.TabControl1.TabIndex = 38
    '
    'TabPage1
    '
    Me.TabPage1.Controls.Add(Me.GroupBox1)
    Me.TabPage1.Location = New System.Drawing.Point(4, 22)
    Me.TabPage1.Name = "TabPage1"
    Me.TabPage1.Padding = New System.Windows.Forms.Padding(3)
    Me.TabPage1.Size = New System.Drawing.Size(536, 338)
    Me.TabPage1.TabIndex = 0
    Me.TabPage1.Text = "Datos del nodo"
    Me.TabPage1.UseVisualStyleBackColor = True
    '
    'GroupBox1
    '
    Me.GroupBox1.Controls.Add(Me.GroupBox7)
    Me.GroupBox1.Controls.Add(Me.Panel2)
    Me.GroupBox1.Controls.Add(Me.GroupBox2)
    Me.GroupBox1.Controls.Add(Me.Panel3)
    Me.GroupBox1.Controls.Add(Me.chkDatos_1)
    Me.GroupBox1.Controls.Add(Me.GroupBox5)
    Me.GroupBox1.Controls.Add(Me.cmbDatos_0)
    Me.GroupBox1.Controls.Add(Me.txtDatos_7)
    Me.GroupBox1.Controls.Add(Me.lblRotulo_7)
    Me.GroupBox1.Controls.Add(Me.lblCombo_0)
    Me.GroupBox1.Controls.Add(Me.Panel1)
    Me.GroupBox1.Dock = System.Windows.Forms.DockStyle.Fill
    Me.GroupBox1.Location = New System.Drawing.Point(3, 3)
    Me.GroupBox1.Name = "GroupBox1"
    Me.GroupBox1.Size = New System.Drawing.Size(530, 332)
    Me.GroupBox1.TabIndex = 36
    Me.GroupBox1.TabStop = False
    '
    'GroupBox7
    '
    Me.GroupBox7.BackColor = System.Drawing.Color.FromArgb(CType(CType(221, Byte), Integer), CType(CType(236, Byte), Integer), CType(CType(254, Byte), Integer))
    Me.GroupBox7.Controls.Add(Me.btnCerrar)
    Me.GroupBox7.Controls.Add(Me.Grid0)
    Me.GroupBox7.Controls.Add(Me.Label2)
    Me.GroupBox7.Controls.Add(Me.txtDatos_21)
    Me.GroupBox7.Controls.Add(Me.lblRotulo_1)
    Me.GroupBox7.Controls.Add(Me.lblRotulo_21)
    Me.GroupBox7.Controls.Add(Me.txtDatos_1)
    Me.GroupBox7.Controls.Add(Me.lblRotulo_2)
    Me.GroupBox7.Controls.Add(Me.txtDatos_2)
    Me.GroupBox7.Controls.Add(Me.Label3)
    Me.GroupBox7.Location = New System.Drawing.Point(6, 377)
    Me.GroupBox7.Name = "GroupBox7"
    Me.GroupBox7.Size = New System.Drawing.Size(285, 126)
    Me.GroupBox7.TabIndex = 97
    Me.GroupBox7.TabStop = False
    Me.GroupBox7.Text = "Texto +"
    '
    'btnCerrar
    '
    Me.btnCerrar.Image = CType(resources.GetObject("btnCerrar.Image"), System.Drawing.Image)
    Me.btnCerrar.ImeMode = System.Windows.Forms.ImeMode.NoControl
    Me.btnCerrar.Location = New System.Drawing.Point(259, 9)
    Me.btnCerrar.Name = "btnCerrar"
    Me.btnCerrar.Size = New System.Drawing.Size(22, 22)
    Me.btnCerrar.TabIndex = 89
    Me.btnCerrar.UseVisualStyleBackColor = True
    '
    'Grid0
    '
    Me.Grid0.BackColor = System.Drawing.Color.Transparent
    Me.Grid0.ColorGrid = System.Drawing.SystemColors.ActiveCaption
    Me.Grid0.Controls.Add(Me.btnAlin_4)
    Me.Grid0.Controls.Add(Me.btnAlin_8)
    Me.Grid0.Controls.Add(Me.btnAlin_7)
    Me.Grid0.Controls.Add(Me.btnAlin_6)
    Me.Grid0.Controls.Add(Me.btnAlin_5)
    Me.Grid0.Controls.Add(Me.btnAlin_3)
    Me.Grid0.Controls.Add(Me.btnAlin_2)
    Me.Grid0.Controls.Add(Me.btnAlin_1)
    Me.Grid0.Controls.Add(Me.btnAlin_0)
    Me.Grid0.GlowColor = System.Drawing.Color.Empty
    Me.Grid0.GlowStartPoint = New System.Drawing.Point(0, 0)
    Me.Grid0.GlowStyle = braraZo.Grid.GlowStyles.DesdePunto
    Me.Grid0.Location = New System.Drawing.Point(8, 32)
    Me.Grid0.Margen = 2
    Me.Grid0.Name = "Grid0"
    Me.Grid0.numColus = 3
    Me.Grid0.numFilas = 3
    Me.Grid0.Size = New System.Drawing.Size(88, 88)
    Me.Grid0.TabIndex = 68
    Me.Grid0.Tamaño = 28
    '
    'btnAlin_4
    '
    Me.btnAlin_4.BackColor1 = System.Drawing.Color.FromArgb(CType(CType(221, Byte), Integer), CType(CType(236, Byte), Integer), CType(CType(254, Byte), Integer))
    Me.btnAlin_4.BackColor2 = System.Drawing.Color.FromArgb(CType(CType(129, Byte), Integer), CType(CType(169, Byte), Integer), CType(CType(226, Byte), Integer))
    Me.btnAlin_4.BackgroundImage = CType(resources.GetObject("btnAlin_4.BackgroundImage"), System.Drawing.Image)
    Me.btnAlin_4.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Center
    Me.btnAlin_4.DegradadoCentral = False
    Me.btnAlin_4.Gradiente = funGDI.funRelleno.tipoGradiente.Metal1
    Me.btnAlin_4.Index = 0
    Me.btnAlin_4.Location = New System.Drawing.Point(32, 32)
    Me.btnAlin_4.Name = "btnAlin_4"
    Me.btnAlin_4.Seleccionado = False
    Me.btnAlin_4.Size = New System.Drawing.Size(26, 26)
    Me.btnAlin_4.TabIndex = 8
    Me.btnAlin_4.Tipo = braraZo.ctlBotonPer.FormaBoton.Normal
    '
    'btnAlin_8
    '
    Me.btnAlin_8.BackColor1 = System.Drawing.Color.FromArgb(CType(CType(221, Byte), Integer), CType(CType(236, Byte), Integer), CType(CType(254, Byte), Integer))
    Me.btnAlin_8.BackColor2 = System.Drawing.Color.FromArgb(CType(CType(129, Byte), Integer), CType(CType(169, Byte), Integer), CType(CType(226, Byte), Integer))
    Me.btnAlin_8.BackgroundImage = CType(resources.GetObject("btnAlin_8.BackgroundImage"), System.Drawing.Image)
    Me.btnAlin_8.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Center
    Me.btnAlin_8.DegradadoCentral = False
    Me.btnAlin_8.Gradiente = funGDI.funRelleno.tipoGradiente.Metal1
    Me.btnAlin_8.Index = 0
    Me.btnAlin_8.Location = New System.Drawing.Point(60, 60)
    Me.btnAlin_8.Name = "btnAlin_8"
    Me.btnAlin_8.Seleccionado = False
    Me.btnAlin_8.Size = New System.Drawing.Size(26, 26)
    Me.btnAlin_8.TabIndex = 7
    Me.btnAlin_8.Tipo = braraZo.ctlBotonPer.FormaBoton.Normal
    '
    'btnAlin_7
    '
    Me.btnAlin_7.BackColor1 = System.Drawing.Color.FromArgb(CType(CType(221, Byte), Integer), CType(CType(236, Byte), Integer), CType(CType(254, Byte), Integer))
    Me.btnAlin_7.BackColor2 = System.Drawing.Color.FromArgb(CType(CType(129, Byte), Integer), CType(CType(169, Byte), Integer), CType(CType(226, Byte), Integer))
    Me.btnAlin_7.BackgroundImage = CType(resources.GetObject("btnAlin_7.BackgroundImage"), System.Drawing.Image)
    Me.btnAlin_7.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Center
    Me.btnAlin_7.DegradadoCentral = False
    Me.btnAlin_7.Gradiente = funGDI.funRelleno.tipoGradiente.Metal1
    Me.btnAlin_7.Index = 0
    Me.btnAlin_7.Location = New System.Drawing.Point(32, 60)
    Me.btnAlin_7.Name = "btnAlin_7"
    Me.btnAlin_7.Seleccionado = False
    Me.btnAlin_7.Size = New System.Drawing.Size(26, 26)
    Me.btnAlin_7.TabIndex = 6
    Me.btnAlin_7.Tipo = braraZo.ctlBotonPer.FormaBoton.Normal
    '
    'btnAlin_6
    '
    Me.btnAlin_6.BackColor1 = System.Drawing.Color.FromArgb(CType(CType(221, Byte), Integer), CType(CType(236, Byte), Integer), CType(CType(254, Byte), Integer))
    Me.btnAlin_6.BackColor2 = System.Drawing.Color.FromArgb(CType(CType(129, Byte), Integer), CType(CType(169, Byte), Integer), CType(CType(226, Byte), Integer))
    Me.btnAlin_6.BackgroundImage = CType(resources.GetObject("btnAlin_6.BackgroundImage"), System.Drawing.Image)
    Me.btnAlin_6.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Center
    Me.btnAlin_6.DegradadoCentral = False
    Me.btnAlin_6.Gradiente = funGDI.funRelleno.tipoGradiente.Metal1
    Me.btnAlin_6.Index = 0
    Me.btnAlin_6.Location = New System.Drawing.Point(4, 60)
    Me.btnAlin_6.Name = "btnAlin_6"
    Me.btnAlin_6.Seleccionado = False
    Me.btnAlin_6.Size = New System.Drawing.Size(26, 26)
    Me.btnAlin_6.TabIndex = 5
    Me.btnAlin_6.Tipo = braraZo.ctlBotonPer.FormaBoton.Normal
    '
    'btnAlin_5
    '
    Me.btnAlin_5.BackColor1 = System.Drawing.Color.FromArgb(CType(CType(221, Byte), Integer), CType(CType(236, Byte), Integer), CType(CType(254, Byte), Integer))
    Me.btnAlin_5.BackColor2 = System.Drawing.Color.FromArgb(CType(CType(129, Byte), Integer), CType(CType(169, Byte), Integer), CType(CType(226, Byte), Integer))
    Me.btnAlin_5.BackgroundImage = CType(resources.GetObject("btnAlin_5.BackgroundImage"), System.Drawing.Image)
    Me.btnAlin_5.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Center
    Me.btnAlin_5.DegradadoCentral = False
    Me.btnAlin_5.Gradiente = funGDI.funRelleno.tipoGradiente.Metal1
    Me.btnAlin_5.Index = 0
    Me.btnAlin_5.Location = New System.Drawing.Point(60, 32)
    Me.btnAlin_5.Name = "btnAlin_5"
    Me.btnAlin_5.Seleccionado = False
    Me.btnAlin_5.Size = New System.Drawing.Size(26, 26)
    Me.btnAlin_5.TabIndex = 4
    Me.btnAlin_5.Tipo = braraZo.ctlBotonPer.FormaBoton.Normal
    '
    'btnAlin_3
    '
    Me.btnAlin_3.BackColor1 = System.Drawing.Color.FromArgb(CType(CType(221, Byte), Integer), CType(CType(236, Byte), Integer), CType(CType(254, Byte), Integer))
    Me.btnAlin_3.BackColor2 = System.Drawing.Color.FromArgb(CType(CType(129, Byte), Integer), CType(CType(169, Byte), Integer), CType(CType(226, Byte), Integer))
    Me.btnAlin_3.BackgroundImage = CType(resources.GetObject("btnAlin_3.BackgroundImage"), System.Drawing.Image)
    Me.btnAlin_3.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Center
    Me.btnAlin_3.DegradadoCentral = False
    Me.btnAlin_3.Gradiente = funGDI.funRelleno.tipoGradiente.Metal1
    Me.btnAlin_3.Index = 0
    Me.btnAlin_3.Location = New System.Drawing.Point(4, 32)
    Me.btnAlin_3.Name = "btnAlin_3"
    Me.btnAlin_3.Seleccionado = False
    Me.btnAlin_3.Size = New System.Drawing.Size(26, 26)
    Me.btnAlin_3.TabIndex = 3
    Me.btnAlin_3.Tipo = braraZo.ctlBotonPer.FormaBoton.Normal
    '
    'btnAlin_2
    '
    Me.btnAlin_2.BackColor1 = System.Drawing.Color.FromArgb(CType(CType(221, Byte), Integer), CType(CType(236, Byte), Integer), CType(CType(254, Byte), Integer))
    Me.btnAlin_2.BackColor2 = System.Drawing.Color.FromArgb(CType(CType(129, Byte), Integer), CType(CType(169, Byte), Integer), CType(CType(226, Byte), Integer))
    Me.btnAlin_2.BackgroundImage = CType(resources.GetObject("btnAlin_2.BackgroundImage"), System.Drawing.Image)
    Me.btnAlin_2.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Center
    Me.btnAlin_2.DegradadoCentral = False
    Me.btnAlin_2.Gradiente = funGDI.funRelleno.tipoGradiente.Metal1
    Me.btnAlin_2.Index = 0
    Me.btnAlin_2.Location = New System.Drawing.Point(60, 4)
    Me.btnAlin_2.Name = "btnAlin_2"
    Me.btnAlin_2.Seleccionado = False
    Me.btnAlin_2.Size = New System.Drawing.Size(26, 26)
    Me.btnAlin_2.TabIndex = 2
    Me.btnAlin_2.Tipo = braraZo.ctlBotonPer.FormaBoton.Normal
    '
    'btnAlin_1
    '
    Me.btnAlin_1.BackColor1 = System.Drawing.Color.FromArgb(CType(CType(221, Byte), Integer), CType(CType(236, Byte), Integer), CType(CType(254, Byte), Integer))
    Me.btnAlin_1.BackColor2 = System.Drawing.Color.FromArgb(CType(CType(129, Byte), Integer), CType(CType(169, Byte), Integer), CType(CType(226, Byte), Integer))
    Me.btnAlin_1.BackgroundImage = CType(resources.GetObject("btnAlin_1.BackgroundImage"), System.Drawing.Image)
    Me.btnAlin_1.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Center
    Me.btnAlin_1.DegradadoCentral = False
    Me.btnAlin_1.Gradiente = funGDI.funRelleno.tipoGradiente.Metal1
    Me.btnAlin_1.Index = 0
    Me.btnAlin_1.Location = New System.Drawing.Point(32, 4)
    Me.btnAlin_1.Name = "btnAlin_1"
    Me.btnAlin_1.Seleccionado = False
    Me.btnAlin_1.Size = New System.Drawing.Size(26, 26)
    Me.btnAlin_1.TabIndex = 1
    Me.btnAlin_1.Tipo = braraZo.ctlBotonPer.FormaBoton.Normal
    '
    'btnAlin_0
    '
    Me.btnAlin_0.BackColor1 = System.Drawing.Color.FromArgb(CType(CType(221, Byte), Integer), CType(CType(236, Byte), Integer), CType(CType(254, Byte), Integer))
    Me.btnAlin_0.BackColor2 = System.Drawing.Color.FromArgb(CType(CType(129, Byte), Integer), CType(CType(169, Byte), Integer), CType(CType(226, Byte), Integer))
    Me.btnAlin_0.BackgroundImage = CType(resources.GetObject("btnAlin_0.BackgroundImage"), System.Drawing.Image)
    Me.btnAlin_0.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Center
    Me.btnAlin_0.DegradadoCentral = False
    Me.btnAlin_0.Gradiente = funGDI.funRelleno.tipoGradiente.Metal1
    Me.btnAlin_0.Index = 0
    Me.btnAlin_0.Location = New System.Drawing.Point(4, 4)
    Me.btnAlin_0.Name = "btnAlin_0"
    Me.btnAlin_0.Seleccionado = False
    Me.btnAlin_0.Size = New System.Drawing.Size(26, 26)
    Me.btnAlin_0.TabIndex = 0
    Me.btnAlin_0.Tipo = braraZo.ctlBotonPer.FormaBoton.Normal
    '
    'Label2
    '
    Me.Label2.BackColor = System.Drawing.Color.Transparent
    Me.Label2.Cursor = System.Windows.Forms.Cursors.Default
    Me.Label2.ForeColor = System.Drawing.SystemColors.ControlText
    Me.Label2.Location = New System.Drawing.Point(165, 33)
    Me.Label2.Name = "Label2"
    Me.Label2.RightToLeft = System.Windows.Forms.RightToLeft.No
    Me.Label2.Size = New System.Drawing.Size(113, 39)
    Me.Label2.TabIndex = 58
    Me.Label2.Text = "Desplazamiento del texto respecto al centro del nodo"
    Me.Label2.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
    '
    'txtDatos_21
    '
    Me.txtDatos_21.AcceptsReturn = True
    Me.txtDatos_21.BackColor = System.Drawing.SystemColors.Window
    Me.txtDatos_21.Cursor = System.Windows.Forms.Cursors.IBeam
    Me.txtDatos_21.ForeColor = System.Drawing.SystemColors.WindowText
    Me.txtDatos_21.Location = New System.Drawing.Point(107, 32)
    Me.txtDatos_21.MaxLength = 0
    Me.txtDatos_21.Name = "txtDatos_21"
    Me.txtDatos_21.RightToLeft = System.Windows.Forms.RightToLeft.No
    Me.txtDatos_21.Size = New System.Drawing.Size(50, 20)
    Me.txtDatos_21.TabIndex = 69
    Me.txtDatos_21.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
    '
    'lblRotulo_1
    '
    Me.lblRotulo_1.AutoSize = True
    Me.lblRotulo_1.BackColor = System.Drawing.Color.Transparent
    Me.lblRotulo_1.Cursor = System.Windows.Forms.Cursors.Default
    Me.lblRotulo_1.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
    Me.lblRotulo_1.ForeColor = System.Drawing.SystemColors.ControlText
    Me.lblRotulo_1.Location = New System.Drawing.Point(163, 79)
    Me.lblRotulo_1.Name = "lblRotulo_1"
    Me.lblRotulo_1.RightToLeft = System.Windows.Forms.RightToLeft.No
    Me.lblRotulo_1.Size = New System.Drawing.Size(15, 13)
    Me.lblRotulo_1.TabIndex = 55
    Me.lblRotulo_1.Text = "X"
    Me.lblRotulo_1.TextAlign = System.Drawing.ContentAlignment.TopRight
    '
    'lblRotulo_21
    '
    Me.lblRotulo_21.AutoSize = True
    Me.lblRotulo_21.BackColor = System.Drawing.Color.Transparent
    Me.lblRotulo_21.Cursor = System.Windows.Forms.Cursors.Default
    Me.lblRotulo_21.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
    Me.lblRotulo_21.ForeColor = System.Drawing.SystemColors.ControlText
    Me.lblRotulo_21.Location = New System.Drawing.Point(107, 16)
    Me.lblRotulo_21.Name = "lblRotulo_21"
    Me.lblRotulo_21.RightToLeft = System.Windows.Forms.RightToLeft.No
    Me.lblRotulo_21.Size = New System.Drawing.Size(50, 13)
    Me.lblRotulo_21.TabIndex = 70
    Me.lblRotulo_21.Text = "Rotación"
    Me.lblRotulo_21.TextAlign = System.Drawing.ContentAlignment.TopRight
    '
    'txtDatos_1
    '
    Me.txtDatos_1.AcceptsReturn = True
    Me.txtDatos_1.BackColor = System.Drawing.SystemColors.Window
    Me.txtDatos_1.Cursor = System.Windows.Forms.Cursors.IBeam
    Me.txtDatos_1.ForeColor = System.Drawing.SystemColors.WindowText
    Me.txtDatos_1.Location = New System.Drawing.Point(180, 76)
    Me.txtDatos_1.MaxLength = 0
    Me.txtDatos_1.Name = "txtDatos_1"
    Me.txtDatos_1.RightToLeft = System.Windows.Forms.RightToLeft.No
    Me.txtDatos_1.Size = New System.Drawing.Size(83, 20)
    Me.txtDatos_1.TabIndex = 54
    Me.txtDatos_1.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
    '
    'lblRotulo_2
    '
    Me.lblRotulo_2.AutoSize = True
    Me.lblRotulo_2.BackColor = System.Drawing.Color.Transparent
    Me.lblRotulo_2.Cursor = System.Windows.Forms.Cursors.Default
    Me.lblRotulo_2.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
    Me.lblRotulo_2.ForeColor = System.Drawing.SystemColors.ControlText
    Me.lblRotulo_2.Location = New System.Drawing.Point(163, 100)
    Me.lblRotulo_2.Name = "lblRotulo_2"
    Me.lblRotulo_2.RightToLeft = System.Windows.Forms.RightToLeft.No
    Me.lblRotulo_2.Size = New System.Drawing.Size(15, 13)
    Me.lblRotulo_2.TabIndex = 57
    Me.lblRotulo_2.Text = "Y"
    Me.lblRotulo_2.TextAlign = System.Drawing.ContentAlignment.TopRight
    '
    'txtDatos_2
    '
    Me.txtDatos_2.AcceptsReturn = True
    Me.txtDatos_2.BackColor = System.Drawing.SystemColors.Window
    Me.txtDatos_2.Cursor = System.Windows.Forms.Cursors.IBeam
    Me.txtDatos_2.ForeColor = System.Drawing.SystemColors.WindowText
    Me.txtDatos_2.Location = New System.Drawing.Point(180, 97)
    Me.txtDatos_2.MaxLength = 0
    Me.txtDatos_2.Name = "txtDatos_2"
    Me.txtDatos_2.RightToLeft = System.Windows.Forms.RightToLeft.No
    Me.txtDatos_2.Size = New System.Drawing.Size(83, 20)
    Me.txtDatos_2.TabIndex = 56
    Me.txtDatos_2.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
    '
    'Label3
    '
    Me.Label3.AutoSize = True
    Me.Label3.BackColor = System.Drawing.Color.Transparent
    Me.Label3.Cursor = System.Windows.Forms.Cursors.Default
    Me.Label3.ForeColor = System.Drawing.SystemColors.ControlText
    Me.Label3.Location = New System.Drawing.Point(8, 16)
    Me.Label3.Name = "Label3"
    Me.Label3.RightToLeft = System.Windows.Forms.RightToLeft.No
    Me.Label3.Size = New System.Drawing.Size(56, 13)
    Me.Label3.TabIndex = 60
    Me.Label3.Text = "Alineación"
    Me.Label3.TextAlign = System.Drawing.ContentAlignment.TopRight
    '
    'Panel2
    '
    Me.Panel2.Controls.Add(Me.txtDatos_14)
    Me.Panel2.Controls.Add(Me.lblRotulo_14)
    Me.Panel2.Controls.Add(Me.lblUnis_10)
    Me.Panel2.Controls.Add(Me.txtDatos_10)
    Me.Panel2.Controls.Add(Me.lblRotulo_10)
    Me.Panel2.Controls.Add(Me.lblUnis_11)
    Me.Panel2.Controls.Add(Me.txtDatos_11)
    Me.Panel2.Controls.Add(Me.lblRotulo_11)
    Me.Panel2.Controls.Add(Me.lblUnis_9)
    Me.Panel2.Controls.Add(Me.txtDatos_9)
    Me.Panel2.Controls.Add(Me.lblRotulo_9)
    Me.Panel2.Controls.Add(Me.lblCombo_1)
    Me.Panel2.Controls.Add(Me.cmbDatos_1)
    Me.Panel2.Location = New System.Drawing.Point(6, 87)
    Me.Panel2.Name = "Panel2"
    Me.Panel2.Size = New System.Drawing.Size(285, 124)
    Me.Panel2.TabIndex = 96
    '
    'txtDatos_14
    '
    Me.txtDatos_14.AcceptsReturn = True
    Me.txtDatos_14.BackColor = System.Drawing.SystemColors.Window
    Me.txtDatos_14.Cursor = System.Windows.Forms.Cursors.IBeam
    Me.txtDatos_14.ForeColor = System.Drawing.SystemColors.WindowText
    Me.txtDatos_14.Location = New System.Drawing.Point(231, 20)
    Me.txtDatos_14.MaxLength = 0
    Me.txtDatos_14.Name = "txtDatos_14"
    Me.txtDatos_14.RightToLeft = System.Windows.Forms.RightToLeft.No
    Me.txtDatos_14.Size = New System.Drawing.Size(40, 20)
    Me.txtDatos_14.TabIndex = 86
    Me.txtDatos_14.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
    '
    'lblRotulo_14
    '
    Me.lblRotulo_14.AutoSize = True
    Me.lblRotulo_14.BackColor = System.Drawing.Color.Transparent
    Me.lblRotulo_14.Cursor = System.Windows.Forms.Cursors.Default
    Me.lblRotulo_14.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
    Me.lblRotulo_14.ForeColor = System.Drawing.SystemColors.ControlText
    Me.lblRotulo_14.Location = New System.Drawing.Point(244, 4)
    Me.lblRotulo_14.Name = "lblRotulo_14"
    Me.lblRotulo_14.RightToLeft = System.Windows.Forms.RightToLeft.No
    Me.lblRotulo_14.Size = New System.Drawing.Size(15, 16)
    Me.lblRotulo_14.TabIndex = 87
    Me.lblRotulo_14.Text = "x"
    Me.lblRotulo_14.TextAlign = System.Drawing.ContentAlignment.TopRight
    '
    'lblUnis_10
    '
    Me.lblUnis_10.AutoSize = True
    Me.lblUnis_10.BackColor = System.Drawing.Color.Transparent
    Me.lblUnis_10.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
    Me.lblUnis_10.Location = New System.Drawing.Point(208, 72)
    Me.lblUnis_10.Name = "lblUnis_10"
    Me.lblUnis_10.Size = New System.Drawing.Size(35, 15)
    Me.lblUnis_10.TabIndex = 85
    Me.lblUnis_10.Text = "hm3"
    '
    'txtDatos_10
    '
    Me.txtDatos_10.AcceptsReturn = True
    Me.txtDatos_10.BackColor = System.Drawing.SystemColors.Window
    Me.txtDatos_10.Cursor = System.Windows.Forms.Cursors.IBeam
    Me.txtDatos_10.ForeColor = System.Drawing.SystemColors.WindowText
    Me.txtDatos_10.Location = New System.Drawing.Point(122, 71)
    Me.txtDatos_10.MaxLength = 0
    Me.txtDatos_10.Name = "txtDatos_10"
    Me.txtDatos_10.RightToLeft = System.Windows.Forms.RightToLeft.No
    Me.txtDatos_10.Size = New System.Drawing.Size(84, 20)
    Me.txtDatos_10.TabIndex = 83
    Me.txtDatos_10.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
    '
    'lblRotulo_10
    '
    Me.lblRotulo_10.BackColor = System.Drawing.Color.Transparent
    Me.lblRotulo_10.Cursor = System.Windows.Forms.Cursors.Default
    Me.lblRotulo_10.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
    Me.lblRotulo_10.ForeColor = System.Drawing.SystemColors.ControlText
    Me.lblRotulo_10.Location = New System.Drawing.Point(5, 66)
    Me.lblRotulo_10.Name = "lblRotulo_10"
    Me.lblRotulo_10.RightToLeft = System.Windows.Forms.RightToLeft.No
    Me.lblRotulo_10.Size = New System.Drawing.Size(115, 26)
    Me.lblRotulo_10.TabIndex = 84
    Me.lblRotulo_10.Text = "Volumen mínimo"
    Me.lblRotulo_10.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
    '
    'lblUnis_11
    '
    Me.lblUnis_11.AutoSize = True
    Me.lblUnis_11.BackColor = System.Drawing.Color.Transparent
    Me.lblUnis_11.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
    Me.lblUnis_11.Location = New System.Drawing.Point(208, 96)
    Me.lblUnis_11.Name = "lblUnis_11"
    Me.lblUnis_11.Size = New System.Drawing.Size(35, 15)
    Me.lblUnis_11.TabIndex = 76
    Me.lblUnis_11.Text = "hm3"
    '
    'txtDatos_11
    '
    Me.txtDatos_11.AcceptsReturn = True
    Me.txtDatos_11.BackColor = System.Drawing.SystemColors.Window
    Me.txtDatos_11.Cursor = System.Windows.Forms.Cursors.IBeam
    Me.txtDatos_11.ForeColor = System.Drawing.SystemColors.WindowText
    Me.txtDatos_11.Location = New System.Drawing.Point(122, 95)
    Me.txtDatos_11.MaxLength = 0
    Me.txtDatos_11.Name = "txtDatos_11"
    Me.txtDatos_11.RightToLeft = System.Windows.Forms.RightToLeft.No
    Me.txtDatos_11.Size = New System.Drawing.Size(84, 20)
    Me.txtDatos_11.TabIndex = 74
    Me.txtDatos_11.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
    '
    'lblRotulo_11
    '
    Me.lblRotulo_11.BackColor = System.Drawing.Color.Transparent
    Me.lblRotulo_11.Cursor = System.Windows.Forms.Cursors.Default
    Me.lblRotulo_11.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
    Me.lblRotulo_11.ForeColor = System.Drawing.SystemColors.ControlText
    Me.lblRotulo_11.Location = New System.Drawing.Point(5, 92)
    Me.lblRotulo_11.Name = "lblRotulo_11"
    Me.lblRotulo_11.RightToLeft = System.Windows.Forms.RightToLeft.No
    Me.lblRotulo_11.Size = New System.Drawing.Size(115, 26)
    Me.lblRotulo_11.TabIndex = 75
    Me.lblRotulo_11.Text = "Volumen mínimo"
    Me.lblRotulo_11.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
    '
    'lblUnis_9
    '
    Me.lblUnis_9.AutoSize = True
    Me.lblUnis_9.BackColor = System.Drawing.Color.Transparent
    Me.lblUnis_9.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
    Me.lblUnis_9.Location = New System.Drawing.Point(208, 48)
    Me.lblUnis_9.Name = "lblUnis_9"
    Me.lblUnis_9.Size = New System.Drawing.Size(35, 15)
    Me.lblUnis_9.TabIndex = 73
    Me.lblUnis_9.Text = "hm3"
    '
    'txtDatos_9
    '
    Me.txtDatos_9.AcceptsReturn = True
    Me.txtDatos_9.BackColor = System.Drawing.SystemColors.Window
    Me.txtDatos_9.Cursor = System.Windows.Forms.Cursors.IBeam
    Me.txtDatos_9.ForeColor = System.Drawing.SystemColors.WindowText
    Me.txtDatos_9.Location = New System.Drawing.Point(122, 47)
    Me.txtDatos_9.MaxLength = 0
    Me.txtDatos_9.Name = "txtDatos_9"
    Me.txtDatos_9.RightToLeft = System.Windows.Forms.RightToLeft.No
    Me.txtDatos_9.Size = New System.Drawing.Size(84, 20)
    Me.txtDatos_9.TabIndex = 70
    Me.txtDatos_9.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
    '
    'lblRotulo_9
    '
    Me.lblRotulo_9.BackColor = System.Drawing.Color.Transparent
    Me.lblRotulo_9.Cursor = System.Windows.Forms.Cursors.Default
    Me.lblRotulo_9.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
    Me.lblRotulo_9.ForeColor = System.Drawing.SystemColors.ControlText
    Me.lblRotulo_9.Location = New System.Drawing.Point(5, 43)
    Me.lblRotulo_9.Name = "lblRotulo_9"
    Me.lblRotulo_9.RightToLeft = System.Windows.Forms.RightToLeft.No
    Me.lblRotulo_9.Size = New System.Drawing.Size(115, 26)
    Me.lblRotulo_9.TabIndex = 71
    Me.lblRotulo_9.Text = "Volumen inicial"
    Me.lblRotulo_9.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
    '
    'lblCombo_1
    '
    Me.lblCombo_1.AutoSize = True
    Me.lblCombo_1.BackColor = System.Drawing.Color.Transparent
    Me.lblCombo_1.Cursor = System.Windows.Forms.Cursors.Default
    Me.lblCombo_1.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
    Me.lblCombo_1.ForeColor = System.Drawing.SystemColors.ControlText
    Me.lblCombo_1.Location = New System.Drawing.Point(4, 3)
    Me.lblCombo_1.Name = "lblCombo_1"
    Me.lblCombo_1.RightToLeft = System.Windows.Forms.RightToLeft.No
    Me.lblCombo_1.Size = New System.Drawing.Size(193, 13)
    Me.lblCombo_1.TabIndex = 65
    Me.lblCombo_1.Text = "Columna con los datos de aportaciones"
    Me.lblCombo_1.TextAlign = System.Drawing.ContentAlignment.TopRight
    '
    'cmbDatos_1
    '
    Me.cmbDatos_1.FormattingEnabled = True
    Me.cmbDatos_1.Location = New System.Drawing.Point(7, 20)
    Me.cmbDatos_1.Name = "cmbDatos_1"
    Me.cmbDatos_1.Size = New System.Drawing.Size(220, 21)
    Me.cmbDatos_1.TabIndex = 62
    '
    'GroupBox2
    '
    Me.GroupBox2.Controls.Add(Me.btnVerMas)
    Me.GroupBox2.Controls.Add(Me.cmdBuscar_0)
    Me.GroupBox2.Controls.Add(Me.lblRotulo_16)
    Me.GroupBox2.Controls.Add(Me.chkDatos_0)
    Me.GroupBox2.Controls.Add(Me.txtDatos_0)
    Me.GroupBox2.Controls.Add(Me.lblRotulo_0)
    Me.GroupBox2.Controls.Add(Me.lblFuente)
    Me.GroupBox2.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
    Me.GroupBox2.Location = New System.Drawing.Point(6, 10)
    Me.GroupBox2.Name = "GroupBox2"
    Me.GroupBox2.Size = New System.Drawing.Size(285, 70)
    Me.GroupBox2.TabIndex = 95
    Me.GroupBox2.TabStop = False
    Me.GroupBox2.Text = "Texto"
    '
    'btnVerMas
    '
    Me.btnVerMas.BackColor = System.Drawing.Color.Transparent
    Me.btnVerMas.BackgroundImage = My.Resources.Resources.Botón_15x15_abajo
    Me.btnVerMas.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Center
    Me.btnVerMas.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
    Me.btnVerMas.ImeMode = System.Windows.Forms.ImeMode.NoControl
    Me.btnVerMas.Location = New System.Drawing.Point(262, 7)
    Me.btnVerMas.Name = "btnVerMas"
    Me.btnVerMas.Size = New System.Drawing.Size(22, 20)
    Me.btnVerMas.TabIndex = 72
    Me.btnVerMas.TextAlign = System.Drawing.ContentAlignment.BottomLeft
    Me.btnVerMas.UseVisualStyleBackColor = False
    '
    'cmdBuscar_0
    '
    Me.cmdBuscar_0.BackColor = System.Drawing.Color.Transparent
    Me.cmdBuscar_0.Cursor = System.Windows.Forms.Cursors.Default
    Me.cmdBuscar_0.ForeColor = System.Drawing.SystemColors.ControlText
    Me.cmdBuscar_0.Location = New System.Drawing.Point(57, 41)
    Me.cmdBuscar_0.Name = "cmdBuscar_0"
    Me.cmdBuscar_0.RightToLeft = System.Windows.Forms.RightToLeft.No
    Me.cmdBuscar_0.Size = New System.Drawing.Size(30, 20)
    Me.cmdBuscar_0.TabIndex = 66
    Me.cmdBuscar_0.Text = "..."
    Me.cmdBuscar_0.UseVisualStyleBackColor = False
    '
    'lblRotulo_16
    '
    Me.lblRotulo_16.AutoSize = True
    Me.lblRotulo_16.BackColor = System.Drawing.Color.Transparent
    Me.lblRotulo_16.Cursor = System.Windows.Forms.Cursors.Default
    Me.lblRotulo_16.ForeColor = System.Drawing.SystemColors.ControlText
    Me.lblRotulo_16.Location = New System.Drawing.Point(9, 43)
    Me.lblRotulo_16.Name = "lblRotulo_16"
    Me.lblRotulo_16.RightToLeft = System.Windows.Forms.RightToLeft.No
    Me.lblRotulo_16.Size = New System.Drawing.Size(40, 13)
    Me.lblRotulo_16.TabIndex = 65
    Me.lblRotulo_16.Text = "Fuente"
    Me.lblRotulo_16.TextAlign = System.Drawing.ContentAlignment.TopRight
    '
    'chkDatos_0
    '
    Me.chkDatos_0.AutoSize = True
    Me.chkDatos_0.BackColor = System.Drawing.Color.Transparent
    Me.chkDatos_0.Location = New System.Drawing.Point(189, 44)
    Me.chkDatos_0.Name = "chkDatos_0"
    Me.chkDatos_0.Size = New System.Drawing.Size(80, 17)
    Me.chkDatos_0.TabIndex = 63
    Me.chkDatos_0.Text = "Ver nombre"
    Me.chkDatos_0.UseVisualStyleBackColor = False
    '
    'txtDatos_0
    '
    Me.txtDatos_0.AcceptsReturn = True
    Me.txtDatos_0.BackColor = System.Drawing.SystemColors.Window
    Me.txtDatos_0.Cursor = System.Windows.Forms.Cursors.IBeam
    Me.txtDatos_0.ForeColor = System.Drawing.SystemColors.WindowText
    Me.txtDatos_0.Location = New System.Drawing.Point(56, 15)
    Me.txtDatos_0.MaxLength = 0
    Me.txtDatos_0.Name = "txtDatos_0"
    Me.txtDatos_0.RightToLeft = System.Windows.Forms.RightToLeft.No
    Me.txtDatos_0.Size = New System.Drawing.Size(203, 20)
    Me.txtDatos_0.TabIndex = 61
    '
    'lblRotulo_0
    '
    Me.lblRotulo_0.AutoSize = True
    Me.lblRotulo_0.BackColor = System.Drawing.Color.Transparent
    Me.lblRotulo_0.Cursor = System.Windows.Forms.Cursors.Default
    Me.lblRotulo_0.ForeColor = System.Drawing.SystemColors.ControlText
    Me.lblRotulo_0.Location = New System.Drawing.Point(9, 18)
    Me.lblRotulo_0.Name = "lblRotulo_0"
    Me.lblRotulo_0.RightToLeft = System.Windows.Forms.RightToLeft.No
    Me.lblRotulo_0.Size = New System.Drawing.Size(44, 13)
    Me.lblRotulo_0.TabIndex = 62
    Me.lblRotulo_0.Text = "Nombre"
    Me.lblRotulo_0.TextAlign = System.Drawing.ContentAlignment.TopRight
    '
    'lblFuente
    '
    Me.lblFuente.AutoSize = True
    Me.lblFuente.Location = New System.Drawing.Point(96, 45)
    Me.lblFuente.Name = "lblFuente"
    Me.lblFuente.Size = New System.Drawing.Size(39, 13)
    Me.lblFuente.TabIndex = 67
    Me.lblFuente.Text = "Label1"
    '
    'Panel3
    '
    Me.Panel3.Controls.Add(Me.btnAcc_11)
    Me.Panel3.Controls.Add(Me.optCurva_2)
    Me.Panel3.Controls.Add(Me.Label1)
    Me.Panel3.Controls.Add(Me.txtDatos_19)
    Me.Panel3.Controls.Add(Me.Label43)
    Me.Panel3.Controls.Add(Me.optCurva_1)
    Me.Panel3.Controls.Add(Me.txtDatos_18)
    Me.Panel3.Controls.Add(Me.txtDatos_17)
    Me.Panel3.Controls.Add(Me.Label6)
    Me.Panel3.Controls.Add(Me.Label5)
    Me.Panel3.Controls.Add(Me.Label4)
    Me.Panel3.Location = New System.Drawing.Point(6, 217)
    Me.Panel3.Name = "Panel3"
    Me.Panel3.Size = New System.Drawing.Size(285, 108)
    Me.Panel3.TabIndex = 93
    '
    'btnAcc_11
    '
    Me.btnAcc_11.BackColor = System.Drawing.Color.Transparent
    Me.btnAcc_11.BackgroundImage = CType(resources.GetObject("btnAcc_11.BackgroundImage"), System.Drawing.Image)
    Me.btnAcc_11.Text = "..."
    Me.btnAcc_11.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
    Me.btnAcc_11.Cursor = System.Windows.Forms.Cursors.Default
    Me.btnAcc_11.ForeColor = System.Drawing.SystemColors.ControlText
    Me.btnAcc_11.ImeMode = System.Windows.Forms.ImeMode.NoControl
    Me.btnAcc_11.Location = New System.Drawing.Point(146, 65)
    Me.btnAcc_11.Name = "btnAcc_11"
    Me.btnAcc_11.RightToLeft = System.Windows.Forms.RightToLeft.No
    Me.btnAcc_11.Size = New System.Drawing.Size(32, 30)
    Me.btnAcc_11.TabIndex = 120
    Me.btnAcc_11.UseVisualStyleBackColor = False
    '
    'optCurva_2
    '
    Me.optCurva_2.AutoSize = True
    Me.optCurva_2.Location = New System.Drawing.Point(12, 78)
    Me.optCurva_2.Name = "optCurva_2"
    Me.optCurva_2.Size = New System.Drawing.Size(112, 17)
    Me.optCurva_2.TabIndex = 79
    Me.optCurva_2.TabStop = True
    Me.optCurva_2.Text = "Parejas de valores"
    Me.optCurva_2.UseVisualStyleBackColor = True
    '
    'Label1
    '
    Me.Label1.AutoSize = True
    Me.Label1.BackColor = System.Drawing.Color.Transparent
    Me.Label1.Cursor = System.Windows.Forms.Cursors.Default
    Me.Label1.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
    Me.Label1.ForeColor = System.Drawing.SystemColors.ControlText
    Me.Label1.Location = New System.Drawing.Point(3, 3)
    Me.Label1.Name = "Label1"
    Me.Label1.RightToLeft = System.Windows.Forms.RightToLeft.No
    Me.Label1.Size = New System.Drawing.Size(142, 13)
    Me.Label1.TabIndex = 68
    Me.Label1.Text = "Parámetros curva de llenado"
    Me.Label1.TextAlign = System.Drawing.ContentAlignment.TopRight
    '
    'txtDatos_19
    '
    Me.txtDatos_19.AcceptsReturn = True
    Me.txtDatos_19.BackColor = System.Drawing.SystemColors.Window
    Me.txtDatos_19.Cursor = System.Windows.Forms.Cursors.IBeam
    Me.txtDatos_19.ForeColor = System.Drawing.SystemColors.WindowText
    Me.txtDatos_19.Location = New System.Drawing.Point(211, 64)
    Me.txtDatos_19.MaxLength = 0
    Me.txtDatos_19.Name = "txtDatos_19"
    Me.txtDatos_19.RightToLeft = System.Windows.Forms.RightToLeft.No
    Me.txtDatos_19.Size = New System.Drawing.Size(60, 20)
    Me.txtDatos_19.TabIndex = 77
    Me.txtDatos_19.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
    '
    'Label43
    '
    Me.Label43.AutoSize = True
    Me.Label43.BackColor = System.Drawing.Color.Transparent
    Me.Label43.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
    Me.Label43.Location = New System.Drawing.Point(192, 66)
    Me.Label43.Name = "Label43"
    Me.Label43.Size = New System.Drawing.Size(14, 13)
    Me.Label43.TabIndex = 78
    Me.Label43.Text = "c"
    Me.Label43.TextAlign = System.Drawing.ContentAlignment.TopCenter
    '
    'optCurva_1
    '
    Me.optCurva_1.AutoSize = True
    Me.optCurva_1.Location = New System.Drawing.Point(12, 21)
    Me.optCurva_1.Name = "optCurva_1"
    Me.optCurva_1.Size = New System.Drawing.Size(70, 17)
    Me.optCurva_1.TabIndex = 76
    Me.optCurva_1.TabStop = True
    Me.optCurva_1.Text = "Ecuación"
    Me.optCurva_1.UseVisualStyleBackColor = True
    '
    'txtDatos_18
    '
    Me.txtDatos_18.AcceptsReturn = True
    Me.txtDatos_18.BackColor = System.Drawing.SystemColors.Window
    Me.txtDatos_18.Cursor = System.Windows.Forms.Cursors.IBeam
    Me.txtDatos_18.ForeColor = System.Drawing.SystemColors.WindowText
    Me.txtDatos_18.Location = New System.Drawing.Point(211, 41)
    Me.txtDatos_18.MaxLength = 0
    Me.txtDatos_18.Name = "txtDatos_18"
    Me.txtDatos_18.RightToLeft = System.Windows.Forms.RightToLeft.No
    Me.txtDatos_18.Size = New System.Drawing.Size(60, 20)
    Me.txtDatos_18.TabIndex = 73
    Me.txtDatos_18.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
    '
    'txtDatos_17
    '
    Me.txtDatos_17.AcceptsReturn = True
    Me.txtDatos_17.BackColor = System.Drawing.SystemColors.Window
    Me.txtDatos_17.Cursor = System.Windows.Forms.Cursors.IBeam
    Me.txtDatos_17.ForeColor = System.Drawing.SystemColors.WindowText
    Me.txtDatos_17.Location = New System.Drawing.Point(211, 18)
    Me.txtDatos_17.MaxLength = 0
    Me.txtDatos_17.Name = "txtDatos_17"
    Me.txtDatos_17.RightToLeft = System.Windows.Forms.RightToLeft.No
    Me.txtDatos_17.Size = New System.Drawing.Size(60, 20)
    Me.txtDatos_17.TabIndex = 71
    Me.txtDatos_17.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
    '
    'Label6
    '
    Me.Label6.AutoSize = True
    Me.Label6.BackColor = System.Drawing.Color.Transparent
    Me.Label6.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
    Me.Label6.Location = New System.Drawing.Point(192, 43)
    Me.Label6.Name = "Label6"
    Me.Label6.Size = New System.Drawing.Size(14, 13)
    Me.Label6.TabIndex = 74
    Me.Label6.Text = "b"
    Me.Label6.TextAlign = System.Drawing.ContentAlignment.TopCenter
    '
    'Label5
    '
    Me.Label5.AutoSize = True
    Me.Label5.BackColor = System.Drawing.Color.Transparent
    Me.Label5.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
    Me.Label5.Location = New System.Drawing.Point(192, 20)
    Me.Label5.Name = "Label5"
    Me.Label5.Size = New System.Drawing.Size(14, 13)
    Me.Label5.TabIndex = 72
    Me.Label5.Text = "a"
    Me.Label5.TextAlign = System.Drawing.ContentAlignment.TopCenter
    '
    'Label4
    '
    Me.Label4.AutoSize = True
    Me.Label4.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
    Me.Label4.ForeColor = System.Drawing.Color.Maroon
    Me.Label4.Location = New System.Drawing.Point(20, 43)
    Me.Label4.Name = "Label4"
    Me.Label4.Size = New System.Drawing.Size(163, 13)
    Me.Label4.TabIndex = 75
    Me.Label4.Text = "Vi[m³] = a Hi[m]^b + c Hi[m]"
    '
    'chkDatos_1
    '
    Me.chkDatos_1.AutoSize = True
    Me.chkDatos_1.BackColor = System.Drawing.Color.Transparent
    Me.chkDatos_1.Location = New System.Drawing.Point(416, 139)
    Me.chkDatos_1.Name = "chkDatos_1"
    Me.chkDatos_1.Size = New System.Drawing.Size(110, 17)
    Me.chkDatos_1.TabIndex = 79
    Me.chkDatos_1.Text = "¿Es el nodo final?"
    Me.chkDatos_1.UseVisualStyleBackColor = False
    '
    'GroupBox5
    '
    Me.GroupBox5.Controls.Add(Me.txtDatos_4)
    Me.GroupBox5.Controls.Add(Me.lblRotulo_4)
    Me.GroupBox5.Controls.Add(Me.lblTitulo_0)
    Me.GroupBox5.Controls.Add(Me.lblRotulo_6)
    Me.GroupBox5.Controls.Add(Me.lblRotulo_5)
    Me.GroupBox5.Controls.Add(Me.txtDatos_6)
    Me.GroupBox5.Controls.Add(Me.txtDatos_5)
    Me.GroupBox5.Controls.Add(Me.txtDatos_3)
    Me.GroupBox5.Controls.Add(Me.lblRotulo_3)
    Me.GroupBox5.Location = New System.Drawing.Point(298, 10)
    Me.GroupBox5.Name = "GroupBox5"
    Me.GroupBox5.Size = New System.Drawing.Size(223, 122)
    Me.GroupBox5.TabIndex = 78
    Me.GroupBox5.TabStop = False
    Me.GroupBox5.Text = "Nodo"
    '
    'txtDatos_4
    '
    Me.txtDatos_4.AcceptsReturn = True
    Me.txtDatos_4.BackColor = System.Drawing.SystemColors.Window
    Me.txtDatos_4.Cursor = System.Windows.Forms.Cursors.IBeam
    Me.txtDatos_4.ForeColor = System.Drawing.SystemColors.WindowText
    Me.txtDatos_4.Location = New System.Drawing.Point(108, 37)
    Me.txtDatos_4.MaxLength = 0
    Me.txtDatos_4.Name = "txtDatos_4"
    Me.txtDatos_4.RightToLeft = System.Windows.Forms.RightToLeft.No
    Me.txtDatos_4.Size = New System.Drawing.Size(63, 20)
    Me.txtDatos_4.TabIndex = 60
    Me.txtDatos_4.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
    '
    'lblRotulo_4
    '
    Me.lblRotulo_4.AutoSize = True
    Me.lblRotulo_4.BackColor = System.Drawing.Color.Transparent
    Me.lblRotulo_4.Cursor = System.Windows.Forms.Cursors.Default
    Me.lblRotulo_4.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
    Me.lblRotulo_4.ForeColor = System.Drawing.SystemColors.ControlText
    Me.lblRotulo_4.Location = New System.Drawing.Point(58, 40)
    Me.lblRotulo_4.Name = "lblRotulo_4"
    Me.lblRotulo_4.RightToLeft = System.Windows.Forms.RightToLeft.No
    Me.lblRotulo_4.Size = New System.Drawing.Size(44, 13)
    Me.lblRotulo_4.TabIndex = 61
    Me.lblRotulo_4.Text = "Número"
    Me.lblRotulo_4.TextAlign = System.Drawing.ContentAlignment.TopRight
    '
    'lblTitulo_0
    '
    Me.lblTitulo_0.AutoSize = True
    Me.lblTitulo_0.BackColor = System.Drawing.Color.Transparent
    Me.lblTitulo_0.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
    Me.lblTitulo_0.Location = New System.Drawing.Point(70, 61)
    Me.lblTitulo_0.Name = "lblTitulo_0"
    Me.lblTitulo_0.Size = New System.Drawing.Size(81, 15)
    Me.lblTitulo_0.TabIndex = 59
    Me.lblTitulo_0.Text = "Coordenadas"
    '
    'lblRotulo_6
    '
    Me.lblRotulo_6.AutoSize = True
    Me.lblRotulo_6.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
    Me.lblRotulo_6.Location = New System.Drawing.Point(145, 79)
    Me.lblRotulo_6.Name = "lblRotulo_6"
    Me.lblRotulo_6.Size = New System.Drawing.Size(15, 13)
    Me.lblRotulo_6.TabIndex = 58
    Me.lblRotulo_6.Text = "Y"
    Me.lblRotulo_6.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
    '
    'lblRotulo_5
    '
    Me.lblRotulo_5.AutoSize = True
    Me.lblRotulo_5.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
    Me.lblRotulo_5.Location = New System.Drawing.Point(66, 79)
    Me.lblRotulo_5.Name = "lblRotulo_5"
    Me.lblRotulo_5.Size = New System.Drawing.Size(15, 13)
    Me.lblRotulo_5.TabIndex = 57
    Me.lblRotulo_5.Text = "X"
    Me.lblRotulo_5.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
    '
    'txtDatos_6
    '
    Me.txtDatos_6.AcceptsReturn = True
    Me.txtDatos_6.BackColor = System.Drawing.SystemColors.Window
    Me.txtDatos_6.Cursor = System.Windows.Forms.Cursors.IBeam
    Me.txtDatos_6.ForeColor = System.Drawing.SystemColors.WindowText
    Me.txtDatos_6.Location = New System.Drawing.Point(117, 97)
    Me.txtDatos_6.MaxLength = 0
    Me.txtDatos_6.Name = "txtDatos_6"
    Me.txtDatos_6.RightToLeft = System.Windows.Forms.RightToLeft.No
    Me.txtDatos_6.Size = New System.Drawing.Size(80, 20)
    Me.txtDatos_6.TabIndex = 56
    Me.txtDatos_6.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
    '
    'txtDatos_5
    '
    Me.txtDatos_5.AcceptsReturn = True
    Me.txtDatos_5.BackColor = System.Drawing.SystemColors.Window
    Me.txtDatos_5.Cursor = System.Windows.Forms.Cursors.IBeam
    Me.txtDatos_5.ForeColor = System.Drawing.SystemColors.WindowText
    Me.txtDatos_5.Location = New System.Drawing.Point(32, 97)
    Me.txtDatos_5.MaxLength = 0
    Me.txtDatos_5.Name = "txtDatos_5"
    Me.txtDatos_5.RightToLeft = System.Windows.Forms.RightToLeft.No
    Me.txtDatos_5.Size = New System.Drawing.Size(80, 20)
    Me.txtDatos_5.TabIndex = 55
    Me.txtDatos_5.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
    '
    'txtDatos_3
    '
    Me.txtDatos_3.AcceptsReturn = True
    Me.txtDatos_3.BackColor = System.Drawing.SystemColors.Window
    Me.txtDatos_3.Cursor = System.Windows.Forms.Cursors.IBeam
    Me.txtDatos_3.ForeColor = System.Drawing.SystemColors.WindowText
    Me.txtDatos_3.Location = New System.Drawing.Point(32, 13)
    Me.txtDatos_3.MaxLength = 0
    Me.txtDatos_3.Name = "txtDatos_3"
    Me.txtDatos_3.RightToLeft = System.Windows.Forms.RightToLeft.No
    Me.txtDatos_3.Size = New System.Drawing.Size(165, 20)
    Me.txtDatos_3.TabIndex = 36
    Me.txtDatos_3.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
    '
    'lblRotulo_3
    '
    Me.lblRotulo_3.AutoSize = True
    Me.lblRotulo_3.BackColor = System.Drawing.Color.Transparent
    Me.lblRotulo_3.Cursor = System.Windows.Forms.Cursors.Default
    Me.lblRotulo_3.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
    Me.lblRotulo_3.ForeColor = System.Drawing.SystemColors.ControlText
    Me.lblRotulo_3.Location = New System.Drawing.Point(2, 16)
    Me.lblRotulo_3.Name = "lblRotulo_3"
    Me.lblRotulo_3.RightToLeft = System.Windows.Forms.RightToLeft.No
    Me.lblRotulo_3.Size = New System.Drawing.Size(28, 13)
    Me.lblRotulo_3.TabIndex = 37
    Me.lblRotulo_3.Text = "Tipo"
    Me.lblRotulo_3.TextAlign = System.Drawing.ContentAlignment.TopRight
    '
    'cmbDatos_0
    '
    Me.cmbDatos_0.FormattingEnabled = True
    Me.cmbDatos_0.Location = New System.Drawing.Point(299, 175)
    Me.cmbDatos_0.Name = "cmbDatos_0"
    Me.cmbDatos_0.Size = New System.Drawing.Size(220, 21)
    Me.cmbDatos_0.TabIndex = 77
    '
    'txtDatos_7
    '
    Me.txtDatos_7.AcceptsReturn = True
    Me.txtDatos_7.BackColor = System.Drawing.SystemColors.Window
    Me.txtDatos_7.Cursor = System.Windows.Forms.Cursors.IBeam
    Me.txtDatos_7.ForeColor = System.Drawing.SystemColors.WindowText
    Me.txtDatos_7.Location = New System.Drawing.Point(405, 209)
    Me.txtDatos_7.MaxLength = 0
    Me.txtDatos_7.Name = "txtDatos_7"
    Me.txtDatos_7.RightToLeft = System.Windows.Forms.RightToLeft.No
    Me.txtDatos_7.Size = New System.Drawing.Size(63, 20)
    Me.txtDatos_7.TabIndex = 66
    Me.txtDatos_7.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
    '
    'lblRotulo_7
    '
    Me.lblRotulo_7.AutoSize = True
    Me.lblRotulo_7.BackColor = System.Drawing.Color.Transparent
    Me.lblRotulo_7.Cursor = System.Windows.Forms.Cursors.Default
    Me.lblRotulo_7.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
    Me.lblRotulo_7.ForeColor = System.Drawing.SystemColors.ControlText
    Me.lblRotulo_7.Location = New System.Drawing.Point(309, 213)
    Me.lblRotulo_7.Name = "lblRotulo_7"
    Me.lblRotulo_7.RightToLeft = System.Windows.Forms.RightToLeft.No
    Me.lblRotulo_7.Size = New System.Drawing.Size(48, 13)
    Me.lblRotulo_7.TabIndex = 67
    Me.lblRotulo_7.Text = "Prioridad"
    Me.lblRotulo_7.TextAlign = System.Drawing.ContentAlignment.TopRight
    '
    'lblCombo_0
    '
    Me.lblCombo_0.AutoSize = True
    Me.lblCombo_0.BackColor = System.Drawing.Color.Transparent
    Me.lblCombo_0.Cursor = System.Windows.Forms.Cursors.Default
    Me.lblCombo_0.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
    Me.lblCombo_0.ForeColor = System.Drawing.SystemColors.ControlText
    Me.lblCombo_0.Location = New System.Drawing.Point(297, 158)
    Me.lblCombo_0.Name = "lblCombo_0"
    Me.lblCombo_0.RightToLeft = System.Windows.Forms.RightToLeft.No
    Me.lblCombo_0.Size = New System.Drawing.Size(75, 13)
    Me.lblCombo_0.TabIndex = 64
    Me.lblCombo_0.Text = "Nodo receptor"
    Me.lblCombo_0.TextAlign = System.Drawing.ContentAlignment.TopRight
    '
    'Panel1
    '
    Me.Panel1.Controls.Add(Me.txtDatos_13)
    Me.Panel1.Controls.Add(Me.lblRotulo_8)
    Me.Panel1.Controls.Add(Me.txtDatos_8)
    Me.Panel1.Controls.Add(Me.lblUnis_8)
    Me.Panel1.Controls.Add(Me.lblRotulo_13)
    Me.Panel1.Controls.Add(Me.lblUnis_13)
    Me.Panel1.Location = New System.Drawing.Point(297, 229)
    Me.Panel1.Name = "Panel1"
    Me.Panel1.Size = New System.Drawing.Size(223, 96)
    Me.Panel1.TabIndex = 94
    '
    'txtDatos_13
    '
    Me.txtDatos_13.AcceptsReturn = True
    Me.txtDatos_13.BackColor = System.Drawing.SystemColors.Window
    Me.txtDatos_13.Cursor = System.Windows.Forms.Cursors.IBeam
    Me.txtDatos_13.ForeColor = System.Drawing.SystemColors.WindowText
    Me.txtDatos_13.Location = New System.Drawing.Point(108, 15)
    Me.txtDatos_13.MaxLength = 0
    Me.txtDatos_13.Name = "txtDatos_13"
    Me.txtDatos_13.RightToLeft = System.Windows.Forms.RightToLeft.No
    Me.txtDatos_13.Size = New System.Drawing.Size(63, 20)
    Me.txtDatos_13.TabIndex = 80
    Me.txtDatos_13.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
    '
    'lblRotulo_8
    '
    Me.lblRotulo_8.BackColor = System.Drawing.Color.Transparent
    Me.lblRotulo_8.Cursor = System.Windows.Forms.Cursors.Default
    Me.lblRotulo_8.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
    Me.lblRotulo_8.ForeColor = System.Drawing.SystemColors.ControlText
    Me.lblRotulo_8.Location = New System.Drawing.Point(11, 52)
    Me.lblRotulo_8.Name = "lblRotulo_8"
    Me.lblRotulo_8.RightToLeft = System.Windows.Forms.RightToLeft.No
    Me.lblRotulo_8.Size = New System.Drawing.Size(91, 26)
    Me.lblRotulo_8.TabIndex = 69
    Me.lblRotulo_8.Text = "Coeficiente de restricción"
    Me.lblRotulo_8.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
    '
    'txtDatos_8
    '
    Me.txtDatos_8.AcceptsReturn = True
    Me.txtDatos_8.BackColor = System.Drawing.SystemColors.Window
    Me.txtDatos_8.Cursor = System.Windows.Forms.Cursors.IBeam
    Me.txtDatos_8.ForeColor = System.Drawing.SystemColors.WindowText
    Me.txtDatos_8.Location = New System.Drawing.Point(108, 53)
    Me.txtDatos_8.MaxLength = 0
    Me.txtDatos_8.Name = "txtDatos_8"
    Me.txtDatos_8.RightToLeft = System.Windows.Forms.RightToLeft.No
    Me.txtDatos_8.Size = New System.Drawing.Size(63, 20)
    Me.txtDatos_8.TabIndex = 68
    Me.txtDatos_8.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
    '
    'lblUnis_8
    '
    Me.lblUnis_8.AutoSize = True
    Me.lblUnis_8.BackColor = System.Drawing.Color.Transparent
    Me.lblUnis_8.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
    Me.lblUnis_8.Location = New System.Drawing.Point(182, 54)
    Me.lblUnis_8.Name = "lblUnis_8"
    Me.lblUnis_8.Size = New System.Drawing.Size(35, 15)
    Me.lblUnis_8.TabIndex = 72
    Me.lblUnis_8.Text = "[0,1]"
    '
    'lblRotulo_13
    '
    Me.lblRotulo_13.BackColor = System.Drawing.Color.Transparent
    Me.lblRotulo_13.Cursor = System.Windows.Forms.Cursors.Default
    Me.lblRotulo_13.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
    Me.lblRotulo_13.ForeColor = System.Drawing.SystemColors.ControlText
    Me.lblRotulo_13.Location = New System.Drawing.Point(11, 5)
    Me.lblRotulo_13.Name = "lblRotulo_13"
    Me.lblRotulo_13.RightToLeft = System.Windows.Forms.RightToLeft.No
    Me.lblRotulo_13.Size = New System.Drawing.Size(92, 39)
    Me.lblRotulo_13.TabIndex = 81
    Me.lblRotulo_13.Text = "Superficie aflorante permeable"
    Me.lblRotulo_13.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
    '
    'lblUnis_13
    '
    Me.lblUnis_13.AutoSize = True
    Me.lblUnis_13.BackColor = System.Drawing.Color.Transparent
    Me.lblUnis_13.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
    Me.lblUnis_13.Location = New System.Drawing.Point(182, 16)
    Me.lblUnis_13.Name = "lblUnis_13"
    Me.lblUnis_13.Size = New System.Drawing.Size(34, 15)
    Me.lblUnis_13.TabIndex = 82
    Me.lblUnis_13.Text = "km2"
    '
    'TabPage2
    '
    Me.TabPage2.Controls.Add(Me.GroupBox6)
    Me.TabPage2.Controls.Add(Me.GroupBox4)
    Me.TabPage2.Controls.Add(Me.GroupBox3)
    Me.TabPage2.Location = New System.Drawing.Point(4, 22)
    Me.TabPage2.Name = "TabPage2"
    Me.TabPage2.Size = New System.Drawing.Size(536, 515)
    Me.TabPage2.TabIndex = 1
    Me.TabPage2.Text = "Volúmenes"
    Me.TabPage2.UseVisualStyleBackColor = True
    '
    'GroupBox6
    '
    Me.GroupBox6.Controls.Add(Me.txtVol_36)
    Me.GroupBox6.Controls.Add(Me.Label7)
    Me.GroupBox6.Controls.Add(Me.txtVol_30)
    Me.GroupBox6.Controls.Add(Me.Label8)
    Me.GroupBox6.Controls.Add(Me.txtVol_35)
    Me.GroupBox6.Controls.Add(Me.Label9)
    Me.GroupBox6.Controls.Add(Me.txtVol_29)
    Me.GroupBox6.Controls.Add(Me.Label10)
    Me.GroupBox6.Controls.Add(Me.txtVol_34)
    Me.GroupBox6.Controls.Add(Me.Label11)
    Me.GroupBox6.Controls.Add(Me.txtVol_28)
    Me.GroupBox6.Controls.Add(Me.Label12)
    Me.GroupBox6.Controls.Add(Me.txtVol_33)
    Me.GroupBox6.Controls.Add(Me.Label13)
    Me.GroupBox6.Controls.Add(Me.txtVol_27)
    Me.GroupBox6.Controls.Add(Me.Label14)
    Me.GroupBox6.Controls.Add(Me.txtVol_32)
    Me.GroupBox6.Controls.Add(Me.Label15)
    Me.GroupBox6.Controls.Add(Me.txtVol_26)
    Me.GroupBox6.Controls.Add(Me.Label16)
    Me.GroupBox6.Controls.Add(Me.txtVol_31)
    Me.GroupBox6.Controls.Add(Me.Label17)
    Me.GroupBox6.Controls.Add(Me.txtVol_25)
    Me.GroupBox6.Controls.Add(Me.Label18)
    Me.GroupBox6.Location = New System.Drawing.Point(357, 2)
    Me.GroupBox6.Name = "GroupBox6"
    Me.GroupBox6.Size = New System.Drawing.Size(175, 312)
    Me.GroupBox6.TabIndex = 44
    Me.GroupBox6.TabStop = False
    Me.GroupBox6.Text = "Volumen mín. permitido (hm3)"
    '
    'txtVol_36
    '
    Me.txtVol_36.AcceptsReturn = True
    Me.txtVol_36.BackColor = System.Drawing.SystemColors.Window
    Me.txtVol_36.Cursor = System.Windows.Forms.Cursors.IBeam
    Me.txtVol_36.ForeColor = System.Drawing.SystemColors.WindowText
    Me.txtVol_36.Location = New System.Drawing.Point(66, 286)
    Me.txtVol_36.MaxLength = 0
    Me.txtVol_36.Name = "txtVol_36"
    Me.txtVol_36.RightToLeft = System.Windows.Forms.RightToLeft.No
    Me.txtVol_36.Size = New System.Drawing.Size(100, 20)
    Me.txtVol_36.TabIndex = 66
    Me.txtVol_36.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
    '
    'Label7
    '
    Me.Label7.AutoSize = True
    Me.Label7.BackColor = System.Drawing.Color.Transparent
    Me.Label7.Cursor = System.Windows.Forms.Cursors.Default
    Me.Label7.ForeColor = System.Drawing.SystemColors.ControlText
    Me.Label7.Location = New System.Drawing.Point(5, 289)
    Me.Label7.Name = "Label7"
    Me.Label7.RightToLeft = System.Windows.Forms.RightToLeft.No
    Me.Label7.Size = New System.Drawing.Size(60, 13)
    Me.Label7.TabIndex = 54
    Me.Label7.Text = "Septiembre"
    Me.Label7.TextAlign = System.Drawing.ContentAlignment.TopRight
    '
    'txtVol_30
    '
    Me.txtVol_30.AcceptsReturn = True
    Me.txtVol_30.BackColor = System.Drawing.SystemColors.Window
    Me.txtVol_30.Cursor = System.Windows.Forms.Cursors.IBeam
    Me.txtVol_30.ForeColor = System.Drawing.SystemColors.WindowText
    Me.txtVol_30.Location = New System.Drawing.Point(66, 136)
    Me.txtVol_30.MaxLength = 0
    Me.txtVol_30.Name = "txtVol_30"
    Me.txtVol_30.RightToLeft = System.Windows.Forms.RightToLeft.No
    Me.txtVol_30.Size = New System.Drawing.Size(100, 20)
    Me.txtVol_30.TabIndex = 60
    Me.txtVol_30.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
    '
    'Label8
    '
    Me.Label8.AutoSize = True
    Me.Label8.BackColor = System.Drawing.Color.Transparent
    Me.Label8.Cursor = System.Windows.Forms.Cursors.Default
    Me.Label8.ForeColor = System.Drawing.SystemColors.ControlText
    Me.Label8.Location = New System.Drawing.Point(28, 139)
    Me.Label8.Name = "Label8"
    Me.Label8.RightToLeft = System.Windows.Forms.RightToLeft.No
    Me.Label8.Size = New System.Drawing.Size(36, 13)
    Me.Label8.TabIndex = 52
    Me.Label8.Text = "Marzo"
    Me.Label8.TextAlign = System.Drawing.ContentAlignment.TopRight
    '
    'txtVol_35
    '
    Me.txtVol_35.AcceptsReturn = True
    Me.txtVol_35.BackColor = System.Drawing.SystemColors.Window
    Me.txtVol_35.Cursor = System.Windows.Forms.Cursors.IBeam
    Me.txtVol_35.ForeColor = System.Drawing.SystemColors.WindowText
    Me.txtVol_35.Location = New System.Drawing.Point(66, 261)
    Me.txtVol_35.MaxLength = 0
    Me.txtVol_35.Name = "txtVol_35"
    Me.txtVol_35.RightToLeft = System.Windows.Forms.RightToLeft.No
    Me.txtVol_35.Size = New System.Drawing.Size(100, 20)
    Me.txtVol_35.TabIndex = 65
    Me.txtVol_35.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
    '
    'Label9
    '
    Me.Label9.AutoSize = True
    Me.Label9.BackColor = System.Drawing.Color.Transparent
    Me.Label9.Cursor = System.Windows.Forms.Cursors.Default
    Me.Label9.ForeColor = System.Drawing.SystemColors.ControlText
    Me.Label9.Location = New System.Drawing.Point(25, 264)
    Me.Label9.Name = "Label9"
    Me.Label9.RightToLeft = System.Windows.Forms.RightToLeft.No
    Me.Label9.Size = New System.Drawing.Size(40, 13)
    Me.Label9.TabIndex = 50
    Me.Label9.Text = "Agosto"
    Me.Label9.TextAlign = System.Drawing.ContentAlignment.TopRight
    '
    'txtVol_29
    '
    Me.txtVol_29.AcceptsReturn = True
    Me.txtVol_29.BackColor = System.Drawing.SystemColors.Window
    Me.txtVol_29.Cursor = System.Windows.Forms.Cursors.IBeam
    Me.txtVol_29.ForeColor = System.Drawing.SystemColors.WindowText
    Me.txtVol_29.Location = New System.Drawing.Point(66, 112)
    Me.txtVol_29.MaxLength = 0
    Me.txtVol_29.Name = "txtVol_29"
    Me.txtVol_29.RightToLeft = System.Windows.Forms.RightToLeft.No
    Me.txtVol_29.Size = New System.Drawing.Size(100, 20)
    Me.txtVol_29.TabIndex = 59
    Me.txtVol_29.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
    '
    'Label10
    '
    Me.Label10.AutoSize = True
    Me.Label10.BackColor = System.Drawing.Color.Transparent
    Me.Label10.Cursor = System.Windows.Forms.Cursors.Default
    Me.Label10.ForeColor = System.Drawing.SystemColors.ControlText
    Me.Label10.Location = New System.Drawing.Point(21, 115)
    Me.Label10.Name = "Label10"
    Me.Label10.RightToLeft = System.Windows.Forms.RightToLeft.No
    Me.Label10.Size = New System.Drawing.Size(43, 13)
    Me.Label10.TabIndex = 48
    Me.Label10.Text = "Febrero"
    Me.Label10.TextAlign = System.Drawing.ContentAlignment.TopRight
    '
    'txtVol_34
    '
    Me.txtVol_34.AcceptsReturn = True
    Me.txtVol_34.BackColor = System.Drawing.SystemColors.Window
    Me.txtVol_34.Cursor = System.Windows.Forms.Cursors.IBeam
    Me.txtVol_34.ForeColor = System.Drawing.SystemColors.WindowText
    Me.txtVol_34.Location = New System.Drawing.Point(66, 236)
    Me.txtVol_34.MaxLength = 0
    Me.txtVol_34.Name = "txtVol_34"
    Me.txtVol_34.RightToLeft = System.Windows.Forms.RightToLeft.No
    Me.txtVol_34.Size = New System.Drawing.Size(100, 20)
    Me.txtVol_34.TabIndex = 64
    Me.txtVol_34.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
    '
    'Label11
    '
    Me.Label11.AutoSize = True
    Me.Label11.BackColor = System.Drawing.Color.Transparent
    Me.Label11.Cursor = System.Windows.Forms.Cursors.Default
    Me.Label11.ForeColor = System.Drawing.SystemColors.ControlText
    Me.Label11.Location = New System.Drawing.Point(36, 239)
    Me.Label11.Name = "Label11"
    Me.Label11.RightToLeft = System.Windows.Forms.RightToLeft.No
    Me.Label11.Size = New System.Drawing.Size(28, 13)
    Me.Label11.TabIndex = 46
    Me.Label11.Text = "Julio"
    Me.Label11.TextAlign = System.Drawing.ContentAlignment.TopRight
    '
    'txtVol_28
    '
    Me.txtVol_28.AcceptsReturn = True
    Me.txtVol_28.BackColor = System.Drawing.SystemColors.Window
    Me.txtVol_28.Cursor = System.Windows.Forms.Cursors.IBeam
    Me.txtVol_28.ForeColor = System.Drawing.SystemColors.WindowText
    Me.txtVol_28.Location = New System.Drawing.Point(66, 88)
    Me.txtVol_28.MaxLength = 0
    Me.txtVol_28.Name = "txtVol_28"
    Me.txtVol_28.RightToLeft = System.Windows.Forms.RightToLeft.No
    Me.txtVol_28.Size = New System.Drawing.Size(100, 20)
    Me.txtVol_28.TabIndex = 58
    Me.txtVol_28.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
    '
    'Label12
    '
    Me.Label12.AutoSize = True
    Me.Label12.BackColor = System.Drawing.Color.Transparent
    Me.Label12.Cursor = System.Windows.Forms.Cursors.Default
    Me.Label12.ForeColor = System.Drawing.SystemColors.ControlText
    Me.Label12.Location = New System.Drawing.Point(28, 91)
    Me.Label12.Name = "Label12"
    Me.Label12.RightToLeft = System.Windows.Forms.RightToLeft.No
    Me.Label12.Size = New System.Drawing.Size(35, 13)
    Me.Label12.TabIndex = 44
    Me.Label12.Text = "Enero"
    Me.Label12.TextAlign = System.Drawing.ContentAlignment.TopRight
    '
    'txtVol_33
    '
    Me.txtVol_33.AcceptsReturn = True
    Me.txtVol_33.BackColor = System.Drawing.SystemColors.Window
    Me.txtVol_33.Cursor = System.Windows.Forms.Cursors.IBeam
    Me.txtVol_33.ForeColor = System.Drawing.SystemColors.WindowText
    Me.txtVol_33.Location = New System.Drawing.Point(66, 211)
    Me.txtVol_33.MaxLength = 0
    Me.txtVol_33.Name = "txtVol_33"
    Me.txtVol_33.RightToLeft = System.Windows.Forms.RightToLeft.No
    Me.txtVol_33.Size = New System.Drawing.Size(100, 20)
    Me.txtVol_33.TabIndex = 63
    Me.txtVol_33.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
    '
    'Label13
    '
    Me.Label13.AutoSize = True
    Me.Label13.BackColor = System.Drawing.Color.Transparent
    Me.Label13.Cursor = System.Windows.Forms.Cursors.Default
    Me.Label13.ForeColor = System.Drawing.SystemColors.ControlText
    Me.Label13.Location = New System.Drawing.Point(33, 214)
    Me.Label13.Name = "Label13"
    Me.Label13.RightToLeft = System.Windows.Forms.RightToLeft.No
    Me.Label13.Size = New System.Drawing.Size(32, 13)
    Me.Label13.TabIndex = 42
    Me.Label13.Text = "Junio"
    Me.Label13.TextAlign = System.Drawing.ContentAlignment.TopRight
    '
    'txtVol_27
    '
    Me.txtVol_27.AcceptsReturn = True
    Me.txtVol_27.BackColor = System.Drawing.SystemColors.Window
    Me.txtVol_27.Cursor = System.Windows.Forms.Cursors.IBeam
    Me.txtVol_27.ForeColor = System.Drawing.SystemColors.WindowText
    Me.txtVol_27.Location = New System.Drawing.Point(66, 64)
    Me.txtVol_27.MaxLength = 0
    Me.txtVol_27.Name = "txtVol_27"
    Me.txtVol_27.RightToLeft = System.Windows.Forms.RightToLeft.No
    Me.txtVol_27.Size = New System.Drawing.Size(100, 20)
    Me.txtVol_27.TabIndex = 57
    Me.txtVol_27.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
    '
    'Label14
    '
    Me.Label14.AutoSize = True
    Me.Label14.BackColor = System.Drawing.Color.Transparent
    Me.Label14.Cursor = System.Windows.Forms.Cursors.Default
    Me.Label14.ForeColor = System.Drawing.SystemColors.ControlText
    Me.Label14.Location = New System.Drawing.Point(11, 67)
    Me.Label14.Name = "Label14"
    Me.Label14.RightToLeft = System.Windows.Forms.RightToLeft.No
    Me.Label14.Size = New System.Drawing.Size(54, 13)
    Me.Label14.TabIndex = 40
    Me.Label14.Text = "Diciembre"
    Me.Label14.TextAlign = System.Drawing.ContentAlignment.TopRight
    '
    'txtVol_32
    '
    Me.txtVol_32.AcceptsReturn = True
    Me.txtVol_32.BackColor = System.Drawing.SystemColors.Window
    Me.txtVol_32.Cursor = System.Windows.Forms.Cursors.IBeam
    Me.txtVol_32.ForeColor = System.Drawing.SystemColors.WindowText
    Me.txtVol_32.Location = New System.Drawing.Point(66, 186)
    Me.txtVol_32.MaxLength = 0
    Me.txtVol_32.Name = "txtVol_32"
    Me.txtVol_32.RightToLeft = System.Windows.Forms.RightToLeft.No
    Me.txtVol_32.Size = New System.Drawing.Size(100, 20)
    Me.txtVol_32.TabIndex = 62
    Me.txtVol_32.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
    '
    'Label15
    '
    Me.Label15.AutoSize = True
    Me.Label15.BackColor = System.Drawing.Color.Transparent
    Me.Label15.Cursor = System.Windows.Forms.Cursors.Default
    Me.Label15.ForeColor = System.Drawing.SystemColors.ControlText
    Me.Label15.Location = New System.Drawing.Point(32, 189)
    Me.Label15.Name = "Label15"
    Me.Label15.RightToLeft = System.Windows.Forms.RightToLeft.No
    Me.Label15.Size = New System.Drawing.Size(33, 13)
    Me.Label15.TabIndex = 38
    Me.Label15.Text = "Mayo"
    Me.Label15.TextAlign = System.Drawing.ContentAlignment.TopRight
    '
    'txtVol_26
    '
    Me.txtVol_26.AcceptsReturn = True
    Me.txtVol_26.BackColor = System.Drawing.SystemColors.Window
    Me.txtVol_26.Cursor = System.Windows.Forms.Cursors.IBeam
    Me.txtVol_26.ForeColor = System.Drawing.SystemColors.WindowText
    Me.txtVol_26.Location = New System.Drawing.Point(66, 40)
    Me.txtVol_26.MaxLength = 0
    Me.txtVol_26.Name = "txtVol_26"
    Me.txtVol_26.RightToLeft = System.Windows.Forms.RightToLeft.No
    Me.txtVol_26.Size = New System.Drawing.Size(100, 20)
    Me.txtVol_26.TabIndex = 56
    Me.txtVol_26.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
    '
    'Label16
    '
    Me.Label16.AutoSize = True
    Me.Label16.BackColor = System.Drawing.Color.Transparent
    Me.Label16.Cursor = System.Windows.Forms.Cursors.Default
    Me.Label16.ForeColor = System.Drawing.SystemColors.ControlText
    Me.Label16.Location = New System.Drawing.Point(7, 43)
    Me.Label16.Name = "Label16"
    Me.Label16.RightToLeft = System.Windows.Forms.RightToLeft.No
    Me.Label16.Size = New System.Drawing.Size(58, 13)
    Me.Label16.TabIndex = 36
    Me.Label16.Text = "Noviembre"
    Me.Label16.TextAlign = System.Drawing.ContentAlignment.TopRight
    '
    'txtVol_31
    '
    Me.txtVol_31.AcceptsReturn = True
    Me.txtVol_31.BackColor = System.Drawing.SystemColors.Window
    Me.txtVol_31.Cursor = System.Windows.Forms.Cursors.IBeam
    Me.txtVol_31.ForeColor = System.Drawing.SystemColors.WindowText
    Me.txtVol_31.Location = New System.Drawing.Point(66, 161)
    Me.txtVol_31.MaxLength = 0
    Me.txtVol_31.Name = "txtVol_31"
    Me.txtVol_31.RightToLeft = System.Windows.Forms.RightToLeft.No
    Me.txtVol_31.Size = New System.Drawing.Size(100, 20)
    Me.txtVol_31.TabIndex = 61
    Me.txtVol_31.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
    '
    'Label17
    '
    Me.Label17.AutoSize = True
    Me.Label17.BackColor = System.Drawing.Color.Transparent
    Me.Label17.Cursor = System.Windows.Forms.Cursors.Default
    Me.Label17.ForeColor = System.Drawing.SystemColors.ControlText
    Me.Label17.Location = New System.Drawing.Point(37, 164)
    Me.Label17.Name = "Label17"
    Me.Label17.RightToLeft = System.Windows.Forms.RightToLeft.No
    Me.Label17.Size = New System.Drawing.Size(27, 13)
    Me.Label17.TabIndex = 34
    Me.Label17.Text = "Abril"
    Me.Label17.TextAlign = System.Drawing.ContentAlignment.TopRight
    '
    'txtVol_25
    '
    Me.txtVol_25.AcceptsReturn = True
    Me.txtVol_25.BackColor = System.Drawing.SystemColors.Window
    Me.txtVol_25.Cursor = System.Windows.Forms.Cursors.IBeam
    Me.txtVol_25.ForeColor = System.Drawing.SystemColors.WindowText
    Me.txtVol_25.Location = New System.Drawing.Point(66, 16)
    Me.txtVol_25.MaxLength = 0
    Me.txtVol_25.Name = "txtVol_25"
    Me.txtVol_25.RightToLeft = System.Windows.Forms.RightToLeft.No
    Me.txtVol_25.Size = New System.Drawing.Size(100, 20)
    Me.txtVol_25.TabIndex = 55
    Me.txtVol_25.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
    '
    'Label18
    '
    Me.Label18.AutoSize = True
    Me.Label18.BackColor = System.Drawing.Color.Transparent
    Me.Label18.Cursor = System.Windows.Forms.Cursors.Default
    Me.Label18.ForeColor = System.Drawing.SystemColors.ControlText
    Me.Label18.Location = New System.Drawing.Point(19, 19)
    Me.Label18.Name = "Label18"
    Me.Label18.RightToLeft = System.Windows.Forms.RightToLeft.No
    Me.Label18.Size = New System.Drawing.Size(45, 13)
    Me.Label18.TabIndex = 32
    Me.Label18.Text = "Octubre"
    Me.Label18.TextAlign = System.Drawing.ContentAlignment.TopRight
    '
    'GroupBox4
    '
    Me.GroupBox4.Controls.Add(Me.txtVol_24)
    Me.GroupBox4.Controls.Add(Me.Label31)
    Me.GroupBox4.Controls.Add(Me.txtVol_18)
    Me.GroupBox4.Controls.Add(Me.Label32)
    Me.GroupBox4.Controls.Add(Me.txtVol_23)
    Me.GroupBox4.Controls.Add(Me.Label33)
    Me.GroupBox4.Controls.Add(Me.txtVol_17)
    Me.GroupBox4.Controls.Add(Me.Label34)
    Me.GroupBox4.Controls.Add(Me.txtVol_22)
    Me.GroupBox4.Controls.Add(Me.Label35)
    Me.GroupBox4.Controls.Add(Me.txtVol_16)
    Me.GroupBox4.Controls.Add(Me.Label36)
    Me.GroupBox4.Controls.Add(Me.txtVol_21)
    Me.GroupBox4.Controls.Add(Me.Label37)
    Me.GroupBox4.Controls.Add(Me.txtVol_15)
    Me.GroupBox4.Controls.Add(Me.Label38)
    Me.GroupBox4.Controls.Add(Me.txtVol_20)
    Me.GroupBox4.Controls.Add(Me.Label39)
    Me.GroupBox4.Controls.Add(Me.txtVol_14)
    Me.GroupBox4.Controls.Add(Me.Label40)
    Me.GroupBox4.Controls.Add(Me.txtVol_19)
    Me.GroupBox4.Controls.Add(Me.Label41)
    Me.GroupBox4.Controls.Add(Me.txtVol_13)
    Me.GroupBox4.Controls.Add(Me.Label42)
    Me.GroupBox4.Location = New System.Drawing.Point(180, 2)
    Me.GroupBox4.Name = "GroupBox4"
    Me.GroupBox4.Size = New System.Drawing.Size(175, 312)
    Me.GroupBox4.TabIndex = 43
    Me.GroupBox4.TabStop = False
    Me.GroupBox4.Text = "Volumen mín. permitido (hm3)"
    '
    'txtVol_24
    '
    Me.txtVol_24.AcceptsReturn = True
    Me.txtVol_24.BackColor = System.Drawing.SystemColors.Window
    Me.txtVol_24.Cursor = System.Windows.Forms.Cursors.IBeam
    Me.txtVol_24.ForeColor = System.Drawing.SystemColors.WindowText
    Me.txtVol_24.Location = New System.Drawing.Point(66, 286)
    Me.txtVol_24.MaxLength = 0
    Me.txtVol_24.Name = "txtVol_24"
    Me.txtVol_24.RightToLeft = System.Windows.Forms.RightToLeft.No
    Me.txtVol_24.Size = New System.Drawing.Size(100, 20)
    Me.txtVol_24.TabIndex = 54
    Me.txtVol_24.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
    '
    'Label31
    '
    Me.Label31.AutoSize = True
    Me.Label31.BackColor = System.Drawing.Color.Transparent
    Me.Label31.Cursor = System.Windows.Forms.Cursors.Default
    Me.Label31.ForeColor = System.Drawing.SystemColors.ControlText
    Me.Label31.Location = New System.Drawing.Point(5, 289)
    Me.Label31.Name = "Label31"
    Me.Label31.RightToLeft = System.Windows.Forms.RightToLeft.No
    Me.Label31.Size = New System.Drawing.Size(60, 13)
    Me.Label31.TabIndex = 54
    Me.Label31.Text = "Septiembre"
    Me.Label31.TextAlign = System.Drawing.ContentAlignment.TopRight
    '
    'txtVol_18
    '
    Me.txtVol_18.AcceptsReturn = True
    Me.txtVol_18.BackColor = System.Drawing.SystemColors.Window
    Me.txtVol_18.Cursor = System.Windows.Forms.Cursors.IBeam
    Me.txtVol_18.ForeColor = System.Drawing.SystemColors.WindowText
    Me.txtVol_18.Location = New System.Drawing.Point(66, 136)
    Me.txtVol_18.MaxLength = 0
    Me.txtVol_18.Name = "txtVol_18"
    Me.txtVol_18.RightToLeft = System.Windows.Forms.RightToLeft.No
    Me.txtVol_18.Size = New System.Drawing.Size(100, 20)
    Me.txtVol_18.TabIndex = 48
    Me.txtVol_18.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
    '
    'Label32
    '
    Me.Label32.AutoSize = True
    Me.Label32.BackColor = System.Drawing.Color.Transparent
    Me.Label32.Cursor = System.Windows.Forms.Cursors.Default
    Me.Label32.ForeColor = System.Drawing.SystemColors.ControlText
    Me.Label32.Location = New System.Drawing.Point(28, 139)
    Me.Label32.Name = "Label32"
    Me.Label32.RightToLeft = System.Windows.Forms.RightToLeft.No
    Me.Label32.Size = New System.Drawing.Size(36, 13)
    Me.Label32.TabIndex = 52
    Me.Label32.Text = "Marzo"
    Me.Label32.TextAlign = System.Drawing.ContentAlignment.TopRight
    '
    'txtVol_23
    '
    Me.txtVol_23.AcceptsReturn = True
    Me.txtVol_23.BackColor = System.Drawing.SystemColors.Window
    Me.txtVol_23.Cursor = System.Windows.Forms.Cursors.IBeam
    Me.txtVol_23.ForeColor = System.Drawing.SystemColors.WindowText
    Me.txtVol_23.Location = New System.Drawing.Point(66, 261)
    Me.txtVol_23.MaxLength = 0
    Me.txtVol_23.Name = "txtVol_23"
    Me.txtVol_23.RightToLeft = System.Windows.Forms.RightToLeft.No
    Me.txtVol_23.Size = New System.Drawing.Size(100, 20)
    Me.txtVol_23.TabIndex = 53
    Me.txtVol_23.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
    '
    'Label33
    '
    Me.Label33.AutoSize = True
    Me.Label33.BackColor = System.Drawing.Color.Transparent
    Me.Label33.Cursor = System.Windows.Forms.Cursors.Default
    Me.Label33.ForeColor = System.Drawing.SystemColors.ControlText
    Me.Label33.Location = New System.Drawing.Point(25, 264)
    Me.Label33.Name = "Label33"
    Me.Label33.RightToLeft = System.Windows.Forms.RightToLeft.No
    Me.Label33.Size = New System.Drawing.Size(40, 13)
    Me.Label33.TabIndex = 50
    Me.Label33.Text = "Agosto"
    Me.Label33.TextAlign = System.Drawing.ContentAlignment.TopRight
    '
    'txtVol_17
    '
    Me.txtVol_17.AcceptsReturn = True
    Me.txtVol_17.BackColor = System.Drawing.SystemColors.Window
    Me.txtVol_17.Cursor = System.Windows.Forms.Cursors.IBeam
    Me.txtVol_17.ForeColor = System.Drawing.SystemColors.WindowText
    Me.txtVol_17.Location = New System.Drawing.Point(66, 112)
    Me.txtVol_17.MaxLength = 0
    Me.txtVol_17.Name = "txtVol_17"
    Me.txtVol_17.RightToLeft = System.Windows.Forms.RightToLeft.No
    Me.txtVol_17.Size = New System.Drawing.Size(100, 20)
    Me.txtVol_17.TabIndex = 47
    Me.txtVol_17.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
    '
    'Label34
    '
    Me.Label34.AutoSize = True
    Me.Label34.BackColor = System.Drawing.Color.Transparent
    Me.Label34.Cursor = System.Windows.Forms.Cursors.Default
    Me.Label34.ForeColor = System.Drawing.SystemColors.ControlText
    Me.Label34.Location = New System.Drawing.Point(21, 115)
    Me.Label34.Name = "Label34"
    Me.Label34.RightToLeft = System.Windows.Forms.RightToLeft.No
    Me.Label34.Size = New System.Drawing.Size(43, 13)
    Me.Label34.TabIndex = 48
    Me.Label34.Text = "Febrero"
    Me.Label34.TextAlign = System.Drawing.ContentAlignment.TopRight
    '
    'txtVol_22
    '
    Me.txtVol_22.AcceptsReturn = True
    Me.txtVol_22.BackColor = System.Drawing.SystemColors.Window
    Me.txtVol_22.Cursor = System.Windows.Forms.Cursors.IBeam
    Me.txtVol_22.ForeColor = System.Drawing.SystemColors.WindowText
    Me.txtVol_22.Location = New System.Drawing.Point(66, 236)
    Me.txtVol_22.MaxLength = 0
    Me.txtVol_22.Name = "txtVol_22"
    Me.txtVol_22.RightToLeft = System.Windows.Forms.RightToLeft.No
    Me.txtVol_22.Size = New System.Drawing.Size(100, 20)
    Me.txtVol_22.TabIndex = 52
    Me.txtVol_22.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
    '
    'Label35
    '
    Me.Label35.AutoSize = True
    Me.Label35.BackColor = System.Drawing.Color.Transparent
    Me.Label35.Cursor = System.Windows.Forms.Cursors.Default
    Me.Label35.ForeColor = System.Drawing.SystemColors.ControlText
    Me.Label35.Location = New System.Drawing.Point(36, 239)
    Me.Label35.Name = "Label35"
    Me.Label35.RightToLeft = System.Windows.Forms.RightToLeft.No
    Me.Label35.Size = New System.Drawing.Size(28, 13)
    Me.Label35.TabIndex = 46
    Me.Label35.Text = "Julio"
    Me.Label35.TextAlign = System.Drawing.ContentAlignment.TopRight
    '
    'txtVol_16
    '
    Me.txtVol_16.AcceptsReturn = True
    Me.txtVol_16.BackColor = System.Drawing.SystemColors.Window
    Me.txtVol_16.Cursor = System.Windows.Forms.Cursors.IBeam
    Me.txtVol_16.ForeColor = System.Drawing.SystemColors.WindowText
    Me.txtVol_16.Location = New System.Drawing.Point(66, 88)
    Me.txtVol_16.MaxLength = 0
    Me.txtVol_16.Name = "txtVol_16"
    Me.txtVol_16.RightToLeft = System.Windows.Forms.RightToLeft.No
    Me.txtVol_16.Size = New System.Drawing.Size(100, 20)
    Me.txtVol_16.TabIndex = 46
    Me.txtVol_16.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
    '
    'Label36
    '
    Me.Label36.AutoSize = True
    Me.Label36.BackColor = System.Drawing.Color.Transparent
    Me.Label36.Cursor = System.Windows.Forms.Cursors.Default
    Me.Label36.ForeColor = System.Drawing.SystemColors.ControlText
    Me.Label36.Location = New System.Drawing.Point(28, 91)
    Me.Label36.Name = "Label36"
    Me.Label36.RightToLeft = System.Windows.Forms.RightToLeft.No
    Me.Label36.Size = New System.Drawing.Size(35, 13)
    Me.Label36.TabIndex = 44
    Me.Label36.Text = "Enero"
    Me.Label36.TextAlign = System.Drawing.ContentAlignment.TopRight
    '
    'txtVol_21
    '
    Me.txtVol_21.AcceptsReturn = True
    Me.txtVol_21.BackColor = System.Drawing.SystemColors.Window
    Me.txtVol_21.Cursor = System.Windows.Forms.Cursors.IBeam
    Me.txtVol_21.ForeColor = System.Drawing.SystemColors.WindowText
    Me.txtVol_21.Location = New System.Drawing.Point(66, 211)
    Me.txtVol_21.MaxLength = 0
    Me.txtVol_21.Name = "txtVol_21"
    Me.txtVol_21.RightToLeft = System.Windows.Forms.RightToLeft.No
    Me.txtVol_21.Size = New System.Drawing.Size(100, 20)
    Me.txtVol_21.TabIndex = 51
    Me.txtVol_21.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
    '
    'Label37
    '
    Me.Label37.AutoSize = True
    Me.Label37.BackColor = System.Drawing.Color.Transparent
    Me.Label37.Cursor = System.Windows.Forms.Cursors.Default
    Me.Label37.ForeColor = System.Drawing.SystemColors.ControlText
    Me.Label37.Location = New System.Drawing.Point(33, 214)
    Me.Label37.Name = "Label37"
    Me.Label37.RightToLeft = System.Windows.Forms.RightToLeft.No
    Me.Label37.Size = New System.Drawing.Size(32, 13)
    Me.Label37.TabIndex = 42
    Me.Label37.Text = "Junio"
    Me.Label37.TextAlign = System.Drawing.ContentAlignment.TopRight
    '
    'txtVol_15
    '
    Me.txtVol_15.AcceptsReturn = True
    Me.txtVol_15.BackColor = System.Drawing.SystemColors.Window
    Me.txtVol_15.Cursor = System.Windows.Forms.Cursors.IBeam
    Me.txtVol_15.ForeColor = System.Drawing.SystemColors.WindowText
    Me.txtVol_15.Location = New System.Drawing.Point(66, 64)
    Me.txtVol_15.MaxLength = 0
    Me.txtVol_15.Name = "txtVol_15"
    Me.txtVol_15.RightToLeft = System.Windows.Forms.RightToLeft.No
    Me.txtVol_15.Size = New System.Drawing.Size(100, 20)
    Me.txtVol_15.TabIndex = 45
    Me.txtVol_15.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
    '
    'Label38
    '
    Me.Label38.AutoSize = True
    Me.Label38.BackColor = System.Drawing.Color.Transparent
    Me.Label38.Cursor = System.Windows.Forms.Cursors.Default
    Me.Label38.ForeColor = System.Drawing.SystemColors.ControlText
    Me.Label38.Location = New System.Drawing.Point(11, 67)
    Me.Label38.Name = "Label38"
    Me.Label38.RightToLeft = System.Windows.Forms.RightToLeft.No
    Me.Label38.Size = New System.Drawing.Size(54, 13)
    Me.Label38.TabIndex = 40
    Me.Label38.Text = "Diciembre"
    Me.Label38.TextAlign = System.Drawing.ContentAlignment.TopRight
    '
    'txtVol_20
    '
    Me.txtVol_20.AcceptsReturn = True
    Me.txtVol_20.BackColor = System.Drawing.SystemColors.Window
    Me.txtVol_20.Cursor = System.Windows.Forms.Cursors.IBeam
    Me.txtVol_20.ForeColor = System.Drawing.SystemColors.WindowText
    Me.txtVol_20.Location = New System.Drawing.Point(66, 186)
    Me.txtVol_20.MaxLength = 0
    Me.txtVol_20.Name = "txtVol_20"
    Me.txtVol_20.RightToLeft = System.Windows.Forms.RightToLeft.No
    Me.txtVol_20.Size = New System.Drawing.Size(100, 20)
    Me.txtVol_20.TabIndex = 50
    Me.txtVol_20.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
    '
    'Label39
    '
    Me.Label39.AutoSize = True
    Me.Label39.BackColor = System.Drawing.Color.Transparent
    Me.Label39.Cursor = System.Windows.Forms.Cursors.Default
    Me.Label39.ForeColor = System.Drawing.SystemColors.ControlText
    Me.Label39.Location = New System.Drawing.Point(32, 189)
    Me.Label39.Name = "Label39"
    Me.Label39.RightToLeft = System.Windows.Forms.RightToLeft.No
    Me.Label39.Size = New System.Drawing.Size(33, 13)
    Me.Label39.TabIndex = 38
    Me.Label39.Text = "Mayo"
    Me.Label39.TextAlign = System.Drawing.ContentAlignment.TopRight
    '
    'txtVol_14
    '
    Me.txtVol_14.AcceptsReturn = True
    Me.txtVol_14.BackColor = System.Drawing.SystemColors.Window
    Me.txtVol_14.Cursor = System.Windows.Forms.Cursors.IBeam
    Me.txtVol_14.ForeColor = System.Drawing.SystemColors.WindowText
    Me.txtVol_14.Location = New System.Drawing.Point(66, 40)
    Me.txtVol_14.MaxLength = 0
    Me.txtVol_14.Name = "txtVol_14"
    Me.txtVol_14.RightToLeft = System.Windows.Forms.RightToLeft.No
    Me.txtVol_14.Size = New System.Drawing.Size(100, 20)
    Me.txtVol_14.TabIndex = 44
    Me.txtVol_14.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
    '
    'Label40
    '
    Me.Label40.AutoSize = True
    Me.Label40.BackColor = System.Drawing.Color.Transparent
    Me.Label40.Cursor = System.Windows.Forms.Cursors.Default
    Me.Label40.ForeColor = System.Drawing.SystemColors.ControlText
    Me.Label40.Location = New System.Drawing.Point(7, 43)
    Me.Label40.Name = "Label40"
    Me.Label40.RightToLeft = System.Windows.Forms.RightToLeft.No
    Me.Label40.Size = New System.Drawing.Size(58, 13)
    Me.Label40.TabIndex = 36
    Me.Label40.Text = "Noviembre"
    Me.Label40.TextAlign = System.Drawing.ContentAlignment.TopRight
    '
    'txtVol_19
    '
    Me.txtVol_19.AcceptsReturn = True
    Me.txtVol_19.BackColor = System.Drawing.SystemColors.Window
    Me.txtVol_19.Cursor = System.Windows.Forms.Cursors.IBeam
    Me.txtVol_19.ForeColor = System.Drawing.SystemColors.WindowText
    Me.txtVol_19.Location = New System.Drawing.Point(66, 161)
    Me.txtVol_19.MaxLength = 0
    Me.txtVol_19.Name = "txtVol_19"
    Me.txtVol_19.RightToLeft = System.Windows.Forms.RightToLeft.No
    Me.txtVol_19.Size = New System.Drawing.Size(100, 20)
    Me.txtVol_19.TabIndex = 49
    Me.txtVol_19.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
    '
    'Label41
    '
    Me.Label41.AutoSize = True
    Me.Label41.BackColor = System.Drawing.Color.Transparent
    Me.Label41.Cursor = System.Windows.Forms.Cursors.Default
    Me.Label41.ForeColor = System.Drawing.SystemColors.ControlText
    Me.Label41.Location = New System.Drawing.Point(37, 164)
    Me.Label41.Name = "Label41"
    Me.Label41.RightToLeft = System.Windows.Forms.RightToLeft.No
    Me.Label41.Size = New System.Drawing.Size(27, 13)
    Me.Label41.TabIndex = 34
    Me.Label41.Text = "Abril"
    Me.Label41.TextAlign = System.Drawing.ContentAlignment.TopRight
    '
    'txtVol_13
    '
    Me.txtVol_13.AcceptsReturn = True
    Me.txtVol_13.BackColor = System.Drawing.SystemColors.Window
    Me.txtVol_13.Cursor = System.Windows.Forms.Cursors.IBeam
    Me.txtVol_13.ForeColor = System.Drawing.SystemColors.WindowText
    Me.txtVol_13.Location = New System.Drawing.Point(66, 16)
    Me.txtVol_13.MaxLength = 0
    Me.txtVol_13.Name = "txtVol_13"
    Me.txtVol_13.RightToLeft = System.Windows.Forms.RightToLeft.No
    Me.txtVol_13.Size = New System.Drawing.Size(100, 20)
    Me.txtVol_13.TabIndex = 43
    Me.txtVol_13.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
    '
    'Label42
    '
    Me.Label42.AutoSize = True
    Me.Label42.BackColor = System.Drawing.Color.Transparent
    Me.Label42.Cursor = System.Windows.Forms.Cursors.Default
    Me.Label42.ForeColor = System.Drawing.SystemColors.ControlText
    Me.Label42.Location = New System.Drawing.Point(19, 19)
    Me.Label42.Name = "Label42"
    Me.Label42.RightToLeft = System.Windows.Forms.RightToLeft.No
    Me.Label42.Size = New System.Drawing.Size(45, 13)
    Me.Label42.TabIndex = 32
    Me.Label42.Text = "Octubre"
    Me.Label42.TextAlign = System.Drawing.ContentAlignment.TopRight
    '
    'GroupBox3
    '
    Me.GroupBox3.Controls.Add(Me.txtVol_12)
    Me.GroupBox3.Controls.Add(Me.Label19)
    Me.GroupBox3.Controls.Add(Me.txtVol_6)
    Me.GroupBox3.Controls.Add(Me.Label20)
    Me.GroupBox3.Controls.Add(Me.txtVol_11)
    Me.GroupBox3.Controls.Add(Me.Label21)
    Me.GroupBox3.Controls.Add(Me.txtVol_5)
    Me.GroupBox3.Controls.Add(Me.Label22)
    Me.GroupBox3.Controls.Add(Me.txtVol_10)
    Me.GroupBox3.Controls.Add(Me.Label23)
    Me.GroupBox3.Controls.Add(Me.txtVol_4)
    Me.GroupBox3.Controls.Add(Me.Label24)
    Me.GroupBox3.Controls.Add(Me.txtVol_9)
    Me.GroupBox3.Controls.Add(Me.Label25)
    Me.GroupBox3.Controls.Add(Me.txtVol_3)
    Me.GroupBox3.Controls.Add(Me.Label26)
    Me.GroupBox3.Controls.Add(Me.txtVol_8)
    Me.GroupBox3.Controls.Add(Me.Label27)
    Me.GroupBox3.Controls.Add(Me.txtVol_2)
    Me.GroupBox3.Controls.Add(Me.Label28)
    Me.GroupBox3.Controls.Add(Me.txtVol_7)
    Me.GroupBox3.Controls.Add(Me.Label29)
    Me.GroupBox3.Controls.Add(Me.txtVol_1)
    Me.GroupBox3.Controls.Add(Me.Label30)
    Me.GroupBox3.Location = New System.Drawing.Point(3, 2)
    Me.GroupBox3.Name = "GroupBox3"
    Me.GroupBox3.Size = New System.Drawing.Size(175, 312)
    Me.GroupBox3.TabIndex = 42
    Me.GroupBox3.TabStop = False
    Me.GroupBox3.Text = "Volumen máx. permitido (hm3)"
    '
    'txtVol_12
    '
    Me.txtVol_12.AcceptsReturn = True
    Me.txtVol_12.BackColor = System.Drawing.SystemColors.Window
    Me.txtVol_12.Cursor = System.Windows.Forms.Cursors.IBeam
    Me.txtVol_12.ForeColor = System.Drawing.SystemColors.WindowText
    Me.txtVol_12.Location = New System.Drawing.Point(66, 286)
    Me.txtVol_12.MaxLength = 0
    Me.txtVol_12.Name = "txtVol_12"
    Me.txtVol_12.RightToLeft = System.Windows.Forms.RightToLeft.No
    Me.txtVol_12.Size = New System.Drawing.Size(100, 20)
    Me.txtVol_12.TabIndex = 42
    Me.txtVol_12.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
    '
    'Label19
    '
    Me.Label19.AutoSize = True
    Me.Label19.BackColor = System.Drawing.Color.Transparent
    Me.Label19.Cursor = System.Windows.Forms.Cursors.Default
    Me.Label19.ForeColor = System.Drawing.SystemColors.ControlText
    Me.Label19.Location = New System.Drawing.Point(5, 289)
    Me.Label19.Name = "Label19"
    Me.Label19.RightToLeft = System.Windows.Forms.RightToLeft.No
    Me.Label19.Size = New System.Drawing.Size(60, 13)
    Me.Label19.TabIndex = 54
    Me.Label19.Text = "Septiembre"
    Me.Label19.TextAlign = System.Drawing.ContentAlignment.TopRight
    '
    'txtVol_6
    '
    Me.txtVol_6.AcceptsReturn = True
    Me.txtVol_6.BackColor = System.Drawing.SystemColors.Window
    Me.txtVol_6.Cursor = System.Windows.Forms.Cursors.IBeam
    Me.txtVol_6.ForeColor = System.Drawing.SystemColors.WindowText
    Me.txtVol_6.Location = New System.Drawing.Point(66, 136)
    Me.txtVol_6.MaxLength = 0
    Me.txtVol_6.Name = "txtVol_6"
    Me.txtVol_6.RightToLeft = System.Windows.Forms.RightToLeft.No
    Me.txtVol_6.Size = New System.Drawing.Size(100, 20)
    Me.txtVol_6.TabIndex = 36
    Me.txtVol_6.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
    '
    'Label20
    '
    Me.Label20.AutoSize = True
    Me.Label20.BackColor = System.Drawing.Color.Transparent
    Me.Label20.Cursor = System.Windows.Forms.Cursors.Default
    Me.Label20.ForeColor = System.Drawing.SystemColors.ControlText
    Me.Label20.Location = New System.Drawing.Point(28, 139)
    Me.Label20.Name = "Label20"
    Me.Label20.RightToLeft = System.Windows.Forms.RightToLeft.No
    Me.Label20.Size = New System.Drawing.Size(36, 13)
    Me.Label20.TabIndex = 52
    Me.Label20.Text = "Marzo"
    Me.Label20.TextAlign = System.Drawing.ContentAlignment.TopRight
    '
    'txtVol_11
    '
    Me.txtVol_11.AcceptsReturn = True
    Me.txtVol_11.BackColor = System.Drawing.SystemColors.Window
    Me.txtVol_11.Cursor = System.Windows.Forms.Cursors.IBeam
    Me.txtVol_11.ForeColor = System.Drawing.SystemColors.WindowText
    Me.txtVol_11.Location = New System.Drawing.Point(66, 261)
    Me.txtVol_11.MaxLength = 0
    Me.txtVol_11.Name = "txtVol_11"
    Me.txtVol_11.RightToLeft = System.Windows.Forms.RightToLeft.No
    Me.txtVol_11.Size = New System.Drawing.Size(100, 20)
    Me.txtVol_11.TabIndex = 41
    Me.txtVol_11.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
    '
    'Label21
    '
    Me.Label21.AutoSize = True
    Me.Label21.BackColor = System.Drawing.Color.Transparent
    Me.Label21.Cursor = System.Windows.Forms.Cursors.Default
    Me.Label21.ForeColor = System.Drawing.SystemColors.ControlText
    Me.Label21.Location = New System.Drawing.Point(25, 264)
    Me.Label21.Name = "Label21"
    Me.Label21.RightToLeft = System.Windows.Forms.RightToLeft.No
    Me.Label21.Size = New System.Drawing.Size(40, 13)
    Me.Label21.TabIndex = 50
    Me.Label21.Text = "Agosto"
    Me.Label21.TextAlign = System.Drawing.ContentAlignment.TopRight
    '
    'txtVol_5
    '
    Me.txtVol_5.AcceptsReturn = True
    Me.txtVol_5.BackColor = System.Drawing.SystemColors.Window
    Me.txtVol_5.Cursor = System.Windows.Forms.Cursors.IBeam
    Me.txtVol_5.ForeColor = System.Drawing.SystemColors.WindowText
    Me.txtVol_5.Location = New System.Drawing.Point(66, 112)
    Me.txtVol_5.MaxLength = 0
    Me.txtVol_5.Name = "txtVol_5"
    Me.txtVol_5.RightToLeft = System.Windows.Forms.RightToLeft.No
    Me.txtVol_5.Size = New System.Drawing.Size(100, 20)
    Me.txtVol_5.TabIndex = 35
    Me.txtVol_5.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
    '
    'Label22
    '
    Me.Label22.AutoSize = True
    Me.Label22.BackColor = System.Drawing.Color.Transparent
    Me.Label22.Cursor = System.Windows.Forms.Cursors.Default
    Me.Label22.ForeColor = System.Drawing.SystemColors.ControlText
    Me.Label22.Location = New System.Drawing.Point(21, 115)
    Me.Label22.Name = "Label22"
    Me.Label22.RightToLeft = System.Windows.Forms.RightToLeft.No
    Me.Label22.Size = New System.Drawing.Size(43, 13)
    Me.Label22.TabIndex = 48
    Me.Label22.Text = "Febrero"
    Me.Label22.TextAlign = System.Drawing.ContentAlignment.TopRight
    '
    'txtVol_10
    '
    Me.txtVol_10.AcceptsReturn = True
    Me.txtVol_10.BackColor = System.Drawing.SystemColors.Window
    Me.txtVol_10.Cursor = System.Windows.Forms.Cursors.IBeam
    Me.txtVol_10.ForeColor = System.Drawing.SystemColors.WindowText
    Me.txtVol_10.Location = New System.Drawing.Point(66, 236)
    Me.txtVol_10.MaxLength = 0
    Me.txtVol_10.Name = "txtVol_10"
    Me.txtVol_10.RightToLeft = System.Windows.Forms.RightToLeft.No
    Me.txtVol_10.Size = New System.Drawing.Size(100, 20)
    Me.txtVol_10.TabIndex = 40
    Me.txtVol_10.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
    '
    'Label23
    '
    Me.Label23.AutoSize = True
    Me.Label23.BackColor = System.Drawing.Color.Transparent
    Me.Label23.Cursor = System.Windows.Forms.Cursors.Default
    Me.Label23.ForeColor = System.Drawing.SystemColors.ControlText
    Me.Label23.Location = New System.Drawing.Point(36, 239)
    Me.Label23.Name = "Label23"
    Me.Label23.RightToLeft = System.Windows.Forms.RightToLeft.No
    Me.Label23.Size = New System.Drawing.Size(28, 13)
    Me.Label23.TabIndex = 46
    Me.Label23.Text = "Julio"
    Me.Label23.TextAlign = System.Drawing.ContentAlignment.TopRight
    '
    'txtVol_4
    '
    Me.txtVol_4.AcceptsReturn = True
    Me.txtVol_4.BackColor = System.Drawing.SystemColors.Window
    Me.txtVol_4.Cursor = System.Windows.Forms.Cursors.IBeam
    Me.txtVol_4.ForeColor = System.Drawing.SystemColors.WindowText
    Me.txtVol_4.Location = New System.Drawing.Point(66, 88)
    Me.txtVol_4.MaxLength = 0
    Me.txtVol_4.Name = "txtVol_4"
    Me.txtVol_4.RightToLeft = System.Windows.Forms.RightToLeft.No
    Me.txtVol_4.Size = New System.Drawing.Size(100, 20)
    Me.txtVol_4.TabIndex = 34
    Me.txtVol_4.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
    '
    'Label24
    '
    Me.Label24.AutoSize = True
    Me.Label24.BackColor = System.Drawing.Color.Transparent
    Me.Label24.Cursor = System.Windows.Forms.Cursors.Default
    Me.Label24.ForeColor = System.Drawing.SystemColors.ControlText
    Me.Label24.Location = New System.Drawing.Point(28, 91)
    Me.Label24.Name = "Label24"
    Me.Label24.RightToLeft = System.Windows.Forms.RightToLeft.No
    Me.Label24.Size = New System.Drawing.Size(35, 13)
    Me.Label24.TabIndex = 44
    Me.Label24.Text = "Enero"
    Me.Label24.TextAlign = System.Drawing.ContentAlignment.TopRight
    '
    'txtVol_9
    '
    Me.txtVol_9.AcceptsReturn = True
    Me.txtVol_9.BackColor = System.Drawing.SystemColors.Window
    Me.txtVol_9.Cursor = System.Windows.Forms.Cursors.IBeam
    Me.txtVol_9.ForeColor = System.Drawing.SystemColors.WindowText
    Me.txtVol_9.Location = New System.Drawing.Point(66, 211)
    Me.txtVol_9.MaxLength = 0
    Me.txtVol_9.Name = "txtVol_9"
    Me.txtVol_9.RightToLeft = System.Windows.Forms.RightToLeft.No
    Me.txtVol_9.Size = New System.Drawing.Size(100, 20)
    Me.txtVol_9.TabIndex = 39
    Me.txtVol_9.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
    '
    'Label25
    '
    Me.Label25.AutoSize = True
    Me.Label25.BackColor = System.Drawing.Color.Transparent
    Me.Label25.Cursor = System.Windows.Forms.Cursors.Default
    Me.Label25.ForeColor = System.Drawing.SystemColors.ControlText
    Me.Label25.Location = New System.Drawing.Point(33, 214)
    Me.Label25.Name = "Label25"
    Me.Label25.RightToLeft = System.Windows.Forms.RightToLeft.No
    Me.Label25.Size = New System.Drawing.Size(32, 13)
    Me.Label25.TabIndex = 42
    Me.Label25.Text = "Junio"
    Me.Label25.TextAlign = System.Drawing.ContentAlignment.TopRight
    '
    'txtVol_3
    '
    Me.txtVol_3.AcceptsReturn = True
    Me.txtVol_3.BackColor = System.Drawing.SystemColors.Window
    Me.txtVol_3.Cursor = System.Windows.Forms.Cursors.IBeam
    Me.txtVol_3.ForeColor = System.Drawing.SystemColors.WindowText
    Me.txtVol_3.Location = New System.Drawing.Point(66, 64)
    Me.txtVol_3.MaxLength = 0
    Me.txtVol_3.Name = "txtVol_3"
    Me.txtVol_3.RightToLeft = System.Windows.Forms.RightToLeft.No
    Me.txtVol_3.Size = New System.Drawing.Size(100, 20)
    Me.txtVol_3.TabIndex = 33
    Me.txtVol_3.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
    '
    'Label26
    '
    Me.Label26.AutoSize = True
    Me.Label26.BackColor = System.Drawing.Color.Transparent
    Me.Label26.Cursor = System.Windows.Forms.Cursors.Default
    Me.Label26.ForeColor = System.Drawing.SystemColors.ControlText
    Me.Label26.Location = New System.Drawing.Point(11, 67)
    Me.Label26.Name = "Label26"
    Me.Label26.RightToLeft = System.Windows.Forms.RightToLeft.No
    Me.Label26.Size = New System.Drawing.Size(54, 13)
    Me.Label26.TabIndex = 40
    Me.Label26.Text = "Diciembre"
    Me.Label26.TextAlign = System.Drawing.ContentAlignment.TopRight
    '
    'txtVol_8
    '
    Me.txtVol_8.AcceptsReturn = True
    Me.txtVol_8.BackColor = System.Drawing.SystemColors.Window
    Me.txtVol_8.Cursor = System.Windows.Forms.Cursors.IBeam
    Me.txtVol_8.ForeColor = System.Drawing.SystemColors.WindowText
    Me.txtVol_8.Location = New System.Drawing.Point(66, 186)
    Me.txtVol_8.MaxLength = 0
    Me.txtVol_8.Name = "txtVol_8"
    Me.txtVol_8.RightToLeft = System.Windows.Forms.RightToLeft.No
    Me.txtVol_8.Size = New System.Drawing.Size(100, 20)
    Me.txtVol_8.TabIndex = 38
    Me.txtVol_8.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
    '
    'Label27
    '
    Me.Label27.AutoSize = True
    Me.Label27.BackColor = System.Drawing.Color.Transparent
    Me.Label27.Cursor = System.Windows.Forms.Cursors.Default
    Me.Label27.ForeColor = System.Drawing.SystemColors.ControlText
    Me.Label27.Location = New System.Drawing.Point(32, 189)
    Me.Label27.Name = "Label27"
    Me.Label27.RightToLeft = System.Windows.Forms.RightToLeft.No
    Me.Label27.Size = New System.Drawing.Size(33, 13)
    Me.Label27.TabIndex = 38
    Me.Label27.Text = "Mayo"
    Me.Label27.TextAlign = System.Drawing.ContentAlignment.TopRight
    '
    'txtVol_2
    '
    Me.txtVol_2.AcceptsReturn = True
    Me.txtVol_2.BackColor = System.Drawing.SystemColors.Window
    Me.txtVol_2.Cursor = System.Windows.Forms.Cursors.IBeam
    Me.txtVol_2.ForeColor = System.Drawing.SystemColors.WindowText
    Me.txtVol_2.Location = New System.Drawing.Point(66, 40)
    Me.txtVol_2.MaxLength = 0
    Me.txtVol_2.Name = "txtVol_2"
    Me.txtVol_2.RightToLeft = System.Windows.Forms.RightToLeft.No
    Me.txtVol_2.Size = New System.Drawing.Size(100, 20)
    Me.txtVol_2.TabIndex = 32
    Me.txtVol_2.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
    '
    'Label28
    '
    Me.Label28.AutoSize = True
    Me.Label28.BackColor = System.Drawing.Color.Transparent
    Me.Label28.Cursor = System.Windows.Forms.Cursors.Default
    Me.Label28.ForeColor = System.Drawing.SystemColors.ControlText
    Me.Label28.Location = New System.Drawing.Point(7, 43)
    Me.Label28.Name = "Label28"
    Me.Label28.RightToLeft = System.Windows.Forms.RightToLeft.No
    Me.Label28.Size = New System.Drawing.Size(58, 13)
    Me.Label28.TabIndex = 36
    Me.Label28.Text = "Noviembre"
    Me.Label28.TextAlign = System.Drawing.ContentAlignment.TopRight
    '
    'txtVol_7
    '
    Me.txtVol_7.AcceptsReturn = True
    Me.txtVol_7.BackColor = System.Drawing.SystemColors.Window
    Me.txtVol_7.Cursor = System.Windows.Forms.Cursors.IBeam
    Me.txtVol_7.ForeColor = System.Drawing.SystemColors.WindowText
    Me.txtVol_7.Location = New System.Drawing.Point(66, 161)
    Me.txtVol_7.MaxLength = 0
    Me.txtVol_7.Name = "txtVol_7"
    Me.txtVol_7.RightToLeft = System.Windows.Forms.RightToLeft.No
    Me.txtVol_7.Size = New System.Drawing.Size(100, 20)
    Me.txtVol_7.TabIndex = 37
    Me.txtVol_7.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
    '
    'Label29
    '
    Me.Label29.AutoSize = True
    Me.Label29.BackColor = System.Drawing.Color.Transparent
    Me.Label29.Cursor = System.Windows.Forms.Cursors.Default
    Me.Label29.ForeColor = System.Drawing.SystemColors.ControlText
    Me.Label29.Location = New System.Drawing.Point(37, 164)
    Me.Label29.Name = "Label29"
    Me.Label29.RightToLeft = System.Windows.Forms.RightToLeft.No
    Me.Label29.Size = New System.Drawing.Size(27, 13)
    Me.Label29.TabIndex = 34
    Me.Label29.Text = "Abril"
    Me.Label29.TextAlign = System.Drawing.ContentAlignment.TopRight
    '
    'txtVol_1
    '
    Me.txtVol_1.AcceptsReturn = True
    Me.txtVol_1.BackColor = System.Drawing.SystemColors.Window
    Me.txtVol_1.Cursor = System.Windows.Forms.Cursors.IBeam
    Me.txtVol_1.ForeColor = System.Drawing.SystemColors.WindowText
    Me.txtVol_1.Location = New System.Drawing.Point(66, 16)
    Me.txtVol_1.MaxLength = 0
    Me.txtVol_1.Name = "txtVol_1"
    Me.txtVol_1.RightToLeft = System.Windows.Forms.RightToLeft.No
    Me.txtVol_1.Size = New System.Drawing.Size(100, 20)
    Me.txtVol_1.TabIndex = 31
    Me.txtVol_1.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
    '
    'Label30
    '
    Me.Label30.AutoSize = True
    Me.Label30.BackColor = System.Drawing.Color.Transparent
    Me.Label30.Cursor = System.Windows.Forms.Cursors.Default
    Me.Label30.ForeColor = System.Drawing.SystemColors.ControlText
    Me.Label30.Location = New System.Drawing.Point(19, 19)
    Me.Label30.Name = "Label30"
    Me.Label30.RightToLeft = System.Windows.Forms.RightToLeft.No
    Me.Label30.Size = New System.Drawing.Size(45, 13)
    Me.Label30.TabIndex = 32
    Me.Label30.Text = "Octubre"
    Me.Label30.TextAlign = System.Drawing.ContentAlignment.TopRight
    '
    'TabPage3
    '
    Me.TabPage3.Controls.Add(Me.DataGrid1)
    Me.TabPage3.Location = New System.Drawing.Point(4, 22)
    Me.TabPage3.Name = "TabPage3"
    Me.TabPage3.Size = New System.Drawing.Size(536, 515)
    Me.TabPage3.TabIndex = 2
    Me.TabPage3.Text = "Aportaciones"
    Me.TabPage3.UseVisualStyleBackColor = True
    '
    'DataGrid1
    '
    Me.DataGrid1.AllowColResize = False
    Me.DataGrid1.AllowNew = True
    Me.DataGrid1.AllowRowResize = False
    Me.DataGrid1.AllowSelect = False
    Me.DataGrid1.DataMember = ""
    Me.DataGrid1.Dock = System.Windows.Forms.DockStyle.Fill
    Me.DataGrid1.FilasFijas = 0
    Me.DataGrid1.HeaderFont = New System.Drawing.Font("Times New Roman", 16.90039!)
    Me.DataGrid1.HeaderForeColor = System.Drawing.SystemColors.ControlText
    Me.DataGrid1.Location = New System.Drawing.Point(0, 0)
    Me.DataGrid1.MultiSelect = False
    Me.DataGrid1.Name = "DataGrid1"
    Me.DataGrid1.NumFilasTitulo = 2
    Me.DataGrid1.Size = New System.Drawing.Size(536, 515)
    Me.DataGrid1.TabIndex = 3
    Me.DataGrid1.TablaEx = Nothing
    Me.DataGrid1.Titulo_Color1 = System.Drawing.Color.Silver
    Me.DataGrid1.Titulo_Color2 = System.Drawing.SystemColors.Control
    Me.DataGrid1.Titulo_ColorSel = System.Drawing.Color.AntiqueWhite
    Me.DataGrid1.Titulo_Relleno = funGDI.funRelleno.tipoGradiente.Metal1
    '
    'TabPage4
    '
    Me.TabPage4.Controls.Add(Me.TabControl2)
    Me.TabPage4.Location = New System.Drawing.Point(4, 22)
    Me.TabPage4.Name = "TabPage4"
    Me.TabPage4.Size = New System.Drawing.Size(536, 515)
    Me.TabPage4.TabIndex = 3
    Me.TabPage4.Text = sTab5
    Me.TabPage4.UseVisualStyleBackColor = True
    '
    'TabControl2
    '
    Me.TabControl2.Controls.Add(Me.tbPagina_11)
    Me.TabControl2.Controls.Add(Me.tbPagina_12)
    Me.TabControl2.Controls.Add(Me.tbPagina_13)
    Me.TabControl2.Dock = System.Windows.Forms.DockStyle.Fill
    Me.TabControl2.Location = New System.Drawing.Point(0, 0)
    Me.TabControl2.Name = "TabControl2"
    Me.TabControl2.SelectedIndex = 0
    Me.TabControl2.Size = New System.Drawing.Size(536, 515)
    Me.TabControl2.TabIndex = 1
    '
    'tbPagina_11
    '
    Me.tbPagina_11.Controls.Add(Me.CtlDataGrid1)
    Me.tbPagina_11.Location = New System.Drawing.Point(4, 22)
    Me.tbPagina_11.Name = "tbPagina_11"
    Me.tbPagina_11.Padding = New System.Windows.Forms.Padding(3)
    Me.tbPagina_11.Size = New System.Drawing.Size(528, 489)
    Me.tbPagina_11.TabIndex = 0
    Me.tbPagina_11.Text = "Global"
    Me.tbPagina_11.UseVisualStyleBackColor = True
    '
    'CtlDataGrid1
    '
    Me.CtlDataGrid1.AllowColResize = False
    Me.CtlDataGrid1.AllowNew = True
    Me.CtlDataGrid1.AllowRowResize = False
    Me.CtlDataGrid1.AllowSelect = False
    Me.CtlDataGrid1.DataMember = ""
    Me.CtlDataGrid1.Dock = System.Windows.Forms.DockStyle.Fill
    Me.CtlDataGrid1.FilasFijas = 0
    Me.CtlDataGrid1.HeaderFont = New System.Drawing.Font("Times New Roman", 16.90039!)
    Me.CtlDataGrid1.HeaderForeColor = System.Drawing.SystemColors.ControlText
    Me.CtlDataGrid1.Location = New System.Drawing.Point(3, 3)
    Me.CtlDataGrid1.MultiSelect = False
    Me.CtlDataGrid1.Name = "CtlDataGrid1"
    Me.CtlDataGrid1.NumFilasTitulo = 2
    Me.CtlDataGrid1.Size = New System.Drawing.Size(522, 483)
    Me.CtlDataGrid1.TabIndex = 0
    Me.CtlDataGrid1.TablaEx = Nothing
    Me.CtlDataGrid1.Titulo_Color1 = System.Drawing.Color.Silver
    Me.CtlDataGrid1.Titulo_Color2 = System.Drawing.SystemColors.Control
    Me.CtlDataGrid1.Titulo_ColorSel = System.Drawing.Color.AntiqueWhite
    Me.CtlDataGrid1.Titulo_Relleno = funGDI.funRelleno.tipoGradiente.Metal1
    '
    'tbPagina_12
    '
    Me.tbPagina_12.Controls.Add(Me.CtlDataGrid2)
    Me.tbPagina_12.Location = New System.Drawing.Point(4, 22)
    Me.tbPagina_12.Name = "tbPagina_12"
    Me.tbPagina_12.Padding = New System.Windows.Forms.Padding(3)
    Me.tbPagina_12.Size = New System.Drawing.Size(528, 489)
    Me.tbPagina_12.TabIndex = 1
    Me.tbPagina_12.Text = "Anual"
    Me.tbPagina_12.UseVisualStyleBackColor = True
    '
    'CtlDataGrid2
    '
    Me.CtlDataGrid2.AllowColResize = False
    Me.CtlDataGrid2.AllowNew = True
    Me.CtlDataGrid2.AllowRowResize = False
    Me.CtlDataGrid2.AllowSelect = False
    Me.CtlDataGrid2.DataMember = ""
    Me.CtlDataGrid2.Dock = System.Windows.Forms.DockStyle.Fill
    Me.CtlDataGrid2.FilasFijas = 0
    Me.CtlDataGrid2.HeaderFont = New System.Drawing.Font("Times New Roman", 16.90039!)
    Me.CtlDataGrid2.HeaderForeColor = System.Drawing.SystemColors.ControlText
    Me.CtlDataGrid2.Location = New System.Drawing.Point(3, 3)
    Me.CtlDataGrid2.MultiSelect = False
    Me.CtlDataGrid2.Name = "CtlDataGrid2"
    Me.CtlDataGrid2.NumFilasTitulo = 2
    Me.CtlDataGrid2.Size = New System.Drawing.Size(522, 483)
    Me.CtlDataGrid2.TabIndex = 1
    Me.CtlDataGrid2.TablaEx = Nothing
    Me.CtlDataGrid2.Titulo_Color1 = System.Drawing.Color.Silver
    Me.CtlDataGrid2.Titulo_Color2 = System.Drawing.SystemColors.Control
    Me.CtlDataGrid2.Titulo_ColorSel = System.Drawing.Color.AntiqueWhite
    Me.CtlDataGrid2.Titulo_Relleno = funGDI.funRelleno.tipoGradiente.Metal1
    '
    'tbPagina_13
    '
    Me.tbPagina_13.Controls.Add(Me.CtlDataGrid3)
    Me.tbPagina_13.Location = New System.Drawing.Point(4, 22)
    Me.tbPagina_13.Name = "tbPagina_13"
    Me.tbPagina_13.Size = New System.Drawing.Size(528, 489)
    Me.tbPagina_13.TabIndex = 2
    Me.tbPagina_13.Text = "Mensual"
    Me.tbPagina_13.UseVisualStyleBackColor = True
    '
    'CtlDataGrid3
    '
    Me.CtlDataGrid3.AllowColResize = False
    Me.CtlDataGrid3.AllowNew = True
    Me.CtlDataGrid3.AllowRowResize = False
    Me.CtlDataGrid3.AllowSelect = False
    Me.CtlDataGrid3.DataMember = ""
    Me.CtlDataGrid3.Dock = System.Windows.Forms.DockStyle.Fill
    Me.CtlDataGrid3.FilasFijas = 0
    Me.CtlDataGrid3.HeaderFont = New System.Drawing.Font("Times New Roman", 16.90039!)
    Me.CtlDataGrid3.HeaderForeColor = System.Drawing.SystemColors.ControlText
    Me.CtlDataGrid3.Location = New System.Drawing.Point(0, 0)
    Me.CtlDataGrid3.MultiSelect = False
    Me.CtlDataGrid3.Name = "CtlDataGrid3"
    Me.CtlDataGrid3.NumFilasTitulo = 2
    Me.CtlDataGrid3.Size = New System.Drawing.Size(528, 489)
    Me.CtlDataGrid3.TabIndex = 2
    Me.CtlDataGrid3.TablaEx = Nothing
    Me.CtlDataGrid3.Titulo_Color1 = System.Drawing.Color.Silver
    Me.CtlDataGrid3.Titulo_Color2 = System.Drawing.SystemColors.Control
    Me.CtlDataGrid3.Titulo_ColorSel = System.Drawing.Color.AntiqueWhite
    Me.CtlDataGrid3.Titulo_Relleno = funGDI.funRelleno.tipoGradiente.Metal1
    '
    'ToolStrip1
    '
    Me.ToolStrip1.ImageScalingSize = New System.Drawing.Size(20, 20)
    Me.ToolStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ToolStripButton1, Me.ToolStripButton4, Me.ToolStripSeparator1, Me.ToolStripDropDownButton1, Me.ToolStripButton3, Me.ToolStripButton6, Me.ToolStripSeparator2, Me.ToolStripButton2, Me.ToolStripButton5})
    Me.ToolStrip1.Location = New System.Drawing.Point(0, 0)
    Me.ToolStrip1.Name = "ToolStrip1"
    Me.ToolStrip1.Size = New System.Drawing.Size(544, 27)
    Me.ToolStrip1.TabIndex = 39
    Me.ToolStrip1.Text = "ToolStrip1"
    '
    'ToolStripButton1
    '
    Me.ToolStripButton1.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Text
    Me.ToolStripButton1.Image = CType(resources.GetObject("ToolStripButton1.Image"), System.Drawing.Image)
    Me.ToolStripButton1.ImageTransparentColor = System.Drawing.Color.Magenta
    Me.ToolStripButton1.Name = "ToolStripButton1"
    Me.ToolStripButton1.Size = New System.Drawing.Size(24, 24)
    Me.ToolStripButton1.Text = "&Aceptar"
    Me.ToolStripButton1.ToolTipText = "Aceptar"
    '
    'ToolStripButton4
    '
    Me.ToolStripButton4.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Text
    Me.ToolStripButton4.Image = CType(resources.GetObject("ToolStripButton4.Image"), System.Drawing.Image)
    Me.ToolStripButton4.ImageTransparentColor = System.Drawing.Color.Magenta
    Me.ToolStripButton4.Name = "ToolStripButton4"
    Me.ToolStripButton4.Size = New System.Drawing.Size(24, 24)
    Me.ToolStripButton4.Text = "&Cancelar"
    Me.ToolStripButton4.ToolTipText = "Cancelar"
    '
    'ToolStripSeparator1
    '
    Me.ToolStripSeparator1.Name = "ToolStripSeparator1"
    Me.ToolStripSeparator1.Size = New System.Drawing.Size(6, 27)
    '
    'ToolStripDropDownButton1
    '
    Me.ToolStripDropDownButton1.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Text
    Me.ToolStripDropDownButton1.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ToolStripMenuItem1, Me.ToolStripMenuItem2})
    Me.ToolStripDropDownButton1.Image = CType(resources.GetObject("ToolStripDropDownButton1.Image"), System.Drawing.Image)
    Me.ToolStripDropDownButton1.ImageTransparentColor = System.Drawing.Color.Magenta
    Me.ToolStripDropDownButton1.Name = "ToolStripDropDownButton1"
    Me.ToolStripDropDownButton1.Size = New System.Drawing.Size(33, 24)
    Me.ToolStripDropDownButton1.Text = "Configurar impresión"
    Me.ToolStripDropDownButton1.ToolTipText = "Configurar impresión"
    '
    'ToolStripMenuItem1
    '
    Me.ToolStripMenuItem1.Enabled = False
    Me.ToolStripMenuItem1.Image = CType(resources.GetObject("ToolStripMenuItem1.Image"), System.Drawing.Image)
    Me.ToolStripMenuItem1.Name = "ToolStripMenuItem1"
    Me.ToolStripMenuItem1.Size = New System.Drawing.Size(196, 22)
    Me.ToolStripMenuItem1.Text = "Configura página..."
    '
    'ToolStripMenuItem2
    '
    Me.ToolStripMenuItem2.Image = CType(resources.GetObject("ToolStripMenuItem2.Image"), System.Drawing.Image)
    Me.ToolStripMenuItem2.Name = "ToolStripMenuItem2"
    Me.ToolStripMenuItem2.Size = New System.Drawing.Size(196, 22)
    Me.ToolStripMenuItem2.Text = "Configurar impresora..."
    '
    'ToolStripButton3
    '
    Me.ToolStripButton3.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Text
    Me.ToolStripButton3.Image = CType(resources.GetObject("ToolStripButton3.Image"), System.Drawing.Image)
    Me.ToolStripButton3.ImageTransparentColor = System.Drawing.Color.Magenta
    Me.ToolStripButton3.Name = "ToolStripButton3"
    Me.ToolStripButton3.Size = New System.Drawing.Size(24, 24)
    Me.ToolStripButton3.Text = "&Imprimir"
    '
    'ToolStripButton6
    '
    Me.ToolStripButton6.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Text
    Me.ToolStripButton6.Image = CType(resources.GetObject("ToolStripButton6.Image"), System.Drawing.Image)
    Me.ToolStripButton6.ImageTransparentColor = System.Drawing.Color.Magenta
    Me.ToolStripButton6.Name = "ToolStripButton6"
    Me.ToolStripButton6.Size = New System.Drawing.Size(24, 24)
    Me.ToolStripButton6.Text = "&Bloc de notas"
    Me.ToolStripButton6.ToolTipText = "Llevar datos al Bloc de notas"
    '
    'ToolStripSeparator2
    '
    Me.ToolStripSeparator2.Name = "ToolStripSeparator2"
    Me.ToolStripSeparator2.Size = New System.Drawing.Size(6, 27)
    '
    'ToolStripButton2
    '
    Me.ToolStripButton2.AutoSize = True
    Me.ToolStripButton2.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Text
    Me.ToolStripButton2.Image = CType(resources.GetObject("ToolStripButton2.Image"), System.Drawing.Image)
    Me.ToolStripButton2.ImageTransparentColor = System.Drawing.Color.Magenta
    Me.ToolStripButton2.Name = "ToolStripButton2"
    Me.ToolStripButton2.Size = New System.Drawing.Size(24, 22)
    Me.ToolStripButton2.Text = "Gráfico temporal"
    '
    'ToolStripButton5
    '
    Me.ToolStripButton5.AutoSize = True
    Me.ToolStripButton5.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Text
    Me.ToolStripButton5.Image = CType(resources.GetObject("ToolStripButton5.Image"), System.Drawing.Image)
    Me.ToolStripButton5.ImageTransparentColor = System.Drawing.Color.Magenta
    Me.ToolStripButton5.Name = "ToolStripButton5"
    Me.ToolStripButton5.Size = New System.Drawing.Size(24, 22)
    Me.ToolStripButton5.Text = "Tabla a Excel"
    Me.ToolStripButton5.ToolTipText = "Exportar tabla a excel"
    '
    'frmProEleNodo_1
    '
    Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
    Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
    Me.ClientSize = New System.Drawing.Size(544, 391)
    Me.Controls.Add(Me.TabControl1)
    Me.Controls.Add(Me.ToolStrip1)
    Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
    Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
    Me.MaximizeBox = False
    Me.MinimizeBox = False
    Me.Name = "frmProEleNodo_1"
    Me.ShowInTaskbar = False
    Me.Text = "frmPropEleNodo"
    Me.TabControl1.ResumeLayout(False)
    Me.TabPage1.ResumeLayout(False)
    Me.GroupBox1.ResumeLayout(False)
    Me.GroupBox1.PerformLayout()
    Me.GroupBox7.ResumeLayout(False)
    Me.GroupBox7.PerformLayout()
    Me.Grid0.ResumeLayout(False)
    Me.Panel2.ResumeLayout(False)
    Me.Panel2.PerformLayout()
    Me.GroupBox2.ResumeLayout(False)
    Me.GroupBox2.PerformLayout()
    Me.Panel3.ResumeLayout(False)
    Me.Panel3.PerformLayout()
    Me.GroupBox5.ResumeLayout(False)
    Me.GroupBox5.PerformLayout()
    Me.Panel1.ResumeLayout(False)
    Me.Panel1.PerformLayout()
    Me.TabPage2.ResumeLayout(False)
    Me.GroupBox6.ResumeLayout(False)
    Me.GroupBox6.PerformLayout()
    Me.GroupBox4.ResumeLayout(False)
    Me.GroupBox4.PerformLayout()
    Me.GroupBox3.ResumeLayout(False)
    Me.GroupBox3.PerformLayout()
    Me.TabPage3.ResumeLayout(False)
    CType(Me.DataGrid1, System.ComponentModel.ISupportInitialize).EndInit()
    Me.TabPage4.ResumeLayout(False)
    Me.TabControl2.ResumeLayout(False)
    Me.tbPagina_11.ResumeLayout(False)
    CType(Me.CtlDataGrid1, System.ComponentModel.ISupportInitialize).EndInit()
    Me.tbPagina_12.ResumeLayout(False)
    CType(Me.CtlDataGrid2, System.ComponentModel.ISupportInitialize).EndInit()
    Me.tbPagina_13.ResumeLayout(False)
    CType(Me.CtlDataGrid3, System.ComponentModel.ISupportInitialize).EndInit()
    Me.ToolStrip1.ResumeLayout(False)
    Me.ToolStrip1.PerformLayout()
    Me.ResumeLayout(False)
    Me.PerformLayout()

  End Sub
End Class
