<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmOperSIG
    Inherits System.Windows.Forms.Form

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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmOperSIG))
        Me.grupo0 = New System.Windows.Forms.GroupBox()
        Me.lblSIG_6 = New System.Windows.Forms.Label()
        Me.chkSIG_6 = New braraZo.ctlBotonBouncingHover()
        Me.lblSIG_5 = New System.Windows.Forms.Label()
        Me.chkSIG_5 = New braraZo.ctlBotonBouncingHover()
        Me.lblSIG_4 = New System.Windows.Forms.Label()
        Me.chkSIG_4 = New braraZo.ctlBotonBouncingHover()
        Me.lblSIG_3 = New System.Windows.Forms.Label()
        Me.chkSIG_3 = New braraZo.ctlBotonBouncingHover()
        Me.lblSIG_2 = New System.Windows.Forms.Label()
        Me.chkSIG_2 = New braraZo.ctlBotonBouncingHover()
        Me.lblSIG_1 = New System.Windows.Forms.Label()
        Me.chkSIG_1 = New braraZo.ctlBotonBouncingHover()
        Me.btn_1 = New System.Windows.Forms.Button()
        Me.btn_2 = New System.Windows.Forms.Button()
        Me.btnCancelar = New System.Windows.Forms.Button()
        Me.grupo1_1 = New System.Windows.Forms.GroupBox()
        Me.CheckBox2 = New System.Windows.Forms.CheckBox()
        Me.CheckBox1 = New System.Windows.Forms.CheckBox()
        Me.ComboBox_2 = New System.Windows.Forms.ComboBox()
        Me.ComboBox_1 = New System.Windows.Forms.ComboBox()
        Me.txtBuscar_0 = New System.Windows.Forms.TextBox()
        Me.cmdBuscar_0 = New System.Windows.Forms.Button()
        Me.lblDatos_0 = New System.Windows.Forms.Label()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.grupo0.SuspendLayout()
        Me.grupo1_1.SuspendLayout()
        Me.SuspendLayout()
        '
        'grupo0
        '
        Me.grupo0.Controls.Add(Me.lblSIG_6)
        Me.grupo0.Controls.Add(Me.chkSIG_6)
        Me.grupo0.Controls.Add(Me.lblSIG_5)
        Me.grupo0.Controls.Add(Me.chkSIG_5)
        Me.grupo0.Controls.Add(Me.lblSIG_4)
        Me.grupo0.Controls.Add(Me.chkSIG_4)
        Me.grupo0.Controls.Add(Me.lblSIG_3)
        Me.grupo0.Controls.Add(Me.chkSIG_3)
        Me.grupo0.Controls.Add(Me.lblSIG_2)
        Me.grupo0.Controls.Add(Me.chkSIG_2)
        Me.grupo0.Controls.Add(Me.lblSIG_1)
        Me.grupo0.Controls.Add(Me.chkSIG_1)
        Me.grupo0.Location = New System.Drawing.Point(8, 5)
        Me.grupo0.Name = "grupo0"
        Me.grupo0.Size = New System.Drawing.Size(266, 212)
        Me.grupo0.TabIndex = 0
        Me.grupo0.TabStop = False
        '
        'lblSIG_6
        '
        Me.lblSIG_6.AutoSize = True
        Me.lblSIG_6.Location = New System.Drawing.Point(49, 181)
        Me.lblSIG_6.Name = "lblSIG_6"
        Me.lblSIG_6.Size = New System.Drawing.Size(152, 13)
        Me.lblSIG_6.TabIndex = 104
        Me.lblSIG_6.Text = "Transformar en capa de líneas"
        '
        'chkSIG_6
        '
        Me.chkSIG_6.AlternativeGroup = "Operaciones SIG"
        Me.chkSIG_6.BackColor1 = System.Drawing.SystemColors.Info
        Me.chkSIG_6.BackColor2 = System.Drawing.SystemColors.Control
        Me.chkSIG_6.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Center
        Me.chkSIG_6.BorderHoverColor = System.Drawing.SystemColors.Highlight
        Me.chkSIG_6.BorderNormalColor = System.Drawing.SystemColors.ControlDark
        Me.chkSIG_6.ButtonType = braraZo.ctlBotonBouncingHover.BouncingHoverButtonType.Check
        Me.chkSIG_6.ClickColor1 = System.Drawing.SystemColors.Highlight
        Me.chkSIG_6.ClickColor2 = System.Drawing.SystemColors.Window
        Me.chkSIG_6.FlatStyle = braraZo.ctlBotonBouncingHover.FltStyle.Standard
        Me.chkSIG_6.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkSIG_6.HoverColor1 = System.Drawing.SystemColors.Window
        Me.chkSIG_6.HoverColor2 = System.Drawing.SystemColors.Highlight
        Me.chkSIG_6.HoverForeColor = System.Drawing.SystemColors.ControlText
        Me.chkSIG_6.Image = CType(resources.GetObject("chkSIG_6.Image"), System.Drawing.Image)
        Me.chkSIG_6.Imagen1 = CType(resources.GetObject("chkSIG_6.Imagen1"), System.Drawing.Image)
        Me.chkSIG_6.Imagen2 = CType(resources.GetObject("chkSIG_6.Imagen2"), System.Drawing.Image)
        Me.chkSIG_6.Location = New System.Drawing.Point(6, 172)
        Me.chkSIG_6.Name = "chkSIG_6"
        Me.chkSIG_6.Relleno = funGDI.funRelleno.tipoGradiente.Vertical
        Me.chkSIG_6.SelectedColor1 = System.Drawing.Color.Khaki
        Me.chkSIG_6.SelectedColor2 = System.Drawing.Color.DarkGoldenrod
        Me.chkSIG_6.SelectedForeColor = System.Drawing.SystemColors.ControlText
        Me.chkSIG_6.SelectedHoverColor1 = System.Drawing.Color.DarkGoldenrod
        Me.chkSIG_6.SelectedHoverColor2 = System.Drawing.Color.Khaki
        Me.chkSIG_6.SelectedText = Nothing
        Me.chkSIG_6.Size = New System.Drawing.Size(32, 32)
        Me.chkSIG_6.TabIndex = 103
        Me.chkSIG_6.UseVisualStyleBackColor = True
        '
        'lblSIG_5
        '
        Me.lblSIG_5.AutoSize = True
        Me.lblSIG_5.Location = New System.Drawing.Point(49, 149)
        Me.lblSIG_5.Name = "lblSIG_5"
        Me.lblSIG_5.Size = New System.Drawing.Size(82, 13)
        Me.lblSIG_5.TabIndex = 102
        Me.lblSIG_5.Text = "Unión de capas"
        '
        'chkSIG_5
        '
        Me.chkSIG_5.AlternativeGroup = "Operaciones SIG"
        Me.chkSIG_5.BackColor1 = System.Drawing.SystemColors.Info
        Me.chkSIG_5.BackColor2 = System.Drawing.SystemColors.Control
        Me.chkSIG_5.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Center
        Me.chkSIG_5.BorderHoverColor = System.Drawing.SystemColors.Highlight
        Me.chkSIG_5.BorderNormalColor = System.Drawing.SystemColors.ControlDark
        Me.chkSIG_5.ButtonType = braraZo.ctlBotonBouncingHover.BouncingHoverButtonType.Check
        Me.chkSIG_5.ClickColor1 = System.Drawing.SystemColors.Highlight
        Me.chkSIG_5.ClickColor2 = System.Drawing.SystemColors.Window
        Me.chkSIG_5.FlatStyle = braraZo.ctlBotonBouncingHover.FltStyle.Standard
        Me.chkSIG_5.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkSIG_5.HoverColor1 = System.Drawing.SystemColors.Window
        Me.chkSIG_5.HoverColor2 = System.Drawing.SystemColors.Highlight
        Me.chkSIG_5.HoverForeColor = System.Drawing.SystemColors.ControlText
        Me.chkSIG_5.Image = CType(resources.GetObject("chkSIG_5.Image"), System.Drawing.Image)
        Me.chkSIG_5.Imagen1 = CType(resources.GetObject("chkSIG_5.Imagen1"), System.Drawing.Image)
        Me.chkSIG_5.Imagen2 = CType(resources.GetObject("chkSIG_5.Imagen2"), System.Drawing.Image)
        Me.chkSIG_5.Location = New System.Drawing.Point(6, 140)
        Me.chkSIG_5.Name = "chkSIG_5"
        Me.chkSIG_5.Relleno = funGDI.funRelleno.tipoGradiente.Vertical
        Me.chkSIG_5.SelectedColor1 = System.Drawing.Color.Khaki
        Me.chkSIG_5.SelectedColor2 = System.Drawing.Color.DarkGoldenrod
        Me.chkSIG_5.SelectedForeColor = System.Drawing.SystemColors.ControlText
        Me.chkSIG_5.SelectedHoverColor1 = System.Drawing.Color.DarkGoldenrod
        Me.chkSIG_5.SelectedHoverColor2 = System.Drawing.Color.Khaki
        Me.chkSIG_5.SelectedText = Nothing
        Me.chkSIG_5.Size = New System.Drawing.Size(32, 32)
        Me.chkSIG_5.TabIndex = 101
        Me.chkSIG_5.UseVisualStyleBackColor = True
        '
        'lblSIG_4
        '
        Me.lblSIG_4.AutoSize = True
        Me.lblSIG_4.Location = New System.Drawing.Point(49, 117)
        Me.lblSIG_4.Name = "lblSIG_4"
        Me.lblSIG_4.Size = New System.Drawing.Size(112, 13)
        Me.lblSIG_4.TabIndex = 100
        Me.lblSIG_4.Text = "Intersección de capas"
        '
        'chkSIG_4
        '
        Me.chkSIG_4.AlternativeGroup = "Operaciones SIG"
        Me.chkSIG_4.BackColor1 = System.Drawing.SystemColors.Info
        Me.chkSIG_4.BackColor2 = System.Drawing.SystemColors.Control
        Me.chkSIG_4.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Center
        Me.chkSIG_4.BorderHoverColor = System.Drawing.SystemColors.Highlight
        Me.chkSIG_4.BorderNormalColor = System.Drawing.SystemColors.ControlDark
        Me.chkSIG_4.ButtonType = braraZo.ctlBotonBouncingHover.BouncingHoverButtonType.Check
        Me.chkSIG_4.ClickColor1 = System.Drawing.SystemColors.Highlight
        Me.chkSIG_4.ClickColor2 = System.Drawing.SystemColors.Window
        Me.chkSIG_4.FlatStyle = braraZo.ctlBotonBouncingHover.FltStyle.Standard
        Me.chkSIG_4.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkSIG_4.HoverColor1 = System.Drawing.SystemColors.Window
        Me.chkSIG_4.HoverColor2 = System.Drawing.SystemColors.Highlight
        Me.chkSIG_4.HoverForeColor = System.Drawing.SystemColors.ControlText
        Me.chkSIG_4.Image = CType(resources.GetObject("chkSIG_4.Image"), System.Drawing.Image)
        Me.chkSIG_4.Imagen1 = CType(resources.GetObject("chkSIG_4.Imagen1"), System.Drawing.Image)
        Me.chkSIG_4.Imagen2 = CType(resources.GetObject("chkSIG_4.Imagen2"), System.Drawing.Image)
        Me.chkSIG_4.Location = New System.Drawing.Point(6, 108)
        Me.chkSIG_4.Name = "chkSIG_4"
        Me.chkSIG_4.Relleno = funGDI.funRelleno.tipoGradiente.Vertical
        Me.chkSIG_4.SelectedColor1 = System.Drawing.Color.Khaki
        Me.chkSIG_4.SelectedColor2 = System.Drawing.Color.DarkGoldenrod
        Me.chkSIG_4.SelectedForeColor = System.Drawing.SystemColors.ControlText
        Me.chkSIG_4.SelectedHoverColor1 = System.Drawing.Color.DarkGoldenrod
        Me.chkSIG_4.SelectedHoverColor2 = System.Drawing.Color.Khaki
        Me.chkSIG_4.SelectedText = Nothing
        Me.chkSIG_4.Size = New System.Drawing.Size(32, 32)
        Me.chkSIG_4.TabIndex = 99
        Me.chkSIG_4.UseVisualStyleBackColor = True
        '
        'lblSIG_3
        '
        Me.lblSIG_3.AutoSize = True
        Me.lblSIG_3.Location = New System.Drawing.Point(49, 85)
        Me.lblSIG_3.Name = "lblSIG_3"
        Me.lblSIG_3.Size = New System.Drawing.Size(95, 13)
        Me.lblSIG_3.TabIndex = 98
        Me.lblSIG_3.Text = "Clipeado de capas"
        '
        'chkSIG_3
        '
        Me.chkSIG_3.AlternativeGroup = "Operaciones SIG"
        Me.chkSIG_3.BackColor1 = System.Drawing.SystemColors.Info
        Me.chkSIG_3.BackColor2 = System.Drawing.SystemColors.Control
        Me.chkSIG_3.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Center
        Me.chkSIG_3.BorderHoverColor = System.Drawing.SystemColors.Highlight
        Me.chkSIG_3.BorderNormalColor = System.Drawing.SystemColors.ControlDark
        Me.chkSIG_3.ButtonType = braraZo.ctlBotonBouncingHover.BouncingHoverButtonType.Check
        Me.chkSIG_3.ClickColor1 = System.Drawing.SystemColors.Highlight
        Me.chkSIG_3.ClickColor2 = System.Drawing.SystemColors.Window
        Me.chkSIG_3.FlatStyle = braraZo.ctlBotonBouncingHover.FltStyle.Standard
        Me.chkSIG_3.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkSIG_3.HoverColor1 = System.Drawing.SystemColors.Window
        Me.chkSIG_3.HoverColor2 = System.Drawing.SystemColors.Highlight
        Me.chkSIG_3.HoverForeColor = System.Drawing.SystemColors.ControlText
        Me.chkSIG_3.Image = CType(resources.GetObject("chkSIG_3.Image"), System.Drawing.Image)
        Me.chkSIG_3.Imagen1 = CType(resources.GetObject("chkSIG_3.Imagen1"), System.Drawing.Image)
        Me.chkSIG_3.Imagen2 = CType(resources.GetObject("chkSIG_3.Imagen2"), System.Drawing.Image)
        Me.chkSIG_3.Location = New System.Drawing.Point(6, 76)
        Me.chkSIG_3.Name = "chkSIG_3"
        Me.chkSIG_3.Relleno = funGDI.funRelleno.tipoGradiente.Vertical
        Me.chkSIG_3.SelectedColor1 = System.Drawing.Color.Khaki
        Me.chkSIG_3.SelectedColor2 = System.Drawing.Color.DarkGoldenrod
        Me.chkSIG_3.SelectedForeColor = System.Drawing.SystemColors.ControlText
        Me.chkSIG_3.SelectedHoverColor1 = System.Drawing.Color.DarkGoldenrod
        Me.chkSIG_3.SelectedHoverColor2 = System.Drawing.Color.Khaki
        Me.chkSIG_3.SelectedText = Nothing
        Me.chkSIG_3.Size = New System.Drawing.Size(32, 32)
        Me.chkSIG_3.TabIndex = 97
        Me.chkSIG_3.UseVisualStyleBackColor = True
        '
        'lblSIG_2
        '
        Me.lblSIG_2.AutoSize = True
        Me.lblSIG_2.Location = New System.Drawing.Point(49, 53)
        Me.lblSIG_2.Name = "lblSIG_2"
        Me.lblSIG_2.Size = New System.Drawing.Size(137, 13)
        Me.lblSIG_2.TabIndex = 96
        Me.lblSIG_2.Text = "Juntar capas del mismo tipo"
        '
        'chkSIG_2
        '
        Me.chkSIG_2.AlternativeGroup = "Operaciones SIG"
        Me.chkSIG_2.BackColor1 = System.Drawing.SystemColors.Info
        Me.chkSIG_2.BackColor2 = System.Drawing.SystemColors.Control
        Me.chkSIG_2.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Center
        Me.chkSIG_2.BorderHoverColor = System.Drawing.SystemColors.Highlight
        Me.chkSIG_2.BorderNormalColor = System.Drawing.SystemColors.ControlDark
        Me.chkSIG_2.ButtonType = braraZo.ctlBotonBouncingHover.BouncingHoverButtonType.Check
        Me.chkSIG_2.ClickColor1 = System.Drawing.SystemColors.Highlight
        Me.chkSIG_2.ClickColor2 = System.Drawing.SystemColors.Window
        Me.chkSIG_2.FlatStyle = braraZo.ctlBotonBouncingHover.FltStyle.Standard
        Me.chkSIG_2.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkSIG_2.HoverColor1 = System.Drawing.SystemColors.Window
        Me.chkSIG_2.HoverColor2 = System.Drawing.SystemColors.Highlight
        Me.chkSIG_2.HoverForeColor = System.Drawing.SystemColors.ControlText
        Me.chkSIG_2.Image = CType(resources.GetObject("chkSIG_2.Image"), System.Drawing.Image)
        Me.chkSIG_2.Imagen1 = CType(resources.GetObject("chkSIG_2.Imagen1"), System.Drawing.Image)
        Me.chkSIG_2.Imagen2 = CType(resources.GetObject("chkSIG_2.Imagen2"), System.Drawing.Image)
        Me.chkSIG_2.Location = New System.Drawing.Point(6, 44)
        Me.chkSIG_2.Name = "chkSIG_2"
        Me.chkSIG_2.Relleno = funGDI.funRelleno.tipoGradiente.Vertical
        Me.chkSIG_2.SelectedColor1 = System.Drawing.Color.Khaki
        Me.chkSIG_2.SelectedColor2 = System.Drawing.Color.DarkGoldenrod
        Me.chkSIG_2.SelectedForeColor = System.Drawing.SystemColors.ControlText
        Me.chkSIG_2.SelectedHoverColor1 = System.Drawing.Color.DarkGoldenrod
        Me.chkSIG_2.SelectedHoverColor2 = System.Drawing.Color.Khaki
        Me.chkSIG_2.SelectedText = Nothing
        Me.chkSIG_2.Size = New System.Drawing.Size(32, 32)
        Me.chkSIG_2.TabIndex = 95
        Me.chkSIG_2.UseVisualStyleBackColor = True
        '
        'lblSIG_1
        '
        Me.lblSIG_1.AutoSize = True
        Me.lblSIG_1.Location = New System.Drawing.Point(49, 21)
        Me.lblSIG_1.Name = "lblSIG_1"
        Me.lblSIG_1.Size = New System.Drawing.Size(116, 13)
        Me.lblSIG_1.TabIndex = 94
        Me.lblSIG_1.Text = "Disolver por un atributo"
        '
        'chkSIG_1
        '
        Me.chkSIG_1.AlternativeGroup = "Operaciones SIG"
        Me.chkSIG_1.BackColor1 = System.Drawing.SystemColors.Info
        Me.chkSIG_1.BackColor2 = System.Drawing.SystemColors.Control
        Me.chkSIG_1.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Center
        Me.chkSIG_1.BorderHoverColor = System.Drawing.SystemColors.Highlight
        Me.chkSIG_1.BorderNormalColor = System.Drawing.SystemColors.ControlDark
        Me.chkSIG_1.ButtonType = braraZo.ctlBotonBouncingHover.BouncingHoverButtonType.Check
        Me.chkSIG_1.ClickColor1 = System.Drawing.SystemColors.Highlight
        Me.chkSIG_1.ClickColor2 = System.Drawing.SystemColors.Window
        Me.chkSIG_1.FlatStyle = braraZo.ctlBotonBouncingHover.FltStyle.Standard
        Me.chkSIG_1.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkSIG_1.HoverColor1 = System.Drawing.SystemColors.Window
        Me.chkSIG_1.HoverColor2 = System.Drawing.SystemColors.Highlight
        Me.chkSIG_1.HoverForeColor = System.Drawing.SystemColors.ControlText
        Me.chkSIG_1.Image = CType(resources.GetObject("chkSIG_1.Image"), System.Drawing.Image)
        Me.chkSIG_1.Imagen1 = CType(resources.GetObject("chkSIG_1.Imagen1"), System.Drawing.Image)
        Me.chkSIG_1.Imagen2 = CType(resources.GetObject("chkSIG_1.Imagen2"), System.Drawing.Image)
        Me.chkSIG_1.Location = New System.Drawing.Point(6, 12)
        Me.chkSIG_1.Name = "chkSIG_1"
        Me.chkSIG_1.Relleno = funGDI.funRelleno.tipoGradiente.Vertical
        Me.chkSIG_1.SelectedColor1 = System.Drawing.Color.Khaki
        Me.chkSIG_1.SelectedColor2 = System.Drawing.Color.DarkGoldenrod
        Me.chkSIG_1.SelectedForeColor = System.Drawing.SystemColors.ControlText
        Me.chkSIG_1.SelectedHoverColor1 = System.Drawing.Color.DarkGoldenrod
        Me.chkSIG_1.SelectedHoverColor2 = System.Drawing.Color.Khaki
        Me.chkSIG_1.SelectedText = Nothing
        Me.chkSIG_1.Size = New System.Drawing.Size(32, 32)
        Me.chkSIG_1.TabIndex = 93
        Me.chkSIG_1.UseVisualStyleBackColor = True
        '
        'btn_1
        '
        Me.btn_1.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.btn_1.Location = New System.Drawing.Point(121, 229)
        Me.btn_1.Name = "btn_1"
        Me.btn_1.Size = New System.Drawing.Size(75, 25)
        Me.btn_1.TabIndex = 1
        Me.btn_1.Text = "< Atrás"
        Me.btn_1.UseVisualStyleBackColor = True
        '
        'btn_2
        '
        Me.btn_2.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.btn_2.Location = New System.Drawing.Point(199, 229)
        Me.btn_2.Name = "btn_2"
        Me.btn_2.Size = New System.Drawing.Size(75, 25)
        Me.btn_2.TabIndex = 2
        Me.btn_2.Text = "Siguiente >"
        Me.btn_2.UseVisualStyleBackColor = True
        '
        'btnCancelar
        '
        Me.btnCancelar.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.btnCancelar.Location = New System.Drawing.Point(8, 229)
        Me.btnCancelar.Name = "btnCancelar"
        Me.btnCancelar.Size = New System.Drawing.Size(75, 25)
        Me.btnCancelar.TabIndex = 3
        Me.btnCancelar.Text = "Cancelar"
        Me.btnCancelar.UseVisualStyleBackColor = True
        '
        'grupo1_1
        '
        Me.grupo1_1.Controls.Add(Me.CheckBox2)
        Me.grupo1_1.Controls.Add(Me.CheckBox1)
        Me.grupo1_1.Controls.Add(Me.ComboBox_2)
        Me.grupo1_1.Controls.Add(Me.ComboBox_1)
        Me.grupo1_1.Controls.Add(Me.txtBuscar_0)
        Me.grupo1_1.Controls.Add(Me.cmdBuscar_0)
        Me.grupo1_1.Controls.Add(Me.lblDatos_0)
        Me.grupo1_1.Controls.Add(Me.Label2)
        Me.grupo1_1.Controls.Add(Me.Label1)
        Me.grupo1_1.Location = New System.Drawing.Point(280, 5)
        Me.grupo1_1.Name = "grupo1_1"
        Me.grupo1_1.Size = New System.Drawing.Size(266, 212)
        Me.grupo1_1.TabIndex = 4
        Me.grupo1_1.TabStop = False
        '
        'CheckBox2
        '
        Me.CheckBox2.AutoSize = True
        Me.CheckBox2.BackColor = System.Drawing.Color.Transparent
        Me.CheckBox2.Location = New System.Drawing.Point(7, 121)
        Me.CheckBox2.Name = "CheckBox2"
        Me.CheckBox2.Size = New System.Drawing.Size(179, 17)
        Me.CheckBox2.TabIndex = 93
        Me.CheckBox2.Text = "Utilizar elementos seleccionados"
        Me.CheckBox2.UseVisualStyleBackColor = False
        '
        'CheckBox1
        '
        Me.CheckBox1.AutoSize = True
        Me.CheckBox1.BackColor = System.Drawing.Color.Transparent
        Me.CheckBox1.Location = New System.Drawing.Point(7, 51)
        Me.CheckBox1.Name = "CheckBox1"
        Me.CheckBox1.Size = New System.Drawing.Size(179, 17)
        Me.CheckBox1.TabIndex = 92
        Me.CheckBox1.Text = "Utilizar elementos seleccionados"
        Me.CheckBox1.UseVisualStyleBackColor = False
        '
        'ComboBox_2
        '
        Me.ComboBox_2.Location = New System.Drawing.Point(6, 97)
        Me.ComboBox_2.Name = "ComboBox_2"
        Me.ComboBox_2.Size = New System.Drawing.Size(254, 21)
        Me.ComboBox_2.TabIndex = 26
        Me.ComboBox_2.Text = "Seleccione el acuífero deseado"
        '
        'ComboBox_1
        '
        Me.ComboBox_1.Location = New System.Drawing.Point(6, 27)
        Me.ComboBox_1.Name = "ComboBox_1"
        Me.ComboBox_1.Size = New System.Drawing.Size(254, 21)
        Me.ComboBox_1.TabIndex = 24
        Me.ComboBox_1.Text = "Seleccione el acuífero deseado"
        '
        'txtBuscar_0
        '
        Me.txtBuscar_0.AcceptsReturn = True
        Me.txtBuscar_0.BackColor = System.Drawing.Color.White
        Me.txtBuscar_0.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.txtBuscar_0.ForeColor = System.Drawing.SystemColors.WindowText
        Me.txtBuscar_0.Location = New System.Drawing.Point(6, 176)
        Me.txtBuscar_0.MaxLength = 0
        Me.txtBuscar_0.Name = "txtBuscar_0"
        Me.txtBuscar_0.ReadOnly = True
        Me.txtBuscar_0.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.txtBuscar_0.Size = New System.Drawing.Size(223, 20)
        Me.txtBuscar_0.TabIndex = 9
        '
        'cmdBuscar_0
        '
        Me.cmdBuscar_0.BackColor = System.Drawing.SystemColors.Control
        Me.cmdBuscar_0.Cursor = System.Windows.Forms.Cursors.Default
        Me.cmdBuscar_0.ForeColor = System.Drawing.SystemColors.ControlText
        Me.cmdBuscar_0.Location = New System.Drawing.Point(231, 176)
        Me.cmdBuscar_0.Name = "cmdBuscar_0"
        Me.cmdBuscar_0.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cmdBuscar_0.Size = New System.Drawing.Size(30, 20)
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
        Me.lblDatos_0.Location = New System.Drawing.Point(6, 161)
        Me.lblDatos_0.Name = "lblDatos_0"
        Me.lblDatos_0.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lblDatos_0.Size = New System.Drawing.Size(88, 13)
        Me.lblDatos_0.TabIndex = 10
        Me.lblDatos_0.Text = "Archivo de salida"
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.BackColor = System.Drawing.Color.Transparent
        Me.Label2.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label2.ForeColor = System.Drawing.Color.Black
        Me.Label2.Location = New System.Drawing.Point(6, 81)
        Me.Label2.Name = "Label2"
        Me.Label2.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label2.Size = New System.Drawing.Size(128, 13)
        Me.Label2.TabIndex = 27
        Me.Label2.Text = "Capa que sirve de troquel"
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.BackColor = System.Drawing.Color.Transparent
        Me.Label1.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label1.ForeColor = System.Drawing.Color.Black
        Me.Label1.Location = New System.Drawing.Point(6, 11)
        Me.Label1.Name = "Label1"
        Me.Label1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label1.Size = New System.Drawing.Size(125, 13)
        Me.Label1.TabIndex = 25
        Me.Label1.Text = "Capa que se va a clipear"
        '
        'frmOperSIG
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(564, 263)
        Me.Controls.Add(Me.grupo1_1)
        Me.Controls.Add(Me.btnCancelar)
        Me.Controls.Add(Me.btn_2)
        Me.Controls.Add(Me.btn_1)
        Me.Controls.Add(Me.grupo0)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmOperSIG"
        Me.Text = "Operaciones con capas"
        Me.grupo0.ResumeLayout(False)
        Me.grupo0.PerformLayout()
        Me.grupo1_1.ResumeLayout(False)
        Me.grupo1_1.PerformLayout()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents grupo0 As System.Windows.Forms.GroupBox
    Friend WithEvents chkSIG_1 As braraZo.ctlBotonBouncingHover
    Friend WithEvents lblSIG_1 As System.Windows.Forms.Label
    Friend WithEvents lblSIG_2 As System.Windows.Forms.Label
    Friend WithEvents chkSIG_2 As braraZo.ctlBotonBouncingHover
    Friend WithEvents lblSIG_5 As System.Windows.Forms.Label
    Friend WithEvents chkSIG_5 As braraZo.ctlBotonBouncingHover
    Friend WithEvents lblSIG_4 As System.Windows.Forms.Label
    Friend WithEvents chkSIG_4 As braraZo.ctlBotonBouncingHover
    Friend WithEvents lblSIG_3 As System.Windows.Forms.Label
    Friend WithEvents chkSIG_3 As braraZo.ctlBotonBouncingHover
    Friend WithEvents btn_1 As System.Windows.Forms.Button
    Friend WithEvents btn_2 As System.Windows.Forms.Button
    Friend WithEvents btnCancelar As System.Windows.Forms.Button
    Friend WithEvents grupo1_1 As System.Windows.Forms.GroupBox
    Public WithEvents txtBuscar_0 As System.Windows.Forms.TextBox
    Public WithEvents cmdBuscar_0 As System.Windows.Forms.Button
    Public WithEvents lblDatos_0 As System.Windows.Forms.Label
    Public WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents ComboBox_1 As System.Windows.Forms.ComboBox
    Public WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents ComboBox_2 As System.Windows.Forms.ComboBox
    Friend WithEvents CheckBox2 As System.Windows.Forms.CheckBox
    Friend WithEvents CheckBox1 As System.Windows.Forms.CheckBox
    Friend WithEvents lblSIG_6 As System.Windows.Forms.Label
    Friend WithEvents chkSIG_6 As braraZo.ctlBotonBouncingHover
End Class
