Partial Class frmProEleNodo_2
    Inherits System.Windows.Forms.Form

    'NOTA: el Diseñador de Windows Forms requiere el siguiente procedimiento
    'Se puede modificar usando el Diseñador de Windows Forms.  
    'No lo modifique con el editor de código.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmProEleNodo_2))
        Me.TabControl1 = New System.Windows.Forms.TabControl
        Me.TabPage_1 = New System.Windows.Forms.TabPage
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
        Me.panSondeo = New System.Windows.Forms.Panel
        Me.chkDatos_3 = New System.Windows.Forms.CheckBox
        Me.txtDatos_19 = New System.Windows.Forms.TextBox
        Me.lblRotulo_19 = New System.Windows.Forms.Label
        Me.lblUnis_19 = New System.Windows.Forms.Label
        Me.btnAcc_21 = New System.Windows.Forms.Button
        Me.btnAcc_11 = New System.Windows.Forms.Button
        Me.cmbDatos_4 = New System.Windows.Forms.ComboBox
        Me.lblRotulo_32 = New System.Windows.Forms.Label
        Me.cmbDatos_3 = New System.Windows.Forms.ComboBox
        Me.lblRotulo_31 = New System.Windows.Forms.Label
        Me.panValvula = New System.Windows.Forms.Panel
        Me.txtDatos_28 = New System.Windows.Forms.TextBox
        Me.Label8 = New System.Windows.Forms.Label
        Me.Label9 = New System.Windows.Forms.Label
        Me.Label7 = New System.Windows.Forms.Label
        Me.cmbDatos_2 = New System.Windows.Forms.ComboBox
        Me.Panel11 = New System.Windows.Forms.Panel
        Me.cmdCondu_1 = New System.Windows.Forms.Button
        Me.Panel10 = New System.Windows.Forms.Panel
        Me.Tramo_14 = New System.Windows.Forms.TextBox
        Me.Tramo_13 = New System.Windows.Forms.TextBox
        Me.Tramo_12 = New System.Windows.Forms.TextBox
        Me.Tramo_11 = New System.Windows.Forms.TextBox
        Me.lblTramo_14 = New System.Windows.Forms.Label
        Me.lblTramo_13 = New System.Windows.Forms.Label
        Me.lblTramo_12 = New System.Windows.Forms.Label
        Me.lblTramo_11 = New System.Windows.Forms.Label
        Me.Label6 = New System.Windows.Forms.Label
        Me.Label5 = New System.Windows.Forms.Label
        Me.Label4 = New System.Windows.Forms.Label
        Me.chkDatos_2 = New System.Windows.Forms.CheckBox
        Me.chkDatos_1 = New System.Windows.Forms.CheckBox
        Me.Panel3 = New System.Windows.Forms.Panel
        Me.panLimiteCal = New System.Windows.Forms.Panel
        Me.chkDatos_5 = New System.Windows.Forms.CheckBox
        Me.chkDatos_4 = New System.Windows.Forms.CheckBox
        Me.Label11 = New System.Windows.Forms.Label
        Me.Label10 = New System.Windows.Forms.Label
        Me.txtDatos_32 = New System.Windows.Forms.TextBox
        Me.txtDatos_30 = New System.Windows.Forms.TextBox
        Me.txtDatos_31 = New System.Windows.Forms.TextBox
        Me.txtDatos_29 = New System.Windows.Forms.TextBox
        Me.lblUnis_30 = New System.Windows.Forms.Label
        Me.lblUnis_29 = New System.Windows.Forms.Label
        Me.lblRotulo_30 = New System.Windows.Forms.Label
        Me.lblRotulo_29 = New System.Windows.Forms.Label
        Me.lblRotulo_20 = New System.Windows.Forms.Label
        Me.txtDatos_20 = New System.Windows.Forms.TextBox
        Me.lblUnis_20 = New System.Windows.Forms.Label
        Me.txtDatos_17 = New System.Windows.Forms.TextBox
        Me.lblRotulo_18 = New System.Windows.Forms.Label
        Me.txtDatos_18 = New System.Windows.Forms.TextBox
        Me.lblRotulo_17 = New System.Windows.Forms.Label
        Me.lblUnis_18 = New System.Windows.Forms.Label
        Me.lblUnis_17 = New System.Windows.Forms.Label
        Me.txtDatos_7 = New System.Windows.Forms.TextBox
        Me.GroupBox2 = New System.Windows.Forms.GroupBox
        Me.btnVerMas = New System.Windows.Forms.Button
        Me.cmdBuscar_0 = New System.Windows.Forms.Button
        Me.lblRotulo_16 = New System.Windows.Forms.Label
        Me.chkDatos_0 = New System.Windows.Forms.CheckBox
        Me.txtDatos_0 = New System.Windows.Forms.TextBox
        Me.lblRotulo_0 = New System.Windows.Forms.Label
        Me.lblFuente = New System.Windows.Forms.Label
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
        Me.GroupBox5 = New System.Windows.Forms.GroupBox
        Me.chkCandado_0 = New System.Windows.Forms.CheckBox
        Me.txtDatos_15 = New System.Windows.Forms.TextBox
        Me.lblRotulo_15 = New System.Windows.Forms.Label
        Me.txtDatos_6 = New System.Windows.Forms.TextBox
        Me.txtDatos_5 = New System.Windows.Forms.TextBox
        Me.txtDatos_4 = New System.Windows.Forms.TextBox
        Me.lblRotulo_4 = New System.Windows.Forms.Label
        Me.lblRotulo_6 = New System.Windows.Forms.Label
        Me.lblRotulo_5 = New System.Windows.Forms.Label
        Me.txtDatos_3 = New System.Windows.Forms.TextBox
        Me.lblRotulo_3 = New System.Windows.Forms.Label
        Me.lblTitulo_0 = New System.Windows.Forms.Label
        Me.cmbDatos_0 = New System.Windows.Forms.ComboBox
        Me.lblRotulo_7 = New System.Windows.Forms.Label
        Me.Panel1 = New System.Windows.Forms.Panel
        Me.txtDatos_12 = New System.Windows.Forms.TextBox
        Me.lblRotulo_13 = New System.Windows.Forms.Label
        Me.txtDatos_13 = New System.Windows.Forms.TextBox
        Me.lblUnis_13 = New System.Windows.Forms.Label
        Me.lblRotulo_12 = New System.Windows.Forms.Label
        Me.lblUnis_12 = New System.Windows.Forms.Label
        Me.lblCombo_0 = New System.Windows.Forms.Label
        Me.lblUnis_7 = New System.Windows.Forms.Label
        Me.TabPage_2 = New System.Windows.Forms.TabPage
        Me.GroupBox_12 = New System.Windows.Forms.GroupBox
        Me.Label1 = New System.Windows.Forms.Label
        Me.cmdAccion_12 = New System.Windows.Forms.Button
        Me.DataGridView_12 = New System.Windows.Forms.DataGridView
        Me.Panel4 = New System.Windows.Forms.Panel
        Me.GroupBox_11 = New System.Windows.Forms.GroupBox
        Me.cmdAccion_11 = New System.Windows.Forms.Button
        Me.DataGridView_11 = New System.Windows.Forms.DataGridView
        Me.panRig_10 = New System.Windows.Forms.Panel
        Me.panLef_10 = New System.Windows.Forms.Panel
        Me.panBot_10 = New System.Windows.Forms.Panel
        Me.panTop_10 = New System.Windows.Forms.Panel
        Me.TabPage_5 = New System.Windows.Forms.TabPage
        Me.GroupBox9 = New System.Windows.Forms.GroupBox
        Me.DataGridView_4 = New System.Windows.Forms.DataGridView
        Me.Panel18 = New System.Windows.Forms.Panel
        Me.btnEdit_4 = New System.Windows.Forms.Button
        Me.lblBool_4 = New System.Windows.Forms.Label
        Me.Panel19 = New System.Windows.Forms.Panel
        Me.cmdOpe_42 = New System.Windows.Forms.Button
        Me.cmdOpe_44 = New System.Windows.Forms.Button
        Me.cmdOpe_43 = New System.Windows.Forms.Button
        Me.cmdOpe_41 = New System.Windows.Forms.Button
        Me.GroupBox6 = New System.Windows.Forms.GroupBox
        Me.DataGridView_3 = New System.Windows.Forms.DataGridView
        Me.Panel16 = New System.Windows.Forms.Panel
        Me.btnEdit_3 = New System.Windows.Forms.Button
        Me.lblBool_3 = New System.Windows.Forms.Label
        Me.Panel17 = New System.Windows.Forms.Panel
        Me.cmdOpe_32 = New System.Windows.Forms.Button
        Me.cmdOpe_34 = New System.Windows.Forms.Button
        Me.cmdOpe_33 = New System.Windows.Forms.Button
        Me.cmdOpe_31 = New System.Windows.Forms.Button
        Me.panPestas = New System.Windows.Forms.Panel
        Me.optPesta_6 = New System.Windows.Forms.RadioButton
        Me.optPesta_5 = New System.Windows.Forms.RadioButton
        Me.optPesta_4 = New System.Windows.Forms.RadioButton
        Me.optPesta_3 = New System.Windows.Forms.RadioButton
        Me.optPesta_2 = New System.Windows.Forms.RadioButton
        Me.optPesta_1 = New System.Windows.Forms.RadioButton
        Me.panTitulo_2 = New System.Windows.Forms.Panel
        Me.lblTitulo_2 = New System.Windows.Forms.Label
        Me.GroupBox8 = New System.Windows.Forms.GroupBox
        Me.DataGridView_2 = New System.Windows.Forms.DataGridView
        Me.Panel14 = New System.Windows.Forms.Panel
        Me.btnEdit_2 = New System.Windows.Forms.Button
        Me.lblBool_2 = New System.Windows.Forms.Label
        Me.Panel15 = New System.Windows.Forms.Panel
        Me.cmdOpe_22 = New System.Windows.Forms.Button
        Me.cmdOpe_24 = New System.Windows.Forms.Button
        Me.cmdOpe_23 = New System.Windows.Forms.Button
        Me.cmdOpe_21 = New System.Windows.Forms.Button
        Me.GroupBox4 = New System.Windows.Forms.GroupBox
        Me.DataGridView_1 = New System.Windows.Forms.DataGridView
        Me.Panel5 = New System.Windows.Forms.Panel
        Me.btnEdit_1 = New System.Windows.Forms.Button
        Me.lblBool_1 = New System.Windows.Forms.Label
        Me.Panel13 = New System.Windows.Forms.Panel
        Me.cmdOpe_12 = New System.Windows.Forms.Button
        Me.cmdOpe_14 = New System.Windows.Forms.Button
        Me.cmdOpe_13 = New System.Windows.Forms.Button
        Me.cmdOpe_11 = New System.Windows.Forms.Button
        Me.panTitulo_1 = New System.Windows.Forms.Panel
        Me.lblTitulo_1 = New System.Windows.Forms.Label
        Me.Panel12 = New System.Windows.Forms.Panel
        Me.Panel8 = New System.Windows.Forms.Panel
        Me.panArranque = New System.Windows.Forms.Panel
        Me.Label17 = New System.Windows.Forms.Label
        Me.txtDatos_33 = New System.Windows.Forms.TextBox
        Me.txtDatos_34 = New System.Windows.Forms.TextBox
        Me.Label13 = New System.Windows.Forms.Label
        Me.Label12 = New System.Windows.Forms.Label
        Me.Label16 = New System.Windows.Forms.Label
        Me.GroupBox10 = New System.Windows.Forms.GroupBox
        Me.panCalcuEle_1 = New System.Windows.Forms.Panel
        Me.DataGridView_21 = New System.Windows.Forms.DataGridView
        Me.GroupBox3 = New System.Windows.Forms.GroupBox
        Me.optPer_4 = New System.Windows.Forms.RadioButton
        Me.optPer_1 = New System.Windows.Forms.RadioButton
        Me.optPer_6 = New System.Windows.Forms.RadioButton
        Me.optPer_3 = New System.Windows.Forms.RadioButton
        Me.optPer_2 = New System.Windows.Forms.RadioButton
        Me.Panel9 = New System.Windows.Forms.Panel
        Me.txtDatos_25 = New System.Windows.Forms.TextBox
        Me.lblRotulo_25 = New System.Windows.Forms.Label
        Me.lblUnis_25 = New System.Windows.Forms.Label
        Me.txtDatos_23 = New System.Windows.Forms.TextBox
        Me.txtDatos_22 = New System.Windows.Forms.TextBox
        Me.lblRotulo_23 = New System.Windows.Forms.Label
        Me.lblUnis_22 = New System.Windows.Forms.Label
        Me.lblUnis_23 = New System.Windows.Forms.Label
        Me.lblRotulo_22 = New System.Windows.Forms.Label
        Me.optCalcuEle_1 = New System.Windows.Forms.RadioButton
        Me.panCalcuEle_0 = New System.Windows.Forms.Panel
        Me.txtDatos_24 = New System.Windows.Forms.TextBox
        Me.lblUnis_24 = New System.Windows.Forms.Label
        Me.optCalcuEle_0 = New System.Windows.Forms.RadioButton
        Me.Panel7 = New System.Windows.Forms.Panel
        Me.Panel6 = New System.Windows.Forms.Panel
        Me.TabPage_3 = New System.Windows.Forms.TabPage
        Me.DataGrid1 = New braraZo.ctlDataGrid
        Me.TabPage_4 = New System.Windows.Forms.TabPage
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
        Me.ToolStripButton5 = New System.Windows.Forms.ToolStripButton
        Me.ToolStripDropDownButton2 = New System.Windows.Forms.ToolStripDropDownButton
        Me.tsmnu_0 = New System.Windows.Forms.ToolStripMenuItem
        Me.tsmnu_1 = New System.Windows.Forms.ToolStripMenuItem
        Me.tsmnu_2 = New System.Windows.Forms.ToolStripMenuItem
        Me.ToolStripSeparator2 = New System.Windows.Forms.ToolStripSeparator
        Me.ToolStripButton2 = New System.Windows.Forms.ToolStripButton
        Me.ToolStripButton6 = New System.Windows.Forms.ToolStripButton
        Me.TabControl1.SuspendLayout()
        Me.TabPage_1.SuspendLayout()
        Me.GroupBox1.SuspendLayout()
        Me.GroupBox7.SuspendLayout()
        Me.Grid0.SuspendLayout()
        Me.panSondeo.SuspendLayout()
        Me.panValvula.SuspendLayout()
        Me.Panel11.SuspendLayout()
        Me.Panel10.SuspendLayout()
        Me.Panel3.SuspendLayout()
        Me.panLimiteCal.SuspendLayout()
        Me.GroupBox2.SuspendLayout()
        Me.Panel2.SuspendLayout()
        Me.GroupBox5.SuspendLayout()
        Me.Panel1.SuspendLayout()
        Me.TabPage_2.SuspendLayout()
        Me.GroupBox_12.SuspendLayout()
        CType(Me.DataGridView_12, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.GroupBox_11.SuspendLayout()
        CType(Me.DataGridView_11, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.TabPage_5.SuspendLayout()
        Me.GroupBox9.SuspendLayout()
        CType(Me.DataGridView_4, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.Panel18.SuspendLayout()
        Me.Panel19.SuspendLayout()
        Me.GroupBox6.SuspendLayout()
        CType(Me.DataGridView_3, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.Panel16.SuspendLayout()
        Me.Panel17.SuspendLayout()
        Me.panPestas.SuspendLayout()
        Me.panTitulo_2.SuspendLayout()
        Me.GroupBox8.SuspendLayout()
        CType(Me.DataGridView_2, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.Panel14.SuspendLayout()
        Me.Panel15.SuspendLayout()
        Me.GroupBox4.SuspendLayout()
        CType(Me.DataGridView_1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.Panel5.SuspendLayout()
        Me.Panel13.SuspendLayout()
        Me.panTitulo_1.SuspendLayout()
        Me.Panel8.SuspendLayout()
        Me.panArranque.SuspendLayout()
        Me.GroupBox10.SuspendLayout()
        Me.panCalcuEle_1.SuspendLayout()
        CType(Me.DataGridView_21, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.GroupBox3.SuspendLayout()
        Me.Panel9.SuspendLayout()
        Me.panCalcuEle_0.SuspendLayout()
        Me.TabPage_3.SuspendLayout()
        CType(Me.DataGrid1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.TabPage_4.SuspendLayout()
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
        Me.TabControl1.Controls.Add(Me.TabPage_1)
        Me.TabControl1.Controls.Add(Me.TabPage_2)
        Me.TabControl1.Controls.Add(Me.TabPage_5)
        Me.TabControl1.Controls.Add(Me.TabPage_3)
        Me.TabControl1.Controls.Add(Me.TabPage_4)
        Me.TabControl1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.TabControl1.Location = New System.Drawing.Point(0, 27)
        Me.TabControl1.Name = "TabControl1"
        Me.TabControl1.SelectedIndex = 0
        Me.TabControl1.Size = New System.Drawing.Size(727, 587)
        Me.TabControl1.TabIndex = 38
        '
        'TabPage_1
        '
        Me.TabPage_1.Controls.Add(Me.GroupBox1)
        Me.TabPage_1.Location = New System.Drawing.Point(4, 22)
        Me.TabPage_1.Name = "TabPage_1"
        Me.TabPage_1.Padding = New System.Windows.Forms.Padding(3)
        Me.TabPage_1.Size = New System.Drawing.Size(719, 561)
        Me.TabPage_1.TabIndex = 0
        Me.TabPage_1.Text = "Datos del nodo"
        Me.TabPage_1.UseVisualStyleBackColor = True
        '
        'GroupBox1
        '
        Me.GroupBox1.Controls.Add(Me.GroupBox7)
        Me.GroupBox1.Controls.Add(Me.panSondeo)
        Me.GroupBox1.Controls.Add(Me.panValvula)
        Me.GroupBox1.Controls.Add(Me.chkDatos_1)
        Me.GroupBox1.Controls.Add(Me.Panel3)
        Me.GroupBox1.Controls.Add(Me.txtDatos_7)
        Me.GroupBox1.Controls.Add(Me.GroupBox2)
        Me.GroupBox1.Controls.Add(Me.Panel2)
        Me.GroupBox1.Controls.Add(Me.GroupBox5)
        Me.GroupBox1.Controls.Add(Me.cmbDatos_0)
        Me.GroupBox1.Controls.Add(Me.lblRotulo_7)
        Me.GroupBox1.Controls.Add(Me.Panel1)
        Me.GroupBox1.Controls.Add(Me.lblCombo_0)
        Me.GroupBox1.Controls.Add(Me.lblUnis_7)
        Me.GroupBox1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.GroupBox1.Location = New System.Drawing.Point(3, 3)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(713, 555)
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
        Me.GroupBox7.Location = New System.Drawing.Point(6, 294)
        Me.GroupBox7.Name = "GroupBox7"
        Me.GroupBox7.Size = New System.Drawing.Size(285, 126)
        Me.GroupBox7.TabIndex = 96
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
        Me.Grid0.GlowStyle = braraZo.Grid.GlowStyles.Ninguno
        Me.Grid0.Location = New System.Drawing.Point(8, 32)
        Me.Grid0.Margen = 2
        Me.Grid0.Name = "Grid0"
        Me.Grid0.numColus = CType(3, Short)
        Me.Grid0.numFilas = CType(3, Short)
        Me.Grid0.Size = New System.Drawing.Size(88, 88)
        Me.Grid0.TabIndex = 68
        Me.Grid0.Tamaño = CType(28, Short)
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
        'panSondeo
        '
        Me.panSondeo.Controls.Add(Me.chkDatos_3)
        Me.panSondeo.Controls.Add(Me.txtDatos_19)
        Me.panSondeo.Controls.Add(Me.lblRotulo_19)
        Me.panSondeo.Controls.Add(Me.lblUnis_19)
        Me.panSondeo.Controls.Add(Me.btnAcc_21)
        Me.panSondeo.Controls.Add(Me.btnAcc_11)
        Me.panSondeo.Controls.Add(Me.cmbDatos_4)
        Me.panSondeo.Controls.Add(Me.lblRotulo_32)
        Me.panSondeo.Controls.Add(Me.cmbDatos_3)
        Me.panSondeo.Controls.Add(Me.lblRotulo_31)
        Me.panSondeo.Location = New System.Drawing.Point(293, 437)
        Me.panSondeo.Name = "panSondeo"
        Me.panSondeo.Size = New System.Drawing.Size(285, 116)
        Me.panSondeo.TabIndex = 100
        '
        'chkDatos_3
        '
        Me.chkDatos_3.AutoSize = True
        Me.chkDatos_3.BackColor = System.Drawing.Color.Transparent
        Me.chkDatos_3.Location = New System.Drawing.Point(129, 9)
        Me.chkDatos_3.Name = "chkDatos_3"
        Me.chkDatos_3.Size = New System.Drawing.Size(68, 17)
        Me.chkDatos_3.TabIndex = 136
        Me.chkDatos_3.Text = "¿Activo?"
        Me.chkDatos_3.UseVisualStyleBackColor = False
        '
        'txtDatos_19
        '
        Me.txtDatos_19.AcceptsReturn = True
        Me.txtDatos_19.BackColor = System.Drawing.SystemColors.Window
        Me.txtDatos_19.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.txtDatos_19.ForeColor = System.Drawing.SystemColors.WindowText
        Me.txtDatos_19.Location = New System.Drawing.Point(129, 31)
        Me.txtDatos_19.MaxLength = 0
        Me.txtDatos_19.Name = "txtDatos_19"
        Me.txtDatos_19.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.txtDatos_19.Size = New System.Drawing.Size(87, 20)
        Me.txtDatos_19.TabIndex = 133
        Me.txtDatos_19.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'lblRotulo_19
        '
        Me.lblRotulo_19.AutoSize = True
        Me.lblRotulo_19.BackColor = System.Drawing.Color.Transparent
        Me.lblRotulo_19.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblRotulo_19.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblRotulo_19.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblRotulo_19.Location = New System.Drawing.Point(6, 35)
        Me.lblRotulo_19.Name = "lblRotulo_19"
        Me.lblRotulo_19.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lblRotulo_19.Size = New System.Drawing.Size(105, 13)
        Me.lblRotulo_19.TabIndex = 134
        Me.lblRotulo_19.Text = "Caudal de transporte"
        Me.lblRotulo_19.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lblUnis_19
        '
        Me.lblUnis_19.AutoSize = True
        Me.lblUnis_19.BackColor = System.Drawing.Color.Transparent
        Me.lblUnis_19.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblUnis_19.Location = New System.Drawing.Point(222, 34)
        Me.lblUnis_19.Name = "lblUnis_19"
        Me.lblUnis_19.Size = New System.Drawing.Size(57, 15)
        Me.lblUnis_19.TabIndex = 135
        Me.lblUnis_19.Text = "m³/hora"
        '
        'btnAcc_21
        '
        Me.btnAcc_21.BackColor = System.Drawing.Color.Transparent
        Me.btnAcc_21.BackgroundImage = CType(resources.GetObject("btnAcc_21.BackgroundImage"), System.Drawing.Image)
        Me.btnAcc_21.Text = "..."
        Me.btnAcc_21.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.btnAcc_21.Cursor = System.Windows.Forms.Cursors.Default
        Me.btnAcc_21.ForeColor = System.Drawing.SystemColors.ControlText
        Me.btnAcc_21.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.btnAcc_21.Location = New System.Drawing.Point(248, 86)
        Me.btnAcc_21.Name = "btnAcc_21"
        Me.btnAcc_21.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.btnAcc_21.Size = New System.Drawing.Size(32, 23)
        Me.btnAcc_21.TabIndex = 132
        Me.btnAcc_21.UseVisualStyleBackColor = False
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
        Me.btnAcc_11.Location = New System.Drawing.Point(248, 59)
        Me.btnAcc_11.Name = "btnAcc_11"
        Me.btnAcc_11.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.btnAcc_11.Size = New System.Drawing.Size(32, 23)
        Me.btnAcc_11.TabIndex = 131
        Me.btnAcc_11.UseVisualStyleBackColor = False
        '
        'cmbDatos_4
        '
        Me.cmbDatos_4.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbDatos_4.FormattingEnabled = True
        Me.cmbDatos_4.Location = New System.Drawing.Point(113, 87)
        Me.cmbDatos_4.Name = "cmbDatos_4"
        Me.cmbDatos_4.Size = New System.Drawing.Size(132, 21)
        Me.cmbDatos_4.TabIndex = 122
        '
        'lblRotulo_32
        '
        Me.lblRotulo_32.AutoSize = True
        Me.lblRotulo_32.BackColor = System.Drawing.Color.Transparent
        Me.lblRotulo_32.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblRotulo_32.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblRotulo_32.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblRotulo_32.Location = New System.Drawing.Point(6, 91)
        Me.lblRotulo_32.Name = "lblRotulo_32"
        Me.lblRotulo_32.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lblRotulo_32.Size = New System.Drawing.Size(92, 13)
        Me.lblRotulo_32.TabIndex = 124
        Me.lblRotulo_32.Text = "Curva rendimiento"
        Me.lblRotulo_32.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'cmbDatos_3
        '
        Me.cmbDatos_3.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbDatos_3.FormattingEnabled = True
        Me.cmbDatos_3.Location = New System.Drawing.Point(113, 60)
        Me.cmbDatos_3.Name = "cmbDatos_3"
        Me.cmbDatos_3.Size = New System.Drawing.Size(132, 21)
        Me.cmbDatos_3.TabIndex = 97
        '
        'lblRotulo_31
        '
        Me.lblRotulo_31.AutoSize = True
        Me.lblRotulo_31.BackColor = System.Drawing.Color.Transparent
        Me.lblRotulo_31.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblRotulo_31.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblRotulo_31.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblRotulo_31.Location = New System.Drawing.Point(6, 64)
        Me.lblRotulo_31.Name = "lblRotulo_31"
        Me.lblRotulo_31.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lblRotulo_31.Size = New System.Drawing.Size(103, 13)
        Me.lblRotulo_31.TabIndex = 121
        Me.lblRotulo_31.Text = "Curva característica"
        Me.lblRotulo_31.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'panValvula
        '
        Me.panValvula.Controls.Add(Me.txtDatos_28)
        Me.panValvula.Controls.Add(Me.Label8)
        Me.panValvula.Controls.Add(Me.Label9)
        Me.panValvula.Controls.Add(Me.Label7)
        Me.panValvula.Controls.Add(Me.cmbDatos_2)
        Me.panValvula.Controls.Add(Me.Panel11)
        Me.panValvula.Controls.Add(Me.Panel10)
        Me.panValvula.Controls.Add(Me.chkDatos_2)
        Me.panValvula.Location = New System.Drawing.Point(6, 430)
        Me.panValvula.Name = "panValvula"
        Me.panValvula.Size = New System.Drawing.Size(285, 123)
        Me.panValvula.TabIndex = 99
        '
        'txtDatos_28
        '
        Me.txtDatos_28.BackColor = System.Drawing.SystemColors.Window
        Me.txtDatos_28.Location = New System.Drawing.Point(168, 42)
        Me.txtDatos_28.Name = "txtDatos_28"
        Me.txtDatos_28.Size = New System.Drawing.Size(70, 20)
        Me.txtDatos_28.TabIndex = 111
        Me.txtDatos_28.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Label8
        '
        Me.Label8.AutoSize = True
        Me.Label8.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label8.Location = New System.Drawing.Point(55, 46)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(93, 13)
        Me.Label8.TabIndex = 112
        Me.Label8.Text = "Presión de  tarado"
        '
        'Label9
        '
        Me.Label9.AutoSize = True
        Me.Label9.BackColor = System.Drawing.Color.Transparent
        Me.Label9.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label9.Location = New System.Drawing.Point(247, 46)
        Me.Label9.Name = "Label9"
        Me.Label9.Size = New System.Drawing.Size(16, 13)
        Me.Label9.TabIndex = 113
        Me.Label9.Text = "m"
        '
        'Label7
        '
        Me.Label7.AutoSize = True
        Me.Label7.BackColor = System.Drawing.Color.Transparent
        Me.Label7.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label7.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label7.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label7.Location = New System.Drawing.Point(8, 11)
        Me.Label7.Name = "Label7"
        Me.Label7.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label7.Size = New System.Drawing.Size(28, 13)
        Me.Label7.TabIndex = 110
        Me.Label7.Text = "Tipo"
        Me.Label7.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'cmbDatos_2
        '
        Me.cmbDatos_2.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbDatos_2.FormattingEnabled = True
        Me.cmbDatos_2.Location = New System.Drawing.Point(57, 8)
        Me.cmbDatos_2.Name = "cmbDatos_2"
        Me.cmbDatos_2.Size = New System.Drawing.Size(167, 21)
        Me.cmbDatos_2.TabIndex = 108
        '
        'Panel11
        '
        Me.Panel11.BackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.Panel11.Controls.Add(Me.cmdCondu_1)
        Me.Panel11.Location = New System.Drawing.Point(0, 42)
        Me.Panel11.Name = "Panel11"
        Me.Panel11.Size = New System.Drawing.Size(46, 28)
        Me.Panel11.TabIndex = 107
        '
        'cmdCondu_1
        '
        Me.cmdCondu_1.BackgroundImage = CType(resources.GetObject("cmdCondu_1.BackgroundImage"), System.Drawing.Image)
        Me.cmdCondu_1.Text = "..."
        Me.cmdCondu_1.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.cmdCondu_1.Location = New System.Drawing.Point(7, 2)
        Me.cmdCondu_1.Name = "cmdCondu_1"
        Me.cmdCondu_1.Size = New System.Drawing.Size(32, 23)
        Me.cmdCondu_1.TabIndex = 97
        Me.cmdCondu_1.UseVisualStyleBackColor = True
        '
        'Panel10
        '
        Me.Panel10.BackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.Panel10.Controls.Add(Me.Tramo_14)
        Me.Panel10.Controls.Add(Me.Tramo_13)
        Me.Panel10.Controls.Add(Me.Tramo_12)
        Me.Panel10.Controls.Add(Me.Tramo_11)
        Me.Panel10.Controls.Add(Me.lblTramo_14)
        Me.Panel10.Controls.Add(Me.lblTramo_13)
        Me.Panel10.Controls.Add(Me.lblTramo_12)
        Me.Panel10.Controls.Add(Me.lblTramo_11)
        Me.Panel10.Controls.Add(Me.Label6)
        Me.Panel10.Controls.Add(Me.Label5)
        Me.Panel10.Controls.Add(Me.Label4)
        Me.Panel10.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.Panel10.Location = New System.Drawing.Point(0, 69)
        Me.Panel10.Name = "Panel10"
        Me.Panel10.Size = New System.Drawing.Size(285, 54)
        Me.Panel10.TabIndex = 106
        '
        'Tramo_14
        '
        Me.Tramo_14.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Tramo_14.Enabled = False
        Me.Tramo_14.Location = New System.Drawing.Point(191, 30)
        Me.Tramo_14.Name = "Tramo_14"
        Me.Tramo_14.ReadOnly = True
        Me.Tramo_14.Size = New System.Drawing.Size(47, 20)
        Me.Tramo_14.TabIndex = 104
        Me.Tramo_14.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Tramo_13
        '
        Me.Tramo_13.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Tramo_13.Enabled = False
        Me.Tramo_13.Location = New System.Drawing.Point(191, 3)
        Me.Tramo_13.Name = "Tramo_13"
        Me.Tramo_13.ReadOnly = True
        Me.Tramo_13.Size = New System.Drawing.Size(47, 20)
        Me.Tramo_13.TabIndex = 102
        Me.Tramo_13.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'Tramo_12
        '
        Me.Tramo_12.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Tramo_12.Enabled = False
        Me.Tramo_12.Location = New System.Drawing.Point(56, 30)
        Me.Tramo_12.Name = "Tramo_12"
        Me.Tramo_12.ReadOnly = True
        Me.Tramo_12.Size = New System.Drawing.Size(47, 20)
        Me.Tramo_12.TabIndex = 100
        Me.Tramo_12.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Tramo_11
        '
        Me.Tramo_11.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Tramo_11.Enabled = False
        Me.Tramo_11.Location = New System.Drawing.Point(56, 3)
        Me.Tramo_11.Name = "Tramo_11"
        Me.Tramo_11.ReadOnly = True
        Me.Tramo_11.Size = New System.Drawing.Size(47, 20)
        Me.Tramo_11.TabIndex = 98
        Me.Tramo_11.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'lblTramo_14
        '
        Me.lblTramo_14.AutoSize = True
        Me.lblTramo_14.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblTramo_14.Location = New System.Drawing.Point(131, 27)
        Me.lblTramo_14.Name = "lblTramo_14"
        Me.lblTramo_14.Size = New System.Drawing.Size(57, 26)
        Me.lblTramo_14.TabIndex = 105
        Me.lblTramo_14.Text = "Presión " & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "de  trabajo"
        '
        'lblTramo_13
        '
        Me.lblTramo_13.AutoSize = True
        Me.lblTramo_13.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblTramo_13.Location = New System.Drawing.Point(131, 7)
        Me.lblTramo_13.Name = "lblTramo_13"
        Me.lblTramo_13.Size = New System.Drawing.Size(44, 13)
        Me.lblTramo_13.TabIndex = 103
        Me.lblTramo_13.Text = "Material"
        '
        'lblTramo_12
        '
        Me.lblTramo_12.AutoSize = True
        Me.lblTramo_12.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblTramo_12.Location = New System.Drawing.Point(4, 34)
        Me.lblTramo_12.Name = "lblTramo_12"
        Me.lblTramo_12.Size = New System.Drawing.Size(45, 13)
        Me.lblTramo_12.TabIndex = 101
        Me.lblTramo_12.Text = "Espesor"
        '
        'lblTramo_11
        '
        Me.lblTramo_11.AutoSize = True
        Me.lblTramo_11.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblTramo_11.Location = New System.Drawing.Point(4, 7)
        Me.lblTramo_11.Name = "lblTramo_11"
        Me.lblTramo_11.Size = New System.Drawing.Size(49, 13)
        Me.lblTramo_11.TabIndex = 99
        Me.lblTramo_11.Text = "Diámetro"
        '
        'Label6
        '
        Me.Label6.AutoSize = True
        Me.Label6.BackColor = System.Drawing.Color.Transparent
        Me.Label6.Font = New System.Drawing.Font("Microsoft Sans Serif", 6.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label6.Location = New System.Drawing.Point(240, 34)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(40, 12)
        Me.Label6.TabIndex = 108
        Me.Label6.Text = "kg/cm²"
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.BackColor = System.Drawing.Color.Transparent
        Me.Label5.Font = New System.Drawing.Font("Microsoft Sans Serif", 6.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label5.Location = New System.Drawing.Point(104, 34)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(23, 12)
        Me.Label5.TabIndex = 107
        Me.Label5.Text = "mm"
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.BackColor = System.Drawing.Color.Transparent
        Me.Label4.Font = New System.Drawing.Font("Microsoft Sans Serif", 6.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label4.Location = New System.Drawing.Point(104, 6)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(23, 12)
        Me.Label4.TabIndex = 106
        Me.Label4.Text = "mm"
        '
        'chkDatos_2
        '
        Me.chkDatos_2.AutoSize = True
        Me.chkDatos_2.BackColor = System.Drawing.Color.Transparent
        Me.chkDatos_2.Location = New System.Drawing.Point(211, 28)
        Me.chkDatos_2.Name = "chkDatos_2"
        Me.chkDatos_2.Size = New System.Drawing.Size(71, 17)
        Me.chkDatos_2.TabIndex = 109
        Me.chkDatos_2.Text = "¿Abierta?"
        Me.chkDatos_2.UseVisualStyleBackColor = False
        '
        'chkDatos_1
        '
        Me.chkDatos_1.AutoSize = True
        Me.chkDatos_1.BackColor = System.Drawing.Color.Transparent
        Me.chkDatos_1.Location = New System.Drawing.Point(416, 135)
        Me.chkDatos_1.Name = "chkDatos_1"
        Me.chkDatos_1.Size = New System.Drawing.Size(110, 17)
        Me.chkDatos_1.TabIndex = 79
        Me.chkDatos_1.Text = "¿Es el nodo final?"
        Me.chkDatos_1.UseVisualStyleBackColor = False
        '
        'Panel3
        '
        Me.Panel3.Controls.Add(Me.panLimiteCal)
        Me.Panel3.Controls.Add(Me.lblRotulo_20)
        Me.Panel3.Controls.Add(Me.txtDatos_20)
        Me.Panel3.Controls.Add(Me.lblUnis_20)
        Me.Panel3.Controls.Add(Me.txtDatos_17)
        Me.Panel3.Controls.Add(Me.lblRotulo_18)
        Me.Panel3.Controls.Add(Me.txtDatos_18)
        Me.Panel3.Controls.Add(Me.lblRotulo_17)
        Me.Panel3.Controls.Add(Me.lblUnis_18)
        Me.Panel3.Controls.Add(Me.lblUnis_17)
        Me.Panel3.Location = New System.Drawing.Point(291, 217)
        Me.Panel3.Name = "Panel3"
        Me.Panel3.Size = New System.Drawing.Size(236, 156)
        Me.Panel3.TabIndex = 98
        '
        'panLimiteCal
        '
        Me.panLimiteCal.Controls.Add(Me.chkDatos_5)
        Me.panLimiteCal.Controls.Add(Me.chkDatos_4)
        Me.panLimiteCal.Controls.Add(Me.Label11)
        Me.panLimiteCal.Controls.Add(Me.Label10)
        Me.panLimiteCal.Controls.Add(Me.txtDatos_32)
        Me.panLimiteCal.Controls.Add(Me.txtDatos_30)
        Me.panLimiteCal.Controls.Add(Me.txtDatos_31)
        Me.panLimiteCal.Controls.Add(Me.txtDatos_29)
        Me.panLimiteCal.Controls.Add(Me.lblUnis_30)
        Me.panLimiteCal.Controls.Add(Me.lblUnis_29)
        Me.panLimiteCal.Controls.Add(Me.lblRotulo_30)
        Me.panLimiteCal.Controls.Add(Me.lblRotulo_29)
        Me.panLimiteCal.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.panLimiteCal.Location = New System.Drawing.Point(0, 83)
        Me.panLimiteCal.Name = "panLimiteCal"
        Me.panLimiteCal.Size = New System.Drawing.Size(236, 73)
        Me.panLimiteCal.TabIndex = 96
        '
        'chkDatos_5
        '
        Me.chkDatos_5.AutoSize = True
        Me.chkDatos_5.BackColor = System.Drawing.Color.Transparent
        Me.chkDatos_5.Location = New System.Drawing.Point(6, 48)
        Me.chkDatos_5.Name = "chkDatos_5"
        Me.chkDatos_5.Size = New System.Drawing.Size(15, 14)
        Me.chkDatos_5.TabIndex = 138
        Me.chkDatos_5.UseVisualStyleBackColor = False
        '
        'chkDatos_4
        '
        Me.chkDatos_4.AutoSize = True
        Me.chkDatos_4.BackColor = System.Drawing.Color.Transparent
        Me.chkDatos_4.Location = New System.Drawing.Point(6, 24)
        Me.chkDatos_4.Name = "chkDatos_4"
        Me.chkDatos_4.Size = New System.Drawing.Size(15, 14)
        Me.chkDatos_4.TabIndex = 137
        Me.chkDatos_4.UseVisualStyleBackColor = False
        '
        'Label11
        '
        Me.Label11.AutoSize = True
        Me.Label11.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label11.Location = New System.Drawing.Point(143, 3)
        Me.Label11.Name = "Label11"
        Me.Label11.Size = New System.Drawing.Size(52, 13)
        Me.Label11.TabIndex = 95
        Me.Label11.Text = "superior"
        Me.Label11.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Label10
        '
        Me.Label10.AutoSize = True
        Me.Label10.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label10.Location = New System.Drawing.Point(92, 3)
        Me.Label10.Name = "Label10"
        Me.Label10.Size = New System.Drawing.Size(46, 13)
        Me.Label10.TabIndex = 94
        Me.Label10.Text = "inferior"
        Me.Label10.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'txtDatos_32
        '
        Me.txtDatos_32.AcceptsReturn = True
        Me.txtDatos_32.BackColor = System.Drawing.SystemColors.Window
        Me.txtDatos_32.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.txtDatos_32.ForeColor = System.Drawing.SystemColors.WindowText
        Me.txtDatos_32.Location = New System.Drawing.Point(144, 44)
        Me.txtDatos_32.MaxLength = 0
        Me.txtDatos_32.Name = "txtDatos_32"
        Me.txtDatos_32.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.txtDatos_32.Size = New System.Drawing.Size(45, 20)
        Me.txtDatos_32.TabIndex = 93
        Me.txtDatos_32.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'txtDatos_30
        '
        Me.txtDatos_30.AcceptsReturn = True
        Me.txtDatos_30.BackColor = System.Drawing.SystemColors.Window
        Me.txtDatos_30.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.txtDatos_30.ForeColor = System.Drawing.SystemColors.WindowText
        Me.txtDatos_30.Location = New System.Drawing.Point(144, 20)
        Me.txtDatos_30.MaxLength = 0
        Me.txtDatos_30.Name = "txtDatos_30"
        Me.txtDatos_30.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.txtDatos_30.Size = New System.Drawing.Size(45, 20)
        Me.txtDatos_30.TabIndex = 92
        Me.txtDatos_30.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'txtDatos_31
        '
        Me.txtDatos_31.AcceptsReturn = True
        Me.txtDatos_31.BackColor = System.Drawing.SystemColors.Window
        Me.txtDatos_31.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.txtDatos_31.ForeColor = System.Drawing.SystemColors.WindowText
        Me.txtDatos_31.Location = New System.Drawing.Point(95, 44)
        Me.txtDatos_31.MaxLength = 0
        Me.txtDatos_31.Name = "txtDatos_31"
        Me.txtDatos_31.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.txtDatos_31.Size = New System.Drawing.Size(45, 20)
        Me.txtDatos_31.TabIndex = 89
        Me.txtDatos_31.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'txtDatos_29
        '
        Me.txtDatos_29.AcceptsReturn = True
        Me.txtDatos_29.BackColor = System.Drawing.SystemColors.Window
        Me.txtDatos_29.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.txtDatos_29.ForeColor = System.Drawing.SystemColors.WindowText
        Me.txtDatos_29.Location = New System.Drawing.Point(95, 20)
        Me.txtDatos_29.MaxLength = 0
        Me.txtDatos_29.Name = "txtDatos_29"
        Me.txtDatos_29.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.txtDatos_29.Size = New System.Drawing.Size(45, 20)
        Me.txtDatos_29.TabIndex = 86
        Me.txtDatos_29.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'lblUnis_30
        '
        Me.lblUnis_30.AutoSize = True
        Me.lblUnis_30.BackColor = System.Drawing.Color.Transparent
        Me.lblUnis_30.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblUnis_30.Location = New System.Drawing.Point(189, 47)
        Me.lblUnis_30.Name = "lblUnis_30"
        Me.lblUnis_30.Size = New System.Drawing.Size(35, 15)
        Me.lblUnis_30.TabIndex = 91
        Me.lblUnis_30.Text = "mg/l"
        '
        'lblUnis_29
        '
        Me.lblUnis_29.AutoSize = True
        Me.lblUnis_29.BackColor = System.Drawing.Color.Transparent
        Me.lblUnis_29.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblUnis_29.Location = New System.Drawing.Point(189, 23)
        Me.lblUnis_29.Name = "lblUnis_29"
        Me.lblUnis_29.Size = New System.Drawing.Size(35, 15)
        Me.lblUnis_29.TabIndex = 88
        Me.lblUnis_29.Text = "mg/l"
        '
        'lblRotulo_30
        '
        Me.lblRotulo_30.AutoSize = True
        Me.lblRotulo_30.BackColor = System.Drawing.Color.Transparent
        Me.lblRotulo_30.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblRotulo_30.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblRotulo_30.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblRotulo_30.Location = New System.Drawing.Point(24, 48)
        Me.lblRotulo_30.Name = "lblRotulo_30"
        Me.lblRotulo_30.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lblRotulo_30.Size = New System.Drawing.Size(69, 13)
        Me.lblRotulo_30.TabIndex = 90
        Me.lblRotulo_30.Text = "Límites sol. 2"
        Me.lblRotulo_30.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lblRotulo_29
        '
        Me.lblRotulo_29.AutoSize = True
        Me.lblRotulo_29.BackColor = System.Drawing.Color.Transparent
        Me.lblRotulo_29.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblRotulo_29.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblRotulo_29.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblRotulo_29.Location = New System.Drawing.Point(24, 24)
        Me.lblRotulo_29.Name = "lblRotulo_29"
        Me.lblRotulo_29.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lblRotulo_29.Size = New System.Drawing.Size(69, 13)
        Me.lblRotulo_29.TabIndex = 87
        Me.lblRotulo_29.Text = "Límites sol. 1"
        Me.lblRotulo_29.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lblRotulo_20
        '
        Me.lblRotulo_20.AutoSize = True
        Me.lblRotulo_20.BackColor = System.Drawing.Color.Transparent
        Me.lblRotulo_20.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblRotulo_20.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblRotulo_20.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblRotulo_20.Location = New System.Drawing.Point(6, 63)
        Me.lblRotulo_20.Name = "lblRotulo_20"
        Me.lblRotulo_20.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lblRotulo_20.Size = New System.Drawing.Size(99, 13)
        Me.lblRotulo_20.TabIndex = 84
        Me.lblRotulo_20.Text = "Calidad inicial sol. 2"
        Me.lblRotulo_20.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'txtDatos_20
        '
        Me.txtDatos_20.AcceptsReturn = True
        Me.txtDatos_20.BackColor = System.Drawing.SystemColors.Window
        Me.txtDatos_20.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.txtDatos_20.ForeColor = System.Drawing.SystemColors.WindowText
        Me.txtDatos_20.Location = New System.Drawing.Point(126, 59)
        Me.txtDatos_20.MaxLength = 0
        Me.txtDatos_20.Name = "txtDatos_20"
        Me.txtDatos_20.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.txtDatos_20.Size = New System.Drawing.Size(63, 20)
        Me.txtDatos_20.TabIndex = 83
        Me.txtDatos_20.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'lblUnis_20
        '
        Me.lblUnis_20.AutoSize = True
        Me.lblUnis_20.BackColor = System.Drawing.Color.Transparent
        Me.lblUnis_20.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblUnis_20.Location = New System.Drawing.Point(189, 62)
        Me.lblUnis_20.Name = "lblUnis_20"
        Me.lblUnis_20.Size = New System.Drawing.Size(35, 15)
        Me.lblUnis_20.TabIndex = 85
        Me.lblUnis_20.Text = "mg/l"
        '
        'txtDatos_17
        '
        Me.txtDatos_17.AcceptsReturn = True
        Me.txtDatos_17.BackColor = System.Drawing.SystemColors.Window
        Me.txtDatos_17.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.txtDatos_17.ForeColor = System.Drawing.SystemColors.WindowText
        Me.txtDatos_17.Location = New System.Drawing.Point(126, 8)
        Me.txtDatos_17.MaxLength = 0
        Me.txtDatos_17.Name = "txtDatos_17"
        Me.txtDatos_17.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.txtDatos_17.Size = New System.Drawing.Size(63, 20)
        Me.txtDatos_17.TabIndex = 80
        Me.txtDatos_17.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'lblRotulo_18
        '
        Me.lblRotulo_18.AutoSize = True
        Me.lblRotulo_18.BackColor = System.Drawing.Color.Transparent
        Me.lblRotulo_18.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblRotulo_18.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblRotulo_18.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblRotulo_18.Location = New System.Drawing.Point(6, 39)
        Me.lblRotulo_18.Name = "lblRotulo_18"
        Me.lblRotulo_18.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lblRotulo_18.Size = New System.Drawing.Size(99, 13)
        Me.lblRotulo_18.TabIndex = 69
        Me.lblRotulo_18.Text = "Calidad inicial sol. 1"
        Me.lblRotulo_18.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'txtDatos_18
        '
        Me.txtDatos_18.AcceptsReturn = True
        Me.txtDatos_18.BackColor = System.Drawing.SystemColors.Window
        Me.txtDatos_18.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.txtDatos_18.ForeColor = System.Drawing.SystemColors.WindowText
        Me.txtDatos_18.Location = New System.Drawing.Point(126, 35)
        Me.txtDatos_18.MaxLength = 0
        Me.txtDatos_18.Name = "txtDatos_18"
        Me.txtDatos_18.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.txtDatos_18.Size = New System.Drawing.Size(63, 20)
        Me.txtDatos_18.TabIndex = 68
        Me.txtDatos_18.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'lblRotulo_17
        '
        Me.lblRotulo_17.BackColor = System.Drawing.Color.Transparent
        Me.lblRotulo_17.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblRotulo_17.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblRotulo_17.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblRotulo_17.Location = New System.Drawing.Point(6, 4)
        Me.lblRotulo_17.Name = "lblRotulo_17"
        Me.lblRotulo_17.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lblRotulo_17.Size = New System.Drawing.Size(90, 26)
        Me.lblRotulo_17.TabIndex = 81
        Me.lblRotulo_17.Text = "Coste de las aportaciones"
        Me.lblRotulo_17.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lblUnis_18
        '
        Me.lblUnis_18.AutoSize = True
        Me.lblUnis_18.BackColor = System.Drawing.Color.Transparent
        Me.lblUnis_18.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblUnis_18.Location = New System.Drawing.Point(189, 38)
        Me.lblUnis_18.Name = "lblUnis_18"
        Me.lblUnis_18.Size = New System.Drawing.Size(35, 15)
        Me.lblUnis_18.TabIndex = 72
        Me.lblUnis_18.Text = "mg/l"
        '
        'lblUnis_17
        '
        Me.lblUnis_17.AutoSize = True
        Me.lblUnis_17.BackColor = System.Drawing.Color.Transparent
        Me.lblUnis_17.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblUnis_17.Location = New System.Drawing.Point(189, 11)
        Me.lblUnis_17.Name = "lblUnis_17"
        Me.lblUnis_17.Size = New System.Drawing.Size(36, 15)
        Me.lblUnis_17.TabIndex = 82
        Me.lblUnis_17.Text = "€/m³"
        '
        'txtDatos_7
        '
        Me.txtDatos_7.AcceptsReturn = True
        Me.txtDatos_7.BackColor = System.Drawing.SystemColors.Window
        Me.txtDatos_7.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.txtDatos_7.ForeColor = System.Drawing.SystemColors.WindowText
        Me.txtDatos_7.Location = New System.Drawing.Point(413, 186)
        Me.txtDatos_7.MaxLength = 0
        Me.txtDatos_7.Name = "txtDatos_7"
        Me.txtDatos_7.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.txtDatos_7.Size = New System.Drawing.Size(63, 20)
        Me.txtDatos_7.TabIndex = 66
        Me.txtDatos_7.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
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
        Me.GroupBox2.TabIndex = 35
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
        Me.Panel2.Size = New System.Drawing.Size(285, 123)
        Me.Panel2.TabIndex = 95
        '
        'txtDatos_14
        '
        Me.txtDatos_14.AcceptsReturn = True
        Me.txtDatos_14.BackColor = System.Drawing.SystemColors.Window
        Me.txtDatos_14.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.txtDatos_14.ForeColor = System.Drawing.SystemColors.WindowText
        Me.txtDatos_14.Location = New System.Drawing.Point(236, 18)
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
        Me.lblRotulo_14.Location = New System.Drawing.Point(249, 2)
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
        Me.lblUnis_10.Location = New System.Drawing.Point(213, 70)
        Me.lblUnis_10.Name = "lblUnis_10"
        Me.lblUnis_10.Size = New System.Drawing.Size(32, 15)
        Me.lblUnis_10.TabIndex = 85
        Me.lblUnis_10.Text = "hm³"
        '
        'txtDatos_10
        '
        Me.txtDatos_10.AcceptsReturn = True
        Me.txtDatos_10.BackColor = System.Drawing.SystemColors.Window
        Me.txtDatos_10.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.txtDatos_10.ForeColor = System.Drawing.SystemColors.WindowText
        Me.txtDatos_10.Location = New System.Drawing.Point(104, 69)
        Me.txtDatos_10.MaxLength = 0
        Me.txtDatos_10.Name = "txtDatos_10"
        Me.txtDatos_10.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.txtDatos_10.Size = New System.Drawing.Size(107, 20)
        Me.txtDatos_10.TabIndex = 83
        Me.txtDatos_10.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'lblRotulo_10
        '
        Me.lblRotulo_10.BackColor = System.Drawing.Color.Transparent
        Me.lblRotulo_10.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblRotulo_10.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblRotulo_10.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblRotulo_10.Location = New System.Drawing.Point(10, 64)
        Me.lblRotulo_10.Name = "lblRotulo_10"
        Me.lblRotulo_10.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lblRotulo_10.Size = New System.Drawing.Size(91, 26)
        Me.lblRotulo_10.TabIndex = 84
        Me.lblRotulo_10.Text = "Volumen mínimo"
        Me.lblRotulo_10.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lblUnis_11
        '
        Me.lblUnis_11.AutoSize = True
        Me.lblUnis_11.BackColor = System.Drawing.Color.Transparent
        Me.lblUnis_11.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblUnis_11.Location = New System.Drawing.Point(213, 94)
        Me.lblUnis_11.Name = "lblUnis_11"
        Me.lblUnis_11.Size = New System.Drawing.Size(32, 15)
        Me.lblUnis_11.TabIndex = 76
        Me.lblUnis_11.Text = "hm³"
        '
        'txtDatos_11
        '
        Me.txtDatos_11.AcceptsReturn = True
        Me.txtDatos_11.BackColor = System.Drawing.SystemColors.Window
        Me.txtDatos_11.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.txtDatos_11.ForeColor = System.Drawing.SystemColors.WindowText
        Me.txtDatos_11.Location = New System.Drawing.Point(104, 93)
        Me.txtDatos_11.MaxLength = 0
        Me.txtDatos_11.Name = "txtDatos_11"
        Me.txtDatos_11.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.txtDatos_11.Size = New System.Drawing.Size(107, 20)
        Me.txtDatos_11.TabIndex = 74
        Me.txtDatos_11.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'lblRotulo_11
        '
        Me.lblRotulo_11.BackColor = System.Drawing.Color.Transparent
        Me.lblRotulo_11.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblRotulo_11.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblRotulo_11.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblRotulo_11.Location = New System.Drawing.Point(10, 90)
        Me.lblRotulo_11.Name = "lblRotulo_11"
        Me.lblRotulo_11.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lblRotulo_11.Size = New System.Drawing.Size(91, 26)
        Me.lblRotulo_11.TabIndex = 75
        Me.lblRotulo_11.Text = "Volumen mínimo"
        Me.lblRotulo_11.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lblUnis_9
        '
        Me.lblUnis_9.AutoSize = True
        Me.lblUnis_9.BackColor = System.Drawing.Color.Transparent
        Me.lblUnis_9.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblUnis_9.Location = New System.Drawing.Point(213, 46)
        Me.lblUnis_9.Name = "lblUnis_9"
        Me.lblUnis_9.Size = New System.Drawing.Size(32, 15)
        Me.lblUnis_9.TabIndex = 73
        Me.lblUnis_9.Text = "hm³"
        '
        'txtDatos_9
        '
        Me.txtDatos_9.AcceptsReturn = True
        Me.txtDatos_9.BackColor = System.Drawing.SystemColors.Window
        Me.txtDatos_9.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.txtDatos_9.ForeColor = System.Drawing.SystemColors.WindowText
        Me.txtDatos_9.Location = New System.Drawing.Point(104, 45)
        Me.txtDatos_9.MaxLength = 0
        Me.txtDatos_9.Name = "txtDatos_9"
        Me.txtDatos_9.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.txtDatos_9.Size = New System.Drawing.Size(107, 20)
        Me.txtDatos_9.TabIndex = 70
        Me.txtDatos_9.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'lblRotulo_9
        '
        Me.lblRotulo_9.BackColor = System.Drawing.Color.Transparent
        Me.lblRotulo_9.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblRotulo_9.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblRotulo_9.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblRotulo_9.Location = New System.Drawing.Point(10, 41)
        Me.lblRotulo_9.Name = "lblRotulo_9"
        Me.lblRotulo_9.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lblRotulo_9.Size = New System.Drawing.Size(91, 26)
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
        Me.lblCombo_1.Location = New System.Drawing.Point(9, 1)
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
        Me.cmbDatos_1.Location = New System.Drawing.Point(12, 18)
        Me.cmbDatos_1.Name = "cmbDatos_1"
        Me.cmbDatos_1.Size = New System.Drawing.Size(220, 21)
        Me.cmbDatos_1.TabIndex = 62
        '
        'GroupBox5
        '
        Me.GroupBox5.Controls.Add(Me.chkCandado_0)
        Me.GroupBox5.Controls.Add(Me.txtDatos_15)
        Me.GroupBox5.Controls.Add(Me.lblRotulo_15)
        Me.GroupBox5.Controls.Add(Me.txtDatos_6)
        Me.GroupBox5.Controls.Add(Me.txtDatos_5)
        Me.GroupBox5.Controls.Add(Me.txtDatos_4)
        Me.GroupBox5.Controls.Add(Me.lblRotulo_4)
        Me.GroupBox5.Controls.Add(Me.lblRotulo_6)
        Me.GroupBox5.Controls.Add(Me.lblRotulo_5)
        Me.GroupBox5.Controls.Add(Me.txtDatos_3)
        Me.GroupBox5.Controls.Add(Me.lblRotulo_3)
        Me.GroupBox5.Controls.Add(Me.lblTitulo_0)
        Me.GroupBox5.Location = New System.Drawing.Point(298, 10)
        Me.GroupBox5.Name = "GroupBox5"
        Me.GroupBox5.Size = New System.Drawing.Size(223, 122)
        Me.GroupBox5.TabIndex = 78
        Me.GroupBox5.TabStop = False
        Me.GroupBox5.Text = "Nodo"
        '
        'chkCandado_0
        '
        Me.chkCandado_0.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.chkCandado_0.Appearance = System.Windows.Forms.Appearance.Button
        Me.chkCandado_0.BackColor = System.Drawing.Color.Transparent
        Me.chkCandado_0.BackgroundImage = My.Resources.Resources.lock_open
        Me.chkCandado_0.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.chkCandado_0.CheckAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.chkCandado_0.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.chkCandado_0.Location = New System.Drawing.Point(6, 59)
        Me.chkCandado_0.Name = "chkCandado_0"
        Me.chkCandado_0.Size = New System.Drawing.Size(25, 25)
        Me.chkCandado_0.TabIndex = 126
        Me.chkCandado_0.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.chkCandado_0.UseVisualStyleBackColor = False
        '
        'txtDatos_15
        '
        Me.txtDatos_15.AcceptsReturn = True
        Me.txtDatos_15.BackColor = System.Drawing.SystemColors.Window
        Me.txtDatos_15.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.txtDatos_15.ForeColor = System.Drawing.SystemColors.WindowText
        Me.txtDatos_15.Location = New System.Drawing.Point(162, 99)
        Me.txtDatos_15.MaxLength = 0
        Me.txtDatos_15.Name = "txtDatos_15"
        Me.txtDatos_15.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.txtDatos_15.Size = New System.Drawing.Size(57, 20)
        Me.txtDatos_15.TabIndex = 62
        Me.txtDatos_15.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'lblRotulo_15
        '
        Me.lblRotulo_15.AutoSize = True
        Me.lblRotulo_15.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblRotulo_15.Location = New System.Drawing.Point(183, 81)
        Me.lblRotulo_15.Name = "lblRotulo_15"
        Me.lblRotulo_15.Size = New System.Drawing.Size(15, 13)
        Me.lblRotulo_15.TabIndex = 63
        Me.lblRotulo_15.Text = "Z"
        Me.lblRotulo_15.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'txtDatos_6
        '
        Me.txtDatos_6.AcceptsReturn = True
        Me.txtDatos_6.BackColor = System.Drawing.SystemColors.Window
        Me.txtDatos_6.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.txtDatos_6.ForeColor = System.Drawing.SystemColors.WindowText
        Me.txtDatos_6.Location = New System.Drawing.Point(83, 99)
        Me.txtDatos_6.MaxLength = 0
        Me.txtDatos_6.Name = "txtDatos_6"
        Me.txtDatos_6.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.txtDatos_6.Size = New System.Drawing.Size(75, 20)
        Me.txtDatos_6.TabIndex = 56
        Me.txtDatos_6.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'txtDatos_5
        '
        Me.txtDatos_5.AcceptsReturn = True
        Me.txtDatos_5.BackColor = System.Drawing.SystemColors.Window
        Me.txtDatos_5.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.txtDatos_5.ForeColor = System.Drawing.SystemColors.WindowText
        Me.txtDatos_5.Location = New System.Drawing.Point(4, 99)
        Me.txtDatos_5.MaxLength = 0
        Me.txtDatos_5.Name = "txtDatos_5"
        Me.txtDatos_5.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.txtDatos_5.Size = New System.Drawing.Size(75, 20)
        Me.txtDatos_5.TabIndex = 55
        Me.txtDatos_5.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'txtDatos_4
        '
        Me.txtDatos_4.AcceptsReturn = True
        Me.txtDatos_4.BackColor = System.Drawing.SystemColors.Window
        Me.txtDatos_4.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.txtDatos_4.ForeColor = System.Drawing.SystemColors.WindowText
        Me.txtDatos_4.Location = New System.Drawing.Point(108, 38)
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
        Me.lblRotulo_4.Location = New System.Drawing.Point(58, 41)
        Me.lblRotulo_4.Name = "lblRotulo_4"
        Me.lblRotulo_4.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lblRotulo_4.Size = New System.Drawing.Size(44, 13)
        Me.lblRotulo_4.TabIndex = 61
        Me.lblRotulo_4.Text = "Número"
        Me.lblRotulo_4.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'lblRotulo_6
        '
        Me.lblRotulo_6.AutoSize = True
        Me.lblRotulo_6.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblRotulo_6.Location = New System.Drawing.Point(113, 81)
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
        Me.lblRotulo_5.Location = New System.Drawing.Point(34, 81)
        Me.lblRotulo_5.Name = "lblRotulo_5"
        Me.lblRotulo_5.Size = New System.Drawing.Size(15, 13)
        Me.lblRotulo_5.TabIndex = 57
        Me.lblRotulo_5.Text = "X"
        Me.lblRotulo_5.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'txtDatos_3
        '
        Me.txtDatos_3.AcceptsReturn = True
        Me.txtDatos_3.BackColor = System.Drawing.SystemColors.Window
        Me.txtDatos_3.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.txtDatos_3.ForeColor = System.Drawing.SystemColors.WindowText
        Me.txtDatos_3.Location = New System.Drawing.Point(32, 14)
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
        Me.lblRotulo_3.Location = New System.Drawing.Point(2, 17)
        Me.lblRotulo_3.Name = "lblRotulo_3"
        Me.lblRotulo_3.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lblRotulo_3.Size = New System.Drawing.Size(28, 13)
        Me.lblRotulo_3.TabIndex = 37
        Me.lblRotulo_3.Text = "Tipo"
        Me.lblRotulo_3.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'lblTitulo_0
        '
        Me.lblTitulo_0.AutoSize = True
        Me.lblTitulo_0.BackColor = System.Drawing.Color.Transparent
        Me.lblTitulo_0.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblTitulo_0.Location = New System.Drawing.Point(54, 63)
        Me.lblTitulo_0.Name = "lblTitulo_0"
        Me.lblTitulo_0.Size = New System.Drawing.Size(115, 15)
        Me.lblTitulo_0.TabIndex = 59
        Me.lblTitulo_0.Text = "Coordenadas y cota"
        '
        'cmbDatos_0
        '
        Me.cmbDatos_0.FormattingEnabled = True
        Me.cmbDatos_0.Location = New System.Drawing.Point(301, 159)
        Me.cmbDatos_0.Name = "cmbDatos_0"
        Me.cmbDatos_0.Size = New System.Drawing.Size(220, 21)
        Me.cmbDatos_0.TabIndex = 77
        '
        'lblRotulo_7
        '
        Me.lblRotulo_7.AutoSize = True
        Me.lblRotulo_7.BackColor = System.Drawing.Color.Transparent
        Me.lblRotulo_7.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblRotulo_7.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblRotulo_7.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblRotulo_7.Location = New System.Drawing.Point(298, 190)
        Me.lblRotulo_7.Name = "lblRotulo_7"
        Me.lblRotulo_7.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lblRotulo_7.Size = New System.Drawing.Size(105, 13)
        Me.lblRotulo_7.TabIndex = 67
        Me.lblRotulo_7.Text = "Prioridad de la suelta"
        Me.lblRotulo_7.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'Panel1
        '
        Me.Panel1.Controls.Add(Me.txtDatos_12)
        Me.Panel1.Controls.Add(Me.lblRotulo_13)
        Me.Panel1.Controls.Add(Me.txtDatos_13)
        Me.Panel1.Controls.Add(Me.lblUnis_13)
        Me.Panel1.Controls.Add(Me.lblRotulo_12)
        Me.Panel1.Controls.Add(Me.lblUnis_12)
        Me.Panel1.Location = New System.Drawing.Point(6, 216)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(285, 61)
        Me.Panel1.TabIndex = 94
        '
        'txtDatos_12
        '
        Me.txtDatos_12.AcceptsReturn = True
        Me.txtDatos_12.BackColor = System.Drawing.SystemColors.Window
        Me.txtDatos_12.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.txtDatos_12.ForeColor = System.Drawing.SystemColors.WindowText
        Me.txtDatos_12.Location = New System.Drawing.Point(142, 8)
        Me.txtDatos_12.MaxLength = 0
        Me.txtDatos_12.Name = "txtDatos_12"
        Me.txtDatos_12.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.txtDatos_12.Size = New System.Drawing.Size(69, 20)
        Me.txtDatos_12.TabIndex = 80
        Me.txtDatos_12.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'lblRotulo_13
        '
        Me.lblRotulo_13.BackColor = System.Drawing.Color.Transparent
        Me.lblRotulo_13.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblRotulo_13.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblRotulo_13.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblRotulo_13.Location = New System.Drawing.Point(11, 31)
        Me.lblRotulo_13.Name = "lblRotulo_13"
        Me.lblRotulo_13.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lblRotulo_13.Size = New System.Drawing.Size(100, 26)
        Me.lblRotulo_13.TabIndex = 69
        Me.lblRotulo_13.Text = "Coeficiente de retorno al sistema"
        Me.lblRotulo_13.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'txtDatos_13
        '
        Me.txtDatos_13.AcceptsReturn = True
        Me.txtDatos_13.BackColor = System.Drawing.SystemColors.Window
        Me.txtDatos_13.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.txtDatos_13.ForeColor = System.Drawing.SystemColors.WindowText
        Me.txtDatos_13.Location = New System.Drawing.Point(142, 32)
        Me.txtDatos_13.MaxLength = 0
        Me.txtDatos_13.Name = "txtDatos_13"
        Me.txtDatos_13.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.txtDatos_13.Size = New System.Drawing.Size(69, 20)
        Me.txtDatos_13.TabIndex = 68
        Me.txtDatos_13.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'lblUnis_13
        '
        Me.lblUnis_13.AutoSize = True
        Me.lblUnis_13.BackColor = System.Drawing.Color.Transparent
        Me.lblUnis_13.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblUnis_13.Location = New System.Drawing.Point(213, 34)
        Me.lblUnis_13.Name = "lblUnis_13"
        Me.lblUnis_13.Size = New System.Drawing.Size(47, 15)
        Me.lblUnis_13.TabIndex = 72
        Me.lblUnis_13.Text = "[0 a 1]"
        '
        'lblRotulo_12
        '
        Me.lblRotulo_12.BackColor = System.Drawing.Color.Transparent
        Me.lblRotulo_12.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblRotulo_12.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblRotulo_12.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblRotulo_12.Location = New System.Drawing.Point(11, 4)
        Me.lblRotulo_12.Name = "lblRotulo_12"
        Me.lblRotulo_12.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lblRotulo_12.Size = New System.Drawing.Size(100, 26)
        Me.lblRotulo_12.TabIndex = 81
        Me.lblRotulo_12.Text = "Coeficiente de depuración"
        Me.lblRotulo_12.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lblUnis_12
        '
        Me.lblUnis_12.AutoSize = True
        Me.lblUnis_12.BackColor = System.Drawing.Color.Transparent
        Me.lblUnis_12.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblUnis_12.Location = New System.Drawing.Point(213, 10)
        Me.lblUnis_12.Name = "lblUnis_12"
        Me.lblUnis_12.Size = New System.Drawing.Size(31, 15)
        Me.lblUnis_12.TabIndex = 82
        Me.lblUnis_12.Text = "km²"
        '
        'lblCombo_0
        '
        Me.lblCombo_0.AutoSize = True
        Me.lblCombo_0.BackColor = System.Drawing.Color.Transparent
        Me.lblCombo_0.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblCombo_0.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblCombo_0.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblCombo_0.Location = New System.Drawing.Point(299, 142)
        Me.lblCombo_0.Name = "lblCombo_0"
        Me.lblCombo_0.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lblCombo_0.Size = New System.Drawing.Size(75, 13)
        Me.lblCombo_0.TabIndex = 64
        Me.lblCombo_0.Text = "Nodo receptor"
        Me.lblCombo_0.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'lblUnis_7
        '
        Me.lblUnis_7.AutoSize = True
        Me.lblUnis_7.BackColor = System.Drawing.Color.Transparent
        Me.lblUnis_7.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblUnis_7.Location = New System.Drawing.Point(476, 188)
        Me.lblUnis_7.Name = "lblUnis_7"
        Me.lblUnis_7.Size = New System.Drawing.Size(55, 15)
        Me.lblUnis_7.TabIndex = 97
        Me.lblUnis_7.Text = "[1 a 50]"
        '
        'TabPage_2
        '
        Me.TabPage_2.Controls.Add(Me.GroupBox_12)
        Me.TabPage_2.Controls.Add(Me.Panel4)
        Me.TabPage_2.Controls.Add(Me.GroupBox_11)
        Me.TabPage_2.Controls.Add(Me.panRig_10)
        Me.TabPage_2.Controls.Add(Me.panLef_10)
        Me.TabPage_2.Controls.Add(Me.panBot_10)
        Me.TabPage_2.Controls.Add(Me.panTop_10)
        Me.TabPage_2.Location = New System.Drawing.Point(4, 22)
        Me.TabPage_2.Name = "TabPage_2"
        Me.TabPage_2.Size = New System.Drawing.Size(719, 561)
        Me.TabPage_2.TabIndex = 1
        Me.TabPage_2.Text = "Demanda"
        Me.TabPage_2.UseVisualStyleBackColor = True
        '
        'GroupBox_12
        '
        Me.GroupBox_12.BackColor = System.Drawing.Color.Transparent
        Me.GroupBox_12.Controls.Add(Me.Label1)
        Me.GroupBox_12.Controls.Add(Me.cmdAccion_12)
        Me.GroupBox_12.Controls.Add(Me.DataGridView_12)
        Me.GroupBox_12.Dock = System.Windows.Forms.DockStyle.Fill
        Me.GroupBox_12.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.GroupBox_12.ForeColor = System.Drawing.Color.Brown
        Me.GroupBox_12.Location = New System.Drawing.Point(286, 10)
        Me.GroupBox_12.Name = "GroupBox_12"
        Me.GroupBox_12.Size = New System.Drawing.Size(408, 541)
        Me.GroupBox_12.TabIndex = 118
        Me.GroupBox_12.TabStop = False
        Me.GroupBox_12.Text = "Patrón de demanda diaria"
        '
        'Label1
        '
        Me.Label1.Anchor = System.Windows.Forms.AnchorStyles.Bottom
        Me.Label1.BackColor = System.Drawing.SystemColors.Info
        Me.Label1.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Label1.Location = New System.Drawing.Point(243, 514)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(64, 21)
        Me.Label1.TabIndex = 2
        Me.Label1.Text = "%"
        Me.Label1.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'cmdAccion_12
        '
        Me.cmdAccion_12.Anchor = System.Windows.Forms.AnchorStyles.Bottom
        Me.cmdAccion_12.BackColor = System.Drawing.Color.Transparent
        Me.cmdAccion_12.Cursor = System.Windows.Forms.Cursors.Default
        Me.cmdAccion_12.ForeColor = System.Drawing.SystemColors.ControlText
        Me.cmdAccion_12.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.cmdAccion_12.Location = New System.Drawing.Point(97, 514)
        Me.cmdAccion_12.Name = "cmdAccion_12"
        Me.cmdAccion_12.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cmdAccion_12.Size = New System.Drawing.Size(140, 21)
        Me.cmdAccion_12.TabIndex = 1
        Me.cmdAccion_12.Text = "Inicializar tabla"
        Me.cmdAccion_12.UseVisualStyleBackColor = False
        '
        'DataGridView_12
        '
        Me.DataGridView_12.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.DataGridView_12.Dock = System.Windows.Forms.DockStyle.Top
        Me.DataGridView_12.Location = New System.Drawing.Point(3, 16)
        Me.DataGridView_12.Name = "DataGridView_12"
        Me.DataGridView_12.Size = New System.Drawing.Size(402, 252)
        Me.DataGridView_12.TabIndex = 0
        '
        'Panel4
        '
        Me.Panel4.Dock = System.Windows.Forms.DockStyle.Left
        Me.Panel4.Location = New System.Drawing.Point(255, 10)
        Me.Panel4.Name = "Panel4"
        Me.Panel4.Size = New System.Drawing.Size(31, 541)
        Me.Panel4.TabIndex = 117
        '
        'GroupBox_11
        '
        Me.GroupBox_11.BackColor = System.Drawing.Color.Transparent
        Me.GroupBox_11.Controls.Add(Me.cmdAccion_11)
        Me.GroupBox_11.Controls.Add(Me.DataGridView_11)
        Me.GroupBox_11.Dock = System.Windows.Forms.DockStyle.Left
        Me.GroupBox_11.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.GroupBox_11.ForeColor = System.Drawing.Color.Brown
        Me.GroupBox_11.Location = New System.Drawing.Point(25, 10)
        Me.GroupBox_11.Name = "GroupBox_11"
        Me.GroupBox_11.Size = New System.Drawing.Size(230, 541)
        Me.GroupBox_11.TabIndex = 6
        Me.GroupBox_11.TabStop = False
        Me.GroupBox_11.Text = "Patrón de demanda mensual"
        '
        'cmdAccion_11
        '
        Me.cmdAccion_11.Anchor = System.Windows.Forms.AnchorStyles.Bottom
        Me.cmdAccion_11.BackColor = System.Drawing.Color.Transparent
        Me.cmdAccion_11.Cursor = System.Windows.Forms.Cursors.Default
        Me.cmdAccion_11.ForeColor = System.Drawing.SystemColors.ControlText
        Me.cmdAccion_11.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.cmdAccion_11.Location = New System.Drawing.Point(45, 514)
        Me.cmdAccion_11.Name = "cmdAccion_11"
        Me.cmdAccion_11.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cmdAccion_11.Size = New System.Drawing.Size(140, 21)
        Me.cmdAccion_11.TabIndex = 1
        Me.cmdAccion_11.Text = "Inicializar tabla"
        Me.cmdAccion_11.UseVisualStyleBackColor = False
        '
        'DataGridView_11
        '
        Me.DataGridView_11.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.DataGridView_11.Dock = System.Windows.Forms.DockStyle.Top
        Me.DataGridView_11.Location = New System.Drawing.Point(3, 16)
        Me.DataGridView_11.Name = "DataGridView_11"
        Me.DataGridView_11.Size = New System.Drawing.Size(224, 252)
        Me.DataGridView_11.TabIndex = 0
        '
        'panRig_10
        '
        Me.panRig_10.Dock = System.Windows.Forms.DockStyle.Right
        Me.panRig_10.Location = New System.Drawing.Point(694, 10)
        Me.panRig_10.Name = "panRig_10"
        Me.panRig_10.Size = New System.Drawing.Size(25, 541)
        Me.panRig_10.TabIndex = 5
        '
        'panLef_10
        '
        Me.panLef_10.Dock = System.Windows.Forms.DockStyle.Left
        Me.panLef_10.Location = New System.Drawing.Point(0, 10)
        Me.panLef_10.Name = "panLef_10"
        Me.panLef_10.Size = New System.Drawing.Size(25, 541)
        Me.panLef_10.TabIndex = 4
        '
        'panBot_10
        '
        Me.panBot_10.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.panBot_10.Location = New System.Drawing.Point(0, 551)
        Me.panBot_10.Name = "panBot_10"
        Me.panBot_10.Size = New System.Drawing.Size(719, 10)
        Me.panBot_10.TabIndex = 3
        '
        'panTop_10
        '
        Me.panTop_10.Dock = System.Windows.Forms.DockStyle.Top
        Me.panTop_10.Location = New System.Drawing.Point(0, 0)
        Me.panTop_10.Name = "panTop_10"
        Me.panTop_10.Size = New System.Drawing.Size(719, 10)
        Me.panTop_10.TabIndex = 2
        '
        'TabPage_5
        '
        Me.TabPage_5.Controls.Add(Me.GroupBox9)
        Me.TabPage_5.Controls.Add(Me.GroupBox6)
        Me.TabPage_5.Controls.Add(Me.panPestas)
        Me.TabPage_5.Controls.Add(Me.panTitulo_2)
        Me.TabPage_5.Controls.Add(Me.GroupBox8)
        Me.TabPage_5.Controls.Add(Me.GroupBox4)
        Me.TabPage_5.Controls.Add(Me.panTitulo_1)
        Me.TabPage_5.Controls.Add(Me.Panel12)
        Me.TabPage_5.Controls.Add(Me.Panel8)
        Me.TabPage_5.Controls.Add(Me.Panel7)
        Me.TabPage_5.Controls.Add(Me.Panel6)
        Me.TabPage_5.Location = New System.Drawing.Point(4, 22)
        Me.TabPage_5.Name = "TabPage_5"
        Me.TabPage_5.Size = New System.Drawing.Size(719, 561)
        Me.TabPage_5.TabIndex = 4
        Me.TabPage_5.Text = "Coste/Condiciones"
        Me.TabPage_5.UseVisualStyleBackColor = True
        '
        'GroupBox9
        '
        Me.GroupBox9.Controls.Add(Me.DataGridView_4)
        Me.GroupBox9.Controls.Add(Me.Panel18)
        Me.GroupBox9.Controls.Add(Me.Panel19)
        Me.GroupBox9.Dock = System.Windows.Forms.DockStyle.Top
        Me.GroupBox9.Location = New System.Drawing.Point(248, 398)
        Me.GroupBox9.Name = "GroupBox9"
        Me.GroupBox9.Size = New System.Drawing.Size(471, 115)
        Me.GroupBox9.TabIndex = 130
        Me.GroupBox9.TabStop = False
        Me.GroupBox9.Text = "Condiciones para la parada"
        '
        'DataGridView_4
        '
        Me.DataGridView_4.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.DataGridView_4.Dock = System.Windows.Forms.DockStyle.Fill
        Me.DataGridView_4.Location = New System.Drawing.Point(3, 37)
        Me.DataGridView_4.Name = "DataGridView_4"
        Me.DataGridView_4.Size = New System.Drawing.Size(443, 75)
        Me.DataGridView_4.TabIndex = 60
        '
        'Panel18
        '
        Me.Panel18.Controls.Add(Me.btnEdit_4)
        Me.Panel18.Controls.Add(Me.lblBool_4)
        Me.Panel18.Dock = System.Windows.Forms.DockStyle.Top
        Me.Panel18.Location = New System.Drawing.Point(3, 16)
        Me.Panel18.Name = "Panel18"
        Me.Panel18.Size = New System.Drawing.Size(443, 21)
        Me.Panel18.TabIndex = 61
        '
        'btnEdit_4
        '
        Me.btnEdit_4.BackColor = System.Drawing.Color.Transparent
        Me.btnEdit_4.Image = CType(resources.GetObject("btnEdit_4.Image"), System.Drawing.Image)
        Me.btnEdit_4.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.btnEdit_4.Location = New System.Drawing.Point(185, 0)
        Me.btnEdit_4.Name = "btnEdit_4"
        Me.btnEdit_4.Size = New System.Drawing.Size(21, 21)
        Me.btnEdit_4.TabIndex = 79
        Me.btnEdit_4.UseVisualStyleBackColor = False
        '
        'lblBool_4
        '
        Me.lblBool_4.BackColor = System.Drawing.SystemColors.Info
        Me.lblBool_4.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lblBool_4.Location = New System.Drawing.Point(39, 2)
        Me.lblBool_4.Name = "lblBool_4"
        Me.lblBool_4.Size = New System.Drawing.Size(143, 16)
        Me.lblBool_4.TabIndex = 0
        Me.lblBool_4.Text = "(1y(2o3))"
        Me.lblBool_4.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        'Panel19
        '
        Me.Panel19.Controls.Add(Me.cmdOpe_42)
        Me.Panel19.Controls.Add(Me.cmdOpe_44)
        Me.Panel19.Controls.Add(Me.cmdOpe_43)
        Me.Panel19.Controls.Add(Me.cmdOpe_41)
        Me.Panel19.Dock = System.Windows.Forms.DockStyle.Right
        Me.Panel19.Location = New System.Drawing.Point(446, 16)
        Me.Panel19.Name = "Panel19"
        Me.Panel19.Size = New System.Drawing.Size(22, 96)
        Me.Panel19.TabIndex = 1
        '
        'cmdOpe_42
        '
        Me.cmdOpe_42.BackgroundImage = CType(resources.GetObject("cmdOpe_42.BackgroundImage"), System.Drawing.Image)
        Me.cmdOpe_42.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.cmdOpe_42.Location = New System.Drawing.Point(0, 20)
        Me.cmdOpe_42.Name = "cmdOpe_42"
        Me.cmdOpe_42.Size = New System.Drawing.Size(22, 22)
        Me.cmdOpe_42.TabIndex = 4
        Me.cmdOpe_42.UseVisualStyleBackColor = True
        '
        'cmdOpe_44
        '
        Me.cmdOpe_44.BackgroundImage = CType(resources.GetObject("cmdOpe_44.BackgroundImage"), System.Drawing.Image)
        Me.cmdOpe_44.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.cmdOpe_44.Location = New System.Drawing.Point(0, 62)
        Me.cmdOpe_44.Name = "cmdOpe_44"
        Me.cmdOpe_44.Size = New System.Drawing.Size(22, 22)
        Me.cmdOpe_44.TabIndex = 2
        Me.cmdOpe_44.UseVisualStyleBackColor = True
        '
        'cmdOpe_43
        '
        Me.cmdOpe_43.BackgroundImage = CType(resources.GetObject("cmdOpe_43.BackgroundImage"), System.Drawing.Image)
        Me.cmdOpe_43.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.cmdOpe_43.Location = New System.Drawing.Point(0, 41)
        Me.cmdOpe_43.Name = "cmdOpe_43"
        Me.cmdOpe_43.Size = New System.Drawing.Size(22, 22)
        Me.cmdOpe_43.TabIndex = 1
        Me.cmdOpe_43.UseVisualStyleBackColor = True
        '
        'cmdOpe_41
        '
        Me.cmdOpe_41.BackgroundImage = CType(resources.GetObject("cmdOpe_41.BackgroundImage"), System.Drawing.Image)
        Me.cmdOpe_41.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.cmdOpe_41.Location = New System.Drawing.Point(0, -1)
        Me.cmdOpe_41.Name = "cmdOpe_41"
        Me.cmdOpe_41.Size = New System.Drawing.Size(22, 22)
        Me.cmdOpe_41.TabIndex = 0
        Me.cmdOpe_41.UseVisualStyleBackColor = True
        '
        'GroupBox6
        '
        Me.GroupBox6.Controls.Add(Me.DataGridView_3)
        Me.GroupBox6.Controls.Add(Me.Panel16)
        Me.GroupBox6.Controls.Add(Me.Panel17)
        Me.GroupBox6.Dock = System.Windows.Forms.DockStyle.Top
        Me.GroupBox6.Location = New System.Drawing.Point(248, 283)
        Me.GroupBox6.Name = "GroupBox6"
        Me.GroupBox6.Size = New System.Drawing.Size(471, 115)
        Me.GroupBox6.TabIndex = 129
        Me.GroupBox6.TabStop = False
        Me.GroupBox6.Text = "Condiciones para el arranque"
        '
        'DataGridView_3
        '
        Me.DataGridView_3.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.DataGridView_3.Dock = System.Windows.Forms.DockStyle.Fill
        Me.DataGridView_3.Location = New System.Drawing.Point(3, 37)
        Me.DataGridView_3.Name = "DataGridView_3"
        Me.DataGridView_3.Size = New System.Drawing.Size(443, 75)
        Me.DataGridView_3.TabIndex = 59
        '
        'Panel16
        '
        Me.Panel16.Controls.Add(Me.btnEdit_3)
        Me.Panel16.Controls.Add(Me.lblBool_3)
        Me.Panel16.Dock = System.Windows.Forms.DockStyle.Top
        Me.Panel16.Location = New System.Drawing.Point(3, 16)
        Me.Panel16.Name = "Panel16"
        Me.Panel16.Size = New System.Drawing.Size(443, 21)
        Me.Panel16.TabIndex = 60
        '
        'btnEdit_3
        '
        Me.btnEdit_3.BackColor = System.Drawing.Color.Transparent
        Me.btnEdit_3.Image = CType(resources.GetObject("btnEdit_3.Image"), System.Drawing.Image)
        Me.btnEdit_3.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.btnEdit_3.Location = New System.Drawing.Point(185, 0)
        Me.btnEdit_3.Name = "btnEdit_3"
        Me.btnEdit_3.Size = New System.Drawing.Size(21, 21)
        Me.btnEdit_3.TabIndex = 79
        Me.btnEdit_3.UseVisualStyleBackColor = False
        '
        'lblBool_3
        '
        Me.lblBool_3.BackColor = System.Drawing.SystemColors.Info
        Me.lblBool_3.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lblBool_3.Location = New System.Drawing.Point(39, 2)
        Me.lblBool_3.Name = "lblBool_3"
        Me.lblBool_3.Size = New System.Drawing.Size(143, 16)
        Me.lblBool_3.TabIndex = 0
        Me.lblBool_3.Text = "(1y(2o3))"
        Me.lblBool_3.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        'Panel17
        '
        Me.Panel17.Controls.Add(Me.cmdOpe_32)
        Me.Panel17.Controls.Add(Me.cmdOpe_34)
        Me.Panel17.Controls.Add(Me.cmdOpe_33)
        Me.Panel17.Controls.Add(Me.cmdOpe_31)
        Me.Panel17.Dock = System.Windows.Forms.DockStyle.Right
        Me.Panel17.Location = New System.Drawing.Point(446, 16)
        Me.Panel17.Name = "Panel17"
        Me.Panel17.Size = New System.Drawing.Size(22, 96)
        Me.Panel17.TabIndex = 0
        '
        'cmdOpe_32
        '
        Me.cmdOpe_32.BackgroundImage = CType(resources.GetObject("cmdOpe_32.BackgroundImage"), System.Drawing.Image)
        Me.cmdOpe_32.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.cmdOpe_32.Location = New System.Drawing.Point(0, 21)
        Me.cmdOpe_32.Name = "cmdOpe_32"
        Me.cmdOpe_32.Size = New System.Drawing.Size(22, 22)
        Me.cmdOpe_32.TabIndex = 3
        Me.cmdOpe_32.UseVisualStyleBackColor = True
        '
        'cmdOpe_34
        '
        Me.cmdOpe_34.BackgroundImage = CType(resources.GetObject("cmdOpe_34.BackgroundImage"), System.Drawing.Image)
        Me.cmdOpe_34.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.cmdOpe_34.Location = New System.Drawing.Point(0, 63)
        Me.cmdOpe_34.Name = "cmdOpe_34"
        Me.cmdOpe_34.Size = New System.Drawing.Size(22, 22)
        Me.cmdOpe_34.TabIndex = 2
        Me.cmdOpe_34.UseVisualStyleBackColor = True
        '
        'cmdOpe_33
        '
        Me.cmdOpe_33.BackgroundImage = CType(resources.GetObject("cmdOpe_33.BackgroundImage"), System.Drawing.Image)
        Me.cmdOpe_33.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.cmdOpe_33.Location = New System.Drawing.Point(0, 42)
        Me.cmdOpe_33.Name = "cmdOpe_33"
        Me.cmdOpe_33.Size = New System.Drawing.Size(22, 22)
        Me.cmdOpe_33.TabIndex = 1
        Me.cmdOpe_33.UseVisualStyleBackColor = True
        '
        'cmdOpe_31
        '
        Me.cmdOpe_31.BackgroundImage = CType(resources.GetObject("cmdOpe_31.BackgroundImage"), System.Drawing.Image)
        Me.cmdOpe_31.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.cmdOpe_31.Location = New System.Drawing.Point(0, 0)
        Me.cmdOpe_31.Name = "cmdOpe_31"
        Me.cmdOpe_31.Size = New System.Drawing.Size(22, 22)
        Me.cmdOpe_31.TabIndex = 0
        Me.cmdOpe_31.UseVisualStyleBackColor = True
        '
        'panPestas
        '
        Me.panPestas.Controls.Add(Me.optPesta_6)
        Me.panPestas.Controls.Add(Me.optPesta_5)
        Me.panPestas.Controls.Add(Me.optPesta_4)
        Me.panPestas.Controls.Add(Me.optPesta_3)
        Me.panPestas.Controls.Add(Me.optPesta_2)
        Me.panPestas.Controls.Add(Me.optPesta_1)
        Me.panPestas.Dock = System.Windows.Forms.DockStyle.Top
        Me.panPestas.Location = New System.Drawing.Point(248, 263)
        Me.panPestas.Name = "panPestas"
        Me.panPestas.Size = New System.Drawing.Size(471, 20)
        Me.panPestas.TabIndex = 128
        '
        'optPesta_6
        '
        Me.optPesta_6.Appearance = System.Windows.Forms.Appearance.Button
        Me.optPesta_6.ForeColor = System.Drawing.Color.DarkBlue
        Me.optPesta_6.Location = New System.Drawing.Point(225, 0)
        Me.optPesta_6.Name = "optPesta_6"
        Me.optPesta_6.Size = New System.Drawing.Size(45, 20)
        Me.optPesta_6.TabIndex = 5
        Me.optPesta_6.TabStop = True
        Me.optPesta_6.Text = "6"
        Me.optPesta_6.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.optPesta_6.UseVisualStyleBackColor = True
        '
        'optPesta_5
        '
        Me.optPesta_5.Appearance = System.Windows.Forms.Appearance.Button
        Me.optPesta_5.ForeColor = System.Drawing.Color.DarkBlue
        Me.optPesta_5.Location = New System.Drawing.Point(180, 0)
        Me.optPesta_5.Name = "optPesta_5"
        Me.optPesta_5.Size = New System.Drawing.Size(45, 20)
        Me.optPesta_5.TabIndex = 4
        Me.optPesta_5.TabStop = True
        Me.optPesta_5.Text = "5"
        Me.optPesta_5.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.optPesta_5.UseVisualStyleBackColor = True
        '
        'optPesta_4
        '
        Me.optPesta_4.Appearance = System.Windows.Forms.Appearance.Button
        Me.optPesta_4.ForeColor = System.Drawing.Color.DarkBlue
        Me.optPesta_4.Location = New System.Drawing.Point(135, 0)
        Me.optPesta_4.Name = "optPesta_4"
        Me.optPesta_4.Size = New System.Drawing.Size(45, 20)
        Me.optPesta_4.TabIndex = 3
        Me.optPesta_4.TabStop = True
        Me.optPesta_4.Text = "4"
        Me.optPesta_4.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.optPesta_4.UseVisualStyleBackColor = True
        '
        'optPesta_3
        '
        Me.optPesta_3.Appearance = System.Windows.Forms.Appearance.Button
        Me.optPesta_3.ForeColor = System.Drawing.Color.DarkBlue
        Me.optPesta_3.Location = New System.Drawing.Point(90, 0)
        Me.optPesta_3.Name = "optPesta_3"
        Me.optPesta_3.Size = New System.Drawing.Size(45, 20)
        Me.optPesta_3.TabIndex = 2
        Me.optPesta_3.TabStop = True
        Me.optPesta_3.Text = "3"
        Me.optPesta_3.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.optPesta_3.UseVisualStyleBackColor = True
        '
        'optPesta_2
        '
        Me.optPesta_2.Appearance = System.Windows.Forms.Appearance.Button
        Me.optPesta_2.ForeColor = System.Drawing.Color.DarkBlue
        Me.optPesta_2.Location = New System.Drawing.Point(45, 0)
        Me.optPesta_2.Name = "optPesta_2"
        Me.optPesta_2.Size = New System.Drawing.Size(45, 20)
        Me.optPesta_2.TabIndex = 1
        Me.optPesta_2.TabStop = True
        Me.optPesta_2.Text = "2"
        Me.optPesta_2.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.optPesta_2.UseVisualStyleBackColor = True
        '
        'optPesta_1
        '
        Me.optPesta_1.Appearance = System.Windows.Forms.Appearance.Button
        Me.optPesta_1.ForeColor = System.Drawing.Color.DarkBlue
        Me.optPesta_1.Location = New System.Drawing.Point(0, 0)
        Me.optPesta_1.Name = "optPesta_1"
        Me.optPesta_1.Size = New System.Drawing.Size(45, 20)
        Me.optPesta_1.TabIndex = 0
        Me.optPesta_1.TabStop = True
        Me.optPesta_1.Text = "1"
        Me.optPesta_1.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.optPesta_1.UseVisualStyleBackColor = True
        '
        'panTitulo_2
        '
        Me.panTitulo_2.BackColor = System.Drawing.Color.Transparent
        Me.panTitulo_2.Controls.Add(Me.lblTitulo_2)
        Me.panTitulo_2.Dock = System.Windows.Forms.DockStyle.Top
        Me.panTitulo_2.Location = New System.Drawing.Point(248, 245)
        Me.panTitulo_2.Name = "panTitulo_2"
        Me.panTitulo_2.Size = New System.Drawing.Size(471, 18)
        Me.panTitulo_2.TabIndex = 127
        '
        'lblTitulo_2
        '
        Me.lblTitulo_2.BackColor = System.Drawing.Color.Transparent
        Me.lblTitulo_2.Dock = System.Windows.Forms.DockStyle.Fill
        Me.lblTitulo_2.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblTitulo_2.ForeColor = System.Drawing.Color.DarkBlue
        Me.lblTitulo_2.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.lblTitulo_2.Location = New System.Drawing.Point(0, 0)
        Me.lblTitulo_2.Name = "lblTitulo_2"
        Me.lblTitulo_2.Size = New System.Drawing.Size(471, 18)
        Me.lblTitulo_2.TabIndex = 0
        Me.lblTitulo_2.Text = "Condiciones específicas"
        Me.lblTitulo_2.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'GroupBox8
        '
        Me.GroupBox8.Controls.Add(Me.DataGridView_2)
        Me.GroupBox8.Controls.Add(Me.Panel14)
        Me.GroupBox8.Controls.Add(Me.Panel15)
        Me.GroupBox8.Dock = System.Windows.Forms.DockStyle.Top
        Me.GroupBox8.Location = New System.Drawing.Point(248, 130)
        Me.GroupBox8.Name = "GroupBox8"
        Me.GroupBox8.Size = New System.Drawing.Size(471, 115)
        Me.GroupBox8.TabIndex = 126
        Me.GroupBox8.TabStop = False
        Me.GroupBox8.Text = "Condiciones para la parada"
        '
        'DataGridView_2
        '
        Me.DataGridView_2.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.DataGridView_2.Dock = System.Windows.Forms.DockStyle.Fill
        Me.DataGridView_2.Location = New System.Drawing.Point(3, 37)
        Me.DataGridView_2.Name = "DataGridView_2"
        Me.DataGridView_2.Size = New System.Drawing.Size(443, 75)
        Me.DataGridView_2.TabIndex = 60
        '
        'Panel14
        '
        Me.Panel14.Controls.Add(Me.btnEdit_2)
        Me.Panel14.Controls.Add(Me.lblBool_2)
        Me.Panel14.Dock = System.Windows.Forms.DockStyle.Top
        Me.Panel14.Location = New System.Drawing.Point(3, 16)
        Me.Panel14.Name = "Panel14"
        Me.Panel14.Size = New System.Drawing.Size(443, 21)
        Me.Panel14.TabIndex = 61
        '
        'btnEdit_2
        '
        Me.btnEdit_2.BackColor = System.Drawing.Color.Transparent
        Me.btnEdit_2.Image = CType(resources.GetObject("btnEdit_2.Image"), System.Drawing.Image)
        Me.btnEdit_2.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.btnEdit_2.Location = New System.Drawing.Point(185, 0)
        Me.btnEdit_2.Name = "btnEdit_2"
        Me.btnEdit_2.Size = New System.Drawing.Size(21, 21)
        Me.btnEdit_2.TabIndex = 79
        Me.btnEdit_2.UseVisualStyleBackColor = False
        '
        'lblBool_2
        '
        Me.lblBool_2.BackColor = System.Drawing.SystemColors.Info
        Me.lblBool_2.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lblBool_2.Location = New System.Drawing.Point(39, 2)
        Me.lblBool_2.Name = "lblBool_2"
        Me.lblBool_2.Size = New System.Drawing.Size(143, 16)
        Me.lblBool_2.TabIndex = 0
        Me.lblBool_2.Text = "(1y(2o3))"
        Me.lblBool_2.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        'Panel15
        '
        Me.Panel15.Controls.Add(Me.cmdOpe_22)
        Me.Panel15.Controls.Add(Me.cmdOpe_24)
        Me.Panel15.Controls.Add(Me.cmdOpe_23)
        Me.Panel15.Controls.Add(Me.cmdOpe_21)
        Me.Panel15.Dock = System.Windows.Forms.DockStyle.Right
        Me.Panel15.Location = New System.Drawing.Point(446, 16)
        Me.Panel15.Name = "Panel15"
        Me.Panel15.Size = New System.Drawing.Size(22, 96)
        Me.Panel15.TabIndex = 1
        '
        'cmdOpe_22
        '
        Me.cmdOpe_22.BackgroundImage = CType(resources.GetObject("cmdOpe_22.BackgroundImage"), System.Drawing.Image)
        Me.cmdOpe_22.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.cmdOpe_22.Location = New System.Drawing.Point(0, 20)
        Me.cmdOpe_22.Name = "cmdOpe_22"
        Me.cmdOpe_22.Size = New System.Drawing.Size(22, 22)
        Me.cmdOpe_22.TabIndex = 4
        Me.cmdOpe_22.UseVisualStyleBackColor = True
        '
        'cmdOpe_24
        '
        Me.cmdOpe_24.BackgroundImage = CType(resources.GetObject("cmdOpe_24.BackgroundImage"), System.Drawing.Image)
        Me.cmdOpe_24.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.cmdOpe_24.Location = New System.Drawing.Point(0, 62)
        Me.cmdOpe_24.Name = "cmdOpe_24"
        Me.cmdOpe_24.Size = New System.Drawing.Size(22, 22)
        Me.cmdOpe_24.TabIndex = 2
        Me.cmdOpe_24.UseVisualStyleBackColor = True
        '
        'cmdOpe_23
        '
        Me.cmdOpe_23.BackgroundImage = CType(resources.GetObject("cmdOpe_23.BackgroundImage"), System.Drawing.Image)
        Me.cmdOpe_23.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.cmdOpe_23.Location = New System.Drawing.Point(0, 41)
        Me.cmdOpe_23.Name = "cmdOpe_23"
        Me.cmdOpe_23.Size = New System.Drawing.Size(22, 22)
        Me.cmdOpe_23.TabIndex = 1
        Me.cmdOpe_23.UseVisualStyleBackColor = True
        '
        'cmdOpe_21
        '
        Me.cmdOpe_21.BackgroundImage = CType(resources.GetObject("cmdOpe_21.BackgroundImage"), System.Drawing.Image)
        Me.cmdOpe_21.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.cmdOpe_21.Location = New System.Drawing.Point(0, -1)
        Me.cmdOpe_21.Name = "cmdOpe_21"
        Me.cmdOpe_21.Size = New System.Drawing.Size(22, 22)
        Me.cmdOpe_21.TabIndex = 0
        Me.cmdOpe_21.UseVisualStyleBackColor = True
        '
        'GroupBox4
        '
        Me.GroupBox4.Controls.Add(Me.DataGridView_1)
        Me.GroupBox4.Controls.Add(Me.Panel5)
        Me.GroupBox4.Controls.Add(Me.Panel13)
        Me.GroupBox4.Dock = System.Windows.Forms.DockStyle.Top
        Me.GroupBox4.Location = New System.Drawing.Point(248, 15)
        Me.GroupBox4.Name = "GroupBox4"
        Me.GroupBox4.Size = New System.Drawing.Size(471, 115)
        Me.GroupBox4.TabIndex = 125
        Me.GroupBox4.TabStop = False
        Me.GroupBox4.Text = "Condiciones para el arranque"
        '
        'DataGridView_1
        '
        Me.DataGridView_1.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.DataGridView_1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.DataGridView_1.Location = New System.Drawing.Point(3, 37)
        Me.DataGridView_1.Name = "DataGridView_1"
        Me.DataGridView_1.Size = New System.Drawing.Size(443, 75)
        Me.DataGridView_1.TabIndex = 59
        '
        'Panel5
        '
        Me.Panel5.Controls.Add(Me.btnEdit_1)
        Me.Panel5.Controls.Add(Me.lblBool_1)
        Me.Panel5.Dock = System.Windows.Forms.DockStyle.Top
        Me.Panel5.Location = New System.Drawing.Point(3, 16)
        Me.Panel5.Name = "Panel5"
        Me.Panel5.Size = New System.Drawing.Size(443, 21)
        Me.Panel5.TabIndex = 60
        '
        'btnEdit_1
        '
        Me.btnEdit_1.BackColor = System.Drawing.Color.Transparent
        Me.btnEdit_1.Image = CType(resources.GetObject("btnEdit_1.Image"), System.Drawing.Image)
        Me.btnEdit_1.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.btnEdit_1.Location = New System.Drawing.Point(185, 0)
        Me.btnEdit_1.Name = "btnEdit_1"
        Me.btnEdit_1.Size = New System.Drawing.Size(21, 21)
        Me.btnEdit_1.TabIndex = 79
        Me.btnEdit_1.UseVisualStyleBackColor = False
        '
        'lblBool_1
        '
        Me.lblBool_1.BackColor = System.Drawing.SystemColors.Info
        Me.lblBool_1.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lblBool_1.Location = New System.Drawing.Point(39, 2)
        Me.lblBool_1.Name = "lblBool_1"
        Me.lblBool_1.Size = New System.Drawing.Size(143, 16)
        Me.lblBool_1.TabIndex = 0
        Me.lblBool_1.Text = "(1y(2o3))"
        Me.lblBool_1.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        'Panel13
        '
        Me.Panel13.Controls.Add(Me.cmdOpe_12)
        Me.Panel13.Controls.Add(Me.cmdOpe_14)
        Me.Panel13.Controls.Add(Me.cmdOpe_13)
        Me.Panel13.Controls.Add(Me.cmdOpe_11)
        Me.Panel13.Dock = System.Windows.Forms.DockStyle.Right
        Me.Panel13.Location = New System.Drawing.Point(446, 16)
        Me.Panel13.Name = "Panel13"
        Me.Panel13.Size = New System.Drawing.Size(22, 96)
        Me.Panel13.TabIndex = 0
        '
        'cmdOpe_12
        '
        Me.cmdOpe_12.BackgroundImage = CType(resources.GetObject("cmdOpe_12.BackgroundImage"), System.Drawing.Image)
        Me.cmdOpe_12.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.cmdOpe_12.Location = New System.Drawing.Point(0, 21)
        Me.cmdOpe_12.Name = "cmdOpe_12"
        Me.cmdOpe_12.Size = New System.Drawing.Size(22, 22)
        Me.cmdOpe_12.TabIndex = 3
        Me.cmdOpe_12.UseVisualStyleBackColor = True
        '
        'cmdOpe_14
        '
        Me.cmdOpe_14.BackgroundImage = CType(resources.GetObject("cmdOpe_14.BackgroundImage"), System.Drawing.Image)
        Me.cmdOpe_14.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.cmdOpe_14.Location = New System.Drawing.Point(0, 63)
        Me.cmdOpe_14.Name = "cmdOpe_14"
        Me.cmdOpe_14.Size = New System.Drawing.Size(22, 22)
        Me.cmdOpe_14.TabIndex = 2
        Me.cmdOpe_14.UseVisualStyleBackColor = True
        '
        'cmdOpe_13
        '
        Me.cmdOpe_13.BackgroundImage = CType(resources.GetObject("cmdOpe_13.BackgroundImage"), System.Drawing.Image)
        Me.cmdOpe_13.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.cmdOpe_13.Location = New System.Drawing.Point(0, 42)
        Me.cmdOpe_13.Name = "cmdOpe_13"
        Me.cmdOpe_13.Size = New System.Drawing.Size(22, 22)
        Me.cmdOpe_13.TabIndex = 1
        Me.cmdOpe_13.UseVisualStyleBackColor = True
        '
        'cmdOpe_11
        '
        Me.cmdOpe_11.BackgroundImage = CType(resources.GetObject("cmdOpe_11.BackgroundImage"), System.Drawing.Image)
        Me.cmdOpe_11.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.cmdOpe_11.Location = New System.Drawing.Point(0, 0)
        Me.cmdOpe_11.Name = "cmdOpe_11"
        Me.cmdOpe_11.Size = New System.Drawing.Size(22, 22)
        Me.cmdOpe_11.TabIndex = 0
        Me.cmdOpe_11.UseVisualStyleBackColor = True
        '
        'panTitulo_1
        '
        Me.panTitulo_1.BackColor = System.Drawing.Color.Transparent
        Me.panTitulo_1.Controls.Add(Me.lblTitulo_1)
        Me.panTitulo_1.Dock = System.Windows.Forms.DockStyle.Top
        Me.panTitulo_1.Location = New System.Drawing.Point(248, 0)
        Me.panTitulo_1.Name = "panTitulo_1"
        Me.panTitulo_1.Size = New System.Drawing.Size(471, 15)
        Me.panTitulo_1.TabIndex = 124
        '
        'lblTitulo_1
        '
        Me.lblTitulo_1.BackColor = System.Drawing.Color.Transparent
        Me.lblTitulo_1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.lblTitulo_1.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblTitulo_1.ForeColor = System.Drawing.Color.DarkBlue
        Me.lblTitulo_1.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.lblTitulo_1.Location = New System.Drawing.Point(0, 0)
        Me.lblTitulo_1.Name = "lblTitulo_1"
        Me.lblTitulo_1.Size = New System.Drawing.Size(471, 15)
        Me.lblTitulo_1.TabIndex = 0
        Me.lblTitulo_1.Text = "Condiciones generales"
        Me.lblTitulo_1.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Panel12
        '
        Me.Panel12.Dock = System.Windows.Forms.DockStyle.Left
        Me.Panel12.Location = New System.Drawing.Point(233, 0)
        Me.Panel12.Name = "Panel12"
        Me.Panel12.Size = New System.Drawing.Size(15, 557)
        Me.Panel12.TabIndex = 119
        '
        'Panel8
        '
        Me.Panel8.Controls.Add(Me.panArranque)
        Me.Panel8.Controls.Add(Me.GroupBox10)
        Me.Panel8.Dock = System.Windows.Forms.DockStyle.Left
        Me.Panel8.Location = New System.Drawing.Point(15, 0)
        Me.Panel8.Name = "Panel8"
        Me.Panel8.Size = New System.Drawing.Size(218, 557)
        Me.Panel8.TabIndex = 7
        '
        'panArranque
        '
        Me.panArranque.Controls.Add(Me.Label17)
        Me.panArranque.Controls.Add(Me.txtDatos_33)
        Me.panArranque.Controls.Add(Me.txtDatos_34)
        Me.panArranque.Controls.Add(Me.Label13)
        Me.panArranque.Controls.Add(Me.Label12)
        Me.panArranque.Controls.Add(Me.Label16)
        Me.panArranque.Dock = System.Windows.Forms.DockStyle.Top
        Me.panArranque.Location = New System.Drawing.Point(0, 344)
        Me.panArranque.Name = "panArranque"
        Me.panArranque.Size = New System.Drawing.Size(218, 61)
        Me.panArranque.TabIndex = 95
        '
        'Label17
        '
        Me.Label17.AutoSize = True
        Me.Label17.BackColor = System.Drawing.Color.Transparent
        Me.Label17.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label17.Location = New System.Drawing.Point(176, 9)
        Me.Label17.Name = "Label17"
        Me.Label17.Size = New System.Drawing.Size(39, 15)
        Me.Label17.TabIndex = 82
        Me.Label17.Text = "num."
        '
        'txtDatos_33
        '
        Me.txtDatos_33.AcceptsReturn = True
        Me.txtDatos_33.BackColor = System.Drawing.SystemColors.Window
        Me.txtDatos_33.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.txtDatos_33.ForeColor = System.Drawing.SystemColors.WindowText
        Me.txtDatos_33.Location = New System.Drawing.Point(102, 8)
        Me.txtDatos_33.MaxLength = 0
        Me.txtDatos_33.Name = "txtDatos_33"
        Me.txtDatos_33.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.txtDatos_33.Size = New System.Drawing.Size(69, 20)
        Me.txtDatos_33.TabIndex = 80
        Me.txtDatos_33.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'txtDatos_34
        '
        Me.txtDatos_34.AcceptsReturn = True
        Me.txtDatos_34.BackColor = System.Drawing.SystemColors.Window
        Me.txtDatos_34.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.txtDatos_34.ForeColor = System.Drawing.SystemColors.WindowText
        Me.txtDatos_34.Location = New System.Drawing.Point(102, 32)
        Me.txtDatos_34.MaxLength = 0
        Me.txtDatos_34.Name = "txtDatos_34"
        Me.txtDatos_34.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.txtDatos_34.Size = New System.Drawing.Size(69, 20)
        Me.txtDatos_34.TabIndex = 68
        Me.txtDatos_34.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Label13
        '
        Me.Label13.AutoSize = True
        Me.Label13.BackColor = System.Drawing.Color.Transparent
        Me.Label13.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label13.Location = New System.Drawing.Point(176, 34)
        Me.Label13.Name = "Label13"
        Me.Label13.Size = New System.Drawing.Size(35, 15)
        Me.Label13.TabIndex = 72
        Me.Label13.Text = "min."
        '
        'Label12
        '
        Me.Label12.AutoSize = True
        Me.Label12.BackColor = System.Drawing.Color.Transparent
        Me.Label12.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label12.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label12.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label12.Location = New System.Drawing.Point(8, 35)
        Me.Label12.Name = "Label12"
        Me.Label12.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label12.Size = New System.Drawing.Size(78, 13)
        Me.Label12.TabIndex = 69
        Me.Label12.Text = "Parada mínima"
        Me.Label12.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label16
        '
        Me.Label16.BackColor = System.Drawing.Color.Transparent
        Me.Label16.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label16.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label16.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label16.Location = New System.Drawing.Point(8, 4)
        Me.Label16.Name = "Label16"
        Me.Label16.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label16.Size = New System.Drawing.Size(82, 26)
        Me.Label16.TabIndex = 81
        Me.Label16.Text = "Max. arranques por hora"
        Me.Label16.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'GroupBox10
        '
        Me.GroupBox10.Controls.Add(Me.panCalcuEle_1)
        Me.GroupBox10.Controls.Add(Me.panCalcuEle_0)
        Me.GroupBox10.Dock = System.Windows.Forms.DockStyle.Top
        Me.GroupBox10.Location = New System.Drawing.Point(0, 0)
        Me.GroupBox10.Name = "GroupBox10"
        Me.GroupBox10.Size = New System.Drawing.Size(218, 344)
        Me.GroupBox10.TabIndex = 59
        Me.GroupBox10.TabStop = False
        Me.GroupBox10.Text = "Calculo del precio del agua"
        '
        'panCalcuEle_1
        '
        Me.panCalcuEle_1.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.panCalcuEle_1.Controls.Add(Me.DataGridView_21)
        Me.panCalcuEle_1.Controls.Add(Me.GroupBox3)
        Me.panCalcuEle_1.Controls.Add(Me.Panel9)
        Me.panCalcuEle_1.Controls.Add(Me.optCalcuEle_1)
        Me.panCalcuEle_1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.panCalcuEle_1.Location = New System.Drawing.Point(3, 63)
        Me.panCalcuEle_1.Name = "panCalcuEle_1"
        Me.panCalcuEle_1.Size = New System.Drawing.Size(212, 278)
        Me.panCalcuEle_1.TabIndex = 59
        '
        'DataGridView_21
        '
        Me.DataGridView_21.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.DataGridView_21.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.DataGridView_21.Location = New System.Drawing.Point(0, 134)
        Me.DataGridView_21.Name = "DataGridView_21"
        Me.DataGridView_21.Size = New System.Drawing.Size(212, 144)
        Me.DataGridView_21.TabIndex = 57
        '
        'GroupBox3
        '
        Me.GroupBox3.BackColor = System.Drawing.Color.Transparent
        Me.GroupBox3.Controls.Add(Me.optPer_4)
        Me.GroupBox3.Controls.Add(Me.optPer_1)
        Me.GroupBox3.Controls.Add(Me.optPer_6)
        Me.GroupBox3.Controls.Add(Me.optPer_3)
        Me.GroupBox3.Controls.Add(Me.optPer_2)
        Me.GroupBox3.Dock = System.Windows.Forms.DockStyle.Top
        Me.GroupBox3.Location = New System.Drawing.Point(0, 94)
        Me.GroupBox3.Name = "GroupBox3"
        Me.GroupBox3.Size = New System.Drawing.Size(212, 37)
        Me.GroupBox3.TabIndex = 56
        Me.GroupBox3.TabStop = False
        Me.GroupBox3.Text = "Tipo de periodos"
        '
        'optPer_4
        '
        Me.optPer_4.Anchor = System.Windows.Forms.AnchorStyles.Top
        Me.optPer_4.AutoSize = True
        Me.optPer_4.Location = New System.Drawing.Point(128, 15)
        Me.optPer_4.Name = "optPer_4"
        Me.optPer_4.Size = New System.Drawing.Size(47, 17)
        Me.optPer_4.TabIndex = 4
        Me.optPer_4.TabStop = True
        Me.optPer_4.Text = "3.1A"
        Me.optPer_4.UseVisualStyleBackColor = True
        '
        'optPer_1
        '
        Me.optPer_1.AutoSize = True
        Me.optPer_1.Location = New System.Drawing.Point(4, 15)
        Me.optPer_1.Name = "optPer_1"
        Me.optPer_1.Size = New System.Drawing.Size(31, 17)
        Me.optPer_1.TabIndex = 3
        Me.optPer_1.TabStop = True
        Me.optPer_1.Text = "1"
        Me.optPer_1.UseVisualStyleBackColor = True
        '
        'optPer_6
        '
        Me.optPer_6.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.optPer_6.AutoSize = True
        Me.optPer_6.Location = New System.Drawing.Point(179, 15)
        Me.optPer_6.Name = "optPer_6"
        Me.optPer_6.Size = New System.Drawing.Size(31, 17)
        Me.optPer_6.TabIndex = 2
        Me.optPer_6.TabStop = True
        Me.optPer_6.Text = "6"
        Me.optPer_6.UseVisualStyleBackColor = True
        '
        'optPer_3
        '
        Me.optPer_3.Anchor = System.Windows.Forms.AnchorStyles.Top
        Me.optPer_3.AutoSize = True
        Me.optPer_3.Location = New System.Drawing.Point(76, 15)
        Me.optPer_3.Name = "optPer_3"
        Me.optPer_3.Size = New System.Drawing.Size(47, 17)
        Me.optPer_3.TabIndex = 1
        Me.optPer_3.TabStop = True
        Me.optPer_3.Text = "3.0A"
        Me.optPer_3.UseVisualStyleBackColor = True
        '
        'optPer_2
        '
        Me.optPer_2.AutoSize = True
        Me.optPer_2.Location = New System.Drawing.Point(40, 15)
        Me.optPer_2.Name = "optPer_2"
        Me.optPer_2.Size = New System.Drawing.Size(31, 17)
        Me.optPer_2.TabIndex = 0
        Me.optPer_2.TabStop = True
        Me.optPer_2.Text = "2"
        Me.optPer_2.UseVisualStyleBackColor = True
        '
        'Panel9
        '
        Me.Panel9.Controls.Add(Me.txtDatos_25)
        Me.Panel9.Controls.Add(Me.lblRotulo_25)
        Me.Panel9.Controls.Add(Me.lblUnis_25)
        Me.Panel9.Controls.Add(Me.txtDatos_23)
        Me.Panel9.Controls.Add(Me.txtDatos_22)
        Me.Panel9.Controls.Add(Me.lblRotulo_23)
        Me.Panel9.Controls.Add(Me.lblUnis_22)
        Me.Panel9.Controls.Add(Me.lblUnis_23)
        Me.Panel9.Controls.Add(Me.lblRotulo_22)
        Me.Panel9.Dock = System.Windows.Forms.DockStyle.Top
        Me.Panel9.Location = New System.Drawing.Point(0, 17)
        Me.Panel9.Name = "Panel9"
        Me.Panel9.Size = New System.Drawing.Size(212, 77)
        Me.Panel9.TabIndex = 0
        '
        'txtDatos_25
        '
        Me.txtDatos_25.AcceptsReturn = True
        Me.txtDatos_25.BackColor = System.Drawing.SystemColors.Window
        Me.txtDatos_25.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.txtDatos_25.ForeColor = System.Drawing.SystemColors.WindowText
        Me.txtDatos_25.Location = New System.Drawing.Point(110, 53)
        Me.txtDatos_25.MaxLength = 0
        Me.txtDatos_25.Name = "txtDatos_25"
        Me.txtDatos_25.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.txtDatos_25.Size = New System.Drawing.Size(74, 20)
        Me.txtDatos_25.TabIndex = 111
        Me.txtDatos_25.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'lblRotulo_25
        '
        Me.lblRotulo_25.AutoSize = True
        Me.lblRotulo_25.BackColor = System.Drawing.Color.Transparent
        Me.lblRotulo_25.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblRotulo_25.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblRotulo_25.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblRotulo_25.Location = New System.Drawing.Point(2, 57)
        Me.lblRotulo_25.Name = "lblRotulo_25"
        Me.lblRotulo_25.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lblRotulo_25.Size = New System.Drawing.Size(107, 13)
        Me.lblRotulo_25.TabIndex = 112
        Me.lblRotulo_25.Text = "Impuesto electricidad"
        Me.lblRotulo_25.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lblUnis_25
        '
        Me.lblUnis_25.AutoSize = True
        Me.lblUnis_25.BackColor = System.Drawing.Color.Transparent
        Me.lblUnis_25.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblUnis_25.Location = New System.Drawing.Point(189, 56)
        Me.lblUnis_25.Name = "lblUnis_25"
        Me.lblUnis_25.Size = New System.Drawing.Size(19, 15)
        Me.lblUnis_25.TabIndex = 113
        Me.lblUnis_25.Text = "%"
        '
        'txtDatos_23
        '
        Me.txtDatos_23.AcceptsReturn = True
        Me.txtDatos_23.BackColor = System.Drawing.SystemColors.Window
        Me.txtDatos_23.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.txtDatos_23.ForeColor = System.Drawing.SystemColors.WindowText
        Me.txtDatos_23.Location = New System.Drawing.Point(110, 26)
        Me.txtDatos_23.MaxLength = 0
        Me.txtDatos_23.Name = "txtDatos_23"
        Me.txtDatos_23.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.txtDatos_23.Size = New System.Drawing.Size(74, 20)
        Me.txtDatos_23.TabIndex = 108
        Me.txtDatos_23.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'txtDatos_22
        '
        Me.txtDatos_22.AcceptsReturn = True
        Me.txtDatos_22.BackColor = System.Drawing.SystemColors.Window
        Me.txtDatos_22.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.txtDatos_22.ForeColor = System.Drawing.SystemColors.WindowText
        Me.txtDatos_22.Location = New System.Drawing.Point(110, 4)
        Me.txtDatos_22.MaxLength = 0
        Me.txtDatos_22.Name = "txtDatos_22"
        Me.txtDatos_22.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.txtDatos_22.Size = New System.Drawing.Size(74, 20)
        Me.txtDatos_22.TabIndex = 105
        Me.txtDatos_22.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'lblRotulo_23
        '
        Me.lblRotulo_23.AutoSize = True
        Me.lblRotulo_23.BackColor = System.Drawing.Color.Transparent
        Me.lblRotulo_23.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblRotulo_23.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblRotulo_23.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblRotulo_23.Location = New System.Drawing.Point(2, 30)
        Me.lblRotulo_23.Name = "lblRotulo_23"
        Me.lblRotulo_23.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lblRotulo_23.Size = New System.Drawing.Size(103, 13)
        Me.lblRotulo_23.TabIndex = 109
        Me.lblRotulo_23.Text = "Potencia contratada"
        Me.lblRotulo_23.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lblUnis_22
        '
        Me.lblUnis_22.AutoSize = True
        Me.lblUnis_22.BackColor = System.Drawing.Color.Transparent
        Me.lblUnis_22.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblUnis_22.Location = New System.Drawing.Point(185, 7)
        Me.lblUnis_22.Name = "lblUnis_22"
        Me.lblUnis_22.Size = New System.Drawing.Size(26, 15)
        Me.lblUnis_22.TabIndex = 107
        Me.lblUnis_22.Text = "kW"
        '
        'lblUnis_23
        '
        Me.lblUnis_23.AutoSize = True
        Me.lblUnis_23.BackColor = System.Drawing.Color.Transparent
        Me.lblUnis_23.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblUnis_23.Location = New System.Drawing.Point(185, 29)
        Me.lblUnis_23.Name = "lblUnis_23"
        Me.lblUnis_23.Size = New System.Drawing.Size(26, 15)
        Me.lblUnis_23.TabIndex = 110
        Me.lblUnis_23.Text = "kW"
        '
        'lblRotulo_22
        '
        Me.lblRotulo_22.AutoSize = True
        Me.lblRotulo_22.BackColor = System.Drawing.Color.Transparent
        Me.lblRotulo_22.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblRotulo_22.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblRotulo_22.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblRotulo_22.Location = New System.Drawing.Point(2, 8)
        Me.lblRotulo_22.Name = "lblRotulo_22"
        Me.lblRotulo_22.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lblRotulo_22.Size = New System.Drawing.Size(81, 13)
        Me.lblRotulo_22.TabIndex = 106
        Me.lblRotulo_22.Text = "Potencia activa"
        Me.lblRotulo_22.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'optCalcuEle_1
        '
        Me.optCalcuEle_1.AutoSize = True
        Me.optCalcuEle_1.Dock = System.Windows.Forms.DockStyle.Top
        Me.optCalcuEle_1.Location = New System.Drawing.Point(0, 0)
        Me.optCalcuEle_1.Name = "optCalcuEle_1"
        Me.optCalcuEle_1.Size = New System.Drawing.Size(212, 17)
        Me.optCalcuEle_1.TabIndex = 1
        Me.optCalcuEle_1.TabStop = True
        Me.optCalcuEle_1.Text = "Cálculo según tarifa eléctrica"
        Me.optCalcuEle_1.UseVisualStyleBackColor = True
        '
        'panCalcuEle_0
        '
        Me.panCalcuEle_0.BackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.panCalcuEle_0.Controls.Add(Me.txtDatos_24)
        Me.panCalcuEle_0.Controls.Add(Me.lblUnis_24)
        Me.panCalcuEle_0.Controls.Add(Me.optCalcuEle_0)
        Me.panCalcuEle_0.Dock = System.Windows.Forms.DockStyle.Top
        Me.panCalcuEle_0.Location = New System.Drawing.Point(3, 16)
        Me.panCalcuEle_0.Name = "panCalcuEle_0"
        Me.panCalcuEle_0.Size = New System.Drawing.Size(212, 47)
        Me.panCalcuEle_0.TabIndex = 58
        '
        'txtDatos_24
        '
        Me.txtDatos_24.AcceptsReturn = True
        Me.txtDatos_24.BackColor = System.Drawing.SystemColors.Window
        Me.txtDatos_24.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.txtDatos_24.ForeColor = System.Drawing.SystemColors.WindowText
        Me.txtDatos_24.Location = New System.Drawing.Point(56, 22)
        Me.txtDatos_24.MaxLength = 0
        Me.txtDatos_24.Name = "txtDatos_24"
        Me.txtDatos_24.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.txtDatos_24.Size = New System.Drawing.Size(74, 20)
        Me.txtDatos_24.TabIndex = 108
        Me.txtDatos_24.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'lblUnis_24
        '
        Me.lblUnis_24.AutoSize = True
        Me.lblUnis_24.BackColor = System.Drawing.Color.Transparent
        Me.lblUnis_24.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblUnis_24.Location = New System.Drawing.Point(134, 25)
        Me.lblUnis_24.Name = "lblUnis_24"
        Me.lblUnis_24.Size = New System.Drawing.Size(36, 15)
        Me.lblUnis_24.TabIndex = 109
        Me.lblUnis_24.Text = "€/m³"
        '
        'optCalcuEle_0
        '
        Me.optCalcuEle_0.AutoSize = True
        Me.optCalcuEle_0.Dock = System.Windows.Forms.DockStyle.Top
        Me.optCalcuEle_0.Location = New System.Drawing.Point(0, 0)
        Me.optCalcuEle_0.Name = "optCalcuEle_0"
        Me.optCalcuEle_0.Size = New System.Drawing.Size(212, 17)
        Me.optCalcuEle_0.TabIndex = 0
        Me.optCalcuEle_0.TabStop = True
        Me.optCalcuEle_0.Text = "Coste fijo"
        Me.optCalcuEle_0.UseVisualStyleBackColor = True
        '
        'Panel7
        '
        Me.Panel7.Dock = System.Windows.Forms.DockStyle.Left
        Me.Panel7.Location = New System.Drawing.Point(0, 0)
        Me.Panel7.Name = "Panel7"
        Me.Panel7.Size = New System.Drawing.Size(15, 557)
        Me.Panel7.TabIndex = 6
        '
        'Panel6
        '
        Me.Panel6.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.Panel6.Location = New System.Drawing.Point(0, 557)
        Me.Panel6.Name = "Panel6"
        Me.Panel6.Size = New System.Drawing.Size(719, 4)
        Me.Panel6.TabIndex = 5
        '
        'TabPage_3
        '
        Me.TabPage_3.Controls.Add(Me.DataGrid1)
        Me.TabPage_3.Location = New System.Drawing.Point(4, 22)
        Me.TabPage_3.Name = "TabPage_3"
        Me.TabPage_3.Size = New System.Drawing.Size(719, 561)
        Me.TabPage_3.TabIndex = 2
        Me.TabPage_3.Text = "Aportaciones"
        Me.TabPage_3.UseVisualStyleBackColor = True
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
        Me.DataGrid1.Size = New System.Drawing.Size(719, 561)
        Me.DataGrid1.TabIndex = 3
        Me.DataGrid1.TablaEx = Nothing
        Me.DataGrid1.Titulo_Color1 = System.Drawing.Color.Silver
        Me.DataGrid1.Titulo_Color2 = System.Drawing.SystemColors.Control
        Me.DataGrid1.Titulo_ColorSel = System.Drawing.Color.AntiqueWhite
        Me.DataGrid1.Titulo_Relleno = funGDI.funRelleno.tipoGradiente.Metal1
        '
        'TabPage_4
        '
        Me.TabPage_4.Controls.Add(Me.TabControl2)
        Me.TabPage_4.Location = New System.Drawing.Point(4, 22)
        Me.TabPage_4.Name = "TabPage_4"
        Me.TabPage_4.Size = New System.Drawing.Size(719, 561)
        Me.TabPage_4.TabIndex = 3
        Me.TabPage_4.Text = "Balance"
        Me.TabPage_4.UseVisualStyleBackColor = True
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
        Me.TabControl2.Size = New System.Drawing.Size(719, 561)
        Me.TabControl2.TabIndex = 1
        '
        'tbPagina_11
        '
        Me.tbPagina_11.Controls.Add(Me.CtlDataGrid1)
        Me.tbPagina_11.Location = New System.Drawing.Point(4, 22)
        Me.tbPagina_11.Name = "tbPagina_11"
        Me.tbPagina_11.Padding = New System.Windows.Forms.Padding(3)
        Me.tbPagina_11.Size = New System.Drawing.Size(711, 535)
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
        Me.CtlDataGrid1.Size = New System.Drawing.Size(705, 529)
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
        Me.tbPagina_12.Size = New System.Drawing.Size(711, 535)
        Me.tbPagina_12.TabIndex = 1
        Me.tbPagina_12.Text = "Mensual"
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
        Me.CtlDataGrid2.Size = New System.Drawing.Size(705, 529)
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
        Me.tbPagina_13.Size = New System.Drawing.Size(711, 535)
        Me.tbPagina_13.TabIndex = 2
        Me.tbPagina_13.Text = "Diario"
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
        Me.CtlDataGrid3.Size = New System.Drawing.Size(711, 535)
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
        Me.ToolStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ToolStripButton1, Me.ToolStripButton4, Me.ToolStripSeparator1, Me.ToolStripDropDownButton1, Me.ToolStripButton3, Me.ToolStripButton5, Me.ToolStripDropDownButton2, Me.ToolStripSeparator2, Me.ToolStripButton2, Me.ToolStripButton6})
        Me.ToolStrip1.Location = New System.Drawing.Point(0, 0)
        Me.ToolStrip1.Name = "ToolStrip1"
        Me.ToolStrip1.Size = New System.Drawing.Size(727, 27)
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
        'ToolStripButton5
        '
        Me.ToolStripButton5.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Text
        Me.ToolStripButton5.Image = CType(resources.GetObject("ToolStripButton5.Image"), System.Drawing.Image)
        Me.ToolStripButton5.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.ToolStripButton5.Name = "ToolStripButton5"
        Me.ToolStripButton5.Size = New System.Drawing.Size(24, 24)
        Me.ToolStripButton5.Text = "&Bloc de notas"
        Me.ToolStripButton5.ToolTipText = "Llevar datos al Bloc de notas"
        '
        'ToolStripDropDownButton2
        '
        Me.ToolStripDropDownButton2.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Text
        Me.ToolStripDropDownButton2.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.tsmnu_0, Me.tsmnu_1, Me.tsmnu_2})
        Me.ToolStripDropDownButton2.Image = CType(resources.GetObject("ToolStripDropDownButton2.Image"), System.Drawing.Image)
        Me.ToolStripDropDownButton2.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.ToolStripDropDownButton2.Name = "ToolStripDropDownButton2"
        Me.ToolStripDropDownButton2.Size = New System.Drawing.Size(33, 24)
        Me.ToolStripDropDownButton2.Text = "Excel"
        Me.ToolStripDropDownButton2.ToolTipText = "Llevar datos a Excel"
        '
        'tsmnu_0
        '
        Me.tsmnu_0.Image = CType(resources.GetObject("tsmnu_0.Image"), System.Drawing.Image)
        Me.tsmnu_0.Name = "tsmnu_0"
        Me.tsmnu_0.Size = New System.Drawing.Size(237, 22)
        Me.tsmnu_0.Text = "Llevar datos a Excel"
        '
        'tsmnu_1
        '
        Me.tsmnu_1.Image = CType(resources.GetObject("tsmnu_1.Image"), System.Drawing.Image)
        Me.tsmnu_1.Name = "tsmnu_1"
        Me.tsmnu_1.Size = New System.Drawing.Size(237, 22)
        Me.tsmnu_1.Text = "Volver de Excel grabando datos"
        '
        'tsmnu_2
        '
        Me.tsmnu_2.Image = CType(resources.GetObject("tsmnu_2.Image"), System.Drawing.Image)
        Me.tsmnu_2.Name = "tsmnu_2"
        Me.tsmnu_2.Size = New System.Drawing.Size(237, 22)
        Me.tsmnu_2.Text = "Volver de Excel sin grabar"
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
        'ToolStripButton6
        '
        Me.ToolStripButton6.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Text
        Me.ToolStripButton6.Image = CType(resources.GetObject("ToolStripButton6.Image"), System.Drawing.Image)
        Me.ToolStripButton6.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.ToolStripButton6.Name = "ToolStripButton6"
        Me.ToolStripButton6.Size = New System.Drawing.Size(24, 24)
        Me.ToolStripButton6.Text = "Tabla a Excel"
        '
        'frmProEleNodo_2
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(727, 614)
        Me.Controls.Add(Me.TabControl1)
        Me.Controls.Add(Me.ToolStrip1)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmProEleNodo_2"
        Me.ShowInTaskbar = False
        Me.Text = "frmPropEleNodo"
        Me.TabControl1.ResumeLayout(False)
        Me.TabPage_1.ResumeLayout(False)
        Me.GroupBox1.ResumeLayout(False)
        Me.GroupBox1.PerformLayout()
        Me.GroupBox7.ResumeLayout(False)
        Me.GroupBox7.PerformLayout()
        Me.Grid0.ResumeLayout(False)
        Me.panSondeo.ResumeLayout(False)
        Me.panSondeo.PerformLayout()
        Me.panValvula.ResumeLayout(False)
        Me.panValvula.PerformLayout()
        Me.Panel11.ResumeLayout(False)
        Me.Panel10.ResumeLayout(False)
        Me.Panel10.PerformLayout()
        Me.Panel3.ResumeLayout(False)
        Me.Panel3.PerformLayout()
        Me.panLimiteCal.ResumeLayout(False)
        Me.panLimiteCal.PerformLayout()
        Me.GroupBox2.ResumeLayout(False)
        Me.GroupBox2.PerformLayout()
        Me.Panel2.ResumeLayout(False)
        Me.Panel2.PerformLayout()
        Me.GroupBox5.ResumeLayout(False)
        Me.GroupBox5.PerformLayout()
        Me.Panel1.ResumeLayout(False)
        Me.Panel1.PerformLayout()
        Me.TabPage_2.ResumeLayout(False)
        Me.GroupBox_12.ResumeLayout(False)
        CType(Me.DataGridView_12, System.ComponentModel.ISupportInitialize).EndInit()
        Me.GroupBox_11.ResumeLayout(False)
        CType(Me.DataGridView_11, System.ComponentModel.ISupportInitialize).EndInit()
        Me.TabPage_5.ResumeLayout(False)
        Me.GroupBox9.ResumeLayout(False)
        CType(Me.DataGridView_4, System.ComponentModel.ISupportInitialize).EndInit()
        Me.Panel18.ResumeLayout(False)
        Me.Panel19.ResumeLayout(False)
        Me.GroupBox6.ResumeLayout(False)
        CType(Me.DataGridView_3, System.ComponentModel.ISupportInitialize).EndInit()
        Me.Panel16.ResumeLayout(False)
        Me.Panel17.ResumeLayout(False)
        Me.panPestas.ResumeLayout(False)
        Me.panTitulo_2.ResumeLayout(False)
        Me.GroupBox8.ResumeLayout(False)
        CType(Me.DataGridView_2, System.ComponentModel.ISupportInitialize).EndInit()
        Me.Panel14.ResumeLayout(False)
        Me.Panel15.ResumeLayout(False)
        Me.GroupBox4.ResumeLayout(False)
        CType(Me.DataGridView_1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.Panel5.ResumeLayout(False)
        Me.Panel13.ResumeLayout(False)
        Me.panTitulo_1.ResumeLayout(False)
        Me.Panel8.ResumeLayout(False)
        Me.panArranque.ResumeLayout(False)
        Me.panArranque.PerformLayout()
        Me.GroupBox10.ResumeLayout(False)
        Me.panCalcuEle_1.ResumeLayout(False)
        Me.panCalcuEle_1.PerformLayout()
        CType(Me.DataGridView_21, System.ComponentModel.ISupportInitialize).EndInit()
        Me.GroupBox3.ResumeLayout(False)
        Me.GroupBox3.PerformLayout()
        Me.Panel9.ResumeLayout(False)
        Me.Panel9.PerformLayout()
        Me.panCalcuEle_0.ResumeLayout(False)
        Me.panCalcuEle_0.PerformLayout()
        Me.TabPage_3.ResumeLayout(False)
        CType(Me.DataGrid1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.TabPage_4.ResumeLayout(False)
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
