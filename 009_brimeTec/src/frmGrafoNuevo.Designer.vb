<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmGrafoNuevo
    Inherits braraZo.ctlFormRelleno

    'Form overrides dispose to clean up the component list.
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

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmGrafoNuevo))
        Me.txtDatos_0 = New System.Windows.Forms.TextBox()
        Me.lblRotulo_0 = New System.Windows.Forms.Label()
        Me.picAceptar = New System.Windows.Forms.Panel()
        Me.bbb = New System.Windows.Forms.Button()
        Me.BAceptar_0 = New System.Windows.Forms.Button()
        Me.BAceptar_1 = New System.Windows.Forms.Button()
        Me.GroupBox1 = New System.Windows.Forms.GroupBox()
        Me.lblFecha_2 = New System.Windows.Forms.Label()
        Me.lblFecha_1 = New System.Windows.Forms.Label()
        Me.DateTimePicker2 = New System.Windows.Forms.DateTimePicker()
        Me.DateTimePicker1 = New System.Windows.Forms.DateTimePicker()
        Me.GroupBox6 = New System.Windows.Forms.GroupBox()
        Me.optTipo_2 = New System.Windows.Forms.RadioButton()
        Me.optTipo_1 = New System.Windows.Forms.RadioButton()
        Me.picAceptar.SuspendLayout()
        Me.GroupBox1.SuspendLayout()
        Me.GroupBox6.SuspendLayout()
        Me.SuspendLayout()
        '
        'txtDatos_0
        '
        Me.txtDatos_0.AcceptsReturn = True
        Me.txtDatos_0.BackColor = System.Drawing.SystemColors.Window
        Me.txtDatos_0.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.txtDatos_0.ForeColor = System.Drawing.SystemColors.WindowText
        Me.txtDatos_0.Location = New System.Drawing.Point(61, 21)
        Me.txtDatos_0.MaxLength = 0
        Me.txtDatos_0.Name = "txtDatos_0"
        Me.txtDatos_0.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.txtDatos_0.Size = New System.Drawing.Size(270, 20)
        Me.txtDatos_0.TabIndex = 33
        '
        'lblRotulo_0
        '
        Me.lblRotulo_0.AutoSize = True
        Me.lblRotulo_0.BackColor = System.Drawing.Color.Transparent
        Me.lblRotulo_0.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblRotulo_0.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblRotulo_0.Location = New System.Drawing.Point(12, 24)
        Me.lblRotulo_0.Name = "lblRotulo_0"
        Me.lblRotulo_0.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lblRotulo_0.Size = New System.Drawing.Size(44, 13)
        Me.lblRotulo_0.TabIndex = 34
        Me.lblRotulo_0.Text = "Nombre"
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
        Me.picAceptar.Location = New System.Drawing.Point(81, 194)
        Me.picAceptar.Name = "picAceptar"
        Me.picAceptar.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.picAceptar.Size = New System.Drawing.Size(190, 28)
        Me.picAceptar.TabIndex = 46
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
        Me.GroupBox1.Controls.Add(Me.lblFecha_2)
        Me.GroupBox1.Controls.Add(Me.lblFecha_1)
        Me.GroupBox1.Controls.Add(Me.DateTimePicker2)
        Me.GroupBox1.Controls.Add(Me.DateTimePicker1)
        Me.GroupBox1.Location = New System.Drawing.Point(17, 54)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(162, 120)
        Me.GroupBox1.TabIndex = 49
        Me.GroupBox1.TabStop = False
        Me.GroupBox1.Text = "Periodo"
        '
        'lblFecha_2
        '
        Me.lblFecha_2.AutoSize = True
        Me.lblFecha_2.Location = New System.Drawing.Point(17, 68)
        Me.lblFecha_2.Name = "lblFecha_2"
        Me.lblFecha_2.Size = New System.Drawing.Size(35, 13)
        Me.lblFecha_2.TabIndex = 51
        Me.lblFecha_2.Text = "Hasta"
        '
        'lblFecha_1
        '
        Me.lblFecha_1.AutoSize = True
        Me.lblFecha_1.Location = New System.Drawing.Point(17, 19)
        Me.lblFecha_1.Name = "lblFecha_1"
        Me.lblFecha_1.Size = New System.Drawing.Size(38, 13)
        Me.lblFecha_1.TabIndex = 50
        Me.lblFecha_1.Text = "Desde"
        '
        'DateTimePicker2
        '
        Me.DateTimePicker2.Location = New System.Drawing.Point(15, 86)
        Me.DateTimePicker2.Name = "DateTimePicker2"
        Me.DateTimePicker2.Size = New System.Drawing.Size(128, 20)
        Me.DateTimePicker2.TabIndex = 49
        '
        'DateTimePicker1
        '
        Me.DateTimePicker1.Location = New System.Drawing.Point(15, 36)
        Me.DateTimePicker1.Name = "DateTimePicker1"
        Me.DateTimePicker1.Size = New System.Drawing.Size(128, 20)
        Me.DateTimePicker1.TabIndex = 48
        Me.DateTimePicker1.Value = New Date(2007, 6, 7, 0, 0, 0, 0)
        '
        'GroupBox6
        '
        Me.GroupBox6.BackColor = System.Drawing.Color.Transparent
        Me.GroupBox6.Controls.Add(Me.optTipo_2)
        Me.GroupBox6.Controls.Add(Me.optTipo_1)
        Me.GroupBox6.Location = New System.Drawing.Point(189, 54)
        Me.GroupBox6.Name = "GroupBox6"
        Me.GroupBox6.Size = New System.Drawing.Size(142, 120)
        Me.GroupBox6.TabIndex = 56
        Me.GroupBox6.TabStop = False
        Me.GroupBox6.Text = "Tipo de grafo"
        '
        'optTipo_2
        '
        Me.optTipo_2.AutoSize = True
        Me.optTipo_2.Location = New System.Drawing.Point(35, 74)
        Me.optTipo_2.Name = "optTipo_2"
        Me.optTipo_2.Size = New System.Drawing.Size(70, 17)
        Me.optTipo_2.TabIndex = 1
        Me.optTipo_2.Text = "Municipal"
        Me.optTipo_2.UseVisualStyleBackColor = True
        '
        'optTipo_1
        '
        Me.optTipo_1.AutoSize = True
        Me.optTipo_1.Checked = True
        Me.optTipo_1.Location = New System.Drawing.Point(35, 29)
        Me.optTipo_1.Name = "optTipo_1"
        Me.optTipo_1.Size = New System.Drawing.Size(72, 17)
        Me.optTipo_1.TabIndex = 0
        Me.optTipo_1.TabStop = True
        Me.optTipo_1.Text = "Ecológico"
        Me.optTipo_1.UseVisualStyleBackColor = True
        '
        'frmGrafoNuevo
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor1 = System.Drawing.Color.FromArgb(CType(CType(129, Byte), Integer), CType(CType(169, Byte), Integer), CType(CType(226, Byte), Integer))
        Me.BackColor2 = System.Drawing.Color.FromArgb(CType(CType(221, Byte), Integer), CType(CType(236, Byte), Integer), CType(CType(254, Byte), Integer))
        Me.ClientSize = New System.Drawing.Size(352, 241)
        Me.Controls.Add(Me.GroupBox6)
        Me.Controls.Add(Me.GroupBox1)
        Me.Controls.Add(Me.picAceptar)
        Me.Controls.Add(Me.txtDatos_0)
        Me.Controls.Add(Me.lblRotulo_0)
        Me.Gradiente = funGDI.funRelleno.tipoGradiente.Ninguno
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Name = "frmGrafoNuevo"
        Me.Text = "Propiedades del Grafo"
        Me.picAceptar.ResumeLayout(False)
        Me.GroupBox1.ResumeLayout(False)
        Me.GroupBox1.PerformLayout()
        Me.GroupBox6.ResumeLayout(False)
        Me.GroupBox6.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Public WithEvents txtDatos_0 As System.Windows.Forms.TextBox
    Public WithEvents lblRotulo_0 As System.Windows.Forms.Label
    Public WithEvents picAceptar As System.Windows.Forms.Panel
    Public WithEvents bbb As System.Windows.Forms.Button
    Public WithEvents BAceptar_0 As System.Windows.Forms.Button
    Public WithEvents BAceptar_1 As System.Windows.Forms.Button
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents lblFecha_2 As System.Windows.Forms.Label
    Friend WithEvents lblFecha_1 As System.Windows.Forms.Label
    Friend WithEvents DateTimePicker2 As System.Windows.Forms.DateTimePicker
    Friend WithEvents DateTimePicker1 As System.Windows.Forms.DateTimePicker
    Friend WithEvents GroupBox6 As System.Windows.Forms.GroupBox
    Friend WithEvents optTipo_2 As System.Windows.Forms.RadioButton
    Friend WithEvents optTipo_1 As System.Windows.Forms.RadioButton
End Class
