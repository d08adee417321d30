<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmProCapa
    Inherits braraZo.ctlFormRelleno

    'Form reemplaza a Dispose para limpiar la lista de componentes.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub

    'Requerido por el Diseñador de Windows Forms
    Private components As System.ComponentModel.IContainer

    'NOTA: el Diseñador de Windows Forms necesita el siguiente procedimiento
    'Se puede modificar usando el Diseñador de Windows Forms.  
    'No lo modifique con el editor de código.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmProCapa))
        Me.picAceptar = New System.Windows.Forms.Panel()
        Me.bbb = New System.Windows.Forms.Button()
        Me.BAceptar_0 = New System.Windows.Forms.Button()
        Me.BAceptar_1 = New System.Windows.Forms.Button()
        Me.Label8 = New System.Windows.Forms.Label()
        Me.CtlPanelRelleno1 = New braraZo.ctlPanelRelleno()
        Me.Label7 = New System.Windows.Forms.Label()
        Me.ComboBox1 = New System.Windows.Forms.ComboBox()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.DataGridView_1 = New System.Windows.Forms.DataGridView()
        Me.optDatos_1 = New System.Windows.Forms.RadioButton()
        Me.optDatos_0 = New System.Windows.Forms.RadioButton()
        Me.ComboBox2 = New System.Windows.Forms.ComboBox()
        Me.panReLeyenda = New braraZo.ctlPanelRelleno()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.btnHerramienta = New braraZo.ctlBotonBouncingHover()
        Me.Label9 = New System.Windows.Forms.Label()
        Me.rchText = New System.Windows.Forms.RichTextBox()
        Me.txtDatos_4 = New System.Windows.Forms.TextBox()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.txtDatos_3 = New System.Windows.Forms.TextBox()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.txtDatos_2 = New System.Windows.Forms.TextBox()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.txtDatos_1 = New System.Windows.Forms.TextBox()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.txtDatos_0 = New System.Windows.Forms.TextBox()
        Me.lblRotulo_0 = New System.Windows.Forms.Label()
        Me.GroupBox1 = New System.Windows.Forms.GroupBox()
        Me.txtRed = New System.Windows.Forms.TextBox()
        Me.txtAlfa = New System.Windows.Forms.TextBox()
        Me.Label11 = New System.Windows.Forms.Label()
        Me.tbarAlfa = New System.Windows.Forms.TrackBar()
        Me.Label12 = New System.Windows.Forms.Label()
        Me.tbarRed = New System.Windows.Forms.TrackBar()
        Me.GroupBox2 = New System.Windows.Forms.GroupBox()
        Me.chkAlfa = New System.Windows.Forms.CheckBox()
        Me.GroupBox3 = New System.Windows.Forms.GroupBox()
        Me.optTipoDat_4 = New System.Windows.Forms.RadioButton()
        Me.optTipoDat_3 = New System.Windows.Forms.RadioButton()
        Me.optTipoDat_2 = New System.Windows.Forms.RadioButton()
        Me.optTipoDat_1 = New System.Windows.Forms.RadioButton()
        Me.txtDespla = New System.Windows.Forms.TextBox()
        Me.Label10 = New System.Windows.Forms.Label()
        Me.tbarDespla = New System.Windows.Forms.TrackBar()
        Me.GroupBox4 = New System.Windows.Forms.GroupBox()
        Me.txtDatos_5 = New System.Windows.Forms.TextBox()
        Me.Label14 = New System.Windows.Forms.Label()
        Me.Button3 = New System.Windows.Forms.Button()
        Me.cmdBuscar_0 = New System.Windows.Forms.Button()
        Me.Label13 = New System.Windows.Forms.Label()
        Me.lblFuente = New System.Windows.Forms.Label()
        Me.CheckBox1 = New System.Windows.Forms.CheckBox()
        Me.GroupBox_5 = New System.Windows.Forms.GroupBox()
        Me.lblRotulo_02 = New System.Windows.Forms.Label()
        Me.txtDatos_15 = New System.Windows.Forms.TextBox()
        Me.txtDatos_12 = New System.Windows.Forms.TextBox()
        Me.lblRotulo_01 = New System.Windows.Forms.Label()
        Me.txtDatos_14 = New System.Windows.Forms.TextBox()
        Me.lblRotulo_12 = New System.Windows.Forms.Label()
        Me.txtDatos_11 = New System.Windows.Forms.TextBox()
        Me.lblRotulo_11 = New System.Windows.Forms.Label()
        Me.lblNumEles = New System.Windows.Forms.Label()
        Me.grpMarco = New System.Windows.Forms.GroupBox()
        Me.lblMarco_22 = New System.Windows.Forms.Label()
        Me.lblMarco_21 = New System.Windows.Forms.Label()
        Me.lblMarco_12 = New System.Windows.Forms.Label()
        Me.lblMarco_11 = New System.Windows.Forms.Label()
        Me.Label15 = New System.Windows.Forms.Label()
        Me.Label16 = New System.Windows.Forms.Label()
        Me.Label17 = New System.Windows.Forms.Label()
        Me.Label18 = New System.Windows.Forms.Label()
        Me.lblHuso = New System.Windows.Forms.Label()
        Me.picAceptar.SuspendLayout()
        Me.CtlPanelRelleno1.SuspendLayout()
        CType(Me.DataGridView_1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.panReLeyenda.SuspendLayout()
        Me.GroupBox1.SuspendLayout()
        CType(Me.tbarAlfa, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.tbarRed, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.GroupBox2.SuspendLayout()
        Me.GroupBox3.SuspendLayout()
        CType(Me.tbarDespla, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.GroupBox4.SuspendLayout()
        Me.GroupBox_5.SuspendLayout()
        Me.grpMarco.SuspendLayout()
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
        resources.ApplyResources(Me.picAceptar, "picAceptar")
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
        'Label8
        '
        Me.Label8.BackColor = System.Drawing.Color.Transparent
        resources.ApplyResources(Me.Label8, "Label8")
        Me.Label8.Name = "Label8"
        '
        'CtlPanelRelleno1
        '
        Me.CtlPanelRelleno1.BackColor = System.Drawing.Color.Transparent
        Me.CtlPanelRelleno1.BackColor1 = System.Drawing.Color.Transparent
        Me.CtlPanelRelleno1.BackColor2 = System.Drawing.Color.Gainsboro
        Me.CtlPanelRelleno1.Controls.Add(Me.lblNumEles)
        Me.CtlPanelRelleno1.Controls.Add(Me.Label7)
        Me.CtlPanelRelleno1.Controls.Add(Me.ComboBox1)
        Me.CtlPanelRelleno1.Controls.Add(Me.Label2)
        Me.CtlPanelRelleno1.Controls.Add(Me.DataGridView_1)
        Me.CtlPanelRelleno1.Controls.Add(Me.optDatos_1)
        Me.CtlPanelRelleno1.Controls.Add(Me.optDatos_0)
        Me.CtlPanelRelleno1.DegradadoCentral = True
        Me.CtlPanelRelleno1.Gradiente = funGDI.funRelleno.tipoGradiente.Ninguno
        resources.ApplyResources(Me.CtlPanelRelleno1, "CtlPanelRelleno1")
        Me.CtlPanelRelleno1.Name = "CtlPanelRelleno1"
        '
        'Label7
        '
        resources.ApplyResources(Me.Label7, "Label7")
        Me.Label7.BackColor = System.Drawing.Color.Transparent
        Me.Label7.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label7.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label7.Name = "Label7"
        '
        'ComboBox1
        '
        Me.ComboBox1.FormattingEnabled = True
        resources.ApplyResources(Me.ComboBox1, "ComboBox1")
        Me.ComboBox1.Name = "ComboBox1"
        '
        'Label2
        '
        resources.ApplyResources(Me.Label2, "Label2")
        Me.Label2.BackColor = System.Drawing.Color.Transparent
        Me.Label2.ForeColor = System.Drawing.Color.Maroon
        Me.Label2.Name = "Label2"
        '
        'DataGridView_1
        '
        Me.DataGridView_1.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        resources.ApplyResources(Me.DataGridView_1, "DataGridView_1")
        Me.DataGridView_1.Name = "DataGridView_1"
        '
        'optDatos_1
        '
        resources.ApplyResources(Me.optDatos_1, "optDatos_1")
        Me.optDatos_1.BackColor = System.Drawing.Color.Transparent
        Me.optDatos_1.Name = "optDatos_1"
        Me.optDatos_1.TabStop = True
        Me.optDatos_1.UseVisualStyleBackColor = False
        '
        'optDatos_0
        '
        resources.ApplyResources(Me.optDatos_0, "optDatos_0")
        Me.optDatos_0.BackColor = System.Drawing.Color.Transparent
        Me.optDatos_0.Name = "optDatos_0"
        Me.optDatos_0.TabStop = True
        Me.optDatos_0.UseVisualStyleBackColor = False
        '
        'ComboBox2
        '
        Me.ComboBox2.FormattingEnabled = True
        resources.ApplyResources(Me.ComboBox2, "ComboBox2")
        Me.ComboBox2.Name = "ComboBox2"
        '
        'panReLeyenda
        '
        Me.panReLeyenda.BackColor = System.Drawing.Color.Transparent
        Me.panReLeyenda.BackColor1 = System.Drawing.Color.Transparent
        Me.panReLeyenda.BackColor2 = System.Drawing.Color.Gainsboro
        Me.panReLeyenda.Controls.Add(Me.grpMarco)
        Me.panReLeyenda.Controls.Add(Me.Label1)
        Me.panReLeyenda.Controls.Add(Me.btnHerramienta)
        Me.panReLeyenda.Controls.Add(Me.Label9)
        Me.panReLeyenda.Controls.Add(Me.rchText)
        Me.panReLeyenda.Controls.Add(Me.txtDatos_4)
        Me.panReLeyenda.Controls.Add(Me.Label6)
        Me.panReLeyenda.Controls.Add(Me.txtDatos_3)
        Me.panReLeyenda.Controls.Add(Me.Label5)
        Me.panReLeyenda.Controls.Add(Me.txtDatos_2)
        Me.panReLeyenda.Controls.Add(Me.Label4)
        Me.panReLeyenda.Controls.Add(Me.txtDatos_1)
        Me.panReLeyenda.Controls.Add(Me.Label3)
        Me.panReLeyenda.Controls.Add(Me.txtDatos_0)
        Me.panReLeyenda.Controls.Add(Me.lblRotulo_0)
        Me.panReLeyenda.DegradadoCentral = True
        Me.panReLeyenda.Gradiente = funGDI.funRelleno.tipoGradiente.Ninguno
        resources.ApplyResources(Me.panReLeyenda, "panReLeyenda")
        Me.panReLeyenda.Name = "panReLeyenda"
        '
        'Label1
        '
        resources.ApplyResources(Me.Label1, "Label1")
        Me.Label1.BackColor = System.Drawing.Color.Transparent
        Me.Label1.ForeColor = System.Drawing.Color.Maroon
        Me.Label1.Name = "Label1"
        '
        'btnHerramienta
        '
        Me.btnHerramienta.AlternativeGroup = Nothing
        resources.ApplyResources(Me.btnHerramienta, "btnHerramienta")
        Me.btnHerramienta.BackColor1 = System.Drawing.SystemColors.Info
        Me.btnHerramienta.BackColor2 = System.Drawing.SystemColors.Control
        Me.btnHerramienta.BorderHover = True
        Me.btnHerramienta.BorderHoverColor = System.Drawing.SystemColors.Highlight
        Me.btnHerramienta.BorderNormalColor = System.Drawing.SystemColors.ControlDark
        Me.btnHerramienta.ButtonType = braraZo.ctlBotonBouncingHover.BouncingHoverButtonType.Check
        Me.btnHerramienta.ClickColor1 = System.Drawing.SystemColors.Highlight
        Me.btnHerramienta.ClickColor2 = System.Drawing.SystemColors.Window
        Me.btnHerramienta.FlatStyle = braraZo.ctlBotonBouncingHover.FltStyle.Standard
        Me.btnHerramienta.HoverColor1 = System.Drawing.SystemColors.Window
        Me.btnHerramienta.HoverColor2 = System.Drawing.SystemColors.Highlight
        Me.btnHerramienta.HoverForeColor = System.Drawing.SystemColors.ControlText
        Me.btnHerramienta.Name = "btnHerramienta"
        Me.btnHerramienta.Relleno = funGDI.funRelleno.tipoGradiente.DesdeCentro
        Me.btnHerramienta.SelectedColor1 = System.Drawing.Color.Khaki
        Me.btnHerramienta.SelectedColor2 = System.Drawing.Color.DarkGoldenrod
        Me.btnHerramienta.SelectedForeColor = System.Drawing.SystemColors.ControlText
        Me.btnHerramienta.SelectedHoverColor1 = System.Drawing.Color.DarkGoldenrod
        Me.btnHerramienta.SelectedHoverColor2 = System.Drawing.Color.Khaki
        Me.btnHerramienta.SelectedText = Nothing
        Me.btnHerramienta.UseVisualStyleBackColor = True
        '
        'Label9
        '
        resources.ApplyResources(Me.Label9, "Label9")
        Me.Label9.BackColor = System.Drawing.Color.Transparent
        Me.Label9.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label9.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label9.Name = "Label9"
        '
        'rchText
        '
        resources.ApplyResources(Me.rchText, "rchText")
        Me.rchText.Name = "rchText"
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
        'Label6
        '
        resources.ApplyResources(Me.Label6, "Label6")
        Me.Label6.BackColor = System.Drawing.Color.Transparent
        Me.Label6.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label6.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label6.Name = "Label6"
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
        'Label5
        '
        resources.ApplyResources(Me.Label5, "Label5")
        Me.Label5.BackColor = System.Drawing.Color.Transparent
        Me.Label5.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label5.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label5.Name = "Label5"
        '
        'txtDatos_2
        '
        Me.txtDatos_2.AcceptsReturn = True
        Me.txtDatos_2.BackColor = System.Drawing.SystemColors.Window
        Me.txtDatos_2.Cursor = System.Windows.Forms.Cursors.IBeam
        resources.ApplyResources(Me.txtDatos_2, "txtDatos_2")
        Me.txtDatos_2.ForeColor = System.Drawing.SystemColors.WindowText
        Me.txtDatos_2.Name = "txtDatos_2"
        '
        'Label4
        '
        resources.ApplyResources(Me.Label4, "Label4")
        Me.Label4.BackColor = System.Drawing.Color.Transparent
        Me.Label4.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label4.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label4.Name = "Label4"
        '
        'txtDatos_1
        '
        Me.txtDatos_1.AcceptsReturn = True
        Me.txtDatos_1.BackColor = System.Drawing.SystemColors.Window
        Me.txtDatos_1.Cursor = System.Windows.Forms.Cursors.IBeam
        resources.ApplyResources(Me.txtDatos_1, "txtDatos_1")
        Me.txtDatos_1.ForeColor = System.Drawing.SystemColors.WindowText
        Me.txtDatos_1.Name = "txtDatos_1"
        '
        'Label3
        '
        resources.ApplyResources(Me.Label3, "Label3")
        Me.Label3.BackColor = System.Drawing.Color.Transparent
        Me.Label3.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label3.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label3.Name = "Label3"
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
        'lblRotulo_0
        '
        resources.ApplyResources(Me.lblRotulo_0, "lblRotulo_0")
        Me.lblRotulo_0.BackColor = System.Drawing.Color.Transparent
        Me.lblRotulo_0.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblRotulo_0.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblRotulo_0.Name = "lblRotulo_0"
        '
        'GroupBox1
        '
        Me.GroupBox1.BackColor = System.Drawing.Color.FromArgb(CType(CType(221, Byte), Integer), CType(CType(236, Byte), Integer), CType(CType(254, Byte), Integer))
        Me.GroupBox1.Controls.Add(Me.txtRed)
        Me.GroupBox1.Controls.Add(Me.txtAlfa)
        Me.GroupBox1.Controls.Add(Me.Label11)
        Me.GroupBox1.Controls.Add(Me.tbarAlfa)
        Me.GroupBox1.Controls.Add(Me.Label12)
        Me.GroupBox1.Controls.Add(Me.tbarRed)
        resources.ApplyResources(Me.GroupBox1, "GroupBox1")
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.TabStop = False
        '
        'txtRed
        '
        resources.ApplyResources(Me.txtRed, "txtRed")
        Me.txtRed.Name = "txtRed"
        '
        'txtAlfa
        '
        resources.ApplyResources(Me.txtAlfa, "txtAlfa")
        Me.txtAlfa.Name = "txtAlfa"
        '
        'Label11
        '
        resources.ApplyResources(Me.Label11, "Label11")
        Me.Label11.Name = "Label11"
        '
        'tbarAlfa
        '
        Me.tbarAlfa.BackColor = System.Drawing.Color.FromArgb(CType(CType(221, Byte), Integer), CType(CType(236, Byte), Integer), CType(CType(254, Byte), Integer))
        resources.ApplyResources(Me.tbarAlfa, "tbarAlfa")
        Me.tbarAlfa.Maximum = 100
        Me.tbarAlfa.Name = "tbarAlfa"
        Me.tbarAlfa.TickFrequency = 17
        '
        'Label12
        '
        resources.ApplyResources(Me.Label12, "Label12")
        Me.Label12.Name = "Label12"
        '
        'tbarRed
        '
        Me.tbarRed.BackColor = System.Drawing.Color.FromArgb(CType(CType(221, Byte), Integer), CType(CType(236, Byte), Integer), CType(CType(254, Byte), Integer))
        resources.ApplyResources(Me.tbarRed, "tbarRed")
        Me.tbarRed.Maximum = 100
        Me.tbarRed.Name = "tbarRed"
        Me.tbarRed.TickFrequency = 17
        '
        'GroupBox2
        '
        Me.GroupBox2.BackColor = System.Drawing.Color.FromArgb(CType(CType(221, Byte), Integer), CType(CType(236, Byte), Integer), CType(CType(254, Byte), Integer))
        Me.GroupBox2.Controls.Add(Me.chkAlfa)
        Me.GroupBox2.Controls.Add(Me.GroupBox3)
        Me.GroupBox2.Controls.Add(Me.txtDespla)
        Me.GroupBox2.Controls.Add(Me.Label10)
        Me.GroupBox2.Controls.Add(Me.tbarDespla)
        resources.ApplyResources(Me.GroupBox2, "GroupBox2")
        Me.GroupBox2.Name = "GroupBox2"
        Me.GroupBox2.TabStop = False
        '
        'chkAlfa
        '
        resources.ApplyResources(Me.chkAlfa, "chkAlfa")
        Me.chkAlfa.Name = "chkAlfa"
        Me.chkAlfa.UseVisualStyleBackColor = True
        '
        'GroupBox3
        '
        Me.GroupBox3.BackColor = System.Drawing.Color.Transparent
        Me.GroupBox3.Controls.Add(Me.optTipoDat_4)
        Me.GroupBox3.Controls.Add(Me.optTipoDat_3)
        Me.GroupBox3.Controls.Add(Me.optTipoDat_2)
        Me.GroupBox3.Controls.Add(Me.optTipoDat_1)
        resources.ApplyResources(Me.GroupBox3, "GroupBox3")
        Me.GroupBox3.Name = "GroupBox3"
        Me.GroupBox3.TabStop = False
        '
        'optTipoDat_4
        '
        resources.ApplyResources(Me.optTipoDat_4, "optTipoDat_4")
        Me.optTipoDat_4.Name = "optTipoDat_4"
        Me.optTipoDat_4.TabStop = True
        Me.optTipoDat_4.UseVisualStyleBackColor = True
        '
        'optTipoDat_3
        '
        resources.ApplyResources(Me.optTipoDat_3, "optTipoDat_3")
        Me.optTipoDat_3.Name = "optTipoDat_3"
        Me.optTipoDat_3.TabStop = True
        Me.optTipoDat_3.UseVisualStyleBackColor = True
        '
        'optTipoDat_2
        '
        resources.ApplyResources(Me.optTipoDat_2, "optTipoDat_2")
        Me.optTipoDat_2.Name = "optTipoDat_2"
        Me.optTipoDat_2.TabStop = True
        Me.optTipoDat_2.UseVisualStyleBackColor = True
        '
        'optTipoDat_1
        '
        resources.ApplyResources(Me.optTipoDat_1, "optTipoDat_1")
        Me.optTipoDat_1.Name = "optTipoDat_1"
        Me.optTipoDat_1.TabStop = True
        Me.optTipoDat_1.UseVisualStyleBackColor = True
        '
        'txtDespla
        '
        resources.ApplyResources(Me.txtDespla, "txtDespla")
        Me.txtDespla.Name = "txtDespla"
        '
        'Label10
        '
        resources.ApplyResources(Me.Label10, "Label10")
        Me.Label10.Name = "Label10"
        '
        'tbarDespla
        '
        Me.tbarDespla.BackColor = System.Drawing.Color.FromArgb(CType(CType(221, Byte), Integer), CType(CType(236, Byte), Integer), CType(CType(254, Byte), Integer))
        resources.ApplyResources(Me.tbarDespla, "tbarDespla")
        Me.tbarDespla.Maximum = 100
        Me.tbarDespla.Name = "tbarDespla"
        Me.tbarDespla.TickFrequency = 17
        '
        'GroupBox4
        '
        Me.GroupBox4.Controls.Add(Me.txtDatos_5)
        Me.GroupBox4.Controls.Add(Me.Label14)
        Me.GroupBox4.Controls.Add(Me.Button3)
        Me.GroupBox4.Controls.Add(Me.cmdBuscar_0)
        Me.GroupBox4.Controls.Add(Me.Label13)
        Me.GroupBox4.Controls.Add(Me.lblFuente)
        Me.GroupBox4.Controls.Add(Me.CheckBox1)
        Me.GroupBox4.Controls.Add(Me.ComboBox2)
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
        'Label14
        '
        resources.ApplyResources(Me.Label14, "Label14")
        Me.Label14.BackColor = System.Drawing.Color.Transparent
        Me.Label14.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label14.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label14.Name = "Label14"
        '
        'Button3
        '
        resources.ApplyResources(Me.Button3, "Button3")
        Me.Button3.Name = "Button3"
        Me.Button3.UseVisualStyleBackColor = True
        '
        'cmdBuscar_0
        '
        Me.cmdBuscar_0.BackColor = System.Drawing.Color.Transparent
        Me.cmdBuscar_0.Cursor = System.Windows.Forms.Cursors.Default
        Me.cmdBuscar_0.ForeColor = System.Drawing.SystemColors.ControlText
        resources.ApplyResources(Me.cmdBuscar_0, "cmdBuscar_0")
        Me.cmdBuscar_0.Name = "cmdBuscar_0"
        Me.cmdBuscar_0.UseVisualStyleBackColor = False
        '
        'Label13
        '
        resources.ApplyResources(Me.Label13, "Label13")
        Me.Label13.BackColor = System.Drawing.Color.Transparent
        Me.Label13.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label13.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label13.Name = "Label13"
        '
        'lblFuente
        '
        resources.ApplyResources(Me.lblFuente, "lblFuente")
        Me.lblFuente.Name = "lblFuente"
        '
        'CheckBox1
        '
        resources.ApplyResources(Me.CheckBox1, "CheckBox1")
        Me.CheckBox1.Name = "CheckBox1"
        Me.CheckBox1.UseVisualStyleBackColor = True
        '
        'GroupBox_5
        '
        Me.GroupBox_5.BackColor = System.Drawing.Color.Transparent
        Me.GroupBox_5.Controls.Add(Me.lblRotulo_02)
        Me.GroupBox_5.Controls.Add(Me.txtDatos_15)
        Me.GroupBox_5.Controls.Add(Me.txtDatos_12)
        Me.GroupBox_5.Controls.Add(Me.lblRotulo_01)
        Me.GroupBox_5.Controls.Add(Me.txtDatos_14)
        Me.GroupBox_5.Controls.Add(Me.lblRotulo_12)
        Me.GroupBox_5.Controls.Add(Me.txtDatos_11)
        Me.GroupBox_5.Controls.Add(Me.lblRotulo_11)
        resources.ApplyResources(Me.GroupBox_5, "GroupBox_5")
        Me.GroupBox_5.Name = "GroupBox_5"
        Me.GroupBox_5.TabStop = False
        '
        'lblRotulo_02
        '
        resources.ApplyResources(Me.lblRotulo_02, "lblRotulo_02")
        Me.lblRotulo_02.BackColor = System.Drawing.Color.Transparent
        Me.lblRotulo_02.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblRotulo_02.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblRotulo_02.Name = "lblRotulo_02"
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
        'txtDatos_12
        '
        Me.txtDatos_12.AcceptsReturn = True
        Me.txtDatos_12.BackColor = System.Drawing.SystemColors.Window
        Me.txtDatos_12.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.txtDatos_12.ForeColor = System.Drawing.SystemColors.WindowText
        resources.ApplyResources(Me.txtDatos_12, "txtDatos_12")
        Me.txtDatos_12.Name = "txtDatos_12"
        '
        'lblRotulo_01
        '
        resources.ApplyResources(Me.lblRotulo_01, "lblRotulo_01")
        Me.lblRotulo_01.BackColor = System.Drawing.Color.Transparent
        Me.lblRotulo_01.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblRotulo_01.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblRotulo_01.Name = "lblRotulo_01"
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
        'lblRotulo_12
        '
        resources.ApplyResources(Me.lblRotulo_12, "lblRotulo_12")
        Me.lblRotulo_12.BackColor = System.Drawing.Color.Transparent
        Me.lblRotulo_12.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblRotulo_12.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblRotulo_12.Name = "lblRotulo_12"
        '
        'txtDatos_11
        '
        Me.txtDatos_11.AcceptsReturn = True
        Me.txtDatos_11.BackColor = System.Drawing.SystemColors.Window
        Me.txtDatos_11.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.txtDatos_11.ForeColor = System.Drawing.SystemColors.WindowText
        resources.ApplyResources(Me.txtDatos_11, "txtDatos_11")
        Me.txtDatos_11.Name = "txtDatos_11"
        '
        'lblRotulo_11
        '
        resources.ApplyResources(Me.lblRotulo_11, "lblRotulo_11")
        Me.lblRotulo_11.BackColor = System.Drawing.Color.Transparent
        Me.lblRotulo_11.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblRotulo_11.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblRotulo_11.Name = "lblRotulo_11"
        '
        'lblNumEles
        '
        resources.ApplyResources(Me.lblNumEles, "lblNumEles")
        Me.lblNumEles.Name = "lblNumEles"
        '
        'grpMarco
        '
        Me.grpMarco.BackColor = System.Drawing.Color.Transparent
        Me.grpMarco.Controls.Add(Me.lblMarco_22)
        Me.grpMarco.Controls.Add(Me.lblMarco_21)
        Me.grpMarco.Controls.Add(Me.lblMarco_12)
        Me.grpMarco.Controls.Add(Me.lblMarco_11)
        Me.grpMarco.Controls.Add(Me.Label15)
        Me.grpMarco.Controls.Add(Me.Label16)
        Me.grpMarco.Controls.Add(Me.lblHuso)
        Me.grpMarco.Controls.Add(Me.Label17)
        Me.grpMarco.Controls.Add(Me.Label18)
        resources.ApplyResources(Me.grpMarco, "grpMarco")
        Me.grpMarco.Name = "grpMarco"
        Me.grpMarco.TabStop = False
        '
        'lblMarco_22
        '
        Me.lblMarco_22.BackColor = System.Drawing.Color.White
        Me.lblMarco_22.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        resources.ApplyResources(Me.lblMarco_22, "lblMarco_22")
        Me.lblMarco_22.Name = "lblMarco_22"
        '
        'lblMarco_21
        '
        Me.lblMarco_21.BackColor = System.Drawing.Color.White
        Me.lblMarco_21.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        resources.ApplyResources(Me.lblMarco_21, "lblMarco_21")
        Me.lblMarco_21.Name = "lblMarco_21"
        '
        'lblMarco_12
        '
        Me.lblMarco_12.BackColor = System.Drawing.Color.White
        Me.lblMarco_12.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        resources.ApplyResources(Me.lblMarco_12, "lblMarco_12")
        Me.lblMarco_12.Name = "lblMarco_12"
        '
        'lblMarco_11
        '
        Me.lblMarco_11.BackColor = System.Drawing.Color.White
        Me.lblMarco_11.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        resources.ApplyResources(Me.lblMarco_11, "lblMarco_11")
        Me.lblMarco_11.Name = "lblMarco_11"
        '
        'Label15
        '
        resources.ApplyResources(Me.Label15, "Label15")
        Me.Label15.ForeColor = System.Drawing.Color.Maroon
        Me.Label15.Name = "Label15"
        '
        'Label16
        '
        resources.ApplyResources(Me.Label16, "Label16")
        Me.Label16.ForeColor = System.Drawing.Color.Maroon
        Me.Label16.Name = "Label16"
        '
        'Label17
        '
        resources.ApplyResources(Me.Label17, "Label17")
        Me.Label17.Name = "Label17"
        '
        'Label18
        '
        resources.ApplyResources(Me.Label18, "Label18")
        Me.Label18.Name = "Label18"
        '
        'lblHuso
        '
        resources.ApplyResources(Me.lblHuso, "lblHuso")
        Me.lblHuso.ForeColor = System.Drawing.Color.Maroon
        Me.lblHuso.Name = "lblHuso"
        '
        'frmProCapa
        '
        resources.ApplyResources(Me, "$this")
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor1 = System.Drawing.Color.FromArgb(CType(CType(129, Byte), Integer), CType(CType(169, Byte), Integer), CType(CType(226, Byte), Integer))
        Me.BackColor2 = System.Drawing.Color.FromArgb(CType(CType(221, Byte), Integer), CType(CType(236, Byte), Integer), CType(CType(254, Byte), Integer))
        Me.Controls.Add(Me.GroupBox_5)
        Me.Controls.Add(Me.GroupBox4)
        Me.Controls.Add(Me.GroupBox2)
        Me.Controls.Add(Me.GroupBox1)
        Me.Controls.Add(Me.Label8)
        Me.Controls.Add(Me.CtlPanelRelleno1)
        Me.Controls.Add(Me.panReLeyenda)
        Me.Controls.Add(Me.picAceptar)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.Gradiente = funGDI.funRelleno.tipoGradiente.Metal1
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmProCapa"
        Me.ShowInTaskbar = False
        Me.picAceptar.ResumeLayout(False)
        Me.CtlPanelRelleno1.ResumeLayout(False)
        Me.CtlPanelRelleno1.PerformLayout()
        CType(Me.DataGridView_1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.panReLeyenda.ResumeLayout(False)
        Me.panReLeyenda.PerformLayout()
        Me.GroupBox1.ResumeLayout(False)
        Me.GroupBox1.PerformLayout()
        CType(Me.tbarAlfa, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.tbarRed, System.ComponentModel.ISupportInitialize).EndInit()
        Me.GroupBox2.ResumeLayout(False)
        Me.GroupBox2.PerformLayout()
        Me.GroupBox3.ResumeLayout(False)
        Me.GroupBox3.PerformLayout()
        CType(Me.tbarDespla, System.ComponentModel.ISupportInitialize).EndInit()
        Me.GroupBox4.ResumeLayout(False)
        Me.GroupBox4.PerformLayout()
        Me.GroupBox_5.ResumeLayout(False)
        Me.GroupBox_5.PerformLayout()
        Me.grpMarco.ResumeLayout(False)
        Me.grpMarco.PerformLayout()
        Me.ResumeLayout(False)

    End Sub
    Public WithEvents picAceptar As System.Windows.Forms.Panel
    Public WithEvents bbb As System.Windows.Forms.Button
    Public WithEvents BAceptar_0 As System.Windows.Forms.Button
    Public WithEvents BAceptar_1 As System.Windows.Forms.Button
    Friend WithEvents panReLeyenda As braraZo.ctlPanelRelleno
    Friend WithEvents CtlPanelRelleno1 As braraZo.ctlPanelRelleno
    Public WithEvents txtDatos_0 As System.Windows.Forms.TextBox
    Public WithEvents lblRotulo_0 As System.Windows.Forms.Label
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Public WithEvents txtDatos_2 As System.Windows.Forms.TextBox
    Public WithEvents Label4 As System.Windows.Forms.Label
    Public WithEvents txtDatos_1 As System.Windows.Forms.TextBox
    Public WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Public WithEvents txtDatos_3 As System.Windows.Forms.TextBox
    Public WithEvents Label5 As System.Windows.Forms.Label
    Public WithEvents txtDatos_4 As System.Windows.Forms.TextBox
    Public WithEvents Label6 As System.Windows.Forms.Label
    Public WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents ComboBox1 As System.Windows.Forms.ComboBox
    Friend WithEvents optDatos_1 As System.Windows.Forms.RadioButton
    Friend WithEvents optDatos_0 As System.Windows.Forms.RadioButton
    Friend WithEvents Label8 As System.Windows.Forms.Label
    Friend WithEvents rchText As System.Windows.Forms.RichTextBox
    Public WithEvents Label9 As System.Windows.Forms.Label
    Friend WithEvents btnHerramienta As braraZo.ctlBotonBouncingHover
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents txtRed As System.Windows.Forms.TextBox
    Friend WithEvents txtAlfa As System.Windows.Forms.TextBox
    Friend WithEvents Label11 As System.Windows.Forms.Label
    Friend WithEvents tbarAlfa As System.Windows.Forms.TrackBar
    Friend WithEvents Label12 As System.Windows.Forms.Label
    Friend WithEvents tbarRed As System.Windows.Forms.TrackBar
    Friend WithEvents GroupBox2 As System.Windows.Forms.GroupBox
    Friend WithEvents chkAlfa As System.Windows.Forms.CheckBox
    Friend WithEvents GroupBox3 As System.Windows.Forms.GroupBox
    Friend WithEvents optTipoDat_3 As System.Windows.Forms.RadioButton
    Friend WithEvents optTipoDat_2 As System.Windows.Forms.RadioButton
    Friend WithEvents optTipoDat_1 As System.Windows.Forms.RadioButton
    Friend WithEvents optTipoDat_4 As System.Windows.Forms.RadioButton
    Friend WithEvents txtDespla As System.Windows.Forms.TextBox
    Friend WithEvents Label10 As System.Windows.Forms.Label
    Friend WithEvents tbarDespla As System.Windows.Forms.TrackBar
    Friend WithEvents ComboBox2 As System.Windows.Forms.ComboBox
    Friend WithEvents GroupBox4 As System.Windows.Forms.GroupBox
    Friend WithEvents CheckBox1 As System.Windows.Forms.CheckBox
    Public WithEvents cmdBuscar_0 As System.Windows.Forms.Button
    Public WithEvents Label13 As System.Windows.Forms.Label
    Friend WithEvents lblFuente As System.Windows.Forms.Label
    Friend WithEvents Button3 As System.Windows.Forms.Button
    Friend WithEvents DataGridView_1 As System.Windows.Forms.DataGridView
    Public WithEvents txtDatos_5 As System.Windows.Forms.TextBox
    Public WithEvents Label14 As System.Windows.Forms.Label
    Friend WithEvents GroupBox_5 As System.Windows.Forms.GroupBox
    Public WithEvents lblRotulo_02 As System.Windows.Forms.Label
    Public WithEvents txtDatos_15 As System.Windows.Forms.TextBox
    Public WithEvents txtDatos_12 As System.Windows.Forms.TextBox
    Public WithEvents lblRotulo_01 As System.Windows.Forms.Label
    Public WithEvents txtDatos_14 As System.Windows.Forms.TextBox
    Public WithEvents lblRotulo_12 As System.Windows.Forms.Label
    Public WithEvents txtDatos_11 As System.Windows.Forms.TextBox
    Public WithEvents lblRotulo_11 As System.Windows.Forms.Label
    Friend WithEvents lblNumEles As System.Windows.Forms.Label
    Friend WithEvents grpMarco As System.Windows.Forms.GroupBox
    Friend WithEvents lblMarco_22 As System.Windows.Forms.Label
    Friend WithEvents lblMarco_21 As System.Windows.Forms.Label
    Friend WithEvents lblMarco_12 As System.Windows.Forms.Label
    Friend WithEvents lblMarco_11 As System.Windows.Forms.Label
    Friend WithEvents Label15 As System.Windows.Forms.Label
    Friend WithEvents Label16 As System.Windows.Forms.Label
    Friend WithEvents lblHuso As System.Windows.Forms.Label
    Friend WithEvents Label17 As System.Windows.Forms.Label
    Friend WithEvents Label18 As System.Windows.Forms.Label

End Class
