<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmOperMDT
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmOperMDT))
        Me.CheckBox3 = New System.Windows.Forms.CheckBox()
        Me.btnCerrar = New System.Windows.Forms.Button()
        Me.GroupBox1 = New System.Windows.Forms.GroupBox()
        Me.grdMDT_5 = New System.Windows.Forms.GroupBox()
        Me.btnMDT_5 = New System.Windows.Forms.Button()
        Me.lblMDT_5 = New System.Windows.Forms.Label()
        Me.chkMDT_5 = New System.Windows.Forms.CheckBox()
        Me.grdMDT_4 = New System.Windows.Forms.GroupBox()
        Me.btnMDT_4 = New System.Windows.Forms.Button()
        Me.lblMDT_4 = New System.Windows.Forms.Label()
        Me.chkMDT_4 = New System.Windows.Forms.CheckBox()
        Me.grdMDT_3 = New System.Windows.Forms.GroupBox()
        Me.btnMDT_3 = New System.Windows.Forms.Button()
        Me.lblMDT_3 = New System.Windows.Forms.Label()
        Me.chkMDT_3 = New System.Windows.Forms.CheckBox()
        Me.grdMDT_2 = New System.Windows.Forms.GroupBox()
        Me.btnMDT_2 = New System.Windows.Forms.Button()
        Me.lblMDT_2 = New System.Windows.Forms.Label()
        Me.chkMDT_2 = New System.Windows.Forms.CheckBox()
        Me.grdMDT_1 = New System.Windows.Forms.GroupBox()
        Me.btnMDT_1 = New System.Windows.Forms.Button()
        Me.lblMDT_1 = New System.Windows.Forms.Label()
        Me.chkMDT_1 = New System.Windows.Forms.CheckBox()
        Me.CtlPanelRelleno4 = New braraZo.ctlPanelRelleno()
        Me.ListBox1 = New System.Windows.Forms.ListBox()
        Me.picTitulo_1 = New System.Windows.Forms.Panel()
        Me.lblTitulo = New System.Windows.Forms.Label()
        Me.Button1 = New System.Windows.Forms.Button()
        Me.GroupBox1.SuspendLayout()
        Me.grdMDT_5.SuspendLayout()
        Me.grdMDT_4.SuspendLayout()
        Me.grdMDT_3.SuspendLayout()
        Me.grdMDT_2.SuspendLayout()
        Me.grdMDT_1.SuspendLayout()
        Me.CtlPanelRelleno4.SuspendLayout()
        Me.picTitulo_1.SuspendLayout()
        Me.SuspendLayout()
        '
        'CheckBox3
        '
        Me.CheckBox3.Appearance = System.Windows.Forms.Appearance.Button
        Me.CheckBox3.ForeColor = System.Drawing.Color.Green
        Me.CheckBox3.Location = New System.Drawing.Point(134, 252)
        Me.CheckBox3.Name = "CheckBox3"
        Me.CheckBox3.Size = New System.Drawing.Size(75, 25)
        Me.CheckBox3.TabIndex = 32
        Me.CheckBox3.Text = "Activar"
        Me.CheckBox3.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.CheckBox3.UseVisualStyleBackColor = True
        '
        'btnCerrar
        '
        Me.btnCerrar.Location = New System.Drawing.Point(226, 252)
        Me.btnCerrar.Name = "btnCerrar"
        Me.btnCerrar.Size = New System.Drawing.Size(75, 25)
        Me.btnCerrar.TabIndex = 31
        Me.btnCerrar.Text = "Cerrar"
        Me.btnCerrar.UseVisualStyleBackColor = True
        '
        'GroupBox1
        '
        Me.GroupBox1.Controls.Add(Me.grdMDT_5)
        Me.GroupBox1.Controls.Add(Me.grdMDT_4)
        Me.GroupBox1.Controls.Add(Me.grdMDT_3)
        Me.GroupBox1.Controls.Add(Me.grdMDT_2)
        Me.GroupBox1.Controls.Add(Me.grdMDT_1)
        Me.GroupBox1.Dock = System.Windows.Forms.DockStyle.Top
        Me.GroupBox1.Location = New System.Drawing.Point(0, 0)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(435, 241)
        Me.GroupBox1.TabIndex = 33
        Me.GroupBox1.TabStop = False
        Me.GroupBox1.Text = "Valores medios de rejillas MDT del polígono seleccionado en la Vista"
        '
        'grdMDT_5
        '
        Me.grdMDT_5.Controls.Add(Me.btnMDT_5)
        Me.grdMDT_5.Controls.Add(Me.lblMDT_5)
        Me.grdMDT_5.Controls.Add(Me.chkMDT_5)
        Me.grdMDT_5.Dock = System.Windows.Forms.DockStyle.Top
        Me.grdMDT_5.Location = New System.Drawing.Point(3, 192)
        Me.grdMDT_5.Name = "grdMDT_5"
        Me.grdMDT_5.Size = New System.Drawing.Size(429, 44)
        Me.grdMDT_5.TabIndex = 6
        Me.grdMDT_5.TabStop = False
        '
        'btnMDT_5
        '
        Me.btnMDT_5.BackColor = System.Drawing.SystemColors.Control
        Me.btnMDT_5.BackgroundImage = CType(resources.GetObject("btnMDT_5.BackgroundImage"), System.Drawing.Image)
        Me.btnMDT_5.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Center
        Me.btnMDT_5.Location = New System.Drawing.Point(256, 15)
        Me.btnMDT_5.Name = "btnMDT_5"
        Me.btnMDT_5.Size = New System.Drawing.Size(20, 20)
        Me.btnMDT_5.TabIndex = 2
        Me.btnMDT_5.UseVisualStyleBackColor = False
        '
        'lblMDT_5
        '
        Me.lblMDT_5.AutoSize = True
        Me.lblMDT_5.Location = New System.Drawing.Point(280, 19)
        Me.lblMDT_5.Name = "lblMDT_5"
        Me.lblMDT_5.Size = New System.Drawing.Size(39, 13)
        Me.lblMDT_5.TabIndex = 1
        Me.lblMDT_5.Text = "Label4"
        '
        'chkMDT_5
        '
        Me.chkMDT_5.AutoSize = True
        Me.chkMDT_5.Location = New System.Drawing.Point(8, 15)
        Me.chkMDT_5.Name = "chkMDT_5"
        Me.chkMDT_5.Size = New System.Drawing.Size(221, 17)
        Me.chkMDT_5.TabIndex = 0
        Me.chkMDT_5.Text = "Modelo digital de usos del suelo 1:25.000"
        Me.chkMDT_5.UseVisualStyleBackColor = True
        '
        'grdMDT_4
        '
        Me.grdMDT_4.Controls.Add(Me.btnMDT_4)
        Me.grdMDT_4.Controls.Add(Me.lblMDT_4)
        Me.grdMDT_4.Controls.Add(Me.chkMDT_4)
        Me.grdMDT_4.Dock = System.Windows.Forms.DockStyle.Top
        Me.grdMDT_4.Location = New System.Drawing.Point(3, 148)
        Me.grdMDT_4.Name = "grdMDT_4"
        Me.grdMDT_4.Size = New System.Drawing.Size(429, 44)
        Me.grdMDT_4.TabIndex = 5
        Me.grdMDT_4.TabStop = False
        '
        'btnMDT_4
        '
        Me.btnMDT_4.BackColor = System.Drawing.SystemColors.Control
        Me.btnMDT_4.BackgroundImage = CType(resources.GetObject("btnMDT_4.BackgroundImage"), System.Drawing.Image)
        Me.btnMDT_4.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Center
        Me.btnMDT_4.Location = New System.Drawing.Point(256, 15)
        Me.btnMDT_4.Name = "btnMDT_4"
        Me.btnMDT_4.Size = New System.Drawing.Size(20, 20)
        Me.btnMDT_4.TabIndex = 2
        Me.btnMDT_4.UseVisualStyleBackColor = False
        '
        'lblMDT_4
        '
        Me.lblMDT_4.AutoSize = True
        Me.lblMDT_4.Location = New System.Drawing.Point(280, 19)
        Me.lblMDT_4.Name = "lblMDT_4"
        Me.lblMDT_4.Size = New System.Drawing.Size(39, 13)
        Me.lblMDT_4.TabIndex = 1
        Me.lblMDT_4.Text = "Label3"
        '
        'chkMDT_4
        '
        Me.chkMDT_4.AutoSize = True
        Me.chkMDT_4.Location = New System.Drawing.Point(8, 15)
        Me.chkMDT_4.Name = "chkMDT_4"
        Me.chkMDT_4.Size = New System.Drawing.Size(219, 17)
        Me.chkMDT_4.TabIndex = 0
        Me.chkMDT_4.Text = "Modelo digital de permeabilidad 1:25.000"
        Me.chkMDT_4.UseVisualStyleBackColor = True
        '
        'grdMDT_3
        '
        Me.grdMDT_3.Controls.Add(Me.btnMDT_3)
        Me.grdMDT_3.Controls.Add(Me.lblMDT_3)
        Me.grdMDT_3.Controls.Add(Me.chkMDT_3)
        Me.grdMDT_3.Dock = System.Windows.Forms.DockStyle.Top
        Me.grdMDT_3.Location = New System.Drawing.Point(3, 104)
        Me.grdMDT_3.Name = "grdMDT_3"
        Me.grdMDT_3.Size = New System.Drawing.Size(429, 44)
        Me.grdMDT_3.TabIndex = 4
        Me.grdMDT_3.TabStop = False
        '
        'btnMDT_3
        '
        Me.btnMDT_3.BackColor = System.Drawing.SystemColors.Control
        Me.btnMDT_3.BackgroundImage = CType(resources.GetObject("btnMDT_3.BackgroundImage"), System.Drawing.Image)
        Me.btnMDT_3.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Center
        Me.btnMDT_3.Location = New System.Drawing.Point(256, 15)
        Me.btnMDT_3.Name = "btnMDT_3"
        Me.btnMDT_3.Size = New System.Drawing.Size(20, 20)
        Me.btnMDT_3.TabIndex = 2
        Me.btnMDT_3.UseVisualStyleBackColor = False
        '
        'lblMDT_3
        '
        Me.lblMDT_3.AutoSize = True
        Me.lblMDT_3.Location = New System.Drawing.Point(280, 19)
        Me.lblMDT_3.Name = "lblMDT_3"
        Me.lblMDT_3.Size = New System.Drawing.Size(39, 13)
        Me.lblMDT_3.TabIndex = 1
        Me.lblMDT_3.Text = "Label2"
        '
        'chkMDT_3
        '
        Me.chkMDT_3.AutoSize = True
        Me.chkMDT_3.Location = New System.Drawing.Point(8, 15)
        Me.chkMDT_3.Name = "chkMDT_3"
        Me.chkMDT_3.Size = New System.Drawing.Size(209, 17)
        Me.chkMDT_3.TabIndex = 0
        Me.chkMDT_3.Text = "Modelo digital de nº de curva 1:25.000"
        Me.chkMDT_3.UseVisualStyleBackColor = True
        '
        'grdMDT_2
        '
        Me.grdMDT_2.Controls.Add(Me.btnMDT_2)
        Me.grdMDT_2.Controls.Add(Me.lblMDT_2)
        Me.grdMDT_2.Controls.Add(Me.chkMDT_2)
        Me.grdMDT_2.Dock = System.Windows.Forms.DockStyle.Top
        Me.grdMDT_2.Location = New System.Drawing.Point(3, 60)
        Me.grdMDT_2.Name = "grdMDT_2"
        Me.grdMDT_2.Size = New System.Drawing.Size(429, 44)
        Me.grdMDT_2.TabIndex = 3
        Me.grdMDT_2.TabStop = False
        '
        'btnMDT_2
        '
        Me.btnMDT_2.BackColor = System.Drawing.SystemColors.Control
        Me.btnMDT_2.BackgroundImage = CType(resources.GetObject("btnMDT_2.BackgroundImage"), System.Drawing.Image)
        Me.btnMDT_2.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Center
        Me.btnMDT_2.Location = New System.Drawing.Point(256, 15)
        Me.btnMDT_2.Name = "btnMDT_2"
        Me.btnMDT_2.Size = New System.Drawing.Size(20, 20)
        Me.btnMDT_2.TabIndex = 2
        Me.btnMDT_2.UseVisualStyleBackColor = False
        '
        'lblMDT_2
        '
        Me.lblMDT_2.AutoSize = True
        Me.lblMDT_2.Location = New System.Drawing.Point(280, 19)
        Me.lblMDT_2.Name = "lblMDT_2"
        Me.lblMDT_2.Size = New System.Drawing.Size(39, 13)
        Me.lblMDT_2.TabIndex = 1
        Me.lblMDT_2.Text = "Label1"
        '
        'chkMDT_2
        '
        Me.chkMDT_2.AutoSize = True
        Me.chkMDT_2.Location = New System.Drawing.Point(8, 15)
        Me.chkMDT_2.Name = "chkMDT_2"
        Me.chkMDT_2.Size = New System.Drawing.Size(206, 17)
        Me.chkMDT_2.TabIndex = 0
        Me.chkMDT_2.Text = "Modelo digital de pendientes 1:25.000"
        Me.chkMDT_2.UseVisualStyleBackColor = True
        '
        'grdMDT_1
        '
        Me.grdMDT_1.Controls.Add(Me.btnMDT_1)
        Me.grdMDT_1.Controls.Add(Me.lblMDT_1)
        Me.grdMDT_1.Controls.Add(Me.chkMDT_1)
        Me.grdMDT_1.Dock = System.Windows.Forms.DockStyle.Top
        Me.grdMDT_1.Location = New System.Drawing.Point(3, 16)
        Me.grdMDT_1.Name = "grdMDT_1"
        Me.grdMDT_1.Size = New System.Drawing.Size(429, 44)
        Me.grdMDT_1.TabIndex = 2
        Me.grdMDT_1.TabStop = False
        '
        'btnMDT_1
        '
        Me.btnMDT_1.BackColor = System.Drawing.SystemColors.Control
        Me.btnMDT_1.BackgroundImage = CType(resources.GetObject("btnMDT_1.BackgroundImage"), System.Drawing.Image)
        Me.btnMDT_1.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Center
        Me.btnMDT_1.Location = New System.Drawing.Point(256, 15)
        Me.btnMDT_1.Name = "btnMDT_1"
        Me.btnMDT_1.Size = New System.Drawing.Size(20, 20)
        Me.btnMDT_1.TabIndex = 2
        Me.btnMDT_1.UseVisualStyleBackColor = False
        '
        'lblMDT_1
        '
        Me.lblMDT_1.AutoSize = True
        Me.lblMDT_1.Location = New System.Drawing.Point(280, 19)
        Me.lblMDT_1.Name = "lblMDT_1"
        Me.lblMDT_1.Size = New System.Drawing.Size(39, 13)
        Me.lblMDT_1.TabIndex = 1
        Me.lblMDT_1.Text = "Label1"
        '
        'chkMDT_1
        '
        Me.chkMDT_1.AutoSize = True
        Me.chkMDT_1.Location = New System.Drawing.Point(8, 15)
        Me.chkMDT_1.Name = "chkMDT_1"
        Me.chkMDT_1.Size = New System.Drawing.Size(211, 17)
        Me.chkMDT_1.TabIndex = 0
        Me.chkMDT_1.Text = "Modelo digital de elevaciones 1:25.000"
        Me.chkMDT_1.UseVisualStyleBackColor = True
        '
        'CtlPanelRelleno4
        '
        Me.CtlPanelRelleno4.BackColor = System.Drawing.Color.Transparent
        Me.CtlPanelRelleno4.BackColor1 = System.Drawing.Color.FromArgb(CType(CType(221, Byte), Integer), CType(CType(236, Byte), Integer), CType(CType(254, Byte), Integer))
        Me.CtlPanelRelleno4.BackColor2 = System.Drawing.Color.Transparent
        Me.CtlPanelRelleno4.Controls.Add(Me.ListBox1)
        Me.CtlPanelRelleno4.Controls.Add(Me.picTitulo_1)
        Me.CtlPanelRelleno4.DegradadoCentral = True
        Me.CtlPanelRelleno4.Gradiente = funGDI.funRelleno.tipoGradiente.Transparente_horizontal
        Me.CtlPanelRelleno4.Location = New System.Drawing.Point(259, 292)
        Me.CtlPanelRelleno4.Name = "CtlPanelRelleno4"
        Me.CtlPanelRelleno4.Size = New System.Drawing.Size(170, 103)
        Me.CtlPanelRelleno4.TabIndex = 93
        Me.CtlPanelRelleno4.Visible = False
        '
        'ListBox1
        '
        Me.ListBox1.BackColor = System.Drawing.Color.AliceBlue
        Me.ListBox1.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.ListBox1.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.ListBox1.FormattingEnabled = True
        Me.ListBox1.Location = New System.Drawing.Point(0, 25)
        Me.ListBox1.MultiColumn = True
        Me.ListBox1.Name = "ListBox1"
        Me.ListBox1.SelectionMode = System.Windows.Forms.SelectionMode.None
        Me.ListBox1.Size = New System.Drawing.Size(170, 78)
        Me.ListBox1.TabIndex = 3
        '
        'picTitulo_1
        '
        Me.picTitulo_1.BackColor = System.Drawing.Color.Transparent
        Me.picTitulo_1.Controls.Add(Me.lblTitulo)
        Me.picTitulo_1.Controls.Add(Me.Button1)
        Me.picTitulo_1.Dock = System.Windows.Forms.DockStyle.Top
        Me.picTitulo_1.Location = New System.Drawing.Point(0, 0)
        Me.picTitulo_1.Name = "picTitulo_1"
        Me.picTitulo_1.Size = New System.Drawing.Size(170, 15)
        Me.picTitulo_1.TabIndex = 2
        '
        'lblTitulo
        '
        Me.lblTitulo.BackColor = System.Drawing.Color.Transparent
        Me.lblTitulo.Dock = System.Windows.Forms.DockStyle.Fill
        Me.lblTitulo.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblTitulo.ForeColor = System.Drawing.Color.DarkBlue
        Me.lblTitulo.Location = New System.Drawing.Point(0, 0)
        Me.lblTitulo.Name = "lblTitulo"
        Me.lblTitulo.Size = New System.Drawing.Size(155, 15)
        Me.lblTitulo.TabIndex = 1
        Me.lblTitulo.Text = "Frecuencia de valores"
        Me.lblTitulo.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Button1
        '
        Me.Button1.BackColor = System.Drawing.Color.Transparent
        Me.Button1.BackgroundImage = CType(resources.GetObject("Button1.BackgroundImage"), System.Drawing.Image)
        Me.Button1.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.Button1.Dock = System.Windows.Forms.DockStyle.Right
        Me.Button1.Location = New System.Drawing.Point(155, 0)
        Me.Button1.Name = "Button1"
        Me.Button1.Size = New System.Drawing.Size(15, 15)
        Me.Button1.TabIndex = 0
        Me.Button1.UseVisualStyleBackColor = False
        '
        'frmOperMDT
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(435, 412)
        Me.Controls.Add(Me.CtlPanelRelleno4)
        Me.Controls.Add(Me.GroupBox1)
        Me.Controls.Add(Me.CheckBox3)
        Me.Controls.Add(Me.btnCerrar)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmOperMDT"
        Me.ShowInTaskbar = False
        Me.Text = "Cálculo automático con MDT sobre la capa activa de la Vista"
        Me.GroupBox1.ResumeLayout(False)
        Me.grdMDT_5.ResumeLayout(False)
        Me.grdMDT_5.PerformLayout()
        Me.grdMDT_4.ResumeLayout(False)
        Me.grdMDT_4.PerformLayout()
        Me.grdMDT_3.ResumeLayout(False)
        Me.grdMDT_3.PerformLayout()
        Me.grdMDT_2.ResumeLayout(False)
        Me.grdMDT_2.PerformLayout()
        Me.grdMDT_1.ResumeLayout(False)
        Me.grdMDT_1.PerformLayout()
        Me.CtlPanelRelleno4.ResumeLayout(False)
        Me.picTitulo_1.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
    Public WithEvents CheckBox3 As System.Windows.Forms.CheckBox
    Friend WithEvents btnCerrar As System.Windows.Forms.Button
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents chkMDT_1 As System.Windows.Forms.CheckBox
    Friend WithEvents grdMDT_1 As System.Windows.Forms.GroupBox
    Friend WithEvents lblMDT_1 As System.Windows.Forms.Label
    Friend WithEvents CtlPanelRelleno4 As braraZo.ctlPanelRelleno
    Friend WithEvents picTitulo_1 As System.Windows.Forms.Panel
    Friend WithEvents lblTitulo As System.Windows.Forms.Label
    Friend WithEvents Button1 As System.Windows.Forms.Button
    Friend WithEvents ListBox1 As System.Windows.Forms.ListBox
    Friend WithEvents btnMDT_1 As System.Windows.Forms.Button
    Friend WithEvents grdMDT_3 As System.Windows.Forms.GroupBox
    Friend WithEvents btnMDT_3 As System.Windows.Forms.Button
    Friend WithEvents lblMDT_3 As System.Windows.Forms.Label
    Friend WithEvents chkMDT_3 As System.Windows.Forms.CheckBox
    Friend WithEvents grdMDT_2 As System.Windows.Forms.GroupBox
    Friend WithEvents btnMDT_2 As System.Windows.Forms.Button
    Friend WithEvents lblMDT_2 As System.Windows.Forms.Label
    Friend WithEvents chkMDT_2 As System.Windows.Forms.CheckBox
    Friend WithEvents grdMDT_5 As System.Windows.Forms.GroupBox
    Friend WithEvents btnMDT_5 As System.Windows.Forms.Button
    Friend WithEvents lblMDT_5 As System.Windows.Forms.Label
    Friend WithEvents chkMDT_5 As System.Windows.Forms.CheckBox
    Friend WithEvents grdMDT_4 As System.Windows.Forms.GroupBox
    Friend WithEvents btnMDT_4 As System.Windows.Forms.Button
    Friend WithEvents lblMDT_4 As System.Windows.Forms.Label
    Friend WithEvents chkMDT_4 As System.Windows.Forms.CheckBox
End Class
