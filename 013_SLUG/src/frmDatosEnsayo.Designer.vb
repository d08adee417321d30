<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmDatosEnsayo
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmDatosEnsayo))
        Me.grpDatos = New System.Windows.Forms.GroupBox
        Me.lblUnis_13 = New System.Windows.Forms.Label
        Me.txtDatos_26 = New System.Windows.Forms.TextBox
        Me.lblUnis_26 = New System.Windows.Forms.Label
        Me.lblRotulo_26 = New System.Windows.Forms.Label
        Me.Panel2 = New System.Windows.Forms.Panel
        Me.rb_2 = New System.Windows.Forms.RadioButton
        Me.rb_1 = New System.Windows.Forms.RadioButton
        Me.lblRotulo_27 = New System.Windows.Forms.Label
        Me.txtDatos_25 = New System.Windows.Forms.TextBox
        Me.lblUnis_25 = New System.Windows.Forms.Label
        Me.lblRotulo_25 = New System.Windows.Forms.Label
        Me.txtDatos_22 = New System.Windows.Forms.TextBox
        Me.lblUnis_22 = New System.Windows.Forms.Label
        Me.lblRotulo_22 = New System.Windows.Forms.Label
        Me.NumericUpDown_1 = New System.Windows.Forms.NumericUpDown
        Me.txtDatos_23 = New System.Windows.Forms.TextBox
        Me.lblUnis_23 = New System.Windows.Forms.Label
        Me.lblRotulo_23 = New System.Windows.Forms.Label
        Me.txtDatos_24 = New System.Windows.Forms.TextBox
        Me.lblUnis_24 = New System.Windows.Forms.Label
        Me.lblRotulo_24 = New System.Windows.Forms.Label
        Me.txtDatos_19 = New System.Windows.Forms.TextBox
        Me.lblUnis_19 = New System.Windows.Forms.Label
        Me.lblRotulo_19 = New System.Windows.Forms.Label
        Me.txtDatos_18 = New System.Windows.Forms.TextBox
        Me.lblUnis_18 = New System.Windows.Forms.Label
        Me.lblRotulo_18 = New System.Windows.Forms.Label
        Me.txtDatos_17 = New System.Windows.Forms.TextBox
        Me.lblUnis_17 = New System.Windows.Forms.Label
        Me.lblRotulo_17 = New System.Windows.Forms.Label
        Me.lblRotulo_20 = New System.Windows.Forms.Label
        Me.txtDatos_20 = New System.Windows.Forms.TextBox
        Me.Panel1 = New System.Windows.Forms.Panel
        Me.txtDatos_16 = New System.Windows.Forms.TextBox
        Me.txtDatos_15 = New System.Windows.Forms.TextBox
        Me.lblRotulo_15b = New System.Windows.Forms.Label
        Me.lblRotulo_15a = New System.Windows.Forms.Label
        Me.lblUnis_16 = New System.Windows.Forms.Label
        Me.lblUnis_15 = New System.Windows.Forms.Label
        Me.lblRotulo_15 = New System.Windows.Forms.Label
        Me.txtDatos_14 = New System.Windows.Forms.TextBox
        Me.lblUnis_14 = New System.Windows.Forms.Label
        Me.lblRotulo_14 = New System.Windows.Forms.Label
        Me.cmbDatos_1 = New System.Windows.Forms.ComboBox
        Me.lblRotulo_13 = New System.Windows.Forms.Label
        Me.lblDatos_12 = New System.Windows.Forms.Label
        Me.lblRotulo_12 = New System.Windows.Forms.Label
        Me.lblRotulo_11 = New System.Windows.Forms.Label
        Me.DateTimePicker_1 = New System.Windows.Forms.DateTimePicker
        Me.lblRotulo_10 = New System.Windows.Forms.Label
        Me.txtDatos_10 = New System.Windows.Forms.TextBox
        Me.lblRotulo_21 = New System.Windows.Forms.Label
        Me.panFigu = New System.Windows.Forms.Panel
        Me.grpTabla = New System.Windows.Forms.GroupBox
        Me.panTabla = New System.Windows.Forms.Panel
        Me.DataGridView_1 = New System.Windows.Forms.DataGridView
        Me.panBotones = New System.Windows.Forms.Panel
        Me.ToolStrip1 = New System.Windows.Forms.ToolStrip
        Me.cmdBoton_11 = New System.Windows.Forms.ToolStripButton
        Me.cmdBoton_12 = New System.Windows.Forms.ToolStripButton
        Me.cmdBoton_14 = New System.Windows.Forms.ToolStripButton
        Me.ToolStripSeparator7 = New System.Windows.Forms.ToolStripSeparator
        Me.cmdBoton_21 = New System.Windows.Forms.ToolStripButton
        Me.panTitulo = New System.Windows.Forms.Panel
        Me.lblIndice_7 = New System.Windows.Forms.Label
        Me.lblIndice_5 = New System.Windows.Forms.Label
        Me.lblIndice_4 = New System.Windows.Forms.Label
        Me.lblIndice_3 = New System.Windows.Forms.Label
        Me.lblIndice_2 = New System.Windows.Forms.Label
        Me.lblIndice_1 = New System.Windows.Forms.Label
        Me.panBordeI = New System.Windows.Forms.Panel
        Me.grpDatos.SuspendLayout()
        Me.Panel2.SuspendLayout()
        CType(Me.NumericUpDown_1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.Panel1.SuspendLayout()
        Me.grpTabla.SuspendLayout()
        Me.panTabla.SuspendLayout()
        CType(Me.DataGridView_1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.panBotones.SuspendLayout()
        Me.ToolStrip1.SuspendLayout()
        Me.panTitulo.SuspendLayout()
        Me.SuspendLayout()
        '
        'grpDatos
        '
        Me.grpDatos.BackColor = System.Drawing.Color.Transparent
        Me.grpDatos.Controls.Add(Me.lblUnis_13)
        Me.grpDatos.Controls.Add(Me.txtDatos_26)
        Me.grpDatos.Controls.Add(Me.lblUnis_26)
        Me.grpDatos.Controls.Add(Me.lblRotulo_26)
        Me.grpDatos.Controls.Add(Me.Panel2)
        Me.grpDatos.Controls.Add(Me.txtDatos_25)
        Me.grpDatos.Controls.Add(Me.lblUnis_25)
        Me.grpDatos.Controls.Add(Me.lblRotulo_25)
        Me.grpDatos.Controls.Add(Me.txtDatos_22)
        Me.grpDatos.Controls.Add(Me.lblUnis_22)
        Me.grpDatos.Controls.Add(Me.lblRotulo_22)
        Me.grpDatos.Controls.Add(Me.NumericUpDown_1)
        Me.grpDatos.Controls.Add(Me.txtDatos_23)
        Me.grpDatos.Controls.Add(Me.lblUnis_23)
        Me.grpDatos.Controls.Add(Me.lblRotulo_23)
        Me.grpDatos.Controls.Add(Me.txtDatos_24)
        Me.grpDatos.Controls.Add(Me.lblUnis_24)
        Me.grpDatos.Controls.Add(Me.lblRotulo_24)
        Me.grpDatos.Controls.Add(Me.txtDatos_19)
        Me.grpDatos.Controls.Add(Me.lblUnis_19)
        Me.grpDatos.Controls.Add(Me.lblRotulo_19)
        Me.grpDatos.Controls.Add(Me.txtDatos_18)
        Me.grpDatos.Controls.Add(Me.lblUnis_18)
        Me.grpDatos.Controls.Add(Me.lblRotulo_18)
        Me.grpDatos.Controls.Add(Me.txtDatos_17)
        Me.grpDatos.Controls.Add(Me.lblUnis_17)
        Me.grpDatos.Controls.Add(Me.lblRotulo_17)
        Me.grpDatos.Controls.Add(Me.lblRotulo_20)
        Me.grpDatos.Controls.Add(Me.txtDatos_20)
        Me.grpDatos.Controls.Add(Me.Panel1)
        Me.grpDatos.Controls.Add(Me.lblRotulo_15)
        Me.grpDatos.Controls.Add(Me.txtDatos_14)
        Me.grpDatos.Controls.Add(Me.lblUnis_14)
        Me.grpDatos.Controls.Add(Me.lblRotulo_14)
        Me.grpDatos.Controls.Add(Me.cmbDatos_1)
        Me.grpDatos.Controls.Add(Me.lblRotulo_13)
        Me.grpDatos.Controls.Add(Me.lblDatos_12)
        Me.grpDatos.Controls.Add(Me.lblRotulo_12)
        Me.grpDatos.Controls.Add(Me.lblRotulo_11)
        Me.grpDatos.Controls.Add(Me.DateTimePicker_1)
        Me.grpDatos.Controls.Add(Me.lblRotulo_10)
        Me.grpDatos.Controls.Add(Me.txtDatos_10)
        Me.grpDatos.Controls.Add(Me.lblRotulo_21)
        Me.grpDatos.Controls.Add(Me.panFigu)
        resources.ApplyResources(Me.grpDatos, "grpDatos")
        Me.grpDatos.Name = "grpDatos"
        Me.grpDatos.TabStop = False
        '
        'lblUnis_13
        '
        resources.ApplyResources(Me.lblUnis_13, "lblUnis_13")
        Me.lblUnis_13.BackColor = System.Drawing.Color.Transparent
        Me.lblUnis_13.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblUnis_13.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblUnis_13.Name = "lblUnis_13"
        '
        'txtDatos_26
        '
        Me.txtDatos_26.AcceptsReturn = True
        Me.txtDatos_26.BackColor = System.Drawing.SystemColors.Window
        Me.txtDatos_26.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.txtDatos_26.ForeColor = System.Drawing.SystemColors.WindowText
        resources.ApplyResources(Me.txtDatos_26, "txtDatos_26")
        Me.txtDatos_26.Name = "txtDatos_26"
        '
        'lblUnis_26
        '
        resources.ApplyResources(Me.lblUnis_26, "lblUnis_26")
        Me.lblUnis_26.BackColor = System.Drawing.Color.Transparent
        Me.lblUnis_26.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblUnis_26.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblUnis_26.Name = "lblUnis_26"
        '
        'lblRotulo_26
        '
        resources.ApplyResources(Me.lblRotulo_26, "lblRotulo_26")
        Me.lblRotulo_26.BackColor = System.Drawing.Color.Transparent
        Me.lblRotulo_26.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblRotulo_26.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblRotulo_26.Name = "lblRotulo_26"
        '
        'Panel2
        '
        Me.Panel2.Controls.Add(Me.rb_2)
        Me.Panel2.Controls.Add(Me.rb_1)
        Me.Panel2.Controls.Add(Me.lblRotulo_27)
        resources.ApplyResources(Me.Panel2, "Panel2")
        Me.Panel2.Name = "Panel2"
        '
        'rb_2
        '
        resources.ApplyResources(Me.rb_2, "rb_2")
        Me.rb_2.Name = "rb_2"
        Me.rb_2.TabStop = True
        Me.rb_2.UseVisualStyleBackColor = True
        '
        'rb_1
        '
        resources.ApplyResources(Me.rb_1, "rb_1")
        Me.rb_1.Name = "rb_1"
        Me.rb_1.TabStop = True
        Me.rb_1.UseVisualStyleBackColor = True
        '
        'lblRotulo_27
        '
        resources.ApplyResources(Me.lblRotulo_27, "lblRotulo_27")
        Me.lblRotulo_27.BackColor = System.Drawing.Color.Transparent
        Me.lblRotulo_27.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblRotulo_27.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblRotulo_27.Name = "lblRotulo_27"
        '
        'txtDatos_25
        '
        Me.txtDatos_25.AcceptsReturn = True
        Me.txtDatos_25.BackColor = System.Drawing.SystemColors.Window
        Me.txtDatos_25.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.txtDatos_25.ForeColor = System.Drawing.SystemColors.WindowText
        resources.ApplyResources(Me.txtDatos_25, "txtDatos_25")
        Me.txtDatos_25.Name = "txtDatos_25"
        '
        'lblUnis_25
        '
        resources.ApplyResources(Me.lblUnis_25, "lblUnis_25")
        Me.lblUnis_25.BackColor = System.Drawing.Color.Transparent
        Me.lblUnis_25.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblUnis_25.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblUnis_25.Name = "lblUnis_25"
        '
        'lblRotulo_25
        '
        resources.ApplyResources(Me.lblRotulo_25, "lblRotulo_25")
        Me.lblRotulo_25.BackColor = System.Drawing.Color.Transparent
        Me.lblRotulo_25.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblRotulo_25.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblRotulo_25.Name = "lblRotulo_25"
        '
        'txtDatos_22
        '
        Me.txtDatos_22.AcceptsReturn = True
        Me.txtDatos_22.BackColor = System.Drawing.SystemColors.Window
        Me.txtDatos_22.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.txtDatos_22.ForeColor = System.Drawing.SystemColors.WindowText
        resources.ApplyResources(Me.txtDatos_22, "txtDatos_22")
        Me.txtDatos_22.Name = "txtDatos_22"
        '
        'lblUnis_22
        '
        resources.ApplyResources(Me.lblUnis_22, "lblUnis_22")
        Me.lblUnis_22.BackColor = System.Drawing.Color.Transparent
        Me.lblUnis_22.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblUnis_22.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblUnis_22.Name = "lblUnis_22"
        '
        'lblRotulo_22
        '
        resources.ApplyResources(Me.lblRotulo_22, "lblRotulo_22")
        Me.lblRotulo_22.BackColor = System.Drawing.Color.Transparent
        Me.lblRotulo_22.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblRotulo_22.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblRotulo_22.Name = "lblRotulo_22"
        '
        'NumericUpDown_1
        '
        resources.ApplyResources(Me.NumericUpDown_1, "NumericUpDown_1")
        Me.NumericUpDown_1.Name = "NumericUpDown_1"
        Me.NumericUpDown_1.Value = New Decimal(New Integer() {100, 0, 0, 0})
        '
        'txtDatos_23
        '
        Me.txtDatos_23.AcceptsReturn = True
        Me.txtDatos_23.BackColor = System.Drawing.SystemColors.Window
        Me.txtDatos_23.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.txtDatos_23.ForeColor = System.Drawing.SystemColors.WindowText
        resources.ApplyResources(Me.txtDatos_23, "txtDatos_23")
        Me.txtDatos_23.Name = "txtDatos_23"
        '
        'lblUnis_23
        '
        resources.ApplyResources(Me.lblUnis_23, "lblUnis_23")
        Me.lblUnis_23.BackColor = System.Drawing.Color.Transparent
        Me.lblUnis_23.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblUnis_23.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblUnis_23.Name = "lblUnis_23"
        '
        'lblRotulo_23
        '
        resources.ApplyResources(Me.lblRotulo_23, "lblRotulo_23")
        Me.lblRotulo_23.BackColor = System.Drawing.Color.Transparent
        Me.lblRotulo_23.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblRotulo_23.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblRotulo_23.Name = "lblRotulo_23"
        '
        'txtDatos_24
        '
        Me.txtDatos_24.AcceptsReturn = True
        Me.txtDatos_24.BackColor = System.Drawing.SystemColors.Window
        Me.txtDatos_24.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.txtDatos_24.ForeColor = System.Drawing.SystemColors.WindowText
        resources.ApplyResources(Me.txtDatos_24, "txtDatos_24")
        Me.txtDatos_24.Name = "txtDatos_24"
        '
        'lblUnis_24
        '
        resources.ApplyResources(Me.lblUnis_24, "lblUnis_24")
        Me.lblUnis_24.BackColor = System.Drawing.Color.Transparent
        Me.lblUnis_24.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblUnis_24.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblUnis_24.Name = "lblUnis_24"
        '
        'lblRotulo_24
        '
        resources.ApplyResources(Me.lblRotulo_24, "lblRotulo_24")
        Me.lblRotulo_24.BackColor = System.Drawing.Color.Transparent
        Me.lblRotulo_24.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblRotulo_24.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblRotulo_24.Name = "lblRotulo_24"
        '
        'txtDatos_19
        '
        Me.txtDatos_19.AcceptsReturn = True
        Me.txtDatos_19.BackColor = System.Drawing.SystemColors.Window
        Me.txtDatos_19.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.txtDatos_19.ForeColor = System.Drawing.SystemColors.WindowText
        resources.ApplyResources(Me.txtDatos_19, "txtDatos_19")
        Me.txtDatos_19.Name = "txtDatos_19"
        '
        'lblUnis_19
        '
        resources.ApplyResources(Me.lblUnis_19, "lblUnis_19")
        Me.lblUnis_19.BackColor = System.Drawing.Color.Transparent
        Me.lblUnis_19.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblUnis_19.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblUnis_19.Name = "lblUnis_19"
        '
        'lblRotulo_19
        '
        resources.ApplyResources(Me.lblRotulo_19, "lblRotulo_19")
        Me.lblRotulo_19.BackColor = System.Drawing.Color.Transparent
        Me.lblRotulo_19.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblRotulo_19.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblRotulo_19.Name = "lblRotulo_19"
        '
        'txtDatos_18
        '
        Me.txtDatos_18.AcceptsReturn = True
        Me.txtDatos_18.BackColor = System.Drawing.SystemColors.Window
        Me.txtDatos_18.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.txtDatos_18.ForeColor = System.Drawing.SystemColors.WindowText
        resources.ApplyResources(Me.txtDatos_18, "txtDatos_18")
        Me.txtDatos_18.Name = "txtDatos_18"
        '
        'lblUnis_18
        '
        resources.ApplyResources(Me.lblUnis_18, "lblUnis_18")
        Me.lblUnis_18.BackColor = System.Drawing.Color.Transparent
        Me.lblUnis_18.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblUnis_18.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblUnis_18.Name = "lblUnis_18"
        '
        'lblRotulo_18
        '
        resources.ApplyResources(Me.lblRotulo_18, "lblRotulo_18")
        Me.lblRotulo_18.BackColor = System.Drawing.Color.Transparent
        Me.lblRotulo_18.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblRotulo_18.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblRotulo_18.Name = "lblRotulo_18"
        '
        'txtDatos_17
        '
        Me.txtDatos_17.AcceptsReturn = True
        Me.txtDatos_17.BackColor = System.Drawing.SystemColors.Window
        Me.txtDatos_17.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.txtDatos_17.ForeColor = System.Drawing.SystemColors.WindowText
        resources.ApplyResources(Me.txtDatos_17, "txtDatos_17")
        Me.txtDatos_17.Name = "txtDatos_17"
        '
        'lblUnis_17
        '
        resources.ApplyResources(Me.lblUnis_17, "lblUnis_17")
        Me.lblUnis_17.BackColor = System.Drawing.Color.Transparent
        Me.lblUnis_17.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblUnis_17.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblUnis_17.Name = "lblUnis_17"
        '
        'lblRotulo_17
        '
        resources.ApplyResources(Me.lblRotulo_17, "lblRotulo_17")
        Me.lblRotulo_17.BackColor = System.Drawing.Color.Transparent
        Me.lblRotulo_17.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblRotulo_17.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblRotulo_17.Name = "lblRotulo_17"
        '
        'lblRotulo_20
        '
        Me.lblRotulo_20.BackColor = System.Drawing.Color.Transparent
        Me.lblRotulo_20.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblRotulo_20.ForeColor = System.Drawing.SystemColors.ControlText
        resources.ApplyResources(Me.lblRotulo_20, "lblRotulo_20")
        Me.lblRotulo_20.Name = "lblRotulo_20"
        '
        'txtDatos_20
        '
        Me.txtDatos_20.AcceptsReturn = True
        Me.txtDatos_20.BackColor = System.Drawing.SystemColors.Window
        Me.txtDatos_20.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.txtDatos_20.ForeColor = System.Drawing.SystemColors.WindowText
        resources.ApplyResources(Me.txtDatos_20, "txtDatos_20")
        Me.txtDatos_20.Name = "txtDatos_20"
        '
        'Panel1
        '
        Me.Panel1.Controls.Add(Me.txtDatos_16)
        Me.Panel1.Controls.Add(Me.txtDatos_15)
        Me.Panel1.Controls.Add(Me.lblRotulo_15b)
        Me.Panel1.Controls.Add(Me.lblRotulo_15a)
        Me.Panel1.Controls.Add(Me.lblUnis_16)
        Me.Panel1.Controls.Add(Me.lblUnis_15)
        resources.ApplyResources(Me.Panel1, "Panel1")
        Me.Panel1.Name = "Panel1"
        '
        'txtDatos_16
        '
        Me.txtDatos_16.AcceptsReturn = True
        Me.txtDatos_16.BackColor = System.Drawing.SystemColors.Window
        Me.txtDatos_16.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.txtDatos_16.ForeColor = System.Drawing.SystemColors.WindowText
        resources.ApplyResources(Me.txtDatos_16, "txtDatos_16")
        Me.txtDatos_16.Name = "txtDatos_16"
        '
        'txtDatos_15
        '
        Me.txtDatos_15.AcceptsReturn = True
        Me.txtDatos_15.BackColor = System.Drawing.SystemColors.Window
        Me.txtDatos_15.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.txtDatos_15.ForeColor = System.Drawing.SystemColors.WindowText
        resources.ApplyResources(Me.txtDatos_15, "txtDatos_15")
        Me.txtDatos_15.Name = "txtDatos_15"
        '
        'lblRotulo_15b
        '
        resources.ApplyResources(Me.lblRotulo_15b, "lblRotulo_15b")
        Me.lblRotulo_15b.BackColor = System.Drawing.Color.Transparent
        Me.lblRotulo_15b.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblRotulo_15b.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblRotulo_15b.Name = "lblRotulo_15b"
        '
        'lblRotulo_15a
        '
        resources.ApplyResources(Me.lblRotulo_15a, "lblRotulo_15a")
        Me.lblRotulo_15a.BackColor = System.Drawing.Color.Transparent
        Me.lblRotulo_15a.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblRotulo_15a.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblRotulo_15a.Name = "lblRotulo_15a"
        '
        'lblUnis_16
        '
        resources.ApplyResources(Me.lblUnis_16, "lblUnis_16")
        Me.lblUnis_16.BackColor = System.Drawing.Color.Transparent
        Me.lblUnis_16.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblUnis_16.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblUnis_16.Name = "lblUnis_16"
        '
        'lblUnis_15
        '
        resources.ApplyResources(Me.lblUnis_15, "lblUnis_15")
        Me.lblUnis_15.BackColor = System.Drawing.Color.Transparent
        Me.lblUnis_15.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblUnis_15.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblUnis_15.Name = "lblUnis_15"
        '
        'lblRotulo_15
        '
        Me.lblRotulo_15.BackColor = System.Drawing.Color.Transparent
        Me.lblRotulo_15.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblRotulo_15.ForeColor = System.Drawing.SystemColors.ControlText
        resources.ApplyResources(Me.lblRotulo_15, "lblRotulo_15")
        Me.lblRotulo_15.Name = "lblRotulo_15"
        '
        'txtDatos_14
        '
        Me.txtDatos_14.AcceptsReturn = True
        Me.txtDatos_14.BackColor = System.Drawing.SystemColors.Window
        Me.txtDatos_14.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.txtDatos_14.ForeColor = System.Drawing.SystemColors.WindowText
        resources.ApplyResources(Me.txtDatos_14, "txtDatos_14")
        Me.txtDatos_14.Name = "txtDatos_14"
        '
        'lblUnis_14
        '
        resources.ApplyResources(Me.lblUnis_14, "lblUnis_14")
        Me.lblUnis_14.BackColor = System.Drawing.Color.Transparent
        Me.lblUnis_14.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblUnis_14.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblUnis_14.Name = "lblUnis_14"
        '
        'lblRotulo_14
        '
        resources.ApplyResources(Me.lblRotulo_14, "lblRotulo_14")
        Me.lblRotulo_14.BackColor = System.Drawing.Color.Transparent
        Me.lblRotulo_14.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblRotulo_14.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblRotulo_14.Name = "lblRotulo_14"
        '
        'cmbDatos_1
        '
        Me.cmbDatos_1.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbDatos_1.FormattingEnabled = True
        resources.ApplyResources(Me.cmbDatos_1, "cmbDatos_1")
        Me.cmbDatos_1.Name = "cmbDatos_1"
        '
        'lblRotulo_13
        '
        Me.lblRotulo_13.BackColor = System.Drawing.Color.Transparent
        Me.lblRotulo_13.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblRotulo_13.ForeColor = System.Drawing.SystemColors.ControlText
        resources.ApplyResources(Me.lblRotulo_13, "lblRotulo_13")
        Me.lblRotulo_13.Name = "lblRotulo_13"
        '
        'lblDatos_12
        '
        Me.lblDatos_12.BackColor = System.Drawing.SystemColors.Info
        Me.lblDatos_12.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        resources.ApplyResources(Me.lblDatos_12, "lblDatos_12")
        Me.lblDatos_12.Name = "lblDatos_12"
        '
        'lblRotulo_12
        '
        resources.ApplyResources(Me.lblRotulo_12, "lblRotulo_12")
        Me.lblRotulo_12.BackColor = System.Drawing.Color.Transparent
        Me.lblRotulo_12.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblRotulo_12.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblRotulo_12.Name = "lblRotulo_12"
        '
        'lblRotulo_11
        '
        Me.lblRotulo_11.BackColor = System.Drawing.Color.Transparent
        Me.lblRotulo_11.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblRotulo_11.ForeColor = System.Drawing.SystemColors.ControlText
        resources.ApplyResources(Me.lblRotulo_11, "lblRotulo_11")
        Me.lblRotulo_11.Name = "lblRotulo_11"
        '
        'DateTimePicker_1
        '
        resources.ApplyResources(Me.DateTimePicker_1, "DateTimePicker_1")
        Me.DateTimePicker_1.Name = "DateTimePicker_1"
        Me.DateTimePicker_1.Value = New Date(2007, 6, 7, 0, 0, 0, 0)
        '
        'lblRotulo_10
        '
        Me.lblRotulo_10.BackColor = System.Drawing.Color.Transparent
        Me.lblRotulo_10.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblRotulo_10.ForeColor = System.Drawing.SystemColors.ControlText
        resources.ApplyResources(Me.lblRotulo_10, "lblRotulo_10")
        Me.lblRotulo_10.Name = "lblRotulo_10"
        '
        'txtDatos_10
        '
        Me.txtDatos_10.AcceptsReturn = True
        Me.txtDatos_10.BackColor = System.Drawing.SystemColors.Window
        Me.txtDatos_10.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.txtDatos_10.ForeColor = System.Drawing.SystemColors.WindowText
        resources.ApplyResources(Me.txtDatos_10, "txtDatos_10")
        Me.txtDatos_10.Name = "txtDatos_10"
        '
        'lblRotulo_21
        '
        resources.ApplyResources(Me.lblRotulo_21, "lblRotulo_21")
        Me.lblRotulo_21.BackColor = System.Drawing.Color.Transparent
        Me.lblRotulo_21.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblRotulo_21.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblRotulo_21.Name = "lblRotulo_21"
        '
        'panFigu
        '
        resources.ApplyResources(Me.panFigu, "panFigu")
        Me.panFigu.Name = "panFigu"
        '
        'grpTabla
        '
        Me.grpTabla.BackColor = System.Drawing.Color.Transparent
        Me.grpTabla.Controls.Add(Me.panTabla)
        Me.grpTabla.Controls.Add(Me.panBotones)
        Me.grpTabla.ForeColor = System.Drawing.Color.Blue
        resources.ApplyResources(Me.grpTabla, "grpTabla")
        Me.grpTabla.Name = "grpTabla"
        Me.grpTabla.TabStop = False
        '
        'panTabla
        '
        Me.panTabla.Controls.Add(Me.DataGridView_1)
        resources.ApplyResources(Me.panTabla, "panTabla")
        Me.panTabla.Name = "panTabla"
        '
        'DataGridView_1
        '
        Me.DataGridView_1.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        resources.ApplyResources(Me.DataGridView_1, "DataGridView_1")
        Me.DataGridView_1.Name = "DataGridView_1"
        '
        'panBotones
        '
        Me.panBotones.Controls.Add(Me.ToolStrip1)
        resources.ApplyResources(Me.panBotones, "panBotones")
        Me.panBotones.Name = "panBotones"
        '
        'ToolStrip1
        '
        Me.ToolStrip1.BackColor = System.Drawing.SystemColors.Control
        resources.ApplyResources(Me.ToolStrip1, "ToolStrip1")
        Me.ToolStrip1.ImageScalingSize = New System.Drawing.Size(16, 15)
        Me.ToolStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.cmdBoton_11, Me.cmdBoton_12, Me.cmdBoton_14, Me.ToolStripSeparator7, Me.cmdBoton_21})
        Me.ToolStrip1.LayoutStyle = System.Windows.Forms.ToolStripLayoutStyle.VerticalStackWithOverflow
        Me.ToolStrip1.Name = "ToolStrip1"
        Me.ToolStrip1.RenderMode = System.Windows.Forms.ToolStripRenderMode.System
        '
        'cmdBoton_11
        '
        Me.cmdBoton_11.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        resources.ApplyResources(Me.cmdBoton_11, "cmdBoton_11")
        Me.cmdBoton_11.Name = "cmdBoton_11"
        '
        'cmdBoton_12
        '
        Me.cmdBoton_12.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        resources.ApplyResources(Me.cmdBoton_12, "cmdBoton_12")
        Me.cmdBoton_12.Name = "cmdBoton_12"
        '
        'cmdBoton_14
        '
        Me.cmdBoton_14.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        resources.ApplyResources(Me.cmdBoton_14, "cmdBoton_14")
        Me.cmdBoton_14.Name = "cmdBoton_14"
        '
        'ToolStripSeparator7
        '
        Me.ToolStripSeparator7.Name = "ToolStripSeparator7"
        resources.ApplyResources(Me.ToolStripSeparator7, "ToolStripSeparator7")
        '
        'cmdBoton_21
        '
        Me.cmdBoton_21.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        resources.ApplyResources(Me.cmdBoton_21, "cmdBoton_21")
        Me.cmdBoton_21.Name = "cmdBoton_21"
        '
        'panTitulo
        '
        Me.panTitulo.BackColor = System.Drawing.Color.FromArgb(CType(CType(221, Byte), Integer), CType(CType(236, Byte), Integer), CType(CType(254, Byte), Integer))
        Me.panTitulo.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.panTitulo.Controls.Add(Me.lblIndice_7)
        Me.panTitulo.Controls.Add(Me.lblIndice_5)
        Me.panTitulo.Controls.Add(Me.lblIndice_4)
        Me.panTitulo.Controls.Add(Me.lblIndice_3)
        Me.panTitulo.Controls.Add(Me.lblIndice_2)
        Me.panTitulo.Controls.Add(Me.lblIndice_1)
        resources.ApplyResources(Me.panTitulo, "panTitulo")
        Me.panTitulo.Name = "panTitulo"
        '
        'lblIndice_7
        '
        resources.ApplyResources(Me.lblIndice_7, "lblIndice_7")
        Me.lblIndice_7.BackColor = System.Drawing.Color.Transparent
        Me.lblIndice_7.ForeColor = System.Drawing.Color.DarkBlue
        Me.lblIndice_7.Name = "lblIndice_7"
        '
        'lblIndice_5
        '
        resources.ApplyResources(Me.lblIndice_5, "lblIndice_5")
        Me.lblIndice_5.BackColor = System.Drawing.Color.Transparent
        Me.lblIndice_5.ForeColor = System.Drawing.Color.Blue
        Me.lblIndice_5.Name = "lblIndice_5"
        '
        'lblIndice_4
        '
        resources.ApplyResources(Me.lblIndice_4, "lblIndice_4")
        Me.lblIndice_4.BackColor = System.Drawing.Color.Transparent
        Me.lblIndice_4.ForeColor = System.Drawing.Color.DarkBlue
        Me.lblIndice_4.Name = "lblIndice_4"
        '
        'lblIndice_3
        '
        resources.ApplyResources(Me.lblIndice_3, "lblIndice_3")
        Me.lblIndice_3.BackColor = System.Drawing.Color.Transparent
        Me.lblIndice_3.ForeColor = System.Drawing.Color.DarkBlue
        Me.lblIndice_3.Name = "lblIndice_3"
        '
        'lblIndice_2
        '
        resources.ApplyResources(Me.lblIndice_2, "lblIndice_2")
        Me.lblIndice_2.BackColor = System.Drawing.Color.Transparent
        Me.lblIndice_2.ForeColor = System.Drawing.Color.DarkBlue
        Me.lblIndice_2.Name = "lblIndice_2"
        '
        'lblIndice_1
        '
        resources.ApplyResources(Me.lblIndice_1, "lblIndice_1")
        Me.lblIndice_1.BackColor = System.Drawing.Color.Transparent
        Me.lblIndice_1.ForeColor = System.Drawing.Color.DarkBlue
        Me.lblIndice_1.Name = "lblIndice_1"
        '
        'panBordeI
        '
        Me.panBordeI.BackColor = System.Drawing.Color.Transparent
        resources.ApplyResources(Me.panBordeI, "panBordeI")
        Me.panBordeI.Name = "panBordeI"
        '
        'frmDatosEnsayo
        '
        resources.ApplyResources(Me, "$this")
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor1 = System.Drawing.Color.AliceBlue
        Me.BackColor2 = System.Drawing.Color.FromArgb(CType(CType(222, Byte), Integer), CType(CType(248, Byte), Integer), CType(CType(206, Byte), Integer))
        Me.Controls.Add(Me.panBordeI)
        Me.Controls.Add(Me.grpDatos)
        Me.Controls.Add(Me.panTitulo)
        Me.Controls.Add(Me.grpTabla)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.None
        Me.Gradiente = funGDI.funRelleno.tipoGradiente.Ninguno
        Me.MaximizeBox = False
        Me.Name = "frmDatosEnsayo"
        Me.grpDatos.ResumeLayout(False)
        Me.grpDatos.PerformLayout()
        Me.Panel2.ResumeLayout(False)
        Me.Panel2.PerformLayout()
        CType(Me.NumericUpDown_1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.Panel1.ResumeLayout(False)
        Me.Panel1.PerformLayout()
        Me.grpTabla.ResumeLayout(False)
        Me.panTabla.ResumeLayout(False)
        CType(Me.DataGridView_1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.panBotones.ResumeLayout(False)
        Me.panBotones.PerformLayout()
        Me.ToolStrip1.ResumeLayout(False)
        Me.ToolStrip1.PerformLayout()
        Me.panTitulo.ResumeLayout(False)
        Me.panTitulo.PerformLayout()
        Me.ResumeLayout(False)

    End Sub

    Friend WithEvents grpDatos As System.Windows.Forms.GroupBox
    Friend WithEvents grpTabla As System.Windows.Forms.GroupBox
    Friend WithEvents panTabla As System.Windows.Forms.Panel
    Friend WithEvents DataGridView_1 As System.Windows.Forms.DataGridView
    Friend WithEvents panBotones As System.Windows.Forms.Panel
    Friend WithEvents ToolStrip1 As System.Windows.Forms.ToolStrip
    Friend WithEvents cmdBoton_11 As System.Windows.Forms.ToolStripButton
    Friend WithEvents cmdBoton_12 As System.Windows.Forms.ToolStripButton
    Friend WithEvents cmdBoton_14 As System.Windows.Forms.ToolStripButton
    Friend WithEvents ToolStripSeparator7 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents cmdBoton_21 As System.Windows.Forms.ToolStripButton
    Friend WithEvents lblDatos_12 As System.Windows.Forms.Label
    Public WithEvents lblRotulo_12 As System.Windows.Forms.Label
    Public WithEvents lblRotulo_11 As System.Windows.Forms.Label
    Friend WithEvents DateTimePicker_1 As System.Windows.Forms.DateTimePicker
    Public WithEvents lblRotulo_10 As System.Windows.Forms.Label
    Public WithEvents txtDatos_10 As System.Windows.Forms.TextBox
    Friend WithEvents cmbDatos_1 As System.Windows.Forms.ComboBox
    Public WithEvents lblRotulo_13 As System.Windows.Forms.Label
    Public WithEvents txtDatos_14 As System.Windows.Forms.TextBox
    Public WithEvents lblUnis_14 As System.Windows.Forms.Label
    Public WithEvents lblRotulo_14 As System.Windows.Forms.Label
    Friend WithEvents Panel1 As System.Windows.Forms.Panel
    Public WithEvents txtDatos_16 As System.Windows.Forms.TextBox
    Public WithEvents txtDatos_15 As System.Windows.Forms.TextBox
    Public WithEvents lblRotulo_15b As System.Windows.Forms.Label
    Public WithEvents lblRotulo_15a As System.Windows.Forms.Label
    Public WithEvents lblRotulo_15 As System.Windows.Forms.Label
    Public WithEvents lblRotulo_20 As System.Windows.Forms.Label
    Public WithEvents txtDatos_20 As System.Windows.Forms.TextBox
    Public WithEvents lblUnis_16 As System.Windows.Forms.Label
    Public WithEvents lblUnis_15 As System.Windows.Forms.Label
    Public WithEvents txtDatos_19 As System.Windows.Forms.TextBox
    Public WithEvents lblUnis_19 As System.Windows.Forms.Label
    Public WithEvents lblRotulo_19 As System.Windows.Forms.Label
    Public WithEvents txtDatos_18 As System.Windows.Forms.TextBox
    Public WithEvents lblUnis_18 As System.Windows.Forms.Label
    Public WithEvents lblRotulo_18 As System.Windows.Forms.Label
    Public WithEvents txtDatos_17 As System.Windows.Forms.TextBox
    Public WithEvents lblUnis_17 As System.Windows.Forms.Label
    Public WithEvents lblRotulo_17 As System.Windows.Forms.Label
    Friend WithEvents panTitulo As System.Windows.Forms.Panel
    Friend WithEvents lblIndice_3 As System.Windows.Forms.Label
    Friend WithEvents lblIndice_2 As System.Windows.Forms.Label
    Friend WithEvents lblIndice_1 As System.Windows.Forms.Label
    Friend WithEvents lblIndice_5 As System.Windows.Forms.Label
    Friend WithEvents lblIndice_4 As System.Windows.Forms.Label
    Friend WithEvents panFigu As System.Windows.Forms.Panel
    Public WithEvents txtDatos_24 As System.Windows.Forms.TextBox
    Public WithEvents lblUnis_24 As System.Windows.Forms.Label
    Public WithEvents lblRotulo_24 As System.Windows.Forms.Label
    Public WithEvents txtDatos_23 As System.Windows.Forms.TextBox
    Public WithEvents lblUnis_23 As System.Windows.Forms.Label
    Public WithEvents lblRotulo_23 As System.Windows.Forms.Label
    Friend WithEvents NumericUpDown_1 As System.Windows.Forms.NumericUpDown
    Public WithEvents lblRotulo_21 As System.Windows.Forms.Label
    Public WithEvents txtDatos_22 As System.Windows.Forms.TextBox
    Public WithEvents lblUnis_22 As System.Windows.Forms.Label
    Public WithEvents lblRotulo_22 As System.Windows.Forms.Label
    Friend WithEvents lblIndice_7 As System.Windows.Forms.Label
    Public WithEvents txtDatos_25 As System.Windows.Forms.TextBox
    Public WithEvents lblUnis_25 As System.Windows.Forms.Label
    Public WithEvents lblRotulo_25 As System.Windows.Forms.Label
    Friend WithEvents panBordeI As System.Windows.Forms.Panel
    Public WithEvents txtDatos_26 As System.Windows.Forms.TextBox
    Public WithEvents lblUnis_26 As System.Windows.Forms.Label
    Public WithEvents lblRotulo_26 As System.Windows.Forms.Label
    Friend WithEvents Panel2 As System.Windows.Forms.Panel
    Friend WithEvents rb_2 As System.Windows.Forms.RadioButton
    Friend WithEvents rb_1 As System.Windows.Forms.RadioButton
    Public WithEvents lblRotulo_27 As System.Windows.Forms.Label
    Public WithEvents lblUnis_13 As System.Windows.Forms.Label

End Class
