<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmMDTinfo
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
    Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmMDTinfo))
    Me.Button1 = New System.Windows.Forms.Button()
    Me.Label2 = New System.Windows.Forms.Label()
    Me.txtDatos_2 = New System.Windows.Forms.TextBox()
    Me.txtDatos_1 = New System.Windows.Forms.TextBox()
    Me.Label3 = New System.Windows.Forms.Label()
    Me.Label1 = New System.Windows.Forms.Label()
    Me.txtDatos_3 = New System.Windows.Forms.TextBox()
    Me.Label4 = New System.Windows.Forms.Label()
    Me.Label5 = New System.Windows.Forms.Label()
    Me.CtlBotonBouncingHover2 = New braraZo.ctlBotonBouncingHover()
    Me.SuspendLayout()
    '
    'Button1
    '
    Me.Button1.Location = New System.Drawing.Point(104, 5)
    Me.Button1.Name = "Button1"
    Me.Button1.Size = New System.Drawing.Size(85, 23)
    Me.Button1.TabIndex = 0
    Me.Button1.Text = "Carga MDT"
    Me.Button1.UseVisualStyleBackColor = True
    '
    'Label2
    '
    Me.Label2.BackColor = System.Drawing.Color.Transparent
    Me.Label2.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
    Me.Label2.Location = New System.Drawing.Point(28, 68)
    Me.Label2.Name = "Label2"
    Me.Label2.Size = New System.Drawing.Size(132, 15)
    Me.Label2.TabIndex = 8
    Me.Label2.Text = "Coordenadas UTM"
    '
    'txtDatos_2
    '
    Me.txtDatos_2.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
    Me.txtDatos_2.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
    Me.txtDatos_2.Location = New System.Drawing.Point(92, 103)
    Me.txtDatos_2.Name = "txtDatos_2"
    Me.txtDatos_2.Size = New System.Drawing.Size(78, 20)
    Me.txtDatos_2.TabIndex = 11
    Me.txtDatos_2.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
    '
    'txtDatos_1
    '
    Me.txtDatos_1.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
    Me.txtDatos_1.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
    Me.txtDatos_1.Location = New System.Drawing.Point(14, 103)
    Me.txtDatos_1.Name = "txtDatos_1"
    Me.txtDatos_1.Size = New System.Drawing.Size(72, 20)
    Me.txtDatos_1.TabIndex = 10
    Me.txtDatos_1.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
    '
    'Label3
    '
    Me.Label3.AutoSize = True
    Me.Label3.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
    Me.Label3.Location = New System.Drawing.Point(124, 87)
    Me.Label3.Name = "Label3"
    Me.Label3.Size = New System.Drawing.Size(15, 13)
    Me.Label3.TabIndex = 9
    Me.Label3.Text = "Y"
    Me.Label3.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
    '
    'Label1
    '
    Me.Label1.AutoSize = True
    Me.Label1.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
    Me.Label1.Location = New System.Drawing.Point(46, 87)
    Me.Label1.Name = "Label1"
    Me.Label1.Size = New System.Drawing.Size(15, 13)
    Me.Label1.TabIndex = 7
    Me.Label1.Text = "X"
    Me.Label1.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
    '
    'txtDatos_3
    '
    Me.txtDatos_3.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
    Me.txtDatos_3.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
    Me.txtDatos_3.Location = New System.Drawing.Point(202, 103)
    Me.txtDatos_3.Name = "txtDatos_3"
    Me.txtDatos_3.Size = New System.Drawing.Size(78, 20)
    Me.txtDatos_3.TabIndex = 13
    Me.txtDatos_3.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
    '
    'Label4
    '
    Me.Label4.AutoSize = True
    Me.Label4.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
    Me.Label4.Location = New System.Drawing.Point(224, 87)
    Me.Label4.Name = "Label4"
    Me.Label4.Size = New System.Drawing.Size(34, 13)
    Me.Label4.TabIndex = 12
    Me.Label4.Text = "MDT"
    Me.Label4.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
    '
    'Label5
    '
    Me.Label5.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
    Me.Label5.ForeColor = System.Drawing.Color.DarkRed
    Me.Label5.Location = New System.Drawing.Point(6, 43)
    Me.Label5.Name = "Label5"
    Me.Label5.Size = New System.Drawing.Size(280, 13)
    Me.Label5.TabIndex = 15
    Me.Label5.Text = "No está cargado el MDT"
    Me.Label5.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
    '
    'CtlBotonBouncingHover2
    '
    Me.CtlBotonBouncingHover2.AlternativeGroup = Nothing
    Me.CtlBotonBouncingHover2.BackColor1 = System.Drawing.SystemColors.ControlDarkDark
    Me.CtlBotonBouncingHover2.BackColor2 = System.Drawing.SystemColors.Control
    Me.CtlBotonBouncingHover2.BorderHover = True
    Me.CtlBotonBouncingHover2.BorderHoverColor = System.Drawing.SystemColors.Highlight
    Me.CtlBotonBouncingHover2.BorderNormalColor = System.Drawing.SystemColors.Control
    Me.CtlBotonBouncingHover2.ButtonType = braraZo.ctlBotonBouncingHover.BouncingHoverButtonType.Normal
    Me.CtlBotonBouncingHover2.ClickColor1 = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(96, Byte), Integer), CType(CType(184, Byte), Integer))
    Me.CtlBotonBouncingHover2.ClickColor2 = System.Drawing.Color.FromArgb(CType(CType(152, Byte), Integer), CType(CType(168, Byte), Integer), CType(CType(216, Byte), Integer))
    Me.CtlBotonBouncingHover2.DrawBorder = True
    Me.CtlBotonBouncingHover2.FlatStyle = braraZo.ctlBotonBouncingHover.FltStyle.Standard
    Me.CtlBotonBouncingHover2.HoverColor1 = System.Drawing.Color.FromArgb(CType(CType(152, Byte), Integer), CType(CType(168, Byte), Integer), CType(CType(216, Byte), Integer))
    Me.CtlBotonBouncingHover2.HoverColor2 = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(96, Byte), Integer), CType(CType(184, Byte), Integer))
    Me.CtlBotonBouncingHover2.HoverForeColor = System.Drawing.SystemColors.ControlText
    Me.CtlBotonBouncingHover2.Image = CType(resources.GetObject("CtlBotonBouncingHover2.Image"), System.Drawing.Image)
    Me.CtlBotonBouncingHover2.Imagen1 = CType(resources.GetObject("CtlBotonBouncingHover2.Imagen1"), System.Drawing.Image)
    Me.CtlBotonBouncingHover2.Imagen2 = CType(resources.GetObject("CtlBotonBouncingHover2.Imagen2"), System.Drawing.Image)
    Me.CtlBotonBouncingHover2.Location = New System.Drawing.Point(175, 102)
    Me.CtlBotonBouncingHover2.Name = "CtlBotonBouncingHover2"
    Me.CtlBotonBouncingHover2.Relleno = funGDI.funRelleno.tipoGradiente.Vertical
    Me.CtlBotonBouncingHover2.SelectedColor1 = System.Drawing.Color.Khaki
    Me.CtlBotonBouncingHover2.SelectedColor2 = System.Drawing.Color.DarkGoldenrod
    Me.CtlBotonBouncingHover2.SelectedForeColor = System.Drawing.SystemColors.ControlText
    Me.CtlBotonBouncingHover2.SelectedHoverColor1 = System.Drawing.Color.DarkGoldenrod
    Me.CtlBotonBouncingHover2.SelectedHoverColor2 = System.Drawing.Color.Khaki
    Me.CtlBotonBouncingHover2.SelectedText = Nothing
    Me.CtlBotonBouncingHover2.Size = New System.Drawing.Size(22, 22)
    Me.CtlBotonBouncingHover2.TabIndex = 14
    Me.CtlBotonBouncingHover2.UseVisualStyleBackColor = True
    '
    'frmMDTinfo
    '
    Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
    Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
    Me.ClientSize = New System.Drawing.Size(292, 133)
    Me.Controls.Add(Me.Label5)
    Me.Controls.Add(Me.CtlBotonBouncingHover2)
    Me.Controls.Add(Me.txtDatos_3)
    Me.Controls.Add(Me.Label4)
    Me.Controls.Add(Me.Label2)
    Me.Controls.Add(Me.txtDatos_2)
    Me.Controls.Add(Me.txtDatos_1)
    Me.Controls.Add(Me.Label3)
    Me.Controls.Add(Me.Label1)
    Me.Controls.Add(Me.Button1)
    Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
    Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
    Me.MaximizeBox = False
    Me.MinimizeBox = False
    Me.Name = "frmMDTinfo"
    Me.Text = "Información del MDT seleccionado"
    Me.ResumeLayout(False)
    Me.PerformLayout()

  End Sub
  Friend WithEvents Button1 As System.Windows.Forms.Button
  Friend WithEvents Label2 As System.Windows.Forms.Label
  Friend WithEvents txtDatos_2 As System.Windows.Forms.TextBox
  Friend WithEvents txtDatos_1 As System.Windows.Forms.TextBox
  Friend WithEvents Label3 As System.Windows.Forms.Label
  Friend WithEvents Label1 As System.Windows.Forms.Label
  Friend WithEvents txtDatos_3 As System.Windows.Forms.TextBox
  Friend WithEvents Label4 As System.Windows.Forms.Label
  Friend WithEvents CtlBotonBouncingHover2 As braraZo.ctlBotonBouncingHover
  Friend WithEvents Label5 As System.Windows.Forms.Label

End Class
