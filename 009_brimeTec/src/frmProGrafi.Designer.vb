<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmProGrafi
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmProGrafi))
        Me.picAceptar = New System.Windows.Forms.Panel
        Me.bbb = New System.Windows.Forms.Button
        Me.BAceptar_0 = New System.Windows.Forms.Button
        Me.BAceptar_1 = New System.Windows.Forms.Button
        Me.txtDatos_3 = New System.Windows.Forms.TextBox
        Me.Label6 = New System.Windows.Forms.Label
        Me.txtDatos_2 = New System.Windows.Forms.TextBox
        Me.Label5 = New System.Windows.Forms.Label
        Me.txtDatos_0 = New System.Windows.Forms.TextBox
        Me.lblRotulo_0 = New System.Windows.Forms.Label
        Me.txtDatos_5 = New System.Windows.Forms.TextBox
        Me.Label1 = New System.Windows.Forms.Label
        Me.txtDatos_4 = New System.Windows.Forms.TextBox
        Me.Label2 = New System.Windows.Forms.Label
        Me.txtDatos_1 = New System.Windows.Forms.TextBox
        Me.Label3 = New System.Windows.Forms.Label
        Me.Label7 = New System.Windows.Forms.Label
        Me.txtDatos_6 = New System.Windows.Forms.TextBox
        Me.txtDatos_7 = New System.Windows.Forms.TextBox
        Me.Label4 = New System.Windows.Forms.Label
        Me.cmdBuscar_0 = New System.Windows.Forms.Button
        Me.picAceptar.SuspendLayout()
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
        Me.picAceptar.Location = New System.Drawing.Point(83, 187)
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
        'txtDatos_3
        '
        Me.txtDatos_3.AcceptsReturn = True
        Me.txtDatos_3.BackColor = System.Drawing.SystemColors.Window
        Me.txtDatos_3.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.txtDatos_3.ForeColor = System.Drawing.SystemColors.WindowText
        Me.txtDatos_3.Location = New System.Drawing.Point(74, 150)
        Me.txtDatos_3.MaxLength = 0
        Me.txtDatos_3.Name = "txtDatos_3"
        Me.txtDatos_3.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.txtDatos_3.Size = New System.Drawing.Size(64, 20)
        Me.txtDatos_3.TabIndex = 44
        '
        'Label6
        '
        Me.Label6.AutoSize = True
        Me.Label6.BackColor = System.Drawing.Color.Transparent
        Me.Label6.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label6.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label6.Location = New System.Drawing.Point(54, 153)
        Me.Label6.Name = "Label6"
        Me.Label6.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label6.Size = New System.Drawing.Size(14, 13)
        Me.Label6.TabIndex = 45
        Me.Label6.Text = "Y"
        '
        'txtDatos_2
        '
        Me.txtDatos_2.AcceptsReturn = True
        Me.txtDatos_2.BackColor = System.Drawing.SystemColors.Window
        Me.txtDatos_2.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.txtDatos_2.ForeColor = System.Drawing.SystemColors.WindowText
        Me.txtDatos_2.Location = New System.Drawing.Point(74, 126)
        Me.txtDatos_2.MaxLength = 0
        Me.txtDatos_2.Name = "txtDatos_2"
        Me.txtDatos_2.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.txtDatos_2.Size = New System.Drawing.Size(64, 20)
        Me.txtDatos_2.TabIndex = 42
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.BackColor = System.Drawing.Color.Transparent
        Me.Label5.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label5.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label5.Location = New System.Drawing.Point(54, 129)
        Me.Label5.Name = "Label5"
        Me.Label5.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label5.Size = New System.Drawing.Size(14, 13)
        Me.Label5.TabIndex = 43
        Me.Label5.Text = "X"
        '
        'txtDatos_0
        '
        Me.txtDatos_0.AcceptsReturn = True
        Me.txtDatos_0.BackColor = System.Drawing.SystemColors.Window
        Me.txtDatos_0.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.txtDatos_0.ForeColor = System.Drawing.SystemColors.WindowText
        Me.txtDatos_0.Location = New System.Drawing.Point(25, 25)
        Me.txtDatos_0.MaxLength = 0
        Me.txtDatos_0.Name = "txtDatos_0"
        Me.txtDatos_0.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.txtDatos_0.Size = New System.Drawing.Size(306, 20)
        Me.txtDatos_0.TabIndex = 46
        '
        'lblRotulo_0
        '
        Me.lblRotulo_0.AutoSize = True
        Me.lblRotulo_0.BackColor = System.Drawing.Color.Transparent
        Me.lblRotulo_0.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblRotulo_0.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblRotulo_0.Location = New System.Drawing.Point(25, 9)
        Me.lblRotulo_0.Name = "lblRotulo_0"
        Me.lblRotulo_0.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lblRotulo_0.Size = New System.Drawing.Size(96, 13)
        Me.lblRotulo_0.TabIndex = 47
        Me.lblRotulo_0.Text = "Nombre del gráfico"
        '
        'txtDatos_5
        '
        Me.txtDatos_5.AcceptsReturn = True
        Me.txtDatos_5.BackColor = System.Drawing.SystemColors.Window
        Me.txtDatos_5.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.txtDatos_5.ForeColor = System.Drawing.SystemColors.WindowText
        Me.txtDatos_5.Location = New System.Drawing.Point(218, 150)
        Me.txtDatos_5.MaxLength = 0
        Me.txtDatos_5.Name = "txtDatos_5"
        Me.txtDatos_5.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.txtDatos_5.Size = New System.Drawing.Size(64, 20)
        Me.txtDatos_5.TabIndex = 52
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.BackColor = System.Drawing.Color.Transparent
        Me.Label1.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label1.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label1.Location = New System.Drawing.Point(174, 153)
        Me.Label1.Name = "Label1"
        Me.Label1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label1.Size = New System.Drawing.Size(25, 13)
        Me.Label1.TabIndex = 53
        Me.Label1.Text = "Alto"
        '
        'txtDatos_4
        '
        Me.txtDatos_4.AcceptsReturn = True
        Me.txtDatos_4.BackColor = System.Drawing.SystemColors.Window
        Me.txtDatos_4.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.txtDatos_4.ForeColor = System.Drawing.SystemColors.WindowText
        Me.txtDatos_4.Location = New System.Drawing.Point(218, 126)
        Me.txtDatos_4.MaxLength = 0
        Me.txtDatos_4.Name = "txtDatos_4"
        Me.txtDatos_4.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.txtDatos_4.Size = New System.Drawing.Size(64, 20)
        Me.txtDatos_4.TabIndex = 50
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.BackColor = System.Drawing.Color.Transparent
        Me.Label2.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label2.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label2.Location = New System.Drawing.Point(174, 129)
        Me.Label2.Name = "Label2"
        Me.Label2.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label2.Size = New System.Drawing.Size(38, 13)
        Me.Label2.TabIndex = 51
        Me.Label2.Text = "Ancho"
        '
        'txtDatos_1
        '
        Me.txtDatos_1.AcceptsReturn = True
        Me.txtDatos_1.BackColor = System.Drawing.SystemColors.Window
        Me.txtDatos_1.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.txtDatos_1.Enabled = False
        Me.txtDatos_1.ForeColor = System.Drawing.SystemColors.WindowText
        Me.txtDatos_1.Location = New System.Drawing.Point(25, 64)
        Me.txtDatos_1.MaxLength = 0
        Me.txtDatos_1.Name = "txtDatos_1"
        Me.txtDatos_1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.txtDatos_1.Size = New System.Drawing.Size(145, 20)
        Me.txtDatos_1.TabIndex = 54
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.BackColor = System.Drawing.Color.Transparent
        Me.Label3.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label3.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label3.Location = New System.Drawing.Point(22, 48)
        Me.Label3.Name = "Label3"
        Me.Label3.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label3.Size = New System.Drawing.Size(28, 13)
        Me.Label3.TabIndex = 55
        Me.Label3.Text = "Tipo"
        '
        'Label7
        '
        Me.Label7.AutoSize = True
        Me.Label7.BackColor = System.Drawing.Color.Transparent
        Me.Label7.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label7.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label7.Location = New System.Drawing.Point(183, 49)
        Me.Label7.Name = "Label7"
        Me.Label7.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label7.Size = New System.Drawing.Size(80, 13)
        Me.Label7.TabIndex = 57
        Me.Label7.Text = "Encadenado a:"
        '
        'txtDatos_6
        '
        Me.txtDatos_6.AcceptsReturn = True
        Me.txtDatos_6.BackColor = System.Drawing.SystemColors.Window
        Me.txtDatos_6.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.txtDatos_6.Enabled = False
        Me.txtDatos_6.ForeColor = System.Drawing.SystemColors.WindowText
        Me.txtDatos_6.Location = New System.Drawing.Point(186, 64)
        Me.txtDatos_6.MaxLength = 0
        Me.txtDatos_6.Name = "txtDatos_6"
        Me.txtDatos_6.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.txtDatos_6.Size = New System.Drawing.Size(145, 20)
        Me.txtDatos_6.TabIndex = 58
        '
        'txtDatos_7
        '
        Me.txtDatos_7.AcceptsReturn = True
        Me.txtDatos_7.BackColor = System.Drawing.SystemColors.Window
        Me.txtDatos_7.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.txtDatos_7.ForeColor = System.Drawing.SystemColors.WindowText
        Me.txtDatos_7.Location = New System.Drawing.Point(59, 96)
        Me.txtDatos_7.MaxLength = 0
        Me.txtDatos_7.Name = "txtDatos_7"
        Me.txtDatos_7.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.txtDatos_7.Size = New System.Drawing.Size(240, 20)
        Me.txtDatos_7.TabIndex = 59
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.BackColor = System.Drawing.Color.Transparent
        Me.Label4.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label4.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label4.Location = New System.Drawing.Point(22, 99)
        Me.Label4.Name = "Label4"
        Me.Label4.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label4.Size = New System.Drawing.Size(34, 13)
        Me.Label4.TabIndex = 60
        Me.Label4.Text = "Texto"
        '
        'cmdBuscar_0
        '
        Me.cmdBuscar_0.BackColor = System.Drawing.Color.Transparent
        Me.cmdBuscar_0.Cursor = System.Windows.Forms.Cursors.Default
        Me.cmdBuscar_0.ForeColor = System.Drawing.SystemColors.ControlText
        Me.cmdBuscar_0.Location = New System.Drawing.Point(301, 96)
        Me.cmdBuscar_0.Name = "cmdBuscar_0"
        Me.cmdBuscar_0.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cmdBuscar_0.Size = New System.Drawing.Size(30, 20)
        Me.cmdBuscar_0.TabIndex = 61
        Me.cmdBuscar_0.Text = "..."
        Me.cmdBuscar_0.UseVisualStyleBackColor = False
        '
        'frmProGrafi
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor1 = System.Drawing.Color.LightSeaGreen
        Me.BackColor2 = System.Drawing.Color.FromArgb(CType(CType(221, Byte), Integer), CType(CType(236, Byte), Integer), CType(CType(254, Byte), Integer))
        Me.ClientSize = New System.Drawing.Size(356, 233)
        Me.Controls.Add(Me.cmdBuscar_0)
        Me.Controls.Add(Me.txtDatos_7)
        Me.Controls.Add(Me.Label4)
        Me.Controls.Add(Me.txtDatos_6)
        Me.Controls.Add(Me.Label7)
        Me.Controls.Add(Me.txtDatos_1)
        Me.Controls.Add(Me.Label3)
        Me.Controls.Add(Me.txtDatos_5)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.txtDatos_4)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.txtDatos_0)
        Me.Controls.Add(Me.lblRotulo_0)
        Me.Controls.Add(Me.txtDatos_3)
        Me.Controls.Add(Me.Label6)
        Me.Controls.Add(Me.txtDatos_2)
        Me.Controls.Add(Me.Label5)
        Me.Controls.Add(Me.picAceptar)
        Me.Gradiente = funGDI.funRelleno.tipoGradiente.Vertical
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Name = "frmProGrafi"
        Me.Text = "Propiedades del gráfico"
        Me.picAceptar.ResumeLayout(False)
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Public WithEvents picAceptar As System.Windows.Forms.Panel
    Public WithEvents bbb As System.Windows.Forms.Button
    Public WithEvents BAceptar_0 As System.Windows.Forms.Button
    Public WithEvents BAceptar_1 As System.Windows.Forms.Button
    Public WithEvents txtDatos_3 As System.Windows.Forms.TextBox
    Public WithEvents Label6 As System.Windows.Forms.Label
    Public WithEvents txtDatos_2 As System.Windows.Forms.TextBox
    Public WithEvents Label5 As System.Windows.Forms.Label
    Public WithEvents txtDatos_0 As System.Windows.Forms.TextBox
    Public WithEvents lblRotulo_0 As System.Windows.Forms.Label
    Public WithEvents txtDatos_5 As System.Windows.Forms.TextBox
    Public WithEvents Label1 As System.Windows.Forms.Label
    Public WithEvents txtDatos_4 As System.Windows.Forms.TextBox
    Public WithEvents Label2 As System.Windows.Forms.Label
    Public WithEvents txtDatos_1 As System.Windows.Forms.TextBox
    Public WithEvents Label3 As System.Windows.Forms.Label
    Public WithEvents Label7 As System.Windows.Forms.Label
    Public WithEvents txtDatos_6 As System.Windows.Forms.TextBox
    Public WithEvents txtDatos_7 As System.Windows.Forms.TextBox
    Public WithEvents Label4 As System.Windows.Forms.Label
    Public WithEvents cmdBuscar_0 As System.Windows.Forms.Button
End Class
