<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmGrafoSalida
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmGrafoSalida))
        Me.TabControl1 = New System.Windows.Forms.TabControl()
        Me.tbPagina_1 = New System.Windows.Forms.TabPage()
        Me.TabControl2 = New System.Windows.Forms.TabControl()
        Me.tbPagina_11 = New System.Windows.Forms.TabPage()
        Me.CtlDataGrid1 = New braraZo.ctlDataGrid()
        Me.tbPagina_12 = New System.Windows.Forms.TabPage()
        Me.CtlDataGrid2 = New braraZo.ctlDataGrid()
        Me.tbPagina_2 = New System.Windows.Forms.TabPage()
        Me.TabControl3 = New System.Windows.Forms.TabControl()
        Me.tbPagina_21 = New System.Windows.Forms.TabPage()
        Me.CtlDataGrid3 = New braraZo.ctlDataGrid()
        Me.tbPagina_3 = New System.Windows.Forms.TabPage()
        Me.TabControl4 = New System.Windows.Forms.TabControl()
        Me.tbPagina_31 = New System.Windows.Forms.TabPage()
        Me.CtlDataGrid4 = New braraZo.ctlDataGrid()
        Me.tbPagina_4 = New System.Windows.Forms.TabPage()
        Me.TabControl5 = New System.Windows.Forms.TabControl()
        Me.tbPagina_41 = New System.Windows.Forms.TabPage()
        Me.CtlDataGrid5 = New braraZo.ctlDataGrid()
        Me.tbPagina_5 = New System.Windows.Forms.TabPage()
        Me.TabControl6 = New System.Windows.Forms.TabControl()
        Me.TabPage1 = New System.Windows.Forms.TabPage()
        Me.CtlDataGrid6 = New braraZo.ctlDataGrid()
        Me.tbPagina_6 = New System.Windows.Forms.TabPage()
        Me.TabControl7 = New System.Windows.Forms.TabControl()
        Me.tbPagina_61 = New System.Windows.Forms.TabPage()
        Me.TabControl_61 = New System.Windows.Forms.TabControl()
        Me.tbPagina_62 = New System.Windows.Forms.TabPage()
        Me.TabControl_62 = New System.Windows.Forms.TabControl()
        Me.tbPagina_63 = New System.Windows.Forms.TabPage()
        Me.TabControl_63 = New System.Windows.Forms.TabControl()
        Me.tbPagina_64 = New System.Windows.Forms.TabPage()
        Me.TabControl_64 = New System.Windows.Forms.TabControl()
        Me.tbPagina_7 = New System.Windows.Forms.TabPage()
        Me.TabControl8 = New System.Windows.Forms.TabControl()
        Me.tbPagina_71 = New System.Windows.Forms.TabPage()
        Me.TabControl_71 = New System.Windows.Forms.TabControl()
        Me.tbPagina_72 = New System.Windows.Forms.TabPage()
        Me.TabControl_72 = New System.Windows.Forms.TabControl()
        Me.tbPagina_73 = New System.Windows.Forms.TabPage()
        Me.TabControl_73 = New System.Windows.Forms.TabControl()
        Me.tbPagina_74 = New System.Windows.Forms.TabPage()
        Me.TabControl_74 = New System.Windows.Forms.TabControl()
        Me.ToolStrip1 = New System.Windows.Forms.ToolStrip()
        Me.ToolStripButton1 = New System.Windows.Forms.ToolStripButton()
        Me.ToolStripSeparator3 = New System.Windows.Forms.ToolStripSeparator()
        Me.ToolStripDropDownButton1 = New System.Windows.Forms.ToolStripDropDownButton()
        Me.ToolStripMenuItem1 = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripMenuItem2 = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripButton3 = New System.Windows.Forms.ToolStripButton()
        Me.ToolStripSeparator1 = New System.Windows.Forms.ToolStripSeparator()
        Me.ToolStripButton2 = New System.Windows.Forms.ToolStripButton()
        Me.ToolStripButton4 = New System.Windows.Forms.ToolStripButton()
        Me.ToolStripButton5 = New System.Windows.Forms.ToolStripButton()
        Me.TabControl1.SuspendLayout()
        Me.tbPagina_1.SuspendLayout()
        Me.TabControl2.SuspendLayout()
        Me.tbPagina_11.SuspendLayout()
        CType(Me.CtlDataGrid1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.tbPagina_12.SuspendLayout()
        CType(Me.CtlDataGrid2, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.tbPagina_2.SuspendLayout()
        Me.TabControl3.SuspendLayout()
        Me.tbPagina_21.SuspendLayout()
        CType(Me.CtlDataGrid3, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.tbPagina_3.SuspendLayout()
        Me.TabControl4.SuspendLayout()
        Me.tbPagina_31.SuspendLayout()
        CType(Me.CtlDataGrid4, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.tbPagina_4.SuspendLayout()
        Me.TabControl5.SuspendLayout()
        Me.tbPagina_41.SuspendLayout()
        CType(Me.CtlDataGrid5, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.tbPagina_5.SuspendLayout()
        Me.TabControl6.SuspendLayout()
        Me.TabPage1.SuspendLayout()
        CType(Me.CtlDataGrid6, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.tbPagina_6.SuspendLayout()
        Me.TabControl7.SuspendLayout()
        Me.tbPagina_61.SuspendLayout()
        Me.tbPagina_62.SuspendLayout()
        Me.tbPagina_63.SuspendLayout()
        Me.tbPagina_64.SuspendLayout()
        Me.tbPagina_7.SuspendLayout()
        Me.TabControl8.SuspendLayout()
        Me.tbPagina_71.SuspendLayout()
        Me.tbPagina_72.SuspendLayout()
        Me.tbPagina_73.SuspendLayout()
        Me.tbPagina_74.SuspendLayout()
        Me.ToolStrip1.SuspendLayout()
        Me.SuspendLayout()
        '
        'TabControl1
        '
        Me.TabControl1.Controls.Add(Me.tbPagina_1)
        Me.TabControl1.Controls.Add(Me.tbPagina_2)
        Me.TabControl1.Controls.Add(Me.tbPagina_3)
        Me.TabControl1.Controls.Add(Me.tbPagina_4)
        Me.TabControl1.Controls.Add(Me.tbPagina_5)
        Me.TabControl1.Controls.Add(Me.tbPagina_6)
        Me.TabControl1.Controls.Add(Me.tbPagina_7)
        Me.TabControl1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.TabControl1.Location = New System.Drawing.Point(0, 27)
        Me.TabControl1.Multiline = True
        Me.TabControl1.Name = "TabControl1"
        Me.TabControl1.SelectedIndex = 0
        Me.TabControl1.Size = New System.Drawing.Size(555, 290)
        Me.TabControl1.TabIndex = 0
        '
        'tbPagina_1
        '
        Me.tbPagina_1.Controls.Add(Me.TabControl2)
        Me.tbPagina_1.Location = New System.Drawing.Point(4, 22)
        Me.tbPagina_1.Name = "tbPagina_1"
        Me.tbPagina_1.Padding = New System.Windows.Forms.Padding(3)
        Me.tbPagina_1.Size = New System.Drawing.Size(547, 264)
        Me.tbPagina_1.TabIndex = 0
        Me.tbPagina_1.Text = "Balance Sistema"
        Me.tbPagina_1.UseVisualStyleBackColor = True
        '
        'TabControl2
        '
        Me.TabControl2.Controls.Add(Me.tbPagina_11)
        Me.TabControl2.Controls.Add(Me.tbPagina_12)
        Me.TabControl2.Dock = System.Windows.Forms.DockStyle.Fill
        Me.TabControl2.Location = New System.Drawing.Point(3, 3)
        Me.TabControl2.Name = "TabControl2"
        Me.TabControl2.SelectedIndex = 0
        Me.TabControl2.Size = New System.Drawing.Size(541, 258)
        Me.TabControl2.TabIndex = 0
        '
        'tbPagina_11
        '
        Me.tbPagina_11.Controls.Add(Me.CtlDataGrid1)
        Me.tbPagina_11.Location = New System.Drawing.Point(4, 22)
        Me.tbPagina_11.Name = "tbPagina_11"
        Me.tbPagina_11.Padding = New System.Windows.Forms.Padding(3)
        Me.tbPagina_11.Size = New System.Drawing.Size(533, 232)
        Me.tbPagina_11.TabIndex = 0
        Me.tbPagina_11.Text = "Global"
        Me.tbPagina_11.UseVisualStyleBackColor = True
        '
        'CtlDataGrid1
        '
        Me.CtlDataGrid1.AllowColResize = False
        Me.CtlDataGrid1.AllowNew = True
        Me.CtlDataGrid1.AllowRowResize = False
        Me.CtlDataGrid1.AllowSelect = False
        Me.CtlDataGrid1.DataMember = ""
        Me.CtlDataGrid1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.CtlDataGrid1.FilasFijas = 0
        Me.CtlDataGrid1.HeaderFont = New System.Drawing.Font("Times New Roman", 16.90039!)
        Me.CtlDataGrid1.HeaderForeColor = System.Drawing.SystemColors.ControlText
        Me.CtlDataGrid1.Location = New System.Drawing.Point(3, 3)
        Me.CtlDataGrid1.MultiSelect = False
        Me.CtlDataGrid1.Name = "CtlDataGrid1"
        Me.CtlDataGrid1.NumFilasTitulo = 2
        Me.CtlDataGrid1.Size = New System.Drawing.Size(527, 226)
        Me.CtlDataGrid1.TabIndex = 0
        Me.CtlDataGrid1.TablaEx = Nothing
        Me.CtlDataGrid1.Titulo_Color1 = System.Drawing.Color.Silver
        Me.CtlDataGrid1.Titulo_Color2 = System.Drawing.SystemColors.Control
        Me.CtlDataGrid1.Titulo_ColorSel = System.Drawing.Color.AntiqueWhite
        Me.CtlDataGrid1.Titulo_Relleno = funGDI.funRelleno.tipoGradiente.Vertical
        '
        'tbPagina_12
        '
        Me.tbPagina_12.Controls.Add(Me.CtlDataGrid2)
        Me.tbPagina_12.Location = New System.Drawing.Point(4, 22)
        Me.tbPagina_12.Name = "tbPagina_12"
        Me.tbPagina_12.Padding = New System.Windows.Forms.Padding(3)
        Me.tbPagina_12.Size = New System.Drawing.Size(533, 232)
        Me.tbPagina_12.TabIndex = 1
        Me.tbPagina_12.Text = "Medio anual"
        Me.tbPagina_12.UseVisualStyleBackColor = True
        '
        'CtlDataGrid2
        '
        Me.CtlDataGrid2.AllowColResize = False
        Me.CtlDataGrid2.AllowNew = True
        Me.CtlDataGrid2.AllowRowResize = False
        Me.CtlDataGrid2.AllowSelect = False
        Me.CtlDataGrid2.DataMember = ""
        Me.CtlDataGrid2.Dock = System.Windows.Forms.DockStyle.Fill
        Me.CtlDataGrid2.FilasFijas = 0
        Me.CtlDataGrid2.HeaderFont = New System.Drawing.Font("Times New Roman", 16.90039!)
        Me.CtlDataGrid2.HeaderForeColor = System.Drawing.SystemColors.ControlText
        Me.CtlDataGrid2.Location = New System.Drawing.Point(3, 3)
        Me.CtlDataGrid2.MultiSelect = False
        Me.CtlDataGrid2.Name = "CtlDataGrid2"
        Me.CtlDataGrid2.NumFilasTitulo = 2
        Me.CtlDataGrid2.Size = New System.Drawing.Size(527, 226)
        Me.CtlDataGrid2.TabIndex = 1
        Me.CtlDataGrid2.TablaEx = Nothing
        Me.CtlDataGrid2.Titulo_Color1 = System.Drawing.Color.Silver
        Me.CtlDataGrid2.Titulo_Color2 = System.Drawing.SystemColors.Control
        Me.CtlDataGrid2.Titulo_ColorSel = System.Drawing.Color.AntiqueWhite
        Me.CtlDataGrid2.Titulo_Relleno = funGDI.funRelleno.tipoGradiente.Vertical
        '
        'tbPagina_2
        '
        Me.tbPagina_2.Controls.Add(Me.TabControl3)
        Me.tbPagina_2.Location = New System.Drawing.Point(4, 22)
        Me.tbPagina_2.Name = "tbPagina_2"
        Me.tbPagina_2.Padding = New System.Windows.Forms.Padding(3)
        Me.tbPagina_2.Size = New System.Drawing.Size(547, 264)
        Me.tbPagina_2.TabIndex = 1
        Me.tbPagina_2.Text = "Balance por nudos"
        Me.tbPagina_2.UseVisualStyleBackColor = True
        '
        'TabControl3
        '
        Me.TabControl3.Controls.Add(Me.tbPagina_21)
        Me.TabControl3.Dock = System.Windows.Forms.DockStyle.Fill
        Me.TabControl3.Location = New System.Drawing.Point(3, 3)
        Me.TabControl3.Name = "TabControl3"
        Me.TabControl3.SelectedIndex = 0
        Me.TabControl3.Size = New System.Drawing.Size(541, 258)
        Me.TabControl3.TabIndex = 0
        '
        'tbPagina_21
        '
        Me.tbPagina_21.Controls.Add(Me.CtlDataGrid3)
        Me.tbPagina_21.Location = New System.Drawing.Point(4, 22)
        Me.tbPagina_21.Name = "tbPagina_21"
        Me.tbPagina_21.Padding = New System.Windows.Forms.Padding(3)
        Me.tbPagina_21.Size = New System.Drawing.Size(533, 232)
        Me.tbPagina_21.TabIndex = 0
        Me.tbPagina_21.Text = "Nudo 1"
        Me.tbPagina_21.UseVisualStyleBackColor = True
        '
        'CtlDataGrid3
        '
        Me.CtlDataGrid3.AllowColResize = False
        Me.CtlDataGrid3.AllowNew = True
        Me.CtlDataGrid3.AllowRowResize = False
        Me.CtlDataGrid3.AllowSelect = False
        Me.CtlDataGrid3.DataMember = ""
        Me.CtlDataGrid3.Dock = System.Windows.Forms.DockStyle.Fill
        Me.CtlDataGrid3.FilasFijas = 0
        Me.CtlDataGrid3.HeaderFont = New System.Drawing.Font("Times New Roman", 16.90039!)
        Me.CtlDataGrid3.HeaderForeColor = System.Drawing.SystemColors.ControlText
        Me.CtlDataGrid3.Location = New System.Drawing.Point(3, 3)
        Me.CtlDataGrid3.MultiSelect = False
        Me.CtlDataGrid3.Name = "CtlDataGrid3"
        Me.CtlDataGrid3.NumFilasTitulo = 2
        Me.CtlDataGrid3.Size = New System.Drawing.Size(527, 226)
        Me.CtlDataGrid3.TabIndex = 1
        Me.CtlDataGrid3.TablaEx = Nothing
        Me.CtlDataGrid3.Titulo_Color1 = System.Drawing.Color.Silver
        Me.CtlDataGrid3.Titulo_Color2 = System.Drawing.SystemColors.Control
        Me.CtlDataGrid3.Titulo_ColorSel = System.Drawing.Color.AntiqueWhite
        Me.CtlDataGrid3.Titulo_Relleno = funGDI.funRelleno.tipoGradiente.Vertical
        '
        'tbPagina_3
        '
        Me.tbPagina_3.Controls.Add(Me.TabControl4)
        Me.tbPagina_3.Location = New System.Drawing.Point(4, 22)
        Me.tbPagina_3.Name = "tbPagina_3"
        Me.tbPagina_3.Size = New System.Drawing.Size(547, 264)
        Me.tbPagina_3.TabIndex = 2
        Me.tbPagina_3.Text = "Anual"
        Me.tbPagina_3.UseVisualStyleBackColor = True
        '
        'TabControl4
        '
        Me.TabControl4.Controls.Add(Me.tbPagina_31)
        Me.TabControl4.Dock = System.Windows.Forms.DockStyle.Fill
        Me.TabControl4.Location = New System.Drawing.Point(0, 0)
        Me.TabControl4.Name = "TabControl4"
        Me.TabControl4.SelectedIndex = 0
        Me.TabControl4.Size = New System.Drawing.Size(547, 264)
        Me.TabControl4.TabIndex = 1
        '
        'tbPagina_31
        '
        Me.tbPagina_31.Controls.Add(Me.CtlDataGrid4)
        Me.tbPagina_31.Location = New System.Drawing.Point(4, 22)
        Me.tbPagina_31.Name = "tbPagina_31"
        Me.tbPagina_31.Padding = New System.Windows.Forms.Padding(3)
        Me.tbPagina_31.Size = New System.Drawing.Size(539, 238)
        Me.tbPagina_31.TabIndex = 0
        Me.tbPagina_31.Text = "Nudo 1"
        Me.tbPagina_31.UseVisualStyleBackColor = True
        '
        'CtlDataGrid4
        '
        Me.CtlDataGrid4.AllowColResize = False
        Me.CtlDataGrid4.AllowNew = True
        Me.CtlDataGrid4.AllowRowResize = False
        Me.CtlDataGrid4.AllowSelect = False
        Me.CtlDataGrid4.DataMember = ""
        Me.CtlDataGrid4.Dock = System.Windows.Forms.DockStyle.Fill
        Me.CtlDataGrid4.FilasFijas = 0
        Me.CtlDataGrid4.HeaderFont = New System.Drawing.Font("Times New Roman", 16.90039!)
        Me.CtlDataGrid4.HeaderForeColor = System.Drawing.SystemColors.ControlText
        Me.CtlDataGrid4.Location = New System.Drawing.Point(3, 3)
        Me.CtlDataGrid4.MultiSelect = False
        Me.CtlDataGrid4.Name = "CtlDataGrid4"
        Me.CtlDataGrid4.NumFilasTitulo = 2
        Me.CtlDataGrid4.Size = New System.Drawing.Size(533, 232)
        Me.CtlDataGrid4.TabIndex = 1
        Me.CtlDataGrid4.TablaEx = Nothing
        Me.CtlDataGrid4.Titulo_Color1 = System.Drawing.Color.Silver
        Me.CtlDataGrid4.Titulo_Color2 = System.Drawing.SystemColors.Control
        Me.CtlDataGrid4.Titulo_ColorSel = System.Drawing.Color.AntiqueWhite
        Me.CtlDataGrid4.Titulo_Relleno = funGDI.funRelleno.tipoGradiente.Vertical
        '
        'tbPagina_4
        '
        Me.tbPagina_4.Controls.Add(Me.TabControl5)
        Me.tbPagina_4.Location = New System.Drawing.Point(4, 22)
        Me.tbPagina_4.Name = "tbPagina_4"
        Me.tbPagina_4.Size = New System.Drawing.Size(547, 264)
        Me.tbPagina_4.TabIndex = 3
        Me.tbPagina_4.Text = "Mensual"
        Me.tbPagina_4.UseVisualStyleBackColor = True
        '
        'TabControl5
        '
        Me.TabControl5.Controls.Add(Me.tbPagina_41)
        Me.TabControl5.Dock = System.Windows.Forms.DockStyle.Fill
        Me.TabControl5.Location = New System.Drawing.Point(0, 0)
        Me.TabControl5.Name = "TabControl5"
        Me.TabControl5.SelectedIndex = 0
        Me.TabControl5.Size = New System.Drawing.Size(547, 264)
        Me.TabControl5.TabIndex = 1
        '
        'tbPagina_41
        '
        Me.tbPagina_41.Controls.Add(Me.CtlDataGrid5)
        Me.tbPagina_41.Location = New System.Drawing.Point(4, 22)
        Me.tbPagina_41.Name = "tbPagina_41"
        Me.tbPagina_41.Padding = New System.Windows.Forms.Padding(3)
        Me.tbPagina_41.Size = New System.Drawing.Size(539, 238)
        Me.tbPagina_41.TabIndex = 0
        Me.tbPagina_41.Text = "Nudo 1"
        Me.tbPagina_41.UseVisualStyleBackColor = True
        '
        'CtlDataGrid5
        '
        Me.CtlDataGrid5.AllowColResize = False
        Me.CtlDataGrid5.AllowNew = True
        Me.CtlDataGrid5.AllowRowResize = False
        Me.CtlDataGrid5.AllowSelect = False
        Me.CtlDataGrid5.DataMember = ""
        Me.CtlDataGrid5.Dock = System.Windows.Forms.DockStyle.Fill
        Me.CtlDataGrid5.FilasFijas = 0
        Me.CtlDataGrid5.HeaderFont = New System.Drawing.Font("Times New Roman", 16.90039!)
        Me.CtlDataGrid5.HeaderForeColor = System.Drawing.SystemColors.ControlText
        Me.CtlDataGrid5.Location = New System.Drawing.Point(3, 3)
        Me.CtlDataGrid5.MultiSelect = False
        Me.CtlDataGrid5.Name = "CtlDataGrid5"
        Me.CtlDataGrid5.NumFilasTitulo = 2
        Me.CtlDataGrid5.Size = New System.Drawing.Size(533, 232)
        Me.CtlDataGrid5.TabIndex = 1
        Me.CtlDataGrid5.TablaEx = Nothing
        Me.CtlDataGrid5.Titulo_Color1 = System.Drawing.Color.Silver
        Me.CtlDataGrid5.Titulo_Color2 = System.Drawing.SystemColors.Control
        Me.CtlDataGrid5.Titulo_ColorSel = System.Drawing.Color.AntiqueWhite
        Me.CtlDataGrid5.Titulo_Relleno = funGDI.funRelleno.tipoGradiente.Vertical
        '
        'tbPagina_5
        '
        Me.tbPagina_5.Controls.Add(Me.TabControl6)
        Me.tbPagina_5.Location = New System.Drawing.Point(4, 22)
        Me.tbPagina_5.Name = "tbPagina_5"
        Me.tbPagina_5.Size = New System.Drawing.Size(547, 264)
        Me.tbPagina_5.TabIndex = 4
        Me.tbPagina_5.Text = "Diario"
        Me.tbPagina_5.UseVisualStyleBackColor = True
        '
        'TabControl6
        '
        Me.TabControl6.Controls.Add(Me.TabPage1)
        Me.TabControl6.Dock = System.Windows.Forms.DockStyle.Fill
        Me.TabControl6.Location = New System.Drawing.Point(0, 0)
        Me.TabControl6.Name = "TabControl6"
        Me.TabControl6.SelectedIndex = 0
        Me.TabControl6.Size = New System.Drawing.Size(547, 264)
        Me.TabControl6.TabIndex = 2
        '
        'TabPage1
        '
        Me.TabPage1.Controls.Add(Me.CtlDataGrid6)
        Me.TabPage1.Location = New System.Drawing.Point(4, 22)
        Me.TabPage1.Name = "TabPage1"
        Me.TabPage1.Padding = New System.Windows.Forms.Padding(3)
        Me.TabPage1.Size = New System.Drawing.Size(539, 238)
        Me.TabPage1.TabIndex = 0
        Me.TabPage1.Text = "Nudo 1"
        Me.TabPage1.UseVisualStyleBackColor = True
        '
        'CtlDataGrid6
        '
        Me.CtlDataGrid6.AllowColResize = False
        Me.CtlDataGrid6.AllowNew = True
        Me.CtlDataGrid6.AllowRowResize = False
        Me.CtlDataGrid6.AllowSelect = False
        Me.CtlDataGrid6.DataMember = ""
        Me.CtlDataGrid6.Dock = System.Windows.Forms.DockStyle.Fill
        Me.CtlDataGrid6.FilasFijas = 0
        Me.CtlDataGrid6.HeaderFont = New System.Drawing.Font("Times New Roman", 16.90039!)
        Me.CtlDataGrid6.HeaderForeColor = System.Drawing.SystemColors.ControlText
        Me.CtlDataGrid6.Location = New System.Drawing.Point(3, 3)
        Me.CtlDataGrid6.MultiSelect = False
        Me.CtlDataGrid6.Name = "CtlDataGrid6"
        Me.CtlDataGrid6.NumFilasTitulo = 2
        Me.CtlDataGrid6.Size = New System.Drawing.Size(533, 232)
        Me.CtlDataGrid6.TabIndex = 1
        Me.CtlDataGrid6.TablaEx = Nothing
        Me.CtlDataGrid6.Titulo_Color1 = System.Drawing.Color.Silver
        Me.CtlDataGrid6.Titulo_Color2 = System.Drawing.SystemColors.Control
        Me.CtlDataGrid6.Titulo_ColorSel = System.Drawing.Color.AntiqueWhite
        Me.CtlDataGrid6.Titulo_Relleno = funGDI.funRelleno.tipoGradiente.Vertical
        '
        'tbPagina_6
        '
        Me.tbPagina_6.Controls.Add(Me.TabControl7)
        Me.tbPagina_6.Location = New System.Drawing.Point(4, 22)
        Me.tbPagina_6.Name = "tbPagina_6"
        Me.tbPagina_6.Size = New System.Drawing.Size(547, 264)
        Me.tbPagina_6.TabIndex = 5
        Me.tbPagina_6.Text = "Balance 1"
        Me.tbPagina_6.UseVisualStyleBackColor = True
        '
        'TabControl7
        '
        Me.TabControl7.Controls.Add(Me.tbPagina_61)
        Me.TabControl7.Controls.Add(Me.tbPagina_62)
        Me.TabControl7.Controls.Add(Me.tbPagina_63)
        Me.TabControl7.Controls.Add(Me.tbPagina_64)
        Me.TabControl7.Dock = System.Windows.Forms.DockStyle.Fill
        Me.TabControl7.Location = New System.Drawing.Point(0, 0)
        Me.TabControl7.Name = "TabControl7"
        Me.TabControl7.SelectedIndex = 0
        Me.TabControl7.Size = New System.Drawing.Size(547, 264)
        Me.TabControl7.TabIndex = 3
        '
        'tbPagina_61
        '
        Me.tbPagina_61.Controls.Add(Me.TabControl_61)
        Me.tbPagina_61.Location = New System.Drawing.Point(4, 22)
        Me.tbPagina_61.Name = "tbPagina_61"
        Me.tbPagina_61.Padding = New System.Windows.Forms.Padding(3)
        Me.tbPagina_61.Size = New System.Drawing.Size(539, 238)
        Me.tbPagina_61.TabIndex = 0
        Me.tbPagina_61.Text = "Aportaciones"
        Me.tbPagina_61.UseVisualStyleBackColor = True
        '
        'TabControl_61
        '
        Me.TabControl_61.Dock = System.Windows.Forms.DockStyle.Fill
        Me.TabControl_61.Location = New System.Drawing.Point(3, 3)
        Me.TabControl_61.Name = "TabControl_61"
        Me.TabControl_61.SelectedIndex = 0
        Me.TabControl_61.Size = New System.Drawing.Size(533, 232)
        Me.TabControl_61.TabIndex = 3
        '
        'tbPagina_62
        '
        Me.tbPagina_62.Controls.Add(Me.TabControl_62)
        Me.tbPagina_62.Location = New System.Drawing.Point(4, 22)
        Me.tbPagina_62.Name = "tbPagina_62"
        Me.tbPagina_62.Size = New System.Drawing.Size(539, 238)
        Me.tbPagina_62.TabIndex = 1
        Me.tbPagina_62.Text = "Nodos"
        Me.tbPagina_62.UseVisualStyleBackColor = True
        '
        'TabControl_62
        '
        Me.TabControl_62.Dock = System.Windows.Forms.DockStyle.Fill
        Me.TabControl_62.Location = New System.Drawing.Point(0, 0)
        Me.TabControl_62.Name = "TabControl_62"
        Me.TabControl_62.SelectedIndex = 0
        Me.TabControl_62.Size = New System.Drawing.Size(539, 238)
        Me.TabControl_62.TabIndex = 4
        '
        'tbPagina_63
        '
        Me.tbPagina_63.Controls.Add(Me.TabControl_63)
        Me.tbPagina_63.Location = New System.Drawing.Point(4, 22)
        Me.tbPagina_63.Name = "tbPagina_63"
        Me.tbPagina_63.Size = New System.Drawing.Size(539, 238)
        Me.tbPagina_63.TabIndex = 2
        Me.tbPagina_63.Text = "Depósitos"
        Me.tbPagina_63.UseVisualStyleBackColor = True
        '
        'TabControl_63
        '
        Me.TabControl_63.Dock = System.Windows.Forms.DockStyle.Fill
        Me.TabControl_63.Location = New System.Drawing.Point(0, 0)
        Me.TabControl_63.Name = "TabControl_63"
        Me.TabControl_63.SelectedIndex = 0
        Me.TabControl_63.Size = New System.Drawing.Size(539, 238)
        Me.TabControl_63.TabIndex = 4
        '
        'tbPagina_64
        '
        Me.tbPagina_64.Controls.Add(Me.TabControl_64)
        Me.tbPagina_64.Location = New System.Drawing.Point(4, 22)
        Me.tbPagina_64.Name = "tbPagina_64"
        Me.tbPagina_64.Size = New System.Drawing.Size(539, 238)
        Me.tbPagina_64.TabIndex = 3
        Me.tbPagina_64.Text = "Demandas"
        Me.tbPagina_64.UseVisualStyleBackColor = True
        '
        'TabControl_64
        '
        Me.TabControl_64.Dock = System.Windows.Forms.DockStyle.Fill
        Me.TabControl_64.Location = New System.Drawing.Point(0, 0)
        Me.TabControl_64.Name = "TabControl_64"
        Me.TabControl_64.SelectedIndex = 0
        Me.TabControl_64.Size = New System.Drawing.Size(539, 238)
        Me.TabControl_64.TabIndex = 4
        '
        'tbPagina_7
        '
        Me.tbPagina_7.Controls.Add(Me.TabControl8)
        Me.tbPagina_7.Location = New System.Drawing.Point(4, 22)
        Me.tbPagina_7.Name = "tbPagina_7"
        Me.tbPagina_7.Size = New System.Drawing.Size(547, 264)
        Me.tbPagina_7.TabIndex = 6
        Me.tbPagina_7.Text = "Balance 2"
        Me.tbPagina_7.UseVisualStyleBackColor = True
        '
        'TabControl8
        '
        Me.TabControl8.Controls.Add(Me.tbPagina_71)
        Me.TabControl8.Controls.Add(Me.tbPagina_72)
        Me.TabControl8.Controls.Add(Me.tbPagina_73)
        Me.TabControl8.Controls.Add(Me.tbPagina_74)
        Me.TabControl8.Dock = System.Windows.Forms.DockStyle.Fill
        Me.TabControl8.Location = New System.Drawing.Point(0, 0)
        Me.TabControl8.Name = "TabControl8"
        Me.TabControl8.SelectedIndex = 0
        Me.TabControl8.Size = New System.Drawing.Size(547, 264)
        Me.TabControl8.TabIndex = 4
        '
        'tbPagina_71
        '
        Me.tbPagina_71.Controls.Add(Me.TabControl_71)
        Me.tbPagina_71.Location = New System.Drawing.Point(4, 22)
        Me.tbPagina_71.Name = "tbPagina_71"
        Me.tbPagina_71.Padding = New System.Windows.Forms.Padding(3)
        Me.tbPagina_71.Size = New System.Drawing.Size(539, 238)
        Me.tbPagina_71.TabIndex = 0
        Me.tbPagina_71.Text = "Aportaciones"
        Me.tbPagina_71.UseVisualStyleBackColor = True
        '
        'TabControl_71
        '
        Me.TabControl_71.Dock = System.Windows.Forms.DockStyle.Fill
        Me.TabControl_71.Location = New System.Drawing.Point(3, 3)
        Me.TabControl_71.Name = "TabControl_71"
        Me.TabControl_71.SelectedIndex = 0
        Me.TabControl_71.Size = New System.Drawing.Size(533, 232)
        Me.TabControl_71.TabIndex = 5
        '
        'tbPagina_72
        '
        Me.tbPagina_72.Controls.Add(Me.TabControl_72)
        Me.tbPagina_72.Location = New System.Drawing.Point(4, 22)
        Me.tbPagina_72.Name = "tbPagina_72"
        Me.tbPagina_72.Size = New System.Drawing.Size(539, 238)
        Me.tbPagina_72.TabIndex = 1
        Me.tbPagina_72.Text = "Nodos"
        Me.tbPagina_72.UseVisualStyleBackColor = True
        '
        'TabControl_72
        '
        Me.TabControl_72.Dock = System.Windows.Forms.DockStyle.Fill
        Me.TabControl_72.Location = New System.Drawing.Point(0, 0)
        Me.TabControl_72.Name = "TabControl_72"
        Me.TabControl_72.SelectedIndex = 0
        Me.TabControl_72.Size = New System.Drawing.Size(539, 238)
        Me.TabControl_72.TabIndex = 5
        '
        'tbPagina_73
        '
        Me.tbPagina_73.Controls.Add(Me.TabControl_73)
        Me.tbPagina_73.Location = New System.Drawing.Point(4, 22)
        Me.tbPagina_73.Name = "tbPagina_73"
        Me.tbPagina_73.Size = New System.Drawing.Size(539, 238)
        Me.tbPagina_73.TabIndex = 2
        Me.tbPagina_73.Text = "Depósitos"
        Me.tbPagina_73.UseVisualStyleBackColor = True
        '
        'TabControl_73
        '
        Me.TabControl_73.Dock = System.Windows.Forms.DockStyle.Fill
        Me.TabControl_73.Location = New System.Drawing.Point(0, 0)
        Me.TabControl_73.Name = "TabControl_73"
        Me.TabControl_73.SelectedIndex = 0
        Me.TabControl_73.Size = New System.Drawing.Size(539, 238)
        Me.TabControl_73.TabIndex = 5
        '
        'tbPagina_74
        '
        Me.tbPagina_74.Controls.Add(Me.TabControl_74)
        Me.tbPagina_74.Location = New System.Drawing.Point(4, 22)
        Me.tbPagina_74.Name = "tbPagina_74"
        Me.tbPagina_74.Size = New System.Drawing.Size(539, 238)
        Me.tbPagina_74.TabIndex = 3
        Me.tbPagina_74.Text = "Demandas"
        Me.tbPagina_74.UseVisualStyleBackColor = True
        '
        'TabControl_74
        '
        Me.TabControl_74.Dock = System.Windows.Forms.DockStyle.Fill
        Me.TabControl_74.Location = New System.Drawing.Point(0, 0)
        Me.TabControl_74.Name = "TabControl_74"
        Me.TabControl_74.SelectedIndex = 0
        Me.TabControl_74.Size = New System.Drawing.Size(539, 238)
        Me.TabControl_74.TabIndex = 5
        '
        'ToolStrip1
        '
        Me.ToolStrip1.GripMargin = New System.Windows.Forms.Padding(1)
        Me.ToolStrip1.ImageScalingSize = New System.Drawing.Size(20, 20)
        Me.ToolStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ToolStripButton1, Me.ToolStripSeparator3, Me.ToolStripDropDownButton1, Me.ToolStripButton3, Me.ToolStripSeparator1, Me.ToolStripButton2, Me.ToolStripButton5, Me.ToolStripButton4})
        Me.ToolStrip1.Location = New System.Drawing.Point(0, 0)
        Me.ToolStrip1.Name = "ToolStrip1"
        Me.ToolStrip1.Size = New System.Drawing.Size(555, 27)
        Me.ToolStrip1.TabIndex = 40
        Me.ToolStrip1.Text = "ToolStrip1"
        '
        'ToolStripButton1
        '
        Me.ToolStripButton1.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Text
        Me.ToolStripButton1.Image = CType(resources.GetObject("ToolStripButton1.Image"), System.Drawing.Image)
        Me.ToolStripButton1.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.ToolStripButton1.Name = "ToolStripButton1"
        Me.ToolStripButton1.Size = New System.Drawing.Size(24, 24)
        Me.ToolStripButton1.Text = "&Volver"
        '
        'ToolStripSeparator3
        '
        Me.ToolStripSeparator3.Name = "ToolStripSeparator3"
        Me.ToolStripSeparator3.Size = New System.Drawing.Size(6, 27)
        '
        'ToolStripDropDownButton1
        '
        Me.ToolStripDropDownButton1.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Text
        Me.ToolStripDropDownButton1.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ToolStripMenuItem1, Me.ToolStripMenuItem2})
        Me.ToolStripDropDownButton1.Image = CType(resources.GetObject("ToolStripDropDownButton1.Image"), System.Drawing.Image)
        Me.ToolStripDropDownButton1.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.ToolStripDropDownButton1.Name = "ToolStripDropDownButton1"
        Me.ToolStripDropDownButton1.Size = New System.Drawing.Size(33, 24)
        Me.ToolStripDropDownButton1.Text = "Configurar impresión"
        Me.ToolStripDropDownButton1.ToolTipText = "Configurar impresión"
        '
        'ToolStripMenuItem1
        '
        Me.ToolStripMenuItem1.Enabled = False
        Me.ToolStripMenuItem1.Image = CType(resources.GetObject("ToolStripMenuItem1.Image"), System.Drawing.Image)
        Me.ToolStripMenuItem1.Name = "ToolStripMenuItem1"
        Me.ToolStripMenuItem1.Size = New System.Drawing.Size(196, 22)
        Me.ToolStripMenuItem1.Text = "Configura página..."
        '
        'ToolStripMenuItem2
        '
        Me.ToolStripMenuItem2.Image = CType(resources.GetObject("ToolStripMenuItem2.Image"), System.Drawing.Image)
        Me.ToolStripMenuItem2.Name = "ToolStripMenuItem2"
        Me.ToolStripMenuItem2.Size = New System.Drawing.Size(196, 22)
        Me.ToolStripMenuItem2.Text = "Configurar impresora..."
        '
        'ToolStripButton3
        '
        Me.ToolStripButton3.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Text
        Me.ToolStripButton3.Image = CType(resources.GetObject("ToolStripButton3.Image"), System.Drawing.Image)
        Me.ToolStripButton3.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.ToolStripButton3.Name = "ToolStripButton3"
        Me.ToolStripButton3.Size = New System.Drawing.Size(24, 24)
        Me.ToolStripButton3.Text = "&Imprimir"
        '
        'ToolStripSeparator1
        '
        Me.ToolStripSeparator1.Name = "ToolStripSeparator1"
        Me.ToolStripSeparator1.Size = New System.Drawing.Size(6, 27)
        '
        'ToolStripButton2
        '
        Me.ToolStripButton2.AutoSize = True
        Me.ToolStripButton2.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Text
        Me.ToolStripButton2.Image = CType(resources.GetObject("ToolStripButton2.Image"), System.Drawing.Image)
        Me.ToolStripButton2.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.ToolStripButton2.Name = "ToolStripButton2"
        Me.ToolStripButton2.Size = New System.Drawing.Size(24, 22)
        Me.ToolStripButton2.Text = "Gráfico temporal de las series de la tabla"
        '
        'ToolStripButton4
        '
        Me.ToolStripButton4.AutoSize = True
        Me.ToolStripButton4.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Text
        Me.ToolStripButton4.Image = CType(resources.GetObject("ToolStripButton4.Image"), System.Drawing.Image)
        Me.ToolStripButton4.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.ToolStripButton4.Name = "ToolStripButton4"
        Me.ToolStripButton4.Size = New System.Drawing.Size(24, 22)
        Me.ToolStripButton4.Text = "Tabla a Excel"
        Me.ToolStripButton4.ToolTipText = "Exportar tabla a excel"
        '
        'ToolStripButton5
        '
        Me.ToolStripButton5.AutoSize = True
        Me.ToolStripButton5.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Text
        Me.ToolStripButton5.Image = CType(resources.GetObject("ToolStripButton5.Image"), System.Drawing.Image)
        Me.ToolStripButton5.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.ToolStripButton5.Name = "ToolStripButton5"
        Me.ToolStripButton5.Size = New System.Drawing.Size(24, 22)
        Me.ToolStripButton5.Text = "Gráfico temporal extendido"
        '
        'frmGrafoSalida
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(555, 317)
        Me.Controls.Add(Me.TabControl1)
        Me.Controls.Add(Me.ToolStrip1)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Name = "frmGrafoSalida"
        Me.Text = "frmGrafoSalida"
        Me.TabControl1.ResumeLayout(False)
        Me.tbPagina_1.ResumeLayout(False)
        Me.TabControl2.ResumeLayout(False)
        Me.tbPagina_11.ResumeLayout(False)
        CType(Me.CtlDataGrid1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.tbPagina_12.ResumeLayout(False)
        CType(Me.CtlDataGrid2, System.ComponentModel.ISupportInitialize).EndInit()
        Me.tbPagina_2.ResumeLayout(False)
        Me.TabControl3.ResumeLayout(False)
        Me.tbPagina_21.ResumeLayout(False)
        CType(Me.CtlDataGrid3, System.ComponentModel.ISupportInitialize).EndInit()
        Me.tbPagina_3.ResumeLayout(False)
        Me.TabControl4.ResumeLayout(False)
        Me.tbPagina_31.ResumeLayout(False)
        CType(Me.CtlDataGrid4, System.ComponentModel.ISupportInitialize).EndInit()
        Me.tbPagina_4.ResumeLayout(False)
        Me.TabControl5.ResumeLayout(False)
        Me.tbPagina_41.ResumeLayout(False)
        CType(Me.CtlDataGrid5, System.ComponentModel.ISupportInitialize).EndInit()
        Me.tbPagina_5.ResumeLayout(False)
        Me.TabControl6.ResumeLayout(False)
        Me.TabPage1.ResumeLayout(False)
        CType(Me.CtlDataGrid6, System.ComponentModel.ISupportInitialize).EndInit()
        Me.tbPagina_6.ResumeLayout(False)
        Me.TabControl7.ResumeLayout(False)
        Me.tbPagina_61.ResumeLayout(False)
        Me.tbPagina_62.ResumeLayout(False)
        Me.tbPagina_63.ResumeLayout(False)
        Me.tbPagina_64.ResumeLayout(False)
        Me.tbPagina_7.ResumeLayout(False)
        Me.TabControl8.ResumeLayout(False)
        Me.tbPagina_71.ResumeLayout(False)
        Me.tbPagina_72.ResumeLayout(False)
        Me.tbPagina_73.ResumeLayout(False)
        Me.tbPagina_74.ResumeLayout(False)
        Me.ToolStrip1.ResumeLayout(False)
        Me.ToolStrip1.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents TabControl1 As System.Windows.Forms.TabControl
    Friend WithEvents tbPagina_1 As System.Windows.Forms.TabPage
    Friend WithEvents tbPagina_2 As System.Windows.Forms.TabPage
    Friend WithEvents tbPagina_3 As System.Windows.Forms.TabPage
    Friend WithEvents tbPagina_4 As System.Windows.Forms.TabPage
    Friend WithEvents TabControl2 As System.Windows.Forms.TabControl
    Friend WithEvents tbPagina_11 As System.Windows.Forms.TabPage
    Friend WithEvents tbPagina_12 As System.Windows.Forms.TabPage
    Friend WithEvents CtlDataGrid1 As braraZo.ctlDataGrid
    Friend WithEvents CtlDataGrid2 As braraZo.ctlDataGrid
    Friend WithEvents TabControl3 As System.Windows.Forms.TabControl
    Friend WithEvents tbPagina_21 As System.Windows.Forms.TabPage
    Friend WithEvents CtlDataGrid3 As braraZo.ctlDataGrid
    Friend WithEvents TabControl4 As System.Windows.Forms.TabControl
    Friend WithEvents tbPagina_31 As System.Windows.Forms.TabPage
    Friend WithEvents CtlDataGrid4 As braraZo.ctlDataGrid
    Friend WithEvents TabControl5 As System.Windows.Forms.TabControl
    Friend WithEvents tbPagina_41 As System.Windows.Forms.TabPage
    Friend WithEvents CtlDataGrid5 As braraZo.ctlDataGrid
    Friend WithEvents ToolStrip1 As System.Windows.Forms.ToolStrip
    Friend WithEvents ToolStripButton1 As System.Windows.Forms.ToolStripButton
    Friend WithEvents ToolStripSeparator3 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents ToolStripDropDownButton1 As System.Windows.Forms.ToolStripDropDownButton
    Friend WithEvents ToolStripMenuItem1 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripMenuItem2 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripButton3 As System.Windows.Forms.ToolStripButton
    Friend WithEvents ToolStripSeparator1 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents ToolStripButton2 As System.Windows.Forms.ToolStripButton
    Friend WithEvents ToolStripButton4 As System.Windows.Forms.ToolStripButton
    Friend WithEvents tbPagina_5 As System.Windows.Forms.TabPage
    Friend WithEvents TabControl6 As System.Windows.Forms.TabControl
    Friend WithEvents TabPage1 As System.Windows.Forms.TabPage
    Friend WithEvents CtlDataGrid6 As braraZo.ctlDataGrid
    Friend WithEvents tbPagina_6 As System.Windows.Forms.TabPage
    Friend WithEvents TabControl7 As System.Windows.Forms.TabControl
    Friend WithEvents tbPagina_61 As System.Windows.Forms.TabPage
    Friend WithEvents tbPagina_62 As System.Windows.Forms.TabPage
    Friend WithEvents tbPagina_63 As System.Windows.Forms.TabPage
    Friend WithEvents tbPagina_64 As System.Windows.Forms.TabPage
    Friend WithEvents tbPagina_7 As System.Windows.Forms.TabPage
    Friend WithEvents TabControl8 As System.Windows.Forms.TabControl
    Friend WithEvents tbPagina_71 As System.Windows.Forms.TabPage
    Friend WithEvents tbPagina_72 As System.Windows.Forms.TabPage
    Friend WithEvents tbPagina_73 As System.Windows.Forms.TabPage
    Friend WithEvents tbPagina_74 As System.Windows.Forms.TabPage
    Friend WithEvents TabControl_61 As System.Windows.Forms.TabControl
    Friend WithEvents TabControl_62 As System.Windows.Forms.TabControl
    Friend WithEvents TabControl_63 As System.Windows.Forms.TabControl
    Friend WithEvents TabControl_64 As System.Windows.Forms.TabControl
    Friend WithEvents TabControl_71 As System.Windows.Forms.TabControl
    Friend WithEvents TabControl_72 As System.Windows.Forms.TabControl
    Friend WithEvents TabControl_73 As System.Windows.Forms.TabControl
    Friend WithEvents TabControl_74 As System.Windows.Forms.TabControl
    Friend WithEvents ToolStripButton5 As System.Windows.Forms.ToolStripButton
End Class
