<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmPrecipita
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmPrecipita))
        Me.CheckBox3 = New System.Windows.Forms.CheckBox
        Me.btnCerrar = New System.Windows.Forms.Button
        Me.GroupBox8 = New System.Windows.Forms.GroupBox
        Me.lblFecha_2 = New System.Windows.Forms.Label
        Me.lblFecha_1 = New System.Windows.Forms.Label
        Me.DateTimePicker2 = New System.Windows.Forms.DateTimePicker
        Me.DateTimePicker1 = New System.Windows.Forms.DateTimePicker
        Me.GroupBox7 = New System.Windows.Forms.GroupBox
        Me.txtDatos_22 = New System.Windows.Forms.Label
        Me.txtDatos_16 = New System.Windows.Forms.Label
        Me.txtDatos_21 = New System.Windows.Forms.Label
        Me.txtDatos_15 = New System.Windows.Forms.Label
        Me.lblFecha = New System.Windows.Forms.Label
        Me.Label22 = New System.Windows.Forms.Label
        Me.Label23 = New System.Windows.Forms.Label
        Me.Label10 = New System.Windows.Forms.Label
        Me.Label9 = New System.Windows.Forms.Label
        Me.Label39 = New System.Windows.Forms.Label
        Me.Label38 = New System.Windows.Forms.Label
        Me.Label36 = New System.Windows.Forms.Label
        Me.Label37 = New System.Windows.Forms.Label
        Me.chkMDT_1 = New System.Windows.Forms.CheckBox
        Me.GroupBox1 = New System.Windows.Forms.GroupBox
        Me.Label5 = New System.Windows.Forms.Label
        Me.txtDatos_11 = New System.Windows.Forms.TextBox
        Me.GroupBox8.SuspendLayout()
        Me.GroupBox7.SuspendLayout()
        Me.GroupBox1.SuspendLayout()
        Me.SuspendLayout()
        '
        'CheckBox3
        '
        Me.CheckBox3.Appearance = System.Windows.Forms.Appearance.Button
        Me.CheckBox3.ForeColor = System.Drawing.Color.Green
        Me.CheckBox3.Location = New System.Drawing.Point(125, 188)
        Me.CheckBox3.Name = "CheckBox3"
        Me.CheckBox3.Size = New System.Drawing.Size(75, 25)
        Me.CheckBox3.TabIndex = 34
        Me.CheckBox3.Text = "Activar"
        Me.CheckBox3.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.CheckBox3.UseVisualStyleBackColor = True
        '
        'btnCerrar
        '
        Me.btnCerrar.Location = New System.Drawing.Point(217, 188)
        Me.btnCerrar.Name = "btnCerrar"
        Me.btnCerrar.Size = New System.Drawing.Size(75, 25)
        Me.btnCerrar.TabIndex = 33
        Me.btnCerrar.Text = "Cerrar"
        Me.btnCerrar.UseVisualStyleBackColor = True
        '
        'GroupBox8
        '
        Me.GroupBox8.BackColor = System.Drawing.Color.Transparent
        Me.GroupBox8.Controls.Add(Me.lblFecha_2)
        Me.GroupBox8.Controls.Add(Me.lblFecha_1)
        Me.GroupBox8.Controls.Add(Me.DateTimePicker2)
        Me.GroupBox8.Controls.Add(Me.DateTimePicker1)
        Me.GroupBox8.ForeColor = System.Drawing.SystemColors.ControlText
        Me.GroupBox8.Location = New System.Drawing.Point(8, 7)
        Me.GroupBox8.Name = "GroupBox8"
        Me.GroupBox8.Size = New System.Drawing.Size(198, 81)
        Me.GroupBox8.TabIndex = 147
        Me.GroupBox8.TabStop = False
        Me.GroupBox8.Text = "Periodo cálculo aportaciones"
        '
        'lblFecha_2
        '
        Me.lblFecha_2.AutoSize = True
        Me.lblFecha_2.Location = New System.Drawing.Point(8, 53)
        Me.lblFecha_2.Name = "lblFecha_2"
        Me.lblFecha_2.Size = New System.Drawing.Size(35, 13)
        Me.lblFecha_2.TabIndex = 51
        Me.lblFecha_2.Text = "Hasta"
        '
        'lblFecha_1
        '
        Me.lblFecha_1.AutoSize = True
        Me.lblFecha_1.Location = New System.Drawing.Point(8, 25)
        Me.lblFecha_1.Name = "lblFecha_1"
        Me.lblFecha_1.Size = New System.Drawing.Size(38, 13)
        Me.lblFecha_1.TabIndex = 50
        Me.lblFecha_1.Text = "Desde"
        '
        'DateTimePicker2
        '
        Me.DateTimePicker2.Location = New System.Drawing.Point(52, 51)
        Me.DateTimePicker2.Name = "DateTimePicker2"
        Me.DateTimePicker2.Size = New System.Drawing.Size(128, 20)
        Me.DateTimePicker2.TabIndex = 49
        '
        'DateTimePicker1
        '
        Me.DateTimePicker1.Location = New System.Drawing.Point(52, 22)
        Me.DateTimePicker1.Name = "DateTimePicker1"
        Me.DateTimePicker1.Size = New System.Drawing.Size(128, 20)
        Me.DateTimePicker1.TabIndex = 48
        Me.DateTimePicker1.Value = New Date(2007, 6, 7, 0, 0, 0, 0)
        '
        'GroupBox7
        '
        Me.GroupBox7.Controls.Add(Me.txtDatos_22)
        Me.GroupBox7.Controls.Add(Me.txtDatos_16)
        Me.GroupBox7.Controls.Add(Me.txtDatos_21)
        Me.GroupBox7.Controls.Add(Me.txtDatos_15)
        Me.GroupBox7.Controls.Add(Me.lblFecha)
        Me.GroupBox7.Controls.Add(Me.Label22)
        Me.GroupBox7.Controls.Add(Me.Label23)
        Me.GroupBox7.Controls.Add(Me.Label10)
        Me.GroupBox7.Controls.Add(Me.Label9)
        Me.GroupBox7.Controls.Add(Me.Label39)
        Me.GroupBox7.Controls.Add(Me.Label38)
        Me.GroupBox7.Controls.Add(Me.Label36)
        Me.GroupBox7.Controls.Add(Me.Label37)
        Me.GroupBox7.Location = New System.Drawing.Point(211, 7)
        Me.GroupBox7.Name = "GroupBox7"
        Me.GroupBox7.Size = New System.Drawing.Size(198, 173)
        Me.GroupBox7.TabIndex = 148
        Me.GroupBox7.TabStop = False
        Me.GroupBox7.Text = "Cuenca"
        '
        'txtDatos_22
        '
        Me.txtDatos_22.BackColor = System.Drawing.SystemColors.Window
        Me.txtDatos_22.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.txtDatos_22.Location = New System.Drawing.Point(81, 138)
        Me.txtDatos_22.Name = "txtDatos_22"
        Me.txtDatos_22.Size = New System.Drawing.Size(85, 16)
        Me.txtDatos_22.TabIndex = 156
        Me.txtDatos_22.Text = "888.888"
        Me.txtDatos_22.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        'txtDatos_16
        '
        Me.txtDatos_16.BackColor = System.Drawing.SystemColors.Window
        Me.txtDatos_16.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.txtDatos_16.Location = New System.Drawing.Point(81, 106)
        Me.txtDatos_16.Name = "txtDatos_16"
        Me.txtDatos_16.Size = New System.Drawing.Size(85, 16)
        Me.txtDatos_16.TabIndex = 155
        Me.txtDatos_16.Text = "888.888"
        Me.txtDatos_16.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        'txtDatos_21
        '
        Me.txtDatos_21.BackColor = System.Drawing.SystemColors.Window
        Me.txtDatos_21.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.txtDatos_21.Location = New System.Drawing.Point(81, 75)
        Me.txtDatos_21.Name = "txtDatos_21"
        Me.txtDatos_21.Size = New System.Drawing.Size(85, 16)
        Me.txtDatos_21.TabIndex = 154
        Me.txtDatos_21.Text = "888.888"
        Me.txtDatos_21.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        'txtDatos_15
        '
        Me.txtDatos_15.BackColor = System.Drawing.SystemColors.Window
        Me.txtDatos_15.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.txtDatos_15.Location = New System.Drawing.Point(81, 22)
        Me.txtDatos_15.Name = "txtDatos_15"
        Me.txtDatos_15.Size = New System.Drawing.Size(85, 16)
        Me.txtDatos_15.TabIndex = 153
        Me.txtDatos_15.Text = "888.888"
        Me.txtDatos_15.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        'lblFecha
        '
        Me.lblFecha.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblFecha.Location = New System.Drawing.Point(5, 50)
        Me.lblFecha.Name = "lblFecha"
        Me.lblFecha.Size = New System.Drawing.Size(182, 13)
        Me.lblFecha.TabIndex = 144
        Me.lblFecha.Text = "De 1/10/1999 a 30/9/2000"
        Me.lblFecha.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label22
        '
        Me.Label22.AutoSize = True
        Me.Label22.BackColor = System.Drawing.Color.Transparent
        Me.Label22.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label22.Location = New System.Drawing.Point(167, 23)
        Me.Label22.Name = "Label22"
        Me.Label22.Size = New System.Drawing.Size(27, 13)
        Me.Label22.TabIndex = 119
        Me.Label22.Text = "km2"
        Me.Label22.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label23
        '
        Me.Label23.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label23.Location = New System.Drawing.Point(5, 17)
        Me.Label23.Name = "Label23"
        Me.Label23.Size = New System.Drawing.Size(69, 26)
        Me.Label23.TabIndex = 118
        Me.Label23.Text = "Superficie de la cuenca"
        Me.Label23.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label10
        '
        Me.Label10.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label10.Location = New System.Drawing.Point(4, 102)
        Me.Label10.Name = "Label10"
        Me.Label10.Size = New System.Drawing.Size(68, 26)
        Me.Label10.TabIndex = 121
        Me.Label10.Text = "Aportación anual"
        Me.Label10.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label9
        '
        Me.Label9.AutoSize = True
        Me.Label9.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label9.Location = New System.Drawing.Point(167, 107)
        Me.Label9.Name = "Label9"
        Me.Label9.Size = New System.Drawing.Size(21, 13)
        Me.Label9.TabIndex = 122
        Me.Label9.Text = "m3"
        Me.Label9.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label39
        '
        Me.Label39.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label39.Location = New System.Drawing.Point(4, 69)
        Me.Label39.Name = "Label39"
        Me.Label39.Size = New System.Drawing.Size(88, 26)
        Me.Label39.TabIndex = 124
        Me.Label39.Text = "Precipitación media anual"
        Me.Label39.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label38
        '
        Me.Label38.AutoSize = True
        Me.Label38.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label38.Location = New System.Drawing.Point(167, 76)
        Me.Label38.Name = "Label38"
        Me.Label38.Size = New System.Drawing.Size(21, 13)
        Me.Label38.TabIndex = 125
        Me.Label38.Text = "m3"
        Me.Label38.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label36
        '
        Me.Label36.AutoSize = True
        Me.Label36.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label36.Location = New System.Drawing.Point(167, 140)
        Me.Label36.Name = "Label36"
        Me.Label36.Size = New System.Drawing.Size(15, 13)
        Me.Label36.TabIndex = 128
        Me.Label36.Text = "%"
        Me.Label36.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label37
        '
        Me.Label37.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label37.Location = New System.Drawing.Point(5, 132)
        Me.Label37.Name = "Label37"
        Me.Label37.Size = New System.Drawing.Size(88, 26)
        Me.Label37.TabIndex = 127
        Me.Label37.Text = "Coeficiente escorrentía"
        Me.Label37.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'chkMDT_1
        '
        Me.chkMDT_1.Location = New System.Drawing.Point(9, 40)
        Me.chkMDT_1.Name = "chkMDT_1"
        Me.chkMDT_1.Size = New System.Drawing.Size(158, 44)
        Me.chkMDT_1.TabIndex = 149
        Me.chkMDT_1.Text = "Generar fichero con las precipitaciones máximas diarias anuales"
        Me.chkMDT_1.UseVisualStyleBackColor = True
        '
        'GroupBox1
        '
        Me.GroupBox1.Controls.Add(Me.txtDatos_11)
        Me.GroupBox1.Controls.Add(Me.Label5)
        Me.GroupBox1.Controls.Add(Me.chkMDT_1)
        Me.GroupBox1.Location = New System.Drawing.Point(8, 89)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(198, 91)
        Me.GroupBox1.TabIndex = 150
        Me.GroupBox1.TabStop = False
        Me.GroupBox1.Text = "Exportación de datos"
        '
        'Label5
        '
        Me.Label5.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label5.Location = New System.Drawing.Point(8, 15)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(56, 24)
        Me.Label5.TabIndex = 151
        Me.Label5.Text = "Código"
        Me.Label5.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'txtDatos_11
        '
        Me.txtDatos_11.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtDatos_11.Location = New System.Drawing.Point(52, 17)
        Me.txtDatos_11.Name = "txtDatos_11"
        Me.txtDatos_11.Size = New System.Drawing.Size(68, 20)
        Me.txtDatos_11.TabIndex = 150
        Me.txtDatos_11.Text = "8.888'88"
        Me.txtDatos_11.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'frmPrecipita
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(417, 222)
        Me.Controls.Add(Me.GroupBox1)
        Me.Controls.Add(Me.GroupBox7)
        Me.Controls.Add(Me.GroupBox8)
        Me.Controls.Add(Me.CheckBox3)
        Me.Controls.Add(Me.btnCerrar)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmPrecipita"
        Me.ShowInTaskbar = False
        Me.Text = "Cálculo de la aportación en el polígono seleccionado"
        Me.GroupBox8.ResumeLayout(False)
        Me.GroupBox8.PerformLayout()
        Me.GroupBox7.ResumeLayout(False)
        Me.GroupBox7.PerformLayout()
        Me.GroupBox1.ResumeLayout(False)
        Me.GroupBox1.PerformLayout()
        Me.ResumeLayout(False)

    End Sub
    Public WithEvents CheckBox3 As System.Windows.Forms.CheckBox
    Friend WithEvents btnCerrar As System.Windows.Forms.Button
    Friend WithEvents GroupBox8 As System.Windows.Forms.GroupBox
    Friend WithEvents lblFecha_2 As System.Windows.Forms.Label
    Friend WithEvents lblFecha_1 As System.Windows.Forms.Label
    Friend WithEvents DateTimePicker2 As System.Windows.Forms.DateTimePicker
    Friend WithEvents DateTimePicker1 As System.Windows.Forms.DateTimePicker
    Friend WithEvents GroupBox7 As System.Windows.Forms.GroupBox
    Friend WithEvents txtDatos_22 As System.Windows.Forms.Label
    Friend WithEvents txtDatos_16 As System.Windows.Forms.Label
    Friend WithEvents txtDatos_21 As System.Windows.Forms.Label
    Friend WithEvents txtDatos_15 As System.Windows.Forms.Label
    Friend WithEvents lblFecha As System.Windows.Forms.Label
    Friend WithEvents Label22 As System.Windows.Forms.Label
    Friend WithEvents Label23 As System.Windows.Forms.Label
    Friend WithEvents Label10 As System.Windows.Forms.Label
    Friend WithEvents Label9 As System.Windows.Forms.Label
    Friend WithEvents Label39 As System.Windows.Forms.Label
    Friend WithEvents Label38 As System.Windows.Forms.Label
    Friend WithEvents Label36 As System.Windows.Forms.Label
    Friend WithEvents Label37 As System.Windows.Forms.Label
    Friend WithEvents chkMDT_1 As System.Windows.Forms.CheckBox
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents txtDatos_11 As System.Windows.Forms.TextBox
    Friend WithEvents Label5 As System.Windows.Forms.Label
End Class
