Partial Class frmMDTEdi
    Inherits System.Windows.Forms.Form

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmMDTEdi))
        Me.panRejilla = New System.Windows.Forms.Panel
        Me.Label8 = New System.Windows.Forms.Label
        Me.GroupBox2 = New System.Windows.Forms.GroupBox
        Me.lblInfo_14 = New System.Windows.Forms.Label
        Me.Label12 = New System.Windows.Forms.Label
        Me.lblInfo_16 = New System.Windows.Forms.Label
        Me.lblInfo_15 = New System.Windows.Forms.Label
        Me.Label15 = New System.Windows.Forms.Label
        Me.Label16 = New System.Windows.Forms.Label
        Me.lblInfo_13 = New System.Windows.Forms.Label
        Me.lblInfo_12 = New System.Windows.Forms.Label
        Me.lblInfo_11 = New System.Windows.Forms.Label
        Me.Label5 = New System.Windows.Forms.Label
        Me.Label3 = New System.Windows.Forms.Label
        Me.Label4 = New System.Windows.Forms.Label
        Me.GroupBox3 = New System.Windows.Forms.GroupBox
        Me.lblUTM_14 = New System.Windows.Forms.Label
        Me.lblUTM_13 = New System.Windows.Forms.Label
        Me.lblUTM_12 = New System.Windows.Forms.Label
        Me.lblUTM_11 = New System.Windows.Forms.Label
        Me.Label6 = New System.Windows.Forms.Label
        Me.Label7 = New System.Windows.Forms.Label
        Me.lblHuso_0 = New System.Windows.Forms.Label
        Me.cmdGrabar = New System.Windows.Forms.Button
        Me.Label1 = New System.Windows.Forms.Label
        Me.Label2 = New System.Windows.Forms.Label
        Me.lblUTM_2 = New System.Windows.Forms.Label
        Me.lblUTM_1 = New System.Windows.Forms.Label
        Me.VScrollBar1 = New System.Windows.Forms.VScrollBar
        Me.HScrollBar1 = New System.Windows.Forms.HScrollBar
        Me.NumericUpDown_3 = New System.Windows.Forms.NumericUpDown
        Me.txtDatos_12 = New System.Windows.Forms.TextBox
        Me.txtDatos_11 = New System.Windows.Forms.TextBox
        Me.Label19 = New System.Windows.Forms.Label
        Me.Label23 = New System.Windows.Forms.Label
        Me.lblFil_1 = New System.Windows.Forms.Label
        Me.lblFil_2 = New System.Windows.Forms.Label
        Me.lblFil_3 = New System.Windows.Forms.Label
        Me.lblFil_4 = New System.Windows.Forms.Label
        Me.lblFil_5 = New System.Windows.Forms.Label
        Me.lblFil_6 = New System.Windows.Forms.Label
        Me.lblFil_7 = New System.Windows.Forms.Label
        Me.lblFil_8 = New System.Windows.Forms.Label
        Me.lblFil_9 = New System.Windows.Forms.Label
        Me.lblFil_10 = New System.Windows.Forms.Label
        Me.lblCol_10 = New System.Windows.Forms.Label
        Me.lblCol_9 = New System.Windows.Forms.Label
        Me.lblCol_8 = New System.Windows.Forms.Label
        Me.lblCol_7 = New System.Windows.Forms.Label
        Me.lblCol_6 = New System.Windows.Forms.Label
        Me.lblCol_5 = New System.Windows.Forms.Label
        Me.lblCol_4 = New System.Windows.Forms.Label
        Me.lblCol_3 = New System.Windows.Forms.Label
        Me.lblCol_2 = New System.Windows.Forms.Label
        Me.lblCol_1 = New System.Windows.Forms.Label
        Me.panDatos = New System.Windows.Forms.Panel
        Me.txtDatos_1 = New System.Windows.Forms.TextBox
        Me.lblDato_0110 = New System.Windows.Forms.Label
        Me.lblDato_0109 = New System.Windows.Forms.Label
        Me.lblDato_0108 = New System.Windows.Forms.Label
        Me.lblDato_0107 = New System.Windows.Forms.Label
        Me.lblDato_0106 = New System.Windows.Forms.Label
        Me.lblDato_0105 = New System.Windows.Forms.Label
        Me.lblDato_0104 = New System.Windows.Forms.Label
        Me.lblDato_0103 = New System.Windows.Forms.Label
        Me.lblDato_0102 = New System.Windows.Forms.Label
        Me.lblDato_0101 = New System.Windows.Forms.Label
        Me.lblDato_0210 = New System.Windows.Forms.Label
        Me.lblDato_0209 = New System.Windows.Forms.Label
        Me.lblDato_0208 = New System.Windows.Forms.Label
        Me.lblDato_0207 = New System.Windows.Forms.Label
        Me.lblDato_0206 = New System.Windows.Forms.Label
        Me.lblDato_0205 = New System.Windows.Forms.Label
        Me.lblDato_0204 = New System.Windows.Forms.Label
        Me.lblDato_0203 = New System.Windows.Forms.Label
        Me.lblDato_0202 = New System.Windows.Forms.Label
        Me.lblDato_0201 = New System.Windows.Forms.Label
        Me.lblDato_0310 = New System.Windows.Forms.Label
        Me.lblDato_0309 = New System.Windows.Forms.Label
        Me.lblDato_0308 = New System.Windows.Forms.Label
        Me.lblDato_0307 = New System.Windows.Forms.Label
        Me.lblDato_0306 = New System.Windows.Forms.Label
        Me.lblDato_0305 = New System.Windows.Forms.Label
        Me.lblDato_0304 = New System.Windows.Forms.Label
        Me.lblDato_0303 = New System.Windows.Forms.Label
        Me.lblDato_0302 = New System.Windows.Forms.Label
        Me.lblDato_0301 = New System.Windows.Forms.Label
        Me.lblDato_0410 = New System.Windows.Forms.Label
        Me.lblDato_0409 = New System.Windows.Forms.Label
        Me.lblDato_0408 = New System.Windows.Forms.Label
        Me.lblDato_0407 = New System.Windows.Forms.Label
        Me.lblDato_0406 = New System.Windows.Forms.Label
        Me.lblDato_0405 = New System.Windows.Forms.Label
        Me.lblDato_0404 = New System.Windows.Forms.Label
        Me.lblDato_0403 = New System.Windows.Forms.Label
        Me.lblDato_0402 = New System.Windows.Forms.Label
        Me.lblDato_0401 = New System.Windows.Forms.Label
        Me.lblDato_0510 = New System.Windows.Forms.Label
        Me.lblDato_0509 = New System.Windows.Forms.Label
        Me.lblDato_0508 = New System.Windows.Forms.Label
        Me.lblDato_0507 = New System.Windows.Forms.Label
        Me.lblDato_0506 = New System.Windows.Forms.Label
        Me.lblDato_0505 = New System.Windows.Forms.Label
        Me.lblDato_0504 = New System.Windows.Forms.Label
        Me.lblDato_0503 = New System.Windows.Forms.Label
        Me.lblDato_0502 = New System.Windows.Forms.Label
        Me.lblDato_0501 = New System.Windows.Forms.Label
        Me.lblDato_0610 = New System.Windows.Forms.Label
        Me.lblDato_0609 = New System.Windows.Forms.Label
        Me.lblDato_0608 = New System.Windows.Forms.Label
        Me.lblDato_0607 = New System.Windows.Forms.Label
        Me.lblDato_0606 = New System.Windows.Forms.Label
        Me.lblDato_0605 = New System.Windows.Forms.Label
        Me.lblDato_0604 = New System.Windows.Forms.Label
        Me.lblDato_0603 = New System.Windows.Forms.Label
        Me.lblDato_0602 = New System.Windows.Forms.Label
        Me.lblDato_0601 = New System.Windows.Forms.Label
        Me.lblDato_0710 = New System.Windows.Forms.Label
        Me.lblDato_0709 = New System.Windows.Forms.Label
        Me.lblDato_0708 = New System.Windows.Forms.Label
        Me.lblDato_0707 = New System.Windows.Forms.Label
        Me.lblDato_0706 = New System.Windows.Forms.Label
        Me.lblDato_0705 = New System.Windows.Forms.Label
        Me.lblDato_0704 = New System.Windows.Forms.Label
        Me.lblDato_0703 = New System.Windows.Forms.Label
        Me.lblDato_0702 = New System.Windows.Forms.Label
        Me.lblDato_0701 = New System.Windows.Forms.Label
        Me.lblDato_0810 = New System.Windows.Forms.Label
        Me.lblDato_0809 = New System.Windows.Forms.Label
        Me.lblDato_0808 = New System.Windows.Forms.Label
        Me.lblDato_0807 = New System.Windows.Forms.Label
        Me.lblDato_0806 = New System.Windows.Forms.Label
        Me.lblDato_0805 = New System.Windows.Forms.Label
        Me.lblDato_0804 = New System.Windows.Forms.Label
        Me.lblDato_0803 = New System.Windows.Forms.Label
        Me.lblDato_0802 = New System.Windows.Forms.Label
        Me.lblDato_0801 = New System.Windows.Forms.Label
        Me.lblDato_0910 = New System.Windows.Forms.Label
        Me.lblDato_0909 = New System.Windows.Forms.Label
        Me.lblDato_0908 = New System.Windows.Forms.Label
        Me.lblDato_0907 = New System.Windows.Forms.Label
        Me.lblDato_0906 = New System.Windows.Forms.Label
        Me.lblDato_0905 = New System.Windows.Forms.Label
        Me.lblDato_0904 = New System.Windows.Forms.Label
        Me.lblDato_0903 = New System.Windows.Forms.Label
        Me.lblDato_0902 = New System.Windows.Forms.Label
        Me.lblDato_0901 = New System.Windows.Forms.Label
        Me.lblDato_1010 = New System.Windows.Forms.Label
        Me.lblDato_1009 = New System.Windows.Forms.Label
        Me.lblDato_1008 = New System.Windows.Forms.Label
        Me.lblDato_1007 = New System.Windows.Forms.Label
        Me.lblDato_1006 = New System.Windows.Forms.Label
        Me.lblDato_1005 = New System.Windows.Forms.Label
        Me.lblDato_1004 = New System.Windows.Forms.Label
        Me.lblDato_1003 = New System.Windows.Forms.Label
        Me.lblDato_1002 = New System.Windows.Forms.Label
        Me.lblDato_1001 = New System.Windows.Forms.Label
        Me.panRejilla.SuspendLayout()
        Me.GroupBox2.SuspendLayout()
        Me.GroupBox3.SuspendLayout()
        CType(Me.NumericUpDown_3, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.panDatos.SuspendLayout()
        Me.SuspendLayout()
        'panRejilla
        Me.panRejilla.Controls.Add(Me.Label8)
        Me.panRejilla.Controls.Add(Me.GroupBox2)
        Me.panRejilla.Controls.Add(Me.cmdGrabar)
        Me.panRejilla.Controls.Add(Me.Label1)
        Me.panRejilla.Controls.Add(Me.Label2)
        Me.panRejilla.Controls.Add(Me.lblUTM_2)
        Me.panRejilla.Controls.Add(Me.lblUTM_1)
        Me.panRejilla.Controls.Add(Me.VScrollBar1)
        Me.panRejilla.Controls.Add(Me.HScrollBar1)
        Me.panRejilla.Controls.Add(Me.NumericUpDown_3)
        Me.panRejilla.Controls.Add(Me.txtDatos_12)
        Me.panRejilla.Controls.Add(Me.txtDatos_11)
        Me.panRejilla.Controls.Add(Me.Label19)
        Me.panRejilla.Controls.Add(Me.Label23)
        Me.panRejilla.Controls.Add(Me.lblFil_1)
        Me.panRejilla.Controls.Add(Me.lblFil_2)
        Me.panRejilla.Controls.Add(Me.lblFil_3)
        Me.panRejilla.Controls.Add(Me.lblFil_4)
        Me.panRejilla.Controls.Add(Me.lblFil_5)
        Me.panRejilla.Controls.Add(Me.lblFil_6)
        Me.panRejilla.Controls.Add(Me.lblFil_7)
        Me.panRejilla.Controls.Add(Me.lblFil_8)
        Me.panRejilla.Controls.Add(Me.lblFil_9)
        Me.panRejilla.Controls.Add(Me.lblFil_10)
        Me.panRejilla.Controls.Add(Me.lblCol_10)
        Me.panRejilla.Controls.Add(Me.lblCol_9)
        Me.panRejilla.Controls.Add(Me.lblCol_8)
        Me.panRejilla.Controls.Add(Me.lblCol_7)
        Me.panRejilla.Controls.Add(Me.lblCol_6)
        Me.panRejilla.Controls.Add(Me.lblCol_5)
        Me.panRejilla.Controls.Add(Me.lblCol_4)
        Me.panRejilla.Controls.Add(Me.lblCol_3)
        Me.panRejilla.Controls.Add(Me.lblCol_2)
        Me.panRejilla.Controls.Add(Me.lblCol_1)
        Me.panRejilla.Controls.Add(Me.panDatos)
        Me.panRejilla.Dock = System.Windows.Forms.DockStyle.Fill
        Me.panRejilla.Location = New System.Drawing.Point(0, 0)
        Me.panRejilla.Name = "panRejilla"
        Me.panRejilla.Size = New System.Drawing.Size(611, 369)
        Me.panRejilla.TabIndex = 0
        'Label8
        Me.Label8.AutoSize = True
        Me.Label8.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label8.ForeColor = System.Drawing.Color.Maroon
        Me.Label8.Location = New System.Drawing.Point(436, 248)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(148, 13)
        Me.Label8.TabIndex = 199
        Me.Label8.Text = "(Solo los visibles en el control)"
        Me.Label8.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        'GroupBox2
        Me.GroupBox2.Controls.Add(Me.lblInfo_14)
        Me.GroupBox2.Controls.Add(Me.Label12)
        Me.GroupBox2.Controls.Add(Me.lblInfo_16)
        Me.GroupBox2.Controls.Add(Me.lblInfo_15)
        Me.GroupBox2.Controls.Add(Me.Label15)
        Me.GroupBox2.Controls.Add(Me.Label16)
        Me.GroupBox2.Controls.Add(Me.lblInfo_13)
        Me.GroupBox2.Controls.Add(Me.lblInfo_12)
        Me.GroupBox2.Controls.Add(Me.lblInfo_11)
        Me.GroupBox2.Controls.Add(Me.Label5)
        Me.GroupBox2.Controls.Add(Me.Label3)
        Me.GroupBox2.Controls.Add(Me.Label4)
        Me.GroupBox2.Controls.Add(Me.GroupBox3)
        Me.GroupBox2.Location = New System.Drawing.Point(151, 264)
        Me.GroupBox2.Name = "GroupBox2"
        Me.GroupBox2.Size = New System.Drawing.Size(453, 97)
        Me.GroupBox2.TabIndex = 198
        Me.GroupBox2.TabStop = False
        Me.GroupBox2.Text = "Características del MDT"
        'lblInfo_14
        Me.lblInfo_14.BackColor = System.Drawing.SystemColors.Window
        Me.lblInfo_14.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lblInfo_14.Location = New System.Drawing.Point(375, 21)
        Me.lblInfo_14.Name = "lblInfo_14"
        Me.lblInfo_14.Size = New System.Drawing.Size(67, 20)
        Me.lblInfo_14.TabIndex = 89
        Me.lblInfo_14.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        'Label12
        Me.Label12.AutoSize = True
        Me.Label12.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label12.Location = New System.Drawing.Point(315, 25)
        Me.Label12.Name = "Label12"
        Me.Label12.Size = New System.Drawing.Size(54, 13)
        Me.Label12.TabIndex = 88
        Me.Label12.Text = "Valor nulo"
        Me.Label12.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        'lblInfo_16
        Me.lblInfo_16.BackColor = System.Drawing.SystemColors.Window
        Me.lblInfo_16.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lblInfo_16.Location = New System.Drawing.Point(375, 67)
        Me.lblInfo_16.Name = "lblInfo_16"
        Me.lblInfo_16.Size = New System.Drawing.Size(67, 20)
        Me.lblInfo_16.TabIndex = 87
        Me.lblInfo_16.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        'lblInfo_15
        Me.lblInfo_15.BackColor = System.Drawing.SystemColors.Window
        Me.lblInfo_15.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lblInfo_15.Location = New System.Drawing.Point(375, 46)
        Me.lblInfo_15.Name = "lblInfo_15"
        Me.lblInfo_15.Size = New System.Drawing.Size(67, 20)
        Me.lblInfo_15.TabIndex = 86
        Me.lblInfo_15.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        'Label15
        Me.Label15.AutoSize = True
        Me.Label15.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label15.Location = New System.Drawing.Point(315, 71)
        Me.Label15.Name = "Label15"
        Me.Label15.Size = New System.Drawing.Size(50, 13)
        Me.Label15.TabIndex = 85
        Me.Label15.Text = "Valor min"
        Me.Label15.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        'Label16
        Me.Label16.AutoSize = True
        Me.Label16.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label16.Location = New System.Drawing.Point(315, 50)
        Me.Label16.Name = "Label16"
        Me.Label16.Size = New System.Drawing.Size(53, 13)
        Me.Label16.TabIndex = 84
        Me.Label16.Text = "Valor max"
        Me.Label16.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        'lblInfo_13
        Me.lblInfo_13.BackColor = System.Drawing.SystemColors.Window
        Me.lblInfo_13.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lblInfo_13.Location = New System.Drawing.Point(244, 67)
        Me.lblInfo_13.Name = "lblInfo_13"
        Me.lblInfo_13.Size = New System.Drawing.Size(67, 20)
        Me.lblInfo_13.TabIndex = 81
        Me.lblInfo_13.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        'lblInfo_12
        Me.lblInfo_12.BackColor = System.Drawing.SystemColors.Window
        Me.lblInfo_12.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lblInfo_12.Location = New System.Drawing.Point(244, 46)
        Me.lblInfo_12.Name = "lblInfo_12"
        Me.lblInfo_12.Size = New System.Drawing.Size(67, 20)
        Me.lblInfo_12.TabIndex = 80
        Me.lblInfo_12.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        'lblInfo_11
        Me.lblInfo_11.BackColor = System.Drawing.SystemColors.Window
        Me.lblInfo_11.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lblInfo_11.Location = New System.Drawing.Point(263, 21)
        Me.lblInfo_11.Name = "lblInfo_11"
        Me.lblInfo_11.Size = New System.Drawing.Size(48, 20)
        Me.lblInfo_11.TabIndex = 79
        Me.lblInfo_11.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        'Label5
        Me.Label5.AutoSize = True
        Me.Label5.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label5.Location = New System.Drawing.Point(184, 71)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(53, 13)
        Me.Label5.TabIndex = 75
        Me.Label5.Text = "Columnas"
        Me.Label5.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        'Label3
        Me.Label3.AutoSize = True
        Me.Label3.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label3.Location = New System.Drawing.Point(184, 50)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(28, 13)
        Me.Label3.TabIndex = 74
        Me.Label3.Text = "Filas"
        Me.Label3.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        'Label4
        Me.Label4.AutoSize = True
        Me.Label4.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label4.Location = New System.Drawing.Point(184, 25)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(73, 13)
        Me.Label4.TabIndex = 73
        Me.Label4.Text = "Paso de malla"
        Me.Label4.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        'GroupBox3
        Me.GroupBox3.Controls.Add(Me.lblUTM_14)
        Me.GroupBox3.Controls.Add(Me.lblUTM_13)
        Me.GroupBox3.Controls.Add(Me.lblUTM_12)
        Me.GroupBox3.Controls.Add(Me.lblUTM_11)
        Me.GroupBox3.Controls.Add(Me.Label6)
        Me.GroupBox3.Controls.Add(Me.Label7)
        Me.GroupBox3.Controls.Add(Me.lblHuso_0)
        Me.GroupBox3.Location = New System.Drawing.Point(6, 14)
        Me.GroupBox3.Name = "GroupBox3"
        Me.GroupBox3.Size = New System.Drawing.Size(170, 78)
        Me.GroupBox3.TabIndex = 0
        Me.GroupBox3.TabStop = False
        Me.GroupBox3.Text = "Marco UTM"
        'lblUTM_14
        Me.lblUTM_14.BackColor = System.Drawing.SystemColors.Window
        Me.lblUTM_14.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lblUTM_14.Location = New System.Drawing.Point(84, 53)
        Me.lblUTM_14.Name = "lblUTM_14"
        Me.lblUTM_14.Size = New System.Drawing.Size(78, 20)
        Me.lblUTM_14.TabIndex = 88
        Me.lblUTM_14.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        'lblUTM_13
        Me.lblUTM_13.BackColor = System.Drawing.SystemColors.Window
        Me.lblUTM_13.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lblUTM_13.Location = New System.Drawing.Point(6, 53)
        Me.lblUTM_13.Name = "lblUTM_13"
        Me.lblUTM_13.Size = New System.Drawing.Size(72, 20)
        Me.lblUTM_13.TabIndex = 87
        Me.lblUTM_13.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        'lblUTM_12
        Me.lblUTM_12.BackColor = System.Drawing.SystemColors.Window
        Me.lblUTM_12.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lblUTM_12.Location = New System.Drawing.Point(84, 31)
        Me.lblUTM_12.Name = "lblUTM_12"
        Me.lblUTM_12.Size = New System.Drawing.Size(78, 20)
        Me.lblUTM_12.TabIndex = 86
        Me.lblUTM_12.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        'lblUTM_11
        Me.lblUTM_11.BackColor = System.Drawing.SystemColors.Window
        Me.lblUTM_11.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lblUTM_11.Location = New System.Drawing.Point(6, 31)
        Me.lblUTM_11.Name = "lblUTM_11"
        Me.lblUTM_11.Size = New System.Drawing.Size(72, 20)
        Me.lblUTM_11.TabIndex = 85
        Me.lblUTM_11.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        'Label6
        Me.Label6.AutoSize = True
        Me.Label6.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label6.Location = New System.Drawing.Point(119, 15)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(15, 13)
        Me.Label6.TabIndex = 73
        Me.Label6.Text = "Y"
        Me.Label6.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        'Label7
        Me.Label7.AutoSize = True
        Me.Label7.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label7.Location = New System.Drawing.Point(33, 15)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(15, 13)
        Me.Label7.TabIndex = 72
        Me.Label7.Text = "X"
        Me.Label7.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        'lblHuso_0
        Me.lblHuso_0.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblHuso_0.ForeColor = System.Drawing.Color.Maroon
        Me.lblHuso_0.Location = New System.Drawing.Point(53, 13)
        Me.lblHuso_0.Name = "lblHuso_0"
        Me.lblHuso_0.Size = New System.Drawing.Size(62, 13)
        Me.lblHuso_0.TabIndex = 80
        Me.lblHuso_0.Text = "Huso 30"
        Me.lblHuso_0.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        'cmdGrabar
        Me.cmdGrabar.BackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.cmdGrabar.Image = CType(resources.GetObject("cmdGrabar.Image"), System.Drawing.Image)
        Me.cmdGrabar.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.cmdGrabar.Location = New System.Drawing.Point(454, 216)
        Me.cmdGrabar.Name = "cmdGrabar"
        Me.cmdGrabar.Size = New System.Drawing.Size(112, 29)
        Me.cmdGrabar.TabIndex = 195
        Me.cmdGrabar.Text = "Grabar datos"
        Me.cmdGrabar.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.cmdGrabar.UseVisualStyleBackColor = False
        'Label1
        Me.Label1.AutoSize = True
        Me.Label1.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label1.Location = New System.Drawing.Point(459, 35)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(15, 13)
        Me.Label1.TabIndex = 194
        Me.Label1.Text = "Y"
        Me.Label1.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        'Label2
        Me.Label2.AutoSize = True
        Me.Label2.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label2.Location = New System.Drawing.Point(459, 13)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(15, 13)
        Me.Label2.TabIndex = 193
        Me.Label2.Text = "X"
        Me.Label2.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        'lblUTM_2
        Me.lblUTM_2.BackColor = System.Drawing.SystemColors.Window
        Me.lblUTM_2.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lblUTM_2.Location = New System.Drawing.Point(482, 31)
        Me.lblUTM_2.Name = "lblUTM_2"
        Me.lblUTM_2.Size = New System.Drawing.Size(78, 20)
        Me.lblUTM_2.TabIndex = 192
        Me.lblUTM_2.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        'lblUTM_1
        Me.lblUTM_1.BackColor = System.Drawing.SystemColors.Window
        Me.lblUTM_1.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lblUTM_1.Location = New System.Drawing.Point(482, 9)
        Me.lblUTM_1.Name = "lblUTM_1"
        Me.lblUTM_1.Size = New System.Drawing.Size(78, 20)
        Me.lblUTM_1.TabIndex = 191
        Me.lblUTM_1.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        'VScrollBar1
        Me.VScrollBar1.Location = New System.Drawing.Point(116, 314)
        Me.VScrollBar1.Name = "VScrollBar1"
        Me.VScrollBar1.Size = New System.Drawing.Size(20, 20)
        Me.VScrollBar1.TabIndex = 190
        'HScrollBar1
        Me.HScrollBar1.Location = New System.Drawing.Point(116, 269)
        Me.HScrollBar1.Name = "HScrollBar1"
        Me.HScrollBar1.Size = New System.Drawing.Size(20, 20)
        Me.HScrollBar1.TabIndex = 189
        'NumericUpDown_3
        Me.NumericUpDown_3.Location = New System.Drawing.Point(84, 292)
        Me.NumericUpDown_3.Maximum = New Decimal(New Integer() {10000, 0, 0, 0})
        Me.NumericUpDown_3.Name = "NumericUpDown_3"
        Me.NumericUpDown_3.Size = New System.Drawing.Size(52, 20)
        Me.NumericUpDown_3.TabIndex = 187
        Me.NumericUpDown_3.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.NumericUpDown_3.UpDownAlign = System.Windows.Forms.LeftRightAlignment.Left
        Me.NumericUpDown_3.Value = New Decimal(New Integer() {20, 0, 0, 0})
        'txtDatos_12
        Me.txtDatos_12.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.txtDatos_12.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtDatos_12.Location = New System.Drawing.Point(36, 314)
        Me.txtDatos_12.Name = "txtDatos_12"
        Me.txtDatos_12.Size = New System.Drawing.Size(78, 20)
        Me.txtDatos_12.TabIndex = 186
        Me.txtDatos_12.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        'txtDatos_11
        Me.txtDatos_11.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.txtDatos_11.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtDatos_11.Location = New System.Drawing.Point(36, 269)
        Me.txtDatos_11.Name = "txtDatos_11"
        Me.txtDatos_11.Size = New System.Drawing.Size(78, 20)
        Me.txtDatos_11.TabIndex = 185
        Me.txtDatos_11.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        'Label19
        Me.Label19.AutoSize = True
        Me.Label19.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label19.Location = New System.Drawing.Point(13, 318)
        Me.Label19.Name = "Label19"
        Me.Label19.Size = New System.Drawing.Size(15, 13)
        Me.Label19.TabIndex = 183
        Me.Label19.Text = "Y"
        Me.Label19.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        'Label23
        Me.Label23.AutoSize = True
        Me.Label23.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label23.Location = New System.Drawing.Point(13, 273)
        Me.Label23.Name = "Label23"
        Me.Label23.Size = New System.Drawing.Size(15, 13)
        Me.Label23.TabIndex = 182
        Me.Label23.Text = "X"
        Me.Label23.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        'lblFil_1
        Me.lblFil_1.BackColor = System.Drawing.Color.MediumTurquoise
        Me.lblFil_1.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lblFil_1.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblFil_1.Location = New System.Drawing.Point(10, 225)
        Me.lblFil_1.Name = "lblFil_1"
        Me.lblFil_1.Size = New System.Drawing.Size(40, 20)
        Me.lblFil_1.TabIndex = 181
        Me.lblFil_1.Text = "1"
        Me.lblFil_1.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        'lblFil_2
        Me.lblFil_2.BackColor = System.Drawing.Color.MediumTurquoise
        Me.lblFil_2.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lblFil_2.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblFil_2.Location = New System.Drawing.Point(10, 205)
        Me.lblFil_2.Name = "lblFil_2"
        Me.lblFil_2.Size = New System.Drawing.Size(40, 20)
        Me.lblFil_2.TabIndex = 180
        Me.lblFil_2.Text = "2"
        Me.lblFil_2.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        'lblFil_3
        Me.lblFil_3.BackColor = System.Drawing.Color.MediumTurquoise
        Me.lblFil_3.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lblFil_3.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblFil_3.Location = New System.Drawing.Point(10, 185)
        Me.lblFil_3.Name = "lblFil_3"
        Me.lblFil_3.Size = New System.Drawing.Size(40, 20)
        Me.lblFil_3.TabIndex = 179
        Me.lblFil_3.Text = "3"
        Me.lblFil_3.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        'lblFil_4
        Me.lblFil_4.BackColor = System.Drawing.Color.MediumTurquoise
        Me.lblFil_4.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lblFil_4.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblFil_4.Location = New System.Drawing.Point(10, 165)
        Me.lblFil_4.Name = "lblFil_4"
        Me.lblFil_4.Size = New System.Drawing.Size(40, 20)
        Me.lblFil_4.TabIndex = 178
        Me.lblFil_4.Text = "4"
        Me.lblFil_4.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        'lblFil_5
        Me.lblFil_5.BackColor = System.Drawing.Color.MediumTurquoise
        Me.lblFil_5.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lblFil_5.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblFil_5.Location = New System.Drawing.Point(10, 145)
        Me.lblFil_5.Name = "lblFil_5"
        Me.lblFil_5.Size = New System.Drawing.Size(40, 20)
        Me.lblFil_5.TabIndex = 177
        Me.lblFil_5.Text = "5"
        Me.lblFil_5.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        'lblFil_6
        Me.lblFil_6.BackColor = System.Drawing.Color.MediumTurquoise
        Me.lblFil_6.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lblFil_6.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblFil_6.Location = New System.Drawing.Point(10, 125)
        Me.lblFil_6.Name = "lblFil_6"
        Me.lblFil_6.Size = New System.Drawing.Size(40, 20)
        Me.lblFil_6.TabIndex = 176
        Me.lblFil_6.Text = "6"
        Me.lblFil_6.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        'lblFil_7
        Me.lblFil_7.BackColor = System.Drawing.Color.MediumTurquoise
        Me.lblFil_7.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lblFil_7.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblFil_7.Location = New System.Drawing.Point(10, 105)
        Me.lblFil_7.Name = "lblFil_7"
        Me.lblFil_7.Size = New System.Drawing.Size(40, 20)
        Me.lblFil_7.TabIndex = 175
        Me.lblFil_7.Text = "7"
        Me.lblFil_7.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        'lblFil_8
        Me.lblFil_8.BackColor = System.Drawing.Color.MediumTurquoise
        Me.lblFil_8.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lblFil_8.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblFil_8.Location = New System.Drawing.Point(10, 85)
        Me.lblFil_8.Name = "lblFil_8"
        Me.lblFil_8.Size = New System.Drawing.Size(40, 20)
        Me.lblFil_8.TabIndex = 174
        Me.lblFil_8.Text = "8"
        Me.lblFil_8.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        'lblFil_9
        Me.lblFil_9.BackColor = System.Drawing.Color.MediumTurquoise
        Me.lblFil_9.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lblFil_9.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblFil_9.Location = New System.Drawing.Point(10, 65)
        Me.lblFil_9.Name = "lblFil_9"
        Me.lblFil_9.Size = New System.Drawing.Size(40, 20)
        Me.lblFil_9.TabIndex = 173
        Me.lblFil_9.Text = "9"
        Me.lblFil_9.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        'lblFil_10
        Me.lblFil_10.BackColor = System.Drawing.Color.MediumTurquoise
        Me.lblFil_10.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lblFil_10.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblFil_10.Location = New System.Drawing.Point(10, 45)
        Me.lblFil_10.Name = "lblFil_10"
        Me.lblFil_10.Size = New System.Drawing.Size(40, 20)
        Me.lblFil_10.TabIndex = 172
        Me.lblFil_10.Text = "10"
        Me.lblFil_10.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        'lblCol_10
        Me.lblCol_10.BackColor = System.Drawing.Color.MediumTurquoise
        Me.lblCol_10.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lblCol_10.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblCol_10.Location = New System.Drawing.Point(410, 25)
        Me.lblCol_10.Name = "lblCol_10"
        Me.lblCol_10.Size = New System.Drawing.Size(40, 20)
        Me.lblCol_10.TabIndex = 100
        Me.lblCol_10.Text = "10"
        Me.lblCol_10.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        'lblCol_9
        Me.lblCol_9.BackColor = System.Drawing.Color.MediumTurquoise
        Me.lblCol_9.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lblCol_9.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblCol_9.Location = New System.Drawing.Point(370, 25)
        Me.lblCol_9.Name = "lblCol_9"
        Me.lblCol_9.Size = New System.Drawing.Size(40, 20)
        Me.lblCol_9.TabIndex = 99
        Me.lblCol_9.Text = "9"
        Me.lblCol_9.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        'lblCol_8
        Me.lblCol_8.BackColor = System.Drawing.Color.MediumTurquoise
        Me.lblCol_8.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lblCol_8.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblCol_8.Location = New System.Drawing.Point(330, 25)
        Me.lblCol_8.Name = "lblCol_8"
        Me.lblCol_8.Size = New System.Drawing.Size(40, 20)
        Me.lblCol_8.TabIndex = 98
        Me.lblCol_8.Text = "8"
        Me.lblCol_8.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        'lblCol_7
        Me.lblCol_7.BackColor = System.Drawing.Color.MediumTurquoise
        Me.lblCol_7.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lblCol_7.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblCol_7.Location = New System.Drawing.Point(290, 25)
        Me.lblCol_7.Name = "lblCol_7"
        Me.lblCol_7.Size = New System.Drawing.Size(40, 20)
        Me.lblCol_7.TabIndex = 97
        Me.lblCol_7.Text = "7"
        Me.lblCol_7.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        'lblCol_6
        Me.lblCol_6.BackColor = System.Drawing.Color.MediumTurquoise
        Me.lblCol_6.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lblCol_6.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblCol_6.Location = New System.Drawing.Point(250, 25)
        Me.lblCol_6.Name = "lblCol_6"
        Me.lblCol_6.Size = New System.Drawing.Size(40, 20)
        Me.lblCol_6.TabIndex = 96
        Me.lblCol_6.Text = "6"
        Me.lblCol_6.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        'lblCol_5
        Me.lblCol_5.BackColor = System.Drawing.Color.MediumTurquoise
        Me.lblCol_5.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lblCol_5.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblCol_5.Location = New System.Drawing.Point(210, 25)
        Me.lblCol_5.Name = "lblCol_5"
        Me.lblCol_5.Size = New System.Drawing.Size(40, 20)
        Me.lblCol_5.TabIndex = 95
        Me.lblCol_5.Text = "5"
        Me.lblCol_5.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        'lblCol_4
        Me.lblCol_4.BackColor = System.Drawing.Color.MediumTurquoise
        Me.lblCol_4.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lblCol_4.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblCol_4.Location = New System.Drawing.Point(170, 25)
        Me.lblCol_4.Name = "lblCol_4"
        Me.lblCol_4.Size = New System.Drawing.Size(40, 20)
        Me.lblCol_4.TabIndex = 94
        Me.lblCol_4.Text = "4"
        Me.lblCol_4.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        'lblCol_3
        Me.lblCol_3.BackColor = System.Drawing.Color.MediumTurquoise
        Me.lblCol_3.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lblCol_3.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblCol_3.Location = New System.Drawing.Point(130, 25)
        Me.lblCol_3.Name = "lblCol_3"
        Me.lblCol_3.Size = New System.Drawing.Size(40, 20)
        Me.lblCol_3.TabIndex = 93
        Me.lblCol_3.Text = "3"
        Me.lblCol_3.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        'lblCol_2
        Me.lblCol_2.BackColor = System.Drawing.Color.MediumTurquoise
        Me.lblCol_2.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lblCol_2.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblCol_2.Location = New System.Drawing.Point(90, 25)
        Me.lblCol_2.Name = "lblCol_2"
        Me.lblCol_2.Size = New System.Drawing.Size(40, 20)
        Me.lblCol_2.TabIndex = 92
        Me.lblCol_2.Text = "2"
        Me.lblCol_2.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        'lblCol_1
        Me.lblCol_1.BackColor = System.Drawing.Color.MediumTurquoise
        Me.lblCol_1.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lblCol_1.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblCol_1.Location = New System.Drawing.Point(50, 25)
        Me.lblCol_1.Name = "lblCol_1"
        Me.lblCol_1.Size = New System.Drawing.Size(40, 20)
        Me.lblCol_1.TabIndex = 91
        Me.lblCol_1.Text = "1"
        Me.lblCol_1.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        'panDatos
        Me.panDatos.Controls.Add(Me.txtDatos_1)
        Me.panDatos.Controls.Add(Me.lblDato_0110)
        Me.panDatos.Controls.Add(Me.lblDato_0109)
        Me.panDatos.Controls.Add(Me.lblDato_0108)
        Me.panDatos.Controls.Add(Me.lblDato_0107)
        Me.panDatos.Controls.Add(Me.lblDato_0106)
        Me.panDatos.Controls.Add(Me.lblDato_0105)
        Me.panDatos.Controls.Add(Me.lblDato_0104)
        Me.panDatos.Controls.Add(Me.lblDato_0103)
        Me.panDatos.Controls.Add(Me.lblDato_0102)
        Me.panDatos.Controls.Add(Me.lblDato_0101)
        Me.panDatos.Controls.Add(Me.lblDato_0210)
        Me.panDatos.Controls.Add(Me.lblDato_0209)
        Me.panDatos.Controls.Add(Me.lblDato_0208)
        Me.panDatos.Controls.Add(Me.lblDato_0207)
        Me.panDatos.Controls.Add(Me.lblDato_0206)
        Me.panDatos.Controls.Add(Me.lblDato_0205)
        Me.panDatos.Controls.Add(Me.lblDato_0204)
        Me.panDatos.Controls.Add(Me.lblDato_0203)
        Me.panDatos.Controls.Add(Me.lblDato_0202)
        Me.panDatos.Controls.Add(Me.lblDato_0201)
        Me.panDatos.Controls.Add(Me.lblDato_0310)
        Me.panDatos.Controls.Add(Me.lblDato_0309)
        Me.panDatos.Controls.Add(Me.lblDato_0308)
        Me.panDatos.Controls.Add(Me.lblDato_0307)
        Me.panDatos.Controls.Add(Me.lblDato_0306)
        Me.panDatos.Controls.Add(Me.lblDato_0305)
        Me.panDatos.Controls.Add(Me.lblDato_0304)
        Me.panDatos.Controls.Add(Me.lblDato_0303)
        Me.panDatos.Controls.Add(Me.lblDato_0302)
        Me.panDatos.Controls.Add(Me.lblDato_0301)
        Me.panDatos.Controls.Add(Me.lblDato_0410)
        Me.panDatos.Controls.Add(Me.lblDato_0409)
        Me.panDatos.Controls.Add(Me.lblDato_0408)
        Me.panDatos.Controls.Add(Me.lblDato_0407)
        Me.panDatos.Controls.Add(Me.lblDato_0406)
        Me.panDatos.Controls.Add(Me.lblDato_0405)
        Me.panDatos.Controls.Add(Me.lblDato_0404)
        Me.panDatos.Controls.Add(Me.lblDato_0403)
        Me.panDatos.Controls.Add(Me.lblDato_0402)
        Me.panDatos.Controls.Add(Me.lblDato_0401)
        Me.panDatos.Controls.Add(Me.lblDato_0510)
        Me.panDatos.Controls.Add(Me.lblDato_0509)
        Me.panDatos.Controls.Add(Me.lblDato_0508)
        Me.panDatos.Controls.Add(Me.lblDato_0507)
        Me.panDatos.Controls.Add(Me.lblDato_0506)
        Me.panDatos.Controls.Add(Me.lblDato_0505)
        Me.panDatos.Controls.Add(Me.lblDato_0504)
        Me.panDatos.Controls.Add(Me.lblDato_0503)
        Me.panDatos.Controls.Add(Me.lblDato_0502)
        Me.panDatos.Controls.Add(Me.lblDato_0501)
        Me.panDatos.Controls.Add(Me.lblDato_0610)
        Me.panDatos.Controls.Add(Me.lblDato_0609)
        Me.panDatos.Controls.Add(Me.lblDato_0608)
        Me.panDatos.Controls.Add(Me.lblDato_0607)
        Me.panDatos.Controls.Add(Me.lblDato_0606)
        Me.panDatos.Controls.Add(Me.lblDato_0605)
        Me.panDatos.Controls.Add(Me.lblDato_0604)
        Me.panDatos.Controls.Add(Me.lblDato_0603)
        Me.panDatos.Controls.Add(Me.lblDato_0602)
        Me.panDatos.Controls.Add(Me.lblDato_0601)
        Me.panDatos.Controls.Add(Me.lblDato_0710)
        Me.panDatos.Controls.Add(Me.lblDato_0709)
        Me.panDatos.Controls.Add(Me.lblDato_0708)
        Me.panDatos.Controls.Add(Me.lblDato_0707)
        Me.panDatos.Controls.Add(Me.lblDato_0706)
        Me.panDatos.Controls.Add(Me.lblDato_0705)
        Me.panDatos.Controls.Add(Me.lblDato_0704)
        Me.panDatos.Controls.Add(Me.lblDato_0703)
        Me.panDatos.Controls.Add(Me.lblDato_0702)
        Me.panDatos.Controls.Add(Me.lblDato_0701)
        Me.panDatos.Controls.Add(Me.lblDato_0810)
        Me.panDatos.Controls.Add(Me.lblDato_0809)
        Me.panDatos.Controls.Add(Me.lblDato_0808)
        Me.panDatos.Controls.Add(Me.lblDato_0807)
        Me.panDatos.Controls.Add(Me.lblDato_0806)
        Me.panDatos.Controls.Add(Me.lblDato_0805)
        Me.panDatos.Controls.Add(Me.lblDato_0804)
        Me.panDatos.Controls.Add(Me.lblDato_0803)
        Me.panDatos.Controls.Add(Me.lblDato_0802)
        Me.panDatos.Controls.Add(Me.lblDato_0801)
        Me.panDatos.Controls.Add(Me.lblDato_0910)
        Me.panDatos.Controls.Add(Me.lblDato_0909)
        Me.panDatos.Controls.Add(Me.lblDato_0908)
        Me.panDatos.Controls.Add(Me.lblDato_0907)
        Me.panDatos.Controls.Add(Me.lblDato_0906)
        Me.panDatos.Controls.Add(Me.lblDato_0905)
        Me.panDatos.Controls.Add(Me.lblDato_0904)
        Me.panDatos.Controls.Add(Me.lblDato_0903)
        Me.panDatos.Controls.Add(Me.lblDato_0902)
        Me.panDatos.Controls.Add(Me.lblDato_0901)
        Me.panDatos.Controls.Add(Me.lblDato_1010)
        Me.panDatos.Controls.Add(Me.lblDato_1009)
        Me.panDatos.Controls.Add(Me.lblDato_1008)
        Me.panDatos.Controls.Add(Me.lblDato_1007)
        Me.panDatos.Controls.Add(Me.lblDato_1006)
        Me.panDatos.Controls.Add(Me.lblDato_1005)
        Me.panDatos.Controls.Add(Me.lblDato_1004)
        Me.panDatos.Controls.Add(Me.lblDato_1003)
        Me.panDatos.Controls.Add(Me.lblDato_1002)
        Me.panDatos.Controls.Add(Me.lblDato_1001)
        Me.panDatos.Location = New System.Drawing.Point(50, 45)
        Me.panDatos.Name = "panDatos"
        Me.panDatos.Size = New System.Drawing.Size(400, 200)
        Me.panDatos.TabIndex = 81
        'txtDatos_1
        Me.txtDatos_1.AcceptsReturn = True
        Me.txtDatos_1.BackColor = System.Drawing.Color.FromArgb(CType(CType(221, Byte), Integer), CType(CType(236, Byte), Integer), CType(CType(254, Byte), Integer))
        Me.txtDatos_1.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.txtDatos_1.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Bold)
        Me.txtDatos_1.ForeColor = System.Drawing.Color.Brown
        Me.txtDatos_1.Location = New System.Drawing.Point(159, 79)
        Me.txtDatos_1.MaxLength = 0
        Me.txtDatos_1.Name = "txtDatos_1"
        Me.txtDatos_1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.txtDatos_1.Size = New System.Drawing.Size(41, 21)
        Me.txtDatos_1.TabIndex = 181
        Me.txtDatos_1.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        'lblDato_0110
        Me.lblDato_0110.BackColor = System.Drawing.SystemColors.Window
        Me.lblDato_0110.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lblDato_0110.Location = New System.Drawing.Point(360, 180)
        Me.lblDato_0110.Name = "lblDato_0110"
        Me.lblDato_0110.Size = New System.Drawing.Size(40, 20)
        Me.lblDato_0110.TabIndex = 180
        Me.lblDato_0110.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        'lblDato_0109
        Me.lblDato_0109.BackColor = System.Drawing.SystemColors.Window
        Me.lblDato_0109.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lblDato_0109.Location = New System.Drawing.Point(320, 180)
        Me.lblDato_0109.Name = "lblDato_0109"
        Me.lblDato_0109.Size = New System.Drawing.Size(40, 20)
        Me.lblDato_0109.TabIndex = 179
        Me.lblDato_0109.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        'lblDato_0108
        Me.lblDato_0108.BackColor = System.Drawing.SystemColors.Window
        Me.lblDato_0108.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lblDato_0108.Location = New System.Drawing.Point(280, 180)
        Me.lblDato_0108.Name = "lblDato_0108"
        Me.lblDato_0108.Size = New System.Drawing.Size(40, 20)
        Me.lblDato_0108.TabIndex = 178
        Me.lblDato_0108.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        'lblDato_0107
        Me.lblDato_0107.BackColor = System.Drawing.SystemColors.Window
        Me.lblDato_0107.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lblDato_0107.Location = New System.Drawing.Point(240, 180)
        Me.lblDato_0107.Name = "lblDato_0107"
        Me.lblDato_0107.Size = New System.Drawing.Size(40, 20)
        Me.lblDato_0107.TabIndex = 177
        Me.lblDato_0107.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        'lblDato_0106
        Me.lblDato_0106.BackColor = System.Drawing.SystemColors.Window
        Me.lblDato_0106.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lblDato_0106.Location = New System.Drawing.Point(200, 180)
        Me.lblDato_0106.Name = "lblDato_0106"
        Me.lblDato_0106.Size = New System.Drawing.Size(40, 20)
        Me.lblDato_0106.TabIndex = 176
        Me.lblDato_0106.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        'lblDato_0105
        Me.lblDato_0105.BackColor = System.Drawing.SystemColors.Window
        Me.lblDato_0105.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lblDato_0105.Location = New System.Drawing.Point(160, 180)
        Me.lblDato_0105.Name = "lblDato_0105"
        Me.lblDato_0105.Size = New System.Drawing.Size(40, 20)
        Me.lblDato_0105.TabIndex = 175
        Me.lblDato_0105.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        'lblDato_0104
        Me.lblDato_0104.BackColor = System.Drawing.SystemColors.Window
        Me.lblDato_0104.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lblDato_0104.Location = New System.Drawing.Point(120, 180)
        Me.lblDato_0104.Name = "lblDato_0104"
        Me.lblDato_0104.Size = New System.Drawing.Size(40, 20)
        Me.lblDato_0104.TabIndex = 174
        Me.lblDato_0104.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        'lblDato_0103
        Me.lblDato_0103.BackColor = System.Drawing.SystemColors.Window
        Me.lblDato_0103.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lblDato_0103.Location = New System.Drawing.Point(80, 180)
        Me.lblDato_0103.Name = "lblDato_0103"
        Me.lblDato_0103.Size = New System.Drawing.Size(40, 20)
        Me.lblDato_0103.TabIndex = 173
        Me.lblDato_0103.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        'lblDato_0102
        Me.lblDato_0102.BackColor = System.Drawing.SystemColors.Window
        Me.lblDato_0102.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lblDato_0102.Location = New System.Drawing.Point(40, 180)
        Me.lblDato_0102.Name = "lblDato_0102"
        Me.lblDato_0102.Size = New System.Drawing.Size(40, 20)
        Me.lblDato_0102.TabIndex = 172
        Me.lblDato_0102.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        'lblDato_0101
        Me.lblDato_0101.BackColor = System.Drawing.SystemColors.Window
        Me.lblDato_0101.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lblDato_0101.Location = New System.Drawing.Point(0, 180)
        Me.lblDato_0101.Name = "lblDato_0101"
        Me.lblDato_0101.Size = New System.Drawing.Size(40, 20)
        Me.lblDato_0101.TabIndex = 171
        Me.lblDato_0101.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        'lblDato_0210
        Me.lblDato_0210.BackColor = System.Drawing.SystemColors.Window
        Me.lblDato_0210.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lblDato_0210.Location = New System.Drawing.Point(360, 160)
        Me.lblDato_0210.Name = "lblDato_0210"
        Me.lblDato_0210.Size = New System.Drawing.Size(40, 20)
        Me.lblDato_0210.TabIndex = 170
        Me.lblDato_0210.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        'lblDato_0209
        Me.lblDato_0209.BackColor = System.Drawing.SystemColors.Window
        Me.lblDato_0209.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lblDato_0209.Location = New System.Drawing.Point(320, 160)
        Me.lblDato_0209.Name = "lblDato_0209"
        Me.lblDato_0209.Size = New System.Drawing.Size(40, 20)
        Me.lblDato_0209.TabIndex = 169
        Me.lblDato_0209.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        'lblDato_0208
        Me.lblDato_0208.BackColor = System.Drawing.SystemColors.Window
        Me.lblDato_0208.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lblDato_0208.Location = New System.Drawing.Point(280, 160)
        Me.lblDato_0208.Name = "lblDato_0208"
        Me.lblDato_0208.Size = New System.Drawing.Size(40, 20)
        Me.lblDato_0208.TabIndex = 168
        Me.lblDato_0208.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        'lblDato_0207
        Me.lblDato_0207.BackColor = System.Drawing.SystemColors.Window
        Me.lblDato_0207.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lblDato_0207.Location = New System.Drawing.Point(240, 160)
        Me.lblDato_0207.Name = "lblDato_0207"
        Me.lblDato_0207.Size = New System.Drawing.Size(40, 20)
        Me.lblDato_0207.TabIndex = 167
        Me.lblDato_0207.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        'lblDato_0206
        Me.lblDato_0206.BackColor = System.Drawing.SystemColors.Window
        Me.lblDato_0206.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lblDato_0206.Location = New System.Drawing.Point(200, 160)
        Me.lblDato_0206.Name = "lblDato_0206"
        Me.lblDato_0206.Size = New System.Drawing.Size(40, 20)
        Me.lblDato_0206.TabIndex = 166
        Me.lblDato_0206.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        'lblDato_0205
        Me.lblDato_0205.BackColor = System.Drawing.SystemColors.Window
        Me.lblDato_0205.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lblDato_0205.Location = New System.Drawing.Point(160, 160)
        Me.lblDato_0205.Name = "lblDato_0205"
        Me.lblDato_0205.Size = New System.Drawing.Size(40, 20)
        Me.lblDato_0205.TabIndex = 165
        Me.lblDato_0205.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        'lblDato_0204
        Me.lblDato_0204.BackColor = System.Drawing.SystemColors.Window
        Me.lblDato_0204.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lblDato_0204.Location = New System.Drawing.Point(120, 160)
        Me.lblDato_0204.Name = "lblDato_0204"
        Me.lblDato_0204.Size = New System.Drawing.Size(40, 20)
        Me.lblDato_0204.TabIndex = 164
        Me.lblDato_0204.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        'lblDato_0203
        Me.lblDato_0203.BackColor = System.Drawing.SystemColors.Window
        Me.lblDato_0203.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lblDato_0203.Location = New System.Drawing.Point(80, 160)
        Me.lblDato_0203.Name = "lblDato_0203"
        Me.lblDato_0203.Size = New System.Drawing.Size(40, 20)
        Me.lblDato_0203.TabIndex = 163
        Me.lblDato_0203.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        'lblDato_0202
        Me.lblDato_0202.BackColor = System.Drawing.SystemColors.Window
        Me.lblDato_0202.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lblDato_0202.Location = New System.Drawing.Point(40, 160)
        Me.lblDato_0202.Name = "lblDato_0202"
        Me.lblDato_0202.Size = New System.Drawing.Size(40, 20)
        Me.lblDato_0202.TabIndex = 162
        Me.lblDato_0202.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        'lblDato_0201
        Me.lblDato_0201.BackColor = System.Drawing.SystemColors.Window
        Me.lblDato_0201.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lblDato_0201.Location = New System.Drawing.Point(0, 160)
        Me.lblDato_0201.Name = "lblDato_0201"
        Me.lblDato_0201.Size = New System.Drawing.Size(40, 20)
        Me.lblDato_0201.TabIndex = 161
        Me.lblDato_0201.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        'lblDato_0310
        Me.lblDato_0310.BackColor = System.Drawing.SystemColors.Window
        Me.lblDato_0310.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lblDato_0310.Location = New System.Drawing.Point(360, 140)
        Me.lblDato_0310.Name = "lblDato_0310"
        Me.lblDato_0310.Size = New System.Drawing.Size(40, 20)
        Me.lblDato_0310.TabIndex = 160
        Me.lblDato_0310.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        'lblDato_0309
        Me.lblDato_0309.BackColor = System.Drawing.SystemColors.Window
        Me.lblDato_0309.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lblDato_0309.Location = New System.Drawing.Point(320, 140)
        Me.lblDato_0309.Name = "lblDato_0309"
        Me.lblDato_0309.Size = New System.Drawing.Size(40, 20)
        Me.lblDato_0309.TabIndex = 159
        Me.lblDato_0309.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        'lblDato_0308
        Me.lblDato_0308.BackColor = System.Drawing.SystemColors.Window
        Me.lblDato_0308.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lblDato_0308.Location = New System.Drawing.Point(280, 140)
        Me.lblDato_0308.Name = "lblDato_0308"
        Me.lblDato_0308.Size = New System.Drawing.Size(40, 20)
        Me.lblDato_0308.TabIndex = 158
        Me.lblDato_0308.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        'lblDato_0307
        Me.lblDato_0307.BackColor = System.Drawing.SystemColors.Window
        Me.lblDato_0307.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lblDato_0307.Location = New System.Drawing.Point(240, 140)
        Me.lblDato_0307.Name = "lblDato_0307"
        Me.lblDato_0307.Size = New System.Drawing.Size(40, 20)
        Me.lblDato_0307.TabIndex = 157
        Me.lblDato_0307.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        'lblDato_0306
        Me.lblDato_0306.BackColor = System.Drawing.SystemColors.Window
        Me.lblDato_0306.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lblDato_0306.Location = New System.Drawing.Point(200, 140)
        Me.lblDato_0306.Name = "lblDato_0306"
        Me.lblDato_0306.Size = New System.Drawing.Size(40, 20)
        Me.lblDato_0306.TabIndex = 156
        Me.lblDato_0306.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        'lblDato_0305
        Me.lblDato_0305.BackColor = System.Drawing.SystemColors.Window
        Me.lblDato_0305.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lblDato_0305.Location = New System.Drawing.Point(160, 140)
        Me.lblDato_0305.Name = "lblDato_0305"
        Me.lblDato_0305.Size = New System.Drawing.Size(40, 20)
        Me.lblDato_0305.TabIndex = 155
        Me.lblDato_0305.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        'lblDato_0304
        Me.lblDato_0304.BackColor = System.Drawing.SystemColors.Window
        Me.lblDato_0304.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lblDato_0304.Location = New System.Drawing.Point(120, 140)
        Me.lblDato_0304.Name = "lblDato_0304"
        Me.lblDato_0304.Size = New System.Drawing.Size(40, 20)
        Me.lblDato_0304.TabIndex = 154
        Me.lblDato_0304.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        'lblDato_0303
        Me.lblDato_0303.BackColor = System.Drawing.SystemColors.Window
        Me.lblDato_0303.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lblDato_0303.Location = New System.Drawing.Point(80, 140)
        Me.lblDato_0303.Name = "lblDato_0303"
        Me.lblDato_0303.Size = New System.Drawing.Size(40, 20)
        Me.lblDato_0303.TabIndex = 153
        Me.lblDato_0303.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        'lblDato_0302
        Me.lblDato_0302.BackColor = System.Drawing.SystemColors.Window
        Me.lblDato_0302.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lblDato_0302.Location = New System.Drawing.Point(40, 140)
        Me.lblDato_0302.Name = "lblDato_0302"
        Me.lblDato_0302.Size = New System.Drawing.Size(40, 20)
        Me.lblDato_0302.TabIndex = 152
        Me.lblDato_0302.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        'lblDato_0301
        Me.lblDato_0301.BackColor = System.Drawing.SystemColors.Window
        Me.lblDato_0301.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lblDato_0301.Location = New System.Drawing.Point(0, 140)
        Me.lblDato_0301.Name = "lblDato_0301"
        Me.lblDato_0301.Size = New System.Drawing.Size(40, 20)
        Me.lblDato_0301.TabIndex = 151
        Me.lblDato_0301.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        'lblDato_0410
        Me.lblDato_0410.BackColor = System.Drawing.SystemColors.Window
        Me.lblDato_0410.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lblDato_0410.Location = New System.Drawing.Point(360, 120)
        Me.lblDato_0410.Name = "lblDato_0410"
        Me.lblDato_0410.Size = New System.Drawing.Size(40, 20)
        Me.lblDato_0410.TabIndex = 150
        Me.lblDato_0410.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        'lblDato_0409
        Me.lblDato_0409.BackColor = System.Drawing.SystemColors.Window
        Me.lblDato_0409.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lblDato_0409.Location = New System.Drawing.Point(320, 120)
        Me.lblDato_0409.Name = "lblDato_0409"
        Me.lblDato_0409.Size = New System.Drawing.Size(40, 20)
        Me.lblDato_0409.TabIndex = 149
        Me.lblDato_0409.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        'lblDato_0408
        Me.lblDato_0408.BackColor = System.Drawing.SystemColors.Window
        Me.lblDato_0408.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lblDato_0408.Location = New System.Drawing.Point(280, 120)
        Me.lblDato_0408.Name = "lblDato_0408"
        Me.lblDato_0408.Size = New System.Drawing.Size(40, 20)
        Me.lblDato_0408.TabIndex = 148
        Me.lblDato_0408.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        'lblDato_0407
        Me.lblDato_0407.BackColor = System.Drawing.SystemColors.Window
        Me.lblDato_0407.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lblDato_0407.Location = New System.Drawing.Point(240, 120)
        Me.lblDato_0407.Name = "lblDato_0407"
        Me.lblDato_0407.Size = New System.Drawing.Size(40, 20)
        Me.lblDato_0407.TabIndex = 147
        Me.lblDato_0407.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        'lblDato_0406
        Me.lblDato_0406.BackColor = System.Drawing.SystemColors.Window
        Me.lblDato_0406.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lblDato_0406.Location = New System.Drawing.Point(200, 120)
        Me.lblDato_0406.Name = "lblDato_0406"
        Me.lblDato_0406.Size = New System.Drawing.Size(40, 20)
        Me.lblDato_0406.TabIndex = 146
        Me.lblDato_0406.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        'lblDato_0405
        Me.lblDato_0405.BackColor = System.Drawing.SystemColors.Window
        Me.lblDato_0405.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lblDato_0405.Location = New System.Drawing.Point(160, 120)
        Me.lblDato_0405.Name = "lblDato_0405"
        Me.lblDato_0405.Size = New System.Drawing.Size(40, 20)
        Me.lblDato_0405.TabIndex = 145
        Me.lblDato_0405.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        'lblDato_0404
        Me.lblDato_0404.BackColor = System.Drawing.SystemColors.Window
        Me.lblDato_0404.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lblDato_0404.Location = New System.Drawing.Point(120, 120)
        Me.lblDato_0404.Name = "lblDato_0404"
        Me.lblDato_0404.Size = New System.Drawing.Size(40, 20)
        Me.lblDato_0404.TabIndex = 144
        Me.lblDato_0404.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        'lblDato_0403
        Me.lblDato_0403.BackColor = System.Drawing.SystemColors.Window
        Me.lblDato_0403.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lblDato_0403.Location = New System.Drawing.Point(80, 120)
        Me.lblDato_0403.Name = "lblDato_0403"
        Me.lblDato_0403.Size = New System.Drawing.Size(40, 20)
        Me.lblDato_0403.TabIndex = 143
        Me.lblDato_0403.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        'lblDato_0402
        Me.lblDato_0402.BackColor = System.Drawing.SystemColors.Window
        Me.lblDato_0402.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lblDato_0402.Location = New System.Drawing.Point(40, 120)
        Me.lblDato_0402.Name = "lblDato_0402"
        Me.lblDato_0402.Size = New System.Drawing.Size(40, 20)
        Me.lblDato_0402.TabIndex = 142
        Me.lblDato_0402.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        'lblDato_0401
        Me.lblDato_0401.BackColor = System.Drawing.SystemColors.Window
        Me.lblDato_0401.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lblDato_0401.Location = New System.Drawing.Point(0, 120)
        Me.lblDato_0401.Name = "lblDato_0401"
        Me.lblDato_0401.Size = New System.Drawing.Size(40, 20)
        Me.lblDato_0401.TabIndex = 141
        Me.lblDato_0401.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        'lblDato_0510
        Me.lblDato_0510.BackColor = System.Drawing.SystemColors.Window
        Me.lblDato_0510.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lblDato_0510.Location = New System.Drawing.Point(360, 100)
        Me.lblDato_0510.Name = "lblDato_0510"
        Me.lblDato_0510.Size = New System.Drawing.Size(40, 20)
        Me.lblDato_0510.TabIndex = 140
        Me.lblDato_0510.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        'lblDato_0509
        Me.lblDato_0509.BackColor = System.Drawing.SystemColors.Window
        Me.lblDato_0509.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lblDato_0509.Location = New System.Drawing.Point(320, 100)
        Me.lblDato_0509.Name = "lblDato_0509"
        Me.lblDato_0509.Size = New System.Drawing.Size(40, 20)
        Me.lblDato_0509.TabIndex = 139
        Me.lblDato_0509.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        'lblDato_0508
        Me.lblDato_0508.BackColor = System.Drawing.SystemColors.Window
        Me.lblDato_0508.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lblDato_0508.Location = New System.Drawing.Point(280, 100)
        Me.lblDato_0508.Name = "lblDato_0508"
        Me.lblDato_0508.Size = New System.Drawing.Size(40, 20)
        Me.lblDato_0508.TabIndex = 138
        Me.lblDato_0508.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        'lblDato_0507
        Me.lblDato_0507.BackColor = System.Drawing.SystemColors.Window
        Me.lblDato_0507.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lblDato_0507.Location = New System.Drawing.Point(240, 100)
        Me.lblDato_0507.Name = "lblDato_0507"
        Me.lblDato_0507.Size = New System.Drawing.Size(40, 20)
        Me.lblDato_0507.TabIndex = 137
        Me.lblDato_0507.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        'lblDato_0506
        Me.lblDato_0506.BackColor = System.Drawing.SystemColors.Window
        Me.lblDato_0506.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lblDato_0506.Location = New System.Drawing.Point(200, 100)
        Me.lblDato_0506.Name = "lblDato_0506"
        Me.lblDato_0506.Size = New System.Drawing.Size(40, 20)
        Me.lblDato_0506.TabIndex = 136
        Me.lblDato_0506.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        'lblDato_0505
        Me.lblDato_0505.BackColor = System.Drawing.SystemColors.Window
        Me.lblDato_0505.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lblDato_0505.Location = New System.Drawing.Point(160, 100)
        Me.lblDato_0505.Name = "lblDato_0505"
        Me.lblDato_0505.Size = New System.Drawing.Size(40, 20)
        Me.lblDato_0505.TabIndex = 135
        Me.lblDato_0505.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        'lblDato_0504
        Me.lblDato_0504.BackColor = System.Drawing.SystemColors.Window
        Me.lblDato_0504.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lblDato_0504.Location = New System.Drawing.Point(120, 100)
        Me.lblDato_0504.Name = "lblDato_0504"
        Me.lblDato_0504.Size = New System.Drawing.Size(40, 20)
        Me.lblDato_0504.TabIndex = 134
        Me.lblDato_0504.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        'lblDato_0503
        Me.lblDato_0503.BackColor = System.Drawing.SystemColors.Window
        Me.lblDato_0503.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lblDato_0503.Location = New System.Drawing.Point(80, 100)
        Me.lblDato_0503.Name = "lblDato_0503"
        Me.lblDato_0503.Size = New System.Drawing.Size(40, 20)
        Me.lblDato_0503.TabIndex = 133
        Me.lblDato_0503.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        'lblDato_0502
        Me.lblDato_0502.BackColor = System.Drawing.SystemColors.Window
        Me.lblDato_0502.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lblDato_0502.Location = New System.Drawing.Point(40, 100)
        Me.lblDato_0502.Name = "lblDato_0502"
        Me.lblDato_0502.Size = New System.Drawing.Size(40, 20)
        Me.lblDato_0502.TabIndex = 132
        Me.lblDato_0502.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        'lblDato_0501
        Me.lblDato_0501.BackColor = System.Drawing.SystemColors.Window
        Me.lblDato_0501.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lblDato_0501.Location = New System.Drawing.Point(0, 100)
        Me.lblDato_0501.Name = "lblDato_0501"
        Me.lblDato_0501.Size = New System.Drawing.Size(40, 20)
        Me.lblDato_0501.TabIndex = 131
        Me.lblDato_0501.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        'lblDato_0610
        Me.lblDato_0610.BackColor = System.Drawing.SystemColors.Window
        Me.lblDato_0610.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lblDato_0610.Location = New System.Drawing.Point(360, 80)
        Me.lblDato_0610.Name = "lblDato_0610"
        Me.lblDato_0610.Size = New System.Drawing.Size(40, 20)
        Me.lblDato_0610.TabIndex = 130
        Me.lblDato_0610.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        'lblDato_0609
        Me.lblDato_0609.BackColor = System.Drawing.SystemColors.Window
        Me.lblDato_0609.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lblDato_0609.Location = New System.Drawing.Point(320, 80)
        Me.lblDato_0609.Name = "lblDato_0609"
        Me.lblDato_0609.Size = New System.Drawing.Size(40, 20)
        Me.lblDato_0609.TabIndex = 129
        Me.lblDato_0609.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        'lblDato_0608
        Me.lblDato_0608.BackColor = System.Drawing.SystemColors.Window
        Me.lblDato_0608.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lblDato_0608.Location = New System.Drawing.Point(280, 80)
        Me.lblDato_0608.Name = "lblDato_0608"
        Me.lblDato_0608.Size = New System.Drawing.Size(40, 20)
        Me.lblDato_0608.TabIndex = 128
        Me.lblDato_0608.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        'lblDato_0607
        Me.lblDato_0607.BackColor = System.Drawing.SystemColors.Window
        Me.lblDato_0607.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lblDato_0607.Location = New System.Drawing.Point(240, 80)
        Me.lblDato_0607.Name = "lblDato_0607"
        Me.lblDato_0607.Size = New System.Drawing.Size(40, 20)
        Me.lblDato_0607.TabIndex = 127
        Me.lblDato_0607.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        'lblDato_0606
        Me.lblDato_0606.BackColor = System.Drawing.SystemColors.Window
        Me.lblDato_0606.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lblDato_0606.Location = New System.Drawing.Point(200, 80)
        Me.lblDato_0606.Name = "lblDato_0606"
        Me.lblDato_0606.Size = New System.Drawing.Size(40, 20)
        Me.lblDato_0606.TabIndex = 126
        Me.lblDato_0606.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        'lblDato_0605
        Me.lblDato_0605.BackColor = System.Drawing.SystemColors.Window
        Me.lblDato_0605.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lblDato_0605.Location = New System.Drawing.Point(160, 80)
        Me.lblDato_0605.Name = "lblDato_0605"
        Me.lblDato_0605.Size = New System.Drawing.Size(40, 20)
        Me.lblDato_0605.TabIndex = 125
        Me.lblDato_0605.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        'lblDato_0604
        Me.lblDato_0604.BackColor = System.Drawing.SystemColors.Window
        Me.lblDato_0604.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lblDato_0604.Location = New System.Drawing.Point(120, 80)
        Me.lblDato_0604.Name = "lblDato_0604"
        Me.lblDato_0604.Size = New System.Drawing.Size(40, 20)
        Me.lblDato_0604.TabIndex = 124
        Me.lblDato_0604.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        'lblDato_0603
        Me.lblDato_0603.BackColor = System.Drawing.SystemColors.Window
        Me.lblDato_0603.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lblDato_0603.Location = New System.Drawing.Point(80, 80)
        Me.lblDato_0603.Name = "lblDato_0603"
        Me.lblDato_0603.Size = New System.Drawing.Size(40, 20)
        Me.lblDato_0603.TabIndex = 123
        Me.lblDato_0603.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        'lblDato_0602
        Me.lblDato_0602.BackColor = System.Drawing.SystemColors.Window
        Me.lblDato_0602.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lblDato_0602.Location = New System.Drawing.Point(40, 80)
        Me.lblDato_0602.Name = "lblDato_0602"
        Me.lblDato_0602.Size = New System.Drawing.Size(40, 20)
        Me.lblDato_0602.TabIndex = 122
        Me.lblDato_0602.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        'lblDato_0601
        Me.lblDato_0601.BackColor = System.Drawing.SystemColors.Window
        Me.lblDato_0601.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lblDato_0601.Location = New System.Drawing.Point(0, 80)
        Me.lblDato_0601.Name = "lblDato_0601"
        Me.lblDato_0601.Size = New System.Drawing.Size(40, 20)
        Me.lblDato_0601.TabIndex = 121
        Me.lblDato_0601.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        'lblDato_0710
        Me.lblDato_0710.BackColor = System.Drawing.SystemColors.Window
        Me.lblDato_0710.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lblDato_0710.Location = New System.Drawing.Point(360, 60)
        Me.lblDato_0710.Name = "lblDato_0710"
        Me.lblDato_0710.Size = New System.Drawing.Size(40, 20)
        Me.lblDato_0710.TabIndex = 120
        Me.lblDato_0710.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        'lblDato_0709
        Me.lblDato_0709.BackColor = System.Drawing.SystemColors.Window
        Me.lblDato_0709.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lblDato_0709.Location = New System.Drawing.Point(320, 60)
        Me.lblDato_0709.Name = "lblDato_0709"
        Me.lblDato_0709.Size = New System.Drawing.Size(40, 20)
        Me.lblDato_0709.TabIndex = 119
        Me.lblDato_0709.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        'lblDato_0708
        Me.lblDato_0708.BackColor = System.Drawing.SystemColors.Window
        Me.lblDato_0708.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lblDato_0708.Location = New System.Drawing.Point(280, 60)
        Me.lblDato_0708.Name = "lblDato_0708"
        Me.lblDato_0708.Size = New System.Drawing.Size(40, 20)
        Me.lblDato_0708.TabIndex = 118
        Me.lblDato_0708.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        'lblDato_0707
        Me.lblDato_0707.BackColor = System.Drawing.SystemColors.Window
        Me.lblDato_0707.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lblDato_0707.Location = New System.Drawing.Point(240, 60)
        Me.lblDato_0707.Name = "lblDato_0707"
        Me.lblDato_0707.Size = New System.Drawing.Size(40, 20)
        Me.lblDato_0707.TabIndex = 117
        Me.lblDato_0707.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        'lblDato_0706
        Me.lblDato_0706.BackColor = System.Drawing.SystemColors.Window
        Me.lblDato_0706.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lblDato_0706.Location = New System.Drawing.Point(200, 60)
        Me.lblDato_0706.Name = "lblDato_0706"
        Me.lblDato_0706.Size = New System.Drawing.Size(40, 20)
        Me.lblDato_0706.TabIndex = 116
        Me.lblDato_0706.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        'lblDato_0705
        Me.lblDato_0705.BackColor = System.Drawing.SystemColors.Window
        Me.lblDato_0705.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lblDato_0705.Location = New System.Drawing.Point(160, 60)
        Me.lblDato_0705.Name = "lblDato_0705"
        Me.lblDato_0705.Size = New System.Drawing.Size(40, 20)
        Me.lblDato_0705.TabIndex = 115
        Me.lblDato_0705.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        'lblDato_0704
        Me.lblDato_0704.BackColor = System.Drawing.SystemColors.Window
        Me.lblDato_0704.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lblDato_0704.Location = New System.Drawing.Point(120, 60)
        Me.lblDato_0704.Name = "lblDato_0704"
        Me.lblDato_0704.Size = New System.Drawing.Size(40, 20)
        Me.lblDato_0704.TabIndex = 114
        Me.lblDato_0704.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        'lblDato_0703
        Me.lblDato_0703.BackColor = System.Drawing.SystemColors.Window
        Me.lblDato_0703.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lblDato_0703.Location = New System.Drawing.Point(80, 60)
        Me.lblDato_0703.Name = "lblDato_0703"
        Me.lblDato_0703.Size = New System.Drawing.Size(40, 20)
        Me.lblDato_0703.TabIndex = 113
        Me.lblDato_0703.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        'lblDato_0702
        Me.lblDato_0702.BackColor = System.Drawing.SystemColors.Window
        Me.lblDato_0702.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lblDato_0702.Location = New System.Drawing.Point(40, 60)
        Me.lblDato_0702.Name = "lblDato_0702"
        Me.lblDato_0702.Size = New System.Drawing.Size(40, 20)
        Me.lblDato_0702.TabIndex = 112
        Me.lblDato_0702.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        'lblDato_0701
        Me.lblDato_0701.BackColor = System.Drawing.SystemColors.Window
        Me.lblDato_0701.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lblDato_0701.Location = New System.Drawing.Point(0, 60)
        Me.lblDato_0701.Name = "lblDato_0701"
        Me.lblDato_0701.Size = New System.Drawing.Size(40, 20)
        Me.lblDato_0701.TabIndex = 111
        Me.lblDato_0701.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        'lblDato_0810
        Me.lblDato_0810.BackColor = System.Drawing.SystemColors.Window
        Me.lblDato_0810.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lblDato_0810.Location = New System.Drawing.Point(360, 40)
        Me.lblDato_0810.Name = "lblDato_0810"
        Me.lblDato_0810.Size = New System.Drawing.Size(40, 20)
        Me.lblDato_0810.TabIndex = 110
        Me.lblDato_0810.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        'lblDato_0809
        Me.lblDato_0809.BackColor = System.Drawing.SystemColors.Window
        Me.lblDato_0809.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lblDato_0809.Location = New System.Drawing.Point(320, 40)
        Me.lblDato_0809.Name = "lblDato_0809"
        Me.lblDato_0809.Size = New System.Drawing.Size(40, 20)
        Me.lblDato_0809.TabIndex = 109
        Me.lblDato_0809.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        'lblDato_0808
        Me.lblDato_0808.BackColor = System.Drawing.SystemColors.Window
        Me.lblDato_0808.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lblDato_0808.Location = New System.Drawing.Point(280, 40)
        Me.lblDato_0808.Name = "lblDato_0808"
        Me.lblDato_0808.Size = New System.Drawing.Size(40, 20)
        Me.lblDato_0808.TabIndex = 108
        Me.lblDato_0808.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        'lblDato_0807
        Me.lblDato_0807.BackColor = System.Drawing.SystemColors.Window
        Me.lblDato_0807.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lblDato_0807.Location = New System.Drawing.Point(240, 40)
        Me.lblDato_0807.Name = "lblDato_0807"
        Me.lblDato_0807.Size = New System.Drawing.Size(40, 20)
        Me.lblDato_0807.TabIndex = 107
        Me.lblDato_0807.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        'lblDato_0806
        Me.lblDato_0806.BackColor = System.Drawing.SystemColors.Window
        Me.lblDato_0806.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lblDato_0806.Location = New System.Drawing.Point(200, 40)
        Me.lblDato_0806.Name = "lblDato_0806"
        Me.lblDato_0806.Size = New System.Drawing.Size(40, 20)
        Me.lblDato_0806.TabIndex = 106
        Me.lblDato_0806.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        'lblDato_0805
        Me.lblDato_0805.BackColor = System.Drawing.SystemColors.Window
        Me.lblDato_0805.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lblDato_0805.Location = New System.Drawing.Point(160, 40)
        Me.lblDato_0805.Name = "lblDato_0805"
        Me.lblDato_0805.Size = New System.Drawing.Size(40, 20)
        Me.lblDato_0805.TabIndex = 105
        Me.lblDato_0805.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        'lblDato_0804
        Me.lblDato_0804.BackColor = System.Drawing.SystemColors.Window
        Me.lblDato_0804.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lblDato_0804.Location = New System.Drawing.Point(120, 40)
        Me.lblDato_0804.Name = "lblDato_0804"
        Me.lblDato_0804.Size = New System.Drawing.Size(40, 20)
        Me.lblDato_0804.TabIndex = 104
        Me.lblDato_0804.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        'lblDato_0803
        Me.lblDato_0803.BackColor = System.Drawing.SystemColors.Window
        Me.lblDato_0803.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lblDato_0803.Location = New System.Drawing.Point(80, 40)
        Me.lblDato_0803.Name = "lblDato_0803"
        Me.lblDato_0803.Size = New System.Drawing.Size(40, 20)
        Me.lblDato_0803.TabIndex = 103
        Me.lblDato_0803.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        'lblDato_0802
        Me.lblDato_0802.BackColor = System.Drawing.SystemColors.Window
        Me.lblDato_0802.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lblDato_0802.Location = New System.Drawing.Point(40, 40)
        Me.lblDato_0802.Name = "lblDato_0802"
        Me.lblDato_0802.Size = New System.Drawing.Size(40, 20)
        Me.lblDato_0802.TabIndex = 102
        Me.lblDato_0802.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        'lblDato_0801
        Me.lblDato_0801.BackColor = System.Drawing.SystemColors.Window
        Me.lblDato_0801.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lblDato_0801.Location = New System.Drawing.Point(0, 40)
        Me.lblDato_0801.Name = "lblDato_0801"
        Me.lblDato_0801.Size = New System.Drawing.Size(40, 20)
        Me.lblDato_0801.TabIndex = 101
        Me.lblDato_0801.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        'lblDato_0910
        Me.lblDato_0910.BackColor = System.Drawing.SystemColors.Window
        Me.lblDato_0910.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lblDato_0910.Location = New System.Drawing.Point(360, 20)
        Me.lblDato_0910.Name = "lblDato_0910"
        Me.lblDato_0910.Size = New System.Drawing.Size(40, 20)
        Me.lblDato_0910.TabIndex = 100
        Me.lblDato_0910.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        'lblDato_0909
        Me.lblDato_0909.BackColor = System.Drawing.SystemColors.Window
        Me.lblDato_0909.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lblDato_0909.Location = New System.Drawing.Point(320, 20)
        Me.lblDato_0909.Name = "lblDato_0909"
        Me.lblDato_0909.Size = New System.Drawing.Size(40, 20)
        Me.lblDato_0909.TabIndex = 99
        Me.lblDato_0909.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        'lblDato_0908
        Me.lblDato_0908.BackColor = System.Drawing.SystemColors.Window
        Me.lblDato_0908.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lblDato_0908.Location = New System.Drawing.Point(280, 20)
        Me.lblDato_0908.Name = "lblDato_0908"
        Me.lblDato_0908.Size = New System.Drawing.Size(40, 20)
        Me.lblDato_0908.TabIndex = 98
        Me.lblDato_0908.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        'lblDato_0907
        Me.lblDato_0907.BackColor = System.Drawing.SystemColors.Window
        Me.lblDato_0907.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lblDato_0907.Location = New System.Drawing.Point(240, 20)
        Me.lblDato_0907.Name = "lblDato_0907"
        Me.lblDato_0907.Size = New System.Drawing.Size(40, 20)
        Me.lblDato_0907.TabIndex = 97
        Me.lblDato_0907.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        'lblDato_0906
        Me.lblDato_0906.BackColor = System.Drawing.SystemColors.Window
        Me.lblDato_0906.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lblDato_0906.Location = New System.Drawing.Point(200, 20)
        Me.lblDato_0906.Name = "lblDato_0906"
        Me.lblDato_0906.Size = New System.Drawing.Size(40, 20)
        Me.lblDato_0906.TabIndex = 96
        Me.lblDato_0906.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        'lblDato_0905
        Me.lblDato_0905.BackColor = System.Drawing.SystemColors.Window
        Me.lblDato_0905.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lblDato_0905.Location = New System.Drawing.Point(160, 20)
        Me.lblDato_0905.Name = "lblDato_0905"
        Me.lblDato_0905.Size = New System.Drawing.Size(40, 20)
        Me.lblDato_0905.TabIndex = 95
        Me.lblDato_0905.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        'lblDato_0904
        Me.lblDato_0904.BackColor = System.Drawing.SystemColors.Window
        Me.lblDato_0904.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lblDato_0904.Location = New System.Drawing.Point(120, 20)
        Me.lblDato_0904.Name = "lblDato_0904"
        Me.lblDato_0904.Size = New System.Drawing.Size(40, 20)
        Me.lblDato_0904.TabIndex = 94
        Me.lblDato_0904.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        'lblDato_0903
        Me.lblDato_0903.BackColor = System.Drawing.SystemColors.Window
        Me.lblDato_0903.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lblDato_0903.Location = New System.Drawing.Point(80, 20)
        Me.lblDato_0903.Name = "lblDato_0903"
        Me.lblDato_0903.Size = New System.Drawing.Size(40, 20)
        Me.lblDato_0903.TabIndex = 93
        Me.lblDato_0903.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        'lblDato_0902
        Me.lblDato_0902.BackColor = System.Drawing.SystemColors.Window
        Me.lblDato_0902.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lblDato_0902.Location = New System.Drawing.Point(40, 20)
        Me.lblDato_0902.Name = "lblDato_0902"
        Me.lblDato_0902.Size = New System.Drawing.Size(40, 20)
        Me.lblDato_0902.TabIndex = 92
        Me.lblDato_0902.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        'lblDato_0901
        Me.lblDato_0901.BackColor = System.Drawing.SystemColors.Window
        Me.lblDato_0901.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lblDato_0901.Location = New System.Drawing.Point(0, 20)
        Me.lblDato_0901.Name = "lblDato_0901"
        Me.lblDato_0901.Size = New System.Drawing.Size(40, 20)
        Me.lblDato_0901.TabIndex = 91
        Me.lblDato_0901.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        'lblDato_1010
        Me.lblDato_1010.BackColor = System.Drawing.SystemColors.Window
        Me.lblDato_1010.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lblDato_1010.Location = New System.Drawing.Point(360, 0)
        Me.lblDato_1010.Name = "lblDato_1010"
        Me.lblDato_1010.Size = New System.Drawing.Size(40, 20)
        Me.lblDato_1010.TabIndex = 90
        Me.lblDato_1010.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        'lblDato_1009
        Me.lblDato_1009.BackColor = System.Drawing.SystemColors.Window
        Me.lblDato_1009.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lblDato_1009.Location = New System.Drawing.Point(320, 0)
        Me.lblDato_1009.Name = "lblDato_1009"
        Me.lblDato_1009.Size = New System.Drawing.Size(40, 20)
        Me.lblDato_1009.TabIndex = 89
        Me.lblDato_1009.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        'lblDato_1008
        Me.lblDato_1008.BackColor = System.Drawing.SystemColors.Window
        Me.lblDato_1008.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lblDato_1008.Location = New System.Drawing.Point(280, 0)
        Me.lblDato_1008.Name = "lblDato_1008"
        Me.lblDato_1008.Size = New System.Drawing.Size(40, 20)
        Me.lblDato_1008.TabIndex = 88
        Me.lblDato_1008.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        'lblDato_1007
        Me.lblDato_1007.BackColor = System.Drawing.SystemColors.Window
        Me.lblDato_1007.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lblDato_1007.Location = New System.Drawing.Point(240, 0)
        Me.lblDato_1007.Name = "lblDato_1007"
        Me.lblDato_1007.Size = New System.Drawing.Size(40, 20)
        Me.lblDato_1007.TabIndex = 87
        Me.lblDato_1007.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        'lblDato_1006
        Me.lblDato_1006.BackColor = System.Drawing.SystemColors.Window
        Me.lblDato_1006.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lblDato_1006.Location = New System.Drawing.Point(200, 0)
        Me.lblDato_1006.Name = "lblDato_1006"
        Me.lblDato_1006.Size = New System.Drawing.Size(40, 20)
        Me.lblDato_1006.TabIndex = 86
        Me.lblDato_1006.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        'lblDato_1005
        Me.lblDato_1005.BackColor = System.Drawing.SystemColors.Window
        Me.lblDato_1005.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lblDato_1005.Location = New System.Drawing.Point(160, 0)
        Me.lblDato_1005.Name = "lblDato_1005"
        Me.lblDato_1005.Size = New System.Drawing.Size(40, 20)
        Me.lblDato_1005.TabIndex = 85
        Me.lblDato_1005.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        'lblDato_1004
        Me.lblDato_1004.BackColor = System.Drawing.SystemColors.Window
        Me.lblDato_1004.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lblDato_1004.Location = New System.Drawing.Point(120, 0)
        Me.lblDato_1004.Name = "lblDato_1004"
        Me.lblDato_1004.Size = New System.Drawing.Size(40, 20)
        Me.lblDato_1004.TabIndex = 84
        Me.lblDato_1004.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        'lblDato_1003
        Me.lblDato_1003.BackColor = System.Drawing.SystemColors.Window
        Me.lblDato_1003.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lblDato_1003.Location = New System.Drawing.Point(80, 0)
        Me.lblDato_1003.Name = "lblDato_1003"
        Me.lblDato_1003.Size = New System.Drawing.Size(40, 20)
        Me.lblDato_1003.TabIndex = 83
        Me.lblDato_1003.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        'lblDato_1002
        Me.lblDato_1002.BackColor = System.Drawing.SystemColors.Window
        Me.lblDato_1002.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lblDato_1002.Location = New System.Drawing.Point(40, 0)
        Me.lblDato_1002.Name = "lblDato_1002"
        Me.lblDato_1002.Size = New System.Drawing.Size(40, 20)
        Me.lblDato_1002.TabIndex = 82
        Me.lblDato_1002.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        'lblDato_1001
        Me.lblDato_1001.BackColor = System.Drawing.SystemColors.Window
        Me.lblDato_1001.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lblDato_1001.Location = New System.Drawing.Point(0, 0)
        Me.lblDato_1001.Name = "lblDato_1001"
        Me.lblDato_1001.Size = New System.Drawing.Size(40, 20)
        Me.lblDato_1001.TabIndex = 81
        Me.lblDato_1001.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        'frmMDTEdi
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(611, 369)
        Me.Controls.Add(Me.panRejilla)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmMDTEdi"
        Me.Text = "Edición de rejilla"
        Me.panRejilla.ResumeLayout(False)
        Me.panRejilla.PerformLayout()
        Me.GroupBox2.ResumeLayout(False)
        Me.GroupBox2.PerformLayout()
        Me.GroupBox3.ResumeLayout(False)
        Me.GroupBox3.PerformLayout()
        CType(Me.NumericUpDown_3, System.ComponentModel.ISupportInitialize).EndInit()
        Me.panDatos.ResumeLayout(False)
        Me.panDatos.PerformLayout()
        Me.ResumeLayout(False)

    End Sub
End Class
