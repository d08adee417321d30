<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmAcaroMain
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmAcaroMain))
        Me.TabControl1 = New System.Windows.Forms.TabControl
        Me.TabPage1 = New System.Windows.Forms.TabPage
        Me.GroupBox2 = New System.Windows.Forms.GroupBox
        Me.Button_3 = New System.Windows.Forms.Button
        Me.Button_2 = New System.Windows.Forms.Button
        Me.Button_1 = New System.Windows.Forms.Button
        Me.GroupBox1 = New System.Windows.Forms.GroupBox
        Me.Button_5 = New System.Windows.Forms.Button
        Me.Button_4 = New System.Windows.Forms.Button
        Me.DateTimePicker2 = New System.Windows.Forms.DateTimePicker
        Me.DateTimePicker1 = New System.Windows.Forms.DateTimePicker
        Me.TabPage2 = New System.Windows.Forms.TabPage
        Me.TabControl1.SuspendLayout()
        Me.TabPage1.SuspendLayout()
        Me.GroupBox2.SuspendLayout()
        Me.GroupBox1.SuspendLayout()
        Me.SuspendLayout()
        '
        'TabControl1
        '
        Me.TabControl1.Controls.Add(Me.TabPage1)
        Me.TabControl1.Controls.Add(Me.TabPage2)
        Me.TabControl1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.TabControl1.Location = New System.Drawing.Point(0, 0)
        Me.TabControl1.Name = "TabControl1"
        Me.TabControl1.SelectedIndex = 0
        Me.TabControl1.Size = New System.Drawing.Size(226, 347)
        Me.TabControl1.TabIndex = 1
        '
        'TabPage1
        '
        Me.TabPage1.Controls.Add(Me.GroupBox2)
        Me.TabPage1.Controls.Add(Me.GroupBox1)
        Me.TabPage1.Controls.Add(Me.DateTimePicker2)
        Me.TabPage1.Controls.Add(Me.DateTimePicker1)
        Me.TabPage1.Location = New System.Drawing.Point(4, 22)
        Me.TabPage1.Name = "TabPage1"
        Me.TabPage1.Padding = New System.Windows.Forms.Padding(3)
        Me.TabPage1.Size = New System.Drawing.Size(218, 321)
        Me.TabPage1.TabIndex = 0
        Me.TabPage1.Text = "Estimación Reservas"
        Me.TabPage1.UseVisualStyleBackColor = True
        '
        'GroupBox2
        '
        Me.GroupBox2.Controls.Add(Me.Button_3)
        Me.GroupBox2.Controls.Add(Me.Button_2)
        Me.GroupBox2.Controls.Add(Me.Button_1)
        Me.GroupBox2.Location = New System.Drawing.Point(10, 123)
        Me.GroupBox2.Name = "GroupBox2"
        Me.GroupBox2.Size = New System.Drawing.Size(197, 97)
        Me.GroupBox2.TabIndex = 8
        Me.GroupBox2.TabStop = False
        '
        'Button_3
        '
        Me.Button_3.Location = New System.Drawing.Point(16, 40)
        Me.Button_3.Name = "Button_3"
        Me.Button_3.Size = New System.Drawing.Size(163, 23)
        Me.Button_3.TabIndex = 4
        Me.Button_3.Text = "Crear Tabla de Llenado"
        Me.Button_3.UseVisualStyleBackColor = True
        '
        'Button_2
        '
        Me.Button_2.Location = New System.Drawing.Point(16, 69)
        Me.Button_2.Name = "Button_2"
        Me.Button_2.Size = New System.Drawing.Size(163, 23)
        Me.Button_2.TabIndex = 3
        Me.Button_2.Text = "Uso Tabla de Llenado"
        Me.Button_2.UseVisualStyleBackColor = True
        '
        'Button_1
        '
        Me.Button_1.Location = New System.Drawing.Point(16, 11)
        Me.Button_1.Name = "Button_1"
        Me.Button_1.Size = New System.Drawing.Size(163, 23)
        Me.Button_1.TabIndex = 2
        Me.Button_1.Text = "Iniciar asistente"
        Me.Button_1.UseVisualStyleBackColor = True
        '
        'GroupBox1
        '
        Me.GroupBox1.Anchor = System.Windows.Forms.AnchorStyles.Bottom
        Me.GroupBox1.Controls.Add(Me.Button_5)
        Me.GroupBox1.Controls.Add(Me.Button_4)
        Me.GroupBox1.Location = New System.Drawing.Point(10, 228)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(200, 86)
        Me.GroupBox1.TabIndex = 7
        Me.GroupBox1.TabStop = False
        Me.GroupBox1.Text = "Evolución de reservas de acuíferos"
        '
        'Button_5
        '
        Me.Button_5.BackColor = System.Drawing.Color.FromArgb(CType(CType(128, Byte), Integer), CType(CType(128, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.Button_5.Image = CType(resources.GetObject("Button_5.Image"), System.Drawing.Image)
        Me.Button_5.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.Button_5.Location = New System.Drawing.Point(18, 50)
        Me.Button_5.Name = "Button_5"
        Me.Button_5.Size = New System.Drawing.Size(163, 25)
        Me.Button_5.TabIndex = 6
        Me.Button_5.Text = "Ver gráficos de evolución"
        Me.Button_5.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.Button_5.UseVisualStyleBackColor = False
        '
        'Button_4
        '
        Me.Button_4.BackColor = System.Drawing.Color.FromArgb(CType(CType(128, Byte), Integer), CType(CType(128, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.Button_4.Image = CType(resources.GetObject("Button_4.Image"), System.Drawing.Image)
        Me.Button_4.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.Button_4.Location = New System.Drawing.Point(18, 19)
        Me.Button_4.Name = "Button_4"
        Me.Button_4.Size = New System.Drawing.Size(163, 25)
        Me.Button_4.TabIndex = 5
        Me.Button_4.Text = "Generar series temporales"
        Me.Button_4.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.Button_4.UseVisualStyleBackColor = False
        '
        'DateTimePicker2
        '
        Me.DateTimePicker2.CustomFormat = "dd/MM/yyyy"
        Me.DateTimePicker2.Format = System.Windows.Forms.DateTimePickerFormat.Custom
        Me.DateTimePicker2.Location = New System.Drawing.Point(8, 90)
        Me.DateTimePicker2.Name = "DateTimePicker2"
        Me.DateTimePicker2.Size = New System.Drawing.Size(200, 20)
        Me.DateTimePicker2.TabIndex = 1
        '
        'DateTimePicker1
        '
        Me.DateTimePicker1.CustomFormat = "dd/MM/yyyy"
        Me.DateTimePicker1.Format = System.Windows.Forms.DateTimePickerFormat.Custom
        Me.DateTimePicker1.Location = New System.Drawing.Point(8, 43)
        Me.DateTimePicker1.Name = "DateTimePicker1"
        Me.DateTimePicker1.Size = New System.Drawing.Size(200, 20)
        Me.DateTimePicker1.TabIndex = 0
        Me.DateTimePicker1.Value = New Date(2007, 6, 8, 0, 0, 0, 0)
        '
        'TabPage2
        '
        Me.TabPage2.Location = New System.Drawing.Point(4, 22)
        Me.TabPage2.Name = "TabPage2"
        Me.TabPage2.Padding = New System.Windows.Forms.Padding(3)
        Me.TabPage2.Size = New System.Drawing.Size(242, 318)
        Me.TabPage2.TabIndex = 1
        Me.TabPage2.Text = "Isopiezas"
        Me.TabPage2.UseVisualStyleBackColor = True
        '
        'frmAcaroMain
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(226, 347)
        Me.ControlBox = False
        Me.Controls.Add(Me.TabControl1)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Name = "frmAcaroMain"
        Me.Text = "Ácaro"
        Me.TabControl1.ResumeLayout(False)
        Me.TabPage1.ResumeLayout(False)
        Me.GroupBox2.ResumeLayout(False)
        Me.GroupBox1.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents TabControl1 As System.Windows.Forms.TabControl
    Friend WithEvents TabPage1 As System.Windows.Forms.TabPage
    Friend WithEvents Button_4 As System.Windows.Forms.Button
    Friend WithEvents Button_3 As System.Windows.Forms.Button
    Friend WithEvents Button_2 As System.Windows.Forms.Button
    Friend WithEvents Button_1 As System.Windows.Forms.Button
    Friend WithEvents DateTimePicker2 As System.Windows.Forms.DateTimePicker
    Friend WithEvents DateTimePicker1 As System.Windows.Forms.DateTimePicker
    Friend WithEvents TabPage2 As System.Windows.Forms.TabPage
    Friend WithEvents Button_5 As System.Windows.Forms.Button
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents GroupBox2 As System.Windows.Forms.GroupBox
End Class
