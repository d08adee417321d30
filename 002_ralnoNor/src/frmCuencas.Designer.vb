<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmCuencas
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
    Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmCuencas))
    Me.Button4 = New System.Windows.Forms.Button()
    Me.GroupBox1 = New System.Windows.Forms.GroupBox()
    Me.Label2 = New System.Windows.Forms.Label()
    Me.grpCoordenadas = New System.Windows.Forms.GroupBox()
    Me.txtDatosY = New System.Windows.Forms.TextBox()
    Me.txtDatosX = New System.Windows.Forms.TextBox()
    Me.chkUtil_1 = New System.Windows.Forms.CheckBox()
    Me.Button3 = New System.Windows.Forms.Button()
    Me.Button2 = New System.Windows.Forms.Button()
    Me.CtlDataGrid1 = New braraZo.ctlDataGrid()
    Me.Label4 = New System.Windows.Forms.Label()
    Me.Label3 = New System.Windows.Forms.Label()
    Me.Label1 = New System.Windows.Forms.Label()
    Me.cmdSalir = New System.Windows.Forms.Button()
    Me.GroupBox1.SuspendLayout()
    Me.grpCoordenadas.SuspendLayout()
    CType(Me.CtlDataGrid1, System.ComponentModel.ISupportInitialize).BeginInit()
    Me.SuspendLayout()
    '
    'Button4
    '
    Me.Button4.BackColor = System.Drawing.SystemColors.ButtonFace
    Me.Button4.Location = New System.Drawing.Point(46, 220)
    Me.Button4.Name = "Button4"
    Me.Button4.Size = New System.Drawing.Size(92, 22)
    Me.Button4.TabIndex = 60
    Me.Button4.Text = "Cálcula Cuenca"
    Me.Button4.UseVisualStyleBackColor = False
    '
    'GroupBox1
    '
    Me.GroupBox1.Controls.Add(Me.Label2)
    Me.GroupBox1.Controls.Add(Me.grpCoordenadas)
    Me.GroupBox1.Controls.Add(Me.chkUtil_1)
    Me.GroupBox1.Controls.Add(Me.Button3)
    Me.GroupBox1.Controls.Add(Me.Button2)
    Me.GroupBox1.Controls.Add(Me.CtlDataGrid1)
    Me.GroupBox1.Controls.Add(Me.Label4)
    Me.GroupBox1.Controls.Add(Me.Label3)
    Me.GroupBox1.Controls.Add(Me.Label1)
    Me.GroupBox1.Location = New System.Drawing.Point(2, -2)
    Me.GroupBox1.Name = "GroupBox1"
    Me.GroupBox1.Size = New System.Drawing.Size(223, 210)
    Me.GroupBox1.TabIndex = 62
    Me.GroupBox1.TabStop = False
    '
    'Label2
    '
    Me.Label2.BackColor = System.Drawing.Color.Transparent
    Me.Label2.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
    Me.Label2.Location = New System.Drawing.Point(24, 12)
    Me.Label2.Name = "Label2"
    Me.Label2.Size = New System.Drawing.Size(132, 15)
    Me.Label2.TabIndex = 62
    Me.Label2.Text = "Punto de vertido"
    Me.Label2.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
    '
    'grpCoordenadas
    '
    Me.grpCoordenadas.Controls.Add(Me.txtDatosY)
    Me.grpCoordenadas.Controls.Add(Me.txtDatosX)
    Me.grpCoordenadas.Location = New System.Drawing.Point(26, 50)
    Me.grpCoordenadas.Name = "grpCoordenadas"
    Me.grpCoordenadas.Size = New System.Drawing.Size(127, 29)
    Me.grpCoordenadas.TabIndex = 69
    Me.grpCoordenadas.TabStop = False
    '
    'txtDatosY
    '
    Me.txtDatosY.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
    Me.txtDatosY.Location = New System.Drawing.Point(65, 7)
    Me.txtDatosY.Name = "txtDatosY"
    Me.txtDatosY.Size = New System.Drawing.Size(60, 20)
    Me.txtDatosY.TabIndex = 3
    Me.txtDatosY.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
    '
    'txtDatosX
    '
    Me.txtDatosX.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
    Me.txtDatosX.Location = New System.Drawing.Point(2, 7)
    Me.txtDatosX.Name = "txtDatosX"
    Me.txtDatosX.Size = New System.Drawing.Size(60, 20)
    Me.txtDatosX.TabIndex = 2
    Me.txtDatosX.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
    '
    'chkUtil_1
    '
    Me.chkUtil_1.Appearance = System.Windows.Forms.Appearance.Button
    Me.chkUtil_1.BackgroundImage = CType(resources.GetObject("chkUtil_1.BackgroundImage"), System.Drawing.Image)
    Me.chkUtil_1.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
    Me.chkUtil_1.Location = New System.Drawing.Point(154, 55)
    Me.chkUtil_1.Name = "chkUtil_1"
    Me.chkUtil_1.Size = New System.Drawing.Size(22, 22)
    Me.chkUtil_1.TabIndex = 68
    Me.chkUtil_1.UseVisualStyleBackColor = True
    '
    'Button3
    '
    Me.Button3.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(192, Byte), Integer))
    Me.Button3.BackgroundImage = CType(resources.GetObject("Button3.BackgroundImage"), System.Drawing.Image)
    Me.Button3.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Center
    Me.Button3.Location = New System.Drawing.Point(192, 135)
    Me.Button3.Name = "Button3"
    Me.Button3.Size = New System.Drawing.Size(28, 28)
    Me.Button3.TabIndex = 67
    Me.Button3.UseVisualStyleBackColor = False
    '
    'Button2
    '
    Me.Button2.BackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
    Me.Button2.BackgroundImage = CType(resources.GetObject("Button2.BackgroundImage"), System.Drawing.Image)
    Me.Button2.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Center
    Me.Button2.Location = New System.Drawing.Point(192, 105)
    Me.Button2.Name = "Button2"
    Me.Button2.Size = New System.Drawing.Size(28, 28)
    Me.Button2.TabIndex = 66
    Me.Button2.UseVisualStyleBackColor = False
    Me.Button2.Visible = False
    '
    'CtlDataGrid1
    '
    Me.CtlDataGrid1.AllowColResize = False
    Me.CtlDataGrid1.AllowNew = True
    Me.CtlDataGrid1.AllowRowResize = False
    Me.CtlDataGrid1.AllowSelect = False
    Me.CtlDataGrid1.DataMember = ""
    Me.CtlDataGrid1.HeaderFont = New System.Drawing.Font("Times New Roman", 16.90039!)
    Me.CtlDataGrid1.HeaderForeColor = System.Drawing.SystemColors.ControlText
    Me.CtlDataGrid1.Location = New System.Drawing.Point(4, 105)
    Me.CtlDataGrid1.MultiSelect = False
    Me.CtlDataGrid1.Name = "CtlDataGrid1"
    Me.CtlDataGrid1.NumFilasTitulo = 2
    Me.CtlDataGrid1.Size = New System.Drawing.Size(186, 99)
    Me.CtlDataGrid1.TabIndex = 5
    Me.CtlDataGrid1.TablaEx = Nothing
    Me.CtlDataGrid1.Titulo_Color1 = System.Drawing.Color.Silver
    Me.CtlDataGrid1.Titulo_Color2 = System.Drawing.SystemColors.Control
    Me.CtlDataGrid1.Titulo_ColorSel = System.Drawing.Color.AntiqueWhite
    Me.CtlDataGrid1.Titulo_Relleno = funGDI.funRelleno.tipoGradiente.DesdeCentro
    '
    'Label4
    '
    Me.Label4.BackColor = System.Drawing.Color.Transparent
    Me.Label4.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
    Me.Label4.Location = New System.Drawing.Point(3, 84)
    Me.Label4.Name = "Label4"
    Me.Label4.Size = New System.Drawing.Size(186, 15)
    Me.Label4.TabIndex = 64
    Me.Label4.Text = "Puntos de apoyo al cálculo"
    Me.Label4.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
    '
    'Label3
    '
    Me.Label3.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
    Me.Label3.Location = New System.Drawing.Point(129, 29)
    Me.Label3.Name = "Label3"
    Me.Label3.Size = New System.Drawing.Size(16, 24)
    Me.Label3.TabIndex = 59
    Me.Label3.Text = "Y"
    Me.Label3.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
    '
    'Label1
    '
    Me.Label1.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
    Me.Label1.Location = New System.Drawing.Point(48, 29)
    Me.Label1.Name = "Label1"
    Me.Label1.Size = New System.Drawing.Size(16, 24)
    Me.Label1.TabIndex = 58
    Me.Label1.Text = "X"
    Me.Label1.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
    '
    'cmdSalir
    '
    Me.cmdSalir.BackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer))
    Me.cmdSalir.BackgroundImage = CType(resources.GetObject("cmdSalir.BackgroundImage"), System.Drawing.Image)
    Me.cmdSalir.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Center
    Me.cmdSalir.Location = New System.Drawing.Point(183, 211)
    Me.cmdSalir.Name = "cmdSalir"
    Me.cmdSalir.Size = New System.Drawing.Size(42, 42)
    Me.cmdSalir.TabIndex = 66
    Me.cmdSalir.UseVisualStyleBackColor = False
    '
    'frmCuencas
    '
    Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
    Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
    Me.BackColor = System.Drawing.SystemColors.Info
    Me.ClientSize = New System.Drawing.Size(226, 255)
    Me.Controls.Add(Me.cmdSalir)
    Me.Controls.Add(Me.GroupBox1)
    Me.Controls.Add(Me.Button4)
    Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
    Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
    Me.MaximizeBox = False
    Me.MinimizeBox = False
    Me.Name = "frmCuencas"
    Me.ShowInTaskbar = False
    Me.Text = "Cálculo de cuenca vertiente"
    Me.GroupBox1.ResumeLayout(False)
    Me.grpCoordenadas.ResumeLayout(False)
    Me.grpCoordenadas.PerformLayout()
    CType(Me.CtlDataGrid1, System.ComponentModel.ISupportInitialize).EndInit()
    Me.ResumeLayout(False)

  End Sub
  Friend WithEvents Button4 As System.Windows.Forms.Button
  Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
  Friend WithEvents Button3 As System.Windows.Forms.Button
  Friend WithEvents Button2 As System.Windows.Forms.Button
  Friend WithEvents CtlDataGrid1 As braraZo.ctlDataGrid
  Friend WithEvents Label4 As System.Windows.Forms.Label
  Friend WithEvents Label2 As System.Windows.Forms.Label
  Friend WithEvents Label3 As System.Windows.Forms.Label
  Friend WithEvents Label1 As System.Windows.Forms.Label
  Friend WithEvents cmdSalir As System.Windows.Forms.Button
  Public WithEvents chkUtil_1 As System.Windows.Forms.CheckBox
  Friend WithEvents grpCoordenadas As System.Windows.Forms.GroupBox
  Friend WithEvents txtDatosY As System.Windows.Forms.TextBox
  Friend WithEvents txtDatosX As System.Windows.Forms.TextBox
End Class
