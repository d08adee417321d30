<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmAcuiferos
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmAcuiferos))
        Me.lblDatos_0 = New System.Windows.Forms.Label()
        Me.ComboBox_1 = New System.Windows.Forms.ComboBox()
        Me.picAceptar = New System.Windows.Forms.Panel()
        Me.bbb = New System.Windows.Forms.Button()
        Me.BAceptar_0 = New System.Windows.Forms.Button()
        Me.BAceptar_1 = New System.Windows.Forms.Button()
        Me.picAceptar.SuspendLayout()
        Me.SuspendLayout()
        '
        'lblDatos_0
        '
        Me.lblDatos_0.AutoSize = True
        Me.lblDatos_0.BackColor = System.Drawing.Color.Transparent
        Me.lblDatos_0.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblDatos_0.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblDatos_0.ForeColor = System.Drawing.Color.DarkBlue
        Me.lblDatos_0.Location = New System.Drawing.Point(41, 12)
        Me.lblDatos_0.Name = "lblDatos_0"
        Me.lblDatos_0.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lblDatos_0.Size = New System.Drawing.Size(56, 13)
        Me.lblDatos_0.TabIndex = 25
        Me.lblDatos_0.Text = "Acuífero"
        '
        'ComboBox_1
        '
        Me.ComboBox_1.Location = New System.Drawing.Point(41, 31)
        Me.ComboBox_1.Name = "ComboBox_1"
        Me.ComboBox_1.Size = New System.Drawing.Size(210, 21)
        Me.ComboBox_1.TabIndex = 24
        Me.ComboBox_1.Text = "Seleccione el acuífero deseado"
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
        Me.picAceptar.Location = New System.Drawing.Point(51, 68)
        Me.picAceptar.Name = "picAceptar"
        Me.picAceptar.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.picAceptar.Size = New System.Drawing.Size(190, 28)
        Me.picAceptar.TabIndex = 48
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
        'frmAcuiferos
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.FromArgb(CType(CType(129, Byte), Integer), CType(CType(169, Byte), Integer), CType(CType(226, Byte), Integer))
        Me.ClientSize = New System.Drawing.Size(292, 109)
        Me.Controls.Add(Me.picAceptar)
        Me.Controls.Add(Me.ComboBox_1)
        Me.Controls.Add(Me.lblDatos_0)
        Me.DegradadoCentral = True
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.Gradiente = funGDI.funRelleno.tipoGradiente.Vertical
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmAcuiferos"
        Me.Text = "Selección de acuíferos"
        Me.picAceptar.ResumeLayout(False)
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Public WithEvents lblDatos_0 As System.Windows.Forms.Label
    Friend WithEvents ComboBox_1 As System.Windows.Forms.ComboBox
    Public WithEvents picAceptar As System.Windows.Forms.Panel
    Public WithEvents bbb As System.Windows.Forms.Button
    Public WithEvents BAceptar_0 As System.Windows.Forms.Button
    Public WithEvents BAceptar_1 As System.Windows.Forms.Button
End Class
