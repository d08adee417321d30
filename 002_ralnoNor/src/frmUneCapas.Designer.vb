<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmUneCapas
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmUneCapas))
        Me.GroupBox2 = New System.Windows.Forms.GroupBox
        Me.cmdBuscar_1 = New System.Windows.Forms.Button
        Me.Label4 = New System.Windows.Forms.Label
        Me.btnTabla_3 = New System.Windows.Forms.Button
        Me.btnTabla_2 = New System.Windows.Forms.Button
        Me.ctlDataGrid_1 = New braraZo.ctlDataGrid
        Me.GroupBox1 = New System.Windows.Forms.GroupBox
        Me.Label2 = New System.Windows.Forms.Label
        Me.Button2 = New System.Windows.Forms.Button
        Me.txtBuscar_0 = New System.Windows.Forms.TextBox
        Me.cmdBuscar_0 = New System.Windows.Forms.Button
        Me.lblDatos_0 = New System.Windows.Forms.Label
        Me.ComboBox_1 = New System.Windows.Forms.ComboBox
        Me.Label1 = New System.Windows.Forms.Label
        Me.txtDatos_0 = New System.Windows.Forms.TextBox
        Me.Label3 = New System.Windows.Forms.Label
        Me.GroupBox2.SuspendLayout()
        CType(Me.ctlDataGrid_1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.GroupBox1.SuspendLayout()
        Me.SuspendLayout()
        '
        'GroupBox2
        '
        Me.GroupBox2.Controls.Add(Me.cmdBuscar_1)
        Me.GroupBox2.Controls.Add(Me.Label4)
        Me.GroupBox2.Controls.Add(Me.btnTabla_3)
        Me.GroupBox2.Controls.Add(Me.btnTabla_2)
        Me.GroupBox2.Controls.Add(Me.ctlDataGrid_1)
        Me.GroupBox2.Location = New System.Drawing.Point(4, 51)
        Me.GroupBox2.Name = "GroupBox2"
        Me.GroupBox2.Size = New System.Drawing.Size(372, 187)
        Me.GroupBox2.TabIndex = 21
        Me.GroupBox2.TabStop = False
        Me.GroupBox2.Text = "Capas que se van a unir"
        '
        'cmdBuscar_1
        '
        Me.cmdBuscar_1.BackColor = System.Drawing.SystemColors.Control
        Me.cmdBuscar_1.Cursor = System.Windows.Forms.Cursors.Default
        Me.cmdBuscar_1.ForeColor = System.Drawing.SystemColors.ControlText
        Me.cmdBuscar_1.Location = New System.Drawing.Point(130, 24)
        Me.cmdBuscar_1.Name = "cmdBuscar_1"
        Me.cmdBuscar_1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cmdBuscar_1.Size = New System.Drawing.Size(30, 20)
        Me.cmdBuscar_1.TabIndex = 70
        Me.cmdBuscar_1.Text = "..."
        Me.cmdBuscar_1.UseVisualStyleBackColor = False
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.BackColor = System.Drawing.Color.Transparent
        Me.Label4.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label4.ForeColor = System.Drawing.Color.Black
        Me.Label4.Location = New System.Drawing.Point(8, 26)
        Me.Label4.Name = "Label4"
        Me.Label4.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label4.Size = New System.Drawing.Size(116, 13)
        Me.Label4.TabIndex = 72
        Me.Label4.Text = "Agregar ficheros shape"
        '
        'btnTabla_3
        '
        Me.btnTabla_3.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.btnTabla_3.BackgroundImage = CType(resources.GetObject("btnTabla_3.BackgroundImage"), System.Drawing.Image)
        Me.btnTabla_3.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Center
        Me.btnTabla_3.Location = New System.Drawing.Point(337, 20)
        Me.btnTabla_3.Name = "btnTabla_3"
        Me.btnTabla_3.Size = New System.Drawing.Size(28, 28)
        Me.btnTabla_3.TabIndex = 69
        Me.btnTabla_3.UseVisualStyleBackColor = False
        '
        'btnTabla_2
        '
        Me.btnTabla_2.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.btnTabla_2.BackgroundImage = CType(resources.GetObject("btnTabla_2.BackgroundImage"), System.Drawing.Image)
        Me.btnTabla_2.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Center
        Me.btnTabla_2.Location = New System.Drawing.Point(306, 20)
        Me.btnTabla_2.Name = "btnTabla_2"
        Me.btnTabla_2.Size = New System.Drawing.Size(28, 28)
        Me.btnTabla_2.TabIndex = 68
        Me.btnTabla_2.UseVisualStyleBackColor = False
        '
        'ctlDataGrid_1
        '
        Me.ctlDataGrid_1.AllowColResize = False
        Me.ctlDataGrid_1.AllowNew = True
        Me.ctlDataGrid_1.AllowRowResize = False
        Me.ctlDataGrid_1.AllowSelect = False
        Me.ctlDataGrid_1.DataMember = ""
        Me.ctlDataGrid_1.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.ctlDataGrid_1.FilasFijas = 0
        Me.ctlDataGrid_1.HeaderFont = New System.Drawing.Font("Times New Roman", 16.90039!)
        Me.ctlDataGrid_1.HeaderForeColor = System.Drawing.SystemColors.ControlText
        Me.ctlDataGrid_1.Location = New System.Drawing.Point(3, 54)
        Me.ctlDataGrid_1.MultiSelect = False
        Me.ctlDataGrid_1.Name = "ctlDataGrid_1"
        Me.ctlDataGrid_1.NumFilasTitulo = 2
        Me.ctlDataGrid_1.Size = New System.Drawing.Size(366, 130)
        Me.ctlDataGrid_1.TabIndex = 6
        Me.ctlDataGrid_1.TablaEx = Nothing
        Me.ctlDataGrid_1.Titulo_Color1 = System.Drawing.Color.Silver
        Me.ctlDataGrid_1.Titulo_Color2 = System.Drawing.SystemColors.Control
        Me.ctlDataGrid_1.Titulo_ColorSel = System.Drawing.Color.AntiqueWhite
        Me.ctlDataGrid_1.Titulo_Relleno = funGDI.funRelleno.tipoGradiente.BackwardDiagonal
        '
        'GroupBox1
        '
        Me.GroupBox1.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.GroupBox1.Controls.Add(Me.txtDatos_0)
        Me.GroupBox1.Controls.Add(Me.Label3)
        Me.GroupBox1.Controls.Add(Me.Label2)
        Me.GroupBox1.Controls.Add(Me.Button2)
        Me.GroupBox1.Controls.Add(Me.txtBuscar_0)
        Me.GroupBox1.Controls.Add(Me.cmdBuscar_0)
        Me.GroupBox1.Controls.Add(Me.lblDatos_0)
        Me.GroupBox1.Location = New System.Drawing.Point(4, 245)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(372, 106)
        Me.GroupBox1.TabIndex = 20
        Me.GroupBox1.TabStop = False
        Me.GroupBox1.Text = "Generación de la capa final"
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.BackColor = System.Drawing.Color.Transparent
        Me.Label2.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label2.ForeColor = System.Drawing.Color.Black
        Me.Label2.Location = New System.Drawing.Point(289, 20)
        Me.Label2.Name = "Label2"
        Me.Label2.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label2.Size = New System.Drawing.Size(67, 13)
        Me.Label2.TabIndex = 31
        Me.Label2.Text = "Crear fichero"
        '
        'Button2
        '
        Me.Button2.Image = CType(resources.GetObject("Button2.Image"), System.Drawing.Image)
        Me.Button2.Location = New System.Drawing.Point(299, 39)
        Me.Button2.Name = "Button2"
        Me.Button2.Size = New System.Drawing.Size(48, 48)
        Me.Button2.TabIndex = 28
        Me.Button2.UseVisualStyleBackColor = True
        '
        'txtBuscar_0
        '
        Me.txtBuscar_0.AcceptsReturn = True
        Me.txtBuscar_0.BackColor = System.Drawing.Color.White
        Me.txtBuscar_0.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.txtBuscar_0.ForeColor = System.Drawing.SystemColors.WindowText
        Me.txtBuscar_0.Location = New System.Drawing.Point(27, 77)
        Me.txtBuscar_0.MaxLength = 0
        Me.txtBuscar_0.Name = "txtBuscar_0"
        Me.txtBuscar_0.ReadOnly = True
        Me.txtBuscar_0.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.txtBuscar_0.Size = New System.Drawing.Size(223, 20)
        Me.txtBuscar_0.TabIndex = 12
        '
        'cmdBuscar_0
        '
        Me.cmdBuscar_0.BackColor = System.Drawing.SystemColors.Control
        Me.cmdBuscar_0.Cursor = System.Windows.Forms.Cursors.Default
        Me.cmdBuscar_0.ForeColor = System.Drawing.SystemColors.ControlText
        Me.cmdBuscar_0.Location = New System.Drawing.Point(252, 77)
        Me.cmdBuscar_0.Name = "cmdBuscar_0"
        Me.cmdBuscar_0.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cmdBuscar_0.Size = New System.Drawing.Size(30, 20)
        Me.cmdBuscar_0.TabIndex = 11
        Me.cmdBuscar_0.Text = "..."
        Me.cmdBuscar_0.UseVisualStyleBackColor = False
        '
        'lblDatos_0
        '
        Me.lblDatos_0.AutoSize = True
        Me.lblDatos_0.BackColor = System.Drawing.Color.Transparent
        Me.lblDatos_0.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblDatos_0.ForeColor = System.Drawing.Color.Black
        Me.lblDatos_0.Location = New System.Drawing.Point(27, 62)
        Me.lblDatos_0.Name = "lblDatos_0"
        Me.lblDatos_0.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lblDatos_0.Size = New System.Drawing.Size(88, 13)
        Me.lblDatos_0.TabIndex = 13
        Me.lblDatos_0.Text = "Archivo de salida"
        '
        'ComboBox_1
        '
        Me.ComboBox_1.Location = New System.Drawing.Point(63, 21)
        Me.ComboBox_1.Name = "ComboBox_1"
        Me.ComboBox_1.Size = New System.Drawing.Size(254, 21)
        Me.ComboBox_1.TabIndex = 26
        Me.ComboBox_1.Text = "Seleccione el acuífero deseado"
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.BackColor = System.Drawing.Color.Transparent
        Me.Label1.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label1.ForeColor = System.Drawing.Color.Black
        Me.Label1.Location = New System.Drawing.Point(63, 5)
        Me.Label1.Name = "Label1"
        Me.Label1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label1.Size = New System.Drawing.Size(75, 13)
        Me.Label1.TabIndex = 27
        Me.Label1.Text = "Tipo de capas"
        '
        'txtDatos_0
        '
        Me.txtDatos_0.AcceptsReturn = True
        Me.txtDatos_0.BackColor = System.Drawing.Color.White
        Me.txtDatos_0.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.txtDatos_0.ForeColor = System.Drawing.SystemColors.WindowText
        Me.txtDatos_0.Location = New System.Drawing.Point(27, 33)
        Me.txtDatos_0.MaxLength = 0
        Me.txtDatos_0.Name = "txtDatos_0"
        Me.txtDatos_0.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.txtDatos_0.Size = New System.Drawing.Size(223, 20)
        Me.txtDatos_0.TabIndex = 32
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.BackColor = System.Drawing.Color.Transparent
        Me.Label3.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label3.ForeColor = System.Drawing.Color.Black
        Me.Label3.Location = New System.Drawing.Point(27, 18)
        Me.Label3.Name = "Label3"
        Me.Label3.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label3.Size = New System.Drawing.Size(97, 13)
        Me.Label3.TabIndex = 33
        Me.Label3.Text = "Nombre de la capa"
        '
        'frmUneCapas
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(380, 358)
        Me.Controls.Add(Me.ComboBox_1)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.GroupBox2)
        Me.Controls.Add(Me.GroupBox1)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmUneCapas"
        Me.ShowInTaskbar = False
        Me.Text = "Unión de capas del mismo tipo"
        Me.GroupBox2.ResumeLayout(False)
        Me.GroupBox2.PerformLayout()
        CType(Me.ctlDataGrid_1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.GroupBox1.ResumeLayout(False)
        Me.GroupBox1.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents GroupBox2 As System.Windows.Forms.GroupBox
    Friend WithEvents btnTabla_3 As System.Windows.Forms.Button
    Friend WithEvents btnTabla_2 As System.Windows.Forms.Button
    Friend WithEvents ctlDataGrid_1 As braraZo.ctlDataGrid
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Public WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents Button2 As System.Windows.Forms.Button
    Public WithEvents txtBuscar_0 As System.Windows.Forms.TextBox
    Public WithEvents cmdBuscar_0 As System.Windows.Forms.Button
    Public WithEvents lblDatos_0 As System.Windows.Forms.Label
    Public WithEvents cmdBuscar_1 As System.Windows.Forms.Button
    Public WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents ComboBox_1 As System.Windows.Forms.ComboBox
    Public WithEvents Label1 As System.Windows.Forms.Label
    Public WithEvents txtDatos_0 As System.Windows.Forms.TextBox
    Public WithEvents Label3 As System.Windows.Forms.Label
End Class
