<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmTransformSerie
    Inherits braraZo.ctlFormRelleno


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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmTransformSerie))
        Me.picAceptar = New System.Windows.Forms.Panel()
        Me.bbb = New System.Windows.Forms.Button()
        Me.BAceptar_0 = New System.Windows.Forms.Button()
        Me.BAceptar_1 = New System.Windows.Forms.Button()
        Me.GroupBox1 = New System.Windows.Forms.GroupBox()
        Me.txtDatos_2 = New System.Windows.Forms.TextBox()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.txtDatos_6 = New System.Windows.Forms.TextBox()
        Me.txtDatos_5 = New System.Windows.Forms.TextBox()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.txtDatos_1 = New System.Windows.Forms.TextBox()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.txtDatos_4 = New System.Windows.Forms.TextBox()
        Me.txtDatos_3 = New System.Windows.Forms.TextBox()
        Me.txtDatos_0 = New System.Windows.Forms.TextBox()
        Me.lblRotulo_0 = New System.Windows.Forms.Label()
        Me.lblFecha_2 = New System.Windows.Forms.Label()
        Me.lblFecha_1 = New System.Windows.Forms.Label()
        Me.GroupBox2 = New System.Windows.Forms.GroupBox()
        Me.txtDatos_10 = New System.Windows.Forms.TextBox()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.txtDatos_14 = New System.Windows.Forms.TextBox()
        Me.txtDatos_13 = New System.Windows.Forms.TextBox()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.Label7 = New System.Windows.Forms.Label()
        Me.txtDatos_9 = New System.Windows.Forms.TextBox()
        Me.Label8 = New System.Windows.Forms.Label()
        Me.txtDatos_12 = New System.Windows.Forms.TextBox()
        Me.txtDatos_11 = New System.Windows.Forms.TextBox()
        Me.txtDatos_8 = New System.Windows.Forms.TextBox()
        Me.Label9 = New System.Windows.Forms.Label()
        Me.Label10 = New System.Windows.Forms.Label()
        Me.Label11 = New System.Windows.Forms.Label()
        Me.cmbDatos_1 = New System.Windows.Forms.ComboBox()
        Me.txtDatos_7 = New System.Windows.Forms.TextBox()
        Me.Label12 = New System.Windows.Forms.Label()
        Me.Label13 = New System.Windows.Forms.Label()
        Me.picAceptar.SuspendLayout()
        Me.GroupBox1.SuspendLayout()
        Me.GroupBox2.SuspendLayout()
        Me.SuspendLayout()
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
        Me.picAceptar.Location = New System.Drawing.Point(92, 377)
        Me.picAceptar.Name = "picAceptar"
        Me.picAceptar.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.picAceptar.Size = New System.Drawing.Size(190, 28)
        Me.picAceptar.TabIndex = 47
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
        Me.GroupBox1.Controls.Add(Me.txtDatos_2)
        Me.GroupBox1.Controls.Add(Me.Label4)
        Me.GroupBox1.Controls.Add(Me.txtDatos_6)
        Me.GroupBox1.Controls.Add(Me.txtDatos_5)
        Me.GroupBox1.Controls.Add(Me.Label2)
        Me.GroupBox1.Controls.Add(Me.Label3)
        Me.GroupBox1.Controls.Add(Me.txtDatos_1)
        Me.GroupBox1.Controls.Add(Me.Label1)
        Me.GroupBox1.Controls.Add(Me.txtDatos_4)
        Me.GroupBox1.Controls.Add(Me.txtDatos_3)
        Me.GroupBox1.Controls.Add(Me.txtDatos_0)
        Me.GroupBox1.Controls.Add(Me.lblRotulo_0)
        Me.GroupBox1.Controls.Add(Me.lblFecha_2)
        Me.GroupBox1.Controls.Add(Me.lblFecha_1)
        Me.GroupBox1.Location = New System.Drawing.Point(13, 9)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(349, 124)
        Me.GroupBox1.TabIndex = 50
        Me.GroupBox1.TabStop = False
        Me.GroupBox1.Text = "Serie origen"
        '
        'txtDatos_2
        '
        Me.txtDatos_2.AcceptsReturn = True
        Me.txtDatos_2.BackColor = System.Drawing.SystemColors.Window
        Me.txtDatos_2.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.txtDatos_2.ForeColor = System.Drawing.SystemColors.WindowText
        Me.txtDatos_2.Location = New System.Drawing.Point(274, 43)
        Me.txtDatos_2.MaxLength = 0
        Me.txtDatos_2.Name = "txtDatos_2"
        Me.txtDatos_2.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.txtDatos_2.Size = New System.Drawing.Size(62, 20)
        Me.txtDatos_2.TabIndex = 66
        Me.txtDatos_2.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Location = New System.Drawing.Point(217, 46)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(52, 13)
        Me.Label4.TabIndex = 65
        Me.Label4.Text = "Unidades"
        '
        'txtDatos_6
        '
        Me.txtDatos_6.AcceptsReturn = True
        Me.txtDatos_6.BackColor = System.Drawing.SystemColors.Window
        Me.txtDatos_6.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.txtDatos_6.ForeColor = System.Drawing.SystemColors.WindowText
        Me.txtDatos_6.Location = New System.Drawing.Point(268, 90)
        Me.txtDatos_6.MaxLength = 0
        Me.txtDatos_6.Name = "txtDatos_6"
        Me.txtDatos_6.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.txtDatos_6.Size = New System.Drawing.Size(68, 20)
        Me.txtDatos_6.TabIndex = 64
        Me.txtDatos_6.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'txtDatos_5
        '
        Me.txtDatos_5.AcceptsReturn = True
        Me.txtDatos_5.BackColor = System.Drawing.SystemColors.Window
        Me.txtDatos_5.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.txtDatos_5.ForeColor = System.Drawing.SystemColors.WindowText
        Me.txtDatos_5.Location = New System.Drawing.Point(268, 69)
        Me.txtDatos_5.MaxLength = 0
        Me.txtDatos_5.Name = "txtDatos_5"
        Me.txtDatos_5.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.txtDatos_5.Size = New System.Drawing.Size(68, 20)
        Me.txtDatos_5.TabIndex = 63
        Me.txtDatos_5.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(164, 93)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(99, 13)
        Me.Label2.TabIndex = 62
        Me.Label2.Text = "Num. datos buenos"
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Location = New System.Drawing.Point(164, 72)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(61, 13)
        Me.Label3.TabIndex = 61
        Me.Label3.Text = "Num. datos"
        '
        'txtDatos_1
        '
        Me.txtDatos_1.AcceptsReturn = True
        Me.txtDatos_1.BackColor = System.Drawing.SystemColors.Window
        Me.txtDatos_1.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.txtDatos_1.ForeColor = System.Drawing.SystemColors.WindowText
        Me.txtDatos_1.Location = New System.Drawing.Point(54, 43)
        Me.txtDatos_1.MaxLength = 0
        Me.txtDatos_1.Name = "txtDatos_1"
        Me.txtDatos_1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.txtDatos_1.Size = New System.Drawing.Size(157, 20)
        Me.txtDatos_1.TabIndex = 59
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.BackColor = System.Drawing.Color.Transparent
        Me.Label1.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label1.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label1.Location = New System.Drawing.Point(5, 46)
        Me.Label1.Name = "Label1"
        Me.Label1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label1.Size = New System.Drawing.Size(28, 13)
        Me.Label1.TabIndex = 60
        Me.Label1.Text = "Tipo"
        '
        'txtDatos_4
        '
        Me.txtDatos_4.AcceptsReturn = True
        Me.txtDatos_4.BackColor = System.Drawing.SystemColors.Window
        Me.txtDatos_4.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.txtDatos_4.ForeColor = System.Drawing.SystemColors.WindowText
        Me.txtDatos_4.Location = New System.Drawing.Point(54, 90)
        Me.txtDatos_4.MaxLength = 0
        Me.txtDatos_4.Name = "txtDatos_4"
        Me.txtDatos_4.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.txtDatos_4.Size = New System.Drawing.Size(83, 20)
        Me.txtDatos_4.TabIndex = 58
        Me.txtDatos_4.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'txtDatos_3
        '
        Me.txtDatos_3.AcceptsReturn = True
        Me.txtDatos_3.BackColor = System.Drawing.SystemColors.Window
        Me.txtDatos_3.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.txtDatos_3.ForeColor = System.Drawing.SystemColors.WindowText
        Me.txtDatos_3.Location = New System.Drawing.Point(54, 69)
        Me.txtDatos_3.MaxLength = 0
        Me.txtDatos_3.Name = "txtDatos_3"
        Me.txtDatos_3.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.txtDatos_3.Size = New System.Drawing.Size(83, 20)
        Me.txtDatos_3.TabIndex = 57
        Me.txtDatos_3.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'txtDatos_0
        '
        Me.txtDatos_0.AcceptsReturn = True
        Me.txtDatos_0.BackColor = System.Drawing.SystemColors.Window
        Me.txtDatos_0.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.txtDatos_0.ForeColor = System.Drawing.SystemColors.WindowText
        Me.txtDatos_0.Location = New System.Drawing.Point(54, 21)
        Me.txtDatos_0.MaxLength = 0
        Me.txtDatos_0.Name = "txtDatos_0"
        Me.txtDatos_0.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.txtDatos_0.Size = New System.Drawing.Size(282, 20)
        Me.txtDatos_0.TabIndex = 52
        '
        'lblRotulo_0
        '
        Me.lblRotulo_0.AutoSize = True
        Me.lblRotulo_0.BackColor = System.Drawing.Color.Transparent
        Me.lblRotulo_0.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblRotulo_0.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblRotulo_0.Location = New System.Drawing.Point(5, 24)
        Me.lblRotulo_0.Name = "lblRotulo_0"
        Me.lblRotulo_0.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lblRotulo_0.Size = New System.Drawing.Size(44, 13)
        Me.lblRotulo_0.TabIndex = 53
        Me.lblRotulo_0.Text = "Nombre"
        '
        'lblFecha_2
        '
        Me.lblFecha_2.AutoSize = True
        Me.lblFecha_2.Location = New System.Drawing.Point(5, 93)
        Me.lblFecha_2.Name = "lblFecha_2"
        Me.lblFecha_2.Size = New System.Drawing.Size(35, 13)
        Me.lblFecha_2.TabIndex = 51
        Me.lblFecha_2.Text = "Hasta"
        '
        'lblFecha_1
        '
        Me.lblFecha_1.AutoSize = True
        Me.lblFecha_1.Location = New System.Drawing.Point(5, 72)
        Me.lblFecha_1.Name = "lblFecha_1"
        Me.lblFecha_1.Size = New System.Drawing.Size(38, 13)
        Me.lblFecha_1.TabIndex = 50
        Me.lblFecha_1.Text = "Desde"
        '
        'GroupBox2
        '
        Me.GroupBox2.BackColor = System.Drawing.Color.Transparent
        Me.GroupBox2.Controls.Add(Me.txtDatos_10)
        Me.GroupBox2.Controls.Add(Me.Label5)
        Me.GroupBox2.Controls.Add(Me.txtDatos_14)
        Me.GroupBox2.Controls.Add(Me.txtDatos_13)
        Me.GroupBox2.Controls.Add(Me.Label6)
        Me.GroupBox2.Controls.Add(Me.Label7)
        Me.GroupBox2.Controls.Add(Me.txtDatos_9)
        Me.GroupBox2.Controls.Add(Me.Label8)
        Me.GroupBox2.Controls.Add(Me.txtDatos_12)
        Me.GroupBox2.Controls.Add(Me.txtDatos_11)
        Me.GroupBox2.Controls.Add(Me.txtDatos_8)
        Me.GroupBox2.Controls.Add(Me.Label9)
        Me.GroupBox2.Controls.Add(Me.Label10)
        Me.GroupBox2.Controls.Add(Me.Label11)
        Me.GroupBox2.Controls.Add(Me.cmbDatos_1)
        Me.GroupBox2.Location = New System.Drawing.Point(13, 167)
        Me.GroupBox2.Name = "GroupBox2"
        Me.GroupBox2.Size = New System.Drawing.Size(349, 124)
        Me.GroupBox2.TabIndex = 51
        Me.GroupBox2.TabStop = False
        Me.GroupBox2.Text = "Serie destino"
        '
        'txtDatos_10
        '
        Me.txtDatos_10.AcceptsReturn = True
        Me.txtDatos_10.BackColor = System.Drawing.SystemColors.Window
        Me.txtDatos_10.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.txtDatos_10.ForeColor = System.Drawing.SystemColors.WindowText
        Me.txtDatos_10.Location = New System.Drawing.Point(274, 43)
        Me.txtDatos_10.MaxLength = 0
        Me.txtDatos_10.Name = "txtDatos_10"
        Me.txtDatos_10.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.txtDatos_10.Size = New System.Drawing.Size(62, 20)
        Me.txtDatos_10.TabIndex = 66
        Me.txtDatos_10.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.Location = New System.Drawing.Point(217, 46)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(52, 13)
        Me.Label5.TabIndex = 65
        Me.Label5.Text = "Unidades"
        '
        'txtDatos_14
        '
        Me.txtDatos_14.AcceptsReturn = True
        Me.txtDatos_14.BackColor = System.Drawing.SystemColors.Window
        Me.txtDatos_14.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.txtDatos_14.ForeColor = System.Drawing.SystemColors.WindowText
        Me.txtDatos_14.Location = New System.Drawing.Point(268, 90)
        Me.txtDatos_14.MaxLength = 0
        Me.txtDatos_14.Name = "txtDatos_14"
        Me.txtDatos_14.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.txtDatos_14.Size = New System.Drawing.Size(68, 20)
        Me.txtDatos_14.TabIndex = 64
        Me.txtDatos_14.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'txtDatos_13
        '
        Me.txtDatos_13.AcceptsReturn = True
        Me.txtDatos_13.BackColor = System.Drawing.SystemColors.Window
        Me.txtDatos_13.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.txtDatos_13.ForeColor = System.Drawing.SystemColors.WindowText
        Me.txtDatos_13.Location = New System.Drawing.Point(268, 69)
        Me.txtDatos_13.MaxLength = 0
        Me.txtDatos_13.Name = "txtDatos_13"
        Me.txtDatos_13.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.txtDatos_13.Size = New System.Drawing.Size(68, 20)
        Me.txtDatos_13.TabIndex = 63
        Me.txtDatos_13.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Label6
        '
        Me.Label6.AutoSize = True
        Me.Label6.Location = New System.Drawing.Point(164, 93)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(99, 13)
        Me.Label6.TabIndex = 62
        Me.Label6.Text = "Num. datos buenos"
        '
        'Label7
        '
        Me.Label7.AutoSize = True
        Me.Label7.Location = New System.Drawing.Point(164, 72)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(61, 13)
        Me.Label7.TabIndex = 61
        Me.Label7.Text = "Num. datos"
        '
        'txtDatos_9
        '
        Me.txtDatos_9.AcceptsReturn = True
        Me.txtDatos_9.BackColor = System.Drawing.SystemColors.Window
        Me.txtDatos_9.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.txtDatos_9.ForeColor = System.Drawing.SystemColors.WindowText
        Me.txtDatos_9.Location = New System.Drawing.Point(54, 43)
        Me.txtDatos_9.MaxLength = 0
        Me.txtDatos_9.Name = "txtDatos_9"
        Me.txtDatos_9.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.txtDatos_9.Size = New System.Drawing.Size(157, 20)
        Me.txtDatos_9.TabIndex = 59
        '
        'Label8
        '
        Me.Label8.AutoSize = True
        Me.Label8.BackColor = System.Drawing.Color.Transparent
        Me.Label8.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label8.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label8.Location = New System.Drawing.Point(5, 46)
        Me.Label8.Name = "Label8"
        Me.Label8.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label8.Size = New System.Drawing.Size(28, 13)
        Me.Label8.TabIndex = 60
        Me.Label8.Text = "Tipo"
        '
        'txtDatos_12
        '
        Me.txtDatos_12.AcceptsReturn = True
        Me.txtDatos_12.BackColor = System.Drawing.SystemColors.Window
        Me.txtDatos_12.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.txtDatos_12.ForeColor = System.Drawing.SystemColors.WindowText
        Me.txtDatos_12.Location = New System.Drawing.Point(54, 90)
        Me.txtDatos_12.MaxLength = 0
        Me.txtDatos_12.Name = "txtDatos_12"
        Me.txtDatos_12.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.txtDatos_12.Size = New System.Drawing.Size(83, 20)
        Me.txtDatos_12.TabIndex = 58
        Me.txtDatos_12.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'txtDatos_11
        '
        Me.txtDatos_11.AcceptsReturn = True
        Me.txtDatos_11.BackColor = System.Drawing.SystemColors.Window
        Me.txtDatos_11.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.txtDatos_11.ForeColor = System.Drawing.SystemColors.WindowText
        Me.txtDatos_11.Location = New System.Drawing.Point(54, 69)
        Me.txtDatos_11.MaxLength = 0
        Me.txtDatos_11.Name = "txtDatos_11"
        Me.txtDatos_11.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.txtDatos_11.Size = New System.Drawing.Size(83, 20)
        Me.txtDatos_11.TabIndex = 57
        Me.txtDatos_11.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'txtDatos_8
        '
        Me.txtDatos_8.AcceptsReturn = True
        Me.txtDatos_8.BackColor = System.Drawing.SystemColors.Window
        Me.txtDatos_8.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.txtDatos_8.ForeColor = System.Drawing.SystemColors.WindowText
        Me.txtDatos_8.Location = New System.Drawing.Point(54, 21)
        Me.txtDatos_8.MaxLength = 0
        Me.txtDatos_8.Name = "txtDatos_8"
        Me.txtDatos_8.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.txtDatos_8.Size = New System.Drawing.Size(282, 20)
        Me.txtDatos_8.TabIndex = 52
        '
        'Label9
        '
        Me.Label9.AutoSize = True
        Me.Label9.BackColor = System.Drawing.Color.Transparent
        Me.Label9.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label9.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label9.Location = New System.Drawing.Point(5, 24)
        Me.Label9.Name = "Label9"
        Me.Label9.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label9.Size = New System.Drawing.Size(44, 13)
        Me.Label9.TabIndex = 53
        Me.Label9.Text = "Nombre"
        '
        'Label10
        '
        Me.Label10.AutoSize = True
        Me.Label10.Location = New System.Drawing.Point(5, 93)
        Me.Label10.Name = "Label10"
        Me.Label10.Size = New System.Drawing.Size(35, 13)
        Me.Label10.TabIndex = 51
        Me.Label10.Text = "Hasta"
        '
        'Label11
        '
        Me.Label11.AutoSize = True
        Me.Label11.Location = New System.Drawing.Point(5, 72)
        Me.Label11.Name = "Label11"
        Me.Label11.Size = New System.Drawing.Size(38, 13)
        Me.Label11.TabIndex = 50
        Me.Label11.Text = "Desde"
        '
        'cmbDatos_1
        '
        Me.cmbDatos_1.FormattingEnabled = True
        Me.cmbDatos_1.Location = New System.Drawing.Point(273, 43)
        Me.cmbDatos_1.Name = "cmbDatos_1"
        Me.cmbDatos_1.Size = New System.Drawing.Size(64, 21)
        Me.cmbDatos_1.TabIndex = 67
        '
        'txtDatos_7
        '
        Me.txtDatos_7.AcceptsReturn = True
        Me.txtDatos_7.BackColor = System.Drawing.SystemColors.Window
        Me.txtDatos_7.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.txtDatos_7.ForeColor = System.Drawing.SystemColors.WindowText
        Me.txtDatos_7.Location = New System.Drawing.Point(213, 142)
        Me.txtDatos_7.MaxLength = 0
        Me.txtDatos_7.Name = "txtDatos_7"
        Me.txtDatos_7.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.txtDatos_7.Size = New System.Drawing.Size(50, 20)
        Me.txtDatos_7.TabIndex = 68
        Me.txtDatos_7.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Label12
        '
        Me.Label12.AutoSize = True
        Me.Label12.BackColor = System.Drawing.Color.Transparent
        Me.Label12.Location = New System.Drawing.Point(100, 145)
        Me.Label12.Name = "Label12"
        Me.Label12.Size = New System.Drawing.Size(107, 13)
        Me.Label12.TabIndex = 67
        Me.Label12.Text = "Factor de conversión"
        '
        'Label13
        '
        Me.Label13.BackColor = System.Drawing.Color.Transparent
        Me.Label13.Location = New System.Drawing.Point(13, 295)
        Me.Label13.Name = "Label13"
        Me.Label13.Size = New System.Drawing.Size(337, 78)
        Me.Label13.TabIndex = 69
        Me.Label13.Text = "Para pasar los valores de la serie origen a la destino con restricciones de fecha"
        '
        'frmTransformSerie
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor1 = System.Drawing.Color.FromArgb(CType(CType(129, Byte), Integer), CType(CType(169, Byte), Integer), CType(CType(226, Byte), Integer))
        Me.BackColor2 = System.Drawing.Color.FromArgb(CType(CType(221, Byte), Integer), CType(CType(236, Byte), Integer), CType(CType(254, Byte), Integer))
        Me.ClientSize = New System.Drawing.Size(375, 417)
        Me.Controls.Add(Me.Label13)
        Me.Controls.Add(Me.txtDatos_7)
        Me.Controls.Add(Me.Label12)
        Me.Controls.Add(Me.GroupBox2)
        Me.Controls.Add(Me.GroupBox1)
        Me.Controls.Add(Me.picAceptar)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.Gradiente = funGDI.funRelleno.tipoGradiente.Horizontal
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmTransformSerie"
        Me.Text = "frmTransformSerie"
        Me.picAceptar.ResumeLayout(False)
        Me.GroupBox1.ResumeLayout(False)
        Me.GroupBox1.PerformLayout()
        Me.GroupBox2.ResumeLayout(False)
        Me.GroupBox2.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Public WithEvents picAceptar As System.Windows.Forms.Panel
    Public WithEvents bbb As System.Windows.Forms.Button
    Public WithEvents BAceptar_0 As System.Windows.Forms.Button
    Public WithEvents BAceptar_1 As System.Windows.Forms.Button
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents lblFecha_2 As System.Windows.Forms.Label
    Friend WithEvents lblFecha_1 As System.Windows.Forms.Label
    Public WithEvents txtDatos_0 As System.Windows.Forms.TextBox
    Public WithEvents lblRotulo_0 As System.Windows.Forms.Label
    Public WithEvents txtDatos_6 As System.Windows.Forms.TextBox
    Public WithEvents txtDatos_5 As System.Windows.Forms.TextBox
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Public WithEvents txtDatos_1 As System.Windows.Forms.TextBox
    Public WithEvents Label1 As System.Windows.Forms.Label
    Public WithEvents txtDatos_4 As System.Windows.Forms.TextBox
    Public WithEvents txtDatos_3 As System.Windows.Forms.TextBox
    Public WithEvents txtDatos_2 As System.Windows.Forms.TextBox
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents GroupBox2 As System.Windows.Forms.GroupBox
    Public WithEvents txtDatos_10 As System.Windows.Forms.TextBox
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Public WithEvents txtDatos_14 As System.Windows.Forms.TextBox
    Public WithEvents txtDatos_13 As System.Windows.Forms.TextBox
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Public WithEvents txtDatos_9 As System.Windows.Forms.TextBox
    Public WithEvents Label8 As System.Windows.Forms.Label
    Public WithEvents txtDatos_12 As System.Windows.Forms.TextBox
    Public WithEvents txtDatos_11 As System.Windows.Forms.TextBox
    Public WithEvents txtDatos_8 As System.Windows.Forms.TextBox
    Public WithEvents Label9 As System.Windows.Forms.Label
    Friend WithEvents Label10 As System.Windows.Forms.Label
    Friend WithEvents Label11 As System.Windows.Forms.Label
    Public WithEvents txtDatos_7 As System.Windows.Forms.TextBox
    Friend WithEvents Label12 As System.Windows.Forms.Label
    Friend WithEvents Label13 As System.Windows.Forms.Label
    Friend WithEvents cmbDatos_1 As System.Windows.Forms.ComboBox
End Class
