Partial Class frmProEleArco_1
    Inherits System.Windows.Forms.Form

    'NOTA: el Diseñador de Windows Forms necesita el siguiente procedimiento
    'Se puede modificar usando el Diseñador de Windows Forms.  
    'No lo modifique con el editor de código.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmProEleArco_1))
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
        Me.txtDatos_24 = New System.Windows.Forms.TextBox
        Me.txtDatos_25 = New System.Windows.Forms.TextBox
        Me.txtDatos_23 = New System.Windows.Forms.TextBox
        Me.txtDatos_22 = New System.Windows.Forms.TextBox
        Me.GroupBox6 = New System.Windows.Forms.GroupBox
        Me.optTipoDat_5 = New System.Windows.Forms.RadioButton
        Me.optTipoDat_4 = New System.Windows.Forms.RadioButton
        Me.optTipoDat_3 = New System.Windows.Forms.RadioButton
        Me.optTipoDat_2 = New System.Windows.Forms.RadioButton
        Me.optTipoDat_1 = New System.Windows.Forms.RadioButton
        Me.lblUnis_22 = New System.Windows.Forms.Label
        Me.lblRotulo_22 = New System.Windows.Forms.Label
        Me.lblCombo_3 = New System.Windows.Forms.Label
        Me.lblUnis_24 = New System.Windows.Forms.Label
        Me.lblUnis_25 = New System.Windows.Forms.Label
        Me.lblUnis_23 = New System.Windows.Forms.Label
        Me.Panel5 = New System.Windows.Forms.Panel
        Me.txtDatos_27 = New System.Windows.Forms.TextBox
        Me.txtDatos_26 = New System.Windows.Forms.TextBox
        Me.Label10 = New System.Windows.Forms.Label
        Me.Label11 = New System.Windows.Forms.Label
        Me.Label12 = New System.Windows.Forms.Label
        Me.Label9 = New System.Windows.Forms.Label
        Me.lblRotulo_24 = New System.Windows.Forms.Label
        Me.lblRotulo_25 = New System.Windows.Forms.Label
        Me.lblRotulo_23 = New System.Windows.Forms.Label
        Me.GroupBox2 = New System.Windows.Forms.GroupBox
        Me.btnVerMas = New System.Windows.Forms.Button
        Me.cmdBuscar_0 = New System.Windows.Forms.Button
        Me.lblRotulo_16 = New System.Windows.Forms.Label
        Me.chkDatos_0 = New System.Windows.Forms.CheckBox
        Me.txtDatos_0 = New System.Windows.Forms.TextBox
        Me.lblRotulo_0 = New System.Windows.Forms.Label
        Me.lblFuente = New System.Windows.Forms.Label
        Me.Panel4 = New System.Windows.Forms.Panel
        Me.cmbDatos_3 = New System.Windows.Forms.ComboBox
        Me.Panel3 = New System.Windows.Forms.Panel
        Me.pnl_1 = New System.Windows.Forms.Panel
        Me.Label6 = New System.Windows.Forms.Label
        Me.txtDatos_18 = New System.Windows.Forms.TextBox
        Me.Label5 = New System.Windows.Forms.Label
        Me.txtDatos_17 = New System.Windows.Forms.TextBox
        Me.txtDatos_7 = New System.Windows.Forms.TextBox
        Me.lblRotulo_7 = New System.Windows.Forms.Label
        Me.GroupBox5 = New System.Windows.Forms.GroupBox
        Me.cmbDatos_2 = New System.Windows.Forms.ComboBox
        Me.lblCombo_2 = New System.Windows.Forms.Label
        Me.cmbDatos_1 = New System.Windows.Forms.ComboBox
        Me.lblCombo_1 = New System.Windows.Forms.Label
        Me.Label4 = New System.Windows.Forms.Label
        Me.Label1 = New System.Windows.Forms.Label
        Me.txtDatos_16 = New System.Windows.Forms.TextBox
        Me.txtDatos_15 = New System.Windows.Forms.TextBox
        Me.txtDatos_4 = New System.Windows.Forms.TextBox
        Me.lblRotulo_4 = New System.Windows.Forms.Label
        Me.lblTitulo_0 = New System.Windows.Forms.Label
        Me.lblRotulo_6 = New System.Windows.Forms.Label
        Me.lblRotulo_5 = New System.Windows.Forms.Label
        Me.txtDatos_6 = New System.Windows.Forms.TextBox
        Me.txtDatos_5 = New System.Windows.Forms.TextBox
        Me.txtDatos_3 = New System.Windows.Forms.TextBox
        Me.lblRotulo_3 = New System.Windows.Forms.Label
        Me.Panel1 = New System.Windows.Forms.Panel
        Me.cmbDatos_0 = New System.Windows.Forms.ComboBox
        Me.txtDatos_8 = New System.Windows.Forms.TextBox
        Me.lblRotulo_8 = New System.Windows.Forms.Label
        Me.lblCombo_0 = New System.Windows.Forms.Label
        Me.lblUnis_8 = New System.Windows.Forms.Label
        Me.pnl_2 = New System.Windows.Forms.Panel
        Me.Label7 = New System.Windows.Forms.Label
        Me.txtDatos_20 = New System.Windows.Forms.TextBox
        Me.Label8 = New System.Windows.Forms.Label
        Me.txtDatos_19 = New System.Windows.Forms.TextBox
        Me.lblUnis_9 = New System.Windows.Forms.Label
        Me.txtDatos_9 = New System.Windows.Forms.TextBox
        Me.lblRotulo_9 = New System.Windows.Forms.Label
        Me.TabPage2 = New System.Windows.Forms.TabPage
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
        Me.GroupBox6.SuspendLayout()
        Me.Panel5.SuspendLayout()
        Me.GroupBox2.SuspendLayout()
        Me.Panel4.SuspendLayout()
        Me.Panel3.SuspendLayout()
        Me.pnl_1.SuspendLayout()
        Me.GroupBox5.SuspendLayout()
        Me.Panel1.SuspendLayout()
        Me.pnl_2.SuspendLayout()
        Me.TabPage2.SuspendLayout()
        Me.GroupBox4.SuspendLayout()
        Me.GroupBox3.SuspendLayout()
        Me.TabPage3.SuspendLayout()
        CType(Me.DataGrid1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.ToolStrip1.SuspendLayout()
        Me.SuspendLayout()
        '
        'TabControl1
        '
        Me.TabControl1.Controls.Add(Me.TabPage1)
        Me.TabControl1.Controls.Add(Me.TabPage2)
        Me.TabControl1.Controls.Add(Me.TabPage3)
        Me.TabControl1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.TabControl1.Location = New System.Drawing.Point(0, 27)
        Me.TabControl1.Name = "TabControl1"
        Me.TabControl1.SelectedIndex = 0
        Me.TabControl1.Size = New System.Drawing.Size(666, 566)
        Me.TabControl1.TabIndex = 39
        '
        'TabPage1
        '
        Me.TabPage1.Controls.Add(Me.GroupBox1)
        Me.TabPage1.Location = New System.Drawing.Point(4, 22)
        Me.TabPage1.Name = "TabPage1"
        Me.TabPage1.Padding = New System.Windows.Forms.Padding(3)
        Me.TabPage1.Size = New System.Drawing.Size(658, 540)
        Me.TabPage1.TabIndex = 0
        Me.TabPage1.Text = "Datos del arco"
        Me.TabPage1.UseVisualStyleBackColor = True
        '
        'GroupBox1
        '
        Me.GroupBox1.Controls.Add(Me.GroupBox7)
        Me.GroupBox1.Controls.Add(Me.Panel2)
        Me.GroupBox1.Controls.Add(Me.GroupBox2)
        Me.GroupBox1.Controls.Add(Me.Panel4)
        Me.GroupBox1.Controls.Add(Me.Panel3)
        Me.GroupBox1.Controls.Add(Me.GroupBox5)
        Me.GroupBox1.Controls.Add(Me.Panel1)
        Me.GroupBox1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.GroupBox1.Location = New System.Drawing.Point(3, 3)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(652, 534)
        Me.GroupBox1.TabIndex = 36
        Me.GroupBox1.TabStop = False
        '
        'GroupBox7
        '
        Me.GroupBox7.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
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
        Me.GroupBox7.Location = New System.Drawing.Point(309, 387)
        Me.GroupBox7.Name = "GroupBox7"
        Me.GroupBox7.Size = New System.Drawing.Size(285, 126)
        Me.GroupBox7.TabIndex = 98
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
        Me.btnAlin_4.Gradiente = funGDI.funRelleno.tipoGradiente.Vertical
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
        Me.btnAlin_8.Gradiente = funGDI.funRelleno.tipoGradiente.Vertical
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
        Me.btnAlin_7.Gradiente = funGDI.funRelleno.tipoGradiente.Vertical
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
        Me.btnAlin_6.Gradiente = funGDI.funRelleno.tipoGradiente.Vertical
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
        Me.btnAlin_5.Gradiente = funGDI.funRelleno.tipoGradiente.Vertical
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
        Me.btnAlin_3.Gradiente = funGDI.funRelleno.tipoGradiente.Vertical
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
        Me.btnAlin_2.Gradiente = funGDI.funRelleno.tipoGradiente.Vertical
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
        Me.btnAlin_1.Gradiente = funGDI.funRelleno.tipoGradiente.Vertical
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
        Me.btnAlin_0.Gradiente = funGDI.funRelleno.tipoGradiente.Vertical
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
        Me.Panel2.Controls.Add(Me.txtDatos_24)
        Me.Panel2.Controls.Add(Me.txtDatos_25)
        Me.Panel2.Controls.Add(Me.txtDatos_23)
        Me.Panel2.Controls.Add(Me.txtDatos_22)
        Me.Panel2.Controls.Add(Me.GroupBox6)
        Me.Panel2.Controls.Add(Me.lblUnis_22)
        Me.Panel2.Controls.Add(Me.lblRotulo_22)
        Me.Panel2.Controls.Add(Me.lblCombo_3)
        Me.Panel2.Controls.Add(Me.lblUnis_24)
        Me.Panel2.Controls.Add(Me.lblUnis_25)
        Me.Panel2.Controls.Add(Me.lblUnis_23)
        Me.Panel2.Controls.Add(Me.Panel5)
        Me.Panel2.Controls.Add(Me.lblRotulo_24)
        Me.Panel2.Controls.Add(Me.lblRotulo_25)
        Me.Panel2.Controls.Add(Me.lblRotulo_23)
        Me.Panel2.Location = New System.Drawing.Point(6, 260)
        Me.Panel2.Name = "Panel2"
        Me.Panel2.Size = New System.Drawing.Size(292, 211)
        Me.Panel2.TabIndex = 91
        '
        'txtDatos_24
        '
        Me.txtDatos_24.AcceptsReturn = True
        Me.txtDatos_24.BackColor = System.Drawing.SystemColors.Window
        Me.txtDatos_24.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.txtDatos_24.ForeColor = System.Drawing.SystemColors.WindowText
        Me.txtDatos_24.Location = New System.Drawing.Point(183, 52)
        Me.txtDatos_24.MaxLength = 0
        Me.txtDatos_24.Name = "txtDatos_24"
        Me.txtDatos_24.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.txtDatos_24.Size = New System.Drawing.Size(48, 20)
        Me.txtDatos_24.TabIndex = 104
        Me.txtDatos_24.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'txtDatos_25
        '
        Me.txtDatos_25.AcceptsReturn = True
        Me.txtDatos_25.BackColor = System.Drawing.SystemColors.Window
        Me.txtDatos_25.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.txtDatos_25.ForeColor = System.Drawing.SystemColors.WindowText
        Me.txtDatos_25.Location = New System.Drawing.Point(183, 73)
        Me.txtDatos_25.MaxLength = 0
        Me.txtDatos_25.Name = "txtDatos_25"
        Me.txtDatos_25.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.txtDatos_25.Size = New System.Drawing.Size(48, 20)
        Me.txtDatos_25.TabIndex = 101
        Me.txtDatos_25.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'txtDatos_23
        '
        Me.txtDatos_23.AcceptsReturn = True
        Me.txtDatos_23.BackColor = System.Drawing.SystemColors.Window
        Me.txtDatos_23.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.txtDatos_23.ForeColor = System.Drawing.SystemColors.WindowText
        Me.txtDatos_23.Location = New System.Drawing.Point(183, 31)
        Me.txtDatos_23.MaxLength = 0
        Me.txtDatos_23.Name = "txtDatos_23"
        Me.txtDatos_23.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.txtDatos_23.Size = New System.Drawing.Size(48, 20)
        Me.txtDatos_23.TabIndex = 98
        Me.txtDatos_23.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'txtDatos_22
        '
        Me.txtDatos_22.AcceptsReturn = True
        Me.txtDatos_22.BackColor = System.Drawing.SystemColors.Window
        Me.txtDatos_22.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.txtDatos_22.ForeColor = System.Drawing.SystemColors.WindowText
        Me.txtDatos_22.Location = New System.Drawing.Point(151, 1)
        Me.txtDatos_22.MaxLength = 0
        Me.txtDatos_22.Name = "txtDatos_22"
        Me.txtDatos_22.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.txtDatos_22.Size = New System.Drawing.Size(80, 20)
        Me.txtDatos_22.TabIndex = 107
        Me.txtDatos_22.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'GroupBox6
        '
        Me.GroupBox6.BackColor = System.Drawing.Color.Transparent
        Me.GroupBox6.Controls.Add(Me.optTipoDat_5)
        Me.GroupBox6.Controls.Add(Me.optTipoDat_4)
        Me.GroupBox6.Controls.Add(Me.optTipoDat_3)
        Me.GroupBox6.Controls.Add(Me.optTipoDat_2)
        Me.GroupBox6.Controls.Add(Me.optTipoDat_1)
        Me.GroupBox6.Location = New System.Drawing.Point(1, 22)
        Me.GroupBox6.Name = "GroupBox6"
        Me.GroupBox6.Size = New System.Drawing.Size(91, 112)
        Me.GroupBox6.TabIndex = 55
        Me.GroupBox6.TabStop = False
        Me.GroupBox6.Text = "Tipo salida"
        '
        'optTipoDat_5
        '
        Me.optTipoDat_5.AutoSize = True
        Me.optTipoDat_5.Location = New System.Drawing.Point(5, 52)
        Me.optTipoDat_5.Name = "optTipoDat_5"
        Me.optTipoDat_5.Size = New System.Drawing.Size(85, 17)
        Me.optTipoDat_5.TabIndex = 4
        Me.optTipoDat_5.TabStop = True
        Me.optTipoDat_5.Text = "río (curva G)"
        Me.optTipoDat_5.UseVisualStyleBackColor = True
        '
        'optTipoDat_4
        '
        Me.optTipoDat_4.AutoSize = True
        Me.optTipoDat_4.Location = New System.Drawing.Point(5, 90)
        Me.optTipoDat_4.Name = "optTipoDat_4"
        Me.optTipoDat_4.Size = New System.Drawing.Size(57, 17)
        Me.optTipoDat_4.TabIndex = 3
        Me.optTipoDat_4.TabStop = True
        Me.optTipoDat_4.Text = "laguna"
        Me.optTipoDat_4.UseVisualStyleBackColor = True
        '
        'optTipoDat_3
        '
        Me.optTipoDat_3.AutoSize = True
        Me.optTipoDat_3.Location = New System.Drawing.Point(5, 71)
        Me.optTipoDat_3.Name = "optTipoDat_3"
        Me.optTipoDat_3.Size = New System.Drawing.Size(54, 17)
        Me.optTipoDat_3.TabIndex = 2
        Me.optTipoDat_3.TabStop = True
        Me.optTipoDat_3.Text = "oculta"
        Me.optTipoDat_3.UseVisualStyleBackColor = True
        '
        'optTipoDat_2
        '
        Me.optTipoDat_2.AutoSize = True
        Me.optTipoDat_2.Location = New System.Drawing.Point(5, 33)
        Me.optTipoDat_2.Name = "optTipoDat_2"
        Me.optTipoDat_2.Size = New System.Drawing.Size(87, 17)
        Me.optTipoDat_2.TabIndex = 1
        Me.optTipoDat_2.TabStop = True
        Me.optTipoDat_2.Text = "río (nivel cte)"
        Me.optTipoDat_2.UseVisualStyleBackColor = True
        '
        'optTipoDat_1
        '
        Me.optTipoDat_1.AutoSize = True
        Me.optTipoDat_1.Location = New System.Drawing.Point(5, 14)
        Me.optTipoDat_1.Name = "optTipoDat_1"
        Me.optTipoDat_1.Size = New System.Drawing.Size(70, 17)
        Me.optTipoDat_1.TabIndex = 0
        Me.optTipoDat_1.TabStop = True
        Me.optTipoDat_1.Text = "manantial"
        Me.optTipoDat_1.UseVisualStyleBackColor = True
        '
        'lblUnis_22
        '
        Me.lblUnis_22.AutoSize = True
        Me.lblUnis_22.BackColor = System.Drawing.Color.Transparent
        Me.lblUnis_22.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblUnis_22.Location = New System.Drawing.Point(232, 2)
        Me.lblUnis_22.Name = "lblUnis_22"
        Me.lblUnis_22.Size = New System.Drawing.Size(47, 15)
        Me.lblUnis_22.TabIndex = 109
        Me.lblUnis_22.Text = "dias-1"
        '
        'lblRotulo_22
        '
        Me.lblRotulo_22.BackColor = System.Drawing.Color.Transparent
        Me.lblRotulo_22.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblRotulo_22.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblRotulo_22.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblRotulo_22.Location = New System.Drawing.Point(2, 3)
        Me.lblRotulo_22.Name = "lblRotulo_22"
        Me.lblRotulo_22.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lblRotulo_22.Size = New System.Drawing.Size(145, 13)
        Me.lblRotulo_22.TabIndex = 108
        Me.lblRotulo_22.Text = "Coeficiente de agotamiento"
        Me.lblRotulo_22.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'lblCombo_3
        '
        Me.lblCombo_3.AutoSize = True
        Me.lblCombo_3.BackColor = System.Drawing.Color.Transparent
        Me.lblCombo_3.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblCombo_3.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblCombo_3.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblCombo_3.Location = New System.Drawing.Point(187, 110)
        Me.lblCombo_3.Name = "lblCombo_3"
        Me.lblCombo_3.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lblCombo_3.Size = New System.Drawing.Size(100, 13)
        Me.lblCombo_3.TabIndex = 97
        Me.lblCombo_3.Text = "Serie de calibración"
        Me.lblCombo_3.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblUnis_24
        '
        Me.lblUnis_24.AutoSize = True
        Me.lblUnis_24.BackColor = System.Drawing.Color.Transparent
        Me.lblUnis_24.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblUnis_24.Location = New System.Drawing.Point(232, 53)
        Me.lblUnis_24.Name = "lblUnis_24"
        Me.lblUnis_24.Size = New System.Drawing.Size(62, 15)
        Me.lblUnis_24.TabIndex = 106
        Me.lblUnis_24.Text = "m.s.n.m."
        '
        'lblUnis_25
        '
        Me.lblUnis_25.AutoSize = True
        Me.lblUnis_25.BackColor = System.Drawing.Color.Transparent
        Me.lblUnis_25.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblUnis_25.Location = New System.Drawing.Point(232, 74)
        Me.lblUnis_25.Name = "lblUnis_25"
        Me.lblUnis_25.Size = New System.Drawing.Size(62, 15)
        Me.lblUnis_25.TabIndex = 103
        Me.lblUnis_25.Text = "m.s.n.m."
        '
        'lblUnis_23
        '
        Me.lblUnis_23.AutoSize = True
        Me.lblUnis_23.BackColor = System.Drawing.Color.Transparent
        Me.lblUnis_23.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblUnis_23.Location = New System.Drawing.Point(232, 32)
        Me.lblUnis_23.Name = "lblUnis_23"
        Me.lblUnis_23.Size = New System.Drawing.Size(62, 15)
        Me.lblUnis_23.TabIndex = 100
        Me.lblUnis_23.Text = "m.s.n.m."
        '
        'Panel5
        '
        Me.Panel5.Controls.Add(Me.txtDatos_27)
        Me.Panel5.Controls.Add(Me.txtDatos_26)
        Me.Panel5.Controls.Add(Me.Label10)
        Me.Panel5.Controls.Add(Me.Label11)
        Me.Panel5.Controls.Add(Me.Label12)
        Me.Panel5.Controls.Add(Me.Label9)
        Me.Panel5.Location = New System.Drawing.Point(91, 143)
        Me.Panel5.Name = "Panel5"
        Me.Panel5.Size = New System.Drawing.Size(199, 58)
        Me.Panel5.TabIndex = 110
        '
        'txtDatos_27
        '
        Me.txtDatos_27.AcceptsReturn = True
        Me.txtDatos_27.BackColor = System.Drawing.SystemColors.Window
        Me.txtDatos_27.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.txtDatos_27.ForeColor = System.Drawing.SystemColors.WindowText
        Me.txtDatos_27.Location = New System.Drawing.Point(145, 35)
        Me.txtDatos_27.MaxLength = 0
        Me.txtDatos_27.Name = "txtDatos_27"
        Me.txtDatos_27.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.txtDatos_27.Size = New System.Drawing.Size(51, 20)
        Me.txtDatos_27.TabIndex = 73
        Me.txtDatos_27.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'txtDatos_26
        '
        Me.txtDatos_26.AcceptsReturn = True
        Me.txtDatos_26.BackColor = System.Drawing.SystemColors.Window
        Me.txtDatos_26.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.txtDatos_26.ForeColor = System.Drawing.SystemColors.WindowText
        Me.txtDatos_26.Location = New System.Drawing.Point(145, 13)
        Me.txtDatos_26.MaxLength = 0
        Me.txtDatos_26.Name = "txtDatos_26"
        Me.txtDatos_26.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.txtDatos_26.Size = New System.Drawing.Size(51, 20)
        Me.txtDatos_26.TabIndex = 71
        Me.txtDatos_26.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Label10
        '
        Me.Label10.AutoSize = True
        Me.Label10.BackColor = System.Drawing.Color.Transparent
        Me.Label10.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label10.Location = New System.Drawing.Point(129, 38)
        Me.Label10.Name = "Label10"
        Me.Label10.Size = New System.Drawing.Size(14, 13)
        Me.Label10.TabIndex = 74
        Me.Label10.Text = "b"
        Me.Label10.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        'Label11
        '
        Me.Label11.AutoSize = True
        Me.Label11.BackColor = System.Drawing.Color.Transparent
        Me.Label11.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label11.Location = New System.Drawing.Point(129, 16)
        Me.Label11.Name = "Label11"
        Me.Label11.Size = New System.Drawing.Size(14, 13)
        Me.Label11.TabIndex = 72
        Me.Label11.Text = "a"
        Me.Label11.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        'Label12
        '
        Me.Label12.AutoSize = True
        Me.Label12.BackColor = System.Drawing.Color.Transparent
        Me.Label12.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label12.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Underline, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label12.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label12.Location = New System.Drawing.Point(36, 3)
        Me.Label12.Name = "Label12"
        Me.Label12.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label12.Size = New System.Drawing.Size(84, 13)
        Me.Label12.TabIndex = 68
        Me.Label12.Text = "Curva de gastos"
        Me.Label12.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'Label9
        '
        Me.Label9.AutoSize = True
        Me.Label9.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label9.ForeColor = System.Drawing.Color.Maroon
        Me.Label9.Location = New System.Drawing.Point(0, 25)
        Me.Label9.Name = "Label9"
        Me.Label9.Size = New System.Drawing.Size(135, 13)
        Me.Label9.TabIndex = 75
        Me.Label9.Text = "Q[m³/s] = a (Hm-Ho)^b"
        '
        'lblRotulo_24
        '
        Me.lblRotulo_24.BackColor = System.Drawing.Color.Transparent
        Me.lblRotulo_24.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblRotulo_24.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblRotulo_24.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblRotulo_24.Location = New System.Drawing.Point(92, 54)
        Me.lblRotulo_24.Name = "lblRotulo_24"
        Me.lblRotulo_24.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lblRotulo_24.Size = New System.Drawing.Size(93, 15)
        Me.lblRotulo_24.TabIndex = 105
        Me.lblRotulo_24.Text = "Muro acuífero 1"
        Me.lblRotulo_24.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lblRotulo_25
        '
        Me.lblRotulo_25.BackColor = System.Drawing.Color.Transparent
        Me.lblRotulo_25.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblRotulo_25.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblRotulo_25.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblRotulo_25.Location = New System.Drawing.Point(92, 75)
        Me.lblRotulo_25.Name = "lblRotulo_25"
        Me.lblRotulo_25.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lblRotulo_25.Size = New System.Drawing.Size(93, 15)
        Me.lblRotulo_25.TabIndex = 102
        Me.lblRotulo_25.Text = "Muro acuífero 2"
        Me.lblRotulo_25.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lblRotulo_23
        '
        Me.lblRotulo_23.BackColor = System.Drawing.Color.Transparent
        Me.lblRotulo_23.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblRotulo_23.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblRotulo_23.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblRotulo_23.Location = New System.Drawing.Point(92, 33)
        Me.lblRotulo_23.Name = "lblRotulo_23"
        Me.lblRotulo_23.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lblRotulo_23.Size = New System.Drawing.Size(93, 15)
        Me.lblRotulo_23.TabIndex = 99
        Me.lblRotulo_23.Text = "Salida acuífero"
        Me.lblRotulo_23.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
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
        Me.GroupBox2.Size = New System.Drawing.Size(285, 75)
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
        Me.btnVerMas.TabIndex = 71
        Me.btnVerMas.TextAlign = System.Drawing.ContentAlignment.BottomLeft
        Me.btnVerMas.UseVisualStyleBackColor = False
        '
        'cmdBuscar_0
        '
        Me.cmdBuscar_0.BackColor = System.Drawing.Color.Transparent
        Me.cmdBuscar_0.Cursor = System.Windows.Forms.Cursors.Default
        Me.cmdBuscar_0.ForeColor = System.Drawing.SystemColors.ControlText
        Me.cmdBuscar_0.Location = New System.Drawing.Point(57, 45)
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
        Me.lblRotulo_16.Location = New System.Drawing.Point(9, 47)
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
        Me.chkDatos_0.Location = New System.Drawing.Point(189, 48)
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
        Me.txtDatos_0.Location = New System.Drawing.Point(56, 13)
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
        Me.lblRotulo_0.Location = New System.Drawing.Point(9, 16)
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
        Me.lblFuente.Location = New System.Drawing.Point(96, 49)
        Me.lblFuente.Name = "lblFuente"
        Me.lblFuente.Size = New System.Drawing.Size(39, 13)
        Me.lblFuente.TabIndex = 67
        Me.lblFuente.Text = "Label1"
        '
        'Panel4
        '
        Me.Panel4.Controls.Add(Me.cmbDatos_3)
        Me.Panel4.Location = New System.Drawing.Point(298, 258)
        Me.Panel4.Name = "Panel4"
        Me.Panel4.Size = New System.Drawing.Size(223, 34)
        Me.Panel4.TabIndex = 93
        '
        'cmbDatos_3
        '
        Me.cmbDatos_3.FormattingEnabled = True
        Me.cmbDatos_3.Location = New System.Drawing.Point(4, 7)
        Me.cmbDatos_3.Name = "cmbDatos_3"
        Me.cmbDatos_3.Size = New System.Drawing.Size(214, 21)
        Me.cmbDatos_3.TabIndex = 99
        '
        'Panel3
        '
        Me.Panel3.Controls.Add(Me.pnl_1)
        Me.Panel3.Controls.Add(Me.txtDatos_7)
        Me.Panel3.Controls.Add(Me.lblRotulo_7)
        Me.Panel3.Location = New System.Drawing.Point(22, 225)
        Me.Panel3.Name = "Panel3"
        Me.Panel3.Size = New System.Drawing.Size(223, 34)
        Me.Panel3.TabIndex = 92
        '
        'pnl_1
        '
        Me.pnl_1.Controls.Add(Me.Label6)
        Me.pnl_1.Controls.Add(Me.txtDatos_18)
        Me.pnl_1.Controls.Add(Me.Label5)
        Me.pnl_1.Controls.Add(Me.txtDatos_17)
        Me.pnl_1.Location = New System.Drawing.Point(73, 6)
        Me.pnl_1.Name = "pnl_1"
        Me.pnl_1.Size = New System.Drawing.Size(127, 22)
        Me.pnl_1.TabIndex = 89
        '
        'Label6
        '
        Me.Label6.AutoSize = True
        Me.Label6.BackColor = System.Drawing.Color.Transparent
        Me.Label6.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label6.Location = New System.Drawing.Point(69, 3)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(21, 13)
        Me.Label6.TabIndex = 70
        Me.Label6.Text = "cri"
        Me.Label6.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        'txtDatos_18
        '
        Me.txtDatos_18.AcceptsReturn = True
        Me.txtDatos_18.BackColor = System.Drawing.SystemColors.Window
        Me.txtDatos_18.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.txtDatos_18.ForeColor = System.Drawing.SystemColors.WindowText
        Me.txtDatos_18.Location = New System.Drawing.Point(94, 1)
        Me.txtDatos_18.MaxLength = 0
        Me.txtDatos_18.Name = "txtDatos_18"
        Me.txtDatos_18.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.txtDatos_18.Size = New System.Drawing.Size(30, 20)
        Me.txtDatos_18.TabIndex = 69
        Me.txtDatos_18.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.BackColor = System.Drawing.Color.Transparent
        Me.Label5.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label5.Location = New System.Drawing.Point(5, 3)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(25, 13)
        Me.Label5.TabIndex = 68
        Me.Label5.Text = "opt"
        Me.Label5.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        'txtDatos_17
        '
        Me.txtDatos_17.AcceptsReturn = True
        Me.txtDatos_17.BackColor = System.Drawing.SystemColors.Window
        Me.txtDatos_17.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.txtDatos_17.ForeColor = System.Drawing.SystemColors.WindowText
        Me.txtDatos_17.Location = New System.Drawing.Point(34, 1)
        Me.txtDatos_17.MaxLength = 0
        Me.txtDatos_17.Name = "txtDatos_17"
        Me.txtDatos_17.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.txtDatos_17.Size = New System.Drawing.Size(30, 20)
        Me.txtDatos_17.TabIndex = 67
        Me.txtDatos_17.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'txtDatos_7
        '
        Me.txtDatos_7.AcceptsReturn = True
        Me.txtDatos_7.BackColor = System.Drawing.SystemColors.Window
        Me.txtDatos_7.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.txtDatos_7.ForeColor = System.Drawing.SystemColors.WindowText
        Me.txtDatos_7.Location = New System.Drawing.Point(108, 8)
        Me.txtDatos_7.MaxLength = 0
        Me.txtDatos_7.Name = "txtDatos_7"
        Me.txtDatos_7.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.txtDatos_7.Size = New System.Drawing.Size(63, 20)
        Me.txtDatos_7.TabIndex = 87
        Me.txtDatos_7.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'lblRotulo_7
        '
        Me.lblRotulo_7.AutoSize = True
        Me.lblRotulo_7.BackColor = System.Drawing.Color.Transparent
        Me.lblRotulo_7.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblRotulo_7.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblRotulo_7.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblRotulo_7.Location = New System.Drawing.Point(23, 9)
        Me.lblRotulo_7.Name = "lblRotulo_7"
        Me.lblRotulo_7.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lblRotulo_7.Size = New System.Drawing.Size(48, 13)
        Me.lblRotulo_7.TabIndex = 88
        Me.lblRotulo_7.Text = "Prioridad"
        Me.lblRotulo_7.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'GroupBox5
        '
        Me.GroupBox5.Controls.Add(Me.cmbDatos_2)
        Me.GroupBox5.Controls.Add(Me.lblCombo_2)
        Me.GroupBox5.Controls.Add(Me.cmbDatos_1)
        Me.GroupBox5.Controls.Add(Me.lblCombo_1)
        Me.GroupBox5.Controls.Add(Me.Label4)
        Me.GroupBox5.Controls.Add(Me.Label1)
        Me.GroupBox5.Controls.Add(Me.txtDatos_16)
        Me.GroupBox5.Controls.Add(Me.txtDatos_15)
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
        Me.GroupBox5.Size = New System.Drawing.Size(223, 248)
        Me.GroupBox5.TabIndex = 78
        Me.GroupBox5.TabStop = False
        Me.GroupBox5.Text = "Arco"
        '
        'cmbDatos_2
        '
        Me.cmbDatos_2.FormattingEnabled = True
        Me.cmbDatos_2.Location = New System.Drawing.Point(5, 221)
        Me.cmbDatos_2.Name = "cmbDatos_2"
        Me.cmbDatos_2.Size = New System.Drawing.Size(214, 21)
        Me.cmbDatos_2.TabIndex = 86
        '
        'lblCombo_2
        '
        Me.lblCombo_2.AutoSize = True
        Me.lblCombo_2.BackColor = System.Drawing.Color.Transparent
        Me.lblCombo_2.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblCombo_2.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblCombo_2.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblCombo_2.Location = New System.Drawing.Point(3, 205)
        Me.lblCombo_2.Name = "lblCombo_2"
        Me.lblCombo_2.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lblCombo_2.Size = New System.Drawing.Size(70, 13)
        Me.lblCombo_2.TabIndex = 85
        Me.lblCombo_2.Text = "Nodo destino"
        Me.lblCombo_2.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'cmbDatos_1
        '
        Me.cmbDatos_1.FormattingEnabled = True
        Me.cmbDatos_1.Location = New System.Drawing.Point(5, 177)
        Me.cmbDatos_1.Name = "cmbDatos_1"
        Me.cmbDatos_1.Size = New System.Drawing.Size(214, 21)
        Me.cmbDatos_1.TabIndex = 84
        '
        'lblCombo_1
        '
        Me.lblCombo_1.AutoSize = True
        Me.lblCombo_1.BackColor = System.Drawing.Color.Transparent
        Me.lblCombo_1.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblCombo_1.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblCombo_1.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblCombo_1.Location = New System.Drawing.Point(3, 161)
        Me.lblCombo_1.Name = "lblCombo_1"
        Me.lblCombo_1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lblCombo_1.Size = New System.Drawing.Size(80, 13)
        Me.lblCombo_1.TabIndex = 83
        Me.lblCombo_1.Text = "Elemento inicial"
        Me.lblCombo_1.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.BackColor = System.Drawing.Color.Transparent
        Me.Label4.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label4.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label4.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label4.Location = New System.Drawing.Point(8, 135)
        Me.Label4.Name = "Label4"
        Me.Label4.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label4.Size = New System.Drawing.Size(21, 13)
        Me.Label4.TabIndex = 65
        Me.Label4.Text = "Fin"
        Me.Label4.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.BackColor = System.Drawing.Color.Transparent
        Me.Label1.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label1.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label1.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label1.Location = New System.Drawing.Point(8, 109)
        Me.Label1.Name = "Label1"
        Me.Label1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label1.Size = New System.Drawing.Size(18, 13)
        Me.Label1.TabIndex = 64
        Me.Label1.Text = "Ini"
        Me.Label1.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'txtDatos_16
        '
        Me.txtDatos_16.AcceptsReturn = True
        Me.txtDatos_16.BackColor = System.Drawing.SystemColors.Window
        Me.txtDatos_16.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.txtDatos_16.ForeColor = System.Drawing.SystemColors.WindowText
        Me.txtDatos_16.Location = New System.Drawing.Point(117, 131)
        Me.txtDatos_16.MaxLength = 0
        Me.txtDatos_16.Name = "txtDatos_16"
        Me.txtDatos_16.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.txtDatos_16.Size = New System.Drawing.Size(80, 20)
        Me.txtDatos_16.TabIndex = 63
        Me.txtDatos_16.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'txtDatos_15
        '
        Me.txtDatos_15.AcceptsReturn = True
        Me.txtDatos_15.BackColor = System.Drawing.SystemColors.Window
        Me.txtDatos_15.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.txtDatos_15.ForeColor = System.Drawing.SystemColors.WindowText
        Me.txtDatos_15.Location = New System.Drawing.Point(34, 131)
        Me.txtDatos_15.MaxLength = 0
        Me.txtDatos_15.Name = "txtDatos_15"
        Me.txtDatos_15.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.txtDatos_15.Size = New System.Drawing.Size(80, 20)
        Me.txtDatos_15.TabIndex = 62
        Me.txtDatos_15.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'txtDatos_4
        '
        Me.txtDatos_4.AcceptsReturn = True
        Me.txtDatos_4.BackColor = System.Drawing.SystemColors.Window
        Me.txtDatos_4.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.txtDatos_4.ForeColor = System.Drawing.SystemColors.WindowText
        Me.txtDatos_4.Location = New System.Drawing.Point(108, 41)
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
        Me.lblRotulo_4.Location = New System.Drawing.Point(58, 44)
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
        Me.lblTitulo_0.Location = New System.Drawing.Point(73, 68)
        Me.lblTitulo_0.Name = "lblTitulo_0"
        Me.lblTitulo_0.Size = New System.Drawing.Size(81, 15)
        Me.lblTitulo_0.TabIndex = 59
        Me.lblTitulo_0.Text = "Coordenadas"
        '
        'lblRotulo_6
        '
        Me.lblRotulo_6.AutoSize = True
        Me.lblRotulo_6.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblRotulo_6.Location = New System.Drawing.Point(145, 88)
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
        Me.lblRotulo_5.Location = New System.Drawing.Point(68, 88)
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
        Me.txtDatos_6.Location = New System.Drawing.Point(117, 106)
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
        Me.txtDatos_5.Location = New System.Drawing.Point(34, 106)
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
        'Panel1
        '
        Me.Panel1.Controls.Add(Me.cmbDatos_0)
        Me.Panel1.Controls.Add(Me.txtDatos_8)
        Me.Panel1.Controls.Add(Me.lblRotulo_8)
        Me.Panel1.Controls.Add(Me.lblCombo_0)
        Me.Panel1.Controls.Add(Me.lblUnis_8)
        Me.Panel1.Controls.Add(Me.pnl_2)
        Me.Panel1.Controls.Add(Me.lblUnis_9)
        Me.Panel1.Controls.Add(Me.txtDatos_9)
        Me.Panel1.Controls.Add(Me.lblRotulo_9)
        Me.Panel1.Location = New System.Drawing.Point(6, 91)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(292, 135)
        Me.Panel1.TabIndex = 90
        '
        'cmbDatos_0
        '
        Me.cmbDatos_0.FormattingEnabled = True
        Me.cmbDatos_0.Location = New System.Drawing.Point(72, 29)
        Me.cmbDatos_0.Name = "cmbDatos_0"
        Me.cmbDatos_0.Size = New System.Drawing.Size(214, 21)
        Me.cmbDatos_0.TabIndex = 96
        '
        'txtDatos_8
        '
        Me.txtDatos_8.AcceptsReturn = True
        Me.txtDatos_8.BackColor = System.Drawing.SystemColors.Window
        Me.txtDatos_8.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.txtDatos_8.ForeColor = System.Drawing.SystemColors.WindowText
        Me.txtDatos_8.Location = New System.Drawing.Point(14, 30)
        Me.txtDatos_8.MaxLength = 0
        Me.txtDatos_8.Name = "txtDatos_8"
        Me.txtDatos_8.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.txtDatos_8.Size = New System.Drawing.Size(51, 20)
        Me.txtDatos_8.TabIndex = 93
        Me.txtDatos_8.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'lblRotulo_8
        '
        Me.lblRotulo_8.BackColor = System.Drawing.Color.Transparent
        Me.lblRotulo_8.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblRotulo_8.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblRotulo_8.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblRotulo_8.Location = New System.Drawing.Point(2, 1)
        Me.lblRotulo_8.Name = "lblRotulo_8"
        Me.lblRotulo_8.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lblRotulo_8.Size = New System.Drawing.Size(77, 26)
        Me.lblRotulo_8.TabIndex = 94
        Me.lblRotulo_8.Text = "Coeficiente de filtraciones"
        Me.lblRotulo_8.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblCombo_0
        '
        Me.lblCombo_0.BackColor = System.Drawing.Color.Transparent
        Me.lblCombo_0.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblCombo_0.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblCombo_0.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblCombo_0.Location = New System.Drawing.Point(72, 12)
        Me.lblCombo_0.Name = "lblCombo_0"
        Me.lblCombo_0.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lblCombo_0.Size = New System.Drawing.Size(214, 13)
        Me.lblCombo_0.TabIndex = 92
        Me.lblCombo_0.Text = "Nodo receptor de filtraciones"
        Me.lblCombo_0.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblUnis_8
        '
        Me.lblUnis_8.AutoSize = True
        Me.lblUnis_8.BackColor = System.Drawing.Color.Transparent
        Me.lblUnis_8.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblUnis_8.Location = New System.Drawing.Point(21, 52)
        Me.lblUnis_8.Name = "lblUnis_8"
        Me.lblUnis_8.Size = New System.Drawing.Size(35, 15)
        Me.lblUnis_8.TabIndex = 95
        Me.lblUnis_8.Text = "[0,1]"
        Me.lblUnis_8.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        'pnl_2
        '
        Me.pnl_2.Controls.Add(Me.Label7)
        Me.pnl_2.Controls.Add(Me.txtDatos_20)
        Me.pnl_2.Controls.Add(Me.Label8)
        Me.pnl_2.Controls.Add(Me.txtDatos_19)
        Me.pnl_2.Location = New System.Drawing.Point(88, 105)
        Me.pnl_2.Name = "pnl_2"
        Me.pnl_2.Size = New System.Drawing.Size(127, 22)
        Me.pnl_2.TabIndex = 91
        '
        'Label7
        '
        Me.Label7.AutoSize = True
        Me.Label7.BackColor = System.Drawing.Color.Transparent
        Me.Label7.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label7.Location = New System.Drawing.Point(69, 2)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(21, 13)
        Me.Label7.TabIndex = 70
        Me.Label7.Text = "cri"
        Me.Label7.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'txtDatos_20
        '
        Me.txtDatos_20.AcceptsReturn = True
        Me.txtDatos_20.BackColor = System.Drawing.SystemColors.Window
        Me.txtDatos_20.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.txtDatos_20.ForeColor = System.Drawing.SystemColors.WindowText
        Me.txtDatos_20.Location = New System.Drawing.Point(94, 1)
        Me.txtDatos_20.MaxLength = 0
        Me.txtDatos_20.Name = "txtDatos_20"
        Me.txtDatos_20.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.txtDatos_20.Size = New System.Drawing.Size(30, 20)
        Me.txtDatos_20.TabIndex = 69
        Me.txtDatos_20.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Label8
        '
        Me.Label8.AutoSize = True
        Me.Label8.BackColor = System.Drawing.Color.Transparent
        Me.Label8.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label8.Location = New System.Drawing.Point(5, 2)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(25, 13)
        Me.Label8.TabIndex = 68
        Me.Label8.Text = "opt"
        Me.Label8.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'txtDatos_19
        '
        Me.txtDatos_19.AcceptsReturn = True
        Me.txtDatos_19.BackColor = System.Drawing.SystemColors.Window
        Me.txtDatos_19.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.txtDatos_19.ForeColor = System.Drawing.SystemColors.WindowText
        Me.txtDatos_19.Location = New System.Drawing.Point(34, 1)
        Me.txtDatos_19.MaxLength = 0
        Me.txtDatos_19.Name = "txtDatos_19"
        Me.txtDatos_19.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.txtDatos_19.Size = New System.Drawing.Size(30, 20)
        Me.txtDatos_19.TabIndex = 67
        Me.txtDatos_19.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'lblUnis_9
        '
        Me.lblUnis_9.AutoSize = True
        Me.lblUnis_9.BackColor = System.Drawing.Color.Transparent
        Me.lblUnis_9.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblUnis_9.Location = New System.Drawing.Point(221, 106)
        Me.lblUnis_9.Name = "lblUnis_9"
        Me.lblUnis_9.Size = New System.Drawing.Size(35, 15)
        Me.lblUnis_9.TabIndex = 90
        Me.lblUnis_9.Text = "[0,1]"
        '
        'txtDatos_9
        '
        Me.txtDatos_9.AcceptsReturn = True
        Me.txtDatos_9.BackColor = System.Drawing.SystemColors.Window
        Me.txtDatos_9.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.txtDatos_9.ForeColor = System.Drawing.SystemColors.WindowText
        Me.txtDatos_9.Location = New System.Drawing.Point(123, 106)
        Me.txtDatos_9.MaxLength = 0
        Me.txtDatos_9.Name = "txtDatos_9"
        Me.txtDatos_9.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.txtDatos_9.Size = New System.Drawing.Size(63, 20)
        Me.txtDatos_9.TabIndex = 88
        Me.txtDatos_9.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'lblRotulo_9
        '
        Me.lblRotulo_9.BackColor = System.Drawing.Color.Transparent
        Me.lblRotulo_9.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblRotulo_9.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblRotulo_9.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblRotulo_9.Location = New System.Drawing.Point(71, 63)
        Me.lblRotulo_9.Name = "lblRotulo_9"
        Me.lblRotulo_9.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lblRotulo_9.Size = New System.Drawing.Size(195, 39)
        Me.lblRotulo_9.TabIndex = 89
        Me.lblRotulo_9.Text = "Coeficiente de restricciones según el estado del elemento inicial"
        Me.lblRotulo_9.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'TabPage2
        '
        Me.TabPage2.Controls.Add(Me.GroupBox4)
        Me.TabPage2.Controls.Add(Me.GroupBox3)
        Me.TabPage2.Location = New System.Drawing.Point(4, 22)
        Me.TabPage2.Name = "TabPage2"
        Me.TabPage2.Size = New System.Drawing.Size(658, 540)
        Me.TabPage2.TabIndex = 1
        Me.TabPage2.Text = "Volúmenes"
        Me.TabPage2.UseVisualStyleBackColor = True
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
        Me.GroupBox4.Location = New System.Drawing.Point(288, 2)
        Me.GroupBox4.Name = "GroupBox4"
        Me.GroupBox4.Size = New System.Drawing.Size(220, 312)
        Me.GroupBox4.TabIndex = 43
        Me.GroupBox4.TabStop = False
        Me.GroupBox4.Text = "Volumen crítico (hm³)"
        '
        'txtVol_24
        '
        Me.txtVol_24.AcceptsReturn = True
        Me.txtVol_24.BackColor = System.Drawing.SystemColors.Window
        Me.txtVol_24.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.txtVol_24.ForeColor = System.Drawing.SystemColors.WindowText
        Me.txtVol_24.Location = New System.Drawing.Point(87, 286)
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
        Me.Label31.Location = New System.Drawing.Point(26, 289)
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
        Me.txtVol_18.Location = New System.Drawing.Point(87, 136)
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
        Me.Label32.Location = New System.Drawing.Point(49, 139)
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
        Me.txtVol_23.Location = New System.Drawing.Point(87, 261)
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
        Me.Label33.Location = New System.Drawing.Point(46, 264)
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
        Me.txtVol_17.Location = New System.Drawing.Point(87, 112)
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
        Me.Label34.Location = New System.Drawing.Point(42, 115)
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
        Me.txtVol_22.Location = New System.Drawing.Point(87, 236)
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
        Me.Label35.Location = New System.Drawing.Point(57, 239)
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
        Me.txtVol_16.Location = New System.Drawing.Point(87, 88)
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
        Me.Label36.Location = New System.Drawing.Point(49, 91)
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
        Me.txtVol_21.Location = New System.Drawing.Point(87, 211)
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
        Me.Label37.Location = New System.Drawing.Point(54, 214)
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
        Me.txtVol_15.Location = New System.Drawing.Point(87, 64)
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
        Me.Label38.Location = New System.Drawing.Point(32, 67)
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
        Me.txtVol_20.Location = New System.Drawing.Point(87, 186)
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
        Me.Label39.Location = New System.Drawing.Point(53, 189)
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
        Me.txtVol_14.Location = New System.Drawing.Point(87, 40)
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
        Me.Label40.Location = New System.Drawing.Point(28, 43)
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
        Me.txtVol_19.Location = New System.Drawing.Point(87, 161)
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
        Me.Label41.Location = New System.Drawing.Point(58, 164)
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
        Me.txtVol_13.Location = New System.Drawing.Point(87, 16)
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
        Me.Label42.Location = New System.Drawing.Point(40, 19)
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
        Me.GroupBox3.Location = New System.Drawing.Point(26, 2)
        Me.GroupBox3.Name = "GroupBox3"
        Me.GroupBox3.Size = New System.Drawing.Size(220, 312)
        Me.GroupBox3.TabIndex = 42
        Me.GroupBox3.TabStop = False
        Me.GroupBox3.Text = "Volumen máximo de circulación (hm³)"
        '
        'txtVol_12
        '
        Me.txtVol_12.AcceptsReturn = True
        Me.txtVol_12.BackColor = System.Drawing.SystemColors.Window
        Me.txtVol_12.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.txtVol_12.ForeColor = System.Drawing.SystemColors.WindowText
        Me.txtVol_12.Location = New System.Drawing.Point(78, 286)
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
        Me.Label19.Location = New System.Drawing.Point(17, 289)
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
        Me.txtVol_6.Location = New System.Drawing.Point(78, 136)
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
        Me.Label20.Location = New System.Drawing.Point(40, 139)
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
        Me.txtVol_11.Location = New System.Drawing.Point(78, 261)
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
        Me.Label21.Location = New System.Drawing.Point(37, 264)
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
        Me.txtVol_5.Location = New System.Drawing.Point(78, 112)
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
        Me.Label22.Location = New System.Drawing.Point(33, 115)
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
        Me.txtVol_10.Location = New System.Drawing.Point(78, 236)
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
        Me.Label23.Location = New System.Drawing.Point(48, 239)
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
        Me.txtVol_4.Location = New System.Drawing.Point(78, 88)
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
        Me.Label24.Location = New System.Drawing.Point(40, 91)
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
        Me.txtVol_9.Location = New System.Drawing.Point(78, 211)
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
        Me.Label25.Location = New System.Drawing.Point(45, 214)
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
        Me.txtVol_3.Location = New System.Drawing.Point(78, 64)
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
        Me.Label26.Location = New System.Drawing.Point(23, 67)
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
        Me.txtVol_8.Location = New System.Drawing.Point(78, 186)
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
        Me.Label27.Location = New System.Drawing.Point(44, 189)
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
        Me.txtVol_2.Location = New System.Drawing.Point(78, 40)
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
        Me.Label28.Location = New System.Drawing.Point(19, 43)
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
        Me.txtVol_7.Location = New System.Drawing.Point(78, 161)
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
        Me.Label29.Location = New System.Drawing.Point(49, 164)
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
        Me.txtVol_1.Location = New System.Drawing.Point(78, 16)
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
        Me.Label30.Location = New System.Drawing.Point(31, 19)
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
        Me.TabPage3.Size = New System.Drawing.Size(658, 540)
        Me.TabPage3.TabIndex = 2
        Me.TabPage3.Text = "Calibración"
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
        Me.DataGrid1.Size = New System.Drawing.Size(658, 540)
        Me.DataGrid1.TabIndex = 4
        Me.DataGrid1.TablaEx = Nothing
        Me.DataGrid1.Titulo_Color1 = System.Drawing.Color.Silver
        Me.DataGrid1.Titulo_Color2 = System.Drawing.SystemColors.Control
        Me.DataGrid1.Titulo_ColorSel = System.Drawing.Color.AntiqueWhite
        Me.DataGrid1.Titulo_Relleno = funGDI.funRelleno.tipoGradiente.Vertical
        '
        'ToolStrip1
        '
        Me.ToolStrip1.ImageScalingSize = New System.Drawing.Size(20, 20)
        Me.ToolStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ToolStripButton1, Me.ToolStripButton4, Me.ToolStripSeparator1, Me.ToolStripDropDownButton1, Me.ToolStripButton3, Me.ToolStripButton6, Me.ToolStripSeparator2, Me.ToolStripButton2, Me.ToolStripButton5})
        Me.ToolStrip1.Location = New System.Drawing.Point(0, 0)
        Me.ToolStrip1.Name = "ToolStrip1"
        Me.ToolStrip1.Size = New System.Drawing.Size(666, 27)
        Me.ToolStrip1.TabIndex = 40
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
        'frmProEleArco_1
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(666, 593)
        Me.Controls.Add(Me.TabControl1)
        Me.Controls.Add(Me.ToolStrip1)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmProEleArco_1"
        Me.ShowInTaskbar = False
        Me.Text = "frmProEleArco"
        Me.TabControl1.ResumeLayout(False)
        Me.TabPage1.ResumeLayout(False)
        Me.GroupBox1.ResumeLayout(False)
        Me.GroupBox7.ResumeLayout(False)
        Me.GroupBox7.PerformLayout()
        Me.Grid0.ResumeLayout(False)
        Me.Panel2.ResumeLayout(False)
        Me.Panel2.PerformLayout()
        Me.GroupBox6.ResumeLayout(False)
        Me.GroupBox6.PerformLayout()
        Me.Panel5.ResumeLayout(False)
        Me.Panel5.PerformLayout()
        Me.GroupBox2.ResumeLayout(False)
        Me.GroupBox2.PerformLayout()
        Me.Panel4.ResumeLayout(False)
        Me.Panel3.ResumeLayout(False)
        Me.Panel3.PerformLayout()
        Me.pnl_1.ResumeLayout(False)
        Me.pnl_1.PerformLayout()
        Me.GroupBox5.ResumeLayout(False)
        Me.GroupBox5.PerformLayout()
        Me.Panel1.ResumeLayout(False)
        Me.Panel1.PerformLayout()
        Me.pnl_2.ResumeLayout(False)
        Me.pnl_2.PerformLayout()
        Me.TabPage2.ResumeLayout(False)
        Me.GroupBox4.ResumeLayout(False)
        Me.GroupBox4.PerformLayout()
        Me.GroupBox3.ResumeLayout(False)
        Me.GroupBox3.PerformLayout()
        Me.TabPage3.ResumeLayout(False)
        CType(Me.DataGrid1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ToolStrip1.ResumeLayout(False)
        Me.ToolStrip1.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
End Class
