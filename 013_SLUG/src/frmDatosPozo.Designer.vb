<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmDatosPozo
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmDatosPozo))
        Me.grpDatos = New System.Windows.Forms.GroupBox()
        Me.txtDatos_10 = New System.Windows.Forms.TextBox()
        Me.GroupBox4 = New System.Windows.Forms.GroupBox()
        Me.txtDatos_5 = New System.Windows.Forms.TextBox()
        Me.Label9 = New System.Windows.Forms.Label()
        Me.lblGeogra = New System.Windows.Forms.Label()
        Me.txtDatos_4 = New System.Windows.Forms.TextBox()
        Me.Label10 = New System.Windows.Forms.Label()
        Me.txtDatos_3 = New System.Windows.Forms.TextBox()
        Me.Label11 = New System.Windows.Forms.Label()
        Me.txtDatos_2 = New System.Windows.Forms.TextBox()
        Me.Label12 = New System.Windows.Forms.Label()
        Me.Label13 = New System.Windows.Forms.Label()
        Me.chkDatos_1 = New System.Windows.Forms.CheckBox()
        Me.chkDatos_2 = New System.Windows.Forms.CheckBox()
        Me.Panel2 = New System.Windows.Forms.Panel()
        Me.txtDatos_9 = New System.Windows.Forms.TextBox()
        Me.txtDatos_8 = New System.Windows.Forms.TextBox()
        Me.lblRotulo_8b = New System.Windows.Forms.Label()
        Me.lblRotulo_8a = New System.Windows.Forms.Label()
        Me.lblRotulo_8 = New System.Windows.Forms.Label()
        Me.Panel1 = New System.Windows.Forms.Panel()
        Me.txtDatos_7 = New System.Windows.Forms.TextBox()
        Me.txtDatos_6 = New System.Windows.Forms.TextBox()
        Me.lblRotulo_7b = New System.Windows.Forms.Label()
        Me.lblRotulo_7a = New System.Windows.Forms.Label()
        Me.lblRotulo_7 = New System.Windows.Forms.Label()
        Me.txtDatos_1 = New System.Windows.Forms.TextBox()
        Me.cmbDatos_3 = New System.Windows.Forms.ComboBox()
        Me.cmbDatos_2 = New System.Windows.Forms.ComboBox()
        Me.cmbDatos_1 = New System.Windows.Forms.ComboBox()
        Me.lblRotulo_9 = New System.Windows.Forms.Label()
        Me.txtDatos_12 = New System.Windows.Forms.TextBox()
        Me.txtDatos_0 = New System.Windows.Forms.TextBox()
        Me.panFecha = New System.Windows.Forms.Panel()
        Me.txtDatos_22 = New System.Windows.Forms.TextBox()
        Me.txtDatos_21 = New System.Windows.Forms.TextBox()
        Me.txtDatos_20 = New System.Windows.Forms.TextBox()
        Me.lblRotulo_4 = New System.Windows.Forms.Label()
        Me.lblRotulo_1 = New System.Windows.Forms.Label()
        Me.lblRotulo_3 = New System.Windows.Forms.Label()
        Me.lblRotulo_2 = New System.Windows.Forms.Label()
        Me.lblRotulo_5 = New System.Windows.Forms.Label()
        Me.lblUnis_6 = New System.Windows.Forms.Label()
        Me.lblRotulo_10 = New System.Windows.Forms.Label()
        Me.lblRotulo_6 = New System.Windows.Forms.Label()
        Me.grpTabla = New System.Windows.Forms.GroupBox()
        Me.panTabla = New System.Windows.Forms.Panel()
        Me.DataGridView_1 = New System.Windows.Forms.DataGridView()
        Me.panBotones = New System.Windows.Forms.Panel()
        Me.ToolStrip1 = New System.Windows.Forms.ToolStrip()
        Me.cmdBoton_11 = New System.Windows.Forms.ToolStripButton()
        Me.cmdBoton_12 = New System.Windows.Forms.ToolStripButton()
        Me.cmdBoton_14 = New System.Windows.Forms.ToolStripButton()
        Me.ToolStripSeparator7 = New System.Windows.Forms.ToolStripSeparator()
        Me.cmdBoton_21 = New System.Windows.Forms.ToolStripButton()
        Me.panTitulo = New System.Windows.Forms.Panel()
        Me.lblIndice_3 = New System.Windows.Forms.Label()
        Me.lblIndice_2 = New System.Windows.Forms.Label()
        Me.lblIndice_1 = New System.Windows.Forms.Label()
        Me.panBordeI = New System.Windows.Forms.Panel()
        Me.grpDatos.SuspendLayout()
        Me.GroupBox4.SuspendLayout()
        Me.Panel2.SuspendLayout()
        Me.Panel1.SuspendLayout()
        Me.panFecha.SuspendLayout()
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
        Me.grpDatos.Controls.Add(Me.txtDatos_10)
        Me.grpDatos.Controls.Add(Me.GroupBox4)
        Me.grpDatos.Controls.Add(Me.chkDatos_1)
        Me.grpDatos.Controls.Add(Me.chkDatos_2)
        Me.grpDatos.Controls.Add(Me.Panel2)
        Me.grpDatos.Controls.Add(Me.lblRotulo_8)
        Me.grpDatos.Controls.Add(Me.Panel1)
        Me.grpDatos.Controls.Add(Me.lblRotulo_7)
        Me.grpDatos.Controls.Add(Me.txtDatos_1)
        Me.grpDatos.Controls.Add(Me.cmbDatos_3)
        Me.grpDatos.Controls.Add(Me.cmbDatos_2)
        Me.grpDatos.Controls.Add(Me.cmbDatos_1)
        Me.grpDatos.Controls.Add(Me.lblRotulo_9)
        Me.grpDatos.Controls.Add(Me.txtDatos_12)
        Me.grpDatos.Controls.Add(Me.txtDatos_0)
        Me.grpDatos.Controls.Add(Me.panFecha)
        Me.grpDatos.Controls.Add(Me.lblRotulo_4)
        Me.grpDatos.Controls.Add(Me.lblRotulo_1)
        Me.grpDatos.Controls.Add(Me.lblRotulo_3)
        Me.grpDatos.Controls.Add(Me.lblRotulo_2)
        Me.grpDatos.Controls.Add(Me.lblRotulo_5)
        Me.grpDatos.Controls.Add(Me.lblUnis_6)
        Me.grpDatos.Controls.Add(Me.lblRotulo_10)
        Me.grpDatos.Controls.Add(Me.lblRotulo_6)
        Me.grpDatos.ForeColor = System.Drawing.Color.Blue
        resources.ApplyResources(Me.grpDatos, "grpDatos")
        Me.grpDatos.Name = "grpDatos"
        Me.grpDatos.TabStop = False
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
        'GroupBox4
        '
        Me.GroupBox4.BackColor = System.Drawing.Color.Transparent
        Me.GroupBox4.Controls.Add(Me.txtDatos_5)
        Me.GroupBox4.Controls.Add(Me.Label9)
        Me.GroupBox4.Controls.Add(Me.lblGeogra)
        Me.GroupBox4.Controls.Add(Me.txtDatos_4)
        Me.GroupBox4.Controls.Add(Me.Label10)
        Me.GroupBox4.Controls.Add(Me.txtDatos_3)
        Me.GroupBox4.Controls.Add(Me.Label11)
        Me.GroupBox4.Controls.Add(Me.txtDatos_2)
        Me.GroupBox4.Controls.Add(Me.Label12)
        Me.GroupBox4.Controls.Add(Me.Label13)
        resources.ApplyResources(Me.GroupBox4, "GroupBox4")
        Me.GroupBox4.Name = "GroupBox4"
        Me.GroupBox4.TabStop = False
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
        'Label9
        '
        resources.ApplyResources(Me.Label9, "Label9")
        Me.Label9.BackColor = System.Drawing.Color.Transparent
        Me.Label9.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label9.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label9.Name = "Label9"
        '
        'lblGeogra
        '
        Me.lblGeogra.BackColor = System.Drawing.SystemColors.Window
        resources.ApplyResources(Me.lblGeogra, "lblGeogra")
        Me.lblGeogra.Name = "lblGeogra"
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
        'Label10
        '
        resources.ApplyResources(Me.Label10, "Label10")
        Me.Label10.BackColor = System.Drawing.Color.Transparent
        Me.Label10.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label10.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label10.Name = "Label10"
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
        'Label11
        '
        resources.ApplyResources(Me.Label11, "Label11")
        Me.Label11.BackColor = System.Drawing.Color.Transparent
        Me.Label11.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label11.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label11.Name = "Label11"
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
        'Label12
        '
        resources.ApplyResources(Me.Label12, "Label12")
        Me.Label12.BackColor = System.Drawing.Color.Transparent
        Me.Label12.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label12.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label12.Name = "Label12"
        '
        'Label13
        '
        resources.ApplyResources(Me.Label13, "Label13")
        Me.Label13.BackColor = System.Drawing.Color.Transparent
        Me.Label13.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label13.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label13.Name = "Label13"
        '
        'chkDatos_1
        '
        resources.ApplyResources(Me.chkDatos_1, "chkDatos_1")
        Me.chkDatos_1.BackColor = System.Drawing.Color.Transparent
        Me.chkDatos_1.Name = "chkDatos_1"
        Me.chkDatos_1.UseVisualStyleBackColor = False
        '
        'chkDatos_2
        '
        resources.ApplyResources(Me.chkDatos_2, "chkDatos_2")
        Me.chkDatos_2.BackColor = System.Drawing.Color.Transparent
        Me.chkDatos_2.Name = "chkDatos_2"
        Me.chkDatos_2.UseVisualStyleBackColor = False
        '
        'Panel2
        '
        Me.Panel2.Controls.Add(Me.txtDatos_9)
        Me.Panel2.Controls.Add(Me.txtDatos_8)
        Me.Panel2.Controls.Add(Me.lblRotulo_8b)
        Me.Panel2.Controls.Add(Me.lblRotulo_8a)
        resources.ApplyResources(Me.Panel2, "Panel2")
        Me.Panel2.Name = "Panel2"
        '
        'txtDatos_9
        '
        Me.txtDatos_9.AcceptsReturn = True
        Me.txtDatos_9.BackColor = System.Drawing.SystemColors.Window
        Me.txtDatos_9.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.txtDatos_9.ForeColor = System.Drawing.SystemColors.WindowText
        resources.ApplyResources(Me.txtDatos_9, "txtDatos_9")
        Me.txtDatos_9.Name = "txtDatos_9"
        '
        'txtDatos_8
        '
        Me.txtDatos_8.AcceptsReturn = True
        Me.txtDatos_8.BackColor = System.Drawing.SystemColors.Window
        Me.txtDatos_8.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.txtDatos_8.ForeColor = System.Drawing.SystemColors.WindowText
        resources.ApplyResources(Me.txtDatos_8, "txtDatos_8")
        Me.txtDatos_8.Name = "txtDatos_8"
        '
        'lblRotulo_8b
        '
        resources.ApplyResources(Me.lblRotulo_8b, "lblRotulo_8b")
        Me.lblRotulo_8b.BackColor = System.Drawing.Color.Transparent
        Me.lblRotulo_8b.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblRotulo_8b.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblRotulo_8b.Name = "lblRotulo_8b"
        '
        'lblRotulo_8a
        '
        resources.ApplyResources(Me.lblRotulo_8a, "lblRotulo_8a")
        Me.lblRotulo_8a.BackColor = System.Drawing.Color.Transparent
        Me.lblRotulo_8a.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblRotulo_8a.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblRotulo_8a.Name = "lblRotulo_8a"
        '
        'lblRotulo_8
        '
        resources.ApplyResources(Me.lblRotulo_8, "lblRotulo_8")
        Me.lblRotulo_8.BackColor = System.Drawing.Color.Transparent
        Me.lblRotulo_8.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblRotulo_8.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblRotulo_8.Name = "lblRotulo_8"
        '
        'Panel1
        '
        Me.Panel1.Controls.Add(Me.txtDatos_7)
        Me.Panel1.Controls.Add(Me.txtDatos_6)
        Me.Panel1.Controls.Add(Me.lblRotulo_7b)
        Me.Panel1.Controls.Add(Me.lblRotulo_7a)
        resources.ApplyResources(Me.Panel1, "Panel1")
        Me.Panel1.Name = "Panel1"
        '
        'txtDatos_7
        '
        Me.txtDatos_7.AcceptsReturn = True
        Me.txtDatos_7.BackColor = System.Drawing.SystemColors.Window
        Me.txtDatos_7.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.txtDatos_7.ForeColor = System.Drawing.SystemColors.WindowText
        resources.ApplyResources(Me.txtDatos_7, "txtDatos_7")
        Me.txtDatos_7.Name = "txtDatos_7"
        '
        'txtDatos_6
        '
        Me.txtDatos_6.AcceptsReturn = True
        Me.txtDatos_6.BackColor = System.Drawing.SystemColors.Window
        Me.txtDatos_6.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.txtDatos_6.ForeColor = System.Drawing.SystemColors.WindowText
        resources.ApplyResources(Me.txtDatos_6, "txtDatos_6")
        Me.txtDatos_6.Name = "txtDatos_6"
        '
        'lblRotulo_7b
        '
        resources.ApplyResources(Me.lblRotulo_7b, "lblRotulo_7b")
        Me.lblRotulo_7b.BackColor = System.Drawing.Color.Transparent
        Me.lblRotulo_7b.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblRotulo_7b.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblRotulo_7b.Name = "lblRotulo_7b"
        '
        'lblRotulo_7a
        '
        resources.ApplyResources(Me.lblRotulo_7a, "lblRotulo_7a")
        Me.lblRotulo_7a.BackColor = System.Drawing.Color.Transparent
        Me.lblRotulo_7a.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblRotulo_7a.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblRotulo_7a.Name = "lblRotulo_7a"
        '
        'lblRotulo_7
        '
        resources.ApplyResources(Me.lblRotulo_7, "lblRotulo_7")
        Me.lblRotulo_7.BackColor = System.Drawing.Color.Transparent
        Me.lblRotulo_7.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblRotulo_7.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblRotulo_7.Name = "lblRotulo_7"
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
        'cmbDatos_3
        '
        Me.cmbDatos_3.FormattingEnabled = True
        resources.ApplyResources(Me.cmbDatos_3, "cmbDatos_3")
        Me.cmbDatos_3.Name = "cmbDatos_3"
        '
        'cmbDatos_2
        '
        Me.cmbDatos_2.FormattingEnabled = True
        resources.ApplyResources(Me.cmbDatos_2, "cmbDatos_2")
        Me.cmbDatos_2.Name = "cmbDatos_2"
        '
        'cmbDatos_1
        '
        Me.cmbDatos_1.FormattingEnabled = True
        resources.ApplyResources(Me.cmbDatos_1, "cmbDatos_1")
        Me.cmbDatos_1.Name = "cmbDatos_1"
        '
        'lblRotulo_9
        '
        Me.lblRotulo_9.BackColor = System.Drawing.Color.Transparent
        Me.lblRotulo_9.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblRotulo_9.ForeColor = System.Drawing.SystemColors.ControlText
        resources.ApplyResources(Me.lblRotulo_9, "lblRotulo_9")
        Me.lblRotulo_9.Name = "lblRotulo_9"
        '
        'txtDatos_12
        '
        Me.txtDatos_12.AcceptsReturn = True
        Me.txtDatos_12.BackColor = System.Drawing.SystemColors.Window
        Me.txtDatos_12.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.txtDatos_12.ForeColor = System.Drawing.SystemColors.WindowText
        resources.ApplyResources(Me.txtDatos_12, "txtDatos_12")
        Me.txtDatos_12.Name = "txtDatos_12"
        '
        'txtDatos_0
        '
        Me.txtDatos_0.AcceptsReturn = True
        Me.txtDatos_0.BackColor = System.Drawing.SystemColors.Window
        Me.txtDatos_0.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.txtDatos_0.ForeColor = System.Drawing.SystemColors.WindowText
        resources.ApplyResources(Me.txtDatos_0, "txtDatos_0")
        Me.txtDatos_0.Name = "txtDatos_0"
        '
        'panFecha
        '
        Me.panFecha.Controls.Add(Me.txtDatos_22)
        Me.panFecha.Controls.Add(Me.txtDatos_21)
        Me.panFecha.Controls.Add(Me.txtDatos_20)
        resources.ApplyResources(Me.panFecha, "panFecha")
        Me.panFecha.Name = "panFecha"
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
        'txtDatos_21
        '
        Me.txtDatos_21.AcceptsReturn = True
        Me.txtDatos_21.BackColor = System.Drawing.SystemColors.Window
        Me.txtDatos_21.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.txtDatos_21.ForeColor = System.Drawing.SystemColors.WindowText
        resources.ApplyResources(Me.txtDatos_21, "txtDatos_21")
        Me.txtDatos_21.Name = "txtDatos_21"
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
        'lblRotulo_4
        '
        resources.ApplyResources(Me.lblRotulo_4, "lblRotulo_4")
        Me.lblRotulo_4.BackColor = System.Drawing.Color.Transparent
        Me.lblRotulo_4.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblRotulo_4.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblRotulo_4.Name = "lblRotulo_4"
        '
        'lblRotulo_1
        '
        resources.ApplyResources(Me.lblRotulo_1, "lblRotulo_1")
        Me.lblRotulo_1.Name = "lblRotulo_1"
        '
        'lblRotulo_3
        '
        resources.ApplyResources(Me.lblRotulo_3, "lblRotulo_3")
        Me.lblRotulo_3.BackColor = System.Drawing.Color.Transparent
        Me.lblRotulo_3.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblRotulo_3.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblRotulo_3.Name = "lblRotulo_3"
        '
        'lblRotulo_2
        '
        resources.ApplyResources(Me.lblRotulo_2, "lblRotulo_2")
        Me.lblRotulo_2.BackColor = System.Drawing.Color.Transparent
        Me.lblRotulo_2.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblRotulo_2.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblRotulo_2.Name = "lblRotulo_2"
        '
        'lblRotulo_5
        '
        resources.ApplyResources(Me.lblRotulo_5, "lblRotulo_5")
        Me.lblRotulo_5.BackColor = System.Drawing.Color.Transparent
        Me.lblRotulo_5.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblRotulo_5.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblRotulo_5.Name = "lblRotulo_5"
        '
        'lblUnis_6
        '
        resources.ApplyResources(Me.lblUnis_6, "lblUnis_6")
        Me.lblUnis_6.BackColor = System.Drawing.Color.Transparent
        Me.lblUnis_6.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblUnis_6.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblUnis_6.Name = "lblUnis_6"
        '
        'lblRotulo_10
        '
        resources.ApplyResources(Me.lblRotulo_10, "lblRotulo_10")
        Me.lblRotulo_10.BackColor = System.Drawing.Color.Transparent
        Me.lblRotulo_10.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblRotulo_10.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblRotulo_10.Name = "lblRotulo_10"
        '
        'lblRotulo_6
        '
        resources.ApplyResources(Me.lblRotulo_6, "lblRotulo_6")
        Me.lblRotulo_6.BackColor = System.Drawing.Color.Transparent
        Me.lblRotulo_6.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblRotulo_6.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblRotulo_6.Name = "lblRotulo_6"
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
        Me.panTitulo.Controls.Add(Me.lblIndice_3)
        Me.panTitulo.Controls.Add(Me.lblIndice_2)
        Me.panTitulo.Controls.Add(Me.lblIndice_1)
        resources.ApplyResources(Me.panTitulo, "panTitulo")
        Me.panTitulo.Name = "panTitulo"
        '
        'lblIndice_3
        '
        resources.ApplyResources(Me.lblIndice_3, "lblIndice_3")
        Me.lblIndice_3.BackColor = System.Drawing.Color.Transparent
        Me.lblIndice_3.ForeColor = System.Drawing.Color.Blue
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
        'frmDatosPozo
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
        Me.Gradiente = funGDI.funRelleno.tipoGradiente.Vertical
        Me.MaximizeBox = False
        Me.Name = "frmDatosPozo"
        Me.grpDatos.ResumeLayout(False)
        Me.grpDatos.PerformLayout()
        Me.GroupBox4.ResumeLayout(False)
        Me.GroupBox4.PerformLayout()
        Me.Panel2.ResumeLayout(False)
        Me.Panel2.PerformLayout()
        Me.Panel1.ResumeLayout(False)
        Me.Panel1.PerformLayout()
        Me.panFecha.ResumeLayout(False)
        Me.panFecha.PerformLayout()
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
    Public WithEvents lblRotulo_4 As System.Windows.Forms.Label
    Friend WithEvents lblRotulo_1 As System.Windows.Forms.Label
    Friend WithEvents panFecha As System.Windows.Forms.Panel
    Public WithEvents txtDatos_22 As System.Windows.Forms.TextBox
    Public WithEvents txtDatos_21 As System.Windows.Forms.TextBox
    Public WithEvents txtDatos_20 As System.Windows.Forms.TextBox
    Public WithEvents txtDatos_0 As System.Windows.Forms.TextBox
    Public WithEvents lblRotulo_3 As System.Windows.Forms.Label
    Public WithEvents lblRotulo_2 As System.Windows.Forms.Label
    Public WithEvents lblRotulo_9 As System.Windows.Forms.Label
    Public WithEvents txtDatos_12 As System.Windows.Forms.TextBox
    Friend WithEvents cmbDatos_2 As System.Windows.Forms.ComboBox
    Friend WithEvents cmbDatos_1 As System.Windows.Forms.ComboBox
    Friend WithEvents cmbDatos_3 As System.Windows.Forms.ComboBox
    Public WithEvents lblRotulo_5 As System.Windows.Forms.Label
    Public WithEvents txtDatos_1 As System.Windows.Forms.TextBox
    Public WithEvents lblRotulo_6 As System.Windows.Forms.Label
    Friend WithEvents chkDatos_1 As System.Windows.Forms.CheckBox
    Friend WithEvents chkDatos_2 As System.Windows.Forms.CheckBox
    Friend WithEvents Panel2 As System.Windows.Forms.Panel
    Public WithEvents txtDatos_9 As System.Windows.Forms.TextBox
    Public WithEvents txtDatos_8 As System.Windows.Forms.TextBox
    Public WithEvents lblRotulo_8b As System.Windows.Forms.Label
    Public WithEvents lblRotulo_8a As System.Windows.Forms.Label
    Public WithEvents lblRotulo_8 As System.Windows.Forms.Label
    Friend WithEvents Panel1 As System.Windows.Forms.Panel
    Public WithEvents txtDatos_7 As System.Windows.Forms.TextBox
    Public WithEvents txtDatos_6 As System.Windows.Forms.TextBox
    Public WithEvents lblRotulo_7b As System.Windows.Forms.Label
    Public WithEvents lblRotulo_7a As System.Windows.Forms.Label
    Public WithEvents lblRotulo_7 As System.Windows.Forms.Label
    Friend WithEvents GroupBox4 As System.Windows.Forms.GroupBox
    Public WithEvents txtDatos_5 As System.Windows.Forms.TextBox
    Public WithEvents Label9 As System.Windows.Forms.Label
    Friend WithEvents lblGeogra As System.Windows.Forms.Label
    Public WithEvents txtDatos_4 As System.Windows.Forms.TextBox
    Public WithEvents Label10 As System.Windows.Forms.Label
    Public WithEvents txtDatos_3 As System.Windows.Forms.TextBox
    Public WithEvents Label11 As System.Windows.Forms.Label
    Public WithEvents txtDatos_2 As System.Windows.Forms.TextBox
    Public WithEvents Label12 As System.Windows.Forms.Label
    Public WithEvents Label13 As System.Windows.Forms.Label
    Public WithEvents lblUnis_6 As System.Windows.Forms.Label
    Public WithEvents txtDatos_10 As System.Windows.Forms.TextBox
    Public WithEvents lblRotulo_10 As System.Windows.Forms.Label
    Friend WithEvents panTitulo As System.Windows.Forms.Panel
    Friend WithEvents lblIndice_1 As System.Windows.Forms.Label
    Friend WithEvents lblIndice_2 As System.Windows.Forms.Label
    Friend WithEvents lblIndice_3 As System.Windows.Forms.Label
    Friend WithEvents panBordeI As System.Windows.Forms.Panel

End Class
