Partial Class frmTarifasAntiguas
    Inherits System.Windows.Forms.Form

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponentPart3()
        '
        'Label81
        '
        Me.Label81.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label81.ForeColor = System.Drawing.Color.Red
        Me.Label81.Location = New System.Drawing.Point(84, 7)
        Me.Label81.Name = "Label81"
        Me.Label81.Size = New System.Drawing.Size(120, 17)
        Me.Label81.TabIndex = 102
        Me.Label81.Text = "ALTA TENSIÓN"
        '
        'Panel_21
        '
        Me.Panel_21.Controls.Add(Me.Label7)
        Me.Panel_21.Controls.Add(Me.Label8)
        Me.Panel_21.Controls.Add(Me.Label9)
        Me.Panel_21.Controls.Add(Me.Label10)
        Me.Panel_21.Controls.Add(Me.txtTarifaBaja_224)
        Me.Panel_21.Controls.Add(Me.txtTarifaBaja_223)
        Me.Panel_21.Controls.Add(Me.txtTarifaBaja_218)
        Me.Panel_21.Controls.Add(Me.txtTarifaBaja_217)
        Me.Panel_21.Controls.Add(Me.txtTarifaBaja_216)
        Me.Panel_21.Controls.Add(Me.txtTarifaBaja_215)
        Me.Panel_21.Controls.Add(Me.Label11)
        Me.Panel_21.Controls.Add(Me.Label12)
        Me.Panel_21.Controls.Add(Me.Label13)
        Me.Panel_21.Controls.Add(Me.Label14)
        Me.Panel_21.Controls.Add(Me.Label15)
        Me.Panel_21.Controls.Add(Me.Label16)
        Me.Panel_21.Controls.Add(Me.Label17)
        Me.Panel_21.Controls.Add(Me.Label18)
        Me.Panel_21.Controls.Add(Me.txtTarifaBaja_227)
        Me.Panel_21.Controls.Add(Me.txtTarifaBaja_225)
        Me.Panel_21.Controls.Add(Me.txtTarifaBaja_220)
        Me.Panel_21.Controls.Add(Me.txtTarifaBaja_219)
        Me.Panel_21.Controls.Add(Me.txtTarifaBaja_222)
        Me.Panel_21.Controls.Add(Me.txtTarifaBaja_221)
        Me.Panel_21.Controls.Add(Me.txtTarifaBaja_214)
        Me.Panel_21.Controls.Add(Me.txtTarifaBaja_213)
        Me.Panel_21.Controls.Add(Me.txtTarifaBaja_228)
        Me.Panel_21.Controls.Add(Me.txtTarifaBaja_226)
        Me.Panel_21.Controls.Add(Me.txtTarifaBaja_212)
        Me.Panel_21.Controls.Add(Me.txtTarifaBaja_211)
        Me.Panel_21.Controls.Add(Me.Label19)
        Me.Panel_21.Controls.Add(Me.Label20)
        Me.Panel_21.Controls.Add(Me.Label21)
        Me.Panel_21.Controls.Add(Me.Label60)
        Me.Panel_21.Controls.Add(Me.Label61)
        Me.Panel_21.Controls.Add(Me.Label62)
        Me.Panel_21.Controls.Add(Me.Label63)
        Me.Panel_21.Controls.Add(Me.Label64)
        Me.Panel_21.Controls.Add(Me.Label65)
        Me.Panel_21.Controls.Add(Me.Label66)
        Me.Panel_21.Controls.Add(Me.Label67)
        Me.Panel_21.Dock = System.Windows.Forms.DockStyle.Top
        Me.Panel_21.Location = New System.Drawing.Point(3, 3)
        Me.Panel_21.Name = "Panel_21"
        Me.Panel_21.Size = New System.Drawing.Size(702, 248)
        Me.Panel_21.TabIndex = 0
        '
        'Label7
        '
        Me.Label7.AutoSize = True
        Me.Label7.BackColor = System.Drawing.Color.SteelBlue
        Me.Label7.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.Label7.Location = New System.Drawing.Point(62, 185)
        Me.Label7.MaximumSize = New System.Drawing.Size(150, 20)
        Me.Label7.MinimumSize = New System.Drawing.Size(150, 20)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(150, 20)
        Me.Label7.TabIndex = 309
        Me.Label7.Text = "Energia (€/kWh)"
        Me.Label7.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Label8
        '
        Me.Label8.AutoSize = True
        Me.Label8.BackColor = System.Drawing.Color.SteelBlue
        Me.Label8.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.Label8.Location = New System.Drawing.Point(62, 165)
        Me.Label8.MaximumSize = New System.Drawing.Size(150, 20)
        Me.Label8.MinimumSize = New System.Drawing.Size(150, 20)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(150, 20)
        Me.Label8.TabIndex = 308
        Me.Label8.Text = "Potencia (€/KW/año)"
        Me.Label8.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Label9
        '
        Me.Label9.AutoSize = True
        Me.Label9.BackColor = System.Drawing.Color.SteelBlue
        Me.Label9.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.Label9.Location = New System.Drawing.Point(62, 145)
        Me.Label9.MaximumSize = New System.Drawing.Size(150, 20)
        Me.Label9.MinimumSize = New System.Drawing.Size(150, 20)
        Me.Label9.Name = "Label9"
        Me.Label9.Size = New System.Drawing.Size(150, 20)
        Me.Label9.TabIndex = 307
        Me.Label9.Text = "Energia (€/kWh)"
        Me.Label9.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Label10
        '
        Me.Label10.AutoSize = True
        Me.Label10.BackColor = System.Drawing.Color.SteelBlue
        Me.Label10.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.Label10.Location = New System.Drawing.Point(62, 125)
        Me.Label10.MaximumSize = New System.Drawing.Size(150, 20)
        Me.Label10.MinimumSize = New System.Drawing.Size(150, 20)
        Me.Label10.Name = "Label10"
        Me.Label10.Size = New System.Drawing.Size(150, 20)
        Me.Label10.TabIndex = 306
        Me.Label10.Text = "Potencia (€/KW/año)"
        Me.Label10.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'txtTarifaBaja_224
        '
        Me.txtTarifaBaja_224.Location = New System.Drawing.Point(297, 185)
        Me.txtTarifaBaja_224.Name = "txtTarifaBaja_224"
        Me.txtTarifaBaja_224.Size = New System.Drawing.Size(75, 20)
        Me.txtTarifaBaja_224.TabIndex = 11
        Me.txtTarifaBaja_224.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'txtTarifaBaja_223
        '
        Me.txtTarifaBaja_223.BackColor = System.Drawing.Color.Azure
        Me.txtTarifaBaja_223.Location = New System.Drawing.Point(297, 165)
        Me.txtTarifaBaja_223.Name = "txtTarifaBaja_223"
        Me.txtTarifaBaja_223.Size = New System.Drawing.Size(75, 20)
        Me.txtTarifaBaja_223.TabIndex = 9
        Me.txtTarifaBaja_223.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'txtTarifaBaja_218
        '
        Me.txtTarifaBaja_218.Location = New System.Drawing.Point(216, 185)
        Me.txtTarifaBaja_218.Name = "txtTarifaBaja_218"
        Me.txtTarifaBaja_218.Size = New System.Drawing.Size(75, 20)
        Me.txtTarifaBaja_218.TabIndex = 10
        Me.txtTarifaBaja_218.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'txtTarifaBaja_217
        '
        Me.txtTarifaBaja_217.BackColor = System.Drawing.Color.Azure
        Me.txtTarifaBaja_217.Location = New System.Drawing.Point(216, 165)
        Me.txtTarifaBaja_217.Name = "txtTarifaBaja_217"
        Me.txtTarifaBaja_217.Size = New System.Drawing.Size(75, 20)
        Me.txtTarifaBaja_217.TabIndex = 8
        Me.txtTarifaBaja_217.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'txtTarifaBaja_216
        '
        Me.txtTarifaBaja_216.Location = New System.Drawing.Point(216, 145)
        Me.txtTarifaBaja_216.Name = "txtTarifaBaja_216"
        Me.txtTarifaBaja_216.Size = New System.Drawing.Size(75, 20)
        Me.txtTarifaBaja_216.TabIndex = 7
        Me.txtTarifaBaja_216.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'txtTarifaBaja_215
        '
        Me.txtTarifaBaja_215.BackColor = System.Drawing.Color.Azure
        Me.txtTarifaBaja_215.Location = New System.Drawing.Point(216, 125)
        Me.txtTarifaBaja_215.Name = "txtTarifaBaja_215"
        Me.txtTarifaBaja_215.Size = New System.Drawing.Size(75, 20)
        Me.txtTarifaBaja_215.TabIndex = 6
        Me.txtTarifaBaja_215.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Label11
        '
        Me.Label11.AutoSize = True
        Me.Label11.BackColor = System.Drawing.Color.SteelBlue
        Me.Label11.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.Label11.Location = New System.Drawing.Point(8, 175)
        Me.Label11.MaximumSize = New System.Drawing.Size(50, 20)
        Me.Label11.MinimumSize = New System.Drawing.Size(50, 20)
        Me.Label11.Name = "Label11"
        Me.Label11.Size = New System.Drawing.Size(50, 20)
        Me.Label11.TabIndex = 305
        Me.Label11.Text = "2.1DHA"
        Me.Label11.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Label12
        '
        Me.Label12.AutoSize = True
        Me.Label12.BackColor = System.Drawing.Color.SteelBlue
        Me.Label12.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.Label12.Location = New System.Drawing.Point(6, 136)
        Me.Label12.MaximumSize = New System.Drawing.Size(50, 20)
        Me.Label12.MinimumSize = New System.Drawing.Size(50, 20)
        Me.Label12.Name = "Label12"
        Me.Label12.Size = New System.Drawing.Size(50, 20)
        Me.Label12.TabIndex = 304
        Me.Label12.Text = "2.1A"
        Me.Label12.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Label13
        '
        Me.Label13.AutoSize = True
        Me.Label13.BackColor = System.Drawing.Color.SteelBlue
        Me.Label13.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.Label13.Location = New System.Drawing.Point(62, 225)
        Me.Label13.MaximumSize = New System.Drawing.Size(150, 20)
        Me.Label13.MinimumSize = New System.Drawing.Size(150, 20)
        Me.Label13.Name = "Label13"
        Me.Label13.Size = New System.Drawing.Size(150, 20)
        Me.Label13.TabIndex = 285
        Me.Label13.Text = "Energia (€/kWh)"
        Me.Label13.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Label14
        '
        Me.Label14.AutoSize = True
        Me.Label14.BackColor = System.Drawing.Color.SteelBlue
        Me.Label14.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.Label14.Location = New System.Drawing.Point(62, 205)
        Me.Label14.MaximumSize = New System.Drawing.Size(150, 20)
        Me.Label14.MinimumSize = New System.Drawing.Size(150, 20)
        Me.Label14.Name = "Label14"
        Me.Label14.Size = New System.Drawing.Size(150, 20)
        Me.Label14.TabIndex = 284
        Me.Label14.Text = "Potencia (€/KW/año)"
        Me.Label14.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Label15
        '
        Me.Label15.AutoSize = True
        Me.Label15.BackColor = System.Drawing.Color.SteelBlue
        Me.Label15.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.Label15.Location = New System.Drawing.Point(62, 105)
        Me.Label15.MaximumSize = New System.Drawing.Size(150, 20)
        Me.Label15.MinimumSize = New System.Drawing.Size(150, 20)
        Me.Label15.Name = "Label15"
        Me.Label15.Size = New System.Drawing.Size(150, 20)
        Me.Label15.TabIndex = 283
        Me.Label15.Text = "Energia (€/kWh)"
        Me.Label15.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Label16
        '
        Me.Label16.AutoSize = True
        Me.Label16.BackColor = System.Drawing.Color.SteelBlue
        Me.Label16.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.Label16.Location = New System.Drawing.Point(62, 85)
        Me.Label16.MaximumSize = New System.Drawing.Size(150, 20)
        Me.Label16.MinimumSize = New System.Drawing.Size(150, 20)
        Me.Label16.Name = "Label16"
        Me.Label16.Size = New System.Drawing.Size(150, 20)
        Me.Label16.TabIndex = 282
        Me.Label16.Text = "Potencia (€/KW/año)"
        Me.Label16.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Label17
        '
        Me.Label17.AutoSize = True
        Me.Label17.BackColor = System.Drawing.Color.SteelBlue
        Me.Label17.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.Label17.Location = New System.Drawing.Point(62, 65)
        Me.Label17.MaximumSize = New System.Drawing.Size(150, 20)
        Me.Label17.MinimumSize = New System.Drawing.Size(150, 20)
        Me.Label17.Name = "Label17"
        Me.Label17.Size = New System.Drawing.Size(150, 20)
        Me.Label17.TabIndex = 281
        Me.Label17.Text = "Energia (€/kWh)"
        Me.Label17.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Label18
        '
        Me.Label18.AutoSize = True
        Me.Label18.BackColor = System.Drawing.Color.SteelBlue
        Me.Label18.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.Label18.Location = New System.Drawing.Point(62, 45)
        Me.Label18.MaximumSize = New System.Drawing.Size(150, 20)
        Me.Label18.MinimumSize = New System.Drawing.Size(150, 20)
        Me.Label18.Name = "Label18"
        Me.Label18.Size = New System.Drawing.Size(150, 20)
        Me.Label18.TabIndex = 280
        Me.Label18.Text = "Potencia (€/KW/año)"
        Me.Label18.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'txtTarifaBaja_227
        '
        Me.txtTarifaBaja_227.BackColor = System.Drawing.Color.Azure
        Me.txtTarifaBaja_227.Location = New System.Drawing.Point(378, 205)
        Me.txtTarifaBaja_227.Name = "txtTarifaBaja_227"
        Me.txtTarifaBaja_227.Size = New System.Drawing.Size(75, 20)
        Me.txtTarifaBaja_227.TabIndex = 14
        Me.txtTarifaBaja_227.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'txtTarifaBaja_225
        '
        Me.txtTarifaBaja_225.BackColor = System.Drawing.Color.Azure
        Me.txtTarifaBaja_225.Location = New System.Drawing.Point(297, 205)
        Me.txtTarifaBaja_225.Name = "txtTarifaBaja_225"
        Me.txtTarifaBaja_225.Size = New System.Drawing.Size(75, 20)
        Me.txtTarifaBaja_225.TabIndex = 13
        Me.txtTarifaBaja_225.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'txtTarifaBaja_220
        '
        Me.txtTarifaBaja_220.Location = New System.Drawing.Point(216, 225)
        Me.txtTarifaBaja_220.Name = "txtTarifaBaja_220"
        Me.txtTarifaBaja_220.Size = New System.Drawing.Size(75, 20)
        Me.txtTarifaBaja_220.TabIndex = 15
        Me.txtTarifaBaja_220.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'txtTarifaBaja_219
        '
        Me.txtTarifaBaja_219.BackColor = System.Drawing.Color.Azure
        Me.txtTarifaBaja_219.Location = New System.Drawing.Point(216, 205)
        Me.txtTarifaBaja_219.Name = "txtTarifaBaja_219"
        Me.txtTarifaBaja_219.Size = New System.Drawing.Size(75, 20)
        Me.txtTarifaBaja_219.TabIndex = 12
        Me.txtTarifaBaja_219.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'txtTarifaBaja_222
        '
        Me.txtTarifaBaja_222.Location = New System.Drawing.Point(297, 105)
        Me.txtTarifaBaja_222.Name = "txtTarifaBaja_222"
        Me.txtTarifaBaja_222.Size = New System.Drawing.Size(75, 20)
        Me.txtTarifaBaja_222.TabIndex = 5
        Me.txtTarifaBaja_222.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'txtTarifaBaja_221
        '
        Me.txtTarifaBaja_221.BackColor = System.Drawing.Color.Azure
        Me.txtTarifaBaja_221.Location = New System.Drawing.Point(297, 85)
        Me.txtTarifaBaja_221.Name = "txtTarifaBaja_221"
        Me.txtTarifaBaja_221.Size = New System.Drawing.Size(75, 20)
        Me.txtTarifaBaja_221.TabIndex = 3
        Me.txtTarifaBaja_221.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'txtTarifaBaja_214
        '
        Me.txtTarifaBaja_214.Location = New System.Drawing.Point(216, 105)
        Me.txtTarifaBaja_214.Name = "txtTarifaBaja_214"
        Me.txtTarifaBaja_214.Size = New System.Drawing.Size(75, 20)
        Me.txtTarifaBaja_214.TabIndex = 4
        Me.txtTarifaBaja_214.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'txtTarifaBaja_213
        '
        Me.txtTarifaBaja_213.BackColor = System.Drawing.Color.Azure
        Me.txtTarifaBaja_213.Location = New System.Drawing.Point(216, 85)
        Me.txtTarifaBaja_213.Name = "txtTarifaBaja_213"
        Me.txtTarifaBaja_213.Size = New System.Drawing.Size(75, 20)
        Me.txtTarifaBaja_213.TabIndex = 2
        Me.txtTarifaBaja_213.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'txtTarifaBaja_228
        '
        Me.txtTarifaBaja_228.Location = New System.Drawing.Point(378, 225)
        Me.txtTarifaBaja_228.Name = "txtTarifaBaja_228"
        Me.txtTarifaBaja_228.Size = New System.Drawing.Size(75, 20)
        Me.txtTarifaBaja_228.TabIndex = 17
        Me.txtTarifaBaja_228.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'txtTarifaBaja_226
        '
        Me.txtTarifaBaja_226.Location = New System.Drawing.Point(297, 225)
        Me.txtTarifaBaja_226.Name = "txtTarifaBaja_226"
        Me.txtTarifaBaja_226.Size = New System.Drawing.Size(75, 20)
        Me.txtTarifaBaja_226.TabIndex = 16
        Me.txtTarifaBaja_226.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'txtTarifaBaja_212
        '
        Me.txtTarifaBaja_212.Location = New System.Drawing.Point(216, 65)
        Me.txtTarifaBaja_212.Name = "txtTarifaBaja_212"
        Me.txtTarifaBaja_212.Size = New System.Drawing.Size(75, 20)
        Me.txtTarifaBaja_212.TabIndex = 1
        Me.txtTarifaBaja_212.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'txtTarifaBaja_211
        '
        Me.txtTarifaBaja_211.BackColor = System.Drawing.Color.Azure
        Me.txtTarifaBaja_211.Location = New System.Drawing.Point(216, 45)
        Me.txtTarifaBaja_211.Name = "txtTarifaBaja_211"
        Me.txtTarifaBaja_211.Size = New System.Drawing.Size(75, 20)
        Me.txtTarifaBaja_211.TabIndex = 0
        Me.txtTarifaBaja_211.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Label19
        '
        Me.Label19.AutoSize = True
        Me.Label19.BackColor = System.Drawing.Color.SteelBlue
        Me.Label19.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.Label19.Location = New System.Drawing.Point(621, 25)
        Me.Label19.MaximumSize = New System.Drawing.Size(75, 20)
        Me.Label19.MinimumSize = New System.Drawing.Size(75, 20)
        Me.Label19.Name = "Label19"
        Me.Label19.Size = New System.Drawing.Size(75, 20)
        Me.Label19.TabIndex = 119
        Me.Label19.Text = "Per. 6"
        Me.Label19.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Label20
        '
        Me.Label20.AutoSize = True
        Me.Label20.BackColor = System.Drawing.Color.SteelBlue
        Me.Label20.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.Label20.Location = New System.Drawing.Point(540, 25)
        Me.Label20.MaximumSize = New System.Drawing.Size(75, 20)
        Me.Label20.MinimumSize = New System.Drawing.Size(75, 20)
        Me.Label20.Name = "Label20"
        Me.Label20.Size = New System.Drawing.Size(75, 20)
        Me.Label20.TabIndex = 118
        Me.Label20.Text = "Per. 5"
        Me.Label20.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Label21
        '
        Me.Label21.AutoSize = True
        Me.Label21.BackColor = System.Drawing.Color.SteelBlue
        Me.Label21.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.Label21.Location = New System.Drawing.Point(459, 25)
        Me.Label21.MaximumSize = New System.Drawing.Size(75, 20)
        Me.Label21.MinimumSize = New System.Drawing.Size(75, 20)
        Me.Label21.Name = "Label21"
        Me.Label21.Size = New System.Drawing.Size(75, 20)
        Me.Label21.TabIndex = 117
        Me.Label21.Text = "Per. 4"
        Me.Label21.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Label60
        '
        Me.Label60.AutoSize = True
        Me.Label60.BackColor = System.Drawing.Color.SteelBlue
        Me.Label60.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.Label60.Location = New System.Drawing.Point(378, 25)
        Me.Label60.MaximumSize = New System.Drawing.Size(75, 20)
        Me.Label60.MinimumSize = New System.Drawing.Size(75, 20)
        Me.Label60.Name = "Label60"
        Me.Label60.Size = New System.Drawing.Size(75, 20)
        Me.Label60.TabIndex = 116
        Me.Label60.Text = "Per. 3"
        Me.Label60.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Label61
        '
        Me.Label61.AutoSize = True
        Me.Label61.BackColor = System.Drawing.Color.SteelBlue
        Me.Label61.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.Label61.Location = New System.Drawing.Point(297, 25)
        Me.Label61.MaximumSize = New System.Drawing.Size(75, 20)
        Me.Label61.MinimumSize = New System.Drawing.Size(75, 20)
        Me.Label61.Name = "Label61"
        Me.Label61.Size = New System.Drawing.Size(75, 20)
        Me.Label61.TabIndex = 115
        Me.Label61.Text = "Per. 2"
        Me.Label61.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Label62
        '
        Me.Label62.AutoSize = True
        Me.Label62.BackColor = System.Drawing.Color.SteelBlue
        Me.Label62.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.Label62.Location = New System.Drawing.Point(8, 215)
        Me.Label62.MaximumSize = New System.Drawing.Size(50, 20)
        Me.Label62.MinimumSize = New System.Drawing.Size(50, 20)
        Me.Label62.Name = "Label62"
        Me.Label62.Size = New System.Drawing.Size(50, 20)
        Me.Label62.TabIndex = 112
        Me.Label62.Text = "3.0A"
        Me.Label62.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Label63
        '
        Me.Label63.AutoSize = True
        Me.Label63.BackColor = System.Drawing.Color.SteelBlue
        Me.Label63.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.Label63.Location = New System.Drawing.Point(8, 95)
        Me.Label63.MaximumSize = New System.Drawing.Size(50, 20)
        Me.Label63.MinimumSize = New System.Drawing.Size(50, 20)
        Me.Label63.Name = "Label63"
        Me.Label63.Size = New System.Drawing.Size(50, 20)
        Me.Label63.TabIndex = 109
        Me.Label63.Text = "2.0DHA"
        Me.Label63.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Label64
        '
        Me.Label64.AutoSize = True
        Me.Label64.BackColor = System.Drawing.Color.SteelBlue
        Me.Label64.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.Label64.Location = New System.Drawing.Point(216, 25)
        Me.Label64.MaximumSize = New System.Drawing.Size(75, 20)
        Me.Label64.MinimumSize = New System.Drawing.Size(75, 20)
        Me.Label64.Name = "Label64"
        Me.Label64.Size = New System.Drawing.Size(75, 20)
        Me.Label64.TabIndex = 108
        Me.Label64.Text = "Per. 1"
        Me.Label64.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Label65
        '
        Me.Label65.AutoSize = True
        Me.Label65.BackColor = System.Drawing.Color.SteelBlue
        Me.Label65.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.Label65.Location = New System.Drawing.Point(6, 56)
        Me.Label65.MaximumSize = New System.Drawing.Size(50, 20)
        Me.Label65.MinimumSize = New System.Drawing.Size(50, 20)
        Me.Label65.Name = "Label65"
        Me.Label65.Size = New System.Drawing.Size(50, 20)
        Me.Label65.TabIndex = 107
        Me.Label65.Text = "2.0A"
        Me.Label65.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Label66
        '
        Me.Label66.AutoSize = True
        Me.Label66.BackColor = System.Drawing.Color.SteelBlue
        Me.Label66.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.Label66.Location = New System.Drawing.Point(6, 25)
        Me.Label66.MaximumSize = New System.Drawing.Size(50, 20)
        Me.Label66.MinimumSize = New System.Drawing.Size(50, 20)
        Me.Label66.Name = "Label66"
        Me.Label66.Size = New System.Drawing.Size(50, 20)
        Me.Label66.TabIndex = 104
        Me.Label66.Text = "Tarifas"
        Me.Label66.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Label67
        '
        Me.Label67.AutoSize = True
        Me.Label67.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label67.ForeColor = System.Drawing.Color.Red
        Me.Label67.Location = New System.Drawing.Point(78, 5)
        Me.Label67.Name = "Label67"
        Me.Label67.Size = New System.Drawing.Size(119, 17)
        Me.Label67.TabIndex = 101
        Me.Label67.Text = "BAJA TENSIÓN"
        '
        'TabPage5
        '
        Me.TabPage5.Controls.Add(Me.txtDatos_3)
        Me.TabPage5.Controls.Add(Me.Label174)
        Me.TabPage5.Controls.Add(Me.Panel_33)
        Me.TabPage5.Controls.Add(Me.Panel_32)
        Me.TabPage5.Controls.Add(Me.Panel_31)
        Me.TabPage5.Controls.Add(Me.GroupBox1)
        Me.TabPage5.Location = New System.Drawing.Point(4, 22)
        Me.TabPage5.Name = "TabPage5"
        Me.TabPage5.Padding = New System.Windows.Forms.Padding(3)
        Me.TabPage5.Size = New System.Drawing.Size(708, 540)
        Me.TabPage5.TabIndex = 2
        Me.TabPage5.Text = "Tar. Total"
        Me.TabPage5.UseVisualStyleBackColor = True
        '
        'txtDatos_3
        '
        Me.txtDatos_3.Location = New System.Drawing.Point(10, 512)
        Me.txtDatos_3.Name = "txtDatos_3"
        Me.txtDatos_3.Size = New System.Drawing.Size(423, 20)
        Me.txtDatos_3.TabIndex = 4
        Me.txtDatos_3.Text = "RD 3801/2008 DE 31 DE DICIEMBRE"
        '
        'Label174
        '
        Me.Label174.AutoSize = True
        Me.Label174.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label174.Location = New System.Drawing.Point(7, 496)
        Me.Label174.Name = "Label174"
        Me.Label174.Size = New System.Drawing.Size(111, 13)
        Me.Label174.TabIndex = 3
        Me.Label174.Text = "OBSERVACIONES"
        '
        'Panel_33
        '
        Me.Panel_33.Controls.Add(Me.Label128)
        Me.Panel_33.Controls.Add(Me.Label129)
        Me.Panel_33.Controls.Add(Me.Label130)
        Me.Panel_33.Controls.Add(Me.Label131)
        Me.Panel_33.Controls.Add(Me.Label132)
        Me.Panel_33.Controls.Add(Me.Label170)
        Me.Panel_33.Controls.Add(Me.Label171)
        Me.Panel_33.Controls.Add(Me.Label172)
        Me.Panel_33.Controls.Add(Me.txtReactiva_314)
        Me.Panel_33.Controls.Add(Me.txtReactiva_312)
        Me.Panel_33.Controls.Add(Me.txtReactiva_313)
        Me.Panel_33.Controls.Add(Me.txtReactiva_311)
        Me.Panel_33.Controls.Add(Me.Label173)
        Me.Panel_33.Location = New System.Drawing.Point(3, 379)
        Me.Panel_33.Name = "Panel_33"
        Me.Panel_33.Size = New System.Drawing.Size(395, 110)
        Me.Panel_33.TabIndex = 2
        '
        'Label128
        '
        Me.Label128.AutoSize = True
        Me.Label128.BackColor = System.Drawing.Color.SteelBlue
        Me.Label128.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.Label128.Location = New System.Drawing.Point(298, 87)
        Me.Label128.MaximumSize = New System.Drawing.Size(75, 20)
        Me.Label128.MinimumSize = New System.Drawing.Size(75, 20)
        Me.Label128.Name = "Label128"
        Me.Label128.Size = New System.Drawing.Size(75, 20)
        Me.Label128.TabIndex = 297
        Me.Label128.Text = "€/kVArh"
        Me.Label128.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Label129
        '
        Me.Label129.AutoSize = True
        Me.Label129.BackColor = System.Drawing.Color.SteelBlue
        Me.Label129.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.Label129.Location = New System.Drawing.Point(298, 67)
        Me.Label129.MaximumSize = New System.Drawing.Size(75, 20)
        Me.Label129.MinimumSize = New System.Drawing.Size(75, 20)
        Me.Label129.Name = "Label129"
        Me.Label129.Size = New System.Drawing.Size(75, 20)
        Me.Label129.TabIndex = 296
        Me.Label129.Text = "€/kVArh"
        Me.Label129.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Label130
        '
        Me.Label130.AutoSize = True
        Me.Label130.BackColor = System.Drawing.Color.SteelBlue
        Me.Label130.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.Label130.Location = New System.Drawing.Point(298, 47)
        Me.Label130.MaximumSize = New System.Drawing.Size(75, 20)
        Me.Label130.MinimumSize = New System.Drawing.Size(75, 20)
        Me.Label130.Name = "Label130"
        Me.Label130.Size = New System.Drawing.Size(75, 20)
        Me.Label130.TabIndex = 295
        Me.Label130.Text = "€/kVArh"
        Me.Label130.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Label131
        '
        Me.Label131.AutoSize = True
        Me.Label131.BackColor = System.Drawing.Color.SteelBlue
        Me.Label131.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.Label131.Location = New System.Drawing.Point(298, 27)
        Me.Label131.MaximumSize = New System.Drawing.Size(75, 20)
        Me.Label131.MinimumSize = New System.Drawing.Size(75, 20)
        Me.Label131.Name = "Label131"
        Me.Label131.Size = New System.Drawing.Size(75, 20)
        Me.Label131.TabIndex = 294
        Me.Label131.Text = "€/kVArh"
        Me.Label131.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Label132
        '
        Me.Label132.BackColor = System.Drawing.Color.SteelBlue
        Me.Label132.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.Label132.Location = New System.Drawing.Point(33, 87)
        Me.Label132.MaximumSize = New System.Drawing.Size(180, 20)
        Me.Label132.MinimumSize = New System.Drawing.Size(170, 17)
        Me.Label132.Name = "Label132"
        Me.Label132.Size = New System.Drawing.Size(180, 20)
        Me.Label132.TabIndex = 293
        Me.Label132.Text = "Cos Ø < 0.80"
        Me.Label132.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Label170
        '
        Me.Label170.BackColor = System.Drawing.Color.SteelBlue
        Me.Label170.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.Label170.Location = New System.Drawing.Point(33, 67)
        Me.Label170.MaximumSize = New System.Drawing.Size(180, 20)
        Me.Label170.MinimumSize = New System.Drawing.Size(170, 17)
        Me.Label170.Name = "Label170"
        Me.Label170.Size = New System.Drawing.Size(180, 20)
        Me.Label170.TabIndex = 292
        Me.Label170.Text = "Cos Ø < 0.85 y hasta Cos Ø =0.80"
        Me.Label170.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Label171
        '
        Me.Label171.BackColor = System.Drawing.Color.SteelBlue
        Me.Label171.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.Label171.Location = New System.Drawing.Point(33, 47)
        Me.Label171.MaximumSize = New System.Drawing.Size(180, 20)
        Me.Label171.MinimumSize = New System.Drawing.Size(170, 17)
        Me.Label171.Name = "Label171"
        Me.Label171.Size = New System.Drawing.Size(180, 20)
        Me.Label171.TabIndex = 291
        Me.Label171.Text = "Cos Ø < 0.90 y hasta Cos Ø =0.85"
        Me.Label171.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Label172
        '
        Me.Label172.BackColor = System.Drawing.Color.SteelBlue
        Me.Label172.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.Label172.Location = New System.Drawing.Point(33, 27)
        Me.Label172.MaximumSize = New System.Drawing.Size(180, 20)
        Me.Label172.MinimumSize = New System.Drawing.Size(170, 17)
        Me.Label172.Name = "Label172"
        Me.Label172.Size = New System.Drawing.Size(180, 20)
        Me.Label172.TabIndex = 290
        Me.Label172.Text = "Cos Ø < 0.95 y hasta Cos Ø =0.90"
        Me.Label172.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'txtReactiva_314
        '
        Me.txtReactiva_314.Location = New System.Drawing.Point(217, 87)
        Me.txtReactiva_314.Name = "txtReactiva_314"
        Me.txtReactiva_314.Size = New System.Drawing.Size(75, 20)
        Me.txtReactiva_314.TabIndex = 34
        Me.txtReactiva_314.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'txtReactiva_312
        '
        Me.txtReactiva_312.Location = New System.Drawing.Point(217, 47)
        Me.txtReactiva_312.Name = "txtReactiva_312"
        Me.txtReactiva_312.Size = New System.Drawing.Size(75, 20)
        Me.txtReactiva_312.TabIndex = 32
        Me.txtReactiva_312.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'txtReactiva_313
        '
        Me.txtReactiva_313.Location = New System.Drawing.Point(217, 67)
        Me.txtReactiva_313.Name = "txtReactiva_313"
        Me.txtReactiva_313.Size = New System.Drawing.Size(75, 20)
        Me.txtReactiva_313.TabIndex = 33
        Me.txtReactiva_313.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'txtReactiva_311
        '
        Me.txtReactiva_311.Location = New System.Drawing.Point(217, 27)
        Me.txtReactiva_311.Name = "txtReactiva_311"
        Me.txtReactiva_311.Size = New System.Drawing.Size(75, 20)
        Me.txtReactiva_311.TabIndex = 31
        Me.txtReactiva_311.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Label173
        '
        Me.Label173.AutoSize = True
        Me.Label173.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label173.ForeColor = System.Drawing.Color.Red
        Me.Label173.Location = New System.Drawing.Point(84, 4)
        Me.Label173.Name = "Label173"
        Me.Label173.Size = New System.Drawing.Size(83, 17)
        Me.Label173.TabIndex = 103
        Me.Label173.Text = "REACTIVA"
        '
        'Panel_32
        '
        Me.Panel_32.Controls.Add(Me.Label114)
        Me.Panel_32.Controls.Add(Me.Label115)
        Me.Panel_32.Controls.Add(Me.Label116)
        Me.Panel_32.Controls.Add(Me.Label117)
        Me.Panel_32.Controls.Add(Me.txtTarifaAlta_317)
        Me.Panel_32.Controls.Add(Me.txtTarifaAlta_320)
        Me.Panel_32.Controls.Add(Me.txtTarifaAlta_313)
        Me.Panel_32.Controls.Add(Me.txtTarifaAlta_316)
        Me.Panel_32.Controls.Add(Me.txtTarifaAlta_312)
        Me.Panel_32.Controls.Add(Me.txtTarifaAlta_315)
        Me.Panel_32.Controls.Add(Me.txtTarifaAlta_319)
        Me.Panel_32.Controls.Add(Me.txtTarifaAlta_311)
        Me.Panel_32.Controls.Add(Me.txtTarifaAlta_327)
        Me.Panel_32.Controls.Add(Me.txtTarifaAlta_323)
        Me.Panel_32.Controls.Add(Me.txtTarifaAlta_325)
        Me.Panel_32.Controls.Add(Me.txtTarifaAlta_321)
        Me.Panel_32.Controls.Add(Me.txtTarifaAlta_326)
        Me.Panel_32.Controls.Add(Me.txtTarifaAlta_324)
        Me.Panel_32.Controls.Add(Me.txtTarifaAlta_328)
        Me.Panel_32.Controls.Add(Me.txtTarifaAlta_322)
        Me.Panel_32.Controls.Add(Me.txtTarifaAlta_318)
        Me.Panel_32.Controls.Add(Me.txtTarifaAlta_314)
        Me.Panel_32.Controls.Add(Me.Label118)
        Me.Panel_32.Controls.Add(Me.Label119)
        Me.Panel_32.Controls.Add(Me.Label120)
        Me.Panel_32.Controls.Add(Me.Label121)
        Me.Panel_32.Controls.Add(Me.Label122)
        Me.Panel_32.Controls.Add(Me.Label123)
        Me.Panel_32.Controls.Add(Me.Label124)
        Me.Panel_32.Controls.Add(Me.Label125)
        Me.Panel_32.Controls.Add(Me.Label126)
        Me.Panel_32.Controls.Add(Me.Label127)
        Me.Panel_32.Dock = System.Windows.Forms.DockStyle.Top
        Me.Panel_32.Location = New System.Drawing.Point(3, 251)
        Me.Panel_32.Name = "Panel_32"
        Me.Panel_32.Size = New System.Drawing.Size(702, 128)
        Me.Panel_32.TabIndex = 1
        '
        'Label114
        '
        Me.Label114.AutoSize = True
        Me.Label114.BackColor = System.Drawing.Color.SteelBlue
        Me.Label114.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.Label114.Location = New System.Drawing.Point(62, 105)
        Me.Label114.MaximumSize = New System.Drawing.Size(150, 20)
        Me.Label114.MinimumSize = New System.Drawing.Size(150, 20)
        Me.Label114.Name = "Label114"
        Me.Label114.Size = New System.Drawing.Size(150, 20)
        Me.Label114.TabIndex = 289
        Me.Label114.Text = "Energia (€/kWh)"
        Me.Label114.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Label115
        '
        Me.Label115.AutoSize = True
        Me.Label115.BackColor = System.Drawing.Color.SteelBlue
        Me.Label115.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.Label115.Location = New System.Drawing.Point(62, 85)
        Me.Label115.MaximumSize = New System.Drawing.Size(150, 20)
        Me.Label115.MinimumSize = New System.Drawing.Size(150, 20)
        Me.Label115.Name = "Label115"
        Me.Label115.Size = New System.Drawing.Size(150, 20)
        Me.Label115.TabIndex = 288
        Me.Label115.Text = "Potencia (€/KW/año)"
        Me.Label115.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Label116
        '
        Me.Label116.AutoSize = True
        Me.Label116.BackColor = System.Drawing.Color.SteelBlue
        Me.Label116.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.Label116.Location = New System.Drawing.Point(62, 65)
        Me.Label116.MaximumSize = New System.Drawing.Size(150, 20)
        Me.Label116.MinimumSize = New System.Drawing.Size(150, 20)
        Me.Label116.Name = "Label116"
        Me.Label116.Size = New System.Drawing.Size(150, 20)
        Me.Label116.TabIndex = 287
        Me.Label116.Text = "Energia (€/kWh)"
        Me.Label116.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Label117
        '
        Me.Label117.AutoSize = True
        Me.Label117.BackColor = System.Drawing.Color.SteelBlue
        Me.Label117.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.Label117.Location = New System.Drawing.Point(62, 45)
        Me.Label117.MaximumSize = New System.Drawing.Size(150, 20)
        Me.Label117.MinimumSize = New System.Drawing.Size(150, 20)
        Me.Label117.Name = "Label117"
        Me.Label117.Size = New System.Drawing.Size(150, 20)
        Me.Label117.TabIndex = 286
        Me.Label117.Text = "Potencia (€/KW/año)"
        Me.Label117.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'txtTarifaAlta_317
        '
        Me.txtTarifaAlta_317.BackColor = System.Drawing.Color.Azure
        Me.txtTarifaAlta_317.Location = New System.Drawing.Point(297, 85)
        Me.txtTarifaAlta_317.Name = "txtTarifaAlta_317"
        Me.txtTarifaAlta_317.Size = New System.Drawing.Size(75, 20)
        Me.txtTarifaAlta_317.TabIndex = 20
        Me.txtTarifaAlta_317.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'txtTarifaAlta_320
        '
        Me.txtTarifaAlta_320.Location = New System.Drawing.Point(378, 65)
        Me.txtTarifaAlta_320.Name = "txtTarifaAlta_320"
        Me.txtTarifaAlta_320.Size = New System.Drawing.Size(75, 20)
        Me.txtTarifaAlta_320.TabIndex = 18
        Me.txtTarifaAlta_320.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'txtTarifaAlta_313
        '
        Me.txtTarifaAlta_313.BackColor = System.Drawing.Color.Azure
        Me.txtTarifaAlta_313.Location = New System.Drawing.Point(216, 85)
        Me.txtTarifaAlta_313.Name = "txtTarifaAlta_313"
        Me.txtTarifaAlta_313.Size = New System.Drawing.Size(75, 20)
        Me.txtTarifaAlta_313.TabIndex = 19
        Me.txtTarifaAlta_313.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'txtTarifaAlta_316
        '
        Me.txtTarifaAlta_316.Location = New System.Drawing.Point(297, 65)
        Me.txtTarifaAlta_316.Name = "txtTarifaAlta_316"
        Me.txtTarifaAlta_316.Size = New System.Drawing.Size(75, 20)
        Me.txtTarifaAlta_316.TabIndex = 17
        Me.txtTarifaAlta_316.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'txtTarifaAlta_312
        '
        Me.txtTarifaAlta_312.Location = New System.Drawing.Point(216, 65)
        Me.txtTarifaAlta_312.Name = "txtTarifaAlta_312"
        Me.txtTarifaAlta_312.Size = New System.Drawing.Size(75, 20)
        Me.txtTarifaAlta_312.TabIndex = 16
        Me.txtTarifaAlta_312.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'txtTarifaAlta_315
        '
        Me.txtTarifaAlta_315.BackColor = System.Drawing.Color.Azure
        Me.txtTarifaAlta_315.Location = New System.Drawing.Point(297, 45)
        Me.txtTarifaAlta_315.Name = "txtTarifaAlta_315"
        Me.txtTarifaAlta_315.Size = New System.Drawing.Size(75, 20)
        Me.txtTarifaAlta_315.TabIndex = 14
        Me.txtTarifaAlta_315.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'txtTarifaAlta_319
        '
        Me.txtTarifaAlta_319.BackColor = System.Drawing.Color.Azure
        Me.txtTarifaAlta_319.Location = New System.Drawing.Point(378, 45)
        Me.txtTarifaAlta_319.Name = "txtTarifaAlta_319"
        Me.txtTarifaAlta_319.Size = New System.Drawing.Size(75, 20)
        Me.txtTarifaAlta_319.TabIndex = 15
        Me.txtTarifaAlta_319.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'txtTarifaAlta_311
        '
        Me.txtTarifaAlta_311.BackColor = System.Drawing.Color.Azure
        Me.txtTarifaAlta_311.Location = New System.Drawing.Point(216, 45)
        Me.txtTarifaAlta_311.Name = "txtTarifaAlta_311"
        Me.txtTarifaAlta_311.Size = New System.Drawing.Size(75, 20)
        Me.txtTarifaAlta_311.TabIndex = 13
        Me.txtTarifaAlta_311.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'txtTarifaAlta_327
        '
        Me.txtTarifaAlta_327.BackColor = System.Drawing.Color.Azure
        Me.txtTarifaAlta_327.Location = New System.Drawing.Point(621, 85)
        Me.txtTarifaAlta_327.Name = "txtTarifaAlta_327"
        Me.txtTarifaAlta_327.Size = New System.Drawing.Size(75, 20)
        Me.txtTarifaAlta_327.TabIndex = 24
        Me.txtTarifaAlta_327.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'txtTarifaAlta_323
        '
        Me.txtTarifaAlta_323.BackColor = System.Drawing.Color.Azure
        Me.txtTarifaAlta_323.Location = New System.Drawing.Point(459, 85)
        Me.txtTarifaAlta_323.Name = "txtTarifaAlta_323"
        Me.txtTarifaAlta_323.Size = New System.Drawing.Size(75, 20)
        Me.txtTarifaAlta_323.TabIndex = 22
        Me.txtTarifaAlta_323.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'txtTarifaAlta_325
        '
        Me.txtTarifaAlta_325.BackColor = System.Drawing.Color.Azure
        Me.txtTarifaAlta_325.Location = New System.Drawing.Point(540, 85)
        Me.txtTarifaAlta_325.Name = "txtTarifaAlta_325"
        Me.txtTarifaAlta_325.Size = New System.Drawing.Size(75, 20)
        Me.txtTarifaAlta_325.TabIndex = 23
        Me.txtTarifaAlta_325.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'txtTarifaAlta_321
        '
        Me.txtTarifaAlta_321.BackColor = System.Drawing.Color.Azure
        Me.txtTarifaAlta_321.Location = New System.Drawing.Point(378, 85)
        Me.txtTarifaAlta_321.Name = "txtTarifaAlta_321"
        Me.txtTarifaAlta_321.Size = New System.Drawing.Size(75, 20)
        Me.txtTarifaAlta_321.TabIndex = 21
        Me.txtTarifaAlta_321.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'txtTarifaAlta_326
        '
        Me.txtTarifaAlta_326.Location = New System.Drawing.Point(540, 105)
        Me.txtTarifaAlta_326.Name = "txtTarifaAlta_326"
        Me.txtTarifaAlta_326.Size = New System.Drawing.Size(75, 20)
        Me.txtTarifaAlta_326.TabIndex = 29
        Me.txtTarifaAlta_326.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'txtTarifaAlta_324
        '
        Me.txtTarifaAlta_324.Location = New System.Drawing.Point(459, 105)
        Me.txtTarifaAlta_324.Name = "txtTarifaAlta_324"
        Me.txtTarifaAlta_324.Size = New System.Drawing.Size(75, 20)
        Me.txtTarifaAlta_324.TabIndex = 28
        Me.txtTarifaAlta_324.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'txtTarifaAlta_328
        '
        Me.txtTarifaAlta_328.Location = New System.Drawing.Point(621, 105)
        Me.txtTarifaAlta_328.Name = "txtTarifaAlta_328"
        Me.txtTarifaAlta_328.Size = New System.Drawing.Size(75, 20)
        Me.txtTarifaAlta_328.TabIndex = 30
        Me.txtTarifaAlta_328.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'txtTarifaAlta_322
        '
        Me.txtTarifaAlta_322.Location = New System.Drawing.Point(378, 105)
        Me.txtTarifaAlta_322.Name = "txtTarifaAlta_322"
        Me.txtTarifaAlta_322.Size = New System.Drawing.Size(75, 20)
        Me.txtTarifaAlta_322.TabIndex = 27
        Me.txtTarifaAlta_322.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'txtTarifaAlta_318
        '
        Me.txtTarifaAlta_318.Location = New System.Drawing.Point(297, 105)
        Me.txtTarifaAlta_318.Name = "txtTarifaAlta_318"
        Me.txtTarifaAlta_318.Size = New System.Drawing.Size(75, 20)
        Me.txtTarifaAlta_318.TabIndex = 26
        Me.txtTarifaAlta_318.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'txtTarifaAlta_314
        '
        Me.txtTarifaAlta_314.Location = New System.Drawing.Point(216, 105)
        Me.txtTarifaAlta_314.Name = "txtTarifaAlta_314"
        Me.txtTarifaAlta_314.Size = New System.Drawing.Size(75, 20)
        Me.txtTarifaAlta_314.TabIndex = 25
        Me.txtTarifaAlta_314.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Label118
        '
        Me.Label118.AutoSize = True
        Me.Label118.BackColor = System.Drawing.Color.SteelBlue
        Me.Label118.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.Label118.Location = New System.Drawing.Point(621, 25)
        Me.Label118.MaximumSize = New System.Drawing.Size(75, 20)
        Me.Label118.MinimumSize = New System.Drawing.Size(75, 20)
        Me.Label118.Name = "Label118"
        Me.Label118.Size = New System.Drawing.Size(75, 20)
        Me.Label118.TabIndex = 144
        Me.Label118.Text = "Per. 6"
        Me.Label118.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Label119
        '
        Me.Label119.AutoSize = True
        Me.Label119.BackColor = System.Drawing.Color.SteelBlue
        Me.Label119.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.Label119.Location = New System.Drawing.Point(540, 25)
        Me.Label119.MaximumSize = New System.Drawing.Size(75, 20)
        Me.Label119.MinimumSize = New System.Drawing.Size(75, 20)
        Me.Label119.Name = "Label119"
        Me.Label119.Size = New System.Drawing.Size(75, 20)
        Me.Label119.TabIndex = 143
        Me.Label119.Text = "Per. 5"
        Me.Label119.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Label120
        '
        Me.Label120.AutoSize = True
        Me.Label120.BackColor = System.Drawing.Color.SteelBlue
        Me.Label120.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.Label120.Location = New System.Drawing.Point(459, 25)
        Me.Label120.MaximumSize = New System.Drawing.Size(75, 20)
        Me.Label120.MinimumSize = New System.Drawing.Size(75, 20)
        Me.Label120.Name = "Label120"
    End Sub
End Class
