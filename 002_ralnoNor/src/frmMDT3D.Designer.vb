Partial Class frmMDT3D
    Inherits System.Windows.Forms.Form

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmMDT3D))
        Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
        Me.GroupBox3 = New System.Windows.Forms.GroupBox()
        Me.Button3 = New System.Windows.Forms.Button()
        Me.NumericUpDown_2 = New System.Windows.Forms.NumericUpDown()
        Me.Button2 = New System.Windows.Forms.Button()
        Me.txtBuscar_1 = New System.Windows.Forms.TextBox()
        Me.cmdBuscar_1 = New System.Windows.Forms.Button()
        Me.lblDatos_1 = New System.Windows.Forms.Label()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.Label7 = New System.Windows.Forms.Label()
        Me.Label8 = New System.Windows.Forms.Label()
        Me.txtDatos_0 = New System.Windows.Forms.TextBox()
        Me.Label9 = New System.Windows.Forms.Label()
        Me.Button10 = New System.Windows.Forms.Button()
        Me.cmdRefresL_1 = New System.Windows.Forms.Button()
        Me.chkCandado_1 = New System.Windows.Forms.CheckBox()
        Me.cmdPrint_1 = New System.Windows.Forms.Button()
        Me.cmdRefres_2 = New System.Windows.Forms.Button()
        Me.chkCandado_2 = New System.Windows.Forms.CheckBox()
        Me.cmbDatos_1 = New System.Windows.Forms.ComboBox()
        Me.MenuStrip1 = New System.Windows.Forms.MenuStrip()
        Me.mnuArchi = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuArcNue = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuArcAbr = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator1 = New System.Windows.Forms.ToolStripSeparator()
        Me.mnuArcGua = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuArcCom = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator2 = New System.Windows.Forms.ToolStripSeparator()
        Me.mnuArcFin = New System.Windows.Forms.ToolStripMenuItem()
        Me.lblCombo_1 = New System.Windows.Forms.Label()
        Me.lblCombo_2 = New System.Windows.Forms.Label()
        Me.cmbDatos_2 = New System.Windows.Forms.ComboBox()
        Me.txtDatos_22 = New System.Windows.Forms.TextBox()
        Me.txtDatos_21 = New System.Windows.Forms.TextBox()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.txtDatos_12 = New System.Windows.Forms.TextBox()
        Me.txtDatos_11 = New System.Windows.Forms.TextBox()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.Button1 = New System.Windows.Forms.Button()
        Me.GroupBox1 = New System.Windows.Forms.GroupBox()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.txtBuscar_0 = New System.Windows.Forms.TextBox()
        Me.cmdBuscar_0 = New System.Windows.Forms.Button()
        Me.lblDatos_0 = New System.Windows.Forms.Label()
        Me.TabControl1 = New System.Windows.Forms.TabControl()
        Me.TabPage1 = New System.Windows.Forms.TabPage()
        Me.NumericUpDown_1 = New System.Windows.Forms.NumericUpDown()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.Label10 = New System.Windows.Forms.Label()
        Me.TabPage2 = New System.Windows.Forms.TabPage()
        Me.ComboBox_1 = New System.Windows.Forms.ComboBox()
        Me.GroupBox5 = New System.Windows.Forms.GroupBox()
        Me.picEstado_2 = New System.Windows.Forms.Panel()
        Me.Lista_1 = New braraZo.ctlCheckedListBox()
        Me.Button6 = New System.Windows.Forms.Button()
        Me.GroupBox4 = New System.Windows.Forms.GroupBox()
        Me.picEstado_1 = New System.Windows.Forms.Panel()
        Me.Button5 = New System.Windows.Forms.Button()
        Me.Button4 = New System.Windows.Forms.Button()
        Me.GroupBox2 = New System.Windows.Forms.GroupBox()
        Me.ctlDataGrid_1 = New braraZo.ctlDataGrid()
        Me.GroupBox7 = New System.Windows.Forms.GroupBox()
        Me.picEstado_3 = New System.Windows.Forms.Panel()
        Me.GroupBox8 = New System.Windows.Forms.GroupBox()
        Me.ctlDataGrid_2 = New braraZo.ctlDataGrid()
        Me.Button12 = New System.Windows.Forms.Button()
        Me.TabPage3 = New System.Windows.Forms.TabPage()
        Me.Button9 = New System.Windows.Forms.Button()
        Me.Button8 = New System.Windows.Forms.Button()
        Me.GroupBox6 = New System.Windows.Forms.GroupBox()
        Me.chkVisu_2 = New System.Windows.Forms.CheckBox()
        Me.chkVisu_1 = New System.Windows.Forms.CheckBox()
        Me.Button7 = New System.Windows.Forms.Button()
        Me.Lista_2 = New braraZo.ctlCheckedListBox()
        Me.TabPage4 = New System.Windows.Forms.TabPage()
        Me.GroupBox10 = New System.Windows.Forms.GroupBox()
        Me.NumericUpDown_3 = New System.Windows.Forms.NumericUpDown()
        Me.Label11 = New System.Windows.Forms.Label()
        Me.optMetodo_2 = New System.Windows.Forms.RadioButton()
        Me.optMetodo_1 = New System.Windows.Forms.RadioButton()
        Me.Button13 = New System.Windows.Forms.Button()
        Me.GroupBox9 = New System.Windows.Forms.GroupBox()
        Me.CtlDataGrid1 = New braraZo.ctlDataGrid()
        Me.Button11 = New System.Windows.Forms.Button()
        Me.GroupBox3.SuspendLayout()
        CType(Me.NumericUpDown_2, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.MenuStrip1.SuspendLayout()
        Me.GroupBox1.SuspendLayout()
        Me.TabControl1.SuspendLayout()
        Me.TabPage1.SuspendLayout()
        CType(Me.NumericUpDown_1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.TabPage2.SuspendLayout()
        Me.GroupBox5.SuspendLayout()
        Me.GroupBox4.SuspendLayout()
        Me.GroupBox2.SuspendLayout()
        CType(Me.ctlDataGrid_1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.GroupBox7.SuspendLayout()
        Me.GroupBox8.SuspendLayout()
        CType(Me.ctlDataGrid_2, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.TabPage3.SuspendLayout()
        Me.GroupBox6.SuspendLayout()
        Me.TabPage4.SuspendLayout()
        Me.GroupBox10.SuspendLayout()
        CType(Me.NumericUpDown_3, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.GroupBox9.SuspendLayout()
        CType(Me.CtlDataGrid1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'GroupBox3
        '
        Me.GroupBox3.BackColor = System.Drawing.Color.LightSteelBlue
        Me.GroupBox3.Controls.Add(Me.Button3)
        Me.GroupBox3.Controls.Add(Me.NumericUpDown_2)
        Me.GroupBox3.Controls.Add(Me.Button2)
        Me.GroupBox3.Controls.Add(Me.txtBuscar_1)
        Me.GroupBox3.Controls.Add(Me.cmdBuscar_1)
        Me.GroupBox3.Controls.Add(Me.lblDatos_1)
        Me.GroupBox3.Controls.Add(Me.Label6)
        Me.GroupBox3.Controls.Add(Me.Label7)
        Me.GroupBox3.Controls.Add(Me.Label8)
        Me.GroupBox3.Controls.Add(Me.txtDatos_0)
        Me.GroupBox3.Controls.Add(Me.Label9)
        Me.GroupBox3.Location = New System.Drawing.Point(4, 352)
        Me.GroupBox3.Name = "GroupBox3"
        Me.GroupBox3.Size = New System.Drawing.Size(276, 132)
        Me.GroupBox3.TabIndex = 20
        Me.GroupBox3.TabStop = False
        Me.GroupBox3.Text = "Generación de fichero de cotas"
        Me.ToolTip1.SetToolTip(Me.GroupBox3, "Cerrar")
        '
        'Button3
        '
        Me.Button3.Image = CType(resources.GetObject("Button3.Image"), System.Drawing.Image)
        Me.Button3.Location = New System.Drawing.Point(250, 9)
        Me.Button3.Name = "Button3"
        Me.Button3.Size = New System.Drawing.Size(22, 22)
        Me.Button3.TabIndex = 87
        Me.Button3.UseVisualStyleBackColor = True
        '
        'NumericUpDown_2
        '
        Me.NumericUpDown_2.Location = New System.Drawing.Point(127, 70)
        Me.NumericUpDown_2.Name = "NumericUpDown_2"
        Me.NumericUpDown_2.Size = New System.Drawing.Size(59, 20)
        Me.NumericUpDown_2.TabIndex = 86
        Me.NumericUpDown_2.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Button2
        '
        Me.Button2.Image = CType(resources.GetObject("Button2.Image"), System.Drawing.Image)
        Me.Button2.Location = New System.Drawing.Point(219, 70)
        Me.Button2.Name = "Button2"
        Me.Button2.Size = New System.Drawing.Size(32, 32)
        Me.Button2.TabIndex = 28
        Me.Button2.UseVisualStyleBackColor = True
        '
        'txtBuscar_1
        '
        Me.txtBuscar_1.AcceptsReturn = True
        Me.txtBuscar_1.BackColor = System.Drawing.Color.White
        Me.txtBuscar_1.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.txtBuscar_1.ForeColor = System.Drawing.SystemColors.WindowText
        Me.txtBuscar_1.Location = New System.Drawing.Point(10, 36)
        Me.txtBuscar_1.MaxLength = 0
        Me.txtBuscar_1.Name = "txtBuscar_1"
        Me.txtBuscar_1.ReadOnly = True
        Me.txtBuscar_1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.txtBuscar_1.Size = New System.Drawing.Size(223, 20)
        Me.txtBuscar_1.TabIndex = 12
        '
        'cmdBuscar_1
        '
        Me.cmdBuscar_1.BackColor = System.Drawing.Color.Transparent
        Me.cmdBuscar_1.Cursor = System.Windows.Forms.Cursors.Default
        Me.cmdBuscar_1.ForeColor = System.Drawing.SystemColors.ControlText
        Me.cmdBuscar_1.Location = New System.Drawing.Point(235, 36)
        Me.cmdBuscar_1.Name = "cmdBuscar_1"
        Me.cmdBuscar_1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cmdBuscar_1.Size = New System.Drawing.Size(30, 20)
        Me.cmdBuscar_1.TabIndex = 11
        Me.cmdBuscar_1.Text = "..."
        Me.cmdBuscar_1.UseVisualStyleBackColor = False
        '
        'lblDatos_1
        '
        Me.lblDatos_1.AutoSize = True
        Me.lblDatos_1.BackColor = System.Drawing.Color.Transparent
        Me.lblDatos_1.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblDatos_1.ForeColor = System.Drawing.Color.Black
        Me.lblDatos_1.Location = New System.Drawing.Point(10, 21)
        Me.lblDatos_1.Name = "lblDatos_1"
        Me.lblDatos_1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lblDatos_1.Size = New System.Drawing.Size(88, 13)
        Me.lblDatos_1.TabIndex = 13
        Me.lblDatos_1.Text = "Archivo de salida"
        '
        'Label6
        '
        Me.Label6.AutoSize = True
        Me.Label6.BackColor = System.Drawing.Color.Transparent
        Me.Label6.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label6.ForeColor = System.Drawing.Color.Black
        Me.Label6.Location = New System.Drawing.Point(189, 73)
        Me.Label6.Name = "Label6"
        Me.Label6.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label6.Size = New System.Drawing.Size(21, 13)
        Me.Label6.TabIndex = 32
        Me.Label6.Text = "(m)"
        '
        'Label7
        '
        Me.Label7.AutoSize = True
        Me.Label7.BackColor = System.Drawing.Color.Transparent
        Me.Label7.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label7.ForeColor = System.Drawing.Color.Black
        Me.Label7.Location = New System.Drawing.Point(202, 107)
        Me.Label7.Name = "Label7"
        Me.Label7.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label7.Size = New System.Drawing.Size(67, 13)
        Me.Label7.TabIndex = 31
        Me.Label7.Text = "Crear fichero"
        '
        'Label8
        '
        Me.Label8.AutoSize = True
        Me.Label8.BackColor = System.Drawing.Color.Transparent
        Me.Label8.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label8.ForeColor = System.Drawing.Color.Black
        Me.Label8.Location = New System.Drawing.Point(8, 73)
        Me.Label8.Name = "Label8"
        Me.Label8.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label8.Size = New System.Drawing.Size(113, 13)
        Me.Label8.TabIndex = 30
        Me.Label8.Text = "Distancia entre puntos"
        '
        'txtDatos_0
        '
        Me.txtDatos_0.AcceptsReturn = True
        Me.txtDatos_0.BackColor = System.Drawing.Color.White
        Me.txtDatos_0.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.txtDatos_0.ForeColor = System.Drawing.SystemColors.WindowText
        Me.txtDatos_0.Location = New System.Drawing.Point(10, 80)
        Me.txtDatos_0.MaxLength = 0
        Me.txtDatos_0.Name = "txtDatos_0"
        Me.txtDatos_0.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.txtDatos_0.Size = New System.Drawing.Size(203, 20)
        Me.txtDatos_0.TabIndex = 88
        '
        'Label9
        '
        Me.Label9.AutoSize = True
        Me.Label9.BackColor = System.Drawing.Color.Transparent
        Me.Label9.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label9.ForeColor = System.Drawing.Color.Black
        Me.Label9.Location = New System.Drawing.Point(10, 65)
        Me.Label9.Name = "Label9"
        Me.Label9.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label9.Size = New System.Drawing.Size(97, 13)
        Me.Label9.TabIndex = 89
        Me.Label9.Text = "Nombre de la capa"
        '
        'Button10
        '
        Me.Button10.Image = CType(resources.GetObject("Button10.Image"), System.Drawing.Image)
        Me.Button10.Location = New System.Drawing.Point(217, 65)
        Me.Button10.Name = "Button10"
        Me.Button10.Size = New System.Drawing.Size(22, 22)
        Me.Button10.TabIndex = 88
        Me.ToolTip1.SetToolTip(Me.Button10, "Crear marco")
        Me.Button10.UseVisualStyleBackColor = True
        '
        'cmdRefresL_1
        '
        Me.cmdRefresL_1.Image = CType(resources.GetObject("cmdRefresL_1.Image"), System.Drawing.Image)
        Me.cmdRefresL_1.Location = New System.Drawing.Point(3, 8)
        Me.cmdRefresL_1.Name = "cmdRefresL_1"
        Me.cmdRefresL_1.Size = New System.Drawing.Size(22, 22)
        Me.cmdRefresL_1.TabIndex = 104
        Me.ToolTip1.SetToolTip(Me.cmdRefresL_1, "Refresca Lista")
        Me.cmdRefresL_1.UseVisualStyleBackColor = True
        '
        'chkCandado_1
        '
        Me.chkCandado_1.Appearance = System.Windows.Forms.Appearance.Button
        Me.chkCandado_1.Image = My.Resources.Resources.lock_open
        Me.chkCandado_1.Location = New System.Drawing.Point(4, 8)
        Me.chkCandado_1.Name = "chkCandado_1"
        Me.chkCandado_1.Size = New System.Drawing.Size(22, 22)
        Me.chkCandado_1.TabIndex = 90
        Me.ToolTip1.SetToolTip(Me.chkCandado_1, "Bloquear tabla")
        Me.chkCandado_1.UseVisualStyleBackColor = True
        '
        'cmdPrint_1
        '
        Me.cmdPrint_1.Image = CType(resources.GetObject("cmdPrint_1.Image"), System.Drawing.Image)
        Me.cmdPrint_1.Location = New System.Drawing.Point(251, 8)
        Me.cmdPrint_1.Name = "cmdPrint_1"
        Me.cmdPrint_1.Size = New System.Drawing.Size(22, 22)
        Me.cmdPrint_1.TabIndex = 89
        Me.ToolTip1.SetToolTip(Me.cmdPrint_1, "Imprime Tabla")
        Me.cmdPrint_1.UseVisualStyleBackColor = True
        '
        'cmdRefres_2
        '
        Me.cmdRefres_2.Image = CType(resources.GetObject("cmdRefres_2.Image"), System.Drawing.Image)
        Me.cmdRefres_2.Location = New System.Drawing.Point(27, 8)
        Me.cmdRefres_2.Name = "cmdRefres_2"
        Me.cmdRefres_2.Size = New System.Drawing.Size(22, 22)
        Me.cmdRefres_2.TabIndex = 104
        Me.ToolTip1.SetToolTip(Me.cmdRefres_2, "Refresca Lista")
        Me.cmdRefres_2.UseVisualStyleBackColor = True
        '
        'chkCandado_2
        '
        Me.chkCandado_2.Appearance = System.Windows.Forms.Appearance.Button
        Me.chkCandado_2.Image = My.Resources.Resources.lock_open
        Me.chkCandado_2.Location = New System.Drawing.Point(3, 8)
        Me.chkCandado_2.Name = "chkCandado_2"
        Me.chkCandado_2.Size = New System.Drawing.Size(22, 22)
        Me.chkCandado_2.TabIndex = 107
        Me.ToolTip1.SetToolTip(Me.chkCandado_2, "Bloquear tabla")
        Me.chkCandado_2.UseVisualStyleBackColor = True
        '
        'cmbDatos_1
        '
        Me.cmbDatos_1.FormattingEnabled = True
        Me.cmbDatos_1.Location = New System.Drawing.Point(14, 24)
        Me.cmbDatos_1.Name = "cmbDatos_1"
        Me.cmbDatos_1.Size = New System.Drawing.Size(256, 21)
        Me.cmbDatos_1.TabIndex = 63
        '
        'MenuStrip1
        '
        Me.MenuStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnuArchi})
        Me.MenuStrip1.Location = New System.Drawing.Point(0, 0)
        Me.MenuStrip1.Name = "MenuStrip1"
        Me.MenuStrip1.Size = New System.Drawing.Size(859, 24)
        Me.MenuStrip1.TabIndex = 64
        Me.MenuStrip1.Text = "MenuStrip1"
        '
        'mnuArchi
        '
        Me.mnuArchi.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnuArcNue, Me.mnuArcAbr, Me.ToolStripSeparator1, Me.mnuArcGua, Me.mnuArcCom, Me.ToolStripSeparator2, Me.mnuArcFin})
        Me.mnuArchi.Name = "mnuArchi"
        Me.mnuArchi.Size = New System.Drawing.Size(55, 20)
        Me.mnuArchi.Text = "&Archivo"
        '
        'mnuArcNue
        '
        Me.mnuArcNue.Name = "mnuArcNue"
        Me.mnuArcNue.Size = New System.Drawing.Size(192, 22)
        Me.mnuArcNue.Text = "Nuevo informe..."
        '
        'mnuArcAbr
        '
        Me.mnuArcAbr.Name = "mnuArcAbr"
        Me.mnuArcAbr.Size = New System.Drawing.Size(192, 22)
        Me.mnuArcAbr.Text = "Abrir informe..."
        '
        'ToolStripSeparator1
        '
        Me.ToolStripSeparator1.Name = "ToolStripSeparator1"
        Me.ToolStripSeparator1.Size = New System.Drawing.Size(189, 6)
        '
        'mnuArcGua
        '
        Me.mnuArcGua.Name = "mnuArcGua"
        Me.mnuArcGua.Size = New System.Drawing.Size(192, 22)
        Me.mnuArcGua.Text = "Guardar informe"
        '
        'mnuArcCom
        '
        Me.mnuArcCom.Name = "mnuArcCom"
        Me.mnuArcCom.Size = New System.Drawing.Size(192, 22)
        Me.mnuArcCom.Text = "Guardar informe como..."
        '
        'ToolStripSeparator2
        '
        Me.ToolStripSeparator2.Name = "ToolStripSeparator2"
        Me.ToolStripSeparator2.Size = New System.Drawing.Size(189, 6)
        '
        'mnuArcFin
        '
        Me.mnuArcFin.Name = "mnuArcFin"
        Me.mnuArcFin.Size = New System.Drawing.Size(192, 22)
        Me.mnuArcFin.Text = "Volver"
        '
        'lblCombo_1
        '
        Me.lblCombo_1.AutoSize = True
        Me.lblCombo_1.BackColor = System.Drawing.Color.Transparent
        Me.lblCombo_1.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblCombo_1.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblCombo_1.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblCombo_1.Location = New System.Drawing.Point(14, 6)
        Me.lblCombo_1.Name = "lblCombo_1"
        Me.lblCombo_1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lblCombo_1.Size = New System.Drawing.Size(97, 13)
        Me.lblCombo_1.TabIndex = 66
        Me.lblCombo_1.Text = "Capa de contactos"
        Me.lblCombo_1.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'lblCombo_2
        '
        Me.lblCombo_2.AutoSize = True
        Me.lblCombo_2.BackColor = System.Drawing.Color.Transparent
        Me.lblCombo_2.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblCombo_2.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblCombo_2.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblCombo_2.Location = New System.Drawing.Point(14, 53)
        Me.lblCombo_2.Name = "lblCombo_2"
        Me.lblCombo_2.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lblCombo_2.Size = New System.Drawing.Size(97, 13)
        Me.lblCombo_2.TabIndex = 68
        Me.lblCombo_2.Text = "Capa de polígonos"
        Me.lblCombo_2.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'cmbDatos_2
        '
        Me.cmbDatos_2.FormattingEnabled = True
        Me.cmbDatos_2.Location = New System.Drawing.Point(14, 71)
        Me.cmbDatos_2.Name = "cmbDatos_2"
        Me.cmbDatos_2.Size = New System.Drawing.Size(256, 21)
        Me.cmbDatos_2.TabIndex = 67
        '
        'txtDatos_22
        '
        Me.txtDatos_22.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.txtDatos_22.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtDatos_22.Location = New System.Drawing.Point(132, 80)
        Me.txtDatos_22.Name = "txtDatos_22"
        Me.txtDatos_22.Size = New System.Drawing.Size(78, 20)
        Me.txtDatos_22.TabIndex = 75
        Me.txtDatos_22.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'txtDatos_21
        '
        Me.txtDatos_21.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.txtDatos_21.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtDatos_21.Location = New System.Drawing.Point(54, 80)
        Me.txtDatos_21.Name = "txtDatos_21"
        Me.txtDatos_21.Size = New System.Drawing.Size(72, 20)
        Me.txtDatos_21.TabIndex = 74
        Me.txtDatos_21.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.BackColor = System.Drawing.Color.Transparent
        Me.Label2.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label2.Location = New System.Drawing.Point(31, 17)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(194, 15)
        Me.Label2.TabIndex = 70
        Me.Label2.Text = "Coordenadas UTM del marco"
        '
        'txtDatos_12
        '
        Me.txtDatos_12.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.txtDatos_12.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtDatos_12.Location = New System.Drawing.Point(132, 52)
        Me.txtDatos_12.Name = "txtDatos_12"
        Me.txtDatos_12.Size = New System.Drawing.Size(78, 20)
        Me.txtDatos_12.TabIndex = 73
        Me.txtDatos_12.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'txtDatos_11
        '
        Me.txtDatos_11.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.txtDatos_11.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtDatos_11.Location = New System.Drawing.Point(54, 52)
        Me.txtDatos_11.Name = "txtDatos_11"
        Me.txtDatos_11.Size = New System.Drawing.Size(72, 20)
        Me.txtDatos_11.TabIndex = 72
        Me.txtDatos_11.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label3.Location = New System.Drawing.Point(164, 36)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(15, 13)
        Me.Label3.TabIndex = 71
        Me.Label3.Text = "Y"
        Me.Label3.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label4.Location = New System.Drawing.Point(86, 36)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(15, 13)
        Me.Label4.TabIndex = 69
        Me.Label4.Text = "X"
        Me.Label4.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Button1
        '
        Me.Button1.Location = New System.Drawing.Point(89, 110)
        Me.Button1.Name = "Button1"
        Me.Button1.Size = New System.Drawing.Size(85, 23)
        Me.Button1.TabIndex = 76
        Me.Button1.Text = "Carga MDT"
        Me.Button1.UseVisualStyleBackColor = True
        '
        'GroupBox1
        '
        Me.GroupBox1.Controls.Add(Me.Button10)
        Me.GroupBox1.Controls.Add(Me.Label5)
        Me.GroupBox1.Controls.Add(Me.Button1)
        Me.GroupBox1.Controls.Add(Me.txtDatos_22)
        Me.GroupBox1.Controls.Add(Me.txtDatos_21)
        Me.GroupBox1.Controls.Add(Me.Label2)
        Me.GroupBox1.Controls.Add(Me.txtDatos_12)
        Me.GroupBox1.Controls.Add(Me.txtDatos_11)
        Me.GroupBox1.Controls.Add(Me.Label3)
        Me.GroupBox1.Controls.Add(Me.Label4)
        Me.GroupBox1.Location = New System.Drawing.Point(14, 172)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(256, 165)
        Me.GroupBox1.TabIndex = 78
        Me.GroupBox1.TabStop = False
        '
        'Label5
        '
        Me.Label5.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.Label5.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label5.ForeColor = System.Drawing.Color.DarkRed
        Me.Label5.Location = New System.Drawing.Point(3, 140)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(250, 22)
        Me.Label5.TabIndex = 78
        Me.Label5.Text = "No está cargado el MDT"
        Me.Label5.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'txtBuscar_0
        '
        Me.txtBuscar_0.AcceptsReturn = True
        Me.txtBuscar_0.BackColor = System.Drawing.Color.White
        Me.txtBuscar_0.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.txtBuscar_0.ForeColor = System.Drawing.SystemColors.WindowText
        Me.txtBuscar_0.Location = New System.Drawing.Point(14, 118)
        Me.txtBuscar_0.MaxLength = 0
        Me.txtBuscar_0.Name = "txtBuscar_0"
        Me.txtBuscar_0.ReadOnly = True
        Me.txtBuscar_0.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.txtBuscar_0.Size = New System.Drawing.Size(225, 20)
        Me.txtBuscar_0.TabIndex = 80
        Me.txtBuscar_0.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'cmdBuscar_0
        '
        Me.cmdBuscar_0.BackColor = System.Drawing.SystemColors.Control
        Me.cmdBuscar_0.Cursor = System.Windows.Forms.Cursors.Default
        Me.cmdBuscar_0.ForeColor = System.Drawing.SystemColors.ControlText
        Me.cmdBuscar_0.Location = New System.Drawing.Point(240, 118)
        Me.cmdBuscar_0.Name = "cmdBuscar_0"
        Me.cmdBuscar_0.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cmdBuscar_0.Size = New System.Drawing.Size(30, 20)
        Me.cmdBuscar_0.TabIndex = 79
        Me.cmdBuscar_0.Text = "..."
        Me.cmdBuscar_0.UseVisualStyleBackColor = False
        '
        'lblDatos_0
        '
        Me.lblDatos_0.AutoSize = True
        Me.lblDatos_0.BackColor = System.Drawing.Color.Transparent
        Me.lblDatos_0.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblDatos_0.ForeColor = System.Drawing.Color.Black
        Me.lblDatos_0.Location = New System.Drawing.Point(14, 103)
        Me.lblDatos_0.Name = "lblDatos_0"
        Me.lblDatos_0.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lblDatos_0.Size = New System.Drawing.Size(102, 13)
        Me.lblDatos_0.TabIndex = 81
        Me.lblDatos_0.Text = "Directorio de trabajo"
        '
        'TabControl1
        '
        Me.TabControl1.Controls.Add(Me.TabPage1)
        Me.TabControl1.Controls.Add(Me.TabPage2)
        Me.TabControl1.Controls.Add(Me.TabPage3)
        Me.TabControl1.Controls.Add(Me.TabPage4)
        Me.TabControl1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.TabControl1.Location = New System.Drawing.Point(0, 24)
        Me.TabControl1.Name = "TabControl1"
        Me.TabControl1.SelectedIndex = 0
        Me.TabControl1.Size = New System.Drawing.Size(859, 551)
        Me.TabControl1.TabIndex = 82
        '
        'TabPage1
        '
        Me.TabPage1.Controls.Add(Me.NumericUpDown_1)
        Me.TabPage1.Controls.Add(Me.Label1)
        Me.TabPage1.Controls.Add(Me.Label10)
        Me.TabPage1.Controls.Add(Me.GroupBox1)
        Me.TabPage1.Controls.Add(Me.txtBuscar_0)
        Me.TabPage1.Controls.Add(Me.cmbDatos_1)
        Me.TabPage1.Controls.Add(Me.cmdBuscar_0)
        Me.TabPage1.Controls.Add(Me.lblCombo_1)
        Me.TabPage1.Controls.Add(Me.lblDatos_0)
        Me.TabPage1.Controls.Add(Me.cmbDatos_2)
        Me.TabPage1.Controls.Add(Me.lblCombo_2)
        Me.TabPage1.Location = New System.Drawing.Point(4, 22)
        Me.TabPage1.Name = "TabPage1"
        Me.TabPage1.Padding = New System.Windows.Forms.Padding(3)
        Me.TabPage1.Size = New System.Drawing.Size(851, 525)
        Me.TabPage1.TabIndex = 0
        Me.TabPage1.Text = "Inicio"
        Me.TabPage1.UseVisualStyleBackColor = True
        '
        'NumericUpDown_1
        '
        Me.NumericUpDown_1.Location = New System.Drawing.Point(153, 150)
        Me.NumericUpDown_1.Name = "NumericUpDown_1"
        Me.NumericUpDown_1.Size = New System.Drawing.Size(59, 20)
        Me.NumericUpDown_1.TabIndex = 85
        Me.NumericUpDown_1.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.BackColor = System.Drawing.Color.Transparent
        Me.Label1.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label1.ForeColor = System.Drawing.Color.Black
        Me.Label1.Location = New System.Drawing.Point(216, 152)
        Me.Label1.Name = "Label1"
        Me.Label1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label1.Size = New System.Drawing.Size(21, 13)
        Me.Label1.TabIndex = 84
        Me.Label1.Text = "(m)"
        '
        'Label10
        '
        Me.Label10.AutoSize = True
        Me.Label10.BackColor = System.Drawing.Color.Transparent
        Me.Label10.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label10.ForeColor = System.Drawing.Color.Black
        Me.Label10.Location = New System.Drawing.Point(14, 152)
        Me.Label10.Name = "Label10"
        Me.Label10.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label10.Size = New System.Drawing.Size(130, 13)
        Me.Label10.TabIndex = 83
        Me.Label10.Text = "Paso de malla por defecto"
        '
        'TabPage2
        '
        Me.TabPage2.Controls.Add(Me.GroupBox3)
        Me.TabPage2.Controls.Add(Me.ComboBox_1)
        Me.TabPage2.Controls.Add(Me.GroupBox5)
        Me.TabPage2.Controls.Add(Me.GroupBox4)
        Me.TabPage2.Controls.Add(Me.GroupBox7)
        Me.TabPage2.Location = New System.Drawing.Point(4, 22)
        Me.TabPage2.Name = "TabPage2"
        Me.TabPage2.Padding = New System.Windows.Forms.Padding(3)
        Me.TabPage2.Size = New System.Drawing.Size(851, 525)
        Me.TabPage2.TabIndex = 1
        Me.TabPage2.Text = "Datos"
        Me.TabPage2.UseVisualStyleBackColor = True
        '
        'ComboBox_1
        '
        Me.ComboBox_1.Location = New System.Drawing.Point(4, 10)
        Me.ComboBox_1.Name = "ComboBox_1"
        Me.ComboBox_1.Size = New System.Drawing.Size(276, 21)
        Me.ComboBox_1.TabIndex = 28
        Me.ComboBox_1.Text = "Seleccione el acuífero deseado"
        '
        'GroupBox5
        '
        Me.GroupBox5.Controls.Add(Me.picEstado_2)
        Me.GroupBox5.Controls.Add(Me.cmdRefresL_1)
        Me.GroupBox5.Controls.Add(Me.Lista_1)
        Me.GroupBox5.Controls.Add(Me.Button6)
        Me.GroupBox5.Location = New System.Drawing.Point(286, 29)
        Me.GroupBox5.Name = "GroupBox5"
        Me.GroupBox5.Size = New System.Drawing.Size(276, 300)
        Me.GroupBox5.TabIndex = 23
        Me.GroupBox5.TabStop = False
        '
        'picEstado_2
        '
        Me.picEstado_2.BackgroundImage = My.Resources.Resources.gear_delete
        Me.picEstado_2.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.picEstado_2.Location = New System.Drawing.Point(127, 8)
        Me.picEstado_2.Name = "picEstado_2"
        Me.picEstado_2.Size = New System.Drawing.Size(22, 22)
        Me.picEstado_2.TabIndex = 105
        '
        'Lista_1
        '
        Me.Lista_1.CheckOnlyOne = False
        Me.Lista_1.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.Lista_1.FormattingEnabled = True
        Me.Lista_1.Location = New System.Drawing.Point(3, 32)
        Me.Lista_1.Name = "Lista_1"
        Me.Lista_1.Size = New System.Drawing.Size(270, 244)
        Me.Lista_1.TabIndex = 103
        '
        'Button6
        '
        Me.Button6.BackColor = System.Drawing.Color.LightSteelBlue
        Me.Button6.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.Button6.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.Button6.Location = New System.Drawing.Point(3, 276)
        Me.Button6.Name = "Button6"
        Me.Button6.Size = New System.Drawing.Size(270, 21)
        Me.Button6.TabIndex = 25
        Me.Button6.Text = "Generar ristra de sondeos del perfil seleccionado"
        Me.Button6.UseVisualStyleBackColor = False
        '
        'GroupBox4
        '
        Me.GroupBox4.Controls.Add(Me.picEstado_1)
        Me.GroupBox4.Controls.Add(Me.chkCandado_1)
        Me.GroupBox4.Controls.Add(Me.cmdPrint_1)
        Me.GroupBox4.Controls.Add(Me.Button5)
        Me.GroupBox4.Controls.Add(Me.Button4)
        Me.GroupBox4.Controls.Add(Me.GroupBox2)
        Me.GroupBox4.Location = New System.Drawing.Point(4, 29)
        Me.GroupBox4.Name = "GroupBox4"
        Me.GroupBox4.Size = New System.Drawing.Size(276, 300)
        Me.GroupBox4.TabIndex = 22
        Me.GroupBox4.TabStop = False
        '
        'picEstado_1
        '
        Me.picEstado_1.BackgroundImage = My.Resources.Resources.gear_delete
        Me.picEstado_1.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.picEstado_1.Location = New System.Drawing.Point(127, 8)
        Me.picEstado_1.Name = "picEstado_1"
        Me.picEstado_1.Size = New System.Drawing.Size(22, 22)
        Me.picEstado_1.TabIndex = 106
        '
        'Button5
        '
        Me.Button5.BackColor = System.Drawing.Color.LightSteelBlue
        Me.Button5.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.Button5.Location = New System.Drawing.Point(140, 276)
        Me.Button5.Name = "Button5"
        Me.Button5.Size = New System.Drawing.Size(134, 21)
        Me.Button5.TabIndex = 23
        Me.Button5.Text = "Generar fichero"
        Me.Button5.UseVisualStyleBackColor = False
        '
        'Button4
        '
        Me.Button4.BackColor = System.Drawing.Color.LightSteelBlue
        Me.Button4.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.Button4.Location = New System.Drawing.Point(3, 276)
        Me.Button4.Name = "Button4"
        Me.Button4.Size = New System.Drawing.Size(137, 21)
        Me.Button4.TabIndex = 22
        Me.Button4.Text = "Cargar tabla desde Vista"
        Me.Button4.UseVisualStyleBackColor = False
        '
        'GroupBox2
        '
        Me.GroupBox2.Controls.Add(Me.ctlDataGrid_1)
        Me.GroupBox2.Location = New System.Drawing.Point(3, 32)
        Me.GroupBox2.Name = "GroupBox2"
        Me.GroupBox2.Size = New System.Drawing.Size(270, 245)
        Me.GroupBox2.TabIndex = 21
        Me.GroupBox2.TabStop = False
        Me.GroupBox2.Text = "Polilíneas para el cálculo de cotas"
        '
        'ctlDataGrid_1
        '
        Me.ctlDataGrid_1.AllowColResize = False
        Me.ctlDataGrid_1.AllowNew = True
        Me.ctlDataGrid_1.AllowRowResize = False
        Me.ctlDataGrid_1.AllowSelect = False
        Me.ctlDataGrid_1.DataMember = ""
        Me.ctlDataGrid_1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.ctlDataGrid_1.FilasFijas = 0
        Me.ctlDataGrid_1.HeaderFont = New System.Drawing.Font("Times New Roman", 16.90039!)
        Me.ctlDataGrid_1.HeaderForeColor = System.Drawing.SystemColors.ControlText
        Me.ctlDataGrid_1.Location = New System.Drawing.Point(3, 16)
        Me.ctlDataGrid_1.MultiSelect = False
        Me.ctlDataGrid_1.Name = "ctlDataGrid_1"
        Me.ctlDataGrid_1.NumFilasTitulo = 2
        Me.ctlDataGrid_1.Size = New System.Drawing.Size(264, 226)
        Me.ctlDataGrid_1.TabIndex = 6
        Me.ctlDataGrid_1.TablaEx = Nothing
        Me.ctlDataGrid_1.Titulo_Color1 = System.Drawing.Color.Silver
        Me.ctlDataGrid_1.Titulo_Color2 = System.Drawing.SystemColors.Control
        Me.ctlDataGrid_1.Titulo_ColorSel = System.Drawing.Color.AntiqueWhite
        Me.ctlDataGrid_1.Titulo_Relleno = funGDI.funRelleno.tipoGradiente.Vertical
        '
        'GroupBox7
        '
        Me.GroupBox7.Controls.Add(Me.chkCandado_2)
        Me.GroupBox7.Controls.Add(Me.picEstado_3)
        Me.GroupBox7.Controls.Add(Me.cmdRefres_2)
        Me.GroupBox7.Controls.Add(Me.GroupBox8)
        Me.GroupBox7.Controls.Add(Me.Button12)
        Me.GroupBox7.Location = New System.Drawing.Point(568, 29)
        Me.GroupBox7.Name = "GroupBox7"
        Me.GroupBox7.Size = New System.Drawing.Size(276, 300)
        Me.GroupBox7.TabIndex = 29
        Me.GroupBox7.TabStop = False
        '
        'picEstado_3
        '
        Me.picEstado_3.BackgroundImage = My.Resources.Resources.gear_delete
        Me.picEstado_3.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.picEstado_3.Location = New System.Drawing.Point(127, 8)
        Me.picEstado_3.Name = "picEstado_3"
        Me.picEstado_3.Size = New System.Drawing.Size(22, 22)
        Me.picEstado_3.TabIndex = 106
        '
        'GroupBox8
        '
        Me.GroupBox8.Controls.Add(Me.ctlDataGrid_2)
        Me.GroupBox8.Location = New System.Drawing.Point(3, 32)
        Me.GroupBox8.Name = "GroupBox8"
        Me.GroupBox8.Size = New System.Drawing.Size(270, 244)
        Me.GroupBox8.TabIndex = 105
        Me.GroupBox8.TabStop = False
        Me.GroupBox8.Text = "Cuerpos individuales"
        '
        'ctlDataGrid_2
        '
        Me.ctlDataGrid_2.AllowColResize = False
        Me.ctlDataGrid_2.AllowNew = True
        Me.ctlDataGrid_2.AllowRowResize = False
        Me.ctlDataGrid_2.AllowSelect = False
        Me.ctlDataGrid_2.DataMember = ""
        Me.ctlDataGrid_2.Dock = System.Windows.Forms.DockStyle.Fill
        Me.ctlDataGrid_2.FilasFijas = 0
        Me.ctlDataGrid_2.HeaderFont = New System.Drawing.Font("Times New Roman", 16.90039!)
        Me.ctlDataGrid_2.HeaderForeColor = System.Drawing.SystemColors.ControlText
        Me.ctlDataGrid_2.Location = New System.Drawing.Point(3, 16)
        Me.ctlDataGrid_2.MultiSelect = False
        Me.ctlDataGrid_2.Name = "ctlDataGrid_2"
        Me.ctlDataGrid_2.NumFilasTitulo = 2
        Me.ctlDataGrid_2.Size = New System.Drawing.Size(264, 225)
        Me.ctlDataGrid_2.TabIndex = 6
        Me.ctlDataGrid_2.TablaEx = Nothing
        Me.ctlDataGrid_2.Titulo_Color1 = System.Drawing.Color.Silver
        Me.ctlDataGrid_2.Titulo_Color2 = System.Drawing.SystemColors.Control
        Me.ctlDataGrid_2.Titulo_ColorSel = System.Drawing.Color.AntiqueWhite
        Me.ctlDataGrid_2.Titulo_Relleno = funGDI.funRelleno.tipoGradiente.Vertical
        '
        'Button12
        '
        Me.Button12.BackColor = System.Drawing.Color.LightSteelBlue
        Me.Button12.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.Button12.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.Button12.Location = New System.Drawing.Point(3, 276)
        Me.Button12.Name = "Button12"
        Me.Button12.Size = New System.Drawing.Size(270, 21)
        Me.Button12.TabIndex = 25
        Me.Button12.Text = "Generar capa única de cuerpos"
        Me.Button12.UseVisualStyleBackColor = False
        '
        'TabPage3
        '
        Me.TabPage3.Controls.Add(Me.Button9)
        Me.TabPage3.Controls.Add(Me.Button8)
        Me.TabPage3.Controls.Add(Me.GroupBox6)
        Me.TabPage3.Controls.Add(Me.Button7)
        Me.TabPage3.Controls.Add(Me.Lista_2)
        Me.TabPage3.Location = New System.Drawing.Point(4, 22)
        Me.TabPage3.Name = "TabPage3"
        Me.TabPage3.Size = New System.Drawing.Size(851, 525)
        Me.TabPage3.TabIndex = 2
        Me.TabPage3.Text = "Chequeos"
        Me.TabPage3.UseVisualStyleBackColor = True
        '
        'Button9
        '
        Me.Button9.BackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.Button9.Image = CType(resources.GetObject("Button9.Image"), System.Drawing.Image)
        Me.Button9.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.Button9.Location = New System.Drawing.Point(2, 30)
        Me.Button9.Name = "Button9"
        Me.Button9.Size = New System.Drawing.Size(137, 25)
        Me.Button9.TabIndex = 106
        Me.Button9.Text = "Generar cuerpos"
        Me.Button9.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.Button9.UseVisualStyleBackColor = False
        '
        'Button8
        '
        Me.Button8.BackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.Button8.Image = CType(resources.GetObject("Button8.Image"), System.Drawing.Image)
        Me.Button8.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.Button8.Location = New System.Drawing.Point(139, 4)
        Me.Button8.Name = "Button8"
        Me.Button8.Size = New System.Drawing.Size(137, 25)
        Me.Button8.TabIndex = 105
        Me.Button8.Text = "Generar lista litología"
        Me.Button8.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.Button8.UseVisualStyleBackColor = False
        '
        'GroupBox6
        '
        Me.GroupBox6.Controls.Add(Me.chkVisu_2)
        Me.GroupBox6.Controls.Add(Me.chkVisu_1)
        Me.GroupBox6.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.GroupBox6.Location = New System.Drawing.Point(0, 241)
        Me.GroupBox6.Name = "GroupBox6"
        Me.GroupBox6.Size = New System.Drawing.Size(851, 55)
        Me.GroupBox6.TabIndex = 9
        Me.GroupBox6.TabStop = False
        Me.GroupBox6.Text = "Visualización en Vista"
        '
        'chkVisu_2
        '
        Me.chkVisu_2.AutoSize = True
        Me.chkVisu_2.Location = New System.Drawing.Point(156, 23)
        Me.chkVisu_2.Name = "chkVisu_2"
        Me.chkVisu_2.Size = New System.Drawing.Size(89, 17)
        Me.chkVisu_2.TabIndex = 1
        Me.chkVisu_2.Text = "Afloramientos"
        Me.chkVisu_2.UseVisualStyleBackColor = True
        '
        'chkVisu_1
        '
        Me.chkVisu_1.AutoSize = True
        Me.chkVisu_1.Location = New System.Drawing.Point(40, 23)
        Me.chkVisu_1.Name = "chkVisu_1"
        Me.chkVisu_1.Size = New System.Drawing.Size(74, 17)
        Me.chkVisu_1.TabIndex = 0
        Me.chkVisu_1.Text = "Contornos"
        Me.chkVisu_1.UseVisualStyleBackColor = True
        '
        'Button7
        '
        Me.Button7.BackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.Button7.Image = CType(resources.GetObject("Button7.Image"), System.Drawing.Image)
        Me.Button7.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.Button7.Location = New System.Drawing.Point(2, 4)
        Me.Button7.Name = "Button7"
        Me.Button7.Size = New System.Drawing.Size(137, 25)
        Me.Button7.TabIndex = 8
        Me.Button7.Text = "Lista de repetidos"
        Me.Button7.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.Button7.UseVisualStyleBackColor = False
        '
        'Lista_2
        '
        Me.Lista_2.CheckOnlyOne = False
        Me.Lista_2.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.Lista_2.FormattingEnabled = True
        Me.Lista_2.Location = New System.Drawing.Point(0, 296)
        Me.Lista_2.Name = "Lista_2"
        Me.Lista_2.Size = New System.Drawing.Size(851, 229)
        Me.Lista_2.TabIndex = 104
        '
        'TabPage4
        '
        Me.TabPage4.Controls.Add(Me.GroupBox10)
        Me.TabPage4.Controls.Add(Me.Button13)
        Me.TabPage4.Controls.Add(Me.GroupBox9)
        Me.TabPage4.Controls.Add(Me.Button11)
        Me.TabPage4.Location = New System.Drawing.Point(4, 22)
        Me.TabPage4.Name = "TabPage4"
        Me.TabPage4.Size = New System.Drawing.Size(851, 525)
        Me.TabPage4.TabIndex = 3
        Me.TabPage4.Text = "Génesis"
        Me.TabPage4.UseVisualStyleBackColor = True
        '
        'GroupBox10
        '
        Me.GroupBox10.Controls.Add(Me.NumericUpDown_3)
        Me.GroupBox10.Controls.Add(Me.Label11)
        Me.GroupBox10.Controls.Add(Me.optMetodo_2)
        Me.GroupBox10.Controls.Add(Me.optMetodo_1)
        Me.GroupBox10.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.GroupBox10.Location = New System.Drawing.Point(0, 213)
        Me.GroupBox10.Name = "GroupBox10"
        Me.GroupBox10.Size = New System.Drawing.Size(851, 68)
        Me.GroupBox10.TabIndex = 110
        Me.GroupBox10.TabStop = False
        Me.GroupBox10.Text = "Método de generación de malla"
        '
        'NumericUpDown_3
        '
        Me.NumericUpDown_3.Location = New System.Drawing.Point(36, 36)
        Me.NumericUpDown_3.Name = "NumericUpDown_3"
        Me.NumericUpDown_3.Size = New System.Drawing.Size(59, 20)
        Me.NumericUpDown_3.TabIndex = 87
        Me.NumericUpDown_3.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.NumericUpDown_3.Value = New Decimal(New Integer() {10, 0, 0, 0})
        '
        'Label11
        '
        Me.Label11.AutoSize = True
        Me.Label11.BackColor = System.Drawing.Color.Transparent
        Me.Label11.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label11.ForeColor = System.Drawing.Color.Black
        Me.Label11.Location = New System.Drawing.Point(28, 19)
        Me.Label11.Name = "Label11"
        Me.Label11.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label11.Size = New System.Drawing.Size(74, 13)
        Me.Label11.TabIndex = 86
        Me.Label11.Text = "Nº de vecinos"
        '
        'optMetodo_2
        '
        Me.optMetodo_2.AutoSize = True
        Me.optMetodo_2.Checked = True
        Me.optMetodo_2.Location = New System.Drawing.Point(140, 43)
        Me.optMetodo_2.Name = "optMetodo_2"
        Me.optMetodo_2.Size = New System.Drawing.Size(57, 17)
        Me.optMetodo_2.TabIndex = 1
        Me.optMetodo_2.TabStop = True
        Me.optMetodo_2.Text = "Kriggin"
        Me.optMetodo_2.UseVisualStyleBackColor = True
        '
        'optMetodo_1
        '
        Me.optMetodo_1.AutoSize = True
        Me.optMetodo_1.Location = New System.Drawing.Point(140, 18)
        Me.optMetodo_1.Name = "optMetodo_1"
        Me.optMetodo_1.Size = New System.Drawing.Size(86, 17)
        Me.optMetodo_1.TabIndex = 0
        Me.optMetodo_1.Text = "Interpolación"
        Me.optMetodo_1.UseVisualStyleBackColor = True
        '
        'Button13
        '
        Me.Button13.BackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.Button13.Image = CType(resources.GetObject("Button13.Image"), System.Drawing.Image)
        Me.Button13.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.Button13.Location = New System.Drawing.Point(140, 3)
        Me.Button13.Name = "Button13"
        Me.Button13.Size = New System.Drawing.Size(137, 25)
        Me.Button13.TabIndex = 109
        Me.Button13.Text = "Escribir rejilla"
        Me.Button13.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.Button13.UseVisualStyleBackColor = False
        '
        'GroupBox9
        '
        Me.GroupBox9.Controls.Add(Me.CtlDataGrid1)
        Me.GroupBox9.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.GroupBox9.Location = New System.Drawing.Point(0, 281)
        Me.GroupBox9.Name = "GroupBox9"
        Me.GroupBox9.Size = New System.Drawing.Size(851, 244)
        Me.GroupBox9.TabIndex = 108
        Me.GroupBox9.TabStop = False
        Me.GroupBox9.Text = "Mallas generadas"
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
        Me.CtlDataGrid1.Location = New System.Drawing.Point(3, 16)
        Me.CtlDataGrid1.MultiSelect = False
        Me.CtlDataGrid1.Name = "CtlDataGrid1"
        Me.CtlDataGrid1.NumFilasTitulo = 2
        Me.CtlDataGrid1.Size = New System.Drawing.Size(845, 225)
        Me.CtlDataGrid1.TabIndex = 6
        Me.CtlDataGrid1.TablaEx = Nothing
        Me.CtlDataGrid1.Titulo_Color1 = System.Drawing.Color.Silver
        Me.CtlDataGrid1.Titulo_Color2 = System.Drawing.SystemColors.Control
        Me.CtlDataGrid1.Titulo_ColorSel = System.Drawing.Color.AntiqueWhite
        Me.CtlDataGrid1.Titulo_Relleno = funGDI.funRelleno.tipoGradiente.Vertical
        '
        'Button11
        '
        Me.Button11.BackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.Button11.Image = CType(resources.GetObject("Button11.Image"), System.Drawing.Image)
        Me.Button11.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.Button11.Location = New System.Drawing.Point(3, 3)
        Me.Button11.Name = "Button11"
        Me.Button11.Size = New System.Drawing.Size(137, 25)
        Me.Button11.TabIndex = 107
        Me.Button11.Text = "Generar mallas"
        Me.Button11.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.Button11.UseVisualStyleBackColor = False
        '
        'frmMDT3D
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(859, 575)
        Me.Controls.Add(Me.TabControl1)
        Me.Controls.Add(Me.MenuStrip1)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MainMenuStrip = Me.MenuStrip1
        Me.MaximizeBox = False
        Me.Name = "frmMDT3D"
        Me.Text = "Generación de rejilla 3D"
        Me.GroupBox3.ResumeLayout(False)
        Me.GroupBox3.PerformLayout()
        CType(Me.NumericUpDown_2, System.ComponentModel.ISupportInitialize).EndInit()
        Me.MenuStrip1.ResumeLayout(False)
        Me.MenuStrip1.PerformLayout()
        Me.GroupBox1.ResumeLayout(False)
        Me.GroupBox1.PerformLayout()
        Me.TabControl1.ResumeLayout(False)
        Me.TabPage1.ResumeLayout(False)
        Me.TabPage1.PerformLayout()
        CType(Me.NumericUpDown_1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.TabPage2.ResumeLayout(False)
        Me.GroupBox5.ResumeLayout(False)
        Me.GroupBox4.ResumeLayout(False)
        Me.GroupBox2.ResumeLayout(False)
        CType(Me.ctlDataGrid_1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.GroupBox7.ResumeLayout(False)
        Me.GroupBox8.ResumeLayout(False)
        CType(Me.ctlDataGrid_2, System.ComponentModel.ISupportInitialize).EndInit()
        Me.TabPage3.ResumeLayout(False)
        Me.GroupBox6.ResumeLayout(False)
        Me.GroupBox6.PerformLayout()
        Me.TabPage4.ResumeLayout(False)
        Me.GroupBox10.ResumeLayout(False)
        Me.GroupBox10.PerformLayout()
        CType(Me.NumericUpDown_3, System.ComponentModel.ISupportInitialize).EndInit()
        Me.GroupBox9.ResumeLayout(False)
        CType(Me.CtlDataGrid1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

End Class
