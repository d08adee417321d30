<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmHerraGrafo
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmHerraGrafo))
        Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
        Me.ctlBoton_0 = New braraZo.ctlBotonPer()
        Me.CtlPanelRelleno1 = New braraZo.ctlPanelRelleno()
        Me.panBotones = New System.Windows.Forms.Panel()
        Me.panBoton_D = New System.Windows.Forms.Panel()
        Me.ctlBotonHer_1 = New braraZo.ctlBotonPer()
        Me.panBoton_C = New System.Windows.Forms.Panel()
        Me.ctlBotonHer_3 = New braraZo.ctlBotonPer()
        Me.panBoton_I = New System.Windows.Forms.Panel()
        Me.ctlBotonHer_2 = New braraZo.ctlBotonPer()
        Me.Grid0 = New braraZo.Grid()
        Me.ToolStrip1 = New System.Windows.Forms.ToolStrip()
        Me.tsBot_1 = New System.Windows.Forms.ToolStripButton()
        Me.ToolStripSeparator1 = New System.Windows.Forms.ToolStripSeparator()
        Me.tsBot_2 = New System.Windows.Forms.ToolStripButton()
        Me.tsBot_3 = New System.Windows.Forms.ToolStripButton()
        Me.tsBot_4 = New System.Windows.Forms.ToolStripButton()
        Me.ToolStripSeparator2 = New System.Windows.Forms.ToolStripSeparator()
        Me.tsBot_5 = New System.Windows.Forms.ToolStripButton()
        Me.tsBot_6 = New System.Windows.Forms.ToolStripButton()
        Me.CtlPanelRelleno1.SuspendLayout()
        Me.panBotones.SuspendLayout()
        Me.panBoton_D.SuspendLayout()
        Me.panBoton_C.SuspendLayout()
        Me.panBoton_I.SuspendLayout()
        Me.Grid0.SuspendLayout()
        Me.ToolStrip1.SuspendLayout()
        Me.SuspendLayout()
        '
        'ctlBoton_0
        '
        Me.ctlBoton_0.BackColor1 = System.Drawing.Color.FromArgb(CType(CType(221, Byte), Integer), CType(CType(236, Byte), Integer), CType(CType(254, Byte), Integer))
        Me.ctlBoton_0.BackColor2 = System.Drawing.Color.FromArgb(CType(CType(129, Byte), Integer), CType(CType(169, Byte), Integer), CType(CType(226, Byte), Integer))
        Me.ctlBoton_0.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Center
        Me.ctlBoton_0.DegradadoCentral = False
        Me.ctlBoton_0.DialogResult = System.Windows.Forms.DialogResult.None
        Me.ctlBoton_0.Gradiente = funGDI.funRelleno.tipoGradiente.Vertical
        Me.ctlBoton_0.Index = 0
        Me.ctlBoton_0.Location = New System.Drawing.Point(5, 5)
        Me.ctlBoton_0.Name = "ctlBoton_0"
        Me.ctlBoton_0.Seleccionado = False
        Me.ctlBoton_0.Size = New System.Drawing.Size(30, 30)
        Me.ctlBoton_0.TabIndex = 0
        Me.ctlBoton_0.Tipo = braraZo.ctlBotonPer.FormaBoton.Normal
        Me.ToolTip1.SetToolTip(Me.ctlBoton_0, "Activar/desactivar herramientas")
        '
        'CtlPanelRelleno1
        '
        Me.CtlPanelRelleno1.BackColor1 = System.Drawing.Color.FromArgb(CType(CType(221, Byte), Integer), CType(CType(236, Byte), Integer), CType(CType(254, Byte), Integer))
        Me.CtlPanelRelleno1.BackColor2 = System.Drawing.Color.FromArgb(CType(CType(129, Byte), Integer), CType(CType(169, Byte), Integer), CType(CType(226, Byte), Integer))
        Me.CtlPanelRelleno1.Controls.Add(Me.panBotones)
        Me.CtlPanelRelleno1.Controls.Add(Me.Grid0)
        Me.CtlPanelRelleno1.DegradadoCentral = False
        Me.CtlPanelRelleno1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.CtlPanelRelleno1.Gradiente = funGDI.funRelleno.tipoGradiente.Vertical
        Me.CtlPanelRelleno1.Location = New System.Drawing.Point(24, 0)
        Me.CtlPanelRelleno1.Name = "CtlPanelRelleno1"
        Me.CtlPanelRelleno1.Size = New System.Drawing.Size(193, 275)
        Me.CtlPanelRelleno1.TabIndex = 1
        '
        'panBotones
        '
        Me.panBotones.BackColor = System.Drawing.Color.Transparent
        Me.panBotones.Controls.Add(Me.panBoton_D)
        Me.panBotones.Controls.Add(Me.panBoton_C)
        Me.panBotones.Controls.Add(Me.panBoton_I)
        Me.panBotones.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.panBotones.Location = New System.Drawing.Point(0, 243)
        Me.panBotones.Name = "panBotones"
        Me.panBotones.Size = New System.Drawing.Size(193, 32)
        Me.panBotones.TabIndex = 8
        '
        'panBoton_D
        '
        Me.panBoton_D.Controls.Add(Me.ctlBotonHer_1)
        Me.panBoton_D.Dock = System.Windows.Forms.DockStyle.Fill
        Me.panBoton_D.Location = New System.Drawing.Point(70, 0)
        Me.panBoton_D.Name = "panBoton_D"
        Me.panBoton_D.Size = New System.Drawing.Size(123, 32)
        Me.panBoton_D.TabIndex = 2
        '
        'ctlBotonHer_1
        '
        Me.ctlBotonHer_1.BackColor1 = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.ctlBotonHer_1.BackColor2 = System.Drawing.Color.SpringGreen
        Me.ctlBotonHer_1.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Center
        Me.ctlBotonHer_1.DegradadoCentral = False
        Me.ctlBotonHer_1.DialogResult = System.Windows.Forms.DialogResult.None
        Me.ctlBotonHer_1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.ctlBotonHer_1.Gradiente = funGDI.funRelleno.tipoGradiente.ForwardDiagonal
        Me.ctlBotonHer_1.Index = 0
        Me.ctlBotonHer_1.Location = New System.Drawing.Point(0, 0)
        Me.ctlBotonHer_1.Name = "ctlBotonHer_1"
        Me.ctlBotonHer_1.Seleccionado = False
        Me.ctlBotonHer_1.Size = New System.Drawing.Size(123, 32)
        Me.ctlBotonHer_1.TabIndex = 7
        Me.ctlBotonHer_1.Tipo = braraZo.ctlBotonPer.FormaBoton.Redondeado
        '
        'panBoton_C
        '
        Me.panBoton_C.Controls.Add(Me.ctlBotonHer_3)
        Me.panBoton_C.Dock = System.Windows.Forms.DockStyle.Left
        Me.panBoton_C.Location = New System.Drawing.Point(35, 0)
        Me.panBoton_C.Name = "panBoton_C"
        Me.panBoton_C.Size = New System.Drawing.Size(35, 32)
        Me.panBoton_C.TabIndex = 1
        '
        'ctlBotonHer_3
        '
        Me.ctlBotonHer_3.BackColor1 = System.Drawing.Color.AliceBlue
        Me.ctlBotonHer_3.BackColor2 = System.Drawing.Color.MediumTurquoise
        Me.ctlBotonHer_3.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Center
        Me.ctlBotonHer_3.DegradadoCentral = False
        Me.ctlBotonHer_3.DialogResult = System.Windows.Forms.DialogResult.None
        Me.ctlBotonHer_3.Dock = System.Windows.Forms.DockStyle.Fill
        Me.ctlBotonHer_3.Gradiente = funGDI.funRelleno.tipoGradiente.ForwardDiagonal
        Me.ctlBotonHer_3.Index = 0
        Me.ctlBotonHer_3.Location = New System.Drawing.Point(0, 0)
        Me.ctlBotonHer_3.Name = "ctlBotonHer_3"
        Me.ctlBotonHer_3.Seleccionado = False
        Me.ctlBotonHer_3.Size = New System.Drawing.Size(35, 32)
        Me.ctlBotonHer_3.TabIndex = 9
        Me.ctlBotonHer_3.Tipo = braraZo.ctlBotonPer.FormaBoton.Normal
        '
        'panBoton_I
        '
        Me.panBoton_I.Controls.Add(Me.ctlBotonHer_2)
        Me.panBoton_I.Dock = System.Windows.Forms.DockStyle.Left
        Me.panBoton_I.Location = New System.Drawing.Point(0, 0)
        Me.panBoton_I.Name = "panBoton_I"
        Me.panBoton_I.Size = New System.Drawing.Size(35, 32)
        Me.panBoton_I.TabIndex = 0
        '
        'ctlBotonHer_2
        '
        Me.ctlBotonHer_2.BackColor1 = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.ctlBotonHer_2.BackColor2 = System.Drawing.Color.Orange
        Me.ctlBotonHer_2.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Center
        Me.ctlBotonHer_2.DegradadoCentral = False
        Me.ctlBotonHer_2.DialogResult = System.Windows.Forms.DialogResult.None
        Me.ctlBotonHer_2.Dock = System.Windows.Forms.DockStyle.Fill
        Me.ctlBotonHer_2.Gradiente = funGDI.funRelleno.tipoGradiente.ForwardDiagonal
        Me.ctlBotonHer_2.Index = 0
        Me.ctlBotonHer_2.Location = New System.Drawing.Point(0, 0)
        Me.ctlBotonHer_2.Name = "ctlBotonHer_2"
        Me.ctlBotonHer_2.Seleccionado = False
        Me.ctlBotonHer_2.Size = New System.Drawing.Size(35, 32)
        Me.ctlBotonHer_2.TabIndex = 8
        Me.ctlBotonHer_2.Tipo = braraZo.ctlBotonPer.FormaBoton.Normal
        '
        'Grid0
        '
        Me.Grid0.BackColor = System.Drawing.Color.Transparent
        Me.Grid0.ColorGrid = System.Drawing.SystemColors.ActiveCaption
        Me.Grid0.Controls.Add(Me.ctlBoton_0)
        Me.Grid0.GlowColor = System.Drawing.Color.Empty
        Me.Grid0.GlowStartPoint = New System.Drawing.Point(0, 0)
        Me.Grid0.GlowStyle = braraZo.Grid.GlowStyles.Ninguno
        Me.Grid0.Location = New System.Drawing.Point(0, 0)
        Me.Grid0.Margen = 3
        Me.Grid0.Name = "Grid0"
        Me.Grid0.numColus = 3
        Me.Grid0.numFilas = 5
        Me.Grid0.Size = New System.Drawing.Size(102, 166)
        Me.Grid0.TabIndex = 4
        Me.Grid0.Tamaño = 32
        '
        'ToolStrip1
        '
        Me.ToolStrip1.Dock = System.Windows.Forms.DockStyle.Left
        Me.ToolStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.tsBot_1, Me.ToolStripSeparator1, Me.tsBot_2, Me.tsBot_3, Me.tsBot_4, Me.ToolStripSeparator2, Me.tsBot_5, Me.tsBot_6})
        Me.ToolStrip1.Location = New System.Drawing.Point(0, 0)
        Me.ToolStrip1.Name = "ToolStrip1"
        Me.ToolStrip1.Size = New System.Drawing.Size(24, 275)
        Me.ToolStrip1.TabIndex = 9
        Me.ToolStrip1.Text = "ToolStrip1"
        '
        'tsBot_1
        '
        Me.tsBot_1.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.tsBot_1.Image = CType(resources.GetObject("tsBot_1.Image"), System.Drawing.Image)
        Me.tsBot_1.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tsBot_1.Name = "tsBot_1"
        Me.tsBot_1.Size = New System.Drawing.Size(21, 20)
        Me.tsBot_1.Text = "Cerrar"
        '
        'ToolStripSeparator1
        '
        Me.ToolStripSeparator1.Name = "ToolStripSeparator1"
        Me.ToolStripSeparator1.Size = New System.Drawing.Size(29, 6)
        '
        'tsBot_2
        '
        Me.tsBot_2.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.tsBot_2.Image = CType(resources.GetObject("tsBot_2.Image"), System.Drawing.Image)
        Me.tsBot_2.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tsBot_2.Name = "tsBot_2"
        Me.tsBot_2.Size = New System.Drawing.Size(29, 20)
        Me.tsBot_2.Text = "Copiar"
        '
        'tsBot_3
        '
        Me.tsBot_3.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.tsBot_3.Image = CType(resources.GetObject("tsBot_3.Image"), System.Drawing.Image)
        Me.tsBot_3.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tsBot_3.Name = "tsBot_3"
        Me.tsBot_3.Size = New System.Drawing.Size(29, 20)
        Me.tsBot_3.Text = "Pegar"
        '
        'tsBot_4
        '
        Me.tsBot_4.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.tsBot_4.Image = CType(resources.GetObject("tsBot_4.Image"), System.Drawing.Image)
        Me.tsBot_4.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tsBot_4.Name = "tsBot_4"
        Me.tsBot_4.Size = New System.Drawing.Size(29, 20)
        Me.tsBot_4.Text = "Borrar elemento"
        '
        'ToolStripSeparator2
        '
        Me.ToolStripSeparator2.Name = "ToolStripSeparator2"
        Me.ToolStripSeparator2.Size = New System.Drawing.Size(29, 6)
        '
        'tsBot_5
        '
        Me.tsBot_5.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.tsBot_5.Image = CType(resources.GetObject("tsBot_5.Image"), System.Drawing.Image)
        Me.tsBot_5.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tsBot_5.Name = "tsBot_5"
        Me.tsBot_5.Size = New System.Drawing.Size(29, 20)
        Me.tsBot_5.Text = "Deshacer"
        '
        'tsBot_6
        '
        Me.tsBot_6.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.tsBot_6.Image = CType(resources.GetObject("tsBot_6.Image"), System.Drawing.Image)
        Me.tsBot_6.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tsBot_6.Name = "tsBot_6"
        Me.tsBot_6.Size = New System.Drawing.Size(29, 20)
        Me.tsBot_6.Text = "Rehacer"
        '
        'frmHerraGrafo
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(217, 275)
        Me.Controls.Add(Me.CtlPanelRelleno1)
        Me.Controls.Add(Me.ToolStrip1)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmHerraGrafo"
        Me.ShowInTaskbar = False
        Me.Text = "Herramientas"
        Me.CtlPanelRelleno1.ResumeLayout(False)
        Me.panBotones.ResumeLayout(False)
        Me.panBoton_D.ResumeLayout(False)
        Me.panBoton_C.ResumeLayout(False)
        Me.panBoton_I.ResumeLayout(False)
        Me.Grid0.ResumeLayout(False)
        Me.ToolStrip1.ResumeLayout(False)
        Me.ToolStrip1.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents ToolTip1 As System.Windows.Forms.ToolTip
    Friend WithEvents CtlPanelRelleno1 As braraZo.ctlPanelRelleno
    Friend WithEvents ctlBotonHer_1 As braraZo.ctlBotonPer
    Friend WithEvents Grid0 As braraZo.Grid
    Public WithEvents ctlBoton_0 As braraZo.ctlBotonPer
    Friend WithEvents panBotones As System.Windows.Forms.Panel
    Friend WithEvents panBoton_C As System.Windows.Forms.Panel
    Friend WithEvents panBoton_I As System.Windows.Forms.Panel
    Friend WithEvents ctlBotonHer_2 As braraZo.ctlBotonPer
    Friend WithEvents panBoton_D As System.Windows.Forms.Panel
    Friend WithEvents ctlBotonHer_3 As braraZo.ctlBotonPer
    Friend WithEvents ToolStrip1 As System.Windows.Forms.ToolStrip
    Friend WithEvents tsBot_1 As System.Windows.Forms.ToolStripButton
    Friend WithEvents ToolStripSeparator1 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents tsBot_5 As System.Windows.Forms.ToolStripButton
    Friend WithEvents tsBot_6 As System.Windows.Forms.ToolStripButton
    Friend WithEvents tsBot_4 As System.Windows.Forms.ToolStripButton
    Friend WithEvents ToolStripSeparator2 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents tsBot_2 As System.Windows.Forms.ToolStripButton
    Friend WithEvents tsBot_3 As System.Windows.Forms.ToolStripButton
End Class
