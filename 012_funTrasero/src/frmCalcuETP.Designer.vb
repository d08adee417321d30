<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmCalcuETP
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmCalcuETP))
        Me.picAceptar = New System.Windows.Forms.Panel()
        Me.bbb = New System.Windows.Forms.Button()
        Me.BAceptar_0 = New System.Windows.Forms.Button()
        Me.BAceptar_1 = New System.Windows.Forms.Button()
        Me.txtLat_1 = New System.Windows.Forms.TextBox()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.chkDatos_0 = New System.Windows.Forms.CheckBox()
        Me.GroupBox1 = New System.Windows.Forms.GroupBox()
        Me.DateTimePicker_2 = New System.Windows.Forms.DateTimePicker()
        Me.DateTimePicker_1 = New System.Windows.Forms.DateTimePicker()
        Me.lblFecha_2 = New System.Windows.Forms.Label()
        Me.lblFecha_1 = New System.Windows.Forms.Label()
        Me.GroupBox2 = New System.Windows.Forms.GroupBox()
        Me.optMetodo_7 = New System.Windows.Forms.RadioButton()
        Me.optMetodo_6 = New System.Windows.Forms.RadioButton()
        Me.optMetodo_5 = New System.Windows.Forms.RadioButton()
        Me.optMetodo_4 = New System.Windows.Forms.RadioButton()
        Me.optMetodo_3 = New System.Windows.Forms.RadioButton()
        Me.optMetodo_2 = New System.Windows.Forms.RadioButton()
        Me.optMetodo_1 = New System.Windows.Forms.RadioButton()
        Me.cmb_1 = New System.Windows.Forms.ComboBox()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.cmb_2 = New System.Windows.Forms.ComboBox()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.CheckBox1 = New System.Windows.Forms.CheckBox()
        Me.txtDatos_1 = New System.Windows.Forms.TextBox()
        Me.GroupBox3 = New System.Windows.Forms.GroupBox()
        Me.panTemper = New System.Windows.Forms.Panel()
        Me.GroupBox9 = New System.Windows.Forms.GroupBox()
        Me.optHoras_3 = New System.Windows.Forms.RadioButton()
        Me.optHoras_2 = New System.Windows.Forms.RadioButton()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.optHoras_1 = New System.Windows.Forms.RadioButton()
        Me.cmb_6 = New System.Windows.Forms.ComboBox()
        Me.GroupBox4 = New System.Windows.Forms.GroupBox()
        Me.Label7 = New System.Windows.Forms.Label()
        Me.GroupBox5 = New System.Windows.Forms.GroupBox()
        Me.Panel1 = New System.Windows.Forms.Panel()
        Me.cmdHelp_1 = New System.Windows.Forms.Button()
        Me.DateTimePicker1 = New System.Windows.Forms.DateTimePicker()
        Me.txtCoef_3 = New System.Windows.Forms.TextBox()
        Me.txtCoef_2 = New System.Windows.Forms.TextBox()
        Me.txtCoef_1 = New System.Windows.Forms.TextBox()
        Me.txtEtapa_5 = New System.Windows.Forms.Label()
        Me.txtEtapa_4 = New System.Windows.Forms.TextBox()
        Me.txtEtapa_3 = New System.Windows.Forms.TextBox()
        Me.txtEtapa_2 = New System.Windows.Forms.TextBox()
        Me.txtEtapa_1 = New System.Windows.Forms.TextBox()
        Me.Label19 = New System.Windows.Forms.Label()
        Me.Label10 = New System.Windows.Forms.Label()
        Me.Label9 = New System.Windows.Forms.Label()
        Me.lblEtapa_5 = New System.Windows.Forms.Label()
        Me.lblEtapa_4 = New System.Windows.Forms.Label()
        Me.lblEtapa_3 = New System.Windows.Forms.Label()
        Me.lblEtapa_2 = New System.Windows.Forms.Label()
        Me.lblEtapa_1 = New System.Windows.Forms.Label()
        Me.lblCoef_3 = New System.Windows.Forms.Label()
        Me.lblCoef_2 = New System.Windows.Forms.Label()
        Me.lblCoef_1 = New System.Windows.Forms.Label()
        Me.Label8 = New System.Windows.Forms.Label()
        Me.CheckBox2 = New System.Windows.Forms.CheckBox()
        Me.txtLat_2 = New System.Windows.Forms.TextBox()
        Me.txtLat_3 = New System.Windows.Forms.TextBox()
        Me.GroupBox6 = New System.Windows.Forms.GroupBox()
        Me.Label14 = New System.Windows.Forms.Label()
        Me.txtDatos_4 = New System.Windows.Forms.TextBox()
        Me.Label13 = New System.Windows.Forms.Label()
        Me.lblLat_3 = New System.Windows.Forms.Label()
        Me.lblLat_2 = New System.Windows.Forms.Label()
        Me.lblLat_1 = New System.Windows.Forms.Label()
        Me.GroupBox7 = New System.Windows.Forms.GroupBox()
        Me.cmb_4 = New System.Windows.Forms.ComboBox()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.cmb_3 = New System.Windows.Forms.ComboBox()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.GroupBox8 = New System.Windows.Forms.GroupBox()
        Me.optVapor_4 = New System.Windows.Forms.RadioButton()
        Me.optVapor_3 = New System.Windows.Forms.RadioButton()
        Me.optVapor_2 = New System.Windows.Forms.RadioButton()
        Me.optVapor_1 = New System.Windows.Forms.RadioButton()
        Me.optVelo_2 = New System.Windows.Forms.RadioButton()
        Me.lblUnis_5 = New System.Windows.Forms.Label()
        Me.txtDatos_5 = New System.Windows.Forms.TextBox()
        Me.optVelo_1 = New System.Windows.Forms.RadioButton()
        Me.txtDatos_3 = New System.Windows.Forms.TextBox()
        Me.txtDatos_2 = New System.Windows.Forms.TextBox()
        Me.Label15 = New System.Windows.Forms.Label()
        Me.Label16 = New System.Windows.Forms.Label()
        Me.cmb_5 = New System.Windows.Forms.ComboBox()
        Me.GroupBox10 = New System.Windows.Forms.GroupBox()
        Me.cmdHelp_2 = New System.Windows.Forms.Button()
        Me.picAceptar.SuspendLayout()
        Me.GroupBox1.SuspendLayout()
        Me.GroupBox2.SuspendLayout()
        Me.GroupBox3.SuspendLayout()
        Me.panTemper.SuspendLayout()
        Me.GroupBox9.SuspendLayout()
        Me.GroupBox4.SuspendLayout()
        Me.GroupBox5.SuspendLayout()
        Me.Panel1.SuspendLayout()
        Me.GroupBox6.SuspendLayout()
        Me.GroupBox7.SuspendLayout()
        Me.GroupBox8.SuspendLayout()
        Me.GroupBox10.SuspendLayout()
        Me.SuspendLayout()
        '
        'picAceptar
        '
        resources.ApplyResources(Me.picAceptar, "picAceptar")
        Me.picAceptar.BackColor = System.Drawing.Color.Transparent
        Me.picAceptar.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.picAceptar.Controls.Add(Me.bbb)
        Me.picAceptar.Controls.Add(Me.BAceptar_0)
        Me.picAceptar.Controls.Add(Me.BAceptar_1)
        Me.picAceptar.Cursor = System.Windows.Forms.Cursors.Default
        Me.picAceptar.ForeColor = System.Drawing.SystemColors.ControlText
        Me.picAceptar.Name = "picAceptar"
        Me.picAceptar.TabStop = True
        '
        'bbb
        '
        Me.bbb.BackColor = System.Drawing.Color.Transparent
        Me.bbb.Cursor = System.Windows.Forms.Cursors.Default
        resources.ApplyResources(Me.bbb, "bbb")
        Me.bbb.ForeColor = System.Drawing.SystemColors.ControlText
        Me.bbb.Name = "bbb"
        Me.bbb.TabStop = False
        Me.bbb.UseVisualStyleBackColor = False
        '
        'BAceptar_0
        '
        Me.BAceptar_0.BackColor = System.Drawing.Color.Transparent
        Me.BAceptar_0.Cursor = System.Windows.Forms.Cursors.Default
        Me.BAceptar_0.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.BAceptar_0.ForeColor = System.Drawing.SystemColors.ControlText
        resources.ApplyResources(Me.BAceptar_0, "BAceptar_0")
        Me.BAceptar_0.Name = "BAceptar_0"
        Me.BAceptar_0.UseVisualStyleBackColor = False
        '
        'BAceptar_1
        '
        Me.BAceptar_1.BackColor = System.Drawing.Color.Transparent
        Me.BAceptar_1.Cursor = System.Windows.Forms.Cursors.Default
        Me.BAceptar_1.ForeColor = System.Drawing.SystemColors.ControlText
        resources.ApplyResources(Me.BAceptar_1, "BAceptar_1")
        Me.BAceptar_1.Name = "BAceptar_1"
        Me.BAceptar_1.UseVisualStyleBackColor = False
        '
        'txtLat_1
        '
        Me.txtLat_1.AcceptsReturn = True
        Me.txtLat_1.BackColor = System.Drawing.SystemColors.Window
        Me.txtLat_1.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.txtLat_1.ForeColor = System.Drawing.SystemColors.WindowText
        resources.ApplyResources(Me.txtLat_1, "txtLat_1")
        Me.txtLat_1.Name = "txtLat_1"
        '
        'Label3
        '
        resources.ApplyResources(Me.Label3, "Label3")
        Me.Label3.BackColor = System.Drawing.Color.Transparent
        Me.Label3.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label3.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label3.Name = "Label3"
        '
        'chkDatos_0
        '
        resources.ApplyResources(Me.chkDatos_0, "chkDatos_0")
        Me.chkDatos_0.BackColor = System.Drawing.Color.Transparent
        Me.chkDatos_0.Name = "chkDatos_0"
        Me.chkDatos_0.UseVisualStyleBackColor = False
        '
        'GroupBox1
        '
        Me.GroupBox1.BackColor = System.Drawing.Color.Transparent
        Me.GroupBox1.Controls.Add(Me.DateTimePicker_2)
        Me.GroupBox1.Controls.Add(Me.DateTimePicker_1)
        Me.GroupBox1.Controls.Add(Me.lblFecha_2)
        Me.GroupBox1.Controls.Add(Me.lblFecha_1)
        resources.ApplyResources(Me.GroupBox1, "GroupBox1")
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.TabStop = False
        '
        'DateTimePicker_2
        '
        resources.ApplyResources(Me.DateTimePicker_2, "DateTimePicker_2")
        Me.DateTimePicker_2.Name = "DateTimePicker_2"
        '
        'DateTimePicker_1
        '
        resources.ApplyResources(Me.DateTimePicker_1, "DateTimePicker_1")
        Me.DateTimePicker_1.Name = "DateTimePicker_1"
        Me.DateTimePicker_1.Value = New Date(2007, 6, 7, 0, 0, 0, 0)
        '
        'lblFecha_2
        '
        resources.ApplyResources(Me.lblFecha_2, "lblFecha_2")
        Me.lblFecha_2.Name = "lblFecha_2"
        '
        'lblFecha_1
        '
        resources.ApplyResources(Me.lblFecha_1, "lblFecha_1")
        Me.lblFecha_1.Name = "lblFecha_1"
        '
        'GroupBox2
        '
        Me.GroupBox2.BackColor = System.Drawing.Color.Transparent
        Me.GroupBox2.Controls.Add(Me.optMetodo_7)
        Me.GroupBox2.Controls.Add(Me.optMetodo_6)
        Me.GroupBox2.Controls.Add(Me.optMetodo_5)
        Me.GroupBox2.Controls.Add(Me.optMetodo_4)
        Me.GroupBox2.Controls.Add(Me.optMetodo_3)
        Me.GroupBox2.Controls.Add(Me.optMetodo_2)
        Me.GroupBox2.Controls.Add(Me.optMetodo_1)
        resources.ApplyResources(Me.GroupBox2, "GroupBox2")
        Me.GroupBox2.Name = "GroupBox2"
        Me.GroupBox2.TabStop = False
        '
        'optMetodo_7
        '
        resources.ApplyResources(Me.optMetodo_7, "optMetodo_7")
        Me.optMetodo_7.Name = "optMetodo_7"
        Me.optMetodo_7.UseVisualStyleBackColor = True
        '
        'optMetodo_6
        '
        resources.ApplyResources(Me.optMetodo_6, "optMetodo_6")
        Me.optMetodo_6.Name = "optMetodo_6"
        Me.optMetodo_6.UseVisualStyleBackColor = True
        '
        'optMetodo_5
        '
        resources.ApplyResources(Me.optMetodo_5, "optMetodo_5")
        Me.optMetodo_5.Name = "optMetodo_5"
        Me.optMetodo_5.UseVisualStyleBackColor = True
        '
        'optMetodo_4
        '
        resources.ApplyResources(Me.optMetodo_4, "optMetodo_4")
        Me.optMetodo_4.Name = "optMetodo_4"
        Me.optMetodo_4.UseVisualStyleBackColor = True
        '
        'optMetodo_3
        '
        resources.ApplyResources(Me.optMetodo_3, "optMetodo_3")
        Me.optMetodo_3.Name = "optMetodo_3"
        Me.optMetodo_3.UseVisualStyleBackColor = True
        '
        'optMetodo_2
        '
        resources.ApplyResources(Me.optMetodo_2, "optMetodo_2")
        Me.optMetodo_2.Name = "optMetodo_2"
        Me.optMetodo_2.UseVisualStyleBackColor = True
        '
        'optMetodo_1
        '
        resources.ApplyResources(Me.optMetodo_1, "optMetodo_1")
        Me.optMetodo_1.Checked = True
        Me.optMetodo_1.Name = "optMetodo_1"
        Me.optMetodo_1.TabStop = True
        Me.optMetodo_1.UseVisualStyleBackColor = True
        '
        'cmb_1
        '
        resources.ApplyResources(Me.cmb_1, "cmb_1")
        Me.cmb_1.Name = "cmb_1"
        '
        'Label2
        '
        resources.ApplyResources(Me.Label2, "Label2")
        Me.Label2.BackColor = System.Drawing.Color.Transparent
        Me.Label2.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label2.ForeColor = System.Drawing.Color.Black
        Me.Label2.Name = "Label2"
        '
        'cmb_2
        '
        resources.ApplyResources(Me.cmb_2, "cmb_2")
        Me.cmb_2.Name = "cmb_2"
        '
        'Label4
        '
        resources.ApplyResources(Me.Label4, "Label4")
        Me.Label4.BackColor = System.Drawing.Color.Transparent
        Me.Label4.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label4.ForeColor = System.Drawing.Color.Black
        Me.Label4.Name = "Label4"
        '
        'CheckBox1
        '
        resources.ApplyResources(Me.CheckBox1, "CheckBox1")
        Me.CheckBox1.BackColor = System.Drawing.Color.Transparent
        Me.CheckBox1.Name = "CheckBox1"
        Me.CheckBox1.UseVisualStyleBackColor = False
        '
        'txtDatos_1
        '
        Me.txtDatos_1.AcceptsReturn = True
        Me.txtDatos_1.BackColor = System.Drawing.SystemColors.Window
        Me.txtDatos_1.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.txtDatos_1.ForeColor = System.Drawing.SystemColors.WindowText
        resources.ApplyResources(Me.txtDatos_1, "txtDatos_1")
        Me.txtDatos_1.Name = "txtDatos_1"
        '
        'GroupBox3
        '
        Me.GroupBox3.BackColor = System.Drawing.Color.Transparent
        Me.GroupBox3.Controls.Add(Me.panTemper)
        Me.GroupBox3.Controls.Add(Me.GroupBox9)
        Me.GroupBox3.Controls.Add(Me.cmb_1)
        Me.GroupBox3.Controls.Add(Me.Label2)
        resources.ApplyResources(Me.GroupBox3, "GroupBox3")
        Me.GroupBox3.Name = "GroupBox3"
        Me.GroupBox3.TabStop = False
        '
        'panTemper
        '
        Me.panTemper.Controls.Add(Me.cmb_2)
        Me.panTemper.Controls.Add(Me.Label4)
        resources.ApplyResources(Me.panTemper, "panTemper")
        Me.panTemper.Name = "panTemper"
        '
        'GroupBox9
        '
        Me.GroupBox9.Controls.Add(Me.optHoras_3)
        Me.GroupBox9.Controls.Add(Me.optHoras_2)
        Me.GroupBox9.Controls.Add(Me.Label6)
        Me.GroupBox9.Controls.Add(Me.optHoras_1)
        Me.GroupBox9.Controls.Add(Me.cmb_6)
        Me.GroupBox9.Controls.Add(Me.txtDatos_1)
        resources.ApplyResources(Me.GroupBox9, "GroupBox9")
        Me.GroupBox9.Name = "GroupBox9"
        Me.GroupBox9.TabStop = False
        '
        'optHoras_3
        '
        resources.ApplyResources(Me.optHoras_3, "optHoras_3")
        Me.optHoras_3.Name = "optHoras_3"
        Me.optHoras_3.UseVisualStyleBackColor = True
        '
        'optHoras_2
        '
        resources.ApplyResources(Me.optHoras_2, "optHoras_2")
        Me.optHoras_2.Name = "optHoras_2"
        Me.optHoras_2.UseVisualStyleBackColor = True
        '
        'Label6
        '
        Me.Label6.BackColor = System.Drawing.Color.Transparent
        Me.Label6.ForeColor = System.Drawing.Color.Brown
        resources.ApplyResources(Me.Label6, "Label6")
        Me.Label6.Name = "Label6"
        '
        'optHoras_1
        '
        resources.ApplyResources(Me.optHoras_1, "optHoras_1")
        Me.optHoras_1.Name = "optHoras_1"
        Me.optHoras_1.UseVisualStyleBackColor = True
        '
        'cmb_6
        '
        resources.ApplyResources(Me.cmb_6, "cmb_6")
        Me.cmb_6.Name = "cmb_6"
        '
        'GroupBox4
        '
        Me.GroupBox4.BackColor = System.Drawing.Color.Transparent
        Me.GroupBox4.Controls.Add(Me.Label7)
        Me.GroupBox4.Controls.Add(Me.CheckBox1)
        resources.ApplyResources(Me.GroupBox4, "GroupBox4")
        Me.GroupBox4.Name = "GroupBox4"
        Me.GroupBox4.TabStop = False
        '
        'Label7
        '
        Me.Label7.BackColor = System.Drawing.Color.Transparent
        Me.Label7.ForeColor = System.Drawing.Color.Brown
        resources.ApplyResources(Me.Label7, "Label7")
        Me.Label7.Name = "Label7"
        '
        'GroupBox5
        '
        Me.GroupBox5.BackColor = System.Drawing.Color.Transparent
        Me.GroupBox5.Controls.Add(Me.Panel1)
        Me.GroupBox5.Controls.Add(Me.Label8)
        Me.GroupBox5.Controls.Add(Me.CheckBox2)
        resources.ApplyResources(Me.GroupBox5, "GroupBox5")
        Me.GroupBox5.Name = "GroupBox5"
        Me.GroupBox5.TabStop = False
        '
        'Panel1
        '
        Me.Panel1.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.Panel1.Controls.Add(Me.cmdHelp_1)
        Me.Panel1.Controls.Add(Me.DateTimePicker1)
        Me.Panel1.Controls.Add(Me.txtCoef_3)
        Me.Panel1.Controls.Add(Me.txtCoef_2)
        Me.Panel1.Controls.Add(Me.txtCoef_1)
        Me.Panel1.Controls.Add(Me.txtEtapa_5)
        Me.Panel1.Controls.Add(Me.txtEtapa_4)
        Me.Panel1.Controls.Add(Me.txtEtapa_3)
        Me.Panel1.Controls.Add(Me.txtEtapa_2)
        Me.Panel1.Controls.Add(Me.txtEtapa_1)
        Me.Panel1.Controls.Add(Me.Label19)
        Me.Panel1.Controls.Add(Me.Label10)
        Me.Panel1.Controls.Add(Me.Label9)
        Me.Panel1.Controls.Add(Me.lblEtapa_5)
        Me.Panel1.Controls.Add(Me.lblEtapa_4)
        Me.Panel1.Controls.Add(Me.lblEtapa_3)
        Me.Panel1.Controls.Add(Me.lblEtapa_2)
        Me.Panel1.Controls.Add(Me.lblEtapa_1)
        Me.Panel1.Controls.Add(Me.lblCoef_3)
        Me.Panel1.Controls.Add(Me.lblCoef_2)
        Me.Panel1.Controls.Add(Me.lblCoef_1)
        resources.ApplyResources(Me.Panel1, "Panel1")
        Me.Panel1.Name = "Panel1"
        '
        'cmdHelp_1
        '
        resources.ApplyResources(Me.cmdHelp_1, "cmdHelp_1")
        Me.cmdHelp_1.Name = "cmdHelp_1"
        Me.cmdHelp_1.UseVisualStyleBackColor = True
        '
        'DateTimePicker1
        '
        Me.DateTimePicker1.Format = System.Windows.Forms.DateTimePickerFormat.[Short]
        resources.ApplyResources(Me.DateTimePicker1, "DateTimePicker1")
        Me.DateTimePicker1.Name = "DateTimePicker1"
        Me.DateTimePicker1.Value = New Date(2007, 6, 7, 0, 0, 0, 0)
        '
        'txtCoef_3
        '
        Me.txtCoef_3.AcceptsReturn = True
        Me.txtCoef_3.BackColor = System.Drawing.SystemColors.Window
        Me.txtCoef_3.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.txtCoef_3.ForeColor = System.Drawing.SystemColors.WindowText
        resources.ApplyResources(Me.txtCoef_3, "txtCoef_3")
        Me.txtCoef_3.Name = "txtCoef_3"
        '
        'txtCoef_2
        '
        Me.txtCoef_2.AcceptsReturn = True
        Me.txtCoef_2.BackColor = System.Drawing.SystemColors.Window
        Me.txtCoef_2.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.txtCoef_2.ForeColor = System.Drawing.SystemColors.WindowText
        resources.ApplyResources(Me.txtCoef_2, "txtCoef_2")
        Me.txtCoef_2.Name = "txtCoef_2"
        '
        'txtCoef_1
        '
        Me.txtCoef_1.AcceptsReturn = True
        Me.txtCoef_1.BackColor = System.Drawing.SystemColors.Window
        Me.txtCoef_1.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.txtCoef_1.ForeColor = System.Drawing.SystemColors.WindowText
        resources.ApplyResources(Me.txtCoef_1, "txtCoef_1")
        Me.txtCoef_1.Name = "txtCoef_1"
        '
        'txtEtapa_5
        '
        Me.txtEtapa_5.BackColor = System.Drawing.SystemColors.Window
        Me.txtEtapa_5.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.txtEtapa_5.Cursor = System.Windows.Forms.Cursors.Default
        Me.txtEtapa_5.ForeColor = System.Drawing.SystemColors.ControlText
        resources.ApplyResources(Me.txtEtapa_5, "txtEtapa_5")
        Me.txtEtapa_5.Name = "txtEtapa_5"
        '
        'txtEtapa_4
        '
        Me.txtEtapa_4.AcceptsReturn = True
        Me.txtEtapa_4.BackColor = System.Drawing.SystemColors.Window
        Me.txtEtapa_4.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.txtEtapa_4.ForeColor = System.Drawing.SystemColors.WindowText
        resources.ApplyResources(Me.txtEtapa_4, "txtEtapa_4")
        Me.txtEtapa_4.Name = "txtEtapa_4"
        '
        'txtEtapa_3
        '
        Me.txtEtapa_3.AcceptsReturn = True
        Me.txtEtapa_3.BackColor = System.Drawing.SystemColors.Window
        Me.txtEtapa_3.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.txtEtapa_3.ForeColor = System.Drawing.SystemColors.WindowText
        resources.ApplyResources(Me.txtEtapa_3, "txtEtapa_3")
        Me.txtEtapa_3.Name = "txtEtapa_3"
        '
        'txtEtapa_2
        '
        Me.txtEtapa_2.AcceptsReturn = True
        Me.txtEtapa_2.BackColor = System.Drawing.SystemColors.Window
        Me.txtEtapa_2.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.txtEtapa_2.ForeColor = System.Drawing.SystemColors.WindowText
        resources.ApplyResources(Me.txtEtapa_2, "txtEtapa_2")
        Me.txtEtapa_2.Name = "txtEtapa_2"
        '
        'txtEtapa_1
        '
        Me.txtEtapa_1.AcceptsReturn = True
        Me.txtEtapa_1.BackColor = System.Drawing.SystemColors.Window
        Me.txtEtapa_1.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.txtEtapa_1.ForeColor = System.Drawing.SystemColors.WindowText
        resources.ApplyResources(Me.txtEtapa_1, "txtEtapa_1")
        Me.txtEtapa_1.Name = "txtEtapa_1"
        '
        'Label19
        '
        Me.Label19.BackColor = System.Drawing.Color.Transparent
        Me.Label19.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label19.ForeColor = System.Drawing.Color.Black
        resources.ApplyResources(Me.Label19, "Label19")
        Me.Label19.Name = "Label19"
        '
        'Label10
        '
        resources.ApplyResources(Me.Label10, "Label10")
        Me.Label10.BackColor = System.Drawing.Color.Transparent
        Me.Label10.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label10.ForeColor = System.Drawing.Color.Black
        Me.Label10.Name = "Label10"
        '
        'Label9
        '
        resources.ApplyResources(Me.Label9, "Label9")
        Me.Label9.BackColor = System.Drawing.Color.Transparent
        Me.Label9.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label9.ForeColor = System.Drawing.Color.Black
        Me.Label9.Name = "Label9"
        '
        'lblEtapa_5
        '
        resources.ApplyResources(Me.lblEtapa_5, "lblEtapa_5")
        Me.lblEtapa_5.BackColor = System.Drawing.Color.Transparent
        Me.lblEtapa_5.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblEtapa_5.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblEtapa_5.Name = "lblEtapa_5"
        '
        'lblEtapa_4
        '
        resources.ApplyResources(Me.lblEtapa_4, "lblEtapa_4")
        Me.lblEtapa_4.BackColor = System.Drawing.Color.Transparent
        Me.lblEtapa_4.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblEtapa_4.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblEtapa_4.Name = "lblEtapa_4"
        '
        'lblEtapa_3
        '
        resources.ApplyResources(Me.lblEtapa_3, "lblEtapa_3")
        Me.lblEtapa_3.BackColor = System.Drawing.Color.Transparent
        Me.lblEtapa_3.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblEtapa_3.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblEtapa_3.Name = "lblEtapa_3"
        '
        'lblEtapa_2
        '
        resources.ApplyResources(Me.lblEtapa_2, "lblEtapa_2")
        Me.lblEtapa_2.BackColor = System.Drawing.Color.Transparent
        Me.lblEtapa_2.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblEtapa_2.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblEtapa_2.Name = "lblEtapa_2"
        '
        'lblEtapa_1
        '
        resources.ApplyResources(Me.lblEtapa_1, "lblEtapa_1")
        Me.lblEtapa_1.BackColor = System.Drawing.Color.Transparent
        Me.lblEtapa_1.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblEtapa_1.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblEtapa_1.Name = "lblEtapa_1"
        '
        'lblCoef_3
        '
        resources.ApplyResources(Me.lblCoef_3, "lblCoef_3")
        Me.lblCoef_3.BackColor = System.Drawing.Color.Transparent
        Me.lblCoef_3.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblCoef_3.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblCoef_3.Name = "lblCoef_3"
        '
        'lblCoef_2
        '
        resources.ApplyResources(Me.lblCoef_2, "lblCoef_2")
        Me.lblCoef_2.BackColor = System.Drawing.Color.Transparent
        Me.lblCoef_2.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblCoef_2.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblCoef_2.Name = "lblCoef_2"
        '
        'lblCoef_1
        '
        resources.ApplyResources(Me.lblCoef_1, "lblCoef_1")
        Me.lblCoef_1.BackColor = System.Drawing.Color.Transparent
        Me.lblCoef_1.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblCoef_1.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblCoef_1.Name = "lblCoef_1"
        '
        'Label8
        '
        Me.Label8.BackColor = System.Drawing.Color.Transparent
        Me.Label8.ForeColor = System.Drawing.Color.Brown
        resources.ApplyResources(Me.Label8, "Label8")
        Me.Label8.Name = "Label8"
        '
        'CheckBox2
        '
        resources.ApplyResources(Me.CheckBox2, "CheckBox2")
        Me.CheckBox2.BackColor = System.Drawing.Color.Transparent
        Me.CheckBox2.Name = "CheckBox2"
        Me.CheckBox2.UseVisualStyleBackColor = False
        '
        'txtLat_2
        '
        Me.txtLat_2.AcceptsReturn = True
        Me.txtLat_2.BackColor = System.Drawing.SystemColors.Window
        Me.txtLat_2.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.txtLat_2.ForeColor = System.Drawing.SystemColors.WindowText
        resources.ApplyResources(Me.txtLat_2, "txtLat_2")
        Me.txtLat_2.Name = "txtLat_2"
        '
        'txtLat_3
        '
        Me.txtLat_3.AcceptsReturn = True
        Me.txtLat_3.BackColor = System.Drawing.SystemColors.Window
        Me.txtLat_3.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.txtLat_3.ForeColor = System.Drawing.SystemColors.WindowText
        resources.ApplyResources(Me.txtLat_3, "txtLat_3")
        Me.txtLat_3.Name = "txtLat_3"
        '
        'GroupBox6
        '
        Me.GroupBox6.BackColor = System.Drawing.Color.Transparent
        Me.GroupBox6.Controls.Add(Me.Label14)
        Me.GroupBox6.Controls.Add(Me.txtDatos_4)
        Me.GroupBox6.Controls.Add(Me.Label13)
        Me.GroupBox6.Controls.Add(Me.txtLat_3)
        Me.GroupBox6.Controls.Add(Me.txtLat_2)
        Me.GroupBox6.Controls.Add(Me.txtLat_1)
        Me.GroupBox6.Controls.Add(Me.lblLat_3)
        Me.GroupBox6.Controls.Add(Me.lblLat_2)
        Me.GroupBox6.Controls.Add(Me.lblLat_1)
        Me.GroupBox6.Controls.Add(Me.Label3)
        resources.ApplyResources(Me.GroupBox6, "GroupBox6")
        Me.GroupBox6.Name = "GroupBox6"
        Me.GroupBox6.TabStop = False
        '
        'Label14
        '
        resources.ApplyResources(Me.Label14, "Label14")
        Me.Label14.BackColor = System.Drawing.Color.Transparent
        Me.Label14.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label14.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label14.Name = "Label14"
        '
        'txtDatos_4
        '
        Me.txtDatos_4.AcceptsReturn = True
        Me.txtDatos_4.BackColor = System.Drawing.SystemColors.Window
        Me.txtDatos_4.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.txtDatos_4.ForeColor = System.Drawing.SystemColors.WindowText
        resources.ApplyResources(Me.txtDatos_4, "txtDatos_4")
        Me.txtDatos_4.Name = "txtDatos_4"
        '
        'Label13
        '
        resources.ApplyResources(Me.Label13, "Label13")
        Me.Label13.BackColor = System.Drawing.Color.Transparent
        Me.Label13.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label13.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label13.Name = "Label13"
        '
        'lblLat_3
        '
        resources.ApplyResources(Me.lblLat_3, "lblLat_3")
        Me.lblLat_3.BackColor = System.Drawing.Color.Transparent
        Me.lblLat_3.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblLat_3.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblLat_3.Name = "lblLat_3"
        '
        'lblLat_2
        '
        resources.ApplyResources(Me.lblLat_2, "lblLat_2")
        Me.lblLat_2.BackColor = System.Drawing.Color.Transparent
        Me.lblLat_2.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblLat_2.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblLat_2.Name = "lblLat_2"
        '
        'lblLat_1
        '
        resources.ApplyResources(Me.lblLat_1, "lblLat_1")
        Me.lblLat_1.BackColor = System.Drawing.Color.Transparent
        Me.lblLat_1.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblLat_1.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblLat_1.Name = "lblLat_1"
        '
        'GroupBox7
        '
        Me.GroupBox7.BackColor = System.Drawing.Color.Transparent
        Me.GroupBox7.Controls.Add(Me.cmb_4)
        Me.GroupBox7.Controls.Add(Me.Label5)
        Me.GroupBox7.Controls.Add(Me.cmb_3)
        Me.GroupBox7.Controls.Add(Me.Label1)
        Me.GroupBox7.Controls.Add(Me.GroupBox8)
        resources.ApplyResources(Me.GroupBox7, "GroupBox7")
        Me.GroupBox7.Name = "GroupBox7"
        Me.GroupBox7.TabStop = False
        '
        'cmb_4
        '
        resources.ApplyResources(Me.cmb_4, "cmb_4")
        Me.cmb_4.Name = "cmb_4"
        '
        'Label5
        '
        resources.ApplyResources(Me.Label5, "Label5")
        Me.Label5.BackColor = System.Drawing.Color.Transparent
        Me.Label5.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label5.ForeColor = System.Drawing.Color.Black
        Me.Label5.Name = "Label5"
        '
        'cmb_3
        '
        resources.ApplyResources(Me.cmb_3, "cmb_3")
        Me.cmb_3.Name = "cmb_3"
        '
        'Label1
        '
        resources.ApplyResources(Me.Label1, "Label1")
        Me.Label1.BackColor = System.Drawing.Color.Transparent
        Me.Label1.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label1.ForeColor = System.Drawing.Color.Black
        Me.Label1.Name = "Label1"
        '
        'GroupBox8
        '
        Me.GroupBox8.BackColor = System.Drawing.Color.Transparent
        Me.GroupBox8.Controls.Add(Me.optVapor_4)
        Me.GroupBox8.Controls.Add(Me.optVapor_3)
        Me.GroupBox8.Controls.Add(Me.optVapor_2)
        Me.GroupBox8.Controls.Add(Me.optVapor_1)
        resources.ApplyResources(Me.GroupBox8, "GroupBox8")
        Me.GroupBox8.Name = "GroupBox8"
        Me.GroupBox8.TabStop = False
        '
        'optVapor_4
        '
        resources.ApplyResources(Me.optVapor_4, "optVapor_4")
        Me.optVapor_4.Name = "optVapor_4"
        Me.optVapor_4.UseVisualStyleBackColor = True
        '
        'optVapor_3
        '
        resources.ApplyResources(Me.optVapor_3, "optVapor_3")
        Me.optVapor_3.Name = "optVapor_3"
        Me.optVapor_3.UseVisualStyleBackColor = True
        '
        'optVapor_2
        '
        resources.ApplyResources(Me.optVapor_2, "optVapor_2")
        Me.optVapor_2.Name = "optVapor_2"
        Me.optVapor_2.UseVisualStyleBackColor = True
        '
        'optVapor_1
        '
        resources.ApplyResources(Me.optVapor_1, "optVapor_1")
        Me.optVapor_1.Name = "optVapor_1"
        Me.optVapor_1.UseVisualStyleBackColor = True
        '
        'optVelo_2
        '
        resources.ApplyResources(Me.optVelo_2, "optVelo_2")
        Me.optVelo_2.Name = "optVelo_2"
        Me.optVelo_2.UseVisualStyleBackColor = True
        '
        'lblUnis_5
        '
        resources.ApplyResources(Me.lblUnis_5, "lblUnis_5")
        Me.lblUnis_5.BackColor = System.Drawing.Color.Transparent
        Me.lblUnis_5.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblUnis_5.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblUnis_5.Name = "lblUnis_5"
        '
        'txtDatos_5
        '
        Me.txtDatos_5.AcceptsReturn = True
        Me.txtDatos_5.BackColor = System.Drawing.SystemColors.Window
        Me.txtDatos_5.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.txtDatos_5.ForeColor = System.Drawing.SystemColors.WindowText
        resources.ApplyResources(Me.txtDatos_5, "txtDatos_5")
        Me.txtDatos_5.Name = "txtDatos_5"
        '
        'optVelo_1
        '
        resources.ApplyResources(Me.optVelo_1, "optVelo_1")
        Me.optVelo_1.Name = "optVelo_1"
        Me.optVelo_1.UseVisualStyleBackColor = True
        '
        'txtDatos_3
        '
        Me.txtDatos_3.AcceptsReturn = True
        Me.txtDatos_3.BackColor = System.Drawing.SystemColors.Window
        Me.txtDatos_3.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.txtDatos_3.ForeColor = System.Drawing.SystemColors.WindowText
        resources.ApplyResources(Me.txtDatos_3, "txtDatos_3")
        Me.txtDatos_3.Name = "txtDatos_3"
        '
        'txtDatos_2
        '
        Me.txtDatos_2.AcceptsReturn = True
        Me.txtDatos_2.BackColor = System.Drawing.SystemColors.Window
        Me.txtDatos_2.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.txtDatos_2.ForeColor = System.Drawing.SystemColors.WindowText
        resources.ApplyResources(Me.txtDatos_2, "txtDatos_2")
        Me.txtDatos_2.Name = "txtDatos_2"
        '
        'Label15
        '
        resources.ApplyResources(Me.Label15, "Label15")
        Me.Label15.BackColor = System.Drawing.Color.Transparent
        Me.Label15.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label15.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label15.Name = "Label15"
        '
        'Label16
        '
        Me.Label16.BackColor = System.Drawing.Color.Transparent
        Me.Label16.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label16.ForeColor = System.Drawing.SystemColors.ControlText
        resources.ApplyResources(Me.Label16, "Label16")
        Me.Label16.Name = "Label16"
        '
        'cmb_5
        '
        resources.ApplyResources(Me.cmb_5, "cmb_5")
        Me.cmb_5.Name = "cmb_5"
        '
        'GroupBox10
        '
        Me.GroupBox10.BackColor = System.Drawing.Color.Transparent
        Me.GroupBox10.Controls.Add(Me.cmdHelp_2)
        Me.GroupBox10.Controls.Add(Me.optVelo_2)
        Me.GroupBox10.Controls.Add(Me.cmb_5)
        Me.GroupBox10.Controls.Add(Me.lblUnis_5)
        Me.GroupBox10.Controls.Add(Me.Label16)
        Me.GroupBox10.Controls.Add(Me.txtDatos_5)
        Me.GroupBox10.Controls.Add(Me.Label15)
        Me.GroupBox10.Controls.Add(Me.optVelo_1)
        Me.GroupBox10.Controls.Add(Me.txtDatos_2)
        Me.GroupBox10.Controls.Add(Me.txtDatos_3)
        resources.ApplyResources(Me.GroupBox10, "GroupBox10")
        Me.GroupBox10.Name = "GroupBox10"
        Me.GroupBox10.TabStop = False
        '
        'cmdHelp_2
        '
        resources.ApplyResources(Me.cmdHelp_2, "cmdHelp_2")
        Me.cmdHelp_2.Name = "cmdHelp_2"
        Me.cmdHelp_2.UseVisualStyleBackColor = True
        '
        'frmCalcuETP
        '
        resources.ApplyResources(Me, "$this")
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor1 = System.Drawing.Color.FromArgb(CType(CType(129, Byte), Integer), CType(CType(169, Byte), Integer), CType(CType(226, Byte), Integer))
        Me.BackColor2 = System.Drawing.Color.FromArgb(CType(CType(221, Byte), Integer), CType(CType(236, Byte), Integer), CType(CType(254, Byte), Integer))
        Me.Controls.Add(Me.GroupBox10)
        Me.Controls.Add(Me.GroupBox7)
        Me.Controls.Add(Me.GroupBox6)
        Me.Controls.Add(Me.GroupBox5)
        Me.Controls.Add(Me.GroupBox4)
        Me.Controls.Add(Me.GroupBox3)
        Me.Controls.Add(Me.GroupBox2)
        Me.Controls.Add(Me.chkDatos_0)
        Me.Controls.Add(Me.GroupBox1)
        Me.Controls.Add(Me.picAceptar)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.Gradiente = funGDI.funRelleno.tipoGradiente.Vertical
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmCalcuETP"
        Me.ShowInTaskbar = False
        Me.picAceptar.ResumeLayout(False)
        Me.GroupBox1.ResumeLayout(False)
        Me.GroupBox1.PerformLayout()
        Me.GroupBox2.ResumeLayout(False)
        Me.GroupBox2.PerformLayout()
        Me.GroupBox3.ResumeLayout(False)
        Me.GroupBox3.PerformLayout()
        Me.panTemper.ResumeLayout(False)
        Me.panTemper.PerformLayout()
        Me.GroupBox9.ResumeLayout(False)
        Me.GroupBox9.PerformLayout()
        Me.GroupBox4.ResumeLayout(False)
        Me.GroupBox4.PerformLayout()
        Me.GroupBox5.ResumeLayout(False)
        Me.GroupBox5.PerformLayout()
        Me.Panel1.ResumeLayout(False)
        Me.Panel1.PerformLayout()
        Me.GroupBox6.ResumeLayout(False)
        Me.GroupBox6.PerformLayout()
        Me.GroupBox7.ResumeLayout(False)
        Me.GroupBox7.PerformLayout()
        Me.GroupBox8.ResumeLayout(False)
        Me.GroupBox8.PerformLayout()
        Me.GroupBox10.ResumeLayout(False)
        Me.GroupBox10.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Public WithEvents picAceptar As System.Windows.Forms.Panel
    Public WithEvents bbb As System.Windows.Forms.Button
    Public WithEvents BAceptar_0 As System.Windows.Forms.Button
    Public WithEvents BAceptar_1 As System.Windows.Forms.Button
    Public WithEvents txtLat_1 As System.Windows.Forms.TextBox
    Public WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents chkDatos_0 As System.Windows.Forms.CheckBox
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents lblFecha_2 As System.Windows.Forms.Label
    Friend WithEvents lblFecha_1 As System.Windows.Forms.Label
    Friend WithEvents DateTimePicker_2 As System.Windows.Forms.DateTimePicker
    Friend WithEvents DateTimePicker_1 As System.Windows.Forms.DateTimePicker
    Friend WithEvents GroupBox2 As System.Windows.Forms.GroupBox
    Friend WithEvents optMetodo_2 As System.Windows.Forms.RadioButton
    Friend WithEvents optMetodo_1 As System.Windows.Forms.RadioButton
    Friend WithEvents optMetodo_4 As System.Windows.Forms.RadioButton
    Friend WithEvents optMetodo_3 As System.Windows.Forms.RadioButton
    Friend WithEvents cmb_1 As System.Windows.Forms.ComboBox
    Public WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents cmb_2 As System.Windows.Forms.ComboBox
    Public WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents CheckBox1 As System.Windows.Forms.CheckBox
    Public WithEvents txtDatos_1 As System.Windows.Forms.TextBox
    Friend WithEvents GroupBox3 As System.Windows.Forms.GroupBox
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents GroupBox4 As System.Windows.Forms.GroupBox
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents GroupBox5 As System.Windows.Forms.GroupBox
    Friend WithEvents Label8 As System.Windows.Forms.Label
    Friend WithEvents CheckBox2 As System.Windows.Forms.CheckBox
    Public WithEvents Label9 As System.Windows.Forms.Label
    Public WithEvents txtEtapa_4 As System.Windows.Forms.TextBox
    Public WithEvents txtEtapa_3 As System.Windows.Forms.TextBox
    Public WithEvents txtEtapa_2 As System.Windows.Forms.TextBox
    Public WithEvents txtEtapa_1 As System.Windows.Forms.TextBox
    Public WithEvents lblEtapa_5 As System.Windows.Forms.Label
    Public WithEvents lblEtapa_4 As System.Windows.Forms.Label
    Public WithEvents lblEtapa_3 As System.Windows.Forms.Label
    Public WithEvents lblEtapa_2 As System.Windows.Forms.Label
    Public WithEvents lblEtapa_1 As System.Windows.Forms.Label
    Public WithEvents txtEtapa_5 As System.Windows.Forms.Label
    Friend WithEvents cmdHelp_1 As System.Windows.Forms.Button
    Public WithEvents lblCoef_3 As System.Windows.Forms.Label
    Public WithEvents lblCoef_2 As System.Windows.Forms.Label
    Public WithEvents lblCoef_1 As System.Windows.Forms.Label
    Public WithEvents txtCoef_3 As System.Windows.Forms.TextBox
    Public WithEvents txtCoef_2 As System.Windows.Forms.TextBox
    Public WithEvents txtCoef_1 As System.Windows.Forms.TextBox
    Public WithEvents Label10 As System.Windows.Forms.Label
    Friend WithEvents DateTimePicker1 As System.Windows.Forms.DateTimePicker
    Public WithEvents Label19 As System.Windows.Forms.Label
    Friend WithEvents Panel1 As System.Windows.Forms.Panel
    Public WithEvents txtLat_2 As System.Windows.Forms.TextBox
    Public WithEvents txtLat_3 As System.Windows.Forms.TextBox
    Friend WithEvents GroupBox6 As System.Windows.Forms.GroupBox
    Public WithEvents lblLat_1 As System.Windows.Forms.Label
    Public WithEvents lblLat_3 As System.Windows.Forms.Label
    Public WithEvents lblLat_2 As System.Windows.Forms.Label
    Friend WithEvents optMetodo_7 As System.Windows.Forms.RadioButton
    Friend WithEvents optMetodo_6 As System.Windows.Forms.RadioButton
    Friend WithEvents optMetodo_5 As System.Windows.Forms.RadioButton
    Friend WithEvents GroupBox7 As System.Windows.Forms.GroupBox
    Friend WithEvents cmb_5 As System.Windows.Forms.ComboBox
    Friend WithEvents cmb_4 As System.Windows.Forms.ComboBox
    Public WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents cmb_3 As System.Windows.Forms.ComboBox
    Public WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents GroupBox8 As System.Windows.Forms.GroupBox
    Friend WithEvents optVapor_4 As System.Windows.Forms.RadioButton
    Friend WithEvents optVapor_3 As System.Windows.Forms.RadioButton
    Friend WithEvents optVapor_2 As System.Windows.Forms.RadioButton
    Friend WithEvents optVapor_1 As System.Windows.Forms.RadioButton
    Public WithEvents txtDatos_4 As System.Windows.Forms.TextBox
    Public WithEvents Label13 As System.Windows.Forms.Label
    Public WithEvents Label14 As System.Windows.Forms.Label
    Public WithEvents txtDatos_2 As System.Windows.Forms.TextBox
    Public WithEvents Label15 As System.Windows.Forms.Label
    Public WithEvents Label16 As System.Windows.Forms.Label
    Public WithEvents txtDatos_3 As System.Windows.Forms.TextBox
    Friend WithEvents cmb_6 As System.Windows.Forms.ComboBox
    Friend WithEvents cmdHelp_2 As System.Windows.Forms.Button
    Friend WithEvents optVelo_2 As System.Windows.Forms.RadioButton
    Public WithEvents lblUnis_5 As System.Windows.Forms.Label
    Public WithEvents txtDatos_5 As System.Windows.Forms.TextBox
    Friend WithEvents optVelo_1 As System.Windows.Forms.RadioButton
    Friend WithEvents optHoras_3 As System.Windows.Forms.RadioButton
    Friend WithEvents optHoras_2 As System.Windows.Forms.RadioButton
    Friend WithEvents optHoras_1 As System.Windows.Forms.RadioButton
    Friend WithEvents GroupBox9 As System.Windows.Forms.GroupBox
    Friend WithEvents panTemper As System.Windows.Forms.Panel
    Friend WithEvents GroupBox10 As System.Windows.Forms.GroupBox
End Class
