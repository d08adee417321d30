<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmTarifas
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
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmTarifas))
        Me.ToolStrip1 = New System.Windows.Forms.ToolStrip()
        Me.ToolStripSeparator1 = New System.Windows.Forms.ToolStripSeparator()
        Me.ToolStripSeparator2 = New System.Windows.Forms.ToolStripSeparator()
        Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
        Me.txtDatos_3 = New System.Windows.Forms.TextBox()
        Me.Label174 = New System.Windows.Forms.Label()
        Me.Panel_33 = New System.Windows.Forms.Panel()
        Me.Label128 = New System.Windows.Forms.Label()
        Me.Label129 = New System.Windows.Forms.Label()
        Me.Label130 = New System.Windows.Forms.Label()
        Me.Label131 = New System.Windows.Forms.Label()
        Me.Label132 = New System.Windows.Forms.Label()
        Me.Label170 = New System.Windows.Forms.Label()
        Me.Label171 = New System.Windows.Forms.Label()
        Me.Label172 = New System.Windows.Forms.Label()
        Me.txtReactiva_314 = New System.Windows.Forms.TextBox()
        Me.txtReactiva_312 = New System.Windows.Forms.TextBox()
        Me.txtReactiva_313 = New System.Windows.Forms.TextBox()
        Me.txtReactiva_311 = New System.Windows.Forms.TextBox()
        Me.Label173 = New System.Windows.Forms.Label()
        Me.Panel_32 = New System.Windows.Forms.Panel()
        Me.Label114 = New System.Windows.Forms.Label()
        Me.Label115 = New System.Windows.Forms.Label()
        Me.Label116 = New System.Windows.Forms.Label()
        Me.Label117 = New System.Windows.Forms.Label()
        Me.txtTarifaAlta_317 = New System.Windows.Forms.TextBox()
        Me.txtTarifaAlta_320 = New System.Windows.Forms.TextBox()
        Me.txtTarifaAlta_313 = New System.Windows.Forms.TextBox()
        Me.txtTarifaAlta_316 = New System.Windows.Forms.TextBox()
        Me.txtTarifaAlta_312 = New System.Windows.Forms.TextBox()
        Me.txtTarifaAlta_315 = New System.Windows.Forms.TextBox()
        Me.txtTarifaAlta_319 = New System.Windows.Forms.TextBox()
        Me.txtTarifaAlta_311 = New System.Windows.Forms.TextBox()
        Me.txtTarifaAlta_327 = New System.Windows.Forms.TextBox()
        Me.txtTarifaAlta_323 = New System.Windows.Forms.TextBox()
        Me.txtTarifaAlta_325 = New System.Windows.Forms.TextBox()
        Me.txtTarifaAlta_321 = New System.Windows.Forms.TextBox()
        Me.txtTarifaAlta_326 = New System.Windows.Forms.TextBox()
        Me.txtTarifaAlta_324 = New System.Windows.Forms.TextBox()
        Me.txtTarifaAlta_328 = New System.Windows.Forms.TextBox()
        Me.txtTarifaAlta_322 = New System.Windows.Forms.TextBox()
        Me.txtTarifaAlta_318 = New System.Windows.Forms.TextBox()
        Me.txtTarifaAlta_314 = New System.Windows.Forms.TextBox()
        Me.Label118 = New System.Windows.Forms.Label()
        Me.Label119 = New System.Windows.Forms.Label()
        Me.Label120 = New System.Windows.Forms.Label()
        Me.Label121 = New System.Windows.Forms.Label()
        Me.Label122 = New System.Windows.Forms.Label()
        Me.Label123 = New System.Windows.Forms.Label()
        Me.Label124 = New System.Windows.Forms.Label()
        Me.Label125 = New System.Windows.Forms.Label()
        Me.Label126 = New System.Windows.Forms.Label()
        Me.Label127 = New System.Windows.Forms.Label()
        Me.Panel_31 = New System.Windows.Forms.Panel()
        Me.Label25 = New System.Windows.Forms.Label()
        Me.Label92 = New System.Windows.Forms.Label()
        Me.Label93 = New System.Windows.Forms.Label()
        Me.Label94 = New System.Windows.Forms.Label()
        Me.txtTarifaBaja_324 = New System.Windows.Forms.TextBox()
        Me.txtTarifaBaja_323 = New System.Windows.Forms.TextBox()
        Me.txtTarifaBaja_318 = New System.Windows.Forms.TextBox()
        Me.txtTarifaBaja_317 = New System.Windows.Forms.TextBox()
        Me.txtTarifaBaja_316 = New System.Windows.Forms.TextBox()
        Me.txtTarifaBaja_315 = New System.Windows.Forms.TextBox()
        Me.Label95 = New System.Windows.Forms.Label()
        Me.Label96 = New System.Windows.Forms.Label()
        Me.Label97 = New System.Windows.Forms.Label()
        Me.Label98 = New System.Windows.Forms.Label()
        Me.Label99 = New System.Windows.Forms.Label()
        Me.Label100 = New System.Windows.Forms.Label()
        Me.Label101 = New System.Windows.Forms.Label()
        Me.Label102 = New System.Windows.Forms.Label()
        Me.txtTarifaBaja_327 = New System.Windows.Forms.TextBox()
        Me.txtTarifaBaja_325 = New System.Windows.Forms.TextBox()
        Me.txtTarifaBaja_320 = New System.Windows.Forms.TextBox()
        Me.txtTarifaBaja_319 = New System.Windows.Forms.TextBox()
        Me.txtTarifaBaja_322 = New System.Windows.Forms.TextBox()
        Me.txtTarifaBaja_321 = New System.Windows.Forms.TextBox()
        Me.txtTarifaBaja_314 = New System.Windows.Forms.TextBox()
        Me.txtTarifaBaja_313 = New System.Windows.Forms.TextBox()
        Me.txtTarifaBaja_328 = New System.Windows.Forms.TextBox()
        Me.txtTarifaBaja_326 = New System.Windows.Forms.TextBox()
        Me.txtTarifaBaja_312 = New System.Windows.Forms.TextBox()
        Me.txtTarifaBaja_311 = New System.Windows.Forms.TextBox()
        Me.Label103 = New System.Windows.Forms.Label()
        Me.Label104 = New System.Windows.Forms.Label()
        Me.Label105 = New System.Windows.Forms.Label()
        Me.Label106 = New System.Windows.Forms.Label()
        Me.Label107 = New System.Windows.Forms.Label()
        Me.Label108 = New System.Windows.Forms.Label()
        Me.Label109 = New System.Windows.Forms.Label()
        Me.Label110 = New System.Windows.Forms.Label()
        Me.Label111 = New System.Windows.Forms.Label()
        Me.Label112 = New System.Windows.Forms.Label()
        Me.Label113 = New System.Windows.Forms.Label()
        Me.Label182 = New System.Windows.Forms.Label()
        Me.txtDatos_0 = New System.Windows.Forms.TextBox()
        Me.Label183 = New System.Windows.Forms.Label()
        Me.panFondo = New System.Windows.Forms.Panel()
        Me.ToolStripButton3 = New System.Windows.Forms.ToolStripButton()
        Me.ToolStripButton5 = New System.Windows.Forms.ToolStripButton()
        Me.ToolStripButton1 = New System.Windows.Forms.ToolStripButton()
        Me.ToolStripButton6 = New System.Windows.Forms.ToolStripButton()
        Me.ToolStripButton2 = New System.Windows.Forms.ToolStripButton()
        Me.ToolStripButton4 = New System.Windows.Forms.ToolStripButton()
        Me.lblArchivo = New System.Windows.Forms.Label()
        Me.ToolStrip1.SuspendLayout()
        Me.Panel_33.SuspendLayout()
        Me.Panel_32.SuspendLayout()
        Me.Panel_31.SuspendLayout()
        Me.panFondo.SuspendLayout()
        Me.SuspendLayout()
        '
        'ToolStrip1
        '
        Me.ToolStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ToolStripButton3, Me.ToolStripSeparator1, Me.ToolStripButton5, Me.ToolStripButton1, Me.ToolStripButton6, Me.ToolStripSeparator2, Me.ToolStripButton2, Me.ToolStripButton4})
        Me.ToolStrip1.Location = New System.Drawing.Point(0, 0)
        Me.ToolStrip1.Name = "ToolStrip1"
        Me.ToolStrip1.Size = New System.Drawing.Size(704, 25)
        Me.ToolStrip1.TabIndex = 1
        Me.ToolStrip1.Text = "ToolStrip1"
        '
        'ToolStripSeparator1
        '
        Me.ToolStripSeparator1.Name = "ToolStripSeparator1"
        Me.ToolStripSeparator1.Size = New System.Drawing.Size(6, 25)
        '
        'ToolStripSeparator2
        '
        Me.ToolStripSeparator2.Name = "ToolStripSeparator2"
        Me.ToolStripSeparator2.Size = New System.Drawing.Size(6, 25)
        '
        'txtDatos_3
        '
        Me.txtDatos_3.Location = New System.Drawing.Point(8, 512)
        Me.txtDatos_3.Name = "txtDatos_3"
        Me.txtDatos_3.Size = New System.Drawing.Size(688, 20)
        Me.txtDatos_3.TabIndex = 4
        Me.txtDatos_3.Text = "RD 3801/2008 DE 31 DE DICIEMBRE"
        '
        'Label174
        '
        Me.Label174.AutoSize = True
        Me.Label174.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label174.Location = New System.Drawing.Point(5, 496)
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
        Me.Panel_33.Location = New System.Drawing.Point(0, 376)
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
        Me.Panel_32.Location = New System.Drawing.Point(0, 248)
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
        Me.Label120.Size = New System.Drawing.Size(75, 20)
        Me.Label120.TabIndex = 142
        Me.Label120.Text = "Per. 4"
        Me.Label120.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Label121
        '
        Me.Label121.AutoSize = True
        Me.Label121.BackColor = System.Drawing.Color.SteelBlue
        Me.Label121.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.Label121.Location = New System.Drawing.Point(378, 25)
        Me.Label121.MaximumSize = New System.Drawing.Size(75, 20)
        Me.Label121.MinimumSize = New System.Drawing.Size(75, 20)
        Me.Label121.Name = "Label121"
        Me.Label121.Size = New System.Drawing.Size(75, 20)
        Me.Label121.TabIndex = 141
        Me.Label121.Text = "Per. 3"
        Me.Label121.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Label122
        '
        Me.Label122.AutoSize = True
        Me.Label122.BackColor = System.Drawing.Color.SteelBlue
        Me.Label122.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.Label122.Location = New System.Drawing.Point(297, 25)
        Me.Label122.MaximumSize = New System.Drawing.Size(75, 20)
        Me.Label122.MinimumSize = New System.Drawing.Size(75, 20)
        Me.Label122.Name = "Label122"
        Me.Label122.Size = New System.Drawing.Size(75, 20)
        Me.Label122.TabIndex = 140
        Me.Label122.Text = "Per. 2"
        Me.Label122.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Label123
        '
        Me.Label123.AutoSize = True
        Me.Label123.BackColor = System.Drawing.Color.SteelBlue
        Me.Label123.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.Label123.Location = New System.Drawing.Point(8, 95)
        Me.Label123.MaximumSize = New System.Drawing.Size(50, 20)
        Me.Label123.MinimumSize = New System.Drawing.Size(50, 20)
        Me.Label123.Name = "Label123"
        Me.Label123.Size = New System.Drawing.Size(50, 20)
        Me.Label123.TabIndex = 137
        Me.Label123.Text = "6.1"
        Me.Label123.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Label124
        '
        Me.Label124.AutoSize = True
        Me.Label124.BackColor = System.Drawing.Color.SteelBlue
        Me.Label124.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.Label124.Location = New System.Drawing.Point(216, 25)
        Me.Label124.MaximumSize = New System.Drawing.Size(75, 20)
        Me.Label124.MinimumSize = New System.Drawing.Size(75, 20)
        Me.Label124.Name = "Label124"
        Me.Label124.Size = New System.Drawing.Size(75, 20)
        Me.Label124.TabIndex = 136
        Me.Label124.Text = "Per. 1"
        Me.Label124.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Label125
        '
        Me.Label125.AutoSize = True
        Me.Label125.BackColor = System.Drawing.Color.SteelBlue
        Me.Label125.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.Label125.Location = New System.Drawing.Point(6, 56)
        Me.Label125.MaximumSize = New System.Drawing.Size(50, 20)
        Me.Label125.MinimumSize = New System.Drawing.Size(50, 20)
        Me.Label125.Name = "Label125"
        Me.Label125.Size = New System.Drawing.Size(50, 20)
        Me.Label125.TabIndex = 135
        Me.Label125.Text = "3.1A"
        Me.Label125.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Label126
        '
        Me.Label126.AutoSize = True
        Me.Label126.BackColor = System.Drawing.Color.SteelBlue
        Me.Label126.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.Label126.Location = New System.Drawing.Point(6, 25)
        Me.Label126.MaximumSize = New System.Drawing.Size(50, 20)
        Me.Label126.MinimumSize = New System.Drawing.Size(50, 20)
        Me.Label126.Name = "Label126"
        Me.Label126.Size = New System.Drawing.Size(50, 20)
        Me.Label126.TabIndex = 132
        Me.Label126.Text = "Tarifas"
        Me.Label126.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Label127
        '
        Me.Label127.AutoSize = True
        Me.Label127.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label127.ForeColor = System.Drawing.Color.Red
        Me.Label127.Location = New System.Drawing.Point(84, 7)
        Me.Label127.Name = "Label127"
        Me.Label127.Size = New System.Drawing.Size(120, 17)
        Me.Label127.TabIndex = 102
        Me.Label127.Text = "ALTA TENSIÓN"
        '
        'Panel_31
        '
        Me.Panel_31.Controls.Add(Me.Label25)
        Me.Panel_31.Controls.Add(Me.Label92)
        Me.Panel_31.Controls.Add(Me.Label93)
        Me.Panel_31.Controls.Add(Me.Label94)
        Me.Panel_31.Controls.Add(Me.txtTarifaBaja_324)
        Me.Panel_31.Controls.Add(Me.txtTarifaBaja_323)
        Me.Panel_31.Controls.Add(Me.txtTarifaBaja_318)
        Me.Panel_31.Controls.Add(Me.txtTarifaBaja_317)
        Me.Panel_31.Controls.Add(Me.txtTarifaBaja_316)
        Me.Panel_31.Controls.Add(Me.txtTarifaBaja_315)
        Me.Panel_31.Controls.Add(Me.Label95)
        Me.Panel_31.Controls.Add(Me.Label96)
        Me.Panel_31.Controls.Add(Me.Label97)
        Me.Panel_31.Controls.Add(Me.Label98)
        Me.Panel_31.Controls.Add(Me.Label99)
        Me.Panel_31.Controls.Add(Me.Label100)
        Me.Panel_31.Controls.Add(Me.Label101)
        Me.Panel_31.Controls.Add(Me.Label102)
        Me.Panel_31.Controls.Add(Me.txtTarifaBaja_327)
        Me.Panel_31.Controls.Add(Me.txtTarifaBaja_325)
        Me.Panel_31.Controls.Add(Me.txtTarifaBaja_320)
        Me.Panel_31.Controls.Add(Me.txtTarifaBaja_319)
        Me.Panel_31.Controls.Add(Me.txtTarifaBaja_322)
        Me.Panel_31.Controls.Add(Me.txtTarifaBaja_321)
        Me.Panel_31.Controls.Add(Me.txtTarifaBaja_314)
        Me.Panel_31.Controls.Add(Me.txtTarifaBaja_313)
        Me.Panel_31.Controls.Add(Me.txtTarifaBaja_328)
        Me.Panel_31.Controls.Add(Me.txtTarifaBaja_326)
        Me.Panel_31.Controls.Add(Me.txtTarifaBaja_312)
        Me.Panel_31.Controls.Add(Me.txtTarifaBaja_311)
        Me.Panel_31.Controls.Add(Me.Label103)
        Me.Panel_31.Controls.Add(Me.Label104)
        Me.Panel_31.Controls.Add(Me.Label105)
        Me.Panel_31.Controls.Add(Me.Label106)
        Me.Panel_31.Controls.Add(Me.Label107)
        Me.Panel_31.Controls.Add(Me.Label108)
        Me.Panel_31.Controls.Add(Me.Label109)
        Me.Panel_31.Controls.Add(Me.Label110)
        Me.Panel_31.Controls.Add(Me.Label111)
        Me.Panel_31.Controls.Add(Me.Label112)
        Me.Panel_31.Controls.Add(Me.Label113)
        Me.Panel_31.Location = New System.Drawing.Point(0, 0)
        Me.Panel_31.Name = "Panel_31"
        Me.Panel_31.Size = New System.Drawing.Size(702, 248)
        Me.Panel_31.TabIndex = 0
        '
        'Label25
        '
        Me.Label25.AutoSize = True
        Me.Label25.BackColor = System.Drawing.Color.SteelBlue
        Me.Label25.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.Label25.Location = New System.Drawing.Point(62, 185)
        Me.Label25.MaximumSize = New System.Drawing.Size(150, 20)
        Me.Label25.MinimumSize = New System.Drawing.Size(150, 20)
        Me.Label25.Name = "Label25"
        Me.Label25.Size = New System.Drawing.Size(150, 20)
        Me.Label25.TabIndex = 309
        Me.Label25.Text = "Energia (€/kWh)"
        Me.Label25.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Label92
        '
        Me.Label92.AutoSize = True
        Me.Label92.BackColor = System.Drawing.Color.SteelBlue
        Me.Label92.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.Label92.Location = New System.Drawing.Point(62, 165)
        Me.Label92.MaximumSize = New System.Drawing.Size(150, 20)
        Me.Label92.MinimumSize = New System.Drawing.Size(150, 20)
        Me.Label92.Name = "Label92"
        Me.Label92.Size = New System.Drawing.Size(150, 20)
        Me.Label92.TabIndex = 308
        Me.Label92.Text = "Potencia (€/KW/año)"
        Me.Label92.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Label93
        '
        Me.Label93.AutoSize = True
        Me.Label93.BackColor = System.Drawing.Color.SteelBlue
        Me.Label93.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.Label93.Location = New System.Drawing.Point(62, 145)
        Me.Label93.MaximumSize = New System.Drawing.Size(150, 20)
        Me.Label93.MinimumSize = New System.Drawing.Size(150, 20)
        Me.Label93.Name = "Label93"
        Me.Label93.Size = New System.Drawing.Size(150, 20)
        Me.Label93.TabIndex = 307
        Me.Label93.Text = "Energia (€/kWh)"
        Me.Label93.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Label94
        '
        Me.Label94.AutoSize = True
        Me.Label94.BackColor = System.Drawing.Color.SteelBlue
        Me.Label94.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.Label94.Location = New System.Drawing.Point(62, 125)
        Me.Label94.MaximumSize = New System.Drawing.Size(150, 20)
        Me.Label94.MinimumSize = New System.Drawing.Size(150, 20)
        Me.Label94.Name = "Label94"
        Me.Label94.Size = New System.Drawing.Size(150, 20)
        Me.Label94.TabIndex = 306
        Me.Label94.Text = "Potencia (€/KW/año)"
        Me.Label94.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'txtTarifaBaja_324
        '
        Me.txtTarifaBaja_324.Location = New System.Drawing.Point(297, 185)
        Me.txtTarifaBaja_324.Name = "txtTarifaBaja_324"
        Me.txtTarifaBaja_324.Size = New System.Drawing.Size(75, 20)
        Me.txtTarifaBaja_324.TabIndex = 11
        Me.txtTarifaBaja_324.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'txtTarifaBaja_323
        '
        Me.txtTarifaBaja_323.BackColor = System.Drawing.Color.Azure
        Me.txtTarifaBaja_323.Location = New System.Drawing.Point(297, 165)
        Me.txtTarifaBaja_323.Name = "txtTarifaBaja_323"
        Me.txtTarifaBaja_323.Size = New System.Drawing.Size(75, 20)
        Me.txtTarifaBaja_323.TabIndex = 9
        Me.txtTarifaBaja_323.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'txtTarifaBaja_318
        '
        Me.txtTarifaBaja_318.Location = New System.Drawing.Point(216, 185)
        Me.txtTarifaBaja_318.Name = "txtTarifaBaja_318"
        Me.txtTarifaBaja_318.Size = New System.Drawing.Size(75, 20)
        Me.txtTarifaBaja_318.TabIndex = 10
        Me.txtTarifaBaja_318.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'txtTarifaBaja_317
        '
        Me.txtTarifaBaja_317.BackColor = System.Drawing.Color.Azure
        Me.txtTarifaBaja_317.Location = New System.Drawing.Point(216, 165)
        Me.txtTarifaBaja_317.Name = "txtTarifaBaja_317"
        Me.txtTarifaBaja_317.Size = New System.Drawing.Size(75, 20)
        Me.txtTarifaBaja_317.TabIndex = 8
        Me.txtTarifaBaja_317.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'txtTarifaBaja_316
        '
        Me.txtTarifaBaja_316.Location = New System.Drawing.Point(216, 145)
        Me.txtTarifaBaja_316.Name = "txtTarifaBaja_316"
        Me.txtTarifaBaja_316.Size = New System.Drawing.Size(75, 20)
        Me.txtTarifaBaja_316.TabIndex = 7
        Me.txtTarifaBaja_316.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'txtTarifaBaja_315
        '
        Me.txtTarifaBaja_315.BackColor = System.Drawing.Color.Azure
        Me.txtTarifaBaja_315.Location = New System.Drawing.Point(216, 125)
        Me.txtTarifaBaja_315.Name = "txtTarifaBaja_315"
        Me.txtTarifaBaja_315.Size = New System.Drawing.Size(75, 20)
        Me.txtTarifaBaja_315.TabIndex = 6
        Me.txtTarifaBaja_315.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Label95
        '
        Me.Label95.AutoSize = True
        Me.Label95.BackColor = System.Drawing.Color.SteelBlue
        Me.Label95.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.Label95.Location = New System.Drawing.Point(8, 175)
        Me.Label95.MaximumSize = New System.Drawing.Size(50, 20)
        Me.Label95.MinimumSize = New System.Drawing.Size(50, 20)
        Me.Label95.Name = "Label95"
        Me.Label95.Size = New System.Drawing.Size(50, 20)
        Me.Label95.TabIndex = 305
        Me.Label95.Text = "2.1DHA"
        Me.Label95.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Label96
        '
        Me.Label96.AutoSize = True
        Me.Label96.BackColor = System.Drawing.Color.SteelBlue
        Me.Label96.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.Label96.Location = New System.Drawing.Point(6, 136)
        Me.Label96.MaximumSize = New System.Drawing.Size(50, 20)
        Me.Label96.MinimumSize = New System.Drawing.Size(50, 20)
        Me.Label96.Name = "Label96"
        Me.Label96.Size = New System.Drawing.Size(50, 20)
        Me.Label96.TabIndex = 304
        Me.Label96.Text = "2.1A"
        Me.Label96.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Label97
        '
        Me.Label97.AutoSize = True
        Me.Label97.BackColor = System.Drawing.Color.SteelBlue
        Me.Label97.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.Label97.Location = New System.Drawing.Point(62, 225)
        Me.Label97.MaximumSize = New System.Drawing.Size(150, 20)
        Me.Label97.MinimumSize = New System.Drawing.Size(150, 20)
        Me.Label97.Name = "Label97"
        Me.Label97.Size = New System.Drawing.Size(150, 20)
        Me.Label97.TabIndex = 285
        Me.Label97.Text = "Energia (€/kWh)"
        Me.Label97.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Label98
        '
        Me.Label98.AutoSize = True
        Me.Label98.BackColor = System.Drawing.Color.SteelBlue
        Me.Label98.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.Label98.Location = New System.Drawing.Point(62, 205)
        Me.Label98.MaximumSize = New System.Drawing.Size(150, 20)
        Me.Label98.MinimumSize = New System.Drawing.Size(150, 20)
        Me.Label98.Name = "Label98"
        Me.Label98.Size = New System.Drawing.Size(150, 20)
        Me.Label98.TabIndex = 284
        Me.Label98.Text = "Potencia (€/KW/año)"
        Me.Label98.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Label99
        '
        Me.Label99.AutoSize = True
        Me.Label99.BackColor = System.Drawing.Color.SteelBlue
        Me.Label99.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.Label99.Location = New System.Drawing.Point(62, 105)
        Me.Label99.MaximumSize = New System.Drawing.Size(150, 20)
        Me.Label99.MinimumSize = New System.Drawing.Size(150, 20)
        Me.Label99.Name = "Label99"
        Me.Label99.Size = New System.Drawing.Size(150, 20)
        Me.Label99.TabIndex = 283
        Me.Label99.Text = "Energia (€/kWh)"
        Me.Label99.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Label100
        '
        Me.Label100.AutoSize = True
        Me.Label100.BackColor = System.Drawing.Color.SteelBlue
        Me.Label100.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.Label100.Location = New System.Drawing.Point(62, 85)
        Me.Label100.MaximumSize = New System.Drawing.Size(150, 20)
        Me.Label100.MinimumSize = New System.Drawing.Size(150, 20)
        Me.Label100.Name = "Label100"
        Me.Label100.Size = New System.Drawing.Size(150, 20)
        Me.Label100.TabIndex = 282
        Me.Label100.Text = "Potencia (€/KW/año)"
        Me.Label100.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Label101
        '
        Me.Label101.AutoSize = True
        Me.Label101.BackColor = System.Drawing.Color.SteelBlue
        Me.Label101.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.Label101.Location = New System.Drawing.Point(62, 65)
        Me.Label101.MaximumSize = New System.Drawing.Size(150, 20)
        Me.Label101.MinimumSize = New System.Drawing.Size(150, 20)
        Me.Label101.Name = "Label101"
        Me.Label101.Size = New System.Drawing.Size(150, 20)
        Me.Label101.TabIndex = 281
        Me.Label101.Text = "Energia (€/kWh)"
        Me.Label101.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Label102
        '
        Me.Label102.AutoSize = True
        Me.Label102.BackColor = System.Drawing.Color.SteelBlue
        Me.Label102.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.Label102.Location = New System.Drawing.Point(62, 45)
        Me.Label102.MaximumSize = New System.Drawing.Size(150, 20)
        Me.Label102.MinimumSize = New System.Drawing.Size(150, 20)
        Me.Label102.Name = "Label102"
        Me.Label102.Size = New System.Drawing.Size(150, 20)
        Me.Label102.TabIndex = 280
        Me.Label102.Text = "Potencia (€/KW/año)"
        Me.Label102.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'txtTarifaBaja_327
        '
        Me.txtTarifaBaja_327.BackColor = System.Drawing.Color.Azure
        Me.txtTarifaBaja_327.Location = New System.Drawing.Point(378, 205)
        Me.txtTarifaBaja_327.Name = "txtTarifaBaja_327"
        Me.txtTarifaBaja_327.Size = New System.Drawing.Size(75, 20)
        Me.txtTarifaBaja_327.TabIndex = 14
        Me.txtTarifaBaja_327.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'txtTarifaBaja_325
        '
        Me.txtTarifaBaja_325.BackColor = System.Drawing.Color.Azure
        Me.txtTarifaBaja_325.Location = New System.Drawing.Point(297, 205)
        Me.txtTarifaBaja_325.Name = "txtTarifaBaja_325"
        Me.txtTarifaBaja_325.Size = New System.Drawing.Size(75, 20)
        Me.txtTarifaBaja_325.TabIndex = 13
        Me.txtTarifaBaja_325.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'txtTarifaBaja_320
        '
        Me.txtTarifaBaja_320.Location = New System.Drawing.Point(216, 225)
        Me.txtTarifaBaja_320.Name = "txtTarifaBaja_320"
        Me.txtTarifaBaja_320.Size = New System.Drawing.Size(75, 20)
        Me.txtTarifaBaja_320.TabIndex = 15
        Me.txtTarifaBaja_320.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'txtTarifaBaja_319
        '
        Me.txtTarifaBaja_319.BackColor = System.Drawing.Color.Azure
        Me.txtTarifaBaja_319.Location = New System.Drawing.Point(216, 205)
        Me.txtTarifaBaja_319.Name = "txtTarifaBaja_319"
        Me.txtTarifaBaja_319.Size = New System.Drawing.Size(75, 20)
        Me.txtTarifaBaja_319.TabIndex = 12
        Me.txtTarifaBaja_319.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'txtTarifaBaja_322
        '
        Me.txtTarifaBaja_322.Location = New System.Drawing.Point(297, 105)
        Me.txtTarifaBaja_322.Name = "txtTarifaBaja_322"
        Me.txtTarifaBaja_322.Size = New System.Drawing.Size(75, 20)
        Me.txtTarifaBaja_322.TabIndex = 5
        Me.txtTarifaBaja_322.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'txtTarifaBaja_321
        '
        Me.txtTarifaBaja_321.BackColor = System.Drawing.Color.Azure
        Me.txtTarifaBaja_321.Location = New System.Drawing.Point(297, 85)
        Me.txtTarifaBaja_321.Name = "txtTarifaBaja_321"
        Me.txtTarifaBaja_321.Size = New System.Drawing.Size(75, 20)
        Me.txtTarifaBaja_321.TabIndex = 3
        Me.txtTarifaBaja_321.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'txtTarifaBaja_314
        '
        Me.txtTarifaBaja_314.Location = New System.Drawing.Point(216, 105)
        Me.txtTarifaBaja_314.Name = "txtTarifaBaja_314"
        Me.txtTarifaBaja_314.Size = New System.Drawing.Size(75, 20)
        Me.txtTarifaBaja_314.TabIndex = 4
        Me.txtTarifaBaja_314.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'txtTarifaBaja_313
        '
        Me.txtTarifaBaja_313.BackColor = System.Drawing.Color.Azure
        Me.txtTarifaBaja_313.Location = New System.Drawing.Point(216, 85)
        Me.txtTarifaBaja_313.Name = "txtTarifaBaja_313"
        Me.txtTarifaBaja_313.Size = New System.Drawing.Size(75, 20)
        Me.txtTarifaBaja_313.TabIndex = 2
        Me.txtTarifaBaja_313.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'txtTarifaBaja_328
        '
        Me.txtTarifaBaja_328.Location = New System.Drawing.Point(378, 225)
        Me.txtTarifaBaja_328.Name = "txtTarifaBaja_328"
        Me.txtTarifaBaja_328.Size = New System.Drawing.Size(75, 20)
        Me.txtTarifaBaja_328.TabIndex = 17
        Me.txtTarifaBaja_328.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'txtTarifaBaja_326
        '
        Me.txtTarifaBaja_326.Location = New System.Drawing.Point(297, 225)
        Me.txtTarifaBaja_326.Name = "txtTarifaBaja_326"
        Me.txtTarifaBaja_326.Size = New System.Drawing.Size(75, 20)
        Me.txtTarifaBaja_326.TabIndex = 16
        Me.txtTarifaBaja_326.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'txtTarifaBaja_312
        '
        Me.txtTarifaBaja_312.Location = New System.Drawing.Point(216, 65)
        Me.txtTarifaBaja_312.Name = "txtTarifaBaja_312"
        Me.txtTarifaBaja_312.Size = New System.Drawing.Size(75, 20)
        Me.txtTarifaBaja_312.TabIndex = 1
        Me.txtTarifaBaja_312.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'txtTarifaBaja_311
        '
        Me.txtTarifaBaja_311.BackColor = System.Drawing.Color.Azure
        Me.txtTarifaBaja_311.Location = New System.Drawing.Point(216, 45)
        Me.txtTarifaBaja_311.Name = "txtTarifaBaja_311"
        Me.txtTarifaBaja_311.Size = New System.Drawing.Size(75, 20)
        Me.txtTarifaBaja_311.TabIndex = 0
        Me.txtTarifaBaja_311.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Label103
        '
        Me.Label103.AutoSize = True
        Me.Label103.BackColor = System.Drawing.Color.SteelBlue
        Me.Label103.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.Label103.Location = New System.Drawing.Point(621, 25)
        Me.Label103.MaximumSize = New System.Drawing.Size(75, 20)
        Me.Label103.MinimumSize = New System.Drawing.Size(75, 20)
        Me.Label103.Name = "Label103"
        Me.Label103.Size = New System.Drawing.Size(75, 20)
        Me.Label103.TabIndex = 119
        Me.Label103.Text = "Per. 6"
        Me.Label103.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Label104
        '
        Me.Label104.AutoSize = True
        Me.Label104.BackColor = System.Drawing.Color.SteelBlue
        Me.Label104.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.Label104.Location = New System.Drawing.Point(540, 25)
        Me.Label104.MaximumSize = New System.Drawing.Size(75, 20)
        Me.Label104.MinimumSize = New System.Drawing.Size(75, 20)
        Me.Label104.Name = "Label104"
        Me.Label104.Size = New System.Drawing.Size(75, 20)
        Me.Label104.TabIndex = 118
        Me.Label104.Text = "Per. 5"
        Me.Label104.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Label105
        '
        Me.Label105.AutoSize = True
        Me.Label105.BackColor = System.Drawing.Color.SteelBlue
        Me.Label105.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.Label105.Location = New System.Drawing.Point(459, 25)
        Me.Label105.MaximumSize = New System.Drawing.Size(75, 20)
        Me.Label105.MinimumSize = New System.Drawing.Size(75, 20)
        Me.Label105.Name = "Label105"
        Me.Label105.Size = New System.Drawing.Size(75, 20)
        Me.Label105.TabIndex = 117
        Me.Label105.Text = "Per. 4"
        Me.Label105.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Label106
        '
        Me.Label106.AutoSize = True
        Me.Label106.BackColor = System.Drawing.Color.SteelBlue
        Me.Label106.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.Label106.Location = New System.Drawing.Point(378, 25)
        Me.Label106.MaximumSize = New System.Drawing.Size(75, 20)
        Me.Label106.MinimumSize = New System.Drawing.Size(75, 20)
        Me.Label106.Name = "Label106"
        Me.Label106.Size = New System.Drawing.Size(75, 20)
        Me.Label106.TabIndex = 116
        Me.Label106.Text = "Per. 3"
        Me.Label106.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Label107
        '
        Me.Label107.AutoSize = True
        Me.Label107.BackColor = System.Drawing.Color.SteelBlue
        Me.Label107.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.Label107.Location = New System.Drawing.Point(297, 25)
        Me.Label107.MaximumSize = New System.Drawing.Size(75, 20)
        Me.Label107.MinimumSize = New System.Drawing.Size(75, 20)
        Me.Label107.Name = "Label107"
        Me.Label107.Size = New System.Drawing.Size(75, 20)
        Me.Label107.TabIndex = 115
        Me.Label107.Text = "Per. 2"
        Me.Label107.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Label108
        '
        Me.Label108.AutoSize = True
        Me.Label108.BackColor = System.Drawing.Color.SteelBlue
        Me.Label108.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.Label108.Location = New System.Drawing.Point(8, 215)
        Me.Label108.MaximumSize = New System.Drawing.Size(50, 20)
        Me.Label108.MinimumSize = New System.Drawing.Size(50, 20)
        Me.Label108.Name = "Label108"
        Me.Label108.Size = New System.Drawing.Size(50, 20)
        Me.Label108.TabIndex = 112
        Me.Label108.Text = "3.0A"
        Me.Label108.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Label109
        '
        Me.Label109.AutoSize = True
        Me.Label109.BackColor = System.Drawing.Color.SteelBlue
        Me.Label109.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.Label109.Location = New System.Drawing.Point(8, 95)
        Me.Label109.MaximumSize = New System.Drawing.Size(50, 20)
        Me.Label109.MinimumSize = New System.Drawing.Size(50, 20)
        Me.Label109.Name = "Label109"
        Me.Label109.Size = New System.Drawing.Size(50, 20)
        Me.Label109.TabIndex = 109
        Me.Label109.Text = "2.0DHA"
        Me.Label109.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Label110
        '
        Me.Label110.AutoSize = True
        Me.Label110.BackColor = System.Drawing.Color.SteelBlue
        Me.Label110.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.Label110.Location = New System.Drawing.Point(216, 25)
        Me.Label110.MaximumSize = New System.Drawing.Size(75, 20)
        Me.Label110.MinimumSize = New System.Drawing.Size(75, 20)
        Me.Label110.Name = "Label110"
        Me.Label110.Size = New System.Drawing.Size(75, 20)
        Me.Label110.TabIndex = 108
        Me.Label110.Text = "Per. 1"
        Me.Label110.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Label111
        '
        Me.Label111.AutoSize = True
        Me.Label111.BackColor = System.Drawing.Color.SteelBlue
        Me.Label111.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.Label111.Location = New System.Drawing.Point(6, 56)
        Me.Label111.MaximumSize = New System.Drawing.Size(50, 20)
        Me.Label111.MinimumSize = New System.Drawing.Size(50, 20)
        Me.Label111.Name = "Label111"
        Me.Label111.Size = New System.Drawing.Size(50, 20)
        Me.Label111.TabIndex = 107
        Me.Label111.Text = "2.0A"
        Me.Label111.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Label112
        '
        Me.Label112.AutoSize = True
        Me.Label112.BackColor = System.Drawing.Color.SteelBlue
        Me.Label112.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.Label112.Location = New System.Drawing.Point(6, 25)
        Me.Label112.MaximumSize = New System.Drawing.Size(50, 20)
        Me.Label112.MinimumSize = New System.Drawing.Size(50, 20)
        Me.Label112.Name = "Label112"
        Me.Label112.Size = New System.Drawing.Size(50, 20)
        Me.Label112.TabIndex = 104
        Me.Label112.Text = "Tarifas"
        Me.Label112.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Label113
        '
        Me.Label113.AutoSize = True
        Me.Label113.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label113.ForeColor = System.Drawing.Color.Red
        Me.Label113.Location = New System.Drawing.Point(78, 5)
        Me.Label113.Name = "Label113"
        Me.Label113.Size = New System.Drawing.Size(119, 17)
        Me.Label113.TabIndex = 101
        Me.Label113.Text = "BAJA TENSIÓN"
        '
        'Label182
        '
        Me.Label182.AutoSize = True
        Me.Label182.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label182.Location = New System.Drawing.Point(680, 470)
        Me.Label182.Name = "Label182"
        Me.Label182.Size = New System.Drawing.Size(16, 13)
        Me.Label182.TabIndex = 55
        Me.Label182.Text = "%"
        '
        'txtDatos_0
        '
        Me.txtDatos_0.Location = New System.Drawing.Point(587, 466)
        Me.txtDatos_0.Name = "txtDatos_0"
        Me.txtDatos_0.Size = New System.Drawing.Size(87, 20)
        Me.txtDatos_0.TabIndex = 54
        Me.txtDatos_0.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Label183
        '
        Me.Label183.AutoSize = True
        Me.Label183.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label183.Location = New System.Drawing.Point(404, 470)
        Me.Label183.Name = "Label183"
        Me.Label183.Size = New System.Drawing.Size(177, 13)
        Me.Label183.TabIndex = 53
        Me.Label183.Text = "Impuesto sobre la electricidad"
        '
        'panFondo
        '
        Me.panFondo.Controls.Add(Me.txtDatos_3)
        Me.panFondo.Controls.Add(Me.Label182)
        Me.panFondo.Controls.Add(Me.Label174)
        Me.panFondo.Controls.Add(Me.Panel_33)
        Me.panFondo.Controls.Add(Me.txtDatos_0)
        Me.panFondo.Controls.Add(Me.Label183)
        Me.panFondo.Controls.Add(Me.Panel_32)
        Me.panFondo.Controls.Add(Me.Panel_31)
        Me.panFondo.Dock = System.Windows.Forms.DockStyle.Fill
        Me.panFondo.Location = New System.Drawing.Point(0, 50)
        Me.panFondo.Name = "panFondo"
        Me.panFondo.Size = New System.Drawing.Size(704, 545)
        Me.panFondo.TabIndex = 56
        '
        'ToolStripButton3
        '
        Me.ToolStripButton3.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.ToolStripButton3.Image = CType(resources.GetObject("ToolStripButton3.Image"), System.Drawing.Image)
        Me.ToolStripButton3.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.ToolStripButton3.Name = "ToolStripButton3"
        Me.ToolStripButton3.Size = New System.Drawing.Size(23, 22)
        Me.ToolStripButton3.Text = "ToolStripButton3"
        Me.ToolStripButton3.ToolTipText = "Volver Pantalla Principal"
        '
        'ToolStripButton5
        '
        Me.ToolStripButton5.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.ToolStripButton5.Image = CType(resources.GetObject("ToolStripButton5.Image"), System.Drawing.Image)
        Me.ToolStripButton5.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.ToolStripButton5.Name = "ToolStripButton5"
        Me.ToolStripButton5.Size = New System.Drawing.Size(23, 22)
        Me.ToolStripButton5.Text = "ToolStripButton5"
        Me.ToolStripButton5.ToolTipText = "Abrir Tarifas"
        '
        'ToolStripButton1
        '
        Me.ToolStripButton1.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.ToolStripButton1.Image = CType(resources.GetObject("ToolStripButton1.Image"), System.Drawing.Image)
        Me.ToolStripButton1.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.ToolStripButton1.Name = "ToolStripButton1"
        Me.ToolStripButton1.Size = New System.Drawing.Size(23, 22)
        Me.ToolStripButton1.Text = "ToolStripButton1"
        Me.ToolStripButton1.ToolTipText = "Guardar Tarifas"
        '
        'ToolStripButton6
        '
        Me.ToolStripButton6.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.ToolStripButton6.Image = CType(resources.GetObject("ToolStripButton6.Image"), System.Drawing.Image)
        Me.ToolStripButton6.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.ToolStripButton6.Name = "ToolStripButton6"
        Me.ToolStripButton6.Size = New System.Drawing.Size(23, 22)
        Me.ToolStripButton6.Text = "ToolStripButton6"
        Me.ToolStripButton6.ToolTipText = "Guardar Tarifas Como"
        '
        'ToolStripButton2
        '
        Me.ToolStripButton2.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.ToolStripButton2.Image = CType(resources.GetObject("ToolStripButton2.Image"), System.Drawing.Image)
        Me.ToolStripButton2.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.ToolStripButton2.Name = "ToolStripButton2"
        Me.ToolStripButton2.Size = New System.Drawing.Size(23, 22)
        Me.ToolStripButton2.Text = "ToolStripButton2"
        Me.ToolStripButton2.ToolTipText = "Imprimir Tarifas"
        '
        'ToolStripButton4
        '
        Me.ToolStripButton4.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.ToolStripButton4.Image = CType(resources.GetObject("ToolStripButton4.Image"), System.Drawing.Image)
        Me.ToolStripButton4.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.ToolStripButton4.Name = "ToolStripButton4"
        Me.ToolStripButton4.Size = New System.Drawing.Size(23, 22)
        Me.ToolStripButton4.Text = "ToolStripButton4"
        Me.ToolStripButton4.ToolTipText = "Acerca de..."
        '
        'lblArchivo
        '
        Me.lblArchivo.Dock = System.Windows.Forms.DockStyle.Top
        Me.lblArchivo.ForeColor = System.Drawing.Color.Maroon
        Me.lblArchivo.Location = New System.Drawing.Point(0, 25)
        Me.lblArchivo.Name = "lblArchivo"
        Me.lblArchivo.Size = New System.Drawing.Size(704, 25)
        Me.lblArchivo.TabIndex = 57
        Me.lblArchivo.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'frmTarifas
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.Ivory
        Me.ClientSize = New System.Drawing.Size(704, 595)
        Me.Controls.Add(Me.panFondo)
        Me.Controls.Add(Me.lblArchivo)
        Me.Controls.Add(Me.ToolStrip1)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmTarifas"
        Me.ShowInTaskbar = False
        Me.Text = "Actualización Precio Tarifas"
        Me.ToolStrip1.ResumeLayout(False)
        Me.ToolStrip1.PerformLayout()
        Me.Panel_33.ResumeLayout(False)
        Me.Panel_33.PerformLayout()
        Me.Panel_32.ResumeLayout(False)
        Me.Panel_32.PerformLayout()
        Me.Panel_31.ResumeLayout(False)
        Me.Panel_31.PerformLayout()
        Me.panFondo.ResumeLayout(False)
        Me.panFondo.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents ToolStrip1 As System.Windows.Forms.ToolStrip
    Friend WithEvents ToolStripButton1 As System.Windows.Forms.ToolStripButton
    Friend WithEvents ToolStripButton2 As System.Windows.Forms.ToolStripButton
    Friend WithEvents ToolStripButton3 As System.Windows.Forms.ToolStripButton
    Friend WithEvents ToolStripButton4 As System.Windows.Forms.ToolStripButton
    Friend WithEvents ToolTip1 As System.Windows.Forms.ToolTip
    Friend WithEvents Label182 As System.Windows.Forms.Label
    Friend WithEvents txtDatos_0 As System.Windows.Forms.TextBox
    Friend WithEvents Label183 As System.Windows.Forms.Label
    Friend WithEvents Panel_31 As System.Windows.Forms.Panel
    Friend WithEvents Label25 As System.Windows.Forms.Label
    Friend WithEvents Label92 As System.Windows.Forms.Label
    Friend WithEvents Label93 As System.Windows.Forms.Label
    Friend WithEvents Label94 As System.Windows.Forms.Label
    Friend WithEvents txtTarifaBaja_324 As System.Windows.Forms.TextBox
    Friend WithEvents txtTarifaBaja_323 As System.Windows.Forms.TextBox
    Friend WithEvents txtTarifaBaja_318 As System.Windows.Forms.TextBox
    Friend WithEvents txtTarifaBaja_317 As System.Windows.Forms.TextBox
    Friend WithEvents txtTarifaBaja_316 As System.Windows.Forms.TextBox
    Friend WithEvents txtTarifaBaja_315 As System.Windows.Forms.TextBox
    Friend WithEvents Label95 As System.Windows.Forms.Label
    Friend WithEvents Label96 As System.Windows.Forms.Label
    Friend WithEvents Label97 As System.Windows.Forms.Label
    Friend WithEvents Label98 As System.Windows.Forms.Label
    Friend WithEvents Label99 As System.Windows.Forms.Label
    Friend WithEvents Label100 As System.Windows.Forms.Label
    Friend WithEvents Label101 As System.Windows.Forms.Label
    Friend WithEvents Label102 As System.Windows.Forms.Label
    Friend WithEvents txtTarifaBaja_327 As System.Windows.Forms.TextBox
    Friend WithEvents txtTarifaBaja_325 As System.Windows.Forms.TextBox
    Friend WithEvents txtTarifaBaja_320 As System.Windows.Forms.TextBox
    Friend WithEvents txtTarifaBaja_319 As System.Windows.Forms.TextBox
    Friend WithEvents txtTarifaBaja_322 As System.Windows.Forms.TextBox
    Friend WithEvents txtTarifaBaja_321 As System.Windows.Forms.TextBox
    Friend WithEvents txtTarifaBaja_314 As System.Windows.Forms.TextBox
    Friend WithEvents txtTarifaBaja_313 As System.Windows.Forms.TextBox
    Friend WithEvents txtTarifaBaja_328 As System.Windows.Forms.TextBox
    Friend WithEvents txtTarifaBaja_326 As System.Windows.Forms.TextBox
    Friend WithEvents txtTarifaBaja_312 As System.Windows.Forms.TextBox
    Friend WithEvents txtTarifaBaja_311 As System.Windows.Forms.TextBox
    Friend WithEvents Label103 As System.Windows.Forms.Label
    Friend WithEvents Label104 As System.Windows.Forms.Label
    Friend WithEvents Label105 As System.Windows.Forms.Label
    Friend WithEvents Label106 As System.Windows.Forms.Label
    Friend WithEvents Label107 As System.Windows.Forms.Label
    Friend WithEvents Label108 As System.Windows.Forms.Label
    Friend WithEvents Label109 As System.Windows.Forms.Label
    Friend WithEvents Label110 As System.Windows.Forms.Label
    Friend WithEvents Label111 As System.Windows.Forms.Label
    Friend WithEvents Label112 As System.Windows.Forms.Label
    Friend WithEvents Label113 As System.Windows.Forms.Label
    Friend WithEvents txtDatos_3 As System.Windows.Forms.TextBox
    Friend WithEvents Label174 As System.Windows.Forms.Label
    Friend WithEvents Panel_33 As System.Windows.Forms.Panel
    Friend WithEvents Label128 As System.Windows.Forms.Label
    Friend WithEvents Label129 As System.Windows.Forms.Label
    Friend WithEvents Label130 As System.Windows.Forms.Label
    Friend WithEvents Label131 As System.Windows.Forms.Label
    Friend WithEvents Label132 As System.Windows.Forms.Label
    Friend WithEvents Label170 As System.Windows.Forms.Label
    Friend WithEvents Label171 As System.Windows.Forms.Label
    Friend WithEvents Label172 As System.Windows.Forms.Label
    Friend WithEvents txtReactiva_314 As System.Windows.Forms.TextBox
    Friend WithEvents txtReactiva_312 As System.Windows.Forms.TextBox
    Friend WithEvents txtReactiva_313 As System.Windows.Forms.TextBox
    Friend WithEvents txtReactiva_311 As System.Windows.Forms.TextBox
    Friend WithEvents Label173 As System.Windows.Forms.Label
    Friend WithEvents Panel_32 As System.Windows.Forms.Panel
    Friend WithEvents Label114 As System.Windows.Forms.Label
    Friend WithEvents Label115 As System.Windows.Forms.Label
    Friend WithEvents Label116 As System.Windows.Forms.Label
    Friend WithEvents Label117 As System.Windows.Forms.Label
    Friend WithEvents txtTarifaAlta_317 As System.Windows.Forms.TextBox
    Friend WithEvents txtTarifaAlta_320 As System.Windows.Forms.TextBox
    Friend WithEvents txtTarifaAlta_313 As System.Windows.Forms.TextBox
    Friend WithEvents txtTarifaAlta_316 As System.Windows.Forms.TextBox
    Friend WithEvents txtTarifaAlta_312 As System.Windows.Forms.TextBox
    Friend WithEvents txtTarifaAlta_315 As System.Windows.Forms.TextBox
    Friend WithEvents txtTarifaAlta_319 As System.Windows.Forms.TextBox
    Friend WithEvents txtTarifaAlta_311 As System.Windows.Forms.TextBox
    Friend WithEvents txtTarifaAlta_327 As System.Windows.Forms.TextBox
    Friend WithEvents txtTarifaAlta_323 As System.Windows.Forms.TextBox
    Friend WithEvents txtTarifaAlta_325 As System.Windows.Forms.TextBox
    Friend WithEvents txtTarifaAlta_321 As System.Windows.Forms.TextBox
    Friend WithEvents txtTarifaAlta_326 As System.Windows.Forms.TextBox
    Friend WithEvents txtTarifaAlta_324 As System.Windows.Forms.TextBox
    Friend WithEvents txtTarifaAlta_328 As System.Windows.Forms.TextBox
    Friend WithEvents txtTarifaAlta_322 As System.Windows.Forms.TextBox
    Friend WithEvents txtTarifaAlta_318 As System.Windows.Forms.TextBox
    Friend WithEvents txtTarifaAlta_314 As System.Windows.Forms.TextBox
    Friend WithEvents Label118 As System.Windows.Forms.Label
    Friend WithEvents Label119 As System.Windows.Forms.Label
    Friend WithEvents Label120 As System.Windows.Forms.Label
    Friend WithEvents Label121 As System.Windows.Forms.Label
    Friend WithEvents Label122 As System.Windows.Forms.Label
    Friend WithEvents Label123 As System.Windows.Forms.Label
    Friend WithEvents Label124 As System.Windows.Forms.Label
    Friend WithEvents Label125 As System.Windows.Forms.Label
    Friend WithEvents Label126 As System.Windows.Forms.Label
    Friend WithEvents Label127 As System.Windows.Forms.Label
    Friend WithEvents ToolStripSeparator1 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents ToolStripButton5 As System.Windows.Forms.ToolStripButton
    Friend WithEvents ToolStripButton6 As System.Windows.Forms.ToolStripButton
    Friend WithEvents ToolStripSeparator2 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents panFondo As System.Windows.Forms.Panel
    Friend WithEvents lblArchivo As System.Windows.Forms.Label
End Class
