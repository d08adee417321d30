<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmDirector
    Inherits System.Windows.Forms.Form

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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmDirector))
        Me.Mapcontrol1 = New braraZo.MapControl
        Me.PictureBox2 = New System.Windows.Forms.PictureBox
        Me.TabPage2 = New System.Windows.Forms.TabPage
        Me.ComboBox_2 = New System.Windows.Forms.ComboBox
        Me.TabPage3 = New System.Windows.Forms.TabPage
        Me.ComboBox_3 = New System.Windows.Forms.ComboBox
        Me.ComboBox_1 = New System.Windows.Forms.ComboBox
        Me.TabPage1 = New System.Windows.Forms.TabPage
        Me.TabControl1 = New System.Windows.Forms.TabControl
        Me.Label1 = New System.Windows.Forms.Label
        Me.picAceptar = New System.Windows.Forms.Panel
        Me.bbb = New System.Windows.Forms.Button
        Me.BAceptar_0 = New System.Windows.Forms.Button
        Me.BAceptar_1 = New System.Windows.Forms.Button
        Me.panMofa = New System.Windows.Forms.Panel
        Me.cmbMofa = New System.Windows.Forms.ComboBox
        Me.lblMofa = New System.Windows.Forms.Label
        CType(Me.PictureBox2, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.TabPage2.SuspendLayout()
        Me.TabPage3.SuspendLayout()
        Me.TabPage1.SuspendLayout()
        Me.TabControl1.SuspendLayout()
        Me.picAceptar.SuspendLayout()
        Me.panMofa.SuspendLayout()
        Me.SuspendLayout()
        '
        'Mapcontrol1
        '
        Me.Mapcontrol1.Location = New System.Drawing.Point(96, 24)
        Me.Mapcontrol1.MapaActivo = True
        Me.Mapcontrol1.Name = "Mapcontrol1"
        Me.Mapcontrol1.Recuadro = New System.Drawing.Rectangle(0, 0, 0, 0)
        Me.Mapcontrol1.Size = New System.Drawing.Size(80, 104)
        Me.Mapcontrol1.TabIndex = 0
        '
        'PictureBox2
        '
        Me.PictureBox2.Image = CType(resources.GetObject("PictureBox2.Image"), System.Drawing.Image)
        Me.PictureBox2.Location = New System.Drawing.Point(19, 12)
        Me.PictureBox2.Name = "PictureBox2"
        Me.PictureBox2.Size = New System.Drawing.Size(8, 8)
        Me.PictureBox2.TabIndex = 23
        Me.PictureBox2.TabStop = False
        Me.PictureBox2.Visible = False
        '
        'TabPage2
        '
        Me.TabPage2.Controls.Add(Me.ComboBox_2)
        Me.TabPage2.Location = New System.Drawing.Point(4, 22)
        Me.TabPage2.Name = "TabPage2"
        Me.TabPage2.Size = New System.Drawing.Size(212, 34)
        Me.TabPage2.TabIndex = 1
        Me.TabPage2.Text = "Cuenca"
        Me.TabPage2.Visible = False
        '
        'ComboBox_2
        '
        Me.ComboBox_2.Location = New System.Drawing.Point(2, 8)
        Me.ComboBox_2.Name = "ComboBox_2"
        Me.ComboBox_2.Size = New System.Drawing.Size(210, 21)
        Me.ComboBox_2.TabIndex = 1
        Me.ComboBox_2.Text = "Seleccione la cuenca deseada"
        '
        'TabPage3
        '
        Me.TabPage3.Controls.Add(Me.ComboBox_3)
        Me.TabPage3.Location = New System.Drawing.Point(4, 22)
        Me.TabPage3.Name = "TabPage3"
        Me.TabPage3.Size = New System.Drawing.Size(212, 34)
        Me.TabPage3.TabIndex = 2
        Me.TabPage3.Text = "Municipios"
        Me.TabPage3.Visible = False
        '
        'ComboBox_3
        '
        Me.ComboBox_3.Location = New System.Drawing.Point(2, 8)
        Me.ComboBox_3.Name = "ComboBox_3"
        Me.ComboBox_3.Size = New System.Drawing.Size(210, 21)
        Me.ComboBox_3.TabIndex = 1
        Me.ComboBox_3.Text = "Seleccione el municipio deseado"
        '
        'ComboBox_1
        '
        Me.ComboBox_1.Location = New System.Drawing.Point(2, 8)
        Me.ComboBox_1.Name = "ComboBox_1"
        Me.ComboBox_1.Size = New System.Drawing.Size(210, 21)
        Me.ComboBox_1.TabIndex = 0
        Me.ComboBox_1.Text = "Seleccione el acuífero deseado"
        '
        'TabPage1
        '
        Me.TabPage1.BackColor = System.Drawing.SystemColors.Control
        Me.TabPage1.Controls.Add(Me.ComboBox_1)
        Me.TabPage1.Location = New System.Drawing.Point(4, 22)
        Me.TabPage1.Name = "TabPage1"
        Me.TabPage1.Size = New System.Drawing.Size(212, 34)
        Me.TabPage1.TabIndex = 0
        Me.TabPage1.Text = "Acuíferos"
        '
        'TabControl1
        '
        Me.TabControl1.Controls.Add(Me.TabPage1)
        Me.TabControl1.Controls.Add(Me.TabPage2)
        Me.TabControl1.Controls.Add(Me.TabPage3)
        Me.TabControl1.Location = New System.Drawing.Point(0, 175)
        Me.TabControl1.Name = "TabControl1"
        Me.TabControl1.SelectedIndex = 0
        Me.TabControl1.Size = New System.Drawing.Size(220, 60)
        Me.TabControl1.TabIndex = 25
        '
        'Label1
        '
        Me.Label1.Location = New System.Drawing.Point(131, 148)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(212, 16)
        Me.Label1.TabIndex = 24
        Me.Label1.Text = "Seleccione en el mapa la zona deseada"
        Me.Label1.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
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
        Me.picAceptar.Location = New System.Drawing.Point(15, 242)
        Me.picAceptar.Name = "picAceptar"
        Me.picAceptar.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.picAceptar.Size = New System.Drawing.Size(190, 28)
        Me.picAceptar.TabIndex = 49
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
        'panMofa
        '
        Me.panMofa.BackColor = System.Drawing.Color.Transparent
        Me.panMofa.Controls.Add(Me.lblMofa)
        Me.panMofa.Controls.Add(Me.cmbMofa)
        Me.panMofa.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.panMofa.Location = New System.Drawing.Point(0, 277)
        Me.panMofa.Name = "panMofa"
        Me.panMofa.Size = New System.Drawing.Size(402, 50)
        Me.panMofa.TabIndex = 50
        '
        'cmbMofa
        '
        Me.cmbMofa.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.cmbMofa.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbMofa.Location = New System.Drawing.Point(0, 29)
        Me.cmbMofa.Name = "cmbMofa"
        Me.cmbMofa.Size = New System.Drawing.Size(402, 21)
        Me.cmbMofa.TabIndex = 185
        '
        'lblMofa
        '
        Me.lblMofa.AutoSize = True
        Me.lblMofa.BackColor = System.Drawing.Color.Transparent
        Me.lblMofa.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblMofa.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblMofa.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.lblMofa.Location = New System.Drawing.Point(5, 9)
        Me.lblMofa.Name = "lblMofa"
        Me.lblMofa.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lblMofa.Size = New System.Drawing.Size(149, 13)
        Me.lblMofa.TabIndex = 186
        Me.lblMofa.Text = "Acuíferos con modelos MOFA"
        '
        'frmDirector
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(402, 327)
        Me.Controls.Add(Me.panMofa)
        Me.Controls.Add(Me.picAceptar)
        Me.Controls.Add(Me.Mapcontrol1)
        Me.Controls.Add(Me.PictureBox2)
        Me.Controls.Add(Me.TabControl1)
        Me.Controls.Add(Me.Label1)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MaximizeBox = False
        Me.Name = "frmDirector"
        Me.ShowInTaskbar = False
        Me.Text = "frmDirector"
        CType(Me.PictureBox2, System.ComponentModel.ISupportInitialize).EndInit()
        Me.TabPage2.ResumeLayout(False)
        Me.TabPage3.ResumeLayout(False)
        Me.TabPage1.ResumeLayout(False)
        Me.TabControl1.ResumeLayout(False)
        Me.picAceptar.ResumeLayout(False)
        Me.panMofa.ResumeLayout(False)
        Me.panMofa.PerformLayout()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents Mapcontrol1 As braraZo.MapControl
    Friend WithEvents PictureBox2 As System.Windows.Forms.PictureBox
    Friend WithEvents TabPage2 As System.Windows.Forms.TabPage
    Friend WithEvents ComboBox_2 As System.Windows.Forms.ComboBox
    Friend WithEvents TabPage3 As System.Windows.Forms.TabPage
    Friend WithEvents ComboBox_3 As System.Windows.Forms.ComboBox
    Friend WithEvents ComboBox_1 As System.Windows.Forms.ComboBox
    Friend WithEvents TabPage1 As System.Windows.Forms.TabPage
    Friend WithEvents TabControl1 As System.Windows.Forms.TabControl
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Public WithEvents picAceptar As System.Windows.Forms.Panel
    Public WithEvents bbb As System.Windows.Forms.Button
    Public WithEvents BAceptar_0 As System.Windows.Forms.Button
    Public WithEvents BAceptar_1 As System.Windows.Forms.Button
    Friend WithEvents panMofa As System.Windows.Forms.Panel
    Public WithEvents lblMofa As System.Windows.Forms.Label
    Friend WithEvents cmbMofa As System.Windows.Forms.ComboBox
End Class
