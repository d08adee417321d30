<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmAcaroConf
#Region "Windows Form Designer generated code "
    <System.Diagnostics.DebuggerNonUserCode()> Protected Overloads Overrides Sub Dispose(ByVal Disposing As Boolean)
        If Disposing Then
            If Not components Is Nothing Then
                components.Dispose()
            End If
        End If
        MyBase.Dispose(Disposing)
    End Sub
    'Requerido por el Diseñador de Windows Forms
    Private components As System.ComponentModel.IContainer
    Public WithEvents picAceptar As System.Windows.Forms.Panel
    Public WithEvents bbb As System.Windows.Forms.Button
    Public WithEvents BAceptar_0 As System.Windows.Forms.Button
    Public WithEvents BAceptar_1 As System.Windows.Forms.Button
    'NOTA: el Diseñador de Windows Forms requiere el siguiente procedimiento
    'Se puede modificar usando el Diseñador de Windows Forms.  
    'No lo modifique con el editor de código.
    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmAcaroConf))
        Me.picAceptar = New System.Windows.Forms.Panel()
        Me.bbb = New System.Windows.Forms.Button()
        Me.BAceptar_0 = New System.Windows.Forms.Button()
        Me.BAceptar_1 = New System.Windows.Forms.Button()
        Me.GroupBox1 = New System.Windows.Forms.GroupBox()
        Me.txtBuscar_1 = New System.Windows.Forms.TextBox()
        Me.cmdBuscar_1 = New System.Windows.Forms.Button()
        Me.lblDatos_1 = New System.Windows.Forms.Label()
        Me.txtBuscar_0 = New System.Windows.Forms.TextBox()
        Me.cmdBuscar_0 = New System.Windows.Forms.Button()
        Me.lblDatos_0 = New System.Windows.Forms.Label()
        Me.txtBuscar_2 = New System.Windows.Forms.TextBox()
        Me.cmdBuscar_2 = New System.Windows.Forms.Button()
        Me.lblDatos_2 = New System.Windows.Forms.Label()
        Me.picAceptar.SuspendLayout()
        Me.GroupBox1.SuspendLayout()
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
        Me.picAceptar.Location = New System.Drawing.Point(126, 144)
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
        'GroupBox1
        '
        Me.GroupBox1.BackColor = System.Drawing.Color.Transparent
        Me.GroupBox1.Controls.Add(Me.txtBuscar_1)
        Me.GroupBox1.Controls.Add(Me.cmdBuscar_1)
        Me.GroupBox1.Controls.Add(Me.lblDatos_1)
        Me.GroupBox1.Controls.Add(Me.txtBuscar_0)
        Me.GroupBox1.Controls.Add(Me.cmdBuscar_0)
        Me.GroupBox1.Controls.Add(Me.lblDatos_0)
        Me.GroupBox1.Controls.Add(Me.txtBuscar_2)
        Me.GroupBox1.Controls.Add(Me.cmdBuscar_2)
        Me.GroupBox1.Controls.Add(Me.lblDatos_2)
        Me.GroupBox1.Location = New System.Drawing.Point(19, 6)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(405, 122)
        Me.GroupBox1.TabIndex = 23
        Me.GroupBox1.TabStop = False
        Me.GroupBox1.Text = "Archivos necesarios"
        '
        'txtBuscar_1
        '
        Me.txtBuscar_1.AcceptsReturn = True
        Me.txtBuscar_1.BackColor = System.Drawing.Color.White
        Me.txtBuscar_1.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.txtBuscar_1.ForeColor = System.Drawing.SystemColors.WindowText
        Me.txtBuscar_1.Location = New System.Drawing.Point(0, 112)
        Me.txtBuscar_1.MaxLength = 0
        Me.txtBuscar_1.Name = "txtBuscar_1"
        Me.txtBuscar_1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.txtBuscar_1.Size = New System.Drawing.Size(374, 20)
        Me.txtBuscar_1.TabIndex = 18
        '
        'cmdBuscar_1
        '
        Me.cmdBuscar_1.BackColor = System.Drawing.Color.Transparent
        Me.cmdBuscar_1.Cursor = System.Windows.Forms.Cursors.Default
        Me.cmdBuscar_1.ForeColor = System.Drawing.SystemColors.ControlText
        Me.cmdBuscar_1.Location = New System.Drawing.Point(374, 112)
        Me.cmdBuscar_1.Name = "cmdBuscar_1"
        Me.cmdBuscar_1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cmdBuscar_1.Size = New System.Drawing.Size(30, 20)
        Me.cmdBuscar_1.TabIndex = 17
        Me.cmdBuscar_1.Text = "..."
        Me.cmdBuscar_1.UseVisualStyleBackColor = False
        '
        'lblDatos_1
        '
        Me.lblDatos_1.AutoSize = True
        Me.lblDatos_1.BackColor = System.Drawing.Color.Transparent
        Me.lblDatos_1.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblDatos_1.ForeColor = System.Drawing.Color.Black
        Me.lblDatos_1.Location = New System.Drawing.Point(0, 98)
        Me.lblDatos_1.Name = "lblDatos_1"
        Me.lblDatos_1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lblDatos_1.Size = New System.Drawing.Size(299, 13)
        Me.lblDatos_1.TabIndex = 19
        Me.lblDatos_1.Text = "Archivo binario con el Modelo Digital de elevaciones 1:25.000"
        '
        'txtBuscar_0
        '
        Me.txtBuscar_0.AcceptsReturn = True
        Me.txtBuscar_0.BackColor = System.Drawing.Color.White
        Me.txtBuscar_0.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.txtBuscar_0.ForeColor = System.Drawing.SystemColors.WindowText
        Me.txtBuscar_0.Location = New System.Drawing.Point(1, 31)
        Me.txtBuscar_0.MaxLength = 0
        Me.txtBuscar_0.Name = "txtBuscar_0"
        Me.txtBuscar_0.ReadOnly = True
        Me.txtBuscar_0.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.txtBuscar_0.Size = New System.Drawing.Size(372, 20)
        Me.txtBuscar_0.TabIndex = 15
        '
        'cmdBuscar_0
        '
        Me.cmdBuscar_0.BackColor = System.Drawing.Color.Transparent
        Me.cmdBuscar_0.Cursor = System.Windows.Forms.Cursors.Default
        Me.cmdBuscar_0.ForeColor = System.Drawing.SystemColors.ControlText
        Me.cmdBuscar_0.Location = New System.Drawing.Point(374, 31)
        Me.cmdBuscar_0.Name = "cmdBuscar_0"
        Me.cmdBuscar_0.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cmdBuscar_0.Size = New System.Drawing.Size(30, 20)
        Me.cmdBuscar_0.TabIndex = 14
        Me.cmdBuscar_0.Text = "..."
        Me.cmdBuscar_0.UseVisualStyleBackColor = False
        '
        'lblDatos_0
        '
        Me.lblDatos_0.AutoSize = True
        Me.lblDatos_0.BackColor = System.Drawing.Color.Transparent
        Me.lblDatos_0.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblDatos_0.ForeColor = System.Drawing.Color.Black
        Me.lblDatos_0.Location = New System.Drawing.Point(1, 17)
        Me.lblDatos_0.Name = "lblDatos_0"
        Me.lblDatos_0.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lblDatos_0.Size = New System.Drawing.Size(189, 13)
        Me.lblDatos_0.TabIndex = 16
        Me.lblDatos_0.Text = "Base de datos de las tablas de llenado"
        '
        'txtBuscar_2
        '
        Me.txtBuscar_2.AcceptsReturn = True
        Me.txtBuscar_2.BackColor = System.Drawing.Color.White
        Me.txtBuscar_2.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.txtBuscar_2.ForeColor = System.Drawing.SystemColors.WindowText
        Me.txtBuscar_2.Location = New System.Drawing.Point(0, 71)
        Me.txtBuscar_2.MaxLength = 0
        Me.txtBuscar_2.Name = "txtBuscar_2"
        Me.txtBuscar_2.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.txtBuscar_2.Size = New System.Drawing.Size(374, 20)
        Me.txtBuscar_2.TabIndex = 12
        '
        'cmdBuscar_2
        '
        Me.cmdBuscar_2.BackColor = System.Drawing.Color.Transparent
        Me.cmdBuscar_2.Cursor = System.Windows.Forms.Cursors.Default
        Me.cmdBuscar_2.ForeColor = System.Drawing.SystemColors.ControlText
        Me.cmdBuscar_2.Location = New System.Drawing.Point(374, 71)
        Me.cmdBuscar_2.Name = "cmdBuscar_2"
        Me.cmdBuscar_2.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cmdBuscar_2.Size = New System.Drawing.Size(30, 20)
        Me.cmdBuscar_2.TabIndex = 11
        Me.cmdBuscar_2.Text = "..."
        Me.cmdBuscar_2.UseVisualStyleBackColor = False
        '
        'lblDatos_2
        '
        Me.lblDatos_2.AutoSize = True
        Me.lblDatos_2.BackColor = System.Drawing.Color.Transparent
        Me.lblDatos_2.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblDatos_2.ForeColor = System.Drawing.Color.Black
        Me.lblDatos_2.Location = New System.Drawing.Point(0, 57)
        Me.lblDatos_2.Name = "lblDatos_2"
        Me.lblDatos_2.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lblDatos_2.Size = New System.Drawing.Size(307, 13)
        Me.lblDatos_2.TabIndex = 13
        Me.lblDatos_2.Text = "Directorio con las series temporales de piezometría (TRASERO)"
        '
        'frmAcaroConf
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(442, 180)
        Me.Controls.Add(Me.GroupBox1)
        Me.Controls.Add(Me.picAceptar)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.Gradiente = funGDI.funRelleno.tipoGradiente.Vertical
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.KeyPreview = True
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmAcaroConf"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Configuración para que funcione la utilidad Ácaro"
        Me.picAceptar.ResumeLayout(False)
        Me.GroupBox1.ResumeLayout(False)
        Me.GroupBox1.PerformLayout()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Public WithEvents txtBuscar_2 As System.Windows.Forms.TextBox
    Public WithEvents cmdBuscar_2 As System.Windows.Forms.Button
    Public WithEvents lblDatos_2 As System.Windows.Forms.Label
    Public WithEvents txtBuscar_0 As System.Windows.Forms.TextBox
    Public WithEvents cmdBuscar_0 As System.Windows.Forms.Button
    Public WithEvents lblDatos_0 As System.Windows.Forms.Label
    Public WithEvents txtBuscar_1 As System.Windows.Forms.TextBox
    Public WithEvents cmdBuscar_1 As System.Windows.Forms.Button
    Public WithEvents lblDatos_1 As System.Windows.Forms.Label
#End Region
End Class
