<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmPresasConf
#Region "Windows Form Designer generated code "
	<System.Diagnostics.DebuggerNonUserCode()> Protected Overloads Overrides Sub Dispose(ByVal Disposing As Boolean)
		If Disposing Then
			If Not components Is Nothing Then
				components.Dispose()
			End If
		End If
		MyBase.Dispose(Disposing)
	End Sub
	'Required by the Windows Form Designer
	Private components As System.ComponentModel.IContainer
    Public WithEvents picDesde_0 As System.Windows.Forms.Panel
    Public WithEvents txtBuscar_0 As System.Windows.Forms.TextBox
    Public WithEvents cmdBuscar_0 As System.Windows.Forms.Button
    Public WithEvents lblDatos_0 As System.Windows.Forms.Label
    Public WithEvents picAceptar As System.Windows.Forms.Panel
    Public WithEvents bbb As System.Windows.Forms.Button
    Public WithEvents BAceptar_0 As System.Windows.Forms.Button
    Public WithEvents BAceptar_1 As System.Windows.Forms.Button
    Public WithEvents cmdBuscar_1 As System.Windows.Forms.Button
    Public WithEvents txtBuscar_1 As System.Windows.Forms.TextBox
    Public WithEvents lblDatos_1 As System.Windows.Forms.Label
    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmPresasConf))
        Me.picDesde_0 = New System.Windows.Forms.Panel
        Me.txtBuscar_0 = New System.Windows.Forms.TextBox
        Me.cmdBuscar_0 = New System.Windows.Forms.Button
        Me.lblDatos_0 = New System.Windows.Forms.Label
        Me.picAceptar = New System.Windows.Forms.Panel
        Me.bbb = New System.Windows.Forms.Button
        Me.BAceptar_0 = New System.Windows.Forms.Button
        Me.BAceptar_1 = New System.Windows.Forms.Button
        Me.cmdBuscar_1 = New System.Windows.Forms.Button
        Me.txtBuscar_1 = New System.Windows.Forms.TextBox
        Me.lblDatos_1 = New System.Windows.Forms.Label
        Me.picDesde_0.SuspendLayout()
        Me.picAceptar.SuspendLayout()
        Me.SuspendLayout()
        '
        'picDesde_0
        '
        Me.picDesde_0.BackColor = System.Drawing.Color.Transparent
        Me.picDesde_0.Controls.Add(Me.txtBuscar_0)
        Me.picDesde_0.Controls.Add(Me.cmdBuscar_0)
        Me.picDesde_0.Controls.Add(Me.lblDatos_0)
        Me.picDesde_0.Cursor = System.Windows.Forms.Cursors.Default
        Me.picDesde_0.ForeColor = System.Drawing.SystemColors.WindowText
        Me.picDesde_0.Location = New System.Drawing.Point(19, 12)
        Me.picDesde_0.Name = "picDesde_0"
        Me.picDesde_0.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.picDesde_0.Size = New System.Drawing.Size(405, 69)
        Me.picDesde_0.TabIndex = 5
        Me.picDesde_0.TabStop = True
        '
        'txtBuscar_0
        '
        Me.txtBuscar_0.AcceptsReturn = True
        Me.txtBuscar_0.BackColor = System.Drawing.Color.White
        Me.txtBuscar_0.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.txtBuscar_0.ForeColor = System.Drawing.SystemColors.WindowText
        Me.txtBuscar_0.Location = New System.Drawing.Point(1, 25)
        Me.txtBuscar_0.MaxLength = 0
        Me.txtBuscar_0.Name = "txtBuscar_0"
        Me.txtBuscar_0.ReadOnly = True
        Me.txtBuscar_0.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.txtBuscar_0.Size = New System.Drawing.Size(372, 20)
        Me.txtBuscar_0.TabIndex = 6
        '
        'cmdBuscar_0
        '
        Me.cmdBuscar_0.BackColor = System.Drawing.Color.Transparent
        Me.cmdBuscar_0.Cursor = System.Windows.Forms.Cursors.Default
        Me.cmdBuscar_0.ForeColor = System.Drawing.SystemColors.ControlText
        Me.cmdBuscar_0.Location = New System.Drawing.Point(374, 24)
        Me.cmdBuscar_0.Name = "cmdBuscar_0"
        Me.cmdBuscar_0.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cmdBuscar_0.Size = New System.Drawing.Size(30, 24)
        Me.cmdBuscar_0.TabIndex = 5
        Me.cmdBuscar_0.Text = "..."
        Me.cmdBuscar_0.UseVisualStyleBackColor = False
        '
        'lblDatos_0
        '
        Me.lblDatos_0.AutoSize = True
        Me.lblDatos_0.BackColor = System.Drawing.Color.Transparent
        Me.lblDatos_0.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblDatos_0.ForeColor = System.Drawing.Color.Black
        Me.lblDatos_0.Location = New System.Drawing.Point(1, 11)
        Me.lblDatos_0.Name = "lblDatos_0"
        Me.lblDatos_0.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lblDatos_0.Size = New System.Drawing.Size(140, 13)
        Me.lblDatos_0.TabIndex = 7
        Me.lblDatos_0.Text = "Base de datos de las presas"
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
        Me.picAceptar.Location = New System.Drawing.Point(126, 150)
        Me.picAceptar.Name = "picAceptar"
        Me.picAceptar.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.picAceptar.Size = New System.Drawing.Size(190, 28)
        Me.picAceptar.TabIndex = 22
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
        'cmdBuscar_1
        '
        Me.cmdBuscar_1.BackColor = System.Drawing.Color.Transparent
        Me.cmdBuscar_1.Cursor = System.Windows.Forms.Cursors.Default
        Me.cmdBuscar_1.ForeColor = System.Drawing.SystemColors.ControlText
        Me.cmdBuscar_1.Location = New System.Drawing.Point(393, 103)
        Me.cmdBuscar_1.Name = "cmdBuscar_1"
        Me.cmdBuscar_1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cmdBuscar_1.Size = New System.Drawing.Size(30, 24)
        Me.cmdBuscar_1.TabIndex = 24
        Me.cmdBuscar_1.Text = "..."
        Me.cmdBuscar_1.UseVisualStyleBackColor = False
        '
        'txtBuscar_1
        '
        Me.txtBuscar_1.AcceptsReturn = True
        Me.txtBuscar_1.BackColor = System.Drawing.Color.White
        Me.txtBuscar_1.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.txtBuscar_1.ForeColor = System.Drawing.SystemColors.WindowText
        Me.txtBuscar_1.Location = New System.Drawing.Point(20, 104)
        Me.txtBuscar_1.MaxLength = 0
        Me.txtBuscar_1.Name = "txtBuscar_1"
        Me.txtBuscar_1.ReadOnly = True
        Me.txtBuscar_1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.txtBuscar_1.Size = New System.Drawing.Size(372, 20)
        Me.txtBuscar_1.TabIndex = 25
        '
        'lblDatos_1
        '
        Me.lblDatos_1.AutoSize = True
        Me.lblDatos_1.BackColor = System.Drawing.Color.Transparent
        Me.lblDatos_1.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblDatos_1.ForeColor = System.Drawing.Color.Black
        Me.lblDatos_1.Location = New System.Drawing.Point(19, 90)
        Me.lblDatos_1.Name = "lblDatos_1"
        Me.lblDatos_1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lblDatos_1.Size = New System.Drawing.Size(253, 13)
        Me.lblDatos_1.TabIndex = 26
        Me.lblDatos_1.Text = "Directorio con los archivos MDT 1:25.000 en binario"
        '
        'frmPresasConf
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor1 = System.Drawing.Color.LightSeaGreen
        Me.BackColor2 = System.Drawing.Color.FromArgb(CType(CType(221, Byte), Integer), CType(CType(236, Byte), Integer), CType(CType(254, Byte), Integer))
        Me.ClientSize = New System.Drawing.Size(442, 192)
        Me.Controls.Add(Me.txtBuscar_1)
        Me.Controls.Add(Me.cmdBuscar_1)
        Me.Controls.Add(Me.lblDatos_1)
        Me.Controls.Add(Me.picAceptar)
        Me.Controls.Add(Me.picDesde_0)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.Gradiente = funGDI.funRelleno.tipoGradiente.Vertical
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmPresasConf"
        Me.ShowInTaskbar = False
        Me.Text = "Configuración para que funcione la utilidad Presas"
        Me.picDesde_0.ResumeLayout(False)
        Me.picDesde_0.PerformLayout()
        Me.picAceptar.ResumeLayout(False)
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
#End Region
End Class
