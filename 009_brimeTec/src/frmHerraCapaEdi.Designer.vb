<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmHerraCapaEdi
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmHerraCapaEdi))
        Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
        Me.CtlPanelRelleno1 = New braraZo.ctlPanelRelleno
        Me.Grid0 = New braraZo.Grid
        Me.ctlBoton_0 = New braraZo.ctlBotonPer
        Me.CtlPanelRelleno1.SuspendLayout()
        Me.Grid0.SuspendLayout()
        Me.SuspendLayout()
        '
        'CtlPanelRelleno1
        '
        Me.CtlPanelRelleno1.BackColor1 = System.Drawing.Color.FromArgb(CType(CType(221, Byte), Integer), CType(CType(236, Byte), Integer), CType(CType(254, Byte), Integer))
        Me.CtlPanelRelleno1.BackColor2 = System.Drawing.Color.FromArgb(CType(CType(129, Byte), Integer), CType(CType(169, Byte), Integer), CType(CType(226, Byte), Integer))
        Me.CtlPanelRelleno1.Controls.Add(Me.Grid0)
        Me.CtlPanelRelleno1.DegradadoCentral = False
        Me.CtlPanelRelleno1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.CtlPanelRelleno1.Gradiente = funGDI.funRelleno.tipoGradiente.Metal1
        Me.CtlPanelRelleno1.Location = New System.Drawing.Point(0, 0)
        Me.CtlPanelRelleno1.Name = "CtlPanelRelleno1"
        Me.CtlPanelRelleno1.Size = New System.Drawing.Size(83, 117)
        Me.CtlPanelRelleno1.TabIndex = 1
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
        Me.Grid0.numColus = 2
        Me.Grid0.numFilas = 3
        Me.Grid0.Size = New System.Drawing.Size(70, 102)
        Me.Grid0.TabIndex = 4
        Me.Grid0.Tamaño = 32
        '
        'ctlBoton_0
        '
        Me.ctlBoton_0.BackColor1 = System.Drawing.Color.FromArgb(CType(CType(221, Byte), Integer), CType(CType(236, Byte), Integer), CType(CType(254, Byte), Integer))
        Me.ctlBoton_0.BackColor2 = System.Drawing.Color.FromArgb(CType(CType(129, Byte), Integer), CType(CType(169, Byte), Integer), CType(CType(226, Byte), Integer))
        Me.ctlBoton_0.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Center
        Me.ctlBoton_0.DegradadoCentral = False
        Me.ctlBoton_0.DialogResult = System.Windows.Forms.DialogResult.None
        Me.ctlBoton_0.Gradiente = funGDI.funRelleno.tipoGradiente.Metal1
        Me.ctlBoton_0.Index = 0
        Me.ctlBoton_0.Location = New System.Drawing.Point(5, 5)
        Me.ctlBoton_0.Name = "ctlBoton_0"
        Me.ctlBoton_0.Seleccionado = False
        Me.ctlBoton_0.Size = New System.Drawing.Size(30, 30)
        Me.ctlBoton_0.TabIndex = 0
        Me.ctlBoton_0.Tipo = braraZo.ctlBotonPer.FormaBoton.Normal
        Me.ToolTip1.SetToolTip(Me.ctlBoton_0, "Activar/desactivar herramientas")
        '
        'frmHerraCapaEdi
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(83, 117)
        Me.Controls.Add(Me.CtlPanelRelleno1)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.MinimumSize = New System.Drawing.Size(40, 100)
        Me.Name = "frmHerraCapaEdi"
        Me.ShowInTaskbar = False
        Me.Text = "Modo edición"
        Me.CtlPanelRelleno1.ResumeLayout(False)
        Me.Grid0.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents ToolTip1 As System.Windows.Forms.ToolTip
    Friend WithEvents CtlPanelRelleno1 As braraZo.ctlPanelRelleno
    Friend WithEvents Grid0 As braraZo.Grid
    Public WithEvents ctlBoton_0 As braraZo.ctlBotonPer
End Class
