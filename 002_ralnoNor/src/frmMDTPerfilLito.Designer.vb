<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmMDTPerfilLito
    Inherits System.Windows.Forms.Form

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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmMDTPerfilLito))
        Me.opt_Hasta = New System.Windows.Forms.RadioButton
        Me.opt_Desde = New System.Windows.Forms.RadioButton
        Me.Label6 = New System.Windows.Forms.Label
        Me.Label4 = New System.Windows.Forms.Label
        Me.txtDatos_22 = New System.Windows.Forms.TextBox
        Me.txtDatos_21 = New System.Windows.Forms.TextBox
        Me.Label5 = New System.Windows.Forms.Label
        Me.Label2 = New System.Windows.Forms.Label
        Me.txtDatos_12 = New System.Windows.Forms.TextBox
        Me.txtDatos_11 = New System.Windows.Forms.TextBox
        Me.Label3 = New System.Windows.Forms.Label
        Me.Label1 = New System.Windows.Forms.Label
        Me.Button2 = New System.Windows.Forms.Button
        Me.txtBuscar_0 = New System.Windows.Forms.TextBox
        Me.cmdBuscar_0 = New System.Windows.Forms.Button
        Me.lblDatos_0 = New System.Windows.Forms.Label
        Me.SuspendLayout()
        '
        'opt_Hasta
        '
        Me.opt_Hasta.AutoSize = True
        Me.opt_Hasta.Location = New System.Drawing.Point(13, 141)
        Me.opt_Hasta.Name = "opt_Hasta"
        Me.opt_Hasta.Size = New System.Drawing.Size(14, 13)
        Me.opt_Hasta.TabIndex = 43
        Me.opt_Hasta.UseVisualStyleBackColor = True
        '
        'opt_Desde
        '
        Me.opt_Desde.AutoSize = True
        Me.opt_Desde.Checked = True
        Me.opt_Desde.Location = New System.Drawing.Point(13, 112)
        Me.opt_Desde.Name = "opt_Desde"
        Me.opt_Desde.Size = New System.Drawing.Size(14, 13)
        Me.opt_Desde.TabIndex = 42
        Me.opt_Desde.TabStop = True
        Me.opt_Desde.UseVisualStyleBackColor = True
        '
        'Label6
        '
        Me.Label6.AutoSize = True
        Me.Label6.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label6.Location = New System.Drawing.Point(33, 141)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(40, 13)
        Me.Label6.TabIndex = 40
        Me.Label6.Text = "Hasta"
        Me.Label6.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label4.Location = New System.Drawing.Point(33, 112)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(43, 13)
        Me.Label4.TabIndex = 39
        Me.Label4.Text = "Desde"
        Me.Label4.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'txtDatos_22
        '
        Me.txtDatos_22.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.txtDatos_22.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtDatos_22.Location = New System.Drawing.Point(162, 137)
        Me.txtDatos_22.Name = "txtDatos_22"
        Me.txtDatos_22.Size = New System.Drawing.Size(78, 20)
        Me.txtDatos_22.TabIndex = 38
        Me.txtDatos_22.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'txtDatos_21
        '
        Me.txtDatos_21.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.txtDatos_21.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtDatos_21.Location = New System.Drawing.Point(84, 137)
        Me.txtDatos_21.Name = "txtDatos_21"
        Me.txtDatos_21.Size = New System.Drawing.Size(72, 20)
        Me.txtDatos_21.TabIndex = 37
        Me.txtDatos_21.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'Label5
        '
        Me.Label5.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label5.ForeColor = System.Drawing.Color.DarkRed
        Me.Label5.Location = New System.Drawing.Point(16, 50)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(280, 13)
        Me.Label5.TabIndex = 36
        Me.Label5.Text = "No está cargado el MDT"
        Me.Label5.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Label2
        '
        Me.Label2.BackColor = System.Drawing.Color.Transparent
        Me.Label2.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label2.Location = New System.Drawing.Point(98, 74)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(132, 15)
        Me.Label2.TabIndex = 32
        Me.Label2.Text = "Coordenadas UTM"
        '
        'txtDatos_12
        '
        Me.txtDatos_12.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.txtDatos_12.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtDatos_12.Location = New System.Drawing.Point(162, 109)
        Me.txtDatos_12.Name = "txtDatos_12"
        Me.txtDatos_12.Size = New System.Drawing.Size(78, 20)
        Me.txtDatos_12.TabIndex = 35
        Me.txtDatos_12.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'txtDatos_11
        '
        Me.txtDatos_11.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.txtDatos_11.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtDatos_11.Location = New System.Drawing.Point(84, 109)
        Me.txtDatos_11.Name = "txtDatos_11"
        Me.txtDatos_11.Size = New System.Drawing.Size(72, 20)
        Me.txtDatos_11.TabIndex = 34
        Me.txtDatos_11.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label3.Location = New System.Drawing.Point(194, 93)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(15, 13)
        Me.Label3.TabIndex = 33
        Me.Label3.Text = "Y"
        Me.Label3.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label1.Location = New System.Drawing.Point(116, 93)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(15, 13)
        Me.Label1.TabIndex = 31
        Me.Label1.Text = "X"
        Me.Label1.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Button2
        '
        Me.Button2.Image = CType(resources.GetObject("Button2.Image"), System.Drawing.Image)
        Me.Button2.Location = New System.Drawing.Point(252, 109)
        Me.Button2.Name = "Button2"
        Me.Button2.Size = New System.Drawing.Size(48, 48)
        Me.Button2.TabIndex = 41
        Me.Button2.UseVisualStyleBackColor = True
        '
        'txtBuscar_0
        '
        Me.txtBuscar_0.AcceptsReturn = True
        Me.txtBuscar_0.BackColor = System.Drawing.Color.White
        Me.txtBuscar_0.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.txtBuscar_0.ForeColor = System.Drawing.SystemColors.WindowText
        Me.txtBuscar_0.Location = New System.Drawing.Point(28, 24)
        Me.txtBuscar_0.MaxLength = 0
        Me.txtBuscar_0.Name = "txtBuscar_0"
        Me.txtBuscar_0.ReadOnly = True
        Me.txtBuscar_0.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.txtBuscar_0.Size = New System.Drawing.Size(225, 20)
        Me.txtBuscar_0.TabIndex = 83
        Me.txtBuscar_0.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'cmdBuscar_0
        '
        Me.cmdBuscar_0.BackColor = System.Drawing.SystemColors.Control
        Me.cmdBuscar_0.Cursor = System.Windows.Forms.Cursors.Default
        Me.cmdBuscar_0.ForeColor = System.Drawing.SystemColors.ControlText
        Me.cmdBuscar_0.Location = New System.Drawing.Point(254, 24)
        Me.cmdBuscar_0.Name = "cmdBuscar_0"
        Me.cmdBuscar_0.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cmdBuscar_0.Size = New System.Drawing.Size(30, 20)
        Me.cmdBuscar_0.TabIndex = 82
        Me.cmdBuscar_0.Text = "..."
        Me.cmdBuscar_0.UseVisualStyleBackColor = False
        '
        'lblDatos_0
        '
        Me.lblDatos_0.AutoSize = True
        Me.lblDatos_0.BackColor = System.Drawing.Color.Transparent
        Me.lblDatos_0.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblDatos_0.ForeColor = System.Drawing.Color.Black
        Me.lblDatos_0.Location = New System.Drawing.Point(28, 9)
        Me.lblDatos_0.Name = "lblDatos_0"
        Me.lblDatos_0.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lblDatos_0.Size = New System.Drawing.Size(118, 13)
        Me.lblDatos_0.TabIndex = 84
        Me.lblDatos_0.Text = "Archivo con la rejilla 3D"
        '
        'frmMDTPerfilLito
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(312, 175)
        Me.Controls.Add(Me.txtBuscar_0)
        Me.Controls.Add(Me.cmdBuscar_0)
        Me.Controls.Add(Me.lblDatos_0)
        Me.Controls.Add(Me.opt_Hasta)
        Me.Controls.Add(Me.opt_Desde)
        Me.Controls.Add(Me.Button2)
        Me.Controls.Add(Me.Label6)
        Me.Controls.Add(Me.Label4)
        Me.Controls.Add(Me.txtDatos_22)
        Me.Controls.Add(Me.txtDatos_21)
        Me.Controls.Add(Me.Label5)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.txtDatos_12)
        Me.Controls.Add(Me.txtDatos_11)
        Me.Controls.Add(Me.Label3)
        Me.Controls.Add(Me.Label1)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmMDTPerfilLito"
        Me.Text = "Perfil geológico entre dos puntos"
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents opt_Hasta As System.Windows.Forms.RadioButton
    Friend WithEvents opt_Desde As System.Windows.Forms.RadioButton
    Friend WithEvents Button2 As System.Windows.Forms.Button
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents txtDatos_22 As System.Windows.Forms.TextBox
    Friend WithEvents txtDatos_21 As System.Windows.Forms.TextBox
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents txtDatos_12 As System.Windows.Forms.TextBox
    Friend WithEvents txtDatos_11 As System.Windows.Forms.TextBox
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Public WithEvents txtBuscar_0 As System.Windows.Forms.TextBox
    Public WithEvents cmdBuscar_0 As System.Windows.Forms.Button
    Public WithEvents lblDatos_0 As System.Windows.Forms.Label
End Class
