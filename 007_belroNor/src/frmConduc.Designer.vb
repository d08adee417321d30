<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmConduc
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmConduc))
        Me.picAceptar = New System.Windows.Forms.Panel()
        Me.bbb = New System.Windows.Forms.Button()
        Me.BAceptar_0 = New System.Windows.Forms.Button()
        Me.BAceptar_1 = New System.Windows.Forms.Button()
        Me.GroupBox1 = New System.Windows.Forms.GroupBox()
        Me.Label7 = New System.Windows.Forms.Label()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.lblUNE = New System.Windows.Forms.Label()
        Me.Label8 = New System.Windows.Forms.Label()
        Me.lstTablas = New System.Windows.Forms.ListBox()
        Me.rejiCondu = New System.Windows.Forms.DataGridView()
        Me.txtDatos_0 = New System.Windows.Forms.Label()
        Me.txtDatos_1 = New System.Windows.Forms.Label()
        Me.txtDatos_2 = New System.Windows.Forms.Label()
        Me.txtDatos_3 = New System.Windows.Forms.Label()
        Me.picAceptar.SuspendLayout()
        Me.GroupBox1.SuspendLayout()
        CType(Me.rejiCondu, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'picAceptar
        '
        Me.picAceptar.Anchor = System.Windows.Forms.AnchorStyles.Bottom
        Me.picAceptar.BackColor = System.Drawing.Color.Transparent
        Me.picAceptar.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.picAceptar.Controls.Add(Me.bbb)
        Me.picAceptar.Controls.Add(Me.BAceptar_0)
        Me.picAceptar.Controls.Add(Me.BAceptar_1)
        Me.picAceptar.Cursor = System.Windows.Forms.Cursors.Default
        Me.picAceptar.ForeColor = System.Drawing.SystemColors.ControlText
        Me.picAceptar.Location = New System.Drawing.Point(187, 331)
        Me.picAceptar.Name = "picAceptar"
        Me.picAceptar.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.picAceptar.Size = New System.Drawing.Size(190, 28)
        Me.picAceptar.TabIndex = 42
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
        Me.GroupBox1.Controls.Add(Me.txtDatos_3)
        Me.GroupBox1.Controls.Add(Me.txtDatos_2)
        Me.GroupBox1.Controls.Add(Me.txtDatos_1)
        Me.GroupBox1.Controls.Add(Me.txtDatos_0)
        Me.GroupBox1.Controls.Add(Me.Label7)
        Me.GroupBox1.Controls.Add(Me.Label6)
        Me.GroupBox1.Controls.Add(Me.Label5)
        Me.GroupBox1.Controls.Add(Me.Label4)
        Me.GroupBox1.Controls.Add(Me.Label3)
        Me.GroupBox1.Controls.Add(Me.Label2)
        Me.GroupBox1.Controls.Add(Me.Label1)
        Me.GroupBox1.Location = New System.Drawing.Point(180, 225)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(360, 91)
        Me.GroupBox1.TabIndex = 41
        Me.GroupBox1.TabStop = False
        Me.GroupBox1.Text = "Conducción seleccionada"
        '
        'Label7
        '
        Me.Label7.AutoSize = True
        Me.Label7.BackColor = System.Drawing.Color.Transparent
        Me.Label7.Location = New System.Drawing.Point(304, 61)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(48, 13)
        Me.Label7.TabIndex = 12
        Me.Label7.Text = "(Kg/cm²)"
        '
        'Label6
        '
        Me.Label6.AutoSize = True
        Me.Label6.BackColor = System.Drawing.Color.Transparent
        Me.Label6.Location = New System.Drawing.Point(304, 26)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(29, 13)
        Me.Label6.TabIndex = 11
        Me.Label6.Text = "(mm)"
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.BackColor = System.Drawing.Color.Transparent
        Me.Label5.Location = New System.Drawing.Point(132, 61)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(29, 13)
        Me.Label5.TabIndex = 10
        Me.Label5.Text = "(mm)"
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.BackColor = System.Drawing.Color.Transparent
        Me.Label4.Location = New System.Drawing.Point(167, 54)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(57, 26)
        Me.Label4.TabIndex = 9
        Me.Label4.Text = "Presión de" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "Trabajo"
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.BackColor = System.Drawing.Color.Transparent
        Me.Label3.Location = New System.Drawing.Point(5, 61)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(45, 13)
        Me.Label3.TabIndex = 8
        Me.Label3.Text = "Espesor"
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.BackColor = System.Drawing.Color.Transparent
        Me.Label2.Location = New System.Drawing.Point(167, 26)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(49, 13)
        Me.Label2.TabIndex = 7
        Me.Label2.Text = "Diametro"
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.BackColor = System.Drawing.Color.Transparent
        Me.Label1.Location = New System.Drawing.Point(6, 26)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(44, 13)
        Me.Label1.TabIndex = 6
        Me.Label1.Text = "Material"
        '
        'lblUNE
        '
        Me.lblUNE.AutoSize = True
        Me.lblUNE.Location = New System.Drawing.Point(28, 25)
        Me.lblUNE.Name = "lblUNE"
        Me.lblUNE.Size = New System.Drawing.Size(0, 13)
        Me.lblUNE.TabIndex = 40
        '
        'Label8
        '
        Me.Label8.AutoSize = True
        Me.Label8.BackColor = System.Drawing.Color.Transparent
        Me.Label8.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label8.Location = New System.Drawing.Point(286, 12)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(166, 26)
        Me.Label8.TabIndex = 39
        Me.Label8.Text = "ESPESOR (mm)" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "Presión de Trabajo (kg/cm²)"
        Me.Label8.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lstTablas
        '
        Me.lstTablas.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lstTablas.FormattingEnabled = True
        Me.lstTablas.Location = New System.Drawing.Point(19, 41)
        Me.lstTablas.Name = "lstTablas"
        Me.lstTablas.Size = New System.Drawing.Size(137, 275)
        Me.lstTablas.TabIndex = 38
        '
        'rejiCondu
        '
        Me.rejiCondu.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.rejiCondu.Location = New System.Drawing.Point(180, 41)
        Me.rejiCondu.Name = "rejiCondu"
        Me.rejiCondu.Size = New System.Drawing.Size(360, 180)
        Me.rejiCondu.TabIndex = 37
        '
        'txtDatos_0
        '
        Me.txtDatos_0.BackColor = System.Drawing.SystemColors.Control
        Me.txtDatos_0.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.txtDatos_0.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtDatos_0.ForeColor = System.Drawing.Color.Maroon
        Me.txtDatos_0.Location = New System.Drawing.Point(56, 22)
        Me.txtDatos_0.Name = "txtDatos_0"
        Me.txtDatos_0.Size = New System.Drawing.Size(72, 20)
        Me.txtDatos_0.TabIndex = 13
        Me.txtDatos_0.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'txtDatos_1
        '
        Me.txtDatos_1.BackColor = System.Drawing.SystemColors.Control
        Me.txtDatos_1.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.txtDatos_1.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtDatos_1.ForeColor = System.Drawing.Color.Maroon
        Me.txtDatos_1.Location = New System.Drawing.Point(228, 22)
        Me.txtDatos_1.Name = "txtDatos_1"
        Me.txtDatos_1.Size = New System.Drawing.Size(72, 20)
        Me.txtDatos_1.TabIndex = 14
        Me.txtDatos_1.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'txtDatos_2
        '
        Me.txtDatos_2.BackColor = System.Drawing.SystemColors.Control
        Me.txtDatos_2.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.txtDatos_2.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtDatos_2.ForeColor = System.Drawing.Color.Maroon
        Me.txtDatos_2.Location = New System.Drawing.Point(56, 57)
        Me.txtDatos_2.Name = "txtDatos_2"
        Me.txtDatos_2.Size = New System.Drawing.Size(72, 20)
        Me.txtDatos_2.TabIndex = 15
        Me.txtDatos_2.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'txtDatos_3
        '
        Me.txtDatos_3.BackColor = System.Drawing.SystemColors.Control
        Me.txtDatos_3.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.txtDatos_3.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtDatos_3.ForeColor = System.Drawing.Color.Maroon
        Me.txtDatos_3.Location = New System.Drawing.Point(228, 57)
        Me.txtDatos_3.Name = "txtDatos_3"
        Me.txtDatos_3.Size = New System.Drawing.Size(72, 20)
        Me.txtDatos_3.TabIndex = 16
        Me.txtDatos_3.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'frmConduc
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor1 = System.Drawing.Color.FromArgb(CType(CType(129, Byte), Integer), CType(CType(169, Byte), Integer), CType(CType(226, Byte), Integer))
        Me.BackColor2 = System.Drawing.Color.FromArgb(CType(CType(221, Byte), Integer), CType(CType(236, Byte), Integer), CType(CType(254, Byte), Integer))
        Me.CancelButton = Me.BAceptar_0
        Me.ClientSize = New System.Drawing.Size(564, 369)
        Me.Controls.Add(Me.picAceptar)
        Me.Controls.Add(Me.GroupBox1)
        Me.Controls.Add(Me.lblUNE)
        Me.Controls.Add(Me.lstTablas)
        Me.Controls.Add(Me.rejiCondu)
        Me.Controls.Add(Me.Label8)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.Gradiente = funGDI.funRelleno.tipoGradiente.Vertical
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmConduc"
        Me.ShowInTaskbar = False
        Me.Text = "Selección de conducciones"
        Me.picAceptar.ResumeLayout(False)
        Me.GroupBox1.ResumeLayout(False)
        Me.GroupBox1.PerformLayout()
        CType(Me.rejiCondu, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Public WithEvents picAceptar As System.Windows.Forms.Panel
    Public WithEvents bbb As System.Windows.Forms.Button
    Public WithEvents BAceptar_0 As System.Windows.Forms.Button
    Public WithEvents BAceptar_1 As System.Windows.Forms.Button
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents lblUNE As System.Windows.Forms.Label
    Friend WithEvents Label8 As System.Windows.Forms.Label
    Friend WithEvents lstTablas As System.Windows.Forms.ListBox
    Friend WithEvents rejiCondu As System.Windows.Forms.DataGridView
    Friend WithEvents txtDatos_0 As System.Windows.Forms.Label
    Friend WithEvents txtDatos_1 As System.Windows.Forms.Label
    Friend WithEvents txtDatos_3 As System.Windows.Forms.Label
    Friend WithEvents txtDatos_2 As System.Windows.Forms.Label
End Class
