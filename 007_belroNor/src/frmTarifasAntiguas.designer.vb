Partial Class frmTarifasAntiguas
    Inherits System.Windows.Forms.Form

    'NOTA: el Diseñador de Windows Forms necesita el siguiente procedimiento
    'Se puede modificar usando el Diseñador de Windows Forms.  
    'No lo modifique con el editor de código.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmTarifasAntiguas))
        Me.ToolStrip1 = New System.Windows.Forms.ToolStrip()
        Me.ToolStripButton3 = New System.Windows.Forms.ToolStripButton()
        Me.ToolStripButton1 = New System.Windows.Forms.ToolStripButton()
        Me.ToolStripButton2 = New System.Windows.Forms.ToolStripButton()
        Me.ToolStripButton4 = New System.Windows.Forms.ToolStripButton()
        Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
        Me.TabControl2 = New System.Windows.Forms.TabControl()
        Me.TabPage3 = New System.Windows.Forms.TabPage()
        Me.Panel_13 = New System.Windows.Forms.Panel()
        Me.Label26 = New System.Windows.Forms.Label()
        Me.Label27 = New System.Windows.Forms.Label()
        Me.Label33 = New System.Windows.Forms.Label()
        Me.Label34 = New System.Windows.Forms.Label()
        Me.Label35 = New System.Windows.Forms.Label()
        Me.Label36 = New System.Windows.Forms.Label()
        Me.Label47 = New System.Windows.Forms.Label()
        Me.Label48 = New System.Windows.Forms.Label()
        Me.txtReactiva_114 = New System.Windows.Forms.TextBox()
        Me.txtReactiva_112 = New System.Windows.Forms.TextBox()
        Me.txtReactiva_113 = New System.Windows.Forms.TextBox()
        Me.txtReactiva_111 = New System.Windows.Forms.TextBox()
        Me.Label24 = New System.Windows.Forms.Label()
        Me.Panel_12 = New System.Windows.Forms.Panel()
        Me.Label49 = New System.Windows.Forms.Label()
        Me.Label50 = New System.Windows.Forms.Label()
        Me.Label51 = New System.Windows.Forms.Label()
        Me.Label55 = New System.Windows.Forms.Label()
        Me.txtTarifaAlta_117 = New System.Windows.Forms.TextBox()
        Me.txtTarifaAlta_120 = New System.Windows.Forms.TextBox()
        Me.txtTarifaAlta_113 = New System.Windows.Forms.TextBox()
        Me.txtTarifaAlta_116 = New System.Windows.Forms.TextBox()
        Me.txtTarifaAlta_112 = New System.Windows.Forms.TextBox()
        Me.txtTarifaAlta_115 = New System.Windows.Forms.TextBox()
        Me.txtTarifaAlta_119 = New System.Windows.Forms.TextBox()
        Me.txtTarifaAlta_111 = New System.Windows.Forms.TextBox()
        Me.txtTarifaAlta_127 = New System.Windows.Forms.TextBox()
        Me.txtTarifaAlta_123 = New System.Windows.Forms.TextBox()
        Me.txtTarifaAlta_125 = New System.Windows.Forms.TextBox()
        Me.txtTarifaAlta_121 = New System.Windows.Forms.TextBox()
        Me.txtTarifaAlta_126 = New System.Windows.Forms.TextBox()
        Me.txtTarifaAlta_124 = New System.Windows.Forms.TextBox()
        Me.txtTarifaAlta_128 = New System.Windows.Forms.TextBox()
        Me.txtTarifaAlta_122 = New System.Windows.Forms.TextBox()
        Me.txtTarifaAlta_118 = New System.Windows.Forms.TextBox()
        Me.txtTarifaAlta_114 = New System.Windows.Forms.TextBox()
        Me.Label42 = New System.Windows.Forms.Label()
        Me.Label43 = New System.Windows.Forms.Label()
        Me.Label44 = New System.Windows.Forms.Label()
        Me.Label45 = New System.Windows.Forms.Label()
        Me.Label46 = New System.Windows.Forms.Label()
        Me.Label52 = New System.Windows.Forms.Label()
        Me.Label53 = New System.Windows.Forms.Label()
        Me.Label54 = New System.Windows.Forms.Label()
        Me.Label57 = New System.Windows.Forms.Label()
        Me.Label22 = New System.Windows.Forms.Label()
        Me.Panel_11 = New System.Windows.Forms.Panel()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.txtTarifaBaja_124 = New System.Windows.Forms.TextBox()
        Me.txtTarifaBaja_123 = New System.Windows.Forms.TextBox()
        Me.txtTarifaBaja_118 = New System.Windows.Forms.TextBox()
        Me.txtTarifaBaja_117 = New System.Windows.Forms.TextBox()
        Me.txtTarifaBaja_116 = New System.Windows.Forms.TextBox()
        Me.txtTarifaBaja_115 = New System.Windows.Forms.TextBox()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.Label56 = New System.Windows.Forms.Label()
        Me.Label58 = New System.Windows.Forms.Label()
        Me.Label178 = New System.Windows.Forms.Label()
        Me.Label179 = New System.Windows.Forms.Label()
        Me.Label180 = New System.Windows.Forms.Label()
        Me.Label181 = New System.Windows.Forms.Label()
        Me.txtTarifaBaja_127 = New System.Windows.Forms.TextBox()
        Me.txtTarifaBaja_125 = New System.Windows.Forms.TextBox()
        Me.txtTarifaBaja_120 = New System.Windows.Forms.TextBox()
        Me.txtTarifaBaja_119 = New System.Windows.Forms.TextBox()
        Me.txtTarifaBaja_122 = New System.Windows.Forms.TextBox()
        Me.txtTarifaBaja_121 = New System.Windows.Forms.TextBox()
        Me.txtTarifaBaja_114 = New System.Windows.Forms.TextBox()
        Me.txtTarifaBaja_113 = New System.Windows.Forms.TextBox()
        Me.txtTarifaBaja_128 = New System.Windows.Forms.TextBox()
        Me.txtTarifaBaja_126 = New System.Windows.Forms.TextBox()
        Me.txtTarifaBaja_112 = New System.Windows.Forms.TextBox()
        Me.txtTarifaBaja_111 = New System.Windows.Forms.TextBox()
        Me.Label39 = New System.Windows.Forms.Label()
        Me.Label40 = New System.Windows.Forms.Label()
        Me.Label41 = New System.Windows.Forms.Label()
        Me.Label38 = New System.Windows.Forms.Label()
        Me.Label31 = New System.Windows.Forms.Label()
        Me.Label37 = New System.Windows.Forms.Label()
        Me.Label32 = New System.Windows.Forms.Label()
        Me.Label30 = New System.Windows.Forms.Label()
        Me.Label29 = New System.Windows.Forms.Label()
        Me.Label28 = New System.Windows.Forms.Label()
        Me.Label23 = New System.Windows.Forms.Label()
        Me.txtDatos_1 = New System.Windows.Forms.TextBox()
        Me.Label59 = New System.Windows.Forms.Label()
        Me.TabPage4 = New System.Windows.Forms.TabPage()
        Me.txtDatos_2 = New System.Windows.Forms.TextBox()
        Me.Label91 = New System.Windows.Forms.Label()
        Me.Panel_23 = New System.Windows.Forms.Panel()
        Me.Label82 = New System.Windows.Forms.Label()
        Me.Label83 = New System.Windows.Forms.Label()
        Me.Label84 = New System.Windows.Forms.Label()
        Me.Label85 = New System.Windows.Forms.Label()
        Me.Label86 = New System.Windows.Forms.Label()
        Me.Label87 = New System.Windows.Forms.Label()
        Me.Label88 = New System.Windows.Forms.Label()
        Me.Label89 = New System.Windows.Forms.Label()
        Me.txtReactiva_214 = New System.Windows.Forms.TextBox()
        Me.txtReactiva_212 = New System.Windows.Forms.TextBox()
        Me.txtReactiva_213 = New System.Windows.Forms.TextBox()
        Me.txtReactiva_211 = New System.Windows.Forms.TextBox()
        Me.Label90 = New System.Windows.Forms.Label()
        Me.Panel_22 = New System.Windows.Forms.Panel()
        Me.Label68 = New System.Windows.Forms.Label()
        Me.Label69 = New System.Windows.Forms.Label()
        Me.Label70 = New System.Windows.Forms.Label()
        Me.Label71 = New System.Windows.Forms.Label()
        Me.txtTarifaAlta_217 = New System.Windows.Forms.TextBox()
        Me.txtTarifaAlta_220 = New System.Windows.Forms.TextBox()
        Me.txtTarifaAlta_213 = New System.Windows.Forms.TextBox()
        Me.txtTarifaAlta_216 = New System.Windows.Forms.TextBox()
        Me.txtTarifaAlta_212 = New System.Windows.Forms.TextBox()
        Me.txtTarifaAlta_215 = New System.Windows.Forms.TextBox()
        Me.txtTarifaAlta_219 = New System.Windows.Forms.TextBox()
        Me.txtTarifaAlta_211 = New System.Windows.Forms.TextBox()
        Me.txtTarifaAlta_227 = New System.Windows.Forms.TextBox()
        Me.txtTarifaAlta_223 = New System.Windows.Forms.TextBox()
        Me.txtTarifaAlta_225 = New System.Windows.Forms.TextBox()
        Me.txtTarifaAlta_221 = New System.Windows.Forms.TextBox()
        Me.txtTarifaAlta_226 = New System.Windows.Forms.TextBox()
        Me.txtTarifaAlta_224 = New System.Windows.Forms.TextBox()
        Me.txtTarifaAlta_228 = New System.Windows.Forms.TextBox()
        Me.txtTarifaAlta_222 = New System.Windows.Forms.TextBox()
        Me.txtTarifaAlta_218 = New System.Windows.Forms.TextBox()
        Me.txtTarifaAlta_214 = New System.Windows.Forms.TextBox()
        Me.Label72 = New System.Windows.Forms.Label()
        Me.Label73 = New System.Windows.Forms.Label()
        Me.Label74 = New System.Windows.Forms.Label()
        Me.Label75 = New System.Windows.Forms.Label()
        Me.Label76 = New System.Windows.Forms.Label()
        Me.Label77 = New System.Windows.Forms.Label()
        Me.Label78 = New System.Windows.Forms.Label()
        Me.Label79 = New System.Windows.Forms.Label()
        Me.Label80 = New System.Windows.Forms.Label()
        Me.Label81 = New System.Windows.Forms.Label()
        Me.Panel_21 = New System.Windows.Forms.Panel()
        Me.Label7 = New System.Windows.Forms.Label()
        Me.Label8 = New System.Windows.Forms.Label()
        Me.Label9 = New System.Windows.Forms.Label()
        Me.Label10 = New System.Windows.Forms.Label()
        Me.txtTarifaBaja_224 = New System.Windows.Forms.TextBox()
        Me.txtTarifaBaja_223 = New System.Windows.Forms.TextBox()
        Me.txtTarifaBaja_218 = New System.Windows.Forms.TextBox()
        Me.txtTarifaBaja_217 = New System.Windows.Forms.TextBox()
        Me.txtTarifaBaja_216 = New System.Windows.Forms.TextBox()
        Me.txtTarifaBaja_215 = New System.Windows.Forms.TextBox()
        Me.Label11 = New System.Windows.Forms.Label()
        Me.Label12 = New System.Windows.Forms.Label()
        Me.Label13 = New System.Windows.Forms.Label()
        Me.Label14 = New System.Windows.Forms.Label()
        Me.Label15 = New System.Windows.Forms.Label()
        Me.Label16 = New System.Windows.Forms.Label()
        Me.Label17 = New System.Windows.Forms.Label()
        Me.Label18 = New System.Windows.Forms.Label()
        Me.txtTarifaBaja_227 = New System.Windows.Forms.TextBox()
        Me.txtTarifaBaja_225 = New System.Windows.Forms.TextBox()
        Me.txtTarifaBaja_220 = New System.Windows.Forms.TextBox()
        Me.txtTarifaBaja_219 = New System.Windows.Forms.TextBox()
        Me.txtTarifaBaja_222 = New System.Windows.Forms.TextBox()
        Me.txtTarifaBaja_221 = New System.Windows.Forms.TextBox()
        Me.txtTarifaBaja_214 = New System.Windows.Forms.TextBox()
        Me.txtTarifaBaja_213 = New System.Windows.Forms.TextBox()
        Me.txtTarifaBaja_228 = New System.Windows.Forms.TextBox()
        Me.txtTarifaBaja_226 = New System.Windows.Forms.TextBox()
        Me.txtTarifaBaja_212 = New System.Windows.Forms.TextBox()
        Me.txtTarifaBaja_211 = New System.Windows.Forms.TextBox()
        Me.Label19 = New System.Windows.Forms.Label()
        Me.Label20 = New System.Windows.Forms.Label()
        Me.Label21 = New System.Windows.Forms.Label()
        Me.Label60 = New System.Windows.Forms.Label()
        Me.Label61 = New System.Windows.Forms.Label()
        Me.Label62 = New System.Windows.Forms.Label()
        Me.Label63 = New System.Windows.Forms.Label()
        Me.Label64 = New System.Windows.Forms.Label()
        Me.Label65 = New System.Windows.Forms.Label()
        Me.Label66 = New System.Windows.Forms.Label()
        Me.Label67 = New System.Windows.Forms.Label()
        Me.TabPage5 = New System.Windows.Forms.TabPage()
        Me.txtDatos_3 = New System.Windows.Forms.TextBox()
        Me.Label174 = New System.Windows.Forms.Label()
        Me.Panel_33 = New System.Windows.Forms.Panel()
        Me.Label128 = New System.Windows.Forms.Label()
        Me.Label129 = New System.Windows.Forms.Label()
        Me.Label130 = New System.Windows.Forms.Label()
        Me.Label131 = New System.Windows.Forms.Label()
        Me.Label132 = New System.Windows.Forms.Label()
        Me.Label170 = New System.Windows.Forms.Label()
        Me.Label171 = New System.Windows.Forms.Label()
        Me.Label172 = New System.Windows.Forms.Label()
        Me.txtReactiva_314 = New System.Windows.Forms.TextBox()
        Me.txtReactiva_312 = New System.Windows.Forms.TextBox()
        Me.txtReactiva_313 = New System.Windows.Forms.TextBox()
        Me.txtReactiva_311 = New System.Windows.Forms.TextBox()
        Me.Label173 = New System.Windows.Forms.Label()
        Me.Panel_32 = New System.Windows.Forms.Panel()
        Me.Label114 = New System.Windows.Forms.Label()
        Me.Label115 = New System.Windows.Forms.Label()
        Me.Label116 = New System.Windows.Forms.Label()
        Me.Label117 = New System.Windows.Forms.Label()
        Me.txtTarifaAlta_317 = New System.Windows.Forms.TextBox()
        Me.txtTarifaAlta_320 = New System.Windows.Forms.TextBox()
        Me.txtTarifaAlta_313 = New System.Windows.Forms.TextBox()
        Me.txtTarifaAlta_316 = New System.Windows.Forms.TextBox()
        Me.txtTarifaAlta_312 = New System.Windows.Forms.TextBox()
        Me.txtTarifaAlta_315 = New System.Windows.Forms.TextBox()
        Me.txtTarifaAlta_319 = New System.Windows.Forms.TextBox()
        Me.txtTarifaAlta_311 = New System.Windows.Forms.TextBox()
        Me.txtTarifaAlta_327 = New System.Windows.Forms.TextBox()
        Me.txtTarifaAlta_323 = New System.Windows.Forms.TextBox()
        Me.txtTarifaAlta_325 = New System.Windows.Forms.TextBox()
        Me.txtTarifaAlta_321 = New System.Windows.Forms.TextBox()
        Me.txtTarifaAlta_326 = New System.Windows.Forms.TextBox()
        Me.txtTarifaAlta_324 = New System.Windows.Forms.TextBox()
        Me.txtTarifaAlta_328 = New System.Windows.Forms.TextBox()
        Me.txtTarifaAlta_322 = New System.Windows.Forms.TextBox()
        Me.txtTarifaAlta_318 = New System.Windows.Forms.TextBox()
        Me.txtTarifaAlta_314 = New System.Windows.Forms.TextBox()
        Me.Label118 = New System.Windows.Forms.Label()
        Me.Label119 = New System.Windows.Forms.Label()
        Me.Label120 = New System.Windows.Forms.Label()
        Me.Label121 = New System.Windows.Forms.Label()
        Me.Label122 = New System.Windows.Forms.Label()
        Me.Label123 = New System.Windows.Forms.Label()
        Me.Label124 = New System.Windows.Forms.Label()
        Me.Label125 = New System.Windows.Forms.Label()
        Me.Label126 = New System.Windows.Forms.Label()
        Me.Label127 = New System.Windows.Forms.Label()
        Me.Panel_31 = New System.Windows.Forms.Panel()
        Me.Label25 = New System.Windows.Forms.Label()
        Me.Label92 = New System.Windows.Forms.Label()
        Me.Label93 = New System.Windows.Forms.Label()
        Me.Label94 = New System.Windows.Forms.Label()
        Me.txtTarifaBaja_324 = New System.Windows.Forms.TextBox()
        Me.txtTarifaBaja_323 = New System.Windows.Forms.TextBox()
        Me.txtTarifaBaja_318 = New System.Windows.Forms.TextBox()
        Me.txtTarifaBaja_317 = New System.Windows.Forms.TextBox()
        Me.txtTarifaBaja_316 = New System.Windows.Forms.TextBox()
        Me.txtTarifaBaja_315 = New System.Windows.Forms.TextBox()
        Me.Label95 = New System.Windows.Forms.Label()
        Me.Label96 = New System.Windows.Forms.Label()
        Me.Label97 = New System.Windows.Forms.Label()
        Me.Label98 = New System.Windows.Forms.Label()
        Me.Label99 = New System.Windows.Forms.Label()
        Me.Label100 = New System.Windows.Forms.Label()
        Me.Label101 = New System.Windows.Forms.Label()
        Me.Label102 = New System.Windows.Forms.Label()
        Me.txtTarifaBaja_327 = New System.Windows.Forms.TextBox()
        Me.txtTarifaBaja_325 = New System.Windows.Forms.TextBox()
        Me.txtTarifaBaja_320 = New System.Windows.Forms.TextBox()
        Me.txtTarifaBaja_319 = New System.Windows.Forms.TextBox()
        Me.txtTarifaBaja_322 = New System.Windows.Forms.TextBox()
        Me.txtTarifaBaja_321 = New System.Windows.Forms.TextBox()
        Me.txtTarifaBaja_314 = New System.Windows.Forms.TextBox()
        Me.txtTarifaBaja_313 = New System.Windows.Forms.TextBox()
        Me.txtTarifaBaja_328 = New System.Windows.Forms.TextBox()
        Me.txtTarifaBaja_326 = New System.Windows.Forms.TextBox()
        Me.txtTarifaBaja_312 = New System.Windows.Forms.TextBox()
        Me.txtTarifaBaja_311 = New System.Windows.Forms.TextBox()
        Me.Label103 = New System.Windows.Forms.Label()
        Me.Label104 = New System.Windows.Forms.Label()
        Me.Label105 = New System.Windows.Forms.Label()
        Me.Label106 = New System.Windows.Forms.Label()
        Me.Label107 = New System.Windows.Forms.Label()
        Me.Label108 = New System.Windows.Forms.Label()
        Me.Label109 = New System.Windows.Forms.Label()
        Me.Label110 = New System.Windows.Forms.Label()
        Me.Label111 = New System.Windows.Forms.Label()
        Me.Label112 = New System.Windows.Forms.Label()
        Me.Label113 = New System.Windows.Forms.Label()
        Me.GroupBox1 = New System.Windows.Forms.GroupBox()
        Me.optAsi_2 = New System.Windows.Forms.RadioButton()
        Me.optAsi_1 = New System.Windows.Forms.RadioButton()
        Me.Label182 = New System.Windows.Forms.Label()
        Me.txtDatos_0 = New System.Windows.Forms.TextBox()
        Me.Label183 = New System.Windows.Forms.Label()
        Me.ToolStripSeparator1 = New System.Windows.Forms.ToolStripSeparator()
        Me.ToolStripSeparator2 = New System.Windows.Forms.ToolStripSeparator()
        Me.ToolStripButton5 = New System.Windows.Forms.ToolStripButton()
        Me.ToolStripButton6 = New System.Windows.Forms.ToolStripButton()
        Me.ToolStrip1.SuspendLayout()
        Me.TabControl2.SuspendLayout()
        Me.TabPage3.SuspendLayout()
        Me.Panel_13.SuspendLayout()
        Me.Panel_12.SuspendLayout()
        Me.Panel_11.SuspendLayout()
        Me.TabPage4.SuspendLayout()
        Me.Panel_23.SuspendLayout()
        Me.Panel_22.SuspendLayout()
        Me.Panel_21.SuspendLayout()
        Me.TabPage5.SuspendLayout()
        Me.Panel_33.SuspendLayout()
        Me.Panel_32.SuspendLayout()
        Me.Panel_31.SuspendLayout()
        Me.GroupBox1.SuspendLayout()
        Me.SuspendLayout()
        '
        'ToolStrip1
        '
        Me.ToolStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ToolStripButton3, Me.ToolStripSeparator1, Me.ToolStripButton5, Me.ToolStripButton1, Me.ToolStripButton6, Me.ToolStripSeparator2, Me.ToolStripButton2, Me.ToolStripButton4})
        Me.ToolStrip1.Location = New System.Drawing.Point(0, 0)
        Me.ToolStrip1.Name = "ToolStrip1"
        Me.ToolStrip1.Size = New System.Drawing.Size(716, 25)
        Me.ToolStrip1.TabIndex = 1
        Me.ToolStrip1.Text = "ToolStrip1"
        '
        'ToolStripButton3
        '
        Me.ToolStripButton3.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.ToolStripButton3.Image = CType(resources.GetObject("ToolStripButton3.Image"), System.Drawing.Image)
        Me.ToolStripButton3.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.ToolStripButton3.Name = "ToolStripButton3"
        Me.ToolStripButton3.Size = New System.Drawing.Size(23, 22)
        Me.ToolStripButton3.Text = "ToolStripButton3"
        Me.ToolStripButton3.ToolTipText = "Volver Pantalla Principal"
        '
        'ToolStripButton1
        '
        Me.ToolStripButton1.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.ToolStripButton1.Image = CType(resources.GetObject("ToolStripButton1.Image"), System.Drawing.Image)
        Me.ToolStripButton1.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.ToolStripButton1.Name = "ToolStripButton1"
        Me.ToolStripButton1.Size = New System.Drawing.Size(23, 22)
        Me.ToolStripButton1.Text = "ToolStripButton1"
        Me.ToolStripButton1.ToolTipText = "Guardar Tarifas"
        '
        'ToolStripButton2
        '
        Me.ToolStripButton2.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.ToolStripButton2.Image = CType(resources.GetObject("ToolStripButton2.Image"), System.Drawing.Image)
        Me.ToolStripButton2.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.ToolStripButton2.Name = "ToolStripButton2"
        Me.ToolStripButton2.Size = New System.Drawing.Size(23, 22)
        Me.ToolStripButton2.Text = "ToolStripButton2"
        Me.ToolStripButton2.ToolTipText = "Imprimir Tarifas"
        '
        'ToolStripButton4
        '
        Me.ToolStripButton4.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.ToolStripButton4.Image = CType(resources.GetObject("ToolStripButton4.Image"), System.Drawing.Image)
        Me.ToolStripButton4.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.ToolStripButton4.Name = "ToolStripButton4"
        Me.ToolStripButton4.Size = New System.Drawing.Size(23, 22)
        Me.ToolStripButton4.Text = "ToolStripButton4"
        Me.ToolStripButton4.ToolTipText = "Acerca de..."
        '
        'TabControl2
        '
        Me.TabControl2.Controls.Add(Me.TabPage3)
        Me.TabControl2.Controls.Add(Me.TabPage4)
        Me.TabControl2.Controls.Add(Me.TabPage5)
        Me.TabControl2.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.TabControl2.Location = New System.Drawing.Point(0, 34)
        Me.TabControl2.Multiline = True
        Me.TabControl2.Name = "TabControl2"
        Me.TabControl2.SelectedIndex = 0
        Me.TabControl2.Size = New System.Drawing.Size(716, 566)
        Me.TabControl2.TabIndex = 0
        '
        'TabPage3
        '
        Me.TabPage3.Controls.Add(Me.Panel_13)
        Me.TabPage3.Controls.Add(Me.Panel_12)
        Me.TabPage3.Controls.Add(Me.Panel_11)
        Me.TabPage3.Controls.Add(Me.txtDatos_1)
        Me.TabPage3.Controls.Add(Me.Label59)
        Me.TabPage3.Location = New System.Drawing.Point(4, 22)
        Me.TabPage3.Name = "TabPage3"
        Me.TabPage3.Padding = New System.Windows.Forms.Padding(3)
        Me.TabPage3.Size = New System.Drawing.Size(708, 540)
        Me.TabPage3.TabIndex = 0
        Me.TabPage3.Text = "Tar. de Acceso"
        Me.TabPage3.UseVisualStyleBackColor = True
        '
        'Panel_13
        '
        Me.Panel_13.Controls.Add(Me.Label26)
        Me.Panel_13.Controls.Add(Me.Label27)
        Me.Panel_13.Controls.Add(Me.Label33)
        Me.Panel_13.Controls.Add(Me.Label34)
        Me.Panel_13.Controls.Add(Me.Label35)
        Me.Panel_13.Controls.Add(Me.Label36)
        Me.Panel_13.Controls.Add(Me.Label47)
        Me.Panel_13.Controls.Add(Me.Label48)
        Me.Panel_13.Controls.Add(Me.txtReactiva_114)
        Me.Panel_13.Controls.Add(Me.txtReactiva_112)
        Me.Panel_13.Controls.Add(Me.txtReactiva_113)
        Me.Panel_13.Controls.Add(Me.txtReactiva_111)
        Me.Panel_13.Controls.Add(Me.Label24)
        Me.Panel_13.Location = New System.Drawing.Point(3, 379)
        Me.Panel_13.Name = "Panel_13"
        Me.Panel_13.Size = New System.Drawing.Size(395, 110)
        Me.Panel_13.TabIndex = 2
        '
        'Label26
        '
        Me.Label26.AutoSize = True
        Me.Label26.BackColor = System.Drawing.Color.SteelBlue
        Me.Label26.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.Label26.Location = New System.Drawing.Point(298, 87)
        Me.Label26.MaximumSize = New System.Drawing.Size(75, 20)
        Me.Label26.MinimumSize = New System.Drawing.Size(75, 20)
        Me.Label26.Name = "Label26"
        Me.Label26.Size = New System.Drawing.Size(75, 20)
        Me.Label26.TabIndex = 297
        Me.Label26.Text = "€/kVArh"
        Me.Label26.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Label27
        '
        Me.Label27.AutoSize = True
        Me.Label27.BackColor = System.Drawing.Color.SteelBlue
        Me.Label27.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.Label27.Location = New System.Drawing.Point(298, 67)
        Me.Label27.MaximumSize = New System.Drawing.Size(75, 20)
        Me.Label27.MinimumSize = New System.Drawing.Size(75, 20)
        Me.Label27.Name = "Label27"
        Me.Label27.Size = New System.Drawing.Size(75, 20)
        Me.Label27.TabIndex = 296
        Me.Label27.Text = "€/kVArh"
        Me.Label27.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Label33
        '
        Me.Label33.AutoSize = True
        Me.Label33.BackColor = System.Drawing.Color.SteelBlue
        Me.Label33.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.Label33.Location = New System.Drawing.Point(298, 47)
        Me.Label33.MaximumSize = New System.Drawing.Size(75, 20)
        Me.Label33.MinimumSize = New System.Drawing.Size(75, 20)
        Me.Label33.Name = "Label33"
        Me.Label33.Size = New System.Drawing.Size(75, 20)
        Me.Label33.TabIndex = 295
        Me.Label33.Text = "€/kVArh"
        Me.Label33.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Label34
        '
        Me.Label34.AutoSize = True
        Me.Label34.BackColor = System.Drawing.Color.SteelBlue
        Me.Label34.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.Label34.Location = New System.Drawing.Point(298, 27)
        Me.Label34.MaximumSize = New System.Drawing.Size(75, 20)
        Me.Label34.MinimumSize = New System.Drawing.Size(75, 20)
        Me.Label34.Name = "Label34"
        Me.Label34.Size = New System.Drawing.Size(75, 20)
        Me.Label34.TabIndex = 294
        Me.Label34.Text = "€/kVArh"
        Me.Label34.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Label35
        '
        Me.Label35.BackColor = System.Drawing.Color.SteelBlue
        Me.Label35.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.Label35.Location = New System.Drawing.Point(33, 87)
        Me.Label35.MaximumSize = New System.Drawing.Size(180, 20)
        Me.Label35.MinimumSize = New System.Drawing.Size(170, 17)
        Me.Label35.Name = "Label35"
        Me.Label35.Size = New System.Drawing.Size(180, 20)
        Me.Label35.TabIndex = 293
        Me.Label35.Text = "Cos Ø < 0.80"
        Me.Label35.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Label36
        '
        Me.Label36.BackColor = System.Drawing.Color.SteelBlue
        Me.Label36.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.Label36.Location = New System.Drawing.Point(33, 67)
        Me.Label36.MaximumSize = New System.Drawing.Size(180, 20)
        Me.Label36.MinimumSize = New System.Drawing.Size(170, 17)
        Me.Label36.Name = "Label36"
        Me.Label36.Size = New System.Drawing.Size(180, 20)
        Me.Label36.TabIndex = 292
        Me.Label36.Text = "Cos Ø < 0.85 y hasta Cos Ø =0.80"
        Me.Label36.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Label47
        '
        Me.Label47.BackColor = System.Drawing.Color.SteelBlue
        Me.Label47.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.Label47.Location = New System.Drawing.Point(33, 47)
        Me.Label47.MaximumSize = New System.Drawing.Size(180, 20)
        Me.Label47.MinimumSize = New System.Drawing.Size(170, 17)
        Me.Label47.Name = "Label47"
        Me.Label47.Size = New System.Drawing.Size(180, 20)
        Me.Label47.TabIndex = 291
        Me.Label47.Text = "Cos Ø < 0.90 y hasta Cos Ø =0.85"
        Me.Label47.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Label48
        '
        Me.Label48.BackColor = System.Drawing.Color.SteelBlue
        Me.Label48.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.Label48.Location = New System.Drawing.Point(33, 27)
        Me.Label48.MaximumSize = New System.Drawing.Size(180, 20)
        Me.Label48.MinimumSize = New System.Drawing.Size(170, 17)
        Me.Label48.Name = "Label48"
        Me.Label48.Size = New System.Drawing.Size(180, 20)
        Me.Label48.TabIndex = 290
        Me.Label48.Text = "Cos Ø < 0.95 y hasta Cos Ø =0.90"
        Me.Label48.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'txtReactiva_114
        '
        Me.txtReactiva_114.Location = New System.Drawing.Point(217, 87)
        Me.txtReactiva_114.Name = "txtReactiva_114"
        Me.txtReactiva_114.Size = New System.Drawing.Size(75, 20)
        Me.txtReactiva_114.TabIndex = 3
        Me.txtReactiva_114.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'txtReactiva_112
        '
        Me.txtReactiva_112.Location = New System.Drawing.Point(217, 47)
        Me.txtReactiva_112.Name = "txtReactiva_112"
        Me.txtReactiva_112.Size = New System.Drawing.Size(75, 20)
        Me.txtReactiva_112.TabIndex = 1
        Me.txtReactiva_112.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'txtReactiva_113
        '
        Me.txtReactiva_113.Location = New System.Drawing.Point(217, 67)
        Me.txtReactiva_113.Name = "txtReactiva_113"
        Me.txtReactiva_113.Size = New System.Drawing.Size(75, 20)
        Me.txtReactiva_113.TabIndex = 2
        Me.txtReactiva_113.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'txtReactiva_111
        '
        Me.txtReactiva_111.Location = New System.Drawing.Point(217, 27)
        Me.txtReactiva_111.Name = "txtReactiva_111"
        Me.txtReactiva_111.Size = New System.Drawing.Size(75, 20)
        Me.txtReactiva_111.TabIndex = 0
        Me.txtReactiva_111.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Label24
        '
        Me.Label24.AutoSize = True
        Me.Label24.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label24.ForeColor = System.Drawing.Color.Red
        Me.Label24.Location = New System.Drawing.Point(84, 4)
        Me.Label24.Name = "Label24"
        Me.Label24.Size = New System.Drawing.Size(83, 17)
        Me.Label24.TabIndex = 103
        Me.Label24.Text = "REACTIVA"
        '
        'Panel_12
        '
        Me.Panel_12.Controls.Add(Me.Label49)
        Me.Panel_12.Controls.Add(Me.Label50)
        Me.Panel_12.Controls.Add(Me.Label51)
        Me.Panel_12.Controls.Add(Me.Label55)
        Me.Panel_12.Controls.Add(Me.txtTarifaAlta_117)
        Me.Panel_12.Controls.Add(Me.txtTarifaAlta_120)
        Me.Panel_12.Controls.Add(Me.txtTarifaAlta_113)
        Me.Panel_12.Controls.Add(Me.txtTarifaAlta_116)
        Me.Panel_12.Controls.Add(Me.txtTarifaAlta_112)
        Me.Panel_12.Controls.Add(Me.txtTarifaAlta_115)
        Me.Panel_12.Controls.Add(Me.txtTarifaAlta_119)
        Me.Panel_12.Controls.Add(Me.txtTarifaAlta_111)
        Me.Panel_12.Controls.Add(Me.txtTarifaAlta_127)
        Me.Panel_12.Controls.Add(Me.txtTarifaAlta_123)
        Me.Panel_12.Controls.Add(Me.txtTarifaAlta_125)
        Me.Panel_12.Controls.Add(Me.txtTarifaAlta_121)
        Me.Panel_12.Controls.Add(Me.txtTarifaAlta_126)
        Me.Panel_12.Controls.Add(Me.txtTarifaAlta_124)
        Me.Panel_12.Controls.Add(Me.txtTarifaAlta_128)
        Me.Panel_12.Controls.Add(Me.txtTarifaAlta_122)
        Me.Panel_12.Controls.Add(Me.txtTarifaAlta_118)
        Me.Panel_12.Controls.Add(Me.txtTarifaAlta_114)
        Me.Panel_12.Controls.Add(Me.Label42)
        Me.Panel_12.Controls.Add(Me.Label43)
        Me.Panel_12.Controls.Add(Me.Label44)
        Me.Panel_12.Controls.Add(Me.Label45)
        Me.Panel_12.Controls.Add(Me.Label46)
        Me.Panel_12.Controls.Add(Me.Label52)
        Me.Panel_12.Controls.Add(Me.Label53)
        Me.Panel_12.Controls.Add(Me.Label54)
        Me.Panel_12.Controls.Add(Me.Label57)
        Me.Panel_12.Controls.Add(Me.Label22)
        Me.Panel_12.Dock = System.Windows.Forms.DockStyle.Top
        Me.Panel_12.Location = New System.Drawing.Point(3, 251)
        Me.Panel_12.Name = "Panel_12"
        Me.Panel_12.Size = New System.Drawing.Size(702, 128)
        Me.Panel_12.TabIndex = 1
        '
        'Label49
        '
        Me.Label49.AutoSize = True
        Me.Label49.BackColor = System.Drawing.Color.SteelBlue
        Me.Label49.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.Label49.Location = New System.Drawing.Point(62, 105)
        Me.Label49.MaximumSize = New System.Drawing.Size(150, 20)
        Me.Label49.MinimumSize = New System.Drawing.Size(150, 20)
        Me.Label49.Name = "Label49"
        Me.Label49.Size = New System.Drawing.Size(150, 20)
        Me.Label49.TabIndex = 289
        Me.Label49.Text = "Energia (€/kWh)"
        Me.Label49.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Label50
        '
        Me.Label50.AutoSize = True
        Me.Label50.BackColor = System.Drawing.Color.SteelBlue
        Me.Label50.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.Label50.Location = New System.Drawing.Point(62, 85)
        Me.Label50.MaximumSize = New System.Drawing.Size(150, 20)
        Me.Label50.MinimumSize = New System.Drawing.Size(150, 20)
        Me.Label50.Name = "Label50"
        Me.Label50.Size = New System.Drawing.Size(150, 20)
        Me.Label50.TabIndex = 288
        Me.Label50.Text = "Potencia (€/KW/año)"
        Me.Label50.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Label51
        '
        Me.Label51.AutoSize = True
        Me.Label51.BackColor = System.Drawing.Color.SteelBlue
        Me.Label51.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.Label51.Location = New System.Drawing.Point(62, 65)
        Me.Label51.MaximumSize = New System.Drawing.Size(150, 20)
        Me.Label51.MinimumSize = New System.Drawing.Size(150, 20)
        Me.Label51.Name = "Label51"
        Me.Label51.Size = New System.Drawing.Size(150, 20)
        Me.Label51.TabIndex = 287
        Me.Label51.Text = "Energia (€/kWh)"
        Me.Label51.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Label55
        '
        Me.Label55.AutoSize = True
        Me.Label55.BackColor = System.Drawing.Color.SteelBlue
        Me.Label55.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.Label55.Location = New System.Drawing.Point(62, 45)
        Me.Label55.MaximumSize = New System.Drawing.Size(150, 20)
        Me.Label55.MinimumSize = New System.Drawing.Size(150, 20)
        Me.Label55.Name = "Label55"
        Me.Label55.Size = New System.Drawing.Size(150, 20)
        Me.Label55.TabIndex = 286
        Me.Label55.Text = "Potencia (€/KW/año)"
        Me.Label55.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'txtTarifaAlta_117
        '
        Me.txtTarifaAlta_117.BackColor = System.Drawing.Color.Azure
        Me.txtTarifaAlta_117.Location = New System.Drawing.Point(297, 85)
        Me.txtTarifaAlta_117.Name = "txtTarifaAlta_117"
        Me.txtTarifaAlta_117.Size = New System.Drawing.Size(75, 20)
        Me.txtTarifaAlta_117.TabIndex = 7
        Me.txtTarifaAlta_117.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'txtTarifaAlta_120
        '
        Me.txtTarifaAlta_120.Location = New System.Drawing.Point(378, 65)
        Me.txtTarifaAlta_120.Name = "txtTarifaAlta_120"
        Me.txtTarifaAlta_120.Size = New System.Drawing.Size(75, 20)
        Me.txtTarifaAlta_120.TabIndex = 5
        Me.txtTarifaAlta_120.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'txtTarifaAlta_113
        '
        Me.txtTarifaAlta_113.BackColor = System.Drawing.Color.Azure
        Me.txtTarifaAlta_113.Location = New System.Drawing.Point(216, 85)
        Me.txtTarifaAlta_113.Name = "txtTarifaAlta_113"
        Me.txtTarifaAlta_113.Size = New System.Drawing.Size(75, 20)
        Me.txtTarifaAlta_113.TabIndex = 6
        Me.txtTarifaAlta_113.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'txtTarifaAlta_116
        '
        Me.txtTarifaAlta_116.Location = New System.Drawing.Point(297, 65)
        Me.txtTarifaAlta_116.Name = "txtTarifaAlta_116"
        Me.txtTarifaAlta_116.Size = New System.Drawing.Size(75, 20)
        Me.txtTarifaAlta_116.TabIndex = 4
        Me.txtTarifaAlta_116.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'txtTarifaAlta_112
        '
        Me.txtTarifaAlta_112.Location = New System.Drawing.Point(216, 65)
        Me.txtTarifaAlta_112.Name = "txtTarifaAlta_112"
        Me.txtTarifaAlta_112.Size = New System.Drawing.Size(75, 20)
        Me.txtTarifaAlta_112.TabIndex = 3
        Me.txtTarifaAlta_112.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'txtTarifaAlta_115
        '
        Me.txtTarifaAlta_115.BackColor = System.Drawing.Color.Azure
        Me.txtTarifaAlta_115.Location = New System.Drawing.Point(297, 45)
        Me.txtTarifaAlta_115.Name = "txtTarifaAlta_115"
        Me.txtTarifaAlta_115.Size = New System.Drawing.Size(75, 20)
        Me.txtTarifaAlta_115.TabIndex = 1
        Me.txtTarifaAlta_115.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'txtTarifaAlta_119
        '
        Me.txtTarifaAlta_119.BackColor = System.Drawing.Color.Azure
        Me.txtTarifaAlta_119.Location = New System.Drawing.Point(378, 45)
        Me.txtTarifaAlta_119.Name = "txtTarifaAlta_119"
        Me.txtTarifaAlta_119.Size = New System.Drawing.Size(75, 20)
        Me.txtTarifaAlta_119.TabIndex = 2
        Me.txtTarifaAlta_119.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'txtTarifaAlta_111
        '
        Me.txtTarifaAlta_111.BackColor = System.Drawing.Color.Azure
        Me.txtTarifaAlta_111.Location = New System.Drawing.Point(216, 45)
        Me.txtTarifaAlta_111.Name = "txtTarifaAlta_111"
        Me.txtTarifaAlta_111.Size = New System.Drawing.Size(75, 20)
        Me.txtTarifaAlta_111.TabIndex = 0
        Me.txtTarifaAlta_111.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'txtTarifaAlta_127
        '
        Me.txtTarifaAlta_127.BackColor = System.Drawing.Color.Azure
        Me.txtTarifaAlta_127.Location = New System.Drawing.Point(621, 85)
        Me.txtTarifaAlta_127.Name = "txtTarifaAlta_127"
        Me.txtTarifaAlta_127.Size = New System.Drawing.Size(75, 20)
        Me.txtTarifaAlta_127.TabIndex = 11
        Me.txtTarifaAlta_127.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'txtTarifaAlta_123
        '
        Me.txtTarifaAlta_123.BackColor = System.Drawing.Color.Azure
        Me.txtTarifaAlta_123.Location = New System.Drawing.Point(459, 85)
        Me.txtTarifaAlta_123.Name = "txtTarifaAlta_123"
        Me.txtTarifaAlta_123.Size = New System.Drawing.Size(75, 20)
        Me.txtTarifaAlta_123.TabIndex = 9
        Me.txtTarifaAlta_123.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'txtTarifaAlta_125
        '
        Me.txtTarifaAlta_125.BackColor = System.Drawing.Color.Azure
        Me.txtTarifaAlta_125.Location = New System.Drawing.Point(540, 85)
        Me.txtTarifaAlta_125.Name = "txtTarifaAlta_125"
        Me.txtTarifaAlta_125.Size = New System.Drawing.Size(75, 20)
        Me.txtTarifaAlta_125.TabIndex = 10
        Me.txtTarifaAlta_125.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'txtTarifaAlta_121
        '
        Me.txtTarifaAlta_121.BackColor = System.Drawing.Color.Azure
        Me.txtTarifaAlta_121.Location = New System.Drawing.Point(378, 85)
        Me.txtTarifaAlta_121.Name = "txtTarifaAlta_121"
        Me.txtTarifaAlta_121.Size = New System.Drawing.Size(75, 20)
        Me.txtTarifaAlta_121.TabIndex = 8
        Me.txtTarifaAlta_121.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'txtTarifaAlta_126
        '
        Me.txtTarifaAlta_126.Location = New System.Drawing.Point(540, 105)
        Me.txtTarifaAlta_126.Name = "txtTarifaAlta_126"
        Me.txtTarifaAlta_126.Size = New System.Drawing.Size(75, 20)
        Me.txtTarifaAlta_126.TabIndex = 16
        Me.txtTarifaAlta_126.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'txtTarifaAlta_124
        '
        Me.txtTarifaAlta_124.Location = New System.Drawing.Point(459, 105)
        Me.txtTarifaAlta_124.Name = "txtTarifaAlta_124"
        Me.txtTarifaAlta_124.Size = New System.Drawing.Size(75, 20)
        Me.txtTarifaAlta_124.TabIndex = 15
        Me.txtTarifaAlta_124.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'txtTarifaAlta_128
        '
        Me.txtTarifaAlta_128.Location = New System.Drawing.Point(621, 105)
        Me.txtTarifaAlta_128.Name = "txtTarifaAlta_128"
        Me.txtTarifaAlta_128.Size = New System.Drawing.Size(75, 20)
        Me.txtTarifaAlta_128.TabIndex = 17
        Me.txtTarifaAlta_128.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'txtTarifaAlta_122
        '
        Me.txtTarifaAlta_122.Location = New System.Drawing.Point(378, 105)
        Me.txtTarifaAlta_122.Name = "txtTarifaAlta_122"
        Me.txtTarifaAlta_122.Size = New System.Drawing.Size(75, 20)
        Me.txtTarifaAlta_122.TabIndex = 14
        Me.txtTarifaAlta_122.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'txtTarifaAlta_118
        '
        Me.txtTarifaAlta_118.Location = New System.Drawing.Point(297, 105)
        Me.txtTarifaAlta_118.Name = "txtTarifaAlta_118"
        Me.txtTarifaAlta_118.Size = New System.Drawing.Size(75, 20)
        Me.txtTarifaAlta_118.TabIndex = 13
        Me.txtTarifaAlta_118.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'txtTarifaAlta_114
        '
        Me.txtTarifaAlta_114.Location = New System.Drawing.Point(216, 105)
        Me.txtTarifaAlta_114.Name = "txtTarifaAlta_114"
        Me.txtTarifaAlta_114.Size = New System.Drawing.Size(75, 20)
        Me.txtTarifaAlta_114.TabIndex = 12
        Me.txtTarifaAlta_114.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Label42
        '
        Me.Label42.AutoSize = True
        Me.Label42.BackColor = System.Drawing.Color.SteelBlue
        Me.Label42.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.Label42.Location = New System.Drawing.Point(621, 25)
        Me.Label42.MaximumSize = New System.Drawing.Size(75, 20)
        Me.Label42.MinimumSize = New System.Drawing.Size(75, 20)
        Me.Label42.Name = "Label42"
        Me.Label42.Size = New System.Drawing.Size(75, 20)
        Me.Label42.TabIndex = 144
        Me.Label42.Text = "Per. 6"
        Me.Label42.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Label43
        '
        Me.Label43.AutoSize = True
        Me.Label43.BackColor = System.Drawing.Color.SteelBlue
        Me.Label43.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.Label43.Location = New System.Drawing.Point(540, 25)
        Me.Label43.MaximumSize = New System.Drawing.Size(75, 20)
        Me.Label43.MinimumSize = New System.Drawing.Size(75, 20)
        Me.Label43.Name = "Label43"
        Me.Label43.Size = New System.Drawing.Size(75, 20)
        Me.Label43.TabIndex = 143
        Me.Label43.Text = "Per. 5"
        Me.Label43.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Label44
        '
        Me.Label44.AutoSize = True
        Me.Label44.BackColor = System.Drawing.Color.SteelBlue
        Me.Label44.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.Label44.Location = New System.Drawing.Point(459, 25)
        Me.Label44.MaximumSize = New System.Drawing.Size(75, 20)
        Me.Label44.MinimumSize = New System.Drawing.Size(75, 20)
        Me.Label44.Name = "Label44"
        Me.Label44.Size = New System.Drawing.Size(75, 20)
        Me.Label44.TabIndex = 142
        Me.Label44.Text = "Per. 4"
        Me.Label44.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Label45
        '
        Me.Label45.AutoSize = True
        Me.Label45.BackColor = System.Drawing.Color.SteelBlue
        Me.Label45.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.Label45.Location = New System.Drawing.Point(378, 25)
        Me.Label45.MaximumSize = New System.Drawing.Size(75, 20)
        Me.Label45.MinimumSize = New System.Drawing.Size(75, 20)
        Me.Label45.Name = "Label45"
        Me.Label45.Size = New System.Drawing.Size(75, 20)
        Me.Label45.TabIndex = 141
        Me.Label45.Text = "Per. 3"
        Me.Label45.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Label46
        '
        Me.Label46.AutoSize = True
        Me.Label46.BackColor = System.Drawing.Color.SteelBlue
        Me.Label46.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.Label46.Location = New System.Drawing.Point(297, 25)
        Me.Label46.MaximumSize = New System.Drawing.Size(75, 20)
        Me.Label46.MinimumSize = New System.Drawing.Size(75, 20)
        Me.Label46.Name = "Label46"
        Me.Label46.Size = New System.Drawing.Size(75, 20)
        Me.Label46.TabIndex = 140
        Me.Label46.Text = "Per. 2"
        Me.Label46.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Label52
        '
        Me.Label52.AutoSize = True
        Me.Label52.BackColor = System.Drawing.Color.SteelBlue
        Me.Label52.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.Label52.Location = New System.Drawing.Point(8, 95)
        Me.Label52.MaximumSize = New System.Drawing.Size(50, 20)
        Me.Label52.MinimumSize = New System.Drawing.Size(50, 20)
        Me.Label52.Name = "Label52"
        Me.Label52.Size = New System.Drawing.Size(50, 20)
        Me.Label52.TabIndex = 137
        Me.Label52.Text = "6.1"
        Me.Label52.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Label53
        '
        Me.Label53.AutoSize = True
        Me.Label53.BackColor = System.Drawing.Color.SteelBlue
        Me.Label53.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.Label53.Location = New System.Drawing.Point(216, 25)
        Me.Label53.MaximumSize = New System.Drawing.Size(75, 20)
        Me.Label53.MinimumSize = New System.Drawing.Size(75, 20)
        Me.Label53.Name = "Label53"
        Me.Label53.Size = New System.Drawing.Size(75, 20)
        Me.Label53.TabIndex = 136
        Me.Label53.Text = "Per. 1"
        Me.Label53.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Label54
        '
        Me.Label54.AutoSize = True
        Me.Label54.BackColor = System.Drawing.Color.SteelBlue
        Me.Label54.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.Label54.Location = New System.Drawing.Point(6, 56)
        Me.Label54.MaximumSize = New System.Drawing.Size(50, 20)
        Me.Label54.MinimumSize = New System.Drawing.Size(50, 20)
        Me.Label54.Name = "Label54"
        Me.Label54.Size = New System.Drawing.Size(50, 20)
        Me.Label54.TabIndex = 135
        Me.Label54.Text = "3.1A"
        Me.Label54.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Label57
        '
        Me.Label57.AutoSize = True
        Me.Label57.BackColor = System.Drawing.Color.SteelBlue
        Me.Label57.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.Label57.Location = New System.Drawing.Point(6, 25)
        Me.Label57.MaximumSize = New System.Drawing.Size(50, 20)
        Me.Label57.MinimumSize = New System.Drawing.Size(50, 20)
        Me.Label57.Name = "Label57"
        Me.Label57.Size = New System.Drawing.Size(50, 20)
        Me.Label57.TabIndex = 132
        Me.Label57.Text = "Tarifas"
        Me.Label57.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Label22
        '
        Me.Label22.AutoSize = True
        Me.Label22.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label22.ForeColor = System.Drawing.Color.Red
        Me.Label22.Location = New System.Drawing.Point(84, 7)
        Me.Label22.Name = "Label22"
        Me.Label22.Size = New System.Drawing.Size(120, 17)
        Me.Label22.TabIndex = 102
        Me.Label22.Text = "ALTA TENSIÓN"
        '
        'Panel_11
        '
        Me.Panel_11.Controls.Add(Me.Label1)
        Me.Panel_11.Controls.Add(Me.Label2)
        Me.Panel_11.Controls.Add(Me.Label3)
        Me.Panel_11.Controls.Add(Me.Label4)
        Me.Panel_11.Controls.Add(Me.txtTarifaBaja_124)
        Me.Panel_11.Controls.Add(Me.txtTarifaBaja_123)
        Me.Panel_11.Controls.Add(Me.txtTarifaBaja_118)
        Me.Panel_11.Controls.Add(Me.txtTarifaBaja_117)
        Me.Panel_11.Controls.Add(Me.txtTarifaBaja_116)
        Me.Panel_11.Controls.Add(Me.txtTarifaBaja_115)
        Me.Panel_11.Controls.Add(Me.Label5)
        Me.Panel_11.Controls.Add(Me.Label6)
        Me.Panel_11.Controls.Add(Me.Label56)
        Me.Panel_11.Controls.Add(Me.Label58)
        Me.Panel_11.Controls.Add(Me.Label178)
        Me.Panel_11.Controls.Add(Me.Label179)
        Me.Panel_11.Controls.Add(Me.Label180)
        Me.Panel_11.Controls.Add(Me.Label181)
        Me.Panel_11.Controls.Add(Me.txtTarifaBaja_127)
        Me.Panel_11.Controls.Add(Me.txtTarifaBaja_125)
        Me.Panel_11.Controls.Add(Me.txtTarifaBaja_120)
        Me.Panel_11.Controls.Add(Me.txtTarifaBaja_119)
        Me.Panel_11.Controls.Add(Me.txtTarifaBaja_122)
        Me.Panel_11.Controls.Add(Me.txtTarifaBaja_121)
        Me.Panel_11.Controls.Add(Me.txtTarifaBaja_114)
        Me.Panel_11.Controls.Add(Me.txtTarifaBaja_113)
        Me.Panel_11.Controls.Add(Me.txtTarifaBaja_128)
        Me.Panel_11.Controls.Add(Me.txtTarifaBaja_126)
        Me.Panel_11.Controls.Add(Me.txtTarifaBaja_112)
        Me.Panel_11.Controls.Add(Me.txtTarifaBaja_111)
        Me.Panel_11.Controls.Add(Me.Label39)
        Me.Panel_11.Controls.Add(Me.Label40)
        Me.Panel_11.Controls.Add(Me.Label41)
        Me.Panel_11.Controls.Add(Me.Label38)
        Me.Panel_11.Controls.Add(Me.Label31)
        Me.Panel_11.Controls.Add(Me.Label37)
        Me.Panel_11.Controls.Add(Me.Label32)
        Me.Panel_11.Controls.Add(Me.Label30)
        Me.Panel_11.Controls.Add(Me.Label29)
        Me.Panel_11.Controls.Add(Me.Label28)
        Me.Panel_11.Controls.Add(Me.Label23)
        Me.Panel_11.Dock = System.Windows.Forms.DockStyle.Top
        Me.Panel_11.Location = New System.Drawing.Point(3, 3)
        Me.Panel_11.Name = "Panel_11"
        Me.Panel_11.Size = New System.Drawing.Size(702, 248)
        Me.Panel_11.TabIndex = 0
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.BackColor = System.Drawing.Color.SteelBlue
        Me.Label1.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.Label1.Location = New System.Drawing.Point(62, 185)
        Me.Label1.MaximumSize = New System.Drawing.Size(150, 20)
        Me.Label1.MinimumSize = New System.Drawing.Size(150, 20)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(150, 20)
        Me.Label1.TabIndex = 309
        Me.Label1.Text = "Energia (€/kWh)"
        Me.Label1.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.BackColor = System.Drawing.Color.SteelBlue
        Me.Label2.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.Label2.Location = New System.Drawing.Point(62, 165)
        Me.Label2.MaximumSize = New System.Drawing.Size(150, 20)
        Me.Label2.MinimumSize = New System.Drawing.Size(150, 20)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(150, 20)
        Me.Label2.TabIndex = 308
        Me.Label2.Text = "Potencia (€/KW/año)"
        Me.Label2.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.BackColor = System.Drawing.Color.SteelBlue
        Me.Label3.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.Label3.Location = New System.Drawing.Point(62, 145)
        Me.Label3.MaximumSize = New System.Drawing.Size(150, 20)
        InitializeComponentPart2()
        InitializeComponentPart3()
        InitializeComponentPart4()
    End Sub
End Class
