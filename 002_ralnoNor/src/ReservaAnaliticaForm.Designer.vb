<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class ReservaAnaliticaForm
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
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(ReservaAnaliticaForm))
        Me.stNumericUpDown1 = New System.Windows.Forms.NumericUpDown()
        Me.smNumericUpDown2 = New System.Windows.Forms.NumericUpDown()
        Me.sNumericUpDown3 = New System.Windows.Forms.NumericUpDown()
        Me.LNumericUpDown4 = New System.Windows.Forms.NumericUpDown()
        Me.INumericUpDown5 = New System.Windows.Forms.NumericUpDown()
        Me.h1NumericUpDown6 = New System.Windows.Forms.NumericUpDown()
        Me.h0NumericUpDown7 = New System.Windows.Forms.NumericUpDown()
        Me.ihNumericUpDown8 = New System.Windows.Forms.NumericUpDown()
        Me.hmNumericUpDown9 = New System.Windows.Forms.NumericUpDown()
        Me.htNumericUpDown10 = New System.Windows.Forms.NumericUpDown()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.Label7 = New System.Windows.Forms.Label()
        Me.Label8 = New System.Windows.Forms.Label()
        Me.Label9 = New System.Windows.Forms.Label()
        Me.Label10 = New System.Windows.Forms.Label()
        Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
        Me.Button1 = New System.Windows.Forms.Button()
        Me.Button2 = New System.Windows.Forms.Button()
        Me.PictureBox1 = New System.Windows.Forms.PictureBox()
        Me.Label11 = New System.Windows.Forms.Label()
        Me.Label12 = New System.Windows.Forms.Label()
        Me.LabelInfo = New System.Windows.Forms.Label()
        Me.Button3 = New System.Windows.Forms.Button()
        CType(Me.stNumericUpDown1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.smNumericUpDown2, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.sNumericUpDown3, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LNumericUpDown4, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.INumericUpDown5, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.h1NumericUpDown6, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.h0NumericUpDown7, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.ihNumericUpDown8, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.hmNumericUpDown9, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.htNumericUpDown10, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.PictureBox1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'stNumericUpDown1
        '
        Me.stNumericUpDown1.DecimalPlaces = 1
        Me.stNumericUpDown1.Location = New System.Drawing.Point(39, 27)
        Me.stNumericUpDown1.Maximum = New Decimal(New Integer() {99999999, 0, 0, 0})
        Me.stNumericUpDown1.Minimum = New Decimal(New Integer() {1, 0, 0, 65536})
        Me.stNumericUpDown1.Name = "stNumericUpDown1"
        Me.stNumericUpDown1.Size = New System.Drawing.Size(60, 20)
        Me.stNumericUpDown1.TabIndex = 0
        Me.ToolTip1.SetToolTip(Me.stNumericUpDown1, "superficie superior (km²)")
        Me.stNumericUpDown1.Value = New Decimal(New Integer() {1, 0, 0, 65536})
        '
        'smNumericUpDown2
        '
        Me.smNumericUpDown2.DecimalPlaces = 1
        Me.smNumericUpDown2.Location = New System.Drawing.Point(151, 27)
        Me.smNumericUpDown2.Maximum = New Decimal(New Integer() {99999999, 0, 0, 0})
        Me.smNumericUpDown2.Minimum = New Decimal(New Integer() {1, 0, 0, 65536})
        Me.smNumericUpDown2.Name = "smNumericUpDown2"
        Me.smNumericUpDown2.Size = New System.Drawing.Size(60, 20)
        Me.smNumericUpDown2.TabIndex = 1
        Me.ToolTip1.SetToolTip(Me.smNumericUpDown2, "superficie inferior (km²)")
        Me.smNumericUpDown2.Value = New Decimal(New Integer() {1, 0, 0, 65536})
        '
        'sNumericUpDown3
        '
        Me.sNumericUpDown3.DecimalPlaces = 3
        Me.sNumericUpDown3.Location = New System.Drawing.Point(248, 27)
        Me.sNumericUpDown3.Maximum = New Decimal(New Integer() {99999999, 0, 0, 0})
        Me.sNumericUpDown3.Minimum = New Decimal(New Integer() {1, 0, 0, 196608})
        Me.sNumericUpDown3.Name = "sNumericUpDown3"
        Me.sNumericUpDown3.Size = New System.Drawing.Size(60, 20)
        Me.sNumericUpDown3.TabIndex = 2
        Me.ToolTip1.SetToolTip(Me.sNumericUpDown3, "Coeficiente de almacenamiento")
        Me.sNumericUpDown3.Value = New Decimal(New Integer() {1, 0, 0, 196608})
        '
        'LNumericUpDown4
        '
        Me.LNumericUpDown4.DecimalPlaces = 1
        Me.LNumericUpDown4.Location = New System.Drawing.Point(39, 69)
        Me.LNumericUpDown4.Maximum = New Decimal(New Integer() {99999999, 0, 0, 0})
        Me.LNumericUpDown4.Minimum = New Decimal(New Integer() {1, 0, 0, 65536})
        Me.LNumericUpDown4.Name = "LNumericUpDown4"
        Me.LNumericUpDown4.Size = New System.Drawing.Size(60, 20)
        Me.LNumericUpDown4.TabIndex = 3
        Me.ToolTip1.SetToolTip(Me.LNumericUpDown4, "Largo superior (Km)")
        Me.LNumericUpDown4.Value = New Decimal(New Integer() {1, 0, 0, 65536})
        '
        'INumericUpDown5
        '
        Me.INumericUpDown5.DecimalPlaces = 1
        Me.INumericUpDown5.Location = New System.Drawing.Point(151, 69)
        Me.INumericUpDown5.Maximum = New Decimal(New Integer() {99999999, 0, 0, 0})
        Me.INumericUpDown5.Minimum = New Decimal(New Integer() {1, 0, 0, 65536})
        Me.INumericUpDown5.Name = "INumericUpDown5"
        Me.INumericUpDown5.Size = New System.Drawing.Size(60, 20)
        Me.INumericUpDown5.TabIndex = 4
        Me.ToolTip1.SetToolTip(Me.INumericUpDown5, "Ancho superior (Km)")
        Me.INumericUpDown5.Value = New Decimal(New Integer() {1, 0, 0, 65536})
        '
        'h1NumericUpDown6
        '
        Me.h1NumericUpDown6.Location = New System.Drawing.Point(39, 166)
        Me.h1NumericUpDown6.Maximum = New Decimal(New Integer() {99999999, 0, 0, 0})
        Me.h1NumericUpDown6.Minimum = New Decimal(New Integer() {99999999, 0, 0, -2147483648})
        Me.h1NumericUpDown6.Name = "h1NumericUpDown6"
        Me.h1NumericUpDown6.Size = New System.Drawing.Size(60, 20)
        Me.h1NumericUpDown6.TabIndex = 9
        Me.ToolTip1.SetToolTip(Me.h1NumericUpDown6, "cota superior (msnm)")
        '
        'h0NumericUpDown7
        '
        Me.h0NumericUpDown7.Location = New System.Drawing.Point(149, 166)
        Me.h0NumericUpDown7.Maximum = New Decimal(New Integer() {99999999, 0, 0, 0})
        Me.h0NumericUpDown7.Minimum = New Decimal(New Integer() {99999999, 0, 0, -2147483648})
        Me.h0NumericUpDown7.Name = "h0NumericUpDown7"
        Me.h0NumericUpDown7.Size = New System.Drawing.Size(60, 20)
        Me.h0NumericUpDown7.TabIndex = 8
        Me.ToolTip1.SetToolTip(Me.h0NumericUpDown7, "cota inferior (msnm)")
        '
        'ihNumericUpDown8
        '
        Me.ihNumericUpDown8.Location = New System.Drawing.Point(248, 166)
        Me.ihNumericUpDown8.Maximum = New Decimal(New Integer() {99999999, 0, 0, 0})
        Me.ihNumericUpDown8.Minimum = New Decimal(New Integer() {1, 0, 0, 0})
        Me.ihNumericUpDown8.Name = "ihNumericUpDown8"
        Me.ihNumericUpDown8.Size = New System.Drawing.Size(60, 20)
        Me.ihNumericUpDown8.TabIndex = 7
        Me.ToolTip1.SetToolTip(Me.ihNumericUpDown8, "espaciado entre valores de la tabla de llenado (m)")
        Me.ihNumericUpDown8.Value = New Decimal(New Integer() {1, 0, 0, 0})
        '
        'hmNumericUpDown9
        '
        Me.hmNumericUpDown9.Location = New System.Drawing.Point(151, 112)
        Me.hmNumericUpDown9.Maximum = New Decimal(New Integer() {99999999, 0, 0, 0})
        Me.hmNumericUpDown9.Minimum = New Decimal(New Integer() {99999999, 0, 0, -2147483648})
        Me.hmNumericUpDown9.Name = "hmNumericUpDown9"
        Me.hmNumericUpDown9.Size = New System.Drawing.Size(60, 20)
        Me.hmNumericUpDown9.TabIndex = 6
        Me.ToolTip1.SetToolTip(Me.hmNumericUpDown9, "cota inferior explotable (msnm)")
        '
        'htNumericUpDown10
        '
        Me.htNumericUpDown10.Location = New System.Drawing.Point(39, 112)
        Me.htNumericUpDown10.Maximum = New Decimal(New Integer() {99999999, 0, 0, 0})
        Me.htNumericUpDown10.Minimum = New Decimal(New Integer() {99999999, 0, 0, -2147483648})
        Me.htNumericUpDown10.Name = "htNumericUpDown10"
        Me.htNumericUpDown10.Size = New System.Drawing.Size(60, 20)
        Me.htNumericUpDown10.TabIndex = 5
        Me.ToolTip1.SetToolTip(Me.htNumericUpDown10, "cota superior explotable (msnm)")
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(12, 29)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(21, 13)
        Me.Label1.TabIndex = 10
        Me.Label1.Text = "ST"
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(122, 29)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(23, 13)
        Me.Label2.TabIndex = 11
        Me.Label2.Text = "SM"
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Location = New System.Drawing.Point(228, 29)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(14, 13)
        Me.Label3.TabIndex = 12
        Me.Label3.Text = "S"
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Location = New System.Drawing.Point(20, 71)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(13, 13)
        Me.Label4.TabIndex = 13
        Me.Label4.Text = "L"
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.Location = New System.Drawing.Point(135, 71)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(14, 13)
        Me.Label5.TabIndex = 14
        Me.Label5.Text = "A"
        '
        'Label6
        '
        Me.Label6.AutoSize = True
        Me.Label6.Location = New System.Drawing.Point(11, 114)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(22, 13)
        Me.Label6.TabIndex = 15
        Me.Label6.Text = "HT"
        '
        'Label7
        '
        Me.Label7.AutoSize = True
        Me.Label7.Location = New System.Drawing.Point(124, 114)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(24, 13)
        Me.Label7.TabIndex = 16
        Me.Label7.Text = "HM"
        '
        'Label8
        '
        Me.Label8.AutoSize = True
        Me.Label8.Location = New System.Drawing.Point(224, 168)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(18, 13)
        Me.Label8.TabIndex = 17
        Me.Label8.Text = "IH"
        '
        'Label9
        '
        Me.Label9.AutoSize = True
        Me.Label9.Location = New System.Drawing.Point(122, 168)
        Me.Label9.Name = "Label9"
        Me.Label9.Size = New System.Drawing.Size(21, 13)
        Me.Label9.TabIndex = 18
        Me.Label9.Text = "H0"
        '
        'Label10
        '
        Me.Label10.AutoSize = True
        Me.Label10.Location = New System.Drawing.Point(12, 168)
        Me.Label10.Name = "Label10"
        Me.Label10.Size = New System.Drawing.Size(21, 13)
        Me.Label10.TabIndex = 19
        Me.Label10.Text = "H1"
        '
        'Button1
        '
        Me.Button1.Location = New System.Drawing.Point(462, 204)
        Me.Button1.Name = "Button1"
        Me.Button1.Size = New System.Drawing.Size(65, 23)
        Me.Button1.TabIndex = 20
        Me.Button1.Text = "Aceptar"
        Me.Button1.UseVisualStyleBackColor = True
        '
        'Button2
        '
        Me.Button2.Location = New System.Drawing.Point(388, 204)
        Me.Button2.Name = "Button2"
        Me.Button2.Size = New System.Drawing.Size(65, 23)
        Me.Button2.TabIndex = 21
        Me.Button2.Text = "Cerrar"
        Me.Button2.UseVisualStyleBackColor = True
        '
        'PictureBox1
        '
        Me.PictureBox1.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.PictureBox1.Image = CType(resources.GetObject("PictureBox1.Image"), System.Drawing.Image)
        Me.PictureBox1.Location = New System.Drawing.Point(314, 10)
        Me.PictureBox1.Name = "PictureBox1"
        Me.PictureBox1.Size = New System.Drawing.Size(213, 183)
        Me.PictureBox1.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        Me.PictureBox1.TabIndex = 0
        Me.PictureBox1.TabStop = False
        '
        'Label11
        '
        Me.Label11.AutoSize = True
        Me.Label11.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label11.Location = New System.Drawing.Point(12, 9)
        Me.Label11.Name = "Label11"
        Me.Label11.Size = New System.Drawing.Size(170, 13)
        Me.Label11.TabIndex = 22
        Me.Label11.Text = "Características del acuífero:"
        '
        'Label12
        '
        Me.Label12.AutoSize = True
        Me.Label12.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label12.Location = New System.Drawing.Point(12, 146)
        Me.Label12.Name = "Label12"
        Me.Label12.Size = New System.Drawing.Size(132, 13)
        Me.Label12.TabIndex = 23
        Me.Label12.Text = "Datos para el cálculo:"
        '
        'LabelInfo
        '
        Me.LabelInfo.AutoSize = True
        Me.LabelInfo.Location = New System.Drawing.Point(12, 204)
        Me.LabelInfo.Name = "LabelInfo"
        Me.LabelInfo.Size = New System.Drawing.Size(50, 13)
        Me.LabelInfo.TabIndex = 24
        Me.LabelInfo.Text = "Labelinfo"
        '
        'Button3
        '
        Me.Button3.Location = New System.Drawing.Point(314, 204)
        Me.Button3.Name = "Button3"
        Me.Button3.Size = New System.Drawing.Size(65, 23)
        Me.Button3.TabIndex = 25
        Me.Button3.Text = "Atrás"
        Me.Button3.UseVisualStyleBackColor = True
        '
        'ReservaAnaliticaForm
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(546, 264)
        Me.Controls.Add(Me.Button3)
        Me.Controls.Add(Me.LabelInfo)
        Me.Controls.Add(Me.Label12)
        Me.Controls.Add(Me.Label11)
        Me.Controls.Add(Me.PictureBox1)
        Me.Controls.Add(Me.Button2)
        Me.Controls.Add(Me.Button1)
        Me.Controls.Add(Me.Label10)
        Me.Controls.Add(Me.Label9)
        Me.Controls.Add(Me.Label8)
        Me.Controls.Add(Me.Label7)
        Me.Controls.Add(Me.Label6)
        Me.Controls.Add(Me.Label5)
        Me.Controls.Add(Me.Label4)
        Me.Controls.Add(Me.Label3)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.h1NumericUpDown6)
        Me.Controls.Add(Me.h0NumericUpDown7)
        Me.Controls.Add(Me.ihNumericUpDown8)
        Me.Controls.Add(Me.hmNumericUpDown9)
        Me.Controls.Add(Me.htNumericUpDown10)
        Me.Controls.Add(Me.INumericUpDown5)
        Me.Controls.Add(Me.LNumericUpDown4)
        Me.Controls.Add(Me.sNumericUpDown3)
        Me.Controls.Add(Me.smNumericUpDown2)
        Me.Controls.Add(Me.stNumericUpDown1)
        Me.Name = "ReservaAnaliticaForm"
        Me.Text = "Asistente Reserva Analítica"
        CType(Me.stNumericUpDown1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.smNumericUpDown2, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.sNumericUpDown3, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LNumericUpDown4, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.INumericUpDown5, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.h1NumericUpDown6, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.h0NumericUpDown7, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.ihNumericUpDown8, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.hmNumericUpDown9, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.htNumericUpDown10, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.PictureBox1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents stNumericUpDown1 As System.Windows.Forms.NumericUpDown
    Friend WithEvents smNumericUpDown2 As System.Windows.Forms.NumericUpDown
    Friend WithEvents sNumericUpDown3 As System.Windows.Forms.NumericUpDown
    Friend WithEvents LNumericUpDown4 As System.Windows.Forms.NumericUpDown
    Friend WithEvents INumericUpDown5 As System.Windows.Forms.NumericUpDown
    Friend WithEvents h1NumericUpDown6 As System.Windows.Forms.NumericUpDown
    Friend WithEvents h0NumericUpDown7 As System.Windows.Forms.NumericUpDown
    Friend WithEvents ihNumericUpDown8 As System.Windows.Forms.NumericUpDown
    Friend WithEvents hmNumericUpDown9 As System.Windows.Forms.NumericUpDown
    Friend WithEvents htNumericUpDown10 As System.Windows.Forms.NumericUpDown
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents Label8 As System.Windows.Forms.Label
    Friend WithEvents Label9 As System.Windows.Forms.Label
    Friend WithEvents Label10 As System.Windows.Forms.Label
    Friend WithEvents ToolTip1 As System.Windows.Forms.ToolTip
    Friend WithEvents Button1 As System.Windows.Forms.Button
    Friend WithEvents Button2 As System.Windows.Forms.Button
    Friend WithEvents PictureBox1 As System.Windows.Forms.PictureBox
    Friend WithEvents Label11 As System.Windows.Forms.Label
    Friend WithEvents Label12 As System.Windows.Forms.Label
    Friend WithEvents LabelInfo As System.Windows.Forms.Label
    Friend WithEvents Button3 As System.Windows.Forms.Button
End Class
