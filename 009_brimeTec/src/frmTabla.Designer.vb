Partial Public Class frmTabla
    Inherits braraZo.ctlFormRelleno

    Friend WithEvents ToolStrip1 As System.Windows.Forms.ToolStrip
    Friend WithEvents MainMenu1 As System.Windows.Forms.MainMenu
    Private components As System.ComponentModel.IContainer
    Friend WithEvents mnuTab As System.Windows.Forms.MenuItem
    Friend WithEvents mnuTabPropis As System.Windows.Forms.MenuItem
    Friend WithEvents MenuItem3 As System.Windows.Forms.MenuItem
    Friend WithEvents mnuTabVolver As System.Windows.Forms.MenuItem
    Friend WithEvents ToolStripSeparator1 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents ToolStripButton2 As System.Windows.Forms.ToolStripButton
    Friend WithEvents ToolStripButton1 As System.Windows.Forms.ToolStripButton
    Friend WithEvents ToolStripSeparator2 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents tsb_Flecha_1 As System.Windows.Forms.ToolStripButton
    Friend WithEvents tsb_Flecha_2 As System.Windows.Forms.ToolStripButton
    Friend WithEvents ToolStripTextBox1 As System.Windows.Forms.ToolStripTextBox
    Friend WithEvents tsb_Flecha_3 As System.Windows.Forms.ToolStripButton
    Friend WithEvents tsb_Flecha_4 As System.Windows.Forms.ToolStripButton
    Friend WithEvents ToolStripButton3 As System.Windows.Forms.ToolStripButton
    Friend WithEvents mnuTabLink As System.Windows.Forms.MenuItem
    Friend WithEvents DataGrid1 As braraZo.ctlDataGrid

    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmTabla))
        Me.ToolStrip1 = New System.Windows.Forms.ToolStrip
        Me.ToolStripButton1 = New System.Windows.Forms.ToolStripButton
        Me.ToolStripSeparator1 = New System.Windows.Forms.ToolStripSeparator
        Me.ToolStripButton2 = New System.Windows.Forms.ToolStripButton
        Me.ToolStripButton3 = New System.Windows.Forms.ToolStripButton
        Me.ToolStripSeparator2 = New System.Windows.Forms.ToolStripSeparator
        Me.tsb_Flecha_1 = New System.Windows.Forms.ToolStripButton
        Me.tsb_Flecha_2 = New System.Windows.Forms.ToolStripButton
        Me.ToolStripTextBox1 = New System.Windows.Forms.ToolStripTextBox
        Me.tsb_Flecha_3 = New System.Windows.Forms.ToolStripButton
        Me.tsb_Flecha_4 = New System.Windows.Forms.ToolStripButton
        Me.MainMenu1 = New System.Windows.Forms.MainMenu(Me.components)
        Me.mnuTab = New System.Windows.Forms.MenuItem
        Me.mnuTabPropis = New System.Windows.Forms.MenuItem
        Me.mnuTabLink = New System.Windows.Forms.MenuItem
        Me.MenuItem3 = New System.Windows.Forms.MenuItem
        Me.mnuTabVolver = New System.Windows.Forms.MenuItem
        Me.DataGrid1 = New braraZo.ctlDataGrid
        Me.ToolStrip1.SuspendLayout()
        CType(Me.DataGrid1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'ToolStrip1
        '
        Me.ToolStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ToolStripButton1, Me.ToolStripSeparator1, Me.ToolStripButton2, Me.ToolStripButton3, Me.ToolStripSeparator2, Me.tsb_Flecha_1, Me.tsb_Flecha_2, Me.ToolStripTextBox1, Me.tsb_Flecha_3, Me.tsb_Flecha_4})
        Me.ToolStrip1.Location = New System.Drawing.Point(0, 0)
        Me.ToolStrip1.Name = "ToolStrip1"
        Me.ToolStrip1.Size = New System.Drawing.Size(471, 25)
        Me.ToolStrip1.TabIndex = 3
        Me.ToolStrip1.Text = "ToolStrip1"
        '
        'ToolStripButton1
        '
        Me.ToolStripButton1.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Text
        Me.ToolStripButton1.Image = CType(resources.GetObject("ToolStripButton1.Image"), System.Drawing.Image)
        Me.ToolStripButton1.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.ToolStripButton1.Name = "ToolStripButton1"
        Me.ToolStripButton1.Size = New System.Drawing.Size(23, 22)
        Me.ToolStripButton1.Text = "Volver"
        Me.ToolStripButton1.ToolTipText = "Volver"
        '
        'ToolStripSeparator1
        '
        Me.ToolStripSeparator1.Name = "ToolStripSeparator1"
        Me.ToolStripSeparator1.Size = New System.Drawing.Size(6, 25)
        '
        'ToolStripButton2
        '
        Me.ToolStripButton2.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Text
        Me.ToolStripButton2.Image = CType(resources.GetObject("ToolStripButton2.Image"), System.Drawing.Image)
        Me.ToolStripButton2.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.ToolStripButton2.Name = "ToolStripButton2"
        Me.ToolStripButton2.Size = New System.Drawing.Size(23, 22)
        Me.ToolStripButton2.Text = "Propiedades"
        Me.ToolStripButton2.ToolTipText = "Propiedades de la tabla"
        '
        'ToolStripButton3
        '
        Me.ToolStripButton3.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Text
        Me.ToolStripButton3.Image = CType(resources.GetObject("ToolStripButton3.Image"), System.Drawing.Image)
        Me.ToolStripButton3.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.ToolStripButton3.Name = "ToolStripButton3"
        Me.ToolStripButton3.Size = New System.Drawing.Size(23, 22)
        Me.ToolStripButton3.Text = "Enlazar tabla"
        Me.ToolStripButton3.ToolTipText = "Enlazar otra tabla"
        '
        'ToolStripSeparator2
        '
        Me.ToolStripSeparator2.Name = "ToolStripSeparator2"
        Me.ToolStripSeparator2.Size = New System.Drawing.Size(6, 25)
        '
        'tsb_Flecha_1
        '
        Me.tsb_Flecha_1.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Text
        Me.tsb_Flecha_1.Image = CType(resources.GetObject("tsb_Flecha_1.Image"), System.Drawing.Image)
        Me.tsb_Flecha_1.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tsb_Flecha_1.Name = "tsb_Flecha_1"
        Me.tsb_Flecha_1.Size = New System.Drawing.Size(23, 22)
        Me.tsb_Flecha_1.Text = "Primero"
        Me.tsb_Flecha_1.ToolTipText = "Ir a primer registro"
        '
        'tsb_Flecha_2
        '
        Me.tsb_Flecha_2.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Text
        Me.tsb_Flecha_2.Image = CType(resources.GetObject("tsb_Flecha_2.Image"), System.Drawing.Image)
        Me.tsb_Flecha_2.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tsb_Flecha_2.Name = "tsb_Flecha_2"
        Me.tsb_Flecha_2.Size = New System.Drawing.Size(23, 22)
        Me.tsb_Flecha_2.Text = "Anterior"
        Me.tsb_Flecha_2.ToolTipText = "Ir a registro anterior"
        '
        'ToolStripTextBox1
        '
        Me.ToolStripTextBox1.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.ToolStripTextBox1.Name = "ToolStripTextBox1"
        Me.ToolStripTextBox1.Size = New System.Drawing.Size(100, 25)
        Me.ToolStripTextBox1.TextBoxTextAlign = System.Windows.Forms.HorizontalAlignment.Center
        Me.ToolStripTextBox1.ToolTipText = "Registro actual sobre total"
        '
        'tsb_Flecha_3
        '
        Me.tsb_Flecha_3.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Text
        Me.tsb_Flecha_3.Image = CType(resources.GetObject("tsb_Flecha_3.Image"), System.Drawing.Image)
        Me.tsb_Flecha_3.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tsb_Flecha_3.Name = "tsb_Flecha_3"
        Me.tsb_Flecha_3.Size = New System.Drawing.Size(23, 22)
        Me.tsb_Flecha_3.Text = "Siguiente"
        Me.tsb_Flecha_3.ToolTipText = "Ir a siguiente registro"
        '
        'tsb_Flecha_4
        '
        Me.tsb_Flecha_4.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Text
        Me.tsb_Flecha_4.Image = CType(resources.GetObject("tsb_Flecha_4.Image"), System.Drawing.Image)
        Me.tsb_Flecha_4.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tsb_Flecha_4.Name = "tsb_Flecha_4"
        Me.tsb_Flecha_4.Size = New System.Drawing.Size(23, 22)
        Me.tsb_Flecha_4.Text = "Último"
        Me.tsb_Flecha_4.ToolTipText = "Ir a último registro"
        '
        'MainMenu1
        '
        Me.MainMenu1.MenuItems.AddRange(New System.Windows.Forms.MenuItem() {Me.mnuTab})
        '
        'mnuTab
        '
        Me.mnuTab.Index = 0
        Me.mnuTab.MenuItems.AddRange(New System.Windows.Forms.MenuItem() {Me.mnuTabPropis, Me.mnuTabLink, Me.MenuItem3, Me.mnuTabVolver})
        Me.mnuTab.Text = "&Tabla"
        Me.mnuTab.Visible = False
        '
        'mnuTabPropis
        '
        Me.mnuTabPropis.Index = 0
        Me.mnuTabPropis.Text = "&Propiedades..."
        '
        'mnuTabLink
        '
        Me.mnuTabLink.Index = 1
        Me.mnuTabLink.Text = "&Enlazar tabla..."
        '
        'MenuItem3
        '
        Me.MenuItem3.Index = 2
        Me.MenuItem3.Text = "-"
        '
        'mnuTabVolver
        '
        Me.mnuTabVolver.Index = 3
        Me.mnuTabVolver.Text = "&Volver"
        '
        'DataGrid1
        '
        Me.DataGrid1.AllowColResize = False
        Me.DataGrid1.AllowNew = True
        Me.DataGrid1.AllowRowResize = False
        Me.DataGrid1.AllowSelect = False
        Me.DataGrid1.DataMember = ""
        Me.DataGrid1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.DataGrid1.FilasFijas = 0
        Me.DataGrid1.HeaderFont = New System.Drawing.Font("Times New Roman", 16.90039!)
        Me.DataGrid1.HeaderForeColor = System.Drawing.SystemColors.ControlText
        Me.DataGrid1.Location = New System.Drawing.Point(0, 25)
        Me.DataGrid1.MultiSelect = False
        Me.DataGrid1.Name = "DataGrid1"
        Me.DataGrid1.NumFilasTitulo = 2
        Me.DataGrid1.Size = New System.Drawing.Size(471, 178)
        Me.DataGrid1.TabIndex = 4
        Me.DataGrid1.TablaEx = Nothing
        Me.DataGrid1.Titulo_Color1 = System.Drawing.Color.Silver
        Me.DataGrid1.Titulo_Color2 = System.Drawing.SystemColors.Control
        Me.DataGrid1.Titulo_ColorSel = System.Drawing.Color.AntiqueWhite
        Me.DataGrid1.Titulo_Relleno = funGDI.funRelleno.tipoGradiente.Vertical
        '
        'frmTabla
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.BackColor1 = System.Drawing.Color.LightSeaGreen
        Me.BackColor2 = System.Drawing.Color.FromArgb(CType(CType(221, Byte), Integer), CType(CType(236, Byte), Integer), CType(CType(254, Byte), Integer))
        Me.ClientSize = New System.Drawing.Size(471, 203)
        Me.Controls.Add(Me.DataGrid1)
        Me.Controls.Add(Me.ToolStrip1)
        Me.Gradiente = funGDI.funRelleno.tipoGradiente.DesdeCentro
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Menu = Me.MainMenu1
        Me.Name = "frmTabla"
        Me.ToolStrip1.ResumeLayout(False)
        Me.ToolStrip1.PerformLayout()
        CType(Me.DataGrid1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

End Class
