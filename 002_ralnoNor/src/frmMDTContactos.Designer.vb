<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmMDTContactos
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
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmMDTContactos))
        Me.Button1 = New System.Windows.Forms.Button()
        Me.GroupBox1 = New System.Windows.Forms.GroupBox()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.txtDatosX = New System.Windows.Forms.TextBox()
        Me.Button2 = New System.Windows.Forms.Button()
        Me.txtBuscar_0 = New System.Windows.Forms.TextBox()
        Me.cmdBuscar_0 = New System.Windows.Forms.Button()
        Me.lblDatos_0 = New System.Windows.Forms.Label()
        Me.GroupBox2 = New System.Windows.Forms.GroupBox()
        Me.chkTabla_1 = New System.Windows.Forms.CheckBox()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.btnTabla_3 = New System.Windows.Forms.Button()
        Me.btnTabla_2 = New System.Windows.Forms.Button()
        Me.ctlDataGrid_1 = New braraZo.ctlDataGrid()
        Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
        Me.Label5 = New System.Windows.Forms.Label()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.GroupBox1.SuspendLayout()
        Me.GroupBox2.SuspendLayout()
        CType(Me.ctlDataGrid_1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'Button1
        '
        Me.Button1.Location = New System.Drawing.Point(155, 8)
        Me.Button1.Name = "Button1"
        Me.Button1.Size = New System.Drawing.Size(85, 23)
        Me.Button1.TabIndex = 17
        Me.Button1.Text = "Carga MDT"
        Me.Button1.UseVisualStyleBackColor = True
        '
        'GroupBox1
        '
        Me.GroupBox1.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.GroupBox1.Controls.Add(Me.Label3)
        Me.GroupBox1.Controls.Add(Me.Label2)
        Me.GroupBox1.Controls.Add(Me.Label1)
        Me.GroupBox1.Controls.Add(Me.txtDatosX)
        Me.GroupBox1.Controls.Add(Me.Button2)
        Me.GroupBox1.Controls.Add(Me.txtBuscar_0)
        Me.GroupBox1.Controls.Add(Me.cmdBuscar_0)
        Me.GroupBox1.Controls.Add(Me.lblDatos_0)
        Me.GroupBox1.Location = New System.Drawing.Point(12, 279)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(372, 96)
        Me.GroupBox1.TabIndex = 18
        Me.GroupBox1.TabStop = False
        Me.GroupBox1.Text = "Generación de fichero de cotas"
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.BackColor = System.Drawing.Color.Transparent
        Me.Label3.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label3.ForeColor = System.Drawing.Color.Black
        Me.Label3.Location = New System.Drawing.Point(215, 28)
        Me.Label3.Name = "Label3"
        Me.Label3.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label3.Size = New System.Drawing.Size(21, 13)
        Me.Label3.TabIndex = 32
        Me.Label3.Text = "(m)"
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.BackColor = System.Drawing.Color.Transparent
        Me.Label2.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label2.ForeColor = System.Drawing.Color.Black
        Me.Label2.Location = New System.Drawing.Point(289, 16)
        Me.Label2.Name = "Label2"
        Me.Label2.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label2.Size = New System.Drawing.Size(67, 13)
        Me.Label2.TabIndex = 31
        Me.Label2.Text = "Crear fichero"
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.BackColor = System.Drawing.Color.Transparent
        Me.Label1.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label1.ForeColor = System.Drawing.Color.Black
        Me.Label1.Location = New System.Drawing.Point(27, 28)
        Me.Label1.Name = "Label1"
        Me.Label1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label1.Size = New System.Drawing.Size(113, 13)
        Me.Label1.TabIndex = 30
        Me.Label1.Text = "Distancia entre puntos"
        '
        'txtDatosX
        '
        Me.txtDatosX.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtDatosX.Location = New System.Drawing.Point(149, 25)
        Me.txtDatosX.Name = "txtDatosX"
        Me.txtDatosX.Size = New System.Drawing.Size(60, 20)
        Me.txtDatosX.TabIndex = 29
        Me.txtDatosX.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Button2
        '
        Me.Button2.Image = CType(resources.GetObject("Button2.Image"), System.Drawing.Image)
        Me.Button2.Location = New System.Drawing.Point(299, 35)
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
        Me.txtBuscar_0.Location = New System.Drawing.Point(27, 65)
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
        Me.cmdBuscar_0.Location = New System.Drawing.Point(252, 65)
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
        Me.lblDatos_0.Location = New System.Drawing.Point(27, 50)
        Me.lblDatos_0.Name = "lblDatos_0"
        Me.lblDatos_0.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lblDatos_0.Size = New System.Drawing.Size(88, 13)
        Me.lblDatos_0.TabIndex = 13
        Me.lblDatos_0.Text = "Archivo de salida"
        '
        'GroupBox2
        '
        Me.GroupBox2.Controls.Add(Me.ctlDataGrid_1)
        Me.GroupBox2.Controls.Add(Me.chkTabla_1)
        Me.GroupBox2.Controls.Add(Me.Label4)
        Me.GroupBox2.Controls.Add(Me.btnTabla_3)
        Me.GroupBox2.Controls.Add(Me.btnTabla_2)
        Me.GroupBox2.Location = New System.Drawing.Point(12, 81)
        Me.GroupBox2.Name = "GroupBox2"
        Me.GroupBox2.Size = New System.Drawing.Size(372, 195)
        Me.GroupBox2.TabIndex = 19
        Me.GroupBox2.TabStop = False
        Me.GroupBox2.Text = "Polilíneas para el cálculo de cotas"
        '
        'chkTabla_1
        '
        Me.chkTabla_1.Appearance = System.Windows.Forms.Appearance.Button
        Me.chkTabla_1.BackColor = System.Drawing.Color.LightGreen
        Me.chkTabla_1.BackgroundImage = CType(resources.GetObject("chkTabla_1.BackgroundImage"), System.Drawing.Image)
        Me.chkTabla_1.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Center
        Me.chkTabla_1.Location = New System.Drawing.Point(6, 18)
        Me.chkTabla_1.Name = "chkTabla_1"
        Me.chkTabla_1.Size = New System.Drawing.Size(28, 28)
        Me.chkTabla_1.TabIndex = 71
        Me.ToolTip1.SetToolTip(Me.chkTabla_1, "Añadir polilínea a la tabla")
        Me.chkTabla_1.UseVisualStyleBackColor = False
        '
        'Label4
        '
        Me.Label4.BackColor = System.Drawing.Color.PaleGreen
        Me.Label4.ForeColor = System.Drawing.Color.DarkRed
        Me.Label4.Location = New System.Drawing.Point(37, 18)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(247, 28)
        Me.Label4.TabIndex = 70
        Me.Label4.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'btnTabla_3
        '
        Me.btnTabla_3.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.btnTabla_3.BackgroundImage = CType(resources.GetObject("btnTabla_3.BackgroundImage"), System.Drawing.Image)
        Me.btnTabla_3.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Center
        Me.btnTabla_3.Location = New System.Drawing.Point(338, 18)
        Me.btnTabla_3.Name = "btnTabla_3"
        Me.btnTabla_3.Size = New System.Drawing.Size(28, 28)
        Me.btnTabla_3.TabIndex = 69
        Me.ToolTip1.SetToolTip(Me.btnTabla_3, "Borrar tabla")
        Me.btnTabla_3.UseVisualStyleBackColor = False
        '
        'btnTabla_2
        '
        Me.btnTabla_2.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.btnTabla_2.BackgroundImage = CType(resources.GetObject("btnTabla_2.BackgroundImage"), System.Drawing.Image)
        Me.btnTabla_2.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Center
        Me.btnTabla_2.Location = New System.Drawing.Point(307, 18)
        Me.btnTabla_2.Name = "btnTabla_2"
        Me.btnTabla_2.Size = New System.Drawing.Size(28, 28)
        Me.btnTabla_2.TabIndex = 68
        Me.ToolTip1.SetToolTip(Me.btnTabla_2, "Borrar polilínea")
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
        Me.ctlDataGrid_1.Location = New System.Drawing.Point(3, 52)
        Me.ctlDataGrid_1.MultiSelect = False
        Me.ctlDataGrid_1.Name = "ctlDataGrid_1"
        Me.ctlDataGrid_1.NumFilasTitulo = 2
        Me.ctlDataGrid_1.Size = New System.Drawing.Size(366, 140)
        Me.ctlDataGrid_1.TabIndex = 6
        Me.ctlDataGrid_1.TablaEx = Nothing
        Me.ctlDataGrid_1.Titulo_Color1 = System.Drawing.Color.Silver
        Me.ctlDataGrid_1.Titulo_Color2 = System.Drawing.SystemColors.Control
        Me.ctlDataGrid_1.Titulo_ColorSel = System.Drawing.Color.AntiqueWhite
        Me.ctlDataGrid_1.Titulo_Relleno = funGDI.funRelleno.tipoGradiente.Vertical
        '
        'Label5
        '
        Me.Label5.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label5.ForeColor = System.Drawing.Color.DarkRed
        Me.Label5.Location = New System.Drawing.Point(12, 39)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(372, 13)
        Me.Label5.TabIndex = 23
        Me.Label5.Text = "No está cargado el MDT"
        Me.Label5.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Label6
        '
        Me.Label6.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label6.ForeColor = System.Drawing.Color.DarkRed
        Me.Label6.Location = New System.Drawing.Point(12, 61)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(372, 13)
        Me.Label6.TabIndex = 24
        Me.Label6.Text = "Capa activa: ninguna"
        Me.Label6.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'frmMDTContactos
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(395, 387)
        Me.Controls.Add(Me.Label6)
        Me.Controls.Add(Me.Label5)
        Me.Controls.Add(Me.GroupBox2)
        Me.Controls.Add(Me.GroupBox1)
        Me.Controls.Add(Me.Button1)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmMDTContactos"
        Me.Text = "Cota de los puntos de una polilínea"
        Me.GroupBox1.ResumeLayout(False)
        Me.GroupBox1.PerformLayout()
        Me.GroupBox2.ResumeLayout(False)
        CType(Me.ctlDataGrid_1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents Button1 As System.Windows.Forms.Button
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Public WithEvents txtBuscar_0 As System.Windows.Forms.TextBox
    Public WithEvents cmdBuscar_0 As System.Windows.Forms.Button
    Public WithEvents lblDatos_0 As System.Windows.Forms.Label
    Friend WithEvents Button2 As System.Windows.Forms.Button
    Public WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents txtDatosX As System.Windows.Forms.TextBox
    Public WithEvents Label3 As System.Windows.Forms.Label
    Public WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents GroupBox2 As System.Windows.Forms.GroupBox
    Friend WithEvents ctlDataGrid_1 As braraZo.ctlDataGrid
    Friend WithEvents ToolTip1 As System.Windows.Forms.ToolTip
    Friend WithEvents btnTabla_3 As System.Windows.Forms.Button
    Friend WithEvents btnTabla_2 As System.Windows.Forms.Button
    Friend WithEvents chkTabla_1 As System.Windows.Forms.CheckBox
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents Label6 As System.Windows.Forms.Label
End Class
