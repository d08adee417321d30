<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmMDTOpera
    Inherits System.Windows.Forms.Form

    'Form reemplaza a Dispose para limpiar la lista de componentes.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overloads Overrides Sub Dispose(ByVal disposing As Boolean)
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

    'NOTA: el Diseñador de Windows Forms requiere el siguiente procedimiento
    'Puede modificarse utilizando el Diseñador de Windows Forms.  
    'No lo modifique con el editor de código.
    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmMDTOpera))
        Me.GroupBox1 = New System.Windows.Forms.GroupBox
        Me.cmdEdita_1 = New System.Windows.Forms.Button
        Me.cmdEdita_0 = New System.Windows.Forms.Button
        Me.GroupBox4 = New System.Windows.Forms.GroupBox
        Me.GroupBox5 = New System.Windows.Forms.GroupBox
        Me.txtDatos_22 = New System.Windows.Forms.TextBox
        Me.txtDatos_21 = New System.Windows.Forms.TextBox
        Me.txtDatos_12 = New System.Windows.Forms.TextBox
        Me.txtDatos_11 = New System.Windows.Forms.TextBox
        Me.Label19 = New System.Windows.Forms.Label
        Me.Label23 = New System.Windows.Forms.Label
        Me.lblHuso = New System.Windows.Forms.Label
        Me.Label18 = New System.Windows.Forms.Label
        Me.btnRun_1 = New System.Windows.Forms.Button
        Me.NumericUpDown_3 = New System.Windows.Forms.NumericUpDown
        Me.Label22 = New System.Windows.Forms.Label
        Me.NumericUpDown_2 = New System.Windows.Forms.NumericUpDown
        Me.txtDatos_1 = New System.Windows.Forms.TextBox
        Me.Label21 = New System.Windows.Forms.Label
        Me.Label20 = New System.Windows.Forms.Label
        Me.Label17 = New System.Windows.Forms.Label
        Me.GroupBox2 = New System.Windows.Forms.GroupBox
        Me.lblInfo_14 = New System.Windows.Forms.Label
        Me.Label12 = New System.Windows.Forms.Label
        Me.lblInfo_16 = New System.Windows.Forms.Label
        Me.lblInfo_15 = New System.Windows.Forms.Label
        Me.Label15 = New System.Windows.Forms.Label
        Me.Label16 = New System.Windows.Forms.Label
        Me.lblInfo_13 = New System.Windows.Forms.Label
        Me.lblInfo_12 = New System.Windows.Forms.Label
        Me.lblInfo_11 = New System.Windows.Forms.Label
        Me.Label5 = New System.Windows.Forms.Label
        Me.Label2 = New System.Windows.Forms.Label
        Me.Label1 = New System.Windows.Forms.Label
        Me.GroupBox3 = New System.Windows.Forms.GroupBox
        Me.lblUTM_14 = New System.Windows.Forms.Label
        Me.lblUTM_13 = New System.Windows.Forms.Label
        Me.lblUTM_12 = New System.Windows.Forms.Label
        Me.lblUTM_11 = New System.Windows.Forms.Label
        Me.Label3 = New System.Windows.Forms.Label
        Me.Label4 = New System.Windows.Forms.Label
        Me.lblHuso_0 = New System.Windows.Forms.Label
        Me.txtBuscar_0 = New System.Windows.Forms.TextBox
        Me.cmdBuscar_0 = New System.Windows.Forms.Button
        Me.lblDatos_0 = New System.Windows.Forms.Label
        Me.GroupBox6 = New System.Windows.Forms.GroupBox
        Me.CheckBox1 = New System.Windows.Forms.CheckBox
        Me.NumericUpDown_0 = New System.Windows.Forms.NumericUpDown
        Me.btnRun_0 = New System.Windows.Forms.Button
        Me.cmbDatos_0 = New System.Windows.Forms.ComboBox
        Me.lblCombo_2 = New System.Windows.Forms.Label
        Me.Label47 = New System.Windows.Forms.Label
        Me.Label25 = New System.Windows.Forms.Label
        Me.GroupBox7 = New System.Windows.Forms.GroupBox
        Me.GroupBox9 = New System.Windows.Forms.GroupBox
        Me.lblInfo_24 = New System.Windows.Forms.Label
        Me.Label29 = New System.Windows.Forms.Label
        Me.lblInfo_26 = New System.Windows.Forms.Label
        Me.lblInfo_25 = New System.Windows.Forms.Label
        Me.Label32 = New System.Windows.Forms.Label
        Me.Label33 = New System.Windows.Forms.Label
        Me.lblInfo_23 = New System.Windows.Forms.Label
        Me.lblInfo_22 = New System.Windows.Forms.Label
        Me.lblInfo_21 = New System.Windows.Forms.Label
        Me.Label37 = New System.Windows.Forms.Label
        Me.Label38 = New System.Windows.Forms.Label
        Me.Label39 = New System.Windows.Forms.Label
        Me.GroupBox10 = New System.Windows.Forms.GroupBox
        Me.lblUTM_24 = New System.Windows.Forms.Label
        Me.lblUTM_23 = New System.Windows.Forms.Label
        Me.lblUTM_22 = New System.Windows.Forms.Label
        Me.lblUTM_21 = New System.Windows.Forms.Label
        Me.Label44 = New System.Windows.Forms.Label
        Me.Label45 = New System.Windows.Forms.Label
        Me.lblHuso_1 = New System.Windows.Forms.Label
        Me.GroupBox8 = New System.Windows.Forms.GroupBox
        Me.optOpera_2 = New System.Windows.Forms.RadioButton
        Me.optOpera_1 = New System.Windows.Forms.RadioButton
        Me.optOpera_0 = New System.Windows.Forms.RadioButton
        Me.Label27 = New System.Windows.Forms.Label
        Me.btnRun_2 = New System.Windows.Forms.Button
        Me.txtBuscar_1 = New System.Windows.Forms.TextBox
        Me.cmdBuscar_1 = New System.Windows.Forms.Button
        Me.Label26 = New System.Windows.Forms.Label
        Me.GroupBox1.SuspendLayout()
        Me.GroupBox4.SuspendLayout()
        Me.GroupBox5.SuspendLayout()
        CType(Me.NumericUpDown_3, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.NumericUpDown_2, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.GroupBox2.SuspendLayout()
        Me.GroupBox3.SuspendLayout()
        Me.GroupBox6.SuspendLayout()
        CType(Me.NumericUpDown_0, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.GroupBox7.SuspendLayout()
        Me.GroupBox9.SuspendLayout()
        Me.GroupBox10.SuspendLayout()
        Me.GroupBox8.SuspendLayout()
        Me.SuspendLayout()
        '
        'GroupBox1
        '
        Me.GroupBox1.Controls.Add(Me.cmdEdita_1)
        Me.GroupBox1.Controls.Add(Me.cmdEdita_0)
        Me.GroupBox1.Controls.Add(Me.GroupBox4)
        Me.GroupBox1.Controls.Add(Me.GroupBox2)
        Me.GroupBox1.Controls.Add(Me.txtBuscar_0)
        Me.GroupBox1.Controls.Add(Me.cmdBuscar_0)
        Me.GroupBox1.Controls.Add(Me.lblDatos_0)
        Me.GroupBox1.Location = New System.Drawing.Point(0, 71)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(465, 272)
        Me.GroupBox1.TabIndex = 0
        Me.GroupBox1.TabStop = False
        Me.GroupBox1.Text = "Operaciones con un MDT"
        '
        'cmdEdita_1
        '
        Me.cmdEdita_1.Image = CType(resources.GetObject("cmdEdita_1.Image"), System.Drawing.Image)
        Me.cmdEdita_1.Location = New System.Drawing.Point(404, 7)
        Me.cmdEdita_1.Name = "cmdEdita_1"
        Me.cmdEdita_1.Size = New System.Drawing.Size(22, 22)
        Me.cmdEdita_1.TabIndex = 109
        Me.cmdEdita_1.UseVisualStyleBackColor = True
        '
        'cmdEdita_0
        '
        Me.cmdEdita_0.Image = CType(resources.GetObject("cmdEdita_0.Image"), System.Drawing.Image)
        Me.cmdEdita_0.Location = New System.Drawing.Point(432, 7)
        Me.cmdEdita_0.Name = "cmdEdita_0"
        Me.cmdEdita_0.Size = New System.Drawing.Size(22, 22)
        Me.cmdEdita_0.TabIndex = 108
        Me.cmdEdita_0.UseVisualStyleBackColor = True
        '
        'GroupBox4
        '
        Me.GroupBox4.Controls.Add(Me.GroupBox5)
        Me.GroupBox4.Controls.Add(Me.Label18)
        Me.GroupBox4.Controls.Add(Me.btnRun_1)
        Me.GroupBox4.Controls.Add(Me.NumericUpDown_3)
        Me.GroupBox4.Controls.Add(Me.Label22)
        Me.GroupBox4.Controls.Add(Me.NumericUpDown_2)
        Me.GroupBox4.Controls.Add(Me.txtDatos_1)
        Me.GroupBox4.Controls.Add(Me.Label21)
        Me.GroupBox4.Controls.Add(Me.Label20)
        Me.GroupBox4.Controls.Add(Me.Label17)
        Me.GroupBox4.Location = New System.Drawing.Point(5, 160)
        Me.GroupBox4.Name = "GroupBox4"
        Me.GroupBox4.Size = New System.Drawing.Size(453, 107)
        Me.GroupBox4.TabIndex = 107
        Me.GroupBox4.TabStop = False
        Me.GroupBox4.Text = "Redimensionamiento"
        '
        'GroupBox5
        '
        Me.GroupBox5.Controls.Add(Me.txtDatos_22)
        Me.GroupBox5.Controls.Add(Me.txtDatos_21)
        Me.GroupBox5.Controls.Add(Me.txtDatos_12)
        Me.GroupBox5.Controls.Add(Me.txtDatos_11)
        Me.GroupBox5.Controls.Add(Me.Label19)
        Me.GroupBox5.Controls.Add(Me.Label23)
        Me.GroupBox5.Controls.Add(Me.lblHuso)
        Me.GroupBox5.Location = New System.Drawing.Point(16, 17)
        Me.GroupBox5.Name = "GroupBox5"
        Me.GroupBox5.Size = New System.Drawing.Size(170, 78)
        Me.GroupBox5.TabIndex = 107
        Me.GroupBox5.TabStop = False
        Me.GroupBox5.Text = "Marco UTM"
        '
        'txtDatos_22
        '
        Me.txtDatos_22.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.txtDatos_22.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtDatos_22.Location = New System.Drawing.Point(84, 53)
        Me.txtDatos_22.Name = "txtDatos_22"
        Me.txtDatos_22.Size = New System.Drawing.Size(78, 20)
        Me.txtDatos_22.TabIndex = 84
        Me.txtDatos_22.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'txtDatos_21
        '
        Me.txtDatos_21.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.txtDatos_21.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtDatos_21.Location = New System.Drawing.Point(6, 53)
        Me.txtDatos_21.Name = "txtDatos_21"
        Me.txtDatos_21.Size = New System.Drawing.Size(72, 20)
        Me.txtDatos_21.TabIndex = 83
        Me.txtDatos_21.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'txtDatos_12
        '
        Me.txtDatos_12.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.txtDatos_12.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtDatos_12.Location = New System.Drawing.Point(84, 31)
        Me.txtDatos_12.Name = "txtDatos_12"
        Me.txtDatos_12.Size = New System.Drawing.Size(78, 20)
        Me.txtDatos_12.TabIndex = 82
        Me.txtDatos_12.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'txtDatos_11
        '
        Me.txtDatos_11.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.txtDatos_11.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtDatos_11.Location = New System.Drawing.Point(6, 31)
        Me.txtDatos_11.Name = "txtDatos_11"
        Me.txtDatos_11.Size = New System.Drawing.Size(72, 20)
        Me.txtDatos_11.TabIndex = 81
        Me.txtDatos_11.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'Label19
        '
        Me.Label19.AutoSize = True
        Me.Label19.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label19.Location = New System.Drawing.Point(119, 15)
        Me.Label19.Name = "Label19"
        Me.Label19.Size = New System.Drawing.Size(15, 13)
        Me.Label19.TabIndex = 73
        Me.Label19.Text = "Y"
        Me.Label19.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Label23
        '
        Me.Label23.AutoSize = True
        Me.Label23.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label23.Location = New System.Drawing.Point(33, 15)
        Me.Label23.Name = "Label23"
        Me.Label23.Size = New System.Drawing.Size(15, 13)
        Me.Label23.TabIndex = 72
        Me.Label23.Text = "X"
        Me.Label23.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblHuso
        '
        Me.lblHuso.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblHuso.ForeColor = System.Drawing.Color.Maroon
        Me.lblHuso.Location = New System.Drawing.Point(53, 13)
        Me.lblHuso.Name = "lblHuso"
        Me.lblHuso.Size = New System.Drawing.Size(62, 13)
        Me.lblHuso.TabIndex = 80
        Me.lblHuso.Text = "Huso 30"
        Me.lblHuso.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Label18
        '
        Me.Label18.AutoSize = True
        Me.Label18.BackColor = System.Drawing.Color.Transparent
        Me.Label18.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label18.ForeColor = System.Drawing.Color.DarkRed
        Me.Label18.Location = New System.Drawing.Point(404, 28)
        Me.Label18.Name = "Label18"
        Me.Label18.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label18.Size = New System.Drawing.Size(45, 13)
        Me.Label18.TabIndex = 99
        Me.Label18.Text = "Generar"
        '
        'btnRun_1
        '
        Me.btnRun_1.Image = CType(resources.GetObject("btnRun_1.Image"), System.Drawing.Image)
        Me.btnRun_1.Location = New System.Drawing.Point(410, 44)
        Me.btnRun_1.Name = "btnRun_1"
        Me.btnRun_1.Size = New System.Drawing.Size(32, 32)
        Me.btnRun_1.TabIndex = 98
        Me.btnRun_1.UseVisualStyleBackColor = True
        '
        'NumericUpDown_3
        '
        Me.NumericUpDown_3.Location = New System.Drawing.Point(296, 75)
        Me.NumericUpDown_3.Maximum = New Decimal(New Integer() {10000, 0, 0, 0})
        Me.NumericUpDown_3.Name = "NumericUpDown_3"
        Me.NumericUpDown_3.Size = New System.Drawing.Size(47, 20)
        Me.NumericUpDown_3.TabIndex = 105
        Me.NumericUpDown_3.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.NumericUpDown_3.Value = New Decimal(New Integer() {20, 0, 0, 0})
        '
        'Label22
        '
        Me.Label22.AutoSize = True
        Me.Label22.BackColor = System.Drawing.Color.Transparent
        Me.Label22.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label22.ForeColor = System.Drawing.Color.Black
        Me.Label22.Location = New System.Drawing.Point(296, 60)
        Me.Label22.Name = "Label22"
        Me.Label22.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label22.Size = New System.Drawing.Size(47, 13)
        Me.Label22.TabIndex = 106
        Me.Label22.Text = "Ventana"
        '
        'NumericUpDown_2
        '
        Me.NumericUpDown_2.Location = New System.Drawing.Point(258, 36)
        Me.NumericUpDown_2.Maximum = New Decimal(New Integer() {10000, 0, 0, 0})
        Me.NumericUpDown_2.Name = "NumericUpDown_2"
        Me.NumericUpDown_2.Size = New System.Drawing.Size(61, 20)
        Me.NumericUpDown_2.TabIndex = 100
        Me.NumericUpDown_2.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.NumericUpDown_2.Value = New Decimal(New Integer() {10000, 0, 0, 0})
        '
        'txtDatos_1
        '
        Me.txtDatos_1.AcceptsReturn = True
        Me.txtDatos_1.BackColor = System.Drawing.Color.White
        Me.txtDatos_1.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.txtDatos_1.ForeColor = System.Drawing.SystemColors.WindowText
        Me.txtDatos_1.Location = New System.Drawing.Point(254, 74)
        Me.txtDatos_1.MaxLength = 0
        Me.txtDatos_1.Name = "txtDatos_1"
        Me.txtDatos_1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.txtDatos_1.Size = New System.Drawing.Size(34, 20)
        Me.txtDatos_1.TabIndex = 102
        Me.txtDatos_1.Text = "0"
        Me.txtDatos_1.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Label21
        '
        Me.Label21.AutoSize = True
        Me.Label21.BackColor = System.Drawing.Color.Transparent
        Me.Label21.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label21.ForeColor = System.Drawing.Color.Black
        Me.Label21.Location = New System.Drawing.Point(216, 77)
        Me.Label21.Name = "Label21"
        Me.Label21.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label21.Size = New System.Drawing.Size(37, 13)
        Me.Label21.TabIndex = 104
        Me.Label21.Text = "[0 a 3]"
        '
        'Label20
        '
        Me.Label20.AutoSize = True
        Me.Label20.BackColor = System.Drawing.Color.Transparent
        Me.Label20.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label20.ForeColor = System.Drawing.Color.Black
        Me.Label20.Location = New System.Drawing.Point(227, 59)
        Me.Label20.Name = "Label20"
        Me.Label20.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label20.Size = New System.Drawing.Size(57, 13)
        Me.Label20.TabIndex = 103
        Me.Label20.Text = "Suavizado"
        '
        'Label17
        '
        Me.Label17.AutoSize = True
        Me.Label17.BackColor = System.Drawing.Color.Transparent
        Me.Label17.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label17.ForeColor = System.Drawing.Color.Black
        Me.Label17.Location = New System.Drawing.Point(239, 21)
        Me.Label17.Name = "Label17"
        Me.Label17.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label17.Size = New System.Drawing.Size(95, 13)
        Me.Label17.TabIndex = 101
        Me.Label17.Text = "Paso de malla final"
        '
        'GroupBox2
        '
        Me.GroupBox2.Controls.Add(Me.lblInfo_14)
        Me.GroupBox2.Controls.Add(Me.Label12)
        Me.GroupBox2.Controls.Add(Me.lblInfo_16)
        Me.GroupBox2.Controls.Add(Me.lblInfo_15)
        Me.GroupBox2.Controls.Add(Me.Label15)
        Me.GroupBox2.Controls.Add(Me.Label16)
        Me.GroupBox2.Controls.Add(Me.lblInfo_13)
        Me.GroupBox2.Controls.Add(Me.lblInfo_12)
        Me.GroupBox2.Controls.Add(Me.lblInfo_11)
        Me.GroupBox2.Controls.Add(Me.Label5)
        Me.GroupBox2.Controls.Add(Me.Label2)
        Me.GroupBox2.Controls.Add(Me.Label1)
        Me.GroupBox2.Controls.Add(Me.GroupBox3)
        Me.GroupBox2.Location = New System.Drawing.Point(5, 57)
        Me.GroupBox2.Name = "GroupBox2"
        Me.GroupBox2.Size = New System.Drawing.Size(453, 97)
        Me.GroupBox2.TabIndex = 45
        Me.GroupBox2.TabStop = False
        Me.GroupBox2.Text = "Características del MDT"
        '
        'lblInfo_14
        '
        Me.lblInfo_14.BackColor = System.Drawing.SystemColors.Window
        Me.lblInfo_14.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lblInfo_14.Location = New System.Drawing.Point(375, 21)
        Me.lblInfo_14.Name = "lblInfo_14"
        Me.lblInfo_14.Size = New System.Drawing.Size(67, 20)
        Me.lblInfo_14.TabIndex = 89
        Me.lblInfo_14.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Label12
        '
        Me.Label12.AutoSize = True
        Me.Label12.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label12.Location = New System.Drawing.Point(315, 25)
        Me.Label12.Name = "Label12"
        Me.Label12.Size = New System.Drawing.Size(54, 13)
        Me.Label12.TabIndex = 88
        Me.Label12.Text = "Valor nulo"
        Me.Label12.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblInfo_16
        '
        Me.lblInfo_16.BackColor = System.Drawing.SystemColors.Window
        Me.lblInfo_16.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lblInfo_16.Location = New System.Drawing.Point(375, 67)
        Me.lblInfo_16.Name = "lblInfo_16"
        Me.lblInfo_16.Size = New System.Drawing.Size(67, 20)
        Me.lblInfo_16.TabIndex = 87
        Me.lblInfo_16.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblInfo_15
        '
        Me.lblInfo_15.BackColor = System.Drawing.SystemColors.Window
        Me.lblInfo_15.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lblInfo_15.Location = New System.Drawing.Point(375, 46)
        Me.lblInfo_15.Name = "lblInfo_15"
        Me.lblInfo_15.Size = New System.Drawing.Size(67, 20)
        Me.lblInfo_15.TabIndex = 86
        Me.lblInfo_15.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Label15
        '
        Me.Label15.AutoSize = True
        Me.Label15.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label15.Location = New System.Drawing.Point(315, 71)
        Me.Label15.Name = "Label15"
        Me.Label15.Size = New System.Drawing.Size(50, 13)
        Me.Label15.TabIndex = 85
        Me.Label15.Text = "Valor min"
        Me.Label15.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Label16
        '
        Me.Label16.AutoSize = True
        Me.Label16.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label16.Location = New System.Drawing.Point(315, 50)
        Me.Label16.Name = "Label16"
        Me.Label16.Size = New System.Drawing.Size(53, 13)
        Me.Label16.TabIndex = 84
        Me.Label16.Text = "Valor max"
        Me.Label16.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblInfo_13
        '
        Me.lblInfo_13.BackColor = System.Drawing.SystemColors.Window
        Me.lblInfo_13.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lblInfo_13.Location = New System.Drawing.Point(244, 67)
        Me.lblInfo_13.Name = "lblInfo_13"
        Me.lblInfo_13.Size = New System.Drawing.Size(67, 20)
        Me.lblInfo_13.TabIndex = 81
        Me.lblInfo_13.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblInfo_12
        '
        Me.lblInfo_12.BackColor = System.Drawing.SystemColors.Window
        Me.lblInfo_12.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lblInfo_12.Location = New System.Drawing.Point(244, 46)
        Me.lblInfo_12.Name = "lblInfo_12"
        Me.lblInfo_12.Size = New System.Drawing.Size(67, 20)
        Me.lblInfo_12.TabIndex = 80
        Me.lblInfo_12.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblInfo_11
        '
        Me.lblInfo_11.BackColor = System.Drawing.SystemColors.Window
        Me.lblInfo_11.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lblInfo_11.Location = New System.Drawing.Point(263, 21)
        Me.lblInfo_11.Name = "lblInfo_11"
        Me.lblInfo_11.Size = New System.Drawing.Size(48, 20)
        Me.lblInfo_11.TabIndex = 79
        Me.lblInfo_11.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label5.Location = New System.Drawing.Point(184, 71)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(53, 13)
        Me.Label5.TabIndex = 75
        Me.Label5.Text = "Columnas"
        Me.Label5.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label2.Location = New System.Drawing.Point(184, 50)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(28, 13)
        Me.Label2.TabIndex = 74
        Me.Label2.Text = "Filas"
        Me.Label2.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label1.Location = New System.Drawing.Point(184, 25)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(73, 13)
        Me.Label1.TabIndex = 73
        Me.Label1.Text = "Paso de malla"
        Me.Label1.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'GroupBox3
        '
        Me.GroupBox3.Controls.Add(Me.lblUTM_14)
        Me.GroupBox3.Controls.Add(Me.lblUTM_13)
        Me.GroupBox3.Controls.Add(Me.lblUTM_12)
        Me.GroupBox3.Controls.Add(Me.lblUTM_11)
        Me.GroupBox3.Controls.Add(Me.Label3)
        Me.GroupBox3.Controls.Add(Me.Label4)
        Me.GroupBox3.Controls.Add(Me.lblHuso_0)
        Me.GroupBox3.Location = New System.Drawing.Point(6, 14)
        Me.GroupBox3.Name = "GroupBox3"
        Me.GroupBox3.Size = New System.Drawing.Size(170, 78)
        Me.GroupBox3.TabIndex = 0
        Me.GroupBox3.TabStop = False
        Me.GroupBox3.Text = "Marco UTM"
        '
        'lblUTM_14
        '
        Me.lblUTM_14.BackColor = System.Drawing.SystemColors.Window
        Me.lblUTM_14.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lblUTM_14.Location = New System.Drawing.Point(84, 53)
        Me.lblUTM_14.Name = "lblUTM_14"
        Me.lblUTM_14.Size = New System.Drawing.Size(78, 20)
        Me.lblUTM_14.TabIndex = 88
        Me.lblUTM_14.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblUTM_13
        '
        Me.lblUTM_13.BackColor = System.Drawing.SystemColors.Window
        Me.lblUTM_13.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lblUTM_13.Location = New System.Drawing.Point(6, 53)
        Me.lblUTM_13.Name = "lblUTM_13"
        Me.lblUTM_13.Size = New System.Drawing.Size(72, 20)
        Me.lblUTM_13.TabIndex = 87
        Me.lblUTM_13.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblUTM_12
        '
        Me.lblUTM_12.BackColor = System.Drawing.SystemColors.Window
        Me.lblUTM_12.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lblUTM_12.Location = New System.Drawing.Point(84, 31)
        Me.lblUTM_12.Name = "lblUTM_12"
        Me.lblUTM_12.Size = New System.Drawing.Size(78, 20)
        Me.lblUTM_12.TabIndex = 86
        Me.lblUTM_12.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblUTM_11
        '
        Me.lblUTM_11.BackColor = System.Drawing.SystemColors.Window
        Me.lblUTM_11.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lblUTM_11.Location = New System.Drawing.Point(6, 31)
        Me.lblUTM_11.Name = "lblUTM_11"
        Me.lblUTM_11.Size = New System.Drawing.Size(72, 20)
        Me.lblUTM_11.TabIndex = 85
        Me.lblUTM_11.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label3.Location = New System.Drawing.Point(119, 15)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(15, 13)
        Me.Label3.TabIndex = 73
        Me.Label3.Text = "Y"
        Me.Label3.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label4.Location = New System.Drawing.Point(33, 15)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(15, 13)
        Me.Label4.TabIndex = 72
        Me.Label4.Text = "X"
        Me.Label4.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblHuso_0
        '
        Me.lblHuso_0.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblHuso_0.ForeColor = System.Drawing.Color.Maroon
        Me.lblHuso_0.Location = New System.Drawing.Point(53, 13)
        Me.lblHuso_0.Name = "lblHuso_0"
        Me.lblHuso_0.Size = New System.Drawing.Size(62, 13)
        Me.lblHuso_0.TabIndex = 80
        Me.lblHuso_0.Text = "Huso 30"
        Me.lblHuso_0.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'txtBuscar_0
        '
        Me.txtBuscar_0.AcceptsReturn = True
        Me.txtBuscar_0.BackColor = System.Drawing.Color.White
        Me.txtBuscar_0.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.txtBuscar_0.ForeColor = System.Drawing.SystemColors.WindowText
        Me.txtBuscar_0.Location = New System.Drawing.Point(11, 30)
        Me.txtBuscar_0.MaxLength = 0
        Me.txtBuscar_0.Name = "txtBuscar_0"
        Me.txtBuscar_0.ReadOnly = True
        Me.txtBuscar_0.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.txtBuscar_0.Size = New System.Drawing.Size(415, 20)
        Me.txtBuscar_0.TabIndex = 43
        '
        'cmdBuscar_0
        '
        Me.cmdBuscar_0.BackColor = System.Drawing.Color.Transparent
        Me.cmdBuscar_0.Cursor = System.Windows.Forms.Cursors.Default
        Me.cmdBuscar_0.ForeColor = System.Drawing.SystemColors.ControlText
        Me.cmdBuscar_0.Location = New System.Drawing.Point(428, 30)
        Me.cmdBuscar_0.Name = "cmdBuscar_0"
        Me.cmdBuscar_0.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cmdBuscar_0.Size = New System.Drawing.Size(30, 20)
        Me.cmdBuscar_0.TabIndex = 42
        Me.cmdBuscar_0.Text = "..."
        Me.cmdBuscar_0.UseVisualStyleBackColor = False
        '
        'lblDatos_0
        '
        Me.lblDatos_0.AutoSize = True
        Me.lblDatos_0.BackColor = System.Drawing.Color.Transparent
        Me.lblDatos_0.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblDatos_0.ForeColor = System.Drawing.Color.Black
        Me.lblDatos_0.Location = New System.Drawing.Point(11, 16)
        Me.lblDatos_0.Name = "lblDatos_0"
        Me.lblDatos_0.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lblDatos_0.Size = New System.Drawing.Size(263, 13)
        Me.lblDatos_0.TabIndex = 44
        Me.lblDatos_0.Text = "Archivo binario con el MDT (Modelo digital del terreno)"
        '
        'GroupBox6
        '
        Me.GroupBox6.Controls.Add(Me.CheckBox1)
        Me.GroupBox6.Controls.Add(Me.NumericUpDown_0)
        Me.GroupBox6.Controls.Add(Me.btnRun_0)
        Me.GroupBox6.Controls.Add(Me.cmbDatos_0)
        Me.GroupBox6.Controls.Add(Me.lblCombo_2)
        Me.GroupBox6.Controls.Add(Me.Label47)
        Me.GroupBox6.Controls.Add(Me.Label25)
        Me.GroupBox6.Location = New System.Drawing.Point(0, 0)
        Me.GroupBox6.Name = "GroupBox6"
        Me.GroupBox6.Size = New System.Drawing.Size(465, 66)
        Me.GroupBox6.TabIndex = 1
        Me.GroupBox6.TabStop = False
        Me.GroupBox6.Text = "Capa de polígonos a malla"
        '
        'CheckBox1
        '
        Me.CheckBox1.AutoSize = True
        Me.CheckBox1.BackColor = System.Drawing.Color.Transparent
        Me.CheckBox1.Location = New System.Drawing.Point(14, 43)
        Me.CheckBox1.Name = "CheckBox1"
        Me.CheckBox1.Size = New System.Drawing.Size(179, 17)
        Me.CheckBox1.TabIndex = 104
        Me.CheckBox1.Text = "Utilizar elementos seleccionados"
        Me.CheckBox1.UseVisualStyleBackColor = False
        '
        'NumericUpDown_0
        '
        Me.NumericUpDown_0.Location = New System.Drawing.Point(324, 40)
        Me.NumericUpDown_0.Maximum = New Decimal(New Integer() {10000, 0, 0, 0})
        Me.NumericUpDown_0.Name = "NumericUpDown_0"
        Me.NumericUpDown_0.Size = New System.Drawing.Size(61, 20)
        Me.NumericUpDown_0.TabIndex = 102
        Me.NumericUpDown_0.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.NumericUpDown_0.Value = New Decimal(New Integer() {10000, 0, 0, 0})
        '
        'btnRun_0
        '
        Me.btnRun_0.Image = CType(resources.GetObject("btnRun_0.Image"), System.Drawing.Image)
        Me.btnRun_0.Location = New System.Drawing.Point(415, 25)
        Me.btnRun_0.Name = "btnRun_0"
        Me.btnRun_0.Size = New System.Drawing.Size(32, 32)
        Me.btnRun_0.TabIndex = 100
        Me.btnRun_0.UseVisualStyleBackColor = True
        '
        'cmbDatos_0
        '
        Me.cmbDatos_0.FormattingEnabled = True
        Me.cmbDatos_0.Location = New System.Drawing.Point(115, 15)
        Me.cmbDatos_0.Name = "cmbDatos_0"
        Me.cmbDatos_0.Size = New System.Drawing.Size(270, 21)
        Me.cmbDatos_0.TabIndex = 69
        '
        'lblCombo_2
        '
        Me.lblCombo_2.AutoSize = True
        Me.lblCombo_2.BackColor = System.Drawing.Color.Transparent
        Me.lblCombo_2.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblCombo_2.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblCombo_2.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblCombo_2.Location = New System.Drawing.Point(11, 20)
        Me.lblCombo_2.Name = "lblCombo_2"
        Me.lblCombo_2.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lblCombo_2.Size = New System.Drawing.Size(97, 13)
        Me.lblCombo_2.TabIndex = 70
        Me.lblCombo_2.Text = "Capa de polígonos"
        Me.lblCombo_2.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'Label47
        '
        Me.Label47.AutoSize = True
        Me.Label47.BackColor = System.Drawing.Color.Transparent
        Me.Label47.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label47.ForeColor = System.Drawing.Color.Black
        Me.Label47.Location = New System.Drawing.Point(246, 44)
        Me.Label47.Name = "Label47"
        Me.Label47.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label47.Size = New System.Drawing.Size(73, 13)
        Me.Label47.TabIndex = 103
        Me.Label47.Text = "Paso de malla"
        '
        'Label25
        '
        Me.Label25.AutoSize = True
        Me.Label25.BackColor = System.Drawing.Color.Transparent
        Me.Label25.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label25.ForeColor = System.Drawing.Color.DarkRed
        Me.Label25.Location = New System.Drawing.Point(409, 9)
        Me.Label25.Name = "Label25"
        Me.Label25.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label25.Size = New System.Drawing.Size(45, 13)
        Me.Label25.TabIndex = 101
        Me.Label25.Text = "Generar"
        '
        'GroupBox7
        '
        Me.GroupBox7.Controls.Add(Me.GroupBox9)
        Me.GroupBox7.Controls.Add(Me.GroupBox8)
        Me.GroupBox7.Controls.Add(Me.Label27)
        Me.GroupBox7.Controls.Add(Me.btnRun_2)
        Me.GroupBox7.Controls.Add(Me.txtBuscar_1)
        Me.GroupBox7.Controls.Add(Me.cmdBuscar_1)
        Me.GroupBox7.Controls.Add(Me.Label26)
        Me.GroupBox7.Location = New System.Drawing.Point(0, 347)
        Me.GroupBox7.Name = "GroupBox7"
        Me.GroupBox7.Size = New System.Drawing.Size(465, 210)
        Me.GroupBox7.TabIndex = 2
        Me.GroupBox7.TabStop = False
        Me.GroupBox7.Text = "Operaciones con otro MDT"
        '
        'GroupBox9
        '
        Me.GroupBox9.Controls.Add(Me.lblInfo_24)
        Me.GroupBox9.Controls.Add(Me.Label29)
        Me.GroupBox9.Controls.Add(Me.lblInfo_26)
        Me.GroupBox9.Controls.Add(Me.lblInfo_25)
        Me.GroupBox9.Controls.Add(Me.Label32)
        Me.GroupBox9.Controls.Add(Me.Label33)
        Me.GroupBox9.Controls.Add(Me.lblInfo_23)
        Me.GroupBox9.Controls.Add(Me.lblInfo_22)
        Me.GroupBox9.Controls.Add(Me.lblInfo_21)
        Me.GroupBox9.Controls.Add(Me.Label37)
        Me.GroupBox9.Controls.Add(Me.Label38)
        Me.GroupBox9.Controls.Add(Me.Label39)
        Me.GroupBox9.Controls.Add(Me.GroupBox10)
        Me.GroupBox9.Location = New System.Drawing.Point(6, 54)
        Me.GroupBox9.Name = "GroupBox9"
        Me.GroupBox9.Size = New System.Drawing.Size(453, 97)
        Me.GroupBox9.TabIndex = 103
        Me.GroupBox9.TabStop = False
        Me.GroupBox9.Text = "Características del MDT"
        '
        'lblInfo_24
        '
        Me.lblInfo_24.BackColor = System.Drawing.SystemColors.Window
        Me.lblInfo_24.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lblInfo_24.Location = New System.Drawing.Point(375, 21)
        Me.lblInfo_24.Name = "lblInfo_24"
        Me.lblInfo_24.Size = New System.Drawing.Size(67, 20)
        Me.lblInfo_24.TabIndex = 89
        Me.lblInfo_24.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Label29
        '
        Me.Label29.AutoSize = True
        Me.Label29.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label29.Location = New System.Drawing.Point(315, 25)
        Me.Label29.Name = "Label29"
        Me.Label29.Size = New System.Drawing.Size(54, 13)
        Me.Label29.TabIndex = 88
        Me.Label29.Text = "Valor nulo"
        Me.Label29.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblInfo_26
        '
        Me.lblInfo_26.BackColor = System.Drawing.SystemColors.Window
        Me.lblInfo_26.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lblInfo_26.Location = New System.Drawing.Point(375, 67)
        Me.lblInfo_26.Name = "lblInfo_26"
        Me.lblInfo_26.Size = New System.Drawing.Size(67, 20)
        Me.lblInfo_26.TabIndex = 87
        Me.lblInfo_26.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblInfo_25
        '
        Me.lblInfo_25.BackColor = System.Drawing.SystemColors.Window
        Me.lblInfo_25.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lblInfo_25.Location = New System.Drawing.Point(375, 46)
        Me.lblInfo_25.Name = "lblInfo_25"
        Me.lblInfo_25.Size = New System.Drawing.Size(67, 20)
        Me.lblInfo_25.TabIndex = 86
        Me.lblInfo_25.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Label32
        '
        Me.Label32.AutoSize = True
        Me.Label32.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label32.Location = New System.Drawing.Point(315, 71)
        Me.Label32.Name = "Label32"
        Me.Label32.Size = New System.Drawing.Size(50, 13)
        Me.Label32.TabIndex = 85
        Me.Label32.Text = "Valor min"
        Me.Label32.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Label33
        '
        Me.Label33.AutoSize = True
        Me.Label33.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label33.Location = New System.Drawing.Point(315, 50)
        Me.Label33.Name = "Label33"
        Me.Label33.Size = New System.Drawing.Size(53, 13)
        Me.Label33.TabIndex = 84
        Me.Label33.Text = "Valor max"
        Me.Label33.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblInfo_23
        '
        Me.lblInfo_23.BackColor = System.Drawing.SystemColors.Window
        Me.lblInfo_23.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lblInfo_23.Location = New System.Drawing.Point(244, 67)
        Me.lblInfo_23.Name = "lblInfo_23"
        Me.lblInfo_23.Size = New System.Drawing.Size(67, 20)
        Me.lblInfo_23.TabIndex = 81
        Me.lblInfo_23.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblInfo_22
        '
        Me.lblInfo_22.BackColor = System.Drawing.SystemColors.Window
        Me.lblInfo_22.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lblInfo_22.Location = New System.Drawing.Point(244, 46)
        Me.lblInfo_22.Name = "lblInfo_22"
        Me.lblInfo_22.Size = New System.Drawing.Size(67, 20)
        Me.lblInfo_22.TabIndex = 80
        Me.lblInfo_22.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblInfo_21
        '
        Me.lblInfo_21.BackColor = System.Drawing.SystemColors.Window
        Me.lblInfo_21.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lblInfo_21.Location = New System.Drawing.Point(263, 21)
        Me.lblInfo_21.Name = "lblInfo_21"
        Me.lblInfo_21.Size = New System.Drawing.Size(48, 20)
        Me.lblInfo_21.TabIndex = 79
        Me.lblInfo_21.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Label37
        '
        Me.Label37.AutoSize = True
        Me.Label37.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label37.Location = New System.Drawing.Point(184, 71)
        Me.Label37.Name = "Label37"
        Me.Label37.Size = New System.Drawing.Size(53, 13)
        Me.Label37.TabIndex = 75
        Me.Label37.Text = "Columnas"
        Me.Label37.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Label38
        '
        Me.Label38.AutoSize = True
        Me.Label38.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label38.Location = New System.Drawing.Point(184, 50)
        Me.Label38.Name = "Label38"
        Me.Label38.Size = New System.Drawing.Size(28, 13)
        Me.Label38.TabIndex = 74
        Me.Label38.Text = "Filas"
        Me.Label38.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Label39
        '
        Me.Label39.AutoSize = True
        Me.Label39.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label39.Location = New System.Drawing.Point(184, 25)
        Me.Label39.Name = "Label39"
        Me.Label39.Size = New System.Drawing.Size(73, 13)
        Me.Label39.TabIndex = 73
        Me.Label39.Text = "Paso de malla"
        Me.Label39.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'GroupBox10
        '
        Me.GroupBox10.Controls.Add(Me.lblUTM_24)
        Me.GroupBox10.Controls.Add(Me.lblUTM_23)
        Me.GroupBox10.Controls.Add(Me.lblUTM_22)
        Me.GroupBox10.Controls.Add(Me.lblUTM_21)
        Me.GroupBox10.Controls.Add(Me.Label44)
        Me.GroupBox10.Controls.Add(Me.Label45)
        Me.GroupBox10.Controls.Add(Me.lblHuso_1)
        Me.GroupBox10.Location = New System.Drawing.Point(6, 14)
        Me.GroupBox10.Name = "GroupBox10"
        Me.GroupBox10.Size = New System.Drawing.Size(170, 78)
        Me.GroupBox10.TabIndex = 0
        Me.GroupBox10.TabStop = False
        Me.GroupBox10.Text = "Marco UTM"
        '
        'lblUTM_24
        '
        Me.lblUTM_24.BackColor = System.Drawing.SystemColors.Window
        Me.lblUTM_24.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lblUTM_24.Location = New System.Drawing.Point(84, 53)
        Me.lblUTM_24.Name = "lblUTM_24"
        Me.lblUTM_24.Size = New System.Drawing.Size(78, 20)
        Me.lblUTM_24.TabIndex = 88
        Me.lblUTM_24.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblUTM_23
        '
        Me.lblUTM_23.BackColor = System.Drawing.SystemColors.Window
        Me.lblUTM_23.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lblUTM_23.Location = New System.Drawing.Point(6, 53)
        Me.lblUTM_23.Name = "lblUTM_23"
        Me.lblUTM_23.Size = New System.Drawing.Size(72, 20)
        Me.lblUTM_23.TabIndex = 87
        Me.lblUTM_23.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblUTM_22
        '
        Me.lblUTM_22.BackColor = System.Drawing.SystemColors.Window
        Me.lblUTM_22.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lblUTM_22.Location = New System.Drawing.Point(84, 31)
        Me.lblUTM_22.Name = "lblUTM_22"
        Me.lblUTM_22.Size = New System.Drawing.Size(78, 20)
        Me.lblUTM_22.TabIndex = 86
        Me.lblUTM_22.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblUTM_21
        '
        Me.lblUTM_21.BackColor = System.Drawing.SystemColors.Window
        Me.lblUTM_21.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lblUTM_21.Location = New System.Drawing.Point(6, 31)
        Me.lblUTM_21.Name = "lblUTM_21"
        Me.lblUTM_21.Size = New System.Drawing.Size(72, 20)
        Me.lblUTM_21.TabIndex = 85
        Me.lblUTM_21.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Label44
        '
        Me.Label44.AutoSize = True
        Me.Label44.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label44.Location = New System.Drawing.Point(119, 15)
        Me.Label44.Name = "Label44"
        Me.Label44.Size = New System.Drawing.Size(15, 13)
        Me.Label44.TabIndex = 73
        Me.Label44.Text = "Y"
        Me.Label44.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Label45
        '
        Me.Label45.AutoSize = True
        Me.Label45.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label45.Location = New System.Drawing.Point(33, 15)
        Me.Label45.Name = "Label45"
        Me.Label45.Size = New System.Drawing.Size(15, 13)
        Me.Label45.TabIndex = 72
        Me.Label45.Text = "X"
        Me.Label45.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblHuso_1
        '
        Me.lblHuso_1.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblHuso_1.ForeColor = System.Drawing.Color.Maroon
        Me.lblHuso_1.Location = New System.Drawing.Point(53, 13)
        Me.lblHuso_1.Name = "lblHuso_1"
        Me.lblHuso_1.Size = New System.Drawing.Size(62, 13)
        Me.lblHuso_1.TabIndex = 80
        Me.lblHuso_1.Text = "Huso 30"
        Me.lblHuso_1.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'GroupBox8
        '
        Me.GroupBox8.Controls.Add(Me.optOpera_2)
        Me.GroupBox8.Controls.Add(Me.optOpera_1)
        Me.GroupBox8.Controls.Add(Me.optOpera_0)
        Me.GroupBox8.Location = New System.Drawing.Point(6, 155)
        Me.GroupBox8.Name = "GroupBox8"
        Me.GroupBox8.Size = New System.Drawing.Size(379, 50)
        Me.GroupBox8.TabIndex = 102
        Me.GroupBox8.TabStop = False
        Me.GroupBox8.Text = "Operaciones"
        '
        'optOpera_2
        '
        Me.optOpera_2.AutoSize = True
        Me.optOpera_2.Location = New System.Drawing.Point(274, 20)
        Me.optOpera_2.Name = "optOpera_2"
        Me.optOpera_2.Size = New System.Drawing.Size(37, 17)
        Me.optOpera_2.TabIndex = 2
        Me.optOpera_2.Text = "¿?"
        Me.optOpera_2.UseVisualStyleBackColor = True
        '
        'optOpera_1
        '
        Me.optOpera_1.AutoSize = True
        Me.optOpera_1.Location = New System.Drawing.Point(160, 20)
        Me.optOpera_1.Name = "optOpera_1"
        Me.optOpera_1.Size = New System.Drawing.Size(81, 17)
        Me.optOpera_1.TabIndex = 1
        Me.optOpera_1.Text = "Completado"
        Me.optOpera_1.UseVisualStyleBackColor = True
        '
        'optOpera_0
        '
        Me.optOpera_0.AutoSize = True
        Me.optOpera_0.Checked = True
        Me.optOpera_0.Location = New System.Drawing.Point(61, 20)
        Me.optOpera_0.Name = "optOpera_0"
        Me.optOpera_0.Size = New System.Drawing.Size(66, 17)
        Me.optOpera_0.TabIndex = 0
        Me.optOpera_0.TabStop = True
        Me.optOpera_0.Text = "Clipeado"
        Me.optOpera_0.UseVisualStyleBackColor = True
        '
        'Label27
        '
        Me.Label27.AutoSize = True
        Me.Label27.BackColor = System.Drawing.Color.Transparent
        Me.Label27.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label27.ForeColor = System.Drawing.Color.DarkRed
        Me.Label27.Location = New System.Drawing.Point(409, 152)
        Me.Label27.Name = "Label27"
        Me.Label27.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label27.Size = New System.Drawing.Size(45, 13)
        Me.Label27.TabIndex = 101
        Me.Label27.Text = "Generar"
        '
        'btnRun_2
        '
        Me.btnRun_2.Image = CType(resources.GetObject("btnRun_2.Image"), System.Drawing.Image)
        Me.btnRun_2.Location = New System.Drawing.Point(415, 168)
        Me.btnRun_2.Name = "btnRun_2"
        Me.btnRun_2.Size = New System.Drawing.Size(32, 32)
        Me.btnRun_2.TabIndex = 100
        Me.btnRun_2.UseVisualStyleBackColor = True
        '
        'txtBuscar_1
        '
        Me.txtBuscar_1.AcceptsReturn = True
        Me.txtBuscar_1.BackColor = System.Drawing.Color.White
        Me.txtBuscar_1.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.txtBuscar_1.ForeColor = System.Drawing.SystemColors.WindowText
        Me.txtBuscar_1.Location = New System.Drawing.Point(9, 30)
        Me.txtBuscar_1.MaxLength = 0
        Me.txtBuscar_1.Name = "txtBuscar_1"
        Me.txtBuscar_1.ReadOnly = True
        Me.txtBuscar_1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.txtBuscar_1.Size = New System.Drawing.Size(415, 20)
        Me.txtBuscar_1.TabIndex = 46
        '
        'cmdBuscar_1
        '
        Me.cmdBuscar_1.BackColor = System.Drawing.Color.Transparent
        Me.cmdBuscar_1.Cursor = System.Windows.Forms.Cursors.Default
        Me.cmdBuscar_1.ForeColor = System.Drawing.SystemColors.ControlText
        Me.cmdBuscar_1.Location = New System.Drawing.Point(426, 30)
        Me.cmdBuscar_1.Name = "cmdBuscar_1"
        Me.cmdBuscar_1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cmdBuscar_1.Size = New System.Drawing.Size(30, 20)
        Me.cmdBuscar_1.TabIndex = 45
        Me.cmdBuscar_1.Text = "..."
        Me.cmdBuscar_1.UseVisualStyleBackColor = False
        '
        'Label26
        '
        Me.Label26.AutoSize = True
        Me.Label26.BackColor = System.Drawing.Color.Transparent
        Me.Label26.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label26.ForeColor = System.Drawing.Color.Black
        Me.Label26.Location = New System.Drawing.Point(9, 16)
        Me.Label26.Name = "Label26"
        Me.Label26.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label26.Size = New System.Drawing.Size(263, 13)
        Me.Label26.TabIndex = 47
        Me.Label26.Text = "Archivo binario con el MDT (Modelo digital del terreno)"
        '
        'frmMDTOpera
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(465, 559)
        Me.Controls.Add(Me.GroupBox7)
        Me.Controls.Add(Me.GroupBox6)
        Me.Controls.Add(Me.GroupBox1)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.MaximizeBox = False
        Me.Name = "frmMDTOpera"
        Me.Text = "Operaciones con Rejillas"
        Me.GroupBox1.ResumeLayout(False)
        Me.GroupBox1.PerformLayout()
        Me.GroupBox4.ResumeLayout(False)
        Me.GroupBox4.PerformLayout()
        Me.GroupBox5.ResumeLayout(False)
        Me.GroupBox5.PerformLayout()
        CType(Me.NumericUpDown_3, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.NumericUpDown_2, System.ComponentModel.ISupportInitialize).EndInit()
        Me.GroupBox2.ResumeLayout(False)
        Me.GroupBox2.PerformLayout()
        Me.GroupBox3.ResumeLayout(False)
        Me.GroupBox3.PerformLayout()
        Me.GroupBox6.ResumeLayout(False)
        Me.GroupBox6.PerformLayout()
        CType(Me.NumericUpDown_0, System.ComponentModel.ISupportInitialize).EndInit()
        Me.GroupBox7.ResumeLayout(False)
        Me.GroupBox7.PerformLayout()
        Me.GroupBox9.ResumeLayout(False)
        Me.GroupBox9.PerformLayout()
        Me.GroupBox10.ResumeLayout(False)
        Me.GroupBox10.PerformLayout()
        Me.GroupBox8.ResumeLayout(False)
        Me.GroupBox8.PerformLayout()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Public WithEvents txtBuscar_0 As System.Windows.Forms.TextBox
    Public WithEvents cmdBuscar_0 As System.Windows.Forms.Button
    Public WithEvents lblDatos_0 As System.Windows.Forms.Label
    Friend WithEvents GroupBox2 As System.Windows.Forms.GroupBox
    Friend WithEvents lblInfo_16 As System.Windows.Forms.Label
    Friend WithEvents lblInfo_15 As System.Windows.Forms.Label
    Friend WithEvents Label15 As System.Windows.Forms.Label
    Friend WithEvents Label16 As System.Windows.Forms.Label
    Friend WithEvents lblInfo_13 As System.Windows.Forms.Label
    Friend WithEvents lblInfo_12 As System.Windows.Forms.Label
    Friend WithEvents lblInfo_11 As System.Windows.Forms.Label
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents GroupBox3 As System.Windows.Forms.GroupBox
    Friend WithEvents lblUTM_11 As System.Windows.Forms.Label
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents lblHuso_0 As System.Windows.Forms.Label
    Friend WithEvents lblUTM_14 As System.Windows.Forms.Label
    Friend WithEvents lblUTM_13 As System.Windows.Forms.Label
    Friend WithEvents lblUTM_12 As System.Windows.Forms.Label
    Friend WithEvents lblInfo_14 As System.Windows.Forms.Label
    Friend WithEvents Label12 As System.Windows.Forms.Label
    Friend WithEvents NumericUpDown_3 As System.Windows.Forms.NumericUpDown
    Public WithEvents Label22 As System.Windows.Forms.Label
    Public WithEvents txtDatos_1 As System.Windows.Forms.TextBox
    Public WithEvents Label20 As System.Windows.Forms.Label
    Friend WithEvents NumericUpDown_2 As System.Windows.Forms.NumericUpDown
    Public WithEvents Label17 As System.Windows.Forms.Label
    Public WithEvents Label18 As System.Windows.Forms.Label
    Friend WithEvents btnRun_1 As System.Windows.Forms.Button
    Public WithEvents Label21 As System.Windows.Forms.Label
    Friend WithEvents GroupBox4 As System.Windows.Forms.GroupBox
    Friend WithEvents GroupBox5 As System.Windows.Forms.GroupBox
    Friend WithEvents txtDatos_22 As System.Windows.Forms.TextBox
    Friend WithEvents txtDatos_21 As System.Windows.Forms.TextBox
    Friend WithEvents txtDatos_12 As System.Windows.Forms.TextBox
    Friend WithEvents txtDatos_11 As System.Windows.Forms.TextBox
    Friend WithEvents Label19 As System.Windows.Forms.Label
    Friend WithEvents Label23 As System.Windows.Forms.Label
    Friend WithEvents lblHuso As System.Windows.Forms.Label
    Friend WithEvents GroupBox6 As System.Windows.Forms.GroupBox
    Public WithEvents Label25 As System.Windows.Forms.Label
    Friend WithEvents btnRun_0 As System.Windows.Forms.Button
    Friend WithEvents cmbDatos_0 As System.Windows.Forms.ComboBox
    Public WithEvents lblCombo_2 As System.Windows.Forms.Label
    Friend WithEvents GroupBox7 As System.Windows.Forms.GroupBox
    Public WithEvents Label27 As System.Windows.Forms.Label
    Friend WithEvents btnRun_2 As System.Windows.Forms.Button
    Public WithEvents txtBuscar_1 As System.Windows.Forms.TextBox
    Public WithEvents cmdBuscar_1 As System.Windows.Forms.Button
    Public WithEvents Label26 As System.Windows.Forms.Label
    Public WithEvents Label47 As System.Windows.Forms.Label
    Friend WithEvents NumericUpDown_0 As System.Windows.Forms.NumericUpDown
    Friend WithEvents GroupBox9 As System.Windows.Forms.GroupBox
    Friend WithEvents lblInfo_24 As System.Windows.Forms.Label
    Friend WithEvents Label29 As System.Windows.Forms.Label
    Friend WithEvents lblInfo_26 As System.Windows.Forms.Label
    Friend WithEvents lblInfo_25 As System.Windows.Forms.Label
    Friend WithEvents Label32 As System.Windows.Forms.Label
    Friend WithEvents Label33 As System.Windows.Forms.Label
    Friend WithEvents lblInfo_23 As System.Windows.Forms.Label
    Friend WithEvents lblInfo_22 As System.Windows.Forms.Label
    Friend WithEvents lblInfo_21 As System.Windows.Forms.Label
    Friend WithEvents Label37 As System.Windows.Forms.Label
    Friend WithEvents Label38 As System.Windows.Forms.Label
    Friend WithEvents Label39 As System.Windows.Forms.Label
    Friend WithEvents GroupBox10 As System.Windows.Forms.GroupBox
    Friend WithEvents lblUTM_24 As System.Windows.Forms.Label
    Friend WithEvents lblUTM_23 As System.Windows.Forms.Label
    Friend WithEvents lblUTM_22 As System.Windows.Forms.Label
    Friend WithEvents lblUTM_21 As System.Windows.Forms.Label
    Friend WithEvents Label44 As System.Windows.Forms.Label
    Friend WithEvents Label45 As System.Windows.Forms.Label
    Friend WithEvents lblHuso_1 As System.Windows.Forms.Label
    Friend WithEvents GroupBox8 As System.Windows.Forms.GroupBox
    Friend WithEvents optOpera_2 As System.Windows.Forms.RadioButton
    Friend WithEvents optOpera_1 As System.Windows.Forms.RadioButton
    Friend WithEvents optOpera_0 As System.Windows.Forms.RadioButton
    Friend WithEvents cmdEdita_0 As System.Windows.Forms.Button
    Friend WithEvents CheckBox1 As System.Windows.Forms.CheckBox
    Friend WithEvents cmdEdita_1 As System.Windows.Forms.Button

End Class
