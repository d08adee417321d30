<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmArchivo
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmArchivo))
        Me.picAceptar = New System.Windows.Forms.Panel
        Me.bbb = New System.Windows.Forms.Button
        Me.BAceptar_0 = New System.Windows.Forms.Button
        Me.BAceptar_1 = New System.Windows.Forms.Button
        Me.lblAviso = New System.Windows.Forms.Label
        Me.picDesde_0 = New System.Windows.Forms.Panel
        Me.txtBuscar_0 = New System.Windows.Forms.TextBox
        Me.cmdBuscar_0 = New System.Windows.Forms.Button
        Me.lblDatos_0 = New System.Windows.Forms.Label
        Me.picAceptar.SuspendLayout()
        Me.picDesde_0.SuspendLayout()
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
        Me.picAceptar.Location = New System.Drawing.Point(150, 117)
        Me.picAceptar.Name = "picAceptar"
        Me.picAceptar.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.picAceptar.Size = New System.Drawing.Size(190, 28)
        Me.picAceptar.TabIndex = 23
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
        Me.BAceptar_0.Text = "&Cancelar todo"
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
        'lblAviso
        '
        Me.lblAviso.BackColor = System.Drawing.Color.Transparent
        Me.lblAviso.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblAviso.Dock = System.Windows.Forms.DockStyle.Top
        Me.lblAviso.ForeColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.lblAviso.Location = New System.Drawing.Point(0, 0)
        Me.lblAviso.Name = "lblAviso"
        Me.lblAviso.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lblAviso.Size = New System.Drawing.Size(488, 37)
        Me.lblAviso.TabIndex = 22
        Me.lblAviso.Text = "El archivo no se ..."
        Me.lblAviso.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'picDesde_0
        '
        Me.picDesde_0.BackColor = System.Drawing.Color.Transparent
        Me.picDesde_0.Controls.Add(Me.txtBuscar_0)
        Me.picDesde_0.Controls.Add(Me.cmdBuscar_0)
        Me.picDesde_0.Controls.Add(Me.lblDatos_0)
        Me.picDesde_0.Cursor = System.Windows.Forms.Cursors.Default
        Me.picDesde_0.ForeColor = System.Drawing.SystemColors.WindowText
        Me.picDesde_0.Location = New System.Drawing.Point(42, 40)
        Me.picDesde_0.Name = "picDesde_0"
        Me.picDesde_0.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.picDesde_0.Size = New System.Drawing.Size(405, 69)
        Me.picDesde_0.TabIndex = 21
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
        Me.cmdBuscar_0.Location = New System.Drawing.Point(373, 24)
        Me.cmdBuscar_0.Name = "cmdBuscar_0"
        Me.cmdBuscar_0.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cmdBuscar_0.Size = New System.Drawing.Size(30, 22)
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
        Me.lblDatos_0.Location = New System.Drawing.Point(1, 9)
        Me.lblDatos_0.Name = "lblDatos_0"
        Me.lblDatos_0.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lblDatos_0.Size = New System.Drawing.Size(90, 13)
        Me.lblDatos_0.TabIndex = 7
        Me.lblDatos_0.Text = "Archivo de origen"
        '
        'frmArchivo
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.FromArgb(CType(CType(129, Byte), Integer), CType(CType(169, Byte), Integer), CType(CType(226, Byte), Integer))
        Me.ClientSize = New System.Drawing.Size(488, 157)
        Me.Controls.Add(Me.picAceptar)
        Me.Controls.Add(Me.picDesde_0)
        Me.Controls.Add(Me.lblAviso)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmArchivo"
        Me.Text = "frmArchivo"
        Me.picAceptar.ResumeLayout(False)
        Me.picDesde_0.ResumeLayout(False)
        Me.picDesde_0.PerformLayout()
        Me.ResumeLayout(False)

    End Sub
    Public WithEvents picAceptar As System.Windows.Forms.Panel
    Public WithEvents bbb As System.Windows.Forms.Button
    Public WithEvents BAceptar_0 As System.Windows.Forms.Button
    Public WithEvents BAceptar_1 As System.Windows.Forms.Button
    Public WithEvents lblAviso As System.Windows.Forms.Label
    Public WithEvents picDesde_0 As System.Windows.Forms.Panel
    Public WithEvents txtBuscar_0 As System.Windows.Forms.TextBox
    Public WithEvents cmdBuscar_0 As System.Windows.Forms.Button
    Public WithEvents lblDatos_0 As System.Windows.Forms.Label
End Class
