<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmProEje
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmProEje))
        Me.picAceptar = New System.Windows.Forms.Panel()
        Me.bbb = New System.Windows.Forms.Button()
        Me.BAceptar_0 = New System.Windows.Forms.Button()
        Me.BAceptar_1 = New System.Windows.Forms.Button()
        Me.GroupBox1 = New System.Windows.Forms.GroupBox()
        Me.cmdBuscar_1 = New System.Windows.Forms.Button()
        Me.chkDatos_1 = New System.Windows.Forms.CheckBox()
        Me.DateTimePicker_2 = New System.Windows.Forms.DateTimePicker()
        Me.txtDatos_2 = New System.Windows.Forms.TextBox()
        Me.DateTimePicker_1 = New System.Windows.Forms.DateTimePicker()
        Me.lblFecha_2 = New System.Windows.Forms.Label()
        Me.lblFecha_1 = New System.Windows.Forms.Label()
        Me.txtDatos_1 = New System.Windows.Forms.TextBox()
        Me.lblRotulo_1 = New System.Windows.Forms.Label()
        Me.GroupBox2 = New System.Windows.Forms.GroupBox()
        Me.optTipoDat_2 = New System.Windows.Forms.RadioButton()
        Me.optTipoDat_1 = New System.Windows.Forms.RadioButton()
        Me.GroupBox3 = New System.Windows.Forms.GroupBox()
        Me.txtDatos_0 = New System.Windows.Forms.TextBox()
        Me.chkDatos_0 = New System.Windows.Forms.CheckBox()
        Me.cmdBuscar_0 = New System.Windows.Forms.Button()
        Me.picAceptar.SuspendLayout()
        Me.GroupBox1.SuspendLayout()
        Me.GroupBox2.SuspendLayout()
        Me.GroupBox3.SuspendLayout()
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
        Me.picAceptar.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.picAceptar.ForeColor = System.Drawing.SystemColors.ControlText
        Me.picAceptar.Location = New System.Drawing.Point(0, 249)
        Me.picAceptar.Name = "picAceptar"
        Me.picAceptar.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.picAceptar.Size = New System.Drawing.Size(191, 28)
        Me.picAceptar.TabIndex = 35
        Me.picAceptar.TabStop = True
        '
        'bbb
        '
        Me.bbb.BackColor = System.Drawing.Color.Transparent
        Me.bbb.Cursor = System.Windows.Forms.Cursors.Default
        Me.bbb.Enabled = False
        Me.bbb.ForeColor = System.Drawing.SystemColors.ControlText
        Me.bbb.ImeMode = System.Windows.Forms.ImeMode.NoControl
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
        Me.BAceptar_0.ImeMode = System.Windows.Forms.ImeMode.NoControl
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
        Me.BAceptar_1.ImeMode = System.Windows.Forms.ImeMode.NoControl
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
        Me.GroupBox1.Controls.Add(Me.cmdBuscar_1)
        Me.GroupBox1.Controls.Add(Me.chkDatos_1)
        Me.GroupBox1.Controls.Add(Me.DateTimePicker_2)
        Me.GroupBox1.Controls.Add(Me.txtDatos_2)
        Me.GroupBox1.Controls.Add(Me.DateTimePicker_1)
        Me.GroupBox1.Controls.Add(Me.lblFecha_2)
        Me.GroupBox1.Controls.Add(Me.lblFecha_1)
        Me.GroupBox1.Controls.Add(Me.txtDatos_1)
        Me.GroupBox1.Controls.Add(Me.lblRotulo_1)
        Me.GroupBox1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.GroupBox1.Location = New System.Drawing.Point(0, 115)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(191, 134)
        Me.GroupBox1.TabIndex = 54
        Me.GroupBox1.TabStop = False
        Me.GroupBox1.Text = "Rango"
        '
        'cmdBuscar_1
        '
        Me.cmdBuscar_1.BackColor = System.Drawing.Color.Transparent
        Me.cmdBuscar_1.Cursor = System.Windows.Forms.Cursors.Default
        Me.cmdBuscar_1.ForeColor = System.Drawing.SystemColors.ControlText
        Me.cmdBuscar_1.Location = New System.Drawing.Point(53, 103)
        Me.cmdBuscar_1.Name = "cmdBuscar_1"
        Me.cmdBuscar_1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cmdBuscar_1.Size = New System.Drawing.Size(129, 20)
        Me.cmdBuscar_1.TabIndex = 69
        Me.cmdBuscar_1.Text = "..."
        Me.cmdBuscar_1.UseVisualStyleBackColor = False
        '
        'chkDatos_1
        '
        Me.chkDatos_1.AutoSize = True
        Me.chkDatos_1.BackColor = System.Drawing.Color.Transparent
        Me.chkDatos_1.CheckAlign = System.Drawing.ContentAlignment.BottomLeft
        Me.chkDatos_1.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkDatos_1.Location = New System.Drawing.Point(38, 17)
        Me.chkDatos_1.Name = "chkDatos_1"
        Me.chkDatos_1.Size = New System.Drawing.Size(104, 19)
        Me.chkDatos_1.TabIndex = 54
        Me.chkDatos_1.Text = "Fijar extremos"
        Me.chkDatos_1.UseVisualStyleBackColor = False
        '
        'DateTimePicker_2
        '
        Me.DateTimePicker_2.Location = New System.Drawing.Point(57, 71)
        Me.DateTimePicker_2.Name = "DateTimePicker_2"
        Me.DateTimePicker_2.Size = New System.Drawing.Size(121, 20)
        Me.DateTimePicker_2.TabIndex = 49
        '
        'txtDatos_2
        '
        Me.txtDatos_2.Location = New System.Drawing.Point(67, 74)
        Me.txtDatos_2.Name = "txtDatos_2"
        Me.txtDatos_2.Size = New System.Drawing.Size(121, 20)
        Me.txtDatos_2.TabIndex = 53
        Me.txtDatos_2.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'DateTimePicker_1
        '
        Me.DateTimePicker_1.Location = New System.Drawing.Point(57, 42)
        Me.DateTimePicker_1.Name = "DateTimePicker_1"
        Me.DateTimePicker_1.Size = New System.Drawing.Size(121, 20)
        Me.DateTimePicker_1.TabIndex = 48
        Me.DateTimePicker_1.Value = New Date(2007, 6, 7, 0, 0, 0, 0)
        '
        'lblFecha_2
        '
        Me.lblFecha_2.AutoSize = True
        Me.lblFecha_2.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.lblFecha_2.Location = New System.Drawing.Point(6, 73)
        Me.lblFecha_2.Name = "lblFecha_2"
        Me.lblFecha_2.Size = New System.Drawing.Size(43, 13)
        Me.lblFecha_2.TabIndex = 51
        Me.lblFecha_2.Text = "Máximo"
        '
        'lblFecha_1
        '
        Me.lblFecha_1.AutoSize = True
        Me.lblFecha_1.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.lblFecha_1.Location = New System.Drawing.Point(6, 46)
        Me.lblFecha_1.Name = "lblFecha_1"
        Me.lblFecha_1.Size = New System.Drawing.Size(42, 13)
        Me.lblFecha_1.TabIndex = 50
        Me.lblFecha_1.Text = "Mínimo"
        '
        'txtDatos_1
        '
        Me.txtDatos_1.Location = New System.Drawing.Point(67, 45)
        Me.txtDatos_1.Name = "txtDatos_1"
        Me.txtDatos_1.Size = New System.Drawing.Size(121, 20)
        Me.txtDatos_1.TabIndex = 52
        Me.txtDatos_1.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'lblRotulo_1
        '
        Me.lblRotulo_1.AutoSize = True
        Me.lblRotulo_1.BackColor = System.Drawing.Color.Transparent
        Me.lblRotulo_1.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblRotulo_1.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblRotulo_1.Location = New System.Drawing.Point(6, 107)
        Me.lblRotulo_1.Name = "lblRotulo_1"
        Me.lblRotulo_1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lblRotulo_1.Size = New System.Drawing.Size(40, 13)
        Me.lblRotulo_1.TabIndex = 68
        Me.lblRotulo_1.Text = "Fuente"
        Me.lblRotulo_1.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'GroupBox2
        '
        Me.GroupBox2.BackColor = System.Drawing.Color.Transparent
        Me.GroupBox2.Controls.Add(Me.optTipoDat_2)
        Me.GroupBox2.Controls.Add(Me.optTipoDat_1)
        Me.GroupBox2.Dock = System.Windows.Forms.DockStyle.Top
        Me.GroupBox2.Location = New System.Drawing.Point(0, 50)
        Me.GroupBox2.Name = "GroupBox2"
        Me.GroupBox2.Size = New System.Drawing.Size(191, 65)
        Me.GroupBox2.TabIndex = 55
        Me.GroupBox2.TabStop = False
        Me.GroupBox2.Text = "Tipo de representación"
        '
        'optTipoDat_2
        '
        Me.optTipoDat_2.AutoSize = True
        Me.optTipoDat_2.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.optTipoDat_2.Location = New System.Drawing.Point(38, 41)
        Me.optTipoDat_2.Name = "optTipoDat_2"
        Me.optTipoDat_2.Size = New System.Drawing.Size(105, 17)
        Me.optTipoDat_2.TabIndex = 1
        Me.optTipoDat_2.TabStop = True
        Me.optTipoDat_2.Text = "Escala aritmética"
        Me.optTipoDat_2.UseVisualStyleBackColor = True
        '
        'optTipoDat_1
        '
        Me.optTipoDat_1.AutoSize = True
        Me.optTipoDat_1.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.optTipoDat_1.Location = New System.Drawing.Point(38, 18)
        Me.optTipoDat_1.Name = "optTipoDat_1"
        Me.optTipoDat_1.Size = New System.Drawing.Size(112, 17)
        Me.optTipoDat_1.TabIndex = 0
        Me.optTipoDat_1.TabStop = True
        Me.optTipoDat_1.Text = "Escala logarítmica"
        Me.optTipoDat_1.UseVisualStyleBackColor = True
        '
        'GroupBox3
        '
        Me.GroupBox3.BackColor = System.Drawing.Color.Transparent
        Me.GroupBox3.Controls.Add(Me.txtDatos_0)
        Me.GroupBox3.Controls.Add(Me.chkDatos_0)
        Me.GroupBox3.Controls.Add(Me.cmdBuscar_0)
        Me.GroupBox3.Dock = System.Windows.Forms.DockStyle.Top
        Me.GroupBox3.Location = New System.Drawing.Point(0, 0)
        Me.GroupBox3.Name = "GroupBox3"
        Me.GroupBox3.Size = New System.Drawing.Size(191, 50)
        Me.GroupBox3.TabIndex = 63
        Me.GroupBox3.TabStop = False
        Me.GroupBox3.Text = "Rótulo del eje"
        '
        'txtDatos_0
        '
        Me.txtDatos_0.AcceptsReturn = True
        Me.txtDatos_0.BackColor = System.Drawing.SystemColors.Window
        Me.txtDatos_0.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.txtDatos_0.ForeColor = System.Drawing.SystemColors.WindowText
        Me.txtDatos_0.Location = New System.Drawing.Point(15, 19)
        Me.txtDatos_0.MaxLength = 0
        Me.txtDatos_0.Name = "txtDatos_0"
        Me.txtDatos_0.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.txtDatos_0.Size = New System.Drawing.Size(148, 20)
        Me.txtDatos_0.TabIndex = 63
        Me.txtDatos_0.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'chkDatos_0
        '
        Me.chkDatos_0.AutoSize = True
        Me.chkDatos_0.Location = New System.Drawing.Point(2, 22)
        Me.chkDatos_0.Name = "chkDatos_0"
        Me.chkDatos_0.Size = New System.Drawing.Size(15, 14)
        Me.chkDatos_0.TabIndex = 65
        Me.chkDatos_0.UseVisualStyleBackColor = True
        '
        'cmdBuscar_0
        '
        Me.cmdBuscar_0.BackColor = System.Drawing.Color.Transparent
        Me.cmdBuscar_0.Cursor = System.Windows.Forms.Cursors.Default
        Me.cmdBuscar_0.ForeColor = System.Drawing.SystemColors.ControlText
        Me.cmdBuscar_0.Location = New System.Drawing.Point(163, 19)
        Me.cmdBuscar_0.Name = "cmdBuscar_0"
        Me.cmdBuscar_0.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cmdBuscar_0.Size = New System.Drawing.Size(25, 20)
        Me.cmdBuscar_0.TabIndex = 64
        Me.cmdBuscar_0.Text = "..."
        Me.cmdBuscar_0.UseVisualStyleBackColor = False
        '
        'frmProEje
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor1 = System.Drawing.Color.FromArgb(CType(CType(129, Byte), Integer), CType(CType(169, Byte), Integer), CType(CType(226, Byte), Integer))
        Me.BackColor2 = System.Drawing.Color.FromArgb(CType(CType(221, Byte), Integer), CType(CType(236, Byte), Integer), CType(CType(254, Byte), Integer))
        Me.ClientSize = New System.Drawing.Size(191, 277)
        Me.Controls.Add(Me.GroupBox1)
        Me.Controls.Add(Me.GroupBox2)
        Me.Controls.Add(Me.picAceptar)
        Me.Controls.Add(Me.GroupBox3)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.Gradiente = funGDI.funRelleno.tipoGradiente.ForwardDiagonal
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmProEje"
        Me.ShowInTaskbar = False
        Me.Text = "Propiedades del Eje X"
        Me.picAceptar.ResumeLayout(False)
        Me.GroupBox1.ResumeLayout(False)
        Me.GroupBox1.PerformLayout()
        Me.GroupBox2.ResumeLayout(False)
        Me.GroupBox2.PerformLayout()
        Me.GroupBox3.ResumeLayout(False)
        Me.GroupBox3.PerformLayout()
        Me.ResumeLayout(False)

    End Sub
    Public WithEvents picAceptar As System.Windows.Forms.Panel
    Public WithEvents bbb As System.Windows.Forms.Button
    Public WithEvents BAceptar_0 As System.Windows.Forms.Button
    Public WithEvents BAceptar_1 As System.Windows.Forms.Button
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents txtDatos_1 As System.Windows.Forms.TextBox
    Friend WithEvents lblFecha_2 As System.Windows.Forms.Label
    Friend WithEvents lblFecha_1 As System.Windows.Forms.Label
    Friend WithEvents DateTimePicker_2 As System.Windows.Forms.DateTimePicker
    Friend WithEvents DateTimePicker_1 As System.Windows.Forms.DateTimePicker
    Friend WithEvents txtDatos_2 As System.Windows.Forms.TextBox
    Friend WithEvents GroupBox2 As System.Windows.Forms.GroupBox
    Friend WithEvents optTipoDat_2 As System.Windows.Forms.RadioButton
    Friend WithEvents optTipoDat_1 As System.Windows.Forms.RadioButton
    Friend WithEvents GroupBox3 As System.Windows.Forms.GroupBox
    Public WithEvents txtDatos_0 As System.Windows.Forms.TextBox
    Friend WithEvents chkDatos_0 As System.Windows.Forms.CheckBox
    Public WithEvents cmdBuscar_0 As System.Windows.Forms.Button
    Friend WithEvents chkDatos_1 As System.Windows.Forms.CheckBox
    Public WithEvents cmdBuscar_1 As System.Windows.Forms.Button
    Public WithEvents lblRotulo_1 As System.Windows.Forms.Label

End Class
