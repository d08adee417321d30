Partial Class frmTarifasAntiguas
    Inherits System.Windows.Forms.Form

    'NOTA: el Diseñador de Windows Forms necesita el siguiente procedimiento
    'Se puede modificar usando el Diseñador de Windows Forms.  
    'No lo modifique con el editor de código.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponentPart2()
        Me.Label3.MinimumSize = New System.Drawing.Size(150, 20)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(150, 20)
        Me.Label3.TabIndex = 307
        Me.Label3.Text = "Energia (€/kWh)"
        Me.Label3.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.BackColor = System.Drawing.Color.SteelBlue
        Me.Label4.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.Label4.Location = New System.Drawing.Point(62, 125)
        Me.Label4.MaximumSize = New System.Drawing.Size(150, 20)
        Me.Label4.MinimumSize = New System.Drawing.Size(150, 20)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(150, 20)
        Me.Label4.TabIndex = 306
        Me.Label4.Text = "Potencia (€/KW/año)"
        Me.Label4.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'txtTarifaBaja_124
        '
        Me.txtTarifaBaja_124.Location = New System.Drawing.Point(297, 185)
        Me.txtTarifaBaja_124.Name = "txtTarifaBaja_124"
        Me.txtTarifaBaja_124.Size = New System.Drawing.Size(75, 20)
        Me.txtTarifaBaja_124.TabIndex = 11
        Me.txtTarifaBaja_124.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'txtTarifaBaja_123
        '
        Me.txtTarifaBaja_123.BackColor = System.Drawing.Color.Azure
        Me.txtTarifaBaja_123.Location = New System.Drawing.Point(297, 165)
        Me.txtTarifaBaja_123.Name = "txtTarifaBaja_123"
        Me.txtTarifaBaja_123.Size = New System.Drawing.Size(75, 20)
        Me.txtTarifaBaja_123.TabIndex = 9
        Me.txtTarifaBaja_123.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'txtTarifaBaja_118
        '
        Me.txtTarifaBaja_118.Location = New System.Drawing.Point(216, 185)
        Me.txtTarifaBaja_118.Name = "txtTarifaBaja_118"
        Me.txtTarifaBaja_118.Size = New System.Drawing.Size(75, 20)
        Me.txtTarifaBaja_118.TabIndex = 10
        Me.txtTarifaBaja_118.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'txtTarifaBaja_117
        '
        Me.txtTarifaBaja_117.BackColor = System.Drawing.Color.Azure
        Me.txtTarifaBaja_117.Location = New System.Drawing.Point(216, 165)
        Me.txtTarifaBaja_117.Name = "txtTarifaBaja_117"
        Me.txtTarifaBaja_117.Size = New System.Drawing.Size(75, 20)
        Me.txtTarifaBaja_117.TabIndex = 8
        Me.txtTarifaBaja_117.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'txtTarifaBaja_116
        '
        Me.txtTarifaBaja_116.Location = New System.Drawing.Point(216, 145)
        Me.txtTarifaBaja_116.Name = "txtTarifaBaja_116"
        Me.txtTarifaBaja_116.Size = New System.Drawing.Size(75, 20)
        Me.txtTarifaBaja_116.TabIndex = 7
        Me.txtTarifaBaja_116.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'txtTarifaBaja_115
        '
        Me.txtTarifaBaja_115.BackColor = System.Drawing.Color.Azure
        Me.txtTarifaBaja_115.Location = New System.Drawing.Point(216, 125)
        Me.txtTarifaBaja_115.Name = "txtTarifaBaja_115"
        Me.txtTarifaBaja_115.Size = New System.Drawing.Size(75, 20)
        Me.txtTarifaBaja_115.TabIndex = 6
        Me.txtTarifaBaja_115.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.BackColor = System.Drawing.Color.SteelBlue
        Me.Label5.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.Label5.Location = New System.Drawing.Point(8, 175)
        Me.Label5.MaximumSize = New System.Drawing.Size(50, 20)
        Me.Label5.MinimumSize = New System.Drawing.Size(50, 20)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(50, 20)
        Me.Label5.TabIndex = 305
        Me.Label5.Text = "2.1DHA"
        Me.Label5.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Label6
        '
        Me.Label6.AutoSize = True
        Me.Label6.BackColor = System.Drawing.Color.SteelBlue
        Me.Label6.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.Label6.Location = New System.Drawing.Point(6, 136)
        Me.Label6.MaximumSize = New System.Drawing.Size(50, 20)
        Me.Label6.MinimumSize = New System.Drawing.Size(50, 20)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(50, 20)
        Me.Label6.TabIndex = 304
        Me.Label6.Text = "2.1A"
        Me.Label6.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Label56
        '
        Me.Label56.AutoSize = True
        Me.Label56.BackColor = System.Drawing.Color.SteelBlue
        Me.Label56.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.Label56.Location = New System.Drawing.Point(62, 225)
        Me.Label56.MaximumSize = New System.Drawing.Size(150, 20)
        Me.Label56.MinimumSize = New System.Drawing.Size(150, 20)
        Me.Label56.Name = "Label56"
        Me.Label56.Size = New System.Drawing.Size(150, 20)
        Me.Label56.TabIndex = 285
        Me.Label56.Text = "Energia (€/kWh)"
        Me.Label56.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Label58
        '
        Me.Label58.AutoSize = True
        Me.Label58.BackColor = System.Drawing.Color.SteelBlue
        Me.Label58.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.Label58.Location = New System.Drawing.Point(62, 205)
        Me.Label58.MaximumSize = New System.Drawing.Size(150, 20)
        Me.Label58.MinimumSize = New System.Drawing.Size(150, 20)
        Me.Label58.Name = "Label58"
        Me.Label58.Size = New System.Drawing.Size(150, 20)
        Me.Label58.TabIndex = 284
        Me.Label58.Text = "Potencia (€/KW/año)"
        Me.Label58.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Label178
        '
        Me.Label178.AutoSize = True
        Me.Label178.BackColor = System.Drawing.Color.SteelBlue
        Me.Label178.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.Label178.Location = New System.Drawing.Point(62, 105)
        Me.Label178.MaximumSize = New System.Drawing.Size(150, 20)
        Me.Label178.MinimumSize = New System.Drawing.Size(150, 20)
        Me.Label178.Name = "Label178"
        Me.Label178.Size = New System.Drawing.Size(150, 20)
        Me.Label178.TabIndex = 283
        Me.Label178.Text = "Energia (€/kWh)"
        Me.Label178.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Label179
        '
        Me.Label179.AutoSize = True
        Me.Label179.BackColor = System.Drawing.Color.SteelBlue
        Me.Label179.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.Label179.Location = New System.Drawing.Point(62, 85)
        Me.Label179.MaximumSize = New System.Drawing.Size(150, 20)
        Me.Label179.MinimumSize = New System.Drawing.Size(150, 20)
        Me.Label179.Name = "Label179"
        Me.Label179.Size = New System.Drawing.Size(150, 20)
        Me.Label179.TabIndex = 282
        Me.Label179.Text = "Potencia (€/KW/año)"
        Me.Label179.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Label180
        '
        Me.Label180.AutoSize = True
        Me.Label180.BackColor = System.Drawing.Color.SteelBlue
        Me.Label180.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.Label180.Location = New System.Drawing.Point(62, 65)
        Me.Label180.MaximumSize = New System.Drawing.Size(150, 20)
        Me.Label180.MinimumSize = New System.Drawing.Size(150, 20)
        Me.Label180.Name = "Label180"
        Me.Label180.Size = New System.Drawing.Size(150, 20)
        Me.Label180.TabIndex = 281
        Me.Label180.Text = "Energia (€/kWh)"
        Me.Label180.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Label181
        '
        Me.Label181.AutoSize = True
        Me.Label181.BackColor = System.Drawing.Color.SteelBlue
        Me.Label181.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.Label181.Location = New System.Drawing.Point(62, 45)
        Me.Label181.MaximumSize = New System.Drawing.Size(150, 20)
        Me.Label181.MinimumSize = New System.Drawing.Size(150, 20)
        Me.Label181.Name = "Label181"
        Me.Label181.Size = New System.Drawing.Size(150, 20)
        Me.Label181.TabIndex = 280
        Me.Label181.Text = "Potencia (€/KW/año)"
        Me.Label181.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'txtTarifaBaja_127
        '
        Me.txtTarifaBaja_127.BackColor = System.Drawing.Color.Azure
        Me.txtTarifaBaja_127.Location = New System.Drawing.Point(378, 205)
        Me.txtTarifaBaja_127.Name = "txtTarifaBaja_127"
        Me.txtTarifaBaja_127.Size = New System.Drawing.Size(75, 20)
        Me.txtTarifaBaja_127.TabIndex = 14
        Me.txtTarifaBaja_127.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'txtTarifaBaja_125
        '
        Me.txtTarifaBaja_125.BackColor = System.Drawing.Color.Azure
        Me.txtTarifaBaja_125.Location = New System.Drawing.Point(297, 205)
        Me.txtTarifaBaja_125.Name = "txtTarifaBaja_125"
        Me.txtTarifaBaja_125.Size = New System.Drawing.Size(75, 20)
        Me.txtTarifaBaja_125.TabIndex = 13
        Me.txtTarifaBaja_125.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'txtTarifaBaja_120
        '
        Me.txtTarifaBaja_120.Location = New System.Drawing.Point(216, 225)
        Me.txtTarifaBaja_120.Name = "txtTarifaBaja_120"
        Me.txtTarifaBaja_120.Size = New System.Drawing.Size(75, 20)
        Me.txtTarifaBaja_120.TabIndex = 15
        Me.txtTarifaBaja_120.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'txtTarifaBaja_119
        '
        Me.txtTarifaBaja_119.BackColor = System.Drawing.Color.Azure
        Me.txtTarifaBaja_119.Location = New System.Drawing.Point(216, 205)
        Me.txtTarifaBaja_119.Name = "txtTarifaBaja_119"
        Me.txtTarifaBaja_119.Size = New System.Drawing.Size(75, 20)
        Me.txtTarifaBaja_119.TabIndex = 12
        Me.txtTarifaBaja_119.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'txtTarifaBaja_122
        '
        Me.txtTarifaBaja_122.Location = New System.Drawing.Point(297, 105)
        Me.txtTarifaBaja_122.Name = "txtTarifaBaja_122"
        Me.txtTarifaBaja_122.Size = New System.Drawing.Size(75, 20)
        Me.txtTarifaBaja_122.TabIndex = 5
        Me.txtTarifaBaja_122.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'txtTarifaBaja_121
        '
        Me.txtTarifaBaja_121.BackColor = System.Drawing.Color.Azure
        Me.txtTarifaBaja_121.Location = New System.Drawing.Point(297, 85)
        Me.txtTarifaBaja_121.Name = "txtTarifaBaja_121"
        Me.txtTarifaBaja_121.Size = New System.Drawing.Size(75, 20)
        Me.txtTarifaBaja_121.TabIndex = 3
        Me.txtTarifaBaja_121.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'txtTarifaBaja_114
        '
        Me.txtTarifaBaja_114.Location = New System.Drawing.Point(216, 105)
        Me.txtTarifaBaja_114.Name = "txtTarifaBaja_114"
        Me.txtTarifaBaja_114.Size = New System.Drawing.Size(75, 20)
        Me.txtTarifaBaja_114.TabIndex = 4
        Me.txtTarifaBaja_114.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'txtTarifaBaja_113
        '
        Me.txtTarifaBaja_113.BackColor = System.Drawing.Color.Azure
        Me.txtTarifaBaja_113.Location = New System.Drawing.Point(216, 85)
        Me.txtTarifaBaja_113.Name = "txtTarifaBaja_113"
        Me.txtTarifaBaja_113.Size = New System.Drawing.Size(75, 20)
        Me.txtTarifaBaja_113.TabIndex = 2
        Me.txtTarifaBaja_113.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'txtTarifaBaja_128
        '
        Me.txtTarifaBaja_128.Location = New System.Drawing.Point(378, 225)
        Me.txtTarifaBaja_128.Name = "txtTarifaBaja_128"
        Me.txtTarifaBaja_128.Size = New System.Drawing.Size(75, 20)
        Me.txtTarifaBaja_128.TabIndex = 17
        Me.txtTarifaBaja_128.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'txtTarifaBaja_126
        '
        Me.txtTarifaBaja_126.Location = New System.Drawing.Point(297, 225)
        Me.txtTarifaBaja_126.Name = "txtTarifaBaja_126"
        Me.txtTarifaBaja_126.Size = New System.Drawing.Size(75, 20)
        Me.txtTarifaBaja_126.TabIndex = 16
        Me.txtTarifaBaja_126.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'txtTarifaBaja_112
        '
        Me.txtTarifaBaja_112.Location = New System.Drawing.Point(216, 65)
        Me.txtTarifaBaja_112.Name = "txtTarifaBaja_112"
        Me.txtTarifaBaja_112.Size = New System.Drawing.Size(75, 20)
        Me.txtTarifaBaja_112.TabIndex = 1
        Me.txtTarifaBaja_112.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'txtTarifaBaja_111
        '
        Me.txtTarifaBaja_111.BackColor = System.Drawing.Color.Azure
        Me.txtTarifaBaja_111.Location = New System.Drawing.Point(216, 45)
        Me.txtTarifaBaja_111.Name = "txtTarifaBaja_111"
        Me.txtTarifaBaja_111.Size = New System.Drawing.Size(75, 20)
        Me.txtTarifaBaja_111.TabIndex = 0
        Me.txtTarifaBaja_111.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Label39
        '
        Me.Label39.AutoSize = True
        Me.Label39.BackColor = System.Drawing.Color.SteelBlue
        Me.Label39.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.Label39.Location = New System.Drawing.Point(621, 25)
        Me.Label39.MaximumSize = New System.Drawing.Size(75, 20)
        Me.Label39.MinimumSize = New System.Drawing.Size(75, 20)
        Me.Label39.Name = "Label39"
        Me.Label39.Size = New System.Drawing.Size(75, 20)
        Me.Label39.TabIndex = 119
        Me.Label39.Text = "Per. 6"
        Me.Label39.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Label40
        '
        Me.Label40.AutoSize = True
        Me.Label40.BackColor = System.Drawing.Color.SteelBlue
        Me.Label40.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.Label40.Location = New System.Drawing.Point(540, 25)
        Me.Label40.MaximumSize = New System.Drawing.Size(75, 20)
        Me.Label40.MinimumSize = New System.Drawing.Size(75, 20)
        Me.Label40.Name = "Label40"
        Me.Label40.Size = New System.Drawing.Size(75, 20)
        Me.Label40.TabIndex = 118
        Me.Label40.Text = "Per. 5"
        Me.Label40.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Label41
        '
        Me.Label41.AutoSize = True
        Me.Label41.BackColor = System.Drawing.Color.SteelBlue
        Me.Label41.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.Label41.Location = New System.Drawing.Point(459, 25)
        Me.Label41.MaximumSize = New System.Drawing.Size(75, 20)
        Me.Label41.MinimumSize = New System.Drawing.Size(75, 20)
        Me.Label41.Name = "Label41"
        Me.Label41.Size = New System.Drawing.Size(75, 20)
        Me.Label41.TabIndex = 117
        Me.Label41.Text = "Per. 4"
        Me.Label41.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Label38
        '
        Me.Label38.AutoSize = True
        Me.Label38.BackColor = System.Drawing.Color.SteelBlue
        Me.Label38.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.Label38.Location = New System.Drawing.Point(378, 25)
        Me.Label38.MaximumSize = New System.Drawing.Size(75, 20)
        Me.Label38.MinimumSize = New System.Drawing.Size(75, 20)
        Me.Label38.Name = "Label38"
        Me.Label38.Size = New System.Drawing.Size(75, 20)
        Me.Label38.TabIndex = 116
        Me.Label38.Text = "Per. 3"
        Me.Label38.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Label31
        '
        Me.Label31.AutoSize = True
        Me.Label31.BackColor = System.Drawing.Color.SteelBlue
        Me.Label31.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.Label31.Location = New System.Drawing.Point(297, 25)
        Me.Label31.MaximumSize = New System.Drawing.Size(75, 20)
        Me.Label31.MinimumSize = New System.Drawing.Size(75, 20)
        Me.Label31.Name = "Label31"
        Me.Label31.Size = New System.Drawing.Size(75, 20)
        Me.Label31.TabIndex = 115
        Me.Label31.Text = "Per. 2"
        Me.Label31.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Label37
        '
        Me.Label37.AutoSize = True
        Me.Label37.BackColor = System.Drawing.Color.SteelBlue
        Me.Label37.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.Label37.Location = New System.Drawing.Point(8, 215)
        Me.Label37.MaximumSize = New System.Drawing.Size(50, 20)
        Me.Label37.MinimumSize = New System.Drawing.Size(50, 20)
        Me.Label37.Name = "Label37"
        Me.Label37.Size = New System.Drawing.Size(50, 20)
        Me.Label37.TabIndex = 112
        Me.Label37.Text = "3.0A"
        Me.Label37.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Label32
        '
        Me.Label32.AutoSize = True
        Me.Label32.BackColor = System.Drawing.Color.SteelBlue
        Me.Label32.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.Label32.Location = New System.Drawing.Point(8, 95)
        Me.Label32.MaximumSize = New System.Drawing.Size(50, 20)
        Me.Label32.MinimumSize = New System.Drawing.Size(50, 20)
        Me.Label32.Name = "Label32"
        Me.Label32.Size = New System.Drawing.Size(50, 20)
        Me.Label32.TabIndex = 109
        Me.Label32.Text = "2.0DHA"
        Me.Label32.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Label30
        '
        Me.Label30.AutoSize = True
        Me.Label30.BackColor = System.Drawing.Color.SteelBlue
        Me.Label30.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.Label30.Location = New System.Drawing.Point(216, 25)
        Me.Label30.MaximumSize = New System.Drawing.Size(75, 20)
        Me.Label30.MinimumSize = New System.Drawing.Size(75, 20)
        Me.Label30.Name = "Label30"
        Me.Label30.Size = New System.Drawing.Size(75, 20)
        Me.Label30.TabIndex = 108
        Me.Label30.Text = "Per. 1"
        Me.Label30.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Label29
        '
        Me.Label29.AutoSize = True
        Me.Label29.BackColor = System.Drawing.Color.SteelBlue
        Me.Label29.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.Label29.Location = New System.Drawing.Point(6, 56)
        Me.Label29.MaximumSize = New System.Drawing.Size(50, 20)
        Me.Label29.MinimumSize = New System.Drawing.Size(50, 20)
        Me.Label29.Name = "Label29"
        Me.Label29.Size = New System.Drawing.Size(50, 20)
        Me.Label29.TabIndex = 107
        Me.Label29.Text = "2.0A"
        Me.Label29.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Label28
        '
        Me.Label28.AutoSize = True
        Me.Label28.BackColor = System.Drawing.Color.SteelBlue
        Me.Label28.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.Label28.Location = New System.Drawing.Point(6, 25)
        Me.Label28.MaximumSize = New System.Drawing.Size(50, 20)
        Me.Label28.MinimumSize = New System.Drawing.Size(50, 20)
        Me.Label28.Name = "Label28"
        Me.Label28.Size = New System.Drawing.Size(50, 20)
        Me.Label28.TabIndex = 104
        Me.Label28.Text = "Tarifas"
        Me.Label28.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Label23
        '
        Me.Label23.AutoSize = True
        Me.Label23.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label23.ForeColor = System.Drawing.Color.Red
        Me.Label23.Location = New System.Drawing.Point(78, 5)
        Me.Label23.Name = "Label23"
        Me.Label23.Size = New System.Drawing.Size(119, 17)
        Me.Label23.TabIndex = 101
        Me.Label23.Text = "BAJA TENSIÓN"
        '
        'txtDatos_1
        '
        Me.txtDatos_1.Location = New System.Drawing.Point(10, 512)
        Me.txtDatos_1.Name = "txtDatos_1"
        Me.txtDatos_1.Size = New System.Drawing.Size(423, 20)
        Me.txtDatos_1.TabIndex = 4
        Me.txtDatos_1.Text = "RD 3801/2008 DE 31 DE DICIEMBRE"
        '
        'Label59
        '
        Me.Label59.AutoSize = True
        Me.Label59.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label59.Location = New System.Drawing.Point(7, 496)
        Me.Label59.Name = "Label59"
        Me.Label59.Size = New System.Drawing.Size(111, 13)
        Me.Label59.TabIndex = 3
        Me.Label59.Text = "OBSERVACIONES"
        '
        'TabPage4
        '
        Me.TabPage4.Controls.Add(Me.txtDatos_2)
        Me.TabPage4.Controls.Add(Me.Label91)
        Me.TabPage4.Controls.Add(Me.Panel_23)
        Me.TabPage4.Controls.Add(Me.Panel_22)
        Me.TabPage4.Controls.Add(Me.Panel_21)
        Me.TabPage4.Location = New System.Drawing.Point(4, 22)
        Me.TabPage4.Name = "TabPage4"
        Me.TabPage4.Padding = New System.Windows.Forms.Padding(3)
        Me.TabPage4.Size = New System.Drawing.Size(708, 540)
        Me.TabPage4.TabIndex = 1
        Me.TabPage4.Text = "Tar. de Contrato"
        Me.TabPage4.UseVisualStyleBackColor = True
        '
        'txtDatos_2
        '
        Me.txtDatos_2.Location = New System.Drawing.Point(10, 512)
        Me.txtDatos_2.Name = "txtDatos_2"
        Me.txtDatos_2.Size = New System.Drawing.Size(423, 20)
        Me.txtDatos_2.TabIndex = 4
        Me.txtDatos_2.Text = "RD 3801/2008 DE 31 DE DICIEMBRE"
        '
        'Label91
        '
        Me.Label91.AutoSize = True
        Me.Label91.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label91.Location = New System.Drawing.Point(7, 496)
        Me.Label91.Name = "Label91"
        Me.Label91.Size = New System.Drawing.Size(111, 13)
        Me.Label91.TabIndex = 3
        Me.Label91.Text = "OBSERVACIONES"
        '
        'Panel_23
        '
        Me.Panel_23.Controls.Add(Me.Label82)
        Me.Panel_23.Controls.Add(Me.Label83)
        Me.Panel_23.Controls.Add(Me.Label84)
        Me.Panel_23.Controls.Add(Me.Label85)
        Me.Panel_23.Controls.Add(Me.Label86)
        Me.Panel_23.Controls.Add(Me.Label87)
        Me.Panel_23.Controls.Add(Me.Label88)
        Me.Panel_23.Controls.Add(Me.Label89)
        Me.Panel_23.Controls.Add(Me.txtReactiva_214)
        Me.Panel_23.Controls.Add(Me.txtReactiva_212)
        Me.Panel_23.Controls.Add(Me.txtReactiva_213)
        Me.Panel_23.Controls.Add(Me.txtReactiva_211)
        Me.Panel_23.Controls.Add(Me.Label90)
        Me.Panel_23.Location = New System.Drawing.Point(3, 379)
        Me.Panel_23.Name = "Panel_23"
        Me.Panel_23.Size = New System.Drawing.Size(395, 110)
        Me.Panel_23.TabIndex = 2
        '
        'Label82
        '
        Me.Label82.AutoSize = True
        Me.Label82.BackColor = System.Drawing.Color.SteelBlue
        Me.Label82.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.Label82.Location = New System.Drawing.Point(298, 87)
        Me.Label82.MaximumSize = New System.Drawing.Size(75, 20)
        Me.Label82.MinimumSize = New System.Drawing.Size(75, 20)
        Me.Label82.Name = "Label82"
        Me.Label82.Size = New System.Drawing.Size(75, 20)
        Me.Label82.TabIndex = 297
        Me.Label82.Text = "€/kVArh"
        Me.Label82.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Label83
        '
        Me.Label83.AutoSize = True
        Me.Label83.BackColor = System.Drawing.Color.SteelBlue
        Me.Label83.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.Label83.Location = New System.Drawing.Point(298, 67)
        Me.Label83.MaximumSize = New System.Drawing.Size(75, 20)
        Me.Label83.MinimumSize = New System.Drawing.Size(75, 20)
        Me.Label83.Name = "Label83"
        Me.Label83.Size = New System.Drawing.Size(75, 20)
        Me.Label83.TabIndex = 296
        Me.Label83.Text = "€/kVArh"
        Me.Label83.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Label84
        '
        Me.Label84.AutoSize = True
        Me.Label84.BackColor = System.Drawing.Color.SteelBlue
        Me.Label84.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.Label84.Location = New System.Drawing.Point(298, 47)
        Me.Label84.MaximumSize = New System.Drawing.Size(75, 20)
        Me.Label84.MinimumSize = New System.Drawing.Size(75, 20)
        Me.Label84.Name = "Label84"
        Me.Label84.Size = New System.Drawing.Size(75, 20)
        Me.Label84.TabIndex = 295
        Me.Label84.Text = "€/kVArh"
        Me.Label84.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Label85
        '
        Me.Label85.AutoSize = True
        Me.Label85.BackColor = System.Drawing.Color.SteelBlue
        Me.Label85.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.Label85.Location = New System.Drawing.Point(298, 27)
        Me.Label85.MaximumSize = New System.Drawing.Size(75, 20)
        Me.Label85.MinimumSize = New System.Drawing.Size(75, 20)
        Me.Label85.Name = "Label85"
        Me.Label85.Size = New System.Drawing.Size(75, 20)
        Me.Label85.TabIndex = 294
        Me.Label85.Text = "€/kVArh"
        Me.Label85.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Label86
        '
        Me.Label86.BackColor = System.Drawing.Color.SteelBlue
        Me.Label86.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.Label86.Location = New System.Drawing.Point(33, 87)
        Me.Label86.MaximumSize = New System.Drawing.Size(180, 20)
        Me.Label86.MinimumSize = New System.Drawing.Size(170, 17)
        Me.Label86.Name = "Label86"
        Me.Label86.Size = New System.Drawing.Size(180, 20)
        Me.Label86.TabIndex = 293
        Me.Label86.Text = "Cos Ø < 0.80"
        Me.Label86.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Label87
        '
        Me.Label87.BackColor = System.Drawing.Color.SteelBlue
        Me.Label87.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.Label87.Location = New System.Drawing.Point(33, 67)
        Me.Label87.MaximumSize = New System.Drawing.Size(180, 20)
        Me.Label87.MinimumSize = New System.Drawing.Size(170, 17)
        Me.Label87.Name = "Label87"
        Me.Label87.Size = New System.Drawing.Size(180, 20)
        Me.Label87.TabIndex = 292
        Me.Label87.Text = "Cos Ø < 0.85 y hasta Cos Ø =0.80"
        Me.Label87.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Label88
        '
        Me.Label88.BackColor = System.Drawing.Color.SteelBlue
        Me.Label88.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.Label88.Location = New System.Drawing.Point(33, 47)
        Me.Label88.MaximumSize = New System.Drawing.Size(180, 20)
        Me.Label88.MinimumSize = New System.Drawing.Size(170, 17)
        Me.Label88.Name = "Label88"
        Me.Label88.Size = New System.Drawing.Size(180, 20)
        Me.Label88.TabIndex = 291
        Me.Label88.Text = "Cos Ø < 0.90 y hasta Cos Ø =0.85"
        Me.Label88.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Label89
        '
        Me.Label89.BackColor = System.Drawing.Color.SteelBlue
        Me.Label89.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.Label89.Location = New System.Drawing.Point(33, 27)
        Me.Label89.MaximumSize = New System.Drawing.Size(180, 20)
        Me.Label89.MinimumSize = New System.Drawing.Size(170, 17)
        Me.Label89.Name = "Label89"
        Me.Label89.Size = New System.Drawing.Size(180, 20)
        Me.Label89.TabIndex = 290
        Me.Label89.Text = "Cos Ø < 0.95 y hasta Cos Ø =0.90"
        Me.Label89.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'txtReactiva_214
        '
        Me.txtReactiva_214.Location = New System.Drawing.Point(217, 87)
        Me.txtReactiva_214.Name = "txtReactiva_214"
        Me.txtReactiva_214.Size = New System.Drawing.Size(75, 20)
        Me.txtReactiva_214.TabIndex = 34
        Me.txtReactiva_214.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'txtReactiva_212
        '
        Me.txtReactiva_212.Location = New System.Drawing.Point(217, 47)
        Me.txtReactiva_212.Name = "txtReactiva_212"
        Me.txtReactiva_212.Size = New System.Drawing.Size(75, 20)
        Me.txtReactiva_212.TabIndex = 32
        Me.txtReactiva_212.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'txtReactiva_213
        '
        Me.txtReactiva_213.Location = New System.Drawing.Point(217, 67)
        Me.txtReactiva_213.Name = "txtReactiva_213"
        Me.txtReactiva_213.Size = New System.Drawing.Size(75, 20)
        Me.txtReactiva_213.TabIndex = 33
        Me.txtReactiva_213.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'txtReactiva_211
        '
        Me.txtReactiva_211.Location = New System.Drawing.Point(217, 27)
        Me.txtReactiva_211.Name = "txtReactiva_211"
        Me.txtReactiva_211.Size = New System.Drawing.Size(75, 20)
        Me.txtReactiva_211.TabIndex = 31
        Me.txtReactiva_211.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Label90
        '
        Me.Label90.AutoSize = True
        Me.Label90.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label90.ForeColor = System.Drawing.Color.Red
        Me.Label90.Location = New System.Drawing.Point(84, 4)
        Me.Label90.Name = "Label90"
        Me.Label90.Size = New System.Drawing.Size(83, 17)
        Me.Label90.TabIndex = 103
        Me.Label90.Text = "REACTIVA"
        '
        'Panel_22
        '
        Me.Panel_22.Controls.Add(Me.Label68)
        Me.Panel_22.Controls.Add(Me.Label69)
        Me.Panel_22.Controls.Add(Me.Label70)
        Me.Panel_22.Controls.Add(Me.Label71)
        Me.Panel_22.Controls.Add(Me.txtTarifaAlta_217)
        Me.Panel_22.Controls.Add(Me.txtTarifaAlta_220)
        Me.Panel_22.Controls.Add(Me.txtTarifaAlta_213)
        Me.Panel_22.Controls.Add(Me.txtTarifaAlta_216)
        Me.Panel_22.Controls.Add(Me.txtTarifaAlta_212)
        Me.Panel_22.Controls.Add(Me.txtTarifaAlta_215)
        Me.Panel_22.Controls.Add(Me.txtTarifaAlta_219)
        Me.Panel_22.Controls.Add(Me.txtTarifaAlta_211)
        Me.Panel_22.Controls.Add(Me.txtTarifaAlta_227)
        Me.Panel_22.Controls.Add(Me.txtTarifaAlta_223)
        Me.Panel_22.Controls.Add(Me.txtTarifaAlta_225)
        Me.Panel_22.Controls.Add(Me.txtTarifaAlta_221)
        Me.Panel_22.Controls.Add(Me.txtTarifaAlta_226)
        Me.Panel_22.Controls.Add(Me.txtTarifaAlta_224)
        Me.Panel_22.Controls.Add(Me.txtTarifaAlta_228)
        Me.Panel_22.Controls.Add(Me.txtTarifaAlta_222)
        Me.Panel_22.Controls.Add(Me.txtTarifaAlta_218)
        Me.Panel_22.Controls.Add(Me.txtTarifaAlta_214)
        Me.Panel_22.Controls.Add(Me.Label72)
        Me.Panel_22.Controls.Add(Me.Label73)
        Me.Panel_22.Controls.Add(Me.Label74)
        Me.Panel_22.Controls.Add(Me.Label75)
        Me.Panel_22.Controls.Add(Me.Label76)
        Me.Panel_22.Controls.Add(Me.Label77)
        Me.Panel_22.Controls.Add(Me.Label78)
        Me.Panel_22.Controls.Add(Me.Label79)
        Me.Panel_22.Controls.Add(Me.Label80)
        Me.Panel_22.Controls.Add(Me.Label81)
        Me.Panel_22.Dock = System.Windows.Forms.DockStyle.Top
        Me.Panel_22.Location = New System.Drawing.Point(3, 251)
        Me.Panel_22.Name = "Panel_22"
        Me.Panel_22.Size = New System.Drawing.Size(702, 128)
        Me.Panel_22.TabIndex = 1
        '
        'Label68
        '
        Me.Label68.AutoSize = True
        Me.Label68.BackColor = System.Drawing.Color.SteelBlue
        Me.Label68.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.Label68.Location = New System.Drawing.Point(62, 105)
        Me.Label68.MaximumSize = New System.Drawing.Size(150, 20)
        Me.Label68.MinimumSize = New System.Drawing.Size(150, 20)
        Me.Label68.Name = "Label68"
        Me.Label68.Size = New System.Drawing.Size(150, 20)
        Me.Label68.TabIndex = 289
        Me.Label68.Text = "Energia (€/kWh)"
        Me.Label68.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Label69
        '
        Me.Label69.AutoSize = True
        Me.Label69.BackColor = System.Drawing.Color.SteelBlue
        Me.Label69.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.Label69.Location = New System.Drawing.Point(62, 85)
        Me.Label69.MaximumSize = New System.Drawing.Size(150, 20)
        Me.Label69.MinimumSize = New System.Drawing.Size(150, 20)
        Me.Label69.Name = "Label69"
        Me.Label69.Size = New System.Drawing.Size(150, 20)
        Me.Label69.TabIndex = 288
        Me.Label69.Text = "Potencia (€/KW/año)"
        Me.Label69.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Label70
        '
        Me.Label70.AutoSize = True
        Me.Label70.BackColor = System.Drawing.Color.SteelBlue
        Me.Label70.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.Label70.Location = New System.Drawing.Point(62, 65)
        Me.Label70.MaximumSize = New System.Drawing.Size(150, 20)
        Me.Label70.MinimumSize = New System.Drawing.Size(150, 20)
        Me.Label70.Name = "Label70"
        Me.Label70.Size = New System.Drawing.Size(150, 20)
        Me.Label70.TabIndex = 287
        Me.Label70.Text = "Energia (€/kWh)"
        Me.Label70.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Label71
        '
        Me.Label71.AutoSize = True
        Me.Label71.BackColor = System.Drawing.Color.SteelBlue
        Me.Label71.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.Label71.Location = New System.Drawing.Point(62, 45)
        Me.Label71.MaximumSize = New System.Drawing.Size(150, 20)
        Me.Label71.MinimumSize = New System.Drawing.Size(150, 20)
        Me.Label71.Name = "Label71"
        Me.Label71.Size = New System.Drawing.Size(150, 20)
        Me.Label71.TabIndex = 286
        Me.Label71.Text = "Potencia (€/KW/año)"
        Me.Label71.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'txtTarifaAlta_217
        '
        Me.txtTarifaAlta_217.BackColor = System.Drawing.Color.Azure
        Me.txtTarifaAlta_217.Location = New System.Drawing.Point(297, 85)
        Me.txtTarifaAlta_217.Name = "txtTarifaAlta_217"
        Me.txtTarifaAlta_217.Size = New System.Drawing.Size(75, 20)
        Me.txtTarifaAlta_217.TabIndex = 20
        Me.txtTarifaAlta_217.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'txtTarifaAlta_220
        '
        Me.txtTarifaAlta_220.Location = New System.Drawing.Point(378, 65)
        Me.txtTarifaAlta_220.Name = "txtTarifaAlta_220"
        Me.txtTarifaAlta_220.Size = New System.Drawing.Size(75, 20)
        Me.txtTarifaAlta_220.TabIndex = 18
        Me.txtTarifaAlta_220.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'txtTarifaAlta_213
        '
        Me.txtTarifaAlta_213.BackColor = System.Drawing.Color.Azure
        Me.txtTarifaAlta_213.Location = New System.Drawing.Point(216, 85)
        Me.txtTarifaAlta_213.Name = "txtTarifaAlta_213"
        Me.txtTarifaAlta_213.Size = New System.Drawing.Size(75, 20)
        Me.txtTarifaAlta_213.TabIndex = 19
        Me.txtTarifaAlta_213.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'txtTarifaAlta_216
        '
        Me.txtTarifaAlta_216.Location = New System.Drawing.Point(297, 65)
        Me.txtTarifaAlta_216.Name = "txtTarifaAlta_216"
        Me.txtTarifaAlta_216.Size = New System.Drawing.Size(75, 20)
        Me.txtTarifaAlta_216.TabIndex = 17
        Me.txtTarifaAlta_216.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'txtTarifaAlta_212
        '
        Me.txtTarifaAlta_212.Location = New System.Drawing.Point(216, 65)
        Me.txtTarifaAlta_212.Name = "txtTarifaAlta_212"
        Me.txtTarifaAlta_212.Size = New System.Drawing.Size(75, 20)
        Me.txtTarifaAlta_212.TabIndex = 16
        Me.txtTarifaAlta_212.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'txtTarifaAlta_215
        '
        Me.txtTarifaAlta_215.BackColor = System.Drawing.Color.Azure
        Me.txtTarifaAlta_215.Location = New System.Drawing.Point(297, 45)
        Me.txtTarifaAlta_215.Name = "txtTarifaAlta_215"
        Me.txtTarifaAlta_215.Size = New System.Drawing.Size(75, 20)
        Me.txtTarifaAlta_215.TabIndex = 14
        Me.txtTarifaAlta_215.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'txtTarifaAlta_219
        '
        Me.txtTarifaAlta_219.BackColor = System.Drawing.Color.Azure
        Me.txtTarifaAlta_219.Location = New System.Drawing.Point(378, 45)
        Me.txtTarifaAlta_219.Name = "txtTarifaAlta_219"
        Me.txtTarifaAlta_219.Size = New System.Drawing.Size(75, 20)
        Me.txtTarifaAlta_219.TabIndex = 15
        Me.txtTarifaAlta_219.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'txtTarifaAlta_211
        '
        Me.txtTarifaAlta_211.BackColor = System.Drawing.Color.Azure
        Me.txtTarifaAlta_211.Location = New System.Drawing.Point(216, 45)
        Me.txtTarifaAlta_211.Name = "txtTarifaAlta_211"
        Me.txtTarifaAlta_211.Size = New System.Drawing.Size(75, 20)
        Me.txtTarifaAlta_211.TabIndex = 13
        Me.txtTarifaAlta_211.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'txtTarifaAlta_227
        '
        Me.txtTarifaAlta_227.BackColor = System.Drawing.Color.Azure
        Me.txtTarifaAlta_227.Location = New System.Drawing.Point(621, 85)
        Me.txtTarifaAlta_227.Name = "txtTarifaAlta_227"
        Me.txtTarifaAlta_227.Size = New System.Drawing.Size(75, 20)
        Me.txtTarifaAlta_227.TabIndex = 24
        Me.txtTarifaAlta_227.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'txtTarifaAlta_223
        '
        Me.txtTarifaAlta_223.BackColor = System.Drawing.Color.Azure
        Me.txtTarifaAlta_223.Location = New System.Drawing.Point(459, 85)
        Me.txtTarifaAlta_223.Name = "txtTarifaAlta_223"
        Me.txtTarifaAlta_223.Size = New System.Drawing.Size(75, 20)
        Me.txtTarifaAlta_223.TabIndex = 22
        Me.txtTarifaAlta_223.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'txtTarifaAlta_225
        '
        Me.txtTarifaAlta_225.BackColor = System.Drawing.Color.Azure
        Me.txtTarifaAlta_225.Location = New System.Drawing.Point(540, 85)
        Me.txtTarifaAlta_225.Name = "txtTarifaAlta_225"
        Me.txtTarifaAlta_225.Size = New System.Drawing.Size(75, 20)
        Me.txtTarifaAlta_225.TabIndex = 23
        Me.txtTarifaAlta_225.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'txtTarifaAlta_221
        '
        Me.txtTarifaAlta_221.BackColor = System.Drawing.Color.Azure
        Me.txtTarifaAlta_221.Location = New System.Drawing.Point(378, 85)
        Me.txtTarifaAlta_221.Name = "txtTarifaAlta_221"
        Me.txtTarifaAlta_221.Size = New System.Drawing.Size(75, 20)
        Me.txtTarifaAlta_221.TabIndex = 21
        Me.txtTarifaAlta_221.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'txtTarifaAlta_226
        '
        Me.txtTarifaAlta_226.Location = New System.Drawing.Point(540, 105)
        Me.txtTarifaAlta_226.Name = "txtTarifaAlta_226"
        Me.txtTarifaAlta_226.Size = New System.Drawing.Size(75, 20)
        Me.txtTarifaAlta_226.TabIndex = 29
        Me.txtTarifaAlta_226.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'txtTarifaAlta_224
        '
        Me.txtTarifaAlta_224.Location = New System.Drawing.Point(459, 105)
        Me.txtTarifaAlta_224.Name = "txtTarifaAlta_224"
        Me.txtTarifaAlta_224.Size = New System.Drawing.Size(75, 20)
        Me.txtTarifaAlta_224.TabIndex = 28
        Me.txtTarifaAlta_224.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'txtTarifaAlta_228
        '
        Me.txtTarifaAlta_228.Location = New System.Drawing.Point(621, 105)
        Me.txtTarifaAlta_228.Name = "txtTarifaAlta_228"
        Me.txtTarifaAlta_228.Size = New System.Drawing.Size(75, 20)
        Me.txtTarifaAlta_228.TabIndex = 30
        Me.txtTarifaAlta_228.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'txtTarifaAlta_222
        '
        Me.txtTarifaAlta_222.Location = New System.Drawing.Point(378, 105)
        Me.txtTarifaAlta_222.Name = "txtTarifaAlta_222"
        Me.txtTarifaAlta_222.Size = New System.Drawing.Size(75, 20)
        Me.txtTarifaAlta_222.TabIndex = 27
        Me.txtTarifaAlta_222.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'txtTarifaAlta_218
        '
        Me.txtTarifaAlta_218.Location = New System.Drawing.Point(297, 105)
        Me.txtTarifaAlta_218.Name = "txtTarifaAlta_218"
        Me.txtTarifaAlta_218.Size = New System.Drawing.Size(75, 20)
        Me.txtTarifaAlta_218.TabIndex = 26
        Me.txtTarifaAlta_218.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'txtTarifaAlta_214
        '
        Me.txtTarifaAlta_214.Location = New System.Drawing.Point(216, 105)
        Me.txtTarifaAlta_214.Name = "txtTarifaAlta_214"
        Me.txtTarifaAlta_214.Size = New System.Drawing.Size(75, 20)
        Me.txtTarifaAlta_214.TabIndex = 25
        Me.txtTarifaAlta_214.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Label72
        '
        Me.Label72.AutoSize = True
        Me.Label72.BackColor = System.Drawing.Color.SteelBlue
        Me.Label72.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.Label72.Location = New System.Drawing.Point(621, 25)
        Me.Label72.MaximumSize = New System.Drawing.Size(75, 20)
        Me.Label72.MinimumSize = New System.Drawing.Size(75, 20)
        Me.Label72.Name = "Label72"
        Me.Label72.Size = New System.Drawing.Size(75, 20)
        Me.Label72.TabIndex = 144
        Me.Label72.Text = "Per. 6"
        Me.Label72.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Label73
        '
        Me.Label73.AutoSize = True
        Me.Label73.BackColor = System.Drawing.Color.SteelBlue
        Me.Label73.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.Label73.Location = New System.Drawing.Point(540, 25)
        Me.Label73.MaximumSize = New System.Drawing.Size(75, 20)
        Me.Label73.MinimumSize = New System.Drawing.Size(75, 20)
        Me.Label73.Name = "Label73"
        Me.Label73.Size = New System.Drawing.Size(75, 20)
        Me.Label73.TabIndex = 143
        Me.Label73.Text = "Per. 5"
        Me.Label73.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Label74
        '
        Me.Label74.AutoSize = True
        Me.Label74.BackColor = System.Drawing.Color.SteelBlue
        Me.Label74.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.Label74.Location = New System.Drawing.Point(459, 25)
        Me.Label74.MaximumSize = New System.Drawing.Size(75, 20)
        Me.Label74.MinimumSize = New System.Drawing.Size(75, 20)
        Me.Label74.Name = "Label74"
        Me.Label74.Size = New System.Drawing.Size(75, 20)
        Me.Label74.TabIndex = 142
        Me.Label74.Text = "Per. 4"
        Me.Label74.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Label75
        '
        Me.Label75.AutoSize = True
        Me.Label75.BackColor = System.Drawing.Color.SteelBlue
        Me.Label75.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.Label75.Location = New System.Drawing.Point(378, 25)
        Me.Label75.MaximumSize = New System.Drawing.Size(75, 20)
        Me.Label75.MinimumSize = New System.Drawing.Size(75, 20)
        Me.Label75.Name = "Label75"
        Me.Label75.Size = New System.Drawing.Size(75, 20)
        Me.Label75.TabIndex = 141
        Me.Label75.Text = "Per. 3"
        Me.Label75.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Label76
        '
        Me.Label76.AutoSize = True
        Me.Label76.BackColor = System.Drawing.Color.SteelBlue
        Me.Label76.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.Label76.Location = New System.Drawing.Point(297, 25)
        Me.Label76.MaximumSize = New System.Drawing.Size(75, 20)
        Me.Label76.MinimumSize = New System.Drawing.Size(75, 20)
        Me.Label76.Name = "Label76"
        Me.Label76.Size = New System.Drawing.Size(75, 20)
        Me.Label76.TabIndex = 140
        Me.Label76.Text = "Per. 2"
        Me.Label76.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Label77
        '
        Me.Label77.AutoSize = True
        Me.Label77.BackColor = System.Drawing.Color.SteelBlue
        Me.Label77.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.Label77.Location = New System.Drawing.Point(8, 95)
        Me.Label77.MaximumSize = New System.Drawing.Size(50, 20)
        Me.Label77.MinimumSize = New System.Drawing.Size(50, 20)
        Me.Label77.Name = "Label77"
        Me.Label77.Size = New System.Drawing.Size(50, 20)
        Me.Label77.TabIndex = 137
        Me.Label77.Text = "6.1"
        Me.Label77.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Label78
        '
        Me.Label78.AutoSize = True
        Me.Label78.BackColor = System.Drawing.Color.SteelBlue
        Me.Label78.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.Label78.Location = New System.Drawing.Point(216, 25)
        Me.Label78.MaximumSize = New System.Drawing.Size(75, 20)
        Me.Label78.MinimumSize = New System.Drawing.Size(75, 20)
        Me.Label78.Name = "Label78"
        Me.Label78.Size = New System.Drawing.Size(75, 20)
        Me.Label78.TabIndex = 136
        Me.Label78.Text = "Per. 1"
        Me.Label78.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Label79
        '
        Me.Label79.AutoSize = True
        Me.Label79.BackColor = System.Drawing.Color.SteelBlue
        Me.Label79.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.Label79.Location = New System.Drawing.Point(6, 56)
        Me.Label79.MaximumSize = New System.Drawing.Size(50, 20)
        Me.Label79.MinimumSize = New System.Drawing.Size(50, 20)
        Me.Label79.Name = "Label79"
        Me.Label79.Size = New System.Drawing.Size(50, 20)
        Me.Label79.TabIndex = 135
        Me.Label79.Text = "3.1A"
        Me.Label79.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Label80
        '
        Me.Label80.AutoSize = True
        Me.Label80.BackColor = System.Drawing.Color.SteelBlue
        Me.Label80.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.Label80.Location = New System.Drawing.Point(6, 25)
        Me.Label80.MaximumSize = New System.Drawing.Size(50, 20)
        Me.Label80.MinimumSize = New System.Drawing.Size(50, 20)
        Me.Label80.Name = "Label80"
        Me.Label80.Size = New System.Drawing.Size(50, 20)
        Me.Label80.TabIndex = 132
        Me.Label80.Text = "Tarifas"
        Me.Label80.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Label81
        '
        Me.Label81.AutoSize = True
    End Sub

End Class
