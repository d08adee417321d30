Partial Class frmTablaPresas
    Inherits System.Windows.Forms.Form

    'NOTA: el Diseñador de Windows Forms requiere el siguiente procedimiento
    'Se puede modificar usando el Diseñador de Windows Forms.  
    'No lo modifique con el editor de código.
    Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmTablaPresas))
        Me.DataGrid1 = New System.Windows.Forms.DataGrid()
        Me.ComboBox_2 = New System.Windows.Forms.ComboBox()
        Me.lblDatos_0 = New System.Windows.Forms.Label()
        Me.GroupBox1 = New System.Windows.Forms.GroupBox()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.CtlBotonBouncingHover5 = New braraZo.ctlBotonBouncingHover()
        Me.txtDatos_29 = New System.Windows.Forms.TextBox()
        Me.Label47 = New System.Windows.Forms.Label()
        Me.Label45 = New System.Windows.Forms.Label()
        Me.Label46 = New System.Windows.Forms.Label()
        Me.txtDatos_28 = New System.Windows.Forms.TextBox()
        Me.Label43 = New System.Windows.Forms.Label()
        Me.txtDatos_27 = New System.Windows.Forms.TextBox()
        Me.txtDatos_26 = New System.Windows.Forms.TextBox()
        Me.Label42 = New System.Windows.Forms.Label()
        Me.txtDatos_25 = New System.Windows.Forms.TextBox()
        Me.txtDatos_24 = New System.Windows.Forms.TextBox()
        Me.txtDatos_23 = New System.Windows.Forms.TextBox()
        Me.txtDatos_22 = New System.Windows.Forms.TextBox()
        Me.txtDatos_21 = New System.Windows.Forms.TextBox()
        Me.txtDatos_20 = New System.Windows.Forms.TextBox()
        Me.txtDatos_19 = New System.Windows.Forms.TextBox()
        Me.Label40 = New System.Windows.Forms.Label()
        Me.Label41 = New System.Windows.Forms.Label()
        Me.GroupBox3 = New System.Windows.Forms.GroupBox()
        Me.TextBox1 = New System.Windows.Forms.TextBox()
        Me.optDatos_3 = New System.Windows.Forms.RadioButton()
        Me.optDatos_2 = New System.Windows.Forms.RadioButton()
        Me.GroupBox2 = New System.Windows.Forms.GroupBox()
        Me.TextBox2 = New System.Windows.Forms.TextBox()
        Me.optDatos_1 = New System.Windows.Forms.RadioButton()
        Me.optDatos_0 = New System.Windows.Forms.RadioButton()
        Me.Label32 = New System.Windows.Forms.Label()
        Me.Label33 = New System.Windows.Forms.Label()
        Me.Label34 = New System.Windows.Forms.Label()
        Me.Label35 = New System.Windows.Forms.Label()
        Me.Label36 = New System.Windows.Forms.Label()
        Me.Label37 = New System.Windows.Forms.Label()
        Me.Label38 = New System.Windows.Forms.Label()
        Me.Label39 = New System.Windows.Forms.Label()
        Me.Label30 = New System.Windows.Forms.Label()
        Me.Label31 = New System.Windows.Forms.Label()
        Me.txtDatos_4 = New System.Windows.Forms.TextBox()
        Me.Label28 = New System.Windows.Forms.Label()
        Me.Label24 = New System.Windows.Forms.Label()
        Me.Label25 = New System.Windows.Forms.Label()
        Me.txtDatos_18 = New System.Windows.Forms.TextBox()
        Me.Label26 = New System.Windows.Forms.Label()
        Me.Label27 = New System.Windows.Forms.Label()
        Me.txtDatos_17 = New System.Windows.Forms.TextBox()
        Me.Label9 = New System.Windows.Forms.Label()
        Me.Label10 = New System.Windows.Forms.Label()
        Me.txtDatos_16 = New System.Windows.Forms.TextBox()
        Me.Label22 = New System.Windows.Forms.Label()
        Me.Label23 = New System.Windows.Forms.Label()
        Me.txtDatos_15 = New System.Windows.Forms.TextBox()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.txtDatos_14 = New System.Windows.Forms.TextBox()
        Me.Label7 = New System.Windows.Forms.Label()
        Me.Label8 = New System.Windows.Forms.Label()
        Me.txtDatos_13 = New System.Windows.Forms.TextBox()
        Me.Label21 = New System.Windows.Forms.Label()
        Me.txtDatos_10 = New System.Windows.Forms.TextBox()
        Me.txtDatos_9 = New System.Windows.Forms.TextBox()
        Me.Label20 = New System.Windows.Forms.Label()
        Me.Label18 = New System.Windows.Forms.Label()
        Me.txtDatos_8 = New System.Windows.Forms.TextBox()
        Me.txtDatos_7 = New System.Windows.Forms.TextBox()
        Me.Label15 = New System.Windows.Forms.Label()
        Me.Label16 = New System.Windows.Forms.Label()
        Me.txtDatos_12 = New System.Windows.Forms.TextBox()
        Me.txtDatos_3 = New System.Windows.Forms.TextBox()
        Me.Label14 = New System.Windows.Forms.Label()
        Me.txtDatos_2 = New System.Windows.Forms.TextBox()
        Me.Label13 = New System.Windows.Forms.Label()
        Me.txtDatos_1 = New System.Windows.Forms.TextBox()
        Me.Label12 = New System.Windows.Forms.Label()
        Me.txtDatos_0 = New System.Windows.Forms.TextBox()
        Me.Label11 = New System.Windows.Forms.Label()
        Me.Label29 = New System.Windows.Forms.Label()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.txtDatos_11 = New System.Windows.Forms.TextBox()
        Me.txtDatos_6 = New System.Windows.Forms.TextBox()
        Me.txtDatos_5 = New System.Windows.Forms.TextBox()
        Me.Label17 = New System.Windows.Forms.Label()
        Me.Label19 = New System.Windows.Forms.Label()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.CheckBox1 = New System.Windows.Forms.CheckBox()
        Me.TextBox3 = New System.Windows.Forms.TextBox()
        Me.GroupBox4 = New System.Windows.Forms.GroupBox()
        Me.TextBox5 = New System.Windows.Forms.TextBox()
        Me.optValor_2 = New System.Windows.Forms.RadioButton()
        Me.TextBox4 = New System.Windows.Forms.TextBox()
        Me.optValor_1 = New System.Windows.Forms.RadioButton()
        Me.optValor_0 = New System.Windows.Forms.RadioButton()
        Me.btnOK_No = New System.Windows.Forms.Button()
        Me.btnOK_Si = New System.Windows.Forms.Button()
        Me.CtlPanelRelleno5 = New braraZo.ctlPanelRelleno()
        Me.optBoton_3 = New braraZo.ctlBotonBouncingHover()
        Me.optBoton_2 = New braraZo.ctlBotonBouncingHover()
        Me.CtlPanelRelleno4 = New braraZo.ctlPanelRelleno()
        Me.picAceptar = New System.Windows.Forms.Panel()
        Me.bbb = New System.Windows.Forms.Button()
        Me.BAceptar_0 = New System.Windows.Forms.Button()
        Me.BAceptar_1 = New System.Windows.Forms.Button()
        Me.Panel2 = New System.Windows.Forms.Panel()
        Me.lblEle_4 = New System.Windows.Forms.Label()
        Me.txtEle_4 = New System.Windows.Forms.TextBox()
        Me.btnEle_4 = New braraZo.ctlBotonBouncingHover()
        Me.Panel3 = New System.Windows.Forms.Panel()
        Me.lblEle_3 = New System.Windows.Forms.Label()
        Me.txtEle_3 = New System.Windows.Forms.TextBox()
        Me.btnEle_3 = New braraZo.ctlBotonBouncingHover()
        Me.Panel1 = New System.Windows.Forms.Panel()
        Me.lblEle_2 = New System.Windows.Forms.Label()
        Me.txtEle_2 = New System.Windows.Forms.TextBox()
        Me.btnEle_2 = New braraZo.ctlBotonBouncingHover()
        Me.picEle_0 = New System.Windows.Forms.Panel()
        Me.lblEle_1 = New System.Windows.Forms.Label()
        Me.txtEle_1 = New System.Windows.Forms.TextBox()
        Me.btnEle_1 = New braraZo.ctlBotonBouncingHover()
        Me.picTitulo_1 = New System.Windows.Forms.Panel()
        Me.lblTitulo = New System.Windows.Forms.Label()
        Me.Button1 = New System.Windows.Forms.Button()
        Me.CtlPanelRelleno3 = New braraZo.ctlPanelRelleno()
        Me.CheckBox3 = New System.Windows.Forms.CheckBox()
        Me.CheckBox2 = New System.Windows.Forms.CheckBox()
        Me.CtlPanelRelleno1 = New braraZo.ctlPanelRelleno()
        Me.CtlPanelRelleno2 = New braraZo.ctlPanelRelleno()
        Me.CtlBotonBouncingHover4 = New braraZo.ctlBotonBouncingHover()
        Me.CtlBotonBouncingHover3 = New braraZo.ctlBotonBouncingHover()
        Me.optBoton_1 = New braraZo.ctlBotonBouncingHover()
        Me.optBoton_0 = New braraZo.ctlBotonBouncingHover()
        Me.CtlBotonBouncingHover2 = New braraZo.ctlBotonBouncingHover()
        Me.CtlBotonBouncingHover1 = New braraZo.ctlBotonBouncingHover()
        CType(Me.DataGrid1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.GroupBox1.SuspendLayout()
        Me.GroupBox3.SuspendLayout()
        Me.GroupBox2.SuspendLayout()
        Me.GroupBox4.SuspendLayout()
        Me.CtlPanelRelleno5.SuspendLayout()
        Me.CtlPanelRelleno4.SuspendLayout()
        Me.picAceptar.SuspendLayout()
        Me.Panel2.SuspendLayout()
        Me.Panel3.SuspendLayout()
        Me.Panel1.SuspendLayout()
        Me.picEle_0.SuspendLayout()
        Me.picTitulo_1.SuspendLayout()
        Me.CtlPanelRelleno3.SuspendLayout()
        Me.CtlPanelRelleno1.SuspendLayout()
        Me.CtlPanelRelleno2.SuspendLayout()
        Me.SuspendLayout()
        '
        'DataGrid1
        '
        Me.DataGrid1.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.DataGrid1.DataMember = ""
        Me.DataGrid1.HeaderForeColor = System.Drawing.SystemColors.ControlText
        Me.DataGrid1.Location = New System.Drawing.Point(0, 105)
        Me.DataGrid1.Name = "DataGrid1"
        Me.DataGrid1.Size = New System.Drawing.Size(216, 400)
        Me.DataGrid1.TabIndex = 0
        '
        'ComboBox_2
        '
        Me.ComboBox_2.Location = New System.Drawing.Point(0, 81)
        Me.ComboBox_2.Name = "ComboBox_2"
        Me.ComboBox_2.Size = New System.Drawing.Size(216, 21)
        Me.ComboBox_2.TabIndex = 2
        Me.ComboBox_2.Text = "Seleccione la cuenca deseada"
        '
        'lblDatos_0
        '
        Me.lblDatos_0.AutoSize = True
        Me.lblDatos_0.BackColor = System.Drawing.Color.Transparent
        Me.lblDatos_0.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblDatos_0.ForeColor = System.Drawing.Color.Black
        Me.lblDatos_0.Location = New System.Drawing.Point(0, 64)
        Me.lblDatos_0.Name = "lblDatos_0"
        Me.lblDatos_0.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lblDatos_0.Size = New System.Drawing.Size(44, 13)
        Me.lblDatos_0.TabIndex = 24
        Me.lblDatos_0.Text = "Cuenca"
        '
        'GroupBox1
        '
        Me.GroupBox1.Controls.Add(Me.Label2)
        Me.GroupBox1.Controls.Add(Me.CtlBotonBouncingHover5)
        Me.GroupBox1.Controls.Add(Me.txtDatos_29)
        Me.GroupBox1.Controls.Add(Me.Label47)
        Me.GroupBox1.Controls.Add(Me.Label45)
        Me.GroupBox1.Controls.Add(Me.Label46)
        Me.GroupBox1.Controls.Add(Me.txtDatos_28)
        Me.GroupBox1.Controls.Add(Me.Label43)
        Me.GroupBox1.Controls.Add(Me.txtDatos_27)
        Me.GroupBox1.Controls.Add(Me.txtDatos_26)
        Me.GroupBox1.Controls.Add(Me.Label42)
        Me.GroupBox1.Controls.Add(Me.txtDatos_25)
        Me.GroupBox1.Controls.Add(Me.txtDatos_24)
        Me.GroupBox1.Controls.Add(Me.txtDatos_23)
        Me.GroupBox1.Controls.Add(Me.txtDatos_22)
        Me.GroupBox1.Controls.Add(Me.txtDatos_21)
        Me.GroupBox1.Controls.Add(Me.txtDatos_20)
        Me.GroupBox1.Controls.Add(Me.txtDatos_19)
        Me.GroupBox1.Controls.Add(Me.Label40)
        Me.GroupBox1.Controls.Add(Me.Label41)
        Me.GroupBox1.Controls.Add(Me.GroupBox3)
        Me.GroupBox1.Controls.Add(Me.GroupBox2)
        Me.GroupBox1.Controls.Add(Me.Label32)
        Me.GroupBox1.Controls.Add(Me.Label33)
        Me.GroupBox1.Controls.Add(Me.Label34)
        Me.GroupBox1.Controls.Add(Me.Label35)
        Me.GroupBox1.Controls.Add(Me.Label36)
        Me.GroupBox1.Controls.Add(Me.Label37)
        Me.GroupBox1.Controls.Add(Me.Label38)
        Me.GroupBox1.Controls.Add(Me.Label39)
        Me.GroupBox1.Controls.Add(Me.Label30)
        Me.GroupBox1.Controls.Add(Me.Label31)
        Me.GroupBox1.Controls.Add(Me.txtDatos_4)
        Me.GroupBox1.Controls.Add(Me.Label28)
        Me.GroupBox1.Controls.Add(Me.Label24)
        Me.GroupBox1.Controls.Add(Me.Label25)
        Me.GroupBox1.Controls.Add(Me.txtDatos_18)
        Me.GroupBox1.Controls.Add(Me.Label26)
        Me.GroupBox1.Controls.Add(Me.Label27)
        Me.GroupBox1.Controls.Add(Me.txtDatos_17)
        Me.GroupBox1.Controls.Add(Me.Label9)
        Me.GroupBox1.Controls.Add(Me.Label10)
        Me.GroupBox1.Controls.Add(Me.txtDatos_16)
        Me.GroupBox1.Controls.Add(Me.Label22)
        Me.GroupBox1.Controls.Add(Me.Label23)
        Me.GroupBox1.Controls.Add(Me.txtDatos_15)
        Me.GroupBox1.Controls.Add(Me.Label4)
        Me.GroupBox1.Controls.Add(Me.Label6)
        Me.GroupBox1.Controls.Add(Me.txtDatos_14)
        Me.GroupBox1.Controls.Add(Me.Label7)
        Me.GroupBox1.Controls.Add(Me.Label8)
        Me.GroupBox1.Controls.Add(Me.txtDatos_13)
        Me.GroupBox1.Controls.Add(Me.Label21)
        Me.GroupBox1.Controls.Add(Me.txtDatos_10)
        Me.GroupBox1.Controls.Add(Me.txtDatos_9)
        Me.GroupBox1.Controls.Add(Me.Label20)
        Me.GroupBox1.Controls.Add(Me.Label18)
        Me.GroupBox1.Controls.Add(Me.txtDatos_8)
        Me.GroupBox1.Controls.Add(Me.txtDatos_7)
        Me.GroupBox1.Controls.Add(Me.Label15)
        Me.GroupBox1.Controls.Add(Me.Label16)
        Me.GroupBox1.Controls.Add(Me.txtDatos_12)
        Me.GroupBox1.Controls.Add(Me.txtDatos_3)
        Me.GroupBox1.Controls.Add(Me.Label14)
        Me.GroupBox1.Controls.Add(Me.txtDatos_2)
        Me.GroupBox1.Controls.Add(Me.Label13)
        Me.GroupBox1.Controls.Add(Me.txtDatos_1)
        Me.GroupBox1.Controls.Add(Me.Label12)
        Me.GroupBox1.Controls.Add(Me.txtDatos_0)
        Me.GroupBox1.Controls.Add(Me.Label11)
        Me.GroupBox1.Controls.Add(Me.Label29)
        Me.GroupBox1.Controls.Add(Me.Label5)
        Me.GroupBox1.Controls.Add(Me.txtDatos_11)
        Me.GroupBox1.Controls.Add(Me.txtDatos_6)
        Me.GroupBox1.Controls.Add(Me.txtDatos_5)
        Me.GroupBox1.Controls.Add(Me.Label17)
        Me.GroupBox1.Controls.Add(Me.Label19)
        Me.GroupBox1.Controls.Add(Me.Label3)
        Me.GroupBox1.Controls.Add(Me.Label1)
        Me.GroupBox1.Location = New System.Drawing.Point(219, 4)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(381, 502)
        Me.GroupBox1.TabIndex = 25
        Me.GroupBox1.TabStop = False
        Me.GroupBox1.Text = "Datos de la presa"
        '
        'Label2
        '
        Me.Label2.BackColor = System.Drawing.Color.Transparent
        Me.Label2.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label2.Location = New System.Drawing.Point(30, 67)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(132, 15)
        Me.Label2.TabIndex = 3
        Me.Label2.Text = "Coordenadas UTM"
        '
        'CtlBotonBouncingHover5
        '
        Me.CtlBotonBouncingHover5.AlternativeGroup = Nothing
        Me.CtlBotonBouncingHover5.BackColor1 = System.Drawing.SystemColors.Info
        Me.CtlBotonBouncingHover5.BackColor2 = System.Drawing.SystemColors.Control
        Me.CtlBotonBouncingHover5.BorderHoverColor = System.Drawing.SystemColors.Highlight
        Me.CtlBotonBouncingHover5.BorderNormalColor = System.Drawing.SystemColors.ControlDark
        Me.CtlBotonBouncingHover5.ButtonType = braraZo.ctlBotonBouncingHover.BouncingHoverButtonType.Normal
        Me.CtlBotonBouncingHover5.ClickColor1 = System.Drawing.SystemColors.Highlight
        Me.CtlBotonBouncingHover5.ClickColor2 = System.Drawing.SystemColors.Window
        Me.CtlBotonBouncingHover5.FlatStyle = braraZo.ctlBotonBouncingHover.FltStyle.Standard
        Me.CtlBotonBouncingHover5.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CtlBotonBouncingHover5.HoverColor1 = System.Drawing.SystemColors.Window
        Me.CtlBotonBouncingHover5.HoverColor2 = System.Drawing.SystemColors.Highlight
        Me.CtlBotonBouncingHover5.HoverForeColor = System.Drawing.SystemColors.ControlText
        Me.CtlBotonBouncingHover5.Location = New System.Drawing.Point(101, 8)
        Me.CtlBotonBouncingHover5.Name = "CtlBotonBouncingHover5"
        Me.CtlBotonBouncingHover5.Relleno = funGDI.funRelleno.tipoGradiente.Ninguno
        Me.CtlBotonBouncingHover5.SelectedColor1 = System.Drawing.Color.Khaki
        Me.CtlBotonBouncingHover5.SelectedColor2 = System.Drawing.Color.DarkGoldenrod
        Me.CtlBotonBouncingHover5.SelectedForeColor = System.Drawing.SystemColors.ControlText
        Me.CtlBotonBouncingHover5.SelectedHoverColor1 = System.Drawing.Color.DarkGoldenrod
        Me.CtlBotonBouncingHover5.SelectedHoverColor2 = System.Drawing.Color.Khaki
        Me.CtlBotonBouncingHover5.SelectedText = Nothing
        Me.CtlBotonBouncingHover5.Size = New System.Drawing.Size(22, 21)
        Me.CtlBotonBouncingHover5.TabIndex = 92
        Me.CtlBotonBouncingHover5.Text = "P"
        Me.CtlBotonBouncingHover5.UseVisualStyleBackColor = True
        '
        'txtDatos_29
        '
        Me.txtDatos_29.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.txtDatos_29.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtDatos_29.Location = New System.Drawing.Point(13, 448)
        Me.txtDatos_29.Multiline = True
        Me.txtDatos_29.Name = "txtDatos_29"
        Me.txtDatos_29.Size = New System.Drawing.Size(356, 50)
        Me.txtDatos_29.TabIndex = 90
        '
        'Label47
        '
        Me.Label47.AutoSize = True
        Me.Label47.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label47.Location = New System.Drawing.Point(13, 434)
        Me.Label47.Name = "Label47"
        Me.Label47.Size = New System.Drawing.Size(91, 13)
        Me.Label47.TabIndex = 91
        Me.Label47.Text = "Observaciones"
        Me.Label47.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label45
        '
        Me.Label45.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label45.Location = New System.Drawing.Point(343, 367)
        Me.Label45.Name = "Label45"
        Me.Label45.Size = New System.Drawing.Size(36, 24)
        Me.Label45.TabIndex = 89
        Me.Label45.Text = "€/m3"
        Me.Label45.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label46
        '
        Me.Label46.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label46.Location = New System.Drawing.Point(179, 366)
        Me.Label46.Name = "Label46"
        Me.Label46.Size = New System.Drawing.Size(66, 26)
        Me.Label46.TabIndex = 88
        Me.Label46.Text = "Coste estimado"
        Me.Label46.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'txtDatos_28
        '
        Me.txtDatos_28.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.txtDatos_28.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtDatos_28.Location = New System.Drawing.Point(275, 368)
        Me.txtDatos_28.Name = "txtDatos_28"
        Me.txtDatos_28.Size = New System.Drawing.Size(68, 20)
        Me.txtDatos_28.TabIndex = 87
        Me.txtDatos_28.Text = "8.888'88"
        Me.txtDatos_28.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'Label43
        '
        Me.Label43.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label43.Location = New System.Drawing.Point(343, 222)
        Me.Label43.Name = "Label43"
        Me.Label43.Size = New System.Drawing.Size(24, 24)
        Me.Label43.TabIndex = 86
        Me.Label43.Text = "%"
        Me.Label43.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'txtDatos_27
        '
        Me.txtDatos_27.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.txtDatos_27.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtDatos_27.Location = New System.Drawing.Point(96, 120)
        Me.txtDatos_27.Name = "txtDatos_27"
        Me.txtDatos_27.Size = New System.Drawing.Size(78, 20)
        Me.txtDatos_27.TabIndex = 85
        Me.txtDatos_27.Text = "8.888.888"
        Me.txtDatos_27.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'txtDatos_26
        '
        Me.txtDatos_26.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.txtDatos_26.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtDatos_26.Location = New System.Drawing.Point(16, 120)
        Me.txtDatos_26.Name = "txtDatos_26"
        Me.txtDatos_26.Size = New System.Drawing.Size(72, 20)
        Me.txtDatos_26.TabIndex = 84
        Me.txtDatos_26.Text = "888.888"
        Me.txtDatos_26.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'Label42
        '
        Me.Label42.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label42.Location = New System.Drawing.Point(343, 197)
        Me.Label42.Name = "Label42"
        Me.Label42.Size = New System.Drawing.Size(24, 24)
        Me.Label42.TabIndex = 83
        Me.Label42.Text = "%"
        Me.Label42.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'txtDatos_25
        '
        Me.txtDatos_25.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.txtDatos_25.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtDatos_25.Location = New System.Drawing.Point(275, 174)
        Me.txtDatos_25.Name = "txtDatos_25"
        Me.txtDatos_25.Size = New System.Drawing.Size(68, 20)
        Me.txtDatos_25.TabIndex = 80
        Me.txtDatos_25.Text = "8.888'88"
        Me.txtDatos_25.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'txtDatos_24
        '
        Me.txtDatos_24.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.txtDatos_24.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtDatos_24.Location = New System.Drawing.Point(275, 339)
        Me.txtDatos_24.Name = "txtDatos_24"
        Me.txtDatos_24.Size = New System.Drawing.Size(68, 20)
        Me.txtDatos_24.TabIndex = 75
        Me.txtDatos_24.Text = "8.888'88"
        Me.txtDatos_24.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'txtDatos_23
        '
        Me.txtDatos_23.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.txtDatos_23.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtDatos_23.Location = New System.Drawing.Point(275, 311)
        Me.txtDatos_23.Name = "txtDatos_23"
        Me.txtDatos_23.Size = New System.Drawing.Size(68, 20)
        Me.txtDatos_23.TabIndex = 72
        Me.txtDatos_23.Text = "8.888'88"
        Me.txtDatos_23.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'txtDatos_22
        '
        Me.txtDatos_22.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.txtDatos_22.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtDatos_22.Location = New System.Drawing.Point(275, 282)
        Me.txtDatos_22.Name = "txtDatos_22"
        Me.txtDatos_22.Size = New System.Drawing.Size(68, 20)
        Me.txtDatos_22.TabIndex = 69
        Me.txtDatos_22.Text = "8.888'88"
        Me.txtDatos_22.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'txtDatos_21
        '
        Me.txtDatos_21.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.txtDatos_21.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtDatos_21.Location = New System.Drawing.Point(275, 256)
        Me.txtDatos_21.Name = "txtDatos_21"
        Me.txtDatos_21.Size = New System.Drawing.Size(68, 20)
        Me.txtDatos_21.TabIndex = 66
        Me.txtDatos_21.Text = "8.888'88"
        Me.txtDatos_21.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'txtDatos_20
        '
        Me.txtDatos_20.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.txtDatos_20.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtDatos_20.Location = New System.Drawing.Point(275, 226)
        Me.txtDatos_20.Name = "txtDatos_20"
        Me.txtDatos_20.Size = New System.Drawing.Size(68, 20)
        Me.txtDatos_20.TabIndex = 64
        Me.txtDatos_20.Text = "8.888'88"
        Me.txtDatos_20.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'txtDatos_19
        '
        Me.txtDatos_19.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.txtDatos_19.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtDatos_19.Location = New System.Drawing.Point(275, 200)
        Me.txtDatos_19.Name = "txtDatos_19"
        Me.txtDatos_19.Size = New System.Drawing.Size(68, 20)
        Me.txtDatos_19.TabIndex = 62
        Me.txtDatos_19.Text = "8.888'88"
        Me.txtDatos_19.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'Label40
        '
        Me.Label40.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label40.Location = New System.Drawing.Point(343, 171)
        Me.Label40.Name = "Label40"
        Me.Label40.Size = New System.Drawing.Size(24, 24)
        Me.Label40.TabIndex = 82
        Me.Label40.Text = "m."
        Me.Label40.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label41
        '
        Me.Label41.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label41.Location = New System.Drawing.Point(187, 172)
        Me.Label41.Name = "Label41"
        Me.Label41.Size = New System.Drawing.Size(56, 26)
        Me.Label41.TabIndex = 81
        Me.Label41.Text = "Altura media"
        Me.Label41.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'GroupBox3
        '
        Me.GroupBox3.Controls.Add(Me.TextBox1)
        Me.GroupBox3.Controls.Add(Me.optDatos_3)
        Me.GroupBox3.Controls.Add(Me.optDatos_2)
        Me.GroupBox3.Location = New System.Drawing.Point(216, 396)
        Me.GroupBox3.Name = "GroupBox3"
        Me.GroupBox3.Size = New System.Drawing.Size(128, 36)
        Me.GroupBox3.TabIndex = 79
        Me.GroupBox3.TabStop = False
        Me.GroupBox3.Text = "Restricción Alto/2"
        '
        'TextBox1
        '
        Me.TextBox1.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.TextBox1.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TextBox1.Location = New System.Drawing.Point(83, 12)
        Me.TextBox1.Name = "TextBox1"
        Me.TextBox1.Size = New System.Drawing.Size(39, 20)
        Me.TextBox1.TabIndex = 84
        Me.TextBox1.Text = "8.888'88"
        Me.TextBox1.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'optDatos_3
        '
        Me.optDatos_3.Location = New System.Drawing.Point(42, 15)
        Me.optDatos_3.Name = "optDatos_3"
        Me.optDatos_3.Size = New System.Drawing.Size(39, 16)
        Me.optDatos_3.TabIndex = 1
        Me.optDatos_3.Text = "No"
        '
        'optDatos_2
        '
        Me.optDatos_2.Location = New System.Drawing.Point(6, 15)
        Me.optDatos_2.Name = "optDatos_2"
        Me.optDatos_2.Size = New System.Drawing.Size(40, 16)
        Me.optDatos_2.TabIndex = 0
        Me.optDatos_2.Text = "Sí"
        '
        'GroupBox2
        '
        Me.GroupBox2.Controls.Add(Me.TextBox2)
        Me.GroupBox2.Controls.Add(Me.optDatos_1)
        Me.GroupBox2.Controls.Add(Me.optDatos_0)
        Me.GroupBox2.Location = New System.Drawing.Point(40, 396)
        Me.GroupBox2.Name = "GroupBox2"
        Me.GroupBox2.Size = New System.Drawing.Size(128, 36)
        Me.GroupBox2.TabIndex = 78
        Me.GroupBox2.TabStop = False
        Me.GroupBox2.Text = "Restricción Ancho^2"
        '
        'TextBox2
        '
        Me.TextBox2.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.TextBox2.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TextBox2.Location = New System.Drawing.Point(84, 12)
        Me.TextBox2.Name = "TextBox2"
        Me.TextBox2.Size = New System.Drawing.Size(39, 20)
        Me.TextBox2.TabIndex = 85
        Me.TextBox2.Text = "8.888'88"
        Me.TextBox2.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'optDatos_1
        '
        Me.optDatos_1.Location = New System.Drawing.Point(45, 15)
        Me.optDatos_1.Name = "optDatos_1"
        Me.optDatos_1.Size = New System.Drawing.Size(39, 16)
        Me.optDatos_1.TabIndex = 1
        Me.optDatos_1.Text = "No"
        '
        'optDatos_0
        '
        Me.optDatos_0.Location = New System.Drawing.Point(7, 15)
        Me.optDatos_0.Name = "optDatos_0"
        Me.optDatos_0.Size = New System.Drawing.Size(40, 16)
        Me.optDatos_0.TabIndex = 0
        Me.optDatos_0.Text = "Sí"
        '
        'Label32
        '
        Me.Label32.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label32.Location = New System.Drawing.Point(343, 336)
        Me.Label32.Name = "Label32"
        Me.Label32.Size = New System.Drawing.Size(24, 24)
        Me.Label32.TabIndex = 77
        Me.Label32.Text = "%"
        Me.Label32.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label33
        '
        Me.Label33.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label33.Location = New System.Drawing.Point(179, 339)
        Me.Label33.Name = "Label33"
        Me.Label33.Size = New System.Drawing.Size(86, 26)
        Me.Label33.TabIndex = 76
        Me.Label33.Text = "Suelos utilizables"
        Me.Label33.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label34
        '
        Me.Label34.AutoSize = True
        Me.Label34.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label34.Location = New System.Drawing.Point(343, 311)
        Me.Label34.Name = "Label34"
        Me.Label34.Size = New System.Drawing.Size(16, 13)
        Me.Label34.TabIndex = 74
        Me.Label34.Text = "%"
        Me.Label34.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label35
        '
        Me.Label35.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label35.Location = New System.Drawing.Point(179, 311)
        Me.Label35.Name = "Label35"
        Me.Label35.Size = New System.Drawing.Size(96, 26)
        Me.Label35.TabIndex = 73
        Me.Label35.Text = "Superficie poco permeable"
        Me.Label35.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label36
        '
        Me.Label36.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label36.Location = New System.Drawing.Point(343, 279)
        Me.Label36.Name = "Label36"
        Me.Label36.Size = New System.Drawing.Size(24, 24)
        Me.Label36.TabIndex = 71
        Me.Label36.Text = "%"
        Me.Label36.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label37
        '
        Me.Label37.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label37.Location = New System.Drawing.Point(187, 282)
        Me.Label37.Name = "Label37"
        Me.Label37.Size = New System.Drawing.Size(88, 26)
        Me.Label37.TabIndex = 70
        Me.Label37.Text = "Coeficiente escorrentía"
        Me.Label37.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label38
        '
        Me.Label38.AutoSize = True
        Me.Label38.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label38.Location = New System.Drawing.Point(343, 261)
        Me.Label38.Name = "Label38"
        Me.Label38.Size = New System.Drawing.Size(29, 13)
        Me.Label38.TabIndex = 68
        Me.Label38.Text = "mm."
        Me.Label38.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label39
        '
        Me.Label39.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label39.Location = New System.Drawing.Point(187, 254)
        Me.Label39.Name = "Label39"
        Me.Label39.Size = New System.Drawing.Size(88, 26)
        Me.Label39.TabIndex = 67
        Me.Label39.Text = "Precipitación media anual"
        Me.Label39.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label30
        '
        Me.Label30.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label30.Location = New System.Drawing.Point(187, 224)
        Me.Label30.Name = "Label30"
        Me.Label30.Size = New System.Drawing.Size(88, 26)
        Me.Label30.TabIndex = 65
        Me.Label30.Text = "Dias con agua"
        Me.Label30.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label31
        '
        Me.Label31.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label31.Location = New System.Drawing.Point(187, 198)
        Me.Label31.Name = "Label31"
        Me.Label31.Size = New System.Drawing.Size(88, 24)
        Me.Label31.TabIndex = 63
        Me.Label31.Text = "Regulación"
        Me.Label31.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'txtDatos_4
        '
        Me.txtDatos_4.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.txtDatos_4.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtDatos_4.Location = New System.Drawing.Point(318, 42)
        Me.txtDatos_4.Name = "txtDatos_4"
        Me.txtDatos_4.Size = New System.Drawing.Size(45, 20)
        Me.txtDatos_4.TabIndex = 60
        Me.txtDatos_4.Text = "0001"
        Me.txtDatos_4.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'Label28
        '
        Me.Label28.AutoSize = True
        Me.Label28.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label28.Location = New System.Drawing.Point(310, 24)
        Me.Label28.Name = "Label28"
        Me.Label28.Size = New System.Drawing.Size(69, 13)
        Me.Label28.TabIndex = 61
        Me.Label28.Text = "Referencia"
        Me.Label28.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label24
        '
        Me.Label24.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label24.Location = New System.Drawing.Point(144, 368)
        Me.Label24.Name = "Label24"
        Me.Label24.Size = New System.Drawing.Size(24, 24)
        Me.Label24.TabIndex = 59
        Me.Label24.Text = "m3."
        Me.Label24.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label25
        '
        Me.Label25.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label25.Location = New System.Drawing.Point(7, 368)
        Me.Label25.Name = "Label25"
        Me.Label25.Size = New System.Drawing.Size(62, 26)
        Me.Label25.TabIndex = 58
        Me.Label25.Text = "Volumen rebosado"
        Me.Label25.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'txtDatos_18
        '
        Me.txtDatos_18.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.txtDatos_18.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtDatos_18.Location = New System.Drawing.Point(76, 368)
        Me.txtDatos_18.Name = "txtDatos_18"
        Me.txtDatos_18.Size = New System.Drawing.Size(68, 20)
        Me.txtDatos_18.TabIndex = 57
        Me.txtDatos_18.Text = "8.888'88"
        Me.txtDatos_18.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'Label26
        '
        Me.Label26.AutoSize = True
        Me.Label26.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label26.Location = New System.Drawing.Point(144, 336)
        Me.Label26.Name = "Label26"
        Me.Label26.Size = New System.Drawing.Size(27, 13)
        Me.Label26.TabIndex = 56
        Me.Label26.Text = "m3."
        Me.Label26.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label27
        '
        Me.Label27.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label27.Location = New System.Drawing.Point(7, 336)
        Me.Label27.Name = "Label27"
        Me.Label27.Size = New System.Drawing.Size(62, 26)
        Me.Label27.TabIndex = 55
        Me.Label27.Text = "Volumen regulado"
        Me.Label27.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'txtDatos_17
        '
        Me.txtDatos_17.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.txtDatos_17.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtDatos_17.Location = New System.Drawing.Point(76, 336)
        Me.txtDatos_17.Name = "txtDatos_17"
        Me.txtDatos_17.Size = New System.Drawing.Size(68, 20)
        Me.txtDatos_17.TabIndex = 54
        Me.txtDatos_17.Text = "8.888'88"
        Me.txtDatos_17.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'Label9
        '
        Me.Label9.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label9.Location = New System.Drawing.Point(144, 304)
        Me.Label9.Name = "Label9"
        Me.Label9.Size = New System.Drawing.Size(24, 24)
        Me.Label9.TabIndex = 53
        Me.Label9.Text = "m3."
        Me.Label9.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label10
        '
        Me.Label10.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label10.Location = New System.Drawing.Point(7, 304)
        Me.Label10.Name = "Label10"
        Me.Label10.Size = New System.Drawing.Size(68, 26)
        Me.Label10.TabIndex = 52
        Me.Label10.Text = "Aportación anual"
        Me.Label10.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'txtDatos_16
        '
        Me.txtDatos_16.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.txtDatos_16.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtDatos_16.Location = New System.Drawing.Point(76, 304)
        Me.txtDatos_16.Name = "txtDatos_16"
        Me.txtDatos_16.Size = New System.Drawing.Size(68, 20)
        Me.txtDatos_16.TabIndex = 51
        Me.txtDatos_16.Text = "8.888'88"
        Me.txtDatos_16.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'Label22
        '
        Me.Label22.AutoSize = True
        Me.Label22.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label22.Location = New System.Drawing.Point(144, 272)
        Me.Label22.Name = "Label22"
        Me.Label22.Size = New System.Drawing.Size(34, 13)
        Me.Label22.TabIndex = 50
        Me.Label22.Text = "km2."
        Me.Label22.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label23
        '
        Me.Label23.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label23.Location = New System.Drawing.Point(11, 271)
        Me.Label23.Name = "Label23"
        Me.Label23.Size = New System.Drawing.Size(64, 26)
        Me.Label23.TabIndex = 49
        Me.Label23.Text = "Cuenca vertiente"
        Me.Label23.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'txtDatos_15
        '
        Me.txtDatos_15.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.txtDatos_15.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtDatos_15.Location = New System.Drawing.Point(76, 272)
        Me.txtDatos_15.Name = "txtDatos_15"
        Me.txtDatos_15.Size = New System.Drawing.Size(68, 20)
        Me.txtDatos_15.TabIndex = 48
        Me.txtDatos_15.Text = "8.888'88"
        Me.txtDatos_15.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'Label4
        '
        Me.Label4.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label4.Location = New System.Drawing.Point(144, 237)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(24, 24)
        Me.Label4.TabIndex = 47
        Me.Label4.Text = "m3."
        Me.Label4.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label6
        '
        Me.Label6.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label6.Location = New System.Drawing.Point(11, 239)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(56, 26)
        Me.Label6.TabIndex = 46
        Me.Label6.Text = "Vol. Embalse"
        Me.Label6.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'txtDatos_14
        '
        Me.txtDatos_14.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.txtDatos_14.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtDatos_14.Location = New System.Drawing.Point(76, 240)
        Me.txtDatos_14.Name = "txtDatos_14"
        Me.txtDatos_14.Size = New System.Drawing.Size(68, 20)
        Me.txtDatos_14.TabIndex = 45
        Me.txtDatos_14.Text = "8.888'88"
        Me.txtDatos_14.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'Label7
        '
        Me.Label7.AutoSize = True
        Me.Label7.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label7.Location = New System.Drawing.Point(144, 208)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(34, 13)
        Me.Label7.TabIndex = 44
        Me.Label7.Text = "km2."
        Me.Label7.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label8
        '
        Me.Label8.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label8.Location = New System.Drawing.Point(11, 208)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(56, 26)
        Me.Label8.TabIndex = 43
        Me.Label8.Text = "Sup. Embalse"
        Me.Label8.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'txtDatos_13
        '
        Me.txtDatos_13.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.txtDatos_13.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtDatos_13.Location = New System.Drawing.Point(76, 208)
        Me.txtDatos_13.Name = "txtDatos_13"
        Me.txtDatos_13.Size = New System.Drawing.Size(68, 20)
        Me.txtDatos_13.TabIndex = 42
        Me.txtDatos_13.Text = "8.888'88"
        Me.txtDatos_13.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'Label21
        '
        Me.Label21.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label21.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.Label21.Location = New System.Drawing.Point(186, 144)
        Me.Label21.Name = "Label21"
        Me.Label21.Size = New System.Drawing.Size(58, 26)
        Me.Label21.TabIndex = 41
        Me.Label21.Text = "Hastial izquierdo"
        Me.Label21.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'txtDatos_10
        '
        Me.txtDatos_10.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.txtDatos_10.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtDatos_10.Location = New System.Drawing.Point(315, 146)
        Me.txtDatos_10.Name = "txtDatos_10"
        Me.txtDatos_10.Size = New System.Drawing.Size(61, 20)
        Me.txtDatos_10.TabIndex = 40
        Me.txtDatos_10.Text = "8.888.888"
        Me.txtDatos_10.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'txtDatos_9
        '
        Me.txtDatos_9.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.txtDatos_9.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtDatos_9.Location = New System.Drawing.Point(250, 146)
        Me.txtDatos_9.Name = "txtDatos_9"
        Me.txtDatos_9.Size = New System.Drawing.Size(61, 20)
        Me.txtDatos_9.TabIndex = 39
        Me.txtDatos_9.Text = "888.888"
        Me.txtDatos_9.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'Label20
        '
        Me.Label20.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label20.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.Label20.Location = New System.Drawing.Point(187, 116)
        Me.Label20.Name = "Label20"
        Me.Label20.Size = New System.Drawing.Size(56, 26)
        Me.Label20.TabIndex = 38
        Me.Label20.Text = "Hastial derecho"
        Me.Label20.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label18
        '
        Me.Label18.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label18.Location = New System.Drawing.Point(246, 79)
        Me.Label18.Name = "Label18"
        Me.Label18.Size = New System.Drawing.Size(129, 16)
        Me.Label18.TabIndex = 34
        Me.Label18.Text = "Coordenadas UTM"
        Me.Label18.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'txtDatos_8
        '
        Me.txtDatos_8.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.txtDatos_8.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtDatos_8.Location = New System.Drawing.Point(315, 119)
        Me.txtDatos_8.Name = "txtDatos_8"
        Me.txtDatos_8.Size = New System.Drawing.Size(61, 20)
        Me.txtDatos_8.TabIndex = 37
        Me.txtDatos_8.Text = "8.888.888"
        Me.txtDatos_8.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'txtDatos_7
        '
        Me.txtDatos_7.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.txtDatos_7.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtDatos_7.Location = New System.Drawing.Point(250, 119)
        Me.txtDatos_7.Name = "txtDatos_7"
        Me.txtDatos_7.Size = New System.Drawing.Size(61, 20)
        Me.txtDatos_7.TabIndex = 35
        Me.txtDatos_7.Text = "888.888"
        Me.txtDatos_7.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'Label15
        '
        Me.Label15.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label15.Location = New System.Drawing.Point(144, 173)
        Me.Label15.Name = "Label15"
        Me.Label15.Size = New System.Drawing.Size(24, 24)
        Me.Label15.TabIndex = 32
        Me.Label15.Text = "m."
        Me.Label15.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label16
        '
        Me.Label16.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label16.Location = New System.Drawing.Point(11, 174)
        Me.Label16.Name = "Label16"
        Me.Label16.Size = New System.Drawing.Size(56, 24)
        Me.Label16.TabIndex = 31
        Me.Label16.Text = "Alto"
        Me.Label16.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'txtDatos_12
        '
        Me.txtDatos_12.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.txtDatos_12.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtDatos_12.Location = New System.Drawing.Point(76, 176)
        Me.txtDatos_12.Name = "txtDatos_12"
        Me.txtDatos_12.Size = New System.Drawing.Size(68, 20)
        Me.txtDatos_12.TabIndex = 30
        Me.txtDatos_12.Text = "8.888'88"
        Me.txtDatos_12.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'txtDatos_3
        '
        Me.txtDatos_3.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.txtDatos_3.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtDatos_3.Location = New System.Drawing.Point(249, 42)
        Me.txtDatos_3.Name = "txtDatos_3"
        Me.txtDatos_3.Size = New System.Drawing.Size(45, 20)
        Me.txtDatos_3.TabIndex = 28
        Me.txtDatos_3.Text = "11"
        Me.txtDatos_3.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'Label14
        '
        Me.Label14.AutoSize = True
        Me.Label14.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label14.Location = New System.Drawing.Point(253, 24)
        Me.Label14.Name = "Label14"
        Me.Label14.Size = New System.Drawing.Size(40, 13)
        Me.Label14.TabIndex = 29
        Me.Label14.Text = "Punto"
        Me.Label14.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'txtDatos_2
        '
        Me.txtDatos_2.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.txtDatos_2.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtDatos_2.Location = New System.Drawing.Point(193, 42)
        Me.txtDatos_2.Name = "txtDatos_2"
        Me.txtDatos_2.Size = New System.Drawing.Size(45, 20)
        Me.txtDatos_2.TabIndex = 26
        Me.txtDatos_2.Text = "33"
        Me.txtDatos_2.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'Label13
        '
        Me.Label13.AutoSize = True
        Me.Label13.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label13.Location = New System.Drawing.Point(196, 24)
        Me.Label13.Name = "Label13"
        Me.Label13.Size = New System.Drawing.Size(42, 13)
        Me.Label13.TabIndex = 27
        Me.Label13.Text = "Tramo"
        Me.Label13.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'txtDatos_1
        '
        Me.txtDatos_1.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.txtDatos_1.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtDatos_1.Location = New System.Drawing.Point(137, 42)
        Me.txtDatos_1.Name = "txtDatos_1"
        Me.txtDatos_1.Size = New System.Drawing.Size(45, 20)
        Me.txtDatos_1.TabIndex = 24
        Me.txtDatos_1.Text = "7045"
        Me.txtDatos_1.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'Label12
        '
        Me.Label12.AutoSize = True
        Me.Label12.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label12.Location = New System.Drawing.Point(137, 24)
        Me.Label12.Name = "Label12"
        Me.Label12.Size = New System.Drawing.Size(50, 13)
        Me.Label12.TabIndex = 25
        Me.Label12.Text = "Cuenca"
        Me.Label12.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'txtDatos_0
        '
        Me.txtDatos_0.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.txtDatos_0.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtDatos_0.Location = New System.Drawing.Point(16, 42)
        Me.txtDatos_0.Name = "txtDatos_0"
        Me.txtDatos_0.Size = New System.Drawing.Size(88, 20)
        Me.txtDatos_0.TabIndex = 22
        Me.txtDatos_0.Text = "704503301110"
        Me.txtDatos_0.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'Label11
        '
        Me.Label11.AutoSize = True
        Me.Label11.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label11.Location = New System.Drawing.Point(16, 24)
        Me.Label11.Name = "Label11"
        Me.Label11.Size = New System.Drawing.Size(31, 13)
        Me.Label11.TabIndex = 23
        Me.Label11.Text = "Item"
        Me.Label11.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label29
        '
        Me.Label29.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label29.Location = New System.Drawing.Point(144, 149)
        Me.Label29.Name = "Label29"
        Me.Label29.Size = New System.Drawing.Size(24, 24)
        Me.Label29.TabIndex = 21
        Me.Label29.Text = "m."
        Me.Label29.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label5
        '
        Me.Label5.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label5.Location = New System.Drawing.Point(11, 150)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(56, 24)
        Me.Label5.TabIndex = 9
        Me.Label5.Text = "Ancho"
        Me.Label5.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'txtDatos_11
        '
        Me.txtDatos_11.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.txtDatos_11.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtDatos_11.Location = New System.Drawing.Point(76, 152)
        Me.txtDatos_11.Name = "txtDatos_11"
        Me.txtDatos_11.Size = New System.Drawing.Size(68, 20)
        Me.txtDatos_11.TabIndex = 8
        Me.txtDatos_11.Text = "8.888'88"
        Me.txtDatos_11.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'txtDatos_6
        '
        Me.txtDatos_6.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.txtDatos_6.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtDatos_6.Location = New System.Drawing.Point(96, 98)
        Me.txtDatos_6.Name = "txtDatos_6"
        Me.txtDatos_6.Size = New System.Drawing.Size(78, 20)
        Me.txtDatos_6.TabIndex = 6
        Me.txtDatos_6.Text = "8.888.888"
        Me.txtDatos_6.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'txtDatos_5
        '
        Me.txtDatos_5.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.txtDatos_5.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtDatos_5.Location = New System.Drawing.Point(16, 98)
        Me.txtDatos_5.Name = "txtDatos_5"
        Me.txtDatos_5.Size = New System.Drawing.Size(72, 20)
        Me.txtDatos_5.TabIndex = 5
        Me.txtDatos_5.Text = "888.888"
        Me.txtDatos_5.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'Label17
        '
        Me.Label17.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label17.Location = New System.Drawing.Point(337, 95)
        Me.Label17.Name = "Label17"
        Me.Label17.Size = New System.Drawing.Size(16, 24)
        Me.Label17.TabIndex = 36
        Me.Label17.Text = "Y"
        Me.Label17.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Label19
        '
        Me.Label19.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label19.Location = New System.Drawing.Point(272, 95)
        Me.Label19.Name = "Label19"
        Me.Label19.Size = New System.Drawing.Size(16, 24)
        Me.Label19.TabIndex = 33
        Me.Label19.Text = "X"
        Me.Label19.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Label3
        '
        Me.Label3.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label3.Location = New System.Drawing.Point(128, 79)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(16, 24)
        Me.Label3.TabIndex = 5
        Me.Label3.Text = "Y"
        Me.Label3.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Label1
        '
        Me.Label1.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label1.Location = New System.Drawing.Point(48, 79)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(16, 24)
        Me.Label1.TabIndex = 2
        Me.Label1.Text = "X"
        Me.Label1.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'CheckBox1
        '
        Me.CheckBox1.Location = New System.Drawing.Point(62, 45)
        Me.CheckBox1.Name = "CheckBox1"
        Me.CheckBox1.Size = New System.Drawing.Size(133, 20)
        Me.CheckBox1.TabIndex = 27
        Me.CheckBox1.Text = "Encuadre automático"
        '
        'TextBox3
        '
        Me.TextBox3.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.TextBox3.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TextBox3.Location = New System.Drawing.Point(81, 45)
        Me.TextBox3.Name = "TextBox3"
        Me.TextBox3.Size = New System.Drawing.Size(102, 20)
        Me.TextBox3.TabIndex = 85
        Me.TextBox3.Text = "25000"
        Me.TextBox3.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        Me.TextBox3.Visible = False
        '
        'GroupBox4
        '
        Me.GroupBox4.BackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.GroupBox4.Controls.Add(Me.TextBox5)
        Me.GroupBox4.Controls.Add(Me.optValor_2)
        Me.GroupBox4.Controls.Add(Me.TextBox4)
        Me.GroupBox4.Controls.Add(Me.optValor_1)
        Me.GroupBox4.Controls.Add(Me.optValor_0)
        Me.GroupBox4.Controls.Add(Me.btnOK_No)
        Me.GroupBox4.Controls.Add(Me.btnOK_Si)
        Me.GroupBox4.Location = New System.Drawing.Point(43, 241)
        Me.GroupBox4.Name = "GroupBox4"
        Me.GroupBox4.Size = New System.Drawing.Size(148, 96)
        Me.GroupBox4.TabIndex = 86
        Me.GroupBox4.TabStop = False
        Me.GroupBox4.Visible = False
        '
        'TextBox5
        '
        Me.TextBox5.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.TextBox5.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TextBox5.Location = New System.Drawing.Point(30, 43)
        Me.TextBox5.Name = "TextBox5"
        Me.TextBox5.Size = New System.Drawing.Size(93, 20)
        Me.TextBox5.TabIndex = 88
        Me.TextBox5.Text = "0"
        Me.TextBox5.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'optValor_2
        '
        Me.optValor_2.Location = New System.Drawing.Point(12, 45)
        Me.optValor_2.Name = "optValor_2"
        Me.optValor_2.Size = New System.Drawing.Size(13, 16)
        Me.optValor_2.TabIndex = 87
        '
        'TextBox4
        '
        Me.TextBox4.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.TextBox4.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TextBox4.Location = New System.Drawing.Point(49, 16)
        Me.TextBox4.Name = "TextBox4"
        Me.TextBox4.Size = New System.Drawing.Size(39, 20)
        Me.TextBox4.TabIndex = 86
        Me.TextBox4.Text = "0"
        Me.TextBox4.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'optValor_1
        '
        Me.optValor_1.Location = New System.Drawing.Point(12, 25)
        Me.optValor_1.Name = "optValor_1"
        Me.optValor_1.Size = New System.Drawing.Size(40, 16)
        Me.optValor_1.TabIndex = 31
        Me.optValor_1.Text = " >"
        '
        'optValor_0
        '
        Me.optValor_0.Checked = True
        Me.optValor_0.Location = New System.Drawing.Point(12, 8)
        Me.optValor_0.Name = "optValor_0"
        Me.optValor_0.Size = New System.Drawing.Size(40, 16)
        Me.optValor_0.TabIndex = 29
        Me.optValor_0.TabStop = True
        Me.optValor_0.Text = " ="
        '
        'btnOK_No
        '
        Me.btnOK_No.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnOK_No.Location = New System.Drawing.Point(76, 67)
        Me.btnOK_No.Name = "btnOK_No"
        Me.btnOK_No.Size = New System.Drawing.Size(34, 24)
        Me.btnOK_No.TabIndex = 28
        Me.btnOK_No.Text = "No"
        Me.btnOK_No.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        'btnOK_Si
        '
        Me.btnOK_Si.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnOK_Si.Location = New System.Drawing.Point(38, 67)
        Me.btnOK_Si.Name = "btnOK_Si"
        Me.btnOK_Si.Size = New System.Drawing.Size(34, 24)
        Me.btnOK_Si.TabIndex = 27
        Me.btnOK_Si.Text = "Si"
        Me.btnOK_Si.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        'CtlPanelRelleno5
        '
        Me.CtlPanelRelleno5.BackColor1 = System.Drawing.SystemColors.Control
        Me.CtlPanelRelleno5.BackColor2 = System.Drawing.SystemColors.Info
        Me.CtlPanelRelleno5.Controls.Add(Me.optBoton_3)
        Me.CtlPanelRelleno5.Controls.Add(Me.optBoton_2)
        Me.CtlPanelRelleno5.DegradadoCentral = True
        Me.CtlPanelRelleno5.Gradiente = funGDI.funRelleno.tipoGradiente.Horizontal
        Me.CtlPanelRelleno5.Location = New System.Drawing.Point(30, 350)
        Me.CtlPanelRelleno5.Name = "CtlPanelRelleno5"
        Me.CtlPanelRelleno5.Size = New System.Drawing.Size(143, 45)
        Me.CtlPanelRelleno5.TabIndex = 92
        Me.CtlPanelRelleno5.Visible = False
        '
        'optBoton_3
        '
        Me.optBoton_3.AlternativeGroup = ""
        Me.optBoton_3.BackColor1 = System.Drawing.Color.Blue
        Me.optBoton_3.BackColor2 = System.Drawing.SystemColors.Control
        Me.optBoton_3.BorderHover = True
        Me.optBoton_3.BorderHoverColor = System.Drawing.SystemColors.Highlight
        Me.optBoton_3.BorderNormalColor = System.Drawing.SystemColors.ControlDark
        Me.optBoton_3.ButtonType = braraZo.ctlBotonBouncingHover.BouncingHoverButtonType.Check
        Me.optBoton_3.ClickColor1 = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(96, Byte), Integer), CType(CType(184, Byte), Integer))
        Me.optBoton_3.ClickColor2 = System.Drawing.Color.FromArgb(CType(CType(152, Byte), Integer), CType(CType(168, Byte), Integer), CType(CType(216, Byte), Integer))
        Me.optBoton_3.DrawBorder = True
        Me.optBoton_3.FlatStyle = braraZo.ctlBotonBouncingHover.FltStyle.Standard
        Me.optBoton_3.HoverColor1 = System.Drawing.Color.FromArgb(CType(CType(152, Byte), Integer), CType(CType(168, Byte), Integer), CType(CType(216, Byte), Integer))
        Me.optBoton_3.HoverColor2 = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(96, Byte), Integer), CType(CType(184, Byte), Integer))
        Me.optBoton_3.HoverForeColor = System.Drawing.SystemColors.ControlText
        Me.optBoton_3.Image = CType(resources.GetObject("optBoton_3.Image"), System.Drawing.Image)
        Me.optBoton_3.Location = New System.Drawing.Point(38, 2)
        Me.optBoton_3.Name = "optBoton_3"
        Me.optBoton_3.Relleno = funGDI.funRelleno.tipoGradiente.Ninguno
        Me.optBoton_3.SelectedColor1 = System.Drawing.Color.Khaki
        Me.optBoton_3.SelectedColor2 = System.Drawing.Color.DarkGoldenrod
        Me.optBoton_3.SelectedForeColor = System.Drawing.SystemColors.ControlText
        Me.optBoton_3.SelectedHoverColor1 = System.Drawing.Color.DarkGoldenrod
        Me.optBoton_3.SelectedHoverColor2 = System.Drawing.Color.Khaki
        Me.optBoton_3.SelectedText = Nothing
        Me.optBoton_3.Size = New System.Drawing.Size(36, 36)
        Me.optBoton_3.TabIndex = 4
        Me.optBoton_3.UseVisualStyleBackColor = True
        '
        'optBoton_2
        '
        Me.optBoton_2.AlternativeGroup = ""
        Me.optBoton_2.BackColor1 = System.Drawing.Color.Blue
        Me.optBoton_2.BackColor2 = System.Drawing.SystemColors.Control
        Me.optBoton_2.BorderHover = True
        Me.optBoton_2.BorderHoverColor = System.Drawing.SystemColors.Highlight
        Me.optBoton_2.BorderNormalColor = System.Drawing.SystemColors.ControlDark
        Me.optBoton_2.ButtonType = braraZo.ctlBotonBouncingHover.BouncingHoverButtonType.Normal
        Me.optBoton_2.ClickColor1 = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(96, Byte), Integer), CType(CType(184, Byte), Integer))
        Me.optBoton_2.ClickColor2 = System.Drawing.Color.FromArgb(CType(CType(152, Byte), Integer), CType(CType(168, Byte), Integer), CType(CType(216, Byte), Integer))
        Me.optBoton_2.DrawBorder = True
        Me.optBoton_2.FlatStyle = braraZo.ctlBotonBouncingHover.FltStyle.Standard
        Me.optBoton_2.HoverColor1 = System.Drawing.Color.FromArgb(CType(CType(152, Byte), Integer), CType(CType(168, Byte), Integer), CType(CType(216, Byte), Integer))
        Me.optBoton_2.HoverColor2 = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(96, Byte), Integer), CType(CType(184, Byte), Integer))
        Me.optBoton_2.HoverForeColor = System.Drawing.SystemColors.ControlText
        Me.optBoton_2.Image = CType(resources.GetObject("optBoton_2.Image"), System.Drawing.Image)
        Me.optBoton_2.Location = New System.Drawing.Point(2, 2)
        Me.optBoton_2.Name = "optBoton_2"
        Me.optBoton_2.Relleno = funGDI.funRelleno.tipoGradiente.Ninguno
        Me.optBoton_2.SelectedColor1 = System.Drawing.Color.Khaki
        Me.optBoton_2.SelectedColor2 = System.Drawing.Color.DarkGoldenrod
        Me.optBoton_2.SelectedForeColor = System.Drawing.SystemColors.ControlText
        Me.optBoton_2.SelectedHoverColor1 = System.Drawing.Color.DarkGoldenrod
        Me.optBoton_2.SelectedHoverColor2 = System.Drawing.Color.Khaki
        Me.optBoton_2.SelectedText = Nothing
        Me.optBoton_2.Size = New System.Drawing.Size(36, 36)
        Me.optBoton_2.TabIndex = 3
        Me.optBoton_2.UseVisualStyleBackColor = True
        '
        'CtlPanelRelleno4
        '
        Me.CtlPanelRelleno4.BackColor1 = System.Drawing.Color.FromArgb(CType(CType(221, Byte), Integer), CType(CType(236, Byte), Integer), CType(CType(254, Byte), Integer))
        Me.CtlPanelRelleno4.BackColor2 = System.Drawing.Color.Silver
        Me.CtlPanelRelleno4.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.CtlPanelRelleno4.Controls.Add(Me.picAceptar)
        Me.CtlPanelRelleno4.Controls.Add(Me.Panel2)
        Me.CtlPanelRelleno4.Controls.Add(Me.Panel3)
        Me.CtlPanelRelleno4.Controls.Add(Me.Panel1)
        Me.CtlPanelRelleno4.Controls.Add(Me.picEle_0)
        Me.CtlPanelRelleno4.Controls.Add(Me.picTitulo_1)
        Me.CtlPanelRelleno4.DegradadoCentral = True
        Me.CtlPanelRelleno4.Gradiente = funGDI.funRelleno.tipoGradiente.Vertical
        Me.CtlPanelRelleno4.Location = New System.Drawing.Point(30, 408)
        Me.CtlPanelRelleno4.Name = "CtlPanelRelleno4"
        Me.CtlPanelRelleno4.Size = New System.Drawing.Size(165, 92)
        Me.CtlPanelRelleno4.TabIndex = 91
        Me.CtlPanelRelleno4.Visible = False
        '
        'picAceptar
        '
        Me.picAceptar.BackColor = System.Drawing.SystemColors.Control
        Me.picAceptar.Controls.Add(Me.bbb)
        Me.picAceptar.Controls.Add(Me.BAceptar_0)
        Me.picAceptar.Controls.Add(Me.BAceptar_1)
        Me.picAceptar.Cursor = System.Windows.Forms.Cursors.Default
        Me.picAceptar.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.picAceptar.ForeColor = System.Drawing.SystemColors.ControlText
        Me.picAceptar.Location = New System.Drawing.Point(0, 63)
        Me.picAceptar.Name = "picAceptar"
        Me.picAceptar.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.picAceptar.Size = New System.Drawing.Size(161, 25)
        Me.picAceptar.TabIndex = 22
        Me.picAceptar.TabStop = True
        '
        'bbb
        '
        Me.bbb.BackColor = System.Drawing.SystemColors.Control
        Me.bbb.Cursor = System.Windows.Forms.Cursors.Default
        Me.bbb.Dock = System.Windows.Forms.DockStyle.Fill
        Me.bbb.Enabled = False
        Me.bbb.ForeColor = System.Drawing.SystemColors.ControlText
        Me.bbb.Location = New System.Drawing.Point(78, 0)
        Me.bbb.Name = "bbb"
        Me.bbb.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.bbb.Size = New System.Drawing.Size(5, 25)
        Me.bbb.TabIndex = 3
        Me.bbb.TabStop = False
        Me.bbb.UseVisualStyleBackColor = False
        '
        'BAceptar_0
        '
        Me.BAceptar_0.BackColor = System.Drawing.SystemColors.Control
        Me.BAceptar_0.Cursor = System.Windows.Forms.Cursors.Default
        Me.BAceptar_0.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.BAceptar_0.Dock = System.Windows.Forms.DockStyle.Right
        Me.BAceptar_0.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.BAceptar_0.ForeColor = System.Drawing.SystemColors.ControlText
        Me.BAceptar_0.Location = New System.Drawing.Point(83, 0)
        Me.BAceptar_0.Name = "BAceptar_0"
        Me.BAceptar_0.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.BAceptar_0.Size = New System.Drawing.Size(78, 25)
        Me.BAceptar_0.TabIndex = 2
        Me.BAceptar_0.Text = "&Cancelar"
        Me.BAceptar_0.UseVisualStyleBackColor = False
        '
        'BAceptar_1
        '
        Me.BAceptar_1.BackColor = System.Drawing.SystemColors.Control
        Me.BAceptar_1.Cursor = System.Windows.Forms.Cursors.Default
        Me.BAceptar_1.Dock = System.Windows.Forms.DockStyle.Left
        Me.BAceptar_1.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.BAceptar_1.ForeColor = System.Drawing.SystemColors.ControlText
        Me.BAceptar_1.Location = New System.Drawing.Point(0, 0)
        Me.BAceptar_1.Name = "BAceptar_1"
        Me.BAceptar_1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.BAceptar_1.Size = New System.Drawing.Size(78, 25)
        Me.BAceptar_1.TabIndex = 1
        Me.BAceptar_1.Text = "&Aceptar"
        Me.BAceptar_1.UseVisualStyleBackColor = False
        '
        'Panel2
        '
        Me.Panel2.BackColor = System.Drawing.Color.Transparent
        Me.Panel2.Controls.Add(Me.lblEle_4)
        Me.Panel2.Controls.Add(Me.txtEle_4)
        Me.Panel2.Controls.Add(Me.btnEle_4)
        Me.Panel2.Location = New System.Drawing.Point(84, 41)
        Me.Panel2.Name = "Panel2"
        Me.Panel2.Size = New System.Drawing.Size(75, 20)
        Me.Panel2.TabIndex = 6
        '
        'lblEle_4
        '
        Me.lblEle_4.AutoSize = True
        Me.lblEle_4.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblEle_4.Location = New System.Drawing.Point(50, 3)
        Me.lblEle_4.Name = "lblEle_4"
        Me.lblEle_4.Size = New System.Drawing.Size(20, 13)
        Me.lblEle_4.TabIndex = 87
        Me.lblEle_4.Text = "m."
        '
        'txtEle_4
        '
        Me.txtEle_4.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.txtEle_4.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtEle_4.Location = New System.Drawing.Point(22, 0)
        Me.txtEle_4.Name = "txtEle_4"
        Me.txtEle_4.Size = New System.Drawing.Size(25, 20)
        Me.txtEle_4.TabIndex = 86
        Me.txtEle_4.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'btnEle_4
        '
        Me.btnEle_4.AlternativeGroup = Nothing
        Me.btnEle_4.BackColor1 = System.Drawing.SystemColors.ControlDarkDark
        Me.btnEle_4.BackColor2 = System.Drawing.SystemColors.Control
        Me.btnEle_4.BorderHover = True
        Me.btnEle_4.BorderHoverColor = System.Drawing.SystemColors.Highlight
        Me.btnEle_4.BorderNormalColor = System.Drawing.SystemColors.Control
        Me.btnEle_4.ButtonType = braraZo.ctlBotonBouncingHover.BouncingHoverButtonType.Normal
        Me.btnEle_4.ClickColor1 = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(96, Byte), Integer), CType(CType(184, Byte), Integer))
        Me.btnEle_4.ClickColor2 = System.Drawing.Color.FromArgb(CType(CType(152, Byte), Integer), CType(CType(168, Byte), Integer), CType(CType(216, Byte), Integer))
        Me.btnEle_4.DrawBorder = True
        Me.btnEle_4.FlatStyle = braraZo.ctlBotonBouncingHover.FltStyle.Standard
        Me.btnEle_4.HoverColor1 = System.Drawing.Color.FromArgb(CType(CType(152, Byte), Integer), CType(CType(168, Byte), Integer), CType(CType(216, Byte), Integer))
        Me.btnEle_4.HoverColor2 = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(96, Byte), Integer), CType(CType(184, Byte), Integer))
        Me.btnEle_4.HoverForeColor = System.Drawing.SystemColors.ControlText
        Me.btnEle_4.Image = CType(resources.GetObject("btnEle_4.Image"), System.Drawing.Image)
        Me.btnEle_4.Imagen1 = CType(resources.GetObject("btnEle_4.Imagen1"), System.Drawing.Image)
        Me.btnEle_4.Imagen2 = CType(resources.GetObject("btnEle_4.Imagen2"), System.Drawing.Image)
        Me.btnEle_4.Location = New System.Drawing.Point(0, -1)
        Me.btnEle_4.Name = "btnEle_4"
        Me.btnEle_4.Relleno = funGDI.funRelleno.tipoGradiente.Ninguno
        Me.btnEle_4.SelectedColor1 = System.Drawing.Color.Khaki
        Me.btnEle_4.SelectedColor2 = System.Drawing.Color.DarkGoldenrod
        Me.btnEle_4.SelectedForeColor = System.Drawing.SystemColors.ControlText
        Me.btnEle_4.SelectedHoverColor1 = System.Drawing.Color.DarkGoldenrod
        Me.btnEle_4.SelectedHoverColor2 = System.Drawing.Color.Khaki
        Me.btnEle_4.SelectedText = Nothing
        Me.btnEle_4.Size = New System.Drawing.Size(22, 22)
        Me.btnEle_4.TabIndex = 2
        Me.btnEle_4.UseVisualStyleBackColor = True
        '
        'Panel3
        '
        Me.Panel3.BackColor = System.Drawing.Color.Transparent
        Me.Panel3.Controls.Add(Me.lblEle_3)
        Me.Panel3.Controls.Add(Me.txtEle_3)
        Me.Panel3.Controls.Add(Me.btnEle_3)
        Me.Panel3.Location = New System.Drawing.Point(1, 41)
        Me.Panel3.Name = "Panel3"
        Me.Panel3.Size = New System.Drawing.Size(75, 20)
        Me.Panel3.TabIndex = 5
        '
        'lblEle_3
        '
        Me.lblEle_3.AutoSize = True
        Me.lblEle_3.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblEle_3.Location = New System.Drawing.Point(50, 3)
        Me.lblEle_3.Name = "lblEle_3"
        Me.lblEle_3.Size = New System.Drawing.Size(20, 13)
        Me.lblEle_3.TabIndex = 87
        Me.lblEle_3.Text = "m."
        '
        'txtEle_3
        '
        Me.txtEle_3.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.txtEle_3.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtEle_3.Location = New System.Drawing.Point(22, 0)
        Me.txtEle_3.Name = "txtEle_3"
        Me.txtEle_3.Size = New System.Drawing.Size(25, 20)
        Me.txtEle_3.TabIndex = 86
        Me.txtEle_3.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'btnEle_3
        '
        Me.btnEle_3.AlternativeGroup = Nothing
        Me.btnEle_3.BackColor1 = System.Drawing.SystemColors.ControlDarkDark
        Me.btnEle_3.BackColor2 = System.Drawing.SystemColors.Control
        Me.btnEle_3.BorderHover = True
        Me.btnEle_3.BorderHoverColor = System.Drawing.SystemColors.Highlight
        Me.btnEle_3.BorderNormalColor = System.Drawing.SystemColors.Control
        Me.btnEle_3.ButtonType = braraZo.ctlBotonBouncingHover.BouncingHoverButtonType.Normal
        Me.btnEle_3.ClickColor1 = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(96, Byte), Integer), CType(CType(184, Byte), Integer))
        Me.btnEle_3.ClickColor2 = System.Drawing.Color.FromArgb(CType(CType(152, Byte), Integer), CType(CType(168, Byte), Integer), CType(CType(216, Byte), Integer))
        Me.btnEle_3.DrawBorder = True
        Me.btnEle_3.FlatStyle = braraZo.ctlBotonBouncingHover.FltStyle.Standard
        Me.btnEle_3.HoverColor1 = System.Drawing.Color.FromArgb(CType(CType(152, Byte), Integer), CType(CType(168, Byte), Integer), CType(CType(216, Byte), Integer))
        Me.btnEle_3.HoverColor2 = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(96, Byte), Integer), CType(CType(184, Byte), Integer))
        Me.btnEle_3.HoverForeColor = System.Drawing.SystemColors.ControlText
        Me.btnEle_3.Image = CType(resources.GetObject("btnEle_3.Image"), System.Drawing.Image)
        Me.btnEle_3.Imagen1 = CType(resources.GetObject("btnEle_3.Imagen1"), System.Drawing.Image)
        Me.btnEle_3.Imagen2 = CType(resources.GetObject("btnEle_3.Imagen2"), System.Drawing.Image)
        Me.btnEle_3.Location = New System.Drawing.Point(0, -1)
        Me.btnEle_3.Name = "btnEle_3"
        Me.btnEle_3.Relleno = funGDI.funRelleno.tipoGradiente.Ninguno
        Me.btnEle_3.SelectedColor1 = System.Drawing.Color.Khaki
        Me.btnEle_3.SelectedColor2 = System.Drawing.Color.DarkGoldenrod
        Me.btnEle_3.SelectedForeColor = System.Drawing.SystemColors.ControlText
        Me.btnEle_3.SelectedHoverColor1 = System.Drawing.Color.DarkGoldenrod
        Me.btnEle_3.SelectedHoverColor2 = System.Drawing.Color.Khaki
        Me.btnEle_3.SelectedText = Nothing
        Me.btnEle_3.Size = New System.Drawing.Size(22, 22)
        Me.btnEle_3.TabIndex = 2
        Me.btnEle_3.UseVisualStyleBackColor = True
        '
        'Panel1
        '
        Me.Panel1.BackColor = System.Drawing.Color.Transparent
        Me.Panel1.Controls.Add(Me.lblEle_2)
        Me.Panel1.Controls.Add(Me.txtEle_2)
        Me.Panel1.Controls.Add(Me.btnEle_2)
        Me.Panel1.Location = New System.Drawing.Point(84, 19)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(75, 20)
        Me.Panel1.TabIndex = 4
        '
        'lblEle_2
        '
        Me.lblEle_2.AutoSize = True
        Me.lblEle_2.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblEle_2.Location = New System.Drawing.Point(50, 3)
        Me.lblEle_2.Name = "lblEle_2"
        Me.lblEle_2.Size = New System.Drawing.Size(20, 13)
        Me.lblEle_2.TabIndex = 87
        Me.lblEle_2.Text = "m."
        '
        'txtEle_2
        '
        Me.txtEle_2.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.txtEle_2.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtEle_2.Location = New System.Drawing.Point(22, 0)
        Me.txtEle_2.Name = "txtEle_2"
        Me.txtEle_2.Size = New System.Drawing.Size(25, 20)
        Me.txtEle_2.TabIndex = 86
        Me.txtEle_2.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'btnEle_2
        '
        Me.btnEle_2.AlternativeGroup = Nothing
        Me.btnEle_2.BackColor1 = System.Drawing.SystemColors.ControlDarkDark
        Me.btnEle_2.BackColor2 = System.Drawing.SystemColors.Control
        Me.btnEle_2.BorderHover = True
        Me.btnEle_2.BorderHoverColor = System.Drawing.SystemColors.Highlight
        Me.btnEle_2.BorderNormalColor = System.Drawing.SystemColors.Control
        Me.btnEle_2.ButtonType = braraZo.ctlBotonBouncingHover.BouncingHoverButtonType.Normal
        Me.btnEle_2.ClickColor1 = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(96, Byte), Integer), CType(CType(184, Byte), Integer))
        Me.btnEle_2.ClickColor2 = System.Drawing.Color.FromArgb(CType(CType(152, Byte), Integer), CType(CType(168, Byte), Integer), CType(CType(216, Byte), Integer))
        Me.btnEle_2.DrawBorder = True
        Me.btnEle_2.FlatStyle = braraZo.ctlBotonBouncingHover.FltStyle.Standard
        Me.btnEle_2.HoverColor1 = System.Drawing.Color.FromArgb(CType(CType(152, Byte), Integer), CType(CType(168, Byte), Integer), CType(CType(216, Byte), Integer))
        Me.btnEle_2.HoverColor2 = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(96, Byte), Integer), CType(CType(184, Byte), Integer))
        Me.btnEle_2.HoverForeColor = System.Drawing.SystemColors.ControlText
        Me.btnEle_2.Image = CType(resources.GetObject("btnEle_2.Image"), System.Drawing.Image)
        Me.btnEle_2.Imagen1 = CType(resources.GetObject("btnEle_2.Imagen1"), System.Drawing.Image)
        Me.btnEle_2.Imagen2 = CType(resources.GetObject("btnEle_2.Imagen2"), System.Drawing.Image)
        Me.btnEle_2.Location = New System.Drawing.Point(0, -1)
        Me.btnEle_2.Name = "btnEle_2"
        Me.btnEle_2.Relleno = funGDI.funRelleno.tipoGradiente.Ninguno
        Me.btnEle_2.SelectedColor1 = System.Drawing.Color.Khaki
        Me.btnEle_2.SelectedColor2 = System.Drawing.Color.DarkGoldenrod
        Me.btnEle_2.SelectedForeColor = System.Drawing.SystemColors.ControlText
        Me.btnEle_2.SelectedHoverColor1 = System.Drawing.Color.DarkGoldenrod
        Me.btnEle_2.SelectedHoverColor2 = System.Drawing.Color.Khaki
        Me.btnEle_2.SelectedText = Nothing
        Me.btnEle_2.Size = New System.Drawing.Size(22, 22)
        Me.btnEle_2.TabIndex = 2
        Me.btnEle_2.UseVisualStyleBackColor = True
        '
        'picEle_0
        '
        Me.picEle_0.BackColor = System.Drawing.Color.Transparent
        Me.picEle_0.Controls.Add(Me.lblEle_1)
        Me.picEle_0.Controls.Add(Me.txtEle_1)
        Me.picEle_0.Controls.Add(Me.btnEle_1)
        Me.picEle_0.Location = New System.Drawing.Point(1, 19)
        Me.picEle_0.Name = "picEle_0"
        Me.picEle_0.Size = New System.Drawing.Size(75, 20)
        Me.picEle_0.TabIndex = 3
        '
        'lblEle_1
        '
        Me.lblEle_1.AutoSize = True
        Me.lblEle_1.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblEle_1.Location = New System.Drawing.Point(50, 3)
        Me.lblEle_1.Name = "lblEle_1"
        Me.lblEle_1.Size = New System.Drawing.Size(20, 13)
        Me.lblEle_1.TabIndex = 87
        Me.lblEle_1.Text = "m."
        '
        'txtEle_1
        '
        Me.txtEle_1.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.txtEle_1.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtEle_1.Location = New System.Drawing.Point(22, 0)
        Me.txtEle_1.Name = "txtEle_1"
        Me.txtEle_1.Size = New System.Drawing.Size(25, 20)
        Me.txtEle_1.TabIndex = 86
        Me.txtEle_1.Text = "88"
        Me.txtEle_1.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'btnEle_1
        '
        Me.btnEle_1.AlternativeGroup = Nothing
        Me.btnEle_1.BackColor1 = System.Drawing.SystemColors.ControlDarkDark
        Me.btnEle_1.BackColor2 = System.Drawing.SystemColors.Control
        Me.btnEle_1.BorderHover = True
        Me.btnEle_1.BorderHoverColor = System.Drawing.SystemColors.Highlight
        Me.btnEle_1.BorderNormalColor = System.Drawing.SystemColors.Control
        Me.btnEle_1.ButtonType = braraZo.ctlBotonBouncingHover.BouncingHoverButtonType.Normal
        Me.btnEle_1.ClickColor1 = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(96, Byte), Integer), CType(CType(184, Byte), Integer))
        Me.btnEle_1.ClickColor2 = System.Drawing.Color.FromArgb(CType(CType(152, Byte), Integer), CType(CType(168, Byte), Integer), CType(CType(216, Byte), Integer))
        Me.btnEle_1.DrawBorder = True
        Me.btnEle_1.FlatStyle = braraZo.ctlBotonBouncingHover.FltStyle.Standard
        Me.btnEle_1.HoverColor1 = System.Drawing.Color.FromArgb(CType(CType(152, Byte), Integer), CType(CType(168, Byte), Integer), CType(CType(216, Byte), Integer))
        Me.btnEle_1.HoverColor2 = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(96, Byte), Integer), CType(CType(184, Byte), Integer))
        Me.btnEle_1.HoverForeColor = System.Drawing.SystemColors.ControlText
        Me.btnEle_1.Image = CType(resources.GetObject("btnEle_1.Image"), System.Drawing.Image)
        Me.btnEle_1.Imagen1 = CType(resources.GetObject("btnEle_1.Imagen1"), System.Drawing.Image)
        Me.btnEle_1.Imagen2 = CType(resources.GetObject("btnEle_1.Imagen2"), System.Drawing.Image)
        Me.btnEle_1.Location = New System.Drawing.Point(0, -1)
        Me.btnEle_1.Name = "btnEle_1"
        Me.btnEle_1.Relleno = funGDI.funRelleno.tipoGradiente.Ninguno
        Me.btnEle_1.SelectedColor1 = System.Drawing.Color.Khaki
        Me.btnEle_1.SelectedColor2 = System.Drawing.Color.DarkGoldenrod
        Me.btnEle_1.SelectedForeColor = System.Drawing.SystemColors.ControlText
        Me.btnEle_1.SelectedHoverColor1 = System.Drawing.Color.DarkGoldenrod
        Me.btnEle_1.SelectedHoverColor2 = System.Drawing.Color.Khaki
        Me.btnEle_1.SelectedText = Nothing
        Me.btnEle_1.Size = New System.Drawing.Size(22, 22)
        Me.btnEle_1.TabIndex = 2
        Me.btnEle_1.UseVisualStyleBackColor = True
        '
        'picTitulo_1
        '
        Me.picTitulo_1.BackColor = System.Drawing.SystemColors.Highlight
        Me.picTitulo_1.Controls.Add(Me.lblTitulo)
        Me.picTitulo_1.Controls.Add(Me.Button1)
        Me.picTitulo_1.Dock = System.Windows.Forms.DockStyle.Top
        Me.picTitulo_1.Location = New System.Drawing.Point(0, 0)
        Me.picTitulo_1.Name = "picTitulo_1"
        Me.picTitulo_1.Size = New System.Drawing.Size(161, 15)
        Me.picTitulo_1.TabIndex = 2
        '
        'lblTitulo
        '
        Me.lblTitulo.Dock = System.Windows.Forms.DockStyle.Fill
        Me.lblTitulo.ForeColor = System.Drawing.SystemColors.ActiveCaptionText
        Me.lblTitulo.Location = New System.Drawing.Point(0, 0)
        Me.lblTitulo.Name = "lblTitulo"
        Me.lblTitulo.Size = New System.Drawing.Size(146, 15)
        Me.lblTitulo.TabIndex = 1
        Me.lblTitulo.Text = "Selección de alturas"
        Me.lblTitulo.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Button1
        '
        Me.Button1.BackColor = System.Drawing.SystemColors.ButtonFace
        Me.Button1.Dock = System.Windows.Forms.DockStyle.Right
        Me.Button1.Image = CType(resources.GetObject("Button1.Image"), System.Drawing.Image)
        Me.Button1.Location = New System.Drawing.Point(146, 0)
        Me.Button1.Name = "Button1"
        Me.Button1.Size = New System.Drawing.Size(15, 15)
        Me.Button1.TabIndex = 0
        Me.Button1.UseVisualStyleBackColor = False
        '
        'CtlPanelRelleno3
        '
        Me.CtlPanelRelleno3.BackColor1 = System.Drawing.SystemColors.Control
        Me.CtlPanelRelleno3.BackColor2 = System.Drawing.SystemColors.Info
        Me.CtlPanelRelleno3.Controls.Add(Me.CheckBox3)
        Me.CtlPanelRelleno3.Controls.Add(Me.CheckBox2)
        Me.CtlPanelRelleno3.DegradadoCentral = False
        Me.CtlPanelRelleno3.Gradiente = funGDI.funRelleno.tipoGradiente.Vertical
        Me.CtlPanelRelleno3.Location = New System.Drawing.Point(0, 175)
        Me.CtlPanelRelleno3.Name = "CtlPanelRelleno3"
        Me.CtlPanelRelleno3.Size = New System.Drawing.Size(216, 36)
        Me.CtlPanelRelleno3.TabIndex = 90
        '
        'CheckBox3
        '
        Me.CheckBox3.AutoSize = True
        Me.CheckBox3.BackColor = System.Drawing.Color.Transparent
        Me.CheckBox3.Location = New System.Drawing.Point(23, 18)
        Me.CheckBox3.Name = "CheckBox3"
        Me.CheckBox3.Size = New System.Drawing.Size(153, 17)
        Me.CheckBox3.TabIndex = 91
        Me.CheckBox3.Text = "Visualizar cuenca vertiente"
        Me.CheckBox3.UseVisualStyleBackColor = False
        Me.CheckBox3.Visible = False
        '
        'CheckBox2
        '
        Me.CheckBox2.AutoSize = True
        Me.CheckBox2.BackColor = System.Drawing.Color.Transparent
        Me.CheckBox2.Checked = True
        Me.CheckBox2.CheckState = System.Windows.Forms.CheckState.Checked
        Me.CheckBox2.Location = New System.Drawing.Point(23, 1)
        Me.CheckBox2.Name = "CheckBox2"
        Me.CheckBox2.Size = New System.Drawing.Size(112, 17)
        Me.CheckBox2.TabIndex = 90
        Me.CheckBox2.Text = "Visualizar embalse"
        Me.CheckBox2.UseVisualStyleBackColor = False
        Me.CheckBox2.Visible = False
        '
        'CtlPanelRelleno1
        '
        Me.CtlPanelRelleno1.BackColor1 = System.Drawing.SystemColors.Control
        Me.CtlPanelRelleno1.BackColor2 = System.Drawing.SystemColors.Info
        Me.CtlPanelRelleno1.Controls.Add(Me.CtlPanelRelleno2)
        Me.CtlPanelRelleno1.Controls.Add(Me.CtlBotonBouncingHover2)
        Me.CtlPanelRelleno1.Controls.Add(Me.CtlBotonBouncingHover1)
        Me.CtlPanelRelleno1.DegradadoCentral = True
        Me.CtlPanelRelleno1.Gradiente = funGDI.funRelleno.tipoGradiente.Horizontal
        Me.CtlPanelRelleno1.Location = New System.Drawing.Point(0, 0)
        Me.CtlPanelRelleno1.Name = "CtlPanelRelleno1"
        Me.CtlPanelRelleno1.Size = New System.Drawing.Size(218, 45)
        Me.CtlPanelRelleno1.TabIndex = 88
        '
        'CtlPanelRelleno2
        '
        Me.CtlPanelRelleno2.BackColor1 = System.Drawing.SystemColors.Control
        Me.CtlPanelRelleno2.BackColor2 = System.Drawing.SystemColors.Info
        Me.CtlPanelRelleno2.Controls.Add(Me.CtlBotonBouncingHover4)
        Me.CtlPanelRelleno2.Controls.Add(Me.CtlBotonBouncingHover3)
        Me.CtlPanelRelleno2.Controls.Add(Me.optBoton_1)
        Me.CtlPanelRelleno2.Controls.Add(Me.optBoton_0)
        Me.CtlPanelRelleno2.DegradadoCentral = True
        Me.CtlPanelRelleno2.Gradiente = funGDI.funRelleno.tipoGradiente.Horizontal
        Me.CtlPanelRelleno2.Location = New System.Drawing.Point(40, 0)
        Me.CtlPanelRelleno2.Name = "CtlPanelRelleno2"
        Me.CtlPanelRelleno2.Size = New System.Drawing.Size(143, 45)
        Me.CtlPanelRelleno2.TabIndex = 2
        '
        'CtlBotonBouncingHover4
        '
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
        Me.CtlBotonBouncingHover4.FlatStyle = braraZo.ctlBotonBouncingHover.FltStyle.Standard
        Me.CtlBotonBouncingHover4.HoverColor1 = System.Drawing.Color.FromArgb(CType(CType(152, Byte), Integer), CType(CType(168, Byte), Integer), CType(CType(216, Byte), Integer))
        Me.CtlBotonBouncingHover4.HoverColor2 = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(96, Byte), Integer), CType(CType(184, Byte), Integer))
        Me.CtlBotonBouncingHover4.HoverForeColor = System.Drawing.SystemColors.ControlText
        Me.CtlBotonBouncingHover4.Image = CType(resources.GetObject("CtlBotonBouncingHover4.Image"), System.Drawing.Image)
        Me.CtlBotonBouncingHover4.Location = New System.Drawing.Point(107, 2)
        Me.CtlBotonBouncingHover4.Name = "CtlBotonBouncingHover4"
        Me.CtlBotonBouncingHover4.Relleno = funGDI.funRelleno.tipoGradiente.Ninguno
        Me.CtlBotonBouncingHover4.SelectedColor1 = System.Drawing.Color.Khaki
        Me.CtlBotonBouncingHover4.SelectedColor2 = System.Drawing.Color.DarkGoldenrod
        Me.CtlBotonBouncingHover4.SelectedForeColor = System.Drawing.SystemColors.ControlText
        Me.CtlBotonBouncingHover4.SelectedHoverColor1 = System.Drawing.Color.DarkGoldenrod
        Me.CtlBotonBouncingHover4.SelectedHoverColor2 = System.Drawing.Color.Khaki
        Me.CtlBotonBouncingHover4.SelectedText = Nothing
        Me.CtlBotonBouncingHover4.Size = New System.Drawing.Size(36, 36)
        Me.CtlBotonBouncingHover4.TabIndex = 92
        Me.CtlBotonBouncingHover4.UseVisualStyleBackColor = True
        '
        'CtlBotonBouncingHover3
        '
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
        Me.CtlBotonBouncingHover3.FlatStyle = braraZo.ctlBotonBouncingHover.FltStyle.Standard
        Me.CtlBotonBouncingHover3.HoverColor1 = System.Drawing.Color.FromArgb(CType(CType(152, Byte), Integer), CType(CType(168, Byte), Integer), CType(CType(216, Byte), Integer))
        Me.CtlBotonBouncingHover3.HoverColor2 = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(96, Byte), Integer), CType(CType(184, Byte), Integer))
        Me.CtlBotonBouncingHover3.HoverForeColor = System.Drawing.SystemColors.ControlText
        Me.CtlBotonBouncingHover3.Image = CType(resources.GetObject("CtlBotonBouncingHover3.Image"), System.Drawing.Image)
        Me.CtlBotonBouncingHover3.Location = New System.Drawing.Point(72, 2)
        Me.CtlBotonBouncingHover3.Name = "CtlBotonBouncingHover3"
        Me.CtlBotonBouncingHover3.Relleno = funGDI.funRelleno.tipoGradiente.Ninguno
        Me.CtlBotonBouncingHover3.SelectedColor1 = System.Drawing.Color.Khaki
        Me.CtlBotonBouncingHover3.SelectedColor2 = System.Drawing.Color.DarkGoldenrod
        Me.CtlBotonBouncingHover3.SelectedForeColor = System.Drawing.SystemColors.ControlText
        Me.CtlBotonBouncingHover3.SelectedHoverColor1 = System.Drawing.Color.DarkGoldenrod
        Me.CtlBotonBouncingHover3.SelectedHoverColor2 = System.Drawing.Color.Khaki
        Me.CtlBotonBouncingHover3.SelectedText = Nothing
        Me.CtlBotonBouncingHover3.Size = New System.Drawing.Size(36, 36)
        Me.CtlBotonBouncingHover3.TabIndex = 3
        Me.CtlBotonBouncingHover3.UseVisualStyleBackColor = True
        '
        'optBoton_1
        '
        Me.optBoton_1.AlternativeGroup = "Presas"
        Me.optBoton_1.BackColor1 = System.Drawing.Color.Blue
        Me.optBoton_1.BackColor2 = System.Drawing.SystemColors.Control
        Me.optBoton_1.BorderHover = True
        Me.optBoton_1.BorderHoverColor = System.Drawing.SystemColors.Highlight
        Me.optBoton_1.BorderNormalColor = System.Drawing.SystemColors.ControlDark
        Me.optBoton_1.ButtonType = braraZo.ctlBotonBouncingHover.BouncingHoverButtonType.Alternative
        Me.optBoton_1.ClickColor1 = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(96, Byte), Integer), CType(CType(184, Byte), Integer))
        Me.optBoton_1.ClickColor2 = System.Drawing.Color.FromArgb(CType(CType(152, Byte), Integer), CType(CType(168, Byte), Integer), CType(CType(216, Byte), Integer))
        Me.optBoton_1.DrawBorder = True
        Me.optBoton_1.FlatStyle = braraZo.ctlBotonBouncingHover.FltStyle.Standard
        Me.optBoton_1.HoverColor1 = System.Drawing.Color.FromArgb(CType(CType(152, Byte), Integer), CType(CType(168, Byte), Integer), CType(CType(216, Byte), Integer))
        Me.optBoton_1.HoverColor2 = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(96, Byte), Integer), CType(CType(184, Byte), Integer))
        Me.optBoton_1.HoverForeColor = System.Drawing.SystemColors.ControlText
        Me.optBoton_1.Image = CType(resources.GetObject("optBoton_1.Image"), System.Drawing.Image)
        Me.optBoton_1.Location = New System.Drawing.Point(37, 2)
        Me.optBoton_1.Name = "optBoton_1"
        Me.optBoton_1.Relleno = funGDI.funRelleno.tipoGradiente.Ninguno
        Me.optBoton_1.SelectedColor1 = System.Drawing.Color.Khaki
        Me.optBoton_1.SelectedColor2 = System.Drawing.Color.DarkGoldenrod
        Me.optBoton_1.SelectedForeColor = System.Drawing.SystemColors.ControlText
        Me.optBoton_1.SelectedHoverColor1 = System.Drawing.Color.DarkGoldenrod
        Me.optBoton_1.SelectedHoverColor2 = System.Drawing.Color.Khaki
        Me.optBoton_1.SelectedText = Nothing
        Me.optBoton_1.Size = New System.Drawing.Size(36, 36)
        Me.optBoton_1.TabIndex = 2
        Me.optBoton_1.UseVisualStyleBackColor = True
        '
        'optBoton_0
        '
        Me.optBoton_0.AlternativeGroup = "Presas"
        Me.optBoton_0.BackColor1 = System.Drawing.Color.Blue
        Me.optBoton_0.BackColor2 = System.Drawing.SystemColors.Control
        Me.optBoton_0.BorderHover = True
        Me.optBoton_0.BorderHoverColor = System.Drawing.SystemColors.Highlight
        Me.optBoton_0.BorderNormalColor = System.Drawing.SystemColors.ControlDark
        Me.optBoton_0.ButtonType = braraZo.ctlBotonBouncingHover.BouncingHoverButtonType.Alternative
        Me.optBoton_0.ClickColor1 = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(96, Byte), Integer), CType(CType(184, Byte), Integer))
        Me.optBoton_0.ClickColor2 = System.Drawing.Color.FromArgb(CType(CType(152, Byte), Integer), CType(CType(168, Byte), Integer), CType(CType(216, Byte), Integer))
        Me.optBoton_0.DrawBorder = True
        Me.optBoton_0.FlatStyle = braraZo.ctlBotonBouncingHover.FltStyle.Standard
        Me.optBoton_0.HoverColor1 = System.Drawing.Color.FromArgb(CType(CType(152, Byte), Integer), CType(CType(168, Byte), Integer), CType(CType(216, Byte), Integer))
        Me.optBoton_0.HoverColor2 = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(96, Byte), Integer), CType(CType(184, Byte), Integer))
        Me.optBoton_0.HoverForeColor = System.Drawing.SystemColors.ControlText
        Me.optBoton_0.Image = CType(resources.GetObject("optBoton_0.Image"), System.Drawing.Image)
        Me.optBoton_0.Location = New System.Drawing.Point(2, 2)
        Me.optBoton_0.Name = "optBoton_0"
        Me.optBoton_0.Relleno = funGDI.funRelleno.tipoGradiente.Ninguno
        Me.optBoton_0.Selected = True
        Me.optBoton_0.SelectedColor1 = System.Drawing.Color.Khaki
        Me.optBoton_0.SelectedColor2 = System.Drawing.Color.DarkGoldenrod
        Me.optBoton_0.SelectedForeColor = System.Drawing.SystemColors.ControlText
        Me.optBoton_0.SelectedHoverColor1 = System.Drawing.Color.DarkGoldenrod
        Me.optBoton_0.SelectedHoverColor2 = System.Drawing.Color.Khaki
        Me.optBoton_0.SelectedText = Nothing
        Me.optBoton_0.Size = New System.Drawing.Size(36, 36)
        Me.optBoton_0.TabIndex = 1
        Me.optBoton_0.UseVisualStyleBackColor = True
        '
        'CtlBotonBouncingHover2
        '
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
        Me.CtlBotonBouncingHover2.FlatStyle = braraZo.ctlBotonBouncingHover.FltStyle.Standard
        Me.CtlBotonBouncingHover2.HoverColor1 = System.Drawing.Color.FromArgb(CType(CType(152, Byte), Integer), CType(CType(168, Byte), Integer), CType(CType(216, Byte), Integer))
        Me.CtlBotonBouncingHover2.HoverColor2 = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(96, Byte), Integer), CType(CType(184, Byte), Integer))
        Me.CtlBotonBouncingHover2.HoverForeColor = System.Drawing.SystemColors.ControlText
        Me.CtlBotonBouncingHover2.Image = CType(resources.GetObject("CtlBotonBouncingHover2.Image"), System.Drawing.Image)
        Me.CtlBotonBouncingHover2.Imagen1 = CType(resources.GetObject("CtlBotonBouncingHover2.Imagen1"), System.Drawing.Image)
        Me.CtlBotonBouncingHover2.Imagen2 = CType(resources.GetObject("CtlBotonBouncingHover2.Imagen2"), System.Drawing.Image)
        Me.CtlBotonBouncingHover2.Location = New System.Drawing.Point(193, 8)
        Me.CtlBotonBouncingHover2.Name = "CtlBotonBouncingHover2"
        Me.CtlBotonBouncingHover2.Relleno = funGDI.funRelleno.tipoGradiente.Ninguno
        Me.CtlBotonBouncingHover2.SelectedColor1 = System.Drawing.Color.Khaki
        Me.CtlBotonBouncingHover2.SelectedColor2 = System.Drawing.Color.DarkGoldenrod
        Me.CtlBotonBouncingHover2.SelectedForeColor = System.Drawing.SystemColors.ControlText
        Me.CtlBotonBouncingHover2.SelectedHoverColor1 = System.Drawing.Color.DarkGoldenrod
        Me.CtlBotonBouncingHover2.SelectedHoverColor2 = System.Drawing.Color.Khaki
        Me.CtlBotonBouncingHover2.SelectedText = Nothing
        Me.CtlBotonBouncingHover2.Size = New System.Drawing.Size(22, 22)
        Me.CtlBotonBouncingHover2.TabIndex = 1
        Me.CtlBotonBouncingHover2.UseVisualStyleBackColor = True
        '
        'CtlBotonBouncingHover1
        '
        Me.CtlBotonBouncingHover1.AlternativeGroup = Nothing
        Me.CtlBotonBouncingHover1.BackColor1 = System.Drawing.Color.Blue
        Me.CtlBotonBouncingHover1.BackColor2 = System.Drawing.SystemColors.Control
        Me.CtlBotonBouncingHover1.BorderHover = True
        Me.CtlBotonBouncingHover1.BorderHoverColor = System.Drawing.SystemColors.Highlight
        Me.CtlBotonBouncingHover1.BorderNormalColor = System.Drawing.SystemColors.Control
        Me.CtlBotonBouncingHover1.ButtonType = braraZo.ctlBotonBouncingHover.BouncingHoverButtonType.Normal
        Me.CtlBotonBouncingHover1.ClickColor1 = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(96, Byte), Integer), CType(CType(184, Byte), Integer))
        Me.CtlBotonBouncingHover1.ClickColor2 = System.Drawing.Color.FromArgb(CType(CType(152, Byte), Integer), CType(CType(168, Byte), Integer), CType(CType(216, Byte), Integer))
        Me.CtlBotonBouncingHover1.DrawBorder = True
        Me.CtlBotonBouncingHover1.FlatStyle = braraZo.ctlBotonBouncingHover.FltStyle.Standard
        Me.CtlBotonBouncingHover1.HoverColor1 = System.Drawing.Color.FromArgb(CType(CType(152, Byte), Integer), CType(CType(168, Byte), Integer), CType(CType(216, Byte), Integer))
        Me.CtlBotonBouncingHover1.HoverColor2 = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(96, Byte), Integer), CType(CType(184, Byte), Integer))
        Me.CtlBotonBouncingHover1.HoverForeColor = System.Drawing.SystemColors.ControlText
        Me.CtlBotonBouncingHover1.Image = CType(resources.GetObject("CtlBotonBouncingHover1.Image"), System.Drawing.Image)
        Me.CtlBotonBouncingHover1.Imagen1 = CType(resources.GetObject("CtlBotonBouncingHover1.Imagen1"), System.Drawing.Image)
        Me.CtlBotonBouncingHover1.Imagen2 = CType(resources.GetObject("CtlBotonBouncingHover1.Imagen2"), System.Drawing.Image)
        Me.CtlBotonBouncingHover1.Imagen3 = CType(resources.GetObject("CtlBotonBouncingHover1.Imagen3"), System.Drawing.Image)
        Me.CtlBotonBouncingHover1.Location = New System.Drawing.Point(2, 2)
        Me.CtlBotonBouncingHover1.Name = "CtlBotonBouncingHover1"
        Me.CtlBotonBouncingHover1.Relleno = funGDI.funRelleno.tipoGradiente.Ninguno
        Me.CtlBotonBouncingHover1.SelectedColor1 = System.Drawing.Color.Khaki
        Me.CtlBotonBouncingHover1.SelectedColor2 = System.Drawing.Color.DarkGoldenrod
        Me.CtlBotonBouncingHover1.SelectedForeColor = System.Drawing.SystemColors.ControlText
        Me.CtlBotonBouncingHover1.SelectedHoverColor1 = System.Drawing.Color.DarkGoldenrod
        Me.CtlBotonBouncingHover1.SelectedHoverColor2 = System.Drawing.Color.Khaki
        Me.CtlBotonBouncingHover1.SelectedText = Nothing
        Me.CtlBotonBouncingHover1.Size = New System.Drawing.Size(36, 36)
        Me.CtlBotonBouncingHover1.TabIndex = 0
        Me.CtlBotonBouncingHover1.UseVisualStyleBackColor = True
        '
        'frmTablaPresas
        '
        Me.AutoScaleBaseSize = New System.Drawing.Size(5, 13)
        Me.ClientSize = New System.Drawing.Size(600, 514)
        Me.Controls.Add(Me.CtlPanelRelleno5)
        Me.Controls.Add(Me.CtlPanelRelleno4)
        Me.Controls.Add(Me.CtlPanelRelleno3)
        Me.Controls.Add(Me.CtlPanelRelleno1)
        Me.Controls.Add(Me.GroupBox4)
        Me.Controls.Add(Me.GroupBox1)
        Me.Controls.Add(Me.lblDatos_0)
        Me.Controls.Add(Me.TextBox3)
        Me.Controls.Add(Me.ComboBox_2)
        Me.Controls.Add(Me.DataGrid1)
        Me.Controls.Add(Me.CheckBox1)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmTablaPresas"
        Me.ShowInTaskbar = False
        Me.Text = "frmTabla"
        CType(Me.DataGrid1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.GroupBox1.ResumeLayout(False)
        Me.GroupBox1.PerformLayout()
        Me.GroupBox3.ResumeLayout(False)
        Me.GroupBox3.PerformLayout()
        Me.GroupBox2.ResumeLayout(False)
        Me.GroupBox2.PerformLayout()
        Me.GroupBox4.ResumeLayout(False)
        Me.GroupBox4.PerformLayout()
        Me.CtlPanelRelleno5.ResumeLayout(False)
        Me.CtlPanelRelleno4.ResumeLayout(False)
        Me.picAceptar.ResumeLayout(False)
        Me.Panel2.ResumeLayout(False)
        Me.Panel2.PerformLayout()
        Me.Panel3.ResumeLayout(False)
        Me.Panel3.PerformLayout()
        Me.Panel1.ResumeLayout(False)
        Me.Panel1.PerformLayout()
        Me.picEle_0.ResumeLayout(False)
        Me.picEle_0.PerformLayout()
        Me.picTitulo_1.ResumeLayout(False)
        Me.CtlPanelRelleno3.ResumeLayout(False)
        Me.CtlPanelRelleno3.PerformLayout()
        Me.CtlPanelRelleno1.ResumeLayout(False)
        Me.CtlPanelRelleno2.ResumeLayout(False)
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
End Class
