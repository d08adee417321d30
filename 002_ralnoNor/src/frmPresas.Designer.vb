Partial Class frmPresas
    Inherits System.Windows.Forms.Form

    'NOTA: el Diseñador de Windows Forms necesita el siguiente procedimiento
    'Se puede modificar usando el Diseñador de Windows Forms.  
    'No lo modifique con el editor de código.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmPresas))
        Me.GroupBox1 = New System.Windows.Forms.GroupBox
        Me.txtDatos_1 = New System.Windows.Forms.Label
        Me.txtDatos_0 = New System.Windows.Forms.Label
        Me.GroupBox3 = New System.Windows.Forms.GroupBox
        Me.TextBox1 = New System.Windows.Forms.TextBox
        Me.optDatos_3 = New System.Windows.Forms.RadioButton
        Me.optDatos_2 = New System.Windows.Forms.RadioButton
        Me.GroupBox2 = New System.Windows.Forms.GroupBox
        Me.TextBox2 = New System.Windows.Forms.TextBox
        Me.optDatos_1 = New System.Windows.Forms.RadioButton
        Me.optDatos_0 = New System.Windows.Forms.RadioButton
        Me.txtDatos_29 = New System.Windows.Forms.TextBox
        Me.Label47 = New System.Windows.Forms.Label
        Me.Label11 = New System.Windows.Forms.Label
        Me.Label12 = New System.Windows.Forms.Label
        Me.CtlBotonBouncingHover5 = New braraZo.ctlBotonBouncingHover
        Me.GroupBox7 = New System.Windows.Forms.GroupBox
        Me.txtDatos_22 = New System.Windows.Forms.Label
        Me.txtDatos_16 = New System.Windows.Forms.Label
        Me.txtDatos_21 = New System.Windows.Forms.Label
        Me.txtDatos_15 = New System.Windows.Forms.Label
        Me.lblFecha = New System.Windows.Forms.Label
        Me.CtlBotonBouncingHover6 = New braraZo.ctlBotonBouncingHover
        Me.Label22 = New System.Windows.Forms.Label
        Me.Label23 = New System.Windows.Forms.Label
        Me.Label10 = New System.Windows.Forms.Label
        Me.Label9 = New System.Windows.Forms.Label
        Me.Label39 = New System.Windows.Forms.Label
        Me.Label38 = New System.Windows.Forms.Label
        Me.Label36 = New System.Windows.Forms.Label
        Me.Label37 = New System.Windows.Forms.Label
        Me.GroupBox6 = New System.Windows.Forms.GroupBox
        Me.txtDatos_28 = New System.Windows.Forms.Label
        Me.txtDatos_24 = New System.Windows.Forms.Label
        Me.txtDatos_23 = New System.Windows.Forms.Label
        Me.txtDatos_25 = New System.Windows.Forms.Label
        Me.txtDatos_14 = New System.Windows.Forms.Label
        Me.txtDatos_13 = New System.Windows.Forms.Label
        Me.Label45 = New System.Windows.Forms.Label
        Me.Label46 = New System.Windows.Forms.Label
        Me.Label6 = New System.Windows.Forms.Label
        Me.Label8 = New System.Windows.Forms.Label
        Me.Label7 = New System.Windows.Forms.Label
        Me.Label4 = New System.Windows.Forms.Label
        Me.Label41 = New System.Windows.Forms.Label
        Me.Label32 = New System.Windows.Forms.Label
        Me.Label40 = New System.Windows.Forms.Label
        Me.Label33 = New System.Windows.Forms.Label
        Me.Label35 = New System.Windows.Forms.Label
        Me.Label34 = New System.Windows.Forms.Label
        Me.GroupBox5 = New System.Windows.Forms.GroupBox
        Me.txtDatos_12 = New System.Windows.Forms.Label
        Me.txtDatos_11 = New System.Windows.Forms.Label
        Me.txtDatos_10 = New System.Windows.Forms.Label
        Me.txtDatos_8 = New System.Windows.Forms.Label
        Me.txtDatos_9 = New System.Windows.Forms.Label
        Me.txtDatos_7 = New System.Windows.Forms.Label
        Me.Label18 = New System.Windows.Forms.Label
        Me.Label21 = New System.Windows.Forms.Label
        Me.Label20 = New System.Windows.Forms.Label
        Me.Label17 = New System.Windows.Forms.Label
        Me.Label19 = New System.Windows.Forms.Label
        Me.Label5 = New System.Windows.Forms.Label
        Me.Label29 = New System.Windows.Forms.Label
        Me.Label16 = New System.Windows.Forms.Label
        Me.Label15 = New System.Windows.Forms.Label
        Me.GroupBox4 = New System.Windows.Forms.GroupBox
        Me.txtDatos_27 = New System.Windows.Forms.Label
        Me.txtDatos_6 = New System.Windows.Forms.Label
        Me.txtDatos_26 = New System.Windows.Forms.Label
        Me.txtDatos_5 = New System.Windows.Forms.Label
        Me.Label2 = New System.Windows.Forms.Label
        Me.Label3 = New System.Windows.Forms.Label
        Me.Label1 = New System.Windows.Forms.Label
        Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
        Me.BAceptar_0 = New System.Windows.Forms.Button
        Me.BAceptar_1 = New System.Windows.Forms.Button
        Me.CtlBotonBouncingHover7 = New braraZo.ctlBotonBouncingHover
        Me.CtlBotonBouncingHover1 = New braraZo.ctlBotonBouncingHover
        Me.CtlBotonBouncingHover4 = New braraZo.ctlBotonBouncingHover
        Me.CtlBotonBouncingHover3 = New braraZo.ctlBotonBouncingHover
        Me.optBoton_1 = New braraZo.ctlBotonBouncingHover
        Me.CtlBotonBouncingHover8 = New braraZo.ctlBotonBouncingHover
        Me.bAceptar_10 = New System.Windows.Forms.Button
        Me.bAceptar_11 = New System.Windows.Forms.Button
        Me.TextBox3 = New System.Windows.Forms.TextBox
        Me.CheckBox1 = New System.Windows.Forms.CheckBox
        Me.DataGrid1 = New System.Windows.Forms.DataGrid
        Me.CheckBox2 = New System.Windows.Forms.CheckBox
        Me.CtlPanelRelleno4 = New braraZo.ctlPanelRelleno
        Me.GroupBox8 = New System.Windows.Forms.GroupBox
        Me.lblFecha_2 = New System.Windows.Forms.Label
        Me.lblFecha_1 = New System.Windows.Forms.Label
        Me.DateTimePicker2 = New System.Windows.Forms.DateTimePicker
        Me.DateTimePicker1 = New System.Windows.Forms.DateTimePicker
        Me.txtEle_1 = New System.Windows.Forms.TextBox
        Me.Label13 = New System.Windows.Forms.Label
        Me.picTitulo_1 = New System.Windows.Forms.Panel
        Me.lblTitulo_1 = New System.Windows.Forms.Label
        Me.Button1 = New System.Windows.Forms.Button
        Me.CtlBotonBouncingHover2 = New braraZo.ctlBotonBouncingHover
        Me.CtlPanelRelleno2 = New braraZo.ctlPanelRelleno
        Me.CtlPanelRelleno1 = New braraZo.ctlPanelRelleno
        Me.GroupBox9 = New System.Windows.Forms.GroupBox
        Me.optFase_2 = New System.Windows.Forms.RadioButton
        Me.optFase_1 = New System.Windows.Forms.RadioButton
        Me.optFase_0 = New System.Windows.Forms.RadioButton
        Me.Panel1 = New System.Windows.Forms.Panel
        Me.lblTitulo_2 = New System.Windows.Forms.Label
        Me.Button4 = New System.Windows.Forms.Button
        Me.optFase_3 = New System.Windows.Forms.RadioButton
        Me.optFase_4 = New System.Windows.Forms.RadioButton
        Me.GroupBox1.SuspendLayout()
        Me.GroupBox3.SuspendLayout()
        Me.GroupBox2.SuspendLayout()
        Me.GroupBox7.SuspendLayout()
        Me.GroupBox6.SuspendLayout()
        Me.GroupBox5.SuspendLayout()
        Me.GroupBox4.SuspendLayout()
        CType(Me.DataGrid1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.CtlPanelRelleno4.SuspendLayout()
        Me.GroupBox8.SuspendLayout()
        Me.picTitulo_1.SuspendLayout()
        Me.CtlPanelRelleno2.SuspendLayout()
        Me.CtlPanelRelleno1.SuspendLayout()
        Me.GroupBox9.SuspendLayout()
        Me.Panel1.SuspendLayout()
        Me.SuspendLayout()
        'GroupBox1
        Me.GroupBox1.Controls.Add(Me.txtDatos_1)
        Me.GroupBox1.Controls.Add(Me.txtDatos_0)
        Me.GroupBox1.Controls.Add(Me.GroupBox3)
        Me.GroupBox1.Controls.Add(Me.GroupBox2)
        Me.GroupBox1.Controls.Add(Me.txtDatos_29)
        Me.GroupBox1.Controls.Add(Me.Label47)
        Me.GroupBox1.Controls.Add(Me.Label11)
        Me.GroupBox1.Controls.Add(Me.Label12)
        Me.GroupBox1.Controls.Add(Me.CtlBotonBouncingHover5)
        Me.GroupBox1.Controls.Add(Me.GroupBox7)
        Me.GroupBox1.Controls.Add(Me.GroupBox6)
        Me.GroupBox1.Controls.Add(Me.GroupBox5)
        Me.GroupBox1.Controls.Add(Me.GroupBox4)
        Me.GroupBox1.Location = New System.Drawing.Point(218, 0)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(385, 461)
        Me.GroupBox1.TabIndex = 7
        Me.GroupBox1.TabStop = False
        Me.GroupBox1.Text = "Datos de la presa"
        'txtDatos_1
        Me.txtDatos_1.BackColor = System.Drawing.SystemColors.Window
        Me.txtDatos_1.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.txtDatos_1.Location = New System.Drawing.Point(199, 20)
        Me.txtDatos_1.Name = "txtDatos_1"
        Me.txtDatos_1.Size = New System.Drawing.Size(45, 16)
        Me.txtDatos_1.TabIndex = 149
        Me.txtDatos_1.Text = "7045"
        Me.txtDatos_1.TextAlign = System.Drawing.ContentAlignment.TopCenter
        Me.txtDatos_1.Visible = False
        'txtDatos_0
        Me.txtDatos_0.BackColor = System.Drawing.SystemColors.Window
        Me.txtDatos_0.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.txtDatos_0.Location = New System.Drawing.Point(37, 20)
        Me.txtDatos_0.Name = "txtDatos_0"
        Me.txtDatos_0.Size = New System.Drawing.Size(88, 16)
        Me.txtDatos_0.TabIndex = 148
        Me.txtDatos_0.Text = "704503301110"
        Me.txtDatos_0.TextAlign = System.Drawing.ContentAlignment.TopCenter
        Me.txtDatos_0.Visible = False
        'GroupBox3
        Me.GroupBox3.Controls.Add(Me.TextBox1)
        Me.GroupBox3.Controls.Add(Me.optDatos_3)
        Me.GroupBox3.Controls.Add(Me.optDatos_2)
        Me.GroupBox3.Location = New System.Drawing.Point(220, 349)
        Me.GroupBox3.Name = "GroupBox3"
        Me.GroupBox3.Size = New System.Drawing.Size(128, 36)
        Me.GroupBox3.TabIndex = 136
        Me.GroupBox3.TabStop = False
        Me.GroupBox3.Text = "Restricción Alto/2"
        'TextBox1
        Me.TextBox1.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.TextBox1.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TextBox1.Location = New System.Drawing.Point(83, 12)
        Me.TextBox1.Name = "TextBox1"
        Me.TextBox1.Size = New System.Drawing.Size(39, 20)
        Me.TextBox1.TabIndex = 84
        Me.TextBox1.Text = "8.888'88"
        Me.TextBox1.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        'optDatos_3
        Me.optDatos_3.Location = New System.Drawing.Point(42, 15)
        Me.optDatos_3.Name = "optDatos_3"
        Me.optDatos_3.Size = New System.Drawing.Size(39, 16)
        Me.optDatos_3.TabIndex = 1
        Me.optDatos_3.Text = "No"
        'optDatos_2
        Me.optDatos_2.Location = New System.Drawing.Point(6, 15)
        Me.optDatos_2.Name = "optDatos_2"
        Me.optDatos_2.Size = New System.Drawing.Size(40, 16)
        Me.optDatos_2.TabIndex = 0
        Me.optDatos_2.Text = "Sí"
        'GroupBox2
        Me.GroupBox2.Controls.Add(Me.TextBox2)
        Me.GroupBox2.Controls.Add(Me.optDatos_1)
        Me.GroupBox2.Controls.Add(Me.optDatos_0)
        Me.GroupBox2.Location = New System.Drawing.Point(37, 349)
        Me.GroupBox2.Name = "GroupBox2"
        Me.GroupBox2.Size = New System.Drawing.Size(128, 36)
        Me.GroupBox2.TabIndex = 135
        Me.GroupBox2.TabStop = False
        Me.GroupBox2.Text = "Restricción Ancho^2"
        'TextBox2
        Me.TextBox2.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.TextBox2.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TextBox2.Location = New System.Drawing.Point(84, 12)
        Me.TextBox2.Name = "TextBox2"
        Me.TextBox2.Size = New System.Drawing.Size(39, 20)
        Me.TextBox2.TabIndex = 85
        Me.TextBox2.Text = "8.888'88"
        Me.TextBox2.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        'optDatos_1
        Me.optDatos_1.Location = New System.Drawing.Point(45, 15)
        Me.optDatos_1.Name = "optDatos_1"
        Me.optDatos_1.Size = New System.Drawing.Size(39, 16)
        Me.optDatos_1.TabIndex = 1
        Me.optDatos_1.Text = "No"
        'optDatos_0
        Me.optDatos_0.Location = New System.Drawing.Point(7, 15)
        Me.optDatos_0.Name = "optDatos_0"
        Me.optDatos_0.Size = New System.Drawing.Size(40, 16)
        Me.optDatos_0.TabIndex = 0
        Me.optDatos_0.Text = "Sí"
        'txtDatos_29
        Me.txtDatos_29.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.txtDatos_29.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtDatos_29.Location = New System.Drawing.Point(14, 402)
        Me.txtDatos_29.Multiline = True
        Me.txtDatos_29.Name = "txtDatos_29"
        Me.txtDatos_29.Size = New System.Drawing.Size(356, 50)
        Me.txtDatos_29.TabIndex = 146
        'Label47
        Me.Label47.AutoSize = True
        Me.Label47.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label47.Location = New System.Drawing.Point(14, 388)
        Me.Label47.Name = "Label47"
        Me.Label47.Size = New System.Drawing.Size(91, 13)
        Me.Label47.TabIndex = 147
        Me.Label47.Text = "Observaciones"
        Me.Label47.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        'Label11
        Me.Label11.AutoSize = True
        Me.Label11.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label11.Location = New System.Drawing.Point(6, 21)
        Me.Label11.Name = "Label11"
        Me.Label11.Size = New System.Drawing.Size(31, 13)
        Me.Label11.TabIndex = 145
        Me.Label11.Text = "Item"
        Me.Label11.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.Label11.Visible = False
        'Label12
        Me.Label12.AutoSize = True
        Me.Label12.BackColor = System.Drawing.SystemColors.Control
        Me.Label12.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label12.Location = New System.Drawing.Point(143, 20)
        Me.Label12.Name = "Label12"
        Me.Label12.Size = New System.Drawing.Size(50, 13)
        Me.Label12.TabIndex = 143
        Me.Label12.Text = "Cuenca"
        Me.Label12.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.Label12.Visible = False
        'CtlBotonBouncingHover5
        Me.CtlBotonBouncingHover5.AlternativeGroup = Nothing
        Me.CtlBotonBouncingHover5.BackColor1 = System.Drawing.SystemColors.Info
        Me.CtlBotonBouncingHover5.BackColor2 = System.Drawing.SystemColors.Control
        Me.CtlBotonBouncingHover5.BorderHoverColor = System.Drawing.SystemColors.Highlight
        Me.CtlBotonBouncingHover5.BorderNormalColor = System.Drawing.SystemColors.ControlDark
        Me.CtlBotonBouncingHover5.ButtonType = braraZo.ctlBotonBouncingHover.BouncingHoverButtonType.Normal
        Me.CtlBotonBouncingHover5.ClickColor1 = System.Drawing.SystemColors.Highlight
        Me.CtlBotonBouncingHover5.ClickColor2 = System.Drawing.SystemColors.Window
        Me.CtlBotonBouncingHover5.FlatStyle = braraZo.ctlBotonBouncingHover.FltStyle.BouncingHover
        Me.CtlBotonBouncingHover5.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CtlBotonBouncingHover5.HoverColor1 = System.Drawing.SystemColors.Window
        Me.CtlBotonBouncingHover5.HoverColor2 = System.Drawing.SystemColors.Highlight
        Me.CtlBotonBouncingHover5.HoverForeColor = System.Drawing.SystemColors.ControlText
        Me.CtlBotonBouncingHover5.Location = New System.Drawing.Point(359, 7)
        Me.CtlBotonBouncingHover5.Name = "CtlBotonBouncingHover5"
        Me.CtlBotonBouncingHover5.Relleno = funGDI.funRelleno.tipoGradiente.DesdeCentro
        Me.CtlBotonBouncingHover5.SelectedColor1 = System.Drawing.Color.Khaki
        Me.CtlBotonBouncingHover5.SelectedColor2 = System.Drawing.Color.DarkGoldenrod
        Me.CtlBotonBouncingHover5.SelectedForeColor = System.Drawing.SystemColors.ControlText
        Me.CtlBotonBouncingHover5.SelectedHoverColor1 = System.Drawing.Color.DarkGoldenrod
        Me.CtlBotonBouncingHover5.SelectedHoverColor2 = System.Drawing.Color.Khaki
        Me.CtlBotonBouncingHover5.SelectedText = Nothing
        Me.CtlBotonBouncingHover5.Size = New System.Drawing.Size(22, 21)
        Me.CtlBotonBouncingHover5.TabIndex = 141
        Me.CtlBotonBouncingHover5.Text = "P"
        Me.ToolTip1.SetToolTip(Me.CtlBotonBouncingHover5, "Pasar datos al Portapapeles")
        Me.CtlBotonBouncingHover5.UseVisualStyleBackColor = True
        'GroupBox7
        Me.GroupBox7.Controls.Add(Me.txtDatos_22)
        Me.GroupBox7.Controls.Add(Me.txtDatos_16)
        Me.GroupBox7.Controls.Add(Me.txtDatos_21)
        Me.GroupBox7.Controls.Add(Me.txtDatos_15)
        Me.GroupBox7.Controls.Add(Me.lblFecha)
        Me.GroupBox7.Controls.Add(Me.CtlBotonBouncingHover6)
        Me.GroupBox7.Controls.Add(Me.Label22)
        Me.GroupBox7.Controls.Add(Me.Label23)
        Me.GroupBox7.Controls.Add(Me.Label10)
        Me.GroupBox7.Controls.Add(Me.Label9)
        Me.GroupBox7.Controls.Add(Me.Label39)
        Me.GroupBox7.Controls.Add(Me.Label38)
        Me.GroupBox7.Controls.Add(Me.Label36)
        Me.GroupBox7.Controls.Add(Me.Label37)
        Me.GroupBox7.Location = New System.Drawing.Point(184, 187)
        Me.GroupBox7.Name = "GroupBox7"
        Me.GroupBox7.Size = New System.Drawing.Size(198, 158)
        Me.GroupBox7.TabIndex = 140
        Me.GroupBox7.TabStop = False
        Me.GroupBox7.Text = "Cuenca"
        'txtDatos_22
        Me.txtDatos_22.BackColor = System.Drawing.SystemColors.Window
        Me.txtDatos_22.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.txtDatos_22.Location = New System.Drawing.Point(83, 128)
        Me.txtDatos_22.Name = "txtDatos_22"
        Me.txtDatos_22.Size = New System.Drawing.Size(85, 16)
        Me.txtDatos_22.TabIndex = 156
        Me.txtDatos_22.Text = "888.888"
        Me.txtDatos_22.TextAlign = System.Drawing.ContentAlignment.TopCenter
        'txtDatos_16
        Me.txtDatos_16.BackColor = System.Drawing.SystemColors.Window
        Me.txtDatos_16.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.txtDatos_16.Location = New System.Drawing.Point(83, 97)
        Me.txtDatos_16.Name = "txtDatos_16"
        Me.txtDatos_16.Size = New System.Drawing.Size(85, 16)
        Me.txtDatos_16.TabIndex = 155
        Me.txtDatos_16.Text = "888.888"
        Me.txtDatos_16.TextAlign = System.Drawing.ContentAlignment.TopCenter
        'txtDatos_21
        Me.txtDatos_21.BackColor = System.Drawing.SystemColors.Window
        Me.txtDatos_21.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.txtDatos_21.Location = New System.Drawing.Point(83, 69)
        Me.txtDatos_21.Name = "txtDatos_21"
        Me.txtDatos_21.Size = New System.Drawing.Size(85, 16)
        Me.txtDatos_21.TabIndex = 154
        Me.txtDatos_21.Text = "888.888"
        Me.txtDatos_21.TextAlign = System.Drawing.ContentAlignment.TopCenter
        'txtDatos_15
        Me.txtDatos_15.BackColor = System.Drawing.SystemColors.Window
        Me.txtDatos_15.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.txtDatos_15.Location = New System.Drawing.Point(70, 20)
        Me.txtDatos_15.Name = "txtDatos_15"
        Me.txtDatos_15.Size = New System.Drawing.Size(72, 16)
        Me.txtDatos_15.TabIndex = 153
        Me.txtDatos_15.Text = "888.888"
        Me.txtDatos_15.TextAlign = System.Drawing.ContentAlignment.TopCenter
        'lblFecha
        Me.lblFecha.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblFecha.Location = New System.Drawing.Point(5, 46)
        Me.lblFecha.Name = "lblFecha"
        Me.lblFecha.Size = New System.Drawing.Size(182, 13)
        Me.lblFecha.TabIndex = 144
        Me.lblFecha.Text = "De 1/10/1999 a 30/9/2000"
        Me.lblFecha.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        'CtlBotonBouncingHover6
        Me.CtlBotonBouncingHover6.AlternativeGroup = Nothing
        Me.CtlBotonBouncingHover6.BackColor1 = System.Drawing.SystemColors.Info
        Me.CtlBotonBouncingHover6.BackColor2 = System.Drawing.SystemColors.Control
        Me.CtlBotonBouncingHover6.BorderHoverColor = System.Drawing.SystemColors.Highlight
        Me.CtlBotonBouncingHover6.BorderNormalColor = System.Drawing.SystemColors.ControlDark
        Me.CtlBotonBouncingHover6.ButtonType = braraZo.ctlBotonBouncingHover.BouncingHoverButtonType.Normal
        Me.CtlBotonBouncingHover6.ClickColor1 = System.Drawing.SystemColors.Highlight
        Me.CtlBotonBouncingHover6.ClickColor2 = System.Drawing.SystemColors.Window
        Me.CtlBotonBouncingHover6.FlatStyle = braraZo.ctlBotonBouncingHover.FltStyle.BouncingHover
        Me.CtlBotonBouncingHover6.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CtlBotonBouncingHover6.HoverColor1 = System.Drawing.SystemColors.Window
        Me.CtlBotonBouncingHover6.HoverColor2 = System.Drawing.SystemColors.Highlight
        Me.CtlBotonBouncingHover6.HoverForeColor = System.Drawing.SystemColors.ControlText
        Me.CtlBotonBouncingHover6.Location = New System.Drawing.Point(173, 7)
        Me.CtlBotonBouncingHover6.Name = "CtlBotonBouncingHover6"
        Me.CtlBotonBouncingHover6.Relleno = funGDI.funRelleno.tipoGradiente.DesdeCentro
        Me.CtlBotonBouncingHover6.SelectedColor1 = System.Drawing.Color.Khaki
        Me.CtlBotonBouncingHover6.SelectedColor2 = System.Drawing.Color.DarkGoldenrod
        Me.CtlBotonBouncingHover6.SelectedForeColor = System.Drawing.SystemColors.ControlText
        Me.CtlBotonBouncingHover6.SelectedHoverColor1 = System.Drawing.Color.DarkGoldenrod
        Me.CtlBotonBouncingHover6.SelectedHoverColor2 = System.Drawing.Color.Khaki
        Me.CtlBotonBouncingHover6.SelectedText = Nothing
        Me.CtlBotonBouncingHover6.Size = New System.Drawing.Size(22, 21)
        Me.CtlBotonBouncingHover6.TabIndex = 142
        Me.CtlBotonBouncingHover6.Text = "C"
        Me.ToolTip1.SetToolTip(Me.CtlBotonBouncingHover6, "Cálculo de Cuenca y...")
        Me.CtlBotonBouncingHover6.UseVisualStyleBackColor = True
        'Label22
        Me.Label22.AutoSize = True
        Me.Label22.BackColor = System.Drawing.Color.Transparent
        Me.Label22.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label22.Location = New System.Drawing.Point(141, 21)
        Me.Label22.Name = "Label22"
        Me.Label22.Size = New System.Drawing.Size(30, 13)
        Me.Label22.TabIndex = 119
        Me.Label22.Text = "km2"
        Me.Label22.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        'Label23
        Me.Label23.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label23.Location = New System.Drawing.Point(5, 15)
        Me.Label23.Name = "Label23"
        Me.Label23.Size = New System.Drawing.Size(64, 26)
        Me.Label23.TabIndex = 118
        Me.Label23.Text = "Cuenca vertiente"
        Me.Label23.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        'Label10
        Me.Label10.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label10.Location = New System.Drawing.Point(4, 94)
        Me.Label10.Name = "Label10"
        Me.Label10.Size = New System.Drawing.Size(68, 26)
        Me.Label10.TabIndex = 121
        Me.Label10.Text = "Aportación anual"
        Me.Label10.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        'Label9
        Me.Label9.AutoSize = True
        Me.Label9.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label9.Location = New System.Drawing.Point(168, 98)
        Me.Label9.Name = "Label9"
        Me.Label9.Size = New System.Drawing.Size(23, 13)
        Me.Label9.TabIndex = 122
        Me.Label9.Text = "m3"
        Me.Label9.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        'Label39
        Me.Label39.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label39.Location = New System.Drawing.Point(4, 63)
        Me.Label39.Name = "Label39"
        Me.Label39.Size = New System.Drawing.Size(88, 26)
        Me.Label39.TabIndex = 124
        Me.Label39.Text = "Precipitación media anual"
        Me.Label39.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        'Label38
        Me.Label38.AutoSize = True
        Me.Label38.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label38.Location = New System.Drawing.Point(168, 70)
        Me.Label38.Name = "Label38"
        Me.Label38.Size = New System.Drawing.Size(23, 13)
        Me.Label38.TabIndex = 125
        Me.Label38.Text = "m3"
        Me.Label38.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        'Label36
        Me.Label36.AutoSize = True
        Me.Label36.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label36.Location = New System.Drawing.Point(167, 130)
        Me.Label36.Name = "Label36"
        Me.Label36.Size = New System.Drawing.Size(16, 13)
        Me.Label36.TabIndex = 128
        Me.Label36.Text = "%"
        Me.Label36.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        'Label37
        Me.Label37.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label37.Location = New System.Drawing.Point(5, 122)
        Me.Label37.Name = "Label37"
        Me.Label37.Size = New System.Drawing.Size(88, 26)
        Me.Label37.TabIndex = 127
        Me.Label37.Text = "Coeficiente escorrentía"
        Me.Label37.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        'GroupBox6
        Me.GroupBox6.Controls.Add(Me.txtDatos_28)
        Me.GroupBox6.Controls.Add(Me.txtDatos_24)
        Me.GroupBox6.Controls.Add(Me.txtDatos_23)
        Me.GroupBox6.Controls.Add(Me.txtDatos_25)
        Me.GroupBox6.Controls.Add(Me.txtDatos_14)
        Me.GroupBox6.Controls.Add(Me.txtDatos_13)
        Me.GroupBox6.Controls.Add(Me.Label45)
        Me.GroupBox6.Controls.Add(Me.Label46)
        Me.GroupBox6.Controls.Add(Me.Label6)
        Me.GroupBox6.Controls.Add(Me.Label8)
        Me.GroupBox6.Controls.Add(Me.Label7)
        Me.GroupBox6.Controls.Add(Me.Label4)
        Me.GroupBox6.Controls.Add(Me.Label41)
        Me.GroupBox6.Controls.Add(Me.Label32)
        Me.GroupBox6.Controls.Add(Me.Label40)
        Me.GroupBox6.Controls.Add(Me.Label33)
        Me.GroupBox6.Controls.Add(Me.Label35)
        Me.GroupBox6.Controls.Add(Me.Label34)
        Me.GroupBox6.Location = New System.Drawing.Point(3, 134)
        Me.GroupBox6.Name = "GroupBox6"
        Me.GroupBox6.Size = New System.Drawing.Size(180, 211)
        Me.GroupBox6.TabIndex = 139
        Me.GroupBox6.TabStop = False
        Me.GroupBox6.Text = "Embalse"
        'txtDatos_28
        Me.txtDatos_28.BackColor = System.Drawing.SystemColors.Window
        Me.txtDatos_28.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.txtDatos_28.Location = New System.Drawing.Point(69, 184)
        Me.txtDatos_28.Name = "txtDatos_28"
        Me.txtDatos_28.Size = New System.Drawing.Size(72, 16)
        Me.txtDatos_28.TabIndex = 158
        Me.txtDatos_28.Text = "888.888"
        Me.txtDatos_28.TextAlign = System.Drawing.ContentAlignment.TopCenter
        'txtDatos_24
        Me.txtDatos_24.BackColor = System.Drawing.SystemColors.Window
        Me.txtDatos_24.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.txtDatos_24.Location = New System.Drawing.Point(69, 152)
        Me.txtDatos_24.Name = "txtDatos_24"
        Me.txtDatos_24.Size = New System.Drawing.Size(72, 16)
        Me.txtDatos_24.TabIndex = 157
        Me.txtDatos_24.Text = "888.888"
        Me.txtDatos_24.TextAlign = System.Drawing.ContentAlignment.TopCenter
        'txtDatos_23
        Me.txtDatos_23.BackColor = System.Drawing.SystemColors.Window
        Me.txtDatos_23.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.txtDatos_23.Location = New System.Drawing.Point(69, 118)
        Me.txtDatos_23.Name = "txtDatos_23"
        Me.txtDatos_23.Size = New System.Drawing.Size(72, 16)
        Me.txtDatos_23.TabIndex = 156
        Me.txtDatos_23.Text = "888.888"
        Me.txtDatos_23.TextAlign = System.Drawing.ContentAlignment.TopCenter
        'txtDatos_25
        Me.txtDatos_25.BackColor = System.Drawing.SystemColors.Window
        Me.txtDatos_25.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.txtDatos_25.Location = New System.Drawing.Point(69, 81)
        Me.txtDatos_25.Name = "txtDatos_25"
        Me.txtDatos_25.Size = New System.Drawing.Size(72, 16)
        Me.txtDatos_25.TabIndex = 155
        Me.txtDatos_25.Text = "888.888"
        Me.txtDatos_25.TextAlign = System.Drawing.ContentAlignment.TopCenter
        'txtDatos_14
        Me.txtDatos_14.BackColor = System.Drawing.SystemColors.Window
        Me.txtDatos_14.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.txtDatos_14.Location = New System.Drawing.Point(69, 48)
        Me.txtDatos_14.Name = "txtDatos_14"
        Me.txtDatos_14.Size = New System.Drawing.Size(72, 16)
        Me.txtDatos_14.TabIndex = 154
        Me.txtDatos_14.Text = "888.888"
        Me.txtDatos_14.TextAlign = System.Drawing.ContentAlignment.TopCenter
        'txtDatos_13
        Me.txtDatos_13.BackColor = System.Drawing.SystemColors.Window
        Me.txtDatos_13.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.txtDatos_13.Location = New System.Drawing.Point(69, 17)
        Me.txtDatos_13.Name = "txtDatos_13"
        Me.txtDatos_13.Size = New System.Drawing.Size(72, 16)
        Me.txtDatos_13.TabIndex = 153
        Me.txtDatos_13.Text = "888.888"
        Me.txtDatos_13.TextAlign = System.Drawing.ContentAlignment.TopCenter
        'Label45
        Me.Label45.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label45.Location = New System.Drawing.Point(140, 179)
        Me.Label45.Name = "Label45"
        Me.Label45.Size = New System.Drawing.Size(36, 24)
        Me.Label45.TabIndex = 137
        Me.Label45.Text = "€/m3"
        Me.Label45.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        'Label46
        Me.Label46.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label46.Location = New System.Drawing.Point(6, 178)
        Me.Label46.Name = "Label46"
        Me.Label46.Size = New System.Drawing.Size(66, 26)
        Me.Label46.TabIndex = 136
        Me.Label46.Text = "Coste estimado"
        Me.Label46.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        'Label6
        Me.Label6.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label6.Location = New System.Drawing.Point(6, 47)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(56, 26)
        Me.Label6.TabIndex = 115
        Me.Label6.Text = "Vol. Embalse"
        Me.Label6.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        'Label8
        Me.Label8.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label8.Location = New System.Drawing.Point(6, 16)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(56, 26)
        Me.Label8.TabIndex = 112
        Me.Label8.Text = "Sup. Embalse"
        Me.Label8.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        'Label7
        Me.Label7.AutoSize = True
        Me.Label7.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label7.Location = New System.Drawing.Point(140, 18)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(30, 13)
        Me.Label7.TabIndex = 113
        Me.Label7.Text = "km2"
        Me.Label7.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        'Label4
        Me.Label4.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label4.Location = New System.Drawing.Point(140, 49)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(24, 24)
        Me.Label4.TabIndex = 116
        Me.Label4.Text = "m3."
        Me.Label4.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        'Label41
        Me.Label41.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label41.Location = New System.Drawing.Point(6, 77)
        Me.Label41.Name = "Label41"
        Me.Label41.Size = New System.Drawing.Size(56, 26)
        Me.Label41.TabIndex = 107
        Me.Label41.Text = "Altura media"
        Me.Label41.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        'Label32
        Me.Label32.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label32.Location = New System.Drawing.Point(140, 148)
        Me.Label32.Name = "Label32"
        Me.Label32.Size = New System.Drawing.Size(24, 24)
        Me.Label32.TabIndex = 134
        Me.Label32.Text = "%"
        Me.Label32.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        'Label40
        Me.Label40.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label40.Location = New System.Drawing.Point(140, 76)
        Me.Label40.Name = "Label40"
        Me.Label40.Size = New System.Drawing.Size(24, 24)
        Me.Label40.TabIndex = 108
        Me.Label40.Text = "m"
        Me.Label40.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        'Label33
        Me.Label33.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label33.Location = New System.Drawing.Point(6, 149)
        Me.Label33.Name = "Label33"
        Me.Label33.Size = New System.Drawing.Size(72, 26)
        Me.Label33.TabIndex = 133
        Me.Label33.Text = "Suelos utilizables"
        Me.Label33.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        'Label35
        Me.Label35.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label35.Location = New System.Drawing.Point(6, 105)
        Me.Label35.Name = "Label35"
        Me.Label35.Size = New System.Drawing.Size(72, 43)
        Me.Label35.TabIndex = 130
        Me.Label35.Text = "Superficie poco permeable"
        Me.Label35.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        'Label34
        Me.Label34.AutoSize = True
        Me.Label34.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label34.Location = New System.Drawing.Point(140, 119)
        Me.Label34.Name = "Label34"
        Me.Label34.Size = New System.Drawing.Size(16, 13)
        Me.Label34.TabIndex = 131
        Me.Label34.Text = "%"
        Me.Label34.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        'GroupBox5
        Me.GroupBox5.Controls.Add(Me.txtDatos_12)
        Me.GroupBox5.Controls.Add(Me.txtDatos_11)
        Me.GroupBox5.Controls.Add(Me.txtDatos_10)
        Me.GroupBox5.Controls.Add(Me.txtDatos_8)
        Me.GroupBox5.Controls.Add(Me.txtDatos_9)
        Me.GroupBox5.Controls.Add(Me.txtDatos_7)
        Me.GroupBox5.Controls.Add(Me.Label18)
        Me.GroupBox5.Controls.Add(Me.Label21)
        Me.GroupBox5.Controls.Add(Me.Label20)
        Me.GroupBox5.Controls.Add(Me.Label17)
        Me.GroupBox5.Controls.Add(Me.Label19)
        Me.GroupBox5.Controls.Add(Me.Label5)
        Me.GroupBox5.Controls.Add(Me.Label29)
        Me.GroupBox5.Controls.Add(Me.Label16)
        Me.GroupBox5.Controls.Add(Me.Label15)
        Me.GroupBox5.Location = New System.Drawing.Point(184, 40)
        Me.GroupBox5.Name = "GroupBox5"
        Me.GroupBox5.Size = New System.Drawing.Size(198, 147)
        Me.GroupBox5.TabIndex = 138
        Me.GroupBox5.TabStop = False
        Me.GroupBox5.Text = "Cerrada"
        'txtDatos_12
        Me.txtDatos_12.BackColor = System.Drawing.SystemColors.Window
        Me.txtDatos_12.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.txtDatos_12.Location = New System.Drawing.Point(89, 122)
        Me.txtDatos_12.Name = "txtDatos_12"
        Me.txtDatos_12.Size = New System.Drawing.Size(60, 16)
        Me.txtDatos_12.TabIndex = 159
        Me.txtDatos_12.Text = "888.888"
        Me.txtDatos_12.TextAlign = System.Drawing.ContentAlignment.TopCenter
        'txtDatos_11
        Me.txtDatos_11.BackColor = System.Drawing.SystemColors.Window
        Me.txtDatos_11.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.txtDatos_11.Location = New System.Drawing.Point(89, 100)
        Me.txtDatos_11.Name = "txtDatos_11"
        Me.txtDatos_11.Size = New System.Drawing.Size(60, 16)
        Me.txtDatos_11.TabIndex = 158
        Me.txtDatos_11.Text = "888.888"
        Me.txtDatos_11.TextAlign = System.Drawing.ContentAlignment.TopCenter
        'txtDatos_10
        Me.txtDatos_10.BackColor = System.Drawing.SystemColors.Window
        Me.txtDatos_10.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.txtDatos_10.Location = New System.Drawing.Point(127, 67)
        Me.txtDatos_10.Name = "txtDatos_10"
        Me.txtDatos_10.Size = New System.Drawing.Size(65, 16)
        Me.txtDatos_10.TabIndex = 157
        Me.txtDatos_10.Text = "8.888.888"
        Me.txtDatos_10.TextAlign = System.Drawing.ContentAlignment.TopCenter
        'txtDatos_8
        Me.txtDatos_8.BackColor = System.Drawing.SystemColors.Window
        Me.txtDatos_8.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.txtDatos_8.Location = New System.Drawing.Point(127, 45)
        Me.txtDatos_8.Name = "txtDatos_8"
        Me.txtDatos_8.Size = New System.Drawing.Size(65, 16)
        Me.txtDatos_8.TabIndex = 155
        Me.txtDatos_8.Text = "8.888.888"
        Me.txtDatos_8.TextAlign = System.Drawing.ContentAlignment.TopCenter
        'txtDatos_9
        Me.txtDatos_9.BackColor = System.Drawing.SystemColors.Window
        Me.txtDatos_9.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.txtDatos_9.Location = New System.Drawing.Point(63, 67)
        Me.txtDatos_9.Name = "txtDatos_9"
        Me.txtDatos_9.Size = New System.Drawing.Size(60, 16)
        Me.txtDatos_9.TabIndex = 156
        Me.txtDatos_9.Text = "888.888"
        Me.txtDatos_9.TextAlign = System.Drawing.ContentAlignment.TopCenter
        'txtDatos_7
        Me.txtDatos_7.BackColor = System.Drawing.SystemColors.Window
        Me.txtDatos_7.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.txtDatos_7.Location = New System.Drawing.Point(63, 45)
        Me.txtDatos_7.Name = "txtDatos_7"
        Me.txtDatos_7.Size = New System.Drawing.Size(60, 16)
        Me.txtDatos_7.TabIndex = 154
        Me.txtDatos_7.Text = "888.888"
        Me.txtDatos_7.TextAlign = System.Drawing.ContentAlignment.TopCenter
        'Label18
        Me.Label18.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label18.Location = New System.Drawing.Point(64, 9)
        Me.Label18.Name = "Label18"
        Me.Label18.Size = New System.Drawing.Size(129, 16)
        Me.Label18.TabIndex = 98
        Me.Label18.Text = "Coordenadas UTM"
        Me.Label18.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        'Label21
        Me.Label21.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label21.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.Label21.Location = New System.Drawing.Point(4, 65)
        Me.Label21.Name = "Label21"
        Me.Label21.Size = New System.Drawing.Size(58, 26)
        Me.Label21.TabIndex = 105
        Me.Label21.Text = "Hastial izquierdo"
        Me.Label21.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        'Label20
        Me.Label20.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label20.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.Label20.Location = New System.Drawing.Point(5, 37)
        Me.Label20.Name = "Label20"
        Me.Label20.Size = New System.Drawing.Size(56, 26)
        Me.Label20.TabIndex = 102
        Me.Label20.Text = "Hastial derecho"
        Me.Label20.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        'Label17
        Me.Label17.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label17.Location = New System.Drawing.Point(155, 21)
        Me.Label17.Name = "Label17"
        Me.Label17.Size = New System.Drawing.Size(16, 24)
        Me.Label17.TabIndex = 100
        Me.Label17.Text = "Y"
        Me.Label17.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        'Label19
        Me.Label19.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label19.Location = New System.Drawing.Point(90, 21)
        Me.Label19.Name = "Label19"
        Me.Label19.Size = New System.Drawing.Size(16, 24)
        Me.Label19.TabIndex = 97
        Me.Label19.Text = "X"
        Me.Label19.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        'Label5
        Me.Label5.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label5.Location = New System.Drawing.Point(24, 95)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(56, 24)
        Me.Label5.TabIndex = 92
        Me.Label5.Text = "Ancho"
        Me.Label5.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        'Label29
        Me.Label29.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label29.Location = New System.Drawing.Point(157, 94)
        Me.Label29.Name = "Label29"
        Me.Label29.Size = New System.Drawing.Size(24, 24)
        Me.Label29.TabIndex = 93
        Me.Label29.Text = "m"
        Me.Label29.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        'Label16
        Me.Label16.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label16.Location = New System.Drawing.Point(24, 119)
        Me.Label16.Name = "Label16"
        Me.Label16.Size = New System.Drawing.Size(56, 24)
        Me.Label16.TabIndex = 95
        Me.Label16.Text = "Alto"
        Me.Label16.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        'Label15
        Me.Label15.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label15.Location = New System.Drawing.Point(157, 118)
        Me.Label15.Name = "Label15"
        Me.Label15.Size = New System.Drawing.Size(24, 24)
        Me.Label15.TabIndex = 96
        Me.Label15.Text = "m"
        Me.Label15.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        'GroupBox4
        Me.GroupBox4.BackColor = System.Drawing.SystemColors.Control
        Me.GroupBox4.Controls.Add(Me.txtDatos_27)
        Me.GroupBox4.Controls.Add(Me.txtDatos_6)
        Me.GroupBox4.Controls.Add(Me.txtDatos_26)
        Me.GroupBox4.Controls.Add(Me.txtDatos_5)
        Me.GroupBox4.Controls.Add(Me.Label2)
        Me.GroupBox4.Controls.Add(Me.Label3)
        Me.GroupBox4.Controls.Add(Me.Label1)
        Me.GroupBox4.Location = New System.Drawing.Point(3, 40)
        Me.GroupBox4.Name = "GroupBox4"
        Me.GroupBox4.Size = New System.Drawing.Size(180, 89)
        Me.GroupBox4.TabIndex = 137
        Me.GroupBox4.TabStop = False
        'txtDatos_27
        Me.txtDatos_27.BackColor = System.Drawing.SystemColors.Window
        Me.txtDatos_27.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.txtDatos_27.Location = New System.Drawing.Point(93, 63)
        Me.txtDatos_27.Name = "txtDatos_27"
        Me.txtDatos_27.Size = New System.Drawing.Size(75, 16)
        Me.txtDatos_27.TabIndex = 153
        Me.txtDatos_27.Text = "8.888.888"
        Me.txtDatos_27.TextAlign = System.Drawing.ContentAlignment.TopCenter
        'txtDatos_6
        Me.txtDatos_6.BackColor = System.Drawing.SystemColors.Window
        Me.txtDatos_6.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.txtDatos_6.Location = New System.Drawing.Point(93, 42)
        Me.txtDatos_6.Name = "txtDatos_6"
        Me.txtDatos_6.Size = New System.Drawing.Size(75, 16)
        Me.txtDatos_6.TabIndex = 151
        Me.txtDatos_6.Text = "8.888.888"
        Me.txtDatos_6.TextAlign = System.Drawing.ContentAlignment.TopCenter
        'txtDatos_26
        Me.txtDatos_26.BackColor = System.Drawing.SystemColors.Window
        Me.txtDatos_26.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.txtDatos_26.Location = New System.Drawing.Point(11, 63)
        Me.txtDatos_26.Name = "txtDatos_26"
        Me.txtDatos_26.Size = New System.Drawing.Size(72, 16)
        Me.txtDatos_26.TabIndex = 152
        Me.txtDatos_26.Text = "888.888"
        Me.txtDatos_26.TextAlign = System.Drawing.ContentAlignment.TopCenter
        'txtDatos_5
        Me.txtDatos_5.BackColor = System.Drawing.SystemColors.Window
        Me.txtDatos_5.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.txtDatos_5.Location = New System.Drawing.Point(11, 42)
        Me.txtDatos_5.Name = "txtDatos_5"
        Me.txtDatos_5.Size = New System.Drawing.Size(72, 16)
        Me.txtDatos_5.TabIndex = 150
        Me.txtDatos_5.Text = "888.888"
        Me.txtDatos_5.TextAlign = System.Drawing.ContentAlignment.TopCenter
        'Label2
        Me.Label2.BackColor = System.Drawing.Color.Transparent
        Me.Label2.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label2.Location = New System.Drawing.Point(6, 9)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(168, 15)
        Me.Label2.TabIndex = 87
        Me.Label2.Text = "Coordenadas UTM y Geo"
        Me.Label2.TextAlign = System.Drawing.ContentAlignment.TopCenter
        'Label3
        Me.Label3.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label3.Location = New System.Drawing.Point(123, 21)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(16, 24)
        Me.Label3.TabIndex = 88
        Me.Label3.Text = "Y"
        Me.Label3.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        'Label1
        Me.Label1.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label1.Location = New System.Drawing.Point(43, 21)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(16, 24)
        Me.Label1.TabIndex = 86
        Me.Label1.Text = "X"
        Me.Label1.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        'BAceptar_0
        Me.BAceptar_0.BackColor = System.Drawing.Color.Transparent
        Me.BAceptar_0.BackgroundImage = CType(resources.GetObject("BAceptar_0.BackgroundImage"), System.Drawing.Image)
        Me.BAceptar_0.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.BAceptar_0.Cursor = System.Windows.Forms.Cursors.Default
        Me.BAceptar_0.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.BAceptar_0.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.BAceptar_0.ForeColor = System.Drawing.SystemColors.ControlText
        Me.BAceptar_0.Location = New System.Drawing.Point(109, 144)
        Me.BAceptar_0.Name = "BAceptar_0"
        Me.BAceptar_0.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.BAceptar_0.Size = New System.Drawing.Size(24, 24)
        Me.BAceptar_0.TabIndex = 2
        Me.ToolTip1.SetToolTip(Me.BAceptar_0, "Cancelar")
        Me.BAceptar_0.UseVisualStyleBackColor = False
        'BAceptar_1
        Me.BAceptar_1.BackColor = System.Drawing.Color.Transparent
        Me.BAceptar_1.BackgroundImage = CType(resources.GetObject("BAceptar_1.BackgroundImage"), System.Drawing.Image)
        Me.BAceptar_1.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.BAceptar_1.Cursor = System.Windows.Forms.Cursors.Default
        Me.BAceptar_1.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.BAceptar_1.ForeColor = System.Drawing.SystemColors.ControlText
        Me.BAceptar_1.Location = New System.Drawing.Point(74, 144)
        Me.BAceptar_1.Name = "BAceptar_1"
        Me.BAceptar_1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.BAceptar_1.Size = New System.Drawing.Size(24, 24)
        Me.BAceptar_1.TabIndex = 1
        Me.ToolTip1.SetToolTip(Me.BAceptar_1, "Aceptar")
        Me.BAceptar_1.UseVisualStyleBackColor = False
        'CtlBotonBouncingHover7
        Me.CtlBotonBouncingHover7.AlternativeGroup = Nothing
        Me.CtlBotonBouncingHover7.BackColor1 = System.Drawing.Color.Blue
        Me.CtlBotonBouncingHover7.BackColor2 = System.Drawing.SystemColors.Control
        Me.CtlBotonBouncingHover7.BorderHover = True
        Me.CtlBotonBouncingHover7.BorderHoverColor = System.Drawing.SystemColors.Highlight
        Me.CtlBotonBouncingHover7.BorderNormalColor = System.Drawing.SystemColors.ControlDark
        Me.CtlBotonBouncingHover7.ButtonType = braraZo.ctlBotonBouncingHover.BouncingHoverButtonType.Normal
        Me.CtlBotonBouncingHover7.ClickColor1 = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(96, Byte), Integer), CType(CType(184, Byte), Integer))
        Me.CtlBotonBouncingHover7.ClickColor2 = System.Drawing.Color.FromArgb(CType(CType(152, Byte), Integer), CType(CType(168, Byte), Integer), CType(CType(216, Byte), Integer))
        Me.CtlBotonBouncingHover7.DrawBorder = True
        Me.CtlBotonBouncingHover7.FlatStyle = braraZo.ctlBotonBouncingHover.FltStyle.BouncingHover
        Me.CtlBotonBouncingHover7.HoverColor1 = System.Drawing.Color.FromArgb(CType(CType(152, Byte), Integer), CType(CType(168, Byte), Integer), CType(CType(216, Byte), Integer))
        Me.CtlBotonBouncingHover7.HoverColor2 = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(96, Byte), Integer), CType(CType(184, Byte), Integer))
        Me.CtlBotonBouncingHover7.HoverForeColor = System.Drawing.SystemColors.ControlText
        Me.CtlBotonBouncingHover7.Image = CType(resources.GetObject("CtlBotonBouncingHover7.Image"), System.Drawing.Image)
        Me.CtlBotonBouncingHover7.Location = New System.Drawing.Point(64, 2)
        Me.CtlBotonBouncingHover7.Name = "CtlBotonBouncingHover7"
        Me.CtlBotonBouncingHover7.Relleno = funGDI.funRelleno.tipoGradiente.DesdeCentro
        Me.CtlBotonBouncingHover7.SelectedColor1 = System.Drawing.Color.Khaki
        Me.CtlBotonBouncingHover7.SelectedColor2 = System.Drawing.Color.DarkGoldenrod
        Me.CtlBotonBouncingHover7.SelectedForeColor = System.Drawing.SystemColors.ControlText
        Me.CtlBotonBouncingHover7.SelectedHoverColor1 = System.Drawing.Color.DarkGoldenrod
        Me.CtlBotonBouncingHover7.SelectedHoverColor2 = System.Drawing.Color.Khaki
        Me.CtlBotonBouncingHover7.SelectedText = Nothing
        Me.CtlBotonBouncingHover7.Size = New System.Drawing.Size(30, 30)
        Me.CtlBotonBouncingHover7.TabIndex = 93
        Me.ToolTip1.SetToolTip(Me.CtlBotonBouncingHover7, "Grabar presa calculada")
        Me.CtlBotonBouncingHover7.UseVisualStyleBackColor = True
        'CtlBotonBouncingHover1
        Me.CtlBotonBouncingHover1.AlternativeGroup = Nothing
        Me.CtlBotonBouncingHover1.BackColor1 = System.Drawing.Color.Blue
        Me.CtlBotonBouncingHover1.BackColor2 = System.Drawing.SystemColors.Control
        Me.CtlBotonBouncingHover1.BorderHover = True
        Me.CtlBotonBouncingHover1.BorderHoverColor = System.Drawing.SystemColors.Highlight
        Me.CtlBotonBouncingHover1.BorderNormalColor = System.Drawing.SystemColors.ControlDark
        Me.CtlBotonBouncingHover1.ButtonType = braraZo.ctlBotonBouncingHover.BouncingHoverButtonType.Normal
        Me.CtlBotonBouncingHover1.ClickColor1 = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(96, Byte), Integer), CType(CType(184, Byte), Integer))
        Me.CtlBotonBouncingHover1.ClickColor2 = System.Drawing.Color.FromArgb(CType(CType(152, Byte), Integer), CType(CType(168, Byte), Integer), CType(CType(216, Byte), Integer))
        Me.CtlBotonBouncingHover1.DrawBorder = True
        Me.CtlBotonBouncingHover1.FlatStyle = braraZo.ctlBotonBouncingHover.FltStyle.BouncingHover
        Me.CtlBotonBouncingHover1.HoverColor1 = System.Drawing.Color.FromArgb(CType(CType(152, Byte), Integer), CType(CType(168, Byte), Integer), CType(CType(216, Byte), Integer))
        Me.CtlBotonBouncingHover1.HoverColor2 = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(96, Byte), Integer), CType(CType(184, Byte), Integer))
        Me.CtlBotonBouncingHover1.HoverForeColor = System.Drawing.SystemColors.ControlText
        Me.CtlBotonBouncingHover1.Image = CType(resources.GetObject("CtlBotonBouncingHover1.Image"), System.Drawing.Image)
        Me.CtlBotonBouncingHover1.Location = New System.Drawing.Point(2, 2)
        Me.CtlBotonBouncingHover1.Name = "CtlBotonBouncingHover1"
        Me.CtlBotonBouncingHover1.Relleno = funGDI.funRelleno.tipoGradiente.DesdeCentro
        Me.CtlBotonBouncingHover1.SelectedColor1 = System.Drawing.Color.Khaki
        Me.CtlBotonBouncingHover1.SelectedColor2 = System.Drawing.Color.DarkGoldenrod
        Me.CtlBotonBouncingHover1.SelectedForeColor = System.Drawing.SystemColors.ControlText
        Me.CtlBotonBouncingHover1.SelectedHoverColor1 = System.Drawing.Color.DarkGoldenrod
        Me.CtlBotonBouncingHover1.SelectedHoverColor2 = System.Drawing.Color.Khaki
        Me.CtlBotonBouncingHover1.SelectedText = Nothing
        Me.CtlBotonBouncingHover1.Size = New System.Drawing.Size(30, 30)
        Me.CtlBotonBouncingHover1.TabIndex = 0
        Me.ToolTip1.SetToolTip(Me.CtlBotonBouncingHover1, "Volver")
        Me.CtlBotonBouncingHover1.UseVisualStyleBackColor = True
        'CtlBotonBouncingHover4
        Me.CtlBotonBouncingHover4.AlternativeGroup = Nothing
        Me.CtlBotonBouncingHover4.BackColor1 = System.Drawing.Color.Blue
        Me.CtlBotonBouncingHover4.BackColor2 = System.Drawing.SystemColors.Control
        Me.CtlBotonBouncingHover4.BorderHover = True
        Me.CtlBotonBouncingHover4.BorderHoverColor = System.Drawing.SystemColors.Highlight
        Me.CtlBotonBouncingHover4.BorderNormalColor = System.Drawing.SystemColors.ControlDark
        Me.CtlBotonBouncingHover4.ButtonType = braraZo.ctlBotonBouncingHover.BouncingHoverButtonType.Normal
        Me.CtlBotonBouncingHover4.ClickColor1 = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(96, Byte), Integer), CType(CType(184, Byte), Integer))
        Me.CtlBotonBouncingHover4.ClickColor2 = System.Drawing.Color.FromArgb(CType(CType(152, Byte), Integer), CType(CType(168, Byte), Integer), CType(CType(216, Byte), Integer))
        Me.CtlBotonBouncingHover4.DrawBorder = True
        Me.CtlBotonBouncingHover4.FlatStyle = braraZo.ctlBotonBouncingHover.FltStyle.BouncingHover
        Me.CtlBotonBouncingHover4.HoverColor1 = System.Drawing.Color.FromArgb(CType(CType(152, Byte), Integer), CType(CType(168, Byte), Integer), CType(CType(216, Byte), Integer))
        Me.CtlBotonBouncingHover4.HoverColor2 = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(96, Byte), Integer), CType(CType(184, Byte), Integer))
        Me.CtlBotonBouncingHover4.HoverForeColor = System.Drawing.SystemColors.ControlText
        Me.CtlBotonBouncingHover4.Image = CType(resources.GetObject("CtlBotonBouncingHover4.Image"), System.Drawing.Image)
        Me.CtlBotonBouncingHover4.Location = New System.Drawing.Point(126, 2)
        Me.CtlBotonBouncingHover4.Name = "CtlBotonBouncingHover4"
        Me.CtlBotonBouncingHover4.Relleno = funGDI.funRelleno.tipoGradiente.DesdeCentro
        Me.CtlBotonBouncingHover4.SelectedColor1 = System.Drawing.Color.Khaki
        Me.CtlBotonBouncingHover4.SelectedColor2 = System.Drawing.Color.DarkGoldenrod
        Me.CtlBotonBouncingHover4.SelectedForeColor = System.Drawing.SystemColors.ControlText
        Me.CtlBotonBouncingHover4.SelectedHoverColor1 = System.Drawing.Color.DarkGoldenrod
        Me.CtlBotonBouncingHover4.SelectedHoverColor2 = System.Drawing.Color.Khaki
        Me.CtlBotonBouncingHover4.SelectedText = Nothing
        Me.CtlBotonBouncingHover4.Size = New System.Drawing.Size(30, 30)
        Me.CtlBotonBouncingHover4.TabIndex = 92
        Me.ToolTip1.SetToolTip(Me.CtlBotonBouncingHover4, "Parámetros del cálculo...")
        Me.CtlBotonBouncingHover4.UseVisualStyleBackColor = True
        'CtlBotonBouncingHover3
        Me.CtlBotonBouncingHover3.AlternativeGroup = Nothing
        Me.CtlBotonBouncingHover3.BackColor1 = System.Drawing.Color.Blue
        Me.CtlBotonBouncingHover3.BackColor2 = System.Drawing.SystemColors.Control
        Me.CtlBotonBouncingHover3.BorderHover = True
        Me.CtlBotonBouncingHover3.BorderHoverColor = System.Drawing.SystemColors.Highlight
        Me.CtlBotonBouncingHover3.BorderNormalColor = System.Drawing.SystemColors.ControlDark
        Me.CtlBotonBouncingHover3.ButtonType = braraZo.ctlBotonBouncingHover.BouncingHoverButtonType.Normal
        Me.CtlBotonBouncingHover3.ClickColor1 = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(96, Byte), Integer), CType(CType(184, Byte), Integer))
        Me.CtlBotonBouncingHover3.ClickColor2 = System.Drawing.Color.FromArgb(CType(CType(152, Byte), Integer), CType(CType(168, Byte), Integer), CType(CType(216, Byte), Integer))
        Me.CtlBotonBouncingHover3.DrawBorder = True
        Me.CtlBotonBouncingHover3.FlatStyle = braraZo.ctlBotonBouncingHover.FltStyle.BouncingHover
        Me.CtlBotonBouncingHover3.HoverColor1 = System.Drawing.Color.FromArgb(CType(CType(152, Byte), Integer), CType(CType(168, Byte), Integer), CType(CType(216, Byte), Integer))
        Me.CtlBotonBouncingHover3.HoverColor2 = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(96, Byte), Integer), CType(CType(184, Byte), Integer))
        Me.CtlBotonBouncingHover3.HoverForeColor = System.Drawing.SystemColors.ControlText
        Me.CtlBotonBouncingHover3.Image = CType(resources.GetObject("CtlBotonBouncingHover3.Image"), System.Drawing.Image)
        Me.CtlBotonBouncingHover3.Location = New System.Drawing.Point(95, 2)
        Me.CtlBotonBouncingHover3.Name = "CtlBotonBouncingHover3"
        Me.CtlBotonBouncingHover3.Relleno = funGDI.funRelleno.tipoGradiente.DesdeCentro
        Me.CtlBotonBouncingHover3.SelectedColor1 = System.Drawing.Color.Khaki
        Me.CtlBotonBouncingHover3.SelectedColor2 = System.Drawing.Color.DarkGoldenrod
        Me.CtlBotonBouncingHover3.SelectedForeColor = System.Drawing.SystemColors.ControlText
        Me.CtlBotonBouncingHover3.SelectedHoverColor1 = System.Drawing.Color.DarkGoldenrod
        Me.CtlBotonBouncingHover3.SelectedHoverColor2 = System.Drawing.Color.Khaki
        Me.CtlBotonBouncingHover3.SelectedText = Nothing
        Me.CtlBotonBouncingHover3.Size = New System.Drawing.Size(30, 30)
        Me.CtlBotonBouncingHover3.TabIndex = 3
        Me.ToolTip1.SetToolTip(Me.CtlBotonBouncingHover3, "Eliminar fila activa")
        Me.CtlBotonBouncingHover3.UseVisualStyleBackColor = True
        'optBoton_1
        Me.optBoton_1.AlternativeGroup = "Presas"
        Me.optBoton_1.BackColor1 = System.Drawing.Color.Blue
        Me.optBoton_1.BackColor2 = System.Drawing.SystemColors.Control
        Me.optBoton_1.BorderHover = True
        Me.optBoton_1.BorderHoverColor = System.Drawing.SystemColors.Highlight
        Me.optBoton_1.BorderNormalColor = System.Drawing.SystemColors.ControlDark
        Me.optBoton_1.ButtonType = braraZo.ctlBotonBouncingHover.BouncingHoverButtonType.Check
        Me.optBoton_1.ClickColor1 = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(96, Byte), Integer), CType(CType(184, Byte), Integer))
        Me.optBoton_1.ClickColor2 = System.Drawing.Color.FromArgb(CType(CType(152, Byte), Integer), CType(CType(168, Byte), Integer), CType(CType(216, Byte), Integer))
        Me.optBoton_1.DrawBorder = True
        Me.optBoton_1.FlatStyle = braraZo.ctlBotonBouncingHover.FltStyle.BouncingHover
        Me.optBoton_1.HoverColor1 = System.Drawing.Color.FromArgb(CType(CType(152, Byte), Integer), CType(CType(168, Byte), Integer), CType(CType(216, Byte), Integer))
        Me.optBoton_1.HoverColor2 = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(96, Byte), Integer), CType(CType(184, Byte), Integer))
        Me.optBoton_1.HoverForeColor = System.Drawing.SystemColors.ControlText
        Me.optBoton_1.Image = CType(resources.GetObject("optBoton_1.Image"), System.Drawing.Image)
        Me.optBoton_1.Location = New System.Drawing.Point(33, 2)
        Me.optBoton_1.Name = "optBoton_1"
        Me.optBoton_1.Relleno = funGDI.funRelleno.tipoGradiente.DesdeCentro
        Me.optBoton_1.SelectedColor1 = System.Drawing.Color.Khaki
        Me.optBoton_1.SelectedColor2 = System.Drawing.Color.DarkGoldenrod
        Me.optBoton_1.SelectedForeColor = System.Drawing.SystemColors.ControlText
        Me.optBoton_1.SelectedHoverColor1 = System.Drawing.Color.DarkGoldenrod
        Me.optBoton_1.SelectedHoverColor2 = System.Drawing.Color.Khaki
        Me.optBoton_1.SelectedText = Nothing
        Me.optBoton_1.Size = New System.Drawing.Size(30, 30)
        Me.optBoton_1.TabIndex = 2
        Me.ToolTip1.SetToolTip(Me.optBoton_1, "Situar/calcular presa")
        Me.optBoton_1.UseVisualStyleBackColor = True
        'CtlBotonBouncingHover8
        Me.CtlBotonBouncingHover8.AlternativeGroup = Nothing
        Me.CtlBotonBouncingHover8.BackColor1 = System.Drawing.Color.Blue
        Me.CtlBotonBouncingHover8.BackColor2 = System.Drawing.SystemColors.Control
        Me.CtlBotonBouncingHover8.BorderHover = True
        Me.CtlBotonBouncingHover8.BorderHoverColor = System.Drawing.SystemColors.Highlight
        Me.CtlBotonBouncingHover8.BorderNormalColor = System.Drawing.SystemColors.ControlDark
        Me.CtlBotonBouncingHover8.ButtonType = braraZo.ctlBotonBouncingHover.BouncingHoverButtonType.Normal
        Me.CtlBotonBouncingHover8.ClickColor1 = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(96, Byte), Integer), CType(CType(184, Byte), Integer))
        Me.CtlBotonBouncingHover8.ClickColor2 = System.Drawing.Color.FromArgb(CType(CType(152, Byte), Integer), CType(CType(168, Byte), Integer), CType(CType(216, Byte), Integer))
        Me.CtlBotonBouncingHover8.DrawBorder = True
        Me.CtlBotonBouncingHover8.FlatStyle = braraZo.ctlBotonBouncingHover.FltStyle.BouncingHover
        Me.CtlBotonBouncingHover8.HoverColor1 = System.Drawing.Color.FromArgb(CType(CType(152, Byte), Integer), CType(CType(168, Byte), Integer), CType(CType(216, Byte), Integer))
        Me.CtlBotonBouncingHover8.HoverColor2 = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(96, Byte), Integer), CType(CType(184, Byte), Integer))
        Me.CtlBotonBouncingHover8.HoverForeColor = System.Drawing.SystemColors.ControlText
        Me.CtlBotonBouncingHover8.Image = CType(resources.GetObject("CtlBotonBouncingHover8.Image"), System.Drawing.Image)
        Me.CtlBotonBouncingHover8.Location = New System.Drawing.Point(156, 2)
        Me.CtlBotonBouncingHover8.Name = "CtlBotonBouncingHover8"
        Me.CtlBotonBouncingHover8.Relleno = funGDI.funRelleno.tipoGradiente.DesdeCentro
        Me.CtlBotonBouncingHover8.SelectedColor1 = System.Drawing.Color.Khaki
        Me.CtlBotonBouncingHover8.SelectedColor2 = System.Drawing.Color.DarkGoldenrod
        Me.CtlBotonBouncingHover8.SelectedForeColor = System.Drawing.SystemColors.ControlText
        Me.CtlBotonBouncingHover8.SelectedHoverColor1 = System.Drawing.Color.DarkGoldenrod
        Me.CtlBotonBouncingHover8.SelectedHoverColor2 = System.Drawing.Color.Khaki
        Me.CtlBotonBouncingHover8.SelectedText = Nothing
        Me.CtlBotonBouncingHover8.Size = New System.Drawing.Size(30, 30)
        Me.CtlBotonBouncingHover8.TabIndex = 94
        Me.ToolTip1.SetToolTip(Me.CtlBotonBouncingHover8, "Crear una capa con las presas de la tabla")
        Me.CtlBotonBouncingHover8.UseVisualStyleBackColor = True
        'bAceptar_10
        Me.bAceptar_10.BackColor = System.Drawing.Color.Transparent
        Me.bAceptar_10.BackgroundImage = CType(resources.GetObject("bAceptar_10.BackgroundImage"), System.Drawing.Image)
        Me.bAceptar_10.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.bAceptar_10.Cursor = System.Windows.Forms.Cursors.Default
        Me.bAceptar_10.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.bAceptar_10.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.bAceptar_10.ForeColor = System.Drawing.SystemColors.ControlText
        Me.bAceptar_10.Location = New System.Drawing.Point(76, 143)
        Me.bAceptar_10.Name = "bAceptar_10"
        Me.bAceptar_10.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.bAceptar_10.Size = New System.Drawing.Size(24, 24)
        Me.bAceptar_10.TabIndex = 2
        Me.ToolTip1.SetToolTip(Me.bAceptar_10, "Cancelar")
        Me.bAceptar_10.UseVisualStyleBackColor = False
        'bAceptar_11
        Me.bAceptar_11.BackColor = System.Drawing.Color.Transparent
        Me.bAceptar_11.BackgroundImage = CType(resources.GetObject("bAceptar_11.BackgroundImage"), System.Drawing.Image)
        Me.bAceptar_11.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.bAceptar_11.Cursor = System.Windows.Forms.Cursors.Default
        Me.bAceptar_11.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.bAceptar_11.ForeColor = System.Drawing.SystemColors.ControlText
        Me.bAceptar_11.Location = New System.Drawing.Point(41, 143)
        Me.bAceptar_11.Name = "bAceptar_11"
        Me.bAceptar_11.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.bAceptar_11.Size = New System.Drawing.Size(24, 24)
        Me.bAceptar_11.TabIndex = 1
        Me.ToolTip1.SetToolTip(Me.bAceptar_11, "Aceptar")
        Me.bAceptar_11.UseVisualStyleBackColor = False
        'TextBox3
        Me.TextBox3.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.TextBox3.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TextBox3.Location = New System.Drawing.Point(43, 72)
        Me.TextBox3.Name = "TextBox3"
        Me.TextBox3.Size = New System.Drawing.Size(102, 20)
        Me.TextBox3.TabIndex = 87
        Me.TextBox3.Text = "25000"
        Me.TextBox3.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        Me.TextBox3.Visible = False
        'CheckBox1
        Me.CheckBox1.Location = New System.Drawing.Point(24, 72)
        Me.CheckBox1.Name = "CheckBox1"
        Me.CheckBox1.Size = New System.Drawing.Size(133, 20)
        Me.CheckBox1.TabIndex = 86
        Me.CheckBox1.Text = "Encuadre automático"
        'DataGrid1
        Me.DataGrid1.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.DataGrid1.DataMember = ""
        Me.DataGrid1.HeaderForeColor = System.Drawing.SystemColors.ControlText
        Me.DataGrid1.Location = New System.Drawing.Point(0, 101)
        Me.DataGrid1.Name = "DataGrid1"
        Me.DataGrid1.Size = New System.Drawing.Size(216, 360)
        Me.DataGrid1.TabIndex = 93
        'CheckBox2
        Me.CheckBox2.AutoSize = True
        Me.CheckBox2.Location = New System.Drawing.Point(23, 46)
        Me.CheckBox2.Name = "CheckBox2"
        Me.CheckBox2.Size = New System.Drawing.Size(169, 17)
        Me.CheckBox2.TabIndex = 94
        Me.CheckBox2.Text = "Presas definidas por el usuario"
        'CtlPanelRelleno4
        Me.CtlPanelRelleno4.BackColor = System.Drawing.Color.Transparent
        Me.CtlPanelRelleno4.BackColor1 = System.Drawing.Color.FromArgb(CType(CType(221, Byte), Integer), CType(CType(236, Byte), Integer), CType(CType(254, Byte), Integer))
        Me.CtlPanelRelleno4.BackColor2 = System.Drawing.Color.Transparent
        Me.CtlPanelRelleno4.Controls.Add(Me.GroupBox8)
        Me.CtlPanelRelleno4.Controls.Add(Me.txtEle_1)
        Me.CtlPanelRelleno4.Controls.Add(Me.Label13)
        Me.CtlPanelRelleno4.Controls.Add(Me.BAceptar_0)
        Me.CtlPanelRelleno4.Controls.Add(Me.BAceptar_1)
        Me.CtlPanelRelleno4.Controls.Add(Me.picTitulo_1)
        Me.CtlPanelRelleno4.DegradadoCentral = True
        Me.CtlPanelRelleno4.Gradiente = funGDI.funRelleno.tipoGradiente.Transparente_horizontal
        Me.CtlPanelRelleno4.Location = New System.Drawing.Point(5, 122)
        Me.CtlPanelRelleno4.Name = "CtlPanelRelleno4"
        Me.CtlPanelRelleno4.Size = New System.Drawing.Size(207, 174)
        Me.CtlPanelRelleno4.TabIndex = 92
        Me.CtlPanelRelleno4.Visible = False
        'GroupBox8
        Me.GroupBox8.BackColor = System.Drawing.Color.Transparent
        Me.GroupBox8.Controls.Add(Me.lblFecha_2)
        Me.GroupBox8.Controls.Add(Me.lblFecha_1)
        Me.GroupBox8.Controls.Add(Me.DateTimePicker2)
        Me.GroupBox8.Controls.Add(Me.DateTimePicker1)
        Me.GroupBox8.ForeColor = System.Drawing.Color.DarkBlue
        Me.GroupBox8.Location = New System.Drawing.Point(9, 57)
        Me.GroupBox8.Name = "GroupBox8"
        Me.GroupBox8.Size = New System.Drawing.Size(190, 81)
        Me.GroupBox8.TabIndex = 146
        Me.GroupBox8.TabStop = False
        Me.GroupBox8.Text = "Periodo cálculo aportaciones"
        'lblFecha_2
        Me.lblFecha_2.AutoSize = True
        Me.lblFecha_2.Location = New System.Drawing.Point(8, 53)
        Me.lblFecha_2.Name = "lblFecha_2"
        Me.lblFecha_2.Size = New System.Drawing.Size(35, 13)
        Me.lblFecha_2.TabIndex = 51
        Me.lblFecha_2.Text = "Hasta"
        'lblFecha_1
        Me.lblFecha_1.AutoSize = True
        Me.lblFecha_1.Location = New System.Drawing.Point(8, 25)
        Me.lblFecha_1.Name = "lblFecha_1"
        Me.lblFecha_1.Size = New System.Drawing.Size(38, 13)
        Me.lblFecha_1.TabIndex = 50
        Me.lblFecha_1.Text = "Desde"
        'DateTimePicker2
        Me.DateTimePicker2.Location = New System.Drawing.Point(52, 51)
        Me.DateTimePicker2.Name = "DateTimePicker2"
        Me.DateTimePicker2.Size = New System.Drawing.Size(128, 20)
        Me.DateTimePicker2.TabIndex = 49
        'DateTimePicker1
        Me.DateTimePicker1.Location = New System.Drawing.Point(52, 22)
        Me.DateTimePicker1.Name = "DateTimePicker1"
        Me.DateTimePicker1.Size = New System.Drawing.Size(128, 20)
        Me.DateTimePicker1.TabIndex = 48
        Me.DateTimePicker1.Value = New Date(2007, 6, 7, 0, 0, 0, 0)
        'txtEle_1
        Me.txtEle_1.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.txtEle_1.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtEle_1.Location = New System.Drawing.Point(50, 32)
        Me.txtEle_1.Name = "txtEle_1"
        Me.txtEle_1.Size = New System.Drawing.Size(45, 13)
        Me.txtEle_1.TabIndex = 144
        Me.txtEle_1.Text = "7045"
        Me.txtEle_1.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        'Label13
        Me.Label13.AutoSize = True
        Me.Label13.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label13.ForeColor = System.Drawing.Color.DarkBlue
        Me.Label13.Location = New System.Drawing.Point(15, 32)
        Me.Label13.Name = "Label13"
        Me.Label13.Size = New System.Drawing.Size(25, 13)
        Me.Label13.TabIndex = 145
        Me.Label13.Text = "Alto"
        Me.Label13.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        'picTitulo_1
        Me.picTitulo_1.BackColor = System.Drawing.Color.Transparent
        Me.picTitulo_1.Controls.Add(Me.lblTitulo_1)
        Me.picTitulo_1.Controls.Add(Me.Button1)
        Me.picTitulo_1.Dock = System.Windows.Forms.DockStyle.Top
        Me.picTitulo_1.Location = New System.Drawing.Point(0, 0)
        Me.picTitulo_1.Name = "picTitulo_1"
        Me.picTitulo_1.Size = New System.Drawing.Size(207, 15)
        Me.picTitulo_1.TabIndex = 2
        'lblTitulo_1
        Me.lblTitulo_1.BackColor = System.Drawing.Color.Transparent
        Me.lblTitulo_1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.lblTitulo_1.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblTitulo_1.ForeColor = System.Drawing.Color.DarkBlue
        Me.lblTitulo_1.Location = New System.Drawing.Point(0, 0)
        Me.lblTitulo_1.Name = "lblTitulo_1"
        Me.lblTitulo_1.Size = New System.Drawing.Size(192, 15)
        Me.lblTitulo_1.TabIndex = 1
        Me.lblTitulo_1.Text = "Parámetros para el cálculo"
        Me.lblTitulo_1.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        'Button1
        Me.Button1.BackColor = System.Drawing.Color.Transparent
        Me.Button1.BackgroundImage = CType(resources.GetObject("Button1.BackgroundImage"), System.Drawing.Image)
        Me.Button1.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.Button1.Dock = System.Windows.Forms.DockStyle.Right
        Me.Button1.Location = New System.Drawing.Point(192, 0)
        Me.Button1.Name = "Button1"
        Me.Button1.Size = New System.Drawing.Size(15, 15)
        Me.Button1.TabIndex = 0
        Me.Button1.UseVisualStyleBackColor = False
        'CtlBotonBouncingHover2
        Me.CtlBotonBouncingHover2.AlternativeGroup = Nothing
        Me.CtlBotonBouncingHover2.BackColor1 = System.Drawing.SystemColors.ControlDarkDark
        Me.CtlBotonBouncingHover2.BackColor2 = System.Drawing.SystemColors.Control
        Me.CtlBotonBouncingHover2.BorderHover = True
        Me.CtlBotonBouncingHover2.BorderHoverColor = System.Drawing.SystemColors.Highlight
        Me.CtlBotonBouncingHover2.BorderNormalColor = System.Drawing.SystemColors.Control
        Me.CtlBotonBouncingHover2.ButtonType = braraZo.ctlBotonBouncingHover.BouncingHoverButtonType.Normal
        Me.CtlBotonBouncingHover2.ClickColor1 = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(96, Byte), Integer), CType(CType(184, Byte), Integer))
        Me.CtlBotonBouncingHover2.ClickColor2 = System.Drawing.Color.FromArgb(CType(CType(152, Byte), Integer), CType(CType(168, Byte), Integer), CType(CType(216, Byte), Integer))
        Me.CtlBotonBouncingHover2.DrawBorder = True
        Me.CtlBotonBouncingHover2.FlatStyle = braraZo.ctlBotonBouncingHover.FltStyle.BouncingHover
        Me.CtlBotonBouncingHover2.HoverColor1 = System.Drawing.Color.FromArgb(CType(CType(152, Byte), Integer), CType(CType(168, Byte), Integer), CType(CType(216, Byte), Integer))
        Me.CtlBotonBouncingHover2.HoverColor2 = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(96, Byte), Integer), CType(CType(184, Byte), Integer))
        Me.CtlBotonBouncingHover2.HoverForeColor = System.Drawing.SystemColors.ControlText
        Me.CtlBotonBouncingHover2.Image = CType(resources.GetObject("CtlBotonBouncingHover2.Image"), System.Drawing.Image)
        Me.CtlBotonBouncingHover2.Imagen1 = CType(resources.GetObject("CtlBotonBouncingHover2.Imagen1"), System.Drawing.Image)
        Me.CtlBotonBouncingHover2.Imagen2 = CType(resources.GetObject("CtlBotonBouncingHover2.Imagen2"), System.Drawing.Image)
        Me.CtlBotonBouncingHover2.Location = New System.Drawing.Point(194, 3)
        Me.CtlBotonBouncingHover2.Name = "CtlBotonBouncingHover2"
        Me.CtlBotonBouncingHover2.Relleno = funGDI.funRelleno.tipoGradiente.DesdeCentro
        Me.CtlBotonBouncingHover2.SelectedColor1 = System.Drawing.Color.Khaki
        Me.CtlBotonBouncingHover2.SelectedColor2 = System.Drawing.Color.DarkGoldenrod
        Me.CtlBotonBouncingHover2.SelectedForeColor = System.Drawing.SystemColors.ControlText
        Me.CtlBotonBouncingHover2.SelectedHoverColor1 = System.Drawing.Color.DarkGoldenrod
        Me.CtlBotonBouncingHover2.SelectedHoverColor2 = System.Drawing.Color.Khaki
        Me.CtlBotonBouncingHover2.SelectedText = Nothing
        Me.CtlBotonBouncingHover2.Size = New System.Drawing.Size(22, 22)
        Me.CtlBotonBouncingHover2.TabIndex = 8
        Me.CtlBotonBouncingHover2.UseVisualStyleBackColor = True
        'CtlPanelRelleno2
        Me.CtlPanelRelleno2.BackColor1 = System.Drawing.SystemColors.Control
        Me.CtlPanelRelleno2.BackColor2 = System.Drawing.SystemColors.Info
        Me.CtlPanelRelleno2.Controls.Add(Me.CtlBotonBouncingHover8)
        Me.CtlPanelRelleno2.Controls.Add(Me.CtlBotonBouncingHover7)
        Me.CtlPanelRelleno2.Controls.Add(Me.CtlBotonBouncingHover1)
        Me.CtlPanelRelleno2.Controls.Add(Me.CtlBotonBouncingHover4)
        Me.CtlPanelRelleno2.Controls.Add(Me.CtlBotonBouncingHover3)
        Me.CtlPanelRelleno2.Controls.Add(Me.optBoton_1)
        Me.CtlPanelRelleno2.DegradadoCentral = True
        Me.CtlPanelRelleno2.Gradiente = funGDI.funRelleno.tipoGradiente.Vertical
        Me.CtlPanelRelleno2.Location = New System.Drawing.Point(0, 0)
        Me.CtlPanelRelleno2.Name = "CtlPanelRelleno2"
        Me.CtlPanelRelleno2.Size = New System.Drawing.Size(188, 34)
        Me.CtlPanelRelleno2.TabIndex = 3
        'CtlPanelRelleno1
        Me.CtlPanelRelleno1.BackColor = System.Drawing.Color.Transparent
        Me.CtlPanelRelleno1.BackColor1 = System.Drawing.Color.FromArgb(CType(CType(221, Byte), Integer), CType(CType(236, Byte), Integer), CType(CType(254, Byte), Integer))
        Me.CtlPanelRelleno1.BackColor2 = System.Drawing.Color.Transparent
        Me.CtlPanelRelleno1.Controls.Add(Me.GroupBox9)
        Me.CtlPanelRelleno1.Controls.Add(Me.bAceptar_10)
        Me.CtlPanelRelleno1.Controls.Add(Me.bAceptar_11)
        Me.CtlPanelRelleno1.Controls.Add(Me.Panel1)
        Me.CtlPanelRelleno1.DegradadoCentral = True
        Me.CtlPanelRelleno1.Gradiente = funGDI.funRelleno.tipoGradiente.Transparente_horizontal
        Me.CtlPanelRelleno1.Location = New System.Drawing.Point(51, 301)
        Me.CtlPanelRelleno1.Name = "CtlPanelRelleno1"
        Me.CtlPanelRelleno1.Size = New System.Drawing.Size(141, 174)
        Me.CtlPanelRelleno1.TabIndex = 95
        Me.CtlPanelRelleno1.Visible = False
        'GroupBox9
        Me.GroupBox9.BackColor = System.Drawing.Color.Transparent
        Me.GroupBox9.Controls.Add(Me.optFase_4)
        Me.GroupBox9.Controls.Add(Me.optFase_3)
        Me.GroupBox9.Controls.Add(Me.optFase_2)
        Me.GroupBox9.Controls.Add(Me.optFase_1)
        Me.GroupBox9.Controls.Add(Me.optFase_0)
        Me.GroupBox9.ForeColor = System.Drawing.Color.DarkBlue
        Me.GroupBox9.Location = New System.Drawing.Point(9, 24)
        Me.GroupBox9.Name = "GroupBox9"
        Me.GroupBox9.Size = New System.Drawing.Size(125, 114)
        Me.GroupBox9.TabIndex = 146
        Me.GroupBox9.TabStop = False
        Me.GroupBox9.Text = "Fases"
        'optFase_2
        Me.optFase_2.AutoSize = True
        Me.optFase_2.Location = New System.Drawing.Point(17, 54)
        Me.optFase_2.Name = "optFase_2"
        Me.optFase_2.Size = New System.Drawing.Size(78, 17)
        Me.optFase_2.TabIndex = 3
        Me.optFase_2.Text = "Fase 2 (53)"
        'optFase_1
        Me.optFase_1.AutoSize = True
        Me.optFase_1.Location = New System.Drawing.Point(17, 35)
        Me.optFase_1.Name = "optFase_1"
        Me.optFase_1.Size = New System.Drawing.Size(84, 17)
        Me.optFase_1.TabIndex = 2
        Me.optFase_1.Text = "Fase 1 (101)"
        'optFase_0
        Me.optFase_0.AutoSize = True
        Me.optFase_0.Location = New System.Drawing.Point(17, 16)
        Me.optFase_0.Name = "optFase_0"
        Me.optFase_0.Size = New System.Drawing.Size(84, 17)
        Me.optFase_0.TabIndex = 1
        Me.optFase_0.Text = "Fase 0 (134)"
        'Panel1
        Me.Panel1.BackColor = System.Drawing.Color.Transparent
        Me.Panel1.Controls.Add(Me.lblTitulo_2)
        Me.Panel1.Controls.Add(Me.Button4)
        Me.Panel1.Dock = System.Windows.Forms.DockStyle.Top
        Me.Panel1.Location = New System.Drawing.Point(0, 0)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(141, 15)
        Me.Panel1.TabIndex = 2
        'lblTitulo_2
        Me.lblTitulo_2.BackColor = System.Drawing.Color.Transparent
        Me.lblTitulo_2.Dock = System.Windows.Forms.DockStyle.Fill
        Me.lblTitulo_2.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblTitulo_2.ForeColor = System.Drawing.Color.DarkBlue
        Me.lblTitulo_2.Location = New System.Drawing.Point(0, 0)
        Me.lblTitulo_2.Name = "lblTitulo_2"
        Me.lblTitulo_2.Size = New System.Drawing.Size(126, 15)
        Me.lblTitulo_2.TabIndex = 1
        Me.lblTitulo_2.Text = "Fases del análisis"
        Me.lblTitulo_2.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        'Button4
        Me.Button4.BackColor = System.Drawing.Color.Transparent
        Me.Button4.BackgroundImage = CType(resources.GetObject("Button4.BackgroundImage"), System.Drawing.Image)
        Me.Button4.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.Button4.Dock = System.Windows.Forms.DockStyle.Right
        Me.Button4.Location = New System.Drawing.Point(126, 0)
        Me.Button4.Name = "Button4"
        Me.Button4.Size = New System.Drawing.Size(15, 15)
        Me.Button4.TabIndex = 0
        Me.Button4.UseVisualStyleBackColor = False
        'optFase_3
        Me.optFase_3.AutoSize = True
        Me.optFase_3.Location = New System.Drawing.Point(17, 73)
        Me.optFase_3.Name = "optFase_3"
        Me.optFase_3.Size = New System.Drawing.Size(78, 17)
        Me.optFase_3.TabIndex = 4
        Me.optFase_3.Text = "Fase 3 (37)"
        'optFase_4
        Me.optFase_4.AutoSize = True
        Me.optFase_4.Checked = True
        Me.optFase_4.Location = New System.Drawing.Point(17, 92)
        Me.optFase_4.Name = "optFase_4"
        Me.optFase_4.Size = New System.Drawing.Size(78, 17)
        Me.optFase_4.TabIndex = 5
        Me.optFase_4.TabStop = True
        Me.optFase_4.Text = "Fase 4 (27)"
        'frmPresas
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(603, 461)
        Me.Controls.Add(Me.CtlPanelRelleno1)
        Me.Controls.Add(Me.CtlPanelRelleno4)
        Me.Controls.Add(Me.CheckBox2)
        Me.Controls.Add(Me.DataGrid1)
        Me.Controls.Add(Me.TextBox3)
        Me.Controls.Add(Me.CheckBox1)
        Me.Controls.Add(Me.CtlBotonBouncingHover2)
        Me.Controls.Add(Me.GroupBox1)
        Me.Controls.Add(Me.CtlPanelRelleno2)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmPresas"
        Me.Text = "Cálculo de zonas de inundación"
        Me.GroupBox1.ResumeLayout(False)
        Me.GroupBox1.PerformLayout()
        Me.GroupBox3.ResumeLayout(False)
        Me.GroupBox3.PerformLayout()
        Me.GroupBox2.ResumeLayout(False)
        Me.GroupBox2.PerformLayout()
        Me.GroupBox7.ResumeLayout(False)
        Me.GroupBox7.PerformLayout()
        Me.GroupBox6.ResumeLayout(False)
        Me.GroupBox6.PerformLayout()
        Me.GroupBox5.ResumeLayout(False)
        Me.GroupBox4.ResumeLayout(False)
        CType(Me.DataGrid1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.CtlPanelRelleno4.ResumeLayout(False)
        Me.CtlPanelRelleno4.PerformLayout()
        Me.GroupBox8.ResumeLayout(False)
        Me.GroupBox8.PerformLayout()
        Me.picTitulo_1.ResumeLayout(False)
        Me.CtlPanelRelleno2.ResumeLayout(False)
        Me.CtlPanelRelleno1.ResumeLayout(False)
        Me.GroupBox9.ResumeLayout(False)
        Me.GroupBox9.PerformLayout()
        Me.Panel1.ResumeLayout(False)
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

End Class
