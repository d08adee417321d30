<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmVerGraficos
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmVerGraficos))
        Me.CtlPanelRelleno1 = New braraZo.ctlPanelRelleno()
        Me.opt_R_2 = New System.Windows.Forms.RadioButton()
        Me.opt_R_1 = New System.Windows.Forms.RadioButton()
        Me.GroupBox1 = New System.Windows.Forms.GroupBox()
        Me.DateTimePicker_2 = New System.Windows.Forms.DateTimePicker()
        Me.DateTimePicker_1 = New System.Windows.Forms.DateTimePicker()
        Me.lblFecha_2 = New System.Windows.Forms.Label()
        Me.lblFecha_1 = New System.Windows.Forms.Label()
        Me.Button_1 = New System.Windows.Forms.Button()
        Me.picSepa_2 = New System.Windows.Forms.PictureBox()
        Me.Button_5 = New System.Windows.Forms.Button()
        Me.ComboBox_1 = New System.Windows.Forms.ComboBox()
        Me.picSepa_0 = New System.Windows.Forms.PictureBox()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.picMapa = New System.Windows.Forms.PictureBox()
        Me.CtlPanelRelleno1.SuspendLayout()
        Me.GroupBox1.SuspendLayout()
        CType(Me.picSepa_2, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.picSepa_0, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.picMapa, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'CtlPanelRelleno1
        '
        Me.CtlPanelRelleno1.BackColor1 = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(102, Byte), Integer), CType(CType(153, Byte), Integer))
        Me.CtlPanelRelleno1.BackColor2 = System.Drawing.Color.FromArgb(CType(CType(129, Byte), Integer), CType(CType(169, Byte), Integer), CType(CType(226, Byte), Integer))
        Me.CtlPanelRelleno1.Controls.Add(Me.opt_R_2)
        Me.CtlPanelRelleno1.Controls.Add(Me.opt_R_1)
        Me.CtlPanelRelleno1.Controls.Add(Me.GroupBox1)
        Me.CtlPanelRelleno1.Controls.Add(Me.Button_1)
        Me.CtlPanelRelleno1.Controls.Add(Me.picSepa_2)
        Me.CtlPanelRelleno1.Controls.Add(Me.Button_5)
        Me.CtlPanelRelleno1.Controls.Add(Me.ComboBox_1)
        Me.CtlPanelRelleno1.Controls.Add(Me.picSepa_0)
        Me.CtlPanelRelleno1.Controls.Add(Me.Label1)
        Me.CtlPanelRelleno1.DegradadoCentral = False
        Me.CtlPanelRelleno1.Dock = System.Windows.Forms.DockStyle.Top
        Me.CtlPanelRelleno1.Gradiente = funGDI.funRelleno.tipoGradiente.Horizontal
        Me.CtlPanelRelleno1.Location = New System.Drawing.Point(0, 0)
        Me.CtlPanelRelleno1.Name = "CtlPanelRelleno1"
        Me.CtlPanelRelleno1.Size = New System.Drawing.Size(835, 32)
        Me.CtlPanelRelleno1.TabIndex = 0
        '
        'opt_R_2
        '
        Me.opt_R_2.AutoSize = True
        Me.opt_R_2.BackColor = System.Drawing.Color.Transparent
        Me.opt_R_2.Checked = True
        Me.opt_R_2.Location = New System.Drawing.Point(367, 8)
        Me.opt_R_2.Name = "opt_R_2"
        Me.opt_R_2.Size = New System.Drawing.Size(41, 17)
        Me.opt_R_2.TabIndex = 70
        Me.opt_R_2.TabStop = True
        Me.opt_R_2.Text = "RU"
        Me.opt_R_2.UseVisualStyleBackColor = False
        '
        'opt_R_1
        '
        Me.opt_R_1.AutoSize = True
        Me.opt_R_1.BackColor = System.Drawing.Color.Transparent
        Me.opt_R_1.Location = New System.Drawing.Point(320, 8)
        Me.opt_R_1.Name = "opt_R_1"
        Me.opt_R_1.Size = New System.Drawing.Size(40, 17)
        Me.opt_R_1.TabIndex = 69
        Me.opt_R_1.Text = "RT"
        Me.opt_R_1.UseVisualStyleBackColor = False
        '
        'GroupBox1
        '
        Me.GroupBox1.BackColor = System.Drawing.Color.Transparent
        Me.GroupBox1.Controls.Add(Me.DateTimePicker_2)
        Me.GroupBox1.Controls.Add(Me.DateTimePicker_1)
        Me.GroupBox1.Controls.Add(Me.lblFecha_2)
        Me.GroupBox1.Controls.Add(Me.lblFecha_1)
        Me.GroupBox1.Location = New System.Drawing.Point(508, -3)
        Me.GroupBox1.Margin = New System.Windows.Forms.Padding(1)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(326, 32)
        Me.GroupBox1.TabIndex = 68
        Me.GroupBox1.TabStop = False
        '
        'DateTimePicker_2
        '
        Me.DateTimePicker_2.Location = New System.Drawing.Point(207, 9)
        Me.DateTimePicker_2.Name = "DateTimePicker_2"
        Me.DateTimePicker_2.Size = New System.Drawing.Size(115, 20)
        Me.DateTimePicker_2.TabIndex = 65
        Me.DateTimePicker_2.Value = New Date(2007, 6, 7, 0, 0, 0, 0)
        '
        'DateTimePicker_1
        '
        Me.DateTimePicker_1.Location = New System.Drawing.Point(49, 9)
        Me.DateTimePicker_1.Name = "DateTimePicker_1"
        Me.DateTimePicker_1.Size = New System.Drawing.Size(115, 20)
        Me.DateTimePicker_1.TabIndex = 63
        Me.DateTimePicker_1.Value = New Date(2007, 6, 7, 0, 0, 0, 0)
        '
        'lblFecha_2
        '
        Me.lblFecha_2.AutoSize = True
        Me.lblFecha_2.BackColor = System.Drawing.Color.Transparent
        Me.lblFecha_2.ForeColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.lblFecha_2.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.lblFecha_2.Location = New System.Drawing.Point(169, 12)
        Me.lblFecha_2.Name = "lblFecha_2"
        Me.lblFecha_2.Size = New System.Drawing.Size(35, 13)
        Me.lblFecha_2.TabIndex = 66
        Me.lblFecha_2.Text = "Hasta"
        '
        'lblFecha_1
        '
        Me.lblFecha_1.AutoSize = True
        Me.lblFecha_1.BackColor = System.Drawing.Color.Transparent
        Me.lblFecha_1.ForeColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.lblFecha_1.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.lblFecha_1.Location = New System.Drawing.Point(7, 12)
        Me.lblFecha_1.Name = "lblFecha_1"
        Me.lblFecha_1.Size = New System.Drawing.Size(38, 13)
        Me.lblFecha_1.TabIndex = 64
        Me.lblFecha_1.Text = "Desde"
        '
        'Button_1
        '
        Me.Button_1.BackColor = System.Drawing.Color.FromArgb(CType(CType(129, Byte), Integer), CType(CType(169, Byte), Integer), CType(CType(226, Byte), Integer))
        Me.Button_1.Image = CType(resources.GetObject("Button_1.Image"), System.Drawing.Image)
        Me.Button_1.Location = New System.Drawing.Point(11, 0)
        Me.Button_1.Name = "Button_1"
        Me.Button_1.Size = New System.Drawing.Size(32, 32)
        Me.Button_1.TabIndex = 67
        Me.Button_1.UseVisualStyleBackColor = False
        '
        'picSepa_2
        '
        Me.picSepa_2.Image = CType(resources.GetObject("picSepa_2.Image"), System.Drawing.Image)
        Me.picSepa_2.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.picSepa_2.Location = New System.Drawing.Point(412, 0)
        Me.picSepa_2.Name = "picSepa_2"
        Me.picSepa_2.Size = New System.Drawing.Size(10, 32)
        Me.picSepa_2.TabIndex = 62
        Me.picSepa_2.TabStop = False
        '
        'Button_5
        '
        Me.Button_5.BackColor = System.Drawing.Color.FromArgb(CType(CType(128, Byte), Integer), CType(CType(128, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.Button_5.Image = CType(resources.GetObject("Button_5.Image"), System.Drawing.Image)
        Me.Button_5.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.Button_5.Location = New System.Drawing.Point(426, 4)
        Me.Button_5.Name = "Button_5"
        Me.Button_5.Size = New System.Drawing.Size(80, 25)
        Me.Button_5.TabIndex = 60
        Me.Button_5.Text = "Redibujar"
        Me.Button_5.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.Button_5.UseVisualStyleBackColor = False
        '
        'ComboBox_1
        '
        Me.ComboBox_1.BackColor = System.Drawing.SystemColors.Window
        Me.ComboBox_1.Location = New System.Drawing.Point(107, 6)
        Me.ComboBox_1.Name = "ComboBox_1"
        Me.ComboBox_1.Size = New System.Drawing.Size(207, 21)
        Me.ComboBox_1.TabIndex = 59
        '
        'picSepa_0
        '
        Me.picSepa_0.Image = CType(resources.GetObject("picSepa_0.Image"), System.Drawing.Image)
        Me.picSepa_0.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.picSepa_0.Location = New System.Drawing.Point(0, 0)
        Me.picSepa_0.Name = "picSepa_0"
        Me.picSepa_0.Size = New System.Drawing.Size(10, 32)
        Me.picSepa_0.TabIndex = 15
        Me.picSepa_0.TabStop = False
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.BackColor = System.Drawing.Color.Transparent
        Me.Label1.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label1.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label1.ForeColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.Label1.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.Label1.Location = New System.Drawing.Point(47, 10)
        Me.Label1.Name = "Label1"
        Me.Label1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label1.Size = New System.Drawing.Size(56, 13)
        Me.Label1.TabIndex = 58
        Me.Label1.Text = "Acuífero"
        '
        'picMapa
        '
        Me.picMapa.BackColor = System.Drawing.Color.White
        Me.picMapa.Dock = System.Windows.Forms.DockStyle.Fill
        Me.picMapa.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.picMapa.Location = New System.Drawing.Point(0, 32)
        Me.picMapa.Name = "picMapa"
        Me.picMapa.Size = New System.Drawing.Size(835, 370)
        Me.picMapa.TabIndex = 36
        Me.picMapa.TabStop = False
        '
        'frmVerGraficos
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.White
        Me.ClientSize = New System.Drawing.Size(835, 402)
        Me.Controls.Add(Me.picMapa)
        Me.Controls.Add(Me.CtlPanelRelleno1)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Name = "frmVerGraficos"
        Me.Text = "frmVerGraficos"
        Me.CtlPanelRelleno1.ResumeLayout(False)
        Me.CtlPanelRelleno1.PerformLayout()
        Me.GroupBox1.ResumeLayout(False)
        Me.GroupBox1.PerformLayout()
        CType(Me.picSepa_2, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.picSepa_0, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.picMapa, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents CtlPanelRelleno1 As braraZo.ctlPanelRelleno
    Friend WithEvents picSepa_0 As System.Windows.Forms.PictureBox
    Friend WithEvents ComboBox_1 As System.Windows.Forms.ComboBox
    Public WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents Button_5 As System.Windows.Forms.Button
    Friend WithEvents lblFecha_2 As System.Windows.Forms.Label
    Friend WithEvents DateTimePicker_2 As System.Windows.Forms.DateTimePicker
    Friend WithEvents lblFecha_1 As System.Windows.Forms.Label
    Friend WithEvents DateTimePicker_1 As System.Windows.Forms.DateTimePicker
    Friend WithEvents picSepa_2 As System.Windows.Forms.PictureBox
    Friend WithEvents Button_1 As System.Windows.Forms.Button
    Friend WithEvents picMapa As System.Windows.Forms.PictureBox
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents opt_R_1 As System.Windows.Forms.RadioButton
    Friend WithEvents opt_R_2 As System.Windows.Forms.RadioButton
End Class
