<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FormFichaPiezometria
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(FormFichaPiezometria))
        Me.GroupBox1 = New System.Windows.Forms.GroupBox
        Me.Label4 = New System.Windows.Forms.Label
        Me.txtDatos_7 = New System.Windows.Forms.TextBox
        Me.Label3 = New System.Windows.Forms.Label
        Me.txtDatos_6 = New System.Windows.Forms.TextBox
        Me.Label1 = New System.Windows.Forms.Label
        Me.txtDatos_5 = New System.Windows.Forms.TextBox
        Me.ComboBox1 = New System.Windows.Forms.ComboBox
        Me.LabelTipificacion = New System.Windows.Forms.Label
        Me.Label16 = New System.Windows.Forms.Label
        Me.txtDatos_4 = New System.Windows.Forms.TextBox
        Me.lblDato_3 = New System.Windows.Forms.Label
        Me.txtDatos_3 = New System.Windows.Forms.TextBox
        Me.txtDatos_2 = New System.Windows.Forms.TextBox
        Me.txtDatos_1 = New System.Windows.Forms.TextBox
        Me.lblDato_0 = New System.Windows.Forms.Label
        Me.txtDatos_0 = New System.Windows.Forms.TextBox
        Me.Button2 = New System.Windows.Forms.Button
        Me.Button1 = New System.Windows.Forms.Button
        Me.GroupBox1.SuspendLayout()
        Me.SuspendLayout()
        '
        'GroupBox1
        '
        Me.GroupBox1.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.GroupBox1.Controls.Add(Me.Label4)
        Me.GroupBox1.Controls.Add(Me.txtDatos_7)
        Me.GroupBox1.Controls.Add(Me.Label3)
        Me.GroupBox1.Controls.Add(Me.txtDatos_6)
        Me.GroupBox1.Controls.Add(Me.Label1)
        Me.GroupBox1.Controls.Add(Me.txtDatos_5)
        Me.GroupBox1.Controls.Add(Me.ComboBox1)
        Me.GroupBox1.Controls.Add(Me.LabelTipificacion)
        Me.GroupBox1.Controls.Add(Me.Label16)
        Me.GroupBox1.Controls.Add(Me.txtDatos_4)
        Me.GroupBox1.Controls.Add(Me.lblDato_3)
        Me.GroupBox1.Controls.Add(Me.txtDatos_3)
        Me.GroupBox1.Controls.Add(Me.txtDatos_2)
        Me.GroupBox1.Controls.Add(Me.txtDatos_1)
        Me.GroupBox1.Controls.Add(Me.lblDato_0)
        Me.GroupBox1.Controls.Add(Me.txtDatos_0)
        Me.GroupBox1.Location = New System.Drawing.Point(2, 4)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(580, 153)
        Me.GroupBox1.TabIndex = 2
        Me.GroupBox1.TabStop = False
        Me.GroupBox1.Text = "Medición piezométrica"
        '
        'Label4
        '
        Me.Label4.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label4.Location = New System.Drawing.Point(266, 98)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(107, 24)
        Me.Label4.TabIndex = 39
        Me.Label4.Text = "COD.PROYECTO"
        Me.Label4.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'txtDatos_7
        '
        Me.txtDatos_7.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.txtDatos_7.Enabled = False
        Me.txtDatos_7.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtDatos_7.Location = New System.Drawing.Point(269, 122)
        Me.txtDatos_7.Name = "txtDatos_7"
        Me.txtDatos_7.Size = New System.Drawing.Size(68, 20)
        Me.txtDatos_7.TabIndex = 40
        Me.txtDatos_7.Text = "88"
        Me.txtDatos_7.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'Label3
        '
        Me.Label3.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label3.Location = New System.Drawing.Point(10, 101)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(188, 18)
        Me.Label3.TabIndex = 37
        Me.Label3.Text = "MINUTOS DESDE EL BOMBEO"
        Me.Label3.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'txtDatos_6
        '
        Me.txtDatos_6.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.txtDatos_6.Enabled = False
        Me.txtDatos_6.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtDatos_6.Location = New System.Drawing.Point(66, 122)
        Me.txtDatos_6.Name = "txtDatos_6"
        Me.txtDatos_6.Size = New System.Drawing.Size(78, 20)
        Me.txtDatos_6.TabIndex = 38
        Me.txtDatos_6.Text = "8.888.888"
        Me.txtDatos_6.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'Label1
        '
        Me.Label1.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label1.Location = New System.Drawing.Point(387, 60)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(101, 24)
        Me.Label1.TabIndex = 35
        Me.Label1.Text = "PROFUNDIDAD"
        Me.Label1.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'txtDatos_5
        '
        Me.txtDatos_5.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.txtDatos_5.Enabled = False
        Me.txtDatos_5.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtDatos_5.Location = New System.Drawing.Point(494, 64)
        Me.txtDatos_5.Name = "txtDatos_5"
        Me.txtDatos_5.Size = New System.Drawing.Size(72, 20)
        Me.txtDatos_5.TabIndex = 36
        Me.txtDatos_5.Text = "888.888"
        Me.txtDatos_5.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'ComboBox1
        '
        Me.ComboBox1.FormattingEnabled = True
        Me.ComboBox1.Items.AddRange(New Object() {"Desconocido", "Afectada por bombeo próximo", "Obra cegada", "Nivel dinámico", "Nivel estático", "Obra seca (nivel piezométrico por debajo de la profundidad de captación)", "Facil. nivel estático", "Facil. nivel dinámico", "Aforo en manantial no afectado", "Aforo en manantial afectado por bombeos", "Aforo en manantial afectado por bombeos ya finalizados", "Así figura en los datos facilitados por Telecom", "No afectado", "Posiblemente afectada por bombeo próximo", "Aforo en pozo Registro Minas", "Aforo en pozo", "Caudal de funcionamiento de pozo en explotación", "En recuperación", "Nivel surgente", "Medida estimada", ""})
        Me.ComboBox1.Location = New System.Drawing.Point(269, 22)
        Me.ComboBox1.Name = "ComboBox1"
        Me.ComboBox1.Size = New System.Drawing.Size(297, 21)
        Me.ComboBox1.TabIndex = 34
        '
        'LabelTipificacion
        '
        Me.LabelTipificacion.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LabelTipificacion.Location = New System.Drawing.Point(186, 61)
        Me.LabelTipificacion.Name = "LabelTipificacion"
        Me.LabelTipificacion.Size = New System.Drawing.Size(63, 23)
        Me.LabelTipificacion.TabIndex = 33
        Me.LabelTipificacion.Text = "ENTIDAD"
        Me.LabelTipificacion.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label16
        '
        Me.Label16.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label16.Location = New System.Drawing.Point(186, 20)
        Me.Label16.Name = "Label16"
        Me.Label16.Size = New System.Drawing.Size(77, 23)
        Me.Label16.TabIndex = 11
        Me.Label16.Text = "SITUACIÓN"
        Me.Label16.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'txtDatos_4
        '
        Me.txtDatos_4.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.txtDatos_4.Enabled = False
        Me.txtDatos_4.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtDatos_4.Location = New System.Drawing.Point(269, 64)
        Me.txtDatos_4.Name = "txtDatos_4"
        Me.txtDatos_4.Size = New System.Drawing.Size(112, 20)
        Me.txtDatos_4.TabIndex = 4
        '
        'lblDato_3
        '
        Me.lblDato_3.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblDato_3.Location = New System.Drawing.Point(10, 61)
        Me.lblDato_3.Name = "lblDato_3"
        Me.lblDato_3.Size = New System.Drawing.Size(50, 23)
        Me.lblDato_3.TabIndex = 7
        Me.lblDato_3.Text = "FECHA"
        Me.lblDato_3.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'txtDatos_3
        '
        Me.txtDatos_3.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.txtDatos_3.Enabled = False
        Me.txtDatos_3.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtDatos_3.Location = New System.Drawing.Point(66, 64)
        Me.txtDatos_3.Name = "txtDatos_3"
        Me.txtDatos_3.Size = New System.Drawing.Size(98, 20)
        Me.txtDatos_3.TabIndex = 3
        '
        'txtDatos_2
        '
        Me.txtDatos_2.BackColor = System.Drawing.SystemColors.Info
        Me.txtDatos_2.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.txtDatos_2.Enabled = False
        Me.txtDatos_2.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtDatos_2.Location = New System.Drawing.Point(124, 22)
        Me.txtDatos_2.Name = "txtDatos_2"
        Me.txtDatos_2.Size = New System.Drawing.Size(40, 20)
        Me.txtDatos_2.TabIndex = 2
        Me.txtDatos_2.Text = "8888"
        Me.txtDatos_2.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'txtDatos_1
        '
        Me.txtDatos_1.BackColor = System.Drawing.SystemColors.Info
        Me.txtDatos_1.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.txtDatos_1.Enabled = False
        Me.txtDatos_1.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtDatos_1.Location = New System.Drawing.Point(107, 22)
        Me.txtDatos_1.Name = "txtDatos_1"
        Me.txtDatos_1.Size = New System.Drawing.Size(16, 20)
        Me.txtDatos_1.TabIndex = 1
        Me.txtDatos_1.Text = "8"
        Me.txtDatos_1.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'lblDato_0
        '
        Me.lblDato_0.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblDato_0.Location = New System.Drawing.Point(9, 20)
        Me.lblDato_0.Name = "lblDato_0"
        Me.lblDato_0.Size = New System.Drawing.Size(57, 23)
        Me.lblDato_0.TabIndex = 8
        Me.lblDato_0.Text = "CÓDIGO"
        Me.lblDato_0.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'txtDatos_0
        '
        Me.txtDatos_0.BackColor = System.Drawing.SystemColors.Info
        Me.txtDatos_0.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.txtDatos_0.Enabled = False
        Me.txtDatos_0.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtDatos_0.Location = New System.Drawing.Point(66, 22)
        Me.txtDatos_0.Name = "txtDatos_0"
        Me.txtDatos_0.Size = New System.Drawing.Size(40, 20)
        Me.txtDatos_0.TabIndex = 0
        Me.txtDatos_0.Text = "8888"
        Me.txtDatos_0.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'Button2
        '
        Me.Button2.Location = New System.Drawing.Point(507, 163)
        Me.Button2.Name = "Button2"
        Me.Button2.Size = New System.Drawing.Size(75, 23)
        Me.Button2.TabIndex = 5
        Me.Button2.Text = "Cancelar"
        Me.Button2.UseVisualStyleBackColor = True
        '
        'Button1
        '
        Me.Button1.Location = New System.Drawing.Point(426, 163)
        Me.Button1.Name = "Button1"
        Me.Button1.Size = New System.Drawing.Size(75, 23)
        Me.Button1.TabIndex = 4
        Me.Button1.Text = "Aceptar"
        Me.Button1.UseVisualStyleBackColor = True
        '
        'FormFichaPiezometria
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(585, 189)
        Me.Controls.Add(Me.Button2)
        Me.Controls.Add(Me.Button1)
        Me.Controls.Add(Me.GroupBox1)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Name = "FormFichaPiezometria"
        Me.Text = "Ficha de Piezometría"
        Me.GroupBox1.ResumeLayout(False)
        Me.GroupBox1.PerformLayout()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents ComboBox1 As System.Windows.Forms.ComboBox
    Friend WithEvents LabelTipificacion As System.Windows.Forms.Label
    Friend WithEvents Label16 As System.Windows.Forms.Label
    Friend WithEvents txtDatos_4 As System.Windows.Forms.TextBox
    Friend WithEvents lblDato_3 As System.Windows.Forms.Label
    Friend WithEvents txtDatos_3 As System.Windows.Forms.TextBox
    Friend WithEvents txtDatos_2 As System.Windows.Forms.TextBox
    Friend WithEvents txtDatos_1 As System.Windows.Forms.TextBox
    Friend WithEvents lblDato_0 As System.Windows.Forms.Label
    Friend WithEvents txtDatos_0 As System.Windows.Forms.TextBox
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents txtDatos_7 As System.Windows.Forms.TextBox
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents txtDatos_6 As System.Windows.Forms.TextBox
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents txtDatos_5 As System.Windows.Forms.TextBox
    Friend WithEvents Button2 As System.Windows.Forms.Button
    Friend WithEvents Button1 As System.Windows.Forms.Button
End Class
