Partial Class frmTarifasAntiguas
    Inherits System.Windows.Forms.Form

    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponentPart4()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmTarifasAntiguas))
        Label120.Size = New System.Drawing.Size(75, 20)
        Label120.TabIndex = 142
        Label120.Text = "Per. 4"
        Label120.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Label121.AutoSize = True
        Label121.BackColor = System.Drawing.Color.SteelBlue
        Label121.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Label121.Location = New System.Drawing.Point(378, 25)
        Label121.MaximumSize = New System.Drawing.Size(75, 20)
        Label121.MinimumSize = New System.Drawing.Size(75, 20)
        Label121.Name = "Label121"
        Label121.Size = New System.Drawing.Size(75, 20)
        Label121.TabIndex = 141
        Label121.Text = "Per. 3"
        Label121.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Label122.AutoSize = True
        Label122.BackColor = System.Drawing.Color.SteelBlue
        Label122.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Label122.Location = New System.Drawing.Point(297, 25)
        Label122.MaximumSize = New System.Drawing.Size(75, 20)
        Label122.MinimumSize = New System.Drawing.Size(75, 20)
        Label122.Name = "Label122"
        Label122.Size = New System.Drawing.Size(75, 20)
        Label122.TabIndex = 140
        Label122.Text = "Per. 2"
        Label122.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Label123.AutoSize = True
        Label123.BackColor = System.Drawing.Color.SteelBlue
        Label123.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Label123.Location = New System.Drawing.Point(8, 95)
        Label123.MaximumSize = New System.Drawing.Size(50, 20)
        Label123.MinimumSize = New System.Drawing.Size(50, 20)
        Label123.Name = "Label123"
        Label123.Size = New System.Drawing.Size(50, 20)
        Label123.TabIndex = 137
        Label123.Text = "6.1"
        Label123.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Label124.AutoSize = True
        Label124.BackColor = System.Drawing.Color.SteelBlue
        Label124.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Label124.Location = New System.Drawing.Point(216, 25)
        Label124.MaximumSize = New System.Drawing.Size(75, 20)
        Label124.MinimumSize = New System.Drawing.Size(75, 20)
        Label124.Name = "Label124"
        Label124.Size = New System.Drawing.Size(75, 20)
        Label124.TabIndex = 136
        Label124.Text = "Per. 1"
        Label124.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Label125.AutoSize = True
        Label125.BackColor = System.Drawing.Color.SteelBlue
        Label125.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Label125.Location = New System.Drawing.Point(6, 56)
        Label125.MaximumSize = New System.Drawing.Size(50, 20)
        Label125.MinimumSize = New System.Drawing.Size(50, 20)
        Label125.Name = "Label125"
        Label125.Size = New System.Drawing.Size(50, 20)
        Label125.TabIndex = 135
        Label125.Text = "3.1A"
        Label125.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Label126.AutoSize = True
        Label126.BackColor = System.Drawing.Color.SteelBlue
        Label126.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Label126.Location = New System.Drawing.Point(6, 25)
        Label126.MaximumSize = New System.Drawing.Size(50, 20)
        Label126.MinimumSize = New System.Drawing.Size(50, 20)
        Label126.Name = "Label126"
        Label126.Size = New System.Drawing.Size(50, 20)
        Label126.TabIndex = 132
        Label126.Text = "Tarifas"
        Label126.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Label127.AutoSize = True
        Label127.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Label127.ForeColor = System.Drawing.Color.Red
        Label127.Location = New System.Drawing.Point(84, 7)
        Label127.Name = "Label127"
        Label127.Size = New System.Drawing.Size(120, 17)
        Label127.TabIndex = 102
        Label127.Text = "ALTA TENSIÓN"
        Panel_31.Controls.Add(Me.Label25)
        Panel_31.Controls.Add(Me.Label92)
        Panel_31.Controls.Add(Me.Label93)
        Panel_31.Controls.Add(Me.Label94)
        Panel_31.Controls.Add(Me.txtTarifaBaja_324)
        Panel_31.Controls.Add(Me.txtTarifaBaja_323)
        Panel_31.Controls.Add(Me.txtTarifaBaja_318)
        Panel_31.Controls.Add(Me.txtTarifaBaja_317)
        Panel_31.Controls.Add(Me.txtTarifaBaja_316)
        Panel_31.Controls.Add(Me.txtTarifaBaja_315)
        Panel_31.Controls.Add(Me.Label95)
        Panel_31.Controls.Add(Me.Label96)
        Panel_31.Controls.Add(Me.Label97)
        Panel_31.Controls.Add(Me.Label98)
        Panel_31.Controls.Add(Me.Label99)
        Panel_31.Controls.Add(Me.Label100)
        Panel_31.Controls.Add(Me.Label101)
        Panel_31.Controls.Add(Me.Label102)
        Panel_31.Controls.Add(Me.txtTarifaBaja_327)
        Panel_31.Controls.Add(Me.txtTarifaBaja_325)
        Panel_31.Controls.Add(Me.txtTarifaBaja_320)
        Panel_31.Controls.Add(Me.txtTarifaBaja_319)
        Panel_31.Controls.Add(Me.txtTarifaBaja_322)
        Panel_31.Controls.Add(Me.txtTarifaBaja_321)
        Panel_31.Controls.Add(Me.txtTarifaBaja_314)
        Panel_31.Controls.Add(Me.txtTarifaBaja_313)
        Panel_31.Controls.Add(Me.txtTarifaBaja_328)
        Panel_31.Controls.Add(Me.txtTarifaBaja_326)
        Panel_31.Controls.Add(Me.txtTarifaBaja_312)
        Panel_31.Controls.Add(Me.txtTarifaBaja_311)
        Panel_31.Controls.Add(Me.Label103)
        Panel_31.Controls.Add(Me.Label104)
        Panel_31.Controls.Add(Me.Label105)
        Panel_31.Controls.Add(Me.Label106)
        Panel_31.Controls.Add(Me.Label107)
        Panel_31.Controls.Add(Me.Label108)
        Panel_31.Controls.Add(Me.Label109)
        Panel_31.Controls.Add(Me.Label110)
        Panel_31.Controls.Add(Me.Label111)
        Panel_31.Controls.Add(Me.Label112)
        Panel_31.Controls.Add(Me.Label113)
        Panel_31.Dock = System.Windows.Forms.DockStyle.Top
        Panel_31.Location = New System.Drawing.Point(3, 3)
        Panel_31.Name = "Panel_31"
        Panel_31.Size = New System.Drawing.Size(702, 248)
        Panel_31.TabIndex = 0
        Label25.AutoSize = True
        Label25.BackColor = System.Drawing.Color.SteelBlue
        Label25.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Label25.Location = New System.Drawing.Point(62, 185)
        Label25.MaximumSize = New System.Drawing.Size(150, 20)
        Label25.MinimumSize = New System.Drawing.Size(150, 20)
        Label25.Name = "Label25"
        Label25.Size = New System.Drawing.Size(150, 20)
        Label25.TabIndex = 309
        Label25.Text = "Energia (€/kWh)"
        Label25.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Label92.AutoSize = True
        Label92.BackColor = System.Drawing.Color.SteelBlue
        Label92.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Label92.Location = New System.Drawing.Point(62, 165)
        Label92.MaximumSize = New System.Drawing.Size(150, 20)
        Label92.MinimumSize = New System.Drawing.Size(150, 20)
        Label92.Name = "Label92"
        Label92.Size = New System.Drawing.Size(150, 20)
        Label92.TabIndex = 308
        Label92.Text = "Potencia (€/KW/año)"
        Label92.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Label93.AutoSize = True
        Label93.BackColor = System.Drawing.Color.SteelBlue
        Label93.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Label93.Location = New System.Drawing.Point(62, 145)
        Label93.MaximumSize = New System.Drawing.Size(150, 20)
        Label93.MinimumSize = New System.Drawing.Size(150, 20)
        Label93.Name = "Label93"
        Label93.Size = New System.Drawing.Size(150, 20)
        Label93.TabIndex = 307
        Label93.Text = "Energia (€/kWh)"
        Label93.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Label94.AutoSize = True
        Label94.BackColor = System.Drawing.Color.SteelBlue
        Label94.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Label94.Location = New System.Drawing.Point(62, 125)
        Label94.MaximumSize = New System.Drawing.Size(150, 20)
        Label94.MinimumSize = New System.Drawing.Size(150, 20)
        Label94.Name = "Label94"
        Label94.Size = New System.Drawing.Size(150, 20)
        Label94.TabIndex = 306
        Label94.Text = "Potencia (€/KW/año)"
        Label94.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        txtTarifaBaja_324.Location = New System.Drawing.Point(297, 185)
        txtTarifaBaja_324.Name = "txtTarifaBaja_324"
        txtTarifaBaja_324.Size = New System.Drawing.Size(75, 20)
        txtTarifaBaja_324.TabIndex = 11
        txtTarifaBaja_324.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        txtTarifaBaja_323.BackColor = System.Drawing.Color.Azure
        txtTarifaBaja_323.Location = New System.Drawing.Point(297, 165)
        txtTarifaBaja_323.Name = "txtTarifaBaja_323"
        txtTarifaBaja_323.Size = New System.Drawing.Size(75, 20)
        txtTarifaBaja_323.TabIndex = 9
        txtTarifaBaja_323.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        txtTarifaBaja_318.Location = New System.Drawing.Point(216, 185)
        txtTarifaBaja_318.Name = "txtTarifaBaja_318"
        txtTarifaBaja_318.Size = New System.Drawing.Size(75, 20)
        txtTarifaBaja_318.TabIndex = 10
        txtTarifaBaja_318.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        txtTarifaBaja_317.BackColor = System.Drawing.Color.Azure
        txtTarifaBaja_317.Location = New System.Drawing.Point(216, 165)
        txtTarifaBaja_317.Name = "txtTarifaBaja_317"
        txtTarifaBaja_317.Size = New System.Drawing.Size(75, 20)
        txtTarifaBaja_317.TabIndex = 8
        txtTarifaBaja_317.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        txtTarifaBaja_316.Location = New System.Drawing.Point(216, 145)
        txtTarifaBaja_316.Name = "txtTarifaBaja_316"
        txtTarifaBaja_316.Size = New System.Drawing.Size(75, 20)
        txtTarifaBaja_316.TabIndex = 7
        txtTarifaBaja_316.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        txtTarifaBaja_315.BackColor = System.Drawing.Color.Azure
        txtTarifaBaja_315.Location = New System.Drawing.Point(216, 125)
        txtTarifaBaja_315.Name = "txtTarifaBaja_315"
        txtTarifaBaja_315.Size = New System.Drawing.Size(75, 20)
        txtTarifaBaja_315.TabIndex = 6
        txtTarifaBaja_315.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Label95.AutoSize = True
        Label95.BackColor = System.Drawing.Color.SteelBlue
        Label95.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Label95.Location = New System.Drawing.Point(8, 175)
        Label95.MaximumSize = New System.Drawing.Size(50, 20)
        Label95.MinimumSize = New System.Drawing.Size(50, 20)
        Label95.Name = "Label95"
        Label95.Size = New System.Drawing.Size(50, 20)
        Label95.TabIndex = 305
        Label95.Text = "2.1DHA"
        Label95.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Label96.AutoSize = True
        Label96.BackColor = System.Drawing.Color.SteelBlue
        Label96.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Label96.Location = New System.Drawing.Point(6, 136)
        Label96.MaximumSize = New System.Drawing.Size(50, 20)
        Label96.MinimumSize = New System.Drawing.Size(50, 20)
        Label96.Name = "Label96"
        Label96.Size = New System.Drawing.Size(50, 20)
        Label96.TabIndex = 304
        Label96.Text = "2.1A"
        Label96.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Label97.AutoSize = True
        Label97.BackColor = System.Drawing.Color.SteelBlue
        Label97.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Label97.Location = New System.Drawing.Point(62, 225)
        Label97.MaximumSize = New System.Drawing.Size(150, 20)
        Label97.MinimumSize = New System.Drawing.Size(150, 20)
        Label97.Name = "Label97"
        Label97.Size = New System.Drawing.Size(150, 20)
        Label97.TabIndex = 285
        Label97.Text = "Energia (€/kWh)"
        Label97.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Label98.AutoSize = True
        Label98.BackColor = System.Drawing.Color.SteelBlue
        Label98.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Label98.Location = New System.Drawing.Point(62, 205)
        Label98.MaximumSize = New System.Drawing.Size(150, 20)
        Label98.MinimumSize = New System.Drawing.Size(150, 20)
        Label98.Name = "Label98"
        Label98.Size = New System.Drawing.Size(150, 20)
        Label98.TabIndex = 284
        Label98.Text = "Potencia (€/KW/año)"
        Label98.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Label99.AutoSize = True
        Label99.BackColor = System.Drawing.Color.SteelBlue
        Label99.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Label99.Location = New System.Drawing.Point(62, 105)
        Label99.MaximumSize = New System.Drawing.Size(150, 20)
        Label99.MinimumSize = New System.Drawing.Size(150, 20)
        Label99.Name = "Label99"
        Label99.Size = New System.Drawing.Size(150, 20)
        Label99.TabIndex = 283
        Label99.Text = "Energia (€/kWh)"
        Label99.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Label100.AutoSize = True
        Label100.BackColor = System.Drawing.Color.SteelBlue
        Label100.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Label100.Location = New System.Drawing.Point(62, 85)
        Label100.MaximumSize = New System.Drawing.Size(150, 20)
        Label100.MinimumSize = New System.Drawing.Size(150, 20)
        Label100.Name = "Label100"
        Label100.Size = New System.Drawing.Size(150, 20)
        Label100.TabIndex = 282
        Label100.Text = "Potencia (€/KW/año)"
        Label100.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Label101.AutoSize = True
        Label101.BackColor = System.Drawing.Color.SteelBlue
        Label101.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Label101.Location = New System.Drawing.Point(62, 65)
        Label101.MaximumSize = New System.Drawing.Size(150, 20)
        Label101.MinimumSize = New System.Drawing.Size(150, 20)
        Label101.Name = "Label101"
        Label101.Size = New System.Drawing.Size(150, 20)
        Label101.TabIndex = 281
        Label101.Text = "Energia (€/kWh)"
        Label101.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Label102.AutoSize = True
        Label102.BackColor = System.Drawing.Color.SteelBlue
        Label102.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Label102.Location = New System.Drawing.Point(62, 45)
        Label102.MaximumSize = New System.Drawing.Size(150, 20)
        Label102.MinimumSize = New System.Drawing.Size(150, 20)
        Label102.Name = "Label102"
        Label102.Size = New System.Drawing.Size(150, 20)
        Label102.TabIndex = 280
        Label102.Text = "Potencia (€/KW/año)"
        Label102.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        txtTarifaBaja_327.BackColor = System.Drawing.Color.Azure
        txtTarifaBaja_327.Location = New System.Drawing.Point(378, 205)
        txtTarifaBaja_327.Name = "txtTarifaBaja_327"
        txtTarifaBaja_327.Size = New System.Drawing.Size(75, 20)
        txtTarifaBaja_327.TabIndex = 14
        txtTarifaBaja_327.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        txtTarifaBaja_325.BackColor = System.Drawing.Color.Azure
        txtTarifaBaja_325.Location = New System.Drawing.Point(297, 205)
        txtTarifaBaja_325.Name = "txtTarifaBaja_325"
        txtTarifaBaja_325.Size = New System.Drawing.Size(75, 20)
        txtTarifaBaja_325.TabIndex = 13
        txtTarifaBaja_325.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        txtTarifaBaja_320.Location = New System.Drawing.Point(216, 225)
        txtTarifaBaja_320.Name = "txtTarifaBaja_320"
        txtTarifaBaja_320.Size = New System.Drawing.Size(75, 20)
        txtTarifaBaja_320.TabIndex = 15
        txtTarifaBaja_320.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        txtTarifaBaja_319.BackColor = System.Drawing.Color.Azure
        txtTarifaBaja_319.Location = New System.Drawing.Point(216, 205)
        txtTarifaBaja_319.Name = "txtTarifaBaja_319"
        txtTarifaBaja_319.Size = New System.Drawing.Size(75, 20)
        txtTarifaBaja_319.TabIndex = 12
        txtTarifaBaja_319.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        txtTarifaBaja_322.Location = New System.Drawing.Point(297, 105)
        txtTarifaBaja_322.Name = "txtTarifaBaja_322"
        txtTarifaBaja_322.Size = New System.Drawing.Size(75, 20)
        txtTarifaBaja_322.TabIndex = 5
        txtTarifaBaja_322.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        txtTarifaBaja_321.BackColor = System.Drawing.Color.Azure
        txtTarifaBaja_321.Location = New System.Drawing.Point(297, 85)
        txtTarifaBaja_321.Name = "txtTarifaBaja_321"
        txtTarifaBaja_321.Size = New System.Drawing.Size(75, 20)
        txtTarifaBaja_321.TabIndex = 3
        txtTarifaBaja_321.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        txtTarifaBaja_314.Location = New System.Drawing.Point(216, 105)
        txtTarifaBaja_314.Name = "txtTarifaBaja_314"
        txtTarifaBaja_314.Size = New System.Drawing.Size(75, 20)
        txtTarifaBaja_314.TabIndex = 4
        txtTarifaBaja_314.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        txtTarifaBaja_313.BackColor = System.Drawing.Color.Azure
        txtTarifaBaja_313.Location = New System.Drawing.Point(216, 85)
        txtTarifaBaja_313.Name = "txtTarifaBaja_313"
        txtTarifaBaja_313.Size = New System.Drawing.Size(75, 20)
        txtTarifaBaja_313.TabIndex = 2
        txtTarifaBaja_313.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        txtTarifaBaja_328.Location = New System.Drawing.Point(378, 225)
        txtTarifaBaja_328.Name = "txtTarifaBaja_328"
        txtTarifaBaja_328.Size = New System.Drawing.Size(75, 20)
        txtTarifaBaja_328.TabIndex = 17
        txtTarifaBaja_328.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        txtTarifaBaja_326.Location = New System.Drawing.Point(297, 225)
        txtTarifaBaja_326.Name = "txtTarifaBaja_326"
        txtTarifaBaja_326.Size = New System.Drawing.Size(75, 20)
        txtTarifaBaja_326.TabIndex = 16
        txtTarifaBaja_326.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        txtTarifaBaja_312.Location = New System.Drawing.Point(216, 65)
        txtTarifaBaja_312.Name = "txtTarifaBaja_312"
        txtTarifaBaja_312.Size = New System.Drawing.Size(75, 20)
        txtTarifaBaja_312.TabIndex = 1
        txtTarifaBaja_312.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        txtTarifaBaja_311.BackColor = System.Drawing.Color.Azure
        txtTarifaBaja_311.Location = New System.Drawing.Point(216, 45)
        txtTarifaBaja_311.Name = "txtTarifaBaja_311"
        txtTarifaBaja_311.Size = New System.Drawing.Size(75, 20)
        txtTarifaBaja_311.TabIndex = 0
        txtTarifaBaja_311.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Label103.AutoSize = True
        Label103.BackColor = System.Drawing.Color.SteelBlue
        Label103.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Label103.Location = New System.Drawing.Point(621, 25)
        Label103.MaximumSize = New System.Drawing.Size(75, 20)
        Label103.MinimumSize = New System.Drawing.Size(75, 20)
        Label103.Name = "Label103"
        Label103.Size = New System.Drawing.Size(75, 20)
        Label103.TabIndex = 119
        Label103.Text = "Per. 6"
        Label103.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Label104.AutoSize = True
        Label104.BackColor = System.Drawing.Color.SteelBlue
        Label104.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Label104.Location = New System.Drawing.Point(540, 25)
        Label104.MaximumSize = New System.Drawing.Size(75, 20)
        Label104.MinimumSize = New System.Drawing.Size(75, 20)
        Label104.Name = "Label104"
        Label104.Size = New System.Drawing.Size(75, 20)
        Label104.TabIndex = 118
        Label104.Text = "Per. 5"
        Label104.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Label105.AutoSize = True
        Label105.BackColor = System.Drawing.Color.SteelBlue
        Label105.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Label105.Location = New System.Drawing.Point(459, 25)
        Label105.MaximumSize = New System.Drawing.Size(75, 20)
        Label105.MinimumSize = New System.Drawing.Size(75, 20)
        Label105.Name = "Label105"
        Label105.Size = New System.Drawing.Size(75, 20)
        Label105.TabIndex = 117
        Label105.Text = "Per. 4"
        Label105.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Label106.AutoSize = True
        Label106.BackColor = System.Drawing.Color.SteelBlue
        Label106.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Label106.Location = New System.Drawing.Point(378, 25)
        Label106.MaximumSize = New System.Drawing.Size(75, 20)
        Label106.MinimumSize = New System.Drawing.Size(75, 20)
        Label106.Name = "Label106"
        Label106.Size = New System.Drawing.Size(75, 20)
        Label106.TabIndex = 116
        Label106.Text = "Per. 3"
        Label106.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Label107.AutoSize = True
        Label107.BackColor = System.Drawing.Color.SteelBlue
        Label107.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Label107.Location = New System.Drawing.Point(297, 25)
        Label107.MaximumSize = New System.Drawing.Size(75, 20)
        Label107.MinimumSize = New System.Drawing.Size(75, 20)
        Label107.Name = "Label107"
        Label107.Size = New System.Drawing.Size(75, 20)
        Label107.TabIndex = 115
        Label107.Text = "Per. 2"
        Label107.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Label108.AutoSize = True
        Label108.BackColor = System.Drawing.Color.SteelBlue
        Label108.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Label108.Location = New System.Drawing.Point(8, 215)
        Label108.MaximumSize = New System.Drawing.Size(50, 20)
        Label108.MinimumSize = New System.Drawing.Size(50, 20)
        Label108.Name = "Label108"
        Label108.Size = New System.Drawing.Size(50, 20)
        Label108.TabIndex = 112
        Label108.Text = "3.0A"
        Label108.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Label109.AutoSize = True
        Label109.BackColor = System.Drawing.Color.SteelBlue
        Label109.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Label109.Location = New System.Drawing.Point(8, 95)
        Label109.MaximumSize = New System.Drawing.Size(50, 20)
        Label109.MinimumSize = New System.Drawing.Size(50, 20)
        Label109.Name = "Label109"
        Label109.Size = New System.Drawing.Size(50, 20)
        Label109.TabIndex = 109
        Label109.Text = "2.0DHA"
        Label109.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Label110.AutoSize = True
        Label110.BackColor = System.Drawing.Color.SteelBlue
        Label110.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Label110.Location = New System.Drawing.Point(216, 25)
        Label110.MaximumSize = New System.Drawing.Size(75, 20)
        Label110.MinimumSize = New System.Drawing.Size(75, 20)
        Label110.Name = "Label110"
        Label110.Size = New System.Drawing.Size(75, 20)
        Label110.TabIndex = 108
        Label110.Text = "Per. 1"
        Label110.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Label111.AutoSize = True
        Label111.BackColor = System.Drawing.Color.SteelBlue
        Label111.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Label111.Location = New System.Drawing.Point(6, 56)
        Label111.MaximumSize = New System.Drawing.Size(50, 20)
        Label111.MinimumSize = New System.Drawing.Size(50, 20)
        Label111.Name = "Label111"
        Label111.Size = New System.Drawing.Size(50, 20)
        Label111.TabIndex = 107
        Label111.Text = "2.0A"
        Label111.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Label112.AutoSize = True
        Label112.BackColor = System.Drawing.Color.SteelBlue
        Label112.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Label112.Location = New System.Drawing.Point(6, 25)
        Label112.MaximumSize = New System.Drawing.Size(50, 20)
        Label112.MinimumSize = New System.Drawing.Size(50, 20)
        Label112.Name = "Label112"
        Label112.Size = New System.Drawing.Size(50, 20)
        Label112.TabIndex = 104
        Label112.Text = "Tarifas"
        Label112.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Label113.AutoSize = True
        Label113.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Label113.ForeColor = System.Drawing.Color.Red
        Label113.Location = New System.Drawing.Point(78, 5)
        Label113.Name = "Label113"
        Label113.Size = New System.Drawing.Size(119, 17)
        Label113.TabIndex = 101
        Label113.Text = "BAJA TENSIÓN"
        GroupBox1.Controls.Add(Me.optAsi_2)
        GroupBox1.Controls.Add(Me.optAsi_1)
        GroupBox1.Location = New System.Drawing.Point(483, 394)
        GroupBox1.Name = "GroupBox1"
        GroupBox1.Size = New System.Drawing.Size(166, 92)
        GroupBox1.TabIndex = 275
        GroupBox1.TabStop = False
        GroupBox1.Text = "Asignación de los totales"
        optAsi_2.AutoSize = True
        optAsi_2.Checked = True
        optAsi_2.Location = New System.Drawing.Point(17, 60)
        optAsi_2.Name = "optAsi_2"
        optAsi_2.Size = New System.Drawing.Size(91, 17)
        optAsi_2.TabIndex = 1
        optAsi_2.TabStop = True
        optAsi_2.Text = "Personalizada"
        optAsi_2.UseVisualStyleBackColor = True
        optAsi_1.AutoSize = True
        optAsi_1.Location = New System.Drawing.Point(17, 23)
        optAsi_1.Name = "optAsi_1"
        optAsi_1.Size = New System.Drawing.Size(119, 17)
        optAsi_1.TabIndex = 0
        optAsi_1.Text = "Mediante Sumatoria"
        optAsi_1.UseVisualStyleBackColor = True
        Label182.AutoSize = True
        Label182.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Label182.Location = New System.Drawing.Point(690, 34)
        Label182.Name = "Label182"
        Label182.Size = New System.Drawing.Size(16, 13)
        Label182.TabIndex = 55
        Label182.Text = "%"
        txtDatos_0.Location = New System.Drawing.Point(597, 30)
        txtDatos_0.Name = "txtDatos_0"
        txtDatos_0.Size = New System.Drawing.Size(87, 20)
        txtDatos_0.TabIndex = 54
        txtDatos_0.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Label183.AutoSize = True
        Label183.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Label183.Location = New System.Drawing.Point(414, 34)
        Label183.Name = "Label183"
        Label183.Size = New System.Drawing.Size(177, 13)
        Label183.TabIndex = 53
        Label183.Text = "Impuesto sobre la electricidad"
        ToolStripSeparator1.Name = "ToolStripSeparator1"
        ToolStripSeparator1.Size = New System.Drawing.Size(6, 25)
        ToolStripSeparator2.Name = "ToolStripSeparator2"
        ToolStripSeparator2.Size = New System.Drawing.Size(6, 25)
        ToolStripButton5.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        ToolStripButton5.Image = CType(resources.GetObject("ToolStripButton5.Image"), System.Drawing.Image)
        ToolStripButton5.ImageTransparentColor = System.Drawing.Color.Magenta
        ToolStripButton5.Name = "ToolStripButton5"
        ToolStripButton5.Size = New System.Drawing.Size(23, 22)
        ToolStripButton5.Text = "ToolStripButton5"
        ToolStripButton5.ToolTipText = "Abrir Tarifas"
        ToolStripButton6.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        ToolStripButton6.Image = CType(resources.GetObject("ToolStripButton6.Image"), System.Drawing.Image)
        ToolStripButton6.ImageTransparentColor = System.Drawing.Color.Magenta
        ToolStripButton6.Name = "ToolStripButton6"
        ToolStripButton6.Size = New System.Drawing.Size(23, 22)
        ToolStripButton6.Text = "ToolStripButton6"
        ToolStripButton6.ToolTipText = "Guardar Tarifas Como"
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(716, 600)
        Me.Controls.Add(Me.Label182)
        Me.Controls.Add(Me.ToolStrip1)
        Me.Controls.Add(Me.txtDatos_0)
        Me.Controls.Add(Me.Label183)
        Me.Controls.Add(Me.TabControl2)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmTarifas"
        Me.ShowInTaskbar = False
        Me.Text = "Actualización Precio Tarifas"
        Me.ToolStrip1.ResumeLayout(False)
        Me.ToolStrip1.PerformLayout()
        Me.TabControl2.ResumeLayout(False)
        Me.TabPage3.ResumeLayout(False)
        Me.TabPage3.PerformLayout()
        Me.Panel_13.ResumeLayout(False)
        Me.Panel_13.PerformLayout()
        Me.Panel_12.ResumeLayout(False)
        Me.Panel_12.PerformLayout()
        Me.Panel_11.ResumeLayout(False)
        Me.Panel_11.PerformLayout()
        Me.TabPage4.ResumeLayout(False)
        Me.TabPage4.PerformLayout()
        Me.Panel_23.ResumeLayout(False)
        Me.Panel_23.PerformLayout()
        Me.Panel_22.ResumeLayout(False)
        Me.Panel_22.PerformLayout()
        Me.Panel_21.ResumeLayout(False)
        Me.Panel_21.PerformLayout()
        Me.TabPage5.ResumeLayout(False)
        Me.TabPage5.PerformLayout()
        Me.Panel_33.ResumeLayout(False)
        Me.Panel_33.PerformLayout()
        Me.Panel_32.ResumeLayout(False)
        Me.Panel_32.PerformLayout()
        Me.Panel_31.ResumeLayout(False)
        Me.Panel_31.PerformLayout()
        Me.GroupBox1.ResumeLayout(False)
        Me.GroupBox1.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

End Class
