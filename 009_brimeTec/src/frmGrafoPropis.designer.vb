Partial Class frmGrafoPropis
    Inherits System.Windows.Forms.Form

    'NOTA: el Diseñador de Windows Forms necesita el siguiente procedimiento
    'Se puede modificar usando el Diseñador de Windows Forms.  
    'No lo modifique con el editor de código.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmGrafoPropis))
        Me.MenuStrip1 = New System.Windows.Forms.MenuStrip()
        Me.mnuArchi = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuArchiNuevo = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuArchiAbrir = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator3 = New System.Windows.Forms.ToolStripSeparator()
        Me.mnuArchiGuardar = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuArchiGuarComo = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator1 = New System.Windows.Forms.ToolStripSeparator()
        Me.mnuArchiVolver_Si = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuArchiVolver_No = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuArchiVolver = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuHerra = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuHerraCarCond = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator4 = New System.Windows.Forms.ToolStripSeparator()
        Me.mnuHerraConfig = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuHerraManTub = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuSerie = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuSerieMete = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuSerieMete_1 = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuSerieMete_2 = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator5 = New System.Windows.Forms.ToolStripSeparator()
        Me.mnuSerEdi = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuSerieSaca = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuSerieGuardar = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator2 = New System.Windows.Forms.ToolStripSeparator()
        Me.mnuSeriePropis = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuSerieGrafi = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuResulta = New System.Windows.Forms.ToolStripMenuItem()
        Me.picEstado = New System.Windows.Forms.Panel()
        Me.picPanel_4 = New System.Windows.Forms.Panel()
        Me.picPanel_3 = New System.Windows.Forms.Panel()
        Me.picPanel_2 = New System.Windows.Forms.Panel()
        Me.picPanel_1 = New System.Windows.Forms.Panel()
        Me.picPanel_0 = New System.Windows.Forms.Panel()
        Me.TabControl1 = New System.Windows.Forms.TabControl()
        Me.TabPage_0 = New System.Windows.Forms.TabPage()
        Me.panCurvas = New System.Windows.Forms.Panel()
        Me.panContaminantes = New System.Windows.Forms.Panel()
        Me.lblUnis_3 = New System.Windows.Forms.Label()
        Me.lblUnis_2 = New System.Windows.Forms.Label()
        Me.txtDatos_3 = New System.Windows.Forms.TextBox()
        Me.txtDatos_2 = New System.Windows.Forms.TextBox()
        Me.panTitulo_3 = New System.Windows.Forms.Panel()
        Me.lblTitulo_3 = New System.Windows.Forms.Label()
        Me.panTabla_2 = New System.Windows.Forms.Panel()
        Me.DataGridView_Curvas_2 = New System.Windows.Forms.DataGridView()
        Me.panTitulo_2 = New System.Windows.Forms.Panel()
        Me.btnAcc_21 = New System.Windows.Forms.Button()
        Me.lblTitulo_2 = New System.Windows.Forms.Label()
        Me.panTabla_1 = New System.Windows.Forms.Panel()
        Me.DataGridView_Curvas_1 = New System.Windows.Forms.DataGridView()
        Me.panTitulo_1 = New System.Windows.Forms.Panel()
        Me.btnAcc_11 = New System.Windows.Forms.Button()
        Me.lblTitulo_1 = New System.Windows.Forms.Label()
        Me.GroupBox3 = New System.Windows.Forms.GroupBox()
        Me.btnVer = New System.Windows.Forms.Button()
        Me.optVer_3 = New System.Windows.Forms.RadioButton()
        Me.optVer_2 = New System.Windows.Forms.RadioButton()
        Me.optVer_1 = New System.Windows.Forms.RadioButton()
        Me.txtDatos_1 = New System.Windows.Forms.TextBox()
        Me.GroupBox2 = New System.Windows.Forms.GroupBox()
        Me.chkDatos_1 = New System.Windows.Forms.CheckBox()
        Me.chkDatos_0 = New System.Windows.Forms.CheckBox()
        Me.lblGrafoArchi = New System.Windows.Forms.Label()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.ListBox2 = New System.Windows.Forms.ListBox()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.ListBox1 = New System.Windows.Forms.ListBox()
        Me.GroupBox1 = New System.Windows.Forms.GroupBox()
        Me.lblFecha_2 = New System.Windows.Forms.Label()
        Me.lblFecha_1 = New System.Windows.Forms.Label()
        Me.DateTimePicker2 = New System.Windows.Forms.DateTimePicker()
        Me.DateTimePicker1 = New System.Windows.Forms.DateTimePicker()
        Me.txtDatos_0 = New System.Windows.Forms.TextBox()
        Me.lblRotulo_0 = New System.Windows.Forms.Label()
        Me.lblRotulo_1 = New System.Windows.Forms.Label()
        Me.TabPage_1 = New System.Windows.Forms.TabPage()
        Me.DataGridView_1 = New System.Windows.Forms.DataGridView()
        Me.TabPage_4 = New System.Windows.Forms.TabPage()
        Me.DataGridView_4 = New System.Windows.Forms.DataGridView()
        Me.TabPage_2 = New System.Windows.Forms.TabPage()
        Me.DataGridView_2 = New System.Windows.Forms.DataGridView()
        Me.TabPage_3 = New System.Windows.Forms.TabPage()
        Me.DataGridView_3 = New System.Windows.Forms.DataGridView()
        Me.mnuPop = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.mnuPopInc_0 = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuPopInc_1 = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator6 = New System.Windows.Forms.ToolStripSeparator()
        Me.mnuHerExc_0 = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuHerExc_1 = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuHerExc_2 = New System.Windows.Forms.ToolStripMenuItem()
        Me.MenuStrip1.SuspendLayout()
        Me.picEstado.SuspendLayout()
        Me.TabControl1.SuspendLayout()
        Me.TabPage_0.SuspendLayout()
        Me.panCurvas.SuspendLayout()
        Me.panContaminantes.SuspendLayout()
        Me.panTitulo_3.SuspendLayout()
        Me.panTabla_2.SuspendLayout()
        CType(Me.DataGridView_Curvas_2, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.panTitulo_2.SuspendLayout()
        Me.panTabla_1.SuspendLayout()
        CType(Me.DataGridView_Curvas_1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.panTitulo_1.SuspendLayout()
        Me.GroupBox3.SuspendLayout()
        Me.GroupBox2.SuspendLayout()
        Me.GroupBox1.SuspendLayout()
        Me.TabPage_1.SuspendLayout()
        CType(Me.DataGridView_1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.TabPage_4.SuspendLayout()
        CType(Me.DataGridView_4, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.TabPage_2.SuspendLayout()
        CType(Me.DataGridView_2, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.TabPage_3.SuspendLayout()
        CType(Me.DataGridView_3, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.mnuPop.SuspendLayout()
        Me.SuspendLayout()
        '
        'MenuStrip1
        '
        Me.MenuStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnuArchi, Me.mnuHerra, Me.mnuSerie, Me.mnuResulta})
        Me.MenuStrip1.Location = New System.Drawing.Point(0, 0)
        Me.MenuStrip1.Name = "MenuStrip1"
        Me.MenuStrip1.Size = New System.Drawing.Size(891, 24)
        Me.MenuStrip1.TabIndex = 0
        Me.MenuStrip1.Text = "MenuStrip1"
        '
        'mnuArchi
        '
        Me.mnuArchi.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnuArchiNuevo, Me.mnuArchiAbrir, Me.ToolStripSeparator3, Me.mnuArchiGuardar, Me.mnuArchiGuarComo, Me.ToolStripSeparator1, Me.mnuArchiVolver_Si, Me.mnuArchiVolver_No, Me.mnuArchiVolver})
        Me.mnuArchi.Name = "mnuArchi"
        Me.mnuArchi.Size = New System.Drawing.Size(48, 20)
        Me.mnuArchi.Text = "&Grafo"
        '
        'mnuArchiNuevo
        '
        Me.mnuArchiNuevo.Image = CType(resources.GetObject("mnuArchiNuevo.Image"), System.Drawing.Image)
        Me.mnuArchiNuevo.Name = "mnuArchiNuevo"
        Me.mnuArchiNuevo.Size = New System.Drawing.Size(159, 22)
        Me.mnuArchiNuevo.Text = "&Nuevo..."
        '
        'mnuArchiAbrir
        '
        Me.mnuArchiAbrir.Image = CType(resources.GetObject("mnuArchiAbrir.Image"), System.Drawing.Image)
        Me.mnuArchiAbrir.Name = "mnuArchiAbrir"
        Me.mnuArchiAbrir.Size = New System.Drawing.Size(159, 22)
        Me.mnuArchiAbrir.Text = "&Abrir..."
        '
        'ToolStripSeparator3
        '
        Me.ToolStripSeparator3.Name = "ToolStripSeparator3"
        Me.ToolStripSeparator3.Size = New System.Drawing.Size(156, 6)
        '
        'mnuArchiGuardar
        '
        Me.mnuArchiGuardar.Image = CType(resources.GetObject("mnuArchiGuardar.Image"), System.Drawing.Image)
        Me.mnuArchiGuardar.Name = "mnuArchiGuardar"
        Me.mnuArchiGuardar.Size = New System.Drawing.Size(159, 22)
        Me.mnuArchiGuardar.Text = "&Guardar"
        '
        'mnuArchiGuarComo
        '
        Me.mnuArchiGuarComo.Image = CType(resources.GetObject("mnuArchiGuarComo.Image"), System.Drawing.Image)
        Me.mnuArchiGuarComo.Name = "mnuArchiGuarComo"
        Me.mnuArchiGuarComo.Size = New System.Drawing.Size(159, 22)
        Me.mnuArchiGuarComo.Text = "Guardar &como..."
        '
        'ToolStripSeparator1
        '
        Me.ToolStripSeparator1.Name = "ToolStripSeparator1"
        Me.ToolStripSeparator1.Size = New System.Drawing.Size(156, 6)
        '
        'mnuArchiVolver_Si
        '
        Me.mnuArchiVolver_Si.Image = CType(resources.GetObject("mnuArchiVolver_Si.Image"), System.Drawing.Image)
        Me.mnuArchiVolver_Si.Name = "mnuArchiVolver_Si"
        Me.mnuArchiVolver_Si.Size = New System.Drawing.Size(159, 22)
        Me.mnuArchiVolver_Si.Text = "&Aceptar"
        '
        'mnuArchiVolver_No
        '
        Me.mnuArchiVolver_No.Image = CType(resources.GetObject("mnuArchiVolver_No.Image"), System.Drawing.Image)
        Me.mnuArchiVolver_No.Name = "mnuArchiVolver_No"
        Me.mnuArchiVolver_No.Size = New System.Drawing.Size(159, 22)
        Me.mnuArchiVolver_No.Text = "&Cancelar"
        '
        'mnuArchiVolver
        '
        Me.mnuArchiVolver.Image = CType(resources.GetObject("mnuArchiVolver.Image"), System.Drawing.Image)
        Me.mnuArchiVolver.Name = "mnuArchiVolver"
        Me.mnuArchiVolver.Size = New System.Drawing.Size(159, 22)
        Me.mnuArchiVolver.Text = "&Volver"
        '
        'mnuHerra
        '
        Me.mnuHerra.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnuHerraCarCond, Me.ToolStripSeparator4, Me.mnuHerraConfig, Me.mnuHerraManTub})
        Me.mnuHerra.Name = "mnuHerra"
        Me.mnuHerra.Size = New System.Drawing.Size(90, 20)
        Me.mnuHerra.Text = "&Herramientas"
        '
        'mnuHerraCarCond
        '
        Me.mnuHerraCarCond.Name = "mnuHerraCarCond"
        Me.mnuHerraCarCond.Size = New System.Drawing.Size(292, 22)
        Me.mnuHerraCarCond.Text = "Características de las conducciones"
        '
        'ToolStripSeparator4
        '
        Me.ToolStripSeparator4.Name = "ToolStripSeparator4"
        Me.ToolStripSeparator4.Size = New System.Drawing.Size(289, 6)
        '
        'mnuHerraConfig
        '
        Me.mnuHerraConfig.Name = "mnuHerraConfig"
        Me.mnuHerraConfig.Size = New System.Drawing.Size(292, 22)
        Me.mnuHerraConfig.Text = "&Configuración..."
        '
        'mnuHerraManTub
        '
        Me.mnuHerraManTub.Name = "mnuHerraManTub"
        Me.mnuHerraManTub.Size = New System.Drawing.Size(292, 22)
        Me.mnuHerraManTub.Text = "&Mantenimiento Tabla Tipos de Tuberías..."
        '
        'mnuSerie
        '
        Me.mnuSerie.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnuSerieMete, Me.ToolStripSeparator5, Me.mnuSerEdi, Me.mnuSerieSaca, Me.mnuSerieGuardar, Me.ToolStripSeparator2, Me.mnuSeriePropis, Me.mnuSerieGrafi})
        Me.mnuSerie.Name = "mnuSerie"
        Me.mnuSerie.Size = New System.Drawing.Size(44, 20)
        Me.mnuSerie.Text = "&Serie"
        '
        'mnuSerieMete
        '
        Me.mnuSerieMete.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnuSerieMete_1, Me.mnuSerieMete_2})
        Me.mnuSerieMete.Image = CType(resources.GetObject("mnuSerieMete.Image"), System.Drawing.Image)
        Me.mnuSerieMete.Name = "mnuSerieMete"
        Me.mnuSerieMete.Size = New System.Drawing.Size(175, 22)
        Me.mnuSerieMete.Text = "&Añadir"
        '
        'mnuSerieMete_1
        '
        Me.mnuSerieMete_1.Image = CType(resources.GetObject("mnuSerieMete_1.Image"), System.Drawing.Image)
        Me.mnuSerieMete_1.Name = "mnuSerieMete_1"
        Me.mnuSerieMete_1.Size = New System.Drawing.Size(157, 22)
        Me.mnuSerieMete_1.Text = "&Nueva serie..."
        '
        'mnuSerieMete_2
        '
        Me.mnuSerieMete_2.Image = CType(resources.GetObject("mnuSerieMete_2.Image"), System.Drawing.Image)
        Me.mnuSerieMete_2.Name = "mnuSerieMete_2"
        Me.mnuSerieMete_2.Size = New System.Drawing.Size(157, 22)
        Me.mnuSerieMete_2.Text = "Desde &archivo..."
        '
        'ToolStripSeparator5
        '
        Me.ToolStripSeparator5.Name = "ToolStripSeparator5"
        Me.ToolStripSeparator5.Size = New System.Drawing.Size(172, 6)
        '
        'mnuSerEdi
        '
        Me.mnuSerEdi.Image = CType(resources.GetObject("mnuSerEdi.Image"), System.Drawing.Image)
        Me.mnuSerEdi.Name = "mnuSerEdi"
        Me.mnuSerEdi.Size = New System.Drawing.Size(175, 22)
        Me.mnuSerEdi.Text = "E&ditar..."
        '
        'mnuSerieSaca
        '
        Me.mnuSerieSaca.Image = CType(resources.GetObject("mnuSerieSaca.Image"), System.Drawing.Image)
        Me.mnuSerieSaca.Name = "mnuSerieSaca"
        Me.mnuSerieSaca.Size = New System.Drawing.Size(175, 22)
        Me.mnuSerieSaca.Text = "&Eliminar"
        '
        'mnuSerieGuardar
        '
        Me.mnuSerieGuardar.Image = CType(resources.GetObject("mnuSerieGuardar.Image"), System.Drawing.Image)
        Me.mnuSerieGuardar.Name = "mnuSerieGuardar"
        Me.mnuSerieGuardar.Size = New System.Drawing.Size(175, 22)
        Me.mnuSerieGuardar.Text = "E&xportar a fichero..."
        '
        'ToolStripSeparator2
        '
        Me.ToolStripSeparator2.Name = "ToolStripSeparator2"
        Me.ToolStripSeparator2.Size = New System.Drawing.Size(172, 6)
        '
        'mnuSeriePropis
        '
        Me.mnuSeriePropis.Image = CType(resources.GetObject("mnuSeriePropis.Image"), System.Drawing.Image)
        Me.mnuSeriePropis.Name = "mnuSeriePropis"
        Me.mnuSeriePropis.Size = New System.Drawing.Size(175, 22)
        Me.mnuSeriePropis.Text = "&Propiedades..."
        '
        'mnuSerieGrafi
        '
        Me.mnuSerieGrafi.Image = CType(resources.GetObject("mnuSerieGrafi.Image"), System.Drawing.Image)
        Me.mnuSerieGrafi.Name = "mnuSerieGrafi"
        Me.mnuSerieGrafi.Size = New System.Drawing.Size(175, 22)
        Me.mnuSerieGrafi.Text = "&Gráfico..."
        '
        'mnuResulta
        '
        Me.mnuResulta.Name = "mnuResulta"
        Me.mnuResulta.Size = New System.Drawing.Size(85, 20)
        Me.mnuResulta.Text = "&Resultados..."
        '
        'picEstado
        '
        Me.picEstado.BackColor = System.Drawing.SystemColors.Control
        Me.picEstado.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.picEstado.Controls.Add(Me.picPanel_4)
        Me.picEstado.Controls.Add(Me.picPanel_3)
        Me.picEstado.Controls.Add(Me.picPanel_2)
        Me.picEstado.Controls.Add(Me.picPanel_1)
        Me.picEstado.Controls.Add(Me.picPanel_0)
        Me.picEstado.Cursor = System.Windows.Forms.Cursors.Default
        Me.picEstado.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.picEstado.ForeColor = System.Drawing.SystemColors.ControlText
        Me.picEstado.Location = New System.Drawing.Point(0, 387)
        Me.picEstado.Name = "picEstado"
        Me.picEstado.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.picEstado.Size = New System.Drawing.Size(891, 35)
        Me.picEstado.TabIndex = 29
        Me.picEstado.TabStop = True
        '
        'picPanel_4
        '
        Me.picPanel_4.BackColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.picPanel_4.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.picPanel_4.Cursor = System.Windows.Forms.Cursors.Default
        Me.picPanel_4.ForeColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.picPanel_4.Location = New System.Drawing.Point(342, 6)
        Me.picPanel_4.Name = "picPanel_4"
        Me.picPanel_4.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.picPanel_4.Size = New System.Drawing.Size(54, 14)
        Me.picPanel_4.TabIndex = 27
        Me.picPanel_4.TabStop = True
        '
        'picPanel_3
        '
        Me.picPanel_3.BackColor = System.Drawing.SystemColors.Control
        Me.picPanel_3.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.picPanel_3.Cursor = System.Windows.Forms.Cursors.Default
        Me.picPanel_3.ForeColor = System.Drawing.SystemColors.ControlText
        Me.picPanel_3.Location = New System.Drawing.Point(254, 6)
        Me.picPanel_3.Name = "picPanel_3"
        Me.picPanel_3.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.picPanel_3.Size = New System.Drawing.Size(81, 14)
        Me.picPanel_3.TabIndex = 26
        Me.picPanel_3.TabStop = True
        '
        'picPanel_2
        '
        Me.picPanel_2.BackColor = System.Drawing.SystemColors.Control
        Me.picPanel_2.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.picPanel_2.Cursor = System.Windows.Forms.Cursors.Default
        Me.picPanel_2.ForeColor = System.Drawing.SystemColors.ControlText
        Me.picPanel_2.Location = New System.Drawing.Point(170, 4)
        Me.picPanel_2.Name = "picPanel_2"
        Me.picPanel_2.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.picPanel_2.Size = New System.Drawing.Size(81, 21)
        Me.picPanel_2.TabIndex = 25
        Me.picPanel_2.TabStop = True
        '
        'picPanel_1
        '
        Me.picPanel_1.BackColor = System.Drawing.SystemColors.Control
        Me.picPanel_1.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.picPanel_1.Cursor = System.Windows.Forms.Cursors.Default
        Me.picPanel_1.ForeColor = System.Drawing.SystemColors.ControlText
        Me.picPanel_1.Location = New System.Drawing.Point(86, 6)
        Me.picPanel_1.Name = "picPanel_1"
        Me.picPanel_1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.picPanel_1.Size = New System.Drawing.Size(81, 14)
        Me.picPanel_1.TabIndex = 24
        Me.picPanel_1.TabStop = True
        '
        'picPanel_0
        '
        Me.picPanel_0.BackColor = System.Drawing.SystemColors.Control
        Me.picPanel_0.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.picPanel_0.Cursor = System.Windows.Forms.Cursors.Default
        Me.picPanel_0.ForeColor = System.Drawing.SystemColors.ControlText
        Me.picPanel_0.Location = New System.Drawing.Point(2, 6)
        Me.picPanel_0.Name = "picPanel_0"
        Me.picPanel_0.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.picPanel_0.Size = New System.Drawing.Size(81, 14)
        Me.picPanel_0.TabIndex = 23
        Me.picPanel_0.TabStop = True
        '
        'TabControl1
        '
        Me.TabControl1.Controls.Add(Me.TabPage_0)
        Me.TabControl1.Controls.Add(Me.TabPage_1)
        Me.TabControl1.Controls.Add(Me.TabPage_4)
        Me.TabControl1.Controls.Add(Me.TabPage_2)
        Me.TabControl1.Controls.Add(Me.TabPage_3)
        Me.TabControl1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.TabControl1.Location = New System.Drawing.Point(0, 24)
        Me.TabControl1.Name = "TabControl1"
        Me.TabControl1.SelectedIndex = 0
        Me.TabControl1.Size = New System.Drawing.Size(891, 363)
        Me.TabControl1.TabIndex = 30
        '
        'TabPage_0
        '
        Me.TabPage_0.Controls.Add(Me.Label1)
        Me.TabPage_0.Controls.Add(Me.panCurvas)
        Me.TabPage_0.Controls.Add(Me.GroupBox3)
        Me.TabPage_0.Controls.Add(Me.txtDatos_1)
        Me.TabPage_0.Controls.Add(Me.GroupBox2)
        Me.TabPage_0.Controls.Add(Me.lblGrafoArchi)
        Me.TabPage_0.Controls.Add(Me.Label2)
        Me.TabPage_0.Controls.Add(Me.ListBox2)
        Me.TabPage_0.Controls.Add(Me.ListBox1)
        Me.TabPage_0.Controls.Add(Me.GroupBox1)
        Me.TabPage_0.Controls.Add(Me.txtDatos_0)
        Me.TabPage_0.Controls.Add(Me.lblRotulo_0)
        Me.TabPage_0.Controls.Add(Me.lblRotulo_1)
        Me.TabPage_0.Location = New System.Drawing.Point(4, 22)
        Me.TabPage_0.Name = "TabPage_0"
        Me.TabPage_0.Size = New System.Drawing.Size(883, 337)
        Me.TabPage_0.TabIndex = 2
        Me.TabPage_0.Text = "Propiedades"
        Me.TabPage_0.UseVisualStyleBackColor = True
        '
        'panCurvas
        '
        Me.panCurvas.Controls.Add(Me.panContaminantes)
        Me.panCurvas.Controls.Add(Me.panTabla_2)
        Me.panCurvas.Controls.Add(Me.panTabla_1)
        Me.panCurvas.Location = New System.Drawing.Point(339, 4)
        Me.panCurvas.Name = "panCurvas"
        Me.panCurvas.Size = New System.Drawing.Size(284, 332)
        Me.panCurvas.TabIndex = 78
        '
        'panContaminantes
        '
        Me.panContaminantes.Controls.Add(Me.lblUnis_3)
        Me.panContaminantes.Controls.Add(Me.lblUnis_2)
        Me.panContaminantes.Controls.Add(Me.txtDatos_3)
        Me.panContaminantes.Controls.Add(Me.txtDatos_2)
        Me.panContaminantes.Controls.Add(Me.panTitulo_3)
        Me.panContaminantes.Dock = System.Windows.Forms.DockStyle.Fill
        Me.panContaminantes.Location = New System.Drawing.Point(0, 244)
        Me.panContaminantes.Name = "panContaminantes"
        Me.panContaminantes.Size = New System.Drawing.Size(284, 88)
        Me.panContaminantes.TabIndex = 78
        '
        'lblUnis_3
        '
        Me.lblUnis_3.AutoSize = True
        Me.lblUnis_3.BackColor = System.Drawing.Color.Transparent
        Me.lblUnis_3.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblUnis_3.Location = New System.Drawing.Point(226, 51)
        Me.lblUnis_3.Name = "lblUnis_3"
        Me.lblUnis_3.Size = New System.Drawing.Size(35, 15)
        Me.lblUnis_3.TabIndex = 74
        Me.lblUnis_3.Text = "mg/l"
        '
        'lblUnis_2
        '
        Me.lblUnis_2.AutoSize = True
        Me.lblUnis_2.BackColor = System.Drawing.Color.Transparent
        Me.lblUnis_2.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblUnis_2.Location = New System.Drawing.Point(87, 51)
        Me.lblUnis_2.Name = "lblUnis_2"
        Me.lblUnis_2.Size = New System.Drawing.Size(35, 15)
        Me.lblUnis_2.TabIndex = 73
        Me.lblUnis_2.Text = "mg/l"
        '
        'txtDatos_3
        '
        Me.txtDatos_3.AcceptsReturn = True
        Me.txtDatos_3.BackColor = System.Drawing.SystemColors.Window
        Me.txtDatos_3.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.txtDatos_3.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtDatos_3.ForeColor = System.Drawing.Color.Maroon
        Me.txtDatos_3.Location = New System.Drawing.Point(157, 49)
        Me.txtDatos_3.MaxLength = 0
        Me.txtDatos_3.Name = "txtDatos_3"
        Me.txtDatos_3.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.txtDatos_3.Size = New System.Drawing.Size(63, 20)
        Me.txtDatos_3.TabIndex = 65
        Me.txtDatos_3.Text = "Cl"
        Me.txtDatos_3.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'txtDatos_2
        '
        Me.txtDatos_2.AcceptsReturn = True
        Me.txtDatos_2.BackColor = System.Drawing.SystemColors.Window
        Me.txtDatos_2.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.txtDatos_2.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtDatos_2.ForeColor = System.Drawing.Color.Maroon
        Me.txtDatos_2.Location = New System.Drawing.Point(18, 49)
        Me.txtDatos_2.MaxLength = 0
        Me.txtDatos_2.Name = "txtDatos_2"
        Me.txtDatos_2.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.txtDatos_2.Size = New System.Drawing.Size(63, 20)
        Me.txtDatos_2.TabIndex = 64
        Me.txtDatos_2.Text = "SO4"
        Me.txtDatos_2.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'panTitulo_3
        '
        Me.panTitulo_3.BackColor = System.Drawing.Color.Transparent
        Me.panTitulo_3.Controls.Add(Me.lblTitulo_3)
        Me.panTitulo_3.Dock = System.Windows.Forms.DockStyle.Top
        Me.panTitulo_3.Location = New System.Drawing.Point(0, 0)
        Me.panTitulo_3.Name = "panTitulo_3"
        Me.panTitulo_3.Size = New System.Drawing.Size(284, 30)
        Me.panTitulo_3.TabIndex = 37
        '
        'lblTitulo_3
        '
        Me.lblTitulo_3.BackColor = System.Drawing.Color.Transparent
        Me.lblTitulo_3.Dock = System.Windows.Forms.DockStyle.Fill
        Me.lblTitulo_3.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblTitulo_3.ForeColor = System.Drawing.Color.Maroon
        Me.lblTitulo_3.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.lblTitulo_3.Location = New System.Drawing.Point(0, 0)
        Me.lblTitulo_3.Name = "lblTitulo_3"
        Me.lblTitulo_3.Size = New System.Drawing.Size(284, 30)
        Me.lblTitulo_3.TabIndex = 0
        Me.lblTitulo_3.Text = "Contaminantes"
        Me.lblTitulo_3.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'panTabla_2
        '
        Me.panTabla_2.Controls.Add(Me.DataGridView_Curvas_2)
        Me.panTabla_2.Controls.Add(Me.panTitulo_2)
        Me.panTabla_2.Dock = System.Windows.Forms.DockStyle.Top
        Me.panTabla_2.Location = New System.Drawing.Point(0, 134)
        Me.panTabla_2.Name = "panTabla_2"
        Me.panTabla_2.Size = New System.Drawing.Size(284, 110)
        Me.panTabla_2.TabIndex = 77
        '
        'DataGridView_Curvas_2
        '
        Me.DataGridView_Curvas_2.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.DataGridView_Curvas_2.Dock = System.Windows.Forms.DockStyle.Fill
        Me.DataGridView_Curvas_2.Location = New System.Drawing.Point(0, 30)
        Me.DataGridView_Curvas_2.Name = "DataGridView_Curvas_2"
        Me.DataGridView_Curvas_2.Size = New System.Drawing.Size(284, 80)
        Me.DataGridView_Curvas_2.TabIndex = 120
        '
        'panTitulo_2
        '
        Me.panTitulo_2.BackColor = System.Drawing.Color.Transparent
        Me.panTitulo_2.Controls.Add(Me.btnAcc_21)
        Me.panTitulo_2.Controls.Add(Me.lblTitulo_2)
        Me.panTitulo_2.Dock = System.Windows.Forms.DockStyle.Top
        Me.panTitulo_2.Location = New System.Drawing.Point(0, 0)
        Me.panTitulo_2.Name = "panTitulo_2"
        Me.panTitulo_2.Size = New System.Drawing.Size(284, 30)
        Me.panTitulo_2.TabIndex = 36
        '
        'btnAcc_21
        '
        Me.btnAcc_21.BackColor = System.Drawing.Color.Transparent
        Me.btnAcc_21.BackgroundImage = CType(resources.GetObject("btnAcc_21.BackgroundImage"), System.Drawing.Image)
        Me.btnAcc_21.Text = "..."
        Me.btnAcc_21.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.btnAcc_21.Cursor = System.Windows.Forms.Cursors.Default
        Me.btnAcc_21.Dock = System.Windows.Forms.DockStyle.Right
        Me.btnAcc_21.ForeColor = System.Drawing.SystemColors.ControlText
        Me.btnAcc_21.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.btnAcc_21.Location = New System.Drawing.Point(252, 0)
        Me.btnAcc_21.Name = "btnAcc_21"
        Me.btnAcc_21.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.btnAcc_21.Size = New System.Drawing.Size(32, 30)
        Me.btnAcc_21.TabIndex = 119
        Me.btnAcc_21.UseVisualStyleBackColor = False
        '
        'lblTitulo_2
        '
        Me.lblTitulo_2.BackColor = System.Drawing.Color.Transparent
        Me.lblTitulo_2.Dock = System.Windows.Forms.DockStyle.Fill
        Me.lblTitulo_2.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblTitulo_2.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblTitulo_2.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.lblTitulo_2.Location = New System.Drawing.Point(0, 0)
        Me.lblTitulo_2.Name = "lblTitulo_2"
        Me.lblTitulo_2.Size = New System.Drawing.Size(284, 30)
        Me.lblTitulo_2.TabIndex = 0
        Me.lblTitulo_2.Text = "Curvas de rendimiento"
        Me.lblTitulo_2.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'panTabla_1
        '
        Me.panTabla_1.Controls.Add(Me.DataGridView_Curvas_1)
        Me.panTabla_1.Controls.Add(Me.panTitulo_1)
        Me.panTabla_1.Dock = System.Windows.Forms.DockStyle.Top
        Me.panTabla_1.Location = New System.Drawing.Point(0, 0)
        Me.panTabla_1.Name = "panTabla_1"
        Me.panTabla_1.Size = New System.Drawing.Size(284, 134)
        Me.panTabla_1.TabIndex = 76
        '
        'DataGridView_Curvas_1
        '
        Me.DataGridView_Curvas_1.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.DataGridView_Curvas_1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.DataGridView_Curvas_1.Location = New System.Drawing.Point(0, 30)
        Me.DataGridView_Curvas_1.Name = "DataGridView_Curvas_1"
        Me.DataGridView_Curvas_1.Size = New System.Drawing.Size(284, 104)
        Me.DataGridView_Curvas_1.TabIndex = 120
        '
        'panTitulo_1
        '
        Me.panTitulo_1.BackColor = System.Drawing.Color.Transparent
        Me.panTitulo_1.Controls.Add(Me.btnAcc_11)
        Me.panTitulo_1.Controls.Add(Me.lblTitulo_1)
        Me.panTitulo_1.Dock = System.Windows.Forms.DockStyle.Top
        Me.panTitulo_1.Location = New System.Drawing.Point(0, 0)
        Me.panTitulo_1.Name = "panTitulo_1"
        Me.panTitulo_1.Size = New System.Drawing.Size(284, 30)
        Me.panTitulo_1.TabIndex = 36
        '
        'btnAcc_11
        '
        Me.btnAcc_11.BackColor = System.Drawing.Color.Transparent
        Me.btnAcc_11.BackgroundImage = CType(resources.GetObject("btnAcc_11.BackgroundImage"), System.Drawing.Image)
        Me.btnAcc_11.Text = "..."
        Me.btnAcc_11.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.btnAcc_11.Cursor = System.Windows.Forms.Cursors.Default
        Me.btnAcc_11.Dock = System.Windows.Forms.DockStyle.Right
        Me.btnAcc_11.ForeColor = System.Drawing.SystemColors.ControlText
        Me.btnAcc_11.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.btnAcc_11.Location = New System.Drawing.Point(252, 0)
        Me.btnAcc_11.Name = "btnAcc_11"
        Me.btnAcc_11.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.btnAcc_11.Size = New System.Drawing.Size(32, 30)
        Me.btnAcc_11.TabIndex = 119
        Me.btnAcc_11.UseVisualStyleBackColor = False
        '
        'lblTitulo_1
        '
        Me.lblTitulo_1.BackColor = System.Drawing.Color.Transparent
        Me.lblTitulo_1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.lblTitulo_1.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblTitulo_1.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblTitulo_1.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.lblTitulo_1.Location = New System.Drawing.Point(0, 0)
        Me.lblTitulo_1.Name = "lblTitulo_1"
        Me.lblTitulo_1.Size = New System.Drawing.Size(284, 30)
        Me.lblTitulo_1.TabIndex = 0
        Me.lblTitulo_1.Text = "Curvas características"
        Me.lblTitulo_1.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'GroupBox3
        '
        Me.GroupBox3.BackColor = System.Drawing.Color.Transparent
        Me.GroupBox3.Controls.Add(Me.btnVer)
        Me.GroupBox3.Controls.Add(Me.optVer_3)
        Me.GroupBox3.Controls.Add(Me.optVer_2)
        Me.GroupBox3.Controls.Add(Me.optVer_1)
        Me.GroupBox3.Location = New System.Drawing.Point(67, 139)
        Me.GroupBox3.Name = "GroupBox3"
        Me.GroupBox3.Size = New System.Drawing.Size(266, 68)
        Me.GroupBox3.TabIndex = 75
        Me.GroupBox3.TabStop = False
        Me.GroupBox3.Text = "Ver rótulos de los elementos"
        '
        'btnVer
        '
        Me.btnVer.Location = New System.Drawing.Point(53, 41)
        Me.btnVer.Name = "btnVer"
        Me.btnVer.Size = New System.Drawing.Size(160, 23)
        Me.btnVer.TabIndex = 3
        Me.btnVer.Text = "Definir formatos por defecto"
        Me.btnVer.UseVisualStyleBackColor = True
        '
        'optVer_3
        '
        Me.optVer_3.AutoSize = True
        Me.optVer_3.Location = New System.Drawing.Point(193, 17)
        Me.optVer_3.Name = "optVer_3"
        Me.optVer_3.Size = New System.Drawing.Size(65, 17)
        Me.optVer_3.TabIndex = 2
        Me.optVer_3.Text = "Ninguno"
        Me.optVer_3.UseVisualStyleBackColor = True
        '
        'optVer_2
        '
        Me.optVer_2.AutoSize = True
        Me.optVer_2.Location = New System.Drawing.Point(129, 17)
        Me.optVer_2.Name = "optVer_2"
        Me.optVer_2.Size = New System.Drawing.Size(55, 17)
        Me.optVer_2.TabIndex = 1
        Me.optVer_2.Text = "Todos"
        Me.optVer_2.UseVisualStyleBackColor = True
        '
        'optVer_1
        '
        Me.optVer_1.AutoSize = True
        Me.optVer_1.Checked = True
        Me.optVer_1.Location = New System.Drawing.Point(9, 17)
        Me.optVer_1.Name = "optVer_1"
        Me.optVer_1.Size = New System.Drawing.Size(111, 17)
        Me.optVer_1.TabIndex = 0
        Me.optVer_1.TabStop = True
        Me.optVer_1.Text = "Solo los activados"
        Me.optVer_1.UseVisualStyleBackColor = True
        '
        'txtDatos_1
        '
        Me.txtDatos_1.AcceptsReturn = True
        Me.txtDatos_1.BackColor = System.Drawing.SystemColors.Window
        Me.txtDatos_1.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.txtDatos_1.ForeColor = System.Drawing.SystemColors.WindowText
        Me.txtDatos_1.Location = New System.Drawing.Point(270, 212)
        Me.txtDatos_1.MaxLength = 0
        Me.txtDatos_1.Name = "txtDatos_1"
        Me.txtDatos_1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.txtDatos_1.Size = New System.Drawing.Size(63, 20)
        Me.txtDatos_1.TabIndex = 63
        Me.txtDatos_1.Text = "50000"
        Me.txtDatos_1.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'GroupBox2
        '
        Me.GroupBox2.BackColor = System.Drawing.Color.Transparent
        Me.GroupBox2.Controls.Add(Me.chkDatos_1)
        Me.GroupBox2.Controls.Add(Me.chkDatos_0)
        Me.GroupBox2.Location = New System.Drawing.Point(67, 59)
        Me.GroupBox2.Name = "GroupBox2"
        Me.GroupBox2.Size = New System.Drawing.Size(266, 74)
        Me.GroupBox2.TabIndex = 58
        Me.GroupBox2.TabStop = False
        Me.GroupBox2.Text = "Ver conducciones obligatorias"
        '
        'chkDatos_1
        '
        Me.chkDatos_1.AutoSize = True
        Me.chkDatos_1.BackColor = System.Drawing.Color.Transparent
        Me.chkDatos_1.Location = New System.Drawing.Point(19, 45)
        Me.chkDatos_1.Name = "chkDatos_1"
        Me.chkDatos_1.Size = New System.Drawing.Size(204, 17)
        Me.chkDatos_1.TabIndex = 65
        Me.chkDatos_1.Text = "Filtraciones de conducciones o tomas"
        Me.chkDatos_1.UseVisualStyleBackColor = False
        '
        'chkDatos_0
        '
        Me.chkDatos_0.AutoSize = True
        Me.chkDatos_0.BackColor = System.Drawing.Color.Transparent
        Me.chkDatos_0.Location = New System.Drawing.Point(19, 19)
        Me.chkDatos_0.Name = "chkDatos_0"
        Me.chkDatos_0.Size = New System.Drawing.Size(222, 17)
        Me.chkDatos_0.TabIndex = 64
        Me.chkDatos_0.Text = "Desagües, descargas, vertidos o retornos"
        Me.chkDatos_0.UseVisualStyleBackColor = False
        '
        'lblGrafoArchi
        '
        Me.lblGrafoArchi.AutoSize = True
        Me.lblGrafoArchi.BackColor = System.Drawing.Color.Transparent
        Me.lblGrafoArchi.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblGrafoArchi.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblGrafoArchi.Location = New System.Drawing.Point(14, 11)
        Me.lblGrafoArchi.Name = "lblGrafoArchi"
        Me.lblGrafoArchi.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lblGrafoArchi.Size = New System.Drawing.Size(46, 13)
        Me.lblGrafoArchi.TabIndex = 57
        Me.lblGrafoArchi.Text = "Archivo:"
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.BackColor = System.Drawing.Color.Transparent
        Me.Label2.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label2.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label2.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label2.Location = New System.Drawing.Point(629, 180)
        Me.Label2.Name = "Label2"
        Me.Label2.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label2.Size = New System.Drawing.Size(39, 13)
        Me.Label2.TabIndex = 56
        Me.Label2.Text = "Arcos"
        '
        'ListBox2
        '
        Me.ListBox2.FormattingEnabled = True
        Me.ListBox2.Location = New System.Drawing.Point(677, 177)
        Me.ListBox2.Name = "ListBox2"
        Me.ListBox2.Size = New System.Drawing.Size(185, 147)
        Me.ListBox2.TabIndex = 55
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.BackColor = System.Drawing.Color.Transparent
        Me.Label1.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label1.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label1.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label1.Location = New System.Drawing.Point(629, 11)
        Me.Label1.Name = "Label1"
        Me.Label1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label1.Size = New System.Drawing.Size(43, 13)
        Me.Label1.TabIndex = 54
        Me.Label1.Text = "Nodos"
        '
        'ListBox1
        '
        Me.ListBox1.FormattingEnabled = True
        Me.ListBox1.Location = New System.Drawing.Point(677, 8)
        Me.ListBox1.Name = "ListBox1"
        Me.ListBox1.Size = New System.Drawing.Size(185, 147)
        Me.ListBox1.TabIndex = 53
        '
        'GroupBox1
        '
        Me.GroupBox1.BackColor = System.Drawing.Color.Transparent
        Me.GroupBox1.Controls.Add(Me.lblFecha_2)
        Me.GroupBox1.Controls.Add(Me.lblFecha_1)
        Me.GroupBox1.Controls.Add(Me.DateTimePicker2)
        Me.GroupBox1.Controls.Add(Me.DateTimePicker1)
        Me.GroupBox1.Location = New System.Drawing.Point(67, 237)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(266, 74)
        Me.GroupBox1.TabIndex = 52
        Me.GroupBox1.TabStop = False
        Me.GroupBox1.Text = "Periodo"
        '
        'lblFecha_2
        '
        Me.lblFecha_2.AutoSize = True
        Me.lblFecha_2.Location = New System.Drawing.Point(141, 19)
        Me.lblFecha_2.Name = "lblFecha_2"
        Me.lblFecha_2.Size = New System.Drawing.Size(35, 13)
        Me.lblFecha_2.TabIndex = 51
        Me.lblFecha_2.Text = "Hasta"
        '
        'lblFecha_1
        '
        Me.lblFecha_1.AutoSize = True
        Me.lblFecha_1.Location = New System.Drawing.Point(10, 19)
        Me.lblFecha_1.Name = "lblFecha_1"
        Me.lblFecha_1.Size = New System.Drawing.Size(38, 13)
        Me.lblFecha_1.TabIndex = 50
        Me.lblFecha_1.Text = "Desde"
        '
        'DateTimePicker2
        '
        Me.DateTimePicker2.Location = New System.Drawing.Point(139, 36)
        Me.DateTimePicker2.Name = "DateTimePicker2"
        Me.DateTimePicker2.Size = New System.Drawing.Size(120, 20)
        Me.DateTimePicker2.TabIndex = 49
        '
        'DateTimePicker1
        '
        Me.DateTimePicker1.Location = New System.Drawing.Point(8, 36)
        Me.DateTimePicker1.Name = "DateTimePicker1"
        Me.DateTimePicker1.Size = New System.Drawing.Size(120, 20)
        Me.DateTimePicker1.TabIndex = 48
        Me.DateTimePicker1.Value = New Date(2007, 6, 7, 0, 0, 0, 0)
        '
        'txtDatos_0
        '
        Me.txtDatos_0.AcceptsReturn = True
        Me.txtDatos_0.BackColor = System.Drawing.SystemColors.Window
        Me.txtDatos_0.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.txtDatos_0.ForeColor = System.Drawing.SystemColors.WindowText
        Me.txtDatos_0.Location = New System.Drawing.Point(63, 33)
        Me.txtDatos_0.MaxLength = 0
        Me.txtDatos_0.Name = "txtDatos_0"
        Me.txtDatos_0.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.txtDatos_0.Size = New System.Drawing.Size(270, 20)
        Me.txtDatos_0.TabIndex = 50
        '
        'lblRotulo_0
        '
        Me.lblRotulo_0.AutoSize = True
        Me.lblRotulo_0.BackColor = System.Drawing.Color.Transparent
        Me.lblRotulo_0.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblRotulo_0.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblRotulo_0.Location = New System.Drawing.Point(14, 36)
        Me.lblRotulo_0.Name = "lblRotulo_0"
        Me.lblRotulo_0.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lblRotulo_0.Size = New System.Drawing.Size(44, 13)
        Me.lblRotulo_0.TabIndex = 51
        Me.lblRotulo_0.Text = "Nombre"
        '
        'lblRotulo_1
        '
        Me.lblRotulo_1.AutoSize = True
        Me.lblRotulo_1.BackColor = System.Drawing.Color.Transparent
        Me.lblRotulo_1.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblRotulo_1.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblRotulo_1.Location = New System.Drawing.Point(67, 215)
        Me.lblRotulo_1.Name = "lblRotulo_1"
        Me.lblRotulo_1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lblRotulo_1.Size = New System.Drawing.Size(190, 13)
        Me.lblRotulo_1.TabIndex = 64
        Me.lblRotulo_1.Text = "Tamaño de los nodos según escala  1:"
        Me.lblRotulo_1.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'TabPage_1
        '
        Me.TabPage_1.Controls.Add(Me.DataGridView_1)
        Me.TabPage_1.Location = New System.Drawing.Point(4, 22)
        Me.TabPage_1.Name = "TabPage_1"
        Me.TabPage_1.Size = New System.Drawing.Size(883, 337)
        Me.TabPage_1.TabIndex = 0
        Me.TabPage_1.Text = "Aportaciones"
        Me.TabPage_1.UseVisualStyleBackColor = True
        '
        'DataGridView_1
        '
        Me.DataGridView_1.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.DataGridView_1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.DataGridView_1.Location = New System.Drawing.Point(0, 0)
        Me.DataGridView_1.Name = "DataGridView_1"
        Me.DataGridView_1.Size = New System.Drawing.Size(883, 337)
        Me.DataGridView_1.TabIndex = 3
        '
        'TabPage_4
        '
        Me.TabPage_4.Controls.Add(Me.DataGridView_4)
        Me.TabPage_4.Location = New System.Drawing.Point(4, 22)
        Me.TabPage_4.Name = "TabPage_4"
        Me.TabPage_4.Size = New System.Drawing.Size(883, 337)
        Me.TabPage_4.TabIndex = 4
        Me.TabPage_4.Text = "Evaporación"
        Me.TabPage_4.UseVisualStyleBackColor = True
        '
        'DataGridView_4
        '
        Me.DataGridView_4.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.DataGridView_4.Dock = System.Windows.Forms.DockStyle.Fill
        Me.DataGridView_4.Location = New System.Drawing.Point(0, 0)
        Me.DataGridView_4.Name = "DataGridView_4"
        Me.DataGridView_4.Size = New System.Drawing.Size(883, 337)
        Me.DataGridView_4.TabIndex = 3
        '
        'TabPage_2
        '
        Me.TabPage_2.Controls.Add(Me.DataGridView_2)
        Me.TabPage_2.Location = New System.Drawing.Point(4, 22)
        Me.TabPage_2.Name = "TabPage_2"
        Me.TabPage_2.Size = New System.Drawing.Size(883, 337)
        Me.TabPage_2.TabIndex = 1
        Me.TabPage_2.Text = "Demandas"
        Me.TabPage_2.UseVisualStyleBackColor = True
        '
        'DataGridView_2
        '
        Me.DataGridView_2.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.DataGridView_2.Dock = System.Windows.Forms.DockStyle.Fill
        Me.DataGridView_2.Location = New System.Drawing.Point(0, 0)
        Me.DataGridView_2.Name = "DataGridView_2"
        Me.DataGridView_2.Size = New System.Drawing.Size(883, 337)
        Me.DataGridView_2.TabIndex = 3
        '
        'TabPage_3
        '
        Me.TabPage_3.Controls.Add(Me.DataGridView_3)
        Me.TabPage_3.Location = New System.Drawing.Point(4, 22)
        Me.TabPage_3.Name = "TabPage_3"
        Me.TabPage_3.Size = New System.Drawing.Size(883, 337)
        Me.TabPage_3.TabIndex = 3
        Me.TabPage_3.Text = "Calibraciones"
        Me.TabPage_3.UseVisualStyleBackColor = True
        '
        'DataGridView_3
        '
        Me.DataGridView_3.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.DataGridView_3.Dock = System.Windows.Forms.DockStyle.Fill
        Me.DataGridView_3.Location = New System.Drawing.Point(0, 0)
        Me.DataGridView_3.Name = "DataGridView_3"
        Me.DataGridView_3.Size = New System.Drawing.Size(883, 337)
        Me.DataGridView_3.TabIndex = 3
        '
        'mnuPop
        '
        Me.mnuPop.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnuPopInc_0, Me.mnuPopInc_1, Me.ToolStripSeparator6, Me.mnuHerExc_0, Me.mnuHerExc_1, Me.mnuHerExc_2})
        Me.mnuPop.Name = "ContextMenuStrip1"
        Me.mnuPop.Size = New System.Drawing.Size(238, 120)
        '
        'mnuPopInc_0
        '
        Me.mnuPopInc_0.Name = "mnuPopInc_0"
        Me.mnuPopInc_0.Size = New System.Drawing.Size(237, 22)
        Me.mnuPopInc_0.Text = "Eliminar línea"
        '
        'mnuPopInc_1
        '
        Me.mnuPopInc_1.Name = "mnuPopInc_1"
        Me.mnuPopInc_1.Size = New System.Drawing.Size(237, 22)
        Me.mnuPopInc_1.Text = "Insertar línea"
        '
        'ToolStripSeparator6
        '
        Me.ToolStripSeparator6.Name = "ToolStripSeparator6"
        Me.ToolStripSeparator6.Size = New System.Drawing.Size(234, 6)
        '
        'mnuHerExc_0
        '
        Me.mnuHerExc_0.Image = CType(resources.GetObject("mnuHerExc_0.Image"), System.Drawing.Image)
        Me.mnuHerExc_0.Name = "mnuHerExc_0"
        Me.mnuHerExc_0.Size = New System.Drawing.Size(237, 22)
        Me.mnuHerExc_0.Text = "Llevar datos a Excel"
        '
        'mnuHerExc_1
        '
        Me.mnuHerExc_1.Image = CType(resources.GetObject("mnuHerExc_1.Image"), System.Drawing.Image)
        Me.mnuHerExc_1.Name = "mnuHerExc_1"
        Me.mnuHerExc_1.Size = New System.Drawing.Size(237, 22)
        Me.mnuHerExc_1.Text = "Volver de Excel grabando datos"
        '
        'mnuHerExc_2
        '
        Me.mnuHerExc_2.Image = CType(resources.GetObject("mnuHerExc_2.Image"), System.Drawing.Image)
        Me.mnuHerExc_2.Name = "mnuHerExc_2"
        Me.mnuHerExc_2.Size = New System.Drawing.Size(237, 22)
        Me.mnuHerExc_2.Text = "Volver de Excel sin grabar"
        '
        'frmGrafoPropis
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.FromArgb(CType(CType(221, Byte), Integer), CType(CType(236, Byte), Integer), CType(CType(254, Byte), Integer))
        Me.ClientSize = New System.Drawing.Size(891, 422)
        Me.Controls.Add(Me.TabControl1)
        Me.Controls.Add(Me.picEstado)
        Me.Controls.Add(Me.MenuStrip1)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MainMenuStrip = Me.MenuStrip1
        Me.Name = "frmGrafoPropis"
        Me.ShowInTaskbar = False
        Me.Text = "Uso Conjunto"
        Me.MenuStrip1.ResumeLayout(False)
        Me.MenuStrip1.PerformLayout()
        Me.picEstado.ResumeLayout(False)
        Me.TabControl1.ResumeLayout(False)
        Me.TabPage_0.ResumeLayout(False)
        Me.TabPage_0.PerformLayout()
        Me.panCurvas.ResumeLayout(False)
        Me.panContaminantes.ResumeLayout(False)
        Me.panContaminantes.PerformLayout()
        Me.panTitulo_3.ResumeLayout(False)
        Me.panTabla_2.ResumeLayout(False)
        CType(Me.DataGridView_Curvas_2, System.ComponentModel.ISupportInitialize).EndInit()
        Me.panTitulo_2.ResumeLayout(False)
        Me.panTabla_1.ResumeLayout(False)
        CType(Me.DataGridView_Curvas_1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.panTitulo_1.ResumeLayout(False)
        Me.GroupBox3.ResumeLayout(False)
        Me.GroupBox3.PerformLayout()
        Me.GroupBox2.ResumeLayout(False)
        Me.GroupBox2.PerformLayout()
        Me.GroupBox1.ResumeLayout(False)
        Me.GroupBox1.PerformLayout()
        Me.TabPage_1.ResumeLayout(False)
        CType(Me.DataGridView_1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.TabPage_4.ResumeLayout(False)
        CType(Me.DataGridView_4, System.ComponentModel.ISupportInitialize).EndInit()
        Me.TabPage_2.ResumeLayout(False)
        CType(Me.DataGridView_2, System.ComponentModel.ISupportInitialize).EndInit()
        Me.TabPage_3.ResumeLayout(False)
        CType(Me.DataGridView_3, System.ComponentModel.ISupportInitialize).EndInit()
        Me.mnuPop.ResumeLayout(False)
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
End Class
