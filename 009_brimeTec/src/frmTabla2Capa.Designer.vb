<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmTabla2Capa
    Inherits braraZo.ctlFormRelleno

    'Form reemplaza a Dispose para limpiar la lista de componentes.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

    'Requerido por el Diseñador de Windows Forms
    Private components As System.ComponentModel.IContainer

    'NOTA: el Diseñador de Windows Forms necesita el siguiente procedimiento
    'Se puede modificar usando el Diseñador de Windows Forms.  
    'No lo modifique con el editor de código.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmTabla2Capa))
        Me.picAceptar = New System.Windows.Forms.Panel
        Me.bbb = New System.Windows.Forms.Button
        Me.BAceptar_0 = New System.Windows.Forms.Button
        Me.BAceptar_1 = New System.Windows.Forms.Button
        Me.GroupBox1 = New System.Windows.Forms.GroupBox
        Me.pic_Conexion = New System.Windows.Forms.Panel
        Me.lbl_Conexion = New System.Windows.Forms.Label
        Me.lblAviso = New System.Windows.Forms.Label
        Me.GroupBox3 = New System.Windows.Forms.GroupBox
        Me.txt_Rotulo_4 = New System.Windows.Forms.TextBox
        Me.lbl_Rotulo_4 = New System.Windows.Forms.Label
        Me.txt_Rotulo_3 = New System.Windows.Forms.TextBox
        Me.lbl_Rotulo_3 = New System.Windows.Forms.Label
        Me.txt_Rotulo_2 = New System.Windows.Forms.TextBox
        Me.lbl_Rotulo_2 = New System.Windows.Forms.Label
        Me.txt_Rotulo_1 = New System.Windows.Forms.TextBox
        Me.lbl_Rotulo_1 = New System.Windows.Forms.Label
        Me.opt_Origen_1 = New System.Windows.Forms.RadioButton
        Me.txt_Conexion = New System.Windows.Forms.TextBox
        Me.opt_Origen_3 = New System.Windows.Forms.RadioButton
        Me.opt_Origen_2 = New System.Windows.Forms.RadioButton
        Me.GroupBox4 = New System.Windows.Forms.GroupBox
        Me.txtBuscar_0 = New System.Windows.Forms.TextBox
        Me.cmdBuscar_0 = New System.Windows.Forms.Button
        Me.lblDatos_0 = New System.Windows.Forms.Label
        Me.CtlBotonBouncingHover_1 = New braraZo.ctlBotonBouncingHover
        Me.GroupBox2 = New System.Windows.Forms.GroupBox
        Me.txt_Select = New System.Windows.Forms.TextBox
        Me.btn_Rellena = New System.Windows.Forms.Button
        Me.Label1 = New System.Windows.Forms.Label
        Me.GroupBox6 = New System.Windows.Forms.GroupBox
        Me.Label3 = New System.Windows.Forms.Label
        Me.ComboBox3 = New System.Windows.Forms.ComboBox
        Me.Label2 = New System.Windows.Forms.Label
        Me.ComboBox2 = New System.Windows.Forms.ComboBox
        Me.lblRotulo_1 = New System.Windows.Forms.Label
        Me.ComboBox1 = New System.Windows.Forms.ComboBox
        Me.GroupBox5 = New System.Windows.Forms.GroupBox
        Me.DataGrid1 = New System.Windows.Forms.DataGrid
        Me.CtlBotonBouncingHover_2 = New braraZo.ctlBotonBouncingHover
        Me.GroupBox7 = New System.Windows.Forms.GroupBox
        Me.GroupBox8 = New System.Windows.Forms.GroupBox
        Me.Label7 = New System.Windows.Forms.Label
        Me.ComboBox5 = New System.Windows.Forms.ComboBox
        Me.Label8 = New System.Windows.Forms.Label
        Me.ComboBox7 = New System.Windows.Forms.ComboBox
        Me.GroupBox10 = New System.Windows.Forms.GroupBox
        Me.Label9 = New System.Windows.Forms.Label
        Me.Label5 = New System.Windows.Forms.Label
        Me.ComboBox4 = New System.Windows.Forms.ComboBox
        Me.Label6 = New System.Windows.Forms.Label
        Me.btn_Enlaza = New System.Windows.Forms.Button
        Me.Label4 = New System.Windows.Forms.Label
        Me.GroupBox9 = New System.Windows.Forms.GroupBox
        Me.DataGrid2 = New System.Windows.Forms.DataGrid
        Me.CtlBotonBouncingHover_3 = New braraZo.ctlBotonBouncingHover
        Me.picAceptar.SuspendLayout()
        Me.GroupBox1.SuspendLayout()
        Me.pic_Conexion.SuspendLayout()
        Me.GroupBox3.SuspendLayout()
        Me.GroupBox4.SuspendLayout()
        Me.GroupBox2.SuspendLayout()
        Me.GroupBox6.SuspendLayout()
        Me.GroupBox5.SuspendLayout()
        CType(Me.DataGrid1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.GroupBox7.SuspendLayout()
        Me.GroupBox8.SuspendLayout()
        Me.GroupBox10.SuspendLayout()
        Me.GroupBox9.SuspendLayout()
        CType(Me.DataGrid2, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'picAceptar
        '
        Me.picAceptar.BackColor = System.Drawing.Color.Transparent
        Me.picAceptar.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.picAceptar.Controls.Add(Me.bbb)
        Me.picAceptar.Controls.Add(Me.BAceptar_0)
        Me.picAceptar.Controls.Add(Me.BAceptar_1)
        Me.picAceptar.Cursor = System.Windows.Forms.Cursors.Default
        Me.picAceptar.ForeColor = System.Drawing.SystemColors.ControlText
        Me.picAceptar.Location = New System.Drawing.Point(211, 286)
        Me.picAceptar.Name = "picAceptar"
        Me.picAceptar.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.picAceptar.Size = New System.Drawing.Size(190, 28)
        Me.picAceptar.TabIndex = 32
        Me.picAceptar.TabStop = True
        '
        'bbb
        '
        Me.bbb.BackColor = System.Drawing.Color.Transparent
        Me.bbb.Cursor = System.Windows.Forms.Cursors.Default
        Me.bbb.Enabled = False
        Me.bbb.ForeColor = System.Drawing.SystemColors.ControlText
        Me.bbb.Location = New System.Drawing.Point(90, 0)
        Me.bbb.Name = "bbb"
        Me.bbb.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.bbb.Size = New System.Drawing.Size(6, 24)
        Me.bbb.TabIndex = 3
        Me.bbb.TabStop = False
        Me.bbb.UseVisualStyleBackColor = False
        '
        'BAceptar_0
        '
        Me.BAceptar_0.BackColor = System.Drawing.Color.Transparent
        Me.BAceptar_0.Cursor = System.Windows.Forms.Cursors.Default
        Me.BAceptar_0.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.BAceptar_0.ForeColor = System.Drawing.SystemColors.ControlText
        Me.BAceptar_0.Location = New System.Drawing.Point(96, 0)
        Me.BAceptar_0.Name = "BAceptar_0"
        Me.BAceptar_0.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.BAceptar_0.Size = New System.Drawing.Size(90, 24)
        Me.BAceptar_0.TabIndex = 2
        Me.BAceptar_0.Text = "&Cancelar"
        Me.BAceptar_0.UseVisualStyleBackColor = False
        '
        'BAceptar_1
        '
        Me.BAceptar_1.BackColor = System.Drawing.Color.Transparent
        Me.BAceptar_1.Cursor = System.Windows.Forms.Cursors.Default
        Me.BAceptar_1.ForeColor = System.Drawing.SystemColors.ControlText
        Me.BAceptar_1.Location = New System.Drawing.Point(0, 0)
        Me.BAceptar_1.Name = "BAceptar_1"
        Me.BAceptar_1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.BAceptar_1.Size = New System.Drawing.Size(90, 24)
        Me.BAceptar_1.TabIndex = 1
        Me.BAceptar_1.Text = "&Aceptar"
        Me.BAceptar_1.UseVisualStyleBackColor = False
        '
        'GroupBox1
        '
        Me.GroupBox1.BackColor = System.Drawing.Color.Transparent
        Me.GroupBox1.Controls.Add(Me.pic_Conexion)
        Me.GroupBox1.Controls.Add(Me.lblAviso)
        Me.GroupBox1.Controls.Add(Me.GroupBox3)
        Me.GroupBox1.Controls.Add(Me.opt_Origen_1)
        Me.GroupBox1.Controls.Add(Me.txt_Conexion)
        Me.GroupBox1.Controls.Add(Me.opt_Origen_3)
        Me.GroupBox1.Controls.Add(Me.opt_Origen_2)
        Me.GroupBox1.Controls.Add(Me.GroupBox4)
        Me.GroupBox1.Location = New System.Drawing.Point(21, 35)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(570, 229)
        Me.GroupBox1.TabIndex = 35
        Me.GroupBox1.TabStop = False
        Me.GroupBox1.Text = "Origen de Datos"
        '
        'pic_Conexion
        '
        Me.pic_Conexion.BackgroundImage = My.Resources.Resources.botonAzul1c
        Me.pic_Conexion.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.pic_Conexion.Controls.Add(Me.lbl_Conexion)
        Me.pic_Conexion.Location = New System.Drawing.Point(475, 180)
        Me.pic_Conexion.Name = "pic_Conexion"
        Me.pic_Conexion.Size = New System.Drawing.Size(84, 35)
        Me.pic_Conexion.TabIndex = 9
        '
        'lbl_Conexion
        '
        Me.lbl_Conexion.Dock = System.Windows.Forms.DockStyle.Fill
        Me.lbl_Conexion.ForeColor = System.Drawing.Color.DarkRed
        Me.lbl_Conexion.Location = New System.Drawing.Point(0, 0)
        Me.lbl_Conexion.Name = "lbl_Conexion"
        Me.lbl_Conexion.Size = New System.Drawing.Size(84, 35)
        Me.lbl_Conexion.TabIndex = 0
        Me.lbl_Conexion.Text = "Conectar"
        Me.lbl_Conexion.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblAviso
        '
        Me.lblAviso.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblAviso.ForeColor = System.Drawing.Color.DarkRed
        Me.lblAviso.Location = New System.Drawing.Point(163, 193)
        Me.lblAviso.Name = "lblAviso"
        Me.lblAviso.Size = New System.Drawing.Size(244, 13)
        Me.lblAviso.TabIndex = 7
        Me.lblAviso.Text = "No hay conexión "
        Me.lblAviso.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        'GroupBox3
        '
        Me.GroupBox3.Controls.Add(Me.txt_Rotulo_4)
        Me.GroupBox3.Controls.Add(Me.lbl_Rotulo_4)
        Me.GroupBox3.Controls.Add(Me.txt_Rotulo_3)
        Me.GroupBox3.Controls.Add(Me.lbl_Rotulo_3)
        Me.GroupBox3.Controls.Add(Me.txt_Rotulo_2)
        Me.GroupBox3.Controls.Add(Me.lbl_Rotulo_2)
        Me.GroupBox3.Controls.Add(Me.txt_Rotulo_1)
        Me.GroupBox3.Controls.Add(Me.lbl_Rotulo_1)
        Me.GroupBox3.Location = New System.Drawing.Point(160, 10)
        Me.GroupBox3.Name = "GroupBox3"
        Me.GroupBox3.Size = New System.Drawing.Size(293, 138)
        Me.GroupBox3.TabIndex = 5
        Me.GroupBox3.TabStop = False
        '
        'txt_Rotulo_4
        '
        Me.txt_Rotulo_4.AcceptsReturn = True
        Me.txt_Rotulo_4.BackColor = System.Drawing.SystemColors.Window
        Me.txt_Rotulo_4.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.txt_Rotulo_4.ForeColor = System.Drawing.SystemColors.WindowText
        Me.txt_Rotulo_4.Location = New System.Drawing.Point(95, 104)
        Me.txt_Rotulo_4.MaxLength = 0
        Me.txt_Rotulo_4.Name = "txt_Rotulo_4"
        Me.txt_Rotulo_4.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.txt_Rotulo_4.Size = New System.Drawing.Size(180, 20)
        Me.txt_Rotulo_4.TabIndex = 60
        '
        'lbl_Rotulo_4
        '
        Me.lbl_Rotulo_4.AutoSize = True
        Me.lbl_Rotulo_4.BackColor = System.Drawing.Color.Transparent
        Me.lbl_Rotulo_4.Cursor = System.Windows.Forms.Cursors.Default
        Me.lbl_Rotulo_4.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lbl_Rotulo_4.Location = New System.Drawing.Point(41, 107)
        Me.lbl_Rotulo_4.Name = "lbl_Rotulo_4"
        Me.lbl_Rotulo_4.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lbl_Rotulo_4.Size = New System.Drawing.Size(53, 13)
        Me.lbl_Rotulo_4.TabIndex = 59
        Me.lbl_Rotulo_4.Text = "Password"
        '
        'txt_Rotulo_3
        '
        Me.txt_Rotulo_3.AcceptsReturn = True
        Me.txt_Rotulo_3.BackColor = System.Drawing.SystemColors.Window
        Me.txt_Rotulo_3.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.txt_Rotulo_3.ForeColor = System.Drawing.SystemColors.WindowText
        Me.txt_Rotulo_3.Location = New System.Drawing.Point(95, 75)
        Me.txt_Rotulo_3.MaxLength = 0
        Me.txt_Rotulo_3.Name = "txt_Rotulo_3"
        Me.txt_Rotulo_3.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.txt_Rotulo_3.Size = New System.Drawing.Size(180, 20)
        Me.txt_Rotulo_3.TabIndex = 58
        '
        'lbl_Rotulo_3
        '
        Me.lbl_Rotulo_3.AutoSize = True
        Me.lbl_Rotulo_3.BackColor = System.Drawing.Color.Transparent
        Me.lbl_Rotulo_3.Cursor = System.Windows.Forms.Cursors.Default
        Me.lbl_Rotulo_3.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lbl_Rotulo_3.Location = New System.Drawing.Point(51, 78)
        Me.lbl_Rotulo_3.Name = "lbl_Rotulo_3"
        Me.lbl_Rotulo_3.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lbl_Rotulo_3.Size = New System.Drawing.Size(43, 13)
        Me.lbl_Rotulo_3.TabIndex = 57
        Me.lbl_Rotulo_3.Text = "Usuario"
        '
        'txt_Rotulo_2
        '
        Me.txt_Rotulo_2.AcceptsReturn = True
        Me.txt_Rotulo_2.BackColor = System.Drawing.SystemColors.Window
        Me.txt_Rotulo_2.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.txt_Rotulo_2.ForeColor = System.Drawing.SystemColors.WindowText
        Me.txt_Rotulo_2.Location = New System.Drawing.Point(95, 45)
        Me.txt_Rotulo_2.MaxLength = 0
        Me.txt_Rotulo_2.Name = "txt_Rotulo_2"
        Me.txt_Rotulo_2.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.txt_Rotulo_2.Size = New System.Drawing.Size(180, 20)
        Me.txt_Rotulo_2.TabIndex = 56
        '
        'lbl_Rotulo_2
        '
        Me.lbl_Rotulo_2.AutoSize = True
        Me.lbl_Rotulo_2.BackColor = System.Drawing.Color.Transparent
        Me.lbl_Rotulo_2.Cursor = System.Windows.Forms.Cursors.Default
        Me.lbl_Rotulo_2.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lbl_Rotulo_2.Location = New System.Drawing.Point(12, 48)
        Me.lbl_Rotulo_2.Name = "lbl_Rotulo_2"
        Me.lbl_Rotulo_2.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lbl_Rotulo_2.Size = New System.Drawing.Size(82, 13)
        Me.lbl_Rotulo_2.TabIndex = 55
        Me.lbl_Rotulo_2.Text = "Origen de datos"
        '
        'txt_Rotulo_1
        '
        Me.txt_Rotulo_1.AcceptsReturn = True
        Me.txt_Rotulo_1.BackColor = System.Drawing.SystemColors.Window
        Me.txt_Rotulo_1.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.txt_Rotulo_1.ForeColor = System.Drawing.SystemColors.WindowText
        Me.txt_Rotulo_1.Location = New System.Drawing.Point(95, 15)
        Me.txt_Rotulo_1.MaxLength = 0
        Me.txt_Rotulo_1.Name = "txt_Rotulo_1"
        Me.txt_Rotulo_1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.txt_Rotulo_1.Size = New System.Drawing.Size(180, 20)
        Me.txt_Rotulo_1.TabIndex = 54
        '
        'lbl_Rotulo_1
        '
        Me.lbl_Rotulo_1.AutoSize = True
        Me.lbl_Rotulo_1.BackColor = System.Drawing.Color.Transparent
        Me.lbl_Rotulo_1.Cursor = System.Windows.Forms.Cursors.Default
        Me.lbl_Rotulo_1.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lbl_Rotulo_1.Location = New System.Drawing.Point(48, 18)
        Me.lbl_Rotulo_1.Name = "lbl_Rotulo_1"
        Me.lbl_Rotulo_1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lbl_Rotulo_1.Size = New System.Drawing.Size(46, 13)
        Me.lbl_Rotulo_1.TabIndex = 53
        Me.lbl_Rotulo_1.Text = "Servidor"
        '
        'opt_Origen_1
        '
        Me.opt_Origen_1.AutoSize = True
        Me.opt_Origen_1.Location = New System.Drawing.Point(15, 20)
        Me.opt_Origen_1.Name = "opt_Origen_1"
        Me.opt_Origen_1.Size = New System.Drawing.Size(47, 17)
        Me.opt_Origen_1.TabIndex = 4
        Me.opt_Origen_1.TabStop = True
        Me.opt_Origen_1.Text = "BDA"
        Me.opt_Origen_1.UseVisualStyleBackColor = True
        '
        'txt_Conexion
        '
        Me.txt_Conexion.BackColor = System.Drawing.Color.FromArgb(CType(CType(221, Byte), Integer), CType(CType(236, Byte), Integer), CType(CType(254, Byte), Integer))
        Me.txt_Conexion.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.txt_Conexion.Location = New System.Drawing.Point(15, 154)
        Me.txt_Conexion.Name = "txt_Conexion"
        Me.txt_Conexion.Size = New System.Drawing.Size(544, 20)
        Me.txt_Conexion.TabIndex = 2
        '
        'opt_Origen_3
        '
        Me.opt_Origen_3.AutoSize = True
        Me.opt_Origen_3.Location = New System.Drawing.Point(15, 70)
        Me.opt_Origen_3.Name = "opt_Origen_3"
        Me.opt_Origen_3.Size = New System.Drawing.Size(60, 17)
        Me.opt_Origen_3.TabIndex = 1
        Me.opt_Origen_3.TabStop = True
        Me.opt_Origen_3.Text = "Access"
        Me.opt_Origen_3.UseVisualStyleBackColor = True
        '
        'opt_Origen_2
        '
        Me.opt_Origen_2.AutoSize = True
        Me.opt_Origen_2.Location = New System.Drawing.Point(15, 45)
        Me.opt_Origen_2.Name = "opt_Origen_2"
        Me.opt_Origen_2.Size = New System.Drawing.Size(80, 17)
        Me.opt_Origen_2.TabIndex = 0
        Me.opt_Origen_2.TabStop = True
        Me.opt_Origen_2.Text = "SQL Server"
        Me.opt_Origen_2.UseVisualStyleBackColor = True
        '
        'GroupBox4
        '
        Me.GroupBox4.Controls.Add(Me.txtBuscar_0)
        Me.GroupBox4.Controls.Add(Me.cmdBuscar_0)
        Me.GroupBox4.Controls.Add(Me.lblDatos_0)
        Me.GroupBox4.Location = New System.Drawing.Point(459, 46)
        Me.GroupBox4.Name = "GroupBox4"
        Me.GroupBox4.Size = New System.Drawing.Size(433, 88)
        Me.GroupBox4.TabIndex = 6
        Me.GroupBox4.TabStop = False
        '
        'txtBuscar_0
        '
        Me.txtBuscar_0.AcceptsReturn = True
        Me.txtBuscar_0.BackColor = System.Drawing.Color.White
        Me.txtBuscar_0.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.txtBuscar_0.ForeColor = System.Drawing.SystemColors.WindowText
        Me.txtBuscar_0.Location = New System.Drawing.Point(13, 35)
        Me.txtBuscar_0.MaxLength = 0
        Me.txtBuscar_0.Name = "txtBuscar_0"
        Me.txtBuscar_0.ReadOnly = True
        Me.txtBuscar_0.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.txtBuscar_0.Size = New System.Drawing.Size(372, 20)
        Me.txtBuscar_0.TabIndex = 9
        '
        'cmdBuscar_0
        '
        Me.cmdBuscar_0.BackColor = System.Drawing.Color.Transparent
        Me.cmdBuscar_0.Cursor = System.Windows.Forms.Cursors.Default
        Me.cmdBuscar_0.ForeColor = System.Drawing.SystemColors.ControlText
        Me.cmdBuscar_0.Location = New System.Drawing.Point(387, 34)
        Me.cmdBuscar_0.Name = "cmdBuscar_0"
        Me.cmdBuscar_0.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cmdBuscar_0.Size = New System.Drawing.Size(30, 24)
        Me.cmdBuscar_0.TabIndex = 8
        Me.cmdBuscar_0.Text = "..."
        Me.cmdBuscar_0.UseVisualStyleBackColor = False
        '
        'lblDatos_0
        '
        Me.lblDatos_0.AutoSize = True
        Me.lblDatos_0.BackColor = System.Drawing.Color.Transparent
        Me.lblDatos_0.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblDatos_0.ForeColor = System.Drawing.Color.Black
        Me.lblDatos_0.Location = New System.Drawing.Point(13, 21)
        Me.lblDatos_0.Name = "lblDatos_0"
        Me.lblDatos_0.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lblDatos_0.Size = New System.Drawing.Size(90, 13)
        Me.lblDatos_0.TabIndex = 10
        Me.lblDatos_0.Text = "Archivo de origen"
        '
        'CtlBotonBouncingHover_1
        '
        Me.CtlBotonBouncingHover_1.AlternativeGroup = Nothing
        Me.CtlBotonBouncingHover_1.BackColor = System.Drawing.Color.Transparent
        Me.CtlBotonBouncingHover_1.BackColor1 = System.Drawing.Color.FromArgb(CType(CType(221, Byte), Integer), CType(CType(236, Byte), Integer), CType(CType(254, Byte), Integer))
        Me.CtlBotonBouncingHover_1.BackColor2 = System.Drawing.Color.LightSeaGreen
        Me.CtlBotonBouncingHover_1.BorderHoverColor = System.Drawing.Color.MediumSeaGreen
        Me.CtlBotonBouncingHover_1.BorderNormalColor = System.Drawing.SystemColors.ControlDark
        Me.CtlBotonBouncingHover_1.ButtonType = braraZo.ctlBotonBouncingHover.BouncingHoverButtonType.Normal
        Me.CtlBotonBouncingHover_1.ClickColor1 = System.Drawing.Color.LightSeaGreen
        Me.CtlBotonBouncingHover_1.ClickColor2 = System.Drawing.Color.FromArgb(CType(CType(221, Byte), Integer), CType(CType(236, Byte), Integer), CType(CType(254, Byte), Integer))
        Me.CtlBotonBouncingHover_1.DrawBorder = True
        Me.CtlBotonBouncingHover_1.FlatStyle = braraZo.ctlBotonBouncingHover.FltStyle.Standard
        Me.CtlBotonBouncingHover_1.HoverColor1 = System.Drawing.SystemColors.Window
        Me.CtlBotonBouncingHover_1.HoverColor2 = System.Drawing.Color.MediumSeaGreen
        Me.CtlBotonBouncingHover_1.HoverForeColor = System.Drawing.SystemColors.ControlText
        Me.CtlBotonBouncingHover_1.Location = New System.Drawing.Point(20, 6)
        Me.CtlBotonBouncingHover_1.Name = "CtlBotonBouncingHover_1"
        Me.CtlBotonBouncingHover_1.Relleno = 10
        Me.CtlBotonBouncingHover_1.SelectedColor1 = System.Drawing.Color.Khaki
        Me.CtlBotonBouncingHover_1.SelectedColor2 = System.Drawing.Color.DarkGoldenrod
        Me.CtlBotonBouncingHover_1.SelectedForeColor = System.Drawing.SystemColors.ControlText
        Me.CtlBotonBouncingHover_1.SelectedHoverColor1 = System.Drawing.Color.DarkGoldenrod
        Me.CtlBotonBouncingHover_1.SelectedHoverColor2 = System.Drawing.Color.Khaki
        Me.CtlBotonBouncingHover_1.SelectedText = Nothing
        Me.CtlBotonBouncingHover_1.Size = New System.Drawing.Size(120, 29)
        Me.CtlBotonBouncingHover_1.TabIndex = 36
        Me.CtlBotonBouncingHover_1.Text = "Origen de Datos"
        Me.CtlBotonBouncingHover_1.UseVisualStyleBackColor = False
        '
        'GroupBox2
        '
        Me.GroupBox2.BackColor = System.Drawing.Color.Transparent
        Me.GroupBox2.Controls.Add(Me.txt_Select)
        Me.GroupBox2.Controls.Add(Me.btn_Rellena)
        Me.GroupBox2.Controls.Add(Me.Label1)
        Me.GroupBox2.Controls.Add(Me.GroupBox6)
        Me.GroupBox2.Controls.Add(Me.lblRotulo_1)
        Me.GroupBox2.Controls.Add(Me.ComboBox1)
        Me.GroupBox2.Controls.Add(Me.GroupBox5)
        Me.GroupBox2.Location = New System.Drawing.Point(21, 332)
        Me.GroupBox2.Name = "GroupBox2"
        Me.GroupBox2.Size = New System.Drawing.Size(570, 229)
        Me.GroupBox2.TabIndex = 37
        Me.GroupBox2.TabStop = False
        Me.GroupBox2.Text = "Selección de campos"
        '
        'txt_Select
        '
        Me.txt_Select.AcceptsReturn = True
        Me.txt_Select.BackColor = System.Drawing.SystemColors.Window
        Me.txt_Select.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.txt_Select.ForeColor = System.Drawing.SystemColors.WindowText
        Me.txt_Select.Location = New System.Drawing.Point(11, 58)
        Me.txt_Select.MaxLength = 0
        Me.txt_Select.Multiline = True
        Me.txt_Select.Name = "txt_Select"
        Me.txt_Select.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.txt_Select.Size = New System.Drawing.Size(196, 60)
        Me.txt_Select.TabIndex = 59
        '
        'btn_Rellena
        '
        Me.btn_Rellena.Location = New System.Drawing.Point(145, 120)
        Me.btn_Rellena.Name = "btn_Rellena"
        Me.btn_Rellena.Size = New System.Drawing.Size(61, 21)
        Me.btn_Rellena.TabIndex = 41
        Me.btn_Rellena.Text = "Rellenar"
        Me.btn_Rellena.UseVisualStyleBackColor = True
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.BackColor = System.Drawing.Color.Transparent
        Me.Label1.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label1.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label1.Location = New System.Drawing.Point(221, 16)
        Me.Label1.Name = "Label1"
        Me.Label1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label1.Size = New System.Drawing.Size(202, 13)
        Me.Label1.TabIndex = 40
        Me.Label1.Text = "Listado de campos para la BD de la capa"
        '
        'GroupBox6
        '
        Me.GroupBox6.Controls.Add(Me.Label3)
        Me.GroupBox6.Controls.Add(Me.ComboBox3)
        Me.GroupBox6.Controls.Add(Me.Label2)
        Me.GroupBox6.Controls.Add(Me.ComboBox2)
        Me.GroupBox6.Location = New System.Drawing.Point(11, 149)
        Me.GroupBox6.Name = "GroupBox6"
        Me.GroupBox6.Size = New System.Drawing.Size(195, 74)
        Me.GroupBox6.TabIndex = 39
        Me.GroupBox6.TabStop = False
        Me.GroupBox6.Text = "Campos X Y"
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.BackColor = System.Drawing.Color.Transparent
        Me.Label3.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label3.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label3.Location = New System.Drawing.Point(8, 48)
        Me.Label3.Name = "Label3"
        Me.Label3.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label3.Size = New System.Drawing.Size(14, 13)
        Me.Label3.TabIndex = 42
        Me.Label3.Text = "Y"
        '
        'ComboBox3
        '
        Me.ComboBox3.FormattingEnabled = True
        Me.ComboBox3.Location = New System.Drawing.Point(28, 44)
        Me.ComboBox3.Name = "ComboBox3"
        Me.ComboBox3.Size = New System.Drawing.Size(159, 21)
        Me.ComboBox3.TabIndex = 41
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.BackColor = System.Drawing.Color.Transparent
        Me.Label2.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label2.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label2.Location = New System.Drawing.Point(9, 22)
        Me.Label2.Name = "Label2"
        Me.Label2.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label2.Size = New System.Drawing.Size(14, 13)
        Me.Label2.TabIndex = 40
        Me.Label2.Text = "X"
        '
        'ComboBox2
        '
        Me.ComboBox2.FormattingEnabled = True
        Me.ComboBox2.Location = New System.Drawing.Point(29, 18)
        Me.ComboBox2.Name = "ComboBox2"
        Me.ComboBox2.Size = New System.Drawing.Size(159, 21)
        Me.ComboBox2.TabIndex = 39
        '
        'lblRotulo_1
        '
        Me.lblRotulo_1.AutoSize = True
        Me.lblRotulo_1.BackColor = System.Drawing.Color.Transparent
        Me.lblRotulo_1.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblRotulo_1.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblRotulo_1.Location = New System.Drawing.Point(15, 18)
        Me.lblRotulo_1.Name = "lblRotulo_1"
        Me.lblRotulo_1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lblRotulo_1.Size = New System.Drawing.Size(66, 13)
        Me.lblRotulo_1.TabIndex = 38
        Me.lblRotulo_1.Text = "Tabla origen"
        '
        'ComboBox1
        '
        Me.ComboBox1.FormattingEnabled = True
        Me.ComboBox1.Location = New System.Drawing.Point(11, 35)
        Me.ComboBox1.Name = "ComboBox1"
        Me.ComboBox1.Size = New System.Drawing.Size(196, 21)
        Me.ComboBox1.TabIndex = 37
        '
        'GroupBox5
        '
        Me.GroupBox5.Controls.Add(Me.DataGrid1)
        Me.GroupBox5.Location = New System.Drawing.Point(223, 33)
        Me.GroupBox5.Name = "GroupBox5"
        Me.GroupBox5.Size = New System.Drawing.Size(339, 190)
        Me.GroupBox5.TabIndex = 0
        Me.GroupBox5.TabStop = False
        '
        'DataGrid1
        '
        Me.DataGrid1.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.DataGrid1.CaptionBackColor = System.Drawing.Color.MediumTurquoise
        Me.DataGrid1.DataMember = ""
        Me.DataGrid1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.DataGrid1.HeaderForeColor = System.Drawing.SystemColors.ControlText
        Me.DataGrid1.Location = New System.Drawing.Point(3, 16)
        Me.DataGrid1.Name = "DataGrid1"
        Me.DataGrid1.Size = New System.Drawing.Size(333, 171)
        Me.DataGrid1.TabIndex = 3
        '
        'CtlBotonBouncingHover_2
        '
        Me.CtlBotonBouncingHover_2.AlternativeGroup = Nothing
        Me.CtlBotonBouncingHover_2.BackColor = System.Drawing.Color.Transparent
        Me.CtlBotonBouncingHover_2.BackColor1 = System.Drawing.Color.FromArgb(CType(CType(221, Byte), Integer), CType(CType(236, Byte), Integer), CType(CType(254, Byte), Integer))
        Me.CtlBotonBouncingHover_2.BackColor2 = System.Drawing.Color.LightSeaGreen
        Me.CtlBotonBouncingHover_2.BorderHoverColor = System.Drawing.Color.MediumSeaGreen
        Me.CtlBotonBouncingHover_2.BorderNormalColor = System.Drawing.SystemColors.ControlDark
        Me.CtlBotonBouncingHover_2.ButtonType = braraZo.ctlBotonBouncingHover.BouncingHoverButtonType.Normal
        Me.CtlBotonBouncingHover_2.ClickColor1 = System.Drawing.Color.LightSeaGreen
        Me.CtlBotonBouncingHover_2.ClickColor2 = System.Drawing.Color.FromArgb(CType(CType(221, Byte), Integer), CType(CType(236, Byte), Integer), CType(CType(254, Byte), Integer))
        Me.CtlBotonBouncingHover_2.DrawBorder = True
        Me.CtlBotonBouncingHover_2.FlatStyle = braraZo.ctlBotonBouncingHover.FltStyle.Standard
        Me.CtlBotonBouncingHover_2.HoverColor1 = System.Drawing.SystemColors.Window
        Me.CtlBotonBouncingHover_2.HoverColor2 = System.Drawing.Color.MediumSeaGreen
        Me.CtlBotonBouncingHover_2.HoverForeColor = System.Drawing.SystemColors.ControlText
        Me.CtlBotonBouncingHover_2.Location = New System.Drawing.Point(142, 6)
        Me.CtlBotonBouncingHover_2.Name = "CtlBotonBouncingHover_2"
        Me.CtlBotonBouncingHover_2.Relleno = 10
        Me.CtlBotonBouncingHover_2.SelectedColor1 = System.Drawing.Color.Khaki
        Me.CtlBotonBouncingHover_2.SelectedColor2 = System.Drawing.Color.DarkGoldenrod
        Me.CtlBotonBouncingHover_2.SelectedForeColor = System.Drawing.SystemColors.ControlText
        Me.CtlBotonBouncingHover_2.SelectedHoverColor1 = System.Drawing.Color.DarkGoldenrod
        Me.CtlBotonBouncingHover_2.SelectedHoverColor2 = System.Drawing.Color.Khaki
        Me.CtlBotonBouncingHover_2.SelectedText = Nothing
        Me.CtlBotonBouncingHover_2.Size = New System.Drawing.Size(120, 29)
        Me.CtlBotonBouncingHover_2.TabIndex = 38
        Me.CtlBotonBouncingHover_2.Text = "Selección de campos"
        Me.CtlBotonBouncingHover_2.UseVisualStyleBackColor = False
        '
        'GroupBox7
        '
        Me.GroupBox7.BackColor = System.Drawing.Color.Transparent
        Me.GroupBox7.Controls.Add(Me.GroupBox8)
        Me.GroupBox7.Controls.Add(Me.GroupBox10)
        Me.GroupBox7.Controls.Add(Me.btn_Enlaza)
        Me.GroupBox7.Controls.Add(Me.Label4)
        Me.GroupBox7.Controls.Add(Me.GroupBox9)
        Me.GroupBox7.Location = New System.Drawing.Point(594, 332)
        Me.GroupBox7.Name = "GroupBox7"
        Me.GroupBox7.Size = New System.Drawing.Size(570, 229)
        Me.GroupBox7.TabIndex = 39
        Me.GroupBox7.TabStop = False
        Me.GroupBox7.Text = "Enlace entre tablas"
        '
        'GroupBox8
        '
        Me.GroupBox8.Controls.Add(Me.ComboBox5)
        Me.GroupBox8.Controls.Add(Me.ComboBox7)
        Me.GroupBox8.Controls.Add(Me.Label7)
        Me.GroupBox8.Controls.Add(Me.Label8)
        Me.GroupBox8.Location = New System.Drawing.Point(16, 109)
        Me.GroupBox8.Name = "GroupBox8"
        Me.GroupBox8.Size = New System.Drawing.Size(195, 90)
        Me.GroupBox8.TabIndex = 43
        Me.GroupBox8.TabStop = False
        Me.GroupBox8.Text = "Tabla a enlazar"
        '
        'Label7
        '
        Me.Label7.AutoSize = True
        Me.Label7.BackColor = System.Drawing.Color.Transparent
        Me.Label7.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label7.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label7.Location = New System.Drawing.Point(10, 50)
        Me.Label7.Name = "Label7"
        Me.Label7.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label7.Size = New System.Drawing.Size(90, 13)
        Me.Label7.TabIndex = 45
        Me.Label7.Text = "Campo de enlace"
        '
        'ComboBox5
        '
        Me.ComboBox5.FormattingEnabled = True
        Me.ComboBox5.Location = New System.Drawing.Point(11, 63)
        Me.ComboBox5.Name = "ComboBox5"
        Me.ComboBox5.Size = New System.Drawing.Size(173, 21)
        Me.ComboBox5.TabIndex = 44
        '
        'Label8
        '
        Me.Label8.AutoSize = True
        Me.Label8.BackColor = System.Drawing.Color.Transparent
        Me.Label8.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label8.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label8.Location = New System.Drawing.Point(9, 15)
        Me.Label8.Name = "Label8"
        Me.Label8.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label8.Size = New System.Drawing.Size(74, 13)
        Me.Label8.TabIndex = 43
        Me.Label8.Text = "Nombre Tabla"
        '
        'ComboBox7
        '
        Me.ComboBox7.FormattingEnabled = True
        Me.ComboBox7.Location = New System.Drawing.Point(11, 28)
        Me.ComboBox7.Name = "ComboBox7"
        Me.ComboBox7.Size = New System.Drawing.Size(173, 21)
        Me.ComboBox7.TabIndex = 39
        '
        'GroupBox10
        '
        Me.GroupBox10.Controls.Add(Me.Label9)
        Me.GroupBox10.Controls.Add(Me.ComboBox4)
        Me.GroupBox10.Controls.Add(Me.Label5)
        Me.GroupBox10.Controls.Add(Me.Label6)
        Me.GroupBox10.Location = New System.Drawing.Point(16, 16)
        Me.GroupBox10.Name = "GroupBox10"
        Me.GroupBox10.Size = New System.Drawing.Size(195, 90)
        Me.GroupBox10.TabIndex = 42
        Me.GroupBox10.TabStop = False
        Me.GroupBox10.Text = "Tabla origen"
        '
        'Label9
        '
        Me.Label9.BackColor = System.Drawing.Color.White
        Me.Label9.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.Label9.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label9.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label9.Location = New System.Drawing.Point(12, 29)
        Me.Label9.Name = "Label9"
        Me.Label9.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label9.Size = New System.Drawing.Size(173, 18)
        Me.Label9.TabIndex = 43
        Me.Label9.Text = "Nombre"
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.BackColor = System.Drawing.Color.Transparent
        Me.Label5.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label5.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label5.Location = New System.Drawing.Point(9, 49)
        Me.Label5.Name = "Label5"
        Me.Label5.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label5.Size = New System.Drawing.Size(90, 13)
        Me.Label5.TabIndex = 42
        Me.Label5.Text = "Campo de enlace"
        '
        'ComboBox4
        '
        Me.ComboBox4.FormattingEnabled = True
        Me.ComboBox4.Location = New System.Drawing.Point(12, 62)
        Me.ComboBox4.Name = "ComboBox4"
        Me.ComboBox4.Size = New System.Drawing.Size(173, 21)
        Me.ComboBox4.TabIndex = 41
        '
        'Label6
        '
        Me.Label6.AutoSize = True
        Me.Label6.BackColor = System.Drawing.Color.Transparent
        Me.Label6.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label6.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label6.Location = New System.Drawing.Point(8, 15)
        Me.Label6.Name = "Label6"
        Me.Label6.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label6.Size = New System.Drawing.Size(74, 13)
        Me.Label6.TabIndex = 40
        Me.Label6.Text = "Nombre Tabla"
        '
        'btn_Enlaza
        '
        Me.btn_Enlaza.Location = New System.Drawing.Point(150, 202)
        Me.btn_Enlaza.Name = "btn_Enlaza"
        Me.btn_Enlaza.Size = New System.Drawing.Size(61, 21)
        Me.btn_Enlaza.TabIndex = 41
        Me.btn_Enlaza.Text = "Enlazar"
        Me.btn_Enlaza.UseVisualStyleBackColor = True
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.BackColor = System.Drawing.Color.Transparent
        Me.Label4.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label4.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label4.Location = New System.Drawing.Point(221, 16)
        Me.Label4.Name = "Label4"
        Me.Label4.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label4.Size = New System.Drawing.Size(240, 13)
        Me.Label4.TabIndex = 40
        Me.Label4.Text = "Listado de nuevos campos para la BD de la capa"
        '
        'GroupBox9
        '
        Me.GroupBox9.Controls.Add(Me.DataGrid2)
        Me.GroupBox9.Location = New System.Drawing.Point(223, 33)
        Me.GroupBox9.Name = "GroupBox9"
        Me.GroupBox9.Size = New System.Drawing.Size(339, 190)
        Me.GroupBox9.TabIndex = 0
        Me.GroupBox9.TabStop = False
        '
        'DataGrid2
        '
        Me.DataGrid2.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.DataGrid2.CaptionBackColor = System.Drawing.Color.MediumTurquoise
        Me.DataGrid2.DataMember = ""
        Me.DataGrid2.Dock = System.Windows.Forms.DockStyle.Fill
        Me.DataGrid2.HeaderForeColor = System.Drawing.SystemColors.ControlText
        Me.DataGrid2.Location = New System.Drawing.Point(3, 16)
        Me.DataGrid2.Name = "DataGrid2"
        Me.DataGrid2.Size = New System.Drawing.Size(333, 171)
        Me.DataGrid2.TabIndex = 3
        '
        'CtlBotonBouncingHover_3
        '
        Me.CtlBotonBouncingHover_3.AlternativeGroup = Nothing
        Me.CtlBotonBouncingHover_3.BackColor = System.Drawing.Color.Transparent
        Me.CtlBotonBouncingHover_3.BackColor1 = System.Drawing.Color.FromArgb(CType(CType(221, Byte), Integer), CType(CType(236, Byte), Integer), CType(CType(254, Byte), Integer))
        Me.CtlBotonBouncingHover_3.BackColor2 = System.Drawing.Color.LightSeaGreen
        Me.CtlBotonBouncingHover_3.BorderHoverColor = System.Drawing.Color.MediumSeaGreen
        Me.CtlBotonBouncingHover_3.BorderNormalColor = System.Drawing.SystemColors.ControlDark
        Me.CtlBotonBouncingHover_3.ButtonType = braraZo.ctlBotonBouncingHover.BouncingHoverButtonType.Normal
        Me.CtlBotonBouncingHover_3.ClickColor1 = System.Drawing.Color.LightSeaGreen
        Me.CtlBotonBouncingHover_3.ClickColor2 = System.Drawing.Color.FromArgb(CType(CType(221, Byte), Integer), CType(CType(236, Byte), Integer), CType(CType(254, Byte), Integer))
        Me.CtlBotonBouncingHover_3.DrawBorder = True
        Me.CtlBotonBouncingHover_3.FlatStyle = braraZo.ctlBotonBouncingHover.FltStyle.Standard
        Me.CtlBotonBouncingHover_3.HoverColor1 = System.Drawing.SystemColors.Window
        Me.CtlBotonBouncingHover_3.HoverColor2 = System.Drawing.Color.MediumSeaGreen
        Me.CtlBotonBouncingHover_3.HoverForeColor = System.Drawing.SystemColors.ControlText
        Me.CtlBotonBouncingHover_3.Location = New System.Drawing.Point(264, 6)
        Me.CtlBotonBouncingHover_3.Name = "CtlBotonBouncingHover_3"
        Me.CtlBotonBouncingHover_3.Relleno = 10
        Me.CtlBotonBouncingHover_3.SelectedColor1 = System.Drawing.Color.Khaki
        Me.CtlBotonBouncingHover_3.SelectedColor2 = System.Drawing.Color.DarkGoldenrod
        Me.CtlBotonBouncingHover_3.SelectedForeColor = System.Drawing.SystemColors.ControlText
        Me.CtlBotonBouncingHover_3.SelectedHoverColor1 = System.Drawing.Color.DarkGoldenrod
        Me.CtlBotonBouncingHover_3.SelectedHoverColor2 = System.Drawing.Color.Khaki
        Me.CtlBotonBouncingHover_3.SelectedText = Nothing
        Me.CtlBotonBouncingHover_3.Size = New System.Drawing.Size(120, 29)
        Me.CtlBotonBouncingHover_3.TabIndex = 40
        Me.CtlBotonBouncingHover_3.Text = "Enlace entre tablas"
        Me.CtlBotonBouncingHover_3.UseVisualStyleBackColor = False
        '
        'frmTabla2Capa
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor1 = System.Drawing.Color.LightSeaGreen
        Me.BackColor2 = System.Drawing.Color.FromArgb(CType(CType(221, Byte), Integer), CType(CType(236, Byte), Integer), CType(CType(254, Byte), Integer))
        Me.ClientSize = New System.Drawing.Size(1028, 573)
        Me.Controls.Add(Me.CtlBotonBouncingHover_3)
        Me.Controls.Add(Me.GroupBox7)
        Me.Controls.Add(Me.CtlBotonBouncingHover_2)
        Me.Controls.Add(Me.GroupBox2)
        Me.Controls.Add(Me.CtlBotonBouncingHover_1)
        Me.Controls.Add(Me.GroupBox1)
        Me.Controls.Add(Me.picAceptar)
        Me.DegradadoCentral = True
        Me.Gradiente = 1001
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Name = "frmTabla2Capa"
        Me.Text = "Cargar capa desde tabla con coordenadas X e Y"
        Me.picAceptar.ResumeLayout(False)
        Me.GroupBox1.ResumeLayout(False)
        Me.GroupBox1.PerformLayout()
        Me.pic_Conexion.ResumeLayout(False)
        Me.GroupBox3.ResumeLayout(False)
        Me.GroupBox3.PerformLayout()
        Me.GroupBox4.ResumeLayout(False)
        Me.GroupBox4.PerformLayout()
        Me.GroupBox2.ResumeLayout(False)
        Me.GroupBox2.PerformLayout()
        Me.GroupBox6.ResumeLayout(False)
        Me.GroupBox6.PerformLayout()
        Me.GroupBox5.ResumeLayout(False)
        CType(Me.DataGrid1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.GroupBox7.ResumeLayout(False)
        Me.GroupBox7.PerformLayout()
        Me.GroupBox8.ResumeLayout(False)
        Me.GroupBox8.PerformLayout()
        Me.GroupBox10.ResumeLayout(False)
        Me.GroupBox10.PerformLayout()
        Me.GroupBox9.ResumeLayout(False)
        CType(Me.DataGrid2, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
    Public WithEvents picAceptar As System.Windows.Forms.Panel
    Public WithEvents bbb As System.Windows.Forms.Button
    Public WithEvents BAceptar_0 As System.Windows.Forms.Button
    Public WithEvents BAceptar_1 As System.Windows.Forms.Button
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents CtlBotonBouncingHover_1 As braraZo.ctlBotonBouncingHover
    Friend WithEvents opt_Origen_2 As System.Windows.Forms.RadioButton
    Friend WithEvents GroupBox2 As System.Windows.Forms.GroupBox
    Friend WithEvents CtlBotonBouncingHover_2 As braraZo.ctlBotonBouncingHover
    Friend WithEvents txt_Conexion As System.Windows.Forms.TextBox
    Friend WithEvents opt_Origen_3 As System.Windows.Forms.RadioButton
    Friend WithEvents opt_Origen_1 As System.Windows.Forms.RadioButton
    Friend WithEvents GroupBox3 As System.Windows.Forms.GroupBox
    Public WithEvents txt_Rotulo_4 As System.Windows.Forms.TextBox
    Public WithEvents lbl_Rotulo_4 As System.Windows.Forms.Label
    Public WithEvents txt_Rotulo_3 As System.Windows.Forms.TextBox
    Public WithEvents lbl_Rotulo_3 As System.Windows.Forms.Label
    Public WithEvents txt_Rotulo_2 As System.Windows.Forms.TextBox
    Public WithEvents lbl_Rotulo_2 As System.Windows.Forms.Label
    Public WithEvents txt_Rotulo_1 As System.Windows.Forms.TextBox
    Public WithEvents lbl_Rotulo_1 As System.Windows.Forms.Label
    Friend WithEvents GroupBox4 As System.Windows.Forms.GroupBox
    Public WithEvents txtBuscar_0 As System.Windows.Forms.TextBox
    Public WithEvents cmdBuscar_0 As System.Windows.Forms.Button
    Public WithEvents lblDatos_0 As System.Windows.Forms.Label
    Friend WithEvents GroupBox5 As System.Windows.Forms.GroupBox
    Friend WithEvents DataGrid1 As System.Windows.Forms.DataGrid
    Public WithEvents lblRotulo_1 As System.Windows.Forms.Label
    Friend WithEvents ComboBox1 As System.Windows.Forms.ComboBox
    Public WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents GroupBox6 As System.Windows.Forms.GroupBox
    Public WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents ComboBox3 As System.Windows.Forms.ComboBox
    Public WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents ComboBox2 As System.Windows.Forms.ComboBox
    Friend WithEvents lblAviso As System.Windows.Forms.Label
    Friend WithEvents pic_Conexion As System.Windows.Forms.Panel
    Friend WithEvents lbl_Conexion As System.Windows.Forms.Label
    Friend WithEvents btn_Rellena As System.Windows.Forms.Button
    Public WithEvents txt_Select As System.Windows.Forms.TextBox
    Friend WithEvents GroupBox7 As System.Windows.Forms.GroupBox
    Friend WithEvents btn_Enlaza As System.Windows.Forms.Button
    Public WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents GroupBox9 As System.Windows.Forms.GroupBox
    Friend WithEvents DataGrid2 As System.Windows.Forms.DataGrid
    Friend WithEvents CtlBotonBouncingHover_3 As braraZo.ctlBotonBouncingHover
    Friend WithEvents GroupBox8 As System.Windows.Forms.GroupBox
    Friend WithEvents ComboBox7 As System.Windows.Forms.ComboBox
    Friend WithEvents GroupBox10 As System.Windows.Forms.GroupBox
    Public WithEvents Label9 As System.Windows.Forms.Label
    Public WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents ComboBox4 As System.Windows.Forms.ComboBox
    Public WithEvents Label6 As System.Windows.Forms.Label
    Public WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents ComboBox5 As System.Windows.Forms.ComboBox
    Public WithEvents Label8 As System.Windows.Forms.Label

End Class
