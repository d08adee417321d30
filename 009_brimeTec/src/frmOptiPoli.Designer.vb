<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmOptiPoli
  Inherits System.Windows.Forms.Form

  'Form reemplaza a Dispose para limpiar la lista de componentes.
  <System.Diagnostics.DebuggerNonUserCode()> _
  Protected Overrides Sub Dispose(ByVal disposing As Boolean)
    If disposing AndAlso components IsNot Nothing Then
      components.Dispose()

    End If
    MyBase.Dispose(disposing)
  End Sub

  'Requerido por el Diseñador de Windows Forms
  Private components As System.ComponentModel.IContainer

  'NOTA: el Diseñador de Windows Forms necesita el siguiente procedimiento
  'Se puede modificar usando el Diseñador de Windows Forms.  
  'No lo modifique con el editor de código.
  <System.Diagnostics.DebuggerStepThrough()> _
  Private Sub InitializeComponent()
    Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmOptiPoli))
    Me.ComboBox_1 = New System.Windows.Forms.ComboBox
    Me.Label1 = New System.Windows.Forms.Label
    Me.grupo1_1 = New System.Windows.Forms.GroupBox
    Me.Label5 = New System.Windows.Forms.Label
    Me.TextBox2 = New System.Windows.Forms.TextBox
    Me.Label3 = New System.Windows.Forms.Label
    Me.TextBox1 = New System.Windows.Forms.TextBox
    Me.CheckBox1 = New System.Windows.Forms.CheckBox
    Me.GroupBox1 = New System.Windows.Forms.GroupBox
    Me.optValor_2 = New System.Windows.Forms.RadioButton
    Me.optValor_1 = New System.Windows.Forms.RadioButton
    Me.optValor_0 = New System.Windows.Forms.RadioButton
    Me.CheckBox2 = New System.Windows.Forms.CheckBox
    Me.btnCerrar = New System.Windows.Forms.Button
    Me.CheckBox3 = New System.Windows.Forms.CheckBox
    Me.grupo1_0 = New System.Windows.Forms.GroupBox
    Me.Label4 = New System.Windows.Forms.Label
    Me.Label2 = New System.Windows.Forms.Label
    Me.grupo1_2 = New System.Windows.Forms.GroupBox
    Me.Label7 = New System.Windows.Forms.Label
    Me.TextBox3 = New System.Windows.Forms.TextBox
    Me.GroupBox4 = New System.Windows.Forms.GroupBox
    Me.optValor_4 = New System.Windows.Forms.RadioButton
    Me.optValor_3 = New System.Windows.Forms.RadioButton
    Me.grupo1_3 = New System.Windows.Forms.GroupBox
    Me.btnGenerar = New System.Windows.Forms.Button
    Me.DataGrid1 = New braraZo.ctlDataGrid
    Me.grupo1_1.SuspendLayout()
    Me.GroupBox1.SuspendLayout()
    Me.grupo1_0.SuspendLayout()
    Me.grupo1_2.SuspendLayout()
    Me.GroupBox4.SuspendLayout()
    Me.grupo1_3.SuspendLayout()
    CType(Me.DataGrid1, System.ComponentModel.ISupportInitialize).BeginInit()
    Me.SuspendLayout()
    '
    'ComboBox_1
    '
    Me.ComboBox_1.Location = New System.Drawing.Point(9, 22)
    Me.ComboBox_1.Name = "ComboBox_1"
    Me.ComboBox_1.Size = New System.Drawing.Size(254, 21)
    Me.ComboBox_1.TabIndex = 26
    Me.ComboBox_1.Text = "Operaciones con polígonos"
    '
    'Label1
    '
    Me.Label1.AutoSize = True
    Me.Label1.BackColor = System.Drawing.Color.Transparent
    Me.Label1.Cursor = System.Windows.Forms.Cursors.Default
    Me.Label1.ForeColor = System.Drawing.Color.Black
    Me.Label1.Location = New System.Drawing.Point(9, 6)
    Me.Label1.Name = "Label1"
    Me.Label1.RightToLeft = System.Windows.Forms.RightToLeft.No
    Me.Label1.Size = New System.Drawing.Size(56, 13)
    Me.Label1.TabIndex = 27
    Me.Label1.Text = "Operación"
    '
    'grupo1_1
    '
    Me.grupo1_1.Controls.Add(Me.Label5)
    Me.grupo1_1.Controls.Add(Me.TextBox2)
    Me.grupo1_1.Controls.Add(Me.Label3)
    Me.grupo1_1.Controls.Add(Me.TextBox1)
    Me.grupo1_1.Controls.Add(Me.CheckBox1)
    Me.grupo1_1.Controls.Add(Me.GroupBox1)
    Me.grupo1_1.Location = New System.Drawing.Point(3, 46)
    Me.grupo1_1.Name = "grupo1_1"
    Me.grupo1_1.Size = New System.Drawing.Size(267, 184)
    Me.grupo1_1.TabIndex = 28
    Me.grupo1_1.TabStop = False
    '
    'Label5
    '
    Me.Label5.BackColor = System.Drawing.Color.Transparent
    Me.Label5.Cursor = System.Windows.Forms.Cursors.Default
    Me.Label5.ForeColor = System.Drawing.Color.Black
    Me.Label5.Location = New System.Drawing.Point(141, 96)
    Me.Label5.Name = "Label5"
    Me.Label5.RightToLeft = System.Windows.Forms.RightToLeft.No
    Me.Label5.Size = New System.Drawing.Size(60, 27)
    Me.Label5.TabIndex = 41
    Me.Label5.Text = "Nº máximo iteraciones"
    Me.Label5.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
    '
    'TextBox2
    '
    Me.TextBox2.Location = New System.Drawing.Point(142, 124)
    Me.TextBox2.Name = "TextBox2"
    Me.TextBox2.Size = New System.Drawing.Size(56, 20)
    Me.TextBox2.TabIndex = 40
    '
    'Label3
    '
    Me.Label3.BackColor = System.Drawing.Color.Transparent
    Me.Label3.Cursor = System.Windows.Forms.Cursors.Default
    Me.Label3.ForeColor = System.Drawing.Color.Black
    Me.Label3.Location = New System.Drawing.Point(65, 96)
    Me.Label3.Name = "Label3"
    Me.Label3.RightToLeft = System.Windows.Forms.RightToLeft.No
    Me.Label3.Size = New System.Drawing.Size(60, 27)
    Me.Label3.TabIndex = 38
    Me.Label3.Text = "Nº máximo vértices"
    Me.Label3.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
    '
    'TextBox1
    '
    Me.TextBox1.Location = New System.Drawing.Point(67, 124)
    Me.TextBox1.Name = "TextBox1"
    Me.TextBox1.Size = New System.Drawing.Size(56, 20)
    Me.TextBox1.TabIndex = 37
    '
    'CheckBox1
    '
    Me.CheckBox1.AutoSize = True
    Me.CheckBox1.Location = New System.Drawing.Point(47, 157)
    Me.CheckBox1.Name = "CheckBox1"
    Me.CheckBox1.Size = New System.Drawing.Size(173, 17)
    Me.CheckBox1.TabIndex = 36
    Me.CheckBox1.Text = "¿Obligar resultado envolvente?"
    Me.CheckBox1.UseVisualStyleBackColor = True
    '
    'GroupBox1
    '
    Me.GroupBox1.Controls.Add(Me.optValor_2)
    Me.GroupBox1.Controls.Add(Me.optValor_1)
    Me.GroupBox1.Controls.Add(Me.optValor_0)
    Me.GroupBox1.Location = New System.Drawing.Point(33, 7)
    Me.GroupBox1.Name = "GroupBox1"
    Me.GroupBox1.Size = New System.Drawing.Size(198, 83)
    Me.GroupBox1.TabIndex = 35
    Me.GroupBox1.TabStop = False
    '
    'optValor_2
    '
    Me.optValor_2.AutoSize = True
    Me.optValor_2.Location = New System.Drawing.Point(31, 58)
    Me.optValor_2.Name = "optValor_2"
    Me.optValor_2.Size = New System.Drawing.Size(116, 17)
    Me.optValor_2.TabIndex = 34
    Me.optValor_2.Text = "Simplificación mixta"
    '
    'optValor_1
    '
    Me.optValor_1.AutoSize = True
    Me.optValor_1.Location = New System.Drawing.Point(31, 34)
    Me.optValor_1.Name = "optValor_1"
    Me.optValor_1.Size = New System.Drawing.Size(134, 17)
    Me.optValor_1.TabIndex = 33
    Me.optValor_1.Text = "Simplificación por Lang"
    '
    'optValor_0
    '
    Me.optValor_0.AutoSize = True
    Me.optValor_0.Checked = True
    Me.optValor_0.Location = New System.Drawing.Point(31, 10)
    Me.optValor_0.Name = "optValor_0"
    Me.optValor_0.Size = New System.Drawing.Size(157, 17)
    Me.optValor_0.TabIndex = 32
    Me.optValor_0.TabStop = True
    Me.optValor_0.Text = "Simplificación por pendiente"
    '
    'CheckBox2
    '
    Me.CheckBox2.AutoSize = True
    Me.CheckBox2.Location = New System.Drawing.Point(66, 15)
    Me.CheckBox2.Name = "CheckBox2"
    Me.CheckBox2.Size = New System.Drawing.Size(122, 17)
    Me.CheckBox2.TabIndex = 42
    Me.CheckBox2.Text = "¿Visualizar vértices?"
    Me.CheckBox2.UseVisualStyleBackColor = True
    '
    'btnCerrar
    '
    Me.btnCerrar.Location = New System.Drawing.Point(145, 330)
    Me.btnCerrar.Name = "btnCerrar"
    Me.btnCerrar.Size = New System.Drawing.Size(75, 25)
    Me.btnCerrar.TabIndex = 29
    Me.btnCerrar.Text = "Cerrar"
    Me.btnCerrar.UseVisualStyleBackColor = True
    '
    'CheckBox3
    '
    Me.CheckBox3.Appearance = System.Windows.Forms.Appearance.Button
    Me.CheckBox3.ForeColor = System.Drawing.Color.Green
    Me.CheckBox3.Location = New System.Drawing.Point(53, 330)
    Me.CheckBox3.Name = "CheckBox3"
    Me.CheckBox3.Size = New System.Drawing.Size(75, 25)
    Me.CheckBox3.TabIndex = 30
    Me.CheckBox3.Text = "Activar"
    Me.CheckBox3.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
    Me.CheckBox3.UseVisualStyleBackColor = True
    '
    'grupo1_0
    '
    Me.grupo1_0.Controls.Add(Me.CheckBox2)
    Me.grupo1_0.Controls.Add(Me.Label4)
    Me.grupo1_0.Controls.Add(Me.Label2)
    Me.grupo1_0.Location = New System.Drawing.Point(3, 234)
    Me.grupo1_0.Name = "grupo1_0"
    Me.grupo1_0.Size = New System.Drawing.Size(267, 85)
    Me.grupo1_0.TabIndex = 31
    Me.grupo1_0.TabStop = False
    '
    'Label4
    '
    Me.Label4.Dock = System.Windows.Forms.DockStyle.Bottom
    Me.Label4.Location = New System.Drawing.Point(3, 36)
    Me.Label4.Name = "Label4"
    Me.Label4.Size = New System.Drawing.Size(261, 23)
    Me.Label4.TabIndex = 39
    Me.Label4.Text = "Número de vértices del polígono inicial: "
    Me.Label4.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
    '
    'Label2
    '
    Me.Label2.Dock = System.Windows.Forms.DockStyle.Bottom
    Me.Label2.Location = New System.Drawing.Point(3, 59)
    Me.Label2.Name = "Label2"
    Me.Label2.Size = New System.Drawing.Size(261, 23)
    Me.Label2.TabIndex = 0
    Me.Label2.Text = "Número de vértices del polígono resultante: 8888"
    Me.Label2.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
    '
    'grupo1_2
    '
    Me.grupo1_2.Controls.Add(Me.Label7)
    Me.grupo1_2.Controls.Add(Me.TextBox3)
    Me.grupo1_2.Controls.Add(Me.GroupBox4)
    Me.grupo1_2.Location = New System.Drawing.Point(312, 0)
    Me.grupo1_2.Name = "grupo1_2"
    Me.grupo1_2.Size = New System.Drawing.Size(267, 184)
    Me.grupo1_2.TabIndex = 32
    Me.grupo1_2.TabStop = False
    '
    'Label7
    '
    Me.Label7.BackColor = System.Drawing.Color.Transparent
    Me.Label7.Cursor = System.Windows.Forms.Cursors.Default
    Me.Label7.ForeColor = System.Drawing.Color.Black
    Me.Label7.Location = New System.Drawing.Point(103, 114)
    Me.Label7.Name = "Label7"
    Me.Label7.RightToLeft = System.Windows.Forms.RightToLeft.No
    Me.Label7.Size = New System.Drawing.Size(60, 27)
    Me.Label7.TabIndex = 38
    Me.Label7.Text = "Distancia (metros)"
    Me.Label7.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
    '
    'TextBox3
    '
    Me.TextBox3.Location = New System.Drawing.Point(105, 142)
    Me.TextBox3.Name = "TextBox3"
    Me.TextBox3.Size = New System.Drawing.Size(56, 20)
    Me.TextBox3.TabIndex = 37
    '
    'GroupBox4
    '
    Me.GroupBox4.Controls.Add(Me.optValor_4)
    Me.GroupBox4.Controls.Add(Me.optValor_3)
    Me.GroupBox4.Location = New System.Drawing.Point(33, 29)
    Me.GroupBox4.Name = "GroupBox4"
    Me.GroupBox4.Size = New System.Drawing.Size(198, 60)
    Me.GroupBox4.TabIndex = 35
    Me.GroupBox4.TabStop = False
    '
    'optValor_4
    '
    Me.optValor_4.AutoSize = True
    Me.optValor_4.Location = New System.Drawing.Point(54, 34)
    Me.optValor_4.Name = "optValor_4"
    Me.optValor_4.Size = New System.Drawing.Size(87, 17)
    Me.optValor_4.TabIndex = 33
    Me.optValor_4.Text = "Buffer interior"
    '
    'optValor_3
    '
    Me.optValor_3.AutoSize = True
    Me.optValor_3.Checked = True
    Me.optValor_3.Location = New System.Drawing.Point(54, 10)
    Me.optValor_3.Name = "optValor_3"
    Me.optValor_3.Size = New System.Drawing.Size(90, 17)
    Me.optValor_3.TabIndex = 32
    Me.optValor_3.TabStop = True
    Me.optValor_3.Text = "Buffer exterior"
    '
    'grupo1_3
    '
    Me.grupo1_3.Controls.Add(Me.btnGenerar)
    Me.grupo1_3.Controls.Add(Me.DataGrid1)
    Me.grupo1_3.Location = New System.Drawing.Point(388, 166)
    Me.grupo1_3.Name = "grupo1_3"
    Me.grupo1_3.Size = New System.Drawing.Size(267, 184)
    Me.grupo1_3.TabIndex = 33
    Me.grupo1_3.TabStop = False
    '
    'btnGenerar
    '
    Me.btnGenerar.Location = New System.Drawing.Point(80, 158)
    Me.btnGenerar.Name = "btnGenerar"
    Me.btnGenerar.Size = New System.Drawing.Size(107, 23)
    Me.btnGenerar.TabIndex = 37
    Me.btnGenerar.Text = "Generar polígono"
    Me.btnGenerar.UseVisualStyleBackColor = True
    '
    'DataGrid1
    '
    Me.DataGrid1.AllowColResize = False
    Me.DataGrid1.AllowNew = True
    Me.DataGrid1.AllowRowResize = False
    Me.DataGrid1.AllowSelect = False
    Me.DataGrid1.DataMember = ""
    Me.DataGrid1.Dock = System.Windows.Forms.DockStyle.Top
    Me.DataGrid1.HeaderFont = New System.Drawing.Font("Times New Roman", 16.90039!)
    Me.DataGrid1.HeaderForeColor = System.Drawing.SystemColors.ControlText
    Me.DataGrid1.Location = New System.Drawing.Point(3, 16)
    Me.DataGrid1.MultiSelect = False
    Me.DataGrid1.Name = "DataGrid1"
    Me.DataGrid1.NumFilasTitulo = 2
    Me.DataGrid1.Size = New System.Drawing.Size(261, 140)
    Me.DataGrid1.TabIndex = 36
    Me.DataGrid1.TablaEx = Nothing
    Me.DataGrid1.Titulo_Color1 = System.Drawing.Color.Silver
    Me.DataGrid1.Titulo_Color2 = System.Drawing.SystemColors.Control
    Me.DataGrid1.Titulo_ColorSel = System.Drawing.Color.AntiqueWhite
    Me.DataGrid1.Titulo_Relleno = funGDI.funRelleno.tipoGradiente.Ninguno
    '
    'frmOptiPoli
    '
    Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
    Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
    Me.ClientSize = New System.Drawing.Size(778, 363)
    Me.Controls.Add(Me.grupo1_3)
    Me.Controls.Add(Me.grupo1_2)
    Me.Controls.Add(Me.grupo1_0)
    Me.Controls.Add(Me.CheckBox3)
    Me.Controls.Add(Me.btnCerrar)
    Me.Controls.Add(Me.grupo1_1)
    Me.Controls.Add(Me.ComboBox_1)
    Me.Controls.Add(Me.Label1)
    Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
    Me.MaximizeBox = False
    Me.MinimizeBox = False
    Me.Name = "frmOptiPoli"
    Me.Text = "Optimización de polígonos"
    Me.grupo1_1.ResumeLayout(False)
    Me.grupo1_1.PerformLayout()
    Me.GroupBox1.ResumeLayout(False)
    Me.GroupBox1.PerformLayout()
    Me.grupo1_0.ResumeLayout(False)
    Me.grupo1_0.PerformLayout()
    Me.grupo1_2.ResumeLayout(False)
    Me.grupo1_2.PerformLayout()
    Me.GroupBox4.ResumeLayout(False)
    Me.GroupBox4.PerformLayout()
    Me.grupo1_3.ResumeLayout(False)
    CType(Me.DataGrid1, System.ComponentModel.ISupportInitialize).EndInit()
    Me.ResumeLayout(False)
    Me.PerformLayout()

  End Sub
  Friend WithEvents ComboBox_1 As System.Windows.Forms.ComboBox
  Public WithEvents Label1 As System.Windows.Forms.Label
  Friend WithEvents grupo1_1 As System.Windows.Forms.GroupBox
  Friend WithEvents btnCerrar As System.Windows.Forms.Button
  Friend WithEvents optValor_1 As System.Windows.Forms.RadioButton
  Friend WithEvents optValor_0 As System.Windows.Forms.RadioButton
  Friend WithEvents optValor_2 As System.Windows.Forms.RadioButton
  Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
  Public WithEvents Label3 As System.Windows.Forms.Label
  Friend WithEvents TextBox1 As System.Windows.Forms.TextBox
  Friend WithEvents CheckBox1 As System.Windows.Forms.CheckBox
  Public WithEvents Label5 As System.Windows.Forms.Label
  Friend WithEvents TextBox2 As System.Windows.Forms.TextBox
  Friend WithEvents CheckBox2 As System.Windows.Forms.CheckBox
  Public WithEvents CheckBox3 As System.Windows.Forms.CheckBox
  Friend WithEvents grupo1_0 As System.Windows.Forms.GroupBox
  Friend WithEvents Label4 As System.Windows.Forms.Label
  Friend WithEvents Label2 As System.Windows.Forms.Label
  Friend WithEvents grupo1_2 As System.Windows.Forms.GroupBox
  Public WithEvents Label7 As System.Windows.Forms.Label
  Friend WithEvents TextBox3 As System.Windows.Forms.TextBox
  Friend WithEvents GroupBox4 As System.Windows.Forms.GroupBox
  Friend WithEvents optValor_4 As System.Windows.Forms.RadioButton
  Friend WithEvents optValor_3 As System.Windows.Forms.RadioButton
  Friend WithEvents grupo1_3 As System.Windows.Forms.GroupBox
  Friend WithEvents DataGrid1 As braraZo.ctlDataGrid
  Friend WithEvents btnGenerar As System.Windows.Forms.Button
End Class
