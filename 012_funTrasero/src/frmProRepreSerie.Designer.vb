<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmProRepreSerie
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmProRepreSerie))
        Me.picAceptar = New System.Windows.Forms.Panel
        Me.bbb = New System.Windows.Forms.Button
        Me.BAceptar_0 = New System.Windows.Forms.Button
        Me.BAceptar_1 = New System.Windows.Forms.Button
        Me.chkDatos_0 = New System.Windows.Forms.CheckBox
        Me.TextBox1 = New System.Windows.Forms.TextBox
        Me.Label2 = New System.Windows.Forms.Label
        Me.Label7 = New System.Windows.Forms.Label
        Me.panDatos_0 = New System.Windows.Forms.Panel
        Me.GroupBox2 = New System.Windows.Forms.GroupBox
        Me.optTipoDat_4 = New System.Windows.Forms.RadioButton
        Me.optTipoDat_3 = New System.Windows.Forms.RadioButton
        Me.optTipoDat_2 = New System.Windows.Forms.RadioButton
        Me.optTipoDat_1 = New System.Windows.Forms.RadioButton
        Me.picAceptar.SuspendLayout()
        Me.GroupBox2.SuspendLayout()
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
        Me.picAceptar.Location = New System.Drawing.Point(30, 196)
        Me.picAceptar.Name = "picAceptar"
        Me.picAceptar.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.picAceptar.Size = New System.Drawing.Size(190, 28)
        Me.picAceptar.TabIndex = 33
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
        'chkDatos_0
        '
        Me.chkDatos_0.AutoSize = True
        Me.chkDatos_0.BackColor = System.Drawing.Color.Transparent
        Me.chkDatos_0.CheckAlign = System.Drawing.ContentAlignment.BottomRight
        Me.chkDatos_0.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkDatos_0.Location = New System.Drawing.Point(136, 23)
        Me.chkDatos_0.Name = "chkDatos_0"
        Me.chkDatos_0.Size = New System.Drawing.Size(76, 19)
        Me.chkDatos_0.TabIndex = 35
        Me.chkDatos_0.Text = "¿Visible?"
        Me.chkDatos_0.UseVisualStyleBackColor = False
        '
        'TextBox1
        '
        Me.TextBox1.AcceptsReturn = True
        Me.TextBox1.BackColor = System.Drawing.SystemColors.Window
        Me.TextBox1.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.TextBox1.ForeColor = System.Drawing.SystemColors.WindowText
        Me.TextBox1.Location = New System.Drawing.Point(179, 50)
        Me.TextBox1.MaxLength = 0
        Me.TextBox1.Name = "TextBox1"
        Me.TextBox1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.TextBox1.Size = New System.Drawing.Size(60, 20)
        Me.TextBox1.TabIndex = 56
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.BackColor = System.Drawing.Color.Transparent
        Me.Label2.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label2.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label2.Location = New System.Drawing.Point(125, 53)
        Me.Label2.Name = "Label2"
        Me.Label2.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label2.Size = New System.Drawing.Size(49, 13)
        Me.Label2.TabIndex = 55
        Me.Label2.Text = "Tamaño:"
        '
        'Label7
        '
        Me.Label7.AutoSize = True
        Me.Label7.BackColor = System.Drawing.Color.Transparent
        Me.Label7.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label7.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label7.Location = New System.Drawing.Point(12, 9)
        Me.Label7.Name = "Label7"
        Me.Label7.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label7.Size = New System.Drawing.Size(91, 13)
        Me.Label7.TabIndex = 54
        Me.Label7.Text = "Color del símbolo:"
        Me.Label7.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'panDatos_0
        '
        Me.panDatos_0.BackColor = System.Drawing.Color.Transparent
        Me.panDatos_0.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.panDatos_0.Location = New System.Drawing.Point(15, 27)
        Me.panDatos_0.Name = "panDatos_0"
        Me.panDatos_0.Size = New System.Drawing.Size(88, 45)
        Me.panDatos_0.TabIndex = 53
        '
        'GroupBox2
        '
        Me.GroupBox2.BackColor = System.Drawing.Color.Transparent
        Me.GroupBox2.Controls.Add(Me.optTipoDat_4)
        Me.GroupBox2.Controls.Add(Me.optTipoDat_3)
        Me.GroupBox2.Controls.Add(Me.optTipoDat_2)
        Me.GroupBox2.Controls.Add(Me.optTipoDat_1)
        Me.GroupBox2.Location = New System.Drawing.Point(15, 90)
        Me.GroupBox2.Name = "GroupBox2"
        Me.GroupBox2.Size = New System.Drawing.Size(224, 87)
        Me.GroupBox2.TabIndex = 57
        Me.GroupBox2.TabStop = False
        Me.GroupBox2.Text = "Tipo de representación"
        '
        'optTipoDat_4
        '
        Me.optTipoDat_4.AutoSize = True
        Me.optTipoDat_4.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.optTipoDat_4.Location = New System.Drawing.Point(111, 52)
        Me.optTipoDat_4.Name = "optTipoDat_4"
        Me.optTipoDat_4.Size = New System.Drawing.Size(100, 17)
        Me.optTipoDat_4.TabIndex = 3
        Me.optTipoDat_4.TabStop = True
        Me.optTipoDat_4.Text = "Círcunferencias"
        Me.optTipoDat_4.UseVisualStyleBackColor = True
        '
        'optTipoDat_3
        '
        Me.optTipoDat_3.AutoSize = True
        Me.optTipoDat_3.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.optTipoDat_3.Location = New System.Drawing.Point(111, 21)
        Me.optTipoDat_3.Name = "optTipoDat_3"
        Me.optTipoDat_3.Size = New System.Drawing.Size(58, 17)
        Me.optTipoDat_3.TabIndex = 2
        Me.optTipoDat_3.TabStop = True
        Me.optTipoDat_3.Text = "Puntos"
        Me.optTipoDat_3.UseVisualStyleBackColor = True
        '
        'optTipoDat_2
        '
        Me.optTipoDat_2.AutoSize = True
        Me.optTipoDat_2.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.optTipoDat_2.Location = New System.Drawing.Point(27, 52)
        Me.optTipoDat_2.Name = "optTipoDat_2"
        Me.optTipoDat_2.Size = New System.Drawing.Size(55, 17)
        Me.optTipoDat_2.TabIndex = 1
        Me.optTipoDat_2.TabStop = True
        Me.optTipoDat_2.Text = "Barras"
        Me.optTipoDat_2.UseVisualStyleBackColor = True
        '
        'optTipoDat_1
        '
        Me.optTipoDat_1.AutoSize = True
        Me.optTipoDat_1.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.optTipoDat_1.Location = New System.Drawing.Point(27, 21)
        Me.optTipoDat_1.Name = "optTipoDat_1"
        Me.optTipoDat_1.Size = New System.Drawing.Size(58, 17)
        Me.optTipoDat_1.TabIndex = 0
        Me.optTipoDat_1.TabStop = True
        Me.optTipoDat_1.Text = "Líneas"
        Me.optTipoDat_1.UseVisualStyleBackColor = True
        '
        'frmProRepreSerie
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor1 = System.Drawing.Color.FromArgb(CType(CType(129, Byte), Integer), CType(CType(169, Byte), Integer), CType(CType(226, Byte), Integer))
        Me.BackColor2 = System.Drawing.Color.FromArgb(CType(CType(221, Byte), Integer), CType(CType(236, Byte), Integer), CType(CType(254, Byte), Integer))
        Me.ClientSize = New System.Drawing.Size(251, 239)
        Me.Controls.Add(Me.GroupBox2)
        Me.Controls.Add(Me.TextBox1)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.Label7)
        Me.Controls.Add(Me.panDatos_0)
        Me.Controls.Add(Me.chkDatos_0)
        Me.Controls.Add(Me.picAceptar)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.Gradiente = funGDI.funRelleno.tipoGradiente.Vertical
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmProRepreSerie"
        Me.ShowInTaskbar = False
        Me.Text = "frmProGrafico"
        Me.picAceptar.ResumeLayout(False)
        Me.GroupBox2.ResumeLayout(False)
        Me.GroupBox2.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Public WithEvents picAceptar As System.Windows.Forms.Panel
    Public WithEvents bbb As System.Windows.Forms.Button
    Public WithEvents BAceptar_0 As System.Windows.Forms.Button
    Public WithEvents BAceptar_1 As System.Windows.Forms.Button
    Friend WithEvents chkDatos_0 As System.Windows.Forms.CheckBox
    Public WithEvents TextBox1 As System.Windows.Forms.TextBox
    Public WithEvents Label2 As System.Windows.Forms.Label
    Public WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents panDatos_0 As System.Windows.Forms.Panel
    Friend WithEvents GroupBox2 As System.Windows.Forms.GroupBox
    Friend WithEvents optTipoDat_4 As System.Windows.Forms.RadioButton
    Friend WithEvents optTipoDat_3 As System.Windows.Forms.RadioButton
    Friend WithEvents optTipoDat_2 As System.Windows.Forms.RadioButton
    Friend WithEvents optTipoDat_1 As System.Windows.Forms.RadioButton
End Class
